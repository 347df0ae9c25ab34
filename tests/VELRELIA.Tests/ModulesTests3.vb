Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid

' 011, 021, 027 : les articles à vendre, les sondages et les baux, menés comme une personne le
' ferait, sur la base locale : les fenêtres comme 072 les ouvre (AfficherForm : création,
' ChargeFeuille), les onglets de la fiche de l'hôte comme frmHote les charge.
Public Class ModulesTests3

    ' 011, onglet Articles à vendre de la fiche (frmHote) : Ajouter, deux cahiers dans la saisie de
    ' la vente (frmHoteConso) ; la vente est enregistrée (ART_Conso, TSC_Journal) et l'historique
    ' la montre.
    <Fact>
    Public Sub ArticleVenduAUnHoteSurSaFiche()
        ModulesTests.Demarrer()
        Dim Nettoyer As String() = {"DELETE FROM ART_Conso WHERE Article_Id = 990301", _
                                    "DELETE FROM TSC_Journal WHERE Hote_Id = 990301", _
                                    "DELETE FROM ART_Article WHERE Article_Id = 990301", _
                                    "DELETE FROM TSC_CptAffect WHERE CptAffect_Id IN (990301, 990302)", _
                                    "DELETE FROM TSC_Compte WHERE Compte_Id IN (990301, 990302)", _
                                    "DELETE FROM TSF_Hote WHERE Hote_Id = 990301"}
        ModulesTests.Executer(Nettoyer)
        ModulesTests.Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990301, 1, 0, 0, 'ZZARTICLE', 'Un')", _
                 "INSERT INTO ART_Article (Article_Id, Article_Code, Article_Nom, Article_Prix_Vente, Article_Prix_Revient, Tva_Id) VALUES (990301, 'ZZ301', 'Cahier', 250, 100, NULL)", _
                 "INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (990301, '4110', 'Élèves'), (990302, '7060', 'Ventes')", _
                 "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (990301, 1, 990301, " & CInt(CompteAffecte.ArticleAVendreEleves) & "), (990302, 1, 990302, " & CInt(CompteAffecte.ArticleAVendreEleves) & ")")
        Dim Messages As New List(Of String)
        Dim fHote As New Form With {.Size = New Size(620, 600)}
        Dim Onglet As New VELRELIA.TSArticleAVendre.TS_HoteArticleAVendre
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(f)
                                                          If TypeOf f Is VELRELIA.Forms.frmHoteConso Then
                                                              Dim grd As DataGridView = ModulesTests.Ctrl(Of DataGridView)(f, "grdArticle")
                                                              grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Article_Code").Value) = "ZZ301").Cells("Nb_Article").Value = 2
                                                              ModulesTests.Ctrl(Of Button)(f, "cmdOk").PerformClick()
                                                          Else
                                                              Messages.Add(f.GetType.Name)
                                                              f.Close()
                                                          End If
                                                      End Sub)
                fHote.Controls.Add(Onglet)
                fHote.Show()
                Onglet.Hote_Id = 990301
                Onglet.Etab_Id = 1
                Onglet.Hote_EleCom = TypeHote.Eleve
                Onglet.Hote_Mode = 0
                Onglet.ChargeArticleAVendre()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))

                ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(Onglet, "BoutonsArticleAVendreHistorique").PerformAjouterClick()
                Application.DoEvents()
            End Using

            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal(2L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM ART_Conso WHERE Article_Id = 990301 AND Conso_Prix_Vente = 250")))
            Assert.Equal(500L, CLng(ModulesTests.Valeur("SELECT SUM(Journal_Mnt_Debit) FROM TSC_Journal WHERE Hote_Id = 990301")))
            Assert.True(ModulesTests.Ctrl(Of TS_Grid)(Onglet, "grdArticleAVendreHistorique").Rows.Count > 0)
        Finally
            Onglet.Dispose()
            fHote.Dispose()
            ModulesTests.Executer(Nettoyer)
        End Try
    End Sub

    ' 021, fenêtre Sondages (mnuConfigSondage), onglet Configuration : Ajouter, le titre, la
    ' question, la période et deux réponses, Valider ; le sondage et ses réponses sont enregistrés
    ' (SND_Sondage, SND_SondageReponse).
    <Fact>
    Public Sub SondageEnregistreAvecSesReponses()
        ModulesTests.Demarrer()
        Dim Nettoyer As String() = {"DELETE FROM SND_SondageReponse WHERE Sondage_Id IN (SELECT Sondage_Id FROM SND_Sondage WHERE Sondage_Titre = 'ZZSONDAGE')", _
                                    "DELETE FROM SND_Sondage WHERE Sondage_Titre = 'ZZSONDAGE'"}
        ModulesTests.Executer(Nettoyer)
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim fSondage As New VELRELIA.TSSondage.frmSondage
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, fSondage)
                fSondage.AfficheConfig()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))

                Dim Boutons As TS_BoutonsEditDetail = ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(fSondage, "BoutonsSondage")
                Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(fSondage, "grdSondage")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Dim Ligne As UltraGridRow = grd.Rows(grd.Rows.Count - 1)
                ' Le titre se tape dans la cellule que l'ajout a mise en saisie.
                ModulesTests.Ctrl(Of DataGridView)(grd, "grd").EditingControl.Text = "ZZSONDAGE"
                Ligne.Cells("Sondage_Question").Value = "Le menu vous plaît-il ?"
                Ligne.Cells("Sondage_DateDebut").Value = Today
                Ligne.Cells("Sondage_DateFin").Value = Today.AddDays(7)
                Ligne.ChildBands(0).Rows(0).Cells("SondageReponse_Lib").Value = "Oui"
                Application.DoEvents()
                Ligne.ChildBands(0).Rows(Ligne.ChildBands(0).Rows.Count - 1).Cells("SondageReponse_Lib").Value = "Non"
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
            End Using

            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal("Le menu vous plaît-il ?", CStr(ModulesTests.Valeur("SELECT Sondage_Question FROM SND_Sondage WHERE Sondage_Titre = 'ZZSONDAGE'")))
            Assert.Equal("Non,Oui", CStr(ModulesTests.Valeur("SELECT STRING_AGG(SondageReponse_Lib, ',' ORDER BY SondageReponse_Lib) FROM SND_SondageReponse WHERE Sondage_Id IN (SELECT Sondage_Id FROM SND_Sondage WHERE Sondage_Titre = 'ZZSONDAGE')")))
        Finally
            fSondage.Dispose()
            fMain.Dispose()
            ModulesTests.Executer(Nettoyer)
        End Try
    End Sub

    ' 027, fenêtre Baux (mnuConfigBail), onglet Affectations : le bail choisi, l'hôte sélectionné,
    ' Caution, 150,00 en espèces dans la saisie (frmDeposeCaution), Oui ; la caution est encaissée
    ' (TSC_Caution) au débit du moyen de paiement et au crédit du compte des cautions (TSC_Journal).
    <Fact>
    Public Sub CautionDeposeeSurUnHoteDuBail()
        ModulesTests.Demarrer()
        Dim Nettoyer As String() = {"DELETE FROM TSC_JournalEncaiss WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Caution_Id = 990501)", _
                                    "DELETE FROM TSC_Journal WHERE Caution_Id = 990501", _
                                    "DELETE FROM BAI_HoteBail WHERE Bail_Id = 990501", "DELETE FROM TSC_Caution WHERE Caution_Id = 990501", _
                                    "DELETE FROM BAI_Bail WHERE Bail_Id = 990501", "DELETE FROM TSF_Hote WHERE Hote_Id = 990501", _
                                    "DELETE FROM TSC_CptAffect WHERE CptAffect_Id = 990502", "DELETE FROM TSC_CompteEtab WHERE Compte_Id = 990501", _
                                    "DELETE FROM TSC_MoyPaiement WHERE MoyPaiement_Id = 990501", "DELETE FROM TSC_Compte WHERE Compte_Id IN (990501, 990502)"}
        ModulesTests.Executer(Nettoyer)
        ModulesTests.Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990501, 1, 0, 0, 'ZZBAIL', 'Un')", _
                 "INSERT INTO BAI_Bail (Bail_Id, Bail_Lib, Bail_Usage, Bail_Capacite) VALUES (990501, 'ZZ Chambre 1', -1, 2)", _
                 "INSERT INTO TSC_Caution (Caution_Id, Appli_Id, Hote_Id, Caution_Date_Enreg, Caution_Usage, Caution_Encaisse, Caution_Rendue) VALUES (990501, 14, 990501, now(), -1, False, False)", _
                 "INSERT INTO BAI_HoteBail (Bail_Id, Hote_Id, Caution_Id) VALUES (990501, 990501, 990501)", _
                 "INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (990501, '5310', 'Caisse'), (990502, '4190', 'Cautions')", _
                 "INSERT INTO TSC_MoyPaiement (MoyPaiement_Id, MoyPaiement_Lib, MoyPaiement_Abreviation, Compte_Id) VALUES (990501, 'Espèces', 'ESP', 990501)", _
                 "INSERT INTO TSC_CompteEtab (Compte_Id, Etab_Id) VALUES (990501, 1)", _
                 "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (990502, 1, 990502, " & CInt(CompteAffecte.Caution) & ")")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim fBail As New VELRELIA.TSBail.frmBail
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, fBail)
                fBail.AfficheConfig()
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(fBail, "tabBail").Tabs("Affectations").Selected = True
                Application.DoEvents()
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(fBail, "cboBailAffecte").Value = 990501
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(fBail, "grdAffectation")
                Assert.Equal(1, grd.Rows.Count)
                grd.Rows(0).Selected = True
            End Using

            ' La saisie de la caution, puis Oui à la confirmation.
            Dim Reponses As New Timer With {.Interval = 100}
            AddHandler Reponses.Tick, Sub()
                                          For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                              If Not f.Visible Then Continue For
                                              If TypeOf f Is VELRELIA.TSBail.frmDeposeCaution Then
                                                  Try
                                                      ModulesTests.Ctrl(Of Infragistics.Win.UltraWinEditors.UltraNumericEditor)(f, "txtMontant").Value = 150
                                                      ModulesTests.Ctrl(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(f, "cboMoyPaiement").Value = 990501
                                                      ModulesTests.Ctrl(Of TS_BoutonOk)(f, "cmdOk").PerformClick()
                                                  Catch ex As Exception
                                                      Messages.Add(ex.Message)
                                                      f.Close()
                                                  End Try
                                              ElseIf f.GetType.Name = "frmMessageBox" Then
                                                  Messages.Add(f.Controls.Find("cmdBouton1", True)(0).Text)
                                                  For Each n As String In {"cmdBouton1", "cmdBouton2", "cmdBouton3"}
                                                      Dim b As Button = CType(f.Controls.Find(n, True)(0), Button)
                                                      If b.Visible AndAlso b.Text = "Oui" Then b.PerformClick() : Exit For
                                                  Next
                                              ElseIf f.Modal Then
                                                  Messages.Add(f.GetType.Name & " " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                                  f.Close()
                                              End If
                                          Next
                                      End Sub
            Reponses.Start()
            Try
                ModulesTests.Ctrl(Of Button)(fBail, "cmdCaution").PerformClick()
                Application.DoEvents()
            Finally
                Reponses.Dispose()
            End Try

            Assert.Equal({"Oui"}, Messages.ToArray)
            Assert.True(CBool(ModulesTests.Valeur("SELECT Caution_Encaisse FROM TSC_Caution WHERE Caution_Id = 990501")))
            Assert.Equal(15000L, CLng(ModulesTests.Valeur("SELECT Journal_Mnt_Debit FROM TSC_Journal WHERE Caution_Id = 990501 AND Compte_Id = 990501")))
            Assert.Equal(15000L, CLng(ModulesTests.Valeur("SELECT Journal_Mnt_Credit FROM TSC_Journal WHERE Caution_Id = 990501 AND Compte_Id = 990502")))
        Finally
            fBail.Dispose()
            fMain.Dispose()
            ModulesTests.Executer(Nettoyer)
        End Try
    End Sub

End Class
