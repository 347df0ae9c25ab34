''' <summary>
''' Plain holder for the lifting unit outputs, filled by EtatDAPEventArgs from frame characters 4
''' and 5. Every flag defaults to False.
''' </summary>
Public Class SortiesDAP

    Private _Buzzer As Boolean = False
    Private _MarcheMoteur As Boolean = False
    Private _Frein As Boolean = False
    Private _Descente As Boolean = False
    Private _Montee As Boolean = False

    Public Property Buzzer() As Boolean
        Get
            Return _Buzzer
        End Get
        Set(ByVal Value As Boolean)
            _Buzzer = Value
        End Set
    End Property

    Public Property MarcheMoteur() As Boolean
        Get
            Return _MarcheMoteur
        End Get
        Set(ByVal Value As Boolean)
            _MarcheMoteur = Value
        End Set
    End Property

    Public Property Frein() As Boolean
        Get
            Return _Frein
        End Get
        Set(ByVal Value As Boolean)
            _Frein = Value
        End Set
    End Property

    Public Property Descente() As Boolean
        Get
            Return _Descente
        End Get
        Set(ByVal Value As Boolean)
            _Descente = Value
        End Set
    End Property

    Public Property Montee() As Boolean
        Get
            Return _Montee
        End Get
        Set(ByVal Value As Boolean)
            _Montee = Value
        End Set
    End Property

End Class
