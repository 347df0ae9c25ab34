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
End Enum
