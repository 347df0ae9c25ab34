''' <summary>
''' Defines the numeric codes shared across the program, with one structure for sort direction. The
''' codes cover journal acts, anomalies, module identifiers, user rights, host types, usages, sort
''' keys and many smaller option sets. Most enumerations open with a numbered block and continue
''' with a long run of extra names, and many of those names are set equal to an earlier member, so
''' several names share one number. Several enumerations near the end take their values from Appli,
''' Acte, TypeHote, Mode, Filtre or CompteAffecte, so renumbering a member there also changes the
''' members defined from it. Where a value is stored or compared as a number, renumbering any member
''' changes what existing data and those comparisons mean.
''' </summary>
Public Enum Acte
    ''' <summary>
    ''' Codes are grouped by hundreds, one family of acts per block, from the 1xx Lancement_ and
    ''' Arret_ pairs up to the 13xx Synchro_ block. From 101 to 108, each Lancement_ code is odd and
    ''' its Arret_ is the next even code. Acte has no member worth zero, so an Acte left at its
    ''' default holds 0. ToString prints that as "0", and it matches no named act in a comparison or
    ''' Select Case.
    ''' </summary>
    Lancement_de_TS = 101
    Arret_de_TS = 102
    Lancement_Self = 103
    Arret_Self = 104
    Lancement_Cafeteria = 105
    Arret_Cafeteria = 106
    Lancement_Multiservice = 107
    Arret_Multiservice = 108
    ''' <summary>
    ''' 201 to 210 follow each other without a gap. The block then resumes at 215, leaving 211 to
    ''' 214 unused, so a loop from 201 To 217 meets four numbers that have no name.
    ''' </summary>
    Modif_config_Self = 201
    Modif_config_Reservation = 202
    Modif_config_Cafeteria = 203
    Modif_config_Retard = 204
    Modif_config_Acces = 205
    Modif_config_GestClef = 206
    Modif_config_Photocopie = 207
    Modif_Comptabilite = 208
    Modif_administration_soft = 209
    Modif_config_generale = 210
    Modif_date_systeme = 215
    Synchronisation_date_heure = 216
    Bascule_annee_civile_ELRETRA = 217
    Sauvegarde = 301
    Restauration = 302
    Maintenance_base_de_donnees = 303
    Autres_outils_de_maintenance = 304
    Mise_a_jour_manuelle_du_logiciel = 401
    Mise_a_jour_automatique_du_logiciel = 402
    Importation = 501
    Exportation = 502
    Mise_a_jour_des_donnees = 503
    Preparation_Repas = 504
    Archivage = 505
    Changement_Etablissement = 506
    Importation_Siecle_Auto = 507
    Raz_INE_2018 = 508
    Generation_Disquette_GFC_Creances = 509
    ''' <summary>
    ''' Every 6xx code in Acte sits in this block, so an integer division by 100 picks them all out.
    ''' For example, Restauration_Fiche is 604 and 604 \ 100 = 6, the same result as
    ''' Suppression_Fiche (601) and Suppression_Collective_CantineGeree (611). That test does not
    ''' work on the extra names further down, which are numbered from 1351.
    ''' </summary>
    Suppression_Fiche = 601
    Suppression_Division = 602
    Suppression_Etablissement = 603
    Restauration_Fiche = 604
    Suppression_BE = 605
    Suppression_FQE = 606
    Suppression_BFM = 607
    Cache_Fiche = 608
    Bloque_Fiche = 609
    Suppression_Facture = 610
    Suppression_Collective_CantineGeree = 611
    Validation_BE = 701
    Validation_FQE = 702
    Validation_BFM = 703
    Validation_ELRETRA = 704
    Validation_Facture = 705
    ''' <summary>
    ''' 801 to 818 have no gap. Modif_Carte2 (816) is an act of its own, separate from Modif_Carte
    ''' (801). The later names ModifCarte (1469) and ModifCarteN (1470) also have their own numbers
    ''' and are not equal to either of them.
    ''' </summary>
    Modif_Carte = 801
    Modif_Nom = 802
    Modif_Prenom = 803
    Modif_Division = 804
    Modif_Coordonnees = 805
    Modif_Regime = 806
    Modif_Mode = 807
    Modif_Tarif = 808
    Modif_Opposition = 809
    Modif_Aide = 810
    Transfert_fiche_ELV_COM = 811
    Transfert_division = 812
    Modif_EleNoet = 813
    Modif_Ine = 814
    Modif_DroitPassage = 815
    Modif_Carte2 = 816
    Modif_Infos_Foyer = 817
    Modif_Fiche = 818
    Carte_Parrainage = 901
    ''' <summary>
    ''' This block covers 1001 to 1019, except for 1012, which no member uses. The later *Manuel
    ''' names and several Passage names point back into this block instead of taking numbers of
    ''' their own.
    ''' </summary>
    Encaissement = 1001
    Prelevement = 1002
    Remboursement = 1003
    Transfert = 1004
    Reaffectation = 1005
    ''' <summary>
    ''' More names equal Self (1006) than any other Acte value: AccesSelf, Passage, PassageSelf,
    ''' SelfService and more than a dozen others. A stored 1006 cannot show which of those names
    ''' wrote it. ToString on it returns one of them, not necessarily Self, because .NET does not
    ''' fix which name is chosen when several members share a value.
    ''' </summary>
    Self = 1006
    Reservation = 1007
    Cafeteria = 1008
    Photocopie = 1009
    Retard = 1010
    Acces = 1011
    Annulation = 1013
    Majoration = 1014
    DroitsConstates = 1015
    EquilibrageCreance = 1016
    GestionContentieux = 1017
    PaiementSepare = 1018
    ArticleAVendre = 1019
    ''' <summary>
    ''' 1101 to 1111 have no gap. The Debit_Collectif_ members run from 1104 to 1110, with
    ''' Transfert_Carte_Passe between them at 1108, so a range test on 1104 To 1110 also catches
    ''' that transfer.
    ''' </summary>
    Deplacer_Repas = 1101
    Deplacer_Reservation = 1102
    Debit_Repas_Reserve_Non_Consomme = 1103
    Debit_Collectif_Self = 1104
    Debit_Collectif_Reservation = 1105
    Debit_Collectif_Acces = 1106
    Debit_Collectif_Photocopie = 1107
    Transfert_Carte_Passe = 1108
    Debit_Collectif_ArticleAVendre = 1109
    Debit_Collectif_CantineGeree = 1110
    Retroactif_Collectif_PassageModeTarif = 1111
    Internet_CreationCompte = 1201
    ''' <summary>
    ''' The 13xx block leaves 1308 and 1310 unused. The later names SynchroOmtLVS (1549) and
    ''' SynchroValraZo (1550) have their own numbers, so they are not equal to
    ''' Synchro_OmtLvs_Opposition (1309) or Synchro_ValraZo (1306).
    ''' </summary>
    Synchro_AplonRetard = 1301
    Synchro_CharlemagneEleves = 1302
    Synchro_CharlemagneFacturation = 1303
    Synchro_PaiementEnLigne = 1304
    Synchro_CarteRegion = 1305
    Synchro_ValraZo = 1306
    Synchro_ValraZo_AppliquerInscription = 1307
    Synchro_OmtLvs_Opposition = 1309
    Synchro_ValraZo_RazTranche = 1311
    ''' <summary>
    ''' Kiosk_Monnayeur closes the numbered blocks. Each name below it either takes a number from
    ''' 1351 upwards or is set equal to a member above.
    ''' </summary>
    Kiosk_Monnayeur = 1350
    ' Noms employés par les autres parties (autre version de l'énumération)
    ' Ceux qui désignent un acte ci-dessus (passage au self, à la cafétéria...) en prennent la valeur.
    _ChangerLaDate = 1351
    _Vir_depuisCollectivite = 1352
    AccepterHote = 1353
    ''' <summary>
    ''' A name set equal to a member is a constant with that member's value. AccesSelf = Acte.Self
    ''' is therefore True, both are stored as 1006, and renumbering Self moves every name defined
    ''' from it.
    ''' </summary>
    AccesSelf = Self
    Resto_Passage = Self
    ''' <summary>
    ''' The explicit numbers in this run are not strictly consecutive: 1354, 1359, 1375 and 1382 are
    ''' among the unused values. A member's number therefore cannot be worked out from its position
    ''' in the list, and a new value must be checked against the whole enumeration.
    ''' </summary>
    Achat = 1355
    AcompReglement = 1356
    ACTE_MISEAJOUR = 1357
    Acte_Restauration_Ok = 1358
    Acte_UnRepasEleve = Self
    Action_Suppression = 1360
    ActPaiement = 1361
    aeOMTLvs = 1362
    Afec = 1363
    AlimentationTicketTabletteTS = 1364
    AnnCreditRestoAppro = 1365
    AnnCreditRestoConso = 1366
    Annexe_Annul_Carte = 1367
    Annexe_Suppr_Carte = 1368
    Annexe_Suppr_Division = 1369
    AnnulationPassageResto = 1370
    ApprentiCfa = 1371
    ApprentiEtab = 1372
    ApresSortie = 1373
    Article__Achat_Insertion = 1374
    ArticleMenuSeul = ArticleAVendre
    ATO_CHANGE_DATE_PC = 1376
    AuthentificationSortieDefinitive = 1377
    AutoRgtIamDom = 1378
    ''' <summary>
    ''' Autre_Conso and five more names in this run equal Cafeteria (1008), so a Select Case branch
    ''' on Acte.Cafeteria also handles them. ActionResto.Restauration, at the end of the file, takes
    ''' the same number.
    ''' </summary>
    Autre_Conso = Cafeteria
    AvantEntree = 1379
    BDRCM = 1380
    BonDesert = 1381
    BorneMeteor = Self
    Cafeteria_Debit = 1383
    Cafeteria_DeletePassage = 1384
    CarteParrainage = 1385
    Chambre = 1386
    ChangementAnneeCivile = 1387
    ChangementTarif = 1388
    Cheque = 1389
    ClicCafet = Cafeteria
    Cloture = 1391
    Cloture_ELRETRA = 1392
    Compenser = 1393
    COMPTA_changement_tarif = 1394
    ConsoArticleAVendre = ArticleAVendre
    Consommation = 1396
    CONSTATATION = 1397
    ConstatationCrée = 1398
    CreanceAnnulee = 1399
    CreanceFoncierePonctuelle = 1400
    CreanceFoncierePonctuelleRecurrente = 1401
    CreanceFoncierePrelevSepa = 1402
    CreanceLiberee = 1403
    CreancePonctuelle = 1404
    CreanceRecurrente = 1405
    CREATION = 1406
    CreationAlimentationPassageDegustationEffectifDuJour = 1407
    CreationFiche = 1408
    Credit = 1409
    DateSortie = 1410
    DebitManuelSelf = 1411
    DebitSortiSelf = 1412
    Debloquage = 1413
    DecisionCDB = 1414
    DecisionCDD = 1415
    DecisionCDDHote = 1416
    DecisionOuvCDB = 1417
    DecisionOuvCDDHote = 1418
    DecisionOuverture = 1419
    DecisionUEHA = 1420
    DEJ = Self
    DelEtablissement = 1422
    DeletePassage = 1423
    DemEncaiss = 1424
    DeplacementRepas = 1425
    DesactivationEvaluation = 1426
    DeVerrou = 1427
    Distribution = 1428
    Divers = 1429
    DoucheSortie = 1430
    E507ImportOK = 1431
    eAppli_Closure_Manuelle = 1432
    ELRETRA_Ajustement = 1433
    ELRETRA_Creation_Creance = 1434
    ELRETRA_Encaiss_Suppr = 1435
    ELRETRA_Encaissement = 1436
    ELRETRA_SoftCheckCrea = 1437
    ''' <summary>
    ''' Encaiss, ENCAISS_HOTE and EncaissManuel equal Encaissement (1001). ENCAISS_DIVERS (1576) and
    ''' ENCAISS_RESTO (1577) have numbers of their own, so a test on Encaissement does not catch
    ''' them.
    ''' </summary>
    Encaiss = Encaissement
    Encaisser = 1439
    EncaisseSubvention = 1440
    EncaissRestoVente = 1441
    Entree = Self
    EntreeHebergement = 1442
    Evaluation = 1443
    EvenStarted = 1444
    Exportation_Charlemagne = 1445
    Facture = 1446
    FicheDebloquee = 1447
    FicheModifiee = 1448
    FinEvaluation = 1449
    FinOrientation = 1450
    GetSynchronisationDuFichierCSV = 1451
    Gratuit = 1452
    Hote_ModifDroitSelf = 1453
    HotePaiementEspeceRetraitEnc = 1454
    Import = 1455
    ImportAutre = 1456
    Information = 1457
    Insertion = 1458
    JournalResto = 1459
    LecteurCarte = 1460
    LUSSIApp = Cafeteria
    Maintenance_Usage = 1462
    Maj = 1463
    maj_carteregion = 1464
    Modif = 1465
    Modif_Etab_Fonctions_Autre = 1466
    Modif_Etab_Fonctions_Direction = 1467
    Modif_Etab_Fonctions_Gestion = 1468
    ModifCarte = 1469
    ModifCarteN = 1470
    ModifDivision = 1471
    ModifEntree = 1472
    ModifFiche = 1473
    ModifFicheSurPeriode = 1474
    Modification_fiche = 1475
    ModificationFiche = 1476
    ModificationNom = 1477
    ModificationPrenom = 1478
    ModificationVersion = 1479
    ModifMode = 1480
    ModifNom = 1481
    ModifPre = 1482
    ModifPresence = 1483
    ModifRegime = 1484
    ModifSanction = 1485
    ModifSortie = 1486
    NonDefini = 1487
    OD = 1488
    OF_ModDroitCafet = 1489
    ''' <summary>
    ''' The name is written in brackets because Option is a Visual Basic keyword.
    ''' </summary>
    [Option] = 1490
    Orientation = 1491
    PAIMENT_AVANCE_COMPTE = 1492
    ParamELRETRA = 1493
    Parrainage = 1494
    Passage = Self
    Passage_Cafeteria = Cafeteria
    Passage_RS_Self = Self
    Passage_Self = Self
    ''' <summary>
    ''' PassageAcces equals Acces (1011) and PassagePhotocop equals Photocopie (1009). These Passage
    ''' names therefore carry the same codes as the matching acts of the 10xx block.
    ''' </summary>
    PassageAcces = Acces
    PassageBon = 1500
    PassageCafet = Cafeteria
    PassageHote = Self
    PassagePhotocop = Photocopie
    PassageSelf = Self
    PC_Photocopie = 1505
    Personne_BasculerCatFiche = 1506
    PhotocopieAutomatique = 1507
    PointageSelf = Self
    PrelevementAutomatique = 1509
    PRELEVT = 1510
    PresenceRepas = 1511
    PRESENTATION_CARTE = Self
    RecalculModeTarifPassage = 1513
    Rechargement = 1514
    RecoursFondHote = 1515
    Reglement = 1516
    RemboursComptoir = 1517
    RemboursementCaution = 1518
    RemboursementExcedentELRETRA = 1519
    RemiseCafeteria = 1520
    Repas = 1521
    RepriseMontantDu = 1522
    RESER_IMPOS_SAISIE_INTERNET = 1523
    ResRepasPris = Self
    RestaurationFiche = 1525
    Restaurer = 1526
    Resto_Dejeuner = 1527
    RestoMajoration = 1528
    RetourDefinatif = 1529
    SAISIE_MULTIPLE_ANNULATION = 1530
    SaisieMultipleConsoArticle = 1531
    Sanction = 1532
    Self_Majoration = 1533
    SELFPAS = Self
    Service_Suppression = 1535
    SOLDE_INITIAL_CREDIT = 1536
    SOLDE_INITIAL_DEBIT = 1537
    SoldeCompte = 1538
    SupprDiv = 1539
    SuppressionBFM = 1540
    SuppressionDiskTrans = 1541
    Supprimer = 1542
    Supprimer_FQE = 1543
    SupprimerAffectationCarteDeSelf = 1544
    SupprReserv = 1545
    Synch_Pronote_Plein = 1546
    Synchro_TalsavoAdoria = 1547
    SynchroAutomatique = 1548
    SynchroOmtLVS = 1549
    SynchroValraZo = 1550
    TF_RetraitVirt = 1551
    Tous = 1552
    Transfert_Interne = 1553
    TRANSPAS = 1554
    TS911_NbAppel = 1555
    TS_DemandePrelevEcheance = 1556
    TS_Hote_Modif_Adresse = 1557
    TS_Hote_Modif_Carte = 1558
    TS_Hote_Modif_CartePass = 1559
    TS_Hote_Modif_ElevNoet = 1560
    TS_Hote_Modif_Ine = 1561
    TS_SYNCHRO_APLON_RETARD = 1562
    TSF_Old_Acte_RecupSiecleReussi = 1563
    TSF_Old_Acte_SiecleReussiAvecAvoir = 1564
    TSPark_NbEntree = 1565
    TSR_Reserv_DebManu = Debit_Collectif_Reservation
    TSResto_Acte_PrisR = 1566
    Validation = 1567
    ValidationBe = 1568
    ValidationFQE = 1569
    ''' <summary>
    ''' Vente equals Majoration (1014), so a stored 1014 may print as either name. VenteArticle
    ''' (1571) and VenteDirecte (which equals ArticleAVendre, 1019) are different numbers, so a test
    ''' on Vente does not catch them.
    ''' </summary>
    Vente = Majoration
    VenteArticle = 1571
    VenteDirecte = ArticleAVendre
    Verrou = 1573
    WARNING = 1574
    ENCAISS_HOTE = Encaissement
    DEPART_HOTE = 1575
    ENCAISS_DIVERS = 1576
    ENCAISS_RESTO = 1577
    RETRO_RESTO = 1578
    A_Export = 1579
    ''' <summary>
    ''' The *Manuel names point into the 10xx block by value: EncaissManuel is 1001, PrelevManuel
    ''' 1002, RemboursManuel 1003, VirementManuel (through Transfert) 1004 and AffectManuel (through
    ''' Reaffectation) 1005.
    ''' </summary>
    AffectManuel = Reaffectation
    EncaissManuel = Encaissement
    PaiSepa = PaiementSepare
    PrelevManuel = Prelevement
    RemboursManuel = Remboursement
    SelfService = Self
    SnackBar = Cafeteria
    ''' <summary>
    ''' VirementELRETRA has its own number, 1580. It is not equal to VirementManuel or to Transfert
    ''' (1004).
    ''' </summary>
    VirementELRETRA = 1580
    VirementManuel = Transfert
    Correctif = 1581
    ''' <summary>
    ''' TransfertEtablissement equals Transfert (1004). It is not Changement_Etablissement (506),
    ''' despite the similar name.
    ''' </summary>
    TransfertEtablissement = Transfert
    Acompte_Reps = 1582
    Redevance = 1583
    ActionCulturelle = 1584
    Subvention = 1585
    Dotation = 1586
    ' 005 : virements divers des bourses
    nVirDivBourse = 1587
    nVirDivBourseSupp = 1588
    ' Nom(s) employé(s) par 005 ELRETRA (autre version de l'énumération)
    ELRETRAAppliquerExcedents = RemboursementExcedentELRETRA
