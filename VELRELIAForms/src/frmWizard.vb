Imports System.Threading
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinStatusBar

''' <summary>Le passage d'une étape de l'assistant à la suivante, que l'assistant dérivé valide.</summary>
Public Class NextEventArgs
    Inherits EventArgs

    Private _CurrentStep As Integer
    Private _NextStep As Integer
    Private _Cancel As Boolean = False

    Public Sub New(ByVal CurrentStep As Integer, ByVal NextStep As Integer)
        _CurrentStep = CurrentStep
        _NextStep = NextStep
    End Sub

    ''' <summary>L'étape que l'utilisateur quitte.</summary>
    Public ReadOnly Property CurrentStep() As Integer
        Get
            Return _CurrentStep
        End Get
    End Property

    ''' <summary>L'étape où il va (la suivante, ou celle que la validation choisit).</summary>
    Public Property NextStep() As Integer
        Get
            Return _NextStep
        End Get
        Set(ByVal value As Integer)
            _NextStep = value
        End Set
    End Property

    ''' <summary>Vrai : l'utilisateur reste sur l'étape.</summary>
    Public Property Cancel() As Boolean
        Get
            Return _Cancel
        End Get
        Set(ByVal value As Boolean)
            _Cancel = value
        End Set
    End Property

End Class

