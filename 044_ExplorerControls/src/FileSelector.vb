' Builds a file-picking control from a Browser, where the user navigates, and an ExpList that
' holds the chosen files, with buttons to add the selected items, remove selected ones or clear
' the list. Items reach the list from the add button or from a file activated in the browser. The
' list's ItemsAdded event then runs one pass that drops repeated paths unless AllowDoubles is set,
' replaces added folders by their files when FilesOnly is set, and finally raises FilesAdded. Most
' public properties pass straight through to the browser, the list or both. Lock and Unlock share
' a cached context menu and must be called in pairs.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Runtime.InteropServices

<DefaultEvent("FilesAdded"), _
 ClassInterface(ClassInterfaceType.None)> _
Public Class FileSelector
    Inherits UserControl

    ''' <summary>
    ''' Raised at the end of ExpList_ItemsAdded with the list's own arguments, so e.Items can still
    ''' name folders that were already replaced by their files.
    ''' </summary>
    Public Event FilesAdded As ExpList.ItemsAddedEventHandler
    Protected Overridable Sub OnFilesAdded(ByVal e As ExpList.ExpListItemsAddedEventArgs)
        RaiseEvent FilesAdded(Me, e)
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        tips.SetToolTip(m_addFilesButton, My.Resources.ControlStrings.Add)
        tips.SetToolTip(m_removeFilesButton, My.Resources.ControlStrings.RemoveNS)
        tips.SetToolTip(m_removeAllButton, My.Resources.ControlStrings.RemoveAll)
        ' Caching the menu here means an Unlock called before any Lock restores the designer's
        ' menu instead of Nothing.
        m_contextMenu = m_expList.ContextMenuStrip
    End Sub

    <Browsable(False)> _
    Public ReadOnly Property ExpList() As ExpList
        Get
            Return m_expList
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Browser() As Browser
        Get
            Return m_browser
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property AddFilesButton() As FlatButton
        Get
            Return m_addFilesButton
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property RemoveFilesButton() As FlatButton
        Get
            Return m_removeFilesButton
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property RemoveAllButton() As FlatButton
        Get
            Return m_removeAllButton
        End Get
    End Property

    <Description("Allow the same file to be added to the list twice."), _
     Category("Behavior"), _
     DefaultValue(False)> _
    Public Property AllowDoubles() As Boolean
        Get
            Return m_allowDoubles
        End Get
        Set(ByVal value As Boolean)
            m_allowDoubles = value
        End Set
    End Property
    ''' <summary>
    ''' Read by both the add button handler and ExpList_ItemsAdded; changing it does not touch items
    ''' already in the list.
    ''' </summary>
    Private m_allowDoubles As Boolean = False

    <Category("Behavior"), _
     Description("Add hidden files to the list."), _
     DefaultValue(True)> _
    Public Property ShowHiddenFiles() As Boolean
        Get
            ' The getter reports only the list's value, while the setter keeps the browser and the
            ' list in step.
            Return m_expList.ShowHiddenFiles
        End Get
        Set(ByVal value As Boolean)
            m_expList.ShowHiddenFiles = value
            m_browser.ShowHiddenFiles = value
        End Set
    End Property

    <Category("Behavior"), _
     Description("Allow Drag and Drop to select files."), _
     DefaultValue(True)> _
    Public Property AllowDragDrop() As Boolean
        Get
            Return m_expList.AllowDrop
        End Get
        Set(ByVal value As Boolean)
            m_expList.AllowDrop = value
        End Set
    End Property

    <Category("Behavior"), _
     Description("Startup directory for the browser."), _
     DefaultValue(GetType(ExpTree.StartDir), "None")> _
    Public Property StartUpDirectory() As ExpTree.StartDir
        Get
            Return m_browser.StartUpDirectory
        End Get
        Set(ByVal value As ExpTree.StartDir)
            m_browser.StartUpDirectory = value
        End Set
    End Property

    <Category("Behavior"), _
     Description("Root directory for the browser."), _
     DefaultValue(GetType(ExpTree.StartDir), "None")> _
    Public Property RootDirectory() As ExpTree.StartDir
        Get
            Return m_browser.RootDirectory
        End Get
        Set(ByVal value As ExpTree.StartDir)
            m_browser.RootDirectory = value
        End Set
    End Property

    <Category("Behavior"), _
     Description("Width of the ExpList for selected files."), _
     DefaultValue(300)> _
    Public Property BrowserWidth() As Integer
        Get
            ' The panel is kept 60 pixels wider than the property value: setting 300 gives a
            ' 360-pixel panel, and reading it back yields 300 again.
            Return pnlBrowser.Width - 60
        End Get
        Set(ByVal value As Integer)
            pnlBrowser.Width = value + 60
        End Set
    End Property

    <Description("Filters the file types shown."), _
     Category("Behavior"), _
     DefaultValue(CType(Nothing, Object))> _
    Public Property Filter() As String()
        Get
            Return m_expList.Filter
        End Get
        Set(ByVal value As String())
            ' Both controls receive the value, so the browser and the selection list filter by the
            ' same types.
            m_expList.Filter = value
            m_browser.Filter = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property SelectedFiles() As ExpList.ExpListItemCollection
        Get
            ' Hands out the list's Items collection, the same one the button handlers add to and
            ' remove from.
            Return m_expList.Items
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     Category("Behavior")> _
     Public ReadOnly Property BrowserColumns() As ExpList.ExpListColumnCollection
        Get
            ' Content serialization makes the designer write the collection's items, which are
            ' edited with the standard collection editor.
            Return m_browser.Columns
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
      Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor)), _
      Category("Behavior")> _
      Public ReadOnly Property ExpListColumns() As ExpList.ExpListColumnCollection
        Get
            Return m_expList.Columns
        End Get
    End Property

    <Category("Behavior"), _
     Description("Determines ExpList View Style."), _
     DefaultValue(GetType(ExpListView), m_browserDefaultView)> _
     Public Property BrowserView() As ExpListView
        Get
            Return m_browser.View
        End Get
        Set(ByVal Value As ExpListView)
            m_browser.View = Value
        End Set
    End Property
    ''' <summary>
    ''' Name of an ExpListView member that the DefaultValue attribute converts to the enum; both
    ''' view properties use it, so they share the LargeIcon default.
    ''' </summary>
    Private Const m_browserDefaultView As String = "LargeIcon"

    <Category("Behavior"), _
     Description("Determines ExpList View Style."), _
     DefaultValue(GetType(ExpListView), m_browserDefaultView)> _
     Public Property ExpListView() As ExpListView
        Get
            Return m_expList.View
        End Get
        Set(ByVal Value As ExpListView)
            m_expList.View = Value
        End Set
    End Property

    <Category("Behavior"), _
     Description("Allow the user to change the available columns by activating the ColumnHeaderContextMenu."), _
     DefaultValue(True)> _
    Public Property AllowColumnChanges() As Boolean
        Get
            ' Reads the browser alone; the setter applies the value to both controls.
            Return m_browser.AllowColumnChanges
        End Get
        Set(ByVal Value As Boolean)
            m_browser.AllowColumnChanges = Value
            m_expList.AllowColumnChanges = Value
        End Set
    End Property

    <Category("Behavior"), _
     Description("Allow the user to rename files and folders."), _
     DefaultValue(True)> _
    Public Property AllowRename() As Boolean
        Get
            Return m_browser.AllowRename
        End Get
        Set(ByVal Value As Boolean)
            m_browser.AllowRename = Value
            m_browser.AllowRename = Value
        End Set
    End Property

    <Category("Behavior"), _
     Description("Allow the user to create new folders."), _
     DefaultValue(True)> _
    Public Property AllowNewFolders() As Boolean
        Get
            Return m_browser.AllowNewFolders
        End Get
        Set(ByVal Value As Boolean)
            m_browser.AllowNewFolders = Value
        End Set
    End Property

    <Category("Behavior"), _
     Description("Determines whether ExpList columns can be reordered by the user."), _
     DefaultValue(True)> _
    Public Property AllowColumnReorder() As Boolean
        Get
            Return m_browser.AllowColumnReorder
        End Get
        Set(ByVal Value As Boolean)
            m_browser.AllowColumnReorder = Value
            m_expList.AllowColumnReorder = Value
        End Set
    End Property

    <Description("Determines whether only files can be selected."), _
     Category("Behavior"), _
     DefaultValue(True)> _
    Public Property FilesOnly() As Boolean
        Get
            Return m_filesOnly
        End Get
        Set(ByVal Value As Boolean)
            m_filesOnly = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True, so folders added to the list are expanded into their files unless a caller
    ''' turns this off.
    ''' </summary>
    Private m_filesOnly As Boolean = True

    <Description("Determines whether subfolders will be searched when adding files from a folder."), _
     Category("Behavior"), _
     DefaultValue(True)> _
    Public Property SubFolders() As Boolean
        Get
            Return m_subFolders
        End Get
        Set(ByVal Value As Boolean)
            m_subFolders = Value
        End Set
    End Property
    ''' <summary>
    ''' Picks between a flat read of a folder's own files and the list's FillExpList inside
    ''' AddFilesFromFolder.
    ''' </summary>
    Private m_subFolders As Boolean = True

    ''' <summary>
    ''' Copies the browser's current selection into the list. Unless doubles are allowed, each
    ''' item's path is compared with every path already listed, so the cost grows with both counts;
    ''' a match skips the Add.
    ''' </summary>
    Private Sub addFiles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_addFilesButton.Click

        For Each Item As ExpListItem In m_browser.SelectedListItems
            If Not m_allowDoubles Then
                For Each exp As ExpListItem In m_expList.Items
                    If exp.CShItem.Path = Item.CShItem.Path Then
                        ' Jumps past the Add to the label just before Next, leaving the inner loop
                        ' and moving on to the next selected item.
                        GoTo NextItem
                    End If
                Next
            End If
            m_expList.Items.Add(Item.CShItem)
NextItem:
        Next

    End Sub

    Private Sub removeFiles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_removeFilesButton.Click

        Dim Item As ExpListItem
        For Each Item In m_expList.SelectedItems
            m_expList.Items.Remove(Item)
        Next

    End Sub

    Private Sub removeAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_removeAllButton.Click
        m_expList.Items.Clear()
    End Sub

    Private Sub fileBrowser_FileActivate(ByVal sender As Object, ByVal e As ExpList.ExpListItemEventArgs) Handles m_browser.FileActivate
        ' No duplicate check here; if doubles are not allowed, a repeated path is removed
        ' afterwards by ExpList_ItemsAdded.
        m_expList.Items.Add(e.CShItem)
    End Sub

    Private Sub ExpList_ItemsAdded(ByVal sender As Object, ByVal e As ExpList.ExpListItemsAddedEventArgs) Handles m_expList.ItemsAdded
        ' The wait cursor covers the duplicate scan and folder expansion and is reset before
        ' FilesAdded is raised.
        Me.Cursor = Cursors.WaitCursor
        If Not m_allowDoubles Then
            Dim Item As ExpListItem
            'Check for double files
            Dim AddedFiles As New ArrayList
            Dim doubleItems As New ArrayList
            ' Scans the whole list, not only the new items, keeping the first occurrence of each
            ' path and marking later ones: paths A, B, A mark only the third item.
            ' ArrayList.IndexOf compares with String.Equals, so paths that differ only in case
            ' count as different.
            For Each Item In m_expList.Items
                If AddedFiles.IndexOf(Item.CShItem.Path) > -1 Then
                    doubleItems.Add(Item)
                End If
                AddedFiles.Add(Item.CShItem.Path)
            Next
            'Remove double files
            For Each Item In doubleItems
                m_expList.Items.Remove(Item)
            Next
        End If

        'Search folders (if we only want files)
        If m_filesOnly Then
            Dim Item As ExpListItem
            ' Each added folder is expanded first and then removed, so after this block the list
            ' holds the folder's files in place of the folder.
            For Each Item In e.Items
                If Item.CShItem.IsFolder Then
                    AddFilesFromFolder(Item.CShItem)
                    m_expList.Items.Remove(Item)
                End If
            Next
        End If
        Me.Cursor = Cursors.Default
        OnFilesAdded(e)
    End Sub

    ''' <summary>
    ''' Without subfolder search, only the folder's direct files are sorted and added in one
    ''' AddRange, and an empty folder adds nothing; with it, filling is handed to the list's
    ''' FillExpList.
    ''' </summary>
    Private Sub AddFilesFromFolder(ByVal folder As CShItem)
        If Not m_subFolders Then
            Dim files As New ArrayList
            files = folder.GetFiles
            If files.Count > 0 Then
                files.Sort()
                m_expList.Items.AddRange(CType(files.ToArray(GetType(CShItem)), CShItem()))
            End If
        Else
            m_expList.FillExpList(folder, False)
        End If
    End Sub

    ''' <summary>
    ''' Holds the context menu while Lock has it detached; Unlock puts it back.
    ''' </summary>
    Private m_contextMenu As ContextMenuStrip
    ''' <summary>
    ''' Freezes the list: no column reorder, column changes, sorting or context menu. A second Lock
    ''' without an Unlock stores Nothing here, and the next Unlock then leaves the list without a
    ''' menu.
    ''' </summary>
    Public Sub Lock()
        m_expList.AllowColumnReorder = False
        m_expList.AllowColumnChanges = False
        m_expList.Sortable = False
        m_contextMenu = m_expList.ContextMenuStrip
        m_expList.ContextMenuStrip = Nothing
    End Sub
    ''' <summary>
    ''' Sets all three options to True whatever they were before Lock, so False values set earlier
    ''' through AllowColumnReorder or AllowColumnChanges are not kept.
    ''' </summary>
    Public Sub Unlock()
        m_expList.AllowColumnReorder = True
        m_expList.Sortable = True
        m_expList.AllowColumnChanges = True
        m_expList.ContextMenuStrip = m_contextMenu
    End Sub
End Class
