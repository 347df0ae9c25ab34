' Renders text into a 240 by 128 monochrome bitmap and sends it to the display one 8-row page per
' GetBytes call, under command code A. The constructor draws the text once. Each later GetBytes
' call packs the next page into column bytes and moves the shared page counter on. EndCommande is
' set once 16 pages, that is 128 rows, have gone. GetImage redraws with another font, so pages
' sent after it come from the new image.
Imports System.Drawing
Imports System.Drawing.Text
Imports Passe

Public Class Afficheur
    Inherits Commande

    ''' <summary>
    ''' Next page to send. GetBytes reads and increments it, and no code here resets it.
    ''' </summary>
    Dim _NumPage As Byte = 0
    Const ECRAN_WIDTH = 240
    Const ECRAN_HEIGHT = 128
    Dim _G As Graphics
    Dim _Image As Bitmap
    Dim _Font As Font

    Enum EnumSousFonction
        INTERNE
        EXTERNE
    End Enum

    Private _SousFonction As EnumSousFonction
    Sub New(ByVal text As String, ByVal sousFonction As EnumSousFonction)
        MyClass.New(text, sousFonction, New Font("Arial", 28, FontStyle.Regular))
    End Sub

    Public Sub New(ByVal text As String, sousFonction As EnumSousFonction, ByVal font As Font)
        MyBase.New("A"c)
        MyBase.Fonction = EnumFonction.AFFICHEUR
        _Font = font
        _SousFonction = sousFonction

        afficheurText(text)
    End Sub

    Public Overrides Function GetBytes() As Byte()
        ' 241 bytes: the page number first, then one byte for each column from 0 to 239.
        Dim datas As Byte() = New Byte(240) {}
        datas(0) = _NumPage

        Dim x As Integer = 0
        Dim y As Integer = _NumPage * 8
        Dim octet As Byte = &H0
        Dim numOctet = 1
        Dim colorNoir = New Pen(Brushes.Black).Color
        While x < ECRAN_WIDTH AndAlso y < ECRAN_HEIGHT
            ' Bit i holds row page*8+i. For example, on page 2 a column black at rows 16 and 18
            ' gives 1 + 4 = 5.
            For i As Integer = 0 To 7
                If _Image.GetPixel(x, y + i) = colorNoir Then
                    octet = octet + Math.Pow(2, i)
                End If
            Next
            datas(numOctet) = octet
            numOctet += 1
            x += 1
            octet = &H0
        End While

        _NumPage += 1
        ' 16 pages of 8 rows cover the 128-row height.
        EndCommande = _NumPage >= 16

        ' EXTERNE sends sub-function O, and any other value sends I.
        Return GetDatas("A"c, IIf(_SousFonction = EnumSousFonction.EXTERNE, "O", "I"), datas)
    End Function

    Private Sub afficheurText(ByVal text As String)

        _Image = New Bitmap(ECRAN_WIDTH, ECRAN_HEIGHT)
        _G = Graphics.FromImage(_Image)
        _G.Clear(Color.White)
        _G.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

        Dim y As Integer = 8
        If text.Length > 0 Then
            ' The text is split on CR, and the Replace below strips any LF left over from CRLF
            ' line endings.
            Dim listString = text.Split(Chr(13))
            Dim sizeF = _G.MeasureString(listString(0), _Font)
            For Each ligne As String In listString
                ligne = ligne.Replace(vbCr, "").Replace(vbLf, "")
                _G.DrawString(ligne, _Font, Brushes.Black, 0, y)
                ' Every line moves down by the height of the first line, not by its own height.
                sizeF = _G.MeasureString(listString(0), _Font)
                y += sizeF.Height
            Next
        Else
            ' Empty text gives an all-black screen.
            _G.Clear(Color.Black)
        End If

        ' Only the Graphics object is released; _Image stays for GetBytes and GetImage.
        _G.Dispose()
    End Sub

    Public Function GetImage(text As String, font As Drawing.Font) As Bitmap
        _Font = font
        Me.afficheurText(text)
        Return _Image
    End Function
End Class
