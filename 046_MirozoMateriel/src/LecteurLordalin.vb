Imports System.IO

''' <summary>
''' Classe composée du contenu d'une commande permettant de communiquer avec 
''' un lecteur Lordalin via la lib Mirozo.Materiel (Commande.dll).
''' </summary>
Public Class LecteurLordalin
	Inherits Commande

#Region "Enumération"

	Public Enum EnumBuzzer
		SansBuzzer = 0
		BuzzerCourt = 1
		BuzzerLong = 2
	End Enum

	''' <summary>
	''' Enumère les étapes d'une sous-fonction.
	''' </summary>
	Public Enum EnumEtape
		SEND_RESET = 0
		RESET_SERVEUR = 1
		SEND_ACK_RESET = 2
		ACK_RESET_OK = 3
		SEND_BOOTLOADER_ON = 4
		BOOTLOADER_ON_OK = 5
		ECRITURE_PARAM_OK = 6
		LECTURE_PARAM_OK = 7
		DETECT_LECT_OK = 8
		END_SEND_FIRMWARE = 9
		LECT_REDEMARRE = 10
		SEND_FIRMWARE = 11
		REBOOT = 12
	End Enum

	''' <summary>
	''' Enumère les sous-fonctions pour gérer le lecteur.
	''' </summary>
	Public Enum EnumSousFonction
		LECTURE_PARAM = 0
		ECRITURE_PARAM = 1
		RESET = 2
		MAJ_FIRMWARE = 3
		REBOOT = 4
		INFO_LOG = 5
		DETECTION_LECT = 6
	End Enum

	''' <summary>
	''' Défini les types de protocoles implémentés dans le software du lecteur.
	''' </summary>
	''' <remarks>
	''' Par défaut, le protocole est "Mirozo".
	''' (Valeur stockée dans un byte sur le lecteur)
	''' </remarks>
	Public Enum TypeProtocole
		Mirozo = 0
		Rs232 = 1
	End Enum

#End Region

#Region "Variables"

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _SousFonction As EnumSousFonction = -1

	''' <summary>
	''' Taille maximale d'un petit block de data du firmware à envoyer au lecteur.
	''' </summary>
	''' <remarks>
	''' (val max = 512)
	''' </remarks>
	Public Const MAX_DATA_TO_SEND As Integer = 512

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _buzzer As EnumBuzzer = -1

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _Etape As EnumEtape = -1

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _FilenameFirmware As String

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _DatasFirmware As List(Of Byte)

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _LenDatasFirmware As Long

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _ListConfigsBadge As List(Of ConfigBadge)

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _NumCOM As Short

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _Protocole As TypeProtocole = TypeProtocole.Mirozo

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _SuccessWriteParam As Boolean

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _TempsBuzzer As Integer = 10

	''' <summary>
	''' Variable privée backup de la prop du même nom.
	''' </summary>
	Private _Version As String = ""

#End Region

#Region "Constructeurs"

	''' <summary>
	''' Constructeur de la classe.
	''' </summary>
	''' <param name="sousFonction">
	''' Sous-fonction à exécuter pour gérer le lecteur.
	''' </param>
	''' <param name="numCom">Numéro du port Com</param>
	Public Sub New(sousFonction As EnumSousFonction, numCom As Integer)
		' The firmware file name is left empty, so this form is meant for sub-functions that
		' never reach the SEND_FIRMWARE step.
		Me.New(sousFonction, numCom, "")
	End Sub

	''' <summary>
	''' Constructeur de la classe.
	''' </summary>
	''' <param name="sousFonction">
	''' Sous-fonction à exécuter pour gérer le lecteur.
	''' </param>
	''' <param name="numCom">Numéro du port Com</param>
	''' <param name="etape">Etape de la sous-fonction à exécuter</param>
	Public Sub New(sousFonction As EnumSousFonction, numCom As Integer, etape As Integer)
		Me.New(sousFonction, numCom, "")

		' Any integer is accepted and cast without a range check, so a value outside 0 to 12
		' is kept as it is. GetBytesLecteur then sends it through its Case Else branch as a
		' reset.
		Me._Etape = CType(etape, EnumEtape)

	End Sub


	''' <summary>
	''' Constructeur de la classe 
	''' </summary>
	''' <param name="sousFonction">
	''' Sous-fonction à exécuter pour gérer le lecteur.
	''' </param>
	''' <param name="numCom">Numéro du port Com</param>
	''' <param name="fileFirmware">Fichier firmware</param>
	Public Sub New(sousFonction As EnumSousFonction, numCom As Integer, fileFirmware As String)
		MyBase.New()
		Me._SousFonction = sousFonction
		Me._NumCOM = numCom
		Me._FilenameFirmware = fileFirmware
		MyBase.Fonction = Commande.EnumFonction.LECTEUR_LORDALIN
	End Sub

	''' <summary>
	''' Créer un object LecteurLordalin grâce à un object Commande existant.
	''' </summary>
	''' <param name="c">Contenu d'une commande</param>
	''' <remarks></remarks>
	Public Sub New(c As Commande)
		MyBase.New()
		' The sub-function, step and COM number all come from the received frame. Nothing is
		' set here beforehand.
		Me.DecodeTrame(c)
	End Sub

