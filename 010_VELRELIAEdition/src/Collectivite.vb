' Report identifiers starting at 3400; the members after it take 3401 to 3403.
Option Explicit On

Public Enum Collectivite
    LieesAuxCollectivites = 3400
    ValraZoDossiersSaisis
    ValraZoDossiersSaisis_AnneeProchaine
    ValraZoElevesSansDossier
End Enum
