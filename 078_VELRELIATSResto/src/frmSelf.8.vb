' Handles the events of a form with a history tab and an editions tab. On the history tab, the
' period, establishment and check boxes rebuild the passage grid through InitGridHisto. The user
' adds passages with a dialog that fills the shared DMM fields, which DebitManuelCollectif then
' processes through StartTraitement; deletions happen after a confirmation. On the editions tab, a
' month grid sets the edition period to a single day, and the edition check boxes decide how many
' editions the print button starts. A cancel request from the form is passed to the main window's
' Cancel flag.
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Data
Imports VELRELIA.Edition
Imports VELRELIA.Forms
Imports VELRELIA.Graphisme
Imports VELRELIA.Config
Imports VELRELIA.IO

Partial Public Class frmSelf
    Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

    Private Sub frmSelf_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        imgForm.Image = Image.GetFromRessource("VELRELIA.Ressources.histogramme2.png")
        chartStat.BringToFront()
    End Sub

    Private Sub tabSelf_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabSelf.SelectedTabChanged
        ' A tab is loaded only when its Tag is empty or False, so a Tag of True keeps the tab's
        ' contents as they are when it is selected again.
        If (Not tabSelf.SelectedTab Is Nothing AndAlso (tabSelf.SelectedTab.Tag Is Nothing OrElse Not tabSelf.SelectedTab.Tag)) Then
            Call ChargeTabSelf()
        End If
    End Sub

#Region " Historique / Mouvements "

#Region " Evènements Filtres "

    Private Sub frmBalance_AnnuleTraitement() Handles Me.AnnuleTraitement
        Variables.fMain.Cancel = True
    End Sub

    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        ' Chargement de la grille si période renseignée
        Call InitGridHisto()
        ' The grid is reset first, then the filter control gets the new period and a settings file
        ' path made from FilterDir and the fixed number 140, for example "C:\F" gives "C:\F\140".
        filterHistorique.DateDebut = tsPeriodeHisto.DateDebut
        filterHistorique.DateFin = tsPeriodeHisto.DateFin
        filterHistorique.FiltreHistorique = True
        filterHistorique.Fichier = Variables.FilterDir & "\" & 140
    End Sub

    Private Sub filterHistorique_SelectChanged() Handles filterHistorique.SelectChanged
        ' Chargement de la grille
        Call InitGridHisto()
    End Sub

    Private Sub chkHistoCafet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHistoCafet.CheckedChanged
        ' Chargement de la grille
        Call InitGridHisto()
    End Sub

    Private Sub chkHistoCafetCJ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHistoCafetCJ.CheckedChanged
        ' Chargement de la grille
        Call InitGridHisto()
    End Sub

    ''' <summary>
    ''' chkHistoCafet is also handled by chkHistoCafet_CheckedChanged, so one change to that box
    ''' runs InitGridHisto twice, once from each handler.
    ''' </summary>
    Private Sub chkHistoSelfCJ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHistoCafet.CheckedChanged, chkHistoSelfCJ.CheckedChanged
        ' Chargement de la grille
        Call InitGridHisto()
    End Sub

    Private Sub cmdHistoAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        ' Traitement
        Call SelectHistoSelf()
        ' The button stays hidden until grdHistoResto raises Cleared, so a visible button means
        ' the grid was emptied and needs loading again.
        cmdHistoAppliquer.Visible = False
    End Sub

    Private Sub cboHistoEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoEtab.RowSelected
        ' Vérification des droits sur l'établissement (simple interface ou vrai contrôle ?)
        If cboHistoEtab.Value = 0 Then
            cmdDebitManuelMultiple.Enabled = False
            BoutonsHistoSupprimer.Enabled = False
        Else
            cmdDebitManuelMultiple.Enabled = (Autorisation.TypeAcces(Droit.histosuppr) = TypeAcces.Modif)
            BoutonsHistoSupprimer.Enabled = (Autorisation.TypeAcces(Droit.histosuppr) = TypeAcces.Modif)
        End If
        filterHistorique.Etab_Id = CInt(cboHistoEtab.Value)
        ' Chargement de la grille si période renseignée
        Call InitGridHisto()
    End Sub

#End Region

