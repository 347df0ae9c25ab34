' Accumulates a printer job in one byte list. The constructor puts the numCom byte first, followed
' by an initialisation sequence. Each builder method then appends its command bytes or text, so
' the call order is the output order. Nothing here sends the list; callers read it through
' ListBytes. StatusTG2460 separately decodes three status bytes into flags and an error text, and
' it is attached only through the Status setter.
Imports System.Collections.Generic
Imports System.Text

Public Class TG2460
Private _listBytes As New List(Of Byte)
Private _Status As StatusTG2460
Public Class StatusTG2460
Private _MessageError As String = ""
Private _PapierPresent As Boolean = False
Private _PresenceRouleau As Boolean = False
Private _PapierPresentEnSortie As Boolean = False
Private _ButtonFEEDPressed As Boolean = False
Private _ButtonPRINTPressed As Boolean = False
Private _BourragePapier As Boolean = False
Private _MoteurEnRotation As Boolean

''' <summary>
''' Reads exactly indexes 0 to 2 of the list, so a shorter list makes the List indexer throw
''' ArgumentOutOfRangeException. Any extra bytes are ignored.
''' </summary>
Public Sub New(ByVal bytesStatus As List(Of Byte))
' These two flags are true when their bit is clear, while every other flag is true when its bit is
' set.
_PapierPresent = (bytesStatus(0) And 1) = 0
_PresenceRouleau = (bytesStatus(0) And 4) = 0
_PapierPresentEnSortie = (bytesStatus(0) And 32) = 32
_ButtonFEEDPressed = (bytesStatus(1) And 32) = 32
_ButtonPRINTPressed = (bytesStatus(1) And 64) = 64
_BourragePapier = (bytesStatus(1) And 2) = 2
_MoteurEnRotation = (bytesStatus(1) And 8) = 8

' Each set bit of the third byte appends its text in bit order with no separator. A byte of 5
' (bits 0 and 2) yields "Température excessive" directly followed by "Erreur de communication
' RS232", and a byte of 0 leaves the text empty.
If (bytesStatus(2) And 1) = 1 Then
	_MessageError = "Température excessive"
End If
If (bytesStatus(2) And 2) = 2 Then
	_MessageError += "Erreur d'éjection papier après découpe"
End If
If (bytesStatus(2) And 4) = 4 Then
	_MessageError += "Erreur de communication RS232"
End If
If (bytesStatus(2) And 8) = 8 Then
	_MessageError += "Erreur d'alimentation"
End If
If (bytesStatus(2) And 16) = 16 Then
	_MessageError += "TimeOut de réception"
End If
If (bytesStatus(2) And 32) = 32 Then
	_MessageError += "ACK erreur"
End If
If (bytesStatus(2) And 64) = 64 Then
	_MessageError += "Bourrage papier"
End If
If (bytesStatus(2) And 128) = 128 Then
	_MessageError += "Erreur de calibrage papier"
End If
End Sub

Public ReadOnly Property MessageError() As String
Get
	Return _MessageError
End Get
End Property
Public ReadOnly Property PaperPresent() As Boolean
Get
	Return _PapierPresent
End Get
End Property
Public ReadOnly Property PresenceRouleau() As Boolean
Get
	Return _PresenceRouleau
End Get
End Property
Public ReadOnly Property PapierPresentEnSortie() As Boolean
Get
	Return _PapierPresentEnSortie
End Get
End Property
Public ReadOnly Property ButtonFEEDPressed() As Boolean
Get
	Return _ButtonFEEDPressed
End Get
End Property
Public ReadOnly Property ButtonPRINTPressed() As Boolean
Get
	Return _ButtonPRINTPressed
End Get
End Property
Public ReadOnly Property BourragePapier() As Boolean
Get
	Return _BourragePapier
End Get
End Property
Public ReadOnly Property MoteurEnRotation() As Boolean
Get
	Return _MoteurEnRotation
End Get
End Property
End Class
#Region " Propriétés "
''' <summary>
''' Returns the live list itself, so bytes appended later by any builder method are visible to
''' holders of the result.
''' </summary>
Public ReadOnly Property ListBytes() As List(Of Byte)
Get
Return _listBytes
End Get
End Property
Public Property Status() As StatusTG2460
Get
Return _Status
End Get
Set(ByVal value As StatusTG2460)
_Status = value
End Set
End Property
#End Region

Sub New(ByVal numCom As Byte)
_listBytes.Add(numCom)
'RESET
_listBytes.AddRange(New Byte() {&H1B, &H40})
'rotation de la barette
_listBytes.AddRange(New Byte() {&H1B, &H52, &H0})
'Sélection page de codes
_listBytes.AddRange(New Byte() {&H1B, &H74, &H13})
'Sélection de jeu carractère
_listBytes.AddRange(New Byte() {&H1B, &HC1, &H31})
'sélect font A
_listBytes.AddRange(New Byte() {&H1B, &H21, &H1})
End Sub

Public Sub GetEtat()
        _listBytes.AddRange(New Byte() {16, 4, 20})
End Sub

    Public Sub AddText(ByVal text As String)
        ' Text is encoded with code page 858 and is not framed or terminated here.
        _listBytes.AddRange(Encoding.GetEncoding(858).GetBytes(text))
    End Sub
Public Sub AlignLeft()
_listBytes.AddRange(New Byte() {&H1B, &H61, &H30})
End Sub
Public Sub AlignCenter()
_listBytes.AddRange(New Byte() {&H1B, &H61, &H31})
End Sub
Public Sub AlignRight()
_listBytes.AddRange(New Byte() {&H1B, &H61, &H32})
End Sub
Public Sub AddCoupePartielle()
_listBytes.AddRange(New Byte() {&H1C, &HC0, &H34})
End Sub
Public Sub AddCoupeTotale()
_listBytes.AddRange(New Byte() {&H1B, &H69})
End Sub
Public Sub SetFontDoubleOn()
_listBytes.AddRange(New Byte() {&H1D, &H21, &H11})
End Sub

Public Sub SetFontDoubleOff()
_listBytes.AddRange(New Byte() {&H1D, &H21, &H0})
End Sub
Public Sub SetFontGrasOn()
_listBytes.AddRange(New Byte() {&H1B, &H45, &H1})
End Sub
Public Sub SetFontGrasOff()
_listBytes.AddRange(New Byte() {&H1B, &H45, &H0})
End Sub

End Class
