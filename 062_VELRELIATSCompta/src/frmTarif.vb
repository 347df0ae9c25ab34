' Lets the user maintain tariffs, their prices per usage and borne set, and VAT rates, each in a
' tab with an editable grid. Tariffs load either as a two-band tariff/price tree (advanced mode)
' or as one flat band of restaurant self prices (simplified mode, offered only when ConfigSimple
' allows it); ModifGridTarif then adds the unbound colour, delete-button and borne columns. In
' edit mode each tariff keeps a blank trailing price row that AddLigne turns into a real one once
' typed into. Validation is followed by InsertTarif or UpdateTarif in one transaction, then a
' reload; lstTarif_Id limits UpdateTarif to the tariffs actually touched.
Imports System.IO

Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Ressources.Ressources
Imports VELRELIA.Validation.Validate

Public Class frmTarif

#Region "Declaration"

    ''' <summary>
    ''' Message texts are looked up as form name plus a key suffix, e.g.
    ''' "frmTarif.MsgBoxSupprTarif".
    ''' </summary>
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Column captions are read from this manager with the key "frmTarif." followed by the column
    ''' key, in ModifGridTarif and ModifGridTva.
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Full usage labels, compared with the Prix_Usage display text in grdTarif_CellChange.
    ''' </summary>
    Private rmUsage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Short usage labels, written into the CASE expression that EditionTarif sends to the
    ''' database.
    ''' </summary>
    Private rmUsageAb As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' VAT value list for the Tva_Id column; replaced by SelectListeTvaPourTarif before
    ''' ModifGridTarif attaches it.
    ''' </summary>
    Private ListTva As New Infragistics.Win.ValueList
    ''' <summary>
    ''' Highest price id handed out so far; set from Max(Prix_Id) on each advanced load and
    ''' incremented by AddLigne, so every grid row gets a distinct Prix_Id that
    ''' grdTarif_ClickCellButton can Select on. Real database ids come from NextId when saving.
    ''' </summary>
    Private iPrix_Id As Integer = 0
    ''' <summary>
    ''' True when the grid holds the flat simplified layout; every edit and save path branches on
    ''' it.
    ''' </summary>
    Private _ConfigSimplifie As Boolean = False
    ''' <summary>
    ''' Set by ConfigSimple; when False, SelectListeTarif forces advanced mode whatever the checkbox
    ''' says.
    ''' </summary>
    Private _IsConfigSimplePossible As Boolean = False
    ''' <summary>
    ''' Tariff ids changed during a modification, without duplicates; UpdateTarif writes only these
    ''' and then clears the list.
    ''' </summary>
    Private lstTarif_Id As New ArrayList

#End Region '#Region "Declaration"

#Region "Evènements"

    ''' <summary>
    ''' A tab loads only the first time it is shown: ChargeTabTarif stores True in its Tag, so later
    ''' selections skip the reload and keep any edits in the grid.
    ''' </summary>
    Private Sub tabTarif_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabTarif.SelectedTabChanged
        If tabTarif.SelectedTab.Tag Is Nothing Or Not tabTarif.SelectedTab.Tag Then
            ChargeTabTarif()
        End If
    End Sub
    ''' <summary>
    ''' Delete button on a price row, only active while editing. The count includes the blank
    ''' trailing row, so more than 2 means at least one other real price stays; e.g. 3 rows (two
    ''' prices plus blank) allow deletion, 2 rows show the refusal message.
    ''' </summary>
    Private Sub grdTarif_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdTarif.ClickCellButton
        Try
            If Not grdTarif.ModeEdit = ModeEdit.aucun Then
                If e.Cell.Row.ParentRow.ChildBands(0).Rows.Count > 2 Then
                    If IsPrixSupprimable(e.Cell.Row) Then
                        ' The row is removed from the bound DataSet table "Prix" by its
                        ' grid-unique Prix_Id; the database is untouched until UpdateTarif deletes
                        ' and reinserts all prices of the tariff.
                        Dim row As DataRow() = CType(grdTarif.DataSource, DataSet).Tables("Prix").Select("Prix_Id = " & e.Cell.Row.Cells("Prix_Id").Value)
                        If row.Length > 0 Then
                            CType(grdTarif.DataSource, DataSet).Tables("Prix").Rows.Remove(row(0))
                            ' Records the parent tariff so UpdateTarif rewrites its prices.
                            MemoTarifId(CInt(e.Cell.Row.ParentRow.Cells("Tarif_Id").Value))
                        End If
                    End If
                Else
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprImpossible"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Reacts to edits while typing: colour swatches, application change, and price usage/amount
    ''' changes, the latter possibly growing the price list.
    ''' </summary>
    Private Sub grdTarif_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdTarif.CellChange
        Select Case e.Cell.Column.Key.ToUpper
            Case "Tarif_Couleur_Edit".ToUpper
                ' Back and fore colours both take the picked colour, so the cell shows only the
                ' colour.
                e.Cell.Appearance.BackColor = e.Cell.Value
                e.Cell.Appearance.ForeColor = e.Cell.Value
            Case "Appli_Id".ToUpper
                ChangeListUsage(e.Cell)
            Case "Prix_Usage".ToUpper, "Prix_Montant".ToUpper
                If grdTarif.ModeEdit = ModeEdit.modif Then
                    ' When this collectivity specificity is active, a restaurant tariff reported
                    ' as in use by CollectiviteValraZo cannot be edited; the check mirrors
                    ' grdTarif_BeforeCellActivate for edits reaching this handler.
                    If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) Then
                        Dim tarifId As Integer = 0
                        ' In advanced mode the tariff data sit on the parent row and only the two
                        ' periscolaire usages are checked; in simplified mode the single flat row
                        ' carries Appli_Id and Tarif_Id itself.
                        If Not _ConfigSimplifie Then
                            If e.Cell.Row.Cells("Prix_Usage").Text = rmUsage.GetString(Usage.PeriscolaireMatin) OrElse _
                                e.Cell.Row.Cells("Prix_Usage").Text = rmUsage.GetString(Usage.PeriscolaireSoir) Then

                                If e.Cell.Row.ParentRow.Cells("Appli_Id").Value = [Global].Appli.Restaurant Then
                                    ' A DBNull Tarif_Id becomes 0, which skips the in-use test
                                    ' below.
                                    tarifId = Conversion.Convert.SiDbNull(e.Cell.Row.ParentRow.Cells("Tarif_Id").Value, Conversion.Convert.RetourDbNull.Zero)
                                End If
                            End If
                        Else
                            If e.Cell.Row.Cells("Appli_Id").Value = [Global].Appli.Restaurant Then
                                tarifId = Conversion.Convert.SiDbNull(e.Cell.Row.Cells("Tarif_Id").Value, Conversion.Convert.RetourDbNull.Zero)
                            End If
                        End If

                        If tarifId > 0 AndAlso CollectiviteValraZo.IsTarifUtilise(tarifId) Then
                            MessageBox.Show("Ce tarif est utilisé dans la configuration du module Ile de France (RENMEMEX). Vous ne pouvez pas le modifier.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            ' Reverts the pending usage edit and stops, so no trailing row is
                            ' added for a rejected change.
                            e.Cell.Row.Cells("Prix_Usage").CancelUpdate()
                            Exit Sub
                        End If
                    End If
                End If

                If Not _ConfigSimplifie Then
                    ' Typing into the blank trailing row (last index = count - 1) promotes it to a
                    ' real price and appends a new blank row.
                    If e.Cell.Row.Index = e.Cell.Row.ParentRow.ChildBands(0).Rows.Count - 1 Then
                        ' The caret position in the amount cell is saved before AddLigne, which
                        ' adds a row and calls UpdateData; the cell is then reactivated and, for
                        ' the amount, edit mode re-entered with the caret put back so typing goes
                        ' on uninterrupted.
                        Dim SelLengh As Integer = -1
                        If e.Cell.Column.Key.ToUpper = "Prix_Montant".ToUpper Then SelLengh = e.Cell.SelStart
                        AddLigne(e.Cell.Row)
                        If Not IsDBNull(e.Cell.Row.ParentRow.Cells("Appli_Id").Value) Then
                            ' Shows the borne checkboxes on the row that just became real, using
                            ' the parent's application.
                            AfficheBornesTarif(CInt(e.Cell.Row.ParentRow.Cells("Appli_Id").Value), e.Cell.Row)
                        End If
                        e.Cell.Activate()
                        If e.Cell.Column.Key.ToUpper = "Prix_Montant".ToUpper Then grdTarif.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode) : e.Cell.SelStart = SelLengh
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Runs before a cell gets focus; cancelling keeps the user out of locked or placeholder cells.
    ''' </summary>
    Private Sub grdTarif_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdTarif.BeforeCellActivate
        If grdTarif.ModeEdit = ModeEdit.modif Then
            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) Then
                Dim tarifId As Integer = 0
                Select Case e.Cell.Column.Key.ToUpper
                    Case "Prix_Usage".ToUpper, "Prix_Montant".ToUpper
                        If Not _ConfigSimplifie Then
                            ' Usage may still be empty on a new row; the DBNull and Nothing tests
                            ' keep the enum comparison below from running on it.
                            If Not IsDBNull(e.Cell.Row.Cells("Prix_Usage").Value) AndAlso e.Cell.Row.Cells("Prix_Usage").Value <> Nothing Then
                                If e.Cell.Row.Cells("Prix_Usage").Value = [Global].Usage.PeriscolaireMatin OrElse _
                                    e.Cell.Row.Cells("Prix_Usage").Value = [Global].Usage.PeriscolaireSoir Then

                                    If e.Cell.Row.ParentRow.Cells("Appli_Id").Value = [Global].Appli.Restaurant Then
                                        tarifId = Conversion.Convert.SiDbNull(e.Cell.Row.ParentRow.Cells("Tarif_Id").Value, Conversion.Convert.RetourDbNull.Zero)
                                    End If
                                End If
                            End If
                        Else
                            If e.Cell.Row.Cells("Appli_Id").Value = [Global].Appli.Restaurant Then
                                tarifId = Conversion.Convert.SiDbNull(e.Cell.Row.Cells("Tarif_Id").Value, Conversion.Convert.RetourDbNull.Zero)
                            End If
                        End If
                End Select

                If tarifId > 0 AndAlso CollectiviteValraZo.IsTarifUtilise(tarifId) Then
                    MessageBox.Show("Ce tarif est utilisé dans la configuration du module Ile de France (RENMEMEX). Vous ne pouvez pas le modifier.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' Unbound cells with empty text are placeholders: the trailing row's delete cell, and
        ' borne cells beyond the application's borne count, which AfficheBornesTarif sets to "".
        ' They can never be activated.
        If Not e.Cell.Column.IsBound AndAlso e.Cell.Text = "" Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Any committed cell edit in modify mode marks its tariff as changed; price rows report their
    ''' parent's Tarif_Id.
    ''' </summary>
    Private Sub grdTarif_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdTarif.AfterCellUpdate
        If grdTarif.ModeEdit = ModeEdit.modif Then
            Dim Tarif_Id As Integer = -1
            If e.Cell.Row.HasParent Then
                Tarif_Id = CInt(e.Cell.Row.ParentRow.Cells("Tarif_Id").Value)
            Else
                Tarif_Id = CInt(e.Cell.Row.Cells("Tarif_Id").Value)
            End If
            MemoTarifId(Tarif_Id)
        End If
    End Sub
    ''' <summary>
    ''' Adds a new tariff row in insert mode, with white colour, Tarif_Id -1 and Tva_Id 1 as
    ''' defaults. InsertTarif later reads it back as the last grid row.
    ''' </summary>
    Private Sub BoutonsTarif_AjouterClick() Handles BoutonsTarif.AjouterClick
        Dim RowTarif As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        grdTarif.ModeEdit = ModeEdit.insert

        RowTarif = grdTarif.Bands(0).AddNew
        RowTarif.Cells("Tarif_Couleur_Edit").Value = Color.White
        RowTarif.Cells("Tarif_Id").Value = -1
        RowTarif.Cells("TVA_Id").Value = 1

        ' Advanced mode adds a first price row, expands the tariff and lets AddLigne mark that row
        ' real and append the blank trailing row.
        If Not _ConfigSimplifie Then
            Dim RowPrix As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
            RowPrix = grdTarif.Bands(1).AddNew
            Dim dFormaA As New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            dFormaA.DataType = GetType(Drawing.Color)
            Dim dFA As New Infragistics.Win.ColorPickerEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(dFormaA))
            dFA.AllowEmpty = False
            ' A colour picker that refuses empty values, so the colour cast in IsSaisieValideTarif
            ' and InsertTarif has a value.
            RowTarif.Cells("Tarif_Couleur_Edit").Editor = dFA
            RowTarif.Expanded = True
            RowTarif.Activate()
            grdTarif.UpdateData()
            AddLigne(RowPrix)
        Else
            ' Simplified mode fixes the application to Restaurant and the usage to the first item
            ' of its usage list; there are no child rows.
            RowTarif.Cells("Appli_Id").Value = [Global].Appli.Restaurant
            RowTarif.Cells("Prix_Usage").Value = Liste.ListeUsage([Global].Appli.Restaurant).ValueListItems(0).DataValue
        End If

        grdTarif.CellFocus(RowTarif.Index, "Tarif_Num_Tarif")
        ModeControlTarif(True)
    End Sub
    ''' <summary>
    ''' Enters modify mode. In advanced mode each tariff gets its blank trailing price row: its
    ''' first price row is activated and AddLigne is called with ChangeButtonSupp False, so no
    ''' existing cell's delete button is changed.
    ''' </summary>
    Private Sub BoutonsTarif_ModifierClick() Handles BoutonsTarif.ModifierClick
        grdTarif.ModeEdit = ModeEdit.modif
        Dim active_row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdTarif.ActiveRow
        grdTarif.BeginUpdate()
        If Not _ConfigSimplifie Then
            Dim IsExpand As Boolean
            ' Expansion state is saved and restored around Activate, which may expand the row, so
            ' the tree looks the same afterwards; BeginUpdate/EndUpdate hide the intermediate
            ' repaints.
            For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdTarif.Rows
                IsExpand = Row.Expanded
                Row.ChildBands.Item(0).Rows.Item(0).Activate()
                AddLigne(Row.ChildBands.Item(0).Rows.Item(0), False)
                Row.Expanded = IsExpand
            Next
        End If
        ' Starts a fresh change list for this modification session.
        lstTarif_Id.Clear()
        grdTarif.ActiveRow = active_row
        grdTarif.EndUpdate()
        ModeControlTarif(True)
    End Sub
    ''' <summary>
    ''' Deletes the selected tariff or price after confirmation.
    ''' </summary>
    Private Sub BoutonsTarif_SupprimerClick() Handles BoutonsTarif.SupprimerClick
        If grdTarif.Selected.Rows.Count > 0 Then
            ' Outside edit mode there is no trailing row, so a count of 1 means the selected price
            ' is its tariff's only one; it cannot be removed alone.
            If grdTarif.Selected.Rows(0).HasParent AndAlso grdTarif.Selected.Rows(0).ParentRow.ChildBands(0).Rows.Count = 1 Then
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprImpossible"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            ' Price rows also carry Tarif_Id, so deleting a single price is subject to the same
            ' tariff-wide reference checks.
            If IsTarifSupprimable(CInt(grdTarif.Selected.Rows(0).Cells("Tarif_Id").Text)) Then
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprTarif"), Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    DeleteTarif()
                End If
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectTarif"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
    ''' <summary>
    ''' On validation failure, Cancel is set on the button bar instead of saving; on success the
    ''' grid is saved per the bar's mode and returned to view mode.
    ''' </summary>
    Private Sub BoutonsTarif_ValiderClick() Handles BoutonsTarif.ValiderClick
        If IsSaisieValideTarif() Then
            grdTarif.CollapseRow()

            If BoutonsTarif.ModeEdit = ModeEdit.insert Then
                InsertTarif()
            ElseIf BoutonsTarif.ModeEdit = ModeEdit.modif Then
                UpdateTarif()
            End If
            grdTarif.ModeEdit = ModeEdit.aucun
            ModeControlTarif(False)
        Else
            BoutonsTarif.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Discards grid edits by reloading from the database.
    ''' </summary>
    Private Sub BoutonsTarif_AnnulerClick() Handles BoutonsTarif.AnnulerClick
        grdTarif.ModeEdit = ModeEdit.aucun
        SelectListeTarif()
        ModeControlTarif(False)
    End Sub
    ''' <summary>
    ''' Assigns the selected tariff (or the parent of a selected price) to hosts picked in a
    ''' selection dialog, replacing each host's existing tariff of the same application.
    ''' </summary>
    Private Sub cmdPropagerTarif_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropagerTarif.Click
        If grdTarif.Selected.Rows.Count > 0 Then
            Dim RowTarif As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
            Dim Tarif_Id As Integer = -1, Appli_Id As Integer = -1
            If grdTarif.Selected.Rows(0).HasParent Then RowTarif = grdTarif.Selected.Rows(0).ParentRow Else RowTarif = grdTarif.Selected.Rows(0)
            Tarif_Id = CInt(RowTarif.Cells("Tarif_Id").Value)
            Appli_Id = CInt(RowTarif.Cells("Appli_Id").Value)
            Dim frmHote As VELRELIA.Forms.frmHoteSelect = New VELRELIA.Forms.frmHoteSelect
            frmHote.FiltreFicheBloque = False
            frmHote.FiltreFicheCache = False
            frmHote.FiltreFicheSupprime = False
            If Appli_Id = CInt([Global].Appli.Restaurant) Then
                ' For restaurant tariffs one selection mode is disabled in the dialog.
                frmHote.selMode.ValeurDisabled = CInt(Mode.Jet)
            End If
            If frmHote.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso frmHote.Valeur.Trim <> "" Then
                ' The dialog returns host ids as a comma-separated string, e.g. "12,15" gives two
                ' hosts; the count is quoted in the confirmation text.
                Dim tabHote() As String = frmHote.Valeur.Split(","c)
                Dim Sql As String
                ' Any answer other than No proceeds; No is the default button.
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxConfirmeAppliquer1") & tabHote.Length & " " & rmMessage.GetString(Me.Name & ".MsgBoxConfirmeAppliquer2"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.No Then
                    Cursor.Current = Curseur(Curseurs.Attente)
                    If Not Variables.BDD.Open Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
                    End If
                    For i As Integer = 0 To tabHote.Length - 1
                        Sql = "SELECT TSC_Tarif.Tarif_Id "
                        Sql &= " FROM TSC_Tarif "
                        Sql &= " INNER JOIN TSC_HoteTarif ON TSC_Tarif.Tarif_Id = TSC_HoteTarif.Tarif_Id "
                        Sql &= " WHERE TSC_HoteTarif.Hote_Id = " & tabHote(i)
                        Sql &= " AND TSC_Tarif.Appli_Id = " & Appli_Id
                        Dim dsTarifHote As DataSet = New DataSet
                        If Not Variables.BDD.ExecuteSelect(Sql, "Tarif", dsTarifHote, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinBoucle
                        End If
                        ' No tariff of this application yet: link the host to the selected tariff.
                        If dsTarifHote.Tables(0).Rows.Count = 0 Then
                            Sql = "INSERT INTO TSC_HoteTarif "
                            Sql &= "(Hote_Id, Tarif_Id) "
                            Sql &= "VALUES("
                            Sql &= tabHote(i) & ", "
                            Sql &= Tarif_Id & " "
                            Sql &= ") "
                            If Not Variables.BDD.ExecuteInsert(Sql, False) Then
                                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinBoucle
                            End If
                        Else
                            ' Otherwise the first found link of that application is repointed to
                            ' the selected tariff, keeping one tariff per application for the
                            ' host.
                            Sql = "UPDATE TSC_HoteTarif "
                            Sql &= "SET "
                            Sql &= "Tarif_Id = " & Tarif_Id & " "
                            Sql &= "WHERE Hote_Id = " & tabHote(i) & " "
                            Sql &= "AND Tarif_Id = " & dsTarifHote.Tables(0).Rows(0)("Tarif_Id") & " "
                            If Not Variables.BDD.ExecuteUpdate(Sql, False) Then
                                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinBoucle
                            End If
                        End If
                    Next
                    If Not Variables.BDD.Close() Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
                    End If
                End If
FinBoucle:
                Cursor.Current = Curseur(Curseurs.Defaut)
            End If
            frmHote.Dispose()
            frmHote = Nothing
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectTarif"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
    ''' <summary>
    ''' Filters keystrokes into numeric cells; only Tarif_Lib accepts free text.
    ''' </summary>
    Private Sub grdTarif_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdTarif.KeyPress
        If Not grdTarif.ActiveCell Is Nothing Then
            If Not grdTarif.ActiveCell.Column.Key.ToLower = "Tarif_Lib".ToLower Then
                ' Either '.' or ',' is turned into the system decimal separator when the text has
                ' none yet; a second separator is swallowed. E.g. typing ',' in "12" yields the
                ' local separator, then another '.' is ignored.
                If e.KeyChar = "." Or e.KeyChar = "," Then
                    If grdTarif.ActiveCell.Text.IndexOf(".") = -1 And grdTarif.ActiveCell.Text.IndexOf(",") = -1 Then
                        e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                    Else
                        e.Handled = True
                    End If
                ElseIf Asc(e.KeyChar) <> 8 Then
                    If Not IsValidKey(CShort(Asc(e.KeyChar)), TypeSaise.[Decimal]) Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Switching between simplified and advanced view reloads the grid in the other layout.
    ''' </summary>
    Private Sub chkConfigAvancee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConfigAvancee.CheckedChanged
        SelectListeTarif()
    End Sub
    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ImprimeTarif()
    End Sub
    ''' <summary>
    ''' The VAT tab shares ModeControlTarif with the tariff tab to lock the same controls during
    ''' entry.
    ''' </summary>
    Private Sub BoutonsTva_AjouterClick() Handles BoutonsTva.AjouterClick
        ' Adds an empty VAT row; InsertTva later reads it back as the last row.
        grdTva.ModeEdit = ModeEdit.insert
        ' Ajout d'une nouvelle ligne dans le bandeau du haut
        Dim RowTva As Infragistics.Win.UltraWinGrid.UltraGridRow = grdTva.Bands(0).AddNew
        ' Mise au focus de la cellule renseignée
        grdTva.CellFocus(RowTva.Index, "Tva_Taux")

        ModeControlTarif(True)

    End Sub
    Private Sub BoutonsTva_ModifierClick() Handles BoutonsTva.ModifierClick
        grdTva.ModeEdit = ModeEdit.modif
        ModeControlTarif(True)
    End Sub
    ''' <summary>
    ''' Deletes the selected VAT rate after the reference checks in IsTvaSupprimable and a
    ''' confirmation whose text has the rate put in place of [TVA_TAUX].
    ''' </summary>
    Private Sub BoutonsTva_SupprimerClick() Handles BoutonsTva.SupprimerClick
        If grdTva.Selected.Rows.Count > 0 Then
            If IsTvaSupprimable(CInt(grdTva.Selected.Rows(0).Cells("Tva_Id").Text)) Then
                Dim strMessage As String = rmMessage.GetString(Me.Name + ".MsgBoxSupprTva")
                strMessage = strMessage.Replace("[TVA_TAUX]", grdTva.Selected.Rows(0).Cells("Tva_Taux").Text + "%")
                If MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    DeleteTva()
                End If
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectTva"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
    ''' <summary>
    ''' Same validate-then-save cycle as the tariff tab, using the VAT button bar's mode.
    ''' </summary>
    Private Sub BoutonsTva_ValiderClick() Handles BoutonsTva.ValiderClick
        If IsSaisieValideTva() Then
            If BoutonsTva.ModeEdit = ModeEdit.insert Then
                InsertTva()
            ElseIf BoutonsTva.ModeEdit = ModeEdit.modif Then
                UpdateTva()
            End If
            grdTva.ModeEdit = ModeEdit.aucun
            ModeControlTarif(False)
        Else
            BoutonsTva.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Discards VAT edits by reloading.
    ''' </summary>
    Private Sub BoutonsTva_AnnulerClick() Handles BoutonsTva.AnnulerClick
        grdTva.ModeEdit = ModeEdit.aucun
        SelectListeTva()
        ModeControlTarif(False)
    End Sub
#End Region 'Evènements

#Region "Fonctions - Onglet Tarif"

    ''' <summary>
    ''' Order matters: ConfigSimple must set _IsConfigSimplePossible before SelectListeTarif picks
    ''' the layout, and the VAT list must be loaded before ModifGridTarif attaches it to Tva_Id.
    ''' </summary>
    Private Sub ChargeTabPageTarif()
        grdTarif.ModeEdit = ModeEdit.aucun
        BoutonsTarif.AccesBoutons(10)
        cmdPropagerTarif.AccesBoutons(10)

        ConfigSimple()
        SelectListeTvaPourTarif()
        SelectListeTarif()
    End Sub
    ''' <summary>
    ''' Locks propagation, the mode checkbox and printing while an entry is in progress, and passes
    ''' the state to ModeSaisie.
    ''' </summary>
    Private Sub ModeControlTarif(ByVal Saisie As Boolean)
        cmdPropagerTarif.Enabled = Not Saisie
        chkConfigAvancee.Enabled = Not Saisie
        ModeSaisie = Saisie
        cmdImprimer.Enabled = Not Saisie
    End Sub
    ''' <summary>
    ''' Default call: the promoted row gets its "X" delete button.
    ''' </summary>
    Private Sub AddLigne(ByVal ActiveRowPrix As Infragistics.Win.UltraWinGrid.UltraGridRow)
        AddLigne(ActiveRowPrix, True)
    End Sub
    ''' <summary>
    ''' Appends a new blank price row under the same tariff as ActiveRowPrix. The new row's delete
    ''' cell is a plain edit cell with no text, which is how InsertTarif and IsSaisieValidePrix tell
    ''' the trailing row apart; the row passed in gets "X" and a button when ChangeButtonSupp is
    ''' True.
    ''' </summary>
    Private Sub AddLigne(ByVal ActiveRowPrix As Infragistics.Win.UltraWinGrid.UltraGridRow, ByVal ChangeButtonSupp As Boolean)
        Dim RowPrix As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        ' A new tariff row has Tarif_Id -1, which the new price row inherits.
        Dim Tarif_Id As Integer = CInt(ActiveRowPrix.ParentRow.Cells("Tarif_Id").Value)
        Try
            iPrix_Id += 1
            RowPrix = ActiveRowPrix.Band.AddNew
            RowPrix.Cells("Tarif_Id").Value = Tarif_Id
            ' A fresh id above every loaded Prix_Id, so grid lookups by Prix_Id stay unambiguous.
            RowPrix.Cells("Prix_Id").Value = iPrix_Id
            RowPrix.Cells("Prix_Supprimer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            If ChangeButtonSupp Then
                ActiveRowPrix.Cells("Prix_Supprimer").Value = "X"
                ActiveRowPrix.Cells("Prix_Supprimer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            End If
            ' The Appli_Id cell shows the application name from its value list; a numeric text
            ' means the stored id has no entry in that list, which the code reports as a
            ' deactivated application.
            If RowPrix.ParentRow.Cells("Appli_Id").Text <> String.Empty Then
                If IsNumeric(RowPrix.ParentRow.Cells("Appli_Id").Text) Then
                    MessageBox.Show("L'application " & Variables.ListAppli(CInt(RowPrix.ParentRow.Cells("Appli_Id").Text)).Appli_Lib & " (" & RowPrix.ParentRow.Cells("Appli_Id").Text & ") a été désactivée." & vbCrLf & "Veuillez modifier ou supprimer cette ligne.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' Otherwise the id is found back from the display text in ListAppliTarif, and
                    ' the usage drop-down is limited to that application's usages.
                    Dim Appli_Id As Integer = Variables.ListAppliTarif.ValueListItems(Variables.ListAppliTarif.FindStringExact(RowPrix.ParentRow.Cells("Appli_Id").Text)).DataValue
                    Dim ListUsage As Infragistics.Win.ValueList = Liste.ListeUsage(CType(Appli_Id, [Global].Appli))
                    RowPrix.Cells("Prix_Usage").ValueList = ListUsage
                End If
            Else
                ' With no application chosen, the usage drop-down is empty.
                RowPrix.Cells("Prix_Usage").ValueList = New Infragistics.Win.ValueList
            End If
            grdTarif.Bands(1).Columns("Prix_Supprimer").Hidden = False
            grdTarif.UpdateData()
        Catch e As Exception
            MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the borne cells of one price row: the first Appli_Nb_Bornes_Used borne columns
    ''' become checkboxes, the rest become empty text cells that grdTarif_BeforeCellActivate refuses
    ''' to activate.
    ''' </summary>
    Private Sub AfficheBornesTarif(ByVal Appli_Id As Integer, ByRef row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Dim iBornes As Integer = 1
        Dim NbBornesAppli As Integer = 0
        Dim bandParent As Infragistics.Win.UltraWinGrid.UltraGridBand = grdTarif.Bands(0)
        Dim bando As Infragistics.Win.UltraWinGrid.UltraGridBand = grdTarif.Bands(1)

        ' An Appli_Id of 0 converts to False, leaving the borne count at 0 so every borne column
        ' becomes a blank text cell.
        If Appli_Id Then NbBornesAppli = Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used

        ' Only unbound columns are scanned; matching keys in order "Bornes1", "Bornes2", …
        ' advances iBornes, so the delete-button column is passed over.
        For i As Integer = bando.Columns.BoundColumnsCount To bando.Columns.Count - 1
            If bando.Columns(i).Key.StartsWith("Bornes" & iBornes) Then
                Dim dForma As New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
                If iBornes > NbBornesAppli Then
                    dForma.DataType = GetType(String)
                    Dim dF As New Infragistics.Win.EditorWithText(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(dForma))
                    row.Cells(i).Editor = dF
                    row.Cells(i).Value = ""
                    row.Cells(i).ToolTipText = ""
                Else
                    dForma.DataType = GetType(Boolean)
                    Dim dF As New Infragistics.Win.CheckEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(dForma))
                    dF.CheckAlign = ContentAlignment.MiddleCenter
                    If Not IsDBNull(row.Cells("Prix_Borne").Value) Then
                        ' Each checkbox takes IsBitTrue of the row's Prix_Borne for its 1-based
                        ' borne number; a DBNull mask leaves all boxes unchecked.
                        row.Cells(i).Value = IsBitTrue(CInt(row.Cells("Prix_Borne").Value), iBornes)
                    Else
                        row.Cells(i).Value = False
                    End If
                    row.Cells(i).Editor = dF
                    ' The tooltip names the borne for this application.
                    row.Cells(i).ToolTipText = Variables.ListLibBorne.GetLibBorne(CType(Appli_Id, [Global].Appli), iBornes)
                End If
                iBornes += 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' After a tariff's application changes, every child price gets that application's usage list,
    ''' its usage reset to DBNull, and, except for the blank trailing row, borne cells rebuilt for
    ''' the new borne count.
    ''' </summary>
    Private Sub ChangeListUsage(ByVal _cellAppli As Infragistics.Win.UltraWinGrid.UltraGridCell)
        Dim Appli_Id As Integer = 0
        Dim ListUsage As Infragistics.Win.ValueList = Nothing

        Appli_Id = Variables.ListAppliTarif.ValueListItems(Variables.ListAppliTarif.FindStringExact(_cellAppli.Text)).DataValue
        ListUsage = Liste.ListeUsage(CType(Appli_Id, [Global].Appli))
        Dim RowPrix As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        For Each RowPrix In _cellAppli.Row.ChildBands.Item(0).Rows
            RowPrix.Cells("Prix_Usage").ValueList = ListUsage

            If ListUsage.ValueListItems.Count > 0 _
            And Not RowPrix.Index = _cellAppli.Row.ChildBands(0).Rows.Count - 1 Then
                RowPrix.Cells("Prix_Usage").Value = System.DBNull.Value
            Else
                RowPrix.Cells("Prix_Usage").Value = System.DBNull.Value
            End If

            If RowPrix.Index < _cellAppli.Row.ChildBands(0).Rows.Count - 1 Then
                AfficheBornesTarif(Appli_Id, RowPrix)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes either one price (a price row is selected) or a whole tariff with all its prices (a
    ''' tariff row is selected), inside one transaction.
    ''' </summary>
    Private Sub DeleteTarif()
        Dim Tarif_Id As Integer = CInt(grdTarif.Selected.Rows(0).Cells("Tarif_Id").Text)
        Dim Prix_Id As Integer = -1, Sql As String = ""
        Cursor.Current = Curseur(Curseurs.Attente)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If
        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If

        If grdTarif.Selected.Rows(0).HasParent Then
            Prix_Id = CInt(grdTarif.Selected.Rows(0).Cells("Prix_Id").Text)
        Else
            Sql = "DELETE "
            Sql &= " FROM TSC_Tarif "
            Sql &= " WHERE Tarif_Id = " & Tarif_Id
            If Not Variables.BDD.ExecuteDelete(Sql, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
            End If
        End If

        Sql = "DELETE "
        Sql &= " FROM TSC_Prix "
        Sql &= " WHERE Tarif_Id = " & Tarif_Id
        ' Without a Prix_Id the DELETE covers every price of the tariff.
        If Prix_Id <> -1 Then Sql &= " AND Prix_Id = " & Prix_Id

        If Not Variables.BDD.ExecuteDelete(Sql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
        End If

        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
        End If

        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If

        ' The active row is saved around the reload so the cursor lands back near the deleted row.
        grdTarif.ActiveRowSave()
        SelectListeTarif()
        grdTarif.ActiveRowRestaure()
FinFunction:
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Builds the print dataset: one row per price joined with its tariff and application, with
    ''' Usage_Lib from the short usage labels and Borne '' when the mask covers all bornes or is 0,
    ''' 'B' otherwise.
    ''' </summary>
    Private Function EditionTarif() As DataSet
        Dim BusinessDS As New DataSet, ds As New DataSet, NbBornes As Integer
        Dim Sql As String = String.Empty

        Sql = "SELECT TSC_Tarif.Tarif_Id, Appli_Lib, Appli_Nb_Bornes_Used, TSC_Tarif.Appli_Id, Tarif_Num_Tarif, Tarif_Lib, "
        Sql &= " Prix_Borne, Prix_Montant, Prix_Usage, Tarif_Couleur, "
        Sql &= " CASE Prix_Usage "
        ' The CASE gets one WHEN per Usage enum value, so each enum member needs a label in the
        ' abbreviation resources.
        For Each valeurUsage As Integer In [Enum].GetValues(GetType(Usage))
            Sql &= " WHEN " & valeurUsage & " THEN '" & rmUsageAb.GetString(valeurUsage) & "' "
        Next
        Sql &= "END AS Usage_Lib, "
        Sql &= " CASE    "
        Sql &= "   WHEN Prix_Borne = (2 ^ Appli_Nb_Bornes_Used) - 1 OR Prix_Borne = 0 THEN ''"
        Sql &= "   ELSE 'B'"
        Sql &= " END AS Borne"
        Sql &= " FROM TSC_Tarif "
        Sql &= "   INNER JOIN TSC_Prix ON TSC_Prix.Tarif_Id = TSC_Tarif.Tarif_Id"
        Sql &= "   INNER JOIN TSF_Appli ON TSC_Tarif.Appli_Id = TSF_Appli.Appli_Id"
        Sql &= " ORDER BY TSC_Tarif.Tarif_Id "
        If Not Variables.BDD.ExecuteSelect(Sql, "Tarif", BusinessDS) Then Return Nothing

        ' If no price is restricted to specific bornes, the query result is printed as is.
        If BusinessDS.Tables(0).Select("Borne = ''").Length = BusinessDS.Tables(0).Rows.Count Then Return BusinessDS
        ' Otherwise rows are expanded into a clone with the same schema: a full mask gives one
        ' "Toutes" row, and a partial mask gives one row per set borne. E.g. 3 bornes and mask 5
        ' produce rows "Borne1" and "Borne3"; mask 7 produces "Toutes". A mask of 0 with bornes
        ' configured adds no row.
        ds = BusinessDS.Clone()
        For Each row As DataRow In BusinessDS.Tables(0).Rows
            NbBornes = CInt(row("Appli_Nb_Bornes_Used"))
            If (Math.Pow(2.0, NbBornes) - 1) = row("Prix_Borne") Then
                row("Borne") = "Toutes"
                ds.Tables(0).Rows.Add(row.ItemArray)
            Else
                For i As Integer = 1 To NbBornes
                    If Conversion.Convert.IsBitTrue(row("Prix_Borne"), i) Then
                        row("Borne") = "Borne" + i.ToString
                        ds.Tables(0).Rows.Add(row.ItemArray)
                    End If
                Next
            End If
        Next
        Return ds
    End Function
    ''' <summary>
    ''' Writes the print dataset, with its schema, to an XML file named after the report id in the
    ''' edition folder, then opens the report viewer on the same id.
    ''' </summary>
    Private Sub ImprimeTarif()
        Dim DsEdition As DataSet
        Cursor.Current = Curseur(Curseurs.Attente)
        Dim FichierXML As String = Variables.EditionDir & "\"
        DsEdition = EditionTarif()
        ' The same id names the XML file and selects the report, so both must stay in step.
        Dim Idetat As Integer = 5201
        FichierXML &= Idetat.ToString & ".xml"
        If DsEdition Is Nothing OrElse DsEdition.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("TS_HoteSelf" & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' An existing file is removed first so WriteXml starts from an empty file.
                If File.Exists(FichierXML) Then File.Delete(FichierXML)
                DsEdition.WriteXml(FichierXML, XmlWriteMode.WriteSchema)
                Dim EtatCrystal As New Crystal.frmCrystal
                EtatCrystal.PrintEtat(Idetat, 1, "CONFIGURATION DES TARIFS")
                EtatCrystal.ShowDialog()
                EtatCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Saves the tariff added by BoutonsTarif_AjouterClick, assumed to be the last grid row, with
    ''' its prices, in one transaction, then links hosts for two applications and reloads.
    ''' </summary>
    Private Sub InsertTarif()
        Dim bs As New DataSet
        Dim Sql As String = String.Empty, Appli_Id As Integer = 0
        Dim Tarif_Id As Integer = 0, RowTarif As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Cursor.Current = Curseur(Curseurs.Attente)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If
        If Not Variables.BDD.BeginTransaction() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If

        ' The new Tarif_Id comes from NextId('TSC_Tarif') before the insert, so the prices below
        ' can reference it.
        If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Tarif')", bs, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Tarif_Id = CInt(bs.Tables(0).Rows(0)(0))

            RowTarif = grdTarif.Rows(grdTarif.Rows.Count - 1)
            Appli_Id = CInt(RowTarif.Cells("Appli_Id").Value)

            Sql = "INSERT INTO TSC_Tarif "
            Sql &= "(Tarif_Id, Tva_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib, Tarif_Couleur) "
            Sql &= "VALUES ("
            Sql &= Tarif_Id & ", "
            Sql &= RowTarif.Cells("Tva_Id").Value & ", "
            Sql &= Appli_Id & ", "
            Sql &= RowTarif.Cells("Tarif_Num_Tarif").Text & ", "
            Sql &= ToTxtBDD(RowTarif.Cells("Tarif_Lib").Text) & ", "
            ' Colour is stored as its ARGB integer; ModifGridTarif turns it back with
            ' Color.FromArgb.
            Sql &= CType(RowTarif.Cells("Tarif_Couleur_Edit").Value, Color).ToArgb & ")"
            If Not Variables.BDD.ExecuteInsert(Sql, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
            End If

            If Not _ConfigSimplifie Then
                For Each rowP As Infragistics.Win.UltraWinGrid.UltraGridRow In RowTarif.ChildBands.Item(0).Rows
                    ' Rows with an empty delete cell are the blank trailing row and are skipped.
                    If Not rowP.Cells("Prix_Supprimer").Text.Equals(String.Empty) Then
                        Sql = "INSERT INTO TSC_Prix "
                        Sql &= "(Prix_Id, Tarif_Id, Prix_Usage, Prix_Montant, Prix_Borne) "
                        Sql &= "VALUES ("
                        Sql &= "NextId('TSC_Prix'), "
                        Sql &= Tarif_Id & ", "
                        Sql &= rowP.Cells("Prix_Usage").Value & ", "
                        ' PrixBornes packs the checked borne cells into a bit mask, e.g. B1 and B3
                        ' checked gives 5.
                        Sql &= AmountToInteger(rowP.Cells("Prix_Montant").Text) & ", "
                        Sql &= PrixBornes(rowP, Appli_Id) & " "
                        Sql &= ")"
                        If Not Variables.BDD.ExecuteInsert(Sql, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
                        End If
                    End If
                Next

            Else
                'Config Simple : insert dans la table des prix.
                Dim prixBorne As Integer = Variables.ListAppli([Global].Appli.Restaurant).Appli_Nb_Bornes_Used
                ' Simplified mode prices cover every restaurant borne: 2^n - 1, e.g. 3 bornes give
                ' mask 7.
                prixBorne = CInt(Math.Pow(2, prixBorne) - 1)

                Sql = "INSERT INTO TSC_Prix "
                Sql &= "(Prix_Id, Tarif_Id, Prix_Usage, Prix_Montant, Prix_Borne) "
                Sql &= "VALUES ("
                Sql &= "NextId('TSC_Prix'), "
                Sql &= Tarif_Id & ", "
                Sql &= RowTarif.Cells("Prix_Usage").Value & ", "
                Sql &= AmountToInteger(RowTarif.Cells("Prix_Montant").Text) & ", "
                Sql &= prixBorne & ")"

                If Not Variables.BDD.ExecuteInsert(Sql, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
                End If
            End If

            If Not Variables.BDD.CommitTransaction Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
            End If

            If Not Variables.BDD.Close Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
            End If

            ' When the new tariff's application id is 3, every host not yet holding a tariff of
            ' Appli.Edition is linked to it; id 8 does the same for Appli.Accueil. These
            ' statements run after the commit and close.
            If Appli_Id = 3 Then
                Sql = "INSERT INTO TSC_HoteTarif"
                Sql &= " (Tarif_Id, Hote_Id)"
                Sql &= " SELECT " & Tarif_Id & ", Hote_Id"
                Sql &= "   FROM TSF_Hote"
                Sql &= "   WHERE Hote_Id NOT IN (SELECT Hote_Id "
                Sql &= "                         FROM TSC_HoteTarif"
                Sql &= "                           INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id"
                Sql &= "                         WHERE Appli_Id = " & CInt([Global].Appli.Edition)
                Sql &= "                        )"
                If Not Variables.BDD.ExecuteInsert(Sql) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
                End If
            End If
            If Appli_Id = 8 Then
                Sql = "INSERT INTO TSC_HoteTarif"
                Sql &= " (Tarif_Id, Hote_Id)"
                Sql &= " SELECT " & Tarif_Id & ", Hote_Id"
                Sql &= "   FROM TSF_Hote"
                Sql &= "   WHERE Hote_Id NOT IN (SELECT Hote_Id "
                Sql &= "                         FROM TSC_HoteTarif"
                Sql &= "                           INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id"
                Sql &= "                         WHERE Appli_Id = " & CInt([Global].Appli.Accueil)
                Sql &= "                        )"
                If Not Variables.BDD.ExecuteInsert(Sql) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
                End If
            End If

            SelectListeTarif()
        End If
FinFunction:
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Checks the prices of one tariff: each real row needs a usage, no two real rows may share a
    ''' usage with overlapping bornes, and when disposable cards are used and quotas exist for the
    ''' tariff, at least one real row must match a quota's usage and borne mask.
    ''' </summary>
    Private Function IsSaisieValidePrix(ByVal rowTarif As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        Dim index As Integer = 0, RowPrix As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing, dsJetQuota As DataSet
        Dim usagePrix As Usage, borneSelf As Integer, appliId As Integer, borneRow As Integer, quotaExist As Boolean = False
        Dim jetExist As Boolean = False, indexBornePrix As Integer = 0

        appliId = CInt(rowTarif.Cells("Appli_Id").Value)
        dsJetQuota = New DataSet
        quotaExist = False
        jetExist = False
        indexBornePrix = 0

        ' Quotas are only looked up when the UseCarteJetable parameter is on; otherwise quotaExist
        ' stays False and the last check never fires.
        If CBool(Variables.ListParametre("UseCarteJetable").Parametre_Valeur) Then
            Dim Sql As String = " SELECT Distinct Quota_Usage, Quota_Borne"
            Sql &= "   FROM TSF_Jet"
            Sql &= " INNER JOIN TSF_Quota ON TSF_Jet.Jet_Id = TSF_Quota.Jet_Id"
            Sql &= " WHERE Tarif_Id = " & rowTarif.Cells("Tarif_Id").Text
            If Variables.BDD.ExecuteSelect(Sql, "cj", dsJetQuota) Then
                quotaExist = CBool(dsJetQuota.Tables(0).Rows.Count > 0)
            End If
        End If
        Dim dr As DataRow()
        For index = 0 To rowTarif.ChildBands(0).Rows.Count - 1
            RowPrix = rowTarif.ChildBands(0).Rows(index)
            Try
                If Not RowPrix.Cells("Prix_Supprimer").Text = String.Empty Then
                    ' An empty usage activates that cell and jumps to Fin, which clears the child
                    ' band's filters; the function then ends without a Return, giving False.
                    If RowPrix.Cells("Prix_Usage").Text = "" Then
                        RowPrix.Cells("Prix_Usage").Activated = True
                        GoTo Fin
                    End If
                    usagePrix = CType(RowPrix.Cells("Prix_Usage").Value, Usage)
                    borneSelf = PrixBornes(RowPrix, appliId)
                    For j As Integer = index + 1 To rowTarif.ChildBands(0).Rows.Count - 1
                        If Not rowTarif.ChildBands(0).Rows(j).Cells("Prix_Supprimer").Text = String.Empty Then
                            borneRow = PrixBornes(rowTarif.ChildBands(0).Rows(j), appliId)
                            ' Overlap means the masks share a bit: masks 5 and 4 (both include B3)
                            ' conflict, masks 1 and 6 do not. Only later rows are compared, so
                            ' each pair is checked once.
                            If rowTarif.ChildBands(0).Rows(j).Cells("Prix_Usage").Value = usagePrix AndAlso (borneRow And borneSelf) <> 0 Then
                                RowPrix.Activate()
                                RowPrix.Selected = True
                                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxExisteTarif"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                rowTarif.Expanded = True
                                Return False
                            End If
                        End If
                    Next

                    ' Si l'option de cartes jetables est utilisée, on regarde si le quota d'usage/borne est géré
                    If quotaExist AndAlso (Not jetExist) Then
                        ' Once one row matches a quota (same usage and exactly the same mask),
                        ' jetExist stops further checks; until then indexBornePrix keeps the last
                        ' unmatched row so the error below can point at it.
                        dr = dsJetQuota.Tables(0).Select("Quota_Usage = " & usagePrix)
                        For Each row As DataRow In dr
                            If row("Quota_Borne") = borneSelf Then
                                ' Le quota avec cet usage et borne existe
                                jetExist = True
                                Exit For
                            End If
                        Next
                        If Not jetExist Then
                            indexBornePrix = index
                        End If
                    End If


                End If
            Catch e As Exception
                ' An exception on one row is shown and the loop goes on with the next row.
                MessageBox.Show(e.Message)
            End Try
        Next

        If quotaExist AndAlso (Not jetExist) Then
            rowTarif.ChildBands(0).Rows(indexBornePrix).Activate()
            rowTarif.ChildBands(0).Rows(indexBornePrix).Selected = True
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxModifBorne"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            rowTarif.Expanded = True
            Return False
        End If

        Return True
Fin:
        rowTarif.ChildBands(0).Rows.ColumnFilters.ClearAllFilters()
    End Function
    ''' <summary>
    ''' Validates every tariff row in the grid, not only changed ones; the first failure focuses the
    ''' faulty cell and returns False.
    ''' </summary>
    Private Function IsSaisieValideTarif() As Boolean
        Dim RowTarif As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing, Color As Integer
        For Each RowTarif In grdTarif.Rows
            If RowTarif.Cells("Tarif_Num_Tarif").Text.Trim = String.Empty Then
                grdTarif.CellFocus(RowTarif.Cells("Tarif_Num_Tarif"), "Un numéro de tarif doit être saisi")
                Return False
            End If
            If CStr(RowTarif.Cells("Tarif_Lib").Text.Trim) = String.Empty Then
                grdTarif.CellFocus(RowTarif.Cells("Tarif_Lib"), "Un libellé de tarif doit être saisi")
                Return False
            End If
            If RowTarif.Cells("Appli_Id").Text = String.Empty Then
                grdTarif.CellFocus(RowTarif.Cells("Appli_Id"), "Indiquez sur quelle application sera affecté ce tarif")
                Return False
            End If
            Try
                ' The colour cell must hold a Color; a failing cast, e.g. on DBNull, focuses the
                ' colour cell and rejects the entry.
                Color = CType(RowTarif.Cells("Tarif_Couleur_Edit").Value, Drawing.Color).ToArgb
            Catch ex As Exception
                grdTarif.CellFocus(RowTarif.Index, "Tarif_Couleur_Edit") : Return False
            End Try
            If Not _ConfigSimplifie Then
                If Not IsSaisieValidePrix(RowTarif) Then Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Refuses deleting a price if a disposable-card quota of its tariff uses the same usage and
    ''' borne mask as that price's stored row in TSC_Prix. A failed query also returns False.
    ''' </summary>
    Private Function IsPrixSupprimable(ByVal rowPrix As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        Dim dsJet As New DataSet
        Dim Sql As String

        Sql = "SELECT Distinct Tarif_Id"
        Sql &= " FROM TSF_Jet"
        Sql &= "   INNER JOIN TSF_Quota ON TSF_Jet.Jet_Id = TSF_Quota.Jet_Id"
        Sql &= " WHERE TSF_Jet.Tarif_Id = " & rowPrix.Cells("Tarif_Id").Text
        Sql &= "   AND Quota_Usage = (SELECT Prix_Usage FROM TSC_Prix WHERE Prix_Id = " & rowPrix.Cells("Prix_Id").Text & ")"
        Sql &= "   AND Quota_Borne = (SELECT Prix_Borne FROM TSC_Prix WHERE Prix_Id = " & rowPrix.Cells("Prix_Id").Text & ")"
        If Not Variables.BDD.ExecuteSelect(Sql, "CJ", dsJet) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        End If
        If dsJet.Tables("CJ").Rows.Count > 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprTarifCJ"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs the reference checks in sequence; the first one that finds the tariff used shows its
    ''' message and returns False. Access-control tables are checked only when that application is
    ''' active.
    ''' </summary>
    Private Function IsTarifSupprimable(ByVal Tarif_Id As Integer) As Boolean
        Dim ds As New DataSet, Sql As String

        Sql = "SELECT Tarif_Id"
        Sql &= " FROM TSF_Jet"
        Sql &= " WHERE Tarif_Id = " & Tarif_Id
        If Not Variables.BDD.ExecuteSelect(Sql, "CJ", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        Else
            If ds.Tables("CJ").Rows.Count > 0 Then
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprTarifCJ"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
            End If
        End If

        Sql = "SELECT Tarif_Id"
        Sql &= " FROM TSC_HoteTarif"
        Sql &= " WHERE Tarif_Id = " & Tarif_Id
        If Not Variables.BDD.ExecuteSelect(Sql, "Hote", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        Else
            If ds.Tables("Hote").Rows.Count > 0 Then
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprTarifHote"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
            End If
        End If

        If Variables.ListAppli(CInt([Global].Appli.Acces)).IsActivate() Then
            Sql = "SELECT Tarif_Id"
            Sql &= " FROM ACC_GroupeLecteur"
            Sql &= " WHERE Tarif_Id = " & Tarif_Id
            If Not Variables.BDD.ExecuteSelect(Sql, "GroupeLecteur", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
            Else
                If ds.Tables("GroupeLecteur").Rows.Count > 0 Then
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprTarifAcces"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
                End If
            End If

            Sql = "SELECT Tarif_Id"
            Sql &= " FROM ACC_HoteLecteur"
            Sql &= " WHERE Tarif_Id = " & Tarif_Id
            If Not Variables.BDD.ExecuteSelect(Sql, "HoteLecteur", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
            Else
                If ds.Tables("HoteLecteur").Rows.Count > 0 Then
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprTarifAcces"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
                End If
            End If
        End If

        Sql = "  SELECT Regime_Defaut_Tarif_Self"
        Sql &= " FROM TSF_Regime"
        Sql &= " WHERE Regime_Defaut_Tarif_Self = " & Tarif_Id
        If Not Variables.BDD.ExecuteSelect(Sql, "Regime", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        Else
            If ds.Tables("Regime").Rows.Count > 0 Then
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprTarifRegime"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
            End If
        End If

        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) Then
            If CollectiviteValraZo.IsTarifUtilise(Tarif_Id) Then
                MessageBox.Show("Ce tarif est utilisé dans la configuration du module Ile de France (RENMEMEX). Vous ne pouvez pas le supprimer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Only acts in modify mode; -1 (unsaved new tariff) and ids already in the list are ignored,
    ''' so each tariff appears at most once.
    ''' </summary>
    Private Sub MemoTarifId(ByVal Tarif_Id As Integer)
        If Not grdTarif.ModeEdit = ModeEdit.modif Then Exit Sub
        If Tarif_Id = -1 Then Exit Sub
        If Not lstTarif_Id.IndexOf(Tarif_Id) = -1 Then Exit Sub
        lstTarif_Id.Add(Tarif_Id)
    End Sub
    ''' <summary>
    ''' Shapes grdTarif after each rebind. In simplified mode both band variables point to band 0,
    ''' so parent and child settings all apply to the one flat band; in advanced mode band 1 holds
    ''' the prices.
    ''' </summary>
    Private Sub ModifGridTarif()
        Dim bandParent As Infragistics.Win.UltraWinGrid.UltraGridBand = Nothing
        Dim bandEnfant As Infragistics.Win.UltraWinGrid.UltraGridBand = Nothing
        If _ConfigSimplifie Then
            bandParent = grdTarif.Bands(0)
            bandEnfant = grdTarif.Bands(0)
        Else
            bandParent = grdTarif.Bands(0)
            bandEnfant = grdTarif.Bands(1)
        End If
        Try
            For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandParent.Columns
                c.Header.Caption = rmLibelle.GetString(Me.Name & "." & c.Key)
            Next
            For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandEnfant.Columns
                c.Header.Caption = rmLibelle.GetString(Me.Name & "." & c.Key)
            Next

            'Parent
            bandParent.Columns("Tarif_Id").Hidden = True
            bandParent.Columns("Tva_Id").Hidden = True
            bandParent.Columns("Tarif_Couleur").Hidden = True
            ' Appli_Id and Prix_Usage are hidden in simplified mode, where they are fixed to
            ' Restaurant and its first usage.
            bandParent.Columns("Appli_Id").Hidden = _ConfigSimplifie

            'Enfant
            bandEnfant.Columns("Tarif_Id").Hidden = True
            bandEnfant.Columns("Prix_Id").Hidden = True
            bandEnfant.Columns("Prix_Borne").Hidden = True
            bandEnfant.Columns("Prix_Usage").Hidden = _ConfigSimplifie

            'Style
            bandEnfant.Columns("Prix_Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            bandParent.Columns("Tarif_Num_Tarif").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            bandParent.Columns("Tva_Id").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

            'Affichage Combobox
            bandParent.Columns("Appli_Id").ValueList = Clone(Variables.ListAppliTarif)
            bandParent.Columns("Appli_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            bandParent.Columns("Appli_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            bandParent.Columns("Tva_Id").ValueList = ListTva
            bandParent.Columns("Tva_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            bandParent.Columns("Tva_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            bandEnfant.Columns("Prix_Usage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            bandEnfant.Columns("Prix_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            ' Calcul largeur colonnes
            bandParent.Columns("Appli_Id").Width = 100
            bandParent.Columns("Tva_Id").Width = 75
            bandParent.Columns("Tarif_Num_Tarif").Width = 50
            bandEnfant.Columns("Prix_Usage").Width = 120

            'masque
            bandParent.Columns("Tarif_Num_Tarif").MaskInput = "nnnnn"
            ' Amounts accept up to 4 integer and 2 decimal digits.
            bandEnfant.Columns("Prix_Montant").MaskInput = "nnnn.nn"

            'Caractère maximum
            bandParent.Columns("Tarif_Lib").MaxLength = 20

            'Colonne couleur
            bandParent.Columns.ClearUnbound()
            bandEnfant.Columns.ClearUnbound()

            bandParent.Columns.Add("Tarif_Couleur_Edit", "")
            bandParent.Columns.Item("Tarif_Couleur_Edit").DataType = GetType(System.Drawing.Color)
            bandParent.Columns.Item("Tarif_Couleur_Edit").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Color
            bandParent.Columns.Item("Tarif_Couleur_Edit").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            bandParent.Columns("Tarif_Couleur_Edit").Width = 40
            bandParent.Columns.Item("Tarif_Couleur_Edit").Hidden = _ConfigSimplifie

            ' The delete-button column; hidden here, made visible by AddLigne when edit rows are
            ' added.
            bandEnfant.Columns.Add("Prix_Supprimer", "")
            bandEnfant.Columns("Prix_Supprimer").Width = 30
            bandEnfant.Columns("Prix_Supprimer").DataType = GetType(System.String)
            bandEnfant.Columns("Prix_Supprimer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            bandEnfant.Columns("Prix_Supprimer").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
            bandEnfant.Columns("Prix_Supprimer").CellButtonAppearance.ForeColor = Drawing.Color.Red
            bandEnfant.Columns("Prix_Supprimer").CellButtonAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            bandEnfant.Columns("Prix_Supprimer").CellButtonAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            bandEnfant.Columns("Prix_Supprimer").CellButtonAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            bandEnfant.Columns("Prix_Supprimer").Hidden = True

            bandParent.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
            bandEnfant.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
            bandEnfant.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

            grdTarif.Pyjama(grdTarif.Bands(0), "Tarif_Num_Tarif")
            grdTarif.AfficheExpand = True

            Dim NbBornes As Integer = 0, cptBornes As Integer = 0, libBorne As String = ""

            ' Ajout colonnes bornes
            NbBornes = [Global].Data.GetNbBorneMax(Variables.ListAppliTarif)
            If NbBornes > 0 Then
                For cptBornes = 1 To NbBornes
                    libBorne = "Bornes" & cptBornes.ToString

                    bandEnfant.Columns.Add(libBorne, "B" + cptBornes.ToString)
                    bandEnfant.Columns(libBorne).DataType = GetType(System.String)
                    bandEnfant.Columns(libBorne).Width = 30
                    bandEnfant.Columns(libBorne).Hidden = _ConfigSimplifie
                Next
            End If

            Dim dFormaA As New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            dFormaA.DataType = GetType(System.Drawing.Color)
            Dim dFA As New Infragistics.Win.ColorPickerEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(dFormaA))
            dFA.AllowEmpty = False

            Dim RowTarif As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing, RowPrix As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
            Dim appliId As Integer = 0, strBorne As String = ""

            For Each RowTarif In grdTarif.Rows
                If RowTarif.HasChild Then
                    For Each RowPrix In RowTarif.ChildBands(0).Rows
                        If NbBornes > 0 Then
                            For cptBornes = 1 To NbBornes
                                strBorne = "Bornes" & cptBornes.ToString
                                ' Initial checkbox values from the mask bits; AfficheBornesTarif
                                ' below then sets editors and values according to the row's own
                                ' application.
                                RowPrix.Cells(strBorne).Value = IsBitTrue(CInt(RowPrix.Cells("Prix_Borne").Value), cptBornes)
                            Next
                        End If
                        ' An "X" marks a loaded price as real, distinguishing it from the blank
                        ' trailing rows added later.
                        RowPrix.Cells("Prix_Supprimer").Value = "X"

                        appliId = SiDbNull(RowTarif.Cells("Appli_Id").Value, RetourDbNull.Vide)
                        RowPrix.Cells("Prix_Usage").ValueList = Liste.ListeUsage(CType(appliId, [Global].Appli))
                        AfficheBornesTarif(appliId, RowPrix)
                    Next
                End If
                If Not IsDBNull(RowTarif.Cells("Tarif_Couleur").Value) Then
                    RowTarif.Cells("Tarif_Couleur_Edit").Value = Color.FromArgb(CInt(RowTarif.Cells("Tarif_Couleur").Value))
                Else
                    RowTarif.Cells("Tarif_Couleur_Edit").Value = Color.White
                End If
            Next

            grdTarif.Pyjama(bandParent, "Tarif_Num_Tarif")
            For Each RowTarif In grdTarif.Rows
                RowTarif.Cells("Tarif_Couleur_Edit").Appearance.ForeColor = RowTarif.Appearance.BackColor
            Next

            ' Keeps the delete button as the rightmost child column, after the borne columns added
            ' above.
            bandEnfant.Columns("Prix_Supprimer").Header.VisiblePosition = bandEnfant.Columns.Count - 1

            grdTarif.UpdateData()
        Catch e As Exception
            MessageBox.Show(e.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Packs the row's borne checkboxes into a mask with bit n-1 for borne n. With no box checked
    ''' the result is every borne (2^n - 1), so an unchecked row means all bornes. E.g. 3 bornes: B1
    ''' and B3 give 1 + 4 = 5; none give 7; an application with 0 bornes gives 2^0 - 1 = 0.
    ''' </summary>
    Private Function PrixBornes(ByVal Row As Infragistics.Win.UltraWinGrid.UltraGridRow, ByVal Appli_Id As Integer) As Integer
        Dim cptBornes As Integer = 0, intBorne As Integer = 0, cptError As Integer = 0
        Dim NbBornesAppli As Integer = Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used
        If NbBornesAppli > 0 Then
            Dim strBorne As String = ""
            For cptBornes = 1 To NbBornesAppli
                strBorne = "Bornes" & cptBornes.ToString
                If CBool(Row.Cells(strBorne).Value) Then
                    intBorne = CInt(intBorne + Math.Pow(2, cptBornes - 1))
                Else
                    cptError += 1
                End If
            Next
        Else
            intBorne = 0
        End If
        intBorne = CInt(IIf(cptError = NbBornesAppli, Math.Pow(2, NbBornesAppli) - 1, intBorne))
        Return intBorne
    End Function
    ''' <summary>
    ''' Chooses the layout: the checkbox asks for advanced mode, but simplified mode is only used
    ''' when ConfigSimple found it possible, otherwise _ConfigSimplifie is forced back to False.
    ''' </summary>
    Private Sub SelectListeTarif()
        _ConfigSimplifie = Not chkConfigAvancee.Checked
        If _IsConfigSimplePossible AndAlso _ConfigSimplifie Then
            ' The title shown in the label's Tag is extended with the first restaurant usage name.
            lblTitreTarif.Text = lblTitreTarif.Tag & " au Self du " & Liste.ListeUsage([Global].Appli.Restaurant).ValueListItems(0).DisplayText
            SelectListeTarifSimple()
        Else
            _ConfigSimplifie = False
            lblTitreTarif.Text = lblTitreTarif.Tag
            SelectListeTarifAvance()
        End If
    End Sub
    ''' <summary>
    ''' Loads tariffs and prices as two related tables so the grid shows a tariff/price tree.
    ''' </summary>
    Private Sub SelectListeTarifAvance()
        ' Fonction utilisée : Config simple désactivée
        Dim Sql As String = String.Empty, BusinessDS As DataSet = Nothing

        Cursor.Current = Curseur(Curseurs.Attente)

        Sql = "SELECT TSC_Tarif.Tarif_Id, Tarif_Num_Tarif, Tarif_Lib, Appli_Id, Tva_Id, Tarif_Couleur "
        Sql &= "FROM TSC_Tarif "
        Sql &= "ORDER BY Tarif_Num_Tarif "
        If Not Variables.BDD.ExecuteSelect(Sql, "Tarif", BusinessDS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Amounts are stored as integers and shown divided by 100, e.g. 250 appears as 2.5.
            Sql = "SELECT Prix_Id, TSC_Prix.Tarif_Id, Prix_Usage, FLOAT4(TSC_Prix.Prix_montant) / 100 AS Prix_montant, Prix_Borne "
            Sql &= "FROM TSC_Prix "
            Sql &= "INNER JOIN TSC_Tarif ON TSC_Prix.Tarif_Id = TSC_Tarif.Tarif_Id "
            Sql &= "ORDER BY Prix_Usage "
            If Not Variables.BDD.ExecuteSelect(Sql, "Prix", BusinessDS) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Sql = "SELECT Max(Prix_Id) "
                Sql &= "FROM TSC_Prix "
                If Not Variables.BDD.ExecuteSelect(Sql, "MaxPrix", BusinessDS) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Dim Col1 As DataColumn = BusinessDS.Tables("Tarif").Columns("Tarif_Id")
                    Dim Col2 As DataColumn = BusinessDS.Tables("Prix").Columns("Tarif_Id")
                    ' The relation is created without constraints, so price and tariff rows can be
                    ' added or removed in the grid without enforced referential checks.
                    Dim rel As New DataRelation("rel", Col1, Col2, False)

                    ' No prices at all gives DBNull, turned into 0, so AddLigne starts ids at 1.
                    iPrix_Id = SiDbNull(BusinessDS.Tables("MaxPrix").Rows(0)(0), RetourDbNull.Zero)

                    BusinessDS.Relations.Add(rel)

                    grdTarif.BeginUpdate()
                    grdTarif.ActiveRowSave()
                    ' Clearing the data source first forces a full rebind onto the new DataSet.
                    grdTarif.DataSource = Nothing
                    grdTarif.DataSource = BusinessDS
                    grdTarif.DataBind()

                    ModifGridTarif()
                    grdTarif.ActiveRowRestaure()
                    grdTarif.EndUpdate()

                    ' Modify and delete buttons are only offered when there is something to act
                    ' on.
                    If grdTarif.Rows.Count = 0 Then
                        BoutonsTarif.Modification = False
                        BoutonsTarif.Suppression = False
                    Else
                        BoutonsTarif.Modification = True
                        BoutonsTarif.Suppression = True
                    End If

                    ' Re-evaluated after each load, so the mode checkbox is shown or hidden to
                    ' match the current data.
                    ConfigSimple()
                End If
            End If
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Loads a single flat table of restaurant tariffs joined with their Self price; tariffs
    ''' without such a price are not shown.
    ''' </summary>
    Private Sub SelectListeTarifSimple()

        ' Fonction utilisée : Config simple activée
        Dim Sql As String = String.Empty, BusinessDS As DataSet = Nothing

        Cursor.Current = Curseur(Curseurs.Attente)

        Sql = "SELECT TSC_Tarif.Tarif_Id, Tarif_Num_Tarif, Tarif_Lib, Appli_Id, Tva_Id, Tarif_Couleur, "
        Sql &= " Prix_Id, Prix_Usage, FLOAT4(TSC_Prix.Prix_montant) / 100 AS Prix_montant, Prix_Borne "
        Sql &= " FROM TSC_Tarif "
        Sql &= vbTab & "INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id "
        Sql &= " WHERE TSC_Tarif.Appli_Id = " & CInt([Global].Appli.Restaurant)
        Sql &= " AND Prix_Usage = " & CInt(Usage.Self)
        Sql &= " ORDER BY Tarif_Num_Tarif "

        If Not Variables.BDD.ExecuteSelect(Sql, "Tarif", BusinessDS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdTarif.BeginUpdate()
            grdTarif.ActiveRowSave()
            grdTarif.DataSource = Nothing
            grdTarif.DataSource = BusinessDS
            grdTarif.DataBind()

            ModifGridTarif()
            grdTarif.ActiveRowRestaure()
            grdTarif.EndUpdate()

            If grdTarif.Rows.Count = 0 Then
                BoutonsTarif.Modification = False
                BoutonsTarif.Suppression = False
            Else
                BoutonsTarif.Modification = True
                BoutonsTarif.Suppression = True
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Rebuilds the VAT drop-down used by the tariff grid's Tva_Id column.
    ''' </summary>
    Private Sub SelectListeTvaPourTarif()
        Cursor.Current = Curseur(Curseurs.Attente)
        Dim Sql As String = "SELECT Tva_Id, Tva_Taux "
        Sql &= "FROM TSC_Tva "
        Sql &= "ORDER BY Tva_Taux "
        ListTva = [Global].Controls.RempliValueList(Sql, "Tva_Id", "Tva_Taux", True)
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Saves a modification in one transaction, only for tariffs listed in lstTarif_Id.
    ''' </summary>
    Private Sub UpdateTarif()

        Dim Sql As String = String.Empty
        Dim RowUpdateTarif As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim RowUpdatePrix As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Cursor.Current = Curseur(Curseurs.Attente)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If
        If Not Variables.BDD.BeginTransaction Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If


        Dim Appli_Id As Integer = 0, Tarif_Id As Integer = 0
        For Each RowUpdateTarif In grdTarif.Rows
            Appli_Id = CInt(RowUpdateTarif.Cells("Appli_Id").Value)
            Tarif_Id = CInt(RowUpdateTarif.Cells("Tarif_Id").Value)
            If Not lstTarif_Id.IndexOf(Tarif_Id) = -1 Then
                Sql = "UPDATE TSC_Tarif "
                Sql &= "SET "
                Sql &= "Tva_Id = " & RowUpdateTarif.Cells("Tva_Id").Value & ", "
                Sql &= "Appli_Id = " & Appli_Id & ", "
                Sql &= "Tarif_Num_Tarif = " & RowUpdateTarif.Cells("Tarif_Num_Tarif").Text & ", "
                Sql &= "Tarif_Lib = " & ToTxtBDD(RowUpdateTarif.Cells("Tarif_Lib").Text) & ", "
                Sql &= "Tarif_Couleur = " & CType(RowUpdateTarif.Cells("Tarif_Couleur_Edit").Value, Color).ToArgb & " "
                Sql &= "WHERE Tarif_Id = " & Tarif_Id & " "
                If Not Variables.BDD.ExecuteUpdate(Sql, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
                End If

                ' In advanced mode all prices of the tariff are deleted and every row but the
                ' blank trailing one is reinserted with new NextId ids, so price ids change on
                ' each save.
                If Not _ConfigSimplifie Then

                    Sql = "DELETE "
                    Sql &= "FROM TSC_Prix "
                    Sql &= "WHERE Tarif_Id = " & Tarif_Id & " "

                    If Not Variables.BDD.ExecuteDelete(Sql, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
                    End If

                    For Each RowUpdatePrix In RowUpdateTarif.ChildBands.Item(0).Rows
                        If RowUpdatePrix.Index < RowUpdateTarif.ChildBands.Item(0).Rows.Count - 1 Then
                            Sql = "INSERT INTO TSC_Prix "
                            Sql &= "(Prix_Id, Tarif_Id, Prix_Usage, Prix_Montant, Prix_Borne) "
                            Sql &= "VALUES ("
                            Sql &= "NextId('TSC_Prix'), "
                            Sql &= Tarif_Id & ", "
                            Sql &= RowUpdatePrix.Cells("Prix_Usage").Value & ", "
                            Sql &= AmountToInteger(RowUpdatePrix.Cells("Prix_Montant").Text) & ", "
                            Sql &= PrixBornes(RowUpdatePrix, Appli_Id) & " "
                            Sql &= ")"
                            If Not Variables.BDD.ExecuteInsert(Sql, False) Then
                                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
                            End If
                        End If
                    Next
                Else
                    'Config Simple : mise à jour du prix.
                    Sql = "UPDATE TSC_Prix "
                    Sql &= " SET Prix_Montant = " & AmountToInteger(RowUpdateTarif.Cells("Prix_Montant").Text)
                    Sql &= " WHERE Prix_Id = " & RowUpdateTarif.Cells("Prix_Id").Value

                    If Not Variables.BDD.ExecuteUpdate(Sql, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
                    End If
                End If
            End If
        Next

        lstTarif_Id.Clear()

        If Not Variables.BDD.CommitTransaction Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If
        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If
        SelectListeTarif()
FinFunction:
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Decides whether simplified mode can be offered: exactly one usage enabled in zzz_config (the
    ''' five boolean flags summed as integers) and no restaurant price limited to some bornes. E.g.
    ''' with 3 bornes, masks 0 and 7 are allowed, but a price with mask 5 disables it.
    ''' </summary>
    Private Sub ConfigSimple()

        Dim DsUsage As New DataSet, Sql As String
        Sql = "SELECT (int4(config_pdj_use) + int4(config_coll_use) "
        Sql &= " + int4(config_dej_use) + int4(config_gout_use) + int4(config_din_use)) As NbUsage"
        Sql &= "  FROM zzz_config;"
        If Not Variables.BDD.ExecuteSelect(Sql, "Usage", DsUsage) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If

        If DsUsage.Tables(0).Rows(0)("NbUsage") = 1 Then
            Dim prixBorne As Integer = Variables.ListAppli([Global].Appli.Restaurant).Appli_Nb_Bornes_Used
            prixBorne = CInt(Math.Pow(2, prixBorne) - 1)

            Sql = "SELECT Prix_Borne"
            Sql &= " FROM TSC_Tarif"
            Sql &= vbTab & "INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id"
            Sql &= " WHERE Appli_Id = " & CInt([Global].Appli.Restaurant)
            Sql &= " AND Prix_Borne <> 0 AND Prix_Borne <> " & prixBorne

            If Not Variables.BDD.ExecuteSelect(Sql, "TarifParBorne", DsUsage) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
            End If

            ' The second query is the second table in DsUsage, hence Tables(1).
            _IsConfigSimplePossible = DsUsage.Tables(1).Rows.Count = 0
        Else
            _IsConfigSimplePossible = False
        End If

        chkConfigAvancee.Visible = _IsConfigSimplePossible

    End Sub

#End Region 'Fonctions Onglet Tarif

#Region "Fonctions - Onglet Tva"
    ''' <summary>
    ''' Loads the VAT tab in view mode.
    ''' </summary>
    Private Sub ChargeTabPageTva()
        grdTva.ModeEdit = ModeEdit.aucun
        BoutonsTva.AccesBoutons(10)
        SelectListeTva()
    End Sub
    ''' <summary>
    ''' Deletes the selected VAT rate directly, without a transaction, then reloads with the active
    ''' row restored.
    ''' </summary>
    Private Sub DeleteTva()
        Dim Sql As String, strMsg As String = ""
        Cursor.Current = Curseur(Curseurs.Attente)

        Sql = "DELETE "
        Sql &= " FROM TSC_Tva "
        Sql &= " WHERE Tva_Id = " & CStr(grdTva.Selected.Rows(0).Cells("Tva_Id").Text)
        If Not Variables.BDD.ExecuteDelete(Sql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdTva.ActiveRowSave()
            SelectListeTva()
            grdTva.ActiveRowRestaure()
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' The new rate, taken from the last grid row, is written through AmountToInteger and read back
    ''' divided by 100 in SelectListeTva.
    ''' </summary>
    Private Sub InsertTva()

        Dim bs As New DataSet
        Dim Sql As String = String.Empty, nextID As Integer = 0
        Dim RowTva As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        Cursor.Current = Curseur(Curseurs.Attente)

        RowTva = grdTva.Rows(grdTva.Rows.Count - 1)

        Sql = "INSERT INTO TSC_Tva"
        Sql &= " (Tva_Id, Tva_Taux) "
        Sql &= " VALUES ("
        Sql &= " NextId('TSC_Tva'), "
        Sql &= AmountToInteger(RowTva.Cells("Tva_Taux").Value) & ")"
        If Not Variables.BDD.ExecuteInsert(Sql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeTva()
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Every rate must be filled in and appear once; rows are compared by display text with each
    ''' later row, e.g. two rows showing "5.5" are rejected.
    ''' </summary>
    Private Function IsSaisieValideTva() As Boolean
        Dim RowTva As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        For index As Integer = 0 To grdTva.Rows.Count - 1
            RowTva = grdTva.Rows(index)

            If RowTva.Cells("Tva_Taux").Text.Trim = String.Empty Then
                grdTva.CellFocus(RowTva.Cells("Tva_Taux"), "Un taux de Tva doit être saisi")
                Return False
            Else
                For tmp_index As Integer = index + 1 To grdTva.Rows.Count - 1
                    If RowTva.Cells("Tva_Taux").Text = grdTva.Rows(tmp_index).Cells("Tva_Taux").Text Then
                        grdTva.CellFocus(RowTva.Cells("Tva_Taux"), "Ce taux existe déjà")
                        Return False
                    End If
                Next
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Refuses deletion when a tariff, an article or an invoice article uses the rate; the message
    ''' names the rate through [TVA_TAUX].
    ''' </summary>
    Private Function IsTvaSupprimable(ByVal Tva_Id As Integer) As Boolean
        Dim ds As New DataSet, Sql As String
        Sql = "SELECT Tva_Id"
        Sql &= " FROM TSC_Tarif"
        Sql &= " WHERE Tva_Id = " & Tva_Id
        If Not Variables.BDD.ExecuteSelect(Sql, "TvaTarif", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        Else
            If ds.Tables("TvaTarif").Rows.Count > 0 Then
                Dim strMsg As String = rmMessage.GetString(Me.Name & ".MsgBoxSupprTvaTarif")
                strMsg = strMsg.Replace("[TVA_TAUX]", grdTva.Selected.Rows(0).Cells("Tva_Taux").Text + "%")
                MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
            End If
        End If
        Sql = "SELECT Tva_Id"
        Sql &= " FROM CFT_Article"
        Sql &= " WHERE Tva_Id = " & Tva_Id
        If Not Variables.BDD.ExecuteSelect(Sql, "TvaArticle", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        Else
            If ds.Tables("TvaArticle").Rows.Count > 0 Then
                Dim strMsg As String = rmMessage.GetString(Me.Name & ".MsgBoxSupprTvaArticle")
                strMsg = strMsg.Replace("[TVA_TAUX]", grdTva.Selected.Rows(0).Cells("Tva_Taux").Text + "%")
                MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
            End If
        End If

        ' Traitement pour le module TS-Facturation
        Sql = "SELECT Tva_Id"
        Sql &= " FROM BAI_ArticleFacture"
        Sql &= " WHERE Tva_Id = " & Tva_Id
        If Not Variables.BDD.ExecuteSelect(Sql, "TvaArticleFacture", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        Else
            If ds.Tables("TvaArticleFacture").Rows.Count > 0 Then
                Dim strMsg As String = rmMessage.GetString(Me.Name & ".MsgBoxSupprTvaArticleFacture")
                strMsg = strMsg.Replace("[TVA_TAUX]", grdTva.Selected.Rows(0).Cells("Tva_Taux").Text + "%")
                MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
            End If
        End If

        Sql = "SELECT Tva_Id"
        Sql &= " FROM BAI_ArticleFacture"
        Sql &= " WHERE Tva_Id = " & Tva_Id
        If Not Variables.BDD.ExecuteSelect(Sql, "TvaArticleFacture", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        Else
            If ds.Tables("TvaArticleFacture").Rows.Count > 0 Then
                Dim strMsg As String = rmMessage.GetString(Me.Name & ".MsgBoxSupprTvaArticleFacture")
                strMsg = strMsg.Replace("[TVA_TAUX]", grdTva.Selected.Rows(0).Cells("Tva_Taux").Text + "%")
                MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Shapes the VAT grid; any error while doing so is ignored.
    ''' </summary>
    Private Sub ModifGridTva()
        Dim bandParent As Infragistics.Win.UltraWinGrid.UltraGridBand = grdTva.Bands(0)
        Try
            For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandParent.Columns
                c.Header.Caption = rmLibelle.GetString(Me.Name & "." & c.Key)
            Next

            bandParent.Columns("Tva_Id").Hidden = True

            'Style
            bandParent.Columns("Tva_Taux").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

            'Saisie
            bandParent.Columns("Tva_Taux").MaskInput = "nn.nn"

            grdTva.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Catch ex As Exception
        End Try
    End Sub
    Private Sub SelectListeTva()
        Dim BusinessDS As New DataSet
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim Sql As String = "SELECT Tva_Id, "
        ' Rates are stored as integers and shown divided by 100.
        Sql &= " (Tva_Taux::float4 / 100) As Tva_Taux "
        Sql &= " FROM TSC_Tva "
        Sql &= " ORDER BY Tva_Taux "
        If Not Variables.BDD.ExecuteSelect(Sql, "Tarif", BusinessDS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdTva.BeginUpdate()
            grdTva.ActiveRowSave()
            grdTva.DataSource = Nothing
            grdTva.DataSource = BusinessDS
            grdTva.DataBind()

            ModifGridTva()
            grdTva.ActiveRowRestaure()
            grdTva.EndUpdate()
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Writes only rows whose data changed, in one transaction, then reloads.
    ''' </summary>
    Private Sub UpdateTva()
        Dim Sql As String = String.Empty, RowTva As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Cursor.Current = Curseur(Curseurs.Attente)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If
        If Not Variables.BDD.BeginTransaction Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If

        For Each RowTva In grdTva.Rows
            If RowTva.DataChanged Then
                Sql = "UPDATE TSC_Tva "
                Sql &= " SET"
                Sql &= " Tva_Taux = " & AmountToInteger(RowTva.Cells("Tva_Taux").Text)
                Sql &= " WHERE Tva_Id = " & RowTva.Cells("Tva_Id").Value
                If Not Variables.BDD.ExecuteUpdate(Sql, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : GoTo FinFunction
                End If
            End If
        Next

        If Not Variables.BDD.CommitTransaction Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If
        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If
        SelectListeTva()
FinFunction:
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub


#End Region 'Fonctions Onglet Tva

#Region "Feuille"

    ''' <summary>
    ''' Loads and shows the form.
    ''' </summary>
    Public Overloads Overrides Sub ChargeFeuille()
        ChargeFeuille(True)
    End Sub

    ''' <summary>
    ''' Opens on the tariff tab. Its Tag is set to True before it is selected, so the tab-changed
    ''' handler skips loading and ChargeTabTarif below does it once; Affiche controls both the
    ''' propagate button and whether the form is shown and focused.
    ''' </summary>
    Public Overloads Sub ChargeFeuille(ByVal Affiche As Boolean)
        tabTarif.Tabs("Tarif").Tag = True
        tabTarif.Tabs("Tarif").Selected = True
        cmdPropagerTarif.Visible = Affiche
        ChargeTabTarif()

        If Affiche Then
            Visible = True
            Focus()
        End If
    End Sub
#End Region 'Feuille

    ''' <summary>
    ''' Loads whichever tab is selected and returns the controls to view mode.
    ''' </summary>
    Private Sub ChargeTabTarif()
        ' L'onglet est marqué chargé avant son chargement
        tabTarif.SelectedTab.Tag = True
        Select Case tabTarif.SelectedTab.Key
            Case "Tarif" : ChargeTabPageTarif()
            Case "Tva" : ChargeTabPageTva()
        End Select
        ModeControlTarif(False)
    End Sub

End Class
