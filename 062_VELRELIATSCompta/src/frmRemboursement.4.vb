' Records refunds for the checked, unfiltered host rows of grdHote as paired debit and credit
' journal entries inside one database transaction, then offers to print them. It also loads and
' shows the refund history tab. InsertRemboursement walks the selected hosts and draws one piece
' number per host. It writes two TSC_Journal lines per refunded child row and collects the piece
' numbers into a comma-separated list. That list is handed to EditionRemboursement and
' EditionRemboursementHistoRecu, which reload the entries through RequeteListeRemboursement. The
' history tab reuses the same query builder with an empty piece list, so a date range filters it
' instead.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmRemboursement
    Inherits FormTS

    ''' <summary>
    ''' Each selected host gets one piece number shared by all its journal lines. Any failed piece
    ''' draw or insert shows the error and jumps to Fin, which hides the progress bar and restores
    ''' the cursor without reaching CommitTransaction or Close.
    ''' </summary>
    Private Sub InsertRemboursement()
        Dim NbHote As Integer
        Dim i As Integer
        Dim row As UltraGridRow
        Dim PieceList As Integer
        Dim Pieces As String
        Dim DateAction As Date
        Dim Pourcentage As Decimal
        Dim ds As System.Data.DataSet
        Dim Curseur As Integer

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Accumulates piece numbers as a comma-separated list such as "12,15", later pasted
            ' into an IN (...) clause.
            Pieces = ""
            ' Taken once so every entry of this run shares one Journal_Date_Heure_Action, the
            ' column the history tab filters on; Journal_Date_Heure is instead read from the clock
            ' at each insert.
            DateAction = DateAndTime.Now.ToString
            grdHote.ProgressBar.Position = 0
            grdHote.ProgressBar.Visible = True

            Pourcentage = Nothing
            ' Counted with the same Select/filter test as the loop, so whenever the percentage
            ' step runs NbHote is at least 1 and the division is defined.
            NbHote = Me.GetNbHotesARembourser

            ' Walks backwards because processed rows are deleted, which keeps the indexes of rows
            ' not yet visited valid.
            For i = grdHote.Rows.Count - 1 To 0 Step -1
                row = grdHote.Rows(i)

                If row.Cells("Select").Value And Not row.IsFilteredOut Then
                    ds = New System.Data.DataSet
                    Curseur = 0

                    ' One piece number per host groups all that host's debit and credit lines;
                    ' RequeteListeRemboursement pairs lines by joining on Journal_Piece.
                    If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", ds) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    Else
                        PieceList = CType(ds.Tables(0).Rows(0)(0), Integer)
                        Dim BandRow As UltraGridRow
                        For Each BandRow In row.ChildBands(0).Rows
                            If Not BandRow.IsFilteredOut Then
                                ' Only child rows with a positive amount produce entries; zero or
                                ' negative amounts write nothing for that row.
                                If BandRow.Cells("Mnt_A_Rembourser_Num").Value > 0 Then
                                    Dim strSQLDebit As String

                                    'INSERTION RECORD D'ECRITURE - COMPTE D'AVOIR - LIGNE DEBIT
                                    strSQLDebit = "INSERT INTO TSC_Journal "
                                    strSQLDebit &= vbTab & "(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, "
                                    strSQLDebit &= "Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, "
                                    strSQLDebit &= "Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
                                    strSQLDebit &= "VALUES ("
                                    strSQLDebit &= vbTab & "NextId('TSC_Journal')" & ", "
                                    strSQLDebit &= row.Cells("Hote_Id").Value & ", "
                                    strSQLDebit &= vbTab & "Null" & ", "
                                    strSQLDebit &= Conversion.Convert.ToTxtBDD(Variables.User_Nom) & ", "
                                    strSQLDebit &= PieceList & ", "
                                    strSQLDebit &= vbTab & "Null" & ", "        'Num TSC_Compte
                                    strSQLDebit &= vbTab & "''" & ", "        'Libellé TSC_Compte
                                    strSQLDebit &= vbTab & "Null" & ", "        'Usage TSC_Compte
                                    strSQLDebit &= vbTab & "Null" & ", "        'Montant Crédité
                                    strSQLDebit &= vbTab & "Null" & ", "        'Taux TVA
                                    strSQLDebit &= BandRow.Cells("Solde_Num").Value & ", "
                                    strSQLDebit &= vbTab & "Null" & ", "
                                    strSQLDebit &= vbTab & "Null" & ", "
                                    strSQLDebit &= Acte.Remboursement & ", "
                                    strSQLDebit &= Conversion.Convert.ToTxtBDD(txtDetail.Text) & ", "
                                    strSQLDebit &= BandRow.Cells("Mnt_A_Rembourser_Num").Value & ", "
                                    strSQLDebit &= Conversion.Convert.ToDateBDD(DateAndTime.Now.ToString) & ", "
                                    strSQLDebit &= Conversion.Convert.ToDateBDD(DateAction) & ", "
                                    strSQLDebit &= BandRow.Cells("Compte_Id").Value & " "
                                    strSQLDebit &= ")"

                                    If Not BDD.ExecuteInsert(strSQLDebit) Then
                                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        GoTo Fin
                                    End If
                                    Dim strSQLCredit As String

                                    'INSERTION RECORD D'ECRITURE - COMPTE D'AVOIR - LIGNE CREDIT
                                    strSQLCredit = "INSERT INTO TSC_Journal "
                                    strSQLCredit &= vbTab & "(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, "
                                    strSQLCredit &= "Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, "
                                    strSQLCredit &= "Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
                                    strSQLCredit &= "VALUES ("
                                    strSQLCredit &= vbTab & "NextId('TSC_Journal')" & ", "
                                    strSQLCredit &= row.Cells("Hote_Id").Value & ", "
                                    strSQLCredit &= vbTab & "Null" & ", "
                                    strSQLCredit &= Conversion.Convert.ToTxtBDD(Variables.User_Nom) & ", "
                                    strSQLCredit &= PieceList & ", "
                                    strSQLCredit &= vbTab & "Null" & ", "        'Num TSC_Compte
                                    strSQLCredit &= vbTab & "''" & ", "        'Libellé TSC_Compte
                                    strSQLCredit &= vbTab & "Null" & ", "        'Usage TSC_Compte
                                    strSQLCredit &= BandRow.Cells("Mnt_A_Rembourser_Num").Value & ", "        'Montant Crédité
                                    strSQLCredit &= vbTab & "Null" & ", "        'Taux TVA
                                    strSQLCredit &= vbTab & "Null" & ", "
                                    strSQLCredit &= vbTab & "Null" & ", "
                                    strSQLCredit &= vbTab & "Null" & ", "
                                    strSQLCredit &= Acte.Remboursement & ", "
                                    strSQLCredit &= Conversion.Convert.ToTxtBDD(txtDetail.Text) & ", "
                                    strSQLCredit &= vbTab & "Null" & ", "
                                    strSQLCredit &= Conversion.Convert.ToDateBDD(DateAndTime.Now.ToString) & ", "
                                    strSQLCredit &= Conversion.Convert.ToDateBDD(DateAction) & ", "
                                    strSQLCredit &= cboMoyPaiement.Value & " "
                                    strSQLCredit &= ")"

                                    If Not BDD.ExecuteInsert(strSQLCredit) Then
                                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        GoTo Fin
                                    End If
                                    ' Sums the integer amounts of this host, e.g. child rows of
                                    ' 1500 and 250 give 1750; the history query divides stored
                                    ' amounts by 100, showing such a debit as 17.50.
                                    Curseur += BandRow.Cells("Mnt_A_Rembourser_Num").Value
                                End If
                            End If
                        Next

                        ' One event per host, written after all its child rows, with the host's
                        ' total refunded amount.
                        Evenement.SetEvenFiche(row.Cells("Hote_Id").Value, Acte.Remboursement, "Remboursement de " & Conversion.Convert.AmountToDecimal(Curseur))

                        If Pieces.Length > 0 Then Pieces &= ","
                        Pieces &= PieceList

                        ' Delete(False) removes the row without the grid's confirmation prompt;
                        ' the backward loop relies on this removal.
                        grdHote.Rows(i).Delete(False)

                        ' Each host adds an equal share, e.g. with 3 hosts the bar moves to 33
                        ' (label "33.3%"), then 67, then 100.
                        Pourcentage += (100 / NbHote)
                        grdHote.ProgressBar.Position = Convert.ToInt32(Pourcentage)
                        grdHote.ProgressBar.LabelMessage = Pourcentage.ToString("0.0") & "%"
                    End If
                End If
            Next

            grdHote.ProgressBar.Visible = False
            cmdExecuter.Enabled = False

            ' Resets the grid's selection counter since every processed row was removed.
            grdHote.NbSelect = 0

            ' Commit happens only after every selected host was written, so the refund is applied
            ' as a whole or the loop was left through Fin.
            If Not BDD.CommitTransaction Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If Not BDD.Close() Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    Dim msg As String = "Voulez-vous imprimer le détail de ce remboursement ?" & vbCrLf
                    msg &= "(Vous pourrez toujours le faire à partir de l'onglet " & ControlChars.Quote & "Historique" & ControlChars.Quote & ")"

                    ' Both print prompts use the same Pieces list, so they cover exactly the
                    ' entries written in this run.
                    If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        EditionRemboursement(Pieces)
                    End If

                    msg = "Voulez-vous imprimer les reçus individuels de ce remboursement ?" & vbCrLf
                    msg &= "(Vous pourrez toujours le faire à partir de l'onglet " & ControlChars.Quote & "Historique" & ControlChars.Quote & ")"

                    If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        EditionRemboursementHistoRecu(Pieces, "Remboursement des trop-perçus pour :", cboEtab.Value)
                    End If
                End If
            End If
        End If

' Reached both at the normal end and from every GoTo after a failed database call.
Fin:
        grdHote.ProgressBar.Visible = False

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Reloads the just-written entries by piece number, narrowed by the current account selection,
    ''' payment method and establishment. The dates are passed as Nothing because a non-empty piece
    ''' list makes the query ignore them.
    ''' </summary>
    Private Sub EditionRemboursement(ByVal ListePieces As String)
        Dim reqSql As String
        Dim ds As New DataSet("RemboursementHisto")

        reqSql = RequeteListeRemboursement(ListePieces, grdCompte.Valeur, cboMoyPaiement.Value.ToString, cboEtab.Value, Nothing, Nothing)

        If Not BDD.ExecuteSelect(reqSql, "Table1", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.EditionRemboursementHisto(ds, "REMBOURSEMENTS " & vbCrLf & " Du " & Date.Now.ToShortDateString, cboEtab.Value)
        End If
    End Sub
    ''' <summary>
    ''' A payment method must be chosen. When its value is -1, each selected host's BIC must be
    ''' empty or have 8 or 11 characters after spaces are removed. The first failing host shows a
    ''' message and stops validation.
    ''' </summary>
    Private Function IsSaisieValideRemboursement() As Boolean
        If cboMoyPaiement.Text = String.Empty Then
            cboMoyPaiement.Focus()
            Return False
        ElseIf cboMoyPaiement.Value = -1 Then

            Dim row As UltraGridRow
            Dim strBic As String
            For Each row In grdHote.Rows
                If row.Cells("Select").Value And Not row.IsFilteredOut Then

                    ' Spaces are removed before measuring, e.g. "ABCD EF GH" becomes "ABCDEFGH", 8
                    ' characters, which passes.
                    strBic = row.Cells("HoteRib_Bic").Text.Replace(" ", "").Trim

                    ' An empty BIC is accepted; only a non-empty BIC of the wrong length is
                    ' rejected.
                    If strBic.Length > 0 AndAlso strBic.Length <> 8 AndAlso strBic.Length <> 11 Then
                        MessageBox.Show( _
                            "Le BIC de " & row.Cells("Hote_Elenom").Text & " " & row.Cells("Hote_Elepre").Text & " n'est pas valide." & vbCrLf & _
                            "Un BIC doit faire 8 ou 11 caractères." & vbCrLf & vbCrLf & _
                            "Ici le BIC saisi est : " & strBic & " (" & strBic.Length & " caractères)." & vbCrLf & vbCrLf & _
                            "Veuillez corriger cette information sur sa fiche.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                End If
            Next
        End If

        Return True
    End Function
    ''' <summary>
    ''' Uses the same Select/filter condition as InsertRemboursement, so the progress percentage
    ''' reaches 100 after the last processed host.
    ''' </summary>
    Private Function GetNbHotesARembourser() As Integer
        Dim row As UltraGridRow
        Dim Nb As Integer

        For Each row In Me.grdHote.Rows
            If row.Cells("Select").Value And Not row.IsFilteredOut Then
                Nb += 1
            End If
        Next

        Return Nb
    End Function
    ''' <summary>
    ''' Writes the amount both as display text and as the numeric value used by InsertRemboursement.
    ''' It does this on the parent and on every child row, filtered out or not.
    ''' </summary>
    Private Sub AppliquerMontantLigneParente(ByVal row As UltraGridRow, ByVal Montant As Integer)
        Dim ligneEnfant As UltraGridRow

        row.Cells("Mnt_A_Rembourser").Value = Conversion.Convert.AmountToDecimal(Montant)
        row.Cells("Mnt_A_Rembourser_Num").Value = Montant

        For Each ligneEnfant In row.ChildBands(0).Rows
            ligneEnfant.Cells("Mnt_A_Rembourser").Value = Conversion.Convert.AmountToDecimal(Montant)
            ligneEnfant.Cells("Mnt_A_Rembourser_Num").Value = Montant
        Next
    End Sub
    ''' <summary>
    ''' Assumes rows of the same host are adjacent and scans from the end, so removals do not shift
    ''' rows still to be visited. When a principal row repeats the host of the row kept just before
    ''' it, the kept row is flagged Doublon and the repeat is removed. For example, in host 5 rows
    ''' [A principal, B principal], B is kept and flagged, and A is removed.
    ''' </summary>
    Private Sub RemoveDoublonRibPrincipal(ByRef dt As DataTable)
        Dim LastHoteId As Integer = 0
        Dim rowRib_vf As DataRow = Nothing
        Dim row As DataRow = Nothing

        For i As Integer = dt.Rows.Count - 1 To 0 Step -1
            ' An exception on a row, such as a cast of DBNull, is swallowed, leaving that row in
            ' place and continuing with the next index.
            Try
                row = dt.Rows(i)

                If CInt(row("Hote_Id")) = LastHoteId AndAlso CBool(row("HoteRib_Rib_Principal")) Then
                    rowRib_vf("Doublon") = True
                    dt.Rows.Remove(row)
                Else
                    ' A non-removed row becomes the reference row for the next comparison, even
                    ' when it is not principal.
                    LastHoteId = CInt(row("Hote_Id"))
                    rowRib_vf = row
                End If
            Catch
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Applies history access rights and resets the establishment combo and period to the current
    ''' month. It then loads the payment methods whose account is linked to the relevant
    ''' establishments.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()
        Dim reqSql As String

        Autorisation.AccesTab(Droit.Historique_remboursement, tabRemboursement.Tabs("Historique"))
        BoutonsSupprimerRemb.AccesBoutons(Droit.Historique_remboursement)

        cboEtabHisto.Init()
        tsPeriode.InitPeriode(TS_Periode.InitDate.MoisEnCours)

        reqSql = "  SELECT Compte_Id, MoyPaiement_Lib "
        reqSql &= " FROM TSC_MoyPaiement "
        reqSql &= " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        reqSql &= "               FROM TSC_CompteEtab "
        reqSql &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_MoyPaiement.Compte_Id "

        ' Zero means no single establishment is chosen, so all establishments from
        ' Autorisation.GetListEtab are allowed.
        If cboEtabHisto.Value <> 0 Then
            reqSql &= "               AND TSC_CompteEtab.Etab_Id = " & cboEtabHisto.Value
        Else
            reqSql &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        reqSql &= "           ) "
        reqSql &= " ORDER BY MoyPaiement_Lib"

        Me.grdModePaiement.Charger(reqSql, "frmRemboursement", rmLibelle)
        grdCompteHisto.Charger(TS_SelectGrid.TypeGrille.CompteCredit)
    End Sub
    ''' <summary>
    ''' Passes an empty piece list so RequeteListeRemboursement filters by the selected period
    ''' instead.
    ''' </summary>
    Private Sub SelectListeRemboursement()
        Dim ds As New DataSet
        Dim reqSql As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        reqSql = Me.RequeteListeRemboursement("", grdCompteHisto.Valeur, grdModePaiement.Valeur, cboEtabHisto.Value, Me.tsPeriode.DateDebut, tsPeriode.DateFin)

        If Not BDD.ExecuteSelect(reqSql, "Remb", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Binding and column setup happen between BeginUpdate and EndUpdate so the grid
            ' repaints once after the layout is applied.
            grdHoteHisto.BeginUpdate()

            grdHoteHisto.DataSource = ds

            Me.ModifGridRemboursement()

            grdHoteHisto.EndUpdate()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Pairs each refund debit line (J1, account code starting with 4) with the lines of the same
    ''' piece on an account code starting with 5 (J2). It excludes entries tied to a caution or a
    ''' creance. DISTINCT collapses duplicates produced by the self-join, and the debit amount is
    ''' divided by 100 for display.
    ''' </summary>
    Private Function RequeteListeRemboursement(ByVal ListePiece As String, ByVal lstCompteCredit As String, ByVal lstModePaiement As String, ByVal Etab_Id As Integer, ByVal Date_Debut As Date, ByVal Date_Fin As Date) As String
        Dim reqSql As String

        reqSql = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elecom, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        reqSql &= vbTab & "TSF_Hote.Hote_Carte, J1.Journal_Date_Heure_Action As Journal_Date_Heure, (C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib, "
        reqSql &= vbTab & "(C2.Compte_Lib || ' - ' || C2.Compte_Cpt_Affect) AS Compte_Lib_CP, "
        reqSql &= vbTab & "To_Char(Float8(J1.Journal_Mnt_Debit) / 100, '999990D99') As Journal_Mnt_Debit, J1.Journal_Piece, J1.Fqe_Id, J1.Bfm_Id, J1.Journal_Detail "
        reqSql &= " FROM (TSC_Journal AS J1 "
        reqSql &= vbTab & vbTab & "INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id) "
        reqSql &= vbTab & "INNER JOIN( "
        reqSql &= vbTab & vbTab & "TSC_Journal AS J2 "
        reqSql &= vbTab & vbTab & vbTab & "INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id) "
        reqSql &= vbTab & vbTab & "ON J1.Journal_Piece = J2.Journal_Piece "
        reqSql &= vbTab & "INNER JOIN TSF_Hote ON J1.Hote_Id = TSF_Hote.Hote_Id "
        reqSql &= vbTab & "LEFT JOIN TSC_JournalCreance AS JC ON JC.Journal_Id = J1.Journal_Id "
        reqSql &= " WHERE C1.Compte_Cpt_Affect LIKE '4%' "
        reqSql &= vbTab & "AND C2.Compte_Cpt_Affect LIKE '5%' "
        reqSql &= vbTab & "AND J1.Journal_Acte = " & Acte.Remboursement & " "
        reqSql &= vbTab & "AND TSF_Hote.Etab_Id = " & Etab_Id & " "
        reqSql &= vbTab & "AND J1.Caution_Id IS Null "
        reqSql &= vbTab & "AND JC.Creance_Id IS Null "

        ' Empty lists mean no filter; non-empty ones are inserted as is into IN (...), so they
        ' must be comma-separated ids.
        If lstModePaiement <> "" Then
            reqSql = reqSql & vbTab & "AND J2.Compte_Id IN (" & lstModePaiement & ") "
        End If

        If lstCompteCredit <> "" Then
            reqSql = reqSql & vbTab & "AND J1.Compte_Id IN (" & lstCompteCredit & ") "
        End If

        ' A piece list takes precedence over the date range. Without one, the start is inclusive
        ' and the end is the day after Date_Fin, exclusive, so entries at any time on the last day
        ' are included.
        If ListePiece.Length = 0 Then
            reqSql = reqSql & vbTab & "AND J1.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(Date_Debut.ToString) & " "
            reqSql = reqSql & vbTab & "AND J1.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(Date_Fin.AddDays(1).ToString) & " "
        Else
            reqSql = reqSql & " AND J1.Journal_Piece In (" & ListePiece & ")"
        End If

        reqSql = reqSql & " ORDER BY Hote_EleNom, Hote_ElePre "

        Return reqSql
    End Function
    ''' <summary>
    ''' Runs after each rebinding in SelectListeRemboursement. Captions come from resource keys of
    ''' the form "&lt;form name&gt;.&lt;column key&gt;", and identifier columns are hidden.
    ''' </summary>
    Private Sub ModifGridRemboursement()
        Dim bd As UltraGridBand
        Dim col As UltraGridColumn

        bd = Me.grdHoteHisto.Bands(0)

        For Each col In bd.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        bd.Columns("Hote_Id").Hidden = True
        bd.Columns("Hote_Carte").Hidden = True
        bd.Columns("Hote_Elecom").Hidden = True
        bd.Columns("Fqe_Id").Hidden = True
        bd.Columns("Bfm_Id").Hidden = True

        bd.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        bd.Columns("Journal_Date_Heure").CellActivation = Activation.Disabled
        bd.Columns("Journal_Date_Heure").Style = ColumnStyle.DropDownCalendar

        Me.grdHoteHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        bd.Override.SelectTypeRow = SelectType.Extended

        Me.grdHoteHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized

        ' Commits any pending cell edit to the bound data before the grid is styled by
        ' Journal_Piece.
        Me.grdHoteHisto.UpdateData()

        grdHoteHisto.Pyjama(bd, "Journal_Piece")
    End Sub
    Private Sub InitGridHistorique()
        grdHoteHisto.Clear()
    End Sub
End Class
