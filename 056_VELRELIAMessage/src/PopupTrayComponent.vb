' Draws a custom popup panel entirely by hand: each paint draws the background gradients, the
' title strip, the close button, an optional underlined link-style button and the centred body
' text through CreateGraphics. The mouse handlers share state with the drawing code.
' iCloseButtonState records which close-button image is showing, so it is redrawn only when it
' changes. bMouseDownCB marks a press that began on the close button, and bMouseDown with
' iXdepart/iYdepart drags the parent by the title strip. rectText and rectButton are set only
' while painting and are then used for hit tests, so the click events depend on an earlier paint.
Imports System.Drawing.Drawing2D
Imports System.Reflection

Public Class PopupTrayComponent

    ''' <summary>
    ''' Holds 0 for the default image, 1 for hover and 2 for pressed, the same codes DrawCloseButton
    ''' uses to choose its resource image.
    ''' </summary>
    Private iCloseButtonState As Integer
    ''' <summary>
    ''' Set when a press lands on the close button. It stops a drag from starting and lets MouseMove
    ''' show the pressed image while the button is held. Every MouseUp clears it.
    ''' </summary>
    Private bMouseDownCB As Boolean
    Private bMouseDown As Boolean
    ''' <summary>
    ''' Pointer position inside the control at the moment of the press, used by MouseMove as the
    ''' anchor for moving the parent.
    ''' </summary>
    Private iXdepart, iYdepart As Integer
    ''' <summary>
    ''' Hit rectangles filled in by DrawText and DrawButton during paint. Before the first paint
    ''' they are empty, so nothing raises TextClicked or ButtonClicked.
    ''' </summary>
    Private rectText As Rectangle
    Private rectButton As Rectangle


