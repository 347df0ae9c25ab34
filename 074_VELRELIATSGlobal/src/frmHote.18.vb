' Loads, shows, checks and saves the "opposition" records of the current host (_Hote_Id) in
' grdOpposition. SelectListeOpposition reads TSF_Opposition twice into a DataSet whose tables are
' linked on Opposition_Id, then ModifGridOpposition formats both bands and spreads the integer
' Opposition_Borne into unbound borne columns, with AfficheBornesOpposition picking each cell's
' editor. On save, OppositionBornes packs those columns back into one integer for
' InsertOpposition, UpdateOpposition and the duplicate check in IsSaisieValideOpposition.
' InsertOpposition, UpdateOpposition and DeleteOpposition reload the whole grid through
' SelectListeOpposition after they succeed, and InsertOppositionRaison adds reasons that are not
' yet listed to TSF_OppositionRaison.
#Region "Imports"

Imports System.Math
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif

#End Region

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "Declaration des variables"

#End Region

#Region " Opposition "

    ''' <summary>
    ''' Both queries use the same filter and order on the same table, so each opposition appears as
    ''' one parent row holding the dates, application, usage and origin, with exactly one detail row
    ''' holding the reason and the hidden borne value. After binding, Modification, Suppression and
    ''' the cleanup button are enabled only when at least one opposition is listed.
    ''' </summary>
    Private Sub SelectListeOpposition()
        Dim ds As New DataSet
        Dim sql As String
        Dim relSeg As DataRelation
        Dim parentColumn As DataColumn
        Dim childColumn As DataColumn

        Cursor.Current = Curseur(Affichage.Curseurs.Sablier)

        '----------------------- Opposition ------------------------

        ' TABLE Opposition_Id, Appli, Debut et Fin
        sql = "SELECT Opposition_Id, Appli_Id, Opposition_Debut, Opposition_Fin, Opposition_Usage, Opposition_Generer_Par "
        sql = sql & "FROM TSF_Opposition "
        sql = sql & "WHERE Hote_Id = " & _Hote_Id & " "
        sql = sql & "ORDER BY Appli_Id, Opposition_Debut "
        ' If the first select fails, the second is never run and the grid keeps its previous data
        ' source and button states.
        If BDD.ExecuteSelect(sql, "oppBandA", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' TABLE Opposition_Id, Raison et Borne
            sql = "SELECT Opposition_Id, Opposition_Raison, Opposition_Borne "
            sql = sql & "FROM TSF_Opposition "
            sql = sql & "WHERE Hote_Id = " & _Hote_Id & " "
            sql = sql & "ORDER BY Appli_Id, Opposition_Debut "
            If BDD.ExecuteSelect(sql, "oppBandB", ds) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                parentColumn = ds.Tables("oppBandA").Columns("Opposition_Id")
                childColumn = ds.Tables("oppBandB").Columns("Opposition_Id")
                ' The relation is built with createConstraints False, so it only links the rows
                ' and adds no unique or foreign key constraint. Because both tables hold the same
                ' rows, every parent gets exactly one child, and the later code that reads
                ' ChildBands(0).Rows(0) depends on this.
                relSeg = New DataRelation("rel", parentColumn, childColumn, False)
                ds.Relations.Add(relSeg)

                ' ModifGridOpposition has to run after DataBind because it needs Bands(1), and
                ' that band exists only once the relation is bound.
                grdOpposition.BeginUpdate()
                grdOpposition.DataSource = ds
                grdOpposition.DataBind()
                Me.ModifGridOpposition()
                grdOpposition.EndUpdate()

                If grdOpposition.Rows.Count = 0 Then
                    BoutonsOpposition.Modification = False
                    BoutonsOpposition.Suppression = False
                    cmdNettoyerOpposition.Visible = False
                Else
                    BoutonsOpposition.Modification = True
                    BoutonsOpposition.Suppression = True
                    cmdNettoyerOpposition.Visible = True
                End If

                Me.GererImageOpposition()
            End If
        End If

        Cursor.Current = Curseur(Affichage.Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Sets captions from the resource key "FormName.ColumnKey", hides the id and raw borne
    ''' columns, and sets up the dropdowns, date masks and widths. It then rebuilds the unbound
    ''' borne and reader columns of the detail band and fills them from each row's Opposition_Borne.
    ''' </summary>
    Private Sub ModifGridOpposition()
        Dim bandA As UltraGridBand
        Dim bandB As UltraGridBand
        Dim col As UltraGridColumn
        Dim iBorne As Integer
        Dim row As UltraGridRow
        Dim rowDetail As UltraGridRow
        Dim keyColumn As String
        Dim header As String
        Dim iAppli_Nb_Bornes_Used As Integer
        Dim AppliId As Integer

        bandA = grdOpposition.Bands(0)
        bandB = grdOpposition.Bands(1)

        For Each col In bandA.Columns
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
        Next col

        For Each col In bandB.Columns
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
        Next col

        ' Synchronized sizing keeps column widths aligned across the parent and detail bands.
        grdOpposition.AllowColSizing = AllowColSizing.Synchronized

        bandA.Columns("Opposition_Id").Hidden = True
        bandB.Columns("Opposition_Id").Hidden = True

        ' The raw Opposition_Borne value is hidden and is only seen through the unbound Bornes or
        ' Lecteur_Id columns added below.
        bandB.Columns("Opposition_Borne").Hidden = True

        bandA.Columns("Opposition_Generer_Par").Style = ColumnStyle.DropDownValidate
        bandA.Columns("Opposition_Generer_Par").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
        bandA.Columns("Opposition_Generer_Par").ValueList = Me.GetListOppositionGenererPar

        bandB.Columns("Opposition_Raison").ValueList = ListOppositionRaison
        bandB.Columns("Opposition_Raison").Style = ColumnStyle.DropDownList
        bandB.Columns("Opposition_Raison").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always

        bandA.Columns("Appli_Id").ValueList = Conversion.Convert.Clone(Variables.ListAppliOpposition)
        bandA.Columns("Appli_Id").Style = ColumnStyle.DropDownValidate
        bandA.Columns("Appli_Id").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always

        bandA.Columns("Opposition_Debut").Style = ColumnStyle.Date
        bandA.Columns("Opposition_Debut").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
        ' Literals are included in both data and display, so the slashes of the dd/mm/yy mask are
        ' kept in the cell text.
        bandA.Columns("Opposition_Debut").MaskInput = "dd/mm/yy"
        bandA.Columns("Opposition_Debut").MaskDataMode = UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandA.Columns("Opposition_Debut").MaskDisplayMode = UltraWinMaskedEdit.MaskMode.IncludeLiterals

        bandA.Columns("Opposition_Fin").Style = ColumnStyle.Date
        bandA.Columns("Opposition_Fin").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
        bandA.Columns("Opposition_Fin").MaskInput = "dd/mm/yy"
        bandA.Columns("Opposition_Fin").MaskDataMode = UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandA.Columns("Opposition_Fin").MaskDisplayMode = UltraWinMaskedEdit.MaskMode.IncludeLiterals

        bandA.Columns("Opposition_Usage").Style = ColumnStyle.DropDownValidate
        bandA.Columns("Opposition_Usage").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always

        bandA.Columns("Appli_Id").Width = 80

        bandA.Columns("Opposition_Debut").Width = 75
        bandA.Columns("Opposition_Fin").Width = 75
        bandA.Columns("Opposition_Usage").Width = 100
        bandA.Columns("Opposition_Generer_Par").Width = 70

        bandB.Columns("Opposition_Raison").Width = 200

        bandA.Columns("Opposition_Debut").SortIndicator = SortIndicator.Descending

        bandB.Columns("Opposition_Raison").MaxLength = 50

        ' Removes any unbound columns already on the detail band before the borne and reader
        ' columns are added again under the same keys.
        bandB.Columns.ClearUnbound()

        ' Every detail row shares one set of columns, sized to the largest borne count among the
        ' listed applications. For example, a maximum of 4 gives Bornes1 to Bornes4, headed B1 to
        ' B4.
        iAppli_Nb_Bornes_Used = Data.GetNbBorneMax(Variables.ListAppliOpposition)

        If iAppli_Nb_Bornes_Used > 0 Then
            For iBorne = 1 To iAppli_Nb_Bornes_Used
                keyColumn = "Bornes" & iBorne.ToString
                header = "B" & iBorne.ToString
                bandB.Columns.Add(keyColumn, header)
                bandB.Columns(bandB.Columns.Count - 1).DataType = GetType(System.String)
                bandB.Columns(keyColumn).Width = 30
            Next iBorne
        End If

        'Colonne lecteur
        bandB.Columns.Add("Lecteur_Id", "Lecteur")
        bandB.Columns(bandB.Columns.Count - 1).DataType = GetType(System.String)
        bandB.Columns("Lecteur_Id").Width = 80
        ' Lecteur_Id is always added last, so it is the final detail column, and
        ' AfficheBornesOpposition stops its loop one column before it. The column is hidden unless
        ' the Lecteur application is active.
        bandB.Columns("Lecteur_Id").Hidden = Not (Variables.ListAppli(Appli.Lecteur).IsActivate)
        bandB.Columns("Lecteur_Id").ValueList = ListLecteurOpposition
        bandB.Columns("Lecteur_Id").Style = ColumnStyle.DropDownValidate
        bandB.Columns("Lecteur_Id").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always

        For Each row In grdOpposition.Rows
            ' A null Appli_Id becomes 0, and the usage list for the row is then looked up for
            ' application 0.
            AppliId = CInt(Conversion.Convert.SiDbNull(row.Cells("Appli_Id").Value, Conversion.Convert.RetourDbNull.RetourZero))

            row.Cells("Opposition_Usage").ValueList = Liste.ListeUsageOpposition(CType(AppliId, Appli))

            rowDetail = row.ChildBands(0).Rows(0)

            ' For the Lecteur application, Opposition_Borne holds a reader id rather than a set of
            ' bornes, so it is copied as is into Lecteur_Id. For any other application, each
            ' Bornes column receives the bit tested by IsBitTrue at its position.
            If AppliId = Appli.Lecteur Then
                rowDetail.Cells("Lecteur_Id").Value = rowDetail.Cells("Opposition_Borne").Value
            Else
                If iAppli_Nb_Bornes_Used > 0 Then
                    For iBorne = 1 To iAppli_Nb_Bornes_Used
                        keyColumn = "Bornes" & iBorne.ToString
                        rowDetail.Cells(keyColumn).Value = Conversion.Convert.IsBitTrue(CInt(rowDetail.Cells("Opposition_Borne").Value), iBorne)
                    Next iBorne
                End If
            End If
            Me.AfficheBornesOpposition(AppliId, rowDetail)

        Next row
        ' Pushes the cell values set above to the bound data before the grid is shown.
        grdOpposition.UpdateData()
    End Sub

    ''' <summary>
    ''' Gives each unbound borne cell of one detail row an editor: a checkbox for positions the
    ''' row's application uses and an empty text cell otherwise. The loop runs from
    ''' BoundColumnsCount to Count - 2, which skips the final Lecteur_Id column. For example, with 3
    ''' bound columns, 4 borne columns and Lecteur_Id, Count is 8 and iCol runs from 3 to 6.
    ''' </summary>
    Private Sub AfficheBornesOpposition(ByVal _Appli_Id As Integer, ByVal _row As UltraGridRow)
        Dim NbBornesMax As Integer
        Dim NbBornesRestante As Integer
        Dim iCol As Integer
        Dim ChkBornes As CheckEditor
        Dim EditOwner As UltraWinEditors.DefaultEditorOwnerSettings
        Dim TxtBornes As EditorWithText

        ' A reader row shows no bornes: every borne cell becomes empty text, and an empty
        ' Lecteur_Id is set to 0.
        If _Appli_Id = Appli.Lecteur Then
            If _row.Cells("Lecteur_Id").Value = "" Then
                _row.Cells("Lecteur_Id").Value = 0
            End If
            For iCol = grdOpposition.Bands(1).Columns.BoundColumnsCount To grdOpposition.Bands(1).Columns.Count - 2
                EditOwner = New UltraWinEditors.DefaultEditorOwnerSettings
                EditOwner.DataType = GetType(System.String)
                TxtBornes = New EditorWithText(New UltraWinEditors.DefaultEditorOwner(EditOwner))
                _row.Cells(iCol).Editor = TxtBornes
                _row.Cells(iCol).Value = ""
            Next iCol
        Else
            ' With Appli_Id 0, NbBornesMax stays 0, so every borne cell of the row becomes empty
            ' text.
            If _Appli_Id <> 0 Then
                NbBornesMax = Variables.ListAppli(_Appli_Id).Appli_Nb_Bornes_Used
            End If

            For iCol = grdOpposition.Bands(1).Columns.BoundColumnsCount To grdOpposition.Bands(1).Columns.Count - 2
                NbBornesRestante += 1
                EditOwner = New UltraWinEditors.DefaultEditorOwnerSettings
                ' NbBornesRestante is the 1-based borne position of the current column. If the
                ' application uses 2 bornes and the grid has 4, B1 and B2 become checkboxes, and
                ' B3 and B4 become empty text.
                If NbBornesRestante > NbBornesMax Then
                    EditOwner.DataType = GetType(System.String)
                    TxtBornes = New EditorWithText(New UltraWinEditors.DefaultEditorOwner(EditOwner))
                    _row.Cells(iCol).Editor = TxtBornes
                    _row.Cells(iCol).Value = ""
                Else
                    EditOwner.DataType = GetType(System.Boolean)
                    ChkBornes = New CheckEditor(New UltraWinEditors.DefaultEditorOwner(EditOwner))
                    ChkBornes.CheckAlign = Drawing.ContentAlignment.MiddleCenter
                    ' A null Opposition_Borne, as on a row not read from the database, checks
                    ' every borne the application uses.
                    If Not IsDBNull(_row.Cells("Opposition_Borne").Value) Then
                        _row.Cells(iCol).Value = Conversion.Convert.IsBitTrue(CInt(_row.Cells("Opposition_Borne").Value), NbBornesRestante)
                    Else
                        _row.Cells(iCol).Value = True
                    End If
                    _row.Cells(iCol).Editor = ChkBornes
                End If
            Next iCol

            ' Lecteur_Id is emptied on non-reader rows, so no reader id is left on them.
            _row.Cells("Lecteur_Id").Value = ""
        End If

    End Sub

    ''' <summary>
    ''' Checks only rows whose Opposition_Id is -1 or whose DataChanged flag is set. At the first
    ''' failure it focuses the faulty cell, or warns about a duplicate, and returns False. It
    ''' requires an application, a usage (except for Parking), an origin and a start date, and the
    ''' start date may not be later than a given end date.
    ''' </summary>
    Private Function IsSaisieValideOpposition() As Boolean
        Dim row As UltraGridRow
        Dim rowVerif As UltraGridRow

        For Each row In grdOpposition.Rows
            If row.Cells("Opposition_Id").Value = -1 Or row.DataChanged Then
                If row.Cells("Appli_Id").Text = String.Empty Then
                    ' Pas d'appli
                    grdOpposition.CellFocus(row.Index, "Appli_Id")
                    Return False
                ElseIf row.Cells("Opposition_Usage").Text.Trim = String.Empty And row.Cells("Appli_Id").Value <> Appli.Parking Then
                    ' Pas d'usage
                    grdOpposition.CellFocus(row.Index, "Opposition_Usage")
                    Return False
                ElseIf row.Cells("Opposition_Generer_Par").Text.Trim = String.Empty Then
                    ' Pas de origine
                    grdOpposition.CellFocus(row.Index, "Opposition_Generer_Par")
                    Return False
                ElseIf IsDBNull(row.Cells("Opposition_Debut").Value) Then
                    ' Pas de date début
                    grdOpposition.CellFocus(row.Index, "Opposition_Debut")
                    Return False
                ElseIf Not IsDBNull(row.Cells("Opposition_Fin").Value) AndAlso row.Cells("Opposition_Debut").Value > row.Cells("Opposition_Fin").Value Then
                    ' Date debut > Date fin
                    grdOpposition.CellFocus(row.Index, "Opposition_Debut")
                    Return False
                Else
                    ' Vérifie si la nouvelle opposition existe
                    For Each rowVerif In grdOpposition.Rows
                        If rowVerif.Index <> row.Index Then
                            If rowVerif.Cells("Appli_Id").Text = row.Cells("Appli_Id").Text AndAlso _
                            rowVerif.Cells("Opposition_Usage").Text = row.Cells("Opposition_Usage").Text AndAlso _
                            rowVerif.Cells("Opposition_Debut").Text = row.Cells("Opposition_Debut").Text AndAlso _
                            rowVerif.Cells("Opposition_Fin").Text = row.Cells("Opposition_Fin").Text AndAlso _
                            Me.OppositionBornes(rowVerif) = Me.OppositionBornes(row) Then

                                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxExisteOpposition"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                row.Activate()
                                Return False
                            End If
                        End If
                    Next rowVerif
                End If
            End If
        Next row

        Return True
    End Function

    ''' <summary>
    ''' Inserts only the last grid row, so a new opposition has to be the last row when this runs.
    ''' The id comes from NextId('TSF_Opposition') inside the SQL, and Groupe_Id is always Null. On
    ''' success the grid is reloaded from the database, which also discards unsaved edits in other
    ''' rows.
    ''' </summary>
    Private Sub InsertOpposition()
        Dim rowA As UltraGridRow
        Dim rowB As UltraGridRow
        Dim sqlInsert As String

        Cursor.Current = Curseur(Affichage.Curseurs.Sablier)

        rowA = grdOpposition.Rows(grdOpposition.Rows.Count - 1)
        rowB = rowA.ChildBands(0).Rows(0)

        sqlInsert = "INSERT INTO TSF_Opposition "
        sqlInsert = sqlInsert & "(Opposition_Id, Hote_Id, Appli_Id, Groupe_Id, Opposition_Debut, Opposition_Fin, Opposition_Raison, Opposition_Usage, Opposition_Borne, Opposition_Generer_Par) "
        sqlInsert = sqlInsert & "VALUES ("
        sqlInsert = sqlInsert & "NextId('TSF_Opposition'), "
        sqlInsert = sqlInsert & _Hote_Id & ", "
        sqlInsert = sqlInsert & rowA.Cells("Appli_Id").Value & ", "
        sqlInsert = sqlInsert & "Null, "
        ' The start date is written without a null check, whereas IsSaisieValideOpposition rejects
        ' an empty start date. A missing end date is written as SQL Null.
        sqlInsert = sqlInsert & Conversion.Convert.ToDateBDD(CStr(rowA.Cells("Opposition_Debut").Value)) & ", "
        If IsDBNull(rowA.Cells("Opposition_Fin").Value) Then
            sqlInsert = sqlInsert & "Null, "
        Else
            sqlInsert = sqlInsert & Conversion.Convert.ToDateBDD(CStr(rowA.Cells("Opposition_Fin").Value)) & ", "
        End If
        sqlInsert = sqlInsert & Conversion.Convert.ToTxtBDD(rowB.Cells("Opposition_Raison").Text) & ", "
        sqlInsert = sqlInsert & rowA.Cells("Opposition_Usage").Value & ", "
        sqlInsert = sqlInsert & Me.OppositionBornes(rowA) & ", "
        sqlInsert = sqlInsert & rowA.Cells("Opposition_Generer_Par").Value & " "
        sqlInsert = sqlInsert & ")"

        If BDD.ExecuteInsert(sqlInsert) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.SelectListeOpposition()
        End If

        Cursor.Current = Curseur(Affichage.Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Writes every changed opposition inside one transaction on an explicitly opened connection.
    ''' Any failure after the transaction starts jumps to FinUpdate, which skips the commit, the
    ''' close and the reload and only restores the cursor.
    ''' </summary>
    Private Sub UpdateOpposition()
        Dim row As UltraGridRow
        Dim rowBorne As UltraGridRow
        Dim sqlUpdate As String

        Cursor.Current = Curseur(Affichage.Curseurs.Sablier)

        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If BDD.BeginTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        For Each row In grdOpposition.Rows
            ' A row is updated when either its parent or its detail row changed, so editing only
            ' the reason is enough. Or evaluates both sides, so Rows(0) of the child band is read
            ' for every row.
            If (row.DataChanged Or row.ChildBands(0).Rows(0).DataChanged) Then
                rowBorne = row.ChildBands(0).Rows(0)

                sqlUpdate = "UPDATE TSF_Opposition "
                sqlUpdate = sqlUpdate & "SET "
                sqlUpdate = sqlUpdate & "Appli_Id = " & row.Cells("Appli_Id").Value & ", "
                sqlUpdate = sqlUpdate & "Opposition_Debut = " & Conversion.Convert.ToDateBDD(CStr(row.Cells("Opposition_Debut").Value)) & ", "
                If IsDBNull(row.Cells("Opposition_Fin").Value) Then
                    sqlUpdate = sqlUpdate & "Opposition_Fin = Null, "
                Else
                    sqlUpdate = sqlUpdate & "Opposition_Fin = " & Conversion.Convert.ToDateBDD(CStr(row.Cells("Opposition_Fin").Value)) & ", "
                End If
                sqlUpdate = sqlUpdate & "Opposition_Raison = " & Conversion.Convert.ToTxtBDD(rowBorne.Cells("Opposition_Raison").Text) & ", "
                sqlUpdate = sqlUpdate & "Opposition_Usage = " & row.Cells("Opposition_Usage").Value & ", "
                sqlUpdate = sqlUpdate & "Opposition_Borne = " & Me.OppositionBornes(row) & ", "
                sqlUpdate = sqlUpdate & "Opposition_Generer_Par = " & row.Cells("Opposition_Generer_Par").Value & " "
                sqlUpdate = sqlUpdate & "WHERE Opposition_Id = " & row.Cells("Opposition_Id").Text & " "

                If BDD.ExecuteUpdate(sqlUpdate, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinUpdate
                End If
            End If
        Next row

        If BDD.CommitTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        If BDD.Close() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' The grid is reloaded only after both the commit and the close succeed.
            Me.SelectListeOpposition()
        End If

FinUpdate:
        Cursor.Current = Curseur(Affichage.Curseurs.Standard)

    End Sub

    ''' <summary>
    ''' Deletes the first selected row by its Opposition_Id, so at least one row must be selected.
    ''' On success the grid is reloaded between the ActiveRowSave and ActiveRowRestaure calls.
    ''' </summary>
    Private Sub DeleteOpposition()
        Dim sqlDelete As String

        Cursor.Current = Curseur(Affichage.Curseurs.Sablier)

        sqlDelete = "DELETE "
        sqlDelete = sqlDelete & "FROM TSF_Opposition "
        sqlDelete = sqlDelete & "WHERE Opposition_Id = " & grdOpposition.Selected.Rows(0).Cells("Opposition_Id").Text & " "

        If BDD.ExecuteDelete(sqlDelete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdOpposition.ActiveRowSave()
            Me.SelectListeOpposition()
            grdOpposition.ActiveRowRestaure()
        End If

        Cursor.Current = Curseur(Affichage.Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Packs a row's detail cells into the integer stored in Opposition_Borne. A reader row returns
    ''' its Lecteur_Id. Any other row adds 2^(i-1) for each checked Bornes i, up to the
    ''' application's Appli_Nb_Bornes_Used. For example, with B1 and B3 checked the result is 1 + 4
    ''' = 5, and an application with no bornes gives 0.
    ''' </summary>
    Private Function OppositionBornes(ByVal Row As UltraGridRow) As Integer
        Const CheckValue As Boolean = True

        Dim AppliId As Integer
        Dim BorneDecimal As Integer
        Dim nb_bornes As Integer
        Dim boIndex As Integer
        Dim Borne As String


        ' Appli_Id is read through grdOpposition.Rows(Row.Index), so Row must be a top-level row
        ' of the grid.
        AppliId = grdOpposition.Rows(Row.Index).Cells("Appli_Id").Value

        If AppliId = Appli.Lecteur Then
            BorneDecimal = Row.ChildBands(0).Rows(0).Cells("Lecteur_Id").Value
        Else
            nb_bornes = Variables.ListAppli(AppliId).Appli_Nb_Bornes_Used
            If nb_bornes > 0 Then
                For boIndex = 1 To nb_bornes
                    Borne = "Bornes" & boIndex.ToString()
                    If CBool(Row.ChildBands(0).Rows(0).Cells(Borne).Value) = CheckValue Then
                        ' Pow returns a Double, which is converted implicitly to Integer when it
                        ' is added.
                        BorneDecimal = BorneDecimal + Pow(2, boIndex - 1)
                    End If
                Next boIndex
            Else
                BorneDecimal = 0
            End If
        End If

        Return BorneDecimal
    End Function

    ''' <summary>
    ''' For each changed row whose reason is not empty and does not exactly match an entry of
    ''' ListOppositionRaison, it asks the user, replacing [oppositionraison] in the message, and on
    ''' Yes inserts the reason into TSF_OppositionRaison. A failed insert stops the loop.
    ''' </summary>
    Public Sub InsertOppositionRaison()
        Dim row As UltraGridRow
        Dim mes As String
        Dim sql As String

        Cursor.Current = Curseur(Affichage.Curseurs.Sablier)

        For Each row In grdOpposition.Rows
            If (row.DataChanged Or row.ChildBands(0).Rows(0).DataChanged) Then
                If row.ChildBands(0).Rows(0).Cells("Opposition_Raison").Text <> "" Then
                    If ListOppositionRaison.FindStringExact(row.ChildBands(0).Rows(0).Cells("Opposition_Raison").Text) = -1 Then
                        mes = rmMessage.GetString(Name & ".MsgBoxInsertOppositionRaison").ToString
                        mes = mes.Replace("[oppositionraison]", row.ChildBands(0).Rows(0).Cells("Opposition_Raison").Text)

                        If MessageBox.Show(mes, Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                            sql = "INSERT INTO TSF_OppositionRaison "
                            sql = sql & "(OppositionRaison_Id, OppositionRaison_Libelle) "
                            sql = sql & "VALUES ("
                            sql = sql & "NextId('TSF_OppositionRaison'), "
                            sql = sql & Conversion.Convert.ToTxtBDD(row.ChildBands(0).Rows(0).Cells("Opposition_Raison").Text) & " "
                            sql = sql & ")"

                            If BDD.ExecuteInsert(sql) = False Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit For
                            Else
                                ' The list is reloaded after each insert, so when several rows
                                ' share the same new reason, the user is asked only once.
                                ListOppositionRaison = Liste.ListeOppositionRaison
                            End If

                        End If
                    End If
                End If
            End If
        Next
        Cursor.Current = Curseur(Affichage.Curseurs.Standard)
    End Sub

#End Region

End Class
