' Handles the user events of a balance-transfer form with three areas: moving a donor's account
' balance to one or more beneficiaries, browsing and printing the history of past transfers, and
' grouping several donors' balances onto one beneficiary account or credit. Selection handlers
' store the chosen host in the shared _Hote_Id field and refresh balance labels through GetSolde.
' Edit handlers then recompute totals and re-evaluate the action buttons through ValideTransfert
' or IsSaisieValideRegroupement. The action buttons ask for confirmation, check write access, call
' TransfertSolde or RegroupementSolde, and reset the inputs on success. _TypeTransfert selects
' between account and credit behaviour in the grouping and printing code.
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Conversion.Convert

Partial Public Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

#Region "Chargement de la form"

    ''' <summary>
    ''' The tab handler is attached here at load time rather than with a Handles clause, so tab
    ''' changes raised before the form loads are not processed.
    ''' </summary>
    Private Sub frmTransfertSolde_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler tabTransfert.SelectedTabChanged, AddressOf tabTransfert_SelectedTabChanged
    End Sub
#End Region


#Region "Gestion des Tab (Transfert/Historique/Incohérence"

    ''' <summary>
    ''' Charge l'onglet sélectionné s'il n'a pas encore été chargé
    ''' </summary>
    ''' <param name="sender">L'objet qui a déclenché l'evènement</param>
    ''' <param name="e">Les paramètres de l'evènement</param>
    ''' <remarks></remarks>
    Private Sub tabTransfert_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' fix mantis 01186 c'est la methode ChargeTabTransfert qui est appelee 
        If tabTransfert.SelectedTab.Tag Is Nothing OrElse tabTransfert.SelectedTab.Tag = False Then

            ' The selected tab's Tag works as a loaded marker: Nothing or False means it has not
            ' been loaded yet. ChargeTabTransfert is the call made whichever tab becomes selected.
            ChargeTabTransfert()

        End If

    End Sub

#End Region

#Region "Gestion Transfert"