End Enum

''' <summary>
''' Aucune is 0, so an ActionPresentMax left at its default means no action. The other members run
''' from 1 to 4 without gaps.
''' </summary>
Public Enum ActionPresentMax
    Aucune = 0
    ActiverRC3 = 1
    AfficherMessage = 2
    ' Noms employés par les autres parties (autre version de l'énumération)
    NePasLaisserPasser = 3
    OuvrirBarriere = 4
End Enum

''' <summary>
''' Telecommander is 0, so an unset ActionTeleAcces means Telecommander, not a neutral value.
''' InhibeOuverturePermanente (4) is an action of its own; it is not a flag to combine with
''' OuverturePermanente (3).
''' </summary>
Public Enum ActionTeleAcces
    Telecommander = 0
    ActiverLecteur = 1
    DesactiverLecteur = 2
    OuverturePermanente = 3
    InhibeOuverturePermanente = 4
End Enum

''' <summary>
''' The enumeration and its zero member share a name, so the member is written Adulte.Adulte. An
''' unset value means Adulte, not Mineur.
''' </summary>
Public Enum Adulte
    Adulte = 0
    Mineur = 1
End Enum

''' <summary>
''' Anomalie starts at 1, so 0 names no anomaly and an unset value cannot be mistaken for one. 1 to
''' 34 follow without gaps, and the extra names continue from 35.
''' </summary>
Public Enum Anomalie
    Fiche_non_valide = 1
    Carte_perimee = 2
    Limite_repas_atteinte = 3
    Opposition = 4
    Hors_planning = 5
    Repas_non_prevu = 6
    Borne_interdite = 7
    Hors_plage_horaire = 8
    Passage_multiple = 9
    Quota_atteint = 10
    Repas_non_reserve = 11
    Solde_insuffisant = 12
    Debit_manuel = 13
    Carte_oubliee = 14
    Forcage = 15
    Acces_non_autorise = 16
    Hors_periode_de_reservation = 17
    Hors_periode_scolaire = 18
    Configuration_incomplete = 19
    Carte_inutilisable = 20
    Deja_reserve = 21
    Hote_Sorti = 22
    Hors_plage_retard = 23
    Reservation_Intendance = 24
    Repas_reserve_non_consomme = 25
    Photocopie_non_autorise = 26
    Solde_epuise = 27
    Seuil_insuffisant = 28
    TimeOut = 29
    Carte_existante = 30
    Carte_inconnue = 31
    Erreur_data = 32
    Tarif_non_defini = 33
    Dispense_reservation = 34
    ' Noms employés par les autres parties (autre version de l'énumération)
    Absent = 35
    AccesRefusePersonne = 36
    ARRET = 37
    AuMoinsUnMultiPassage = 38
    Autorise = 39
    BorneInterdit = Borne_interdite
    BorneInterdite = Borne_interdite
    CarteAbsente = 40
    CarteOublie = Carte_oubliee
    CarteTSBloque = 41
    CarteTSPerdu = 42
    CarteValideDouteuse = 43
    Confirmation = 44
    ''' <summary>
    ''' DejaPasse and MultiPassage equal Passage_multiple (9), so a test on Passage_multiple catches
    ''' both. AuMoinsUnMultiPassage has its own number, 38, and does not match that test.
    ''' </summary>
    DejaPasse = Passage_multiple
    DejaPrisSurAutre = 45
    DemiTarifAvecCode = 46
    DepassementQuota = 47
    DroitRepasEleve = 48
    Eleve_Non_Present = 49
    EnOpposition = Opposition
    FicheInconnue = 50
    FondPorteMonnaie = 51
    Gratuite = 52
    HorsPlageHoraire = Hors_plage_horaire
    Inconnue = 53
    Interdit = 54
    ''' <summary>
    ''' Majoration_1 to Majoration_Paliers run from 55 to 61. They have no numeric link to the
    ''' Majoration enumeration further down, whose members run from 0 to 8.
    ''' </summary>
    Majoration_1 = 55
    Majoration_2 = 56
    Majoration_3 = 57
    Majoration_Fixe = 58
    Majoration_Montant_Max = 59
    Majoration_Nombre_Max_Sur_Periode = 60
    Majoration_Paliers = 61
    ModeDeSecours = 62
    MontantEnEchecBorne = 63
    MultiPassage = Passage_multiple
    NoMatch = 64
    NoMatchCommande = 65
    NonPayer = 66
    NonPresent = 67
    NoPresence = 68
    NouveauTarif = 69
    ''' <summary>
    ''' Ok is 70, not 0. An Anomalie at its default is 0, which is neither Ok nor any named anomaly.
    ''' </summary>
    Ok = 70
    OppositionKo = 71
    PasDeSolde = 72
    PasPrevu = Repas_non_prevu
    PassageEnDemiTarif = 73
    PassageSaisiReapprovisionementDirect = 74
    Personnel_Non_Autorise = 75
    Plage = 76
    ''' <summary>
    ''' Q_Quota_atteint and QuotaAtteint equal Quota_atteint (10). Quota (77), QuotaDepasse (78) and
    ''' QuotaMenace (79) are separate numbers and do not match a test on Quota_atteint.
    ''' </summary>
    Q_Quota_atteint = Quota_atteint
    Quota = 77
    QuotaAtteint = Quota_atteint
    QuotaDepasse = 78
    QuotaMenace = 79
    RepasForcesReapprovisionnementDirect = 80
    RepasNonPrevu = Repas_non_prevu
    RepasPrisSansRepartResident = 81
    ReservationAutreBorne = 82
    ReservationNonRespecte = 83
    ''' <summary>
    ''' SC, Modification and Passage_Refus_Horodatage all equal Debit_manuel (13), so a Select Case
    ''' branch on Debit_manuel also handles all three.
    ''' </summary>
    SC = Debit_manuel
    SoldeInsuffisant = Solde_insuffisant
    TarifNonDefini = Tarif_non_defini
    Modification = Debit_manuel
    Passage_Refus_Horodatage = Debit_manuel
End Enum

