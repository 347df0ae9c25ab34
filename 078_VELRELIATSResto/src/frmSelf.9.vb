' Event handlers for the self-service screen, wired to grids, option sets, toolbars and tabs.
' Forecast, absence and statistics controls refresh their data by calling PrevisionMax,
' InitGridAbsence or InitChartStat. Print and long jobs run through StartTraitement with a
' progress bar. The special-card grid and the cover-limit grid share one edit cycle: the Ajouter
' or Modifier button sets the grid's ModeEdit and enables editing, then Valider checks the input,
' inserts or updates, and leaves edit mode, while Annuler reloads the data. Each tab's Tag holds a
' "loaded" flag that ChargeTabSelf sets and ResetTab clears, and RequeteWhere builds the SQL
' filter fragment for the history tab.
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region " Variables "

    'Variable permettant de savoir si l'on affiche les carteSpeciale que l'on a saisit ou les cartes speciale actualisée

#End Region 'Variables

#Region " Fonctions Longues "


#End Region ' Fonctions Longues

#Region " Gestion changement liste "

    Private Sub cmdCalculPrevision_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalculPrevision.Click

        ' PrevisionMax runs on the UI thread here, so the wait cursor is set before the grid is
        ' emptied and restored only after the forecast has been recomputed.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)
        ' The grid source is used as a DataTable and its rows are cleared first, so old figures
        ' never stay on screen during the calculation; when nothing is bound yet, PrevisionMax is
        ' left to fill the grid.
        If Not grdPrevisionRepas.DataSource Is Nothing Then
            CType(grdPrevisionRepas.DataSource, DataTable).Clear()
            grdPrevisionRepas.Refresh()
        End If
        PrevisionMax()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    Private Sub dtJour_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The forecast is recomputed only when the control holds a value that IsDate accepts.
        If IsDate(dtJour.Value) Then
            PrevisionMax()
        End If

    End Sub

    Private Sub cmdImprimerPrevision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerPrevision.Click
        ' Printing runs PrevisionImpression through StartTraitement with the main window's
        ' progress bar, unlike the calculation button, which calls PrevisionMax directly.
        StartTraitement(New System.Threading.ThreadStart(AddressOf PrevisionImpression), [Global].Variables.fMain.ProgressBar)
    End Sub

    Private Sub chkComptabiliserReserv_CheckedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkComptabiliserReserv.CheckedValueChanged

        ' The reservation forecast options can be edited only while reservations are being
        ' counted.
        optPrevReserv.Enabled = chkComptabiliserReserv.Checked

    End Sub

    Private Sub tsPeriodeAbsence_ValueChanged() Handles tsPeriodeAbsence.ValueChanged
        InitGridAbsence()
    End Sub

    Private Sub filtreAbsence_SelectChanged() Handles filtreAbsence.SelectChanged
        InitGridAbsence()
    End Sub

    Private Sub optAbsence_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAbsencePresence.ValueChanged
        ' Each of the four known option values enables exactly one counter and disables the other
        ' three. Any other value leaves the enabled states unchanged.
        If optAbsencePresence.Value = "Consecutif" Then
            cptJourAbsenceConsecutif.Enabled = True
            cptJourAbsenceNonConsecutif.Enabled = False
            cptJourPresence.Enabled = False
            cptPassageMulti.Enabled = False
        ElseIf optAbsencePresence.Value = "NonConsecutif" Then
            cptJourAbsenceConsecutif.Enabled = False
            cptJourAbsenceNonConsecutif.Enabled = True
            cptJourPresence.Enabled = False
            cptPassageMulti.Enabled = False
        ElseIf optAbsencePresence.Value = "Present" Then
            cptJourAbsenceConsecutif.Enabled = False
            cptJourAbsenceNonConsecutif.Enabled = False
            cptJourPresence.Enabled = True
            cptPassageMulti.Enabled = False
        ElseIf optAbsencePresence.Value = "PassageMulti" Then
            cptJourAbsenceConsecutif.Enabled = False
            cptJourAbsenceNonConsecutif.Enabled = False
            cptJourPresence.Enabled = False
            cptPassageMulti.Enabled = True
        End If
        ' The absence grid is rebuilt after every option change, including a value that matched
        ' none of the branches above.
        InitGridAbsence()
    End Sub

    Private Sub cptJourAbsenceConsecutif_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cptJourAbsenceConsecutif.ValueChanged
        InitGridAbsence()
    End Sub

    Private Sub cptJourAbsenceNonConsecutif_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cptJourAbsenceNonConsecutif.ValueChanged, cptJourPresence.ValueChanged, cptPassageMulti.ValueChanged
        InitGridAbsence()
    End Sub

    Private Sub cptJourPresence_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cptJourPresence.ValueChanged
        InitGridAbsence()
    End Sub

    Private Sub cmdAppliquerAbsence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerAbsence.Click
        ' SelectAbsencePresence runs through StartTraitement and reports to the absence grid's own
        ' progress bar. The Apply button is hidden as soon as the work starts, not when it ends.
        StartTraitement(New System.Threading.ThreadStart(AddressOf SelectAbsencePresence), grdAbsence.ProgressBar)
        cmdAppliquerAbsence.Visible = False
    End Sub

    Private Sub cmdImprimerAbsence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerAbsence.Click
        StartTraitement(New System.Threading.ThreadStart(AddressOf AbsenceProlongeImpression), [Global].Variables.fMain.ProgressBar)
    End Sub

    Private Sub tsPeriodeStat_ValueChanged() Handles tsPeriodeStat.ValueChanged
        InitChartStat()
    End Sub

    Private Sub filtreStat_SelectChanged() Handles filtreStat.SelectChanged
        InitChartStat()
    End Sub

    Private Sub optGraphStat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGraphStat.ValueChanged
        ' With "Bornes" the period selector shrinks to 25 and the average panel becomes usable.
        ' Any other value sets it back to 85 and disables the panel, so the average settings only
        ' apply to that graph type.
        If optGraphStat.Value = "Bornes" Then
            tsPeriodeStat.Height = 25
            pnlStatMoyenne.Enabled = True
        Else
            tsPeriodeStat.Height = 85
            pnlStatMoyenne.Enabled = False
        End If
        InitChartStat()
    End Sub

    Private Sub cmdAppliquerStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerStat.Click
        SelectStat()
    End Sub

    Private Sub cmdStatImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStatImprimer.Click
        StartTraitement(New System.Threading.ThreadStart(AddressOf StatImpression), [Global].Variables.fMain.ProgressBar)
    End Sub

    Private Sub chkStatMoyenne_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStatMoyenne.CheckedChanged
        ' The clipping spinner can be edited only while the average is ticked, and the chart is
        ' redrawn in both cases.
        spnStatEcrete.Enabled = chkStatMoyenne.Checked
        InitChartStat()
    End Sub

    Private Sub spnStatEcrete_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnStatEcrete.ValueChanged
        InitChartStat()
    End Sub

    Private Sub optUsageStat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUsageStat.ValueChanged
        InitChartStat()
    End Sub

    Private Sub chartStat_ChartDrawItem(ByVal sender As Object, ByVal e As Infragistics.UltraChart.Shared.Events.ChartDrawItemEventArgs) Handles chartStat.ChartDrawItem

    End Sub

