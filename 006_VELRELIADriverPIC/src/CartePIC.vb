' Holds the configuration and runtime state of one PIC card: its address, kind, reader type,
' program and version, links to other cards, label, state, error counter and polling settings.
' Each member is a plain field behind a get/set property with no validation, so callers must keep
' the values consistent. The only computed member is LibelleAdresse, which joins the label and the
' address for display. The nested enums give the card kinds, the card states and the applications
' of a display card.
Imports VELRELIA.Global
Imports System

Public Class CartePIC
    ''' <summary>
    ''' Independent of _Etat: a new card starts with Active False but Etat Actif, and nothing in
    ''' this class keeps the two in step.
    ''' </summary>
    Private _Active As Boolean = False
    Private _Adresse As Integer
    ''' <summary>
    ''' With no initializer, this starts at Lecteur, the member with value 0.
    ''' </summary>
    Private _Type As TypePIC
    Private _TypeLetter As String
    Private _TypeLecteurAcces As TypeLecteur
    Private _Hybride As Boolean
    Private _Programme As String
    Private _Version As String

    ''' <summary>
    ''' Links to other cards are kept as integers, not as CartePIC references.
    ''' </summary>
    Private _Afficheur As Integer
    Private _LecteurAssocie2 As Integer
    Private _LecteurAssocie3 As Integer
    Private _Imprimante As Integer
    Private _Totalisateur As Integer
    Private _Application As String

    Private _Libelle As String
    Private _Etat As EtatPIC = EtatPIC.Actif
    Private _Borne As Integer
    ''' <summary>
    ''' Only stored here. Nothing in this class increments or resets it.
    ''' </summary>
    Private _CompteurErreur As Integer
    Private _ScutOutPeriode As Integer
    Private _CycleInterrogation As Integer
    ''' <summary>
    ''' The last three names are aliases: PIC and Clavier have the value of Lecteur, and GRAPHIQUE
    ''' has that of Afficheur. So they compare equal, and ToString on such a value may return either
    ''' name.
    ''' </summary>
    Public Enum TypePIC
        Lecteur
        Afficheur
        Totalisateur
        Depileur ' DES DEUX OFFREURS EN SERIE
        DAP
        ' Noms employés par Verif2 (081, autre version)
        PIC = Lecteur
        Clavier = Lecteur
        GRAPHIQUE = Afficheur
    End Enum
    ''' <summary>
    ''' Active is an alias of Actif, so both names give the same stored value.
    ''' </summary>
    Public Enum EtatPIC
        Inactif
        Actif
        HS
        Active = Actif
    End Enum

    ''' <summary>
    ''' Applications d'une carte afficheur (Application de la carte), qui choisissent le message de
    ''' veille (SetMessageVeille).
    ''' </summary>
    Public Class TypeApplication
        ''' <summary>
        ''' Each member takes its numeric value from an Appli member, so a value can be cast between
        ''' the two enums without changing the number.
        ''' </summary>
        Public Enum Afficheur
            Standard = Appli.Self
            Reservation = Appli.Reservation
            Photocopieur = Appli.Photocopie
            Photocopieur_ScanOpaque = Appli.Copie
            ConsultationSolde = Appli.Consultation
        End Enum
    End Class

    Public Property Active() As Boolean
        Get
            Return _Active
        End Get
        Set(ByVal Value As Boolean)
            _Active = Value

        End Set
    End Property
    Public Property Adresse() As Integer
        Get
            Return _Adresse
        End Get
        Set(ByVal Value As Integer)
            _Adresse = Value

        End Set
    End Property
    Public Property Type() As TypePIC
        Get
            Return _Type
        End Get
        Set(ByVal Value As TypePIC)
            _Type = Value

        End Set
    End Property
    Public Property TypeLetter() As String
        Get
            Return _TypeLetter
        End Get
        Set(ByVal Value As String)
            _TypeLetter = Value

        End Set
    End Property
    Public Property TypeLecteurAcces() As TypeLecteur
        Get
            Return _TypeLecteurAcces
        End Get
        Set(ByVal Value As TypeLecteur)
            _TypeLecteurAcces = Value
        End Set
    End Property
    Public Property Hybride() As Boolean
        Get
            Return _Hybride
        End Get
        Set(ByVal Value As Boolean)
            _Hybride = Value

        End Set
    End Property
    Public Property Programme() As String
        Get
            Return _Programme
        End Get
        Set(ByVal Value As String)
            _Programme = Value

        End Set
    End Property
    Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal Value As String)
            _Version = Value

        End Set
    End Property
    Public Property Afficheur() As Integer
        Get
            Return _Afficheur
        End Get
        Set(ByVal Value As Integer)
            _Afficheur = Value
        End Set
    End Property
    Public Property LecteurAssocie2() As Integer
        Get
            Return _LecteurAssocie2
        End Get
        Set(ByVal Value As Integer)
            _LecteurAssocie2 = Value

        End Set
    End Property
    Public Property LecteurAssocie3() As Integer
        Get
            Return _LecteurAssocie3
        End Get
        Set(ByVal Value As Integer)
            _LecteurAssocie3 = Value

        End Set
    End Property
    Public Property Imprimante() As Integer
        Get
            Return _Imprimante
        End Get
        Set(ByVal Value As Integer)
            _Imprimante = Value

        End Set
    End Property
    Public Property Totalisateur() As Integer
        Get
            Return _Totalisateur
        End Get
        Set(ByVal Value As Integer)
            _Totalisateur = Value

        End Set
    End Property
    Public Property Application() As String
        Get
            Return _Application
        End Get
        Set(ByVal Value As String)
            _Application = Value

        End Set
    End Property
    ''' <summary>
    ''' Example: Libelle "Entrée" and Adresse 12 give "Entrée (12) " with a trailing space. If
    ''' Libelle was never set, the VB &amp; operator treats Nothing as empty and gives " (12) ".
    ''' </summary>
    ReadOnly Property LibelleAdresse() As String
        Get
            Return _Libelle & " (" & _Adresse & ") "
        End Get

    End Property
    Public Property Libelle() As String
        Get
            Return _Libelle
        End Get
        Set(ByVal Value As String)
            _Libelle = Value

        End Set
    End Property

    Public Property Etat() As EtatPIC
        Get
            Return _Etat
        End Get
        Set(ByVal Value As EtatPIC)
            _Etat = Value

        End Set
    End Property
    Public Property Borne() As Integer
        Get
            Return _Borne
        End Get
        Set(ByVal Value As Integer)
            _Borne = Value

        End Set
    End Property
    Public Property CompteurErreur() As Integer
        Get
            Return _CompteurErreur
        End Get
        Set(ByVal Value As Integer)
            _CompteurErreur = Value

        End Set
    End Property
    Public Property ScutOutPeriode() As Integer
        Get
            Return _ScutOutPeriode
        End Get
        Set(ByVal Value As Integer)
            _ScutOutPeriode = Value

        End Set
    End Property
    Public Property CycleInterrogation() As Integer
        Get
            Return _CycleInterrogation
        End Get
        Set(ByVal Value As Integer)
            _CycleInterrogation = Value

        End Set
    End Property
End Class
