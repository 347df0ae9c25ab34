Imports Xunit
Imports VELRELIA.Global

' Démarrage de 051 tel que le programme l'appelle (GlobalInit), sur la base locale, et droits
' d'un groupe lus comme 061 frmUser les écrit dans TSF_DroitGroupe.
Public Class GlobalTests

    Private Shared Function Demarrer() As String
        Dim Dossier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "VELRELIAGlobalTests")
        System.IO.Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(System.IO.Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Variables._ConfigDir = Dossier
        Return Dossier
    End Function

    <Fact>
    Public Sub DemarrageDuProgramme()
        Dim Dossier As String = Demarrer()
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.Equal(Dossier, Variables.AppDir)
        Assert.True(System.IO.Directory.Exists(Variables.EditionDir))

        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Assert.True(GlobalInit.VerifVersionBDD())

        Variables.User_Id = 1
        Variables.User_Nom = "admin"
        Assert.True(GlobalInit.InitGlobalData("TS", True))
        Assert.Equal("54", Variables.ListParametre("VersionBDD").Parametre_Valeur)
        Assert.True(Variables.ListAppli.ContainsKey(Appli.Self))
        Assert.True(Variables.ListEtabConfig.ContainsKey(1))

        ' Le groupe des administrateurs tient le droit 20 (établissements affichés) de la base.
        GlobalInit.InitGlobalDroit()
        Assert.Equal("1", Variables.ListDroits(Droit.EtabAutorise).Particularite)
        Assert.True(Autorisation.IsEtabAutorised(1))
    End Sub

    <Fact>
    Public Sub ConnexionRefuseeSurUneMauvaiseAdresse()
        Demarrer()
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.False(GlobalInit.InitConnexionBDD("300.1.2.3", "5432", False))
        Assert.False(GlobalInit.InitConnexionBDD("127.0.0.1", "5499", False))
        Dim Message As String = GlobalInit.AfficherMessageErreurClairConnexionBdd("LorbeVo", "127.0.0.1", "5499", False, True)
        Assert.Contains("IP:127.0.0.1 Port:5499", Message)
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
    End Sub

    ' Droits écrits sous les noms de 061 frmUser, lus sous ceux de 051 et des menus de 072.
    <Fact>
    Public Sub DroitsDuGroupeDeLUtilisateur()
        Demarrer()
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Dim BDD = Variables.BDD
        Try
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_User (User_Id, User_Nom, User_Pwd) VALUES (900, 'essai', 'essai')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_GroupeUser (GroupeUser_Id, GroupeUser_Lib) VALUES (900, 'Essai')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_UsersInGroupe (GroupeUser_Id, User_Id) VALUES (900, 900)"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) VALUES " &
                "(NextId('TSF_DroitGroupe'), 900, " & CInt(Droit.SelfVisualation) & ", 1, ''), " &
                "(NextId('TSF_DroitGroupe'), 900, " & CInt(Droit.ComptabiliteReaffectation) & ", 2, '')"), BDD.ErrorMessage)

            Variables.User_Id = 900
            GlobalInit.InitGlobalDroit()
            Assert.Equal(TypeAcces.LectureSeule, Autorisation.TypeAcces(Droit.Self))
            Assert.Equal(TypeAcces.Lecture_seule, Autorisation.TypeAcces(Droit.mnuModuleSelf))
            Assert.Equal(TypeAcces.AccesTotal, Autorisation.TypeAcces(Droit.Reaffectation))
            Assert.Equal(TypeAcces.Aucun, Autorisation.TypeAcces(Droit.CafeteriaVisualisation))
        Finally
            Variables.User_Id = 1
            BDD.ExecuteDelete("DELETE FROM TSF_DroitGroupe WHERE GroupeUser_Id = 900")
            BDD.ExecuteDelete("DELETE FROM TSF_UsersInGroupe WHERE GroupeUser_Id = 900")
            BDD.ExecuteDelete("DELETE FROM TSF_GroupeUser WHERE GroupeUser_Id = 900")
            BDD.ExecuteDelete("DELETE FROM TSF_User WHERE User_Id = 900")
        End Try
    End Sub

End Class
