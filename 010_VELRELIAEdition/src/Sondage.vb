''' <summary>
''' Numbers the survey editions: group code 2500 and its history entry.
''' </summary>
Public Enum Sondage
    LieesAuxSondages = 2500
    Historique       = 2501
End Enum
