' Builds a configuration file path under the user's temp folder, optionally inside a subfolder
' named by ip, then reads it as lines, rewrites it whole or deletes it. Derived classes reassign
' FileConfig to point at another location.
Option Explicit On

Imports System.IO


Public MustInherit Class FileConfigBase
	Private _fileConfig As String = ""

	Public Sub New(ByVal fileName As String, ByVal ip As String)
		_fileConfig = System.IO.Path.GetTempPath()
		' The separator is added only when GetTempPath has no trailing backslash.
		_fileConfig &= IIf(_fileConfig.EndsWith("\"), "", "\")
		If Not ip.Equals("") Then
			_fileConfig &= (ip & "\")
		End If
		_fileConfig &= fileName
	End Sub

	Public Property FileConfig As String
		Get
			Return _fileConfig
		End Get
		Set(ByVal value As String)
			_fileConfig = value
		End Set
	End Property

	Public Function ReadConfig() As String()
		Return If(File.Exists(_fileConfig), File.ReadAllLines(_fileConfig), {})
	End Function

	Protected Function SaveConfig(ByVal text As String) As Boolean
		If File.Exists(_fileConfig) Then
			File.Delete(_fileConfig)
		End If
		File.WriteAllText(_fileConfig, text.ToString())
		Return True
	End Function

	Public Sub DeleteFile()
		If File.Exists(_fileConfig) Then
			File.Delete(_fileConfig)
		End If
	End Sub

End Class
