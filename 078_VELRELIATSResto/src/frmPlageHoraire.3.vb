' Handles events of a schedule form that has week-day and usage tabs for self-service grids. Each
' tab switch first calls MajGrilleSelf with the outgoing usage/week tab pair, then
' AffectGrilleSelf with the incoming pair. OuvertureDepuisImport decides whether the Ferme event
' closes the form.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Structures
Imports VELRELIA.Enumerations
Imports VELRELIA.Structures.Structures
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports VELRELIA.ControlsLook
Imports VELRELIA.[Global]

Partial Public Class frmPlageHoraire
    Inherits VELRELIA.Forms.FormTS

#Region "Variables"


#Region "Grills de Selfs"

    'Indique si le script est ouvert depuis l'import 

#End Region

#End Region

#Region "Propriétés"

    ''' <summary>
    ''' Set by the caller before the Ferme event fires; it is read only by the Ferme handler.
    ''' </summary>
    Public Property OuvertureDepuisImport() As Boolean
        Get
            Return _OuvertureDepuisImport
        End Get
        Set(ByVal Value As Boolean)
            _OuvertureDepuisImport = Value
        End Set
    End Property

#End Region

    Private Sub frmPlageHoraire_Ferme() Handles Me.Ferme

        ' When opened from the import, Ferme leaves the form open, so closing is left to the code
        ' that opened it.
        If Me.OuvertureDepuisImport = False Then
            Me.Close()
        End If
    End Sub

    Private Sub tabDroitResto_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabDroitResto.SelectedTabChanged
        ' ChargeTabDroitResto runs when the newly selected tab's Tag is empty or evaluates to
        ' False.
        If tabDroitResto.SelectedTab.Tag Is Nothing Or Not tabDroitResto.SelectedTab.Tag Then
            ChargeTabDroitResto()
        End If

    End Sub

    Private Sub cmdJoursOuvres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJoursOuvres.Click
        fMain.ChargeEtabConfigGenerale()
    End Sub

#Region "Grilles TS"

    Private Sub tabSemaineSelf_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs)
        ' The current usage tab is paired with the previous week tab, so MajGrilleSelf runs on the
        ' outgoing grid before the new one is assigned.
        MajGrilleSelf(tabUsageSelf.SelectedTab, e.PreviousActiveTab)
        AffectGrilleSelf(tabUsageSelf.SelectedTab, e.Tab)
    End Sub

    Private Sub tabUsageSelf_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs)
        ' Here the usage tab changes, so the previous usage tab is paired with the unchanged week
        ' tab.
        MajGrilleSelf(e.PreviousActiveTab, tabSemaineSelf.SelectedTab)
        AffectGrilleSelf(e.Tab, tabSemaineSelf.SelectedTab)
        InitLabelHeure(e.Tab)
    End Sub

    Private Sub cmdTouteSemaineSelf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTouteSemaineSelf.Click
        For i As Integer = 0 To tabSemaineSelf.Tabs.Count - 1
            ' Every week tab except the selected one gets MajGrilleSelf with the current usage
            ' tab; with five tabs and index 2 selected, that means indexes 0, 1, 3 and 4.
            If Not tabSemaineSelf.SelectedTab.Equals(tabSemaineSelf.Tabs(i)) Then
                MajGrilleSelf(tabUsageSelf.SelectedTab, tabSemaineSelf.Tabs(i))
            End If
        Next
    End Sub

#End Region

End Class