''' <summary>
''' Toutes (0) and the numbers 1 to 34 form the base set of module identifiers. 35 is unused, and
''' the extra names start at 36.
''' </summary>
Public Enum Appli
    Toutes = 0
    Self = 1
    Reservation = 2
    Cafeteria = 3
    Aide = 4
    Retard = 5
    Acces = 6
    GestClef = 7
    Photocopie = 8
    MajSCO = 9
    MajBDD = 10
    DroitConstates = 11
    Reseau = 12
    Voyage = 13
    Bail = 14
    Nuit = 15
    Consultation = 16
    Centrale = 17
    Verif = 18
    AccesSelf = 19
    Kiosk = 20
    CodeBarre = 21
    AccesCafet = 22
    EditeurRTF = 23
    PDA = 24
    Sondage = 25
    BackupOnLine = 26
    ArticleAVendre = 27
    BackupOnLineBio = 28
    OmtLvs = 29
    ImpressionCarte = 30
    Charlemagne = 31
    CarteRegion = 32
    EspaceNum = 33
    Collectivite = 34
    ' Noms employés par les autres parties (autre version de l'énumération)
    _INB_Ref_Periode_ELRETRA = DroitConstates
    ''' <summary>
    ''' From here the explicit numbers climb to 278 with unused values in between, such as 37, 38,
    ''' 41, 47 and 58. A new module number must be checked against this whole list, and also against
    ''' Applis and Applications, which take numbers in the same range.
    ''' </summary>
    AC1000ETH = 36
    ACCE = Acces
    AAV = ArticleAVendre
    Clef = GestClef
    Kiosque = Kiosk
    AccesEtab = Acces
    ACCESS_PEAGE = Acces
    AccesSite = 39
    Accueil = 40
    Accès = Acces
    actif = 42
    Administration = 43
    AETicket = 44
    Afficheur = 45
    Aides = Aide
    Aido = 46
    ''' <summary>
    ''' All equals Toutes (0). Tous (212), tous_app (213), TousAppli (214) and tousTS (215) are
    ''' separate numbers, and none of them equals Toutes.
    ''' </summary>
    All = Toutes
    ALSH = 48
    ann020 = 49
    ann038 = 50
    Annexe = 51
    APLON_RETARD = 52
    App_Forfait = 53
    App_Self = 54
    APPLI_article = ArticleAVendre
    APPLI_cafet = Cafeteria
    Appli_Caisse = 55
    Appli_Eleve_FPC = 56
    Appli_ELRETRA_ATI = 57
    APPLI_photocop = Photocopie
    APPLI_restaurant = Self
    Appli_RestoBar = Self
    APPLI_scolarite = 59
    Appli_Self_Accompagnement = 60
    AppliActivRepas = 61
    appliCafet = Cafeteria
    AppliCareThHand = 63
    Application_Eleve = 64
    AppliCreance = 65
    AppliVLePass = 66
    ArticleStock = 67
    Aucun = 68
    Aucune = 69
    Audoir = 70
    Automate = 71
    AutomateCaisse = 72
    Billetterie = 73
    BL = 74
    ''' <summary>
    ''' BourseSubvention, Creance, Elretra, RONDEAU, Module_Compta, Sanitaire and
    ''' _INB_Ref_Periode_ELRETRA all equal DroitConstates (11). FORFAIT_Creance, further down, is
    ''' defined from Elretra, so it follows the chain to 11 as well.
    ''' </summary>
    BourseSubvention = DroitConstates
    BOUTIQUE = 76
    CAFE = Cafeteria
    Cafet = Cafeteria
    Caisse = 77
    Cantine = 78
    CB = 79
    CE = 80
    Centre_Loisirs = 81
    CFT = 82
    CLIENT = 83
    Clients = 84
    ClotureResto = 85
    Coffee = 86
    COMMANDER = 87
    Commun = 88
    Compta = 89
    CompteTous = 90
    Condamne = 91
    Config = 92
    Configuration = 93
    Connexion = 94
    CONSULT = Consultation
    Conteneur = 96
    control = 97
    Controles = 98
    COPI = Photocopie
    Copie = 99
    Creance = DroitConstates
    cSelf = 101
    Cuisine = 102
    CVA = 103
    DAP = 104
    ''' <summary>
    ''' The name is bracketed because Default is a Visual Basic keyword. Defaut (106) is a separate
    ''' number.
    ''' </summary>
    [Default] = 105
    Defaut = 106
    Definition = 107
    DelestageLivraison = 108
    Depileur = 109
    DIABE = 110
    Diffusion = 111
    Divers = 112
    Droit = 113
    DroitConstate = 114
    DroitPeage = 115
    eCafet = Cafeteria
    Edition = 117
    Elecom = 118
    Eleve = 119
    Elretra = DroitConstates
    EspaceNumerique = EspaceNum
    EVROTEC = 120
    exeCentrale = 121
    fELRETRA = 122
    fEnfant = 123
    fMain = 124
    FRAIS = 125
    Front = 126
    fTous = Toutes
    fTS = Self
    gApplication = 129
    GC = 130
    gcoMode_ETABLISSEMENT = 131
    gcoMode_FAMILLE = 132
    GESTIMMO = 133
    GestionClient = GestClef
    Hote = 135
    HoteForfait = 136
    Hotelière = 137
    HOTELLERIE = Self
    HoteQuota = Acces
    Idf = 140
    IKSK = 141
    interme = 142
    Jpc = 143
    K = 144
    KIOSK_PRESTATIONSPONCTUELLE = 145
    KIOSK_REPAS = 146
    KiosqueRetard = 147
    KiosqueSelf = 148
    KNPMedicale = 149
    KNPPediatrique = 150
    KSK = 151
    KtkReveil = 152
    L_Alsace = 153
    Lecteur = Acces
    Libre_Service = 155
    Light = 156
    LorbeVo = Self
    meteo = 157
    ' Modules des onglets de démarrage de 072 (OngletStart) : les applications de TSF_Appli que
    ' ListAppli connaît ; Annexes (clés, photocopies, accès) et Maintenance (mise à jour de la base)
    ' au plus proche.
    Module_Annexe = Acces
    Module_Bail = Bail
    Module_Compta = DroitConstates
    Module_Maintenance = MajBDD
    Module_Resa = Reservation
    Module_Restaurant = Self
    Module_Retard = Retard
    ModuleAidePersonnalisee = Aide
    Montant = Aide
    Obligeo = 166
    OP_ACC = 167
    OP_CFT = 168
    OP_CLT = 169
    OP_CPY = 170
    OP_KSK = 171
    OP_RESA = 172
    OP_RTD = 173
    OP_SELFCARE = 174
    Opposition = Self
    Paie = 176
    Parking = 177
    ParticipationCompteCourant = 178
    Pc = 179
    PeriodeTous = 180
    Personne = 181
    PHOTOCOP = Photocopie
    Photocopieuse = Photocopie
    PointDePayement = 182
    PondusPlus = 183
    Poscaf = 184
    prestation = 185
    Pret = GestClef
    PRO = Cafeteria
    repas = 188
    Reserv = Reservation
    Reservation_Externe = 189
    Restaurant = Self
    Restauration = Self
    Restauration_Aide = Aide
    Resto = Self
    Resto_Cafet = Cafeteria
    Resto_Scolaire = 191
    RONDEAU = DroitConstates
    RouteurTicket = 193
    RSACCompact = 194
    Saisie = 195
    SelectionCafet = 196
    SelfAvecReservation = 197
    SelfCafet = 198
    SelfCSE = 199
    SelfService = 200
    snack = 201
    Solde = 202
    SP = 203
    ST = 204
    Standard = 205
    Stupefiant = 206
    TabletteTS = 207
    TC = 208
    TeamSoft = 209
    Tournee = 210
    TOURS_ETH2 = 211
    Tous = 212
    tous_app = 213
    TousAppli = 214
    tousTS = 215
    TP = 216
    TR = Self
    TransPIC = 218
    TransTicketSA = 219
    TS = 220
    TS911 = 221
    TS_CAFET = Cafeteria
    TS_CAFETERIA = Cafeteria
    TS_DEMI_PENSION = 223
    TS_Espace_Num = EspaceNum
    TS_Global = 224
    TS_PHOTOCOP = Photocopie
    TS_RESERV_REPAS = Reservation
    TS_Reservation = Reservation
    TS_Resto = 225
    TS_SELF = Self
    TSA = 226
    TSAcces = Acces
    TSAnnexe = 228
    TSBoutique = 229
    TSCantine = 230
    TSClef = 231
    TSColis = 232
    TSCompta = 233
    TSE = 234
    TSF = 235
    TSGlobal = 236
    TSHote = 237
    TSHotel = CodeBarre
    TSHotelier = 239
    TSImpress = 240
    TSJ = 241
    TSModerato = 242
    TSNormal = 243
    TSParking = 244
    TSPhoto = 245
    TSPressing = 246
    TSReserv = Reservation
    TSReserve = 247
    TSResto = Self
    TSRESTO_CARTE = 248
    TSRESTO_COMPTE = 249
    TSRESTO_LECTEUR = 250
    TSRestoELRETRA = 251
    TSRestoPERS = 252
    TSRestoStock = 253
    TSScolaire = 254
    TSSelf = Self
    TSSurveillante = 256
    TSTarif = 257
    Turbo_Acces = 258
    Validation = 259
    ValraZo = 260
    VENDING = 261
    Verif2 = 262
    Verif2Photo = 263
    VIP = 264
    Vision = 265
    VoucherVie = 266
    ''' <summary>
    ''' Pension starts a new run at 273. Appli does not use 267 to 272; those numbers belong to the
    ''' Applis modules ES to VF.
    ''' </summary>
    Pension = 273
    CreanceDeRestauration = 274
    TransacSecu = 275
    ServiceFixe = 276
    ESPACE_NUM = EspaceNum
    ' Noms lus par 042 EspaceNum : paiement en ligne (TSC_Compte -2 et Appli 33, comme 062 frmEncaiss),
    ' prix du déjeuner et compte du self, forfait sur la créance ELRETRA
    EmailPaiement = EspaceNum
    EspacePaiementLigneSelf = Self
    FORFAIT_Creance = Elretra
    RepasAnnuel = Self
    ' Modules lus par 037 Cafet (précommandes, boîtier TeamBox) ; absents de TSF_Appli, ils sont inactifs
    Precommande = 277
    TeamBox = 278
    ' Modules lus par 034 Import : Sanitaire, les types ELRETRA (bourses, aides, revenus) ; Commercial, le tarif cafétéria de l'hôte
    Sanitaire = DroitConstates
    Commercial = Cafeteria
    ' Module "Carte région" (015 TSSynchroCarteRegion)
    SynchroCarteRegion = CarteRegion
End Enum

''' <summary>
''' Autre version de Appli : les mêmes identifiants TSF_Appli, sous d'autres noms. Les modules
''' comptables ES, VF, SAB, PP, TE et NDF n'ont pas de nom dans Appli et suivent sa suite.
''' </summary>
Public Enum Applis
    ''' <summary>
    ''' Members defined from Appli keep its numbers: EspaceNumerique is 33, PhotoCopie 8 and Resto
    ''' 1. CType(Applis.Resto, Appli) therefore gives Appli.Self.
    ''' </summary>
    EspaceNumerique = Appli.EspaceNum
    PhotoCopie = Appli.Photocopie
    Resto = Appli.Self
    ''' <summary>
    ''' No Appli member uses 267 to 272, so when Applis and Appli values are handled as integers,
    ''' these six never equal an Appli module.
    ''' </summary>
    ES = 267
    NDF = 268
    PP = 269
    SAB = 270
    TE = 271
    VF = 272
End Enum

''' <summary>
''' Autre version de Appli : TSmartTheque n'a pas de nom dans Appli et suit la suite de Applis.
''' </summary>
Public Enum Applications
    ''' <summary>
    ''' TS is 220 and Gestion_Clefs is 7, the values of Appli.TS and Appli.GestClef.
    ''' </summary>
    TS = Appli.TS
    TSmartTheque = 273
    Gestion_Clefs = Appli.GestClef
End Enum

''' <summary>
''' Autre version de Acte : VenteJournee n'a pas de nom dans Acte et suit sa suite.
''' </summary>
Public Enum TypeActe
    VenteJournee = 1575
End Enum

''' <summary>
''' The values run from 0 to 2 in name order, and the default value is Aujourdhui.
''' </summary>
Public Enum AujourdhuiDemain
    Aujourdhui = 0
    Demain = 1
    ApresDemain = 2
End Enum

''' <summary>
''' These are not flags; each combined format has its own number. DecToHexHuitCar is 5, whereas
''' DecToHex Or HuitCar gives 3 Or 1 = 3, which is the value of DecToHex alone.
''' </summary>
Public Enum CarteRegionFormat
    Origine = 0
    HuitCar = 1
    DixCar = 2
    DecToHex = 3
    HexToDec = 4
    DecToHexHuitCar = 5
    HexToDecHuitCar = 6
    DecToHexDixCar = 7
    HexToDecDixCar = 8
End Enum

''' <summary>
''' No member is 0, so an unset CarteRemplace names no kind of replacement card. 1 to 5 follow
''' without gaps.
''' </summary>
Public Enum CarteRemplace
    Oubliee = 1
    Provisoire = 2
    ' Noms employés par les autres parties (autre version de l'énumération)
    CarteRemplace_Invite = 3
    CarteRemplace_Personnel = 4
    CarteRempUtiliseeAvecOuSansCa = 5
End Enum

''' <summary>
''' AucuneFonction (0) is the default. The first block runs from 0 to 9 and the extra names continue
''' from 10 to 33, all without gaps.
''' </summary>
Public Enum CarteSpeciale
    AucuneFonction = 0
    InhiberPlageHoraire = 1
    InhiberReservation = 2
    InfoDernierPassage = 3
    TotalRepas = 4
    TotalReservation = 5
    CloturerRepas = 6
    BlocageDeblocage = 7
    Forcage = 8
    VerrouClavier = 9
    ' Noms employés par les autres parties (autre version de l'énumération)
    AfficheCompteur = 10
    BloquerBorne = 11
    BorneActive = 12
    Carte_Self = 13
    COUVERTS = 14
    DernierPassage = 15
    FinService = 16
    GestionBDDLight = 17
    HOTES = 18
    LastPassage = 19
    NbRepas = 20
    NbReserv = 21
    ''' <summary>
    ''' NONE has its own number, 22; it is not AucuneFonction (0). A check for one does not match
    ''' the other.
    ''' </summary>
    NONE = 22
    PASSAGE_GRATUIT = 23
    PlageHoraire = 24
    RAZ = 25
    Reserv = 26
    RESERV_CNC = 27
    RESERV_ETU = 28
    RESERV_QUICKSELF = 29
    RESERV_REG = 30
    RESERV_VEG = 31
    ''' <summary>
    ''' VerrouillerClavier (32) is separate from VerrouClavier (9). Likewise, DernierPassage (15)
    ''' and LastPassage (19) are separate from InfoDernierPassage (3). No two names in this
    ''' enumeration share a value.
    ''' </summary>
    VerrouillerClavier = 32
    VideTampon = 33
End Enum

''' <summary>
''' ValraZo (1) and Alsace (2) have other names set equal to them below. ModuleValraZo (13) and
''' ValraZoVie (24) have numbers of their own, and QuotientFam (15) and QuotientFamilial (16) also
''' differ. No member is 0.
''' </summary>
Public Enum CollectiviteSpecificite
    ValraZo = 1
    Alsace = 2
    ' Noms employés par les autres parties (autre version de l'énumération)
    Cagnotte = 3
    CollectiviteAlsace = Alsace
    CollectiviteValraZo = ValraZo
    ConseilGeneralAlsace = Alsace
    DerogationRegimeDeBase = 4
    Differencier_Eleves_Communes = 5
    Easilys = 6
    ELRETRA_ModuleCalageResa = 7
    GereConfigurations = 8
    GestionGroupeElevesComptas = 9
    GestionTrimestrielleTarif = 10
    IDF_RENMEMEX2 = 11
    INTER_COMMUNE_AVEC_AUTRE_SYSTEME_GESTION_TRANSPORT = 12
    ModuleValraZo = 13
    PassageHorsReseau = 14
    QuotientFam = 15
    QuotientFamilial = 16
    RENMEMEX = 17
    RENMEMEX_IDF = 18
    RestantDu = 19
    RPA = 20
    SubventionSaisieEncaissementEnEuros = 21
    TalsavoAdoria = 22
    UtiliseVariableFoyer = 23
    ValraZoVie = 24
End Enum

