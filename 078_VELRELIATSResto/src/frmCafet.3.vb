' Wires the events of a cafeteria form: a batch of manual debits chosen in a host dialog,
' switching between edition tabs and their filters, article editing in a two-band grid with a live
' button preview, button layouts spread over screen tabs, and new cash registers. Most handlers
' set an edit mode and then call routines such as ModeControlCafeteria, ResetTab, InsertArticle or
' InitGroupeBoutons. Long jobs go to StartTraitement as a parameterless ThreadStart delegate,
' together with a progress bar. The DMM field carries the debit inputs to that job and its Succes
' flag back. A tab's Tag works as a loaded flag: Nothing or False makes the tab reload when it is
' selected.
#Region " Imports "

Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Data
Imports VELRELIA.Formatage
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms
Imports VELRELIA.IO
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinChart
Imports System.IO
Imports System.Xml
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Validation
#End Region

Partial Public Class frmCafet
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' The dialog opens in multiple-debit mode with host selection shown, scoped to the
    ''' establishment picked in cboHistoEtab. Nothing happens unless the user confirms with OK.
    ''' </summary>
    Private Sub cmdDebitManuelMultiple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebitManuelMultiple.Click
        Dim _fDHote As New frmHotePassage
        _fDHote.DebitMultiple = True
        _fDHote.Appli_Id = 3
        _fDHote.Etab_Id = CInt(cboHistoEtab.Value)
        _fDHote.SelectHoteVisible = True
        If _fDHote.ShowDialog() = DialogResult.OK Then
            ' A blank selection skips the whole debit, so DMM keeps whatever it held before.
            If _fDHote.Valeur.Trim <> "" Then
                ' Valeur is a comma-separated list, so "12,15,20" becomes three entries in
                ' DMM.Values. The other settings are copied as they are from the dialog.
                DMM = New DebitManuelMultiple
                DMM.Values = _fDHote.Valeur.Split(",")
                DMM.Date_Action = _fDHote.Date_Action
                DMM.Usage = _fDHote.Usage
                DMM.Borne = _fDHote.Borne
                DMM.Nombre = _fDHote.Nombre
                DMM.Detail = _fDHote.Detail
                DMM.Montant = _fDHote.Montant
                DMM.PltStd = _fDHote.PltStd
                DMM.Aide = _fDHote.Aide
                DMM.ListeArticlesCafet = _fDHote.ListeArticlesCafet
                ' Succes is reset before the run because DMM lives beyond a single click. Only
                ' DebitManuelCollectif setting it to True can trigger the refresh below.
                DMM.Succes = False
                ' DMM is a form field rather than a local because a ThreadStart target takes no
                ' arguments. All of its inputs must therefore be filled in before this call.
                StartTraitement(New System.Threading.ThreadStart(AddressOf DebitManuelCollectif), _
                                Me.grdHistoResto.ProgressBar)
                ' The history is refreshed and the tabs reset only when the run reported success
                ' and was not cancelled. Otherwise the screen stays as it was.
                If DMM.Succes = True AndAlso Me.TraitementAnnule = False Then
                    SelectHistoCafet()
                    ' On enlève le bouton "Appliquer" des paramètres de manipulation
                    Me.cmdHistoAppliquer.Visible = False
                    ' Remise à vide des onglets
                    ResetTab()
                End If
            End If
        End If
    End Sub

    Private Sub tabEdition_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabEdition.SelectedTabChanged
        ' The caisse grid is visible only on the Passage, Article and Synthese tabs.
        With grdEditionCaisse
            .Visible = Me.tabEdition.SelectedTab.Key = "Passage" Or _
                        Me.tabEdition.SelectedTab.Key = "Article" Or _
                        Me.tabEdition.SelectedTab.Key = "Synthese"
            ' On Synthese, the option handler decides group visibility and whether the grid is
            ' enabled. It is called with Nothing arguments, which works because it never reads
            ' sender or e. Every other tab shows both groups and enables the grid.
            If Me.tabEdition.Tabs("Synthese").Selected = True Then
                optEditionSynthese_ValueChanged(Nothing, Nothing)
            Else
                Me.grpEditionUsage.Visible = True
                Me.grpEditionDetail.Visible = True
                .Enabled = True
            End If
        End With
        ' This overrides the detail group visibility set just above, so it shows only on Passage
        ' and Absent. For example, Synthese with "conso" first makes it visible and then hides it
        ' again here.
        Me.grpEditionDetail.Visible = Me.tabEdition.SelectedTab.Key = "Passage" Or _
                                      Me.tabEdition.SelectedTab.Key = "Absent"
        ' A Tag of Nothing means the tab was never loaded, and False means it was marked stale.
        ' Either case reloads its data.
        If Me.tabEdition.SelectedTab.Tag Is Nothing Or (Not Me.tabEdition.SelectedTab.Tag) Then
            ' Chargement des données dans la config
            ChargeTabEdition()
        End If
    End Sub

    Private Sub cboEditionFamille_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEditionFamille.ValueChanged
        ' Both the article list and the sub-family choices depend on the selected family, so both
        ' are rebuilt.
        SelectListeEditionArticle()
        SelectComboEditionSousFamille()
    End Sub

    Private Sub cboEditionSousFamille_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEditionSousFamille.ValueChanged
        SelectListeEditionArticle()
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        StartTraitement(New System.Threading.ThreadStart(AddressOf EditionImpression), fMain.ProgressBar)
    End Sub

    ''' <summary>
    ''' Only the "conso" value shows the usage and detail groups, enables the caisse grid and
    ''' enables the include-self checkbox. Any other value hides or disables all four together.
    ''' </summary>
    Private Sub optEditionSynthese_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEditionSynthese.ValueChanged
        grpEditionUsage.Visible = (optEditionSynthese.Value = "conso")
        grpEditionDetail.Visible = grpEditionUsage.Visible
        grdEditionCaisse.Enabled = grpEditionUsage.Visible
        chkEditionSyntheseInclureSelf.Enabled = grpEditionUsage.Visible
    End Sub

