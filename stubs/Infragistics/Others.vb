' Stand-in for the Infragistics controls (no registry serves them): tooltips, status bar, progress
' and scroll bars, calendar, tree and printing pieces, on the nearest Windows Forms controls.
Namespace Infragistics.Win.UltraWinToolTip

    ''' <summary>Gives controls the tooltips that the designer sets, through a ToolTip.</summary>
    Public Class UltraToolTipManager
        Inherits System.ComponentModel.Component

        Public Property ToolTipTitle As String

        Private ReadOnly _tip As New ToolTip()
        Private ReadOnly _infos As New Dictionary(Of Control, UltraToolTipInfo)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property ContainingControl As ContainerControl
        Public Property Appearance As New Appearance()
        Public Property ToolTipTitleAppearance As New Appearance()
        Public Property DisplayStyle As ToolTipDisplayStyle
        Public Property ToolTipTextStyle As ToolTipTextStyle
        Public Property ToolTipImage As ToolTipImage
        Public Property Enabled As Boolean = True

        Public Property InitialDelay As Integer
            Get
                Return _tip.InitialDelay
            End Get
            Set(ByVal value As Integer)
                _tip.InitialDelay = value
            End Set
        End Property

        Public Property AutoPopDelay As Integer
            Get
                Return _tip.AutoPopDelay
            End Get
            Set(ByVal value As Integer)
                _tip.AutoPopDelay = value
            End Set
        End Property

        Public Sub SetUltraToolTip(ByVal control As Control, ByVal info As UltraToolTipInfo)
            If control Is Nothing Then Return
            _infos(control) = info
            _tip.SetToolTip(control, If(info Is Nothing, Nothing, info.ToolTipText))
            If info IsNot Nothing Then info.Lier(_tip, control)
        End Sub

        ''' <summary>The ToolTip that holds the texts, for the callers that take a ToolTip (Affichage.AfficherToolTip).</summary>
        Public Shared Widening Operator CType(ByVal manager As UltraToolTipManager) As ToolTip
            Return If(manager Is Nothing, Nothing, manager._tip)
        End Operator

        Public Function GetUltraToolTip(ByVal control As Control) As UltraToolTipInfo
            Dim info As UltraToolTipInfo = Nothing
            If Not _infos.TryGetValue(control, info) Then
                info = New UltraToolTipInfo()
                SetUltraToolTip(control, info)
            End If
            Return info
        End Function

        Public Sub ShowToolTip(ByVal control As Control)
            ShowToolTip(control, control.PointToScreen(New Point(0, control.Height)))
        End Sub

        ''' <summary>Shows the control's tooltip at a point of the screen.</summary>
        Public Sub ShowToolTip(ByVal control As Control, ByVal ecran As Point)
            Dim info As UltraToolTipInfo = Nothing
            If Not _infos.TryGetValue(control, info) OrElse info Is Nothing Then Return
            Dim p As Point = control.PointToClient(ecran)
            _tip.Show(info.ToolTipText, control, p.X, p.Y, AutoPopDelay)
        End Sub

        Public Sub ShowToolTip(ByVal control As Control, ByVal autoHide As Boolean, ByVal ecran As Point)
            ShowToolTip(control, ecran)
        End Sub

    End Class

    Public Class UltraToolTipInfo

        Public Property ToolTipTextFormatted As String

        Private _text As String
        Private _tip As ToolTip
        Private _control As Control

        Public Sub New()
        End Sub

        Public Sub New(ByVal toolTipText As String, ByVal toolTipImage As ToolTipImage, ByVal toolTipTitle As String, ByVal enabled As DefaultableBoolean)
            _text = toolTipText
            Me.ToolTipImage = toolTipImage
            Me.ToolTipTitle = toolTipTitle
            Me.Enabled = enabled
        End Sub

        Public Property ToolTipText As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If _tip IsNot Nothing Then _tip.SetToolTip(_control, value)
            End Set
        End Property

        Public Property ToolTipTitle As String
        Public Property ToolTipImage As ToolTipImage
        Public Property Enabled As DefaultableBoolean
        Public Property Appearance As New Appearance()
        Public Property ToolTipTextStyle As ToolTipTextStyle

        Friend Sub Lier(ByVal tip As ToolTip, ByVal control As Control)
            _tip = tip
            _control = control
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinStatusBar

    ''' <summary>A status bar whose panels are labels of a StatusStrip.</summary>
    Public Class UltraStatusBar
        Inherits StatusStrip

        Public Event ButtonClick As PanelEventHandler
        Public Property InterPanelSpacing As Integer
        Public Property UseOsThemes As DefaultableBoolean
        Public Property SizeGripVisible As DefaultableBoolean

        Public Sub New()
            Panels = New UltraStatusPanelsCollection(Me)
        End Sub

        Public ReadOnly Property Panels As UltraStatusPanelsCollection
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property ViewStyle As Object
        Public Property BorderStyle As UIElementBorderStyle
        Public Property WrapText As Boolean

        Friend Sub Cliquer(ByVal panel As UltraStatusPanel)
            RaiseEvent ButtonClick(Me, New PanelEventArgs(panel))
        End Sub
    End Class

    Public Class UIElementMargins
        Public Sub New()
        End Sub
        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Marges = New Padding(left, top, right, bottom)
        End Sub

        Private Property Marges As Padding
        Public Property ForceSerialization As Boolean

        Public Shared Widening Operator CType(ByVal m As UIElementMargins) As Padding
            Return m.Marges
        End Operator
    End Class

    Public Class UltraStatusPanelsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraStatusPanel)

        Private ReadOnly _bar As UltraStatusBar

        Friend Sub New(ByVal bar As UltraStatusBar)
            _bar = bar
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UltraStatusPanel)
            MyBase.InsertItem(index, item)
            item.Barre = _bar
            _bar.Items.Insert(index, item.Element)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            _bar.Items.Remove(Me(index).Element)
            MyBase.RemoveItem(index)
        End Sub

        Public Sub AddRange(ByVal panels As UltraStatusPanel())
            For Each p As UltraStatusPanel In panels
                Add(p)
            Next
        End Sub

        Public Overloads Function Add(ByVal key As String) As UltraStatusPanel
            Dim p As New UltraStatusPanel()
            p.Key = key
            Add(p)
            Return p
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UltraStatusPanel
            Get
                For Each p As UltraStatusPanel In Me
                    If String.Equals(p.Key, key, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Throw New ArgumentException("Key not found: " & key, "key")
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            Return Me.Any(Function(p) String.Equals(p.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    ''' <summary>A panel: text, progress or time, shown as a label (or a progress bar) of the strip.</summary>
    Public Class UltraStatusPanel

        Public Property WrapText As DefaultableBoolean

        Private _style As PanelStyle = PanelStyle.Text
        Private _label As New ToolStripStatusLabel()
        Private _progress As ToolStripProgressBar
        Private _sizing As PanelSizingMode
        Private _timer As Timer

        Public Sub New()
            AddHandler _label.Click, Sub(s, e) If Barre IsNot Nothing Then Barre.Cliquer(Me)
        End Sub

        Friend Property Barre As UltraStatusBar

        Friend ReadOnly Property Element As ToolStripItem
            Get
                If _progress IsNot Nothing Then Return _progress
                Return _label
            End Get
        End Property

        Public Property Key As String
        Public Property Tag As Object
        Public Property Appearance As New Appearance()
        Public Property BorderStyle As UIElementBorderStyle
        Public Property MinWidth As Integer
        Public Property KeyStateInfo As New KeyStateInfo()
        Public Property MarqueeInfo As New MarqueeInfo()
        Public Property DateTimeFormat As String
        Public Property ToolTipText As String
        Public ReadOnly Property ProgressBarInfo As New ProgressBarInfo(Me)

        Public Property Text As String
            Get
                Return _label.Text
            End Get
            Set(ByVal value As String)
                _label.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Element.Available
            End Get
            Set(ByVal value As Boolean)
                Element.Available = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return Element.Width
            End Get
            Set(ByVal value As Integer)
                If _sizing = PanelSizingMode.Spring Then Return
                _label.AutoSize = False
                _label.Width = value
                If _progress IsNot Nothing Then _progress.Width = value
            End Set
        End Property

        Public Property SizingMode As PanelSizingMode
            Get
                Return _sizing
            End Get
            Set(ByVal value As PanelSizingMode)
                _sizing = value
                _label.Spring = (value = PanelSizingMode.Spring)
            End Set
        End Property

        Public Property Style As PanelStyle
            Get
                Return _style
            End Get
            Set(ByVal value As PanelStyle)
                _style = value
                If (value = PanelStyle.Progress OrElse value = PanelStyle.ProgressBar) AndAlso _progress Is Nothing Then
                    _progress = New ToolStripProgressBar()
                    If Barre IsNot Nothing Then
                        Dim i As Integer = Barre.Items.IndexOf(_label)
                        Barre.Items.Remove(_label)
                        Barre.Items.Insert(Math.Max(0, i), _progress)
                    End If
                End If
                If value = PanelStyle.Time Then
                    If _timer Is Nothing Then
                        _timer = New Timer()
                        _timer.Interval = 1000
                        AddHandler _timer.Tick, Sub(s, e) Text = DateTime.Now.ToString(If(DateTimeFormat, "HH:mm"))
                        _timer.Start()
                    End If
                End If
            End Set
        End Property

        Friend ReadOnly Property Progression As ToolStripProgressBar
            Get
                Return _progress
            End Get
        End Property
    End Class

    Public Class ProgressBarInfo

        Public Property Appearance As New Appearance()

        Private ReadOnly _panel As UltraStatusPanel

        Friend Sub New(ByVal panel As UltraStatusPanel)
            _panel = panel
        End Sub

        Public Property Minimum As Integer
            Get
                Return If(_panel.Progression Is Nothing, 0, _panel.Progression.Minimum)
            End Get
            Set(ByVal value As Integer)
                If _panel.Progression IsNot Nothing Then _panel.Progression.Minimum = value
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return If(_panel.Progression Is Nothing, 100, _panel.Progression.Maximum)
            End Get
            Set(ByVal value As Integer)
                If _panel.Progression IsNot Nothing Then _panel.Progression.Maximum = value
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return If(_panel.Progression Is Nothing, 0, _panel.Progression.Value)
            End Get
            Set(ByVal value As Integer)
                If _panel.Progression IsNot Nothing Then _panel.Progression.Value = Math.Max(Minimum, Math.Min(Maximum, value))
            End Set
        End Property

        Public Property Label As String
        Public Property Style As Object
        Public Property FillAppearance As New Appearance()
    End Class

    Public Class KeyStateInfo
        Public Property Key As KeyState
    End Class

    Public Enum Direction
        Left
    End Enum

    Public Class MarqueeInfo

        Public Property MarqueeDirection As Direction

        Public ReadOnly Property IsActive As Boolean

        Public Property Delay As Integer
        Public Property MarqueeStyle As MarqueeStyle
        Public Property MarqueeScrollAmount As Integer

        Public Sub Start()
            _IsActive = True
        End Sub

        Public Sub [Stop]()
            _IsActive = False
        End Sub

        Public Sub Reset()
        End Sub
    End Class

    Public Class PanelEventArgs
        Inherits EventArgs
        Public Sub New(ByVal panel As UltraStatusPanel)
            Me.Panel = panel
        End Sub
        Public ReadOnly Property Panel As UltraStatusPanel
    End Class

    Public Delegate Sub PanelEventHandler(ByVal sender As Object, ByVal e As PanelEventArgs)
End Namespace

Namespace Infragistics.Win.UltraWinProgressBar

    Public Class UltraProgressBar
        Inherits ProgressBar

        Public Event ValueChanged As EventHandler

        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(ByVal value As Integer)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, value))
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Appearance As New Appearance()
        Public Property FillAppearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property Text As String
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinScrollBar

    Public Class UltraScrollBar
        Inherits VScrollBar

        Public Property ScrollBarInfo As New ScrollBarInfo()

        Public Property NonAutoSize As Size

        Public Property Appearance As New Appearance()
        Public Property ScrollMode As ScrollMode
        Public Property UseAppStyling As Boolean
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTree

    Public Class UltraTree
        Inherits TreeView
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean
    End Class

    Public Class UltraTreeNode
        Inherits TreeNode

        Public ReadOnly Property Override As New NodeOverride()

        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String, ByVal text As String)
            MyBase.New(text)
            Name = key
        End Sub

        Public Property Key As String
            Get
                Return Name
            End Get
            Set(ByVal value As String)
                Name = value
            End Set
        End Property
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTree

    Public Class NodeOverride
        Public Property NodeAppearance As New Appearance()
        Public Property ExpandedNodeAppearance As New Appearance()
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule

    ''' <summary>Dates of a calendar: its range, holidays (shown bold) and the selected days.</summary>
    Public Class UltraCalendarInfo
        Inherits System.ComponentModel.Component

        Public Event Changement As EventHandler

        Public Sub New()
            AddHandler Holidays.Changement, Sub(s, e) RaiseEvent Changement(Me, EventArgs.Empty)
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property MinDate As DateTime = New DateTime(1900, 1, 1)
        Public Property MaxDate As DateTime = New DateTime(2100, 12, 31)
        Public ReadOnly Property Holidays As New HolidaysCollection()
        Public ReadOnly Property SelectedDateRanges As New List(Of DateRange)
        Public Sub ResetMinDate()
            MinDate = New DateTime(1900, 1, 1)
        End Sub

        Public Function GetMonth(ByVal [date] As DateTime) As Month
            Return New Month([date])
        End Function
    End Class

    Public Class Month
        Friend Sub New(ByVal [date] As DateTime)
            FirstDayOfMonth = New DateTime([date].Year, [date].Month, 1)
        End Sub

        Public ReadOnly Property FirstDayOfMonth As DateTime
        Public Property CalendarInfo As UltraCalendarInfo
    End Class

    Public Class Day
        Public Sub New(ByVal [date] As DateTime)
            Me.Date = [date].Date
        End Sub

        Public ReadOnly Property [Date] As DateTime
    End Class

    Public Class DateRange
        Public Sub New(ByVal debut As DateTime, ByVal fin As DateTime)
            Dim d As DateTime = debut.Date
            While d <= fin.Date
                Days.Add(New Day(d))
                d = d.AddDays(1)
            End While
        End Sub

        Public ReadOnly Property Days As New List(Of Day)
    End Class

    Public Class Holiday
        Public Sub New(ByVal [date] As DateTime, ByVal description As String)
            Day = New Day([date])
            Me.Description = description
        End Sub

        Public ReadOnly Property Day As Day
        Public Property Description As String
    End Class

    Public Class HolidaysCollection
        Inherits System.Collections.ObjectModel.Collection(Of Holiday)

        Friend Event Changement As EventHandler

        Public Overloads Function Add(ByVal [date] As DateTime, ByVal description As String) As Holiday
            Dim h As New Holiday([date], description)
            Add(h)
            Return h
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Holiday)
            MyBase.InsertItem(index, item)
            RaiseEvent Changement(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changement(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changement(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class UltraCalendarLook
        Inherits System.ComponentModel.Component

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property ViewStyle As ViewStyle
        Public Property DayAppearance As New Appearance()
        Public Property DayWithActivityAppearance As New Appearance()
        Public Property DayHeaderAppearance As New Appearance()
        Public Property DayOfWeekHeaderAppearance As New Appearance()
        Public Property MonthAppearance As New Appearance()
        Public Property MonthHeaderAppearance As New Appearance()
        Public Property WeekAppearance As New Appearance()
        Public Property SelectedDayAppearance As New Appearance()
        Public Property SelectedAppointmentAppearance As New Appearance()
    End Class

    ''' <summary>Months side by side: a MonthCalendar that shows the holidays in bold and keeps the selection.</summary>
    Public Class UltraMonthViewMulti
        Inherits MonthCalendar
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private _info As UltraCalendarInfo

        Public Property ScrollChange As Integer

        Public Property CalendarLook As UltraCalendarLook
        Public Property Appearance As New Appearance()
        Public Property ScrollButtonAppearance As New Appearance()
        Public Property BorderStyle As UIElementBorderStyle
        Public Property BorderStyleDay As UIElementBorderStyle
        Public Property BorderStyleMonthHeader As UIElementBorderStyle
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property AlphaBlendMode As AlphaBlendMode
        Public Property UseFlatMode As DefaultableBoolean
        Public Property AllowMonthPopup As Boolean
        Public Property WeekNumbersVisible As Boolean
        Public Property TrailingDaysVisible As Boolean
        Public Property MonthPadding As Size

        Public Property MonthDimensions As Size
            Get
                Return CalendarDimensions
            End Get
            Set(ByVal value As Size)
                If value.Width > 0 AndAlso value.Height > 0 Then CalendarDimensions = value
            End Set
        End Property

        Public Property FirstMonth As Month
            Get
                Dim m As New Month(SelectionStart)
                m.CalendarInfo = CalendarInfo
                Return m
            End Get
            Set(ByVal value As Month)
                If value IsNot Nothing Then SetDate(value.FirstDayOfMonth)
            End Set
        End Property

        Public Property CalendarInfo As UltraCalendarInfo
            Get
                If _info Is Nothing Then Me.CalendarInfo = New UltraCalendarInfo()
                Return _info
            End Get
            Set(ByVal value As UltraCalendarInfo)
                _info = value
                If value IsNot Nothing Then AddHandler value.Changement, Sub(s, e) BoldedDates = value.Holidays.Select(Function(h) h.Day.Date).ToArray()
            End Set
        End Property

        Protected Overrides Sub OnDateChanged(ByVal drevent As DateRangeEventArgs)
            MyBase.OnDateChanged(drevent)
            CalendarInfo.SelectedDateRanges.Clear()
            CalendarInfo.SelectedDateRanges.Add(New DateRange(drevent.Start, drevent.End))
        End Sub
    End Class

    Public Class UltraCalendarCombo
        Inherits DateTimePicker
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property CalendarLook As UltraCalendarLook
        Public Property CalendarInfo As UltraCalendarInfo
        Public Property DateButtons As New List(Of CalendarCombo.DateButton)
        Public Property NonAutoSizeHeight As Integer
        Public Property Appearance As New Appearance()
        Public Property BorderStyle As UIElementBorderStyle
        Public Property BorderStyleCalendar As UIElementBorderStyle
        Public Property SpinButtonsVisible As Boolean
        Public Property NullDateLabel As String
        Public Property AllowNull As Boolean

        ''' <summary>Format d'affichage de la date (chaîne de format .NET, « ddd dd MMM yyyy »).</summary>
        Public Shadows Property Format As String
            Get
                Return CustomFormat
            End Get
            Set(ByVal value As String)
                CustomFormat = value
                MyBase.Format = DateTimePickerFormat.Custom
            End Set
        End Property
    End Class

    Namespace CalendarCombo
        Public Class DateButton
            Public Property Action As Object
            Public Property Caption As String
        End Class
    End Namespace

End Namespace

Namespace Infragistics.Win.Printing

    Public Class UltraPrintDocument
        Inherits System.Drawing.Printing.PrintDocument

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>
        ''' The pages that the document's own BeginPrint and PrintPage handlers draw, on A4 images
        ''' of 100 points an inch, as the preview lays them out itself.
        ''' </summary>
        Public Function DessinerPages() As List(Of Bitmap)
            Dim Pages As New List(Of Bitmap)
            Dim Debut As New PrintEventArgs()
            OnBeginPrint(Debut)
            If Debut.Cancel Then Return Pages
            Dim Suite As Boolean = True
            While Suite
                Dim Page As New Bitmap(827, 1169)
                Page.SetResolution(100, 100)
                Using g As Graphics = Graphics.FromImage(Page)
                    g.Clear(Color.White)
                    Dim e As New PrintPageEventArgs(g, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), DefaultPageSettings)
                    OnPrintPage(e)
                    Suite = e.HasMorePages AndAlso Not e.Cancel
                End Using
                Pages.Add(Page)
            End While
            OnEndPrint(New PrintEventArgs())
            Return Pages
        End Function
    End Class

    Public Class UltraPrintPreviewDialog
        Inherits PrintPreviewDialog

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Event Printing As PrintingEventHandler

        Public ReadOnly Property PreviewSettings As New PreviewSettings()

        ''' <summary>
        ''' The pages shown once the dialog is up, where no printer is installed (the framework's
        ''' preview needs one to lay out a page); Nothing until then.
        ''' </summary>
        Public ReadOnly Property Pages As List(Of Bitmap)

        Private ReadOnly Property SansImprimante As Boolean
            Get
                Return TypeOf Me.Document Is UltraPrintDocument AndAlso PrinterSettings.InstalledPrinters.Count = 0
            End Get
        End Property

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            _Pages = Nothing
            If SansImprimante Then Me.PrintPreviewControl.Visible = False
            MyBase.OnLoad(e)
        End Sub

        ' Drawn once shown, after the caller's Activated handler has run, as the preview does.
        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            If Not SansImprimante Then Return
            Dim Vue As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.Gray}
            Dim Dessinees As List(Of Bitmap) = CType(Me.Document, UltraPrintDocument).DessinerPages()
            For Each Page As Bitmap In Dessinees
                Vue.Controls.Add(New PictureBox With {.Image = Page, .SizeMode = PictureBoxSizeMode.Zoom, .Size = New Size(413, 584), .Margin = New Padding(10)})
            Next
            Me.Controls.Add(Vue)
            Vue.BringToFront()
            _Pages = Dessinees
        End Sub

    End Class

    ''' <summary>Margins of a page: the files that import Infragistics.Win name the framework's
    ''' System.Drawing.Printing.Margins as Printing.Margins, which this namespace would hide.</summary>
    Public Class Margins
        Inherits System.Drawing.Printing.Margins

        Public Sub New(ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer)
            MyBase.New(left, right, top, bottom)
        End Sub
    End Class

    Public Class PreviewSettings
        Public Property ScrollMode As UltraWinScrollBar.ScrollMode
    End Class

    Public Class PrintingEventArgs
        Inherits EventArgs

        Public Property Cancel As Boolean

    End Class

End Namespace

Namespace Infragistics.Shared

    ''' <summary>An object of a collection known by its key.</summary>
    Public Class KeyedSubObjectBase
        Public Property Key As String
        Public Property Tag As Object
    End Class

End Namespace
