Imports Xunit
Imports VELRELIA.DataClass

Public Class DataClassTests

    ' Configurations d'un établissement et activation d'une application, chargées comme
    ' GlobalInit les charge au démarrage (ici dans une transaction annulée ensuite).
    <Fact>
    Public Sub ConfigurationsEtablissementEtApplication()
        Dim BDD As New VELRELIA.Database.BddNpgsql("Server=127.0.0.1;Port=5432;User Id=postgres;Password=DB_PASSWORD;Database=LorbeVo;Encoding=UNICODE;Pooling=True;CommandTimeout=1200")
        BDD.FichierLog = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "LogPostgre.txt")
        Assert.True(BDD.Open(), BDD.ErrorMessage)
        Assert.True(BDD.BeginTransaction())
        Try
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_Etab (Etab_Id, Etab_Nom) VALUES (900, 'L''Essai')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_EtabConfig (EtabConfig_Id, Etab_Id, EtabConfig_J_Ouvres, EtabConfig_Codage) VALUES (900, 900, 62, 'B')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_ExploitSelf (ExploitSelf_Id, Etab_Id, ExploitSelf_Autorisations, ExploitSelf_NbRepasNeg_Elv) VALUES (900, 900, 17179869184, 2)"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_Appli (Appli_Id, Appli_Lib, Appli_Azip, Appli_Nb_Bornes_Used) VALUES (99, 'Essai', 'AEKIQ', 3), (98, 'Inactive', '', 1)"), BDD.ErrorMessage)

            Dim EtabConfig As New TSF_EtabConfig(BDD)
            EtabConfig.Charger(900)
            Assert.Equal(900L, EtabConfig.Etab_Id)
            Assert.Equal("L'Essai", EtabConfig.Etab_Nom)
            Assert.Equal(62, EtabConfig.EtabConfig_J_Ouvres)
            Assert.Equal("B", EtabConfig.EtabConfig_Codage)
            Assert.Equal("", EtabConfig.EtabEspaceNum_Login)

            Dim ExploitSelf As New TSF_ExploitSelf(BDD)
            ExploitSelf.Charger(900)
            Assert.Equal(17179869184L, ExploitSelf.ExploitSelf_Autorisations)
            Assert.Equal(2, ExploitSelf.ExploitSelf_NbRepasNeg_Elv)

            ' Sans configuration de réservation, l'établissement n'entre pas dans la liste.
            Dim ConfigReserv As New RSV_Config(BDD)
            ConfigReserv.Charger(900)
            Assert.Equal(0, ConfigReserv.Etab_Id)

            Dim Appli As New TSF_Appli(BDD)
            Appli.Charger(99)
            Assert.True(Appli.IsActivate)
            Assert.Equal(3, Appli.Appli_Nb_Bornes_Used)
            Dim Inactive As New TSF_Appli(BDD)
            Inactive.Charger(98)
            Assert.Equal(98, Inactive.Appli_Id)
            Assert.False(Inactive.IsActivate)
        Finally
            BDD.RollbackTransaction()
            BDD.Close()
        End Try
    End Sub

End Class
