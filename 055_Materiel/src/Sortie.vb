' Builds an output-control command for one output (relay, LED, buzzer and so on) in one of four
' modes: fixed, blinking, blinking N times or timed. InfosSortie carries the mode's parameters.
' GetBytes turns them into ASCII hexadecimal text. It frames that text with O and a mode letter.
Imports System.Text
Public Class Sortie
       Inherits Commande

#Region " Enumerations "
       Public Enum EnumTypeSortie
           RELAI_B = 0
           LED_VERTE = 1
           LED_ROUGE = 2
           LED_JAUNE = 3
           RETRO_ECLAIRAGE_EXT = 4
           PELVITEC = 5
           FLECHE_VERTE = 6
           RETRO_ECLAIRAGE_INT = 7
           RELAI_A = 8
           BUZZER = 9
       End Enum
       Public Enum EnumSousFonction
           FIXE = 0
           CLIGNOTEMENT = 1
           CLIGNOTEMENT_N = 2
           TEMPORISE = 3
       End Enum
#End Region

#Region " Structures "
       ''' <summary>
       ''' GetBytes reads only etat for FIXE, tempoOn/tempoOff for CLIGNOTEMENT, those plus nFois
       ''' for CLIGNOTEMENT_N, and etat plus tempo for TEMPORISE. The constructor that sets those
       ''' fields matches that mode, and fields it leaves unset stay 0.
       ''' </summary>
       Public Structure InfosSortie
           Enum EnumOnOff
               OFF = 0
               [ON] = 1
           End Enum
           Public tempoOn As Integer
           Public tempoOff As Integer
           Public tempo As Integer
           Public nFois As Integer
           Public etat As EnumOnOff

           Public Sub New(ByVal etat As EnumOnOff)
               Me.etat = etat
           End Sub
           Public Sub New(ByVal etat As EnumOnOff, ByVal tempo As Integer)
               Me.etat = etat
               Me.tempo = tempo
           End Sub
           Public Sub New(ByVal tempsOn As Integer, ByVal tempsOff As Integer, ByVal nFois As Integer)
               Me.tempoOn = tempsOn
               Me.tempoOff = tempsOff
               Me.nFois = nFois
           End Sub
           Public Sub New(ByVal tempsOn As Integer, ByVal tempsOff As Integer)
               Me.tempoOn = tempsOn
               Me.tempoOff = tempsOff
           End Sub
       End Structure
#End Region

#Region " Attributes "
       Private _InfosSortie As InfosSortie
       Private _SousFonction As EnumSousFonction
       Private _TypeSortie As EnumTypeSortie
#End Region

#Region " Propriétés "
	Public ReadOnly Property TypeSortie() As EnumTypeSortie
		Get
			Return _TypeSortie
		End Get
	End Property
#End Region

#Region " Méthodes "
	Public Sub New(ByVal typeSortie As EnumTypeSortie, ByVal sousFonction As EnumSousFonction, ByVal infosSortie As InfosSortie)
		MyBase.New("O"c)
		Fonction = Commande.EnumFonction.SORTIE
		_TypeSortie = typeSortie
		_InfosSortie = infosSortie
		_SousFonction = sousFonction
	End Sub

	Public Overrides Function GetBytes() As Byte()
		Dim s As String = ""
		Dim x As Char = "0"c
		' An unmatched mode keeps x at "0" and sends an empty payload. Every mode starts with the
		' output type as two uppercase hex digits, so BUZZER (9) gives "09".
		Select Case _SousFonction
			Case EnumSousFonction.FIXE
				x = "F"c
				s = Hex(CInt(_TypeSortie)).PadLeft(2, "0"c)
				' The state is appended as a single decimal digit, 0 or 1, not padded hex.
				s &= CInt(_InfosSortie.etat)
			Case EnumSousFonction.CLIGNOTEMENT
				x = "C"c
				s = Hex(CInt(_TypeSortie)).PadLeft(2, "0"c)
				' Durations take four hex digits. LED_ROUGE blinking 500 on and 250 off gives "02"
				' & "01F4" & "00FA", which is "0201F400FA". PadLeft never truncates, so values
				' above FFFF, or negative ones, lengthen the field.
				s += Hex(_InfosSortie.tempoOn).PadLeft(4, "0"c)
				s += Hex(_InfosSortie.tempoOff).PadLeft(4, "0"c)
			Case EnumSousFonction.CLIGNOTEMENT_N
				x = "N"c
				s = Hex(CInt(_TypeSortie)).PadLeft(2, "0"c)
				s += Hex(_InfosSortie.tempoOn).PadLeft(4, "0"c)
				s += Hex(_InfosSortie.tempoOff).PadLeft(4, "0"c)
				s += Hex(_InfosSortie.nFois).PadLeft(4, "0"c)
			Case EnumSousFonction.TEMPORISE
				x = "T"c
				s = Hex(CInt(_TypeSortie)).PadLeft(2, "0"c)
				' For example, RELAI_A on for 100 gives "08" & "1" & "0064", which is "0810064".
				s &= CInt(_InfosSortie.etat)
				s += Hex(_InfosSortie.tempo).PadLeft(4, "0"c)
		End Select

		Return MyBase.GetDatas("O"c, x, Encoding.Default.GetBytes(s))
	End Function

#End Region

End Class
