''' <summary>
''' Holds the parameters used to read one badge type: the key type, the block number, the password,
''' the first and last positions of the read range, and an inverse flag. Key A and key B carry the
''' values 60 and 61 hex. Unset fields keep their defaults: INCONNU, key A, range 0 to 15, not
''' inverse, empty password and block 0. Each constructor sets only its own subset of fields. The
''' properties read and write the fields with no checks.
''' </summary>
Public Class ConfigBadge

    Public Enum TypeBadge
        INCONNU
        VELRELIA
        GRAND_EST
        OCCITANIE
        AURA
        MIFARE
        AUTRE_CSN
        VELRELIA_CSN
        KORRIGO
    End Enum

    Public Enum TypeClef
        A = &H60
        B = &H61
    End Enum

#Region "Attributs"

    Private _TypeBadge As TypeBadge = TypeBadge.INCONNU
    Private _TypeClef As TypeClef = TypeClef.A
    Private _DebutLecture As Integer = 0
    Private _FinLecture As Integer = 15
    Private _IsInverse As Boolean = False
    Private _MotDePasse As String = ""
    Private _NumBloc As Integer = 0

#End Region

    Public Sub New()
    End Sub

    Public Sub New(typeBadge As TypeBadge, debutLecture As Integer, finLecture As Integer, inverse As Boolean)
        _TypeBadge = typeBadge
        _DebutLecture = debutLecture
        _FinLecture = finLecture
        _IsInverse = inverse
    End Sub

    Public Sub New(typeBadge As TypeBadge, inverse As Boolean)
        _TypeBadge = typeBadge
        _IsInverse = inverse
    End Sub

    Public Sub New(typeBadge As TypeBadge, numBloc As Integer, motDePasse As String, clef As TypeClef, debutLecture As Integer, finLecture As Integer, inverse As Boolean)
        _TypeBadge = typeBadge
        _NumBloc = numBloc
        _MotDePasse = motDePasse
        _TypeClef = clef
        _DebutLecture = debutLecture
        _FinLecture = finLecture
        _IsInverse = inverse
    End Sub

#Region "Accesseurs"

    Public Property BadgeType As TypeBadge
        Get
            Return _TypeBadge
        End Get
        Set(ByVal Value As TypeBadge)
            _TypeBadge = Value
        End Set
    End Property

    Public Property Clef As TypeClef
        Get
            Return _TypeClef
        End Get
        Set(ByVal Value As TypeClef)
            _TypeClef = Value
        End Set
    End Property

    Public Property DebutLecture As Integer
        Get
            Return _DebutLecture
        End Get
        Set(ByVal Value As Integer)
            _DebutLecture = Value
        End Set
    End Property

    Public Property FinLecture As Integer
        Get
            Return _FinLecture
        End Get
        Set(ByVal Value As Integer)
            _FinLecture = Value
        End Set
    End Property

    Public Property IsInverse As Boolean
        Get
            Return _IsInverse
        End Get
        Set(ByVal Value As Boolean)
            _IsInverse = Value
        End Set
    End Property

    Public Property MotDePasse As String
        Get
            Return _MotDePasse
        End Get
        Set(ByVal Value As String)
            _MotDePasse = Value
        End Set
    End Property

    Public Property NumBloc As Integer
        Get
            Return _NumBloc
        End Get
        Set(ByVal Value As Integer)
            _NumBloc = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns a new instance on each call, so callers may change it. Only VELRELIA, OCCITANIE and
    ''' GRAND_EST carry a block and password. AURA and AUTRE_CSN set the inverse flag, and AUTRE_CSN
    ''' reads 0 to 6 rather than 0 to 3. VELRELIA_CSN and INCONNU fall to the default with range 0 to
    ''' 15.
    ''' </summary>
    Public Shared Function GetConfig(ByVal TypeB As TypeBadge) As ConfigBadge
        Select Case TypeB
            Case TypeBadge.VELRELIA
                Return New ConfigBadge(TypeBadge.VELRELIA, 20, "<CLE_BADGE_VELRELIA>", TypeClef.A, 0, 3, False)
            Case TypeBadge.OCCITANIE
                Return New ConfigBadge(TypeBadge.OCCITANIE, 4, "<CLE_BADGE_OCCITANIE>", TypeClef.A, 0, 3, False)
            Case TypeBadge.GRAND_EST
                Return New ConfigBadge(TypeBadge.GRAND_EST, 1, "<CLE_BADGE_GRAND_EST>", TypeClef.A, 0, 3, False)
            Case TypeBadge.AURA
                Return New ConfigBadge(TypeBadge.AURA, 0, 3, True)
            Case TypeBadge.MIFARE
                Return New ConfigBadge(TypeBadge.MIFARE, 0, 3, False)
            Case TypeBadge.KORRIGO
                Return New ConfigBadge(TypeBadge.KORRIGO, 0, 3, False)
            Case TypeBadge.AUTRE_CSN
                Return New ConfigBadge(TypeBadge.AUTRE_CSN, 0, 6, True)
            Case Else
                Return New ConfigBadge(TypeBadge.INCONNU, False)
        End Select
    End Function

End Class
