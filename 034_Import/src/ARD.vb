''' <summary>
''' Valeurs lues par la reprise ARD (modFunctions.CreationFichierFusionARD) sous les noms du logiciel
''' ARD, données aux paramètres de AjouterTarif et AjouterQualite : -1 y veut dire « aucun »
''' (numéro calculé, champ laissé à Null) ; le mode par défaut d'un régime est un Mode de LorbeVo.
''' </summary>
Public Enum tsIdleTypeTarif
    fixe = -1
End Enum

Public Enum tsIdWcddCongeService
    aucun = -1
End Enum

Public Enum tsIdleTypeQualite
    aucun = -1
    horsforfait = VELRELIA.Global.Mode.Argent
    Forfait = VELRELIA.Global.Mode.Forfait
End Enum

Public Enum tsIdleTypeFacturation
    aucun = -1
End Enum
