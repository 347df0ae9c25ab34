Imports Environnement.VELRELIA.Common
''' <summary>
''' Explicit values keep each member's integer stable if members are reordered.
''' </summary>
Public Enum ModeEdit
    Visu = 0
    Ajout = 1
    Modif = 2
    Supprime = 3
End Enum
Public Enum BoutonCafet
    NoEdit = 0
    AllowEdit = 1
End Enum
Public Enum ModeExpand
    Natif = 0
    Simule = 1
End Enum
