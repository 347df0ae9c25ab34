''' <summary>
''' Fichier de la carte SD renommé ou déplacé par l'utilisateur : l'appelant envoie la commande
''' Fichier RenameMoveFile (ancien chemin, nouveau chemin) au lecteur.
''' </summary>
Public Class RenameOrMoveFileEventArgs
    Inherits EventArgs

    Public Delegate Sub RenameOrMoveFileEventHandler(ByVal sender As Object, ByVal e As RenameOrMoveFileEventArgs)

    Public Sub New(ByVal oldPath As String, ByVal newPath As String)
        _oldPath = oldPath
        _newPath = newPath
    End Sub

    Private _oldPath As String
    Private _newPath As String

    ReadOnly Property OldPath As String
        Get
            Return _oldPath
        End Get
    End Property

    ReadOnly Property NewPath As String
        Get
            Return _newPath
        End Get
    End Property

End Class
