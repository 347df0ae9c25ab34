' Stand-in for the Infragistics controls (no registry serves them): the simple controls of
' Infragistics.Win.Misc (label, button, group boxes, drop-down button) on Windows Forms controls.
Namespace Infragistics.Win.Misc

    Public Class UltraLabel
        Inherits Label

        Public Property ImageTransparentColor As Color

        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        Public Sub New()
            Appearance = New Appearance()
        End Sub

        Public Property Appearance As Appearance
            Get
                Return _appearance
            End Get
            Set(ByVal value As Appearance)
                If _appearance IsNot Nothing Then RemoveHandler _appearance.Changed, AddressOf Appliquer
                _appearance = If(value, New Appearance())
                AddHandler _appearance.Changed, AddressOf Appliquer
                Appliquer(Me, EventArgs.Empty)
            End Set
        End Property
        Private _appearance As Appearance
        Public Property HotTrackAppearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property BorderStyleOuter As UIElementBorderStyle
        Public Property BorderStyleInner As UIElementBorderStyle
        Public Property WrapText As Boolean = True
        Public Property ImageSize As Size

        Private Sub Appliquer(ByVal sender As Object, ByVal e As EventArgs)
            Appearance.AppliquerA(Me)
            TextAlign = Appearance.AlignementContenu()
            If TypeOf Appearance.Image Is Image Then
                MyBase.Image = CType(Appearance.Image, Image)
            End If
        End Sub
    End Class

    Public Class UltraButton
        Inherits Button

        Public Property AcceptsFocus As Boolean = True

        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        Public Sub New()
            Appearance = New Appearance()
        End Sub

        Public Property Appearance As Appearance
            Get
                Return _appearance
            End Get
            Set(ByVal value As Appearance)
                If _appearance IsNot Nothing Then RemoveHandler _appearance.Changed, AddressOf Appliquer
                _appearance = If(value, New Appearance())
                AddHandler _appearance.Changed, AddressOf Appliquer
                Appliquer(Me, EventArgs.Empty)
            End Set
        End Property
        Private _appearance As Appearance
        Public Property HotTrackAppearance As New Appearance()
        Public Property PressedAppearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property UseHotTracking As DefaultableBoolean
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property ShowFocusRect As Boolean
        Public Property ShowOutline As Boolean
        Public Property ImageSize As Size
        Public Property WrapText As Boolean

        Private Sub Appliquer(ByVal sender As Object, ByVal e As EventArgs)
            Appearance.AppliquerA(Me)
            If TypeOf Appearance.Image Is Image Then
                MyBase.Image = CType(Appearance.Image, Image)
                ImageAlign = ContentAlignment.MiddleLeft
                TextImageRelation = TextImageRelation.ImageBeforeText
            End If
        End Sub
    End Class

    Public Class UltraGroupBox
        Inherits GroupBox
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        Public Sub New()
            Appearance = New Appearance()
        End Sub

        Public Property Appearance As Appearance
            Get
                Return _appearance
            End Get
            Set(ByVal value As Appearance)
                If _appearance IsNot Nothing Then RemoveHandler _appearance.Changed, AddressOf Appliquer
                _appearance = If(value, New Appearance())
                AddHandler _appearance.Changed, AddressOf Appliquer
                Appliquer(Me, EventArgs.Empty)
            End Set
        End Property
        Private _appearance As Appearance

        Private Sub Appliquer(ByVal sender As Object, ByVal e As EventArgs)
            _appearance.AppliquerA(Me)
        End Sub

        Public Property HeaderAppearance As New Appearance()
        Public Property ContentAreaAppearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property BorderStyle As GroupBoxBorderStyle
        Public Property ViewStyle As GroupBoxViewStyle
        Public Property HeaderPosition As GroupBoxHeaderPosition
        Public Property SupportThemes As Boolean
    End Class

    ''' <summary>A group box whose content (its panel) folds away under its header.</summary>
    Public Class UltraExpandableGroupBox
        Inherits GroupBox
        Implements System.ComponentModel.ISupportInitialize

        Private _init As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
        End Sub

        Public Property ContentAreaAppearance As New Appearance()
        Public Property UseHotTracking As DefaultableBoolean

        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        Private _expanded As Boolean = True
        Private _hauteur As Integer

        Public Event ExpandedStateChanged As EventHandler

        Public Property Appearance As New Appearance()
        Public Property HeaderAppearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property ViewStyle As GroupBoxViewStyle
        Public Property BorderStyle As GroupBoxBorderStyle
        Public Property HeaderPosition As GroupBoxHeaderPosition
        Public Property ExpandedSize As Size

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(ByVal value As Boolean)
                If value = _expanded Then Return
                _expanded = value
                If value Then
                    If _hauteur > 0 Then Height = _hauteur
                Else
                    _hauteur = Height
                    Height = Font.Height + 8
                End If
                For Each c As Control In Controls
                    c.Visible = value
                Next
                If Not _init Then RaiseEvent ExpandedStateChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            Dim p As Point = PointToClient(Cursor.Position)
            If p.Y <= Font.Height + 4 Then Expanded = Not Expanded
        End Sub
    End Class

    Public Class UltraExpandableGroupBoxPanel
        Inherits Panel
    End Class

    ''' <summary>A button that shows its popup (a control or a menu) below it.</summary>
    Public Class UltraDropDownButton
        Inherits Button

        Public Property UseOsThemes As DefaultableBoolean
        Public Property PressedAppearance As New Appearance()
        Public Property HotTrackAppearance As New Appearance()

        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property Style As Object
        Public Property PopupItem As Object
        Public Property ShowFocusRect As Boolean

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If TypeOf PopupItem Is UltraWinToolbars.PopupMenuTool Then CType(PopupItem, UltraWinToolbars.PopupMenuTool).Montrer(Me, PointToScreen(New Point(0, Height)))
        End Sub
    End Class

    Namespace CommonControls
        Public Class AnimationControl
            Inherits Control

            Public Property FileName As String
            Public Property AnimationSource As Object
            Public Property BorderStyle As UIElementBorderStyle
            Public Property AutoPlay As Boolean

            Private WithEvents _minuterie As New Timer() With {.Interval = 80}
            Private _angle As Integer

            ''' <summary>Turns an arc while the animation plays.</summary>
            Public Sub Play()
                _minuterie.Start()
            End Sub

            Public Sub [Stop]()
                _minuterie.Stop()
                Invalidate()
            End Sub

            Private Sub Tourner(ByVal sender As Object, ByVal e As EventArgs) Handles _minuterie.Tick
                _angle = (_angle + 30) Mod 360
                Invalidate()
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                MyBase.OnPaint(e)
                If Not _minuterie.Enabled Then Return
                Dim d As Integer = Math.Min(Width, Height) - 4
                If d <= 0 Then Return
                Using p As New Pen(ForeColor, 3)
                    e.Graphics.DrawArc(p, (Width - d) \ 2, (Height - d) \ 2, d, d, _angle, 270)
                End Using
            End Sub

            Public Sub Seek(ByVal frame As Integer)
            End Sub

            Public Property AnimationType As AnimationType
        End Class
    End Namespace

End Namespace
