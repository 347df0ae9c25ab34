' Builds the roster dataset for the printed photo sheet and runs the photo-attribution tab of the
' form. EditionTrombinoscope queries the visible hosts, loads their photo data, then folds each
' run of up to six hosts into one wide row whose columns carry a slot suffix. The attribution tab
' fills lstPhoto from a folder of pictures and treeView from hosts grouped by division, each on a
' worker thread registered through AddThread. Those workers change controls only through the
' Invoke helpers below and stop early when _CloseForm is set. SelectListeHote hands its dataset to
' RempliTreeView through treeView.Tag and adds the "empty" and "div" images before that thread
' starts.
Imports VELRELIA.[Global]
Imports System.IO
Imports System.Threading

Partial Public Class frmPhoto
    Inherits VELRELIA.Forms.FormTS

#Region "Création du dataset pour l'édition de trombinoscope"
    ''' <summary>
    ''' Returns Nothing if the query fails, finds no rows, or TraitementAnnule is set at any
    ''' checkpoint. Otherwise it returns one table in which every source column appears six times,
    ''' suffixed 1 to 6 (Hote_Id1 … Hote_Id6), and each row holds up to six hosts.
    ''' </summary>
    Private Function EditionTrombinoscope() As DataSet
        Dim strSQL As String = String.Empty
        Dim dsFirst As DataSet
        Dim dr As DataRow
        Dim drDst As DataRow = Nothing
        Dim bAvecDivision As Boolean = False
        ' Number of host slots per output row. It sets both how many suffixed copies of each
        ' column are made and when a row is flushed.
        Dim NbrCol As Integer = 6
        Dim bPageVide As Boolean
        Dim dsRet As DataSet

        dsFirst = New DataSet

        ' The CASE expressions turn the stored type and mode codes into labels taken from
        ' rmTypeHote and rmMode when the query is built. A code not listed yields NULL.
        strSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, " & _
        "TSF_Hote.Hote_Carte, TSF_Hote.Hote_Photo, " & _
        "CASE TSF_Hote.Hote_EleCom " & _
               vbCrLf & vbTab & vbTab & "WHEN " & CInt(VELRELIA.Global.TypeHote.Eleve) & " THEN '" & rmTypeHote.GetString(CInt(VELRELIA.Global.TypeHote.Eleve)) & "' " & _
               vbCrLf & vbTab & vbTab & "WHEN " & CInt(VELRELIA.Global.TypeHote.Stagiaire) & " THEN '" & rmTypeHote.GetString(CInt(VELRELIA.Global.TypeHote.Stagiaire)) & "' " & _
               vbCrLf & vbTab & vbTab & "WHEN " & CInt(VELRELIA.Global.TypeHote.Commensal) & " THEN '" & rmTypeHote.GetString(CInt(VELRELIA.Global.TypeHote.Commensal)) & "' " & _
        vbCrLf & vbTab & "END AS Hote_EleCom, " & _
        vbCrLf & vbTab & "CASE TSF_Hote.Hote_Mode " & _
               vbCrLf & vbTab & vbTab & "WHEN " & CInt(VELRELIA.Global.Mode.Argent) & " THEN '" & rmMode.GetString(CInt(VELRELIA.Global.Mode.Argent)) & "' " & _
               vbCrLf & vbTab & vbTab & "WHEN " & CInt(VELRELIA.Global.Mode.Forfait) & " THEN '" & rmMode.GetString(CInt(VELRELIA.Global.Mode.Forfait)) & "' " & _
               vbCrLf & vbTab & vbTab & "WHEN " & CInt(VELRELIA.Global.Mode.ForfaitModule) & " THEN '" & rmMode.GetString(CInt(VELRELIA.Global.Mode.ForfaitModule)) & "' " & _
        vbCrLf & vbTab & "END AS Hote_Mode, " & _
        vbCrLf & vbTab & "TSF_Division.Division_DivCod, " & _
        vbCrLf & vbTab & "TSF_Regime.Regime_Lib " & _
        "FROM TSF_Hote " & vbCrLf & _
        vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & vbCrLf & _
        vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id " & vbCrLf & _
        "WHERE TSF_Hote.Hote_Supprime = False " & vbCrLf & _
        vbTab & "AND TSF_Hote.Hote_Cache = False " & vbCrLf & _
        vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False " & vbCrLf


        ' Unless the configuration asks to show outgoing divisions, hosts in outgoing divisions
        ' are dropped. The IS Null branch keeps hosts with no division, whose LEFT JOIN columns
        ' are null.
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= vbTab & "AND (TSF_Division.Division_Sortante = False " & vbCrLf & _
                      vbTab & vbTab & "OR TSF_Division.Division_Sortante IS Null) " & vbCrLf
        End If


        ' The trainee type takes precedence: the division filter, and with it the per-division row
        ' break, applies only when that type is not chosen and a division is selected.
        If optTypeHote.Valeur = VELRELIA.Global.TypeHote.Stagiaire Then
            strSQL &= vbTab & "AND TSF_Hote.Hote_Elecom = " & optTypeHote.Valeur & " " & vbCrLf
        ElseIf Me.cboDivision.Value IsNot Nothing Then
            strSQL &= "AND TSF_Hote.Division_Id = " & Me.cboDivision.Value & " "
            bAvecDivision = True
        End If
        strSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") " & vbCrLf

        ' Ordering by division and then by name keeps each division's hosts together, which the
        ' division-change test in the loop relies on.
        strSQL &= "ORDER BY Division_DivCod, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre " & vbCrLf

        If Not Variables.BDD.ExecuteSelect(strSQL, "EditionTrombinoscope", dsFirst) OrElse dsFirst.Tables(0).Rows.Count = 0 Then Return Nothing
        ' Checked between the query and the image load so that a cancel skips the costlier work.
        If TraitementAnnule Then Return Nothing

        'Load Image
        Utils.LoadImageDataInDataSet(dsFirst, "Hote_Photo", "Hote_PhotoData", 0.8581081081081081)
        If TraitementAnnule Then Return Nothing

        bPageVide = False

        dsRet = New DataSet
        dsRet.Tables.Add(New DataTable("EditionTrombinoscope"))

        Dim ColumnDst As DataColumn
        Dim ColumnSrc As DataColumn
        ' NbCol is the last column index, not the count, so 0 To NbCol covers every column. It is
        ' read after the image load, so any column that load adds is replicated too.
        Dim NbCol As Integer = dsFirst.Tables(0).Columns.Count - 1

        'on génère les nouvelles colonnes 
        For nNumCol = 1 To NbrCol
            For I = 0 To NbCol
                ColumnSrc = dsFirst.Tables(0).Columns(I)
                ' Keeps type, expression and mapping, and adds the slot number to the name. For
                ' example, Hote_EleNom becomes Hote_EleNom3 for the third slot. RecopieRow depends
                ' on this naming.
                ColumnDst = New DataColumn(ColumnSrc.ColumnName & nNumCol.ToString, ColumnSrc.DataType, ColumnSrc.Expression, ColumnSrc.ColumnMapping)
                dsRet.Tables(0).Columns.Add(ColumnDst)

                If TraitementAnnule Then Return Nothing
            Next
        Next

        Dim strPreviousNomDiv As String = Nothing
        Dim strNomDiv As String = Nothing
        Dim bChangeDiv As Boolean
        ' One-based number of the next free slot in drDst.
        Dim cpt As Integer = 1

        For Each dr In dsFirst.Tables(0).Rows

            If drDst Is Nothing Then drDst = dsRet.Tables(0).NewRow()

            bChangeDiv = False

            ' cpt reaches 7 only after six hosts have been copied, so the seventh host starts a
            ' new row. With 14 hosts and no division filter, the rows hold hosts 1–6, 7–12 and
            ' 13–14, and slots 3–6 of the last row stay DBNull.
            If cpt > NbrCol Then
                bChangeDiv = True
            End If

            If bAvecDivision Then
                ' A null division becomes an empty string so that it compares like any other code.
                If IsDBNull(dr("Division_DivCod")) Then strNomDiv = "" Else strNomDiv = dr("Division_DivCod")
                ' The first row only records its division; only a later row whose code differs
                ' forces a flush, even when the current row is not full.
                If Not strPreviousNomDiv Is Nothing And strNomDiv <> strPreviousNomDiv Then
                    bChangeDiv = True
                End If
                strPreviousNomDiv = strNomDiv
            End If

            If bChangeDiv Then
                ' The filled row is added only here or after the loop, so a row holding no host is
                ' never added.
                dsRet.Tables(0).Rows.Add(drDst)
                drDst = dsRet.Tables(0).NewRow()
                cpt = 1
            End If

            ' Copies before incrementing, so the host lands in slot cpt and cpt then points to the
            ' next free slot.
            RecopieRow(dr, drDst, cpt)

            cpt += 1

            If TraitementAnnule Then Return Nothing
        Next

        ' Adds the last, possibly partial, row. The cpt > 1 test skips it when it holds no host.
        If Not drDst Is Nothing And cpt > 1 Then
            dsRet.Tables(0).Rows.Add(drDst)
        End If

        Return dsRet

    End Function

    ''' <summary>
    ''' Writes every source column into the destination column with suffix iNum. It assumes
    ''' EditionTrombinoscope created those columns; a missing name makes the DataRow indexer throw.
    ''' </summary>
    Private Sub RecopieRow(ByVal rowOrig As DataRow, ByRef rowDest As DataRow, ByVal iNum As Integer)
        For Each column As DataColumn In rowOrig.Table.Columns
            rowDest(column.ColumnName & iNum) = rowOrig(column.ColumnName)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' The ValueChanged handler is detached while the establishment combo is initialised, so that
    ''' setting it up does not run the handler. It is attached again only after every step. The tree
    ''' is queried only when empty, so returning to the tab keeps the current list.
    ''' </summary>
    Private Sub ChargeTabPageAttribution()

        RemoveHandler cboEtab.ValueChanged, AddressOf cboEtab_ValueChanged

        InitCheminPhoto()
        cboEtab.Init()
        lblTitreEtab.Visible = cboEtab.Visible
        Me.InitListChamps()

        Me.filterHote.Fichier = Variables.FilterDir & "\PhotoAuto"
        Me.filtreRaz.Fichier = Variables.FilterDir & "\RazPhoto"

        Autorisation.AccesControl(Droit.Trombinoscope, Me.cmdAttribuer)
        Autorisation.AccesControl(Droit.Trombinoscope, Me.cmdRaz)

        AddHandler cboEtab.ValueChanged, AddressOf cboEtab_ValueChanged

        'Recherche automatique dès l'ouverture de l'onglet
        If treeView.Nodes.Count = 0 Then
            SelectListeHote()
        End If

    End Sub
