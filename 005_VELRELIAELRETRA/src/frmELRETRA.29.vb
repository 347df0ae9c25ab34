' Handles saving, deleting and validating the rows of two editable grids: sources in grdSource and
' advance types in grdTypeAvance, stored in ELRETRA_Source and ELRETRA_TypeAvance. The validation
' functions walk every grid row and stop at the first bad cell, which they focus with a message.
' The write routines open BDD and begin a transaction, then write rows with SQL built by string
' concatenation. When a row's account changed they also call ModifLiaisonCompteELRETRA, and after
' each write they call SetCompteVisibleParEtab. They then commit, close and reload the grid. The
' delete routines remove the first selected row, while the Is...Supprimable functions report
' whether a record is still referenced elsewhere.
Imports System.Resources
Imports VELRELIA.Affichage
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmELRETRA
    Inherits FormTS

#Region " Source "

    '---------------------------------------------------------------------------------------
    ' Procedure : UpdateSource
    '---------------------------------------------------------------------------------------
    Private Sub UpdateSource()
        ' Saves every grdSource row whose DataChanged flag is set, then reloads the grid from the
        ' database. The steps run in a fixed order: Open, BeginTransaction, the per-row writes,
        ' one CommitTransaction, Close and then SelectListeSource.
        Dim intCmpt As Integer
        Dim intCmptAncienneValeur As Integer
        Dim intCmptNouvelleValeur As Integer
        Dim strSQL As String

        ' The hourglass is set first; the paths that end normally, or fail during the row loop,
        ' put the Defaut cursor back.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        If Not BDD.Open Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Reset once before the loop; each changed row overwrites both values, so nothing carries
        ' over from one row to the next.
        intCmptAncienneValeur = 0
        intCmptNouvelleValeur = 0

        ' Only rows flagged DataChanged produce SQL. For example, a grid of 5 rows where only row
        ' 3 was edited sends exactly one UPDATE.
        For intCmpt = 0 To grdSource.Rows.Count - 1
            If grdSource.Rows(intCmpt).DataChanged Then

                ' DBNull account ids are passed on as 0. A source that had no account gives
                ' ModifLiaisonCompteELRETRA(0, new id, ...).
                intCmptAncienneValeur = IIf(IsDBNull(grdSource.Rows(intCmpt).Cells("Compte_Id_Initial").Value), _
                                                 0, grdSource.Rows(intCmpt).Cells("Compte_Id_Initial").Value)

                ' IIf evaluates both branches before choosing, so the cell Value is read even when
                ' it is DBNull; the Object result is converted to Integer on assignment.
                intCmptNouvelleValeur = IIf(IsDBNull(grdSource.Rows(intCmpt).Cells("Compte_Id").Value), _
                             0, grdSource.Rows(intCmpt).Cells("Compte_Id").Value)

                ' Etablissement config
                If grdSource.Rows(intCmpt).Cells("Compte_Id").Value <> grdSource.Rows(intCmpt).Cells("Compte_Id_Initial").Value Then

                    ' Receives the DBNull-to-0 ids computed above, a fixed label and 0.
                    Call ModifLiaisonCompteELRETRA(intCmptAncienneValeur, intCmptNouvelleValeur, "Modif. Compte Source", 0)

                End If


                ' Only Source_Lib goes through Convert.ToTxtBDD; the two ids are concatenated as
                ' raw values and the WHERE uses the Source_Id text. Example: Source_Id 7,
                ' Compte_Id 12, TypeAvance_Id 3 gives "... Compte_Id = 12, TypeAvance_Id = 3 WHERE
                ' Source_Id = 7".
                strSQL = "  UPDATE ELRETRA_Source "

                strSQL &= " SET "

                strSQL &= " Source_Lib = " & Convert.ToTxtBDD(grdSource.Rows(intCmpt).Cells("Source_Lib").Text) & ", "
                strSQL &= " Compte_Id = " & grdSource.Rows(intCmpt).Cells("Compte_Id").Value & ", "
                strSQL &= " TypeAvance_Id = " & grdSource.Rows(intCmpt).Cells("TypeAvance_Id").Value & " "

                strSQL &= " WHERE Source_Id = " & grdSource.Rows(intCmpt).Cells("Source_Id").Text & " "

                ' A failed UPDATE shows the message and returns from inside the loop, so
                ' CommitTransaction, Close and the reload are not reached.
                If Not BDD.ExecuteUpdate(strSQL, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                    Exit Sub
                Else

                    ' After each successful UPDATE the row's account goes to
                    ' SetCompteVisibleParEtab with -1 as the first argument. A False result stops
                    ' the save like a failed UPDATE, but shows no message here.
                    If Not SetCompteVisibleParEtab(-1, grdSource.Rows(intCmpt).Cells("Compte_Id").Value) Then
                        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                        Exit Sub
                    End If

                End If

            End If

        Next intCmpt

        ' A single commit after the loop, so all changed rows are committed together.
        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Reloads grdSource only after the commit and Close both succeeded.
        Call SelectListeSource()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : DeleteSource
    '---------------------------------------------------------------------------------------
    Private Sub DeleteSource()
        ' Deletes the first selected grdSource row by its Source_Id, then reloads. At least one
        ' row must be selected; with several selected, only Rows(0) is deleted. No Open or
        ' transaction is made here, and IsSourceSupprimable is the check for whether the source is
        ' still in use.
        Dim strSQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        strSQL = "DELETE "
        strSQL &= "FROM ELRETRA_Source "
        strSQL &= "WHERE Source_Id = " & grdSource.Selected.Rows(0).Cells("Source_Id").Text & " "

        If Not BDD.ExecuteDelete(strSQL) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Call SelectListeSource()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : IsSaisieValideSource
    '---------------------------------------------------------------------------------------
    Private Function IsSaisieValideSource() As Boolean
        ' Checks every grdSource row and returns False at the first problem, after focusing the
        ' cell concerned with a message. For each row it checks in this order: an empty libellé,
        ' account or type, then duplicates with later rows, then whether the type is used in the
        ' establishment configuration. An empty grid returns True.
        Dim dtsCmpt As DataSet
        Dim intCmpt As Integer
        Dim intCmptDbl As Integer
        Dim uvwRow As UltraGridRow
        Dim strSQL As String

        uvwRow = Nothing

        For intCmpt = 0 To grdSource.Rows.Count - 1

            uvwRow = grdSource.Rows(intCmpt)

            ' Text is trimmed, so a cell holding only spaces counts as empty.
            If uvwRow.Cells("Source_Lib").Text.Trim = String.Empty Then
                grdSource.CellFocus(uvwRow.Cells("Source_Lib"), "Veuillez saisir un libellé")
                Return False
            End If

            If uvwRow.Cells("Compte_Id").Text.Trim = String.Empty Then
                grdSource.CellFocus(uvwRow.Cells("Compte_Id"), "Veuillez sélectionner un compte")
                Return False
            End If

            If uvwRow.Cells("TypeAvance_Id").Text.Trim = String.Empty Then
                grdSource.CellFocus(uvwRow.Cells("TypeAvance_Id"), "Veuillez sélectionner un type d'excédent")
                Return False
            End If

            ' Each row is compared only with the rows after it, so every pair is checked once.
            ' Example: with 3 rows the pairs are (0,1), (0,2) and (1,2); a duplicate between rows
            ' 0 and 2 is reported on row 0.
            For intCmptDbl = intCmpt + 1 To grdSource.Rows.Count - 1
                If uvwRow.Cells("Source_Lib").Value = grdSource.Rows(intCmptDbl).Cells("Source_Lib").Value Then
                    grdSource.CellFocus(uvwRow.Cells("Source_Lib"), "Ce libellé est déjà utilisé par une autre source")
                    Return False
                End If
                If uvwRow.Cells("Compte_Id").Value = grdSource.Rows(intCmptDbl).Cells("Compte_Id").Value Then
                    grdSource.CellFocus(uvwRow.Cells("Compte_Id"), "Ce compte est déjà utilisé par une autre source")
                    Return False
                End If
                If uvwRow.Cells("TypeAvance_Id").Value = grdSource.Rows(intCmptDbl).Cells("TypeAvance_Id").Value Then
                    grdSource.CellFocus(uvwRow.Cells("TypeAvance_Id"), "Ce type d'excédent est déjà utilisé par une autre source")
                    Return False
                End If
            Next intCmptDbl

            ' A fresh DataSet for each row, so the "TypeAvanceUtilise" result read at Tables(0)
            ' always belongs to the current row's query.
            dtsCmpt = New DataSet()
            strSQL = "  SELECT EtabConfig_Id "
            strSQL &= " FROM ELRETRA_EtabConfig "
            ' Any ELRETRA_EtabConfig row using this type as EtabConfig_TypeAvanceRappelEncaiss
            ' rejects the grid. A failed query also returns False, after the error message.
            strSQL &= " WHERE EtabConfig_TypeAvanceRappelEncaiss = " & uvwRow.Cells("TypeAvance_Id").Value
            If Not BDD.ExecuteSelect(strSQL, "TypeAvanceUtilise", dtsCmpt, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                If dtsCmpt.Tables(0).Rows.Count > 0 Then
                    grdSource.CellFocus( _
                        uvwRow.Cells("TypeAvance_Id"), _
                        "Ce type d'excédent est déjà utilisé dans la configuration par établissement" _
                        )
                    Return False
                End If
            End If

        Next intCmpt

        Return True

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : IsSourceSupprimable
    '---------------------------------------------------------------------------------------
    Private Function IsSourceSupprimable(ByVal Source_Id As Integer) As Boolean
        ' Returns True only when all three checks find no use of the source; any hit or any query
        ' error returns False. All three queries fill the same DataSet under different table
        ' names, so each result is read by its own name.
        Dim dtsCmpt As New DataSet
        Dim strSQL As String

        'Vérif la source est deja utilisé dans le journal ELRETRA
        strSQL = "  SELECT Count(Journal_Id) "
        ' The join on Compte_Id counts journal lines posted to the source's account. A Count
        ' without GROUP BY always yields one row, so Rows(0) exists even when the count is 0.
        strSQL &= " FROM TSC_Journal "
        strSQL &= "   INNER JOIN ELRETRA_Source ON TSC_Journal.Compte_Id = ELRETRA_Source.Compte_Id"
        strSQL &= " WHERE ELRETRA_Source.Source_Id = " & Source_Id
        If Not BDD.ExecuteSelect(strSQL, "DansJournal", dtsCmpt) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            If dtsCmpt.Tables("DansJournal").Rows(0).Item(0) > 0 Then
                Return False
            End If
        End If

        'Vérif que la source n'est pas attribuée à une subvention
        strSQL = "  SELECT ELRETRA_Subvention.Source_Id As Source_Id "
        ' A row from either side of the UNION means the source is attached to a subvention or set
        ' as EtabConfig_SourceBourse; only the row count is tested.
        strSQL &= " FROM ELRETRA_Subvention "
        strSQL &= " WHERE ELRETRA_Subvention.Source_Id = " & Source_Id
        strSQL &= " UNION "
        strSQL &= " SELECT ELRETRA_EtabConfig.EtabConfig_SourceBourse As Source_Id "
        strSQL &= " FROM ELRETRA_EtabConfig "
        strSQL &= " WHERE ELRETRA_EtabConfig.EtabConfig_SourceBourse = " & Source_Id
        If Not BDD.ExecuteSelect(strSQL, "SourceBourseOuSubvention", dtsCmpt) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            If dtsCmpt.Tables("SourceBourseOuSubvention").Rows.Count > 0 Then
                Return False
            End If
        End If

        'Vérif que la source n'est pas déjà transférée vers DISK TG
        strSQL = "  SELECT TSC_DiskTG.Source_Id As Source_Id "
        ' Any TSC_DiskTG row naming this source blocks deletion.
        strSQL &= " FROM TSC_DiskTG "
        strSQL &= " WHERE TSC_DiskTG.Source_Id = " & Source_Id
        If Not BDD.ExecuteSelect(strSQL, "SourceDiskTGEnAttente", dtsCmpt) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            If dtsCmpt.Tables("SourceDiskTGEnAttente").Rows.Count > 0 Then
                Return False
            End If
        End If

        Return True

    End Function

#End Region

#Region " Type avance "

    '---------------------------------------------------------------------------------------
    ' Procedure : SelectListeTypeAvance
    '---------------------------------------------------------------------------------------
    Private Sub SelectListeTypeAvance()
        Dim strSQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' Compte_Id is selected twice. The copy aliased Compte_Id_Initial keeps the account as
        ' loaded, which UpdateTypeAvance compares with the edited Compte_Id to detect a change.
        ' Rows come back ordered by TypeAvance_Num.
        strSQL = "SELECT TypeAvance_Id, TypeAvance_Num, TypeAvance_Lib, Compte_Id As Compte_Id_Initial, Compte_Id "
        strSQL &= "FROM ELRETRA_TypeAvance "
        strSQL &= "ORDER BY TypeAvance_Num "

        ' BeginUpdate and EndUpdate bracket both the fill and the column setup, so the grid
        ' repaints once, after ModifGridTypeAvance has run.
        grdTypeAvance.BeginUpdate()

        grdTypeAvance.RempliGrid(strSQL, True, False, False, False)

        ' The layout is applied again after every fill, so each reload gets the captions, hidden
        ' columns and account list back.
        Call ModifGridTypeAvance()

        grdTypeAvance.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : ModifGridTypeAvance
    '---------------------------------------------------------------------------------------
    Private Sub ModifGridTypeAvance()

        Dim uvwBand As UltraGridBand
        Dim uvwColumn As UltraGridColumn

        uvwBand = grdTypeAvance.Bands(0)

        For Each uvwColumn In uvwBand.Columns
            ' Captions are looked up as "<form name>.<column key>", for example
            ' "frmELRETRA.TypeAvance_Lib" when the form is named frmELRETRA.
            uvwColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & uvwColumn.Key)
        Next uvwColumn

        ' Both ids stay in the row for the SQL and change detection in UpdateTypeAvance, but are
        ' not displayed.
        uvwBand.Columns("TypeAvance_Id").Hidden = True
        uvwBand.Columns("Compte_Id_Initial").Hidden = True

        uvwBand.Columns("TypeAvance_Lib").MaxLength = 50

        ' The account cell becomes a drop-down limited to ListCompteTypeAvance. Its Value is the
        ' list's data value, which the validation and SQL use, while Text is what is displayed.
        uvwBand.Columns("Compte_Id").ValueList = ListCompteTypeAvance()
        uvwBand.Columns("Compte_Id").Style = ColumnStyle.DropDownList
        uvwBand.Columns("Compte_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        ' These widths are starting sizes; with ResizeAllColumns the grid then scales the visible
        ' columns to fill its width.
        uvwBand.Columns("TypeAvance_Num").Width = 50
        uvwBand.Columns("TypeAvance_Lib").Width = 125
        uvwBand.Columns("Compte_Id").Width = 164

        grdTypeAvance.AutoFitStyle = AutoFitStyle.ResizeAllColumns

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : InsertTypeAvance
    '---------------------------------------------------------------------------------------
    Private Sub InsertTypeAvance()
        ' Treats the last row of grdTypeAvance as the new record and inserts it. It follows the
        ' same Open, transaction, commit, Close and reload order as the update routines.
        Dim strSQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        If Not BDD.Open Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        strSQL = "INSERT INTO ELRETRA_TypeAvance "
        strSQL &= "(TypeAvance_Id, TypeAvance_Lib, Compte_Id, TypeAvance_Num) "
        strSQL &= "VALUES ("
        ' The new id is produced inside the statement by NextId('ELRETRA_TypeAvance'), not read
        ' from the grid.
        strSQL &= "NextId('ELRETRA_TypeAvance'), "
        strSQL &= Convert.ToTxtBDD(grdTypeAvance.Rows(grdTypeAvance.Rows.Count - 1).Cells("TypeAvance_Lib").Value) & ", "
        strSQL &= grdTypeAvance.Rows(grdTypeAvance.Rows.Count - 1).Cells("Compte_Id").Value & ", "
        ' CInt throws on non-numeric text; IsSaisieValideTypeAvance's TryParse check rejects such
        ' positions first.
        strSQL &= CInt(grdTypeAvance.Rows(grdTypeAvance.Rows.Count - 1).Cells("TypeAvance_Num").Value) & " "
        strSQL &= ")"

        If Not BDD.ExecuteInsert(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        ' The new account goes through SetCompteVisibleParEtab(-1, ...) before the commit; a False
        ' result returns without committing.
        If Not SetCompteVisibleParEtab(-1, grdTypeAvance.Rows(grdTypeAvance.Rows.Count - 1).Cells("Compte_Id").Value) Then
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Call SelectListeTypeAvance()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : UpdateTypeAvance
    '---------------------------------------------------------------------------------------
    Private Sub UpdateTypeAvance()
        ' Follows the same flow as UpdateSource, applied to grdTypeAvance: changed rows only, a
        ' link change when the account differs, the UPDATE, SetCompteVisibleParEtab, one commit,
        ' Close and reload. Here BeginTransaction and CommitTransaction are called without an
        ' argument.
        Dim intCmpt As Integer
        Dim intCmptAncienneValeur As Integer
        Dim intCmptNouvelleValeur As Integer
        Dim strSQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        If Not BDD.Open Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        intCmptAncienneValeur = 0
        intCmptNouvelleValeur = 0

        For intCmpt = 0 To grdTypeAvance.Rows.Count - 1
            If grdTypeAvance.Rows(intCmpt).DataChanged Then

                intCmptAncienneValeur = IIf(IsDBNull(grdTypeAvance.Rows(intCmpt).Cells("Compte_Id_Initial").Value), _
                                                 0, grdTypeAvance.Rows(intCmpt).Cells("Compte_Id_Initial").Value)

                ' DBNull accounts become 0 before the comparison. For example, Compte_Id_Initial
                ' DBNull and Compte_Id 12 gives ModifLiaisonCompteELRETRA(0, 12, ...).
                intCmptNouvelleValeur = IIf(IsDBNull(grdTypeAvance.Rows(intCmpt).Cells("Compte_Id").Value), _
                                                 0, grdTypeAvance.Rows(intCmpt).Cells("Compte_Id").Value)

                ' Compares the converted integers, so DBNull on both sides (0 = 0) triggers no
                ' link change.
                If intCmptAncienneValeur <> intCmptNouvelleValeur Then

                    Call ModifLiaisonCompteELRETRA(intCmptAncienneValeur, intCmptNouvelleValeur, "Modif. Compte Type Excédent", 0)

                End If


                ' Example: TypeAvance_Id 4, Compte_Id 12 and position "2" give "... ,Compte_Id =
                ' 12,TypeAvance_Num = 2 WHERE TypeAvance_Id = 4", with the libellé passed through
                ' Convert.ToTxtBDD.
                strSQL = "  UPDATE ELRETRA_TypeAvance "

                strSQL &= " SET "

                strSQL &= " TypeAvance_Lib = " & Convert.ToTxtBDD(grdTypeAvance.Rows(intCmpt).Cells("TypeAvance_Lib").Text)

                strSQL &= ",Compte_Id = " & grdTypeAvance.Rows(intCmpt).Cells("Compte_Id").Value

                strSQL &= ",TypeAvance_Num = " & CInt(grdTypeAvance.Rows(intCmpt).Cells("TypeAvance_Num").Value)

                strSQL &= " WHERE TypeAvance_Id = " & grdTypeAvance.Rows(intCmpt).Cells("TypeAvance_Id").Text

                ' A failed UPDATE returns from inside the loop, before the commit and the reload.
                If Not BDD.ExecuteUpdate(strSQL, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                    Exit Sub
                Else

                    If Not SetCompteVisibleParEtab(-1, grdTypeAvance.Rows(intCmpt).Cells("Compte_Id").Value) Then
                        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                        Exit Sub
                    End If

                End If

            End If

        Next intCmpt

        If Not BDD.CommitTransaction Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Call SelectListeTypeAvance()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : DeleteTypeAvance
    '---------------------------------------------------------------------------------------
    Private Sub DeleteTypeAvance()
        ' Deletes the first selected grdTypeAvance row by TypeAvance_Id and reloads on success. A
        ' selected row is required, and IsTypeAvanceSupprimable is the check for remaining
        ' references.
        Dim strSQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        strSQL = "DELETE "
        strSQL &= "FROM ELRETRA_TypeAvance "
        strSQL &= "WHERE TypeAvance_Id = " & grdTypeAvance.Selected.Rows(0).Cells("TypeAvance_Id").Text & " "

        If Not BDD.ExecuteDelete(strSQL) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Call SelectListeTypeAvance()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : IsSaisieValideTypeAvance
    '---------------------------------------------------------------------------------------
    Private Function IsSaisieValideTypeAvance() As Boolean
        ' Checks every grdTypeAvance row in this order: libellé, account, position present,
        ' position numeric, then duplicates with later rows. The first failure focuses that cell
        ' and returns False. No database query is made, and an empty grid returns True.
        Dim intCmpt As Integer
        Dim intCmptDbl As Integer
        Dim intNum As Integer
        Dim uvwRow As UltraGridRow

        uvwRow = Nothing

        For intCmpt = 0 To grdTypeAvance.Rows.Count - 1

            uvwRow = grdTypeAvance.Rows(intCmpt)

            If uvwRow.Cells("TypeAvance_Lib").Text.Trim = String.Empty Then
                grdTypeAvance.CellFocus(uvwRow.Cells("TypeAvance_Lib"), "Veuillez saisir un libellé")
                Return False
            End If

            If uvwRow.Cells("Compte_Id").Text.Trim = String.Empty Then
                grdTypeAvance.CellFocus(uvwRow.Cells("Compte_Id"), "Veuillez sélectionner un compte")
                Return False
            End If

            If uvwRow.Cells("TypeAvance_Num").Text.Trim = String.Empty Then
                grdTypeAvance.CellFocus(uvwRow.Cells("TypeAvance_Num"), "Veuillez saisir un indice de position")
                Return False
            End If

            ' TryParse on the trimmed text: "2" passes, while "2a" and "2.5" fail.
            If Not Integer.TryParse(uvwRow.Cells("TypeAvance_Num").Text.Trim, intNum) Then
                grdTypeAvance.CellFocus(uvwRow.Cells("TypeAvance_Num"), "Veuillez saisir un indice de position numérique")
                Return False
            End If

            ' Uses the same once-per-pair comparison as the source grid. Positions are compared by
            ' Value, so two rows both at position 2 are rejected on the earlier row.
            For intCmptDbl = intCmpt + 1 To grdTypeAvance.Rows.Count - 1
                If uvwRow.Cells("TypeAvance_Lib").Value = grdTypeAvance.Rows(intCmptDbl).Cells("TypeAvance_Lib").Value Then
                    grdTypeAvance.CellFocus(uvwRow.Cells("TypeAvance_Lib"), "Ce libellé est déjà utilisé par un autre type d'excédent")
                    Return False
                End If
                If uvwRow.Cells("TypeAvance_Num").Value = grdTypeAvance.Rows(intCmptDbl).Cells("TypeAvance_Num").Value Then
                    grdTypeAvance.CellFocus(uvwRow.Cells("TypeAvance_Num"), "Cette indice de position est déjà utilisé par un autre type d'excédent")
                    Return False
                End If
                If uvwRow.Cells("Compte_Id").Value = grdTypeAvance.Rows(intCmptDbl).Cells("Compte_Id").Value Then
                    grdTypeAvance.CellFocus(uvwRow.Cells("Compte_Id"), "Ce compte est déjà utilisé par un autre type d'excédent")
                    Return False
                End If
            Next intCmptDbl

        Next intCmpt

        Return True

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : IsTypeAvanceSupprimable
    '---------------------------------------------------------------------------------------
    Private Function IsTypeAvanceSupprimable(ByVal TypeAvance_Id As Integer) As Boolean
        ' Returns True only when the journal, source or configuration, and DiskTG checks all find
        ' nothing; any hit or query error gives False. All results share one DataSet under
        ' separate table names.
        Dim dtsCmpt As New DataSet
        Dim strSQL As String

        'Vérif le compte Type Avance est deja utilisé dans le journal ELRETRA
        strSQL = "  SELECT Count(Journal_Id) "
        ' Journal lines are matched through the type's Compte_Id; the Count query always returns
        ' one row.
        strSQL &= " FROM TSC_Journal "
        strSQL &= "   INNER JOIN ELRETRA_TypeAvance ON TSC_Journal.Compte_Id = ELRETRA_TypeAvance.Compte_Id"
        strSQL &= " WHERE ELRETRA_TypeAvance.TypeAvance_Id = " & TypeAvance_Id
        If Not BDD.ExecuteSelect(strSQL, "DansJournal", dtsCmpt) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            If dtsCmpt.Tables("DansJournal").Rows(0).Item(0) > 0 Then
                Return False
            End If
        End If

        'Vérif que le type avance n'est pas attribué a un type de bourse ou subventions
        strSQL = "  SELECT ELRETRA_Source.Source_Id As Ligne_Id "
        ' Ligne_Id mixes Source_Id and EtabConfig_Id values from the two sides of the UNION. Only
        ' whether any row exists is tested, so a source or configuration using the type blocks
        ' deletion.
        strSQL &= " FROM ELRETRA_Source "
        strSQL &= " WHERE ELRETRA_Source.TypeAvance_Id = " & TypeAvance_Id
        strSQL &= " UNION "
        strSQL &= " SELECT ELRETRA_EtabConfig.EtabConfig_Id As Ligne_Id "
        strSQL &= " FROM ELRETRA_EtabConfig "
        strSQL &= " WHERE ELRETRA_EtabConfig.EtabConfig_TypeAvanceRappelEncaiss = " & TypeAvance_Id
        If Not BDD.ExecuteSelect(strSQL, "TypeAvanceBourseOuSubvention", dtsCmpt) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            If dtsCmpt.Tables("TypeAvanceBourseOuSubvention").Rows.Count > 0 Then
                Return False
            End If
        End If

        'Vérif que le type avance n'est pas déjà transféré vers DISK TG
        strSQL = "  SELECT TSC_DiskTG.TypeAvance_Id As TypeAvance_Id "
        ' Any TSC_DiskTG row for this type blocks deletion.
        strSQL &= " FROM TSC_DiskTG "
        strSQL &= " WHERE TSC_DiskTG.TypeAvance_Id = " & TypeAvance_Id
        If Not BDD.ExecuteSelect(strSQL, "TypeAvanceDiskTGEnAttente", dtsCmpt) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            If dtsCmpt.Tables("TypeAvanceDiskTGEnAttente").Rows.Count > 0 Then
                Return False
            End If
        End If

        Return True

    End Function

#End Region


End Class
