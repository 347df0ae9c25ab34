Option Strict Off
Option Explicit On
Module modValidator
	' Identification structure
	Public ValidatorIdentification As modChangerCallback.Identification
	
	' Validator Handle
	Public ValHandle As Integer
	
	' Function Return Value
	Private RetVal As Integer
	
	' **************************************************
	' *************** Validator Functions **************
	' **************************************************
	
	' ValManufacturer
	Public Function ValManufacturer() As String
		'----------------------------
		'-- returns a manufacturer --
		'----------------------------
		
		Dim i As Short
		Dim ValManufacturerString As String = ""
		
        If Not IsNothing(ValidatorIdentification.Manuf) Then
            For i = LBound(ValidatorIdentification.Manuf) To UBound(ValidatorIdentification.Manuf) - 1
                ValManufacturerString = ValManufacturerString & Chr(ValidatorIdentification.Manuf(i))
            Next i
        End If

		
		ValManufacturer = ValManufacturerString
		
	End Function
	
	' ValSerialNo
	Public Function ValSerialNo() As String
		'--------------------------------
		'-- returns a serial number --
		'--------------------------------
		
		Dim i As Short
		Dim ValSerialNoString As String = ""

		
		If Not IsNothing(ValidatorIdentification.Serial) Then
            For i = LBound(ValidatorIdentification.Serial) To UBound(ValidatorIdentification.Serial) - 1
                ValSerialNoString = ValSerialNoString & Chr(ValidatorIdentification.Serial(i))
            Next i
        End If
		
		
		ValSerialNo = ValSerialNoString
		
	End Function
	
	' ValModel
	Public Function ValModel() As String
		'---------------------------
		'-- returns a model number --
		'---------------------------
		
		Dim i As Short
		Dim ValModelString As String = ""

        If Not IsNothing(ValidatorIdentification.Model) Then
            For i = LBound(ValidatorIdentification.Model) To UBound(ValidatorIdentification.Model) - 1
                ValModelString = ValModelString & Chr(ValidatorIdentification.Model(i))
            Next i
        End If

		
		ValModel = ValModelString
		
	End Function
	
	' ValSwVersion
	Public Function ValSwVersion() As String
		'------------------------------
		'-- returns a software version --
		'------------------------------
		
		Dim ValSwVersionString As String = ""
        Dim bTemp As Byte

        If Not IsNothing(ValidatorIdentification.SwVer) Then
            ValSwVersionString = """"
            bTemp = ValidatorIdentification.SwVer(2)
            ValSwVersionString = ValSwVersionString & (bTemp \ 16)
            ValSwVersionString = ValSwVersionString & (bTemp Mod 16)
            bTemp = ValidatorIdentification.SwVer(1)
            ValSwVersionString = ValSwVersionString & (bTemp \ 16)
            ValSwVersionString = ValSwVersionString & (bTemp Mod 16)
            ValSwVersionString = ValSwVersionString & """"
        End If

		
		ValSwVersion = ValSwVersionString
		
	End Function
	
	Public Function ValidatorOpen() As Boolean
		'* ValidatorOpen
		
		'---------------------------------------
		'-- performs validator one time setup --
		'---------------------------------------
		
		' Enable Error Handler
		On Error Resume Next
		' Return Error Signal
		ValidatorOpen = True
		
		' Open the Validator Com Port
		ValHandle = modValidatorCallBack.BVAL_Open(0, 1, modValidatorCallBack.MyValCallBack)
		
		' Check for error while opening validator
		If ValHandle = 0 Then
			ValidatorOpen = False
			Exit Function
		End If
		
	End Function
	
	' ValidatorClose
	Public Sub ValidatorClose()
		'-----------------------
		'-- performs shutdown --
		'-----------------------
		
		' Close the ocx
		RetVal = modValidatorCallBack.BVAL_Close(ValHandle)
		
		' Check for error while closing
		If RetVal <> 0 Then
			Call ErrorHandler(RetVal)
		End If
		
		ValHandle = 0
		
	End Sub
	
	' ValidatorReset
	Public Sub ValidatorReset()
		'-----------------------
		'-- performs power up --
		'-----------------------
		
		' Power Up the validator
		
		RetVal = modValidatorCallBack.BVAL_Reset(ValHandle)
		
		' Check for error
		If RetVal < 0 Then
			Call ErrorHandler(RetVal)
			Exit Sub
		End If
		
	End Sub
	
	' ValidatorIsOnline
	Public Function ValidatorIsOnline() As Boolean
		'---------------------------------------------------------
		'-- checks to see if a validator is online or not        --
		'-- return = True = online                               --
		'--        = False = offline                             --
		'---------------------------------------------------------
		
		
		ValidatorIsOnline = True
		
		If ValHandle > 0 Then
			' Send Command
			RetVal = modValidatorCallBack.BVAL_IsOnline(ValHandle)
		Else
			RetVal = 0
		End If
		
		' Check the result
		If RetVal <= 0 Then
			ValidatorIsOnline = False
		End If
		
	End Function
	
	' ValidatorGetIdentification
	Public Sub ValidatorGetIdentification()
		'-------------------------------------------
		'-- gets validator identification details --
		'-------------------------------------------
		
		' Send Command
		RetVal = modValidatorCallBack.BVAL_GetIdent(ValHandle, modMain.VarPtr(ValidatorIdentification))
		
		' Check for error while sending GetIdent
		If RetVal < 0 Then
			Call ErrorHandler(RetVal)
			Exit Sub
		End If
		
	End Sub
	
	' ValidatorUpdateStatus
	Public Sub ValidatorUpdateStatus()
		'---------------------------------------------------
		'-- updates validator with current system status  --
		'-- typically used to inform device when the      --
		'-- system is busy or not                         --
		'---------------------------------------------------
		
		' Send Command
		RetVal = modValidatorCallBack.BVAL_UpdateStatus(ValHandle)
		
		' Check for error while sending UpdateStatus
		If RetVal < 0 Then
			Call ErrorHandler(RetVal)
			Exit Sub
		End If
		
	End Sub
	
	' ValidatorNoteEnable
	Public Function ValidatorNoteEnable(ByRef NoteType As Integer, ByRef Mask As Byte) As Boolean
		'-------------------------------------------------------
		'-- allows the calling application to enable a        --
		'-- particular banknote denomination                  --
		'-------------------------------------------------------
		
		' Send RBA command to the validator
		RetVal = modValidatorCallBack.BVAL_NoteEnable(ValHandle, NoteType, Mask)
		
		' Check for an error
		If RetVal < 0 Then
			Call ErrorHandler(RetVal)
			ValidatorNoteEnable = False
			Exit Function
		End If
		
		ValidatorNoteEnable = True
		
	End Function
	
	' ValidatorEscrow
	Public Function ValidatorEscrow(ByRef Stack As Integer) As Boolean
		'-----------------------------------------------------
		'-- allows the calling application to request a     --
		'-- piece of currency be stacked or returned        --
		'-----------------------------------------------------
		
        Dim ret As Integer = 0
		' Send Escrow command to the validator
        RetVal = modValidatorCallBack.BVAL_Escrow(ValHandle, Stack, AddressOf modValidatorCallBack.MyValPayBack, ret)
		
		' See if there is an error
		If RetVal < 0 Then
			Call ErrorHandler(RetVal)
			ValidatorEscrow = False
			Exit Function
		End If
		
		ValidatorEscrow = True
		
	End Function
	
	' ----------------------------------------
	' --------- Private Functions ------------
	' ----------------------------------------
	
	' ErrorHandler
	Private Sub ErrorHandler(ByRef BVALError As Integer)
		Dim pMsg As String = ""
		
		Select Case BVALError
			' Validator Errors
			Case -100
				pMsg = "Validator Internal Error"
            Case -99
                pMsg = "Validator Invalid Handle"
            Case -98
                pMsg = "Validator Invalid Parameter"
            Case -97
                pMsg = "Validator Not Payable"
            Case -96
                pMsg = "Validator Not Supported"
            Case -95
                pMsg = "Validator Communication Error"
            Case -94
                pMsg = "Validator Payout Active"
            Case 0
                pMsg = "Validator Is Offline"
        End Select

	End Sub
	
End Module
