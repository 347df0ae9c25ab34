' Wraps an Infragistics UltraGrid (grd) in a user control and adds helpers to fill it from a SQL
' query or DataSet, colour rows and cells, store images in cells, print, export to XML and show
' cell error tooltips. Filling goes through RempliGrid, which loads the data, rebinds, refreshes
' the row count in the status bar and reapplies the alternating row colours through Pyjama. Grid
' events are handled at the end and re-raised as the control's own events, some after refreshing
' the active row display or the header colours. The row count label, the Marquee panel and the
' progress bar are status-bar state shared by several of these methods.
Imports VELRELIA.[Global]
Imports VELRELIA.Database
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolTip

Partial Public Class TS_Grid
    Inherits System.Windows.Forms.UserControl

#Region "Déclaration propriété"
#End Region

#Region "Déclaration évènement"
    ''' <summary>
    ''' Raised from the grd handlers at the end of the class, so callers subscribe to the control
    ''' instead of the inner grid.
    ''' </summary>
    Public Event AfterRowInsert As AfterRowInsertEventHandler
    Public Event AfterRowFilterChanged As AfterRowFilterChangedEventHandler
    Public Event AfterSelectChange As AfterSelectChangeEventHandler
    Public Event AfterSortChange As AfterSortChangeEventHandler
    Public Event AfterRowActivate As AfterRowActivateEventHandler
#End Region

