''' <summary>
''' Noms d'une autre version pour les types (TSF_Hote.Hote_EleCom) et les modes (TSF_Hote.Hote_Mode)
''' des personnes. Les éditions s'en servent dans un CASE dont chaque branche prend le libellé de sa
''' propre valeur (ressources TypeHote et Mode) : elles portent donc les valeurs de TypeHote et Mode.
''' </summary>
Public Enum HoteEleCom
    TEDS = [Global].TypeHote.Eleve
    Aucun = [Global].TypeHote.Commensal
    GSM = [Global].TypeHote.Stagiaire
    Pocket = [Global].TypeHote.Jetable
End Enum

Public Enum Hote_Mode
    TMP_Jour = [Global].Mode.Argent
    TMP_Semaine = [Global].Mode.Forfait
    TMP_Mois = [Global].Mode.ForfaitModule
End Enum

Public Enum ModeHote
    NoAutorisation = [Global].Mode.Argent
    Autorise = [Global].Mode.Forfait
    Consomme = [Global].Mode.ForfaitModule
End Enum