#Region " Ajout / Suppression Passage "

    Private Sub cmdDebitManuelMultiple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebitManuelMultiple.Click
        ' Interface de vérification
        Dim _frmDebit As New frmHotePassage
        ' The dialog is set up for several guests at once in the restaurant application, limited
        ' to the establishment chosen in the history filter.
        _frmDebit.DebitMultiple = True
        _frmDebit.Appli_Id = Appli.Restaurant
        _frmDebit.Etab_Id = CInt(cboHistoEtab.Value)
        _frmDebit.SelectHoteVisible = True

        If _frmDebit.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Débit Manuel multiple validé
            If _frmDebit.Valeur.Trim() <> "" Then
                ' Test date future
                Dim _date As Date = _frmDebit.Date_Action
                ' The check compares against the current date and time, so a date of today
                ' (midnight) never triggers the warning, while tomorrow does; only Yes lets the
                ' addition go on, and No or Cancel leave the sub.
                If _date.Date > Now() Then
                    If MessageBox.Show("ATTENTION !!" & vbNewLine & vbNewLine & "Les passages Self que vous voulez ajouter se trouvent sur une date future (" & _frmDebit.Date_Action.Date.ToString("dddd dd/MM/yyyy") & ")." & vbNewLine & vbNewLine & "Etes-vous sûr de cette date ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                        Exit Sub
                    End If
                End If
                ' Remplissage DMM
                DMM = Nothing
                ' The dialog returns its guests as one comma-separated string, so "12,15,18" gives
                ' three values; the parts are not trimmed, so "12, 15" keeps the leading space in
                ' " 15".
                DMM.Values = _frmDebit.Valeur.Split(",")
                DMM.Date_Action = _frmDebit.Date_Action
                DMM.Usage = _frmDebit.Usage
                DMM.Borne = _frmDebit.Borne
                DMM.Nombre = _frmDebit.Nombre
                DMM.Detail = _frmDebit.Detail
                DMM.Montant = _frmDebit.Montant
                ' Succes starts False, so the refresh below runs only if the processing sets it;
                ' the grid's own progress bar shows the progress.
                DMM.Succes = False
                'Thread
                Call StartTraitement(AddressOf DebitManuelCollectif, grdHistoResto.ProgressBar)
                ' Test du résultat
                If DMM.Succes AndAlso Not TraitementAnnule Then
                    Call SelectHistoSelf()
                    cmdHistoAppliquer.Visible = False
                    Call ResetTab()
                End If
            End If
        End If
    End Sub

    Private Sub BoutonsHistoSupprimer_SupprimerClick() Handles BoutonsHistoSupprimer.SupprimerClick
        ' Only rows of band index 2 can be deleted, and the check looks at the band of the first
        ' selected row only.
        If grdHistoResto.Selected.Rows.Count > 0 AndAlso grdHistoResto.Selected.Rows(0).Band.Index = 2 Then
            ' Vérification des lignes
            Dim _msg As String
            ' One row gives a message with the guest's last and first names; several rows fill the
            ' [NBSELF] placeholder with the count, for example 3 selected rows give "3".
            If grdHistoResto.Selected.Rows.Count = 1 Then
                _msg = rmMessage.GetString(Name & ".MsgBoxSuppr1SelfPassage")
                _msg &= grdHistoResto.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                _msg &= grdHistoResto.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
            Else
                _msg = rmMessage.GetString(Name & ".MsgBoxSupprNSelfPassage").Replace("[NBSELF]", grdHistoResto.Selected.Rows.Count.ToString)
            End If

            ' Message
            If MessageBox.Show(_msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                ' Suppression du self on vérifie juste que cela ne concerne pas une facture cloturée
                If IsSelfPassageSupprimable() Then
                    Call DeleteSelfPassage()
                    Call ResetTab()
                Else
                    MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprSelfPassageImpossibleFacture"), Application.ProductName, MessageBoxButtons.OK)
                End If
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectSelfPassage"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

#End Region

    Private Sub grdHistoResto_Cleared() Handles grdHistoResto.Cleared
        cmdHistoAppliquer.Visible = True
    End Sub

#End Region

#Region " Edition "

#Region " Evènements Filtres "

    ''' <summary>
    ''' Has no Handles clause and is called directly after a day is picked in grdRepasMois; the
    ''' month grid is reloaded only when its caption differs from the start date shown as full month
    ''' name and year in the current culture.
    ''' </summary>
    Private Sub tsPeriodeEdition_ValueChanged()
        If tsPeriodeEdition.DateDebut.ToString("MMMM yyyy") <> grdRepasMois.Text Then ChargementRepasMois()

        Call InitFiltreEdition()
    End Sub

    Private Sub cboEditionEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        ChargementRepasMois()
    End Sub

#End Region

#Region " Edition "

    Private Sub cmdEditionImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionImprimer.Click
        ' The date filter is checked before the editions are counted, and GetEdition returns the
        ' number of selected editions through _nb.
        Call ControlDateFiltre()
        Dim _nb As Integer
        Call GetEdition(_nb)
        If _nb > 1 Then
            If MessageBox.Show("Voulez-vous lancer ces " & _nb & " éditions ?", Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
        ' DirectCast fails with an exception if the main window's progress bar is not a
        ' TS_StatusProgressBar.
        Call StartTraitement(AddressOf EditionImpression, DirectCast(Variables.fMain.ProgressBar, TS_StatusProgressBar))
    End Sub

#Region "Edition Avis d'absence"

    Private Sub cmdEditerRTFAvisAbsence_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The template file is named after this number, so it opens EditionDir\110.rtf with
            ' EditeurRTF.exe from the local Bin folder; any error is shown in a message box.
            Const _file As Int32 = 110
            Dim _editeur As String = Config.Registre.GetLocale.CheminLocal & "\Bin\" & "EditeurRTF.exe"
            Dim _fileName As String = Variables.EditionDir & "\" & _file & ".rtf"

            Call File.OpenRTF(_editeur, _fileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Edition Avis d'oubli de carte"

    Private Sub cmdEditerRTFAvisOubliCarte_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Same as the absence notice but with template EditionDir\111.rtf.
            Const _file As Int32 = 111
            Dim _editeur As String = Config.Registre.GetLocale.CheminLocal & "\Bin\" & "EditeurRTF.exe"
            Dim _fileName As String = Variables.EditionDir & "\" & _file & ".rtf"

            Call File.OpenRTF(_editeur, _fileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#End Region

#Region " Récapitulatif Mois "

    Private Sub grdRepasMois_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdRepasMois.AfterSelectChange
        If grdRepasMois.Selected.Rows.Count > 0 Then
            ' The last row of grdRepasMois cannot stay selected; choosing it moves the selection
            ' to the row above, for example with 31 rows index 30 moves to index 29.
            If grdRepasMois.Selected.Rows(0).Index = grdRepasMois.Rows.Count - 1 Then
                grdRepasMois.Selected.Rows(0).Activated = False
                grdRepasMois.Selected.Rows(0).Selected = False
                grdRepasMois.Rows(grdRepasMois.Rows.Count - 2).Activated = True
                grdRepasMois.Rows(grdRepasMois.Rows.Count - 2).Selected = True
            Else
                ' The edition period becomes the single day of the row; the handler is called by
                ' hand because setting these properties does not run it here, and then RepasJour
                ' loads that day.
                tsPeriodeEdition.DateDebut = CDate(grdRepasMois.Selected.Rows(0).Cells("Date").Value)
                tsPeriodeEdition.DateFin = CDate(grdRepasMois.Selected.Rows(0).Cells("Date").Value)
                tsPeriodeEdition_ValueChanged()
                RepasJour()
            End If

        End If
    End Sub

    Private Sub grdRepasMois_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles grdRepasMois.BeforeSortChange
        ' Sorting is always cancelled, which keeps the row order that the last-row rule above
        ' depends on.
        e.Cancel = True
    End Sub

#End Region

#Region " Cases à Cocher "

    Private Sub chkJournalPassage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAbsentRepas.CheckedChanged, chkTotalRepas.CheckedChanged, chkJournalPassage.CheckedChanged, chkJournalOubliCarte.CheckedChanged, chkJournalAnomalie.CheckedChanged, chkRecapMois.CheckedChanged, chkRepasConsomme.CheckedChanged, chkDetailMois.CheckedChanged, chkTotalRepasBorne.CheckedChanged, chkTotalRepasNiveau.CheckedChanged
        ' The number of selected editions decides the button: more than one gives the wider button
        ' with the series text, one gives the normal one, and zero disables it.
        Dim _nb As Integer
        Call GetEdition(_nb)
        If _nb > 1 Then
            cmdEditionImprimer.Size = New System.Drawing.Size(143, 34)
            cmdEditionImprimer.Text = rmLibelle.GetString(Name & ".cmdEditionImprimerSerie")
        Else
            cmdEditionImprimer.Size = New System.Drawing.Size(77, 34)
            cmdEditionImprimer.Text = rmLibelle.GetString(Name & ".cmdEditionImprimer")
        End If
        cmdEditionImprimer.Enabled = _nb > 0
        ' Each sub-option is enabled only while its parent edition is checked.
        chkAbsRepasInclureOpp.Enabled = chkAbsentRepas.Checked
        chkAbsRepasExclureForfaitModuleJourArgent.Enabled = chkAbsentRepas.Checked
        chkAbsRepasExclurePltStdCafeteria.Enabled = chkAbsentRepas.Checked
        chkEditionInclureCafet.Enabled = chkRecapMois.Checked
        chkTotalRepasBorneRecapMois.Enabled = chkTotalRepasBorne.Checked
        chkTotalRepasDetailBorne.Enabled = chkTotalRepas.Checked
        cboJournalAnomalie.Enabled = chkJournalAnomalie.Checked
        chkJournalAnomalieInclureTentativesPassage.Enabled = chkJournalAnomalie.Checked
    End Sub

    Private Sub chkEditionInclureCJ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If grdRepasMois.Rows.Count > 0 Then
            ' The active row is saved and restored only when a single day is selected, so that day
            ' stays selected after the month is reloaded; an unset date equals Nothing, which is
            ' Date.MinValue.
            Dim _rechargementInterface As Boolean = (Not tsPeriodeEdition.DateDebut = Nothing AndAlso Not tsPeriodeEdition.DateFin = Nothing AndAlso tsPeriodeEdition.DateDebut = tsPeriodeEdition.DateFin)
            If _rechargementInterface Then grdRepasMois.ActiveRowSave()
            ChargementRepasMois()
            If _rechargementInterface Then grdRepasMois.ActiveRowRestaure()
        End If
    End Sub

#End Region

    Private Sub cmdEditionAvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionAvis.Click
        ' The notice editions are handled by the main window, not by this form.
        Variables.fMain.EditionAvis()
    End Sub

#End Region

End Class
