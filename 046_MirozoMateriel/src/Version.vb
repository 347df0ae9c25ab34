''' <summary>
''' Asks the device under code "V" for its hardware version, software version or information text,
''' using sub-code H, S or I. The protected constructor reads a received command's lowercase reply
''' codes to learn which of the three was answered. It stores the reply text in the matching
''' property and leaves the other two empty.
''' </summary>
Public Class Version
    Inherits Commande

    Private _VersionHard As String = ""
    Private _VersionSoft As String = ""
    Private _Infos As String = ""
    Private _SousFonction As EnumSousFonction

    Public Enum EnumSousFonction
        HARDWARE
        SOFTWARE
        INFOS
    End Enum

    Public Property VersionHard As String
        Get
            Return _VersionHard
        End Get
        Set(value As String)
            _VersionHard = value
        End Set
    End Property

    Public Property VersionSoft As String
        Get
            Return _VersionSoft
        End Get
        Set(value As String)
            _VersionSoft = value
        End Set
    End Property

    Public Property Infos As String
        Get
            Return _Infos
        End Get
        Set(value As String)
            _Infos = value
        End Set
    End Property

    Public ReadOnly Property SousFonction As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property

    Public Sub New(sousFonction As EnumSousFonction)
        MyBase.New("V")

        ' Each letter here is matched in lowercase by the parsing constructor when the reply comes
        ' back.
        Select Case sousFonction
            Case EnumSousFonction.HARDWARE
                CsfSend = "H"
            Case EnumSousFonction.SOFTWARE
                CsfSend = "S"
            Case EnumSousFonction.INFOS
                CsfSend = "I"
        End Select

        Fonction = EnumFonction.VERSION
        _SousFonction = sousFonction
    End Sub

    Protected Friend Sub New(c As Commande)
        c.Fonction = EnumFonction.VERSION
        ' Only replies starting with lowercase "v" are recognised. Any other pair leaves
        ' _SousFonction at HARDWARE, the enum's zero value, with all three strings empty.
        If c.CfReceive = "v" AndAlso c.CsfReceive = "h" Then
            _SousFonction = EnumSousFonction.HARDWARE
            _VersionHard = c.GetMessage
        ElseIf c.CfReceive = "v" AndAlso c.CsfReceive = "s" Then
            _SousFonction = EnumSousFonction.SOFTWARE
            _VersionSoft = c.GetMessage
        ElseIf c.CfReceive = "v" AndAlso c.CsfReceive = "i" Then
            _SousFonction = EnumSousFonction.INFOS
            _Infos = c.GetMessage
        End If
    End Sub

End Class
