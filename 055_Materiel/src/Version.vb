Public Class Version
	Inherits Commande
	Enum EnumSousFonction
		HARDWARE = 0
		SOFTWARE = 1
		INFOS = 2
	End Enum

	Private _VersionHard As String = ""
	Private _VersionSoft As String = ""
	Private _Infos As String = ""
	Private _SousFonction As EnumSousFonction

	Public Property VersionHard() As String
		Get
			Return _VersionHard
		End Get
		Set(ByVal Value As String)
			_VersionHard = Value
		End Set
	End Property
	Public Property VersionSoft() As String
		Get
			Return _VersionSoft
		End Get
		Set(ByVal value As String)
			_VersionSoft = value
		End Set
	End Property
	Public Property Infos() As String
		Get
			Return _Infos
		End Get
		Set(ByVal value As String)
			_Infos = value
		End Set
	End Property
	Public ReadOnly Property SousFonction() As EnumSousFonction
		Get
			Return _SousFonction
		End Get
	End Property

	Public Sub New(ByVal sousFonction As EnumSousFonction)
		MyBase.New("V"c)

		' Any value outside the enum leaves CsfSend as the base constructor set it.
		Select Case sousFonction
			Case EnumSousFonction.HARDWARE
				Me.CsfSend = "H"c
			Case EnumSousFonction.SOFTWARE
				Me.CsfSend = "S"c
			Case EnumSousFonction.INFOS
				Me.CsfSend = "I"c
		End Select

		Fonction = Commande.EnumFonction.VERSION
		_SousFonction = sousFonction
	End Sub
	''' <summary>
	''' Builds from a reply: lowercase v with h, s or i fills only the matching string, and the
	''' other two stay empty.
	''' </summary>
	Protected Friend Sub New(ByVal c As Commande)
		c.Fonction = Commande.EnumFonction.VERSION
		' An unmatched pair leaves the sub-function at 0, HARDWARE, with all three strings
		' empty.
		If c.CfReceive = "v" AndAlso c.CsfReceive = "h" Then
			_SousFonction = EnumSousFonction.HARDWARE
			_VersionHard = c.GetMessage
		ElseIf c.CfReceive = "v" AndAlso c.CsfReceive = "s" Then
			_SousFonction = EnumSousFonction.SOFTWARE
			_VersionSoft = c.GetMessage
		ElseIf c.CfReceive = "v" AndAlso c.CsfReceive = "i" Then
			_SousFonction = EnumSousFonction.INFOS
			_Infos = c.GetMessage
		End If
	End Sub
End Class
