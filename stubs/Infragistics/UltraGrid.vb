' Stand-in for the Infragistics controls (no registry serves them): the grid UltraGrid, shown by a
' DataGridView bound to its DataSource (DataTable, DataView, DataSet and its first table), with the
' layout (bands, columns, headers, overrides), rows, cells, selection and events that the suite uses.

Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraGrid
        Inherits DataGridView

        Public Event InitializePrint As CancelablePrintEventHandler

        Public Event InitializePrintPreview As CancelablePrintPreviewEventHandler

        Public Event AfterCellListCloseUp As CellEventHandler

        Public Event SummaryValueChanged As SummaryValueChangedEventHandler

        Public Event MouseEnterElement As UIElementEventHandler

        Public Event BeforeRowRegionScroll As BeforeRowRegionScrollEventHandler

        Public Event BeforeRowFilterDropDown As BeforeRowFilterDropDownEventHandler

        Public Event AfterRowFilterChanged As AfterRowFilterChangedEventHandler

        Public Event BeforeRowExpanded As CancelableRowEventHandler

        Public Event BeforeRowCollapsed As CancelableRowEventHandler

        Public Event AfterRowCollapsed As RowEventHandler

        Public Event BeforeRowDeactivate As System.ComponentModel.CancelEventHandler

        Public Event AfterRowResize As RowEventHandler

        Private _miseAJour As Integer

        Public Sub BeginUpdate()
            _miseAJour += 1
            SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            If _miseAJour > 0 Then _miseAJour -= 1
            ResumeLayout()
            Invalidate()
        End Sub

        ' Between BeginUpdate and EndUpdate the grid is not painted (a treatment's thread may be
        ' binding it meanwhile).
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If _miseAJour > 0 Then Exit Sub
            MyBase.OnPaint(e)
        End Sub

        Public Function GetRow(ByVal child As ChildRow) As UltraGridRow
            Dim r As RowsCollection = Rows
            If r.Count = 0 Then Return Nothing
            Return If(child = ChildRow.Last, r(r.Count - 1), r(0))
        End Function

        Public ReadOnly Property ActiveRowScrollRegion As New RowScrollRegion()

        Public ReadOnly Property ActiveColScrollRegion As New ColScrollRegion()

        ''' <summary>Prints the rows and columns shown, through a PrintDocument.</summary>

        Public Sub Print()
            Print(RowPropertyCategories.All)
        End Sub

        Public Sub Print(ByVal categories As RowPropertyCategories)
            Dim a As New CancelablePrintEventArgs()
            Using doc As PrintDocument = Document(a.DefaultLogicalPageLayoutInfo)
                a.PrintDocument = doc
                RaiseEvent InitializePrint(Me, a)
                If Not a.Cancel Then doc.Print()
            End Using
        End Sub

        Public Sub PrintPreview()
            PrintPreview(RowPropertyCategories.All)
        End Sub

        Public Sub PrintPreview(ByVal categories As RowPropertyCategories)
            Dim a As New CancelablePrintPreviewEventArgs()
            Using doc As PrintDocument = Document(a.DefaultLogicalPageLayoutInfo)
                a.PrintDocument = doc
                RaiseEvent InitializePrintPreview(Me, a)
                If a.Cancel Then Return
                Using dlg As New PrintPreviewDialog()
                    dlg.Document = doc
                    If a.PrintPreviewSettings.DialogHeight > 0 Then dlg.Height = a.PrintPreviewSettings.DialogHeight
                    If a.PrintPreviewSettings.DialogWidth > 0 Then dlg.Width = a.PrintPreviewSettings.DialogWidth
                    If a.PrintPreviewSettings.DialogTop > 0 OrElse a.PrintPreviewSettings.DialogLeft > 0 Then
                        dlg.StartPosition = FormStartPosition.Manual
                        dlg.Location = New Point(a.PrintPreviewSettings.DialogLeft, a.PrintPreviewSettings.DialogTop)
                    End If
                    dlg.ShowDialog(FindForm())
                End Using
            End Using
        End Sub

        ''' <summary>A document that prints the page header, the visible columns and rows page after page,
        ''' and the page footer (where &lt;#&gt; stands for the page number).</summary>
        Private Function Document(ByVal pages As LogicalPageLayoutInfo) As PrintDocument
            Dim doc As New PrintDocument()
            Dim ligne As Integer = 0
            Dim page As Integer = 0
            AddHandler doc.BeginPrint, Sub(s, e)
                                           ligne = 0
                                           page = 0
                                       End Sub
            AddHandler doc.PrintPage, Sub(s, e)
                                          page += 1
                                          Dim cols As List(Of DataGridViewColumn) = Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
                                          Dim total As Integer = Math.Max(1, cols.Sum(Function(c) c.Width))
                                          Dim echelle As Single = Math.Min(1.0F, CSng(e.MarginBounds.Width / total))
                                          Dim h As Single = Font.GetHeight(e.Graphics) + 4
                                          Dim y As Single = e.MarginBounds.Top
                                          Dim x As Single = e.MarginBounds.Left
                                          Dim bas As Single = e.MarginBounds.Bottom
                                          Using gras As New Font(Font, FontStyle.Bold)
                                              If Not String.IsNullOrEmpty(pages.PageHeader) Then
                                                  Dim hauteur As Single = Math.Max(h, pages.PageHeaderHeight)
                                                  e.Graphics.DrawString(pages.PageHeader, gras, Brushes.Black, New RectangleF(x, y, e.MarginBounds.Width, hauteur))
                                                  y += hauteur
                                              End If
                                              If Not String.IsNullOrEmpty(pages.PageFooter) Then
                                                  bas -= h
                                                  Dim pied As String = pages.PageFooter.Replace("<#>", page.ToString())
                                                  e.Graphics.DrawString(pied, Font, Brushes.Black, New RectangleF(x, bas, e.MarginBounds.Width, h), New StringFormat() With {.Alignment = StringAlignment.Center})
                                              End If
                                              For Each c As DataGridViewColumn In cols
                                                  e.Graphics.DrawString(c.HeaderText, gras, Brushes.Black, New RectangleF(x, y, c.Width * echelle, h))
                                                  x += c.Width * echelle
                                              Next
                                          End Using
                                          y += h
                                          Dim lignes As List(Of DataGridViewRow) = MyBase.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible AndAlso Not r.IsNewRow).ToList()
                                          While ligne < lignes.Count AndAlso y + h <= bas
                                              x = e.MarginBounds.Left
                                              For Each c As DataGridViewColumn In cols
                                                  Dim v As Object = lignes(ligne).Cells(c.Index).FormattedValue
                                                  e.Graphics.DrawString(If(v Is Nothing, "", v.ToString()), Font, Brushes.Black, New RectangleF(x, y, c.Width * echelle, h))
                                                  x += c.Width * echelle
                                              Next
                                              y += h
                                              ligne += 1
                                          End While
                                          e.HasMorePages = ligne < lignes.Count
                                      End Sub
            Return doc
        End Function

        Private _dataSource As Object
        Private _liaisonFaite As Boolean
        Private _tableSuivie As DataTable
        Private _enInitialisation As Boolean
        Private _enLiaison As Boolean
        Private _derniereLigne As DataGridViewRow

        Public Event InitializeLayout As InitializeLayoutEventHandler
        Public Event InitializeRow As InitializeRowEventHandler
        Public Event AfterRowActivate As EventHandler
        Public Event BeforeRowActivate As RowEventHandler
        Public Event BeforeCellActivate As CancelableCellEventHandler
        Public Event BeforeCellListDropDown As CancelableCellEventHandler
        Public Event AfterSelectChange As AfterSelectChangeEventHandler
        Public Event BeforeSelectChange As BeforeSelectChangeEventHandler
        Public Event CellChange As CellEventHandler
        Public Event AfterCellUpdate As CellEventHandler
        Public Event BeforeCellUpdate As BeforeCellUpdateEventHandler
        Public Event ClickCellButton As CellEventHandler
        Public Event BeforeSortChange As BeforeSortChangeEventHandler
        Public Event AfterSortChange As BandEventHandler
        Public Event CellDataError As CellDataErrorEventHandler
        Public Event [Error] As ErrorEventHandler
        Public Event AfterEnterEditMode As EventHandler
        Public Event BeforeEnterEditMode As CancelEventHandler
        Public Event AfterRowInsert As RowEventHandler

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            RowHeadersWidth = 24
            BackgroundColor = SystemColors.Window
            DisplayLayout = New UltraGridLayout(Me)
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout

        Public Property UpdateMode As UpdateMode
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property UseFlatMode As DefaultableBoolean
        Public Property ImageList As ImageList
        Public Property CreationFilter As IUIElementCreationFilter

        ''' <summary>DataTable, DataView or DataSet (its DataMember or first table) that the grid shows.</summary>
        Public Shadows Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                _dataSource = value
                Lier()
            End Set
        End Property

        Public Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
            _dataSource = dataSource
            MyBase.DataMember = If(dataMember, "")
            Lier()
        End Sub

        Public Sub DataBind()
            Lier()
        End Sub

        Private Sub Lier()
            ' A treatment's thread (StartTraitement) binds the grid on the window's thread.
            If IsHandleCreated AndAlso InvokeRequired Then
                Invoke(New MethodInvoker(AddressOf Lier))
                Exit Sub
            End If
            _liaisonFaite = False
            _filtrees.Clear()
            Dim src As Object = _dataSource
            If TypeOf src Is DataSet AndAlso String.IsNullOrEmpty(MyBase.DataMember) Then
                Dim ds As DataSet = CType(src, DataSet)
                If ds.Tables.Count > 0 Then src = ds.Tables(0) Else src = Nothing
            End If
            If _tableSuivie IsNot Nothing Then RemoveHandler _tableSuivie.Columns.CollectionChanged, AddressOf ColonneAjoutee
            _tableSuivie = TryCast(src, DataTable)
            If _tableSuivie IsNot Nothing Then AddHandler _tableSuivie.Columns.CollectionChanged, AddressOf ColonneAjoutee
            AutoGenerateColumns = True
            ' the columns of the former source go; the layout's columns are put again on the new ones
            SansActivation(Sub() CType(Me, DataGridView).DataSource = Nothing)
            Columns.Clear()
            SansActivation(Sub() CType(Me, DataGridView).DataSource = src)
            If src Is Nothing Then
                Columns.Clear()
                FinirLiaison()
            End If
        End Sub

        ''' <summary>A column added to the bound table shows in the grid and its band (Mono's grid does not add it).</summary>
        Private Sub ColonneAjoutee(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
            Dim dc As DataColumn = TryCast(e.Element, DataColumn)
            If e.Action <> CollectionChangeAction.Add OrElse dc Is Nothing OrElse Columns.Contains(dc.ColumnName) Then Exit Sub
            Dim col As DataGridViewColumn = If(dc.DataType Is GetType(Byte()), CType(New DataGridViewImageColumn, DataGridViewColumn), New DataGridViewTextBoxColumn)
            col.Name = dc.ColumnName
            col.DataPropertyName = dc.ColumnName
            Columns.Add(col)
            DisplayLayout.Synchroniser(TableLiee())
        End Sub

        ''' <summary>Moves the current cell through the binding (a new source, a new row): the grid
        ''' activates no cell and selects no row there, so BeforeCellActivate and AfterSelectChange are not raised.</summary>
        Friend Sub SansActivation(ByVal a As Action)
            Dim avant As Boolean = _enLiaison
            _enLiaison = True
            Try
                a()
            Finally
                _enLiaison = avant
            End Try
        End Sub

        ''' <summary>Table shown by the grid, for the bands and their columns.</summary>
        Friend Function TableLiee() As DataTable
            Dim src As Object = MyBase.DataSource
            If TypeOf src Is DataTable Then Return CType(src, DataTable)
            If TypeOf src Is DataView Then Return CType(src, DataView).Table
            If TypeOf _dataSource Is DataSet AndAlso Not String.IsNullOrEmpty(MyBase.DataMember) Then
                Dim ds As DataSet = CType(_dataSource, DataSet)
                If ds.Tables.Contains(MyBase.DataMember) Then Return ds.Tables(MyBase.DataMember)
            End If
            Return Nothing
        End Function

        Protected Overrides Sub OnDataBindingComplete(ByVal e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            If Not _liaisonFaite Then
                FinirLiaison()
            ElseIf e.ListChangedType = ListChangedType.Reset Then
                ' the grid made its columns again (a new binding context, as when its window is shown):
                ' the layout's columns, with their settings, go on the new ones
                For Each col As UltraGridColumn In DisplayLayout.Bands(0).Columns.ToArray()
                    If col.ColonneGrille IsNot Nothing AndAlso Not Columns.Contains(col.ColonneGrille) AndAlso Columns.Contains(col.Key) Then col.Attacher(Columns(col.Key))
                Next
                InitialiserLignes(True)
            End If
        End Sub

        Private Sub FinirLiaison()
            _liaisonFaite = True
            _enInitialisation = True
            Try
                DisplayLayout.Synchroniser(TableLiee())
                ' no source, no layout to set up
                If _dataSource IsNot Nothing Then RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
                DisplayLayout.Appliquer()
            Finally
                _enInitialisation = False
            End Try
            InitialiserLignes(False)
        End Sub

        Private Sub InitialiserLignes(ByVal reinit As Boolean)
            For Each r As DataGridViewRow In MyBase.Rows
                If Not r.IsNewRow Then RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(Ligne(r), reinit))
            Next
            AppliquerFiltres()
        End Sub

        Private ReadOnly _filtrees As New HashSet(Of DataGridViewRow)

        ''' <summary>Hides the rows that do not meet the column filters (and shows again those that now do).</summary>
        Friend Sub AppliquerFiltres()
            Dim filtres As ColumnFiltersCollection = DisplayLayout.Bands(0).ColumnFilters
            For Each r As DataGridViewRow In MyBase.Rows
                If r.IsNewRow Then Continue For
                Dim u As UltraGridRow = Ligne(r)
                If filtres.Accepte(u) Then
                    If _filtrees.Remove(r) Then u.Hidden = False
                ElseIf Not u.Hidden Then
                    u.Hidden = True
                    If u.Hidden Then _filtrees.Add(r)
                End If
            Next
        End Sub

        Protected Overrides Sub OnRowsAdded(ByVal e As DataGridViewRowsAddedEventArgs)
            MyBase.OnRowsAdded(e)
            If Not _liaisonFaite OrElse _enInitialisation Then Return
            For i As Integer = e.RowIndex To e.RowIndex + e.RowCount - 1
                If i < MyBase.Rows.Count AndAlso Not MyBase.Rows(i).IsNewRow Then RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(Ligne(MyBase.Rows(i)), False))
            Next
        End Sub

        ''' <summary>The UltraGridRow of a DataGridView row (one per row, kept in its Tag).</summary>
        Friend Function Ligne(ByVal r As DataGridViewRow) As UltraGridRow
            If r Is Nothing OrElse r.Index < 0 Then Return Nothing
            Dim u As UltraGridRow = TryCast(r.Tag, UltraGridRow)
            If u Is Nothing Then
                u = New UltraGridRow(Me, r)
                r.Tag = u
            End If
            Return u
        End Function

        Public Shadows ReadOnly Property Rows As RowsCollection
            Get
                Return New RowsCollection(Me)
            End Get
        End Property

        Public ReadOnly Property Selected As Selected
            Get
                Return New Selected(Me)
            End Get
        End Property

        Public Property ActiveRow As UltraGridRow
            Get
                Return Ligne(CurrentRow)
            End Get
            Set(ByVal value As UltraGridRow)
                If value Is Nothing Then
                    Try
                        CurrentCell = Nothing
                    Catch ex As InvalidOperationException
                    End Try
                Else
                    value.Activate()
                End If
            End Set
        End Property

        Public Property ActiveCell As UltraGridCell
            Get
                If CurrentCell Is Nothing Then Return Nothing
                Return Ligne(CurrentRow).Cells(CurrentCell.OwningColumn.Name)
            End Get
            Set(ByVal value As UltraGridCell)
                If value Is Nothing Then
                    CurrentCell = Nothing
                Else
                    value.Activate()
                End If
            End Set
        End Property

        Public ReadOnly Property IsInEditMode As Boolean
            Get
                Return IsCurrentCellInEditMode
            End Get
        End Property

        Public Function PerformAction(ByVal action As UltraGridAction) As Boolean
            Select Case action
                Case UltraGridAction.EnterEditMode
                    Return BeginEdit(True)
                Case UltraGridAction.ExitEditMode
                    Return EndEdit()
                Case UltraGridAction.ToggleRowExpand
                    Return True
            End Select
            Return False
        End Function

        Public Function PerformAction(ByVal action As UltraGridAction, ByVal shift As Boolean, ByVal ctrl As Boolean) As Boolean
            Return PerformAction(action)
        End Function

        ''' <summary>Commits the cell being edited to the data source.</summary>
        Public Sub UpdateData()
            EndEdit()
            If BindingContext IsNot Nothing AndAlso MyBase.DataSource IsNot Nothing Then
                Dim cm As CurrencyManager = TryCast(BindingContext(MyBase.DataSource, MyBase.DataMember), CurrencyManager)
                If cm Is Nothing Then Return
                cm.EndCurrentEdit()
                ' the grid shows again the rows of its list when a committed new row left it one row too many
                If MyBase.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow) <> cm.Count Then SansActivation(AddressOf cm.Refresh)
            End If
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If _enInitialisation Then Return
            If CurrentRow IsNot _derniereLigne Then
                _derniereLigne = CurrentRow
                If CurrentRow IsNot Nothing Then RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnRowEnter(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnRowEnter(e)
            If Not _enInitialisation AndAlso e.RowIndex >= 0 AndAlso e.RowIndex < MyBase.Rows.Count Then RaiseEvent BeforeRowActivate(Me, New RowEventArgs(Ligne(MyBase.Rows(e.RowIndex))))
        End Sub

        ''' <summary>A cancel keeps the row that is left active.</summary>
        Protected Overrides Sub OnRowValidating(ByVal e As DataGridViewCellCancelEventArgs)
            MyBase.OnRowValidating(e)
            If _enInitialisation OrElse e.Cancel Then Return
            Dim a As New System.ComponentModel.CancelEventArgs()
            RaiseEvent BeforeRowDeactivate(Me, a)
            e.Cancel = a.Cancel
        End Sub

        Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
            MyBase.OnUserAddedRow(e)
            Dim i As Integer = e.Row.Index - 1
            If i >= 0 Then RaiseEvent AfterRowInsert(Me, New RowEventArgs(Ligne(MyBase.Rows(i))))
        End Sub

        Friend Sub SignalerInsertion(ByVal row As UltraGridRow)
            RaiseEvent AfterRowInsert(Me, New RowEventArgs(row))
        End Sub

        ''' <summary>Before a row opens or closes: False when a handler cancels.</summary>
        Friend Function SignalerAvantExpansion(ByVal row As UltraGridRow, ByVal ouvrir As Boolean) As Boolean
            Dim a As New CancelableRowEventArgs(row)
            If ouvrir Then RaiseEvent BeforeRowExpanded(Me, a) Else RaiseEvent BeforeRowCollapsed(Me, a)
            Return Not a.Cancel
        End Function

        Friend Sub SignalerRepli(ByVal row As UltraGridRow)
            RaiseEvent AfterRowCollapsed(Me, New RowEventArgs(row))
        End Sub

        Protected Overrides Sub OnRowHeightChanged(ByVal e As DataGridViewRowEventArgs)
            MyBase.OnRowHeightChanged(e)
            If e.Row.Index >= 0 Then RaiseEvent AfterRowResize(Me, New RowEventArgs(Ligne(e.Row)))
        End Sub

        Protected Overrides Sub OnCellMouseEnter(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellMouseEnter(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim el As New CellUIElement()
            el.Control = Me
            el.Rect = GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
            el.Contexte = Cellule(e.RowIndex, e.ColumnIndex)
            RaiseEvent MouseEnterElement(Me, New UIElementEventArgs(el))
        End Sub

        ''' <summary>The list of a cell closing up (a list column being edited).</summary>
        Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            Dim cb As ComboBox = TryCast(e.Control, ComboBox)
            If cb Is Nothing Then Return
            RemoveHandler cb.DropDown, AddressOf ListeOuverte
            AddHandler cb.DropDown, AddressOf ListeOuverte
            RemoveHandler cb.DropDownClosed, AddressOf ListeFermee
            AddHandler cb.DropDownClosed, AddressOf ListeFermee
        End Sub

        ''' <summary>The list of a cell opening (a list column being edited).</summary>
        Private Sub ListeOuverte(ByVal sender As Object, ByVal e As EventArgs)
            If CurrentCell Is Nothing Then Return
            RaiseEvent BeforeCellListDropDown(Me, New CancelableCellEventArgs(Cellule(CurrentCell.RowIndex, CurrentCell.ColumnIndex)))
        End Sub

        Private Sub ListeFermee(ByVal sender As Object, ByVal e As EventArgs)
            If CurrentCell Is Nothing Then Return
            CommitEdit(DataGridViewDataErrorContexts.Commit)
            RaiseEvent AfterCellListCloseUp(Me, New CellEventArgs(Cellule(CurrentCell.RowIndex, CurrentCell.ColumnIndex)))
        End Sub

        Protected Overrides Sub OnCellEnter(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellEnter(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse _enLiaison Then Return
            Dim a As New CancelableCellEventArgs(Cellule(e.RowIndex, e.ColumnIndex))
            RaiseEvent BeforeCellActivate(Me, a)
        End Sub

        Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
            MyBase.OnSelectionChanged(e)
            If Not _enInitialisation AndAlso Not _enLiaison Then RaiseEvent AfterSelectChange(Me, New AfterSelectChangeEventArgs(GetType(UltraGridRow)))
        End Sub

        Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If CurrentCell Is Nothing OrElse Not IsCurrentCellDirty Then Return
            If TypeOf CurrentCell Is DataGridViewCheckBoxCell OrElse TypeOf CurrentCell Is DataGridViewComboBoxCell Then CommitEdit(DataGridViewDataErrorContexts.Commit)
            RaiseEvent CellChange(Me, New CellEventArgs(Cellule(CurrentCell.RowIndex, CurrentCell.ColumnIndex)))
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            Dim c As New CancelEventArgs()
            RaiseEvent BeforeEnterEditMode(Me, c)
            e.Cancel = c.Cancel
            MyBase.OnCellBeginEdit(e)
            If Not e.Cancel Then RaiseEvent AfterEnterEditMode(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
            MyBase.OnCellValidating(e)
            If e.RowIndex < 0 OrElse Not IsCurrentCellDirty Then Return
            Dim a As New BeforeCellUpdateEventArgs(Cellule(e.RowIndex, e.ColumnIndex), e.FormattedValue)
            RaiseEvent BeforeCellUpdate(Me, a)
            If a.Cancel Then
                e.Cancel = True
                CancelEdit()
            End If
        End Sub

        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso Not _enInitialisation Then RaiseEvent AfterCellUpdate(Me, New CellEventArgs(Cellule(e.RowIndex, e.ColumnIndex)))
        End Sub

        Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso TypeOf Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then
                RaiseEvent ClickCellButton(Me, New CellEventArgs(Cellule(e.RowIndex, e.ColumnIndex)))
            End If
            ' Mono marks no dirty state when a check box is clicked: the click commits the box and reports it.
            If e.RowIndex >= 0 AndAlso TypeOf CurrentCell Is DataGridViewCheckBoxCell AndAlso CurrentCell.ColumnIndex = e.ColumnIndex AndAlso Not IsCurrentCellDirty Then
                CommitEdit(DataGridViewDataErrorContexts.Commit)
                RaiseEvent CellChange(Me, New CellEventArgs(Cellule(e.RowIndex, e.ColumnIndex)))
            End If
        End Sub

        Protected Overrides Sub OnCellDoubleClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim cell As UltraGridCell = Cellule(e.RowIndex, e.ColumnIndex)
            If cell.Column.Style = ColumnStyle.EditButton Then RaiseEvent ClickCellButton(Me, New CellEventArgs(cell))
        End Sub

        Protected Overrides Sub OnColumnHeaderMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            Dim col As UltraGridColumn = DisplayLayout.Bands(0).ColonneDe(Columns(e.ColumnIndex))
            If col IsNot Nothing AndAlso Columns(e.ColumnIndex).SortMode <> DataGridViewColumnSortMode.NotSortable Then
                Dim a As New BeforeSortChangeEventArgs(DisplayLayout.Bands(0), New SortedColumnsCollection(DisplayLayout.Bands(0), col))
                RaiseEvent BeforeSortChange(Me, a)
                If a.Cancel Then Return
            End If
            MyBase.OnColumnHeaderMouseClick(e)
        End Sub

        ''' <summary>Tells of the row that a click is about to select; a cancel keeps the selection.</summary>
        Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
            If e.RowIndex >= 0 AndAlso e.RowIndex < MyBase.Rows.Count AndAlso e.Button = MouseButtons.Left Then
                Dim a As New BeforeSelectChangeEventArgs(GetType(UltraGridRow), New Selected(Me, New List(Of UltraGridRow) From {Ligne(MyBase.Rows(e.RowIndex))}))
                RaiseEvent BeforeSelectChange(Me, a)
                If a.Cancel Then Return
            End If
            MyBase.OnCellMouseDown(e)
        End Sub

        Protected Overrides Sub OnSorted(ByVal e As EventArgs)
            MyBase.OnSorted(e)
            RaiseEvent AfterSortChange(Me, New BandEventArgs(DisplayLayout.Bands(0)))
        End Sub

        ''' <summary>Shows the text of a column's list for the values of its cells.</summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Return
            Dim col As UltraGridColumn = DisplayLayout.Bands(0).ColonneDe(Columns(e.ColumnIndex))
            If col Is Nothing OrElse col.ValueList Is Nothing Then Return
            Dim t As String = col.ValueList.TexteDe(e.Value)
            If t IsNot Nothing Then
                e.Value = t
                e.FormattingApplied = True
            End If
        End Sub

        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                RaiseEvent CellDataError(Me, New CellDataErrorEventArgs(Cellule(e.RowIndex, e.ColumnIndex)))
            End If
            RaiseEvent [Error](Me, New ErrorEventArgs(e.Exception))
        End Sub

        Friend Function Cellule(ByVal rowIndex As Integer, ByVal colIndex As Integer) As UltraGridCell
            Return Ligne(MyBase.Rows(rowIndex)).Cells(Columns(colIndex).Name)
        End Function

        ''' <summary>Applies the override of the layout to the DataGridView.</summary>
        Friend Sub AppliquerReglages()
            Dim o As UltraGridOverride = DisplayLayout.Override
            Dim o0 As UltraGridOverride = If(DisplayLayout.Bands.Count > 0, DisplayLayout.Bands(0).Override, Nothing)
            Dim allowUpdate As DefaultableBoolean = Valeur(o0?.AllowUpdate, o.AllowUpdate)
            Dim allowDelete As DefaultableBoolean = Valeur(o0?.AllowDelete, o.AllowDelete)
            Dim clic As CellClickAction = If(o0 IsNot Nothing AndAlso o0.CellClickAction <> CellClickAction.Default, o0.CellClickAction, o.CellClickAction)
            Dim sel As SelectType = If(o0 IsNot Nothing AndAlso o0.SelectTypeRow <> SelectType.Default, o0.SelectTypeRow, o.SelectTypeRow)
            Dim selecteurs As DefaultableBoolean = Valeur(o0?.RowSelectors, o.RowSelectors)
            Dim entete As HeaderClickAction = If(o0 IsNot Nothing AndAlso o0.HeaderClickAction <> HeaderClickAction.Default, o0.HeaderClickAction, o.HeaderClickAction)
            Dim tri As DataGridViewColumnSortMode = If(entete = HeaderClickAction.SortMulti OrElse entete = HeaderClickAction.SortSingle, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
            For Each c As DataGridViewColumn In Columns
                c.SortMode = tri
            Next
            [ReadOnly] = (allowUpdate = DefaultableBoolean.False)
            AllowUserToDeleteRows = (allowDelete = DefaultableBoolean.True)
            EditMode = If(clic = CellClickAction.RowSelect OrElse clic = CellClickAction.CellSelect, DataGridViewEditMode.EditProgrammatically, If(clic = CellClickAction.Edit OrElse clic = CellClickAction.EditAndSelectText, DataGridViewEditMode.EditOnEnter, DataGridViewEditMode.EditOnKeystrokeOrF2))
            MultiSelect = Not (sel = SelectType.Single OrElse sel = SelectType.SingleAutoDrag OrElse sel = SelectType.None)
            RowHeadersVisible = (selecteurs <> DefaultableBoolean.False)
            ColumnHeadersVisible = DisplayLayout.Bands.Count = 0 OrElse DisplayLayout.Bands(0).ColHeadersVisible
            If o.DefaultRowHeight > 0 Then RowTemplate.Height = o.DefaultRowHeight
            DisplayLayout.Appearance.AppliquerA(Me)
            If Not DisplayLayout.Appearance.BackColor.IsEmpty Then BackgroundColor = DisplayLayout.Appearance.BackColor
        End Sub

        Private Shared Function Valeur(ByVal bande As DefaultableBoolean?, ByVal grille As DefaultableBoolean) As DefaultableBoolean
            If bande.HasValue AndAlso bande.Value <> DefaultableBoolean.Default Then Return bande.Value
            Return grille
        End Function
    End Class

    ''' <summary>A row of a grid, or of the list of a combo.</summary>
    Public Class UltraGridRow

        Public ReadOnly Property DataChanged As Boolean
            Get
                ' a row of a child band: its row of the child table was changed
                Dim dr As DataRow = TryCast(_listObject, DataRow)
                If _ligne Is Nothing AndAlso dr IsNot Nothing Then Return dr.RowState = DataRowState.Modified OrElse dr.RowState = DataRowState.Added
                If _ligne Is Nothing Then Return False
                Dim drv As DataRowView = TryCast(_ligne.DataBoundItem, DataRowView)
                If drv IsNot Nothing AndAlso (drv.IsEdit OrElse drv.IsNew OrElse drv.Row.RowState = DataRowState.Modified OrElse drv.Row.RowState = DataRowState.Added) Then Return True
                Return _grid.CurrentRow Is _ligne AndAlso _grid.IsCurrentRowDirty
            End Get
        End Property

        Public Property Activated As Boolean
            Get
                Return IsActiveRow
            End Get
            Set(ByVal value As Boolean)
                If value Then Activate()
            End Set
        End Property

        Public ReadOnly Property IsDeleted As Boolean
            Get
                Dim drv As DataRowView = TryCast(ListObject, DataRowView)
                Return drv IsNot Nothing AndAlso (drv.Row.RowState = DataRowState.Deleted OrElse drv.Row.RowState = DataRowState.Detached)
            End Get
        End Property

        Public Property RowSpacingAfter As Integer
        Public Property RowSpacingBefore As Integer
        Public Property Fixed As Boolean
        Public Property ExpansionIndicator As ShowExpansionIndicator

        Public ReadOnly Property ParentCollection As RowsCollection
            Get
                Return If(_grid Is Nothing, Nothing, _grid.Rows)
            End Get
        End Property

        ''' <summary>The first, last, next or previous row of the same grid (Nothing at the ends).</summary>
        Public Function GetSibling(ByVal sibling As SiblingRow) As UltraGridRow
            If _grid Is Nothing Then Return Nothing
            Dim rows As RowsCollection = _grid.Rows
            If rows.Count = 0 Then Return Nothing
            Dim i As Integer = _ligne.Index
            Select Case sibling
                Case SiblingRow.First : Return rows(0)
                Case SiblingRow.Last : Return rows(rows.Count - 1)
                Case SiblingRow.Next : Return If(i + 1 < rows.Count, rows(i + 1), Nothing)
                Case SiblingRow.Previous : Return If(i > 0, rows(i - 1), Nothing)
            End Select
            Return Nothing
        End Function

        Public Function HasPrevSibling() As Boolean
            Return GetSibling(SiblingRow.Previous) IsNot Nothing
        End Function

        Public Function GetUIElement(ByVal region As RowScrollRegion) As UIElement
            Return GetUIElement()
        End Function

        Public Function GetUIElement() As UIElement
            Dim e As New RowUIElement()
            If _ligne IsNot Nothing AndAlso _ligne.Index >= 0 Then e.Rect = _grid.GetRowDisplayRectangle(_ligne.Index, False)
            Return e
        End Function

        Public Sub RefreshSortPosition()
        End Sub

        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _ligne As DataGridViewRow
        Private ReadOnly _listObject As Object
        Private ReadOnly _index As Integer
        Private ReadOnly _combo As UltraComboBase
        Private ReadOnly _bande As UltraGridBand
        Private _cells As CellsCollection

        Friend Sub New(ByVal grid As UltraGrid, ByVal ligne As DataGridViewRow)
            _grid = grid
            _ligne = ligne
        End Sub

        Friend Sub New(ByVal combo As UltraComboBase, ByVal listObject As Object, ByVal index As Integer)
            _combo = combo
            _listObject = listObject
            _index = index
        End Sub

        ''' <summary>A row of a child band: a row of the relation's child table.</summary>
        Friend Sub New(ByVal band As UltraGridBand, ByVal listObject As Object, ByVal index As Integer)
            _bande = band
            _listObject = listObject
            _index = index
        End Sub

        Friend ReadOnly Property Grille As UltraGrid
            Get
                Return _grid
            End Get
        End Property

        Friend ReadOnly Property LigneGrille As DataGridViewRow
            Get
                Return _ligne
            End Get
        End Property

        Public ReadOnly Property Cells As CellsCollection
            Get
                If _cells Is Nothing Then _cells = New CellsCollection(Me)
                Return _cells
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return If(_ligne IsNot Nothing, _ligne.Index, _index)
            End Get
        End Property

        Public ReadOnly Property VisibleIndex As Integer
            Get
                If _ligne Is Nothing Then Return _index
                Dim n As Integer = 0
                For Each r As DataGridViewRow In _grid.Rows.Lignes
                    If r Is _ligne Then Return n
                    If r.Visible Then n += 1
                Next
                Return -1
            End Get
        End Property

        Friend ReadOnly Property ListObject As Object
            Get
                If _ligne IsNot Nothing Then Return _ligne.DataBoundItem
                Return _listObject
            End Get
        End Property

        Public ReadOnly Property Band As UltraGridBand
            Get
                If _bande IsNot Nothing Then Return _bande
                If _grid IsNot Nothing Then Return _grid.DisplayLayout.Bands(0)
                Return _combo.DisplayLayout.Bands(0)
            End Get
        End Property

        Public Property Selected As Boolean
            Get
                If _ligne IsNot Nothing Then Return _ligne.Selected
                Return _combo IsNot Nothing AndAlso _combo.SelectedIndex = _index
            End Get
            Set(ByVal value As Boolean)
                If _ligne IsNot Nothing Then
                    _ligne.Selected = value
                ElseIf value AndAlso _combo IsNot Nothing Then
                    _combo.SelectedIndex = _index
                End If
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return _ligne IsNot Nothing AndAlso Not _ligne.Visible
            End Get
            Set(ByVal value As Boolean)
                If _ligne Is Nothing OrElse _ligne.Visible = Not value Then Return
                ' the active row that is hidden hands its place to another shown row
                If value AndAlso _grid.CurrentRow Is _ligne Then
                    Dim autre As DataGridViewRow = _grid.Rows.Lignes.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) r IsNot _ligne AndAlso r.Visible AndAlso Not r.IsNewRow)
                    If autre IsNot Nothing Then _grid.Ligne(autre).Activate()
                End If
                Try
                    _ligne.Visible = Not value
                Catch ex As InvalidOperationException
                    ' the row still holds the position of its list: hidden with the binding suspended
                    Dim cm As CurrencyManager = TryCast(_grid.BindingContext(CType(_grid, DataGridView).DataSource, CType(_grid, DataGridView).DataMember), CurrencyManager)
                    If cm Is Nothing Then Return
                    cm.SuspendBinding()
                    Try
                        _ligne.Visible = Not value
                    Catch ex2 As InvalidOperationException
                    Finally
                        cm.ResumeBinding()
                    End Try
                End Try
            End Set
        End Property

        Friend ReadOnly Property IsActiveRow As Boolean
            Get
                If _ligne IsNot Nothing Then Return _grid.CurrentRow Is _ligne
                Return Selected
            End Get
        End Property

        Public ReadOnly Property IsFilteredOut As Boolean
            Get
                Return Hidden
            End Get
        End Property

        Public ReadOnly Property IsAddRow As Boolean
            Get
                Return _ligne IsNot Nothing AndAlso _ligne.IsNewRow
            End Get
        End Property

        Public ReadOnly Property HasChild As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property HasParent As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>For a row of a child band, the grid's row that holds its parent row (Nothing otherwise).</summary>
        Public ReadOnly Property ParentRow As UltraGridRow
            Get
                Dim dr As DataRow = TryCast(_listObject, DataRow)
                If dr Is Nothing OrElse _bande Is Nothing OrElse _bande.Grille Is Nothing OrElse dr.Table.DataSet Is Nothing OrElse Not dr.Table.DataSet.Relations.Contains(_bande.Key) Then Return Nothing
                Dim parent As DataRow = dr.GetParentRow(dr.Table.DataSet.Relations(_bande.Key))
                For Each r As UltraGridRow In _bande.Grille.Rows
                    Dim drv As DataRowView = TryCast(r.ListObject, DataRowView)
                    If drv IsNot Nothing AndAlso drv.Row Is parent Then Return r
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>For each child relation of the row's table (band 1, 2...), the rows of the child table
        ''' whose keys hold the row's values as the grid shows them.</summary>
        Public ReadOnly Property ChildBands As ChildBandsCollection
            Get
                Dim c As New ChildBandsCollection()
                Dim drv As DataRowView = TryCast(ListObject, DataRowView)
                If drv Is Nothing OrElse _grid Is Nothing Then Return c
                Dim i As Integer = 1
                For Each rel As DataRelation In drv.Row.Table.ChildRelations
                    Dim b As UltraGridBand = If(_grid.DisplayLayout.Bands.Count > i, _grid.DisplayLayout.Bands(i), Nothing)
                    Dim lignes As New List(Of UltraGridRow)
                    For Each dr As DataRow In rel.ChildTable.Rows
                        If dr.RowState = DataRowState.Deleted Then Continue For
                        Dim lie As Boolean = True
                        For k As Integer = 0 To rel.ParentColumns.Length - 1
                            If Convert.ToString(dr(rel.ChildColumns(k))) <> Convert.ToString(LireValeur(rel.ParentColumns(k).ColumnName)) Then lie = False
                        Next
                        If lie Then lignes.Add(New UltraGridRow(b, dr, lignes.Count))
                    Next
                    c.Add(New UltraGridChildBand With {.Band = b, .Lignes = lignes})
                    i += 1
                Next
                Return c
            End Get
        End Property

        Private _expanded As Boolean

        ''' <summary>Opening or closing the row raises the grid's events (a handler can cancel).</summary>
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(ByVal value As Boolean)
                If value = _expanded Then Return
                If _grid IsNot Nothing AndAlso Not _grid.SignalerAvantExpansion(Me, value) Then Return
                _expanded = value
                If _grid IsNot Nothing AndAlso Not value Then _grid.SignalerRepli(Me)
            End Set
        End Property

        Public Property Tag As Object
        Public Property Description As String
        Public Property ToolTipText As String

        Public Property Height As Integer
            Get
                Return If(_ligne IsNot Nothing, _ligne.Height, 0)
            End Get
            Set(ByVal value As Integer)
                If _ligne IsNot Nothing AndAlso value > 0 Then _ligne.Height = value
            End Set
        End Property

        Public Property Activation As Activation
            Get
                If _ligne Is Nothing Then Return Activation.AllowEdit
                Return If(_ligne.ReadOnly, Activation.NoEdit, Activation.AllowEdit)
            End Get
            Set(ByVal value As Activation)
                If _ligne IsNot Nothing Then _ligne.ReadOnly = (value <> Activation.AllowEdit)
            End Set
        End Property

        Private _appearance As Appearance
        Public Property Appearance As Appearance
            Get
                If _appearance Is Nothing Then
                    _appearance = New Appearance()
                    AddHandler _appearance.Changed, AddressOf AppliquerApparence
                End If
                Return _appearance
            End Get
            Set(ByVal value As Appearance)
                _appearance = value
                AppliquerApparence(Nothing, EventArgs.Empty)
            End Set
        End Property

        Public Property CellAppearance As Appearance
            Get
                Return Appearance
            End Get
            Set(ByVal value As Appearance)
                Appearance = value
            End Set
        End Property

        Public Property RowSelectorAppearance As New Appearance()

        Private Sub AppliquerApparence(ByVal sender As Object, ByVal e As EventArgs)
            If _ligne Is Nothing OrElse _appearance Is Nothing Then Return
            If Not _appearance.BackColor.IsEmpty Then _ligne.DefaultCellStyle.BackColor = _appearance.BackColor
            If Not _appearance.ForeColor.IsEmpty Then _ligne.DefaultCellStyle.ForeColor = _appearance.ForeColor
            Dim f As Font = _appearance.FontData.AppliquerA(If(_ligne.DefaultCellStyle.Font, _grid.Font))
            If f IsNot Nothing Then _ligne.DefaultCellStyle.Font = f
        End Sub

        ''' <summary>Makes the row the active row of its grid (or the selected row of its combo).</summary>
        Public Function Activate() As Boolean
            If _ligne Is Nothing Then
                Selected = True
                Return True
            End If
            If _ligne.Index < 0 Then Return False
            For Each c As DataGridViewCell In _ligne.Cells
                If c.Visible Then
                    Try
                        _grid.CurrentCell = c
                        Return True
                    Catch ex As InvalidOperationException
                        Return False
                    End Try
                End If
            Next
            Return False
        End Function

        ''' <summary>Deletes the row from the grid's data source.</summary>
        Public Function Delete() As Boolean
            Return Delete(False)
        End Function

        Public Function Delete(ByVal displayPrompt As Boolean) As Boolean
            If _ligne Is Nothing OrElse _ligne.Index < 0 OrElse _ligne.IsNewRow Then Return False
            ' a bound row leaves its list, and the grid follows (Mono's grid would only drop its own row)
            Dim drv As DataRowView = TryCast(_ligne.DataBoundItem, DataRowView)
            If drv IsNot Nothing Then drv.Delete() Else _grid.Rows.Lignes.Remove(_ligne)
            Return True
        End Function

        Public Function Update() As Boolean
            If _grid IsNot Nothing Then _grid.UpdateData()
            Return True
        End Function

        Public Sub CancelUpdate()
            If _grid IsNot Nothing Then _grid.CancelEdit()
        End Sub

        Public Sub Refresh()
            If _ligne IsNot Nothing AndAlso _ligne.Index >= 0 Then _grid.InvalidateRow(_ligne.Index)
        End Sub

        Public Sub ExpandAll()
        End Sub

        Public Sub CollapseAll()
        End Sub

        ''' <summary>Value of a field of the row.</summary>
        Friend Function LireValeur(ByVal key As String) As Object
            If _ligne IsNot Nothing Then
                Dim col As DataGridViewColumn = _grid.Columns(key)
                If col IsNot Nothing Then Return _ligne.Cells(col.Index).Value
                Return LireObjet(_ligne.DataBoundItem, key)
            End If
            Return LireObjet(_listObject, key)
        End Function

        Friend Sub EcrireValeur(ByVal key As String, ByVal value As Object)
            If _ligne IsNot Nothing Then
                Dim col As DataGridViewColumn = _grid.Columns(key)
                If col IsNot Nothing Then
                    _ligne.Cells(col.Index).Value = If(value, DBNull.Value)
                    Return
                End If
                EcrireObjet(_ligne.DataBoundItem, key, value)
                Return
            End If
            EcrireObjet(_listObject, key, value)
        End Sub

        Friend Function TexteValeur(ByVal key As String) As String
            If _ligne IsNot Nothing Then
                Dim col As DataGridViewColumn = _grid.Columns(key)
                If col IsNot Nothing Then
                    Dim fv As Object = _ligne.Cells(col.Index).FormattedValue
                    Return If(fv Is Nothing, "", fv.ToString())
                End If
            End If
            Dim v As Object = LireValeur(key)
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            Dim ucol As UltraGridColumn = Nothing
            If Band IsNot Nothing AndAlso Band.Columns.Exists(key) Then ucol = Band.Columns(key)
            If ucol IsNot Nothing AndAlso ucol.ValueList IsNot Nothing Then
                Dim t As String = ucol.ValueList.TexteDe(v)
                If t IsNot Nothing Then Return t
            End If
            If ucol IsNot Nothing AndAlso Not String.IsNullOrEmpty(ucol.Format) AndAlso TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(ucol.Format, Nothing)
            Return v.ToString()
        End Function

        Private Shared Function LireObjet(ByVal o As Object, ByVal key As String) As Object
            If o Is Nothing Then Return Nothing
            If TypeOf o Is DataRowView Then
                Dim drv As DataRowView = CType(o, DataRowView)
                If drv.Row.Table.Columns.Contains(key) Then Return drv(key)
                Return Nothing
            End If
            If TypeOf o Is DataRow Then
                If CType(o, DataRow).Table.Columns.Contains(key) Then Return CType(o, DataRow)(key)
                Dim v As Object = Nothing
                Return If(Libres(CType(o, DataRow)).TryGetValue(key, v), v, Nothing)
            End If
            Dim p As PropertyDescriptor = TypeDescriptor.GetProperties(o).Find(key, True)
            If p Is Nothing Then Return Nothing
            Return p.GetValue(o)
        End Function

        ' the cells of unbound columns of a child row (a row of a relation's table), kept with the row
        Private Shared ReadOnly _libres As New System.Runtime.CompilerServices.ConditionalWeakTable(Of DataRow, Dictionary(Of String, Object))
        Private Shared Function Libres(ByVal dr As DataRow) As Dictionary(Of String, Object)
            Return _libres.GetValue(dr, Function(k) New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase))
        End Function

        Private Shared Sub EcrireObjet(ByVal o As Object, ByVal key As String, ByVal value As Object)
            If o Is Nothing Then Return
            If TypeOf o Is DataRowView Then
                CType(o, DataRowView)(key) = If(value, DBNull.Value)
                Return
            End If
            If TypeOf o Is DataRow Then
                If CType(o, DataRow).Table.Columns.Contains(key) Then CType(o, DataRow)(key) = If(value, DBNull.Value) Else Libres(CType(o, DataRow))(key) = value
                Return
            End If
            Dim p As PropertyDescriptor = TypeDescriptor.GetProperties(o).Find(key, True)
            If p IsNot Nothing Then p.SetValue(o, value)
        End Sub
    End Class

    Public Class ChildBandsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridChildBand)

        Public ReadOnly Property HasChildRows As Boolean
            Get
                Return Me.Any(Function(b) b.Rows.Count > 0)
            End Get
        End Property

    End Class

    Public Class UltraGridChildBand
        Public Property Band As UltraGridBand
        Friend Property Lignes As List(Of UltraGridRow)

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return New RowsCollection(If(Lignes, New List(Of UltraGridRow)()), Band)
            End Get
        End Property
    End Class

    ''' <summary>The cells of a row, by column key, index or column.</summary>
    Public Class CellsCollection
        Implements IEnumerable

        Private ReadOnly _row As UltraGridRow
        Private ReadOnly _cells As New Dictionary(Of String, UltraGridCell)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal row As UltraGridRow)
            _row = row
        End Sub

        Default Public ReadOnly Property Item(ByVal key As String) As UltraGridCell
            Get
                Dim c As UltraGridCell = Nothing
                If Not _cells.TryGetValue(key, c) Then
                    If Not _row.Band.Columns.Exists(key) Then Throw New ArgumentException("Key not found: " & key, "key")
                    c = New UltraGridCell(_row, _row.Band.Columns(key))
                    _cells(key) = c
                End If
                Return c
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridCell
            Get
                Return Item(_row.Band.Columns(index).Key)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal column As UltraGridColumn) As UltraGridCell
            Get
                Return Item(column.Key)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _row.Band.Columns.Count
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            Return _row.Band.Columns.Exists(key)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of UltraGridCell)
            For Each col As UltraGridColumn In _row.Band.Columns
                l.Add(Item(col.Key))
            Next
            Return l.GetEnumerator()
        End Function
    End Class

    ''' <summary>A cell: its value in the row's data, its text, appearance and editing.</summary>
    Public Class UltraGridCell

        Public Property SelStart As Integer
            Get
                Dim t As TextBoxBase = Edition()
                Return If(t Is Nothing, 0, t.SelectionStart)
            End Get
            Set(ByVal value As Integer)
                Dim t As TextBoxBase = Edition()
                If t IsNot Nothing Then t.SelectionStart = value
            End Set
        End Property

        Public Property SelLength As Integer
            Get
                Dim t As TextBoxBase = Edition()
                Return If(t Is Nothing, 0, t.SelectionLength)
            End Get
            Set(ByVal value As Integer)
                Dim t As TextBoxBase = Edition()
                If t IsNot Nothing Then t.SelectionLength = value
            End Set
        End Property

        Private Function Edition() As TextBoxBase
            Dim c As DataGridViewCell = CelluleGrille
            If c Is Nothing OrElse Not c.IsInEditMode Then Return Nothing
            Return TryCast(c.DataGridView.EditingControl, TextBoxBase)
        End Function

        Public Function GetText(ByVal maskMode As UltraWinMaskedEdit.MaskMode) As String
            Return Text
        End Function

        Public Function GetUIElement() As UIElement
            Dim e As New UIElement()
            Dim c As DataGridViewCell = CelluleGrille
            If c IsNot Nothing Then e.Rect = c.DataGridView.GetCellDisplayRectangle(c.ColumnIndex, c.RowIndex, False)
            Return e
        End Function

        Private ReadOnly _row As UltraGridRow
        Private ReadOnly _column As UltraGridColumn
        Private _appearance As Appearance
        Private _originalValue As Object
        Private _original As Boolean

        Friend Sub New(ByVal row As UltraGridRow, ByVal column As UltraGridColumn)
            _row = row
            _column = column
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return _column
            End Get
        End Property

        Public ReadOnly Property Band As UltraGridBand
            Get
                Return _column.Band
            End Get
        End Property

        Private ReadOnly Property CelluleGrille As DataGridViewCell
            Get
                Dim l As DataGridViewRow = _row.LigneGrille
                If l Is Nothing Then Return Nothing
                Dim col As DataGridViewColumn = _row.Grille.Columns(_column.Key)
                If col Is Nothing Then Return Nothing
                Return l.Cells(col.Index)
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim c As DataGridViewCell = CelluleGrille
                If c IsNot Nothing AndAlso c.IsInEditMode AndAlso c.DataGridView.EditingControl IsNot Nothing Then
                    ' a list cell being edited gives the value of the item chosen, not its text
                    If TypeOf c.DataGridView.EditingControl Is ComboBox Then Return CType(c.DataGridView.EditingControl, ComboBox).SelectedValue
                    Return c.EditedFormattedValue
                End If
                Return _row.LireValeur(_column.Key)
            End Get
            Set(ByVal value As Object)
                If Not _original Then
                    _originalValue = _row.LireValeur(_column.Key)
                    _original = True
                End If
                _row.EcrireValeur(_column.Key, value)
                ' a text cell being edited shows the new value in its editor, which keeps it when the edit ends
                Dim c As DataGridViewCell = CelluleGrille
                If c IsNot Nothing AndAlso c.IsInEditMode AndAlso TypeOf c.DataGridView.EditingControl Is TextBox Then c.DataGridView.EditingControl.Text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString())
            End Set
        End Property

        Public Sub SetValue(ByVal value As Object, ByVal storeInUndoStack As Boolean)
            Me.Value = value
        End Sub

        Public ReadOnly Property OriginalValue As Object
            Get
                Return If(_original, _originalValue, _row.LireValeur(_column.Key))
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Dim c As DataGridViewCell = CelluleGrille
                If c IsNot Nothing AndAlso c.IsInEditMode Then
                    Dim v As Object = c.EditedFormattedValue
                    Return If(v Is Nothing, "", v.ToString())
                End If
                Return _row.TexteValeur(_column.Key)
            End Get
        End Property

        Public ReadOnly Property DataChanged As Boolean
            Get
                Dim c As DataGridViewCell = CelluleGrille
                Return c IsNot Nothing AndAlso c.IsInEditMode AndAlso c.DataGridView.IsCurrentCellDirty
            End Get
        End Property

        Public ReadOnly Property IsInEditMode As Boolean
            Get
                Dim c As DataGridViewCell = CelluleGrille
                Return c IsNot Nothing AndAlso c.IsInEditMode
            End Get
        End Property

        Public Property Activated As Boolean
            Get
                Dim c As DataGridViewCell = CelluleGrille
                Return c IsNot Nothing AndAlso c.DataGridView.CurrentCell Is c
            End Get
            Set(ByVal value As Boolean)
                ' True makes it the current cell; False leaves it when it is the current one.
                If value Then
                    Activate()
                ElseIf Activated Then
                    Try
                        CelluleGrille.DataGridView.CurrentCell = Nothing
                    Catch ex As InvalidOperationException
                    End Try
                End If
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Dim c As DataGridViewCell = CelluleGrille
                Return c IsNot Nothing AndAlso c.Selected
            End Get
            Set(ByVal value As Boolean)
                Dim c As DataGridViewCell = CelluleGrille
                If c IsNot Nothing Then c.Selected = value
            End Set
        End Property

        Public Function Activate() As Boolean
            Dim c As DataGridViewCell = CelluleGrille
            If c Is Nothing OrElse Not c.Visible Then Return False
            Try
                c.DataGridView.CurrentCell = c
                Return True
            Catch ex As InvalidOperationException
                Return False
            End Try
        End Function

        Public Sub SelectAll()
            Dim c As DataGridViewCell = CelluleGrille
            If c IsNot Nothing AndAlso TypeOf c.DataGridView.EditingControl Is TextBoxBase Then CType(c.DataGridView.EditingControl, TextBoxBase).SelectAll()
        End Sub

        Public Sub CancelUpdate()
            If _original Then _row.EcrireValeur(_column.Key, _originalValue)
        End Sub

        Public Property Activation As Activation
            Get
                Dim c As DataGridViewCell = CelluleGrille
                If c Is Nothing Then Return _column.CellActivation
                Return If(c.ReadOnly, Activation.NoEdit, Activation.AllowEdit)
            End Get
            Set(ByVal value As Activation)
                Dim c As DataGridViewCell = CelluleGrille
                If c IsNot Nothing Then c.ReadOnly = (value <> Activation.AllowEdit)
            End Set
        End Property

        Public Property Appearance As Appearance
            Get
                If _appearance Is Nothing Then
                    _appearance = New Appearance()
                    AddHandler _appearance.Changed, AddressOf AppliquerApparence
                End If
                Return _appearance
            End Get
            Set(ByVal value As Appearance)
                _appearance = value
                If value IsNot Nothing Then AddHandler _appearance.Changed, AddressOf AppliquerApparence
                AppliquerApparence(Nothing, EventArgs.Empty)
            End Set
        End Property

        Private Sub AppliquerApparence(ByVal sender As Object, ByVal e As EventArgs)
            Dim c As DataGridViewCell = CelluleGrille
            If c Is Nothing OrElse _appearance Is Nothing Then Return
            If Not _appearance.BackColor.IsEmpty Then c.Style.BackColor = _appearance.BackColor
            If Not _appearance.ForeColor.IsEmpty Then c.Style.ForeColor = _appearance.ForeColor
            Dim f As Font = _appearance.FontData.AppliquerA(If(c.InheritedStyle.Font, c.DataGridView.Font))
            If f IsNot Nothing Then c.Style.Font = f
            If TypeOf _appearance.Image Is Image AndAlso TypeOf c Is DataGridViewImageCell Then c.Value = _appearance.Image
        End Sub

        Public Property ValueList As IValueList
        Public Property Style As ColumnStyle
        Public Property Editor As EmbeddableEditorBase
        Public Property EditorControl As Control
        Public Property Tag As Object

        Public Property ToolTipText As String
            Get
                Dim c As DataGridViewCell = CelluleGrille
                Return If(c Is Nothing, Nothing, c.ToolTipText)
            End Get
            Set(ByVal value As String)
                Dim c As DataGridViewCell = CelluleGrille
                If c IsNot Nothing Then c.ToolTipText = value
            End Set
        End Property
    End Class

End Namespace
