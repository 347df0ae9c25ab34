''' <summary>
''' Fonctions communes de Vision
''' </summary>
Module modMain

    ''' <summary>
    ''' Une mise à jour de la suite est en cours sur ce poste (drapeau C:\velrelia.maj, le même que lit
    ''' TSVersion) : les compteurs ne relisent plus la base jusqu'à sa fin.
    ''' </summary>
    Public Function IsMajRequise() As Boolean
        Return System.IO.File.Exists(VELRELIA.Config.CheminMachine("C:\velrelia.maj"))
    End Function

End Module
