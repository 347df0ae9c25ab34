''' <summary>
''' Key management report codes, in blocks of ten for each object: holders 700, keys 710, doors 720
''' and loans 730.
''' </summary>
Public Enum GestClef
    ' LIEE AUX HOTES
    LieeAuxHotes                                    = 700
    HoteListeClefsDetenues                          = 701
    HoteListeDetailDetenteurs                       = 702
    HoteListeSimplifieDetenteurs                    = 703
    LettrePretClef                                  = 704
    ''' <summary>
    ''' Autre nom de LettrePretClef (Operation.CreationHote dans 073) : le numéro des modèles RTF
    ''' des lettres de prêt, EditionDir\704_Attestation.rtf...
    ''' </summary>
    CreationHote                                    = LettrePretClef
    ''' <summary>
    ''' 705 is skipped, so this member takes 706.
    ''' </summary>
    HoteListePortesOuvertes                         = 706

    ' LIEE AUX CLEFS
    LieeAuxClefs                                    = 710
    ClefListePorteurs                               = 711
    ClefListeDetailClefs                            = 712
    ClefListeQuantiteClefs                          = 713
    ClefListePortesOuvertes                         = 714
    ClefListeFournisseurs                           = 715
    ClefListeParRangement                           = 716
    ClefListeCategories                             = 717

    ' LIEE AUX PORTES
    LieeAuxPortes                                   = 720
    PorteListeDetailPortes                          = 721
    PorteListeClefs                                 = 722
    PorteListePorteurs                              = 723

    ' LIEE AUX PRETS
    LieeAuxPrets                                    = 730
    PretListeDetailAttributions                     = 731

End Enum
