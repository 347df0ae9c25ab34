' Stand-in for the Iocomp instrumentation controls, which can't be had here. Plain Windows Forms
' controls with the members that the suite's screens set and read: the panels, LEDs, arrows and
' labels draw themselves simply, the switches toggle and raise ValueChanged, the clock shows its time
' and the LCD matrix writes its text lines. Settings that only style are plain properties.

Namespace Iocomp.Types

    Public Enum BevelStyle
        None
        Raised
        Lowered
        Flat
    End Enum

    Public Enum BevelThickness
        Normal
        thk48
    End Enum

    Public Enum BorderStyleControl
        None
        Raised
        Lowered
        Etched
        Bar
        BumpOut
        Dotted
        Flat
    End Enum

    Public Enum IndicatorStyleLED3D
        Flat
        Raised
    End Enum

    Public Enum LedArrowStyle
        [Single]
    End Enum

    Public Enum MouseControlStyleSwitchRocker
        ClickHalf
        SwapSides
    End Enum

    ' The screens name a quarter turn under the names of several versions.
    Public Enum RotationQuad
        X0 = 0
        Deg_90 = 1
        X270 = 3
        R270 = 3
        Rotate270 = 3
        Deg270 = 3
    End Enum

End Namespace

Namespace Iocomp.Classes

    Public Class Bevel
        Public Property Style As Iocomp.Types.BevelStyle
        Public Property Visible As Boolean = True
        Public Property MarginEdge As Integer
        Public Property Thickness As Iocomp.Types.BevelThickness
    End Class

    Public Class Border
        Public Property Color As Color = SystemColors.ControlDark
        Public Property Margin As Integer
        Public Property Style As Iocomp.Types.BorderStyleControl
        Public Property ThicknessDesired As Integer
    End Class

    Public Class Title
        Public Property Text As String = ""
        Public Property Visible As Boolean
    End Class

    Public Class UIControl
        Public Property MouseWheelEnabled As Boolean = True
        Public Property MouseControlStyle As Iocomp.Types.MouseControlStyleSwitchRocker
    End Class

    Public Class ScaleDiscreetItem
        Public Property Text As String = ""
    End Class

    Public Class Markers
        Public Property BevelStyle As Iocomp.Types.BevelStyle
        Public Property Color As Color
    End Class

    Public Class ScaleDisplayDiscreet
        Public Property Margin As Integer
        Public Property TextMargin As Integer
        Public ReadOnly Property Markers As New Markers
    End Class

    Public Class ValueBooleanEventArgs
        Inherits EventArgs
        Public ReadOnly Property ValueNew As Boolean
        Public Sub New(ByVal valueNew As Boolean)
            Me.ValueNew = valueNew
        End Sub
    End Class

    Public Class ValueIntegerEventArgs
        Inherits EventArgs
        Public ReadOnly Property ValueNew As Integer
        Public Sub New(ByVal valueNew As Integer)
            Me.ValueNew = valueNew
        End Sub
    End Class

    ' Value of a control: setting it redraws the control and, while EventsEnabled, raises its change.
    Public Class Value
        Friend Changed As Action
        Private _Objet As Object
        Public Property EventsEnabled As Boolean = True
        Public Property Max As Integer = 100

        Private Sub Poser(ByVal valeur As Object)
            If Object.Equals(_Objet, valeur) Then Exit Sub
            _Objet = valeur
            If Changed IsNot Nothing Then Changed()
        End Sub

        Public Property AsBoolean As Boolean
            Get
                Return _Objet IsNot Nothing AndAlso CBool(_Objet)
            End Get
            Set(ByVal value As Boolean)
                Poser(value)
            End Set
        End Property

        Public Property AsInteger As Integer
            Get
                Return If(_Objet Is Nothing, 0, CInt(_Objet))
            End Get
            Set(ByVal value As Integer)
                Poser(Math.Min(value, Max))
            End Set
        End Property

        Public Property AsDateTime As Date
            Get
                Return If(_Objet Is Nothing, Date.Now, CDate(_Objet))
            End Get
            Set(ByVal value As Date)
                Poser(value)
            End Set
        End Property
    End Class

    Public Class Indicator
        Public Property BevelStyle As Iocomp.Types.BevelStyle
        Public Property BodyLength As Integer
        Public Property HeadSize As Integer
        Public Property ColorActive As Color = Color.Lime
        Public Property ColorInactive As Color = Color.DarkGreen
        Public Property ColorInactiveAuto As Boolean = True
        Public Property Style As Iocomp.Types.LedArrowStyle
        Public Property Style3D As Iocomp.Types.IndicatorStyleLED3D
        Public Property Height As Integer
        Public Property MarginOffset As Integer
        Public Property MarginSides As Integer
        Public ReadOnly Property Bezel As New Bevel
    End Class

    Public Class Outline
        Public Property Color As Color
        Public Property Thickness As Integer
    End Class

    Public Class SwitchPart
        Public ReadOnly Property Bevel As New Bevel
    End Class

    Public Class Pointer
        Public Property Height As Integer
        Public Property Width As Integer
        Public ReadOnly Property Indicator As New Indicator
    End Class

    Public Class CellSettings
        Public Property ColorOff As Color = Color.DarkCyan
        Public Property ColorOn As Color = Color.Black
        Public Property ShowOffCells As Boolean
        Public Property Size As Integer = 2
    End Class

    Public Class MatrixSettings
        Public Property ColCellSpacingShow As Boolean
        Public Property RowCellSpacingShow As Boolean
        Public Property ColCount As Integer
        Public Property RowCount As Integer
    End Class

    Public Class Alignment
        Public Property Margin As Double
        Public Property Style As StringAlignment
    End Class

    Public Class TextLayout
        Public ReadOnly Property AlignmentHorizontal As New Alignment
        Public ReadOnly Property AlignmentVertical As New Alignment
    End Class

    ' Base of the instruments: their border and the begin/end of their designer's loading.
    Public Class Instrument
        Inherits Control
        Public ReadOnly Property Border As New Border
        Public ReadOnly Property Value As New Value

        Public Sub New()
            Me.DoubleBuffered = True
            ' The screens lay arrows and labels over their drawings with a transparent background.
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            Me.Value.Changed = AddressOf Me.SurValeur
        End Sub

        Public Sub LoadingBegin()
        End Sub

        Public Sub LoadingEnd()
            Me.Invalidate()
        End Sub

        Protected Overridable Sub SurValeur()
            Me.Invalidate()
        End Sub
    End Class

