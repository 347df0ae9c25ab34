''' <summary>
''' Hosts a NotifyIcon in a form that moves itself off-screen when loaded, passes icon clicks on
''' through NotifyIconClick, and hides the icon when the form closes.
''' </summary>
Public Class frmNotify
    Public Event NotifyIconClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Sub frmNotify_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Width and Height are read before Bounds changes, so a 300x200 form becomes a 1x1 window
        ' at (-600,-400), out of sight.
        Me.Bounds = New Rectangle(-2 * Me.Width, -2 * Me.Height, 1, 1)

    End Sub
    Private Sub frmNotify_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.NotifyIcon.Visible = False
    End Sub

    Private Sub NotifyIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon.Click
        ' The original sender and arguments are passed on unchanged to listeners.
        RaiseEvent NotifyIconClick(sender, e)
    End Sub


End Class
