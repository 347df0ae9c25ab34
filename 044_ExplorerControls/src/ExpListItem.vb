''' <summary>
''' Elément glissé depuis la liste de l'explorateur (ExpList, qui n'est pas dans l'arbre) :
''' ExploreSDCard n'en lit que le type pour accepter le glisser-déposer.
''' </summary>
Public Class ExpListItem
End Class
