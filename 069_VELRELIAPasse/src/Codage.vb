' Converts eight-digit card numbers to and from a coded form, and resolves raw reader input to
' card numbers and establishments. Each coding letter selects an 8×8 digit matrix. Coding
' multiplies the eight input digits by that matrix modulo 10 and may then substitute each output
' digit through a ten-character table. Decoding substitutes the input digits first and then
' applies its own matrix. DecoderMultiple and DecoderTicketRemplace try one configured letter or
' every letter from Data.GetAllCodageEtab, and keep only results that Data.GetEtabCanHasCarte ties
' to an establishment. CoderCarte gets its letter and three-digit prefix from GetTypeCodage. The
' class keeps no state of its own; configuration is read from ConfigEVROTEC on each call.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass

Public Class Codage

    ''' <summary>
    ''' Output policy for hybrid-reader numbers, read from the "sFormatCarte2" setting. noConvert
    ''' keeps only the raw number, convert keeps only the base-16-to-10 conversion, and defaut (also
    ''' used for any other setting value) keeps both.
    ''' </summary>
    Private Enum Carte2Type
        defaut
        noConvert
        convert
    End Enum

#Region "Codage Carte"
    ''' <summary>
    ''' Public entry point for decoding one card with a given coding letter. It returns "-2" for
    ''' non-numeric input, "" for an unknown letter, the input unchanged for "Z", and otherwise an
    ''' eight-digit string.
    ''' </summary>
    Public Shared Function DecodeCarte(ByVal sCarteToDecode As String, ByVal TypeCodage As String) As String
        Return Decoder(sCarteToDecode, TypeCodage)
    End Function
    ''' <summary>
    ''' Works in three steps: pick the matrix and optional digit table from TypeCodage, turn the
    ''' first eight characters into digits (substituted through the table when one is set), then
    ''' compute each output digit as a row-by-input dot product modulo 10. Only the first eight
    ''' characters are read, so shorter numeric input makes Substring throw instead of returning a
    ''' code.
    ''' </summary>
    Private Shared Function Decoder(ByVal sCarteToDecode As String, ByVal TypeCodage As String) As String
        Dim I As Integer
        Dim J As Integer
        ' This numeric check is the only input check before the digits are sliced. It is also
        ' where callers get "-2", which DecoderMultiple and DecoderTicketRemplace pass on as a
        ' failure.
        If IsNumeric(sCarteToDecode) = False Then Return "-2"
        ' The bounds are upper indices, so these arrays hold 9×9 and 9 cells. Only indices 0 to 7
        ' are ever read or written.
        Dim Matrice(8, 8) As Integer
        Dim Carte(8) As Integer
        Dim CarteDecode(8) As Integer
        Dim Decodeur As String = ""
        Dim CarteSortieS As String
        ' Each case fills all 64 matrix cells and sets Decodeur. Cases P, Q and R also need the
        ' substituted digits before they can choose a matrix. Any letter not listed here exits
        ' early.
        Select Case TypeCodage
            ' K, V, W and A leave Decodeur empty, so for these letters the input digits go into
            ' the matrix product without substitution.
            Case "K"
                Decodeur = ""
                Matrice(0, 0) = 9 : Matrice(0, 1) = 9 : Matrice(0, 2) = 9 : Matrice(0, 3) = 9 : Matrice(0, 4) = 9 : Matrice(0, 5) = 1 : Matrice(0, 6) = 9 : Matrice(0, 7) = 9
                Matrice(1, 0) = 1 : Matrice(1, 1) = 9 : Matrice(1, 2) = 9 : Matrice(1, 3) = 9 : Matrice(1, 4) = 9 : Matrice(1, 5) = 0 : Matrice(1, 6) = 9 : Matrice(1, 7) = 9
                Matrice(2, 0) = 0 : Matrice(2, 1) = 9 : Matrice(2, 2) = 9 : Matrice(2, 3) = 1 : Matrice(2, 4) = 9 : Matrice(2, 5) = 0 : Matrice(2, 6) = 9 : Matrice(2, 7) = 9
                Matrice(3, 0) = 0 : Matrice(3, 1) = 9 : Matrice(3, 2) = 9 : Matrice(3, 3) = 0 : Matrice(3, 4) = 9 : Matrice(3, 5) = 0 : Matrice(3, 6) = 1 : Matrice(3, 7) = 9
                Matrice(4, 0) = 0 : Matrice(4, 1) = 1 : Matrice(4, 2) = 9 : Matrice(4, 3) = 0 : Matrice(4, 4) = 9 : Matrice(4, 5) = 0 : Matrice(4, 6) = 0 : Matrice(4, 7) = 9
                Matrice(5, 0) = 0 : Matrice(5, 1) = 0 : Matrice(5, 2) = 9 : Matrice(5, 3) = 0 : Matrice(5, 4) = 1 : Matrice(5, 5) = 0 : Matrice(5, 6) = 0 : Matrice(5, 7) = 9
                Matrice(6, 0) = 0 : Matrice(6, 1) = 0 : Matrice(6, 2) = 9 : Matrice(6, 3) = 0 : Matrice(6, 4) = 0 : Matrice(6, 5) = 0 : Matrice(6, 6) = 0 : Matrice(6, 7) = 1
                Matrice(7, 0) = 0 : Matrice(7, 1) = 0 : Matrice(7, 2) = 1 : Matrice(7, 3) = 0 : Matrice(7, 4) = 0 : Matrice(7, 5) = 0 : Matrice(7, 6) = 0 : Matrice(7, 7) = 0

            Case "V"
                Decodeur = ""
                Matrice(0, 0) = 2 : Matrice(0, 1) = 9 : Matrice(0, 2) = 5 : Matrice(0, 3) = 9 : Matrice(0, 4) = 7 : Matrice(0, 5) = 5 : Matrice(0, 6) = 4 : Matrice(0, 7) = 3
                Matrice(1, 0) = 3 : Matrice(1, 1) = 7 : Matrice(1, 2) = 8 : Matrice(1, 3) = 6 : Matrice(1, 4) = 5 : Matrice(1, 5) = 6 : Matrice(1, 6) = 7 : Matrice(1, 7) = 4
                Matrice(2, 0) = 5 : Matrice(2, 1) = 3 : Matrice(2, 2) = 8 : Matrice(2, 3) = 3 : Matrice(2, 4) = 1 : Matrice(2, 5) = 4 : Matrice(2, 6) = 1 : Matrice(2, 7) = 3
                Matrice(3, 0) = 1 : Matrice(3, 1) = 6 : Matrice(3, 2) = 6 : Matrice(3, 3) = 7 : Matrice(3, 4) = 3 : Matrice(3, 5) = 1 : Matrice(3, 6) = 2 : Matrice(3, 7) = 3
                Matrice(4, 0) = 1 : Matrice(4, 1) = 9 : Matrice(4, 2) = 7 : Matrice(4, 3) = 3 : Matrice(4, 4) = 5 : Matrice(4, 5) = 5 : Matrice(4, 6) = 8 : Matrice(4, 7) = 9
                Matrice(5, 0) = 2 : Matrice(5, 1) = 4 : Matrice(5, 2) = 9 : Matrice(5, 3) = 5 : Matrice(5, 4) = 7 : Matrice(5, 5) = 1 : Matrice(5, 6) = 6 : Matrice(5, 7) = 1
                Matrice(6, 0) = 5 : Matrice(6, 1) = 2 : Matrice(6, 2) = 6 : Matrice(6, 3) = 5 : Matrice(6, 4) = 7 : Matrice(6, 5) = 5 : Matrice(6, 6) = 5 : Matrice(6, 7) = 2
                Matrice(7, 0) = 9 : Matrice(7, 1) = 3 : Matrice(7, 2) = 1 : Matrice(7, 3) = 3 : Matrice(7, 4) = 7 : Matrice(7, 5) = 4 : Matrice(7, 6) = 9 : Matrice(7, 7) = 6

            Case "W"
                Decodeur = ""
                Matrice(0, 0) = 2 : Matrice(0, 1) = 1 : Matrice(0, 2) = 4 : Matrice(0, 3) = 6 : Matrice(0, 4) = 4 : Matrice(0, 5) = 8 : Matrice(0, 6) = 3 : Matrice(0, 7) = 2
                Matrice(1, 0) = 7 : Matrice(1, 1) = 6 : Matrice(1, 2) = 3 : Matrice(1, 3) = 4 : Matrice(1, 4) = 4 : Matrice(1, 5) = 4 : Matrice(1, 6) = 4 : Matrice(1, 7) = 4
                Matrice(2, 0) = 3 : Matrice(2, 1) = 2 : Matrice(2, 2) = 9 : Matrice(2, 3) = 3 : Matrice(2, 4) = 6 : Matrice(2, 5) = 9 : Matrice(2, 6) = 1 : Matrice(2, 7) = 9
                Matrice(3, 0) = 5 : Matrice(3, 1) = 8 : Matrice(3, 2) = 7 : Matrice(3, 3) = 4 : Matrice(3, 4) = 2 : Matrice(3, 5) = 2 : Matrice(3, 6) = 9 : Matrice(3, 7) = 5
                Matrice(4, 0) = 3 : Matrice(4, 1) = 4 : Matrice(4, 2) = 6 : Matrice(4, 3) = 4 : Matrice(4, 4) = 6 : Matrice(4, 5) = 1 : Matrice(4, 6) = 7 : Matrice(4, 7) = 2
                Matrice(5, 0) = 9 : Matrice(5, 1) = 7 : Matrice(5, 2) = 4 : Matrice(5, 3) = 1 : Matrice(5, 4) = 5 : Matrice(5, 5) = 6 : Matrice(5, 6) = 1 : Matrice(5, 7) = 1
                Matrice(6, 0) = 1 : Matrice(6, 1) = 6 : Matrice(6, 2) = 5 : Matrice(6, 3) = 4 : Matrice(6, 4) = 5 : Matrice(6, 5) = 1 : Matrice(6, 6) = 5 : Matrice(6, 7) = 1
                Matrice(7, 0) = 7 : Matrice(7, 1) = 1 : Matrice(7, 2) = 8 : Matrice(7, 3) = 5 : Matrice(7, 4) = 3 : Matrice(7, 5) = 1 : Matrice(7, 6) = 2 : Matrice(7, 7) = 7

            Case "A"
                Decodeur = ""
                Matrice(0, 0) = 5 : Matrice(0, 1) = 6 : Matrice(0, 2) = 4 : Matrice(0, 3) = 5 : Matrice(0, 4) = 2 : Matrice(0, 5) = 5 : Matrice(0, 6) = 5 : Matrice(0, 7) = 5
                Matrice(1, 0) = 1 : Matrice(1, 1) = 5 : Matrice(1, 2) = 3 : Matrice(1, 3) = 8 : Matrice(1, 4) = 6 : Matrice(1, 5) = 6 : Matrice(1, 6) = 8 : Matrice(1, 7) = 8
                Matrice(2, 0) = 3 : Matrice(2, 1) = 7 : Matrice(2, 2) = 5 : Matrice(2, 3) = 5 : Matrice(2, 4) = 3 : Matrice(2, 5) = 8 : Matrice(2, 6) = 3 : Matrice(2, 7) = 9
                Matrice(3, 0) = 9 : Matrice(3, 1) = 7 : Matrice(3, 2) = 2 : Matrice(3, 3) = 5 : Matrice(3, 4) = 8 : Matrice(3, 5) = 1 : Matrice(3, 6) = 2 : Matrice(3, 7) = 1
                Matrice(4, 0) = 6 : Matrice(4, 1) = 8 : Matrice(4, 2) = 7 : Matrice(4, 3) = 1 : Matrice(4, 4) = 9 : Matrice(4, 5) = 9 : Matrice(4, 6) = 5 : Matrice(4, 7) = 9
                Matrice(5, 0) = 2 : Matrice(5, 1) = 7 : Matrice(5, 2) = 9 : Matrice(5, 3) = 8 : Matrice(5, 4) = 5 : Matrice(5, 5) = 8 : Matrice(5, 6) = 7 : Matrice(5, 7) = 9
                Matrice(6, 0) = 1 : Matrice(6, 1) = 7 : Matrice(6, 2) = 8 : Matrice(6, 3) = 5 : Matrice(6, 4) = 3 : Matrice(6, 5) = 2 : Matrice(6, 6) = 6 : Matrice(6, 7) = 3
                Matrice(7, 0) = 2 : Matrice(7, 1) = 5 : Matrice(7, 2) = 3 : Matrice(7, 3) = 8 : Matrice(7, 4) = 4 : Matrice(7, 5) = 6 : Matrice(7, 6) = 3 : Matrice(7, 7) = 7

            Case "B"
                ' From here on, each letter sets a ten-character Decodeur. Input digit d is
                ' replaced by the character at index d, so the string must hold all ten positions.
                Decodeur = "6510943278"
                Matrice(0, 0) = 1 : Matrice(0, 1) = 3 : Matrice(0, 2) = 7 : Matrice(0, 3) = 9 : Matrice(0, 4) = 1 : Matrice(0, 5) = 2 : Matrice(0, 6) = 3 : Matrice(0, 7) = 1
                Matrice(1, 0) = 9 : Matrice(1, 1) = 5 : Matrice(1, 2) = 5 : Matrice(1, 3) = 9 : Matrice(1, 4) = 7 : Matrice(1, 5) = 1 : Matrice(1, 6) = 9 : Matrice(1, 7) = 4
                Matrice(2, 0) = 6 : Matrice(2, 1) = 4 : Matrice(2, 2) = 2 : Matrice(2, 3) = 1 : Matrice(2, 4) = 3 : Matrice(2, 5) = 8 : Matrice(2, 6) = 7 : Matrice(2, 7) = 5
                Matrice(3, 0) = 7 : Matrice(3, 1) = 5 : Matrice(3, 2) = 4 : Matrice(3, 3) = 9 : Matrice(3, 4) = 3 : Matrice(3, 5) = 5 : Matrice(3, 6) = 3 : Matrice(3, 7) = 9
                Matrice(4, 0) = 4 : Matrice(4, 1) = 7 : Matrice(4, 2) = 9 : Matrice(4, 3) = 9 : Matrice(4, 4) = 6 : Matrice(4, 5) = 1 : Matrice(4, 6) = 6 : Matrice(4, 7) = 8
                Matrice(5, 0) = 6 : Matrice(5, 1) = 1 : Matrice(5, 2) = 4 : Matrice(5, 3) = 4 : Matrice(5, 4) = 2 : Matrice(5, 5) = 8 : Matrice(5, 6) = 6 : Matrice(5, 7) = 1
                Matrice(6, 0) = 5 : Matrice(6, 1) = 6 : Matrice(6, 2) = 6 : Matrice(6, 3) = 3 : Matrice(6, 4) = 3 : Matrice(6, 5) = 8 : Matrice(6, 6) = 4 : Matrice(6, 7) = 1
                Matrice(7, 0) = 2 : Matrice(7, 1) = 4 : Matrice(7, 2) = 9 : Matrice(7, 3) = 9 : Matrice(7, 4) = 5 : Matrice(7, 5) = 3 : Matrice(7, 6) = 4 : Matrice(7, 7) = 4

            Case "C"
                Decodeur = "7359218064"
                Matrice(0, 0) = 6 : Matrice(0, 1) = 8 : Matrice(0, 2) = 1 : Matrice(0, 3) = 5 : Matrice(0, 4) = 1 : Matrice(0, 5) = 3 : Matrice(0, 6) = 9 : Matrice(0, 7) = 6
                Matrice(1, 0) = 1 : Matrice(1, 1) = 6 : Matrice(1, 2) = 6 : Matrice(1, 3) = 6 : Matrice(1, 4) = 4 : Matrice(1, 5) = 2 : Matrice(1, 6) = 3 : Matrice(1, 7) = 4
                Matrice(2, 0) = 2 : Matrice(2, 1) = 3 : Matrice(2, 2) = 1 : Matrice(2, 3) = 9 : Matrice(2, 4) = 9 : Matrice(2, 5) = 1 : Matrice(2, 6) = 9 : Matrice(2, 7) = 8
                Matrice(3, 0) = 6 : Matrice(3, 1) = 8 : Matrice(3, 2) = 1 : Matrice(3, 3) = 9 : Matrice(3, 4) = 1 : Matrice(3, 5) = 9 : Matrice(3, 6) = 9 : Matrice(3, 7) = 1
                Matrice(4, 0) = 4 : Matrice(4, 1) = 5 : Matrice(4, 2) = 2 : Matrice(4, 3) = 5 : Matrice(4, 4) = 8 : Matrice(4, 5) = 6 : Matrice(4, 6) = 8 : Matrice(4, 7) = 1
                Matrice(5, 0) = 6 : Matrice(5, 1) = 6 : Matrice(5, 2) = 2 : Matrice(5, 3) = 5 : Matrice(5, 4) = 7 : Matrice(5, 5) = 7 : Matrice(5, 6) = 5 : Matrice(5, 7) = 3
                Matrice(6, 0) = 4 : Matrice(6, 1) = 3 : Matrice(6, 2) = 3 : Matrice(6, 3) = 7 : Matrice(6, 4) = 2 : Matrice(6, 5) = 3 : Matrice(6, 6) = 4 : Matrice(6, 7) = 2
                Matrice(7, 0) = 2 : Matrice(7, 1) = 6 : Matrice(7, 2) = 6 : Matrice(7, 3) = 9 : Matrice(7, 4) = 4 : Matrice(7, 5) = 7 : Matrice(7, 6) = 9 : Matrice(7, 7) = 6

            Case "D"
                Decodeur = "3582017694"
                Matrice(0, 0) = 2 : Matrice(0, 1) = 3 : Matrice(0, 2) = 6 : Matrice(0, 3) = 5 : Matrice(0, 4) = 9 : Matrice(0, 5) = 9 : Matrice(0, 6) = 4 : Matrice(0, 7) = 8
                Matrice(1, 0) = 9 : Matrice(1, 1) = 6 : Matrice(1, 2) = 6 : Matrice(1, 3) = 9 : Matrice(1, 4) = 5 : Matrice(1, 5) = 8 : Matrice(1, 6) = 6 : Matrice(1, 7) = 6
                Matrice(2, 0) = 8 : Matrice(2, 1) = 3 : Matrice(2, 2) = 6 : Matrice(2, 3) = 8 : Matrice(2, 4) = 6 : Matrice(2, 5) = 2 : Matrice(2, 6) = 8 : Matrice(2, 7) = 9
                Matrice(3, 0) = 8 : Matrice(3, 1) = 5 : Matrice(3, 2) = 3 : Matrice(3, 3) = 5 : Matrice(3, 4) = 7 : Matrice(3, 5) = 1 : Matrice(3, 6) = 7 : Matrice(3, 7) = 2
                Matrice(4, 0) = 8 : Matrice(4, 1) = 9 : Matrice(4, 2) = 6 : Matrice(4, 3) = 6 : Matrice(4, 4) = 1 : Matrice(4, 5) = 3 : Matrice(4, 6) = 6 : Matrice(4, 7) = 2
                Matrice(5, 0) = 2 : Matrice(5, 1) = 4 : Matrice(5, 2) = 3 : Matrice(5, 3) = 5 : Matrice(5, 4) = 8 : Matrice(5, 5) = 2 : Matrice(5, 6) = 2 : Matrice(5, 7) = 4
                Matrice(6, 0) = 4 : Matrice(6, 1) = 6 : Matrice(6, 2) = 6 : Matrice(6, 3) = 4 : Matrice(6, 4) = 8 : Matrice(6, 5) = 2 : Matrice(6, 6) = 1 : Matrice(6, 7) = 3
                Matrice(7, 0) = 7 : Matrice(7, 1) = 3 : Matrice(7, 2) = 9 : Matrice(7, 3) = 2 : Matrice(7, 4) = 4 : Matrice(7, 5) = 4 : Matrice(7, 6) = 8 : Matrice(7, 7) = 2

            Case "E"
                Decodeur = "2564708193"
                Matrice(0, 0) = 3 : Matrice(0, 1) = 4 : Matrice(0, 2) = 2 : Matrice(0, 3) = 3 : Matrice(0, 4) = 2 : Matrice(0, 5) = 2 : Matrice(0, 6) = 4 : Matrice(0, 7) = 1
                Matrice(1, 0) = 8 : Matrice(1, 1) = 4 : Matrice(1, 2) = 5 : Matrice(1, 3) = 6 : Matrice(1, 4) = 7 : Matrice(1, 5) = 6 : Matrice(1, 6) = 7 : Matrice(1, 7) = 4
                Matrice(2, 0) = 1 : Matrice(2, 1) = 4 : Matrice(2, 2) = 2 : Matrice(2, 3) = 3 : Matrice(2, 4) = 3 : Matrice(2, 5) = 4 : Matrice(2, 6) = 5 : Matrice(2, 7) = 3
                Matrice(3, 0) = 4 : Matrice(3, 1) = 9 : Matrice(3, 2) = 7 : Matrice(3, 3) = 9 : Matrice(3, 4) = 2 : Matrice(3, 5) = 5 : Matrice(3, 6) = 9 : Matrice(3, 7) = 4
                Matrice(4, 0) = 9 : Matrice(4, 1) = 3 : Matrice(4, 2) = 7 : Matrice(4, 3) = 5 : Matrice(4, 4) = 6 : Matrice(4, 5) = 6 : Matrice(4, 6) = 9 : Matrice(4, 7) = 5
                Matrice(5, 0) = 4 : Matrice(5, 1) = 8 : Matrice(5, 2) = 3 : Matrice(5, 3) = 4 : Matrice(5, 4) = 3 : Matrice(5, 5) = 1 : Matrice(5, 6) = 8 : Matrice(5, 7) = 9
                Matrice(6, 0) = 2 : Matrice(6, 1) = 3 : Matrice(6, 2) = 4 : Matrice(6, 3) = 2 : Matrice(6, 4) = 5 : Matrice(6, 5) = 4 : Matrice(6, 6) = 4 : Matrice(6, 7) = 9
                Matrice(7, 0) = 6 : Matrice(7, 1) = 5 : Matrice(7, 2) = 3 : Matrice(7, 3) = 5 : Matrice(7, 4) = 1 : Matrice(7, 5) = 1 : Matrice(7, 6) = 9 : Matrice(7, 7) = 1

            Case "F"
                Decodeur = "6349071528"
                Matrice(0, 0) = 4 : Matrice(0, 1) = 1 : Matrice(0, 2) = 9 : Matrice(0, 3) = 9 : Matrice(0, 4) = 5 : Matrice(0, 5) = 6 : Matrice(0, 6) = 7 : Matrice(0, 7) = 8
                Matrice(1, 0) = 7 : Matrice(1, 1) = 5 : Matrice(1, 2) = 6 : Matrice(1, 3) = 4 : Matrice(1, 4) = 8 : Matrice(1, 5) = 6 : Matrice(1, 6) = 5 : Matrice(1, 7) = 7
                Matrice(2, 0) = 3 : Matrice(2, 1) = 4 : Matrice(2, 2) = 6 : Matrice(2, 3) = 5 : Matrice(2, 4) = 5 : Matrice(2, 5) = 4 : Matrice(2, 6) = 7 : Matrice(2, 7) = 2
                Matrice(3, 0) = 4 : Matrice(3, 1) = 5 : Matrice(3, 2) = 9 : Matrice(3, 3) = 2 : Matrice(3, 4) = 9 : Matrice(3, 5) = 1 : Matrice(3, 6) = 6 : Matrice(3, 7) = 6
                Matrice(4, 0) = 5 : Matrice(4, 1) = 9 : Matrice(4, 2) = 2 : Matrice(4, 3) = 5 : Matrice(4, 4) = 5 : Matrice(4, 5) = 9 : Matrice(4, 6) = 3 : Matrice(4, 7) = 7
                Matrice(5, 0) = 5 : Matrice(5, 1) = 3 : Matrice(5, 2) = 2 : Matrice(5, 3) = 3 : Matrice(5, 4) = 4 : Matrice(5, 5) = 8 : Matrice(5, 6) = 7 : Matrice(5, 7) = 3
                Matrice(6, 0) = 9 : Matrice(6, 1) = 6 : Matrice(6, 2) = 4 : Matrice(6, 3) = 2 : Matrice(6, 4) = 1 : Matrice(6, 5) = 7 : Matrice(6, 6) = 2 : Matrice(6, 7) = 9
                Matrice(7, 0) = 7 : Matrice(7, 1) = 6 : Matrice(7, 2) = 8 : Matrice(7, 3) = 3 : Matrice(7, 4) = 6 : Matrice(7, 5) = 4 : Matrice(7, 6) = 7 : Matrice(7, 7) = 4

            Case "G"
                Decodeur = "7358041692"
                Matrice(0, 0) = 5 : Matrice(0, 1) = 5 : Matrice(0, 2) = 8 : Matrice(0, 3) = 8 : Matrice(0, 4) = 7 : Matrice(0, 5) = 9 : Matrice(0, 6) = 2 : Matrice(0, 7) = 2
                Matrice(1, 0) = 3 : Matrice(1, 1) = 2 : Matrice(1, 2) = 7 : Matrice(1, 3) = 1 : Matrice(1, 4) = 2 : Matrice(1, 5) = 6 : Matrice(1, 6) = 2 : Matrice(1, 7) = 7
                Matrice(2, 0) = 5 : Matrice(2, 1) = 1 : Matrice(2, 2) = 1 : Matrice(2, 3) = 5 : Matrice(2, 4) = 2 : Matrice(2, 5) = 8 : Matrice(2, 6) = 2 : Matrice(2, 7) = 5
                Matrice(3, 0) = 4 : Matrice(3, 1) = 1 : Matrice(3, 2) = 5 : Matrice(3, 3) = 2 : Matrice(3, 4) = 6 : Matrice(3, 5) = 8 : Matrice(3, 6) = 3 : Matrice(3, 7) = 5
                Matrice(4, 0) = 9 : Matrice(4, 1) = 6 : Matrice(4, 2) = 6 : Matrice(4, 3) = 1 : Matrice(4, 4) = 2 : Matrice(4, 5) = 5 : Matrice(4, 6) = 4 : Matrice(4, 7) = 4
                Matrice(5, 0) = 1 : Matrice(5, 1) = 3 : Matrice(5, 2) = 4 : Matrice(5, 3) = 1 : Matrice(5, 4) = 9 : Matrice(5, 5) = 9 : Matrice(5, 6) = 9 : Matrice(5, 7) = 5
                Matrice(6, 0) = 4 : Matrice(6, 1) = 6 : Matrice(6, 2) = 8 : Matrice(6, 3) = 8 : Matrice(6, 4) = 8 : Matrice(6, 5) = 9 : Matrice(6, 6) = 1 : Matrice(6, 7) = 5
                Matrice(7, 0) = 8 : Matrice(7, 1) = 9 : Matrice(7, 2) = 7 : Matrice(7, 3) = 9 : Matrice(7, 4) = 4 : Matrice(7, 5) = 2 : Matrice(7, 6) = 9 : Matrice(7, 7) = 1

            Case "P"
                ' P, Q and R each hold two matrices. The one used depends on the parity of the
                ' last digit after substitution, so the digits must be substituted inside the case
                ' before the matrix is chosen.
                Decodeur = "2564708193"

                ' This early pass only feeds the parity test below. The shared loop after the
                ' Select rebuilds Carte from the raw string, so the substitution is not applied
                ' twice.
                For I = 0 To 7
                    Carte(I) = Val(sCarteToDecode.Substring(I, 1))
                    If Decodeur <> "" Then Carte(I) = Val(Decodeur.Substring(Carte(I), 1))
                Next I

                ' An even substituted last digit selects the first matrix and an odd one selects
                ' the second. For example, if the substituted digit is 4, the first block is used.
                If Carte(7) Mod 2 = 0 Then
                    Matrice(0, 0) = 6 : Matrice(0, 1) = 9 : Matrice(0, 2) = 2 : Matrice(0, 3) = 9 : Matrice(0, 4) = 7 : Matrice(0, 5) = 9 : Matrice(0, 6) = 6 : Matrice(0, 7) = 8
                    Matrice(1, 0) = 4 : Matrice(1, 1) = 6 : Matrice(1, 2) = 9 : Matrice(1, 3) = 1 : Matrice(1, 4) = 4 : Matrice(1, 5) = 3 : Matrice(1, 6) = 4 : Matrice(1, 7) = 6
                    Matrice(2, 0) = 7 : Matrice(2, 1) = 6 : Matrice(2, 2) = 5 : Matrice(2, 3) = 7 : Matrice(2, 4) = 1 : Matrice(2, 5) = 1 : Matrice(2, 6) = 1 : Matrice(2, 7) = 1
                    Matrice(3, 0) = 5 : Matrice(3, 1) = 5 : Matrice(3, 2) = 3 : Matrice(3, 3) = 5 : Matrice(3, 4) = 6 : Matrice(3, 5) = 9 : Matrice(3, 6) = 8 : Matrice(3, 7) = 7
                    Matrice(4, 0) = 8 : Matrice(4, 1) = 3 : Matrice(4, 2) = 7 : Matrice(4, 3) = 7 : Matrice(4, 4) = 8 : Matrice(4, 5) = 3 : Matrice(4, 6) = 8 : Matrice(4, 7) = 3
                    Matrice(5, 0) = 3 : Matrice(5, 1) = 7 : Matrice(5, 2) = 3 : Matrice(5, 3) = 8 : Matrice(5, 4) = 5 : Matrice(5, 5) = 6 : Matrice(5, 6) = 3 : Matrice(5, 7) = 5
                    Matrice(6, 0) = 7 : Matrice(6, 1) = 2 : Matrice(6, 2) = 8 : Matrice(6, 3) = 4 : Matrice(6, 4) = 1 : Matrice(6, 5) = 9 : Matrice(6, 6) = 8 : Matrice(6, 7) = 8
                    Matrice(7, 0) = 4 : Matrice(7, 1) = 8 : Matrice(7, 2) = 6 : Matrice(7, 3) = 8 : Matrice(7, 4) = 4 : Matrice(7, 5) = 8 : Matrice(7, 6) = 8 : Matrice(7, 7) = 9
                Else
                    Matrice(0, 0) = 5 : Matrice(0, 1) = 7 : Matrice(0, 2) = 1 : Matrice(0, 3) = 8 : Matrice(0, 4) = 8 : Matrice(0, 5) = 3 : Matrice(0, 6) = 7 : Matrice(0, 7) = 9
                    Matrice(1, 0) = 7 : Matrice(1, 1) = 4 : Matrice(1, 2) = 3 : Matrice(1, 3) = 5 : Matrice(1, 4) = 5 : Matrice(1, 5) = 4 : Matrice(1, 6) = 3 : Matrice(1, 7) = 9
                    Matrice(2, 0) = 5 : Matrice(2, 1) = 6 : Matrice(2, 2) = 5 : Matrice(2, 3) = 4 : Matrice(2, 4) = 9 : Matrice(2, 5) = 8 : Matrice(2, 6) = 8 : Matrice(2, 7) = 6
                    Matrice(3, 0) = 7 : Matrice(3, 1) = 4 : Matrice(3, 2) = 5 : Matrice(3, 3) = 4 : Matrice(3, 4) = 1 : Matrice(3, 5) = 9 : Matrice(3, 6) = 5 : Matrice(3, 7) = 1
                    Matrice(4, 0) = 6 : Matrice(4, 1) = 3 : Matrice(4, 2) = 8 : Matrice(4, 3) = 1 : Matrice(4, 4) = 8 : Matrice(4, 5) = 6 : Matrice(4, 6) = 9 : Matrice(4, 7) = 6
                    Matrice(5, 0) = 5 : Matrice(5, 1) = 2 : Matrice(5, 2) = 8 : Matrice(5, 3) = 4 : Matrice(5, 4) = 8 : Matrice(5, 5) = 1 : Matrice(5, 6) = 5 : Matrice(5, 7) = 5
                    Matrice(6, 0) = 6 : Matrice(6, 1) = 3 : Matrice(6, 2) = 9 : Matrice(6, 3) = 9 : Matrice(6, 4) = 4 : Matrice(6, 5) = 7 : Matrice(6, 6) = 3 : Matrice(6, 7) = 4
                    Matrice(7, 0) = 8 : Matrice(7, 1) = 8 : Matrice(7, 2) = 4 : Matrice(7, 3) = 8 : Matrice(7, 4) = 8 : Matrice(7, 5) = 8 : Matrice(7, 6) = 8 : Matrice(7, 7) = 1
                End If
            ' Same scheme as P, with its own substitution table and matrix pair.
            Case "Q"
                Decodeur = "6349071528"

                For I = 0 To 7
                    Carte(I) = Val(sCarteToDecode.Substring(I, 1))
                    If Decodeur <> "" Then Carte(I) = Val(Decodeur.Substring(Carte(I), 1))

                Next I

                If Carte(7) Mod 2 = 0 Then
                    Matrice(0, 0) = 6 : Matrice(0, 1) = 4 : Matrice(0, 2) = 8 : Matrice(0, 3) = 6 : Matrice(0, 4) = 8 : Matrice(0, 5) = 7 : Matrice(0, 6) = 7 : Matrice(0, 7) = 1
                    Matrice(1, 0) = 9 : Matrice(1, 1) = 5 : Matrice(1, 2) = 6 : Matrice(1, 3) = 6 : Matrice(1, 4) = 8 : Matrice(1, 5) = 8 : Matrice(1, 6) = 7 : Matrice(1, 7) = 9
                    Matrice(2, 0) = 4 : Matrice(2, 1) = 9 : Matrice(2, 2) = 7 : Matrice(2, 3) = 9 : Matrice(2, 4) = 4 : Matrice(2, 5) = 5 : Matrice(2, 6) = 2 : Matrice(2, 7) = 5
                    Matrice(3, 0) = 6 : Matrice(3, 1) = 5 : Matrice(3, 2) = 4 : Matrice(3, 3) = 8 : Matrice(3, 4) = 7 : Matrice(3, 5) = 9 : Matrice(3, 6) = 5 : Matrice(3, 7) = 3
                    Matrice(4, 0) = 2 : Matrice(4, 1) = 7 : Matrice(4, 2) = 2 : Matrice(4, 3) = 7 : Matrice(4, 4) = 7 : Matrice(4, 5) = 7 : Matrice(4, 6) = 6 : Matrice(4, 7) = 6
                    Matrice(5, 0) = 6 : Matrice(5, 1) = 8 : Matrice(5, 2) = 6 : Matrice(5, 3) = 9 : Matrice(5, 4) = 5 : Matrice(5, 5) = 6 : Matrice(5, 6) = 4 : Matrice(5, 7) = 9
                    Matrice(6, 0) = 8 : Matrice(6, 1) = 1 : Matrice(6, 2) = 5 : Matrice(6, 3) = 8 : Matrice(6, 4) = 8 : Matrice(6, 5) = 6 : Matrice(6, 6) = 5 : Matrice(6, 7) = 9
                    Matrice(7, 0) = 8 : Matrice(7, 1) = 6 : Matrice(7, 2) = 6 : Matrice(7, 3) = 8 : Matrice(7, 4) = 6 : Matrice(7, 5) = 2 : Matrice(7, 6) = 4 : Matrice(7, 7) = 5
                Else
                    Matrice(0, 0) = 9 : Matrice(0, 1) = 6 : Matrice(0, 2) = 6 : Matrice(0, 3) = 8 : Matrice(0, 4) = 9 : Matrice(0, 5) = 2 : Matrice(0, 6) = 2 : Matrice(0, 7) = 7
                    Matrice(1, 0) = 9 : Matrice(1, 1) = 8 : Matrice(1, 2) = 1 : Matrice(1, 3) = 4 : Matrice(1, 4) = 9 : Matrice(1, 5) = 9 : Matrice(1, 6) = 7 : Matrice(1, 7) = 1
                    Matrice(2, 0) = 8 : Matrice(2, 1) = 7 : Matrice(2, 2) = 9 : Matrice(2, 3) = 8 : Matrice(2, 4) = 3 : Matrice(2, 5) = 5 : Matrice(2, 6) = 9 : Matrice(2, 7) = 8
                    Matrice(3, 0) = 1 : Matrice(3, 1) = 3 : Matrice(3, 2) = 1 : Matrice(3, 3) = 9 : Matrice(3, 4) = 7 : Matrice(3, 5) = 1 : Matrice(3, 6) = 9 : Matrice(3, 7) = 2
                    Matrice(4, 0) = 7 : Matrice(4, 1) = 6 : Matrice(4, 2) = 7 : Matrice(4, 3) = 7 : Matrice(4, 4) = 4 : Matrice(4, 5) = 4 : Matrice(4, 6) = 9 : Matrice(4, 7) = 6
                    Matrice(5, 0) = 5 : Matrice(5, 1) = 8 : Matrice(5, 2) = 7 : Matrice(5, 3) = 4 : Matrice(5, 4) = 5 : Matrice(5, 5) = 3 : Matrice(5, 6) = 4 : Matrice(5, 7) = 6
                    Matrice(6, 0) = 6 : Matrice(6, 1) = 2 : Matrice(6, 2) = 5 : Matrice(6, 3) = 8 : Matrice(6, 4) = 5 : Matrice(6, 5) = 2 : Matrice(6, 6) = 6 : Matrice(6, 7) = 8
                    Matrice(7, 0) = 4 : Matrice(7, 1) = 4 : Matrice(7, 2) = 8 : Matrice(7, 3) = 4 : Matrice(7, 4) = 2 : Matrice(7, 5) = 2 : Matrice(7, 6) = 4 : Matrice(7, 7) = 7
                End If
            ' Same scheme as P and Q, with its own substitution table and matrix pair.
            Case "R"
                Decodeur = "7358041692"
                For I = 0 To 7
                    Carte(I) = Val(sCarteToDecode.Substring(I, 1))
                    If Decodeur <> "" Then Carte(I) = Val(Decodeur.Substring(Carte(I), 1))

                Next I

                If Carte(7) Mod 2 = 0 Then
                    Matrice(0, 0) = 5 : Matrice(0, 1) = 7 : Matrice(0, 2) = 2 : Matrice(0, 3) = 6 : Matrice(0, 4) = 4 : Matrice(0, 5) = 6 : Matrice(0, 6) = 2 : Matrice(0, 7) = 6
                    Matrice(1, 0) = 1 : Matrice(1, 1) = 4 : Matrice(1, 2) = 6 : Matrice(1, 3) = 2 : Matrice(1, 4) = 6 : Matrice(1, 5) = 8 : Matrice(1, 6) = 9 : Matrice(1, 7) = 1
                    Matrice(2, 0) = 3 : Matrice(2, 1) = 2 : Matrice(2, 2) = 1 : Matrice(2, 3) = 8 : Matrice(2, 4) = 1 : Matrice(2, 5) = 3 : Matrice(2, 6) = 8 : Matrice(2, 7) = 4
                    Matrice(3, 0) = 6 : Matrice(3, 1) = 1 : Matrice(3, 2) = 2 : Matrice(3, 3) = 2 : Matrice(3, 4) = 7 : Matrice(3, 5) = 4 : Matrice(3, 6) = 8 : Matrice(3, 7) = 7
                    Matrice(4, 0) = 9 : Matrice(4, 1) = 3 : Matrice(4, 2) = 8 : Matrice(4, 3) = 4 : Matrice(4, 4) = 4 : Matrice(4, 5) = 3 : Matrice(4, 6) = 4 : Matrice(4, 7) = 9
                    Matrice(5, 0) = 3 : Matrice(5, 1) = 4 : Matrice(5, 2) = 6 : Matrice(5, 3) = 9 : Matrice(5, 4) = 6 : Matrice(5, 5) = 7 : Matrice(5, 6) = 2 : Matrice(5, 7) = 7
                    Matrice(6, 0) = 4 : Matrice(6, 1) = 6 : Matrice(6, 2) = 1 : Matrice(6, 3) = 3 : Matrice(6, 4) = 1 : Matrice(6, 5) = 7 : Matrice(6, 6) = 7 : Matrice(6, 7) = 9
                    Matrice(7, 0) = 8 : Matrice(7, 1) = 8 : Matrice(7, 2) = 2 : Matrice(7, 3) = 2 : Matrice(7, 4) = 2 : Matrice(7, 5) = 8 : Matrice(7, 6) = 4 : Matrice(7, 7) = 7
                Else
                    Matrice(0, 0) = 1 : Matrice(0, 1) = 3 : Matrice(0, 2) = 7 : Matrice(0, 3) = 5 : Matrice(0, 4) = 2 : Matrice(0, 5) = 2 : Matrice(0, 6) = 1 : Matrice(0, 7) = 9
                    Matrice(1, 0) = 3 : Matrice(1, 1) = 4 : Matrice(1, 2) = 4 : Matrice(1, 3) = 3 : Matrice(1, 4) = 6 : Matrice(1, 5) = 8 : Matrice(1, 6) = 9 : Matrice(1, 7) = 7
                    Matrice(2, 0) = 7 : Matrice(2, 1) = 6 : Matrice(2, 2) = 5 : Matrice(2, 3) = 2 : Matrice(2, 4) = 9 : Matrice(2, 5) = 4 : Matrice(2, 6) = 6 : Matrice(2, 7) = 2
                    Matrice(3, 0) = 5 : Matrice(3, 1) = 8 : Matrice(3, 2) = 8 : Matrice(3, 3) = 2 : Matrice(3, 4) = 2 : Matrice(3, 5) = 9 : Matrice(3, 6) = 8 : Matrice(3, 7) = 7
                    Matrice(4, 0) = 6 : Matrice(4, 1) = 3 : Matrice(4, 2) = 6 : Matrice(4, 3) = 1 : Matrice(4, 4) = 6 : Matrice(4, 5) = 5 : Matrice(4, 6) = 8 : Matrice(4, 7) = 4
                    Matrice(5, 0) = 8 : Matrice(5, 1) = 6 : Matrice(5, 2) = 7 : Matrice(5, 3) = 8 : Matrice(5, 4) = 9 : Matrice(5, 5) = 2 : Matrice(5, 6) = 7 : Matrice(5, 7) = 1
                    Matrice(6, 0) = 8 : Matrice(6, 1) = 2 : Matrice(6, 2) = 7 : Matrice(6, 3) = 5 : Matrice(6, 4) = 8 : Matrice(6, 5) = 2 : Matrice(6, 6) = 8 : Matrice(6, 7) = 5
                    Matrice(7, 0) = 4 : Matrice(7, 1) = 6 : Matrice(7, 2) = 4 : Matrice(7, 3) = 4 : Matrice(7, 4) = 6 : Matrice(7, 5) = 2 : Matrice(7, 6) = 2 : Matrice(7, 7) = 3
                End If
            ' Z means no coding, so the string is returned as is. This happens after the numeric
            ' check but with no length check.
            Case "Z"
                Return sCarteToDecode
            ' An unknown letter gives an empty string. Callers that take Substring(3, 5) of the
            ' result depend on getting a known letter here.
            Case Else
                Return ""
        End Select

        ' Rebuilds every digit from the raw input for all letters. Val of a single character gives
        ' its digit value.
        For I = 0 To 7
            Carte(I) = Val(sCarteToDecode.Substring(I, 1))
            ' Substitution by position: with a table whose character at index 3 is "9", an input
            ' digit 3 becomes 9. Carte(I) must be 0 to 9 for the index to be valid.
            If Decodeur <> "" Then Carte(I) = Val(Decodeur.Substring(Carte(I), 1))

        Next I

        CarteSortieS = ""
        For I = 0 To 7
            CarteDecode(I) = 0
            For J = 0 To 7
                ' Mod binds tighter than +, so each product is reduced before it is added. The
                ' next line reduces the running sum again, so the final digit equals the full dot
                ' product modulo 10.
                CarteDecode(I) = CarteDecode(I) + Carte(J) * Matrice(I, J) Mod 10
                CarteDecode(I) = CarteDecode(I) Mod 10
            Next J
            ' Every digit is 0 to 9, so the result always has exactly eight characters, leading
            ' zeros included.
            CarteSortieS = CarteSortieS + CarteDecode(I).ToString.Trim
        Next I

        Return CarteSortieS
    End Function
    ''' <summary>
    ''' Overload for callers that know whether the reader is hybrid. It passes bCodageTS as False,
    ''' so a non-TS iProg setting decodes with that single letter.
    ''' </summary>
    Public Overloads Shared Function DecodageMultiple(ByVal sCarte As String, ByVal LecteurHybride As Boolean, ByRef sEtabS As String) As String
        Return DecoderMultiple(sCarte, LecteurHybride, sEtabS, False)
    End Function
    ''' <summary>
    ''' Overload that forces the multi-code path: no hybrid handling, and every letter from
    ''' Data.GetAllCodageEtab is tried unless that list is empty.
    ''' </summary>
    Public Overloads Shared Function DecodageMultiple(ByVal sCarte As String, ByRef sEtabS As String) As String
        Return DecoderMultiple(sCarte, False, sEtabS, True)
    End Function
    ''' <summary>
    ''' Turns a raw read into a comma-separated list of candidate card numbers and fills sEtabS with
    ''' matching establishment ids. It returns "-1" when no candidate was produced and "-2" when a
    ''' decode rejects the input as non-numeric. Hybrid input never reaches the coding matrices
    ''' unless it is an all-digit eight-character number not starting with "999" and the setting is
    ''' not convert; in that case it jumps to the coded branch.
    ''' </summary>
    Private Overloads Shared Function DecoderMultiple(ByVal sCarte As String, ByVal LecteurHybride As Boolean, ByRef sEtabS As String, ByVal bCodageTS As Boolean) As String
        Dim I As Integer
        Dim sListeCarte As String
        Dim aListeCarte As New ArrayList
        Dim sCarteDecode As String
        Dim sFormatCarte2 As Carte2Type = Carte2Type.defaut

        ' The setting is compared case-insensitively by upper-casing both sides. If ConfigEVROTEC
        ' is Nothing, sFormatCarte2 stays defaut.
        If Not ConfigEVROTEC Is Nothing Then
            Select Case ConfigEVROTEC.Value("sFormatCarte2", "defaut").ToUpper
                Case "noConvert".ToUpper : sFormatCarte2 = Carte2Type.noConvert
                Case "convert".ToUpper : sFormatCarte2 = Carte2Type.convert
            End Select
        End If
        ' Hybrid readers can deliver a hexadecimal number, a "999"-prefixed decimal number, or an
        ' eight-digit coded card. The checks below choose between these forms.
        If LecteurHybride = True Then
            Dim nTempo As Long = 0
            ' Only strings that parse as a Long are candidates for the "999" shortcut or the
            ' coded-card jump. Anything else, such as hex with letters, continues at the label
            ' below.
            If Long.TryParse(sCarte, nTempo) = True Then
                ' A "999" prefix means the number is already decimal. The jump lands on the next
                ' label, where the prefix is stripped and the base-16 conversion is skipped.
                If sCarte.StartsWith("999") = True Then GoTo DecoderBase10

                'Carte TS format Base 16
                If sCarte.Length = 8 AndAlso sFormatCarte2 <> Carte2Type.convert Then GoTo DecoderTransilien

            End If
