Imports Xunit
Imports VELRELIA.Global

' Espace numérique (042/043) sur la base locale, démarré comme le programme (GlobalInit) ; les
' lignes écrites par les essais sont annulées (transaction) à la fin de chacun.
Public Class EspaceNumTests

    Private Shared Sub Demarrer()
        Dim Dossier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "VELRELIAEspaceNumTests")
        System.IO.Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(System.IO.Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Variables._ConfigDir = Dossier
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Variables.User_Id = 1
        Variables.User_Nom = "admin"
        Assert.True(GlobalInit.InitGlobalData("TS", True))
    End Sub

    Private Shared Sub Executer(ByVal Sql As String)
        Assert.True(Variables.BDD.ExecuteInsert(Sql, False), Variables.BDD.ErrorMessage)
    End Sub

    ' Identifiants de l'espace numérique générés pour un hôte (050, 026, 074), puis remis à zéro.
    <Fact>
    Public Sub IdentifiantsGeneresPuisRemisAZero()
        Demarrer()
        Dim BDD = Variables.BDD
        Assert.True(BDD.Open() AndAlso BDD.BeginTransaction(False), BDD.ErrorMessage)
        Try
            Executer("INSERT INTO INT_EtabEspaceNum (EtabEspaceNum_Id, Etab_Id, EtabEspaceNum_Login, EtabEspaceNum_Pwd, EtabEspaceNum_AutorisePaiement, EtabEspaceNum_AutoriseReserv) VALUES (900, 1, '', '', True, True)")
            Executer("INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Mail1) VALUES (900, 'famille@exemple.fr')")
            Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, HoteInfos_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Mode) VALUES (900, 1, 900, " & CInt(TypeHote.Eleve) & ", 'durand', 'Paul', " & CInt(Mode.Argent) & ")")
            Executer("INSERT INTO INT_HoteEspaceNum (HoteEspaceNum_Id, Hote_Id, HoteEspaceNum_DataEnvoye) VALUES (900, 900, True)")

            Dim Traitement As New VELRELIA.EspaceNum.Traitement With {.Hote_Id = 900}
            Traitement.GenererLoginPwd()
            Dim ds As New DataSet
            Assert.True(BDD.ExecuteSelect("SELECT * FROM INT_HoteEspaceNum WHERE Hote_Id = 900", "H", ds, False), BDD.ErrorMessage)
            Dim Row As DataRow = ds.Tables(0).Rows(0)
            Assert.Equal("0001Dp900", Row("HoteEspaceNum_Login"))
            Assert.Equal(8, CStr(Row("HoteEspaceNum_Pwd")).Length)
            Assert.True(CBool(Row("HoteEspaceNum_AutorisePaiement")))
            Assert.True(CBool(Row("HoteEspaceNum_AutoriseReserv")))

            ' Un identifiant déjà donné reste le même
            Traitement.GenererLoginPwd()
            ds = New DataSet
            Assert.True(BDD.ExecuteSelect("SELECT * FROM INT_HoteEspaceNum WHERE Hote_Id = 900", "H", ds, False), BDD.ErrorMessage)
            Assert.Equal(Row("HoteEspaceNum_Pwd"), ds.Tables(0).Rows(0)("HoteEspaceNum_Pwd"))

            Traitement.RazLoginPwd()
            ds = New DataSet
            Assert.True(BDD.ExecuteSelect("SELECT * FROM INT_HoteEspaceNum WHERE Hote_Id = 900", "H", ds, False), BDD.ErrorMessage)
            Row = ds.Tables(0).Rows(0)
            Assert.False(CBool(Row("HoteEspaceNum_AutorisePaiement")))
            Assert.False(CBool(Row("HoteEspaceNum_AutoriseReserv")))
            Assert.False(CBool(Row("HoteEspaceNum_DataEnvoye")))

            ' Sans code VELRELIA sur un établissement, aucun identifiant n'est généré
            Executer("UPDATE TSF_EtabInfos SET EtabInfos_Code_2p5 = NULL WHERE EtabInfos_Id = 1")
            Assert.True(GlobalInit.InitGlobalData("TS", True))
            Dim Refus = Assert.Throws(Of VELRELIA.EspaceNum.TraitementException)(Sub() Traitement.GenererLoginPwd())
            Assert.Contains("code VELRELIA", Refus.Message)
        Finally
            BDD.RollbackTransaction(False)
            BDD.Close()
            GlobalInit.InitGlobalData("TS", True)
        End Try
    End Sub

    ' Réservations venues du portail (Synchro.MettreAJourReservation) : un repas demandé est
    ' réservé en local, et refusé sur un jour d'opposition ; les semaines renvoyées au portail
    ' comptent la réservation. PrepareReservData valide sa transaction : les lignes de l'essai
    ' sont supprimées à la fin.
    <Fact>
    Public Sub ReservationsDuPortailAppliqueesSelonLesRegles()
        Demarrer()
        Dim BDD = Variables.BDD
        Dim Mardi As Date = Date.Today.AddDays(-CInt(Date.Today.DayOfWeek) + 9)
        Assert.True(BDD.Open(), BDD.ErrorMessage)
        Try
            Executer("UPDATE RSV_Config SET Config_Conf_Elv = 10 WHERE Etab_Id = 1")
            Executer("INSERT INTO INT_EtabEspaceNum (EtabEspaceNum_Id, Etab_Id, EtabEspaceNum_Login, EtabEspaceNum_Pwd, EtabEspaceNum_BorneReserv, EtabEspaceNum_AutoriseReserv) VALUES (900, 1, 'E001', 'secret', 2, True)")
            Executer("INSERT INTO TSF_Borne (Borne_Id, Borne_Lib, Borne_Num, Appli_Id) VALUES (900, 'Self 1', 1, 1)")
            Executer("INSERT INTO RSV_Reserv (Reserv_Id, Reserv_Borne_Reserv, Reserv_Elecom, Reserv_Borne_Self, Reserv_Usage, Appli_Id) VALUES (900, 2, " & CInt(TypeHote.Eleve) & ", 1, " & CInt(Usage.Dejeuner) & ", 1)")
            For Id As Integer = 900 To 901
                Executer("INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Mail1) VALUES (" & Id & ", '')")
                Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, HoteInfos_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Mode, Hote_Cas_Particulier) VALUES (" & Id & ", 1, " & Id & ", " & CInt(TypeHote.Eleve) & ", 'ESSAI', 'Hôte" & Id & "', " & CInt(Mode.Argent) & ", True)")
                Executer("INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id, HoteProfil_Reserve, HoteProfil_Self, HoteProfil_Forfait_Module) VALUES (" & Id & ", " & Id & ", 0, 0, 0)")
                Executer("INSERT INTO INT_HoteEspaceNum (HoteEspaceNum_Id, Hote_Id, HoteEspaceNum_Login, HoteEspaceNum_Pwd, HoteEspaceNum_AutoriseReserv) VALUES (" & Id & ", " & Id & ", 'H" & Id & "', 'pwd', True)")
            Next
            Executer("INSERT INTO TSF_Opposition (Opposition_Id, Hote_Id, Appli_Id, Opposition_Debut, Opposition_Fin, Opposition_Raison, Opposition_Usage, Opposition_Borne) VALUES (900, 901, 1, " & VELRELIA.Conversion.Convert.ToDateBDD(CStr(Mardi)) & ", " & VELRELIA.Conversion.Convert.ToDateBDD(CStr(Mardi)) & ", 'Exclusion', 0, 0)")
            Assert.True(GlobalInit.InitGlobalData("TS", True))

            Dim Portail As New List(Of VELRELIA.EspaceNum.ServiceClient.HOTE_RESERVATION_SEMAINE)
            For Id As Integer = 900 To 901
                Dim Jour As New VELRELIA.EspaceNum.ServiceClient.RESERVATION_JOUR With {
                    .RsvWebDayOfWeek = 2, .RsvWebDayOfWeekSpecified = True,
                    .RsvWebDayReserv = 1, .RsvWebDayReservSpecified = True,
                    .RsvWebDayReservDernSynchro = 0, .RsvWebDayReservDernSynchroSpecified = True}
                Dim Semaine As New VELRELIA.EspaceNum.ServiceClient.RESERVATION_SEMAINE With {
                    .RsvWebBorneIdOrig = 900, .RsvWebBorneIdOrigSpecified = True,
                    .RsvWebSemaine = VELRELIA.DateTime.DateTime.GetWeekOfYear(Mardi, DayOfWeek.Monday), .RsvWebSemaineSpecified = True,
                    .RsvWebAnnee = Mardi.AddDays(-1).Year, .RsvWebAnneeSpecified = True,
                    .RsvWebJours = {Jour}}
                Portail.Add(New VELRELIA.EspaceNum.ServiceClient.HOTE_RESERVATION_SEMAINE With {.hoteIdOrig = Id, .hoteIdOrigSpecified = True, .reservation = {Semaine}})
            Next

            Dim Retour = New VELRELIA.EspaceNum.ReservUtils(Portail.ToArray).PrepareReservData()

            Dim ds As New DataSet
            Assert.True(BDD.ExecuteSelect("SELECT Hote_Id, COUNT(*) AS Nb FROM RSV_Passage WHERE Hote_Id IN (900, 901) AND Passage_Reserv_Pour = " & VELRELIA.Conversion.Convert.ToDateBDD(CStr(Mardi)) & " AND Passage_Usage = " & CInt(Usage.Dejeuner) & " GROUP BY Hote_Id", "P", ds), BDD.ErrorMessage)
            Assert.Equal(1, ds.Tables(0).Rows.Count)
            Assert.Equal(900, CInt(ds.Tables(0).Rows(0)("Hote_Id")))
            Assert.Equal(1, CInt(ds.Tables(0).Rows(0)("Nb")))

            ds = New DataSet
            Assert.True(BDD.ExecuteSelect("SELECT EventFiche_Detail FROM TSF_EventFiche WHERE Hote_Id = 901 AND EventFiche_Acte = " & CInt(Acte.RESER_IMPOS_SAISIE_INTERNET), "E", ds), BDD.ErrorMessage)
            Assert.Contains(ds.Tables(0).Rows.Cast(Of DataRow), Function(r) CStr(r(0)).StartsWith("Réservation non autorisée") AndAlso CStr(r(0)).Contains("Exclusion"))

            ' La semaine renvoyée au portail pour l'hôte 900 compte le repas du mardi
            Dim Jours = Retour.Single(Function(h) h.hoteIdOrig = 900).reservation.Where(Function(w) w.RsvWebJours IsNot Nothing).SelectMany(Function(w) w.RsvWebJours)
            Assert.Contains(Jours, Function(j) j.RsvWebDayOfWeek = 2 AndAlso j.RsvWebDayReserv = 1)
        Finally
            BDD.ExecuteDelete("DELETE FROM TSF_EventFiche WHERE Hote_Id IN (900, 901)")
            BDD.ExecuteDelete("DELETE FROM RSV_Passage WHERE Hote_Id IN (900, 901)")
            BDD.ExecuteDelete("DELETE FROM TSF_Opposition WHERE Opposition_Id = 900")
            BDD.ExecuteDelete("DELETE FROM INT_HoteEspaceNum WHERE Hote_Id IN (900, 901)")
            BDD.ExecuteDelete("DELETE FROM TSF_HoteProfil WHERE Hote_Id IN (900, 901)")
            BDD.ExecuteDelete("DELETE FROM TSF_Hote WHERE Hote_Id IN (900, 901)")
            BDD.ExecuteDelete("DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (900, 901)")
            BDD.ExecuteDelete("DELETE FROM RSV_Reserv WHERE Reserv_Id = 900")
            BDD.ExecuteDelete("DELETE FROM TSF_Borne WHERE Borne_Id = 900")
            BDD.ExecuteDelete("DELETE FROM INT_EtabEspaceNum WHERE EtabEspaceNum_Id = 900")
            BDD.ExecuteUpdate("UPDATE RSV_Config SET Config_Conf_Elv = 0 WHERE Etab_Id = 1")
            BDD.Close()
            GlobalInit.InitGlobalData("TS", True)
        End Try
    End Sub

    ' Synchronisation (072 frmEspaceNum, 028) quand le service du portail ne répond pas : le
    ' réglage du service vise cette machine, où rien n'écoute ; la synchro s'arrête sur l'erreur
    ' de connexion, la garde dans Message et marque l'établissement non synchronisé.
    <Fact>
    Public Sub SynchroEchoueProprementSansLePortail()
        Demarrer()
        Dim BDD = Variables.BDD
        Assert.True(BDD.Open() AndAlso BDD.BeginTransaction(False), BDD.ErrorMessage)
        Try
            Executer("INSERT INTO INT_EtabEspaceNum (EtabEspaceNum_Id, Etab_Id, EtabEspaceNum_Login, EtabEspaceNum_Pwd, EtabEspaceNum_SynchroOk) VALUES (900, 1, 'E001', 'secret', True)")
            Assert.True(GlobalInit.InitGlobalData("TS", True))

            Using Synchro As New VELRELIA.EspaceNum.Synchro(1, False)
                Dim Url As New Uri(Synchro.GetURL())
                Assert.True(Url.IsLoopback, Url.ToString)
                Assert.Throws(Of System.Net.WebException)(Function() Synchro.IsConnexionOK())

                Synchro.Start()
                Assert.False(String.IsNullOrEmpty(Synchro.Message))
            End Using

            Dim ds As New DataSet
            Assert.True(BDD.ExecuteSelect("SELECT EtabEspaceNum_SynchroOk, EtabEspaceNum_DateLastSynchro FROM INT_EtabEspaceNum WHERE Etab_Id = 1", "E", ds, False), BDD.ErrorMessage)
            Assert.False(CBool(ds.Tables(0).Rows(0)("EtabEspaceNum_SynchroOk")))
            Assert.False(IsDBNull(ds.Tables(0).Rows(0)("EtabEspaceNum_DateLastSynchro")))
        Finally
            BDD.RollbackTransaction(False)
            BDD.Close()
            GlobalInit.InitGlobalData("TS", True)
        End Try
    End Sub

End Class
