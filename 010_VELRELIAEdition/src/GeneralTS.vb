''' <summary>
''' Numbers the general editions from 5000 upward, one hundred per area. The Hote entries sit in
''' 5000 to 5031, groups in 51xx, the establishment in 52xx and divisions in 53xx. Single codes
''' follow at 5400, 5500 and 5600, and 9999 stands apart. Alias names reuse existing values.
''' </summary>
Public Enum GeneralTS
    Hote                    = 5000
    ''' <summary>
    ''' This is Hote 5000 times ten, so it lies in the five-digit range.
    ''' </summary>
    ENTete                              = 50000
    Simple                  = 5001
    Detail                  = 5002
    Trombinoscope           = 5003
    Opposition              = 5004
    CasParticulier          = 5005
    ListeFiche              = 5006
    ExtraitCompte           = 5008
    SituationCompte         = 5009
    SelfHistorique          = 5010
    EvenementFiche          = 5011
    RestoHistoriqueAide     = 5012
    EvenementJournal        = 5013
    Quota                   = 5014
    Redoublant              = 5015
    AccesHistorique         = 5016
    ReservHistorique        = 5017
    RestoHistoriqueAnnuel   = 5018
    EditionLibre            = 5019
    SimpleCodeBarre         = 5020
    Majoration              = 5021
    MajorationHote          = 5022
    CafetHistorique         = 5023
    CarteRemplace           = 5024
    AvisFamille             = 5025
    AvisSituationCompte     = 5026
    Biometrie               = 5027
    KioskListeMdp           = 5030
    KioskAvisMdp            = 5031
    ' Noms que GenererPasse emploie pour ces éditions, et pour le courrier des codes d'accès
    ' internet (TS_Compta)
    Kiosk_Pwd               = KioskAvisMdp
    Kiosk_ListePwd          = KioskListeMdp
    ''' <summary>
    ''' Takes its value, 2051, from TS_Compta.InternetLoginMdp, so it lies outside this
    ''' enumeration's 5000 ranges and follows any change to that member.
    ''' </summary>
    MotsDePasse_Courrier    = TS_Compta.InternetLoginMdp

    Groupe                  = 5100
    MembreGroupe            = 5101

    Etab                    = 5200
    Tarif                   = 5201

    Division                = 5300
    ListeDivisions          = 5301
    ListeModif              = 5305
    RecapPlageHoraire       = 5310
    JourPassage             = 5311
    PlageHoraireEnTexte     = 5312
    JourPassageDetail       = 5313

    Export                  = 5400
    TSChgEtab               = 5500
    ImportSiecleAnomalies   = 5600

    HoteSelect              = 9999
End Enum
