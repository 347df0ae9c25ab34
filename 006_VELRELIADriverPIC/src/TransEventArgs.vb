' Event data for a frame received from a CartePIC, optionally carrying a decoded card and a remote
' command. The three shorter constructors chain to the five-argument one, filling missing text
' with "" and the command with Telecommand.Nothing.
#Region " TransEventArgs "

Public Class TransEventArgs
    Inherits System.EventArgs

    ''' <summary>
    ''' [Nothing] is bracketed because Nothing is a VB keyword; it is the default and means no
    ''' remote command.
    ''' </summary>
    Public Enum Telecommand
        AnnuleDernierPassage
        BloquageBorne
        CarteOubliee
        Forcage
        [Nothing]
    End Enum

    Private _PIC As CartePIC
    Private _Trame As String
    Private _CarteDecodee As String = ""
    Private _Telecommande As Telecommand = Telecommand.Nothing

    Public Sub New(ByVal curentPIC As CartePIC, ByVal TrameReceive As String)
        Me.New(curentPIC, TrameReceive, "", "", Telecommand.Nothing)
    End Sub

    Public Sub New(ByVal curentPIC As CartePIC, ByVal TrameReceive As String, ByVal CmdTelecommande As Telecommand)
        Me.New(curentPIC, TrameReceive, "", "", CmdTelecommande)
    End Sub

    Public Sub New(ByVal curentPIC As CartePIC, ByVal TrameReceive As String, ByVal CarteBrute As String, ByVal CarteDecodee As String)
        Me.New(curentPIC, TrameReceive, CarteBrute, CarteDecodee, Telecommand.Nothing)
    End Sub

    Public Sub New(ByVal curentPIC As CartePIC, ByVal TrameReceive As String, ByVal CarteBrute As String, _
                   ByVal CarteDecodee As String, ByVal CmdTelecommande As Telecommand)
        _PIC = curentPIC
        _Trame = TrameReceive
        _CarteDecodee = CarteDecodee
        _Telecommande = CmdTelecommande
    End Sub

    Public Property PIC() As CartePIC
        Get
            Return _PIC
        End Get
        Set(ByVal Value As CartePIC)
            _PIC = Value
        End Set
    End Property

    Public Property Trame() As String
        Get
            Return _Trame
        End Get
        Set(ByVal Value As String)
            _Trame = Value
        End Set
    End Property

    Public Property CarteDecodee() As String
        Get
            Return _CarteDecodee
        End Get
        Set(ByVal value As String)
            _CarteDecodee = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only property without a setter: the command is fixed at construction, while
    ''' handlers can change PIC, Trame and CarteDecodee.
    ''' </summary>
    Public ReadOnly Property Telecommande() As Telecommand
        Get
            Return _Telecommande
        End Get
    End Property
End Class

#End Region
