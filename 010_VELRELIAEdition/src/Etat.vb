''' <summary>
''' Codes d'édition sous les noms employés par TSCompta (autre version des énumérations).
''' </summary>
Public Class Etat
    Public Const BE As Integer = TS_Compta.BE
    Public Const Ordre_De_Recettes As Integer = TS_Compta.Ordre_De_Recettes

    Public Enum Consommation
        Solde = TS_Compta.Solde
        Mouvement = TS_Compta.Mouvement
        Consommation = TS_Compta.Consommation
        AvisRegule = TS_Compta.AvisRegularisationReliquat
    End Enum

    ''' <summary>Passé à la place de l'établissement : l'édition sort sans en-tête d'établissement.</summary>
    Public Enum Format
        SansEntete = 0
    End Enum
End Class
