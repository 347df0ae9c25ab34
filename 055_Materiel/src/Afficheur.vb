' Renders text into a 240×128 black-and-white bitmap and sends it to the display in bands of eight
' pixel rows. Each constructor draws the text at once, so _Image is ready before the first
' GetBytes call. Each GetBytes call packs the next band, from the top down, into one byte per
' pixel column and advances _NumPage, so the caller keeps calling it until EndCommande turns true.
' The sub-function only picks the letter sent with each frame.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' Matérial
''' </summary>
Public Class Afficheur : Inherits Commande
    ''' <summary>
    ''' Sous Fonction de l'Afficheur: Interne / Externe
    ''' </summary>
    Public Enum EnumSousFonction
        INTERNE
        EXTERNE
    End Enum
    ''' <summary>
    ''' Index of the next eight-row band to send; 16 bands of 8 rows cover the 128-row height.
    ''' </summary>
    Private _NumPage As Byte = 0


    ''' <summary>
    ''' Largeur de l'affichage en pixels
    ''' </summary>
    Private Const ECRAN_WIDTH = 240
    ''' <summary>
    ''' Hauteur de l'affichage en pixels
    ''' </summary>
    Private Const ECRAN_HEIGHT = 128

    Private _G As Graphics
    Private _Image As Bitmap
    Private _Font As Font
    Private _SousFonction As EnumSousFonction


    ''' <summary>
    ''' Création de la commande Afficheur avec la police Arial 28
    ''' </summary>
    Public Sub New(ByVal text As String, ByVal sousFonction As EnumSousFonction)
        Me.New(text, sousFonction, New Font("Arial", 28, FontStyle.Regular))
    End Sub

    ''' <summary>
    ''' Création la commande Afficheur
    ''' </summary>
    Public Sub New(ByVal text As String, ByVal sousFonction As EnumSousFonction, ByVal font As Font)
        MyBase.New("A"c)
        Fonction = EnumFonction.AFFICHEUR

        _Font = font
        _SousFonction = sousFonction
        afficheurText(text)
    End Sub

    Public Overrides Function GetBytes() As Byte()
        ' Holds 241 bytes: index 0 carries the page number and indices 1 to 240 hold one byte per
        ' pixel column.
        Dim buffer(240) As Byte
        buffer(0) = _NumPage

        Dim x As Integer = 0
        Dim y As Integer = _NumPage * 8
        Dim p As Byte = 0
        Dim p2 As Integer = 0
        Dim i As Integer = 1

        Dim penBlack As New Pen(Brushes.Black)
        Dim couleurBlack As Color = penBlack.Color
        While x < ECRAN_WIDTH AndAlso y < ECRAN_HEIGHT
            Dim c As Integer
            Dim h As String
            Dim o As Integer
            Dim b As Integer

            For i2 As Integer = 0 To 7
                c = _Image.GetPixel(x, y + i2).ToArgb()
                h = _Image.GetPixel(x, y + i2).ToArgb().ToString("X")
                Dim r As Integer = c And &HFF0000
                o = c And &HFF00
                b = c And &HFF

                ' Only pixels exactly equal to opaque black set a bit, so anti-aliased grey edges
                ' count as off; row i2 of the band sets bit i2, so black at rows 0 and 2 gives 1 +
                ' 4 = 5.
                If c = couleurBlack.ToArgb() Then
                    p += Math.Pow(2, i2)
                End If
            Next
            buffer(i) = p
            i += 1

            x += 1
            p = 0
        End While
        _NumPage += 1
        ' The command is complete after 16 bands; a further call finds y at 128 or more and sends
        ' only the page number with zero columns.
        EndCommande = _NumPage >= 16

        ' EXTERNE is sent as "O" and INTERNE as "I".
        Return GetDatas("A"c, IIf(_SousFonction = EnumSousFonction.EXTERNE, "O", "I"), buffer)
    End Function

    ''' <summary>
    ''' Génére une image bitmap avec le text et la police de caractères
    ''' </summary>
    Private Sub afficheurText(ByVal text As String)
        _Image = New Bitmap(ECRAN_WIDTH, ECRAN_HEIGHT)
        _G = Graphics.FromImage(_Image)
        _G.Clear(Color.White)
        _G.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

        ' Text starts 8 pixels down, and every line moves y by the measured height of the first
        ' line, so all lines get the same spacing.
        Dim y As Integer = 8
        If text.Length > 0 Then
            Dim strs() As String = text.Split(vbCrLf)
            Dim h = _G.MeasureString(strs(0), _Font).Height
            For Each s As String In strs
                ' Strips any CR or LF still left on a piece after the split so that it is not
                ' drawn.
                s = s.Replace(vbCr, "").Replace(vbLf, "")
                _G.DrawString(s, _Font, Brushes.Black, 0, y)
                h = _G.MeasureString(strs(0), _Font).Height
                y += h
            Next
        Else
            ' Empty text turns the whole screen black, which GetBytes then sends with every bit
            ' set.
            _G.Clear(Color.Black)
        End If
        ' Only the Graphics is released; _Image stays alive for GetBytes and GetImage.
        _G.Dispose()
    End Sub

    ''' <summary>
    ''' Retourne l'image du texte
    ''' </summary>
    Public Function GetImage(ByVal text As String, ByVal font As Font) As Bitmap
        ' The new font also stays in use for any later render.
        _Font = font
        afficheurText(text)
        Return _Image
    End Function

End Class