#End Region

#Region " Gestion de la Grille CarteSpeciale "

    Private Sub grdCarteSpecial_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdCarteSpecial.BeforeCellActivate
        ' The debit amount cell can be entered only on rows whose function equals
        ' CarteSpeciale.Carte_Self. OrElse tests DBNull first, so the comparison never sees a null
        ' function and a row with no function is also blocked.
        If e.Cell.Column.Key.ToUpper = "CarteSpecial_Mnt_Debit".ToUpper Then
            If IsDBNull(e.Cell.Row.Cells("CarteSpecial_Fonction").Value) OrElse e.Cell.Row.Cells("CarteSpecial_Fonction").Value <> CarteSpeciale.Carte_Self Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub grdCarteSpecial_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdCarteSpecial.CellChange
        If e.Cell.Column.Key.ToUpper = "CarteSpecial_Fonction".ToUpper Then
            Dim vList As Infragistics.Win.ValueList = Liste.ListeCarteSpeciale
            ' The typed text is found in the card-function value list by exact match, and that
            ' item's DataValue is compared. When the function is not Carte_Self, the debit amount
            ' is emptied, so no row keeps an amount that BeforeCellActivate would stop the user
            ' from editing.
            If vList.ValueListItems(vList.FindStringExact(e.Cell.Text)).DataValue <> CarteSpeciale.Carte_Self Then
                e.Cell.Row.Cells("CarteSpecial_Mnt_Debit").Value = ""
            End If
        End If
    End Sub

    Private Sub grdCarteSpecial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdCarteSpecial.KeyPress
        ' The owner and note columns take free text. Every other column gets numeric key
        ' filtering, and the column keys are compared without regard to case.
        If grdCarteSpecial.ActiveCell.Column.Key.ToLower <> "CarteSpecial_Proprietaire".ToLower AndAlso grdCarteSpecial.ActiveCell.Column.Key.ToLower <> "CarteSpecial_Note".ToLower Then
            ' The first '.' or ',' typed is replaced by the system decimal separator, and any
            ' further separator is swallowed. For example, typing ',' into "12" gives "12" plus
            ' the separator, while typing '.' into "12,5" is ignored.
            If e.KeyChar = "." Or e.KeyChar = "," Then
                If grdCarteSpecial.ActiveCell.Text.IndexOf(".") = -1 And grdCarteSpecial.ActiveCell.Text.IndexOf(",") = -1 Then
                    e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                Else
                    e.Handled = True
                End If
            Else
                ' Backspace always passes; any other key must pass the numeric IsValidKey check or
                ' it is discarded.
                If Not e.KeyChar = vbBack Then
                    If Not Validation.Validate.IsValidKey(CShort(Asc(e.KeyChar)), Validation.Validate.TypeSaise.Numerique) Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