#Region "Delegate and Sub"

#Region "sub addthread"
    ''' <summary>
    ''' Registers a worker in _ListThreads at most once.
    ''' </summary>
    Private Sub AddThread(ByVal threadEnCours As System.Threading.Thread)
        If Not _ListThreads.Contains(threadEnCours) Then
            _ListThreads.Add(threadEnCours)
        End If
    End Sub
#End Region

#Region "Delegate and Sub for the TreeView AddNodes"

    Private Delegate Function AddNodesDelegate(ByVal key As String, ByVal text As String, ByVal imageKey As String, ByVal colNode As TreeNodeCollection) As TreeNode

    ''' <summary>
    ''' From a worker thread, BeginInvoke followed straight away by EndInvoke blocks until the UI
    ''' thread has added the node. The caller therefore gets the created TreeNode back, just as on
    ''' the UI thread.
    ''' </summary>
    Private Function AddNodes(ByVal key As String, ByVal text As String, ByVal imageKey As String, ByVal colNode As TreeNodeCollection) As TreeNode

        If treeView.InvokeRequired Then
            Dim target As AddNodesDelegate = New AddNodesDelegate(AddressOf AddNodes)
            Dim result As IAsyncResult = treeView.BeginInvoke(target, New Object() {key, text, imageKey, colNode})
            Return treeView.EndInvoke(result)
        Else
            Return colNode.Add(key, text, imageKey)
        End If
    End Function
