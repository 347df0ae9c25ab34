Option Explicit On

''' <summary>
''' Codes are explicit, 400 to 407, so member order does not change them.
''' </summary>
Public Enum Aide
    LieeAuxAides = 400
    Detail = 401
    Recapitulatif = 402
    ParticipationFamille = 403
    HoteAvecAide = 404
    AvisFamille = 405
    HoteBareme = 406
    DecisionAide = 407
    ' Fichiers des filtres de la remise à zéro et de l'attribution en masse (078 frmAide)
    Aides = 408
    AttributionAide = 409
End Enum
