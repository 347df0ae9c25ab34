' Builds the FQE report and shows it for printing. ImprimeFQE queries journal entries, either for
' an FQE already issued (duplicate) or for the numeric pieces listed in the encashment grid. It
' groups each debit with the credits that follow it under the same piece. From those rows it
' builds a per-account recap: every entry is mirrored onto its opposite side, then amounts are
' summed per account pair and period. Both tables are written with their schema to an XML file in
' the edition folder, and a frmCrystal form prints it. The _ELRETRA flag adds period columns and
' creance joins, and each later step that touches periods checks the flag again.
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.ControlsLook
Imports VELRELIA.Crystal
Imports System.Resources
Imports System.IO
Imports VELRELIA.Global
Imports VELRELIA.Conversion.Convert

Partial Public Class frmFQE
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Returns True only once the report dialog has been shown. Every failure path jumps to
    ''' FinImpression with False: a query error, no rows, a refund without its credit row, or an
    ''' exception. In duplicate mode sTitre is replaced by the title stored on the selected FQE.
    ''' </summary>
    Public Function ImprimeFQE(ByVal sTitre As String, ByVal bDuplicata As Boolean) As Boolean

        ' Result flag; it stays False unless the print branch runs to its end.
        Dim sw1 As Boolean

        ' The long-wait cursor is set before any work and is replaced at FinImpression, which
        ' every path reaches.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.AttenteLongue)
        ' The XML file is named after the report's enum value, so the file the report reads and
        ' the report id stay in step.
        Dim sFichierTemp As String = Variables.EditionDir & "\" & CStr(CrystalReportsEtats.TSDRC_FQE) & ".xml"
        Try
            ' Deleting any earlier file first means the File.Exists test after the Try can only
            ' succeed if WriteXml ran during this call.
            If File.Exists(sFichierTemp) Then File.Delete(sFichierTemp)

            '------------------------------------------------------------------
            ' Envoi de la requete SQL
            '------------------------------------------------------------------
            Dim sSQL As String
            sSQL = "SELECT TSC_Journal.Journal_Id, TSC_Journal.Journal_Date_Heure_Action As Journal_Date_Heure, TSC_Journal.Journal_Acte, "
            sSQL &= vbTab & "(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, "
            sSQL &= vbTab & "TSC_Compte.Compte_Lib AS MoyPaiement_Lib,"
            sSQL &= vbTab & "(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS CompteDebite_Lib,"
            sSQL &= vbTab & "TSC_Compte.Compte_Id, "
            sSQL &= vbTab & "TSC_MoyPaiement.MoyPaiement_Abreviation, "
            sSQL &= vbTab & "TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, "
            sSQL &= vbTab & "TSF_Jet.Jet_Cj, "
            sSQL &= vbTab & "TSC_JournalEncaiss.JournalEncaiss_Tireur, TSC_Journal.Journal_Piece, "
            ' Stored amounts are divided by 100 after conversion to float, so a stored 12345
            ' becomes 123.45 in the dataset and in the report.
            sSQL &= vbTab & "(FLOAT4(TSC_Journal.Journal_Mnt_Debit)/100) AS Journal_Mnt_Debit, "
            sSQL &= vbTab & "(FLOAT4(TSC_Journal.Journal_Mnt_Credit) / 100) AS Journal_Mnt_Credit, "
            sSQL &= vbTab & "TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur, TSC_JournalEncaiss.JournalEncaiss_Lieu_Compens, "
            sSQL &= vbTab & "TSC_JournalEncaiss.JournalEncaiss_Num_Chq, TSC_JournalEncaiss.JournalEncaiss_Id, "
            ' When _ELRETRA is off the same four columns are still returned as Null, so the later code
            ' can read them in both modes.
            If _ELRETRA Then
                ' Each period column is filled only on the side that carries an amount. A debit
                ' row gets PeriodeDebit and a credit row gets PeriodeCredit. Each label reads as
                ' the civil-year label, " : ", then the period label.
                sSQL &= " CASE Journal_Mnt_Debit  Is Not Null WHEN True THEN P.Periode_Id  WHEN False THEN Null END As PeriodeDebit, "
                sSQL &= " CASE Journal_Mnt_Debit  Is Not Null WHEN True THEN CASE P.Periode_Id Is Not Null WHEN True THEN (AnneeCivile_Lib || ' : ' || P.Periode_Lib) WHEN False THEN Null END WHEN False THEN Null END As PeriodeDebit_Lib, "
                sSQL &= " CASE Journal_Mnt_Credit Is Not Null WHEN True THEN P.Periode_Id  WHEN False THEN Null END As PeriodeCredit, "
                sSQL &= " CASE Journal_Mnt_Credit Is Not Null WHEN True THEN CASE P.Periode_Id Is Not Null WHEN True THEN (AnneeCivile_Lib || ' : ' || P.Periode_Lib) WHEN False THEN Null END WHEN False THEN Null END As PeriodeCredit_Lib "
            Else
                sSQL &= " Null As PeriodeDebit, Null As PeriodeDebit_Lib, Null As PeriodeCredit, Null As PeriodeCredit_Lib "
            End If
            sSQL &= "FROM TSC_Journal "
            If _ELRETRA Then
                ' The creance-to-period chain is LEFT JOINed, so journal rows with no creance
                ' still come back, with Null periods. A row linked to several creances comes back
                ' once per creance.
                sSQL &= " LEFT JOIN (TSC_JournalCreance INNER JOIN (ELRETRA_Creance INNER JOIN (TSC_Periode AS P INNER JOIN TSC_AnneeCivile ON P.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id) ON P.Periode_Id = ELRETRA_Creance.Periode_Id) ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id) ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
            End If
            sSQL &= vbTab & "LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
            sSQL &= vbTab & "INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
            sSQL &= vbTab & "LEFT JOIN TSC_MoyPaiement ON TSC_Journal.Compte_Id = TSC_MoyPaiement.Compte_Id "
            sSQL &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            sSQL &= vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
            sSQL &= vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "

            ' Duplicate mode reads the first selected row of grdFQE, so a row must be selected
            ' there.
            If bDuplicata Then
                '-----------------------------------------
                ' Cas du duplicata
                '-----------------------------------------
                sSQL &= "WHERE TSC_Journal.Fqe_Id = " & Me.grdFQE.Selected.Rows(0).Cells("Fqe_Id").Value & " "
            Else
                ' The clause returned by RequeteWhereEdition must start the WHERE, since the piece
                ' filter below is appended with AND.
                sSQL &= RequeteWhereEdition(Me.chkToutesPiecesMemeDejaValidees.Checked)

                ' Collects the distinct numeric pieces of the encashment grid. Each piece is
                ' wrapped in asterisks while the list is built, so Contains matches whole values
                ' only. For pieces 12, 112, 12 the list becomes "*12*,*112*", because "*12*" is
                ' not found in "*112*". Stripping the asterisks gives "12,112".
                Dim sPiece As String = ""
                For Each r As UltraGridRow In Me.grdEncaiss.Rows
                    If Not IsDBNull(r.Cells("Journal_Piece").Value) Then
                        Dim sValeurPiece As String = r.Cells("Journal_Piece").Value
                        Dim iPiece As Integer = 0
                        ' Non-numeric pieces are skipped, so only integers reach the IN list.
                        If Integer.TryParse(sValeurPiece, iPiece) Then
                            If Not sPiece.Contains("*" & r.Cells("Journal_Piece").Value & "*") Then
                                If sPiece.Length > 0 Then
                                    sPiece = sPiece & ","
                                End If
                                sPiece = sPiece & "*" & r.Cells("Journal_Piece").Value & "*"
                            End If
                        End If
                    End If
                Next
                sPiece = sPiece.Replace("*", "")
                ' With no usable piece, "-1" keeps the IN list syntactically valid instead of
                ' leaving it empty.
                If sPiece = "" Then sPiece = "-1"
                sSQL &= " AND TSC_Journal.Journal_Piece IN (" & sPiece & ") "
            End If
            ' Ordering puts rows of the same debit account and piece next to each other. The
            ' grouping loop below re-sorts in memory anyway.
            sSQL &= "ORDER BY CompteDebite_Lib, TSC_Compte.Compte_Id, TSC_Journal.Journal_Piece, PeriodeDebit"

            Dim BDDTemp As New DataSet
            Dim BDD As New DataSet

            ' ExecuteSelect fills a table named "FQE" in BDDTemp. Its clone in BDD keeps that
            ' name, which later code uses in BDD.Tables("FQE").
            If Not Variables.BDD.ExecuteSelect(sSQL, "FQE", BDDTemp) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                sw1 = False
                GoTo FinImpression
            Else
                ' An empty result warns the user and returns False without writing or printing
                ' anything.
                If BDDTemp Is Nothing OrElse BDDTemp.Tables(0).Rows.Count = 0 Then
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    sw1 = False
                    GoTo FinImpression
                End If
            End If

            '----------------------------------------------------------------------------
            '8, 11 - Ajoute des lignes quand on a un remboursement
            '----------------------------------------------------------------------------
            BDD.Tables.Add(BDDTemp.Tables(0).Clone)
            Dim rowArray() As DataRow

            Dim rowTemp As DataRow
            Dim rowArraySelect() As DataRow
            Dim rowPaiement As DataRow
            Dim rowArrayPaiement() As DataRow

            Dim sSelect2 As String
            Dim lIDDebit As Integer
            Dim lPieceDebit As Integer
            Dim sNomTierDebit As String
            Dim sPrenomTierDebit As String
            Dim sLibelleCompteDebit As String
            Dim sLibelleMoyenPaiement As String
            Dim sSigleModePaiement As String
            Dim i As Integer
            ' BDD.Tables(0) starts as an empty clone of the query table. For each debit, in
            ' account and piece order, the matching credits are appended first and the debit
            ' itself last. Credits that no debit picks up are left out of the FQE table.
            For Each row As DataRow In BDDTemp.Tables(0).Select("Journal_Mnt_Debit IS NOT Null", "CompteDebite_Lib, Compte_ID, Journal_Piece")
                lIDDebit = row.Item("Journal_ID")
                lPieceDebit = row.Item("Journal_Piece")
                ' Missing host names become the RetourDbNull.Vide value, so they can be embedded
                ' in the name filter below.
                sNomTierDebit = SiDbNull(row.Item("Hote_Elenom"), RetourDbNull.Vide)
                sPrenomTierDebit = SiDbNull(row.Item("Hote_Elepre"), RetourDbNull.Vide)
                sLibelleMoyenPaiement = ""
                sLibelleCompteDebit = ""
                sSigleModePaiement = ""
                If row.Item("MoyPaiement_Lib") IsNot DBNull.Value Then
                    sLibelleMoyenPaiement = row.Item("MoyPaiement_Lib")
                End If
                If row.Item("CompteDebite_Lib") IsNot DBNull.Value Then
                    sLibelleCompteDebit = row.Item("CompteDebite_Lib")
                End If
                If row.Item("MoyPaiement_Abreviation") IsNot DBNull.Value Then
                    sSigleModePaiement = row.Item("MoyPaiement_Abreviation")
                End If

                ' A candidate credit must come after the debit in Journal_ID and carry the same
                ' piece. It must also either have no host or match the debit's host surname and
                ' first name.
                sSelect2 = "(Journal_ID > " & lIDDebit & ") "
                sSelect2 &= " AND (Journal_Piece = " & lPieceDebit & ") "
                sSelect2 &= " AND (Hote_Elenom IS NULL OR (" & _
                     "(Hote_Elenom = " & ToTxtBDD(sNomTierDebit) & ") " & _
                     " AND (Hote_Elepre = " & ToTxtBDD(sPrenomTierDebit) & "))) "
                ' Sorting by Journal_ID lets the loop stop at the first row without a credit. For
                ' debit 10 on piece 5, rows 11 and 12 (credits) are taken and row 13 (a debit)
                ' stops the walk. Row 14 is picked up later, when debit 13 is processed.
                rowArray = BDDTemp.Tables(0).Select(sSelect2, "Journal_ID")
                For Each rowTemp In rowArray
                    If rowTemp.Item("Journal_Mnt_Credit") Is DBNull.Value Then Exit For
                    BDD.Tables(0).ImportRow(rowTemp)
                    ' ImportRow appends, so index Count-1 is the copy just imported. It takes the
                    ' debit's payment labels and period, and these replace the credit's own
                    ' values.
                    BDD.Tables(0).Rows(BDD.Tables(0).Rows.Count - 1).Item("MoyPaiement_Lib") = sLibelleMoyenPaiement
                    BDD.Tables(0).Rows(BDD.Tables(0).Rows.Count - 1).Item("MoyPaiement_Abreviation") = sSigleModePaiement
                    BDD.Tables(0).Rows(BDD.Tables(0).Rows.Count - 1).Item("CompteDebite_Lib") = sLibelleCompteDebit
                    BDD.Tables(0).Rows(BDD.Tables(0).Rows.Count - 1).Item("PeriodeDebit") = row.Item("PeriodeDebit")
                    BDD.Tables(0).Rows(BDD.Tables(0).Rows.Count - 1).Item("PeriodeDebit_Lib") = row.Item("PeriodeDebit_Lib")
                Next
                ' The debit row comes after its credits in the FQE table.
                BDD.Tables(0).ImportRow(row)
            Next

            ' The recap table starts with the same columns as FQE but under its own name, so both
            ' tables are written side by side into the XML.
            Dim RecapDatatable As New DataTable
            RecapDatatable = BDD.Tables(0).Clone
            RecapDatatable.TableName = "RecapitulatifParCompte"
            BDD.Tables.Add(RecapDatatable)

            ' The recap takes credits of every act except refunds, plus debits of refunds. A
            ' refund therefore enters through its debit side, and its other account is looked up
            ' just below.
            rowArrayPaiement = BDD.Tables(0).Select("(Journal_Mnt_Credit IS NOT NULL AND Journal_Acte <> " & Acte.Remboursement & " ) OR (Journal_Mnt_Debit IS NOT NULL AND Journal_Acte = " & Acte.Remboursement & ")")
            For Each rowPaiement In rowArrayPaiement

                BDD.Tables("RecapitulatifParCompte").ImportRow(rowPaiement)

                If rowPaiement.Item("Journal_Acte") = Acte.Remboursement Then

                    ' The search runs in the FQE table, where the refund's credit row already
                    ' carries the debit period copied in the grouping loop above.
                    rowArraySelect = BDD.Tables(0).Select("Journal_Mnt_Credit IS NOT NULL AND Journal_Acte = " & Acte.Remboursement & " AND Journal_Piece = " & rowPaiement.Item("Journal_Piece"))
                    ' A refund debit with no credit row on the same piece aborts the whole print
                    ' and returns False. No XML is written.
                    If rowArraySelect.Length = 0 Then
                        MessageBox.Show("Une erreur a été détectée dans un remboursement (Pièce : " & rowPaiement.Item("Journal_Piece") & ")", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sw1 = False
                        GoTo FinImpression
                    End If
                    ' The refund's counterpart label comes from the credit row's own account
                    ' label.
                    BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("CompteDebite_Lib") = rowArraySelect(0).Item("Compte_Lib")
                    ' Under ELRETRA the refund's period moves to the credit side, taken from the
                    ' credit row, which holds the period copied from its debit.
                    If _ELRETRA Then
                        BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeDebit") = DBNull.Value
                        BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeDebit_Lib") = DBNull.Value
                        BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeCredit") = rowArraySelect(0).Item("PeriodeDebit")
                        BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeCredit_Lib") = rowArraySelect(0).Item("PeriodeDebit_Lib")
                    End If

                End If
                ' For cancelled or released creances only one period side is kept. With Compte_Id
                ' -1 the debit period is cleared; otherwise the credit period is cleared.
                If _ELRETRA Then
                    If rowPaiement.Item("Journal_Acte") = Acte.CreanceAnnulee OrElse rowPaiement.Item("Journal_Acte") = Acte.CreanceLiberee Then
                        If rowPaiement.Item("Compte_Id") = -1 Then
                            BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeDebit") = DBNull.Value
                            BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeDebit_Lib") = DBNull.Value
                        Else
                            BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeCredit") = DBNull.Value
                            BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeCredit_Lib") = DBNull.Value
                        End If
                    End If
                End If
            Next


            ' These columns are dropped because the recap groups only on account labels, amounts
            ' and periods. Journal_Acte can be removed from both tables only here, after the
            ' Select filters above that read it.
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("Journal_Id")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("Journal_Date_Heure")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("MoyPaiement_Lib")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("Compte_Id")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("MoyPaiement_Abreviation")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("Hote_Elenom")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("Hote_Elepre")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("Jet_Cj")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("JournalEncaiss_Tireur")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("Journal_Piece")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("JournalEncaiss_Etab_Payeur")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("JournalEncaiss_Lieu_Compens")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("JournalEncaiss_Num_Chq")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("JournalEncaiss_Id")
            BDD.Tables("RecapitulatifParCompte").Columns.Remove("Journal_Acte")
            BDD.Tables("FQE").Columns.Remove("Journal_Acte")

            ' The renames must come before the recap Select calls below, which use the new names.
            BDD.Tables("RecapitulatifParCompte").Columns("Compte_Lib").ColumnName = "LibelleCompteCredit"
            BDD.Tables("RecapitulatifParCompte").Columns("CompteDebite_Lib").ColumnName = "LibelleCompteDebit"
            BDD.Tables("RecapitulatifParCompte").Columns("Journal_Mnt_Debit").ColumnName = "MontantDebit"
            BDD.Tables("RecapitulatifParCompte").Columns("Journal_Mnt_Credit").ColumnName = "MontantCredit"

            '----------------------------------------------------------------------
            ' Inverse le credit et le debit pour les reimputation du vendeur et acheteur
            ' et du vendeur a l'acheteur 
            '----------------------------------------------------------------------
            rowArray = BDD.Tables("RecapitulatifParCompte").Select()

            ' Each row gets a mirror with accounts and amounts swapped. Debit label A, credit
            ' label B and credit 50 yields debit label B, credit label A and debit 50. Each
            ' account thus sees the movement from its own side.
            For Each row As DataRow In rowArray
                BDD.Tables("RecapitulatifParCompte").ImportRow(row)
                BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("LibelleCompteDebit") = row.Item("LibelleCompteCredit")
                BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("LibelleCompteCredit") = row.Item("LibelleCompteDebit")
                BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("MontantDebit") = row.Item("MontantCredit")
                BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("MontantCredit") = row.Item("MontantDebit")
                ' Without ELRETRA the four period columns are all Null, so there is nothing to swap.
                If _ELRETRA Then
                    BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeDebit") = row.Item("PeriodeCredit")
                    BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeCredit") = row.Item("PeriodeDebit")
                    BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeDebit_Lib") = row.Item("PeriodeCredit_Lib")
                    BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("PeriodeCredit_Lib") = row.Item("PeriodeDebit_Lib")
                End If
            Next

            '----------------------------------------------------------------------
            ' classement par compte uniquement
            '----------------------------------------------------------------------
            Dim RowCreditCredit() As DataRow
            Dim RowDebitDebit() As DataRow
            ' Both arrays are snapshots of the 2N rows, split by which amount is set. The sort
            ' puts rows with the same labels together, so equal keys are adjacent when the loops
            ' below compare each row with the one before.
            RowCreditCredit = BDD.Tables("RecapitulatifParCompte").Select("MontantCredit IS NOT NULL", "LibelleCompteDebit, LibelleCompteCredit, PeriodeCredit, PeriodeDebit")
            RowDebitDebit = BDD.Tables("RecapitulatifParCompte").Select("MontantDebit IS NOT NULL", "LibelleCompteDebit, LibelleCompteCredit, PeriodeCredit, PeriodeDebit")
            ' The original and mirrored rows sit at indexes 0 to lNbLign-1. The summed rows are
            ' appended after them, and the originals are removed at the end.
            Dim lNbLign As Integer = BDD.Tables("RecapitulatifParCompte").Rows.Count
            Dim sCleOL As String
            Dim sCompte1OL As String

            Dim bEcrire As Boolean
            Dim lHisto As Integer
            Dim lAutre As Integer

            ' calcul de la clé, qd differente => ecriture de la ligne du tableau
            '==========================================================================================================
            ' Ajout des lignes pour les ecritures ou la ligne FQE est un credit dans journal
            '==========================================================================================================
            sCleOL = ""
            ' The keys are the previous row's debit label, credit label and debit period (Null
            ' counted as 0).
            sCompte1OL = ""
            lHisto = -1
            lAutre = -1
            ' Rows with the same key as the row before are added into the line last written. For
            ' example (A,B,period 3,10), (A,B,3,5), (A,C,3,7) give two lines: A/B 15 and A/C 7.
            ' The += target is the table's last row, which this loop has just appended.
            For Each row1 As DataRow In RowCreditCredit
                lAutre = IIf(IsDBNull(row1.Item("PeriodeDebit")), 0, row1.Item("PeriodeDebit"))
                bEcrire = True
                ' controle avec la ligne prem
                If sCleOL.CompareTo(row1.Item("LibelleCompteDebit")) = 0 AndAlso sCompte1OL.CompareTo(row1.Item("LibelleCompteCredit")) = 0 AndAlso lHisto = lAutre Then bEcrire = False
                If bEcrire Then
                    BDD.Tables("RecapitulatifParCompte").ImportRow(row1)
                Else
                    BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("MontantCredit") += row1.Item("MontantCredit")
                End If
                sCleOL = row1.Item("LibelleCompteDebit")
                sCompte1OL = row1.Item("LibelleCompteCredit")
                lHisto = lAutre
            Next
            ' calcul de la clé, qd differente => ecriture de la ligne du tableau
            sCleOL = ""
            ' The keys are reset so the debit pass does not compare its first row with the last
            ' credit row.
            sCompte1OL = ""
            lHisto = -1
            lAutre = -1
            ' Same grouping as the credit pass, summing MontantDebit into the last appended row.
            For Each row1 As DataRow In RowDebitDebit
                lAutre = IIf(IsDBNull(row1.Item("PeriodeDebit")), 0, row1.Item("PeriodeDebit"))
                bEcrire = True
                ' controle avec la ligne prem
                If sCleOL.CompareTo(row1.Item("LibelleCompteDebit")) = 0 AndAlso sCompte1OL.CompareTo(row1.Item("LibelleCompteCredit")) = 0 AndAlso lHisto = lAutre Then bEcrire = False


                If bEcrire Then
                    BDD.Tables("RecapitulatifParCompte").ImportRow(row1)

                Else
                    BDD.Tables("RecapitulatifParCompte").Rows(BDD.Tables("RecapitulatifParCompte").Rows.Count - 1).Item("MontantDebit") += row1.Item("MontantDebit")
                End If
                sCleOL = row1.Item("LibelleCompteDebit")
                sCompte1OL = row1.Item("LibelleCompteCredit")
                lHisto = lAutre
            Next

            ' Removing from the highest index down keeps the lower indexes valid during deletion.
            ' The summed rows, which sit above lNbLign-1, are untouched.
            For i = lNbLign - 1 To 0 Step -1
                BDD.Tables("RecapitulatifParCompte").Rows.RemoveAt(i)
            Next

            ' Ecriture du fichier XML
            BDD.WriteXml(sFichierTemp, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            ' Any exception shows its message and skips printing, so the method returns False.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            sw1 = False
            GoTo FinImpression
        End Try

        '--------------------------------------------------------------
        ' Impression du fichier
        '--------------------------------------------------------------
        If File.Exists(sFichierTemp) Then
            ' The report form is opened on the printer named in SelectPrinter.
            Dim EtatCrystal As New frmCrystal(Me.SelectPrinter.Text)
            Dim HashTableParam As New Hashtable

            ' A duplicate takes its number, date and establishment from the selected FQE row. A
            ' Null establishment adds the "all establishments" line and passes 1 as the
            ' establishment id.
            If bDuplicata Then
                sTitre = Me.grdFQE.Selected.Rows(0).Cells("Fqe_Titre").Value
                If IsDBNull(Me.grdFQE.Selected.Rows(0).Cells("Etab_Id").Value) = True Then
                    sTitre &= vbCrLf & "Tous les établissements"
                End If
                HashTableParam.Add("iNumFQE", Me.grdFQE.Selected.Rows(0).Cells("Fqe_Num").Value)
                HashTableParam.Add("dtDateFQE", Me.grdFQE.Selected.Rows(0).Cells("Fqe_Date").Value)
                HashTableParam.Add("bELRETRA", _ELRETRA)

                EtatCrystal.PrintEtat(CrystalReportsEtats.TSDRC_FQE, IIf(IsDBNull(Me.grdFQE.Selected.Rows(0).Cells("Etab_Id").Value) = True, 1, Me.grdFQE.Selected.Rows(0).Cells("Etab_Id").Value), sTitre & " (Duplicata)", HashTableParam)
            Else
                ' A new FQE takes its number and date from the form controls. Establishment 0 is
                ' handled like the Null case of a duplicate: extra title line and id 1.
                HashTableParam.Add("iNumFQE", Me.spnNumFqe.Text)
                HashTableParam.Add("dtDateFQE", Me.dtDate.Text)
                HashTableParam.Add("bELRETRA", _ELRETRA)
                If cboEtab.Value = 0 Then
                    sTitre &= vbCrLf & "Tous les établissements"
                End If
                EtatCrystal.PrintEtat(CrystalReportsEtats.TSDRC_FQE, IIf(cboEtab.Value = 0, 1, cboEtab.Value), sTitre, HashTableParam)
            End If
            ' The report is modal, so the method returns only after the user closes it.
            EtatCrystal.ShowDialog(Me)
            sw1 = True
        End If
' Every path ends here, including the early exits through GoTo. The cursor is changed back and the
' flag is returned.
FinImpression:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
        Return sw1
    End Function


End Class
