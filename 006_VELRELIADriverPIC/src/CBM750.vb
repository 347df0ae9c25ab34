' Formats receipt lines and paper cuts as printer strings for a printer that is 40 columns wide at
' normal size. PreparerLigne removes accents and pads or lays out the text for the requested
' alignment. It then adds control characters for style and colour in front and ends the line with
' CRLF. The width comes from GetNbCharLine, which halves it for any size other than Normal.
' PreparerCoupure feeds paper before the cut sequence, and the cash drawer command is the base
' class one.
Option Strict On
Option Explicit On 

Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.DriverPic.CartePIC


Public Class CBM750
    Inherits Printer

    ''' <summary>
    ''' Base column count. GetNbCharLine adds 4 to it, which gives 40 columns at Normal size and 20
    ''' at any other size.
    ''' </summary>
    Private Const NB_CHAR_LINE As Integer = 36

    Public Overrides Function PreparerLigne(Ligne As String, Optional Style As FontStyle = FontStyle.Normal, Optional Taille As FontTaille = FontTaille.Normal, Optional Couleur As FontCouleur = FontCouleur.Noir, Optional AlignementLigne As Alignement = Alignement.Gauche) As String
        Dim NbCarCenter As Integer
        Dim RepeterEspace As Integer
        Dim LigneSansAccent As String
        Dim CodeTaille As String = ""
        Dim CodeStyle As String = ""
        Dim CodeCouleur As String = ""

        ' Every alignment below uses this width, which is 40 or 20 columns.
        NbCarCenter = GetNbCharLine(Style, Taille)

        LigneSansAccent = Convert.SansAccent(Ligne)
        Select Case AlignementLigne
            Case Alignement.Centrer
                If LigneSansAccent.Length < NbCarCenter Then
                    ' Only left padding is added. CInt rounds halves to even: at width 40, a
                    ' 35-character line gives 2.5 and so 2 spaces, while a 33-character line gives
                    ' 3.5 and so 4. Lines already at or over the width are not changed or cut.
                    RepeterEspace = CInt((NbCarCenter - LigneSansAccent.Length) / 2)
                    LigneSansAccent = Space(RepeterEspace) + LigneSansAccent
                End If

            Case Alignement.Droite
                If LigneSansAccent.Length < NbCarCenter Then
                    ' For example, at width 40 the text "TOTAL" gets 35 spaces in front of it.
                    RepeterEspace = (NbCarCenter - LigneSansAccent.Length)
                    LigneSansAccent = Space(RepeterEspace) + LigneSansAccent
                End If

            Case Alignement.Justifier
                ' Justifier reads a line split on '|'. If there are exactly two non-empty parts,
                ' they become left and right text. Otherwise the line is read as triples of text,
                ' width and alignment.
                Dim Data As String() = LigneSansAccent.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim iTaille As Integer
                Dim iAlign As Alignement
                Dim sAlign As String
                Dim sLigne As String
                Dim sColonne As String

                If Data.Length = 2 Then
                    ' At width 40, "TOTAL|12.50" keeps both parts and puts 30 spaces between them.
                    ' A left part that is too long is cut so that the right part still ends at
                    ' column 40.
                    If Data(0).Length > (NbCarCenter - Data(1).Length) Then Data(0) = Data(0).Substring(0, (NbCarCenter - Data(1).Length))
                    RepeterEspace = (NbCarCenter - (Data(0).Length + Data(1).Length))
                    LigneSansAccent = Data(0) + Space(RepeterEspace) + Data(1)
                Else
                    sLigne = ""
                    sColonne = ""
                    ' The line is split again, this time keeping empty entries, so that an empty
                    ' alignment field keeps its place in the triple.
                    Data = LigneSansAccent.Split(New Char() {"|"c}, StringSplitOptions.None)
                    For i As Integer = 0 To Data.Length - 1 Step 3
                        sAlign = Data(i)
                        sColonne = sAlign

                        If (i + 1) < Data.Length Then
                            iTaille = CInt(Data((i + 1)))
                            ' An empty alignment field means Gauche. Otherwise the field is parsed
                            ' as the number of an Alignement value.
                            iAlign = CType(CInt(IIf(Data((i + 2)) = "", Alignement.Gauche, Data((i + 2)))), Alignement)

                            ' Columns are joined with one space, so the line length is the sum of
                            ' the widths plus one for each gap.
                            If sLigne <> "" Then sLigne &= " "
                            ' Text longer than its column is cut. For "AB" in a column of width 6,
                            ' Droite gives 4 spaces then AB, and Centrer gives 2 spaces then AB
                            ' with no padding after. Any other alignment gives AB then 4 spaces.
                            If sAlign.Length > iTaille Then sColonne = sAlign.Substring(0, iTaille)
                            Select Case iAlign
                                Case Alignement.Droite
                                    sLigne &= Space(iTaille - sColonne.Length) & sColonne
                                Case Alignement.Centrer
                                    sLigne &= Space((iTaille - sColonne.Length) \ 2) & sColonne
                                Case Else
                                    sLigne &= sColonne & Space(iTaille - sColonne.Length)
                            End Select
                        End If

                    Next
                    LigneSansAccent = sLigne
                End If
        End Select

        ' Only Gras and Normal produce a style character. Other styles produce none.
        Select Case Style
            Case Printer.FontStyle.Gras
                CodeStyle = Chr(14)
            Case Printer.FontStyle.Normal
                CodeStyle = Chr(15)
        End Select

        ' Both sizes produce an empty code. Size only changes the width, through GetNbCharLine.
        Select Case Taille
            Case Printer.FontTaille.Espace
                CodeTaille = ""
            Case Printer.FontTaille.Normal
                CodeTaille = ""
        End Select

        Select Case Couleur
            Case Printer.FontCouleur.Noir
                CodeCouleur = ""
            Case Printer.FontCouleur.Rouge
                CodeCouleur = Chr(19)
        End Select

        ' The prefix order is style, then colour, then size.
        LigneSansAccent = CodeStyle & CodeCouleur & CodeTaille & LigneSansAccent & vbCrLf

        Return LigneSansAccent
    End Function

    Public Overrides Function PreparerCoupure(Coupure As CoupurePapier) As String
        Select Case Coupure
            Case Printer.CoupurePapier.Partiel
                ' Five line feeds move the paper forward before the escape sequence. The last byte
                ' is 1 for a partial cut and 0 for a total cut. Any other value returns an empty
                ' string, so nothing is sent.
                Return vbLf & vbLf & vbLf & vbLf & vbLf & Chr(&H1B) & "P" & Chr(1)
            Case Printer.CoupurePapier.Total
                Return vbLf & vbLf & vbLf & vbLf & vbLf & Chr(&H1B) & "P" & Chr(0)
            Case Else
                Return ""
        End Select
    End Function

    Overrides Function OuvrirTiroirCaisse() As String
        Return MyBase.OuvrirTiroirCaisse
    End Function

    Private Function GetNbCharLine(ByVal Style As FontStyle, ByVal Taille As FontTaille) As Integer
        If Taille = Printer.FontTaille.Normal Then
            Return NB_CHAR_LINE + 4
        Else
            Return CInt((NB_CHAR_LINE + 4) / 2)
        End If
    End Function

End Class
