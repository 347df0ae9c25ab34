Imports System.Threading

''' <summary>
''' Base de toutes les fenêtres de module : fenêtre fille MDI sans bordure, avec sa barre de titre
''' (le Text de la fenêtre et un bouton de fermeture) et le panneau pnlForm qui reçoit les
''' contrôles. Elle porte le chargement (ChargeFeuille), l'actualisation (Actualiser) et les
''' traitements longs lancés sur un thread (StartTraitement), que l'utilisateur peut annuler
''' tant que StopAnnulation n'a pas été appelé.
''' </summary>
Public Class FormTS

#Region " Déclarations "

    ''' <summary>Levé quand l'utilisateur ferme la fenêtre (bouton de fermeture ou Close).</summary>
    Public Event Ferme()
    ''' <summary>Levé quand l'utilisateur annule le traitement en cours.</summary>
    Public Event AnnuleTraitement()
    ''' <summary>
    ''' Annulation de la saisie en cours, donnée par la fenêtre (le clic sur son bouton Annuler) :
    ''' appelée quand l'utilisateur ferme la fenêtre en cours de saisie.
    ''' </summary>
    Public AnnulationSaisie As MethodInvoker

    Private WithEvents _Traitement As New GestionTraitement
    Private _ModeSaisie As Boolean = False
    Private _RefreshAuto As Boolean = True
    Private _Resizable As Boolean = False
    Private _EnFermeture As Boolean = False
    Private _Desactivee As Boolean = False

#End Region

#Region " Constructeur "

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region " Propriétés "

    ''' <summary>Vrai quand l'utilisateur a annulé le traitement en cours.</summary>
    Public Property TraitementAnnule() As Boolean
        Get
            Return _Traitement.Annule
        End Get
        Set(ByVal value As Boolean)
            _Traitement.Annule = value
        End Set
    End Property

    ''' <summary>Vrai pendant une saisie : l'application est alors occupée.</summary>
    Public Property ModeSaisie() As Boolean
        Get
            Return _ModeSaisie
        End Get
        Set(ByVal value As Boolean)
            _ModeSaisie = value
        End Set
    End Property

    ''' <summary>Actualise la fenêtre (Actualiser) chaque fois qu'elle redevient active.</summary>
    <System.ComponentModel.DefaultValue(True)> _
    Public Property RefreshAuto() As Boolean
        Get
            Return _RefreshAuto
        End Get
        Set(ByVal value As Boolean)
            _RefreshAuto = value
        End Set
    End Property

    ''' <summary>La fenêtre peut être redimensionnée par l'utilisateur.</summary>
    <System.ComponentModel.DefaultValue(False)> _
    Public Property Resizable() As Boolean
        Get
            Return _Resizable
        End Get
        Set(ByVal value As Boolean)
            _Resizable = value
            Me.FormBorderStyle = IIf(value, FormBorderStyle.Sizable, FormBorderStyle.None)
        End Set
    End Property

#End Region

#Region " Chargement / Actualisation "

    ''' <summary>Charge la fenêtre et l'affiche.</summary>
    Public Overridable Sub ChargeFeuille()
        Me.Visible = True
        Me.Focus()
    End Sub

    ''' <summary>Recharge les données affichées.</summary>
    Public Overridable Sub Actualiser()
    End Sub

#End Region

#Region " Traitements "

    ''' <summary>
    ''' Lance Traitement sur un thread et attend sa fin sans bloquer l'affichage : la fenêtre
    ''' d'arrêt reste ouverte, avec son bouton d'annulation, jusqu'à StopTraitement ou la fin du
    ''' thread. ProgressBar (la barre de l'appelant, ou Nothing) est masquée à la fin.
    ''' </summary>
    Public Sub StartTraitement(ByVal Traitement As ThreadStart, ByVal ProgressBar As Object)
        _Traitement.Lancer(Traitement, Nothing, False, ProgressBar)
    End Sub

    ''' <summary>Lance Traitement sur un thread avec son paramètre (voir l'autre surcharge).</summary>
    Public Sub StartTraitement(ByVal Traitement As ParameterizedThreadStart, ByVal Parametre As Object, ByVal ProgressBar As Object)
        _Traitement.Lancer(Traitement, Parametre, True, ProgressBar)
    End Sub

    ''' <summary>Termine le traitement en cours : ferme la fenêtre d'arrêt.</summary>
    Public Sub StopTraitement()
        _Traitement.Arreter()
    End Sub

    ''' <summary>Le traitement en cours ne peut plus être annulé.</summary>
    Public Sub StopAnnulation()
        _Traitement.StopAnnulation()
    End Sub

    ''' <summary>La fenêtre d'arrêt du dernier traitement (son thread reste lisible après la fin).</summary>
    Public ReadOnly Property FormStopTraitement() As frmStopTraitement
        Get
            Return _Traitement.Dernier
        End Get
    End Property

    ''' <summary>Le bouton de fermeture de la fenêtre est actif.</summary>
    Public Property EnableFermer() As Boolean
        Get
            Return cmdFermerTS.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdFermerTS.Enabled = value
        End Set
    End Property

    Private Sub _Traitement_AnnuleTraitement() Handles _Traitement.AnnuleTraitement
        RaiseEvent AnnuleTraitement()
    End Sub

#End Region

#Region " Evènements de la fenêtre "

    Private Sub cmdFermerTS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFermerTS.Click
        Fermer()
    End Sub

    ''' <summary>
    ''' Fermeture demandée par l'utilisateur : les fenêtres abonnées à Ferme la traitent (la
    ''' plupart s'y ferment elles-mêmes) ; la fenêtre est fermée ensuite si elle est encore là.
    ''' </summary>
    Private Sub Fermer()
        If _EnFermeture Then Exit Sub
        _EnFermeture = True
        Try
            If _ModeSaisie AndAlso Not AnnulationSaisie Is Nothing Then AnnulationSaisie()
            RaiseEvent Ferme()
            If Not Me.IsDisposed AndAlso Me.Visible Then Me.Close()
        Finally
            _EnFermeture = False
        End Try
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' Une fermeture par Close passe aussi par Ferme, hors de l'évènement de fermeture.
        If Not _EnFermeture AndAlso e.CloseReason = CloseReason.UserClosing AndAlso Not FermeEvent Is Nothing Then
            e.Cancel = True
            Me.BeginInvoke(New MethodInvoker(AddressOf Fermer))
            Exit Sub
        End If
        MyBase.OnFormClosing(e)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        ' Plus de fenêtre fille : la fenêtre principale réinitialise son menu.
        If Not Me.MdiParent Is Nothing AndAlso Me.MdiParent.MdiChildren.All(Function(f) f Is Me) Then
            SignalerFenetreActive(Nothing)
        End If
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        MyBase.OnActivated(e)
        SignalerFenetreActive(Me)
        If _Desactivee AndAlso _RefreshAuto AndAlso Not _ModeSaisie AndAlso Not _Traitement.EnCours Then
            Actualiser()
        End If
        _Desactivee = False
    End Sub

    Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
        MyBase.OnDeactivate(e)
        _Desactivee = True
    End Sub

    ''' <summary>La fenêtre principale (SetActiveForm) adapte son menu à la fenêtre active.</summary>
    Private Sub SignalerFenetreActive(ByVal frm As Object)
        If Me.MdiParent Is Nothing Then Exit Sub
        Try
            CallByName(Me.MdiParent, "SetActiveForm", CallType.Method, frm)
        Catch ex As MissingMemberException
        End Try
    End Sub

    ' pnlForm occupe la fenêtre sous la barre de titre, avec une marge de 4 points : les
    ' fenêtres dérivées le dimensionnent ainsi, et il suit la taille donnée par AfficherForm.
    Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
        MyBase.OnLayout(levent)
        pnlForm.SetBounds(4, pnlTitreTS.Height, Math.Max(0, Me.ClientSize.Width - 8), Math.Max(0, Me.ClientSize.Height - pnlTitreTS.Height - 4))
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        lblTitreTS.Text = Me.Text
    End Sub

#End Region

End Class
