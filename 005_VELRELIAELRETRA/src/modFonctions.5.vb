' Deletes, creates and looks up rows of ELRETRA_Creance for a host and a period by building SQL
' strings and running them through BDD. SuppressionCreance opens the connection and a transaction,
' then selects the matching receivables. For each one it deletes the journal entries that share
' its voucher numbers, deletes the receivable, logs an event and rebalances the other receivables
' those vouchers touched. It commits only when every step succeeds. CreationCreance builds a
' label, takes a new id from NextId, inserts the row and may add a sub-receivable and a transfer,
' without opening a connection or transaction itself; the last two functions are read-only
' lookups.
Imports VELRELIA.Affichage.Forms
Imports VELRELIA.Global

Partial Module modFonctions
    ''' <summary>
    ''' Returns True only after commit and close succeed; every failure, refusal or empty selection
    ''' jumps to FIN and leaves the default False. Hote_Id = 0 processes the whole period with one
    ''' global confirmation and a progress bar, while a positive Hote_Id targets one host and asks
    ''' before each receivable. Etab_Id = 0 widens the filter to GetListEtab.
    ''' </summary>
    Public Function SuppressionCreance(ByVal Hote_Id As Integer, ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Boolean
        Dim strSql As String = String.Empty
        Dim DataSet1 As New DataSet
        Dim dRowCrea As DataRow
        Dim dRowCTouchee As DataRow
        Dim Rep As DialogResult
        Dim Message As String = String.Empty
        Dim Creance_Id As Integer
        Dim Query As String
        ' Becomes True once the transaction has started, so FIN knows it must roll back and close;
        ' it is reset after commit so that a failing Close does not attempt a rollback.
        Dim CloseTransaction As Boolean = False
        ' Running progress percentage, advanced once per processed receivable in period mode only.
        Dim Incrementation As Decimal

        ' Ouverture de la base
        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FIN
        End If

        ' Démarrage de la transaction
        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FIN
        End If
        CloseTransaction = True

        'détermination de la requete
        strSql = "  SELECT (Hote_EleNom || ' ' || Hote_ElePre) AS Eleve, ELRETRA_Creance.Periode_Id, " & _
                 " (AnneeCivile_Lib || ' : ' || Periode_Lib) AS Periode_Lib, Creance_Id, ELRETRA_Creance.Hote_Id, TSF_Etab.Etab_Nom "
        strSql = strSql & _
                 " FROM ELRETRA_Creance " & _
                 "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id " & _
                 "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id " & _
                 "   INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id " & _
                 "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Creance.Etab_Id "
        strSql = strSql & _
                 " WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id
        ' Ids are concatenated directly into the SQL text; without a positive Hote_Id every host
        ' of the period is selected.
        If Hote_Id > 0 Then
            strSql = strSql & "" & _
                 " AND ELRETRA_Creance.Hote_Id = " & Hote_Id
        End If
        If Etab_Id > 0 Then
            strSql = strSql & "" & _
                 "   AND ELRETRA_Creance.Etab_Id = " & Etab_Id
        Else
            ' With no establishment given, the list returned by GetListEtab is inserted verbatim
            ' into the IN clause.
            strSql = strSql & "   AND ELRETRA_Creance.Etab_Id IN (" & GetListEtab() & ") "
        End If
        ' Exécution de la requete
        If Not BDD.ExecuteSelect(strSql, "Creance", DataSet1, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FIN
        End If

        ' Nothing to delete: FIN rolls back the still-empty transaction and the function returns
        ' False.
        If DataSet1.Tables(0).Rows.Count = 0 Then GoTo FIN

        If Hote_Id = 0 Then
            ' Period label and establishment name are read from row 0; all rows share the period
            ' through the WHERE clause, and the name is added only when Etab_Id restricted the
            ' rows to one establishment.
            Message = "Vous êtes sur le point de supprimer définitivement les " & DataSet1.Tables("Creance").Rows.Count & " créances de la période"
            Message = Message & vbCrLf & """" & DataSet1.Tables("Creance").Rows(0)("Periode_Lib") & """"
            If Not Etab_Id = 0 Then
                Message = Message & " de l'établissement """ & DataSet1.Tables("Creance").Rows(0)("Etab_Nom") & """"
            End If
            Message = Message & "." & vbCrLf & vbCrLf & "Voulez-vous continuer ?"
            Rep = msgBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Rep = DialogResult.No Then GoTo FIN

            ' SaveBDD runs only after the user confirms a period-wide deletion and before any row
            ' is removed.
            SaveBDD()

            ' The bar starts at 0 and is advanced after each receivable below.
            fMain.ProgressBar.Position = 0
            fMain.ProgressBar.Visible = True
        End If

        Incrementation = 0
        For Each dRowCrea In DataSet1.Tables("Creance").Rows
            Creance_Id = CInt(dRowCrea("Creance_Id"))
            ' A receivable rejected by IsSupprimableCreance ends the whole run through FIN,
            ' rolling back deletions already made for earlier rows, so a period is deleted all or
            ' nothing.
            If IsSupprimableCreance(Creance_Id) Then
                If Hote_Id <> 0 Then
                    ' Single-host mode asks before each receivable; answering No rolls back
                    ' everything done so far.
                    If msgBox.Show("Vous êtes sur le point de supprimer définitivement la créance" & vbCrLf & _
                                    "de " & dRowCrea("Eleve") & " pour la période """ & dRowCrea("Periode_Lib") & """." & vbCrLf & vbCrLf & _
                                    "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then GoTo FIN
                End If
                '            afficher les écritures touchées
                strSql = "  SELECT DISTINCT TSC_JournalCreance.Creance_Id "
                ' Collects the other receivables linked to any voucher (Journal_Piece) that also
                ' has an entry for this receivable. It must run before the DELETE below, because
                ' afterwards the linking entries are gone and these receivables could no longer be
                ' found for rebalancing.
                strSql = strSql & _
                         " FROM TSC_JournalCreance " & _
                         "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id " & _
                         "   INNER JOIN TSC_Journal ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
                strSql = strSql & _
                         " WHERE TSC_JournalCreance.Creance_Id <> " & Creance_Id
                ' In period mode, receivables of the same period are excluded, since they are
                ' themselves being deleted by this loop.
                If Hote_Id = 0 Then
                    strSql = strSql & "" & _
                         " AND ELRETRA_Creance.Periode_Id <> " & Periode_Id
                End If
                strSql = strSql & "" & _
                         "   AND Journal_Piece IN (SELECT J.Journal_Piece " & _
                         "                         FROM TSC_Journal AS J " & _
                         "                           INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id " & _
                         "                         WHERE JC.Creance_Id = " & Creance_Id & ") "
                ' Exécution de la requete
                If Not BDD.ExecuteSelect(strSql, "CreancesTouchees", DataSet1, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FIN
                End If

                '            supprimer les écritures inter-comptes
                Query = "  DELETE FROM TSC_Journal "
                ' Removes every journal row whose voucher number appears on an entry of this
                ' receivable, including the counterpart rows that belong to other receivables.
                Query = Query & _
                        " WHERE Journal_Piece IN (SELECT J.Journal_Piece " & _
                        "                         FROM TSC_Journal AS J " & _
                        "                           INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id " & _
                        "                         WHERE JC.Creance_Id = " & Creance_Id & ") "

                ' Exécution de la requete
                If Not BDD.ExecuteDelete(Query, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FIN
                End If

                '            suppression des sous-créances
                '            'suppression en cascade'

                Query = " DELETE FROM ELRETRA_Creance WHERE Creance_Id = " & Creance_Id

                ' Exécution de la requete
                If Not BDD.ExecuteDelete(Query, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FIN
                End If

                ' The event is recorded for the receivable's own host and period; a failure rolls
                ' back the whole transaction.
                If Not SetEvenFicheELRETRA(CLng(dRowCrea("Hote_Id")), "Suppression de la créance", CInt(dRowCrea("Periode_Id"))) Then GoTo FIN
                ' Each receivable that lost its counterpart entries is rebalanced; any failure
                ' aborts and rolls back.
                For Each dRowCTouchee In DataSet1.Tables("CreancesTouchees").Rows
                    If Not ReequilibrerCreance(CInt(dRowCTouchee("Creance_Id"))) Then GoTo FIN
                Next

                ' CreancesTouchees lives in the shared DataSet1, so it is emptied here; otherwise
                ' the next receivable's rebalancing would also revisit rows found for earlier
                ' ones.
                DataSet1.Tables("CreancesTouchees").Clear()

            Else
                GoTo FIN
            End If

            If Hote_Id = 0 Then
                ' Example: with 3 receivables each step adds 33.33…, giving 33.3%, 66.7% and then
                ' 100.0% on the label.
                Incrementation = Incrementation + 100 / DataSet1.Tables("Creance").Rows.Count

                fMain.ProgressBar.Position = Incrementation
                fMain.ProgressBar.LabelMessage = Incrementation.ToString("0.0") & "%"
            End If
        Next dRowCrea

        ' The period-wide summary event again takes the period and establishment names from row 0.
        If Hote_Id = 0 Then
            '        Génération de l'événement pour la suppression des créances.
            Message = "Suppression des " & DataSet1.Tables("Creance").Rows.Count & " créances"
            Message = Message & " de la période """ & DataSet1.Tables("Creance").Rows(0)("Periode_Lib") & """"
            If Not Etab_Id = 0 Then
                Message = Message & " de l'établissement """ & DataSet1.Tables("Creance").Rows(0)("Etab_Nom") & """"
            End If
            ' Générer l'événement
            If Not SetEvenSoft(Acte.ELRETRA_SoftCheckCrea, Message) Then GoTo FIN
        End If

        ' The bar is hidden before commit; FIN hides it too on the failure paths.
        fMain.ProgressBar.Visible = False

        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FIN
        End If
        ' From here on, a failing Close must not trigger a rollback of committed work.
        CloseTransaction = False

        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FIN
        End If

        ' The only path that returns True.
        SuppressionCreance = True
        Exit Function

' Common exit for every failure or refusal: hides the progress bar and, when a transaction is
' open, rolls it back and closes the connection, leaving the result False.
FIN:
        fMain.ProgressBar.Visible = False
        If CloseTransaction Then
            If Not BDD.RollbackTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
            If Not BDD.Close() Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the new Creance_Id, or the default 0 when a query fails or the establishment has no
    ''' configuration row. Forfait_Id = -1 means no flat rate: the column is left out of the INSERT
    ''' and no sub-receivable is created. A positive MntForfait also triggers a transfer to the
    ''' accommodation account.
    ''' </summary>
    Public Function CreationCreance(ByVal Hote_Id As Integer, ByVal Periode_Id As Integer, ByVal Forfait_Id As Integer, ByVal Etab_Id As Integer, ByVal Hote_Mode As Mode, ByVal Categorie_Id As String, ByVal Niveau_Id As Integer, ByVal Division_Divcod As String, ByVal Regime_Lib As String, ByVal Nb_Jour As Integer, ByVal MntForfait As Integer) As Integer
        Dim strSql As String
        Dim DataSet1 As New DataSet
        Dim DebCrea As String = String.Empty
        Dim FinCrea As String = String.Empty
        Dim CodeComplet As String
        Dim NewCreance_Id As Integer = 0
        Dim Compte_Id As Integer
        Dim myCreance_Id As Integer

        '├─ Recherche du code de la créance.
        strSql = "  SELECT (Substring(AnneeCivile_Lib From 3 For 2) || '.' || Periode_Num_Trim::Text || 'T' ) As Debut_CreanceLib "
        ' Label start is the third and fourth characters of AnneeCivile_Lib, a dot, the quarter
        ' number and 'T'; e.g. characters 'XY' with quarter 3 give 'XY.3T'.
        strSql = strSql & _
                " FROM TSC_AnneeCivile " & _
                " INNER JOIN TSC_Periode ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id "
        strSql = strSql & _
                " WHERE TSC_Periode.Periode_Id = " & Periode_Id

        If Not BDD.ExecuteSelect(strSql, "Debut_CreanceLib", DataSet1, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' The period must exist, since Rows(0) is read without a count check; the added dot gives
        ' e.g. 'XY.3T.'.
        DebCrea = DataSet1.Tables("Debut_CreanceLib").Rows(0).Item(0) & "."

        strSql = "  SELECT HoteInfos_Elenoet "
        strSql = strSql & _
                " FROM TSF_HoteInfos " & _
                " INNER JOIN TSF_Hote ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        strSql = strSql & _
                " WHERE TSF_Hote.Hote_Id = " & Hote_Id

        If Not BDD.ExecuteSelect(strSql, "Fin_CreanceLib", DataSet1, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        ' A null, blank or zero value is replaced by '00000', giving e.g. 'XY.3T.00000'; OrElse
        ' ensures the comparison with 0 is reached only for non-null, non-blank values.
        If IsDBNull(DataSet1.Tables("Fin_CreanceLib").Rows(0).Item(0)) OrElse _
            DataSet1.Tables("Fin_CreanceLib").Rows(0).Item(0).ToString.Trim.Length = 0 OrElse _
            DataSet1.Tables("Fin_CreanceLib").Rows(0).Item(0) = 0 Then
            FinCrea = FinCrea & "00000"
        Else
            FinCrea = DataSet1.Tables("Fin_CreanceLib").Rows(0).Item(0)
        End If
        CodeComplet = DebCrea & FinCrea

        ' The id is reserved before the INSERT so that the same value can be passed to the
        ' sub-receivable and the transfer.
        strSql = "SELECT NextId('ELRETRA_Creance') "
        Dim dsCreanceId As New DataSet
        If Not BDD.ExecuteSelect(strSql, "CreanceId", dsCreanceId, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        myCreance_Id = CInt(dsCreanceId.Tables(0).Rows(0).Item(0))

        ' This account is stored on the receivable and also serves as the source account of the
        ' flat-rate transfer below.
        Compte_Id = GetComptePeriode(Periode_Id, Etab_Id)

        strSql = "INSERT INTO ELRETRA_Creance (Creance_Id, Hote_Id, Periode_Id, Creance_Lib, Creance_Modif, Hote_Mode, Categorie_Id, Niveau_Id, Division_Divcod, Regime_Lib, "
        ' Column list and VALUES list must stay in the same order; Forfait_Id is added under the
        ' same test here and in the VALUES list, and changing one without the other would misalign
        ' the columns.
        If Forfait_Id <> -1 Then strSql = strSql & "Forfait_Id, "
        strSql = strSql & "Etab_Id, "
        strSql = strSql & "Compte_Id)"
        strSql = strSql & "VALUES ("
        strSql = strSql & myCreance_Id & ", "
        strSql = strSql & Hote_Id & ", "
        strSql = strSql & Periode_Id & ", "
        strSql = strSql & VELRELIA.Conversion.Convert.ToTxtBDD(CodeComplet) & ", "
        ' Creance_Modif is stamped with the current date and time.
        strSql = strSql & VELRELIA.Conversion.Convert.ToDateBDD(CStr(Now)) & ", "
        strSql = strSql & CInt(Hote_Mode) & ", "
        strSql = strSql & VELRELIA.Conversion.Convert.ToTxtBDD(Categorie_Id) & ", "
        strSql = strSql & Niveau_Id & ", "
        strSql = strSql & VELRELIA.Conversion.Convert.ToTxtBDD(Division_Divcod) & ", "
        strSql = strSql & VELRELIA.Conversion.Convert.ToTxtBDD(Regime_Lib) & ", "
        If Forfait_Id <> -1 Then strSql = strSql & Forfait_Id & ", "
        strSql = strSql & Etab_Id & ", "
        strSql = strSql & Compte_Id & ") "

        If Not BDD.ExecuteInsert(strSql, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' A sub-receivable is created only when there is a flat rate and a positive day count; its
        ' result is not checked.
        If Forfait_Id <> -1 AndAlso Nb_Jour > 0 Then
            CreationSousCreance(myCreance_Id, Forfait_Id, Hote_Mode, Categorie_Id, Division_Divcod, Regime_Lib, Nb_Jour, 1)
        End If

        ' MntForfait is transferred from Compte_Id to the accommodation account configured for the
        ' establishment.
        If MntForfait > 0 Then
            Dim dsCH As New DataSet
            Dim CompteHebergement As Integer = 0

            strSql = "  SELECT EtabConfig_CompteHebergement "
            strSql = strSql & _
                     " FROM ELRETRA_EtabConfig "
            strSql = strSql & _
                     " WHERE ELRETRA_EtabConfig.Etab_Id = " & Etab_Id
            ' Exécution de la requete
            If Not BDD.ExecuteSelect(strSql, "CompteHebergement", dsCH) Then Exit Function
            ' Without a configuration row the user is warned and 0 is returned, although the
            ' receivable row has already been inserted.
            If dsCH.Tables(0).Rows.Count = 0 Then
                msgBox.Show("Veuillez vérifier la configuration droits constatés de votre établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
            CompteHebergement = dsCH.Tables(0).Rows(0).Item("EtabConfig_CompteHebergement")

            ' OldSolde starts at 0 and is passed to TransfertEntreComptesELRETRA; its value is not
            ' read afterwards.
            Dim OldSolde As Integer = 0
            If Not TransfertEntreComptesELRETRA(OldSolde, myCreance_Id, Hote_Id, Hote_Mode, Compte_Id, MntForfait, CompteHebergement, Acte.ELRETRA_SoftCheckCrea, False, Nothing, Nothing, Nothing, Nothing) Then Exit Function
        End If
        ' Reached only when the INSERT and the optional transfer succeeded.
        NewCreance_Id = myCreance_Id
        Return NewCreance_Id

    End Function
    ''' <summary>
    ''' Returns -1 when a query fails, 0 when there is no earlier period or the host has no
    ''' receivable in it, and otherwise that Creance_Id. The previous period is the one with the
    ''' latest end date strictly before the start of Periode_Id.
    ''' </summary>
    Public Function GetCreancePrecedente(ByVal Periode_Id As Integer, ByVal Hote_Id As Integer) As Integer
        Dim DataSet1 As New DataSet
        Dim strSql As String
        Dim PeriodePrec As Integer = -1
        Dim CreancePrec As Integer = -1

        strSql = "  SELECT Periode_Id, Periode_Fin "
        strSql = strSql & _
                 " FROM TSC_Periode "
        ' Periods overlapping the start are excluded; an unknown Periode_Id makes the subquery
        ' empty, so no rows come back and 0 is returned.
        strSql = strSql & _
                 " WHERE Periode_Fin < (SELECT P.Periode_Debut FROM TSC_Periode AS P WHERE P.Periode_Id = " & Periode_Id & ")"
        strSql = strSql & _
                 " ORDER BY Periode_Fin DESC "

        If Not BDD.ExecuteSelect(strSql, "PeriodePrec", DataSet1) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        If DataSet1.Tables("PeriodePrec").Rows.Count = 0 Then
            Return 0
        Else
            ' Thanks to ORDER BY Periode_Fin DESC, row 0 is the closest earlier period.
            PeriodePrec = CInt(DataSet1.Tables("PeriodePrec").Rows(0).Item("Periode_Id"))
        End If
        ' Connaitre la créance de la période précédente
        strSql = "  SELECT Creance_Id "
        strSql = strSql & _
                 " FROM ELRETRA_Creance "
        strSql = strSql & _
                 " WHERE Periode_Id = " & PeriodePrec
        strSql = strSql & "   AND Hote_Id = " & Hote_Id

        If Not BDD.ExecuteSelect(strSql, "CreancePrec", DataSet1) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        If DataSet1.Tables("CreancePrec").Rows.Count = 0 Then
            Return 0
        Else
            ' If the host has several receivables in that period, the first row returned is used;
            ' the query sets no order.
            CreancePrec = CInt(DataSet1.Tables("CreancePrec").Rows(0).Item("Creance_Id"))
        End If
        Return CreancePrec
    End Function

    ''' <summary>
    ''' Fills Hote_Id and Periode_Id from the receivable and returns True; returns False on query
    ''' error or unknown Creance_Id, leaving both ByRef arguments unchanged.
    ''' </summary>
    Public Function GetInfosCreancePourEvenFiche(ByVal Creance_Id As Integer, ByRef Hote_Id As Integer, ByRef Periode_Id As Integer) As Boolean
        Dim DataSet1 As New DataSet
        Dim strSql As String

        strSql = "  SELECT Hote_Id, Periode_Id "
        strSql = strSql & _
                 " FROM ELRETRA_Creance "
        strSql = strSql & _
                 " WHERE Creance_Id = " & Creance_Id

        If Not BDD.ExecuteSelect(strSql, "InfosCreancePourEvenFiche", DataSet1) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If DataSet1.Tables("InfosCreancePourEvenFiche").Rows.Count = 0 Then
            Return False
        End If
        Hote_Id = CInt(DataSet1.Tables("InfosCreancePourEvenFiche").Rows(0).Item("Hote_Id"))
        ' The value is converted to text and trimmed before CInt.
        Periode_Id = CInt(DataSet1.Tables("InfosCreancePourEvenFiche").Rows(0).Item("Periode_Id").ToString.Trim)
        Return True
    End Function


End Module
