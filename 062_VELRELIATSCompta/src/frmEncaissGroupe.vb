' Windows form that records one payment for each person in a group. The user picks an account and
' a payment method, fills a grid of people with amounts and cheque details, then posts journal
' entries for every row. People come in through a selection dialog and AjouteHotes, which fills
' each new row from the header controls. Adding or removing people reruns the account and
' payment-method queries, so those lists only offer accounts linked to every establishment present
' in the grid. The post button is re-evaluated after each relevant change from IsSaisieValide and
' the user's access right. ChargeFeuille loads the lists before InitGrille attaches them to grid
' columns, and Encaisse writes a line pair and a receipt record per positive amount inside one
' transaction.
Option Strict Off
Option Explicit On
Imports Infragistics.Win
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Forms

Public Class frmEncaissGroupe

    ''' <summary>
    ''' Message texts and column captions are looked up as "&lt;form name&gt;.&lt;key&gt;", so the
    ''' resource keys depend on the form's Name.
    ''' </summary>
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Value lists for the grid's EtabPayeur and LieuCompens columns. The Select procedures replace
    ''' these objects, and InitGrille attaches whichever object each field holds at that moment, so
    ''' the lists must be loaded before InitGrille runs.
    ''' </summary>
    Dim ListLieuCompens As New Infragistics.Win.ValueList
    Dim ListEtabPayeur As New Infragistics.Win.ValueList
    ''' <summary>
    ''' Set by AjouteHotes when it starts and cleared at its end; BoutonsHote_AjouterClick polls it
    ''' to know when the addition is over.
    ''' </summary>
    Dim bAjouteHotesEnCours As Boolean = False

    '======================================================================================================================
    ' Evènements sur le choix d'un compte ou d'un moyen de paiement
    '======================================================================================================================
    Private Sub cboCompte_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCompte.ValueChanged
        ' Posting needs both a valid entry and Modification access on CompteEncaissDebitGroup; the
        ' same expression is repeated wherever the entry can change.
        cmdEncaisser.Enabled = (Me.IsSaisieValide AndAlso (VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.CompteEncaissDebitGroup) = VELRELIA.Global.TypeAcces.Modification))
    End Sub

    Private Sub cboMoyPaiement_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMoyPaiement.ValueChanged
        cmdEncaisser.Enabled = (Me.IsSaisieValide AndAlso (VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.CompteEncaissDebitGroup) = VELRELIA.Global.TypeAcces.Modification))
    End Sub

    Private Sub cmdComblerTout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdComblerTout.Click
        ' Fills each row's amount with what brings that person's balance on the chosen account
        ' back to zero: a negative balance is negated and converted with AmountToDecimal, while a
        ' zero or positive balance gives "0,00". It needs an account and at least one row.
        Dim iSolde As Integer
        Dim iPosition As Decimal
        Dim dgSaisie As UltraWinGrid.UltraGridRow

        If cboCompte.Value Is Nothing Then
            MessageBox.Show("Veuillez d'abord choisir un compte", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If grdHote.Rows.Count < 1 Then
            MessageBox.Show("Veuillez d'abord ajouter les personnes concernées dans le tableau", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        grdHote.ProgressBar.Position = 0
        grdHote.ProgressBar.Visible = True

        iPosition = 0

        For Each dgSaisie In grdHote.Rows
            iSolde = VELRELIA.Global.Journal.GetSoldeCompte(cboCompte.Value, dgSaisie.Cells("Hote_Id").Value)
            If iSolde < 0 Then
                dgSaisie.Cells("Montant").Value = Conversion.Convert.AmountToDecimal(-iSolde)
            Else
                dgSaisie.Cells("Montant").Value = "0,00"
            End If

            ' Each row adds 100 divided by the row count, so with 3 rows the label reads about
            ' 33.3, 66.7 and 100.0 percent.
            iPosition += 100 / grdHote.Rows.Count
            grdHote.ProgressBar.Position = iPosition
            grdHote.ProgressBar.LabelMessage = iPosition.ToString("0.0") & "%"
        Next

        grdHote.ProgressBar.Visible = False

        ' Commits the values written into the cells to the bound DataTable.
        grdHote.UpdateData()

    End Sub

    '======================================================================================================================
    ' Propage le montant à toutes les lignes du tableau
    '======================================================================================================================
    Private Sub cmdPropagerMontant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropagerMontant.Click
        Dim row As UltraWinGrid.UltraGridRow

        ' Overwrites every row's amount, including amounts typed by hand, with the header text.
        ' The button is rechecked because amounts drive IsSaisieValide.
        If MessageBox.Show("Etes-vous sûr de vouloir propager ce montant à toutes les lignes du tableau ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each row In grdHote.Rows
                row.Cells("Montant").Value = txtMontant.Text
            Next
            grdHote.UpdateData()
            cmdEncaisser.Enabled = (Me.IsSaisieValide AndAlso (VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.CompteEncaissDebitGroup) = VELRELIA.Global.TypeAcces.Modification))
        End If
    End Sub

    '======================================================================================================================
    ' Propage l'établissement payeur à toutes les lignes du tableau
    '======================================================================================================================
    Private Sub cmdPropagerEtabPayeur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropagerEtabPayeur.Click
        ' The payer establishment takes no part in IsSaisieValide, so the post button state is
        ' left as it is.
        Dim row As UltraWinGrid.UltraGridRow

        If MessageBox.Show("Etes-vous sûr de vouloir propager cet établissement payeur à toutes les lignes du tableau ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each row In grdHote.Rows
                row.Cells("EtabPayeur").Value = cboEtabPayeur.Value
            Next
            grdHote.UpdateData()
        End If
    End Sub

    '======================================================================================================================
    ' Propage le lieu de compensation à toutes les lignes du tableau
    '======================================================================================================================
    Private Sub cmdPropagerLieuCompens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropagerLieuCompens.Click
        ' Same pattern as the payer establishment: every row gets the header combo's value after
        ' confirmation.
        Dim row As UltraWinGrid.UltraGridRow

        If MessageBox.Show("Etes-vous sûr de vouloir propager ce lieu de compensation à toutes les lignes du tableau ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each row In grdHote.Rows
                row.Cells("LieuCompens").Value = cboLieuCompens.Value
            Next
            grdHote.UpdateData()
        End If
    End Sub

    '======================================================================================================================
    ' Propage le détail à toutes les lignes du tableau
    '======================================================================================================================
    Private Sub cmdPropagerDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropagerDetail.Click
        ' Copies the header detail text into every row; Encaisse writes each row's detail into
        ' both journal lines.
        Dim row As UltraWinGrid.UltraGridRow

        If MessageBox.Show("Etes-vous sûr de vouloir propager ce libellé à toutes les lignes du tableau ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each row In grdHote.Rows
                row.Cells("Detail").Value = txtDetail.Text
            Next
            grdHote.UpdateData()
        End If
    End Sub

    '======================================================================================================================
    ' Evènements sur la grille Beneficiaire
    '======================================================================================================================
    Private Sub grdHote_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
        ' Only amount edits can change validity here. IsSaisieValide reads each cell's Text, so
        ' the check sees the amount as currently typed.
        If e.Cell.Column.Key = "Montant" Then
            cmdEncaisser.Enabled = (Me.IsSaisieValide() AndAlso (VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.CompteEncaissDebitGroup) = VELRELIA.Global.TypeAcces.Modification))
        End If
    End Sub

    Private Sub BoutonsHote_AjouterClick() Handles BoutonsHote.AjouterClick
        Dim fHotequi As New Forms.frmHoteSelect

        fHotequi.FiltreFicheBloque = False
        fHotequi.FiltreFicheCache = False
        fHotequi.FiltreFicheSupprime = False

        ' Permet de bloquer sur la sortie de la grille
        Me.BoutonsHote.Cancel = True

        If fHotequi.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Valeur is a comma-separated list and empty entries are dropped, so confirming with
            ' nothing selected adds nobody.
            If fHotequi.Valeur.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries).Length > 0 Then
                ' pour ajouter les hotes : parametre => liste des hotes concernés
                Me.StartTraitement(AddressOf AjouteHotes, fHotequi.Valeur, VELRELIA.Global.Variables.fMain.ProgressBar)
                ' Keeps the form processing messages, checking every 100 ms, until AjouteHotes
                ' clears the flag; a further pause follows before the lists are reloaded.
                Do While bAjouteHotesEnCours = True
                    Application.DoEvents()
                    Threading.Thread.Sleep(100)
                Loop
                Threading.Thread.Sleep(500)

                ' New people may bring new establishments, so both account lists are queried
                ' again; an earlier choice is kept only if it is still offered.
                SelectListeCompte()
                SelectListeMoyPaiement()

                ' AjouteHotes checks TraitementAnnule after each completed row, so after a cancel
                ' the rows already added stay in the grid.
                If Me.TraitementAnnule Then
                    MessageBox.Show("Vous avez arrêté le traitement en cours." & Chr(13) & Chr(10) & "Seule une partie des personnes a été ajoutée à la liste.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Puts the cursor on the amount cell of the last row, ready for input.
                grdHote.CellFocus(grdHote.Rows.Count - 1, "Montant")
                cmdEncaisser.Enabled = (Me.IsSaisieValide() AndAlso (VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.CompteEncaissDebitGroup) = VELRELIA.Global.TypeAcces.Modification))
            End If
        End If
    End Sub

    Private Sub BoutonsHote_SupprimerClick() Handles BoutonsHote.SupprimerClick
        Dim sMessage As String

        If grdHote.Selected.Rows.Count > 0 Then
            ' message de confirmation
            sMessage = rmMessage.GetString(Me.Name & ".MsgBoxSupprHote")
            ' With 3 selected rows [NBHOTE] becomes 3 and [S] becomes "s"; with one row [S]
            ' becomes empty.
            sMessage = sMessage.Replace("[NBHOTE]", grdHote.Selected.Rows.Count)
            sMessage = sMessage.Replace("[S]", IIf(grdHote.Selected.Rows.Count > 1, "s", ""))
            If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                SupprHote()
                cmdEncaisser.Enabled = (Me.IsSaisieValide() AndAlso (VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.CompteEncaissDebitGroup) = VELRELIA.Global.TypeAcces.Modification))
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    '============================================================================================================================
    ' Effectue les écritures comptables de débit en comptes
    '============================================================================================================================
    Private Sub cmdEncaisser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEncaisser.Click
        ' Payment-method values 0 and -1 are refused: the method's label is put into the message
        ' and focus goes back to the combo.
        If cboMoyPaiement.Value = 0 OrElse cboMoyPaiement.Value = -1 Then
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxMoyenPaiementInterdit").ToString.Replace("[MOYEN_PAIEMENT_LIB]", cboMoyPaiement.Text), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboMoyPaiement.Focus()
            Exit Sub
        End If
        If MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConfirmerEncaiss"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Encaisse()
            '' Initialisation du formulaire
            cboCompte.Value = Nothing
            cboMoyPaiement.Value = Nothing
            txtMontant.Value = 0
            cboEtabPayeur.Value = Nothing
            cboLieuCompens.Value = Nothing
            txtDetail.Text = Nothing
            InitGrille()
            cmdEncaisser.Enabled = False
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxEncaissOk"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub grdHote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdHote.KeyPress
        With grdHote
            ' Filters keys typed into the amount column only; every other column receives keys
            ' unchanged.
            If .ActiveCell.Column.Key.ToLower = "montant" Then
                ' A dot or comma becomes the separator returned by GetDecimalSeparator when the
                ' cell has no separator yet; otherwise the key is swallowed, so a cell holding
                ' "12,5" does not accept another "." or ",".
                If e.KeyChar = "." Or e.KeyChar = "," Then
                    If .ActiveCell.Text.IndexOf(".") = -1 And .ActiveCell.Text.IndexOf(",") = -1 Then
                        e.KeyChar = VELRELIA.Environnement.Environnement.GetDecimalSeparator
                    Else
                        e.Handled = True
                    End If
                ElseIf Asc(e.KeyChar) <> Windows.Forms.Keys.Back Then
                    If Not VELRELIA.Validation.Validate.IsValidKey(Asc(e.KeyChar), VELRELIA.Validation.Validate.TypeSaise.Decimal) Then
                        e.Handled = True
                    End If
                End If
            End If
        End With
    End Sub

    '======================================================================================================================
    ' Procédures génériques
    '======================================================================================================================
    Private Sub SelectListeCompte()
        ' Fills cboCompte with accounts whose affectation code starts with 4 and whose Appli_Id is
        ' null, labelled "name - code" and sorted by code.
        Dim sSelect, iCompteId As String
        Dim i As Integer = 0

        Cursor.Current = Curseur(Curseurs.Attente)

        sSelect = "SELECT DISTINCT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Lib, TSC_Compte.Compte_Cpt_Affect "
        sSelect = sSelect & "FROM TSC_Compte "
        sSelect = sSelect & vbTab & "LEFT JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        sSelect = sSelect & "WHERE TSC_Compte.Compte_Cpt_Affect LIKE '4%' "
        sSelect = sSelect & vbTab & "AND TSC_Compte.Appli_Id IS Null "
        ' The subquery counts how many distinct establishments linked to the account fall in a
        ' given set. The rest of the condition depends on whether the grid holds people.
        sSelect = sSelect & " AND       (SELECT COUNT(DISTINCT TSC_CompteEtab.Etab_Id) " & _
                            "             FROM TSC_CompteEtab " & _
                            "             WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        If grdHote.Rows.Count > 0 Then
            ' GetListeEtab fills i by reference, which is why it is called on the line before i is
            ' appended. The count must equal i, so the account must be linked to every
            ' establishment in the grid: with establishments 3 and 12, i is 2, and an account
            ' linked only to 3 counts 1 and is left out.
            sSelect = sSelect & "               AND TSC_CompteEtab.Etab_Id IN (" & Me.GetListeEtab(i) & ") "
            sSelect = sSelect & "          ) = " & i
        Else
            ' With an empty grid, a link to any establishment from Autorisation.GetListEtab is
            ' enough.
            sSelect = sSelect & "               AND TSC_CompteEtab.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ") "
            sSelect = sSelect & "          ) > 0 "
        End If
        sSelect = sSelect & " ORDER BY TSC_Compte.Compte_Cpt_Affect "

        ' The previous selection is saved as a string and restored only if an entry's Code matches
        ' it exactly; otherwise the combo keeps whatever RempliCombo left.
        iCompteId = ""
        If Not cboCompte.Value Is Nothing Then iCompteId = cboCompte.Value
        VELRELIA.Global.Controls.RempliCombo(sSelect, cboCompte, "Compte_Id", "Lib")
        If iCompteId <> "" Then
            For Each Compte As VELRELIA.Global.Item In CType(cboCompte.DataSource, ArrayList)
                If Compte.Code.CompareTo(iCompteId) = 0 Then
                    cboCompte.Value = iCompteId
                    Exit For
                End If
            Next
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub SelectListeEtabPayeur()
        Dim sSelect As String

        Cursor.Current = Curseur(Curseurs.Attente)

        ' The same query fills the header combo and a separate value list for the grid column;
        ' only active entries appear, sorted by label.
        sSelect = "SELECT EtabPayeur_Id, EtabPayeur_Lib "
        sSelect = sSelect & "FROM TSC_EtabPayeur "
        sSelect = sSelect & "WHERE EtabPayeur_Actif "
        sSelect = sSelect & "ORDER BY EtabPayeur_Lib "
        VELRELIA.Global.Controls.RempliCombo(sSelect, cboEtabPayeur, "EtabPayeur_Id", "EtabPayeur_Lib")
        ListEtabPayeur = VELRELIA.Global.Controls.RempliValueList(sSelect, "EtabPayeur_Id", "EtabPayeur_Lib")

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub SelectListeMoyPaiement()
        Dim sSelect As String
        Dim i As Integer = 0

        Dim iCompteId As Integer

        Cursor.Current = Curseur(Curseurs.Attente)

        ' Same establishment rule as SelectListeCompte, but over accounts linked to a payment
        ' method, without the code prefix or Appli_Id conditions.
        sSelect = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        sSelect = sSelect & "FROM TSC_MoyPaiement "
        sSelect = sSelect & vbTab & "INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        sSelect = sSelect & " WHERE      (SELECT COUNT(DISTINCT TSC_CompteEtab.Etab_Id) " & _
                            "             FROM TSC_CompteEtab " & _
                            "             WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        If grdHote.Rows.Count > 0 Then
            sSelect = sSelect & "               AND TSC_CompteEtab.Etab_Id IN (" & Me.GetListeEtab(i) & ") "
            sSelect = sSelect & "           ) = " & i
        Else
            sSelect = sSelect & "               AND TSC_CompteEtab.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ") "
            sSelect = sSelect & "           ) > 0 "
        End If
        sSelect = sSelect & " ORDER BY Compte_Cpt_Affect "

        ' Zero means there was no earlier choice; otherwise the earlier value is put back only if
        ' a reloaded item carries it as DataValue.
        iCompteId = 0
        If Not cboMoyPaiement.Value Is Nothing Then
            iCompteId = cboMoyPaiement.Value
        End If
        VELRELIA.Global.Controls.RempliCombo(sSelect, cboMoyPaiement, "Compte_Id", "Lib")
        If iCompteId <> 0 Then
            For Each vlTmp As Infragistics.Win.ValueListItem In cboMoyPaiement.Items
                If vlTmp.DataValue = iCompteId Then
                    cboMoyPaiement.Value = iCompteId
                    Exit For
                End If
            Next
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub SelectListeLieuCompensation()
        Dim sSelect As String

        Cursor.Current = Curseur(Curseurs.Attente)

        ' Mirrors SelectListeEtabPayeur: active entries fill both the header combo and the grid
        ' column's value list.
        sSelect = "SELECT LieuCompens_Id, LieuCompens_Lib "
        sSelect = sSelect + "FROM TSC_LieuCompens "
        sSelect = sSelect + "WHERE LieuCompens_Actif "
        sSelect = sSelect + "ORDER BY LieuCompens_Lib "
        VELRELIA.Global.Controls.RempliCombo(sSelect, cboLieuCompens, "LieuCompens_Id", "LieuCompens_Lib")
        ListLieuCompens = VELRELIA.Global.Controls.RempliValueList(sSelect, "LieuCompens_Id", "LieuCompens_Lib")

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Function SelectListeTireur(ByVal _HoteId As Integer) As Infragistics.Win.ValueList
        ' Builds the list offered in a person's Tireur cell. Items are keyed 0, 1, 2 in the order
        ' they are added, so key 0 is the first name found, which AjouteHotes preselects.
        Dim sSelect, sNomTireur As String
        Dim sNomTireurs As String = ""
        Dim lstTireur As New Infragistics.Win.ValueList
        Dim dsType As DataSet

        sSelect = "  SELECT" & vbTab & "Hote_Elenom," & _
                            vbTab & vbTab & vbTab & "Hote_Elepre," & _
                            vbTab & vbTab & vbTab & "HoteInfos_Erenom," & _
                            vbTab & vbTab & vbTab & "HoteInfos_Erepre," & _
                            vbTab & vbTab & vbTab & "HoteInfos_Erenom_Bis," & _
                            vbTab & vbTab & vbTab & "HoteInfos_Erepre_Bis" & _
                  " FROM" & vbTab & vbTab & "TSF_Hote" & _
                  " LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id" & _
                  " WHERE" & vbTab & vbTab & "TSF_Hote.Hote_Id = " & _HoteId

        ' Both queries load into one DataSet: the person row lands in Tables(0) ("Hote") and the
        ' last receipt in "LastVente". On a query error the message is shown and the list built so
        ' far is returned.
        dsType = New DataSet
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSelect, "Hote", dsType) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return lstTireur
        End If

        '--> Sélection du dernier tireur pour l'hote considéré
        sSelect = " SELECT JournalEncaiss_Tireur, JournalEncaiss_Etab_Payeur, JournalEncaiss_Lieu_Compens, Compte_Id" & _
                  " FROM TSC_JournalEncaiss" & _
                  vbTab & "INNER JOIN TSC_Journal ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id" & _
                  " WHERE JournalEncaiss_Id IN (" & _
                  vbTab & "SELECT Max(JournalEncaiss_Id)" & _
                  " FROM TSC_JournalEncaiss " & _
                  vbTab & "INNER JOIN TSC_Journal ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id" & _
                  " WHERE TSC_Journal.Hote_Id = " & _HoteId & ")"

        ' The last receipt is the one with the highest JournalEncaiss_Id among the person's
        ' journal lines; its Tireur is offered first.
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSelect, "LastVente", dsType) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return lstTireur
        End If

        If dsType.Tables("LastVente").Rows.Count > 0 Then
            ' Names are uppercased and appended to a comma-terminated string that later names are
            ' checked against. A name already taken from the last receipt is therefore not added
            ' again.
            sNomTireur = dsType.Tables("LastVente").Rows(0).Item("JournalEncaiss_Tireur").ToString.ToUpper
            sNomTireurs = sNomTireur & ","
            lstTireur.ValueListItems.Add(lstTireur.ValueListItems.Count, sNomTireur)
        End If

        If dsType.Tables(0).Rows.Count > 0 Then
            With dsType.Tables(0).Rows(0)
                ' Each of the two responsible names is added only when its surname is present and
                ' not empty; the first name follows after a space.
                If Not IsDBNull(.Item("HoteInfos_Erenom")) AndAlso .Item("HoteInfos_Erenom") <> "" Then
                    sNomTireur = (.Item("HoteInfos_Erenom") & " " & .Item("HoteInfos_Erepre")).ToString.ToUpper
                    If sNomTireurs.IndexOf(sNomTireur & ",") = -1 Then
                        lstTireur.ValueListItems.Add(lstTireur.ValueListItems.Count, sNomTireur)
                        sNomTireurs = sNomTireurs & sNomTireur & ","
                    End If
                End If

                If Not IsDBNull(.Item("HoteInfos_Erenom_Bis")) AndAlso .Item("HoteInfos_Erenom_Bis") <> "" Then
                    sNomTireur = (.Item("HoteInfos_Erenom_Bis") & " " & .Item("HoteInfos_Erepre_Bis")).ToString.ToUpper
                    If sNomTireurs.IndexOf(sNomTireur & ",") = -1 Then
                        lstTireur.ValueListItems.Add(lstTireur.ValueListItems.Count, sNomTireur)
                        sNomTireurs = sNomTireurs & sNomTireur & ","
                    End If
                End If

                ' The person's own surname and first name come last.
                sNomTireur = (.Item("Hote_Elenom") & " " & .Item("Hote_Elepre")).ToString.ToUpper
                If sNomTireurs.IndexOf(sNomTireur) = -1 Then
                    lstTireur.ValueListItems.Add(lstTireur.ValueListItems.Count, sNomTireur)
                    sNomTireurs = sNomTireurs & sNomTireur & ","
                End If
            End With
        End If

        Return lstTireur
    End Function

    ''' <summary>
    ''' Binds a fresh empty DataTable to the grid, which discards every row. It runs at load and
    ''' after each posting, then sets captions, editors, lists and widths.
    ''' </summary>
    Private Sub InitGrille()
        Dim dtTable As DataTable
        Dim bandZero As UltraWinGrid.UltraGridBand
        Dim upEditor As Infragistics.Win.UltraWinEditors.UltraWinCalc.UltraCalculatorDropDown

        grdHote.BeginUpdate()

        '--> Initialisation de la table
        dtTable = New DataTable
        bandZero = grdHote.Bands(0)

        'Objet à la table
        dtTable.Columns.Add("Hote_Id", GetType(Integer))
        dtTable.Columns.Add("Etab_Id", GetType(Integer))
        dtTable.Columns.Add("Hote_Mode", GetType(Integer))
        dtTable.Columns.Add("Hote_EleNom", GetType(String))
        dtTable.Columns.Add("Hote_ElePre", GetType(String))
        dtTable.Columns.Add("Division_Divcod", GetType(String))
        ' Montant is kept as text; IsSaisieValide and Encaisse test it with IsNumeric before using
        ' it as a number.
        dtTable.Columns.Add("Montant", GetType(String))
        dtTable.Columns.Add("NumCheque", GetType(String))
        dtTable.Columns.Add("EtabPayeur", GetType(String))
        dtTable.Columns.Add("LieuCompens", GetType(String))
        dtTable.Columns.Add("Tireur", GetType(String))
        dtTable.Columns.Add("Detail", GetType(String))

        ' Binding comes before the band settings below, because the band's columns come from the
        ' table's schema.
        grdHote.DataSource = dtTable

        'Libellés
        bandZero.Columns("Hote_EleNom").Header.Caption = rmLibelle.GetString(Me.Name & ".Hote_EleNom") 'Nom
        bandZero.Columns("Hote_ElePre").Header.Caption = rmLibelle.GetString(Me.Name & ".Hote_ElePre") 'Prénom
        bandZero.Columns("Division_Divcod").Header.Caption = rmLibelle.GetString(Me.Name & ".Division_Divcod") 'Division
        bandZero.Columns("Montant").Header.Caption = rmLibelle.GetString(Me.Name & ".Montant") 'Montant
        bandZero.Columns("NumCheque").Header.Caption = rmLibelle.GetString(Me.Name & ".NumCheque") 'N° chèque
        bandZero.Columns("EtabPayeur").Header.Caption = rmLibelle.GetString(Me.Name & ".EtabPayeur") 'Etab. payeur
        bandZero.Columns("LieuCompens").Header.Caption = rmLibelle.GetString(Me.Name & ".LieuCompens") 'Lieu de compensation
        bandZero.Columns("Tireur").Header.Caption = rmLibelle.GetString(Me.Name & ".Tireur") 'Tireur
        bandZero.Columns("Detail").Header.Caption = rmLibelle.GetString(Me.Name & ".Detail") 'Libellé

        ' Id, establishment and mode stay hidden but are read by GetListeEtab and Encaisse.
        bandZero.Columns.Item("Hote_Id").Hidden = True
        bandZero.Columns.Item("Etab_Id").Hidden = True
        bandZero.Columns.Item("Hote_Mode").Hidden = True
        grdHote.AutoFitStyle = UltraWinGrid.AutoFitStyle.ExtendLastColumn

        ' Amounts are edited with a calculator drop-down and mask nnnnn.nn: up to five integer
        ' digits and two decimals, with literals kept in the stored value.
        upEditor = New Infragistics.Win.UltraWinEditors.UltraWinCalc.UltraCalculatorDropDown
        upEditor.CalculatorDropDownStyle = Infragistics.Win.UltraWinEditors.UltraWinCalc.CalculatorDropDownStyle.Square
        bandZero.Columns.Item("Montant").EditorControl = upEditor
        bandZero.Columns.Item("Montant").MaskInput = "nnnnn.nn"
        bandZero.Columns.Item("Montant").PromptChar = ""
        bandZero.Columns.Item("Montant").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandZero.Columns.Item("Montant").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandZero.Columns.Item("Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Both columns are drop-down lists over the value lists loaded by SelectListeEtabPayeur
        ' and SelectListeLieuCompensation.
        bandZero.Columns.Item("EtabPayeur").ValueList = ListEtabPayeur
        bandZero.Columns.Item("EtabPayeur").Style = UltraWinGrid.ColumnStyle.DropDownList
        bandZero.Columns.Item("EtabPayeur").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        bandZero.Columns.Item("LieuCompens").ValueList = ListLieuCompens
        bandZero.Columns.Item("LieuCompens").Style = UltraWinGrid.ColumnStyle.DropDownList
        bandZero.Columns.Item("LieuCompens").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' Tireur is a plain DropDown, so a name outside the row's list can still be typed; each
        ' row's list is set in AjouteHotes.
        bandZero.Columns.Item("Tireur").Style = UltraWinGrid.ColumnStyle.DropDown
        bandZero.Columns.Item("Tireur").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' Name, first name and division come from the database and cannot be edited.
        bandZero.Columns("Hote_EleNom").CellActivation = UltraWinGrid.Activation.NoEdit
        bandZero.Columns("Hote_ElePre").CellActivation = UltraWinGrid.Activation.NoEdit
        bandZero.Columns("Division_Divcod").CellActivation = UltraWinGrid.Activation.NoEdit

        ' Dimensionne les colonnes
        bandZero.Columns.Item("Hote_EleNom").Width = 100
        bandZero.Columns.Item("Hote_ElePre").Width = 100
        bandZero.Columns.Item("Division_Divcod").Width = 70
        bandZero.Columns.Item("Montant").Width = 70
        bandZero.Columns.Item("NumCheque").Width = 100
        bandZero.Columns.Item("EtabPayeur").Width = 120
        bandZero.Columns.Item("LieuCompens").Width = 120
        bandZero.Columns.Item("Tireur").Width = 130
        bandZero.Columns.Item("Detail").Width = 100

        ' Extended selection lets several rows be removed in one action.
        grdHote.SelectTypeRow = UltraWinGrid.SelectType.Extended
        grdHote.Pyjama()

        grdHote.EndUpdate()
    End Sub

    '============================================================================================================================
    ' Effectue l'ajout ou la suppression d'hôtes
    '============================================================================================================================
    Private Sub AjouteHotes(ByVal lstHotes As Object)
        ' lstHotes is the comma-separated id string from the selection dialog. The method adds one
        ' grid row per new person, then clears the flag and calls StopTraitement.
        Dim sHotes As String() ' liste des hôtes à ajouter
        Dim sSelect, sListeHote As String
        Dim dsSelect As DataSet
        Dim drEncaiss As DataRow()
        Dim dtTable As DataTable
        Dim rw1 As DataRow
        Dim rwNew As UltraWinGrid.UltraGridRow
        Dim iPosition As Decimal = 0
        Dim lHote As Long

        bAjouteHotesEnCours = True
        Application.DoEvents()

        Cursor.Current = Curseur(Curseurs.Attente)

        sListeHote = ""

        dtTable = CType(grdHote.DataSource, DataTable)
        sHotes = lstHotes.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries) ' liste des hôtes à ajouter

        'Si les hôtes sélectionnés ne sont pas déjà dans la liste
        '   =>    on les ajoute dans celle-ci avec tous les automatismes

        For Each sHote As String In sHotes
            ' Non-numeric tokens are ignored and ids already in the grid are skipped. With
            ' "5,7,x,5" and 7 already present, sListeHote becomes "5,5", and the IN clause still
            ' returns a single row for 5.
            If Long.TryParse(sHote, lHote) Then
                drEncaiss = dtTable.Select("Hote_Id = " & lHote)

                If drEncaiss.Length = 0 Then ' si l'hôte considéré n'a pas déjà été traité
                    If sListeHote.Length > 0 Then sListeHote = sListeHote & ","
                    sListeHote = sListeHote & lHote
                End If
            End If
        Next

        '--> S'il reste des hôtes choisis qui n'étaient pas déjà dans la liste => on les ajoute
        If sListeHote.Length > 0 Then

            ' Récupère l'ensemble des infos sur les personnes choisies
            sSelect = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, TSF_Hote.Hote_Mode, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
            sSelect = sSelect & vbTab & "TSF_Division.Division_Divcod "
            sSelect = sSelect & " FROM TSF_Hote "
            ' LEFT JOIN keeps people without a division, whose division cell stays empty.
            sSelect = sSelect & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            sSelect = sSelect & " WHERE TSF_Hote.Hote_Id IN (" & sListeHote & ") "

            dsSelect = New DataSet
            If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSelect, "Liste", dsSelect) Then
                MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                grdHote.BeginUpdate()

                grdHote.ProgressBar.Position = 0
                grdHote.ProgressBar.Visible = True

                For Each rw1 In dsSelect.Tables(0).Rows
                    rwNew = grdHote.Bands(0).AddNew

                    ' Each new row takes the header amount, payer establishment, place and detail
                    ' as defaults, plus its own Tireur list with entry 0 selected.
                    rwNew.Cells("Hote_Id").Value = rw1.Item("Hote_Id")
                    rwNew.Cells("Etab_Id").Value = rw1.Item("Etab_Id")
                    rwNew.Cells("Hote_Mode").Value = rw1.Item("Hote_Mode")
                    rwNew.Cells("Hote_EleNom").Value = rw1.Item("Hote_EleNom")
                    rwNew.Cells("Hote_ElePre").Value = rw1.Item("Hote_ElePre")
                    rwNew.Cells("Division_Divcod").Value = rw1.Item("Division_Divcod")
                    rwNew.Cells("Montant").Value = txtMontant.Text
                    rwNew.Cells("EtabPayeur").Value = cboEtabPayeur.Value
                    rwNew.Cells("LieuCompens").Value = cboLieuCompens.Value
                    rwNew.Cells("Detail").Value = txtDetail.Text
                    rwNew.Cells("Tireur").ValueList = SelectListeTireur(rw1.Item("Hote_Id"))
                    rwNew.Cells("Tireur").Value = 0

                    ' Each person adds 100 divided by the number returned; with 4 people the bar
                    ' moves by 25 per row.
                    iPosition += 100 / dsSelect.Tables(0).Rows.Count
                    grdHote.ProgressBar.Position = iPosition
                    grdHote.ProgressBar.LabelMessage = iPosition.ToString("0.0") & "%"

                    ' The cancel check comes after the row is complete, so a cancelled run never
                    ' leaves a half-filled row.
                    If TraitementAnnule Then Exit For
                Next

                grdHote.ProgressBar.Visible = False

                grdHote.UpdateData()

                grdHote.EndUpdate()
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

        ' The flag is cleared and StopTraitement called on every path, including a failed query,
        ' so the waiting loop in BoutonsHote_AjouterClick ends.
        bAjouteHotesEnCours = False
        StopTraitement()
    End Sub

    Private Sub SupprHote()
        Dim i As Integer

        ' Walks the selection from last to first, so removing a row does not disturb selection
        ' entries not yet visited.
        For i = grdHote.Selected.Rows.Count - 1 To 0 Step -1
            grdHote.DataSource.Rows.RemoveAt(grdHote.Selected.Rows(i).Index)
        Next

        ' Removing people can shrink the set of establishments, so the account lists are queried
        ' again.
        SelectListeCompte()
        SelectListeMoyPaiement()
    End Sub

    '============================================================================================================================
    ' Retourne la liste des etablissement gérés pour les personnes ajoutées dans la liste
    '   - Le paramètre par reférence ne sert qu'à obtenir en retour le nombre d'établissement différents gérés
    '   - La valeur de retour correspond à la liste que des établissements
    '============================================================================================================================
    Private Function GetListeEtab(ByRef iNbEtabGrid As Integer) As String
        ' Collects the distinct Etab_Id values of the grid rows as a comma-separated list and
        ' returns their count through iNbEtabGrid; SelectListeCompte and SelectListeMoyPaiement
        ' use both.
        Dim sListEtab As String
        Dim rw As UltraWinGrid.UltraGridRow

        sListEtab = ""
        iNbEtabGrid = 0

        For Each rw In grdHote.Rows
            ' Wrapping each id in stars avoids partial matches: "3,12" becomes "*3*,*12*", so an
            ' id of 1 is looked up as "*1*" and not found. Rows with 3, 12, 3 give "3,12" and a
            ' count of 2.
            If Not ("*" & sListEtab & "*").Replace(",", "*,*").Contains("*" & rw.Cells("Etab_Id").Value & "*") Then
                If sListEtab.Length > 0 Then sListEtab = sListEtab & ","
                sListEtab = sListEtab & rw.Cells("Etab_Id").Value
                iNbEtabGrid = iNbEtabGrid + 1
            End If
        Next

        Return sListEtab
    End Function

    '============================================================================================================================
    ' Vérifie que la saisie est valide
    '============================================================================================================================
    Private Function IsSaisieValide() As Boolean
        Dim row As UltraWinGrid.UltraGridRow

        ' Needs an account, a payment method and at least one row. Each amount must be numeric and
        ' not negative; zero passes here, and Encaisse skips such rows.
        If cboCompte.Value = Nothing Then Return False
        If cboMoyPaiement.Value Is Nothing Then Return False
        If grdHote.Rows.Count = 0 Then Return False

        For Each row In grdHote.Rows
            If Not IsNumeric(row.Cells("Montant").Text) OrElse row.Cells("Montant").Text < 0 Then Return False
        Next

        Return True
    End Function

    '============================================================================================================================
    ' Effectue les encaissements
    '============================================================================================================================
    Private Sub Encaisse()
        ' Opens the connection and a transaction, writes entries for every row with a positive
        ' amount, then commits and closes.
        Dim dsPiece As New DataSet
        Dim dsJetId As New DataSet
        Dim iJournalId, iPiece As Integer
        Dim rw As UltraWinGrid.UltraGridRow
        Dim sInsert As String
        Dim bErreur As Boolean = False

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not VELRELIA.Global.Variables.BDD.Open Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' When the transaction cannot start, the error is shown and no row is written.
        If Not VELRELIA.Global.Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each rw In grdHote.Rows
                ' Rows with a non-numeric or zero amount are skipped without error: amounts 10,00,
                ' 0,00 and 4,50 post two people.
                If IsNumeric(rw.Cells("Montant").Value) AndAlso rw.Cells("Montant").Value > 0 Then
                    '----> Identifiant transaction comptable
                    If Not VELRELIA.Global.Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", dsJetId, False) Then
                        MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bErreur = True
                        Exit For
                    End If
                    iJournalId = dsJetId.Tables(0).Rows(0).Item(0)

                    '----> Numéro de pièce
                    If Not VELRELIA.Global.Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsPiece, False) Then
                        MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bErreur = True
                        Exit For
                    End If
                    iPiece = dsPiece.Tables(0).Rows(0).Item(0)

                    '--->  INSERT SQL
                    sInsert = "INSERT INTO TSC_Journal " & _
                              vbTab & "(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Caution_Id) " & _
                              "VALUES (" & iJournalId & ", "
                    ' First line: the amount as a debit on the payment-method account
                    ' (cboMoyPaiement.Value), under the explicit id obtained above.
                    sInsert = sInsert & rw.Cells("Hote_Id").Value & ", "          'Hote_Id
                    sInsert = sInsert & "Null, "                                  'Jet_Id
                    sInsert = sInsert & Conversion.Convert.ToTxtBDD(VELRELIA.Global.Variables.User_Nom) & ", "    'User
                    sInsert = sInsert & iPiece & ", "                             'Piece
                    sInsert = sInsert & "Null, "                                  'Num_Tarif
                    sInsert = sInsert & "'', "                                    'Lib_Tarif
                    sInsert = sInsert & "Null, "                                  'Journal_Usage
                    sInsert = sInsert & "Null, "                                  'Journal_Mnt_Credit
                    sInsert = sInsert & "Null, "                                  'Journal_Taux_Tva
                    sInsert = sInsert & "Null, "                                  'Solde_Avant
                    sInsert = sInsert & rw.Cells("Hote_Mode").Value & ", "                             'Mode
                    sInsert = sInsert & "Null, "                                  'Anomalie
                    sInsert = sInsert & VELRELIA.Global.Acte.HotePaiementEspeceRetraitEnc & ", "                              'Acte
                    sInsert = sInsert & Conversion.Convert.ToTxtBDD(rw.Cells("Detail").Text) & ", "                      'Detail
                    sInsert = sInsert & Conversion.Convert.AmountToInteger(rw.Cells("Montant").Value) & ", "            'Mnt_Debit
                    sInsert = sInsert & Conversion.Convert.ToDateBDD(Now.ToString) & ", " 'DateHeure
                    sInsert = sInsert & Conversion.Convert.ToDateBDD(Now.ToString) & ", " 'DateHeureAction
                    sInsert = sInsert & cboMoyPaiement.Value & ", "                        'Compte_Id
                    sInsert = sInsert & "Null "                                   'Caution_Id
                    sInsert = sInsert & ")"
                    If Not VELRELIA.Global.Variables.BDD.ExecuteInsert(sInsert, False) Then
                        MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bErreur = True
                        Exit For
                    End If

                    '--->  Imputation en compte de la transaction laissée comptablement en débit
                    sInsert = "INSERT INTO TSC_Journal " & _
                                      vbTab & "(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Caution_Id) " & _
                                      "VALUES ("
                    ' Second line: the same amount as a credit on the chosen account
                    ' (cboCompte.Value) with the same piece number. Its id comes from NextId
                    ' evaluated by the database inside the INSERT, so this code never knows it.
                    sInsert = sInsert & "NextId('TSC_Journal'), "
                    sInsert = sInsert & rw.Cells("Hote_Id").Value & ", "  'Hote_Id
                    sInsert = sInsert & "Null, "                          'Jet_Id
                    sInsert = sInsert & Conversion.Convert.ToTxtBDD(VELRELIA.Global.Variables.User_Nom) & ", "                             'User
                    sInsert = sInsert & iPiece & ", "                     'Piece
                    sInsert = sInsert & "Null, "                          'Num_Tarif
                    sInsert = sInsert & "'', "                            'Lib_Tarif
                    sInsert = sInsert & "Null, "                          'Journal_Usage
                    sInsert = sInsert & Conversion.Convert.AmountToInteger(rw.Cells("Montant").Value) & ", " 'Journal_Mnt_Credit
                    sInsert = sInsert & "Null, "                          'Journal_Taux_Tva
                    sInsert = sInsert & "Null, "                          'Solde_Avant
                    sInsert = sInsert & rw.Cells("Hote_Mode").Value & ", "                     'Journal_Mode
                    sInsert = sInsert & "Null, "                          'Journal_Anomalie
                    sInsert = sInsert & VELRELIA.Global.Acte.HotePaiementEspeceRetraitEnc & ", " 'Acte
                    sInsert = sInsert & Conversion.Convert.ToTxtBDD(rw.Cells("Detail").Text) & ", "                              'Detail
                    sInsert = sInsert & "Null, "                          'Journal_Mnt_Debit
                    sInsert = sInsert & Conversion.Convert.ToDateBDD(Now.ToString) & ", " 'DateHeure
                    sInsert = sInsert & Conversion.Convert.ToDateBDD(Now.ToString) & ", " 'DateHeureAction
                    sInsert = sInsert & cboCompte.Value & ", "             'Compte_Id
                    sInsert = sInsert & "Null "                           'Caution_Id
                    sInsert = sInsert & ")"
                    If Not VELRELIA.Global.Variables.BDD.ExecuteInsert(sInsert, False) Then
                        MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bErreur = True
                        Exit For
                    End If

                    '--->  Encaissement proprement dit
                    If Not VELRELIA.Global.Journal.InsertJournalEncaiss(iJournalId, rw.Cells("EtabPayeur").Text, rw.Cells("LieuCompens").Text, rw.Cells("NumCheque").Text, rw.Cells("Tireur").Text, -1, -1, False, "", 0) Then
                        MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bErreur = True
                        Exit For
                    End If

                    '---> Ajouter l'événement sur fiche
                    VELRELIA.Global.Evenement.SetEvenFiche(rw.Cells("Hote_Id").Value, VELRELIA.Global.Acte.HotePaiementEspeceRetraitEnc, "Encaissement de " & rw.Cells("Montant").Value & " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol & " (Pièce : " & iPiece & ")")
                End If
            Next

            ' Commit and close happen only when every row went through; any failure above stops
            ' the loop at that row and shows the database error.
            If Not bErreur Then
                If Not VELRELIA.Global.Variables.BDD.CommitTransaction(False) Then
                    MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not VELRELIA.Global.Variables.BDD.Close Then
                    MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    '==========================================================================================================================
    ' Initialise la feuille
    '==========================================================================================================================
    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while it loads.
        Me.Visible = False

        ' AccesBoutons ties the post button to the CompteEncaissDebitGroup right.
        Me.cmdEncaisser.AccesBoutons(VELRELIA.Global.Droit.CompteEncaissDebitGroup)

        Me.BoutonsHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Saisie

        ' Lists are loaded before InitGrille so the grid columns receive filled value lists. With
        ' an empty grid, the account queries use the user's establishments.
        SelectListeCompte()
        SelectListeEtabPayeur()
        SelectListeMoyPaiement()
        SelectListeLieuCompensation()
        InitGrille()

        ' The grid starts empty, so nothing can be posted yet.
        cmdEncaisser.Enabled = False
        Me.Visible = True
        Me.Focus()
    End Sub

End Class
