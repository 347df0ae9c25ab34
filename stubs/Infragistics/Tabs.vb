' Stand-in for the Infragistics controls (no registry serves them): the tab control of
' Infragistics.Win.UltraWinTabControl on a TabControl, its tabs and their pages.
Namespace Infragistics.Win.UltraWinTabControl

    Public Class UltraTabControl
        Inherits TabControl
        Implements System.ComponentModel.ISupportInitialize

        Private _init As Boolean

        ''' <summary>Marges des pages (style seul).</summary>
        Public ReadOnly Property TabPageMargins As New Infragistics.Win.UltraWinStatusBar.UIElementMargins()

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
            _precedent = SelectedTab
            PoserControlesPartages()
        End Sub

        Public Property UseHotTracking As DefaultableBoolean

        Public Property TabSize As Size

        Public Property ImageTransparentColor As Color

        Public Property ShowPartialTabs As DefaultableBoolean

        Public Property SpaceAfterTabs As DefaultableInteger

        Public Property SpaceBeforeTabs As DefaultableInteger

        Public ReadOnly Property Appearances As New AppearancesCollection()

        Public Property FirstDisplayedTab As UltraTab
            Get
                Return Tabs.FirstOrDefault(Function(t) t.Visible)
            End Get
            Set(ByVal value As UltraTab)
            End Set
        End Property

        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        Private _enConstruction As Boolean
        Private _precedent As UltraTab

        Public Event SelectedTabChanged As SelectedTabChangedEventHandler
        Public Event ActiveTabChanged As ActiveTabChangedEventHandler
        Public Event PerformingAction As PerformingActionEventHandler

        Public Sub New()
            Tabs = New UltraTabsCollection(Me)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
        Public Property SharedControlsPage As UltraTabSharedControlsPage
        Public ReadOnly Property SharedControls As New List(Of Control)
        Public Shadows Property Appearance As New Appearance()
        Public Property ActiveTabAppearance As New Appearance()
        Public Property SelectedTabAppearance As New Appearance()
        Public Property ClientAreaAppearance As New Appearance()
        Public Property HotTrackAppearance As New Appearance()
        Public Property TabHeaderAreaAppearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property ViewStyle As ViewStyle
        Public Property Style As UltraTabControlStyle
        Public Property TabLayoutStyle As UltraWinTabs.TabLayoutStyle
        Public Property TabOrientation As UltraWinTabs.TabOrientation
        Public Property ScrollButtons As UltraWinTabs.TabScrollButtons
        Public Property TabsPerRow As Integer
        Public Property MinTabWidth As Integer
        Public Property ShowTabListButton As DefaultableBoolean
        Public Property InterTabSpacing As DefaultableInteger
        Public Property ImageList As ImageList
        Public Property ImageSize As Size
        Public Property TabButtonStyle As UIElementButtonStyle
        Public Property ActiveTab As UltraTab
            Get
                Return SelectedTab
            End Get
            Set(ByVal value As UltraTab)
                SelectedTab = value
            End Set
        End Property

        Protected Overrides Function CreateControlsInstance() As Control.ControlCollection
            Return New Pages(Me)
        End Function

        ''' <summary>Pages of the designer: shown as tab pages once their tab is added.</summary>
        Public Class Pages
            Inherits TabControl.ControlCollection

            Private ReadOnly _tc As UltraTabControl

            Public Sub New(ByVal owner As UltraTabControl)
                MyBase.New(owner)
                _tc = owner
            End Sub

            Public Overrides Sub Add(ByVal value As Control)
                If TypeOf value Is UltraTabSharedControlsPage Then
                    _tc.SharedControlsPage = CType(value, UltraTabSharedControlsPage)
                    Return
                End If
                If TypeOf value Is UltraTabPageControl AndAlso Not _tc._enConstruction Then
                    Dim p As UltraTabPageControl = CType(value, UltraTabPageControl)
                    If p.Tab Is Nothing OrElse Not _tc.Tabs.Contains(p.Tab) Then Return
                End If
                If TypeOf value Is TabPage Then MyBase.Add(value)
            End Sub
        End Class

        ''' <summary>The tab pages in the order of the tabs, hidden tabs left out.</summary>
        Friend Sub Reconstruire()
            Dim sel As UltraTab = SelectedTab
            _enConstruction = True
            SuspendLayout()
            Try
                Dim voulues As New List(Of TabPage)
                For Each t As UltraTab In Tabs
                    If t.TabPage Is Nothing Then t.TabPage = New UltraTabPageControl()
                    t.TabPage.Tab = t
                    t.TabPage.Text = t.Text
                    If t.Visible Then voulues.Add(t.TabPage)
                Next
                Dim memes As Boolean = (voulues.Count = TabPages.Count)
                If memes Then
                    For i As Integer = 0 To voulues.Count - 1
                        If TabPages(i) IsNot voulues(i) Then memes = False
                    Next
                End If
                If Not memes Then
                    TabPages.Clear()
                    For Each p As TabPage In voulues
                        TabPages.Add(p)
                    Next
                    If sel IsNot Nothing AndAlso sel.Visible Then MyBase.SelectedTab = sel.TabPage
                End If
            Finally
                ResumeLayout()
                _enConstruction = False
            End Try
            SignalerChangement()
        End Sub

        Public Shadows Property SelectedTab As UltraTab
            Get
                Dim p As UltraTabPageControl = TryCast(MyBase.SelectedTab, UltraTabPageControl)
                Return If(p Is Nothing, Nothing, p.Tab)
            End Get
            Set(ByVal value As UltraTab)
                If value Is Nothing OrElse value.TabPage Is Nothing Then Return
                If Not value.Visible Then Return
                MyBase.SelectedTab = value.TabPage
                ' the TabControl does not signal a selection made before its handle exists
                If Not _enConstruction Then SignalerChangement()
            End Set
        End Property

        Protected Overrides Sub OnSelecting(ByVal e As TabControlCancelEventArgs)
            MyBase.OnSelecting(e)
            If _enConstruction Then Return
            Dim p As UltraTabPageControl = TryCast(e.TabPage, UltraTabPageControl)
            If p Is Nothing Then Return
            If Not p.Tab.Enabled Then
                e.Cancel = True
                Return
            End If
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not _enConstruction Then SignalerChangement()
        End Sub

        ''' <summary>The shared controls stand on the selected page, as they do on every page.</summary>
        Private Sub PoserControlesPartages()
            Dim t As UltraTab = SelectedTab
            If t Is Nothing OrElse t.TabPage Is Nothing Then Return
            For Each c As Control In SharedControls
                If c.Parent IsNot t.TabPage Then t.TabPage.Controls.Add(c)
            Next
        End Sub

        Private Sub SignalerChangement()
            PoserControlesPartages()
            Dim t As UltraTab = SelectedTab
            If t Is _precedent Then Return
            Dim p As UltraTab = _precedent
            _precedent = t
            If Not _init Then RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs(t, p))
            If Not _init Then RaiseEvent ActiveTabChanged(Me, New ActiveTabChangedEventArgs(t, p))
        End Sub

        Public Function PerformAction(ByVal action As UltraTabControlAction) As Boolean
            Dim a As New PerformingActionEventArgs(action)
            RaiseEvent PerformingAction(Me, a)
            If a.Cancel Then Return False
            Select Case action
                Case UltraTabControlAction.ActivateNextTab, UltraTabControlAction.GoToNextTab
                    If SelectedIndex < TabCount - 1 Then SelectedIndex += 1
                Case UltraTabControlAction.ActivatePreviousTab, UltraTabControlAction.GoToPreviousTab
                    If SelectedIndex > 0 Then SelectedIndex -= 1
                Case UltraTabControlAction.SelectFirstTab
                    If TabCount > 0 Then SelectedIndex = 0
                Case UltraTabControlAction.SelectLastTab
                    If TabCount > 0 Then SelectedIndex = TabCount - 1
            End Select
            Return True
        End Function
    End Class

    ''' <summary>A tab: its key, caption and page; hiding it takes its page away.</summary>
    Public Class UltraTab

        Public Property AllowMoving As DefaultableBoolean

        Private _text As String
        Private _visible As Boolean = True
        Private _enabled As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public Sub New(ByVal createdByDesigner As Boolean)
        End Sub

        Public Sub New(ByVal key As String, ByVal text As String)
            Me.Key = key
            _text = text
        End Sub

        Public Property Key As String
        Public Property Tag As Object
        Public Property ToolTipText As String
        Public Property Appearance As New Appearance()
        Public Property ActiveAppearance As New Appearance()
        Public Property ClientAreaAppearance As New Appearance()
        Public Property FixedWidth As Integer
        Friend Property TabControl As UltraTabControl

        Public Property TabPage As UltraTabPageControl
            Get
                Return _tabPage
            End Get
            Set(ByVal value As UltraTabPageControl)
                _tabPage = value
                If value IsNot Nothing Then
                    value.Tab = Me
                    If _text IsNot Nothing Then value.Text = _text
                End If
            End Set
        End Property
        Private _tabPage As UltraTabPageControl

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If _tabPage IsNot Nothing Then _tabPage.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                If value = _visible Then Return
                _visible = value
                If TabControl IsNot Nothing Then TabControl.Reconstruire()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                If _tabPage IsNot Nothing Then _tabPage.Enabled = value
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return TabControl IsNot Nothing AndAlso TabControl.SelectedTab Is Me
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso TabControl IsNot Nothing Then TabControl.SelectedTab = Me
            End Set
        End Property

        Public Property Active As Boolean
            Get
                Return Selected
            End Get
            Set(ByVal value As Boolean)
                Selected = value
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return If(TabControl Is Nothing, -1, TabControl.Tabs.IndexOf(Me))
            End Get
        End Property

        Public ReadOnly Property VisibleIndex As Integer
            Get
                If TabControl Is Nothing OrElse Not _visible Then Return -1
                Return TabControl.TabPages.IndexOf(_tabPage)
            End Get
        End Property

        Public Sub Refresh()
            If _tabPage IsNot Nothing Then _tabPage.Refresh()
        End Sub

    End Class

    Public Class UltraTabsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraTab)

        Private ReadOnly _tc As UltraTabControl

        Friend Sub New(ByVal tc As UltraTabControl)
            _tc = tc
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UltraTab)
            item.TabControl = _tc
            MyBase.InsertItem(index, item)
            _tc.Reconstruire()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).TabControl = Nothing
            MyBase.RemoveItem(index)
            _tc.Reconstruire()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _tc.Reconstruire()
        End Sub

        Public Sub AddRange(ByVal tabs As UltraTab())
            For Each t As UltraTab In tabs
                Add(t)
            Next
        End Sub

        Public Overloads Function Add() As UltraTab
            Return Add("", "")
        End Function

        Public Overloads Function Add(ByVal key As String) As UltraTab
            Return Add(key, key)
        End Function

        Public Overloads Function Add(ByVal key As String, ByVal text As String) As UltraTab
            Dim t As New UltraTab(key, text)
            Add(t)
            Return t
        End Function

        Public Overloads Function Insert(ByVal index As Integer) As UltraTab
            Dim t As New UltraTab("", "")
            Insert(index, t)
            Return t
        End Function

        Public Overloads Sub Remove(ByVal key As String)
            If Exists(key) Then Remove(Item(key))
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UltraTab
            Get
                For Each t As UltraTab In Me
                    If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Throw New ArgumentException("Key not found: " & key, "key")
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            For Each t As UltraTab In Me
                If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Public ReadOnly Property VisibleTabsCount As Integer
            Get
                Return Me.Where(Function(t) t.Visible).Count()
            End Get
        End Property
    End Class

    Public Class UltraTabPageControl
        Inherits TabPage

        Public Property Tab As UltraTab
    End Class

    Public Class UltraTabSharedControlsPage
        Inherits TabPage
    End Class

    Public Class SelectedTabChangedEventArgs
        Inherits TabEventArgs
        Public Sub New(ByVal tab As UltraTab, ByVal previousSelectedTab As UltraTab)
            MyBase.New(tab)
            Me.PreviousSelectedTab = previousSelectedTab
        End Sub
        Public ReadOnly Property PreviousSelectedTab As UltraTab
    End Class

    Public Class ActiveTabChangedEventArgs
        Inherits EventArgs
        Public Sub New(ByVal tab As UltraTab, ByVal previousActiveTab As UltraTab)
            Me.Tab = tab
            Me.PreviousActiveTab = previousActiveTab
        End Sub
        Public ReadOnly Property Tab As UltraTab
        Public ReadOnly Property PreviousActiveTab As UltraTab
    End Class

    Public Class TabEventArgs
        Inherits EventArgs
        Public Sub New(ByVal tab As UltraTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As UltraTab
    End Class

    Public Class PerformingActionEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Public ReadOnly Property Action As UltraTabControlAction
            Get
                Return UltraTabControlAction
            End Get
        End Property

        Public Sub New(ByVal action As UltraTabControlAction)
            Me.UltraTabControlAction = action
        End Sub
        Public ReadOnly Property UltraTabControlAction As UltraTabControlAction
    End Class

    Public Delegate Sub SelectedTabChangedEventHandler(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)
    Public Delegate Sub ActiveTabChangedEventHandler(ByVal sender As Object, ByVal e As ActiveTabChangedEventArgs)
    Public Delegate Sub PerformingActionEventHandler(ByVal sender As Object, ByVal e As PerformingActionEventArgs)
End Namespace
