Imports System.Threading

''' <summary>
''' Fenêtre modale d'un traitement long : ShowDialog démarre ThreadAppele et reste ouverte
''' jusqu'à Ferme ou la fin du thread. Son bouton Annuler lève AnnuleThread, tant que
''' Annulation est vrai ; le thread appelé teste alors son indicateur et se termine.
''' </summary>
Public Class frmStopTraitement
    Inherits System.Windows.Forms.Form

    ''' <summary>Levé quand l'utilisateur demande l'annulation du traitement.</summary>
    Public Event AnnuleThread()

    Private _ThreadAppele As Thread
    Private _TraitementDirect As [Delegate]
    Private _ParametreThread As Object
    Private _AvecParametre As Boolean = False
    Private _Annulation As Boolean = True
    Private _Fermer As Boolean = False

    Private WithEvents lblMessage As Label
    Private WithEvents cmdAnnuler As Button
    Private WithEvents tmrThread As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        components = New System.ComponentModel.Container
        lblMessage = New Label
        cmdAnnuler = New Button
        tmrThread = New System.Windows.Forms.Timer(components)
        Me.SuspendLayout()
        lblMessage.Location = New Point(12, 12)
        lblMessage.Size = New Size(276, 40)
        lblMessage.TextAlign = ContentAlignment.MiddleCenter
        lblMessage.Text = "Traitement en cours, veuillez patienter..."
        cmdAnnuler.Location = New Point(106, 60)
        cmdAnnuler.Size = New Size(88, 26)
        cmdAnnuler.Text = "Annuler"
        tmrThread.Interval = 100
        Me.ClientSize = New Size(300, 98)
        Me.Controls.Add(lblMessage)
        Me.Controls.Add(cmdAnnuler)
        Me.ControlBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Traitement en cours"
        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

#Region " Propriétés "

    ''' <summary>Le thread du traitement, démarré à l'affichage de la fenêtre.</summary>
    Public Property ThreadAppele() As Thread
        Get
            Return _ThreadAppele
        End Get
        Set(ByVal value As Thread)
            _ThreadAppele = value
        End Set
    End Property

    ''' <summary>Le traitement à lancer sur le thread de la fenêtre, à la place de ThreadAppele.</summary>
    Friend Property TraitementDirect() As [Delegate]
        Get
            Return _TraitementDirect
        End Get
        Set(ByVal value As [Delegate])
            _TraitementDirect = value
        End Set
    End Property

    ''' <summary>Paramètre passé au thread quand il est ParameterizedThreadStart.</summary>
    Public Property ParametreThread() As Object
        Get
            Return _ParametreThread
        End Get
        Set(ByVal value As Object)
            _ParametreThread = value
            _AvecParametre = True
        End Set
    End Property

    ''' <summary>L'annulation est encore permise (le bouton Annuler est actif).</summary>
    Public Property Annulation() As Boolean
        Get
            Return _Annulation
        End Get
        Set(ByVal value As Boolean)
            _Annulation = value
            If Me.IsHandleCreated AndAlso Me.InvokeRequired Then
                Me.BeginInvoke(New MethodInvoker(AddressOf MajBouton))
            Else
                MajBouton()
            End If
        End Set
    End Property

#End Region

#Region " Méthodes "

    ''' <summary>Ferme la fenêtre ; peut être appelé depuis le thread du traitement.</summary>
    Public Sub Ferme()
        _Fermer = True
        If Me.IsDisposed OrElse Not Me.IsHandleCreated Then Exit Sub
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        Else
            Me.Close()
        End If
    End Sub

    Private Sub MajBouton()
        cmdAnnuler.Enabled = _Annulation
    End Sub

#End Region

#Region " Evènements "

    Private Sub frmStopTraitement_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        MajBouton()
        If _Fermer Then
            Me.Close()
        ElseIf Not _TraitementDirect Is Nothing Then
            Me.Refresh()
            If _AvecParametre Then DirectCast(_TraitementDirect, ParameterizedThreadStart).Invoke(_ParametreThread) Else DirectCast(_TraitementDirect, ThreadStart).Invoke()
            Me.Close()
        ElseIf Not _ThreadAppele Is Nothing Then
            If (_ThreadAppele.ThreadState And System.Threading.ThreadState.Unstarted) <> 0 Then
                If _AvecParametre Then _ThreadAppele.Start(_ParametreThread) Else _ThreadAppele.Start()
            End If
            tmrThread.Start()
        End If
    End Sub

    Private Sub tmrThread_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrThread.Tick
        ' Le traitement s'est terminé sans appeler Ferme.
        If _ThreadAppele Is Nothing OrElse Not _ThreadAppele.IsAlive Then
            tmrThread.Stop()
            Me.Close()
        End If
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnuler.Click
        If Not _Annulation Then Exit Sub
        cmdAnnuler.Enabled = False
        lblMessage.Text = "Annulation en cours..."
        RaiseEvent AnnuleThread()
    End Sub

    Private Sub frmStopTraitement_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmrThread.Stop()
    End Sub

#End Region

End Class