End Namespace

Namespace Iocomp.Instrumentation.Professional

    Public Class Panel
        Inherits System.Windows.Forms.Panel
        Public ReadOnly Property Bevel As New Iocomp.Classes.Bevel
        Public ReadOnly Property Border As New Iocomp.Classes.Border
        Public ReadOnly Property Title As New Iocomp.Classes.Title

        Public Sub LoadingBegin()
        End Sub

        Public Sub LoadingEnd()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Me.Border.Style <> Iocomp.Types.BorderStyleControl.None Then
                ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, Me.Border.Color, ButtonBorderStyle.Solid)
            End If
        End Sub
    End Class

    Public Class LedArrow
        Inherits Iocomp.Classes.Instrument
        Public ReadOnly Property Indicator As New Iocomp.Classes.Indicator
        Public Property Rotation As Iocomp.Types.RotationQuad

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim r As Rectangle = Me.ClientRectangle
            Dim fleche As Point()
            If Me.Rotation = Iocomp.Types.RotationQuad.Deg_90 Then
                fleche = {New Point(r.Left, r.Top), New Point(r.Right, r.Top), New Point(r.Left + r.Width \ 2, r.Bottom)}
            Else
                fleche = {New Point(r.Left, r.Top), New Point(r.Right, r.Top + r.Height \ 2), New Point(r.Left, r.Bottom)}
            End If
            Using b As New SolidBrush(If(Me.Value.AsBoolean, Me.Indicator.ColorActive, Me.Indicator.ColorInactive))
                e.Graphics.FillPolygon(b, fleche)
            End Using
        End Sub
    End Class

    Public Class SwitchRocker
        Inherits Iocomp.Classes.Instrument
        Public ReadOnly Property Indicator As New Iocomp.Classes.Indicator
        Public ReadOnly Property Outline As New Iocomp.Classes.Outline
        Public ReadOnly Property Switch As New Iocomp.Classes.SwitchPart
        Public ReadOnly Property UIControl As New Iocomp.Classes.UIControl
        Public Property Rotation As Iocomp.Types.RotationQuad
        Public Event ValueChanged(ByVal sender As Object, ByVal e As Iocomp.Classes.ValueBooleanEventArgs)

        Protected Overrides Sub SurValeur()
            Me.Invalidate()
            If Me.Value.EventsEnabled Then RaiseEvent ValueChanged(Me, New Iocomp.Classes.ValueBooleanEventArgs(Me.Value.AsBoolean))
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            Me.Value.AsBoolean = Not Me.Value.AsBoolean
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim r As Rectangle = Me.ClientRectangle
            e.Graphics.FillRectangle(Brushes.DimGray, r)
            Dim moitie As Rectangle = If(Me.Value.AsBoolean, New Rectangle(r.Left, r.Top, r.Width, r.Height \ 2), New Rectangle(r.Left, r.Top + r.Height \ 2, r.Width, r.Height - r.Height \ 2))
            e.Graphics.FillRectangle(If(Me.Value.AsBoolean, Brushes.LimeGreen, Brushes.DarkRed), moitie)
        End Sub
    End Class

    Public Class LcdMatrix
        Inherits Iocomp.Classes.Instrument
        Public ReadOnly Property CellSettings As New Iocomp.Classes.CellSettings
        Public ReadOnly Property MatrixSettings As New Iocomp.Classes.MatrixSettings

        Public Property TextLines As String()
            Get
                Return Me.Text.Split(ControlChars.Lf)
            End Get
            Set(ByVal value As String())
                Me.Text = String.Join(ControlChars.Lf, value)
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(Me.CellSettings.ColorOff)
            Using b As New SolidBrush(Me.CellSettings.ColorOn)
                e.Graphics.DrawString(Me.Text, Me.Font, b, Me.ClientRectangle)
            End Using
        End Sub
    End Class

    Public Class ClockAnalog
        Inherits Iocomp.Classes.Instrument
        Public Property BezelColor As Color
        Public Property BezelInnerThickness As Integer
        Public Property BezelOuterThickness As Integer
        Public Property Color As Color
        Public Property FaceColor As Color = Color.White
        Public Property HourHandColor As Color = Color.Black
        Public Property HourHandSize As Integer = 4
        Public Property MinuteHandColor As Color = Color.Black
        Public Property MinuteHandSize As Integer = 3
        Public Property SecondHandColor As Color = Color.Red

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim cote As Integer = Math.Min(Me.Width, Me.Height) - 2
            If cote <= 0 Then Exit Sub
            Dim centre As New PointF(Me.Width / 2.0F, Me.Height / 2.0F)
            Using b As New SolidBrush(Me.FaceColor)
                e.Graphics.FillEllipse(b, centre.X - cote / 2.0F, centre.Y - cote / 2.0F, cote, cote)
            End Using
            Dim t As Date = Me.Value.AsDateTime
            Aiguille(e.Graphics, centre, cote * 0.25F, (t.Hour Mod 12 + t.Minute / 60.0) * 30, Me.HourHandColor, Me.HourHandSize)
            Aiguille(e.Graphics, centre, cote * 0.4F, t.Minute * 6, Me.MinuteHandColor, Me.MinuteHandSize)
            Aiguille(e.Graphics, centre, cote * 0.45F, t.Second * 6, Me.SecondHandColor, 1)
        End Sub

        Private Shared Sub Aiguille(ByVal g As Graphics, ByVal centre As PointF, ByVal longueur As Single, ByVal degres As Double, ByVal couleur As Color, ByVal epaisseur As Integer)
            Dim a As Double = (degres - 90) * Math.PI / 180
            Using p As New Pen(couleur, Math.Max(1, epaisseur))
                g.DrawLine(p, centre, New PointF(centre.X + CSng(Math.Cos(a) * longueur), centre.Y + CSng(Math.Sin(a) * longueur)))
            End Using
        End Sub
    End Class