#Region "Grille JournalHote - TSHTTJO"
    ''' <summary>
    ''' _Hote_Id is shared with the other handlers; cmdRepriseDonateur_Click later adds this same
    ''' host as a beneficiary. The account list is reloaded first because the balance is read from
    ''' cboCompte.Value, which depends on that list.
    ''' </summary>
    Private Sub IdentiteDonateur_HoteSelected() Handles IdentiteDonateur.HoteSelected
        _Hote_Id = IdentiteDonateur.Hote_Id
        SelectListeCompteDonat()
        lblSolde.Text = GetSolde(cboCompte.Value, IdentiteDonateur.Hote_Id)
        ValideTransfert()
    End Sub

    ''' <summary>
    ''' Choosing another donor account only refreshes the displayed balance and the transfer
    ''' validation; the host stays the same.
    ''' </summary>
    Private Sub cboCompte_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCompte.RowSelected
        lblSolde.Text = GetSolde(cboCompte.Value, IdentiteDonateur.Hote_Id)
        ValideTransfert()
    End Sub

#End Region


    Private Sub grdBeneficiaires_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdBeneficiaires.CellChange
        If e.Cell.Column.Key = "Compte_Id" Then
            ' The cell shows the account's display text, so FindStringExact looks it up in
            ' ListCompte and its DataValue is used as the account id. The balance is then fetched
            ' for that account and that row's own host.
            e.Cell.Row.Cells.Item("Solde").Value = GetSolde(ListCompte.ValueListItems.Item(ListCompte.FindStringExact(e.Cell.Row.Cells.Item("Compte_Id").Text)).DataValue, e.Cell.Row.Cells.Item("Hote_Id").Value)
        End If

        ' Amounts are limited to two decimals while typing. Example with a comma separator:
        ' "12,345" has the separator at 2 and length 6, and 2 < 3, so it is cut to Substring(0, 5)
        ' = "12,34". "12,34" gives 2 < 2, so it is left unchanged.
        If e.Cell.Column.Key = "Montant" Then
            'fix mantis 01566
            Dim intPosSeparator As Integer

            ' On regarde s'il y a + de 2 chiffres apres le séparateur decimal
            intPosSeparator = grdBeneficiaires.ActiveCell.Text.IndexOf(Environnement.Environnement.GetDecimalSeparator)

            If intPosSeparator <> -1 AndAlso intPosSeparator < grdBeneficiaires.ActiveCell.Text.Length - 3 Then

                grdBeneficiaires.ActiveCell.Value = CStr(grdBeneficiaires.ActiveCell.Text.Substring(0, Math.Min(intPosSeparator + 3, grdBeneficiaires.ActiveCell.Text.Length)))
                ' On place le curseur dans la cellule
                grdBeneficiaires.ActiveCell.SelStart = CStr(grdBeneficiaires.ActiveCell.Value).ToString.Length

            End If

            ' The total is recalculated on every amount keystroke, whether or not the text was
            ' cut.
            CalculTotalTransfert()

        End If

        ' Changing either the amount or the account can change whether the transfer is valid, so
        ' both re-run the validation.
        If e.Cell.Column.Key = "Montant" Or _
            e.Cell.Column.Key = "Compte_Id" Then
            ValideTransfert()
        End If

    End Sub

#Region "Onglet Transfert - Gestion des Bénéficiaire"
    ''' <summary>
    ''' The search dialog returns -1 when no host was picked, and nothing is added in that case.
    ''' </summary>
    Private Sub cmdRecherche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecherche.Click
        Dim fhote As New Forms.frmHoteRecherche

        fhote.ListerVisible = True
        fhote.SelectBand = Forms.HoteRechercheReponse.RechercheRapide
        fhote.SetFocus(TriHote.Elenom)
        If fhote.ShowDialog() = DialogResult.OK Then
            If fhote.Hote_Id <> -1 Then
                If AjouteHotes(fhote.Hote_Id) > 0 Then
                    ' AjouteHotes returns how many rows it added. When that count is positive,
                    ' focus goes to the amount of the last grid row.
                    grdBeneficiaires.CellFocus(grdBeneficiaires.Rows.Count - 1, "Montant")
                End If
                ' The transfer button is disabled after any addition. The edit handlers above call
                ' ValideTransfert again once amounts are entered.
                cmdTransferer.Enabled = False
            End If
        End If
    End Sub

    Private Sub BoutonsHote_AjouterClick() Handles BoutonsHote.AjouterClick
        Dim fHoteSelect As New Forms.frmHoteSelect
        fHoteSelect.FiltreFicheBloque = False
        fHoteSelect.FiltreFicheCache = False
        fHoteSelect.FiltreFicheSupprime = False
        'bug 00527 objet pas instancié si on clique sur annuler / Cancel = true
        BoutonsHote.Cancel = True

        'fiche 01035
        If fHoteSelect.ShowDialog() = DialogResult.OK Then
            'Fix mantis 01471 le nom de la fct ajouteHote est trompeur on lui passe des IDs
            If fHoteSelect.Valeur.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries).Length > 0 Then
                ' Valeur holds a comma-separated list of host ids. Empty entries are ignored in
                ' the check, and the whole string is passed to AjouteHotes.
                If AjouteHotes(fHoteSelect.Valeur) > 0 Then
                    grdBeneficiaires.CellFocus(grdBeneficiaires.Rows.Count - 1, "Montant")
                End If
                cmdTransferer.Enabled = False
            End If
        End If
    End Sub

    Private Sub BoutonsHote_SupprimerClick() Handles BoutonsHote.SupprimerClick
        ' Deletion needs at least one selected row and a Yes answer. The total and validation are
        ' recomputed afterwards because removed rows may have carried amounts.
        If grdBeneficiaires.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxSupprHote"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                SupprHote()
                CalculTotalTransfert()
                ValideTransfert()
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

