'''<Summary>
'''Rendeur de monnaie Coinco (MDB) par le pilote cai_mdb_w32.dll : fonctions du pilote, état partagé
'''avec COINCO_Guardian6000 et décodage des événements du rendeur. Même forme que CoincoBillAPI.
'''</Summary>
Module CoincoChangerAPI

    Public Structure Identification
        <VBFixedArray(3)> Dim Manuf() As Byte
        <VBFixedArray(12)> Dim Serial() As Byte
        <VBFixedArray(12)> Dim Model() As Byte
        <VBFixedArray(2)> Dim SwVer() As Byte

        Public Sub Initialize()
            ReDim Manuf(3)
            ReDim Serial(12)
            ReDim Model(12)
            ReDim SwVer(2)
        End Sub
    End Structure

    ' Une entrée par type de pièce (index du type), valeur en unité monétaire
    Public Structure CoinInformation
        Dim Value As Double
        Dim Route As Byte
    End Structure

    ' Nombre de pièces dans le tube de chaque type
    Public Structure TubeCount
        Dim Count As Integer
        Dim Full As Boolean
    End Structure

    Public Declare Function CAI_MDB_Start Lib "cai_mdb_w32.dll" () As Integer
    Public Declare Function CAI_MDB_Stop Lib "cai_mdb_w32.dll" () As Integer
    Public Declare Function CHGR_Open Lib "cai_mdb_w32.dll" (ByVal lPortNum As Byte, ByVal pCtx As Integer, ByVal pFunc As ChangerCallBackFunctionDelegate) As Integer
    Public Declare Function CHGR_Close Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function CHGR_Reset Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function CHGR_IsOnline Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function CHGR_GetIdent Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal pIdent As Integer) As Integer
    Public Declare Function CHGR_GetCoinStatus Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal CoinType As Integer, ByVal pCnt As Integer, ByVal pFlags As Integer) As Integer
    Public Declare Function CHGR_UpdateStatus Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function CHGR_CoinEnable Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal CoinType As Integer, ByVal EnMask As Integer) As Integer
    Public Declare Function CHGR_Payout Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal CoinType As Integer, ByVal CoinCount As Integer, ByVal pFunc As ChangerCallBackFunctionDelegate, ByVal pCtx As Integer) As Integer
    Public Declare Function CHGR_ValuePayout Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal Value As Integer, ByVal pFunc As ChangerCallBackFunctionDelegate, ByVal pCtx As Integer) As Integer

    Public ApplicationClosing As Boolean
    Public ChangerClosing As Boolean
    Public ProcessingCallBack As Boolean
    Public Scrolling As Boolean
    Public ChangerBusyValue As Boolean
    Public ChangerPayoutBusyValue As Boolean
    Public ChangerInhibitedValue As Boolean
    Public EscrowPressed As Boolean
    Public ManualFill As Boolean
    Public DeviceChangerEnabled As Boolean
    Public EndPayout As Boolean
    Public ErrorMonnayeur As Boolean
    Public MessageArrive As Boolean
    Public InfoMessage As String = ""
    Public CoinTypeCount As Short
    Public CoinCredit As Double
    ' Montant restant à rendre (unités du pilote) annoncé par le rendeur pendant un rendu
    Public PayoutValue As Integer
    Public ChangerIdentification As Identification
    Public CoinInformations(15) As CoinInformation
    Public TubeCounts(15) As TubeCount
    Public CoinDeposits(15) As Integer

    ''' <summary>
    ''' Événements du rendeur, enregistrés par CHGR_Open. Les octets utiles commencent à Data(1).
    ''' </summary>
    Public Sub ChangerCallBackFunction(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)

        Dim TextString As String = ""
        Dim Data() As Byte = Nothing
        Dim I As Integer

        On Error Resume Next
        If ApplicationClosing Or ChangerClosing Or CoincoBillAPI.BillClosing Then Exit Sub

        ProcessingCallBack = True
        If DataSize > 0 Then
            ReDim Data(DataSize)
            System.Runtime.InteropServices.Marshal.Copy(New IntPtr(pData), Data, 1, DataSize)
        End If

        Select Case EvtCode
            Case 2 ' Communications error
                TextString = "CH - Communications Error"
                ErrorMonnayeur = True
            Case 32 ' Device detected
                TextString = IIf(Data(1) = 1, "CH - Device Detected", "CH - Device Disconnected")
            Case 33 ' Device busy
                ChangerBusyValue = (Data(1) = 1)
                TextString = "CH - Device Busy"
            Case 36 ' Device enabled
                DeviceChangerEnabled = (Data(1) = 1)
                TextString = IIf(DeviceChangerEnabled, "CH - Device Enabled", "CH - Device Disabled")
            Case 42 ' Inhibit status
                ChangerInhibitedValue = (Data(1) = 1)
                TextString = IIf(ChangerInhibitedValue, "CH - Inhibited by VMC", "CH - Uninhibited by VMC")
            Case 128 ' Number of coin types
                CoinTypeCount = Data(1)
                TextString = "CH - Number of Coin Types: " & CStr(Data(1))
            Case 129 ' Coin type : index, valeur sur 4 octets (10000 par unité)
                I = Data(1)
                CoinInformations(I).Value = (((CDbl(Data(2)) * 256 + Data(3)) * 256 + Data(4)) * 256 + Data(5)) / 10000
                TextString = "CH - Coin Type: " & CStr(I + 1) & " = " & CoinInformations(I).Value.ToString("0.00")
            Case 130 ' Tube status : index, plein, nombre
                I = Data(1)
                TubeCounts(I).Full = (Data(2) = 1)
                TubeCounts(I).Count = CInt(Data(3)) * 256 + Data(4)
                TextString = "CH - Tube " & CStr(I + 1) & " : " & TubeCounts(I).Count
            Case 134 ' Coin deposited : index, route (1 tube, 2 caisse, 3 rejet)
                I = Data(1)
                CoinDeposits(I) += 1
                If Data(2) = 1 Then TubeCounts(I).Count += 1
                If Data(2) <> 3 AndAlso Not ManualFill Then CoinCredit += CoinInformations(I).Value
                TextString = "CH - Coin Deposited -Type: " & CStr(I + 1) & " -Credit=" & CoinCredit.ToString("0.00")
            Case 135 ' Escrow lever
                EscrowPressed = True
                TextString = "CH - Escrow Pressed"
            Case 141 ' Payout : 0 terminé, 1 en cours, 3 échec ; montant restant (10000 par unité)
                If DataSize >= 5 Then PayoutValue = ((CInt(Data(2)) * 256 + Data(3)) * 256 + Data(4)) * 256 + Data(5)
                ChangerPayoutBusyValue = (Data(1) = 1)
                If Data(1) = 0 Or Data(1) = 3 Then EndPayout = True
                TextString = "CH - Payout " & CStr(Data(1))
            Case Else
                TextString = "CH - Unknown Error - " & CStr(EvtCode)
        End Select

        ProcessingCallBack = False

        If Not (ApplicationClosing Or ChangerClosing Or CoincoBillAPI.BillClosing) Then
            InfoMessage = "EvtCode=" & CStr(EvtCode) & " " & TextString
            MessageArrive = True
            Console.WriteLine(InfoMessage)
        End If

    End Sub

    ''' <summary>
    ''' Rendu par valeur (CHGR_ValuePayout) : le pilote annonce les pièces rendues, qui sont déduites
    ''' du crédit, puis la fin du rendu.
    ''' </summary>
    Public Sub ChangerPayBackFunction(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)

        Dim Data() As Byte = Nothing
        Dim I As Integer

        On Error Resume Next
        If ApplicationClosing Or ChangerClosing Then Exit Sub

        If DataSize > 0 Then
            ReDim Data(DataSize)
            System.Runtime.InteropServices.Marshal.Copy(New IntPtr(pData), Data, 1, DataSize)
        End If

        Select Case EvtCode
            Case 136 ' Coin dispensed : index
                I = Data(1)
                If TubeCounts(I).Count > 0 Then TubeCounts(I).Count -= 1
                CoinCredit = System.Math.Max(0, CoinCredit - CoinInformations(I).Value)
            Case Else
                ChangerCallBackFunction(EvtCode, hDev, DataSize, pData)
                Exit Sub
        End Select

        InfoMessage = "EvtCode=" & CStr(EvtCode) & " CH - Coin Dispensed -Credit=" & CoinCredit.ToString("0.00")
        MessageArrive = True

    End Sub

    Public MyCallBack As ChangerCallBackFunctionDelegate = New ChangerCallBackFunctionDelegate(AddressOf ChangerCallBackFunction)
    Public MyPayBack As ChangerCallBackFunctionDelegate = New ChangerCallBackFunctionDelegate(AddressOf ChangerPayBackFunction)

    Public Delegate Sub ChangerCallBackFunctionDelegate(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)

End Module
