' Splash window that runs the startup routine Demarrage on a separate STA thread and shows its
' progress. Load stores the form in fSplash, loads the images and version label, then starts the
' thread. The startup code can set Message or call Ferme from its own thread, because SetMessage
' and SetVisible marshal to the UI thread through Invoke. The close button aborts the thread and
' exits the application.
Imports VELRELIA
Imports System.Threading

Public Class frmSplash
    Public Delegate Sub SetMessageCallback(ByVal Value As String)
    Public Delegate Sub SetVisibleCallback(ByVal Value As Boolean)
    Public Delegate Sub CloseCallback()


    Private _ThreadAppele As Thread
    Public Property ThreadAppele() As Thread
        Get
            Return _ThreadAppele
        End Get
        Set(ByVal value As Thread)
            _ThreadAppele = value
        End Set
    End Property

    ''' <summary>
    ''' The setter goes through SetMessage, so the startup thread can assign it.
    ''' </summary>
    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal value As String)
            SetMessage(value)
        End Set
    End Property

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This is stored before the thread starts, so it is already set when Demarrage begins
        ' running.
        fSplash = Me
        'Initialisation du thread pour permettre aux autres applications d'accéder à la fenêtre du splash
        _ThreadAppele = New Thread(New ThreadStart(AddressOf modMain.Demarrage))
        'Précise que le thread est en mode STA
        _ThreadAppele.SetApartmentState(ApartmentState.STA)
        imgForm.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.colibri2.png")
        imgLogo.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.logo.png")
        Try
            lblVersion.Text = "V " & VELRELIA.IO.File.GetVersion(Application.StartupPath & "\TS.exe")
        Catch ex As Exception
            lblVersion.Text = ""
        End Try
        'Démarrage du thread
        _ThreadAppele.Start()
    End Sub
    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        _ThreadAppele.Abort()
        Application.Exit()
    End Sub

    Private Sub SetMessage(ByVal Value As String)
        ' Invoke blocks the calling thread until the label has been updated on the UI thread.
        If lblMessage.InvokeRequired Then
            Dim d As New SetMessageCallback(AddressOf SetMessage)
            Me.Invoke(d, New Object() {Value})
        Else
            lblMessage.Text = Value
        End If
    End Sub
    Private Sub SetVisible(ByVal Value As Boolean)
        If Me.InvokeRequired Then
            Dim d As New SetVisibleCallback(AddressOf SetVisible)
            Me.Invoke(d, New Object() {Value})
        Else
            Me.Visible = Value
        End If
    End Sub
    ''' <summary>
    ''' Ferme hides the window instead of closing it, and any thread can call it.
    ''' </summary>
    Public Sub Ferme()
        SetVisible(False)
    End Sub
End Class
