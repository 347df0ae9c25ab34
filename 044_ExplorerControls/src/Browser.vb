Imports System.IO

''' <summary>
''' Represents a Windows Explorer-like control in which the user can browse, 
''' locate, and manage files and folders on the computer.
''' </summary>
<Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.None)> _
<ComponentModel.DefaultProperty("SelectedItems")> _
<ComponentModel.DefaultEvent("SelectedFolderChanged")> _
Partial Public Class Browser

#Region " Raise Events "

    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Public Delegate Sub SelectedFolderChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.Browsable(False)> _
    Public Delegate Sub SelectedListIndexChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event SelectedListIndexChanged As SelectedListIndexChangedEventHandler
    Public Event SelectedFolderChanged As SelectedFolderChangedEventHandler

    '
    ' Raise events passed through from ExpList
    '
    Public Shadows Event FileActivate As ExpList.FileActivateEventHandler
    Public Shadows Event FolderActivate As ExpList.FolderActivateEventHandler
    Public Shadows Event BeforeSort As ExpList.BeforeSortEventHandler
    Public Shadows Event AfterSort As ExpList.AfterSortEventHandler
    Public Shadows Event Group As ExpList.GroupEventHandler
    Public Shadows Event NewFolder As ExpList.NewFolderEventHandler
    Public Shadows Event ItemsAdded As ExpList.ItemsAddedEventHandler

#End Region

    Private m_sortColumn As ExpListColumn

