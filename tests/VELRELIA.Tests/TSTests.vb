Imports System.IO
Imports Xunit
Imports VELRELIA.Global

' 072 TS, le programme principal : ses dialogues et sa fenêtre principale sur la base locale, comme
' le démarrage les joint (la configuration, la connexion et l'utilisateur par ModulesTests.Demarrer).
Public Class TSTests
    Implements IClassFixture(Of WinSockServiceFixture)

    ''' <summary>Le service LorbeVo de ce PC, qui reçoit les messages de frmSendMessage.</summary>
    Private ReadOnly Service As WinSockServiceFixture

    Public Sub New(ByVal Service As WinSockServiceFixture)
        Me.Service = Service
    End Sub

    ''' <summary>Un TS.CFG propre à ces tests, pointé sur la base locale, devenu la configuration en cours.</summary>
    Private Shared Function ConfigTS() As String
        ModulesTests.Demarrer()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIATSTests")
        Directory.CreateDirectory(Dossier)
        Dim Fichier As String = Path.Combine(Dossier, "TS.CFG")
        If File.Exists(Fichier) Then File.Delete(Fichier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Fichier)
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Variables.ConfigTS = Cfg
        Return Fichier
    End Function

    ' Premier lancement, sans TS.CFG : la fenêtre des options s'ouvre comme Demarrage l'ouvre (avant la
    ' connexion, sans la liste des applications), écrit TS.CFG ; la personne change le dossier
    ' d'export et valide : le fichier le garde, avec l'adresse de la base.
    <Fact>
    Public Sub OptionsEnregistrentTSCFG()
        Dim Fichier As String = ConfigTS()
        File.Delete(Fichier)
        Variables.ConfigTS = New VELRELIA.Config.XMLConfig(Fichier)
        Dim ListAppli = Variables.ListAppli
        Variables.ListAppli = Nothing
        Dim Messages As New List(Of String)
        Dim f As New TS.frmOptions
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                f.InitTS = True
                f.Show()
                Application.DoEvents()
                Assert.True(File.Exists(Fichier))
                f.txtCheminExport.Text = "/tmp/VELRELIATSTests/Export"
                f.cmdOk.PerformClick()
                Application.DoEvents()
            End Using
            Dim Relu As New VELRELIA.Config.XMLConfig(Fichier)
            Assert.Equal("/tmp/VELRELIATSTests/Export", CStr(Relu.Value("sCheminExport", "")))
            Assert.Equal("127.0.0.1", CStr(Relu.Value("sIpServerBDD", "")))
            Assert.True(f.IsDisposed OrElse Not f.Visible, String.Join(" | ", Messages))
        Finally
            Variables.ListAppli = ListAppli
            f.Dispose()
        End Try
    End Sub

    ' Le menu (InitMenu) suit les paramètres du site : les entrées de la cantine gérée ne se
    ' montrent que si UseCantineGeree est vrai.
    <Fact>
    Public Sub MenuSuitLeParametreCantineGeree()
        ConfigTS()
        Dim f As New TS.frmMain
        Try
            ModulesTests.Executer("UPDATE ZZZ_Parametre SET Parametre_Valeur = 'False' WHERE Parametre_Nom = 'UseCantineGeree'")
            Variables.ListParametre = New VELRELIA.DataClass.ZZZ_Parametre(Variables.BDD).GetAllParameters(Variables.BDD)
            f.InitMenu()
            Assert.False(f.MenuTS.Tools("mnuConfigCantineGeree").SharedProps.Visible)
            Assert.False(f.MenuTS.Tools("mnuBtnCantineGeree").SharedProps.Visible)

            ModulesTests.Executer("UPDATE ZZZ_Parametre SET Parametre_Valeur = 'True' WHERE Parametre_Nom = 'UseCantineGeree'")
            Variables.ListParametre = New VELRELIA.DataClass.ZZZ_Parametre(Variables.BDD).GetAllParameters(Variables.BDD)
            f.InitMenu()
            Assert.True(f.MenuTS.Tools("mnuConfigCantineGeree").SharedProps.Visible)
            Assert.True(f.MenuTS.Tools("mnuBtnCantineGeree").SharedProps.Visible)
        Finally
            ModulesTests.Executer("UPDATE ZZZ_Parametre SET Parametre_Valeur = 'False' WHERE Parametre_Nom = 'UseCantineGeree'")
            Variables.ListParametre = New VELRELIA.DataClass.ZZZ_Parametre(Variables.BDD).GetAllParameters(Variables.BDD)
            f.Dispose()
        End Try
    End Sub

    ' Aide > Vérifier la configuration : chaque contrôle montre son voyant, et la fenêtre demande de
    ' compléter la configuration quand les comptes manquent.
    <Fact>
    Public Sub VerifConfigMontreLesComptesManquants()
        ConfigTS()
        Dim sMessage As String = ""
        Dim bComptesOk As Boolean = (VerifConfig.VerifCompte(sMessage) = VerifConfig.Result.OK)
        Dim f As New TS.frmVerifConfig
        Try
            f.Show()
            Application.DoEvents()
            Assert.True(f.imgConnexionBddOK.Visible)
            Assert.Equal(bComptesOk, f.imgConfigCompteOK.Visible)
            Assert.Equal(Not bComptesOk, f.imgConfigCompteKO.Visible)
            If Not bComptesOk Then Assert.False(f.ConfigOk)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Outils > Envoyer un message : la personne donne l'adresse du PC et son message, OK ; le service
    ' LorbeVo du PC l'affiche et la fenêtre dit que l'envoi a réussi.
    <Fact>
    Public Sub MessageEnvoyeAuPcParSonService()
        ConfigTS()
        Dim Texte As String = "Fermeture à 14h " & Guid.NewGuid().ToString("N")
        Dim Messages As New List(Of String)
        Dim f As New TS.frmSendMessage
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                f.Show()
                Application.DoEvents()
                f.chkIpAdresse.Checked = True
                f.txtIpAdress.Text = "127.0.0.1"
                f.txtMessage.Text = Texte
                f.cmdOk.PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(f.lblRapport.ForeColor = Color.Green, f.lblRapport.Text & " " & String.Join(" | ", Messages))
            Assert.Contains("Message affiché : " & Texte, File.ReadAllText(Path.Combine(Service.Repertoire, "LOG", "LogClientWinSock.txt")))
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Configuration > Espace numérique : le menu ouvre la fenêtre dans la fenêtre principale
    ' (AfficherForm), sur l'onglet de configuration de l'espace.
    <Fact>
    Public Sub EspaceNumSOuvreDuMenu()
        ConfigTS()
        Dim Messages As New List(Of String)
        Dim f As New TS.frmMain
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                f.InitMenu()
                f.MenuTS_ToolClick(f.MenuTS, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(f.MenuTS.Tools("mnuConfigEspaceNum"), Nothing))
                Application.DoEvents()
            End Using
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Dim fEspaceNum As Form = Assert.Single(f.MdiChildren, Function(c) TypeOf c Is TS.frmEspaceNum)
            Assert.True(CType(fEspaceNum.Controls.Find("tabEspaceNum", True)(0), Infragistics.Win.UltraWinTabControl.UltraTabControl).Tabs("config").Visible)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Fichier > Verrouiller : l'écran de verrouillage refuse un mauvais mot de passe, puis rend la
    ' main avec celui de l'utilisateur ; le programme continue.
    <Fact>
    Public Sub VerrouillageRefuseUnMauvaisMotDePasse()
        ConfigTS()
        Dim Essais As New List(Of String)
        Dim Refus As String = ""
        Dim f As New TS.frmMain
        Try
            Using t As Timer = ModulesTests.FermerBoites(Essais, Sub(Boite)
                                                                    If Boite.Name <> "frmLogin" Then
                                                                        Essais.Add(Boite.Name)
                                                                        Boite.Close()
                                                                        Return
                                                                    End If
                                                                    Dim Message As String = ModulesTests.Ctrl(Of Label)(Boite, "lblMessage").Text
                                                                    If Essais.Count = 0 Then
                                                                        Essais.Add("mauvais")
                                                                        ModulesTests.Ctrl(Of TextBox)(Boite, "txtPwd").Text = "pas-le-bon"
                                                                    ElseIf Essais.Count = 1 AndAlso Message <> "" Then
                                                                        Refus = Message
                                                                        Essais.Add("bon")
                                                                        ModulesTests.Ctrl(Of TextBox)(Boite, "txtPwd").Text = "admin"
                                                                    Else
                                                                        Return
                                                                    End If
                                                                    ModulesTests.Ctrl(Of Button)(Boite, "cmdOk").PerformClick()
                                                                End Sub)
                f.InitMenu()
                f.MenuTS_ToolClick(f.MenuTS, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(f.MenuTS.Tools("mnuFichierVerrouiller"), Nothing))
            End Using
            Assert.Equal({"mauvais", "bon"}, Essais.ToArray)
            Assert.NotEqual("", Refus)
            Assert.False(f.IsDisposed)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Les menus ouvrent les fenêtres des modules (AfficherForm) sans erreur : une fenêtre par groupe
    ' où une entrée échouait (074 les messages, 062 le BE et la FQE, 078 le
    ' transfert de repas en boîte modale et la cafétéria, module acquis).
    <Fact>
    Public Sub MenusOuvrentLesFenetresDesModules()
        ConfigTS()
        Dim Messages As New List(Of String)
        Dim Erreurs As New List(Of String)
        Dim h As Threading.ThreadExceptionEventHandler = Sub(s, ev) Erreurs.Add(ev.Exception.Message)
        Dim f As New TS.frmMain
        Dim Cafet = Variables.ListAppli(TypeAppli.Cafeteria)
        Dim Azip As String = Cafet.Appli_Azip
        Cafet.Appli_Azip = "CAFET"
        AddHandler Application.ThreadException, h
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                f.InitMenu()
                For Each Cle As String In {"mnuFichierMessage", "mnuEditBE", "mnuEditFQE", "mnuSpecialTransfertRepas", "mnuModuleCafet", "mnuConfigCafet"}
                    f.MenuTS_ToolClick(f.MenuTS, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(f.MenuTS.Tools(Cle), Nothing))
                    Application.DoEvents()
                Next
            End Using
            Assert.Equal({"frmTransfertRepas"}, Messages.Concat(Erreurs).ToArray)
            Assert.Equal({"frmBE", "frmCafet", "frmFQE", "frmMessage"}, f.MdiChildren.Select(Function(c) c.GetType.Name).OrderBy(Function(n) n).ToArray)
        Finally
            RemoveHandler Application.ThreadException, h
            Cafet.Appli_Azip = Azip
            f.Dispose()
        End Try
    End Sub

    ' Les menus de la compta, des annexes et des collectivités ouvrent leur fenêtre sur la base
    ' livrée, où les listes sont vides (ni compte 4, ni année scolaire, Self seule tarifée), avec
    ' tous les modules et les deux spécificités de collectivité en service.
    <Fact>
    Public Sub MenusOuvrentLesFenetresSurListesVides()
        ConfigTS()
        For Each a In Variables.ListAppli.Values
            a.Appli_Azip = "ESSAI"
        Next
        Variables.ListParametre("Collectivite") = New VELRELIA.DataClass.ZZZ_Parametre("Collectivite", "3")
        Dim Messages As New List(Of String)
        Dim Erreurs As New List(Of String)
        Dim h As Threading.ThreadExceptionEventHandler = Sub(s, ev) Erreurs.Add(ev.Exception.Message)
        Dim f As New TS.frmMain
        AddHandler Application.ThreadException, h
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                f.InitMenu()
                For Each Cle As String In {"mnuComptaTransfert", "mnuEditConsommation", "mnuEditRepas", "mnuConfigBanque", "mnuConfigVacances", "mnuHelpEvenementSynchro",
                                           "mnuEditCollectiviteValraZo", "mnuConfigCollectiviteValraZo", "mnuConfigCollectiviteAlsace"}
                    Try
                        f.MenuTS_ToolClick(f.MenuTS, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(f.MenuTS.Tools(Cle), Nothing))
                    Catch ex As Exception
                        Erreurs.Add(Cle & " : " & ex.Message)
                    End Try
                    Application.DoEvents()
                Next
            End Using
            Assert.Equal(New String() {}, Messages.Concat(Erreurs).ToArray)
            Assert.Equal({"frmBanque", "frmCollectivite", "frmConsommation", "frmEventSynchro", "frmSelf", "frmTransfertSolde", "frmVacances"}, f.MdiChildren.Select(Function(c) c.GetType.Name).OrderBy(Function(n) n).ToArray)
        Finally
            RemoveHandler Application.ThreadException, h
            f.Dispose()
        End Try
    End Sub

    ' Configuration > Global : la fenêtre des licences et de la configuration s'ouvre en boîte modale,
    ' dit que le code de l'espace client ne se calcule pas (la matrice de 069 n'est pas livrée) et se
    ' ferme.
    <Fact>
    Public Sub ConfigurationGlobaleSOuvreDuMenu()
        ConfigTS()
        Dim Messages As New List(Of String)
        Dim f As New TS.frmMain
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                f.InitMenu()
                f.MenuTS_ToolClick(f.MenuTS, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(f.MenuTS.Tools("mnuConfigGlobal"), Nothing))
            End Using
            Assert.Contains(Messages, Function(m) m.Contains("Code de Rattachement à l'Espace Client (CREC)"))
            Assert.Equal("frmConfigGlobal", Messages.Last)
        Finally
            f.Dispose()
        End Try
    End Sub

End Class