#End Region

#Region "Delegate and Sub for the TreeView SelectedImageKey"
    Private Delegate Sub SelectedImageKeyDelegate(ByVal key As String, ByVal node As TreeNode)

    ''' <summary>
    ''' Invoke is synchronous, so the node's selected image is set before the worker goes on to the
    ''' next row.
    ''' </summary>
    Private Sub SelectedImageKey(ByVal key As String, ByVal node As TreeNode)
        If treeView.InvokeRequired Then
            Dim target As SelectedImageKeyDelegate = New SelectedImageKeyDelegate(AddressOf SelectedImageKey)
            Invoke(target, New Object() {key, node})
        Else
            node.SelectedImageKey = key
        End If
    End Sub
#End Region

#Region "Delegate and Sub for the TreeView AddImage"
    Private Delegate Sub AddImageDelegate(ByVal key As String, ByVal img As Image)

    ''' <summary>
    ''' A new Bitmap copy goes into imgListHote, so the caller may dispose its own image once this
    ''' returns, as RempliTreeView does.
    ''' </summary>
    Private Sub AddImage(ByVal key As String, ByVal img As Image)
        If treeView.InvokeRequired Then
            Dim target As AddImageDelegate = New AddImageDelegate(AddressOf AddImage)
            Invoke(target, New Object() {key, img})
        Else
            imgListHote.Images.Add(key, New Bitmap(img))
        End If
    End Sub