#Region "Création d'article"
    Private Sub grdArticle_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdArticle.AfterSelectChange
        ' The preview is left alone in add mode, where BoutonsArticle_AjouterClick sets it up
        ' itself. Outside add mode it follows the first selected row. Its display settings are
        ' read from the first row of that row's first child band, and a row without children
        ' leaves the preview unchanged.
        If Me.grdArticle.ModeEdit <> ModeEdit.Ajout Then
            If grdArticle.Selected.Rows.Count > 0 Then
                If grdArticle.Selected.Rows(0).HasChild Then
                    Me.BoutonCafetApercu.Text = grdArticle.Selected.Rows(0).Cells("Article_Lib").Text
                    Me.BoutonCafetApercu.FontSize = CSng(grdArticle.Selected.Rows(0).ChildBands(0).Rows(0).Cells("Article_Font_Size").Value)
                    ' Colours are stored as ARGB integers and rebuilt with Color.FromArgb.
                    Me.BoutonCafetApercu.BackColor = Color.FromArgb(CInt(grdArticle.Selected.Rows(0).ChildBands(0).Rows(0).Cells("Article_Back_Color").Value))
                    Me.BoutonCafetApercu.ForeColor = Color.FromArgb(CInt(grdArticle.Selected.Rows(0).ChildBands(0).Rows(0).Cells("Article_Fore_Color").Value))
                    Me.BoutonCafetApercu.ImageFile = grdArticle.Selected.Rows(0).ChildBands(0).Rows(0).Cells("Article_Icon").Text
                    ' An empty Article_Clavier hides the shortcut. Otherwise CChar keeps the first
                    ' character of the text, and that character is mapped to a key code.
                    If grdArticle.Selected.Rows(0).ChildBands(0).Rows(0).Cells("Article_Clavier").Text <> "" Then
                        Me.BoutonCafetApercu.ShortCut.Visible = True
                        BoutonCafetApercu.ShortCut.KeyCode = BoutonCafetApercu.ShortCut.GetKeyCode(CChar(grdArticle.Selected.Rows(0).ChildBands(0).Rows(0).Cells("Article_Clavier").Text))
                    Else
                        Me.BoutonCafetApercu.ShortCut.Visible = False
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub grdArticle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdArticle.KeyPress
        ' Keystrokes are filtered only while the grid is being edited, and only for the two
        ' numeric columns below. A dot or comma is accepted once and replaced by the system
        ' decimal separator, so typing "12,5" or "12.5" gives the same result. A second separator
        ' is swallowed. Backspace (8) always passes.
        If grdArticle.ModeEdit <> ModeEdit.Aucun Then
            Select Case grdArticle.ActiveCell.Column.Key.ToLower
                Case "article_prix_revient"
                    If CStr(e.KeyChar) = "." Or CStr(e.KeyChar) = "," Then
                        If grdArticle.ActiveCell.Text.IndexOf(".") = -1 And grdArticle.ActiveCell.Text.IndexOf(",") = -1 Then
                            e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                        Else
                            e.Handled = True
                        End If
                    Else
                        If Asc(e.KeyChar) <> 8 Then
                            If Not Validation.Validate.IsValidKey(CShort(Asc(e.KeyChar)), Validation.Validate.TypeSaise.Decimale) Then e.Handled = True
                        End If
                    End If
                ' This column uses the same separator rule, but its keys are checked as
                ' MontantNegatif, which lets a minus sign through. An invalid key exits at once,
                ' before the minus check runs.
                Case "article_nb_points"
                    If CStr(e.KeyChar) = "." Or CStr(e.KeyChar) = "," Then
                        If grdArticle.ActiveCell.Text.IndexOf(".") = -1 And grdArticle.ActiveCell.Text.IndexOf(",") = -1 Then
                            e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                        Else
                            e.Handled = True
                        End If
                    Else
                        If Asc(e.KeyChar) <> 8 Then
                            If Not Validation.Validate.IsValidKey(CShort(Asc(e.KeyChar)), Validation.Validate.TypeSaise.MontantNegatif) Then
                                e.Handled = True
                                Exit Sub
                            End If
                        End If
                        ' A minus is refused only when the text already contains one, so typing
                        ' "-" into "-3" is swallowed. A first minus is accepted wherever the caret
                        ' is.
                        If CStr(e.KeyChar) = "-" AndAlso grdArticle.ActiveCell.Text.Length > 0 AndAlso grdArticle.ActiveCell.Text.IndexOf("-") <> -1 Then
                            e.Handled = True
                        End If
                    End If
            End Select
        End If
    End Sub

    Private Sub grdArticle_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdArticle.KeyUp
        ' On every key release in Article_Lib, the label is copied into Article_Nom of the row's
        ' first child. The two values therefore stay equal while the user types.
        If Not Me.grdArticle.ActiveCell Is Nothing Then
            If Me.grdArticle.ActiveCell.Column.Key.ToUpper = "ARTICLE_LIB" Then
                grdArticle.ActiveRow.ChildBands(0).Rows(0).Cells("Article_Nom").Value = grdArticle.ActiveRow.Cells("Article_Lib").Text
            End If
        End If
    End Sub

    Private Sub grdArticle_AfterRowInsert(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdArticle.AfterRowInsert
        ' New rows start with Article_Id 0.
        e.Row.Cells("Article_Id").Value = 0
    End Sub

    Private Sub grdArticle_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdArticle.BeforeCellActivate
        If Me.grdArticle.ModeEdit <> ModeEdit.Aucun Then
            ' Before the SousFamille cell is entered during editing, FiltreSousFamille runs for
            ' that row so the choices can match the row's family.
            If e.Cell.Column.Key.ToUpper = "SousFamille".ToUpper Then FiltreSousFamille(e.Cell.Row)
        End If
    End Sub

    ''' <summary>
    ''' The image picker runs only while BoutonsArticle is in an edit mode, and it acts on the
    ''' grid's active cell. It starts in the folder of the cell's current path when that folder
    ''' exists. The chosen file goes into the cell and onto the preview. Any exception is shown in a
    ''' message box, for example Path.GetDirectoryName rejecting text with invalid path characters.
    ''' </summary>
    Private Sub EditorClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs)
        Dim _fDialog As New OpenFileDialog
        Dim _strInitDir As String = ""
        If Me.BoutonsArticle.ModeEdit <> ModeEdit.Aucun Then
            Try
                _fDialog.Filter = "Images (*.jpg;*.gif;*.bmp;*.ico)|*.BMP;*.JPG;*.GIF;*.ICO|Tous les fichiers (*.*)|*.*"
                _fDialog.Multiselect = False
                If Directory.Exists(Path.GetDirectoryName(grdArticle.ActiveCell.Text.ToString)) Then _fDialog.InitialDirectory = Path.GetDirectoryName(grdArticle.ActiveCell.Text.ToString)
                If _fDialog.ShowDialog = DialogResult.OK Then
                    grdArticle.ActiveCell.Value = _fDialog.FileName
                    Me.BoutonCafetApercu.ImageFile = _fDialog.FileName
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub grdArticle_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdArticle.CellChange
        ' Changing the family clears SousFamille to DBNull, so a sub-family from the old family
        ' cannot stay on the row.
        If e.Cell.Column.Key.ToUpper = "Famille".ToUpper Then
            e.Cell.Row.Cells("SousFamille").Value = System.DBNull.Value
        ElseIf e.Cell.Column.Key.ToUpper = "Article_Back_Color_Edit".ToUpper Then
            ' The colour cells carry a Color-typed ColorPickerEditor, set up when an article is
            ' added, so their editor value converts straight to Color.
            BoutonCafetApercu.BackColor = CType(e.Cell.Editor.Value, Color)
        ElseIf e.Cell.Column.Key.ToUpper = "Article_Fore_Color_Edit".ToUpper Then
            BoutonCafetApercu.ForeColor = CType(e.Cell.Editor.Value, Color)
        ElseIf e.Cell.Column.Key.ToUpper = "Article_Font_Size".ToUpper Then
            ' The raw unmasked text is used only when it is numeric and above the column's
            ' MinValue; anything else falls back to MinValue. With a MinValue of 8, "5" or ""
            ' gives 8 and "12" gives 12. The result is written back into the cell.
            Dim _strFontSize As String = e.Cell.GetText(Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw)
            If IsNumeric(_strFontSize) AndAlso CInt(_strFontSize) > e.Cell.Column.MinValue Then BoutonCafetApercu.FontSize = CSng(_strFontSize) Else BoutonCafetApercu.FontSize = e.Cell.Column.MinValue
            e.Cell.Value = BoutonCafetApercu.FontSize
        ElseIf e.Cell.Column.Key.ToUpper = "Article_Lib".ToUpper Then
            Me.BoutonCafetApercu.Text = e.Cell.Text
        End If
    End Sub

    Private Sub BoutonsArticle_AjouterClick() Handles BoutonsArticle.AjouterClick
        ' An add creates one parent row in band 0 and one detail row in band 1. UpdateData then
        ' commits them before the defaults are filled in.
        ModeControlCafeteria(True)
        Me.grdArticle.ModeEdit = ModeEdit.Ajout
        Me.BoutonCafetApercu.ImageFile = ""
        Me.BoutonCafetApercu.Text = ""
        Me.BoutonCafetApercu.ShortCut.Visible = False
        Dim rowParent As Infragistics.Win.UltraWinGrid.UltraGridRow = grdArticle.Bands(0).AddNew
        Dim rowDetail As Infragistics.Win.UltraWinGrid.UltraGridRow = grdArticle.Bands(1).AddNew
        grdArticle.UpdateData()

        ' One Color-typed ColorPickerEditor is shared by both colour cells. grdArticle_CellChange
        ' relies on that type when it reads e.Cell.Editor.Value.
        Dim editor As New Infragistics.Win.ColorPickerEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings With {.DataType = GetType(Color)}))
        ' The VAT defaults to the first entry of ListTva.
        rowParent.Cells("Tva_Id").Value = ListTva.ValueListItems(0).DataValue
        rowDetail.Cells("Article_Back_Color_Edit").Editor = editor
        rowDetail.Cells("Article_Fore_Color_Edit").Editor = editor
        rowDetail.Cells("Article_Detache").Value = False
        rowDetail.Cells("Article_Back_Color_Edit").Value = BoutonCafetApercu.BackColor
        rowDetail.Cells("Article_Fore_Color_Edit").Value = BoutonCafetApercu.ForeColor
        ' The font size starts from the preview's size, raised to the column's MinValue when it is
        ' smaller.
        rowDetail.Cells("Article_Font_Size").Value = IIf(BoutonCafetApercu.FontSize < rowDetail.Cells("Article_Font_Size").Column.MinValue, rowDetail.Cells("Article_Font_Size").Column.MinValue, BoutonCafetApercu.FontSize)
        ' The icon cell starts with a prompt text taken from resources, not with a file path.
        rowDetail.Cells("Article_Icon").Value = rmMessage.GetString(Me.Name & ".Select_Icon")
        rowParent.ExpandAll()
        ' The parent row is expanded so the detail row shows, and focus goes to the label cell of
        ' the new row.
        grdArticle.CellFocus(rowParent.Index, "Article_Lib")
    End Sub

    Private Sub BoutonsArticle_ModifierClick() Handles BoutonsArticle.ModifierClick
        ModeControlCafeteria(True)
        Me.grdArticle.ModeEdit = ModeEdit.Modification
    End Sub

    Private Sub BoutonsArticle_SupprimerClick() Handles BoutonsArticle.SupprimerClick
        ' An article is deleted only when a row is selected and the user answers Yes. With no
        ' selection, a message asks the user to pick one.
        If grdArticle.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprArticle"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteArticle()
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectArticle"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsArticle_ValiderClick() Handles BoutonsArticle.ValiderClick
        ' The edit mode is read from BoutonsArticle, not from the grid. If validation fails,
        ' Cancel is set on BoutonsArticle, and the grid stays in its current mode with the input
        ' kept.
        If Me.IsSaisieValideArticle Then
            If Me.BoutonsArticle.ModeEdit = ModeEdit.Ajout Then
                InsertArticle()
            ElseIf Me.BoutonsArticle.ModeEdit = ModeEdit.Modification Then
                UpdateArticle()
            End If
            ModeControlCafeteria(False)
            Me.grdArticle.ModeEdit = ModeEdit.Aucun
            ResetTab()
        Else
            BoutonsArticle.Cancel = True
        End If
    End Sub

    Private Sub BoutonsArticle_AnnulerClick() Handles BoutonsArticle.AnnulerClick
        ' Cancelling does not revert rows one by one. It reloads the article list through
        ' SelectListeArticle, which discards unsaved edits.
        ModeControlCafeteria(False)
        Me.grdArticle.ModeEdit = ModeEdit.Aucun
        SelectListeArticle()
    End Sub

    Private Sub cmdImprimerArticleConfig_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImprimerArticleConfig.Click
        StartTraitement(New System.Threading.ThreadStart(AddressOf ImpressionArticleConfig), fMain.ProgressBar)
    End Sub
