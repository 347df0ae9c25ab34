''' <summary>
''' Codes group by hundreds: 1xx start and stop, 2xx settings, 3xx maintenance, 4xx updates, 5xx
''' data work, 6xx deletions, 7xx validations, 8xx record edits, 10xx money and service
''' movements, 11xx moves and collective debits, 13xx synchronisations. The numbers are
''' explicit, so renumbering changes the meaning of any code already saved as an integer. The
''' sequence has gaps, so never walk it by counting from one value to the next.
''' </summary>
Public Enum Acte
    Lancement_de_TS = 101
    Arret_de_TS = 102
    Lancement_Self = 103
    Arret_Self = 104
    Lancement_Cafeteria = 105
    Arret_Cafeteria = 106
    Lancement_Multiservice = 107
    Arret_Multiservice = 108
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
    Encaissement = 1001
    Prelevement = 1002
    Remboursement = 1003
    Transfert = 1004
    Reaffectation = 1005
    ''' <summary>
    ''' Acte, Appli, Droit, Filtre and Usage each have members with the same names but different
    ''' numbers. Acte.Self is 1006, Appli.Self is 1, Droit.Self is 50 and Filtre.Self is 23.
    ''' Always qualify these names and never cast one enum to another.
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
    Synchro_AplonRetard = 1301
    Synchro_CharlemagneEleves = 1302
    Synchro_CharlemagneFacturation = 1303
    Synchro_PaiementEnLigne = 1304
    Synchro_CarteRegion = 1305
    Synchro_ValraZo = 1306
    Synchro_ValraZo_AppliquerInscription = 1307
    Synchro_OmtLvs_Opposition = 1309
    Synchro_ValraZo_RazTranche = 1311
    Kiosk_Monnayeur = 1350
End Enum

Public Enum ActionPresentMax
    Aucune = 0
    ActiverRC3 = 1
    AfficherMessage = 2
End Enum

Public Enum ActionTeleAcces
    Telecommander = 0
    ActiverLecteur = 1
    DesactiverLecteur = 2
    OuverturePermanente = 3
    InhibeOuverturePermanente = 4
End Enum

Public Enum Adulte
    Adulte = 0
    Mineur = 1
End Enum

''' <summary>
''' Values run from 1 to 34 with no zero. An Anomalie variable that is never assigned holds 0,
''' which matches no member. Acte, CarteRemplace, CompteAffecte, Droit, Filtre, Frequence,
''' RappelFamille, Tri and TriHote behave the same way.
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
    ''' <summary>
    ''' Repas_reserve_non_consomme is 25 here but 4 in Majoration. Shared names do not mean
    ''' shared numbers.
    ''' </summary>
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
End Enum

Public Enum Appli
    ''' <summary>
    ''' Toutes is 0, which is also the default value of the type. An unset Appli therefore reads
    ''' as "all applications". The same holds for Usage.Tous and Solde.Tous.
    ''' </summary>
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
End Enum

Public Enum AujourdhuiDemain
    ''' <summary>
    ''' Each value equals the number of days after today: Aujourdhui is 0, Demain is 1,
    ''' ApresDemain is 2.
    ''' </summary>
    Aujourdhui = 0
    Demain = 1
    ApresDemain = 2
End Enum

''' <summary>
''' These values are not bit flags. DecToHex Or HuitCar gives 3, not DecToHexHuitCar (5). Test
''' the combined members by equality.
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

Public Enum CarteRemplace
    Oubliee = 1
    Provisoire = 2
End Enum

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
End Enum

Public Enum CollectiviteSpecificite
    ValraZo = 1
    Alsace = 2
End Enum

