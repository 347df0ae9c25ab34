' Shows the key loans held by one host in a grid and lets the user add, change or delete them. A
' caller sets Hote_Id, and optionally Clef_Id to preselect a row, before the form loads. Load puts
' the grid in read mode and calls SelectListeClef, which queries the loans, formats the grid
' through ModifGridClef and turns the edit buttons on or off. The edit-detail button control
' drives the modes: Ajouter and Modifier disable Fermer and raise ModeSaisieChanged(True), Valider
' checks the dates and then writes, and Annuler reloads from the database.
#Region " Imports "

Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Ressources
Imports VELRELIA.Database
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Conversion


Imports VELRELIA.Global.Controls

#End Region

Public Class frmDetailPrets


#Region "Déclaration des variables"

    ''' <summary>
    ''' Column captions come from this resource set, looked up in ModifGridClef as "frmClef." plus
    ''' the column key. A missing resource key returns Nothing, which leaves that caption empty.
    ''' </summary>
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSClef", GetType(Ressources.Ressources).Assembly)

#End Region

#Region "Déclaration des propriétés"

    ''' <summary>
    ''' Key whose row is highlighted the next time the list loads, with -1 meaning none.
    ''' SelectListeClef resets it to -1 after one use, so later reloads fall back to the default
    ''' first-row selection.
    ''' </summary>
    Private _Clef_Id As Integer = -1
    Public Property Clef_Id() As Integer
        Get
            Return _Clef_Id
        End Get
        Set(ByVal value As Integer)
            _Clef_Id = value
        End Set
    End Property

    ''' <summary>
    ''' Host whose loans are shown. It is concatenated into every query on this form, so it must be
    ''' set before Load.
    ''' </summary>
    Private _Hote_Id As Integer = -1
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
    End Property


    ''' <summary>
    ''' Reads and writes the label itself rather than a field, so the displayed name and the
    ''' property always agree.
    ''' </summary>
    Public Property NomPrenom() As String
        Get
            Return lblNom.Text
        End Get
        Set(ByVal value As String)
            lblNom.Text = value
        End Set
    End Property


#End Region

#Region "Déclaration des événements"

    ''' <summary>
    ''' Raised with True when an add or a modify starts and with False when it is validated or
    ''' cancelled. This lets the owner follow the form's entry state.
    ''' </summary>
    Public Event ModeSaisieChanged(ByVal Saisie As Boolean)

#End Region


#Region "Manip fiche"

    ''' <summary>
    ''' The modes are set before the load, so the grid fills in read mode.
    ''' </summary>
    Private Sub frmDetailPrets_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        BoutonsDetailPrets.AccesBoutons(Droit.Modifier)
        BoutonsDetailPrets.ModeEdit = ModeEdit.Lecture
        grdClef.ModeEdit = ModeEdit.Lecture
        SelectListeClef()
    End Sub

    ''' <summary>
    ''' cmdFermer is disabled exactly while an add or a modify is in progress, so its Enabled state
    ''' serves as the mode test. Escape closes the form in read mode and cancels the edit otherwise.
    ''' </summary>
    Private Sub frmDetailPrets_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                If cmdFermer.Enabled Then
                    Me.Close()
                Else
                    ' Les autres actions sont gérées par les boutons edit-detail
                    BoutonsDetailPrets.PerformAnnulerClick()
                End If
        End Select
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

#End Region

