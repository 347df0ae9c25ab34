' Wraps an Infragistics UltraGrid inside a user control: it handles the grid's events, adds its
' own behaviour, and then re-raises most of them under the same names for the hosting form. The
' row expansion, activation and key handling depend on the shared fields _ModeEdit, _ModeExpand
' and _ColonneSelect. In visualisation mode, clicks expand or collapse rows and the space bar
' toggles a check column. In adding mode, the user is held on the last top-level row. Keys that
' are not intercepted start an incremental search on a chosen column.
#Region " Imports "

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid.ExcelExport


#End Region

Partial Public Class TS_Grid
    Inherits System.Windows.Forms.UserControl


#Region " Events de la grid "

	''' <summary>
	''' Evenement avant activation d'une cellule.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub grd_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grd.BeforeCellActivate
                Dim bExpandeOK As Boolean
                Dim occell As Infragistics.Win.UltraWinGrid.UltraGridRow
                ' In visualisation mode the clicked row is selected for every column, including
                ' the select column that is exempted just below.
                If _ModeEdit = ModeEdit.Visu Then
                    e.Cell.Row.Selected = True
                End If
		' The comparison ignores case. When _ColonneSelect is Nothing, every column gets the
		' mode-specific handling.
		If _ColonneSelect Is Nothing OrElse e.Cell.Column.Key.ToUpper <> _ColonneSelect.ToUpper Then
			Select Case _ModeEdit
				Case ModeEdit.Visu

					' A click in visualisation mode toggles the row. A collapsed row is only
					' expanded when it has children, so childless rows stay as they are.
					If e.Cell.Row.Expanded Then
						e.Cell.Row.Expanded = False
					Else
						If e.Cell.Row.HasChild Then e.Cell.Row.Expanded = True
					End If

					' Activation is always cancelled here, so cells are never entered for editing
					' in visualisation mode.
					e.Cancel = True

				Case ModeEdit.Ajout

                                        'Vérification de l'expansion du ligne dans laquelle on veut aller
                                        bExpandeOK = False
                                        occell = e.Cell.Row

                                        ' Climbs to the top-level row that owns the clicked cell.
                                        ' bExpandeOK ends up True only when the click was inside a
                                        ' child band.
                                        While occell.HasParent = True
                                            occell = occell.ParentRow
                                            bExpandeOK = True
                                        End While


                                        ' Example: with 5 top-level rows and a click in a child of
                                        ' row index 2, occell.Index is 2 and differs from 4.
                                        ' Activation is then cancelled and focus is sent to row 4
                                        ' with the same column key.
                                        If (occell.Index <> (grd.Rows.Count - 1)) Then

                                            e.Cancel = True

					Try
                                                ' CellFocus can throw when the column key does not
                                                ' exist at the level it targets. That failure is
                                                ' reported to the user instead of propagating.
                                                CellFocus(grd.Rows.Count - 1, e.Cell.Column.Key, bExpandeOK)       'Ajout d'une cellule du sous-tableau
					Catch ex As Exception
						MessageBox.Show("La cellule '" & e.Cell.Column.Key & "' n'appartient pas au sous-tableau de la dernière ligne (peut-être à un de ses sous-tableaux)." & vbCrLf & vbCrLf & "Veuillez continuer à renseigner la ligne que vous étiez en train d'ajouter (celle en bas de tableau).", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					End Try

				End If
			End Select
		End If

		' Raised in every mode, after any cancellation, so subscribers see e.Cancel already set
		' and can override it.
		RaiseEvent BeforeCellActivate(sender, e)

	End Sub

	Private Sub grd_BeforeCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles grd.BeforeCellUpdate

		RaiseEvent BeforeCellUpdate(sender, e)

	End Sub

	Private Sub grd_BeforeRowActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grd.BeforeRowActivate

        RaiseEvent BeforeRowActivate(sender, e)

    End Sub

	Private Sub grd_BeforeRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grd.BeforeRowCollapsed


        RaiseEvent BeforeRowCollapsed(sender, e)

    End Sub

    Private Sub grd_BeforeRowDeactivate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles grd.BeforeRowDeactivate

        ' The open row is collapsed before the event is forwarded, whether or not the deactivation
        ' is later cancelled.
        CollapseRow()
        RaiseEvent BeforeRowDeactivate(sender, e)

    End Sub

    Private Sub grd_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grd.BeforeRowExpanded

        ' In simulated expand mode while adding, only the last top-level row may expand. Returning
        ' early also keeps BeforeRowExpanded from being raised for the refused row.
        If _ModeExpand = ModeExpand.Simule AndAlso _ModeEdit = ModeEdit.Ajout AndAlso e.Row.Index < grd.Rows.Count - 1 Then
			e.Cancel = True
			Exit Sub
		End If
		' Band colours are applied before the row opens, so the children are drawn with them.
		Me.ColorBands()
        ' The cascade only applies when the first child band holds exactly one row. With zero rows
        ' or several rows, nothing more is expanded.
        If e.Row.HasChild AndAlso e.Row.ChildBands(0).Rows.Count = 1 Then
			If _ExpandDetail = True Then   ' on expande le détail
				' When _ExpandDetail is set, the single child opens unconditionally. Otherwise it
				' opens only when its own first child row also has children.
				e.Row.ChildBands(0).Rows(0).Expanded = True
			Else
				' on ne refait pas les traitements de toutes façons c'est une simulation, on la refait
				If e.Row.ChildBands(0).Rows(0).HasChild AndAlso e.Row.ChildBands(0).Rows(0).ChildBands(0).Rows.Count > 0 AndAlso e.Row.ChildBands(0).Rows(0).ChildBands(0).Rows(0).HasChild Then
					e.Row.ChildBands(0).Rows(0).Expanded = True
				End If
			End If
        End If

        RaiseEvent BeforeRowExpanded(sender, e)

    End Sub

	Private Sub grd_BeforeRowFilterDropDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowFilterDropDownEventArgs) Handles grd.BeforeRowFilterDropDown

        RaiseEvent BeforeRowFilterDropDown(sender, e)

    End Sub

    Private Sub grd_BeforeRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowRegionScrollEventArgs) Handles grd.BeforeRowRegionScroll

        CollapseRow()
        RaiseEvent BeforeRowRegionScroll(sender, e)

    End Sub


    Private Sub grd_BeforeSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSelectChangeEventArgs) Handles grd.BeforeSelectChange

		RaiseEvent BeforeSelectChange(sender, e)

    End Sub

    Private Sub grd_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles grd.BeforeSortChange

		' A new sorter is built on every sort change, so SortColumn and Order start from whatever
		' GridColumnSorter gives a fresh instance.
		Dim grc As New GridColumnSorter

		' A custom comparer is only installed when rows exist, and only for the first sorted
		' column of a String type. Other columns keep the grid's default sorting.
		If grd.Rows.Count > 0 And e.SortedColumns.Count > 0 Then
			' The comparison kind is chosen in priority order: columns listed in
			' _ColumnsSortedByValue, then numeric-looking, then date-looking, then plain text.
			If e.SortedColumns(0).DataType Is GetType(String) Then

				' renseigner le comporator
				If _ColumnsSortedByValue IsNot Nothing AndAlso _ColumnsSortedByValue.Contains(e.SortedColumns(0).Key) Then

					grc.SortType = GridColumnSorter.Sort.Value

				ElseIf Me.ColumnIsNumeric(e.SortedColumns(0)) Then

					grc.SortType = GridColumnSorter.Sort.Numeric

				ElseIf Me.ColumnIsDate(e.SortedColumns(0)) Then

					grc.SortType = GridColumnSorter.Sort.Date

				Else

					grc.SortType = GridColumnSorter.Sort.Text

				End If

				' mettre le bon sens, si on change de colonne, on force l'ascending
				If e.SortedColumns(0).Index = grc.SortColumn Then

					If grc.Order = SortOrder.Ascending Then
						grc.Order = System.Windows.Forms.SortOrder.Descending
					Else
						grc.Order = System.Windows.Forms.SortOrder.Ascending
					End If

				Else

					grc.SortColumn = e.SortedColumns(0).Index
					grc.Order = System.Windows.Forms.SortOrder.Ascending

				End If

				' The comparer is attached to the column of the band being sorted, which may be a
				' child band.
				e.Band.Columns(e.SortedColumns(0).Key).SortComparer = grc

			End If

		End If

        RaiseEvent BeforeSortChange(sender, e)

    End Sub

    Private Sub grd_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grd.CellChange

		' A change in the ShowSelectColonne column refreshes the appearance of that row. The
		' comparison ignores case.
		If e.Cell.Column.Key.ToUpper = UCase(ShowSelectColonne) Then
			ChangeSelectApparence(e.Cell.Row)
		End If

		RaiseEvent CellChange(sender, e)
		' A row checked by a click in the select column (SelectColonne, or B_SELECT as AjoutPanier
		' reads it) is counted and reported, as the space bar does (after the form's own handler, whose count it sets right).
		If e.Cell.Column.Key.ToUpper = UCase(SelectColonne) OrElse e.Cell.Column.Key.ToUpper = "B_SELECT" Then
			' Only top-level rows are counted, and only cells whose value equals True. For
			' example, values True, DBNull and True give _NbSelect = 2.
			_NbSelect = grd.Rows.Cast(Of UltraGridRow).Count(Function(r) Equals(r.Cells(e.Cell.Column.Key).Value, True))
			RaiseEvent SelectChange()
		End If

	End Sub

	Private Sub grd_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grd.ClickCellButton

		RaiseEvent ClickCellButton(sender, e)

	End Sub

    Private Sub grd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.DoubleClick

		Dim UIElement As Infragistics.Win.UIElement

		' The element under the mouse is used because the DoubleClick event carries no position.
		UIElement = grd.DisplayLayout.UIElement.LastElementEntered

		If UIElement Is Nothing Then
			Exit Sub
		End If
 
        Dim gridRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim RowUIElement As Infragistics.Win.UltraWinGrid.RowUIElement
 
		If TypeOf UIElement Is Infragistics.Win.UltraWinGrid.RowUIElement Then
			RowUIElement = UIElement
		Else
			' A double-click on a cell or other inner element is resolved up to the row element
			' that contains it.
			RowUIElement = CType(UIElement.GetAncestor(GetType(Infragistics.Win.UltraWinGrid.RowUIElement)), Infragistics.Win.UltraWinGrid.RowUIElement)
		End If

		If RowUIElement Is Nothing Then

			Exit Sub
		End If
 
        gridRow = RowUIElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow))

		If gridRow Is Nothing Then

			Exit Sub

		Else
			' The hosting form only sees double-clicks that land on a row. Double-clicks on empty
			' grid space return before this point.
			RaiseEvent DoubleClick(sender, e)

		End If

	End Sub

    Private Sub grd_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grd.InitializeLayout

        RaiseEvent InitializeLayout(sender, e)

    End Sub

    Private Sub grd_InitializePrintPreview(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintPreviewEventArgs) Handles grd.InitializePrintPreview

        ' The preview dialog is sized to the working area of the primary screen.
        e.PrintPreviewSettings.DialogLeft = System.Windows.Forms.SystemInformation.WorkingArea.X
        e.PrintPreviewSettings.DialogTop = System.Windows.Forms.SystemInformation.WorkingArea.Y
        e.PrintPreviewSettings.DialogHeight = System.Windows.Forms.SystemInformation.WorkingArea.Height
        e.PrintPreviewSettings.DialogWidth = System.Windows.Forms.SystemInformation.WorkingArea.Width


        RaiseEvent InitializePrintPreview(sender, e)

    End Sub

	Private Sub grd_InitPrintPreview(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintPreviewEventArgs)

		Dim nbcol As Integer = 0
		Dim occolonne As Infragistics.Win.UltraWinGrid.UltraGridColumn

		Try
			' Only the columns of the band behind grd.Rows are counted. Any exception stops the
			' count and keeps the total reached so far.
			For Each occolonne In grd.Rows.Band.Columns
				If Not occolonne.Hidden Then
					nbcol += 1
				End If
			Next
		Catch
		End Try

        ' Eight or more visible columns switch the page to landscape. Seven or fewer stay
        ' portrait.
        e.PrintDocument.DefaultPageSettings.Landscape = nbcol > 7

        e.PrintDocument.DefaultPageSettings.Margins = New Printing.Margins(50, 50, 50, 50)
		' The header joins the establishment header, the print title and the current date and
		' time, separated by tabs.
		e.DefaultLogicalPageLayoutInfo.PageHeader = EnteteEtab(Etab_Id) & vbTab & TitreImpression & vbTab & Now.ToString
		e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 80
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Name = "Arial"
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 8
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Left
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Top
		e.DefaultLogicalPageLayoutInfo.PageHeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.None
		e.DefaultLogicalPageLayoutInfo.PageFooterBorderStyle = Infragistics.Win.UIElementBorderStyle.None
		' The footer holds the Infragistics page-number token, right-aligned. FitWidthToPages = 1
		' scales the grid to one page wide.
		e.DefaultLogicalPageLayoutInfo.PageFooter = "<#>"
		e.DefaultLogicalPageLayoutInfo.PageFooterAppearance.TextHAlign = Infragistics.Win.HAlign.Right
		e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1
	End Sub

	Private Sub grd_InitPrint(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs)

        ' Unlike the preview setup, direct printing is always portrait, whatever the column count.
        e.PrintDocument.DefaultPageSettings.Landscape = False
        e.PrintDocument.DefaultPageSettings.Margins = New Printing.Margins(50, 50, 50, 50)

		e.DefaultLogicalPageLayoutInfo.PageHeader = EnteteEtab(Etab_Id) & vbTab & TitreImpression & vbTab & Now.ToString
		e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 80
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Name = "Arial"
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 8
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Left
		e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Top
		e.DefaultLogicalPageLayoutInfo.PageHeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.None
		e.DefaultLogicalPageLayoutInfo.PageFooterBorderStyle = Infragistics.Win.UIElementBorderStyle.None
		e.DefaultLogicalPageLayoutInfo.PageFooter = "<#>"
		e.DefaultLogicalPageLayoutInfo.PageFooterAppearance.TextHAlign = Infragistics.Win.HAlign.Right
		e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1
	End Sub

	Private Sub grd_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grd.InitializeRow

		RaiseEvent InitializeRow(sender, e)

	End Sub
    Private Sub grd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.KeyDown

        ' With no rows, the key is neither forwarded nor used for search, selection or shortcuts.
        If grd.Rows Is Nothing Then

            ' déjà on s'en fout s'il n'y a aucun enregistrement
            Exit Sub

        ElseIf grd.Rows.Count = 0 Then
            'on sort de là

            Exit Sub
        End If

        ' vu que le Script caller est avant le CTRL + F , il NE FAUT PAS d'exit sub

        RaiseEvent KeyDown(sender, e)

        If e.Control Then

            '-----------------------------------
            'RECHERCHE Évènement de la grid
            '-----------------------------------

            Select Case e.KeyCode
                ' Ctrl+F and Ctrl+B stop here. Any other Ctrl combination carries on into the
                ' branches below as if Ctrl were not held.
                Case Keys.F
                    Me.Recherche()
                    Exit Sub
                Case Keys.B
                    Me.AjoutPanier()
                    Exit Sub
            End Select


        End If
        ' Alt+S and Alt+P step through search results. Every other Alt combination is ignored and
        ' skips both the space handling and the search.
        If e.Alt Then
            '-----------------------------------
            'RECHERCHE ALT S Évènement de la grid
            '-----------------------------------

            Select Case e.KeyCode
                Case Keys.S
                    Me.RechercheSuivant()
                Case Keys.P
                    Me.RecherchePrecedent()
                Case Keys.Q, Keys.R
                    ' rien
                Case Else
            End Select

        Else

            '-----------------------------------
            'CLICK ESPACE Évènement de la grid
            '-----------------------------------

            If _ModeEdit = ModeEdit.Visu OrElse _ForceMultiSelect = True Then

                ' The space bar is handled in visualisation mode, or in any mode when
                ' multi-selection is forced.
                If e.KeyCode = Keys.Space Then

					Dim uiElem As Infragistics.Win.UIElement = Nothing
					Dim ChkBoxElem As CheckBoxUIElement = Nothing
					Dim cellule As UltraGridCell = Nothing
					Dim ColumnName As String = ""
					Dim nvleselection As Boolean = False
                    Dim bSelect As Boolean = False


					' The target column is taken from the first check box element found under the
					' control. The space bar therefore toggles that column, not necessarily the
					' active cell.
					uiElem = Me.UIElement.GetDescendant(GetType(CheckBoxUIElement))

					If uiElem IsNot Nothing AndAlso grd.Rows.Count > 0 Then

                        ChkBoxElem = CType(uiElem, CheckBoxUIElement)

						' maintenant que ça marche, on multisélectionne si on clique la barre d'espace, ce qui sera valider via une property AllowMultiSelection
						cellule = CType(ChkBoxElem.GetAncestor(GetType(CellUIElement)).GetContext(GetType(UltraGridCell)), UltraGridCell)
						ColumnName = cellule.Column.Key

						If cellule.Column.Hidden = False Then

							' on vérifie la visibilité du pas des colonnes select ne pas cliquer
							If grd.DisplayLayout.Override.RowSelectors <> DefaultableBoolean.False OrElse cellule.Band.Override.RowSelectors <> DefaultableBoolean.False Then

								' Toggling needs visible row selectors at grid or band level, at
								' least one selected row, and a Boolean cell in the first selected
								' row.
								If grd.Selected.Rows.Count > 0 AndAlso grd.Selected.Rows(0).Cells.Exists(ColumnName) AndAlso grd.Selected.Rows(0).Cells(ColumnName).Column.DataType Is GetType(Boolean) Then

									' on inverse le sens de la sélection par rapport au premier élément
									nvleselection = CBool(Not grd.Selected.Rows(0).Cells(ColumnName).Value)

                                    grd.BeginUpdate()

                                    For Each orw As UltraGridRow In grd.Selected.Rows

										' Example: selected rows holding True, False and True give
										' nvleselection = False. Rows 1 and 3 change, so bSelect
										' becomes True, and all three end up False.
										If bSelect = False AndAlso orw.Cells(ColumnName).Value <> nvleselection Then
											' c'est qu'au moins une ligne a changé de valeur donc on le considèrera comme une saisie dont le event sera levé
											bSelect = True
										End If

										orw.Cells(ColumnName).Value = nvleselection

									Next

									If bSelect = True Then

										' calcul et affichage dans la statusbar
										_NbSelect = 0
										Dim olrw As UltraGridRow

										' The count walks the sibling rows of the checkbox's row,
										' so inside a child band only that band's rows are
										' counted.
										For Each olrw In cellule.Row.ParentCollection

											If CType(olrw.Cells(ColumnName).Value, Boolean) = True Then
												_NbSelect += 1
											End If

										Next

										' The status bar panel shows a localised label followed by
										' the count. SelectChange is raised only when at least one
										' value really changed.
										StatusBarGrid.Panels("NbSelect").Text = rmLibelle.GetObject("TS_Grid.nbselect") & _NbSelect.ToString

										RaiseEvent SelectChange()

									End If

                                    ' UpdateData pushes the new values to the data source before
                                    ' painting resumes with EndUpdate.
                                    grd.UpdateData()

                                    grd.EndUpdate()

                                    e.Handled = True

                                End If

                            End If

                        End If

                    End If

                    ' The space bar never reaches the incremental search in these modes, even when
                    ' nothing was toggled.
                    Exit Sub

                End If

            End If

            If _ModeEdit <> ModeEdit.Visu Then

                ' on vérifie qu'on est pas en édition

                If grd.ActiveCell IsNot Nothing Then ' projetF.2 pas de cellule active en cas d'accès à partir du controle d'accés de la barre de tache

                    ' While an editable cell is being typed in, the key is left to the editor so
                    ' it does not start a search.
                    If grd.ActiveCell.Band.Columns(grd.ActiveCell.Column.Key).CellActivation = Activation.AllowEdit _
                       AndAlso grd.ActiveCell.IsInEditMode Then
                        Exit Sub
                    End If

                End If

            End If

            Select Case e.KeyCode

                ' Navigation, editing and function keys are excluded so they keep their normal
                ' grid behaviour.
                Case Keys.Add, Keys.Attn, Keys.Back, Keys.Capital, Keys.Capital, Keys.Clear, _
                     Keys.Crsel, Keys.Decimal, Keys.Delete, Keys.Divide, Keys.Down, Keys.End, Keys.Enter, _
                     Keys.EraseEof, Keys.Escape, Keys.Execute, Keys.Exsel, Keys.F1, Keys.F2, Keys.F3, Keys.F4, _
                     Keys.F5, Keys.F6, Keys.F7, Keys.F8, Keys.F9, Keys.F10, Keys.F11, Keys.F12, Keys.F13, Keys.F14, Keys.F15, Keys.F16, Keys.F17, Keys.F18, Keys.F19, Keys.F20, Keys.F21, Keys.F22, Keys.F23, Keys.F24, _
                     Keys.FinalMode, Keys.Help, Keys.Home, Keys.Insert, Keys.Left, Keys.LineFeed, _
                     Keys.Menu, Keys.Next, Keys.Print, Keys.Prior, Keys.Return, Keys.Right, _
                     Keys.Scroll, Keys.Select, Keys.Separator, Keys.Sleep, Keys.Snapshot, _
                     Keys.Subtract, Keys.Tab, Keys.Up, Keys.Zoom
                    ' rien

                Case Else

                    ' The search text is the key's enum name. For example, A gives "A", the
                    ' top-row 5 gives "D5" and keypad 5 gives "NumPad5". The column is picked from
                    ' the first sorted column, else the first visible column, else _ColToSearch.
                    If grd.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
                        'On prend la première colonne triée
                        Search(grd.DisplayLayout.Bands(0).SortedColumns(0), e.KeyCode.ToString, True, True, True)
                    ElseIf _ColToSearch = "" Then
                        'On prend la première colonne visible
                        For i As Integer = 0 To grd.DisplayLayout.Bands(0).Columns.Count - 1
                            If Not grd.DisplayLayout.Bands(0).Columns(i).Hidden Then
                                Search(grd.DisplayLayout.Bands(0).Columns(i), e.KeyCode.ToString, True, True, True)
                                Exit For
                            End If
                        Next
                    Else
                        'On prend la colonne qui a été définie
                        Search(grd.DisplayLayout.Bands(0).Columns(_ColToSearch), e.KeyCode.ToString, True, True, True)
                    End If
            End Select

        End If

    End Sub


#End Region

End Class
