''' <summary>
''' Calls VELRELIA.Audio.Player.JouerSonAlerte from the Load event, before the form is first shown.
''' </summary>
Public Class frmAverto
    Private Sub frmAverto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VELRELIA.Audio.Player.JouerSonAlerte()
    End Sub

End Class