#End Region

    Private Sub cmdRepriseDonateur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRepriseDonateur.Click
        ' Adds the donor currently held in _Hote_Id as a beneficiary row, for example to move
        ' money between that donor's own accounts.
        If AjouteHotes(_Hote_Id) > 0 Then
            'bugid 0172
            grdBeneficiaires.CellFocus(grdBeneficiaires.Rows.Count - 1, "Montant")
        End If
        cmdTransferer.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills each beneficiary with the amount that brings a negative balance back to zero. Example:
    ''' Solde -25.50 gives Montant 25.50. Rows whose balance is DBNull, Nothing, zero or positive
    ''' keep their amount.
    ''' </summary>
    Private Sub cmdComblerTout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdComblerTout.Click
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        'on boucle sur les lignes du transfert

        rowEnum = grdBeneficiaires.Rows.GetEnumerator()
        While rowEnum.MoveNext()
            row = rowEnum.Current
            If Not IsDBNull(row.Cells.Item("Solde").Value) AndAlso _
             Not row.Cells.Item("Solde").Value Is Nothing AndAlso _
              row.Cells.Item("Solde").Value < 0 Then

                row.Cells.Item("Montant").Value = -row.Cells.Item("Solde").Value

            End If
        End While

        CalculTotalTransfert()
        ValideTransfert()

    End Sub

    ''' <summary>
    ''' Checks run in this order: same-account check, over-balance warning, access rights, final
    ''' confirmation. Any failed step exits without transferring.
    ''' </summary>
    Private Sub cmdTransferer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTransferer.Click
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim Compte_id As Integer
        rowEnum = grdBeneficiaires.Rows.GetEnumerator()

        While rowEnum.MoveNext()
            row = rowEnum.Current
            ' A visible beneficiary row for the donor host that targets the donor's own selected
            ' account is refused. The cell is focused with a message and nothing is transferred.
            If row.IsFilteredOut = False AndAlso row.Cells.Item("Hote_Id").Value = IdentiteDonateur.Hote_Id Then
                Compte_id = ListCompte.ValueListItems.Item(ListCompte.FindStringExact(row.Cells.Item("Compte_Id").Text)).DataValue
                If Compte_id = cboCompte.Value Then
                    grdBeneficiaires.CellFocus(row.Cells.Item("Compte_Id"), "Impossible de transférer vers le même compte du donateur")
                    Exit Sub
                End If

            End If
        End While

        ' Both labels are parsed as numbers. Example: total 150 and balance 100 triggers the
        ' warning, and only Yes continues; No and Cancel both stop.
        If CDbl(lblTotal.Text) > CDbl(lblSolde.Text) Then
            If MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxConfimerTransfertPlusQueSolde").ToString.Replace("[MNT_TRANSFERT]", lblTotal.Text).Replace("[SOLDE]", lblSolde.Text), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        ' Vérifie les droits d'accès de l'utilisateur
        If Autorisation.TypeAcces(Droit.Transfert_SoldeCredi_DonatBenef, True) <> TypeAcces.Ecriture Then Exit Sub

        If MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxConfimerTransfert"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' On success the donor account and the grid are reset. The form closes unless it is
            ' hosted in the main form, and the success message is still shown after Close.
            If TransfertSolde() = True Then

                cboCompte.Value = Nothing
                InitGrille()
                cmdTransferer.Enabled = False
                If Me.ParentForm IsNot Variables.fMain Then
                    Me.Close()
                End If
                MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxTransfertOk"), Application.ProductName, MessageBoxButtons.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only digits, one decimal separator and backspace reach the amount cells.
    ''' </summary>
    Private Sub grdBeneficiaires_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdBeneficiaires.KeyPress
        Select Case e.KeyChar
            Case _
                "."c, ","c
                ' The first '.' or ',' typed is replaced by the locale's decimal separator. Once
                ' the cell already holds either character, another one is swallowed.
                If grdBeneficiaires.ActiveCell.Text.IndexOf(".") = -1 And grdBeneficiaires.ActiveCell.Text.IndexOf(",") = -1 Then
                    e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                Else
                    e.Handled = True
                End If

            Case _
                Chr(Keys.Back)
            Case Else
                ' Any other key is kept only if IsValidKey accepts it for integer or decimal
                ' input; otherwise it is swallowed.
                If Not Validation.Validate.IsValidKey(Asc(e.KeyChar), Validation.Validate.TypeSaise.Entier Or Validation.Validate.TypeSaise.Decimal) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' On Affiche ou non que les dossiers donateur non soldés
    ''' </summary>
    ''' <param name="sender">L'objet qui a déclenché l'evènement</param>
    ''' <param name="e">Les paramètres de l'evènement</param>
    Private Sub chkOnlyNonSoldees_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnlyNonSoldees.CheckedChanged
        ' Nothing happens when the grid is empty, so the filter is not applied until the box is
        ' toggled again with rows present.
        If grdBeneficiaires.Rows.Count > 0 Then
            grdBeneficiaires.BeginUpdate()
            If chkOnlyNonSoldees.Checked = True Then
                ' The filter works on the numeric Solde_Num column. It is added only when no
                ' condition exists and removed only when exactly one exists, so repeated toggles
                ' never stack conditions.
                If grdBeneficiaires.Bands(0).ColumnFilters.Item("Solde_Num").FilterConditions.Count = 0 Then
                    grdBeneficiaires.Bands(0).Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                    grdBeneficiaires.Bands(0).ColumnFilters.Item("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.NotEquals, 0)
                End If
            Else
                If grdBeneficiaires.Bands(0).ColumnFilters.Item("Solde_Num").FilterConditions.Count = 1 Then
                    grdBeneficiaires.Bands(0).ColumnFilters.Item("Solde_Num").FilterConditions.RemoveAt(0)
                End If

            End If
            grdBeneficiaires.UpdateData()
            grdBeneficiaires.EndUpdate()
            ' The transfer total is recomputed because hiding or showing rows changes which
            ' amounts count.
            CalculTotalTransfert()
        End If
    End Sub


#End Region

#Region "Gestion Historique"
    ' fix 01019


    Private Sub optNbDonateur_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optNbDonateur.ValueChanged
        ' The history is reloaded whenever the direction option changes.
        SelectTransfertHisto()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        ' The history is reloaded whenever the period changes.
        SelectTransfertHisto()
    End Sub

    Private Sub BoutonsHisto_SupprimerClick() Handles BoutonsHisto.SupprimerClick
        Dim Message As String = ""

        ' Only top-level transfers can be deleted. Only the first selected row is tested for a
        ' parent.
        If grdTransfertHisto.Selected.Rows.Count > 0 Then
            'Si l'utilisateur à sélectionné une ligne enfant, on le prévient que l'on n'effectue des suppressions
            'que au niveau Parent
            'bugid 0109
            If grdTransfertHisto.Selected.Rows.Item(0).HasParent = True Then
                MessageBox.Show("Pour supprimer des transferts, vous devez les sélectionner au niveau supérieur.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If grdTransfertHisto.Selected.Rows.Count = 1 Then
                Message = rmMessage.GetObject(Me.Name + ".MsgBoxSupprTransfert")
            Else
                ' The plural message gets the selection count inserted in place of its
                ' [NB_TRANSFERTS] marker.
                Message = rmMessage.GetObject(Me.Name + ".MsgBoxSupprNTransferts").ToString.Replace("[NB_TRANSFERTS]", CStr(grdTransfertHisto.Selected.Rows.Count))
            End If

            If MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteTransfert()
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxSelectTransfert"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub


    ''' <summary>
    ''' Prints the history grid. The bound DataSet is copied and its columns are renamed to neutral
    ''' Parent/Enfant names. It is written as XML with its schema into EditionDir, and the report
    ''' form is opened on that file.
    ''' </summary>
    Private Sub cmdImprimerHisto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerHisto.Click
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim sDataFileName As String = EditionDir & "\"
        Dim ds As DataSet = Nothing
        Dim renomLib As New Hashtable
        Dim Annee As Integer
        '----

        Annee = 2019

        If Not grdTransfertHisto.DataSource Is Nothing Then
            ds = New DataSet("TransfertHistorique")
            ' Working on a copy keeps the renames below from touching the DataSet still bound to
            ' the grid.
            ds = CType(grdTransfertHisto.DataSource, DataSet).Copy()
            ds.Tables(0).TableName = "Parent"
            ds.Tables(1).TableName = "Enfant"
            ' For one donor, the parent level is the debit side and the children are the credit
            ' side. In the other direction the roles swap. renomLib carries the matching header
            ' labels to the report.
            If optNbDonateur.Value = "UnDonateur" Then
                renomLib.Add("sParent", "Donateur")
                renomLib.Add("sEnfant", "Bénéficiaire")
                ds.Tables("Parent").Columns("Hote_Elenom_Debit").ColumnName = "Hote_Elenom_Parent"
                ds.Tables("Parent").Columns("Hote_Elepre_Debit").ColumnName = "Hote_Elepre_Parent"
                ds.Tables("Parent").Columns("Journal_Mnt_Debit").ColumnName = "Journal_Mnt_Parent"
                ds.Tables("Parent").Columns("Compte_Lib_Debit").ColumnName = "Compte_Lib_Parent"
                ds.Tables("Enfant").Columns("Hote_Elenom_Credit").ColumnName = "Hote_Elenom_Enfant"
                ds.Tables("Enfant").Columns("Hote_Elepre_Credit").ColumnName = "Hote_Elepre_Enfant"
                ds.Tables("Enfant").Columns("Journal_Mnt_Credit").ColumnName = "Journal_Mnt_Enfant"
                ' For credit transfers, the child's label column comes from Creance_Lib instead of
                ' the credit account label.
                If _TypeTransfert = Journal.TypeTransf.CREANCEBENEF Then
                    renomLib.Add("sCompte_Lib", "Compte / Créance")
                    ds.Tables("Enfant").Columns("Creance_Lib").ColumnName = "Compte_Lib_Enfant"
                Else
                    renomLib.Add("sCompte_Lib", "Compte")
                    ds.Tables("Enfant").Columns("Compte_Lib_Credit").ColumnName = "Compte_Lib_Enfant"
                End If
            Else
                renomLib.Add("sParent", "Bénéficiaire")
                renomLib.Add("sEnfant", "Donateur")
                ds.Tables("Parent").Columns("Hote_Elenom_Credit").ColumnName = "Hote_Elenom_Parent"
                ds.Tables("Parent").Columns("Hote_Elepre_Credit").ColumnName = "Hote_Elepre_Parent"
                ds.Tables("Parent").Columns("Journal_Mnt_Credit").ColumnName = "Journal_Mnt_Parent"
                ' In the many-to-one direction, the credit or account label belongs to the parent
                ' level.
                If _TypeTransfert = Journal.TypeTransf.CREANCEBENEF Then
                    renomLib.Add("sCompte_Lib", "Créance / Compte")
                    ds.Tables("Parent").Columns("Creance_Lib").ColumnName = "Compte_Lib_Parent"
                Else
                    renomLib.Add("sCompte_Lib", "Compte")
                    ds.Tables("Parent").Columns("Compte_Lib_Credit").ColumnName = "Compte_Lib_Parent"
                End If
                ds.Tables("Enfant").Columns("Hote_Elenom_Debit").ColumnName = "Hote_Elenom_Enfant"
                ds.Tables("Enfant").Columns("Hote_Elepre_Debit").ColumnName = "Hote_Elepre_Enfant"
                ds.Tables("Enfant").Columns("Journal_Mnt_Debit").ColumnName = "Journal_Mnt_Enfant"
                ds.Tables("Enfant").Columns("Compte_Lib_Debit").ColumnName = "Compte_Lib_Enfant"
            End If
            ' maintenant l'entête c'est à mettre au moment de l'affichage dans le form crystal
        End If


        ' The file name is the Annee value plus ".xml"; the same Annee is passed to PrintEtat.
        sDataFileName = sDataFileName & Annee.ToString & ".xml"

        ' No report is produced when there is no data or the parent table has no rows.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try

                'Suppression du fichier s'il existe déja
                If System.IO.File.Exists(sDataFileName) Then
                    System.IO.File.Delete(sDataFileName)
                End If

                'Ecriture du fichier XML sur disque dur
                '---------------------------------

                ds.WriteXml(sDataFileName, XmlWriteMode.WriteSchema)

                Dim Frm As New Crystal.frmCrystal
                Dim strSolde As String
                strSolde = "HISTORIQUE DES TRANSFERTS"
                If _TypeTransfert = Journal.TypeTransf.CREANCEBENEF Then strSolde = strSolde & vbNewLine & "DE LORBEVO VERS LES DROITS CONSTATES"
                If optNbDonateur.Value = "UnDonateur" Then
                    strSolde = strSolde & vbNewLine & "DE 1 PERSONNE VERS 1 OU PLUSIEURS"
                Else
                    strSolde = strSolde & vbNewLine & "DE PLUSIEURS PERSONNES VERS 1 SEULE"
                End If
                ' When start and end fall on the same day, the title shows a single date;
                ' otherwise it shows the range.
                If tsPeriode.DateDebut.ToShortDateString = tsPeriode.DateFin.ToShortDateString Then
                    strSolde = strSolde & vbNewLine & " Du " & DateTime.DateTime.ToShortDateString(tsPeriode.DateDebut, True)
                Else
                    strSolde = strSolde & vbNewLine & " Du " & tsPeriode.DateDebut.ToShortDateString & " Au " & _
                    tsPeriode.DateFin.ToShortDateString
                End If
                ' A combo control is created only to read its Value after Init, which is passed to
                ' PrintEtat as an integer.
                Dim ControlTS As New ControlsLook.TS_ComboEtab
                ControlTS.Init()

                Frm.PrintEtat(Annee, CInt(ControlTS.Value), strSolde, renomLib)

                Frm.ShowDialog()
                Frm.Dispose()
            Catch ex As Exception
                ' Any failure while writing or printing is shown in a message box. Control then
                ' falls through, so the cursor is reset in every path.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region "Gestion Regroupement des soldes"
