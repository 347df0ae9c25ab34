''' <summary>
''' Values are implicit from 0, so inserting a member shifts every later one; ValraZo_Bretagne
''' is currently 21.
''' </summary>
Public Enum SousActe
    TalsavoAdoriaConso = 0
    TalsavoAdoriaHote
    TalsavoAdoriaReserv
    TalsavoAdoriaPaiement
    PronoteAffectationJours
    PronotePrevisionnel
    PronoteRemonteePresence
    SaltoUserExportTS
    SaltoUserNettoyageExportTS
    SaltoUserImportSalto
    ValraZo_RENMEMEX
    ValraZo_VDP 'Accorder/Refuser
    ConcertoPrevisionnel
    ConcertoConsommation
    ConcertoAbsent
    EasilysConsommation
    ValraZo_Essonne91
    ValraZo_Serena
    BlEnfance_Previsionnel
    BlEnfance_Consommations
    BlEnfance_Absents
    ValraZo_Bretagne
    ' Noms employés par les autres parties (autre version de l'énumération)
    AUCUN
    AffectationJour = PronoteAffectationJours
    ConsosTalsavo = TalsavoAdoriaConso
    HotesTalsavo = TalsavoAdoriaHote
    PaiementTalsavo = TalsavoAdoriaPaiement
    RemonteePresence = PronoteRemonteePresence
    RemonteePrevi = PronotePrevisionnel
    ReservTalsavo = TalsavoAdoriaReserv
    SansObjet = Aucun
    [Nothing] = AUCUN
End Enum
