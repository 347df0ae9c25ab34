Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

' 073 : la gestion des clés, menée comme une personne le ferait, sur la base locale : frmClef comme
' 072 l'ouvre (AfficherForm : création, ChargeFeuille), l'onglet Clés de la fiche comme frmHote
' le charge.
Public Class ClefTests

    ' Un hôte, un bâtiment et sa porte, une famille de deux clés qui ouvre la porte.
    Private Shared Sub Preparer()
        ModulesTests.Demarrer()
        Nettoyer()
        ModulesTests.Executer("INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_EreAdr1, HoteInfos_EreCld, HoteInfos_EreLCom) VALUES (990731, '1 rue des Clés', '67000', 'STRASBOURG')",
                 "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, HoteInfos_Id) VALUES (990731, 1, 0, 0, 'ZZCLEF', 'Un', 990731)",
                 "INSERT INTO GCL_Batiment (Batiment_Id, Etab_Id, Batiment_Lib) VALUES (990731, 1, 'Bât essai')",
                 "INSERT INTO GCL_Porte (Porte_Id, Batiment_Id, Porte_Lib) VALUES (990731, 990731, 'Porte essai'), (990732, 990731, 'Porte essai 2')",
                 "INSERT INTO GCL_CategorieClef (CategorieClef_Id, CategorieClef_Lib) VALUES (990731, 'Cat essai')",
                 "INSERT INTO GCL_FournisseurClef (FournisseurClef_Id, FournisseurClef_Lib) VALUES (990731, 'Fourn essai')",
                 "INSERT INTO GCL_FamilleClef (FamilleClef_Id, FournisseurClef_Id, CategorieClef_Id, FamilleClef_Lib, FamilleClef_Quantite, FamilleClef_Prix) VALUES (990731, 990731, 990731, 'Clé essai', 2, 0)",
                 "INSERT INTO GCL_Clef (Clef_Id, FamilleClef_Id, Clef_Etat) VALUES (990731, 990731, 4), (990732, 990731, 4)",
                 "INSERT INTO GCL_Open (FamilleClef_Id, Porte_Id) VALUES (990731, 990731)")
    End Sub

    Private Shared Sub Nettoyer()
        Dim Familles As String = "SELECT FamilleClef_Id FROM GCL_FamilleClef WHERE FamilleClef_Lib LIKE 'Clé essai%'"
        ModulesTests.Executer("DELETE FROM GCL_Pret WHERE Hote_Id = 990731 OR Clef_Id IN (SELECT Clef_Id FROM GCL_Clef WHERE FamilleClef_Id IN (" & Familles & "))",
                 "DELETE FROM GCL_Open WHERE FamilleClef_Id IN (" & Familles & ") OR Porte_Id IN (SELECT Porte_Id FROM GCL_Porte WHERE Porte_Lib LIKE 'Porte essai%')",
                 "DELETE FROM GCL_Clef WHERE FamilleClef_Id IN (" & Familles & ")",
                 "DELETE FROM GCL_FamilleClef WHERE FamilleClef_Lib LIKE 'Clé essai%'",
                 "DELETE FROM GCL_Porte WHERE Porte_Lib LIKE 'Porte essai%'",
                 "DELETE FROM GCL_Batiment WHERE Batiment_Lib LIKE 'Bât essai%'",
                 "DELETE FROM GCL_CategorieClef WHERE CategorieClef_Lib LIKE 'Cat essai%'",
                 "DELETE FROM GCL_FournisseurClef WHERE FournisseurClef_Lib LIKE 'Fourn essai%'",
                 "DELETE FROM TSF_Hote WHERE Hote_Id = 990731", "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id = 990731")
    End Sub

    ' Onglet Hôte : l'hôte qui détient une clé, la clé, la porte qu'elle ouvre.
    <Fact>
    Public Sub HoteSesClefsEtSesPortes()
        Preparer()
        ModulesTests.Executer("INSERT INTO GCL_Pret (Clef_Id, Hote_Id, Pret_Debut) VALUES (990731, 990731, CURRENT_DATE)")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Dim grdHote As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(f, "grdHoteHote")
                Dim Ligne As UltraGridRow = grdHote.Rows.Cast(Of UltraGridRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = 990731)
                grdHote.Selected.Rows.Clear()
                Ligne.Selected = True
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Dim grdClef As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(f, "grdHoteClef")
            Assert.Equal({"Clé essai"}, grdClef.Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("FamilleClef_Lib").Value)).ToArray)
            Assert.Equal({"Porte essai"}, ModulesTests.Ctrl(Of TS_Grid)(f, "grdHotePorte").Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("Porte_Lib").Value)).ToArray)
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    Private Shared Function Ligne(ByVal grd As TS_Grid, ByVal Colonne As String, ByVal Valeur As Integer) As UltraGridRow
        Dim Row As UltraGridRow = grd.Rows.Cast(Of UltraGridRow).First(Function(r) CInt(r.Cells(Colonne).Value) = Valeur)
        grd.Selected.Rows.Clear()
        Row.Selected = True
        Row.Activate()
        Application.DoEvents()
        Return Row
    End Function

    Private Shared Function Textes(ByVal grd As TS_Grid, ByVal Colonne As String) As String()
        Return grd.Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells(Colonne).Value)).ToArray
    End Function

    ' Onglet Hôte, Attribuer une clé (frmAttribuerClef, ouvert en modification) : la clé choisie
    ' dans les clés disponibles, Ajouter, Valider ; le prêt du premier exemplaire libre est
    ' enregistré (GCL_Pret) et l'onglet le montre.
    <Fact>
    Public Sub ClefAttribueeAUnHote()
        Preparer()
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                                      If Not TypeOf dlg Is VELRELIA.TSClef.frmAttribuerClef Then Messages.Add(dlg.GetType.Name) : dlg.Close() : Return
                                                                      Ligne(ModulesTests.Ctrl(Of TS_Grid)(dlg, "grdClefsDispos"), "FamilleClef_Id", 990731)
                                                                      ModulesTests.Ctrl(Of Button)(dlg, "cmdAjouter").PerformClick()
                                                                      ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(dlg, "BoutonsAttribuerClef").PerformValiderClick()
                                                                      dlg.Close()
                                                                  End Sub)
                ModulesTests.Ouvrir(fMain, f)
                Ligne(ModulesTests.Ctrl(Of TS_Grid)(f, "grdHoteHote"), "Hote_Id", 990731)
                ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdAttribuerClef").PerformClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(990731L, CLng(ModulesTests.Valeur("SELECT Clef_Id FROM GCL_Pret WHERE Hote_Id = 990731 AND Pret_Debut = CURRENT_DATE")))
            Assert.Equal({"Clé essai"}, Textes(ModulesTests.Ctrl(Of TS_Grid)(f, "grdHoteClef"), "FamilleClef_Lib"))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Onglet Clé, Prêter des clés (frmAttribuerHote) : le porteur rendu aux hôtes, un autre hôte
    ' passé aux porteurs, Valider ; la clé rendue est le premier exemplaire libre, le nouveau
    ' porteur l'a.
    <Fact>
    Public Sub FamilleDeClefPreteeAUnHote()
        Preparer()
        ModulesTests.Executer("INSERT INTO GCL_Pret (Clef_Id, Hote_Id, Pret_Debut) VALUES (990731, 990731, CURRENT_DATE)")
        ModulesTests.Executer("DELETE FROM TSF_Hote WHERE Hote_Id = 990733", "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990733, 1, 0, 0, 'ZZCLEF', 'Deux')")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                                      If Not TypeOf dlg Is VELRELIA.TSClef.frmAttribuerHote Then Messages.Add(dlg.GetType.Name) : dlg.Close() : Return
                                                                      Ligne(ModulesTests.Ctrl(Of TS_Grid)(dlg, "grdPorteurs"), "Hote_Id", 990731)
                                                                      ModulesTests.Ctrl(Of Button)(dlg, "cmdSupprimer").PerformClick()
                                                                      Ligne(ModulesTests.Ctrl(Of TS_Grid)(dlg, "grdHotes"), "Hote_Id", 990733)
                                                                      ModulesTests.Ctrl(Of Button)(dlg, "cmdAjouter").PerformClick()
                                                                      ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(dlg, "BoutonsAttribuerHote").PerformValiderClick()
                                                                      dlg.Close()
                                                                  End Sub)
                ModulesTests.Ouvrir(fMain, f)
                ModulesTests.Ctrl(Of UltraTabControl)(f, "tabClef").Tabs("Cle").Selected = True
                Application.DoEvents()
                Assert.Equal("Toutes les catégories", ModulesTests.Ctrl(Of UltraCombo)(f, "cboCategorie").Text)
                Ligne(ModulesTests.Ctrl(Of TS_Grid)(f, "grdClefClef"), "FamilleClef_Id", 990731)
                ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdAttribuerHote").PerformClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal("990731", CStr(ModulesTests.Valeur("SELECT string_agg(Hote_Id || ':' || Clef_Id, ',') FROM GCL_Pret WHERE Hote_Id IN (990731, 990733)")).Replace("990733:", ""))
            Assert.Equal({"Deux"}, Textes(ModulesTests.Ctrl(Of TS_Grid)(f, "grdClefHote"), "Hote_Elepre"))
        Finally
            f.Dispose()
            fMain.Dispose()
            ModulesTests.Executer("DELETE FROM GCL_Pret WHERE Hote_Id = 990733", "DELETE FROM TSF_Hote WHERE Hote_Id = 990733")
            Nettoyer()
        End Try
    End Sub

    ' Onglet Clé, Attribuer des portes (frmAttribuerPorte) : la deuxième porte passée aux portes
    ' accessibles, Valider ; la famille l'ouvre (GCL_Open), et l'onglet Porte le montre.
    <Fact>
    Public Sub PorteDonneeAUneFamilleDeClefs()
        Preparer()
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                                      If Not TypeOf dlg Is VELRELIA.TSClef.frmAttribuerPorte Then Messages.Add(dlg.GetType.Name) : dlg.Close() : Return
                                                                      Ligne(ModulesTests.Ctrl(Of TS_Grid)(dlg, "grdPortesNonAccess"), "Porte_Id", 990732)
                                                                      ModulesTests.Ctrl(Of Button)(dlg, "cmdAjouter").PerformClick()
                                                                      ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(dlg, "BoutonsAttribuerPorte").PerformValiderClick()
                                                                      dlg.Close()
                                                                  End Sub)
                ModulesTests.Ouvrir(fMain, f)
                Dim tab As UltraTabControl = ModulesTests.Ctrl(Of UltraTabControl)(f, "tabClef")
                tab.Tabs("Cle").Selected = True
                Application.DoEvents()
                Ligne(ModulesTests.Ctrl(Of TS_Grid)(f, "grdClefClef"), "FamilleClef_Id", 990731)
                ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdAttribuerPorte").PerformClick()
                Application.DoEvents()
                Assert.Equal({"Porte essai", "Porte essai 2"}, Textes(ModulesTests.Ctrl(Of TS_Grid)(f, "grdClefPorte"), "Porte_Lib"))
                ' Onglet Porte : les portes du bâtiment, les clés de la porte choisie.
                tab.Tabs("Porte").Selected = True
                Application.DoEvents()
                Ligne(ModulesTests.Ctrl(Of TS_Grid)(f, "grdPortePorte"), "Porte_Id", 990732)
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM GCL_Open WHERE FamilleClef_Id = 990731 AND Porte_Id = 990732")))
            Assert.Equal({"Clé essai"}, Textes(ModulesTests.Ctrl(Of TS_Grid)(f, "grdPorteClef"), "FamilleClef_Lib"))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Onglet Configuration, Clés : Ajouter une famille de trois clés à 1,50, Valider ; la famille
    ' et ses trois clés sont enregistrées. Puis Modifier la quantité à 1 : deux clés libres partent.
    <Fact>
    Public Sub FamilleDeClefsCreeeAvecSesClefs()
        Preparer()
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        Dim Famille As String = "(SELECT FamilleClef_Id FROM GCL_FamilleClef WHERE FamilleClef_Lib = 'Clé essai neuve')"
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                f.AfficheConfig()
                Application.DoEvents()
                ModulesTests.Ctrl(Of UltraTabControl)(f, "tabConfig").Tabs("Cle").Selected = True
                Application.DoEvents()
                Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(f, "grdConfigClef")
                Dim Boutons As TS_BoutonsEditDetail = ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsConfigClef")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Dim Row As UltraGridRow = grd.Rows(grd.Rows.Count - 1)
                ModulesTests.Ctrl(Of DataGridView)(grd, "grd").EditingControl.Text = "Clé essai neuve"
                Row.Cells("FournisseurClef_Id").Value = 990731
                Row.Cells("CategorieClef_Id").Value = 990731
                Row.Cells("FamilleClef_Quantite").Value = 3
                Row.Cells("FamilleClef_Prix").Value = "1,50"
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal(150L, CLng(ModulesTests.Valeur("SELECT FamilleClef_Prix FROM GCL_FamilleClef WHERE FamilleClef_Lib = 'Clé essai neuve'")))
                Assert.Equal(3L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM GCL_Clef WHERE Clef_Etat = " & CInt(EtatClef.Active) & " AND FamilleClef_Id = " & Famille)))

                Boutons.PerformModifierClick()
                Application.DoEvents()
                Ligne(grd, "FamilleClef_Id", CInt(ModulesTests.Valeur(Famille.Trim("("c, ")"c)))).Cells("FamilleClef_Quantite").Value = 1
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM GCL_Clef WHERE FamilleClef_Id = " & Famille)))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Onglet Configuration, Bâtiments puis Portes : Ajouter un bâtiment à l'établissement, Valider ;
    ' Ajouter une porte dans ce bâtiment, Valider ; les deux sont enregistrés.
    <Fact>
    Public Sub BatimentEtPorteCrees()
        Preparer()
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                f.AfficheConfig()
                Application.DoEvents()
                Dim tabConfig As UltraTabControl = ModulesTests.Ctrl(Of UltraTabControl)(f, "tabConfig")
                tabConfig.Tabs("Batiment").Selected = True
                Application.DoEvents()
                CType(ModulesTests.Ctrl(Of Control)(f, "cboEtabConfigBatiment"), Object).Value = 1
                Application.DoEvents()
                Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(f, "grdConfigBatiment")
                Dim Boutons As TS_BoutonsEditDetail = ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsConfigBatiment")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                ModulesTests.Ctrl(Of DataGridView)(grd, "grd").EditingControl.Text = "Bât essai neuf"
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Dim Batiment As Integer = CInt(ModulesTests.Valeur("SELECT Batiment_Id FROM GCL_Batiment WHERE Batiment_Lib = 'Bât essai neuf' AND Etab_Id = 1"))

                tabConfig.Tabs("Porte").Selected = True
                Application.DoEvents()
                grd = ModulesTests.Ctrl(Of TS_Grid)(f, "grdConfigPorte")
                Boutons = ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsConfigPorte")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                ModulesTests.Ctrl(Of DataGridView)(grd, "grd").EditingControl.Text = "Porte essai neuve"
                grd.Rows(grd.Rows.Count - 1).Cells("Batiment_Id").Value = Batiment
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal(CLng(Batiment), CLng(ModulesTests.Valeur("SELECT Batiment_Id FROM GCL_Porte WHERE Porte_Lib = 'Porte essai neuve'")))
            End Using
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Onglet Edition, Prêts : un prêt échu est listé, sa date de fin en rouge, et l'alerte des
    ' restitutions attendues est montrée.
    <Fact>
    Public Sub PretEchuSignaleDansLesEditions()
        Preparer()
        ModulesTests.Executer("INSERT INTO GCL_Pret (Clef_Id, Hote_Id, Pret_Debut, Pret_Fin) VALUES (990731, 990731, CURRENT_DATE - 30, CURRENT_DATE - 1)")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                f.AfficheEdit("Pret", 990731)
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(f, "grdEditionPret")
            Dim Row As UltraGridRow = grd.Rows.Cast(Of UltraGridRow).First(Function(r) CInt(r.Cells("Clef_Id").Value) = 990731)
            Assert.Equal("ZZCLEF Un", CStr(Row.Cells("Porteur").Value))
            Assert.Equal(Drawing.Color.Red, Row.Cells("Pret_Fin").Appearance.ForeColor)
            Assert.True(ModulesTests.Ctrl(Of Label)(f, "lblAlerteRestitutionsAttendues").Visible)
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Onglet Clés de la fiche (TS_HoteClef, comme frmHote le charge) : les clés de l'hôte, la clé
    ' échue marquée, les portes de la clé choisie ; Attestation : la lettre (modèles RTF 704 de
    ' EditionDir, écrits par l'éditeur RTF) est montrée dans l'aperçu avec la clé.
    <Fact>
    Public Sub ClefsDeLaFicheDeLHote()
        Preparer()
        ModulesTests.Executer("INSERT INTO GCL_Pret (Clef_Id, Hote_Id, Pret_Debut, Pret_Fin) VALUES (990731, 990731, CURRENT_DATE - 30, CURRENT_DATE - 1)")
        Dim Messages As New List(Of String)
        Dim fHote As New Form With {.Size = New Size(620, 600)}
        Dim Onglet As New VELRELIA.TSClef.TS_HoteClef
        Try
            For Each Modele As String In {"_Attestation", "_AttestationVisa"}
                System.IO.File.WriteAllText(Variables.EditionDir & "\704" & Modele & ".rtf", "{\rtf1 " & Modele & "}")
            Next
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                fHote.Controls.Add(Onglet)
                fHote.Show()
                Onglet.Hote_Id = 990731
                Onglet.Etab_Id = 1
                Onglet.Hote_EleCom = TypeHote.Eleve
                Onglet.Hote_NomPrenom = "ZZCLEF Un"
                Onglet.ChargeClef()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(Onglet, "grdHoteClef")
                Assert.Equal({"Clé essai"}, Textes(grd, "FamilleClef_Lib"))
                Assert.True(CBool(grd.Rows(0).Cells("Expire").Value))
                Assert.Equal({"Porte essai"}, Textes(ModulesTests.Ctrl(Of TS_Grid)(Onglet, "grdHotePorte"), "Porte_Lib"))
                ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(Onglet, "cmdEditionHoteClefAttestation").PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(Messages.Count = 1 AndAlso Messages(0) = "frmCrystal", String.Join(" | ", Messages))
            Assert.Contains("Clé essai", System.IO.File.ReadAllText(Variables.EditionDir & "\704.xml"))
        Finally
            Onglet.Dispose()
            fHote.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Onglet Edition, Hôtes : la liste des porteurs et de leurs clés, Imprimer ; l'aperçu
    ' (frmCrystal) montre le prêt écrit dans EditionDir\701.xml.
    <Fact>
    Public Sub ListeDesPorteursImprimee()
        Preparer()
        ModulesTests.Executer("INSERT INTO GCL_Pret (Clef_Id, Hote_Id, Pret_Debut) VALUES (990731, 990731, CURRENT_DATE)")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        Dim Apercu As String = ""
        Variables.fMain = New With {.ProgressBar = New ProgressBar}
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                                      If TypeOf dlg Is VELRELIA.Crystal.frmCrystal Then Apercu = System.IO.File.ReadAllText(Variables.EditionDir & "\701.xml")
                                                                      Messages.Add(dlg.GetType.Name)
                                                                      dlg.Close()
                                                                  End Sub)
                ModulesTests.Ouvrir(fMain, f)
                f.AfficheEdit()
                Application.DoEvents()
                ModulesTests.Ctrl(Of UltraTabControl)(f, "tabEdition").Tabs("Hote").Selected = True
                Application.DoEvents()
                CType(ModulesTests.Ctrl(Of Control)(f, "optEditionHote"), Object).Value = "HoteListeClefsDetenues"
                ModulesTests.Ctrl(Of TS_BoutonPrint)(f, "cmdEditionHoteImprimer").PerformClick()
                For i As Integer = 1 To 50
                    Application.DoEvents()
                    Threading.Thread.Sleep(100)
                    If Messages.Contains("frmCrystal") Then Exit For
                Next
            End Using
            Assert.Equal({"frmCrystal"}, Messages.Where(Function(m) m <> "frmStopTraitement").ToArray)
            Assert.Contains("Clé essai", Apercu)
        Finally
            Variables.fMain = Nothing
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Onglet Edition, Prêts : Détail du prêt choisi (frmAttribuerClef sur sa clé), Modifier, la
    ' date de retour, Valider ; elle est enregistrée (GCL_Pret), le début du prêt reste.
    <Fact>
    Public Sub DateDeRetourDuPretModifiee()
        Preparer()
        ModulesTests.Executer("INSERT INTO GCL_Pret (Clef_Id, Hote_Id, Pret_Debut) VALUES (990731, 990731, CURRENT_DATE - 3)")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                                      If Not TypeOf dlg Is VELRELIA.TSClef.frmAttribuerClef Then Messages.Add(dlg.GetType.Name) : dlg.Close() : Return
                                                                      Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(dlg, "grdClefsDetenues")
                                                                      Dim Boutons As TS_BoutonsEditDetail = ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(dlg, "BoutonsAttribuerClef")
                                                                      Boutons.PerformModifierClick()
                                                                      Ligne(grd, "Clef_Id", 990731).ChildBands(0).Rows(0).Cells("Pret_Fin").Value = Today.AddDays(10)
                                                                      grd.UpdateData()
                                                                      Boutons.PerformValiderClick()
                                                                      dlg.Close()
                                                                  End Sub)
                ModulesTests.Ouvrir(fMain, f)
                f.AfficheEdit("Pret", 990731)
                Application.DoEvents()
                ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdEditionPretDetailPret").PerformClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(Today.AddDays(10), CDate(ModulesTests.Valeur("SELECT Pret_Fin FROM GCL_Pret WHERE Hote_Id = 990731 AND Clef_Id = 990731")))
            Assert.Equal(Today.AddDays(-3), CDate(ModulesTests.Valeur("SELECT Pret_Debut FROM GCL_Pret WHERE Hote_Id = 990731 AND Clef_Id = 990731")))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Onglet Configuration, Clés : Supprimer une famille dont une clé est prêtée, Oui ; la
    ' suppression est refusée (le message le dit) et la famille reste.
    <Fact>
    Public Sub FamilleEnPretNonSupprimee()
        Preparer()
        ModulesTests.Executer("INSERT INTO GCL_Pret (Clef_Id, Hote_Id, Pret_Debut) VALUES (990731, 990731, CURRENT_DATE)")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSClef.frmClef
        ' La personne répond Oui à la confirmation ; les autres messages sont relevés.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each Boite As Form In Application.OpenForms.Cast(Of Form).Where(Function(b) b.Visible AndAlso b.Modal).ToList()
                                   Dim Oui As Button = Boite.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Yes" OrElse b.Text = "Oui")
                                   If Oui IsNot Nothing Then Oui.PerformClick() : Continue For
                                   Messages.Add(String.Join(" ", Boite.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                   Boite.Close()
                               Next
                           End Sub
        Try
            t.Start()
            ModulesTests.Ouvrir(fMain, f)
            f.AfficheConfig("Cle", 990731)
            Application.DoEvents()
            ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsConfigClef").PerformSupprimerClick()
            Application.DoEvents()
            Assert.Contains("des clés de ce type sont actuellement en prêt", String.Join(" | ", Messages))
            Assert.Equal(2L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM GCL_Clef WHERE FamilleClef_Id = 990731")))
        Finally
            t.Dispose()
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

End Class