#Region "Onglet Regroupement - Gestion du Bénéficiaire"
    ''' <summary>
    ''' In account mode, the beneficiary's accounts and balance are loaded. In credit mode, only the
    ''' credit list is loaded and the balance label is left as it was.
    ''' </summary>
    Private Sub IdentiteBeneficiaire_HoteSelected() Handles IdentiteBeneficiaire.HoteSelected
        _Hote_Id = IdentiteBeneficiaire.Hote_Id

        Select Case _TypeTransfert
            Case Journal.TypeTransf.COMPTEBENEF
                SelectListeCompteBenef()
                lblSoldeBeneficiaire.Text = GetSolde(cboCompteBeneficiaire.Value, IdentiteBeneficiaire.Hote_Id)
            Case Journal.TypeTransf.CREANCEBENEF
                SelectListeCreanceBeneficiaire()
        End Select

        ' The group button needs write access and valid entries. The same expression is
        ' re-evaluated after every selection change below.
        cmdRegrouper.Enabled = (Autorisation.TypeAcces(Droit.Transfert_SoldeCredi_DonatBenef) = TypeAcces.Ecriture AndAlso IsSaisieValideRegroupement())
    End Sub

    Private Sub cboCompteBeneficiaire_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCompteBeneficiaire.RowSelected
        lblSoldeBeneficiaire.Text = GetSolde(cboCompteBeneficiaire.Value, IdentiteBeneficiaire.Hote_Id)
        cmdRegrouper.Enabled = (Autorisation.TypeAcces(Droit.Transfert_SoldeCredi_DonatBenef) = TypeAcces.Ecriture AndAlso IsSaisieValideRegroupement())
    End Sub
