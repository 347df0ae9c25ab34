' Puts a check box in the header of every Boolean column of an UltraWinGrid by acting as an
' element creation filter: after each header builds its children, AfterCreateChildElements adds or
' reuses a CheckBoxUIElement, places it at the left and pushes the header text right. Header
' elements are rebuilt often, so each column's state is kept in hashCheckStates by column key and
' restored on every rebuild. A click on a box stores the new state under its column and raises
' CheckChanged with that column. Headers of other types lose any check box they had.
Namespace UltraWinGrid
Public Class HeaderCheckBox
    Implements Infragistics.Win.IUIElementCreationFilter


    ''' <summary>
    ''' Holds only the check box of the Boolean header processed last, and stays Nothing until one
    ''' has been built, so Check needs at least one Boolean header to exist and acts on that last
    ''' box.
    ''' </summary>
    Private checkBoxUIElem As Infragistics.Win.CheckBoxUIElement = Nothing

    Public Event CheckChanged As HeaderCheckBoxClickedHandler
    Public Delegate Sub HeaderCheckBoxClickedHandler(ByVal sender As Object, ByVal e As HeaderCheckBoxEventArgs)

    ' ''The CheckState for each grid-column will be stored as a pair (key:Column.Key, value:checkBoxUIElem.CheckState) in this HashTable
    Protected hashCheckStates As New Hashtable
    ''' <summary>
    ''' Sets the state, then clicks the element so the click handler records the state and raises
    ''' CheckChanged.
    ''' </summary>
    Public Sub Check(ByVal Etat As Boolean)
        If Etat Then
            Me.checkBoxUIElem.CheckState = CheckState.Checked
            Me.checkBoxUIElem.PerformClick()
        Else
            Me.checkBoxUIElem.CheckState = CheckState.Unchecked
            Me.checkBoxUIElem.PerformClick()
        End If
    End Sub
    Private Sub OnCheckBoxUIElementElementClick(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs)
        ' The header is found by climbing from the clicked box to its HeaderUIElement and asking
        ' it for its ColumnHeader context.
        Dim checkbox As Infragistics.Win.CheckBoxUIElement = CType(e.Element, Infragistics.Win.CheckBoxUIElement)

        'Obtain the Grid-Column:
        Dim headerUIElem As Infragistics.Win.UltraWinGrid.HeaderUIElement = checkbox.GetAncestor(GetType(Infragistics.Win.UltraWinGrid.HeaderUIElement))
        Dim grdColumnHdr As Infragistics.Win.UltraWinGrid.ColumnHeader = headerUIElem.GetContext(GetType(Infragistics.Win.UltraWinGrid.ColumnHeader))

        'Store the new current CheckState for this column:
        Me.hashCheckStates.Item(grdColumnHdr.Column.Key) = checkbox.CheckState

        'Raise an event after the CheckState of the column-header has been changed by the user:
        RaiseEvent CheckChanged(Me, New HeaderCheckBoxEventArgs(grdColumnHdr.Column, checkbox.CheckState))
    End Sub

    ''If BeforeCreateChildElements returns 'True', 'parent' is skipped and gets no child elements created.
    Public Function BeforeCreateChildElements(ByVal parent As Infragistics.Win.UIElement) As Boolean Implements Infragistics.Win.IUIElementCreationFilter.BeforeCreateChildElements
        'Actually not used in this Implementation of the Interface:
        Return False
    End Function

    Public Sub AfterCreateChildElements(ByVal parent As Infragistics.Win.UIElement) Implements Infragistics.Win.IUIElementCreationFilter.AfterCreateChildElements
        If TypeOf parent Is Infragistics.Win.UltraWinGrid.HeaderUIElement Then
            Dim gridColumnHdr As Infragistics.Win.UltraWinGrid.HeaderBase = CType(parent, Infragistics.Win.UltraWinGrid.HeaderUIElement).Header
            ' Only Boolean columns get a box; the Else branch strips any box left from an earlier
            ' build of the header.
            If gridColumnHdr.Column.DataType Is GetType(Boolean) Then

                'Find any existing element of this CheckBoxUIElem type on this level-parent.
                Dim existingCheckBoxElem As Infragistics.Win.UIElement = Nothing
                Dim cColumHdr As Infragistics.Win.UltraWinGrid.ColumnHeader = Nothing
                Dim columnKey As String = String.Empty
                Dim chkState As CheckState
                Dim grdHdrTextElem As Infragistics.Win.TextUIElement = Nothing

                existingCheckBoxElem = parent.GetDescendant(GetType(Infragistics.Win.CheckBoxUIElement))

                ' A box already under this header is reused, so rebuilding the header does not
                ' stack a second one.
                If existingCheckBoxElem Is Nothing Then
                    Me.checkBoxUIElem = New Infragistics.Win.CheckBoxUIElement(parent)
                Else
                    Me.checkBoxUIElem = existingCheckBoxElem
                End If

                If Me.checkBoxUIElem.Appearance Is Nothing Then
                    Me.checkBoxUIElem.Appearance = New Infragistics.Win.Appearance()
                End If

                ' Transparent themed alpha lets the header's own background show through the box.
                Me.checkBoxUIElem.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent

                ''Retrieve the Grid-Column the Hdr-Element corresponds to.
                cColumHdr = Me.checkBoxUIElem.GetAncestor(GetType(Infragistics.Win.UltraWinGrid.HeaderUIElement)).GetContext(GetType(Infragistics.Win.UltraWinGrid.ColumnHeader))
                columnKey = cColumHdr.Column.Key
                chkState = CheckState.Unchecked
                ' A column seen for the first time starts Unchecked and is recorded; after that
                ' its saved state wins, so a column the user checked stays checked when its header
                ' is rebuilt.
                If Not Me.hashCheckStates.Contains(columnKey) Then
                    Me.hashCheckStates.Add(columnKey, CheckState.Unchecked)
                Else
                    chkState = Me.hashCheckStates.Item(columnKey)
                End If

                Me.checkBoxUIElem.CheckState = chkState

                AddHandler Me.checkBoxUIElem.ElementClick, AddressOf OnCheckBoxUIElementElementClick

                ''Add this checkBox UI-Element to parent:
                parent.ChildElements.Add(Me.checkBoxUIElem)

                ''Positionning:
                Me.checkBoxUIElem.Rect = New Rectangle(parent.Rect.X + 8, parent.Rect.Y + (parent.Rect.Height - Me.checkBoxUIElem.CheckSize.Height) / 2, Me.checkBoxUIElem.CheckSize.Width, Me.checkBoxUIElem.CheckSize.Height)

                ''Try to adjust the rectangle of a TextUIElement which appears as a sibling (1st child) of a CheckBoxUIElement (if any exists):
                existingCheckBoxElem = parent.GetDescendant(GetType(Infragistics.Win.TextUIElement))
                If Not existingCheckBoxElem Is Nothing AndAlso TypeOf existingCheckBoxElem Is Infragistics.Win.TextUIElement Then
                    grdHdrTextElem = CType(existingCheckBoxElem, Infragistics.Win.TextUIElement)
                    ' Text starts 8 px after the box, and its width is the header width minus the
                    ' box's right edge offset: header X=100, width 120, box right 121 gives text
                    ' X=129, width 99.
                    grdHdrTextElem.Rect = New Rectangle(Me.checkBoxUIElem.Rect.Right + 8, grdHdrTextElem.Rect.Y, parent.Rect.Width - (Me.checkBoxUIElem.Rect.Right - parent.Rect.X), grdHdrTextElem.Rect.Height)
                End If
            Else
                ''Delete any existing element of this CheckBoxUIElem type on this level-parent.
                Dim existingCheckBoxElem As Infragistics.Win.UIElement = Nothing
                existingCheckBoxElem = parent.GetDescendant(GetType(Infragistics.Win.CheckBoxUIElement))
                ' Removing and disposing the box clears it from headers whose column is no longer
                ' Boolean.
                If Not existingCheckBoxElem Is Nothing AndAlso TypeOf existingCheckBoxElem Is Infragistics.Win.CheckBoxUIElement Then
                    parent.ChildElements.Remove(existingCheckBoxElem)
                    existingCheckBoxElem.Dispose()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Carries the column whose header box was clicked and the check state stored for it at that
    ''' moment.
    ''' </summary>
    Public Class HeaderCheckBoxEventArgs
        Inherits System.EventArgs

        Private col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Private chkState As System.Windows.Forms.CheckState

        Public Sub New(ByVal column As Infragistics.Win.UltraWinGrid.UltraGridColumn, ByVal checkState As CheckState)
            MyBase.new()
            Me.col = column
            Me.chkState = checkState
        End Sub

        Public ReadOnly Property Column() As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Get
                Return Me.col
            End Get
        End Property
        Public ReadOnly Property CurrentCheckState() As CheckState
            Get
                Return Me.chkState
            End Get
        End Property
    End Class
End Class
End Namespace
