Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSEtiquette

' 009 : les étiquettes des cartes, les étiquettes d'adresse et l'impression des cartes, menées
' comme une personne le ferait depuis Editions > Etiquettes (072 : AfficherForm, Hote_Id), sur la
' base locale ; l'aperçu avant impression est relu page par page.
Public Class EtiquetteTests

    Private Shared Sub Nettoyer()
        ModulesTests.Executer("DELETE FROM TSF_HoteMemo WHERE Hote_Id BETWEEN 990901 AND 990903",
                              "DELETE FROM TSF_Hote WHERE Hote_Id BETWEEN 990901 AND 990903",
                              "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id BETWEEN 990901 AND 990903")
    End Sub

    ''' <summary>Trois hôtes aux cartes 909001 à 909003, le premier avec l'adresse de ses deux responsables.</summary>
    Private Shared Function Preparer() As String
        ModulesTests.Demarrer()
        Nettoyer()
        ModulesTests.Executer("INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Erecld, HoteInfos_Erelcom, HoteInfos_Erenom_Bis) VALUES " &
                              "(990901, 'ZZPARENT', 'Paul', '1 rue des Lilas', '67000', 'Strasbourg', 'ZZAUTRE'), (990902, NULL, NULL, NULL, NULL, NULL, NULL), (990903, NULL, NULL, NULL, NULL, NULL, NULL)",
                              "INSERT INTO TSF_Hote (Hote_Id, HoteInfos_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Carte2) VALUES " &
                              "(990901, 990901, 1, 0, 0, 'ZZETIQ', 'Anne', 909001, 'A1B2'), (990902, 990902, 1, 0, 1, 'ZZETIQ', 'Bruno', 909002, NULL), (990903, 990903, 1, 1, 2, 'ZZETIQ', 'Carla', 909003, NULL)")
        ' Les réglages partent de ceux par défaut (pas encore de fichier Etiquette.xml).
        Dim Fichier As String = Variables.AppDir & "\Editions\Etiquette.xml"
        If File.Exists(Fichier) Then File.Delete(Fichier)
        Return Fichier
    End Function

    ''' <summary>Comme Editions > Etiquettes : la fenêtre, puis l'hôte de la fiche active (aucune ici).</summary>
    Private Shared Function Ouvrir(ByVal fMain As Form) As frmEtiquette
        Dim f As New frmEtiquette
        ModulesTests.Ouvrir(fMain, f)
        f.Hote_Id = -1
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub Onglets(ByVal f As frmEtiquette, ByVal Etiquette As String, ByVal Page As String)
        ModulesTests.Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabEtiquette").Tabs(Etiquette).Selected = True
        Application.DoEvents()
        ModulesTests.Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabCarte").Tabs(Page).Selected = True
        Application.DoEvents()
    End Sub

    ''' <summary>Mise en page : Modifier, les champs choisis ajoutés dans l'ordre, Valider.</summary>
    Private Shared Sub MettreEnPage(ByVal f As frmEtiquette, ByVal Etiquette As String, ByVal ParamArray Champs() As Integer)
        Onglets(f, Etiquette, "MiseEnPage")
        ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsMiseEnPageCarte").PerformModifierClick()
        Dim Dispo As ListBox = ModulesTests.Ctrl(Of ListBox)(f, "lstChampsDispoCarte")
        For Each Champ As Integer In Champs
            Dispo.SelectedIndex = Champ - 1
            CType(ModulesTests.Ctrl(Of Control)(f, "cmdAjouterChampsCarte"), Object).PerformClick()
        Next
        ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsMiseEnPageCarte").PerformValiderClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Edition : l'option choisie, puis Imprimer ; les pages de l'aperçu qui s'ouvre sont relevées,
    ''' puis il est fermé. Les autres boîtes sont relevées dans Messages.
    ''' </summary>
    Private Shared Function Imprimer(ByVal f As frmEtiquette, ByVal Etiquette As String, ByVal Messages As List(Of String), ByVal Choix As Action, Optional ByVal Impression As List(Of String) = Nothing) As List(Of Bitmap)
        Dim Pages As List(Of Bitmap) = Nothing
        Dim Avant As Integer
        Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                                 Dim Apercu As Infragistics.Win.Printing.UltraPrintPreviewDialog = TryCast(dlg, Infragistics.Win.Printing.UltraPrintPreviewDialog)
                                                                 If Apercu IsNot Nothing Then
                                                                     If Apercu.Pages Is Nothing Then Return
                                                                     Pages = Apercu.Pages
                                                                 Else
                                                                     Messages.Add(dlg.GetType.Name)
                                                                 End If
                                                                 dlg.Close()
                                                             End Sub)
            Onglets(f, Etiquette, "Edition")
            Choix()
            Avant = Messages.Count
            CType(ModulesTests.Ctrl(Of Control)(f, "cmdImprimerCarte"), Object).PerformClick()
            Application.DoEvents()
        End Using
        If Impression IsNot Nothing Then Impression.AddRange(Messages.Skip(Avant))
        Return Pages
    End Function

    ''' <summary>Les hôtes que la fenêtre a choisis pour l'impression, dans leur ordre.</summary>
    Private Shared Function Hotes(ByVal f As frmEtiquette) As String()
        Dim ds As DataSet = CType(GetType(frmEtiquette).GetField("dsHote", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), DataSet)
        Return ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Hote_Elepre"))).ToArray
    End Function

    Private Shared Function Encre(ByVal Page As Bitmap) As Boolean
        For i As Integer = 0 To Page.Width - 1 Step 2
            For j As Integer = 0 To Page.Height - 1 Step 2
                If Page.GetPixel(i, j).GetBrightness() < 0.5 Then Return True
            Next
        Next
        Return False
    End Function

    Private Shared Sub Saisir(ByVal f As frmEtiquette, ByVal Nom As String, ByVal Valeur As Object)
        CType(ModulesTests.Ctrl(Of Control)(f, Nom), Object).Value = Valeur
    End Sub

    ' Etiquettes des cartes : la mise en page (tous les champs, repas compris) enregistrée dans
    ' Etiquette.xml, puis les cartes 909001 à 909003 (de la carte... à la carte...) triées par
    ' numéro : une planche, les trois hôtes dans l'ordre, sans erreur de lecture d'un champ.
    <Fact>
    Public Sub EtiquettesDesCartesDUneSerie()
        Dim Fichier As String = Preparer()
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As frmEtiquette = Nothing
        Try
            f = Ouvrir(fMain)
            Dim Champs As Integer() = [Enum].GetValues(GetType(ChampsEtiquetteCarte)).Cast(Of Integer).Reverse.ToArray
            MettreEnPage(f, "Carte", Champs)
            Assert.Equal(Champs.Select(Function(c) c.ToString).ToArray, New ParamEtiquette(Fichier).ListeChampsCarte.Cast(Of Object).Select(Function(c) CStr(c)).ToArray)

            Dim Pages As List(Of Bitmap) = Imprimer(f, "Carte", Messages, Sub()
                                                                              CType(ModulesTests.Ctrl(Of Control)(f, "optEditionCarte"), Object).CheckedIndex = 1
                                                                              Saisir(f, "txtBorne1Carte", 909001)
                                                                              Saisir(f, "txtBorne2Carte", 909003)
                                                                              CType(ModulesTests.Ctrl(Of Control)(f, "cboTriCarte"), Object).DataValue = Tri.NumCarte
                                                                          End Sub)
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal({"Anne", "Bruno", "Carla"}, Hotes(f))
            Assert.True(Encre(Assert.Single(Pages)))
        Finally
            If f IsNot Nothing Then f.Dispose()
            fMain.Dispose()
            Nettoyer()
            If File.Exists(Fichier) Then File.Delete(Fichier)
        End Try
    End Sub

    ' Etiquettes d'adresse : la mise en page (responsable, adresse, code postal et ville),
    ' l'hôte de la fiche ouverte (Fiche en cours) ; une étiquette, à l'adresse de son responsable.
    <Fact>
    Public Sub EtiquetteDAdresseDeLHoteDeLaFiche()
        Dim Fichier As String = Preparer()
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As frmEtiquette = Nothing
        Try
            f = Ouvrir(fMain)
            MettreEnPage(f, "Adresse", ChampsEtiquetteAdresse.HoteInfos_Erenom, ChampsEtiquetteAdresse.HoteInfos_Erepre, ChampsEtiquetteAdresse.HoteInfos_Ereadr1,
                         ChampsEtiquetteAdresse.HoteInfos_Erecld, ChampsEtiquetteAdresse.HoteInfos_Erelcom, ChampsEtiquetteAdresse.HoteInfos_Erenom_Bis)
            ' Le second responsable est refusé avec le premier.
            Assert.Equal({"3", "4", "5", "8", "7"}, New ParamEtiquette(Fichier).ListeChampsAdresse.Cast(Of Object).Select(Function(c) CStr(c)).ToArray)

            f.Hote_Id = 990901
            Dim Pages As List(Of Bitmap) = Imprimer(f, "Adresse", Messages, Sub() CType(ModulesTests.Ctrl(Of Control)(f, "optEditionCarte"), Object).CheckedIndex = 3)
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal({"Anne"}, Hotes(f))
            Assert.True(Encre(Assert.Single(Pages)))
        Finally
            If f IsNot Nothing Then f.Dispose()
            fMain.Dispose()
            Nettoyer()
            If File.Exists(Fichier) Then File.Delete(Fichier)
        End Try
    End Sub

    ' Impression des cartes : l'onglet n'est là que si le site a l'application Impression carte ;
    ' les cartes 909001 et 909003 (série "909001;909003"), une carte par page. Sans la police du
    ' code-barre, chaque carte le dit et reste blanche.
    <Fact>
    Public Sub ImpressionDesCartesDUneListe()
        Dim Fichier As String = Preparer()
        Dim Azip As Object = ModulesTests.Valeur("SELECT Appli_Azip FROM TSF_Appli WHERE Appli_Id = " & CInt(Appli.ImpressionCarte))
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As frmEtiquette = Nothing
        Try
            ModulesTests.Executer("UPDATE TSF_Appli SET Appli_Azip = NULL WHERE Appli_Id = " & CInt(Appli.ImpressionCarte))
            Assert.True(GlobalInit.InitGlobalData("TS", True))
            f = Ouvrir(fMain)
            Assert.False(ModulesTests.Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabEtiquette").Tabs("ImpressionCarte").Visible)
            f.Dispose()

            ModulesTests.Executer("UPDATE TSF_Appli SET Appli_Azip = 'CARTE' WHERE Appli_Id = " & CInt(Appli.ImpressionCarte))
            Assert.True(GlobalInit.InitGlobalData("TS", True))
            f = Ouvrir(fMain)
            Dim Police As Boolean = New Font("3 of 9 Barcode", 10).Name = "3 of 9 Barcode"
            Dim Impression As New List(Of String)
            Dim Pages As List(Of Bitmap) = Imprimer(f, "ImpressionCarte", Messages, Sub() Saisir(f, "txtSerieCarte", "909001;909003"), Impression)
            Assert.Equal({"Anne", "Carla"}, Hotes(f))
            Assert.Equal(2, Pages.Count)
            If Police Then
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.True(Encre(Pages(0)))
            Else
                Assert.Equal(2, Impression.Count)
                Assert.All(Messages, Sub(m) Assert.Contains("police de code-barre", m))
            End If
        Finally
            If f IsNot Nothing Then f.Dispose()
            fMain.Dispose()
            Nettoyer()
            If File.Exists(Fichier) Then File.Delete(Fichier)
            ModulesTests.Executer("UPDATE TSF_Appli SET Appli_Azip = " & If(IsDBNull(Azip) OrElse Azip Is Nothing, "NULL", "'" & CStr(Azip) & "'") & " WHERE Appli_Id = " & CInt(Appli.ImpressionCarte))
        End Try
    End Sub

    ' Liste d'une série de cartes : les hôtes des cartes 909001 à 909003 (série "909001-909003"),
    ' dans l'édition 5001 montrée par l'aperçu des éditions.
    <Fact>
    Public Sub ListeDUneSerieDeCartes()
        Dim Fichier As String = Preparer()
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As frmEtiquette = Nothing
        Dim Lignes As String() = Nothing
        Try
            f = Ouvrir(fMain)
            Onglets(f, "Carte", "Edition")
            CType(ModulesTests.Ctrl(Of Control)(f, "optEditionCarte"), Object).CheckedIndex = 4
            Saisir(f, "txtListeSerieCarte", "909001-909003")
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                                     If TypeOf dlg Is VELRELIA.Crystal.frmCrystal Then
                                                                         Lignes = CType(dlg, VELRELIA.Crystal.frmCrystal).Pages.SelectMany(Function(p) p).Where(Function(l) l.Style = VELRELIA.Crystal.frmCrystal.StyleLigne.Donnee).Select(Function(l) String.Join(" ", l.Cellules)).ToArray
                                                                     Else
                                                                         Messages.Add(dlg.GetType.Name)
                                                                     End If
                                                                     dlg.Close()
                                                                 End Sub)
                CType(ModulesTests.Ctrl(Of Control)(f, "cmdImprimerCarte"), Object).PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal(3, Lignes.Length)
            Assert.Contains(Lignes, Function(l) l.Contains("Carla") AndAlso l.Contains("909003"))
        Finally
            If f IsNot Nothing Then f.Dispose()
            fMain.Dispose()
            Nettoyer()
            If File.Exists(Fichier) Then File.Delete(Fichier)
        End Try
    End Sub

End Class
