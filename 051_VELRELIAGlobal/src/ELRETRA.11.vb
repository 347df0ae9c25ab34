' Computes a creance's money totals from the TSC_Journal, TSC_DiskTG and kiosk tables, places and
' clears lock records on creances, spreads an account surplus over advances, and adds missing
' variable aids to a creance. Each query is a SQL string built by concatenation and run through
' BDD, which fills a DataSet under a named table. Read errors are shown with msgBox and reported
' as False, -1 or Nothing, while CorrigerAidesVariablesCreance throws instead. BloquerCreance
' checks for existing locks, can open its own connection and transaction, gets a lock row from
' CreationBlocageCreance and links it to the filtered creances. Its Fin_Methode label is the
' single exit point that rolls back any transaction still open.
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global.Variables
Imports VELRELIA.Message
Imports VELRELIA.Ressources.Resource
Imports System.Math

Partial Public Class ELRETRA

#Region "Montant payé séparé"
    ''' <summary>
    ''' Returns False after showing the error if either query fails; Mnt is already set when only
    ''' the second query fails. Otherwise Mnt holds the separate-payment debits from the journal and
    ''' MntAttenteValidation holds the matching pending TSC_DiskTG amounts. A Source_Id of 0 means
    ''' no source filter.
    ''' </summary>
    Public Shared Function GetTotauxPaiementSepare(ByVal Creance_Id As Integer, ByRef Mnt As Integer, _
                                                   ByRef MntAttenteValidation As Integer, _
                                                   Optional ByVal Source_Id As Integer = 0) As Boolean
        Dim ds As New DataSet
        Dim req As String

        '** Calcul du total du montant payés séparés **
        req = "  SELECT SUM(	COALESCE(J.Journal_Mnt_Debit, 0)) As TotalPaiementSepare"
        req &= " FROM TSC_Journal AS J"
        req &= "   INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id"
        req &= " WHERE J.Journal_Acte = " & ActeGestion.PaiementSepare
        req &= "   AND JC.Creance_Id = " & Creance_Id
        If Source_Id <> 0 Then
            req &= " AND JC.Source_Id = " & Source_Id
        End If

        ' Both queries fill the same DataSet under different table names, so the first result
        ' stays readable after the second runs.
        If Not BDD.ExecuteSelect(req, "TotauxPaiementSepare", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' When no journal line matches, the sum is DBNull and Mnt becomes 0. Two debits of 1500
        ' and 2500 give Mnt = 4000.
        Mnt = IIf(IsDBNull(ds.Tables("TotauxPaiementSepare").Rows(0)("TotalPaiementSepare")), 0, _
                  ds.Tables("TotauxPaiementSepare").Rows(0)("TotalPaiementSepare"))

        req = "  SELECT SUM(	COALESCE(DiskTG_Mnt, 0)) As TotalPaiementSepareAttenteValidation"
        req &= " FROM TSC_DiskTG "
        req &= " WHERE Creance_Id = " & Creance_Id
        ' Only non-direct-debit rows whose Compte_Id is not -1 count as pending separate payments.
        req &= "   AND DiskTG_Prelevement = False "
        req &= "   AND Compte_Id <> -1 "
        ' With no source given, rows with a null Source_Id are left out, so the pending total uses
        ' the same rule as PaiementSepareAttente in GetTotauxJournal.
        If Source_Id <> 0 Then
            req &= " AND Source_Id = " & Source_Id
        Else
            req &= " AND Source_Id IS NOT Null "
        End If

        If Not BDD.ExecuteSelect(req, "TotauxPaiementSepareAttenteValidation", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        MntAttenteValidation = IIf(IsDBNull(ds.Tables("TotauxPaiementSepareAttenteValidation").Rows(0)("TotalPaiementSepareAttenteValidation")), 0, _
                                    ds.Tables("TotauxPaiementSepareAttenteValidation").Rows(0)("TotalPaiementSepareAttenteValidation"))

        Return True
    End Function
#End Region

#Region "Totaux journal"
    ''' <summary>
    ''' Runs one aggregate query over the journal and one over TSC_DiskTG, then copies the named
    ''' columns into the ByRef totals. It returns False after showing the error if either query
    ''' fails, and True otherwise.
    ''' </summary>
    Public Shared Function GetTotauxJournal(ByVal Creance_Id As Integer, ByRef mntPrelevements As Integer, _
                            ByRef mntEncaissements As Integer, ByRef mntReaffectations As Integer, _
                            ByRef mntTransferts As Integer, ByRef mntRemboursements As Integer, _
                            ByRef mntPaiementsSepares As Integer, ByRef mntPrelevementsAttenteValidation As Integer, _
                            ByRef mntRemboursementsAttenteValidation As Integer, ByRef mntPaiementsSeparesAttenteValidation As Integer) As Boolean
        Dim req As String = ""
        Dim rs As New DataSet
        Dim dtrCreance As DataRow

        req = "  SELECT "
        ' A CASE with no ELSE yields NULL for the other acts, so SUM ignores them, and the outer
        ' COALESCE turns an empty sum into 0.
        req &= " COALESCE(SUM(CASE J.Journal_Acte WHEN " & ActeGestion.Encaissement & " THEN J.Journal_Mnt_Credit END), 0) AS Encaissement,"
        req &= " COALESCE(SUM(CASE J.Journal_Acte WHEN " & ActeGestion.Prelevement & " THEN J.Journal_Mnt_Credit END), 0) AS Prelevement,"
        ' Reaffectations on an account other than 0 are counted net, line by line. A line with
        ' credit 300 and no debit adds 300, and a line with debit 100 adds -100.
        req &= " COALESCE(SUM(CASE J.Compte_Id <> 0 AND J.Journal_Acte = " & ActeGestion.Reaffectation & " WHEN True THEN COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) END) , 0) AS Reaffect,"
        ' For transfers, credit counts only when the line's Compte_Cpt_Affect exists and does not
        ' begin with '5', and debit is always subtracted. A credit of 200 with no
        ' Compte_Cpt_Affect, or with one beginning with '5', adds 0.
        req &= " COALESCE(SUM(CASE J.Compte_Id <> 0 AND J.Journal_Acte = " & ActeGestion.Transfert & " "
        req &= "                  WHEN True THEN CASE Compte_Cpt_Affect IS NOT Null AND Compte_Cpt_Affect not like '5%'"
        req &= " 			                              WHEN True THEN COALESCE(J.Journal_Mnt_Credit,0) "
        req &= " 			                              WHEN False THEN 0"
        req &= "                                 END"
        req &= " 		                            - COALESCE(J.Journal_Mnt_Debit,0) "
        req &= "              END) , 0) AS Transfert, "
        req &= " COALESCE(SUM(CASE J.Journal_Acte WHEN " & ActeGestion.Remboursement & " THEN J.Journal_Mnt_Debit END), 0) AS Remboursement,"
        req &= " COALESCE(SUM(CASE J.Journal_Acte WHEN " & ActeGestion.PaiementSepare & " THEN J.Journal_Mnt_Debit END), 0) AS PaiementSepare"
        req &= " FROM TSC_Journal AS J"
        req &= "   INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id"
        ' The LEFT JOIN keeps journal lines that have no matching TSC_Compte row; their
        ' Compte_Cpt_Affect is then null, which zeroes their transfer credit.
        req &= "   LEFT JOIN TSC_Compte ON TSC_Compte.Compte_Id = J.Compte_Id "
        req &= " WHERE JC.Creance_Id = " & Creance_Id

        If Not BDD.ExecuteSelect(req, "CreanceJournal", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        req = "  SELECT "
        ' The three pending sums can overlap. A non-direct-debit row with both TypeAvance_Id and
        ' Source_Id set is counted in both RemboursementAttente and PaiementSepareAttente.
        req &= "   COALESCE(SUM(CASE TG.DiskTG_Prelevement = True  AND TG.Compte_Id <> -1                                  WHEN True THEN TG.DiskTG_Mnt END), 0) AS PrelevementAttente,"
        req &= "   COALESCE(SUM(CASE TG.DiskTG_Prelevement = False AND TG.Compte_Id <> -1 AND TG.TypeAvance_Id IS NOT Null WHEN True THEN TG.DiskTG_Mnt END), 0) AS RemboursementAttente,"
        req &= "   COALESCE(SUM(CASE TG.DiskTG_Prelevement = False AND TG.Compte_Id <> -1 AND TG.Source_Id IS NOT Null     WHEN True THEN TG.DiskTG_Mnt END), 0) AS PaiementSepareAttente"
        req &= " FROM TSC_DiskTG AS TG"
        req &= " WHERE TG.Creance_Id = " & Creance_Id

        If Not BDD.ExecuteSelect(req, "CreanceAttenteTG", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '** Si la créance est trouvée **
        If rs.Tables("CreanceJournal").Rows.Count > 0 Then
            dtrCreance = rs.Tables("CreanceJournal").Rows(0)
            mntPrelevements = dtrCreance("Prelevement")
            mntEncaissements = dtrCreance("Encaissement")
            mntReaffectations = dtrCreance("Reaffect")
            mntTransferts = dtrCreance("Transfert")
            mntRemboursements = dtrCreance("Remboursement")
            mntPaiementsSepares = dtrCreance("PaiementSepare")

            ' Créance non trouvée
        Else
            ' Assigning Nothing to an Integer gives 0, so this branch yields the same totals as an
            ' empty journal.
            mntPrelevements = Nothing
            mntEncaissements = Nothing
            mntReaffectations = Nothing
            mntTransferts = Nothing
            mntRemboursements = Nothing
            mntPaiementsSepares = Nothing
        End If

        If rs.Tables("CreanceAttenteTG").Rows.Count > 0 Then
            dtrCreance = rs.Tables("CreanceAttenteTG").Rows(0)
            mntPrelevementsAttenteValidation = dtrCreance("PrelevementAttente")
            mntRemboursementsAttenteValidation = dtrCreance("RemboursementAttente")
            mntPaiementsSeparesAttenteValidation = dtrCreance("PaiementSepareAttente")
        Else
            mntPrelevementsAttenteValidation = Nothing
            mntRemboursementsAttenteValidation = Nothing
            mntPaiementsSeparesAttenteValidation = Nothing
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sums the kiosk encaissement and direct-debit rows of one host whose Compte_Id is -1. It
    ''' returns False after showing the error if a query fails.
    ''' </summary>
    Public Shared Function GetTotauxKiosk(ByVal Hote_Id As Integer, ByRef mntEncaissementsAttenteKiosk As Integer, _
                                    ByRef mntPrelevementsAttenteKiosk As Integer) As Boolean

        Dim req As String = ""
        Dim rs As New DataSet

        req = "  SELECT SUM(Encaiss_Mnt) AS TotalEncaiss"
        req &= " FROM KSK_Encaiss "
        req &= " WHERE Hote_Id = " & Hote_Id
        req &= "   AND Compte_Id = -1 "
        If Not BDD.ExecuteSelect(req, "KioskEncaiss", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        req = "  SELECT SUM(Prelev_Mnt) AS TotalPrelev"
        req &= " FROM KSK_Prelev "
        req &= " WHERE Hote_Id = " & Hote_Id
        req &= "   AND Compte_Id = -1 "
        If Not BDD.ExecuteSelect(req, "KioskPrelev", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' These sums have no COALESCE, so a host with no matching rows yields DBNull; the check
        ' turns that into 0.
        If rs.Tables("KioskEncaiss").Rows.Count > 0 AndAlso Not IsDBNull(rs.Tables("KioskEncaiss").Rows(0)("TotalEncaiss")) Then
            mntEncaissementsAttenteKiosk = rs.Tables("KioskEncaiss").Rows(0)("TotalEncaiss")
        Else
            mntEncaissementsAttenteKiosk = 0
        End If

        If rs.Tables("KioskPrelev").Rows.Count > 0 AndAlso Not IsDBNull(rs.Tables("KioskPrelev").Rows(0)("TotalPrelev")) Then
            mntPrelevementsAttenteKiosk = rs.Tables("KioskPrelev").Rows(0)("TotalPrelev")
        Else
            mntPrelevementsAttenteKiosk = 0
        End If

        Return True

    End Function
#End Region

#Region "Totaux reaffect & remboursement par type d'avance"
    ''' <summary>
    ''' Returns a DataSet whose table TotauxReaffectRemboursementParTypeAvance has one row per
    ''' TypeAvance_Id with a net TotalSorti. It returns Nothing after showing the error if the query
    ''' fails.
    ''' </summary>
    Public Shared Function GetTotauxReaffectRemboursementParTypeAvance(ByVal _Creance_Id As Integer) As DataSet
        Dim ds As New DataSet
        Dim req As String

        req = "  SELECT MesReafRmb.TypeAvance_Id, SUM(MesReafRmb.TotalSorti) AS TotalSorti "
        req &= " FROM "
        req &= " ( "
        ' First branch: reaffectation debit lines, negated, taken from every journal piece in
        ' which this creance receives a reaffectation credit. The debit lines are not filtered by
        ' creance, so debits of other creances in the same piece are included. They are grouped by
        ' the debit line's own TypeAvance_Id, which may be null.
        req &= "  SELECT JC.TypeAvance_Id, -SUM(J.Journal_Mnt_Debit) As TotalSorti "
        req &= "  FROM TSC_Journal AS J "
        req &= "    INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id "
        req &= "  WHERE J.Journal_Acte = " & ActeGestion.Reaffectation
        req &= "    AND J.Compte_Id <> " & 0
        req &= "    AND J.Journal_Mnt_Debit IS NOT NULL "
        req &= "    AND J.Journal_Piece IN ( "
        req &= "           SELECT DISTINCT J2.Journal_Piece "
        req &= "           FROM TSC_Journal AS J2 "
        req &= "             INNER JOIN TSC_JournalCreance AS JC2 ON JC2.Journal_Id = J2.Journal_Id "
        req &= "           WHERE J2.Journal_Acte = " & ActeGestion.Reaffectation
        req &= "             AND J2.Compte_Id <> " & 0
        req &= "             AND J2.Journal_Mnt_Credit IS NOT NULL "
        req &= "             AND JC2.Creance_Id = " & _Creance_Id
        req &= "           ) "
        req &= "  GROUP BY JC.TypeAvance_Id "
        req &= " UNION ALL "
        ' Second branch: this creance's own reaffectation debits with a known advance type,
        ' counted as positive.
        req &= "  SELECT JC.TypeAvance_Id, SUM(J.Journal_Mnt_Debit) As TotalSorti "
        req &= "  FROM TSC_Journal AS J "
        req &= "    INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id "
        req &= "  WHERE J.Journal_Acte = " & ActeGestion.Reaffectation
        req &= "    AND J.Compte_Id <> " & 0
        req &= "    AND J.Journal_Mnt_Debit IS NOT NULL "
        req &= "    AND JC.TypeAvance_Id IS NOT Null "
        req &= "    AND JC.Creance_Id = " & _Creance_Id
        req &= "  GROUP BY JC.TypeAvance_Id "
        req &= " UNION ALL "
        ' Third branch: this creance's repayment debits with a known advance type, also counted as
        ' positive.
        req &= "  SELECT JC.TypeAvance_Id, SUM(J.Journal_Mnt_Debit) As TotalSorti "
        req &= "  FROM TSC_Journal AS J "
        req &= "    INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id "
        req &= "  WHERE J.Journal_Acte = " & ActeGestion.Remboursement
        req &= "    AND J.Journal_Mnt_Debit IS NOT NULL "
        req &= "    AND JC.TypeAvance_Id IS NOT Null "
        req &= "    AND JC.Creance_Id = " & _Creance_Id
        req &= "  GROUP BY JC.TypeAvance_Id "
        req &= " ) AS MesReafRmb "
        ' The outer query adds the three branches per type. For one type, -400 from the first
        ' branch, 150 from the second and 100 from the third give TotalSorti = -150.
        req &= " GROUP BY MesReafRmb.TypeAvance_Id "

        If Not BDD.ExecuteSelect(req, "TotauxReaffectRemboursementParTypeAvance", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return ds
    End Function
#End Region

#Region "Blocage/Deblocage de créance"
    '*******************************'
    '***** Blocage de créance ******'
    '*******************************'

    Private Shared Function CreationBlocageCreance(ByVal Detail As String) As Integer
        ' Reserves an id with NextId, then inserts a lock row holding the current user, the
        ' current time, the computer name and the detail. It returns that id, or -1 after showing
        ' the error if either step fails.
        Dim strSQL As String
        Dim dsIdRequete As DataSet

        ' Obtention de l'id unique (auto incrément) dans la table ELRETRA_BlocageCreance
        strSQL = "SELECT NextId('ELRETRA_BlocageCreance') "
        dsIdRequete = New DataSet
        If Not BDD.ExecuteSelect(strSQL, "BlocageCreanceId", dsIdRequete, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        ' The id is fetched before the insert so that the same value can be returned and written
        ' into ELRETRA_Creance.BlocageCreance_Id.
        Dim BlocageCreance_Id As Integer = dsIdRequete.Tables(0).Rows(0).Item(0)

        ' Insertion de l'enregistrement de blocage
        strSQL = "INSERT INTO ELRETRA_BlocageCreance (BlocageCreance_Id, BlocageCreance_User, BlocageCreance_Date, BlocageCreance_PC, BlocageCreance_Detail)"
        strSQL &= "VALUES ("
        strSQL &= BlocageCreance_Id & ", "
        strSQL &= ToTxtBDD(User_Nom) & ", "
        strSQL &= ToDateBDD(Now) & ", "
        strSQL &= ToTxtBDD(My.Computer.Name) & ", "
        ' The detail keeps at most its first 49 characters: a 60-character text is cut to 49, and
        ' a 20-character one is stored whole.
        strSQL &= ToTxtBDD(Detail.Substring(0, Min(Detail.Length, 49))) & ") " '## Mise À Jour #7.2.26.4 Pour Tronquer le texte à 50 Cars Max ## on enlever -1
        If Not BDD.ExecuteInsert(strSQL, False) Then ' Insertion
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Return BlocageCreance_Id
    End Function

    ''' <summary>
    ''' filtreCreance is a raw WHERE fragment pasted into both the check query and the UPDATE, so it
    ''' must be valid in both contexts. Returns the new lock id, or -1 when the user cancels or any
    ''' step fails.
    ''' </summary>
    Private Shared Function BloquerCreance(ByVal filtreCreance As String, ByVal detail As String, Optional ByVal bConnect As Boolean = True) As Integer
        Dim BlocageId As Integer = -1
        Dim bBeginTrans As Boolean = False

' Target of the Retry choice; the DataSet is created again on each pass, so results from an
' earlier check do not remain.
Nouvelle_Requete:
        Dim dsDejaBloque As New DataSet
        Dim strSQL As String = ""

        ' Mise à jour des créances
        strSQL = "  SELECT (Hote_EleNom || ' ' || Hote_ElePre) AS Hote_Deja_Bloque, ELRETRA_BlocageCreance.* "
        strSQL &= " FROM TSF_Hote "
        strSQL &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
        strSQL &= "   INNER JOIN ELRETRA_BlocageCreance ON ELRETRA_Creance.BlocageCreance_Id = ELRETRA_BlocageCreance.BlocageCreance_Id "
        strSQL &= " WHERE " & filtreCreance
        strSQL &= " ORDER BY Hote_Deja_Bloque "

        If Not BDD.ExecuteSelect(strSQL, "CreanceDejaBloque", dsDejaBloque) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin_Methode
        End If

        ' Si une créance à modifier a déjà été bloquée par un autre utilisateur 
        If dsDejaBloque.Tables("CreanceDejaBloque").Rows.Count > 0 Then

            Dim msg As String = "Certaines créances à modifier sont actuellement en cours de modification par un autre utilisateur."
            msg &= vbCrLf & "Vous pouvez tenter de réessayer l'opération dans quelques instants."
            msg &= vbCrLf & vbCrLf & "Liste des créances concernées :"
            Dim dtrCreance As DataRow

            Dim iCreanceCpt As Integer = 0
            For Each dtrCreance In dsDejaBloque.Tables("CreanceDejaBloque").Rows
                msg &= vbCrLf
                msg &= dtrCreance("Hote_Deja_Bloque")
                msg &= " (" & dtrCreance("BlocageCreance_User")
                msg &= " sur le PC '" & dtrCreance("BlocageCreance_PC") & "'"
                msg &= " pour la raison '" & dtrCreance("BlocageCreance_Detail") & "')"
                iCreanceCpt += 1
                ' The counter is raised before the test, so 21 entries are listed before "..." is
                ' appended.
                If iCreanceCpt > 20 Then
                    msg &= vbCrLf & "..."
                    Exit For
                End If
            Next
            ' Retry repeats the check from the start. Cancel exits with -1, and nothing is rolled
            ' back because no transaction has begun yet.
            If msgBox.Show(msg, Application.ProductName, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Retry Then
                GoTo Nouvelle_Requete
            Else
                GoTo Fin_Methode
            End If
        End If

        ' When bConnect is False, this method neither opens, commits, closes nor rolls back, so
        ' the caller's connection and transaction govern the lock row and the update.
        If bConnect Then
            If Not BDD.Open Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin_Methode
            End If
            If Not BDD.BeginTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin_Methode
            End If
            ' Set only once the transaction exists, so Fin_Methode rolls back only a transaction
            ' this method started.
            bBeginTrans = True
        End If

        ' With bConnect True, the lock row and the UPDATE share one transaction, so a failed
        ' update rolls back the inserted lock row as well.
        BlocageId = CreationBlocageCreance(detail)
        If BlocageId <> -1 Then
            strSQL = "  UPDATE ELRETRA_Creance "
            strSQL &= " SET "
            strSQL &= "   BlocageCreance_Id = " & BlocageId
            strSQL &= " WHERE " & filtreCreance
            If Not BDD.ExecuteUpdate(strSQL) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                BlocageId = -1
            Else
                If bConnect Then
                    If Not BDD.CommitTransaction(False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        BlocageId = -1
                    Else
                        ' Cleared right after the commit so that Fin_Methode does not roll back
                        ' committed work. A later Close failure still makes the result -1.
                        bBeginTrans = False
                        If Not BDD.Close Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            BlocageId = -1
                        End If
                    End If
                End If
            End If
        End If

' Every failure after BeginTransaction arrives here with bBeginTrans True and is rolled back
' before the connection is closed. If the rollback fails, Close is not attempted.
Fin_Methode:
        If bBeginTrans Then
            If Not BDD.RollbackTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If
            If Not BDD.Close Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If
        End If

        Return BlocageId
    End Function
#End Region

#Region "Equilibrage Avance/Compte"
    ''' <summary>
    ''' Adds each advance's Solde into the caller's balance and resets each SoldeAprèsEquilibrage.
    ''' Any remaining positive balance is then handed out from the last advance to the first, each
    ''' capped at its SoldeMax. Both the ByRef balance and the Avance objects are changed. The
    ''' function has no declared type, so its Boolean result is returned as Object.
    ''' </summary>
    Private Shared Function CalculVraieAvance(ByRef SoldeVraiCompteCreance As Integer, ByRef lstAvance As ArrayList)
        Dim objAvance As Avance, bCompteCouvreAvances As Boolean = False, i As Integer
        ' Calcul du vrai solde du compte affectataire
        '-------------------------------------------
        ' Equilibrage du compte avec les avances
        '---------------------------------------
        For Each objAvance In lstAvance
            SoldeVraiCompteCreance += objAvance.Solde
            objAvance.SoldeAprèsEquilibrage = 0
        Next

        ' Si le solde du compte diminué des remboursements futurs couvre tout déjà ...
        If SoldeVraiCompteCreance <= 0 Then
            '... alors plus besoin de faire quoi que ce soit
            Return True
        End If


        ' Example: with a remaining balance of 500, the last advance (SoldeMax 400) gets 400 and
        ' the first (SoldeMax 300) gets the remaining 100, giving True. With a remaining 700, 100
        ' is still left after the loop and False is returned.
        For i = lstAvance.Count - 1 To 0 Step -1
            objAvance = CType(lstAvance.Item(i), Avance)
            objAvance.SoldeAprèsEquilibrage = Min(objAvance.SoldeMax, SoldeVraiCompteCreance)
            SoldeVraiCompteCreance -= objAvance.SoldeAprèsEquilibrage
            If SoldeVraiCompteCreance <= 0 Then
                Return True
            End If
        Next

        ' Erreur !!!!!!!!
        If SoldeVraiCompteCreance > 0 Then
            'Rappel : Le cas suivant devrait être traité en amont avant d'appeler Recalculer créance.
            msgBox.Show("Erreur de répartition des excédents." & vbCrLf & vbCrLf & _
                        "Si vous êtes en train de vous intéresser à une année archivée, cela est normal. Une créance d'une année archivée ne peut pas être recalculée.", _
                        "Erreur de recalcul d'une créance")
            Return False
        End If

        Return True
    End Function
#End Region

#Region "Corrections"
    ''' <summary>
    ''' For every subvention that has a SubventionVar_Id but no variable aid on this creance,
    ''' computes the amount and applies it when positive, then recalculates the creance. Failures
    ''' are thrown as exceptions instead of returned, so the caller has to catch them.
    ''' </summary>
    Private Shared Sub CorrigerAidesVariablesCreance(ByVal Creance_Id As Integer)
        Dim dsAidesVariables As New DataSet
        Dim dtrCreance As DataRow = GetCreanceDataRow(Creance_Id)
        Dim strSQL As String

        strSQL = "  SELECT Subvention_Id, SubventionVar_Id "
        strSQL &= " FROM ELRETRA_Subvention "
        strSQL &= " WHERE SubventionVar_Id IS NOT NULL "
        If Not BDD.ExecuteSelect(strSQL, "AidesVariablesELRETRA", dsAidesVariables, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        ' The host and period values are read once from the creance row and reused for every aid
        ' applied and for the final recalculation.
        Dim Hote_Id As Integer = CType(dtrCreance("Hote_Id"), Integer)
        Dim Periode_Id As Integer = CType(dtrCreance("Periode_Id"), Integer)
        Dim Hote_Elenom As String = CType(dtrCreance("Hote_Elenom"), String)
        Dim Hote_Elepre As String = CType(dtrCreance("Hote_Elepre"), String)

        For Each dtrAideVariable As DataRow In dsAidesVariables.Tables("AidesVariablesELRETRA").Rows
            Dim Subvention_Id As Integer = CType(dtrAideVariable("Subvention_Id"), Integer)
            Dim SubventionVar_Id As Integer = CType(dtrAideVariable("SubventionVar_Id"), Integer)

            ' Subventions for which HasSubventionVariable returns True are skipped, so aids
            ' already on the creance are left unchanged.
            If Not HasSubventionVariable(Creance_Id, SubventionVar_Id) Then
                Dim SubventionMotif_Id As Integer = GetIdSubventionMotif("") ' Déduction des flux sur l'aide
                Dim Mnt As Integer = CalculerMntSubventionVar(Creance_Id, Subvention_Id, Nothing)
                ' A negative amount is treated as a calculation error, an amount of 0 applies
                ' nothing, and only a positive amount is applied.
                If Mnt < 0 Then
                    Throw New Exception("Erreur lors du recalcul du montant de l'aide variable")
                ElseIf Mnt > 0 Then
                    If Not AppliquerSubventionMontant(Creance_Id, Hote_Id, Periode_Id, Subvention_Id, SubventionMotif_Id, Mnt, Hote_Elenom, Hote_Elepre) Then
                        Throw New Exception("Erreur lors du recalcul du montant de l'aide variable")
                    End If
                End If
            End If
        Next
        ' Runs once after the loop, even when no aid was applied.
        If Not RecalculerCreance(Hote_Id, Periode_Id) Then
            Throw New Exception("Erreur dans RecalculerCreance de CorrigerAidesVariablesCreance.")
        End If
    End Sub
#End Region

End Class
