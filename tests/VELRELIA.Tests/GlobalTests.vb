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

    ' Menus de 072 frmMain.4 (InitMenu) selon les droits du groupe de l'utilisateur : accordé, refusé
    ' sans accès, absent, ou sous-droit sans le droit du module.
    <Fact>
    Public Sub AccesAuxMenusSelonLesDroitsDuGroupe()
        Demarrer()
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Dim BDD = Variables.BDD
        Assert.True(BDD.Open() AndAlso BDD.BeginTransaction(False), BDD.ErrorMessage)
        Try
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_User (User_Id, User_Nom, User_Pwd) VALUES (900, 'essai', 'essai')", False), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_GroupeUser (GroupeUser_Id, GroupeUser_Lib) VALUES (900, 'Essai')", False), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_UsersInGroupe (GroupeUser_Id, User_Id) VALUES (900, 900)", False), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) VALUES " &
                "(NextId('TSF_DroitGroupe'), 900, " & CInt(Droit.Eleve) & ", 2, ''), " &
                "(NextId('TSF_DroitGroupe'), 900, " & CInt(Droit.Commensaux) & ", 0, ''), " &
                "(NextId('TSF_DroitGroupe'), 900, " & CInt(Droit.Self_Historique) & ", 1, '')", False), BDD.ErrorMessage)

            Variables.User_Id = 900
            GlobalInit.InitGlobalDroit()
            Dim Menu As New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierEleve")
            Assert.True(Autorisation.AccesMenu(Droit.Eleve, Menu, False))
            Assert.Equal(System.Drawing.Color.Empty, Menu.SharedProps.AppearancesSmall.Appearance.ForeColor)
            Assert.False(Autorisation.AccesMenu(Droit.Commensaux, Menu, False))
            Assert.Equal(System.Drawing.Color.Gray, Menu.SharedProps.AppearancesSmall.Appearance.ForeColor)
            Assert.True(Menu.SharedProps.Enabled)
            Assert.False(Autorisation.AccesMenu(Droit.Division, Menu, False))
            Assert.False(Autorisation.AccesMenu(Droit.Self_Historique, Menu, False))
        Finally
            Variables.User_Id = 1
            BDD.RollbackTransaction(False)
            BDD.Close()
        End Try
    End Sub

    ' Encaissement (062, dans la transaction de l'appelant comme frmFactureCharlemagne) puis passage au
    ' self (070 PassageSelf) sur les comptes self de l'hôte ; le solde est relu comme les programmes le
    ' lisent (TSC_HoteCompteSolde, tenu par maj_solde) et le repas compté comme 070 le compte.
    <Fact>
    Public Sub EncaissementPassageSelfEtSolde()
        Demarrer()
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Variables.User_Id = 1
        Variables.User_Nom = "admin"
        Assert.True(GlobalInit.InitGlobalData("TS", True))
        Dim BDD = Variables.BDD
        Assert.True(BDD.Open() AndAlso BDD.BeginTransaction(False), BDD.ErrorMessage)
        Try
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (900, '4111', 'Self élèves'), (901, '7061', 'Repas élèves'), (902, '5311', 'Caisse')", False), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (900, 1, 900, " & CInt(CompteAffecte.SelfEleves) & "), (901, 1, 901, " & CInt(CompteAffecte.SelfEleves) & ")", False), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Mode) VALUES (900, 1, " & CInt(TypeHote.Eleve) & ", 'ESSAI', 'Hôte', " & CInt(Mode.Argent) & ")", False), BDD.ErrorMessage)
            Dim Compte4, Compte7 As Integer
            Resto.GetCompteSelf(TypeHote.Eleve, 1, Compte4, Compte7)
            Assert.Equal(900, Compte4)
            Assert.Equal(901, Compte7)

            Dim Credit As New Journal.DetailCredit With {.Hote_Id = 900, .Compte_Credit_Id = Compte4, .Mnt_Credit = 1000, .Solde_Avant = Journal.GetSoldeCompte(Compte4, 900)}
            Dim Encaiss As New Journal.DetailEncaiss With {.Date_Heure = Now, .Detail_Vente = "Essai"}
            Assert.True(Journal.InsertEncaiss(New ArrayList From {Credit}, Encaiss, 902, 1000, Journal.TypeEncaiss.Encaissement, 900, -1, -1, -1, False), BDD.ErrorMessage)
            Assert.Equal(1000, Journal.GetSoldeCompte(Compte4, 900))

            Dim Repas As Integer = Resto.GetTotalRepas(Now, Acte.AccesSelf, Usage.Dejeuner)
            Dim Anomalie As Long = 0, Forfait As Integer = 0
            Assert.True(Resto.SavePassageSelf(900, Acte.Passage, Usage.Dejeuner, 350, Now, Mode.Argent, 0, 1, Compte4, Compte7, Journal.GetSoldeCompte(Compte4, 900), "1", "Tarif 1", Anomalie, "", False, CStr(Utils.GetNumSerie()), True, Forfait), BDD.ErrorMessage)
            Assert.Equal(650, Journal.GetSoldeCompte(Compte4, 900))
            Assert.Equal(Repas + 1, Resto.GetTotalRepas(Now, Acte.AccesSelf, Usage.Dejeuner))
        Finally
            BDD.RollbackTransaction(False)
            BDD.Close()
        End Try
    End Sub

End Class
