''' <summary>
''' Ecran de fin montré pendant la fermeture de l'application, le temps que les fenêtres se
''' ferment.
''' </summary>
Public Class frmEndScreen
    Inherits System.Windows.Forms.Form

    Private lblMessage As Label

    Public Sub New()
        lblMessage = New Label
        Me.SuspendLayout()
        lblMessage.Dock = DockStyle.Fill
        lblMessage.Font = New Font("Tahoma", 12.0!, FontStyle.Bold)
        lblMessage.ForeColor = Color.White
        lblMessage.TextAlign = ContentAlignment.MiddleCenter
        lblMessage.Text = "Fermeture de " & Application.ProductName & " en cours..." & vbCrLf & "Veuillez patienter."
        Me.BackColor = Color.FromArgb(60, 114, 165)
        Me.ClientSize = New Size(360, 120)
        Me.Controls.Add(lblMessage)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.Text = Application.ProductName
        Me.ResumeLayout(False)
    End Sub

End Class
