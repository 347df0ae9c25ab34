' Provides the cafeteria form's edit handlers for registers, families, subfamilies and
' configuration, plus lazy tab loading, a multi-host manual debit and history passage deletion.
' Each button bar follows one cycle: Ajouter or Modifier sets the grid's edit mode and calls
' ModeControlCafeteria(True); Valider checks input, inserts or updates according to the bar's
' mode, then leaves edit mode and calls ResetTab; Annuler leaves edit mode and reloads the list,
' dropping unsaved edits. Each tab's Tag holds a Boolean loaded flag that ChargeTabCafeteria sets
' and ResetTab clears. DebitManuelCollectif and DeleteCafetPassage share the Variables.BDD
' connection in the order open, begin transaction, work, commit, close.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion
Imports VELRELIA.Edition

Partial Public Class frmCafet
    Inherits VELRELIA.Forms.FormTS
#Region "Declaration"
    ''' <summary>
    ''' Message texts are looked up with keys built as Me.Name plus a dot plus the message name, so
    ''' renaming the form changes every key this class reads.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Not created here; it must be assigned before DeleteCafetPassage runs, and rmUsage before
    ''' DebitManuelCollectif logs, because GetString on Nothing throws.
    ''' </summary>
    Private rmErreur As System.Resources.ResourceManager
    Private rmUsage As System.Resources.ResourceManager

    ''' <summary>
    ''' Zero means the selected establishment has no configuration record yet, so the configuration
    ''' Valider inserts instead of updating.
    ''' </summary>
    Private Config_Id As Integer
    ''' <summary>
    ''' Shared state for the multi-host manual debit: host ids in Values, plus Nombre, Usage,
    ''' Date_Action, the computed Montant, the article table and the Succes flag set only after a
    ''' full commit.
    ''' </summary>
    Public DMM As DebitManuelMultiple

#End Region