#Region " Gestion de la barre d'outils "

    Private Sub BoutonsCarteSpecial_AjouterClick() Handles BoutonsCarteSpecial.AjouterClick

        ' ModeEdit is set before ModeControlSelf(True) enables the controls. The new row from
        ' Bands(0).AddNew is taken to be the last row, which is why focus goes to Rows.Count - 1
        ' on the card column.
        grdCarteSpecial.ModeEdit = ModeEdit.Ajouter
        ModeControlSelf(True)
        grdCarteSpecial.Bands(0).AddNew()
        grdCarteSpecial.CellFocus(grdCarteSpecial.Rows.Count - 1, "CarteSpecial_Carte")

    End Sub

    Private Sub BoutonsCarteSpecial_ModifierClick() Handles BoutonsCarteSpecial.ModifierClick

        ' Modify only switches modes and adds no row; the user edits the existing rows in place.
        grdCarteSpecial.ModeEdit = ModeEdit.Modifier
        ModeControlSelf(True)

    End Sub

    Private Sub BoutonsCarteSpecial_SupprimerClick() Handles BoutonsCarteSpecial.SupprimerClick

        ' Deleting needs at least one selected row and a Yes answer. After the delete, ResetTab
        ' marks the other tabs for reload because their data may depend on the cards.
        If grdCarteSpecial.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprCarteSpecial"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteCarteSpecial()
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectCarteSpecial"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub BoutonsCarteSpecial_ValiderClick() Handles BoutonsCarteSpecial.ValiderClick

        ' When the input is invalid, setting Cancel on the toolbar keeps it in edit mode. The
        ' insert/update choice reads the toolbar's ModeEdit, not the grid's; if it is neither
        ' Ajouter nor Modifier, nothing is saved but edit mode is still left.
        If IsSaisieValideCarteSpecial() Then
            If BoutonsCarteSpecial.ModeEdit = ModeEdit.Ajouter Then
                InsertCarteSpecial()
            ElseIf BoutonsCarteSpecial.ModeEdit = ModeEdit.Modifier Then
                UpdateCarteSpecial()
            End If
            grdCarteSpecial.ModeEdit = ModeEdit.Aucun
            ModeControlSelf(False)
            ' Edit mode is turned off before ResetTab, so the tabs are flagged for reload only
            ' after the save succeeds.
            ResetTab()
        Else
            BoutonsCarteSpecial.Cancel = True
        End If

    End Sub

    Private Sub BoutonsLecteur_AnnulerClick() Handles BoutonsCarteSpecial.AnnulerClick

        ' Cancel reloads the list with SelectListeCarteSpecial, which discards unsaved rows,
        ' including one added by Ajouter.
        grdCarteSpecial.ModeEdit = ModeEdit.Aucun
        ModeControlSelf(False)
        SelectListeCarteSpecial()

    End Sub

#End Region ' Gestion des boutons

#End Region ' Grille ListeCarteSpecial

#Region " Gestion du Control de Configuration "

    Private Sub tabConfiguration_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabConfiguration.SelectedTabChanged
        ' The tab's Tag serves as a loaded flag; the tab is loaded when the flag was never set or
        ' is False.
        If CBool(tabConfiguration.SelectedTab.Tag Is Nothing Or Not tabConfiguration.SelectedTab.Tag) Then
            ChargeTabConfiguration()
        End If
    End Sub

