' Drives a notice-printing screen: the user picks a notice type in optEdition, adjusts filters and
' options, clicks Apply to fill grdAvis, ticks rows and then prints. Each filter, option, period
' or account change calls InitGridAvis, which empties the grid, shows Apply again and disables
' Print, so a list built under old settings cannot be printed. Apply runs SelectAvis through
' StartTraitement. SelectAvis hands off to one of three list builders by notice type and calls
' StopTraitement at the end. The three RTF buttons open each notice type's template in the
' external editor.
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.IO

Partial Public Class frmAvis
    Inherits VELRELIA.Forms.FormTS

#Region " Champs "
#End Region

#Region " Méthodes "

    Private Sub grdAvis_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAvis.CellChange
        ' Commits the pending edit to the grid before the selection counter is adjusted.
        grdAvis.UpdateData()
        grdAvis.Update()
        If e.Cell.Column.Key.ToLower = "select" Then
            ' NbSelect is kept by counting changes: ticking three rows and then clearing one
            ' leaves 2, so Print stays enabled.
            If CBool(e.Cell.Text) Then grdAvis.NbSelect += 1 Else grdAvis.NbSelect -= 1
        End If
        cmdImprimer.Enabled = grdAvis.NbSelect > 0
    End Sub
    Private Sub grdAvis_SelectChange() Handles grdAvis.SelectChange
        grdAvis.UpdateData()
        grdAvis.Update()
        cmdImprimer.Enabled = grdAvis.NbSelect > 0
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        cmdAppliquer.Visible = False
        ' The lines below read TraitementAnnule right after this call to choose between keeping
        ' the list and clearing it.
        StartTraitement(AddressOf SelectAvis, grdAvis.ProgressBar)
        If Not TraitementAnnule Then
            ' After a completed run every row counts as selected, so a list of 12 rows sets
            ' NbSelect to 12 and enables Print, while an empty list gives 0 and leaves Print
            ' disabled.
            grdAvis.NbSelect = grdAvis.Rows.Count
            cmdImprimer.Enabled = grdAvis.NbSelect > 0
        Else
            InitGridAvis()
        End If
        ' Apply stays visible only after a cancelled run. After a completed run it is hidden until
        ' a setting change calls InitGridAvis.
        cmdAppliquer.Visible = TraitementAnnule
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Printing reports progress on the main window's bar, not on the grid's bar that Apply
        ' uses.
        StartTraitement(AddressOf EditionImpression, fMain.ProgressBar)
    End Sub

#Region "ListeSituation"
    ''' <summary>
    ''' Opens the notice template in the RTF editor. The editor is found under the configured local
    ''' folder, or C:\VELRELIA when the setting is absent. The template is the edition number with
    ''' .rtf in the edition folder. Any error is shown in a message box instead of being raised.
    ''' </summary>
    Private Sub cmdEditerRTFAvisSituation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditerRTFAvisSituation.Click
        Try
            'Ouverture du fichier RTF pour édition
            Dim strEdit As String = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            File.OpenRTF(strEdit, EditionDir & "\" & NumEdtListeSituation & ".rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "AvisAbsenceRepas"
    Private Sub cmdEditerRTFAvisAbsence_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditerRTFAvisAbsence.Click
        Try
            'Ouverture du fichier RTF pour édition
            Dim strEdit As String = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            ' Same as the situation template handler, but it opens the meal-absence template
            ' number.
            File.OpenRTF(strEdit, EditionDir & "\" & NumEdtAvisAbsentRepas & ".rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Avis Oubli Carte"
    Private Sub cmdEditerRTFAvisOubliCarte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditerRTFAvisOubliCarte.Click
        Try
            'Ouverture du fichier RTF pour édition
            Dim strEdit As String = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            ' Same pattern, opening the forgotten-card template number.
            File.OpenRTF(strEdit, EditionDir & "\" & NumEdtNonRepriseCarte & ".rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region


    Private Sub optEdition_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEdition.ValueChanged
        ' The meal group is enabled for the absence and card notices only, and exactly one option
        ' group is shown. A value matching no case leaves the groups unchanged, but the grid is
        ' still cleared.
        Select Case Me.optEdition.Value
            Case "AvisSituation"
                grpRepasEdition.Enabled = False
                grpOptionSituation.Visible = True
                grpOptionAbsentRepas.Visible = False
                grpOptionOubliCarte.Visible = False
            Case "AvisAbsentRepas"
                grpRepasEdition.Enabled = True
                grpOptionSituation.Visible = False
                grpOptionAbsentRepas.Visible = True
                grpOptionOubliCarte.Visible = False
            Case "AvisOubliCarte"
                grpRepasEdition.Enabled = True
                grpOptionSituation.Visible = False
                grpOptionAbsentRepas.Visible = False
                grpOptionOubliCarte.Visible = True
        End Select
        InitGridAvis()
    End Sub

    ''' <summary>
    ''' Any change to one of the three filters makes the current list stale, so it is discarded.
    ''' </summary>
    Private Sub filter_SelectChanged() Handles filterAvisSituation.SelectChanged, _
    filterAvisAbsentsRepas.SelectChanged, filterAvisOubliCarte.SelectChanged
        InitGridAvis()
    End Sub

    Private Sub option_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updNbOubliCarte.ValueChanged, chkAbsRepasInclureOpp.CheckedChanged, _
        chkAbsRepasExclurePltStdCafeteria.CheckedChanged, chkAbsRepasExclureForfaitModuleJourArgent.CheckedChanged
        InitGridAvis()
    End Sub

    Private Sub grdCompteSituation_SelectChange() Handles grdCompteSituation.SelectChange
        InitGridAvis()
    End Sub

    Private Sub EditionUsage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditionUsage.CheckedChanged
        InitGridAvis()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        InitGridAvis()
    End Sub

    Private Sub cptJourAbsenceNonConsecutif_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cptJourAbsenceNonConsecutif.ValueChanged
        InitGridAvis()
    End Sub

    ''' <summary>
    ''' Resets the screen to its "not yet applied" state. BeginUpdate/EndUpdate keep the grid from
    ''' redrawing while it is cleared.
    ''' </summary>
    Private Sub InitGridAvis()
        grdAvis.BeginUpdate()
        grdAvis.Clear()
        grdAvis.EndUpdate()
        cmdAppliquer.Visible = True
        cmdImprimer.Enabled = False
    End Sub

    Private Sub SelectAvis()
        grdAvis.BeginUpdate()
        ' Both sides are lowercased, so letter case in the option value does not matter here,
        ' unlike the exact match in optEdition_ValueChanged.
        Select Case Me.optEdition.Value.ToString.ToLower
            Case "AvisSituation".ToLower
                SelectListeSituation()
            Case "AvisAbsentRepas".ToLower
                SelectListeAvisAbsentsRepas()
            Case "AvisOubliCarte".ToLower
                SelectListeAvisOublisCartes()
        End Select
        ' A cancelled run may leave a partly filled grid, which is cleared here.
        If TraitementAnnule Then AnnulationSelectListeAvis()
        grdAvis.EndUpdate()
        grdAvis.ProgressBar.Visible = False
        ' Ends the run started by StartTraitement in cmdAppliquer_Click, after the grid's progress
        ' bar has been hidden.
        StopTraitement()
    End Sub


    Private Sub AnnulationSelectListeAvis()
        InitGridAvis()
    End Sub

#End Region

End Class
