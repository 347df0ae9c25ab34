' Runs the reimbursement form for excess advances, split into the Remboursement, Historique and
' DiskTG pages of tabRemboursement. Each page is loaded the first time it is shown, and the tab's
' Tag serves as a "loaded" flag. On the reimbursement page, the establishment, period,
' advance-type and host filters feed InitGridHote and cmdAppliquer fills grdHote. The user ticks
' rows and enters amounts, and cmdExecuter then either generates a pending transfer file or
' inserts reimbursements directly. The history and DiskTG pages list, print, delete or validate
' operations through the shared _diskTG object, and writes such as inserts, deletions and
' validations call ResetTab so the other pages reload on their next display.
Option Strict Off
Option Explicit On

Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.ControlsLook.TS_SelectGrid
Imports VELRELIA.Forms
Imports VELRELIA.Global


Partial Public Class frmRemboursement
    Inherits FormTS

#Region "Variables Globales Form"

#End Region

#Region "Gestion Generique du Form"

    Private Sub frmRemboursement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Because the handler is attached here rather than with Handles, tab changes raised before
        ' Load do not trigger a page load.
        AddHandler tabRemboursement.SelectedTabChanged, AddressOf tabRemboursement_SelectedTabChanged
    End Sub

    Private Sub tabRemboursement_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A Tag of Nothing (never loaded) or False (cleared by ResetTab) triggers the load.
        ' ChargeTabRemboursement then sets it to True, so coming back to an already loaded tab
        ' does not reload it.
        If tabRemboursement.SelectedTab.Tag Is Nothing Or tabRemboursement.SelectedTab.Tag = False Then
            ChargeTabRemboursement()
        End If
    End Sub

#End Region

