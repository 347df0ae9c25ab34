' Draws a 7-by-7 grid of coloured cells on the LedMatrix child control, lets the user paint cells
' with the mouse, and converts the grid to and from a flat byte list. GrilleRgb holds each cell's
' colour and is the single source for both the repaint in LedMatrix_Paint and for GetDataLeds.
' Remplir paints the cell at indices A, B in mycolor and records it, so every caller sets A, B and
' mycolor first. Effacer, LoadLeds and the mouse handlers all go through Remplir. A and B are
' shared fields: MouseMove sets them to the cell under the cursor, and LedMatrix_Paint reuses them
' as pixel offsets.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Public Class ControlMatriceLedDAP


    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub


    'Pour retrouver leur position sur l'écran quand elle bougent
    <StructLayout(LayoutKind.Sequential)>
    Private Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure
    Dim pt As Point
    ''' <summary>
    ''' A and B hold the column and row of the cell Remplir paints. MouseMove, Effacer and LoadLeds
    ''' set them as indices, while LedMatrix_Paint leaves pixel offsets in them, so Remplir needs
    ''' them set as indices again before it runs.
    ''' </summary>
    Dim A As Integer
    Dim B As Integer


    Dim bp As Boolean

    ' dimension de la matrice
    Dim colones As Integer = 7
    ''' <summary>
    ''' The drawing loops run from 0 to colones-1 and 0 to lignes-1, giving 7 by 7 cells; the arrays
    ''' below are declared with upper bound 7, so they hold 8 by 8.
    ''' </summary>
    Dim lignes As Integer = 7
    Dim Rouge As Integer
    Dim vert As Integer
    Dim bleu As Integer
    Dim Grille(colones, lignes) As Integer
    Dim GrilleRgb(colones, lignes) As Color

    ''' <summary>
    ''' Gap in pixels between cells; with a gap of 0 and 20-pixel boxes, the cell at column 2, row 3
    ''' starts at x=40, y=60.
    ''' </summary>
    Dim EpaisseurLigne As Integer = 0
    Dim largeurBox As Integer = 20
    Dim hauteurBox As Integer = 20

    ''' <summary>
    ''' mycolor is the left-click paint colour and myPenColor the cell outline; Load replaces all
    ''' four starting values before the first Effacer.
    ''' </summary>
    Dim mycolorOn As System.Drawing.Color = System.Drawing.Color.FromArgb(125, 198, 158)
    Dim mycolorOff As System.Drawing.Color = System.Drawing.Color.FromArgb(243, 118, 118)
    Dim mycolor As System.Drawing.Color = System.Drawing.Color.FromArgb(0, 255, 0)
    Dim myPenColor As System.Drawing.Color = System.Drawing.Color.FromArgb(0, 255, 0)
    ' *********************************************************
    ' ** VARIABLES UTILISEES APRES AVOIR CREE LE OBJETS :  ***
    ' *********************************************************
    Dim yourpen As Pen
    Dim yourbrush As Brush

    ''' <summary>
    ''' Effacer runs after the colours are set, so the grid starts all black both on screen and in
    ''' GrilleRgb.
    ''' </summary>
    Private Sub ControlMatriceLedDAP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        bp = True
        mycolorOn = System.Drawing.Color.FromArgb(125, 198, 158)
        mycolorOff = System.Drawing.Color.FromArgb(0, 0, 0)
        mycolor = System.Drawing.Color.FromArgb(0, 255, 0)
        myPenColor = System.Drawing.Color.FromArgb(125, 198, 158)
        Effacer()
    End Sub

    Private Sub ControlMatriceLedDAP_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Fits LedMatrix to the grid as largeurBox*colones + (colones+1)*EpaisseurLigne, e.g. 20*7
        ' + 0 = 140 pixels wide; the height follows the same rule.
        LedMatrix.Size = New Size(largeurBox * (colones + 0) + colones * EpaisseurLigne + +EpaisseurLigne, hauteurBox * (lignes + 0) + lignes * EpaisseurLigne + EpaisseurLigne)
        Console.WriteLine("paint")

    End Sub


    ''' <summary>
    ''' Redraws every cell from GrilleRgb, so colours drawn by Remplir through CreateGraphics come
    ''' back after the control is invalidated.
    ''' </summary>
    Private Sub LedMatrix_Paint(sender As Object, e As PaintEventArgs) Handles LedMatrix.Paint
        Dim col, lig As Integer
        Console.WriteLine("LedMatrixpaint " & GrilleRgb(0, 0).ToString & " off=" & mycolorOff.ToString & " pen=" & myPenColor.ToString)
        yourpen = New Pen(myPenColor)
        yourbrush = New SolidBrush(mycolorOff)
        For lig = 0 To lignes - 1
            For col = 0 To colones - 1
                ' decale le point en A du bas gauche de l'écriture
                A = (largeurBox + EpaisseurLigne) * col - EpaisseurLigne
                ' decale le point en B du bas gauche de l'écriture
                B = (hauteurBox + EpaisseurLigne) * lig - EpaisseurLigne
                yourbrush = New SolidBrush(GrilleRgb(col, lig))
                ' The two added EpaisseurLigne cancel the one subtracted above, placing the cell
                ' at (largeurBox+EpaisseurLigne)*col + EpaisseurLigne, the same spot Remplir uses.
                e.Graphics.FillRectangle(yourbrush, A + EpaisseurLigne + EpaisseurLigne, B + EpaisseurLigne + EpaisseurLigne, largeurBox, hauteurBox)
                e.Graphics.DrawRectangle(yourpen, A + EpaisseurLigne + EpaisseurLigne, B + EpaisseurLigne + EpaisseurLigne, largeurBox, hauteurBox)
            Next col
        Next lig
    End Sub



    ''' <summary>
    ''' Turns the cursor position into a cell: with 20-pixel boxes and no gap, a point at x=45,
    ''' y=130 gives A=2, B=6, labelled 1-based as "7,3" (row, column).
    ''' </summary>
    Private Sub LedMatrix_MouseMove(sender As Object, e As MouseEventArgs) Handles LedMatrix.MouseMove
        Dim pointy As Point
        pt = New Point(Control.MousePosition.X, Control.MousePosition.Y)
        B = Int((LedMatrix.PointToClient(pt).Y) / (hauteurBox + EpaisseurLigne))
        A = Int((LedMatrix.PointToClient(pt).X) / (largeurBox + EpaisseurLigne))
        ' A cell index outside these bounds returns early, leaving the grid and tooltip as they
        ' were.
        If A + 1 < 0 Or A + 1 > colones Then Exit Sub
        If B < 0 Or B > lignes Then Exit Sub
        If A + 1 < -1 Then ToolTip.Hide(Me) : Exit Sub
        If A + 1 > colones Then ToolTip.Hide(Me) : Exit Sub
        If B < 0 Then ToolTip.Hide(Me) : Exit Sub
        If B > lignes Then ToolTip.Hide(Me) : Exit Sub


        pointy = Cursor.Position
        ' The tooltip is placed one cursor height below the pointer.
        pointy.Y = pointy.Y + Cursor.Size.Height

        Dim s As String = B + 1 & "," & A + 1

        ' With a button held, the move paints the cell: left uses mycolor, and right uses black
        ' with mycolor restored afterwards. The paint is skipped when s equals the tooltip text
        ' registered for LedMatrix or when an index is negative.
        If Not ToolTip.GetToolTip(LedMatrix).Equals(s) AndAlso A > -1 AndAlso B > -1 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Remplir()
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                Dim col As Color
                col = mycolor
                mycolor = System.Drawing.Color.Black
                Remplir()
                mycolor = col
            End If
        End If
        ToolTip.Show(s, LedMatrix, PointToClient(pointy))


    End Sub


    Private Sub LedMatrix_DoubleClick(sender As Object, e As EventArgs) Handles LedMatrix.DoubleClick
        ' On any result but Cancel, the picked colour becomes mycolor and the cell at A, B is
        ' painted with it.
        If ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then mycolor = ColorDialog1.Color : Remplir()
    End Sub

    Private Sub LedMatrix_MouseLeave(sender As Object, e As EventArgs) Handles LedMatrix.MouseLeave
        ToolTip.Hide(Me)
    End Sub

    ''' <summary>
    ''' Paints the cell last located by MouseMove, relying on A and B still holding that cell's
    ''' indices.
    ''' </summary>
    Private Sub LedMatrix_MouseDown(sender As Object, e As MouseEventArgs) Handles LedMatrix.MouseDown
        Dim col As Color

        col = mycolor
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Remplir()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            mycolor = System.Drawing.Color.Black
            Remplir()
            mycolor = col
        End If
    End Sub

    ''' <summary>
    ''' Fills and outlines cell (A, B) in mycolor and myPenColor, then stores mycolor in GrilleRgb
    ''' for LedMatrix_Paint and GetDataLeds. Any exception, such as A or B beyond GrilleRgb's
    ''' bounds, is swallowed after the drawing calls have run.
    ''' </summary>
    Public Sub Remplir()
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
    ''' Blackens every cell by walking A and B over the 7-by-7 grid through Remplir; mycolor is
    ''' saved and restored so the paint colour survives.
    ''' </summary>
    Public Sub Effacer()
        Dim couleur As Color
        couleur = mycolor
        mycolor = Color.Black
        For lig = 0 To lignes - 1
            For col = 0 To colones - 1
                A = col
                B = lig

                Remplir()
            Next col
        Next lig
        mycolor = couleur
    End Sub

    ''' <summary>
    ''' Produces 147 bytes, three per cell in G, R, B order, walking columns as a serpentine: even
    ''' columns go row 0 to 6 and odd columns row 6 to 0. Bytes 0-2 are cell (0,0), bytes 21-23 cell
    ''' (1,6) and bytes 42-44 cell (2,0).
    ''' </summary>
    Public Function GetDataLeds() As List(Of Byte)
        Dim list As New List(Of Byte)
        Dim c As Color
        For col = 0 To 6
            If col Mod 2 = 0 Then
                For Lig = 0 To 6
                    c = GrilleRgb(col, Lig)
                    list.AddRange(New Byte() {c.G, c.R, c.B})
                Next
            Else
                For Lig = 6 To 0 Step -1
                    c = GrilleRgb(col, Lig)
                    list.AddRange(New Byte() {c.G, c.R, c.B})
                Next
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Reverses GetDataLeds: every 21 bytes (7 cells times 3) the column advances and the row
    ''' direction flips. Each triple is painted through Remplir, and mycolor is restored at the end.
    ''' </summary>
    Public Sub LoadLeds(leds As List(Of Byte))
        Dim lig As Integer = 0
        Dim dir As Integer = 1
        Dim col As Color = mycolor
        A = 0
        B = 0
        For i As Integer = 0 To leds.Count - 1 Step 3
            If i = 21 Then
                A = 1 : lig = 6 : dir = -1
            ElseIf i = 42 Then
                A = 2 : lig = 0 : dir = 1
            ElseIf i = 63 Then
                A = 3 : lig = 6 : dir = -1
            ElseIf i = 84 Then
                A = 4 : lig = 0 : dir = 1
            ElseIf i = 105 Then
                A = 5 : lig = 6 : dir = -1
            ElseIf i = 126 Then
                A = 6 : lig = 0 : dir = 1
            End If
            B = lig
            lig = lig + dir
            ' FromArgb takes red, green, blue, so leds(i+1) is red and leds(i) green, undoing the
            ' G, R, B order; a count that is not a multiple of three makes these reads run past
            ' the list's end.
            mycolor = Color.FromArgb(leds(i + 1), leds(i), leds(i + 2))
            Remplir()
        Next
        mycolor = col
    End Sub

End Class
