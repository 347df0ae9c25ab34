''' <summary>
''' Shows the application's four-part assembly version in the version label at load.
''' </summary>
Public Class frmSplash

    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Version PRODUIT
        lblVersion.Text = "ConfigMirozo V" & My.Application.Info.Version.ToString(4)
    End Sub
End Class