#Region "Boutons Caisse"
    ''' <summary>
    ''' Only switches the grid to modification; no row is added, unlike the family and subfamily
    ''' Ajouter handlers.
    ''' </summary>
    Private Sub BoutonsCaisse_ModifierClick() Handles BoutonsCaisse.ModifierClick
        grdCaisse.ModeEdit = ControlsLook.ModeEdit.Modification
        ModeControlCafeteria(True)
    End Sub
    Private Sub BoutonsCaisse_SupprimerClick() Handles BoutonsCaisse.SupprimerClick
        Dim MsgBoxTxt As String
        ' Only the first selected row's number appears in the confirmation; DeleteCaisse decides
        ' what is actually removed.
        If grdCaisse.Selected.Rows.Count > 0 Then
            MsgBoxTxt = rmMessage.GetString(Me.Name + ".MsgBoxSupprCaisse")
            MsgBoxTxt = MsgBoxTxt.Replace("[NUM_CAISSE]", grdCaisse.Selected.Rows(0).Cells("Caisse_Num").Text)
            If MessageBox.Show(MsgBoxTxt, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
                DeleteCaisse()
                ' Clears the loaded flags so the other tabs reload data that depended on the
                ' deleted register.
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxSelectCaisse"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
    Private Sub BoutonsCaisse_ValiderClick() Handles BoutonsCaisse.ValiderClick
        If IsSaisieValideCaisse() = True Then
            ' The mode is read from the button bar, not the grid, so the two must stay in step
            ' through the Ajout and Modification handlers.
            If BoutonsCaisse.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                InsertCaisse()
            ElseIf BoutonsCaisse.ModeEdit = ControlsLook.ModeEdit.Modification Then
                UpdateCaisse()
            End If
            grdCaisse.ModeEdit = ControlsLook.ModeEdit.Aucun
            ModeControlCafeteria(False)
            ResetTab()
        Else
            ' Setting Cancel tells the button bar the validation failed; nothing here resets the
            ' grid mode, so the user stays in edit mode to correct the input.
            BoutonsCaisse.Cancel = True
        End If
    End Sub
    Private Sub BoutonsCaisse_AnnulerClick() Handles BoutonsCaisse.AnnulerClick
        grdCaisse.ModeEdit = ControlsLook.ModeEdit.Aucun
        ModeControlCafeteria(False)
        ' Reloading the list discards any uncommitted grid edits.
        SelectListeCaisse()
    End Sub
#End Region

    ''' <summary>
    ''' Picking another establishment reloads its configuration, which in turn sets Config_Id.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        SelectConfig()
    End Sub

#Region "Boutons Config"
    ''' <summary>
    ''' These configuration handlers are wired to the BoutonsTicket bar and change no grid mode,
    ''' only the control state.
    ''' </summary>
    Private Sub BoutonsConfig_ModifierClick() Handles BoutonsTicket.ModifierClick
        ModeControlCafeteria(True)
    End Sub
    Private Sub BoutonsConfig_ValiderClick() Handles BoutonsTicket.ValiderClick
        If IsSaisieValideConfig() = True Then
            If Config_Id = 0 Then
                InsertConfig()
            Else
                UpdateConfig()
            End If
            ModeControlCafeteria(False)
            ResetTab()
        Else
            BoutonsTicket.Cancel = True
        End If
    End Sub
    Private Sub BoutonsConfig_AnnulerClick() Handles BoutonsTicket.AnnulerClick
        ModeControlCafeteria(False)
        ' Cancel reloads the whole current tab rather than a single list.
        ChargeTabCafeteria()
    End Sub
#End Region

#Region "Boutons Famille"
    Private Sub grdFamille_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdFamille.BeforeCellActivate
        If Me.grdFamille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification Then
            ' Rows with Famille_Id -1 cannot be edited in modification mode, and SupprimerClick
            ' also refuses to delete them.
            If e.Cell.Row.Cells("Famille_Id").Value = -1 Then e.Cancel = True
        End If
    End Sub
    Private Sub grdFamille_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdFamille.KeyDown
        ' Enter in Ajout mode validates the new row and returns focus to the grid; in Aucun mode
        ' it starts a new row; in Modification mode it only moves focus to the button bar.
        If e.KeyCode <> Keys.Return Then
            Exit Sub
        End If

        Me.BoutonsFamille.Focus()
        If Me.BoutonsFamille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout Then
            Me.BoutonsFamille.PerformValiderClick()
            Me.grdFamille.Focus()
        ElseIf Me.BoutonsFamille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun Then
            Me.BoutonsFamille.PerformAjouterClick()
        End If
    End Sub
    Private Sub BoutonsFamille_AjouterClick() Handles BoutonsFamille.AjouterClick
        grdFamille.ModeEdit = ControlsLook.ModeEdit.Ajout
        ModeControlCafeteria(True)
        ' AddNew appends the row at the end, so with 5 existing rows the new one has index 5,
        ' which is Rows.Count - 1 used for focusing the label cell.
        grdFamille.Bands(0).AddNew()
        grdFamille.CellFocus(grdFamille.Rows.Count - 1, "Famille_Lib")
    End Sub
    Private Sub BoutonsFamille_ModifierClick() Handles BoutonsFamille.ModifierClick
        grdFamille.ModeEdit = ControlsLook.ModeEdit.Modification
        ModeControlCafeteria(True)
    End Sub
    Private Sub BoutonsFamille_SupprimerClick() Handles BoutonsFamille.SupprimerClick
        Dim MsgBoxTxt As String
        If grdFamille.Selected.Rows.Count > 0 Then
            If grdFamille.Selected.Rows(0).Cells("Famille_Id").Value <> -1 Then
                ' The prompt is the resource text, a space, the family label and " ?".
                MsgBoxTxt = rmMessage.GetString(Me.Name + ".MsgBoxSupprFamille") + " "
                MsgBoxTxt = MsgBoxTxt + grdFamille.Selected.Rows(0).Cells("Famille_Lib").Text + " ?"
                If MessageBox.Show(MsgBoxTxt, Application.ProductName, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                    DeleteFamille()
                    ResetTab()
                End If
            Else
                MsgBoxTxt = rmMessage.GetString(Me.Name + ".MsgBoxSupprPlateauStandard")
                ' The [FAMILLE] placeholder in the resource text is replaced by the label in
                ' single quotes.
                MsgBoxTxt = MsgBoxTxt.Replace("[FAMILLE]", "'" + grdFamille.Selected.Rows(0).Cells("Famille_Lib").Text + "'")
                MessageBox.Show(MsgBoxTxt, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxSelectFamille"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
    Private Sub BoutonsFamille_ValiderClick() Handles BoutonsFamille.ValiderClick
        If IsSaisieValideFamille() = True Then
            If BoutonsFamille.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                InsertFamille()
            ElseIf BoutonsFamille.ModeEdit = ControlsLook.ModeEdit.Modification Then
                UpdateFamille()
            End If
            grdFamille.ModeEdit = ControlsLook.ModeEdit.Aucun
            ModeControlCafeteria(False)
            ResetTab()
        Else
            BoutonsFamille.Cancel = True
        End If
    End Sub
    Private Sub BoutonsFamille_AnnulerClick() Handles BoutonsFamille.AnnulerClick
        grdFamille.ModeEdit = ControlsLook.ModeEdit.Aucun
        ModeControlCafeteria(False)
        SelectListeFamille()
    End Sub

#End Region

#Region "Boutons SousFamille"
    Private Sub BoutonsSousFamille_AjouterClick() Handles BoutonsSousFamille.AjouterClick
        grdSousFamille.ModeEdit = ControlsLook.ModeEdit.Ajout
        ModeControlCafeteria(True)
        ' Same pattern as families: append a row, then focus its label cell through the last row
        ' index.
        grdSousFamille.Bands(0).AddNew()
        grdSousFamille.CellFocus(grdSousFamille.Rows.Count - 1, "SousFamille_Lib")
    End Sub
    Private Sub BoutonsSousFamille_ModifierClick() Handles BoutonsSousFamille.ModifierClick
        grdSousFamille.ModeEdit = ControlsLook.ModeEdit.Modification
        ModeControlCafeteria(True)
    End Sub
    Private Sub BoutonsSousFamille_SupprimerClick() Handles BoutonsSousFamille.SupprimerClick
        Dim MsgBoxTxt As String
        If grdSousFamille.Selected.Rows.Count > 0 Then
            ' Unlike families, no row is protected here; any selected subfamily can be offered for
            ' deletion.
            MsgBoxTxt = rmMessage.GetString(Me.Name + ".MsgBoxSupprSousFamille") + " "
            MsgBoxTxt = MsgBoxTxt + grdSousFamille.Selected.Rows(0).Cells("SousFamille_Lib").Text
            MsgBoxTxt = MsgBoxTxt + " ?"
            If MessageBox.Show(MsgBoxTxt, Application.ProductName, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                DeleteSousFamille()
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxSelectSousFamille"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
    Private Sub BoutonsSousFamille_ValiderClick() Handles BoutonsSousFamille.ValiderClick
        If IsSaisieValideSousFamille() = True Then
            If BoutonsSousFamille.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                InsertSousFamille()
            ElseIf BoutonsSousFamille.ModeEdit = ControlsLook.ModeEdit.Modification Then
                UpdateSousFamille()
            End If
            grdSousFamille.ModeEdit = ControlsLook.ModeEdit.Aucun
            ModeControlCafeteria(False)
            ResetTab()
        Else
            BoutonsSousFamille.Cancel = True
        End If
    End Sub
    Private Sub BoutonsSousFamille_AnnulerClick() Handles BoutonsSousFamille.AnnulerClick
        grdSousFamille.ModeEdit = ControlsLook.ModeEdit.Aucun
        ModeControlCafeteria(False)
        SelectListeSousFamille()
    End Sub

#End Region

#Region "Tab Absences"
    ''' <summary>
    ''' Any change of these criteria reinitialises the grid and shows the Visualiser button again,
    ''' so data is only reloaded when the user asks.
    ''' </summary>
    Private Sub chkAbsences_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkAbsencesInclureOpp.CheckedChanged, chkAbsencesInclureAbsentSelf.CheckedChanged _
        , chkAbsencesUsage.CheckedChanged, chkAbsencesOnlyPlateau.CheckedChanged
        InitGridAbsences()
        cmdAbsencesVisualiser.Visible = True
    End Sub

    Private Sub cmdAbsencesImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbsencesImprimer.Click
        ' Printing runs through StartTraitement with the main window's progress bar rather than
        ' directly on this handler.
        StartTraitement(AddressOf EditionAbsences, VELRELIA.Global.Variables.fMain.ProgressBar)
    End Sub

    Private Sub cmdVisualiserAbsences_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbsencesVisualiser.Click
        SelectListeAbsences()
        ' The button stays hidden until a criterion changes or the grid is cleared.
        cmdAbsencesVisualiser.Visible = False
    End Sub
    Private Sub dtAbsencesPeriode_ValueChanged() Handles dtAbsencesPeriode.ValueChanged
        ' Period and filter changes do not show the button here; it reappears through
        ' grdAbsences_Cleared when the grid raises Cleared.
        InitGridAbsences()
    End Sub
    Private Sub filterAbsences_SelectChanged() Handles filterAbsences.SelectChanged
        InitGridAbsences()
    End Sub
    Private Sub grdAbsences_Cleared() Handles grdAbsences.Cleared
        cmdAbsencesVisualiser.Visible = True
    End Sub
    Private Sub triAbsences_TriChanged() Handles triAbsences.TriChanged
        InitGridAbsences()
        cmdAbsencesVisualiser.Visible = True
    End Sub
    Private Sub optAbsencesRecap_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAbsencesRecap.ValueChanged
        InitGridAbsences()
        cmdAbsencesVisualiser.Visible = True
    End Sub
#End Region

    Private Sub ChargeTabCafeteria()
        ' The tab is flagged loaded before the dispatch, so a key not listed below loads nothing
        ' yet still counts as loaded.
        tabCafeteria.SelectedTab.Tag = True
        Select Case tabCafeteria.SelectedTab.Key
            Case "Historique"
                ChargeTabPageHistorique()
            Case "Editions"
                SelectListeEditionCaisse(grdEditionCaisse)
                dtEditionPeriode.InitPeriode(ControlsLook.TS_Periode.InitDate.AvecDateFin)
                chkEditionUsage.Init(Liste.ListeUsage(Appli.Cafet))
                ChargeTabEdition()
            Case "Articles"
                ChargeTabPageArticle()
            Case "Boutons"
                ChargeTabPageBoutons()
            Case "Configuration"
                ChargeTabConfiguration()
            Case "Absences"
                ChargeTabPageAbsences()
        End Select
    End Sub
    ''' <summary>
    ''' Clears the loaded flag of every tab in all three tab controls, then marks only the visible
    ''' main tab, and the visible configuration subtab when Configuration is showing; the selected
    ''' edition subtab stays unmarked.
    ''' </summary>
    Private Sub ResetTab()
        Dim i As Integer
        For i = 0 To tabCafeteria.Tabs.Count - 1
            tabCafeteria.Tabs(i).Tag = False
        Next
        For i = 0 To tabConfiguration.Tabs.Count - 1
            tabConfiguration.Tabs(i).Tag = False
        Next
        For i = 0 To tabEdition.Tabs.Count - 1
            tabEdition.Tabs(i).Tag = False
        Next

        tabCafeteria.SelectedTab.Tag = True
        If tabCafeteria.SelectedTab.Key = "Configuration" Then
            tabConfiguration.SelectedTab.Tag = True
        End If

    End Sub
    ''' <summary>
    ''' _MntTarif is the price of 100 points. Example: tariff 250, a checked article of 40 points
    ''' taken 3 times gives Prix_Montant from 250*40/100 = 100, adds 120 points to the total, and
    ''' Montant = CInt(250*120/100) = 300. With no article table, Montant becomes 0.
    ''' </summary>
    Private Sub CalculMontantTotalArticlesCafet(ByVal _MntTarif As Integer)
        Dim dr As DataRow
        Dim Auj_nb_Produit_Total As Integer = 0
        If DMM.ListeArticlesCafet IsNot Nothing Then
            ' Pour chaque article selectionné :
            For Each dr In DMM.ListeArticlesCafet.Rows
                If CType(dr.Item("Debiter"), Boolean) = True Then
                    ' Prix unitaire de l'article = nbr de produit prix 100
                    dr.Item("Prix_Montant") = AmountToDecimal(_MntTarif * CType(dr.Item("Article_Nb_Points"), Double) / 100)

                    Auj_nb_Produit_Total = Auj_nb_Produit_Total + (dr.Item("Article_Nb_Points") * dr.Item("Nb_Article"))
                End If
            Next
        End If
        DMM.Montant = CInt(_MntTarif * Auj_nb_Produit_Total / 100)
    End Sub

    Private Sub ChargeTabPageHistorique()
        Dim XMLfile As XMLEdit

        ' Access rights are applied to the tab and its buttons before anything is loaded.
        AccesTab(Droit.Cafet_Histo, tabCafeteria.Tabs("Historique"))
        cmdDebitManuelMultiple.AccesBoutons(Droit.Cafet_Histo)
        BoutonsHistoSupprimer.AccesBoutons(Droit.Cafet_Histo)

        tsPeriodeHisto.InitPeriode(ControlsLook.TS_Periode.InitDate.AvecDateFin)
        filterHistorique.Appli = Appli.Cafet
        cboHistoEtab.InitTous()

        ' The same filter file is handed to the filter control and read back into the tab page
        ' controls to restore the saved selection.
        filterHistorique.Fichier = Variables.FilterDir & "\" & Filtre.CafetPassage
        XMLfile = New XMLEdit(Variables.FilterDir & "\" & Filtre.CafetPassage)
        XMLfile.ReadSelect(tabPageHistorique)

        ' Runs the query only after the period, establishment and restored selections are in
        ' place.
        cmdHistoAppliquer.PerformClick()

        ' The disposable-card checkbox is shown only when the UseCarteJetable parameter is true.
        chkHistoCafetCJ.Visible = CType(Variables.ListParametre("UseCarteJetable").Parametre_Valeur, Boolean)
    End Sub
    ''' <summary>
    ''' Inserts one cafeteria passage per host in DMM.Values inside a single transaction, collecting
    ''' results in Rapport; any failure or cancel goes to FinDebitConso, which rolls back while a
    ''' transaction is still open.
    ''' </summary>
    Private Sub DebitManuelCollectif()
        Dim Ok, EnTransaction As Boolean
        Dim Pourcent As Decimal
        Dim Rapport As New clsRapport
        Dim i As Integer
        Dim frmRap As frmRapport

        Ok = True
        EnTransaction = False
        Cursor.Current = Curseur(CurseurWait)

        If Variables.BDD.Open() = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' EnTransaction is still False here, so FinDebitConso skips the rollback.
            GoTo FinDebitConso
        End If
        If Variables.BDD.BeginTransaction(False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinDebitConso
        End If
        EnTransaction = True

        grdHistoResto.ProgressBar.Position = 0
        grdHistoResto.ProgressBar.Visible = True

        Pourcent = 0
        For i = 0 To DMM.Values.Length - 1
            ' Checked before each host; Ok False suppresses the report and the rollback undoes
            ' passages already inserted.
            If TraitementAnnule = True Then
                Ok = False
                GoTo FinDebitConso
            End If
            InsertCafetPassage(CInt(DMM.Values(i)), Rapport)
            ' Each host adds 100/count percent. With 8 hosts each step adds 12.5, the label shows
            ' "12.5" (with the culture's separator) and the bar position is CInt(12.5) = 12.
            Pourcent = Pourcent + (100 / DMM.Values.Length)
            grdHistoResto.ProgressBar.Position = CInt(Pourcent)
            grdHistoResto.ProgressBar.LabelMessage = Pourcent.ToString("0.0") + "%"
        Next

        ' The event log entry is written only when at least one host was processed, pluralising
        ' passages by DMM.Nombre and hosts by the host count.
        If DMM.Values.Length > 0 Then
            SetEvenSoft(Acte.Cafeteria_Debit, _
                        "Débit de " & DMM.Nombre _
                        & " passage" & IIf(DMM.Nombre = 1, "", "s") _
                        & " à la Cafétéria sur " & DMM.Values.Length.ToString _
                        & " hôte" & IIf(DMM.Values.Length > 1, "s", "") _
                        & " pour le " & rmUsage.GetString(DMM.Usage) _
                        & " du " & DMM.Date_Action.ToShortDateString)
        End If

        ' A second check catches a cancel requested during the last insert or the logging, before
        ' the commit.
        If TraitementAnnule = True Then
            Ok = False
            GoTo FinDebitConso
        End If
        If Variables.BDD.CommitTransaction(False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinDebitConso
        End If
        EnTransaction = False

        If Variables.BDD.Close() = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinDebitConso
        End If

        ' Succes is set only after both commit and close succeed.
        DMM.Succes = True

' Reached on success and failure alike; EnTransaction is True only if the commit was not done, so
' only then is a rollback attempted.
FinDebitConso:
        grdHistoResto.ProgressBar.Visible = False
        If EnTransaction = True Then
            If Variables.BDD.RollbackTransaction(False) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
            If Variables.BDD.Close = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
        End If

        Cursor.Current = Curseur(CurseurFleche)
        ' The report is shown only when no cancel occurred; StopTraitement is called on every
        ' path.
        If Ok = True Then
            StopAnnulation()
            frmRap = New frmRapport
            frmRap.AfficheRapport(Rapport.Rtf)
        End If
        StopTraitement()

    End Sub
    ''' <summary>
    ''' Deletes the selected history passages in one transaction, each only if Journal.IsModifiable
    ''' accepts its day for the establishment chosen in cboHistoEtab; refused rows are reported in
    ''' red instead.
    ''' </summary>
    Private Sub DeleteCafetPassage()
        Dim passageRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim frmRap As frmRapport
        Cursor.Current = Curseur(CurseurWait)
        ' The shared report is emptied first because it is shown at the end on every path.
        Variables.Rapport.Clear()
        If Variables.BDD.Open = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Variables.BDD.BeginTransaction = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each passageRow In grdHistoResto.Selected.Rows
                If Journal.IsModifiable(CDate(passageRow.Cells("Jour").Value), CInt(cboHistoEtab.Value)) = True Then
                    Journal.DeletePassage(passageRow.Cells("Journal_Num_Serie").Text, CInt(passageRow.Cells("Hote_Id").Text), Acte.Cafeteria_DeletePassage)
                    Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoOk") + " (" + passageRow.Cells("Jour").Text + " - " + passageRow.Cells("Hote_EleNom").Text + " " + passageRow.Cells("Hote_ElePre").Text + ")")
                Else
                    Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoKo") + " (" + passageRow.Cells("Jour").Text + " - " + passageRow.Cells("Hote_EleNom").Text + " " + passageRow.Cells("Hote_ElePre").Text + ")", Color.Red)
                End If
            Next
            If Variables.BDD.CommitTransaction() = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Variables.BDD.Close() = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The active row is saved and restored around the reload so the user keeps their
                ' place in the refreshed history.
                grdHistoResto.ActiveRowSave()
                SelectHistoCafet()
                grdHistoResto.ActiveRowRestaure()
            End If
        End If
        Cursor.Current = Curseur(CurseurFleche)

        ' The report is displayed even when opening or committing failed, then holding only the
        ' lines written so far.
        frmRap = New frmRapport
        frmRap.AfficheRapport(Variables.Rapport)
    End Sub
    Private Sub InitGridHisto()
        ' Only empties the history grid; data returns when the history query runs again.
        grdHistoResto.Clear()
    End Sub
End Class
