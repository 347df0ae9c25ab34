Public Enum FenetreStart
    Aucune = 0
    Eleves
    Commensaux
    Stagiaires
End Enum

Public Enum IsJourAutorise
    ''' <summary>
    ''' Being zero, PeuImporte is what an unassigned variable of this type holds.
    ''' </summary>
    PeuImporte
    Oui
    Non
End Enum
