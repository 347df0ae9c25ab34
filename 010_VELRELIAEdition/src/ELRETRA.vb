''' <summary>
''' Numbers the editions and report screens of this module in ranges that start at 1100. A
''' four-digit code marks an entry or group, and each entry under it takes that code times ten plus
''' a digit. Any stored data or comparison that relies on a number follows a renumbering, so values
''' should stay as they are. Some names are aliases that reuse another member's value. They compare
''' equal to it, so a Select Case cannot tell them apart, and Enum ToString or GetName on such a
''' value may return either name.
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
    ''' <summary>
    ''' Worked example of the child pattern: Encaissement 1103 times ten plus 1 gives 11031.
    ''' </summary>
    ListeDesEncaissements                   = 11031
#End Region

#Region "Historique"
    ''' <summary>
    ''' This region skips 1104 and 1107, and each parent here has a single child ending in 1: 1105
    ''' gives 11051, 1106 gives 11061 and 1108 gives 11081.
    ''' </summary>
    ReaffectHistorique                      = 1105
    ListeDesReaffectationsAAvances          = 11051
    RemboursementHistorique                 = 1106
    Historique_remboursements               = 11061
    PaiementSepareHistorique                = 1108
    HistoNonDeductiblePayes                 = 11081
#End Region

    ''' <summary>
    ''' This group sits outside any region, and LieesAHote 1109 has three children, 11091 to 11093,
    ''' rather than one.
    ''' </summary>
    LieesAHote                              = 1109
    EvenFiche                               = 11091
    Avis1                                   = 11092
    AppelPayement                           = 11093

#Region "Liées aux Constats"
    ''' <summary>Liée aux constats</summary>
    LieesAuxConstat                         = 1110
    ''' <summary>
    ''' Under LieesAuxConstat 1110, Constat and EditionConstat hang directly off 1110 as 11101 and
    ''' 11102. The later entries each have their own four-digit parent, such as BordereauConstat
    ''' 1111 with 11111 and 11112.
    ''' </summary>
    Constat                                 = 11101
    EditionConstat                          = 11102
    BordereauConstat                        = 1111
    BordereauConstatation                   = 11111
    BordereauELRETRA                        = 11112
    BordereauReconstat                      = 1112
    BordereauReleveELRETRA                  = 11121
    StatistiquesConstat                     = 1113
    ''' <summary>
    ''' Statistiques is 11132 and is declared before StatistiquesConstatAvecBareme 11131, so source
    ''' order differs from numeric order, and Enum.GetValues yields 11131 first.
    ''' </summary>
    Statistiques                            = 11132
    StatistiquesConstatAvecBareme           = 11131
    RemisesPrincipe                         = 1114
    RemisesDePrincipe                       = 11141
    RemisesOrdre                            = 1115
    RemisesDOrdre                           = 11151
    DuplicataBordereau                      = 1116
    DuplicataBordereauConstat               = 11161
    CreancesManquantes                      = 1117
    ListeHotesAuForfaitSansCreance          = 11171
    HistoriqueELRETRA                           = 1118
    SuiviDesSituations                      = 11181
    ControleCoherence                       = 1119
    ControlesCoherence                      = 11191
#End Region

#Region "Liees aux Avis"
    ''' <summary>
    ''' The notice group uses four-digit codes 1120 to 1129, and only AvisDetaille 1121 and
    ''' AppelPaiement 1126 have children, 11211 and 11261.
    ''' </summary>
    LieesAuxAvis                            = 1120
    AvisDetaille                            = 1121
    AVIS_DETAILLE                           = 11211
    Relance1                                = 1122
    Relance2                                = 1123
    Relance3                                = 1124
    Facture                                 = 1125
    AppelPaiement                           = 1126
    AppelAPaiement                          = 11261
    AvisDetailleGARSALIX                       = 1127
    EditionAvis                             = 1128
    AVIS_FAMILLE                            = 1129
#End Region

