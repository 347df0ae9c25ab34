' Links a Lordalin_COMn.ini file to a LecteurLordalin created for port n, and loads and saves its
' protocol, buzzer and badge types as key=value lines. Both methods accept either a directory,
' which gets the per-port file name, or a full file path.
Option Explicit On

Imports Mirozo.Materiel
Imports System.Text

Public Class FileConfigLordalin
	Inherits FileConfigBase

	Public Const FILE_LORDALIN As String = "Lordalin_COM{0}.ini"

	Private _lecteurLordalin As LecteurLordalin


	''' <summary>
	''' numCom 2 gives Lordalin_COM2.ini in the temp folder, with no ip subfolder.
	''' </summary>
	Public Sub New(ByVal numCom As Integer)
		MyBase.New(String.Format(FILE_LORDALIN, numCom), "")
		' The badge list starts empty, so ReadConfig can append to it.
		_lecteurLordalin = New LecteurLordalin(LecteurLordalin.EnumSousFonction.ECRITURE_PARAM, numCom)
		_lecteurLordalin.ListConfigsBadge = New List(Of Mirozo.Materiel.ConfigBadge)
	End Sub

	Public Property LecteurLordalin() As LecteurLordalin
		Get
			Return Me._lecteurLordalin
		End Get
		Set(ByVal value As LecteurLordalin)
			Me._lecteurLordalin = value
		End Set
	End Property

	Public Function ReadConfig(Optional ByVal dirOrFileName As String = "") As Boolean
		' An existing directory gets the file name from the reader's NumCOM. Any other non-empty
		' text is used as a file path, and the chosen path is kept.
		If System.IO.Directory.Exists(dirOrFileName) Then
			'repertoire
			If dirOrFileName <> "" Then
				FileConfig = dirOrFileName & IIf(dirOrFileName.EndsWith("\"), "", "\") & String.Format(FILE_LORDALIN, _lecteurLordalin.NumCOM)
			End If
		Else
			If dirOrFileName <> "" Then
				FileConfig = dirOrFileName
			End If
		End If

		Dim lines = MyBase.ReadConfig()
		If lines.Length = 0 Then Return False
		Dim t As String()
		Dim tconfig As Integer = 0
		Dim nb As Integer = 0
		For i As Integer = 0 To lines.Length - 1
			' Only indexes 0 to 10 are examined, so at most nine badge lines can follow the two
			' header lines.
			If i > 10 Then Exit For
			t = lines(i).Split("="c)
			If t.Length = 2 Then
				Select Case t(0).ToUpper()
					Case "PROTOCOLE"
						_lecteurLordalin.Protocole = CType([Enum].Parse(GetType(LecteurLordalin.TypeProtocole), t(1)), LecteurLordalin.TypeProtocole)
						' Bit i marks line i as recognised, and success needs bits 0 and 1. For
						' example, PROTOCOLE, BUZZER, TYPE_BADGE0 gives 1+2+4=7, and 7 And 3 = 3.
						tconfig += 2 ^ i
					Case "BUZZER"
						_lecteurLordalin.Buzzer = CType([Enum].Parse(GetType(LecteurLordalin.EnumBuzzer), t(1)), LecteurLordalin.EnumBuzzer)
						tconfig += 2 ^ i
					Case Else
						' This prefix test is case-sensitive, and each badge is added to the list
						' already on the reader.
						If t(0).StartsWith("TYPE_BADGE") Then
							_lecteurLordalin.ListConfigsBadge.Add(New Mirozo.Materiel.ConfigBadge(CType([Enum].Parse(GetType(Mirozo.Materiel.ConfigBadge.TypeBadge), t(1)), Mirozo.Materiel.ConfigBadge.TypeBadge), False))
							tconfig += 2 ^ i
						End If
				End Select
			End If
			nb += 1
		Next
		Return (CInt(tconfig) And 3) = 3

	End Function

	Public Sub SaveConfig(Optional ByVal dirOrFileName As String = "")
		Dim s As New StringBuilder
		s.AppendLine("PROTOCOLE=" & _lecteurLordalin.Protocole.ToString())
		s.AppendLine("BUZZER=" & _lecteurLordalin.Buzzer.ToString())
		Dim obadge As Mirozo.Materiel.ConfigBadge
		For i As Integer = 0 To _lecteurLordalin.ListConfigsBadge.Count - 1
			obadge = _lecteurLordalin.ListConfigsBadge(i)
			s.AppendLine("TYPE_BADGE" & CStr(i) & "=" & obadge.BadgeType.ToString)
		Next

		If System.IO.Directory.Exists(dirOrFileName) Then
			'repertoire
			If dirOrFileName <> "" Then
				FileConfig = dirOrFileName & IIf(dirOrFileName.EndsWith("\"), "", "\") & String.Format(FILE_LORDALIN, _lecteurLordalin.NumCOM)
			End If
		Else
			'fichier
			If dirOrFileName <> "" Then
				FileConfig = dirOrFileName
			End If
		End If
		MyBase.SaveConfig(s.ToString())
	End Sub


End Class
