Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSGlobal
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

' 074 : les onglets Identité (responsables, photo), Événements et Documents de la fiche de l'hôte
' (frmHote), ouverte comme 072 l'ouvre (Fichier > Élèves), sur la base locale.
Public Class TSGlobalOngletsTests

    Private Const Dossier As String = "/tmp/VELRELIATSGlobalOnglets"

    ''' <summary>Un élève (ses infos et son mémo), et un dossier d'une photo et d'un document.</summary>
    Private Shared Sub Fixtures(ByVal Id As Integer, ByVal Nom As String)
        TSGlobalTests.Fixtures()
        Nettoyer(Id)
        ModulesTests.Executer(TSGlobalTests.Hote(Id, Nom), _
                              "INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Creation, HoteInfos_LastModif) VALUES (" & Id & ", CURRENT_DATE, CURRENT_DATE)", _
                              "INSERT INTO TSF_HoteMemo (HoteMemo_Id, Hote_Id) VALUES (" & Id & ", " & Id & ")", _
                              "UPDATE TSF_Hote SET HoteInfos_Id = " & Id & ", Hote_Carte = " & (Id - 990000) & " WHERE Hote_Id = " & Id)
        Directory.CreateDirectory(Dossier)
        Using img As New Bitmap(20, 24)
            img.Save(Path.Combine(Dossier, "ZZONG.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        File.WriteAllText(Path.Combine(Dossier, "ZZONG.txt"), "Certificat")
    End Sub

    Private Shared Sub Nettoyer(ByVal Id As Integer)
        ModulesTests.Executer("DELETE FROM TSF_Document WHERE Hote_Id = " & Id, "DELETE FROM TSF_EventFiche WHERE Hote_Id = " & Id, _
                              "DELETE FROM TSF_HoteMemo WHERE HoteMemo_Id = " & Id, "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id = " & Id, _
                              "DELETE FROM TSF_HoteProfil WHERE Hote_Id = " & Id, "DELETE FROM TSF_Hote WHERE Hote_Id = " & Id)
        If Directory.Exists(Dossier) Then Directory.Delete(Dossier, True)
    End Sub

    Private Shared Function Champ(Of T)(ByVal f As Object, ByVal Nom As String) As T
        Return TSGlobalTests.Champ(Of T)(f, Nom)
    End Function

    ''' <summary>Fichier > Élèves : la fiche s'ouvre, sur l'élève demandé (onglet Identité, Général).</summary>
    Private Shared Function OuvrirFiche(ByVal fMain As Form, ByVal Id As Integer) As frmHote
        Dim f As New frmHote
        f.Hote_EleCom = TypeHote.Eleve
        ModulesTests.Ouvrir(fMain, f)
        f.ChargeHote(1, Id)
        Application.DoEvents()
        Assert.Equal(Id, f.Hote_Id)
        Return f
    End Function

    ''' <summary>
    ''' Conduit les boîtes : dans un choix de fichier (OpenFileDialog), la personne tape le chemin du
    ''' fichier et Ouvrir ; dans la boîte de la photo (Forms.frmPhoto), Parcourir puis, la photo
    ''' montrée, OK ; une question reçoit Oui ; les autres boîtes sont relevées et fermées.
    ''' </summary>
    Private Shared Function Boites(ByVal Messages As List(Of String), ByVal Fichier As String) As Timer
        Dim Parcouru As Boolean = False
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each dlg As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not dlg.Visible OrElse Not dlg.Modal Then Continue For
                                   If TypeOf dlg Is VELRELIA.Forms.frmPhoto Then
                                       Dim Ok As Button = Champ(Of Button)(dlg, "cmdOk")
                                       If Ok.Enabled Then Ok.PerformClick() Else If Not Parcouru Then dlg.BeginInvoke(New MethodInvoker(AddressOf Champ(Of Button)(dlg, "cmdParcourir").PerformClick))
                                       Parcouru = True
                                       Continue For
                                   End If
                                   Dim Nom As ComboBox = Tous(dlg).OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                   Dim Ouvrir As Button = TSGlobalTests.AllButtons(dlg).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Ouvrir" OrElse b.Text.Replace("&", "") = "Open")
                                   If Nom IsNot Nothing AndAlso Ouvrir IsNot Nothing Then
                                       Nom.Text = Fichier
                                       Ouvrir.PerformClick()
                                       Continue For
                                   End If
                                   Messages.Add(dlg.GetType.Name & ": " & String.Join(" ", TSGlobalTests.Textes(dlg)))
                                   Dim Oui As Button = TSGlobalTests.AllButtons(dlg).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Oui")
                                   If Oui IsNot Nothing Then Oui.PerformClick() Else dlg.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Tous(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Tous(x)))
    End Function

    ''' <summary>La personne clique le bouton du champ qui porte cette clé.</summary>
    Private Shared Sub BoutonDuChamp(ByVal Editeur As UltraTextEditor, ByVal Cle As String)
        Dim Evenement As [Delegate] = CType(GetType(UltraTextEditor).GetField("EditorButtonClickEvent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Editeur), [Delegate])
        Dim Bouton As Object = Editeur.ButtonsRight.Cast(Of Object).First(Function(b) CStr(CallByName(b, "Key", CallType.Get)) = Cle)
        Evenement.DynamicInvoke(Editeur, New EditorButtonEventArgs(Bouton, Editeur))
        Application.DoEvents()
    End Sub

    ' Fiche de l'élève, onglet Identité, Modifier : le premier responsable saisi, la photo choisie
    ' (bouton Photo du champ, boîte de la photo, Parcourir, OK), Valider : le responsable est écrit
    ' (TSF_HoteInfos) et le chemin de la photo aussi (TSF_Hote) ; Permuter les responsables les
    ' échange et l'écrit.
    <Fact>
    Public Sub IdentiteResponsableEtPhoto()
        Fixtures(991101, "ZZONGIDENT")
        Dim Photo As String = Path.Combine(Dossier, "ZZONG.jpg")
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As frmHote = Nothing
        Try
            Using t As Timer = Boites(Messages, Photo)
                f = OuvrirFiche(fMain, 991101)
                Dim Identite As TS_HoteIdentite = Champ(Of TS_HoteIdentite)(f, "ctrlHoteIdentite")
                TSGlobalTests.Clic(f, "cmdModifierHote")
                Champ(Of UltraTextEditor)(Identite, "txtEreNom").Text = "ZZONGPARENT"
                Champ(Of UltraTextEditor)(Identite, "txtErePre").Text = "marie"
                Champ(Of UltraTextEditor)(Identite, "txtEreAdr1").Text = "1 rue des Lilas"
                Champ(Of UltraTextEditor)(Identite, "txtEreCld").Text = "67000"
                Champ(Of UltraTextEditor)(Identite, "txtErelCom").Text = "Strasbourg"
                BoutonDuChamp(Champ(Of UltraTextEditor)(Identite, "txtPhoto"), "Photo")
                Assert.Equal(Photo, Identite.GetTxtPhoto)
                TSGlobalTests.Clic(f, "cmdValiderHote")
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal("ZZONGPARENT Marie 67000 Strasbourg", CStr(ModulesTests.Valeur("SELECT CONCAT_WS(' ', HoteInfos_EreNom, HoteInfos_ErePre, TRIM(HoteInfos_EreCld), HoteInfos_ErelCom) FROM TSF_HoteInfos WHERE HoteInfos_Id = 991101")))
                Assert.Equal(Photo, CStr(ModulesTests.Valeur("SELECT COALESCE(Hote_Photo, '') FROM TSF_Hote WHERE Hote_Id = 991101")))
                ' Permuter : le premier responsable devient le second.
                TSGlobalTests.Clic(f, "cmdModifierHote")
                GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Champ(Of LinkLabel)(Identite, "lnkPermuteResponsable"), {New LinkLabelLinkClickedEventArgs(Nothing)})
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal("ZZONGPARENT", CStr(ModulesTests.Valeur("SELECT HoteInfos_EreNom_Bis FROM TSF_HoteInfos WHERE HoteInfos_Id = 991101")))
        Finally
            If f IsNot Nothing Then f.Dispose()
            fMain.Dispose()
            Nettoyer(991101)
            TSGlobalTests.Nettoyer()
        End Try
    End Sub

    ' Fiche de l'élève, Modifier, le nom changé, Valider : l'onglet Événements liste le changement.
    <Fact>
    Public Sub EvenementsDeLaFiche()
        Fixtures(991102, "ZZONGEVT")
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As frmHote = Nothing
        Try
            Using t As Timer = Boites(Messages, "")
                f = OuvrirFiche(fMain, 991102)
                TSGlobalTests.Clic(f, "cmdModifierHote")
                Champ(Of UltraTextEditor)(f, "txtEleNom").Text = "ZZONGEVTB"
                TSGlobalTests.Clic(f, "cmdValiderHote")
                Champ(Of UltraTabControl)(f, "tabGeneral").Tabs("Evenement").Selected = True
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Dim grd As TS_Grid = Champ(Of TS_Grid)(f, "grdEvenFiche")
            Assert.Contains(grd.Rows.Cast(Of UltraGridRow), Function(r) CInt(r.Cells("EventFiche_Acte").Value) = CInt(Acte.ModifNom) AndAlso CStr(r.Cells("EventFiche_Detail").Value).EndsWith("ZZONGEVTB"))
        Finally
            If f IsNot Nothing Then f.Dispose()
            fMain.Dispose()
            Nettoyer(991102)
            TSGlobalTests.Nettoyer()
        End Try
    End Sub

    ' Fiche de l'élève, onglet Documents : Ajouter (le fichier choisi), un commentaire, Valider :
    ' le document est attaché (TSF_Document) et listé ; Supprimer (Oui) : il ne l'est plus.
    <Fact>
    Public Sub DocumentAttacheEtRetire()
        Fixtures(991103, "ZZONGDOC")
        Dim Document As String = Path.Combine(Dossier, "ZZONG.txt")
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As frmHote = Nothing
        Try
            Using t As Timer = Boites(Messages, Document)
                f = OuvrirFiche(fMain, 991103)
                Champ(Of UltraTabControl)(f, "tabGeneral").Tabs("Document").Selected = True
                Application.DoEvents()
                Dim Onglet As TS_HoteDocument = Champ(Of TS_HoteDocument)(f, "ctrlHoteDocument")
                Dim Boutons As TS_BoutonsEditDetail = Champ(Of TS_BoutonsEditDetail)(Onglet, "BoutonsHoteDocument")
                Dim grd As TS_Grid = Champ(Of TS_Grid)(Onglet, "grdHoteDocument")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Assert.Equal(Document, CStr(grd.Rows(grd.Rows.Count - 1).Cells("Document_Fichier").Value))
                TSGlobalTests.QuitterCellule(grd)
                grd.Rows(grd.Rows.Count - 1).Cells("Document_Commentaire").Value = "ZZONG certificat"
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Document WHERE Hote_Id = 991103 AND Document_Fichier = '" & Document & "' AND Document_Commentaire = 'ZZONG certificat'")))
                Assert.Equal(1, grd.Rows.Count)
                grd.Rows(0).Selected = True
                Boutons.PerformSupprimerClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 1, String.Join(" | ", Messages))
            End Using
            Assert.Equal(0L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Document WHERE Hote_Id = 991103")))
        Finally
            If f IsNot Nothing Then f.Dispose()
            fMain.Dispose()
            Nettoyer(991103)
            TSGlobalTests.Nettoyer()
        End Try
    End Sub

End Class
