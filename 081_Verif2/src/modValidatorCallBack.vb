''' <summary>
''' Lecteur de billets Coinco par le pilote MDB (cai_mdb_w32.dll) : fonctions du pilote, état
''' partagé avec la fenêtre et décodage de ses événements (messages dans listMessages).
''' </summary>
Module modValidatorCallBack

    Public Declare Function BVAL_Open Lib "cai_mdb_w32.dll" (ByVal lPortNum As Byte, ByVal pCtx As Integer, ByVal pFunc As modChangerCallback.CallBackDelegate) As Integer
    Public Declare Function BVAL_Close Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function BVAL_Reset Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function BVAL_IsOnline Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function BVAL_GetIdent Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal pIdent As Integer) As Integer
    Public Declare Function BVAL_UpdateStatus Lib "cai_mdb_w32.dll" (ByVal hDev As Integer) As Integer
    Public Declare Function BVAL_NoteEnable Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal Num As Integer, ByVal EnMask As Integer) As Integer
    Public Declare Function BVAL_Escrow Lib "cai_mdb_w32.dll" (ByVal hDev As Integer, ByVal Stack As Integer, ByVal pFunc As modChangerCallback.CallBackDelegate, ByRef pCtx As Integer) As Integer

    Public Structure NoteInformation
        Dim Count As Short
        Dim Value As Double
    End Structure

    Public NoteInformation_Renamed() As NoteInformation
    Public ValidatorClosing As Boolean
    Public StackerFull As Boolean
    Public ValidatorBusyValue As Boolean
    Public ValidatorInhibitedValue As Boolean
    Public ValidatorEnabled As Boolean
    Public Stacking As Boolean

    Public MyValCallBack As modChangerCallback.CallBackDelegate = AddressOf MyValPayBack

    ''' <summary>
    ''' Événements du lecteur de billets (ouverture et consigne) ; les octets utiles commencent à Data(1).
    ''' </summary>
    Public Sub MyValPayBack(ByVal EvtCode As Short, ByVal hDev As Integer, ByVal DataSize As Short, ByVal pData As Integer)
        Dim Texte As String
        If ApplicationClosing Or ValidatorClosing Then Exit Sub
        ProcessingCallBack = True
        Try
            Dim Data() As Byte = LireDonnees(DataSize, pData)
            Select Case EvtCode
                Case 33 : ValidatorBusyValue = (Data(1) = 1) : Texte = "BV - Device Busy"
                Case 36 : ValidatorEnabled = (Data(2) = 1) : Texte = IIf(ValidatorEnabled, "BV - Device Enabled", "BV - Device Disabled")
                Case 42 : ValidatorInhibitedValue = (Data(1) = 1) : Texte = "BV - Inhibit " & Data(1)
                Case 128
                    NoteTypeCount = Data(1)
                    ReDim Preserve NoteInformation_Renamed(System.Math.Max(NoteTypeCount - 1, 0))
                    Texte = "BV - Number of Credit Types: " & Data(1)
                Case 129 ' type de billet : index, valeur sur 4 octets (10000 par unité)
                    NoteInformation_Renamed(Data(1)).Value = (((CDbl(Data(8)) * 256 + Data(9)) * 256 + Data(10)) * 256 + Data(11)) / 10000
                    Texte = "BV - Credit Type: " & (Data(1) + 1)
                Case 131 : StackerFull = (Data(1) = 1) : Texte = "BV - Stacker Count: " & (CInt(Data(2)) * 256 + Data(3))
                Case 135 ' billet : 0 accepté, 2 en consigne, 3 rendu ; montant sur 3 octets
                    Dim Montant As Double = ((CDbl(Data(5)) * 256 + Data(6)) * 256 + Data(7)) / 10000
                    Select Case Data(3)
                        Case 0
                            If Stacking Then Stacking = False Else If Not ManualFill Then BillCredit += Montant
                            EscrowCredit = 0
                        Case 2 : If Not ManualFill Then EscrowCredit = Montant
                        Case 3 : EscrowCredit = 0
                    End Select
                    Texte = "BV - Note " & Data(3) & " -Type: " & (Data(1) + 1)
                Case Else : Texte = "BV - Event " & EvtCode
            End Select
        Catch ex As Exception
            Texte = "BV - " & ex.Message
        End Try
        ProcessingCallBack = False
        SyncLock listMessages
            listMessages.Enqueue(Texte)
        End SyncLock
    End Sub

End Module
