Public Enum FenetreStart
    Aucune = 0
    Eleves
    Commensaux
    Stagiaires
End Enum

Public Enum IsJourAutorise
    ''' <summary>
    ''' Being zero, PeuImporte is what an unassigned variable of this type holds.
    ''' </summary>
    PeuImporte
    Oui
    Non
End Enum

''' <summary>
''' Créances d'une saisie multiple dont l'établissement n'est pas autorisé (frmSaisieMultiple).
''' </summary>
Public Enum Etats_Creances
    Normal = 0
    Supprime = 1
    SupprimesTout = 2
End Enum

''' <summary>
''' Les éditions du contentieux par leur numéro (Edition_Num de ELRETRA_Edition, fichier de filtre).
''' </summary>
Public Enum EditionFiles
    Contentieux_1160 = 1160
    Contentieux_1161 = 1161
    Contentieux_1162 = 1162
    Contentieux_1163 = 1163
    Contentieux_1164 = 1164
End Enum

''' <summary>
''' Le moyen de paiement d'un chèque lu, passé à l'encaissement (frmEncaiss.AjoutEncaiss) : les moyens
''' de paiement (TSC_MoyPaiement) sont ceux du site, aucun n'est choisi d'avance (-99, comme sans chèque).
''' </summary>
Public Enum TypeReglement
    Cheque = -99
End Enum