#Region " ComboEtab "

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected

        ' RowSelected can fire while no row is selected, so the operating settings are read only
        ' when a row exists.
        If Not cboEtab.SelectedRow Is Nothing Then
            SelectExploitSelf()
        End If

    End Sub

    Private Sub BoutonsExploitation_ModifierClick() Handles BoutonsExploitation.ModifierClick

        ' When the operating settings are shared by all establishments, only a user with access to
        ' every establishment may edit them. Cancel keeps the toolbar out of edit mode, and Exit
        ' Sub skips enabling the controls.
        If cboEtab.ConfigCommune AndAlso Not Autorisation.HasAccessAllEtab Then
            MessageBox.Show("Votre configuration indique que la configuration de l'exploitation du self est commune à tous les établissements." & ControlChars.CrLf & _
               "Donc seul un utilisateur étant autorisé à tous les afficher peut modifier ces informations." & ControlChars.CrLf & ControlChars.CrLf & _
               "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            BoutonsExploitation.Cancel = True
            Exit Sub
        End If

        ModeControlConfiguration(True)

    End Sub

    Private Sub BoutonsExploitation_ValiderClick() Handles BoutonsExploitation.ValiderClick

        ' The order is: save, mark all tabs for reload, reload the global establishment data with
        ' InitEtab(True), then leave edit mode.
        UpdateEtabExploitSelf()
        ResetTab()
        GlobalInit.InitEtab(True)
        ModeControlConfiguration(False)

    End Sub

    Private Sub BoutonsExploitation_AnnulerClick() Handles BoutonsExploitation.AnnulerClick

        ' Cancel re-reads the settings for the selected establishment so the unsaved edits are
        ' dropped.
        ModeControlConfiguration(False)
        SelectExploitSelf()

    End Sub

#End Region ' ComboEtab

#Region " Grille limite couvert "

    Private Sub grdLimiteCouvert_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdLimiteCouvert.BeforeCellActivate
        ' An unbound cell whose value is empty cannot be entered; bound columns are never blocked
        ' here.
        If Not e.Cell.Column.IsBound Then
            If e.Cell.Value = "" Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub grdLimiteCouvert_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdLimiteCouvert.CellChange
        ' Only a change of Appli_Id rebuilds the usage list, because the usage choices are built
        ' from the application.
        Select Case e.Cell.Column.Key.ToUpper
            Case "Appli_Id".ToUpper
                ChangeListUsage(e.Cell)
        End Select
    End Sub


#Region " Gestion de la barre d'outils "

    Private Sub BoutonsLimiteCouvert_AjouterClick() Handles BoutonsLimiteCouvert.AjouterClick

        grdLimiteCouvert.ModeEdit = ModeEdit.Ajouter
        ModeControlConfiguration(True)

        ' A new row starts with all seven day limits at 0 and Appli_Id at 1. ChangeListUsage runs
        ' before the usage is set to 3, so that value is placed against the list built for
        ' application 1. Focus then goes to column 1 of the last row.
        Dim row As UltraGridRow = grdLimiteCouvert.Bands(0).AddNew
        row.Cells("LimiteCouvert_Lun").Value = 0
        row.Cells("LimiteCouvert_Mar").Value = 0
        row.Cells("LimiteCouvert_Mer").Value = 0
        row.Cells("LimiteCouvert_Jeu").Value = 0
        row.Cells("LimiteCouvert_Ven").Value = 0
        row.Cells("LimiteCouvert_Sam").Value = 0
        row.Cells("LimiteCouvert_Dim").Value = 0
        row.Cells("Appli_Id").Value = 1
        ChangeListUsage(row.Cells("Appli_Id"))
        row.Cells("LimiteCouvert_Usage").Value = 3
        grdLimiteCouvert.CellFocus(grdLimiteCouvert.Rows.Count - 1, 1)
    End Sub

    Private Sub BoutonsLimiteCouvert_ModifierClick() Handles BoutonsLimiteCouvert.ModifierClick

        ' Modify needs at least one row; on an empty grid the toolbar action is cancelled.
        ' Otherwise focus goes to the first row, column 1.
        If grdLimiteCouvert.Rows.Count > 0 Then
            grdLimiteCouvert.ModeEdit = ModeEdit.Modifier
            ModeControlConfiguration(True)
            grdLimiteCouvert.CellFocus(0, 1)
        Else
            BoutonsLimiteCouvert.Cancel = True
        End If

    End Sub

    Private Sub BoutonsLimiteCouvert_SupprimerClick() Handles BoutonsLimiteCouvert.SupprimerClick
        ' Deleting follows the same select-and-confirm pattern as the card grid, but it ends
        ' without ResetTab.
        If grdLimiteCouvert.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprLimiteCouvert"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                DeleteLimiteCouvert()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectLimiteCouvert"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BoutonsLimiteCouvert_ValiderClick() Handles BoutonsLimiteCouvert.ValiderClick

        ' After a valid save, InitEtab(True) refreshes the global establishment data and then edit
        ' mode ends. Unlike the card grid, no tab is marked for reload.
        If IsSaisieValideLimiteCouvert() Then
            If BoutonsLimiteCouvert.ModeEdit = ModeEdit.Ajouter Then
                InsertLimiteCouvert()
            ElseIf BoutonsLimiteCouvert.ModeEdit = ModeEdit.Modifier Then
                UpdateLimiteCouvert()
            End If
            GlobalInit.InitEtab(True)
            grdLimiteCouvert.ModeEdit = ModeEdit.Aucun
            ModeControlConfiguration(False)
        Else
            BoutonsLimiteCouvert.Cancel = True
        End If

    End Sub

#End Region ' Gestion des boutons

    Private Sub BoutonsLimiteCouvert_AnnulerClick() Handles BoutonsLimiteCouvert.AnnulerClick
        ' Cancel reloads the limits with SelectLimiteCouvert, dropping unsaved rows and values.
        grdLimiteCouvert.ModeEdit = ModeEdit.Aucun
        ModeControlConfiguration(False)
        SelectLimiteCouvert()
    End Sub

#End Region ' Grille limite couvert

#Region " Tab Control "

    Private Sub ChargeTabSelf()

        ' With no tab selected, neither the cursor nor the loaded flags are touched.
        If tabSelf.SelectedTab Is Nothing Then Exit Sub

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)
        ' The tab is marked loaded before its page is filled, and ResetTab is what clears this
        ' flag. On the Edition tab, _Actualise chooses between reloading the month's meals and a
        ' full page load; for an unknown key only the cursor and mode reset run.
        tabSelf.SelectedTab.Tag = True
        Select Case tabSelf.SelectedTab.Key
            Case "Historique"
                ChargeTabPageHistorique()
            Case "Edition"
                If _Actualise Then
                    ChargementRepasMois()
                Else
                    ChargeTabPageEdition()
                End If
            Case "PrevisionsRepas"
                ChargeTabPagePrevisionRepas()
            Case "Absences"
                ChargeTabPageAbsences()
            Case "CarteSpeciale"
                ChargeTabPageCarteSpeciale()
            Case "Configuration"
                ChargeTabPageConfiguration()
            Case "Stat"
                ChargeTabPageStats()
        End Select
        ' Every tab load ends by leaving edit mode, so switching tabs never leaves the
        ' self-service controls editable.
        ModeControlSelf(False)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    Private Sub ResetTab()
        ' Every tab is marked unloaded except the current one, which stays marked loaded. A check
        ' on Tag therefore treats only the other tabs as stale.
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabSelf.Tabs
            tab.Tag = False
        Next
        If Not tabSelf.SelectedTab Is Nothing Then
            tabSelf.SelectedTab.Tag = True
        End If
    End Sub

    Private Sub ChargeTabPageHistorique()

        'Charge l'Historique si autorisé
        Autorisation.AccesTab(Droit.Self_Historique, tabSelf.Tabs("Historique"))

        'On contrôle les différents boutons en fonction des droits
        cmdDebitManuelMultiple.AccesBoutons(Droit.Self_Historique)
        ' The multiple manual debit button and the delete buttons are enabled according to the
        ' same history right that controls access to the tab.
        BoutonsHistoSupprimer.AccesBoutons(Droit.Self_Historique)

        'Charge les controles de l'historique (dates, checkbox et grille)
        tsPeriodeHisto.InitPeriode(TS_Periode.InitDate.MoisPrecedent)
        ' The period starts at the previous month and its bounds are copied into the filter, so
        ' the filter and the period selector start out in step.
        filterHistorique.Appli = Appli.Self
        cboHistoEtab.InitTous()
        filterHistorique.DateDebut = tsPeriodeHisto.DateDebut
        filterHistorique.DateFin = tsPeriodeHisto.DateFin
        filterHistorique.FiltreHistorique = True
        ' The filter file and the XMLEdit reader use the same path under FilterDir, and ReadSelect
        ' applies the saved selection to the history page.
        filterHistorique.Fichier = [Global].Variables.FilterDir & "\" & CStr(140)
        Dim edit As New Edition.XMLEdit([Global].Variables.FilterDir & "\" & CStr(140))
        edit.ReadSelect(tabPageHistorique)
        ' The cafeteria checkbox shows only when ListAppli(3) is active. Each disposable-card
        ' checkbox also needs the UseCarteJetable parameter, read with CBool.
        chkHistoCafet.Visible = [Global].Variables.ListAppli(3).IsActivate
        chkHistoCafetCJ.Visible = [Global].Variables.ListAppli(3).IsActivate AndAlso CBool([Global].Variables.ListParametre("UseCarteJetable").Parametre_Valeur)
        chkHistoSelfCJ.Visible = CBool([Global].Variables.ListParametre("UseCarteJetable").Parametre_Valeur)

    End Sub

    ''' <summary>
    ''' The function returns a fragment that starts with AND and holds no WHERE keyword, so the
    ''' caller must append it to an existing condition. Each clause starts with a tab.
    ''' </summary>
    Private Function RequeteWhere() As String

        'Filtre sur les actes à afficher
        Dim values As String = CStr(1006)
        'Gère la présence des passages Cafeteria manuels
        If chkHistoCafet.Checked Then
            ' The act code list starts with one code; a second code is added only when the
            ' cafeteria box is ticked.
            values &= ", " & CStr(1008)
        End If

        'Filtre sur l'etablissement
        Dim Filtre_Etab As String
        ' An establishment value of 0 expands to every establishment the user is authorised for
        ' through GetListEtab; any other value filters on that single id.
        If cboHistoEtab.Value = 0 Then
            Filtre_Etab = "Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            Filtre_Etab = "Etab_Id = " & cboHistoEtab.Value & " "
        End If

        'La requete
        Dim sqlStr As String
        sqlStr = vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateDebut.ToShortDateString) & " "
        ' The end bound is exclusive and one day past DateFin, so actions at any time on the last
        ' day are kept. For example, a period of the 1st to the 31st gives ">= 1st" and "< 1st of
        ' the next month".
        sqlStr &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1).ToShortDateString) & " "
        sqlStr &= vbTab & "AND TSC_Journal.Journal_Acte IN (" & values & ") "
        sqlStr &= vbTab & "AND TSF_Hote." & Filtre_Etab & " "
        ' The extra criteria from the filter control are added only while that filter is ticked.
        If filterHistorique.Checked Then
            sqlStr &= " AND " & filterHistorique.WhereValue
        End If

        'si history carte jetable
        If chkHistoSelfCJ.Checked Or chkHistoCafetCJ.Checked Then

            ' When either disposable-card box is ticked, an OR group is appended with its own act
            ' codes. Both boxes give both codes; one box gives only its code.
            sqlStr &= vbTab & "OR ("
            If chkHistoSelfCJ.Checked And chkHistoCafetCJ.Checked Then
                sqlStr &= "TSC_Journal.Journal_Acte IN (" & CStr(1006) & ", " & CStr(1008) & ") "
            ElseIf chkHistoSelfCJ.Checked And Not chkHistoCafetCJ.Checked Then
                sqlStr &= "TSC_Journal.Journal_Acte = " & CStr(1006) & " "
            ElseIf Not chkHistoSelfCJ.Checked And chkHistoCafetCJ.Checked Then
                sqlStr &= "TSC_Journal.Journal_Acte = " & CStr(1008) & " "
            End If

            ' The date bounds are repeated inside the group because the OR group does not reuse
            ' the AND conditions written before it.
            sqlStr &= " AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateDebut.ToShortDateString)
            sqlStr &= " AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1).ToShortDateString)

            sqlStr &= " AND EXISTS"
            sqlStr &= " ( SELECT 1"
            sqlStr &= " FROM TSF_Jet "
            sqlStr &= vbTab & "INNER JOIN TSF_JetDistrib ON Tsf_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
            ' The EXISTS is tied to the outer row through Jet_Id, and the establishment is
            ' filtered on the card distributor rather than on the host. The two closing
            ' parentheses end the subquery and the OR group.
            sqlStr &= " WHERE" & vbTab & "TSF_JetDistrib." & Filtre_Etab & " AND TSC_Journal.Jet_Id = TSF_Jet.Jet_Id)) "

        End If

        ' The fragment is returned as built; nothing is cached, so each call reflects the current
        ' checkbox, period and establishment values.
        Return sqlStr

    End Function

#End Region ' Tab Controle

#End Region

End Class