''' <summary>
''' The tens digit picks the service (1x self, 2x cafeteria, 3x photocopies, 5x access, 8x
''' articles). The units digit runs Eleves 0, Stagiaires 1, Commensaux 2, Jetables 3. That order
''' differs from TypeHote, where Stagiaire is 2 and Commensal is 1, so adding a TypeHote value
''' to a base gives the wrong account.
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
    Bail = 60
    CautionCle = 70
    ArticleAVendreEleves = 80
    ArticleAVendreStagiaires = 81
    ArticleAVendreCommensaux = 82
    ArticleAVendreJetables = 83
End Enum

Public Enum ELRETRASaisieMultiple
    RemiseOrdre = 0
    Encaissement = 1
    Reaffectation = 2
    Bourse = 3
    Subvention = 4
    InfosFoyer = 5
End Enum

''' <summary>
''' Rights are grouped in tens. Each module right sits on a multiple of ten, for example Self at
''' 50, and its detailed rights follow it, such as Self_Historique at 51. The numbers within a
''' group are not always consecutive.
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
End Enum

Public Enum EtatCarteJet
    Valide = 0
    Inactive = 1
    Brulee = 2
    Perimee = 3
    Purgee = 4
    Consommee = 5
End Enum

Public Enum EtatClef
    Pret = 0
    Perdue = 1
    Volee = 2
    Inventaire = 3
End Enum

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
End Enum

Public Enum Frequence
    ''' <summary>
    ''' Values 1 to 3 are parts of the day, 4 to 10 are weekdays starting on Monday, and 11 to
    ''' 16 are longer periods. Weekday values do not match System.DayOfWeek, where Monday is 1
    ''' and here Lundi is 4.
    ''' </summary>
    Matin = 1
    ApresMidi = 2
    Journee = 3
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

Public Enum KioskBinDataUsed
    Menu = 0
End Enum

Public Enum KioskFonctionUsed
    EncaissChq = 0
    EncaissCB = 1
    EncaissEspece = 2
    Prelevement = 3
    EncaissWeb = 4
End Enum

Public Enum LecteurPortable
    Zebex = 0
    PDA = 1
End Enum

''' <summary>
''' Carte_oubliee is 0 here but 14 in Anomalie. Map between the two by name or with an explicit
''' table, never by numeric cast.
''' </summary>
Public Enum Majoration
    Carte_oubliee = 0
    Repas_non_reserve = 1
    Passage_multiple_non_autorise = 2
    Repas_non_prevu = 3
    Repas_reserve_non_consomme = 4
    Carte_Distribuee_Kiosk = 5
    Quota_atteint = 6
End Enum

''' <summary>
''' This has the same members and numbers as RetourMonnaieType, but the two are separate types,
''' so convert between them explicitly.
''' </summary>
Public Enum MajorationType
    Montant = 0
    Pourcentage = 1
End Enum

Public Enum Mode
    Argent = 0
    Forfait = 1
    ForfaitModule = 2
End Enum

Public Enum ModeCafet
    Repas = 0
    Extra = 1
    Mixte = 2
    Exclusif = 3
End Enum

Public Enum OppositionGenererPar
    LorbeVo = 0
    Kiosk = 1
    Import = 2
End Enum

Public Enum OrdreTri
    ASC = 0
    DESC = 1
End Enum

Public Enum RappelFamille
    RemiseOrdre = 1
    RemiseVariable = 2
    RemiseFixe = 3
    Bourse = 4
    Subvention = 5
    Forfait = 6
End Enum

Public Enum RetourMonnaieType
    Montant = 0
    Pourcentage = 1
End Enum

Public Enum Sexe
    Fille = 0
    ''' <summary>
    ''' The identifier contains "ç". Any code that refers to it must spell it the same way.
    ''' </summary>
    Garçon = 1
End Enum

Public Enum Solde
    Tous = 0
    Positif = 1
    Negatif = 2
    Nul = 3
End Enum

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
End Enum

Public Enum TriCarteJetable
    Numero = 0
    DateActivation = 1
    DateVente = 2
    DateConsommation = 3
    DateBrulage = 4
    DatePurge = 5
    Nom = 6
End Enum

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
End Enum

Public Enum TypeAcces
    AucunAcces = 0
    LectureSeule = 1
    AccesTotal = 2
End Enum

Public Enum TypeCompteEtab
    DFT = 0
    TGCPT = 1
    TGDFT = 2
End Enum

Public Enum TypeHote
    Eleve = 0
    Commensal = 1
    Stagiaire = 2
    Jetable = 3
End Enum

Public Enum TypeLecteur
    Acces = 0
    Sortie = 1
    Entree = 2
    Pointage = 3
    Distributeur = 4
End Enum

Public Enum Usage
    ''' <summary>
    ''' Meal usages are 1 to 5, photocopy formats are 13 to 16, and the remaining usages start
    ''' at 17. A range test on the meal block must stop at Diner (5).
    ''' </summary>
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
End Enum
