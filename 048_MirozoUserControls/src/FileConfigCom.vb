' Keeps one EnumTSCom value for each of COM1 to COM4 and persists them as key=value lines in
' com.ini through FileConfigBase. Each port is saved twice, under COMn and under TS_COMn, and
' reading maps both key families onto the same field, so the later TS_COMn line decides the
' result.
Option Explicit On

Imports System.Text


Public Class FileConfigCom
	Inherits FileConfigBase

	Public Const FILE_CONFIG_COM As String = "com.ini"

	Private _com1 As EnumTSCom = EnumTSCom.RIEN
	Private _com2 As EnumTSCom = EnumTSCom.RIEN
	Private _com3 As EnumTSCom = EnumTSCom.RIEN
	Private _com4 As EnumTSCom = EnumTSCom.RIEN

	Public Enum EnumCom
		RIEN
		LEC232
		LORDALIN
		TRANSPARENT
		IPG
		LOG
	End Enum

	Public Enum EnumTSCom
		RIEN
		LEC232
		LORDALIN
		IMPRIMANTE_TG2460
		IPG
		LOG
	End Enum

	Public Sub New()
		Me.New("")
	End Sub

	Public Sub New(ByVal ip As String)
		MyBase.New(FILE_CONFIG_COM, ip)
	End Sub

	Public Property COM1 As EnumTSCom
		Get
			Return _com1
		End Get
		Set(ByVal value As EnumTSCom)
			_com1 = value
		End Set
	End Property

	Public Property COM2 As EnumTSCom
		Get
			Return _com2
		End Get
		Set(ByVal value As EnumTSCom)
			_com2 = value
		End Set
	End Property

	Public Property COM3 As EnumTSCom
		Get
			Return _com3
		End Get
		Set(ByVal value As EnumTSCom)
			_com3 = value
		End Set
	End Property

	Public Property COM4 As EnumTSCom
		Get
			Return _com4
		End Get
		Set(ByVal value As EnumTSCom)
			_com4 = value
		End Set
	End Property

	''' <summary>
	''' A non-empty dir replaces the whole path, e.g. dir C:\cfg gives C:\cfg\com.ini, and that path
	''' stays for later calls.
	''' </summary>
	Public Function ReadConfig(Optional ByVal dir As String = "") As Boolean
		If Not dir.Equals("") Then
			FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_COM
		End If
		Return ReadFileConfig()
	End Function

	''' <summary>
	''' Overwrites the whole file, so every port is written even if only one changed.
	''' </summary>
	Public Sub SaveConfig(Optional ByVal dir As String = "")
		If Not dir.Equals("") Then
			FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_COM
		End If
		MyBase.SaveConfig(GetDataToSave())
	End Sub

	Private Function ReadFileConfig() As Boolean
		Dim lines = MyBase.ReadConfig()
		' A missing or empty file gives False with fields untouched; otherwise the result is True
		' even if no key matched.
		If lines.Length = 0 Then Return False
		Dim t As String()
		For Each line In lines
			t = line.Split("="c)
			' Lines without exactly one '=' or with a blank value are skipped; keys match
			' case-insensitively through ToUpper.
			If t.Length = 2 AndAlso t(1).Trim().Length > 0 Then
				Select Case t(0).ToUpper()
					Case "COM1"
						' COMn values are parsed as EnumCom and cast by number, so TRANSPARENT (3)
						' becomes IMPRIMANTE_TG2460 (3). An unknown name makes Enum.Parse throw.
						_com1 = CType([Enum].Parse(GetType(EnumCom), t(1)), EnumTSCom)
					Case "COM2"
						_com2 = CType([Enum].Parse(GetType(EnumCom), t(1)), EnumTSCom)
					Case "COM3"
						_com3 = CType([Enum].Parse(GetType(EnumCom), t(1)), EnumTSCom)
					Case "COM4"
						_com4 = CType([Enum].Parse(GetType(EnumCom), t(1)), EnumTSCom)
					Case "TS_COM1"
						_com1 = CType([Enum].Parse(GetType(EnumTSCom), t(1)), EnumTSCom)
					Case "TS_COM2"
						_com2 = CType([Enum].Parse(GetType(EnumTSCom), t(1)), EnumTSCom)
					Case "TS_COM3"
						_com3 = CType([Enum].Parse(GetType(EnumTSCom), t(1)), EnumTSCom)
					Case "TS_COM4"
						_com4 = CType([Enum].Parse(GetType(EnumTSCom), t(1)), EnumTSCom)
				End Select
			End If
		Next
		Return True
	End Function

	Private Function GetDataToSave() As String
		Dim s As New StringBuilder()
		' COMn lines only use EnumCom names, so the printer value is written as TRANSPARENT, which
		' shares the value 3.
		If _com1 = EnumTSCom.IMPRIMANTE_TG2460 Then
			s.AppendLine("COM1=" & EnumCom.TRANSPARENT.ToString())
		Else
			s.AppendLine("COM1=" & _com1.ToString())
		End If
		If _com2 = EnumTSCom.IMPRIMANTE_TG2460 Then
			s.AppendLine("COM2=" & EnumCom.TRANSPARENT.ToString())
		Else
			s.AppendLine("COM2=" & _com2.ToString())
		End If
		If _com3 = EnumTSCom.IMPRIMANTE_TG2460 Then
			s.AppendLine("COM3=" & EnumCom.TRANSPARENT.ToString())
		Else
			s.AppendLine("COM3=" & _com3.ToString())
		End If
		If _com4 = EnumTSCom.IMPRIMANTE_TG2460 Then
			s.AppendLine("COM4=" & EnumCom.TRANSPARENT.ToString())
		Else
			s.AppendLine("COM4=" & _com4.ToString())
		End If
		' These follow the COMn lines, so on reading they overwrite them with the exact EnumTSCom
		' value.
		s.AppendLine("TS_COM1=" & _com1.ToString())
		s.AppendLine("TS_COM2=" & _com2.ToString())
		s.AppendLine("TS_COM3=" & _com3.ToString())
		s.AppendLine("TS_COM4=" & _com4.ToString())
		Return s.ToString()
	End Function

End Class
