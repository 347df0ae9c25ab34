''' <summary>
''' Debt recovery report codes, grouped by region. Most regions start on a multiple of ten from 1100
''' (1110, 1120, 1130, and so on), and their members follow in steps of one.
''' </summary>
Public Enum ELRETRA

#Region "Budget Elève"
    ''' <summary>Budget Elève</summary>
    BE                                      = 1100

    ''' <summary>Fiche Qualification Elève</summary>
    FQE                                     = 1101
#End Region

#Region "Encaissements"
    ''' <summary>Encaissements</summary>
    Encaissement                            = 1103
#End Region

#Region "Historique"
    ''' <summary>
    ''' 1104 and 1107 are unused, so this region has gaps.
    ''' </summary>
    ReaffectHistorique                      = 1105
    RemboursementHistorique                 = 1106
    PaiementSepareHistorique                = 1108
#End Region

    ''' <summary>
    ''' 1109 belongs to no region. It sits between Historique and the constats range.
    ''' </summary>
    LieesAHote                              = 1109

#Region "Liées aux Constats"
    ''' <summary>Liée aux constats</summary>
    LieesAuxConstat                         = 1110
    BordereauConstat                        = 1111
    BordereauReconstat                      = 1112
    StatistiquesConstat                     = 1113
    ''' <summary>
    ''' 11131 adds a fifth digit to StatistiquesConstat (1113) because the next code, 1114, already
    ''' belongs to RemisesPrincipe.
    ''' </summary>
    StatistiquesConstatAvecBareme           = 11131
    RemisesPrincipe                         = 1114
    RemisesOrdre                            = 1115
    DuplicataBordereau                      = 1116
    CreancesManquantes                      = 1117
    HistoriqueELRETRA                           = 1118
    ControleCoherence                       = 1119
#End Region

#Region "Liees aux Avis"
    LieesAuxAvis                            = 1120
    AvisDetaille                            = 1121
    Relance1                                = 1122
    Relance2                                = 1123
    Relance3                                = 1124
    Facture                                 = 1125
    AppelPaiement                           = 1126
    AvisDetailleGARSALIX                       = 1127
#End Region

#Region "Liées aux Bourses / Subvention"
    LieesAuxBourSubvRap                     = 1130
    BordereauBourse                         = 1131
    BoursesAttribuees                       = 1132
    SubventionsAttribuees                   = 1133
    StatistiquesBoursesSubventions          = 1134
    RappelsAttribues                        = 1135
#End Region

#Region "Liées Aux Finances"
    LieesAuxFinances                        = 1140
    CreancesEnAttente                       = 1141
    AvancesEnAttente                        = 1142
#End Region

#Region "Configurations"
    ConfigForfait                           = 1150
    ConfigBourse                            = 1151
    ConfigSubvention                        = 1152
    ConfigStatELRETRA                           = 1153
#End Region

#Region "Liées aux Contentieux"
    LieesAuxContentieux                     = 1160
    AutorisationPoursuite                   = 1161
    LettreContentieuse                      = 1162
    LettreRecouvrement                      = 1163
    EtatExecutoire                          = 1164
#End Region

#Region "Saisie Multiples"
    ''' <summary>
    ''' This region starts at 1171, and no member holds 1170.
    ''' </summary>
    CreancesPourSaisieMultiple              = 1171
#End Region

#Region "Subvention Variable"
    LieesAuxSubventionVar                   = 1180
    InfosFoyerManquantes                    = 1181
    ElevesNonAides                          = 1182
    ElevesAides                             = 1183
    DocumentOfficielCalbevia                  = 1184
    ReversementSolidaire                    = 1185
    TotalRoParQualiteTranche                = 1186
    ForfaitsPartiels                        = 1187
    TotalRepasReelsPrisParQualiteTranche    = 1188
    TotalJoursForfaitParQualiteTranche      = 1189
#End Region

    ''' <summary>
    ''' Document Officiel pour le EVDEBEX (N° élèves inscrits au collège)
    ''' </summary>
    DocumentOfficielEVDEBEX                    = 1190

    ''' <summary>
    ''' TS_HoteBareme_FiltreELRETRA
    ''' </summary>
    HoteBareme_FiltreELRETRA                    = 1191

    ''' <summary>
    ''' 1190 to 1192 follow the last region, so within this enum the next free code is 1193.
    ''' </summary>
    ExplicationRepasPris                    = 1192
End Enum
