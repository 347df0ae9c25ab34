Imports System.Threading

''' <summary>
''' Avancement d'un traitement en étapes : la liste des étapes (AjouterEtape), l'étape en cours
''' validée (ValiderEtape) réussie ou en échec, une barre de progression nourrie par l'évènement
''' Progress des copies et compressions, et le message de fin. ShowDialog démarre
''' ThreadAvancement (avec la fenêtre en paramètre) ; ses méthodes peuvent être appelées depuis
''' ce thread. La fenêtre se ferme par Fermer, ou par l'utilisateur une fois le traitement fini.
''' </summary>
Public Class frmAvancement
    Inherits PopupTS

    Private Const ETAPE_ATTENTE As String = "      "
    Private Const ETAPE_EN_COURS As String = "  >>  "
    Private Const ETAPE_REUSSIE As String = "  OK  "
    Private Const ETAPE_ECHEC As String = "  X   "

    Private _Etapes As New List(Of String)
    Private _EtapeEnCours As Integer = 0
    Private _ThreadAvancement As Thread
    Private _Termine As Boolean = False
    Private _AutoriserAnnulation As Boolean = False
    Private _Annule As Boolean = False

    Private lblDescription As Label
    Friend WithEvents lstEtapes As ListBox
    Private lblProgress As Label
    Private prgAvancement As ProgressBar
    Private lblMessageFin As Label
    Friend WithEvents cmdAnnuler As Button
    Friend WithEvents cmdFermer As Button
    Private WithEvents tmrThread As System.Windows.Forms.Timer

    Public Sub New()
        MyBase.New()
        lblDescription = New Label
        lstEtapes = New ListBox
        lblProgress = New Label
        prgAvancement = New ProgressBar
        lblMessageFin = New Label
        cmdAnnuler = New Button
        cmdFermer = New Button
        tmrThread = New System.Windows.Forms.Timer
        Me.SuspendLayout()
        lblDescription.Location = New Point(12, 8)
        lblDescription.Size = New Size(456, 36)
        lstEtapes.Location = New Point(12, 48)
        lstEtapes.Size = New Size(456, 150)
        lstEtapes.Font = New Font("Courier New", 9.0!)
        lstEtapes.IntegralHeight = False
        lblProgress.Location = New Point(12, 204)
        lblProgress.Size = New Size(456, 16)
        lblProgress.AutoEllipsis = True
        prgAvancement.Location = New Point(12, 222)
        prgAvancement.Size = New Size(456, 16)
        lblMessageFin.Location = New Point(12, 244)
        lblMessageFin.Size = New Size(456, 60)
        cmdAnnuler.Location = New Point(296, 310)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        cmdAnnuler.Visible = False
        cmdFermer.Location = New Point(388, 310)
        cmdFermer.Size = New Size(80, 26)
        cmdFermer.Text = "Fermer"
        cmdFermer.Enabled = False
        tmrThread.Interval = 200
        Me.ClientSize = New Size(480, 346)
        Me.Controls.AddRange(New Control() {lblDescription, lstEtapes, lblProgress, prgAvancement, lblMessageFin, cmdAnnuler, cmdFermer})
        Me.ControlBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        AfficherProgress(False)
    End Sub

#Region " Propriétés "

    ''' <summary>Texte qui décrit le traitement, au-dessus des étapes.</summary>
    Public Property TextDescription() As String
        Get
            Return lblDescription.Text
        End Get
        Set(ByVal value As String)
            Sur(Sub() lblDescription.Text = value)
        End Set
    End Property

    ''' <summary>Le traitement, démarré à l'affichage avec cette fenêtre en paramètre.</summary>
    Public Property ThreadAvancement() As Thread
        Get
            Return _ThreadAvancement
        End Get
        Set(ByVal value As Thread)
            _ThreadAvancement = value
        End Set
    End Property

    ''' <summary>Le traitement est fini : l'utilisateur peut fermer la fenêtre.</summary>
    Public Property Termine() As Boolean
        Get
            Return _Termine
        End Get
        Set(ByVal value As Boolean)
            _Termine = value
            Sur(Sub()
                    cmdFermer.Enabled = value
                    cmdAnnuler.Enabled = Not value
                End Sub)
        End Set
    End Property

    ''' <summary>L'utilisateur peut demander l'arrêt du traitement (bouton Annuler).</summary>
    Public Property AutoriserAnnulation() As Boolean
        Get
            Return _AutoriserAnnulation
        End Get
        Set(ByVal value As Boolean)
            _AutoriserAnnulation = value
            Sur(Sub() cmdAnnuler.Visible = value)
        End Set
    End Property

#End Region

#Region " Méthodes "

    ''' <summary>Ajoute une étape à la liste ; la première devient l'étape en cours.</summary>
    Public Sub AjouterEtape(ByVal Libelle As String)
        Sur(Sub()
                _Etapes.Add(Libelle)
                lstEtapes.Items.Add("")
                AfficherEtape(_Etapes.Count - 1)
            End Sub)
    End Sub

    ''' <summary>
    ''' Valide l'étape en cours, réussie ou en échec ; avec EtapeSuivante, passe à la suivante.
    ''' </summary>
    Public Sub ValiderEtape(Optional ByVal Reussie As Boolean = True, Optional ByVal EtapeSuivante As Boolean = True)
        Sur(Sub()
                If _EtapeEnCours >= _Etapes.Count Then Exit Sub
                lstEtapes.Items(_EtapeEnCours) = IIf(Reussie, ETAPE_REUSSIE, ETAPE_ECHEC) & _Etapes(_EtapeEnCours)
                If EtapeSuivante Then
                    _EtapeEnCours += 1
                    If _EtapeEnCours < _Etapes.Count Then AfficherEtape(_EtapeEnCours)
                End If
            End Sub)
    End Sub

    Private Sub AfficherEtape(ByVal i As Integer)
        lstEtapes.Items(i) = IIf(i = _EtapeEnCours, ETAPE_EN_COURS, ETAPE_ATTENTE) & _Etapes(i)
    End Sub

    ''' <summary>Montre ou masque la barre de progression de l'étape en cours.</summary>
    Public Sub AfficherProgress(ByVal Afficher As Boolean)
        Sur(Sub()
                prgAvancement.Value = 0
                lblProgress.Text = ""
                prgAvancement.Visible = Afficher
                lblProgress.Visible = Afficher
            End Sub)
    End Sub

    ''' <summary>
    ''' Abonné à l'évènement Progress d'une copie ou d'une compression : avance la barre, montre
    ''' le fichier en cours, et rend l'annulation demandée par l'utilisateur.
    ''' </summary>
    Public Sub Progress(ByVal sender As Object, ByVal e As VELRELIA.IO.ProgressEventArgs)
        If _Annule Then e.Cancel = True
        Dim Valeur As Double = e.ProgressValue
        Dim Texte As String = IIf(String.IsNullOrEmpty(e.CurrentFile), e.Message, e.CurrentFile)
        Sur(Sub()
                If Valeur >= 0 AndAlso Valeur <= 100 Then prgAvancement.Value = CInt(Valeur)
                If Not String.IsNullOrEmpty(Texte) Then lblProgress.Text = Texte
            End Sub)
    End Sub

    ''' <summary>Montre le message de fin ; le traitement est terminé.</summary>
    Public Sub AfficherMessageFin(ByVal Message As String)
        Sur(Sub()
                lblMessageFin.Text = Message
                lblMessageFin.Height = Math.Max(lblMessageFin.Height, lblMessageFin.GetPreferredSize(New Size(lblMessageFin.Width, 0)).Height)
                Me.ClientSize = New Size(Me.ClientSize.Width, Math.Max(Me.ClientSize.Height, lblMessageFin.Bottom + 46))
                cmdAnnuler.Top = lblMessageFin.Bottom + 8
                cmdFermer.Top = lblMessageFin.Bottom + 8
            End Sub)
        Termine = True
    End Sub

    ''' <summary>Change le titre de la fenêtre.</summary>
    Public Sub DefinirTitre(ByVal Titre As String)
        Sur(Sub() Me.Titre = Titre)
    End Sub

    ''' <summary>Ramène la fenêtre au premier plan.</summary>
    Public Sub AfficherFenetre()
        Sur(Sub()
                If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
                If Me.Visible Then Me.Activate()
            End Sub)
    End Sub

    ''' <summary>Ferme la fenêtre (depuis le traitement).</summary>
    Public Sub Fermer()
        _Termine = True
        Sur(Sub() Me.Close())
    End Sub

    ''' <summary>Ferme la fenêtre (même chose que Fermer).</summary>
    Public Sub FermerFenetre()
        Fermer()
    End Sub

    ' Exécute l'action sur le thread de la fenêtre.
    Private Sub Sur(ByVal Action As MethodInvoker)
        If Me.IsDisposed Then Exit Sub
        If Me.IsHandleCreated AndAlso Me.InvokeRequired Then
            Me.Invoke(Action)
        Else
            Action()
        End If
    End Sub

#End Region

#Region " Evènements "

    Private Sub frmAvancement_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If _ThreadAvancement Is Nothing OrElse (_ThreadAvancement.ThreadState And ThreadState.Unstarted) = 0 Then Exit Sub
        _ThreadAvancement.IsBackground = True
        Try
            _ThreadAvancement.Start(Me)
        Catch ex As InvalidOperationException
            ' Thread sans paramètre.
            _ThreadAvancement.Start()
        End Try
        tmrThread.Start()
    End Sub

    ' Le traitement s'est terminé : l'utilisateur peut fermer la fenêtre.
    Private Sub tmrThread_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrThread.Tick
        If Not _ThreadAvancement.IsAlive Then
            tmrThread.Stop()
            Termine = True
        End If
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnuler.Click
        _Annule = True
        cmdAnnuler.Enabled = False
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub frmAvancement_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmrThread.Stop()
    End Sub

#End Region

End Class
