Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.Passe

Public Class PasseTests

    Private Shared Sub ConnecterBDD()
        Variables.BDD.FichierLog = Path.Combine(Path.GetTempPath(), "LogPostgre.txt")
        Assert.True(GlobalInit.InitConnexionBDD("127.0.0.1", "5432", False), Variables.BDD.ErrorMessage)
    End Sub

    Private Shared Function NouvelleConfig() As VELRELIA.Config.XMLConfig
        Return New VELRELIA.Config.XMLConfig(Path.Combine(Path.GetTempPath(), "Passe" & Guid.NewGuid.ToString("N") & ".CFG"))
    End Function

    ' Comme une personne devant la fenêtre d'identification : à chaque tour du timer, une étape
    ' (remplir les cases, cliquer un bouton, lire la fenêtre) tant que la fenêtre est ouverte.
    Private Shared Function Saisir(ByVal ParamArray Etapes As Action(Of Form)()) As Timer
        Dim i As Integer = 0
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Name <> "frmLogin" OrElse Not f.Visible Then Continue For
                                   If i < Etapes.Length Then Etapes(i)(f) : i += 1
                                   Exit For
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Ctrl(Of T As Control)(ByVal f As Form, ByVal Nom As String) As T
        Return CType(f.Controls.Find(Nom, True)(0), T)
    End Function

    Private Shared Function Remplir(ByVal User As String, ByVal Pwd As String) As Action(Of Form)
        Return Sub(f)
                   Ctrl(Of TextBox)(f, "txtUser").Text = User
                   Ctrl(Of TextBox)(f, "txtPwd").Text = Pwd
               End Sub
    End Function

    Private Shared Function Cliquer(ByVal Bouton As String) As Action(Of Form)
        Return Sub(f) Ctrl(Of Button)(f, Bouton).PerformClick()
    End Function

    ' L'utilisateur 1 'admin' (mot de passe 'admin', db/03_seed.sql) se connecte : GetUser rend
    ' son User_Id et donne son nom à Variables.User_Nom, comme 072 l'attend au démarrage.
    <Fact>
    Public Sub GetUserIdentifieLUtilisateurDeLaBase()
        ConnecterBDD()
        Variables.User_Nom = ""
        Dim Id As Integer
        Using t As Timer = Saisir(Remplir("ADMIN ", "admin"), Cliquer("cmdOk"))
            Id = Passe.GetUser(NouvelleConfig())
        End Using
        Assert.Equal(1, Id)
        Assert.Equal("admin", Variables.User_Nom)
    End Sub

    ' Un mauvais mot de passe est refusé : la fenêtre reste ouverte avec le message, et
    ' l'abandon rend 0 (le programme se ferme).
    <Fact>
    Public Sub GetUserRefuseUnMauvaisMotDePasse()
        ConnecterBDD()
        Dim Message As String = Nothing
        Dim Id As Integer = -1
        Using t As Timer = Saisir(Remplir("admin", "Admin"), Cliquer("cmdOk"),
                                  Sub(f) Message = Ctrl(Of Label)(f, "lblMessage").Text,
                                  Cliquer("cmdAnnuler"))
            Id = Passe.GetUser(NouvelleConfig())
        End Using
        Assert.Equal(0, Id)
        Assert.Equal("Utilisateur ou mot de passe incorrect", Message)
    End Sub

    ' Le mot de passe conservé sur le poste remplit la fenêtre suivante ; l'option bNotSaveMdp
    ' (072 frmOptions) retire la case et l'oublie.
    <Fact>
    Public Sub MotDePasseConserveSaufSiLePosteLInterdit()
        ConnecterBDD()
        Dim Config As VELRELIA.Config.XMLConfig = NouvelleConfig()
        Using t As Timer = Saisir(Remplir("admin", "admin"), Sub(f) Ctrl(Of CheckBox)(f, "chkConserverMdp").Checked = True, Cliquer("cmdOk"))
            Assert.Equal(1, Passe.GetUser(Config))
        End Using
        Using t As Timer = Saisir(Cliquer("cmdOk"))
            Assert.Equal(1, Passe.GetUser(Config))
        End Using

        Config.SetValue("bNotSaveMdp", True)
        Dim Visible As Boolean = True
        Dim Pwd As String = Nothing
        Using t As Timer = Saisir(Sub(f)
                                      Visible = Ctrl(Of CheckBox)(f, "chkConserverMdp").Visible
                                      Pwd = Ctrl(Of TextBox)(f, "txtPwd").Text
                                  End Sub, Remplir("admin", "admin"), Cliquer("cmdOk"))
            Assert.Equal(1, Passe.GetUser(Config))
        End Using
        Assert.False(Visible)
        Assert.Equal("", Pwd)
        Assert.Equal("", Config.Value("sLoginMdp"))
    End Sub

    ' Session verrouillée : seul l'utilisateur connecté la reprend, avec son mot de passe.
    <Fact>
    Public Sub LockTSNeRendLaSessionQuALUtilisateurConnecte()
        ConnecterBDD()
        Variables.User_Id = 1
        Dim Nom As String = Nothing
        Dim r As DialogResult
        Using t As Timer = Saisir(Sub(f) Nom = Ctrl(Of TextBox)(f, "txtUser").Text,
                                  Sub(f) Ctrl(Of TextBox)(f, "txtPwd").Text = "admin", Cliquer("cmdOk"))
            r = Passe.LockTS(NouvelleConfig())
        End Using
        Assert.Equal(DialogResult.OK, r)
        Assert.Equal("admin", Nom)

        ' Un autre utilisateur connecté (2) ne reprend pas la session avec le compte admin.
        Variables.User_Id = 2
        Dim Message As String = Nothing
        Using t As Timer = Saisir(Remplir("admin", "admin"), Cliquer("cmdOk"),
                                  Sub(f) Message = Ctrl(Of Label)(f, "lblMessage").Text, Cliquer("cmdAnnuler"))
            r = Passe.LockTS(NouvelleConfig())
        End Using
        Assert.Equal(DialogResult.Cancel, r)
        Assert.Equal("Utilisateur ou mot de passe incorrect", Message)
        Variables.User_Id = 1
    End Sub

    ' Chaque codage décode ce qu'il a codé ; P, Q et R changent de matrice selon la parité du
    ' dernier chiffre ; Z ne code pas ; un codage inconnu ou une carte non numérique sont refusés.
    <Fact>
    Public Sub CodageEtDecodageDeChaqueType()
        For Each sType As String In {"K", "V", "W", "A", "B", "C", "D", "E", "F", "G", "P", "Q", "R", "Z"}
            For Each sCarte As String In {"00112345", "01200042", "99999998", "12345679"}
                Dim sCodee As String = Codage.CoderCarte(sCarte, sType)
                Assert.Equal(8, sCodee.Length)
                Assert.Equal(sCarte, Codage.DecodeCarte(sCodee, sType))
            Next
        Next
        Assert.Equal("00112345", Codage.CoderCarte("00112345", "Z"))
        Assert.Equal("0", Codage.CoderCarte("00112345", "X"))
        Assert.Equal("", Codage.DecodeCarte("00112345", "X"))
        Assert.Equal("-2", Codage.DecodeCarte("0011234A", "B"))
    End Sub

    ' Le numéro de carte d'un hôte (026, 034) est codé par le codage de son établissement, précédé
    ' de son code 2p5 (décalé de 11 pour un ticket remplacé) ; un établissement multi-codage prend
    ' le codage de la plage de ZZZ_CodageCarte qui contient la carte.
    <Fact>
    Public Sub CarteCodeeSelonLEtablissement()
        ConnecterBDD()
        Dim BDD As VELRELIA.Database.BddNpgsql = Variables.BDD
        Dim ListEtabConfig = Variables.ListEtabConfig
        Assert.True(BDD.Open(), BDD.ErrorMessage)
        Assert.True(BDD.BeginTransaction())
        Try
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_EtabInfos (EtabInfos_Id, EtabInfos_Code_2p5) VALUES (900, '0123'), (901, '0995')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_Etab (Etab_Id, EtabInfos_Id, Etab_Nom) VALUES (900, 900, 'Essai'), (901, 901, 'Multi')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_EtabConfig (EtabConfig_Id, Etab_Id, EtabConfig_Codage, EtabConfig_Codage_Multi) VALUES (900, 900, 'B', false), (901, 901, 'B', true)"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO ZZZ_CodageCarte (CodageCarte_Id, CodageCarte_Codage, CodageCarte_Debut, CodageCarte_Fin, Etab_Id) VALUES (900, 'C', '00000001', '00049999', 901), (901, 'D', '00050000', '00099999', 901)"), BDD.ErrorMessage)
            Variables.ListEtabConfig = New Dictionary(Of Long, VELRELIA.DataClass.TSF_EtabConfig)
            For Each Etab_Id As Long In {900L, 901L}
                Dim EtabConfig As New VELRELIA.DataClass.TSF_EtabConfig(BDD)
                EtabConfig.Charger(Etab_Id)
                Variables.ListEtabConfig.Add(Etab_Id, EtabConfig)
            Next

            Assert.Equal("12300042", Codage.DecodeCarte(Codage.CoderCarte("42", 900), "B"))
            Assert.Equal("13400042", Codage.DecodeCarte(Codage.CoderCarte("42", 900, True), "B"))

            Dim s2p5 As String = Nothing
            Assert.Equal("C"c, Codage.GetTypeCodage(42, 901, s2p5))
            Assert.Equal("995", s2p5)
            Assert.Equal("D"c, Codage.GetTypeCodage(60000, 901, s2p5))
            Assert.Equal("99560000", Codage.DecodeCarte(Codage.CoderCarte("60000", 901), "D"))
            ' Le ticket remplacé passe le code 2p5 à 1006, dont les trois derniers chiffres restent.
            Assert.Equal("00660000", Codage.DecodeCarte(Codage.CoderCarte("60000", 901, True), "D"))
        Finally
            Variables.ListEtabConfig = ListEtabConfig
            BDD.RollbackTransaction()
            BDD.Close()
        End Try
    End Sub

    ' Lecteur de cartes (078, 055) : en mode TS la carte lue est essayée avec chaque codage des
    ' établissements et rend son numéro et l'établissement qui peut la détenir ; un lecteur hybride
    ' lit aussi les cartes en base 10 (préfixe 999) ; un programme à codage fixe (iProg) décode seul.
    <Fact>
    Public Sub DecodageMultipleRetrouveLaCarteEtSonEtablissement()
        ConnecterBDD()
        Dim BDD As VELRELIA.Database.BddNpgsql = Variables.BDD
        Dim ConfigEVROTEC As VELRELIA.Config.XMLConfig = Variables.ConfigEVROTEC
        Assert.True(BDD.Open(), BDD.ErrorMessage)
        Assert.True(BDD.BeginTransaction())
        Try
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_EtabInfos (EtabInfos_Id, EtabInfos_Code_2p5) VALUES (900, '0123')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_Etab (Etab_Id, EtabInfos_Id, Etab_Nom) VALUES (900, 900, 'Essai')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_EtabConfig (EtabConfig_Id, Etab_Id, EtabConfig_Codage, EtabConfig_Codage_Multi) VALUES (900, 900, 'B', false)"), BDD.ErrorMessage)
            Dim sCarte As String = Codage.CoderCarte("12300042", "B")
            Variables.ConfigEVROTEC = NouvelleConfig()
            Variables.ConfigEVROTEC.SetValue("iProg", "TS")

            Dim sEtabS As String = ""
            Assert.Equal("00042", Codage.DecodageMultiple(sCarte, sEtabS))
            Assert.Equal("900", sEtabS)
            sEtabS = ""
            Assert.Equal("00042", Codage.DecodageMultiple(sCarte, True, sEtabS))
            Assert.Equal("900", sEtabS)
            sEtabS = ""
            Assert.Equal("12345", Codage.DecodageMultiple("99912345", True, sEtabS))
            Assert.Equal("0", sEtabS)
            sEtabS = ""
            Assert.Equal("-2", Codage.DecodageMultiple("1234567A", sEtabS))

            Variables.ConfigEVROTEC.SetValue("iProg", "B")
            sEtabS = ""
            Assert.Equal("00042", Codage.DecodageMultiple(sCarte, False, sEtabS))
            Assert.Equal("0", sEtabS)
        Finally
            Variables.ConfigEVROTEC = ConfigEVROTEC
            BDD.RollbackTransaction()
            BDD.Close()
        End Try
    End Sub

    ' Le support n'a pas de clé ici : chaque contrôle Hyper refuse.
    <Fact>
    Public Sub HyperRefuse()
        Assert.False(Hyper.IsHyperOk())
        Assert.False(Hyper.IsHyperOkSansMdpDuMois())
        Assert.False(Hyper.IsCleDebridageOk(1, "AEKIQ"))
        Assert.Equal("", Hyper.GetMdpEspaceClient("0000000A", 123456789))
        Assert.Null(Hyper.GetHyperClient(Hyper.GetMatricePasse(), Hyper.GetMatriceCliente(Hyper.GetMatricePasse())))
        Assert.Null(Hyper.GetHyperMois(Now.Month))
    End Sub

End Class
