' Handles the events of a multiple-entry form with an entry tab, a history tab and a period
' filter. On load it attaches the tab-change handler, centres itself when modal, then calls
' ChargeFeuille and AfficheMulti. A tab's Tag acts as a loaded flag, so a tab's contents are
' loaded only while that flag is unset. The history grid is rebuilt whenever its type or period
' changes, and a separate apply step runs the query. Background work goes through StartTraitement,
' which is given a progress bar.
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.DataClass
Imports VELRELIA.Message
Imports VELRELIA.Crystal
Imports VELRELIA.Affichage
Imports VELRELIA.Validation
Imports VELRELIA.Ressources.ressRessourcesCommunes
Imports VELRELIA.Ressources.ressMessages
Imports VELRELIA.Ressources.ressELRETRA
Imports VELRELIA.Editions

Partial Public Class frmSaisieMultiple
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "


#End Region
    Private Sub frmSaisieMultiple_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Attached before ChargeFeuille runs, so tab changes made while the sheet loads also reach
        ' this handler.
        AddHandler Me.tabSaisieMultiple.SelectedTabChanged, AddressOf tabSaisieMultiple_SelectedTabChanged
        If Me.Modal Then Me.CenterToParent()
        Me.ChargeFeuille()
        Me.AfficheMulti()

    End Sub
    Private Sub frmSaisieMultiple_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' F5 reruns SelectListeCreanceFiltree through StartTraitement, using the filtered
            ' grid's own progress bar.
            Me.StartTraitement(New System.Threading.ThreadStart(AddressOf Me.SelectListeCreanceFiltree), Me.grdCreanceFiltree.ProgressBar)
            Me.ActualiserBoutons()
        End If
    End Sub

#Region " Onglet Saisie Multi "
    Private Sub tabSaisieMultiple_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A Tag of Nothing or False means the tab is not loaded yet.
        If Me.tabSaisieMultiple.SelectedTab.Tag Is Nothing Or Me.tabSaisieMultiple.SelectedTab.Tag = False Then Me.ChargeTabSaisieMultiple()

    End Sub


#End Region

#Region " Onglet Historique "
    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        Me.InitGridHisto()
    End Sub

    Private Sub cmdHistoAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        Me.SelectHisto()
        ' The apply button stays hidden until grdHisto raises Cleared again.
        Me.cmdHistoAppliquer.Visible = False
    End Sub

    Private Sub cboHistoType_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoType.RowSelected
        Me.InitGridHisto() 'Remplir la grille.
    End Sub

    Private Sub cboHistoPeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoPeriode.RowSelected
        Me.InitGridHisto() 'Remplir la grille.
    End Sub

    Private Sub grdHisto_Cleared() Handles grdHisto.Cleared
        Me.cmdHistoAppliquer.Visible = True

    End Sub

    Private Sub BoutonsHisto_SupprimerClick() Handles BoutonsHisto.SupprimerClick
        ' Only the first selected row is checked with IsSupprimableSaisieMultiple.
        If Me.grdHisto.Selected.Rows.Count > 0 Then
            If IsSupprimableSaisieMultiple(Me.grdHisto.Selected.Rows(0)) Then
                Me.StartTraitement(New System.Threading.ThreadStart(AddressOf DeleteHisto), VELRELIA.Global.Variables.fMain.ProgressBar)
                ' Waits two seconds after starting DeleteHisto, then SelectHisto re-reads the
                ' history.
                System.Threading.Thread.Sleep(2000)
                Me.SelectHisto()
            End If
        Else
            msgBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxSelectSaisieMultiple"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region " Filtre Multi "
    Private Sub cboFiltrePeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFiltrePeriode.RowSelected
        If Not Me.cboFiltrePeriode.SelectedRow Is Nothing Then
            ' For a period value P, the file name becomes FilterDir followed by "11_P". Both
            ' creance grids are then rebuilt.
            Me.filterMulti.Fichier = VELRELIA.Global.Variables.FilterDir + CStr(11) + "_" & Me.cboFiltrePeriode.Value
            Me.InitGridCreanceFiltree()
            Me.InitGridCreanceSelectionnee()
        End If
    End Sub
#End Region


End Class