''' <summary>
''' The tens digit gives the module: 10s Self, 20s Cafet, 30s Photocop, 50s Acces and 80s
''' ArticleAVendre. The units digit gives the kind of holder: 0 Eleves, 1 Stagiaires, 2 Commensaux,
''' 3 Jetables. That unit order differs from TypeHote, where Commensal is 1 and Stagiaire is 2. For
''' example, SelfEleves + TypeHote.Commensal gives 11, which is SelfStagiaires, so an account cannot
''' be computed as base plus TypeHote.
''' </summary>
Public Enum CompteAffecte
    SelfEleves = 10
    SelfStagiaires = 11
    SelfCommensaux = 12
    SelfJetables = 13
    CafetEleves = 20
    CafetStagiaires = 21
    CafetCommensaux = 22
    CafetJetables = 23
    PhotocopEleves = 30
    PhotocopStagiaires = 31
    PhotocopCommensaux = 32
    PhotocopJetables = 33
    AccesEleves = 50
    AccesStagiaires = 51
    AccesCommensaux = 52
    AccesJetables = 53
    ''' <summary>
    ''' Bail (60) and CautionCle (70) stand alone in their tens, and no member uses the 40s.
    ''' </summary>
    Bail = 60
    CautionCle = 70
    ArticleAVendreEleves = 80
    ArticleAVendreStagiaires = 81
    ArticleAVendreCommensaux = 82
    ArticleAVendreJetables = 83
    ' Noms employés par les autres parties (autre version de l'énumération)
    Acces_Eleve = 84
    Acces_Factice = 85
    Acces_Invite = 86
    Acces_Personnel = 87
    ArticleAVendre_Eleve = 88
    ArticleAVendre_Factice = 89
    ArticleAVendre_Invite = 90
    ArticleAVendre_Personnel = 91
    Cafet_Eleve = 92
    Cafet_Factice = 93
    Cafet_Invite = 94
    Cafet_Personnel = 95
    Caution = 96
    CMU_414000 = 97
    ComGira = 98
    CompteCAFA = 99
    CompteCAFC = 100
    CompteCAFE = 101
    Eleve_Self = 102
    EleveGira = 103
    Eleves = 104
    EmpGira = 105
    Enseignant = 106
    Externe_Self = 107
    GestClef_Perso = 108
    Invites = 109
    Mutuelle_441016 = 110
    Organisme_652930 = 111
    Pa_commerc = 112
    PA_eleve = 113
    PA_Resp = 114
    Parent = 115
    Pcop_Eleve = 116
    Pcop_Factice = 117
    Pcop_Invite = 118
    Pcop_Personnel = 119
    Personnel = 120
    Personnels = 121
    Professeur_Self = 122
    Secu_662142 = 123
    Self_Eleve = 124
    Self_Factice = 125
    Self_Invite = 126
    Self_Personnel = 127
    SoldeEmploye = 128
    SoldeEnseignant = 129
    SoldeFamille = 130
    TelepaiementCommensaux = 131
    TelepaiementEleves = 132
    TelepaiementJetables = 133
    TelepaiementStagiaires = 134
    Tous = 135
    TransfertDesProvisions = 136
    Usager = 137
    HoteCantine = 138
    InviteCantine = 139
    InviteBDCantine = 140
    HotePhoto = 141
    InvitePhoto = 142
    InviteBDPhoto = 143
    HotesTarifs = 144
    InvitesTarifs = 145
    InvitesBDTarifs = 146
    Potentiel = 147
    ''' <summary>
    ''' Encaissement (148) is the highest number here. CptAffect carries on from 149, so its values
    ''' stay apart from these.
    ''' </summary>
    Encaissement = 148
End Enum

