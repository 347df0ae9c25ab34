''' <summary>
''' Fenêtre principale de l'outil de configuration de la TeamBox. Son contenu (recherche de la boîte
''' sur le réseau, configuration, partage) n'est pas dans les sources : il ne reste que l'accès,
''' réservé au support par le mot de passe de maintenance (frmHyper).
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "Configurer TeamBox"
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Using frm As New frmHyper
            If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Me.Close()
        End Using
    End Sub
End Class
