' Wraps an Infragistics UltraGrid (grd) inside a user control and re-exposes its events under the
' control's own event names, so forms subscribe to TS_Grid rather than to the inner grid. Most grd
' handlers forward sender and arguments unchanged through RaiseEvent. The mouse-down handler may
' first deselect the clicked row. Status bar buttons are dispatched by panel key to expand,
' collapse, export, search and print routines. A timer blinks the cell held in cellError, and a
' header check box creation filter, once installed, sends its check changes to CheckAll.
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global.Variables
Imports VELRELIA.Conversion.Convertir
Imports VELRELIA.Database.Connection
Imports VELRELIA.Environnement.Variable

Partial Public Class TS_Grid
    Inherits System.Windows.Forms.UserControl

#Region "Membre"

#End Region

    ''' <summary>
    ''' Each delegate matches the signature of the grid or control event it mirrors, so the events
    ''' below can pass the original sender and argument object straight through.
    ''' ClearedEventHandler, NoDataEventHandler and SelectChangeEventHandler take no arguments.
    ''' </summary>
    Public Delegate Sub AfterCellUpdateEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs)
    Public Delegate Sub AfterRowActivateEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub AfterRowCollapsedEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs)
    Public Delegate Sub AfterRowFilterChangedEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs)
    Public Delegate Sub AfterRowInsertEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs)
    Public Delegate Sub AfterRowResizeEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs)
    Public Delegate Sub AfterSelectChangeEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs)
    Public Delegate Sub AfterSortChangeEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs)
    Public Delegate Sub BeforeCellActivateEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs)
    Public Delegate Sub BeforeCellUpdateEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs)
    Public Delegate Sub BeforeRowActivateEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs)
    Public Delegate Sub BeforeRowCollapsedEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs)
    Public Delegate Sub BeforeRowDeactivateEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    Public Delegate Sub BeforeRowExpandedEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs)
    Public Delegate Sub BeforeRowFilterDropDownEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowFilterDropDownEventArgs)
    Public Delegate Sub BeforeRowRegionScrollEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowRegionScrollEventArgs)
    Public Delegate Sub BeforeSelectChangeEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSelectChangeEventArgs)
    Public Delegate Sub BeforeSortChangeEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs)
    Public Delegate Sub CellChangeEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs)
    Public Delegate Sub CellDataErrorEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellDataErrorEventArgs)
    Public Delegate Sub ClearedEventHandler()
    Public Delegate Sub ClickCellButtonEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs)
    Public Delegate Sub DoubleClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub InitializeLayoutEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
    Public Delegate Sub InitializePrintPreviewEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintPreviewEventArgs)
    Public Delegate Sub InitializeRowEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs)
    Public Delegate Sub KeyDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Delegate Sub KeyPressEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Public Delegate Sub KeyUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseEnterElementEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs)
    Public Delegate Sub NoDataEventHandler()
    Public Delegate Sub SelectChangeEventHandler()
    Public Delegate Sub SummaryValueChangedEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.SummaryValueChangedEventArgs)

    ''' <summary>
    ''' The handlers in this file raise KeyPress, KeyUp, MouseDown, MouseEnterElement,
    ''' SummaryValueChanged and CellDataError with the sender they received, so subscribers get the
    ''' inner grid as sender, not this control.
    ''' </summary>
    Public Event CellDataError As CellDataErrorEventHandler
    Public Event KeyPress As KeyPressEventHandler
    Public Event KeyUp As KeyUpEventHandler
    Public Event MouseDown As MouseDownEventHandler
    Public Event MouseEnterElement As MouseEnterElementEventHandler
    Public Event SummaryValueChanged As SummaryValueChangedEventHandler
    Public Event BeforeCellActivate As BeforeCellActivateEventHandler
    Public Event BeforeCellUpdate As BeforeCellUpdateEventHandler
    Public Event BeforeRowActivate As BeforeRowActivateEventHandler
    Public Event BeforeRowCollapsed As BeforeRowCollapsedEventHandler
    Public Event BeforeRowDeactivate As BeforeRowDeactivateEventHandler
    Public Event BeforeRowExpanded As BeforeRowExpandedEventHandler
    Public Event BeforeRowFilterDropDown As BeforeRowFilterDropDownEventHandler
    Public Event BeforeRowRegionScroll As BeforeRowRegionScrollEventHandler
    Public Event BeforeSelectChange As BeforeSelectChangeEventHandler
    Public Event BeforeSortChange As BeforeSortChangeEventHandler
    Public Event CellChange As CellChangeEventHandler
    Public Event Cleared As ClearedEventHandler
    Public Event ClickCellButton As ClickCellButtonEventHandler
    Public Event DoubleClick As DoubleClickEventHandler
    Public Event InitializeLayout As InitializeLayoutEventHandler
    Public Event InitializePrintPreview As InitializePrintPreviewEventHandler
    Public Event InitializeRow As InitializeRowEventHandler
    Public Event KeyDown As KeyDownEventHandler
    Public Event NoData As NoDataEventHandler
    Public Event SelectChange As SelectChangeEventHandler