#Region "Événement"
    Public Event CloseButtonClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event TextClicked(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "Propriétés"

    Private _Title As String
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property
    ''' <summary>
    ''' When true, the body text shows a hand cursor and raises TextClicked even if no button text
    ''' is set.
    ''' </summary>
    Private _TextClick As Boolean
    Public Property TextClick() As Boolean
        Get
            Return _TextClick
        End Get
        Set(ByVal value As Boolean)
            _TextClick = value
        End Set
    End Property
    ''' <summary>
    ''' An empty string hides the link button. Any other value draws it and reserves room for it
    ''' below the body text.
    ''' </summary>
    Private _ButtonText As String
    Public Property ButtonText() As String
        Get
            Return _ButtonText
        End Get
        Set(ByVal value As String)
            _ButtonText = value
        End Set
    End Property

#End Region

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DrawButton runs before DrawText because DrawText reads rectButton.Height to leave room for
    ''' the button. The close button is drawn after the title so its background patch covers that
    ''' corner of the title strip.
    ''' </summary>
    Private Sub PopupTray_OnPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        DrawForm()
        DrawTitle()
        DrawCloseButton(iCloseButtonState)
        If _ButtonText <> "" Then DrawButton()
        DrawText()
    End Sub

    Private Sub PopupTray_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        ' The close-button hit box runs from x = Width-18 to Width-6 and y = 7 to 19, inclusive on
        ' both axes, matching where DrawCloseButton places the image at (Width-18, 7).
        If e.X >= (Me.Width - 18) And e.X <= (Me.Width - 6) Then
            If e.Y >= 7 And e.Y <= 19 Then
                ' Shows the pressed image while a press that started on the button is still held,
                ' and the hover image otherwise. Leaving the box restores the default image.
                If bMouseDownCB Then
                    If (iCloseButtonState <> 2) Then
                        DrawCloseButton(2)
                        iCloseButtonState = 2
                    End If
                Else
                    If (iCloseButtonState <> 1) Then
                        DrawCloseButton(1)
                        iCloseButtonState = 1
                    End If
                End If
            Else
                If (iCloseButtonState <> 0) Then
                    DrawCloseButton(0)
                    iCloseButtonState = 0
                End If
            End If
        Else
            If (iCloseButtonState <> 0) Then
                DrawCloseButton(0)
                iCloseButtonState = 0
            End If
        End If

        ' The cursor is changed only when a click could do something, that is when text clicks are
        ' enabled or a button is shown.
        If _TextClick Or _ButtonText <> "" Then
            Dim point As New Point(e.X, e.Y)
            If rectText.Contains(point) Then
                Cursor = System.Windows.Forms.Cursors.Hand
            ElseIf rectButton.Contains(point) Then
                Cursor = System.Windows.Forms.Cursors.Hand
            Else
                Cursor = System.Windows.Forms.Cursors.Default
            End If

        End If


        ' The parent moves by how far the pointer has moved from the anchor. For example, a press
        ' at x=40 followed by a move reported at x=45 shifts the parent 5 px right. Because the
        ' control moves with its parent, the next coordinates fall back near 40.
        If bMouseDown Then
            Me.Parent.Left += e.X - iXdepart
            Me.Parent.Top += e.Y - iYdepart
        End If
    End Sub

    Private Sub PopupTray_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' A press on the close button shows its pressed image and sets bMouseDownCB, which stops
        ' the drag test below from starting a drag.
        If e.X >= (Me.Width - 18) And e.X <= (Me.Width - 6) AndAlso _
           e.Y >= 7 And e.Y <= 19 Then
            If (iCloseButtonState <> 2) Then
                DrawCloseButton(2)
                iCloseButtonState = 2
            End If
            bMouseDownCB = True
        End If

        ' Only a press in the top 25 px, the title strip, starts dragging the parent.
        If Not bMouseDownCB AndAlso e.Y <= 25 Then
            bMouseDown = True
            iXdepart = e.X
            iYdepart = e.Y
        End If
    End Sub

    Private Sub PopupTray_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Dim Click As Boolean
        ' A click counts only if the state is still 2 on release, meaning the press began on the
        ' button and the pointer is over it now. After the release the hover image is shown.
        If e.X >= (Me.Width - 18) And e.X <= (Me.Width - 6) Then
            If e.Y >= 7 And e.Y <= 19 Then
                If (iCloseButtonState = 2) Then
                    Click = True
                End If
                If (iCloseButtonState <> 1) Then
                    DrawCloseButton(1)
                    iCloseButtonState = 1
                End If
                If Click Then
                    RaiseEvent CloseButtonClick(sender, e)
                End If
            Else
                If (iCloseButtonState <> 0) Then
                    DrawCloseButton(0)
                    iCloseButtonState = 0
                End If
            End If
        Else
            If (iCloseButtonState <> 0) Then
                DrawCloseButton(0)
                iCloseButtonState = 0
            End If
        End If

        ' The text rectangle is tested first, so if the two rectangles overlap, TextClicked wins
        ' over ButtonClicked.
        If _TextClick Or _ButtonText <> "" Then
            Dim point As New Point(e.X, e.Y)
            If rectText.Contains(point) Then
                RaiseEvent TextClicked(Me, e)
            ElseIf rectButton.Contains(point) Then
                RaiseEvent ButtonClicked(Me, e)
            End If
        End If


        ' Both press flags are cleared on every release, wherever it happens, which ends any drag.
        bMouseDownCB = False
        bMouseDown = False
    End Sub

#Region "Procédures non gérée"

    Private Sub DrawForm()
        Dim r, g, b As Integer
        r = Convert.ToInt32(Me.BackColor.R)
        g = Convert.ToInt32(Me.BackColor.G)
        b = Convert.ToInt32(Me.BackColor.B)
        ' The tint mixes 30% of the back colour with 70% white. For example, a red component of
        ' 100 gives about 100*0.3 + 255*0.7 ≈ 208.
        Dim couleur As Color = RGBx(Alpha(r, 255, 0.30), Alpha(g, 255, 0.30), Alpha(b, 255, 0.30))
        Dim br As Brush
        Dim lgth, Lgth2 As Integer
        lgth = Me.Width - 6
        Lgth2 = Me.Height - 28
        ' Lgth2 is the body height below the 28 px of frame. The "/" divides in floating point and
        ' is rounded on the Integer assignment. With Height=128: Lgth2=100, Grad1=50, Grad2=25.
        ' That gives three bands: y 47..99 fading white to tint, y 25..52 fading tint to white,
        ' and y 99..126 fading tint to white.
        Dim Grad1 As Integer = Lgth2 / 2
        Dim Grad2 As Integer = Lgth2 / 4

        br = New LinearGradientBrush(New System.Drawing.Point(0, Grad2 + 22), New System.Drawing.Point(0, Grad1 + Grad2 + 26), Color.White, couleur)
        CreateGraphics.FillRectangle(br, 3, Grad2 + 22, lgth, Grad1 + 2)
        br = New LinearGradientBrush(New System.Drawing.Point(0, -Grad2 + 24), New System.Drawing.Point(0, Grad1 - Grad2 + 28), couleur, Color.White)
        CreateGraphics.FillRectangle(br, 3, 25, lgth, Grad2 + 2)

        br = New LinearGradientBrush(New System.Drawing.Point(0, Grad2 + 24 + Grad1 - 1), New System.Drawing.Point(0, Grad1 + Grad2 + 24 + Grad1 + 1), couleur, Color.White)
        CreateGraphics.FillRectangle(br, 3, Grad2 + 24 + Grad1, lgth, Grad2 + 2)
        'Bord externe
        CreateGraphics.DrawRectangle(New Pen(Me.BackColor), 0, 0, Me.Width - 1, Me.Height - 1)
        ' The top and left outer edges use 40% white over 60% back colour, via Alpha(255, c, 0.4).
        CreateGraphics.DrawLine(New Pen(RGBx(Alpha(255, r, 0.4), Alpha(255, g, 0.4), Alpha(255, b, 0.4))), 0, 0, Me.Width, 0)
        CreateGraphics.DrawLine(New Pen(RGBx(Alpha(255, r, 0.4), Alpha(255, g, 0.4), Alpha(255, b, 0.4))), 0, 0, 0, Me.Height)
        'Bord Externe
        CreateGraphics.DrawRectangle(Pens.White, 1, 1, Me.Width - 3, Me.Height - 3)
        ' Fills the title strip with the same two half-gradients as DrawTitle and DrawCloseButton,
        ' so their repaints match it.
        br = New LinearGradientBrush(New System.Drawing.Point(0, 1), New System.Drawing.Point(0, 12), couleur, Color.White)
        CreateGraphics.FillRectangle(br, 2, 2, Me.Width - 4, 11)
        br = New LinearGradientBrush(New System.Drawing.Point(0, 12), New System.Drawing.Point(0, 23), Color.White, couleur)
        CreateGraphics.FillRectangle(br, 2, 13, Me.Width - 4, 11)
        ' Inner frame around the body, lightened with 20% white.
        CreateGraphics.DrawRectangle(New Pen(RGBx(Alpha(255, r, 0.2), Alpha(255, g, 0.2), Alpha(255, b, 0.2))), 2, 24, Me.Width - 5, Me.Height - 27)
        CreateGraphics.DrawLine(New Pen(RGBx(Alpha(255, r, 0.4), Alpha(255, g, 0.4), Alpha(255, b, 0.4))), 2, Me.Height - 3, Me.Width - 3, Me.Height - 3)
        CreateGraphics.DrawLine(New Pen(RGBx(Alpha(255, r, 0.4), Alpha(255, g, 0.4), Alpha(255, b, 0.4))), Me.Width - 3, 24, Me.Width - 3, Me.Height - 3)
        br.Dispose()

    End Sub

    Private Sub DrawTitle()
        Dim br As Brush
        Dim r, g, b As Integer
        r = Convert.ToInt32(Me.BackColor.R)
        g = Convert.ToInt32(Me.BackColor.G)
        b = Convert.ToInt32(Me.BackColor.B)
        Dim couleur As Color = RGBx(Alpha(r, 255, 0.30), Alpha(g, 255, 0.30), Alpha(b, 255, 0.30))

        br = New LinearGradientBrush(New System.Drawing.Point(0, 1), New System.Drawing.Point(0, 12), couleur, Color.White)
        CreateGraphics.FillRectangle(br, 2, 2, Me.Width - 4, 11)
        br = New LinearGradientBrush(New System.Drawing.Point(0, 12), New System.Drawing.Point(0, 23), Color.White, couleur)
        CreateGraphics.FillRectangle(br, 2, 13, Me.Width - 4, 11)
        br.Dispose()

        Dim g2 As Graphics = CreateGraphics
        g2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        br = New SolidBrush(Me.ForeColor)
        ' The measured title height is capped at 20 and the text is centred on y=13. The draw area
        ' starts at x=5 and is Width-10 wide, and overlong titles end with an ellipsis.
        Dim Size As SizeF = g2.MeasureString(_Title, Font)

        Dim formatString As New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
        formatString.Alignment = StringAlignment.Near
        formatString.Trimming = StringTrimming.EllipsisCharacter
        formatString.LineAlignment = StringAlignment.Center
        If Size.Height > 20 Then Size.Height = 20
        g2.DrawString(_Title, Font, br, New System.Drawing.RectangleF(5, 13 - (Size.Height / 2), Me.Width - 26 + 16, Size.Height), formatString)

    End Sub

    ''' <summary>
    ''' Repaints the title gradient under the button area before drawing the PNG, so a transparent
    ''' image is not drawn over the previous state's image. State 0, 1 or 2 selects one of three
    ''' embedded resources.
    ''' </summary>
    Private Sub DrawCloseButton(ByVal State As Integer)
        Dim r, g, b As Integer
        r = Convert.ToInt32(Me.BackColor.R)
        g = Convert.ToInt32(Me.BackColor.G)
        b = Convert.ToInt32(Me.BackColor.B)
        Dim couleur As Color = RGBx(Alpha(r, 255, 0.30), Alpha(g, 255, 0.30), Alpha(b, 255, 0.30))
        Dim br As Brush
        br = New LinearGradientBrush(New System.Drawing.Point(0, 1), New System.Drawing.Point(0, 12), couleur, Color.White)
        ' Covers x from Width-18 to Width-2 and y from 2 to 24, the same rows as the title strip.
        CreateGraphics.FillRectangle(br, Me.Width - 18, 2, 16, 11)
        br = New LinearGradientBrush(New System.Drawing.Point(0, 12), New System.Drawing.Point(0, 23), Color.White, couleur)
        CreateGraphics.FillRectangle(br, Me.Width - 18, 13, 16, 11)
        br.Dispose()
        Dim NomRes As String = ""
        If State = 0 Then
            NomRes = "VELRELIA.Message.TrayCloseDefault.png"
        ElseIf State = 1 Then
            NomRes = "VELRELIA.Message.TrayCloseOver.png"
        ElseIf State = 2 Then
            NomRes = "VELRELIA.Message.TrayCloseDown.png"
        End If
        Dim s As System.IO.Stream = Assembly.GetExecutingAssembly.GetManifestResourceStream(NomRes)
        CreateGraphics.DrawImageUnscaled(System.Drawing.Image.FromStream(s), New Point(Width - 18, 7))
    End Sub

    Private Sub DrawText()
        Dim g As Graphics = CreateGraphics
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        Dim br As Brush = New SolidBrush(Me.ForeColor)
        Dim Format As New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
        Format.Trimming = StringTrimming.EllipsisCharacter
        Format.LineAlignment = StringAlignment.Center
        Format.Alignment = StringAlignment.Center
        Dim F As Font = Font
        ' The text height is measured with wrapping at Width-12, the same width used when drawing
        ' it.
        Dim Size As SizeF = g.MeasureString(Me.Text, F, Me.Width - 12)
        Dim PorteeButton As Integer
        ' When a button is shown, reserves its height plus 8 px, taken from the rectButton that
        ' DrawButton set earlier in the same paint.
        If _ButtonText <> "" Then PorteeButton = (rectButton.Height + 8)
        ' Caps the height at the body area: Height minus 28 px at the top, 6 px at the bottom and
        ' the button reserve.
        If Size.Height > (Me.Height - 34 - PorteeButton) Then Size.Height = Me.Height - 34 - PorteeButton
        ' Vertically centred hit area. For example, with Height=128, no button and a text height
        ' of 30: Y = 9 + (128-30)/2 = 58.
        rectText = New Rectangle(6, 9 + (Me.Height - PorteeButton - Size.Height) / 2, Width - 12, Size.Height)
        g.DrawString(Me.Text, F, br, New System.Drawing.RectangleF(6, 28, Me.Width - 12, Me.Height - 34 - PorteeButton), Format)
    End Sub

    Private Sub DrawButton()
        Dim g As Graphics = CreateGraphics
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        Dim br As Brush = New SolidBrush(Me.ForeColor)
        Dim Format As New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
        Format.Trimming = StringTrimming.EllipsisCharacter
        Format.LineAlignment = StringAlignment.Far
        Format.Alignment = StringAlignment.Near
        ' The underlined copy of the control font makes the button look like a link.
        Dim F As New Font(Font, FontStyle.Underline)
        Dim Size As SizeF = g.MeasureString(_ButtonText, F)
        If Size.Height > 14 Then Size.Height = 14
        ' The hit area sits 6 px above the bottom edge at x=6. Its height is capped at 14 and its
        ' width is the measured text width. For example, with Height=128 and a capped height of
        ' 14, Y = 108.
        rectButton = New Rectangle(6, Height - 6 - Size.Height, Size.Width, Size.Height)
        ' LineAlignment Far puts the text at the bottom of the body rectangle, near where
        ' rectButton was computed.
        g.DrawString(_ButtonText, F, br, New System.Drawing.RectangleF(6, 28, Me.Width - 12, Me.Height - 34), Format)
    End Sub

#End Region

#Region "Procédures Gérées"
    ''' <summary>
    ''' Weights C1 by O and C2 by 1-O, then rounds the result to Integer. For example, Alpha(255,
    ''' 100, 0.4) = 102 + 60 = 162. With inputs in 0..255 and O between 0 and 1, the result stays in
    ''' 0..255.
    ''' </summary>
    Private Function Alpha(ByVal C1 As Integer, ByVal C2 As Integer, ByVal O As Single) As Integer
        Return (C1 * O) + (C2 * (1 - O))
    End Function
    ''' <summary>
    ''' RGB packs the three components into a Win32 colour value, and ColorTranslator.FromWin32
    ''' converts it back into a Color.
    ''' </summary>
    Private Function RGBx(ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As System.Drawing.Color
        Return System.Drawing.ColorTranslator.FromWin32(RGB(Red, Green, Blue))
    End Function
#End Region

End Class
