''' <summary>
''' Numbers the photocopy editions: group code 800 and three entries.
''' </summary>
Public Enum Photocopie
    LieesAuxPhotocopies     = 800
    Historique              = 801
    JournalPassage          = 802
    TotalBorne              = 803
End Enum
