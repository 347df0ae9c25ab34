' Builds command frames for addressable LED strips. Each constructor fixes a sub-function and
' passes "K" with "L", "D" or "A" to the base constructor. GetBytes then builds the payload for
' that sub-function and wraps it with GetDatas using CfSend and CsfSend. An animation payload is
' an ASCII header: two-digit animation, four-digit tempoOn, four-digit nFois and a 0/1 stay flag.
' Colour payloads come from GetDegrade, which emits three bytes per LED.
Imports System.IO

''' <summary>
''' Gère l'affichage des Leds Adressables Wallas en remplaçant 
''' le Cf et Csf par K/L
''' </summary>
Public Class LedWs


	Inherits Commande

#Region "Variables / Prop"

	''' <summary>
	''' Written into the payload as two decimal digits, so CROIX becomes "05".
	''' </summary>
	Public Enum EnumAnimation
		AUCUN = 0
		CLIGNOTTEMENT = 1
		CHENILLARD_DROIT = 2
		ALLER_RETOUR = 3
		CHENILLARD_GAUCHE = 4
		CROIX = 5
		FLECHE = 6
	End Enum

	''' <summary>
	''' ROUGE has no case of its own in GetDegrade; it falls into Case Else and gets (200,0,0) on
	''' every LED.
	''' </summary>
	Public Enum EnumCouleur
		ROUGE
		VERT
		DEGRADE_ROUGE
		DEGRADE_VERT
		BLEU
		CUSTOM
	End Enum

	Public Enum EnumSousFonction
		SET_COLOR
		ANIMATION
		FORMAT_FICHIER
	End Enum

	Private _SousFonction As EnumSousFonction
	Private _ColorDepart As Drawing.Color
	Private _ColorArrive As Drawing.Color
	Private _ColorLeds As List(Of Byte)
	Private _FileName As String = ""

	Public ReadOnly Property InfosSortie As Sortie.InfosSortie
		Get
			Return Me._InfosSortie
		End Get
	End Property

	Public ReadOnly Property Animation As EnumAnimation
		Get
			Return Me._Animation
		End Get
	End Property

	Public ReadOnly Property Couleur As EnumCouleur
		Get
			Return Me._Couleur
		End Get
	End Property

	''' <summary>
	''' Read-only auto-properties; the constructors assign them through the implicit _NbLED and
	''' _StayOn backing fields.
	''' </summary>
	Public ReadOnly Property NbLED As Integer = 0

	Public ReadOnly Property StayOn As Boolean = False

	Private _InfosSortie As Sortie.InfosSortie
	Private _Animation As EnumAnimation
	Private _Couleur As EnumCouleur

#End Region

#Region "Constructeurs"

	''' <summary>
	''' Constructeur à partir d'un fichier de données
	''' </summary>
	''' <param name="fileName">Fichier à envoyer</param>
	Public Sub New(fileName As String)
		MyBase.New("K"c, "L"c)
		MyBase.Fonction = Commande.EnumFonction.LED_WS
		Me._SousFonction = EnumSousFonction.FORMAT_FICHIER
		Me._FileName = fileName
	End Sub

	''' <summary>
	''' Constructeur classique
	''' </summary>
	''' <param name="effet">
	''' Effet de la led (voir table Animation)
	''' </param>
	Public Sub New(effet As EnumAnimation, colorLeds As List(Of Byte), infosSortie As Sortie.InfosSortie, nbLED As Integer, stayOn As Boolean)
		' When colorLeds is non-empty, GetDegrade sends these bytes unchanged instead of computing
		' a gradient, so the caller must already supply three bytes per LED in G,R,B order.
		MyBase.New("K"c, "L"c)
		MyBase.Fonction = Commande.EnumFonction.LED_WS
		Me._SousFonction = EnumSousFonction.FORMAT_FICHIER
		Me._NbLED = nbLED
		Me._Animation = effet
		Me._StayOn = stayOn
		Me._InfosSortie = infosSortie
		Me._Couleur = EnumCouleur.CUSTOM
		Me._ColorLeds = colorLeds
	End Sub

	Public Sub New(effet As EnumAnimation, colorDepart As Drawing.Color, colorArrive As Drawing.Color, infosSortie As Sortie.InfosSortie, nbLED As Integer, stayOn As Boolean)
		MyBase.New("K"c, "L"c)
		MyBase.Fonction = Commande.EnumFonction.LED_WS
		Me._SousFonction = EnumSousFonction.FORMAT_FICHIER
		Me._NbLED = nbLED
		Me._Animation = effet
		Me._StayOn = stayOn
		Me._InfosSortie = infosSortie
		Me._ColorDepart = colorDepart
		Me._ColorArrive = colorArrive
		Me._Couleur = EnumCouleur.CUSTOM
	End Sub

	''' <summary>
	''' Constructeur de la classe pour une fonction de changement de couleur des rubans
	''' </summary>
	''' <param name="couleur">couleur abstraite des rubans</param>
	''' <param name="nbLED">Nombre de LED à piloter</param>
	Public Sub New(couleur As EnumCouleur, nbLED As Integer)
		' SET_COLOR payloads carry colour bytes only; animation, timing and stay flag are not
		' sent.
		MyBase.New("K"c, "D"c)
		MyBase.Fonction = Commande.EnumFonction.LED_WS
		Me._SousFonction = EnumSousFonction.SET_COLOR
		Me._Couleur = couleur
		Me._NbLED = nbLED

	End Sub

	''' <summary>
	''' Créer une instance de la classe.
	''' </summary>
	''' <param name="effet">Animation à exécuter</param>
	''' <param name="infosSortie">
	''' Nombre et temps d'illumination des Leds
	''' </param>
	Public Sub New(effet As EnumAnimation, infosSortie As Sortie.InfosSortie, stayOn As Boolean)
		' ANIMATION payloads carry only the text header, so no colour or LED count is needed.
		MyBase.New("K"c, "A"c)
		MyBase.Fonction = Commande.EnumFonction.LED_WS
		Me._SousFonction = EnumSousFonction.ANIMATION
		Me._InfosSortie = infosSortie
		Me._Animation = effet
		Me._StayOn = stayOn
	End Sub

#End Region

#Region "Méthodes"

	Public Overrides Function GetBytes() As Byte()

		Dim datas As New List(Of Byte)
		Dim donnees As String

		If Me._SousFonction = EnumSousFonction.ANIMATION Then

			If Not IsDBNull(Me._InfosSortie) Then

				' Example: CHENILLARD_DROIT, tempoOn 150, nFois 3, stayOn True gives
				' "02015000031", eleven UTF-8 bytes.
				donnees = CInt(Me._Animation).ToString("00")
				donnees &= Me._InfosSortie.tempoOn.ToString("0000")
				donnees &= Me._InfosSortie.nFois.ToString("0000")
				donnees &= IIf(Me._StayOn, "1", "0")

				datas.AddRange(Text.Encoding.UTF8.GetBytes(donnees))
			End If

		ElseIf Me._SousFonction = EnumSousFonction.SET_COLOR Then
			datas.AddRange(Me.GetDegrade())

		ElseIf Me._SousFonction = EnumSousFonction.FORMAT_FICHIER Then

			' Without a file, the colour bytes are added first and the eleven-byte header is then
			' inserted at index 0, so the header always precedes the colours. With a file, the
			' file's raw bytes are the whole payload.
			If Me._FileName.Equals("") Then

				donnees = CInt(Me._Animation).ToString("00")
				donnees &= Me._InfosSortie.tempoOn.ToString("0000")
				donnees &= Me._InfosSortie.nFois.ToString("0000")
				donnees &= IIf(Me._StayOn, "1", "0")

				'Les couleurs
				datas.AddRange(Me.GetDegrade())

				'Les informations de base : animation, clignotement et stay
				datas.InsertRange(0, Text.Encoding.UTF8.GetBytes(donnees))
			Else

				datas.AddRange(File.ReadAllBytes(Me._FileName))
			End If

		End If


		' If no branch above added data, the frame is sent with an empty payload.
		Return Me.GetDatas(Me.CfSend, Me.CsfSend, datas.ToArray())
	End Function

	''' <summary>
	''' Picks the start and end colours from _Couleur and delegates to the public overload.
	''' </summary>
	Private Function GetDegrade() As List(Of Byte)

		Dim datas As List(Of Byte)

		Select Case Me._Couleur

			Case EnumCouleur.DEGRADE_ROUGE, EnumCouleur.DEGRADE_VERT, EnumCouleur.CUSTOM

				If Me._Couleur = EnumCouleur.DEGRADE_ROUGE Then
					' Start and end are equal here, so every LED gets the same colour.
					datas = Me.GetDegrade(Drawing.Color.FromArgb(255, 0, 0), Drawing.Color.FromArgb(255, 0, 0), Me._NbLED)
				ElseIf Me._Couleur = EnumCouleur.DEGRADE_VERT Then
					datas = Me.GetDegrade(Drawing.Color.FromArgb(255, 255, 0), Drawing.Color.FromArgb(80, 255, 80), Me._NbLED)
				ElseIf Me._Couleur = EnumCouleur.CUSTOM Then
					If Me._ColorLeds Is Nothing OrElse Me._ColorLeds.Count = 0 Then
						' Rebuilding both colours with FromArgb(R,G,B) forces alpha to 255 and
						' drops any named-colour identity. The start/end equality test in the
						' public overload then depends on RGB values alone.
						datas = Me.GetDegrade(Drawing.Color.FromArgb(Me._ColorDepart.R, Me._ColorDepart.G, Me._ColorDepart.B), Drawing.Color.FromArgb(Me._ColorArrive.R, Me._ColorArrive.G, Me._ColorArrive.B), Me._NbLED)
					Else
						datas = Me._ColorLeds
					End If

				End If


			Case EnumCouleur.VERT
				datas = Me.GetDegrade(Drawing.Color.FromArgb(0, 200, 0), Drawing.Color.FromArgb(0, 200, 0), Me._NbLED)

			Case EnumCouleur.BLEU
				datas = Me.GetDegrade(Drawing.Color.FromArgb(0, 0, 200), Drawing.Color.FromArgb(0, 0, 200), Me._NbLED)

			Case Else
				datas = Me.GetDegrade(Drawing.Color.FromArgb(200, 0, 0), Drawing.Color.FromArgb(200, 0, 0), Me._NbLED)

		End Select

		Return datas

	End Function

	''' <summary>
	''' Linear interpolation per channel: value = start + (end − start) / nbLeds × n. The last LED
	''' therefore stops one step short of endColor. Example: R from 0 to 100 over 4 LEDs gives 0,
	''' 25, 50, 75. A count of zero or less yields an empty list.
	''' </summary>
	Public Function GetDegrade(startColor As Drawing.Color, endColor As Drawing.Color, nbLeds As Integer) As List(Of Byte)

		Dim datas As New List(Of Byte)
		Dim r, v, b As Integer

		Dim startR As Integer = startColor.R
		Dim endR As Integer = endColor.R
		Dim startVert As Integer = startColor.G
		Dim endVert As Integer = endColor.G
		Dim startBleu As Integer = startColor.B
		Dim endBleu As Integer = endColor.B

		r = startColor.R
		v = startColor.G
		b = startColor.B

		For n As Integer = 0 To nbLeds - 1

			' Equal colours skip the arithmetic and repeat the start values on every LED.
			If startColor <> endColor Then

				r = CInt(startR + CDbl(endR - startR) / nbLeds * n)
				v = CInt(startVert + CDbl(endVert - startVert) / nbLeds * n)
				b = CInt(startBleu + CDbl(endBleu - startBleu) / nbLeds * n)
			End If

			' Bytes go out green, red, blue for each LED.
			datas.Add(CByte(v))
			datas.Add(CByte(r))
			datas.Add(CByte(b))
		Next

		Return datas

	End Function

#End Region

End Class
