' Report identifiers numbered from 340; members without a value follow consecutively, so Passage
' is 341.
Option Explicit On

Public Enum Cafeteria
    Historique = 340
    Passage
    ArticleConsommes
    Synthese
    AbsentsRepas
    ArticleConfig
    PassageRecap
    Encaissements
    PassageParUtilisateur
End Enum
