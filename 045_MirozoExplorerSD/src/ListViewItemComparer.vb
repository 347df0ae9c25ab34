' Orders ListView rows by the text of one subitem column, read as a string, a date or a leading
' integer according to the type given at construction. It implements IComparer, so an instance can
' be set as a ListView's ListViewItemSorter, and descending order comes from negating the
' ascending result.
Imports System.Windows.Forms
Imports System.Collections
Imports System.Text.RegularExpressions

Public Class ListViewItemComparer
    Implements IComparer

    ''' <summary>
    ''' Column indexes SubItems, where index 0 is the item's own text.
    ''' </summary>
    Sub New(ByVal column As Integer, ByVal typeData As Type, ByVal sort As SortOrder)
        _column = column
        _sort = sort
        _typeData = typeData
    End Sub
    Private _column As Integer
    Private _sort As SortOrder = SortOrder.Ascending
    Private _typeData As Type

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        ' Stays -1 when the type matches no branch or a conversion throws.
        Dim returnVal As Integer = -1
        Try
            If _typeData.Equals(GetType(String)) Then
                returnVal = [String].Compare(DirectCast(x, ListViewItem).SubItems(_column).Text, DirectCast(y, ListViewItem).SubItems(_column).Text)

            ElseIf _typeData.Equals(GetType(DateTime)) Then

                ' CDate parses the text using the current culture.
                returnVal = Date.Compare(CDate(DirectCast(x, ListViewItem).SubItems(_column).Text), CDate(DirectCast(y, ListViewItem).SubItems(_column).Text))

            ElseIf _typeData.Equals(GetType(Integer)) Then
                Dim aInt As String = DirectCast(x, ListViewItem).SubItems(_column).Text
                Dim bInt As String = DirectCast(y, ListViewItem).SubItems(_column).Text
                If aInt = "" Then aInt = "0"
                If bInt = "" Then bInt = "0"
                ' Only leading digits count, so "42 KB" yields 42.
                Dim aVal As Integer = Integer.Parse(Regex.Match(aInt, "^\d+").Value)
                Dim bVal As Integer = Integer.Parse(Regex.Match(bInt, "^\d+").Value)
                returnVal = CInt(IIf(aVal > bVal, -1, 1))

            End If

        Catch ex As Exception

        End Try
        ' For example, String.Compare("a", "b") gives -1, which becomes 1 here.
        If _sort = SortOrder.Descending Then
            returnVal *= -1
        End If
        Return returnVal
    End Function

End Class
