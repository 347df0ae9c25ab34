''' <summary>
''' Builds command strings for a printer whose output depends on the Extension text, which is read
''' on every call. With "H", the ESC Chr(193) Chr(1) setting from Init is repeated before each line,
''' mode bytes get no +1, and partial and total cuts differ. Any other Extension adds 1 to every
''' mode byte and always cuts fully. PreparerLigne lays the text out to the GetNbCharLine width,
''' swaps accented characters for single-byte codes, then adds the ESC ! prefix and CR LF. Init
''' begins with ESC @, which resets the printer, so settings sent before it are lost.
''' </summary>
Public Class TG2460
    Inherits Printer

    ''' <summary>
    ''' Compared with "H" exactly and case-sensitively; the default empty value counts as non-H.
    ''' </summary>
    Private _extension As String = ""

    Public Sub New()

    End Sub

    Public Sub New(ByVal Extension As String)
        _extension = Extension
    End Sub


    Public Property Extension() As String
        Get
            Return _extension
        End Get
        Set(ByVal value As String)
            _extension = value
        End Set
    End Property

#Region "Méthodes Override"
    ''' Initialisation de l'imprimante
    ''' ESC t n : séléction du jeu de caractère
    ''' n = jeu de caractère
    ''' ESC !  : sélection du mode de caractère
    Public Overrides Function Init() As String
        Dim Resultat As String

        ' ESC @ comes first because it resets every mode; settings placed before it would be
        ' cleared.
        Resultat = ChrW(27) & "@"
        Resultat = Resultat & ChrW(27) & "t" & Chr(19)
        ' These same three bytes are put before each line by PreparerLigne when Extension is "H".
        Resultat = Resultat & ChrW(27) & Chr(193) & Chr(1)
        ' Mode byte 1 matches the +1 that PreparerLigne adds for any Extension other than "H".
        Resultat = Resultat & ChrW(27) & "!" & Chr(1)

        Return Resultat
    End Function

    '------------------------------------------------------------------
    Public Overrides Function PreparerLigne(ByVal Ligne As String, Optional ByVal Style As FontStyle = FontStyle.Normal, Optional ByVal Taille As FontTaille = FontTaille.Normal, Optional ByVal Couleur As FontCouleur = FontCouleur.Noir, Optional ByVal AlignementLigne As Alignement = Alignement.Gauche) As String
        Dim nbc As Integer
        Dim prxcpt As String
        Dim prxtail As String
        Dim esp As Integer
        Dim MyLigne As String

        Dim cpt As Integer
        Dim npos As Integer
        Dim alg As Integer

        Dim cde As String
        Dim prxstyle As String
        Dim prxcome As Integer

        Dim part() As String
        Dim l1 As String
        Dim l2 As String

        Dim nblg As Integer
        Dim nalign As Integer

        Dim rempl As String
        Dim part2() As String
        Dim mot As String
        Dim lglmot As String
        Dim amot As Alignement

        prxstyle = ""
        prxtail = ""
        prxcpt = ""


        '------------------------------------------------------------
        ' Nb de caractéres par lignes (A l'impression)
        nbc = GetNbCharLine(Style, Taille)
        MyLigne = Ligne

        '------------------------------------------------------------
        Select Case AlignementLigne
            Case Alignement.Centrer
                ' Si la ligne est trop grande, on l'aligne normalement
                If MyLigne.Length < nbc Then
                    ' The / division stored in an Integer rounds halves to even. At 42 columns, 17
                    ' characters give 12.5, stored as 12 spaces.
                    esp = (nbc - MyLigne.Length) / 2
                    MyLigne = Space(esp) & MyLigne
                End If
            Case Alignement.Droite
                If MyLigne.Length < nbc Then
                    ' Example: width 21 and a 5-character line give 16 spaces.
                    esp = nbc - MyLigne.Length
                    MyLigne = Space(esp) & MyLigne
                End If
            Case Alignement.Justifier
                ' Pieces that are empty after splitting on | are discarded, so "A||B" still forms
                ' two parts.
                part = MyLigne.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                ' Two parts form label and value at opposite edges; the label is shortened when
                ' needed. The value must not exceed the width.
                If part.Length = 2 Then
                    l1 = part(0)
                    l2 = part(1)
                    If l1.Length > (nbc - l2.Length) Then
                        l1 = l1.Substring(0, nbc - l2.Length)
                    End If
                    esp = nbc - (l1.Length + l2.Length)
                    MyLigne = l1 & Space(esp) & l2
                Else
                    rempl = ""
                    lglmot = ""
                    ' Empty fields are kept so each column occupies exactly three entries: text,
                    ' width, alignment number.
                    part2 = MyLigne.Split(New Char() {"|"c}, StringSplitOptions.None)
                    For cpt = 0 To part2.Length - 1 Step 3
                        mot = part2(cpt)
                        lglmot = mot
                        ' Text with no width after it is skipped, so a line without any pipe
                        ' prints blank. Each column needs its alignment field, even if empty.
                        If cpt + 1 < part2.Length Then
                            ' The width converts implicitly from text; non-numeric text throws
                            ' InvalidCastException.
                            nalign = part2(cpt + 1)
                            ' Empty means left; "1" means right, "2" means centre, and other
                            ' numbers mean left.
                            amot = IIf(part2(cpt + 2) = "", Alignement.Gauche, part2(cpt + 2))
                            If rempl <> "" Then rempl = rempl & " "
                            ' Columns are cut to their width. Left and right columns then fill it
                            ' exactly, separated by single spaces.
                            If mot.Length > nalign Then lglmot = mot.Substring(0, nalign)
                            Select Case amot
                                Case Alignement.Droite
                                    rempl = rempl & Space(nalign - lglmot.Length) & lglmot
                                Case Alignement.Centrer
                                    ' Integer division truncates, and no right padding is added,
                                    ' so a centred column is shorter than its width.
                                    rempl = rempl & Space((nalign - lglmot.Length) \ 2) & lglmot
                                Case Else
                                    rempl = rempl & lglmot & Space(nalign - lglmot.Length)
                            End Select
                        End If
                    Next
                    MyLigne = rempl
                End If
        End Select

        '------------------------------------------------------------
        Select Case Style
            ' Any style other than Gras falls to 0 through Case Else.
            Case FontStyle.Gras
                prxcome = 8
            Case Else
                prxcome = 0
        End Select
        ' Non-H example: bold and normal size give 8 + 1 = 9, and bold with Double gives 32 + 9 =
        ' 41.
        If _extension <> "H" Then
            prxcome = prxcome + 1
        End If
        Select Case Taille
            Case FontTaille.Espace, FontTaille.Double
                'Echange duplex/espace car autres extensions qui prennent en charge l'espace
                prxtail = ChrW(27) & "!" & Chr(32 + prxcome)
            Case Else
                prxtail = ChrW(27) & "!" & Chr(0 + prxcome)
        End Select

        '------------------------------------------------------------
        Select Case Couleur
            Case FontCouleur.Rouge
                prxcpt = ""
            Case Else
                prxcpt = ""
        End Select


        ' Substitution runs after the padding and swaps one character for one, so the widths
        ' computed above still hold. Blank lines and Nothing skip it.
        If MyLigne IsNot Nothing AndAlso MyLigne.Trim() <> "" Then
            MyLigne = MyLigne.Replace("€", Chr(238))
            MyLigne = MyLigne.Replace("é", Chr(130))
            MyLigne = MyLigne.Replace("è", Chr(138))
            MyLigne = MyLigne.Replace("ê", Chr(136))
            MyLigne = MyLigne.Replace("ë", Chr(137))
            MyLigne = MyLigne.Replace("à", Chr(133))
            MyLigne = MyLigne.Replace("ä", Chr(132))
            MyLigne = MyLigne.Replace("°", Chr(248))
            MyLigne = MyLigne.Replace("ç", Chr(135))
            MyLigne = MyLigne.Replace("É", Chr(144))
            MyLigne = MyLigne.Replace("ù", Chr(151))
            ' These three letters have no byte code in this list and lose their accent instead.
            ' Letters not listed at all pass through unchanged.
            MyLigne = MyLigne.Replace("ô", "o")
            MyLigne = MyLigne.Replace("À", "A")
            MyLigne = MyLigne.Replace("È", "E")
        End If
        '------------------------------------------------------------
        If _extension = "H" Then
            ' The setting goes between the mode prefix added below and the text.
            MyLigne = ChrW(27) & Chr(193) & Chr(1) & MyLigne
        End If
        ' prxcpt and prxstyle are empty in every case, so the line is the mode prefix, the
        ' optional H setting, the text and CR LF.
        MyLigne = prxcpt & prxstyle & prxtail & MyLigne & vbCrLf
        Return MyLigne

    End Function

    '------------------------------------------------------------------
    Public Overrides Function PreparerCoupure(ByVal Coupure As CoupurePapier) As String

        ' Only the "H" extension tells cut types apart. Every other extension returns the
        ' total-cut sequence for every value, Sans included.
        If _extension = "H" Then
            Select Case Coupure
                Case CoupurePapier.Total
                    ' Coupure totale
                    Return vbCrLf & vbCrLf & ChrW(28) & Chr(192) & "4"
                ' ESC d 14 prints and feeds 14 lines before ESC m. No CR LF pairs precede it,
                ' unlike the total cut.
                Case CoupurePapier.Partiel
                    ' Coupure partielle
                    Return ChrW(27) & Chr(100) & Chr(14) & ChrW(27) & "m"
                Case Else
                    Return ""
            End Select
        Else
            ' Coupure totale
            Return vbCrLf & vbCrLf & ChrW(28) & Chr(192) & "4"
        End If

    End Function
#End Region

    Public Overrides Function CodeBarre(ByVal NumCarte As String) As String
        Dim resultat As String

        ' Same barcode block as ODP200: module width 4, height byte 'x', no readable digits, NUL
        ' after the card number.
        resultat = ChrW(29) & "w" & ChrW(4)
        resultat = resultat & ChrW(29) & "h" & "x"
        resultat = resultat & ChrW(29) & "H" & ChrW(0)
        resultat = resultat & ChrW(29) & "k" & ChrW(5)
        resultat = resultat & NumCarte
        resultat = resultat & ChrW(0) & vbLf

        Return resultat
    End Function

    ''' <summary>
    ''' Only Normal gets 42 columns; Espace, Double and any other value get 21. Style is not read.
    ''' </summary>
    Private Function GetNbCharLine(ByVal Style As FontStyle, ByVal Taille As FontTaille) As Integer
        Select Case Taille
            Case FontTaille.Normal
                Return 42
            Case Else
                Return 21
        End Select
    End Function

    ''' <summary>
    ''' Uses the drawer sequence of Printer.
    ''' </summary>
    Public Overrides Function OuvrirTiroirCaisse() As String
        Return MyBase.OuvrirTiroirCaisse()

    End Function


End Class