#Region "Déclaration fonction"
    ''' <summary>
    ''' Colours one cell through its own appearance, which takes precedence over the row colours set
    ''' by Pyjama.
    ''' </summary>
    Public Sub ColorCell(ByVal Ligne As String, ByVal Colonne As String, ByVal Couleur As Color)
        grd.Rows(Ligne).Cells(Colonne).Appearance.BackColor = Couleur
    End Sub

    ''' <summary>
    ''' Walks only the top-level rows; child band rows are not coloured.
    ''' </summary>
    Public Sub ColorColonne(ByVal Colonne As String, ByVal Couleur As Color)
        For i = 0 To grd.Rows.Count - 1
            grd.Rows(i).Cells(Colonne).Appearance.BackColor = Couleur
        Next
    End Sub

    Public Sub ColorLigne(ByVal Ligne As String, ByVal Couleur As Color)
        For i = 0 To grd.Rows(Ligne).Cells.Count - 1
            grd.Rows(Ligne).Cells(i).Appearance.BackColor = Couleur
        Next
    End Sub

    ''' <summary>
    ''' After binding, the status bar shows the visible row count followed by the localised
    ''' "TS_Grid.nbligne" label, and the alternating colours are reapplied because rebinding can
    ''' reset the layout.
    ''' </summary>
    Public Sub DataBind()
        grd.DataBind()
        Me.SetNbLigne(grd.Rows.VisibleRowCount.ToString & " " & rmLibelle.GetObject("TS_Grid.nbligne"))
        Me.Pyjama()
    End Sub

    ''' <summary>
    ''' A grid cell gets an empty array as its value; any other object is replaced in the caller's
    ''' variable through ByRef. On an exception the message is shown and the function returns False,
    ''' the Boolean default.
    ''' </summary>
    Public Function DeleteCellImage(ByRef Cellule As Object) As Boolean
        Dim EmptyByte(-1) As Integer
        Try
            If TypeOf Cellule Is UltraGridCell Then
                Cellule.Value = EmptyByte
            Else
                Cellule = EmptyByte
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The row count is refreshed before EndUpdate so the label matches the rows the grid is about
    ''' to repaint.
    ''' </summary>
    Public Sub EndUpdate()
        Me.SetNbLigne(grd.Rows.VisibleRowCount.ToString & " " & rmLibelle.GetObject("TS_Grid.nbligne"))
        grd.EndUpdate()
    End Sub

    ''' <summary>
    ''' Finds a row by applying a temporary Equals filter on ColKey, activates and selects the first
    ''' visible match, then removes every column filter in Finally. The selection survives the
    ''' filter removal, so the match stays active in the full list. If the column does not exist,
    ''' nothing is selected.
    ''' </summary>
    Public Sub FindAndActiveRow(ByVal CellTextToFind As String, ByVal ColKey As String)
        Try
            If grd.DisplayLayout.Bands(0).Columns.Exists(ColKey) Then
                grd.BeginUpdate()
                grd.Rows.ColumnFilters(ColKey).FilterConditions.Add(FilterComparisionOperator.Equals, CellTextToFind)
                If grd.Rows.VisibleRowCount > 0 Then
                    grd.ActiveRow = grd.Rows.GetRowAtVisibleIndex(0)
                    grd.Rows(grd.ActiveRow.Index).Selected = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception("FindAndActiveRow" & vbCr & ex.Message)
        Finally
            grd.Rows.ColumnFilters.ClearAllFilters()
            grd.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only an existing .jpg, .gif or .bmp file of at most 100000 bytes (extension compared
    ''' in lower case) and stores it as a byte array produced by ImageConverter. A missing file, a
    ''' larger file or another extension yields False without changing the cell.
    ''' </summary>
    Public Function InsertCellImage(ByRef Cellule As UltraGridCell, ByVal FileName As String) As Boolean
        Dim imgcv As New ImageConverter()

        Dim Extension As String = ""
        Try
            If System.IO.File.Exists(FileName) Then
                Extension = System.IO.Path.GetExtension(FileName).ToLower()
                Dim InfoFichierLecture As System.IO.FileInfo
                InfoFichierLecture = New System.IO.FileInfo(FileName)
                If InfoFichierLecture.Length > 100000 Then
                    Return False
                End If
                If Extension = ".jpg" Or Extension = ".gif" Or Extension = ".bmp" Then
                    Cellule.Value = imgcv.ConvertTo(Image.FromFile(FileName), GetType(Byte()))
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same byte-array storage as the file overload, without the size or format checks.
    ''' </summary>
    Public Function InsertCellImage(ByRef Cellule As UltraGridCell, ByVal imgCellule As Image) As Boolean
        Dim imgcv As New ImageConverter()
        Try
            Cellule.Value = imgcv.ConvertTo(imgCellule, GetType(Byte()))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Scrolls the Marquee panel leftwards by 2 pixels every 50 ms. DoEvents lets the status bar
    ''' repaint before pnlStatusBar is made visible.
    ''' </summary>
    Public Sub MarqueeStart()
        Me.StatusBarGrid.Panels("Marquee").MarqueeInfo.Delay = 50
        Me.StatusBarGrid.Panels("Marquee").MarqueeInfo.MarqueeStyle = MarqueeStyle.Continuous
        Me.StatusBarGrid.Panels("Marquee").MarqueeInfo.MarqueeDirection = Direction.Left
        Me.StatusBarGrid.Panels("Marquee").MarqueeInfo.MarqueeScrollAmount = 2
        Me.StatusBarGrid.Panels("Marquee").MarqueeInfo.Start()
        Application.DoEvents()
        Me.pnlStatusBar.Visible = True
    End Sub

    ''' <summary>
    ''' Stops the animation and clears the text; pnlStatusBar is left visible.
    ''' </summary>
    Public Sub MarqueeStop()
        Me.StatusBarGrid.Panels("Marquee").MarqueeInfo.Stop()
        Me.StatusBarGrid.Panels("Marquee").Text = String.Empty
    End Sub

    Public Sub ResetActiveRowAppearance()
        grd.DisplayLayout.Override.ResetActiveRowAppearance()
    End Sub

    ''' <summary>
    ''' Pass-through to grd so callers can drive keyboard-style grid actions without reaching the
    ''' inner grid.
    ''' </summary>
    Public Overloads Function PerformAction(ByVal actionCode As UltraGridAction, ByVal shift As Boolean, ByVal control As Boolean) As Boolean
        Return grd.PerformAction(actionCode, shift, control)
    End Function

    Public Overloads Function PerformAction(ByVal actionCode As UltraGridAction) As Boolean
        Return grd.PerformAction(actionCode)
    End Function

    ''' <summary>
    ''' Prints all row property categories with no title or establishment set.
    ''' </summary>
    Public Overloads Sub Print()
        grd.Print(RowPropertyCategories.All)
    End Sub

    Public Overloads Sub Print(ByVal Titre As String)
        Print(Titre, -1)
    End Sub

    ''' <summary>
    ''' Etab_Id and TitreImpression are stored before printing because grd_InitPrint, attached just
    ''' before, reads them while the print job is set up. The title-only overload passes -1 as
    ''' EtabId.
    ''' </summary>
    Public Overloads Sub Print(ByVal Titre As String, ByVal EtabId As Integer)
        Etab_Id = EtabId
        TitreImpression = Titre
        AddHandler grd.InitializePrint, AddressOf grd_InitPrint
        grd.Print()
    End Sub

    Public Overloads Sub PrintPreview()
        grd.PrintPreview(RowPropertyCategories.All)
    End Sub

    Public Overloads Sub PrintPreview(ByVal Titre As String)
        PrintPreview(Titre, -1)
    End Sub

    ''' <summary>
    ''' Same preparation as Print, but for the preview through grd_InitPrintPreview.
    ''' </summary>
    Public Overloads Sub PrintPreview(ByVal Titre As String, ByVal EtabId As Integer)
        Etab_Id = EtabId
        TitreImpression = Titre
        AddHandler grd.InitializePrintPreview, AddressOf grd_InitPrintPreview
        grd.PrintPreview()
    End Sub

    ''' <summary>
    ''' Groups consecutive rows that share the same text in Colonne and alternates colours between
    ''' groups, not between rows. Example with values A, A, B, C: the first A differs from the empty
    ''' start value, so o=1 and p=0 (back Couleur1, border Couleur0). The second A keeps it, B
    ''' switches to Couleur0, and C switches back to Couleur1. Leading rows with empty text keep o=0
    ''' and p=0.
    ''' </summary>
    Public Overloads Sub Pyjama(ByVal Band As UltraGridBand, ByVal Colonne As String, ByVal Couleur0 As Color, ByVal Couleur1 As Color)
        Dim o As Integer
        Dim p As Integer
        Dim row As UltraGridRow
        Dim ValPrec As String = ""
        Dim Couleurs(1) As Color
        Couleurs(0) = Couleur0
        Couleurs(1) = Couleur1

        If grd.Rows.Count > 0 Then
            For Each row In grd.Rows
                If row.Cells(Colonne).Text <> ValPrec Then
                    ValPrec = row.Cells(Colonne).Text
                    If o = 0 Then
                        o = 1
                        p = 0
                    Else
                        o = 0
                        p = 1
                    End If
                End If
                ' The border takes the other group's colour, so each row's border contrasts with
                ' its background.
                row.Appearance.BackColor = Couleurs(o)
                row.Appearance.BorderColor = Couleurs(p)
                row.CellAppearance.BorderColor = CouleurBord
            Next row
        End If
    End Sub

    ''' <summary>
    ''' Uses the control's default pyjama colours.
    ''' </summary>
    Public Overloads Sub Pyjama(ByVal Band As UltraGridBand, ByVal Colonne As String)
        Pyjama(Band, Colonne, CouleurPyjama0, CouleurPyjama1)
    End Sub

    Public Overloads Sub Pyjama()
        Pyjama(CouleurPyjama0, CouleurPyjama1)
    End Sub

    ''' <summary>
    ''' Sets per-row colours through the layout override, so every row, including rows added later,
    ''' alternates automatically. The background and border colours are swapped between normal and
    ''' alternate rows.
    ''' </summary>
    Public Overloads Sub Pyjama(ByVal Couleur1 As Color, ByVal Couleur2 As Color)
        grd.DisplayLayout.Override.RowAlternateAppearance.BackColor = Couleur1
        grd.DisplayLayout.Override.RowAlternateAppearance.BorderColor = Couleur2
        grd.DisplayLayout.Override.RowAppearance.BackColor = Couleur2
        grd.DisplayLayout.Override.RowAppearance.BorderColor = Couleur1
        grd.DisplayLayout.Override.CellAppearance.BorderColor = CouleurBord
    End Sub

    ''' <summary>
    ''' Query overload: the data is read from the database.
    ''' </summary>
    Public Overloads Function RempliGrid(ByVal Requete As String, Optional ByVal RestaureActiveRow As Boolean = True, Optional ByVal ExpandActiveRow As Boolean = False, Optional ByVal ConserveDataType As Boolean = False, Optional ByVal AfficheProgress As Boolean = False) As Boolean
        Return RempliGrid(Requete, Nothing, RestaureActiveRow, ExpandActiveRow, ConserveDataType, AfficheProgress)
    End Function

    ''' <summary>
    ''' DataSet overload: no query is run.
    ''' </summary>
    Public Overloads Function RempliGrid(ByVal ds As DataSet, Optional ByVal RestaureActiveRow As Boolean = True, Optional ByVal ExpandActiveRow As Boolean = False, Optional ByVal ConserveDataType As Boolean = False, Optional ByVal AfficheProgress As Boolean = False) As Boolean
        Return RempliGrid(Nothing, ds, RestaureActiveRow, ExpandActiveRow, ConserveDataType, AfficheProgress)
    End Function

    ''' <summary>
    ''' Either runs Requete into a table named "Liste" (when ds is Nothing) or uses ds, then binds a
    ''' copy of its first table. A failed query shows the database error and returns False before
    ''' touching the grid.
    ''' </summary>
    Public Overloads Function RempliGrid(ByVal Requete As String, ByVal ds As DataSet, ByVal RestaureActiveRow As Boolean, ByVal ExpandActiveRow As Boolean, ByVal ConserveDataType As Boolean, ByVal AfficheProgress As Boolean) As Boolean
        Dim oldIndex As Integer
        Dim progress As Decimal
        Dim myDs As New DataSet

        _ProgressBar.Position = 0
        If ds Is Nothing Then
            If Not Variables.BDD.ExecuteSelect(Requete, "Liste", myDs) Then
                System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                _ProgressBar.Visible = False
                Return False
            End If
        Else
            myDs = ds
        End If

        Dim myNewDS As New DataTable
        ' Unless ConserveDataType is set, every column except Boolean ones becomes String, so
        ' values display as text and check boxes remain for booleans.
        If ConserveDataType Then
            myNewDS = myDs.Tables(0).Copy
        Else
            For Each c As DataColumn In myDs.Tables(0).Columns
                If c.DataType Is GetType(Boolean) Then
                    myNewDS.Columns.Add(c.ColumnName, GetType(Boolean))
                Else
                    myNewDS.Columns.Add(c.ColumnName, GetType(String))
                End If
            Next
            For Each dr As DataRow In myDs.Tables(0).Rows
                If AfficheProgress Then
                    ' Each row adds an equal share of 100. With 4 rows the bar reads 25.0%, 50.0%,
                    ' 75.0% and 100.0%.
                    progress += 100 / myDs.Tables(0).Rows.Count
                    _ProgressBar.Position = progress
                    _ProgressBar.LabelMessage = progress.ToString("0.0") & "%"
                End If
                myNewDS.Rows.Add(dr.ItemArray)
            Next
        End If

        ' The active row index is captured before rebinding because binding replaces the rows.
        oldIndex = -1
        If Not (grd.ActiveRow Is Nothing) Then
            oldIndex = grd.ActiveRow.Index
        End If
        Me.DataSource = myNewDS
        grd.DataBind()

        Me.StatusBarGrid.Panels("NbLigne").Text = grd.Rows.VisibleRowCount.ToString & " " & rmLibelle.GetObject("TS_Grid.nbligne")
        Me.Pyjama()

        ' The previous position is restored only if that index still exists. Example: active index
        ' 5 with 3 new rows falls back to activating the first row.
        If Not (oldIndex = -1) And oldIndex < grd.Rows.Count And RestaureActiveRow Then
            grd.Rows(oldIndex).Activated = True
            grd.ActiveRow.Selected = True
            If ExpandActiveRow And Not (grd.Rows(oldIndex).Expanded) Then
                grd.Rows(oldIndex).Expanded = True
            End If
        Else
            If grd.Rows.Count > 0 Then
                grd.ActiveRow = grd.GetRow(ChildRow.First)
            End If
        End If
        _ProgressBar.Visible = False
        Return True
    End Function

    ''' <summary>
    ''' Sets both normal and alternate backgrounds to RowDefaultColor, so rows stop alternating;
    ''' borders keep their pyjama colours.
    ''' </summary>
    Public Sub ResetPyjama(ByVal Band As UltraGridBand)
        grd.DisplayLayout.Override.RowAlternateAppearance.BackColor = RowDefaultColor
        grd.DisplayLayout.Override.RowAppearance.BackColor = RowDefaultColor
    End Sub

    ''' <summary>
    ''' Exports the top-level rows that are not filtered out, with one String column per band 0
    ''' column key, into a table named "Table", then writes it as XML. Cell values are copied by
    ''' position, relying on the cell order matching the band column order.
    ''' </summary>
    Public Sub SaveToXML(ByVal Fichier As String)
        Dim Col As UltraGridColumn
        Dim myNewDS As New DataTable("Table")
        For Each Col In Me.grd.DisplayLayout.Bands(0).Columns
            myNewDS.Columns.Add(Col.Key)
        Next

        Dim NewDs As DataSet
        Dim row As UltraGridRow
        Dim nRow As DataRow
        Dim I As Integer
        For Each row In grd.Rows
            If Not row.IsFilteredOut Then
                nRow = myNewDS.NewRow
                For I = 0 To row.Cells.Count - 1
                    nRow(I) = row.Cells(I).Value()
                Next I
                myNewDS.Rows.Add(nRow)
            End If
        Next row
        NewDs = New DataSet()
        NewDs.Tables.Add(myNewDS)
        NewDs.WriteXml(Fichier)
    End Sub

    Public Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
        grd.SetDataBinding(dataSource, dataMember)
    End Sub

    ''' <summary>
    ''' Wraps the text in an error tooltip with a fixed French caption.
    ''' </summary>
    Public Sub SetCellError(ByVal cell As UltraGridCell, ByVal TextError As String)
        Me.SetCellError(cell, New UltraToolTipInfo(TextError, ToolTipImage.Error, "Veuillez vérifier ...", DefaultableBoolean.False))
    End Sub

    ''' <summary>
    ''' Stores the cell in cellError and starts tmrClignote, but only when the cell has a UI
    ''' element, so a cell scrolled out of view shows nothing. The tooltip sits at the middle of the
    ''' cell's top edge, shifted by grd's offset because the cell rectangle is relative to the grid.
    ''' Example: cell Left 100, Width 80, grd.Left 10 gives x = 40 + 100 + 10 = 150.
    ''' </summary>
    Public Sub SetCellError(ByVal cell As UltraGridCell, ByVal toolTipInfo As UltraToolTipInfo)
        Dim uieCell As Infragistics.Win.UIElement = cell.GetUIElement()
        If Not uieCell Is Nothing Then
            cellError = cell
            toolTipError.SetUltraToolTip(grd, toolTipInfo)
            toolTipError.ShowToolTip(grd, False, Me.PointToScreen(New Point(CInt(uieCell.Rect.Width / 2 + uieCell.Rect.Left + grd.Left), grd.Top + uieCell.Rect.Top)))
            tmrClignote.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The column is stored before InitCheckBoxOnColumnHeaderGrid runs, since that call follows
    ''' SelectColonne.
    ''' </summary>
    Public Sub SetSelectColonne(ByVal Colonne As String)
        SelectColonne = Colonne
        InitCheckBoxOnColumnHeaderGrid()
    End Sub

    ''' <summary>
    ''' Returns a copy of the bound single-table DataSet with rows in the grid's visible order, so
    ''' current sorting and filtering apply. Each visible row is matched back to the source table
    ''' through a filter built from the comma-separated key fields; strings and dates go through the
    ''' database conversion helpers, and other values are concatenated as they are. Example with
    ''' "ID,Code": "ID = 3 AND Code = " plus the converted code text.
    ''' </summary>
    Public Function TrierDataSetSimpleCommeLaGrille(ByVal lstChampsProuvantUnicite As String) As DataSet
        Dim ds As New DataSet
        Try
            If CType(DataSource, DataSet).Tables.Count > 1 Then
                Throw New Exception("le dataset doit contenir une seule table")
            End If
            If lstChampsProuvantUnicite.Trim.Length = 0 Then
                Throw New Exception("Vous devez préciser un ou plusieurs champs prouvant l'unicité d'une ligne")
            End If
            Dim dt As DataTable = CType(DataSource, DataSet).Tables(0)
            Dim newDt As DataTable = dt.Clone
            newDt = dt.Clone
            For i As Integer = 0 To Rows.VisibleRowCount - 1
                Dim r As UltraGridRow = Rows.GetRowAtVisibleIndex(i)
                Dim filtre As String = ""
                For Each champs As String In lstChampsProuvantUnicite.Split(",")
                    If filtre.Length > 0 Then
                        filtre += " AND "
                    End If
                    If IsDBNull(r.Cells(champs).Value) Then
                        filtre += champs & " IS NULL"
                    ElseIf newDt.Columns.Item(champs).DataType Is GetType(String) Then
                        filtre += champs & " = " & Conversion.Convert.ToTxtBDD(r.Cells(champs).Value)
                    ElseIf newDt.Columns.Item(champs).DataType Is GetType(Date) Then
                        filtre += champs & " = " & Conversion.Convert.ToDateBDD(r.Cells(champs).Value)
                    Else
                        filtre += champs & " = " & r.Cells(champs).Value
                    End If
                Next
                Dim lignes As DataRow() = dt.Select(filtre)
                ' Zero or several matches mean the keys do not identify the row, so the whole
                ' operation falls back to the catch branch.
                If lignes.Length = 1 Then
                    newDt.ImportRow(lignes(0))
                Else
                    Throw New Exception("erreur")
                End If
            Next
            ds.Tables.Add(newDt)
        Catch ex As Exception
            '482 : s'il arrive quelque chose, on renvoit le ds de la grille
            ds = CType(DataSource, DataSet)
        End Try
        Return ds
    End Function

    Public Sub UpdateData()
        grd.UpdateData()
    End Sub

    ''' <summary>
    ''' Stores the column key used by ChangeSelectApparence, refreshes every top-level row, then
    ''' clears the active row and selection so no highlighting hides the result.
    ''' </summary>
    Public Sub ShowSelect(ByVal CellKey As String)
        ShowSelectColonne = CellKey
        Dim row As UltraGridRow
        For Each row In grd.Rows
            ChangeSelectApparence(row)
        Next
        grd.ActiveRow = Nothing
        grd.Selected.Rows.Clear()
    End Sub
