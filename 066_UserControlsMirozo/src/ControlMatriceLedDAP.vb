' Runs a clickable 7 by 7 LED matrix editor: each cell's color is kept in GrilleRgb, drawn
' immediately by Remplir and redrawn from that array whenever LedMatrix paints. Remplir acts on
' the cell whose column and row are held in the shared fields A and B, so every caller sets them
' first. Left click paints that cell with the current color, right click paints it black, and
' double click picks a new color and paints with it. GetDataLeds and LoadLeds turn the grid into a
' serpentine list of green, red, blue byte triples and back.
Option Strict On
Option Explicit On
Option Infer On

Public Class ControlMatriceLedDAP


    Private pt As Point
    ''' <summary>
    ''' Column (A) and row (B) of the cell Remplir acts on; LedMatrix_Paint also uses them for pixel
    ''' offsets, so they must be set again before the next Remplir.
    ''' </summary>
    Private A, B As Integer
    Private bp As Boolean
    Private colones As Integer = 7 ' Nombre de colonnes 
    Private lignes As Integer = 7       'Nombre de lignes
    Private Rouge As Integer
    Private vert As Integer
    Private bleu As Integer
    Private Grille(colones, lignes) As Integer        'GRILLE QUI CONTIENDRA LE TABLEAU DES PIXELS
    Private GrilleRgb(colones, lignes) As Drawing.Color 'la meme chose mais avcec un code couleur
    ''' <summary>
    ''' Gap in pixels between cells; with 0 the cells touch and only the pen outlines separate them.
    ''' </summary>
    Private EpaisseurLigne As Integer = 0       ' Epaisseur des traits pour la grille

    Private largeurBox As Integer = 20
    Private hauteurBox As Integer = 20
    Dim mycolorOn As color = Color.FromArgb(125, 198, 158)
    Dim mycolorOff As color = Color.FromArgb(243, 118, 118)
    Dim mycolor As color = Color.FromArgb(0, 255, 0)
    Dim myPenColor As color = Color.FromArgb(0, 255, 0)
    Dim yourpen As Pen
    Dim yourbrush As Brush

    Public Sub New()
        InitializeComponent()
        AddHandler LedMatrix.MouseMove, AddressOf LedMatrix_MouseMove
    End Sub

    '----------------------------------------------------------------------------
    Private Sub ControlMatriceLedDAP_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Effacer runs last so the grid starts all black rather than holding unset colors.
        bp = True
        mycolorOn = Color.FromArgb(125, 198, 158)
        mycolorOff = Color.FromArgb(0, 0, 0)
        mycolor = Color.FromArgb(0, 255, 0)
        myPenColor = Color.FromArgb(125, 198, 158)
        Effacer()
    End Sub

    Private Sub ControlMatriceLedDAP_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' Fits LedMatrix to the grid: each of the 7 cells takes a box plus one gap, plus one
        ' closing gap, so 20 px boxes with 0 gap give 140 by 140.
        LedMatrix.Size = New Size(largeurBox * (colones + 0) + colones * EpaisseurLigne + EpaisseurLigne, hauteurBox * (lignes + 0) + lignes * EpaisseurLigne + EpaisseurLigne)
        Console.WriteLine("paint")
        Return
    End Sub

    Private Sub LedMatrix_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles LedMatrix.Paint
        Dim l As Integer
        Console.WriteLine("LedMatrixpaint " & GrilleRgb(0, 0).ToString & " off=" & mycolorOff.ToString & " pen=" & myPenColor.ToString)
        yourpen = New Pen(myPenColor)
        yourbrush = New SolidBrush(mycolorOff)

        For l = 0 To lignes - 1                               'on affiche la grille pour voir ou cliquer
            For c As Integer = 0 To colones - 1

                ' With gap t the cell's left edge ends up at (20+t)*c+t, the same formula Remplir
                ' uses; for c=3, t=2 that is 69.
                A = (largeurBox + EpaisseurLigne) * c - EpaisseurLigne
                B = (hauteurBox + EpaisseurLigne) * l - EpaisseurLigne
                yourbrush = New SolidBrush(GrilleRgb(c, l))
                e.Graphics.FillRectangle(yourbrush, A + EpaisseurLigne + EpaisseurLigne, B + EpaisseurLigne + EpaisseurLigne, largeurBox, hauteurBox)
                e.Graphics.DrawRectangle(yourpen, A + EpaisseurLigne + EpaisseurLigne, B + EpaisseurLigne + EpaisseurLigne, largeurBox, hauteurBox)
            Next
        Next

    End Sub

    Private Sub LedMatrix_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LedMatrix.DoubleClick
        If ColorDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            mycolor = ColorDialog1.Color
            Remplir()
        End If
    End Sub

    Private Sub LedMatrix_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles LedMatrix.MouseLeave
        ToolTip.Hide(Me)
    End Sub

    ''' <summary>
    ''' The color is saved and restored so a right click blacks out one cell without losing the
    ''' chosen color.
    ''' </summary>
    Private Sub LedMatrix_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LedMatrix.MouseDown
        Dim localcolor As color
        localcolor = mycolor
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Remplir()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            mycolor = Color.Black
            Remplir()
            mycolor = localcolor
        End If
    End Sub

    ''' <summary>
    ''' Paints cell (A, B) at once through CreateGraphics and records its color, so the next
    ''' LedMatrix_Paint redraws the same color. Any exception, such as an index outside GrilleRgb,
    ''' is caught and ignored.
    ''' </summary>
    Sub Remplir()
        Try
            yourbrush = New SolidBrush(mycolor)
            yourpen = New Pen(myPenColor)
            LedMatrix.CreateGraphics.FillRectangle(yourbrush, (largeurBox + EpaisseurLigne) * A + EpaisseurLigne, (hauteurBox + EpaisseurLigne) * B + EpaisseurLigne, largeurBox, hauteurBox)
            LedMatrix.CreateGraphics.DrawRectangle(yourpen, (largeurBox + EpaisseurLigne) * A + EpaisseurLigne, (hauteurBox + EpaisseurLigne) * B + EpaisseurLigne, largeurBox, hauteurBox)
            GrilleRgb(A, B) = mycolor
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Blacks out each cell through Remplir, then restores mycolor; A and B are left at column 6,
    ''' row 6.
    ''' </summary>
    Sub Effacer()           'efface toute la grille
        Dim l, c As Integer
        Dim mycolor_bak As color
        mycolor_bak = mycolor
        mycolor = Color.Black
        For l = 0 To lignes - 1                                   ' pour chaque lignes et colones
            For c = 0 To colones - 1                              ' donc chaque bloc compris 
                A = c                                             'on marque A comme la largeur 
                B = l                                             'on marque B comme la hauteur
                Remplir()
            Next
        Next
        mycolor = mycolor_bak
    End Sub

    ''' <summary>
    ''' Columns are read in a zigzag: even columns from row 0 down to 6, odd ones from row 6 up to
    ''' 0. Each cell gives three bytes in G, R, B order, 147 bytes in all. For example, bytes 21 to
    ''' 23 belong to column 1, row 6.
    ''' </summary>
    Public Function GetDataLeds() As List(Of Byte)
        Dim bytelist As New List(Of Byte)
        For i = 0 To 6
            Dim col As color
            If i Mod 2 = 0 Then
                For j = 0 To 6
                    col = GrilleRgb(i, j)
                    bytelist.AddRange(New Byte() {col.G, col.R, col.B})

                Next
            Else
                For j = 6 To 0 Step -1
                    col = GrilleRgb(i, j)
                    bytelist.AddRange(New Byte() {col.G, col.R, col.B})
                Next
            End If
        Next
        Return bytelist 

    End Function
    ''' <summary>
    ''' Reverses GetDataLeds: each triple is read as green, red, blue. Every 21 bytes (7 cells) the
    ''' column changes and the row direction flips. For example, byte 21 starts column 1 at row 6,
    ''' and byte 24 goes to row 5. The count should be a multiple of 3, or leds(lig + 1) reads past
    ''' the end.
    ''' </summary>
    Sub LoadLeds(ByVal leds As List(Of Byte))
        Dim dlig As Integer = 0
        Dim inc As Integer = 1
        Dim localcolor As color
        localcolor = mycolor
        With Me
            A = 0
            B = 0

            For lig = 0 To leds.Count - 1 Step 3
                If lig = 7 * 3 Then
                    A = 1
                    dlig = 6
                    inc = -1
                ElseIf lig = 7 * 3 * 2 Then
                    A = 2
                    dlig = 0
                    inc = 1
                ElseIf lig = 7 * 3 * 3 Then
                    A = 3
                    dlig = 6
                    inc = -1
                ElseIf lig = 7 * 3 * 4 Then
                    A = 4
                    dlig = 0
                    inc = 1
                ElseIf lig = 7 * 3 * 5 Then
                    A = 5
                    dlig = 6
                    inc = -1
                ElseIf lig = 7 * 3 * 6 Then
                    A = 6
                    dlig = 0
                    inc = 1
                End If
                B = dlig
                dlig += inc
                ' FromArgb takes red, green, blue, so the second byte is red and the first is
                ' green, matching the G, R, B order written by GetDataLeds.
                mycolor = Color.FromArgb(leds(lig + 1), leds(lig), leds(lig + 2))
                Remplir()
            Next
        End With
        mycolor = localcolor
    End Sub
    Private Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure

End Class