#Region "Evènement des Contrôles Infragistics Implémentés"

    ''' <summary>
    ''' The same argument object is passed on, so any change a subscriber makes to it is seen by the
    ''' grid once this handler returns.
    ''' </summary>
    Private Sub grd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles grd.KeyPress
        RaiseEvent KeyPress(sender, e)
    End Sub

    Private Sub grd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.KeyUp
        RaiseEvent KeyUp(sender, e)
    End Sub

    Private Sub grd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grd.MouseDown
        Dim elem As Infragistics.Win.UIElement
        Dim row As UltraGridRow

        ' Hit-tests the mouse point against the grid's UI element tree and asks the element under
        ' it for its row. Clicks on headers or empty space give a row of Nothing and skip the
        ' deselection.
        Dim root As Infragistics.Win.UltraWinGrid.UltraGridUIElement = grd.DisplayLayout.UIElement
        Dim pt As New System.Drawing.Point(e.X, e.Y)
        elem = root.ElementFromPoint(pt)
        If Not elem Is Nothing Then
            row = CType(elem.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), UltraGridRow)
            ' Deselection applies only when _UnSelectRow is on and the grid is in Visu mode. A
            ' click on a row that is already selected clears its selection, so a second click acts
            ' as a toggle. When bSelect is True, it suppresses this for the current click.
            If _UnSelectRow AndAlso _ModeEdit = ModeEdit.Visu Then
                If Not row Is Nothing Then
                    If Not bSelect Then
                        If grd.Selected.Rows.Contains(row) Then
                            row.Selected = False
                        End If
                    End If
                End If
            End If
        End If
        ' bSelect is cleared on every mouse down, whether or not a row was hit, so a suppression
        ' lasts for one click only. The event is raised after any selection change, so subscribers
        ' see the updated selection.
        bSelect = False
        elem = Nothing
        row = Nothing
        RaiseEvent MouseDown(sender, e)
    End Sub

    Private Sub grd_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles grd.MouseEnterElement
        RaiseEvent MouseEnterElement(sender, e)
    End Sub

    ''' <summary>
    ''' Any resize hides both labels; nothing here shows them again, so code elsewhere must set them
    ''' Visible once more.
    ''' </summary>
    Private Sub grd_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.Resize
        lblClear.Visible = False
        lblAucuneDonnee.Visible = False
    End Sub

    Private Sub StatusBarGrid_ButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinStatusBar.PanelEventArgs) Handles StatusBarGrid.ButtonClick
        ' Dispatches on the panel Key string, which must match exactly, including case; unknown
        ' keys do nothing. ExpandAll and CollapseAll receive True so that rows in every child band
        ' are affected as well.
        Select Case e.Panel.Key
            Case "Expand"
                grd.Rows.ExpandAll(True)
            Case "Collapse"
                grd.Rows.CollapseAll(True)
            Case "ExportExcel"
                ExportExcel()
            Case "ExportMail"
                ExportMail()
            Case "AjoutPanier"
                AjoutPanier()
            Case "Recherche"
                Recherche()
            Case "Suivant"
                RechercheSuivant()
            Case "Precedent"
                RecherchePrecedent()
            Case "Imprimer"
                Imprimer()
        End Select
    End Sub

    ''' <summary>
    ''' Each tick flips the error cell's foreground between transparent and opaque, making it blink
    ''' at the timer interval, and Refresh forces the repaint. Nothing happens while cellError is
    ''' Nothing or its row is deleted, so the timer may keep running without a target.
    ''' </summary>
    Private Sub tmrClignote_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrClignote.Tick
        If Not cellError Is Nothing Then
            If Not cellError.Row.IsDeleted Then
                If cellError.Appearance.ForegroundAlpha = Infragistics.Win.Alpha.Transparent Then
                    cellError.Appearance.ForegroundAlpha = Infragistics.Win.Alpha.Opaque
                    grd.Refresh()
                Else
                    cellError.Appearance.ForegroundAlpha = Infragistics.Win.Alpha.Transparent
                    grd.Refresh()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entering edit mode on any cell calls ClearCellError, whichever cell holds the error.
    ''' </summary>
    Private Sub grd_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.AfterEnterEditMode
        ClearCellError()
    End Sub

    Private Sub grd_SummaryValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.SummaryValueChangedEventArgs) Handles grd.SummaryValueChanged
        RaiseEvent SummaryValueChanged(sender, e)
    End Sub

    Private Sub grd_CellDataError(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellDataErrorEventArgs) Handles grd.CellDataError
        RaiseEvent CellDataError(sender, e)
    End Sub
#End Region

#Region "Fonctions"
    ''' <summary>
    ''' Initialisation de la grille et ajout du checkBOx dans l'entete
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitCheckBoxOnColumnHeaderGrid()
        ' DirtyChildElements(True) marks the grid's element tree for regeneration, so the creation
        ' filter assigned below reaches the header elements when they are rebuilt. Each call adds
        ' another CheckChanged subscription, so calling this more than once runs
        ' OnHeaderCheckBoxCheckChanged once per call.
        grd.DisplayLayout.UIElement.DirtyChildElements(True)
        'ajout d'un evènement lorsque l'on change de statutu
        AddHandler filter.CheckChanged, AddressOf OnHeaderCheckBoxCheckChanged
        'Ajout du filtre sur la checkbox
        grd.CreationFilter = filter
    End Sub

    ''' <summary>
    ''' Passes the header check box's new state to CheckAll as an unsigned number. It then refreshes
    ''' the filters so that rows are re-evaluated against the values CheckAll just changed.
    ''' </summary>
    Protected Sub OnHeaderCheckBoxCheckChanged(ByVal sender As Object, ByVal e As VELRELIA.ControlsLook.UltraWinGrid.HeaderCheckBox.HeaderCheckBoxEventArgs)
        CheckAll(CType(e.CurrentCheckState, UInt32))
        grd.DisplayLayout.RefreshFilters()
    End Sub
#End Region

End Class