#End Region

#Region "Déclaration gestion ControlsLook"
    ' -----------------------------------
    Private Sub grd_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grd.AfterCellUpdate
        RaiseEvent AfterCellUpdate(sender, e)
    End Sub

    ''' <summary>
    ''' UpdateLigneActive runs before subscribers are notified, so they see the refreshed active-row
    ''' display.
    ''' </summary>
    Private Sub grd_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.AfterRowActivate
        Me.UpdateLigneActive()
        RaiseEvent AfterRowActivate(sender, e)
    End Sub

    Private Sub grd_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grd.AfterRowCollapsed
        RaiseEvent AfterRowCollapsed(sender, e)
    End Sub

    ''' <summary>
    ''' The row count is refreshed because filtering changes the number of visible rows.
    ''' </summary>
    Private Sub grd_AfterRowFilterChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles grd.AfterRowFilterChanged
        RaiseEvent AfterRowFilterChanged(sender, e)
        Me.StatusBarGrid.Panels("NbLigne").Text = grd.Rows.VisibleRowCount.ToString & " " & rmLibelle.GetObject("TS_Grid.nbligne")
        Me.UpdateLigneActive()
    End Sub

    Private Sub grd_AfterRowInsert(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grd.AfterRowInsert
        RaiseEvent AfterRowInsert(sender, e)
    End Sub

    ''' <summary>
    ''' CollapseRow runs before notifying subscribers.
    ''' </summary>
    Private Sub grd_AfterRowResize(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grd.AfterRowResize
        CollapseRow()
        RaiseEvent AfterRowResize(sender, e)
    End Sub

    ''' <summary>
    ''' bSelect records that a selection change has happened.
    ''' </summary>
    Private Sub grd_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grd.AfterSelectChange
        bSelect = True
        RaiseEvent AfterSelectChange(sender, e)
    End Sub

    ''' <summary>
    ''' Highlights the header of the first sorted column with a fixed gradient. Band 0 headers are
    ''' first reset to a clone of the override header appearance, so editing one column does not
    ''' alter the shared appearance. Other bands are reset to BackColorBand2 and BackColor2Band2 and
    ''' use a different gradient.
    ''' </summary>
    Private Sub grd_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles grd.AfterSortChange
        Dim c As Infragistics.Win.UltraWinGrid.UltraGridColumn

        CollapseRow()
        If (e.Band.SortedColumns.Count) > 0 Then
            If e.Band.Index = 0 Then
                For Each c In e.Band.Columns
                    c.Header.Appearance = Me.grd.DisplayLayout.Override.HeaderAppearance.Clone
                Next
                e.Band.SortedColumns(0).Header.Appearance.BackColor = Color.FromArgb(14, 194, 209)
                e.Band.SortedColumns(0).Header.Appearance.BackColor2 = Color.FromArgb(9, 126, 136)
            Else
                For Each c In e.Band.Columns
                    c.Header.Appearance.BackColor = BackColorBand2
                    c.Header.Appearance.BackColor2 = BackColor2Band2
                Next
                e.Band.SortedColumns(0).Header.Appearance.BackColor = Color.FromArgb(78, 205, 184)
                e.Band.SortedColumns(0).Header.Appearance.BackColor2 = Color.FromArgb(48, 165, 148)
            End If
        End If
        Me.UpdateLigneActive()
        RaiseEvent AfterSortChange(sender, e)
    End Sub
    ' -----------------------------------
#End Region

End Class
