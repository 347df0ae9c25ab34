Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ControlStrings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ExplorerControls.ControlStrings", GetType(ControlStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ooops :).
        '''</summary>
        Friend Shared ReadOnly Property _Error() As String
            Get
                Return ResourceManager.GetString("_Error", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to NEW.
        '''</summary>
        Friend Shared ReadOnly Property _New() As String
            Get
                Return ResourceManager.GetString("_New", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Add.
        '''</summary>
        Friend Shared ReadOnly Property Add() As String
            Get
                Return ResourceManager.GetString("Add", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A long time ago.
        '''</summary>
        Friend Shared ReadOnly Property ALongTimeAgo() As String
            Get
                Return ResourceManager.GetString("ALongTimeAgo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Back.
        '''</summary>
        Friend Shared ReadOnly Property Back() As String
            Get
                Return ResourceManager.GetString("Back", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Browse For Folder.
        '''</summary>
        Friend Shared ReadOnly Property BrowseForFolder() As String
            Get
                Return ResourceManager.GetString("BrowseForFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cancel.
        '''</summary>
        Friend Shared ReadOnly Property Cancel() As String
            Get
                Return ResourceManager.GetString("Cancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Could not create specified new folder..
        '''</summary>
        Friend Shared ReadOnly Property CouldNotCreateFolder() As String
            Get
                Return ResourceManager.GetString("CouldNotCreateFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Date Created.
        '''</summary>
        Friend Shared ReadOnly Property Created() As String
            Get
                Return ResourceManager.GetString("Created", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Created: {0}.
        '''</summary>
        Friend Shared ReadOnly Property CreatedContext() As String
            Get
                Return ResourceManager.GetString("CreatedContext", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Details.
        '''</summary>
        Friend Shared ReadOnly Property Details() As String
            Get
                Return ResourceManager.GetString("Details", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Earlier this month.
        '''</summary>
        Friend Shared ReadOnly Property EarlierThisMonth() As String
            Get
                Return ResourceManager.GetString("EarlierThisMonth", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Earlier this week.
        '''</summary>
        Friend Shared ReadOnly Property EarlierThisWeek() As String
            Get
                Return ResourceManager.GetString("EarlierThisWeek", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Earlier this year.
        '''</summary>
        Friend Shared ReadOnly Property EarlierThisYear() As String
            Get
                Return ResourceManager.GetString("EarlierThisYear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enter a new folder name..
        '''</summary>
        Friend Shared ReadOnly Property EnterFolderName() As String
            Get
                Return ResourceManager.GetString("EnterFolderName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to File name.
        '''</summary>
        Friend Shared ReadOnly Property FileName() As String
            Get
                Return ResourceManager.GetString("FileName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The file &apos;{0}&apos; could not be found..
        '''</summary>
        Friend Shared ReadOnly Property FileNotFound() As String
            Get
                Return ResourceManager.GetString("FileNotFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Files Stored on This Computer.
        '''</summary>
        Friend Shared ReadOnly Property FilesStoredOnThisComputer() As String
            Get
                Return ResourceManager.GetString("FilesStoredOnThisComputer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to File Type.
        '''</summary>
        Friend Shared ReadOnly Property FileType() As String
            Get
                Return ResourceManager.GetString("FileType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder.
        '''</summary>
        Friend Shared ReadOnly Property Folder() As String
            Get
                Return ResourceManager.GetString("Folder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Forward.
        '''</summary>
        Friend Shared ReadOnly Property Foward() As String
            Get
                Return ResourceManager.GetString("Foward", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gigantic.
        '''</summary>
        Friend Shared ReadOnly Property Gigantic() As String
            Get
                Return ResourceManager.GetString("Gigantic", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Huge.
        '''</summary>
        Friend Shared ReadOnly Property Huge() As String
            Get
                Return ResourceManager.GetString("Huge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Icons.
        '''</summary>
        Friend Shared ReadOnly Property Icons() As String
            Get
                Return ResourceManager.GetString("Icons", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Large.
        '''</summary>
        Friend Shared ReadOnly Property Large() As String
            Get
                Return ResourceManager.GetString("Large", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last month.
        '''</summary>
        Friend Shared ReadOnly Property LastMonth() As String
            Get
                Return ResourceManager.GetString("LastMonth", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last week.
        '''</summary>
        Friend Shared ReadOnly Property LastWeek() As String
            Get
                Return ResourceManager.GetString("LastWeek", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last year.
        '''</summary>
        Friend Shared ReadOnly Property LastYear() As String
            Get
                Return ResourceManager.GetString("LastYear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to List.
        '''</summary>
        Friend Shared ReadOnly Property List() As String
            Get
                Return ResourceManager.GetString("List", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Local Disk.
        '''</summary>
        Friend Shared ReadOnly Property LocalDisk() As String
            Get
                Return ResourceManager.GetString("LocalDisk", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Look in.
        '''</summary>
        Friend Shared ReadOnly Property LookIn() As String
            Get
                Return ResourceManager.GetString("LookIn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Medium.
        '''</summary>
        Friend Shared ReadOnly Property Medium() As String
            Get
                Return ResourceManager.GetString("Medium", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Modified.
        '''</summary>
        Friend Shared ReadOnly Property Modified() As String
            Get
                Return ResourceManager.GetString("Modified", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Modified Date: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ModifiedContext() As String
            Get
                Return ResourceManager.GetString("ModifiedContext", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Name.
        '''</summary>
        Friend Shared ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Network Share.
        '''</summary>
        Friend Shared ReadOnly Property NetworkShare() As String
            Get
                Return ResourceManager.GetString("NetworkShare", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to New Folder.
        '''</summary>
        Friend Shared ReadOnly Property NewFolder() As String
            Get
                Return ResourceManager.GetString("NewFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to OK.
        '''</summary>
        Friend Shared ReadOnly Property OK() As String
            Get
                Return ResourceManager.GetString("OK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Open.
        '''</summary>
        Friend Shared ReadOnly Property Open() As String
            Get
                Return ResourceManager.GetString("Open", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Other Files and Folders.
        '''</summary>
        Friend Shared ReadOnly Property Other() As String
            Get
                Return ResourceManager.GetString("Other", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Overwrite.
        '''</summary>
        Friend Shared ReadOnly Property Overwrite() As String
            Get
                Return ResourceManager.GetString("Overwrite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The file {0} already exists. Do you want to overwrite it?.
        '''</summary>
        Friend Shared ReadOnly Property OverwriteText() As String
            Get
                Return ResourceManager.GetString("OverwriteText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Path.
        '''</summary>
        Friend Shared ReadOnly Property Path() As String
            Get
                Return ResourceManager.GetString("Path", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Refresh.
        '''</summary>
        Friend Shared ReadOnly Property Refresh() As String
            Get
                Return ResourceManager.GetString("Refresh", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Removable Disk.
        '''</summary>
        Friend Shared ReadOnly Property Removable() As String
            Get
                Return ResourceManager.GetString("Removable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Remove.
        '''</summary>
        Friend Shared ReadOnly Property Remove() As String
            Get
                Return ResourceManager.GetString("Remove", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to De&amp;lete All.
        '''</summary>
        Friend Shared ReadOnly Property RemoveAll() As String
            Get
                Return ResourceManager.GetString("RemoveAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &amp;Delete.
        '''</summary>
        Friend Shared ReadOnly Property RemoveNS() As String
            Get
                Return ResourceManager.GetString("RemoveNS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save.
        '''</summary>
        Friend Shared ReadOnly Property Save() As String
            Get
                Return ResourceManager.GetString("Save", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save in.
        '''</summary>
        Friend Shared ReadOnly Property SaveIn() As String
            Get
                Return ResourceManager.GetString("SaveIn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cu&amp;t.
        '''</summary>
        Friend Shared ReadOnly Property SaveNS() As String
            Get
                Return ResourceManager.GetString("SaveNS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select &amp;All.
        '''</summary>
        Friend Shared ReadOnly Property SelectAll() As String
            Get
                Return ResourceManager.GetString("SelectAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show in groups.
        '''</summary>
        Friend Shared ReadOnly Property ShowInGroups() As String
            Get
                Return ResourceManager.GetString("ShowInGroups", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Size.
        '''</summary>
        Friend Shared ReadOnly Property Size() As String
            Get
                Return ResourceManager.GetString("Size", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Small.
        '''</summary>
        Friend Shared ReadOnly Property Small() As String
            Get
                Return ResourceManager.GetString("Small", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sort by.
        '''</summary>
        Friend Shared ReadOnly Property SortBy() As String
            Get
                Return ResourceManager.GetString("SortBy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Thumbnails.
        '''</summary>
        Friend Shared ReadOnly Property Thumbnails() As String
            Get
                Return ResourceManager.GetString("Thumbnails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tiles.
        '''</summary>
        Friend Shared ReadOnly Property Tiles() As String
            Get
                Return ResourceManager.GetString("Tiles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tiny.
        '''</summary>
        Friend Shared ReadOnly Property Tiny() As String
            Get
                Return ResourceManager.GetString("Tiny", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Today.
        '''</summary>
        Friend Shared ReadOnly Property Today() As String
            Get
                Return ResourceManager.GetString("Today", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Two days ago.
        '''</summary>
        Friend Shared ReadOnly Property TwoDaysAgo() As String
            Get
                Return ResourceManager.GetString("TwoDaysAgo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Two months ago.
        '''</summary>
        Friend Shared ReadOnly Property TwoMonthsAgo() As String
            Get
                Return ResourceManager.GetString("TwoMonthsAgo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Two weeks ago.
        '''</summary>
        Friend Shared ReadOnly Property TwoWeeksAgo() As String
            Get
                Return ResourceManager.GetString("TwoWeeksAgo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Two years ago.
        '''</summary>
        Friend Shared ReadOnly Property TwoYearsAgo() As String
            Get
                Return ResourceManager.GetString("TwoYearsAgo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Type.
        '''</summary>
        Friend Shared ReadOnly Property Type() As String
            Get
                Return ResourceManager.GetString("Type", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Unspecified.
        '''</summary>
        Friend Shared ReadOnly Property Unspecified() As String
            Get
                Return ResourceManager.GetString("Unspecified", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Up one level.
        '''</summary>
        Friend Shared ReadOnly Property UpOne() As String
            Get
                Return ResourceManager.GetString("UpOne", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Verify.
        '''</summary>
        Friend Shared ReadOnly Property Verify() As String
            Get
                Return ResourceManager.GetString("Verify", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to View.
        '''</summary>
        Friend Shared ReadOnly Property View() As String
            Get
                Return ResourceManager.GetString("View", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Yesterday.
        '''</summary>
        Friend Shared ReadOnly Property Yesterday() As String
            Get
                Return ResourceManager.GetString("Yesterday", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 0.
        '''</summary>
        Friend Shared ReadOnly Property Zero() As String
            Get
                Return ResourceManager.GetString("Zero", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