#End Region

#Region "Others delegate and sub"
    ''' <summary>
    ''' Saves the path on the host first; if the update fails, it shows the error and leaves the
    ''' tree unchanged. Otherwise it reuses an image already stored under the file name or copies
    ''' the thumbnail at imageIndex from imgListPhoto. It needs treeView.SelectedNode to be set.
    ''' </summary>
    Private Sub AffectPhoto(ByVal FileName As String, ByVal Hote_Id As Integer, ByVal imageIndex As Integer)
        Dim strSQL As String
        Dim index As Integer

        strSQL = "UPDATE TSF_Hote SET "

        strSQL &= " Hote_photo = " & VELRELIA.Conversion.Convert.ToTxtBDD(FileName)

        strSQL &= " WHERE Hote_Id = " & Hote_Id

        If Not Variables.BDD.ExecuteUpdate(strSQL) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Modification de la photo dans le tree
        index = imgListHote.Images.IndexOfKey(Path.GetFileName(FileName))
        If index = -1 Then
            imgListHote.Images.Add(Path.GetFileName(FileName), imgListPhoto.Images(imageIndex))
            index = imgListHote.Images.Count - 1
        End If
        treeView.SelectedNode.ImageIndex = index
        treeView.SelectedNode.SelectedImageIndex = index

    End Sub
#End Region


#End Region


#Region "Select list of photo"
    Private Sub SelectListePhoto()
        ' The patterns are matched with Like, where * stands for any run of characters, against
        ' the lower-cased full path.
        Dim extensions As String() = New String() {"*.bmp", "*.gif", "*.jpg", "*.png"}
        Dim FileName As String() = {}
        Dim FileNames As String() = {}

        lstPhoto.View = View.LargeIcon
        Me.lstPhoto.LargeImageList = imgListPhoto
        lstPhoto.MultiSelect = False
        lstPhoto.Items.Clear()
        imgListPhoto.Images.Clear()
        ' Thumbnail size for the photo list, set after clearing so that it applies to every image
        ' added by the worker.
        imgListPhoto.ImageSize = New Size(50, 60)

        For Each item As String In extensions
            ' This requires txtCheminPhoto.Text to name an existing folder, or GetFiles throws.
            ' The extension is compared in lower case: a pattern is case-sensitive under Mono.
            FileName = Directory.GetFiles(txtCheminPhoto.Text).Where(Function(f) f.ToLower Like item).ToArray
            ' Grows the array by the number of files just found, and Array.Copy appends them at
            ' the end. With 3 bmp files and then 2 jpg files, the length goes 3 → 5 and the copy
            ' starts at index 3. When nothing is found, ReDim keeps the same length.
            ReDim Preserve FileNames(FileNames.Length + FileName.Length - 1)
            Array.Copy(FileName, 0, FileNames, FileNames.Length - FileName.Length, FileName.Length)
        Next

        ' All paths share one folder, so this orders the list by file name, and the worker adds
        ' items in this order.
        Array.Sort(FileNames)

        ' The worker sets Value to the number of images added, one per file, so it ends at
        ' Maximum.
        prgBarrePhoto.Maximum = FileNames.Length
        prgBarrePhoto.Visible = FileNames.Length > 0

        ' Start(Object) passes the file array to SelectListePhotoThread as its single argument.
        Dim thrAff As Thread = New System.Threading.Thread(AddressOf SelectListePhotoThread)
        thrAff.Name = "SelectListePhotoThread"
        AddThread(thrAff)
        thrAff.Start(FileNames)
    End Sub
#End Region

#Region "Select list of photo thread"
    ''' <summary>
    ''' A file that cannot be opened as an image gets the resource error picture instead, so every
    ''' file still gets an item and the item–image index pairing holds. Any other error ends the
    ''' thread with only a console message, and the progress bar stays as it was.
    ''' </summary>
    Private Sub SelectListePhotoThread(ByVal lstFiles As Object)
        Dim img As Image
        Try
            For Each file As String In CType(lstFiles, String())
                Try
                    img = Image.FromFile(file)
                Catch ex As Exception
                    img = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.photoerreur.png")
                End Try
                AddItemsPhoto(file, img)
                If _CloseForm Then Exit For
            Next

            ProgressBarPhotoVisible(False)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub
#End Region

#Region "ProgressBarPhotoVisible"
    Private Delegate Sub ProgressBarPhotoVisibleDelegate(ByVal value As Boolean)

    ''' <summary>
    ''' Marshals to the UI thread, where the progress bar is hidden once all files are listed or the
    ''' loop stops.
    ''' </summary>
    Private Sub ProgressBarPhotoVisible(ByVal value As Boolean)
        If Me.InvokeRequired Then
            Dim target As ProgressBarPhotoVisibleDelegate = New ProgressBarPhotoVisibleDelegate(AddressOf ProgressBarPhotoVisible)
            Me.Invoke(target, New Object() {value})
        Else
            prgBarrePhoto.Visible = value
        End If

    End Sub
#End Region

#Region "AddItemsPhoto"
    Private Delegate Sub AddItemsPhotoDelegate(ByVal key As String, ByVal image As Image)

    Private Sub AddItemsPhoto(ByVal key As String, ByVal image As Image)
        If Me.InvokeRequired Then
            Dim target As AddItemsPhotoDelegate = New AddItemsPhotoDelegate(AddressOf AddItemsPhoto)
            Me.Invoke(target, New Object() {key, image})
        Else
            ' Images and list items are added in step, so an item's index is also its image index.
            ' AffectPhoto relies on this through imageIndex. The list gets a copy: under Mono it
            ' reads the image only when it first draws, after the Dispose below.
            imgListPhoto.Images.Add(key, New Bitmap(image))
            lstPhoto.Items.Add(Path.GetFileName(key), imgListPhoto.Images.Count - 1)
            ' Count rises by one per call, so the bar tracks how many files have been processed.
            prgBarrePhoto.Value = imgListPhoto.Images.Count
            image.Dispose()
        End If
    End Sub
#End Region

#Region "Remplisage du treeview"
    ''' <summary>
    ''' Runs on a worker thread and reads the dataset SelectListeHote left in treeView.Tag. A
    ''' division node is added whenever Division_Divcod differs from the previous row's. Because the
    ''' rows are sorted by division, each division gets one node, and each host is added under the
    ''' last top-level node.
    ''' </summary>
    Private Sub RempliTreeView()
        Dim dt As DataTable = CType(treeView.Tag, DataSet).Tables(0)
        Dim strPreviousDivision As String = ""
        Dim nodePrevious As TreeNode = Nothing
        Dim img As Image
        Dim s As Size = New Size(20, 23)

        For Each rowHote As DataRow In dt.Rows

            If strPreviousDivision <> rowHote.Item("Division_Divcod") Then
                nodePrevious = AddNodes(rowHote.Item("Division_Divcod"), _
                                        rowHote.Item("Division_Divcod"), _
                                        "div", _
                                        treeView.Nodes)
                SelectedImageKey("div", nodePrevious)
            End If

            Dim Text As String = rowHote.Item("Hote_Elenom") & " " & rowHote.Item("Hote_Elepre")

            ' A host shows its photo only when the stored path is not null and the file exists;
            ' otherwise, or if reading fails, the node uses the "empty" image.
            If Not IsDBNull(rowHote.Item("Hote_Photo")) AndAlso File.Exists(CType(rowHote.Item("Hote_Photo"), String)) Then
                Try
                    ' Read through File, as TS_PhotoHote does: under Mono, Image.FromFile does not
                    ' take the Windows paths (backslashes) that the manual attribution writes.
                    img = Image.FromStream(New MemoryStream(File.ReadAllBytes(CType(rowHote.Item("Hote_Photo"), String))))
                    Dim fileName As String = Path.GetFileName(CType(rowHote.Item("Hote_Photo"), String))
                    ' The image is stored under the file name alone, which is the key the new node
                    ' is given.
                    AddImage(fileName, img)
                    nodePrevious = AddNodes(rowHote.Item("Hote_Id").ToString, Text, fileName, treeView.Nodes.Item(treeView.Nodes.Count - 1).Nodes)
                    SelectedImageKey((imgListHote.Images.Count - 1).ToString, nodePrevious)
                    ' AddImage has already copied the bitmap on the UI thread, so the original can
                    ' be released here.
                    img.Dispose()
                Catch ex As Exception
                    nodePrevious = AddNodes(rowHote.Item("Hote_Id").ToString, Text, "empty", treeView.Nodes.Item(treeView.Nodes.Count - 1).Nodes)
                    SelectedImageKey("empty", nodePrevious)
                End Try
            Else
                nodePrevious = AddNodes(rowHote.Item("Hote_Id").ToString, Text, "empty", treeView.Nodes.Item(treeView.Nodes.Count - 1).Nodes)
                SelectedImageKey("empty", nodePrevious)
            End If

            strPreviousDivision = rowHote.Item("Division_Divcod")

            If _CloseForm Then Exit For
        Next
    End Sub

