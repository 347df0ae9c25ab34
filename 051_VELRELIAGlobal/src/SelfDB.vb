''' <summary>
''' Valeurs de TSF_Hote et des tranches de la Région sous les noms qu'emploie CollectiviteValraZo.
''' Le code ne donne pas leurs nombres : HoteMode et HoteElecom prennent ceux de Mode et de TypeHote
''' (élève présent au repas payé au passage ou au forfait ; élève ou commensal), tiVQF.Forfaitaire
''' la tranche sans compensation régionale (Crb à 0).
''' </summary>
Public Class SelfDB
    Public Enum HoteMode
        Eleve_Present = Mode.Argent
        Bof = Mode.Forfait
    End Enum

    Public Enum HoteElecom
        GerèARP = TypeHote.Eleve
        Gère_Elecom = TypeHote.Commensal
    End Enum
End Class

Public Enum tiVQF
    Forfaitaire = 0
End Enum
