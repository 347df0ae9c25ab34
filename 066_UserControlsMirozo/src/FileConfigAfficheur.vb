' Holds the display settings and stores them as KEY=VALUE lines in aff.ini through the base file
' class. The settings are screen swap, which screen shows diagnostics, a 180-degree rotation flag
' per screen and a start-up display time. ReadConfig and SaveConfig can first repoint the file to
' a folder, then hand off to the base class: reading walks the lines into the private fields, and
' saving builds the full text with GetDataToSave for the base writer. A path set by either call
' stays in FileConfig for later calls.
Imports System.Text

Public Class FileConfigAfficheur
       Inherits FileConfigBase

	Public Const FILE_CONFIG_AFFICHEUR As String = "aff.ini"

       Public Enum EnumEcran
           INTERNE
           EXTERNE
       End Enum

	Private _isPermute As Boolean = False
       Private _diagnostic As EnumEcran = EnumEcran.INTERNE
       Private _rotation180EcranInterne As Boolean = False
       Private _rotation180EcranExterne As Boolean = False
       ''' <summary>
       ''' Default 15 is kept when the file lacks TPS_START_SCR or is missing, because reading only
       ''' overwrites fields whose key it finds.
       ''' </summary>
       Private _tempsAffichageConfig As Integer = 15

       Public Sub New()
           ' An empty ip puts the file straight in the temp folder, with no ip subfolder.
           Me.new("")
       End Sub

	Public Sub New(ByVal ip As String)
           MyBase.new(FILE_CONFIG_AFFICHEUR, ip)
	End Sub

	Public Property IsPermute() As Boolean
		Get
			Return _isPermute
		End Get
		Set(ByVal value As Boolean)
			_isPermute = value
		End Set
	End Property

       Public Property Diagnostic() As EnumEcran
           Get
               Return _diagnostic
           End Get
           Set(value As EnumEcran)
               _diagnostic = value
           End Set
       End Property

       Public Property Rotation180EcranInterne() As Boolean
           Get
               Return _rotation180EcranInterne
           End Get
           Set(value As Boolean)
               _rotation180EcranInterne = value
           End Set
       End Property

       Public Property Rotation180EcranExterne() As Boolean
           Get
               Return _rotation180EcranExterne
           End Get
           Set(value As Boolean)
               _rotation180EcranExterne = value
           End Set
       End Property

       Public Property TempsAffichageConfig() As Integer
           Get
               Return _tempsAffichageConfig
           End Get
           Set(value As Integer)
               _tempsAffichageConfig = value
           End Set
       End Property


       Public Function ReadConfig(Optional ByVal dir As String = "") As Boolean
           If Not dir.Equals("") Then
               ' For example, dir "C:\cfg" becomes "C:\cfg\aff.ini"; a trailing backslash is not
               ' doubled.
               Me.FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & Me.FILE_CONFIG_AFFICHEUR
           End If

           Return ReadFileConfig()
       End Function

       Public Sub SaveConfig(Optional ByVal dir As String = "")
           If Not dir.Equals("") Then
               Me.FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & Me.FILE_CONFIG_AFFICHEUR
           End If

           MyBase.SaveConfig(GetDataToSave())
       End Sub

       Private Function ReadFileConfig() As Boolean
           Dim lines As String() = MyBase.ReadConfig()
           ' Returns False only when the file is missing or has no lines; the fields then keep
           ' their current values.
           If lines.Length = 0 Then
               Return False
           End If

           Dim config As String()
           For Each line As String In lines
               ' A line with a second '=' splits into three parts and is skipped. Keys are
               ' upper-cased but not trimmed, so "PERMUTE =1" is ignored too.
               config = line.Split("=")
               If config.Length = 2 Then
                   Select Case config(0).ToUpper()
                       Case "PERMUTE"
                           ' Only the exact text "1" gives True; "0", "yes" and "1 " all give
                           ' False.
                           Me._isPermute = config(1).Equals("1")
                       Case "DIAGNOSTIC"
                           Me._diagnostic = IIf(config(1).ToUpper().Equals("OUT"), EnumEcran.EXTERNE, EnumEcran.INTERNE)
                       Case "INVERSEIN"
                           Me._rotation180EcranInterne = config(1).Equals("1")
                       Case "INVERSEOUT"
                           Me._rotation180EcranExterne = config(1).Equals("1")
                       Case "TPS_START_SCR"
                           ' Integer.Parse throws on a non-numeric value, which ends the read with
                           ' the earlier fields already set.
                           Me._tempsAffichageConfig = Integer.Parse(config(1))
                   End Select
               End If
           Next
           Return True
       End Function

       Private Function GetDataToSave() As String
           Dim strBuf As New StringBuilder()

           strBuf.AppendLine("PERMUTE=" & IIf(_isPermute, "1", "0"))
           strBuf.AppendLine("DIAGNOSTIC=" & IIf(Me._diagnostic = EnumEcran.EXTERNE, "OUT", "IN"))
           strBuf.AppendLine("INVERSEIN=" & IIf(Me._rotation180EcranInterne, "1", "0"))
           strBuf.AppendLine("INVERSEOUT=" & IIf(Me._rotation180EcranExterne, "1", "0"))
           strBuf.AppendLine("TPS_START_SCR=" & Me._tempsAffichageConfig)

           Return strBuf.ToString()
       End Function

End Class
