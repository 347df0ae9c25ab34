' Shared helpers fill WinForms and Infragistics controls from the database and open file and
' folder dialogs on the main form's thread. The fill methods each run a query through
' Variables.BDD.ExecuteSelect into a table named "Liste", then copy its first table into a grid,
' value list, combo or checked list. Combo fills bind lists of Item objects by the property names
' "Code" and "Libelle", so Item must keep those names. Each public dialog method checks
' Variables.fMain.InvokeRequired and, when needed, marshals the call to its private _MainThread
' twin through a matching delegate. Each dialog returns the chosen path, or an empty string on
' cancel or error.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip

Public Class Controls

#Region "Declarations"

    ''' <summary>
    ''' Control.Invoke passes the Object array to this delegate by position, so its parameter order
    ''' and types must match OuvreFileDialog_MainThread exactly.
    ''' </summary>
    Private Delegate Function OuvreFileDialogCallback( _
            ByVal owner As System.Windows.Forms.IWin32Window, _
            ByVal sFilter As String, _
            ByVal sInitialDirectory As String, _
            ByVal sFileName As String, _
            ByVal sDefaultExt As String, _
            ByVal bAddExtension As Boolean, _
            ByVal bCheckFileExists As Boolean) As String

    ''' <summary>
    ''' Same shape as the open-file delegate; it must stay in step with SauveFileDialog_MainThread's
    ''' signature.
    ''' </summary>
    Private Delegate Function SauveFileDialogCallback( _
            ByVal owner As System.Windows.Forms.IWin32Window, _
            ByVal sFilter As String, _
            ByVal sInitialDirectory As String, _
            ByVal sFileName As String, _
            ByVal sDefaultExt As String, _
            ByVal bAddExtension As Boolean, _
            ByVal bCheckFileExists As Boolean) As String

    ''' <summary>
    ''' Must match FolderBrowserDialog_MainThread's three parameters, in order, for the Invoke call
    ''' to bind.
    ''' </summary>
    Private Delegate Function FolderBrowserDialogCallback( _
            ByVal owner As System.Windows.Forms.IWin32Window, _
            ByVal sDescription As String, _
            ByVal sInitialDirectory As String) As String

#End Region

#Region "Ultra Controls"

    ''' <summary>
    ''' Each call builds a new tooltip info object, so calling again for the same control replaces
    ''' its earlier text rather than adding to it.
    ''' </summary>
    Public Shared Sub AttribueTooltip(ByVal text As String, _
                            ByRef ctrl As System.Windows.Forms.Control, _
                            ByRef toolTip As UltraToolTipManager)

        Dim tooltipinfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        tooltipinfo.ToolTipText = text
        toolTip.SetUltraToolTip(ctrl, tooltipinfo)

    End Sub

    ''' <summary>
    ''' Removes the first item whose DataValue equals sValue. It returns True whether or not a match
    ''' was found, so callers cannot use the result to detect a missing item.
    ''' </summary>
    Public Shared Function EnleveItemDansUltraOptionSet(ByRef opt As UltraOptionSet, ByVal sValue As String) As Boolean

        EnleveItemDansUltraOptionSet = True

        Dim item As ValueListItem
        Dim itEnumerator As ValueListItemEnumerator = opt.Items.GetEnumerator
        While itEnumerator.MoveNext
            item = itEnumerator.Current
            ' DataValue is compared with = to a String, so VB's late-bound comparison converts the
            ' value: an item with DataValue 3 matches sValue "3".
            If item.DataValue = sValue Then
                ' Returning right after Remove means the enumerator is never advanced once the
                ' collection has changed, and only one matching item is removed.
                opt.Items.Remove(item)
                Return True
            End If
        End While

        Return True

    End Function
    ''' <summary>
    ''' Changes only the display text of the first item whose DataValue equals sValue. The stored
    ''' value is kept, and the result is True even when nothing matched.
    ''' </summary>
    Public Shared Function RenommeItemDansUltraOptionSet(ByRef opt As UltraOptionSet, ByVal sValue As String, ByVal sNewDisplayText As String) As Boolean

        RenommeItemDansUltraOptionSet = True

        Dim item As ValueListItem
        Dim itEnumerator As ValueListItemEnumerator = opt.Items.GetEnumerator
        While itEnumerator.MoveNext
            item = itEnumerator.Current
            If item.DataValue = sValue Then
                item.DisplayText = sNewDisplayText
                Return True
            End If
        End While

        Return True

    End Function

