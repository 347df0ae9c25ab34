' Wires the form's events so that F5 refreshes the loan list on the "Pret" edition tab, and focus
' switches to that view when returns are expected.
Imports VELRELIA.BDTSClef
Imports VELRELIA.DataClassTSClef
Imports VELRELIA.Global
Imports VELRELIA.Graphisme
Imports VELRELIA.Forms
Imports VELRELIA.Database
Imports Outils = VELRELIA.TSClef.OutilsClef
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmClef
    Inherits FormTS

#Region " Wizard Generated Code "

#End Region

    Private Sub frmClef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Subscribed in Load, so tab changes raised before the form loads never reach the handler.
        AddHandler tabClef.SelectedTabChanged, AddressOf tabClef_SelectedTabChanged
    End Sub

    Private Sub frmClef_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F5 acts only when the outer tab key is "Edition" and the inner one is "Pret"; AndAlso
        ' skips the inner check otherwise.
        If (e.KeyCode = Keys.F5 AndAlso tabClef.SelectedTab.Key = "Edition" AndAlso tabEdition.SelectedTab.Key = "Pret") Then
            SelectListeEditionPret()
        End If
    End Sub

    Private Sub frmClef_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' A count of zero or less leaves the current view as it is.
        If GestClef.GetNbRestitutionsAttendues() > 0 Then
            AfficheEdit("Pret", 0)
        End If
    End Sub

End Class
