''' <summary>
''' Contrôle utilisateur autorisant l'exploration de la carte SD.
''' </summary>
''' <remarks></remarks>
Public Class ExploreSDCard

#Region "Components"

    ''' <summary>
    ''' Not read or written anywhere in this class.
    ''' </summary>
    Private m_backList As ArrayList = New ArrayList()
    Private m_fowardList As ArrayList = New ArrayList()

    ''' <summary>
    ''' Not read or written anywhere in this class.
    ''' </summary>
    Private m_navigate As Boolean = False
    ''' <summary>
    ''' Type-ahead buffer. Each unhandled key press appends to it, and the tmrResetRecherche tick
    ''' empties it.
    ''' </summary>
    Private findFile As String = ""
    ''' <summary>
    ''' Pending navigation target. ItemActivate, UpOne and GoHome set it before raising
    ''' ItemActivate. The next AddItems call with a name other than "." uses it to rewrite txtPath,
    ''' then resets it to "".
    ''' </summary>
    Private m_selectedDir As String = ""
    ''' <summary>
    ''' Root label shown in txtPath, leading spaces included. A relative path is obtained by
    ''' dropping SDCARD.Length + 1 characters: the label plus the "/" that follows it.
    ''' </summary>
    Private Const SDCARD As String = "      SDCard"

#End Region

#Region " Evénement "

    ''' <summary>Evénement lorsque l'utilsateur a demandé à explorer un dossier.</summary>
    ''' <remarks></remarks>
    Public Event ItemActivate As ListViewItemSelectionChangedEventHandler

    ''' <summary>Evénement lorsque l'utilsateur a demandé d'actualiser la carte SD.</summary>
    ''' <remarks></remarks>
    Public Event RefreshSDCard As EventHandler

    ''' <summary>Evénement lorsque l'utilisateur a demandé a supprimer un fichier.</summary>
    ''' <remarks></remarks>
    Public Event Delete As EventHandler

    ''' <summary>Evénement lorsque l'utilisateur a demandé à modifier le nom du fichier.</summary>
    ''' <remarks></remarks>
    Public Event RenameOrMoveFile As RenameOrMoveFileEventArgs.RenameOrMoveFileEventHandler
#End Region

#Region "Constructeur"

    Public Sub New()
        InitializeComponent()

        ' Toolbar images are taken from the resources at run time.
        cmdHome.Image = My.Resources.Images.home
        cmdUpOne.Image = My.Resources.Images.upOne
        cmdRefresh.Image = My.Resources.Images.refreshVert

        ' Puts the control in its initial state: only the SDCard entry is listed and the path is
        ' empty.
        Init()
    End Sub

#End Region

#Region "Propriétés"

    ''' <summary>Indique si on autorise le drop.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property AllowDrop() As Boolean
        Get
            Return lsvSDCard.AllowDrop
        End Get
        Set(ByVal value As Boolean)
            lsvSDCard.AllowDrop = value
        End Set
    End Property

    ''' <summary>
    ''' Récupère le dossier actuellement visité.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrentDir() As String
        Get
            ' Turns the displayed path into a path relative to the card. "      SDCard" becomes
            ' ".", and "      SDCard/DCIM/100" becomes "DCIM/100". An empty path is returned as
            ' "".
            Dim dir As String = txtPath.Text

            If dir <> "" Then
                If dir.Equals(SDCARD) Then
                    dir = "."
                Else
                    dir = dir.Substring(SDCARD.Length + 1)
                End If
            End If

            Return dir
        End Get
    End Property

    Private _currentDir As String = "."
    Private _lstView As ListView

    ''' <summary>Récupère ou attribue la ListView.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LstView() As ListView
        Get
            Return _lstView
        End Get
        Set(ByVal value As ListView)
            _lstView = value
        End Set
    End Property

    Private _selectFiles As List(Of Mirozo.Materiel.FichierInfos)

    ''' <summary>Récupère les fichiers sélectionnés.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectFiles() As List(Of Materiel.FichierInfos)
        Get
            Try
                _selectFiles = New List(Of Materiel.FichierInfos)
                If lsvSDCard.SelectedItems.Count > 0 Then
                    Dim fi As Materiel.FichierInfos
                    For Each i As ListViewItem In lsvSDCard.SelectedItems
                        fi = i.Tag
                        _selectFiles.Add(fi)
                    Next
                End If
            Catch ex As Exception
                Console.WriteLine("[SelectFiles] " & ex.Message)
            End Try

            Return _selectFiles
        End Get
    End Property