''' <summary>
''' No two names share a value here. RemiseOrdre (0) is the default, and each ELRETRA_CREANCE_ name
''' has its own number: ELRETRA_CREANCE_Encaissement is 10, which is neither Encaissement (1) nor
''' Encaissements (15).
''' </summary>
Public Enum ELRETRASaisieMultiple
    RemiseOrdre = 0
    Encaissement = 1
    Reaffectation = 2
    Bourse = 3
    Subvention = 4
    InfosFoyer = 5
    ' Noms employés par les autres parties (autre version de l'énumération)
    Aides = 6
    APPLIQUER_SUBVENTION = 7
    Bourses = 8
    ELRETRA_CREANCE_Bourse = 9
    ELRETRA_CREANCE_Encaissement = 10
    ELRETRA_CREANCE_InformationsFoyer = 11
    ELRETRA_CREANCE_Reaffectation = 12
    ELRETRA_CREANCE_RemiseOrdre = 13
    ELRETRA_CREANCE_Subvention = 14
    Encaissements = 15
    InformationsDuFoyer = 16
    Multi_Infos_Foyer = 17
    REAFFECT = 18
    ReaffectationsDAvance = 19
    RemisesDOrdre = 20
    SaisieMultipleEncaissAjout = 21
End Enum

''' <summary>
''' Rights are grouped by tens, one group per module. The plain module name is the group's base
''' right, and the following units hold its Historique, Edition and Configuration rights. The units
''' do not line up across modules: Self_Configuration is 55, whereas Reservation_Configuration is
''' 63. Each right must therefore be named, not computed from its module's base.
''' </summary>
Public Enum Droit
    Configuration_Logiciel = 10
    Outils_Maintenance = 11
    Administration_Base_Donnees = 12
    Operations_Debut_Annee_Scolaire = 13
    Importation_Donnees = 14
    Administration_Utilisateurs = 15
    Gestion_Oppositions = 16
    Gestion_CarteRemplace = 17
    Exportation_Donnees = 18
    Etablissements_Autorises_Affichage = 20
    Etablissement_Afficher_Demarrage = 21
    Fiches_Eleves = 30
    Fiches_Commensaux = 31
    Fiches_Divisions = 32
    Fiches_Etablissements = 33
    Carte_Jetable = 40
    Carte_Jetable_Edition = 41
    Carte_Jetable_Consommation_Manuelle = 42
    Carte_Jetable_Activation = 43
    Carte_Jetable_Encaissement = 44
    Carte_Jetable_Brulage = 45
    Self = 50
    Self_Historique = 51
    Self_Edition = 52
    ''' <summary>
    ''' 53 is unused, so Self_Execution is 54 and Self_Configuration is 55. Only the Self and
    ''' Cafeteria groups have a PlageHoraire right (56 and 75).
    ''' </summary>
    Self_Execution = 54
    Self_Configuration = 55
    Self_PlageHoraire = 56
    Reservation = 60
    Reservation_Historique = 61
    Reservation_Edition = 62
    Reservation_Configuration = 63
    Cafeteria = 70
    Cafeteria_Historique = 71
    Cafeteria_Edition = 72
    Cafeteria_Encaissement = 73
    Cafeteria_Configuration = 74
    Cafeteria_PlageHoraire = 75
    Retard = 80
    Retard_Historique = 81
    Retard_Edition = 82
    Retard_Configuration = 83
    Acces = 90
    Acces_Historique = 91
    Acces_Edition = 92
    Acces_Telecommande = 93
    Acces_Configuration = 94
    Photocopie = 100
    Photocopie_Historique = 101
    Photocopie_Edition = 102
    Photocopie_Configuration = 103
    GestClef = 110
    GestClef_Edition = 111
    GestClef_Historique = 112
    GestClef_Configuration = 113
    Comptabilite = 120
    Comptabilite_Edition = 121
    Comptabilite_Configuration = 122
    ''' <summary>
    ''' 130 to 136 are the accounting operations, which carry no module prefix. Several later names,
    ''' such as gesEncaissement, mnuComptaEncaiss and ComptabiliteEncaisement, equal Encaissement
    ''' (130).
    ''' </summary>
    Encaissement = 130
    Prelevement = 131
    Remboursement = 132
    Transfert = 133
    Facturation = 134
    PaiementSepare = 135
    Reaffectation = 136
    Aide = 140
    Aide_Historique = 141
    Aide_Edition = 142
    Aide_Configuration = 143
    ELRETRA = 150
    ELRETRA_Edition = 151
    ELRETRA_ValidationEdition = 152
    ELRETRA_Configuration = 153
    ELRETRA_ModificationFiche = 154
    ELRETRA_ModificationMultiple = 155
    ELRETRA_Maintenance = 156
    ELRETRA_Contentieux = 157
    Sondage = 160
    Sondage_Historique = 161
    Sondage_Edition = 162
    Sondage_Configuration = 163
    ArticleAVendre = 170
    ArticleAVendre_Historique = 171
    ArticleAVendre_Edition = 172
    ArticleAVendre_Configuration = 173
    Collectivite = 180
    Collectivite_Historique = 181
    Collectivite_Edition = 182
    Collectivite_Configuration = 183
    ' Noms employés par les autres parties (autre version de l'énumération)
    _Ajouter = 184
    _FNI143_Param_SUBVENTION_VARIABLE_RAZ = 185
    _FNI155_Param_SUBVENTION_VARIABLE_ATTRIBUTION = 186
    _Modifier = 187
    _Supprimer = 188
    A = 189
    ''' <summary>
    ''' A right name set equal to another is the same number, so granting or checking one covers all
    ''' of them. For example, acccriteres, AccessConfiguration, mnuConfigAcces and
    ''' TSF_Hote_Acces_Configuration are all Acces_Configuration (94).
    ''' </summary>
    acccriteres = Acces_Configuration
    Accdebit = Acces_Historique
    Acces_Onglet_Lecteur = 190
    AccessConfiguration = Acces_Configuration
    AccessEdition = Acces_Edition
    AccessHistorique = Acces_Historique
    AccessTelecommande = Acces_Telecommande
    AccessVisualisation = Acces
    accrepas = Acces_Edition
    acculi = Acces
    Acte_Affectation = 191
    Action_Definitif_FQE = 192
    Action_Definitif_FQE_ELRETRA = 193
    AddMajorationManuel = 194
    ADM = 195
    ADM_KSK = 196
    ''' <summary>
    ''' Administrateur, AdresseTCPIP, Annexe, Exploitation, ddConfigPoste, mnuFichierGroupe and
    ''' TS_Conf_Logiciel all equal Configuration_Logiciel (10), so they are one right.
    ''' </summary>
    Administrateur = Configuration_Logiciel
    ''' <summary>
    ''' Administration equals Administration_Utilisateurs (15), while mnuAdministration, further
    ''' down, equals Administration_Base_Donnees (12). The two names stand for different rights.
    ''' </summary>
    Administration = Administration_Utilisateurs
    AdministrationBaseDonnees = Administration_Base_Donnees
    AdministrationUtilisateurs = Administration_Utilisateurs
    AdresseTCPIP = Configuration_Logiciel
    AffENCA = 197
    AideConfigurationRepas = Aide_Configuration
    AideRepasEdition = Aide_Edition
    AideRepasHistorique = Aide_Historique
    AideRepasVisualisation = Aide
    Ajout = 198
    Ajout_Modif_Suppr = 199
    Ajouter = 200
    Ajouter_Eleve_Prof = 201
    Ajouter_Externe = 202
    AlerteNote = 203
    Annexe = Configuration_Logiciel
    ARCHIVAGE = 204
    articleAVendreConf = ArticleAVendre_Configuration
    ArticleAVendreConfiguration = ArticleAVendre_Configuration
    ArticleAVendreEdition = ArticleAVendre_Edition
    ArticleAVendreHistorique = ArticleAVendre_Historique
    articleAVendreRepas = ArticleAVendre_Edition
    ArticleAVendreVisualisation = ArticleAVendre
    ArticleVendre_Consultation = ArticleAVendre_Historique
    Assistante = 205
    Autorisation_de_forcer_des_passages = 206
    AVIS_NECESSAIRE_POUR_PERMETTRE_AU_MEDECIN_DE_QUITTER_L_ETABLISSEMENT = 207
    baiconscon = Aide_Configuration
    baiconsrepas = Aide_Edition
    baiconsuli = Aide
    Bail_DiskTG = 208
    bailConf = 209
    BailConfig = 210
    bailuli = 211
    Bo_Edition_Modif = 212
    Ca_Edit_Rtf = 213
    cafdebit = Cafeteria_Historique
    Cafet_Grille = 214
    Cafet_Histo = Cafeteria_Historique
    CafeteriaConfiguration = Cafeteria_Configuration
    CafeteriaEdition = Cafeteria_Edition
    CafeteriaEncaissement = Cafeteria_Encaissement
    CafeteriaHistorique = Cafeteria_Historique
    CafeteriaPlageHoraire = Cafeteria_PlageHoraire
    CafeteriaVisualisation = Cafeteria
    cafparam = Cafeteria_Configuration
    cafrepas = Cafeteria_Edition
    cafuli = Cafeteria
    CarteRemplace = Gestion_CarteRemplace
    CarteSpeciale = 215
    Categorie = 216
    ''' <summary>
    ''' ChangementEtab and OutilsImpexp equal Importation_Donnees (14), while OutilsImpExp2 equals
    ''' Exportation_Donnees (18).
    ''' </summary>
    ChangementEtab = Importation_Donnees
    CJ_Bruler = 218
    CJ_Consommer = 219
    CJ_Gestion_Activite_Recette = Carte_Jetable_Encaissement
    CJ_Modifier = 220
    CJ_Vendre = 221
    clecriteres = GestClef_Configuration
    ClefConfiguration = GestClef_Configuration
    ClefEdition = GestClef_Edition
    ClefHistorique = GestClef_Historique
    ClefVisualisation = GestClef
    clerepas = GestClef_Edition
    cleuli = GestClef
    Cloture = 222
    CLOTURE_JET = 223
    CollectiviteConfigurationOnglet = Collectivite_Configuration
    CollectiviteValraZo_Export = 224
    collectiviteValraZoConf = Collectivite_Configuration
    Commensaux = Fiches_Commensaux
    Compta_Configuration = Comptabilite_Configuration
    Compta_Encaissement = Encaissement
    Compta_Facturation_GenerationFactureCharlemagne = 225
    Compta_PaiementSepare = PaiementSepare
    Compta_Prelevement = Prelevement
    Compta_Remboursement = Remboursement
    Compta_Transfert = Transfert
    ComptabiliteConfiguration = Comptabilite_Configuration
    ComptabiliteEdition = Comptabilite_Edition
    ComptabiliteEncaisement = Encaissement
    ComptabiliteFacturation = Facturation
    ComptabilitePaiementSepare = PaiementSepare
    ComptabilitePrelevement = Prelevement
    ComptabiliteReaffectation = Reaffectation
    ComptabiliteRemboursement = Remboursement
    ComptabiliteTransfert = Transfert
    ComptabiliteVisualisation = Comptabilite
    Comptable = 226
    CompteEncaissDebitGroup = 227
    confcar = 228
    confCarteRemplace = Gestion_CarteRemplace
    ConfHoraire = Self_PlageHoraire
    Config = 229
    ConfigBdd = 230
    ConfigCafe = Cafeteria_Configuration
    ConfigClef = GestClef_Configuration
    Configuration = 231
    Configuration_Clef = GestClef_Configuration
    Configuration_ELRETRA = ELRETRA_Configuration
    ConfigurationLogicielle = Configuration_Logiciel
    confJet = Carte_Jetable_Edition
    confListeTarif = 232
    confmaj = Self_Configuration
    confopp = Gestion_Oppositions
    ConfPhoto = Photocopie_Configuration
    confValraZo = Collectivite_Edition
    conslec = ELRETRA
    consrepas = Reservation_Configuration
    ConsultationQuestionnaireSondage = Sondage_Historique
    ConsulterFormulaire = 233
    Controle = 234
    CREANCE_ARRONDI_NEGATIF = 235
    CREANCE_AVANCE_IMPOSITION = 236
    CREANCE_CALCUL_CSG_CRDS = 237
    CREANCE_IMPOSITION_REVENUE_ANNEE_N = 238
    CREANCE_IMPOSITION_REVENUE_ANNEE_SCOLAIRE_NORMALE = 239
    CREANCE_ONZIEME_MOIS = 240
    CreanceReaffect = 241
    CreanceReaffectHisto = 242
    Creation = 243
    CreationModif = 244
    DB_TRANSF = 245
    ddConfigPoste = Configuration_Logiciel
    DebutAnneeScolaire = Operations_Debut_Annee_Scolaire
    DEF_EDT = 246
    DernierEtablissementChoisi = 247
    DiskTransfert = 248
    Division = Fiches_Divisions
    Droit4 = 249
    Droit_55_Resp_Etab_Change_Tarifs = 250
    DROIT_CJ_ABS_ECART = 251
    DROIT_ECRITURE_HISTO = 252
    DROIT_PURGER = 253
    DroitCAFET_PlaceBouton = 254
    DroitCréation = 255
    DroitGroupeUser = Administration_Utilisateurs
    DroitOpposition = Gestion_Oppositions
    DroitsConstate = 256
    droitTSCollecEdition = Collectivite_Edition
    ecriture = 257
    EditerProforma = 258
    EditFacture = 259
    Edition = 260
    Edition_ELRETRA_150_Parametrage_Edition = ELRETRA_Configuration
    Edition_FQE_Definitif = 261
    Edition_FQE_Definitif_ELRETRA = 262
    Eleve = Fiches_Eleves
    Eleves = 263
    ELRETRA_AffectAvance = 264
    ELRETRA_Autres_Contentieux = 265
    ELRETRA_BE = 266
    ELRETRA_CalculPeriode = 267
    ELRETRA_CarteARemplacer = 268
    ELRETRA_Classe = 269
    ELRETRA_Doublon = 270
    ELRETRA_Eleve = 271
    ELRETRA_Groupe = 272
    ELRETRA_HistoDisquette = 273
    ELRETRA_HistoDuplicatas = 274
    ELRETRA_Historique = 275
    ELRETRA_Import = 276
    ELRETRA_InfosEleMod = 277
    ELRETRA_ListeBlocageCreance = 278
    ELRETRA_Opposition = 279
    ELRETRA_Parametres = ELRETRA_Configuration
    ELRETRA_Periodes = 280
    ELRETRA_ROMotif = 281
    ELRETRA_SupprCreance = 282
    ELRETRAConfiguration = ELRETRA_Configuration
    ELRETRAContentieux = ELRETRA_Contentieux
    ELRETRAEdition = ELRETRA_Edition
    ELRETRAMaintenance = ELRETRA_Maintenance
    ELRETRAModificationFiche = ELRETRA_ModificationFiche
    ELRETRAModificationMultiple = ELRETRA_ModificationMultiple
    ELRETRAValidationEdition = ELRETRA_ValidationEdition
    ELRETRAVisualisation = ELRETRA
    eModule_TS_Retard = 283
    EMPLOYE_MODIFICATION_SECONDAIRE_PENDANT_PRESENCE = 284
    Encaisser_Acces = 285
    ENTRER_EN_MODE_MODIFICATION = 286
    ENVOYER_LES_ENFANTS_ATTENDUS_POUR_REMISE_ACCOMPAGNANT = 287
    EtabAutorise = Etablissements_Autorises_Affichage
    Exploitation = Configuration_Logiciel
    Exploitation_Acces = 288
    ExportationDonnees = Exportation_Donnees
    fBalance_EditerVisa = 289
    FCT1 = 290
    Fiche = 291
    fiche_hote = 292
    FichesCommensaux = Fiches_Commensaux
    FichesDivisions = Fiches_Divisions
    FichesEleves = Fiches_Eleves
    FICHIERALINEA = 293
    frmFQE = 294
    frmFQEDRC = 295
    GCL_Config_Batiment = 296
    GCL_Edition_Autre_Pret = 297
    GereCarteRecharge = 298
    gesAvoir = Remboursement
    gesbalance = Comptabilite_Edition
    gesEncaissement = Encaissement
    gesFacture = Facturation
    gesMouvement = Transfert
    gesPrelevement = Prelevement
    Gestion_Clefs_Etat = 299
    Gestion_des_ELRETRA_Administration = 300
    Gestion_Du_Journal_De_Passage = 301
    GestionCompteCarteOubliee_Consulter = 302
    GestionComptePermanentHote_Consulter = 303
    GestionHoteIdentite_Bloque_Modifier = 304
    GestionSelf = 305
    GestionTranches = 306
    GestionTranchesPrimaire = 307
    HistoRemboursement = 308
    Historique = 309
    Historique_remboursement = 310
    histosuppr = 311
    Hote = 312
    Hote_AvisAbsence_Self = 313
    Hote_Configuration_Cafeteria = Cafeteria_Configuration
    Hote_Configuration_Self = Self_Configuration
    Hote_CTL_Cafet_Histo = Cafeteria_Historique
    HOTE_GERER = 314
    Hote_Historique_Self = Self_Historique
    Hote_Modification = 315
    Hote_TicketRemplacement = 316
    IdentiteCommensal = Fiches_Commensaux
    IdentiteEleve = Fiches_Eleves
    ImporatationDonnees = Importation_Donnees
    Import = 317
    Imprimer = 318
    Imprimer_Etat_Hote = 319
    Jet = Carte_Jetable
    JetHistorique = 320
    Journal_Editer_RTF_Visa_OR = 321
    Journal_Ordre_De_Recettes = 322
    Kiosk = 323
    L = 324
    LANCER_CALCUL_SOLDE = 325
    LecteurPartiel = 326
    lecture = 327
    Lecture_Ecriture_Modification_Suppression = 328
    M = 329
    MenuConfigEtabParametrage = 330
    mnuAcces = Acces
    mnuAdministration = Administration_Base_Donnees
    mnuCollectiviteValraZo = Collectivite
    mnuComptaEncaiss = Encaissement
    mnuComptaFacture = Facturation
    mnuComptaPaiementSepare = PaiementSepare
    mnuComptaPrelevement = Prelevement
    mnuComptaRembours = Remboursement
    mnuComptaTransfert = Transfert
    mnuConfigAcces = Acces_Configuration
    mnuConfigAdmin = Administration_Utilisateurs
    mnuConfigAide = Aide_Configuration
    mnuConfigArticleAVendre = ArticleAVendre_Configuration
    mnuConfigBail = 331
    mnuConfigBanque = Comptabilite_Configuration
    mnuConfigCafet = Cafeteria_Configuration
    mnuConfigCantineGeree = 332
    mnuConfigCarteRepas = 333
    mnuConfigCollectiviteValraZo = Collectivite_Configuration
    mnuConfigCompte = Comptabilite_Configuration
    mnuConfigGestClef = GestClef_Configuration
    mnuConfigJET = Self_Configuration
    mnuConfigKiosk = Sondage_Configuration
    mnuConfigMajoration = 334
    mnuConfigOppositionRaison = Gestion_Oppositions
    mnuConfigPhotocop = Photocopie_Configuration
    mnuConfigPlageHoraire = Self_PlageHoraire
    mnuConfigReserv = Reservation_Configuration
    mnuConfigRetard = Retard_Configuration
    mnuConfigSelf = Self_Configuration
    mnuConfigSondage = Sondage_Configuration
    mnuConfigTarif = 335
    mnuEditAcces = Acces_Edition
    mnuEditAide = Aide_Edition
    mnuEditArticleAVendre = ArticleAVendre_Edition
    mnuEditCafet = Cafeteria_Edition
    mnuEditCompta = Comptabilite_Edition
    mnuEditCreance = 336
    mnuEditEcran = 337
    mnuEditGestClef = GestClef_Edition
    MnuEditionDiv = 338
    mnuEditJET = Carte_Jetable_Edition
    mnuEditPhotocop = Photocopie_Edition
    mnuEditRepertoire = 339
    mnuEditReserv = Reservation_Edition
    mnuEditResto = Self_Edition
    mnuEditRetard = Retard_Edition
    mnuEditSondage = Sondage_Edition
    mnuElretraAffectAvance = 340
    mnuElretraCalc = 341
    mnuElretraCloture = 342
    mnuElretraReinitEleve = 343
    mnuElretraSupprCreance = 344
    mnuFichierCarteAttrib = 345
    mnuFichierCarteRemplace = Gestion_CarteRemplace
    mnuFichierCommensaux = Fiches_Commensaux
    mnuFichierDivision = Fiches_Divisions
    ''' <summary>
    ''' The mnuFichier names for Doublon, Eleve, Eleves, FicheBloque, FicheCache, FicheSupprime,
    ''' ListeModif, Message, Stagiaire and Stat all equal Fiches_Eleves (30), so a user who holds
    ''' that one right holds all of them. mnuFichierQuota equals Gestion_Oppositions (16).
    ''' </summary>
    mnuFichierDoublon = Fiches_Eleves
    mnuFichierEleve = Fiches_Eleves
    mnuFichierEleves = Fiches_Eleves
    mnuFichierExport = Exportation_Donnees
    mnuFichierFicheBloque = Fiches_Eleves
    mnuFichierFicheCache = Fiches_Eleves
    mnuFichierFicheSupprime = Fiches_Eleves
    mnuFichierGroupe = Configuration_Logiciel
    mnuFichierImport = Importation_Donnees
    mnuFichierJET = Carte_Jetable
    mnuFichierListeModif = Fiches_Eleves
    mnuFichierMail = 346
    mnuFichierMajoration = Self_Configuration
    mnuFichierMessage = Fiches_Eleves
    mnuFichierOpposition = Gestion_Oppositions
    mnuFichierQuota = Gestion_Oppositions
    mnuFichierSauvegarder = Outils_Maintenance
    mnuFichierStagiaire = Fiches_Eleves
    mnuFichierStat = Fiches_Eleves
    mnuHistoAcces = Acces_Historique
    mnuHistoCafet = Cafeteria_Historique
    mnuHistoReserv = Reservation_Historique
    mnuHistoResto = Self_Historique
    mnuHistoRetard = Retard_Historique
    mnuModuleAcces = Acces
    mnuModuleAide = Aide
    mnuModuleArticleAVendre = ArticleAVendre
    mnuModuleBail = 347
    mnuModuleCafet = Cafeteria
    ''' <summary>
    ''' mnuModuleCantineGeree equals Self_Edition (52), while mnuConfigCantineGeree, above, has its
    ''' own number, 332.
    ''' </summary>
    mnuModuleCantineGeree = Self_Edition
    mnuModuleClef = GestClef
    mnuModuleElretra = ELRETRA
    mnuModulePhotocop = Photocopie
    mnuModuleReserv = Reservation
    mnuModuleRetard = Retard
    mnuModuleSelf = Self
    mnuModuleSondage = Sondage
    mnuOutilExterne = 348
    mnuOutilMaintenance = Outils_Maintenance
    ModClef_config = GestClef_Configuration
    ModeleLettreEdition = 349
    Modification = 350
    MODIFICATION_CHAMP_NON_AUTORISEE = 351
    Modifier = 352
    Modul = 353
    Multi = 354
    musdebit = Self_Historique
    musrepas = Self_Edition
    musulip = Self
    Normal = 355
    ONGLET_ACCEUIL_PRESENTE = 356
    ONGLET_COMPTA_PRESENTE = 357
    Opposition = Gestion_Oppositions
    Oppositions = Gestion_Oppositions
    ORGANISATION_CALCUL_AUTOMATIQUE_DU_SOLDE = 358
    OutilsDeMaintenance = Outils_Maintenance
    OutilsImpexp = Importation_Donnees
    OutilsImpExp2 = Exportation_Donnees
    OutilsMaintenance = Outils_Maintenance
    PASSER_EXAMEN_MEDICAL = 359
    PC_Acces = 360
    Photocop = Photocopie
    PhotocopieConfiguration = Photocopie_Configuration
    PhotocopieEdition = Photocopie_Edition
    PhotocopieHistorique = Photocopie_Historique
    PhotocopieVisualisation = Photocopie
    photrepas = Photocopie_Edition
    PROPOSER_SUPRESSION_LIGNE_RETARD = 361
    Prélèvement = Prelevement
    RAZ_Aide = 362
    RegroupementSoldesCompte = 363
    resdebit = Reservation_Historique
    Reserv_Histo_Reserv = Reservation_Historique
    Reserv_Profil_Glob = 364
    ReservationConfiguration = Reservation_Configuration
    ReservationEdition = Reservation_Edition
    ReservationHistorique = Reservation_Historique
    ReservationHoteCommuneLecture = 365
    ReservationHoteSortantLecture = 366
    ReservationVisualisation = Reservation
    ReservHistorique = Reservation_Historique
    ResEtabDemarrage = Etablissement_Afficher_Demarrage
    ResPrevuRepas = 367
    resrepas = Reservation_Edition
    ResRepasJour = 368
    ResRepasJourPersonnel = 369
    resulips = Reservation
    RETARD_CONSULTER = Retard
    Retard_Motif = 370
    RetardConfiguration = Retard_Configuration
    RetardEdition = Retard_Edition
    RetardHisto = Retard_Historique
    RetardHistorique = Retard_Historique
    RetardVisualisation = Retard
    retconstitutions = Retard_Configuration
    retdebit = Retard_Historique
    retrepas = Retard_Edition
    retuli = Retard
    ROLE_MEDECIN__FAIT_SIGNER_SANS_LES_DROITS_D_UTILISATEURS = 371
    Saisie_Remboursement = 372
    SaisieMultiple = 373
    SaisieReponseSondage = Sondage_Edition
    Self_Absence = 374
    SelfCarteJeableActivation = Carte_Jetable_Activation
    SelfCarteJetableBrulage = Carte_Jetable_Brulage
    SelfCarteJetableConsommationM = Carte_Jetable_Consommation_Manuelle
    SelfCarteJetableEdition = Carte_Jetable_Edition
    SelfCarteJetableEncaissement = Carte_Jetable_Encaissement
    SelfCarteJetableVisualisation = Carte_Jetable
    SelfConfiguration = Self_Configuration
    SelfEdition = Self_Edition
    SelfExecution = Self_Execution
    SelfHistorique = Self_Historique
    SelfPlageHoraire = Self_PlageHoraire
    SelfVisualation = Self
    SondageConfiguration = Sondage_Configuration
    SondageEdition = Sondage_Edition
    SondageHistorique = Sondage_Historique
    SondageVisualisation = Sondage
    sondconf = Sondage_Configuration
    sondrepas = Sondage_Edition
    sonduli = Sondage
    Stagiaire = 375
    SubventionVar = 376
    SuiviBE = 377
    SuiviBE_ELRETRA = 378
    SuiviJournalier = 379
    SuiviJournalier_ELRETRA = 380
    Suppression = 381
    Suppression_multiple = 382
    SuppressionConstatation = 383
    Supprimer = 384
    TabEdition = 385
    Tous = 386
    Tranche = 387
    Transfert_SoldeCredi_DonatBenef = 388
    TransfertSolde = Transfert
    Trombinoscope = 389
    TS_Conf_Logiciel = Configuration_Logiciel
    TS_Edition = 390
    TS_FonctionsMenuSondage = 391
    TS_OngletsFilterDate = 392
    TS_OngletsStats = 393
    TS_Resto_LecteurPortable = 394
    TS_TRANSFERT = 395
    TSArticleAVendre = ArticleAVendre
    TSArticleAVendreConfiguration = ArticleAVendre_Configuration
    TSArticleAVendreEdition = ArticleAVendre_Edition
    TSF_Hote_Acces_Configuration = Acces_Configuration
    TSF_Hote_Acces_Historique = Acces_Historique
    TSRemuneration = 396
    TSSpe_Direction = 397
    TSSpe_MClotureAnn = 398
    TSSpe_MModifAide = 399
    TSSpe_MModifTarif = 400
    TSSpe_Responsable = 401
    UtiliserFacturation = 402
    UtiliserRecherche = 403
    V_DiskTG = 404
    ValidationAvisFamille = 405
    valider = 406
    valraZo_creances_gestion = 407
    valraZo_hotes_gestion = 408
    VERIF_CALC = 409
    Visu_Information = 410
    Visualiser_Ecart_Bilan_Caisse_Self = 411
    VOIR_JOURNAL_LISTE_ECRITURE = 412
    vueCommerEtens = 413
    vueEleve = 414
    ''' <summary>
    ''' The name is bracketed because Select is a Visual Basic keyword. At 415, it is the highest
    ''' explicit number in Droit.
    ''' </summary>
    [Select] = 415
    ' Nom(s) employé(s) par 005 ELRETRA (autre version de l'énumération)
    gr_DRCGESREMB = Remboursement