#End Region

#Region "Sélection liste hote"
    ''' <summary>
    ''' Hosts without a division are excluded, because the tree hangs every host under a division
    ''' node. If UseStagiaire is off, only pupils are listed; if it is on, everyone except trainees
    ''' is. An establishment value of -1 means all establishments the user may access. If the query
    ''' fails, the current tree is left as it is.
    ''' </summary>
    Private Sub SelectListeHote()
        Dim ds As DataSet = New DataSet
        Dim strSQL As String
        Dim s As Size
        Dim strPreviousDivision As String

        strSQL = "SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Photo, Division_Divcod "
        strSQL &= " FROM TSF_Hote "
        strSQL &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        strSQL &= " WHERE TSF_Hote.Hote_Supprime = False "
        strSQL &= vbTab & "AND TSF_Hote.Hote_Cache = False "
        strSQL &= vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "
        strSQL &= "   AND Division_Divcod Is Not Null"

        If Not CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then
            strSQL &= " AND TSF_Hote.Hote_Elecom = " & CInt(VELRELIA.Global.TypeHote.Eleve)
        Else
            strSQL &= " AND TSF_Hote.Hote_Elecom <> " & CInt(VELRELIA.Global.TypeHote.Stagiaire)
        End If

        If cboEtab.Value <> -1 Then
            strSQL &= " AND TSF_Hote.Etab_Id = " & cboEtab.Value
        Else
            strSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If


        strSQL &= " ORDER BY Division_Divcod, Hote_Elenom, Hote_Elepre "

        If Not Variables.BDD.ExecuteSelect(strSQL, "ListeHote", ds) Then Exit Sub

        ' Stored before the worker starts, because RempliTreeView takes its rows from
        ' treeView.Tag.
        treeView.Tag = ds
        strPreviousDivision = ""
        s = New Size(20, 23)

        treeView.Nodes.Clear()
        imgListHote.Images.Clear()
        imgListHote.ImageSize = s
        treeView.ImageList = imgListHote

        ' The placeholder images are added on the UI thread before the worker starts, so the
        ' "empty" and "div" keys exist when the first nodes refer to them.
        imgListHote.Images.Add("empty", GetImageSansPhoto(s.Width, s.Height))
        imgListHote.Images.Add("div", GetImageDivision(s.Width, s.Height))

        Dim thrAff As Thread = New System.Threading.Thread(AddressOf RempliTreeView)
        thrAff.Name = "RempliTreeView"
        AddThread(thrAff)
        thrAff.Start()
    End Sub
#End Region