#Region "Boutons Detail Prets"

    Private Sub BoutonsDetailPrets_AjouterClick() Handles BoutonsDetailPrets.AjouterClick
        grdClef.ModeEdit = ModeEdit.Ajout
        cmdFermer.Enabled = False
        RaiseEvent ModeSaisieChanged(True)
        ' The new row is appended last, which is why Rows.Count - 1 addresses it below. Its start
        ' date defaults to now.
        grdClef.Bands(0).AddNew()
        grdClef.Rows(grdClef.Rows.Count - 1).Cells("Pret_Debut").Value = Date.Now.ToString
        ' This per-cell list overrides the column-wide list from ModifGridClef for the new row
        ' only. The new row can pick only families still available to this host, while existing
        ' rows keep showing every family label.
        grdClef.Rows(grdClef.Rows.Count - 1).Cells("FamilleClef_Id").ValueList = ListFamilleDispo()
        grdClef.Rows(grdClef.Rows.Count - 1).Cells("FamilleClef_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        grdClef.Rows(grdClef.Rows.Count - 1).Cells("Pret_Debut").Value = Date.Now.ToString
        grdClef.CellFocus(grdClef.Rows.Count - 1, "Pret_Fin")
    End Sub
    Private Sub BoutonsDetailPrets_ModifierClick() Handles BoutonsDetailPrets.ModifierClick
        grdClef.ModeEdit = ModeEdit.Modification
        ' Focus goes to Pret_Debut of the first selected row. With nothing selected the grid only
        ' switches mode.
        If grdClef.Selected.Rows.Count > 0 Then
            grdClef.CellFocus(grdClef.Selected.Rows.Item(0).Index, "Pret_Debut")
        End If
        cmdFermer.Enabled = False
        RaiseEvent ModeSaisieChanged(True)
    End Sub
    Private Sub BoutonsDetailPrets_SupprimerClick() Handles BoutonsDetailPrets.SupprimerClick
        If grdClef.Selected.Rows.Count > 0 Then
            Dim msg As String
            ' A single row gets a confirmation that names its key family, and several rows get a
            ' generic warning.
            If grdClef.Selected.Rows.Count = 1 Then
                msg = "Etes-vous sûr de vouloir supprimer le prêt de la clé "
                msg += grdClef.Selected.Rows.Item(0).Cells("FamilleClef_Id").Text & " ?"
            Else
                msg = "Suppression de plusieurs clés en une fois."
            End If

            If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                ' DeleteDetailPret builds its condition from the first selected row.
                DeleteDetailPret()
            End If
        Else
            MessageBox.Show("Aucun enregistrement n'est sélectionné", Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
    Private Sub BoutonsDetailPrets_ValiderClick() Handles BoutonsDetailPrets.ValiderClick
        ' Validation covers every row before anything is written. Only the modification mode calls
        ' a write method here, and afterwards the grid returns to read mode.
        If IsSaisieValideDetailPret() Then
            If BoutonsDetailPrets.ModeEdit = ModeEdit.Ajout Then
            ElseIf BoutonsDetailPrets.ModeEdit = ModeEdit.Modification Then
                UpdateDetailPret()
            End If
            grdClef.ModeEdit = ModeEdit.Lecture
            cmdFermer.Enabled = True
            RaiseEvent ModeSaisieChanged(False)
        Else
            ' On invalid dates, Cancel is flagged on the button control, and the grid stays in its
            ' edit mode with Fermer still disabled.
            BoutonsDetailPrets.Cancel = True
        End If
    End Sub
    Private Sub BoutonsDetailPrets_AnnulerClick() Handles BoutonsDetailPrets.AnnulerClick
        grdClef.ModeEdit = ModeEdit.Lecture
        cmdFermer.Enabled = True
        RaiseEvent ModeSaisieChanged(False)
        ' Reloading discards unsaved grid edits, including a row added by Ajouter.
        SelectListeClef()
    End Sub

#End Region


#Region "Manip Grid"

    ''' <summary>
    ''' Returns one row per loan of the host, joined to its key and that key's family, and ordered
    ''' by family label and then category. FamilleClef_Lib is fetched for the ordering and hidden
    ''' later, because the id column shows labels through its value list.
    ''' </summary>
    Private Sub SelectListeClef()
        Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String = " SELECT GCL_Clef.Clef_Id, GCL_Clef.FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id, "
        Sql += " Pret_Debut, Pret_Fin, Pret_Note"
        Sql += " FROM GCL_Pret"
        Sql += " INNER JOIN GCL_Clef ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id"
        Sql += " INNER JOIN GCL_FamilleClef ON GCL_Clef.FamilleClef_Id = GCL_FamilleClef.FamilleClef_Id "
        Sql += " WHERE GCL_Pret.Hote_Id = " & _Hote_Id
        Sql += " ORDER BY FamilleClef_Lib, CategorieClef_Id"

        ' The fill and the formatting are wrapped so the grid repaints once. ModifGridClef runs
        ' only when RempliGrid reports success.
        grdClef.BeginUpdate()
        If grdClef.RempliGrid(Sql, True, False, False, False) Then
            ModifGridClef()
        End If
        grdClef.EndUpdate()

        ' With no loans, modify and delete are turned off, since both act on a selected row.
        If grdClef.Rows.Count = 0 Then
            BoutonsDetailPrets.Modification = False
            BoutonsDetailPrets.Suppression = False
        Else
            BoutonsDetailPrets.Modification = True
            BoutonsDetailPrets.Suppression = True
        End If

        ' Walks the rows for the requested key. For example, with Clef_Id = 42 the row holding key
        ' 42 is selected and activated, and the loop stops. If no row matches, the selection made
        ' in ModifGridClef stands. The reset keeps reloads after an update, delete or cancel from
        ' selecting it again.
        If _Clef_Id <> -1 Then
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdClef.Rows
                If row.Cells("Clef_Id").Value = _Clef_Id Then
                    row.Selected = True
                    row.Activate()
                    Exit For
                End If
            Next
            _Clef_Id = -1
        End If
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Depends on the column names produced by SelectListeClef's query.
    ''' </summary>
    Private Sub ModifGridClef()
        With grdClef.Bands(0)
            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
            For Each col In .Columns
                col.Header.Caption = rmLibelle.GetString("frmClef." & col.Key)
            Next
            .Columns("FamilleClef_Lib").Hidden = True
            .Columns("Clef_Id").Hidden = True
            ' Family and category are display-only: their cells are disabled, and a click on them
            ' selects the whole row. The value lists assigned below turn the stored ids into
            ' labels.
            .Columns("CategorieClef_Id").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .Columns("FamilleClef_Id").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .Columns("CategorieClef_Id").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .Columns("FamilleClef_Id").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .Columns("FamilleClef_Id").ValueList = ListFamille()
            .Columns("FamilleClef_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns("FamilleClef_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("CategorieClef_Id").ValueList = ListCategorie()
            .Columns("CategorieClef_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns("CategorieClef_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            ' Both date columns share one settings object: Date data with a dd/mm/yy input mask.
            ' IncludeLiterals keeps the separators in both the cell value and the display.
            Dim defaultEditorOwnerSettings As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings = Nothing
            defaultEditorOwnerSettings = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings()
            defaultEditorOwnerSettings.DataType = GetType(Date)
            defaultEditorOwnerSettings.MaskInput = "dd/mm/yy"

            .Columns("Pret_Debut").Editor = New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(defaultEditorOwnerSettings))
            .Columns("Pret_Debut").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("Pret_Debut").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            .Columns("Pret_Debut").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

            .Columns("Pret_Fin").Editor = New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(defaultEditorOwnerSettings))
            .Columns("Pret_Fin").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("Pret_Fin").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            .Columns("Pret_Fin").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

            .Columns("Pret_Debut").Width = 75
            .Columns("Pret_Fin").Width = 75

        End With

        ' ResizeAllColumns stretches the columns to the grid width, so the 75-pixel widths are
        ' scaled along with the others.
        grdClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        ' Sélection de la premiere ligne s'il y a des données
        If grdClef.Rows.Count > 0 Then grdClef.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Every family, mapped id to label and sorted by label. It is used column-wide, so each
    ''' existing loan shows its family name.
    ''' </summary>
    Private Function ListFamille() As Infragistics.Win.ValueList
        Dim ValueList As New Infragistics.Win.ValueList
        Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String = "  SELECT FamilleClef_Id, FamilleClef_Lib"
        Sql += " FROM	GCL_FamilleClef "
        Sql += "	ORDER BY FamilleClef_Lib"

        ValueList = RempliValueList(Sql, "FamilleClef_Id", "FamilleClef_Lib")
        Cursor.Current = Curseur(Curseurs.Normal)
        Return ValueList
    End Function

    ''' <summary>
    ''' Families the host can still borrow from. A family is excluded if the host already holds any
    ''' of its keys. Keys currently lent to anyone are dropped, so a family stays only if it has at
    ''' least one free key. For example, family 5 has keys 10, 11 and 12, and key 10 is lent to
    ''' another host: family 5 is listed. If this host held key 10, it would not be listed.
    ''' </summary>
    Private Function ListFamilleDispo() As Infragistics.Win.ValueList
        Dim ValueList As New Infragistics.Win.ValueList
        Cursor.Current = Curseur(Curseurs.Attente)
        ' min picks one free key per family, but RempliValueList reads only the FamilleClef_Id and
        ' FamilleClef_Lib columns.
        Dim Sql As String = "  SELECT min(GCL_Clef.Clef_Id), GCL_Clef.FamilleClef_Id, FamilleClef_Lib"
        Sql += " FROM GCL_FamilleClef"
        Sql += " INNER JOIN GCL_Clef ON GCL_Clef.FamilleClef_Id = GCL_FamilleClef.FamilleClef_Id"
        Sql += " WHERE FamilleClef_Id Not In ("
        Sql += "     SELECT DISTINCT FamilleClef_Id"
        Sql += "     FROM GCL_Pret"
        Sql += "     INNER JOIN GCL_Clef ON GCL_Clef.Clef_Id = GCL_Pret.Clef_Id"
        Sql += "     WHERE Hote_Id = " & _Hote_Id
        Sql += "     )"
        Sql += " AND GCL_Clef.Clef_Id Not In (SELECT Clef_Id From GCL_Pret)"
        Sql += " GROUP BY GCL_Clef.FamilleClef_Id, FamilleClef_Lib"
        Sql += " ORDER BY FamilleClef_Lib"

        ValueList = RempliValueList(Sql, "FamilleClef_Id", "FamilleClef_Lib")
        Cursor.Current = Curseur(Curseurs.Normal)
        Return ValueList
    End Function

    ''' <summary>
    ''' Every category, mapped id to label and sorted by label.
    ''' </summary>
    Private Function ListCategorie() As Infragistics.Win.ValueList
        Dim ValueList As New Infragistics.Win.ValueList
        Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String = "  SELECT CategorieClef_Id, CategorieClef_Lib"
        Sql += " FROM	GCL_CategorieClef "
        Sql += "	ORDER BY CategorieClef_Lib"

        ValueList = RempliValueList(Sql, "CategorieClef_Id", "CategorieClef_Lib")
        Cursor.Current = Curseur(Curseurs.Normal)
        Return ValueList
    End Function

#End Region

#Region "BDD"

    ''' <summary>
    ''' Replaces the host's whole loan set in one transaction. Each step stops at the first failure
    ''' with an error box.
    ''' </summary>
    Private Sub InsertClefHote()

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The delete comes first, so the inserts rebuild the host's loans only from grid rows
        ' whose Selection cell is true. Those inserts carry only the key and host ids.
        Dim Sql As String = "  DELETE "
        Sql += " FROM GCL_Pret"
        Sql += " WHERE Hote_Id = " & _Hote_Id

        If Not BDD.ExecuteDelete(Sql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdClef.Rows
            If row.Cells("Selection").Value Then
                Sql = "  INSERT INTO GCL_Pret ("
                Sql += " Clef_Id, Hote_Id"
                Sql += " ) VALUES ("
                Sql &= row.Cells("Clef_Id").Value & "," & _Hote_Id & ")"

                If Not BDD.ExecuteInsert(Sql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        Next

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Checks every row, not only the edited ones. The first failing row gets focus with a message,
    ''' and the method returns False. For example, a start on the 12th and an end on the 10th passes
    ''' the first test and fails the second. A row without a start date skips both tests, and an end
    ''' date alone is never checked.
    ''' </summary>
    Private Function IsSaisieValideDetailPret() As Boolean
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdClef.Rows
            If Not IsDBNull(row.Cells("Pret_Debut").Value) Then
                If row.Cells("Pret_Debut").Value > Date.Now Then
                    grdClef.CellFocus(row.Cells("Pret_Debut"), "La date de début ne peut être supérieure à la date courante.")
                    Return False
                End If
            End If
            If Not IsDBNull(row.Cells("Pret_Debut").Value) AndAlso Not IsDBNull(row.Cells("Pret_Fin").Value) Then
                If row.Cells("Pret_Debut").Value > row.Cells("Pret_Fin").Value Then
                    grdClef.CellFocus(row.Cells("Pret_Debut"), "La date de début ne peut être supérieure à la date de fin de prêt.")
                    Return False
                End If
            End If
        Next
        Return True
    End Function


    ''' <summary>
    ''' Sends one UPDATE per row marked DataChanged, all inside one transaction. Any failure jumps
    ''' to Fin, which only restores the cursor, so the grid keeps the user's edits. The grid reloads
    ''' only after the commit and the close both succeed.
    ''' </summary>
    Private Sub UpdateDetailPret()
        Cursor.Current = Curseur(Curseurs.Attente)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If


        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdClef.Rows
            If row.DataChanged Then
                Dim Sql As String = "  UPDATE GCL_Pret"
                Sql += " SET"

                ' The cell's text is used, so a cleared date is stored as Null. Non-empty values
                ' go through the ToDateBDD and ToTxtBDD helpers to form the SQL values.
                If row.Cells("Pret_Debut").Text <> "" Then
                    Sql += " Pret_Debut = " & Convert.ToDateBDD(row.Cells("Pret_Debut").Text)
                Else
                    Sql += " Pret_Debut = Null"
                End If
                If row.Cells("Pret_Fin").Text <> "" Then
                    Sql += ", Pret_Fin = " & Convert.ToDateBDD(row.Cells("Pret_Fin").Text)
                Else
                    Sql += ", Pret_Fin = Null"
                End If
                Sql += ", Pret_Note = " & Convert.ToTxtBDD(row.Cells("Pret_Note").Text)
                ' A row is identified by the host and key ids, the same pair that DeleteDetailPret
                ' uses.
                Sql += " WHERE Hote_Id = " & _Hote_Id
                Sql += " AND Clef_Id = " & row.Cells("Clef_Id").Value

                If Not BDD.ExecuteUpdate(Sql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If
        Next

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        SelectListeClef()
Fin:
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Deletes the loan matching the host and the key id of the first selected row, using the
    ''' single-argument ExecuteDelete with no transaction opened here. The list reloads only on
    ''' success, and on failure the grid is left as it was.
    ''' </summary>
    Private Sub DeleteDetailPret()
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim Sql As String = "DELETE "
        Sql += "FROM GCL_Pret "
        Sql &= "WHERE Hote_Id = " & _Hote_Id & " AND Clef_Id = " & grdClef.Selected.Rows.Item(0).Cells("Clef_Id").Value

        If Not Variables.BDD.ExecuteDelete(Sql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeClef()
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#End Region

End Class
