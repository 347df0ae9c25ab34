''' <summary>
''' Numbers the accounting editions from 2000 to 2053. Five-digit codes are formed by appending a
''' digit to a four-digit one, so BE 2001 gives 20010. GeneralTS.MotsDePasse_Courrier is defined
''' from InternetLoginMdp, which carries this value into that enumeration. The closing block adds
''' alias names for the BFM codes.
''' </summary>
Public Enum TS_Compta
    Hote                                = 2000
    TSCompta                            = 20000
    BE                                  = 2001
    TSC_Libellé_Bordereau               = 20010
    FQE                                 = 2002
    ''' <summary>
    ''' The BFM series 20030 to 20035 hangs off 2003, a code that no member here takes.
    ''' </summary>
    BFM_JOUR                            = 20030
    BFM_CUMUL                           = 20031
    BFM_ACTION                          = 20032
    BFM_ACTION_DETAIL                   = 20033
    BFM_CONSO                           = 20034
    BFM_CONSO_DETAIL                    = 20035
    Encaissement                        = 2004
    EncaissementParDebit                = 20040
    EncaissementReçu                    = 20041
    TSC_2004                            = 20042
    Situation                           = 2005
    HoteRib                             = 2006
    DemandeRIB                          = 2007
    RelanceRIB                          = 20070
    JournalEcritures                    = 2008
    Facture                             = 2009
    VirementDiskROLMRE                  = 20090
    FactureHisto                        = 20091
    AppelReglement                      = 2010
    Remboursement                       = 2011
    RemboursementHistorique             = 2012
    RemboursementReçu                   = 20121
    ''' <summary>
    ''' LieeAuxDiskTG holds the five-digit 20130, while VirementDiskTG holds 2013. This is the
    ''' reverse of the group-then-child order used elsewhere.
    ''' </summary>
    LieeAuxDiskTG                       = 20130
    VirementDiskTG                      = 2013
    VirementDiskTGBordereau             = 2014
    VirementDiskTGListe                 = 2015
    Solde                               = 2016
    Mouvement                           = 2017
    Consommation                        = 2018
    TransfertHistorique                 = 2019
    AvisRegularisationReliquat          = 2020
    VirementDiskTGBordereauIbanBic      = 2021
    VirementDiskTGSepaPrelev            = 2022
    PrelevementListePrelevable          = 2030
    PrelevementDemande                  = 2031
    PrelevementAvis                     = 2032
    PrelevementEcheancier               = 2033
    PrelevementHistorique               = 2034
    PrelevementHisto                    = 20340
    PrelevementMandatSepa               = 2035
    PrelevementAvisMigrationSepa        = 2036
    ''' <summary>Jeton appel paiement Facture</summary>
    JetFacture                          = 2040
    ' internet
    InternetAutorisee                   = 2050
    ''' <summary>
    ''' Changing this value also changes GeneralTS.MotsDePasse_Courrier, which is defined from it.
    ''' </summary>
    InternetLoginMdp                    = 2051
    InternetDemandeAcces                = 2052
    ' Noms employés par TSCompta (autre version de l'énumération)
    BALANCEGENERALEJOUR = BFM_JOUR
    BALANCEGENERALECUMUL = BFM_CUMUL
    BALANCEGENERALEPAROP_SYN = BFM_ACTION
    BALANCEGENERALEPAROP_DET = BFM_ACTION_DETAIL
    BALANCEGENERALEDESCONSO = BFM_CONSO
    ''' <summary>
    ''' This is a new value, 2053, not an alias, and it follows InternetDemandeAcces 2052.
    ''' </summary>
    Ordre_De_Recettes = 2053
End Enum