''' <summary>
''' L'ErrorProvider des assistants. Sous Mono, placer l'icône d'une page d'onglet échoue (« Not a
''' child control » : une TabControl ne prend que des pages) : l'alignement de l'icône d'une page
''' est alors sans effet.
''' </summary>
Public Class ErrorProviderAssistant
    Inherits ErrorProvider

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
    End Sub

    Public Shadows Sub SetIconAlignment(ByVal control As Control, ByVal value As ErrorIconAlignment)
        If TypeOf control.Parent Is TabControl Then Exit Sub
        MyBase.SetIconAlignment(control, value)
    End Sub

End Class

''' <summary>
''' Base des assistants (imports) : une page par étape (tabPageControl0 à 12), chacune avec son
''' bandeau (PanelN : lblTitreN, lblDescriptionN, et ImageN), le logo à gauche, les boutons Aide,
''' Précédent, Suivant, Terminer et Annuler, et la barre d'état (StatusBarTexte, ProgressBar).
''' Suivant lève ValideEtape : l'assistant dérivé peut refuser le passage (Cancel) ou choisir
''' l'étape suivante (NextStep) ; l'étape atteinte est préparée par EtapeN. Précédent revient
''' à l'étape d'où l'on venait. Les traitements longs passent par StartTraitement.
''' </summary>
Public Class frmWizard
    Inherits System.Windows.Forms.Form

    Public Const NB_ETAPES As Integer = 13

    ''' <summary>Levé par Suivant, pour valider l'étape en cours.</summary>
    Public Event ValideEtape(ByVal sender As Object, ByVal e As NextEventArgs)

    Private WithEvents _Traitement As New GestionTraitement
    Private _EtapeEnCours As Integer = 0
    Private _Historique As New Stack(Of Integer)
    Private _ProgressBar As VELRELIA.ControlsLook.TS_StatusProgressBar
    Private _Titres(), _Descriptions() As Label
    Private _Images() As Infragistics.Win.UltraWinEditors.UltraPictureBox

    Protected components As System.ComponentModel.IContainer
    Protected Friend WithEvents tabControl As UltraTabControl
    Protected Friend WithEvents UltraTabSharedControlsPage1 As UltraTabSharedControlsPage
    Protected Friend WithEvents tabPageControl0, tabPageControl1, tabPageControl2, tabPageControl3, tabPageControl4, tabPageControl5, tabPageControl6, _
        tabPageControl7, tabPageControl8, tabPageControl9, tabPageControl10, tabPageControl11, tabPageControl12 As UltraTabPageControl
    Protected Friend WithEvents Panel0, Panel1, Panel2, Panel3, Panel4, Panel5, Panel6, Panel7, Panel8, Panel9, Panel10, Panel11, Panel12, _
        Panel13, Panel14, Panel15, Panel16, Panel17, Panel18, Panel19, PanelLogo As Panel
    Protected Friend WithEvents Image0, Image1, Image2, Image3, Image4, Image5, Image6, Image7, Image8, Image9, Image10, Image11, Image12 As _
        Infragistics.Win.UltraWinEditors.UltraPictureBox
    Protected Friend WithEvents lblTitre0, lblTitre1, lblTitre2, lblTitre3, lblTitre4, lblTitre5, lblTitre6, lblTitre7, lblTitre8, lblTitre9, _
        lblTitre10, lblTitre11, lblTitre12 As Label
    Protected Friend WithEvents lblDescription0, lblDescription1, lblDescription2, lblDescription3, lblDescription4, lblDescription5, lblDescription6, _
        lblDescription7, lblDescription8, lblDescription9, lblDescription10, lblDescription11, lblDescription12 As Label
    Protected Friend WithEvents cmdAide, cmdPrecedent, cmdSuivant, cmdTermine, cmdAnnuler As Button
    Protected Friend WithEvents ErrorProvider As ErrorProviderAssistant
    Private pnlBoutons As Panel
    Private StatusBar As UltraStatusBar

    Public Sub New()
        components = New System.ComponentModel.Container
        tabControl = New UltraTabControl
        UltraTabSharedControlsPage1 = New UltraTabSharedControlsPage
        pnlBoutons = New Panel
        StatusBar = New UltraStatusBar
        PanelLogo = New Panel
        ErrorProvider = New ErrorProviderAssistant(components)
        Me.SuspendLayout()

        ' Les pages des étapes, sans onglets visibles : on passe de l'une à l'autre par les boutons.
        tabControl.Dock = DockStyle.Fill
        CType(tabControl, TabControl).Appearance = TabAppearance.FlatButtons
        tabControl.ItemSize = New Size(0, 1)
        tabControl.SizeMode = TabSizeMode.Fixed
        tabControl.Controls.Add(UltraTabSharedControlsPage1)
        Dim Pages(NB_ETAPES - 1) As UltraTabPageControl
        Dim Bandeaux(NB_ETAPES - 1) As Panel
        Dim Images(NB_ETAPES - 1) As Infragistics.Win.UltraWinEditors.UltraPictureBox
        Dim Titres(NB_ETAPES - 1) As Label
        Dim Descriptions(NB_ETAPES - 1) As Label
        For i As Integer = 0 To NB_ETAPES - 1
            Pages(i) = New UltraTabPageControl
            Bandeaux(i) = New Panel With {.BackColor = Color.White, .Location = New Point(0, 0), .Size = New Size(520, 64), _
                                          .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right}
            Titres(i) = New Label With {.Font = New Font("Tahoma", 9.75!, FontStyle.Bold), .Location = New Point(12, 8), .Size = New Size(500, 18), .BackColor = Color.Transparent}
            Descriptions(i) = New Label With {.Location = New Point(24, 28), .Size = New Size(488, 34), .BackColor = Color.Transparent}
            Bandeaux(i).Controls.Add(Titres(i))
            Bandeaux(i).Controls.Add(Descriptions(i))
            Images(i) = New Infragistics.Win.UltraWinEditors.UltraPictureBox With {.Location = New Point(528, 8), .Size = New Size(48, 48), _
                                                                                   .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
            Pages(i).Controls.Add(Bandeaux(i))
            Pages(i).Controls.Add(Images(i))
            Dim t As New UltraTab("Etape" & i, "Etape " & i)
            t.TabPage = Pages(i)
            tabControl.Tabs.Add(t)
        Next
        tabPageControl0 = Pages(0) : tabPageControl1 = Pages(1) : tabPageControl2 = Pages(2) : tabPageControl3 = Pages(3)
        tabPageControl4 = Pages(4) : tabPageControl5 = Pages(5) : tabPageControl6 = Pages(6) : tabPageControl7 = Pages(7)
        tabPageControl8 = Pages(8) : tabPageControl9 = Pages(9) : tabPageControl10 = Pages(10) : tabPageControl11 = Pages(11)
        tabPageControl12 = Pages(12)
        _Titres = Titres : _Descriptions = Descriptions : _Images = Images
        Panel0 = Bandeaux(0) : Panel1 = Bandeaux(1) : Panel2 = Bandeaux(2) : Panel3 = Bandeaux(3) : Panel4 = Bandeaux(4)
        Panel5 = Bandeaux(5) : Panel6 = Bandeaux(6) : Panel7 = Bandeaux(7) : Panel8 = Bandeaux(8) : Panel9 = Bandeaux(9)
        Panel10 = Bandeaux(10) : Panel11 = Bandeaux(11) : Panel12 = Bandeaux(12)
        Panel13 = New Panel : Panel14 = New Panel : Panel15 = New Panel : Panel16 = New Panel
        Panel17 = New Panel : Panel18 = New Panel : Panel19 = New Panel
        Image0 = Images(0) : Image1 = Images(1) : Image2 = Images(2) : Image3 = Images(3) : Image4 = Images(4)
        Image5 = Images(5) : Image6 = Images(6) : Image7 = Images(7) : Image8 = Images(8) : Image9 = Images(9)
        Image10 = Images(10) : Image11 = Images(11) : Image12 = Images(12)
        lblTitre0 = Titres(0) : lblTitre1 = Titres(1) : lblTitre2 = Titres(2) : lblTitre3 = Titres(3) : lblTitre4 = Titres(4)
        lblTitre5 = Titres(5) : lblTitre6 = Titres(6) : lblTitre7 = Titres(7) : lblTitre8 = Titres(8) : lblTitre9 = Titres(9)
        lblTitre10 = Titres(10) : lblTitre11 = Titres(11) : lblTitre12 = Titres(12)
        lblDescription0 = Descriptions(0) : lblDescription1 = Descriptions(1) : lblDescription2 = Descriptions(2)
        lblDescription3 = Descriptions(3) : lblDescription4 = Descriptions(4) : lblDescription5 = Descriptions(5)
        lblDescription6 = Descriptions(6) : lblDescription7 = Descriptions(7) : lblDescription8 = Descriptions(8)
        lblDescription9 = Descriptions(9) : lblDescription10 = Descriptions(10) : lblDescription11 = Descriptions(11)
        lblDescription12 = Descriptions(12)

        ' Les boutons de l'assistant, sur la fenêtre même (les assistants dérivés les ordonnent
        ' parmi ses contrôles), devant la bande pnlBoutons au-dessus de la barre d'état.
        pnlBoutons.Dock = DockStyle.Bottom
        pnlBoutons.Height = 40
        Dim y As Integer = 500 - StatusBar.Height - pnlBoutons.Height + 7
        cmdAide = New Button With {.Text = "&Aide", .Location = New Point(8, y), .Size = New Size(84, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
        cmdPrecedent = New Button With {.Text = "< &Précédent", .Size = New Size(92, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        cmdSuivant = New Button With {.Text = "&Suivant >", .Size = New Size(92, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        cmdTermine = New Button With {.Text = "&Terminer", .Size = New Size(92, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        cmdAnnuler = New Button With {.Text = "A&nnuler", .Size = New Size(92, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        pnlBoutons.Width = 720
        Dim x As Integer = pnlBoutons.Width - 8
        For Each b As Button In New Button() {cmdAnnuler, cmdTermine, cmdSuivant, cmdPrecedent}
            x -= b.Width
            b.Location = New Point(x, y)
            x -= 6
        Next
        Me.Controls.AddRange(New Control() {cmdAide, cmdPrecedent, cmdSuivant, cmdTermine, cmdAnnuler})

        ' La barre d'état : un texte et la progression des traitements.
        Dim PanelTexte As New UltraStatusPanel With {.Key = "Texte", .SizingMode = PanelSizingMode.Spring, .Style = PanelStyle.Text}
        Dim PanelProgress As New UltraStatusPanel With {.Key = "Progress", .SizingMode = PanelSizingMode.Automatic, .Style = PanelStyle.Progress, .Visible = False}
        StatusBar.Dock = DockStyle.Bottom
        StatusBar.Panels.AddRange(New UltraStatusPanel() {PanelTexte, PanelProgress})
        _ProgressBar = New VELRELIA.ControlsLook.TS_StatusProgressBar(PanelProgress)

        PanelLogo.BackColor = Color.FromArgb(60, 114, 165)
        PanelLogo.Dock = DockStyle.Left
        PanelLogo.Width = 150

        Me.ClientSize = New Size(720, 500)
        Me.Controls.Add(tabControl)
        Me.Controls.Add(PanelLogo)
        Me.Controls.Add(pnlBoutons)
        Me.Controls.Add(StatusBar)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()
        AfficherBoutons()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

#Region " Propriétés "

    ''' <summary>Le bouton Suivant est actif.</summary>
    Public Property EnabledSuivant() As Boolean
        Get
            Return cmdSuivant.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdSuivant.Enabled = value
        End Set
    End Property

    ''' <summary>Le bouton Précédent est actif.</summary>
    Public Property EnabledPrecedent() As Boolean
        Get
            Return cmdPrecedent.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdPrecedent.Enabled = value
        End Set
    End Property

    ''' <summary>Le texte de la barre d'état.</summary>
    Public Property StatusBarTexte() As String
        Get
            Return StatusBar.Panels("Texte").Text
        End Get
        Set(ByVal value As String)
            StatusBar.Panels("Texte").Text = value
        End Set
    End Property

    ''' <summary>La progression des traitements, dans la barre d'état.</summary>
    Public ReadOnly Property ProgressBar() As VELRELIA.ControlsLook.TS_StatusProgressBar
        Get
            Return _ProgressBar
        End Get
    End Property

    ''' <summary>Les étapes (ConfigEtape, dans l'ordre) : chacune donne son bandeau à sa page ; l'assistant repart de la première.</summary>
    Public WriteOnly Property ListEtapes() As ArrayList
        Set(ByVal value As ArrayList)
            For i As Integer = 0 To Math.Min(value.Count, NB_ETAPES) - 1
                Dim Etape As ConfigEtape = value(i)
                _Titres(i).Text = Etape.TitreTexte
                _Titres(i).Visible = Etape.TitreVisible
                _Descriptions(i).Text = Etape.DescriptionTexte
                _Descriptions(i).Visible = Etape.DescriptionVisible
                _Images(i).Visible = Etape.ImageVisible
            Next
            ' Les étapes posées, l'assistant part de la première (EtapeN règle ses boutons).
            InitStep()
        End Set
    End Property

#End Region

#Region " Etapes "

    ''' <summary>Revient à la première étape, sans historique.</summary>
    Public Sub InitStep()
        _Historique.Clear()
        AllerEtape(0)
    End Sub

    Private Sub AllerEtape(ByVal Etape As Integer)
        _EtapeEnCours = Math.Max(0, Math.Min(NB_ETAPES - 1, Etape))
        tabControl.SelectedTab = tabControl.Tabs(_EtapeEnCours)
        AfficherBoutons()
        Select Case _EtapeEnCours
            Case 0 : Etape0()
            Case 1 : Etape1()
            Case 2 : Etape2()
            Case 3 : Etape3()
            Case 4 : Etape4()
            Case 5 : Etape5()
            Case 6 : Etape6()
            Case 7 : Etape7()
            Case 8 : Etape8()
            Case 9 : Etape9()
            Case 10 : Etape10()
            Case 11 : Etape11()
            Case 12 : Etape12()
        End Select
    End Sub

    ' Précédent s'il y a d'où revenir ; Terminer à la dernière étape (les étapes peuvent en
    ' décider autrement).
    Private Sub AfficherBoutons()
        cmdPrecedent.Enabled = _Historique.Count > 0
        cmdSuivant.Enabled = _EtapeEnCours < NB_ETAPES - 1
        cmdTermine.Enabled = _EtapeEnCours = NB_ETAPES - 1
    End Sub

    ''' <summary>Prépare l'étape quand elle devient l'étape en cours.</summary>
    Public Overridable Sub Etape0()
    End Sub
    Public Overridable Sub Etape1()
    End Sub
    Public Overridable Sub Etape2()
    End Sub
    Public Overridable Sub Etape3()
    End Sub
    Public Overridable Sub Etape4()
    End Sub
    Public Overridable Sub Etape5()
    End Sub
    Public Overridable Sub Etape6()
    End Sub
    Public Overridable Sub Etape7()
    End Sub
    Public Overridable Sub Etape8()
    End Sub
    Public Overridable Sub Etape9()
    End Sub
    Public Overridable Sub Etape10()
    End Sub
    Public Overridable Sub Etape11()
    End Sub
    Public Overridable Sub Etape12()
    End Sub

#End Region

#Region " Traitements "

    ''' <summary>Lance Traitement sur un thread et attend sa fin (voir FormTS.StartTraitement).</summary>
    Public Sub StartTraitement(ByVal Traitement As ThreadStart, ByVal ProgressBar As Object)
        _Traitement.Lancer(Traitement, Nothing, False, ProgressBar)
    End Sub

    Public Sub StopTraitement()
        _Traitement.Arreter()
    End Sub

    Public Sub StopAnnulation()
        _Traitement.StopAnnulation()
    End Sub

#End Region

#Region " Boutons "

    Private Sub cmdSuivant_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSuivant.Click
        Dim args As New NextEventArgs(_EtapeEnCours, _EtapeEnCours + 1)
        RaiseEvent ValideEtape(Me, args)
        If args.Cancel Then Exit Sub
        _Historique.Push(_EtapeEnCours)
        AllerEtape(args.NextStep)
    End Sub

    Private Sub cmdPrecedent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrecedent.Click
        If _Historique.Count = 0 Then Exit Sub
        AllerEtape(_Historique.Pop())
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

#End Region

End Class
