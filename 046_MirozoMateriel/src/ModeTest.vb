''' <summary>
''' Builds the test-mode command under code "J". The parameterless constructor uses sub-code "F" to
''' switch it off, and the other uses "O" with an IP and a timeout. The protected constructor
''' instead reads which state a received command reports.
''' </summary>
Public Class ModeTest
    Inherits Commande

    Private _TimeOut As Integer = 0
    Private _Ip As String = ""
    Private _SousFonction As EnumSousFonction

    ''' <summary>
    ''' Timeout en minutes
    ''' </summary>
    Public ReadOnly Property TimeOut As Integer
        Get
            Return _TimeOut
        End Get
    End Property

    Public ReadOnly Property Ip As String
        Get
            Return _Ip
        End Get
    End Property

    Public ReadOnly Property SousFonction As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property

    Public Sub New()
        MyBase.New("J", "F")
        Fonction = EnumFonction.MODE_TEST
        _SousFonction = EnumSousFonction.MODE_TEST_OFF
    End Sub

    Public Sub New(ip As String, timeOut As Integer)
        MyBase.New("J", "O")
        Fonction = EnumFonction.MODE_TEST
        _SousFonction = EnumSousFonction.MODE_TEST_ON
        _Ip = ip
        _TimeOut = timeOut
    End Sub

    Protected Friend Sub New(c As Commande)
        c.Fonction = EnumFonction.MODE_TEST
        ' Lowercase "j"/"o" means ON, and "j"/"f" or uppercase "J"/"F" means OFF. Any other pair
        ' leaves _SousFonction at MODE_TEST_ON, the enum's zero default.
        If c.CfReceive = "j" AndAlso c.CsfReceive = "o" Then
            _SousFonction = EnumSousFonction.MODE_TEST_ON
        ElseIf c.CfReceive = "j" AndAlso c.CsfReceive = "f" OrElse c.CfReceive = "J" AndAlso c.CsfReceive = "F" Then
            _SousFonction = EnumSousFonction.MODE_TEST_OFF
        End If
    End Sub

    Public Overrides Function GetBytes() As Byte()
        Dim message As String = ""
        Select Case _SousFonction
            Case EnumSousFonction.MODE_TEST_ON
                ' Only ON carries a payload, so timeout 5 gives "<ip>;5". OFF passes an empty
                ' message to GetDatas.
                message = Me._Ip & ";" & Me._TimeOut
        End Select
        Return Me.GetDatas(Me.CfSend, Me.CsfSend, System.Text.Encoding.Default.GetBytes(message))
    End Function

    Public Enum EnumSousFonction
        MODE_TEST_ON
        MODE_TEST_OFF
    End Enum

End Class