#End Region

#Region " Disposition des boutons "
    Private Sub cboCaisse_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCaisse.ValueChanged
        ' Clearing the register combo to Nothing leaves the current buttons in place.
        If Me.cboCaisse.Value IsNot Nothing Then InitGroupeBoutons()
    End Sub

    Private Sub cmdAjouterGroupe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjouterGroupe.Click
        ' The new screen is appended and selected as the last tab. The rename box then opens at
        ' that tab's position.
        AddEcran(True)
        Me.tabEcrans.SelectedTab = Me.tabEcrans.Tabs(Me.tabEcrans.Tabs.Count - 1)
        ModifTextOnglet(GetTabLocation)
    End Sub

    Private Sub cmdSupprimerGroupe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSupprimerGroupe.Click
        ' The last remaining screen cannot be removed, so the button does nothing when only one
        ' tab exists.
        If Me.tabEcrans.Tabs.Count <> 1 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprEcran"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                RemoveEcran()
            End If
        End If
    End Sub

    Private Sub cmdEffacerTous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEffacerTout.Click
        If Not Me.tabEcrans.SelectedTab Is Nothing Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprBoutons"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                ' Recherche le groupe de boutons TS_BoutonCafetGroupe
                Dim uctl As Control
                ' Only TS_BoutonCafetGroupe controls placed directly on the selected page are
                ' cleared. Controls nested inside other containers are not reached by this loop.
                For Each uctl In Me.tabEcrans.SelectedTab.TabPage.Controls
                    ' Bouton catégorie
                    If TypeOf uctl Is TS_BoutonCafetGroupe Then
                        CType(uctl, TS_BoutonCafetGroupe).Clear()
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub cmdPlaceBouton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPlaceBouton.Click
        Dim _fPlaceBouton As New frmCafetPlaceBouton
        If _fPlaceBouton.ShowDialog = DialogResult.OK Then
            InitGroupeBoutons()
        End If
    End Sub

    Private Sub tabEcrans_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles tabEcrans.DoubleClick
        ' Renaming needs full ConfigCafe access. It starts only if the double-click fell inside
        ' the rectangle built from GetTabLocation and TabSize, compared in the tab control's own
        ' coordinates.
        If Autorisation.TypeAcces(Droit.ConfigCafe, True) = TypeAcces.Complet Then
            Dim _Point As Point = GetTabLocation()
            Dim _rectTab As New Rectangle(_Point.X, _Point.Y, Me.tabEcrans.TabSize.Width, Me.tabEcrans.TabSize.Height)
            If _rectTab.Contains(Me.tabEcrans.PointToClient(System.Windows.Forms.Control.MousePosition)) Then
                ModifTextOnglet(_Point)
            End If
        End If
    End Sub

    Private Sub tabEcrans_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tabEcrans.DragOver
        ' While a TS_BoutonCafet is dragged, hovering over a tab header selects that screen.
        ' Headers are assumed to have equal widths: x = TabSize.Width × (tab index − first
        ' displayed index). With a width of 80, first displayed tab 2 and tab 4, x is 160.
        If Autorisation.TypeAcces(Droit.ConfigCafe, True) = TypeAcces.Complet AndAlso e.Data.GetDataPresent(GetType(TS_BoutonCafet)) Then
            e.Effect = DragDropEffects.None

            For TabIndex As Integer = 0 To tabEcrans.Tabs.Count - 1
                Dim i As Integer = tabEcrans.Tabs.Item(TabIndex).Index - tabEcrans.FirstDisplayedTab.Index
                Dim pointTab As Point = New Point(tabEcrans.TabSize.Width * i, 0)
                Dim rectTab As Rectangle = New Rectangle(pointTab.X, pointTab.Y, Me.tabEcrans.TabSize.Width, Me.tabEcrans.TabSize.Height)
                ' A 20-pixel strip at the left edge steps back one tab when earlier tabs are
                ' scrolled out of view. It is checked in every loop pass, so it wins over any
                ' header match.
                Dim _rectMove As Rectangle = New Rectangle(0, 0, 20, Me.tabEcrans.TabSize.Height)
                ' bouge les onglets quand la fléche est a gauche
                If _rectMove.Contains(Me.tabEcrans.PointToClient(System.Windows.Forms.Control.MousePosition)) AndAlso Me.tabEcrans.FirstDisplayedTab.Index > 0 Then
                    ' Ticks divided by 10000 gives milliseconds. dtTime limits this step to one
                    ' every 500 ms, so holding the cursor still scrolls back gradually.
                    If dtTime + 500 < Date.Now.Ticks / 10000 AndAlso (Me.tabEcrans.FirstDisplayedTab.Index - 1) <> Me.tabEcrans.SelectedTab.Index Then ' Le temps
                        Me.tabEcrans.Tabs.Item(Me.tabEcrans.FirstDisplayedTab.Index - 1).Selected = True
                        dtTime = Date.Now.Ticks / 10000
                    End If
                    e.Effect = DragDropEffects.Move
                    Exit Sub
                ElseIf rectTab.Contains(Me.tabEcrans.PointToClient(System.Windows.Forms.Control.MousePosition)) Then
                    ' Sélection automatique de l'onglet
                    If TabIndex <> Me.tabEcrans.SelectedTab.Index Then
                        ' Temporisation pour les onglets qui
                        If TabIndex - Me.tabEcrans.FirstDisplayedTab.Index = 5 Then
                            ' The tab five places past the first displayed one uses the same 500
                            ' ms delay. All other tabs under the cursor are selected at once.
                            If dtTime + 500 < Date.Now.Ticks / 10000 Then
                                Me.tabEcrans.Tabs.Item(TabIndex).Selected = True
                                dtTime = Date.Now.Ticks / 10000
                            End If
                        Else
                            Me.tabEcrans.Tabs.Item(TabIndex).Selected = True
                        End If
                    End If
                    e.Effect = DragDropEffects.Move
                    Exit Sub
                End If
            Next
        Else
            ' Without full access, or when the dragged data is not a button, dropping is refused.
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub txtModifTextOnglet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtModifTextOnglet.KeyUp
        ' Enter commits the new tab text. Leaving the box only hides it, without committing.
        If e.KeyCode = Keys.Enter Then ValideTextOnglet()
    End Sub

    Private Sub txtModifTextOnglet_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtModifTextOnglet.Validating
        Me.txtModifTextOnglet.Visible = False
    End Sub

    Private Sub GroupeBoutons_ArticleChanged() Handles GroupeBoutons.ArticleChanged
        ' Flag pour savoir si les articles de la Caisse ont changés
        ' et donc si la synthese doit etre rechargée
        Me.tabCafeteria.Tabs("Articles").Tag = False
    End Sub

    Private Sub cmdSaveBouton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSaveBouton.Click
        Dim _fDialog As New SaveFileDialog
        ' The dialog title names the current register, and ".xml" is appended when the user types
        ' no extension.
        _fDialog.Title = "Sauvegarde de la disposition des boutons - " + cboCaisse.Text
        _fDialog.DefaultExt = ".xml"
        _fDialog.AddExtension = True
        _fDialog.Filter = "Fichiers XML (*.xml)|*.xml|Tous (*.*)|*.*"
        If _fDialog.ShowDialog = DialogResult.OK Then
            SaveBouton(_fDialog.FileName)
        End If
    End Sub

    Private Sub cmdLoadBouton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLoadBouton.Click
        Dim _fDialog As New OpenFileDialog
        _fDialog.Title = "Charge une disposition de boutons"
        _fDialog.CheckFileExists = True
        _fDialog.DefaultExt = ".xml"
        _fDialog.AddExtension = True
        _fDialog.Filter = "Fichiers XML (*.xml)|*.xml|Tous (*.*)|*.*"
        If _fDialog.ShowDialog = DialogResult.OK Then
            ' Loading replaces the current layout, so the user must confirm first.
            If MessageBox.Show("La disposition actuelle sera définitivement perdue." & _
                   Chr(13) & Chr(10) & "Etes-vous sûr de vouloir charger une nouvelle disposition d'articles ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                LoadBouton(_fDialog.FileName)
            End If
        End If
    End Sub
#End Region

#Region "Tab Configuration"
    Private Sub tabConfiguration_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabConfiguration.SelectedTabChanged
        ' The same loaded-flag rule as the edition tabs applies: a Tag of Nothing or False
        ' triggers ChargeTabConfiguration.
        If Me.tabConfiguration.SelectedTab.Tag Is Nothing Or (Not Me.tabConfiguration.SelectedTab.Tag) Then
            ' Chargement des données dans la config
            ChargeTabConfiguration()
        End If
    End Sub

    Private Sub BoutonsCaisse_AjouterClick() Handles BoutonsCaisse.AjouterClick
        Me.grdCaisse.ModeEdit = ModeEdit.Ajout
        ModeControlCafeteria(True)
        ' A new register starts open. Its number is the row count after AddNew, so three existing
        ' registers give the new one 4. Focus then goes to its label.
        Dim rowCaisse As Infragistics.Win.UltraWinGrid.UltraGridRow = Me.grdCaisse.Bands(0).AddNew
        rowCaisse.Cells("Caisse_Ouvert").Value = True
        rowCaisse.Cells("Caisse_Num").Value = Me.grdCaisse.Rows.Count
        Me.grdCaisse.CellFocus(rowCaisse.Index, "Caisse_Lib")
    End Sub

#End Region

End Class