' Shared handling for hybrid numbers that are not treated as coded cards. Its output always ends
' with sEtabS set to "0,", with no establishment lookup.
DecoderBase10:

            ' The character code is stored in a String and compared as a number. A letter above
            ' 'F' (code 70) is shifted down by 23, so 'G' (71) becomes '0' (48): for example
            ' "G1A2" becomes "01A2".
            Dim sFirstCar As String = Asc(sCarte.Substring(0, 1))
            If sFirstCar > 70 Then 'Si ASC(le premier caractère) > 90 - 20 on corrige pour cause de carte TS 
                sFirstCar = Chr(sFirstCar - 23)
                sCarte = sFirstCar + sCarte.Substring(1)
            End If

            Dim bBase10 As Boolean = False
            ' Removes the "999" marker, so "99912345678" yields "12345678". bBase10 records that
            ' no hex conversion should be tried.
            If sCarte.StartsWith("999") Then sCarte = sCarte.Substring(3) : bBase10 = True
            ' The raw string is a candidate unless the setting is convert, which keeps only
            ' converted values.
            If sFormatCarte2 <> Carte2Type.convert Then aListeCarte.Add(sCarte)

            ' Tries the hexadecimal reading unless the number was marked decimal or the setting is
            ' noConvert.
            If bBase10 = False AndAlso sFormatCarte2 <> Carte2Type.noConvert Then

                Try
                    ' Conversion failures are swallowed by the empty Catch, so an invalid hex
                    ' string adds nothing and the raw value, if kept, is the only candidate.
                    Dim sMyString As String = VELRELIA.Conversion.Convert.Base16To10(sCarte)
                    aListeCarte.Add(sMyString)
                    ' A short conversion is listed twice, once as is and once zero-padded to eight
                    ' digits. For example "1234" adds both "1234" and "00001234", so either stored
                    ' form can match.
                    If sMyString.Length < 8 Then
                        sMyString = sMyString.PadLeft(8, "0")
                        aListeCarte.Add(sMyString)
                    End If
                Catch ex As Exception

                End Try

            End If

            ' Hybrid reads are not tied to a specific establishment, so "0" is the only id. The
            ' trailing comma is trimmed at the end.
            sEtabS = "0,"
        Else
