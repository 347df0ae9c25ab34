' Keeps the role assigned to each of four serial ports and stores it in com.ini. Each port is
' written twice: once as a COMn line in EnumCom terms and once as a TS_COMn line with the exact
' EnumTSCom value. Reading accepts both key sets in file order, so in a saved file the TS_COMn
' lines, which come later, decide the final value. An optional folder repoints FileConfig before
' the base class reads or writes.
Imports System.Text

Public Class FileConfigCom
    Inherits FileConfigBase

    Public Const FILE_CONFIG_COM As String = "com.ini"

    ''' <summary>
    ''' These are the names used by COMn lines. The numbers 0 to 5 match EnumTSCom, except that 3 is
    ''' TRANSPARENT here and IMPRIMANTE_TG2460 there.
    ''' </summary>
    Public Enum EnumCom
        RIEN = 0
        LEC232 = 1
        LORDALIN = 2
        TRANSPARENT = 3
        IPG = 4
        LOG = 5
    End Enum

    Public Enum EnumTSCom
        RIEN = 0
        LEC232 = 1
        LORDALIN = 2
        IMPRIMANTE_TG2460 = 3
        IPG = 4
        LOG = 5
    End Enum

    ''' <summary>
    ''' All four ports start as RIEN and keep that value when no line for them is read.
    ''' </summary>
    Private _com1 As EnumTSCom = EnumTSCom.RIEN
    Private _com2 As EnumTSCom = EnumTSCom.RIEN
    Private _com3 As EnumTSCom = EnumTSCom.RIEN
    Private _com4 As EnumTSCom = EnumTSCom.RIEN


    Public Sub New()
        Me.new("")
    End Sub

    Public Sub New(ByVal ip As String)
        MyBase.new(FILE_CONFIG_COM, ip)
    End Sub

    Public Property COM1() As EnumTSCom
        Get
            Return _com1
        End Get
        Set(ByVal value As EnumTSCom)
            _com1 = value
        End Set
    End Property

    Public Property COM2() As EnumTSCom
        Get
            Return _com2
        End Get
        Set(ByVal value As EnumTSCom)
            _com2 = value
        End Set
    End Property

    Public Property COM3() As EnumTSCom
        Get
            Return _com3
        End Get
        Set(ByVal value As EnumTSCom)
            _com3 = value
        End Set
    End Property

    Public Property COM4() As EnumTSCom
        Get
            Return _com4
        End Get
        Set(ByVal value As EnumTSCom)
            _com4 = value
        End Set
    End Property

    Public Function ReadConfig(Optional ByVal dir As String = "") As Boolean
        If Not dir.Equals("") Then
            Me.FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & Me.FILE_CONFIG_COM
        End If

        Return ReadFileConfig()
    End Function

    Public Sub SaveConfig(Optional ByVal dir As String = "")
        If Not dir.Equals("") Then
            Me.FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & Me.FILE_CONFIG_COM
        End If

        MyBase.SaveConfig(GetDataToSave())
    End Sub

    ''' <summary>
    ''' Returns False only when the file is missing or empty; otherwise it returns True even if no
    ''' key matched.
    ''' </summary>
    Private Function ReadFileConfig() As Boolean
        Dim lines As String() = MyBase.ReadConfig()
        If lines.Length = 0 Then
            Return False
        End If

        Dim config As String()
        For Each line As String In lines
            config = line.Split("=")
            ' Lines with an empty or blank value are skipped, so "COM2=" leaves the port
            ' unchanged.
            If config.Length = 2 AndAlso config(1).Trim.Length > 0 Then
                Select Case config(0).ToUpper()

                    Case "COM1"
                        ' Enum.Parse takes a member name or a number, is case-sensitive and throws
                        ' on an unknown name. The EnumCom result is stored by its number, so "LOG"
                        ' gives EnumTSCom.LOG.
                        Me._com1 = System.Enum.Parse(GetType(EnumCom), config(1))
                    Case "COM2"
                        Me._com2 = System.Enum.Parse(GetType(EnumCom), config(1))
                    Case "COM3"
                        Me._com3 = System.Enum.Parse(GetType(EnumCom), config(1))
                    Case "COM4"
                        Me._com4 = System.Enum.Parse(GetType(EnumCom), config(1))

                    Case "TS_COM1"
                        Me._com1 = System.Enum.Parse(GetType(EnumTSCom), config(1))
                    Case "TS_COM2"
                        Me._com2 = System.Enum.Parse(GetType(EnumTSCom), config(1))
                    Case "TS_COM3"
                        Me._com3 = System.Enum.Parse(GetType(EnumTSCom), config(1))
                    Case "TS_COM4"
                        Me._com4 = System.Enum.Parse(GetType(EnumTSCom), config(1))

                End Select
            End If
        Next
        Return True
    End Function

    Private Function GetDataToSave() As String
        Dim strBuf As New StringBuilder()

        'pour ne plus utiliser cette option, on force le mode TRANSPARENT pour ne pas affecter le DLL6000
        If Me._com1 = EnumTSCom.IMPRIMANTE_TG2460 Then
            strBuf.AppendLine("COM1=" & EnumCom.TRANSPARENT.ToString())
        Else
            strBuf.AppendLine("COM1=" & Me._com1.ToString())
        End If
        If Me._com2 = EnumTSCom.IMPRIMANTE_TG2460 Then
            strBuf.AppendLine("COM2=" & EnumCom.TRANSPARENT.ToString())
        Else
            strBuf.AppendLine("COM2=" & Me._com2.ToString())
        End If
        If Me._com3 = EnumTSCom.IMPRIMANTE_TG2460 Then
            strBuf.AppendLine("COM3=" & EnumCom.TRANSPARENT.ToString())
        Else
            strBuf.AppendLine("COM3=" & Me._com3.ToString())
        End If
        If Me._com4 = EnumTSCom.IMPRIMANTE_TG2460 Then
            strBuf.AppendLine("COM4=" & EnumCom.TRANSPARENT.ToString())
        Else
            strBuf.AppendLine("COM4=" & Me._com4.ToString())
        End If

        ' For a port set to IMPRIMANTE_TG2460, the file holds COM1=TRANSPARENT and later
        ' TS_COM1=IMPRIMANTE_TG2460. On reading, the first line sets value 3 and the second sets
        ' the same member by name, so the setting survives a save and reload.
        strBuf.AppendLine("TS_COM1=" & Me._com1.ToString())
        strBuf.AppendLine("TS_COM2=" & Me._com2.ToString())
        strBuf.AppendLine("TS_COM3=" & Me._com3.ToString())
        strBuf.AppendLine("TS_COM4=" & Me._com4.ToString())

        Return strBuf.ToString()
    End Function

End Class
