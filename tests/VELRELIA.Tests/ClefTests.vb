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
        ModulesTests.Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990731, 1, 0, 0, 'ZZCLEF', 'Un')",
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
                 "DELETE FROM TSF_Hote WHERE Hote_Id = 990731")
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

    ' Onglet Clé, Prêter des clés (frmAttribuerHote) : l'hôte passé aux porteurs, Valider ; il a le
    ' premier exemplaire libre de la famille, l'autre reste libre.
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
                                                                      Ligne(ModulesTests.Ctrl(Of TS_Grid)(dlg, "grdHotes"), "Hote_Id", 990733)
                                                                      ModulesTests.Ctrl(Of Button)(dlg, "cmdAjouter").PerformClick()
                                                                      ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(dlg, "BoutonsAttribuerHote").PerformValiderClick()
                                                                      dlg.Close()
                                                                  End Sub)
                ModulesTests.Ouvrir(fMain, f)
                ModulesTests.Ctrl(Of UltraTabControl)(f, "tabClef").Tabs("Cle").Selected = True
                Application.DoEvents()
                Ligne(ModulesTests.Ctrl(Of TS_Grid)(f, "grdClefClef"), "FamilleClef_Id", 990731)
                ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdAttribuerHote").PerformClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(990732L, CLng(ModulesTests.Valeur("SELECT Clef_Id FROM GCL_Pret WHERE Hote_Id = 990733")))
            Assert.Equal({"Deux", "Un"}, ModulesTests.Ctrl(Of TS_Grid)(f, "grdClefHote").Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("Hote_Elepre").Value)).OrderBy(Function(x) x).ToArray)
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
    ' échue marquée, les portes de la clé choisie.
    <Fact>
    Public Sub ClefsDeLaFicheDeLHote()
        Preparer()
        ModulesTests.Executer("INSERT INTO GCL_Pret (Clef_Id, Hote_Id, Pret_Debut, Pret_Fin) VALUES (990731, 990731, CURRENT_DATE - 30, CURRENT_DATE - 1)")
        Dim Messages As New List(Of String)
        Dim fHote As New Form With {.Size = New Size(620, 600)}
        Dim Onglet As New VELRELIA.TSClef.TS_HoteClef
        Try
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
            End Using
            Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(Onglet, "grdHoteClef")
            Assert.Equal({"Clé essai"}, Textes(grd, "FamilleClef_Lib"))
            Assert.True(CBool(grd.Rows(0).Cells("Expire").Value))
            Assert.Equal({"Porte essai"}, Textes(ModulesTests.Ctrl(Of TS_Grid)(Onglet, "grdHotePorte"), "Porte_Lib"))
        Finally
            Onglet.Dispose()
            fHote.Dispose()
            Nettoyer()
        End Try
    End Sub

End Class
