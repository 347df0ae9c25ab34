' Holds four integer settings for each of COM1 to COM4 (the Lec1, Lec2, Aff and Dap groups) and
' persists them as key=value lines in ipg.ini through FileConfigBase. The field initialisers
' supply defaults. ReadConfig can retarget the path, then overwrites only the fields whose key
' appears in the file, and SaveConfig rewrites all sixteen keys. Values are written in decimal.
' The key names in ReadFileConfig and GetDataToSave must stay identical for a saved file to read
' back.
Option Explicit On

Imports System.Text


Public Class FileConfigIpg
	Inherits FileConfigBase

	Public Const FILE_CONFIG_IPG As String = "ipg.ini"

	'Code Retour
	Private _com1Lec1 As Integer = 1
	''' <summary>
	''' All four ports share each default; a file that lacks a key leaves that field at its default.
	''' </summary>
	Private _com2Lec1 As Integer = 1
	Private _com3Lec1 As Integer = 1
	Private _com4Lec1 As Integer = 1

	'CodeEntrée
	Private _com1Lec2 As Integer = &HB
	''' <summary>
	''' &amp;HB is 11, and a saved file shows it as 11 because GetDataToSave writes decimal.
	''' </summary>
	Private _com2Lec2 As Integer = &HB
	Private _com3Lec2 As Integer = &HB
	Private _com4Lec2 As Integer = &HB

	'Affichage
	Private _com1Aff As Integer = &H15
	''' <summary>
	''' &amp;H15 appears as 21 in a saved file.
	''' </summary>
	Private _com2Aff As Integer = &H15
	Private _com3Aff As Integer = &H15
	Private _com4Aff As Integer = &H15

	'Demande Affichage
	Private _com1Dap As Integer = &H46
	''' <summary>
	''' &amp;H46 appears as 70 in a saved file.
	''' </summary>
	Private _com2Dap As Integer = &H46
	Private _com3Dap As Integer = &H46
	Private _com4Dap As Integer = &H46


	Public Sub New()
		Me.New("")
	End Sub

	''' <summary>
	''' MyBase builds TempPath\ip\ipg.ini, or TempPath\ipg.ini when ip is empty.
	''' </summary>
	Public Sub New(ByVal ip As String)
		MyBase.New(FILE_CONFIG_IPG, ip)
	End Sub

	''' <summary>
	''' The properties only store values; nothing reaches the file until SaveConfig runs.
	''' </summary>
	Public Property Com1Lec1 As Integer
		Get
			Return _com1Lec1
		End Get
		Set(ByVal value As Integer)
			_com1Lec1 = value
		End Set
	End Property

	Public Property Com2Lec1 As Integer
		Get
			Return _com2Lec1
		End Get
		Set(ByVal value As Integer)
			_com2Lec1 = value
		End Set
	End Property

	Public Property Com3Lec1 As Integer
		Get
			Return _com3Lec1
		End Get
		Set(ByVal value As Integer)
			_com3Lec1 = value
		End Set
	End Property

	Public Property Com4Lec1 As Integer
		Get
			Return _com4Lec1
		End Get
		Set(ByVal value As Integer)
			_com4Lec1 = value
		End Set
	End Property

	Public Property Com1Lec2 As Integer
		Get
			Return _com1Lec2
		End Get
		Set(ByVal value As Integer)
			_com1Lec2 = value
		End Set
	End Property

	Public Property Com2Lec2 As Integer
		Get
			Return _com2Lec2
		End Get
		Set(ByVal value As Integer)
			_com2Lec2 = value
		End Set
	End Property

	Public Property Com3Lec2 As Integer
		Get
			Return _com3Lec2
		End Get
		Set(ByVal value As Integer)
			_com3Lec2 = value
		End Set
	End Property

	Public Property Com4Lec2 As Integer
		Get
			Return _com4Lec2
		End Get
		Set(ByVal value As Integer)
			_com4Lec2 = value
		End Set
	End Property

	Public Property Com1Aff As Integer
		Get
			Return _com1Aff
		End Get
		Set(ByVal value As Integer)
			_com1Aff = value
		End Set
	End Property

	Public Property Com2Aff As Integer
		Get
			Return _com2Aff
		End Get
		Set(ByVal value As Integer)
			_com2Aff = value
		End Set
	End Property

	Public Property Com3Aff As Integer
		Get
			Return _com3Aff
		End Get
		Set(ByVal value As Integer)
			_com3Aff = value
		End Set
	End Property

	Public Property Com4Aff As Integer
		Get
			Return _com4Aff
		End Get
		Set(ByVal value As Integer)
			_com4Aff = value
		End Set
	End Property

	Public Property Com1Dap As Integer
		Get
			Return _com1Dap
		End Get
		Set(ByVal value As Integer)
			_com1Dap = value
		End Set
	End Property

	Public Property Com2Dap As Integer
		Get
			Return _com2Dap
		End Get
		Set(ByVal value As Integer)
			_com2Dap = value
		End Set
	End Property

	Public Property Com3Dap As Integer
		Get
			Return _com3Dap
		End Get
		Set(ByVal value As Integer)
			_com3Dap = value
		End Set
	End Property

	Public Property Com4Dap As Integer
		Get
			Return _com4Dap
		End Get
		Set(ByVal value As Integer)
			_com4Dap = value
		End Set
	End Property

	''' <summary>
	''' A non-empty dir replaces the stored path with dir\ipg.ini, and the backslash is added only
	''' when dir lacks one. An empty dir reuses the current path.
	''' </summary>
	Public Function ReadConfig(Optional ByVal dir As String = "") As Boolean
		If Not dir.Equals("") Then
			FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_IPG
		End If
		Return ReadFileConfig()
	End Function

	''' <summary>
	''' Writes the full set of sixteen keys and replaces any earlier file at the path.
	''' </summary>
	Public Sub SaveConfig(Optional ByVal dir As String = "")
		If Not dir.Equals("") Then
			FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_IPG
		End If
		MyBase.SaveConfig(GetDataToSave())
	End Sub

	Private Function ReadFileConfig() As Boolean
		Dim lines = MyBase.ReadConfig()
		' False means the file was absent or empty and every field kept its value; True does not
		' mean any key matched.
		If lines.Length = 0 Then Return False
		Dim t As String()
		For Each line In lines
			t = line.Split("="c)
			' Only lines with exactly one '=' and a non-blank value are used. The key is
			' upper-cased, so com1_ipg_adr_lec1 also matches.
			If t.Length = 2 AndAlso t(1).Trim().Length > 0 Then
				Select Case t(0).ToUpper()
					Case "COM1_IPG_ADR_LEC1"
						' CType uses Visual Basic string conversion, so hex text such as &H15 is
						' accepted as 21. Non-numeric text throws, and fields set from earlier
						' lines stay changed.
						_com1Lec1 = CType(t(1), Integer)
					Case "COM2_IPG_ADR_LEC1"
						_com2Lec1 = CType(t(1), Integer)
					Case "COM3_IPG_ADR_LEC1"
						_com3Lec1 = CType(t(1), Integer)
					Case "COM4_IPG_ADR_LEC1"
						_com4Lec1 = CType(t(1), Integer)
					Case "COM1_IPG_ADR_LEC2"
						_com1Lec2 = CType(t(1), Integer)
					Case "COM2_IPG_ADR_LEC2"
						_com2Lec2 = CType(t(1), Integer)
					Case "COM3_IPG_ADR_LEC2"
						_com3Lec2 = CType(t(1), Integer)
					Case "COM4_IPG_ADR_LEC2"
						_com4Lec2 = CType(t(1), Integer)
					Case "COM1_IPG_ADR_AFF"
						_com1Aff = CType(t(1), Integer)
					Case "COM2_IPG_ADR_AFF"
						_com2Aff = CType(t(1), Integer)
					Case "COM3_IPG_ADR_AFF"
						_com3Aff = CType(t(1), Integer)
					Case "COM4_IPG_ADR_AFF"
						_com4Aff = CType(t(1), Integer)
					Case "COM1_IPG_ADR_DAP"
						_com1Dap = CType(t(1), Integer)
					Case "COM2_IPG_ADR_DAP"
						_com2Dap = CType(t(1), Integer)
					Case "COM3_IPG_ADR_DAP"
						_com3Dap = CType(t(1), Integer)
					Case "COM4_IPG_ADR_DAP"
						_com4Dap = CType(t(1), Integer)
				End Select
			End If
		Next
		Return True
	End Function

	''' <summary>
	''' Key order here does not affect reading, because each key is matched on its own.
	''' </summary>
	Private Function GetDataToSave() As String
		Dim s As New StringBuilder()
		s.AppendLine("COM1_IPG_ADR_LEC1=" & _com1Lec1.ToString())
		s.AppendLine("COM2_IPG_ADR_LEC1=" & _com2Lec1.ToString())
		s.AppendLine("COM3_IPG_ADR_LEC1=" & _com3Lec1.ToString())
		s.AppendLine("COM4_IPG_ADR_LEC1=" & _com4Lec1.ToString())
		s.AppendLine("COM1_IPG_ADR_LEC2=" & _com1Lec2.ToString())
		s.AppendLine("COM2_IPG_ADR_LEC2=" & _com2Lec2.ToString())
		s.AppendLine("COM3_IPG_ADR_LEC2=" & _com3Lec2.ToString())
		s.AppendLine("COM4_IPG_ADR_LEC2=" & _com4Lec2.ToString())
		s.AppendLine("COM1_IPG_ADR_AFF=" & _com1Aff.ToString())
		s.AppendLine("COM2_IPG_ADR_AFF=" & _com2Aff.ToString())
		s.AppendLine("COM3_IPG_ADR_AFF=" & _com3Aff.ToString())
		s.AppendLine("COM4_IPG_ADR_AFF=" & _com4Aff.ToString())
		s.AppendLine("COM1_IPG_ADR_DAP=" & _com1Dap.ToString())
		s.AppendLine("COM2_IPG_ADR_DAP=" & _com2Dap.ToString())
		s.AppendLine("COM3_IPG_ADR_DAP=" & _com3Dap.ToString())
		s.AppendLine("COM4_IPG_ADR_DAP=" & _com4Dap.ToString())
		Return s.ToString()
	End Function

End Class
