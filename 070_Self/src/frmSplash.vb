' Startup splash window that runs Demarrage on a separate STA thread and puts itself in
' modMain.fSplash so other code can reach it. Message and Ferme may be called from that worker
' thread. SetMessage and SetVisible check InvokeRequired and, when called off the UI thread, call
' themselves again through a delegate with Me.Invoke, so the label and visibility always change on
' the UI thread. The close button aborts the worker and exits the application.
Imports VELRELIA.Global

Public Class frmSplash

    Private oThread As System.Threading.Thread

    Public Delegate Sub SetMessageCallback(ByVal Value As String)
    Public Delegate Sub SetVisibleCallback(ByVal Value As Boolean)
    Public Delegate Sub CloseCallback()

    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal value As String)
            SetMessage(value)
        End Set
    End Property


    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'On met le splash ds une variable globalement accessible
        modMain.fSplash = Me

        ' The thread is only started at the end of Load, after the image and version label are
        ' set.
        oThread = New System.Threading.Thread(AddressOf Demarrage)
        oThread.SetApartmentState(Threading.ApartmentState.STA)

        imgForm.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.colibri.png")

        Try
            lblVersion.Text = "V " & VELRELIA.IO.File.GetVersion(Application.StartupPath & "\TS.exe")
        Catch ex As Exception
            ' If the version of TS.exe cannot be read, the label is left empty instead of failing
            ' the load.
            lblVersion.Text = ""
        End Try
        oThread.Start()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        oThread.Abort()
        Application.Exit()
    End Sub

    Private Sub SetMessage(ByVal Value As String)
        If lblMessage.InvokeRequired Then
            Dim d As New SetMessageCallback(AddressOf SetMessage)
            Me.Invoke(d, New Object() {Value})
        Else
            Me.lblMessage.Text = Value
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

    'On ferme le form
    Public Sub Ferme()
        ' The splash is hidden, not closed.
        SetVisible(False)
    End Sub

End Class
