' Stand-in for the Infragistics controls (no registry serves them): the toolbars manager of
' Infragistics.Win.UltraWinToolbars, which builds a MenuStrip / ToolStrips from its tools and raises
' ToolClick with the clicked tool, or with the tool whose shortcut is pressed.
Namespace Infragistics.Win.UltraWinToolbars

    Public Class UltraToolbarsManager
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private _init As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        ''' <summary>The designer has added the tools: a container already shown gets its bars now.</summary>
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
            If _container IsNot Nothing AndAlso _container.IsHandleCreated Then Construire()
        End Sub

        Public Property UseLargeImagesOnToolbar As Boolean

        Private _container As Control
        Private ReadOnly _strips As New List(Of ToolStrip)
        Private _construit As Boolean

        Public Event ToolClick As ToolClickEventHandler
        Public Event BeforeToolDropdown As BeforeToolDropdownEventHandler

        Public Sub New()
            Tools = New RootToolsCollection(Me)
            Toolbars = New UltraToolbarsCollection(Me)
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Tools As RootToolsCollection
        Public ReadOnly Property Toolbars As UltraToolbarsCollection
        Public Property Appearance As New Appearance()
        Public Property ToolbarSettings As New ToolbarSettings()
        Public Property DesignerFlags As Integer
        Public Property ShowFullMenusDelay As Integer
        Public Property Style As ToolbarStyle
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property LockToolbars As Boolean
        Public Property RuntimeCustomizationOptions As RuntimeCustomizationOptions
        Public Property AlwaysShowMenusExpanded As DefaultableBoolean
        Public Property ShowShortcutsInToolTips As Boolean
        Public Property ToolTipDisplayStyle As Object

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                For Each s As ToolStrip In _strips
                    s.Enabled = value
                Next
            End Set
        End Property
        Private _enabled As Boolean = True

        ''' <summary>The form whose top the menu bar and toolbars go to (built when it is created).</summary>
        Public Property DockWithinContainer As Control
            Get
                Return _container
            End Get
            Set(ByVal value As Control)
                _container = value
                If value Is Nothing Then Return
                If value.IsHandleCreated Then
                    If Not _init Then Construire()
                Else
                    AddHandler value.HandleCreated, Sub(s, e) Construire()
                End If
            End Set
        End Property

        Public Property DockWithinContainerBaseType As Type

        ''' <summary>Builds the menu bar and the toolbars from the tools.</summary>
        Friend Sub Construire()
            If _construit OrElse _container Is Nothing Then Return
            _construit = True
            Dim zone As Control = _container
            For Each c As Control In _container.Controls
                If TypeOf c Is UltraToolbarsDockArea AndAlso CType(c, UltraToolbarsDockArea).ToolbarsManager Is Me AndAlso c.Dock = DockStyle.Top Then zone = c
            Next
            For i As Integer = Toolbars.Count - 1 To 0 Step -1
                Dim tb As UltraToolbar = Toolbars(i)
                Dim strip As ToolStrip = If(tb.IsMainMenuBar, CType(New MenuStrip(), ToolStrip), New ToolStrip())
                strip.Dock = DockStyle.Top
                strip.Visible = tb.Visible
                strip.Enabled = _enabled
                tb.Strip = strip
                For Each t As ToolBase In tb.Tools
                    strip.Items.AddRange(Elements(t, tb.IsMainMenuBar).ToArray())
                Next
                _strips.Add(strip)
                zone.Controls.Add(strip)
                If TypeOf strip Is MenuStrip AndAlso TypeOf _container Is Form AndAlso CType(_container, Form).MainMenuStrip Is Nothing Then CType(_container, Form).MainMenuStrip = CType(strip, MenuStrip)
            Next
            If zone IsNot _container Then
                zone.Height = _strips.Sum(Function(s) s.Height)
            End If
            If TypeOf _container Is Form Then AddHandler CType(_container, Form).KeyDown, AddressOf Form_KeyDown
        End Sub

        ''' <summary>The shortcut of a tool that no menu item carries (a toolbar button) clicks it from the
        ''' keys of the form, which previews them (KeyPreview).</summary>
        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If Not _enabled OrElse e.Handled Then Return
            For Each t As ToolBase In Tools
                Dim p As SharedProps = t.SharedProps
                If p.Shortcut = Shortcut.None OrElse CType(p.Shortcut, Keys) <> e.KeyData OrElse Not p.Enabled OrElse p.SurMenu OrElse TypeOf t Is PopupMenuTool Then Continue For
                e.Handled = True
                OnToolClick(t)
                Return
            Next
        End Sub

        ''' <summary>The menu items (a separator first if the tool begins a group) of a tool instance.</summary>
        Friend Function Elements(ByVal t As ToolBase, ByVal menu As Boolean) As List(Of ToolStripItem)
            Dim l As New List(Of ToolStripItem)
            If t.InstanceProps.IsFirstInGroup Then l.Add(New ToolStripSeparator())
            Dim racine As ToolBase = Tools.Racine(t.Key)
            Dim props As SharedProps = If(racine IsNot Nothing, racine.SharedProps, t.SharedProps)
            Dim item As ToolStripItem
            If TypeOf t Is PopupMenuTool OrElse TypeOf racine Is PopupMenuTool Then
                Dim mi As New ToolStripMenuItem()
                Dim pm As PopupMenuTool = CType(If(TypeOf racine Is PopupMenuTool, racine, t), PopupMenuTool)
                For Each enfant As ToolBase In pm.Tools
                    mi.DropDownItems.AddRange(Elements(enfant, True).ToArray())
                Next
                If menu Then
                    item = mi
                Else
                    Dim dd As New ToolStripDropDownButton()
                    For Each enfant As ToolBase In pm.Tools
                        dd.DropDownItems.AddRange(Elements(enfant, True).ToArray())
                    Next
                    item = dd
                End If
                AddHandler item.Click, Sub(s, e) RaiseEvent BeforeToolDropdown(Me, New BeforeToolDropdownEventArgs(pm))
            ElseIf menu Then
                item = New ToolStripMenuItem()
            Else
                item = New ToolStripButton()
            End If
            item.Tag = t
            props.Lier(item)
            If Not (TypeOf t Is PopupMenuTool OrElse TypeOf racine Is PopupMenuTool) Then
                AddHandler item.Click, Sub(s, e) OnToolClick(If(racine, t))
            End If
            l.Add(item)
            Return l
        End Function

        Friend Sub OnToolClick(ByVal t As ToolBase)
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(t, Nothing))
        End Sub
    End Class

    Public Class MenuSettings

        Public Property SideStripWidth As Integer

        Public Property SideStripText As String

        Public Property SideStripImagePadding As Integer

        Public Property Appearance As New Appearance()
        Public Property ToolAppearance As New Appearance()
        Public Property SideStripAppearance As New Appearance()
        Public Property IsSideStripVisible As DefaultableBoolean
    End Class

    Public Class ToolbarSettings

        Public Property ToolSpacing As Integer

        Public Property PaddingBottom As Integer

        Public Property FillEntireRow As DefaultableBoolean

        Public Property CaptionPlacement As TextPlacement

        Public Property Appearance As New Appearance()
        Public Property ToolAppearance As New Appearance()
        Public Property ToolDisplayStyle As ToolDisplayStyle
        Public Property AllowHiding As DefaultableBoolean
        Public Property AllowCustomize As DefaultableBoolean
        Public Property AllowDockBottom As DefaultableBoolean
        Public Property AllowDockLeft As DefaultableBoolean
        Public Property AllowDockRight As DefaultableBoolean
        Public Property AllowDockTop As DefaultableBoolean
        Public Property AllowFloating As DefaultableBoolean
    End Class

    Public Class UltraToolbar

        Public ReadOnly Property NonInheritedTools As ToolsCollection
            Get
                Return Tools
            End Get
        End Property

        Public Sub New(ByVal key As String)
            Me.Key = key
            Tools = New ToolsCollection()
        End Sub

        Public Property Key As String
        Public Property Text As String
        Public Property IsMainMenuBar As Boolean
        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer
        Public Property DockedPosition As DockedPosition
        Public Property FloatingLocation As Point
        Public Property FloatingSize As Size
        Public Property Settings As New ToolbarSettings()
        Public Property Tag As Object
        Public ReadOnly Property Tools As ToolsCollection
        Friend Property Strip As ToolStrip

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If Strip IsNot Nothing Then Strip.Visible = value
            End Set
        End Property
        Private _visible As Boolean = True
    End Class

    Public Class UltraToolbarsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraToolbar)

        Private ReadOnly _manager As UltraToolbarsManager

        Friend Sub New(ByVal manager As UltraToolbarsManager)
            _manager = manager
        End Sub

        Public Sub AddRange(ByVal toolbars As UltraToolbar())
            For Each t As UltraToolbar In toolbars
                Add(t)
            Next
        End Sub

        Public Overloads Function Add(ByVal key As String) As UltraToolbar
            Dim t As New UltraToolbar(key)
            Add(t)
            Return t
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UltraToolbar
            Get
                For Each t As UltraToolbar In Me
                    If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Throw New ArgumentException("Key not found: " & key, "key")
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            Return Me.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    ''' <summary>What the instances of a tool share: caption, visibility, image; kept on their menu items.</summary>
    Public Class SharedProps
        Inherits ToolPropsBase
        Private ReadOnly _items As New List(Of ToolStripItem)
        Private _caption As String
        Private _visible As Boolean = True
        Private _enabled As Boolean = True
        Private _toolTipText As String
        Private _shortcut As Shortcut

        Public Sub New()
            AddHandler AppearancesSmall.Appearance.Changed, Sub(s, e) Appliquer()
        End Sub

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                Appliquer()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                Appliquer()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                Appliquer()
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return _toolTipText
            End Get
            Set(ByVal value As String)
                _toolTipText = value
                Appliquer()
            End Set
        End Property

        Public Property Shortcut As Shortcut
            Get
                Return _shortcut
            End Get
            Set(ByVal value As Shortcut)
                _shortcut = value
                Appliquer()
            End Set
        End Property

        Public Property Category As String
        Public Property DisplayStyle As ToolDisplayStyle
        Public Property Spring As Boolean
        Public Property Width As Integer
        ''' <summary>A menu item carries the shortcut (the form's menus click it themselves).</summary>
        Friend ReadOnly Property SurMenu As Boolean
            Get
                Return _items.Any(Function(i) TypeOf i Is ToolStripMenuItem)
            End Get
        End Property

        Friend Sub Lier(ByVal item As ToolStripItem)
            _items.Add(item)
            Appliquer()
        End Sub

        Private Sub Appliquer()
            For Each item As ToolStripItem In _items
                item.Text = _caption
                item.Available = _visible
                item.Enabled = _enabled
                item.ToolTipText = _toolTipText
                If TypeOf AppearancesSmall.Appearance.Image Is Image Then item.Image = CType(AppearancesSmall.Appearance.Image, Image)
                If TypeOf item Is ToolStripMenuItem AndAlso _shortcut <> Shortcut.None Then
                    Try
                        CType(item, ToolStripMenuItem).ShortcutKeys = CType(_shortcut, Keys)
                    Catch ex As System.ComponentModel.InvalidEnumArgumentException
                    End Try
                End If
            Next
        End Sub
    End Class

    Public Class AppearancesHolder

        Public Property AppearanceOnMenu As New Appearance()

        Public Property AppearanceOnToolbar As New Appearance()

        Public Property Appearance As New Appearance()
    End Class

    Public Class InstanceProps
        Public Property IsFirstInGroup As Boolean
        Public Property Caption As String
        Public Property Visible As DefaultableBoolean
        Public Property Width As Integer
        Public Property DisplayStyle As ToolDisplayStyle
        Public Property AppearancesSmall As New AppearancesHolder()
    End Class

    Public MustInherit Class ToolBase
        Protected Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public Property Key As String
        Public Property Tag As Object
        Public Property SharedProps As New SharedProps()
        Public ReadOnly Property InstanceProps As New InstanceProps()

        Public ReadOnly Property CaptionResolved As String
            Get
                Return If(InstanceProps.Caption, SharedProps.Caption)
            End Get
        End Property
    End Class

    Public Class ButtonTool
        Inherits ToolBase
        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class MdiWindowListTool
        Inherits ToolBase

        Public Property MoreItemsText As String

        Public Property DisplayTileVerticalCommand As DefaultableBoolean

        Public Property DisplayTileHorizontalCommand As DefaultableBoolean

        Public Property DisplayMinimizeCommand As DefaultableBoolean

        Public Property DisplayCloseWindowsCommand As DefaultableBoolean

        Public Property DisplayCascadeCommand As DefaultableBoolean

        Public Property DisplayArrangeIconsCommand As DefaultableBoolean

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

    ''' <summary>A menu of tools: a drop-down in a menu bar, or a context menu.</summary>
    Public Class PopupMenuTool
        Inherits ToolBase

        Public ReadOnly Property Owner As UltraToolbarsManager
            Get
                Return Manager
            End Get
        End Property

        Public Sub New(ByVal key As String)
            MyBase.New(key)
            Tools = New ToolsCollection()
        End Sub

        Public ReadOnly Property Tools As ToolsCollection
        Public Property Settings As New MenuSettings()
        Public Property DropDownArrowStyle As DropDownArrowStyle
        Friend Property Manager As UltraToolbarsManager

        ''' <summary>Shows the tools as a context menu at a point of the screen.</summary>
        Friend Sub Montrer(ByVal source As Control, ByVal ecran As Point)
            If Manager Is Nothing Then Return
            Dim menu As New ContextMenuStrip()
            For Each t As ToolBase In Tools
                menu.Items.AddRange(Manager.Elements(t, True).ToArray())
            Next
            menu.Show(ecran)
        End Sub

    End Class

    Public Class ToolsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ToolBase)

        Friend Property Manager As UltraToolbarsManager

        Public Sub AddRange(ByVal tools As ToolBase())
            For Each t As ToolBase In tools
                Add(t)
            Next
        End Sub

        ''' <summary>Adds an instance of a tool of the manager, by its key.</summary>
        Public Function AddTool(ByVal key As String) As ToolBase
            Dim t As New ButtonTool(key)
            Add(t)
            Return t
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As ToolBase
            Get
                For Each t As ToolBase In Me
                    If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Throw New ArgumentException("Key not found: " & key, "key")
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            Return Me.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    ''' <summary>The tools of the manager, one per key; the instances in the menus share their props.</summary>
    Public Class RootToolsCollection
        Inherits ToolsCollection

        Private ReadOnly _manager As UltraToolbarsManager

        Friend Sub New(ByVal manager As UltraToolbarsManager)
            _manager = manager
            Me.Manager = manager
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ToolBase)
            If TypeOf item Is PopupMenuTool Then CType(item, PopupMenuTool).Manager = _manager
            MyBase.InsertItem(index, item)
        End Sub

        Friend Function Racine(ByVal key As String) As ToolBase
            For Each t As ToolBase In Me
                If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>A side of the form that the toolbars dock in.</summary>
    Public Class UltraToolbarsDockArea
        Inherits Panel

        Public Property ToolbarsManager As UltraToolbarsManager

        Public Property DockedPosition As DockedPosition
            Get
                Return _dockedPosition
            End Get
            Set(ByVal value As DockedPosition)
                _dockedPosition = value
                Dock = If(value = DockedPosition.Bottom, DockStyle.Bottom, If(value = DockedPosition.Left, DockStyle.Left, If(value = DockedPosition.Right, DockStyle.Right, DockStyle.Top)))
            End Set
        End Property
        Private _dockedPosition As DockedPosition
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs
        Public Sub New(ByVal tool As ToolBase, ByVal listToolItem As Object)
            Me.Tool = tool
        End Sub
        Public ReadOnly Property Tool As ToolBase
        Public Property SourceControl As Control
    End Class

    Public Class BeforeToolDropdownEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Sub New(ByVal tool As ToolBase)
            Me.Tool = tool
        End Sub
        Public ReadOnly Property Tool As ToolBase
        Public Property SourceControl As Control
    End Class

    Public Delegate Sub ToolClickEventHandler(ByVal sender As Object, ByVal e As ToolClickEventArgs)
    Public Delegate Sub BeforeToolDropdownEventHandler(ByVal sender As Object, ByVal e As BeforeToolDropdownEventArgs)
End Namespace