#End Region

#Region "Propriétés"

	''' <summary>
	''' Retourne le type de buzzer en fonction de la valeur de la propriété TempsBuzzer.
	''' </summary>
	''' <value>
	''' Type de buzzer
	''' </value>
	''' <returns>
	''' Type de buzzer
	''' </returns>
	Public Property Buzzer As EnumBuzzer
		Get
			Return Me._buzzer
		End Get
		Set(value As EnumBuzzer)
			Me._buzzer = value
		End Set
	End Property

	''' <summary>
	''' Etape de la sous-fonction à exécuter.
	''' </summary>
	''' <value>
	''' Etape de la sous-fonction à exécuter
	''' </value>
	''' <returns></returns>
	Public Property Etape As EnumEtape
		Get
			Return Me._Etape
		End Get
		Set(value As EnumEtape)
			Me._Etape = value
		End Set
	End Property

	''' <summary>
	''' Nom du fichier firmware à traiter.
	''' </summary>
	''' <value>
	''' Nom du fichier firmware.
	''' </value>
	''' <returns></returns>
	Public ReadOnly Property FilenameFirmware As String
		Get
			Return Me._FilenameFirmware
		End Get
	End Property

	''' <summary>
	''' Buffer contenant le firmware en cours de traitement.
	''' </summary>
	''' <value>
	''' Buffer contenant le firmware en cours de traitement
	''' </value>
	''' <returns></returns>
	Public ReadOnly Property DatasFirmware As List(Of Byte)
		Get
			Return _DatasFirmware
		End Get
	End Property

	''' <summary>
	''' Length du firmware à traiter.
	''' </summary>
	''' <value>
	''' Length du firmware à traiter
	''' </value>
	''' <returns></returns>
	Public ReadOnly Property LenDatasFirmware As Long
		Get
			Return _LenDatasFirmware
		End Get
	End Property

	''' <summary>
	''' List des configs badges transmises pour configurer un lecteur.
	''' </summary>
	''' <value>
	''' List des configs badges transmises pour configurer un lecteur
	''' </value>
	''' <returns>
	''' List des configs badges transmises pour configurer un lecteur
	''' </returns>
	Public Property ListConfigsBadge As List(Of ConfigBadge)
		Get
			Return Me._ListConfigsBadge
		End Get
		Set(value As List(Of ConfigBadge))
			Me._ListConfigsBadge = value
		End Set
	End Property

	''' <summary>
	''' Numéro du port COM (ajout d'un chiffre devant le CF)
	''' </summary>
	''' <value>
	''' Numéro de l'objet.
	''' </value>
	''' <returns>
	''' Numéro du port COM (ajout d'un chiffre devant le CF)
	''' </returns>
	Public Property NumCOM As Short
		Get
			Return Me._NumCOM
		End Get
		Set(value As Short)
			Me._NumCOM = value
		End Set
	End Property

	''' <summary>
	''' Type de protocole de transmission utilisé par le lecteur.
	''' </summary>
	''' <value>
	''' Type de protocole.
	''' </value>
	''' <returns>
	''' Type de protocole
	''' </returns>
	Public Property Protocole As TypeProtocole
		Get
			Return Me._Protocole
		End Get
		Set(value As TypeProtocole)
			Me._Protocole = value
		End Set
	End Property

	''' <summary>
	''' Sous-fonction à exécuter.
	''' </summary>
	''' <value>
	''' Sous-fonction à exécuter.
	''' </value>
	''' <returns>
	''' Sous-fonction à exécuter.
	''' </returns>
	Public Property SousFonction As EnumSousFonction
		Get
			Return Me._SousFonction
		End Get
		Set(value As EnumSousFonction)
			Me._SousFonction = value
		End Set
	End Property

	''' <summary>
	''' Statut d'écriture des paramètres sur le lecteur.
	''' </summary>
	''' <value>
	''' True = écriture réussie.
	''' </value>
	''' <returns>
	''' True = écriture réussie
	''' </returns>
	Public ReadOnly Property SuccessWriteParam As Boolean
		Get
			Return Me._SuccessWriteParam
		End Get
	End Property

	''' <summary>
	''' Affecte le temps du buzzer avec une confirmation.
	''' </summary>
	''' <value>
	''' Temps du buzzer.
	''' </value>
	''' <returns>
	''' Temps du buzzer.
	''' </returns>
	Public Property TempsBuzzer As Integer
		Get
			Return Me._TempsBuzzer
		End Get
		Set(value As Integer)
			Me._TempsBuzzer = value
		End Set
	End Property

	''' <summary>
	''' Version du lecteur (ex : 11).
	''' </summary>
	''' <value>
	''' Version du lecteur 
	''' </value>
	''' <returns>
	''' Version du lecteur
	''' </returns>
	Public ReadOnly Property Version As String
		Get
			Return Me._Version
		End Get
	End Property

#End Region

#Region "Méthodes"

	''' <summary>
	''' Retourne la constante du type de buzzer (enumBuzzer) en fonction 
	''' du temps de buzzer.
	''' </summary>
	''' <param name="tempsBuzzer">Temps du buzzer</param>
	''' <returns>
	''' Constante du type de buzzer (enumBuzzer)
	''' </returns>
	''' <remarks></remarks>
	Public Shared Function SetTempsBuzzer(tempsBuzzer As Integer) As EnumBuzzer
		' Only exactly 10 and 50 are recognised. Any other time, for example 30, maps to
		' SansBuzzer, and GetTempsBuzzer turns that into 0, so a round trip does not keep it.
		Select Case tempsBuzzer

			Case 10
				Return EnumBuzzer.BuzzerCourt
			Case 50
				Return EnumBuzzer.BuzzerLong
			Case Else
				Return EnumBuzzer.SansBuzzer
		End Select
	End Function

	''' <summary>
	''' Retourne le temps du buzzer à partir du type de buzzer.
	''' </summary>
	''' <param name="tempsBuzzer">Type de buzzer</param>
	''' <returns>
	''' Temps du buzzer
	''' </returns>
	Public Shared Function GetTempsBuzzer(tempsBuzzer As EnumBuzzer) As Integer
		Select Case tempsBuzzer
			Case EnumBuzzer.BuzzerCourt
				Return 10
			Case EnumBuzzer.BuzzerLong
				Return 50
			Case Else
				Return 0
		End Select
	End Function

	''' <summary>
	''' Retourne le contenu d'une commande au format byte.
	''' </summary>
	''' <param name="addCOM">Ajouter ou non le numéro du lecteur</param>
	''' <returns>
	''' Contenu d'une commande
	''' </returns>
	Public Function GetBytesLecteur(Optional addCOM As Boolean = False) As Byte()

		Dim listParamLecteur As New List(Of Byte)
		Dim listSsFonction As New List(Of Byte)

		Dim datas As List(Of Byte) = New List(Of Byte)

		If addCOM = True Then
			' The COM number goes in as one raw byte ahead of the sub-function frame. GetBytes
			' does not ask for it, because it carries the COM number in the outer frame
			' instead.
			listSsFonction.Add(CByte(Me._NumCOM))
		End If

		Select Case Me._SousFonction

			Case EnumSousFonction.LECTURE_PARAM

				listSsFonction.AddRange(Me.GetDatas("L"c, "R"c))

			Case EnumSousFonction.RESET

				listSsFonction.AddRange(Me.GetDatas("B"c, "R"c))

			Case EnumSousFonction.MAJ_FIRMWARE


				Select Case Me._Etape

					Case EnumEtape.REBOOT
					Case EnumEtape.SEND_BOOTLOADER_ON
						listSsFonction.AddRange(Me.GetDatas("B"c, "O"c))

					Case EnumEtape.SEND_FIRMWARE

						' The file is read only on the first SEND_FIRMWARE call. Later calls
						' consume this buffer, and LenDatasFirmware keeps the original size so
						' progress can be measured against it.
						If Me._DatasFirmware Is Nothing Then
							Me._DatasFirmware = New List(Of Byte)
							Me._DatasFirmware.AddRange(File.ReadAllBytes(Me._FilenameFirmware))
							Me._LenDatasFirmware = Me._DatasFirmware.Count
						End If

						' Each call sends one block and removes it from the buffer. A
						' 1300-byte file gives "dr" 512, "dr" 512, then "de" 276. A remainder
						' of exactly 512 bytes is sent as the final "de" block.
						If Me._DatasFirmware.Count > MAX_DATA_TO_SEND Then
							datas.AddRange(Me._DatasFirmware.GetRange(0, MAX_DATA_TO_SEND))
							Me._DatasFirmware.RemoveRange(0, MAX_DATA_TO_SEND)
							listSsFonction.AddRange(Me.GetDatas("d"c, "r"c, datas.ToArray()))

						Else
							Console.WriteLine("envoi reste " & CStr(Me._DatasFirmware.Count - 1) & " octets")
							datas.AddRange(Me._DatasFirmware.GetRange(0, Me._DatasFirmware.Count))
							listSsFonction.AddRange(Me.GetDatas("d"c, "e"c, datas.ToArray()))
							' The next call after the last block sends "BB" instead of more
							' data.
							Me._Etape = EnumEtape.END_SEND_FIRMWARE
						End If

					Case EnumEtape.END_SEND_FIRMWARE
						listSsFonction.AddRange(Me.GetDatas("B"c, "B"c))
					Case EnumEtape.SEND_ACK_RESET
						listSsFonction.AddRange(Me.GetDatas("b"c, "d"c, New Byte() {AscW("O"c)}))
					Case Else
						' Any step not handled above, including the initial -1, restarts the
						' update by sending "BR".
						Me._Etape = EnumEtape.SEND_RESET
						listSsFonction.AddRange(Me.GetDatas("B"c, "R"c))
				End Select

			Case EnumSousFonction.REBOOT
				Console.WriteLine("reboot")
				listSsFonction.AddRange(Me.GetDatas("B"c, "B"c))

			Case EnumSousFonction.DETECTION_LECT
				listSsFonction.AddRange(Me.GetDatas("B"c, "D"c, New Byte() {66}))

			Case EnumSousFonction.ECRITURE_PARAM

				' The block written here has the same layout LectureParametres decodes. It has
				' a 16-byte header (protocol, buzzer time, 14 zero bytes), then 16 bytes per
				' badge, for a total of 16 + 6 × 16 = 112 bytes.
				listParamLecteur.Add(CByte(Me._Protocole))
				listParamLecteur.Add(CByte(Me._TempsBuzzer))
				listParamLecteur.AddRange(New Byte(13) {})

				' ListConfigsBadge must be set before ECRITURE_PARAM, since For Each on
				' Nothing throws. Padding below only fills up to six entries, and a list of
				' more than six is written in full.
				For Each configBadge As ConfigBadge In Me._ListConfigsBadge
					Dim s As String
					listParamLecteur.Add(CByte(configBadge.BadgeType))
					listParamLecteur.Add(CByte(configBadge.Clef))

					Dim i As Integer = 0
					Do
						' The password is read as six hex byte pairs, and missing pairs become
						' FF. "A1B2" gives A1 B2 FF FF FF FF. A trailing odd character and
						' anything past 12 characters are dropped, and a non-hex pair makes
						' Convert.ToByte throw.
						s = If(configBadge.MotDePasse.Length >= i + 2, configBadge.MotDePasse.Substring(i, 2), "FF")
						listParamLecteur.Add(Convert.ToByte(s, 16))
						i += 2
					Loop While i <= 10

					listParamLecteur.Add(CByte(configBadge.NumBloc))
					listParamLecteur.Add(CByte(configBadge.DebutLecture))
					listParamLecteur.Add(CByte(configBadge.FinLecture))
					' CByte(True) gives 255 in Visual Basic. The reader side treats any
					' nonzero value as inverted.
					listParamLecteur.Add(CByte(configBadge.IsInverse))
					' These four zero bytes complete the 16-byte badge record.
					listParamLecteur.AddRange(New Byte(3) {})
				Next

				If Me._ListConfigsBadge.Count < 6 Then


					For index As Integer = Me._ListConfigsBadge.Count + 1 To 6

						Dim configBadge As New ConfigBadge
						' Unused slots are filled so the block keeps its fixed size. They use
						' these constant type and key bytes and an all-FF password.
						listParamLecteur.Add(0)
						listParamLecteur.Add(96)
						Dim i As Integer = 0
						Do
							listParamLecteur.Add(Convert.ToByte("FF", 16))
							i += 2
						Loop While i <= 10

						listParamLecteur.Add(CByte(configBadge.NumBloc))
						listParamLecteur.Add(CByte(configBadge.DebutLecture))
						listParamLecteur.Add(CByte(configBadge.FinLecture))
						listParamLecteur.Add(CByte(configBadge.IsInverse))
						listParamLecteur.AddRange(New Byte(3) {})
					Next
				End If

				listSsFonction.AddRange(Me.GetDatas("L"c, "P"c, listParamLecteur.ToArray()))

		End Select

		Return listSsFonction.ToArray()
	End Function

	Public Overrides Function GetBytes() As Byte()
		' Converting the string to a Char keeps only its first character, so the COM number
		' must be a single digit. DecodeTrame likewise only recognises '1' to '3'.
		Dim c As Char = Me._NumCOM.ToString()
		' This is the outer "G" frame with the COM digit as sub-function. The reader payload
		' is nested inside it.
		Return Me.GetDatas("G"c, c, Me.GetBytesLecteur())
	End Function


	''' <summary>
	''' Remplit les infos d'une configBadge avec les données envoyées par le lecteur.
	''' </summary>
	''' <param name="cmd">Objet de type Commande.</param>
	Private Sub LectureParametres(cmd As Commande)
		'On vérifie si les données reçues ont une longueur de 112 octets.
		If cmd.GetMessageBytes.Count = 112 Then
			' This only runs for exactly 112 bytes. Any other length leaves the sub-function,
			' list and settings unchanged.
			Me._SousFonction = EnumSousFonction.LECTURE_PARAM
			Me._ListConfigsBadge = New List(Of ConfigBadge)
			Dim configBadge As ConfigBadge = Nothing

			'Tous les index des octets des datas.
			Dim b1 As Byte = CByte(cmd.GetMessageBytes.Count - 1)
			For idx As Byte = 0 To b1

				'Valeur du paramètre à un index donné.
				Dim data As Byte = cmd.GetMessageBytes(CInt(idx))

				'A présent, avec un switch, si on retombe sur un index donné,
				'cela signifie qu'il est temps de remplir une propriété du design pattern 
				'ConfigBadge avec une valeur.
				Select Case idx

					Case 0
						'Protocole défini dans l'octet 0.
						Me._Protocole = CType(data, TypeProtocole)
					Case 1
						'Temps du buzzer défini à l'octet 1.
						Me._TempsBuzzer = CInt(data)
						Me._buzzer = SetTempsBuzzer(CInt(Me._TempsBuzzer))
					Case 15, 31, 47, 63, 79, 95
						'Le nombre d'octets constituant un paramètre de badge est 
						'de 16. Avec le switch, on teste donc les multiples de 16,
						'lorsqu'on tombe dessus, cela signifie que l'on peut créer 
						'un design pattern ConfigBadge et assigner ses propriétés
						'avec les index qui suivent au fur et à mesure du foreach.
						configBadge = New ConfigBadge()
						' The record is created on the last header or padding byte before each
						' 16-byte block. The following indexes then fill it: type at 16, key
						' at 17, password at 18 to 23, block at 24, start at 25, end at 26,
						' inverse at 27.
						Me._ListConfigsBadge.Add(configBadge)
					Case 16, 32, 48, 64, 80, 96
						configBadge.BadgeType = CType(data, ConfigBadge.TypeBadge)
					Case 17, 33, 49, 65, 81, 97
						configBadge.Clef = CType(data, ConfigBadge.TypeClef)
					Case 18 To 23, 34 To 39, 50 To 55, 66 To 71, 82 To 87, 98 To 103
						' Each byte is appended as two uppercase hex digits, so 0x0A becomes
						' "0A". An unset password therefore reads back as "FFFFFFFFFFFF".
						configBadge.MotDePasse &= Hex(data).PadLeft(2, "0"c)
					Case 24, 40, 56, 72, 88, 104
						configBadge.NumBloc = CInt(data)
					Case 25, 41, 57, 73, 89, 105
						configBadge.DebutLecture = CInt(data)
					Case 26, 42, 58, 74, 90, 106
						configBadge.FinLecture = CInt(data)
					Case 27, 43, 59, 75, 91, 107
						configBadge.IsInverse = data <> 0
				End Select
			Next
		End If
	End Sub

	Public Function DecodeTrame(c As Commande) As LecteurLordalin

		'Si on a affaire à une commande de type lecteur, 
		'cela signifie qu'un lecteur nous envoie des données, 
		'ainsi, un numéro de com nous est envoyé et peut donc récupérer 
		'sa valeur.
		If c.CsfReceive = "1"c OrElse c.CsfReceive = "2"c OrElse c.CsfReceive = "3"c Then
			' Only '1', '2' and '3' are taken as a COM number. Any other value leaves NumCOM
			' as it was.
			Me._NumCOM = Short.Parse(c.CsfReceive.ToString())
		End If

		Dim cmd As New Commande()
		' The message bytes of the outer frame are parsed again as a frame of their own to get
		' the reader's CF, CSF and data.
		cmd.ReceiveBytes(c.GetMessageBytes.ToArray(), c.GetMessageBytes.Count, False)
		Me.DecodeTrameLecteur(cmd)
		' Error state found while decoding the inner frame is copied back so the caller sees
		' it on the frame it passed in.
		c.IsErreur = cmd.IsErreur
		c.ErrorMessage = cmd.ErrorMessage
		Return Me

	End Function

	''' <summary>
	''' Décode la trame reçue depuis un lecteur.
	''' </summary>
	''' <param name="cmd">Commande contenant les datas reçues</param>
	''' <returns>Objet LecteurLordalin mis à jour.</returns>
	Public Function DecodeTrameLecteur(cmd As Commande) As LecteurLordalin

		' The sub-function is reset so that an unrecognised frame leaves -1, which is outside
		' the enum. Etape is not reset and keeps its previous value.
		Me._SousFonction = -1

		Select Case cmd.CfReceive

			Case "l"c

				Select Case cmd.CsfReceive

					Case "p"c
						Me._SuccessWriteParam = True
						Me._SousFonction = EnumSousFonction.ECRITURE_PARAM
						Me._Etape = EnumEtape.ECRITURE_PARAM_OK

					Case "r"c
						Me._SousFonction = EnumSousFonction.LECTURE_PARAM
						Me._Etape = EnumEtape.LECTURE_PARAM_OK
						Me.LectureParametres(cmd)

				End Select

			Case "B"c
				If cmd.CsfReceive = "D"c AndAlso cmd.GetMessage = "O"c Then
					Me._SousFonction = EnumSousFonction.MAJ_FIRMWARE
					Me._Etape = EnumEtape.RESET_SERVEUR
				End If

			Case "I"c
				If cmd.CsfReceive = "B"c Then
					Me._SousFonction = EnumSousFonction.INFO_LOG
				End If

			Case "b"c
				'Cf b SF o donc b d o donc b o o si = b alors b o d si = b alors b SF d si = b alors b SF b

				If cmd.CsfReceive = "o"c AndAlso cmd.GetMessage = "b"c Then
					Me._SousFonction = EnumSousFonction.MAJ_FIRMWARE
					Me._Etape = EnumEtape.BOOTLOADER_ON_OK
				ElseIf cmd.CsfReceive = "o"c AndAlso cmd.GetMessage = "a"c Then
					Me._SousFonction = EnumSousFonction.MAJ_FIRMWARE
				ElseIf cmd.CsfReceive = "d"c AndAlso cmd.GetMessage.StartsWith("b") Then
					Me._SousFonction = EnumSousFonction.DETECTION_LECT
					' The version is the message after its leading 'b', so "b11" gives "11".
					Me._Version = cmd.GetMessage.Substring(1)
					Me._Etape = EnumEtape.DETECT_LECT_OK
				End If

			Case "D"c
				If cmd.CsfReceive = "R"c AndAlso cmd.GetMessage = "0"c Then
					Me._SousFonction = EnumSousFonction.MAJ_FIRMWARE
					' This reply moves the update to block sending, which is the step that
					' makes GetBytesLecteur load the firmware file.
					Me._Etape = EnumEtape.SEND_FIRMWARE
				ElseIf cmd.CsfReceive = "E"c AndAlso cmd.GetMessage = "0"c Then
					Me._SousFonction = EnumSousFonction.REBOOT
				End If

			Case "E"c
				'Le premier et deuxième octet sont standards pour toutes les trames.
				If cmd.CsfReceive = "E"c Then
					'Sur les 3 octets qui suivent (Datas), on récupère ceux qu'il faut.
					If cmd.GetMessage = "1"c Then
						cmd.ErrorMessage = "Erreur de communication avec le lecteur Lordalin."
					ElseIf cmd.GetMessage = "1"c Then
						cmd.ErrorMessage = "Le port COM spécifié est incorrect."
					End If
				End If

		End Select

		Return Me
	End Function

#End Region

End Class