#Region " Properties "

    ''' <summary>
    ''' Gets the ComboBox.ObjectCollection associated with this Browser.ExpCombo control.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property ExpComboItems() As System.Windows.Forms.ComboBox.ObjectCollection
        Get
            Return Me.expCB.Items
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets currently selected ComboItem in the Browser.ExpCombo control.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    <ComponentModel.DefaultValue(CType(Nothing, ExpComboItem))> _
    Public Property SelectedComboItem() As ExpComboItem
        Get
            Return expCB.SelectedItem
        End Get
        Set(ByVal Value As ExpComboItem)
            expCB.SelectedItem = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the index of the item in the ComboBox.ObjectCollection 
    ''' of the Browser.ExpCombo control that is currently selected.
    ''' </summary>
    ''' <returns>The index of the item that is currently selected.</returns>
    <ComponentModel.Browsable(False)> _
    <ComponentModel.DefaultValue(-1)> _
    Public Property SelectedComboIndex() As Integer
        Get
            Return expCB.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            ' Does nothing while the combo is empty, so setting the index before items exist
            ' does not throw.
            If expCB.Items.Count > 0 Then
                expCB.SelectedIndex = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the root directory for the Browser.ExpCombo.
    ''' </summary>
    ''' <returns>The start dir for the Browser.ExpCombo.</returns>
    <ComponentModel.Category("ExpCombo")> _
    <ComponentModel.DefaultValue(GetType(ExpTree.StartDir), "None")> _
    <ComponentModel.Description("Root Directory for the ExpCombo.")> _
    Public Property RootDirectory() As ExpTree.StartDir
        Get
            Return Me.expCB.RootDirectory
        End Get
        Set(ByVal Value As ExpTree.StartDir)
            ' The old history refers to items of the previous root, so it is dropped. The
            ' buttons are disabled and the list is emptied.
            Me.expCB.RootDirectory = Value
            'clear the lists
            Me.m_backList = New ArrayList
            Me.m_fowardList = New ArrayList
            Me.CheckButtons()
            Me.expLV.Items.Clear()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the start directory for the Browser.ExpCombo.
    ''' </summary>
    ''' <returns>The start dir for the Browser.ExpCombo.</returns>
    <ComponentModel.Description("Startup Directory for the ExpCombo.")> _
    <ComponentModel.Category("ExpCombo")> _
    <ComponentModel.DefaultValue(GetType(ExpTree.StartDir), "None")> _
    Public Property StartUpDirectory() As ExpTree.StartDir
        Get
            Return Me.expCB.StartUpDirectory
        End Get
        Set(ByVal Value As ExpTree.StartDir)
            Me.expCB.StartUpDirectory = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the maximum number of items the Browser.ExpCombo displays in the drop-down portion of the Browser.ExpCombo.
    ''' </summary>
    ''' <value>The maximum number items to display in the drop-down portion. The default is 14.</value>
    <ComponentModel.Description("Maximum number of drop-down items shown in the ExpCombo.")> _
    <ComponentModel.DefaultValue(14)> _
    <ComponentModel.Category("ExpCombo")> _
    Public Property MaxComboDropDownItems() As Integer
        Get
            Return Me.expCB.MaxDropDownItems
        End Get
        Set(ByVal Value As Integer)
            Me.expCB.MaxDropDownItems = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the height of an item in the Browser.ExpCombo control.
    ''' </summary>
    ''' <value>The height of the Browser.ExpCombo.ExpComboItems, in pixels.</value>
    <ComponentModel.Category("ExpCombo")> _
    <ComponentModel.DefaultValue(18)> _
    <ComponentModel.Description("ExpCombo Item Height.")> _
    Public Property ComboItemHeight() As Integer
        Get
            Return Me.expCB.ItemHeight
        End Get
        Set(ByVal Value As Integer)
            Me.expCB.ItemHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether the Browser.ExpCombo should display the full path of the item 
    ''' selected in its edit area, or only the item name.
    ''' </summary>
    ''' <value>True to display the full path of the item selected in the edit area; false to display only the item name. 
    ''' The default is false.</value>
    <ComponentModel.Description("Whether to show the full path in the ExpCombo edit area.")> _
    <ComponentModel.Category("ExpCombo")> _
    <ComponentModel.DefaultValue(False)> _
    Public Property DisplayPath() As Boolean
        Get
            Return Me.expCB.DisplayPath
        End Get
        Set(ByVal Value As Boolean)
            Me.expCB.DisplayPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the type of combo dialog style. For use when showing and getting folder browsing text.
    ''' </summary>
    ''' <value>One of the ExpComboStyle values.</value>
    <ComponentModel.DefaultValue(GetType(ExpComboStyle), "CurrentFolder")> _
    <ComponentModel.Category("Behavior")> _
    <ComponentModel.Description("The Style of the ExpCombo.")> _
    Public Property Style() As ExpComboStyle
        Get
            Return Me.expCB.Style
        End Get
        Set(ByVal Value As ExpComboStyle)
            Me.expCB.Style = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets offset size for the heirarchy in Browser.ExpCombo.
    ''' </summary>
    <ComponentModel.Category("Appearance")> _
    <ComponentModel.Description("The Offset size for the folder heirachy.")> _
    <ComponentModel.DefaultValue(10)> _
    Public Property Offset() As Integer
        Get
            Return Me.expCB.Offset
        End Get
        Set(ByVal Value As Integer)
            Me.expCB.Offset = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the items in the Browser.ExpList control.
    ''' </summary>
    ''' <value>A ExpList.ExpListItemCollection that represents the items in the ExpList control.</value>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property ExpListItems() As ExpList.ExpListItemCollection
        Get
            Return expLV.Items
        End Get
    End Property

    ''' <summary>
    ''' Gets the collection of currently selected items in the Browser.ExpList control.
    ''' </summary>
    ''' <value>A ExpList.SelectedExpListItemCollection that represents the currently selected items in the ExpList control.</value>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedListItems() As ExpList.SelectedExpListItemCollection
        Get
            Return expLV.SelectedItems
        End Get
    End Property

    ''' <summary>
    ''' Gets the indexes of the currently selected items in the Browser.ExpList control.
    ''' </summary>
    ''' <value>A ListView.SelectedIndexCollection containing the indexes of the selected items in the ExpList control.</value>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedListIndicies() As System.Windows.Forms.ListView.SelectedIndexCollection
        Get
            Return expLV.SelectedIndices
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating the columns in the Browser.ExpList control.
    ''' </summary>
    ''' <value>A ExpList.ExpListColumnCollection containing the columns to display in the ExpList control.</value>
    <ComponentModel.Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content)> _
    <ComponentModel.Category("Behavior")> _
    Public ReadOnly Property Columns() As ExpList.ExpListColumnCollection
        Get
            Return expLV.Columns
        End Get
    End Property

    ''' <summary>
    ''' Gets the collection of groups defined for the Browser.ExpList.
    ''' </summary>
    ''' <value>A ListView.ListViewGroupCollection containing the groups defined for the Browser.ExpList.</value>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property ExpListGroups() As System.Windows.Forms.ListViewGroupCollection
        Get
            Return expLV.Groups
        End Get
    End Property

    ''' <summary>
    ''' Gets the sort order for list view items in the Browser.ExpList.
    ''' </summary>
    ''' <value>One of the SortOrder values.</value>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property SortOrder() As System.Windows.Forms.SortOrder
        Get
            Return expLV.SortOrder
        End Get
    End Property

    ''' <summary>
    ''' Gets the column on which the items of the Browser.ExpList control are sorted.
    ''' </summary>
    ''' <value>The ExpListColumn of the Browser.ExpList by which the items are sorted.</value>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property SortColumn() As ExpListColumn
        Get
            Return expLV.SortColumn
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether items in the Browser.ExpList control are displayed in groups.
    ''' </summary>
    ''' <value>true if the items are grouped; otherwise, false. The default is false.</value>
    <ComponentModel.Browsable(False)> _
    <ComponentModel.DefaultValue(False)> _
    Public Property Grouped() As Boolean
        Get
            Return expLV.Grouped
        End Get
        Set(ByVal Value As Boolean)
            expLV.Grouped = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value that determines sets whether items shuold open when activated.
    ''' </summary>
    ''' <value>true to open the file; otherwise, false.</value>
    <ComponentModel.Description("Open files in ExpList when activated.")> _
    <ComponentModel.DefaultValue(True)> _
    <ComponentModel.Category("ExpList")> _
    Public Property FileOpenOnActivate() As Boolean
        Get
            Return Me.expLV.FileOpenOnActivate
        End Get
        Set(ByVal Value As Boolean)
            Me.expLV.FileOpenOnActivate = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value that determines sets whether folders should open when activated.
    ''' </summary>
    ''' <value>true to open the folder; otherwise, false.</value>
    <ComponentModel.DefaultValue(True)> _
    <ComponentModel.Category("ExpList")> _
    <ComponentModel.Description("Open folders in ExpList when activated.")> _
    Public Property FolderOpenOnActivate() As Boolean
        Get
            Return Me.expLV.FolderOpenOnActivate
        End Get
        Set(ByVal Value As Boolean)
            Me.expLV.FolderOpenOnActivate = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the file types to be shown in the items in the Browser.ExpList control.
    ''' </summary>
    ''' <value>An array containing the file types to be shown in the Browser.ExpList items.</value>
    <ComponentModel.Category("ExpList")> _
    <ComponentModel.DefaultValue(CType(Nothing, String()))> _
    <ComponentModel.Description("Filter sting for file types to be shown in the ExpList.")> _
    Public Property Filter() As String()
        Get
            Return Me.expLV.Filter
        End Get
        Set(ByVal Value As String())
            Me.expLV.Filter = Value
        End Set
    End Property


    ''' <summary>
    ''' Gets or sets a value indicating whether items in the Browser.ExpList control can be selected.
    ''' </summary>
    ''' <value>true if the items can be selected; otherwise, false. The default is true.</value>
    <ComponentModel.DefaultValue(True)> _
    <ComponentModel.Category("ExpList")> _
    <ComponentModel.Description("ExpList Multiselect.")> _
    Public Property Multiselect() As Boolean
        Get
            Return expLV.MultiSelect
        End Get
        Set(ByVal Value As Boolean)
            expLV.MultiSelect = Value
        End Set
    End Property

    ''' <summary>
    ''' The ContextMenuStrip associated with this ExpList.
    ''' </summary>
    ''' <value>The ContextMenuStrip for this ExpList.</value>
    <ComponentModel.Category("ExpList")> _
    <ComponentModel.Description("ContextMenu for the ExpList.")> _
    Public Property ContextMenuStrip() As ContextMenuStrip
        Get
            Return expLV.ContextMenuStrip
        End Get
        Set(ByVal Value As ContextMenuStrip)
            expLV.ContextMenuStrip = Value
        End Set
    End Property

    ''' <summary>
    ''' The ExpListView's default context menu.
    ''' </summary>
    ''' <value>The default ContextMenuStrip for the ExpList.</value>
    ''' <remarks>The Cut, New Folder, Refresh and Properties for this menu are already wired up.  Useful if you want to add additional items to the Context menu.</remarks>
    <ComponentModel.Description("Default ExpList ContextMenuStrip.")> _
    <ComponentModel.Category("ExpList")> _
    Public ReadOnly Property DefaultContextMenu() As ContextMenuStrip
        Get
            Return expLV.DefaultContextMenu
        End Get
    End Property


    ''' <summary>
    ''' Gets or sets Whether the user can reorder columns in the Browser.ExpList control by dragging.
    ''' </summary>
    ''' <value>true to allow column reordering; otherwise, false. The default is true.</value>
    <ComponentModel.Category("ExpList")> _
    <ComponentModel.DefaultValue(True)> _
    <ComponentModel.Description("Determines whether ExpList columns can be reordered by the user.")> _
    Public Property AllowColumnReorder() As Boolean
        Get
            Return expLV.AllowColumnReorder
        End Get
        Set(ByVal Value As Boolean)
            expLV.AllowColumnReorder = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether the user can change the ExpLists available columns
    ''' </summary>
    ''' <value>true to allow column changes; otherwise, false. The default is true.</value>
    <ComponentModel.Category("ExpList")> _
    <ComponentModel.Description("Allow the user to change the available columns by activating the ColumnHeaderContextMenu.")> _
    <ComponentModel.DefaultValue(True)> _
    Public Property AllowColumnChanges() As Boolean
        Get
            Return expLV.AllowColumnChanges
        End Get
        Set(ByVal Value As Boolean)
            expLV.AllowColumnChanges = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the background image of the ExpList.
    ''' </summary>
    ''' <value>Path to an image file to be used in the background. Can be white or jpeg.</value>
    ''' <remarks>Due to alpha blending, PNG files will show the wrong background color.</remarks>
    <ComponentModel.DefaultValue("")> _
    <ComponentModel.Category("ExpList")> _
    <ComponentModel.Description("Determines ExpList Background Image.")> _
    Public Property BackgroundImage() As String
        Get
            Return expLV.BackgroundImage
        End Get
        Set(ByVal Value As String)
            expLV.BackgroundImage = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the location and alignment of an ExpList.BackgroundImage.
    ''' </summary>
    <ComponentModel.Category("ExpList")> _
    <ComponentModel.DefaultValue(GetType(ContentAlignment), "MiddleCenter")> _
    <ComponentModel.Description("Determines ExpList Background Image Position.")> _
    Public Property BackgroundImagePosition() As ContentAlignment
        Get
            Return expLV.BackgroundImagePosition
        End Get
        Set(ByVal Value As ContentAlignment)
            expLV.BackgroundImagePosition = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating the view style for the Browser.ExpList control and its contained items.
    ''' </summary>
    ''' <value>One of the values of ExpListView.</value>
    ''' <exception cref="System.ComponentModel.InvalidEnumArgumentException">The assigned value is not one of the values of ExpListView.</exception>
    <ComponentModel.Description("Determines ExpList View Style.")> _
    <ComponentModel.Category("ExpList")> _
    <ComponentModel.DefaultValue(GetType(ExpListView), "LargeIcon")> _
    Public Property View() As ExpListView
        Get
            Return expLV.View
        End Get
        Set(ByVal Value As ExpListView)
            expLV.View = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the size for tiles in tile view.
    ''' </summary>
    ''' <value>The size of the tiles in tile view.</value>
    <ComponentModel.DefaultValue(GetType(System.Drawing.Size), "0,0")> _
    <ComponentModel.Description("Determines the size of the list items in tile view.")> _
    <ComponentModel.Category("ExpList")> _
    Public Property TileSize() As Size
        Get
            Return expLV.TileSize
        End Get
        Set(ByVal Value As Size)
            expLV.TileSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether the user can edit the labels file/folder names.
    ''' </summary>
    ''' <value>true if editing file/folder labels is allowed; otherwise, false. The default is true.</value>
    <ComponentModel.Description("Allow the user to rename files and folders in the control.")> _
    <ComponentModel.Category("Behavior")> _
    <ComponentModel.DefaultValue(True)> _
    Public Property AllowRename() As Boolean
        Get
            Return expLV.AllowRename
        End Get
        Set(ByVal Value As Boolean)
            expLV.AllowRename = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether to display the ExpList View button.
    ''' </summary>
    <ComponentModel.Description("Show select view.")> _
    <ComponentModel.Category("Behavior")> _
    <ComponentModel.DefaultValue(True)> _
    Public Property ShowSelectView() As Boolean
        Get
            Return btnView.Visible
        End Get
        Set(ByVal value As Boolean)
            ' btnView and btnRefresh share the location (113, 0), so exactly one of them is
            ' shown.
            Me.btnView.Visible = value
            Me.btnRefresh.Visible = Not value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether to display the ExpList New Folder button.
    ''' </summary>
    <ComponentModel.Category("Behavior")> _
    <ComponentModel.Description("Show button new folder.")> _
    <ComponentModel.DefaultValue(True)> _
    Public Property ShowNewFolder() As Boolean
        Get
            Return Me.btnNew.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.btnNew.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether the control should show the back / foward button or the home button.
    ''' </summary>
    <ComponentModel.Category("Behavior")> _
    <ComponentModel.DefaultValue(True)> _
    <ComponentModel.Description("Show button back / foward.")> _
    Public Property ShowBackFoward() As Boolean
        Get
            Return Me.btnBack.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.btnBack.Visible = Value
            Me.btnFoward.Visible = Value
            Me.btnHome.Visible = (Not Value)
            If Value Then
                ' With back and forward shown, Up sits just right of Forward: 24 + 23 = 47.
                ' With them hidden, Home takes the left slot and Up moves into Forward's
                ' place.
                Me.btnUpOne.Location = New Point(btnFoward.Location.X + btnFoward.Width, btnFoward.Location.Y)
            Else
                Me.btnUpOne.Location = btnFoward.Location
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether new folders can be added by user.
    ''' </summary>
    <ComponentModel.Description("Allow the user to create new folders in the control.")> _
    <ComponentModel.DefaultValue(True)> _
    <ComponentModel.Category("Behavior")> _
    Public Property AllowNewFolders() As Boolean
        Get
            Return Me.expLV.AllowNewFolders
        End Get
        Set(ByVal Value As Boolean)
            Me.expLV.AllowNewFolders = Value
            ' The button may still be disabled per folder by SelectedIndexChanged, even when
            ' this is True.
            Me.btnNew.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether or not to display hidden files/folders.
    ''' </summary>
    <ComponentModel.Category("Behavior")> _
    <ComponentModel.Description("Determines if hidden files or folders should be shown.")> _
    <ComponentModel.DefaultValue(True)> _
    Public Property ShowHiddenFiles() As Boolean
        Get
            Return Me.expLV.ShowHiddenFiles
        End Get
        Set(ByVal Value As Boolean)
            ' The list and the combo are both set, so hidden folders are either shown or
            ' hidden in both.
            Me.expLV.ShowHiddenFiles = Value
            Me.expCB.ShowHiddenFolders = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the language used by the control.
    ''' </summary>
    ''' <value>The language used by the control.</value>
    <ComponentModel.Browsable(False)> _
    <ComponentModel.DefaultValue(GetType(Language), "OperatingSystem")> _
    Public Property Language() As Language
        Get
            Return Me.m_language
        End Get
        Set(ByVal Value As Language)
            ' Returning early on an unchanged value avoids resetting the thread culture and
            ' refreshing again.
            If Me.m_language = Value Then Exit Property

            Me.m_language = Value
            ' This changes CurrentUICulture for the whole calling thread, not only for this
            ' control.
            Select Case Value
                Case Language.English
                    expLV.Language = Language.English
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en")
                    ' The culture is switched first, so SetLanguage reads its texts under the
                    ' new UI culture.
                    Me.SetLanguage()
                    Me.Refresh()
                Case Language.Deutsch
                    expLV.Language = Language.Deutsch
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de")
                    Me.SetLanguage()
                    Me.Refresh()
                Case Language.OperatingSystem
                    expLV.Language = Language.OperatingSystem
                    ' OperatingSystem uses the thread's formatting culture as its UI culture.
                    System.Threading.Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.CurrentCulture
                    Me.SetLanguage()
                    Me.Refresh()
            End Select
        End Set
    End Property

#End Region

    Public Sub New()
        Me.InitializeComponent()

        Me.btnBack.Image = My.Resources.Images.back
        Me.btnFoward.Image = My.Resources.Images.foward
        Me.btnNew.Image = My.Resources.Images.newFolder
        Me.btnUpOne.Image = My.Resources.Images.upOne
        Me.btnView.Image = My.Resources.Images.viewMenu
        Me.btnRefresh.Image = My.Resources.Images.refresh
        Me.btnHome.Image = My.Resources.Images.home

        Me.mnuIcons.Image = My.Resources.Images.large_icon
        Me.mnuTiles.Image = My.Resources.Images.tiles
        Me.mnuThumbnails.Image = My.Resources.Images.thumbnails
        Me.mnuDetails.Image = My.Resources.Images.details
        Me.mnuList.Image = My.Resources.Images.list

        ' Runs at construction without changing the thread culture.
        Me.SetLanguage()
    End Sub

    Friend m_language As Language = Language.OperatingSystem

#Region " Private Methods "

    ''' <summary>
    ''' Sets control texts.
    ''' </summary>
    Private Sub SetLanguage()
        Me.tTip.SetToolTip(Me.btnBack, My.Resources.ControlStrings.Back)
        Me.tTip.SetToolTip(Me.btnFoward, My.Resources.ControlStrings.Foward)
        Me.tTip.SetToolTip(Me.btnUpOne, My.Resources.ControlStrings.UpOne)
        Me.tTip.SetToolTip(Me.btnNew, My.Resources.ControlStrings._New)
        Me.tTip.SetToolTip(Me.btnView, My.Resources.ControlStrings.View)
        Me.mnuDetails.Text = My.Resources.ControlStrings.Details
        Me.mnuList.Text = My.Resources.ControlStrings.List
        Me.mnuIcons.Text = My.Resources.ControlStrings.Icons
        Me.mnuThumbnails.Text = My.Resources.ControlStrings.Thumbnails
        Me.mnuTiles.Text = My.Resources.ControlStrings.Tiles

    End Sub

    ''' <summary>
    ''' Event handlers
    ''' </summary>
    Private Sub mnuIcons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIcons.Click
        ' BeginUpdate and EndUpdate suppress repainting while the view switches.
        expLV.BeginUpdate()
        expLV.View = ExpListView.LargeIcon
        expLV.EndUpdate()
    End Sub

    Private Sub mnuList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuList.Click
        expLV.BeginUpdate()
        expLV.View = ExpListView.List
        expLV.EndUpdate()
    End Sub

    Private Sub mnuDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDetails.Click
        expLV.BeginUpdate()
        expLV.View = ExpListView.Details
        expLV.EndUpdate()
    End Sub

    Private Sub mnuThumbnails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuThumbnails.Click
        expLV.BeginUpdate()
        expLV.View = ExpListView.Thumbnail
        expLV.EndUpdate()
    End Sub

    Private Sub mnuTiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTiles.Click
        expLV.BeginUpdate()
        Me.View = ExpListView.Tile
        expLV.EndUpdate()
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        expLV.CreateNewFolder()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        expLV.RefreshList()
    End Sub

    Private Sub btnHome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHome.Click
        Me.expCB.SelectFolder(ExpTree.StartDir.Desktop)
    End Sub

    Private Sub btnView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView.Click
        ' The point is relative to btnView: (0, 0 + 23) places the menu directly below the
        ' button.
        Me.viewMenu.Show(Me.btnView, New Point(0, Me.btnView.Top + Me.btnView.Height))
    End Sub

    Private Sub viewMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles viewMenu.Opening
        ' All checks are cleared first, so at most one item is checked. SmallIcon has no item
        ' and leaves none checked.
        Me.mnuDetails.Checked = False
        Me.mnuIcons.Checked = False
        Me.mnuList.Checked = False
        Me.mnuThumbnails.Checked = False
        Me.mnuTiles.Checked = False

        Select Case expLV.View
            Case ExpListView.Details
                Me.mnuDetails.Checked = True
            Case ExpListView.LargeIcon
                Me.mnuIcons.Checked = True
            Case ExpListView.List
                Me.mnuList.Checked = True
            Case ExpListView.Thumbnail
                Me.mnuThumbnails.Checked = True
            Case ExpListView.Tile
                Me.mnuTiles.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Records history for selections that do not come from Back or Foward, and updates the
    ''' toolbar buttons for the new folder.
    ''' </summary>
    Private Sub expCB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles expCB.SelectedIndexChanged
        ' SelectedIndex is -1 when the selection is cleared, for example when UpOne cannot
        ' find the parent in the combo. There is then no item to record or inspect.
        If Me.expCB.SelectedIndex < 0 Then Exit Sub

        ' While Back or Foward sets SelectedItem, this handler runs in the middle of their
        ' update. The flag keeps it from recording the move a second time.
        If Not Me.m_navigate Then
            If Me.m_backList.Count = 0 Then
                Me.m_backList.Add(Me.expCB.SelectedItem)
            Else
                'changing currently selected folder while in middle of foward/back 
                'should break foward history
                If Me.m_backList(Me.m_backList.Count - 1) IsNot Me.expCB.SelectedItem Then
                    ' IsNot compares references, so selecting the folder already at the end of
                    ' the history adds no duplicate.
                    Me.m_backList.Add(Me.expCB.SelectedItem)
                End If
            End If

            ' Any selection outside Back and Foward drops the forward history, even when the
            ' same folder is selected again.
            Me.m_fowardList.Clear()
        End If

        Me.CheckButtons()


        ' Index 0 is the combo root, which has no parent in the combo, so Up is disabled
        ' there.
        Dim index As Integer = Me.expCB.Items.IndexOf(Me.expCB.SelectedItem)
        If index > 0 Then
            Me.btnUpOne.Enabled = True
        Else
            Me.btnUpOne.Enabled = False
        End If

        Dim item As CShItem = Me.expCB.SelectedItem.CShItem

        ' Links, paths starting with "::" and SharePoint items get no New Folder button. For
        ' other folders the button follows AllowNewFolders.
        If item.IsLink Or _
            item.Path.StartsWith("::") Or _
            item.IsSharePoint Then
            Me.btnNew.Enabled = False
        Else
            Me.btnNew.Enabled = Me.expLV.AllowNewFolders
        End If

    End Sub

    Private Sub expLV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles expLV.DoubleClick
        Me.OnDoubleClick(e)
    End Sub

    Private Sub expLV_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles expLV.DragDrop
        Me.OnDragDrop(e)
    End Sub

    Private Sub expLV_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles expLV.DragEnter
        Me.OnDragEnter(e)
    End Sub

    Private Sub expLV_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles expLV.DragLeave
        Me.OnDragLeave(e)
    End Sub

    Private Sub expLV_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles expLV.DragOver
        Me.OnDragOver(e)
    End Sub

    ''' <summary>
    ''' These args come from expLV, so X and Y are in expLV's client coordinates, not the
    ''' Browser's.
    ''' </summary>
    Private Sub expLV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles expLV.MouseUp
        Me.OnMouseUp(e)
    End Sub

    Private Sub expLV_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles expLV.MouseMove
        Me.OnMouseMove(e)
    End Sub

    Private Sub expLV_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles expLV.MouseDown
        Me.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' SelectedFolderChanged is raised from expLV's event, not from combo selection changes.
    ''' </summary>
    Private Sub expLV_SelectedFolderChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles expLV.SelectedFolderChanged
        Me.OnSelectedFolderChanged(e)
    End Sub

    Private Sub expLV_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles expLV.SelectedIndexChanged
        Me.OnSelectedListIndexChanged(e)
    End Sub

    Private Sub expLV_FileActivate(ByVal sender As Object, ByVal e As ExplorerControls.ExpList.ExpListItemEventArgs) Handles expLV.FileActivate
        Me.OnFileActivate(e)
    End Sub

    Private Sub expLV_FolderActivate(ByVal sender As Object, ByVal e As ExplorerControls.ExpList.ExpListItemEventArgs) Handles expLV.FolderActivate
        Me.OnFolderActivate(e)
    End Sub

    Private Sub expLV_AfterSort(ByVal sender As Object, ByVal e As ExplorerControls.ExpList.ExpListSortEventArgs) Handles expLV.AfterSort
        Me.OnAfterSort(e)
    End Sub

    Private Sub expLV_BeforeSort(ByVal sender As Object, ByVal e As ExplorerControls.ExpList.ExpListSortEventArgs) Handles expLV.BeforeSort
        Me.OnBeforeSort(e)
    End Sub

    ''' <summary>
    ''' expCB has its Font set explicitly in InitializeComponent, and viewMenu is a separate
    ''' top-level strip. Neither inherits the Browser's font, so it is copied to both.
    ''' </summary>
    Private Sub Browser_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        Me.expCB.Font = Me.Font
        Me.expLV.Font = Me.Font
        Me.viewMenu.Font = Me.Font
    End Sub

    Private Sub expLV_Group(ByVal sender As Object, ByVal e As ExplorerControls.ExpList.ExpListGroupEventArgs) Handles expLV.Group
        Me.OnGroup(e)
    End Sub

    Private Sub expLV_ItemsAdded(ByVal sender As Object, ByVal e As ExplorerControls.ExpList.ExpListItemsAddedEventArgs) Handles expLV.ItemsAdded
        Me.OnItemsAdded(e)
    End Sub

    Private Sub expLV_NewFolder(ByVal sender As Object, ByVal e As ExplorerControls.ExpList.ExpListItemEventArgs) Handles expLV.NewFolder
        Me.OnNewFolder(e)
    End Sub

    Public Overridable Sub CreateNewFolder()
        Me.expLV.CreateNewFolder()
    End Sub

