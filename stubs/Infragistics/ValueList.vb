' Stand-in for the Infragistics controls (no registry serves them): a list of value / text pairs
' that the combos, grid columns and option sets show.
Namespace Infragistics.Win

    Public Class ValueListItem
        Public Property DataValue As Object
        ''' <summary>Le texte montré ; sans texte, l'élément montre sa valeur (034 Import : les options
        ''' dont le texte vient des ressources absentes).</summary>
        Public Property DisplayText As String
            Get
                If _displayText Is Nothing AndAlso DataValue IsNot Nothing Then Return DataValue.ToString
                Return _displayText
            End Get
            Set(ByVal value As String)
                _displayText = value
            End Set
        End Property
        Private _displayText As String
        Public Property Tag As Object
        Public Property Appearance As New Appearance()
        Public Property CheckState As CheckState
        Public Property Enabled As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal dataValue As Object)
            Me.New(dataValue, If(dataValue Is Nothing, "", dataValue.ToString()))
        End Sub

        Public Sub New(ByVal dataValue As Object, ByVal displayText As String)
            Me.DataValue = dataValue
            ' With no text given, the item shows its value, as the original does.
            Me.DisplayText = If(displayText, dataValue?.ToString())
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return If(Liste Is Nothing, -1, Liste.IndexOf(Me))
            End Get
        End Property

        Friend Property Liste As ValueListItemsCollection

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    ''' <summary>The items of a list; its owner is told of each change.</summary>
    Public Class ValueListItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueListItem)

        Friend Event Changement As EventHandler

        Public Shadows Function GetEnumerator() As ValueListItemEnumerator
            Return New ValueListItemEnumerator(Me)
        End Function

        Public Overloads Function Add(ByVal dataValue As Object, ByVal displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            Add(item)
            Return item
        End Function

        Public Overloads Function Add(ByVal dataValue As Object) As ValueListItem
            Dim item As New ValueListItem(dataValue)
            Add(item)
            Return item
        End Function

        Public Overloads Function Insert(ByVal index As Integer, ByVal dataValue As Object, ByVal displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            Insert(index, item)
            Return item
        End Function

        Public Overloads Sub Remove(ByVal index As Integer)
            RemoveAt(index)
        End Sub

        Public Sub AddRange(ByVal items As ValueListItem())
            For Each i As ValueListItem In items
                Add(i)
            Next
        End Sub

        Public ReadOnly Property All As Object()
            Get
                Return Me.Cast(Of Object)().ToArray()
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ValueListItem)
            item.Liste = Me
            MyBase.InsertItem(index, item)
            RaiseEvent Changement(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As ValueListItem)
            item.Liste = Me
            MyBase.SetItem(index, item)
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

        ''' <summary>The item whose value equals the given one (numbers compared as numbers).</summary>
        Friend Function Chercher(ByVal value As Object) As ValueListItem
            For Each i As ValueListItem In Me
                If Egales(i.DataValue, value) Then Return i
            Next
            Return Nothing
        End Function

        Friend Shared Function Egales(ByVal a As Object, ByVal b As Object) As Boolean
            If a Is Nothing OrElse a Is DBNull.Value Then Return b Is Nothing OrElse b Is DBNull.Value
            If b Is Nothing OrElse b Is DBNull.Value Then Return False
            If a.Equals(b) Then Return True
            If IsNumeric(a) AndAlso IsNumeric(b) AndAlso Not TypeOf a Is String AndAlso Not TypeOf b Is String Then Return CDec(a) = CDec(b)
            Return String.Equals(a.ToString(), b.ToString())
        End Function
    End Class

    Public Enum ValueListDisplayStyle
        [Default]
        DisplayText
    End Enum

    ''' <summary>A list that a grid column shows its values through.</summary>
    Public Interface IValueList
        ReadOnly Property Key As String
        ReadOnly Property ItemCount As Integer
        Function GetText(ByVal dataValue As Object, ByRef index As Integer) As String
        Function GetValue(ByVal index As Integer) As Object
        Function GetValue(ByVal text As String, ByRef index As Integer) As Object
        Function TexteDe(ByVal value As Object) As String
        Sub RemplirColonne(ByVal colonne As DataGridViewComboBoxColumn)
    End Interface

    Public Class ValueList
        Implements IValueList

        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public Property Key As String Implements IValueList.Key
        Public Property Tag As Object
        Public Property SortStyle As ValueListSortStyle
        Public Property DisplayStyle As ValueListDisplayStyle
        Public Property MaxDropDownItems As Integer
        Public Property Appearance As New Appearance()
        Public Property ItemHeight As Integer
        Public Property SelectedIndex As Integer = -1
        Public ReadOnly Property ValueListItems As New ValueListItemsCollection

        Public Function FindByDataValue(ByVal dataValue As Object) As ValueListItem
            Return ValueListItems.Chercher(dataValue)
        End Function

        Public Function FindString(ByVal text As String) As Integer
            For i As Integer = 0 To ValueListItems.Count - 1
                If ValueListItems(i).DisplayText IsNot Nothing AndAlso ValueListItems(i).DisplayText.StartsWith(text, StringComparison.CurrentCultureIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Function FindStringExact(ByVal text As String) As Integer
            For i As Integer = 0 To ValueListItems.Count - 1
                If String.Equals(ValueListItems(i).DisplayText, text, StringComparison.CurrentCultureIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public ReadOnly Property ItemCount As Integer Implements IValueList.ItemCount
            Get
                Return ValueListItems.Count
            End Get
        End Property

        Public Function GetValue(ByVal index As Integer) As Object Implements IValueList.GetValue
            Return ValueListItems(index).DataValue
        End Function

        ''' <summary>The value of the item whose text is given (Nothing, index -1 when none).</summary>
        Public Function GetValue(ByVal text As String, ByRef index As Integer) As Object Implements IValueList.GetValue
            index = FindStringExact(text)
            Return If(index < 0, Nothing, ValueListItems(index).DataValue)
        End Function

        Public Function Clone() As ValueList
            Dim v As New ValueList(Key)
            For Each i As ValueListItem In ValueListItems
                v.ValueListItems.Add(i.DataValue, i.DisplayText)
            Next
            Return v
        End Function

        Public Sub ResetValueListItems()
            ValueListItems.Clear()
        End Sub

        Public Function GetText(ByVal dataValue As Object, ByRef index As Integer) As String Implements IValueList.GetText
            Dim i As ValueListItem = FindByDataValue(dataValue)
            index = If(i Is Nothing, -1, i.Index)
            Return If(i Is Nothing, Nothing, i.DisplayText)
        End Function

        Public Function TexteDe(ByVal value As Object) As String Implements IValueList.TexteDe
            Dim i As ValueListItem = FindByDataValue(value)
            Return If(i Is Nothing, Nothing, i.DisplayText)
        End Function

        ''' <summary>Gives a list column the items, their values of the column's type so that the cells find them.</summary>
        Public Sub RemplirColonne(ByVal colonne As DataGridViewComboBoxColumn) Implements IValueList.RemplirColonne
            Dim type As Type = colonne.ValueType
            If type Is Nothing OrElse type Is GetType(Object) Then type = GetType(Object)
            Dim t As New DataTable()
            t.Columns.Add("DataValue", type)
            t.Columns.Add("DisplayText", GetType(String))
            For Each i As ValueListItem In ValueListItems
                Dim v As Object = If(i.DataValue, DBNull.Value)
                If type IsNot GetType(Object) AndAlso v IsNot DBNull.Value Then
                    Try
                        v = Convert.ChangeType(v, type)
                    Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                        Continue For
                    End Try
                End If
                t.Rows.Add(v, i.DisplayText)
            Next
            colonne.DataSource = Nothing
            colonne.Items.Clear()
            colonne.ValueMember = "DataValue"
            colonne.DisplayMember = "DisplayText"
            colonne.DataSource = t
        End Sub
    End Class

    Public Class ValueListItemEnumerator
        Implements IEnumerator

        Private ReadOnly _e As IEnumerator

        Public Sub New(ByVal items As ValueListItemsCollection)
            ' Sur une copie : les écrans retirent des éléments en les parcourant (034 Import, frmMain_Load).
            _e = New List(Of ValueListItem)(items).GetEnumerator()
        End Sub

        Public ReadOnly Property Current As Object Implements IEnumerator.Current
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
