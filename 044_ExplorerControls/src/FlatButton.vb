''' <summary>
''' Bouton plat des barres d'outils de l'explorateur : une icône, sans bordure.
''' </summary>
Public Class FlatButton
    Inherits Button

    Public Sub New()
        Me.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatAppearance.BorderSize = 0
    End Sub

End Class
