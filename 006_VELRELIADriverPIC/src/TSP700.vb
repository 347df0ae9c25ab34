''' <summary>
''' Produces command strings for a printer that uses a different escape set from the ESC ! models.
''' Bold is switched with ESC E or ESC F, size with ESC W plus a font command, alignment with ESC GS
''' a, and barcodes with ESC b. PreparerLigne lays the text out to the GetNbCharLine width of 48, 36
''' or 24 columns, the same way as the other classes, then wraps it in these prefixes and CR LF.
''' Each line states bold and size again, so formatting from the previous line does not carry over.
''' </summary>
Public Class TSP700

    Inherits Printer

#Region "Méthodes Override"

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
            ' At 48 columns, a 21-character line gives 27/2 = 13.5, which rounds to even as 14
            ' spaces.
            Case Alignement.Centrer
                ' Lines at or above the width are sent as they are, without truncation.
                If MyLigne.Length < nbc Then
                    esp = (nbc - MyLigne.Length) / 2
                    MyLigne = Space(esp) & MyLigne
                End If
            Case Alignement.Droite
                If MyLigne.Length < nbc Then
                    ' Example: Double allows 24 columns, so a 20-character line gets 4 spaces.
                    esp = nbc - MyLigne.Length
                    MyLigne = Space(esp) & MyLigne
                End If
            Case Alignement.Justifier
                ' Empty pieces are removed before counting, so "|A|B|" is still two parts.
                part = MyLigne.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                ' Two parts are pushed to opposite edges. At 48 columns, "TVA|1.20" gives "TVA",
                ' 40 spaces, then "1.20". The value must fit within the width.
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
                    ' Empty fields are kept so text, width and alignment stay in groups of three.
                    part2 = MyLigne.Split(New Char() {"|"c}, StringSplitOptions.None)
                    For cpt = 0 To part2.Length - 1 Step 3
                        mot = part2(cpt)
                        lglmot = mot
                        ' A last text with no width after it is dropped. Each column must have all
                        ' three fields, even if the alignment is empty.
                        If cpt + 1 < part2.Length Then
                            ' Implicit text-to-Integer conversion; non-numeric widths throw
                            ' InvalidCastException.
                            nalign = part2(cpt + 1)
                            ' Empty means left, "1" right, "2" centre, and anything else left.
                            amot = IIf(part2(cpt + 2) = "", Alignement.Gauche, part2(cpt + 2))
                            If rempl <> "" Then rempl = rempl & " "
                            ' Longer text is cut to the column width before padding.
                            If mot.Length > nalign Then lglmot = mot.Substring(0, nalign)
                            Select Case amot
                                Case Alignement.Droite
                                    rempl = rempl & Space(nalign - lglmot.Length) & lglmot
                                Case Alignement.Centrer
                                    ' Truncating division with no right padding: width 9 and 4
                                    ' characters give 2 spaces, and the column takes 6 positions.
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
            ' Normal sends ESC F explicitly, so bold set on a previous line is switched off. A
            ' Style value outside the two cases sends neither command.
            Case FontStyle.Gras
                prxstyle = ChrW(27) & "E"
            Case FontStyle.Normal
                prxstyle = ChrW(27) & "F"
        End Select

        ' Each size pairs ESC W '0' or '1' with ESC ':' or ESC 'M'. GetNbCharLine must give the
        ' matching column count, 36 for Espace and 24 for Double, for the padding to line up.
        Select Case Taille
            Case FontTaille.Espace
                prxtail = ChrW(27) & "W0" & ChrW(27) & ":"
            Case FontTaille.Normal
                prxtail = ChrW(27) & "W0" & ChrW(27) & "M"
            Case FontTaille.Double
                prxtail = ChrW(27) & "W1" & ChrW(27) & "M"
        End Select

        Select Case Couleur
            Case FontCouleur.Noir
                prxcpt = ""
            Case FontCouleur.Rouge
                prxcpt = ""
        End Select

        ' ESC GS t with a space parameter sits right before the text, after the bold and size
        ' commands.
        MyLigne = ChrW(27) & Chr(29) & "t" & " " & MyLigne

        ' Bold command first, then size, table selection, text and CR LF.
        PreparerLigne = prxstyle & prxcpt & prxtail & MyLigne & vbCrLf

    End Function

    Public Overrides Function PreparerCoupure(ByVal Coupure As CoupurePapier) As String

        Select Case Coupure
            Case CoupurePapier.Partiel
                ' Partial and total cuts are identical: five line feeds, then ESC d '1'. Sans
                ' returns nothing.
                Return vbLf & vbLf & vbLf & vbLf & vbLf & ChrW(27) & Chr(100) & Chr(49)
            Case CoupurePapier.Total
                Return vbLf & vbLf & vbLf & vbLf & vbLf & ChrW(27) & Chr(100) & Chr(49)
            Case Else
                Return ""
        End Select


    End Function

#End Region

    ''' <summary>
    ''' 48 columns for Normal, 36 for Espace, 24 for Double and any other value; Style is not read.
    ''' </summary>
    Private Function GetNbCharLine(ByVal Style As FontStyle, ByVal Taille As FontTaille) As Integer
        If Taille = FontTaille.Normal Then
            Return 48
        ElseIf Taille = FontTaille.Espace Then
            Return 36
        Else
            Return 24
        End If

    End Function

    Public Overrides Function CodeBarre(ByVal NumCarte As String) As String
        Dim resultat As String
        ' ESC b with parameters 5, 1 and 6, then the character 'x' before the card number. Byte 30
        ' ends the data instead of the NUL used by the ESC ! printers.
        resultat = ChrW(27) & "b" & Chr(5) & Chr(1) & Chr(6)
        resultat = resultat + "x"
        resultat = resultat + NumCarte
        resultat = resultat + Chr(30)
        Return resultat
    End Function

    ''' <summary>
    ''' Same choices as Printer.SetAlignement but prefixed with ESC GS. Gauche, Justifier and any
    ''' other value give '0'.
    ''' </summary>
    Public Overrides Function SetAlignement(ByVal Align As Alignement) As String
        Select Case Align
            Case Alignement.Centrer
                Return ChrW(27) & Chr(29) & "a1"
            Case Alignement.Droite
                Return ChrW(27) & Chr(29) & "a2"
            Case Else
                Return ChrW(27) & Chr(29) & "a0"
        End Select
    End Function
End Class
