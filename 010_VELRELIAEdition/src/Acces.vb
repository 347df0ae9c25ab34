' Numbered report identifiers for access-related editions, running from 600 to 610.
Option Explicit On

Public Enum Acces
    LieeAuxAcces = 600
    Presence = 601
    Historique = 602
    Lecteur = 603
    GrilleLecteur = 604
    Absence = 605
    PassageAccepte = 606
    PassageRefuse = 607
    SansPassage = 608
    AutorisationLecteur = 609
    LecteurLieAuGroupe = 610
End Enum