#Region "UltraDataGrid"

    ''' <summary>
    ''' Loads a query into a grid through a copied DataTable, then tries to put the active row back
    ''' at the same position. It returns False only when the query fails, after showing the database
    ''' error.
    ''' </summary>
    Public Shared Function RempliDataGrid(ByVal Requete As String, ByVal DataGrid As UltraGrid, _
                                 Optional ByVal RestaureActiveRow As Boolean = True, Optional ByVal ExpandActiveRow As Boolean = False, Optional ByVal ConserveDataType As Boolean = False) As Boolean

        Dim row As DataRow
        Dim ds As New DataSet

        If Not Variables.BDD.ExecuteSelect(Requete, "Liste", ds) Then
            Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Return False
        End If

        'copier la table pour garder le datatype
        Dim myTable As New DataTable

        Dim i As Integer
        ' Unless ConserveDataType is set, every column except Boolean ones is retyped as String.
        ' An integer column holding 42 then shows "42", and checkbox columns keep their Boolean
        ' type.
        For i = 0 To ds.Tables(0).Columns.Count - 1
            If ConserveDataType Then
                myTable.Columns.Add(ds.Tables(0).Columns(i).ColumnName, ds.Tables(0).Columns(i).DataType)
            Else
                If ds.Tables(0).Columns(i).DataType Is GetType(Boolean) Then
                    myTable.Columns.Add(ds.Tables(0).Columns(i).ColumnName, GetType(Boolean))
                Else
                    myTable.Columns.Add(ds.Tables(0).Columns(i).ColumnName, GetType(String))
                End If
            End If
        Next

        For Each row In ds.Tables(0).Rows
            Dim myDataRow As DataRow
            myDataRow = myTable.NewRow()
            For i = 0 To ds.Tables(0).Columns.Count - 1
                ' Values are copied by column position, which works because myTable was built with
                ' the same columns in the same order. DBNull values are copied as they are.
                myDataRow(i) = row(i)
            Next
            myTable.Rows.Add(myDataRow)
        Next

        'sauvegarder l'activerow (pour le restaurer aprés databind)
        Dim ActiveRowIndex As Integer = -1
        ' The index is saved before DataBind because rebinding rebuilds the grid's rows and drops
        ' the previous active row.
        If Not DataGrid.ActiveRow Is Nothing Then ActiveRowIndex = DataGrid.ActiveRow.Index

        DataGrid.DataSource = myTable
        DataGrid.DataBind()

        ' The row is restored by position, not by key. If row 5 was active and the new result has
        ' only 3 rows, the test fails and the active row is cleared. Rows that move in the new
        ' result put the cursor on a different record.
        If ActiveRowIndex <> -1 And ActiveRowIndex < DataGrid.Rows.Count And RestaureActiveRow Then
            DataGrid.Rows(ActiveRowIndex).Activated = True
            ' Only expands when asked and the row is not already expanded, so a row that is
            ' already open is left as it is.
            If ExpandActiveRow And Not DataGrid.Rows(ActiveRowIndex).Expanded Then DataGrid.Rows(ActiveRowIndex).Expanded = True
        Else
            DataGrid.ActiveRow = Nothing
        End If

        Return True

    End Function

#End Region

#Region "ValueList"

    ''' <summary>
    ''' Shortcut that fills a value list with the text column shown as is, not as an amount.
    ''' </summary>
    Public Shared Function RempliValueList(ByVal Requete As String, ByVal ChampsValue As String, ByVal ChampsText As String) As ValueList
        Return RempliValueList(Requete, ChampsValue, ChampsText, False)
    End Function

    ''' <summary>
    ''' Builds a ValueList from the query, with ChampsValue as the data value and ChampsText as the
    ''' display text. Unlike the other fill methods, a failed query returns Nothing and shows no
    ''' message, so callers must check for Nothing.
    ''' </summary>
    Public Shared Function RempliValueList(ByVal Requete As String, ByVal ChampsValue As String, ByVal ChampsText As String, _
                                           ByVal Montant As Boolean) As ValueList

        Dim vList As New ValueList
        Dim ds As New DataSet

        If Not Variables.BDD.ExecuteSelect(Requete, "Liste", ds) Then
            Return Nothing
        End If

        Dim row As DataRow

        For Each row In ds.Tables(0).Rows
            If Montant Then
                ' With Montant set, the display text goes through
                ' Conversion.Convert.AmountToDecimal, so the list shows the converted amount while
                ' the data value stays raw.
                vList.ValueListItems.Add(row(ChampsValue), Conversion.Convert.AmountToDecimal(row(ChampsText)))
            Else
                vList.ValueListItems.Add(row(ChampsValue), row(ChampsText))
            End If
        Next

        ' No sorting, so items keep the order given by the query's ORDER BY.
        vList.SortStyle = ValueListSortStyle.None
        vList.MaxDropDownItems = 30

        Return vList

    End Function

#End Region

#End Region

#Region "ComboBox"

    ''' <summary>
    ''' Convenience overload that starts from an empty list, so the combo shows only the query rows.
    ''' </summary>
    Public Shared Sub RempliCombo(ByVal Requete As String, ByVal Combo As ComboBox, ByVal ChampsValue As String, ByVal ChampsText As String)
        RempliCombo(Requete, Combo, ChampsValue, ChampsText, New ArrayList)
    End Sub
    ''' <summary>
    ''' Appends one Item per row to the caller's List, so a list that already holds entries (for
    ''' example a leading blank choice) keeps them ahead of the query rows. On a failed query the
    ''' error is shown and the combo is left unchanged.
    ''' </summary>
    Public Shared Sub RempliCombo(ByVal Requete As String, ByVal Combo As ComboBox, ByVal ChampsValue As String, ByVal ChampsText As String, ByVal List As ArrayList)
        Dim row As DataRow
        Dim ds As New DataSet

        If Not Variables.BDD.ExecuteSelect(Requete, "Liste", ds) Then
            Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Item As Item
        For Each row In ds.Tables(0).Rows
            Item = New Item
            Item.Code = row(ChampsValue)
            ' A null text becomes an empty string so the combo shows a blank entry. The code
            ' column is not checked and is stored as it comes.
            Item.Libelle = IIf(IsDBNull(row(ChampsText)), String.Empty, row(ChampsText))
            List.Add(Item)
        Next

        ' Clearing DataSource first makes the control rebind even when the same ArrayList instance
        ' is passed in again.
        Combo.DataSource = Nothing
        Combo.DataSource = List
        Combo.ValueMember = "Code"
        Combo.DisplayMember = "Libelle"
        Combo.MaxDropDownItems = 30

    End Sub

    Public Shared Sub RempliCombo(ByVal Requete As String, ByVal Combo As UltraCombo, ByVal ChampsValue As String, ByVal ChampsText As String)
        RempliCombo(Requete, Combo, ChampsValue, ChampsText, New ArrayList)
    End Sub
    ''' <summary>
    ''' Same list building as the ComboBox overload, then the drop-down layout is adjusted: headers
    ''' and the Code column are hidden, and the Libelle column is sized.
    ''' </summary>
    Public Shared Sub RempliCombo(ByVal Requete As String, ByVal Combo As UltraCombo, ByVal ChampsValue As String, ByVal ChampsText As String, ByVal List As ArrayList)
        Dim row As DataRow
        Dim ds As New DataSet

        If Not Variables.BDD.ExecuteSelect(Requete, "Liste", ds) Then
            Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Item As Item
        For Each row In ds.Tables(0).Rows
            Item = New Item
            Item.Code = row(ChampsValue)
            Item.Libelle = IIf(IsDBNull(row(ChampsText)), String.Empty, row(ChampsText))
            List.Add(Item)
        Next

        Combo.DataSource = Nothing
        Combo.DataSource = List
        Combo.ValueMember = "Code"
        Combo.DisplayMember = "Libelle"
        Combo.DisplayLayout.Bands(0).ColHeadersVisible = False

        ' With an empty list, the grid band has no Code or Libelle columns to look up, so all
        ' layout work is skipped. MaxDropDownItems then keeps its previous value.
        If List.Count > 0 Then
            Combo.DisplayLayout.Bands(0).Columns("Code").Hidden = True
            ' The text column is widened to at least the combo's width. If the combo is 200 pixels
            ' and the content needs 150, the column is set to 200. If the content needs 260, it is
            ' auto-sized to 260 and the drop-down is wider than the box.
            If (Combo.DisplayLayout.Bands(0).Columns("Libelle").CalculateAutoResizeWidth(PerformAutoSizeType.VisibleRows, False) < Combo.Width) Then
                Combo.DisplayLayout.Bands(0).Columns("Libelle").Width = Combo.Width
            Else
                Combo.DisplayLayout.Bands(0).Columns("Libelle").PerformAutoResize(PerformAutoSizeType.VisibleRows, False)
            End If
            Combo.MaxDropDownItems = 30
        End If

    End Sub

    ''' <summary>
    ''' Binds the raw query table directly. Every column is shown and no value or display member is
    ''' set, so callers pick those afterwards.
    ''' </summary>
    Public Shared Sub RempliCombo(ByVal Requete As String, ByVal Combo As UltraCombo)
        Dim ds As New DataSet

        If Not Variables.BDD.ExecuteSelect(Requete, "Liste", ds) Then
            Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        Combo.DataSource = Nothing
        Combo.DataSource = ds.Tables(0)
        Combo.DisplayLayout.Bands(0).ColHeadersVisible = False
        Combo.MaxDropDownItems = 30

    End Sub

#Region "Par ArrayList"

    ''' <summary>
    ''' Binds an already built list of Item objects. It applies the same member names as the query
    ''' overloads but does no database call.
    ''' </summary>
    Public Shared Sub RempliCombo(ByVal List As ArrayList, ByVal Combo As ComboBox)

        Combo.DataSource = Nothing
        Combo.DataSource = List
        Combo.ValueMember = "Code"
        Combo.DisplayMember = "Libelle"
        Combo.MaxDropDownItems = 30

    End Sub

    ''' <summary>
    ''' List counterpart of the query-based UltraCombo fill, with the same column hiding and width
    ''' rule, skipped when the list is empty.
    ''' </summary>
    Public Shared Sub RempliCombo(ByVal List As ArrayList, ByVal Combo As UltraCombo)

        Combo.DataSource = Nothing
        Combo.DataSource = List
        Combo.ValueMember = "Code"
        Combo.DisplayMember = "Libelle"
        Combo.DisplayLayout.Bands(0).ColHeadersVisible = False
        If List.Count > 0 Then
            Combo.DisplayLayout.Bands(0).Columns("Code").Hidden = True
            If (Combo.DisplayLayout.Bands(0).Columns("Libelle").CalculateAutoResizeWidth(PerformAutoSizeType.VisibleRows, False) < Combo.Width) Then
                Combo.DisplayLayout.Bands(0).Columns("Libelle").Width = Combo.Width
            Else
                Combo.DisplayLayout.Bands(0).Columns("Libelle").PerformAutoResize(PerformAutoSizeType.VisibleRows, False)
            End If
            Combo.MaxDropDownItems = 30
        End If

    End Sub

#End Region

#Region "Par ValueList"

    ''' <summary>
    ''' Copies a ValueList into an editor combo. Each DataValue must convert to Integer, because
    ''' CInt throws on values such as "A1". Items already in the combo are cleared first.
    ''' </summary>
    Public Shared Sub RempliCombo(ByVal List As ValueList, ByVal Combo As UltraComboEditor)
        Dim Item As ValueListItem = Nothing
        Combo.Items.Clear()
        For Each Item In List.ValueListItems
            Combo.Items.Add(CInt(Item.DataValue), Item.DisplayText)
        Next
        Combo.MaxDropDownItems = 30
    End Sub

    ''' <summary>
    ''' Turns each ValueList entry into an Item so the UltraCombo can bind the same Code and Libelle
    ''' members as the list overloads.
    ''' </summary>
    Public Shared Sub RempliCombo(ByVal List As ValueList, ByVal Combo As UltraCombo)

        Dim MyList As New ArrayList
        Dim Item As Item
        Dim vlitem As ValueListItem = Nothing
        For Each vlitem In List.ValueListItems
            Item = New Item
            Item.Code = vlitem.DataValue
            Item.Libelle = vlitem.DisplayText
            MyList.Add(Item)
        Next

        Combo.DataSource = Nothing
        Combo.DataSource = MyList
        Combo.ValueMember = "Code"
        Combo.DisplayMember = "Libelle"
        Combo.DisplayLayout.Bands(0).ColHeadersVisible = False
        ' This version tests the bound Rows count rather than the source list. For a freshly bound
        ' list the two give the same answer.
        If Combo.Rows.Count > 0 Then
            Combo.DisplayLayout.Bands(0).Columns("Code").Hidden = True
            If (Combo.DisplayLayout.Bands(0).Columns("Libelle").CalculateAutoResizeWidth(PerformAutoSizeType.VisibleRows, False) < Combo.Width) Then
                Combo.DisplayLayout.Bands(0).Columns("Libelle").Width = Combo.Width
            Else
                Combo.DisplayLayout.Bands(0).Columns("Libelle").PerformAutoResize(PerformAutoSizeType.VisibleRows, False)
            End If
            Combo.MaxDropDownItems = 30
        End If


    End Sub


#End Region

    ''' <summary>
    ''' Items are cleared before the query runs, so a failed query leaves the editor empty rather
    ''' than showing the old entries. Row values are added without DBNull handling.
    ''' </summary>
    Public Shared Sub RempliCombo(ByVal Requete As String, ByVal Combo As UltraComboEditor, ByVal ChampsValue As String, ByVal ChampsText As String)
        Dim row As DataRow
        Dim ds As New DataSet
        Combo.Items.Clear()
        If Not Variables.BDD.ExecuteSelect(Requete, "Liste", ds) Then
            Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If
        For Each row In ds.Tables(0).Rows
            Combo.Items.Add(row(ChampsValue), row(ChampsText))
        Next
        Combo.MaxDropDownItems = 30
    End Sub

#End Region

#Region " CheckedListBox "

    ''' <summary>
    ''' Fills a checked list from the query. ValueMember and DisplayMember are set before
    ''' DataSource, and the text column gets no DBNull substitution here, unlike the combo
    ''' overloads.
    ''' </summary>
    Public Shared Sub RempliCheckedList(ByVal Requete As String, ByVal CheckedList As CheckedListBox, ByVal ChampsValue As String, ByVal ChampsText As String)
        Dim row As DataRow
        Dim ds As New DataSet
        Dim List As New ArrayList

        If Not Variables.BDD.ExecuteSelect(Requete, "Liste", ds) Then
            Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Item As Item
        For Each row In ds.Tables(0).Rows
            Item = New Item
            Item.Code = row(ChampsValue)
            Item.Libelle = row(ChampsText)
            List.Add(Item)
        Next
        CheckedList.ValueMember = "Code"
        CheckedList.DisplayMember = "Libelle"
        CheckedList.DataSource = List

    End Sub

