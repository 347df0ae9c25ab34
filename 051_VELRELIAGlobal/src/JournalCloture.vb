''' <summary>
''' Clôture mensuelle d'un établissement (ordres de recettes, frmOR) : chaque mois reçoit sa BFM
''' (TSC_Bfm) et son ordre (TSC_Or), les pièces du mois y sont rattachées et les soldes des
''' comptes des hôtes sont arrêtés en fin de mois (TSC_HoteCompte), comme dans frmCloture.
''' </summary>
Partial Public Class Journal

    ''' <summary>
    ''' Paramètres d'une clôture : les mois (du plus ancien au plus récent), l'établissement, la
    ''' fenêtre qui la lance (FormTS : annulation et arrêt du traitement), le numéro du premier
    ''' ordre ; Error reçoit le motif d'un refus ou d'un échec.
    ''' </summary>
    Public Class DetailCloture
        Public ListeMois As List(Of Date)
        Public Etab_Id As Integer
        Public Fenetre As Object
        Public [Error] As String
        Public NumOr As Integer

        Public Sub New(ByVal ListeMois As List(Of Date), ByVal Etab_Id As Integer, ByVal Fenetre As Object, ByVal [Error] As String)
            Me.ListeMois = ListeMois
            Me.Etab_Id = Etab_Id
            Me.Fenetre = Fenetre
            Me.Error = [Error]
        End Sub
    End Class

    ''' <summary>
    ''' Requête des pièces pas encore clôturées de la période : une ligne d'un compte de classe 4,
    ''' 5 ou 7 associée dans la même pièce à une ligne d'une autre de ces classes, pour un hôte ou
    ''' une carte jetable de l'établissement.
    ''' </summary>
    Public Shared Function GetRequetePieceToCloture(ByVal DateDebut As Date, ByVal DateFin As Date, ByVal Etab_Id As Integer) As String
        Dim sSql As String = "SELECT DISTINCT J1.Journal_Piece "
        sSql &= " FROM (TSC_Journal AS J1 "
        sSql &= "   INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id "
        sSql &= "   LEFT JOIN TSF_Hote AS H1 ON J1.Hote_Id = H1.Hote_Id "
        sSql &= "   LEFT JOIN TSF_Jet AS Jet1 ON J1.Jet_Id = Jet1.Jet_Id "
        sSql &= "   LEFT JOIN TSF_JetDistrib AS JD1 ON Jet1.JetDistrib_Id = JD1.JetDistrib_Id) "
        sSql &= "   INNER JOIN (TSC_Journal AS J2 INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id) "
        sSql &= "   ON J1.Journal_Piece = J2.Journal_Piece "
        sSql &= " WHERE ((C1.Compte_Cpt_Affect LIKE '4%' AND (C2.Compte_Cpt_Affect LIKE '5%' OR C2.Compte_Cpt_Affect LIKE '7%')) "
        sSql &= "     OR (C1.Compte_Cpt_Affect LIKE '5%' AND (C2.Compte_Cpt_Affect LIKE '4%' OR C2.Compte_Cpt_Affect LIKE '7%')) "
        sSql &= "     OR (C1.Compte_Cpt_Affect LIKE '7%' AND C2.Compte_Cpt_Affect LIKE '4%')) "
        sSql &= "   AND (H1.Etab_Id = " & Etab_Id & " OR JD1.Etab_Id = " & Etab_Id & ") "
        sSql &= "   AND J1.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(DateDebut.Date.ToString) & " "
        sSql &= "   AND J1.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(DateFin.Date.AddDays(1).ToString) & " "
        sSql &= "   AND J1.Bfm_Id IS Null "
        Return sSql
    End Function

    ''' <summary>
    ''' Refuse la clôture quand un fichier TG (prélèvement, remboursement, paiement séparé) daté
    ''' au plus tard de la fin d'un des mois attend encore sa validation.
    ''' </summary>
    Public Shared Function IsCloturePossible(ByVal Cloture As DetailCloture) As Boolean
        For Each Mois As Date In Cloture.ListeMois
            Dim ds As New DataSet
            Dim sSql As String = "SELECT TSC_DiskTG.Creance_Id, TSC_DiskTG.DiskTG_Prelevement, TSC_DiskTG.TypeAvance_Id "
            sSql &= " FROM TSC_DiskTG "
            sSql &= "   INNER JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
            sSql &= "   LEFT JOIN ELRETRA_Creance ON TSC_DiskTG.Creance_Id = ELRETRA_Creance.Creance_Id "
            sSql &= " WHERE TSC_DiskTG.DiskTG_Date < @p0 "
            sSql &= "   AND ((TSC_DiskTG.Creance_Id IS NULL AND TSF_Hote.Etab_Id = @p1) "
            sSql &= "     OR (TSC_DiskTG.Creance_Id IS NOT NULL AND ELRETRA_Creance.Etab_Id = @p1)) "
            If Not Variables.BDD.ExecuteSelectParam(sSql, "DiskTG", ds, New Date(Mois.Year, Mois.Month, 1).AddMonths(1), Cloture.Etab_Id) Then
                Cloture.Error = Variables.BDD.ErrorMessage
                Return False
            End If
            If ds.Tables("DiskTG").Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables("DiskTG").Rows(0)
                Dim Prelevement As Boolean = Not IsDBNull(dr("DiskTG_Prelevement")) AndAlso CBool(dr("DiskTG_Prelevement"))
                If IsDBNull(dr("Creance_Id")) Then
                    Cloture.Error = IIf(Prelevement, "Un prélèvement", "Un remboursement") & " par fichier TG est en attente de validation dans LorbeVo."
                ElseIf Prelevement Then
                    Cloture.Error = "Un prélèvement par fichier TG est en attente de validation dans les Droits Constatés."
                ElseIf IsDBNull(dr("TypeAvance_Id")) Then
                    Cloture.Error = "Un paiement séparé par fichier TG est en attente de validation dans les Droits Constatés."
                Else
                    Cloture.Error = "Un remboursement par fichier TG est en attente de validation dans les Droits Constatés."
                End If
                Cloture.Error &= vbCrLf & "Clôture impossible."
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Traitement de la clôture (thread de StartTraitement, paramètre DetailCloture), en une
    ''' transaction : une annulation ou une erreur défait tous les mois ; Error reçoit l'erreur.
    ''' </summary>
    Public Shared Sub Cloture(ByVal Parametre As Object)
        Dim p As DetailCloture = CType(Parametre, DetailCloture)
        Dim BDD As VELRELIA.Database.BddNpgsql = Variables.BDD
        Dim bTransaction As Boolean = False
        Try
            If Not BDD.Open() OrElse Not BDD.BeginTransaction(False) Then Throw New Exception(BDD.ErrorMessage)
            bTransaction = True
            For i As Integer = 0 To p.ListeMois.Count - 1
                Dim Debut As New Date(p.ListeMois(i).Year, p.ListeMois(i).Month, 1)
                Dim Fin As Date = Debut.AddMonths(1).AddSeconds(-1)
                Dim Bfm_Id As Integer = NextId(BDD, "TSC_BFM")
                Dim Or_Id As Integer = NextId(BDD, "TSC_OR")

                If Not BDD.ExecuteCommandParam("INSERT INTO TSC_Bfm (Bfm_Id, Etab_Id, Bfm_Num, Bfm_Titre, Bfm_Date, Bfm_User) " & _
                        "VALUES (@p0, @p1, (SELECT EtabCompta_Num_Bfm FROM TSC_EtabCompta WHERE Etab_Id = @p1), '', @p2, @p3)", _
                        Bfm_Id, p.Etab_Id, Fin, Variables.User_Nom) _
                   OrElse Not BDD.ExecuteCommandParam("UPDATE TSC_EtabCompta SET EtabCompta_Num_Bfm = EtabCompta_Num_Bfm + 1 WHERE Etab_Id = @p0", p.Etab_Id) _
                   OrElse Not BDD.ExecuteCommandParam("INSERT INTO TSC_Or (Or_Id, Etab_Id, Or_Num, Or_Date, Or_User, Bfm_Id) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", _
                        Or_Id, p.Etab_Id, p.NumOr + i, Fin.Date, Variables.User_Nom, Bfm_Id) _
                   OrElse Not BDD.ExecuteCommandParam("UPDATE TSC_Journal SET Bfm_Id = @p0, Or_Id = @p1 WHERE Journal_Piece IN (" & _
                        GetRequetePieceToCloture(Debut, Fin, p.Etab_Id) & ")", Bfm_Id, Or_Id) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If
                If p.Fenetre IsNot Nothing AndAlso p.Fenetre.TraitementAnnule Then Exit Try

                ' Soldes de fin de mois de chaque compte, hôte et période du mois
                Dim ds As New DataSet
                Dim sSql As String = "SELECT DISTINCT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, ELRETRA_Creance.Periode_Id "
                sSql &= " FROM TSC_Journal "
                sSql &= "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                sSql &= "   LEFT JOIN (TSC_JournalCreance INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id) ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
                sSql &= " WHERE TSC_Journal.Compte_Id IS NOT Null "
                sSql &= "   AND TSC_Journal.Journal_Date_Heure_Action >= @p0 AND TSC_Journal.Journal_Date_Heure_Action <= @p1 "
                sSql &= "   AND ((TSC_JournalCreance.JournalCreance_Id IS Null AND TSF_Hote.Etab_Id = @p2) "
                sSql &= "     OR (TSC_JournalCreance.JournalCreance_Id IS NOT Null AND ELRETRA_Creance.Etab_Id = @p2)) "
                If Not BDD.ExecuteSelectParam(sSql, "Liste", ds, Debut, Fin, p.Etab_Id) Then Throw New Exception(BDD.ErrorMessage)
                For Each row As DataRow In ds.Tables("Liste").Rows
                    Dim Solde As Integer = GetSoldeCompte(CInt(row("Compte_Id")), CInt(row("Hote_Id")), Fin.AddSeconds(1), IIf(IsDBNull(row("Periode_Id")), Nothing, row("Periode_Id")))
                    If Not BDD.ExecuteCommandParam("INSERT INTO TSC_HoteCompte (Compte_Id, Hote_Id, HoteCompte_Solde, HoteCompte_Date, Periode_Id) VALUES (@p0, @p1, @p2, @p3, @p4)", _
                            row("Compte_Id"), row("Hote_Id"), Solde, Fin.Date, row("Periode_Id")) Then Throw New Exception(BDD.ErrorMessage)
                Next
                If p.Fenetre IsNot Nothing AndAlso p.Fenetre.TraitementAnnule Then Exit Try

                Evenement.SetEvenSoft(Acte.Cloture, "Clôture de " & Fin.ToString("MMMM yyyy"))
            Next
            If Not BDD.CommitTransaction(False) Then Throw New Exception(BDD.ErrorMessage)
            bTransaction = False
        Catch ex As Exception
            p.Error = ex.Message
        Finally
            If bTransaction AndAlso BDD.IsOpen Then BDD.RollbackTransaction(False)
            BDD.Close()
            If p.Fenetre IsNot Nothing Then p.Fenetre.StopTraitement()
        End Try
    End Sub

    Private Shared Function NextId(ByVal BDD As VELRELIA.Database.BddNpgsql, ByVal Table As String) As Integer
        Dim ds As New DataSet
        If Not BDD.ExecuteSelectParam("SELECT NextId(@p0)", "Id", ds, Table) Then Throw New Exception(BDD.ErrorMessage)
        Return CInt(ds.Tables("Id").Rows(0)(0))
    End Function

End Class
