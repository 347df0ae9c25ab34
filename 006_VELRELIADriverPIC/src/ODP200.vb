''' <summary>
''' Builds the byte strings sent to one printer model, with no state kept between calls.
''' PreparerLigne lays the text out to the column count from GetNbCharLine. It then puts an ESC !
''' mode byte and an ESC t code-table selection in front and CR LF after. PreparerCoupure returns
''' the cut sequence, CodeBarre a barcode block, and OuvrirTiroirCaisse the drawer command inherited
''' from Printer. Each result stands alone, so the caller concatenates them in the order they should
''' print.
''' </summary>
Public Class ODP200
    Inherits Printer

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

        nbc = GetNbCharLine(Style, Taille)
        MyLigne = Ligne

        '------------------------------------------------------------
        Select Case AlignementLigne
            ' Centring pads only on the left. The / division gives a Double that VB rounds to even
            ' when it is stored in the Integer. At 42 columns, 11 characters give 31/2 = 15.5,
            ' stored as 16, and 13 characters give 14.5, stored as 14.
            Case Alignement.Centrer
                ' A line as long as the width or longer is sent unchanged and is never cut.
                If MyLigne.Length < nbc Then
                    esp = (nbc - MyLigne.Length) / 2
                    MyLigne = Space(esp) & MyLigne
                End If
            Case Alignement.Droite
                If MyLigne.Length < nbc Then
                    ' Example: width 42 and a 30-character line give 12 leading spaces, so the
                    ' last character lands in column 42.
                    esp = nbc - MyLigne.Length
                    MyLigne = Space(esp) & MyLigne
                End If
            Case Alignement.Justifier
                ' Empty pieces are dropped here, so "Total||12.50" still counts as two parts while
                ' "|Total" counts as one.
                part = MyLigne.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                ' Two parts are a label and a value pushed to opposite edges. At width 42,
                ' "Total|12.50" becomes "Total", then 32 spaces, then "12.50". Only the label is
                ' shortened when both do not fit, so the value must be no longer than the width.
                If part.Length = 2 Then
                    l1 = part(0)
                    l2 = part(1)
                    If l1.Length > (nbc - l2.Length) Then
                        l1 = l1.Substring(0, nbc - l2.Length)
                    End If
                    esp = nbc - (l1.Length + l2.Length)
                    MyLigne = l1 & Space(esp) & l2
                Else
                    ' Any other count is read as columns of three fields: text, width, and an
                    ' alignment number from the Alignement enum. For example, "Qty|5|1|Item|10|"
                    ' gives "  Qty Item      ", with Qty right-aligned in 5 columns, one
                    ' separating space, and Item left-aligned in 10.
                    rempl = ""
                    lglmot = ""
                    ' Empty fields are kept in this split so the stride of three stays on column
                    ' boundaries.
                    part2 = MyLigne.Split(New Char() {"|"c}, StringSplitOptions.None)
                    For cpt = 0 To part2.Length - 1 Step 3
                        mot = part2(cpt)
                        lglmot = mot
                        ' A trailing piece without a width is skipped, so a justified line with no
                        ' pipe at all comes out empty. Each column needs all three fields; the
                        ' alignment may be empty but must be present.
                        If cpt + 1 < part2.Length Then
                            ' The width is converted implicitly from text, and a non-numeric width
                            ' raises an InvalidCastException.
                            nalign = part2(cpt + 1)
                            ' An empty alignment means left. Otherwise the text is converted to
                            ' the enum number: "1" is right, "2" is centre, and any other number,
                            ' 3 included, falls to left.
                            amot = IIf(part2(cpt + 2) = "", Alignement.Gauche, part2(cpt + 2))
                            If rempl <> "" Then rempl = rempl & " "
                            ' Text longer than its column is cut to the width, so left and right
                            ' columns take exactly their width.
                            If mot.Length > nalign Then lglmot = mot.Substring(0, nalign)
                            Select Case amot
                                Case Alignement.Droite
                                    rempl = rempl & Space(nalign - lglmot.Length) & lglmot
                                Case Alignement.Centrer
                                    ' This centring uses \ integer division, which truncates:
                                    ' width 10 and 3 characters give 3 spaces. No right padding
                                    ' follows, so the next column starts early.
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
            ' The bold value 8 is added to the size value below to form the single ESC ! mode
            ' byte. For example, Double and bold give 48 + 8 = 56.
            Case FontStyle.Gras
                prxcome = 8
            Case FontStyle.Normal
                prxcome = 0
        End Select

        Select Case Taille
            Case FontTaille.Espace
                prxtail = ChrW(27) & "!" & Chr(32 + prxcome)
            Case FontTaille.Normal
                prxtail = ChrW(27) & "!" & Chr(0 + prxcome)
            Case FontTaille.Double
                prxtail = ChrW(27) & "!" & Chr(48 + prxcome)
        End Select

        Select Case Couleur
            Case FontCouleur.Noir
                prxcpt = ""
            Case FontCouleur.Rouge
                prxcpt = ""
        End Select

        ' ESC t 16 selects character table 16 ahead of the text of every line.
        MyLigne = ChrW(27) & "t" & Chr(16) & MyLigne

        ' The mode prefix comes first, then the table selection, the text and CR LF, so each line
        ' carries its own formatting.
        PreparerLigne = prxstyle & prxcpt & prxtail & MyLigne & vbCrLf

    End Function

    Public Overrides Function PreparerCoupure(ByVal Coupure As CoupurePapier) As String
        Select Case Coupure
            Case CoupurePapier.Partiel, CoupurePapier.Total
                ' Partial and total cuts send the same GS V sequence. Sans and any other value
                ' return an empty string, so nothing is sent.
                Return ChrW(29) & "VB" & Chr(155)
            Case Else
                Return ""
        End Select
    End Function

    Public Overrides Function CodeBarre(ByVal NumCarte As String) As String
        Dim resultat As String

        ' Module width 4, twice the 2 used by Printer.CodeBarre.
        resultat = ChrW(29) & "w" & ChrW(4)
        ' The height byte is the character 'x', value 120.
        resultat = resultat & ChrW(29) & "h" & "x"
        resultat = resultat & ChrW(29) & "H" & ChrW(0)
        ' GS k with 5 as its first parameter. The card number follows, and the NUL appended below
        ' ends the data.
        resultat = resultat & ChrW(29) & "k" & ChrW(5)
        resultat = resultat & NumCarte
        resultat = resultat & ChrW(0) & vbLf

        Return resultat
    End Function

    ''' <summary>
    ''' Returns the column count used by every alignment mode: 42 for Normal and 21 for every other
    ''' size. Style is not read.
    ''' </summary>
    Private Function GetNbCharLine(ByVal Style As FontStyle, ByVal Taille As FontTaille) As Integer
        If Taille = FontTaille.Normal Then Return 42
        If Taille = FontTaille.Espace Then Return 21
        Return 21
    End Function

    ''' <summary>
    ''' Passes straight through to the ESC p drawer sequence of Printer.
    ''' </summary>
    Public Overrides Function OuvrirTiroirCaisse() As String
        Return MyBase.OuvrirTiroirCaisse()
    End Function

End Class
