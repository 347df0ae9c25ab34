' Stand-in for the Infragistics controls (no registry serves them): the arguments and handlers of the
' grid and combo events that the suite handles.
Namespace Infragistics.Win.UltraWinGrid

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs
        Public Sub New(ByVal layout As UltraGridLayout)
            Me.Layout = layout
        End Sub
        Public ReadOnly Property Layout As UltraGridLayout
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As UltraGridRow, ByVal reInitialize As Boolean)
            Me.Row = row
            Me.ReInitialize = reInitialize
        End Sub
        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property ReInitialize As Boolean
    End Class

    Public Class RowEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As UltraGridRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Class CancelableRowEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Sub New(ByVal row As UltraGridRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Class CellEventArgs
        Inherits EventArgs
        Public Sub New(ByVal cell As UltraGridCell)
            Me.Cell = cell
        End Sub
        Public ReadOnly Property Cell As UltraGridCell
    End Class

    Public Class CancelableCellEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Sub New(ByVal cell As UltraGridCell)
            Me.Cell = cell
        End Sub
        Public ReadOnly Property Cell As UltraGridCell
    End Class

    Public Class BeforeCellUpdateEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Sub New(ByVal cell As UltraGridCell, ByVal newValue As Object)
            Me.Cell = cell
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property Cell As UltraGridCell
        Public ReadOnly Property NewValue As Object
    End Class

    Public Class CellDataErrorEventArgs
        Inherits EventArgs
        Public Sub New(ByVal cell As UltraGridCell)
            Me.Cell = cell
        End Sub
        Public ReadOnly Property Cell As UltraGridCell
        Public Property RaiseErrorEvent As Boolean = True
        Public Property RestoreOriginalValue As Boolean = True
        Public Property StayInEditMode As Boolean
    End Class

    Public Class ErrorEventArgs
        Inherits EventArgs
        Public Sub New(ByVal ex As Exception)
            Exception = ex
        End Sub
        Public ReadOnly Property Exception As Exception
        Public Property Cancel As Boolean
    End Class

    Public Class AfterSelectChangeEventArgs
        Inherits EventArgs
        Public Sub New(ByVal type As Type)
            Me.Type = type
        End Sub
        Public ReadOnly Property Type As Type
    End Class

    Public Class BeforeSelectChangeEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Sub New(ByVal type As Type, ByVal newSelections As Selected)
            Me.Type = type
            Me.NewSelections = newSelections
        End Sub
        Public ReadOnly Property Type As Type
        Public ReadOnly Property NewSelections As Selected
    End Class

    Public Class BandEventArgs
        Inherits EventArgs
        Public Sub New(ByVal band As UltraGridBand)
            Me.Band = band
        End Sub
        Public ReadOnly Property Band As UltraGridBand
    End Class

    Public Class BeforeSortChangeEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Sub New(ByVal band As UltraGridBand, ByVal sortedColumns As SortedColumnsCollection)
            Me.Band = band
            Me.SortedColumns = sortedColumns
        End Sub
        Public ReadOnly Property Band As UltraGridBand
        Public ReadOnly Property SortedColumns As SortedColumnsCollection
    End Class

    Public Class RowSelectedEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As UltraGridRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Class CancelablePrintEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Property PrintDocument As System.Drawing.Printing.PrintDocument
        Public ReadOnly Property DefaultLogicalPageLayoutInfo As New LogicalPageLayoutInfo()
    End Class

    Public Class CancelablePrintPreviewEventArgs
        Inherits CancelablePrintEventArgs

        Public ReadOnly Property PrintPreviewSettings As New PrintPreviewSettings()

    End Class

    Public Class SummaryValueChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class BeforeRowRegionScrollEventArgs
        Inherits System.ComponentModel.CancelEventArgs
    End Class

    Public Class BeforeRowFilterDropDownEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Property Column As UltraGridColumn
        Public Property ValueList As ValueList
    End Class

    Public Class AfterRowFilterChangedEventArgs
        Inherits EventArgs
        Public Property Column As UltraGridColumn
    End Class

    Public Delegate Sub InitializeLayoutEventHandler(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)
    Public Delegate Sub InitializeRowEventHandler(ByVal sender As Object, ByVal e As InitializeRowEventArgs)
    Public Delegate Sub RowEventHandler(ByVal sender As Object, ByVal e As RowEventArgs)
    Public Delegate Sub CancelableRowEventHandler(ByVal sender As Object, ByVal e As CancelableRowEventArgs)
    Public Delegate Sub CellEventHandler(ByVal sender As Object, ByVal e As CellEventArgs)
    Public Delegate Sub CancelableCellEventHandler(ByVal sender As Object, ByVal e As CancelableCellEventArgs)
    Public Delegate Sub BeforeCellUpdateEventHandler(ByVal sender As Object, ByVal e As BeforeCellUpdateEventArgs)
    Public Delegate Sub CellDataErrorEventHandler(ByVal sender As Object, ByVal e As CellDataErrorEventArgs)
    Public Delegate Sub ErrorEventHandler(ByVal sender As Object, ByVal e As ErrorEventArgs)
    Public Delegate Sub AfterSelectChangeEventHandler(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs)
    Public Delegate Sub BeforeSelectChangeEventHandler(ByVal sender As Object, ByVal e As BeforeSelectChangeEventArgs)
    Public Delegate Sub BandEventHandler(ByVal sender As Object, ByVal e As BandEventArgs)
    Public Delegate Sub BeforeSortChangeEventHandler(ByVal sender As Object, ByVal e As BeforeSortChangeEventArgs)
    Public Delegate Sub RowSelectedEventHandler(ByVal sender As Object, ByVal e As RowSelectedEventArgs)
End Namespace

Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>Header and footer of the printed pages of a grid.</summary>
    Public Class LogicalPageLayoutInfo
        Public Property PageHeader As String
        Public Property PageHeaderHeight As Integer
        Public Property PageHeaderAppearance As New Appearance()
        Public Property PageHeaderBorderStyle As UIElementBorderStyle
        Public Property PageFooter As String
        Public Property PageFooterAppearance As New Appearance()
        Public Property PageFooterBorderStyle As UIElementBorderStyle
        Public Property FitWidthToPages As Integer
    End Class

    Public Class PrintPreviewSettings
        Public Property DialogHeight As Integer
        Public Property DialogWidth As Integer
        Public Property DialogLeft As Integer
        Public Property DialogTop As Integer
        Public Property Zoom As Double
    End Class

    Public Enum ChildRow
        First
        Last
    End Enum

    Public Enum SiblingRow
        First
        Last
        [Next]
        Previous
    End Enum

    Public Enum RowPropertyCategories
        All
    End Enum

    Public Enum MergedCellStyle
        [Default]
        Never
        Always
        OnlyWhenSorted
    End Enum

    Public Delegate Sub CancelablePrintEventHandler(ByVal sender As Object, ByVal e As CancelablePrintEventArgs)
    Public Delegate Sub CancelablePrintPreviewEventHandler(ByVal sender As Object, ByVal e As CancelablePrintPreviewEventArgs)
    Public Delegate Sub SummaryValueChangedEventHandler(ByVal sender As Object, ByVal e As SummaryValueChangedEventArgs)
    Public Delegate Sub BeforeRowRegionScrollEventHandler(ByVal sender As Object, ByVal e As BeforeRowRegionScrollEventArgs)
    Public Delegate Sub BeforeRowFilterDropDownEventHandler(ByVal sender As Object, ByVal e As BeforeRowFilterDropDownEventArgs)
    Public Delegate Sub AfterRowFilterChangedEventHandler(ByVal sender As Object, ByVal e As AfterRowFilterChangedEventArgs)
End Namespace
