<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VELRELIA.Tests")>
''' <summary>
''' Mode d'enregistrement des passages (clé "Mode" de l'EVROTEC) : connecté, les passages des cartes
''' jetables vont d'abord au serveur ; déconnecté, au journal local.
''' </summary>
Public Enum EModeEnreg
    EModeEnreg_connecte = 0
    EModeEnreg_deconnecte = 1
End Enum

Namespace Exceptions
    ''' <summary>
    ''' Erreurs de la base que l'annulation d'un passage (ROLLBACK, fermeture) laisse passer en silence.
    ''' </summary>
    Public Class ExecuteCommand
        Inherits Exception
    End Class

    Public Class CloseBase
        Inherits Exception
    End Class

    Public Class IsOpen
        Inherits Exception
    End Class
End Namespace
