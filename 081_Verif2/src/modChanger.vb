''' <summary>
''' Rendeur de monnaie Coinco par le pilote MDB (cai_mdb_w32.dll).
''' </summary>
Module modChanger

    Public Declare Function CAI_MDB_Start Lib "cai_mdb_w32.dll" () As Integer
    Public Declare Function CHGR_Open Lib "cai_mdb_w32.dll" (ByVal lPortNum As Byte, ByVal pCtx As Integer, ByVal pFunc As modChangerCallback.CallBackDelegate) As Integer
    Public Declare Function CHGR_Close Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function CHGR_Reset Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function CHGR_IsOnline Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function CHGR_CoinEnable Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal CoinType As Integer, ByVal EnMask As Integer) As Integer
    Public Declare Function CHGR_Payout Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal CoinType As Integer, ByVal CoinCount As Integer, ByVal pFunc As modChangerCallback.CallBackDelegate, ByVal pCtx As Integer) As Integer
    Public Declare Function CHGR_ValuePayout Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal Value As Integer, ByVal pFunc As modChangerCallback.CallBackDelegate, ByVal pCtx As Integer) As Integer

    Public ChangerHandle As Integer

    Public Function ChangerOpen() As Boolean
        ChangerHandle = CHGR_Open(0, 0, MyCallBack)
        Return ChangerHandle > 0
    End Function

    Public Function ChangerClose() As Boolean
        If CHGR_Close(ChangerHandle) <> 0 Then Return False
        ChangerHandle = 0
        Return True
    End Function

    Public Sub ChangerReset()
        CHGR_Reset(ChangerHandle)
    End Sub

    Public Function ChangerIsOnline() As Boolean
        Return ChangerHandle > 0 AndAlso CHGR_IsOnline(ChangerHandle) > 0
    End Function

    Public Function ChangerCoinEnable(ByVal CoinType As Integer, ByVal Mask As Byte) As Boolean
        Return CHGR_CoinEnable(ChangerHandle, CoinType, Mask) >= 0
    End Function

    ''' <summary>Rendu d'un montant (10000 par unité) ; renvoie le statut du pilote (0 : accepté).</summary>
    Public Function ChangerValuePayout(ByVal Value As Integer) As Integer
        Return CHGR_ValuePayout(ChangerHandle, Value, MyPayBack, 0)
    End Function

    ''' <summary>Rend CoinCount pièces du tube CoinType.</summary>
    Public Function Payout3(ByVal CoinType As Integer, ByVal CoinCount As Integer) As Boolean
        Return CHGR_Payout(ChangerHandle, CoinType, CoinCount, MyCallBack, 0) >= 0
    End Function

End Module
