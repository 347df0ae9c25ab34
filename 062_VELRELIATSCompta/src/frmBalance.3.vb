' Reacts to user input on a balance screen. Changing the establishment, the action period or the
' date range resets the balance through InitBalance. Selecting a tab whose Tag is Nothing or False
' loads it through ChargeTabBalance. The apply button runs SelectBalance once the period is valid,
' and a change of establishment also calls SelectVisaNumBFM after the reset.
Partial Public Class frmBalance
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

    Private WithEvents fEditeurRTF As VELRELIA.Forms.frmEditeurRTF

    Private Sub frmBalance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Masque les contrôles liés à l'activité relevé
        Me.chkBalanceActionELRETRA.Visible = VELRELIA.Global.Variables.ListAppli(11).IsActivate
        Me.cboBalanceActionPeriode.Visible = VELRELIA.Global.Variables.ListAppli(11).IsActivate

        ' The handler is attached here rather than through Handles, so only tab selections made
        ' after the form has loaded trigger a load.
        AddHandler Me.tabBalance.SelectedTabChanged, AddressOf tabBalance_SelectedTabChanged

    End Sub

    Private Sub tabBalance_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A Tag of True skips the reload.
        If Me.tabBalance.SelectedTab.Tag Is Nothing Or Me.tabBalance.SelectedTab.Tag = False Then
            'Charge la balance
            ChargeTabBalance()
        End If
    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        InitBalance()
        SelectVisaNumBFM()
    End Sub

    Private Sub cboBalanceActionPeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboBalanceActionPeriode.RowSelected
        InitBalance()
    End Sub

    Private Sub tsPeriodeBalance_ValueChanged() Handles tsPeriodeBalance.ValueChanged
        InitBalance()
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click

        'Si la date de début est supérieure à la date de fin on sort
        If Me.tsPeriodeBalance.DateDebut.Date > Me.tsPeriodeBalance.DateFin.Date Then
            MessageBox.Show("La date de fin de période ne peut pas être inférieure à la date de début.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' This is reached only when the start day is not after the end day, because only the date
        ' parts are compared. A period starting and ending on the same day is accepted.
        SelectBalance()

    End Sub

End Class
