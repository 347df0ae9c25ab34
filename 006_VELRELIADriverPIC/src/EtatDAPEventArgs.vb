''' <summary>
''' Event data built from one received DAP frame and its address. The constructor decodes the frame
''' immediately, so EntreeDAP and SortieDAP are ready as soon as the object exists. AnalyseTrame
''' reads the characters at indexes 3 to 6 as four status bytes and spreads their low bits over a
''' new EntreesDAP and SortiesDAP, with IsBitTrue turning each bit into a flag.
''' </summary>
Public Class EtatDAPEventArgs
    Inherits EventArgs

    Dim _Trame As String = ""
    Dim _Entree As EntreesDAP
    Dim _Sortie As SortiesDAP
    Dim _Adresse As Integer

    Public Sub New(ByVal Adr As Integer, ByVal Trame As String)
        _Trame = Trame
        _Adresse = Adr
        AnalyseTrame()
    End Sub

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

    Public ReadOnly Property Adresse() As Integer
        Get
            Return _Adresse
        End Get
    End Property

    Private Sub AnalyseTrame()
        Dim s, a, c, i As Byte
        Try
            ' The frame must hold at least seven characters. A shorter one throws here, before
            ' either object is created, so EntreeDAP and SortieDAP stay Nothing.
            s = Asc(_Trame.Substring(3, 1))
            a = Asc(_Trame.Substring(4, 1))
            c = Asc(_Trame.Substring(5, 1))
            i = Asc(_Trame.Substring(6, 1))

            _Entree = New EntreesDAP
            _Sortie = New SortiesDAP

            'Etat des entrées/sorties de la commande DAP
            _Entree.AscenseurEnBas = Not IsBitTrue(s, 4)
            _Entree.PoussoirMontee = Not IsBitTrue(s, 3)
            _Entree.PoussoirDescente = Not IsBitTrue(s, 2)
            _Entree.CelluleNiveau = Not IsBitTrue(s, 1)
            _Entree.PoussoirArret = Not IsBitTrue(s, 0)

            _Entree.SecuPlexiLeve = IsBitTrue(a, 4)
            _Entree.ButeeRoues = Not IsBitTrue(a, 3)
            _Entree.AscenseurEnHaut = Not IsBitTrue(a, 2)
            _Entree.ElectroAimantDeverouille = IsBitTrue(a, 1)
            _Sortie.Buzzer = IsBitTrue(a, 0)

            _Sortie.MarcheMoteur = Not IsBitTrue(c, 4)
            _Sortie.Frein = IsBitTrue(c, 3)
            _Entree.Clef = Not IsBitTrue(c, 2)
            _Sortie.Descente = IsBitTrue(c, 1)
            _Sortie.Montee = IsBitTrue(c, 0)

            _Entree.ArretUrgence = IsBitTrue(i, 3)
            _Entree.GaletSortiePlateau = Not IsBitTrue(i, 2)
            _Entree.NiveauMoins15Pltx = Not IsBitTrue(i, 1)
            _Entree.BPPoussoirInhibe = IsBitTrue(i, 0)

        Catch ex As Exception
            ' Decoding errors are shown in a message box and swallowed, so the constructor does
            ' not throw and callers must allow for Nothing results.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' AnalyseTrame numbers bits from 0; this passes the index on as bit + 1 to
    ''' Conversion.Convert.IsBitTrue.
    ''' </summary>
    Private Function IsBitTrue(ByVal value As Byte, ByVal bit As Integer) As Boolean
        Return Conversion.Convert.IsBitTrue(value, bit + 1)
    End Function

End Class
