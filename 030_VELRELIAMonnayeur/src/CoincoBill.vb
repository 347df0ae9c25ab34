''' <summary>
''' Exposes the bill validator through a shared handle and identification record. BillOpen stores
''' the handle that every later BVAL_ call passes, and BillClose zeros it. BillGetIdentification
''' hands BillIdentification to the library, and the string getters then turn its byte arrays into
''' text. Enable, disable, reset, status and escrow calls send failing library statuses to
''' ErrorHandler, which publishes a text message through CoincoChangerAPI.MessageArrive and
''' InfoMessage. BillCreditInt scales the credit total kept by CoincoBillAPI into integer units.
''' </summary>
Module CoincoBill

    Public BillIdentification As CoincoChangerAPI.Identification
    Public BillHandle As Integer

    Public Function BillManufacturer() As String

        Dim I As Short
        Dim Manufacturer As String = ""

        ' When the array is Nothing the result is empty text. Otherwise each byte becomes one
        ' character through Chr, and the loop stops one short of UBound, so the last element is
        ' not included.
        If Not IsNothing(BillIdentification.Manuf) Then
            For I = LBound(BillIdentification.Manuf) To UBound(BillIdentification.Manuf) - 1
                Manufacturer = Manufacturer & Chr(BillIdentification.Manuf(I))
            Next I
        End If

        BillManufacturer = Manufacturer

    End Function 'BillManufacturer

    Public Function BillSerialNo() As String

        Dim I As Short
        Dim Serial As String = ""


        If Not IsNothing(BillIdentification.Serial) Then
            For I = LBound(BillIdentification.Serial) To UBound(BillIdentification.Serial) - 1
                Serial = Serial & Chr(BillIdentification.Serial(I))
            Next I
        End If

        BillSerialNo = Serial
    End Function 'BillSerialNo

    Public Function BillModel() As String

        Dim I As Short
        Dim Model As String = ""

        If Not IsNothing(BillIdentification.Model) Then
            For I = LBound(BillIdentification.Model) To UBound(BillIdentification.Model) - 1
                Model = Model & Chr(BillIdentification.Model(I))
            Next I
        End If

        BillModel = Model
    End Function 'BillModel

    Public Function BillSwVersion() As String
        Dim lo As Byte
        Dim SwVer As String = ""

        If Not IsNothing(BillIdentification.SwVer) Then
            ' Wraps the version in double quotes. The byte at index 2 comes first and the byte at
            ' index 1 second, and each is split into high and low nibbles printed in decimal.
            ' SwVer(2)=&H12 and SwVer(1)=&H34 give "1234"; a nibble above 9 prints two digits, so
            ' &H1A gives "110".
            SwVer = Chr(&H22)
            lo = BillIdentification.SwVer(2)
            SwVer = SwVer & CStr(lo \ 16)
            SwVer = SwVer & CStr(lo Mod 16)
            lo = BillIdentification.SwVer(1)
            SwVer = SwVer & CStr(lo \ 16)
            SwVer = SwVer & CStr(lo Mod 16)
            SwVer = SwVer & Chr(&H22)
        End If

        BillSwVersion = SwVer
    End Function 'BillSwVersion

    Public Function BillOpen() As Boolean
        ' Opens port 0 with context value 1 and registers BillCallBackFunction through the
        ' MyBillCallBack field. Any nonzero handle counts as success here, while BillIsOnline only
        ' queries handles above zero.
        BillHandle = CoincoBillAPI.BVAL_Open(0, 1, CoincoBillAPI.MyBillCallBack)
        BillOpen = (BillHandle <> 0)
    End Function 'BillOpen

    Public Sub BillClose()
        Dim Status As Integer
        ' Any nonzero status is reported, and the handle is cleared whether or not the close
        ' succeeded.
        Status = CoincoBillAPI.BVAL_Close(BillHandle)
        If Status <> 0 Then
            ErrorHandler(Status)
        End If
        BillHandle = 0
    End Sub 'BillClose

    Public Sub BillReset()
        Dim Status As Integer
        Dim Status2 As Integer
        Status = CoincoBillAPI.BVAL_Reset(BillHandle)
        If Status < 0 Then
            Status2 = Status
            ErrorHandler(Status2)
        End If
    End Sub 'BillReset

    Public Function BillIsOnline() As Boolean
        Dim Status As Integer = 0
        ' With no open handle the library is not called and Status stays 0, so the result is
        ' False.
        If BillHandle > 0 Then
            Status = CoincoBillAPI.BVAL_IsOnline(BillHandle)
        End If
        BillIsOnline = (Status > 0)
    End Function

    Public Sub BillGetIdentification()
        Dim Status As Integer
        ' BillIdentification is handed over through VarPtr2; the string getters above read this
        ' structure afterwards.
        Status = CoincoBillAPI.BVAL_GetIdent(BillHandle, CoincoChanger.VarPtr2(BillIdentification))
        If Status < 0 Then
            ErrorHandler(Status)
        End If
    End Sub 'BillGetIdentification


    Public Sub BillUpdateStatus()
        Dim Status As Integer
        Status = CoincoBillAPI.BVAL_UpdateStatus(BillHandle)
        If Status < 0 Then
            ErrorHandler(Status)
        End If
    End Sub 'BillUpdateStatus

    Public Function BillEnable() As Boolean
        Dim Status As Integer
        Dim I As Integer
        Dim b1 As Byte = &H1
        Dim b2 As Byte = &H4
        Dim b3 As Byte = &H8
        Dim Mask As Byte
        ' Enables note types 0 through 2 with mask &H01 Or &H04 Or &H08 = &H0D. The first negative
        ' status stops the loop and returns False, and types already set stay as they are.
        For I = 0 To 2
            Mask = &H0
            Mask = Mask Or b1
            Mask = Mask Or b2
            Mask = Mask Or b3
            Status = CoincoBillAPI.BVAL_NoteEnable(BillHandle, I, Mask)
            If Status < 0 Then
                Console.WriteLine("EnableBillError")
                Return (False)
            End If
        Next I
        Return (True)
    End Function 'BillEnable

    Public Function BillDisable() As Boolean
        Dim Status As Integer
        Dim I As Integer
        Dim b1 As Byte = &H0
        Dim b2 As Byte = &H0
        Dim b3 As Byte = &H0
        Dim Mask As Byte
        ' Sends mask 0 to the same three note types; as in BillEnable, a failure stops at that
        ' type.
        For I = 0 To 2
            Mask = &H0
            Mask = Mask Or b1
            Mask = Mask Or b2
            Mask = Mask Or b3
            Status = CoincoBillAPI.BVAL_NoteEnable(BillHandle, I, Mask)
            If Status < 0 Then
                Console.WriteLine("DisableBillError")
                Return (False)
            End If
        Next I
        Return (True)
    End Function 'BillDisable

    Public Function BillEscrow(ByRef Stack As Integer) As Boolean
        'assume billEscrow will fail
        Dim Status As Integer

        'try the billEscrow

        Status = CoincoBillAPI.BVAL_Escrow(BillHandle, Stack, CoincoBillAPI.MyBillEscrowCallBack, 0)

        ' On a negative status the error is reported and control falls out of the function, which
        ' then returns the Boolean default False. Any other status returns True.
        If Status < 0 Then
            ErrorHandler(Status)
        Else
            Return (True)
        End If
    End Function 'BillEscrow

    Private Sub ErrorHandler(ByRef BVALError As Integer)
        Dim tempstr As String = ""
        ' Codes -100 through -94 and 0 get fixed text; any other code publishes an empty message.
        Select Case BVALError
            Case -100
                tempstr = "Bill Internal Error"
            Case -99
                tempstr = "Bill Invalid Handle"
            Case -98
                tempstr = "Bill Invalid Parameter"
            Case -97
                tempstr = "Bill Not Payable"
            Case -96
                tempstr = "Bill Not Supported"
            Case -95
                tempstr = "Bill Communication Error"
            Case -94
                tempstr = "Bill Payout Active"
            Case 0
                tempstr = "Bill Is Offline"
        End Select
        CoincoChangerAPI.MessageArrive = True
        CoincoChangerAPI.InfoMessage = tempstr
    End Sub

    Public Function BillCreditInt() As Integer
        ' BillCredit holds currency units, so 5.5 becomes 55000. The Double-to-Integer conversion
        ' rounds to the nearest integer.
        BillCreditInt = CoincoBillAPI.BillCredit * 10000
    End Function

End Module
