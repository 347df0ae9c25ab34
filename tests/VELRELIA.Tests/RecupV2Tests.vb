Imports System.IO
Imports Xunit

''' <summary>
''' RecupV2 (057) : les passages self de la V2 repris dans la V3, côté base locale (la lecture du
''' fichier Access de la V2 passe par Jet, absent ici).
''' </summary>
Public Class RecupV2Tests

    ' Un passage V2 en anomalie « A » (débit manuel) d'un convive retrouvé par son numéro est écrit
    ' comme passage self avec l'anomalie débit manuel ; le contrôle d'existence de clsRecup le voit
    ' ensuite, et une nouvelle reprise le compte comme « passage existant ».
    <Fact>
    Public Sub PassageV2RepriseUneFois()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "RecupV2_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        VELRELIA.Global.Variables._ConfigDir = Dossier
        VELRELIA.Global.Variables.User_Id = 1
        VELRELIA.Global.Variables.User_Nom = "admin"
        Assert.True(VELRELIA.Global.GlobalInit.InitGlobalConfigTS())
        Assert.True(VELRELIA.Global.GlobalInit.InitConnexionBDD(False), VELRELIA.Global.Variables.BDD.ErrorMessage)
        Assert.True(VELRELIA.Global.GlobalInit.InitGlobalData("RecupV2"))
        Dim BDD = VELRELIA.Global.Variables.BDD
        Try
            Assert.True(BDD.ExecuteCommand("INSERT INTO tsf_hoteinfos (hoteinfos_id, hoteinfos_numelv) VALUES (97571, 975710);" &
                "INSERT INTO tsf_hote (hote_id, etab_id, hoteinfos_id, hote_elenom, hote_elepre, hote_elecom, hote_mode, regime_id) VALUES (97571, 1, 97571, 'Durand', 'Lea', 0, 1, 1)"), BDD.ErrorMessage)
            Dim Hote As New RecupV2.InfoHote
            Assert.True(Hote.HoteExist(975710, "DurandLea"))
            Dim dtPassage As New Date(2026, 12, 7, 12, 5, 0)
            Assert.False(VELRELIA.Global.Resto.IsPassageExist(Hote.Hote_Id, dtPassage, VELRELIA.Global.Usage.Dejeuner, -1, VELRELIA.Global.Acte.PointageSelf))

            ' Comme clsRecup.Import : connexion ouverte et une transaction pour toute la reprise.
            Assert.True(BDD.Open(), BDD.ErrorMessage)
            Assert.True(BDD.BeginTransaction(False), BDD.ErrorMessage)
            Hote.InsertSelfPassage(dtPassage, VELRELIA.Global.Usage.Dejeuner, 1, 350, "A")
            Assert.True(BDD.CommitTransaction(False), BDD.ErrorMessage)
            BDD.Close()

            Assert.True(VELRELIA.Global.Resto.IsPassageExist(Hote.Hote_Id, dtPassage, VELRELIA.Global.Usage.Dejeuner, -1, VELRELIA.Global.Acte.PointageSelf))
            Dim ds As DataSet = Nothing
            Assert.True(BDD.ExecuteSelect("SELECT journal_acte, journal_anomalie, journal_mnt_debit FROM tsc_journal WHERE hote_id = 97571", "Journal", ds), BDD.ErrorMessage)
            Assert.Equal(1, ds.Tables(0).Rows.Count)
            Assert.Equal(CInt(VELRELIA.Global.Acte.Self), CInt(ds.Tables(0).Rows(0)("journal_acte")))
            Assert.Equal(VELRELIA.Conversion.Convert.EncodeToBit(VELRELIA.Global.Anomalie.Debit_manuel), CLng(ds.Tables(0).Rows(0)("journal_anomalie")))
        Finally
            BDD.ExecuteCommand("DELETE FROM tsc_journalresto WHERE journal_id IN (SELECT journal_id FROM tsc_journal WHERE hote_id = 97571); DELETE FROM tsc_journal WHERE hote_id = 97571;" &
                "DELETE FROM tsf_hote WHERE hote_id = 97571; DELETE FROM tsf_hoteinfos WHERE hoteinfos_id = 97571")
            Directory.Delete(Dossier, True)
        End Try
    End Sub

End Class
