Imports System.Threading
Imports Xunit
Imports VELRELIA.Forms
Imports VELRELIA.Global

''' <summary>
''' VELRELIA.Forms : une fenêtre de module (FormTS) ouverte dans la fenêtre principale comme le
''' fait AfficherForm, son chargement, ses traitements longs ; une boîte PopupTS qui rend sa
''' valeur. Les fenêtres sont montrées sous le Xvfb des tests.
''' </summary>
Public Class FormsTests

    ''' <summary>Fenêtre de module comme celles des parties : onglets chargés à la demande (Tag).</summary>
    Private Class frmModule
        Inherits FormTS

        Public WithEvents tabModule As New TabControl
        Public NbAnnulations As Integer = 0
        Public NbFermes As Integer = 0
        Public Etapes As Integer = 0

        ' Comme les fichiers du concepteur des fenêtres de module.
        Public Sub New()
            Me.pnlForm.SuspendLayout()
            Me.SuspendLayout()
            tabModule.TabPages.Add("Historique", "Historique")
            tabModule.TabPages.Add("Edition", "Edition")
            tabModule.Dock = DockStyle.Fill
            Me.pnlForm.Controls.Add(tabModule)
            Me.pnlForm.Size = New Size(912, 561)
            Me.ClientSize = New Size(920, 590)
            Me.MaximumSize = New Size(920, 590)
            Me.Text = "Module"
            Me.pnlForm.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Sub

        Public Overrides Sub ChargeFeuille()
            tabModule.TabPages("Historique").Tag = True
            MyBase.ChargeFeuille()
        End Sub

        ' Traitement long : s'arrête à l'annulation, sinon va au bout et appelle StopTraitement. Sous
        ' Mono il tourne sur le thread de l'interface : il laisse passer le clic d'annulation.
        Public Sub TraitementLong()
            For i As Integer = 1 To 200
                If TraitementAnnule Then Exit Sub
                Etapes = i
                Thread.Sleep(20)
                Application.DoEvents()
            Next
            StopTraitement()
        End Sub

        Public Sub TraitementSansAnnulation()
            StopAnnulation()
            For i As Integer = 1 To 25
                Etapes = i
                Thread.Sleep(20)
            Next
            StopTraitement()
        End Sub

        Private Sub frmModule_AnnuleTraitement() Handles Me.AnnuleTraitement
            NbAnnulations += 1
        End Sub

        Private Sub frmModule_Ferme() Handles Me.Ferme
            NbFermes += 1
            Me.Close()
        End Sub
    End Class

    ' Clique Annuler sur la fenêtre d'arrêt dès qu'elle est ouverte.
    Private Shared Sub AnnulerDes(ByVal delai As Integer)
        Dim t As New System.Windows.Forms.Timer With {.Interval = delai}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If TypeOf f Is frmStopTraitement Then
                                       t.Stop()
                                       For Each c As Control In f.Controls
                                           If TypeOf c Is Button Then DirectCast(c, Button).PerformClick()
                                       Next
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Private Shared Function OuvrirDansMain(ByVal fMain As Form) As frmModule
        fMain.IsMdiContainer = True
        fMain.Show()
        ' Comme AfficherForm (072) : taille minimale, fille MDI, ChargeFeuille, puis taille maximale.
        Dim frm As New frmModule
        frm.Size = New Size(1, 1)
        frm.MdiParent = fMain
        frm.ChargeFeuille()
        frm.WindowState = FormWindowState.Normal
        frm.Location = New Point(0, 0)
        frm.Size = frm.MaximumSize
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub FenetreModuleChargeeEtTraitementAnnule()
        Using fMain As New Form
            Dim frm As frmModule = OuvrirDansMain(fMain)
            Assert.True(frm.Visible)
            Assert.Equal(True, frm.tabModule.TabPages("Historique").Tag)
            Assert.Same(frm.pnlForm, frm.tabModule.Parent)
            Assert.Equal(New Size(912, 561), frm.pnlForm.Size)

            AnnulerDes(150)
            Dim barre As New ProgressBar With {.Visible = True}
            frm.StartTraitement(AddressOf frm.TraitementLong, barre)

            Assert.True(frm.TraitementAnnule)
            Assert.Equal(1, frm.NbAnnulations)
            Assert.InRange(frm.Etapes, 1, 199)
            Assert.False(barre.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TraitementSansAnnulationVaAuBout()
        Using fMain As New Form
            Dim frm As frmModule = OuvrirDansMain(fMain)
            AnnulerDes(200)
            frm.StartTraitement(New ThreadStart(AddressOf frm.TraitementSansAnnulation), Nothing)
            Assert.False(frm.TraitementAnnule)
            Assert.Equal(0, frm.NbAnnulations)
            Assert.Equal(25, frm.Etapes)
        End Using
    End Sub

    <Fact>
    Public Sub FermetureParCloseLeveFerme()
        Using fMain As New Form
            Dim frm As frmModule = OuvrirDansMain(fMain)
            frm.Close()
            Application.DoEvents()
            Assert.Equal(1, frm.NbFermes)
            Assert.True(frm.IsDisposed OrElse Not frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub PeriodeSelectRendLaPeriodeChoisie()
        Using f As New frmPeriodeSelect(False)
            f.DateDebut = New Date(2026, 9, 1)
            f.DateFin = New Date(2026, 12, 18)
            f.DateMin = New Date(2026, 9, 1)
            Dim Resultat As DialogResult = DialogResult.None
            AddHandler f.Shown, Sub() f.AcceptButton.PerformClick()
            Resultat = f.ShowDialog()
            Assert.Equal(DialogResult.OK, Resultat)
            Assert.Equal(New Date(2026, 9, 1), f.DateDebut)
            Assert.Equal(New Date(2026, 12, 18), f.DateFin)
            ' Le bandeau (titre, image) est au-dessus des contrôles de la boîte.
            Assert.True(f.Controls.OfType(Of DateTimePicker).All(Function(c) c.Top >= 48))
        End Using
    End Sub

    ' Comme CreatePatchThread (072) : le thread reçoit la fenêtre, valide ses étapes, suit la
    ' progression d'une copie, puis montre le message de fin.
    Private Shared Sub CreationThread(ByVal objAvancement As Object)
        Dim f As frmAvancement = CType(objAvancement, frmAvancement)
        f.ValiderEtape(True, True)
        f.AfficherProgress(True)
        f.Progress(Nothing, New VELRELIA.IO.ProgressEventArgs(50, "Copie"))
        f.AfficherProgress(False)
        f.ValiderEtape(False, False)
        f.AfficherMessageFin("Création du package réalisée")
    End Sub

    <Fact>
    Public Sub AvancementValideLesEtapesDuThread()
        Using f As New frmAvancement
            f.Titre = "Créer une installation"
            f.AjouterEtape("Choix du chemin")
            f.AjouterEtape("Création du package")
            f.AjouterEtape("Copie")
            f.ThreadAvancement = New Thread(AddressOf CreationThread)
            Dim Fermer As Button = f.Controls.OfType(Of Button).First(Function(b) b.Text = "Fermer")
            ' La fenêtre se ferme par l'utilisateur, une fois le traitement fini.
            Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   If Fermer.Enabled Then t.Stop() : Fermer.PerformClick()
                               End Sub
            t.Start()
            f.ShowDialog()
            Dim Etapes As ListBox = f.Controls.OfType(Of ListBox).First()
            Assert.StartsWith("  OK  ", CStr(Etapes.Items(0)))
            Assert.StartsWith("  X   ", CStr(Etapes.Items(1)))
            Assert.StartsWith("      ", CStr(Etapes.Items(2)))
            Assert.True(f.Controls.OfType(Of Label).Any(Function(l) l.Text = "Création du package réalisée"))
        End Using
    End Sub

    ' Comme frmReserv (077) : le rapport est affiché depuis le thread du traitement.
    <Fact>
    Public Sub RapportAfficheDepuisLeTraitement()
        Using fMain As New Form
            Dim frm As frmModule = OuvrirDansMain(fMain)
            Dim rapport As frmRapport = Nothing
            frm.StartTraitement(Sub()
                                    rapport = New frmRapport
                                    rapport.Succes = False
                                    rapport.AfficheRapport("2 réservations ajoutées")
                                    frm.StopTraitement()
                                End Sub, Nothing)
            Application.DoEvents()
            Assert.True(rapport.Visible)
            Assert.Equal("Traitement terminé avec des erreurs", rapport.Titre)
            Assert.Contains("2 réservations ajoutées", rapport.Controls.OfType(Of RichTextBox).First().Text)
            rapport.Close()
        End Using
    End Sub

    ' Le démarrage du programme (GlobalInit) sur la base locale (db/setup.sh), avec
    ' l'utilisateur 1, qui voit l'établissement 1.
    Private Shared Sub ConnecterBase()
        Dim Dossier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "VELRELIAFormsTests")
        System.IO.Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(System.IO.Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Variables._ConfigDir = Dossier
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Variables.User_Id = 1
        Assert.True(GlobalInit.InitGlobalData("TS", True))
    End Sub

    ' Comme TS_IdentiteHote.Rechercher (007) : la recherche par le nom rend l'hôte choisi.
    <Fact>
    Public Sub HoteRechercheRendLHoteTrouve()
        ConnecterBase()
        Assert.True(Variables.BDD.ExecuteInsert("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Carte) VALUES (990001, 1, 0, 'ZZESSAI', 'Jean', 4242), (990002, 1, 0, 'ZZAUTRE', 'Paul', 4243), (990003, 1, 1, 'ZZESSAI', 'Commensal', 4244)"), Variables.BDD.ErrorMessage)
        Try
            Using f As New frmHoteRecherche
                f.ListerVisible = True
                f.SelectBand = HoteRechercheReponse.Hote
                f.Hote_EleCom = TypeHote.Eleve
                f.SetFocus(TriHote.Nom)
                AddHandler f.Shown, Sub()
                                        f.Controls.OfType(Of TextBox).First().Text = "zzes"
                                        f.Controls.OfType(Of Button).First(Function(b) b.Text = "&Rechercher").PerformClick()
                                        Dim grd As DataGridView = f.Controls.OfType(Of DataGridView).First()
                                        Assert.Equal(1, grd.Rows.Count)
                                        f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                    End Sub
                Assert.Equal(DialogResult.OK, f.ShowDialog())
                Assert.Equal(990001, f.Hote_Id)
                Assert.Equal(1, f.Etab_Id)
                Assert.Equal(HoteRechercheReponse.Hote, f.Reponse)
            End Using
        Finally
            Variables.BDD.ExecuteDelete("DELETE FROM TSF_Hote WHERE Hote_Id BETWEEN 990001 AND 990003")
        End Try
    End Sub

    ' Comme frmCompte (062) : l'établissement choisi parmi ceux que l'utilisateur voit.
    <Fact>
    Public Sub EtabSelectRendLEtablissement()
        ConnecterBase()
        Using f As New frmEtabSelect
            AddHandler f.Shown, Sub()
                                    Dim lst As ListBox = f.Controls.OfType(Of ListBox).First()
                                    Assert.Equal(1, lst.Items.Count)
                                    Assert.Equal("Etablissement", lst.GetItemText(lst.Items(0)))
                                    lst.SelectedIndex = 0
                                    f.AcceptButton.PerformClick()
                                End Sub
            Assert.Equal(DialogResult.OK, f.ShowDialog())
            Assert.Equal(1, f.Etab_Id)
        End Using
    End Sub

    ''' <summary>Assistant comme l'import (034) : l'étape 0 saute l'étape 1, l'étape 2 se refuse.</summary>
    Private Class frmAssistant
        Inherits frmWizard

        Public Etapes As New List(Of Integer)
        Public RefuserEtape2 As Boolean = True

        Public Sub New()
            Me.StatusBarTexte = "Assistant d'importation"
        End Sub

        Public Sub Suivant()
            cmdSuivant.PerformClick()
        End Sub

        Public Sub Precedent()
            cmdPrecedent.PerformClick()
        End Sub

        Public ReadOnly Property Page() As Integer
            Get
                Return tabControl.SelectedTab.Index
            End Get
        End Property

        Public ReadOnly Property PrecedentActif() As Boolean
            Get
                Return cmdPrecedent.Enabled
            End Get
        End Property

        Private Sub frmAssistant_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Me.InitStep()
        End Sub

        Public Overrides Sub Etape0()
            Etapes.Add(0)
        End Sub

        Public Overrides Sub Etape2()
            Etapes.Add(2)
            EnabledSuivant = True
        End Sub

        Public Overrides Sub Etape3()
            Etapes.Add(3)
        End Sub

        Private Sub frmAssistant_ValideEtape(ByVal sender As Object, ByVal e As NextEventArgs) Handles Me.ValideEtape
            Select Case e.CurrentStep
                Case 0 : e.NextStep = 2
                Case 2 : e.Cancel = RefuserEtape2
            End Select
        End Sub
    End Class

    <Fact>
    Public Sub AssistantPasseLesEtapesValidees()
        Using f As New frmAssistant
            f.Show()
            Application.DoEvents()
            Assert.False(f.PrecedentActif)
            f.Suivant()
            Assert.Equal(2, f.Page)
            f.Suivant()
            Assert.Equal(2, f.Page)
            f.RefuserEtape2 = False
            f.Suivant()
            Assert.Equal(3, f.Page)
            f.Precedent()
            f.Precedent()
            Assert.Equal(0, f.Page)
            Assert.False(f.PrecedentActif)
            Assert.Equal(New Integer() {0, 2, 3, 2, 0}, f.Etapes.ToArray)
            Assert.Equal("Assistant d'importation", f.StatusBarTexte)
        End Using
    End Sub

    ' Comme frmMajoration (062) : le mode 1 est écarté ; les fiches cachées et supprimées ne sont
    ' pas proposées ; l'hôte coché est rendu dans Valeur.
    <Fact>
    Public Sub HoteSelectRendLHoteCoche()
        ConnecterBase()
        Assert.True(Variables.BDD.ExecuteInsert("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Cache, Hote_Supprime) VALUES " & _
            "(990011, 1, 0, 0, 'ZZSELECT', 'Anne', False, False), (990012, 1, 0, 1, 'ZZSELECT', 'Bruno', False, False), " & _
            "(990013, 1, 0, 0, 'ZZSELECT', 'Cache', True, False), (990014, 1, 0, 0, 'ZZSELECT', 'Supprime', False, True)"), Variables.BDD.ErrorMessage)
        Try
            Using f As New frmHoteSelect
                f.FiltreFicheBloque = False
                f.FiltreFicheCache = False
                f.FiltreFicheSupprime = False
                f.selMode.ValeurDisabled = CStr(1)
                AddHandler f.Shown, Sub()
                                        f.Controls.OfType(Of TextBox).First().Text = "ZZSEL"
                                        Dim grd As DataGridView = f.Controls.OfType(Of DataGridView).First()
                                        Assert.Equal(1, grd.Rows.Count)
                                        Assert.Equal("Anne", grd.Rows(0).Cells("Prénom").Value)
                                        grd.Rows(0).Cells("Selection").Value = True
                                        f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                    End Sub
                Assert.Equal(DialogResult.OK, f.ShowDialog())
                Assert.Equal("990011", f.Valeur)
            End Using
        Finally
            Variables.BDD.ExecuteDelete("DELETE FROM TSF_Hote WHERE Hote_Id BETWEEN 990011 AND 990014")
        End Try
    End Sub

    ' Répond aux boîtes que PropagerProfil ouvre : tous les hôtes « ZZPROP » cochés, puis Oui.
    Private Shared Sub RepondrePropagation()
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If TypeOf f Is frmHoteSelect AndAlso f.Visible Then
                                       f.Controls.OfType(Of TextBox).First().Text = "ZZPROP"
                                       f.Controls.OfType(Of Button).First(Function(b) b.Text = "Tout cocher").PerformClick()
                                       f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                   ElseIf TypeOf f Is frmPropager AndAlso f.Visible Then
                                       t.Stop()
                                       CType(f, frmPropager).AcceptButton.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Private Shared Function ProfilSelf() As String
        Dim ds As DataSet = Nothing
        Assert.True(Variables.BDD.ExecuteSelect("SELECT HoteProfil_Self FROM TSF_HoteProfil WHERE Hote_Id IN (990021, 990022) ORDER BY Hote_Id", "P", ds), Variables.BDD.ErrorMessage)
        Return String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Function

    ' Comme TS_HoteSelf (078) : une case du profil Self, cochée puis décochée, est propagée aux
    ' hôtes choisis sans toucher leurs autres cases.
    <Fact>
    Public Sub PropagationDUneCaseDuProfil()
        ConnecterBase()
        Assert.True(Variables.BDD.ExecuteInsert("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES " & _
            "(990021, 1, 0, 0, 'ZZPROP', 'Un'), (990022, 1, 0, 0, 'ZZPROP', 'Deux')"), Variables.BDD.ErrorMessage)
        Assert.True(Variables.BDD.ExecuteInsert("INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id, HoteProfil_Self) VALUES (990021, 990021, 1), (990022, 990022, 33)"), Variables.BDD.ErrorMessage)
        Try
            Dim p As New frmPropager.structProfil
            p.AllProfil = False
            p.Check = True
            p.Value = frmPropager.EnumProfil.Bilan
            p.Profil = frmPropager.structProfil.TypeProfil.Self
            RepondrePropagation()
            Using f As New frmPropager
                f.PropagerProfil(1, Appli.Self, p)
            End Using
            Assert.Equal("3,35", ProfilSelf())

            p.Check = False
            p.Value = frmPropager.EnumProfil.Analyse
            RepondrePropagation()
            Using f As New frmPropager
                f.PropagerProfil(1, Appli.Self, p)
            End Using
            Assert.Equal("2,34", ProfilSelf())
        Finally
            Variables.BDD.ExecuteDelete("DELETE FROM TSF_HoteProfil WHERE Hote_Id IN (990021, 990022)")
            Variables.BDD.ExecuteDelete("DELETE FROM TSF_Hote WHERE Hote_Id IN (990021, 990022)")
        End Try
    End Sub

    ' Un contrôle d'une boîte, par son nom.
    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal Nom As String) As T
        Return DirectCast(f.Controls.Find(Nom, True)(0), T)
    End Function

    Private Shared Function Cle(ByVal cbo As ComboBox) As Integer
        Return CType(cbo.SelectedItem, KeyValuePair(Of Integer, String)).Key
    End Function

    Private Shared Sub Executer(ByVal ParamArray Commandes() As String)
        For Each c As String In Commandes
            Assert.True(Variables.BDD.ExecuteInsert(c), Variables.BDD.ErrorMessage)
        Next
    End Sub

    Private Shared Sub Supprimer(ByVal ParamArray Commandes() As String)
        For Each c As String In Commandes
            Variables.BDD.ExecuteDelete(c)
        Next
    End Sub

    ' Remplit la boîte de saisie une fois ouverte : choisit d'abord les hôtes « Nom » (frmHoteSelect,
    ' tous cochés, répondue par une seconde minuterie) quand la boîte les demande, puis Remplir, puis OK.
    Private Shared Sub RepondreSaisie(Of T As Form)(ByVal Nom As String, ByVal Remplir As Action(Of T))
        Dim tmHotes As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmHotes.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                         If TypeOf f Is frmHoteSelect AndAlso f.Visible Then
                                             tmHotes.Stop()
                                             f.Controls.OfType(Of TextBox).First().Text = Nom
                                             f.Controls.OfType(Of Button).First(Function(b) b.Text = "Tout cocher").PerformClick()
                                             f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                         End If
                                     Next
                                 End Sub
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        If Nom <> "" Then
                                            tmHotes.Start()
                                            Ctl(Of Button)(f, "cmdHotes").PerformClick()
                                        End If
                                        Remplir(DirectCast(f, T))
                                        Ctl(Of Button)(f, "cmdOk").PerformClick()
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ' Comme TS_HoteSelf (078) : un passage au self de l'hôte, à la date de la ligne active, sur
    ' une borne du self, au tarif de l'hôte.
    <Fact>
    Public Sub HotePassageSelfRendLePassageSaisi()
        ConnecterBase()
        Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990031, 1, 0, 0, 'ZZPASSAGE', 'Self')", _
                 "INSERT INTO TSF_Borne (Borne_Id, Borne_Lib, Borne_Num, Appli_Id) VALUES (990031, 'Entrée', 1, 1), (990032, 'Sortie', 2, 1), (990033, 'Caisse', 5, 3)", _
                 "INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib) VALUES (990031, 1, 1, 'ZZ Tarif A'), (990032, 1, 2, 'ZZ Tarif B')", _
                 "INSERT INTO TSC_HoteTarif (Tarif_Id, Hote_Id) VALUES (990032, 990031)")
        Try
            Using fSP As New frmHotePassage
                fSP.Hote_Id = 990031
                fSP.Hote_Mode = Mode.Argent
                fSP.Appli_Id = Appli.Self
                fSP.Etab_Id = 1
                fSP.SelectHoteVisible = False
                fSP.Date_Action = New Date(2026, 12, 10)
                RepondreSaisie(Of frmHotePassage)("", Sub(f)
                                                          Dim cboBorne As ComboBox = Ctl(Of ComboBox)(f, "cboBorne")
                                                          Assert.DoesNotContain("5 - Caisse", cboBorne.Items.Cast(Of KeyValuePair(Of Integer, String)).Select(Function(p) p.Value))
                                                          cboBorne.SelectedIndex = cboBorne.Items.Cast(Of KeyValuePair(Of Integer, String)).ToList.FindIndex(Function(p) p.Key = 2)
                                                          Assert.Equal(990032, Cle(Ctl(Of ComboBox)(f, "cboTarif")))
                                                          Ctl(Of NumericUpDown)(f, "numNombre").Value = 2
                                                          Ctl(Of NumericUpDown)(f, "numMontant").Value = 3.5D
                                                          Ctl(Of TextBox)(f, "txtDetail").Text = "Oubli de carte"
                                                          Ctl(Of CheckBox)(f, "chkAide").Checked = True
                                                          Assert.Empty(f.Controls.Find("grdArticle", True))
                                                      End Sub)
                Assert.Equal(DialogResult.OK, fSP.ShowDialog())
                Assert.Equal(New Date(2026, 12, 10), fSP.Date_Action)
                Assert.Equal(Usage.Dejeuner, fSP.Usage)
                Assert.Equal(2, fSP.Borne)
                Assert.Equal(990032, fSP.Tarif_Id)
                Assert.Equal(350, fSP.Montant)
                Assert.Equal(2, fSP.Nombre)
                Assert.Equal("Oubli de carte", fSP.Detail)
                Assert.True(fSP.Aide)
            End Using
        Finally
            Supprimer("DELETE FROM TSC_HoteTarif WHERE Hote_Id = 990031", "DELETE FROM TSC_Tarif WHERE Tarif_Id IN (990031, 990032)", _
                      "DELETE FROM TSF_Borne WHERE Borne_Id BETWEEN 990031 AND 990033", "DELETE FROM TSF_Hote WHERE Hote_Id = 990031")
        End Try
    End Sub

    ' Comme TS_HoteCafet (078) : un passage à la cafétéria avec ses articles, rendus comme
    ' Resto.SavePassageCafet les lit ; les articles sans quantité n'y sont pas.
    <Fact>
    Public Sub HotePassageCafetRendLesArticles()
        ConnecterBase()
        Executer("INSERT INTO TSF_Borne (Borne_Id, Borne_Lib, Borne_Num, Appli_Id) VALUES (990041, 'Caisse', 3, 3)", _
                 "INSERT INTO CFT_Article (Article_Id, Famille_Id, Tva_Id, Article_Lib, Article_Nb_Points, Article_Prix_Revient) VALUES " & _
                 "(990041, -1, 2, 'ZZ Plateau', 250, 100), (990042, NULL, NULL, 'ZZ Remise', -50, 0)")
        Try
            Using frmHPass As New frmHotePassage
                frmHPass.Hote_Id = 990040
                frmHPass.Appli_Id = Appli.Hote
                frmHPass.Etab_Id = 1
                frmHPass.SelectHoteVisible = False
                RepondreSaisie(Of frmHotePassage)("", Sub(f)
                                                          Dim cboBorne As ComboBox = Ctl(Of ComboBox)(f, "cboBorne")
                                                          cboBorne.SelectedIndex = cboBorne.Items.Cast(Of KeyValuePair(Of Integer, String)).ToList.FindIndex(Function(p) p.Key = 3)
                                                          Dim grd As DataGridView = Ctl(Of DataGridView)(f, "grdArticle")
                                                          grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Article_Lib").Value) = "ZZ Plateau").Cells("Nb_Article").Value = 2
                                                          Ctl(Of CheckBox)(f, "chkPltStd").Checked = True
                                                      End Sub)
                Assert.Equal(DialogResult.OK, frmHPass.ShowDialog())
                Assert.Equal(3, frmHPass.Borne)
                Assert.True(frmHPass.PltStd)
                Dim Liste As DataTable = frmHPass.ListeArticlesCafet
                Assert.Equal(1, Liste.Rows.Count)
                Dim Article As DataRow = Liste.Select("Article_Nb_Points >= 0 Or Remise")(0)
                Assert.Equal(990041, CInt(Article("Article_Id")))
                Assert.Equal(2, CInt(Article("Nb_Article")))
                Assert.True(CBool(Article("Article_Plateau")))
                Assert.Equal(550, CInt(Article("Tva_Taux")))
                Assert.Equal(100, CInt(Article("Article_Prix_Revient")))
                Assert.Equal(0, CInt(Article("Id")))
            End Using
        Finally
            Supprimer("DELETE FROM CFT_Article WHERE Article_Id IN (990041, 990042)", "DELETE FROM TSF_Borne WHERE Borne_Id = 990041")
        End Try
    End Sub

    ' Comme TS_HoteAcces (060) : un passage à un lecteur d'accès.
    <Fact>
    Public Sub HotePassageAccesRendLeLecteur()
        ConnecterBase()
        Executer("INSERT INTO ACC_Lecteur (Lecteur_Id, Lecteur_Lib) VALUES (990051, 'ZZ Portail'), (990052, 'ZZ Parking')")
        Try
            Using AccesPass As New frmHotePassage
                AccesPass.Hote_Id = 990050
                AccesPass.Appli_Id = Appli.TSCantine
                AccesPass.Etab_Id = 1
                AccesPass.SelectHoteVisible = False
                RepondreSaisie(Of frmHotePassage)("", Sub(f)
                                                          Dim cbo As ComboBox = Ctl(Of ComboBox)(f, "cboLecteur")
                                                          cbo.SelectedIndex = cbo.Items.Cast(Of KeyValuePair(Of Integer, String)).ToList.FindIndex(Function(p) p.Value = "ZZ Portail")
                                                          Ctl(Of TextBox)(f, "txtDetail").Text = "Badge oublié"
                                                          Assert.Empty(f.Controls.Find("cboUsage", True))
                                                      End Sub)
                Assert.Equal(DialogResult.OK, AccesPass.ShowDialog())
                Assert.Equal(990051, AccesPass.Lecteur)
                Assert.Equal(1, AccesPass.Nombre)
                Assert.Equal(0, AccesPass.Montant)
                Assert.Equal("Badge oublié", AccesPass.Detail)
            End Using
        Finally
            Supprimer("DELETE FROM ACC_Lecteur WHERE Lecteur_Id IN (990051, 990052)")
        End Try
    End Sub

    ' Comme frmCafet (078) : le débit collectif des hôtes choisis, sans article.
    <Fact>
    Public Sub HotePassageDebitMultipleRendLesHotes()
        ConnecterBase()
        Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990061, 1, 0, 0, 'ZZDEBIT', 'Un'), (990062, 1, 0, 0, 'ZZDEBIT', 'Deux')")
        Try
            Using _fDHote As New frmHotePassage
                _fDHote.DebitMultiple = True
                _fDHote.Appli_Id = 3
                _fDHote.Etab_Id = 1
                _fDHote.SelectHoteVisible = True
                RepondreSaisie(Of frmHotePassage)("ZZDEBIT", Sub(f) Ctl(Of NumericUpDown)(f, "numMontant").Value = 1.2D)
                Assert.Equal(DialogResult.OK, _fDHote.ShowDialog())
                Assert.Equal(New String() {"990061", "990062"}, _fDHote.Valeur.Split(","c).OrderBy(Function(s) s).ToArray)
                Assert.Equal(Usage.Dejeuner, _fDHote.Usage)
                Assert.Equal(120, _fDHote.Montant)
                Assert.Equal(1, _fDHote.Nombre)
                Assert.Null(_fDHote.ListeArticlesCafet)
            End Using
        Finally
            Supprimer("DELETE FROM TSF_Hote WHERE Hote_Id IN (990061, 990062)")
        End Try
    End Sub

    ' Comme frmReserv (077) : la réservation collective des hôtes choisis, du lundi au vendredi
    ' sauf le mercredi, deux par jour.
    <Fact>
    Public Sub HotePassageReservationRendLaPeriode()
        ConnecterBase()
        Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990063, 1, 0, 0, 'ZZRESA', 'Un')")
        Try
            Using fFormHote As New frmHotePassage
                fFormHote.Appli_Id = Appli.Self
                fFormHote.Etab_Id = 1
                RepondreSaisie(Of frmHotePassage)("ZZRESA", Sub(f)
                                                                Ctl(Of DateTimePicker)(f, "dtpDateRepas").Value = New Date(2026, 12, 14)
                                                                Dim Fin As DateTimePicker = Ctl(Of DateTimePicker)(f, "dtpDateFin")
                                                                Fin.Value = New Date(2026, 12, 18)
                                                                Fin.Checked = True
                                                                Ctl(Of CheckBox)(f, "chkJour4").Checked = False
                                                                Ctl(Of NumericUpDown)(f, "numNbReservations").Value = 2
                                                                Ctl(Of CheckBox)(f, "chkRepasNonPrevu").Checked = True
                                                            End Sub)
                Assert.Equal(DialogResult.OK, fFormHote.ShowDialog())
                Assert.Equal("990063", fFormHote.Valeur)
                Assert.Equal(Appli.Self, fFormHote.Appli_Id)
                Assert.Equal(Usage.Dejeuner, fFormHote.Usage)
                Assert.Equal(New Date(2026, 12, 14), fFormHote.Date_Repas)
                Assert.Equal(New Date(2026, 12, 18), fFormHote.DateFin)
                ' Bit 4 (le mercredi) ôté des sept jours.
                Assert.Equal(127 - 8, fFormHote.JoursAReserver)
                Assert.Equal(2, fFormHote.NbReservations)
                Assert.True(fFormHote.ReserverSurRepasNonPrevu)
            End Using
        Finally
            Supprimer("DELETE FROM TSF_Hote WHERE Hote_Id = 990063")
        End Try
    End Sub

    ' Comme TS_HoteArticleAVendre (011) : une vente d'articles encaissée en même temps.
    <Fact>
    Public Sub HoteConsoRendLaVenteEtLEncaissement()
        ConnecterBase()
        Executer("INSERT INTO ART_Article (Article_Id, Article_Code, Article_Nom, Article_Prix_Vente, Article_Prix_Revient, Tva_Id) VALUES " & _
                 "(990071, 'ZZ01', 'Cahier', 250, 100, 2), (990072, 'ZZ02', 'Stylo', 120, NULL, NULL)", _
                 "INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (990071, '5300', 'Caisse')", _
                 "INSERT INTO TSC_MoyPaiement (MoyPaiement_Id, MoyPaiement_Lib, MoyPaiement_Abreviation, Compte_Id) VALUES (990071, 'Espèces', 'ESP', 990071)", _
                 "INSERT INTO TSC_CompteEtab (Compte_Id, Etab_Id) VALUES (990071, 1)")
        Try
            Using frmArticleAVendre As New frmHoteConso(Nothing)
                frmArticleAVendre.Hote_Id = 990070
                frmArticleAVendre.Etab_Id = 1
                RepondreSaisie(Of frmHoteConso)("", Sub(f)
                                                        Dim grd As DataGridView = Ctl(Of DataGridView)(f, "grdArticle")
                                                        grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Article_Code").Value) = "ZZ01").Cells("Nb_Article").Value = 2
                                                        grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Article_Code").Value) = "ZZ02").Cells("Nb_Article").Value = 1
                                                        Ctl(Of CheckBox)(f, "chkEncaisser").Checked = True
                                                        Dim cbo As ComboBox = Ctl(Of ComboBox)(f, "cboMoyPaiement")
                                                        cbo.SelectedIndex = cbo.Items.Cast(Of KeyValuePair(Of Integer, String)).ToList.FindIndex(Function(p) p.Key = 990071)
                                                    End Sub)
                Assert.Equal(DialogResult.OK, frmArticleAVendre.ShowDialog())
                Assert.Equal(620, frmArticleAVendre.Montant)
                Assert.Equal(1, frmArticleAVendre.Nombre)
                Dim Liste As DataTable = frmArticleAVendre.ListeArticles
                Assert.Equal(2, Liste.Rows.Count)
                Dim Cahier As DataRow = Liste.Select("Article_Id = 990071")(0)
                Assert.Equal(2, CInt(Cahier("Nb_Article")))
                Assert.Equal(250, CInt(VELRELIA.Conversion.Convert.AmountToInteger(Cahier("Article_Prix_Vente"))))
                Assert.True(frmArticleAVendre.EncaisserEnMemeTemps)
                Assert.Equal(990071, frmArticleAVendre.CompteDebit_Id)
                Assert.Equal("Caisse - 5300", frmArticleAVendre.InfoEncaiss.MoyPaiement_Lib)
            End Using
        Finally
            Supprimer("DELETE FROM TSC_CompteEtab WHERE Compte_Id = 990071", "DELETE FROM TSC_MoyPaiement WHERE MoyPaiement_Id = 990071", _
                      "DELETE FROM TSC_Compte WHERE Compte_Id = 990071", "DELETE FROM ART_Article WHERE Article_Id IN (990071, 990072)")
        End Try
    End Sub

End Class
