' Maintains the list of opposition reasons stored in TSF_OppositionRaison through a grid driven by
' an add/modify/delete/validate/cancel button bar, plus a delete-all button. ChargeFeuille loads
' the data through SelectListeOppositionRaison, which fills the grid, sets up its columns and
' enables modify and delete only when rows exist. Add and modify switch the grid into an edit mode
' and call ValideControl, which sets the shared ModeSaisie flag and locks delete-all. Validate
' checks that every label is filled, then either inserts the last grid row or updates each changed
' row. Every successful write reloads the grid from the database.
Option Explicit On 

Imports VELRELIA.Ressources.Ressources
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Global.Variables
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsLook.TS_Grid

Public Class frmOppositionRaison
    Inherits Forms.FormTS

#Region " Déclaration des Variables "

    ''' <summary>
    ''' Messages and column captions are both looked up with keys built from the form Name plus a
    ''' suffix, so renaming the form changes every key.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)

    Private Convert As New Conversion.Convert

#End Region

#Region " Evènements Form "

    ''' <summary>
    ''' Both the button bar and the grid start outside edit mode; rows are loaded later by
    ''' ChargeFeuille, not here.
    ''' </summary>
    Private Sub frmOppositionRaison_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        BoutonsOppositionRaison.ModeEdit = ControlsLook.ModeEdit.Aucun
        grdOppositionRaison.ModeEdit = ControlsLook.ModeEdit.Aucun

    End Sub

#End Region

#Region " Evènements TS_BoutonsEditDetail  "

    Private Sub BoutonsOppositionRaison_AjouterClick() Handles BoutonsOppositionRaison.AjouterClick

        grdOppositionRaison.ModeEdit = ControlsLook.ModeEdit.Insert
        ValideControl(True) ' Affecter toujours avant le AddNew, car si en focus dans une cellule et qu'elle non editable un nouvelle ligne est automatiquement sélectionné
        grdOppositionRaison.Bands(0).AddNew()
        ' AddNew appends the row at the end, so Rows.Count - 1 is its index;
        ' InsertOppositionRaison reads the row from that same position.
        grdOppositionRaison.CellFocus(grdOppositionRaison.Rows.Count - 1, "OppositionRaison_Libelle")

    End Sub

    Private Sub BoutonsOppositionRaison_ModifierClick() Handles BoutonsOppositionRaison.ModifierClick

        grdOppositionRaison.ModeEdit = ControlsLook.ModeEdit.Update
        ValideControl(True)

    End Sub

    ''' <summary>
    ''' Only the first selected row is deleted, even when several rows are selected.
    ''' </summary>
    Private Sub BoutonsOppositionRaison_SupprimerClick() Handles BoutonsOppositionRaison.SupprimerClick

        If grdOppositionRaison.Selected.Rows.Count > 0 Then

            If MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprOppositionRaison"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then

                DeleteOppositionRaison()

            End If

        Else

            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectOppositionRaison"), Application.ProductName, MessageBoxButtons.OK)

        End If

    End Sub

    ''' <summary>
    ''' The branch is chosen from the button bar's ModeEdit, not the grid's. When validation fails,
    ''' Cancel is set on the button bar and ValideControl(False) is not called, so the form stays in
    ''' input mode.
    ''' </summary>
    Private Sub BoutonsOppositionRaison_ValiderClick() Handles BoutonsOppositionRaison.ValiderClick

        If IsSaisieValideOppositionRaison() Then

            If BoutonsOppositionRaison.ModeEdit = ControlsLook.ModeEdit.Insert Then

                InsertOppositionRaison()

            ElseIf BoutonsOppositionRaison.ModeEdit = ControlsLook.ModeEdit.Update Then

                UpdateOppositionRaison()

            End If

            grdOppositionRaison.ModeEdit = ControlsLook.ModeEdit.Aucun
            ValideControl(False)

        Else

            BoutonsOppositionRaison.Cancel = True

        End If

    End Sub

    Private Sub BoutonsOppositionRaison_AnnulerClick() Handles BoutonsOppositionRaison.AnnulerClick

        grdOppositionRaison.ModeEdit = ControlsLook.ModeEdit.Aucun
        ValideControl(False)
        ' Reloading from the database discards any unsaved edits, including a row added but not
        ' yet validated.
        SelectListeOppositionRaison()

    End Sub

#End Region

#Region " Evènements cmdSupprimerTout "

    Private Sub cmdSupprimerTout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSupprimerTout.Click

        ' Only a confirmation guards this action; ValideControl disables the button while input is
        ' in progress.
        If MessageBox.Show("Supprimer tout ?", "Supprimer", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            SupprimerToutOppositionRaison()
        End If

    End Sub

#End Region

#Region " Select "

    Private Sub SelectListeOppositionRaison()

        ' The wait cursor is set at the start and the Sablier cursor at the end; every database
        ' method in this form follows the same pattern.
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim Req As String = "SELECT * "
        Req &= "FROM TSF_OppositionRaison "
        Req &= "ORDER BY OppositionRaison_Libelle "

        grdOppositionRaison.BeginUpdate()
        grdOppositionRaison.RempliGrid(Req, True, False, False, False)
        ' Must run after RempliGrid, because the columns it captions and hides come from the query
        ' result.
        ModifGridOppositionRaison()
        grdOppositionRaison.EndUpdate()

        ' With an empty table there is nothing to modify or delete, so both buttons are disabled.
        If grdOppositionRaison.Rows.Count = 0 Then
            BoutonsOppositionRaison.Modification = False
            BoutonsOppositionRaison.Suppression = False
        Else
            BoutonsOppositionRaison.Modification = True
            BoutonsOppositionRaison.Suppression = True
        End If

        Cursor.Current = Curseur(Curseurs.Sablier)

    End Sub

#End Region

#Region " Insert "

    Private Sub InsertOppositionRaison()

        Cursor.Current = Curseur(Curseurs.Attente)

        ' The new row is assumed to be the last one, as placed by AjouterClick. The Id is produced
        ' in SQL by NextId rather than read from the grid.
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdOppositionRaison.Rows(grdOppositionRaison.Rows.Count - 1)

        Dim Req As String = "INSERT INTO TSF_OppositionRaison "
        Req &= "(OppositionRaison_Id, OppositionRaison_Libelle) "
        Req &= "VALUES ("
        Req &= "NextId('TSF_OppositionRaison'), "
        Req &= Convert.ToTxtBDD(Row.Cells("OppositionRaison_Libelle").Value) & " "
        Req &= ")"

        If BDD.ExecuteInsert(Req) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Reloading makes the generated Id and the sorted position of the new label appear in
            ' the grid.
            SelectListeOppositionRaison()
        End If

        Cursor.Current = Curseur(Curseurs.Sablier)

    End Sub

#End Region

#Region " Update "

    ''' <summary>
    ''' Each changed row runs two statements inside one transaction. The first renames the matching
    ''' Opposition_Raison values in TSF_Opposition, and the second changes the label itself. The
    ''' order matters because the subquery reads the label that is still stored. Example: Id 3
    ''' changes from "A" to "B". The first statement sets Opposition_Raison to 'B' wherever it was
    ''' 'A', then Id 3 gets 'B'. If the order were reversed, the subquery would return 'B' and no
    ''' opposition would be renamed.
    ''' </summary>
    Private Sub UpdateOppositionRaison()

        Cursor.Current = Curseur(Curseurs.Attente)

        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If BDD.BeginTransaction() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim Req As String

        For Each Row In grdOppositionRaison.Rows

            ' Unchanged rows are skipped, so validating without edits commits an empty
            ' transaction.
            If Row.DataChanged = True Then     ' ne teste que les lignes modifiées

                Req = "UPDATE TSF_Opposition "
                Req &= "SET "
                Req &= "Opposition_Raison = " & Convert.ToTxtBdd(Row.Cells("OppositionRaison_Libelle").Text) & " "
                Req &= "WHERE Opposition_Raison = ("
                Req &= "SELECT OppositionRaison_Libelle "
                Req &= "FROM TSF_OppositionRaison "
                Req &= "WHERE OppositionRaison_Id = " & Row.Cells("OppositionRaison_Id").Text & " "
                Req &= ") "

                ' A failing statement shows the error and leaves the method before the commit and
                ' close calls.
                If BDD.ExecuteUpdate(Req, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Sablier)
                    Exit Sub
                End If

                Req = "UPDATE TSF_OppositionRaison "
                Req &= "SET "
                Req &= "OppositionRaison_Libelle = " & Convert.ToTxtBDD(Row.Cells("OppositionRaison_Libelle").Text) & " "
                Req &= "WHERE OppositionRaison_Id = " & Row.Cells("OppositionRaison_Id").Text & " "

                If BDD.ExecuteUpdate(Req, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Sablier)
                    Exit Sub
                End If


            End If

        Next

        If BDD.CommitTransaction() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If BDD.Close() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SelectListeOppositionRaison()

        Cursor.Current = Curseur(Curseurs.Sablier)

    End Sub


#End Region

#Region " Delete "

    Private Sub DeleteOppositionRaison()

        Cursor.Current = Curseur(Curseurs.Attente)

        Dim Req As String = "DELETE "
        Req &= "FROM TSF_OppositionRaison "
        ' The Id comes from the cell text and is placed into the SQL as is, unquoted.
        Req &= "WHERE OppositionRaison_Id = " & grdOppositionRaison.Selected.Rows(0).Cells("OppositionRaison_Id").Text & " "

        If BDD.ExecuteDelete(Req) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The active row is saved before the reload and restored after it, so the position in
            ' the list survives the refresh.
            grdOppositionRaison.ActiveRowSave()
            SelectListeOppositionRaison()
            grdOppositionRaison.ActiveRowRestaure()
        End If

        Cursor.Current = Curseur(Curseurs.Sablier)

    End Sub

#End Region

#Region " Grid "

    Private Sub ModifGridOppositionRaison()

        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdOppositionRaison.Bands(0)
        Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn      ' Columns de la ultrawingrid

        grdOppositionRaison.RowSelectorWidth = 20

        For Each Column In Band.Columns
            ' Caption keys take the form "<form name>.<column key>", for example
            ' frmOppositionRaison.OppositionRaison_Libelle.
            Column.Header.Caption = rmLibelle.GetObject(Me.Name & "." & Column.Key)
        Next

        Band.Columns("OppositionRaison_Id").Hidden = True

        grdOppositionRaison.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        ' Clearing the active row leaves no row preselected after each reload.
        grdOppositionRaison.ActiveRow = Nothing

    End Sub

#End Region

#Region " Saisie "

    ''' <summary>En saisie, la suppression de toutes les raisons est bloquée.</summary>
    Private Sub ValideControl(ByVal bSaisie As Boolean)
        cmdSupprimerTout.Enabled = Not bSaisie
        ' ModeSaisie is the form-level input flag. It is true after add or modify and false after
        ' a successful validate or cancel.
        ModeSaisie = bSaisie
    End Sub

    ''' <summary>
    ''' Every row is checked, not only changed ones, and the first blank label stops the check. A
    ''' label of "   " trims to empty and fails with a focus message on that cell.
    ''' </summary>
    Private Function IsSaisieValideOppositionRaison() As Boolean

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each Row In grdOppositionRaison.Rows

            If Row.Cells("OppositionRaison_Libelle").Text.Trim = String.Empty Then
                grdOppositionRaison.CellFocus(Row.Cells("OppositionRaison_Libelle"), "Un libellé doit être saisi")
                Return False
            End If

        Next

        Return True

    End Function

#End Region


    Private Sub SupprimerToutOppositionRaison()

        Cursor.Current = Curseur(Curseurs.Attente)

        ' With no WHERE clause, every reason is removed; the reload that follows shows an empty
        ' grid, which also disables modify and delete.
        Dim Req As String = "DELETE "
        Req &= "FROM TSF_OppositionRaison "

        If BDD.ExecuteDelete(Req) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeOppositionRaison()
        End If

        Cursor.Current = Curseur(Curseurs.Sablier)

    End Sub

#Region " GestCli Form "

    Public Overrides Sub ChargeFeuille()

        ' The form stays hidden while the grid loads and the button rights are applied, then it is
        ' shown and given focus.
        Me.Visible = False

        SelectListeOppositionRaison()
        BoutonsOppositionRaison.AccesBoutons(VELRELIA.Global.Droit.Modification)

        Me.Visible = True
        Me.Focus()

    End Sub

#End Region

End Class
