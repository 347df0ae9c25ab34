Imports System.IO
Imports System.Reflection
Imports Xunit
Imports VELRELIA.Global

' 052 EVROTEC : l'éditeur du fichier EVROTEC d'un PC. Il charge le fichier dans ses onglets, on y
' change des réglages, il l'enregistre, et les programmes de borne (037 Cafet) lisent ce qu'il a écrit.
Public Class EvrotecTests

    Private Const BF As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ' Le dossier de configuration du PC (ConfigDir) : TS.CFG et un fichier EVROTEC avec un lecteur PIC de
    ' la cafétéria (adresse 1, borne 1).
    Private Shared Function Preparer(ByVal Extension As String, ByVal ParamArray AutresFichiers As String()) As String
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIAEvrotecTests")
        If Directory.Exists(Dossier) Then Directory.Delete(Dossier, True)
        Directory.CreateDirectory(Dossier)
        Dim Ts As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Ts.SetValue("sCheminLocal", Dossier)
        Ts.SetValue("sIpServerBDD", "127.0.0.1")
        Ts.SetValue("sPortServerBDD", "5432")
        For Each Nom As String In {"EVROTEC"}.Concat(AutresFichiers)
            Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, Nom & Extension))
            For Each kv As String() In {New String() {"sCheminLocal", Dossier}, New String() {"bCheminReseau", "False"},
                                        New String() {"iPortIpLocal", "5432"}, New String() {"iPortComCafet", "4"},
                                        New String() {"GridPic_NbCarte", "1"}, New String() {"GridPic0_AdressePic", "1"},
                                        New String() {"GridPic0_Application", CStr(CInt(Appli.Cafeteria))}, New String() {"GridPic0_Active", "1"},
                                        New String() {"GridPic0_Borne", "1"}, New String() {"GridPic0_Type", "0"}}
                Cfg.SetValue(kv(0), kv(1))
            Next
        Next
        Variables._ConfigDir = Dossier
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Return Dossier
    End Function

    ' Un contrôle de la fenêtre, tel que son code le nomme.
    Private Shared Function Ctl(ByVal f As Form, ByVal Nom As String) As Object
        Return f.GetType().GetProperty(Nom, BF).GetValue(f)
    End Function

    Private Shared Function Appeler(ByVal f As Form, ByVal Methode As String, ByVal ParamArray Args As Object()) As Object
        Return f.GetType().GetMethods(BF).First(Function(m) m.Name = Methode AndAlso m.GetParameters().Length = Args.Length).Invoke(f, Args)
    End Function

    ' Le fichier chargé dans les onglets, un réglage du Self et le mode de la cafétéria changés, puis
    ' « Enregistrer » : le fichier les garde avec sa configuration PIC, et la caisse (037) relit le mode
    ' choisi (Self uniquement = le mode « self seul » de la caisse).
    <Fact>
    Public Sub EnregistreLesReglagesQueLaCaisseLit()
        Dim Dossier As String = Preparer(".CFG")
        Assert.True(GlobalInit.InitGlobalConfigEVROTEC("EVROTEC"))
        Dim Avant As Integer = NbCfgEnBase()
        Using f As New EVROTEC.frmMain()
            Ctl(f, "GridPic").CreateGridPic()
            Appeler(f, "ChargeTabPage")
            Assert.True(CBool(Ctl(f, "chkSelf_VerifSolde").Checked))
            Ctl(f, "chkSelf_VerifSolde").Checked = False
            Ctl(f, "optCFT_Mode").Value = CInt(ModeCafet.Exclusif)
            Assert.Equal(CInt(ModeCafet.Exclusif), CInt(Ctl(f, "optCFT_Mode").Value))
            Assert.True(CBool(Appeler(f, "SauveEVROTEC", False)))
        End Using
        NettoyerCfgEnBase(Avant)

        Dim Fichier As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "EVROTEC.CFG"))
        Assert.Equal(False, Fichier.Value("bSelfVerifSolde", True))
        Assert.Equal(CStr(CInt(ModeCafet.Exclusif)), CStr(Fichier.Value("iCFTModeFonctionnement")))
        Assert.Equal("1", CStr(Fichier.Value("GridPic_NbCarte")))
        Assert.Equal(CStr(CInt(Appli.Cafeteria)), CStr(Fichier.Value("GridPic0_Application")))
        Assert.Equal("4", CStr(Fichier.Value("iPortComCafet")))

        ' La caisse démarre sur ce fichier (comme Demarrage) et prend le mode écrit.
        Assert.True(GlobalInit.InitGlobalConfigEVROTEC("EVROTEC"))
        Cafet.modMain.ConfigBDD()
        Variables.User_Id = -99
        Assert.True(GlobalInit.InitGlobalData("Cafet"))
        Assert.True(Cafet.modMain.AnalyseConfigEVROTEC())
        Assert.Equal(ModeCafet.SelfSeul, Cafet.modMain.FctCafet)
    End Sub

    ' Le choix du fichier (frmChoixEVROTEC) liste les EVROTEC*.cfg du dossier de configuration avec leur
    ' serveur et leurs ports, et propose pour un ajout le premier numéro libre.
    <Fact>
    Public Sub ChoixListeLesFichiersEtProposeLeSuivant()
        ' La liste prend les EVROTEC*.cfg : sous Mono la casse de l'extension compte.
        Preparer(".cfg", "EVROTEC1", "EVROTEC3")
        Using f As New EVROTEC.frmChoixEVROTEC(True, "EVROTEC")
            Appeler(f, "SelectListeFichiersEVROTEC")
            Dim dt As DataTable = CType(Ctl(f, "grdEVROTEC").DataSource, DataTable)
            Assert.Equal({"EVROTEC", "EVROTEC1", "EVROTEC3"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Fichier"))).OrderBy(Function(s) s).ToArray())
            Assert.All(dt.Rows.Cast(Of DataRow), Sub(r)
                                                     Assert.Equal("Ce PC est le serveur LorbeVo", CStr(r("Serveur")))
                                                     Assert.Equal("COM4", CStr(r("Cafet")))
                                                 End Sub)
            Assert.Equal("EVROTEC2", CStr(Appeler(f, "GetProchainEVROTECDispo")))
        End Using
    End Sub

    ' Enregistrer copie aussi le fichier dans la base (ZZZ_PcCfg) : les lignes ajoutées par le test sont ôtées.
    Private Shared Function NbCfgEnBase() As Integer
        Dim ds As New DataSet
        If Variables.BDD Is Nothing OrElse Not Variables.BDD.ExecuteSelect("SELECT COALESCE(MAX(PcCfg_Id), 0) FROM ZZZ_PcCfg", "N", ds) Then Return Integer.MaxValue
        Return CInt(ds.Tables(0).Rows(0)(0))
    End Function

    Private Shared Sub NettoyerCfgEnBase(ByVal Avant As Integer)
        If Avant <> Integer.MaxValue Then Variables.BDD.ExecuteCommandParam("DELETE FROM ZZZ_PcCfg WHERE PcCfg_Id > @p0", Avant)
    End Sub

End Class
