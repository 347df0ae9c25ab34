' Report identifiers for articles for sale, numbered 2700 to 2702.
Option Explicit On

Public Enum ArticleAVendre
    LieesAuxArticleAVendre = 2700
    Historique = 2701
    ArticleConsomme = 2702
End Enum
