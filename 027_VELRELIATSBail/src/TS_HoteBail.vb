' Shows and edits the fees retained on a host's lease deposits, in a two-level grid where each
' parent row is a lease and its deposit, and the child rows are that deposit's retained fees.
' ChargeBail is the entry point: it fills the article dropdown and then reloads the grid from the
' database for Hote_Id. The Modifier button adds a blank trailing row under each deposit that is
' cashed and not returned. Typing into that blank row turns it into a real row and appends a new
' blank one, and every edit records the deposit id in lstCaution_Id. The Valider button checks the
' rows, then deletes and reinserts all fees of each recorded deposit in one transaction and
' reloads the grid.
Imports VELRELIA.[Global].Variables
Imports VELRELIA.Validation
Imports VELRELIA.Validation.Validate
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Environnement
Imports VELRELIA.Environnement.Environnement
Imports VELRELIA.[Global]
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Graphisme
Imports VELRELIA.ControlsLook
Imports Infragistics.Win

Public Class TS_HoteBail

    Private _Hote_Id As Integer
    Private _Hote_Fiche_Bloque As Boolean

    ''' <summary>
    ''' Resource set for the headers of both grids, read with keys of the form "TS_HoteBail."
    ''' followed by the column key.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSBail", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Deposit ids whose fee rows must be rewritten on save, with no duplicates (see
    ''' MemoCautionId). It is emptied when editing starts and after a save.
    ''' </summary>
    Private lstCaution_Id As New ArrayList
    ''' <summary>
    ''' Article list bound as the ValueList of the fee label column. Its rows are loaded by
    ''' SelectListeArticle.
    ''' </summary>
    Private uddArticle As New UltraWinGrid.UltraDropDown


#Region "PROPRIETES"
    ' ID de l'hote
    Public Property Hote_Id() As Integer
        Get
            ' Every query in this control filters on this id, so it must be set before ChargeBail
            ' is called.
            Return _Hote_Id
        End Get
        Set(ByVal Valeur As Integer)
            _Hote_Id = Valeur
        End Set
    End Property

    ' true si la fiche de l'hote est bloque
    Public Property Hote_Fiche_Bloque() As Boolean
        Get
            Return _Hote_Fiche_Bloque
        End Get
        Set(ByVal Valeur As Boolean)
            _Hote_Fiche_Bloque = Valeur
        End Set
    End Property
#End Region

#Region "EVENEMENTS"
    ' true si mode modification sur les baux
    Public Event ModeSaisieChanged(ByVal Saisie As Boolean)
#End Region


#Region "CONTROLES"
    Private Sub TS_HoteBail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The handler is attached only at run time, so the designer never runs the selection
        ' logic.
        If Me.DesignMode = False Then
            AddHandler uddArticle.RowSelected, AddressOf uddArticle_RowSelected
        End If
    End Sub
#End Region


#Region "Gestion des evenements de la grille (degradation)"
    Private Sub grdDegradation_BeforeCellActivate(ByVal sender As Object, ByVal e As UltraWinGrid.CancelableCellEventArgs) Handles grdDegradation.BeforeCellActivate
        ' Only child (fee) cells can be edited, and only when the parent deposit is cashed and not
        ' yet returned. For example, a deposit with Caution_Encaisse true and Caution_Rendue true
        ' blocks all of its fee cells.
        If e.Cell.Band.Index = 0 Then
            ' on ne peut pas editer une cellule du parent
            e.Cancel = True
        ElseIf CBool(Not e.Cell.Row.ParentRow.Cells.Item("Caution_Encaisse").Value) Then
            ' si la caution n'est pas encaisse on ne peut pas editer la degradation
            e.Cancel = True
        ElseIf CBool(e.Cell.Row.ParentRow.Cells.Item("Caution_Rendue").Value) Then
            ' si la caution est rendue on ne peut pas editer la degradation
            e.Cancel = True
        End If
    End Sub

    Private Sub grdDegradation_CellChange(ByVal sender As Object, ByVal e As UltraWinGrid.CellEventArgs) Handles grdDegradation.CellChange
        ' Typing in any cell of the last child row, which is the blank placeholder, except the
        ' delete column, turns that row into a real row and appends a new placeholder below it.
        If e.Cell.Row.Index = e.Cell.Row.ParentRow.ChildBands(0).Rows.Count - 1 AndAlso _
        e.Cell.Column.Key.ToUpper <> "Degradation_Suppr".ToUpper Then
            Dim selstart As Integer = -1
            ' The caret position is saved before AddLigne, because adding and committing the new
            ' row moves the active row.
            selstart = e.Cell.SelStart

            ' On rajoute une ligne
            AddLigne(e.Cell.Row)

            ' The cell is reactivated and put back in edit mode with the caret restored, so typing
            ' carries on in the same cell without a break.
            e.Cell.Activate()
            grdDegradation.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)

            e.Cell.SelStart = selstart
        End If
    End Sub

    Private Sub grdDegradation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdDegradation.KeyPress
        If grdDegradation.ActiveCell Is Nothing Then Exit Sub
        ' The amount cell takes digits and at most one decimal separator. Both '.' and ',' count
        ' as a separator already present.
        If grdDegradation.ActiveCell.Column.Key.ToLower = "FraisRetenus_Mnt".ToLower Then
            If e.KeyChar = "." Or e.KeyChar = "," Then
                If grdDegradation.ActiveCell.Text.IndexOf(".") = -1 And grdDegradation.ActiveCell.Text.IndexOf(",") = -1 Then
                    ' The typed '.' or ',' is replaced with the value GetDecimalSeparator returns.
                    ' For example, "12" followed by "," gives "12" plus that separator, and a
                    ' later "." is swallowed.
                    e.KeyChar = GetDecimalSeparator
                Else
                    e.Handled = True
                End If
            ElseIf Asc(e.KeyChar) <> Asc(vbBack) Then
                If Not IsValidKey(CShort(Asc(e.KeyChar)), VELRELIA.Validation.Validate.TypeSaise.Nombre) Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub grdDegradation_AfterCellUpdate(ByVal sender As Object, ByVal e As UltraWinGrid.CellEventArgs) Handles grdDegradation.AfterCellUpdate
        ' In edit mode, any cell change marks its deposit for rewriting. This includes values set
        ' by code, such as the Caution_Id of new rows. A child cell takes the id from its parent
        ' row, and a parent cell takes it from its own row.
        If grdDegradation.ModeEdit = ModeEdit.Modification Then
            Dim Caution_Id As Integer = -1

            If e.Cell.Row.HasParent() Then
                Caution_Id = CInt(e.Cell.Row.ParentRow.Cells("Caution_Id").Value)
            Else
                Caution_Id = CInt(e.Cell.Row.Cells("Caution_Id").Value)
            End If

            MemoCautionId(Caution_Id)
        End If
    End Sub

    Private Sub grdDegradation_ClickCellButton(ByVal sender As Object, ByVal e As UltraWinGrid.CellEventArgs) Handles grdDegradation.ClickCellButton
        Try

            ' A row is deleted only if its deposit has more than one child row, so the trailing
            ' placeholder always stays. Nothing is deleted in consultation mode.
            If e.Cell.Row.ParentRow.ChildBands(0).Rows.Count > 1 AndAlso _
            grdDegradation.ModeEdit <> ModeEdit.Consultation Then
                ' The row is removed from the bound DataTable, found by its FraisRetenus_Id, and
                ' not from the grid itself. The deposit is then marked so the removal reaches the
                ' database on save.
                Dim aRowSelect As DataRow() = CType(grdDegradation.DataSource, DataSet).Tables("Degradation").Select("FraisRetenus_Id = " & e.Cell.Row.Cells("FraisRetenus_Id").Value)
                If aRowSelect.Length > 0 Then
                    CType(grdDegradation.DataSource, DataSet).Tables("Degradation").Rows.Remove(aRowSelect(0))
                    MemoCautionId(CInt(e.Cell.Row.ParentRow.Cells("Caution_Id").Value))
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub uddArticle_RowSelected(ByVal sender As Object, ByVal e As UltraWinGrid.RowSelectedEventArgs)
        ' Choosing an article copies its designation and amount into the active fee row. The
        ' amount is already divided by 100, as in SelectListeArticle.
        If e.Row Is Nothing Then Exit Sub

        grdDegradation.ActiveRow.Cells("FraisRetenus_Lib").Value = e.Row.Cells("ArticleFacture_Designation").Value
        grdDegradation.ActiveRow.Cells("FraisRetenus_Mnt").Value = e.Row.Cells("ArticleFacture_Mnt").Value
    End Sub
#End Region

#Region "BOUTONS DEGRADATION"
    Private Sub BoutonsDegradation_ModifierClick() Handles BoutonsDegradation.ModifierClick
        Dim activeRowDegradation As UltraWinGrid.UltraGridRow

        ' The edit mode is set before rows are added, so the cell assignments below go through
        ' MemoCautionId. This is why the list is cleared after the loop.
        Me.grdDegradation.ModeEdit = ModeEdit.Modification

        ' on memorise la ligne selectionnee pour la reselectionne a la fin
        activeRowDegradation = Me.grdDegradation.ActiveRow

        grdDegradation.BeginUpdate()

        For Each [each] As UltraWinGrid.UltraGridRow In Me.grdDegradation.Rows
            ' The skip rule matches BeforeCellActivate: a deposit gets no placeholder row unless
            ' it is cashed and not returned.
            If CBool([each].Cells("Caution_Encaisse").Value) = False OrElse _
            CBool(Not [each].Cells("Caution_Rendue").Value) = False Then
                ' on ne peut pas ajouter de degradation sur la caution si elle n'a pas ete encaisse ou si elle a ete rendue
                Continue For
            End If

            If [each].HasChild Then
                Dim Expanded As Boolean = [each].Expanded
                ' la ligne parent a des enfants
                ' on active la premiere ligne enfant pour pouvoir ajouter une ligne avec le shortcut CTRL+G
                [each].ChildBands.Item(0).Rows(0).Activate()
                ' ChangeButtonSupp is False because the existing rows already carry their "X"
                ' delete button from ModifGridDegradation.
                AddLigne([each].ChildBands.Item(0).Rows(0), False)
                [each].Expanded = Expanded
            Else
                ' la ligne parent n'a pas d'enfant
                ' on rajoute une ligne enfant
                Dim newRow As UltraWinGrid.UltraGridRow
                ' A deposit without fees gets a single placeholder row. Its Caution_Id ties it to
                ' the parent through the "rel" relation, and its empty Degradation_Suppr keeps it
                ' out of validation.
                newRow = Me.grdDegradation.Bands.Item(1).AddNew()
                newRow.Cells("Caution_Id").Value = [each].Cells("Caution_Id").Value
                Me.grdDegradation.UpdateData()
            End If
        Next

        ' Drops the ids that the placeholder rows recorded above, so only deposits the user
        ' actually edits are rewritten on save.
        Me.lstCaution_Id.Clear()
        Me.grdDegradation.ActiveRow = activeRowDegradation

        grdDegradation.EndUpdate()

        ' Passing True on entering edit mode and False on leaving it is how every caller in this
        ' control uses ValideControlBail.
        ValideControlBail(True)
    End Sub

    Private Sub BoutonsDegradation_ValiderClick() Handles BoutonsDegradation.ValiderClick
        ' Rows are collapsed and saved only when every real row is complete. Otherwise the
        ' button's Cancel flag is set and the grid stays in Modification mode.
        If IsSaisieValideDegradation() = True Then
            Me.grdDegradation.CollapseRow()
            UpdateDegradation()
            Me.grdDegradation.ModeEdit = ModeEdit.Consultation
            ValideControlBail(False)
        Else
            Me.BoutonsDegradation.Cancel = True
        End If
    End Sub

    Private Sub BoutonsDegradation_AnnulerClick() Handles BoutonsDegradation.AnnulerClick
        Me.grdDegradation.ModeEdit = ModeEdit.Consultation

        ' Hides the delete column that AddLigne showed, then reloads from the database, which
        ' discards all grid edits.
        Me.grdDegradation.Bands(1).Columns("Degradation_Suppr").Hidden = True

        SelectListeDegradation()
        ValideControlBail(False)
    End Sub

    ''' <summary>
    ''' Loads the host's leases and deposits into table "Bail" and their retained fees into table
    ''' "Degradation" of one DataSet, then binds it to the grid. An error message is shown if either
    ''' query fails, and the grid is then left unbound.
    ''' </summary>
    Private Sub SelectListeDegradation()
        Dim data As New DataSet

        Cursor.Current = Curseur(Curseurs.attendre)

        'selection de la table parent
        Dim Requete As String = "SELECT BAI_HoteBail.Bail_Id, BAI_Bail.Bail_Lib, "
        Requete += vbTab & "TSC_Caution.Caution_Id, TSC_Caution.Caution_Encaisse, TSC_Caution.Caution_Rendue "
        Requete += "FROM BAI_HoteBail "
        Requete += vbTab & "INNER JOIN BAI_Bail ON BAI_HoteBail.Bail_Id = BAI_Bail.Bail_Id "
        Requete += vbTab & "INNER JOIN TSC_Caution ON BAI_HoteBail.Caution_Id = TSC_Caution.Caution_Id "
        Requete += "WHERE BAI_HoteBail.Hote_Id = " & _Hote_Id & " "

        If BDD.ExecuteSelect(Requete, "Bail", data) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'selection de la table enfant
            Requete = "SELECT BAI_FraisRetenus.FraisRetenus_Id, BAI_FraisRetenus.FraisRetenus_Lib, "
            ' Amounts are stored as integers and divided by 100 here. For example, a stored 1250
            ' is shown as 12.5.
            Requete += vbTab & "FLOAT4(BAI_FraisRetenus.FraisRetenus_Mnt) / 100 AS FraisRetenus_Mnt, BAI_FraisRetenus.FraisRetenus_Date, "
            Requete += vbTab & "BAI_FraisRetenus.Caution_Id "
            Requete += "FROM BAI_FraisRetenus "
            Requete += "WHERE BAI_FraisRetenus.Hote_Id = " & _Hote_Id & " "

            If BDD.ExecuteSelect(Requete, "Degradation", data) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Dim ColP As DataColumn = data.Tables("Bail").Columns("Caution_Id")
                Dim ColE As DataColumn = data.Tables("Degradation").Columns("Caution_Id")

                ' Creating the relation
                Dim relCustOrders As New DataRelation("rel", ColP, ColE, False)
                ' The relation is created without constraints (False), so the DataSet does not
                ' enforce a key on Caution_Id. It drives the parent and child bands of the grid.
                data.Relations.Add(relCustOrders)

                grdDegradation.BeginUpdate()

                grdDegradation.DataSource = data
                grdDegradation.DataBind()

                ModifGridDegradation()

                grdDegradation.EndUpdate()

                ' The Modifier button is available only when the host has at least one lease.
                BoutonsDegradation.Modification = grdDegradation.Rows.Count > 0
            End If
        End If

        Cursor.Current = Curseur(Curseurs.normal)
    End Sub

    ''' <summary>
    ''' Sets up both bands after each bind: header captions from resources, hidden id columns,
    ''' editors and masks, two image columns for the cashed and returned flags, and the delete
    ''' button column.
    ''' </summary>
    Private Sub ModifGridDegradation()
        Dim ParentBand As UltraWinGrid.UltraGridBand = grdDegradation.Bands(0)
        Dim ChildBand As UltraWinGrid.UltraGridBand = grdDegradation.Bands(1)
        ' Runs on every reload. The unbound columns added below would already exist, so they are
        ' removed first.
        ParentBand.Columns.ClearUnbound()
        ChildBand.Columns.ClearUnbound()

        'Gestion des libelles des entetes
        For Each Column As UltraWinGrid.UltraGridColumn In ParentBand.Columns
            Column.Header.Caption = rmLibelle.GetString("TS_HoteBail." & Column.Key)
        Next
        For Each Column As UltraWinGrid.UltraGridColumn In ChildBand.Columns
            Column.Header.Caption = rmLibelle.GetString("TS_HoteBail." & Column.Key)
        Next
        'on cache la colonne bail_id et caution_id
        ParentBand.Columns("Bail_Id").Hidden = True
        ParentBand.Columns("Caution_Id").Hidden = True
        ChildBand.Columns("Caution_Id").Hidden = True
        ChildBand.Columns("FraisRetenus_Id").Hidden = True

        ''''''''''''''''''''''''''''''
        ' Parametrage des colonnes ' 
        ''''''''''''''''''''''''''''''
        'Parametrage de la colonne frais retenu lib
        ChildBand.Columns("FraisRetenus_Lib").ValueList = uddArticle
        ' The label column drops down the article list but keeps DropDown style, so free text can
        ' still be typed. Its text is capped at 30 characters below.
        ChildBand.Columns("FraisRetenus_Lib").Style = UltraWinGrid.ColumnStyle.DropDown
        ChildBand.Columns("FraisRetenus_Lib").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        'Parametrage de la colonne frais retenu Date
        ChildBand.Columns("FraisRetenus_Date").Style = UltraWinGrid.ColumnStyle.DropDownCalendar
        ChildBand.Columns("FraisRetenus_Date").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ChildBand.Columns("FraisRetenus_Date").MaskInput = "dd/mm/yy"
        ChildBand.Columns("FraisRetenus_Date").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        ChildBand.Columns("FraisRetenus_Date").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        'Parametrage de la colonne frais retenu mnt
        ChildBand.Columns("FraisRetenus_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ' The mask allows three integer digits and two decimals, so the largest amount that can be
        ' entered is 999.99.
        ChildBand.Columns("FraisRetenus_Mnt").MaskInput = "nnn.nn"

        ChildBand.Columns("FraisRetenus_Lib").MaxLength = 30

        '4. Creation de la colonne vide (encaisse)
        Dim col As String = "caution_encaisse_img"
        Dim titre As String = rmLibelle.GetString("TS_HoteBail." & col)

        ' Image column that shows ok2.gif when the deposit is cashed. The raw boolean column is
        ' hidden and is read only by code.
        ParentBand.Columns.Add(col, titre)
        ParentBand.Columns(col).DataType = GetType(System.Byte())
        ParentBand.Columns(col).Width = 30
        ParentBand.Columns(col).Editor = New Infragistics.Win.EmbeddableImageRenderer

        ParentBand.Columns("caution_encaisse").Hidden = True

        '5. Creation de la colonne vide (rendue)
        col = "caution_rendue_img"
        titre = rmLibelle.GetString("TS_HoteBail." & col)

        ParentBand.Columns.Add(col, titre)
        ParentBand.Columns(col).DataType = GetType(System.Byte())
        ParentBand.Columns(col).Width = 30
        ParentBand.Columns(col).Editor = New Infragistics.Win.EmbeddableImageRenderer

        ParentBand.Columns("caution_rendue").Hidden = True

        'Creation de la colonne vide (suppr)
        ChildBand.Columns.Add("Degradation_Suppr", "")
        ChildBand.Columns("Degradation_Suppr").Width = 30
        ChildBand.Columns("Degradation_Suppr").DataType = GetType(String)
        ChildBand.Columns("Degradation_Suppr").Style = UltraWinGrid.ColumnStyle.Button
        ChildBand.Columns("Degradation_Suppr").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
        ChildBand.Columns("Degradation_Suppr").CellButtonAppearance.ForeColor = Color.Red
        ChildBand.Columns("Degradation_Suppr").CellButtonAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        ChildBand.Columns("Degradation_Suppr").CellButtonAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        ChildBand.Columns("Degradation_Suppr").CellButtonAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        ' The delete column stays hidden until AddLigne shows it in edit mode.
        ChildBand.Columns("Degradation_Suppr").Hidden = True

        '6. Mettre les images dans les colonnes
        For Each ParentRow As UltraWinGrid.UltraGridRow In grdDegradation.Rows
            col = "caution_encaisse_img"

            ' When the flag is false, the image cell is set to DBNull, so it stays empty.
            If CBool(ParentRow.Cells("caution_encaisse").Value) = True Then
                ParentRow.Cells.Item(col).Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                ParentRow.Cells.Item(col).Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                grdDegradation.InsertCellImage(ParentRow.Cells.Item(col), VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                ParentRow.Cells.Item(col).Value = DBNull.Value
            End If

            col = "caution_rendue_img"
            If CBool(ParentRow.Cells("caution_rendue").Value) = True Then
                ParentRow.Cells.Item(col).Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                ParentRow.Cells.Item(col).Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                grdDegradation.InsertCellImage(ParentRow.Cells.Item(col), VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                ParentRow.Cells.Item(col).Value = DBNull.Value
            End If

            For Each ChildRow As UltraWinGrid.UltraGridRow In ParentRow.ChildBands(0).Rows
                ' Every loaded fee row gets "X". This non-empty text marks it as a real row for
                ' IsSaisieValideDegradation and shows as the delete button.
                ChildRow.Cells.Item("Degradation_Suppr").Value = "X"
            Next

        Next

        ' on mets la colonne de suppression a la fin de la grille
        ChildBand.Columns.Item("Degradation_Suppr").Header.VisiblePosition = ChildBand.Columns.Count - 1
        ' Widths are fitted after the delete column is moved to the last position. UpdateData then
        ' commits the values set above to the data source.
        grdDegradation.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdDegradation.UpdateData()
    End Sub

    ''' <summary>
    ''' Overload used while typing: it also turns the previous row into a real row with a delete
    ''' button.
    ''' </summary>
    Private Sub AddLigne(ByVal ActiveRowPrix As UltraWinGrid.UltraGridRow)
        AddLigne(ActiveRowPrix, True)
    End Sub

    Private Sub AddLigne(ByVal ActiveRow As UltraWinGrid.UltraGridRow, ByVal ChangeButtonSupp As Boolean)
        Try
            ' Reads the Caution_Id from ActiveRow's parent, so ActiveRow must be a child row. Any
            ' exception is shown in a message box, and no row is then added.
            Dim Caution_Id As Integer = CInt(ActiveRow.ParentRow.Cells("Caution_Id").Value)

            ' On rajoute une ligne
            Dim newRow As UltraWinGrid.UltraGridRow = ActiveRow.Band.AddNew()

            newRow.Cells("Caution_Id").Value = Caution_Id
            ' The new row is the placeholder: its delete cell is a plain edit cell with empty
            ' text, so it has no button and is skipped by validation and by the save.
            newRow.Cells("Degradation_Suppr").Style = UltraWinGrid.ColumnStyle.Edit

            ' When ChangeButtonSupp is True, the row the user typed into gets "X" and a button,
            ' which makes it a real, deletable row.
            If ChangeButtonSupp Then
                ActiveRow.Cells("Degradation_Suppr").Value = "X"
                ActiveRow.Cells("Degradation_Suppr").Style = UltraWinGrid.ColumnStyle.Button
            End If

            ' The delete column is shown as soon as any row is added in edit mode.
            grdDegradation.Bands(1).Columns("Degradation_Suppr").Hidden = False
            grdDegradation.UpdateData()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub MemoCautionId(ByVal Caution_Id As Integer)
        ' Ids are recorded only in Modification mode and never for -1. A repeated id is ignored,
        ' so each deposit is rewritten once.
        If grdDegradation.ModeEdit = ModeEdit.Modification AndAlso Caution_Id <> -1 Then
            ' Si le caution_id n'est pas encore dans la liste
            If lstCaution_Id.IndexOf(Caution_Id) = -1 Then
                ' On rajoute le caution_id ds la liste
                lstCaution_Id.Add(Caution_Id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks every real child row, found by the non-empty text of its delete column. On the first
    ''' row with an empty label, amount or date, checked in that order, it activates that cell and
    ''' returns False.
    ''' </summary>
    Private Function IsSaisieValideDegradation() As Boolean
        Dim nb As Integer = 0

        For Each rowParent As UltraWinGrid.UltraGridRow In Me.grdDegradation.Rows
            For Each rowChild As UltraWinGrid.UltraGridRow In rowParent.ChildBands(0).Rows

                ' on teste la validite des ligne partiquement effacee
                If rowChild.Cells("Degradation_Suppr").Text <> String.Empty Then

                    If rowChild.Cells("FraisRetenus_Lib").Text.Trim.Equals(String.Empty) Then
                        rowChild.Cells("FraisRetenus_Lib").Activated = True
                        Return False
                    End If

                    If rowChild.Cells("FraisRetenus_Mnt").Text.Trim.Equals(String.Empty) Then
                        rowChild.Cells("FraisRetenus_Mnt").Activated = True
                        Return False
                    End If

                    If rowChild.Cells("FraisRetenus_Date").Text.Trim.Equals(String.Empty) Then
                        rowChild.Cells("FraisRetenus_Date").Activated = True
                        Return False
                    End If
                End If

            Next
        Next

        Return True
    End Function

    ''' <summary>
    ''' Saves by full replacement inside one transaction: for each marked deposit it deletes all of
    ''' the host's fees for that deposit, then inserts the current grid rows.
    ''' </summary>
    Private Sub UpdateDegradation()
        Dim Requete As String = ""
        Dim Caution_Id As Integer
        Dim rowParent As UltraWinGrid.UltraGridRow
        Dim rowChild As UltraWinGrid.UltraGridRow

        Cursor.Current = Curseur(Curseurs.attendre)

        If BDD.Open = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf BDD.BeginTransaction = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each rowParent In Me.grdDegradation.Rows
                Caution_Id = CInt(rowParent.Cells("Caution_Id").Value)

                ' Deposits that are not marked are left unchanged in the database.
                If Me.lstCaution_Id.IndexOf(Caution_Id) <> -1 Then
                    ' On delete tous les enfants
                    Requete = "DELETE "
                    Requete += "FROM BAI_FraisRetenus "
                    Requete += "WHERE Hote_Id = " & _Hote_Id & " "
                    Requete += vbTab & "AND Caution_Id = " & Caution_Id & " "

                    ' On any failed statement, the error is shown and control jumps to Fin. This
                    ' bypasses clearing the list, the commit and the reload.
                    If BDD.ExecuteDelete(Requete, False) = False Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If

                    For Each rowChild In rowParent.ChildBands(0).Rows

                        ' The last child row of each deposit is the placeholder and is never
                        ' inserted. For example, with three child rows, only index 0 and 1 are
                        ' written.
                        If rowChild.Index < rowParent.ChildBands(0).Rows.Count - 1 Then
                            ' On insert la ligne uniquement si elle ne contient pas le bouton pour rajouter une ligne
                            Requete = "INSERT INTO BAI_FraisRetenus "
                            Requete += "(FraisRetenus_Id, Caution_Id, Hote_Id, FraisRetenus_Lib, FraisRetenus_Mnt, FraisRetenus_Date) "
                            Requete += "VALUES ("
                            ' A new id is taken from NextId on every insert, so a saved fee gets a
                            ' new FraisRetenus_Id each time its deposit is rewritten.
                            Requete += vbTab & "NextId('BAI_FraisRetenus'), "
                            Requete += Caution_Id & ", "
                            Requete += _Hote_Id & ", "
                            Requete += ToTxtBDD(rowChild.Cells("FraisRetenus_Lib").Text) & ", "
                            ' The amount text is converted back to the stored integer form by
                            ' AmountToInteger, the reverse of the division by 100 used when
                            ' reading.
                            Requete += AmountToInteger(rowChild.Cells("FraisRetenus_Mnt").Text) & ", "
                            Requete += ToDateBDD(rowChild.Cells("FraisRetenus_Date").Text) & " "
                            Requete += ")"

                            If BDD.ExecuteInsert(Requete, False) = False Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo Fin
                            End If
                        End If

                    Next
                End If

            Next

            ' The list is cleared once every marked deposit is written, before the commit.
            Me.lstCaution_Id.Clear()

            If BDD.CommitTransaction = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf BDD.Close = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Reloading after a successful commit and close rebuilds the grid with the new ids
                ' and the "X" markers.
                SelectListeDegradation()
            End If
        End If

