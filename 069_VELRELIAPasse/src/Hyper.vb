''' <summary>
''' Contrôles réservés au support : mot de passe hyper, mot de passe du mois, clés de débridage
''' des modules, code de rattachement à l'espace client.
''' </summary>
''' <remarks>Aucune clé ni matrice n'est disponible sur cette installation : chaque contrôle refuse
''' et ce qu'il garde reste fermé.</remarks>
Public Class Hyper

    ''' <summary>
    ''' Mot de passe hyper (support) : toujours refusé
    ''' </summary>
    Public Shared Function IsHyperOk() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Mot de passe hyper sans le mot de passe du mois : toujours refusé
    ''' </summary>
    Public Shared Function IsHyperOkSansMdpDuMois() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Clé de débridage d'un module : aucune n'est valide
    ''' </summary>
    Public Shared Function IsCleDebridageOk(ByVal Appli As Object, ByVal Cle As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Code de rattachement à l'espace client (CREC) : vide, que l'appelant traite comme un échec
    ''' </summary>
    Public Shared Function GetMdpEspaceClient(ByVal UAI As String, ByVal Siret As Integer) As String
        Return String.Empty
    End Function

    ''' <summary>
    ''' Matrice du mot de passe : vide
    ''' </summary>
    Public Shared Function GetMatricePasse() As Integer(,)
        Return New Integer(4, 4) {}
    End Function

    ''' <summary>
    ''' Matrice affichée au client : vide
    ''' </summary>
    Public Shared Function GetMatriceCliente(ByVal MatricePasse As Integer(,)) As String
        Return String.Empty
    End Function

    ''' <summary>
    ''' Mot de passe attendu pour la matrice : aucun (Nothing), aucune saisie ne lui est égale
    ''' </summary>
    Public Shared Function GetHyperClient(ByVal MatricePasse As Integer(,), ByVal MatriceCliente As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Mot de passe du mois : aucun (Nothing), aucune saisie ne lui est égale
    ''' </summary>
    Public Shared Function GetHyperMois(ByVal Mois As Integer) As String
        Return Nothing
    End Function

End Class
