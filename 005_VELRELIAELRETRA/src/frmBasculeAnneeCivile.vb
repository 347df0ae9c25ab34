' A form that lets an authorised user move each receivable (ELRETRA_Creance row) of the permitted
' establishments onto the account configured for its calendar year. The Basculer click first
' checks the user's rights and that no establishment has a closure date after today. It then runs
' BasculerAnneeCivile, either directly or through StartTraitement with the main window's progress
' bar, and closes the form only when _TraitementOk ends True. BasculerAnneeCivile does all its
' database work in one transaction: it writes balancing journal entries where needed, updates
' Compte_Id, logs an event, then commits. Any failure or cancellation jumps to fin, which rolls
' the whole run back. The Reporter button closes the form and reports success without touching any
' data.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Affichage

Public Class frmBasculeAnneeCivile
    Inherits VELRELIA.Forms.FormTS


    ''' <summary>
    ''' Success flag read by the caller through TraitementOk. It is reset at the start of each
    ''' Basculer click and set to True only after a committed and closed run, or by the Reporter
    ''' button.
    ''' </summary>
    Private _TraitementOk As Boolean = False
    Public ReadOnly Property TraitementOk() As Boolean
        Get
            Return _TraitementOk
        End Get
    End Property

    Private Sub cmdBasculer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBasculer.Click

        ' Only users with full access to the TSRemuneration right may run the switch; anyone else
        ' gets a silent return.
        If Autorisation.TypeAcces(Droit.TSRemuneration, True) <> TypeAcces.Total Then Exit Sub
        _TraitementOk = False

        Dim dtLastDateBFM As Date
        Dim dsEtab As New DataSet

        ' The establishment list comes from the user's authorisation, so the date check below and
        ' the processing in BasculerAnneeCivile cover the same establishments.
        If Not BDD.ExecuteSelect(" SELECT Etab_Id FROM TSF_Etab WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") ", "Etab", dsEtab) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        For Each row As DataRow In dsEtab.Tables(0).Rows
            dtLastDateBFM = VELRELIA.Global.Data.GetLastDateBFM(row("Etab_Id"))
            ' An establishment with no closure date yields Nothing, which is Date.MinValue in VB,
            ' so it skips the check instead of being compared to today.
            If dtLastDateBFM <> Nothing Then
                ' A closure date later than today means the current month is already closed, which
                ' suggests a wrong computer clock. The form is closed without processing and
                ' _TraitementOk stays False.
                If dtLastDateBFM > Now.Date Then
                    msgBox.Show("Bascule d'année civile impossible :" & vbCrLf & "Le mois actuel a déjà été clôturé !" & vbCrLf & vbCrLf & "Vérifiez la date de votre ordinateur.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next

        ' Without a main window the work runs synchronously on this thread; otherwise
        ' StartTraitement runs it and drives the main progress bar.
        If Variables.fMain Is Nothing Then
            BasculerAnneeCivile()
        Else
            StartTraitement(New System.Threading.ThreadStart(AddressOf BasculerAnneeCivile), _
                            Variables.fMain.ProgressBar)
        End If

        ' _TraitementOk is only set True at the very end of BasculerAnneeCivile, so every exit
        ' through fin leaves it False and keeps the form open.
        If _TraitementOk Then
            Me.Close()
        Else
            ' A cancelled run is rolled back too, but it is not reported as an error.
            If Not TraitementAnnule Then
                msgBox.Show("Erreur lors de la bascule d'année civile", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub cmdReporter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporter.Click
        ' The form is closed and the caller sees a success flag, yet no receivable or journal
        ' entry is changed.
        _TraitementOk = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' For each permitted establishment, reads its two configured accounts and its receivables with
    ''' their direct balance, then moves each receivable to the account matching its period's
    ''' calendar year. Everything happens inside one transaction that is committed only after all
    ''' establishments are done.
    ''' </summary>
    Public Sub BasculerAnneeCivile()
        Dim bTransactionBegin As Boolean = False
        Dim drEtabConfig, drCreance As DataRow
        Dim dsEtabConfig, dsPieceNum As New DataSet
        Dim nEtabId, nCompteCreance, nCompteCreancePassee As Integer
        Dim dCompte As Decimal
        Dim nMontantTotal, nPieceNum As Integer
        Dim nJournalId As Integer
        Dim dtDate As Date
        Dim dtLastChangementAnnee As Date
        Dim nAnnee As Integer
        Dim ChangementArray() As String
        Dim sSQL As String
        Dim n As Integer

        dtDate = Nothing

        nAnnee = Now.Year

        ' The hourglass cursor set here is restored to the arrow at the end of the fin block.
        Cursor.Current = Curseur(Curseurs.Sablier)

        If Not BDD.Open Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        If Not BDD.BeginTransaction Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        ' Tells the fin block that a rollback is required; it is cleared again only once the
        ' commit has succeeded.
        bTransactionBegin = True

        ' Récupération des paramètres ELRETRA + des informations ramenées à zéro 
        sSQL = "  SELECT * "
        sSQL &= " FROM ELRETRA_EtabConfig "
        sSQL &= " WHERE Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ") "

        ' Like every query below, this one passes False as the extra argument, so all reads and
        ' writes go through the transaction opened above.
        If Not BDD.ExecuteSelect(sSQL, "EtabConfig", dsEtabConfig, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        dCompte = 0
        Variables.fMain.ProgressBar.Visible = True

        For Each drEtabConfig In dsEtabConfig.Tables("EtabConfig").Rows

            nEtabId = drEtabConfig("Etab_Id")
            ' EtabConfig_CompteCreance is the target for receivables whose period year is the
            ' current year or later. EtabConfig_CompteCreancePassee is the target for those of
            ' earlier years.
            nCompteCreance = drEtabConfig("EtabConfig_CompteCreance")
            nCompteCreancePassee = drEtabConfig("EtabConfig_CompteCreancePassee")

            ' The receivables of the previous establishment are dropped so the next query fills a
            ' fresh "Creance" table, not one that still holds rows from the last pass.
            If dsEtabConfig.Tables.Contains("Creance") Then
                dsEtabConfig.Tables.Remove("Creance")
            End If

            ' SoldeDirect falls back to 0 when CreanceSolde has no row for the receivable, so such
            ' a receivable never produces journal entries.
            sSQL = "  SELECT C.Compte_Id, C.Creance_Contentieux, C.Hote_Id, C.Periode_Id, C.Creance_Id, AC.AnneeCivile_Lib, H.Hote_Mode, COALESCE(CreanceSolde.SoldeCreance,0) AS SoldeDirect "
            sSQL &= " FROM ELRETRA_Creance AS C "
            sSQL &= " INNER JOIN TSF_Hote AS H ON H.Hote_Id = C.Hote_Id "
            sSQL &= " INNER JOIN TSC_Periode AS P ON P.Periode_Id = C.Periode_Id "
            sSQL &= " INNER JOIN TSC_AnneeCivile AS AC ON AC.AnneeCivile_Id = P.AnneeCivile_Id "
            sSQL &= "   LEFT JOIN CreanceSolde ON CreanceSolde.Creance_Id = C.Creance_Id "
            sSQL &= " WHERE C.Etab_Id = " & nEtabId
            sSQL &= " ORDER BY Creance_Id "

            If Not BDD.ExecuteSelect(sSQL, "Creance", dsEtabConfig, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo fin
            End If

            ' The progress bar restarts from 0 for each establishment, because the percentage
            ' below is based on that establishment's row count.
            dCompte = 0
            Variables.fMain.ProgressBar.Position = dCompte

            For n = 0 To dsEtabConfig.Tables("Creance").Rows.Count - 1

                drCreance = dsEtabConfig.Tables("Creance").Rows(n)
                ' One timestamp per receivable, so its four journal entries all carry the same
                ' date.
                dtDate = Now

                ' A period whose AnneeCivile_Lib is earlier than Now.Year moves to the past-year
                ' account; any other year moves to the current account. Receivables already on
                ' their target account are skipped, so running again adds no entries for them.
                If CInt(drCreance("AnneeCivile_Lib")) < nAnnee Then
                    ' ********************************************************
                    ' Changement d'année - Passage à n+1 
                    ' ********************************************************            

                    If drCreance("Compte_Id") <> nCompteCreancePassee Then

                        ' ********************************************************
                        ' Changement de compte
                        ' ********************************************************

                        If drCreance("Creance_Contentieux") Then
                            nMontantTotal = 0
                        Else
                            ' Only a negative balance is carried over. A SoldeDirect of -1500
                            ' gives -1500, so 1500 is posted; a SoldeDirect of 200 gives 0, so
                            ' nothing is posted but the account still changes. Receivables flagged
                            ' Creance_Contentieux always carry nothing.
                            nMontantTotal = Math.Min(drCreance("SoldeDirect"), 0)
                        End If

                        If nMontantTotal < 0 Then

                            ' One piece number from the Journal_Piece sequence is shared by the
                            ' four entries written for this receivable.
                            If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsPieceNum, False) Then
                                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo fin
                            End If

                            nPieceNum = dsPieceNum.Tables(0).Rows(0).Item(0)

                            ' The four entries, all for the positive amount -nMontantTotal, are: a
                            ' debit on the new account, a credit and a debit with account 0, and a
                            ' credit on the receivable's current Compte_Id. Each entry is linked
                            ' to the receivable through InsertJournalCreance.
                            nJournalId = Journal.InsertDebitJournal(drCreance("Hote_Id"), nPieceNum, -nMontantTotal, drCreance("Hote_Mode"), Acte.ChangementAnneeCivile, "Bascule d'année civile", dtDate, nCompteCreancePassee, 31683, 0)
                            ' A journal id below 1 means the insert failed; jumping to fin rolls
                            ' back everything written so far, for every establishment.
                            If nJournalId < 1 Then
                                GoTo fin
                            End If

                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(nJournalId, drCreance("Creance_Id"), 0, 0) < 1 Then
                                GoTo fin
                            End If


                            nJournalId = Journal.InsertCreditJournal(drCreance("Hote_Id"), nPieceNum, -nMontantTotal, drCreance("Hote_Mode"), Acte.ChangementAnneeCivile, "Bascule d'année civile", dtDate, 0, 31683, 0)
                            If nJournalId < 1 Then
                                GoTo fin
                            End If

                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(nJournalId, drCreance("Creance_Id"), 0, 0) < 1 Then
                                GoTo fin
                            End If

                            nJournalId = Journal.InsertDebitJournal(drCreance("Hote_Id"), nPieceNum, -nMontantTotal, drCreance("Hote_Mode"), Acte.ChangementAnneeCivile, "Bascule d'année civile", dtDate, 0, 31683, 0)
                            If nJournalId < 1 Then
                                GoTo fin
                            End If

                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(nJournalId, drCreance("Creance_Id"), 0, 0) < 1 Then
                                GoTo fin
                            End If

                            nJournalId = Journal.InsertCreditJournal(drCreance("Hote_Id"), nPieceNum, -nMontantTotal, drCreance("Hote_Mode"), Acte.ChangementAnneeCivile, "Bascule d'année civile", dtDate, drCreance("Compte_Id"), 31683, 0)
                            If nJournalId < 1 Then
                                GoTo fin
                            End If

                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(nJournalId, drCreance("Creance_Id"), 0, 0) < 1 Then
                                GoTo fin
                            End If

                            ' Records the carried amount on the host's record, converted with
                            ' AmountToDecimal for display.
                            Evenement.SetEvenFiche(drCreance("Hote_Id"), Acte.ChangementAnneeCivile, "Bascule d'année civile de " & VELRELIA.Conversion.Convert.AmountToDecimal(-nMontantTotal))
                        End If

                        ' The account change is applied even when no amount was posted, which is
                        ' what keeps the skip test above stable on later runs.
                        sSQL = "  UPDATE ELRETRA_Creance "
                        sSQL &= " SET "
                        sSQL &= " Compte_Id = " & nCompteCreancePassee
                        sSQL &= " WHERE Creance_Id = " & drCreance("Creance_Id")

                        If Not BDD.ExecuteUpdate(sSQL, False) Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo fin
                        End If
                    End If

                Else
                    ' ********************************************************
                    ' Changement d'année - Passage de n-1 à n 
                    ' ********************************************************            

                    If drCreance("Compte_Id") <> nCompteCreance Then
                        ' ********************************************************
                        ' Changement de compte
                        ' ********************************************************

                        If drCreance("Creance_Contentieux") Then
                            nMontantTotal = 0
                        Else
                            nMontantTotal = Math.Min(drCreance("SoldeDirect"), 0)
                        End If

                        If nMontantTotal < 0 Then

                            If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsPieceNum, False) Then
                                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo fin
                            End If

                            nPieceNum = dsPieceNum.Tables(0).Rows(0).Item(0)

                            ' Same four-entry pattern as for past years, except that the debit
                            ' goes to the current-year account nCompteCreance.
                            nJournalId = Journal.InsertDebitJournal(drCreance("Hote_Id"), nPieceNum, -nMontantTotal, drCreance("Hote_Mode"), Acte.ChangementAnneeCivile, "Bascule d'année civile", dtDate, nCompteCreance, 31683, 0)
                            If nJournalId < 1 Then
                                GoTo fin
                            End If

                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(nJournalId, drCreance("Creance_Id"), 0, 0) < 1 Then
                                GoTo fin
                            End If

                            nJournalId = Journal.InsertCreditJournal(drCreance("Hote_Id"), nPieceNum, -nMontantTotal, drCreance("Hote_Mode"), Acte.ChangementAnneeCivile, "Bascule d'année civile", dtDate, 0, 31683, 0)
                            If nJournalId < 1 Then
                                GoTo fin
                            End If

                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(nJournalId, drCreance("Creance_Id"), 0, 0) < 1 Then
                                GoTo fin
                            End If

                            nJournalId = Journal.InsertDebitJournal(drCreance("Hote_Id"), nPieceNum, -nMontantTotal, drCreance("Hote_Mode"), Acte.ChangementAnneeCivile, "Bascule d'année civile", dtDate, 0, 31683, 0)
                            If nJournalId < 1 Then
                                GoTo fin
                            End If

                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(nJournalId, drCreance("Creance_Id"), 0, 0) < 1 Then
                                GoTo fin
                            End If

                            nJournalId = Journal.InsertCreditJournal(drCreance("Hote_Id"), nPieceNum, -nMontantTotal, drCreance("Hote_Mode"), Acte.ChangementAnneeCivile, "Bascule d'année civile", dtDate, drCreance("Compte_Id"), 31683, 0)
                            If nJournalId < 1 Then
                                GoTo fin
                            End If

                            If VELRELIA.Global.ELRETRA.InsertJournalCreance(nJournalId, drCreance("Creance_Id"), 0, 0) < 1 Then
                                GoTo fin
                            End If

                            Evenement.SetEvenFiche(drCreance("Hote_Id"), Acte.ChangementAnneeCivile, "Bascule d'année civile de " & VELRELIA.Conversion.Convert.AmountToDecimal(-nMontantTotal))
                        End If

                        ' The update runs whether or not entries were written, as in the past-year
                        ' branch.
                        sSQL = "  UPDATE ELRETRA_Creance "
                        sSQL &= " SET "
                        sSQL &= " Compte_Id = " & nCompteCreance
                        sSQL &= " WHERE Creance_Id = " & drCreance("Creance_Id")

                        If Not BDD.ExecuteUpdate(sSQL, False) Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo fin
                        End If

                    End If
                End If

                ' Cancellation is checked after each receivable. Jumping to fin with the
                ' transaction still open discards all work done so far.
                If TraitementAnnule Then GoTo fin

                ' Each row adds 100 / row count, e.g. 12.5 with 8 rows. The bar is only refreshed
                ' once the total passes Position + 1, which limits UI updates on large sets. With
                ' zero rows this loop body never runs, so there is no division by zero.
                dCompte = dCompte + (100 / dsEtabConfig.Tables("Creance").Rows.Count)
                If dCompte > Variables.fMain.ProgressBar.Position + 1 Then
                    Variables.fMain.ProgressBar.Position = dCompte
                    Variables.fMain.ProgressBar.LabelMessage = dCompte.ToString("0.0") & "%"
                End If
            Next
        Next

        If TraitementAnnule Then GoTo fin

        ' Reads the stored dd/MM/yy value, defaulting to today in the same format, and rebuilds a
        ' date by adding 2000 to the two-digit year, so 07 gives 2007. A missing key therefore
        ' always logs the "Passage en" message.
        ChangementArray = ConfigTS.Value("dtLastAnneeELRETRA", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy")).Split("/")
        dtLastChangementAnnee = New Date(2000 + CInt(ChangementArray(2)), ChangementArray(1), ChangementArray(0))

        ' The event text states the old and new year when they differ, and only the new year
        ' otherwise. The stored value is read here but never written.
        If dtLastChangementAnnee.Year <> Now.Year Then
            Evenement.SetEvenSoft(Acte.ChangementAnneeCivile, "Changement d'année civile : " & dtLastChangementAnnee.Year & " => " & Now.Year)
        Else
            Evenement.SetEvenSoft(Acte.ChangementAnneeCivile, "Changement d'année civile : " & "Passage en " & Now.Year)
        End If

        ' The commit comes after the software event call, so that event is part of the same
        ' transaction.
        If Not BDD.CommitTransaction Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If
        ' Cleared only after a successful commit, so the fin block does not roll back committed
        ' work.
        bTransactionBegin = False

        If Not BDD.Close Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        ' Reached only when the commit and the close have both succeeded.
        _TraitementOk = True

fin:

        ' Every path, whether success, error or cancellation, passes through here before the
        ' worker ends.
        StopAnnulation()

        ' A rollback happens only while a transaction is still open. If the rollback or the close
        ' fails, the progress bar and cursor are not reset and the method returns after
        ' StopTraitement.
        If bTransactionBegin Then
            If Not BDD.RollbackTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
            If Not BDD.Close Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
        End If
        Variables.fMain.ProgressBar.Visible = False

        Cursor.Current = Curseur(Curseurs.Fleche)

        StopTraitement()
    End Sub

    ''' <summary>
    ''' Hiding and then re-showing the form, then focusing it, brings it back to the front whenever
    ''' the shared form logic reloads it.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False
        Me.Visible = True
        Me.Focus()

    End Sub
End Class
