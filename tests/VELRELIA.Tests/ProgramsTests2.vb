Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' Les petits programmes de la suite : ConsultLog (003) lit les journaux que les programmes
''' écrivent. Les fenêtres sont montrées sous le Xvfb des tests.
''' </summary>
Public Class ProgramsTests2

    ' Ouvre ConsultLog sur un dossier de journaux, comme après le choix du dossier (Parcourir).
    Private Shared Function OuvrirConsultLog(ByVal sRepertoire As String) As VELRELIA.ConsultLog.frmMain
        Dim frm As New VELRELIA.ConsultLog.frmMain
        frm.Show()
        GetType(VELRELIA.ConsultLog.frmMain).GetMethod("ActualiserChemins", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, New Object() {sRepertoire})
        Return frm
    End Function

    Private Shared Function Controle(Of T As Control)(ByVal frm As Form, ByVal sNom As String) As T
        Return CType(frm.Controls.Find(sNom, True)(0), T)
    End Function

    Private Shared Function NouveauRepertoire() As String
        Dim sRepertoire As String = Path.Combine(Path.GetTempPath(), "ConsultLog_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sRepertoire)
        Return sRepertoire
    End Function

    ' Un journal texte écrit par FileRW : seul son bouton s'active, et il s'affiche.
    <Fact>
    Public Sub ConsultLog_AfficheUnJournalTexte()
        Dim sRepertoire As String = NouveauRepertoire()
        VELRELIA.IO.FileRW.AddToLogFile(Path.Combine(sRepertoire, "LogCentrale.txt"), "Import terminé")
        Dim frm As VELRELIA.ConsultLog.frmMain = OuvrirConsultLog(sRepertoire)
        Try
            Assert.False(Controle(Of Button)(frm, "cmdLogSelf").Enabled)
            Dim cmd As Button = Controle(Of Button)(frm, "cmdLogCentrale")
            Assert.True(cmd.Enabled)
            cmd.PerformClick()
            Dim txt As TextBox = Controle(Of TextBox)(frm, "txtContent")
            Assert.True(txt.Visible)
            Assert.Contains("Import terminé", txt.Text)
        Finally
            frm.Close()
            Directory.Delete(sRepertoire, True)
        End Try
    End Sub

    ' Journal du monnayeur : 1,50 à payer, deux pièces de 1,00 insérées, une de 0,50 rendue.
    ' Le rapport donne la ligne des espèces, celle du rendu, et 1,50 réellement encaissé.
    <Fact>
    Public Sub ConsultLog_RapportMonnayeur()
        Dim sRepertoire As String = NouveauRepertoire()
        VELRELIA.IO.FileRW.AddToLogFile(Path.Combine(sRepertoire, "LogMonnayeur.txt"), New String() {
            "[StartTransaction] MntAPayer=1,50 Hote_Carte=12345",
            "Coin Routed To Tube/Hopper 1,00",
            "Coin Routed To Tube/Hopper 1,00",
            "Payout Summary",
            "Type: 3 1",
            "[InsererEncaiss]"})
        Dim frm As VELRELIA.ConsultLog.frmMain = OuvrirConsultLog(sRepertoire)
        Try
            Controle(Of Button)(frm, "cmdLogMonnayeur").PerformClick()
            Dim grd As VELRELIA.ControlsLook.TS_Grid = Controle(Of VELRELIA.ControlsLook.TS_Grid)(frm, "grdRapport")
            Dim dt As DataTable = CType(grd.DataSource, DataSet).Tables(0)
            Assert.Equal("2", dt.Rows(0)("p100").ToString)
            Assert.Equal("2,00", dt.Rows(0)("Total").ToString)
            Assert.Equal("1", dt.Rows(1)("p50").ToString)
            Assert.Equal("0,50", dt.Rows(1)("Total").ToString)
            Assert.Equal("TOTAUX", dt.Rows(dt.Rows.Count - 1)("Date").ToString)
            Assert.Equal("1,50", dt.Rows(dt.Rows.Count - 1)("Total").ToString)
        Finally
            frm.Close()
            Directory.Delete(sRepertoire, True)
        End Try
    End Sub

    ' Une requête en erreur écrit son bloc dans LogPostgre.txt (BddNpgsql) ; le rapport des
    ' requêtes SQL en fait une ligne : message, pile et requête.
    <Fact>
    Public Sub ConsultLog_RapportRequetesSQL()
        Dim sRepertoire As String = NouveauRepertoire()
        Dim BDD As New VELRELIA.Database.BddNpgsql("Server=127.0.0.1;Port=5432;User Id=postgres;Password=DB_PASSWORD;Database=LorbeVo;Encoding=UNICODE;Pooling=True;CommandTimeout=1200")
        BDD.FichierLog = Path.Combine(sRepertoire, "LogPostgre.txt")
        Dim ds As DataSet = Nothing
        Assert.False(BDD.ExecuteSelect("SELECT * FROM table_absente", "Absente", ds))
        Dim frm As VELRELIA.ConsultLog.frmMain = OuvrirConsultLog(sRepertoire)
        Try
            Controle(Of Button)(frm, "cmdLogPostgre").PerformClick()
            Dim grd As VELRELIA.ControlsLook.TS_Grid = Controle(Of VELRELIA.ControlsLook.TS_Grid)(frm, "grdRapport")
            Dim dt As DataTable = CType(grd.DataSource, DataSet).Tables(0)
            Assert.Equal(1, dt.Rows.Count)
            Assert.Contains("table_absente", dt.Rows(0)("Message").ToString)
            Assert.Equal("SELECT * FROM table_absente", dt.Rows(0)("Requete").ToString)
            Assert.False(IsDBNull(dt.Rows(0)("Pile")))
        Finally
            frm.Close()
            Directory.Delete(sRepertoire, True)
        End Try
    End Sub

    ' GenererFichier (049), écran du site 2893 : l'export des ventes de badges d'une période,
    ' calculé sur la base locale (une vente de 5,00 dans la période, sur le compte des badges)
    ' et mis en CSV comme le fait GenererFichier.
    <Fact>
    Public Sub GenererFichier_CsvDesVentesDeBadges()
        Dim Dossier As String = NouveauRepertoire()
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        VELRELIA.Global.Variables._ConfigDir = Dossier
        Assert.True(VELRELIA.Global.GlobalInit.InitGlobalConfigTS())
        Assert.True(VELRELIA.Global.GlobalInit.InitConnexionBDD(False), VELRELIA.Global.Variables.BDD.ErrorMessage)
        Dim BDD = VELRELIA.Global.Variables.BDD
        Assert.True(BDD.Open(), BDD.ErrorMessage)
        Assert.True(BDD.BeginTransaction())
        Try
            Assert.True(BDD.ExecuteCommand("INSERT INTO tsf_hoteinfos (hoteinfos_id) VALUES (9001);" &
                "INSERT INTO tsf_hote (hote_id, etab_id, hoteinfos_id, hote_elenom, hote_elepre, hote_elecom) VALUES (9001, 1, 9001, 'Durand', 'Léa', 0);" &
                "INSERT INTO tsc_compte (compte_id, compte_cpt_affect, compte_lib) VALUES (9001, '4758850000', 'Badges');" &
                "INSERT INTO tsc_journal (journal_id, hote_id, compte_id, journal_acte, journal_date_heure_action, journal_mnt_credit) VALUES (9001, 9001, 9001, 1004, '2026-11-12 12:00', 500)"), BDD.ErrorMessage)
            Dim frm As New VELRELIA.GenererFichier.frmPelviTec
            Dim T As Type = GetType(VELRELIA.GenererFichier.frmPelviTec)
            Dim args As Object() = {Nothing, New Date(2026, 11, 1), New Date(2026, 12, 1), [Enum].ToObject(T.GetNestedType("TypeCalcul", BindingFlags.NonPublic), 2)}
            T.GetMethod("CalculerMouvements", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, args)
            Dim sCsv As String = CStr(T.GetMethod("ConvertirDataTableEnLignesCSV", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, New Object() {args(0)}))
            Dim Lignes As String() = sCsv.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(2, Lignes.Length)
            Assert.StartsWith("id_aurore;id_partenaire;", Lignes(0))
            Dim Entetes As New List(Of String)(Lignes(0).Split(";"c))
            Dim Valeurs As String() = Lignes(1).Split(";"c)
            Assert.Equal("""1-0001-9001""", Valeurs(Entetes.IndexOf("id_partenaire")))
            Assert.Equal("5.00", Valeurs(Entetes.IndexOf("total_vente_badges")))
            Assert.Equal("0.00", Valeurs(Entetes.IndexOf("solde_debut_annee_sco")))
        Finally
            BDD.RollbackTransaction()
            BDD.Close()
            Directory.Delete(Dossier, True)
        End Try
    End Sub

    ' RecupSelf (022) : un déjeuner que le Self a écrit dans son fichier (FicRepas) est listé,
    ' puis reconstitué en RetourSelf.zip dans le dossier de la clé USB d'EVROTEC.CFG.
    <Fact>
    Public Sub RecupSelf_RetourDepuisLesFichiersDuSelf()
        Dim Dossier As String = NouveauRepertoire()
        Directory.CreateDirectory(Path.Combine(Dossier, "Temp"))
        Directory.CreateDirectory(Path.Combine(Dossier, "USB"))
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        VELRELIA.Global.Variables._ConfigDir = Dossier
        Assert.True(VELRELIA.Global.GlobalInit.InitGlobalConfigTS())
        Assert.True(VELRELIA.Global.GlobalInit.InitConnexionBDD(False), VELRELIA.Global.Variables.BDD.ErrorMessage)
        Dim Evrotec As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "EVROTEC.CFG"))
        Evrotec.SetValue("bCheminLocal", "True")
        Evrotec.SetValue("bCheminUSB", "True")
        Evrotec.SetValue("sCheminUSB", Path.Combine(Dossier, "USB"))
        VELRELIA.Global.Variables.ConfigEVROTEC = Evrotec

        Dim Fichier As String = Path.Combine(Dossier, "Dejeuner_07.xml")
        Dim Xml As New VELRELIA.IO.XML(Fichier)
        Xml.CreateRoot("Passages")
        Dim Passage As New Hashtable
        Passage.Add("Hote_Id", "1")
        Passage.Add("Acte", "1006")
        Passage.Add("Usage", CInt(VELRELIA.Global.Usage.Dejeuner).ToString)
        Passage.Add("Prix_Montant", "350")
        Passage.Add("Date_Passage", New Date(2026, 12, 7, 12, 5, 0).ToString)
        Passage.Add("NumSerie", "42")
        Xml.AddElement("Passages/Passage", Passage)

        Dim frm As New RecupSelf.frmMain
        frm.Show()
        Try
            Dim grd As VELRELIA.ControlsLook.TS_Grid = Controle(Of VELRELIA.ControlsLook.TS_Grid)(frm, "grdRepas")
            Dim Ligne As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
            For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In grd.Rows
                If CDate(r.Cells("Date").Value) = New Date(2026, 12, 7) AndAlso CInt(r.Cells("Usage").Value) = VELRELIA.Global.Usage.Dejeuner Then Ligne = r
            Next
            Assert.NotNull(Ligne)
            Assert.Equal(1, CInt(Ligne.Cells("Nb_Passage").Value))
            Assert.Equal(Fichier & ";", Ligne.Cells("FileName").Text)
            Ligne.Selected = True
            ' La copie finie, CreateRetourRepas l'annonce dans une boîte, fermée ici.
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If f.GetType.Name.Contains("MessageBox") Then f.Close()
                                       Next
                                   End Sub
                t.Start()
                GetType(RecupSelf.frmMain).GetMethod("ReconstituerRetourRepasFichier", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            End Using
            Assert.True(File.Exists(Path.Combine(Dossier, "USB", "RetourSelf.zip")))
            Dim Retour As New DataSet
            Retour.ReadXml(Path.Combine(Dossier, "Temp", "RetourSelf.xml"))
            Assert.Equal("42", Retour.Tables("Passage").Rows(0)("NumSerie").ToString)
        Finally
            frm.Close()
            VELRELIA.Global.Variables.ConfigEVROTEC = Nothing
            Directory.Delete(Dossier, True)
        End Try
    End Sub

    ' GenererPasse (050), accès Kiosk : un hôte sans mot de passe en reçoit un de 5 caractères
    ' (GetValidePwd de la base), celui qui en a un le garde (case « écraser » décochée).
    <Fact>
    Public Sub GenererPasse_MotsDePasseKiosk()
        Dim Dossier As String = NouveauRepertoire()
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        VELRELIA.Global.Variables._ConfigDir = Dossier
        VELRELIA.Global.Variables.User_Id = 1
        VELRELIA.Global.Variables.User_Nom = "admin"
        Dim frm As New GenererPasse.frmMain
        frm.Show()
        ' GenererPwdKiosk ouvre et ferme sa connexion : les hôtes de l'essai sont supprimés à la fin.
        Dim BDD = VELRELIA.Global.Variables.BDD
        Try
            Assert.True(BDD.ExecuteCommand("INSERT INTO tsf_hoteinfos (hoteinfos_id) VALUES (9101), (9102);" &
                "INSERT INTO tsf_hote (hote_id, etab_id, hoteinfos_id, hote_elenom, hote_pwd) VALUES (9101, 1, 9101, 'Martin', NULL), (9102, 1, 9102, 'Petit', 'abcde')"), BDD.ErrorMessage)
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If f.GetType.Name.Contains("MessageBox") Then f.Close()
                                       Next
                                   End Sub
                t.Start()
                GetType(GenererPasse.frmMain).GetMethod("GenererPwdKiosk", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            End Using
            Dim ds As DataSet = Nothing
            Assert.True(BDD.ExecuteSelect("SELECT hote_id, hote_pwd FROM tsf_hote WHERE hote_id IN (9101, 9102) ORDER BY hote_id", "Hote", ds), BDD.ErrorMessage)
            Assert.Matches("^[a-z0-9]{5}$", ds.Tables(0).Rows(0)("hote_pwd").ToString)
            Assert.Equal("abcde", ds.Tables(0).Rows(1)("hote_pwd").ToString)
        Finally
            BDD.ExecuteCommand("DELETE FROM tsf_hote WHERE hote_id IN (9101, 9102); DELETE FROM tsf_hoteinfos WHERE hoteinfos_id IN (9101, 9102)")
            frm.Close()
            Directory.Delete(Dossier, True)
        End Try
    End Sub

End Class