End Namespace

Namespace Iocomp.Instrumentation.Standard

    Public Class Label
        Inherits Iocomp.Classes.Instrument
        Public ReadOnly Property TextLayout As New Iocomp.Classes.TextLayout

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Using b As New SolidBrush(Me.ForeColor), f As New StringFormat With {.Alignment = Me.TextLayout.AlignmentHorizontal.Style, .LineAlignment = StringAlignment.Center}
                e.Graphics.DrawString(Me.Text, Me.Font, b, Me.ClientRectangle, f)
            End Using
        End Sub
    End Class

    Public Class Led
        Inherits Iocomp.Classes.Instrument
        Public ReadOnly Property Indicator As New Iocomp.Classes.Indicator

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Using b As New SolidBrush(If(Me.Value.AsBoolean, Me.Indicator.ColorActive, Me.Indicator.ColorInactive))
                e.Graphics.FillEllipse(b, 1, 1, Me.Width - 3, Me.Height - 3)
            End Using
        End Sub
    End Class

    ' Slider over discrete positions (Items): the value is the index of the chosen position.
    Public Class SwitchSlider
        Inherits Iocomp.Classes.Instrument
        Public ReadOnly Property Items As New List(Of Iocomp.Classes.ScaleDiscreetItem)
        Public ReadOnly Property Pointer As New Iocomp.Classes.Pointer
        Public ReadOnly Property ScaleDisplay As Object = New Iocomp.Classes.ScaleDisplayDiscreet
        Public ReadOnly Property UIControl As Object = New Iocomp.Classes.UIControl
        Public Event ValueChanged(ByVal sender As Object, ByVal e As Iocomp.Classes.ValueIntegerEventArgs)

        Protected Overrides Sub SurValeur()
            Me.Invalidate()
            If Me.Value.EventsEnabled Then RaiseEvent ValueChanged(Me, New Iocomp.Classes.ValueIntegerEventArgs(Me.Value.AsInteger))
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If Me.Items.Count = 0 OrElse Me.Height <= 0 Then Exit Sub
            ' The first position is at the bottom.
            Me.Value.AsInteger = Math.Min(Me.Items.Count - 1, (Me.Height - e.Y) * Me.Items.Count \ Me.Height)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim n As Integer = Math.Max(1, Me.Items.Count)
            Dim h As Integer = Me.Height \ n
            For i As Integer = 0 To Me.Items.Count - 1
                Dim r As New Rectangle(0, Me.Height - (i + 1) * h, Me.Width - 1, h - 1)
                If i = Me.Value.AsInteger Then e.Graphics.FillRectangle(Brushes.DodgerBlue, r)
                e.Graphics.DrawString(Me.Items(i).Text, Me.Font, Brushes.Black, r)
            Next
        End Sub
    End Class

End Namespace