End Enum

''' <summary>
''' Valide (0) is the default state, and 0 to 5 follow without gaps.
''' </summary>
Public Enum EtatCarteJet
    Valide = 0
    Inactive = 1
    Brulee = 2
    Perimee = 3
    Purgee = 4
    Consommee = 5
End Enum

''' <summary>
''' Pret (0) is the default, so an unset key state reads as Pret. Active (4) comes after Inventaire
''' (3).
''' </summary>
Public Enum EtatClef
    Pret = 0
    Perdue = 1
    Volee = 2
    Inventaire = 3
    ' Noms employés par les autres parties (autre version de l'énumération)
    Active = 4
End Enum

''' <summary>
''' Starts at 1, so 0 names no filter. StatBilan and StatVentilation equal Bilan (15) and
''' Ventilation (16), and FichierFiltre, near the end, reuses the value 28.
''' </summary>
Public Enum Filtre
    CarteAttribution = 1
    CarteRaz = 2
    EtiquetteCarte = 3
    SituationCompte = 4
    Opposition = 5
    EtiquetteAdresse = 6
    Consommation = 7
    Hote = 8
    SuppressionHote = 9
    TransfertSolde = 10
    ELRETRASaisieMultiple = 11
    PrelevementHote = 12
    ELRETRAPrelevementHote = 13
    CarteRemplace = 14
    Bilan = 15
    Ventilation = 16
    PreparationPDA = 17
    JournalEcriture = 18
    Remboursement = 19
    ELRETRARemboursement = 20
    PaiementSepare = 21
    ChgEtab = 22
    Self = 23
    AideRaz = 24
    AideBaremeAttribution = 25
    ELRETRASubventionVarAttribution = 26
    EtiquetteImpressionCarte = 27
    FactureCharlemagne = 28
    ' Noms employés par les autres parties (autre version de l'énumération)
    CafetPassage = 29
    des_Hotes = 30
    Filtre_Hote_LstPrelevELRETRA = 31
    Filtre_Hote_LstPrelevTS = 32
    Kiosk = 33
    UserFilter = 34
    HoteJet = 35
    Quota = 36
    StatBilan = Bilan
    StatVentilation = Ventilation
End Enum

' Classe de compte lue par 034 Import (GetDefaultCompte) : 4, le compte de tiers de l'hôte
Public Enum TypeCompte
    ''' <summary>
    ''' 4 is the only member. An unset TypeCompte is 0, which has no name.
    ''' </summary>
    PERSONNEL = 4
End Enum

''' <summary>
''' The values run from 1 to 16 with no gap and no zero, and 4 to 10 are the days from Lundi to
''' Dimanche.
''' </summary>
Public Enum Frequence
    Matin = 1
    ApresMidi = 2
    Journee = 3
    ''' <summary>
    ''' Adding 3 to a .NET DayOfWeek works from Monday (1 + 3 = 4, Lundi) to Saturday (6 + 3 = 9,
    ''' Samedi). Sunday, however, is 0 in DayOfWeek, and 0 + 3 gives Journee (3), so a conversion
    ''' needs a separate case for Dimanche (10).
    ''' </summary>
    Lundi = 4
    Mardi = 5
    Mercredi = 6
    Jeudi = 7
    Vendredi = 8
    Samedi = 9
    Dimanche = 10
    Semaine = 11
    Mois = 12
    Trimestre = 13
    Semestre = 14
    AnneeScolaire = 15
    AnneeCivile = 16
End Enum

''' <summary>
''' Groupes d'utilisateurs fixes de TSF_GroupeUser : le groupe 1 est celui des administrateurs.
''' </summary>
Public Enum GroupeUser
    ''' <summary>
    ''' Only group 1 has a name. Any other group number converted to GroupeUser prints as a plain
    ''' number.
    ''' </summary>
    Administrateurs = 1
End Enum

''' <summary>
''' Position du bit de TSF_HoteProfil.HoteProfil_Acces (IsBitTrue) : 1 carte passe, 2 et 3 les
''' deux cases suivantes du profil d'accès.
''' </summary>
Public Enum HoteAutorisationAcces
    ''' <summary>
    ''' These values are bit positions, not masks. Carte Or SansHeberge gives 1 Or 2 = 3, which is
    ''' Heberge, so combining them with Or cannot test two positions at once.
    ''' </summary>
    Carte = 1
    SansHeberge = 2
    Heberge = 3
End Enum

Public Enum KioskBinDataUsed
    ''' <summary>
    ''' Menu (0) is the only member and also the default.
    ''' </summary>
    Menu = 0
End Enum

Public Enum KioskFonctionUsed
    ''' <summary>
    ''' EncaissChq (0) is the default, and 0 to 4 follow without gaps.
    ''' </summary>
    EncaissChq = 0
    EncaissCB = 1
    EncaissEspece = 2
    Prelevement = 3
    EncaissWeb = 4
    ''' <summary>
    ''' Equals EncaissChq, so both names are 0.
    ''' </summary>
    CHEQUE = EncaissChq
End Enum

Public Enum LecteurPortable
    Zebex = 0
    PDA = 1
End Enum

''' <summary>
''' The names overlap with Anomalie, but the numbers do not. Carte_oubliee is 0 here and 14 in
''' Anomalie, and Quota_atteint is 6 here and 10 there, so converting between the two enumerations
''' by value lands on a different member.
''' </summary>
Public Enum Majoration
    Carte_oubliee = 0
    Repas_non_reserve = 1
    Passage_multiple_non_autorise = 2
    Repas_non_prevu = 3
    Repas_reserve_non_consomme = 4
    Carte_Distribuee_Kiosk = 5
    Quota_atteint = 6
    ' Noms employés par les autres parties (autre version de l'énumération)
    CarteRemplace = 7
    Reduc_Stagiaire = 8
End Enum

Public Enum MajorationType
    ''' <summary>
    ''' MajorationType and RetourMonnaieType are separate types that hold the same numbers: Montant
    ''' 0 and Pourcentage 1. Converting one to the other by value therefore keeps the same name.
    ''' </summary>
    Montant = 0
    Pourcentage = 1
End Enum

Public Enum Mode
    ''' <summary>
    ''' Argent (0) is the default, and Debit and HoteTSF also equal 0.
    ''' </summary>
    Argent = 0
    Forfait = 1
    ForfaitModule = 2
    ' Noms employés par les autres parties (autre version de l'énumération)
    Acces = 3
    ACTE = 4
    Actif = 5
    Agence = 6
    Aucun = 7
    Autonome = 8
    BestOfSimple = 9
    ChambreFroide = 10
    ChefDeSer = 11
    Classique = 12
    Commensal = 13
    CONSO = 14
    Debit = Argent
    [Default] = 15
    DEMI_PENSION = 16
    Demipension = 17
    Departement = 18
    Dinner = 19
    EleveSeul = 20
    EnAttente = 21
    Enfant = 22
    Etablissement = 23
    Etudes = 24
    Excluant = 25
    Exploitant = 26
    Externe = 27
    Fact = 28
    FORFAIT_HEBERGEMENT = 29
    FORFAIT_MODULE = ForfaitModule
    ForfaitModulation = 30
    Groupe = 31
    Hebergement = 32
    HOM = 33
    ''' <summary>
    ''' HoteTSA and Mixte equal ForfaitModule (2), as does FORFAIT_MODULE above. No Mode member uses
    ''' 34 or 35.
    ''' </summary>
    HoteTSA = ForfaitModule
    HoteTSF = Argent
    identifiant_seulement = 36
    Individu = 37
    Inoperant = 38
    Interne = 39
    Invisible = 40
    Invite = 41
    Jet = 42
    Kiwi = 43
    Libre = 44
    Liste = 45
    Maison = 46
    Manuelle = 47
    Midi = 48
    Mixte = ForfaitModule
    ModeDefaut = 49
    ModeMS = 50
    ModeSM = 51
    ModifHote = 52
    Nautilus = 53
    No_ = 54
    Nombre = 55
    OBF = 56
    P = 57
    Paiement = 58
    Passage = 59
    Pension = 60
    Pergame = 61
    Periode = 62
    Preformate = 63
    Prestation = 64
    Program = 65
    Reflexe = 66
    Reservataire = 67
    SansObjet = 68
    SELF_RESTAURATION = 69
    SERVICE = 70
    Signature = 71
    Simulation = 72
    Stagiaire = 73
    Standard = 74
    Ticket = 75
    TouteCollectivite = 76
    Tva = 77
    Valide = 78
    Vente_Publique = 79
    NonDefini = 80
    LibreParametre = Libre
    ''' <summary>
    ''' Menu to [New] run from 81 to 88. TypeMode takes Standard, Rapide and Tactile (74, 83, 84),
    ''' and FonctionCrypto takes TSAvance, Normal and Recovery (85, 86, 87), so renumbering these
    ''' members changes those enumerations too.
    ''' </summary>
    Menu = 81
    Hybride = 82
    Rapide = 83
    Tactile = 84
    TSAvance = 85
    Normal = 86
    Recovery = 87
    [New] = 88
    ' 005 : régimes et modes des hôtes des Droits Constatés
    Temporaire = 89
    Permanent = 90
    ''' <summary>
    ''' DemiPensionnaire and Semi equal Demipension (17). DEMI_PENSION (16) is a separate number.
    ''' </summary>
    DemiPensionnaire = Demipension
    Semi = Demipension
End Enum

''' <summary>
''' Repas (0) is the default. 4 and 5 are unused, so BPA, at 6, does not directly follow Exclusif
''' (3).
''' </summary>
Public Enum ModeCafet
    Repas = 0
    Extra = 1
    Mixte = 2
    Exclusif = 3
    ' Noms employés par les autres parties (autre version de l'énumération), sur les valeurs que
    ' l'EVROTEC (052) écrit dans iCFTModeFonctionnement
    Administration = Repas
    AUTO = Mixte
    BPA = 6
    CAFET = Repas
    CafetSelfSelonCalendrier = Mixte
    CafetSeul = Repas
    ModeRepas = Repas
    SelfSeul = Exclusif
End Enum

''' <summary>
''' Onglet de la fenêtre principale choisi au démarrage (iOngletStart de TS.CFG). La valeur est
''' aussi la clé du libellé dans la ressource OngletStart.
''' </summary>
Public Enum OngletStart
    ''' <summary>
    ''' The values run from 0 to 6 with no gap, and an unset value means Collectivites (0).
    ''' </summary>
    Collectivites = 0
    Annexes = 1
    Retard = 2
    Reservation = 3
    Bail = 4
    Comptabilite = 5
    Maintenance = 6
