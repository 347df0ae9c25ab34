''' <summary>
''' Caractères de contrôle du protocole des lecteurs sur le bus PIC (voir OnComm).
''' </summary>
Public Enum Lecteur
    STX = 2
    ETX = 3
    ACK = 6
    NACK = 21
End Enum

''' <summary>
''' Modèles d'imprimante ticket des clés i...ImpModel de la configuration EVROTEC, dans l'ordre de la
''' liste de choix (TS_ImprimanteTicket) : 0 Aucune, 1 CBM750 ... 7 ODP333.
''' </summary>
Public Enum TicketPrinter
    Aucune = 0
    CBM_750 = 1
    Epson_TSP700 = 2
    ODP200 = 3
    PMU230 = 4
    THERMOG_MONO = 5
    THERMOG_HORIZON = 6
    Samsung_KR3 = 7
End Enum

Public Module ConstantesPIC
    ''' <summary>
    ''' Attente (ms) de chaque caractère d'une réponse du bus PIC : au-delà, GetTrans conclut à
    ''' l'absence de réponse (-2).
    ''' </summary>
    Public Const g_cTimeOut As Integer = 100
End Module
