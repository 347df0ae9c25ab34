' Builds the test-mode command. The parameterless constructor prepares the switch-off request with
' codes J/F. The ip/timeout constructor prepares the switch-on request with codes J/O. The
' Commande-based constructor maps a received command's codes back to a sub-function. GetBytes then
' frames a payload that depends only on that sub-function.
Imports System.Text

Public Class ModeTest
	Inherits Commande
	Private _TimeOut As Integer = 0
	Private _Ip As String = ""

	Enum EnumSousFonction
		MODE_TEST_ON = 0
		MODE_TEST_OFF = 1
	End Enum
	Private _SousFonction As EnumSousFonction

#Region " Propriétés "
	Public ReadOnly Property TimeOut() As Integer
		Get
			Return _TimeOut
		End Get
	End Property
	Public ReadOnly Property Ip() As String
		Get
			Return _Ip
		End Get
	End Property
	Public ReadOnly Property SousFonction() As EnumSousFonction
		Get
			Return _SousFonction
		End Get
	End Property
#End Region

	Public Sub New()
		MyBase.New("J"c, "F"c)
		Fonction = Commande.EnumFonction.MODE_TEST
		_SousFonction = EnumSousFonction.MODE_TEST_OFF
	End Sub
	Public Sub New(ByVal ip As String, ByVal timeOut As Integer)
		MyBase.New("J"c, "O"c)
		Fonction = Commande.EnumFonction.MODE_TEST
		_SousFonction = EnumSousFonction.MODE_TEST_ON
		_Ip = ip
		_TimeOut = timeOut
	End Sub
	Protected Friend Sub New(ByVal c As Commande)
		c.Fonction = Commande.EnumFonction.MODE_TEST
		' Lowercase j/o maps to ON, and lowercase j/f or uppercase J/F maps to OFF. Any other pair
		' leaves _SousFonction at its default 0, which is MODE_TEST_ON. On this path Ip and
		' TimeOut keep their initial values.
		If c.CfReceive = "j" AndAlso c.CsfReceive = "o" Then
			_SousFonction = EnumSousFonction.MODE_TEST_ON
		ElseIf c.CfReceive = "j" AndAlso c.CsfReceive = "f" Then
			_SousFonction = EnumSousFonction.MODE_TEST_OFF
		ElseIf c.CfReceive = "J" AndAlso c.CsfReceive = "F" Then
			_SousFonction = EnumSousFonction.MODE_TEST_OFF
		End If
	End Sub

	Public Overrides Function GetBytes() As Byte()
		Dim s As String = ""
		' Only MODE_TEST_ON carries data: the ip, a semicolon and the timeout in decimal, so a
		' timeout of 30 ends the text with ";30". OFF frames an empty payload, and the text is
		' encoded with the default code page.
		Select Case _SousFonction
			Case EnumSousFonction.MODE_TEST_ON
				s = _Ip & ";" & _TimeOut
		End Select

		Return MyBase.GetDatas(Me.CfSend, Me.CsfSend, Encoding.Default.GetBytes(s))
	End Function
End Class
