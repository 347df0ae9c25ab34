' Drives a refund form with three tabs: refund entry, refund history and pending transfers handled
' through the shared _diskTG object. Each tab is loaded lazily. Its Tag is Nothing or False until
' ChargeTabRemboursement loads it and sets it to True. After any action that changes data,
' ResetTab clears every other tab's flag so those tabs reload on their next visit. On the entry
' tab the user picks an establishment, accounts and a host filter, then Appliquer loads the hosts.
' Amounts are typed in or propagated, and Executer then either generates the _diskTG file or
' inserts the refunds directly. Before each _diskTG call, Etab_Id is set from the combo of the
' current tab.
Option Strict Off
Option Explicit On

Imports VELRELIA.DateTime.DateTime
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Validation.Validation
Imports VELRELIA.Database.Database
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Forms

Partial Public Class frmRemboursement
    Inherits VELRELIA.Forms.FormTS

#Region "Init Form"
    Private Sub frmRemboursement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each tab switch goes through tabRemboursement_SelectedTabChanged, which loads the newly
        ' selected tab only once until ResetTab clears its flag.
        AddHandler Me.tabRemboursement.SelectedTabChanged, AddressOf tabRemboursement_SelectedTabChanged
    End Sub

    Private Sub tabRemboursement_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)

        ' Tag is Nothing before the first visit and False after ResetTab; either value triggers a
        ' load, and True means the page is already filled.
        If Me.tabRemboursement.SelectedTab.Tag Is Nothing Or Me.tabRemboursement.SelectedTab.Tag = False Then
            Me.ChargeTabRemboursement()
        End If

    End Sub


#End Region

