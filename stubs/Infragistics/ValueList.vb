' Stand-in for the Infragistics controls (no registry serves them): a list of value / text pairs
' that the combos, grid columns and option sets show.
Namespace Infragistics.Win

    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal dataValue As Object, ByVal displayText As String)
            Me.DataValue = dataValue
            Me.DisplayText = displayText
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    Public Class ValueListItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueListItem)

        Public Overloads Function Add(ByVal dataValue As Object, ByVal displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            Add(item)
            Return item
        End Function
    End Class

    Public Class ValueList
        Public ReadOnly Property ValueListItems As New ValueListItemsCollection
    End Class

End Namespace