' Coded-card branch, also reached by the GoTo for eight-digit hybrid reads. Decoded cards
' contribute only their last five digits, Substring(3, 5), leaving out the three-digit prefix.
DecoderTransilien:
            ' iProg selects the coding letter. Its default is "A", and the value "TS" means the
            ' letter must be found per establishment.
            Dim sProg As String = ConfigEVROTEC.Value("iProg", "A")

            ' Single-letter mode: the decoded number is accepted without any establishment check,
            ' and sEtabS is set to "0".
            If sProg <> "TS" AndAlso bCodageTS = False Then
                sCarteDecode = DecodeCarte(sCarte, sProg)
                If sCarteDecode = "-2" Then Return "-2"
                aListeCarte.Add(sCarteDecode.Substring(3, 5))
                sEtabS = "0,"
            Else

                ' Multi-letter mode: every coding letter known to the data layer is tried in turn.
                Dim listeCodeTS As ArrayList = Data.GetAllCodageEtab()

                ' With no letters listed, this falls back to single-letter decoding with the iProg
                ' value.
                If listeCodeTS.Count = 0 Then
                    sCarteDecode = DecodeCarte(sCarte, sProg)
                    If sCarteDecode = "-2" Then Return "-2"
                    aListeCarte.Add(sCarteDecode.Substring(3, 5))
                    sEtabS = "0,"
                Else
                    Dim sEtabCodageSId As String
                    ' Each letter that decodes to a card an establishment accepts adds one
                    ' candidate and one id. Several letters can match, which is why the result is
                    ' a list. A "-2" from any letter ends the search.
                    For I = 0 To listeCodeTS.Count - 1
                        sCarteDecode = DecodeCarte(sCarte, listeCodeTS(I))
                        If sCarteDecode = "-2" Then Return "-2"
                        sListeCarte = ""
                        sEtabCodageSId = ""
                        ' Receives the establishment id ByRef. An empty string after the call
                        ' means no establishment accepts this decoded number under this letter.
                        Call Data.GetEtabCanHasCarte(listeCodeTS(I), sCarteDecode, sEtabCodageSId)

                        ' Ids are appended to whatever sEtabS held on entry; this branch does not
                        ' reset it first. For example, with ids 3 then 7 it grows by "3,7,".
                        If sEtabCodageSId.Length > 0 Then
                            sEtabS += sEtabCodageSId + ","
                            aListeCarte.Add(sCarteDecode.Substring(3, 5))
                        End If
                    Next I
                End If
            End If
        End If

        ' Joins the candidates with commas. For example, candidates "12345" and "67890" give
        ' "12345,67890".
        sListeCarte = ""
        If aListeCarte.Count > 0 Then
            For I = 0 To aListeCarte.Count - 1
                sListeCarte = sListeCarte + aListeCarte(I) & ","
            Next I
            ' Removes the trailing comma from both outputs. sEtabS is trimmed only when it is not
            ' empty, and only when at least one candidate exists.
            sListeCarte = sListeCarte.Substring(0, sListeCarte.Length - 1)
            If Not sEtabS = "" Then sEtabS = sEtabS.Substring(0, sEtabS.Length - 1)
            Return sListeCarte
        Else
            'Carte Non reconnue comme Carte Passe 
            Return "-1"
        End If
    End Function

