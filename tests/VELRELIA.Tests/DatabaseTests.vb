Imports System.IO
Imports Xunit

Public Class DatabaseTests

    ' Chaîne de connexion telle que GlobalInit.InitConnexionBDD la construit.
    Private Shared Function ChaineConnexion(ByVal Password As String) As String
        Return "Server=127.0.0.1;Port=5432;User Id=postgres;Password=" & Password & ";Database=LorbeVo;Encoding=UNICODE;Pooling=True;CommandTimeout=1200"
    End Function

    ' Une transaction ouverte sur la session : ce qui est inséré et modifié se lit dans la
    ' transaction, puis disparaît au rollback.
    <Fact>
    Public Sub TransactionAnnuleeParRollback()
        Dim BDD As New VELRELIA.Database.BddNpgsql(ChaineConnexion("DB_PASSWORD"))
        BDD.FichierLog = Path.Combine(Path.GetTempPath(), "LogPostgre.txt")
        Assert.True(BDD.Open(), BDD.ErrorMessage)
        Try
            Assert.True(BDD.ExecuteCommand("CREATE TEMP TABLE essai_hote (Hote_Id integer, Hote_EleNom varchar(50))"), BDD.ErrorMessage)
            Dim ds As DataSet = Nothing

            Assert.True(BDD.BeginTransaction())
            Assert.True(BDD.ExecuteInsert("INSERT INTO essai_hote VALUES (1, 'Dupont')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteUpdate("UPDATE essai_hote SET Hote_EleNom = 'Müller' WHERE Hote_Id = 1"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteSelect("SELECT Hote_EleNom FROM essai_hote", "Hote", ds), BDD.ErrorMessage)
            Assert.Equal("Müller", ds.Tables("Hote").Rows(0)(0).ToString())
            Assert.True(BDD.RollbackTransaction())

            ds = Nothing
            Assert.True(BDD.ExecuteSelect("SELECT Hote_EleNom FROM essai_hote", "Hote", ds), BDD.ErrorMessage)
            Assert.Equal(0, ds.Tables("Hote").Rows.Count)
        Finally
            BDD.Close()
        End Try
    End Sub

    ' Mauvais mot de passe : l'ouverture échoue sans exception, le message dit pourquoi et
    ' l'erreur est écrite dans le journal de la base.
    <Fact>
    Public Sub MauvaisMotDePasse()
        Dim BDD As New VELRELIA.Database.BddNpgsql(ChaineConnexion("mauvais"))
        BDD.FichierLog = Path.Combine(Path.GetTempPath(), "LogPostgre_" & Guid.NewGuid().ToString("N") & ".txt")
        Assert.False(BDD.Open())
        Assert.Contains("28P01", BDD.ErrorMessage)
        Assert.False(BDD.ConnectionError)
        Assert.Contains("28P01", File.ReadAllText(BDD.FichierLog))
        File.Delete(BDD.FichierLog)
    End Sub

    ' Serveur injoignable : ConnectionError le signale (le Self passe alors en mode pointage).
    <Fact>
    Public Sub ServeurInjoignable()
        Dim BDD As New VELRELIA.Database.BddNpgsql(ChaineConnexion("DB_PASSWORD").Replace("Port=5432", "Port=1"))
        BDD.FichierLog = Path.Combine(Path.GetTempPath(), "LogPostgre.txt")
        Assert.False(BDD.Open())
        Assert.True(BDD.ConnectionError, BDD.ErrorMessage)
    End Sub

End Class