#End Region

#Region " Public Methods "

    '
    ' Pass through functions from ExpList
    '

    ''' <summary>
    ''' Sort in a certain order the item of a certain column.
    ''' </summary>
    ''' <param name="column">Column on which to sort.</param>
    ''' <param name="order">Sort order to use.</param>
    ''' <exception cref="SortException">Invalid column type</exception>
    Public Sub SortByColumn(ByVal column As ExpListColumn, ByVal order As System.Windows.Forms.SortOrder)
        Me.expLV.SortByColumn(column, order)
    End Sub

#Region " State Functions "

    ''' <summary>
    ''' Saves the current state of the browser to an XML document.
    ''' </summary>
    Public Overridable Sub SaveState(ByVal xmlFile As String)
        ' The XML holds the tables described in SaveState().
        Me.SaveState().WriteXml(xmlFile)
    End Sub

    ''' <summary>
    ''' Saves the current state of the browser to a DataSet.
    ''' </summary>
    ''' <returns>A dataset containing all the columns, dataset, view style and other info about the current View.</returns>
    Public Overridable Function SaveState() As DataSet
        ' Writes the tables SelectedFolder, View, Columns, Size and Sorting. Each table has
        ' one row, except Columns, which has one row per column menu entry. The DataSet
        ' LoadState reads these names.
        Dim saved As New DataSet("BrowserState")
        Dim types As New DataTable("SelectedFolder")
        Dim dc As New DataColumn("Path", Type.GetType("System.String"))
        types.Columns.Add(dc)
        saved.Tables.Add(types)
        Dim wr As DataRow = types.NewRow

        'Save selected folder
        If Not IsNothing(Me.SelectedComboItem) Then
            ' An empty string means there was no selection. On load this selects the combo
            ' root.
            wr(0) = SelectedComboItem.CShItem.Path
        Else
            wr(0) = ""
        End If

        types.Rows.Add(wr)

        'Save view style
        Dim t1 As New DataTable("View")
        Dim tD3 As New DataColumn("ViewStyle")
        saved.Tables.Add(t1)
        t1.Columns.Add(tD3)

        wr = t1.NewRow
        wr(0) = Me.expLV.View
        t1.Rows.Add(wr)

        Dim t As New DataTable("Columns")
        Dim tD As New DataColumn("Name")
        Dim tD1 As New DataColumn("Index")
        Dim tD2 As New DataColumn("Type")
        Dim tD4 As New DataColumn("Width")
        saved.Tables.Add(t)
        t.Columns.Add(tD)
        t.Columns.Add(tD1)
        t.Columns.Add(tD2)
        t.Columns.Add(tD4)

        Dim col As ExpListColumn
        ' Rows follow the order of the column context menu. LoadState maps row c back to menu
        ' item c by position, so both orders must match.
        For Each menu As ToolStripMenuItem In Me.expLV.ColumnContextMenu.Items
            col = DirectCast(menu.Tag, ExpListColumn)
            If Not IsNothing(col) Then
                wr = t.NewRow
                wr(0) = col.Name
                wr(1) = col.DisplayIndex
                wr(2) = CInt(col.ColumnType)
                wr(3) = col.Width
                t.Rows.Add(wr)

            End If
        Next

        Dim t2 As New DataTable("Size")
        Dim tD5 As New DataColumn("Width")
        Dim tD6 As New DataColumn("Height")

        saved.Tables.Add(t2)
        t2.Columns.Add(tD5)
        t2.Columns.Add(tD6)

        'Save browser size
        wr = t2.NewRow
        wr(0) = Me.Width
        wr(1) = Me.Height
        t2.Rows.Add(wr)


        Dim t3 As New DataTable("Sorting")
        Dim tD0 As New DataColumn("ColumnIndex")
        Dim tD7 As New DataColumn("Order")
        Dim tD8 As New DataColumn("Group")

        saved.Tables.Add(t3)
        t3.Columns.Add(tD0)
        t3.Columns.Add(tD7)
        t3.Columns.Add(tD8)

        'Save sorting
        wr = t3.NewRow
        If Not IsNothing(Me.SortColumn) Then
            ' The display index is stored, and -1 means unsorted. LoadState uses the value as
            ' an index into Columns.
            wr(0) = Me.SortColumn.DisplayIndex
        Else
            wr(0) = -1
        End If

        wr(1) = Me.expLV.SortOrder
        ' Grouped is saved even when there is no sort column, but on load it is applied only
        ' together with a sort column.
        wr(2) = Me.expLV.Grouped
        t3.Rows.Add(wr)

        Return saved
    End Function

    ''' <summary>
    ''' Saves the current state of the browser to a RegistryKey.
    ''' </summary>
    Public Overridable Sub SaveState(ByVal regKey As Microsoft.Win32.RegistryKey)
        ' Writes the same state as the DataSet version, with values directly under regKey and
        ' columns under a "Columns" subkey.
        Dim path As String
        If Not IsNothing(Me.SelectedComboItem) Then
            path = SelectedComboItem.CShItem.Path
        Else
            path = ""
        End If

        regKey.SetValue("SelectedFolder", path)
        regKey.SetValue("View", expLV.View)

        Dim col As ExpListColumn
        Dim cols As Microsoft.Win32.RegistryKey

        'save columns
        cols = regKey.CreateSubKey("Columns")
        If expLV.Columns.Count > 0 Then
            For Each col In expLV.Columns
                ' Each column is stored as a string array: display index, column type as a
                ' number, and width. LoadState reads the entries by these positions.
                cols.SetValue(col.Name, New String() {CStr(col.DisplayIndex), CStr(CInt(col.ColumnType)), CStr(col.Width)})
            Next
        End If

        'save size
        regKey.SetValue("Width", Me.Width)
        regKey.SetValue("Height", Me.Height)

        'save sorting
        If Not IsNothing(Me.SortColumn) Then
            regKey.SetValue("SortingColumn", Me.SortColumn.DisplayIndex)
        Else
            ' -1 is written so that LoadState skips sorting. A missing value would be read as
            ' column 0.
            regKey.SetValue("SortingColumn", -1)
        End If

        regKey.SetValue("SortOrder", expLV.SortOrder)
        regKey.SetValue("Grouped", expLV.Grouped)
    End Sub

    ''' <summary>
    ''' Loads the partial state of the browser from an XML document.
    ''' </summary>
    ''' <param name="xmlFile">Path to file from which state should be loaded.</param>
    ''' <returns>Returns the browser's size.</returns>
    ''' <remarks>Could throw an exception if there is an error loading the state.  If no saved state can be loaded, loads StartUp dir.</remarks>
    Public Overridable Function LoadState(ByVal xmlFile As String) As System.Drawing.Size
        Try
            Dim ds As New DataSet
            ' Only read and parse errors reach this catch. LoadState(ds) runs with
            ' throwOnError False, so bad content falls back instead of throwing.
            ds.ReadXml(xmlFile)
            Return Me.LoadState(ds)
        Catch ex As Exception
            Throw New ApplicationException("Settings file has an invalid format.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the partial state of the browser from a DataSet.
    ''' </summary>
    ''' <param name="savedState">DataSet from which state will be loaded.</param>
    ''' <returns>Returns the browser's size.</returns>
    ''' <remarks>No exception is thrown if there is an error loading the state.  If no saved state can be loaded, failes silently.</remarks>
    Public Overridable Function LoadState(ByVal savedState As DataSet) As System.Drawing.Size
        ' Errors are swallowed, and the fallback in the two-argument overload applies.
        Return Me.LoadState(savedState, False)
    End Function

    ''' <summary>
    ''' Loads the partial state of the browser from a DataSet.
    ''' </summary>
    ''' <param name="savedState">DataSet from which state will be loaded.</param>
    ''' <param name="throwOnError">Whether an exception should be thrown if there is an error.</param>
    ''' <returns>Returns the browser's size.</returns>
    ''' <remarks>If throwOnError=false, loads rootdirectory if no saved state can be loaded.</remarks>
    Public Overridable Function LoadState(ByVal savedState As System.Data.DataSet, ByVal throwOnError As Boolean) As System.Drawing.Size
        ' Returns an empty Size (0, 0) when no DataSet is given.
        If IsNothing(savedState) Then Exit Function

        Try
            'view style
            Dim view As String = savedState.Tables("View").Rows(0)(0).ToString
            ' The comparison is case-sensitive. A name that matches none of these leaves the
            ' current view unchanged.
            If view = "Details" Then
                expLV.View = ExpListView.Details
            ElseIf view = "LargeIcon" Then
                expLV.View = ExpListView.LargeIcon
            ElseIf view = "List" Then
                expLV.View = ExpListView.List
            ElseIf view = "SmallIcon" Then
                expLV.View = ExpListView.SmallIcon
            ElseIf view = "Thumbnail" Then
                expLV.View = ExpListView.Thumbnail
            ElseIf view = "Tiles" Then
                expLV.View = ExpListView.Tile
            End If

            'columns
            Dim cols As DataTable = savedState.Tables("Columns")
            Dim col As ExpListColumn
            Dim c As Integer
            Dim index As Integer
            Dim visibleColumns As New Hashtable
            Dim item As ToolStripItem

            ' Row c is paired with context menu item c, so the saved rows must be in menu
            ' order. Extra rows beyond the menu throw.
            For c = 0 To cols.Rows.Count - 1
                item = Me.expLV.ColumnContextMenu.Items(c)
                col = DirectCast(item.Tag, ExpListColumn)
                ' Every listed column is hidden first. Only columns with a display index of 0
                ' or more are shown again below.
                col.Visible = False

                index = CInt(cols.Rows(c)(1))
                If index > -1 Then
                    col.ColumnType = CType(cols.Rows(c)(2), ExpListColumnType)
                    col.Width = CInt(cols.Rows(c)(3))
                    ' Hashtable.Add throws on a duplicate display index. The catch below then
                    ' handles that as a load error.
                    visibleColumns.Add(index, col)
                End If

            Next

            ' Columns are made visible in ascending display index. The indexes are expected to
            ' run from 0 to n-1 with no gaps, or the lookup returns Nothing.
            For c = 0 To visibleColumns.Count - 1
                DirectCast(visibleColumns(c), ExpListColumn).Visible = True
            Next


            'folder
            If Me.expCB.Items.Count = 0 Then
                ' This calls expCB directly, so the history is not reset. An empty combo is
                ' built from the desktop; otherwise it is rebuilt on its current root.
                Me.expCB.BuildCombo(CShItem.GetDeskTop)
            Else
                Me.expCB.BuildCombo(Me.expCB.Items(0).CShItem)
            End If
            ' When SelectedFolder has several rows, the last one is used.
            Dim path As String = CStr(savedState.Tables("SelectedFolder").Rows(savedState.Tables("SelectedFolder").Rows.Count - 1).Item(0))

            ' An empty path selects the combo root. Here, unlike the registry overload, a
            ' failed selection throws.
            If path <> "" Then
                If Not Me.expCB.SelectFolder(path) Then
                    Throw New ApplicationException("SelectFolder failed with path: " & path)
                End If
            Else
                If Not Me.expCB.SelectFolder(Me.expCB.Items(0).CShItem) Then
                    Throw New ApplicationException("SelectFolder failed with path: " & path)
                End If
            End If

            'sorting
            Dim sorting As String = savedState.Tables("Sorting").Rows(0)(1).ToString.ToLower
            Dim order As System.Windows.Forms.SortOrder
            ' Case is ignored. Any value other than "descending" loads as ascending.
            If sorting = "descending" Then
                order = System.Windows.Forms.SortOrder.Descending
            Else
                order = System.Windows.Forms.SortOrder.Ascending
            End If

            index = CInt(savedState.Tables("Sorting").Rows(0)(0))
            If index > -1 Then
                Me.expLV.SortByColumn(Me.Columns(index), order)
                ' Grouping is restored only when a sort column is also restored.
                If CBool(savedState.Tables("Sorting").Rows(0)(2)) Then
                    Me.expLV.Grouped = True
                End If
            End If

            'size
            Dim size As New System.Drawing.Size(CInt(savedState.Tables("Size").Rows(0).Item("Width")), CInt(savedState.Tables("Size").Rows(0).Item("Height")))
            ' The saved size is returned, not applied. The caller decides whether to resize.
            Return size

        Catch ex As Exception
            If throwOnError Then
                Throw ex
            Else
                ' StartUpDirectory is read before the root is reassigned and written back
                ' afterwards, so it keeps its prior value.
                Dim startDir As ExpTree.StartDir = Me.expCB.StartUpDirectory
                Me.expCB.RootDirectory = Me.expCB.RootDirectory
                Me.expCB.StartUpDirectory = startDir

                ' 100 x 100 is the fallback size after a failed load.
                Return New Size(100, 100)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Loads the state of the browser from a registry key.
    ''' </summary>
    ''' <param name="savedState">Registry key from which state will be loaded.</param>
    ''' <returns>Returns the browser's size.</returns>
    ''' <remarks>If an error occurs returns a Nothing and loads rootdirectory if no saved state can be loaded.</remarks>
    Public Overridable Function LoadState(ByVal savedState As Microsoft.Win32.RegistryKey) As System.Drawing.Size
        ' Errors are swallowed, and the fallback in the two-argument overload applies.
        Return Me.LoadState(savedState, False)
    End Function

    ''' <summary>
    ''' Loads the state of the browser from a registry key.
    ''' </summary>
    ''' <param name="savedState">Registry key from which state will be loaded.</param>
    ''' <param name="throwOnError">Whether an exception should be thrown if there is an error.</param>
    ''' <returns>Returns the browser's size.</returns>
    ''' <remarks>If throwOnError=false, loads rootdirectory if no saved state can be loaded.</remarks>
    Public Overridable Function LoadState(ByVal savedState As Microsoft.Win32.RegistryKey, ByVal throwOnError As Boolean) As System.Drawing.Size
        ' Returns an empty Size (0, 0) when no key is given.
        If IsNothing(savedState) Then Exit Function

        Try
            'view style
            Dim view As String = savedState.GetValue("View", "Details").ToString
            ' A missing View value defaults to Details. Unknown names leave the view
            ' unchanged.
            If view = "Details" Then
                Me.expLV.View = ExpListView.Details
            ElseIf view = "LargeIcon" Then
                Me.expLV.View = ExpListView.LargeIcon
            ElseIf view = "List" Then
                Me.expLV.View = ExpListView.List
            ElseIf view = "SmallIcon" Then
                Me.expLV.View = ExpListView.SmallIcon
            ElseIf view = "Thumbnail" Then
                Me.expLV.View = ExpListView.Thumbnail
            ElseIf view = "Tiles" Then
                Me.expLV.View = ExpListView.Tile
            End If

            'columns
            Dim cols As Microsoft.Win32.RegistryKey = savedState.OpenSubKey("Columns")
            Dim values() As String
            Dim col As ExpListColumn
            Dim c As Integer
            Dim index As Integer
            Dim visibleColumns As New Hashtable
            Dim item As ToolStripItem


            ' Columns are matched by name here, not by position as in the DataSet overload.
            For c = 0 To Me.expLV.ColumnContextMenu.Items.Count - 1
                item = Me.expLV.ColumnContextMenu.Items(c)
                col = DirectCast(item.Tag, ExpListColumn)
                values = DirectCast(cols.GetValue(col.Name), String())
                ' A column with no saved value keeps its current visibility and settings.
                If IsNothing(values) Then Continue For

                If values.Length >= 1 Then
                    col.Visible = False

                    index = CInt(values(0))
                    If index > -1 Then
                        ' The type is stored as a numeric string, which converts straight to
                        ' the enum.
                        col.ColumnType = CType(values(1), ExpListColumnType)
                        col.Width = CInt(values(2))
                        visibleColumns.Add(index, col)
                    End If
                End If

            Next

            For c = 0 To visibleColumns.Count - 1
                DirectCast(visibleColumns(c), ExpListColumn).Visible = True
            Next


            If Me.expCB.Items.Count = 0 Then
                Me.expCB.BuildCombo(CShItem.GetDeskTop)
            Else
                Me.expCB.BuildCombo(Me.expCB.Items(0).CShItem)
            End If
            Dim path As String = CStr(savedState.GetValue("SelectedFolder", ""))

            If path <> "" Then
                ' Here a path that cannot be selected is ignored; the DataSet overload throws
                ' instead.
                Me.expCB.SelectFolder(path)
            End If

            'sorting
            Dim sorting As String = CStr(savedState.GetValue("SortOrder", "ascending")).ToLower
            Dim order As System.Windows.Forms.SortOrder
            If sorting = "descending" Then
                order = System.Windows.Forms.SortOrder.Descending
            Else
                order = System.Windows.Forms.SortOrder.Ascending
            End If

            ' A missing SortingColumn value is read as 0, which sorts by the first column.
            index = CInt(savedState.GetValue("SortingColumn", 0))
            If index > -1 Then
                Me.expLV.SortByColumn(Me.Columns(index), order)
                If CBool(savedState.GetValue("Grouped", False)) Then
                    Me.expLV.Grouped = True
                End If
            End If

            'size
            Dim size As New System.Drawing.Size(CInt(savedState.GetValue("Width", 250)), CInt(savedState.GetValue("Height", 250)))
            ' Missing Width or Height values default to 250.
            Return size

        Catch ex As Exception
            If throwOnError Then
                Throw ex
            Else
                Dim startDir As ExpTree.StartDir = Me.expCB.StartUpDirectory
                Me.expCB.RootDirectory = Me.expCB.RootDirectory
                Me.expCB.StartUpDirectory = startDir

                ' 100 x 100 is the fallback size after a failed load.
                Return New Size(100, 100)
            End If
        End Try

    End Function

#End Region

    Public Function SelectFolder(ByVal startDir As ExpTree.StartDir) As Boolean
        Return Me.expCB.SelectFolder(startDir)
    End Function

    Public Function SelectFolder(ByVal item As CShItem) As Boolean
        Return Me.expCB.SelectFolder(item)
    End Function

    Public Function SelectFolder(ByVal path As String) As Boolean
        Return Me.expCB.SelectFolder(path)
    End Function

    ''' <summary>
    ''' Builds the expCombo with a new root, all children will be automatically added.
    ''' </summary>
    ''' <param name="rootItem">The rootitem to build the combobox with.</param>
    Public Overridable Overloads Function BuildCombo(ByVal rootItem As CShItem) As Boolean
        ' This overload sorts and calls expCB directly, so it leaves the back and forward
        ' history in place. The two-argument overload resets it.
        Me.expCB.BuildCombo(rootItem, True)
    End Function

    ''' <summary>
    ''' Builds the expCombo with a new root, all children will be automatically added.
    ''' </summary>
    ''' <param name="rootItem">The rootitem to build the combobox with.</param>
    Public Overridable Overloads Function BuildCombo(ByVal rootItem As CShItem, ByVal sort As Boolean) As Boolean
        ' The history is reset because entries from the old tree may not exist in the rebuilt
        ' combo.
        Me.expCB.BuildCombo(rootItem, sort)
        Me.m_backList = New ArrayList
        Me.m_fowardList = New ArrayList
        Me.CheckButtons()
    End Function

    Public Overridable Sub UpOne()
        ' If the parent is not in the combo, IndexOf returns -1. The selection is then
        ' cleared, and SelectedIndexChanged returns early.
        Dim parentItem As ExpComboItem = Me.expCB.SelectedItem.Parent
        Me.expCB.SelectedIndex = Me.expCB.Items.IndexOf(parentItem)
    End Sub

    Public Overridable Sub Foward()
        ' The next folder is the last entry, so Back and Foward together behave as two stacks.
        If Me.m_fowardList.Count > 0 Then
            Dim nextDir As ExpComboItem = CType(Me.m_fowardList(Me.m_fowardList.Count - 1), ExpComboItem)

            Me.m_navigate = True
            ' An entry may no longer be in the combo after it was rebuilt. In that case the
            ' whole forward history is discarded and the selection stays where it is.
            If expCB.Items.Contains(nextDir) Then
                Me.expCB.SelectedItem = nextDir
                Me.m_fowardList.Remove(nextDir)
                Me.m_backList.Add(nextDir)
            Else
                'invalid foward value if not in combo, clear foward...
                Me.m_fowardList.Clear()
            End If
            Me.CheckButtons()
            Me.m_navigate = False
        End If
    End Sub

    Public Overridable Sub Back()
        ' The last back entry is the current folder, and the one before it is the target. That
        ' needs a count of at least 2 and a current selection.
        If Me.expCB.SelectedIndex >= 0 And Me.m_backList.Count > 1 Then
            Dim lastDir As ExpComboItem = CType(Me.m_backList(Me.m_backList.Count - 1), ExpComboItem)
            Dim previousDir As ExpComboItem = CType(Me.m_backList(Me.m_backList.Count - 2), ExpComboItem)

            Me.m_navigate = True
            ' If the target is gone from the combo, the whole back history is cleared.
            ' CheckButtons then disables Back.
            If expCB.Items.Contains(previousDir) Then
                Me.expCB.SelectedItem = previousDir
                ' The current folder moves from the back history onto the forward stack.
                Me.m_backList.Remove(lastDir)
                Me.m_fowardList.Add(lastDir)
            Else
                'invalid back value if not in combo, clear back...
                Me.m_backList.Clear()
            End If
            Me.CheckButtons()
            Me.m_navigate = False
        End If
    End Sub

    ''' <summary>
    ''' Back needs two entries because one of them is the current folder. Foward needs one.
    ''' </summary>
    Private Sub CheckButtons()
        If Me.m_fowardList.Count < 1 Then
            Me.btnFoward.Enabled = False
        Else
            Me.btnFoward.Enabled = True
        End If

        If Me.m_backList.Count < 2 Then
            Me.btnBack.Enabled = False
        Else
            Me.btnBack.Enabled = True
        End If
    End Sub

    'event handlers

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Back()
        Sounds.Click()
    End Sub

    Private Sub btnFoward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFoward.Click
        Me.Foward()
        Sounds.Click()
    End Sub

    Private Sub btnUpOne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpOne.Click
        Me.UpOne()
        Sounds.Click()
    End Sub

    ''' <summary>
    ''' m_backList ends with the current folder, so Back needs at least two entries.
    ''' m_fowardList is used as a stack whose last entry is the next folder. m_navigate is True
    ''' only while Back or Foward changes the selection.
    ''' </summary>
    Private m_navigate As Boolean = False
    Private m_backList As ArrayList = New ArrayList
    Private m_fowardList As ArrayList = New ArrayList

#End Region

#Region " Pass-thru Properties "

    ''' <summary>
    ''' Gets or sets a value indicating whether the browser can accept files that the user drags onto it.
    ''' </summary>
    ''' <value>true if the browser can accept dropping files; otherwise, false. The default is false.</value>
    Public Overrides Property AllowDrop() As Boolean
        Get
            ' Dropping is handled by the list, which fills the control, so the setting is
            ' passed to expLV.
            Return Me.expLV.AllowDrop
        End Get
        Set(ByVal value As Boolean)
            Me.expLV.AllowDrop = value
        End Set
    End Property


    ''' <summary>
    ''' Refresh the current ExpList.
    ''' </summary>
    Public Overridable Sub RefreshBrowser()
        expLV.RefreshList()
    End Sub

#End Region

#Region " Raise Public Events Replicated fromt the ExpList Control "

    ''' <summary>
    ''' Raises the Browser.ExpList.FileActivate event.
    ''' </summary>
    ''' <param name="e">An ExpListItemEventArgs that contains the event data.</param>
    Protected Overridable Sub OnFileActivate(ByVal e As ExpList.ExpListItemEventArgs)
        RaiseEvent FileActivate(Me, e)
    End Sub 'OnFileActivate

    ''' <summary>
    ''' Raises the Browser.ExpList.FolderActivate event.
    ''' </summary>
    ''' <param name="e">An ExpListItemEventArgs that contains the event data.</param>
    Protected Overridable Sub OnFolderActivate(ByVal e As ExpList.ExpListItemEventArgs)
        RaiseEvent FolderActivate(Me, e)
    End Sub 'OnFolderActivate

    ''' <summary>
    ''' Raises the Browser.ExpList.BeforeSort event.
    ''' </summary>
    ''' <param name="e">An ExpListItemEventArgs that contains the event data.</param>
    Protected Overridable Sub OnBeforeSort(ByVal e As ExpList.ExpListSortEventArgs)
        RaiseEvent BeforeSort(Me, e)
    End Sub 'OnBeforeSort

    ''' <summary>
    ''' Raises the Browser.ExpList.AfterSort event.
    ''' </summary>
    ''' <param name="e">An ExpListItemEventArgs that contains the event data.</param>
    Protected Overridable Sub OnAfterSort(ByVal e As ExpList.ExpListSortEventArgs)
        RaiseEvent AfterSort(Me, e)
    End Sub 'OnAfterSort

    ''' <summary>
    ''' Raises the Browser.SelectedFolderChanged event.
    ''' </summary>
    ''' <param name="e">An EventArgs that contains the event data.</param>
    Protected Overridable Sub OnSelectedFolderChanged(ByVal e As EventArgs)
        RaiseEvent SelectedFolderChanged(Me, e)
    End Sub 'OnSelectedFolderChanged

    ''' <summary>
    ''' Raises the Browser.SelectedListIndexChanged event.
    ''' </summary>
    ''' <param name="e">An EventArgs that contains the event data.</param>
    Protected Overridable Sub OnSelectedListIndexChanged(ByVal e As EventArgs)
        RaiseEvent SelectedListIndexChanged(Me, e)
    End Sub 'OnSelectedListIndexChanged

    ''' <summary>
    ''' Raises the Browser.Group event.
    ''' </summary>
    ''' <param name="e">An ExpListGroupEventArgs that contains the event data.</param>
    Protected Overridable Sub OnGroup(ByVal e As ExpList.ExpListGroupEventArgs)
        RaiseEvent Group(Me, e)
    End Sub 'OnGroup

    ''' <summary>
    ''' Raises the Browser.ExpList.ItemsAdded event.
    ''' </summary>
    ''' <param name="e">An ExpListItemsAddedEventArgs that contains the event data.</param>
    Protected Friend Overridable Sub OnItemsAdded(ByVal e As ExpList.ExpListItemsAddedEventArgs)
        RaiseEvent ItemsAdded(Me, e)
    End Sub 'OnItemsAdded

    ''' <summary>
    ''' Raises the Browser.NewFolder event.
    ''' </summary>
    ''' <param name="e">An ExpListItemEventArgs that contains the event data.</param>
    Protected Overridable Sub OnNewFolder(ByVal e As ExpList.ExpListItemEventArgs)
        RaiseEvent NewFolder(Me, e)
    End Sub

#End Region


End Class
