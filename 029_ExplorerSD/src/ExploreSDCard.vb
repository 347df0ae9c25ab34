' Displays an SD card's folder listing in a list view and turns user actions into events for a
' host that does the actual card access. Navigation happens in two phases: item activation, UpOne
' and GoHome record the target in m_selectedDir and raise ItemActivate, then the host calls
' AddItems once per entry and ShowItems to put the buffered items into the view. The first
' AddItems call after a navigation applies m_selectedDir to txtPath, whose text is the SDCARD
' prefix followed by a slash-separated path. Relative card paths are obtained by stripping that
' prefix and its slash. Renames, deletes, refreshes and drops are not carried out here; they are
' raised as RenameOrMoveFile, Delete, RefreshSDCard and DragDrop.
Imports ExplorerControls
Imports Materiel

Public Class ExploreSDCard

#Region "Private"
    Private m_backList As ArrayList = New ArrayList
    Private m_fowardList As ArrayList = New ArrayList
    Private m_navigate As Boolean = False
    ''' <summary>
    ''' Type-ahead buffer: KeyDown appends typed characters, and the tmrResetRecherche tick empties
    ''' it.
    ''' </summary>
    Private findFile As String = ""
    ''' <summary>
    ''' Pending navigation target (a folder name, "..", "." or the trimmed root name). AddItems
    ''' consumes it on its first entry and then resets it to "".
    ''' </summary>
    Private m_selectedDir As String = ""

    ''' <summary>
    ''' Root prefix shown in txtPath, leading spaces included. Path code removes SDCARD.Length + 1
    ''' characters to drop the prefix and the slash after it.
    ''' </summary>
    Private Const SDCARD As String = "      SDCard"
#End Region

#Region "Evénements"
    Public Event ItemActivate As Windows.Forms.ListViewItemSelectionChangedEventHandler
    Public Event RefreshSDCard As EventHandler
    Public Event Delete As EventHandler
    Public Event RenameOrMoveFile As RenameOrMoveFileEventArgs.RenameOrMoveFileEventHandler
#End Region

    Public Sub New()
        InitializeComponent()
        cmdHome.Image = My.Resources.Images.home
        cmdUpOne.Image = My.Resources.Images.upOne
        cmdRefresh.Image = My.Resources.Images.refreshVert
        Init()
        AddHandler lsvSDCard.MouseDown, AddressOf lsvSDCard_MouseDown
    End Sub

#Region "Propriétés"
    Private _currentDir As String = "."

    Public Property [AllowDrop]() As Boolean
        Get
            Return lsvSDCard.AllowDrop
        End Get
        Set(ByVal value As Boolean)
            Me.lsvSDCard.AllowDrop = value
        End Set
    End Property

    ''' <summary>
    ''' Converts the displayed path to a card-relative one: "" stays "", the bare prefix gives ".",
    ''' and "      SDCard/music/rock" gives "music/rock".
    ''' </summary>
    Public ReadOnly Property CurrentDir() As String
        Get
            Dim res As String = txtPath.Text
            If res <> "" Then
                If (res.Equals(SDCARD)) Then
                    res = "."
                Else
                    res = res.Substring(SDCARD.Length + 1)
                End If
            End If
            Return res
        End Get
    End Property

    Public Property LstView() As ListView
        Get
            Return _lstView
        End Get
        Set(ByVal value As ListView)
            _lstView = value
        End Set
    End Property
    Private _lstView As ListView

    Private _selectFiles As List(Of Materiel.FichierInfos)
    ''' <summary>
    ''' Rebuilds the cached list from the current selection on every read, so RemoveSelectFiles acts
    ''' on the list from the last read. Each item's Tag must hold a FichierInfos.
    ''' </summary>
    Public ReadOnly Property SelectFiles() As List(Of Materiel.FichierInfos)
        Get
            Try
                _selectFiles = New List(Of Materiel.FichierInfos)
                If lsvSDCard.SelectedItems.Count > 0 Then
                    For Each item As ListViewItem In lsvSDCard.SelectedItems
                        Dim fi As Materiel.FichierInfos = CType(item.Tag, Materiel.FichierInfos)
                        _selectFiles.Add(fi)
                    Next
                End If
            Catch ex As Exception
                Console.WriteLine("[SelectFiles] " + ex.Message)
            End Try
            Return _selectFiles
        End Get
    End Property

#End Region


