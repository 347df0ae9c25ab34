Imports Xunit
Imports VELRELIA.Global

' 070 Self : une carte présentée à la borne 1, traitée comme le programme la traite après le
' lecteur (modFonctions.TraiterPassage), sur la base locale et un hôte posé par le test.
Public Class SelfTests

    Private Const HOTE As Integer = 9701
    Private Const CARTE As String = "970001"
    Private Const PRIX As Integer = 350
    ' Le repas dont la plage horaire (créneaux de 5 minutes) couvre l'heure du test : le petit
    ' déjeuner de 5 h à 19 h, le déjeuner de 10 h à minuit.
    Private Shared ReadOnly Repas As Usage = If(Date.Now.Hour < 10, Usage.Petit_Dejeuner, Usage.Dejeuner)

    ' Démarrage du Self comme Demarrage : EVROTEC (un lecteur PIC, borne 1), données globales,
    ' écran, puis le repas en cours.
    Private Shared Function Demarrer() As DriverPIC.CartePIC
        Dim Dossier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "VELRELIASelfTests")
        System.IO.Directory.CreateDirectory(Dossier)
        Dim Ts As New VELRELIA.Config.XMLConfig(System.IO.Path.Combine(Dossier, "TS.CFG"))
        Ts.SetValue("sCheminLocal", Dossier)
        Ts.SetValue("sIpServerBDD", "127.0.0.1")
        Ts.SetValue("sPortServerBDD", "5432")
        Dim Cfg As New VELRELIA.Config.XMLConfig(System.IO.Path.Combine(Dossier, "EVROTEC.CFG"))
        For Each kv As String() In {New String() {"sCheminLocal", Dossier}, New String() {"bCheminReseau", "False"},
                                    New String() {"GridPic_NbCarte", "1"}, New String() {"GridPic0_AdressePic", "1"},
                                    New String() {"GridPic0_Application", "1"}, New String() {"GridPic0_Active", "1"},
                                    New String() {"GridPic0_Borne", "1"}, New String() {"GridPic0_Type", "0"}}
            Cfg.SetValue(kv(0), kv(1))
        Next
        Variables._ConfigDir = Dossier
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitGlobalConfigEVROTEC("EVROTEC"))
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)

        Self.modMain.LigneDeCmd = New Self.CommandLine
        Self.modMain.FICHIER_LOG = Dossier & "\LogSelf.txt"
        Self.modMain.BorneSelf.Clear()
        Dim Raison As String = ""
        Assert.True(Self.modMain.AnalyseConfigEVROTEC(Raison), Raison)
        Variables.User_Id = -99
        Assert.True(GlobalInit.InitGlobalData("Self"))
        Self.modMain.InitEcran()
        Self.modMain.UsageActuel = Repas
        ' Avant 5 h, aucun repas n'a de plage : la borne est mise hors plage horaire (son interrupteur).
        Self.modMain.PlageHoraireActive = Date.Now.Hour >= 5
        Self.modMain.FichierRepas.SetNomFicRepas(False)
        ' Limite de couverts de la borne, comme frmMain_Load (ChargeLimiteCouvert) la lit.
        Self.modMain.HtLimiteCouvert = New Hashtable From {{1, Resto.GetLimiteCouvert(Appli.Self, Repas, 1, Date.Now.DayOfWeek)}}
        Return CType(Self.modMain.Trans.CartesPIC(1), DriverPIC.CartePIC)
    End Function

    ' Un élève au solde de Solde, au tarif de PRIX au déjeuner sur toutes les bornes.
    Private Shared Sub PoserHote(ByVal Solde As Integer)
        Dim BDD = Variables.BDD
        Dim Sql() As String = {
            "INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (9704, '4117', 'Self essai'), (9707, '7067', 'Self essai')",
            "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (9704, 1, 9704, 10), (9707, 1, 9707, 10)",
            "INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib) VALUES (9701, 1, 97, 'Essai self')",
            "INSERT INTO TSC_Prix (Prix_Id, Tarif_Id, Prix_Borne, Prix_Montant, Prix_Usage) VALUES (9701, 9701, 255, " & PRIX & ", " & CInt(Repas) & ")",
            "INSERT INTO TSC_HoteTarif (Tarif_Id, Hote_Id) VALUES (9701, " & HOTE & ")",
            "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Carte2, Hote_Mode, Hote_Carte_Pass, Hote_Cas_Particulier, Hote_Fiche_Bloque, Hote_Supprime, Hote_Cache) " &
                "VALUES (" & HOTE & ", 1, 0, 'ESSAI', 'Self', " & CARTE & ", '', 0, False, False, False, False, False)",
            "INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id, HoteProfil_Self, HoteProfil_Reserve, HoteProfil_Forfait_Module) VALUES (9701, " & HOTE & ", 0, 0, 0)",
            "INSERT INTO TSF_DroitResto (DroitResto_Id, Appli_Id, DroitResto_En_Service, DroitResto_Borne) VALUES (9701, 1, True, 255)",
            "INSERT INTO TSF_DroitRestoGrille (DroitRestoGrille_Id, DroitResto_Id, DroitRestoGrille_Usage, DroitRestoGrille_Semaine, DroitRestoGrille_Lun, DroitRestoGrille_Mar, DroitRestoGrille_Mer, DroitRestoGrille_Jeu, DroitRestoGrille_Ven, DroitRestoGrille_Sam, DroitRestoGrille_Dim) " &
                "SELECT 9700 + s, 9701, " & CInt(Repas) & ", s, " & String.Join(", ", Enumerable.Repeat("repeat('1', 168)", 7)) & " FROM generate_series(0, 4) s",
            "INSERT INTO TSF_HoteDroitResto (Hote_Id, DroitResto_Id) VALUES (" & HOTE & ", 9701)",
            "INSERT INTO TSC_HoteCompteSolde (Compte_Id, Hote_Id, HoteCompteSolde_Solde) VALUES (9704, " & HOTE & ", " & Solde & ")"}
        For Each s As String In Sql
            Assert.True(BDD.ExecuteCommand(s), BDD.ErrorMessage)
        Next
    End Sub

    Private Shared Sub Nettoyer()
        Dim BDD = Variables.BDD
        For Each s As String In {
            "DELETE FROM TSC_JournalResto WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Hote_Id = " & HOTE & ")",
            "DELETE FROM TSC_Journal WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSC_HoteCompteSolde WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSF_Opposition WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSF_HoteDroitResto WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSF_DroitRestoGrille WHERE DroitResto_Id = 9701",
            "DELETE FROM TSF_DroitResto WHERE DroitResto_Id = 9701",
            "DELETE FROM TSF_HoteProfil WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSF_Hote WHERE Hote_Id = " & HOTE,
            "DELETE FROM TSC_HoteTarif WHERE Tarif_Id = 9701",
            "DELETE FROM TSC_Prix WHERE Tarif_Id = 9701",
            "DELETE FROM TSC_Tarif WHERE Tarif_Id = 9701",
            "DELETE FROM TSC_CptAffect WHERE CptAffect_Id IN (9704, 9707)",
            "DELETE FROM TSC_Compte WHERE Compte_Id IN (9704, 9707)"}
            BDD.ExecuteCommand(s)
        Next
    End Sub

    Private Shared Function NbPassages() As Integer
        Dim ds As New DataSet
        Assert.True(Variables.BDD.ExecuteSelect("SELECT COUNT(*) FROM TSC_Journal INNER JOIN TSC_JournalResto USING (Journal_Id) WHERE Hote_Id = " & HOTE, "N", ds), Variables.BDD.ErrorMessage)
        Return CInt(ds.Tables(0).Rows(0)(0))
    End Function

    ' La carte d'un élève au solde suffisant : passage enregistré au journal, solde débité du prix.
    <Fact>
    Public Sub CartePresenteeEnregistreLePassage()
        Dim PIC As DriverPIC.CartePIC = Demarrer()
        Nettoyer()
        Try
            PoserHote(1000)
            Self.modFonctions.TraiterPassage(CARTE, "", PIC, False)
            Dim Aff As Self.TS_PassageHote = Self.modMain.HtCtrlAff(1)
            Assert.True(NbPassages() = 1, Aff.InfoL1 & " / " & Aff.MessageL1 & " / " & Aff.MessageL2)
            Assert.Equal(1000 - PRIX, Journal.GetSoldeCompte(9704, HOTE))
        Finally
            Nettoyer()
        End Try
    End Sub

    ' Sans solde, puis en opposition : rien n'est enregistré, et l'écran dit pourquoi.
    <Fact>
    Public Sub PassageRefuseNEnregistreRien()
        Dim PIC As DriverPIC.CartePIC = Demarrer()
        Nettoyer()
        Try
            PoserHote(0)
            Self.modFonctions.TraiterPassage(CARTE, "", PIC, False)
            Dim Aff As Self.TS_PassageHote = Self.modMain.HtCtrlAff(1)
            Assert.Equal(0, NbPassages())
            Assert.Contains("solde", Aff.MessageL1 & " / " & Aff.MessageL2, StringComparison.OrdinalIgnoreCase)
            Assert.Equal(0, Journal.GetSoldeCompte(9704, HOTE))

            Assert.True(Variables.BDD.ExecuteCommand("UPDATE TSC_HoteCompteSolde SET HoteCompteSolde_Solde = 1000 WHERE Hote_Id = " & HOTE))
            Assert.True(Variables.BDD.ExecuteCommand("INSERT INTO TSF_Opposition (Opposition_Id, Hote_Id, Appli_Id, Opposition_Debut, Opposition_Raison, Opposition_Usage, Opposition_Borne) " &
                                                    "VALUES (9701, " & HOTE & ", 1, CURRENT_DATE, 'Essai', 0, 0)"), Variables.BDD.ErrorMessage)
            Self.modMain.BorneSelf(1).PassageEnCours = Nothing
            Self.modFonctions.TraiterPassage(CARTE, "", PIC, False)
            Assert.Equal(0, NbPassages())
            Assert.Contains("pposition", Aff.MessageL1 & Aff.MessageL2, StringComparison.OrdinalIgnoreCase)
        Finally
            Nettoyer()
        End Try
    End Sub

End Class