#Region "TAB Remboursement"
    ''' <summary>
    ''' A new account selection makes the loaded host list stale, so the host grid is
    ''' re-initialised.
    ''' </summary>
    Private Sub grdCompte_SelectChange() Handles grdCompte.SelectChange
        Me.InitGridHote(True)
    End Sub

    ''' <summary>
    ''' Changing the host filter re-initialises the host grid for the same reason as an account
    ''' change.
    ''' </summary>
    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        Me.InitGridHote(True)
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click

        ' SelectListeHote runs through StartTraitement with the main progress bar, and the grid is
        ' then initialised according to whether that processing was cancelled.
        Me.StartTraitement(New System.Threading.ThreadStart(AddressOf Me.SelectListeHote), Variables.fMain.ProgressBar)
        InitGridHote(TraitementAnnule)

        ' Etab_Id must be set before HasVirementEnAttente so that the pending-transfer check
        ' applies to the chosen establishment.
        _diskTG.Etab_Id = Me.cboEtab.Value

        If Me._diskTG.HasVirementEnAttente = True Then
            MessageBox.Show("Attention, des remboursements sont en attente de validation." + ControlChars.CrLf + "Les élèves concernés ne seront pas affichés dans ce tableau" + ControlChars.CrLf + "tant que ces remboursements n'auront pas été validés.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' Execution needs at least one account row and read-write rights on refund entry; later
        ' grid events recompute this from the number of selected hosts.
        Me.cmdExecuter.Enabled = (Me.grdCompte.Rows.Count > 0) AndAlso (Autorisation.TypeAcces(Droit.Saisie_Remboursement) = TypeAcces.ReadWrite)

        ' With exactly one account selected, host rows are shown flat and amount propagation is
        ' allowed. With several accounts, rows can expand to per-account child rows and
        ' propagation is disabled.
        If Me.grdCompte.NbSelect = 1 Then
            Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
            Me.grdHote.AfficheExpand = False
            Me.cmdPropagerMontant.Enabled = Me.grdCompte.Rows.Count > 0
        Else
            Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
            Me.grdHote.AfficheExpand = True
            Me.cmdPropagerMontant.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Propagation writes a computed amount into every host row through
    ''' AppliquerMontantLigneParente, then commits the grid and recomputes the totals.
    ''' </summary>
    Private Sub cmdPropagerMontant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropagerMontant.Click
        Dim dialog As frmPropagerMontant

        dialog = New frmPropagerMontant
        If dialog.ShowDialog() = DialogResult.OK Then
            ' Of Yes, No and Cancel, only Yes applies the amounts.
            If MessageBox.Show("Le montant à rembourser va être mis à jour dans chaque ligne." + ControlChars.CrLf + ControlChars.CrLf + "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim Montant As Int32

                With dialog
                    Select Case .TypePropagation
                        ' The fixed amount is capped at each row's balance; for example, an amount
                        ' of 5000 on a balance of 3000 applies 3000.
                        Case frmPropagerMontant.TypePropagationMontant.MontantAPrendre
                            Montant = .MontantAPrendre
                            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

                            For Each row In grdHote.Rows
                                ' on ne prend que le montant à rembourser possible
                                AppliquerMontantLigneParente(row, Math.Min(Montant, row.Cells("Solde_Num").Value))
                            Next

                        ' The value is divided by 10000, so 2500 applied to a balance of 3000
                        ' gives 750, and a negative balance is clamped to 0.
                        Case frmPropagerMontant.TypePropagationMontant.PourcentageSolde
                            Dim Pourcentage As Int32
                            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

                            Pourcentage = .PourcentageSolde
                            For Each row In grdHote.Rows
                                AppliquerMontantLigneParente(row, Math.Max(0, row.Cells("Solde_Num").Value * (Pourcentage / 10000)))
                            Next

                        ' The kept amount is subtracted from the balance: with 1000 to keep, a
                        ' balance of 3000 gives 2000 and a balance of 500 gives 0.
                        Case frmPropagerMontant.TypePropagationMontant.MontantALaisser
                            Dim MontantALaisser As Int32
                            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

                            MontantALaisser = .MontantALaisser
                            For Each row In grdHote.Rows
                                AppliquerMontantLigneParente(row, Math.Max(0, row.Cells("Solde_Num").Value - MontantALaisser))
                            Next

                    End Select

                End With
                ' Edits are committed to the data source before CalculTotal reads them.
                Me.grdHote.UpdateData()
                Me.CalculTotal()
            End If
        End If
    End Sub
    Private Sub grdHote_Cleared() Handles grdHote.Cleared
        Me.cmdAppliquer.Visible = True
    End Sub


    ''' <summary>
    ''' Grid edits are committed first so that totals and counters see the new cell values.
    ''' </summary>
    Private Sub grdHote_CellChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
        Me.grdHote.UpdateData()
        Me.grdHote.Update()
        ' NbSelect is kept up to date one step at a time, so it stays correct only if every
        ' checkbox toggle raises exactly one CellChange.
        If e.Cell.Column.Key.ToLower = "select" Then
            If e.Cell.Text Then
                Me.grdHote.NbSelect += 1
            Else
                Me.grdHote.NbSelect -= 1
            End If
        ElseIf e.Cell.Column.Key.ToLower = "mnt_a_rembourser" Then
            ' An amount above the row's balance reverts to the cell's original value; for example,
            ' with a balance of 3000, entering an amount worth 3500 restores the previous entry.
            If AmountToInteger(Me.grdHote.ActiveCell.Value) > Me.grdHote.ActiveRow.Cells("Solde_Num").Value Then
                Me.grdHote.ActiveCell.Value = e.Cell.OriginalValue
            End If

            'le montant saisi
            Me.grdHote.ActiveRow.Cells("Mnt_A_Rembourser_Num").Value = AmountToInteger(Me.grdHote.ActiveRow.Cells("Mnt_A_Rembourser").Value)
            ' on applique le montant saisi aux lignes filles
            If Me.grdHote.ActiveRow.HasChild Then
                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
                ' Each child row receives the parent's full amount as both text and integer, not a
                ' share of it.
                For Each row In Me.grdHote.ActiveRow.ChildBands(0).Rows
                    row.Cells("Mnt_A_Rembourser").Value = Me.grdHote.ActiveCell.Value
                    row.Cells("Mnt_A_Rembourser_Num").Value = Conversion.Convert.AmountToInteger(Me.grdHote.ActiveCell.Value)
                Next
            End If

        End If

        Me.CalculTotal()
        ' After an edit, the Executer button depends on selected host rows rather than on account
        ' rows.
        Me.cmdExecuter.Enabled = (Me.grdHote.NbSelect > 0) AndAlso (Autorisation.TypeAcces(Droit.Saisie_Remboursement) = TypeAcces.ReadWrite)

    End Sub
    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        Me.grdHote.UpdateData()
        Me.grdHote.Update()
        Me.CalculTotal()
        Me.cmdExecuter.Enabled = (Me.grdHote.NbSelect > 0) AndAlso (Autorisation.TypeAcces(Droit.Saisie_Remboursement) = TypeAcces.ReadWrite)
    End Sub

    ''' <summary>
    ''' IsSaisieValideRemboursement must pass first. A payment means of -1, the placeholder set by
    ''' SelectListeMoyPaiement, takes the _diskTG file path; any real payment means inserts the
    ''' refunds after a confirmation.
    ''' </summary>
    Private Sub cmdExecuter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuter.Click
        Dim Msg As String
        Dim Reponse As MsgBoxResult

        If Not Me.IsSaisieValideRemboursement Then Exit Sub

        If Me.cboMoyPaiement.Value = -1 Then
            If Me.GenererDiskTG() = True Then
                'Si on reprend les bonnes valeurs du fichier de TG, on est sur que le grid Hote n'a pas changé par rapport au fichier, donc pas de refresh...
                Me.InitGridHote(True)
                ' Clearing the tab flags makes the history and pending tabs reload, so they show
                ' what was just created.
                Me.ResetTab()
            End If

        Else
            Msg = String.Empty

            Msg = rmMessage.GetString(Me.Name & ".MsgBoxConfirm1")
            ' The confirmation shows the number of selected hosts between two resource strings.
            Msg = Msg & Me.grdHote.NbSelect.ToString & " "
            Msg = Msg & rmMessage.GetString(Me.Name & ".MsgBoxConfirm2") & ControlChars.CrLf
            Msg = Msg & rmMessage.GetString(Me.Name & ".MsgBoxConfirm3")


            Reponse = MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If Reponse = DialogResult.Yes Then
                Me.InsertRemboursement()
                Me.ResetTab()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints a draft list of the selected hosts without writing anything, after the same
    ''' validation as execution.
    ''' </summary>
    Private Sub cmdImprimerBrouillard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerBrouillard.Click
        If Me.IsSaisieValideRemboursement = False Then Exit Sub

        Me.InitHotesSelectionnes()
        Me._diskTG.Etab_Id = Me.cboEtab.Value
        ' Both establishment ids on _diskTG are set from the entry combo before EditionListe runs.
        Me._diskTG.EtabDisk_Id = Me.cboEtab.Value

        Me._diskTG.EditionListe(True)
    End Sub

    ''' <summary>
    ''' An establishment change cascades through the controls: the host filter, the account grid,
    ''' and the payment means list (reset to -1), then the host grid is re-initialised.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        Me.filterHote.Etab_Id = Me.cboEtab.Value
        Me.grdCompte.Etab = Me.cboEtab.Value
        Me.grdCompte.Charger(VELRELIA.ControlsLook.TS_SelectGrid.TypeGrille.Compte)
        Me.SelectListeMoyPaiement()

        InitGridHote(True)
    End Sub

    Private Sub cboMoyPaiement_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMoyPaiement.ValueChanged
        ' The detail text can be edited only when a real payment means is selected, not the -1
        ' placeholder.
        Me.txtDetail.Enabled = (Me.cboMoyPaiement.Value <> -1)
    End Sub


#End Region

#Region "TAB Historique Remboursement"
    ''' <summary>
    ''' The Appliquer button stays hidden until grdHoteHisto_Cleared shows it again, so it appears
    ''' only when the list needs reloading.
    ''' </summary>
    Private Sub cmdAppliquerHistorique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerHistorique.Click
        Me.SelectListeRemboursement()
        Me.cmdAppliquerHistorique.Visible = False
    End Sub

    Private Sub grdHoteHisto_Cleared() Handles grdHoteHisto.Cleared
        Me.cmdAppliquerHistorique.Visible = True
    End Sub

    ''' <summary>
    ''' Prints the loaded history, either as a summary over the period or as receipts; nothing
    ''' happens when no data has been loaded.
    ''' </summary>
    Private Sub cmdImprimerHisto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerHisto.Click
        Dim Entete As String
        Dim Detail As String
        Dim row1 As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim row2 As Infragistics.Win.UltraWinGrid.UltraGridRow


        If Me.grdHoteHisto.DataSource Is Nothing Then Exit Sub

        Select Case CType(Me.optImprimerHisto.Value, String).ToLower
            Case "Recap".ToLower
                Entete = "HISTORIQUE DES REMBOURSEMENTS " + ControlChars.CrLf
                ' Comparing short date strings ignores the time of day, so a period within a
                ' single day prints one date.
                If Me.tsPeriode.DateDebut.ToShortDateString = Me.tsPeriode.DateFin.ToShortDateString Then
                    Entete += " Du " & VELRELIA.DateTime.DateTime.ToShortDateString(Me.tsPeriode.DateDebut, True)
                Else
                    Entete += " Du " & Me.tsPeriode.DateDebut.ToShortDateString & " Au " & Me.tsPeriode.DateFin.ToShortDateString
                End If


                Me.EditionRemboursementHisto(CType(Me.grdHoteHisto.DataSource, System.Data.DataSet), Entete, Me.cboEtabHisto.Value)


            Case "Recu".ToLower
                Detail = ""
                ' Receipts cover the selected rows, or every row when none is selected, skipping
                ' hidden and filtered rows; pieces 12 and 15 give "12,15".
                If Me.grdHoteHisto.Selected.Rows.Count > 0 Then
                    For Each row1 In Me.grdHoteHisto.Selected.Rows
                        If Not row1.Hidden AndAlso Not row1.IsFilteredOut Then
                            If Detail.Length > 0 Then
                                Detail += ","
                            End If
                            Detail &= row1.Cells("Journal_Piece").Value
                        End If
                    Next
                Else
                    For Each row2 In Me.grdHoteHisto.Rows
                        If Not row2.Hidden AndAlso Not row2.IsFilteredOut Then
                            If Detail.Length > 0 Then
                                Detail += ","
                            End If
                            Detail &= row2.Cells("Journal_Piece").Value
                        End If
                    Next
                End If

                Me.EditionRemboursementHistoRecu(Detail, "Remboursement des trop-perçus pour :", CType(Me.cboEtabHisto.Value, Integer))
        End Select

    End Sub

    ''' <summary>
    ''' Each change of payment means, account or period re-initialises the history grid.
    ''' </summary>
    Private Sub grdModePaiement_SelectChange() Handles grdModePaiement.SelectChange
        Me.InitGridHistorique()
    End Sub

    Private Sub grdCompteHisto_SelectChange() Handles grdCompteHisto.SelectChange
        Me.InitGridHistorique()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        Me.InitGridHistorique()
    End Sub

    ''' <summary>
    ''' Deleting needs a selection and IsSupprimableHistoRemb. One row names the host in the
    ''' message, while several rows replace [NBREMB] with their count.
    ''' </summary>
    Private Sub BoutonsSupprimerRemb_SupprimerClick() Handles BoutonsSupprimerRemb.SupprimerClick
        Dim Msg As String

        If Me.grdHoteHisto.Selected.Rows.Count > 0 Then
            If Me.IsSupprimableHistoRemb Then
                If Me.grdHoteHisto.Selected.Rows.Count = 1 Then
                    Msg = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1HistoRemb")
                    Msg += Me.grdHoteHisto.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                    Msg += Me.grdHoteHisto.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
                Else
                    Msg = rmMessage.GetString(Me.Name & ".MsgBoxSupprNHistoRemb").Replace("[NBREMB]", Me.grdHoteHisto.Selected.Rows.Count.ToString)
                End If
                Msg += ControlChars.CrLf & ControlChars.CrLf & rmMessage.GetString(Me.Name & ".MsgBoxSupprHistoRemb")

                If MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    Me.DeleteHistoRemb()
                    ' After a deletion, the other tabs are flagged for reload.
                    Me.ResetTab()
                End If

            Else
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNonSupprHistoRemb"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHistoRemb"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    ''' <summary>
    ''' Lists the payment means whose account is linked to the chosen establishment; a value of 0
    ''' means any establishment in Autorisation.GetListEtab.
    ''' </summary>
    Private Sub cboEtabHisto_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabHisto.RowSelected
        Dim Sql As String

        Me.grdModePaiement.Etab = Me.cboEtabHisto.Value
        Me.grdCompteHisto.Etab = Me.cboEtabHisto.Value

        Sql = "  SELECT Compte_Id, MoyPaiement_Lib "
        Sql += " FROM TSC_MoyPaiement "
        Sql += " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        Sql += "               FROM TSC_CompteEtab "
        Sql += "               WHERE TSC_CompteEtab.Compte_Id = TSC_MoyPaiement.Compte_Id "
        If Me.cboEtabHisto.Value <> 0 Then
            Sql &= "               AND TSC_CompteEtab.Etab_Id = " & CInt(Me.cboEtabHisto.Value)
        Else
            Sql += "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        Sql += "           ) "
        Sql += " ORDER BY MoyPaiement_Lib"
        Me.grdModePaiement.Charger(Sql, "frmRemboursement", rmLibelle)

        Me.grdCompteHisto.Charger(VELRELIA.ControlsLook.TS_SelectGrid.TypeGrille.Compte)

        ' The history grid is re-initialised after its filter grids are reloaded for the new
        ' establishment.
        Me.InitGridHistorique()
    End Sub

#End Region

#Region "TAB Remboursement en attente"

    ''' <summary>
    ''' Changing the establishment reloads its pending transfers.
    ''' </summary>
    Private Sub cboEtabDiskTG_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabDiskTG.RowSelected
        Me.SelectListeDiskTG()
    End Sub

    Private Sub cmdValiderDiskTG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValiderDiskTG.Click
        ' Validation runs only when there are pending rows and the user answers Yes.
        If Me.grdDiskTG.Rows.Count > 0 AndAlso MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxValideRemb"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Me._diskTG.Etab_Id = Me.cboEtabDiskTG.Value
            ' The compensation date is read from the label text and must convert to a Date.
            Me._diskTG.DateCompens = CType(Me.lblDiskTGDateComp.Text, Date)
            Me._diskTG.Journal_Detail = Me.txtDetailAttente.Text

            ' ValideVirementEnAttente uses the establishment, date and detail set just above.
            Me._diskTG.ValideVirementEnAttente()

            Me.SelectListeDiskTG()
            Me.ResetTab()
        End If
    End Sub

    Private Sub BoutonsSupprimerDiskTG_SupprimerClick() Handles BoutonsSupprimerDiskTG.SupprimerClick
        ' Pas de test de vérouillage avant suppression, puique l'on supprime un remboursement non validé
        If Me.grdDiskTG.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprRembEnAttente"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                Dim lstHote As String
                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

                lstHote = ""
                For Each row In Me.grdDiskTG.Selected.Rows
                    If lstHote <> "" Then lstHote += ","
                    lstHote += row.Cells("Hote_Id").Text()
                Next

                Me._diskTG.Etab_Id = Me.cboEtabDiskTG.Value
                Me._diskTG.DeleteVirementEnAttente(True, lstHote)

                Me.SelectListeDiskTG()
                ' The entry tab is flagged for reload, because the deleted hosts can be shown
                ' there again.
                Me.ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectRembEnAttente"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Regeneration needs pending rows and confirmation, and the list is reloaded only when
    ''' RegenererDiskTG returns True.
    ''' </summary>
    Private Sub cmdRegenererDiskTG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegenererDiskTG.Click
        If Me.grdDiskTG.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxRegenererDiskTG"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                If Me.RegenererDiskTG() = True Then
                    Me.SelectListeDiskTG()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Public Propriétés / Methods"

    ''' <summary>
    ''' Marks the selected tab as loaded, then fills it by Key; any other key loads nothing. Finally
    ''' it re-enables every tab.
    ''' </summary>
    Private Sub ChargeTabRemboursement()
        Me.tabRemboursement.SelectedTab.Tag = True

        Select Case Me.tabRemboursement.SelectedTab.Key
            Case "Remboursement"
                Me.ChargeTabPageRemboursement()
            Case "Historique"
                Me.ChargeTabPageHistorique()
            Case "DiskTG"
                Me.ChargeTabPageDiskTG()
        End Select

        Me.ModeControlRemboursement(False)
    End Sub

    ''' <summary>
    ''' With Saisie True, every tab except the selected one is disabled; with False, all tabs are
    ''' enabled.
    ''' </summary>
    Private Sub ModeControlRemboursement(ByVal Saisie As Boolean)
        ' desactive les onglets sauf si on est en sélection !
        Dim tabLoop As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each tabLoop In Me.tabRemboursement.Tabs
            If tabLoop.Selected Then
                tabLoop.Enabled = True
            Else
                tabLoop.Enabled = Not Saisie
            End If
        Next

        Select Case Me.tabRemboursement.SelectedTab.Key
            Case "Edition"
            Case "Historique"
            Case "DiskTG"
        End Select

    End Sub

    ''' <summary>
    ''' Clears every load flag, then marks the current tab as loaded again, so only the other tabs
    ''' reload when they are next selected.
    ''' </summary>
    Private Sub ResetTab()
        Dim tabLoop As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each tabLoop In Me.tabRemboursement.Tabs
            tabLoop.Tag = False
        Next
        Me.tabRemboursement.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Applies the access rights to the tab and to the Executer button, then fills the account
    ''' grid, the establishment combo and the payment means list.
    ''' </summary>
    Private Sub ChargeTabPageRemboursement()

        Autorisation.AccesTab(Droit.Saisie_Remboursement, Me.tabRemboursement.Tabs("Remboursement"))

        Me.cmdExecuter.AccesBoutons(Droit.Saisie_Remboursement)

        Me.grdCompte.Charger(VELRELIA.ControlsLook.TS_SelectGrid.TypeGrille.Compte)

        Me.cboEtab.Init()

        Me.SelectListeMoyPaiement()

        ' The host filter file is stored under FilterDir.
        Me.filterHote.Fichier = FilterDir & "\" & CStr(19)

        ' Modif Imp 9.0 (24/02/21) 
        ' Mise à jour du libellé par défaut avec celui du fichier ressource
        Me.txtDetail.Text = rmActe.GetString(CStr(1003))

    End Sub

    ''' <summary>
    ''' Fills the payment means combo with accounts that have a payment means and are linked to the
    ''' chosen establishment (any authorised one when the value is 0), labelled "Lib - Cpt_Affect"
    ''' with the || concatenation operator.
    ''' </summary>
    Private Sub SelectListeMoyPaiement()
        Dim Sql As String = String.Empty

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Attente)

        Sql = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        Sql += " FROM TSC_MoyPaiement "
        Sql += ControlChars.Tab & "INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        Sql += " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        Sql += "               FROM TSC_CompteEtab "
        Sql += "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        If Me.cboEtab.Value <> 0 Then
            Sql &= "               AND TSC_CompteEtab.Etab_Id = " & CInt(Me.cboEtab.Value)
        Else
            Sql += "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        Sql += "           ) "
        Sql += " ORDER BY Compte_Cpt_Affect "
        VELRELIA.Global.Controls.RempliCombo(Sql, Me.cboMoyPaiement, "Compte_Id", "Lib")
        ' -1 leaves no payment means chosen, which cmdExecuter_Click treats as the _diskTG path
        ' and which disables txtDetail.
        Me.cboMoyPaiement.Value = -1

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Curseur)
    End Sub

#End Region

End Class