End Enum

''' <summary>
''' LorbeVo (0) is the default, and 0 to 4 follow without gaps.
''' </summary>
Public Enum OppositionGenererPar
    LorbeVo = 0
    Kiosk = 1
    Import = 2
    ' Noms employés par les autres parties (autre version de l'énumération)
    BaseTS = 3
    Panier = 4
End Enum

' Sens de tri : son texte (ToString) est le mot SQL du sens (ASC, DESC), quel que soit le nom
' employé par les autres parties (autre version de l'énumération).
Public Structure OrdreTri
    ''' <summary>
    ''' The only stored field. A default OrdreTri, from Dim o As OrdreTri or New OrdreTri(), holds
    ''' 0, so it equals ASC and prints "ASC".
    ''' </summary>
    Private ReadOnly Valeur As Integer
    ''' <summary>
    ''' ToString indexes this array with Valeur, so its order must match the numbers passed to New
    ''' on the next line. For example, DESC is built with 1, and Noms(1) is "DESC". Only 0 and 1
    ''' give a sort-direction word; 2 to 4 print their own names.
    ''' </summary>
    Private Shared ReadOnly Noms() As String = {"ASC", "DESC", "Alphabetique", "Aucun", "None"}
    ''' <summary>
    ''' Shared fields are initialised in the order they are written, so these five instances exist
    ''' before the next line copies them. Noms is read only later, by ToString, so its position
    ''' among the shared fields does not matter.
    ''' </summary>
    Public Shared ReadOnly ASC As New OrdreTri(0), DESC As New OrdreTri(1), Alphabetique As New OrdreTri(2), Aucun As New OrdreTri(3), None As New OrdreTri(4)
    ''' <summary>
    ''' Each of these names is a copy with the same Valeur, so Decroissant = DESC is True and
    ''' Decroissant.ToString() gives "DESC". If this line were moved above the previous one, every
    ''' copy would take a still-default OrdreTri with Valeur 0, turning Decroissant and Descendant
    ''' into ASC.
    ''' </summary>
    Public Shared ReadOnly Ascendant As OrdreTri = ASC, Croissant As OrdreTri = ASC, Decroissant As OrdreTri = DESC, Descendant As OrdreTri = DESC, Décroissant As OrdreTri = DESC
    ''' <summary>
    ''' Private, so outside code gets an OrdreTri only from the shared fields, the default value or
    ''' the narrowing conversion from Integer.
    ''' </summary>
    Private Sub New(ByVal v As Integer)
        Valeur = v
    End Sub
    ''' <summary>
    ''' Returns Noms(Valeur) with no range check. A value built from an Integer outside 0 to 4, such
    ''' as CType(5, OrdreTri), throws IndexOutOfRangeException here, not at the conversion.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Noms(Valeur)
    End Function
    ''' <summary>
    ''' Compares the numbers only, so two instances are equal whichever shared field they came from.
    ''' Visual Basic requires = and &lt;&gt; to be declared together.
    ''' </summary>
    Public Shared Operator =(ByVal a As OrdreTri, ByVal b As OrdreTri) As Boolean
        Return a.Valeur = b.Valeur
    End Operator
    Public Shared Operator <>(ByVal a As OrdreTri, ByVal b As OrdreTri) As Boolean
        Return a.Valeur <> b.Valeur
    End Operator
    ''' <summary>
    ''' Widening, because every OrdreTri has an Integer value. CInt(OrdreTri.DESC) is 1, so the
    ''' value can be stored or used in a Select Case.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal o As OrdreTri) As Integer
        Return o.Valeur
    End Operator
    ''' <summary>
    ''' Narrowing, because not every Integer is a named direction. CType(1, OrdreTri) =
    ''' OrdreTri.DESC is True, while CType(7, OrdreTri) succeeds and only fails later, in ToString.
    ''' </summary>
    Public Shared Narrowing Operator CType(ByVal v As Integer) As OrdreTri
        Return New OrdreTri(v)
    End Operator
End Structure

''' <summary>
''' Starts at 1, with no zero. RO equals RemiseOrdre (1), BourseEleve and nRappelBourse equal Bourse
''' (4), nRappelSubvTaux equals Subvention (5), and the names with their own numbers carry on up to
''' 13.
''' </summary>
Public Enum RappelFamille
    RemiseOrdre = 1
    RemiseVariable = 2
    RemiseFixe = 3
    Bourse = 4
    Subvention = 5
    Forfait = 6
    ' Noms employés par les autres parties (autre version de l'énumération)
    AideCode = 7
    AutresRappels = 8
    Hote_Forfait = 9
    RM_Subvention = 10
    ' 005
    RO = RemiseOrdre
    BourseEleve = Bourse
    nRappelBourse = Bourse
    nRappelSubvTaux = Subvention
    Remise_Majoration = 11
    BourseEtab = 12
    RP = 13
End Enum

Public Enum RetourMonnaieType
    Montant = 0
    Pourcentage = 1
End Enum

''' <summary>
''' Fille (0) is the default value of a Sexe variable.
''' </summary>
Public Enum Sexe
    Fille = 0
    Garçon = 1
End Enum

''' <summary>
''' Tous (0) is the default, so an unset value means every balance. Positif, Negatif and Nul are 1
''' to 3.
''' </summary>
Public Enum Solde
    Tous = 0
    Positif = 1
    Negatif = 2
    Nul = 3
End Enum

''' <summary>
''' No member is 0, so an unset Tri names no order. 1 to 15 follow without gaps.
''' </summary>
Public Enum Tri
    Alphabetique = 1
    Division = 2
    NumCarte = 3
    Tarif = 4
    Chronologique = 5
    CompteCredit = 6
    CompteDebit = 7
    Regime = 8
    EtabPayeur = 9
    ModePaiement = 10
    Borne = 11
    TypeHote = 12
    Groupe = 13
    Utilisateur = 14
    Bareme = 15
    ' Noms employés par les autres parties (autre version de l'énumération)
    Aucun = 16
    Bofip = 17
    ByBorneSelfReserv = 18
    ByBorneSelfType = 19
    ByDivRest = 20
    ByName = 21
    ByNumDv = 22
    ''' <summary>
    ''' Carte equals NumCarte (3). Further down, Nom and [Date] equal Alphabetique (1) and
    ''' Chronologique (5).
    ''' </summary>
    Carte = NumCarte
    Chambre = 24
    ChronoNom = 25
    Classe = 26
    Classique = 27
    Code = 28
    CodeAide = 29
    CodeAlpha = 30
    CodeChrono = 31
    Comptable = 32
    Croissant = 33
    ''' <summary>
    ''' The name is bracketed because Date is a Visual Basic keyword. Date_ (34) is a separate
    ''' number.
    ''' </summary>
    [Date] = Chronologique
    Date_ = 34
    Date_Croissant = 35
    Date_Decroissant = 36
    DateHeure = 37
    DateHote = 38
    Div_Hote = 39
    DivCod = 40
    DivisionEleveNiveauClasse = 41
    DivisionHote = 42
    DivisionNom = 43
    EncaissPayeur = 44
    EtabImmeuble = 45
    Etablisement = 46
    Etablissement = 47
    EtabNom = 48
    Etage = 49
    Hote = 50
    HoteDivision = 51
    HoteNomPre = 52
    Jet = 53
    Lecteur = 54
    Libelle = 55
    Nb_Repas_Consecutifs = 56
    Nom = Alphabetique
    NomPrenom = 57
    NumCJ = 58
    ParClasse = 59
    parDivision = 60
    Prenom = 61
    QF = 62
    SemaineDebut_Croissant = 63
    SemaineDebut_Decroissant = 64
    Serveur = 65
    Service = 66
    Site = 67
    Tireur = 68
    TR_DateACROISSANT = 69
    TR_DateDECROISSANT = 70
    TrancheTarif = 71
    TriDateH = 72
    TriSelfDiv = 73
    TriSelfGroupe = 74
    TypeTaux = 75
    Usage_Groupe = 76
    ''' <summary>
    ''' Tri.Ascendant (77) and Tri.Descendant (78) are ordinary sort keys. They are unrelated to
    ''' OrdreTri.Ascendant and OrdreTri.Descendant, which are values 0 and 1 of a different type.
    ''' </summary>
    Ascendant = 77
    Descendant = 78
    ' Nom(s) employé(s) par 005 ELRETRA (autre version de l'énumération)
    NumDossier = 79
    AnneeScolaireDossier = 80
End Enum

''' <summary>
''' Numero (0) is the default, and 0 to 6 follow without gaps.
''' </summary>
Public Enum TriCarteJetable
    Numero = 0
    DateActivation = 1
    DateVente = 2
    DateConsommation = 3
    DateBrulage = 4
    DatePurge = 5
    Nom = 6
End Enum

''' <summary>
''' Starts at 1. Nom (1) and Hote_Nom (13) are separate numbers, as are Carte (4) and Hote_Carte
''' (12).
''' </summary>
Public Enum TriHote
    Nom = 1
    Prenom = 2
    Division = 3
    Carte = 4
    Qualite = 5
    Mode = 6
    Opposition = 7
    Tuteur1 = 8
    Tuteur2 = 9
    ' Noms employés par les autres parties (autre version de l'énumération)
    Elenom = 10
    Hote = 11
    Hote_Carte = 12
    Hote_Nom = 13
    Service = 14
End Enum

''' <summary>
''' Three ordered levels, 0 to 2, and every other name in the enumeration equals one of them. A test
''' such as &gt;= LectureSeule is therefore True for LectureSeule and AccesTotal and for every name
''' set equal to them.
''' </summary>
Public Enum TypeAcces
    AucunAcces = 0
    LectureSeule = 1
    AccesTotal = 2
    ' Noms employés par les autres parties (autre version de l'énumération)
    Acces_Total = AccesTotal
    Aucun = AucunAcces
    Autorise = AccesTotal
    Complet = AccesTotal
    CompletEcriture = AccesTotal
    Creer = AccesTotal
    Création = AccesTotal
    Ecriture = AccesTotal
    Filles = LectureSeule
    FullAccess = AccesTotal
    Inacces = AucunAcces
    Interdit = AucunAcces
    Lecture_Ecriture = AccesTotal
    Lecture_seule = LectureSeule
    Masquer = AucunAcces
    Mettre_à_jour = AccesTotal
    Modif = AccesTotal
    Modifiable = AccesTotal
    Modification = AccesTotal
    Modifier = AccesTotal
    ReadWrite = AccesTotal
    Refuse = AucunAcces
    RW = AccesTotal
    tacCreation = AccesTotal
    Total = AccesTotal
    TotalAutorise = AccesTotal
    Tous = AccesTotal
    ToutSeul = AccesTotal
End Enum

''' <summary>
''' Autre version de Appli, employée pour lire ListAppli : chaque nom vaut l'identifiant
''' TSF_Appli de son module.
''' </summary>
Public Enum TypeAppli
    ''' <summary>
    ''' Each member takes an Appli number. CType(TypeAppli.ELRETRA, Appli) is Appli.DroitConstates
    ''' (11), and TypeAppli.TSConfig equals Appli.Collectivite (34).
    ''' </summary>
    LorbeVo = Appli.Self
    Reservation = Appli.Reservation
    Cafeteria = Appli.Cafeteria
    BourseAide = Appli.Aide
    Retard = Appli.Retard
    Acces = Appli.Acces
    GestionClef = Appli.GestClef
    Photocop = Appli.Photocopie
    ELRETRA = Appli.DroitConstates
    Bail = Appli.Bail
    Kiosque = Appli.Kiosk
    PDA = Appli.PDA
    Sondage = Appli.Sondage
    ArticleAVendre = Appli.ArticleAVendre
    OMT = Appli.OmtLvs
    ImpressionCarte = Appli.ImpressionCarte
    Charlemagne = Appli.Charlemagne
    TSConfig = Appli.Collectivite
End Enum

