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

''' <summary>
''' Créances d'une saisie multiple dont l'établissement n'est pas autorisé (frmSaisieMultiple).
''' </summary>
Public Enum Etats_Creances
    Normal = 0
    Supprime = 1
    SupprimesTout = 2
End Enum