#Region "Méthodes Privés"
    Private Sub ExploreSDCard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _selectFiles = New List(Of Materiel.FichierInfos)
        ' Assumes a ContextMenuStrip is already assigned when the control loads, since its Opening
        ' event is hooked here.
        AddHandler Me.ContextMenuStrip.Opening, AddressOf Me.ContextMenu_Opening
    End Sub

    Private Sub lsvSDCard_AfterLabelEdit(ByVal sender As Object, ByVal e As LabelEditEventArgs) Handles lsvSDCard.AfterLabelEdit
        Try
            If (Me.lsvSDCard.SelectedItems.Count > 0) AndAlso (Not e.Label Is Nothing) Then
                ' The edited item is the first selected one, so the old full path comes from its
                ' Tag.
                Dim ipath As String = CType(lsvSDCard.SelectedItems(0).Tag, Materiel.FichierInfos).FullPath

                ' Cancels the edit when the new name has more than one dot or any space, or when
                ' the item is not a file.
                If e.Label.Split(".".ToCharArray()).Length > 2 OrElse e.Label.Split(" ".ToCharArray()).Length > 1 OrElse CType(lsvSDCard.SelectedItems(0).Tag, Materiel.FichierInfos).Attribut <> Materiel.FichierInfos.Attrib.Fichier Then e.CancelEdit = True : Exit Sub
                For Each c As Char In CType(e.Label.ToCharArray, Char())
                    ' By ASCII code, only '.', digits, A-Z, a-z and '_' are accepted; any other
                    ' character cancels the edit.
                    If Asc(c) < 46 OrElse Asc(c) = 47 OrElse Asc(c) = 45 OrElse (Asc(c) > 122) OrElse (Asc(c) > 57 AndAlso Asc(c) < 65) OrElse (Asc(c) > 90 AndAlso Asc(c) < 97 AndAlso Asc(c) <> 95) Then e.CancelEdit = True : Exit Sub
                Next
                ' Keeps the old folder and swaps the name, e.g. "music/a.mp3" renamed to "b.mp3"
                ' gives "music" + "/" + "b.mp3". A root file "a.mp3" has an empty folder part and
                ' no slash, giving just "b.mp3".
                Dim newPath As String = System.IO.Path.GetDirectoryName(ipath).Replace("\", "/")

                newPath &= IIf(ipath.IndexOf("/") >= 0, "/", "")
                newPath &= e.Label
                ' An unchanged name produces the same path, so no event is raised.
                If Not (ipath.Equals(newPath)) Then
                    Me.OnRenameOrMoveFile(New RenameOrMoveFileEventArgs(CType(lsvSDCard.SelectedItems(0).Tag, FichierInfos).FullPath, newPath))
                    ' The Tag is replaced so later renames and drags use the new path.
                    lsvSDCard.Items(e.Item).Tag = New FichierInfos(newPath, FichierInfos.Attrib.Fichier)
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

    End Sub

    Private Sub lsvSDCard_BeforeLabelEdit(ByVal sender As Object, ByVal e As LabelEditEventArgs) Handles lsvSDCard.BeforeLabelEdit
        ' Only files may be renamed; folders, "..", and the root item are blocked before editing
        ' starts.
        If (Me.lsvSDCard.SelectedItems.Count > 0) AndAlso (CType(Me.lsvSDCard.SelectedItems(0).Tag, Materiel.FichierInfos).Attribut <> FichierInfos.Attrib.Fichier) Then
            e.CancelEdit = True
        End If
    End Sub

    Private Sub lsvSDCard_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lsvSDCard.KeyDown
        ' Ctrl+A selects only files and leaves folders unselected.
        If Control.ModifierKeys = Keys.Control AndAlso e.KeyCode = Keys.A Then

            For Each item As ListViewItem In Me.lsvSDCard.Items
                Dim fichier As Materiel.FichierInfos = CType(item.Tag, Materiel.FichierInfos)

                If fichier.Attribut = Materiel.FichierInfos.Attrib.Fichier Then
                    item.Selected = True
                End If
            Next
        ElseIf e.KeyCode = Keys.Delete Then
            OnDelete()
        ElseIf e.KeyCode = Keys.F2 Then
            EditLabel()
        ElseIf e.KeyCode = Keys.F5 Then
            OnRefreshSDCard()
        Else
            ' Any other key extends the type-ahead buffer and restarts the reset timer.
            findFile += Chr(e.KeyValue)
            Me.lsvSDCard.Items.Find(findFile, False)
            tmrResetRecherche.Start()
        End If
    End Sub

    Private Sub tmrReboot_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrReboot.Tick
        ' One-shot timer: re-enables the control, which Init leaves disabled when the list already
        ' had items.
        Me.tmrReboot.Stop()
        Me.Enabled = True
    End Sub

    Private Sub lsvSDCard_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvSDCard.ColumnClick
        ' Determine whether the column is the same as the last column clicked.
        If e.Column <> sortColumn Then
            ' Set the sort column to the new column.
            sortColumn = e.Column
            ' Set the sort order to the default ascending order.
            lsvSDCard.Sorting = System.Windows.Forms.SortOrder.Ascending
        Else
            ' The new column is the same as the last column sorted.
            ' Reverse the current sort order.
            If lsvSDCard.Sorting = System.Windows.Forms.SortOrder.Ascending Then
                lsvSDCard.Sorting = System.Windows.Forms.SortOrder.Descending
            Else
                lsvSDCard.Sorting = System.Windows.Forms.SortOrder.Ascending
            End If
        End If

        ' Sorts with the newly chosen order before the comparer for the clicked column is
        ' installed.
        Me.lsvSDCard.Sort()

        ' Set the ListViewItemSorter property to a new ListViewItemComparer
        ' object. Setting this property immediately sorts the ListView using the
        ' ListViewItemComparer object.
        If e.Column = 1 Then
            lsvSDCard.ListViewItemSorter = New ListViewItemComparer(e.Column, GetType(Integer), lsvSDCard.Sorting)
        ElseIf e.Column = 3 Then
            lsvSDCard.ListViewItemSorter = New ListViewItemComparer(e.Column, GetType(Date), lsvSDCard.Sorting)
        Else
            lsvSDCard.ListViewItemSorter = New ListViewItemComparer(e.Column, GetType(String), lsvSDCard.Sorting)
        End If
    End Sub

    Private Sub ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim fichier As Materiel.FichierInfos = Nothing
        ' True when at least one item is selected.
        Dim fichier_trouve As Boolean = ((Me.lsvSDCard.SelectedItems Is Nothing OrElse Me.lsvSDCard.SelectedItems.Count <= 0) = False)
        If fichier_trouve Then fichier = CType(Me.lsvSDCard.SelectedItems(0).Tag, Materiel.FichierInfos)
        For Each item As ToolStripItem In Me.ContextMenuStrip.Items
            ' An empty path means no card listing has been shown yet, so every menu entry is
            ' disabled. A selected file enables all entries. A real folder allows only refresh,
            ' delete and new folder. Anything else allows only refresh and new folder.
            If Me.txtPath.Text.Length = 0 Then
                item.Enabled = False
            ElseIf fichier_trouve AndAlso fichier.Attribut = Materiel.FichierInfos.Attrib.Fichier Then
                item.Enabled = True
            ElseIf fichier_trouve AndAlso fichier.Attribut = Materiel.FichierInfos.Attrib.Repertoire AndAlso (fichier.Name.Equals("..") = False) AndAlso (fichier.Name.Equals(".") = False) Then
                item.Enabled = (item.Name = "mnuRemoteActualiser" OrElse item.Name = "mnuRemoteDelete" OrElse item.Name = "mnuRemoteMakeDir")
            Else
                item.Enabled = (item.Name = "mnuRemoteActualiser" OrElse item.Name = "mnuRemoteMakeDir")
            End If
        Next item
    End Sub

    Private Sub lsvSDCard_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lsvSDCard.DoubleClick
        ' A double-click goes through the same path as item activation.
        Me.lsvSDCard_ItemActivate(Me.lsvSDCard, Nothing)
    End Sub

    Private Sub lsvSDCard_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles lsvSDCard.GiveFeedback
    End Sub

    Private Sub lsvSDCard_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvSDCard.ItemActivate
        If lsvSDCard.SelectedItems.Count > 0 Then
            Dim fichier As Materiel.FichierInfos = CType(lsvSDCard.SelectedItems(0).Tag, Materiel.FichierInfos)
            If (fichier.Attribut = Materiel.FichierInfos.Attrib.Repertoire) Then
                ' Remembers the folder name so that the next AddItems call appends it to txtPath.
                m_selectedDir = fichier.Name
            End If
            ' Raised with the selected item; the host decides what to list for it.
            OnItemActivate(New ListViewItemSelectionChangedEventArgs(Me.lsvSDCard.SelectedItems(0), Me.lsvSDCard.SelectedItems(0).Index, True))
        End If
    End Sub

    Private Sub cmdHome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHome.Click
        GoHome()
    End Sub

    Private Sub cmdUpOne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpOne.Click
        UpOne()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        RefreshBrowser()
    End Sub

    Private Sub txtPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged
        CheckButtons()
    End Sub

    Private Sub lsvSDCard_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles lsvSDCard.DragEnter
        If Me.lsvSDCard.AllowDrop Then
            ' When dropping is allowed, Windows file drops and ExpListItem objects are accepted as
            ' copies, and anything else is refused.
            If e.Data.GetDataPresent(DataFormats.FileDrop) OrElse e.Data.GetDataPresent(GetType(ExpListItem)) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    Private Sub lsvSDCard_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles lsvSDCard.DragDrop
        ' Forwards the drop to the control's own DragDrop event so the host handles the transfer.
        Me.OnDragDrop(e)
    End Sub

    Private dragStartPoint As Point

    Private Sub lsvSDCard_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lsvSDCard.MouseMove
        ' A drag starts only after the left button has moved farther than the system drag size
        ' from dragStartPoint while dragStart is set. MouseUp clears dragStart.
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso dragStart Then
            If Math.Abs(e.Location.X - dragStartPoint.X) > SystemInformation.DragSize.Width OrElse Math.Abs(e.Location.Y - dragStartPoint.Y) > SystemInformation.DragSize.Height Then
                Dim myIcon As Bitmap = imgListSDCard.Images("file")
                Dim selectedItems As List(Of Materiel.FichierInfos) = Me.SelectFiles
                If (selectedItems.Count > 0) Then
                    Cursor.Current = New Cursor(myIcon.GetHicon())
                    ' The drag data is a fresh List(Of FichierInfos) of the selected entries,
                    ' offered as either move or copy.
                    lsvSDCard.DoDragDrop(Me.SelectFiles(), DragDropEffects.Move Or DragDropEffects.Copy)
                End If
            End If
        End If
    End Sub

    Private dragStart As Boolean = False
    Private Sub lsvSDCard_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lsvSDCard.MouseUp
        If dragStart Then dragStart = False
    End Sub

#End Region

#Region "Méthodes Public"
    Private sortColumn As Integer = -1
    Private Sub CheckButtons()
        ' Up is disabled at the root and before any listing; Refresh is disabled only before any
        ' listing.
        cmdUpOne.Enabled = Not ((Me.txtPath.Text = "") OrElse (Me.txtPath.Text = SDCARD))
        cmdRefresh.Enabled = Not (Me.txtPath.Text = "")
    End Sub
    ''' <summary>
    ''' Requires txtPath to be below the root, which CheckButtons enforces by disabling cmdUpOne
    ''' there.
    ''' </summary>
    Public Sub UpOne()
        Dim tmp As String = txtPath.Text

        ' "      SDCard/music/rock" gives "      SDCard\music", which becomes "music". One level
        ' below the root, it gives the bare prefix, which becomes ".".
        tmp = System.IO.Path.GetDirectoryName(tmp)
        tmp = tmp.Replace("\", "/")
        If tmp.Equals(SDCARD) Then
            tmp = "."
        Else
            tmp = tmp.Substring(SDCARD.Length + 1)
        End If
        ' The item belongs to no list view, so its Index is -1. Only its Tag carries the target
        ' path.
        Dim item As ListViewItem = New ListViewItem()

        item.Tag = New Materiel.FichierInfos(tmp, Materiel.FichierInfos.Attrib.Repertoire)

        ' ".." tells AddItems to set txtPath to its parent.
        m_selectedDir = ".."
        Me.OnItemActivate(New ListViewItemSelectionChangedEventArgs(item, item.Index, True))
    End Sub

    Public Sub EditLabel()
        ' Assumes at least one item is selected; only files enter edit mode.
        If (CType(lsvSDCard.SelectedItems(0).Tag, Materiel.FichierInfos)).Attribut = Materiel.FichierInfos.Attrib.Fichier Then
            lsvSDCard.SelectedItems(0).BeginEdit()
        End If
    End Sub

    Private nbFolders As Integer = 0
    Private listItems As New List(Of ListViewItem)
    ''' <summary>
    ''' Replaces the view's contents with the items buffered by AddItems and empties the buffer.
    ''' nbFolders is reset for the next listing while the count label keeps its last text.
    ''' </summary>
    Public Sub ShowItems()
        nbFolders = 0
        lsvSDCard.Items.Clear()
        lsvSDCard.Items.AddRange(listItems.ToArray())
        listItems.Clear()
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Called once per entry of a listing. It buffers a list item with its Tag set to the entry and
    ''' updates the count label; ShowItems must follow to display the buffered items. The "." entry
    ''' is never buffered.
    ''' </summary>
    Public Sub AddItems(ByVal fi As Materiel.FichierInfos)
        Dim iitem As ListViewItem = Nothing
        Dim subItems As ListViewItem.ListViewSubItem() = Nothing

        Try
            If Not fi.Name = "." Then
                ' Applies the pending navigation only on the first entry, since m_selectedDir is
                ' cleared right after.
                If m_selectedDir.Equals("") = False Then
                    Dim ipath As String = m_selectedDir.Trim()

                    If ipath = ".." Then
                        ' Parent of the displayed path, with slashes restored.
                        ipath = System.IO.Path.GetDirectoryName(Me.txtPath.Text)
                        Me.txtPath.Text = ipath.Replace("\", "/")
                    ElseIf (ipath.Equals(SDCARD.Trim) OrElse ipath.Equals(".")) Then
                        Me.txtPath.Text = SDCARD
                    Else
                        Me.txtPath.Text &= "/" & ipath
                    End If
                    m_selectedDir = ""
                End If
                ' Fills FullPath relative to the card root. Under "      SDCard/music", "a.mp3"
                ' becomes "music/a.mp3" and ".." becomes ".". At the root, the name alone is used.
                If (Me.txtPath.Text.Equals(SDCARD)) Then
                    fi.FullPath = fi.Name
                Else
                    Dim ipath As String = Me.txtPath.Text

                    If fi.Name = ".." Then
                        ipath = System.IO.Path.GetDirectoryName(ipath)
                        If (ipath.Equals(SDCARD) OrElse Me.txtPath.Text = "") Then
                            fi.FullPath = "."
                        Else
                            fi.FullPath = ipath.Replace("\", "/").Substring(SDCARD.Length + 1)
                        End If
                    Else
                        fi.FullPath = ipath.Substring(SDCARD.Length + 1) & "/" & fi.Name
                    End If
                End If
                If (fi.Attribut = Materiel.FichierInfos.Attrib.Repertoire) Then
                    ' ".." is shown as a folder but is not counted in nbFolders.
                    nbFolders += IIf(fi.Name.Equals(".."), 0, 1)
                    Me.imgSD.Visible = True
                    iitem = New ListViewItem(fi.Name, "folder")

                    ' Folder columns are: empty size, a type label (blank for ".."), and the
                    ' modification date.
                    subItems = New ListViewItem.ListViewSubItem() {New ListViewItem.ListViewSubItem(), _
                    New ListViewItem.ListViewSubItem(iitem, IIf(fi.Name.Equals(".."), "", "Dossier de fichiers")), _
                    New ListViewItem.ListViewSubItem(iitem, fi.DateModif.ToString())}
                End If
                If (fi.Attribut = Materiel.FichierInfos.Attrib.Fichier) Then
                    iitem = New ListViewItem(fi.Name, "file")
                    ' File columns are: formatted size, "Fichier" followed by the lowercased
                    ' extension, and the modification date.
                    subItems = New ListViewItem.ListViewSubItem() {New ListViewItem.ListViewSubItem(iitem, CShItem.GetTextSize(fi.Size)), _
                    New ListViewItem.ListViewSubItem(iitem, "Fichier " & System.IO.Path.GetExtension(fi.Name).ToLower()), _
                    New ListViewItem.ListViewSubItem(iitem, fi.DateModif.ToString())}
                End If
            End If
            If (iitem IsNot Nothing) Then
                iitem.SubItems.AddRange(subItems)
                iitem.Tag = fi
                listItems.Add(iitem)
            End If
            ' Example: ".." plus two files and no folders gives 3 - 0 - 1 = 2, shown as "2
            ' fichiers et 0 dossier". The label is refreshed on each call, so it updates while
            ' items are still buffered.
            Dim count As Integer = listItems.Count - nbFolders - IIf(nbFolders = 0, 1, 0)
            Me.lblNbElements.Text = String.Format("{0} fichier{1} et {2} dossier{3}", count, IIf(count > 1, "s", ""), nbFolders, IIf(nbFolders > 1, "s", ""))
            Me.lblNbElements.Refresh()
        Catch ex As Exception
            Console.WriteLine("[AddItems] " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the view and the counter but not the AddItems buffer.
    ''' </summary>
    Public Sub ClearItems()
        Me.lsvSDCard.Items.Clear()
        Me.lblNbElements.Text = "0 fichier"
        nbFolders = 0
    End Sub

    ''' <summary>
    ''' Matches folder names case-insensitively among the items currently displayed, not the
    ''' buffered ones.
    ''' </summary>
    Public Function DirExists(ByVal Dir As String) As Boolean
        For Each item As ListViewItem In Me.lsvSDCard.Items
            Dim fichier As FichierInfos = CType(item.Tag, FichierInfos)

            If fichier.Attribut = Materiel.FichierInfos.Attrib.Repertoire Then
                If Dir.ToUpper().Equals(fichier.Name.ToUpper()) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    Public Sub GoHome()
        Dim item As ListViewItem = New ListViewItem()
        item.Tag = New Materiel.FichierInfos(".", Materiel.FichierInfos.Attrib.Repertoire)
        Me.imgSD.Visible = False
        ' The trimmed root name makes AddItems set txtPath to the bare prefix.
        m_selectedDir = SDCARD.Trim()
        OnItemActivate(New ListViewItemSelectionChangedEventArgs(item, item.Index, True))
    End Sub

    Public Sub Init()
        ' The control stays enabled only if the list was already empty; otherwise the tmrReboot
        ' tick re-enables it.
        Me.Enabled = Me.lsvSDCard.Items.Count = 0
        lsvSDCard.Items.Clear()
        txtPath.Clear()
        imgSD.Visible = False
        Me.lblNbElements.Text = "0 fichier"
        nbFolders = 0
        ' Shows a single root entry tagged as folder ".". With txtPath empty, the menu entries and
        ' Up/Refresh are disabled until the first listing arrives.
        lsvSDCard.Items.Add(New ListViewItem("SDCard", 0))
        lsvSDCard.Items(lsvSDCard.Items.Count - 1).Tag = New Materiel.FichierInfos(".", Materiel.FichierInfos.Attrib.Repertoire)
        CheckButtons()
    End Sub

    Public Sub RefreshBrowser()
        OnRefreshSDCard()
    End Sub

    Public Sub RemoveItem(ByVal fileName As String)
        Dim listeViewItems As ListViewItem() = lsvSDCard.Items.Find(fileName, True)
    End Sub

    ''' <summary>
    ''' Deselects the index-th selected item and drops the same index from the cached list built by
    ''' SelectFiles. Any exception is ignored.
    ''' </summary>
    Public Sub RemoveSelectFiles(ByVal index As Integer)
        Try
            If (_selectFiles IsNot Nothing AndAlso _selectFiles.Count > 0) Then
                If lsvSDCard.SelectedItems.Count > 0 Then
                    lsvSDCard.SelectedItems(index).Selected = False
                    _selectFiles.RemoveAt(index)
                End If
            End If
        Catch
        End Try
    End Sub

#End Region

    Protected Sub OnItemActivate(ByVal e As ListViewItemSelectionChangedEventArgs)
        ' The sender passed is the inner list view, not this control.
        RaiseEvent ItemActivate(Me.lsvSDCard, e)
    End Sub

    Protected Sub OnRefreshSDCard()
        RaiseEvent RefreshSDCard(Me, New EventArgs())
    End Sub

    Protected Sub OnDelete()
        RaiseEvent Delete(Me, New EventArgs())
    End Sub

    Protected Sub OnRenameOrMoveFile(ByVal e As RenameOrMoveFileEventArgs)
        RaiseEvent RenameOrMoveFile(Me, e)
    End Sub




    ''' <summary>
    ''' Ends the type-ahead sequence so the next key starts a new search string.
    ''' </summary>
    Private Sub tmrResetRecherche_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrResetRecherche.Tick
        findFile = ""
        tmrResetRecherche.Stop()
    End Sub
End Class
