''' <summary>
''' Declares the bill validator functions of cai_mdb_w32.dll and decodes the events the library
''' sends back through two callbacks. BillCallBackFunction copies each event payload into a byte
''' array and updates the module-wide flags, note table, stacker count and credit totals according
''' to the event code. It then publishes a text line through InfoMessage and MessageArrive.
''' BillEscrowCallBackFunction does the same for payout status during an escrow request. Both
''' callbacks return at once while ApplicationClosing, ChangerClosing or BillClosing is set, and
''' both hold ProcessingCallBack True while decoding.
''' </summary>
Module CoincoBillAPI

    ''' <summary>
    ''' Holds one entry per note credit type, indexed by the type byte of event 129. Value is in
    ''' currency units: the raw 32-bit amount divided by 10000.
    ''' </summary>
    Public Structure NoteInformation

        Dim NewData As Boolean

        'Bill Index
        Dim Index As Byte

        'Credit Type Index
        Dim Type As Byte

        'Route
        '1  -Stack
        '8  -Credit to Tube
        '16 -Return
        '129-Tube Full
        Dim Route As Byte

        'Bill currency country code
        Dim Country As Short

        'Number of Notes of this type
        Dim Count As Short

        'Bill Value
        Dim Value As Double

        'Bill type visible in admin
        Dim Visible As Boolean

    End Structure

    'Event messages
    Public Const BV2 As String = "Communications Error"
    Public Const BV3 As String = "Defective Sensor"
    Public Const BV4 As String = "Bad Motor"
    Public Const BV6 As String = "Checksum Error"
    Public Const BV32 As String = "Device Detected"
    Public Const BV32A As String = "Device Disconnected"
    Public Const BV33 As String = "Device Busy"
    Public Const BV34 As String = "New Device"
    Public Const BV35 As String = "Just Reset"
    Public Const BV36 As String = "Device Enabled"
    Public Const BV36A As String = "Device Disabled"
    Public Const BV42 As String = "Inhibited by VMC"
    Public Const BV42A As String = "Uninhibited by VMC"
    Public Const BV128 As String = "Number of Credit Types: "
    Public Const BV129 As String = "Credit Type:"
    Public Const BV131 As String = "Stacker Count:"
    Public Const BV133 As String = "Invalid Escrow Request"
    Public Const BV134 As String = "Payout Busy"
    Public Const BV135A As String = "Note Accepted"
    Public Const BV135B As String = "Note Cycle"
    Public Const BV135C As String = "Note Escrow"
    Public Const BV135D As String = "Note Returned"
    Public Const BV135E As String = "Note Rejected"
    Public Const BV141 As String = "Payout"
    Public Const BV141A As String = "Payout Completed"
    Public Const BV141B As String = "Payout Pending"
    Public Const BV141C As String = "Payout Active"
    Public Const BV141D As String = "Payout Failed"
    Public Const BV145 As String = "Bill Removed from Escrow"
    Public Const BV146 As String = "Cashbox Removed"
    Public Const BV147 As String = "Insertion Attempts While Disabled: "
    Public Const BV148 As String = "Cheating Detected"
    Public Const BV176 As String = "Bill Jam"
    Private Const BV As String = "BV - "

    'External Variables And Structures 
    Public Declare Function BVAL_Open Lib "cai_mdb_w32.dll" (ByVal lPortNum As Byte, ByVal pCtx As Integer, ByVal pFunc As BillCallBackFunctionDelegate) As Integer
    Public Declare Function BVAL_Close Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function BVAL_Reset Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function BVAL_IsOnline Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    ''' <summary>
    ''' Pointer parameters are declared as Integer, so callers pass 32-bit values such as those from
    ''' VarPtr2.
    ''' </summary>
    Public Declare Function BVAL_GetIdent Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal pIdent As Integer) As Integer
    Public Declare Function BVAL_GetNumTypes Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function BVAL_GetNoteInfo Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal Num As Integer, ByVal pInfo As Integer) As Integer
    Public Declare Function BVAL_GetNoteStatus Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal Num As Integer, ByVal pCnt As Integer, ByVal pFlags As Integer) As Integer
    Public Declare Function BVAL_UpdateStatus Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function BVAL_GetStackerCapacity Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal pCnt As Integer) As Integer
    Public Declare Function BVAL_GetStackerCount Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal pCnt As Integer) As Integer
    ''' <summary>
    ''' The mask is an Integer here, so the Byte masks built in BillEnable and BillDisable widen
    ''' without change.
    ''' </summary>
    Public Declare Function BVAL_NoteEnable Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal Num As Integer, ByVal EnMask As Integer) As Integer
    Public Declare Function BVAL_Escrow Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal Stack As Integer, ByVal pFunc As BillEscrowCallBackFunctionDelegate, ByRef pCtx As Integer) As Integer

    'bool variable to track when the application is closing
    Public BillClosing As Boolean
    ''' <summary>
    ''' Set to the reported count by event 128, and to the type index plus one by each event 129.
    ''' </summary>
    Public NoteTypeCount As Short
    Public NoteCount As Short
    ''' <summary>
    ''' Set from the first payload byte of event 131, and True only when that byte is 1.
    ''' </summary>
    Public StackerFull As Boolean
    ''' <summary>
    ''' Sized by event 128. Event 129 writes to the slot named by its index byte, so that slot
    ''' exists only if an earlier event 128 made the array large enough.
    ''' </summary>
    Public NoteInformation_Renamed() As NoteInformation
    Public BillBusyValue As Boolean
    Public BillInhibitedValue As Boolean
    ''' <summary>
    ''' Running total of stacked notes in currency units. Each accepted note adds its value, and
    ''' BillCreditInt scales the total back up by 10000.
    ''' </summary>
    Public BillCredit As Double
    ''' <summary>
    ''' Value of the note currently in escrow. An escrow event replaces it, and accepted or returned
    ''' notes reset it to 0.
    ''' </summary>
    Public EscrowCredit As Double

    ''' <summary>
    ''' While True, the next accepted-note event only clears this flag and adds no credit.
    ''' </summary>
    Public Stacking As Boolean
    Public DeviceBillEnabled As Boolean
    ''' <summary>
    ''' Set by event 2 when its first payload byte is 1.
    ''' </summary>
    Public ComError As Boolean


    ''' <summary>
    ''' Called by the library with an event code, the device handle and DataSize payload bytes at
    ''' address pData. Each event case sets module state and a text line, and the line is published
    ''' once the Select ends.
    ''' </summary>
    Public Sub BillCallBackFunction(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)

        'Variables 
        Dim I As Short
        Dim TextString As String
        Dim Data() As Byte
        Dim var As IntPtr

        Dim hi As Double
        Dim lo As Double
        Dim b3 As Double
        Dim b4 As Double
        Dim CreditType As Double
        Dim b5 As Double
        Dim b6 As Double
        Dim b7 As Double
        Dim mcreditValue As Double

        ' Shutting down app so don't service call backs
        TextString = ""
        ' A runtime error, such as reading Data when DataSize is 0 and the array was never
        ' created, skips to the next statement instead of raising out of the native caller.
        On Error Resume Next
        ' Tested before anything is touched, so no state changes once shutdown has begun.
        If ApplicationClosing Or ChangerClosing Or BillClosing Then Exit Sub


        ' Raised while the payload is decoded and lowered before the message is published.
        ProcessingCallBack = True
        'Initialize the byte array

        If DataSize > 0 Then
            ' The array gets DataSize+1 elements and the copy starts at index 1, so Data(1) is the
            ' first payload byte and Data(0) is unused. With DataSize 3, the bytes land in Data(1)
            ' to Data(3).
            ReDim Data(DataSize)
            var = New IntPtr(pData)
            System.Runtime.InteropServices.Marshal.Copy(var, Data, 1, DataSize)
        End If

        ' -1 marks no credit value; event 129 replaces it with the note value and event 135 with
        ' its status byte.
        mcreditValue = -1
        Select Case EvtCode
            Case 2 ' Communications error

                ' Any other byte value leaves the text empty, so the message shows only the event
                ' code.
                If Data(1) = 1 Then
                    TextString = "BV - Communications Error"
                    ComError = True
                End If

            Case 3 ' Defective sensor

                TextString = "BV - Defective Sensor"

            Case 4 ' Bad motor

                TextString = "BV - Bad Motor"


            Case 6 ' Checksum error

                TextString = "BV - Checksum Error"


            Case 32 ' Device detected

                If Data(1) = 1 Then
                    TextString = "BV - Device Detected"
                Else
                    TextString = "BV - Device Disconnected"
                End If

            Case 33 ' Device busy

                If Data(1) = 1 Then
                    BillBusyValue = True
                    TextString = "BV - Device Busy"
                Else
                    BillBusyValue = False
                    TextString = "BV - Device Busy"
                End If

            Case 34 ' New device

                TextString = "BV - New Device"

            Case 35 ' Just reset

                TextString = "BV - Just Reset"

            Case 36 ' Device enabled

                ' Unlike the other flag events, this one tests the second payload byte.
                If Data(2) = 1 Then
                    TextString = "BV - Device Enabled"
                    DeviceBillEnabled = True
                Else
                    TextString = "BV - Device Disabled"
                    DeviceBillEnabled = False
                End If

            Case 42 ' Inhibit status

                If Data(1) = 1 Then
                    BillInhibitedValue = True
                    TextString = "BV - Inhibited by VMC"
                Else
                    BillInhibitedValue = False
                    TextString = "BV - Uninhibited by VMC"
                End If


            Case 128 ' Number of credit types

                NoteTypeCount = Data(1)
                ' ReDim Preserve keeps entries already filled and sizes the array to exactly
                ' NoteTypeCount slots. A count of 0 gives an empty array, and the marking loop
                ' does not run.
                ReDim Preserve NoteInformation_Renamed(NoteTypeCount - 1)
                For I = 0 To (NoteTypeCount - 1)
                    NoteInformation_Renamed(I).Visible = True
                Next I

                TextString = "BV - Number of Credit Types: " & CStr(Data(1))


            Case 129 ' Credit type

                I = Data(1)
                NoteTypeCount = I + 1
                NoteInformation_Renamed(I).NewData = True
                NoteInformation_Renamed(I).Visible = True
                NoteInformation_Renamed(I).Route = Data(3)

                ' Data(8) to Data(11) form a big-endian 32-bit amount, with all four bytes 255
                ' meaning value 0. Bytes 00 00 C3 50 give 50000, stored as Value 5.0. This event
                ' sets no text, so its message carries only the event code.
                If (Data(8) = 255) And (Data(9) = 255) And (Data(10) = 255) And (Data(11) = 255) Then
                    CreditType = CDbl(0)
                Else
                    b5 = Data(8)
                    b6 = Data(9)
                    b7 = Data(10)
                    b4 = Data(11)
                    CreditType = CDbl(b5 * 256 * 256 * 256)
                    CreditType = CreditType + b6 * 256 * 256
                    CreditType = CreditType + b7 * 256
                    CreditType = CreditType + b4
                End If

                NoteInformation_Renamed(I).Value = CDbl(CreditType / 10000)
                mcreditValue = NoteInformation_Renamed(I).Value
                NoteInformation_Renamed(I).Type = Data(2)

            Case 131 ' Stacker count

                lo = Data(2)
                hi = Data(3)

                If (Data(1) = 1) Then
                    StackerFull = True
                Else
                    StackerFull = False
                End If

                ' Data(2) is weighted by 256 and Data(3) is added, so bytes 01 02 give a count of
                ' 258.
                NoteCount = CDbl(lo * 256 + hi)
                TextString = "BV - Stacker Count: " & NoteCount


            Case 133 ' Invalid escrow request

                TextString = "BV - Invalid Escrow Request"


            Case 135 ' Note accepted


                ' The status byte picks the outcome: 0 accepted, 1 cycle, 2 escrow, 3 returned, 4
                ' rejected. Any other value leaves the text empty.
                mcreditValue = Data(3)

                Select Case CInt(mcreditValue)
                    Case 0
                        ' An accepted note adds credit only when neither Stacking nor ManualFill
                        ' is set. CreditType starts at 0 in each call, and Data(5) to Data(7) form
                        ' a big-endian 24-bit amount, so 00 C3 50 adds 5.00 to BillCredit.
                        If Stacking = True Then
                            Stacking = False
                        Else
                            If ManualFill = True Then

                            Else
                                B4 = Data(5)
                                B5 = Data(6)
                                B6 = Data(7)
                                CreditType = CreditType + (B4 * 256 * 256)
                                CreditType = CreditType + (B5 * 256)
                                CreditType = CreditType + B6
                                BillCredit = BillCredit + CDbl(CreditType / 10000)
                            End If
                        End If
                        ' Type numbers are shown 1-based, so Data(1)=0 prints Type: 1.
                        TextString = "BV - Note Accepted -Type: " & CStr(Data(1) + 1) & " -Credit=" & BillCredit.ToString("0.00")
                        EscrowCredit = 0
                    Case 1
                        TextString = "BV - Note Cycle -Type: " & CStr(Data(1) + 1)
                    Case 2
                        If ManualFill = True Then

                        Else
                            ' Uses the same 24-bit decode as an accepted note, but the result
                            ' replaces EscrowCredit instead of adding to a total.
                            B4 = Data(5)
                            B5 = Data(6)
                            B6 = Data(7)
                            CreditType = CreditType + (B4 * 256 * 256)
                            CreditType = CreditType + (B5 * 256)
                            CreditType = CreditType + B6
                            EscrowCredit = CDbl(CreditType / 10000)
                        End If

                        TextString = "BV - Note Escrow -Type: " & CStr(Data(1) + 1) & " -Credit = " & EscrowCredit.ToString("0.00")

                    Case 3
                        TextString = "BV - Note Returned -Type: " & CStr(Data(1) + 1)
                        EscrowCredit = 0
                    Case 4
                        TextString = "BV - Note Rejected -Type: " & CStr(Data(1) + 1)
                End Select

            ' Payout events reaching this callback produce no text; payout status is decoded by
            ' BillEscrowCallBackFunction.
            Case 141 ' Payout

            Case 145 ' Bill removed from escrow

                TextString = "BV - Bill Removed from Escrow"


            Case 146 ' Cashbox removed

                TextString = "BV - Cashbox Removed"


            Case 147 ' Insertion attempts while disabled

                TextString = "BV - Insertion Attempts While Disabled: " & CStr(Data(1))


            Case 148 ' Cheating detected

                TextString = "BV - Cheating Detected"


            Case 176 ' Bill jam

                TextString = "BV - Bill Jam"


            Case Else

                TextString = "BV - Unknown Error - " & CStr(EvtCode)


        End Select

        ProcessingCallBack = False

        'if the app is not shutting down, send the message about the current state

        If Not (ApplicationClosing Or ChangerClosing Or BillClosing) Then
            ' The published line has the form "EvtCode=35 BV - Just Reset" and is also written to
            ' the console.
            InfoMessage = "EvtCode=" & CStr(EvtCode) & " " & TextString
            MessageArrive = True
            Console.WriteLine(InfoMessage)
        End If


    End Sub

    ''' <summary>
    ''' Receives events for an escrow started by BillEscrow, with the same payload layout, shutdown
    ''' guard and publishing as BillCallBackFunction. Only event 141 is decoded: its first payload
    ''' byte 0 to 3 means completed, pending, active or failed, and any other byte leaves the text
    ''' empty.
    ''' </summary>
    Public Sub BillEscrowCallBackFunction(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)
        'Variables
        Dim TextString As String = ""
        Dim Data() As Byte

        Dim var As IntPtr

        ' Shutting down app so don't service call backs
        On Error Resume Next
        If ApplicationClosing Or ChangerClosing Or BillClosing Then Exit Sub


        'Initialize the byte array
        ProcessingCallBack = True
        If DataSize > 0 Then
            ReDim Data(DataSize)
            var = New IntPtr(pData)
            System.Runtime.InteropServices.Marshal.Copy(var, Data, 1, DataSize)
        End If

        Select Case EvtCode
            Case 141 ' Payout

                If Data(1) = 0 Then
                    TextString = "BV - Payout Completed"

                    'payout Completed
                ElseIf Data(1) = 1 Then
                    TextString = "BV - Payout Pending"
                ElseIf Data(1) = 2 Then
                    TextString = "BV - Payout Active"
                ElseIf Data(1) = 3 Then
                    'payout failed
                    TextString = "BV - Payout Failed"

                End If
            Case Else
                TextString = "BV - Unknown Error - " & CStr(EvtCode)
        End Select

        ProcessingCallBack = False      ' And the callback has been completed

        'if the application is not shutting down, dispaly the message

        If Not (ApplicationClosing Or ChangerClosing Or BillClosing) Then
            InfoMessage = "EvtCode=" & CStr(EvtCode) & " " & TextString
            MessageArrive = True
            Console.WriteLine(InfoMessage)
        End If


    End Sub

    ''' <summary>
    ''' Holding the delegates in module fields keeps them reachable while the native library may
    ''' call them. BillOpen passes MyBillCallBack, and BillEscrow passes MyBillEscrowCallBack.
    ''' </summary>
    Public MyBillCallBack As BillCallBackFunctionDelegate = New BillCallBackFunctionDelegate(AddressOf BillCallBackFunction)
    Public MyBillEscrowCallBack As BillEscrowCallBackFunctionDelegate = New BillEscrowCallBackFunctionDelegate(AddressOf BillEscrowCallBackFunction)

    ''' <summary>
    ''' The signature matches what the library calls: event code, device handle, payload size, and
    ''' payload address as a 32-bit Integer.
    ''' </summary>
    Public Delegate Sub BillCallBackFunctionDelegate(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)
    Public Delegate Sub BillEscrowCallBackFunctionDelegate(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)

End Module
