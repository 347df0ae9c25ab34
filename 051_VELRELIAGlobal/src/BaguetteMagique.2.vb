Partial Public Class BaguetteMagique

    ''' <summary>
    ''' Désigne à nouveau le PC serveur de ZZZ_Pc (054 MaintenanceBase, avant Corriger__ZZZ_ServeurId, dans la
    ''' même transaction) par la règle de la mise à jour qui a créé Pc_Serveur : le PC dont l'adresse est celle
    ''' du serveur de données connecté (celle de ce PC pour 127.0.0.1). Si aucun PC n'a cette adresse, ZZZ_Pc
    ''' reste tel quel.
    ''' </summary>
    Public Shared Function Corriger__ZZZ_PC() As Boolean
        Dim sIpServeurBDD As String = IpBDD
        If sIpServeurBDD = "127.0.0.1" Then sIpServeurBDD = Environnement.Environnement.GetIpAdresse
        Dim DS As New DataSet
        If Not BDD.ExecuteSelectParam("SELECT Pc_Nom FROM ZZZ_Pc WHERE Pc_IpAddress = @p0", "PC", DS, sIpServeurBDD) Then Return False
        If DS.Tables("PC").Rows.Count = 0 Then Return True
        Return BDD.ExecuteCommandParam("UPDATE ZZZ_Pc SET Pc_Serveur = (Pc_IpAddress = @p0)", sIpServeurBDD)
    End Function

End Class
