' Handles the simple and multiple balance-transfer screens of this form, moving amounts from a
' debit account either to another account (TS_TS) or to a receivable, the Creance (TS_TSRODL), for
' one or many hosts. In the multiple tab, each propagate button copies a header value into every
' grid row, recomputes that row's balance through GetSolde or GetSoldeCreanceText, commits the
' grid with UpdateData and then calls ValideTransfertMultiple. The transfer button checks the
' visible rows, asks for confirmations, checks the user's rights and then calls
' TransfertSoldeMultiple. The form field _TypeTransfert drives which columns, labels, panels and
' checks apply throughout. Tab loading sets each loaded tab's Tag to True, and ResetTab clears
' every Tag except the selected tab's.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Validation
Imports VELRELIA.DataClass
Imports VELRELIA.DateTime
Imports VELRELIA.Conversion
Imports VELRELIA.IO

Imports VELRELIA.Environnement

Partial Public Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

#Region "Variables privées"
#End Region

#Region "Transfert de solde multiple"
    ''' <summary>
    ''' Does nothing unless the combo holds a non-zero account and the grid has rows. Each row gets
    ''' the account and a balance recomputed for that row's own host, because a balance depends on
    ''' both the account and the host.
    ''' </summary>
    Private Sub cmdPropagerMultipleCompteDebit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropagerMultipleCompteDebit.Click

        ' The IsDBNull and Nothing tests must come first: AndAlso stops before the "<> 0"
        ' comparison, which would fail on a DBNull value.
        If IsDBNull(cboMultipleCompteDebit.Value) = False AndAlso Not cboMultipleCompteDebit.Value Is Nothing AndAlso cboMultipleCompteDebit.Value <> 0 AndAlso
            grdMultipleHote.Rows.Count > 0 Then
            If System.Windows.Forms.MessageBox.Show("Etes-vous sûr de vouloir propager ce compte à débiter à toutes les lignes du tableau ?", System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
                For Each Row In grdMultipleHote.Rows
                    Row.Cells("CompteDebit_Id").Value = cboMultipleCompteDebit.Value
                    Row.Cells("CompteDebit_Solde").Value = GetSolde(cboMultipleCompteDebit.Value, Row.Cells("Hote_Id").Value)
                Next
                grdMultipleHote.UpdateData()
                ValideTransfertMultiple()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the debit propagation for the credit side, refreshing CompteCredit_Solde for each
    ''' row's host.
    ''' </summary>
    Private Sub cmdPropagerMultipleCompteCredit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropagerMultipleCompteCredit.Click

        If IsDBNull(cboMultipleCompteCredit.Value) = False AndAlso Not cboMultipleCompteCredit.Value Is Nothing AndAlso cboMultipleCompteCredit.Value <> 0 AndAlso
            grdMultipleHote.Rows.Count > 0 Then
            If System.Windows.Forms.MessageBox.Show("Etes-vous sûr de vouloir propager ce compte à créditer à toutes les lignes du tableau ?", System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
                For Each Row In grdMultipleHote.Rows
                    Row.Cells("CompteCredit_Id").Value = cboMultipleCompteCredit.Value
                    Row.Cells("CompteCredit_Solde").Value = GetSolde(cboMultipleCompteCredit.Value, Row.Cells("Hote_Id").Value)
                Next
                grdMultipleHote.UpdateData()
                ValideTransfertMultiple()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up, for each row, the receivable matching the chosen period together with the row's
    ''' establishment and host. The row's Creance columns are then filled or cleared from that
    ''' lookup.
    ''' </summary>
    Private Sub cmdPropagerMultiplePeriode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropagerMultiplePeriode.Click

        If IsDBNull(cboMultiplePeriode.Value) = False AndAlso Not cboMultiplePeriode.Value Is Nothing AndAlso cboMultiplePeriode.Value <> 0 AndAlso
            grdMultipleHote.Rows.Count > 0 Then
            If System.Windows.Forms.MessageBox.Show("Etes-vous sûr de vouloir propager cette période de destination du transfert à toutes les lignes du tableau ?", System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
                Dim Creance_Contentieux As Boolean = False
                Dim Creance_Id As Integer = 0
                For Each Row In grdMultipleHote.Rows
                    ' Reset before each lookup, so that if GetCreance leaves the flag untouched, a
                    ' True from the previous row does not carry over.
                    Creance_Contentieux = False
                    Creance_Id = Me.GetCreance(cboMultiplePeriode.Value, Row.Cells("Etab_Id").Value, Row.Cells("Hote_Id").Value, Creance_Contentieux)
                    ' A Creance_Id of 0 or less means no receivable was found. The row's id and
                    ' balance are then set to Nothing, not 0, and the contentieux flag keeps the
                    ' value the lookup left.
                    If Creance_Id > 0 Then
                        Row.Cells("Creance_Id").Value = Creance_Id
                        Row.Cells("Creance_Solde").Value = GetSoldeCreanceText(Creance_Id)
                    Else
                        Row.Cells("Creance_Id").Value = Nothing
                        Row.Cells("Creance_Solde").Value = Nothing
                    End If
                    Row.Cells("Creance_Contentieux").Value = Creance_Contentieux
                Next
                grdMultipleHote.UpdateData()
                ValideTransfertMultiple()
            End If
        End If

    End Sub

    ''' <summary>
    ''' This guard has no Nothing test, only DBNull and zero. A zero amount is never propagated.
    ''' </summary>
    Private Sub cmdPropagerMultipleMontant_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropagerMultipleMontant.Click

        If IsDBNull(txtMultipleMontant.Value) = False AndAlso txtMultipleMontant.Value <> 0 AndAlso
            grdMultipleHote.Rows.Count > 0 Then
            If System.Windows.Forms.MessageBox.Show("Etes-vous sûr de vouloir propager ce montant à toutes les lignes du tableau ?", System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
                For Each Row In grdMultipleHote.Rows
                    ' Copies the editor's Text, not its Value, so every row receives the amount
                    ' exactly as displayed by the masked control.
                    Row.Cells("Montant").Value = CType(txtMultipleMontant, Infragistics.Win.UltraWinEditors.UltraWinEditorMaskedControlBase).Text
                Next
                grdMultipleHote.UpdateData()
                ValideTransfertMultiple()
            End If
        End If

    End Sub

    ''' <summary>
    ''' No confirmation is asked. Every row, filtered out or not, gets the debit balance floored at
    ''' zero: a balance of 120.50 gives 120.50 and a balance of -30 gives 0.
    ''' </summary>
    Private Sub cmdMultiplePrendrePositif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultiplePrendrePositif.Click

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each Row In grdMultipleHote.Rows
            Row.Cells("Montant").Value = Math.Max(0, CType(Row.Cells("CompteDebit_Solde").Value, Double))
        Next
        grdMultipleHote.UpdateData()
        ValideTransfertMultiple()

    End Sub

    ''' <summary>
    ''' Fills each row with the amount needed to bring the target balance back up to zero. The
    ''' target is the receivable balance for TS_TSRODL and the credit account balance otherwise.
    ''' Example: a target balance of -45.20 is negated to 45.20, and a balance of +10 becomes -10
    ''' and is floored to 0.
    ''' </summary>
    Private Sub cmdMultipleComblerNegatif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultipleComblerNegatif.Click

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each Row In grdMultipleHote.Rows
            If _TypeTransfert = Journal.TypeTransf.TS_TSRODL Then
                Row.Cells("Montant").Value = Math.Max(0, CType(-Row.Cells("Creance_Solde").Value, Double))
            Else
                Row.Cells("Montant").Value = Math.Max(0, CType(-Row.Cells("CompteCredit_Solde").Value, Double))
            End If
        Next
        grdMultipleHote.UpdateData()
        ValideTransfertMultiple()

    End Sub

    Private Sub BoutonsHoteMultiple_AjouterClick() Handles BoutonsHoteMultiple.AjouterClick
        Dim Fiche As New Forms.frmHoteSelect

        Fiche.FiltreFicheBloque = False
        Fiche.FiltreFicheCache = False
        Fiche.FiltreFicheSupprime = False

        ' Cancel is set on the button control before the selection dialog opens, whatever the user
        ' then picks.
        BoutonsHoteMultiple.Cancel = True

        If Fiche.ShowDialog = DialogResult.OK Then
            ' Affichage de l'Hote sélectionné
            Dim listHote As String = Fiche.Valeur
            ' Fiche.Valeur is treated as a comma-separated list of ids. Empty entries are dropped,
            ' so an empty result such as "," leaves the grid and validation untouched.
            If listHote.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries).Length > 0 Then
                ' When AjouteHotesMultiple returns a positive count, focus moves to the Montant
                ' cell of the last row so the amount can be typed straight away.
                If AjouteHotesMultiple(Fiche.Valeur) > 0 Then
                    grdMultipleHote.CellFocus(grdMultipleHote.Rows.Count - 1, "Montant")
                End If

                grdMultipleHote.UpdateData()
                ValideTransfertMultiple()
            End If
        End If
    End Sub

    ''' <summary>
    ''' At least one row must be selected, and the deletion must be confirmed. Otherwise the user is
    ''' asked to select a host first.
    ''' </summary>
    Private Sub BoutonsHoteMultiple_SupprimerClick() Handles BoutonsHoteMultiple.SupprimerClick

        If grdMultipleHote.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprHoteMultiple"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                SupprHoteMultiple()
                ValideTransfertMultiple()
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub grdMultipleHote_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdMultipleHote.KeyPress

        ' The filtering applies to the Montant column only; other columns accept any key.
        If grdMultipleHote.ActiveCell.Column.Key.ToLower = "Montant".ToLower Then
            ' The first "." or "," typed is rewritten to the system decimal separator, and any
            ' further separator is swallowed. Example with a comma separator: "12" then "." gives
            ' "12,", and a later "," is ignored.
            If e.KeyChar = "." = True Or e.KeyChar = "," = True Then
                If grdMultipleHote.ActiveCell.Text.IndexOf(".") = -1 And grdMultipleHote.ActiveCell.Text.IndexOf(",") = -1 Then
                    e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                Else
                    e.Handled = True
                End If
            ElseIf Asc(e.KeyChar) <> Keys.Back AndAlso Not Validation.Validate.IsValidKey(Asc(e.KeyChar), Validation.Validate.TypeSaise.Numerique) Then
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub grdMultipleHote_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdMultipleHote.CellChange

        ' Commits the edited cell first so that e.Cell.Value holds the new value before the
        ' dependent balance columns are recomputed.
        grdMultipleHote.UpdateData()
        grdMultipleHote.Update()

        Select Case e.Cell.Column.Key.ToLower
            Case "CompteDebit_Id".ToLower
                ' A cleared account shows a balance of 0 rather than keeping the stale balance of
                ' the previous account.
                If Not e.Cell.Value Is Nothing Then
                    e.Cell.Row.Cells("CompteDebit_Solde").Value = GetSolde(e.Cell.Value, e.Cell.Row.Cells("Hote_Id").Value)
                Else
                    e.Cell.Row.Cells("CompteDebit_Solde").Value = 0
                End If
            Case "Creance_Id".ToLower
                ' For a selected receivable, the balance comes from GetSoldeCreanceText and the
                ' contentieux flag is read from ELRETRA_Creance. A value of 0 or less resets both.
                If e.Cell.Value > 0 Then
                    e.Cell.Row.Cells("Creance_Solde").Value = GetSoldeCreanceText(e.Cell.Value)
                    Dim ds As New DataSet
                    ' CInt forces the id to an integer before it is concatenated into the query
                    ' text.
                    Dim sql As String = "SELECT Creance_Contentieux FROM ELRETRA_Creance WHERE Creance_Id = " & CStr(CInt(e.Cell.Value))
                    If BDD.ExecuteSelect(sql, "Creance", ds) = False Then
                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Windows.Forms.Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                        ' On a query error the method leaves before ValideTransfertMultiple, so
                        ' validation is not re-run for this edit.
                        Exit Sub
                    Else
                        If ds.Tables(0).Rows.Count > 0 Then
                            e.Cell.Row.Cells("Creance_Contentieux").Value = ds.Tables(0).Rows(0).Item("Creance_Contentieux")
                        End If
                    End If
                Else
                    e.Cell.Row.Cells("Creance_Solde").Value = 0
                    e.Cell.Row.Cells("Creance_Contentieux").Value = False
                End If
            Case "CompteCredit_Id".ToLower
                If Not e.Cell.Value Is Nothing Then
                    e.Cell.Row.Cells("CompteCredit_Solde").Value = GetSolde(e.Cell.Value, e.Cell.Row.Cells("Hote_Id").Value)
                Else
                    e.Cell.Row.Cells("CompteCredit_Solde").Value = 0
                End If
        End Select
        ValideTransfertMultiple()
    End Sub

    ''' <summary>
    ''' The transfer runs in stages: a pre-scan of rows, an optional overdraft warning, a rights
    ''' check, a final confirmation, and then TransfertSoldeMultiple.
    ''' </summary>
    Private Sub cmdTransfererMultiple_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTransfererMultiple.Click

        Dim ExcedentTransfert As Boolean = False

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each Row In grdMultipleHote.Rows
            ' Only rows that are visible and hold a positive numeric amount are checked. Empty or
            ' zero lines are ignored.
            If Row.IsFilteredOut = False AndAlso IsNumeric(Row.Cells("Montant").Value) AndAlso Row.Cells("Montant").Value > 0 Then
                ' An amount above the debit balance does not block anything; it only flags the
                ' warning asked later. Example: balance 50 with amount 80 sets the flag and the
                ' scan goes on.
                If Row.Cells("CompteDebit_Solde").Value < Row.Cells("Montant").Value Then
                    ExcedentTransfert = True
                End If
                ' Hard errors stop at the first offending row, focus its cell with a message and
                ' abandon the whole transfer. For TS_TSRODL the error is a receivable in
                ' litigation; otherwise it is a debit account equal to the credit account.
                If _TypeTransfert = Journal.TypeTransf.TS_TSRODL Then
                    If Row.Cells("Creance_Contentieux").Value = True Then
                        grdMultipleHote.CellFocus(Row.Cells("Creance_Id"), "Impossible de transférer vers une créance au contentieux")
                        Exit Sub
                    End If
                Else
                    If Row.Cells("CompteDebit_Id").Value = Row.Cells("CompteCredit_Id").Value Then
                        grdMultipleHote.CellFocus(Row.Cells("CompteCredit_Id"), "Impossible de transférer vers le même compte")
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' This warning is a Yes/No/Cancel question, and both No and Cancel abort. It is only asked
        ' when at least one row exceeds its balance.
        If ExcedentTransfert AndAlso MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConfimerTransfertMultiplePlusQueSolde"), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> DialogResult.Yes Then
            Exit Sub
        End If

        ' On vérifie si l'utilisateur a le droit de transférer du Solde
        If Autorisation.TypeAcces(Droit.TS_TRANSFERT, True) <> TypeAcces.Modification Then
            Exit Sub
        End If

        If MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConfimerTransfertMultiple"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' On success the grid is reset and the button disabled. The form closes only when its
            ' parent is not the main form, and the success message is shown even after closing.
            If TransfertSoldeMultiple() Then
                InitGrilleMultiple()
                cmdTransfererMultiple.Enabled = False

                If Me.ParentForm IsNot Variables.fMain Then
                    Me.Close()
                End If
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxTransfertOk"), Application.ProductName, MessageBoxButtons.OK)
            End If
        End If

    End Sub
#End Region

#Region "Transfert de solde simple"

    ''' <summary>
    ''' In entry mode (Saisie True) every tab except the selected one is disabled so the user cannot
    ''' leave mid-edit. With False, all tabs are enabled again. The flag is then stored in
    ''' ModeSaisie.
    ''' </summary>
    Private Sub ModeControlTransfert(ByVal Saisie As Boolean)
        Dim Tab As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each Tab In tabTransfert.Tabs
            If Tab.Selected = True Then
                Tab.Enabled = True
            Else
                Tab.Enabled = Not Saisie
            End If
        Next

        Select Case tabTransfert.SelectedTab.Key
            Case "Simple"

            Case "Historique"

            Case "Regroupement"

            Case "Multiple"

        End Select
        ModeSaisie = Saisie
    End Sub

    ''' <summary>
    ''' The tab is marked as loaded first, and the interface is adapted to the transfer type before
    ''' the page loads so that the page's setup sees the right panels. The method always ends by
    ''' leaving entry mode.
    ''' </summary>
    Private Sub ChargeTabTransfert()
        tabTransfert.SelectedTab.Tag = True

        AdapterInterfaceSuivantTypeTransfert()

        Select Case tabTransfert.SelectedTab.Key
            Case "Simple"
                ChargeTabPageSimple()
            Case "Historique"
                ChargeTabPageHistorique()
            Case "Regroupement"
                ChargeTabPageRegroupement()
            Case "Multiple"
                ChargeTabPageMultiple()
        End Select

        ModeControlTransfert(False)
    End Sub

    ''' <summary>
    ''' Clears the loaded mark on every tab and keeps it only on the currently selected one.
    ''' </summary>
    Private Sub ResetTab()
        Dim Tab As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each Tab In tabTransfert.Tabs
            Tab.Tag = False
        Next
        tabTransfert.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Panel and image visibility depend only on whether the type is TS_TSRODL. Titles and option
    ''' texts are set for TS_TS and TS_TSRODL only; any other type keeps the current texts.
    ''' </summary>
    Private Sub AdapterInterfaceSuivantTypeTransfert()
        Dim TransfertELRETRA As Boolean = (_TypeTransfert = Journal.TypeTransf.TS_TSRODL)

        chkOnlyNonSoldees.Visible = TransfertELRETRA
        pnlELRETRARegroupement.Visible = TransfertELRETRA
        grpCompteBeneficiaire.Visible = Not TransfertELRETRA
        imgRepartTS.Visible = Not TransfertELRETRA
        imgRepartELRETRA.Visible = TransfertELRETRA
        imgRegroupTS.Visible = Not TransfertELRETRA
        imgRegroupELRETRA.Visible = TransfertELRETRA
        pnlELRETRAMultiple.Visible = TransfertELRETRA

        Select Case _TypeTransfert
            Case Journal.TypeTransf.TS_TS
                lblTitreHisto.Text = "Historique des transferts"
                optNbDonateur.Items(0).DisplayText = "Afficher les transferts depuis 1 seul Donateur vers 1 ou plusieurs Bénéficiaires"
                optNbDonateur.Items(1).DisplayText = "Afficher les transferts depuis plusieurs Donateurs vers 1 seul Bénéficiaire"

                lblTitre.Text = "Transfert depuis 1 seul Donateur" & vbCrLf & "vers 1 ou plusieurs Bénéficiaires"
                lblTitreRegroup.Text = "Transfert depuis plusieurs Donateurs" & vbCrLf & "vers 1 seul Bénéficiaire"
            Case Journal.TypeTransf.TS_TSRODL
                lblTitreHisto.Text = "Historique des transferts de LorbeVo vers les Droits Constatés"
                optNbDonateur.Items(0).DisplayText = "Afficher les transferts depuis 1 compte vers 1 ou plusieurs Créances"
                optNbDonateur.Items(1).DisplayText = "Afficher les transferts depuis plusieurs comptes vers 1 seule Créance Bénéficiaire"

                lblTitre.Text = "Transfert depuis 1 seul Donateur" & vbCrLf & "vers 1 ou plusieurs Créances Bénéficiaires"
                lblTitreRegroup.Text = "Transfert depuis plusieurs Comptes Donateurs" & vbCrLf & "vers 1 seule Créance Bénéficiaire"
        End Select

    End Sub

    ''' <summary>
    ''' Applies the TS_TRANSFERT rights to the tab and its buttons, puts the host buttons in consult
    ''' mode and the grid in entry mode. The donor identity is reset and preloaded with _Hote_Id
    ''' only when it is positive.
    ''' </summary>
    Private Sub ChargeTabPageSimple()
        Autorisation.AccesTab(Droit.TS_TRANSFERT, tabTransfert.Tabs("Simple"))

        cmdTransferer.AccesBoutons(Droit.TS_TRANSFERT)

        BoutonsHote.AccesBoutons(Droit.TS_TRANSFERT)
        BoutonsHote.ModeEdit = ControlsLook.ModeEdit.Consult
        grdBeneficiaires.ModeEdit = ControlsLook.ModeEdit.Saisie

        IdentiteDonateur.Init()
        If _Hote_Id > 0 Then
            IdentiteDonateur.Hote_Id = _Hote_Id
        End If

        SelectListeCompteDonat()

        ' ListCompte must be built before InitGrille, which binds it as the drop-down list of the
        ' Compte_Id column.
        ListCompte = SelectListeCompteMultiBenef(0)
        InitGrille()

        cmdTransferer.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds the beneficiary grid from scratch on an empty DataTable, inside
    ''' BeginUpdate/EndUpdate so the grid is not redrawn for every column change.
    ''' </summary>
    Private Sub InitGrille()
        grdBeneficiaires.BeginUpdate()

        grdBeneficiaires.DataSource = New DataTable
        With grdBeneficiaires.Bands(0)
            ' Suppression des colonnes
            .Columns.ClearUnbound()

            ' Ajout des colonnes
            .Columns.Add("Hote_Id")
            .Columns.Add("Hote_Mode")
            .Columns.Add("Hote_EleNom", rmLibelle.GetString(Me.Name & ".hote_elenom"))
            .Columns.Add("Hote_ElePre", rmLibelle.GetString(Me.Name & ".hote_elepre"))
            .Columns.Add("Division_Divcod", rmLibelle.GetString(Me.Name & ".division_divcod"))
            .Columns.Add("Solde", rmLibelle.GetString(Me.Name & ".solde"))
            ' Only TS_TSRODL adds the receivable columns. The later property settings test the
            ' same type so they never touch columns that were not created.
            If _TypeTransfert = Journal.TypeTransf.TS_TSRODL Then
                .Columns.Add("Solde_Num", rmLibelle.GetString(Me.Name & ".solde_num"))
                .Columns.Add("Creance_Id", rmLibelle.GetString(Me.Name & ".creance_id"))
                .Columns.Add("Creance_Lib", rmLibelle.GetString(Me.Name & ".creance_lib"))
            End If
            .Columns.Add("Compte_Id", rmLibelle.GetString(Me.Name & ".compte_id"))
            .Columns.Add("Montant", rmLibelle.GetString(Me.Name & ".montant"))

            ' Initialisation des propriétés
            .Columns("Hote_Id").Hidden = True
            .Columns("Hote_Mode").Hidden = True
            If _TypeTransfert = Journal.TypeTransf.TS_TSRODL Then
                .Columns("Creance_Id").Hidden = True
                .Columns("Solde_Num").Hidden = True
            End If
            grdBeneficiaires.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Ajout d'une calculatrice
            Dim calc As New Infragistics.Win.UltraWinEditors.UltraWinCalc.UltraCalculatorDropDown
            calc.CalculatorDropDownStyle = Infragistics.Win.UltraWinEditors.UltraWinCalc.CalculatorDropDownStyle.CalculatorWithEditCtrl

            .Columns("Montant").EditorControl = calc

            If _TypeTransfert = Journal.TypeTransf.TS_TSRODL Then
                .Columns("Solde_Num").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateTime
            End If
            .Columns("Solde").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
            .Columns("Montant").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CurrencyPositive

            ' The Solde mask allows a sign, such as -1234.56. The Montant mask has no sign and at
            ' most four integer digits, so 9999.99 is the largest amount it accepts.
            .Columns("Solde").MaskInput = "-nnnn.nn"
            .Columns("Montant").MaskInput = "nnnn.nn"
            .Columns("Montant").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            .Columns("Montant").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

            .Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

            .Columns("Compte_Id").ValueList = ListCompte
            .Columns("Compte_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            ' Only TS_TS shows the account drop-down button on activation. For TS_TSRODL a click
            ' on Compte_Id selects the row instead.
            If _TypeTransfert = Journal.TypeTransf.TS_TS Then
                .Columns("Compte_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            End If
            ' Informational columns select the whole row when clicked instead of entering edit
            ' mode.
            .Columns("Hote_EleNom").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .Columns("Hote_ElePre").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .Columns("Division_Divcod").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .Columns("Solde").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            If _TypeTransfert = Journal.TypeTransf.TS_TSRODL Then
                .Columns("Creance_Lib").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                .Columns("Compte_Id").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            End If
        End With
        ' The total label is reset to match the empty grid.
        lblTotal.Text = "0"
        grdBeneficiaires.Pyjama()
        grdBeneficiaires.UpdateData()
        grdBeneficiaires.EndUpdate()
    End Sub

    ''' <summary>
    ''' Returns the balance of an account for a host as decimal text built by AmountToDecimal. An
    ''' account of 0 or a host of -1 returns "0,00" without any lookup. Cell values passed in are
    ''' converted implicitly to Integer.
    ''' </summary>
    Private Function GetSolde(ByVal _Compte_Id As Integer, ByVal _Hote_Id As Integer) As String
        If _Compte_Id <> 0 And _Hote_Id <> -1 Then
            Return Conversion.Convert.AmountToDecimal(Journal.GetSoldeCompte(_Compte_Id, _Hote_Id))
        End If
        Return "0,00"
    End Function

    ''' <summary>
    ''' Unlike GetSolde, this checks the form field _Hote_Id rather than a parameter, so a form host
    ''' of -1 returns "0,00" for every receivable. A zero receivable id or a failed balance lookup
    ''' gives the same "0,00".
    ''' </summary>
    Private Function GetSoldeCreanceText(ByVal _Creance_Id As Integer) As String
        Dim MontantELRETRA As Integer
        If _Creance_Id <> 0 And _Hote_Id <> -1 Then
            If ELRETRA.GetSoldeCreance(_Creance_Id, MontantELRETRA) = False Then
                Return "0,00"
            Else
                Return Conversion.Convert.AmountToDecimal(MontantELRETRA)
            End If
        End If
        Return "0,00"
    End Function

#End Region

End Class
