' Manages two account grids on the form: grdCompte4, whose existing rows can be edited and
' deleted, and grdCompte5, which lists accounts joined to a payment method and supports insert,
' update and delete. Every write follows the same sequence on the shared BDD object: Open,
' BeginTransaction, one or more SQL statements built as strings, CommitTransaction, Close, then a
' reload through the matching SelectListe routine. Any step that returns False shows
' BDD.ErrorMessage and the later steps are not run. The validation functions walk the grid rows,
' move focus to the first offending cell and return False. Layout routines such as
' ModifGridCompte5 run after the grid is filled, between BeginUpdate and EndUpdate.
Imports system.Resources
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Imports VELRELIA.Data
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Validation
Imports VELRELIA.Conversion

Partial Public Class frmCompte
    Inherits FormTS


    '******************
    '*** COMPTE 4 ****
    '*****************
    Private Sub UpdateCompte4()
        Dim sReq As String
        Dim bErreur As Boolean

        ' The hourglass set here is switched back to the pointer at the end of the method, and
        ' every failure branch falls through to that line.
        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        ' bErreur records a failed UPDATE so that the commit below is skipped.
        bErreur = False

        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If BDD.BeginTransaction() = False Then
                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' Every row is visited, but only rows whose DataChanged flag is set produce an
                ' UPDATE, so an unchanged grid still gets a transaction, a commit and a reload.
                Dim grdRowEnum As RowEnumerator = grdCompte4.Rows.GetEnumerator()
                Dim grdRow As UltraGridRow
                While grdRowEnum.MoveNext()
                    grdRow = grdRowEnum.Current
                    If grdRow.DataChanged = True Then
                        sReq = "UPDATE TSC_Compte "
                        sReq &= "SET "
                        ' Compte_Lib is written as typed, while Compte_Cpt_Affect is trimmed
                        ' first; both pass through Convert.ToTxtBDD before being placed in the SQL
                        ' text.
                        sReq &= "Compte_Lib = " & Convert.ToTxtBDD(grdRow.Cells("Compte_Lib").Text) & ", "
                        sReq &= "Compte_Cpt_Affect = " & Convert.ToTxtBDD(grdRow.Cells("Compte_Cpt_Affect").Text.Trim) & ", "
                        ' A DBNull module becomes the literal Null, which detaches the account
                        ' from any application; otherwise the id is concatenated as is, giving for
                        ' example Appli_Id = 3.
                        sReq &= "Appli_Id = " & IIf(IsDBNull(grdRow.Cells("Appli_Id").Value), "Null", grdRow.Cells("Appli_Id").Value) & " "
                        sReq &= "WHERE Compte_Id = " & grdRow.Cells("Compte_Id").Text & " "

                        ' The first failing statement ends the loop, so the rows after it are not
                        ' sent and CommitTransaction is not called.
                        If BDD.ExecuteUpdate(sReq, False) = False Then
                            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            bErreur = True
                            Exit While
                        End If

                    End If
                End While

                If bErreur = False Then
                    If BDD.CommitTransaction() = False Then
                        MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' The grid is reloaded only after the connection has closed successfully.
                        If BDD.Close() = False Then
                            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            'On recharge sans se reposionner car les lignes vont bouger
                            SelectListeCompte4()
                        End If
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Pointeur)

    End Sub

    Private Sub DeleteCompte4()
        Dim sReq As String

        'Tests préalables avables dans IsDeletable() sur le Compte comme sur les CategSpe
        'Pas de double test dans TS_Grid à gauche et à droite

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If BDD.BeginTransaction() = False Then
                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'Delete des CptAffect avant delete du Compte
                sReq = "DELETE "
                sReq &= "FROM TSC_CptAffect "
                ' Only the first selected row is used, so at least one row of grdCompte4 must be
                ' selected; both DELETE statements target that same Compte_Id.
                sReq &= "WHERE Compte_Id = " & grdCompte4.Selected.Rows(0).Cells("Compte_Id").Text & " "

                ' Both deletions run in one transaction, and CommitTransaction is reached only
                ' when each of them succeeds, so a commit always covers both removals.
                If BDD.ExecuteDelete(sReq) = False Then
                    MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    sReq = "DELETE "
                    sReq &= "FROM TSC_Compte "
                    sReq &= "WHERE Compte_Id = " & grdCompte4.Selected.Rows(0).Cells("Compte_Id").Text & " "

                    If BDD.ExecuteDelete(sReq) = False Then
                        MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        If BDD.CommitTransaction = False Then
                            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If BDD.Close() = False Then
                                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                ' The active row position is saved before SelectListeCompte4
                                ' rebuilds the rows and is restored afterwards.
                                grdCompte4.ActiveRowSave()

                                SelectListeCompte4()

                                grdCompte4.ActiveRowRestaure()
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Pointeur)

    End Sub


    Private Sub ModifGridCompte4()
        Dim band As UltraGridBand
        Dim oColumn As UltraGridColumn
        Dim oColumnEnum As ColumnEnumerator
        Dim oRowEnum As RowEnumerator
        Dim oRow As UltraGridRow
        Dim clr As Color

        ' Only the first band is configured, so the grid is handled as a flat list.
        band = grdCompte4.Bands(0)

        oColumnEnum = band.Columns.GetEnumerator
        While oColumnEnum.MoveNext()
            oColumn = oColumnEnum.Current
            ' Each header caption is read from rmLibelle under the form's Name, a dot and the
            ' column key; for example, the Compte_Lib column reads the entry named Name &
            ' ".Compte_Lib".
            oColumn.Header.Caption = rmLibelle.GetString(Name & "." & oColumn.Key)
        End While

        ' These are edit limits: 30 characters for the label and 10 for the account number.
        band.Columns("Compte_Lib").MaxLength = 30
        band.Columns("Compte_Cpt_Affect").MaxLength = 10

        ' These columns stay in the cells for the SQL and validation code but are not displayed;
        ' Appli_Id_Initial holds the module as it was loaded, for IsChangementsModuleValide4.
        band.Columns("Compte_Id").Hidden = True
        band.Columns("Compte_Bloque").Hidden = True
        band.Columns("Appli_Id_Initial").Hidden = True

        ' Visible drives only the grey colouring below and is never shown.
        band.Columns("Visible").Hidden = True

        ' Impose une ValueList décrivant les applications disponibles
        band.Columns("Appli_Id").ValueList = ListAppliComptesDedies()
        ' The DropDownList style limits the cell to values from the list returned by
        ' ListAppliComptesDedies, and the button appears only once the cell is activated.
        band.Columns("Appli_Id").Style = ColumnStyle.DropDownList
        band.Columns("Appli_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        band.Columns("Compte_Cpt_Affect").CellAppearance.TextHAlign = HAlign.Right

        band.Columns("Compte_Lib").Width = 200

        oRowEnum = grdCompte4.Rows.GetEnumerator

        ' Display is decided row by row: a row with a module is hidden when ListAppli, looked up
        ' with its Appli_Id value, reports that module as not activated; rows with a null module
        ' are left as they are here.
        While oRowEnum.MoveNext()
            oRow = oRowEnum.Current
            ' Cache les Comptes pour des Applications se verrouillant nativement
            If Not IsDBNull(oRow.Cells("Appli_Id").Value) Then oRow.Hidden = Not ListAppli.Item(CInt(oRow.Cells("Appli_Id").Value)).IsActivate()
            ' Griser ceux Visible = False
            If oRow.Cells("Visible").Value = False Then
                oRow.Appearance.ForeColor = Color.Gray
            Else
                oRow.Appearance.ForeColor = clr
            End If

        End While

        ' ExtendLastColumn stretches the last visible column to fill the grid width, alongside the
        ' fixed 200-pixel label width.
        grdCompte4.AutoFitStyle = AutoFitStyle.ExtendLastColumn

    End Sub

    Private Function IsChangementsModuleValide4() As Boolean
        Dim nAppli As Integer
        Dim nCptgInit As Integer
        Dim oRow As UltraGridRow
        Dim sAppliModif As String = String.Empty

        For nCptg As Integer = 0 To grdCompte4.Rows.Count - 1
            oRow = grdCompte4.Rows(nCptg)
            ' A null Appli_Id or Appli_Id_Initial is read as 0, so null to null counts as
            ' unchanged, while null to 3 or 3 to null counts as a module change.
            nCptgInit = IIf(IsDBNull(oRow.Cells("Appli_Id_Initial").Value), 0, oRow.Cells("Appli_Id_Initial").Value)
            nAppli = IIf(IsDBNull(oRow.Cells("Appli_Id").Value), 0, oRow.Cells("Appli_Id").Value)
            ' Only edited rows whose module differs from the loaded value are checked; if
            ' IsCompteSupprimable returns False for such a row, focus moves to its Appli_Id cell
            ' with the message and the scan stops there.
            If (oRow.DataChanged = True) And (nCptgInit <> nAppli) Then
                If IsCompteSupprimable(oRow.Cells("Compte_Id").Value) = False Then
                    grdCompte4.CellFocus(oRow.Cells("Appli_Id"), "Le module dédié de ce compte ne peut plus être modifié")
                    Return False
                End If
            End If
        Next

        ' The result is True when no row has a blocked module change, which includes an empty
        ' grid.
        Return True
    End Function

    Private Function IsSaisieValideCompte4() As Boolean
        Dim nCptg2 As Integer
        Dim oRow As UltraGridRow

        ' Rows are checked in grid order and the first failure wins: empty label, then empty
        ' account number, then SaisieCompte rejecting the number for "4", then a duplicate label
        ' further down.
        For nCptg1 As Integer = 0 To grdCompte4.Rows.Count - 1
            oRow = grdCompte4.Rows(nCptg1)

            If oRow.Cells("Compte_Lib").Text.Trim = String.Empty Then
                grdCompte4.CellFocus(oRow.Cells("Compte_Lib"), "Un libellé de compte doit être saisi")
                Return False
            End If

            If oRow.Cells("Compte_Cpt_Affect").Text.Trim = String.Empty Then
                grdCompte4.CellFocus(oRow.Cells("Compte_Cpt_Affect"), "Un numéro de compte doit être saisi. Il peut comporter des lettres")
                Return False
            End If

            If SaisieCompte(oRow.Cells("Compte_Cpt_Affect").Text, "4") = False Then
                ' The message is built from two rmMessage entries followed by the literal 4, and
                ' focus is then moved with the index-and-key overload of CellFocus, without a
                ' message.
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSaisieCompte1") & ControlChars.NewLine & rmMessage.GetString(Name & ".MsgBoxSaisieCompte2") & "4", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                grdCompte4.CellFocus(oRow.Index, "Compte_Cpt_Affect")
                Return False
            End If

            nCptg2 = 0

            ' Each row is compared only with the rows after it, so each pair is tested once; with
            ' three rows, row 0 is checked against rows 1 and 2, row 1 against row 2, and row 2
            ' against none. Labels are compared after trimming.
            For nCptg2 = nCptg1 + 1 To grdCompte4.Rows.Count - 1
                If oRow.Cells("Compte_Lib").Text.Trim = grdCompte4.Rows(nCptg2).Cells("Compte_Lib").Text.Trim Then
                    ' When the earlier row of the pair is hidden, focus goes to the later row,
                    ' whose label clashes with a hidden account.
                    If oRow.Hidden = True Then
                        grdCompte4.CellFocus(grdCompte4.Rows(nCptg2).Cells("Compte_Lib"), "Ce libellé est déjà utilisé par un compte caché")
                    Else
                        grdCompte4.CellFocus(oRow.Cells("Compte_Lib"), "Ce libellé est déjà utilisé par un autre compte")
                    End If
                    Return False
                End If
            Next
        Next

        Return True

    End Function

    '******************
    '*** COMPTE 5 ****
    '*****************


    Private Sub ChargeTabPageCompte5()
        ' The tab opens with both the buttons and the grid in read mode, and button access is set
        ' for the Ecriture right before the list loads.
        BoutonsCompte5.ModeEdit = ModeEdit.Read
        grdCompte5.ModeEdit = ModeEdit.Read

        BoutonsCompte5.AccesBoutons(Droit.Ecriture)

        SelectListeCompte5()
    End Sub


    Private Sub SelectListeCompte5()
        Dim sReq As String

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        ' Appli_Id is selected twice: the copy aliased Appli_Id_Initial keeps the module as
        ' loaded, so later edits to Appli_Id can be compared with it.
        sReq = "SELECT TSC_Compte.Compte_Id, TSC_Compte.Compte_Lib, TSC_Compte.Compte_Cpt_Affect, TSC_MoyPaiement.MoyPaiement_Id, TSC_MoyPaiement.MoyPaiement_Abreviation, TSC_Compte.Appli_Id AS Appli_Id_Initial, TSC_Compte.Appli_Id, TSC_Compte.Compte_Bloque, "
        ' Visible is true when at least one TSC_CompteEtab row links the account to an
        ' establishment in the GetListEtab list; an account linked only to other establishments
        ' still loads, with Visible false.
        sReq &= " (SELECT COUNT(Etab_Id) FROM TSC_CompteEtab WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id AND Etab_Id IN (" & GetListEtab() & ") ) > 0 AS Visible "
        sReq &= "FROM TSC_Compte "
        ' The inner join keeps only accounts that have a TSC_MoyPaiement row, and the LIKE '5%'
        ' condition limits them to account numbers starting with 5; an account with two payment
        ' methods would appear twice.
        sReq &= "INNER JOIN TSC_MoyPaiement ON TSC_Compte.Compte_Id = TSC_MoyPaiement.Compte_Id "
        sReq &= "AND TSC_Compte.Compte_Cpt_Affect LIKE '5%' "
        sReq &= "ORDER BY TSC_Compte.Compte_Cpt_Affect "

        ' BeginUpdate and EndUpdate bracket both the fill and the ModifGridCompte5 layout pass.
        grdCompte5.BeginUpdate()

        grdCompte5.RempliGrid(sReq, True, False, False, False)

        ModifGridCompte5()

        grdCompte5.EndUpdate()

        Cursor.Current = Affichage.Curseur(Curseurs.Pointeur)

    End Sub


    Private Sub InsertCompte5()
        Dim sReq As String
        Dim oRow As UltraGridRow
        Dim nCompte As Integer
        Dim dsResultat As New DataSet

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        ' The new account is read from the last grid row, so the row being inserted must be the
        ' last row of grdCompte5.
        oRow = grdCompte5.Rows(grdCompte5.Rows.Count - 1)

        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If BDD.BeginTransaction() = False Then
                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Compte')", dsResultat, False) = False Then
                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                nCompte = dsResultat.Tables(0).Rows(0).Item(0)

                'INSERT DE TSC_Compte

                sReq = "INSERT INTO TSC_Compte "
                sReq &= "(Compte_Id, Compte_Lib, Compte_Cpt_Affect, Appli_Id) "
                sReq &= "VALUES ( "
                sReq &= nCompte & ", "
                sReq &= Convert.ToTxtBDD(oRow.Cells("Compte_Lib").Value) & ", "
                sReq &= Convert.ToTxtBDD(oRow.Cells("Compte_Cpt_Affect").Value.ToString.Trim) & ", "
                ' A DBNull module is written as the SQL literal Null; otherwise the id value is
                ' concatenated directly.
                sReq &= IIf(IsDBNull(oRow.Cells("Appli_Id").Value), "Null", oRow.Cells("Appli_Id").Value) & " "
                sReq &= ") "

                If BDD.ExecuteInsert(sReq, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    'INSERT DE TSC_MoyPaiement

                    sReq = "INSERT INTO TSC_MoyPaiement "
                    sReq &= "(MoyPaiement_Id, MoyPaiement_Lib, MoyPaiement_Abreviation, Compte_Id) "
                    sReq &= "VALUES ( "
                    ' The payment method id is generated by NextId inside the INSERT itself, so it
                    ' is never read back; its label copies the account label.
                    sReq &= "NextId('TSC_MoyPaiement'), "
                    sReq &= Convert.ToTxtBDD(oRow.Cells("Compte_Lib").Value) & ", "
                    sReq &= Convert.ToTxtBDD(oRow.Cells("MoyPaiement_Abreviation").Value) & ", "
                    sReq &= nCompte & " "
                    sReq &= ") "

                    If BDD.ExecuteInsert(sReq, False) = False Then
                        MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        'INSERT DANS TSC_CompteEtab

                        sReq = "INSERT INTO TSC_CompteEtab "
                        ' One TSC_CompteEtab row is inserted for each id in the GetListEtab list
                        ' that exists in TSF_Etab; with ids 1 and 3, the account gets two links,
                        ' and its Visible column is true on reload.
                        sReq &= " SELECT " & nCompte & ", TSF_Etab.Etab_Id FROM TSF_Etab where TSF_Etab.Etab_Id IN (" & GetListEtab() & ") "

                        If BDD.ExecuteInsert(sReq, False) = False Then
                            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If BDD.CommitTransaction() = False Then
                                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                If BDD.Close() = False Then
                                    MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    ' The reload does not restore the position, because the new
                                    ' row takes its place in account-number order.
                                    SelectListeCompte5()
                                End If
                            End If
                        End If

                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Pointeur)
    End Sub

    Private Sub UpdateCompte5()
        Dim oRowEnum As RowEnumerator
        Dim oRow As UltraGridRow
        Dim sReq As String
        Dim bErreur As Boolean

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        bErreur = False

        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            If BDD.BeginTransaction() = False Then
                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                oRowEnum = grdCompte5.Rows.GetEnumerator

                While oRowEnum.MoveNext()
                    oRow = oRowEnum.Current
                    ' For each edited row, the account is updated first and then its payment
                    ' method; MoyPaiement_Lib is kept equal to Compte_Lib, as InsertCompte5 writes
                    ' it.
                    If oRow.DataChanged = True Then
                        sReq = "UPDATE TSC_Compte "
                        sReq &= "SET "
                        sReq &= "Compte_Lib = " & Convert.ToTxtBDD(oRow.Cells("Compte_Lib").Text) & ", "
                        sReq &= "Compte_Cpt_Affect = " & Convert.ToTxtBDD(oRow.Cells("Compte_Cpt_Affect").Text.Trim) & ", "
                        sReq &= "Appli_Id = " & IIf(IsDBNull(oRow.Cells("Appli_Id").Value), "Null", oRow.Cells("Appli_Id").Value) & " "
                        sReq &= "WHERE Compte_Id = " & oRow.Cells("Compte_Id").Text & " "

                        If BDD.ExecuteUpdate(sReq, False) = False Then
                            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            bErreur = True
                            Exit While
                        Else
                            sReq = "UPDATE TSC_MoyPaiement "
                            sReq &= "SET "
                            sReq &= "MoyPaiement_Lib = " & Convert.ToTxtBDD(oRow.Cells("Compte_Lib").Text) & ", "
                            sReq &= "MoyPaiement_Abreviation = " & Convert.ToTxtBDD(oRow.Cells("MoyPaiement_Abreviation").Text) & " "
                            ' The payment method is matched by the MoyPaiement_Id loaded with the
                            ' row, not by Compte_Id.
                            sReq &= "WHERE MoyPaiement_Id = " & oRow.Cells("MoyPaiement_Id").Text & " "

                            ' A failure on either statement sets bErreur and ends the loop, so
                            ' nothing is committed, including a TSC_Compte update that succeeded
                            ' before the failing TSC_MoyPaiement update.
                            If BDD.ExecuteUpdate(sReq, False) = False Then
                                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                bErreur = True
                                Exit While
                            End If
                        End If
                    End If
                End While

                If bErreur = False Then
                    If BDD.CommitTransaction() = False Then
                        MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        If BDD.Close() = False Then
                            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' recharge la grille sans se reposionner car les lignes vont bouger
                            SelectListeCompte5()
                        End If
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Pointeur)
    End Sub

    Private Sub DeleteCompte5()
        Dim sReq As String

        'Tests préalables avables dans IsDeleteable() sur le Compte comme sur les MoyPaiements

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If BDD.BeginTransaction() = False Then
                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                'Delete des MoyPaiement avant delete du Compte
                sReq = "DELETE "
                sReq &= "FROM TSC_MoyPaiement "
                ' The payment method of the first selected row is deleted by its MoyPaiement_Id
                ' before the account row, and both deletions share one transaction that is
                ' committed only if both succeed.
                sReq &= "WHERE MoyPaiement_Id = " & grdCompte5.Selected.Rows(0).Cells("MoyPaiement_Id").Text & " "

                If BDD.ExecuteDelete(sReq, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    sReq = "DELETE "
                    sReq &= "FROM TSC_Compte "
                    sReq &= "WHERE Compte_Id = " & grdCompte5.Selected.Rows(0).Cells("Compte_Id").Text & " "

                    If BDD.ExecuteDelete(sReq, False) = False Then
                        MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        If BDD.CommitTransaction = False Then
                            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If BDD.Close() = False Then
                                MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                ' The active row is saved and restored around the reload, in the
                                ' same way as DeleteCompte4 does.
                                grdCompte5.ActiveRowSave()

                                SelectListeCompte5()

                                grdCompte5.ActiveRowRestaure()
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Pointeur)
    End Sub

End Class
