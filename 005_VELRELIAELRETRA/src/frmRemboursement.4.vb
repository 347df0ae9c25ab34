' Handles the repayment of surplus amounts to hosts and the history of those repayments.
' InsertRemboursement works inside one database transaction. For each selected, unfiltered host
' row in grdHote, it draws a journal piece number, writes a debit and credit journal pair with
' creance links for each child row that has a positive amount, rebalances the creance, logs an
' event and removes the host row. The piece numbers it collects feed the printouts offered after
' commit. RequeteListeRemboursement builds the SQL used both for those printouts, filtered by
' pieces, and for the history grid, filtered by dates; ModifGridRemboursement then shapes that
' grid.
Option Explicit On

#Region " Imports "
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion
#End Region

Partial Public Class frmRemboursement
    Inherits VELRELIA.Forms.FormTS

#Region "Déclarations des variables générales"
#End Region

#Region "Méthodes"
#Region "InsertRemboursement()"
    ''' <summary>
    ''' Any failed insert, link or rebalance jumps to FinRemboursement, which skips the commit, the
    ''' close and the printouts and only hides the progress bar and restores the cursor.
    ''' </summary>
    Private Sub InsertRemboursement()
        Dim row, rowHote As Infragistics.Win.UltraWinGrid.UltraGridRow

        Dim CreditCpt As Integer
        Dim Piece As Integer
        Dim TxtPiece As String = ""
        Dim NumHote As Integer

        Dim DetailRemb As String
        Dim Pourc As Decimal
        Dim NbHote As Integer
        Dim NbRemb As Integer

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdHote.ProgressBar.Position = 0
            grdHote.ProgressBar.Visible = True
            Pourc = 0
            ' The count is taken before the loop because rows are deleted inside it; the progress
            ' step stays constant, so 4 selected hosts advance the bar by 25 each.
            NbHote = GetNbHotesARembourser()

            'Pour toutes les lignes du grid
            For NumHote = grdHote.Rows.Count - 1 To 0 Step -1
                ' The loop runs from the last index down to 0 because a processed host row is
                ' deleted at the end of its pass, and a descending index keeps the rows still to
                ' visit at their positions.
                rowHote = grdHote.Rows(NumHote)
                ' Uses the same selection rule as GetNbHotesARembourser and
                ' IsSaisieValideRemboursement: Select checked and the row not hidden by a filter.
                If rowHote.Cells("Select").Value And Not rowHote.IsFilteredOut Then
                    'créance
                    Dim dstPiece As New DataSet

                    NbRemb = 0
                    ' One sequence value per host, so every debit and credit line written for this
                    ' host's child rows shares a single piece number.
                    If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dstPiece, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo FinRemboursement
                    End If
                    ' The sequence value is read from the first column of the first returned row.
                    Piece = CInt(dstPiece.Tables(0).Rows(0)(0))

                    CreditCpt = 0
                    For Each row In rowHote.ChildBands(0).Rows
                        'Pour chaque ligne du grid ayant un montant à rembourser
                        If Not row.IsFilteredOut AndAlso row.Cells("Mnt_A_Rembourser_Num").Value > 0 Then
                            'On insère 2 lignes
                            'Une de débit
                            CreditCpt = Journal.InsertDebitJournal(CInt(rowHote.Cells("Hote_Id").Value), _
                                                                Piece, _
                                                                CInt(row.Cells("Mnt_A_Rembourser_Num").Value), _
                                                                rowHote.Cells("Hote_Mode").Value, _
                                                                Acte.RemboursementExcedentELRETRA, _
                                                                txtDetail.Text, _
                                                                Now, _
                                                                CInt(row.Cells("Compte_Id").Value))

                            ' The insert returns the new journal id; a value below 1 is treated as
                            ' failure, and on success that id becomes the key passed to
                            ' InsertJournalCreance.
                            If CreditCpt < 1 Then
                                GoTo FinRemboursement
                            End If
                            ' The debit line is linked to the host's creance with the child row's
                            ' advance type, and its account is the child row's Compte_Id.
                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(CreditCpt, CInt(rowHote.Cells("Creance_Id").Value), 0, CInt(row.Cells("TypeAvance_Id").Value)) < 1 Then
                                GoTo FinRemboursement
                            End If

                            'Une de crédit
                            CreditCpt = Journal.InsertCreditJournal(CInt(rowHote.Cells("Hote_Id").Value), _
                                                                Piece, _
                                                                CInt(row.Cells("Mnt_A_Rembourser_Num").Value), _
                                                                rowHote.Cells("Hote_Mode").Value, _
                                                                Acte.RemboursementExcedentELRETRA, _
                                                                txtDetail.Text, _
                                                                Now, _
                                                                CInt(cboMoyPaiement.Value))
                            If CreditCpt < 1 Then
                                GoTo FinRemboursement
                            End If
                            ' The credit line is posted to the account held in
                            ' cboMoyPaiement.Value and is linked to the same creance with advance
                            ' type 0.
                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(CreditCpt, CInt(rowHote.Cells("Creance_Id").Value), 0, 0) < 1 Then
                                GoTo FinRemboursement
                            End If
                        End If
                        ' The sum sits outside the test above, so it adds Mnt_A_Rembourser_Num for
                        ' every child row; the total gates the rebalance and the event below.
                        NbRemb += row.Cells("Mnt_A_Rembourser_Num").Value
                    Next

                    ' Only when the total is positive is the creance rebalanced and an event
                    ' written, with the integer total converted to decimal for the event text.
                    If NbRemb > 0 Then
                        If Not VELRELIA.Global.ELRETRA.ReequilibrerCreance(CInt(rowHote.Cells("Creance_Id").Value)) Then
                            GoTo FinRemboursement
                        End If
                        Evenement.SetEvenFiche(CLng(rowHote.Cells("Hote_Id").Value), Acte.RemboursementExcedentELRETRA, "Remboursement excédent ELRETRA de " & Convert.AmountToDecimal(NbRemb))
                    End If

                    ' Builds a comma-separated piece list for an SQL IN clause; pieces 120 then
                    ' 121 give "120,121". A host's piece is appended even when its total is zero.
                    If TxtPiece.Length > 0 Then
                        TxtPiece &= ","
                    End If
                    TxtPiece &= Piece

                    'Supprimer du grid la ligne
                    grdHote.Rows(NumHote).Delete(False)

                    ' 100 / NbHote is a floating division, so 3 hosts add about 33.33 each, and
                    ' the label reads "33.3%", then "66.7%", then "100.0%".
                    Pourc = Pourc + (100 / NbHote)
                    grdHote.ProgressBar.Position = Pourc
                    grdHote.ProgressBar.LabelMessage = Pourc.ToString("0.0") & "%"
                End If
            Next

            ' Runs after every selected host is processed; the execute button is disabled and the
            ' selection count is reset because the processed rows are gone from the grid.
            grdHote.ProgressBar.Visible = False
            cmdExecuter.Enabled = False
            grdHote.NbSelect = 0

            ' The printouts are offered only after a successful commit, so they read written data.
            If Not BDD.CommitTransaction Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If Not BDD.Close Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                DetailRemb = "Voulez-vous imprimer le détail de ce remboursement ?" & ControlChars.CrLf
                DetailRemb &= "(Vous pourrez toujours le faire à partir de l'onglet ""Historique"")"
                If msgBox.Show(DetailRemb, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' TxtPiece restricts the detail printout to the pieces written in this run.
                    Me.EditionRemboursement(TxtPiece)
                End If

                DetailRemb = "Voulez-vous imprimer les reçus individuels de ce remboursement ?" & ControlChars.CrLf
                DetailRemb &= "(Vous pourrez toujours le faire à partir de l'onglet ""Historique"")"
                If MessageBox.Show(DetailRemb, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' The individual receipts also use this run's pieces, scoped to the
                    ' establishment chosen in cboEtab.
                    Me.EditionRemboursementHistoRecu(TxtPiece, "Remboursement d'excédents pour :", CInt(cboEtab.Value))
                End If
            End If
        End If

' Reached after normal completion and from every GoTo above.
FinRemboursement:
        grdHote.ProgressBar.Visible = False
        Cursor.Current = Curseur(Curseurs.NotDefined)
    End Sub
#End Region

#Region "Edition des remboursements"
    ''' <summary>
    ''' Prints the detail of the pieces given in ListePieces, using the current advance-type grid,
    ''' payment method and establishment as extra filters.
    ''' </summary>
    Private Sub EditionRemboursement(ByVal ListePieces As String)
        Dim Titre As String
        Dim Requete As String
        Dim dstRemb As New DataSet("RemboursementHisto")

        ' The dates are passed as Nothing because a non-empty piece list selects the piece branch
        ' in RequeteListeRemboursement; the single payment-method value matches the credit account
        ' written by InsertRemboursement.
        Requete = Me.RequeteListeRemboursement(ListePieces, grdTypeAvance.Valeur, cboMoyPaiement.Value.ToString, CInt(cboEtab.Value), Nothing, Nothing)

        If Not BDD.ExecuteSelect(Requete, "Table1", dstRemb) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The title uses today's date and the period text from cboPeriode.
        Titre = "REMBOURSEMENTS ELRETRA " & ControlChars.CrLf & " Du " & Date.Now.ToShortDateString & ControlChars.CrLf & "Période scolaire " & cboPeriode.Texte
        Me.EditionRemboursementHisto(dstRemb, Titre)
    End Sub
#End Region

#Region "Contrôles"
    ''' <summary>
    ''' Input must name a payment method. When its value is -1, each selected host's BIC is checked
    ''' after spaces are removed: an empty BIC passes, otherwise only 8 or 11 characters pass. "ABCD
    ''' EF GH" becomes 8 characters and passes; 9 characters fail.
    ''' </summary>
    Private Function IsSaisieValideRemboursement() As Boolean
        If cboMoyPaiement.Text = String.Empty Then
            cboMoyPaiement.Focus()
            Return False
        Else
            If cboMoyPaiement.Value = -1 Then
                Dim myRow As Infragistics.Win.UltraWinGrid.UltraGridRow
                Dim strBic As String

                For Each myRow In grdHote.Rows
                    If myRow.Cells("Select").Value And Not myRow.IsFilteredOut Then
                        ' Spaces inside the BIC are removed as well as at the ends, so grouped
                        ' entries are counted by their real length.
                        strBic = myRow.Cells("HoteRib_Bic").Text.Replace(" ", "").Trim
                        If Not strBic.Length = 0 AndAlso strBic.Length <> 8 AndAlso strBic.Length <> 11 Then
                            MessageBox.Show("Le BIC de " & myRow.Cells("Hote_Elenom").Text & " " & _
                                            myRow.Cells("Hote_Elepre").Text & " n'est pas valide." & _
                                            ControlChars.CrLf & _
                                            "Un BIC doit faire 8 ou 11 caractères." & _
                                            ControlChars.CrLf & _
                                            ControlChars.CrLf & _
                                            "Ici le BIC saisi est : " & _
                                            strBic & " (" & strBic.Length & " caractères)." & _
                                            ControlChars.CrLf & _
                                            ControlChars.CrLf & _
                                            "Veuillez corriger cette information sur sa fiche.", _
                                            Application.ProductName, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)
                            ' Validation stops at the first invalid host, so only one message is
                            ' shown per attempt.
                            Return False
                        End If
                    End If
                Next myRow
            End If
        End If

        Return True
    End Function
#End Region

#Region "Get des nombre d'hotes à rembourser"
    ''' <summary>
    ''' Counts hosts by the same rule InsertRemboursement uses, so the progress bar ends at 100.
    ''' </summary>
    Private Function GetNbHotesARembourser() As Integer
        Dim NbHote As Integer
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        'On compte le nombre d'hotes à rembourser
        NbHote = 0
        For Each row In grdHote.Rows
            If row.Cells("Select").Value And Not row.IsFilteredOut Then
                NbHote += 1
            End If
        Next

        Return NbHote
    End Function
#End Region

#Region "Applique le montant à racembourser de la ligne parent aux lignes enfants"
    ''' <summary>
    ''' Copies one amount to the parent row and to every row of its first child band, in two forms:
    ''' a decimal for display and the integer that InsertRemboursement reads from
    ''' Mnt_A_Rembourser_Num.
    ''' </summary>
    Private Sub AppliquerMontantLigneParente(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow, ByVal Montant As Integer)
        Dim rowFils As Infragistics.Win.UltraWinGrid.UltraGridRow

        row.Cells("Mnt_A_Rembourser").Value = Convert.AmountToDecimal(Montant)
        row.Cells("Mnt_A_Rembourser_Num").Value = Montant
        For Each rowFils In row.ChildBands(0).Rows
            rowFils.Cells("Mnt_A_Rembourser").Value = Convert.AmountToDecimal(Montant)
            rowFils.Cells("Mnt_A_Rembourser_Num").Value = Montant
        Next
    End Sub
#End Region
#End Region

#Region "Sous programme ..."
    ''' <summary>
    ''' Prepares the history tab: access rights on the tab and on the delete buttons, then combos,
    ''' then the payment-method grid, whose query depends on cboEtabHisto and so is built after that
    ''' combo is initialised.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()
        Dim DdeAuto As Droit = Droit.HistoRemboursement
        Dim TabHistoRemb As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Requete As String

        TabHistoRemb = tabRemboursement.Tabs("Historique")
        Autorisation.AccesTab(DdeAuto, TabHistoRemb)

        BoutonsSupprimerRemb.AccesBoutons(Droit.HistoRemboursement)

        'Charger les combos
        cboEtabHisto.Init()
        cboPeriodeHisto.InitTous(Appli.ELRETRA)
        tsPeriode.InitPeriode(TS_Periode.InitDate.JourMoins1Mois)

        'Charger les grids
        Requete = "  SELECT Compte_Id, MoyPaiement_Lib "
        Requete &= " FROM TSC_MoyPaiement "
        Requete &= " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        Requete &= "               FROM TSC_CompteEtab "
        Requete &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_MoyPaiement.Compte_Id "
        ' An establishment value of 0 widens the filter to every establishment listed by
        ' Autorisation.GetListEtab instead of a single one.
        If cboEtabHisto.Value <> 0 Then
            Requete &= "               AND TSC_CompteEtab.Etab_Id = " & cboEtabHisto.Value
        Else
            Requete &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        Requete &= "           ) "
        Requete &= " ORDER BY MoyPaiement_Lib"
        grdModePaiement.Charger(Requete, "frmRemboursement", rmLibelle)

        grdTypeAvanceHisto.Charger(TS_SelectGrid.TypeGrille.TypeAvance)
    End Sub

#Region "SELECT"
    ''' <summary>
    ''' Loads the history grid for a date range; an empty piece list makes RequeteListeRemboursement
    ''' use tsPeriode's start and end dates.
    ''' </summary>
    Private Sub SelectListeRemboursement()
        Dim Requete As String
        Dim dstRemb As New DataSet

        Cursor.Current = Curseur(Curseurs.Attente)

        Requete = Me.RequeteListeRemboursement("", grdTypeAvanceHisto.Valeur, grdModePaiement.Valeur, CInt(cboEtabHisto.Value), tsPeriode.DateDebut, tsPeriode.DateFin)

        If Not BDD.ExecuteSelect(Requete, "Remb", dstRemb) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdHoteHisto.BeginUpdate()
            grdHoteHisto.DataSource = dstRemb

            ' Runs after DataSource is set because it looks up the bound columns by key;
            ' BeginUpdate and EndUpdate bracket both steps so the grid repaints once.
            Call Me.ModifGridRemboursement()

            grdHoteHisto.EndUpdate()
        End If

        Cursor.Current = Curseur(Curseurs.NotDefined)
    End Sub

    ''' <summary>
    ''' Each result row pairs a journal line J1 on an account whose code begins with 4 with a
    ''' journal line J2 of the same piece on an account whose code begins with 5. Values are
    ''' concatenated into the SQL text, so the list arguments must be comma-separated ids. DISTINCT
    ''' collapses repeats caused by the join on piece.
    ''' </summary>
    Private Function RequeteListeRemboursement(ByVal ListePiece As String, ByVal lstTypeAvance As String, ByVal lstModePaiement As String, ByVal Etab_Id As Integer, ByVal Date_Debut As Date, ByVal Date_Fin As Date) As String
        Dim Req As String

        Req = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elecom, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        Req &= " C.Creance_Lib, TA.TypeAvance_Lib, "
        Req &= ControlChars.Tab & "TSF_Hote.Hote_Carte, J1.Journal_Date_Heure_Action AS Journal_Date_Heure, (C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib, "
        Req &= ControlChars.Tab & "(C2.Compte_Lib || ' - ' || C2.Compte_Cpt_Affect) AS Compte_Lib_CP, "
        ' The stored integer debit is cast to float8 and divided by 100 for display, so 1250 shows
        ' as 12.5.
        Req &= ControlChars.Tab & "(J1.Journal_Mnt_Debit)::float8 / 100 As Journal_Mnt_Debit, J1.Journal_Piece, J1.Fqe_Id, J1.Bfm_Id, J1.Journal_Detail "
        Req &= " FROM (TSC_Journal AS J1 "
        Req &= ControlChars.Tab & ControlChars.Tab & "INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id "
        Req &= "   INNER JOIN TSC_JournalCreance AS JC ON J1.Journal_Id = JC.Journal_Id "
        Req &= "   INNER JOIN ELRETRA_Creance AS C ON JC.Creance_Id = C.Creance_Id "
        Req &= "   INNER JOIN ELRETRA_TypeAvance AS TA ON JC.TypeAvance_Id = TA.TypeAvance_Id ) "
        Req &= ControlChars.Tab & "INNER JOIN( "
        Req &= ControlChars.Tab & ControlChars.Tab & "TSC_Journal AS J2 "
        Req &= ControlChars.Tab & ControlChars.Tab & ControlChars.Tab & "INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id) "
        Req &= ControlChars.Tab & ControlChars.Tab & "ON J1.Journal_Piece = J2.Journal_Piece "
        Req &= ControlChars.Tab & "INNER JOIN TSF_Hote ON J1.Hote_Id = TSF_Hote.Hote_Id "
        Req &= " WHERE C1.Compte_Cpt_Affect LIKE '4%' "
        Req &= ControlChars.Tab & "AND C2.Compte_Cpt_Affect LIKE '5%' "
        Req &= ControlChars.Tab & "AND J1.Journal_Acte = " & CInt(Acte.RemboursementExcedentELRETRA) & " "
        Req &= ControlChars.Tab & "AND C.Etab_Id = " & Etab_Id & " "
        Req &= ControlChars.Tab & "AND J1.Caution_Id IS Null "
        Req &= ControlChars.Tab & "AND JC.Creance_Id IS NOT Null "
        ' Si une période est sélectionnée
        If Not cboPeriodeHisto.Value Is Nothing AndAlso cboPeriodeHisto.Value <> 0 Then
            ' The period filter reads cboPeriodeHisto directly, so it also applies when the query
            ' is built for the printouts.
            Req &= ControlChars.Tab & "AND C.Periode_Id = " & cboPeriodeHisto.Value
        End If
        ' Critère sur les compte
        If lstModePaiement <> "" Then
            Req &= ControlChars.Tab & "AND J2.Compte_Id IN (" & lstModePaiement & ") "
        End If
        'Critère sur les TypeAvance
        If lstTypeAvance <> "" Then
            Req &= ControlChars.Tab & "AND JC.TypeAvance_Id IN (" & lstTypeAvance & ") "
        End If

        ' An empty piece list selects the date range, otherwise the piece list; the two filters
        ' are never combined.
        If ListePiece.Length = 0 Then
            ' The start bound is inclusive and the end bound is the day after Date_Fin, exclusive,
            ' so 1 March to 31 March becomes >= 1 March and < 1 April, covering every time on the
            ' 31st.
            Req &= ControlChars.Tab & "AND J1.Journal_Date_Heure_Action >= " & ToDateBDD(Date_Debut.ToString) & " "
            Req &= ControlChars.Tab & "AND J1.Journal_Date_Heure_Action < " & ToDateBDD(Date_Fin.AddDays(1).ToString) & " "
        Else
            Req &= " AND J1.Journal_Piece In (" & ListePiece & ")"
        End If

        Req &= " ORDER BY Hote_EleNom, Hote_ElePre, Creance_Lib, TypeAvance_Lib "

        Return Req
    End Function

    ''' <summary>
    ''' Column captions come from the resource manager under "FormName.ColumnKey", so each bound
    ''' column needs an entry; the id columns stay bound but hidden.
    ''' </summary>
    Private Sub ModifGridRemboursement()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        band = grdHoteHisto.Bands(0)

        ' Modifier les entêtes des colonnes
        For Each col In band.Columns
            col.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        band.Columns("Hote_Id").Hidden = True
        band.Columns("Hote_Carte").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        band.Columns("Fqe_Id").Hidden = True
        band.Columns("Bfm_Id").Hidden = True


        'Aligner le montant à droite
        band.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Journal_Date_Heure").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("Journal_Date_Heure").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        ' The mask allows up to four integer digits and two decimals.
        band.Columns("Journal_Mnt_Debit").MaskInput = "nnnn.nn"

        grdHoteHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        band.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

        grdHoteHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        ' The grid is configured for extended row selection through row selectors before pending
        ' edits are committed and Pyjama is applied by Journal_Piece.
        grdHoteHisto.UpdateData()

        grdHoteHisto.Pyjama(band, "Journal_Piece")
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Empties the history grid.
    ''' </summary>
    Private Sub InitGridHistorique()
        grdHoteHisto.Clear()
    End Sub
End Class