#Region "Liées aux Bourses / Subvention"
    ''' <summary>
    ''' LieesAuxBourSubvRap 1130 shares its value with BourseSubventionRapprochement, declared at
    ''' the end of this region, so both names stand for 1130.
    ''' </summary>
    LieesAuxBourSubvRap                     = 1130
    BordereauBourse                         = 1131
    BordereauDesBourses                     = 11311
    BoursesAttribuees                       = 1132
    ListeDesAttributionsDeBourse            = 11321
    SubventionsAttribuees                   = 1133
    ListeDesAttributionsDeSubvention        = 11331
    StatistiquesBoursesSubventions          = 1134
    StatistiquesBourseEtAide                = 11341
    RappelsAttribues                        = 1135
    ListeDesAttributionsDeRappels           = 11351
    EditionBourse                           = 1136
    ' Nom employé par 005 frmELRETRA (autre version de l'énumération)
    BourseSubventionRapprochement           = LieesAuxBourSubvRap
#End Region

#Region "Liées Aux Finances"
    ''' <summary>
    ''' The finance entries 1141 to 1144 have no five-digit children.
    ''' </summary>
    LieesAuxFinances                        = 1140
    CreancesEnAttente                       = 1141
    AvancesEnAttente                        = 1142
    EditionGestionnaireFin                  = 1143
    ExcedentEnAttente                       = 1144
#End Region

#Region "Configurations"
    ''' <summary>
    ''' Each configuration code from 1150 to 1153 has one list child formed by appending 1, so
    ''' ConfigBourse 1151 gives ListeDesBourses 11511.
    ''' </summary>
    ConfigForfait                           = 1150
    ListeDesForfaits                        = 11501
    ConfigBourse                            = 1151
    ListeDesBourses                         = 11511
    ConfigSubvention                        = 1152
    ListeDesAides                           = 11521
    ConfigStatELRETRA                           = 1153
    ListeDesTaux                            = 11531
#End Region

#Region "Liées aux Contentieux"
    ''' <summary>
    ''' The codes run from 1160 to 1166, and only AutorisationPoursuite 1161 and LettreRecouvrement
    ''' 1163 have a child, each ending in 1.
    ''' </summary>
    LieesAuxContentieux                     = 1160
    AutorisationPoursuite                   = 1161
    AutorisationPrealableDePoursuite        = 11611
    LettreContentieuse                      = 1162
    LettreRecouvrement                      = 1163
    LettreDeRecouvrement                    = 11631
    EtatExecutoire                          = 1164
    EditionContentieux                      = 1165
    mnuRecouvrement                         = 1166
#End Region

#Region "Saisie Multiples"
    ''' <summary>
    ''' This region starts at 1171, and no member holds 1170.
    ''' </summary>
    CreancesPourSaisieMultiple              = 1171
    ListeDesCreancesSaisieMultiple          = 11711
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
    ''' From 1192 the codes continue without regions up to 1199, and
    ''' Fiche_MarchandiseParIntermdiaire 1199 owns the six list children 11991 to 11996 that follow
    ''' it.
    ''' </summary>
    ExplicationRepasPris                    = 1192
    TSDRC_Libellé_Bordereau                 = 1193
    Facture_Reexpedition                    = 1194
    Achat_Riz                               = 1195
    Proforma_Riz                            = 1196
    Fiche_ArticleParIntermediaire           = 1197
    Fiche_ClientParIntermediaire            = 1198
    Fiche_MarchandiseParIntermdiaire        = 1199
    Liste_EVAL_NIV_STOCK_LOT_ARTICLE        = 11991
    Liste_EVAL_NIV_STOCK_LOT_MARCHANDISE    = 11992
    Liste_EXPORTSTOCK                       = 11993
    Liste_PanneauArticleClient              = 11994
    Liste_RereelsAC                         = 11995
    Liste_RereelsEC                         = 11996
    ' Nom employé par TSCompta
    TSDRC_FQE = FQE
End Enum