#Region "Init du champ chemin photo auto"
    ''' <summary>
    ''' Takes the folder of the first non-empty photo path, ordered by last name, as the photo
    ''' folder. It fills the photo list only if that folder exists, but enables cmdPhoto whenever
    ''' such a row is found. If the query fails, only the cursor changes.
    ''' </summary>
    Private Sub InitCheminPhoto()
        Dim DsRes As New DataSet
        Dim strSQL As String

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.sablier)

        strSQL = "SELECT Hote_Photo "
        strSQL &= "FROM TSF_Hote "
        strSQL &= "WHERE Hote_Photo <> '' "
        strSQL &= "ORDER BY Hote_Elenom "
        strSQL &= "LIMIT 1 "

        If Not Variables.BDD.ExecuteSelect(strSQL, "Hote_Photo", DsRes) Then
        Else

            If DsRes.Tables(0).Rows.Count > 0 Then
                ' GetDirectoryName returns an empty string for a bare file name, which the next
                ' test catches.
                txtCheminPhoto.Text = Path.GetDirectoryName(DsRes.Tables(0).Rows(0)(0))
                If Not txtCheminPhoto.Text.Equals(String.Empty) Then
                    If Directory.Exists(txtCheminPhoto.Text) Then
                        SelectListePhoto()
                    End If

                End If
                cmdPhoto.Enabled = True
            End If

        End If

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.normal)

    End Sub
#End Region

#Region "Get Image avec txt pour Division et Stagiaire"
    ''' <summary>
    ''' Draws "Div." on a white tile, left-aligned and centred vertically at y = (Height − text
    ''' height) / 2.
    ''' </summary>
    Private Function GetImageDivision(ByVal Width As Integer, ByVal Height As Integer) As Image
        Dim font As Font = New Font("Tahoma", 8, FontStyle.Bold)
        Dim bmp As Bitmap
        Dim grp As Graphics
        Dim txtPhoto As String = "Div."

        bmp = New Bitmap(Width, Height)
        grp = Graphics.FromImage(bmp)
        grp.FillRectangle(Brushes.White, 0, 0, Width, Height)
        grp.DrawString(txtPhoto, font, System.Drawing.Brushes.BlueViolet, 0, (Height - grp.MeasureString(txtPhoto, font).Height) / 2)

        grp.Dispose()

        Return bmp
    End Function

    ''' <summary>
    ''' Draws a "?" centred on both axes, using the measured text width and height, as the image for
    ''' a host without a usable photo.
    ''' </summary>
    Private Function GetImageSansPhoto(ByVal Width As Integer, ByVal Height As Integer) As Image
        Dim font As Font = New Font("Tahoma", 11, FontStyle.Bold)
        Dim bmp As Bitmap
        Dim grp As Graphics
        Dim txtPhoto As String = "?"

        bmp = New Bitmap(Width, Height)
        grp = Graphics.FromImage(bmp)
        grp.FillRectangle(Brushes.White, 0, 0, Width, Height)
        grp.DrawString(txtPhoto, font, System.Drawing.Brushes.Tomato, (Width - grp.MeasureString(txtPhoto, font).Width) / 2, (Height - grp.MeasureString(txtPhoto, font).Height) / 2)

        grp.Dispose()

        Return bmp
    End Function
#End Region

#Region "Remise à zéro de la sélection de photo"
    ''' <summary>
    ''' Clears both selections, so that a later attribution must choose a photo and a host again.
    ''' </summary>
    Private Sub ResetSelection()
        lstPhoto.SelectedItems.Clear()
        treeView.SelectedNode = Nothing
    End Sub
#End Region

#Region "Init Liste Champs"
    ''' <summary>
    ''' Each entry pairs a field identifier, which can combine two fields in a set order, with its
    ''' label. Index 0 makes the SCONET/SIECLE identifier the default each time the tab loads.
    ''' </summary>
    Private Sub InitListChamps()
        Me.cboAttribAutoChamp.Items.Clear()
        Me.cboAttribAutoChamp.Items.Add("HoteInfos_Elenoet", "Identifiant SCONET/SIECLE")
        Me.cboAttribAutoChamp.Items.Add("HoteInfos_Identifiant", "Identifiant autre")
        Me.cboAttribAutoChamp.Items.Add("HoteInfos_INE", "Numéro INE")
        Me.cboAttribAutoChamp.Items.Add("Hote_ElenomElepre", "Nom Prénom")
        Me.cboAttribAutoChamp.Items.Add("Hote_ElepreElenom", "Prénom Nom")
        Me.cboAttribAutoChamp.Items.Add("Hote_Carte", "Numéro de Carte")
        Me.cboAttribAutoChamp.Items.Add("Hote_Carte2", "Numéro de Carte2")
        Me.cboAttribAutoChamp.SelectedIndex = 0
    End Sub
#End Region

End Class
