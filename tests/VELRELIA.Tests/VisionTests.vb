Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' Vision (067) : l'affichage mural des compteurs, ouvert comme au démarrage (Vision.CFG, base locale).
''' </summary>
Public Class VisionTests

    ' Un élève passé au self pendant le repas en cours est compté par le compteur des repas après F5.
    ' Le repas en cours suit l'heure : le dîner de la configuration couvre ici toute la journée.
    <Fact>
    Public Sub CompteurRepasCompteUnPassageSelf()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "Vision_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "Vision.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        VELRELIA.Global.Variables._ConfigDir = Dossier
        ' Le nombre de bornes Self en service (que TS règle) vient de la base : une borne s'il manque.
        Assert.True(VELRELIA.Global.GlobalInit.InitConnexionBDD("127.0.0.1", "5432"))
        Dim BDD = VELRELIA.Global.Variables.BDD
        Dim bSansBorne As Boolean = CInt(ModulesTests.Valeur("SELECT COALESCE(appli_nb_bornes_used, 0) FROM tsf_appli WHERE appli_id = 1")) = 0
        If bSansBorne Then Assert.True(BDD.ExecuteCommand("UPDATE tsf_appli SET appli_nb_bornes_used = 1 WHERE appli_id = 1"), BDD.ErrorMessage)
        Dim frm As New Vision.frmMain
        Try
            frm.Show()
            BDD = VELRELIA.Global.Variables.BDD
            Assert.True(frm.Visible)
            Dim Config As Object = VELRELIA.Global.Variables.ConfigGeneral
            Dim Champ = Function(sNom As String) Config.GetType.GetField(sNom, BindingFlags.Instance Or BindingFlags.NonPublic)
            Champ("_Config_Din_Use").SetValue(Config, True)
            Champ("_Config_Din_Debut").SetValue(Config, Date.Today)
            Champ("_Config_Din_Fin").SetValue(Config, Date.Today.AddSeconds(86399))
            Dim Repas As VELRELIA.Global.Usage = VELRELIA.Global.Resto.GetRepas(VELRELIA.Global.Appli.Self, Now)
            Assert.True(BDD.ExecuteCommand("INSERT INTO tsf_hoteinfos (hoteinfos_id) VALUES (96701);" &
                "INSERT INTO tsf_hote (hote_id, etab_id, hoteinfos_id, hote_elenom, hote_elecom, hote_mode) VALUES (96701, 1, 96701, 'Moreau', 0, 1)"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteCommandParam("INSERT INTO tsc_journal (journal_id, hote_id, journal_acte, journal_usage, journal_date_heure_action, journal_passage_ok, journal_num_serie) VALUES (99930001, 96701, 1006, @p0, @p1, true, 99930001);" &
                "INSERT INTO tsc_journalresto (journalresto_id, journal_id, journalresto_borne) VALUES (99930001, 99930001, 1)", CInt(Repas), Now), BDD.ErrorMessage)

            GetType(Vision.frmMain).GetMethod("frmMain_KeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, New Object() {frm, New KeyEventArgs(Keys.F5)})

            Dim lblElv As Label = CType(frm.Controls.Find("CompteurRepas", True)(0).Controls.Find("lblElv", True)(0), Label)
            Dim iNb As Integer = VELRELIA.Global.Resto.GetTotalRepas(Now, VELRELIA.Global.Acte.Self, Repas, VELRELIA.Global.TypeHote.Eleve)
            Assert.True(iNb >= 1)
            Assert.Equal(iNb.ToString.PadLeft(4, "0"c), lblElv.Text)
        Finally
            BDD.ExecuteCommand("DELETE FROM tsc_journalresto WHERE journal_id = 99930001; DELETE FROM tsc_journal WHERE journal_id = 99930001;" &
                "DELETE FROM tsf_hote WHERE hote_id = 96701; DELETE FROM tsf_hoteinfos WHERE hoteinfos_id = 96701")
            If bSansBorne Then BDD.ExecuteCommand("UPDATE tsf_appli SET appli_nb_bornes_used = NULL WHERE appli_id = 1")
            frm.Close()
            VELRELIA.Global.Variables.ConfigGeneral.Charger()
            Directory.Delete(Dossier, True)
        End Try
    End Sub

End Class