#Region "Codage carte TS > 11"
    ''' <summary>
    ''' Convenience overload that keeps only the true/false result and discards the decoded number.
    ''' </summary>
    Public Overloads Shared Function DecoderTicketRemplace(ByVal sCarteBrute As String) As Boolean
        Dim sCarteTmp As String = sCarteBrute
        Dim sCarteDecode As String = ""
        Return DecoderTicketRemplace(sCarteTmp, sCarteDecode, True)
    End Function
    ''' <summary>
    ''' Returns the decoded number through sCarteDecode as well. It always passes bCodageTS as True,
    ''' so every letter from the data layer is tried.
    ''' </summary>
    Public Overloads Shared Function DecoderTicketRemplace(ByVal sCarteBrute As String, ByRef sCarteDecode As String) As Boolean
        Return DecoderTicketRemplace(sCarteBrute, sCarteDecode, True)
    End Function
    ''' <summary>
    ''' Decides whether a raw read is a replacement ticket. It tries each candidate letter and
    ''' reverses the prefix shift of 11 that CoderCarte applies to replacement tickets. The first
    ''' letter whose unshifted number an establishment accepts decides the result through
    ''' Data.IsCarteRemplace. If no letter matches, the result is False.
    ''' </summary>
    Private Overloads Shared Function DecoderTicketRemplace(ByVal sCarteBrute As String, ByRef sCarteDecode As String, ByVal bCodageTS As Boolean) As Boolean
        Dim tempCarte As Integer = 0
        sCarteDecode = ""
        Dim sEtabCodageSId As String
        Dim tempSecteur As Integer = 0
        ' iProg is read even when bCodageTS is True; in that case it is ignored and every letter
        ' from the data layer is tried.
        Dim modeCodage As String = ConfigEVROTEC.Value("iProg", "A")
        Dim listeCodeTS As ArrayList
        ' Both public overloads pass True, so this single-letter branch is reached only by a
        ' caller passing False.
        If modeCodage <> "TS" AndAlso bCodageTS = False Then
            listeCodeTS = New ArrayList
            listeCodeTS.Add(modeCodage)
        Else
            listeCodeTS = Data.GetAllCodageEtab()
        End If

        ' Every letter starts from tempCarte = 0. That way a failed parse for one letter cannot
        ' reuse the number found for another.
        For i As Integer = 0 To listeCodeTS.Count - 1
            tempCarte = 0
            sCarteDecode = DecodeCarte(sCarteBrute, listeCodeTS(i))
            ' A non-numeric read fails at once, because every letter would reject it the same way.
            If sCarteDecode = "-2" Then Return False


            tempSecteur = 0
            ' The first three decoded digits are the shifted prefix and the remaining digits are
            ' the card number.
            If sCarteDecode.Length > 3 Then
                Try
                    ' Parse errors are swallowed. tempCarte then stays 0 and the lookup below
                    ' simply finds no establishment.
                    tempSecteur = CInt(sCarteDecode.Substring(0, 3))

                    ' A prefix of 11 or less means adding 11 wrapped past 999 at coding time, so
                    ' it is unwrapped onto 989 to 1000. For example, coding prefix 995 gave 1006,
                    ' truncated to "006". Decoded prefix 6 gives 1000 + 6 − 11 = 995, and the card
                    ' becomes 995 followed by the five card digits.
                    If tempSecteur <= 11 Then
                        sEtabCodageSId = ""
                        tempSecteur = 1000 + tempSecteur - 11
                        tempCarte = CInt(tempSecteur.ToString & sCarteDecode.Substring(3))

                    Else
                        ' For larger prefixes, subtracting 1,100,000 from the eight-digit value
                        ' takes 11 from its first three digits. For example, 13412345 − 1100000 =
                        ' 12312345, which is prefix 123 with card 12345.
                        tempCarte = CInt(sCarteDecode) - 1100000
                    End If

                Catch
                End Try

            End If
            sEtabCodageSId = ""
            ' The unshifted number is zero-padded back to eight digits so it matches the stored
            ' eight-digit form. For example, a result of 1212345 is looked up as "01212345".
            Call Data.GetEtabCanHasCarte(listeCodeTS(i), tempCarte.ToString.PadLeft(8, "0"), sEtabCodageSId)

            ' A match returns the last five digits, without the shifted prefix, through
            ' sCarteDecode. The replacement status comes from the data layer for that card number.
            ' The loop stops at the first matching letter.
            If sEtabCodageSId.Length > 0 Then
                sCarteDecode = sCarteDecode.Substring(3)
                Return Data.IsCarteRemplace(CInt(sCarteDecode), True)
            End If
        Next
        ' Reached when no letter gave a number an establishment accepts. sCarteDecode then holds
        ' the last letter's full decoded string, or "" if the list was empty.
        Return False
    End Function
#End Region

#End Region

#Region "Codage Carte"
    ''' <summary>
    ''' Public wrapper that returns the coding letter for a card at an establishment. It also passes
    ''' back the establishment's three-character prefix through Etab_2p5.
    ''' </summary>
    Public Shared Function GetTypeCodage(ByVal NumCarte As Integer, ByVal Etab_Id As Integer, ByRef Etab_2p5 As String) As Char
        Return TypeCodage(NumCarte, Etab_Id, Etab_2p5)
    End Function
    ''' <summary>
    ''' Gets the coding letter from the establishment configuration. Only establishments flagged for
    ''' several codings query ZZZ_CodageCarte for the range containing the card. When the query
    ''' fails or finds no row, an empty string is returned and converted to the Char result.
    ''' </summary>
    Private Shared Function TypeCodage(ByVal NumCarte As Integer, ByVal Etab_Id As Integer, ByRef Etab_2p5 As String) As Char
        ' ListEtabConfig is indexed by Etab_Id. The prefix below is always set, even when the
        ' letter later comes from the table.
        Dim typeListe As TSF_EtabConfig = VELRELIA.Global.Variables.ListEtabConfig(Etab_Id)
        Dim result As DataSet
        ' Pads to four characters and drops the first, which leaves the last three for codes up to
        ' four long. For example "12" becomes "0012", then "012". A code longer than four loses
        ' only its first character.
        Etab_2p5 = typeListe.EtabInfos_Code_2p5.Trim.PadLeft(4, "0").Substring(1)

        'Recherche typeCodage pour les etab qui ont des cartes differentes 
        If typeListe.EtabConfig_Codage_Multi = False Then Return typeListe.EtabConfig_Codage

        result = New DataSet
        ' The query is built by string concatenation. Its ::int4 casts and SUBSTRING ... FROM ...
        ' FOR syntax are PostgreSQL.
        Dim req As String = "SELECT * FROM ZZZ_CodageCarte "
        req += " WHERE Etab_Id = " & Etab_Id
        req += " AND "
        ' A card of six or more digits is compared with the full stored bounds.
        If NumCarte > 99999 Then
            req += NumCarte & " BETWEEN CodageCarte_Debut::int4 AND CodageCarte_Fin::int4 "
        Else
            ' A card of up to five digits is compared with the last five digits of the bounds when
            ' both bounds are longer than five characters. For example, card 12345 against bounds
            ' 10010000 to 10019999 is tested between 10000 and 19999.
            req += " CASE LENGTH(CodageCarte_Debut::text) > 5 AND LENGTH(CodageCarte_Fin::text) > 5 "
            req += "   WHEN True THEN "
            req += NumCarte & " BETWEEN (SUBSTRING(CodageCarte_Debut::text FROM LENGTH(CodageCarte_Debut::text)-4 FOR 5))::int4 "
            req += "                AND (SUBSTRING(CodageCarte_Fin::text   FROM LENGTH(CodageCarte_Fin::text)  -4 FOR 5))::int4 "
            req += "   WHEN False THEN "
            req += NumCarte & " BETWEEN CodageCarte_Debut::int4 AND CodageCarte_Fin::int4 "
            req += " END "
        End If
        ' A failed query gives an empty result instead of an exception, so CoderCarte then reaches
        ' CodageCarte with an unknown letter and gets "0".
        If Variables.BDD.ExecuteSelect(req, "Codage2", result) = False Then
            Return String.Empty
        End If
        If result.Tables("Codage2").Rows.Count = 0 Then
            Return String.Empty
        End If
        ' With no ORDER BY, overlapping ranges for one establishment leave the chosen row up to
        ' the database.
        Return result.Tables("Codage2").Rows(0)("CodageCarte_Codage")
    End Function

    ''' <summary>
    ''' Codes an already assembled eight-digit string with an explicit letter, without adding an
    ''' establishment prefix.
    ''' </summary>
    Public Shared Function CoderCarte(ByVal sCarteACoder As String, ByVal TypeCodage As String) As String
        Return CodageCarte(sCarteACoder, TypeCodage)
    End Function

    ''' <summary>
    ''' Codes a bare card number for an establishment as a normal card, not as a replacement ticket.
    ''' </summary>
    Public Shared Function CoderCarte(ByVal sCarteACoder As String, ByVal IdEtab As Integer) As String
        Return CoderCarte(sCarteACoder, IdEtab, False)
    End Function

    ''' <summary>
    ''' Codage d'un ticket remplace avec un décalage de 11
    ''' </summary>
    Public Shared Function CoderCarte(ByVal sCarteACoder As String, ByVal IdEtab As Integer, ByVal bTicketRemplace As Boolean) As String
        ' Builds the eight-digit input from the establishment prefix and the card number, then
        ' codes it with the establishment's letter. An empty card gives "0". A non-numeric card
        ' makes CInt throw before any lookup.
        If sCarteACoder.Equals(String.Empty) Then Return "0"
        Dim sTypeCodage As String
        Dim Etab_2p5 As String = String.Empty

        ' Trimmed first so that both the numeric lookup and the padding see the card without
        ' surrounding spaces.
        sCarteACoder = sCarteACoder.Trim()
        ' The card is looked up as an integer, so leading zeros do not affect range matching.
        sTypeCodage = GetTypeCodage(CInt(sCarteACoder), IdEtab, Etab_2p5)
        ' Replacement tickets add 11 to the prefix and keep three digits on overflow. For example,
        ' 123 becomes 134, and 995 becomes 1006, which is cut to "006". DecoderTicketRemplace
        ' relies on exactly this wrap.
        If bTicketRemplace Then
            Etab_2p5 = CStr(CInt(Etab_2p5) + 11)
            If Etab_2p5.Length > 3 Then Etab_2p5 = Etab_2p5.Substring(1)
        End If
        ' Three prefix digits plus five card digits. For example, prefix "123" and card "42" give
        ' "12300042". A card longer than five digits is not cut, and CodageCarte reads only the
        ' first eight characters.
        sCarteACoder = Etab_2p5.PadLeft(3, "0") + sCarteACoder.PadLeft(5, "0")

        Return CodageCarte(sCarteACoder, sTypeCodage)
    End Function


    ''' <summary>
    ''' Coding counterpart of Decoder, applied in the opposite order: the matrix product is computed
    ''' on the plain digits, and the substitution table, when set, is applied to each output digit.
    ''' Returns "0" for an unknown letter and the input unchanged for "Z". The input must have at
    ''' least eight characters.
    ''' </summary>
    Private Shared Function CodageCarte(ByVal sCarteACoder As String, ByVal TypeCodage As String) As String
        Dim I As Integer
        Dim J As Integer
        Dim Matrice(8, 8) As Integer
        Dim Carte(8) As Integer
        Dim CarteCrypte(8) As Integer
        Dim Crypteur As String = ""
        Dim CarteSortieS As String
        ' Each case fills the full matrix. B to G and P to R also set Crypteur. K, V, W and A
        ' leave it empty, so their output digits are not substituted.
        Select Case TypeCodage
            Case "K"
                'K
                Matrice(0, 0) = 0 : Matrice(0, 1) = 1 : Matrice(0, 2) = 1 : Matrice(0, 3) = 2 : Matrice(0, 4) = 4 : Matrice(0, 5) = 8 : Matrice(0, 6) = 6 : Matrice(0, 7) = 2
                Matrice(1, 0) = 0 : Matrice(1, 1) = 0 : Matrice(1, 2) = 0 : Matrice(1, 3) = 0 : Matrice(1, 4) = 1 : Matrice(1, 5) = 1 : Matrice(1, 6) = 2 : Matrice(1, 7) = 4
                Matrice(2, 0) = 0 : Matrice(2, 1) = 0 : Matrice(2, 2) = 0 : Matrice(2, 3) = 0 : Matrice(2, 4) = 0 : Matrice(2, 5) = 0 : Matrice(2, 6) = 0 : Matrice(2, 7) = 1
                Matrice(3, 0) = 0 : Matrice(3, 1) = 0 : Matrice(3, 2) = 1 : Matrice(3, 3) = 1 : Matrice(3, 4) = 2 : Matrice(3, 5) = 4 : Matrice(3, 6) = 8 : Matrice(3, 7) = 6
                Matrice(4, 0) = 0 : Matrice(4, 1) = 0 : Matrice(4, 2) = 0 : Matrice(4, 3) = 0 : Matrice(4, 4) = 0 : Matrice(4, 5) = 1 : Matrice(4, 6) = 1 : Matrice(4, 7) = 2
                Matrice(5, 0) = 1 : Matrice(5, 1) = 1 : Matrice(5, 2) = 2 : Matrice(5, 3) = 4 : Matrice(5, 4) = 8 : Matrice(5, 5) = 6 : Matrice(5, 6) = 2 : Matrice(5, 7) = 4
                Matrice(6, 0) = 0 : Matrice(6, 1) = 0 : Matrice(6, 2) = 0 : Matrice(6, 3) = 1 : Matrice(6, 4) = 1 : Matrice(6, 5) = 2 : Matrice(6, 6) = 4 : Matrice(6, 7) = 8
                Matrice(7, 0) = 0 : Matrice(7, 1) = 0 : Matrice(7, 2) = 0 : Matrice(7, 3) = 0 : Matrice(7, 4) = 0 : Matrice(7, 5) = 0 : Matrice(7, 6) = 1 : Matrice(7, 7) = 1
            Case "V"
                'V
                Matrice(0, 0) = 1 : Matrice(0, 1) = 6 : Matrice(0, 2) = 8 : Matrice(0, 3) = 6 : Matrice(0, 4) = 1 : Matrice(0, 5) = 8 : Matrice(0, 6) = 6 : Matrice(0, 7) = 2
                Matrice(1, 0) = 7 : Matrice(1, 1) = 6 : Matrice(1, 2) = 8 : Matrice(1, 3) = 4 : Matrice(1, 4) = 2 : Matrice(1, 5) = 9 : Matrice(1, 6) = 8 : Matrice(1, 7) = 6
                Matrice(2, 0) = 3 : Matrice(2, 1) = 6 : Matrice(2, 2) = 4 : Matrice(2, 3) = 5 : Matrice(2, 4) = 3 : Matrice(2, 5) = 5 : Matrice(2, 6) = 8 : Matrice(2, 7) = 2
                Matrice(3, 0) = 1 : Matrice(3, 1) = 9 : Matrice(3, 2) = 8 : Matrice(3, 3) = 5 : Matrice(3, 4) = 7 : Matrice(3, 5) = 5 : Matrice(3, 6) = 4 : Matrice(3, 7) = 1
                Matrice(4, 0) = 7 : Matrice(4, 1) = 9 : Matrice(4, 2) = 1 : Matrice(4, 3) = 2 : Matrice(4, 4) = 8 : Matrice(4, 5) = 4 : Matrice(4, 6) = 7 : Matrice(4, 7) = 9
                Matrice(5, 0) = 4 : Matrice(5, 1) = 4 : Matrice(5, 2) = 6 : Matrice(5, 3) = 5 : Matrice(5, 4) = 9 : Matrice(5, 5) = 8 : Matrice(5, 6) = 5 : Matrice(5, 7) = 5
                Matrice(6, 0) = 3 : Matrice(6, 1) = 6 : Matrice(6, 2) = 9 : Matrice(6, 3) = 4 : Matrice(6, 4) = 7 : Matrice(6, 5) = 1 : Matrice(6, 6) = 1 : Matrice(6, 7) = 7
                Matrice(7, 0) = 7 : Matrice(7, 1) = 2 : Matrice(7, 2) = 9 : Matrice(7, 3) = 9 : Matrice(7, 4) = 1 : Matrice(7, 5) = 7 : Matrice(7, 6) = 4 : Matrice(7, 7) = 9
            Case "W"
                'W
                Matrice(0, 0) = 2 : Matrice(0, 1) = 6 : Matrice(0, 2) = 4 : Matrice(0, 3) = 2 : Matrice(0, 4) = 9 : Matrice(0, 5) = 1 : Matrice(0, 6) = 8 : Matrice(0, 7) = 7
                Matrice(1, 0) = 6 : Matrice(1, 1) = 7 : Matrice(1, 2) = 7 : Matrice(1, 3) = 7 : Matrice(1, 4) = 9 : Matrice(1, 5) = 4 : Matrice(1, 6) = 3 : Matrice(1, 7) = 1
                Matrice(2, 0) = 8 : Matrice(2, 1) = 7 : Matrice(2, 2) = 4 : Matrice(2, 3) = 8 : Matrice(2, 4) = 1 : Matrice(2, 5) = 9 : Matrice(2, 6) = 8 : Matrice(2, 7) = 3
                Matrice(3, 0) = 7 : Matrice(3, 1) = 3 : Matrice(3, 2) = 6 : Matrice(3, 3) = 4 : Matrice(3, 4) = 7 : Matrice(3, 5) = 5 : Matrice(3, 6) = 5 : Matrice(3, 7) = 8
                Matrice(4, 0) = 1 : Matrice(4, 1) = 5 : Matrice(4, 2) = 3 : Matrice(4, 3) = 4 : Matrice(4, 4) = 3 : Matrice(4, 5) = 5 : Matrice(4, 6) = 8 : Matrice(4, 7) = 6
                Matrice(5, 0) = 9 : Matrice(5, 1) = 7 : Matrice(5, 2) = 7 : Matrice(5, 3) = 1 : Matrice(5, 4) = 9 : Matrice(5, 5) = 9 : Matrice(5, 6) = 7 : Matrice(5, 7) = 6
                Matrice(6, 0) = 7 : Matrice(6, 1) = 1 : Matrice(6, 2) = 3 : Matrice(6, 3) = 7 : Matrice(6, 4) = 1 : Matrice(6, 5) = 8 : Matrice(6, 6) = 5 : Matrice(6, 7) = 5
                Matrice(7, 0) = 5 : Matrice(7, 1) = 8 : Matrice(7, 2) = 3 : Matrice(7, 3) = 4 : Matrice(7, 4) = 5 : Matrice(7, 5) = 6 : Matrice(7, 6) = 3 : Matrice(7, 7) = 9
            Case "A"
                'A
                Matrice(0, 0) = 5 : Matrice(0, 1) = 3 : Matrice(0, 2) = 7 : Matrice(0, 3) = 3 : Matrice(0, 4) = 4 : Matrice(0, 5) = 6 : Matrice(0, 6) = 3 : Matrice(0, 7) = 8
                Matrice(1, 0) = 3 : Matrice(1, 1) = 3 : Matrice(1, 2) = 4 : Matrice(1, 3) = 8 : Matrice(1, 4) = 9 : Matrice(1, 5) = 5 : Matrice(1, 6) = 6 : Matrice(1, 7) = 9
                Matrice(2, 0) = 8 : Matrice(2, 1) = 5 : Matrice(2, 2) = 7 : Matrice(2, 3) = 9 : Matrice(2, 4) = 5 : Matrice(2, 5) = 7 : Matrice(2, 6) = 3 : Matrice(2, 7) = 3
                Matrice(3, 0) = 3 : Matrice(3, 1) = 5 : Matrice(3, 2) = 2 : Matrice(3, 3) = 3 : Matrice(3, 4) = 8 : Matrice(3, 5) = 7 : Matrice(3, 6) = 7 : Matrice(3, 7) = 4
                Matrice(4, 0) = 8 : Matrice(4, 1) = 6 : Matrice(4, 2) = 4 : Matrice(4, 3) = 8 : Matrice(4, 4) = 8 : Matrice(4, 5) = 1 : Matrice(4, 6) = 6 : Matrice(4, 7) = 7
                Matrice(5, 0) = 6 : Matrice(5, 1) = 4 : Matrice(5, 2) = 2 : Matrice(5, 3) = 3 : Matrice(5, 4) = 2 : Matrice(5, 5) = 7 : Matrice(5, 6) = 7 : Matrice(5, 7) = 5
                Matrice(6, 0) = 2 : Matrice(6, 1) = 9 : Matrice(6, 2) = 6 : Matrice(6, 3) = 3 : Matrice(6, 4) = 1 : Matrice(6, 5) = 9 : Matrice(6, 6) = 2 : Matrice(6, 7) = 5
                Matrice(7, 0) = 9 : Matrice(7, 1) = 7 : Matrice(7, 2) = 9 : Matrice(7, 3) = 2 : Matrice(7, 4) = 3 : Matrice(7, 5) = 9 : Matrice(7, 6) = 1 : Matrice(7, 7) = 8
            ' From here on, each letter sets a ten-character Crypteur. An output digit d is
            ' replaced by the character at index d of that table.
            Case "B"
                'B
                Crypteur = "3276510894"
                Matrice(0, 0) = 3 : Matrice(0, 1) = 1 : Matrice(0, 2) = 1 : Matrice(0, 3) = 5 : Matrice(0, 4) = 6 : Matrice(0, 5) = 1 : Matrice(0, 6) = 8 : Matrice(0, 7) = 4
                Matrice(1, 0) = 8 : Matrice(1, 1) = 7 : Matrice(1, 2) = 5 : Matrice(1, 3) = 2 : Matrice(1, 4) = 4 : Matrice(1, 5) = 2 : Matrice(1, 6) = 3 : Matrice(1, 7) = 1
                Matrice(2, 0) = 2 : Matrice(2, 1) = 8 : Matrice(2, 2) = 1 : Matrice(2, 3) = 5 : Matrice(2, 4) = 6 : Matrice(2, 5) = 1 : Matrice(2, 6) = 7 : Matrice(2, 7) = 5
                Matrice(3, 0) = 1 : Matrice(3, 1) = 7 : Matrice(3, 2) = 5 : Matrice(3, 3) = 1 : Matrice(3, 4) = 5 : Matrice(3, 5) = 4 : Matrice(3, 6) = 3 : Matrice(3, 7) = 5
                Matrice(4, 0) = 8 : Matrice(4, 1) = 3 : Matrice(4, 2) = 5 : Matrice(4, 3) = 2 : Matrice(4, 4) = 1 : Matrice(4, 5) = 6 : Matrice(4, 6) = 1 : Matrice(4, 7) = 8
                Matrice(5, 0) = 1 : Matrice(5, 1) = 6 : Matrice(5, 2) = 9 : Matrice(5, 3) = 8 : Matrice(5, 4) = 2 : Matrice(5, 5) = 1 : Matrice(5, 6) = 9 : Matrice(5, 7) = 3
                Matrice(6, 0) = 9 : Matrice(6, 1) = 3 : Matrice(6, 2) = 8 : Matrice(6, 3) = 3 : Matrice(6, 4) = 6 : Matrice(6, 5) = 7 : Matrice(6, 6) = 9 : Matrice(6, 7) = 2
                Matrice(7, 0) = 4 : Matrice(7, 1) = 5 : Matrice(7, 2) = 5 : Matrice(7, 3) = 8 : Matrice(7, 4) = 2 : Matrice(7, 5) = 1 : Matrice(7, 6) = 1 : Matrice(7, 7) = 3
            Case "C"
                'C
                Crypteur = "7541928063"
                Matrice(0, 0) = 3 : Matrice(0, 1) = 3 : Matrice(0, 2) = 1 : Matrice(0, 3) = 3 : Matrice(0, 4) = 6 : Matrice(0, 5) = 7 : Matrice(0, 6) = 7 : Matrice(0, 7) = 3
                Matrice(1, 0) = 5 : Matrice(1, 1) = 4 : Matrice(1, 2) = 1 : Matrice(1, 3) = 4 : Matrice(1, 4) = 8 : Matrice(1, 5) = 8 : Matrice(1, 6) = 4 : Matrice(1, 7) = 2
                Matrice(2, 0) = 6 : Matrice(2, 1) = 2 : Matrice(2, 2) = 6 : Matrice(2, 3) = 5 : Matrice(2, 4) = 2 : Matrice(2, 5) = 1 : Matrice(2, 6) = 8 : Matrice(2, 7) = 2
                Matrice(3, 0) = 4 : Matrice(3, 1) = 4 : Matrice(3, 2) = 9 : Matrice(3, 3) = 5 : Matrice(3, 4) = 9 : Matrice(3, 5) = 8 : Matrice(3, 6) = 4 : Matrice(3, 7) = 2
                Matrice(4, 0) = 1 : Matrice(4, 1) = 6 : Matrice(4, 2) = 8 : Matrice(4, 3) = 7 : Matrice(4, 4) = 6 : Matrice(4, 5) = 5 : Matrice(4, 6) = 8 : Matrice(4, 7) = 7
                Matrice(5, 0) = 3 : Matrice(5, 1) = 4 : Matrice(5, 2) = 4 : Matrice(5, 3) = 6 : Matrice(5, 4) = 9 : Matrice(5, 5) = 3 : Matrice(5, 6) = 9 : Matrice(5, 7) = 2
                Matrice(6, 0) = 7 : Matrice(6, 1) = 8 : Matrice(6, 2) = 9 : Matrice(6, 3) = 9 : Matrice(6, 4) = 4 : Matrice(6, 5) = 7 : Matrice(6, 6) = 5 : Matrice(6, 7) = 5
                Matrice(7, 0) = 9 : Matrice(7, 1) = 8 : Matrice(7, 2) = 4 : Matrice(7, 3) = 9 : Matrice(7, 4) = 4 : Matrice(7, 5) = 6 : Matrice(7, 6) = 8 : Matrice(7, 7) = 6
            Case "D"
                'D
                Crypteur = "4530917628"
                Matrice(0, 0) = 9 : Matrice(0, 1) = 8 : Matrice(0, 2) = 5 : Matrice(0, 3) = 9 : Matrice(0, 4) = 6 : Matrice(0, 5) = 2 : Matrice(0, 6) = 5 : Matrice(0, 7) = 1
                Matrice(1, 0) = 2 : Matrice(1, 1) = 8 : Matrice(1, 2) = 9 : Matrice(1, 3) = 3 : Matrice(1, 4) = 7 : Matrice(1, 5) = 9 : Matrice(1, 6) = 5 : Matrice(1, 7) = 2
                Matrice(2, 0) = 9 : Matrice(2, 1) = 2 : Matrice(2, 2) = 6 : Matrice(2, 3) = 4 : Matrice(2, 4) = 7 : Matrice(2, 5) = 3 : Matrice(2, 6) = 4 : Matrice(2, 7) = 8
                Matrice(3, 0) = 7 : Matrice(3, 1) = 4 : Matrice(3, 2) = 6 : Matrice(3, 3) = 8 : Matrice(3, 4) = 7 : Matrice(3, 5) = 6 : Matrice(3, 6) = 8 : Matrice(3, 7) = 4
                Matrice(4, 0) = 8 : Matrice(4, 1) = 7 : Matrice(4, 2) = 5 : Matrice(4, 3) = 1 : Matrice(4, 4) = 9 : Matrice(4, 5) = 4 : Matrice(4, 6) = 5 : Matrice(4, 7) = 9
                Matrice(5, 0) = 6 : Matrice(5, 1) = 3 : Matrice(5, 2) = 2 : Matrice(5, 3) = 4 : Matrice(5, 4) = 3 : Matrice(5, 5) = 5 : Matrice(5, 6) = 2 : Matrice(5, 7) = 3
                Matrice(6, 0) = 6 : Matrice(6, 1) = 6 : Matrice(6, 2) = 4 : Matrice(6, 3) = 5 : Matrice(6, 4) = 7 : Matrice(6, 5) = 7 : Matrice(6, 6) = 4 : Matrice(6, 7) = 8
                Matrice(7, 0) = 6 : Matrice(7, 1) = 8 : Matrice(7, 2) = 6 : Matrice(7, 3) = 3 : Matrice(7, 4) = 3 : Matrice(7, 5) = 9 : Matrice(7, 6) = 9 : Matrice(7, 7) = 8
            Case "E"
                'E
                Crypteur = "5709312468"
                Matrice(0, 0) = 2 : Matrice(0, 1) = 6 : Matrice(0, 2) = 3 : Matrice(0, 3) = 8 : Matrice(0, 4) = 8 : Matrice(0, 5) = 1 : Matrice(0, 6) = 9 : Matrice(0, 7) = 3
                Matrice(1, 0) = 2 : Matrice(1, 1) = 6 : Matrice(1, 2) = 4 : Matrice(1, 3) = 7 : Matrice(1, 4) = 4 : Matrice(1, 5) = 8 : Matrice(1, 6) = 3 : Matrice(1, 7) = 5
                Matrice(2, 0) = 9 : Matrice(2, 1) = 7 : Matrice(2, 2) = 7 : Matrice(2, 3) = 6 : Matrice(2, 4) = 8 : Matrice(2, 5) = 8 : Matrice(2, 6) = 2 : Matrice(2, 7) = 8
                Matrice(3, 0) = 4 : Matrice(3, 1) = 1 : Matrice(3, 2) = 3 : Matrice(3, 3) = 6 : Matrice(3, 4) = 7 : Matrice(3, 5) = 9 : Matrice(3, 6) = 2 : Matrice(3, 7) = 5
                Matrice(4, 0) = 3 : Matrice(4, 1) = 1 : Matrice(4, 2) = 2 : Matrice(4, 3) = 9 : Matrice(4, 4) = 7 : Matrice(4, 5) = 6 : Matrice(4, 6) = 7 : Matrice(4, 7) = 9
                Matrice(5, 0) = 3 : Matrice(5, 1) = 7 : Matrice(5, 2) = 9 : Matrice(5, 3) = 5 : Matrice(5, 4) = 8 : Matrice(5, 5) = 1 : Matrice(5, 6) = 4 : Matrice(5, 7) = 7
                Matrice(6, 0) = 8 : Matrice(6, 1) = 9 : Matrice(6, 2) = 9 : Matrice(6, 3) = 9 : Matrice(6, 4) = 9 : Matrice(6, 5) = 6 : Matrice(6, 6) = 5 : Matrice(6, 7) = 9
                Matrice(7, 0) = 3 : Matrice(7, 1) = 9 : Matrice(7, 2) = 4 : Matrice(7, 3) = 4 : Matrice(7, 4) = 7 : Matrice(7, 5) = 4 : Matrice(7, 6) = 9 : Matrice(7, 7) = 2
            Case "F"
                'F
                Crypteur = "4681270593"
                Matrice(0, 0) = 7 : Matrice(0, 1) = 4 : Matrice(0, 2) = 7 : Matrice(0, 3) = 7 : Matrice(0, 4) = 5 : Matrice(0, 5) = 5 : Matrice(0, 6) = 8 : Matrice(0, 7) = 2
                Matrice(1, 0) = 5 : Matrice(1, 1) = 2 : Matrice(1, 2) = 1 : Matrice(1, 3) = 7 : Matrice(1, 4) = 2 : Matrice(1, 5) = 7 : Matrice(1, 6) = 7 : Matrice(1, 7) = 1
                Matrice(2, 0) = 5 : Matrice(2, 1) = 2 : Matrice(2, 2) = 3 : Matrice(2, 3) = 6 : Matrice(2, 4) = 5 : Matrice(2, 5) = 2 : Matrice(2, 6) = 7 : Matrice(2, 7) = 5
                Matrice(3, 0) = 2 : Matrice(3, 1) = 3 : Matrice(3, 2) = 6 : Matrice(3, 3) = 4 : Matrice(3, 4) = 4 : Matrice(3, 5) = 7 : Matrice(3, 6) = 4 : Matrice(3, 7) = 8
                Matrice(4, 0) = 8 : Matrice(4, 1) = 8 : Matrice(4, 2) = 3 : Matrice(4, 3) = 6 : Matrice(4, 4) = 6 : Matrice(4, 5) = 2 : Matrice(4, 6) = 2 : Matrice(4, 7) = 3
                Matrice(5, 0) = 6 : Matrice(5, 1) = 6 : Matrice(5, 2) = 3 : Matrice(5, 3) = 8 : Matrice(5, 4) = 3 : Matrice(5, 5) = 5 : Matrice(5, 6) = 4 : Matrice(5, 7) = 1
                Matrice(6, 0) = 1 : Matrice(6, 1) = 5 : Matrice(6, 2) = 7 : Matrice(6, 3) = 5 : Matrice(6, 4) = 1 : Matrice(6, 5) = 8 : Matrice(6, 6) = 2 : Matrice(6, 7) = 1
                Matrice(7, 0) = 9 : Matrice(7, 1) = 2 : Matrice(7, 2) = 1 : Matrice(7, 3) = 9 : Matrice(7, 4) = 4 : Matrice(7, 5) = 2 : Matrice(7, 6) = 3 : Matrice(7, 7) = 2
            Case "G"
                'G
                Crypteur = "4691527038"
                Matrice(0, 0) = 5 : Matrice(0, 1) = 2 : Matrice(0, 2) = 8 : Matrice(0, 3) = 4 : Matrice(0, 4) = 7 : Matrice(0, 5) = 3 : Matrice(0, 6) = 1 : Matrice(0, 7) = 8
                Matrice(1, 0) = 6 : Matrice(1, 1) = 1 : Matrice(1, 2) = 1 : Matrice(1, 3) = 2 : Matrice(1, 4) = 2 : Matrice(1, 5) = 6 : Matrice(1, 6) = 4 : Matrice(1, 7) = 8
                Matrice(2, 0) = 7 : Matrice(2, 1) = 7 : Matrice(2, 2) = 5 : Matrice(2, 3) = 6 : Matrice(2, 4) = 2 : Matrice(2, 5) = 3 : Matrice(2, 6) = 8 : Matrice(2, 7) = 9
                Matrice(3, 0) = 6 : Matrice(3, 1) = 2 : Matrice(3, 2) = 2 : Matrice(3, 3) = 3 : Matrice(3, 4) = 6 : Matrice(3, 5) = 2 : Matrice(3, 6) = 4 : Matrice(3, 7) = 5
                Matrice(4, 0) = 7 : Matrice(4, 1) = 9 : Matrice(4, 2) = 3 : Matrice(4, 3) = 7 : Matrice(4, 4) = 9 : Matrice(4, 5) = 2 : Matrice(4, 6) = 4 : Matrice(4, 7) = 7
                Matrice(5, 0) = 3 : Matrice(5, 1) = 2 : Matrice(5, 2) = 4 : Matrice(5, 3) = 3 : Matrice(5, 4) = 2 : Matrice(5, 5) = 3 : Matrice(5, 6) = 5 : Matrice(5, 7) = 7
                Matrice(6, 0) = 7 : Matrice(6, 1) = 4 : Matrice(6, 2) = 1 : Matrice(6, 3) = 2 : Matrice(6, 4) = 1 : Matrice(6, 5) = 9 : Matrice(6, 6) = 5 : Matrice(6, 7) = 9
                Matrice(7, 0) = 6 : Matrice(7, 1) = 2 : Matrice(7, 2) = 5 : Matrice(7, 3) = 9 : Matrice(7, 4) = 9 : Matrice(7, 5) = 8 : Matrice(7, 6) = 3 : Matrice(7, 7) = 4
            ' The matrix is chosen by the parity of the last character of the plain input. For
            ' example, an input ending in 6 uses the first block. Right returns a string, which
            ' Mod converts to a number.
            Case "P"
                'Doit etre  prioritaire à tout autre codage de carte quoiqu'il arrive
                Crypteur = "5709312468"
                If Right(sCarteACoder, 1) Mod 2 = 0 Then
                    Matrice(0, 0) = 4 : Matrice(0, 1) = 4 : Matrice(0, 2) = 8 : Matrice(0, 3) = 5 : Matrice(0, 4) = 7 : Matrice(0, 5) = 6 : Matrice(0, 6) = 4 : Matrice(0, 7) = 2
                    Matrice(1, 0) = 6 : Matrice(1, 1) = 9 : Matrice(1, 2) = 8 : Matrice(1, 3) = 4 : Matrice(1, 4) = 3 : Matrice(1, 5) = 2 : Matrice(1, 6) = 6 : Matrice(1, 7) = 5
                    Matrice(2, 0) = 4 : Matrice(2, 1) = 6 : Matrice(2, 2) = 9 : Matrice(2, 3) = 2 : Matrice(2, 4) = 3 : Matrice(2, 5) = 7 : Matrice(2, 6) = 6 : Matrice(2, 7) = 3
                    Matrice(3, 0) = 9 : Matrice(3, 1) = 5 : Matrice(3, 2) = 8 : Matrice(3, 3) = 1 : Matrice(3, 4) = 6 : Matrice(3, 5) = 4 : Matrice(3, 6) = 5 : Matrice(3, 7) = 5
                    Matrice(4, 0) = 7 : Matrice(4, 1) = 8 : Matrice(4, 2) = 7 : Matrice(4, 3) = 4 : Matrice(4, 4) = 8 : Matrice(4, 5) = 9 : Matrice(4, 6) = 6 : Matrice(4, 7) = 6
                    Matrice(5, 0) = 7 : Matrice(5, 1) = 8 : Matrice(5, 2) = 5 : Matrice(5, 3) = 3 : Matrice(5, 4) = 5 : Matrice(5, 5) = 1 : Matrice(5, 6) = 7 : Matrice(5, 7) = 6
                    Matrice(6, 0) = 5 : Matrice(6, 1) = 3 : Matrice(6, 2) = 8 : Matrice(6, 3) = 5 : Matrice(6, 4) = 7 : Matrice(6, 5) = 5 : Matrice(6, 6) = 2 : Matrice(6, 7) = 3
                    Matrice(7, 0) = 4 : Matrice(7, 1) = 4 : Matrice(7, 2) = 6 : Matrice(7, 3) = 2 : Matrice(7, 4) = 6 : Matrice(7, 5) = 8 : Matrice(7, 6) = 6 : Matrice(7, 7) = 1
                Else
                    Matrice(0, 0) = 8 : Matrice(0, 1) = 8 : Matrice(0, 2) = 3 : Matrice(0, 3) = 7 : Matrice(0, 4) = 4 : Matrice(0, 5) = 7 : Matrice(0, 6) = 4 : Matrice(0, 7) = 6
                    Matrice(1, 0) = 8 : Matrice(1, 1) = 5 : Matrice(1, 2) = 5 : Matrice(1, 3) = 4 : Matrice(1, 4) = 3 : Matrice(1, 5) = 4 : Matrice(1, 6) = 4 : Matrice(1, 7) = 5
                    Matrice(2, 0) = 3 : Matrice(2, 1) = 9 : Matrice(2, 2) = 1 : Matrice(2, 3) = 8 : Matrice(2, 4) = 3 : Matrice(2, 5) = 7 : Matrice(2, 6) = 2 : Matrice(2, 7) = 7
                    Matrice(3, 0) = 9 : Matrice(3, 1) = 2 : Matrice(3, 2) = 3 : Matrice(3, 3) = 7 : Matrice(3, 4) = 2 : Matrice(3, 5) = 9 : Matrice(3, 6) = 7 : Matrice(3, 7) = 1
                    Matrice(4, 0) = 3 : Matrice(4, 1) = 3 : Matrice(4, 2) = 1 : Matrice(4, 3) = 9 : Matrice(4, 4) = 3 : Matrice(4, 5) = 8 : Matrice(4, 6) = 6 : Matrice(4, 7) = 9
                    Matrice(5, 0) = 5 : Matrice(5, 1) = 1 : Matrice(5, 2) = 7 : Matrice(5, 3) = 8 : Matrice(5, 4) = 8 : Matrice(5, 5) = 7 : Matrice(5, 6) = 5 : Matrice(5, 7) = 3
                    Matrice(6, 0) = 7 : Matrice(6, 1) = 1 : Matrice(6, 2) = 2 : Matrice(6, 3) = 7 : Matrice(6, 4) = 2 : Matrice(6, 5) = 3 : Matrice(6, 6) = 9 : Matrice(6, 7) = 6
                    Matrice(7, 0) = 8 : Matrice(7, 1) = 4 : Matrice(7, 2) = 8 : Matrice(7, 3) = 2 : Matrice(7, 4) = 2 : Matrice(7, 5) = 8 : Matrice(7, 6) = 2 : Matrice(7, 7) = 3
                End If
            ' Same scheme as P, with its own table and matrix pair, chosen by the parity of the
            ' plain last digit.
            Case "Q"
                'Doit etre  prioritaire à tout autre codage de carte quoiqu'il arrive
                Crypteur = "4681270593"
                If Right(sCarteACoder, 1) Mod 2 = 0 Then
                    Matrice(0, 0) = 7 : Matrice(0, 1) = 5 : Matrice(0, 2) = 8 : Matrice(0, 3) = 8 : Matrice(0, 4) = 7 : Matrice(0, 5) = 1 : Matrice(0, 6) = 2 : Matrice(0, 7) = 1
                    Matrice(1, 0) = 8 : Matrice(1, 1) = 6 : Matrice(1, 2) = 5 : Matrice(1, 3) = 1 : Matrice(1, 4) = 6 : Matrice(1, 5) = 7 : Matrice(1, 6) = 9 : Matrice(1, 7) = 2
                    Matrice(2, 0) = 3 : Matrice(2, 1) = 2 : Matrice(2, 2) = 4 : Matrice(2, 3) = 2 : Matrice(2, 4) = 7 : Matrice(2, 5) = 9 : Matrice(2, 6) = 5 : Matrice(2, 7) = 1
                    Matrice(3, 0) = 5 : Matrice(3, 1) = 2 : Matrice(3, 2) = 9 : Matrice(3, 3) = 8 : Matrice(3, 4) = 2 : Matrice(3, 5) = 2 : Matrice(3, 6) = 7 : Matrice(3, 7) = 7
                    Matrice(4, 0) = 3 : Matrice(4, 1) = 4 : Matrice(4, 2) = 7 : Matrice(4, 3) = 2 : Matrice(4, 4) = 4 : Matrice(4, 5) = 1 : Matrice(4, 6) = 3 : Matrice(4, 7) = 6
                    Matrice(5, 0) = 8 : Matrice(5, 1) = 8 : Matrice(5, 2) = 7 : Matrice(5, 3) = 1 : Matrice(5, 4) = 3 : Matrice(5, 5) = 4 : Matrice(5, 6) = 7 : Matrice(5, 7) = 5
                    Matrice(6, 0) = 1 : Matrice(6, 1) = 4 : Matrice(6, 2) = 1 : Matrice(6, 3) = 5 : Matrice(6, 4) = 5 : Matrice(6, 5) = 4 : Matrice(6, 6) = 3 : Matrice(6, 7) = 2
                    Matrice(7, 0) = 6 : Matrice(7, 1) = 2 : Matrice(7, 2) = 4 : Matrice(7, 3) = 6 : Matrice(7, 4) = 8 : Matrice(7, 5) = 8 : Matrice(7, 6) = 6 : Matrice(7, 7) = 9
                Else
                    Matrice(0, 0) = 1 : Matrice(0, 1) = 9 : Matrice(0, 2) = 3 : Matrice(0, 3) = 9 : Matrice(0, 4) = 1 : Matrice(0, 5) = 3 : Matrice(0, 6) = 3 : Matrice(0, 7) = 2
                    Matrice(1, 0) = 5 : Matrice(1, 1) = 6 : Matrice(1, 2) = 6 : Matrice(1, 3) = 5 : Matrice(1, 4) = 9 : Matrice(1, 5) = 7 : Matrice(1, 6) = 1 : Matrice(1, 7) = 1
                    Matrice(2, 0) = 4 : Matrice(2, 1) = 9 : Matrice(2, 2) = 3 : Matrice(2, 3) = 9 : Matrice(2, 4) = 1 : Matrice(2, 5) = 1 : Matrice(2, 6) = 4 : Matrice(2, 7) = 1
                    Matrice(3, 0) = 5 : Matrice(3, 1) = 7 : Matrice(3, 2) = 6 : Matrice(3, 3) = 6 : Matrice(3, 4) = 7 : Matrice(3, 5) = 9 : Matrice(3, 6) = 1 : Matrice(3, 7) = 2
                    Matrice(4, 0) = 6 : Matrice(4, 1) = 1 : Matrice(4, 2) = 1 : Matrice(4, 3) = 5 : Matrice(4, 4) = 5 : Matrice(4, 5) = 7 : Matrice(4, 6) = 9 : Matrice(4, 7) = 5
                    Matrice(5, 0) = 9 : Matrice(5, 1) = 9 : Matrice(5, 2) = 9 : Matrice(5, 3) = 9 : Matrice(5, 4) = 1 : Matrice(5, 5) = 2 : Matrice(5, 6) = 2 : Matrice(5, 7) = 2
                    Matrice(6, 0) = 4 : Matrice(6, 1) = 7 : Matrice(6, 2) = 6 : Matrice(6, 3) = 8 : Matrice(6, 4) = 2 : Matrice(6, 5) = 1 : Matrice(6, 6) = 8 : Matrice(6, 7) = 7
                    Matrice(7, 0) = 4 : Matrice(7, 1) = 6 : Matrice(7, 2) = 6 : Matrice(7, 3) = 4 : Matrice(7, 4) = 2 : Matrice(7, 5) = 2 : Matrice(7, 6) = 2 : Matrice(7, 7) = 3
                End If
            ' Same scheme as P and Q, with its own table and matrix pair.
            Case "R"
                'Doit etre  prioritaire à tout autre codage de carte quoiqu'il arrive
                Crypteur = "4691527038"
                If Right(sCarteACoder, 1) Mod 2 = 0 Then
                    Matrice(0, 0) = 3 : Matrice(0, 1) = 7 : Matrice(0, 2) = 1 : Matrice(0, 3) = 6 : Matrice(0, 4) = 9 : Matrice(0, 5) = 9 : Matrice(0, 6) = 9 : Matrice(0, 7) = 2
                    Matrice(1, 0) = 8 : Matrice(1, 1) = 3 : Matrice(1, 2) = 7 : Matrice(1, 3) = 4 : Matrice(1, 4) = 9 : Matrice(1, 5) = 5 : Matrice(1, 6) = 1 : Matrice(1, 7) = 4
                    Matrice(2, 0) = 6 : Matrice(2, 1) = 8 : Matrice(2, 2) = 5 : Matrice(2, 3) = 7 : Matrice(2, 4) = 7 : Matrice(2, 5) = 2 : Matrice(2, 6) = 2 : Matrice(2, 7) = 6
                    Matrice(3, 0) = 2 : Matrice(3, 1) = 5 : Matrice(3, 2) = 7 : Matrice(3, 3) = 6 : Matrice(3, 4) = 6 : Matrice(3, 5) = 2 : Matrice(3, 6) = 1 : Matrice(3, 7) = 8
                    Matrice(4, 0) = 2 : Matrice(4, 1) = 9 : Matrice(4, 2) = 9 : Matrice(4, 3) = 9 : Matrice(4, 4) = 7 : Matrice(4, 5) = 9 : Matrice(4, 6) = 3 : Matrice(4, 7) = 1
                    Matrice(5, 0) = 1 : Matrice(5, 1) = 2 : Matrice(5, 2) = 8 : Matrice(5, 3) = 4 : Matrice(5, 4) = 3 : Matrice(5, 5) = 6 : Matrice(5, 6) = 6 : Matrice(5, 7) = 7
                    Matrice(6, 0) = 9 : Matrice(6, 1) = 2 : Matrice(6, 2) = 7 : Matrice(6, 3) = 8 : Matrice(6, 4) = 7 : Matrice(6, 5) = 3 : Matrice(6, 6) = 1 : Matrice(6, 7) = 1
                    Matrice(7, 0) = 4 : Matrice(7, 1) = 6 : Matrice(7, 2) = 6 : Matrice(7, 3) = 6 : Matrice(7, 4) = 2 : Matrice(7, 5) = 6 : Matrice(7, 6) = 8 : Matrice(7, 7) = 9
                Else
                    Matrice(0, 0) = 1 : Matrice(0, 1) = 5 : Matrice(0, 2) = 4 : Matrice(0, 3) = 7 : Matrice(0, 4) = 9 : Matrice(0, 5) = 2 : Matrice(0, 6) = 3 : Matrice(0, 7) = 2
                    Matrice(1, 0) = 7 : Matrice(1, 1) = 6 : Matrice(1, 2) = 7 : Matrice(1, 3) = 6 : Matrice(1, 4) = 6 : Matrice(1, 5) = 7 : Matrice(1, 6) = 5 : Matrice(1, 7) = 1
                    Matrice(2, 0) = 4 : Matrice(2, 1) = 9 : Matrice(2, 2) = 3 : Matrice(2, 3) = 8 : Matrice(2, 4) = 6 : Matrice(2, 5) = 1 : Matrice(2, 6) = 9 : Matrice(2, 7) = 3
                    Matrice(3, 0) = 2 : Matrice(3, 1) = 5 : Matrice(3, 2) = 9 : Matrice(3, 3) = 8 : Matrice(3, 4) = 2 : Matrice(3, 5) = 7 : Matrice(3, 6) = 6 : Matrice(3, 7) = 6
                    Matrice(4, 0) = 3 : Matrice(4, 1) = 2 : Matrice(4, 2) = 6 : Matrice(4, 3) = 3 : Matrice(4, 4) = 7 : Matrice(4, 5) = 1 : Matrice(4, 6) = 6 : Matrice(4, 7) = 9
                    Matrice(5, 0) = 9 : Matrice(5, 1) = 7 : Matrice(5, 2) = 8 : Matrice(5, 3) = 6 : Matrice(5, 4) = 5 : Matrice(5, 5) = 2 : Matrice(5, 6) = 1 : Matrice(5, 7) = 5
                    Matrice(6, 0) = 1 : Matrice(6, 1) = 5 : Matrice(6, 2) = 3 : Matrice(6, 3) = 5 : Matrice(6, 4) = 1 : Matrice(6, 5) = 7 : Matrice(6, 6) = 3 : Matrice(6, 7) = 3
                    Matrice(7, 0) = 4 : Matrice(7, 1) = 4 : Matrice(7, 2) = 2 : Matrice(7, 3) = 4 : Matrice(7, 4) = 4 : Matrice(7, 5) = 8 : Matrice(7, 6) = 8 : Matrice(7, 7) = 7
                End If
            ' No coding is applied; the string is returned as given, with no length or digit
            ' checks.
            Case "Z"
                'Aucun codage : cas des carte 8 chiffres (BE)
                Return sCarteACoder
            ' An unknown or empty letter, for example from a failed GetTypeCodage, gives "0".
            Case Else
                Return "0"
        End Select

        ' Only the first eight characters are used. Val turns each character into its digit.
        For I = 0 To 7
            Carte(I) = Val(sCarteACoder.Substring(I, 1))
        Next I

        CarteSortieS = ""
        For I = 0 To 7
            CarteCrypte(I) = 0
            For J = 0 To 7
                ' Unlike Decoder, the sum is reduced after each addition rather than after each
                ' product. Both give the dot product modulo 10, so every output digit stays
                ' between 0 and 9.
                CarteCrypte(I) = CarteCrypte(I) + Matrice(I, J) * Carte(J)
                CarteCrypte(I) = CarteCrypte(I) Mod 10
            Next J

            ' Because each output digit is between 0 and 9, it is a valid index into the
            ' ten-character table.
            If Crypteur <> "" Then CarteCrypte(I) = Val(Crypteur.Substring(CarteCrypte(I), 1))
            CarteSortieS = CarteSortieS + CarteCrypte(I).ToString.Trim
        Next I

        ' Always eight digits, leading zeros included, for every letter except Z and the
        ' unknown-letter case.
        Return CarteSortieS

    End Function


#End Region

End Class
