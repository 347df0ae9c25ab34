''' <summary>
''' A propos : le produit, sa version, la société et la description de l'application.
''' </summary>
Public Class AboutForm
    Inherits System.Windows.Forms.Form

    Private lblProduit As Label
    Private lblVersion As Label
    Private lblSociete As Label
    Private lblDescription As Label
    Friend WithEvents cmdOk As Button

    Public Sub New(ByVal Produit As String, ByVal Version As String, Optional ByVal Societe As String = "VELRELIA", Optional ByVal Description As String = "")
        lblProduit = New Label
        lblVersion = New Label
        lblSociete = New Label
        lblDescription = New Label
        cmdOk = New Button
        Me.SuspendLayout()
        lblProduit.Location = New Point(16, 16)
        lblProduit.Size = New Size(320, 24)
        lblProduit.Font = New Font("Tahoma", 12.0!, FontStyle.Bold)
        lblProduit.Text = Produit
        lblVersion.Location = New Point(16, 46)
        lblVersion.Size = New Size(320, 18)
        lblVersion.Text = "Version " & Version
        lblSociete.Location = New Point(16, 68)
        lblSociete.Size = New Size(320, 18)
        lblSociete.Text = "© " & Societe
        lblDescription.Location = New Point(16, 92)
        lblDescription.Size = New Size(320, 36)
        lblDescription.Text = Description
        cmdOk.DialogResult = DialogResult.OK
        cmdOk.Location = New Point(256, 134)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        Me.ClientSize = New Size(352, 172)
        Me.Controls.AddRange(New Control() {lblProduit, lblVersion, lblSociete, lblDescription, cmdOk})
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdOk
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "A propos de " & Produit
        Me.ResumeLayout(False)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

End Class
