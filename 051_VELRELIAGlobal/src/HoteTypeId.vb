''' <summary>
''' Identifiant stocké dans Hote_Elecom pour un type d'hôte (nom de l'autre version, appelé par
''' TSGlobal) : Hote_Elecom porte ici la valeur de TypeHote elle-même.
''' </summary>
Public Class HoteTypeId

    ''' <summary>Retourne la valeur de Hote_Elecom du type d'hôte donné.</summary>
    Public Shared Function GetValue(ByVal Type As TypeHote) As Integer
        Return CInt(Type)
    End Function

End Class
