' Report identifiers for the managed canteen, numbered 2200 to 2203.
Option Explicit On

Public Enum CantineGeree
    LieesACantineGeree = 2200
    Absence = 2201
    Avis = 2202
    Historique = 2203
End Enum
