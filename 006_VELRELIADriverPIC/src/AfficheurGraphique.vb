' Holds the settings of one graphic display message and turns them into a text frame. Every
' constructor ends in the one taking address, text and light. The properties can then adjust line,
' column, duration, font format and sub-function before GetTrame is called. GetTrame joins
' fixed-width hex fields and the text, cuts the text to the width of the chosen format, and stores
' that text back in the object. The address is kept but never written into the frame.
Imports VELRELIA.Global
Public Class AfficheurGraphique
    Private _adr As Integer = 0
    Private _colonne As Integer = 0
    Private _duree As Integer = 0
    Private _ligne As Integer = 0
    ''' <summary>
    ''' Default format: with it the text is cut to 20 characters and the format code is 2.
    ''' </summary>
    Private _police As FormatLigneColonne = FormatLigneColonne.l8c20
    Private _sousFonction As SousFct = SousFct.Afficher
    Private _text As String
    Private _voyant As frmTransPIC.Voyant = frmTransPIC.Voyant.Aucun

    Public Enum SousFct
        Afficher
        Effacer
    End Enum

    Public Enum FormatLigneColonne
        l16c40
        l8c40
        l8c20
    End Enum

    Sub New(ByVal adr As Integer, ByVal voyant As frmTransPIC.Voyant)

        Me.New(adr, "", voyant)

    End Sub
    ''' <summary>
    ''' Only this overload sets a duration. All the others leave it at 0, which is written as "00".
    ''' </summary>
    Sub New(ByVal adr As Integer, ByVal voyant As frmTransPIC.Voyant, ByVal duree As Integer)
        Me.New(adr, "", voyant)
        _duree = duree
    End Sub
    Sub New(ByVal adr As Integer, ByVal text As String)

        Me.New(adr, text, frmTransPIC.Voyant.Aucun)

    End Sub
    Sub New(ByVal adr As Integer, ByVal text As String, ByVal voyant As frmTransPIC.Voyant)

        _adr = adr
        _text = text
        _voyant = voyant

    End Sub
    ''' <summary>
    ''' Returns the format code and, as a side effect, cuts _text to the format's width: 40 for both
    ''' 40-column formats, 20 otherwise. GetTrame calls it before it appends the text, so the frame
    ''' always carries the cut text.
    ''' </summary>
    Private Function GetFormatToChar() As Char

        Select Case _police

            Case FormatLigneColonne.l16c40

                If _text.Length > 40 Then _text = _text.Substring(0, 40)
                Return "0"c


            Case FormatLigneColonne.l8c40

                If _text.Length > 40 Then _text = _text.Substring(0, 40)
                Return "1"c


            Case Else

                If _text.Length > 20 Then _text = _text.Substring(0, 20)
                Return "2"c

        End Select

    End Function
    Private Function GetSousFonctionToChar() As Char

        Select Case (_sousFonction)
            Case SousFct.Effacer
                Return "C"c
            Case Else
                Return "G"c
        End Select

    End Function
    ''' <summary>
    ''' Two-character light code: red and blinking red both give "02", so the frame does not tell
    ''' them apart. Green gives "10", and any other value, including Aucun, gives "00".
    ''' </summary>
    Private Function GetVoyantsToString() As String

        Select Case _voyant
            Case frmTransPIC.Voyant.Rouge, frmTransPIC.Voyant.RougeClignotant
                Return "02"
            Case frmTransPIC.Voyant.Vert
                Return "10"
            Case Else
                Return "00"

        End Select


    End Function
    Public Function GetTrame() As String
        Return Me.GetTrame(_text)
    End Function
    ''' <summary>
    ''' Field order is sub-function, duration (2 hex digits), light code, line (hex, no padding),
    ''' column (2 hex digits), format code, then the text and CR. Example: Afficher, Duree 5, Vert,
    ''' Ligne 3, Colonne 10, l8c20 and text "Bonjour" give "G051030A2Bonjour" followed by CR. An
    ''' Effacer frame is just "C".
    ''' </summary>
    Public Function GetTrame(ByVal text As String) As String

        ' Replaces the stored text, so the parameterless overload sends the last text given,
        ' possibly already cut.
        _text = text
        Dim str As String = Me.GetSousFonctionToChar()

        If _sousFonction <> SousFct.Effacer Then
            str &= _duree.ToString("X2")
            str &= Me.GetVoyantsToString()
            str &= _ligne.ToString("X")
            str &= _colonne.ToString("X2")
            str &= Me.GetFormatToChar()

            str &= _text & vbCr


        End If

        Return str
    End Function

    Public Property Adr() As Integer
        Get
            Return _adr
        End Get
        Set(ByVal Value As Integer)
            _adr = Value
        End Set
    End Property

    Public Property Colonne() As Integer
        Get
            Return _colonne
        End Get
        Set(ByVal Value As Integer)
            _colonne = Value
        End Set
    End Property

    Public Property Duree() As Integer
        Get
            Return _duree
        End Get
        Set(ByVal Value As Integer)
            _duree = Value
        End Set
    End Property

    Public Property Ligne() As Integer
        Get
            Return _ligne
        End Get
        Set(ByVal Value As Integer)
            _ligne = Value
        End Set
    End Property

    Public Property Police() As FormatLigneColonne
        Get
            Return _police
        End Get
        Set(ByVal Value As FormatLigneColonne)
            _police = Value
        End Set
    End Property

    Public Property SousFonction() As SousFct
        Get
            Return _sousFonction
        End Get
        Set(ByVal Value As SousFct)
            _sousFonction = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property

    Public Property Voyant() As frmTransPIC.Voyant
        Get
            Return _voyant
        End Get
        Set(ByVal Value As frmTransPIC.Voyant)
            _voyant = Value
        End Set
    End Property

End Class
