' Two designer-friendly components, one opening files and one saving them, each wrap a FileDialog
' created in its own constructor and pass nearly every property and call straight through to it.
' Construction creates the inner dialog, runs designer initialization, then sets its Type, which
' stays fixed for the wrapper's lifetime. List-view settings such as columns, view and rename
' rights reach one level deeper, into the inner dialog's browser member. Result properties read
' the inner dialog's current values when queried. Settings can be saved to or loaded from an XML
' file, a DataSet or a registry key.
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Data
Imports Microsoft.Win32
Imports System.IO

''' <summary>
''' ClassInterfaceType.None stops COM from generating a class interface for this type. Inheriting
''' Component lets a form designer place it in the component tray and serialize its properties.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class OpenFileDialog
    Inherits Component

    ''' <summary>
    ''' Assigned in the constructor before anything else runs, so every property below can
    ''' dereference it without a Nothing check.
    ''' </summary>
    Private WithEvents m_filedialog As FileDialog

    ''' <summary>
    ''' The string is stored unchanged by this wrapper. DefaultValue("") only means the designer
    ''' writes no code when the filter is empty.
    ''' </summary>
    <Category("Behavior"), DefaultValue(""), _
    Description("Filters the file types shown in the dialog")> _
    Public Property Filter() As String
        Get
            Return m_filedialog.Filter
        End Get
        Set(ByVal Value As String)
            m_filedialog.Filter = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is forwarded without range checking, so any bounds rule belongs to the inner
    ''' dialog. The designer treats -1 as the unset value.
    ''' </summary>
    <Category("Behavior"), DefaultValue(-1), _
    Description("Zero-based index for the selected filter")> _
    Public Property SelectedFilterIndex() As Integer
        Get
            Return m_filedialog.SelectedFilterIndex
        End Get
        Set(ByVal Value As Integer)
            m_filedialog.SelectedFilterIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False) hides this runtime result from the Properties window. There is no setter,
    ''' so the name can only come from the inner dialog.
    ''' </summary>
    <Browsable(False), _
    Description("The selected file name from the dialog")> _
    Public ReadOnly Property FileName() As String
        Get
            Return m_filedialog.FileName
        End Get
    End Property

    ''' <summary>
    ''' The getter returns whatever array the inner dialog exposes and makes no copy of its own.
    ''' </summary>
    <Browsable(False), _
    Description("The selected file names from the dialog")> _
    Public ReadOnly Property FileNames() As String()
        Get
            Return m_filedialog.FileNames
        End Get
    End Property

    <Browsable(False), _
    Description("The selected CShItem from the dialog")> _
    Public ReadOnly Property SelectedItem() As CShItem
        Get
            ' Forwarded directly, with no conversion or check in this wrapper.
            Return m_filedialog.SelectedItem
        End Get
    End Property

    <Description("The selected CShItems from the dialog"), _
    Browsable(False)> _
    Public ReadOnly Property SelectedItems() As CShItem()
        Get
            Return m_filedialog.SelectedItems
        End Get
    End Property

    ' <summary>The starting directory for the dialog.</summary>
    <Description("The startup folder for the dialog."), Category("Behavior"), _
    DefaultValue(GetType(ExpTree.StartDir), "None")> _
    Public Property StartUpDirectory() As ExpTree.StartDir
        Get
            ' The designer default names the enum member by the string "None", which the designer
            ' converts through the enum's type converter. Renaming that member would leave the
            ' attribute pointing at nothing.
            Return m_filedialog.StartUpDirectory
        End Get
        Set(ByVal Value As ExpTree.StartDir)
            m_filedialog.StartUpDirectory = Value
        End Set
    End Property

    ' <summary>The root directory for the dialog.</summary>
    <Description("RootDirectory for the dialog."), Category("Behavior"), _
    DefaultValue(GetType(ExpTree.StartDir), "None")> _
    Public Property RootDirectory() As ExpTree.StartDir
        Get
            ' Set independently of StartUpDirectory. This wrapper does not check that the start
            ' folder lies under the root.
            Return m_filedialog.RootDirectory
        End Get
        Set(ByVal Value As ExpTree.StartDir)
            m_filedialog.RootDirectory = Value
        End Set
    End Property

    <Description("Controls whether the dialog will always be the top window - use with TopMost Forms"), _
    Category("Behavior"), DefaultValue(False)> _
    Public Property TopMost() As Boolean
        Get
            Return m_filedialog.TopMost
        End Get
        Set(ByVal Value As Boolean)
            m_filedialog.TopMost = Value
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue(True) affects only designer serialization and the Properties window reset. The
    ''' actual starting value comes from whatever the inner dialog holds after construction.
    ''' </summary>
    <DefaultValue(True), Description("Add hidden files to the dialog."), _
    Category("Behavior")> _
    Public Property ShowHiddenFiles() As Boolean
        Get
            Return m_filedialog.ShowHiddenFiles
        End Get
        Set(ByVal Value As Boolean)
            m_filedialog.ShowHiddenFiles = Value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(False), _
    Description("List View Multiselect.")> _
    Public Property Multiselect() As Boolean
        Get
            ' Multiselect appears only on the open component. The save component exposes no
            ' multi-selection members.
            Return m_filedialog.Multiselect
        End Get
        Set(ByVal Value As Boolean)
            m_filedialog.Multiselect = Value
        End Set
    End Property

    ''' <summary>
    ''' There is no setter, so Content visibility makes the designer emit code that fills the
    ''' existing collection item by item. Without it, the designer could not serialize columns.
    ''' CollectionEditor supplies the add and remove editor.
    ''' </summary>
    <Category("Behavior"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public ReadOnly Property Columns() As ExpList.ExpListColumnCollection
        Get
            Return m_filedialog.browser.Columns
        End Get
    End Property

    ''' <summary>
    ''' EditorBrowsable(Never) hides this member from IntelliSense, while DisplayName makes it
    ''' appear as "View" in the Properties window. The default "LargeIcon" is converted from a
    ''' string through the enum's type converter.
    ''' </summary>
    <DefaultValue(GetType(ExpListView), "LargeIcon"), EditorBrowsable(EditorBrowsableState.Never), Category("Appearance"), DisplayName("View"), _
     Description("Gets or sets the current view for the dialog")> _
    Public Property ViewStyle() As ExpListView
        Get
            Return m_filedialog.browser.View
        End Get
        Set(ByVal Value As ExpListView)
            m_filedialog.browser.View = Value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), _
    Description("Allow the user to change the available columns by activating the ColumnHeaderContextMenu.")> _
    Public Property AllowColumnChanges() As Boolean
        Get
            ' This and the next three properties all read and write the inner dialog's browser
            ' member. Replacing that member on the inner dialog would change which list these
            ' wrappers affect.
            Return m_filedialog.browser.AllowColumnChanges
        End Get
        Set(ByVal value As Boolean)
            m_filedialog.browser.AllowColumnChanges = value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), _
    Description("Allow the user to rename files and folders.")> _
    Public Property AllowRename() As Boolean
        Get
            Return m_filedialog.browser.AllowRename
        End Get
        Set(ByVal value As Boolean)
            m_filedialog.browser.AllowRename = value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), _
    Description("Allow the user to create new folders.")> _
    Public Property AllowNewFolders() As Boolean
        Get
            Return m_filedialog.browser.AllowNewFolders
        End Get
        Set(ByVal value As Boolean)
            m_filedialog.browser.AllowNewFolders = value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), _
    Description("Determines whether ExpList columns can be reordered by the user.")> _
    Public Property AllowColumnReorder() As Boolean
        Get
            Return m_filedialog.browser.AllowColumnReorder
        End Get
        Set(ByVal value As Boolean)
            m_filedialog.browser.AllowColumnReorder = value
        End Set
    End Property

    ' <summary>Determines where the dialog window is originally placed.</summary>
    ' <value>This property can be set to any of the pre-defined <see cref="FormStartPosition"/> values.
    ' CenterScreen is the default value.</value>
    <Category("Options"), _
       Description("Initial location for the dialog")> _
    Public Property StartLocation() As FormStartPosition
        Get
            ' The public name differs from the inner member, StartPosition, but the value is
            ' passed through unchanged.
            Return m_filedialog.StartPosition
        End Get
        Set(ByVal value As FormStartPosition)
            m_filedialog.StartPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Me.New() must run first so the inner dialog exists before the component is registered.
    ''' Container.Add ties this instance's disposal to the container. Passing Nothing fails at the
    ''' Add call.
    ''' </summary>
    Public Sub New(ByVal Container As IContainer)
        Me.New()
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' The order matters: the inner dialog is created, then designer initialization runs, then Type
    ''' is assigned. This means Type is set on a fully constructed inner dialog.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' These have to be instance data since none of these are static
        m_filedialog = New FileDialog()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        ' Type is only assigned here and is not exposed as a property, so an instance of this
        ' class always stays an open dialog.
        m_filedialog.Type = DialogType.Open
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the designer components container is released, and only when called from Dispose
        ' rather than a finalizer. MyBase.Dispose runs on both paths, so Component's own cleanup
        ' and site removal still happen.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Public Function ShowDialog() As DialogResult
        ' The DialogResult of the inner dialog is returned unchanged. Read FileName and the other
        ' result properties after this call returns.
        Return (m_filedialog.ShowDialog())
    End Function

    ''' <summary>
    ''' Builds the DataSet through the parameterless overload, then writes it to the given path with
    ''' DataSet.WriteXml. A bad path surfaces as the exception WriteXml raises.
    ''' </summary>
    Public Sub SaveState(ByVal xmlFile As String)
        Dim dSet As DataSet
        dSet = Me.SaveState()
        dSet.WriteXml(xmlFile)
    End Sub

    ''' <summary>
    ''' Whatever DataSet the inner dialog produces is returned directly. Both the XML and the
    ''' DataSet overloads of LoadState accept this shape.
    ''' </summary>
    Public Function SaveState() As DataSet
        Return m_filedialog.SaveState()
    End Function

    Public Sub SaveState(ByVal regKey As RegistryKey)
        m_filedialog.SaveState(regKey)
    End Sub

    ''' <summary>
    ''' Unlike SaveState, which writes the XML here, loading from a path is handed entirely to the
    ''' inner dialog.
    ''' </summary>
    Public Overloads Overridable Sub LoadState(ByVal xmlFile As String)
        m_filedialog.LoadState(xmlFile)
    End Sub

    Public Overloads Overridable Sub LoadState(ByVal savedState As DataSet)
        ' The throwOnError flag defaults to False, so the two-argument overload decides whether
        ' bad saved data raises an exception.
        LoadState(savedState, False)
    End Sub

    Public Overloads Overridable Sub LoadState(ByVal savedState As DataSet, ByVal throwOnError As Boolean)
        m_filedialog.LoadState(savedState, throwOnError)
    End Sub

    Public Overloads Overridable Sub LoadState(ByVal savedState As RegistryKey)
        ' Same defaulting as the DataSet overload: the registry key is passed on with throwOnError
        ' False.
        LoadState(savedState, False)
    End Sub

    Public Overloads Overridable Sub LoadState(ByVal savedState As RegistryKey, ByVal throwOnError As Boolean)
        m_filedialog.LoadState(savedState, throwOnError)
    End Sub
