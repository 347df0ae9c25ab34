''' <summary>
''' Decodes DAP status frames. Code D or d with sub-code D or d unpacks bit fields into SortiesDAP
''' and EntreesDAP. Sub-code E maps the message to an error text, with M0 and P0 clearing it.
''' IsBitTrue tests the mask 2^position, so a first byte of 06 hex sets Frein and Montee. Byte 0
''' carries outputs on bits 1 to 3 and the lights on bits 4 and 5. Byte 1 uses bits 0 and 7, and
''' bytes 2 and 3 hold the other inputs, several of them inverted so that they are true when the bit
''' is 0. Bytes that are missing leave their flags false.
''' </summary>
Public Class EtatDap
    Inherits Commande

    Private _Entree As EntreesDAP
    Public ReadOnly Property EntreeDAP As EntreesDAP
        Get
            Return _Entree
        End Get
    End Property

    Private _Sortie As SortiesDAP
    Public ReadOnly Property SortieDAP As SortiesDAP
        Get
            Return _Sortie
        End Get
    End Property

    Enum EnumSousFonction
        ETAT_DAP
        ERREUR
    End Enum

    Private _SousFonction As EnumSousFonction
    Public ReadOnly Property SousFonction() As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property

    Private _ErreurDAP As String = ""
    Public Property ErreurDAP As String
        Get
            Return _ErreurDAP
        End Get
        Set(ByVal value As String)
            _ErreurDAP = value
        End Set
    End Property

    Protected Friend Sub New(ByVal c As Commande)
        c.Fonction = EnumFonction.ETAT_DAP
        If (c.CfReceive = "D" OrElse c.CfReceive = "d") Then
            If (c.CsfReceive = "D" OrElse c.CsfReceive = "d") Then
                _SousFonction = EnumSousFonction.ETAT_DAP
                DecodeTrame(c)
            ElseIf (c.CsfReceive = "E") Then
                _SousFonction = EnumSousFonction.ERREUR
                Select Case c.GetMessage
                    Case "I"
                        _ErreurDAP = "Erreur d'initialisation"
                    Case "M0", "P0"
                        _ErreurDAP = ""
                    Case "M1"
                        _ErreurDAP = "TimeOut moteur montée/descente > 20 sec."
                    Case "P1"
                        _ErreurDAP = "Capteur 15 plateaux enclenché ET descente moteur > 4 sec."
                End Select
            End If
        End If
    End Sub

    Private Sub DecodeTrame(ByVal c As Commande)
        _Entree = New EntreesDAP
        _Sortie = New SortiesDAP

        If (c.GetMessageBytes.Count > 0) Then
            Dim ByteInfo = c.GetMessageBytes(0)
            _Sortie.Frein = IsBitTrue(ByteInfo, 1)
            _Sortie.Montee = IsBitTrue(ByteInfo, 2)
            _Sortie.Descente = IsBitTrue(ByteInfo, 3)
            _Entree.VoyantVert = IsBitTrue(ByteInfo, 4)
            _Entree.VoyantJaune = IsBitTrue(ByteInfo, 5)
        End If

        If (c.GetMessageBytes.Count > 1) Then
            Dim ByteInfo = c.GetMessageBytes(1)
            _Entree.ElectroAimantDeverouille = IsBitTrue(ByteInfo, 0)
            _Entree.Totalisateur = IsBitTrue(ByteInfo, 7)
        End If

        If (c.GetMessageBytes.Count > 2) Then
            Dim ByteInfo = c.GetMessageBytes(2)
            _Entree.PoussoirArret = Not IsBitTrue(ByteInfo, 0)
            _Entree.ArretUrgence = IsBitTrue(ByteInfo, 1)
            _Entree.Clef = IsBitTrue(ByteInfo, 2)
            _Entree.PoussoirMontee = Not IsBitTrue(ByteInfo, 3)
            _Entree.PoussoirDescente = Not IsBitTrue(ByteInfo, 4)
            _Entree.SecuGalet = IsBitTrue(ByteInfo, 5)
            _Entree.SecuPlexiLeve = Not IsBitTrue(ByteInfo, 6)
            _Entree.GaletSortiePlateau = IsBitTrue(ByteInfo, 7)
        End If

        If (c.GetMessageBytes.Count > 3) Then
            Dim ByteInfo = c.GetMessageBytes(3)
            _Entree.CelluleC4SortiePtx = Not IsBitTrue(ByteInfo, 0)
            _Entree.NiveauMoins15Pltx = Not IsBitTrue(ByteInfo, 1)
            _Entree.CelluleNiveau = Not IsBitTrue(ByteInfo, 3)
            _Entree.ButeeRoues = Not IsBitTrue(ByteInfo, 4)
            _Entree.ButeeBasse = Not IsBitTrue(ByteInfo, 5)
            _Entree.AscenseurEnHaut = Not IsBitTrue(ByteInfo, 6)
        End If
    End Sub

    Private Function IsBitTrue(ByVal octet As Byte, ByVal position As Byte) As Boolean
        Return (octet And Math.Pow(2, position)) = Math.Pow(2, position)
    End Function

    Public Class SortiesDAP
        Public Sub New()

        End Sub

        Private _Frein As Boolean = False
        Public Property Frein() As Boolean
            Get
                Return _Frein
            End Get
            Set(ByVal value As Boolean)
                _Frein = value
            End Set
        End Property

        Private _Montee As Boolean = False
        Public Property Montee() As Boolean
            Get
                Return _Montee
            End Get
            Set(ByVal value As Boolean)
                _Montee = value
            End Set
        End Property

        Private _Descente As Boolean = False
        Public Property Descente() As Boolean
            Get
                Return _Descente
            End Get
            Set(ByVal value As Boolean)
                _Descente = value
            End Set
        End Property
    End Class

    Public Class EntreesDAP
        Public Sub New()

        End Sub

        Private _AscenseurEnBas As Boolean = False
        Public Property AscenseurEnBas() As Boolean
            Get
                Return _AscenseurEnBas
            End Get
            Set(ByVal value As Boolean)
                _AscenseurEnBas = value
            End Set
        End Property

        Private _PoussoirMontee As Boolean = False
        Public Property PoussoirMontee() As Boolean
            Get
                Return _PoussoirMontee
            End Get
            Set(ByVal value As Boolean)
                _PoussoirMontee = value
            End Set
        End Property

        Private _PoussoirDescente As Boolean = False
        Public Property PoussoirDescente() As Boolean
            Get
                Return _PoussoirDescente
            End Get
            Set(ByVal value As Boolean)
                _PoussoirDescente = value
            End Set
        End Property

        Private _SecuGalet As Boolean = False
        Public Property SecuGalet() As Boolean
            Get
                Return _SecuGalet
            End Get
            Set(ByVal value As Boolean)
                _SecuGalet = value
            End Set
        End Property

        Private _CelluleNiveau As Boolean = False
        Public Property CelluleNiveau() As Boolean
            Get
                Return _CelluleNiveau
            End Get
            Set(ByVal value As Boolean)
                _CelluleNiveau = value
            End Set
        End Property

        Private _PoussoirArret As Boolean = False
        Public Property PoussoirArret() As Boolean
            Get
                Return _PoussoirArret
            End Get
            Set(ByVal value As Boolean)
                _PoussoirArret = value
            End Set
        End Property

        Private _SecuPlexiLeve As Boolean = False
        Public Property SecuPlexiLeve() As Boolean
            Get
                Return _SecuPlexiLeve
            End Get
            Set(ByVal value As Boolean)
                _SecuPlexiLeve = value
            End Set
        End Property

        Private _ButeeRoues As Boolean = False
        Public Property ButeeRoues() As Boolean
            Get
                Return _ButeeRoues
            End Get
            Set(ByVal value As Boolean)
                _ButeeRoues = value
            End Set
        End Property

        Private _AscenseurEnHaut As Boolean = False
        Public Property AscenseurEnHaut() As Boolean
            Get
                Return _AscenseurEnHaut
            End Get
            Set(ByVal value As Boolean)
                _AscenseurEnHaut = value
            End Set
        End Property

        Private _ElectroAimantDeverouille As Boolean = False
        Public Property ElectroAimantDeverouille() As Boolean
            Get
                Return _ElectroAimantDeverouille
            End Get
            Set(ByVal value As Boolean)
                _ElectroAimantDeverouille = value
            End Set
        End Property

        Private _Totalisateur As Boolean = False
        Public Property Totalisateur() As Boolean
            Get
                Return _Totalisateur
            End Get
            Set(ByVal value As Boolean)
                _Totalisateur = value
            End Set
        End Property

        Private _Clef As Boolean = False
        Public Property Clef() As Boolean
            Get
                Return _Clef
            End Get
            Set(ByVal value As Boolean)
                _Clef = value
            End Set
        End Property

        Private _ArretUrgence As Boolean = False
        Public Property ArretUrgence() As Boolean
            Get
                Return _ArretUrgence
            End Get
            Set(ByVal value As Boolean)
                _ArretUrgence = value
            End Set
        End Property

        Private _GaletSortiePlateau As Boolean = False
        Public Property GaletSortiePlateau() As Boolean
            Get
                Return _GaletSortiePlateau
            End Get
            Set(ByVal value As Boolean)
                _GaletSortiePlateau = value
            End Set
        End Property

        Private _NiveauMoins15Pltx As Boolean = False
        Public Property NiveauMoins15Pltx() As Boolean
            Get
                Return _NiveauMoins15Pltx
            End Get
            Set(ByVal value As Boolean)
                _NiveauMoins15Pltx = value
            End Set
        End Property

        Private _CelluleC4SortiePtx As Boolean = False
        Public Property CelluleC4SortiePtx() As Boolean
            Get
                Return _CelluleC4SortiePtx
            End Get
            Set(ByVal value As Boolean)
                _CelluleC4SortiePtx = value
            End Set
        End Property

        Private _BPPoussoirInhibe As Boolean = False
        Public Property BPPoussoirInhibe() As Boolean
            Get
                Return _BPPoussoirInhibe
            End Get
            Set(ByVal value As Boolean)
                _BPPoussoirInhibe = value
            End Set
        End Property

        Private _ButeeBasse As Boolean = False
        Public Property ButeeBasse() As Boolean
            Get
                Return _ButeeBasse
            End Get
            Set(ByVal value As Boolean)
                _ButeeBasse = value
            End Set
        End Property

        Private _VoyantJaune As Boolean = False
        Public Property VoyantJaune() As Boolean
            Get
                Return _VoyantJaune
            End Get
            Set(ByVal value As Boolean)
                _VoyantJaune = value
            End Set
        End Property

        Private _VoyantVert As Boolean = False
        Public Property VoyantVert() As Boolean
            Get
                Return _VoyantVert
            End Get
            Set(ByVal value As Boolean)
                _VoyantVert = value
            End Set
        End Property
    End Class
End Class
