Imports System.Threading
Imports Xunit
Imports VELRELIA.Forms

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

        ' Traitement long : s'arrête à l'annulation, sinon va au bout et appelle StopTraitement.
        Public Sub TraitementLong()
            For i As Integer = 1 To 200
                If TraitementAnnule Then Exit Sub
                Etapes = i
                Thread.Sleep(20)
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

End Class
