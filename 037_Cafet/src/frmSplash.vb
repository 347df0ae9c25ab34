' Splash form that, on load, registers itself in fSplash and shows the logo and program version.
' It then starts an STA background thread running Demarrage. Other threads update the message
' label or hide the form through helpers that marshal the change onto the form's UI thread.
Imports System.Threading

Public Class frmSplash

    Delegate Sub SetMessageCallback(ByVal Value As String)
    Delegate Sub SetVisibleCallback(ByVal Value As Boolean)
    Private oThread As Thread

    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal Value As String)
            SetMessage(Value)
        End Set
    End Property

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Assigned before the thread starts, so it is already set when Demarrage runs.
        fSplash = Me

        oThread = New Thread(New ThreadStart(AddressOf Demarrage))
        ' Must be set before Start, because apartment state cannot change once the thread runs.
        oThread.SetApartmentState(ApartmentState.STA)

        imgLogo.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.logo.png")

        Try
            lblVersion.Text = "V " & VELRELIA.IO.File.GetVersion(Application.StartupPath & "\TS.exe")
        Catch ex As Exception
            ' An unreadable version blanks the label instead of failing the load.
            lblVersion.Text = ""
        End Try

        oThread.Start()

    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        oThread.Abort()
        Application.Exit()
    End Sub

#Region "Thread Safety"

    Private Sub SetMessage(ByVal Value As String)

        ' Off the UI thread, the method re-enters itself through Invoke and blocks until the label
        ' is set.
        If (Me.lblMessage.InvokeRequired) Then

            Dim d As New SetMessageCallback(AddressOf SetMessage)
            Me.Invoke(d, New Object() {Value})

        Else

            Me.lblMessage.Text = Value

        End If

    End Sub

    Private Sub SetVisible(ByVal Value As Boolean)

        If (Me.InvokeRequired) Then

            Dim d As New SetVisibleCallback(AddressOf SetVisible)
            Me.Invoke(d, New Object() {Value})

        Else

            Me.Visible = Value

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Goes through SetVisible, so any thread may call it.
    ''' </summary>
    Public Sub Ferme()
        SetVisible(False)
    End Sub

End Class
