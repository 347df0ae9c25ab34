' Les étapes de l'annulation d'une constatation (SuppressionConstatation) que le code ne tient pas :
' chacune défait ce que ConstaterCreances a écrit pour les créances de l'établissement et de la période.
Partial Module modFonctions

    Private Const CREANCES_ETAB_PERIODE As String = " (SELECT ELRETRA_Creance.Creance_Id FROM ELRETRA_Creance WHERE ELRETRA_Creance.Etab_Id = @p0 AND ELRETRA_Creance.Periode_Id = @p1) "

    Private Function SupressionConstatationCommande(ByVal sql As String, ByVal Etab_Id As Integer, ByVal Periode_Id As Integer, ByVal Constat_Num As Integer) As Boolean
        If Not BDD.ExecuteCommandParam(sql, Etab_Id, Periode_Id, Constat_Num) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    Private Function SupressionConstatationRappel(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer, ByVal Constat_Num As Integer) As Boolean
        Return SupressionConstatationCommande("UPDATE ELRETRA_Rappel SET Rappel_Constat = Null WHERE Rappel_Constat = @p2 AND Creance_Id IN" & CREANCES_ETAB_PERIODE, Etab_Id, Periode_Id, Constat_Num)
    End Function

    Private Function SupressionConstatationForfait(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer, ByVal Constat_Num As Integer) As Boolean
        Return SupressionConstatationCommande("UPDATE ELRETRA_Forfait SET Forfait_Constat = Null WHERE Forfait_Constat = @p2 AND Etab_Id = @p0 AND Periode_Id = @p1", Etab_Id, Periode_Id, Constat_Num)
    End Function

    Private Function SupressionConstatationJournalCreance(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer, ByVal Constat_Num As Integer) As Boolean
        Return SupressionConstatationCommande("UPDATE TSC_JournalCreance SET JournalCreance_Constat = Null WHERE JournalCreance_Constat = @p2 AND Creance_Id IN" & CREANCES_ETAB_PERIODE, Etab_Id, Periode_Id, Constat_Num)
    End Function

    ''' <summary>
    ''' Les créances de la constatation perdent leur lien avec elle et reprennent le numéro de leur
    ''' dernière constatation restante (Null s'il n'y en a plus).
    ''' </summary>
    Private Function SupressionConstatationActualiserCreanceConstat(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer, ByVal Constat_Num As Integer) As Boolean
        Const CONSTAT As String = "(SELECT Constat_Id FROM ELRETRA_Constat WHERE Etab_Id = @p0 AND Periode_Id = @p1 AND Constat_Num = @p2)"
        If Not SupressionConstatationCommande("DELETE FROM ELRETRA_ConstatCreance WHERE Constat_Id IN " & CONSTAT, Etab_Id, Periode_Id, Constat_Num) Then Return False
        Dim sql As String = "UPDATE ELRETRA_Creance SET Creance_Constat = (SELECT MAX(K.Constat_Num) FROM ELRETRA_ConstatCreance AS CC"
        sql &= " INNER JOIN ELRETRA_Constat AS K ON K.Constat_Id = CC.Constat_Id WHERE CC.Creance_Id = ELRETRA_Creance.Creance_Id)"
        sql &= " WHERE Creance_Constat = @p2 AND Etab_Id = @p0 AND Periode_Id = @p1"
        Return SupressionConstatationCommande(sql, Etab_Id, Periode_Id, Constat_Num)
    End Function

    ''' <summary>
    ''' Sauvegarde de la base avant un traitement de masse (BIN\SauveTS.exe, dans Temp).
    ''' </summary>
    Public Sub SaveBDD()
        VELRELIA.Global.DataBase.SaveBDDDansTemp()
    End Sub

End Module
