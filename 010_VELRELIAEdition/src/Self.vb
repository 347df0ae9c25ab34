''' <summary>
''' Numbers the Self editions in blocks of ten. These are 100 to 118 for the repas entries, 120 to
''' 123 for forecasts, 130 to 134 for statistics, 140 to 141 for history and 150 to 152 afterwards.
''' Recap variants take their parent's code times ten, and the closing aliases reuse earlier values.
''' </summary>
Public Enum Self
    ' TS LIEE AUX REPAS
    LieeAuRepas                         = 100
    JournalPassage                      = 101
    JournalAnomalie                     = 102
    JournalOubliCarte                   = 103
    TotalRepas                          = 104
    DetailMois                          = 105
    RecapMois                           = 106
    ''' <summary>
    ''' This is RecapMois 106 times ten. It is declared next to 106 even though 1060 lies far beyond
    ''' the other three-digit codes.
    ''' </summary>
    RecapAnnuel                         = 1060
    RepasConso                          = 107
    AbsentsRepas                        = 108
    AbsentsRepasRecap                   = 1080
    CartesJetables                      = 109
    AvisAbsentsRepas                    = 110
    AvisOubliCarte                      = 111
    TotalRepasNiveau                    = 114
    TotalRepasBorne                     = 115
    TotalRepasBorne_Paysage             = 116
    TotalRepasBorne_RecapMois           = 117
    TotalRepasBorne_RecapMois_Paysage   = 118

    ' TS PREVISION REPAS
    PrevisionRepas                      = 120
    PrevisionDetaillee                  = 121
    PrevisionRecapitulative             = 122
    PrevisionOpposition                 = 123

    ' STATISTIQUES
    Statistique                         = 130
    StatRepasConso                      = 131
    StatFrequentationBorne              = 132
    StatOubliCarte                      = 133
    StatAbsentRepas                     = 134

    ' HISTORIQUE
    Historique                          = 140
    PassageHistorique                   = 141


    ''' <summary> Elève en absence prolongée </summary>
    AbsenceProlonge                     = 150
    
    'PASSAGE MULTI
    PassageMulti = 151

    ' Noms employés par TSResto (autre version de l'énumération)
    EditionTotalRepas = TotalRepas
    TotalRepasNiveauSelf = TotalRepasNiveau
    ResultatDetailMois = DetailMois
    RecapitulatifAnnee = RecapAnnuel
    ''' <summary>
    ''' Unlike the three names above it, this is a new value, 152, that follows PassageMulti 151,
    ''' not an alias.
    ''' </summary>
    TotalArticleMois = 152
End Enum
