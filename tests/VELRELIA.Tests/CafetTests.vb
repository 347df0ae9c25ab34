Imports System.IO
Imports System.Reflection
Imports Xunit
Imports VELRELIA.Global

' 037 Cafet : une carte présentée à la caisse 1, traitée comme après le lecteur
' (modFonctions.TraiterPassage), un article pris à l'écran, puis Valider, sur la base locale et un
' hôte posé par le test.
Public Class CafetTests

    Private Const HOTE As Integer = 9371
    Private Const CARTE As String = "937001"
    Private Const PRIX As Integer = 250
    ' La caisse en mode « self seul » sert le repas Self à toute heure.
    Private Shared ReadOnly Repas As Usage = Usage.Self

    ' Démarrage de la caisse comme Demarrage : EVROTEC (un lecteur PIC de la cafétéria, caisse 1, en
    ' mode self seul),
    ' données globales, fenêtre principale et son ticket.
    Private Shared Function Demarrer() As DriverPIC.CartePIC
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIACafetTests")
        Directory.CreateDirectory(Dossier)
        Dim Ts As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Ts.SetValue("sCheminLocal", Dossier)
        Ts.SetValue("sIpServerBDD", "127.0.0.1")
        Ts.SetValue("sPortServerBDD", "5432")
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "EVROTEC.CFG"))
        For Each kv As String() In {New String() {"sCheminLocal", Dossier}, New String() {"bCheminReseau", "False"},
                                    New String() {"iPortIpLocal", "5432"}, New String() {"iCFTModeFonctionnement", CStr(CInt(ModeCafet.SelfSeul))},
                                    New String() {"GridPic_NbCarte", "1"}, New String() {"GridPic0_AdressePic", "1"},
                                    New String() {"GridPic0_Application", CStr(CInt(Appli.Cafeteria))}, New String() {"GridPic0_Active", "1"},
                                    New String() {"GridPic0_Borne", "1"}, New String() {"GridPic0_Type", "0"}}
            Cfg.SetValue(kv(0), kv(1))
        Next
        Variables._ConfigDir = Dossier
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitGlobalConfigEVROTEC("EVROTEC"))
        Cafet.modMain.ConfigBDD()
        Variables.User_Id = -99
        Assert.True(GlobalInit.InitGlobalData("Cafet"))
        Assert.True(Cafet.modMain.AnalyseConfigEVROTEC())
        Cafet.modMain.UsageActuel = Repas
        If Cafet.modMain.fMain Is Nothing Then
            Cafet.modMain.fMain = New Cafet.frmMain()
            ' Le ticket et la liste des passages comme InitControls les prépare (InitControls demande aussi sa configuration au
            ' boîtier TeamBox, absent ici, et le dit dans une boîte modale).
            Cafet.modMain.fMain.ctrlTicket.Init()
            Cafet.modMain.fMain.ctrlListePassage = New Cafet.TS_ListePassage()
            Cafet.modMain.fMain.ctrlListePassage.Init()
        End If
        Return CType(Cafet.modMain.Trans.CartesPIC(1), DriverPIC.CartePIC)
    End Function

    ' Un élève au solde de Solde, au tarif cafétéria du repas en cours, et un article à PRIX.
    Private Shared Sub PoserHote(ByVal Solde As Integer)
        Dim BDD = Variables.BDD
        Dim Sql() As String = {
            "INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (9374, '4117', 'Cafet essai'), (9377, '7067', 'Cafet essai')",
            "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (9374, 1, 9374, 20), (9377, 1, 9377, 20)",
            "INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib) VALUES (9371, 3, 37, 'Essai cafet')",
            "INSERT INTO TSC_Prix (Prix_Id, Tarif_Id, Prix_Borne, Prix_Montant, Prix_Usage) VALUES (9371, 9371, 255, 100, " & CInt(Repas) & ")",
            "INSERT INTO TSC_HoteTarif (Tarif_Id, Hote_Id) VALUES (9371, " & HOTE & ")",
            "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Carte2, Hote_Mode, Hote_Carte_Pass, Hote_Cas_Particulier, Hote_Fiche_Bloque, Hote_Supprime, Hote_Cache) " &
                "VALUES (" & HOTE & ", 1, 0, 'ESSAI', 'Cafet', " & CARTE & ", '', 0, False, False, False, False, False)",
            "INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id, HoteProfil_Self, HoteProfil_Reserve, HoteProfil_Forfait_Module) VALUES (9371, " & HOTE & ", 0, 0, 0)",
            "INSERT INTO TSF_DroitResto (DroitResto_Id, Appli_Id, DroitResto_En_Service, DroitResto_Borne) VALUES (9371, 3, True, 255)",
            "INSERT INTO TSF_DroitRestoGrille (DroitRestoGrille_Id, DroitResto_Id, DroitRestoGrille_Usage, DroitRestoGrille_Semaine, DroitRestoGrille_Lun, DroitRestoGrille_Mar, DroitRestoGrille_Mer, DroitRestoGrille_Jeu, DroitRestoGrille_Ven, DroitRestoGrille_Sam, DroitRestoGrille_Dim) " &
                "SELECT 9370 + s, 9371, " & CInt(Repas) & ", s, " & String.Join(", ", Enumerable.Repeat("repeat('1', 168)", 7)) & " FROM generate_series(0, 4) s",
            "INSERT INTO TSF_HoteDroitResto (Hote_Id, DroitResto_Id) VALUES (" & HOTE & ", 9371)",
            "INSERT INTO TSC_HoteCompteSolde (Compte_Id, Hote_Id, HoteCompteSolde_Solde) VALUES (9374, " & HOTE & ", " & Solde & ")",
            "INSERT INTO CFT_Article (Article_Id, Article_Nom, Article_Lib, Article_Nb_Points, Article_Prix_Revient, Article_Stock) VALUES (9371, 'Cafe', 'Café', " & PRIX & ", 50, 10)"}
        For Each s As String In Sql
            Assert.True(BDD.ExecuteCommand(s), BDD.ErrorMessage)
        Next
    End Sub

    Private Shared Sub Nettoyer()
        ' Un passage relance les minuteries de la caisse, dont la fenêtre n'est pas affichée ici.
        If Cafet.modMain.fMain IsNot Nothing Then
            For Each Minuterie As Timer In {Cafet.modMain.fMain.tmrScrut, Cafet.modMain.fMain.tmrRepas, Cafet.modMain.fMain.tmrReconnect, Cafet.modMain.fMain.tmrCloseMessage}
                Minuterie.Stop()
            Next
        End If
        Dim BDD = Variables.BDD
        For Each s As String In {
            "DELETE FROM CFT_Conso WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Hote_Id = " & HOTE & ")",
            "DELETE FROM TSC_JournalResto WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Hote_Id = " & HOTE & ")",
            "DELETE FROM TSC_Journal WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSC_HoteCompteSolde WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSF_Opposition WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSF_HoteDroitResto WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSF_DroitRestoGrille WHERE DroitResto_Id = 9371",
            "DELETE FROM TSF_DroitResto WHERE DroitResto_Id = 9371",
            "DELETE FROM TSF_HoteProfil WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSF_Hote WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSC_HoteTarif WHERE Tarif_Id = 9371",
            "DELETE FROM TSC_Prix WHERE Tarif_Id = 9371",
            "DELETE FROM TSC_Tarif WHERE Tarif_Id = 9371",
            "DELETE FROM TSC_CptAffect WHERE CptAffect_Id IN (9374, 9377)",
            "DELETE FROM TSC_Compte WHERE Compte_Id IN (9374, 9377)",
            "DELETE FROM CFT_Article WHERE Article_Id = 9371"}
            BDD.ExecuteCommand(s)
        Next
    End Sub

    Private Shared Function Compter(ByVal Sql As String) As Integer
        Dim ds As New DataSet
        Assert.True(Variables.BDD.ExecuteSelect(Sql, "N", ds), Variables.BDD.ErrorMessage)
        Return CInt(ds.Tables(0).Rows(0)(0))
    End Function

    Private Shared Function NbPassages() As Integer
        Return Compter("SELECT COUNT(*) FROM TSC_Journal INNER JOIN TSC_JournalResto USING (Journal_Id) WHERE Hote_Id = " & HOTE)
    End Function

    ' L'article tel que le bouton de l'écran le donne à frmMain.BoutonsCafet_Click.
    Private Shared Sub PrendreArticle()
        Dim e As New VELRELIA.ControlsLook.ArticleEventArgs With {.Article_Id = 9371, .Libelle = "Café", .Nom = "Cafe", .Nb_Points = PRIX, .Prix_Revient = 50}
        GetType(Cafet.frmMain).GetMethod("BoutonsCafet_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Cafet.modMain.fMain, New Object() {e})
    End Sub

    ' Un élève au solde suffisant prend un article : le passage est enregistré (journal, ligne de
    ' consommation) et son solde débité du ticket.
    <Fact>
    Public Sub ConviveServiEnregistreLePassage()
        Dim PIC As DriverPIC.CartePIC = Demarrer()
        Nettoyer()
        Try
            PoserHote(1000)
            Cafet.modFonctions.TraiterPassage(CARTE, "", PIC, False)
            Dim Aff = Cafet.modMain.fMain.Aff1
            Assert.True(Cafet.modMain.BorneCafet.PassageEnCours IsNot Nothing, Aff.MessageL1 & " / " & Aff.MessageL2)
            PrendreArticle()
            Dim Total As Integer = Cafet.modMain.fMain.ctrlTicket.TotalArgent
            Assert.Equal(PRIX, Total)
            ' Le bouton Valider (la fenêtre n'est pas montrée ici, PerformClick ne ferait rien).
            GetType(Cafet.frmMain).GetMethod("cmdValider_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Cafet.modMain.fMain, New Object() {Cafet.modMain.fMain.cmdValider, EventArgs.Empty})
            Assert.True(NbPassages() = 1, Aff.InfoL1 & " / " & Aff.MessageL1 & " / " & Aff.MessageL2)
            Assert.Equal(1, Compter("SELECT COUNT(*) FROM CFT_Conso INNER JOIN TSC_Journal USING (Journal_Id) WHERE Hote_Id = " & HOTE & " AND Article_Id = 9371"))
            Assert.Equal(1000 - PRIX, Journal.GetSoldeCompte(9374, HOTE))
        Finally
            Nettoyer()
        End Try
    End Sub

    ' Un élève en opposition : la caisse le refuse et n'enregistre rien.
    <Fact>
    Public Sub ConviveRefuseNEnregistreRien()
        Dim PIC As DriverPIC.CartePIC = Demarrer()
        Nettoyer()
        Try
            PoserHote(1000)
            Assert.True(Variables.BDD.ExecuteCommand("INSERT INTO TSF_Opposition (Opposition_Id, Hote_Id, Appli_Id, Opposition_Debut, Opposition_Raison, Opposition_Usage, Opposition_Borne) " &
                                                    "VALUES (9371, " & HOTE & ", 3, CURRENT_DATE, 'Essai', 0, 0)"), Variables.BDD.ErrorMessage)
            Cafet.modFonctions.TraiterPassage(CARTE, "", PIC, False)
            Dim Aff = Cafet.modMain.fMain.Aff1
            Assert.Contains("pposition", Aff.MessageL1 & Aff.MessageL2, StringComparison.OrdinalIgnoreCase)
            Assert.Equal(0, NbPassages())
            Assert.Equal(1000, Journal.GetSoldeCompte(9374, HOTE))
        Finally
            Nettoyer()
        End Try
    End Sub

End Class
