''' <summary>
''' Codes 5410 to 5414 sit inside the 5400 hundred of GeneralTS, next to Export (5400).
''' </summary>
Public Enum Retard
    LieeAuxRetards      = 5410
    BilletRetard        = 5411
    Historique          = 5412

    ''' <summary>Liste des retards sur une période</summary>
    ListeRetard         = 5413

    ''' <summary>Avis sur les retards du jour </summary>
    AvisRetard          = 5414
End Enum
