''' <summary>
''' Rendeur de monnaie Coinco (MDB, cai_mdb_w32.dll) : état partagé avec la fenêtre et décodage des
''' événements du rendeur ; les messages vont dans listMessages, que tmrMonnaie affiche.
''' </summary>
Module modChangerCallback

    Public Structure Identification
        Dim Manuf() As Byte
        Dim Serial() As Byte
        Dim Model() As Byte
        Dim SwVer() As Byte
    End Structure

    Public Structure CoinInformation
        Dim NewData As Boolean
        Dim Type As Byte
        Dim Route As Byte
        Dim Count As Short
        Dim Value As Double
        Dim ValueInt As Integer
        Property Visible As Boolean
    End Structure

    Public Structure TubeCount
        Dim NewData As Boolean
        Dim Count As Integer
    End Structure

    Public Structure CoinDeposit
        Property Count As Integer
    End Structure

    Public CoinInformation_Renamed() As CoinInformation
    Public TubeCount_Renamed() As TubeCount
    Public CoinDeposit_Renamed(15) As CoinDeposit

    Public CoinCredit As Double
    Public BillCredit As Double
    Public EscrowCredit As Double
    Public PayoutCoin As Double
    Public CoinCreditInt As Integer
    Public BillCreditInt As Integer
    Public EscrowCreditInt As Integer
    Public PayoutCoinInt As Integer
    Public CoinTypeCount As Short
    Public NoteTypeCount As Short
    Public CashBoxInt As Integer
    Public ChangerError As Boolean
    Public DeviceEnabled As Boolean
    Public PayoutComplet As Boolean
    Public ChangerBusyValue As Boolean
    Public ChangerPayoutBusyValue As Boolean
    Public ChangerInhibitedValue As Boolean
    Public ProcessingCallBack As Boolean
    Public Scrolling As Boolean
    Public ApplicationClosing As Boolean
    Public ChangerClosing As Boolean
    Public EscrowPressed As Boolean
    Public ManualFill As Boolean

    Public Delegate Sub CallBackDelegate(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)
    Public MyCallBack As CallBackDelegate = AddressOf ChangerCallBack
    Public MyPayBack As CallBackDelegate = AddressOf ChangerCallBack

    Friend Function LireDonnees(ByVal DataSize As Short, ByVal pData As Integer) As Byte()
        Dim Data(DataSize) As Byte
        If DataSize > 0 Then System.Runtime.InteropServices.Marshal.Copy(New IntPtr(pData), Data, 1, DataSize)
        Return Data
    End Function

    ''' <summary>
    ''' Événements du rendeur ; les octets utiles commencent à Data(1).
    ''' </summary>
    Public Sub ChangerCallBack(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)
        Dim Texte As String
        Dim I As Integer
        If ApplicationClosing Or ChangerClosing Then Exit Sub
        ProcessingCallBack = True
        Try
            Dim Data() As Byte = LireDonnees(DataSize, pData)
            Select Case EvtCode
                Case 2 : Texte = "CH - Communications Error" : ChangerError = True
                Case 33 : ChangerBusyValue = (Data(1) = 1) : Texte = "CH - Device Busy"
                Case 36 : DeviceEnabled = (Data(1) = 1) : Texte = IIf(DeviceEnabled, "CH - Device Enabled", "CH - Device Disabled")
                Case 42 : ChangerInhibitedValue = (Data(1) = 1) : Texte = "CH - Inhibit " & Data(1)
                Case 128
                    CoinTypeCount = Data(1)
                    ReDim Preserve CoinInformation_Renamed(System.Math.Max(CoinTypeCount - 1, 0))
                    ReDim Preserve TubeCount_Renamed(System.Math.Max(CoinTypeCount - 1, 0))
                    Texte = "CH - Number of Coin Types: " & Data(1)
                Case 129 ' type de pièce : index, route, valeur sur 4 octets (10000 par unité)
                    I = Data(1)
                    CoinInformation_Renamed(I).ValueInt = ((CInt(Data(3)) * 256 + Data(4)) * 256 + Data(5)) * 256 + Data(6)
                    CoinInformation_Renamed(I).Value = CoinInformation_Renamed(I).ValueInt / 10000
                    CoinInformation_Renamed(I).Route = Data(2)
                    CoinInformation_Renamed(I).Visible = True
                    CoinInformation_Renamed(I).NewData = True
                    Texte = "CH - Coin Type: " & (I + 1) & " = " & CoinInformation_Renamed(I).Value.ToString("0.00")
                Case 130 ' niveau d'un tube : index, nombre
                    I = Data(1)
                    TubeCount_Renamed(I).Count = CInt(Data(2)) * 256 + Data(3)
                    CoinInformation_Renamed(I).Count = TubeCount_Renamed(I).Count
                    TubeCount_Renamed(I).NewData = True
                    CoinInformation_Renamed(I).NewData = True
                    Texte = "CH - Tube " & (I + 1) & " : " & TubeCount_Renamed(I).Count
                Case 134 ' pièce insérée : index, route (1 tube, 2 caisse)
                    I = Data(1)
                    CoinDeposit_Renamed(I).Count += 1
                    If Data(2) = 2 Then CashBoxInt += CoinInformation_Renamed(I).ValueInt
                    If Not ManualFill Then CoinCredit += CoinInformation_Renamed(I).Value
                    Texte = "CH - Coin Deposited -Type: " & (I + 1) & " -Credit=" & CoinCredit.ToString("0.00")
                Case 135 : EscrowPressed = True : Texte = "CH - Escrow Pressed"
                Case 141 ' rendu : 0 terminé, 1 en cours, 3 échec
                    ChangerPayoutBusyValue = (Data(1) = 1)
                    PayoutComplet = (Data(1) = 0)
                    Texte = "CH - Payout " & Data(1)
                Case Else : Texte = "CH - Event " & EvtCode
            End Select
        Catch ex As Exception
            Texte = "CH - " & ex.Message
        End Try
        ProcessingCallBack = False
        SyncLock listMessages
            listMessages.Enqueue(Texte)
        End SyncLock
    End Sub

End Module
