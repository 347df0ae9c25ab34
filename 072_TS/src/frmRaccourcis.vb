''' <summary>
''' Form showing a keyboard image from an embedded resource when it opens, and closing on either the
''' Escape key or the close button.
''' </summary>
Public Class frmRaccourcis

#Region " Evènements du formulaire "


    Private Sub frmRaccourcis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On affiche l'image du clavier dans l'entête
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.clavier.jpg")

    End Sub

#End Region

#Region " Evènements clavier "

    Private Sub frmRaccourcis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' La touche Echap ferme la fenêtre
        Select Case e.KeyCode
            ' Any other key falls through without effect.
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

#End Region

#Region " Evènements boutons de commandes "

    ''' <summary>
    ''' Closes the form just as Escape does in the KeyDown handler.
    ''' </summary>
    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

#End Region
End Class