#Region "Gestion Generique Grilles"

    ''' <summary>
    ''' A change of advance type calls InitGridHote with True, the same value passed after a
    ''' cancelled load in cmdAppliquer_Click.
    ''' </summary>
    Private Sub grdTypeAvance_SelectChange() Handles grdTypeAvance.SelectChange
        'Lancement du traitement
        InitGridHote(True)
    End Sub

    ''' <summary>
    ''' A change of host filter resets the host grid in the same way as a change of advance type.
    ''' </summary>
    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        'Lancement du traitement
        InitGridHote(True)
    End Sub

#End Region

#Region "Gestion Generique Executer"

    ''' <summary>
    ''' The host list is loaded by SelectListeHote through StartTraitement, which drives the main
    ''' form's progress bar.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        'Lancement du traitement
        StartTraitement(AddressOf SelectListeHote, fMain.ProgressBar)

        ' The outcome of the run chooses the argument: a cancelled run passes True, as the filter
        ' handlers do.
        InitGridHote(TraitementAnnule)

        'Init l'Etab pour la verification des remboursement non valide des élèves
        _diskTG.Etab_Id = cboEtab.Value

        ' Etab_Id must be set just above, before this check. The warning only informs the user;
        ' the grid has already been filled.
        If _diskTG.HasVirementEnAttente() Then
            MessageBox.Show("Attention, des remboursements sont en attente de validation." & vbCrLf & _
                            "Les élèves concernés ne seront pas affichés dans ce tableau" & vbCrLf & _
                            "tant que ces remboursements n'auront pas été validés.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' Execute needs at least one advance type in the grid and creation access on
        ' gr_DRCGESREMB.
        cmdExecuter.Enabled = (grdTypeAvance.Rows.Count > 0 AndAlso Autorisation.TypeAcces(Droit.gr_DRCGESREMB) = TypeAcces.tacCreation)

        ' With exactly one advance type selected, hosts are shown flat and a single amount can be
        ' propagated. With several, rows can expand into per-advance child rows and propagation is
        ' disabled.
        If grdTypeAvance.NbSelect = 1 Then
            grdHote.ExpansionIndicator = Win.UltraWinGrid.ShowExpansionIndicator.Never
            grdHote.AfficheExpand = False
            cmdPropagerMontant.Enabled = (grdTypeAvance.Rows.Count > 0)
        Else
            grdHote.ExpansionIndicator = Win.UltraWinGrid.ShowExpansionIndicator.Default
            grdHote.AfficheExpand = True
            cmdPropagerMontant.Enabled = False
        End If
    End Sub

    Private Sub cmdPropagerMontant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropagerMontant.Click
        Dim frmPM As New TSCompta.frmPropagerMontant
        If frmPM.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only Yes continues; No and Cancel leave the grid unchanged.
            If MessageBox.Show("Le montant à rembourser va être mis à jour dans chaque ligne." & vbCrLf & vbCrLf & _
                                "Voulez-vous continuer ?", _
                                Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            Select Case frmPM.TypePropagation
                Case TSCompta.frmPropagerMontant.TypePropagationMontant.Montant
                    Dim MontantAPrendre As Integer = frmPM.MontantAPrendre
                    Dim Avance As UltraGridRow
                    For Each Avance In grdHote.Rows
                        ' The fixed amount is capped by each row's balance. For example, an amount
                        ' of 500 gives 300 on a row with Solde_Num 300 and 500 on a row with
                        ' Solde_Num 800.
                        AppliquerMontantLigneParente(Avance, Math.Min(MontantAPrendre, Avance.Cells("Solde_Num").Value))
                    Next

                Case TSCompta.frmPropagerMontant.TypePropagationMontant.Pourcentage
                    Dim PourcentageSolde As Integer = frmPM.PourcentageSolde
                    Dim Avance As UltraGridRow
                    For Each Avance In grdHote.Rows
                        ' The amount is Solde_Num times PourcentageSolde divided by 10000, floored
                        ' at 0. For example, Solde_Num 2000 with PourcentageSolde 2500 gives 500.
                        AppliquerMontantLigneParente(Avance, Math.Max(0, Avance.Cells("Solde_Num").Value * (PourcentageSolde / 10000)))
                    Next

                Case TSCompta.frmPropagerMontant.TypePropagationMontant.Laisser
                    Dim MontantALaisser As Integer = frmPM.MontantALaisser
                    Dim Avance As UltraGridRow
                    For Each Avance In grdHote.Rows
                        ' The amount is the balance minus the amount to leave, floored at 0. For
                        ' example, leaving 200 gives 1000 on a balance of 1200 and 0 on a balance
                        ' of 150.
                        AppliquerMontantLigneParente(Avance, Math.Max(0, Avance.Cells("Solde_Num").Value - MontantALaisser))
                    Next

            End Select

            ' Pending grid edits are committed before CalculTotal reads the amounts.
            grdHote.UpdateData()
            CalculTotal()
        End If
    End Sub

    Private Sub grdHote_Cleared() Handles grdHote.Cleared
        cmdAppliquer.Visible = True
    End Sub

    Private Sub grdHote_CellChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
        Dim Remb As UltraGridRow

        ' This commits the edit in progress so the cell values read below reflect what was just
        ' typed or ticked.
        grdHote.UpdateData()
        grdHote.Update()

        Select Case e.Cell.Column.Key.ToLower
            Case "select"
                ' With Option Strict Off, the cell text is converted to Boolean, so a ticked box
                ' adds one to NbSelect and an unticked one removes one.
                If e.Cell.Text Then
                    grdHote.NbSelect += 1
                Else
                    grdHote.NbSelect -= 1
                End If

            Case "mnt_a_rembourser"
                ' An amount above the row's balance is reverted to the cell's original value. For
                ' example, typing 1500 on a balance of 1000 restores the previous amount.
                If Conversion.Convert.AmountToInteger(grdHote.ActiveCell.Value) > grdHote.ActiveRow.Cells("Solde_Num").Value Then
                    grdHote.ActiveCell.Value = e.Cell.OriginalValue
                End If
                ' The numeric column is kept in step with the displayed amount, and the totals and
                ' propagation rely on it.
                grdHote.ActiveRow.Cells("Mnt_A_Rembourser_Num").Value = Conversion.Convert.AmountToInteger(grdHote.ActiveRow.Cells("Mnt_A_Rembourser").Value)

                ' Each child row receives the parent's amount unchanged, both as text and as a
                ' number.
                If grdHote.ActiveRow.HasChild Then
                    For Each Remb In grdHote.ActiveRow.ChildBands(0).Rows
                        Remb.Cells("Mnt_A_Rembourser").Value = grdHote.ActiveCell.Value
                        Remb.Cells("Mnt_A_Rembourser_Num").Value = Conversion.Convert.AmountToInteger(grdHote.ActiveCell.Value)
                    Next
                End If
        End Select

        CalculTotal()

        ' After an edit, Execute depends only on whether at least one row is ticked.
        cmdExecuter.Enabled = (grdHote.NbSelect > 0)
    End Sub

    ''' <summary>
    ''' A selection change commits the grid, refreshes the totals and re-enables Execute when at
    ''' least one row is selected.
    ''' </summary>
    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        grdHote.UpdateData()
        grdHote.Update()

        CalculTotal()

        cmdExecuter.Enabled = (grdHote.NbSelect > 0)
    End Sub

    Private Sub cmdExecuter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuter.Click
        'validation de la saisie
        If IsSaisieValideRemboursement() Then
            ' A payment method of -1 takes the transfer-file path. Any other method inserts the
            ' reimbursements directly after confirmation.
            If cboMoyPaiement.Value = -1 Then
                If GenererDiskTG() Then
                    ' The grid and tab flags are reset only when the file generation succeeds.
                    InitGridHote(True)
                    ResetTab()
                End If
            Else
                Dim Message As String = String.Empty
                ' The confirmation text wraps the number of selected hosts between resource
                ' strings.
                Message = rmMessage.GetString(Me.Name & ".MsgBoxConfirm1") & grdHote.NbSelect.ToString & " "
                Message &= rmMessage.GetString(Me.Name & ".MsgBoxConfirm2") & vbCrLf
                Message &= rmMessage.GetString(Me.Name & ".MsgBoxConfirm3")

                If msgBox.Show(Message, _
                               Application.ProductName, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                    InsertRemboursement()
                    ResetTab()
                End If
            End If
        End If
    End Sub

    Private Sub cmdImprimerBrouillard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerBrouillard.Click
        'validation de la saisie
        If IsSaisieValideRemboursement() Then
            ' The selected hosts are collected before EditionListe prints the draft. Both
            ' establishment fields of _diskTG receive the same combo value.
            InitHotesSelectionnes()

            _diskTG.Etab_Id = cboEtab.Value
            _diskTG.EtabDisk_Id = cboEtab.Value

            _diskTG.EditionListe(True)
        End If
    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As System.Object, ByVal e As Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' The host filter and the payment methods depend on the establishment, so both are
        ' refreshed before the grid is reset.
        filterHote.Etab_Id = cboEtab.Value
        SelectListeMoyPaiement()

        InitGridHote(True)
    End Sub

    Private Sub cboPeriode_RowSelected(ByVal sender As System.Object, ByVal e As Win.UltraWinGrid.RowSelectedEventArgs) Handles cboPeriode.RowSelected
        InitGridHote(True)
    End Sub

    Private Sub cboMoyPaiement_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMoyPaiement.ValueChanged
        ' The detail text can only be entered when the payment method is not -1.
        txtDetail.Enabled = (cboMoyPaiement.Value <> -1)
    End Sub

#End Region

#Region "Gestion Generique Historique"

    Private Sub cmdAppliquerHistorique_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAppliquerHistorique.Click
        ' The load button stays hidden until the history grid is cleared, which shows it again.
        SelectListeRemboursement()
        cmdAppliquerHistorique.Visible = False
    End Sub

    Private Sub grdHoteHisto_Cleared() Handles grdHoteHisto.Cleared
        cmdAppliquerHistorique.Visible = True
    End Sub

    Private Sub cmdImprimerHisto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImprimerHisto.Click
        Dim sTitre As String
        Dim sPieces As String
        If (grdHoteHisto.DataSource IsNot Nothing) Then
            ' The option value is lowercased and matched against lowercased literals, so the case
            ' of the option keys does not matter.
            Select Case CStr(optImprimerHisto.Value).ToLower
                Case "Recap".ToLower
                    'Edition d'une liste
                    sTitre = [Global].ELRETRA.GetEditionELRETRA_Titre(1106) & vbCrLf
                    ' When the start and end dates are on the same day, the title shows a single
                    ' date instead of a range.
                    If tsPeriode.DateDebut.ToShortDateString = tsPeriode.DateFin.ToShortDateString Then
                        sTitre &= " Du " & DateTime.DateTime.ToShortDateString(tsPeriode.DateDebut, True) & vbCrLf
                    Else
                        sTitre &= " Du " & tsPeriode.DateDebut.ToShortDateString & " Au " & tsPeriode.DateFin.ToShortDateString & vbCrLf
                    End If
                    sTitre &= "Période scolaire " & cboPeriodeHisto.Texte

                    EditionRemboursementHisto(CType(grdHoteHisto.DataSource, DataSet), sTitre)

                ' The receipt receives a comma-separated list of Journal_Piece values, for example
                ' "12,15". It is taken from the selected rows, or from the whole grid when nothing
                ' is selected.
                Case "Recu".ToLower
                    'Edition d'un reçu
                    Dim Avance As UltraGridRow
                    sPieces = ""
                    If grdHoteHisto.Selected.Rows.Count > 0 Then
                        'Ligne(s) sélectionné(s) dans le grid
                        For Each Avance In grdHoteHisto.Selected.Rows
                            ' Hidden or filtered-out rows are skipped even when they are selected.
                            If Not Avance.Hidden AndAlso Not Avance.IsFilteredOut Then
                                If sPieces.Length > 0 Then
                                    sPieces &= ","
                                End If
                                sPieces &= Avance.Cells("Journal_Piece").Value
                            End If
                        Next
                    Else
                        'Grid entier
                        For Each Avance In grdHoteHisto.Rows
                            If Not Avance.Hidden AndAlso Not Avance.IsFilteredOut Then
                                If sPieces.Length > 0 Then
                                    sPieces &= ","
                                End If
                                sPieces &= Avance.Cells("Journal_Piece").Value
                            End If
                        Next
                    End If
                    EditionRemboursementHistoRecu(sPieces, "Remboursement d'excédents pour :", cboEtabHisto.Value)
            End Select
        End If
    End Sub

    Private Sub grdModePaiement_SelectChange() Handles grdModePaiement.SelectChange
        InitGridHistorique()
    End Sub

    Private Sub grdTypeAvanceHisto_SelectChange() Handles grdTypeAvanceHisto.SelectChange
        InitGridHistorique()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        InitGridHistorique()
    End Sub

#End Region

#Region "Gestion Generique Historique Remboursements annulés"

    Private Sub BoutonsSupprimerRemb_SupprimerClick() Handles BoutonsSupprimerRemb.SupprimerClick
        Dim Message As String

        ' Deletion requires a selection and IsSupprimableHistoRemb's approval before any
        ' confirmation is asked.
        If grdHoteHisto.Selected.Rows.Count > 0 Then
            'Si les lignes sont supprimables
            If IsSupprimableHistoRemb() Then
                'Confirmation de la suppression
                If grdHoteHisto.Selected.Rows.Count = 1 Then
                    ' One row names the host in the question. Several rows insert their count in
                    ' place of [NBREMB].
                    Message = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1HistoRemb")
                    Message &= grdHoteHisto.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                    Message &= grdHoteHisto.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
                Else
                    Message = rmMessage.GetString(Me.Name & ".MsgBoxSupprNHistoRemb").Replace("[NBREMB]", grdHoteHisto.Selected.Rows.Count.ToString)
                End If
                Message &= vbCrLf & vbCrLf & rmMessage.GetString(Me.Name & ".MsgBoxSupprHistoRemb")

                If msgBox.Show(Message, _
                                Application.ProductName, _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    DeleteHistoRemb()
                    ResetTab()
                End If
            Else
                'La suppression n'est pas autorisée car des remboursements passés prècèdent les remboursements sélectionnés
                msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNonSupprHistoRemb"), _
                            Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            'Aucune sélection n'a été opérée dans le tableau
            msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHistoRemb"), _
                        Application.ProductName, _
                        MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub cboEtabHisto_RowSelected(ByVal sender As System.Object, ByVal e As Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabHisto.RowSelected

        ' The payment-method grid gets its establishment before its list is reloaded below.
        grdModePaiement.Etab = cboEtabHisto.Value

        Dim Cmd As String

        ' The query keeps payment methods whose account is linked to the chosen establishment,
        ' sorted by label.
        Cmd = "  SELECT Compte_Id, MoyPaiement_Lib "
        Cmd &= " FROM TSC_MoyPaiement "
        Cmd &= " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        Cmd &= "               FROM TSC_CompteEtab "
        Cmd &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_MoyPaiement.Compte_Id "
        ' A value of 0 widens the filter to the establishments returned by
        ' Autorisation.GetListEtab.
        If cboEtabHisto.Value <> 0 Then
            Cmd &= "               AND TSC_CompteEtab.Etab_Id = " & CInt(cboEtabHisto.Value)
        Else
            Cmd &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        Cmd &= "           ) "
        Cmd &= " ORDER BY MoyPaiement_Lib"

        grdModePaiement.Charger(Cmd, "frmRemboursement", rmLibelle)

        ' Once the payment methods change, the history grid is reinitialised.
        InitGridHistorique()

    End Sub

    Private Sub cboPeriodeHisto_RowSelected(ByVal sender As System.Object, ByVal e As Win.UltraWinGrid.RowSelectedEventArgs) Handles cboPeriodeHisto.RowSelected
        InitGridHistorique()
    End Sub


#End Region

#Region "Gestion Generique Disk TG"

    Private Sub cboEtabDiskTG_RowSelected(ByVal sender As System.Object, ByVal e As Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabDiskTG.RowSelected
        SelectListeDiskTG()
    End Sub

    Private Sub cmdValiderDiskTG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValiderDiskTG.Click

        ' AndAlso skips the confirmation when the pending list is empty.
        If grdDiskTG.Rows.Count > 0 AndAlso msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxValideRemb"), _
                           Application.ProductName, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            'Init
            _diskTG.Etab_Id = cboEtabDiskTG.Value
            ' The compensation date is read back from the label's text, and the journal detail
            ' from txtDetailAttente.
            _diskTG.DateCompens = CDate(lblDiskTGDateComp.Text)
            _diskTG.Journal_Detail = txtDetailAttente.Text

            'Valide les virements en attente
            _diskTG.ValideVirementEnAttente()

            SelectListeDiskTG()
            ResetTab()
        End If
    End Sub

    Private Sub BoutonsSupprimerDiskTG_SupprimerClick() Handles BoutonsSupprimerDiskTG.SupprimerClick
        If grdDiskTG.Selected.Rows.Count > 0 Then
            'Confirmation de la suppression 
            If msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprRembEnAttente"), _
                                   Application.ProductName, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                Dim strListeID As String = ""
                Dim Avance As UltraGridRow
                ' The selected hosts' Hote_Id values are joined with commas, for example "4,9",
                ' and passed to DeleteVirementEnAttente.
                For Each Avance In grdDiskTG.Selected.Rows
                    If strListeID <> "" Then
                        strListeID &= ","
                    End If
                    strListeID &= Avance.Cells("Hote_Id").Text
                Next

                'Init
                _diskTG.Etab_Id = cboEtabDiskTG.Value

                'Supprime les virements en attente
                _diskTG.DeleteVirementEnAttente(True, strListeID)

                SelectListeDiskTG()
                ResetTab()
            End If
        Else
            ' Without a selection, only a message is shown and nothing is deleted.
            msgBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSelectRembEnAttente")), _
                       Application.ProductName, _
                       MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub cmdRegenererDiskTG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegenererDiskTG.Click
        If grdDiskTG.Rows.Count > 0 AndAlso msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxRegenererDiskTG"), _
                           Application.ProductName, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' The list is reloaded only when regeneration succeeds. ResetTab is not called here.
            If RegenererDiskTG() Then
                SelectListeDiskTG()
            End If
        End If
    End Sub

#End Region

#Region "Gestion Sécurité Droits"

    Private Sub ChargeTabRemboursement()
        ' The tab is flagged as loaded before its page is filled.
        tabRemboursement.SelectedTab.Tag = True
        Select Case tabRemboursement.SelectedTab.Key
            Case "Remboursement"
                ChargeTabPageRemboursement()
            Case "Historique"
                ChargeTabPageHistorique()
            Case "DiskTG"
                ChargeTabPageDiskTG()
        End Select

        ' Called with False, this re-enables every tab.
        ModeControlRemboursement(False)
    End Sub

    ''' <summary>
    ''' With Saisie True, every tab except the selected one is disabled, locking the user on the
    ''' current page. The selected tab always stays enabled.
    ''' </summary>
    Private Sub ModeControlRemboursement(ByVal Saisie As Boolean)
        Dim Tab As Win.UltraWinTabControl.UltraTab

        For Each Tab In tabRemboursement.Tabs
            If Tab.Selected Then
                Tab.Enabled = True
            Else
                Tab.Enabled = Not Saisie
            End If
        Next

        Select Case tabRemboursement.SelectedTab.Key
            Case "Edition"

            Case "Historique"

            Case "DiskTG"

        End Select
    End Sub

    ''' <summary>
    ''' Every tab is marked stale, then the current one is marked loaded again. The other pages
    ''' reload the next time they are selected.
    ''' </summary>
    Private Sub ResetTab()
        Dim Tab As Win.UltraWinTabControl.UltraTab

        For Each Tab In tabRemboursement.Tabs
            Tab.Tag = False
        Next
        tabRemboursement.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Access rights are applied to the tab and the Execute button before the advance types,
    ''' establishments, periods and payment methods are loaded. The host filter's file and the
    ''' default detail text are set last.
    ''' </summary>
    Private Sub ChargeTabPageRemboursement()
        'Contrôles / Propriétés
        Autorisation.AccesTab(Droit.gr_DRCGESREMB, tabRemboursement.Tabs("Remboursement"))

        'Datas
        cmdExecuter.AccesBoutons(Droit.gr_DRCGESREMB)

        grdTypeAvance.Charger(TypeGrille._ELRETRATypeAvance)
        cboEtab.Init()
        cboPeriode.Init(VELRELIA.Global.Appli.ann038)

        SelectListeMoyPaiement()

        'Init Filter
        filterHote.Fichier = FilterDir & "\" & VELRELIA.Global.Appli.ann020

        'Init
        txtDetail.Text = rmActe.GetString(Acte.ELRETRAAppliquerExcedents) & " Excédent ELRETRA"
    End Sub

#End Region

End Class
