Imports Xunit
Imports VELRELIA.Global

' 062 TSCompta sur la base locale, tel que le programme l'appelle : un encaissement simple saisi
' dans TS_Encaissement (le contrôle de frmEncaiss) et la clôture mensuelle de frmOR.
Public Class ComptaTests

    Private Shared Sub ConnecterBase()
        Dim Dossier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "VELRELIAComptaTests")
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
        GlobalInit.InitGlobalDroit()
    End Sub

    ' Un hôte, son compte client (classe 4) et une caisse (classe 5) de l'établissement 1.
    Private Shared Sub CreerHoteEtComptes()
        Dim BDD = Variables.BDD
        Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Carte) VALUES (990101, 1, 0, 0, 'ZZCOMPTA', 'Jean', 4301)"), BDD.ErrorMessage)
        Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib, Compte_Bloque) VALUES (990101, '4111', 'Self élèves', false), (990102, '5311', 'Caisse', false)"), BDD.ErrorMessage)
        Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_CompteEtab (Compte_Id, Etab_Id) VALUES (990101, 1), (990102, 1)"), BDD.ErrorMessage)
        Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_MoyPaiement (MoyPaiement_Id, MoyPaiement_Lib, MoyPaiement_Abreviation, Compte_Id) VALUES (990101, 'Espèces essai', 'Esp', 990102)"), BDD.ErrorMessage)
    End Sub

    Private Shared Sub Nettoyer()
        Dim BDD = Variables.BDD
        BDD.ExecuteDelete("DELETE FROM TSC_JournalEncaiss WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Hote_Id = 990101))")
        BDD.ExecuteDelete("DELETE FROM TSC_Journal WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Hote_Id = 990101)")
        BDD.ExecuteDelete("DELETE FROM TSC_HoteCompte WHERE Hote_Id = 990101")
        BDD.ExecuteDelete("DELETE FROM TSC_Or WHERE Or_Num >= 990101")
        BDD.ExecuteDelete("DELETE FROM TSC_DiskTG WHERE Hote_Id = 990101")
        BDD.ExecuteDelete("DELETE FROM TSC_MoyPaiement WHERE MoyPaiement_Id = 990101")
        BDD.ExecuteDelete("DELETE FROM TSC_CompteEtab WHERE Compte_Id IN (990101, 990102)")
        BDD.ExecuteDelete("DELETE FROM TSC_Compte WHERE Compte_Id IN (990101, 990102)")
        BDD.ExecuteDelete("DELETE FROM TSF_Hote WHERE Hote_Id = 990101")
    End Sub

    Private Shared Function Valeur(ByVal Sql As String) As Object
        Dim ds As New DataSet
        Assert.True(Variables.BDD.ExecuteSelect(Sql, "V", ds), Variables.BDD.ErrorMessage)
        If ds.Tables("V").Rows.Count = 0 Then Return Nothing
        Return ds.Tables("V").Rows(0)(0)
    End Function

    Private Shared Function Membre(ByVal Objet As Object, ByVal Nom As String) As Object
        Return Objet.GetType().GetProperty(Nom, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Objet)
    End Function

    ' Encaissement simple comme frmEncaiss le valide : 12,50 en espèces sur le compte de l'hôte
    ' écrit la pièce (crédit du compte client, débit de la caisse), sa ligne TSC_JournalEncaiss,
    ' et le solde de l'hôte monte d'autant.
    <Fact>
    Public Sub EncaissementSimple()
        ConnecterBase()
        Nettoyer()
        CreerHoteEtComptes()
        Try
            Using f As New Windows.Forms.Form
                Dim ctrl As New VELRELIA.TSCompta.TS_Encaissement
                f.Controls.Add(ctrl)
                f.Show()
                ctrl.TypeEncaissement = Journal.TypeEncaiss.Aucun
                ctrl.HoteId = 990101
                ctrl.HoteNomPrenom = "ZZCOMPTA Jean"
                ctrl.HoteElecom = TypeHote.Eleve
                ctrl.Etab_Id = 1
                ctrl.Charger()
                ctrl.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout
                ctrl.AjouterEncaissement()

                Dim grd As Object = Membre(ctrl, "grdSaisieEncaiss")
                grd.Rows(0).Cells("Compte_Id").Value = 990101
                grd.Rows(0).Cells("Journal_Mnt_Credit").Value = "12,50"
                Membre(ctrl, "cboMoyPaiement").Value = 990102
                ctrl.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout
                ctrl.ValideEncaissement()
                f.Close()
            End Using

            Assert.Equal(1250L, CLng(Valeur("SELECT SUM(Journal_Mnt_Credit) FROM TSC_Journal WHERE Hote_Id = 990101 AND Compte_Id = 990101")))
            Assert.Equal(1250L, CLng(Valeur("SELECT SUM(Journal_Mnt_Debit) FROM TSC_Journal WHERE Compte_Id = 990102 AND Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Hote_Id = 990101)")))
            Assert.Equal(1L, CLng(Valeur("SELECT COUNT(*) FROM TSC_JournalEncaiss WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Hote_Id = 990101))")))
            Assert.Equal(1250, Journal.GetSoldeCompte(990101, 990101))
        Finally
            Nettoyer()
        End Try
    End Sub

    ' Clôture d'un mois comme frmOR la lance : refusée tant qu'un fichier TG attend, puis la
    ' BFM et l'ordre de recettes du mois sont créés, la pièce y est rattachée et le solde de fin
    ' de mois du compte de l'hôte est arrêté ; la pièce ne se propose plus à la clôture.
    <Fact>
    Public Sub ClotureMensuelle()
        ConnecterBase()
        Nettoyer()
        CreerHoteEtComptes()
        Dim BDD = Variables.BDD
        Dim bEtabCompta As Boolean = CLng(Valeur("SELECT COUNT(*) FROM TSC_EtabCompta WHERE Etab_Id = 1")) = 0
        Try
            If bEtabCompta Then Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_EtabCompta (EtabCompta_Id, Etab_Id, EtabCompta_Num_Bfm) VALUES (990101, 1, 7)"), BDD.ErrorMessage)
            Dim NumBfm As Integer = CInt(Valeur("SELECT EtabCompta_Num_Bfm FROM TSC_EtabCompta WHERE Etab_Id = 1"))
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_Journal (Journal_Id, Hote_Id, Journal_Piece, Journal_Acte, Journal_Mnt_Credit, Journal_Mnt_Debit, Compte_Id, Journal_Date_Heure, Journal_Date_Heure_Action) VALUES " &
                "(990101, 990101, 990101, 1001, 800, 0, 990101, '2000-03-10 10:00', '2000-03-10 10:00'), " &
                "(990102, Null, 990101, 1001, 0, 800, 990102, '2000-03-10 10:00', '2000-03-10 10:00')"), BDD.ErrorMessage)
            Assert.Equal(990101L, CLng(Valeur(Journal.GetRequetePieceToCloture(#3/1/2000#, #3/31/2000#, 1))))

            Dim Mois As New List(Of Date) From {#3/1/2000#}
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_DiskTG (DiskTG_Id, Hote_Id, Compte_Id, DiskTG_Date, DiskTG_Mnt, DiskTG_Prelevement) VALUES (990101, 990101, 990101, '2000-03-20', 100, true)"), BDD.ErrorMessage)
            Dim Refus As New Journal.DetailCloture(Mois, 1, Nothing, "")
            Assert.False(Journal.IsCloturePossible(Refus))
            Assert.Contains("prélèvement", Refus.Error)
            BDD.ExecuteDelete("DELETE FROM TSC_DiskTG WHERE Hote_Id = 990101")

            Dim Cloture As New Journal.DetailCloture(Mois, 1, Nothing, "")
            Cloture.NumOr = 990101
            Assert.True(Journal.IsCloturePossible(Cloture), Cloture.Error)
            Journal.Cloture(Cloture)
            Assert.Equal("", Cloture.Error)

            Dim Bfm_Id As Object = Valeur("SELECT Bfm_Id FROM TSC_Or WHERE Or_Num = 990101 AND Etab_Id = 1 AND Or_Date = '2000-03-31'")
            Assert.NotNull(Bfm_Id)
            Assert.Equal(CLng(NumBfm), CLng(Valeur("SELECT Bfm_Num FROM TSC_Bfm WHERE Bfm_Id = " & Bfm_Id)))
            Assert.Equal(NumBfm + 1, CInt(Valeur("SELECT EtabCompta_Num_Bfm FROM TSC_EtabCompta WHERE Etab_Id = 1")))
            Assert.Equal(2L, CLng(Valeur("SELECT COUNT(*) FROM TSC_Journal WHERE Journal_Piece = 990101 AND Bfm_Id = " & Bfm_Id & " AND Or_Id = (SELECT Or_Id FROM TSC_Or WHERE Or_Num = 990101)")))
            Assert.Equal(800L, CLng(Valeur("SELECT HoteCompte_Solde FROM TSC_HoteCompte WHERE Hote_Id = 990101 AND Compte_Id = 990101 AND HoteCompte_Date = '2000-03-31'")))
            Assert.Null(Valeur(Journal.GetRequetePieceToCloture(#3/1/2000#, #3/31/2000#, 1)))
        Finally
            BDD.ExecuteDelete("DELETE FROM TSC_Bfm WHERE Bfm_Id IN (SELECT Bfm_Id FROM TSC_Or WHERE Or_Num >= 990101)")
            Nettoyer()
            If bEtabCompta Then
                BDD.ExecuteDelete("DELETE FROM TSC_EtabCompta WHERE EtabCompta_Id = 990101")
            Else
                BDD.ExecuteUpdate("UPDATE TSC_EtabCompta SET EtabCompta_Num_Bfm = EtabCompta_Num_Bfm - 1 WHERE Etab_Id = 1")
            End If
        End Try
    End Sub

    ' Avis d'absence de frmAvis : un hôte qui a droit au déjeuner du lundi et du mardi et n'est
    ' passé que le lundi est absent le mardi seulement (Resto.GetAbsentsRepas).
    <Fact>
    Public Sub AbsentsAuRepas()
        ConnecterBase()
        Nettoyer()
        CreerHoteEtComptes()
        Dim BDD = Variables.BDD
        Try
            Dim Grille As String = "REPEAT('1', 168)"
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_DroitResto (DroitResto_Id, Appli_Id, DroitResto_En_Service, DroitResto_Borne, DroitResto_Lib) VALUES (990101, " & CInt(Appli.Self) & ", true, 1, 'Essai')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_HoteDroitResto (DroitResto_Id, Hote_Id) VALUES (990101, 990101)"), BDD.ErrorMessage)
            For Each Jour As Date In {#3/6/2000#, #3/7/2000#}
                Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_DroitRestoGrille (DroitRestoGrille_Id, DroitResto_Id, DroitRestoGrille_Semaine, DroitRestoGrille_Usage, DroitRestoGrille_Lun, DroitRestoGrille_Mar, DroitRestoGrille_Mer, DroitRestoGrille_Jeu, DroitRestoGrille_Ven, DroitRestoGrille_Sam, DroitRestoGrille_Dim) " &
                    "SELECT NextId('TSF_DroitRestoGrille'), 990101, " & Resto.GetSemaine(Jour) & ", " & CInt(Usage.Dejeuner) & ", " & Grille & ", " & Grille & ", " & Grille & ", " & Grille & ", " & Grille & ", " & Grille & ", " & Grille &
                    " WHERE NOT EXISTS (SELECT 1 FROM TSF_DroitRestoGrille WHERE DroitResto_Id = 990101 AND DroitRestoGrille_Semaine = " & Resto.GetSemaine(Jour) & ")"), BDD.ErrorMessage)
            Next
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_Journal (Journal_Id, Hote_Id, Journal_Piece, Journal_Acte, Journal_Usage, Journal_Passage_Ok, Journal_Date_Heure, Journal_Date_Heure_Action) VALUES (990103, 990101, 990103, " & CInt(Acte.Self) & ", " & CInt(Usage.Dejeuner) & ", true, '2000-03-06 12:00', '2000-03-06 12:00')"), BDD.ErrorMessage)
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_JournalResto (JournalResto_Id, Journal_Id, JournalResto_Borne, JournalResto_Cft_Plateau) VALUES (990103, 990103, 1, true)"), BDD.ErrorMessage)

            Dim ds As DataSet = Resto.GetAbsentsRepas(#3/6/2000#, #3/7/2000#, Appli.Restaurant, CStr(CInt(Usage.Dejeuner)), " AND TSF_Hote.Hote_Id = 990101", Tri.Date_, "ASC", True, False, False, 0, False)
            Assert.NotNull(ds)
            Assert.Equal(1, ds.Tables(0).Rows.Count)
            Assert.Equal(#3/7/2000#, CDate(ds.Tables(0).Rows(0)("Jour")))
        Finally
            BDD.ExecuteDelete("DELETE FROM TSC_JournalResto WHERE JournalResto_Id = 990103")
            BDD.ExecuteDelete("DELETE FROM TSF_DroitRestoGrille WHERE DroitResto_Id = 990101")
            BDD.ExecuteDelete("DELETE FROM TSF_HoteDroitResto WHERE DroitResto_Id = 990101")
            BDD.ExecuteDelete("DELETE FROM TSF_DroitResto WHERE DroitResto_Id = 990101")
            Nettoyer()
        End Try
    End Sub

End Class
