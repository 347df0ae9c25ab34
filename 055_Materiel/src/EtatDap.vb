''' <summary>
''' Lift gate status: either its input and output bits or a fault text. EntreeDAP and SortieDAP stay
''' Nothing unless the reply is a status frame.
''' </summary>
Public Class EtatDap
    Inherits Commande

    Public Enum EnumSousFonction
        ETAT_DAP
        ERREUR
    End Enum

    Private _Entree As EntreesDAP
    Private _Sortie As SortiesDAP

    Private _SousFonction As EnumSousFonction

    Private _ErreurDAP As String = ""

#Region " Propriétés "

    Public ReadOnly Property EntreeDAP() As EntreesDAP
        Get
            Return _Entree
        End Get
    End Property

    Public ReadOnly Property SortieDAP() As SortiesDAP
        Get
            Return _Sortie
        End Get
    End Property

    Public ReadOnly Property SousFonction() As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property

    Public Property ErreurDAP() As String
        Get
            Return _ErreurDAP
        End Get
        Set(ByVal value As String)
            _ErreurDAP = value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Output states decoded from the first status byte.
    ''' </summary>
    Public Class SortiesDAP
        Private _Frein As Boolean = False
        Private _Montee As Boolean = False
        Private _Descente As Boolean = False


        Public Property Frein() As Boolean
            Get
                Return _Frein
            End Get
            Set(ByVal value As Boolean)
                _Frein = value
            End Set
        End Property

        Public Property Montee() As Boolean
            Get
                Return _Montee
            End Get
            Set(ByVal value As Boolean)
                _Montee = value
            End Set
        End Property

        Public Property Descente() As Boolean
            Get
                Return _Descente
            End Get
            Set(ByVal value As Boolean)
                _Descente = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Input states spread over the four status bytes. Decoding never sets AscenseurEnBas or
    ''' BPPoussoirInhibe, so after a decode both read False.
    ''' </summary>
    Public Class EntreesDAP
        Private _AscenseurEnBas As Boolean = False
        Private _PoussoirMontee As Boolean = False
        Private _PoussoirDescente As Boolean = False
        Private _SecuGalet As Boolean = False
        Private _CelluleNiveau As Boolean = False
        Private _PoussoirArret As Boolean = False
        Private _SecuPlexiLeve As Boolean = False
        Private _ButeeRoues As Boolean = False
        Private _AscenseurEnHaut As Boolean = False
        Private _ElectroAimantDeverouille As Boolean = False
        Private _Totalisateur As Boolean = False
        Private _Clef As Boolean = False
        Private _ArretUrgence As Boolean = False
        Private _GaletSortiePlateau As Boolean = False
        Private _NiveauMoins15Pltx As Boolean = False
        Private _CelluleC4SortiePtx As Boolean = False
        Private _BPPoussoirInhibe As Boolean = False
        Private _ButeeBasse As Boolean = False
        Private _VoyantJaune As Boolean = False
        Private _VoyantVert As Boolean = False

        Public Property AscenseurEnBas() As Boolean
            Get
                Return _AscenseurEnBas
            End Get
            Set(ByVal value As Boolean)
                _AscenseurEnBas = value
            End Set
        End Property

        Public Property PoussoirMontee() As Boolean
            Get
                Return _PoussoirMontee
            End Get
            Set(ByVal value As Boolean)
                _PoussoirMontee = value
            End Set
        End Property

        Public Property PoussoirDescente() As Boolean
            Get
                Return _PoussoirDescente
            End Get
            Set(ByVal value As Boolean)
                _PoussoirDescente = value
            End Set
        End Property

        Public Property SecuGalet() As Boolean
            Get
                Return _SecuGalet
            End Get
            Set(ByVal value As Boolean)
                _SecuGalet = value
            End Set
        End Property

        Public Property CelluleNiveau() As Boolean
            Get
                Return _CelluleNiveau
            End Get
            Set(ByVal value As Boolean)
                _CelluleNiveau = value
            End Set
        End Property

        Public Property PoussoirArret() As Boolean
            Get
                Return _PoussoirArret
            End Get
            Set(ByVal value As Boolean)
                _PoussoirArret = value
            End Set
        End Property

        Public Property SecuPlexiLeve() As Boolean
            Get
                Return _SecuPlexiLeve
            End Get
            Set(ByVal value As Boolean)
                _SecuPlexiLeve = value
            End Set
        End Property

        Public Property ButeeRoues() As Boolean
            Get
                Return _ButeeRoues
            End Get
            Set(ByVal value As Boolean)
                _ButeeRoues = value
            End Set
        End Property

        Public Property AscenseurEnHaut() As Boolean
            Get
                Return _AscenseurEnHaut
            End Get
            Set(ByVal value As Boolean)
                _AscenseurEnHaut = value
            End Set
        End Property

        Public Property ElectroAimantDeverouille() As Boolean
            Get
                Return _ElectroAimantDeverouille
            End Get
            Set(ByVal value As Boolean)
                _ElectroAimantDeverouille = value
            End Set
        End Property

        Public Property Totalisateur() As Boolean
            Get
                Return _Totalisateur
            End Get
            Set(ByVal value As Boolean)
                _Totalisateur = value
            End Set
        End Property

        Public Property Clef() As Boolean
            Get
                Return _Clef
            End Get
            Set(ByVal value As Boolean)
                _Clef = value
            End Set
        End Property

        Public Property ArretUrgence() As Boolean
            Get
                Return _ArretUrgence
            End Get
            Set(ByVal value As Boolean)
                _ArretUrgence = value
            End Set
        End Property

        Public Property GaletSortiePlateau() As Boolean
            Get
                Return _GaletSortiePlateau
            End Get
            Set(ByVal value As Boolean)
                _GaletSortiePlateau = value
            End Set
        End Property

        Public Property NiveauMoins15Pltx() As Boolean
            Get
                Return _NiveauMoins15Pltx
            End Get
            Set(ByVal value As Boolean)
                _NiveauMoins15Pltx = value
            End Set
        End Property

        Public Property CelluleC4SortiePtx() As Boolean
            Get
                Return _CelluleC4SortiePtx
            End Get
            Set(ByVal value As Boolean)
                _CelluleC4SortiePtx = value
            End Set
        End Property

        Public Property BPPoussoirInhibe() As Boolean
            Get
                Return _BPPoussoirInhibe
            End Get
            Set(ByVal value As Boolean)
                _BPPoussoirInhibe = value
            End Set
        End Property

        Public Property ButeeBasse() As Boolean
            Get
                Return _ButeeBasse
            End Get
            Set(ByVal value As Boolean)
                _ButeeBasse = value
            End Set
        End Property

        Public Property VoyantJaune() As Boolean
            Get
                Return _VoyantJaune
            End Get
            Set(ByVal value As Boolean)
                _VoyantJaune = value
            End Set
        End Property

        Public Property VoyantVert() As Boolean
            Get
                Return _VoyantVert
            End Get
            Set(ByVal value As Boolean)
                _VoyantVert = value
            End Set
        End Property

    End Class


    Protected Friend Sub New(ByVal c As Commande)
        c.Fonction = Commande.EnumFonction.ETAT_DAP

        ' The header and the status subfunction may be either case, but a fault needs an uppercase
        ' "E".
        If c.CfReceive = "D" OrElse c.CfReceive = "d" Then

            If c.CsfReceive = "D" OrElse c.CsfReceive = "d" Then
                ' Exemple de trame reçue : DD0000
                _SousFonction = EnumSousFonction.ETAT_DAP
                DecodeTrame(c)

            ElseIf c.CsfReceive = "E" Then
                ' Exemple de trame reçue : EM0 ou EF0 ou EF1 etc ....
                _SousFonction = EnumSousFonction.ERREUR

                ' "M0" and "P0" clear the fault text. Any message not listed leaves ErreurDAP as
                ' it was, which is empty for a new instance.
                Select Case c.GetMessage
                    Case "I"
                        Me._ErreurDAP = "Erreur d'initialisation"
                    Case "M0", "P0"
                        Me._ErreurDAP = ""
                    Case "M1"
                        Me._ErreurDAP = "TimeOut moteur montée/descente > 20 sec."
                    Case "P1"
                        Me._ErreurDAP = "Capteur 15 plateaux enclenché ET descente moteur > 4 sec."

                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' New objects on every decode, so bytes missing from a short frame leave their fields False
    ''' instead of keeping older values. Bit 0 is the least significant.
    ''' </summary>
    Private Sub DecodeTrame(ByVal c As Commande)
        ''Entrees1
        _Entree = New EntreesDAP
        _Sortie = New SortiesDAP

        If c.GetMessageBytes.Count > 0 Then
            Dim octet1 As Byte = c.GetMessageBytes(0)
            ''Sorties
            _Sortie.Frein = IsBitTrue(octet1, 1)
            _Sortie.Montee = IsBitTrue(octet1, 2)
            _Sortie.Descente = IsBitTrue(octet1, 3)
            _Entree.VoyantVert = IsBitTrue(octet1, 4)
            _Entree.VoyantJaune = IsBitTrue(octet1, 5)
        End If
        ''Entrees2
        If c.GetMessageBytes.Count > 1 Then
            Dim octet2 As Byte = c.GetMessageBytes(1)
            ' Only bits 0 and 7 of this byte are used.
            _Entree.ElectroAimantDeverouille = IsBitTrue(octet2, 0)
            _Entree.Totalisateur = IsBitTrue(octet2, 7)
        End If
        ''Entrees3
        If c.GetMessageBytes.Count > 2 Then
            Dim octet3 As Byte = c.GetMessageBytes(2)
            ' Bits 0, 3, 4 and 6 are inverted, so a cleared bit means True. A zero byte makes
            ' PoussoirArret, PoussoirMontee, PoussoirDescente and SecuPlexiLeve True and the rest
            ' False.
            _Entree.PoussoirArret = Not IsBitTrue(octet3, 0)
            _Entree.ArretUrgence = IsBitTrue(octet3, 1)
            _Entree.Clef = IsBitTrue(octet3, 2)
            _Entree.PoussoirMontee = Not IsBitTrue(octet3, 3)
            _Entree.PoussoirDescente = Not IsBitTrue(octet3, 4)
            _Entree.SecuGalet = IsBitTrue(octet3, 5)
            _Entree.SecuPlexiLeve = Not IsBitTrue(octet3, 6)
            _Entree.GaletSortiePlateau = IsBitTrue(octet3, 7)

        End If
        ''Entrees4
        If c.GetMessageBytes.Count > 3 Then
            Dim octet4 As Byte = c.GetMessageBytes(3)
            ' Every field read from this byte is inverted; bits 2 and 7 are ignored.
            _Entree.CelluleC4SortiePtx = Not IsBitTrue(octet4, 0)
            _Entree.NiveauMoins15Pltx = Not IsBitTrue(octet4, 1)
            _Entree.CelluleNiveau = Not IsBitTrue(octet4, 3)
            _Entree.ButeeRoues = Not IsBitTrue(octet4, 4)
            _Entree.ButeeBasse = Not IsBitTrue(octet4, 5)
            _Entree.AscenseurEnHaut = Not IsBitTrue(octet4, 6)
        End If

    End Sub

    ''' <summary>
    ''' Masks the bit worth 2^position and compares as Double. Position 5 gives 32, so &amp;H30 is
    ''' True and &amp;H10 False. Positions above 7 always give False for a Byte.
    ''' </summary>
    Private Function IsBitTrue(ByVal octet As Byte, ByVal position As Byte) As Boolean
        Return (octet And CLng(Math.Pow(2, position))) = Math.Pow(2, position)
    End Function

End Class
