''' <summary>
''' Badge reading settings for one badge type. The fields start as the default constructor leaves
''' them: type INCONNU, key A, reading from 0 to 15, not inverted, empty password and block 0.
''' </summary>
Public Class ConfigBadge
    Private _TypeBadge As TypeBadge = TypeBadge.INCONNU
    Private _TypeClef As TypeClef = TypeClef.A
    Private _DebutLecture As Integer = 0
    Private _FinLecture As Integer = 15
    Private _IsInverse As Boolean = False
    Private _MotDePasse As String = ""
    Private _NumBloc As Integer = 0

    Sub New()
    End Sub

    ''' <summary>
    ''' This keeps block 0, an empty password and key A, so it suits types read without a block or
    ''' key.
    ''' </summary>
    Sub New(ByVal typeBadge As TypeBadge, ByVal debutLecture As Integer, ByVal finLecture As Integer, ByVal inverse As Boolean)
        _TypeBadge = typeBadge
        _DebutLecture = debutLecture
        _FinLecture = finLecture
        _IsInverse = inverse
    End Sub

    'Non AURA/AUTRES CSN
    Sub New(ByVal typeBadge As TypeBadge, ByVal inverse As Boolean)
        ' This keeps the default reading range of 0 to 15.
        _TypeBadge = typeBadge
        _IsInverse = inverse
    End Sub

    Sub New(ByVal typeBadge As TypeBadge, ByVal numBloc As Integer, ByVal motDePasse As String, ByVal clef As TypeClef, ByVal debutLecture As Integer, _
            ByVal finLecture As Integer, ByVal inverse As Boolean)
        _TypeBadge = typeBadge
        _NumBloc = numBloc
        _MotDePasse = motDePasse
        _TypeClef = clef
        _DebutLecture = debutLecture
        _FinLecture = finLecture
        _IsInverse = inverse
    End Sub


    ''' <summary>
    ''' The values are character codes: A is 96 and B is 97.
    ''' </summary>
    Public Enum TypeClef
        A = Asc("`"c)
        B = Asc("a"c)
    End Enum

    Public Enum TypeBadge As Integer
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

    Public Property BadgeType() As TypeBadge
        Get
            Return _TypeBadge
        End Get
        Set(ByVal value As TypeBadge)
            _TypeBadge = value
        End Set
    End Property

    Public Property Clef() As TypeClef
        Get
            Return _TypeClef
        End Get
        Set(ByVal value As TypeClef)
            _TypeClef = value
        End Set
    End Property

    Public Property DebutLecture() As Integer
        Get
            Return _DebutLecture
        End Get
        Set(ByVal value As Integer)
            _DebutLecture = value
        End Set
    End Property

    Public Property FinLecture() As Integer
        Get
            Return _FinLecture
        End Get
        Set(ByVal value As Integer)
            _FinLecture = value
        End Set
    End Property

    Public Property IsInverse() As Boolean
        Get
            Return _IsInverse
        End Get
        Set(ByVal value As Boolean)
            _IsInverse = value
        End Set
    End Property

    Public Property MotDePasse() As String
        Get
            Return _MotDePasse
        End Get
        Set(ByVal value As String)
            _MotDePasse = value
        End Set
    End Property

    Public Property NumBloc() As Integer
        Get
            Return _NumBloc
        End Get
        Set(ByVal value As Integer)
            _NumBloc = value
        End Set
    End Property

    ''' <summary>
    ''' This returns a new instance on every call, so a caller may change it without affecting later
    ''' calls.
    ''' </summary>
    Public Shared Function GetConfig(ByVal TypeB As TypeBadge) As ConfigBadge
        Select Case TypeB
            ' The types with a block, password and key all read from 0 to 3 with no inversion.
            Case TypeBadge.VELRELIA 'Inutilisé
                Return New ConfigBadge(TypeBadge.VELRELIA, 20, "XXXXXXXXXXXX", TypeClef.A, 0, 3, False)
            Case TypeBadge.OCCITANIE
                Return New ConfigBadge(TypeBadge.OCCITANIE, 4, "YYYYYYYYYYYY", TypeClef.A, 0, 3, False)
            Case TypeBadge.GRAND_EST
                Return New ConfigBadge(TypeBadge.GRAND_EST, 1, "ZZZZZZZZZZZZ", TypeClef.A, 0, 3, False)
            Case TypeBadge.AURA
                Return New ConfigBadge(TypeBadge.AURA, 0, 3, True)
            Case TypeBadge.MIFARE
                Return New ConfigBadge(TypeBadge.MIFARE, 0, 3, False)
            Case TypeBadge.KORRIGO
                Return New ConfigBadge(TypeBadge.KORRIGO, 0, 3, False)
            ' This is the only type read from 0 to 6; it and AURA are the inverted types.
            Case TypeBadge.AUTRE_CSN
                Return New ConfigBadge(TypeBadge.AUTRE_CSN, 0, 6, True)
            ' INCONNU and VELRELIA_CSN land here, so the result reports INCONNU rather than the type
            ' asked for.
            Case Else
                Return New ConfigBadge(TypeBadge.INCONNU, False)
        End Select
    End Function

End Class
