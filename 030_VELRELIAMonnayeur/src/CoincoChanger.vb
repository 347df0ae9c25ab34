' Drives the coin changer through CoincoChangerAPI. Start and Stop bracket the MDB library,
' ChangerOpen stores the handle that every later CHGR_ call passes, and ChangerClose zeros it on
' success. Library errors from the enable, close, identification, status, coin-status and payout
' wrappers go to ErrorHandler, which publishes a fixed text through CoincoChangerAPI.MessageArrive
' and InfoMessage. ChangerGetIdentification hands ChangerIdentification to the library for the
' manufacturer, serial, model and version getters to format. CoinCreditInt scales credit amounts
' by 10000, and VarPtr and VarPtr2 turn managed objects into Integer values for pointer
' parameters.
Imports System.Runtime.InteropServices

Public Module CoincoChanger
    Public ChangerHandle As Integer
    ''' <summary>
    ''' Enables coin types 0 through 5 with mask &amp;H01 each. The first negative status is
    ''' reported and printed, and stops the loop with False, leaving earlier types enabled.
    ''' </summary>
    Public Function ChangerEnable() As Boolean
        Dim Status As Integer
        Dim I As Integer
        Dim b1 As Byte = &H1
        Dim b2 As Byte = &H2
        Dim Mask As Byte
        For I = 0 To 5
            Mask = &H0
            Mask = Mask Or b1
            Status = CoincoChangerAPI.CHGR_CoinEnable(ChangerHandle, I, Mask)
            If Status < 0 Then
                ErrorHandler(Status)
                Console.WriteLine("enableError")
                Return (False)
            End If
        Next I
        Return (True)
    End Function 'ChangerEnable

    ''' <summary>
    ''' Sends mask 0 to the same six coin types, with the same stop-on-first-failure rule.
    ''' </summary>
    Public Function ChangerDisable() As Boolean
        Dim Status As Integer
        Dim I As Integer
        Dim b1 As Byte = &H0
        Dim b2 As Byte = &H0
        Dim Mask As Byte
        For I = 0 To 5
            Mask = &H0
            Mask = Mask Or b1
            Mask = Mask Or b2
            Status = CoincoChangerAPI.CHGR_CoinEnable(ChangerHandle, I, Mask)
            If Status < 0 Then
                ErrorHandler(Status)
                Console.WriteLine("disableError")
                Return (False)
            End If
        Next I
        Return (True)
    End Function 'ChangerDisable

    ''' <summary>
    ''' Each byte of ChangerIdentification.Manuf becomes one character, stopping before the last
    ''' element. The array must already exist; ChangerGetIdentification runs Initialize on the
    ''' structure before its library call.
    ''' </summary>
    Public Function ChangerManufacturer() As String
        Dim I As Integer
        Dim MyString As String = ""
        For I = LBound(CoincoChangerAPI.ChangerIdentification.Manuf) To UBound(CoincoChangerAPI.ChangerIdentification.Manuf) - 1
            MyString = MyString & Chr(CoincoChangerAPI.ChangerIdentification.Manuf(I))
        Next I
        ChangerManufacturer = MyString
    End Function 'ChangerManufacturer

    Public Function ChangerSerialNo() As String
        Dim I As Integer
        Dim MyString As String = ""
        For I = LBound(CoincoChangerAPI.ChangerIdentification.Serial) To UBound(CoincoChangerAPI.ChangerIdentification.Serial) - 1
            MyString = MyString & Chr(CoincoChangerAPI.ChangerIdentification.Serial(I))
        Next I
        ChangerSerialNo = MyString
    End Function 'ChangerSerialNo

    Public Function ChangerModel() As String
        Dim I As Integer
        Dim MyString As String = ""
        For I = LBound(CoincoChangerAPI.ChangerIdentification.Model) To UBound(CoincoChangerAPI.ChangerIdentification.Model) - 1
            MyString = MyString & Chr(CoincoChangerAPI.ChangerIdentification.Model(I))
        Next I
        ChangerModel = MyString
    End Function 'ChangerModel

    ''' <summary>
    ''' Uses the same quoted nibble format as BillSwVersion: SwVer(2)=&amp;H12 and SwVer(1)=&amp;H34
    ''' give "1234".
    ''' </summary>
    Public Function ChangerSwVersion() As String
        Dim lo As Byte
        Dim SwVer As String = Chr(&H22)
        lo = CoincoChangerAPI.ChangerIdentification.SwVer(2)
        SwVer = SwVer & CStr(lo \ 16)
        SwVer = SwVer & CStr(lo Mod 16)
        lo = CoincoChangerAPI.ChangerIdentification.SwVer(1)
        SwVer = SwVer & CStr(lo \ 16)
        SwVer = SwVer & CStr(lo Mod 16)
        SwVer = SwVer & Chr(&H22)
        ChangerSwVersion = SwVer
    End Function 'ChangerSwVersion


    Public Function Start() As Boolean
        Dim startStatus As Integer
        startStatus = CoincoChangerAPI.CAI_MDB_Start()
        ' Only a positive status from the library counts as started.
        Start = (startStatus > 0)
    End Function 'Start

    ''' <summary>
    ''' Brackets are needed because Stop is a Visual Basic keyword; as with Start, only a positive
    ''' status counts as success.
    ''' </summary>
    Public Function [Stop]() As Boolean
        Dim stopStatus As Integer
        stopStatus = CoincoChangerAPI.CAI_MDB_Stop()
        [Stop] = (stopStatus > 0)
    End Function 'Stop

    Public Function ChangerOpen() As Boolean
        ChangerHandle = CoincoChangerAPI.CHGR_Open(0, 0, CoincoChangerAPI.MyCallBack)
        ' Only a handle above zero counts as open, the same test ChangerIsOnline uses before
        ' querying.
        ChangerOpen = (ChangerHandle > 0)
    End Function 'ChangerOpen

    Public Function ChangerClose() As Boolean
        Dim Status As Integer
        Status = CoincoChangerAPI.CHGR_Close(ChangerHandle)
        ' On a nonzero status the handle is kept and False is returned; the handle is zeroed only
        ' after a successful close.
        If Status <> 0 Then
            ErrorHandler(Status)
            Return (False)
        End If
        ChangerHandle = 0
        Return (True)
    End Function 'ChangerClose

    Public Sub ChangerReset()
        Dim Status As Integer
        Status = CoincoChangerAPI.CHGR_Reset(ChangerHandle)
        If Status < 0 Then
            ErrorHandler(Status)
        End If
    End Sub 'ChangerReset


    Public Function ChangerIsOnline() As Boolean
        Dim Status As Integer = 0
        If CoincoChanger.ChangerHandle > 0 Then
            Status = CoincoChangerAPI.CHGR_IsOnline(ChangerHandle)
        End If
        ChangerIsOnline = (Status > 0)

    End Function

    Public Sub ChangerGetIdentification()
        Dim Status As Integer
        CoincoChangerAPI.ChangerIdentification.Initialize()
        Status = CoincoChangerAPI.CHGR_GetIdent(ChangerHandle, VarPtr2(CoincoChangerAPI.ChangerIdentification))
        If Status < 0 Then
            ErrorHandler(Status)
        End If
    End Sub 'ChangerGetIdentification


    Public Function ChangerGetCoinStatus(ByRef CoinType As Byte, ByRef CoinCount As Integer, ByRef CoinInfo As Byte) As Boolean

        Dim Status As Integer

        Status = CoincoChangerAPI.CHGR_GetCoinStatus(ChangerHandle, CoinType, VarPtr(CoinCount), VarPtr(CoinInfo))

        ' Status -96 is left unreported; every other negative status goes to ErrorHandler.
        If Status < 0 And Status <> -96 Then
            ErrorHandler(Status)
        End If

    End Function 'ChangerGetCoinStatus


    Public Sub ChangerUpdateStatus()
        Dim Status As Integer
        Status = CoincoChangerAPI.CHGR_UpdateStatus(ChangerHandle)
        If Status < 0 Then
            ErrorHandler(Status)
        End If
    End Sub 'ChangerUpdateStatus


    ''' <summary>
    ''' Returns 0 on failure and -1, the Visual Basic value of True, on success.
    ''' </summary>
    Public Function ChangerCoinEnable(ByRef CoinType As Integer, ByRef Mask As Byte) As Integer
        Dim Status As Integer

        Status = CoincoChangerAPI.CHGR_CoinEnable(ChangerHandle, CoinType, Mask)
        If Status < 0 Then
            ErrorHandler(Status)

            Return (0)
        End If

        Return (-1)
    End Function 'ChangerCoinEnable

    Public Sub ChangerPayout(ByRef CoinType As Integer, ByRef CoinCount As Integer)
        Dim Status As Integer
        ' Payout events arrive through CoincoChangerAPI.MyCallBack, the same delegate given to
        ' CHGR_Open.
        Status = CoincoChangerAPI.CHGR_Payout(ChangerHandle, CoinType, CoinCount, CoincoChangerAPI.MyCallBack, 0)
        If Status < 0 Then
            ErrorHandler(Status)
        End If

    End Sub 'ChangerPayout


    Public Sub ChangerValuePayout(ByRef Value As Integer)
        Dim Status As Integer

        ' No payout is requested while ApplicationClosing is set, and status events for this
        ' payout go to MyPayBack rather than MyCallBack.
        If CoincoChangerAPI.ApplicationClosing Then Exit Sub

        Status = CoincoChangerAPI.CHGR_ValuePayout(ChangerHandle, Value, CoincoChangerAPI.MyPayBack, 0)

        If Status < 0 Then
            ErrorHandler(Status)
        End If
    End Sub

    Public Function CoinCreditInt() As Integer
        CoinCreditInt = CoinCreditInt(CoincoChangerAPI.CoinCredit)
    End Function

    ''' <summary>
    ''' Multiplies by 10000 and converts to Integer, rounding to the nearest value, so 1.25 gives
    ''' 12500. The parameterless overload applies it to CoincoChangerAPI.CoinCredit.
    ''' </summary>
    Public Function CoinCreditInt(ByRef Value As Double) As Integer
        '--------------------------------------------
        '   Converts a credit amount to the device's integer units.
        '--------------------------------------------
        CoinCreditInt = Value * 10000
    End Function

    Private Sub ErrorHandler(ByRef ChgrError As Integer)
        Dim tempstr As String = ""
        ' Uses the same code-to-text table as the bill ErrorHandler, with Changer in place of
        ' Bill; unlisted codes publish empty text.
        Select Case ChgrError
            Case -100
                tempstr = "Changer Internal Error"
            Case -99
                tempstr = "Changer Invalid Handle"
            Case -98
                tempstr = "Changer Invalid Parameter"
            Case -97
                tempstr = "Changer Not Payable"
            Case -96
                tempstr = "Changer Not Supported"
            Case -95
                tempstr = "Changer Communication Error"
            Case -94
                tempstr = "Changer Payout Active"
            Case 0
                tempstr = "Changer Is Offline"
        End Select
        CoincoChangerAPI.MessageArrive = True
        CoincoChangerAPI.InfoMessage = tempstr
    End Sub

    Private Function VarPtr(ByVal e As Object) As Integer
        Try

            ' GCHandle.Alloc with Pinned throws ArgumentException for objects that cannot be
            ' pinned; the Catch swallows it and the function returns 0.
            Dim GC As GCHandle = GCHandle.Alloc(e, GCHandleType.Pinned)
            Dim GC_Ptr As IntPtr = GC.AddrOfPinnedObject
            GC.Free()
            Return GC_Ptr.ToInt32

        Catch ex As ArgumentException
            'should never happen
        End Try
    End Function

    Public Function VarPtr2(ByVal e As Object) As Integer
        Try
            Dim GC As GCHandle
            Dim GC_Ptr As IntPtr
            GC = GCHandle.Alloc(e)
            ' The Integer returned is the GCHandle's own value from GCHandle.ToIntPtr, not the
            ' address of the object's data. An ArgumentException again yields 0.
            GC_Ptr = GCHandle.ToIntPtr(GC)
            GC.Free()
            Return GC_Ptr.ToInt32
        Catch ex As ArgumentException
            'should never happen
        End Try
    End Function
End Module
