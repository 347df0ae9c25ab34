Imports System.IO
Imports VELRELIA.Global.Constants.Photo
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.ControlsActif

Partial Public Class frmPhoto
    Inherits VELRELIA.Forms.FormTS

#Region "Evènements"

    Private Sub frmPhoto_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Ferme walks this list, so it must exist before any thread is added.
        _ListThreads = New List(Of Threading.Thread)
        ' The handler is attached only at Load, so tab changes during form setup do not trigger a
        ' load.
        AddHandler tabPhoto.SelectedTabChanged, AddressOf tabPhoto_SelectedTabChanged
    End Sub

    Private Sub frmPhoto_Ferme() Handles Me.Ferme
        ' Indique que la forme est fermée
        _CloseForm = True
        ' The closing flag is set before the loop. Finished threads are skipped. An error on one
        ' thread is logged, and the loop goes on to the next.
        For Each thr As Threading.Thread In _ListThreads
            Try
                If thr.IsAlive Then
                    thr.Abort()
                End If
            Catch erreur As Exception
                ' Gestion de l'erreur
                Console.WriteLine(erreur.Message)
            End Try
        Next
        ' Ferme la forme
        Me.Close()
        ' Libère la mémoire de la forme
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Permet de lancer la récupération des photos uniquement lors d'un changement d'onglet
    ''' (car première init au lancement du form)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tabPhoto_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A tab whose Tag is unset or False has not loaded its photos yet.
        If tabPhoto.SelectedTab.Tag Is Nothing OrElse tabPhoto.SelectedTab.Tag = False Then
            Me.ChargeTabPhoto()
        End If
    End Sub

    Private Sub cboDivision_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboDivision.RowSelected
        Me.AfficheTrombi()
    End Sub

    Private Sub optTypeHote_ValueChange() Handles optTypeHote.ValueChange
        Me.AfficheTrombi()
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Me.StartTraitement(AddressOf Impression, VELRELIA.Global.Variables.fMain.ProgressBar)
    End Sub

    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' A change that leaves no row selected does not reload the list.
        If cboEtab.SelectedRow IsNot Nothing Then
            ' Chargement de la liste
            Me.SelectListeHote()
        End If
    End Sub

    Private Sub txtCheminPhoto_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminPhoto.EditorButtonClick
        Dim fldBrw As New FolderBrowserDialog()
        With fldBrw
            .SelectedPath = txtCheminPhoto.Text
            If .ShowDialog() = DialogResult.OK Then
                ' The photo list is reloaded only when a different folder is chosen.
                If txtCheminPhoto.Text <> .SelectedPath Then
                    txtCheminPhoto.Text = .SelectedPath
                    ' If the folder is empty or missing, the path is cleared and cmdPhoto keeps
                    ' its current state.
                    If txtCheminPhoto.Text.Equals(String.Empty) OrElse Not Directory.Exists(txtCheminPhoto.Text) Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxCheminIncorrect"), Application.ProductName, MessageBoxButtons.OK)
                        txtCheminPhoto.Text = ""
                        Exit Sub
                    End If
                    SelectListePhoto()
                    cmdPhoto.Enabled = True
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Lancement de l'intégration d'une photo
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdPhoto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPhoto.Click
        Dim frm = New VELRELIA.Forms.frmPhoto
        ' 1 seule photo
        frm.MultiPhotos = False
        frm.Repertoire = txtCheminPhoto.Text
        If frm.ShowDialog() = DialogResult.OK Then
            ' Ajout de l'image dans la liste
            Dim img As Image = Image.FromFile(frm.Fichier)
            imgListPhoto.Images.Add(frm.Fichier, New Bitmap(img))
            ' The new image is the last one in the list. With 5 images, its index is 4.
            lstPhoto.Items.Add(Path.GetFileName(frm.Fichier), imgListPhoto.Images.Count - 1)
            img.Dispose()
        End If
    End Sub

    Private Sub cmdAttribuer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttribuer.Click
        If treeView.SelectedNode Is Nothing Then
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf lstPhoto.SelectedItems.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectPhoto"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Only child nodes are persons. Their Name holds the Hote_Id, which is why it is
            ' converted to an integer.
            If treeView.SelectedNode.Parent IsNot Nothing Then
                ' Affecte la photo au node sélectionné
                AffectPhoto(txtCheminPhoto.Text & IIf(txtCheminPhoto.Text.EndsWith("\"), "", "\") & lstPhoto.SelectedItems.Item(0).Text, CType(treeView.SelectedNode.Name, Integer), lstPhoto.SelectedItems.Item(0).ImageIndex)
            End If
        End If
    End Sub

    Private Sub treeView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles treeView.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
                ' Suppression de la photo du node sélectionné
                If treeView.SelectedNode IsNot Nothing _
                AndAlso treeView.SelectedNode.Parent IsNot Nothing Then
                    Dim sSQL = "UPDATE TSF_Hote SET "
                    sSQL = sSQL & " Hote_photo = Null"
                    sSQL = sSQL & " WHERE Hote_Id = " & CLng(Val(treeView.SelectedNode.Name))
                    ' On failure the error is shown and the node's image is left unchanged.
                    If Not BDD.ExecuteUpdate(sSQL) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    ' The "empty" image is set only after the update succeeds, so the tree shows
                    ' what the database holds.
                    treeView.SelectedNode.ImageKey = "empty"
                    treeView.SelectedNode.SelectedImageKey = "empty"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Evènements déclenché lors de la sortie du controle
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstPhoto_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles treeView.DragLeave, lstPhoto.DragLeave
        ' Bounds is in the parent's client coordinates, so the cursor is converted to that space
        ' first. Once the pointer is outside the split container, the simulated Escape makes
        ' QueryContinueDrag cancel the drag. Tree and list both use this handler.
        If Not splitContainer.Bounds.Contains(splitContainer.Parent.PointToClient(Control.MousePosition)) Then
            System.Windows.Forms.SendKeys.Send("{ESC}")
        End If

    End Sub

    Private Sub lstPhoto_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles treeView.QueryContinueDrag, lstPhoto.QueryContinueDrag

        ' Escape also arrives from the DragLeave handler. Selections changed while hovering are
        ' reset on cancel.
        If e.EscapePressed = True Then
            e.Action = DragAction.Cancel
            ResetSelection()
        End If

    End Sub

    Private Sub ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles treeView.ItemDrag, lstPhoto.ItemDrag

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Not e.Item Is Nothing Then
                ' Move must be offered here because both drop handlers accept only
                ' DragDropEffects.Move. The sender is whichever control started the drag.
                sender.DoDragDrop(e.Item, DragDropEffects.Move)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Evènement permettant de gérer l'action du drop pour l'affectation d'une photo
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstPhoto_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstPhoto.DragDrop
        ' DragOver sets Move only while a valid target is under the pointer. Any other drop is
        ' ignored.
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.TreeNode)) AndAlso e.Effect = DragDropEffects.Move Then
            If lstPhoto.SelectedItems.Count > 0 Then
                Dim td As TreeNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
                ' A separator is added only if the folder lacks one. For example, "C:\Photos" with
                ' "a.jpg" gives "C:\Photos\a.jpg", and "C:\Photos\" gets no second backslash.
                Dim cheminPhoto As String = txtCheminPhoto.Text & IIf(txtCheminPhoto.Text.EndsWith("\"), "", "\") & lstPhoto.SelectedItems.Item(0).Text

                ' Affecte la photo au node sélectionné
                AffectPhoto(cheminPhoto, CType(td.Name, Integer), lstPhoto.SelectedItems.Item(0).ImageIndex)
            End If
        End If
    End Sub

    Private Sub treeView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeView.DragDrop
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.ListViewItem)) AndAlso e.Effect = DragDropEffects.Move Then
            If treeView.SelectedNode IsNot Nothing Then
                Dim lvi As ListViewItem = CType(e.Data.GetData(GetType(ListViewItem)), ListViewItem)
                Dim cheminPhoto As String = txtCheminPhoto.Text & IIf(txtCheminPhoto.Text.EndsWith("\"), "", "\") & lvi.Text

                ' Affecte la photo au node sélectionné
                AffectPhoto(cheminPhoto, CType(treeView.SelectedNode.Name, Integer), lvi.ImageIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gestion de l'action du drag and drop dans la listview
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstPhoto_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstPhoto.DragOver
        Dim pClient As Point = New Point
        Dim DragOverDropDestItem As ListViewItem

        pClient = lstPhoto.PointToClient(New Point(e.X, e.Y))
        ' Détermine si l'élément est un item de la listview
        DragOverDropDestItem = lstPhoto.GetItemAt(pClient.X, pClient.Y)

        ' Si le drop est une tree node alors il s'agit d'un déplacement
        ' d'un treenode vers la listeview
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.TreeNode)) _
        AndAlso DragOverDropDestItem IsNot Nothing Then
            e.Effect = DragDropEffects.Move
            ' Select the ListViewItem under the mouse pointer.
            lstPhoto.Items(DragOverDropDestItem.Index).Selected = True
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Gestion de l'action du drag and drop
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub treeView_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeView.DragOver
        Dim pClient As Point = New Point
        Dim DragOverDropDestNode As TreeNode

        pClient = treeView.PointToClient(New Point(e.X, e.Y))
        ' Détermine si l'élément est une node de TreeView
        DragOverDropDestNode = treeView.GetNodeAt(pClient.X, pClient.Y)

        ' Si le drop est une list view item alors il s'agit d'un déplacement
        ' d'une listview vers un treeview
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.ListViewItem)) AndAlso DragOverDropDestNode IsNot Nothing Then
            ' Root nodes are groups, not persons, and cannot take a photo. Hovering expands them
            ' so their person nodes can be reached during the same drag.
            If DragOverDropDestNode.Parent Is Nothing Then
                e.Effect = DragDropEffects.None
                If Not DragOverDropDestNode.IsExpanded Then
                    DragOverDropDestNode.Expand()
                End If
            Else
                e.Effect = DragDropEffects.Move
                ' Select the node under the mouse pointer.
                treeView.SelectedNode = DragOverDropDestNode
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

#End Region

    Private Sub txtAttribAutoChemin_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtAttribAutoChemin.EditorButtonClick
        Dim fldBrw As New FolderBrowserDialog()
        With fldBrw
            ' The dialog always opens at the same folder, whatever the textbox holds.
            .SelectedPath = "C:\Velrelia"
            If .ShowDialog() = DialogResult.OK Then
                txtAttribAutoChemin.Text = .SelectedPath
                cmdAttribAutoAppliquer.Enabled = True
            End If
        End With
    End Sub

    Private Sub optAttribAutoChamp_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAttribAutoChamp.ValueChanged
        ' Only one input is enabled at a time. Any other option value disables both.
        cboAttribAutoChamp.Enabled = (optAttribAutoChamp.Value = "Predefini")
        txtAttribAutoChampLibre.Enabled = (optAttribAutoChamp.Value = "Libre")
    End Sub

End Class
