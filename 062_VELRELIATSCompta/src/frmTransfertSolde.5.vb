' Transfers a balance from one donor account to several recipients shown in grdBeneficiaires,
' either between hosts (Interne) or toward ELRETRA claims. AjouteHotes fills the grid from a list
' of host ids, and SupprHote removes all rows of a host. CalculTotalTransfert writes the sum of
' visible amounts into lblTotal, and IsSaisieValideTransfert and TransfertSolde both read
' lblTotal, so the total must be recalculated after each edit. SelectListeCompteDonat fills
' cboCompte with the donor's possible debit accounts. TransfertSolde posts everything under one
' journal piece inside one database transaction, and rows hidden by the grid filter are skipped by
' the total, the check and the posting alike.
Imports VELRELIA.[Global]
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Database

Partial Public Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

#Region " Proprietes "
#End Region

#Region " Fonctions privees "

    ''' <summary>
    ''' Adds one grid row per host (Interne) or per claim (ELRETRA) and returns the number of rows
    ''' added; 0 when the query fails or matches nothing.
    ''' </summary>
    Private Function AjouteHotes(ByVal lstHotes As String) As Integer
        ' Starts at 0 and grows by one per grid row added, so a failed query returns 0.
        AjouteHotes = 0

        Dim dst As DataSet
        Dim RowHote As DataRow
        Dim Compte As Integer
        Dim Etab As Integer
        Dim ModeHote As TypeHote
        Dim strSql As String
        Dim RowCreance As DataRow
        Dim MontantNoticeDu As Integer

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        'Détermination du SQL
        strSql = "  SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Mode, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        strSql &= vbTab & "TSF_Division.Division_Divcod, TSF_Hote.Etab_Id, TSF_Hote.Hote_Elecom "
        ' The column list above ends without a trailing comma, so the ELRETRA block opens with its
        ' own comma.
        If _TypeTransfert = Journal.TypeTransf.ELRETRA Then
            strSql &= vbTab & ", ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Lib, "
            ' A claim flagged contentieux is credited on the establishment's litigation account
            ' from ELRETRA_EtabConfig; otherwise on the claim's own account.
            strSql &= " CASE Creance_Contentieux WHEN True THEN EtabConfig_CompteContentieux WHEN False THEN ELRETRA_Creance.Compte_Id END AS Compte_Id "
        End If
        strSql &= " FROM TSF_Hote "
        ' Because of the inner joins, in ELRETRA mode a host gets one row per claim, and a host
        ' without any claim gets no row at all.
        If _TypeTransfert = Journal.TypeTransf.ELRETRA Then
            strSql &= " INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
            strSql &= " INNER JOIN ELRETRA_EtabConfig ON ELRETRA_Creance.Etab_Id = ELRETRA_EtabConfig.Etab_Id "
        End If
        ' The LEFT JOIN keeps hosts that have no division; Division_Divcod is then DBNull and is
        ' copied as such into the grid.
        strSql &= vbTab & "  LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' lstHotes is pasted as is inside IN (...), so the caller must pass a comma-separated list
        ' of numeric host ids.
        strSql &= " WHERE TSF_Hote.Hote_Id IN (" & lstHotes & ") "
        ' Rows come back sorted by last name, first name, then id, so in ELRETRA mode the claims
        ' of one host stay next to each other.
        strSql &= " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id "

        'Recup des hotes selectionnés
        dst = New DataSet
        ' On failure only the database error is shown; the wait cursor is still reset at the end.
        If Not BDD.ExecuteSelect(strSql, "Liste", dst) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If dst.Tables(0).Rows.Count > 0 Then
                Select Case _TypeTransfert
                    Case Journal.TypeTransf.Interne
                        For Each RowHote In dst.Tables(0).Rows
                            ' AddNew appends an empty row, and the lines below address it as the
                            ' last row of the grid.
                            grdBeneficiaires.Bands(0).AddNew()
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Hote_Id").Value = RowHote("Hote_Id")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Hote_Mode").Value = RowHote("Hote_Mode")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Hote_EleNom").Value = RowHote("Hote_EleNom")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Hote_ElePre").Value = RowHote("Hote_ElePre")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Division_Divcod").Value = RowHote("Division_Divcod")

                            Etab = CInt(RowHote("Etab_Id"))
                            ' The account assignment is derived from Hote_Elecom cast to TypeHote,
                            ' while Hote_Mode is only displayed here and later passed as the
                            ' journal mode.
                            ModeHote = CType(RowHote("Hote_Elecom"), TypeHote)
                            ' The default account is looked up for the host's establishment and
                            ' the assignment for application TS, under the Donat authorization
                            ' filter.
                            Compte = [Global].Data.GetDefaultCompte(Etab, [Global].Data.GetCompteAffect(Appli.TS, ModeHote), Autorisation.Filtre.Donat)

                            ' Each row gets its own dropdown of accounts for its establishment, so
                            ' hosts of different establishments can offer different choices.
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Compte_Id").ValueList = SelectListeCompteMultiBenef(Etab)
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Compte_Id").Value = Compte
                            ' The balance shown is the one of the default account for this host,
                            ' read when the row is added.
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Solde").Value = GetSolde(Compte, CInt(RowHote("Hote_Id")))

                            ' The amount starts at zero; TransfertSolde only posts rows whose
                            ' amount is above zero.
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Montant").Value = 0.0

                            AjouteHotes += 1
                        Next RowHote
                    Case Journal.TypeTransf.ELRETRA
                        For Each RowCreance In dst.Tables(0).Rows
                            grdBeneficiaires.Bands(0).AddNew()
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Hote_Id").Value = RowCreance("Hote_Id")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Hote_Mode").Value = RowCreance("Hote_Mode")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Hote_EleNom").Value = RowCreance("Hote_EleNom")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Hote_ElePre").Value = RowCreance("Hote_ElePre")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Division_Divcod").Value = RowCreance("Division_Divcod")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Creance_Id").Value = RowCreance("Creance_Id")
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Creance_Lib").Value = RowCreance("Creance_Lib")
                            ' Compte_Id is the account picked by the SQL CASE, so a litigation
                            ' claim already points to the establishment's litigation account.
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Compte_Id").Value = RowCreance("Compte_Id")
                            MontantNoticeDu = 0
                            ' MontantNoticeDu is reset before the call and read afterwards as the
                            ' claim's balance in integer units.
                            ELRETRA.GetSoldeCreance(CInt(RowCreance("Creance_Id")), MontantNoticeDu)
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Solde").Value = AmountToDecimal(MontantNoticeDu)
                            ' Solde_Num keeps the integer balance beside the displayed decimal so
                            ' the filter below can compare it with 0.
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Solde_Num").Value = MontantNoticeDu
                            grdBeneficiaires.Rows(grdBeneficiaires.Rows.Count - 1).Cells("Montant").Value = 0.0
                            AjouteHotes += 1
                        Next RowCreance

                        ' The NotEquals 0 condition is added only when none exists, so repeated
                        ' calls do not stack duplicates; claims with a zero balance then become
                        ' filtered out and are ignored by the total, the check and the posting.
                        If chkOnlyNonSoldees.Checked Then
                            'On ajoute le filtre pour ne conserver que les créances avec solde non nul
                            If Me.grdBeneficiaires.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Count = 0 Then
                                'Permet de pouvoir grapher sur les colonnes de filtre
                                grdBeneficiaires.Bands(0).Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                                Me.grdBeneficiaires.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.NotEquals, 0)
                            End If
                        Else
                            'Suppression du filtre de solde
                            If Me.grdBeneficiaires.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Count = 1 Then
                                ' Removes the single condition added above; any other count of
                                ' conditions is left untouched.
                                Me.grdBeneficiaires.Bands(0).ColumnFilters("Solde_Num").FilterConditions.RemoveAt(0)
                            End If
                        End If
                End Select
                ' Pushes pending grid edits into the grid's data source.
                grdBeneficiaires.UpdateData()
            End If
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Function

    ''' <summary>
    ''' Removes every row of the selected host, so in ELRETRA mode all of that host's claims go at once.
    ''' Needs at least one selected row.
    ''' </summary>
    Private Sub SupprHote()
        Dim IdHote As Integer
        Dim i As Integer
        Dim MyRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' The host id of the first selected row decides which rows are deleted.
        IdHote = CInt(grdBeneficiaires.Selected.Rows(0).Cells("Hote_Id").Value)
        'suppression
        For i = (grdBeneficiaires.Rows.Count - 1) To 0 Step -1
            MyRow = grdBeneficiaires.Rows(i)
            ' Delete(False) removes the row without asking the user to confirm.
            If MyRow.Cells("Hote_Id").Value = IdHote Then MyRow.Delete(False)
        Next i
        grdBeneficiaires.UpdateData()
    End Sub

    ''' <summary>
    ''' Writes all entries in one transaction: donor debit and credit for the total, then for each
    ''' posted row either a debit and credit on the recipient (Interne) or, in ELRETRA, up to two
    ''' debit/credit pairs each traced against the claim. Returns True only after commit and close
    ''' succeed.
    ''' </summary>
    Private Function TransfertSolde() As Boolean
        Dim dst As DataSet
        Dim IntitRetrait, IntitVirement As String
        Dim DtaDta As Date
        Dim RowItem As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim Piece, ResultDeb, ResultCred, ResultCredDeb As Integer
        Dim Nb, Lig, IdHote, NumCreditRem As Integer
        Dim Montant, MontantSuffisant, MontantInsuffisant, CompteRemBloque As Integer

        TransfertSolde = False

        dst = New DataSet
        ResultDeb = 0 'En cas de return prématurés, clot rapide
        ResultCred = 0 'En cas de return prématurés, clot rapide
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        'ouverture transact 
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            'Recup nouvelle piece globale
        ElseIf Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dst, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Piece = CInt(dst.Tables(0).Rows(0).Item(0))
            ' The same timestamp is reused for every entry of the transfer.
            DtaDta = Now

            'Recherche du nombre de données sélectionnées
            Nb = 0
            Lig = -1
            IdHote = 0
            ' This first pass only counts eligible rows: visible, with a Montant above zero.
            ' IdHote and Lig keep the last such row, which is used only to build the labels when
            ' exactly one row qualifies.
            For Each RowItem In grdBeneficiaires.Rows
                If Not RowItem.IsFilteredOut Then
                    If Not RowItem.Cells("Montant").Value Is Nothing AndAlso Not IsDBNull(RowItem.Cells("Montant").Value) _
                    AndAlso RowItem.Cells("Montant").Value > 0 Then
                        Nb += 1
                        IdHote = CInt(RowItem.Cells("Hote_Id").Value)
                        Lig = RowItem.Index
                    End If
                End If
            Next RowItem

            'Determination des intitulés
            If Nb > 1 Then
                ' Label choice: three eligible rows give "... pour 3 bénéficiaires "; one row
                ' whose host is the donor gives the "lui-même" labels; one row for another host
                ' gives labels naming that host and the donor.
                IntitRetrait = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.ELRETRA, " Vers ELRETRA", "Int.") & " pour " & Nb & " bénéficiaires "
                IntitVirement = "Vir. " & IIf(_TypeTransfert = Journal.TypeTransf.ELRETRA, " Vers ELRETRA", "Int.") & " depuis " & IdentiteDonateur.Hote_EleNom & " " & IdentiteDonateur.Hote_ElePre
            ElseIf IdHote = IdentiteDonateur.Hote_Id Then
                IntitRetrait = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.ELRETRA, " Vers ELRETRA", "Int.") & " pour lui-même "
                IntitVirement = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.ELRETRA, " Vers ELRETRA", "Int.") & " depuis lui-même "
            Else
                IntitRetrait = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.ELRETRA, " Vers ELRETRA", "Int.") & " pour " & grdBeneficiaires.Rows(Lig).Cells("Hote_EleNom").Text & " " & grdBeneficiaires.Rows(Lig).Cells("Hote_ElePre").Text
                IntitVirement = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.ELRETRA, " Vers ELRETRA", "Int.") & " depuis " & IdentiteDonateur.Hote_EleNom & " " & IdentiteDonateur.Hote_ElePre
            End If
            ' Both labels are cut to 50 characters before being written to the journal.
            If IntitRetrait.Length > 50 Then IntitRetrait = IntitRetrait.Substring(0, 50)
            If IntitVirement.Length > 50 Then IntitVirement = IntitVirement.Substring(0, 50)

            'L'initiateur
            If Journal.InsertDebitJournal(IdentiteDonateur.Hote_Id, Piece, AmountToInteger(lblTotal.Text), CInt(IdentiteDonateur.Hote_Mode), [Global].Acte.TF_RetraitVirt, IntitRetrait, DtaDta, CInt(cboCompte.Value), 31683, 0) >= 1 Then
                ' The event on the donor's record uses the same label followed by the displayed
                ' total.
                Evenement.SetEvenFiche(IdentiteDonateur.Hote_Id, [Global].Acte.TF_RetraitVirt, IntitRetrait & " de " & lblTotal.Text)
                If Journal.InsertCreditJournal(IdentiteDonateur.Hote_Id, Piece, AmountToInteger(lblTotal.Text), CInt(IdentiteDonateur.Hote_Mode), [Global].Acte.TF_RetraitVirt, IntitRetrait, DtaDta, 0, 31683, 0) >= 1 Then
                    ' Second pass over the same eligible rows, posting each recipient side under
                    ' the same piece and date.
                    For Each RowItem In grdBeneficiaires.Rows
                        If Not RowItem.IsFilteredOut Then
                            If Not RowItem.Cells("Montant").Value Is Nothing AndAlso Not IsDBNull(RowItem.Cells("Montant").Value) _
                            AndAlso RowItem.Cells("Montant").Value > 0 Then
                                Select Case _TypeTransfert
                                    ' Interne recipient: a debit with account 0, then a credit on
                                    ' the row's chosen Compte_Id; any insert returning less than 1
                                    ' jumps to FinTransfert, which skips the commit and leaves the
                                    ' result False.
                                    Case Journal.TypeTransf.Interne
                                        'Le bénéficiaire débit 
                                        If Journal.InsertDebitJournal(CInt(RowItem.Cells("Hote_Id").Value), Piece, AmountToInteger(RowItem.Cells("Montant").Value), CInt(RowItem.Cells("Hote_Mode").Value), [Global].Acte.TF_RetraitVirt, IntitVirement, DtaDta, 0, 31683, 0) < 1 Then GoTo FinTransfert
                                        'letransfert credit
                                        ResultCred = Journal.InsertCreditJournal(CInt(RowItem.Cells("Hote_Id").Value), Piece, AmountToInteger(RowItem.Cells("Montant").Value), CInt(RowItem.Cells("Hote_Mode").Value), [Global].Acte.TF_RetraitVirt, _
                                        IntitVirement, DtaDta, CInt(RowItem.Cells("Compte_Id").Value), 31683, 0)
                                        If ResultCred < 1 Then GoTo FinTransfert

                                    Case Journal.TypeTransf.ELRETRA
                                        ' These four values are reset for each claim, passed to
                                        ' PreparerRepartitionEncaissELRETRA, then read back as the
                                        ' blocked account, the shortfall, the claim credit account
                                        ' and the id given to the last trace.
                                        CompteRemBloque = 0 : MontantInsuffisant = 0
                                        NumCreditRem = 0 : ResultCredDeb = 0
                                        If Not ELRETRA.PreparerRepartitionEncaissELRETRA(CInt(RowItem.Cells("Creance_Id").Value), CInt(RowItem.Cells("Hote_Id").Value), CompteRemBloque, MontantInsuffisant, NumCreditRem, ResultCredDeb) Then GoTo FinTransfert
                                        Montant = AmountToInteger(RowItem.Cells("Montant").Value)

                                        ' The shortfall is the negated value capped by Montant.
                                        ' Example: Montant 5000 with MontantInsuffisant -3000
                                        ' gives 3000 for the blocked account and 2000 for the
                                        ' claim account; MontantInsuffisant 0 gives 0 and 5000.
                                        MontantInsuffisant = Math.Min(Montant, -MontantInsuffisant)
                                        MontantSuffisant = Montant - MontantInsuffisant

                                        ' Each part is posted only when positive, so a row yields
                                        ' one or two debit/credit pairs.
                                        If MontantInsuffisant > 0 Then
                                            'ELRETRA: Débit mode insuffisant
                                            ResultDeb = Journal.InsertDebitJournal(CInt(RowItem.Cells("Hote_Id").Value), Piece, MontantInsuffisant, CInt(RowItem.Cells("Hote_Mode").Value), [Global].Acte.TF_RetraitVirt, IntitVirement, DtaDta, 0, 31683, 0)
                                            If ResultDeb < 1 Then GoTo FinTransfert
                                            ' Every journal id returned, debit or credit, is
                                            ' linked to the claim through InsertJournalCreance.
                                            If ELRETRA.InsertJournalCreance(ResultDeb, CInt(RowItem.Cells("Creance_Id").Value), 0, 0) < 1 Then GoTo FinTransfert
                                            'ELRETRA: Crédit de MontantInsuffisant sur le compte de remise bloqué
                                            ResultCred = Journal.InsertCreditJournal(CInt(RowItem.Cells("Hote_Id").Value), Piece, MontantInsuffisant, CInt(RowItem.Cells("Hote_Mode").Value), [Global].Acte.TF_RetraitVirt, IntitVirement, DtaDta, CompteRemBloque, 31683, 0)
                                            If ResultCred < 1 Then GoTo FinTransfert
                                            'ELRETRA: Trace du crédit
                                            If ELRETRA.InsertJournalCreance(ResultCred, CInt(RowItem.Cells("Creance_Id").Value), 0, 0) < 1 Then GoTo FinTransfert
                                        End If

                                        If MontantSuffisant > 0 Then
                                            'ELRETRA: Débit MontantSufissant
                                            ResultDeb = Journal.InsertDebitJournal(CInt(RowItem.Cells("Hote_Id").Value), Piece, MontantSuffisant, CInt(RowItem.Cells("Hote_Mode").Value), [Global].Acte.TF_RetraitVirt, IntitVirement, DtaDta, 0, 31683, 0)
                                            If ResultDeb < 1 Then GoTo FinTransfert
                                            'ELRETRA: Trace du débit
                                            If ELRETRA.InsertJournalCreance(ResultDeb, CInt(RowItem.Cells("Creance_Id").Value), 0, 0) < 1 Then GoTo FinTransfert
                                            'ELRETRA: Crédit de MontantSuffisant sur le compte de la créance
                                            ResultCred = Journal.InsertCreditJournal(CInt(RowItem.Cells("Hote_Id").Value), Piece, MontantSuffisant, CInt(RowItem.Cells("Hote_Mode").Value), [Global].Acte.TF_RetraitVirt, IntitVirement, DtaDta, NumCreditRem, 31683, 0)
                                            If ResultCred < 1 Then GoTo FinTransfert
                                            'ELRETRA: Trace du crédit
                                            If ELRETRA.InsertJournalCreance(ResultCred, CInt(RowItem.Cells("Creance_Id").Value), 0, ResultCredDeb) < 1 Then GoTo FinTransfert
                                        End If

                                        'réequilibre la dette entre compte 471 et 411
                                        If Not ELRETRA.ReequilibrerCreance(CInt(RowItem.Cells("Creance_Id").Value)) Then Return False
                                End Select
                                ' The event on the recipient's record shows the amount as entered
                                ' in the grid.
                                Evenement.SetEvenFiche(CLng(RowItem.Cells("Hote_Id").Value), [Global].Acte.TF_RetraitVirt, IntitVirement & " de " & RowItem.Cells("Montant").Value)
                            End If
                        End If
                    Next RowItem
                    'On clos la transaction
                    If Not BDD.CommitTransaction(False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ElseIf Not BDD.Close Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        TransfertSolde = True
                    End If
                End If
            End If
        End If
' Target of every early jump: it only restores the cursor, so TransfertSolde stays False.
FinTransfert:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Function

    ''' <summary>
    ''' Adds the Montant text of each visible row that parses as a number and writes the sum to
    ''' lblTotal; blank or non-numeric cells add nothing and negative amounts are added too.
    ''' Example: amounts "12", "" and "8" give "20".
    ''' </summary>
    Private Sub CalculTotalTransfert()
        Dim RowItem As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim TotalTransf As Double = 0

        For Each RowItem In grdBeneficiaires.Rows
            If Not RowItem.IsFilteredOut AndAlso IsNumeric(RowItem.Cells("Montant").Text) Then TotalTransf += CDbl(RowItem.Cells("Montant").Text)
        Next RowItem

        lblTotal.Text = CStr(TotalTransf)
    End Sub

    ''' <summary>
    ''' Returns False at the first failed rule: no donor (Hote_Id -1), no debit account, an empty
    ''' grid, a visible row without an account, a visible amount that is neither blank nor numeric,
    ''' or a zero total. The total comes from lblTotal, so CalculTotalTransfert must have run since
    ''' the last edit.
    ''' </summary>
    Private Function IsSaisieValideTransfert() As Boolean
        Dim RowItem As Infragistics.Win.UltraWinGrid.UltraGridRow

        If IdentiteDonateur.Hote_Id = -1 Then Return False
        If cboCompte.Value = Nothing Then Return False
        If grdBeneficiaires.Rows.Count = 0 Then Return False

        For Each RowItem In grdBeneficiaires.Rows
            If Not RowItem.IsFilteredOut Then
                If RowItem.Cells("Compte_Id").Text = "" Then Return False
                'On autorise le montant vide
                If (RowItem.Cells("Montant").Text.Trim <> String.Empty AndAlso Not IsNumeric(RowItem.Cells("Montant").Text)) Then Return False
            End If
        Next RowItem
        'Somme nulle
        If CDbl(lblTotal.Text) = 0 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Refills cboCompte with accounts whose Compte_Cpt_Affect starts with 4, that belong to no
    ''' application and are linked to the donor's establishment, or to any authorized establishment
    ''' when no donor or establishment is set. It then selects the donor's default account, else the
    ''' previous choice if still listed, else the first row.
    ''' </summary>
    Private Sub SelectListeCompteDonat()
        Dim Result As Integer
        Dim sSql As String
        ' "0" means nothing was selected before the refill.
        Dim CurSelect As String = "0"
        Dim ItemCompte As [Global].Item

        ' The current value is saved before RempliCombo replaces the list.
        If Not cboCompte.Value Is Nothing Then CurSelect = CStr(cboCompte.Value)
        'Recherche de compte 7......
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        sSql = "SELECT DISTINCT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Lib, TSC_Compte.Compte_Cpt_Affect "
        sSql &= "FROM TSC_Compte "
        sSql &= "LEFT JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        sSql &= "WHERE TSC_Compte.Compte_Cpt_Affect LIKE '4%' "
        sSql &= "  AND TSC_Compte.Appli_Id IS Null "
        sSql &= "  AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sSql &= "              FROM TSC_CompteEtab "
        sSql &= "              WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' Hote_Id -1 means no donor is selected; an Etab_Id of 0 also falls back to the list of
        ' authorized establishments.
        If IdentiteDonateur.Hote_Id <> -1 AndAlso IdentiteDonateur.Etab_Id <> 0 Then
            sSql &= "              AND TSC_CompteEtab.Etab_Id = " & CStr(IdentiteDonateur.Etab_Id)
        Else
            sSql &= "              AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        sSql &= "             ) "
        sSql &= "ORDER BY TSC_Compte.Compte_Cpt_Affect "

        [Global].Controls.RempliCombo(sSql, cboCompte, "Compte_Id", "Lib")
        Result = 0
        'Sélection du compte par défaut du Donat
        If Not IdentiteDonateur Is Nothing AndAlso IdentiteDonateur.Hote_Id <> -1 Then
            ' Without a donor, both the default lookup and the restore of the previous choice are
            ' skipped.
            Result = [Global].Data.GetDefaultCompte(IdentiteDonateur.Etab_Id, [Global].Data.GetCompteAffect(Appli.TS, IdentiteDonateur.Hote_EleCom), Autorisation.Filtre.Donat)

            If Result = 0 Then
                'pas de compte par défaut. On recherche dans la liste
                If CurSelect <> "0" Then
                    ' The previous choice is restored only if an item of the new list has the same
                    ' Code.
                    For Each ItemCompte In CType(Me.cboCompte.DataSource, ArrayList)
                        If ItemCompte.Code.CompareTo(CurSelect) = 0 Then
                            cboCompte.Value = CurSelect
                            Exit For
                        End If
                    Next
                End If
            Else
                cboCompte.Value = Result
            End If
        End If

        ' Fallback when nothing ended up selected and the list is not empty.
        If cboCompte.Value Is Nothing AndAlso cboCompte.Rows.Count > 0 Then cboCompte.Rows(0).Selected = True
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

#End Region

End Class
