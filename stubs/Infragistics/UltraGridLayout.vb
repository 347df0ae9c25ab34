' Stand-in for the Infragistics controls (no registry serves them): the layout of a grid (bands,
' columns, headers, overrides, sorting, filters) and the collections of rows that the suite reads.
Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraGridLayout
        Private ReadOnly _grid As UltraGrid

        Friend Sub New(ByVal grid As UltraGrid)
            _grid = grid
            Bands = New BandsCollection(Me)
            Override = New UltraGridOverride(Me)
            Bands.Add(New UltraGridBand("", -1))
        End Sub

        Friend ReadOnly Property Grille As UltraGrid
            Get
                Return _grid
            End Get
        End Property

        Public ReadOnly Property Bands As BandsCollection
        Public ReadOnly Property Override As UltraGridOverride

        Public ReadOnly Property BandsSerializer As BandsCollection
            Get
                Return Bands
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return If(_grid IsNot Nothing, _grid.Rows, Nothing)
            End Get
        End Property

        Public Property ActiveRow As UltraGridRow
            Get
                Return If(_grid IsNot Nothing, _grid.ActiveRow, Nothing)
            End Get
            Set(ByVal value As UltraGridRow)
                If _grid IsNot Nothing Then _grid.ActiveRow = value
            End Set
        End Property

        Public Property AutoFitStyle As AutoFitStyle
            Get
                Return _autoFit
            End Get
            Set(ByVal value As AutoFitStyle)
                _autoFit = value
                If _grid IsNot Nothing Then
                    _grid.AutoSizeColumnsMode = If(value = AutoFitStyle.ResizeAllColumns, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
                End If
            End Set
        End Property
        Private _autoFit As AutoFitStyle

        Public Property Appearance As New Appearance()
        Public ReadOnly Property Appearances As New AppearancesCollection()
        Public Property CaptionAppearance As New Appearance()
        Public Property CaptionVisible As DefaultableBoolean
        Public Property BorderStyle As UIElementBorderStyle
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ScrollStyle As ScrollStyle
        Public Property ScrollBounds As ScrollBounds
        Public Property Scrollbars As Scrollbars
        Public Property TabNavigation As TabNavigation
        Public Property ViewStyleBand As ViewStyleBand
        Public Property ViewStyle As ViewStyle
        Public Property RowConnectorStyle As RowConnectorStyle
        Public Property RowConnectorColor As Color
        Public Property InterBandSpacing As Integer
        Public ReadOnly Property GroupByBox As New GroupByBox()
        Public ReadOnly Property UIElement As New UltraGridUIElement()

        Friend Property Combo As UltraComboBase

        Public Sub RefreshFilters()
            Filtrer()
        End Sub

        ''' <summary>Shows the rows (or the list items) that meet the filters of band 0.</summary>
        Friend Sub Filtrer()
            If _grid IsNot Nothing Then _grid.AppliquerFiltres()
            If Combo IsNot Nothing Then Combo.AppliquerFiltres()
        End Sub

        ''' <summary>Gives band 0 the columns of the table (and the other bands those of its child relations).</summary>
        Friend Sub Synchroniser(ByVal table As DataTable)
            Dim b As UltraGridBand = Bands(0)
            If _grid IsNot Nothing Then
                ' columns of a former source are no longer on the grid
                For Each col As UltraGridColumn In b.Columns.ToArray()
                    If col.ColonneGrille Is Nothing OrElse Not _grid.Columns.Contains(col.ColonneGrille) Then
                        col.Attacher(Nothing)
                        If Not col.AjouteeParCode AndAlso Not col.DeConception Then b.Columns.Remove(col)
                    End If
                Next
                For Each dc As DataGridViewColumn In _grid.Columns.Cast(Of DataGridViewColumn)().ToList()
                    If String.IsNullOrEmpty(dc.Name) Then dc.Name = dc.DataPropertyName
                    Dim col As UltraGridColumn = Nothing
                    If b.Columns.Exists(dc.Name) Then
                        col = b.Columns(dc.Name)
                    Else
                        col = b.Columns.Add(dc.Name)
                        col.AjouteeParCode = False
                    End If
                    If table IsNot Nothing AndAlso table.Columns.Contains(dc.Name) Then col.DataType = table.Columns(dc.Name).DataType
                    col.Attacher(dc)
                Next
                ' the columns that the code added and the source does not hold are unbound columns of the grid
                For Each col As UltraGridColumn In b.Columns.ToArray()
                    If col.ColonneGrille Is Nothing AndAlso col.AjouteeParCode Then col.CreerColonne()
                Next
            End If
            If table IsNot Nothing AndAlso table.DataSet IsNot Nothing Then
                Dim i As Integer = 1
                ' one band for each relation, the children's children after them
                Dim tables As New List(Of DataTable) From {table}
                For k As Integer = 0 To Integer.MaxValue
                    If k >= tables.Count Then Exit For
                    For Each rel As DataRelation In tables(k).ChildRelations
                        If Bands.Count <= i Then Bands.Add(New UltraGridBand(rel.RelationName, 0))
                        For Each dcol As DataColumn In rel.ChildTable.Columns
                            If Not Bands(i).Columns.Exists(dcol.ColumnName) Then
                                ' a column of the child table: bound (ClearUnbound keeps it)
                                Dim c As UltraGridColumn = Bands(i).Columns.Add(dcol.ColumnName)
                                c.DataType = dcol.DataType
                                c.DeLaSource = True
                            End If
                        Next
                        tables.Add(rel.ChildTable)
                        i += 1
                    Next
                Next
            End If
        End Sub

        Friend Sub Appliquer()
            If _grid Is Nothing Then Return
            For Each col As UltraGridColumn In Bands(0).Columns
                col.Appliquer()
            Next
            _grid.AppliquerReglages()
            AutoFitStyle = _autoFit
        End Sub
    End Class

    Public Class GroupByBox
        Public Property Appearance As New Appearance()
        Public Property BandLabelAppearance As New Appearance()
        Public Property PromptAppearance As New Appearance()
        Public Property BorderStyle As UIElementBorderStyle
        Public Property Prompt As String
        Public Property Hidden As Boolean = True
    End Class

    Public Class UltraGridUIElement
        Inherits UIElement
        Public Property LastElementEntered As UIElement
    End Class

    Public Class RowUIElement
        Inherits UIElement
    End Class

    Public Class CellUIElement
        Inherits UIElement
    End Class

    Public Class HeaderUIElement
        Inherits UIElement

        Public Property Header As HeaderBase

    End Class

    Public Class ColScrollRegion

        Public Property Left As Integer

        Public Property Width As Integer

    End Class

    Public Class RowScrollRegion
        Public Sub ScrollRowIntoView(ByVal row As UltraGridRow)
            If row IsNot Nothing AndAlso row.LigneGrille IsNot Nothing AndAlso row.LigneGrille.Index >= 0 Then
                Try
                    row.Grille.FirstDisplayedScrollingRowIndex = row.LigneGrille.Index
                Catch ex As InvalidOperationException
                End Try
            End If
        End Sub
    End Class

    ''' <summary>Settings of a grid or a band; the editing and selection ones apply to the grid.</summary>
    Public Class UltraGridOverride

        Public Property MergedCellStyle As MergedCellStyle
        Public Property CellDisplayStyle As CellDisplayStyle

        Private ReadOnly _layout As UltraGridLayout
        Private _allowUpdate As DefaultableBoolean
        Private _allowDelete As DefaultableBoolean
        Private _cellClickAction As CellClickAction
        Private _selectTypeRow As SelectType
        Private _rowSelectors As DefaultableBoolean

        Friend Sub New(ByVal layout As UltraGridLayout)
            _layout = layout
        End Sub

        Private Sub Changer()
            If _layout IsNot Nothing AndAlso _layout.Grille IsNot Nothing Then _layout.Grille.AppliquerReglages()
        End Sub

        Public Property AllowUpdate As DefaultableBoolean
            Get
                Return _allowUpdate
            End Get
            Set(ByVal value As DefaultableBoolean)
                _allowUpdate = value
                Changer()
            End Set
        End Property

        Public Property AllowDelete As DefaultableBoolean
            Get
                Return _allowDelete
            End Get
            Set(ByVal value As DefaultableBoolean)
                _allowDelete = value
                Changer()
            End Set
        End Property

        Public Property CellClickAction As CellClickAction
            Get
                Return _cellClickAction
            End Get
            Set(ByVal value As CellClickAction)
                _cellClickAction = value
                Changer()
            End Set
        End Property

        Public Property SelectTypeRow As SelectType
            Get
                Return _selectTypeRow
            End Get
            Set(ByVal value As SelectType)
                _selectTypeRow = value
                Changer()
            End Set
        End Property

        Public Property RowSelectors As DefaultableBoolean
            Get
                Return _rowSelectors
            End Get
            Set(ByVal value As DefaultableBoolean)
                _rowSelectors = value
                Changer()
            End Set
        End Property

        Public Property SelectTypeCell As SelectType
        Public Property SelectTypeCol As SelectType
        Public Property HeaderClickAction As HeaderClickAction
            Get
                Return _headerClickAction
            End Get
            Set(ByVal value As HeaderClickAction)
                _headerClickAction = value
                Changer()
            End Set
        End Property
        Private _headerClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property CellPadding As Integer
        Public Property RowSelectorWidth As Integer
        Public Property RowSpacingBefore As Integer
        Public Property RowSpacingAfter As Integer
        Public Property DefaultRowHeight As Integer
        Public Property MinRowHeight As Integer
        Public Property RowSizing As RowSizing
        Public Property AllowColSizing As AllowColSizing
        Public Property AllowColMoving As AllowColMoving
        Public Property AllowColSwapping As AllowColSwapping
        Public Property AllowRowLayoutCellSizing As RowLayoutSizing
        Public Property FixedRowStyle As FixedRowStyle
        Public Property ExpansionIndicator As ShowExpansionIndicator
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property CellMultiLine As DefaultableBoolean
        Public Property RowFilterMode As RowFilterMode
        Public Property SupportDataErrorInfo As SupportDataErrorInfo
        Public Property ActiveRowAppearance As New Appearance()
        Public Property ActiveCellAppearance As New Appearance()
        Public Property CardAreaAppearance As New Appearance()
        Public Property CellAppearance As New Appearance()
        Public Property HeaderAppearance As New Appearance()
        Public Property RowAppearance As New Appearance()
        Public Property RowAlternateAppearance As New Appearance()
        Public Property RowSelectorAppearance As New Appearance()
        Public Property SelectedRowAppearance As New Appearance()
        Public Property TemplateAddRowAppearance As New Appearance()
        Public Property GroupByRowAppearance As New Appearance()
        Public Property DataErrorCellAppearance As New Appearance()

        Public Sub ResetActiveRowAppearance()
            ActiveRowAppearance = New Appearance()
        End Sub
    End Class

    Public Enum ViewStyle
        [Default]
        SingleBand
        MultiBand
    End Enum

    Public Class BandsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridBand)

        Public Shadows Function GetEnumerator() As BandEnumerator
            Return New BandEnumerator(Me.ToList())
        End Function

        Private ReadOnly _layout As UltraGridLayout

        Friend Sub New(ByVal layout As UltraGridLayout)
            _layout = layout
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UltraGridBand)
            item.Layout = _layout
            ' the designer's band takes the place of the first (empty) band
            If index = 1 AndAlso Count = 1 AndAlso Me(0).Columns.Count = 0 AndAlso item.ParentBandIndex < 0 Then
                SetItem(0, item)
                Return
            End If
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As UltraGridBand)
            item.Layout = _layout
            MyBase.SetItem(index, item)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UltraGridBand
            Get
                For Each b As UltraGridBand In Me
                    If String.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase) Then Return b
                Next
                Return Nothing
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function
    End Class

    Public Class UltraGridBand

        Public Property HeaderVisible As Boolean

        Private _override As UltraGridOverride
        Private _colHeadersVisible As Boolean = True

        Public Sub New(ByVal key As String, ByVal parentBandIndex As Integer)
            Me.Key = key
            Me.ParentBandIndex = parentBandIndex
            Columns = New ColumnsCollection(Me)
            SortedColumns = New SortedColumnsCollection(Me)
            AddHandler ColumnFilters.Changement, Sub(s, e) If Layout IsNot Nothing AndAlso Index = 0 Then Layout.Filtrer()
        End Sub

        Public Property Key As String
        Friend ReadOnly Property ParentBandIndex As Integer
        Public Property Layout As UltraGridLayout

        Public ReadOnly Property Index As Integer
            Get
                Return If(Layout Is Nothing, 0, Layout.Bands.IndexOf(Me))
            End Get
        End Property

        Public ReadOnly Property Columns As ColumnsCollection
        Public ReadOnly Property SortedColumns As SortedColumnsCollection
        Public ReadOnly Property ColumnFilters As New ColumnFiltersCollection()
        Public ReadOnly Property Groups As New GroupsCollection()
        Public ReadOnly Property Header As New BandHeader()
        Public Property Hidden As Boolean
        Public Property ColHeaderLines As Integer = 1
        Public Property UseRowLayout As Boolean

        Public Property ColHeadersVisible As Boolean
            Get
                Return _colHeadersVisible
            End Get
            Set(ByVal value As Boolean)
                _colHeadersVisible = value
                If Index = 0 AndAlso Grille IsNot Nothing Then Grille.ColumnHeadersVisible = value
            End Set
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                If _override Is Nothing Then _override = New UltraGridOverride(Layout)
                Return _override
            End Get
        End Property

        Public ReadOnly Property HasSortedColumns As Boolean
            Get
                Return SortedColumns.Count > 0
            End Get
        End Property

        Public ReadOnly Property RowSelectorWidthResolved As Integer
            Get
                Return If(Grille IsNot Nothing AndAlso Grille.RowHeadersVisible, Grille.RowHeadersWidth, 0)
            End Get
        End Property

        Friend ReadOnly Property Grille As UltraGrid
            Get
                Return If(Layout Is Nothing, Nothing, Layout.Grille)
            End Get
        End Property

        ''' <summary>Adds a new row to the grid's source and makes it the active row.</summary>
        Public Function AddNew() As UltraGridRow
            Dim g As UltraGrid = Grille
            If g Is Nothing Then Return Nothing
            If Index > 0 Then
                ' a child band: a new row of its relation's child table
                Dim src As Object = CType(g, DataGridView).DataSource
                Dim ds As DataSet = If(TryCast(src, DataSet), If(TryCast(src, DataTable)?.DataSet, TryCast(src, DataView)?.Table?.DataSet))
                If ds Is Nothing OrElse Not ds.Relations.Contains(Key) Then Return Nothing
                Dim t As DataTable = ds.Relations(Key).ChildTable
                Dim dr As DataRow = t.NewRow()
                ' under the active row: that row is committed, and the new row takes its keys
                Dim parent As DataRowView = If(g.ActiveRow Is Nothing, Nothing, TryCast(g.ActiveRow.ListObject, DataRowView))
                If parent IsNot Nothing AndAlso parent.Row.Table Is ds.Relations(Key).ParentTable Then
                    parent.EndEdit()
                    For k As Integer = 0 To ds.Relations(Key).ChildColumns.Length - 1
                        dr(ds.Relations(Key).ChildColumns(k)) = parent(ds.Relations(Key).ParentColumns(k).ColumnName)
                    Next
                End If
                t.Rows.Add(dr)
                Return New UltraGridRow(Me, dr, t.Rows.Count - 1)
            End If
            Dim cm As CurrencyManager = TryCast(g.BindingContext(CType(g, DataGridView).DataSource, CType(g, DataGridView).DataMember), CurrencyManager)
            If cm Is Nothing Then Return Nothing
            ' a source without columns holds rows all the same: a hidden column gives the grid its rows
            If CType(g, DataGridView).ColumnCount = 0 Then CType(g, DataGridView).Columns.Add(New DataGridViewTextBoxColumn With {.Visible = False})
            g.SansActivation(AddressOf cm.AddNew)
            Dim r As UltraGridRow = g.Ligne(g.Rows.Lignes(cm.Position))
            If r IsNot Nothing Then
                g.SansActivation(Sub() r.Activate())
                g.SignalerInsertion(r)
            End If
            Return r
        End Function

        Public Function GetOrigin(ByVal origin As BandOrigin) As Integer
            Return 0
        End Function

        Public Sub Reset()
            SortedColumns.Clear()
        End Sub

        Friend Function ColonneDe(ByVal dc As DataGridViewColumn) As UltraGridColumn
            If dc IsNot Nothing AndAlso Columns.Exists(dc.Name) Then Return Columns(dc.Name)
            Return Nothing
        End Function
    End Class

    Public Class BandHeader

        Public Property Caption As String
        Public Property Height As Integer
        Public Property Appearance As New Appearance()
    End Class

    Public Class GroupsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridGroup)

        Public Overloads Function Add(ByVal key As String) As UltraGridGroup
            Dim g As New UltraGridGroup(key)
            Add(g)
            Return g
        End Function

        Public Overloads Function Add(ByVal key As String, ByVal caption As String) As UltraGridGroup
            Dim g As UltraGridGroup = Add(key)
            g.Header.Caption = caption
            Return g
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UltraGridGroup
            Get
                For Each g As UltraGridGroup In Me
                    If String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase) Then Return g
                Next
                Return Nothing
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function
    End Class

    Public Class UltraGridGroup
        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public Property Key As String
        Public Property Hidden As Boolean
        Public Property Width As Integer
        Public ReadOnly Property Header As New ColumnHeader()
        Public ReadOnly Property Columns As New GroupColumnsCollection()
    End Class

    Public Class GroupColumnsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridColumn)

        Public Shadows Function GetEnumerator() As GroupColumnEnumerator
            Return New GroupColumnEnumerator(Me.ToList())
        End Function
    End Class

    Public Class ColumnsCollection
        Implements IEnumerable

        Public ReadOnly Property BoundColumnsCount As Integer
            Get
                Return _liste.Where(Function(c) c.IsBound).Count()
            End Get
        End Property

        Private ReadOnly _band As UltraGridBand
        Private ReadOnly _liste As New List(Of UltraGridColumn)

        Friend Sub New(ByVal band As UltraGridBand)
            _band = band
        End Sub

        Public ReadOnly Property Band As UltraGridBand
            Get
                Return _band
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As UltraGridColumn
            Get
                For Each c As UltraGridColumn In _liste
                    If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Throw New ArgumentException("Key not found: " & key, "key")
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridColumn
            Get
                Return _liste(index)
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            For Each c As UltraGridColumn In _liste
                If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Public Function IndexOf(ByVal column As UltraGridColumn) As Integer
            Return _liste.IndexOf(column)
        End Function

        Public Function IndexOf(ByVal key As String) As Integer
            For i As Integer = 0 To _liste.Count - 1
                If String.Equals(_liste(i).Key, key, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Function Add() As UltraGridColumn
            Dim n As Integer = _liste.Count
            While Exists("Column " & n)
                n += 1
            End While
            Return Add("Column " & n)
        End Function

        ''' <summary>Adds a column (unbound when the source does not hold it).</summary>
        Public Function Add(ByVal key As String) As UltraGridColumn
            Dim c As New UltraGridColumn(key)
            c.AjouteeParCode = True
            Ajouter(c)
            Return c
        End Function

        Public Function Add(ByVal key As String, ByVal caption As String) As UltraGridColumn
            Dim c As UltraGridColumn = Add(key)
            c.Header.Caption = caption
            Return c
        End Function

        Public Sub AddRange(ByVal columns As Object())
            For Each c As Object In columns
                If TypeOf c Is UltraGridColumn Then
                    CType(c, UltraGridColumn).DeConception = True
                    Ajouter(CType(c, UltraGridColumn))
                End If
            Next
        End Sub

        Private Sub Ajouter(ByVal c As UltraGridColumn)
            c.Band = _band
            _liste.Add(c)
            Dim g As UltraGrid = _band.Grille
            If g IsNot Nothing AndAlso _band.Index = 0 AndAlso g.Columns(c.Key) Is Nothing AndAlso CType(g, DataGridView).DataSource IsNot Nothing Then c.CreerColonne()
        End Sub

        Public Sub Remove(ByVal column As UltraGridColumn)
            _liste.Remove(column)
            Dim g As UltraGrid = _band.Grille
            If g IsNot Nothing AndAlso column.ColonneGrille IsNot Nothing AndAlso g.Columns.Contains(column.ColonneGrille) Then g.Columns.Remove(column.ColonneGrille)
        End Sub

        Public Sub Remove(ByVal key As String)
            If Exists(key) Then Remove(Item(key))
        End Sub

        Public Sub RemoveAt(ByVal index As Integer)
            Remove(_liste(index))
        End Sub

        Public Sub ClearUnbound()
            For Each c As UltraGridColumn In _liste.ToArray()
                If Not c.IsBound Then Remove(c)
            Next
        End Sub

        Friend Function ToArray() As UltraGridColumn()
            Return _liste.ToArray()
        End Function

        Public Function GetEnumerator() As ColumnEnumerator
            Return New ColumnEnumerator(_liste.ToArray())
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A column of a band: its settings stand on the DataGridView column once the grid is bound.</summary>
    Public Class UltraGridColumn

        Public Property SortComparer As IComparer

        Private _dc As DataGridViewColumn
        Private _hidden As Boolean
        Private _width As Integer
        Private _format As String
        Private _activation As Activation
        Private _style As ColumnStyle
        Private _valueList As IValueList
        Private _sortIndicator As SortIndicator
        Private _cellAppearance As Appearance

        Public Sub New(ByVal key As String)
            Me.Key = key
            Header = New ColumnHeader(Me)
        End Sub

        Public Sub New(ByVal key As String, ByVal index As Integer, ByVal valueList As Object, ByVal sortIndex As Integer, ByVal sortIndicator As SortIndicator, ByVal hidden As Boolean)
            Me.New(key)
            _sortIndicator = sortIndicator
            _hidden = hidden
        End Sub

        Public Property Key As String
        Public Property Band As UltraGridBand
        Public ReadOnly Property Header As ColumnHeader
        Public Property DataType As Type = GetType(String)
        Public Property MaskInput As String
        Public Property MaskDataMode As UltraWinMaskedEdit.MaskMode
        Public Property MaskDisplayMode As UltraWinMaskedEdit.MaskMode
        Public Property ButtonDisplayStyle As ButtonDisplayStyle
        Public Property CellClickAction As CellClickAction
        Public Property CellMultiLine As DefaultableBoolean
        Public Property CellButtonAppearance As New Appearance()
        Public Property MinValue As Object
        Public Property MaxValue As Object
        Public Property DefaultCellValue As Object
        Public Property Nullable As Nullable
        Public Property NullText As String
        Public Property Group As UltraGridGroup
        Public Property Editor As EmbeddableEditorBase
        Public Property EditorControl As Control
        Public Property TabStop As Boolean = True
        Public Property Tag As Object
        Public Property AutoSizeMode As Object
        Public Property AutoCompleteMode As AutoCompleteMode
        Public Property [Case] As CharacterCasing
        Public Property CellDisplayStyle As CellDisplayStyle
        Public Property RowLayoutColumnInfo As New RowLayoutColumnInfo()
        Public Property MergedCellEvaluator As IMergedCellEvaluator
        Public Property MergedCellStyle As Object
        Public Property SpinButtonDisplayStyle As SpinButtonDisplayStyle
        Public Property PromptChar As Char = "_"c

        Public ReadOnly Property Index As Integer
            Get
                Return If(Band Is Nothing, -1, Band.Columns.IndexOf(Me))
            End Get
        End Property

        Public ReadOnly Property IsBound As Boolean
            Get
                Return (_dc IsNot Nothing AndAlso Not String.IsNullOrEmpty(_dc.DataPropertyName)) OrElse DeLaSource
            End Get
        End Property

        ' Colonne d'une liste déroulante (UltraCombo) prise de sa source : liée, sans colonne de grille.
        Friend Property DeLaSource As Boolean

        Friend Property AjouteeParCode As Boolean
        Friend Property DeConception As Boolean

        Friend ReadOnly Property ColonneGrille As DataGridViewColumn
            Get
                Return _dc
            End Get
        End Property

        Public Property DefaultValue As Object
            Get
                Return DefaultCellValue
            End Get
            Set(ByVal value As Object)
                DefaultCellValue = value
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return _hidden
            End Get
            Set(ByVal value As Boolean)
                _hidden = value
                Appliquer()
            End Set
        End Property

        Public Property Width As Integer
            Get
                If _dc IsNot Nothing Then Return _dc.Width
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value
                Appliquer()
            End Set
        End Property

        Public Property MinWidth As Integer
        Public Property MaxWidth As Integer

        Public Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
            Set(ByVal value As Integer)
                _maxLength = value
                Appliquer()
            End Set
        End Property
        Private _maxLength As Integer

        Public Property Format As String
            Get
                Return _format
            End Get
            Set(ByVal value As String)
                _format = value
                Appliquer()
            End Set
        End Property

        Public Property CellActivation As Activation
            Get
                Return _activation
            End Get
            Set(ByVal value As Activation)
                _activation = value
                Appliquer()
            End Set
        End Property

        Public Property Style As ColumnStyle
            Get
                Return _style
            End Get
            Set(ByVal value As ColumnStyle)
                _style = value
                Appliquer()
            End Set
        End Property

        Public Property ValueList As IValueList
            Get
                Return _valueList
            End Get
            Set(ByVal value As IValueList)
                _valueList = value
                Appliquer()
            End Set
        End Property

        Public Property SortIndicator As SortIndicator
            Get
                Return _sortIndicator
            End Get
            Set(ByVal value As SortIndicator)
                _sortIndicator = value
                If Band IsNot Nothing AndAlso (value = SortIndicator.Ascending OrElse value = SortIndicator.Descending) Then
                    Band.SortedColumns.Trier(Me, value = SortIndicator.Descending)
                End If
            End Set
        End Property

        Public Property CellAppearance As Appearance
            Get
                If _cellAppearance Is Nothing Then
                    _cellAppearance = New Appearance()
                    AddHandler _cellAppearance.Changed, Sub(s, e) Appliquer()
                End If
                Return _cellAppearance
            End Get
            Set(ByVal value As Appearance)
                _cellAppearance = value
                If value IsNot Nothing Then AddHandler _cellAppearance.Changed, Sub(s, e) Appliquer()
                Appliquer()
            End Set
        End Property

        Public Property ColumnName As String
            Get
                Return Key
            End Get
            Set(ByVal value As String)
                Key = value
            End Set
        End Property

        Public Property Caption As String
            Get
                Return Header.Caption
            End Get
            Set(ByVal value As String)
                Header.Caption = value
            End Set
        End Property

        Public Sub PerformAutoResize()
            If _dc IsNot Nothing AndAlso _dc.DataGridView IsNot Nothing Then _dc.DataGridView.AutoResizeColumn(_dc.Index)
        End Sub

        Public Sub PerformAutoResize(ByVal autoSizeType As PerformAutoSizeType)
            PerformAutoResize()
        End Sub

        Public Sub PerformAutoResize(ByVal autoSizeType As PerformAutoSizeType, ByVal includeHeader As Boolean)
            PerformAutoResize()
        End Sub

        Public Function CalculateAutoResizeWidth(ByVal autoSizeType As PerformAutoSizeType, ByVal includeHeader As Boolean) As Integer
            If _dc Is Nothing Then Return _width
            Return _dc.GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
        End Function

        Friend Sub Attacher(ByVal dc As DataGridViewColumn)
            _dc = dc
            Appliquer()
        End Sub

        ''' <summary>Creates the grid column of a column that the source does not hold.</summary>
        Friend Sub CreerColonne()
            Dim g As UltraGrid = If(Band Is Nothing, Nothing, Band.Grille)
            If g Is Nothing OrElse Band.Index <> 0 Then Return
            Dim dc As DataGridViewColumn
            If DataType Is GetType(Boolean) Then
                dc = New DataGridViewCheckBoxColumn()
            ElseIf _style = ColumnStyle.Button Then
                dc = New DataGridViewButtonColumn()
            Else
                dc = New DataGridViewTextBoxColumn()
            End If
            dc.Name = Key
            dc.ValueType = DataType
            g.Columns.Add(dc)
            Attacher(dc)
        End Sub

        ''' <summary>Puts the settings of the column on its grid column.</summary>
        Friend Sub Appliquer()
            If _dc Is Nothing OrElse _dc.DataGridView Is Nothing Then Return
            Dim g As DataGridView = _dc.DataGridView
            ' A treatment's thread (StartTraitement) sets the column on the window's thread.
            If g.IsHandleCreated AndAlso g.InvokeRequired Then
                g.Invoke(New MethodInvoker(AddressOf Appliquer))
                Return
            End If
            If (_style = ColumnStyle.Button AndAlso Not TypeOf _dc Is DataGridViewButtonColumn) OrElse
               (_valueList IsNot Nothing AndAlso Not TypeOf _dc Is DataGridViewComboBoxColumn AndAlso _style <> ColumnStyle.Button) Then
                Remplacer(g)
                Return
            End If
            If TypeOf _dc Is DataGridViewComboBoxColumn AndAlso _valueList IsNot Nothing Then _valueList.RemplirColonne(CType(_dc, DataGridViewComboBoxColumn))
            _dc.Visible = Not _hidden
            If _width > 0 Then _dc.Width = _width
            If MinWidth > 0 Then _dc.MinimumWidth = Math.Max(2, MinWidth)
            _dc.HeaderText = If(Header.Caption, Key)
            _dc.DefaultCellStyle.Format = _format
            _dc.ReadOnly = (_activation = Activation.NoEdit OrElse _activation = Activation.ActivateOnly OrElse _activation = Activation.Disabled)
            If TypeOf _dc Is DataGridViewTextBoxColumn AndAlso _maxLength > 0 Then CType(_dc, DataGridViewTextBoxColumn).MaxInputLength = _maxLength
            If _cellAppearance IsNot Nothing Then
                If Not _cellAppearance.BackColor.IsEmpty Then _dc.DefaultCellStyle.BackColor = _cellAppearance.BackColor
                If Not _cellAppearance.ForeColor.IsEmpty Then _dc.DefaultCellStyle.ForeColor = _cellAppearance.ForeColor
                Select Case _cellAppearance.TextHAlign
                    Case HAlign.Center : _dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case HAlign.Right : _dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case HAlign.Left : _dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                End Select
            End If
            If Header.VisiblePosition >= 0 AndAlso Header.VisiblePosition < g.Columns.Count Then _dc.DisplayIndex = Header.VisiblePosition
        End Sub

        ''' <summary>Changes the kind of grid column (list or button), keeping its data.</summary>
        Private Sub Remplacer(ByVal g As DataGridView)
            Dim ancien As DataGridViewColumn = _dc
            Dim nouveau As DataGridViewColumn
            If _style = ColumnStyle.Button Then
                nouveau = New DataGridViewButtonColumn()
            Else
                Dim cb As New DataGridViewComboBoxColumn()
                cb.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                cb.FlatStyle = FlatStyle.Flat
                cb.ValueType = ancien.ValueType
                _valueList.RemplirColonne(cb)
                nouveau = cb
            End If
            nouveau.Name = ancien.Name
            nouveau.DataPropertyName = ancien.DataPropertyName
            nouveau.ValueType = ancien.ValueType
            Dim i As Integer = ancien.Index
            g.Columns.RemoveAt(i)
            g.Columns.Insert(i, nouveau)
            _dc = nouveau
            Appliquer()
        End Sub
    End Class

    Public Class RowLayoutColumnInfo
        Public Property OriginX As Integer
        Public Property OriginY As Integer
        Public Property SpanX As Integer
        Public Property SpanY As Integer
        Public Property PreferredCellSize As Size
    End Class

    Public Interface IMergedCellEvaluator
        Function ShouldCellsBeMerged(ByVal row1 As UltraGridRow, ByVal row2 As UltraGridRow, ByVal column As UltraGridColumn) As Boolean
    End Interface

    Public Class HeaderBase

        Public Property Height As Integer = 20

        Public Overridable ReadOnly Property Column As UltraGridColumn
            Get
                Return Nothing
            End Get
        End Property

        Public Property Caption As String
        Public Property ToolTipText As String
        Public Property Appearance As New Appearance()
        Public Property Fixed As Boolean
        Public Property Enabled As Boolean = True
        Public Property VisiblePosition As Integer = -1
    End Class

    Public Class ColumnHeader
        Inherits HeaderBase

        Private ReadOnly _column As UltraGridColumn

        Public Sub New()
        End Sub

        Friend Sub New(ByVal column As UltraGridColumn)
            _column = column
        End Sub

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return _column
            End Get
        End Property

        Public Shadows Property Caption As String
            Get
                Return MyBase.Caption
            End Get
            Set(ByVal value As String)
                MyBase.Caption = value
                If _column IsNot Nothing Then _column.Appliquer()
            End Set
        End Property

        Public Shadows Property VisiblePosition As Integer
            Get
                If _column IsNot Nothing AndAlso _column.ColonneGrille IsNot Nothing Then Return _column.ColonneGrille.DisplayIndex
                Return MyBase.VisiblePosition
            End Get
            Set(ByVal value As Integer)
                MyBase.VisiblePosition = value
                If _column IsNot Nothing Then _column.Appliquer()
            End Set
        End Property
    End Class

    ''' <summary>Columns that the rows of a band are sorted on; adding one sorts the grid.</summary>
    Public Class SortedColumnsCollection
        Implements IEnumerable

        Public Function Exists(ByVal key As String) As Boolean
            Return _liste.Any(Function(c) String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function

        Private ReadOnly _band As UltraGridBand
        Private ReadOnly _liste As New List(Of UltraGridColumn)

        Friend Sub New(ByVal band As UltraGridBand)
            _band = band
        End Sub

        ''' <summary>The columns of a sort to come (the header that a click is about to sort on).</summary>
        Friend Sub New(ByVal band As UltraGridBand, ByVal column As UltraGridColumn)
            _band = band
            _liste.Add(column)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridColumn
            Get
                Return _liste(index)
            End Get
        End Property

        Public Function Add(ByVal column As UltraGridColumn, ByVal descending As Boolean) As Integer
            Trier(column, descending)
            Return _liste.IndexOf(column)
        End Function

        Public Function Add(ByVal key As String, ByVal descending As Boolean) As Integer
            Return Add(_band.Columns(key), descending)
        End Function

        Public Function Add(ByVal column As UltraGridColumn, ByVal descending As Boolean, ByVal groupBy As Boolean) As Integer
            Return Add(column, descending)
        End Function

        Public Function Add(ByVal key As String, ByVal descending As Boolean, ByVal groupBy As Boolean) As Integer
            Return Add(key, descending)
        End Function

        Public Sub Clear()
            _liste.Clear()
        End Sub

        Friend Sub Trier(ByVal column As UltraGridColumn, ByVal descending As Boolean)
            If Not _liste.Contains(column) Then _liste.Add(column)
            If column.SortIndicator <> If(descending, SortIndicator.Descending, SortIndicator.Ascending) Then
                column.SortIndicator = If(descending, SortIndicator.Descending, SortIndicator.Ascending)
                Return
            End If
            Dim g As UltraGrid = _band.Grille
            If g Is Nothing OrElse column.ColonneGrille Is Nothing OrElse column.ColonneGrille.DataGridView Is Nothing Then Return
            Try
                g.Sort(column.ColonneGrille, If(descending, ListSortDirection.Descending, ListSortDirection.Ascending))
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _liste.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>The filters of a band's columns: a row shows when it meets those of every column.</summary>
    Public Class ColumnFiltersCollection
        Implements IEnumerable

        Private ReadOnly _filtres As New Dictionary(Of String, ColumnFilter)(StringComparer.OrdinalIgnoreCase)

        Friend Event Changement As EventHandler

        Default Public ReadOnly Property Item(ByVal key As String) As ColumnFilter
            Get
                Dim f As ColumnFilter = Nothing
                If Not _filtres.TryGetValue(key, f) Then
                    f = New ColumnFilter(key)
                    AddHandler f.Changement, Sub(s, e) RaiseEvent Changement(Me, EventArgs.Empty)
                    _filtres(key) = f
                End If
                Return f
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal column As UltraGridColumn) As ColumnFilter
            Get
                Return Item(column.Key)
            End Get
        End Property

        Public Sub ClearAllFilters()
            For Each f As ColumnFilter In _filtres.Values
                f.FilterConditions.Clear()
            Next
        End Sub

        Friend ReadOnly Property Actifs As IEnumerable(Of ColumnFilter)
            Get
                Return _filtres.Values.Where(Function(f) f.FilterConditions.Count > 0)
            End Get
        End Property

        Friend Function Accepte(ByVal row As UltraGridRow) As Boolean
            For Each f As ColumnFilter In Actifs
                If row.Band.Columns.Exists(f.Cle) AndAlso Not f.Accepte(row.Cells(f.Cle).Value) Then Return False
            Next
            Return True
        End Function

        ''' <summary>The filters as a DataView row filter expression (Nothing when there is none).</summary>
        Friend Function Expression(ByVal table As DataTable) As String
            Dim parties As New List(Of String)
            For Each f As ColumnFilter In Actifs
                If table.Columns.Contains(f.Cle) Then parties.Add("(" & f.Expression() & ")")
            Next
            Return If(parties.Count = 0, Nothing, String.Join(" AND ", parties))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _filtres.Values.GetEnumerator()
        End Function
    End Class

    Public Class ColumnFilter
        Private _logicalOperator As FilterLogicalOperator

        Friend Event Changement As EventHandler

        Friend Sub New(ByVal cle As String)
            Me.Cle = cle
            AddHandler FilterConditions.Changement, Sub(s, e) RaiseEvent Changement(Me, EventArgs.Empty)
        End Sub

        Friend ReadOnly Property Cle As String
        Public ReadOnly Property FilterConditions As New FilterConditionsCollection()

        Public Property LogicalOperator As FilterLogicalOperator
            Get
                Return _logicalOperator
            End Get
            Set(ByVal value As FilterLogicalOperator)
                _logicalOperator = value
                RaiseEvent Changement(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Function Accepte(ByVal valeur As Object) As Boolean
            If _logicalOperator = FilterLogicalOperator.Or Then Return FilterConditions.Any(Function(c) c.Accepte(valeur))
            Return FilterConditions.All(Function(c) c.Accepte(valeur))
        End Function

        Friend Function Expression() As String
            Dim lien As String = If(_logicalOperator = FilterLogicalOperator.Or, " OR ", " AND ")
            Dim colonne As String = "[" & Cle.Replace("]", "\]") & "]"
            Return String.Join(lien, FilterConditions.Select(Function(c) c.Expression(colonne)))
        End Function
    End Class

    Public Class FilterConditionsCollection
        Inherits System.Collections.ObjectModel.Collection(Of FilterCondition)

        Friend Event Changement As EventHandler

        Public Overloads Function Add(ByVal comparisionOperator As FilterComparisionOperator, ByVal compareValue As Object) As FilterCondition
            Dim f As New FilterCondition(comparisionOperator, compareValue)
            Add(f)
            Return f
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As FilterCondition)
            MyBase.InsertItem(index, item)
            RaiseEvent Changement(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changement(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changement(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>A comparison of a cell's value with a value (numbers as numbers, dates as dates, else as text).</summary>
    Public Class FilterCondition
        Public Sub New(ByVal comparisionOperator As FilterComparisionOperator, ByVal compareValue As Object)
            Me.ComparisionOperator = comparisionOperator
            Me.CompareValue = compareValue
        End Sub

        Public Property ComparisionOperator As FilterComparisionOperator
        Public Property CompareValue As Object

        Friend Function Accepte(ByVal valeur As Object) As Boolean
            Dim vide As Boolean = valeur Is Nothing OrElse valeur Is DBNull.Value
            Dim videC As Boolean = CompareValue Is Nothing OrElse CompareValue Is DBNull.Value
            Select Case ComparisionOperator
                Case FilterComparisionOperator.Equals
                    Return ValueListItemsCollection.Egales(valeur, CompareValue)
                Case FilterComparisionOperator.NotEquals
                    Return Not ValueListItemsCollection.Egales(valeur, CompareValue)
            End Select
            If vide OrElse videC Then Return False
            Dim c As Integer
            If IsNumeric(valeur) AndAlso IsNumeric(CompareValue) AndAlso Not TypeOf valeur Is String Then
                c = CDec(valeur).CompareTo(CDec(CompareValue))
            ElseIf TypeOf valeur Is DateTime AndAlso IsDate(CompareValue) Then
                c = CDate(valeur).CompareTo(CDate(CompareValue))
            Else
                c = String.Compare(valeur.ToString(), CompareValue.ToString(), StringComparison.CurrentCultureIgnoreCase)
            End If
            Select Case ComparisionOperator
                Case FilterComparisionOperator.GreaterThan : Return c > 0
                Case FilterComparisionOperator.GreaterThanOrEqualTo : Return c >= 0
                Case FilterComparisionOperator.LessThan : Return c < 0
                Case FilterComparisionOperator.LessThanOrEqualTo : Return c <= 0
            End Select
            Return True
        End Function

        Friend Function Expression(ByVal colonne As String) As String
            Dim videC As Boolean = CompareValue Is Nothing OrElse CompareValue Is DBNull.Value
            If videC Then Return colonne & If(ComparisionOperator = FilterComparisionOperator.NotEquals, " IS NOT NULL", " IS NULL")
            Dim litteral As String
            If TypeOf CompareValue Is String Then
                litteral = "'" & CStr(CompareValue).Replace("'", "''") & "'"
            ElseIf TypeOf CompareValue Is Boolean Then
                litteral = If(CBool(CompareValue), "true", "false")
            ElseIf TypeOf CompareValue Is DateTime Then
                litteral = "#" & CDate(CompareValue).ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
            Else
                litteral = Convert.ToString(CompareValue, Globalization.CultureInfo.InvariantCulture)
            End If
            Select Case ComparisionOperator
                Case FilterComparisionOperator.NotEquals : Return colonne & " <> " & litteral
                Case FilterComparisionOperator.GreaterThan : Return colonne & " > " & litteral
                Case FilterComparisionOperator.GreaterThanOrEqualTo : Return colonne & " >= " & litteral
                Case FilterComparisionOperator.LessThan : Return colonne & " < " & litteral
                Case FilterComparisionOperator.LessThanOrEqualTo : Return colonne & " <= " & litteral
            End Select
            Return colonne & " = " & litteral
        End Function
    End Class

    ''' <summary>The rows of a grid in their order on screen (or the rows of a combo's list).</summary>
    Public Class RowsCollection
        Inherits GridRowsCollection

        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _rows As IList(Of UltraGridRow)
        Private ReadOnly _band As UltraGridBand

        Friend Sub New(ByVal grid As UltraGrid)
            _grid = grid
        End Sub

        Friend Sub New(ByVal rows As IList(Of UltraGridRow), ByVal band As UltraGridBand)
            _rows = rows
            _band = band
        End Sub

        Friend ReadOnly Property Lignes As DataGridViewRowCollection
            Get
                Return CType(_grid, DataGridView).Rows
            End Get
        End Property

        Private Function Liste() As List(Of UltraGridRow)
            If _grid Is Nothing Then Return _rows.ToList()
            Dim l As New List(Of UltraGridRow)
            For Each r As DataGridViewRow In Lignes
                If Not r.IsNewRow Then l.Add(_grid.Ligne(r))
            Next
            Return l
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Liste().Count
            End Get
        End Property

        Public ReadOnly Property VisibleRowCount As Integer
            Get
                Return Liste().Where(Function(r) Not r.Hidden).Count()
            End Get
        End Property

        Public ReadOnly Property FilteredInRowCount As Integer
            Get
                Return VisibleRowCount
            End Get
        End Property

        Public ReadOnly Property Band As UltraGridBand
            Get
                If _grid IsNot Nothing Then Return _grid.DisplayLayout.Bands(0)
                Return _band
            End Get
        End Property

        Public ReadOnly Property ColumnFilters As ColumnFiltersCollection
            Get
                Return If(Band Is Nothing, New ColumnFiltersCollection(), Band.ColumnFilters)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
            Get
                Return Liste()(index)
            End Get
        End Property

        Public ReadOnly Property All As Object()
            Get
                Return Liste().Cast(Of Object)().ToArray()
            End Get
        End Property

        Public Function GetRowAtVisibleIndex(ByVal visibleIndex As Integer) As UltraGridRow
            Dim v As List(Of UltraGridRow) = Liste().Where(Function(r) Not r.Hidden).ToList()
            If visibleIndex < 0 OrElse visibleIndex >= v.Count Then Return Nothing
            Return v(visibleIndex)
        End Function

        Public Function IndexOf(ByVal row As UltraGridRow) As Integer
            Return Liste().IndexOf(row)
        End Function

        Public Function Contains(ByVal row As UltraGridRow) As Boolean
            Return Liste().Contains(row)
        End Function

        Public Sub ExpandAll(ByVal recursive As Boolean)
        End Sub

        Public Sub CollapseAll(ByVal recursive As Boolean)
        End Sub

        Public Sub CopyTo(ByVal array As UltraGridRow(), ByVal index As Integer)
            For Each r As UltraGridRow In Liste()
                array(index) = r
                index += 1
            Next
        End Sub

        ''' <summary>Moves a row of the grid's table to another place (the table's rows are reordered).</summary>
        Public Sub Move(ByVal row As UltraGridRow, ByVal index As Integer)
            Dim drv As DataRowView = TryCast(row.ListObject, DataRowView)
            If drv Is Nothing Then Return
            Dim t As DataTable = drv.Row.Table
            Dim copie As Object() = drv.Row.ItemArray
            Dim etat As DataRowState = drv.Row.RowState
            t.Rows.Remove(drv.Row)
            Dim nouvelle As DataRow = t.NewRow()
            nouvelle.ItemArray = copie
            t.Rows.InsertAt(nouvelle, Math.Max(0, Math.Min(index, t.Rows.Count)))
            If etat = DataRowState.Unchanged Then nouvelle.AcceptChanges()
        End Sub

        Public Function GetEnumerator() As RowEnumerator
            Return New RowEnumerator(Liste())
        End Function

        Protected Overrides Function Enumerer() As IEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>What is selected in a grid.</summary>
    Public Class Selected
        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _lignes As List(Of UltraGridRow)

        Friend Sub New(ByVal grid As UltraGrid)
            _grid = grid
        End Sub

        ''' <summary>A selection to come (the rows that a click is about to select).</summary>
        Friend Sub New(ByVal grid As UltraGrid, ByVal lignes As List(Of UltraGridRow))
            _grid = grid
            _lignes = lignes
        End Sub

        Public ReadOnly Property Rows As SelectedRowsCollection
            Get
                Return New SelectedRowsCollection(_grid, _lignes)
            End Get
        End Property

        Public ReadOnly Property Cells As New List(Of UltraGridCell)
        Public ReadOnly Property Columns As New List(Of ColumnHeader)
    End Class

    Public Class SelectedRowsCollection
        Implements IEnumerable

        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _lignes As List(Of UltraGridRow)

        Friend Sub New(ByVal grid As UltraGrid, ByVal lignes As List(Of UltraGridRow))
            _grid = grid
            _lignes = lignes
        End Sub

        ''' <summary>The selected rows in their order in the grid.</summary>
        Private Function Liste() As List(Of UltraGridRow)
            If _lignes IsNot Nothing Then Return _lignes
            Dim l As New List(Of UltraGridRow)
            For Each r As DataGridViewRow In CType(_grid, DataGridView).Rows
                If r.Selected AndAlso Not r.IsNewRow Then l.Add(_grid.Ligne(r))
            Next
            Return l
        End Function

        Public ReadOnly Property Count As Integer
            Get
                If _lignes IsNot Nothing Then Return _lignes.Count
                Return CType(_grid, DataGridView).SelectedRows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
            Get
                Return Liste()(index)
            End Get
        End Property

        Public ReadOnly Property All As Object()
            Get
                Return Liste().Cast(Of Object)().ToArray()
            End Get
        End Property

        Public Sub Clear()
            _grid.ClearSelection()
        End Sub

        Public Function Add(ByVal row As UltraGridRow) As Integer
            row.Selected = True
            Return Liste().IndexOf(row)
        End Function

        Public Sub AddRange(ByVal rows As UltraGridRow())
            For Each r As UltraGridRow In rows
                r.Selected = True
            Next
        End Sub

        Public Sub Remove(ByVal row As UltraGridRow)
            row.Selected = False
        End Sub

        Public Function Contains(ByVal row As UltraGridRow) As Boolean
            Return row IsNot Nothing AndAlso row.Selected
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Liste().GetEnumerator()
        End Function
    End Class

    Public Class RowEnumerator
        Implements IEnumerator

        Private ReadOnly _e As IEnumerator

        Public Sub New(ByVal rows As IEnumerable)
            _e = rows.GetEnumerator()
        End Sub

        Public ReadOnly Property Current As UltraGridRow
            Get
                Return CType(_e.Current, UltraGridRow)
            End Get
        End Property

        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return _e.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            Return _e.MoveNext()
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _e.Reset()
        End Sub
    End Class

End Namespace
