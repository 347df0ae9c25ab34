Public Enum Reservation
    LieeAuxReservations     = 240
    ''' <summary>
    ''' 2410 and 2411 add a fourth digit to 241, and no member holds 241 itself.
    ''' </summary>
    Historique              = 2410
    PassageHistorique       = 2411
    ReservationRepas        = 242
    RepasPrisNonReserves    = 243

   ''' <summary>Réservations Non Consommées</summary>
    RepasReservesNonConsommes = 244
    ConvivesDebites_Penalises = 245
    SyntheseParBorne = 246
    Recapitulatif = 247
    TentativesReservations = 248

    ''' <summary>DEBIT REPAS PREVISIONNELS</summary>
    DebitsRepasReservesNonConsommes = 249
    ' Noms employés par les autres parties (autre version de l'énumération)
    ReservationsRepas = ReservationRepas
    ConvivesDebitesPenalises = ConvivesDebites_Penalises
    SyntheseParBorneReserv = SyntheseParBorne
    ' Fichiers des choix et des filtres des éditions (077), sous le numéro de leur édition
    EditionReserv = ReservationRepas
    rsv_repas_enr = ReservationRepas
    rsv_hoteconsomme = RepasPrisNonReserves
    rsv_hotenonconsomme = RepasReservesNonConsommes
    rsv_histoforfait = ConvivesDebites_Penalises
    rsv_synthese_borne = SyntheseParBorne
    rsv_tentative = TentativesReservations
    rsv_usage_forfait = DebitsRepasReservesNonConsommes
End Enum
