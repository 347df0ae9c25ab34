' Manages two grids on the multiple-entry form: a filtered list of receivables and the list the
' user has selected from it. A receivable moved to the selected grid is hidden in the filtered
' grid rather than removed, and taking it back unhides it, so both grids are matched on
' Creance_Id, and every column key of the selected grid must also exist in the filtered grid. The
' two formatting routines draw an image in Has_Bourse and Has_Prelev from the IsBoursier and
' HoteRib_AutorisePrelev flags. The selected ids can be read back as a comma list, or the selected
' rows written to an XML file and printed as a report. Loading selects and fills the Multi tab,
' then checks the access right.
Option Strict Off
Option Explicit On

Imports VELRELIA.Graphisme
Imports System.IO
Imports System.Data.SqlClient
Imports System.Resources
Imports VELRELIA.Message
Imports VELRELIA.Global.Declarations
Imports VELRELIA.Configuration
Imports VELRELIA.Crystal
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmSaisieMultiple
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Formats the filtered grid, hides each row already present in the selected grid, and
    ''' refreshes that selected row's Solde and IsBoursier from the filtered data. It reports
    ''' progress on the grid's progress bar as it goes.
    ''' </summary>
    Private Sub ModifGridCreanceFiltree()

        Dim cptDeplacement As Decimal
        Dim ubaCreanceFiltree As UltraGridBand
        Dim ugcColonne As UltraGridColumn
        Dim urwGridCreanceFiltree As UltraGridRow
        Dim urwGridCreanceSelectionnee As UltraGridRow

        ' The image columns are added only when missing, so calling this again on the same table
        ' does not fail on a duplicate column name.
        If Not CType(grdCreanceFiltree.DataSource, DataTable).Columns.Contains("has_bourse") Then
            CType(grdCreanceFiltree.DataSource, DataTable).Columns.Add("has_bourse", GetType(System.Byte()))
        End If

        If Not CType(grdCreanceFiltree.DataSource, DataTable).Columns.Contains("has_prelev") Then
            CType(grdCreanceFiltree.DataSource, DataTable).Columns.Add("has_prelev", GetType(System.Byte()))
        End If

        ubaCreanceFiltree = grdCreanceFiltree.Bands(0)

        ' Each header caption comes from the label resources under the key "<form name>.<column
        ' key>".
        For Each ugcColonne In ubaCreanceFiltree.Columns
            CType(ugcColonne.Header, HeaderBase).Caption = rmLibelle.GetString(Name & "." & ugcColonne.Key)
        Next

        ' These columns stay in the band because the row loop below still reads their values.
        ubaCreanceFiltree.Columns("Creance_Id").Hidden = True
        ubaCreanceFiltree.Columns("Hote_Id").Hidden = True
        ubaCreanceFiltree.Columns("IsBoursier").Hidden = True
        ubaCreanceFiltree.Columns("HoteRib_AutorisePrelev").Hidden = True

        ubaCreanceFiltree.Columns("Has_Bourse").CellAppearance.ImageHAlign = HAlign.Center
        ubaCreanceFiltree.Columns("Has_Bourse").CellAppearance.ImageVAlign = VAlign.Middle
        ' The image renderer makes the cell show the image inserted into it instead of the raw
        ' byte value.
        ubaCreanceFiltree.Columns("Has_Bourse").Editor = New EmbeddableImageRenderer

        ubaCreanceFiltree.Columns("Has_Prelev").CellAppearance.ImageHAlign = HAlign.Center
        ubaCreanceFiltree.Columns("Has_Prelev").CellAppearance.ImageVAlign = VAlign.Middle
        ubaCreanceFiltree.Columns("Has_Prelev").Editor = New EmbeddableImageRenderer

        ubaCreanceFiltree.Columns("Solde").Style = ColumnStyle.Double
        ubaCreanceFiltree.Columns("Solde").CellAppearance.TextHAlign = HAlign.Right

        ubaCreanceFiltree.Columns("Creance_Lib").Width = 80
        ubaCreanceFiltree.Columns("Hote_EleNom").Width = 100
        ubaCreanceFiltree.Columns("Hote_ElePre").Width = 100
        ubaCreanceFiltree.Columns("Division_Divcod").Width = 74
        ubaCreanceFiltree.Columns("Regime_Lib").Width = 74
        ubaCreanceFiltree.Columns("Hote_Mode").Width = 80
        ubaCreanceFiltree.Columns("Solde").Width = 70
        ubaCreanceFiltree.Columns("Has_Bourse").Width = 70
        ubaCreanceFiltree.Columns("Has_Prelev").Width = 70

        grdCreanceFiltree.AutoFitStyle = AutoFitStyle.ExtendLastColumn

        cptDeplacement = 0

        For Each urwGridCreanceFiltree In grdCreanceFiltree.Rows

            If CBool(urwGridCreanceFiltree.Cells("IsBoursier").Value) Then
                grdCreanceFiltree.InsertCellImage(urwGridCreanceFiltree.Cells("Has_Bourse"), Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                ' Clearing the cell to DBNull leaves it blank when the flag is false.
                urwGridCreanceFiltree.Cells("Has_Bourse").Value = System.DBNull.Value
            End If

            If CBool(urwGridCreanceFiltree.Cells("HoteRib_AutorisePrelev").Value) Then
                grdCreanceFiltree.InsertCellImage(urwGridCreanceFiltree.Cells("Has_Prelev"), Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                urwGridCreanceFiltree.Cells("Has_Prelev").Value = System.DBNull.Value
            End If

            ' Each row is made visible first, so a receivable that has left the selected grid
            ' shows up again, and is then re-hidden if it is still selected.
            urwGridCreanceFiltree.Hidden = False

            ' This inner scan runs once per filtered row, so the cost grows with the product of
            ' the two row counts. Only the first match is used.
            For Each urwGridCreanceSelectionnee In grdCreanceSelectionnee.Rows
                If urwGridCreanceFiltree.Cells("Creance_Id").Value = urwGridCreanceSelectionnee.Cells("Creance_Id").Value Then
                    urwGridCreanceFiltree.Hidden = True
                    urwGridCreanceSelectionnee.Cells("Solde").Value = urwGridCreanceFiltree.Cells("Solde").Value
                    urwGridCreanceSelectionnee.Cells("IsBoursier").Value = urwGridCreanceFiltree.Cells("IsBoursier").Value
                    Exit For
                End If
            Next

            ' Each row adds an equal share of 100%, e.g. with 400 rows each step adds 0.25. With
            ' an empty grid the loop never runs, so there is no division by zero.
            cptDeplacement = CType(cptDeplacement + (100 / grdCreanceFiltree.Rows.Count), Decimal)

            ' Updates are throttled to jumps of more than one point. Starting from position 0 with
            ' 400 rows, the first update happens at 1.25, which sets position 1; the next happens
            ' once the count exceeds 2.
            If cptDeplacement > grdCreanceFiltree.ProgressBar.Position + 1 Then
                grdCreanceFiltree.ProgressBar.Position = CInt(cptDeplacement)
                grdCreanceFiltree.ProgressBar.LabelMessage = cptDeplacement.ToString("0.0") & "%"
            End If

        Next

        ' UpdateData commits the cell edits made in the loop (DBNull values, copied balances) to
        ' the underlying data.
        grdCreanceFiltree.UpdateData()

    End Sub

    ''' <summary>
    ''' Applies the same captions, hidden columns, image columns and widths as the filtered grid to
    ''' the selected grid and recomputes its flag images. It does not touch row visibility.
    ''' </summary>
    Private Sub ModifGridCreanceSelectionnee()

        Dim ubaCreanceSelectionnee As UltraGridBand
        Dim ugcColonne As UltraGridColumn
        Dim urwGridCreanceSelectionnee As UltraGridRow

        ubaCreanceSelectionnee = grdCreanceSelectionnee.Bands(0)

        For Each ugcColonne In ubaCreanceSelectionnee.Columns
            CType(ugcColonne.Header, HeaderBase).Caption = rmLibelle.GetString(Name & "." & ugcColonne.Key)
        Next

        ubaCreanceSelectionnee.Columns("Creance_Id").Hidden = True
        ubaCreanceSelectionnee.Columns("Hote_Id").Hidden = True
        ubaCreanceSelectionnee.Columns("IsBoursier").Hidden = True
        ubaCreanceSelectionnee.Columns("HoteRib_AutorisePrelev").Hidden = True

        ubaCreanceSelectionnee.Columns("Has_Bourse").CellAppearance.ImageHAlign = HAlign.Center
        ubaCreanceSelectionnee.Columns("Has_Bourse").CellAppearance.ImageVAlign = VAlign.Middle
        ubaCreanceSelectionnee.Columns("Has_Bourse").Editor = New EmbeddableImageRenderer

        ubaCreanceSelectionnee.Columns("Has_Prelev").CellAppearance.ImageHAlign = HAlign.Center
        ubaCreanceSelectionnee.Columns("Has_Prelev").CellAppearance.ImageVAlign = VAlign.Middle
        ubaCreanceSelectionnee.Columns("Has_Prelev").Editor = New EmbeddableImageRenderer

        ubaCreanceSelectionnee.Columns("Solde").Style = ColumnStyle.Double
        ubaCreanceSelectionnee.Columns("Solde").CellAppearance.TextHAlign = HAlign.Right

        ubaCreanceSelectionnee.Columns("Creance_Lib").Width = 80
        ubaCreanceSelectionnee.Columns("Hote_EleNom").Width = 100
        ubaCreanceSelectionnee.Columns("Hote_ElePre").Width = 100
        ubaCreanceSelectionnee.Columns("Division_Divcod").Width = 74
        ubaCreanceSelectionnee.Columns("Regime_Lib").Width = 74
        ubaCreanceSelectionnee.Columns("Hote_Mode").Width = 80
        ubaCreanceSelectionnee.Columns("Solde").Width = 70
        ubaCreanceSelectionnee.Columns("Has_Bourse").Width = 70
        ubaCreanceSelectionnee.Columns("Has_Prelev").Width = 70

        grdCreanceSelectionnee.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        grdCreanceSelectionnee.Pyjama()

        For Each urwGridCreanceSelectionnee In grdCreanceSelectionnee.Rows
            If CBool(urwGridCreanceSelectionnee.Cells("IsBoursier").Value) Then
                grdCreanceSelectionnee.InsertCellImage(urwGridCreanceSelectionnee.Cells("Has_Bourse"), Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                urwGridCreanceSelectionnee.Cells("Has_Bourse").Value = System.DBNull.Value
            End If

            If CBool(urwGridCreanceSelectionnee.Cells("HoteRib_AutorisePrelev").Value) Then
                grdCreanceSelectionnee.InsertCellImage(urwGridCreanceSelectionnee.Cells("Has_Prelev"), Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                urwGridCreanceSelectionnee.Cells("Has_Prelev").Value = System.DBNull.Value
            End If
        Next
        grdCreanceSelectionnee.UpdateData()

    End Sub

    ''' <summary>
    ''' Moves one receivable from the filtered grid to the selected grid, keeping the selected grid
    ''' in name order. Nothing happens if the id is not in the filtered grid.
    ''' </summary>
    Private Sub AjouterCreanceSelectionnee(ByVal Creance_Id As Integer)

        Dim urwChampSource As UltraGridRow = Nothing
        Dim urwChampDestination As UltraGridRow
        Dim blnTrouve As Boolean
        Dim i As Integer
        Dim pos As Integer
        Dim ugcColonne As UltraGridColumn

        blnTrouve = False
        For Each urwChampSource In grdCreanceFiltree.Rows
            If urwChampSource.Cells("Creance_Id").Value = Creance_Id Then
                ' The visible index is read before hiding, so the row that followed now sits at
                ' that index and becomes active. The index is clamped to the last visible row when
                ' the hidden row was the last one.
                pos = urwChampSource.VisibleIndex
                urwChampSource.Hidden = True
                grdCreanceFiltree.ActiveRow = grdCreanceFiltree.Rows.GetRowAtVisibleIndex(Math.Min(pos, grdCreanceFiltree.Rows.VisibleRowCount - 1))
                blnTrouve = True
                Exit For
            End If
        Next

        If Not blnTrouve Then Exit Sub

        grdCreanceSelectionnee.Bands(0).AddNew()
        ' AddNew appends the row, so the last row is taken as the new one.
        urwChampDestination = grdCreanceSelectionnee.Rows(grdCreanceSelectionnee.Rows.Count - 1)

        ' Values are copied column by column by key, which is why every key of the selected grid
        ' must exist in the filtered grid.
        For Each ugcColonne In grdCreanceSelectionnee.Bands(0).Columns
            urwChampDestination.Cells(ugcColonne.Key).Value = urwChampSource.Cells(ugcColonne.Key).Value

        Next

        ' With a sort on the grid, the grid places the row itself; otherwise it is inserted by
        ' hand.
        If grdCreanceSelectionnee.Bands(0).HasSortedColumns Then
            urwChampDestination.RefreshSortPosition()
        Else
            ' The new row moves before the first row that compares greater on Hote_EleNom, then
            ' Hote_ElePre, then Hote_Id, then Creance_Id, all compared as strings with the
            ' culture-aware String.CompareTo. For example, with DUPONT and MARTIN already listed,
            ' LEROY goes in front of MARTIN. Ids compare as text, so "10" sorts before "9". The
            ' scan also reaches the new row itself, where every key is equal and it is moved to
            ' its own index.
            For i = 0 To grdCreanceSelectionnee.Rows.Count - 1
                If urwChampDestination.Cells("Hote_EleNom").Value.ToString.CompareTo(grdCreanceSelectionnee.Rows(i).Cells("Hote_EleNom").Value.ToString) < 0 Then
                    grdCreanceSelectionnee.Rows.Move(urwChampDestination, grdCreanceSelectionnee.Rows(i).Index)
                    Exit For
                Else
                    If urwChampDestination.Cells("Hote_EleNom").Value.ToString.CompareTo(grdCreanceSelectionnee.Rows(i).Cells("Hote_EleNom").Value.ToString) = 0 Then
                        If urwChampDestination.Cells("Hote_ElePre").Value.ToString.CompareTo(grdCreanceSelectionnee.Rows(i).Cells("Hote_ElePre").Value.ToString) < 0 Then
                            grdCreanceSelectionnee.Rows.Move(urwChampDestination, grdCreanceSelectionnee.Rows(i).Index)
                            Exit For
                        Else
                            If urwChampDestination.Cells("Hote_ElePre").Value.ToString.CompareTo(grdCreanceSelectionnee.Rows(i).Cells("Hote_ElePre").Value.ToString) = 0 Then
                                If urwChampDestination.Cells("Hote_Id").Value.ToString.CompareTo(grdCreanceSelectionnee.Rows(i).Cells("Hote_Id").Value.ToString) < 0 Then
                                    grdCreanceSelectionnee.Rows.Move(urwChampDestination, grdCreanceSelectionnee.Rows(i).Index)
                                    Exit For
                                Else
                                    If urwChampDestination.Cells("Hote_Id").Value.ToString.CompareTo(grdCreanceSelectionnee.Rows(i).Cells("Hote_Id").Value.ToString) = 0 Then
                                        If urwChampDestination.Cells("Creance_Id").Value.ToString.CompareTo(grdCreanceSelectionnee.Rows(i).Cells("Creance_Id").Value.ToString) < 0 Then
                                            grdCreanceSelectionnee.Rows.Move(urwChampDestination, grdCreanceSelectionnee.Rows(i).Index)
                                            Exit For
                                        Else
                                            If urwChampDestination.Cells("Creance_Id").Value.ToString.CompareTo(grdCreanceSelectionnee.Rows(i).Cells("Creance_Id").Value.ToString) = 0 Then
                                                grdCreanceSelectionnee.Rows.Move(urwChampDestination, grdCreanceSelectionnee.Rows(i).Index)
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If
        grdCreanceSelectionnee.ActiveRow = urwChampDestination
        grdCreanceSelectionnee.UpdateData()

    End Sub

    ''' <summary>
    ''' Reverses AjouterCreanceSelectionnee: unhides the receivable in the filtered grid and deletes
    ''' it from the selected grid's table.
    ''' </summary>
    Private Sub RetirerCreanceSelectionnee(ByVal Creance_Id As Integer)

        Dim urwGridChamp As UltraGridRow
        Dim i As Integer

        For Each urwGridChamp In grdCreanceFiltree.Rows
            If urwGridChamp.Cells("Creance_Id").Value = Creance_Id Then
                urwGridChamp.Hidden = False
                'd'abord démasquer la ligne puis faire le click
                grdCreanceFiltree.ActiveRow = urwGridChamp
                Exit For
            End If
        Next

        ' The search runs backwards over the DataTable, and only the first match is removed.
        ' ActiveRowSave and ActiveRowRestaure are called around RemoveAt.
        For i = CType(grdCreanceSelectionnee.DataSource, DataTable).Rows.Count - 1 To 0 Step -1
            If CType(grdCreanceSelectionnee.DataSource, DataTable).Rows(i).Item("Creance_Id") = Creance_Id Then
                grdCreanceSelectionnee.ActiveRowSave()
                CType(grdCreanceSelectionnee.DataSource, DataTable).Rows.RemoveAt(i)
                grdCreanceSelectionnee.ActiveRowRestaure()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of the visible selected ids, e.g. "12,45,78", or an empty
    ''' string when nothing is visible.
    ''' </summary>
    Private Function GetListCreanceSelectionnee() As String

        Dim urwGridChamp As UltraGridRow
        Dim retList As String

        retList = ""

        For Each urwGridChamp In grdCreanceSelectionnee.Rows
            If Not urwGridChamp.Hidden Then
                If retList.Length > 0 Then retList = retList & ","
                retList = retList & urwGridChamp.Cells("Creance_Id").Value
            End If
        Next

        Return retList

    End Function

    ''' <summary>
    ''' Writes the selected rows to an XML file named after the report number and shows the printed
    ''' report in a dialog, or reports that there is no data.
    ''' </summary>
    Private Sub EditionImpression()

        Dim dssDataSetArg As DataSet
        Dim strDataDir As String
        Dim lngEtat As Integer
        Dim strFiltreDesTitres As String
        Dim Langue As ValueList
        Dim ItemMode As Integer
        Dim CrystalFiltre As String

        strFiltreDesTitres = String.Empty
        Langue = New ValueList
        ItemMode = 0

        dssDataSetArg = New DataSet
        strDataDir = VELRELIA.Global.Variables.EditionDir & "\"
        lngEtat = 1171
        ' The title is the report title followed on a new line by the period chosen in the filter
        ' combo.
        strFiltreDesTitres = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(lngEtat) & vbCrLf & "Période : " & cboFiltrePeriode.Texte

        If Not grdCreanceSelectionnee.DataSource Is Nothing Then
            If CType(grdCreanceSelectionnee.DataSource, DataTable).Rows.Count > 0 Then
                ' The grid's own DataTable is added to the new DataSet. A DataTable can belong to
                ' only one DataSet at a time, so it is detached again by Tables.Clear at the end.
                dssDataSetArg.Tables.Add(grdCreanceSelectionnee.DataSource)
            End If
        End If

        ' The data file path is built from the same number passed to PrintEtat below.
        strDataDir = strDataDir & lngEtat.ToString & ".xml"

        If dssDataSetArg Is Nothing OrElse dssDataSetArg.Tables.Count = 0 OrElse dssDataSetArg.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            msgBox.Show(rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try

            StopAnnulation()

            ' Any earlier file is deleted first, and the data is written with its schema.
            If File.Exists(strDataDir) Then File.Delete(strDataDir)

            dssDataSetArg.WriteXml(strDataDir, XmlWriteMode.WriteSchema)

            Dim frmRapport As New frmCrystal(cboImprimante.PrinterName)

            frmRapport.PrintEtat(lngEtat, 1, strFiltreDesTitres, "")

            ' The processing state ends before the modal dialog opens, so it does not stay active
            ' while the report is being viewed.
            StopTraitement()

            frmRapport.ShowDialog()
            frmRapport.Dispose()

        Catch ex As Exception

            StopTraitement()

            msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End Try

        dssDataSetArg.Tables.Clear()

    End Sub

#Region "Affichage"

    ''' <summary>
    ''' Keeps the form hidden while the Multi tab is marked, selected and filled, then shows it. The
    ''' access right is checked only after the form is shown, and a refusal closes it.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        Me.Visible = False
        tabSaisieMultiple.Tabs("Multi").Tag = True
        tabSaisieMultiple.Tabs("Multi").Selected = True

        ChargeTabSaisieMultiple()

        ResetTab()

        Me.Visible = True
        Me.Focus()

        If VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.SaisieMultiple, True) = VELRELIA.Global.TypeAcces.Refuse Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' AfficheHistorique and AfficheMulti select a tab by its key.
    ''' </summary>
    Public Sub AfficheHistorique()
        tabSaisieMultiple.SelectedTab = tabSaisieMultiple.Tabs("Historique")
    End Sub

    Public Sub AfficheMulti()
        tabSaisieMultiple.SelectedTab = tabSaisieMultiple.Tabs("Multi")
    End Sub

#End Region

#Region "Interface Utilisateur"


#End Region

End Class
