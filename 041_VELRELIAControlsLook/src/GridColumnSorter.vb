''' <summary>
''' Orders two grid cells for a sort, picking the comparison from SortType and the sign from Order.
''' Compare casts both arguments to UltraGridCell and then compares case-insensitively on one of
''' four bases: the cell text, the text parsed as Double, the text parsed as Date, or the raw cell
''' value. If any step inside the Try throws, it compares the text instead. Callers set SortType and
''' Order before sorting. While Order is None, every pair compares as equal.
''' </summary>
Public Class GridColumnSorter
    Implements IComparer

    Public Enum Sort
        Text = 1
        Numeric = 2
        [Date] = 3
        Value = 4
    End Enum

    Private _SortColumn As Integer = 0
    ''' <summary>
    ''' With no initializer this starts at 0, which matches no Sort member, so Compare leaves result
    ''' at 0 until SortType is set.
    ''' </summary>
    Private _SortType As GridColumnSorter.Sort
    ''' <summary>
    ''' Starting at None makes Compare return 0 for every pair until Order is set to Ascending or
    ''' Descending.
    ''' </summary>
    Private _Order As System.Windows.Forms.SortOrder = SortOrder.None
    Private ObjectCompare As CaseInsensitiveComparer = New CaseInsensitiveComparer
    Public Property SortColumn() As Integer
        Get
            Return Me._SortColumn
        End Get
        Set(ByVal value As Integer)
            Me._SortColumn = value
        End Set
    End Property

    Public Property SortType() As GridColumnSorter.Sort
        Get
            Return _SortType
        End Get
        Set(ByVal value As GridColumnSorter.Sort)
            _SortType = value
        End Set
    End Property

    Public Property Order() As System.Windows.Forms.SortOrder
        Get
            Return _Order
        End Get
        Set(ByVal value As System.Windows.Forms.SortOrder)
            _Order = value
        End Set
    End Property

    Public Function Compare(ByVal Valeur1 As Object, ByVal Valeur2 As Object) As Integer Implements IComparer.Compare
        Dim result As Integer
        Dim Cellule1 As Infragistics.Win.UltraWinGrid.UltraGridCell = CType(Valeur1, Infragistics.Win.UltraWinGrid.UltraGridCell)
        Dim Cellule2 As Infragistics.Win.UltraWinGrid.UltraGridCell = CType(Valeur2, Infragistics.Win.UltraWinGrid.UltraGridCell)

        Try
            Select Case _SortType
                Case Sort.Text
                    result = ObjectCompare.Compare(Cellule1.Text, Cellule2.Text)
                Case Sort.Numeric
                    ' Texts "10" and "9" compare as 10 against 9 here, so "10" sorts after "9",
                    ' whereas Text mode puts "10" first.
                    result = ObjectCompare.Compare(CDbl(Cellule1.Text), CDbl(Cellule2.Text))
                Case Sort.Date
                    result = ObjectCompare.Compare(CDate(Cellule1.Text), CDate(Cellule2.Text))
                Case Sort.Value
                    result = ObjectCompare.Compare(Cellule1.Value, Cellule2.Value)
            End Select
        Catch
            result = ObjectCompare.Compare(Cellule1.Text, Cellule2.Text)
        End Try

        If _Order = Windows.Forms.SortOrder.Ascending Then
            Return result
        ElseIf _Order = Windows.Forms.SortOrder.Descending Then
            ' Negating reverses the ascending order, so a result of 1 becomes -1.
            Return -result
        Else
            Return 0
        End If


    End Function

End Class
