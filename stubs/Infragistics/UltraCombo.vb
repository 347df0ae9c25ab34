' Stand-in for the Infragistics controls (no registry serves them): the combos whose list is a data
' source (UltraCombo, UltraDropDown: a table, a view or a list of objects), shown by a ComboBox with
' ValueMember / DisplayMember.
Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraComboBase
        Inherits ComboBox
        Implements IValueList, System.ComponentModel.ISupportInitialize

        Private _init As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
            _dernier = Value
        End Sub

        Public Event AfterSortChange As BandEventHandler

        Public Function GetRow(ByVal child As ChildRow) As UltraGridRow
            If Items.Count = 0 Then Return Nothing
            Return Row(If(child = ChildRow.Last, Items.Count - 1, 0))
        End Function

        Private _dataSource As Object
        Private _dernier As Object = New Object()

        Public Event InitializeLayout As InitializeLayoutEventHandler
        Public Event InitializeRow As InitializeRowEventHandler
        Public Event RowSelected As RowSelectedEventHandler
        Public Event ValueChanged As EventHandler
        Public Event BeforeDropDown As System.ComponentModel.CancelEventHandler
        Public Event AfterCloseUp As EventHandler

        Public Sub New()
            ' its own position in the list, which does not move the other controls bound to the same table
            BindingContext = New BindingContext()
            DisplayLayout = New UltraGridLayout(Nothing)
            DisplayLayout.Combo = Me
            MyBase.DropDownStyle = ComboBoxStyle.DropDown
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property UseFlatMode As DefaultableBoolean
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property BorderStyle As UIElementBorderStyle
        Public Property AutoEdit As Boolean
        Public Property NullText As String
        Public Property CharacterCasing As CharacterCasing
        Public Property [ReadOnly] As Boolean
        Public Property ImageList As ImageList
        Public ReadOnly Property ButtonsRight As New UltraWinEditors.EditorButtonsCollection()

        ''' <summary>DataTable, DataView or DataSet (first table) that the list shows.</summary>
        Public Shadows Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                _dataSource = value
                Dim src As Object = value
                If TypeOf src Is DataSet Then
                    Dim ds As DataSet = CType(src, DataSet)
                    src = If(ds.Tables.Count > 0, CObj(ds.Tables(0)), Nothing)
                End If
                ' a view of its own, which the filters of the list narrow without touching the table's view
                _vue = Nothing
                If TypeOf src Is DataTable Then _vue = New DataView(CType(src, DataTable))
                If TypeOf src Is DataView Then
                    Dim v As DataView = CType(src, DataView)
                    _vue = New DataView(v.Table, v.RowFilter, v.Sort, v.RowStateFilter)
                End If
                _filtreSource = If(_vue Is Nothing, Nothing, _vue.RowFilter)
                If _vue IsNot Nothing Then src = _vue
                Dim vm As String = If(String.IsNullOrEmpty(MyBase.ValueMember), _vm, MyBase.ValueMember)
                Dim dm As String = DisplayMember
                _enLiaison = True
                Try
                    ' the same list again (DataBind after the caller added to it): the list box binds it anew
                    If src IsNot Nothing AndAlso MyBase.DataSource Is src Then MyBase.DataSource = Nothing
                    MyBase.DataSource = src
                    If src IsNot Nothing Then
                        If Not String.IsNullOrEmpty(dm) Then MyBase.DisplayMember = dm
                        If Not String.IsNullOrEmpty(vm) Then MyBase.ValueMember = vm
                    End If
                    If Not _valeurLiee Then MyBase.SelectedIndex = -1
                Finally
                    _enLiaison = False
                End Try
                Synchroniser(src)
                _dernier = New Object()
            End Set
        End Property
        Private _enLiaison As Boolean
        Private _valeurLiee As Boolean
        Private _vue As DataView
        Private _filtreSource As String

        ''' <summary>Keeps in the list the rows that meet the column filters.</summary>
        Friend Sub AppliquerFiltres()
            If _vue Is Nothing Then Return
            Dim expr As String = DisplayLayout.Bands(0).ColumnFilters.Expression(_vue.Table)
            Dim parties As New List(Of String)
            If Not String.IsNullOrEmpty(_filtreSource) Then parties.Add("(" & _filtreSource & ")")
            If Not String.IsNullOrEmpty(expr) Then parties.Add(expr)
            Dim v As Object = Value
            _enLiaison = True
            Try
                _vue.RowFilter = String.Join(" AND ", parties)
            Finally
                _enLiaison = False
            End Try
            Value = v
        End Sub

        Public Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
            If TypeOf dataSource Is DataSet AndAlso Not String.IsNullOrEmpty(dataMember) Then
                Me.DataSource = CType(dataSource, DataSet).Tables(dataMember)
            Else
                Me.DataSource = dataSource
            End If
        End Sub

        Public Sub DataBind()
            DataSource = _dataSource
        End Sub

        Private Sub Synchroniser(ByVal src As Object)
            Dim t As DataTable = If(TypeOf src Is DataTable, CType(src, DataTable), If(TypeOf src Is DataView, CType(src, DataView).Table, Nothing))
            Dim b As UltraGridBand = DisplayLayout.Bands(0)
            If t IsNot Nothing Then
                For Each dc As DataColumn In t.Columns
                    If Not b.Columns.Exists(dc.ColumnName) Then b.Columns.Add(dc.ColumnName).DataType = dc.DataType
                    b.Columns(dc.ColumnName).DeLaSource = True
                Next
            ElseIf TypeOf src Is IList AndAlso CType(src, IList).Count > 0 Then
                ' a list of objects: one column per public property of its items, as a bound list shows them
                For Each p As PropertyDescriptor In TypeDescriptor.GetProperties(CType(src, IList)(0))
                    If Not b.Columns.Exists(p.Name) Then b.Columns.Add(p.Name).DataType = p.PropertyType
                Next
            End If
            RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
            For Each r As UltraGridRow In Rows
                RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(r, False))
            Next
        End Sub

        Public Shadows Property ValueMember As String
            Get
                Return MyBase.ValueMember
            End Get
            Set(ByVal value As String)
                If MyBase.DataSource Is Nothing Then
                    _vm = value
                Else
                    Dim avant As Integer = SelectedIndex
                    _enLiaison = True
                    MyBase.ValueMember = value
                    If avant < 0 Then MyBase.SelectedIndex = -1
                    _enLiaison = False
                End If
            End Set
        End Property
        Private _vm As String

        Public Shadows Property DisplayMember As String
            Get
                Return MyBase.DisplayMember
            End Get
            Set(ByVal value As String)
                Dim avant As Integer = SelectedIndex
                _enLiaison = True
                MyBase.DisplayMember = value
                If avant < 0 AndAlso MyBase.DataSource IsNot Nothing Then MyBase.SelectedIndex = -1
                _enLiaison = False
            End Set
        End Property

        ''' <summary>The value (ValueMember) of the selected row; Nothing when none.</summary>
        Public Property Value As Object
            Get
                If SelectedIndex < 0 Then
                    If MyBase.DataSource Is Nothing AndAlso Not String.IsNullOrEmpty(Text) Then Return Text
                    Return Nothing
                End If
                If String.IsNullOrEmpty(MyBase.ValueMember) AndAlso Not String.IsNullOrEmpty(_vm) Then Return Row(SelectedIndex).Cells(_vm).Value
                Return SelectedValue
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse value Is DBNull.Value Then
                    SelectedIndex = -1
                    If MyBase.DataSource Is Nothing Then Text = ""
                    Return
                End If
                Dim cle As String = If(String.IsNullOrEmpty(MyBase.ValueMember), _vm, MyBase.ValueMember)
                For i As Integer = 0 To Items.Count - 1
                    Dim v As Object = If(String.IsNullOrEmpty(cle), Items(i), Row(i).Cells(cle).Value)
                    If ValueListItemsCollection.Egales(v, value) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
                SelectedIndex = -1
                If MyBase.DataSource Is Nothing Then Text = value.ToString()
            End Set
        End Property

        Public Property SelectedRow As UltraGridRow
            Get
                If SelectedIndex < 0 Then Return Nothing
                Return Row(SelectedIndex)
            End Get
            Set(ByVal value As UltraGridRow)
                SelectedIndex = If(value Is Nothing, -1, value.Index)
            End Set
        End Property

        Public Property ActiveRow As UltraGridRow
            Get
                Return SelectedRow
            End Get
            Set(ByVal value As UltraGridRow)
                SelectedRow = value
            End Set
        End Property

        Private Function Row(ByVal index As Integer) As UltraGridRow
            Return New UltraGridRow(Me, Items(index), index)
        End Function

        Public ReadOnly Property Rows As RowsCollection
            Get
                Dim l As New List(Of UltraGridRow)
                For i As Integer = 0 To Items.Count - 1
                    l.Add(Row(i))
                Next
                Return New RowsCollection(l, DisplayLayout.Bands(0))
            End Get
        End Property

        Public Sub PerformAction(ByVal action As UltraComboAction)
            If action = UltraComboAction.Dropdown Then DroppedDown = True
        End Sub

        Public Sub UpdateData()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If _enLiaison Then Return
            Dim v As Object = Value
            If Object.Equals(v, _dernier) Then Return
            _dernier = v
            If Not _init Then RaiseEvent RowSelected(Me, New RowSelectedEventArgs(SelectedRow))
            If Not _init Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _enLiaison OrElse MyBase.DataSource IsNot Nothing Then Return
            If Not _init Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            RaiseEvent BeforeDropDown(Me, New System.ComponentModel.CancelEventArgs())
            MyBase.OnDropDown(e)
        End Sub

        Protected Overrides Sub OnDropDownClosed(ByVal e As EventArgs)
            MyBase.OnDropDownClosed(e)
            RaiseEvent AfterCloseUp(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Key As String Implements IValueList.Key
            Get
                Return Name
            End Get
        End Property

        Public ReadOnly Property ItemCount As Integer Implements IValueList.ItemCount
            Get
                Return Items.Count
            End Get
        End Property

        Public Function GetValue(ByVal index As Integer) As Object Implements IValueList.GetValue
            Dim vm As String = If(String.IsNullOrEmpty(MyBase.ValueMember), _vm, MyBase.ValueMember)
            Return Row(index).Cells(vm).Value
        End Function

        Public Function GetValue(ByVal text As String, ByRef index As Integer) As Object Implements IValueList.GetValue
            index = FindStringExact(text)
            Return If(index < 0, Nothing, GetValue(index))
        End Function

        Public Function GetText(ByVal dataValue As Object, ByRef index As Integer) As String Implements IValueList.GetText
            index = -1
            Return TexteDe(dataValue)
        End Function

        Public Function TexteDe(ByVal value As Object) As String Implements IValueList.TexteDe
            Dim vm As String = If(String.IsNullOrEmpty(MyBase.ValueMember), _vm, MyBase.ValueMember)
            For i As Integer = 0 To Items.Count - 1
                Dim r As UltraGridRow = Row(i)
                If Not String.IsNullOrEmpty(vm) AndAlso ValueListItemsCollection.Egales(r.Cells(vm).Value, value) Then
                    Return If(String.IsNullOrEmpty(DisplayMember), CStr(r.Cells(vm).Value.ToString()), CStr(r.Cells(DisplayMember).Text))
                End If
            Next
            Return Nothing
        End Function

        Public Sub RemplirColonne(ByVal colonne As DataGridViewComboBoxColumn) Implements IValueList.RemplirColonne
            Dim src As Object = MyBase.DataSource
            colonne.DataSource = Nothing
            colonne.ValueMember = If(String.IsNullOrEmpty(MyBase.ValueMember), _vm, MyBase.ValueMember)
            colonne.DisplayMember = DisplayMember
            colonne.DataSource = src
        End Sub
    End Class

    Public Class UltraCombo
        Inherits UltraComboBase

        Public Shadows Property DropDownStyle As UltraComboStyle
            Get
                Return If(MyBase.DropDownStyle = ComboBoxStyle.DropDownList, UltraComboStyle.DropDownList, UltraComboStyle.DropDown)
            End Get
            Set(ByVal value As UltraComboStyle)
                MyBase.DropDownStyle = If(value = UltraComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property
    End Class

    ''' <summary>A drop-down list that grid columns show their values through.</summary>
    Public Class UltraDropDown
        Inherits UltraComboBase

        Public Sub New()
            Visible = False
        End Sub
    End Class

End Namespace
