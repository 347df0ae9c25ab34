''' <summary>
''' Holds one snapshot of the DAP control's input signals as plain Boolean flags, each False until
''' set. EtatDAPEventArgs.AnalyseTrame creates a new instance for every received frame. It fills
''' each flag from one bit of the frame's four status characters, and ten of the fourteen flags go
''' through Not. The setters store the value as given, with no checks and no link between flags, so
''' AscenseurEnBas and AscenseurEnHaut can both be True if the frame says so. Nothing here raises
''' events or talks to hardware.
''' </summary>
Public Class EntreesDAP

    ''' <summary>
    ''' AnalyseTrame fills AscenseurEnBas through PoussoirArret from bits 4 down to 0 of the first
    ''' status character, the frame's index 3. Each goes through Not, so a flag is True when
    ''' IsBitTrue reports its bit clear.
    ''' </summary>
    Private _AscenseurEnBas As Boolean = False
    Private _PoussoirMontee As Boolean = False
    Private _PoussoirDescente As Boolean = False
    Private _CelluleNiveau As Boolean = False
    Private _PoussoirArret As Boolean = False
    Private _SecuPlexiLeve As Boolean = False
    Private _ButeeRoues As Boolean = False
    Private _AscenseurEnHaut As Boolean = False
    Private _ElectroAimantDeverouille As Boolean = False
    Private _Clef As Boolean = False
    Private _ArretUrgence As Boolean = False
    Private _GaletSortiePlateau As Boolean = False
    Private _NiveauMoins15Pltx As Boolean = False
    Private _BPPoussoirInhibe As Boolean = False

    Public Property AscenseurEnBas() As Boolean
        Get
            Return _AscenseurEnBas
        End Get
        Set(ByVal Value As Boolean)
            _AscenseurEnBas = Value
        End Set
    End Property

    Public Property PoussoirMontee() As Boolean
        Get
            Return _PoussoirMontee
        End Get
        Set(ByVal Value As Boolean)
            _PoussoirMontee = Value
        End Set
    End Property

    Public Property PoussoirDescente() As Boolean
        Get
            Return _PoussoirDescente
        End Get
        Set(ByVal Value As Boolean)
            _PoussoirDescente = Value
        End Set
    End Property

    Public Property CelluleNiveau() As Boolean
        Get
            Return _CelluleNiveau
        End Get
        Set(ByVal Value As Boolean)
            _CelluleNiveau = Value
        End Set
    End Property

    Public Property PoussoirArret() As Boolean
        Get
            Return _PoussoirArret
        End Get
        Set(ByVal Value As Boolean)
            _PoussoirArret = Value
        End Set
    End Property

    ''' <summary>
    ''' SecuPlexiLeve and ElectroAimantDeverouille take their bits from the second status character
    ''' without inversion. ButeeRoues and AscenseurEnHaut come from the same byte but are inverted.
    ''' </summary>
    Public Property SecuPlexiLeve() As Boolean
        Get
            Return _SecuPlexiLeve
        End Get
        Set(ByVal Value As Boolean)
            _SecuPlexiLeve = Value
        End Set
    End Property


    Public Property ButeeRoues() As Boolean
        Get
            Return _ButeeRoues
        End Get
        Set(ByVal Value As Boolean)
            _ButeeRoues = Value
        End Set
    End Property

    Public Property AscenseurEnHaut() As Boolean
        Get
            Return _AscenseurEnHaut
        End Get
        Set(ByVal Value As Boolean)
            _AscenseurEnHaut = Value
        End Set
    End Property

    Public Property ElectroAimantDeverouille() As Boolean
        Get
            Return _ElectroAimantDeverouille
        End Get
        Set(ByVal Value As Boolean)
            _ElectroAimantDeverouille = Value
        End Set
    End Property

    ''' <summary>
    ''' Clef is the only input taken from the third status character; that character's other bits
    ''' fill SortiesDAP.
    ''' </summary>
    Public Property Clef() As Boolean
        Get
            Return _Clef
        End Get
        Set(ByVal Value As Boolean)
            _Clef = Value
        End Set
    End Property

    ''' <summary>
    ''' All four remaining inputs come from the fourth status character, bits 3 to 0. ArretUrgence
    ''' and BPPoussoirInhibe take their bit as is, while GaletSortiePlateau and NiveauMoins15Pltx
    ''' are inverted.
    ''' </summary>
    Public Property ArretUrgence() As Boolean
        Get
            Return _ArretUrgence
        End Get
        Set(ByVal Value As Boolean)
            _ArretUrgence = Value
        End Set
    End Property

    Public Property GaletSortiePlateau() As Boolean
        Get
            Return _GaletSortiePlateau
        End Get
        Set(ByVal Value As Boolean)
            _GaletSortiePlateau = Value
        End Set
    End Property

    Public Property NiveauMoins15Pltx() As Boolean
        Get
            Return _NiveauMoins15Pltx
        End Get
        Set(ByVal Value As Boolean)
            _NiveauMoins15Pltx = Value
        End Set
    End Property

    Public Property BPPoussoirInhibe() As Boolean
        Get
            Return _BPPoussoirInhibe
        End Get
        Set(ByVal Value As Boolean)
            _BPPoussoirInhibe = Value
        End Set
    End Property
End Class