End Class

' <summary>
' Provides a SaveFileDialog window similar to Win32's GetSaveFileName
' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class SaveFileDialog
    Inherits Component

    ''' <summary>
    ''' Plain field with no WithEvents, created in the constructor before any property can use it.
    ''' </summary>
    Private m_filedialog As FileDialog

    <Description("Filters the filetypes shown in the dialog"), _
     Category("Behavior"), _
     DefaultValue("")> _
    Public Property Filter() As String
        Get
            Return m_filedialog.Filter
        End Get
        Set(ByVal Value As String)
            m_filedialog.Filter = Value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(-1), _
    Description("Zero-based index for the selected filter")> _
    Public Property SelectedFilterIndex() As Integer
        Get
            Return m_filedialog.SelectedFilterIndex
        End Get
        Set(ByVal Value As Integer)
            m_filedialog.SelectedFilterIndex = Value
        End Set
    End Property

    <Browsable(False), _
    Description("The selected file name from the Dialog")> _
    Public ReadOnly Property FileName() As String
        Get
            ' The save component exposes a single name only. There are no FileNames or
            ' selected-item members here.
            Return m_filedialog.FileName
        End Get
    End Property

    ' <summary>The starting directory for the dialog.</summary>
    <DefaultValue(GetType(ExpTree.StartDir), "None"), Description("The startup folder for the dialog."), _
    Category("Behavior")> _
    Public Property StartUpDirectory() As ExpTree.StartDir
        Get
            Return m_filedialog.StartUpDirectory
        End Get
        Set(ByVal Value As ExpTree.StartDir)
            m_filedialog.StartUpDirectory = Value
        End Set
    End Property

    ' <summary>The root directory for the dialog.</summary>
    <Category("Behavior"), DefaultValue(GetType(ExpTree.StartDir), "None"), _
    Description("The root folder for the dialog.")> _
    Public Property RootDirectory() As ExpTree.StartDir
        Get
            Return m_filedialog.RootDirectory
        End Get
        Set(ByVal Value As ExpTree.StartDir)
            m_filedialog.RootDirectory = Value
        End Set
    End Property

    <DefaultValue(False), Category("Behavior"), _
    Description("Controls whether the dialog will always be the top window - use with TopMost Forms")> _
    Public Property TopMost() As Boolean
        Get
            Return m_filedialog.TopMost
        End Get
        Set(ByVal Value As Boolean)
            m_filedialog.TopMost = Value
        End Set
    End Property

    <Category("Behavior"), Description("Add hidden files to the dialog."), _
    DefaultValue(True)> _
    Public Property ShowHiddenFiles() As Boolean
        Get
            Return m_filedialog.ShowHiddenFiles
        End Get
        Set(ByVal Value As Boolean)
            m_filedialog.ShowHiddenFiles = Value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), _
        Description("Whether to append a file extension if none is given. This will append the first extension in the active filter array.")> _
    Public Property Append() As Boolean
        Get
            ' Forwarded unchanged. According to its description, when True a missing extension is
            ' taken from the first extension of the active filter.
            Return m_filedialog.Append
        End Get
        Set(ByVal Value As Boolean)
            m_filedialog.Append = Value
        End Set
    End Property

    <Category("Behavior"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public ReadOnly Property Columns() As ExpList.ExpListColumnCollection
        Get
            ' Like the open component, this returns the inner browser's collection, so
            ' designer-added columns go straight into that list.
            Return m_filedialog.browser.Columns
        End Get
    End Property

    <Category("Appearance"), DefaultValue(GetType(ExpListView), "LargeIcon"), DisplayName("View"), EditorBrowsable(EditorBrowsableState.Never), _
     Description("Gets or sets the current view for the dialog")> _
    Public Property ViewStyle() As ExpListView
        Get
            Return m_filedialog.browser.View
        End Get
        Set(ByVal Value As ExpListView)
            m_filedialog.browser.View = Value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), _
    Description("Allow the user to change the available columns by activating the ColumnHeaderContextMenu.")> _
    Public Property AllowColumnChanges() As Boolean
        Get
            ' As in the open component, this and the following three properties act on the inner
            ' dialog's browser member rather than on the dialog itself.
            Return m_filedialog.browser.AllowColumnChanges
        End Get
        Set(ByVal value As Boolean)
            m_filedialog.browser.AllowColumnChanges = value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), _
    Description("Allow the user to rename files and folders.")> _
    Public Property AllowRename() As Boolean
        Get
            Return m_filedialog.browser.AllowRename
        End Get
        Set(ByVal value As Boolean)
            m_filedialog.browser.AllowRename = value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), _
    Description("Allow the user to create new folders.")> _
    Public Property AllowNewFolders() As Boolean
        Get
            Return m_filedialog.browser.AllowNewFolders
        End Get
        Set(ByVal value As Boolean)
            m_filedialog.browser.AllowNewFolders = value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True), _
    Description("Determines whether ExpList columns can be reordered by the user.")> _
    Public Property AllowColumnReorder() As Boolean
        Get
            Return m_filedialog.browser.AllowColumnReorder
        End Get
        Set(ByVal value As Boolean)
            m_filedialog.browser.AllowColumnReorder = value
        End Set
    End Property

    ' <summary>Determines where the dialog window is originally placed.</summary>
    ' <value>This property can be set to any of the pre-defined <see cref="FormStartPosition"/> values.
    ' CenterScreen is the default value.</value>
    <Category("Options"), _
       Description("Initial location for the dialog")> _
    Public Property StartLocation() As FormStartPosition
        Get
            ' Passed through to the inner StartPosition unchanged.
            Return m_filedialog.StartPosition
        End Get
        Set(ByVal value As FormStartPosition)
            m_filedialog.StartPosition = value
        End Set
    End Property

    '<summary>Designer-only ctor that automatically adds the object to the container</summary> 
    Public Sub New(ByVal Container As IContainer)
        ' The chained constructor runs first so the inner dialog exists before Container.Add
        ' registers this component for disposal.
        Me.New()
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        ' These have to be instance data since none of these are static
        m_filedialog = New FileDialog()

        ' This call is required by the Component Designer.
        InitializeComponent()

        ' Assigned once after designer initialization, which fixes this instance as a save dialog.
        m_filedialog.Type = DialogType.Save
    End Sub

    ' Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. MyBase.Dispose is then
        ' called on both paths.
        If disposing Then
            ' Conditionally release managed resources
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Always Release Unmanaged Resources
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Public Function ShowDialog() As DialogResult
        ' Returns the inner dialog's result unchanged. FileName is read from the same inner dialog
        ' afterwards.
        Return m_filedialog.ShowDialog()
    End Function

    Public Sub SaveState(ByVal xmlFile As String)
        Dim dSet As DataSet
        ' Calls the parameterless SaveState to get the DataSet, then writes it to the path given.
        dSet = SaveState()
        dSet.WriteXml(xmlFile)
    End Sub

    Public Function SaveState() As DataSet
        Return m_filedialog.SaveState()
    End Function

    Public Sub SaveState(ByVal regKey As RegistryKey)
        ' The registry key is passed to the inner dialog as is. Where the values land under it is
        ' decided there.
        m_filedialog.SaveState(regKey)
    End Sub

    Public Overloads Overridable Sub LoadState(ByVal xmlFile As String)
        ' The file path goes directly to the inner dialog, which does its own XML reading.
        m_filedialog.LoadState(xmlFile)
    End Sub

    Public Overloads Overridable Sub LoadState(ByVal savedState As DataSet)
        ' Delegates with throwOnError False, matching the open component's default.
        LoadState(savedState, False)
    End Sub

    Public Overloads Overridable Sub LoadState(ByVal savedState As DataSet, ByVal throwOnError As Boolean)
        m_filedialog.LoadState(savedState, throwOnError)
    End Sub

    Public Overloads Overridable Sub LoadState(ByVal savedState As RegistryKey)
        ' Registry loading also defaults to not throwing on error.
        LoadState(savedState, False)
    End Sub

    Public Overloads Overridable Sub LoadState(ByVal savedState As RegistryKey, ByVal throwOnError As Boolean)
        ' Both the flag and the key go unchanged to the inner dialog's LoadState.
        m_filedialog.LoadState(savedState, throwOnError)
    End Sub
End Class
