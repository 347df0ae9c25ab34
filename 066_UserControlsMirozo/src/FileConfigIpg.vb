' Holds four numbers per serial port, grouped under the LEC1, LEC2, AFF and DAP keys, and stores
' them in ipg.ini. Reading maps each COMn_IPG_ADR_xxx key onto its field and leaves the other
' fields at their defaults. Saving writes all sixteen keys in a fixed order, grouped by kind and
' then by port. An optional folder given to ReadConfig or SaveConfig replaces FileConfig before
' the base class does the file work, and that path stays for later calls.
Imports System.Text

Public Class FileConfigIpg
    Inherits FileConfigBase

    Public Const FILE_CONFIG_IPG As String = "ipg.ini"

    ''' <summary>
    ''' Every port has the same defaults: 1 for LEC1, 11 for LEC2, 21 for AFF and 70 for DAP. They
    ''' apply whenever the file is missing or lacks a key.
    ''' </summary>
    Private _com1Lec1 As Integer = 1
    Private _com2Lec1 As Integer = 1
    Private _com3Lec1 As Integer = 1
    Private _com4Lec1 As Integer = 1
    Private _com1Lec2 As Integer = 11
    Private _com2Lec2 As Integer = 11
    Private _com3Lec2 As Integer = 11
    Private _com4Lec2 As Integer = 11
    Private _com1Aff As Integer = 21
    Private _com2Aff As Integer = 21
    Private _com3Aff As Integer = 21
    Private _com4Aff As Integer = 21
    Private _com1Dap As Integer = 70
    Private _com2Dap As Integer = 70
    Private _com3Dap As Integer = 70
    Private _com4Dap As Integer = 70

    Public Sub New()
        Me.new("")
    End Sub

    ''' <summary>
    ''' An empty ip puts ipg.ini straight in the temp folder; any other value is added as a
    ''' subfolder name.
    ''' </summary>
    Public Sub New(ByVal ip As String)
        MyBase.New(FILE_CONFIG_IPG, ip)
    End Sub

    ''' <summary>
    ''' The sixteen properties only get and set their field. Nothing checks ranges, so SaveConfig
    ''' writes back any Integer set here as it stands.
    ''' </summary>
    Public Property Com1Lec1() As Integer
        Get
            Return _com1Lec1
        End Get
        Set(ByVal value As Integer)
            _com1Lec1 = value
        End Set
    End Property

    Public Property Com2Lec1() As Integer
        Get
            Return _com2Lec1
        End Get
        Set(ByVal value As Integer)
            _com2Lec1 = value
        End Set
    End Property

    Public Property Com3Lec1() As Integer
        Get
            Return _com3Lec1
        End Get
        Set(ByVal value As Integer)
            _com3Lec1 = value
        End Set
    End Property

    Public Property Com4Lec1() As Integer
        Get
            Return _com4Lec1
        End Get
        Set(ByVal value As Integer)
            _com4Lec1 = value
        End Set
    End Property

    Public Property Com1Lec2() As Integer
        Get
            Return _com1Lec2
        End Get
        Set(ByVal value As Integer)
            _com1Lec2 = value
        End Set
    End Property

    Public Property Com2Lec2() As Integer
        Get
            Return _com2Lec2
        End Get
        Set(ByVal value As Integer)
            _com2Lec2 = value
        End Set
    End Property

    Public Property Com3Lec2() As Integer
        Get
            Return _com3Lec2
        End Get
        Set(ByVal value As Integer)
            _com3Lec2 = value
        End Set
    End Property

    Public Property Com4Lec2() As Integer
        Get
            Return _com4Lec2
        End Get
        Set(ByVal value As Integer)
            _com4Lec2 = value
        End Set
    End Property

    Public Property Com1Aff() As Integer
        Get
            Return _com1Aff
        End Get
        Set(ByVal value As Integer)
            _com1Aff = value
        End Set
    End Property

    Public Property Com2Aff() As Integer
        Get
            Return _com2Aff
        End Get
        Set(ByVal value As Integer)
            _com2Aff = value
        End Set
    End Property

    Public Property Com3Aff() As Integer
        Get
            Return _com3Aff
        End Get
        Set(ByVal value As Integer)
            _com3Aff = value
        End Set
    End Property

    Public Property Com4Aff() As Integer
        Get
            Return _com4Aff
        End Get
        Set(ByVal value As Integer)
            _com4Aff = value
        End Set
    End Property

    Public Property Com1Dap() As Integer
        Get
            Return _com1Dap
        End Get
        Set(ByVal value As Integer)
            _com1Dap = value
        End Set
    End Property

    Public Property Com2Dap() As Integer
        Get
            Return _com2Dap
        End Get
        Set(ByVal value As Integer)
            _com2Dap = value
        End Set
    End Property

    Public Property Com3Dap() As Integer
        Get
            Return _com3Dap
        End Get
        Set(ByVal value As Integer)
            _com3Dap = value
        End Set
    End Property

    Public Property Com4Dap() As Integer
        Get
            Return _com4Dap
        End Get
        Set(ByVal value As Integer)
            _com4Dap = value
        End Set
    End Property

    ''' <summary>
    ''' An empty dir keeps the current FileConfig, so the path from an earlier call or from the
    ''' constructor is reused. "D:\x\" gives "D:\x\ipg.ini" without a doubled backslash.
    ''' </summary>
    Public Function ReadConfig(Optional ByVal dir As String = "") As Boolean
        If Not dir.Equals("") Then
            Me.FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & Me.FILE_CONFIG_IPG
        End If

        Return ReadFileConfig()
    End Function

    ''' <summary>
    ''' The file is deleted and rewritten whole, so keys added to ipg.ini by other code do not
    ''' survive a save.
    ''' </summary>
    Public Sub SaveConfig(Optional ByVal dir As String = "")
        If Not dir.Equals("") Then
            Me.FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & Me.FILE_CONFIG_IPG
        End If

        MyBase.SaveConfig(GetDataToSave())
    End Sub

    Private Function ReadFileConfig() As Boolean
        Dim lines As String() = MyBase.ReadConfig()
        ' False means the file is missing or empty; a file with lines gives True even if no key is
        ' recognised.
        If lines.Length = 0 Then
            Return False
        End If

        Dim config As String()
        For Each line As String In lines
            ' The split is on every '=', so a value that contains another '=' makes three parts
            ' and the line is skipped.
            config = line.Split("=")
            ' Blank values are skipped rather than converted, so "COM1_IPG_ADR_AFF= " keeps 21
            ' instead of failing.
            If config.Length = 2 AndAlso config(1).Trim.Length > 0 Then
                ' Keys are upper-cased before matching, so "com1_ipg_adr_lec1" also works, but
                ' spaces around the key are not trimmed.
                Select Case config(0).ToUpper()
                    Case "COM1_IPG_ADR_LEC1"
                        ' The text value is converted to Integer implicitly: "12" gives 12. Text
                        ' that is not a number throws and stops the read, with the earlier fields
                        ' already changed.
                        Me._com1Lec1 = config(1)
                    Case "COM2_IPG_ADR_LEC1"
                        Me._com2Lec1 = config(1)
                    Case "COM3_IPG_ADR_LEC1"
                        Me._com3Lec1 = config(1)
                    Case "COM4_IPG_ADR_LEC1"
                        Me._com4Lec1 = config(1)
                    Case "COM1_IPG_ADR_LEC2"
                        Me._com1Lec2 = config(1)
                    Case "COM2_IPG_ADR_LEC2"
                        Me._com2Lec2 = config(1)
                    Case "COM3_IPG_ADR_LEC2"
                        Me._com3Lec2 = config(1)
                    Case "COM4_IPG_ADR_LEC2"
                        Me._com4Lec2 = config(1)
                    Case "COM1_IPG_ADR_AFF"
                        Me._com1Aff = config(1)
                    Case "COM2_IPG_ADR_AFF"
                        Me._com2Aff = config(1)
                    Case "COM3_IPG_ADR_AFF"
                        Me._com3Aff = config(1)
                    Case "COM4_IPG_ADR_AFF"
                        Me._com4Aff = config(1)
                    Case "COM1_IPG_ADR_DAP"
                        Me._com1Dap = config(1)
                    Case "COM2_IPG_ADR_DAP"
                        Me._com2Dap = config(1)
                    Case "COM3_IPG_ADR_DAP"
                        Me._com3Dap = config(1)
                    Case "COM4_IPG_ADR_DAP"
                        Me._com4Dap = config(1)
                End Select
            End If
        Next
        ' Unknown keys fall through the Select and are ignored.
        Return True
    End Function

    Private Function GetDataToSave() As String
        Dim strBuf As New StringBuilder()

        ' Each value is written with Integer.ToString, which ReadFileConfig converts back, so
        ' saving and then reading gives the same numbers.
        strBuf.AppendLine("COM1_IPG_ADR_LEC1=" & Me._com1Lec1.ToString())
        strBuf.AppendLine("COM2_IPG_ADR_LEC1=" & Me._com2Lec1.ToString())
        strBuf.AppendLine("COM3_IPG_ADR_LEC1=" & Me._com3Lec1.ToString())
        strBuf.AppendLine("COM4_IPG_ADR_LEC1=" & Me._com4Lec1.ToString())
        strBuf.AppendLine("COM1_IPG_ADR_LEC2=" & Me._com1Lec2.ToString())
        strBuf.AppendLine("COM2_IPG_ADR_LEC2=" & Me._com2Lec2.ToString())
        strBuf.AppendLine("COM3_IPG_ADR_LEC2=" & Me._com3Lec2.ToString())
        strBuf.AppendLine("COM4_IPG_ADR_LEC2=" & Me._com4Lec2.ToString())
        strBuf.AppendLine("COM1_IPG_ADR_AFF=" & Me._com1Aff.ToString())
        strBuf.AppendLine("COM2_IPG_ADR_AFF=" & Me._com2Aff.ToString())
        strBuf.AppendLine("COM3_IPG_ADR_AFF=" & Me._com3Aff.ToString())
        strBuf.AppendLine("COM4_IPG_ADR_AFF=" & Me._com4Aff.ToString())
        strBuf.AppendLine("COM1_IPG_ADR_DAP=" & Me._com1Dap.ToString())
        strBuf.AppendLine("COM2_IPG_ADR_DAP=" & Me._com2Dap.ToString())
        strBuf.AppendLine("COM3_IPG_ADR_DAP=" & Me._com3Dap.ToString())
        strBuf.AppendLine("COM4_IPG_ADR_DAP=" & Me._com4Dap.ToString())

        Return strBuf.ToString()
    End Function

End Class