#End Region

    Private Sub grdCreanceBeneficiaire_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdCreanceBeneficiaire.AfterSelectChange
        cmdRegrouper.Enabled = (Autorisation.TypeAcces(Droit.Transfert_SoldeCredi_DonatBenef) = TypeAcces.Ecriture AndAlso IsSaisieValideRegroupement())
    End Sub

    ''' <summary>
    ''' Changing the account selection resets the donor grid, so the list must be applied again.
    ''' </summary>
    Private Sub grdCompte_SelectChange() Handles grdCompte.SelectChange
        InitGridDonateurs(True)
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        ' SelectListDonateurs runs through StartTraitement with the grid's progress bar.
        ' TraitementAnnule decides afterwards whether the result is bound or the grid is reset.
        StartTraitement(New System.Threading.ThreadStart(AddressOf SelectListDonateurs), grdDonateurs.ProgressBar)
        If Not TraitementAnnule Then
            InitGridDonateurs(False)
            cmdAppliquer.Visible = False
            grdDonateurs.DataBind()
        Else
            InitGridDonateurs(True)
        End If
    End Sub

    Private Sub filterDonateurs_SelectChanged() Handles filterDonateurs.SelectChanged
        InitGridDonateurs(True)
    End Sub

    Private Sub grdDonateurs_Cleared() Handles grdDonateurs.Cleared
        ' Clearing the donor grid shows the Apply button again, so the list can be reloaded.
        cmdAppliquer.Visible = True
    End Sub

    Private Sub grdDonateurs_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdDonateurs.CellChange
        ' Pending edits are committed first, so the cell values read below are current.
        grdDonateurs.UpdateData()
        grdDonateurs.Update()
        If e.Cell.Column.Key.ToLower = "select" Then
            ' The checkbox text converts to a Boolean. Checking adds one to NbSelect and
            ' unchecking subtracts one.
            If e.Cell.Text Then
                grdDonateurs.NbSelect += 1
            Else
                grdDonateurs.NbSelect -= 1
            End If
        ElseIf e.Cell.Column.Key.ToLower = "montant" Then
            ' Montant_Num keeps the amount converted by AmountToInteger alongside the displayed
            ' text.
            grdDonateurs.ActiveRow.Cells.Item("Montant_Num").Value = AmountToInteger(grdDonateurs.ActiveRow.Cells.Item("Montant").Value)
        End If

        CalculTotalRegroupement()
    End Sub

    Private Sub grdDonateurs_SelectChange() Handles grdDonateurs.SelectChange
        grdDonateurs.UpdateData()
        grdDonateurs.Update()
        CalculTotalRegroupement()
    End Sub

    ''' <summary>
    ''' On Affiche ou non que les créances du bénéficiaire non soldées
    ''' </summary>
    ''' <param name="sender">L'objet qui a déclenché l'evènement</param>
    ''' <param name="e">Les paramètres de l'evènement</param>
    ''' <remarks></remarks>
    Private Sub chkRegroupementOnlyNonSoldees_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRegroupementOnlyNonSoldees.CheckedChanged
        ' Same toggle rule as the transfer grid, applied to SoldeCreance_Num. Nothing happens
        ' while the grid is empty.
        If grdCreanceBeneficiaire.Rows.Count > 0 Then
            grdCreanceBeneficiaire.BeginUpdate()
            If chkRegroupementOnlyNonSoldees.Checked = True Then
                If grdCreanceBeneficiaire.Bands(0).ColumnFilters.Item("SoldeCreance_Num").FilterConditions.Count = 0 Then
                    grdCreanceBeneficiaire.Bands(0).Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                    grdCreanceBeneficiaire.Bands(0).ColumnFilters.Item("SoldeCreance_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.NotEquals, 0)
                End If
            Else
                If grdCreanceBeneficiaire.Bands(0).ColumnFilters.Item("SoldeCreance_Num").FilterConditions.Count = 1 Then
                    grdCreanceBeneficiaire.Bands(0).ColumnFilters.Item("SoldeCreance_Num").FilterConditions.RemoveAt(0)
                End If
            End If
            grdCreanceBeneficiaire.UpdateData()
            grdCreanceBeneficiaire.EndUpdate()
        End If
    End Sub

    Private Sub cmdRegrouper_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegrouper.Click
        If MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxConfimerTransfert"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then

            ' After a successful grouping, account mode clears the account choice and credit mode
            ' reloads the credits. The donor grid is reset, the button is disabled, and the form
            ' closes unless hosted in the main form.
            If RegroupementSolde() = True Then

                Select Case _TypeTransfert
                    Case Journal.TypeTransf.COMPTEBENEF
                        cboCompteBeneficiaire.Value = Nothing
                    Case Journal.TypeTransf.CREANCEBENEF
                        SelectListeCreanceBeneficiaire()
                End Select

                InitGridDonateurs(True)
                cmdRegrouper.Enabled = False

                If Me.ParentForm IsNot Variables.fMain Then
                    Me.Close()
                End If

                MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxTransfertOk"), Application.ProductName, MessageBoxButtons.OK)

            End If
        End If
    End Sub


    ''' <summary>
    ''' When a child row is active, its parent row is used instead. That row's host becomes the
    ''' beneficiary. The group button is disabled regardless.
    ''' </summary>
    Private Sub cmdRepriseDonateurRegroupement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRepriseDonateurRegroupement.Click
        Dim rowDonateur As Infragistics.Win.UltraWinGrid.UltraGridRow
        If Not grdDonateurs.ActiveRow Is Nothing Then
            rowDonateur = grdDonateurs.ActiveRow
            If Not rowDonateur.ParentRow Is Nothing Then
                rowDonateur = rowDonateur.ParentRow
            End If
            IdentiteBeneficiaire.Hote_Id = rowDonateur.Cells.Item("Hote_Id").Value
        End If
        cmdRegrouper.Enabled = False
    End Sub

    Private Sub cmdPropagerMontant_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropagerMontant.Click
        Dim cumulTotalRegroupe As Integer

        ' Requires a non-null, non-zero amount, at least one donor row and a Yes answer.
        If Not IsDBNull(txtMontant.Value) AndAlso txtMontant.Value <> 0 AndAlso grdDonateurs.Rows.Count > 0 _
         AndAlso MessageBox.Show("Etes-vous sûr de vouloir propager ce montant à toutes les lignes du tableau ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Dim rowEnum, rowEnumFilles As Infragistics.Win.UltraWinGrid.RowEnumerator

            Dim rowMere, rowFille As Infragistics.Win.UltraWinGrid.UltraGridRow

            rowEnum = grdDonateurs.Rows.GetEnumerator()

            While rowEnum.MoveNext()
                rowMere = rowEnum.Current

                ' Each child row of each parent gets the typed text and its integer form, and the
                ' children's integers are summed.
                rowEnumFilles = rowMere.ChildBands.Item(0).Rows.GetEnumerator()
                While rowEnumFilles.MoveNext()
                    rowFille = rowEnumFilles.Current

                    rowFille.Cells.Item("Montant").Value = txtMontant.Text
                    rowFille.Cells.Item("Montant_Num").Value = AmountToInteger(txtMontant.Text)

                    cumulTotalRegroupe += rowFille.Cells.Item("Montant_Num").Value
                End While


                ' Only selected parents receive the sum of their children; unselected parents keep
                ' their amount. Example: two children give the parent twice the child's
                ' Montant_Num, converted back through AmountToDecimal. The sum is reset before the
                ' next parent.
                If rowMere.Cells.Item("select").Value Then
                    rowMere.Cells.Item("Montant").Value = AmountToDecimal(cumulTotalRegroupe)
                    rowMere.Cells.Item("Montant_Num").Value = cumulTotalRegroupe
                End If
                cumulTotalRegroupe = 0

            End While
            grdDonateurs.UpdateData()
            CalculTotalRegroupement()
            ValideTransfert()
        End If
    End Sub

#End Region

End Class
