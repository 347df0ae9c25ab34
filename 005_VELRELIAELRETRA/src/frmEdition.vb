' Lets users view and edit a list of editions and their text lines in a two-level grid. Band 0
' holds ELRETRA_Edition rows and band 1 holds ELRETRA_EditionTexte rows, linked by Edition_Id.
' SelectListeEdition loads both tables into one DataSet, binds it, and passes the grid to
' ModifGridEdition for captions, hidden columns, drop-down lists and the delete-button column.
' Entering modification mode makes AddLigne append a blank placeholder row to each edition's
' children; typing into that placeholder turns it into a real line and appends a new one, so the
' validation and save loops always skip the last child row. Validating runs IsSaisieValideEdition,
' then UpdateEdition writes every change and flags unlisted lines as deleted in one transaction
' before reloading.
Imports VELRELIA.Forms
Imports VELRELIA.Ressources
Imports VELRELIA.Edition
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.Message
Imports VELRELIA.Passe
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The grid's DataSet is rebuilt from the database on each load, cancel and save, so unsaved edits
''' exist only in that DataSet until UpdateEdition writes them.
''' </summary>
Public Class frmEdition
    Inherits VELRELIA.Forms.FormTS

    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Supplies the column header captions that ModifGridEdition looks up for both bands.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Declared WithEvents so that the dialog's SaveRTF event reaches fEditeurRTF_SaveRTF. A new
    ''' dialog instance is assigned each time the Editer button is pressed.
    ''' </summary>
    Private WithEvents fEditeurRTF As frmEditeurRTF
    ''' <summary>
    ''' While True, ActualiserBoutons returns at once. It starts True, so the button states set at
    ''' load stay as they are until ModifierClick clears the flag. ModifierClick also sets it again
    ''' while it activates rows in bulk.
    ''' </summary>
    Private bDesactiverActualiserBoutons As Boolean = True

#Region " Sub Edit : Control "
    ''' <summary>
    ''' Handles the X button of a text line by removing that line's DataRow from the EditionTexte
    ''' table. Any exception raised while locating or removing the row is ignored by the empty
    ''' Catch.
    ''' </summary>
    Private Sub grdEdition_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdEdition.ClickCellButton
        Try
            ' Removal is refused in consultation mode, and also when the edition has only one
            ' child row, so the trailing placeholder can never be removed this way.
            If e.Cell.Row.ParentRow.ChildBands(0).Rows.Count > 1 AndAlso grdEdition.ModeEdit <> ModeEdit.Consultation Then
                Dim Drw() As DataRow = CType(grdEdition.DataSource, DataSet).Tables("EditionTexte").Select("EditionTexte_Id = " & e.Cell.Row.Cells("EditionTexte_Id").Value)
                If Drw.Length > 0 Then
                    ' The DataRow is removed rather than deleted, so it leaves the grid. Its id is
                    ' then missing from the list that UpdateEdition builds, and the final UPDATE
                    ' there sets EditionTexte_Supprime = True for it in the database.
                    CType(grdEdition.DataSource, DataSet).Tables("EditionTexte").Rows.Remove(Drw(0))
                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Turns the placeholder row into a real line as soon as one of its editable cells changes, by
    ''' appending a new placeholder below it.
    ''' </summary>
    Private Sub grdEdition_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdEdition.CellChange
        Select Case e.Cell.Column.Key.ToUpper
            Case "EditionTexte_Lib".ToUpper, "EditionTexte_ContenuRTF".ToUpper, "EditionTexte_Position".ToUpper, "EditionTexte_Condition".ToUpper

                ' Only the last child row of an edition is the placeholder; edits to earlier rows
                ' need no new row.
                If e.Cell.Row.Index = e.Cell.Row.ParentRow.ChildBands(0).Rows.Count - 1 Then
                    ' The caret position in EditionTexte_Lib is saved because AddNew moves
                    ' activation away from the cell the user is typing in.
                    Dim StartSelect As Integer = -1
                    If e.Cell.Column.Key.ToUpper = "EditionTexte_Lib".ToUpper Then
                        StartSelect = e.Cell.SelStart
                    End If

                    ' Passing ChangeButtonSupp True also gives the row being edited its X delete
                    ' button, since it now counts as a real line.
                    Call AddLigne(e.Cell.Row.Cells("Edition_Id").Value, e.Cell.Row.ParentRow.Cells("Edition_Num").Value, e.Cell.Row, True)

                    ' AddNew left the new placeholder active, so the edited cell is reactivated.
                    ' For the label, edit mode is re-entered and the caret is put back where it
                    ' was.
                    e.Cell.Activate()
                    If e.Cell.Column.Key.ToUpper = "EditionTexte_Lib".ToUpper Then
                        grdEdition.PerformAction(UltraGridAction.EnterEditMode)
                        e.Cell.SelStart = StartSelect
                    End If
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Refuses to activate an empty unbound cell. In band 1, the only unbound column is
    ''' EditionTexte_Supprimer, which stays empty on a placeholder row, so the placeholder's delete
    ''' cell cannot be entered.
    ''' </summary>
    Private Sub grdEdition_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdEdition.BeforeCellActivate
        If e.Cell.Column.IsBound = False Then
            If e.Cell.Text = "" Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the buttons for the newly active row and shows its RTF in rtfText. A top-level
    ''' edition row (no ParentRow) or a DBNull content clears the preview.
    ''' </summary>
    Private Sub grdEdition_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdEdition.AfterRowActivate
        Dim ra As Infragistics.Win.UltraWinGrid.UltraGridRow = grdEdition.ActiveRow
        Call ActualiserBoutons()

        If ra IsNot Nothing AndAlso ra.ParentRow IsNot Nothing AndAlso Not IsDBNull(ra.Cells("EditionTexte_ContenuRTF").Value) Then
            rtfText.Rtf = CType(ra.Cells("EditionTexte_ContenuRTF").Value, String)
        Else
            rtfText.Rtf = ""
        End If
    End Sub

    ''' <summary>
    ''' Action a prendre lorsqu'on est en modification
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BoutonsEdition_ModifierClick() Handles BoutonsEdition.ModifierClick

        grdEdition.ModeEdit = ControlsLook.ModeEdit.Modification                '---Passage du mode écran en mode modification---
        Dim rowActive As UltraGridRow = grdEdition.ActiveRow
        ' Suppresses ActualiserBoutons while each Activate below fires AfterRowActivate; the
        ' buttons are refreshed once at the end.
        bDesactiverActualiserBoutons = True
        grdEdition.BeginUpdate()

        ' Gives every edition a placeholder child row. AddNew on band 1 adds under the active row,
        ' so a child of the edition, or the edition itself when it has none, is activated first.
        ' AddLigne adds nothing for an edition whose Position and Condition lists are both empty.
        For Each r As UltraGridRow In grdEdition.Rows
            ' The expanded state is captured so it can be put back after the activation and AddNew
            ' have run on this edition.
            Dim expand As Boolean = r.Expanded
            If r.ChildBands(0).Rows.Count > 0 Then
                r.ChildBands(0).Rows(0).Activate()
                Call AddLigne(r.Cells("Edition_Id").Value, r.Cells("Edition_Num").Value, r.ChildBands(0).Rows(0), False)
            Else
                r.Activate()
                Call AddLigne(r.Cells("Edition_Id").Value, r.Cells("Edition_Num").Value, Nothing, False)
            End If
            r.Expanded = expand
        Next

        ' Restores the row the user had active before the loop moved activation from edition to
        ' edition.
        grdEdition.ActiveRow = rowActive
        grdEdition.EndUpdate()
        bDesactiverActualiserBoutons = False
        Call ActualiserBoutons()

        ModeControlEdition(True)

    End Sub

    Private Sub BoutonsEdition_ValiderClick() Handles BoutonsEdition.ValiderClick

        ' When a check fails, the faulty cell has already been focused with a message, and Cancel
        ' reports the refusal back to the button bar.
        If IsSaisieValideEdition() Then
            grdEdition.CollapseRow()
            ' UpdateEdition reloads the grid after a successful commit, so the switch to
            ' consultation mode applies to freshly loaded data without placeholders.
            Call UpdateEdition()
            grdEdition.ModeEdit = ControlsLook.ModeEdit.Consultation
            Call ActualiserBoutons()
            Call ModeControlEdition(False)
        Else
            BoutonsEdition.Cancel = True
        End If

    End Sub

    Private Sub BoutonsEdition_AnnulerClick() Handles BoutonsEdition.AnnulerClick

        grdEdition.ModeEdit = ControlsLook.ModeEdit.Consultation                '---Passage du mode écran en mode consultation---
        Call ActualiserBoutons()
        ' Reloading from the database discards every unsaved change, including the placeholder
        ' rows that ModifierClick added.
        Call SelectListeEdition()
        Call ModeControlEdition(False)

    End Sub

    ''' <summary>
    ''' permet de remettre la valeur par défaut du titre de l'édition sur la ligne active
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdDefautTitre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefautTitre.Click
        Dim ra As Infragistics.Win.UltraWinGrid.UltraGridRow = grdEdition.ActiveRow
        ' Only a top-level edition row carries a title; with a child text row active, or no active
        ' row, the click does nothing.
        If ra Is Nothing OrElse ra.ParentRow IsNot Nothing Then
            Exit Sub
        End If
        ' When no default title is stored, the current title is kept.
        If Not IsDBNull(ra.Cells("Edition_Titre_Defaut").Value) Then
            ra.Cells("Edition_Titre").Value = ra.Cells("Edition_Titre_Defaut").Value
        End If
    End Sub

    ''' <summary>
    ''' permet de remettre la valeur par défaut du texte pour les lignes de l'édition
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdDefautTexte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefautTexte.Click
        Dim ra As Infragistics.Win.UltraWinGrid.UltraGridRow = grdEdition.ActiveRow
        ' Applies only to a child text row that has a stored default. Lines added by the user are
        ' saved with a Null default by UpdateEdition, so they never qualify.
        If ra IsNot Nothing AndAlso ra.ParentRow IsNot Nothing AndAlso Not IsDBNull(ra.Cells("EditionTexte_ContenuRTF_Defaut").Value) Then
            ra.Cells("EditionTexte_ContenuRTF").Value = ra.Cells("EditionTexte_ContenuRTF_Defaut").Value
            ' The preview is rebuilt from the cell so that it matches the restored content at
            ' once.
            rtfText.Rtf = CStr(ra.Cells("EditionTexte_ContenuRTF").Value)
        End If
    End Sub
    Private Sub cmdEditerRTF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditerRTF.Click
        Dim activerow As UltraGridRow = Grdedition.ActiveRow
        If activerow IsNot Nothing AndAlso activerow.ParentRow IsNot Nothing Then
            ' The dialog receives the current content of the active child row and sends edits back
            ' through its SaveRTF event while it is shown modally.
            fEditeurRTF = New frmEditeurRTF(activerow.Cells("EditionTexte_ContenuRTF").Value)
            fEditeurRTF.MaxHeight = 500
            fEditeurRTF.MaxWidth = 700
            fEditeurRTF.ShowDialog()

            ' Refresh 
            activerow = Grdedition.ActiveRow
            ' The active row is read again after the dialog closes, and the preview is rebuilt
            ' from its cell, which by then holds any text saved from the dialog.
            If activerow IsNot Nothing AndAlso activerow.ParentRow IsNot Nothing AndAlso Not IsDBNull(activerow.Cells("EditionTexte_ContenuRTF").Value) Then
                rtfText.Rtf = CType(activerow.Cells("EditionTexte_ContenuRTF").Value, String)
            Else
                rtfText.Rtf = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gestion du retour de la fenêtre de la saisie du texte en RTF
    ''' Enregistrement du texte RTF dans la ligne active
    ''' </summary>
    ''' <param name="textRTF">Texte au format RTF</param>
    ''' <remarks></remarks>
    Private Sub fEditeurRTF_SaveRTF(ByVal textRTF As String) Handles fEditeurRTF.SaveRTF
        ' Writes into whichever row is active when the event arrives. cmdEditerRTF_Click opens the
        ' dialog only for a child row and shows it modally, so that row is the one being edited.
        Dim activerow As UltraGridRow = Grdedition.ActiveRow
        activerow.Cells("EditionTexte_ContenuRTF").Value = textRTF
    End Sub
    ''' <summary>
    ''' restaure toutes les modifications utilisateur du texte et du titre par défaut
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdDefautTout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefautTout.Click
        ' Asks for confirmation, then, only if IsHyperOk returns True, resets in one transaction
        ' every edition title and every text line that has a stored default, and reloads the grid.
        If msgBox.Show("Vous êtes sur le point de perdre les modifications que vous avez apportées sur les éditions livrées en standard." & vbCrLf & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then Exit Sub
        If IsHyperOk() Then
            Dim bTransactionEnCours As Boolean = False
            If Not BDD.Open() Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.BeginTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Records that a transaction is open, so the block further down rolls it back if
                ' the commit fails.
                bTransactionEnCours = True
                Dim sSQLRequest As String
                ' --- Mise à jour des titres de l'Edition
                sSQLRequest = "  UPDATE ELRETRA_Edition "
                sSQLRequest &= " SET "
                sSQLRequest &= "   Edition_Titre = Edition_Titre_Defaut "
                ' Only editions with a default title are touched; titles of editions without one
                ' stay as they are.
                sSQLRequest &= " WHERE Edition_Titre_Defaut IS NOT Null "

                If Not BDD.ExecuteUpdate(sSQLRequest, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    ' --- Mise à jour des textes
                    sSQLRequest = "  UPDATE ELRETRA_EditionTexte "
                    sSQLRequest &= " SET "
                    sSQLRequest &= "   EditionTexte_ContenuRTF = EditionTexte_ContenuRTF_Defaut, "
                    ' Resetting the content also clears EditionTexte_Supprime, so standard lines
                    ' the user had deleted reappear. User-added lines have a Null default and are
                    ' left untouched by this statement.
                    sSQLRequest &= "   EditionTexte_Supprime = False "
                    sSQLRequest &= " WHERE EditionTexte_ContenuRTF_Defaut IS NOT Null "

                    If Not BDD.ExecuteUpdate(sSQLRequest, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If

                If Not BDD.CommitTransaction(False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    bTransactionEnCours = False
                    If Not BDD.Close Then msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            ' The flag is still set here only when the commit failed; the transaction is then
            ' rolled back and the connection closed.
            If bTransactionEnCours Then
                ' --- Annulation de la transaction
                If Not BDD.RollbackTransaction(False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                ElseIf Not BDD.Close Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            ' Reloads the grid so it shows the restored values; this also runs after a failed
            ' commit that was rolled back.
            Call SelectListeEdition()
        End If
    End Sub
#End Region

#Region " Sub "
    ''' <summary>
    ''' Active ou désactive les boutons en fonction du mode d'edition
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ActualiserBoutons()
        ' In consultation mode, only the reset-all button is enabled. In modification mode, a
        ' child text row enables Editer, and also the text reset when that row has a default. A
        ' top-level row, or no active row, enables only the title reset.
        If bDesactiverActualiserBoutons Then Exit Sub
        Dim activerow As UltraGridRow = Grdedition.ActiveRow
        If grdEdition.ModeEdit = ModeEdit.Consultation Then
            Me.cmdDefautTout.Enabled = True 'restaurer toutes les valeurs par défaut
            Me.cmdDefautTitre.Enabled = False 'restaurer la valeur par défaut du titre
            Me.cmdDefautTexte.Enabled = False 'restaurer la valeur par défaut du texte
            Me.cmdEditerRTF.Enabled = False
        Else
            Me.cmdDefautTout.Enabled = False
            If activerow IsNot Nothing AndAlso activerow.ParentRow IsNot Nothing Then
                Me.cmdDefautTitre.Enabled = False
                Me.cmdDefautTexte.Enabled = Not IsDBNull(activerow.Cells("EditionTexte_ContenuRTF_Defaut").Value)
                Me.cmdEditerRTF.Enabled = True
            Else
                Me.cmdDefautTitre.Enabled = True
                Me.cmdDefautTexte.Enabled = False
                Me.cmdEditerRTF.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Permet d'ajouter une ligne d'édition ( Disponible en fonction de la position
    ''' qui n'est pas disponible )
    ''' </summary>
    ''' <param name="Edition_Id">ID de l'édition</param>
    ''' <param name="Edition_Num">Numéro de l'édition</param>
    ''' <param name="ActiveRowEditionTexte">Ligne de la ligne du texte de l'édition</param>
    ''' <remarks></remarks>
    Private Sub AddLigne(ByVal Edition_Id As Integer, ByVal Edition_Num As Integer, ByVal ActiveRowEditionTexte As Infragistics.Win.UltraWinGrid.UltraGridRow, ByVal ChangeButtonSupp As Boolean)

        Dim rowEditionTexte As UltraGridRow = Nothing
        Try
            ' The Position and Condition lists depend on the edition number. If both are empty,
            ' the edition takes no text lines and no row is added.
            Dim VLPosition As Infragistics.Win.ValueList = ListeEdition.ListeEditionELRETRA_Position(Edition_Num)
            Dim VLCondition As Infragistics.Win.ValueList = ListeEdition.ListeEditionELRETRA_Condition(Edition_Num)

            If (VLPosition.ValueListItems.Count > 0) OrElse (VLCondition.ValueListItems.Count > 0) Then

                ' AddNew on band 1 places the row under the currently active row and makes the new
                ' row active, which is why callers activate a row of the target edition first.
                rowEditionTexte = Me.grdEdition.Bands(1).AddNew
                rowEditionTexte.Cells("Edition_Id").Value = Edition_Id

                ' A DBNull id marks the row as unsaved, so UpdateEdition inserts it with an id
                ' obtained from NextId instead of updating it.
                rowEditionTexte.Cells("EditionTexte_Id").Value = System.DBNull.Value
                rowEditionTexte.Cells("EditionTexte_ContenuRTF").Value = String.Empty

                ' The placeholder's delete cell is a plain empty editor, so it shows no X button
                ' and BeforeCellActivate refuses to activate it.
                rowEditionTexte.Cells("EditionTexte_Supprimer").Style = ColumnStyle.Edit

                ' When the previous placeholder is being turned into a real line, it receives the
                ' X value and the button style so it can be removed.
                If ChangeButtonSupp = True AndAlso Not ActiveRowEditionTexte Is Nothing Then
                    ActiveRowEditionTexte.Cells("EditionTexte_Supprimer").Value = "X"
                    ActiveRowEditionTexte.Cells("EditionTexte_Supprimer").Style = ColumnStyle.Button
                End If

                ' Each new row gets its own edition's lists, the same ones ModifGridEdition
                ' assigns to loaded rows.
                rowEditionTexte.Cells("EditionTexte_Position").ValueList = VLPosition
                rowEditionTexte.Cells("EditionTexte_Condition").ValueList = VLCondition
                ' The delete column starts hidden after each reload and is shown here once rows
                ' are being added for editing.
                Me.grdEdition.Bands(1).Columns("EditionTexte_Supprimer").Hidden = False

                ' Commits the new row and any pending cell edits to the bound DataSet.
                grdEdition.UpdateData()
            End If

        Catch ex As Exception
            ' Any exception is shown to the user and not rethrown; the caller continues as if the
            ' row had been added.
            msgBox.Show(ex.Message)
        End Try

    End Sub
#End Region

#Region " Function "

    ''' <summary>
    ''' Checks editions in grid order and stops at the first error, focusing the offending cell with
    ''' a message. An edition's text lines are checked after its number and title.
    ''' </summary>
    Private Function IsSaisieValideEdition() As Boolean
        For Each rowEdition As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdEdition.Rows
            If rowEdition.Cells("Edition_Num").Text.Trim = String.Empty Then
                Me.grdEdition.CellFocus(rowEdition.Cells("Edition_Num"), "Un numéro d'édition doit être saisi")
                Return False
            End If

            If rowEdition.Cells("Edition_Titre").Text.Trim = String.Empty Then
                Me.grdEdition.CellFocus(rowEdition.Cells("Edition_Titre"), "Un titre d'édition doit être saisi")
                Return False
            End If

            If Not IsSaisieValideEditionTexte(rowEdition) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Checks every text line of one edition except the trailing placeholder, and returns False at
    ''' the first missing value.
    ''' </summary>
    Private Function IsSaisieValideEditionTexte(ByVal rowEdition As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        Dim rowtexte As UltraGridRow = Nothing
        Dim Edition_Num As Integer
        Dim nBcl As Integer = 0
        ' The edition number selects which Position and Condition lists apply, so the required
        ' fields vary from one edition to another.
        Edition_Num = CInt(rowEdition.Cells("Edition_Num").Value)

        For Each rowtexte In rowEdition.ChildBands(0).Rows
            Try
                ' The last row is the placeholder added in modification mode and is never
                ' validated.
                If rowtexte.Index < rowtexte.ParentRow.ChildBands(0).Rows.Count - 1 Then
                    If rowtexte.Cells("EditionTexte_Lib").Text = "" Then
                        grdEdition.CellFocus _
                            (rowEdition.Index, "EditionTexte_Lib", _
                             True, "Un libellé doit être saisi pour chaque ligne")
                        Return False
                    End If
                    ' The RTF column is hidden, so the message sends the user to the Editer button
                    ' and focus goes to the label column.
                    If rowtexte.Cells("EditionTexte_ContenuRTF").Text = "" Then
                        grdEdition.CellFocus _
                            (rowEdition.Index, "EditionTexte_Lib", _
                             True, "Un texte au format RTF doit être saisi pour chaque ligne. Pour cela, utilisez le bouton Editer")
                        Return False
                    End If
                    ' A position is required only if the edition offers at least one; the
                    ' condition check below follows the same rule.
                    If ListeEdition.ListeEditionELRETRA_Position(Edition_Num).ValueListItems.Count > 0 AndAlso rowtexte.Cells("EditionTexte_Position").Text = "" Then
                        grdEdition.CellFocus _
                            (rowEdition.Index, "EditionTexte_Position", _
                             True, "Une position doit être choisie dans la liste pour chaque ligne")
                        Return False
                    End If
                    If ListeEdition.ListeEditionELRETRA_Condition(Edition_Num).ValueListItems.Count > 0 AndAlso rowtexte.Cells("EditionTexte_Condition").Text = "" Then
                        grdEdition.CellFocus _
                            (rowEdition.Index, "EditionTexte_Condition", _
                             True, "Une condition doit être choisie dans la liste pour chaque ligne")
                        Return False
                    End If
                End If

            Catch ex As Exception
                ' An exception on one line is shown and the loop moves on to the next line, so the
                ' exception alone does not fail validation.
                msgBox.Show(ex.Message)
            End Try
        Next

        Return True
    End Function
#End Region

#Region " DataBase "

    ''' <summary>
    ''' Configures the grid after every rebind. It relies on band 0 being the Edition table and band
    ''' 1 the EditionTexte table, as built by SelectListeEdition.
    ''' </summary>
    Private Sub ModifGridEdition()

        ' Edition
        Dim bEnt As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdEdition.Bands(0)
        ' EditionTexte
        Dim bEdi As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdEdition.Bands(1)

        Try
            Dim columns As Infragistics.Win.UltraWinGrid.UltraGridColumn

            For Each columns In bEnt.Columns
                ' Header captions come from the Libelle_ELRETRA resource under the key
                ' "frmEdition.<column key>".
                columns.Header.Caption = rmLibelle.GetString(Me.Name & "." & columns.Key)
            Next
            For Each columns In bEdi.Columns
                columns.Header.Caption = rmLibelle.GetString(Me.Name & "." & columns.Key)
            Next

            'Edition
            bEnt.Columns("Edition_Id").Hidden = True
            ' The default title and default RTF stay in the DataSet for the reset buttons but are
            ' not shown.
            bEnt.Columns("Edition_Titre_Defaut").Hidden = True
            'EditionTexte
            bEdi.Columns("Edition_Id").Hidden = True
            bEdi.Columns("EditionTexte_Id").Hidden = True
            bEdi.Columns("EditionTexte_ContenuRTF").Hidden = True
            bEdi.Columns("EditionTexte_ContenuRTF_Defaut").Hidden = True

            'Saisie imposée
            bEnt.Columns("Edition_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            ' The edition number is displayed but can never be edited.
            bEnt.Columns("Edition_Num").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

            ' A drop-down list style limits the cell to the values of the ValueList assigned to it
            ' per row below.
            bEdi.Columns("EditionTexte_Position").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            bEdi.Columns("EditionTexte_Position").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            bEdi.Columns("EditionTexte_Condition").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            bEdi.Columns("EditionTexte_Condition").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            bEnt.Columns("Edition_Titre").MaxLength = 50
            bEdi.Columns("EditionTexte_Lib").MaxLength = 50


            ' Clearing unbound columns first means the Add below never finds an existing
            ' EditionTexte_Supprimer column, however many times the grid is reloaded.
            bEdi.Columns.ClearUnbound()

            ' This unbound column holds the X delete button. Loaded rows receive the value X
            ' below, while placeholders stay empty.
            bEdi.Columns.Add("EditionTexte_Supprimer", "")
            bEdi.Columns("EditionTexte_Supprimer").Width = 30
            bEdi.Columns("EditionTexte_Supprimer").DataType = GetType(String)
            bEdi.Columns("EditionTexte_Supprimer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            bEdi.Columns("EditionTexte_Supprimer").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
            bEdi.Columns("EditionTexte_Supprimer").CellButtonAppearance.ForeColor = Color.Red
            bEdi.Columns("EditionTexte_Supprimer").CellButtonAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            bEdi.Columns("EditionTexte_Supprimer").CellButtonAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            bEdi.Columns("EditionTexte_Supprimer").CellButtonAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            ' Hidden in consultation mode; AddLigne shows it when rows are added for editing.
            bEdi.Columns("EditionTexte_Supprimer").Hidden = True

            bEnt.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
            bEdi.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
            bEdi.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

            ' Couleur par default
            Dim Edition_Num As Integer = 0
            Dim editorOwnerSettings As New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            editorOwnerSettings.DataType = GetType(System.Drawing.Color)
            Dim editor As New Infragistics.Win.ColorPickerEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(editorOwnerSettings))
            '-> pas de couleur vide
            editor.AllowEmpty = False

            '=> paramétrage de la grille
            For Each rowEdition As UltraGridRow In grdEdition.Rows

                ' A DBNull edition number becomes 0 before the lists are fetched.
                Edition_Num = VELRELIA.Conversion.Convert.SiDbNull(rowEdition.Cells("Edition_Num").Value, VELRELIA.Conversion.Convert.RetourDbNull.Zero)

                Dim vl_Edi_Position As Infragistics.Win.ValueList = VELRELIA.ELRETRA.ListeEdition.ListeEditionELRETRA_Position(Edition_Num)
                Dim vl_Edi_Condition As Infragistics.Win.ValueList = VELRELIA.ELRETRA.ListeEdition.ListeEditionELRETRA_Condition(Edition_Num)

                ' An edition is expandable when it can take text lines (at least one list is
                ' non-empty); the HasChild test below also makes it expandable when it already has
                ' lines.
                If vl_Edi_Position.ValueListItems.Count > 0 OrElse vl_Edi_Condition.ValueListItems.Count > 0 Then
                    rowEdition.ExpansionIndicator = ShowExpansionIndicator.Always
                Else
                    rowEdition.ExpansionIndicator = ShowExpansionIndicator.Never
                End If

                If rowEdition.HasChild Then
                    rowEdition.ExpansionIndicator = ShowExpansionIndicator.Always
                    For Each rowEditionTexte As UltraGridRow In rowEdition.ChildBands(0).Rows
                        ' Every loaded line is a saved line, so it gets its X button and its
                        ' edition's drop-down lists.
                        rowEditionTexte.Cells("EditionTexte_Supprimer").Value = "X"
                        rowEditionTexte.Cells("EditionTexte_Position").ValueList = vl_Edi_Position
                        rowEditionTexte.Cells("EditionTexte_Condition").ValueList = vl_Edi_Condition
                    Next
                End If

            Next

            bEnt.Columns("Edition_Num").Width = 42
            bEnt.Columns("Edition_Titre").Width = 260
            bEdi.Columns("EditionTexte_Lib").Width = 120
            bEdi.Columns("EditionTexte_ContenuRTF").Width = 120
            bEdi.Columns("EditionTexte_Position").Width = 50
            bEdi.Columns("EditionTexte_Condition").Width = 115

            Me.grdEdition.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            Call grdEdition.Pyjama(bEnt, "Edition_Num")

            ' Moves the delete column to the last visible position of band 1.
            bEdi.Columns("EditionTexte_Supprimer").Header.VisiblePosition = bEdi.Columns.Count - 1
            Me.grdEdition.AfficheExpand = True
            grdEdition.UpdateData()
        Catch ex As Exception
            msgBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub SelectListeEdition()
        Dim Resultat As String = String.Empty
        Dim dtsetCAB As DataSet = Nothing

        Cursor.Current = Affichage.Curseur(Curseurs.Attente)
        ' *** EDITION SQL ***

        Resultat = "  SELECT ELRETRA_Edition.Edition_Id, Edition_Num, Edition_Titre, Edition_Titre_Defaut "
        Resultat &= " FROM ELRETRA_Edition "
        ' Ordering by number sets the order of the top-level rows.
        Resultat &= " ORDER BY Edition_Num "

        ' Each ExecuteSelect adds a named table to the same DataSet. On failure, the cursor is
        ' reset and the grid keeps its previous data.
        If Not BDD.ExecuteSelect(Resultat, "Edition", dtsetCAB) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Curseur(Curseurs.Normal)
            Exit Sub
        End If

        ' *** EDITIONTEXTE SQL ***
        Resultat = "  SELECT EditionTexte_Id, ELRETRA_EditionTexte.Edition_Id, " & _
                     "ELRETRA_EditionTexte.EditionTexte_Lib, EditionTexte_ContenuRTF, EditionTexte_ContenuRTF_Defaut, EditionTexte_Position, EditionTexte_Condition "
        Resultat &= " FROM ELRETRA_EditionTexte "
        Resultat &= "   INNER JOIN ELRETRA_Edition ON ELRETRA_EditionTexte.Edition_Id = ELRETRA_Edition.Edition_Id "
        ' Lines flagged as deleted are left out, which is how the logical deletion in
        ' UpdateEdition hides them.
        Resultat &= " WHERE EditionTexte_Supprime = False "
        ' Ordering by id fixes the order of the lines within each edition.
        Resultat &= " ORDER BY EditionTexte_Id "

        If Not BDD.ExecuteSelect(Resultat, "EditionTexte", dtsetCAB) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '' *** Creation de la relation en tant que telle ***
        Dim Column1 As DataColumn = dtsetCAB.Tables("Edition").Columns("Edition_Id")
        Dim Column2 As DataColumn = dtsetCAB.Tables("EditionTexte").Columns("Edition_Id")

        ' The last argument False creates the relation without constraints, so no unique or
        ' foreign-key constraint is added. The grid uses the relation to show text lines as band 1
        ' under their edition.
        Dim myrelation As New DataRelation("rel", Column1, Column2, False)
        dtsetCAB.Relations.Add(myrelation)

        '' *** Datacontrol ***   

        Call grdEdition.BeginUpdate()
        ' The active row is saved before the source is replaced and restored after
        ' ModifGridEdition has configured the new binding.
        grdEdition.ActiveRowSave()
        ' Clearing the source before assigning the new DataSet rebinds the grid from scratch.
        grdEdition.DataSource = Nothing
        grdEdition.DataSource = dtsetCAB
        grdEdition.DataBind()

        '' *** Gestion de la grille ***
        Call ModifGridEdition()

        grdEdition.ActiveRowRestaure()
        Call grdEdition.EndUpdate()
        Cursor.Current = Affichage.Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Gère les différentes séries de requêtes de mise à jour
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateEdition()
        Dim sSQLRequest As String = String.Empty
        Dim rvEdition As UltraGridRow = Nothing
        Dim rvTexte As UltraGridRow = Nothing
        ' Collects, across all editions, the ids of text lines still present in the grid; the
        ' final update flags every other line in the table as deleted.
        Dim sEditionTexteId As String = String.Empty
        Dim iEdition_Id As Integer, iTexteId As Integer

        Cursor.Current = Affichage.Curseur(Curseurs.Attente)
        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf Not BDD.BeginTransaction() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            For Each rvEdition In grdEdition.Rows
                iEdition_Id = CInt(rvEdition.Cells("Edition_Id").Value)

                ' --- Edition : UPDATE 
                If rvEdition.DataChanged Then
                    ' Only edited edition rows are written. The number goes in as its cell text
                    ' and the title through ToTxtBDD.
                    sSQLRequest = "  UPDATE ELRETRA_Edition "
                    sSQLRequest &= " SET "
                    sSQLRequest &= "   Edition_Num = " & rvEdition.Cells("Edition_Num").Text
                    sSQLRequest &= " , Edition_Titre = " & ToTxtBDD(rvEdition.Cells("Edition_Titre").Text)
                    sSQLRequest &= " WHERE Edition_Id = " & iEdition_Id

                    If Not BDD.ExecuteUpdate(sSQLRequest, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Erreur
                    End If
                End If

                ' --- Textes de l'Edition
                Dim dtSet As New DataSet()

                For Each rvTexte In rvEdition.ChildBands(0).Rows
                    ' A saved line keeps its id in the list whether or not it changed, so it is
                    ' not flagged deleted.
                    If Not IsDBNull(rvTexte.Cells("EditionTexte_Id").Value) Then
                        If sEditionTexteId.Length > 0 Then sEditionTexteId &= ", "
                        sEditionTexteId &= rvTexte.Cells("EditionTexte_Id").Value
                    End If

                    ' The last child is the placeholder and is never written.
                    If rvTexte.Index < rvEdition.ChildBands(0).Rows.Count - 1 Then
                        ' --- Nouvelle ligne
                        If IsDBNull(rvTexte.Cells("EditionTexte_Id").Value) Then

                            dtSet = Nothing
                            ' The new id is obtained from NextId and added to the keep list before
                            ' the INSERT, so the new line is not flagged deleted at the end.
                            If Not BDD.ExecuteStoredProcedure("SELECT NextId('ELRETRA_EditionTexte')", dtSet, False) Then
                                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo Erreur
                            Else
                                iTexteId = CInt(dtSet.Tables(0).Rows(0).Item(0))
                                If sEditionTexteId.Length > 0 Then sEditionTexteId &= ", "
                                sEditionTexteId &= iTexteId
                                sSQLRequest = "INSERT INTO ELRETRA_EditionTexte "
                                sSQLRequest &= "(EditionTexte_Id, Edition_Id, EditionTexte_Lib, EditionTexte_ContenuRTF, EditionTexte_ContenuRTF_Defaut, EditionTexte_Position, EditionTexte_Condition, EditionTexte_Supprime) "
                                sSQLRequest &= "VALUES ("
                                sSQLRequest &= iTexteId & ", "
                                sSQLRequest &= iEdition_Id & ", "
                                sSQLRequest &= ToTxtBDD(rvTexte.Cells("EditionTexte_Lib").Text) & ", "
                                sSQLRequest &= ToTxtBDD(rvTexte.Cells("EditionTexte_ContenuRTF").Text) & ", "
                                ' User-added lines get a Null default content, so the reset
                                ' buttons never apply to them.
                                sSQLRequest &= "Null, "
                                ' Position and Condition are placed in the SQL unquoted, or as
                                ' Null when the cell is DBNull.
                                sSQLRequest &= IIf(IsDBNull(rvTexte.Cells("EditionTexte_Position").Value), "Null", rvTexte.Cells("EditionTexte_Position").Value) & ", "
                                sSQLRequest &= IIf(IsDBNull(rvTexte.Cells("EditionTexte_Condition").Value), "Null", rvTexte.Cells("EditionTexte_Condition").Value) & ", "
                                sSQLRequest &= " False "
                                sSQLRequest &= ")"

                                If Not BDD.ExecuteInsert(sSQLRequest, False) Then
                                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    GoTo Erreur
                                End If

                            End If
                            ' --- Modification d'une ligne
                        ElseIf rvTexte.DataChanged Then
                            sSQLRequest = "UPDATE ELRETRA_EditionTexte "
                            sSQLRequest &= " SET "
                            sSQLRequest &= "   EditionTexte_Lib = " & ToTxtBDD(rvTexte.Cells("EditionTexte_Lib").Text)
                            sSQLRequest &= " , EditionTexte_ContenuRTF = " & ToTxtBDD(rvTexte.Cells("EditionTexte_ContenuRTF").Text)
                            sSQLRequest &= " , EditionTexte_Position = " & IIf(IsDBNull(rvTexte.Cells("EditionTexte_Position").Value), "Null", rvTexte.Cells("EditionTexte_Position").Value)
                            sSQLRequest &= " , EditionTexte_Condition = " & IIf(IsDBNull(rvTexte.Cells("EditionTexte_Condition").Value), "Null", rvTexte.Cells("EditionTexte_Condition").Value)
                            sSQLRequest &= " , EditionTexte_Supprime = False "
                            sSQLRequest &= " WHERE EditionTexte_Id = " & rvTexte.Cells("EditionTexte_Id").Value

                            If Not BDD.ExecuteUpdate(sSQLRequest, False) Then
                                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo Erreur
                            End If
                        End If
                    End If
                Next
            Next

            ' --- Suppression logique des lignes supprimées
            sSQLRequest = "UPDATE ELRETRA_EditionTexte "
            sSQLRequest &= " SET EditionTexte_Supprime = True "
            If sEditionTexteId.Length > 0 Then sSQLRequest &= " WHERE EditionTexte_Id NOT IN (" & sEditionTexteId & ") "
            If Not BDD.ExecuteUpdate(sSQLRequest, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Erreur
            Else
                ' --- Ok on commit
                If Not BDD.CommitTransaction() Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                ElseIf Not BDD.Close() Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    ' The reload shows the new ids and removes the placeholder rows.
                    Call SelectListeEdition()
                End If
            End If

' Reached both after a failed statement and after a successful reload, so the wait cursor is reset
' on either path.
Erreur:     Cursor.Current = Affichage.Curseur(Curseurs.Normal)
        End If

    End Sub

    ''' <summary>
    ''' Default entry point: loads the form and shows it.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        ChargeFeuille(True)
    End Sub

    Public Overloads Sub ChargeFeuille(ByVal Affiche As Boolean)

        ' The form always opens in consultation mode, with no placeholder rows.
        Me.grdEdition.ModeEdit = ModeEdit.Consultation
        ' The button bar and the four action buttons follow the user's rights on this screen.
        BoutonsEdition.AccesBoutons(Droit.Edition_ELRETRA_150_Parametrage_Edition)
        Call AccesControl(Droit.Edition_ELRETRA_150_Parametrage_Edition, Me.cmdDefautTout)
        Call AccesControl(Droit.Edition_ELRETRA_150_Parametrage_Edition, Me.cmdDefautTitre)
        Call AccesControl(Droit.Edition_ELRETRA_150_Parametrage_Edition, Me.cmdDefautTexte)
        Call AccesControl(Droit.Edition_ELRETRA_150_Parametrage_Edition, Me.cmdEditerRTF)
        ' ---Mise à jour la liste des éditions de la partie ELRETRA avant de charger la forme 
        Call VerifierListeEditionsELRETRA()
        SelectListeEdition()
        If Affiche Then
            Visible = True : Me.Focus()
        End If
        ' When the user's access type for this screen is Masquer, the form is closed right after
        ' loading.
        If Autorisation.TypeAcces(Droit.Edition_ELRETRA_150_Parametrage_Edition, True) = TypeAcces.Masquer Then
            Me.Close()
        End If
    End Sub

#End Region

End Class