#End Region

#Region "Evénements du Form"

    Private Sub ExploreSDCard_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _selectFiles = New List(Of Materiel.FichierInfos)
        ' Assumes a ContextMenuStrip is already assigned when the control loads. Menu items are
        ' enabled or disabled each time the menu opens.
        AddHandler Me.ContextMenuStrip.Opening, AddressOf ContextMenu_Opening
    End Sub

#End Region

#Region "Evénements ListView"

    Private Sub lsvSDCard_AfterLabelEdit(ByVal sender As Object, ByVal e As LabelEditEventArgs) Handles lsvSDCard.AfterLabelEdit
        Try
            If lsvSDCard.SelectedItems.Count > 0 AndAlso e.Label IsNot Nothing Then
                Dim dirName As String = CType(lsvSDCard.SelectedItems(0).Tag, Mirozo.Materiel.FichierInfos).FullPath

                ' Rejects a name with more than one dot or any space. Renaming is also refused for
                ' items whose attribute is not 0, matching the BeforeLabelEdit check.
                If e.Label.Split(CType(".", Char)).Length > 2 OrElse e.Label.Split(CType(" ", Char)).Length > 1 OrElse CType(lsvSDCard.SelectedItems(0).Tag, Mirozo.Materiel.FichierInfos).Attribut <> 0 Then
                    e.CancelEdit = True
                    Exit Sub
                End If

                For Each c As Char In e.Label.ToCharArray()
                    ' Only ASCII letters, digits, "." and "_" are allowed. Codes 46 to 122 are
                    ' kept, minus 47 "/", the range 58–64 and the range 91–96 except 95 "_".
                    If Asc(c) < 46 OrElse Asc(c) = 47 OrElse Asc(c) = 45 OrElse Asc(c) > 122 OrElse (Asc(c) > 57 AndAlso Asc(c) < 65) OrElse (Asc(c) > 90 AndAlso Asc(c) < 97 AndAlso Asc(c) <> 95) Then
                        e.CancelEdit = True
                        Exit Sub
                    End If
                Next

                ' Rebuilds the full path in the same folder. "DCIM/old.txt" renamed to "new.txt"
                ' gives "DCIM" + "/" + "new.txt". A root file "old.txt" has no "/", so it gives
                ' just "new.txt".
                Dim dir As String = IO.Path.GetDirectoryName(dirName).Replace("\", "/")
                dir &= IIf(dirName.IndexOf("/") >= 0, "/", "")
                dir &= e.Label

                ' An unchanged name raises no event. Otherwise the host does the rename, and the
                ' item's Tag is replaced with the new path so later edits and drags use it.
                If Not dirName.Equals(dir) Then
                    OnRenameOrMoveFile(New RenameOrMoveFileEventArgs(CType(lsvSDCard.SelectedItems(0).Tag, Mirozo.Materiel.FichierInfos).FullPath, dir))

                    lsvSDCard.Items(e.Item).Tag = New Mirozo.Materiel.FichierInfos(dir, Mirozo.Materiel.FichierInfos.Attrib.File)
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    Private Sub lsvSDCard_BeforeLabelEdit(ByVal sender As Object, ByVal e As LabelEditEventArgs) Handles lsvSDCard.BeforeLabelEdit
        If lsvSDCard.SelectedItems.Count > 0 Then
            ' Blocks in-place editing for any item whose attribute is not 0.
            If CType(lsvSDCard.SelectedItems(0).Tag, Mirozo.Materiel.FichierInfos).Attribut <> 0 Then
                e.CancelEdit = True
            End If
        End If
    End Sub

    Private Sub lsvSDCard_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lsvSDCard.KeyDown
        ' Ctrl alone plus A selects only entries whose attribute is File, so directories stay
        ' unselected. Any extra modifier makes the key fall through to the type-ahead branch.
        If Control.ModifierKeys = Keys.Control AndAlso e.KeyCode = Keys.A Then
            For Each i As ListViewItem In lsvSDCard.Items
                If CType(i.Tag, Mirozo.Materiel.FichierInfos).Attribut = Mirozo.Materiel.FichierInfos.Attrib.File Then i.Selected = True
            Next

        ElseIf e.KeyCode = Keys.Delete Then
            OnDelete()
        ElseIf e.KeyCode = Keys.F2 Then
            EditLabel()
        ElseIf e.KeyCode = Keys.F5 Then
            OnRefreshSDCard()
        Else
            ' Other keys add their key code as a character to the search buffer. Restarting
            ' tmrResetRecherche keeps the buffer alive while typing continues.
            findFile &= Chr(e.KeyValue)
            lsvSDCard.Items.Find(findFile, False)
            tmrResetRecherche.Start()
        End If
    End Sub

    Private Sub tmrReboot_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrReboot.Tick
        tmrReboot.Stop()
        ' Apart from Init, this is the only place in the class that sets Enabled, and it does so
        ' once per timer start.
        Enabled = True
    End Sub

    Private sortColumn As Integer = -1
    Private Sub lsvSDCard_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lsvSDCard.ColumnClick
        ' A new column starts in ascending order. Clicking the same column again toggles between
        ' ascending and descending.
        If e.Column <> sortColumn Then
            sortColumn = e.Column
            lsvSDCard.Sorting = SortOrder.Ascending
        Else
            If lsvSDCard.Sorting = SortOrder.Ascending Then
                lsvSDCard.Sorting = SortOrder.Descending
            Else
                lsvSDCard.Sorting = SortOrder.Ascending
            End If
        End If

        lsvSDCard.Sort()

        ' Column indexes follow the subitems built in AddItems. Column 1 holds the size and is
        ' compared as Integer. Column 3 holds DateModif and is compared as DateTime. The name (0)
        ' and type (2) are compared as strings.
        If e.Column = 1 Then
            lsvSDCard.ListViewItemSorter = New ListViewItemComparer(e.Column, GetType(Integer), lsvSDCard.Sorting)
        ElseIf e.Column = 3 Then
            lsvSDCard.ListViewItemSorter = New ListViewItemComparer(e.Column, GetType(DateTime), lsvSDCard.Sorting)
        Else
            lsvSDCard.ListViewItemSorter = New ListViewItemComparer(e.Column, GetType(String), lsvSDCard.Sorting)
        End If
    End Sub

    Private Sub ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' The first selected item decides the menu state for the whole selection.
        Dim isSelected As Boolean = (lsvSDCard.SelectedItems IsNot Nothing AndAlso lsvSDCard.SelectedItems.Count > 0)
        Dim fi As Mirozo.Materiel.FichierInfos = Nothing
        If isSelected Then fi = lsvSDCard.SelectedItems(0).Tag

        For Each m As ToolStripItem In Me.ContextMenuStrip.Items
            ' With an empty path (the initial SDCard entry), every menu item is disabled.
            If Me.txtPath.Text.Length = 0 Then
                m.Enabled = False
            Else
                ' An item with attribute 0 enables every entry. An item with attribute 1 that is
                ' not "." or ".." enables only refresh, delete and make-dir. Anything else enables
                ' refresh and make-dir.
                If isSelected AndAlso fi.Attribut = 0 Then
                    m.Enabled = True
                ElseIf isSelected AndAlso fi.Attribut = 1 AndAlso Not fi.Name.Equals("..") AndAlso Not fi.Name.Equals(".") Then
                    m.Enabled = (m.Name = "mnuRemoteActualiser" OrElse m.Name = "mnuRemoteDelete" OrElse m.Name = "mnuRemoteMakeDir")
                Else
                    m.Enabled = (m.Name = "mnuRemoteActualiser" OrElse m.Name = "mnuRemoteMakeDir")
                End If
            End If
        Next
    End Sub

    Private Sub lsvSDCard_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lsvSDCard.DoubleClick
        ' Routes a double click through the same handler as keyboard activation.
        lsvSDCard_ItemActivate(lsvSDCard, Nothing)
    End Sub

    Private Sub lsvSDCard_GiveFeedback(ByVal sender As Object, ByVal e As GiveFeedbackEventArgs) Handles lsvSDCard.GiveFeedback

    End Sub

    Private Sub lsvSDCard_ItemActivate(ByVal sender As Object, ByVal e As EventArgs) Handles lsvSDCard.ItemActivate
        If lsvSDCard.SelectedItems.Count > 0 Then
            Dim selectFile As Mirozo.Materiel.FichierInfos = lsvSDCard.SelectedItems(0).Tag
            ' Only directories set the pending target. AddItems later appends this name to txtPath
            ' once the host starts listing the folder.
            If selectFile.Attribut = Mirozo.Materiel.FichierInfos.Attrib.Directory Then m_selectedDir = selectFile.Name
            ' The host receives the selected item; its Tag holds the FichierInfos to open.
            OnItemActivate(New ListViewItemSelectionChangedEventArgs(lsvSDCard.SelectedItems(0), lsvSDCard.SelectedItems(0).Index, True))
        End If
    End Sub

#End Region

#Region "Evénements ToolBar"

    Private Sub cmdHome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHome.Click
        GoHome()
    End Sub

    Private Sub cmdUpOne_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUpOne.Click
        UpOne()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        RefreshBrowser()
    End Sub

#End Region

#Region "Evénements panel"

    Private Sub txtPath_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPath.TextChanged
        CheckButtons()
    End Sub

#End Region

#Region "Evènements Drag"

    Private Sub lsvSDCard_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lsvSDCard.DragEnter
        If Me.lsvSDCard.AllowDrop Then

            ' Accepts files from Windows Explorer or items from the local explorer control, always
            ' as a copy.
            If e.Data.GetDataPresent(DataFormats.FileDrop) OrElse e.Data.GetDataPresent(GetType(ExplorerControls.ExpListItem)) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If

        End If
    End Sub

    Private Sub lsvSDCard_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lsvSDCard.DragDrop
        ' Re-raises the drop as this control's own DragDrop event, so the host handles it on
        ' ExploreSDCard rather than on the inner list.
        Me.OnDragDrop(e)
    End Sub

    Private dragStartPoint As Point
    Private dragStart As Boolean = False

    Private Sub lsvSDCard_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsvSDCard.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            dragStart = True
            ' Remembers where the left button went down, so MouseMove can tell a click from a
            ' drag.
            dragStartPoint = New Point(e.X, e.Y)
        End If
    End Sub

    Private Sub lsvSDCard_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsvSDCard.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso dragStart Then

            ' A drag starts only once the mouse has moved past the system drag threshold on either
            ' axis.
            If Math.Abs(e.Location.X - dragStartPoint.X) > SystemInformation.DragSize.Width OrElse Math.Abs(e.Location.Y - dragStartPoint.Y) > SystemInformation.DragSize.Height Then
                Dim customCursor As Bitmap = imgListSDCard.Images.Item("file")
                If SelectFiles.Count > 0 Then
                    Windows.Forms.Cursor.Current = New Cursor(customCursor.GetHicon())
                    ' The payload is a List(Of FichierInfos) built from the current selection.
                    ' DoDragDrop returns only when the drag ends.
                    Me.lsvSDCard.DoDragDrop(SelectFiles, DragDropEffects.Copy Or DragDropEffects.Move)
                End If
            End If

        End If
    End Sub

    Private Sub lsvSDCard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsvSDCard.MouseUp
        If dragStart Then
            dragStart = False
        End If
    End Sub

#End Region

#Region "Mise à jour des contrôles"

    Private Sub CheckButtons()
        ' Up-one is disabled when the path is empty or already at the root, and refresh only when
        ' it is empty. This keeps UpOne from being clicked where its Substring would have nothing
        ' to cut.
        Me.cmdUpOne.Enabled = (txtPath.Text <> "" AndAlso txtPath.Text <> SDCARD)
        Me.cmdRefresh.Enabled = (txtPath.Text <> "")
    End Sub

#End Region

#Region "Méthodes publiques"

    ''' <summary>
    ''' Counts directory entries added since the last ShowItems or ClearItems, not counting "..". It
    ''' feeds the status label.
    ''' </summary>
    Private nbFolders As Integer = 0
    ''' <summary>
    ''' Buffer filled by AddItems and flushed to the list view by ShowItems.
    ''' </summary>
    Private listItems As New List(Of ListViewItem)

    ''' <summary>Remonte d'un niveau.</summary>
    ''' <remarks></remarks>
    Public Sub UpOne()
        ' Example: "      SDCard/DCIM/100" gives "      SDCard\DCIM", then "      SDCard/DCIM",
        ' then "DCIM". The host is asked to open "DCIM". Setting ".." makes AddItems move txtPath
        ' up one level. The item is in no list, so its Index is -1.
        Dim li As New ListViewItem()
        Dim path As String = txtPath.Text
        path = IO.Path.GetDirectoryName(path)
        path = path.Replace("\", "/")
        If path.Equals(SDCARD) Then
            path = "."
        Else
            path = path.Substring(SDCARD.Length + 1)
        End If

        li.Tag = New Mirozo.Materiel.FichierInfos(path, Mirozo.Materiel.FichierInfos.Attrib.Directory)
        m_selectedDir = ".."

        OnItemActivate(New ListViewItemSelectionChangedEventArgs(li, li.Index, True))
    End Sub

    ''' <summary>Permet de modifié le nom du fichier.</summary>
    ''' <remarks></remarks>
    Public Sub EditLabel()
        ' Only items with attribute 0 can be edited, consistent with BeforeLabelEdit.
        If lsvSDCard.SelectedItems.Count > 0 AndAlso CType(lsvSDCard.SelectedItems(0).Tag, Mirozo.Materiel.FichierInfos).Attribut = 0 Then
            lsvSDCard.SelectedItems(0).BeginEdit()
        End If
    End Sub

    ''' <summary>Affiche des éléments suite à la demande de liste de contenu d'un dossier.</summary>
    ''' <remarks></remarks>
    Public Sub ShowItems()
        ' Swaps the whole content in one AddRange after the host has called AddItems for every
        ' entry. The label keeps the count computed by the last AddItems.
        nbFolders = 0
        lsvSDCard.Items.Clear()
        lsvSDCard.Items.AddRange(listItems.ToArray())
        listItems.Clear()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>Ajoute dans une liste les éléments.</summary>
    ''' <param name="fi"></param>
    ''' <remarks></remarks>
    Public Sub AddItems(ByVal fi As Mirozo.Materiel.FichierInfos)
        Dim newLi As ListViewItem = Nothing
        Dim subitems As ListViewItem.ListViewSubItem() = Nothing

        Try

            ' "." entries are never listed. The pending target is consumed only by the first entry
            ' with another name.
            If fi.Name <> "." Then

                If Not m_selectedDir.Equals("") Then
                    Dim str As String = m_selectedDir.Trim()
                    If str = ".." Then
                        ' Goes up one level: "      SDCard/DCIM/100" becomes "      SDCard/DCIM".
                        str = IO.Path.GetDirectoryName(txtPath.Text)
                        txtPath.Text = str.Replace("\", "/")
                    ElseIf str.Equals(SDCARD.Trim()) OrElse str.Equals(".") Then
                        txtPath.Text = SDCARD
                    Else
                        txtPath.Text &= "/" & str
                    End If
                    m_selectedDir = ""
                End If

                ' At the root, an entry's full path is just its name. Below it, ".." points to the
                ' parent's relative path, so in "      SDCard/DCIM/100" it gets "DCIM". Other
                ' entries get the relative path plus the name, for example "DCIM/100/a.jpg".
                If txtPath.Text.Equals(SDCARD) Then
                    fi.FullPath = fi.Name
                Else
                    Dim path As String = txtPath.Text
                    If fi.Name = ".." Then
                        path = IO.Path.GetDirectoryName(path)
                        If path.Equals(SDCARD) OrElse txtPath.Text = "" Then
                            fi.FullPath = "."
                        Else
                            fi.FullPath = path.Replace("\", "/").Substring(SDCARD.Length + 1)
                        End If
                    Else
                        fi.FullPath = path.Substring(SDCARD.Length + 1) & "/" & fi.Name
                    End If
                End If

                If fi.Attribut = Mirozo.Materiel.FichierInfos.Attrib.Directory Then
                    ' ".." is listed as a folder but is neither counted nor labelled as a folder
                    ' type.
                    nbFolders += IIf(fi.Name.Equals(".."), 0, 1)
                    imgSD.Visible = True
                    newLi = New ListViewItem(fi.Name, "folder")
                    ' The first subitem fills the size column, which stays empty for folders.
                    subitems = New ListViewItem.ListViewSubItem() {New ListViewItem.ListViewSubItem(), _
                                                                   New ListViewItem.ListViewSubItem(newLi, IIf(fi.Name.Equals(".."), "", "Dossier de fichiers")), _
                                                                   New ListViewItem.ListViewSubItem(newLi, fi.DateModif.ToString())}
                End If

                If fi.Attribut = Mirozo.Materiel.FichierInfos.Attrib.File Then
                    newLi = New ListViewItem(fi.Name, "file")
                    subitems = New ListViewItem.ListViewSubItem() {New ListViewItem.ListViewSubItem(newLi, ExplorerControls.CShItem.GetTextSize(fi.Size)), _
                                                                   New ListViewItem.ListViewSubItem(newLi, "Fichier " & IO.Path.GetExtension(fi.Name).ToLower()), _
                                                                   New ListViewItem.ListViewSubItem(newLi, fi.DateModif.ToString())}
                End If
            End If

            ' Entries that are "." or neither File nor Directory are skipped, but the label is
            ' still recomputed.
            If newLi IsNot Nothing Then
                newLi.SubItems.AddRange(subitems)
                newLi.Tag = fi

                listItems.Add(newLi)
            End If

            ' Counts files as all buffered items minus counted folders, minus one more when no
            ' folder was counted. For example, 4 items with 0 folders gives 3, and 5 items with 2
            ' folders gives 3.
            Dim count As Integer = listItems.Count - nbFolders - IIf(nbFolders = 0, 1, 0)
            ' Adds a plural "s" only when a count is above 1.
            lblNbElements.Text = String.Format("{0} fichier{1} et {2} dossier{3}", count, IIf(count > 1, "s", ""), nbFolders, IIf(nbFolders > 1, "s", ""))
            lblNbElements.Refresh()

        Catch ex As Exception
            Console.WriteLine("[AddItems] " & ex.Message)
        End Try
    End Sub

    ''' <summary>Efface tous les éléments.</summary>
    ''' <remarks></remarks>
    Public Sub ClearItems()
        ' Resets the visible list and the label but leaves the listItems buffer untouched.
        lsvSDCard.Items.Clear()
        lblNbElements.Text = "0 fichier"
        nbFolders = 0
    End Sub

    ''' <summary>
    ''' Vérifie si le dossier existe dans la liste des éléments.
    ''' </summary>
    ''' <param name="Dir"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DirExists(ByVal Dir As String) As Boolean
        For Each i As ListViewItem In lsvSDCard.Items
            Dim fi As Mirozo.Materiel.FichierInfos = i.Tag
            ' Compares names case-insensitively, and only against directory entries currently
            ' displayed.
            If fi.Attribut = Mirozo.Materiel.FichierInfos.Attrib.Directory AndAlso Dir.ToUpper().Equals(fi.Name.ToUpper()) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Retour au répertoire principal.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GoHome()
        Dim li As New ListViewItem()
        ' Asks the host to open ".", the card root. The trimmed label lets AddItems reset txtPath
        ' to SDCARD.
        li.Tag = New Mirozo.Materiel.FichierInfos(".", Mirozo.Materiel.FichierInfos.Attrib.Directory)
        imgSD.Visible = False
        m_selectedDir = SDCARD.Trim()
        OnItemActivate(New ListViewItemSelectionChangedEventArgs(li, li.Index, True))
    End Sub

    ''' <summary>
    ''' Initialisation du control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Init()
        ' Evaluated before the list is cleared, so calling Init while items are shown disables the
        ' control. Only the tmrReboot tick re-enables it.
        Enabled = (lsvSDCard.Items.Count = 0)

        'Réinitialisation du contenu du contrôle
        lsvSDCard.Items.Clear()
        txtPath.Clear()
        imgSD.Visible = False
        lblNbElements.Text = "0 fichier"

        nbFolders = 0

        ' The single starting entry is "SDCard" with image 0, and its Tag points to "." with
        ' attribute 1. Activating it starts the first listing.
        lsvSDCard.Items.Add(New ListViewItem("SDCard", 0))
        lsvSDCard.Items(lsvSDCard.Items.Count - 1).Tag = New Mirozo.Materiel.FichierInfos(".", 1)

        CheckButtons()
    End Sub

    ''' <summary>
    ''' Actualise le contrôle.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshBrowser()
        OnRefreshSDCard()
    End Sub

    ''' <summary>
    ''' Supprimer un élément.
    ''' </summary>
    ''' <param name="fileName">Nom du fichier.</param>
    ''' <remarks></remarks>
    Public Sub RemoveItem(ByVal fileName As String)
        lsvSDCard.Items.Find(fileName, True)
    End Sub

    Public Sub RemoveSelectFiles(ByVal index As Integer)
        Try
            ' The index applies to both SelectedItems and _selectFiles. Both lists shrink by one
            ' together, so equal indexes keep matching. Errors are ignored.
            If _selectFiles IsNot Nothing AndAlso _selectFiles.Count > 0 AndAlso lsvSDCard.SelectedItems.Count > 0 Then
                lsvSDCard.SelectedItems(index).Selected = False
                _selectFiles.RemoveAt(index)
            End If
        Catch
        End Try
    End Sub

#End Region

#Region "Methodes protégé"

    ''' <summary>
    ''' Déclenche l'évènement demandant à explorer un dossier.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub OnItemActivate(ByVal e As ListViewItemSelectionChangedEventArgs)
        ' The sender is the inner list view, not this control.
        RaiseEvent ItemActivate(lsvSDCard, e)
    End Sub

    ''' <summary>
    ''' Déclenche l'évènement demandant d'actualiser la carte SD.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub OnRefreshSDCard()
        RaiseEvent RefreshSDCard(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Déclenche l'évènement demandant à effacer un fichier.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub OnDelete()
        RaiseEvent Delete(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Déclenche l'évènement demandant de modifier le nom du fichier.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub OnRenameOrMoveFile(ByVal e As RenameOrMoveFileEventArgs)
        RaiseEvent RenameOrMoveFile(Me, e)
    End Sub

#End Region

#Region "Methodes privée"

    Private Sub tmrResetRecherche_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrResetRecherche.Tick
        ' Fires after a pause in typing and empties the search buffer, so the next key starts a
        ' new search.
        findFile = ""
        tmrResetRecherche.Stop()
    End Sub

#End Region

End Class