''' <summary>
''' DFT (0) is the default, and 0 to 6 follow without gaps.
''' </summary>
Public Enum TypeCompteEtab
    DFT = 0
    TGCPT = 1
    TGDFT = 2
    ' Noms employés par les autres parties (autre version de l'énumération)
    PaiementIndependant = 3
    Recette = 4
    RecetteComplementaire = 5
    Tresor = 6
End Enum

''' <summary>
''' Eleve (0) is the default, so an unset TypeHote reads as Eleve. Commensal, Stagiaire and Jetable
''' are 1 to 3, and these are the values that Eleve_Commensal, Commensalite, TypeUtilisation and
''' NatureHote take from TypeHote.
''' </summary>
Public Enum TypeHote
    Eleve = 0
    Commensal = 1
    Stagiaire = 2
    Jetable = 3
    ' Noms employés par les autres parties (autre version de l'énumération)
    Elecom2 = Stagiaire
    ''' <summary>
    ''' HoteBoursier equals Eleve (0) and HotePayeur equals Stagiaire (2), so a test on either base
    ''' value also matches them.
    ''' </summary>
    HoteBoursier = Eleve
    HotePayeur = Stagiaire
    ' 064 : les stagiaires importés par Import.exe -h Stagiaire
    Nom = Stagiaire
    Accompagnant = 4
    ACI = 5
    Adulte = 6
    Animateur = 7
    Argent = 8
    ASchse = 9
    Asse = 10
    Aucun = 11
    Autonome = 12
    CARTE_JETABLE = Jetable
    CarteJet = Jetable
    CarteJetable = Jetable
    Cb = 13
    CJ = Jetable
    CJetable = Jetable
    Client = 14
    CMU = 15
    Collation = 16
    Collectif = Commensal
    COM = Commensal
    Commensaux = Commensal
    Commerc = 18
    Commercial = 19
    Commerçant = 20
    Commission = 21
    Communaute = Stagiaire
    Commune = 23
    Convive = 24
    CorpsDiplomatique = 25
    Correspondant = 26
    Defaut = 27
    E = 28
    Elevage = 29
    Eleves = Eleve
    ELV = Eleve
    Employe = 30
    Employeur = 31
    Enfant = 32
    ENL = 33
    Enseignant = 34
    Entreprise = 35
    Externe = 36
    Famille = 37
    GB = 38
    Goute = 39
    H = 40
    Heb = 41
    Hote_Commensal = Commensal
    Hote_Eleve = Eleve
    Hote_Stagiaire = Stagiaire
    HotelLocal = 42
    ' 034 Import : l'hôte par défaut de l'assistant et ses trois types d'hôtes (options 0, 1, 2)
    HoteTs = Eleve
    IdentifieNonRenseigne = 44
    Inactif = 45
    ''' <summary>
    ''' Inconnu takes Vide's value, -1, even though Vide is declared further down. Inconnu is
    ''' therefore neither NonDefini (53) nor NonIdentifie (54).
    ''' </summary>
    Inconnu = Vide
    Individuel = Eleve
    Interne = 48
    Invite = 49
    Invite_BD = 50
    libre_service = 51
    Mutuelle = 52
    NonDefini = 53
    NonIdentifie = 54
    Normal = 55
    Organisme = 56
    Parent = 57
    Particulier = 58
    Pdej = 59
    Pensionnaire = 60
    Personne = 61
    Personnel = Commensal
    PortableInconnu = 62
    Principal = 63
    Professeur = 64
    Professionnel = 65
    Resident = 66
    Resp = 67
    S = 68
    ScolMatin = 69
    ScolMidi = 70
    Secu = 71
    Sortant = 72
    Stage = 73
    Stagiaires = Stagiaire
    Standard = 74
    STG = Stagiaire
    TLC = 75
    Tous = 76
    Toutes = 77
    TVAPaiement = 78
    TVARemboursement = 79
    ' Aucun type : 072 AfficherForm ne donne pas de type à la fenêtre quand il vaut -1
    Vide = -1
    Administratif = 81
    Cafet = 82
    Heberge = 83
    Self = 84
    Axess = 85
    Pegase = 86
    Saga = 87
    Sigale = 88
    Agence = 89
    Contractuel = 90
    Elenia = 91
    Elelica = 92
    eleNIC75 = 93
    ''' <summary>
    ''' ENFANT_DU_PERSONNEL equals Stagiaire (2), and NonPrecis equals NonDefini (53).
    ''' </summary>
    ENFANT_DU_PERSONNEL = Stagiaire
    NonPrecis = NonDefini
    Regime = 94
    Groupe = 95
    Service = 96
    Receptionnaire = 97
    ' 005 frmListeBlocage
    TitulaireAncien = 98
    TitulaireRentre = 99
End Enum

''' <summary>
''' Les catégories d'hôtes sous leur numéro (Hote_EleCom), tel que Autorisation.GetListElecom les
''' met dans ses listes : la clause IN des requêtes et les valeurs des cases à cocher.
''' </summary>
Public NotInheritable Class Eleve_Commensal
    ''' <summary>
    ''' These are Const Integers taken from TypeHote, so they are 0, 1 and 2 and change with it if
    ''' it is renumbered. As constants, they can serve as Select Case labels and be joined into text
    ''' such as "0,1,2" without a cast.
    ''' </summary>
    Public Const Eleve As Integer = TypeHote.Eleve
    Public Const Commensal As Integer = TypeHote.Commensal
    Public Const Stagiaire As Integer = TypeHote.Stagiaire
End Class

''' <summary>Type d'utilisation d'une fiche, tel que frmPronote le lit dans Hote_Elecom (valeurs de TypeHote).</summary>
Public Enum TypeUtilisation
    ''' <summary>
    ''' Commensal equals TypeHote.Commensal, 1, and is the only member.
    ''' </summary>
    Commensal = TypeHote.Commensal
End Enum

''' <summary>
''' Acces (0) is the default, and 0 to 5 follow without gaps.
''' </summary>
Public Enum TypeLecteur
    Acces = 0
    Sortie = 1
    Entree = 2
    Pointage = 3
    Distributeur = 4
    ' Noms employés par les autres parties (autre version de l'énumération)
    Bluetooth = 5
End Enum

''' <summary>
''' The first block comes in groups with gaps between them: Petit_Dejeuner to Diner are 1 to 5, A4
''' to A3_couleur 13 to 16, Nuitee and Extra 17 and 18, and Acces to Retard 24 to 28. The numbers 6
''' to 12 and 19 to 23 are unused.
''' </summary>
Public Enum Usage
    Tous = 0
    Petit_Dejeuner = 1
    Collation = 2
    Dejeuner = 3
    Gouter = 4
    Diner = 5
    A4 = 13
    A4_couleur = 14
    A3 = 15
    A3_couleur = 16
    Nuitee = 17
    Extra = 18
    Acces = 24
    Chambre = 25
    Casier = 26
    Salle = 27
    Retard = 28
    ' Noms employés par les autres parties (autre version de l'énumération)
    AccesZero = 29
    Accès = Acces
    Adherent = 30
    Adulte = 31
    All = 32
    Annulation = 33
    AttenteHoraire = 34
    ''' <summary>
    ''' Aucun, None and Usage_Aucun equal Tous (0). Aucune, however, is 35, so Aucun and Aucune do
    ''' not compare equal.
    ''' </summary>
    Aucun = Tous
    Aucune = 35
    Autonome = 36
    Autre = 37
    AutreConso = 38
    Bar2 = 39
    Barman = 40
    CantineII = 41
    Consommation = 42
    Consommation_Service_Midi = 43
    ''' <summary>
    ''' CouleurA3, CouleurA4, NoirEtBlancA3 and NoirEtBlancA4 equal A3_couleur (16), A4_couleur
    ''' (14), A3 (15) and A4 (13), in that order.
    ''' </summary>
    CouleurA3 = A3_couleur
    CouleurA4 = A4_couleur
    Credit = 44
    Cuisine = 45
    Dej = Dejeuner
    DejDiner = Diner
    DejLunch = Dejeuner
    DejEtNonSco = 46
    DejeunerDiner = 47
    DejeunerSeulement = 48
    DinerSeulement = 49
    Encaissement = 50
    ENTRANT = 51
    Etudiant = 52
    Exceptionnel = 53
    Extra_Diner = 54
    Facturation = 55
    Famille = 56
    gouter_PDN = 57
    Hote = 58
    Inconnu = 59
    InconnuRetard = 60
    Indifférent = 61
    InterdictionCarte = 62
    Internat = 63
    Invalide = 64
    Invite = 65
    Libre = 66
    MANGER = Dejeuner
    Midi = 68
    Nimporte = 69
    NoirEtBlancA3 = A3
    NoirEtBlancA4 = A4
    None = Tous
    NonSpecifie = 71
    NotDef = 72
    Pdej = Petit_Dejeuner
    Pension = 73
    PeriscolaireMatin = 74
    PeriscolaireSoir = 75
    Personnel = 76
    Petit_dej = Petit_Dejeuner
    PetitDejeuner = Petit_Dejeuner
    PetitDejeunerColl = 77
    Photocop = 78
    Ponctuel = 79
    PositionCdd = 80
    PRESTATION = 81
    PriseSurPlace = 82
    Quota = 83
    Rattrapage = 84
    Regulier_Semaine = 85
    RERD = 86
    Reservation = 87
    Restaurant = Dejeuner
    Resto = 89
    Resto_Cfr = 90
    Self = 91
    Service = 92
    SoirBuffet = 93
    TousRepas = 94
    TOUT = 95
    tsTS_RESERV = 96
    Usage_Aucun = Tous
    Usage_Pedagogique = 97
    UsageEXTRA = 98
    Visible = 99
    Visiteur = Dejeuner
    RACHAT_FORFAIT = 101
End Enum

''' <summary>
''' Autre nom de CompteAffecte pour les modules comptables ES, NDF, PP, SAB, TE et VF ; suit sa suite.
''' </summary>
Public Enum CptAffect
    ''' <summary>
    ''' The values carry on from CompteAffecte's highest, 148, so 149 to 169 stay apart from every
    ''' CompteAffecte number.
    ''' </summary>
    EsPaiementEchéance = 149
    EsPaiementEchéanceStagiaire = 150
    EsTVAPaiement = 151
    EsTVARemboursement = 152
    NDFRemboursement = 153
    NDFRemboursementStagiaire = 154
    NDFTVAPaiement = 155
    NDFTVARemboursement = 156
    PPAchat = 157
    PPAchatStagiaire = 158
    PPTVAPaiement = 159
    PPTVARemboursement = 160
    SABTVAPaiement = 161
    SABTVARemboursement = 162
    SABVente = 163
    SABVenteStagiaire = 164
    TERemboursement = 165
    VFTVAPaiement = 166
    VFTVARemboursement = 167
    VFVente = 168
    VFVenteStagiaire = 169
End Enum

' Autres noms (autre version des énumérations) employés par TSCompta.
Public Enum ApplicationProduitFinancier
    ''' <summary>
    ''' 170 follows 169, the highest CptAffect value.
    ''' </summary>
    FacturationCharlemagne = 170
End Enum

Public Enum FichierFiltre
    ''' <summary>
    ''' Takes Filtre's value, 28.
    ''' </summary>
    Compta_HoteCharlemagne = Filtre.FactureCharlemagne
End Enum

Public Enum NatureHote
    ''' <summary>
    ''' Hote equals TypeHote.Eleve, 0, so an unset NatureHote already means Hote.
    ''' </summary>
    Hote = TypeHote.Eleve
End Enum

''' <summary>
''' Position du bit de ZZZ_Parametre MailSortant (IsBitTrue) : adresses où partent les factures et
''' l'espace numérique (1 HoteInfos_Mail1, 2 HoteInfos_Mail2, 4 HoteInfos_Mail2_Bis, comme
''' DataBase les écrit).
''' </summary>
Public Enum TypeMail
    ''' <summary>
    ''' These values are bit positions, not masks. 1 Or 2 gives 3, which is the position of
    ''' Facture_Mail_Secondaire_bis, so two addresses cannot be expressed by combining these values
    ''' with Or.
    ''' </summary>
    Facture_Mail_Principal = 1
    Facture_Mail_Secondaire = 2
    Facture_Mail_Secondaire_bis = 3
End Enum

''' <summary>
''' Comptes fixes de TSC_Compte : -2 est le compte 51150 du paiement en ligne, débité par les
''' paiements de l'espace numérique.
''' </summary>
Public Enum Compte
    ''' <summary>
    ''' SOLDE_REPORTE is -2. No member is 0, so an unset Compte names no fixed account.
    ''' </summary>
    SOLDE_REPORTE = -2
End Enum

' Autres noms (autre version des énumérations) employés par TSResto, qualifiés par Global.
Public Enum Commensalite
    ''' <summary>
    ''' Staff equals TypeHote.Stagiaire (2), and CarteJetable equals TypeHote.CarteJetable, which is
    ''' itself Jetable (3). These four names therefore keep TypeHote's numbers 0 to 3.
    ''' </summary>
    Eleve = TypeHote.Eleve
    Commensal = TypeHote.Commensal
    Staff = TypeHote.Stagiaire
    CarteJetable = TypeHote.CarteJetable
End Enum

Public Enum TypeMode
    ''' <summary>
    ''' The values come from Mode, so they are 74, 83 and 84, not 0 to 2. An unset TypeMode is 0,
    ''' which has no name here.
    ''' </summary>
    Standard = Mode.Standard
    Rapide = Mode.Rapide
    Tactile = Mode.Tactile
End Enum

Public Enum FonctionCrypto
    ''' <summary>
    ''' TSAvance, Normal and Recovery are Mode's 85, 86 and 87. An unset FonctionCrypto is 0 and has
    ''' no name.
    ''' </summary>
    TSAvance = Mode.TSAvance
    Normal = Mode.Normal
    Recovery = Mode.Recovery
End Enum

' Actes du journal sous les noms de TSResto : les consommations de la cafétéria, les passages au
' self, les encaissements.
Public Enum ActionResto
    ''' <summary>
    ''' Restauration is Acte.Cafeteria (1008) and ConsoSelf is Acte.Self (1006), so these names do
    ''' not match the Acte members of the same name. For example, Acte.Restauration is 302, not
    ''' 1008.
    ''' </summary>
    Restauration = Acte.Cafeteria
    ConsoSelf = Acte.Self
    Encaissement = Acte.Encaissement
End Enum

' Édition des absences du self imprimée pour l'application Self (078 frmSelf).
Public Enum Priorite
    ''' <summary>
    ''' Self equals Appli.Self, 1.
    ''' </summary>
    Self = Appli.Self
End Enum

''' <summary>
''' Acteur qui imprime le ticket (nom employé par TSJet, autre version) : sa valeur est le port
''' passé à DriverPIC.frmTransPIC, 0 pour le port de la configuration.
''' </summary>
Public Enum Acteur
    ''' <summary>
    ''' AutoLavage (0) is the only member and also the default.
    ''' </summary>
    AutoLavage = 0
End Enum

''' <summary>
''' Bits of TSF_ExploitSelf.ExploitSelf_Autorisations that the host record (074) reads by name. The self's
''' configuration (078 frmSelf) sets bits 1 to 34 and none of these: they stay off.
''' </summary>
Public Enum ExploitSelfAutorisations
    ''' <summary>
    ''' Only position 35 has a name here.
    ''' </summary>
    ReservNonModif = 35
End Enum
