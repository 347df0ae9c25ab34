''' <summary>
''' Produces command strings for another printer model through the same PreparerLigne path as
''' ODP200. That path lays the text out to the width from GetNbCharLine, adds an ESC ! mode byte and
''' ESC t 16, and ends with CR LF. Double size uses mode value 33 instead of 48. CodeBarre is not
''' overridden, so barcodes come from Printer with module width 2. Nothing is stored between calls.
''' </summary>
Public Class PMU23XX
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
            ' As in the other printers, / followed by storing into an Integer rounds halves to
            ' even. At 42 columns, a 9-character line gets 33/2 = 16.5, stored as 16 spaces.
            Case Alignement.Centrer
                ' Lines at or over the width pass unchanged and are not truncated.
                If MyLigne.Length < nbc Then
                    esp = (nbc - MyLigne.Length) / 2
                    MyLigne = Space(esp) & MyLigne
                End If
            Case Alignement.Droite
                If MyLigne.Length < nbc Then
                    ' Width 21 for Double: a 15-character line gets 6 spaces in front.
                    esp = nbc - MyLigne.Length
                    MyLigne = Space(esp) & MyLigne
                End If
            Case Alignement.Justifier
                ' Empty entries are removed, so doubled or leading pipes do not change the
                ' two-part test.
                part = MyLigne.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                ' Label and value at opposite edges. At width 21, "Sous-total|8.00" keeps
                ' "Sous-total" (10), pads 21 - 14 = 7 spaces, then "8.00". The value must not
                ' exceed the width.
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
                    ' The column form keeps empty fields so that every third entry starts a
                    ' column: text, width, alignment.
                    part2 = MyLigne.Split(New Char() {"|"c}, StringSplitOptions.None)
                    For cpt = 0 To part2.Length - 1 Step 3
                        mot = part2(cpt)
                        lglmot = mot
                        ' A final text without a width is not printed.
                        If cpt + 1 < part2.Length Then
                            ' The width text is converted implicitly to Integer; non-numeric text
                            ' throws InvalidCastException.
                            nalign = part2(cpt + 1)
                            ' An empty alignment field means left; "1" means right and "2" means
                            ' centre.
                            amot = IIf(part2(cpt + 2) = "", Alignement.Gauche, part2(cpt + 2))
                            If rempl <> "" Then rempl = rempl & " "
                            ' Columns never exceed their width because longer text is cut here.
                            If mot.Length > nalign Then lglmot = mot.Substring(0, nalign)
                            Select Case amot
                                Case Alignement.Droite
                                    rempl = rempl & Space(nalign - lglmot.Length) & lglmot
                                Case Alignement.Centrer
                                    ' Integer division: width 7 and 4 characters give 1 leading
                                    ' space and no trailing padding.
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
            ' Bold adds 8 to the mode byte; the Normal style adds nothing.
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
                ' Double and bold give 33 + 8 = 41 as the ESC ! byte.
                prxtail = ChrW(27) & "!" & Chr(33 + prxcome)
        End Select

        Select Case Couleur
            Case FontCouleur.Noir
                prxcpt = ""
            Case FontCouleur.Rouge
                prxcpt = ""
        End Select

        ' Code table 16 is selected before the text of each line.
        MyLigne = ChrW(27) & "t" & Chr(16) & MyLigne

        Return prxstyle & prxcpt & prxtail & MyLigne & vbCrLf

    End Function

    Public Overrides Function PreparerCoupure(ByVal Coupure As CoupurePapier) As String
        Select Case Coupure
            Case CoupurePapier.Partiel, CoupurePapier.Total
                ' Both cut types share one GS V sequence; Sans and anything else return an empty
                ' string.
                Return ChrW(29) & "VB" & Chr(155)
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' 42 columns for Normal, 21 otherwise; Style is ignored.
    ''' </summary>
    Private Function GetNbCharLine(ByVal Style As FontStyle, ByVal Taille As FontTaille) As Integer
        If Taille = FontTaille.Normal Then Return 42
        If Taille = FontTaille.Espace Then Return 21
        Return 21
    End Function

    ''' <summary>
    ''' Uses the ESC p drawer sequence of Printer.
    ''' </summary>
    Public Overrides Function OuvrirTiroirCaisse() As String
        Return MyBase.OuvrirTiroirCaisse()

    End Function


End Class