#End Region

#Region " UltraGrid "

#Region " CellImage "
    ''' <summary>
    ''' Stores the image in the cell as a byte array produced by ImageConverter, so the cell's
    ''' column has to accept Byte(). Conversion errors are shown in a message box and the cell keeps
    ''' its old value.
    ''' </summary>
    Public Shared Sub InsertCellImage(ByRef Cellule As Infragistics.Win.UltraWinGrid.UltraGridCell, ByVal imgCellule As Image)
        Dim typeConverter As New System.Drawing.ImageConverter
        Try
            Cellule.Value = typeConverter.ConvertTo(imgCellule, GetType(Byte()))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#End Region

#Region " Boites de dialogue "
    ''' <summary>
    ''' Runs directly when there is no main form or the caller is already on its thread. Otherwise
    ''' Invoke blocks the calling thread until the user closes the dialog.
    ''' </summary>
    Public Shared Function OuvreFileDialog(ByVal owner As System.Windows.Forms.IWin32Window, _
                                    ByVal sFilter As String, _
                                    ByVal sInitialDirectory As String, _
                                    ByVal sFileName As String, _
                                    ByVal sDefaultExt As String, _
                                    ByVal bAddExtension As Boolean, _
                                    ByVal bCheckFileExists As Boolean) As String

        If Variables.fMain Is Nothing OrElse Not Variables.fMain.InvokeRequired Then
            Return OuvreFileDialog_MainThread(owner, sFilter, sInitialDirectory, sFileName, sDefaultExt, bAddExtension, bCheckFileExists)
        Else
            Dim d As New OuvreFileDialogCallback(AddressOf OuvreFileDialog_MainThread)
            ' On the marshalled path, Variables.fMain is passed as the owner in place of the owner
            ' argument, so the dialog is parented to the main form.
            Return CType(Variables.fMain.Invoke(d, New Object() {Variables.fMain, sFilter, sInitialDirectory, sFileName, sDefaultExt, bAddExtension, bCheckFileExists}), String)
        End If

    End Function
    ''' <summary>
    ''' Shows a single-selection open dialog. Both a cancel and an exception give an empty string,
    ''' so callers cannot tell them apart.
    ''' </summary>
    Private Shared Function OuvreFileDialog_MainThread(ByVal owner As System.Windows.Forms.IWin32Window, _
                                    ByVal sFilter As String, _
                                    ByVal sInitialDirectory As String, _
                                    ByVal sFileName As String, _
                                    ByVal sDefaultExt As String, _
                                    ByVal bAddExtension As Boolean, _
                                    ByVal bCheckFileExists As Boolean) As String
        Dim fileDialog As New OpenFileDialog
        Dim sReturnPath As String = ""
        Try

            fileDialog.Filter = sFilter
            fileDialog.Multiselect = False
            fileDialog.InitialDirectory = sInitialDirectory
            fileDialog.CheckFileExists = bCheckFileExists
            fileDialog.FileName = sFileName
            fileDialog.DefaultExt = sDefaultExt
            fileDialog.AddExtension = bAddExtension
            ' FileName is read only when the result is OK, so a dialog closed any other way leaves
            ' sReturnPath empty.
            If fileDialog.ShowDialog(owner) = System.Windows.Forms.DialogResult.OK Then
                sReturnPath = fileDialog.FileName.ToString
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            sReturnPath = ""
        End Try

        Return sReturnPath

    End Function

    ''' <summary>
    ''' Same thread dispatch as OuvreFileDialog, and it also substitutes Variables.fMain as owner
    ''' when marshalled.
    ''' </summary>
    Public Shared Function SauveFileDialog(ByVal owner As System.Windows.Forms.IWin32Window, _
                                    ByVal sFilter As String, _
                                    ByVal sInitialDirectory As String, _
                                    ByVal sFileName As String, _
                                    ByVal sDefaultExt As String, _
                                    ByVal bAddExtension As Boolean, _
                                    ByVal bCheckFileExists As Boolean) As String

        If Variables.fMain Is Nothing OrElse Not Variables.fMain.InvokeRequired Then
            Return SauveFileDialog_MainThread(owner, sFilter, sInitialDirectory, sFileName, sDefaultExt, bAddExtension, bCheckFileExists)
        Else
            Dim d As New SauveFileDialogCallback(AddressOf SauveFileDialog_MainThread)
            Return CType(Variables.fMain.Invoke(d, New Object() {Variables.fMain, sFilter, sInitialDirectory, sFileName, sDefaultExt, bAddExtension, bCheckFileExists}), String)
        End If

    End Function
    ''' <summary>
    ''' Save-dialog version with the same options except Multiselect. Setting CheckFileExists to
    ''' True makes the dialog accept only files that already exist.
    ''' </summary>
    Private Shared Function SauveFileDialog_MainThread(ByVal owner As System.Windows.Forms.IWin32Window, _
                                    ByVal sFilter As String, _
                                    ByVal sInitialDirectory As String, _
                                    ByVal sFileName As String, _
                                    ByVal sDefaultExt As String, _
                                    ByVal bAddExtension As Boolean, _
                                    ByVal bCheckFileExists As Boolean) As String
        Dim fileDialog As New SaveFileDialog
        Dim sReturnPath As String = ""
        Try
            fileDialog.Filter = sFilter
            fileDialog.InitialDirectory = sInitialDirectory
            fileDialog.CheckFileExists = bCheckFileExists
            fileDialog.FileName = sFileName
            fileDialog.DefaultExt = sDefaultExt
            fileDialog.AddExtension = bAddExtension
            If fileDialog.ShowDialog(owner) = System.Windows.Forms.DialogResult.OK Then
                sReturnPath = fileDialog.FileName.ToString
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            sReturnPath = ""
        End Try

        Return sReturnPath

    End Function


    ''' <summary>
    ''' Thread dispatch for the folder picker, built the same way as the file dialogs.
    ''' </summary>
    Public Shared Function FolderBrowserDialog(ByVal owner As System.Windows.Forms.IWin32Window, _
                                      ByVal sDescription As String, _
                                      ByVal sInitialDirectory As String) As String
        If Variables.fMain Is Nothing OrElse Not Variables.fMain.InvokeRequired Then
            Return FolderBrowserDialog_MainThread(owner, sDescription, sInitialDirectory)
        Else
            Dim d As New FolderBrowserDialogCallback(AddressOf FolderBrowserDialog_MainThread)
            Return CType(Variables.fMain.Invoke(d, New Object() {Variables.fMain, sDescription, sInitialDirectory}), String)
        End If


    End Function
    ''' <summary>
    ''' Returns the selected folder, or an empty string on cancel or error.
    ''' </summary>
    Private Shared Function FolderBrowserDialog_MainThread(ByVal owner As System.Windows.Forms.IWin32Window, _
                                      ByVal sDescription As String, _
                                      ByVal sInitialDirectory As String) As String
        Dim sReturnPath As String = ""
        Dim fileDialog As New System.Windows.Forms.FolderBrowserDialog
        Try
            fileDialog.Description = sDescription
            ' An empty initial directory leaves the dialog's default selection. A Nothing value
            ' throws on Length inside the Try, so the error is shown and an empty string is
            ' returned.
            If sInitialDirectory.Length > 0 Then
                fileDialog.SelectedPath = sInitialDirectory
            End If
            If fileDialog.ShowDialog(owner) = System.Windows.Forms.DialogResult.OK Then
                sReturnPath = fileDialog.SelectedPath
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            sReturnPath = ""
        End Try

        Return sReturnPath
    End Function
#End Region


End Class
