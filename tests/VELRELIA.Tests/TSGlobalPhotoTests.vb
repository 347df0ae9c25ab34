Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.TSGlobal

' 074 : les photos (frmPhoto) et les cartes (frmCarte) des hôtes, que le menu Spécial de 072
' (frmMain.MenuTS_ToolClick) ouvre, sur la base locale, ouvertes comme 072 les ouvre.
Public Class TSGlobalPhotoTests

    Private Const Dossier As String = "/tmp/VELRELIATSGlobalPhoto"

    ''' <summary>Deux élèves d'une division (cartes 4711 et 4712) et un dossier de deux photos.</summary>
    Private Shared Sub Fixtures()
        ModulesTests.Demarrer()
        Nettoyer()
        ModulesTests.Executer("INSERT INTO TSF_Division (Division_Id, Etab_Id, Division_Divcod, Division_Lib, Division_Sortante) VALUES (990901, 1, 'ZZPHO', 'ZZPHO', false)")
        For Each h As Object() In {New Object() {990911, "ZZPHOUN", 4711}, New Object() {990912, "ZZPHODEUX", 4712}}
            ModulesTests.Executer("INSERT INTO TSF_HoteInfos (HoteInfos_Id) VALUES (" & h(0) & ")", _
                                  "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Division_Id, HoteInfos_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Supprime, Hote_Cache, Hote_Fiche_Bloque) VALUES (" & _
                                  h(0) & ", 1, 990901, " & h(0) & ", 0, " & CInt(Mode.Argent) & ", '" & h(1) & "', 'Bob', " & h(2) & ", false, false, false)")
        Next
        Directory.CreateDirectory(Dossier)
        For Each Nom As String In {"ZZPHOUN_BOB.jpg", "Autre.JPG"}
            Using img As New Bitmap(20, 24)
                img.Save(Path.Combine(Dossier, Nom), Imaging.ImageFormat.Jpeg)
            End Using
        Next
    End Sub

    Private Shared Sub Nettoyer()
        ModulesTests.Executer("DELETE FROM TSF_Hote WHERE Hote_Id IN (990911, 990912)", "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (990911, 990912)", _
                              "DELETE FROM TSF_Division WHERE Division_Id = 990901")
        If Directory.Exists(Dossier) Then Directory.Delete(Dossier, True)
    End Sub

    ''' <summary>
    ''' La fenêtre principale de TS (072) ne se montre pas sans démarrer (service, mise à jour,
    ''' connexion), et ses fenêtres filles ne se chargent (Load) ni ne prennent de clic qu'une fois
    ''' elle montrée : la fenêtre est ouverte comme AfficherForm l'ouvre (ModulesTests.Ouvrir), dans
    ''' celle de TSGlobalTests ; le test appelle ensuite ce que l'entrée de menu de 072 appelle.
    ''' </summary>
    Private Shared Function Ouvrir(Of T As {VELRELIA.Forms.FormTS, New})(ByVal fMain As Form) As T
        Dim f As New T
        ModulesTests.Ouvrir(fMain, f)
        Return f
    End Function

    Private Shared Function Champ(Of T)(ByVal f As Object, ByVal Nom As String) As T
        Return TSGlobalTests.Champ(Of T)(f, Nom)
    End Function

    ''' <summary>Attend, en laissant les fenêtres vivre, que la condition soit vraie.</summary>
    Private Shared Sub Attendre(ByVal Condition As Func(Of Boolean))
        Dim Fin As Date = Now.AddSeconds(20)
        While Not Condition() AndAlso Now < Fin
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Le bouton d'un champ (UltraTextEditor) : la boîte de choix du dossier s'ouvre.</summary>
    Private Shared Sub BoutonDuChamp(ByVal Champ_ As Control)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Champ_, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Conduit les boîtes : dans chaque choix d'un dossier (FolderBrowserDialog), la personne descend
    ''' l'arbre jusqu'au dossier suivant de Dossiers (ou Dossier), OK ; une question reçoit Oui ; la
    ''' fenêtre d'un traitement en cours reste ; les autres boîtes sont relevées et fermées.
    ''' </summary>
    Private Shared Function Boites(ByVal Messages As List(Of String), ByVal ParamArray Dossiers() As String) As Timer
        Dim Suivant As Integer = 0
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each dlg As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not dlg.Visible OrElse Not dlg.Modal OrElse TypeOf dlg Is VELRELIA.Forms.frmStopTraitement Then Continue For
                                   Dim Arbre As TreeView = dlg.Controls.OfType(Of TreeView).FirstOrDefault
                                   If Arbre IsNot Nothing Then
                                       Dim Cible As String = If(Suivant < Dossiers.Length, Dossiers(Suivant), Dossier)
                                       Suivant += 1
                                       Dim Noeud As TreeNode = Arbre.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "My Computer")
                                       Do
                                           Noeud.Expand()
                                           Noeud = Noeud.Nodes.Cast(Of TreeNode).First(Function(n) (Cible & "/").StartsWith(CStr(CallByName(n, "RealPath", CallType.Get)).TrimEnd("/"c) & "/"))
                                       Loop Until CStr(CallByName(Noeud, "RealPath", CallType.Get)) = Cible
                                       Arbre.SelectedNode = Noeud
                                       CType(dlg.AcceptButton, Button).PerformClick()
                                       Continue For
                                   End If
                                   Messages.Add(String.Join(" ", TSGlobalTests.Textes(dlg)))
                                   Dim Oui As Button = TSGlobalTests.AllButtons(dlg).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Oui")
                                   If Oui IsNot Nothing Then Oui.PerformClick() Else dlg.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ' Spécial > Attribution des photos, à la main : le dossier des photos choisi (bouton du chemin),
    ' la personne prend une photo de la liste et un élève de l'arbre, Appliquer : la photo est à lui,
    ' et l'arbre la montre quand la fenêtre est rouverte.
    <Fact>
    Public Sub PhotoAttribueeALaMain()
        Fixtures()
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Try
            Using t As Timer = Boites(Messages)
                Dim f As frmPhoto = Ouvrir(Of frmPhoto)(fMain)
                f.AfficheAttribution()
                Dim Arbre As TreeView = Champ(Of TreeView)(f, "treeView")
                Attendre(Function() Arbre.Nodes.Find("990911", True).Length > 0)
                BoutonDuChamp(Champ(Of Control)(f, "txtCheminPhoto"))
                Dim Liste As ListView = Champ(Of ListView)(f, "lstPhoto")
                Attendre(Function() Liste.Items.Count = 2)
                Liste.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Autre.JPG").Selected = True
                Arbre.SelectedNode = Arbre.Nodes.Find("990911", True)(0)
                TSGlobalTests.Clic(f, "cmdAttribuer")
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                ' Rouverte, la fenêtre montre la photo de l'élève dans l'arbre.
                f.Close()
                f = Ouvrir(Of frmPhoto)(fMain)
                f.AfficheAttribution()
                Arbre = Champ(Of TreeView)(f, "treeView")
                Attendre(Function() Arbre.Nodes.Find("990911", True).Length > 0)
                Assert.NotEqual("empty", Arbre.Nodes.Find("990911", True)(0).ImageKey)
            End Using
            Assert.Equal(Dossier & "\Autre.JPG", CStr(ModulesTests.Valeur("SELECT Hote_Photo FROM TSF_Hote WHERE Hote_Id = 990911")))
        Finally
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Spécial > Attribution des photos, onglet automatique : un format libre incorrect est refusé ;
    ' le format [nom]_[PRENOM], le dossier choisi, Appliquer (Oui) : l'élève dont le nom de fichier
    ' correspond (sans tenir compte de la casse) reçoit sa photo, l'autre n'en reçoit pas.
    <Fact>
    Public Sub PhotosAttribueesAutomatiquement()
        Fixtures()
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Try
            Using t As Timer = Boites(Messages)
                Dim f As frmPhoto = Ouvrir(Of frmPhoto)(fMain)
                f.AfficheAttribution()
                Champ(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabAttribPhoto").Tabs("automatique").Selected = True
                Application.DoEvents()
                Champ(Of Infragistics.Win.UltraWinEditors.UltraOptionSet)(f, "optAttribAutoChamp").Value = "Libre"
                Champ(Of TextBox)(f, "txtAttribAutoChampLibre").Text = "[NOM"
                BoutonDuChamp(Champ(Of Control)(f, "txtAttribAutoChemin"))
                TSGlobalTests.Clic(f, "cmdAttribAutoAppliquer")
                Assert.True(Messages.Count = 1 AndAlso Messages(0).Contains("format libre indiqué n'est pas correct"), String.Join(" | ", Messages))
                Champ(Of TextBox)(f, "txtAttribAutoChampLibre").Text = "[nom]_[PRENOM]"
                TSGlobalTests.Clic(f, "cmdAttribAutoAppliquer")
            End Using
            Assert.Contains(Messages, Function(m) m.Contains("1 photo(s) attribuée(s)"))
            Assert.Equal(Path.Combine(Dossier, "ZZPHOUN_BOB.jpg"), CStr(ModulesTests.Valeur("SELECT Hote_Photo FROM TSF_Hote WHERE Hote_Id = 990911")))
            Assert.True(IsDBNull(ModulesTests.Valeur("SELECT Hote_Photo FROM TSF_Hote WHERE Hote_Id = 990912")))
        Finally
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Spécial > RAZ des photos, le filtre (enregistré) sur un élève : RAZ des chemins (Oui) : sa
    ' photo est retirée, celle de l'autre élève reste.
    <Fact>
    Public Sub PhotosRemisesAZero()
        Fixtures()
        ModulesTests.Executer("UPDATE TSF_Hote SET Hote_Photo = '" & Dossier & "/ZZPHOUN_BOB.jpg' WHERE Hote_Id IN (990911, 990912)")
        Dim Filtre As String = Variables.FilterDir & "\RazPhoto"
        Dim Xml As New VELRELIA.Edition.XMLEdit(Filtre)
        Xml.SetValue("FilterChecked", True)
        Xml.SetValue("FiltreHote", "990911")
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Try
            Using t As Timer = Boites(Messages)
                Dim f As frmPhoto = Ouvrir(Of frmPhoto)(fMain)
                f.AfficheRazPhoto()
                TSGlobalTests.Clic(f, "cmdRaz")
            End Using
            Assert.True(IsDBNull(ModulesTests.Valeur("SELECT Hote_Photo FROM TSF_Hote WHERE Hote_Id = 990911")), String.Join(" | ", Messages))
            Assert.Contains(Messages, Function(m) m.Contains("supprimer un chemin de photo"))
            Assert.Equal(Dossier & "/ZZPHOUN_BOB.jpg", CStr(ModulesTests.Valeur("SELECT Hote_Photo FROM TSF_Hote WHERE Hote_Id = 990912")))
        Finally
            fMain.Dispose()
            File.Delete(Filtre)
            Nettoyer()
        End Try
    End Sub

    ' Photos, onglet Configuration, Optimisation : le dossier des photos originales, celui des
    ' photos optimisées, Lancer : chaque photo y est écrite sous son nom, réduite à 100 x 118 au plus.
    <Fact>
    Public Sub PhotosOptimisees()
        Fixtures()
        Dim Optimisees As String = Path.Combine(Dossier, "Optimisees")
        Directory.CreateDirectory(Optimisees)
        Using img As New Bitmap(300, 300)
            img.Save(Path.Combine(Dossier, "Grande.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Try
            Using t As Timer = Boites(Messages, Dossier, Optimisees)
                Dim f As frmPhoto = Ouvrir(Of frmPhoto)(fMain)
                Champ(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabPhoto").Tabs("Config").Selected = True
                Application.DoEvents()
                TSGlobalTests.Clic(f, "cmdDossierSource")
                TSGlobalTests.Clic(f, "cmdDossierDestination")
                TSGlobalTests.Clic(f, "cmdTraitement")
                Attendre(Function() Directory.GetFiles(Optimisees).Length = 3)
            End Using
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Using img As Image = Image.FromFile(Path.Combine(Optimisees, "Grande.jpg"))
                Assert.Equal(New Size(100, 100), img.Size)
            End Using
            Assert.True(File.Exists(Path.Combine(Optimisees, "Autre.JPG")))
        Finally
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Photos, onglet Configuration, bouton du dossier des photos : le nouveau dossier choisi, Oui :
    ' chaque photo enregistrée y est cherchée sous son nom de fichier ; un élève sans photo reste sans.
    <Fact>
    Public Sub PhotosChangeesDeDossier()
        Fixtures()
        ModulesTests.Executer("UPDATE TSF_Hote SET Hote_Photo = 'C:\Anciennes\ZZPHOUN_BOB.jpg' WHERE Hote_Id = 990911")
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Try
            Using t As Timer = Boites(Messages, Dossier)
                Dim f As frmPhoto = Ouvrir(Of frmPhoto)(fMain)
                Champ(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabPhoto").Tabs("Config").Selected = True
                Application.DoEvents()
                BoutonDuChamp(Champ(Of Control)(f, "txtRepertoirePhoto"))
            End Using
            Assert.Equal(1, Messages.Count)
            Assert.Equal(Dossier & "\ZZPHOUN_BOB.jpg", CStr(ModulesTests.Valeur("SELECT Hote_Photo FROM TSF_Hote WHERE Hote_Id = 990911")))
            Assert.True(IsDBNull(ModulesTests.Valeur("SELECT Hote_Photo FROM TSF_Hote WHERE Hote_Id = 990912")))
        Finally
            fMain.Dispose()
            Variables.fMain = Nothing
            Nettoyer()
        End Try
    End Sub

    ' Spécial > Attribution des cartes : la personne saisit le numéro de carte d'un élève,
    ' Enregistrer : la carte et sa valeur codée sont écrites.
    <Fact>
    Public Sub CarteAttribuee()
        Fixtures()
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Try
            Using t As Timer = Boites(Messages)
                Dim f As frmCarte = Ouvrir(Of frmCarte)(fMain)
                Dim grd As DataGridView = Champ(Of DataGridView)(f, "grdCarte")
                ' La grille est ce que la personne voit au milieu de la fenêtre.
                Dim Vu As Control = f
                Dim Centre As Point = grd.PointToScreen(New Point(grd.Width \ 2, grd.Height \ 2))
                While Vu.GetChildAtPoint(Vu.PointToClient(Centre)) IsNot Nothing
                    Vu = Vu.GetChildAtPoint(Vu.PointToClient(Centre))
                End While
                Assert.Same(grd, Vu)
                Dim Ligne As DataGridViewRow = grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = 990911)
                grd.CurrentCell = Ligne.Cells("Carte")
                grd.BeginEdit(True)
                grd.EditingControl.Text = "4799"
                TSGlobalTests.Clic(f, "cmdValider")
            End Using
            Assert.Contains(Messages, Function(m) m.Contains("1 carte(s) enregistrée(s)"))
            Assert.Equal(4799, CInt(ModulesTests.Valeur("SELECT Hote_Carte FROM TSF_Hote WHERE Hote_Id = 990911")))
            Assert.NotEqual(0L, CLng(ModulesTests.Valeur("SELECT COALESCE(Hote_Carte_Codee, 0) FROM TSF_Hote WHERE Hote_Id = 990911")))
            Assert.Equal(4712, CInt(ModulesTests.Valeur("SELECT Hote_Carte FROM TSF_Hote WHERE Hote_Id = 990912")))
        Finally
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Spécial > RAZ des cartes : la personne choisit la ligne d'un élève, Remettre à zéro (Oui) :
    ' sa carte est à zéro, l'autre élève garde la sienne.
    <Fact>
    Public Sub CarteRemiseAZero()
        Fixtures()
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Try
            Using t As Timer = Boites(Messages)
                Dim f As frmCarte = Ouvrir(Of frmCarte)(fMain)
                f.AfficheRazCarte()
                Dim grd As DataGridView = Champ(Of DataGridView)(f, "grdCarte")
                grd.ClearSelection()
                grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = 990912).Selected = True
                TSGlobalTests.Clic(f, "cmdValider")
            End Using
            Assert.Contains(Messages, Function(m) m.Contains("1 carte(s) enregistrée(s)"))
            Assert.Equal(0, CInt(ModulesTests.Valeur("SELECT Hote_Carte FROM TSF_Hote WHERE Hote_Id = 990912")))
            Assert.Equal(4711, CInt(ModulesTests.Valeur("SELECT Hote_Carte FROM TSF_Hote WHERE Hote_Id = 990911")))
        Finally
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

End Class
