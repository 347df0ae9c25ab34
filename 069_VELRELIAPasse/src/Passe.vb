Imports VELRELIA.Config
Imports VELRELIA.Global

''' <summary>
''' Connexion des utilisateurs de TSF_User : identification au démarrage, changement d'utilisateur,
''' verrouillage de la session.
''' </summary>
''' <remarks>Les droits suivent l'utilisateur : GlobalInit.InitGlobalDroit les lit par ses groupes
''' (TSF_UsersInGroupe, TSF_DroitGroupe) une fois User_Id connu.</remarks>
Public Module Passe

    ''' <summary>
    ''' Identification : l'utilisateur saisit son nom et son mot de passe, contrôlés dans TSF_User
    ''' </summary>
    ''' <param name="Config">Configuration du poste (bNotSaveMdp, mot de passe conservé)</param>
    ''' <returns>User_Id de l'utilisateur reconnu (Variables.User_Nom prend son nom), 0 si l'identification est abandonnée</returns>
    Public Function GetUser(ByVal Config As XMLConfig) As Integer
        Using f As New frmLogin(Config, False)
            If f.ShowDialog() <> DialogResult.OK Then Return 0
            Variables.User_Nom = f.User_Nom
            Return f.User_Id
        End Using
    End Function

    ''' <summary>
    ''' Verrouillage : la session ne reprend que lorsque l'utilisateur connecté redonne son mot de passe
    ''' </summary>
    ''' <param name="Config">Configuration du poste</param>
    ''' <returns>OK quand l'utilisateur s'est identifié de nouveau, Cancel s'il abandonne (l'appelant ferme l'application)</returns>
    Public Function LockTS(ByVal Config As XMLConfig) As DialogResult
        Using f As New frmLogin(Config, True)
            Return f.ShowDialog()
        End Using
    End Function

End Module
