' Cancels a previously recorded multiple entry that is selected in the history grid. DeleteHisto
' locks the entry's receivables and opens a transaction. It then dispatches on the entry type to
' the matching undo routine, deletes the history record, logs an event and commits. Every path,
' success or failure, ends at one exit label that rolls back if needed, hides the progress bar,
' restores the cursor and unlocks the receivables. IsSupprimableSaisieMultiple is the pre-check
' that refuses cancellation, using IsSaisieMultipleSurEtabNonAutorises for the establishment test
' and journal queries for encashments and reassignments.
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Validation
Imports VELRELIA.DataClass
Imports VELRELIA.Ressources
Imports VELRELIA.Environnement
Imports VELRELIA.DateTime
Imports VELRELIA.Compta
Imports System.Data.SqlClient
Imports System.Resources
Imports VELRELIA.Edition
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.Validation.Validator

Partial Public Class frmSaisieMultiple
    Inherits VELRELIA.Forms.FormTS

#Region "DeleteHisto"
    ''' <summary>
    ''' Compares the comma-separated receivable ids against the user's authorized establishments. It
    ''' returns 0 when none fall outside them, 2 when all do and 1 when only some do. For example,
    ''' "12,15,20" gives a total of 3, so a count of 3 returns 2 and a count of 1 returns 1. An
    ''' empty list returns 0 without querying.
    ''' </summary>
    Private Function IsSaisieMultipleSurEtabNonAutorises(ByVal lstCreances As String) As Integer
        Dim SQL As String
        Dim dsCreancesNonAccessibles As New DataSet
        Dim nbTotalCreance As Integer
        If lstCreances.Trim.Length = 0 Then Return 0

        ' This counts list elements, not distinct ids, so "5,5" gives 2 while the SQL COUNT finds
        ' one row, and the result is 1 rather than 2.
        nbTotalCreance = lstCreances.Split(","c).Length

        SQL = "  SELECT COUNT(Creance_Id) "
        SQL &= " FROM ELRETRA_Creance "
        SQL &= " WHERE Creance_Id IN (" & lstCreances & ") "
        SQL &= "   AND Etab_Id NOT IN (" & Autorisation.GetListEtab & ") "

        ' On a query failure the error is shown and 0 is returned, which callers read as no
        ' unauthorized receivable.
        If Not BDD.ExecuteSelect(SQL, "CreancesNonAccessibles", dsCreancesNonAccessibles) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        ' The count is read as Object, so the comparisons below are late-bound numeric
        ' comparisons.
        Dim iNB As Object = dsCreancesNonAccessibles.Tables("CreancesNonAccessibles").Rows(0)(0)
        If iNB = 0 Then Return 0
        If iNB = nbTotalCreance Then Return 2

        Return 1
    End Function

    ''' <summary>
    ''' Returns False, after telling the user why, when the history row cannot be cancelled. It
    ''' returns True otherwise.
    ''' </summary>
    Private Function IsSupprimableSaisieMultiple(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        Dim SQL As String = String.Empty
        Dim ds As New DataSet
        Dim paramencaiss As String

        paramencaiss = row.Cells("SaisieMultipleHisto_Param").Text

        ' The Integer result is converted to Boolean, so both 1 (some) and 2 (all) block the
        ' cancellation.
        If Me.IsSaisieMultipleSurEtabNonAutorises(row.Cells("SaisieMultipleHisto_LstCreance").Value) Then
            msgBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxNonSupprSaisieMultipleCreanceEtabNonAutorise"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' Only Encaissement and Reaffectation are checked here. The other types fall through to
        ' True.
        Select Case row.Cells("SaisieMultipleHisto_Type").Value

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_RemiseOrdre

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_Encaissement 'FQE_Id/BE_Id/BFM_Id <> Null

                ' The parameter holds journal piece numbers separated by "¤". These become commas
                ' for the IN clause. An empty parameter skips the check.
                If paramencaiss.Length > 0 Then
                    paramencaiss = paramencaiss.Replace("¤", ",")
                    SQL = "  SELECT FQE_Id, BFM_Id, BE_Id "
                    SQL &= " FROM TSC_Journal "
                    SQL &= "   LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
                    SQL &= " WHERE Journal_Piece IN (" & paramencaiss & ")"
                    ' Any matching row means at least one piece already carries an FQE, BFM or BE
                    ' id through the journal or its encashment link, so cancellation is refused.
                    SQL &= "   AND (FQE_Id IS NOT Null OR BFM_Id IS NOT Null OR BE_Id IS NOT Null) "

                    If Not BDD.ExecuteSelect(SQL, "FQE_BFM_BE", ds) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                        If ds.Tables("FQE_BFM_BE").Rows.Count > 0 Then
                            msgBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxNonSupprSaisieMultipleEncaiss"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    End If
                End If

            ' Same check as for encashments, but without the TSC_JournalEncaiss join, so only
            ' FQE_Id and BFM_Id on the journal itself are tested.
            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_Reaffectation 'FQE_Id/BFM_Id <> Null

                If paramencaiss.Length > 0 Then
                    paramencaiss = paramencaiss.Replace("¤", ",")
                    SQL = "  SELECT FQE_Id, BFM_Id "
                    SQL &= " FROM TSC_Journal "
                    SQL &= " WHERE Journal_Piece IN (" & paramencaiss & ")"
                    SQL &= "   AND (FQE_Id IS NOT Null OR BFM_Id IS NOT Null) "

                    If Not BDD.ExecuteSelect(SQL, "FQE_BFM", ds) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                        If ds.Tables("FQE_BFM").Rows.Count > 0 Then
                            msgBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxNonSupprSaisieMultipleReaffect"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    End If
                End If

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_Bourse
                'Pas de cas d'annulion à gérer

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_Subvention

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_InformationsFoyer

        End Select

        Return True
    End Function

    ''' <summary>
    ''' Works on the first selected history row, so it expects at least one row to be selected in
    ''' grdHisto.
    ''' </summary>
    Private Sub DeleteHisto()
        Dim iRet As Integer
        Dim bBeginTrans As Boolean
        Dim SQL As String
        Dim dsMyDataSet As New DataSet
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim NomEvenement As String
        Dim lstIdStudent() As String
        bBeginTrans = False

        row = Me.grdHisto.Selected.Rows(0)

        'Blocage des créances
        iRet = VELRELIA.Global.ELRETRA.GererBlocageCreances(row.Cells("SaisieMultipleHisto_LstCreance").Value, "Annulation saisie multiple (" & row.Cells("saisiemultiplehisto_date").Text & ")", True)
        ' iRet is the lock handle later given to DebloquerCreance. A value of -1 means locking
        ' failed, so the method exits before the cursor, progress bar or database are touched.
        If iRet = -1 Then Exit Sub

        '	... Curseur d'attente
        Cursor.Current = Curseur(Curseurs.Wait)

        'Affichage de la progress bar
        fMain.ProgressBar.Position = 0
        fMain.ProgressBar.Visible = True

        'Ouverture de la BDD
        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinAnnulation
        End If

        'Début de la transaction
        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinAnnulation
        End If
        ' This flag is set only once the transaction exists. FinAnnulation relies on it to decide
        ' whether a rollback is needed.
        bBeginTrans = True

        ' The "¤"-separated parameter is passed as an array to the order, grant, subsidy and
        ' household undo routines. Encashment and reassignment instead receive the same text
        ' joined with commas.
        lstIdStudent = row.Cells("SaisieMultipleHisto_Param").Value.Split("¤")
        Select Case row.Cells("SaisieMultipleHisto_Type").Value

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_RemiseOrdre

                ' A closed accounting period blocks the undo for every type except Encaissement
                ' and Reaffectation, which go straight to their routines.
                If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(row.Cells("SaisieMultipleHisto_LstCreance").Value.ToString) Then
                    msgBox.Show("Certaines créances de cette saisie multiple appartiennent à une période cloturée. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinAnnulation
                End If

                If Not Me.AnnulerMultiRO(row.Cells("SaisieMultipleHisto_LstCreance").Value, lstIdStudent) Then GoTo FinAnnulation

                Exit Select

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_Encaissement

                If Not Me.AnnulerMultiEncaiss(row.Cells("Periode_Id").Value, row.Cells("SaisieMultipleHisto_Param").Text.Replace("¤", ",")) Then GoTo FinAnnulation

                Exit Select

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_Reaffectation

                If Not Me.AnnulerMultiReaffect(row.Cells("Periode_Id").Value, row.Cells("SaisieMultipleHisto_Param").Text.Replace("¤", ",")) Then GoTo FinAnnulation

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_Bourse

                If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(row.Cells("SaisieMultipleHisto_LstCreance").Value.ToString) Then
                    msgBox.Show("Certaines créances de cette saisie multiple appartiennent à une période cloturée. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinAnnulation
                End If

                If Not Me.AnnulerMultiBourse(row.Cells("Periode_Id").Value, lstIdStudent) Then GoTo FinAnnulation

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_Subvention

                If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(row.Cells("SaisieMultipleHisto_LstCreance").Value.ToString) Then
                    msgBox.Show("Certaines créances de cette saisie multiple appartiennent à une période cloturée. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinAnnulation
                End If

                If Not Me.AnnulerMultiSubvention(row.Cells("Periode_Id").Value, lstIdStudent) Then GoTo FinAnnulation

            Case ELRETRASaisieMultiple.ELRETRA_CREANCE_InformationsFoyer

                If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(row.Cells("SaisieMultipleHisto_LstCreance").Value.ToString) Then
                    msgBox.Show("Certaines créances de cette saisie multiple appartiennent à une période cloturée. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinAnnulation
                End If

                If Not Me.AnnulerMultiInfosFoyer(row.Cells("Periode_Id").Value, lstIdStudent) Then GoTo FinAnnulation

        End Select

        ' The history record is deleted inside the same transaction as the undo, so both are
        ' committed or rolled back together.
        SQL = "  DELETE FROM ELRETRA_SaisieMultipleHisto "
        SQL &= " WHERE SaisieMultipleHisto_Id = " & row.Cells("SaisieMultipleHisto_Id").Value

        If Not BDD.ExecuteDelete(SQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinAnnulation
        End If

        NomEvenement = "Annulation de la saisie multiple de type " & row.Cells("Type_Lib").Text & " du " & row.Cells("SaisieMultipleHisto_Date").Text
        ' The event label is cut to at most 100 characters before logging.
        Evenement.SetEvenSoft(Acte.SAISIE_MULTIPLE_ANNULATION, NomEvenement.Substring(0, Math.Min(100, NomEvenement.Length)))
        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinAnnulation
        End If
        ' The flag is cleared after commit so that the shared exit block does not roll back a
        ' committed transaction.
        bBeginTrans = False
        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinAnnulation
        End If

' Reached both after a successful close and from every GoTo on failure. StopAnnulation runs first
' in both cases.
FinAnnulation:
        StopAnnulation()
        If bBeginTrans Then
            If BDD.IsOpen Then
                If Not BDD.RollbackTransaction(False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' If the rollback or the following close fails, the method returns here,
                    ' before the progress bar is hidden and before the receivables are unlocked.
                    Exit Sub
                Else
                    If Not BDD.Close() Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
            End If
        End If

        'Cache de la progressbar
        fMain.ProgressBar.Visible = False

        'Fin du curseur d'attente
        Cursor.Current = Curseur(Curseurs.Default)

        'Debloquage des créances 
        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(iRet, True) Then
            ' Unlocking uses the handle from the initial lock. If it fails, StopTraitement is not
            ' called.
            Exit Sub
        End If

        Call StopTraitement()


    End Sub
#End Region

End Class
