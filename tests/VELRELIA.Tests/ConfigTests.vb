Imports Xunit
Imports VELRELIA.Config

Public Class ConfigTests

    ' TS.CFG tel que la suite l'écrit : table appSettings (key, value), clés en majuscules.
    <Fact>
    Public Sub LitEtEcritUnTsCfg()
        Dim sDossier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "velrelia_cfg_" & Guid.NewGuid.ToString("N"))
        System.IO.Directory.CreateDirectory(sDossier)
        Dim sFichier As String = System.IO.Path.Combine(sDossier, "TS.CFG")
        System.IO.File.WriteAllText(sFichier,
            "<?xml version=""1.0"" standalone=""yes""?>" & vbCrLf &
            "<Config>" &
            "<appSettings><key>SCHEMINLOCAL</key><value>/srv/velrelia</value></appSettings>" &
            "<appSettings><key>BSAVETAILLE</key><value>True</value></appSettings>" &
            "<appSettings><key>SPORTSERVERBDD</key><value>5432</value></appSettings>" &
            "</Config>")
        Try
            Dim ConfigTS As New XMLConfig(sFichier)
            Assert.Equal("/srv/velrelia", ConfigTS.Value("sCheminLocal", "C:\VELRELIA"))
            Assert.Equal(True, ConfigTS.Value("bSaveTaille", False))
            Assert.Equal(5432, ConfigTS.Value("sPortServerBDD", 0))
            ' Absente : la valeur par défaut, ou celle du préfixe de la clé.
            Assert.Equal("127.0.0.1", ConfigTS.Value("sIpServerBDD", "127.0.0.1"))
            Assert.Equal(False, ConfigTS.Value("bChequeActive"))

            ConfigTS.SetValue("sStatusFenetre", Windows.Forms.FormWindowState.Maximized)
            ConfigTS.SetValue("bSaveTaille", False)

            Dim Relu As New XMLConfig(sFichier)
            Assert.Equal("2", Relu.Value("sStatusFenetre"))
            Assert.False(Relu.GetValue(Of Boolean)("bSaveTaille"))
            Assert.Equal("/srv/velrelia", Relu.Value("sCheminLocal"))
        Finally
            System.IO.Directory.Delete(sDossier, True)
        End Try
    End Sub

    ' Self automatique (070) : fenêtres des repas par jour, relues depuis SelfAuto.xml.
    <Fact>
    Public Sub SelfAutoDemarreEtArreteSelonLesRepas()
        Dim sFichier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "SelfAuto_" & Guid.NewGuid.ToString("N") & ".xml")
        Try
            Dim Defauts As New XMLSelfAuto(sFichier)
            Defauts.SaveData()
            Dim SelfAuto As New XMLSelfAuto(sFichier)
            Assert.True(SelfAuto.ConfigLoaded)
            Assert.True(SelfAuto.StartSelfAuto(New Date(2026, 12, 14, 12, 0, 0)))   ' lundi, déjeuner
            Assert.False(SelfAuto.StopSelfAuto(New Date(2026, 12, 14, 12, 0, 0)))
            Assert.True(SelfAuto.StopSelfAuto(New Date(2026, 12, 14, 16, 0, 0)))
            Assert.False(SelfAuto.StartSelfAuto(New Date(2026, 12, 19, 12, 0, 0)))  ' samedi
        Finally
            System.IO.File.Delete(sFichier)
        End Try
    End Sub

End Class