' Every path through the method reaches this label, which only restores the cursor.
Fin:
        ' Remis le curseur par défaut avant de quitter.
        Cursor.Current = Curseur(Curseurs.normal)
    End Sub

    ''' <summary>
    ''' Loads the billing articles, sorted by designation, into the dropdown. If the query fails,
    ''' the dropdown keeps its previous data.
    ''' </summary>
    Private Sub SelectListeArticle()
        Dim data As New DataSet

        ' The amount is divided by 100, like FraisRetenus_Mnt, so it can be copied straight into
        ' the fee amount cell.
        Dim requete As String = "SELECT ArticleFacture_Designation, FLOAT4(ArticleFacture_Mnt) / 100 AS ArticleFacture_Mnt "
        requete += "FROM BAI_ArticleFacture "
        requete += "ORDER BY ArticleFacture_Designation "

        If BDD.ExecuteSelect(requete, "Article", data) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        uddArticle.DataSource = data.Tables(0)

        ModifComboArticle()
    End Sub

    Private Sub ModifComboArticle()
        Dim band As UltraWinGrid.UltraGridBand = uddArticle.DisplayLayout.Bands(0)
        'Gestion des libelles des entetes
        For Each Column As UltraWinGrid.UltraGridColumn In band.Columns
            ' Headers use the same "TS_HoteBail." key scheme as the main grid. The resource is
            ' read with GetObject and converted to text.
            Column.Header.Caption = CStr(rmLibelle.GetObject("TS_HoteBail." & Column.Key))
        Next

        band.Columns("ArticleFacture_Designation").Width = 200
        band.Columns("ArticleFacture_Mnt").Width = 50

        uddArticle.MaxDropDownItems = 30

        Dim tmp As New VELRELIA.ControlsLook.TS_Grid
        ' A temporary TS_Grid supplies only its header appearance, so the dropdown headers look
        ' like the grids'.
        uddArticle.DisplayLayout.Override.HeaderAppearance = tmp.HeaderAppearance

        ' Value and display are both the designation, so the label cell stores the designation
        ' text itself.
        uddArticle.ValueMember = "ArticleFacture_Designation"
        uddArticle.DisplayMember = "ArticleFacture_Designation"
    End Sub

    Public Sub ChargeBail()
        ' The articles are loaded before the grid is rebuilt, so the label column's ValueList
        ' already has rows when ModifGridDegradation binds it.
        SelectListeArticle()
        SelectListeDegradation()
        ValideControlBail(False)
    End Sub
#End Region

End Class
