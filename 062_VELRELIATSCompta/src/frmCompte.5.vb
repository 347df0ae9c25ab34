' Manages three account tabs of the form: the class 4 and 5 grid (tab 5), the class 7 grid (tab 7)
' and the assigned-accounts tab (tab 8). Tab 7 follows a load, edit, validate and save cycle.
' SelectListeCompte7 fills grdCompte7 and calls ModifGridCompte7 to style it. Edits are checked by
' IsSaisieValideCompte7 and IsChangementsModuleValide7, then written by InsertCompte7,
' UpdateCompte7 or DeleteCompte7, and each of these reloads the grid after it commits. Each write
' opens BDD, starts a transaction, runs its statements, commits and closes, and it stops at the
' first call that returns False after showing BDD.ErrorMessage.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion
Imports VELRELIA.Forms

Partial Public Class frmCompte
    Inherits FormTS

    '------------------------------------------------------
    ' Gestion de l'onglet n°5 : Comptes 4 et 5
    '------------------------------------------------------

    Private Sub ModifGridCompte5()
        ' Modification de la largeur des colonnes
        Dim ugBandCpt As UltraGridBand
        Dim ugColCpt As UltraGridColumn
        Dim ugRowCpt As UltraGridRow
        Dim ColorGris As Color

        ' Each header caption is read from the label resources under the key form name, a dot,
        ' then the column key, so a renamed column needs a matching resource entry.
        ugBandCpt = Me.grdCompte5.Bands(0)
        For Each ugColCpt In ugBandCpt.Columns
            ugColCpt.Header.Caption = rmLibelle.GetString(Me.Name & "." & ugColCpt.Key)
        Next

        ' These MaxLength values limit what the user can type in the grid cells.
        ugBandCpt.Columns("Compte_Lib").MaxLength = 25
        ugBandCpt.Columns("Compte_Cpt_Affect").MaxLength = 10
        ugBandCpt.Columns("MoyPaiement_Abreviation").MaxLength = 5

        ' The identifier, lock flag, initial module, module and visibility columns stay in the row
        ' data for validation and colouring but are not shown on this tab.
        ugBandCpt.Columns("Compte_Id").Hidden = True
        ugBandCpt.Columns("MoyPaiement_Id").Hidden = True
        ugBandCpt.Columns("Compte_Bloque").Hidden = True
        ugBandCpt.Columns("Appli_Id_Initial").Hidden = True
        ugBandCpt.Columns("Appli_Id").Hidden = True
        ugBandCpt.Columns("Visible").Hidden = True

        ' Appli_Id gets the dedicated-module drop-down list here even though the column is hidden
        ' on this tab.
        ugBandCpt.Columns("Appli_Id").ValueList = ListAppliComptesDedies()
        ugBandCpt.Columns("Appli_Id").Style = ColumnStyle.DropDownList
        ugBandCpt.Columns("Appli_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        ugBandCpt.Columns("Compte_Cpt_Affect").CellAppearance.TextHAlign = HAlign.Right

        ugBandCpt.Columns("Compte_Lib").Width = 150
        ugBandCpt.Columns("Compte_Cpt_Affect").Width = 80
        ugBandCpt.Columns("MoyPaiement_Abreviation").Width = 80

        ' Row pass: a row that has a dedicated module is hidden when that module is not activated
        ' in ListAppli. A row with a null Appli_Id keeps whatever Hidden state it already had.
        For Each ugRowCpt In Me.grdCompte5.Rows
            If Not IsDBNull(ugRowCpt.Cells("Appli_Id").Value) Then
                ugRowCpt.Hidden = Not ListAppli.Item(ugRowCpt.Cells("Appli_Id").Value).IsActivate
            End If
            ' Visible is False when the account is linked to none of the user's authorised
            ' establishments.
            If ugRowCpt.Cells("Visible").Value = False Then
                ' Si le compte n'est pas visible, la ligne apparaît d'une autre couleur
                ugRowCpt.Appearance.ForeColor = Color.Gray
            Else
                ' ColorGris is never assigned here, so visible rows get the default, empty Color
                ' value rather than gray.
                ugRowCpt.Appearance.ForeColor = ColorGris
            End If
        Next

        ' The last column is stretched so the grid fills its width after the fixed widths set
        ' above.
        Me.grdCompte5.AutoFitStyle = AutoFitStyle.ExtendLastColumn

    End Sub

    ''' <summary>
    ''' Refuses a change of dedicated module on an account that IsCompteSupprimable reports as not
    ''' deletable. The first offending cell gets the focus and a message, and the function returns
    ''' False.
    ''' </summary>
    Private Function IsChangementsModuleValide5() As Boolean
        Dim ugRow As UltraGridRow
        Dim strMsg As String = String.Empty
        Dim i As Integer
        Dim iAppliInit As Integer
        Dim iAppliActu As Integer

        For i = 0 To Me.grdCompte5.Rows.Count - 1
            ugRow = Me.grdCompte5.Rows(i)
            ' A DBNull module counts as 0, so a null that stays null is not seen as a change.
            ' Example: the initial value is Null (0) and the current value is 3, so the row counts
            ' as changed and is checked.
            iAppliInit = CInt(IIf(IsDBNull(ugRow.Cells("Appli_Id_Initial").Value), 0, ugRow.Cells("Appli_Id_Initial").Value))
            iAppliActu = CInt(IIf(IsDBNull(ugRow.Cells("Appli_Id").Value), 0, ugRow.Cells("Appli_Id").Value))
            If iAppliInit <> iAppliActu AndAlso Not IsCompteSupprimable(ugRow.Cells("Compte_Id").Value) Then
                Me.grdCompte5.CellFocus(ugRow.Cells("Appli_Id"), "Le module dédié de ce compte ne peut plus être modifié")
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Checks every row in order and stops at the first problem, focusing the faulty cell. Tab 5
    ''' requires a label, an account number and an abbreviation, a number accepted by SaisieCompte
    ''' for class "5", and labels that are unique across all rows.
    ''' </summary>
    Private Function IsSaisieValideCompte5() As Boolean
        Dim ugRow As UltraGridRow
        Dim i As Integer
        Dim j As Integer

        For i = 0 To Me.grdCompte5.Rows.Count - 1
            ugRow = Me.grdCompte5.Rows(i)
            ' The checks use the trimmed Text, so a value made only of spaces counts as empty.
            If ugRow.Cells("Compte_Lib").Text.Trim = String.Empty Then
                Me.grdCompte5.CellFocus(ugRow.Cells("Compte_Lib"), "Un libellé de compte doit être saisi")
                Return False
            End If
            If ugRow.Cells("Compte_Cpt_Affect").Text.Trim = String.Empty Then
                Me.grdCompte5.CellFocus(ugRow.Cells("Compte_Cpt_Affect"), "Un numéro de compte doit être saisi. Il peut comporter des lettres")
                Return False
            End If
            If ugRow.Cells("MoyPaiement_Abreviation").Text.Trim = String.Empty Then
                Me.grdCompte5.CellFocus(ugRow.Cells("MoyPaiement_Abreviation"), "Une abréviation de compte doit être rempli")
                Return False
            End If

            ' The warning text is built from two message resources followed by the class digit
            ' "5". The grid overload used here takes the row index and the column key, not a cell.
            If Not SaisieCompte(ugRow.Cells("Compte_Cpt_Affect").Text, "5") Then
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSaisieCompte1") & vbNewLine & rmMessage.GetString(Me.Name & ".MsgBoxSaisieCompte2") & "5", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.grdCompte5.CellFocus(ugRow.Index, "Compte_Cpt_Affect")
                Return False
            End If

            ' Each row is compared only with the rows after it, so every pair is tested once.
            ' Labels are compared after trimming and with case taken into account.
            For j = i + 1 To Me.grdCompte5.Rows.Count - 1
                If ugRow.Cells("Compte_Lib").Text.Trim = Me.grdCompte5.Rows(j).Cells("Compte_Lib").Text.Trim Then
                    ' Only the earlier row's Hidden flag is tested. Example: row 0 "Banque" is
                    ' hidden and row 2 "Banque" is visible, so the focus goes to row 2 with the
                    ' hidden-account message. If row 0 is visible, the focus goes to row 0.
                    If ugRow.Hidden Then ' Le compte non caché ne peut avoir le même libéllé que le compte caché
                        Me.grdCompte5.CellFocus(Me.grdCompte5.Rows(j).Cells("Compte_Lib"), "Ce libellé est déjà utilisé par un compte caché")
                    Else
                        Me.grdCompte5.CellFocus(ugRow.Cells("Compte_Lib"), "Ce libellé est déjà utilisé par un autre compte")
                    End If
                    Return False
                End If
            Next
        Next

        Return True

    End Function

    '------------------------------------------------------
    ' Gestion de l'onglet n°7 : Comptes 7
    '------------------------------------------------------

    Private Sub ChargeTabPageCompte7()

        ' The tab opens in read mode: the buttons and the grid are set to no edit mode, and only
        ' read access is given before the list is loaded.
        Me.BoutonsCompte7.ModeEdit = ControlsLook.ModeEdit.Aucun
        Me.grdCompte7.ModeEdit = ControlsLook.ModeEdit.Aucun
        Me.BoutonsCompte7.AccesBoutons(Droit.Lecture)

        '-----------------------------------------------------
        ' Liste des comptes 7
        SelectListeCompte7()

    End Sub

    Private Sub SelectListeCompte7()
        Dim strSelect As String

        ' The wait cursor is restored at the end. If RempliGrid or ModifGridCompte7 throws,
        ' nothing here restores it.
        Cursor.Current = Curseur(Curseurs.Attente)

        ' Appli_Id is selected twice. The copy aliased Appli_Id_Initial keeps the loaded module,
        ' so IsChangementsModuleValide7 can compare it with the value after editing.
        strSelect = "SELECT Compte_Id, Compte_Lib, Compte_Cpt_Affect, Appli_Id AS Appli_Id_Initial, Appli_Id, Compte_Bloque, "
        ' Visible is a boolean made from a subquery: it is true when at least one TSC_CompteEtab
        ' link points to an establishment in the list returned by Autorisation.GetListEtab, which
        ' is placed as is inside IN (...).
        strSelect &= " (SELECT COUNT(Etab_Id) FROM TSC_CompteEtab WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id AND Etab_Id IN (" & Autorisation.GetListEtab & ") ) > 0 AS Visible "
        strSelect &= "FROM TSC_Compte "
        ' The class is chosen by the first character of the account number: every number starting
        ' with 7 is loaded, whatever module it has.
        strSelect &= "WHERE Compte_Cpt_Affect LIKE '7%' "
        strSelect &= "ORDER BY Compte_Cpt_Affect "

        ' BeginUpdate and EndUpdate enclose both the fill and the restyling, so the grid repaints
        ' only once when they are done.
        Me.grdCompte7.BeginUpdate()
        Me.grdCompte7.RempliGrid(strSelect, True, False, False, False)

        '-----------------------------------------------------
        ' Modification de l'affichage de la grille
        Me.ModifGridCompte7()

        Me.grdCompte7.EndUpdate()
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Saves the new class 7 account in two tables within one transaction and then reloads the
    ''' grid. It takes the last grid row as the row being entered, so it must be called while the
    ''' new row is still the last row.
    ''' </summary>
    Private Sub InsertCompte7()
        Dim ugRow As UltraGridRow
        Dim strInsert As String
        Dim dsInsert As DataSet
        Dim iNewId As Integer

        Cursor.Current = Curseur(Curseurs.Attente)

        ' Récupération de la ligne en cours de saisie
        ugRow = Me.grdCompte7.Rows(Me.grdCompte7.Rows.Count - 1)
        '-----------------------------------------------------
        ' Ouverture d'une connexion
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Début de la transaction
        If Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Insert dans la table TSC_Compte

        ' Récupération d'un nouveau Compte_Id
        strInsert = "SELECT NextId('TSC_Compte') "
        dsInsert = New DataSet
        ' NextId('TSC_Compte') returns the next identifier. It is read from the first cell of the
        ' first row of the result, and that value is used both as the account key and in the link
        ' insert below.
        If Not BDD.ExecuteSelect(strInsert, "Compte_Id", dsInsert, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If
        iNewId = CInt(dsInsert.Tables(0).Rows(0).Item(0))

        ' Construction de la requête
        strInsert = "INSERT INTO TSC_Compte "
        strInsert &= "(Compte_Id, Compte_Lib, Compte_Cpt_Affect, Appli_Id) "
        strInsert &= "VALUES ("
        strInsert &= iNewId & ", "
        ' The label and the trimmed account number go through ToTxtBDD before being placed in the
        ' SQL. A DBNull module is written as the literal Null.
        strInsert &= Conversion.Convert.ToTxtBDD(ugRow.Cells("Compte_Lib").Value) & ", "
        strInsert &= Conversion.Convert.ToTxtBDD(ugRow.Cells("Compte_Cpt_Affect").Value.ToString.Trim) & ", "
        strInsert &= IIf(IsDBNull(ugRow.Cells("Appli_Id").Value), "Null", ugRow.Cells("Appli_Id").Value) & " "
        strInsert &= ")"
        '-----------------------------------------------------
        ' Insertion du compte
        If Not BDD.ExecuteInsert(strInsert, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If
        '-----------------------------------------------------
        ' Insert dans la table TSC_CompteEtab
        strInsert = "INSERT INTO TSC_CompteEtab "
        ' INSERT ... SELECT creates one TSC_CompteEtab row for each TSF_Etab establishment in the
        ' user's authorised list. Example: with authorised establishments 2 and 5, two link rows
        ' are added with the new Compte_Id.
        strInsert &= " SELECT " & iNewId & ", TSF_Etab.Etab_Id FROM TSF_Etab where TSF_Etab.Etab_Id IN (" & Autorisation.GetListEtab & ") "

        '-----------------------------------------------------
        ' Insertion dans les établissement de ce compte
        If Not BDD.ExecuteInsert(strInsert, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Validation de la transaction
        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Fermeture d'une connexion
        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Liste des comptes 7
        SelectListeCompte7()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Writes back every grid row whose DataChanged flag is set, one UPDATE per row, all in the
    ''' same transaction. Unchanged rows send no statement, and when nothing changed the transaction
    ''' is committed empty before the reload.
    ''' </summary>
    Private Sub UpdateCompte7()
        Dim ugRow As UltraGridRow
        Dim strUpdate As String

        Cursor.Current = Curseur(Curseurs.Attente)

        '-----------------------------------------------------
        ' Ouverture d'une connexion
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Début de la transaction
        If Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Update dans la table TSC_Compte

        ' Construction de la requête
        For Each ugRow In Me.grdCompte7.Rows
            If ugRow.DataChanged Then
                strUpdate = "UPDATE TSC_Compte "
                strUpdate &= "SET "
                ' The update reads the displayed Text of the cells, while Appli_Id is read as
                ' Value so that a DBNull becomes the SQL literal Null.
                strUpdate &= "Compte_Lib = " & Conversion.Convert.ToTxtBDD(ugRow.Cells("Compte_Lib").Text) & ", "
                strUpdate &= "Compte_Cpt_Affect = " & Conversion.Convert.ToTxtBDD(ugRow.Cells("Compte_Cpt_Affect").Text.Trim) & ", "
                strUpdate &= "Appli_Id = " & IIf(IsDBNull(ugRow.Cells("Appli_Id").Value), "Null", ugRow.Cells("Appli_Id").Value) & " "
                ' The key comes from the hidden Compte_Id cell text, which the reload after the
                ' commit sets again for every row.
                strUpdate &= "WHERE Compte_Id = " & ugRow.Cells("Compte_Id").Text & " "

                If Not BDD.ExecuteUpdate(strUpdate, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Normal)
                    Exit Sub
                End If
            End If
        Next

        '-----------------------------------------------------
        ' Validation de la transaction
        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Fermeture d'une connexion
        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Liste des comptes 7
        SelectListeCompte7()

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Deletes the first selected row of grdCompte7, so at least one row must be selected before
    ''' this is called. The delete runs in a transaction and the grid is then reloaded.
    ''' </summary>
    Private Sub DeleteCompte7()
        Dim strDelete As String

        Cursor.Current = Curseur(Curseurs.Attente)

        '-----------------------------------------------------
        ' Ouverture d'une connexion
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Début de la transaction
        If Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Delete dans la table TSC_CptAffect
        strDelete = "DELETE "
        strDelete &= "FROM TSC_CptAffect "
        ' The TSC_CptAffect rows for this account are deleted before the account itself, so no
        ' assignment row is left pointing to a deleted account.
        strDelete &= "WHERE Compte_Id = " & Me.grdCompte7.Selected.Rows(0).Cells("Compte_Id").Text & " "

        ' Exécution de la requête
        If Not BDD.ExecuteDelete(strDelete) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Delete dans la table TSC_Compte

        ' Construction de la requête
        strDelete = "DELETE "
        strDelete &= "FROM TSC_Compte "
        strDelete &= "WHERE Compte_Id = " & Me.grdCompte7.Selected.Rows(0).Cells("Compte_Id").Text & " "

        ' Exécution de la requête
        If Not BDD.ExecuteDelete(strDelete) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Validation de la transaction
        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Fermeture d'une connexion
        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        '-----------------------------------------------------
        ' Liste des comptes 7
        Me.grdCompte7.ActiveRowSave()
        SelectListeCompte7()
        Me.grdCompte7.ActiveRowRestaure()

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub


    ''' <summary>
    ''' Styles grdCompte7 the same way as the tab 5 grid, except that Appli_Id stays visible here as
    ''' an editable drop-down of dedicated modules. The label is limited to 30 characters, and there
    ''' is no abbreviation column.
    ''' </summary>
    Private Sub ModifGridCompte7()
        Dim ugBandCpt As UltraGridBand
        Dim ugColCpt As UltraGridColumn
        Dim ugRowCpt As UltraGridRow
        Dim ColorGris As Color

        '-----------------------------------------------------
        ' Modification de la largeur des colonnes
        ugBandCpt = Me.grdCompte7.Bands(0)

        For Each ugColCpt In ugBandCpt.Columns
            ugColCpt.Header.Caption = rmLibelle.GetString(Me.Name & "." & ugColCpt.Key)
        Next

        ugBandCpt.Columns("Compte_Lib").MaxLength = 30
        ugBandCpt.Columns("Compte_Cpt_Affect").MaxLength = 10

        ugBandCpt.Columns("Compte_Id").Hidden = True
        ugBandCpt.Columns("Compte_Bloque").Hidden = True
        ugBandCpt.Columns("Appli_Id_Initial").Hidden = True
        ugBandCpt.Columns("Visible").Hidden = True

        ' This column's ValueList comes from ListAppliComptesDedies, so the drop-down offers only
        ' the modules returned by that function.
        ugBandCpt.Columns("Appli_Id").ValueList = ListAppliComptesDedies()
        ugBandCpt.Columns("Appli_Id").Style = ColumnStyle.DropDownList
        ugBandCpt.Columns("Appli_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        ugBandCpt.Columns("Compte_Cpt_Affect").CellAppearance.TextHAlign = HAlign.Right

        ugBandCpt.Columns("Compte_Lib").Width = 200

        ' Hidden depends on whether the account's module is activated. Gray text marks accounts
        ' that are not linked to any of the user's establishments.
        For Each ugRowCpt In Me.grdCompte7.Rows
            If Not IsDBNull(ugRowCpt.Cells("Appli_Id").Value) Then
                ugRowCpt.Hidden = Not ListAppli.Item(ugRowCpt.Cells("Appli_Id").Value).IsActivate
            End If
            If ugRowCpt.Cells("Visible").Value = False Then
                ' Si le compte n'est pas visible, la ligne apparaît d'une autre couleur
                ugRowCpt.Appearance.ForeColor = Color.Gray
            Else
                ugRowCpt.Appearance.ForeColor = ColorGris
            End If
        Next

        Me.grdCompte7.AutoFitStyle = AutoFitStyle.ExtendLastColumn
    End Sub

    ''' <summary>
    ''' Same rule as IsChangementsModuleValide5 applied to grdCompte7. It depends on the
    ''' Appli_Id_Initial column that SelectListeCompte7 fills with the loaded module.
    ''' </summary>
    Private Function IsChangementsModuleValide7() As Boolean
        Dim ugRow As UltraGridRow
        Dim strMsg As String = String.Empty
        Dim i As Integer
        Dim iAppliInit As Integer
        Dim iAppliActu As Integer

        For i = 0 To Me.grdCompte7.Rows.Count - 1
            ugRow = Me.grdCompte7.Rows(i)
            iAppliInit = CInt(IIf(IsDBNull(ugRow.Cells("Appli_Id_Initial").Value), 0, ugRow.Cells("Appli_Id_Initial").Value))
            iAppliActu = CInt(IIf(IsDBNull(ugRow.Cells("Appli_Id").Value), 0, ugRow.Cells("Appli_Id").Value))
            If iAppliInit <> iAppliActu AndAlso Not IsCompteSupprimable(ugRow.Cells("Compte_Id").Value) Then
                Me.grdCompte7.CellFocus(ugRow.Cells("Appli_Id"), "Le module dédié de ce compte ne peut plus être modifié")
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Same checks as IsSaisieValideCompte5 for class "7", without the abbreviation check because
    ''' this grid has no such column.
    ''' </summary>
    Private Function IsSaisieValideCompte7() As Boolean
        Dim ugRow As UltraGridRow
        Dim i As Integer
        Dim j As Integer

        For i = 0 To Me.grdCompte7.Rows.Count - 1
            ugRow = Me.grdCompte7.Rows(i)
            If ugRow.Cells("Compte_Lib").Text.Trim = String.Empty Then
                Me.grdCompte7.CellFocus(ugRow.Cells("Compte_Lib"), "Un libellé de compte doit être saisi")
                Return False
            End If
            If ugRow.Cells("Compte_Cpt_Affect").Text.Trim = String.Empty Then
                Me.grdCompte7.CellFocus(ugRow.Cells("Compte_Cpt_Affect"), "Un numéro de compte doit être saisi. Il peut comporter des lettres")
                Return False
            End If

            If Not SaisieCompte(ugRow.Cells("Compte_Cpt_Affect").Text, "7") Then
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSaisieCompte1") & vbNewLine & rmMessage.GetString(Me.Name & ".MsgBoxSaisieCompte2") & "7", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.grdCompte7.CellFocus(ugRow.Index, "Compte_Cpt_Affect")
                Return False
            End If

            ' Quadratic scan over all pairs of rows. The first duplicate label found ends the
            ' validation.
            For j = i + 1 To Me.grdCompte7.Rows.Count - 1
                If ugRow.Cells("Compte_Lib").Text.Trim = Me.grdCompte7.Rows(j).Cells("Compte_Lib").Text.Trim Then
                    If ugRow.Hidden Then ' Le compte non caché ne peut avoir le même libéllé que le compte caché
                        Me.grdCompte7.CellFocus(Me.grdCompte7.Rows(j).Cells("Compte_Lib"), "Ce libellé est déjà utilisé par un compte caché")
                    Else
                        Me.grdCompte7.CellFocus(ugRow.Cells("Compte_Lib"), "Ce libellé est déjà utilisé par un autre compte")
                    End If
                    Return False
                End If
            Next

        Next

        Return True

    End Function

    '------------------------------------------------
    ' Gestion de l'onglet n°8 : Comptes affectés
    '------------------------------------------------
    Private Sub ModeSaisieCptAffect(ByVal _Saisie As Boolean)
        '------------------------------------------------
        ' Gestion des comboBox
        cboEtab.Enabled = Not _Saisie

        '------------------------------------------------
        ' Gestion des boutons d'impression
        cmdImprimerLiaisonCompte.Enabled = Not _Saisie
        ' In entry mode, the establishment choice and the link printing are locked and the import
        ' is enabled. In read mode, it is the other way round.
        cmdImporter.Enabled = _Saisie

    End Sub

    ''' <summary>
    ''' Resets the assigned-accounts tab to read mode and rebuilds both account drop-down lists. The
    ''' lists are built before cboEtab.Init, so they are filled when the establishment combo is
    ''' initialised.
    ''' </summary>
    Private Sub ChargeTabPageCptAffect()

        Me.BoutonsCptAffect.ModeEdit = ControlsLook.ModeEdit.Aucun
        Me.grdCptAffect.ModeEdit = ControlsLook.ModeEdit.Aucun

        '------------------------------------------------
        ' Gestion des boutons d'importation
        Me.cmdImporter.Visible = ListEtabConfig.Count <> 1

        Me.BoutonsCptAffect.AccesBoutons(Droit.Lecture)
        Call Me.SelectListeCptAffect4()
        Call Me.SelectListeCptAffect7()

        '------------------------------------------------
        ' Initialisation du cboEtab
        Me.cboEtab.Init()

    End Sub

    ' Remplit la ValueList des comptes 4 sans module dédié
    Private Sub SelectListeCptAffect4()
        Dim strSelect As String

        Cursor.Current = Curseur(Curseurs.Attente)

        ' Each item shows the label and the number joined by " - " with the SQL || operator. The
        ' text column reuses the name Compte_Cpt_Affect, and the Compte_Id column gives the item
        ' value.
        strSelect = "SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Cpt_Affect "
        strSelect &= "FROM TSC_Compte "
        strSelect &= "WHERE Compte_Cpt_Affect LIKE '4%' "
        ' Accounts with a dedicated module are left out, so only general class 4 accounts can be
        ' chosen in an assignment.
        strSelect &= "AND Appli_Id Is Null "
        strSelect &= "ORDER BY Compte_Cpt_Affect "

        ListCompte4 = RempliValueList(strSelect, "Compte_Id", "Compte_Cpt_Affect")
        ' An item with a Nothing value and a blank label is added so that a cell can be set back
        ' to no account.
        ListCompte4.ValueListItems.Add(Nothing, " ")

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ' Remplit la ValueList des comptes 7 sans module dédié
    Private Sub SelectListeCptAffect7()
        Dim strSelect As String

        Cursor.Current = Curseur(Curseurs.Attente)

        strSelect = "SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Cpt_Affect "
        strSelect &= "FROM TSC_Compte "
        strSelect &= "WHERE Compte_Cpt_Affect LIKE '7%' "
        strSelect &= "AND Appli_Id Is Null "
        strSelect &= "ORDER BY Compte_Cpt_Affect "

        ' ListCompte7 is replaced by a new list each time this runs, so it reflects TSC_Compte at
        ' the moment it is called.
        ListCompte7 = RempliValueList(strSelect, "Compte_Id", "Compte_Cpt_Affect")
        ListCompte7.ValueListItems.Add(Nothing, " ")

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Saisie ou consultation des comptes : l'impression est coupée pendant la saisie, et l'onglet
    ''' des comptes affectés gère en plus l'établissement et l'import.
    ''' </summary>
    Private Sub ModeSaisieCompte(ByVal _Saisie As Boolean)
        ' ModeSaisie is set before any other change, so it holds the new mode even when the
        ' selected tab is not the assigned-accounts tab.
        ModeSaisie = _Saisie
        cmdImprimerClasse4.Enabled = Not _Saisie
        cmdImprimerClasse5.Enabled = Not _Saisie
        cmdImprimerClasse7.Enabled = Not _Saisie
        ' The SelectedTab check avoids a null access when no tab is selected, and the key "Affect"
        ' limits the extra combo and import handling to tab 8.
        If Me.tabCompte.SelectedTab IsNot Nothing AndAlso Me.tabCompte.SelectedTab.Key = "Affect" Then ModeSaisieCptAffect(_Saisie)
    End Sub

End Class
