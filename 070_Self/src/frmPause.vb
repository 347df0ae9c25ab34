''' <summary>
''' Shows a pause window that closes itself when its close button is clicked or when the form
''' receives an Escape, F10 or media-stop key press.
''' </summary>
Public Class frmPause

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub frmPause_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' All three listed keys have the same effect, closing the form, and any other key is
        ' ignored so the window stays open.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
            Case System.Windows.Forms.Keys.F10
                Me.Close()
            Case System.Windows.Forms.Keys.MediaStop
                Me.Close()
        End Select
    End Sub

End Class
