''' <summary>
''' Raised for card reader traffic. ServeurMirozo handles it to advance the firmware update one step
''' at a time.
''' </summary>
Public Class LecteurLordalinEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Every field is set once in the constructor and then only read; nothing checks the arguments,
    ''' so a Nothing passed in is returned unchanged by the matching property.
    ''' </summary>
    Private _Commande As Materiel.Commande
    Private _IPAddress As String
    Private _LecLordalin As Materiel.LecteurLordalin

    Public Sub New(ByVal cmd As Materiel.Commande, ByVal ipAddress As String, ByVal lecLordalin As Materiel.LecteurLordalin)
        _Commande = cmd
        Me._IPAddress = ipAddress
        Me._LecLordalin = lecLordalin
    End Sub

    Public ReadOnly Property GetCommande() As Materiel.Commande
        Get
            Return Me._Commande
        End Get
    End Property

    Public ReadOnly Property GetIpAddress() As String
        Get
            Return Me._IPAddress
        End Get
    End Property

    Public ReadOnly Property GetLecteurLordalin() As Materiel.LecteurLordalin
        Get
            Return Me._LecLordalin
        End Get
    End Property
End Class

''' <summary>
''' ServeurMirozo builds these with the decoded command and the client's address text taken from its
''' IPEndPoint, or with the exit command at the end of a firmware update.
''' </summary>
Public Class ReceiveEventArgs
    Inherits EventArgs

    Private _Commande As Materiel.Commande
    Private _IPAddress As String

    Public Sub New(ByVal cmd As Materiel.Commande, ByVal ipAddress As String)
        _Commande = cmd
        Me._IPAddress = ipAddress
    End Sub

    Public ReadOnly Property GetCommande() As Materiel.Commande
        Get
            Return Me._Commande
        End Get
    End Property

    Public ReadOnly Property GetIpAddress() As String
        Get
            Return Me._IPAddress
        End Get
    End Property
End Class

''' <summary>
''' The one-argument constructor leaves Ip as an empty string and Cmd as Nothing; the three-argument
''' constructor runs it first and then overwrites both.
''' </summary>
Public Class EndCommandEventArgs
    Inherits EventArgs

    Private _Id As Integer
    Private _Ip As String = ""
    Private _Commande As Materiel.Commande = Nothing

    Public Sub New(ByVal id As Integer)
        Me._Id = id
    End Sub

    Public Sub New(ByVal id As Integer, ByVal cmd As Materiel.Commande, ByVal ip As String)
        Me.New(id)
        _Commande = cmd
        Me._Ip = ip
    End Sub

    Public ReadOnly Property Id() As Integer
        Get
            Return _Id
        End Get
    End Property

    Public ReadOnly Property Ip() As String
        Get
            Return Me._Ip
        End Get
    End Property

    Public ReadOnly Property Cmd() As Materiel.Commande
        Get
            Return Me._Commande
        End Get
    End Property
End Class

''' <summary>
''' The constructors take Value as Integer and widen it to Long. TraitementLecteurLordalin passes
''' LenDatasFirmware minus DatasFirmware.Count, so with 1000 and 250 Value is 750 and MaxValue is
''' 1000.
''' </summary>
Public Class ProgressEventArgs
    Inherits EventArgs

    Private _maxValue As Long
    Private _value As Long = 0
    Private _fileName As String

    Public Sub New(ByVal value As Integer, ByVal maxValue As Long)
        ' This two-argument form passes an empty string, so FileName is never Nothing when it is
        ' used.
        Me.New(value, maxValue, "")
    End Sub

    Public Sub New(ByVal value As Integer, ByVal maxValue As Long, ByVal fileName As String)
        Me._value = value
        Me._maxValue = maxValue
        Me._fileName = fileName
    End Sub

    Public ReadOnly Property MaxValue() As Long
        Get
            Return Me._maxValue
        End Get
    End Property

    Public ReadOnly Property Value() As Long
        Get
            Return Me._value
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            Return Me._fileName
        End Get
    End Property
End Class
