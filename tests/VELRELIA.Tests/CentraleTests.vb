Imports System.IO
Imports System.Reflection
Imports Xunit
Imports VELRELIA.DriverPIC
Imports VELRELIA.Global

' La centrale (016) : une carte lue à un lecteur, traitée par la classe de passage de
' l'application du lecteur, et un ordre reçu de 051 Centrale sur son écoute (port 12001).
Public Class CentraleTests

    Private Const STX As Char = ChrW(2)
    Private Const ETX As Char = ChrW(3)
    Private Const HOTE_ID As Integer = 9016
    Private Const CARTE As Integer = 91016
    Private Const LECTEUR_ID As Integer = 9016

    ' Le bus PIC au bout du port de la centrale : il garde les trames envoyées aux cartes.
    Private Class BusPIC
        Inherits VELRELIA.Port.RS232

        Public ReadOnly Trames As New List(Of String)
        Private _Trame As String = ""

        Public Overrides Sub Write(ByVal Data() As Byte)
            For Each b As Byte In Data
                If b = 2 Then _Trame = ""
                _Trame &= ChrW(b)
                If b = 3 Then SyncLock Trames : Trames.Add(_Trame) : End SyncLock
            Next
        End Sub

        Public Overrides Function Read(ByVal NbOctets As Integer) As Integer
            Return -1
        End Function

        Public Overrides ReadOnly Property InputStream() As Byte()
            Get
                Return New Byte() {}
            End Get
        End Property
    End Class

    ' Les modules du programme (modMain, modFonctions) sont internes à Centrale.exe.
    Private Shared Sub Module_(ByVal NomModule As String, ByVal Champ As String, ByVal Valeur As Object)
        GetType(Centrale.PassageAcces).Assembly.GetType("Centrale." & NomModule).GetField(Champ).SetValue(Nothing, Valeur)
    End Sub

    ' Ce que Demarrage met en place : base locale, données globales, ressources, et le driver PIC
    ' (frmTransPIC) chargé d'un lecteur à l'adresse 10 de l'application donnée, borne 1.
    Private Shared Function Demarrer(ByVal Application As Appli) As BusPIC
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIACentraleTests")
        Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Variables._ConfigDir = Dossier
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Assert.True(GlobalInit.InitGlobalData("Centrale"))
        Variables.User_Id = -99
        Variables.User_Nom = "HYPER"

        Dim Evrotec As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "EVROTEC" & Guid.NewGuid.ToString("N") & ".cfg"))
        Evrotec.SetValue("GridPic_NbCarte", 1)
        Evrotec.SetValue("GridPic0_AdressePic", 10)
        Evrotec.SetValue("GridPic0_Type", 0)
        Evrotec.SetValue("GridPic0_Application", CInt(Application))
        Evrotec.SetValue("GridPic0_Active", 1)
        Evrotec.SetValue("GridPic0_Borne", 1)
        Variables.ConfigEVROTEC = Evrotec
        Variables.Memoire = New VELRELIA.IO.FileRW(Path.Combine(Dossier, "memoire" & Guid.NewGuid.ToString("N") & ".txt"))

        Dim Ressources As Assembly = GetType(VELRELIA.Ressources.Ressources).Assembly
        Module_("modFonctions", "rmMsg", New Resources.ResourceManager("VELRELIA.Ressources.Message_Centrale", Ressources))
        Module_("modFonctions", "rmUsage", New Resources.ResourceManager("VELRELIA.Ressources.Usage", Ressources))
        Module_("modFonctions", "rmUsageAbrev", New Resources.ResourceManager("VELRELIA.Ressources.UsageAbreviation", Ressources))
        Module_("modFonctions", "rmAppli", New Resources.ResourceManager("VELRELIA.Ressources.Appli", Ressources))

        Dim Trans As New frmTransPIC()
        Dim Bus As New BusPIC
        GetType(frmTransPIC).GetField("ComPIC", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Trans, Bus)
        Module_("modMain", "Trans", Trans)
        Return Bus
    End Function

    Private Shared Function Lecteur(ByVal Bus As BusPIC) As CartePIC
        Dim Trans As frmTransPIC = CType(GetType(Centrale.PassageAcces).Assembly.GetType("Centrale.modMain").GetField("Trans").GetValue(Nothing), frmTransPIC)
        Return CType(Trans.CartesPIC(10), CartePIC)
    End Function

    ' Un hôte de l'établissement 1, carte CARTE.
    Private Shared Sub Hote(ByVal HoteProfil_Acces As Integer)
        Dim BDD = Variables.BDD
        Assert.True(BDD.ExecuteCommandParam("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Mode) VALUES (@p0, 1, 0, 'CENTRALE', 'Essai', @p1, 0)", HOTE_ID, CARTE), BDD.ErrorMessage)
        Assert.True(BDD.ExecuteCommandParam("INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id, HoteProfil_Acces) VALUES (@p0, @p0, @p1)", HOTE_ID, HoteProfil_Acces), BDD.ErrorMessage)
    End Sub

    Private Shared Sub Nettoyer()
        Dim BDD = Variables.BDD
        For Each Table As String In {"ACC_Passage", "RSV_Passage", "ACC_HoteLecteur", "TSF_HoteProfil", "TSF_Hote"}
            BDD.ExecuteCommandParam("DELETE FROM " & Table & " WHERE Hote_Id = @p0", HOTE_ID)
        Next
        BDD.ExecuteCommandParam("DELETE FROM TSC_Journal WHERE Hote_Id = @p0", HOTE_ID)
        BDD.ExecuteCommandParam("DELETE FROM ACC_Lecteur WHERE Lecteur_Id = @p0", LECTEUR_ID)
        BDD.ExecuteCommandParam("DELETE FROM RSV_Reserv WHERE Reserv_Id = @p0", HOTE_ID)
        BDD.ExecuteCommandParam("DELETE FROM TSC_HoteTarif WHERE Tarif_Id = @p0", HOTE_ID)
        BDD.ExecuteCommandParam("DELETE FROM TSC_Prix WHERE Tarif_Id = @p0", HOTE_ID)
        BDD.ExecuteCommandParam("DELETE FROM TSC_Tarif WHERE Tarif_Id = @p0", HOTE_ID)
    End Sub

    Private Shared Function Compter(ByVal Sql As String) As Integer
        Dim ds As New DataSet
        Assert.True(Variables.BDD.ExecuteSelectParam(Sql, "Liste", ds, HOTE_ID), Variables.BDD.ErrorMessage)
        Return CInt(ds.Tables(0).Rows(0).Item(0))
    End Function

    ' Accès : lecteur actif déclaré à l'adresse 10, hôte autorisé sur ce lecteur, carte de passe
    ' (ni opposition, ni planning, ni plage), sans tarif : le passage est enregistré et la porte
    ' s'ouvre.
    <Fact>
    Public Sub CarteAuLecteurAccesEnregistreLePassage()
        Dim Bus As BusPIC = Demarrer(Appli.Acces)
        Nettoyer()
        Try
            Hote(1)
            Assert.True(Variables.BDD.ExecuteCommandParam("INSERT INTO ACC_Lecteur (Lecteur_Id, Lecteur_Lib, Lecteur_Actif, Lecteur_Libre, Lecteur_Adr_Pic, Lecteur_Type) VALUES (@p0, 'Portail', true, false, 10, 0)", LECTEUR_ID), Variables.BDD.ErrorMessage)
            Assert.True(Variables.BDD.ExecuteCommandParam("INSERT INTO ACC_HoteLecteur (Lecteur_Id, Hote_Id) VALUES (@p0, @p1)", LECTEUR_ID, HOTE_ID), Variables.BDD.ErrorMessage)

            Dim Passage As New Centrale.PassageAcces(CStr(CARTE), "", Lecteur(Bus), False)
            Passage.Traiter()

            Assert.Equal(1, Compter("SELECT COUNT(*) FROM ACC_Passage WHERE Hote_Id = @p0 AND NOT Passage_Refus"))
            Assert.Contains(Bus.Trames, Function(t) t.StartsWith(STX & "0AS") AndAlso Not t.StartsWith(STX & "0AS0"))
        Finally
            Nettoyer()
        End Try
    End Sub

    ' Réservation : le lecteur de la borne 1 réserve, toute la journée, le déjeuner du jour au self
    ' (borne 1) pour les élèves ; la réservation des élèves en argent est ouverte, tous les jours
    ' sont ouvrés, l'hôte a son tarif, pas de planning (profil : repas non prévu accepté) et un cas
    ' particulier (sans contrôle de solde) : la réservation est enregistrée.
    <Fact>
    Public Sub CarteAuLecteurReservationEnregistreLaReservation()
        Dim Bus As BusPIC = Demarrer(Appli.Reservation)
        Dim BDD = Variables.BDD
        Nettoyer()
        Try
            Hote(0)
            Assert.True(BDD.ExecuteCommandParam("UPDATE TSF_HoteProfil SET HoteProfil_Reserve = 8 WHERE Hote_Id = @p0", HOTE_ID), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteCommandParam("UPDATE TSF_Hote SET Hote_Cas_Particulier = true WHERE Hote_Id = @p0", HOTE_ID), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteCommandParam("INSERT INTO RSV_Reserv (Reserv_Id, Reserv_Borne_Reserv, Reserv_Elecom, Reserv_Borne_Self, Reserv_Debut, Reserv_Fin, Reserv_Usage, Reserv_Pour, Appli_Id, Reserv_Jour_Reserv) " &
                                                "VALUES (@p0, 1, 0, 1, '00:00:00', '23:59:59', @p1, 0, 1, @p2)", HOTE_ID, CInt(Usage.Dejeuner), CInt(Now.DayOfWeek)), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteCommandParam("INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib) VALUES (@p0, 1, 1, 'Essai')", HOTE_ID), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteCommandParam("INSERT INTO TSC_Prix (Prix_Id, Tarif_Id, Prix_Borne, Prix_Montant, Prix_Usage) VALUES (@p0, @p0, 1, 300, @p1)", HOTE_ID, CInt(Usage.Dejeuner)), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteCommandParam("INSERT INTO TSC_HoteTarif (Tarif_Id, Hote_Id) VALUES (@p0, @p0)", HOTE_ID), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteCommandParam("UPDATE RSV_Config SET Config_Conf_Elv = 2 WHERE Etab_Id = 1"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteCommandParam("UPDATE TSF_Appli SET Appli_Nb_Bornes_Used = 1 WHERE Appli_Id = 1"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteCommandParam("UPDATE TSF_EtabConfig SET EtabConfig_J_Ouvres = 127 WHERE Etab_Id = 1"), BDD.ErrorMessage)
            Assert.True(GlobalInit.InitGlobalData("Centrale"))

            Dim Passage As New Centrale.PassageReserv(CStr(CARTE), "", Lecteur(Bus), False)
            Passage.Traiter()

            Assert.Equal(1, Compter("SELECT COUNT(*) FROM RSV_Passage WHERE Hote_Id = @p0 AND Passage_Ok AND Passage_Reserv_Pour = CURRENT_DATE"))
        Finally
            Nettoyer()
            BDD.ExecuteCommandParam("UPDATE RSV_Config SET Config_Conf_Elv = 0 WHERE Etab_Id = 1")
            BDD.ExecuteCommandParam("UPDATE TSF_Appli SET Appli_Nb_Bornes_Used = NULL WHERE Appli_Id = 1")
            BDD.ExecuteCommandParam("UPDATE TSF_EtabConfig SET EtabConfig_J_Ouvres = 31 WHERE Etab_Id = 1")
            GlobalInit.InitGlobalData("Centrale")
        End Try
    End Sub

    ' Une carte que personne ne porte : refusée, rien n'est enregistré, la porte reste fermée.
    <Fact>
    Public Sub CarteInconnueAuLecteurAccesRefusee()
        Dim Bus As BusPIC = Demarrer(Appli.Acces)
        Nettoyer()
        Try
            Assert.True(Variables.BDD.ExecuteCommandParam("INSERT INTO ACC_Lecteur (Lecteur_Id, Lecteur_Lib, Lecteur_Actif, Lecteur_Libre, Lecteur_Adr_Pic, Lecteur_Type) VALUES (@p0, 'Portail', true, false, 10, 0)", LECTEUR_ID), Variables.BDD.ErrorMessage)

            Dim Passage As New Centrale.PassageAcces(CStr(CARTE), "", Lecteur(Bus), False)
            Passage.Traiter()

            Assert.Equal(0, Compter("SELECT COUNT(*) FROM ACC_Passage WHERE Hote_Id = @p0"))
            Assert.Contains(STX & "0AS0" & ETX, Bus.Trames)
        Finally
            Nettoyer()
        End Try
    End Sub

    ' Un ordre d'ouverture envoyé comme 051 Centrale l'envoie (ClientWinSock, port 12001) arrive
    ' à l'écoute de la centrale, qui ouvre le lecteur demandé.
    <Fact>
    Public Sub OrdreDOuvertureArriveALaCentrale()
        Dim Bus As BusPIC = Demarrer(Appli.Acces)
        Dim Programme As Type = GetType(Centrale.PassageAcces).Assembly.GetType("Centrale.modMain")
        Dim Ecoute As VELRELIA.ListenerWinSock.Listener = CType(Programme.GetField("Listener").GetValue(Nothing), VELRELIA.ListenerWinSock.Listener)
        Dim MessageArrive As MethodInfo = Programme.GetMethod("MessageArrive", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim Gestionnaire = CType([Delegate].CreateDelegate(GetType(VELRELIA.ListenerWinSock.Listener.MessageEventHandler), MessageArrive), VELRELIA.ListenerWinSock.Listener.MessageEventHandler)
        Dim Recu As New Threading.ManualResetEvent(False)
        AddHandler Ecoute.MessageArrive, Gestionnaire
        AddHandler Ecoute.MessageArrive, Sub(s, e) Recu.Set()
        Ecoute.Start()
        Try
            Assert.True(New VELRELIA.Global.Centrale("localhost").AccesOuverture(10))
            Assert.True(Recu.WaitOne(10000))
            Assert.Contains(Bus.Trames, Function(t) t.StartsWith(STX & "0AS") AndAlso Not t.StartsWith(STX & "0AS0"))
        Finally
            Ecoute.StopListen()
            RemoveHandler Ecoute.MessageArrive, Gestionnaire
        End Try
    End Sub

End Class
