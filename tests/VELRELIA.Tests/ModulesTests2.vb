Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid

' 075 et 073 : les cartes jetables et les prêts de clés, menés comme une personne le ferait, sur
' la base locale : les fenêtres comme 072 les ouvre (AfficherForm : création, ChargeFeuille).
Public Class ModulesTests2

    Private Shared Function Membre(ByVal Objet As Object, ByVal Nom As String) As Object
        Return Objet.GetType().GetProperty(Nom, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Objet)
    End Function

    Private Shared Sub NettoyerJet()
        Dim Pieces As String = "SELECT Journal_Piece FROM TSC_Journal WHERE Jet_Id IN (SELECT Jet_Id FROM TSF_Jet WHERE JetDistrib_Id = 990751)"
        ModulesTests.Executer("DELETE FROM TSC_JournalEncaiss WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece IN (" & Pieces & "))",
                 "DELETE FROM TSC_Journal WHERE Journal_Piece IN (" & Pieces & ")",
                 "DELETE FROM TSF_Quota WHERE Jet_Id IN (SELECT Jet_Id FROM TSF_Jet WHERE JetDistrib_Id = 990751)",
                 "DELETE FROM TSF_Jet WHERE JetDistrib_Id = 990751",
                 "DELETE FROM TSF_JetDistrib WHERE JetDistrib_Id = 990751",
                 "DELETE FROM TSC_Prix WHERE Tarif_Id = 990751", "DELETE FROM TSC_Tarif WHERE Tarif_Id = 990751",
                 "DELETE FROM TSC_MoyPaiement WHERE MoyPaiement_Id = 990751",
                 "DELETE FROM TSC_CptAffect WHERE CptAffect_Id = 990751",
                 "DELETE FROM TSC_CompteEtab WHERE Compte_Id IN (990751, 990752)",
                 "DELETE FROM TSC_Compte WHERE Compte_Id IN (990751, 990752)")
    End Sub

    ' 075, fenêtre Cartes jetables (mnuFichierJET), onglet Fiche : Ajouter une série de trois
    ' cartes (le distributeur, le tarif du self, un déjeuner), Valider ; elles sont activées
    ' (TSF_Jet, leur quota). Puis Vendre la carte en cours, payée en espèces, Valider : la vente est
    ' au journal de caisse (TSC_Journal, TSC_JournalEncaiss), au prix de la carte sur son compte.
    <Fact>
    Public Sub CartesJetablesActiveesPuisUneVendue()
        ' frmJet_Load lit l'application KtkReveil, que la base de départ n'a pas.
        Dim Ktk As Integer = CInt(Appli.KtkReveil)
        ModulesTests.Demarrer()
        ModulesTests.Executer("INSERT INTO TSF_Appli (Appli_Id, Appli_Lib) SELECT " & Ktk & ", 'KtkReveil' WHERE NOT EXISTS (SELECT 1 FROM TSF_Appli WHERE Appli_Id = " & Ktk & ")")
        ' Le self est une application installée (la liste des applications des cartes n'en montre pas d'autres).
        Dim Azip As Object = ModulesTests.Valeur("SELECT Appli_Azip FROM TSF_Appli WHERE Appli_Id = 1")
        ModulesTests.Executer("UPDATE TSF_Appli SET Appli_Azip = 'SELF' WHERE Appli_Id = 1 AND COALESCE(Appli_Azip, '') = ''")
        Assert.True(GlobalInit.InitGlobalData("TS", True))
        NettoyerJet()
        ModulesTests.Executer("INSERT INTO TSF_JetDistrib (JetDistrib_Id, JetDistrib_Lib, Etab_Id) VALUES (990751, 'Distrib essai', 1)",
                 "INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib, Tarif_CJ) VALUES (990751, 1, 99, 'CJ essai', true)",
                 "INSERT INTO TSC_Prix (Prix_Id, Tarif_Id, Prix_Borne, Prix_Montant, Prix_Usage) VALUES (990751, 990751, 0, 450, " & CInt(Usage.Dejeuner) & ")",
                 "INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib, Compte_Bloque) VALUES (990751, '4119', 'Self jetables', false), (990752, '5311', 'Caisse', false)",
                 "INSERT INTO TSC_CompteEtab (Compte_Id, Etab_Id) VALUES (990751, 1), (990752, 1)",
                 "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (990751, 1, 990751, " & CInt(CompteAffecte.SelfJetables) & ")",
                 "INSERT INTO TSC_MoyPaiement (MoyPaiement_Id, MoyPaiement_Lib, MoyPaiement_Abreviation, Compte_Id) VALUES (990751, 'Espèces essai', 'Esp', 990752)")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSJet.frmJet
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                          If TypeOf dlg Is VELRELIA.TSJet.frmJetVente Then
                                                              Dim cmd As Control = dlg.Controls.Find("cmdVendreCarteEnCours", True)(0)
                                                              If Not cmd.Enabled Then Messages.Add("frmJetVente sans la carte en cours") : dlg.Close() : Return
                                                              CType(cmd, Object).PerformClick()
                                                          Else
                                                              Messages.Add(dlg.GetType.Name)
                                                              dlg.Close()
                                                          End If
                                                      End Sub)
                ModulesTests.Ouvrir(fMain, f)
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabJet").Tabs("Fiche").Selected = True
                Application.DoEvents()
                Dim Boutons As TS_BoutonsEditDetail = ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsFicheCJ")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Dim Debut As Integer = CInt(ModulesTests.Ctrl(Of Control)(f, "txtCarteDebut").Text)
                ModulesTests.Ctrl(Of Control)(f, "txtCarteFin").Text = (Debut + 2).ToString
                CType(ModulesTests.Ctrl(Of Control)(f, "cboDistributeur"), Object).Value = 990751
                CType(ModulesTests.Ctrl(Of Control)(f, "cboUsage"), Object).Value = CInt(Usage.Dejeuner).ToString
                Dim cboTarif As Object = ModulesTests.Ctrl(Of Control)(f, "cboTarifCJ")
                cboTarif.Value = "990751;" & CInt(Usage.Dejeuner) & ";0"
                CType(ModulesTests.Ctrl(Of Control)(f, "dtLimiteValidite"), Object).Value = Today.AddMonths(1)
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal(3L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Jet INNER JOIN TSF_Quota ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id WHERE JetDistrib_Id = 990751 AND Jet_Cj BETWEEN " & Debut & " AND " & (Debut + 2) & " AND Quota_Qte = 1 AND Jet_Active IS NOT NULL")))

                ' La vente de la carte en cours, payée en espèces.
                CType(ModulesTests.Ctrl(Of Control)(f, "cmdVente"), Object).PerformClick()
                Application.DoEvents()
                Dim Encaiss As VELRELIA.TSCompta.TS_Encaissement = ModulesTests.Ctrl(Of VELRELIA.TSCompta.TS_Encaissement)(f, "ctrlEncaissement")
                Dim grd As Object = Membre(Encaiss, "grdSaisieEncaiss")
                grd.Rows(0).Cells("Compte_Id").Value = 990751
                grd.Rows(0).Cells("Journal_Mnt_Credit").Value = "4,50"
                Membre(Encaiss, "cboMoyPaiement").Value = 990752
                Boutons.PerformValiderClick()
                Application.DoEvents()
            End Using

            Dim JetVendu As Object = ModulesTests.Valeur("SELECT TSC_Journal.Jet_Id FROM TSC_Journal INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id WHERE TSC_Journal.Jet_Id IN (SELECT Jet_Id FROM TSF_Jet WHERE JetDistrib_Id = 990751)")
            Assert.NotNull(JetVendu)
            Assert.Equal(450L, CLng(ModulesTests.Valeur("SELECT SUM(Journal_Mnt_Credit) FROM TSC_Journal WHERE Compte_Id = 990751 AND Jet_Id = " & JetVendu.ToString)))
        Finally
            f.Dispose()
            fMain.Dispose()
            NettoyerJet()
            If IsDBNull(Azip) OrElse CStr(Azip).Trim = "" Then ModulesTests.Executer("UPDATE TSF_Appli SET Appli_Azip = NULL WHERE Appli_Id = 1")
            ModulesTests.Executer("DELETE FROM TSF_Appli WHERE Appli_Id = " & Ktk & " AND Appli_Lib = 'KtkReveil'")
        End Try
    End Sub

End Class
