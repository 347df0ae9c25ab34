Public Enum EditionELRETRA_Condition
    ''' <summary>
    ''' Later members are numbered implicitly from 1, so reordering them changes their values.
    ''' </summary>
    ResteDuPreleve = 0
    ResteDuNonPreleve
    Excedent
    Soldee
    ' Noms employés par frmELRETRA (autre version de l'énumération)
    RestDu = ResteDuNonPreleve
    PasDeRestDu = ResteDuPreleve
    CreanceSoldeeSigneCP = Soldee
End Enum
Public Enum EditionELRETRA_Position
    Haut = 0
    Corps
    Talon
    Visa
    Bas
    Facture
End Enum
