' Maintains accounting accounts for classes 4, 5 and 7, per-establishment account links and
' per-establishment account visibility, each on its own page of tabCompte. Pages load lazily: a
' tab's Tag says whether its page is loaded, and selecting a tab whose Tag is empty or False runs
' ChargeTabCompte, which marks the tab and calls the matching page loader. Each section uses the
' same button cycle. Ajouter or Modifier puts its grid in edit mode through
' ModeSaisieCompte(True). Valider checks the input, writes it, returns to read mode and calls
' ResetTab so other pages reload on their next visit. Annuler returns to read mode and reloads the
' list.
Imports System.Data.SqlClient
Imports VELRELIA.Data
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Passe
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Ressources

Partial Public Class frmCompte
    Inherits VELRELIA.Forms.FormTS


    ''' <summary>
    ''' Counts the establishments and shows the Visibilite tab only when there are more than one. If
    ''' the count query fails, the error is shown and the tab keeps its designed visibility.
    ''' </summary>
    Private Sub frmCompte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dsNbEtabExercices As DataSet = New DataSet
        If Not BDD.ExecuteSelect("SELECT COUNT(Etab_Id) FROM TSF_Etab", "NbEtab", dsNbEtabExercices) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf dsNbEtabExercices.Tables("NbEtab").Rows(0).Item(0) > 1 Then
            Me.tabCompte.Tabs("Visibilite").Visible = True
        Else
            Me.tabCompte.Tabs("Visibilite").Visible = False
        End If

        ' The handler is attached only after the tab setup above, so tab changes made during
        ' loading do not trigger a page load.
        AddHandler tabCompte.SelectedTabChanged, AddressOf tabCompte_SelectedTabChanged

    End Sub

    ''' <summary>
    ''' A page loads on its first visit, and again after ResetTab has marked it stale following a
    ''' write made on another tab.
    ''' </summary>
    Private Sub tabCompte_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        If Me.tabCompte.SelectedTab.Tag Is Nothing _
                    Or Me.tabCompte.SelectedTab.Tag = False Then
            ChargeTabCompte()
        End If
    End Sub

#Region " Compte classe 4 "

    ''' <summary>
    ''' A blocked account (a non-null, true Compte_Bloque) locks every cell of its row. Otherwise a
    ''' row is editable only when Visible is true. For example, Compte_Bloque null with Visible
    ''' False cancels the activation.
    ''' </summary>
    Private Sub grdCompte4_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdCompte4.BeforeCellActivate
        Dim EstLockCell As Boolean
        If Not IsDBNull(e.Cell.Row.Cells("Compte_Bloque").Value) _
                AndAlso CBool(e.Cell.Row.Cells("Compte_Bloque").Value) = True Then
            EstLockCell = True
        Else
            EstLockCell = Not e.Cell.Row.Cells("Visible").Value
        End If
        If EstLockCell Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' The row is appended at the end of the grid, which InsertCompte4 relies on when it reads the
    ''' last row.
    ''' </summary>
    Private Sub BoutonsCompte4_AjouterClick() Handles BoutonsCompte4.AjouterClick
        ' Mode saisie
        grdCompte4.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter
        ModeSaisieCompte(True)
        ' Insertion d'une ligne pour la saisie
        grdCompte4.Bands(0).AddNew()
        ' Visible must be True, or the BeforeCellActivate rule above would refuse every cell of
        ' the new row.
        grdCompte4.Rows(grdCompte4.Rows.Count - 1).Cells("Visible").Value = True
        grdCompte4.CellFocus(grdCompte4.Rows.Count - 1, "Compte_Lib")
    End Sub

    Private Sub BoutonsCompte4_ModifierClick() Handles BoutonsCompte4.ModifierClick
        ' Mode saisie
        grdCompte4.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier
        ModeSaisieCompte(True)
    End Sub

    ''' <summary>
    ''' Acts on the first selected row only. The row must be neither blocked nor hidden, and
    ''' IsCompteSupprimable must accept its id before confirmation is asked. Each failed check shows
    ''' its own message and changes nothing.
    ''' </summary>
    Private Sub BoutonsCompte4_SupprimerClick() Handles BoutonsCompte4.SupprimerClick
        ' Contrôle : ligne sélectionnée ?
        If grdCompte4.Selected.Rows.Count > 0 Then
            If Not grdCompte4.Selected.Rows(0).Cells("Compte_Bloque").Value _
                    AndAlso grdCompte4.Selected.Rows(0).Cells("Visible").Value Then
                ' Contrôle : compte utilisé ?
                If IsCompteSupprimable(grdCompte4.Selected.Rows(0).Cells("Compte_Id").Text) Then
                    ' Demande confirmation
                    If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprCompte"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        ' Appel de la procédure suppression
                        DeleteCompte4()
                        ' Marks every other page stale so it reloads with the change when next
                        ' selected.
                        ResetTab()
                    End If
                Else
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxCompteUtilise"), Application.ProductName, MessageBoxButtons.OK)
                End If
            Else
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxCompteBloque"), Application.ProductName, MessageBoxButtons.OK)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectCompte"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The branch follows the button bar's own ModeEdit. In Modifier mode, a refusal from
    ''' IsChangementsModuleValide4 sets Cancel and leaves before the read-mode lines, so the grid
    ''' stays in edit mode with its changes.
    ''' </summary>
    Private Sub BoutonsCompte4_ValiderClick() Handles BoutonsCompte4.ValiderClick
        ' Saisie valide ?
        If IsSaisieValideCompte4() Then
            If BoutonsCompte4.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter Then
                ' Appel de la procédure insertion
                InsertCompte4()
            ElseIf BoutonsCompte4.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier Then
                If Not IsChangementsModuleValide4() Then
                    BoutonsCompte4.Cancel = True
                    Exit Sub
                End If
                ' Appel de la procedure modifier
                UpdateCompte4()
            End If
            grdCompte4.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
            ModeSaisieCompte(False)
            ResetTab()
        Else
            ' Invalid input cancels the validation, and the grid stays in edit mode for
            ' correction.
            BoutonsCompte4.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Reloading the list drops every unsaved edit, including a row appended by Ajouter.
    ''' </summary>
    Private Sub BoutonsCompte4_AnnulerClick() Handles BoutonsCompte4.AnnulerClick
        grdCompte4.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        ModeSaisieCompte(False)
        SelectListeCompte4()
    End Sub

    ''' <summary>
    ''' The preview title is the page's title label.
    ''' </summary>
    Private Sub cmdImprimerClasse4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerClasse4.Click
        grdCompte4.PrintPreview(lblTitreCompte4.Text)
    End Sub

#End Region

#Region " Compte classe 5 "

    ''' <summary>
    ''' Same lock rule as class 4, with one exception: on a blocked account the Compte_Cpt_Affect
    ''' column can still be edited. The key is compared case-insensitively, so a blocked row's
    ''' compte_cpt_affect cell falls through to the Visible check.
    ''' </summary>
    Private Sub grdCompte5_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdCompte5.BeforeCellActivate
        Dim EstLockCell As Boolean
        If Not IsDBNull(e.Cell.Row.Cells("Compte_Bloque").Value) AndAlso CBool(e.Cell.Row.Cells("Compte_Bloque").Value) = True _
                AndAlso Not (e.Cell.Column.Key.ToUpper = "Compte_Cpt_Affect".ToUpper) Then
            EstLockCell = True
        Else
            EstLockCell = Not e.Cell.Row.Cells("Visible").Value
        End If
        If EstLockCell Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Same add flow as class 4. The new row is last, Visible is True and focus goes to Compte_Lib.
    ''' </summary>
    Private Sub BoutonsCompte5_AjouterClick() Handles BoutonsCompte5.AjouterClick
        ' Mode saisie
        grdCompte5.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter
        ModeSaisieCompte(True)
        ' Insertion d'une ligne pour la saisie
        grdCompte5.Bands(0).AddNew()
        grdCompte5.Rows(grdCompte5.Rows.Count - 1).Cells("Visible").Value = True
        grdCompte5.CellFocus(grdCompte5.Rows.Count - 1, "Compte_Lib")
    End Sub

    Private Sub BoutonsCompte5_ModifierClick() Handles BoutonsCompte5.ModifierClick
        ' Mode saisie
        grdCompte5.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier
        ModeSaisieCompte(True)
    End Sub

    ''' <summary>
    ''' Same checks and order as the class 4 deletion: a selection, an unblocked and visible row, an
    ''' unused account, then confirmation.
    ''' </summary>
    Private Sub BoutonsCompte5_SupprimerClick() Handles BoutonsCompte5.SupprimerClick
        ' Selection ligne ?
        If grdCompte5.Selected.Rows.Count > 0 Then
            If Not grdCompte5.Selected.Rows(0).Cells("Compte_Bloque").Value _
                    AndAlso grdCompte5.Selected.Rows(0).Cells("Visible").Value Then
                ' Compte utilisé ?
                If IsCompteSupprimable(grdCompte5.Selected.Rows(0).Cells("Compte_Id").Text) Then
                    ' confirmation
                    If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprCompte"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        ' Appel de la procédure suppression
                        DeleteCompte5()
                        ResetTab()
                    End If
                Else
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxCompteUtilise"), Application.ProductName, MessageBoxButtons.OK)
                End If
            Else
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxCompteBloque"), Application.ProductName, MessageBoxButtons.OK)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectCompte"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' In Modifier mode a refusal from IsChangementsModuleValide5 exits early and keeps the grid in
    ''' edit mode.
    ''' </summary>
    Private Sub BoutonsCompte5_ValiderClick() Handles BoutonsCompte5.ValiderClick
        ' Saisie valide ?
        If IsSaisieValideCompte5() Then
            If BoutonsCompte5.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter Then
                ' Appel de la procédure insertion
                InsertCompte5()
            ElseIf BoutonsCompte5.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier Then
                If Not IsChangementsModuleValide5() Then
                    BoutonsCompte5.Cancel = True
                    Exit Sub
                End If
                ' Appel de la procedure modifier
                UpdateCompte5()
            End If
            grdCompte5.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
            ModeSaisieCompte(False)
            ResetTab()
        Else
            BoutonsCompte5.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Cancelling reloads the class 5 list from the database.
    ''' </summary>
    Private Sub BoutonsCompte5_AnnulerClick() Handles BoutonsCompte5.AnnulerClick
        grdCompte5.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        ModeSaisieCompte(False)
        SelectListeCompte5()
    End Sub

    Private Sub cmdImprimerClasse5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerClasse5.Click
        grdCompte5.PrintPreview(lblTitreCompte5.Text)
    End Sub

#End Region

#Region " Compte classe 7 "

    ''' <summary>
    ''' Class 7 uses the class 4 rule with no column exception: a blocked account locks the whole
    ''' row.
    ''' </summary>
    Private Sub grdCompte7_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdCompte7.BeforeCellActivate
        Dim EstLockCell As Boolean
        If Not IsDBNull(e.Cell.Row.Cells("Compte_Bloque").Value) AndAlso CBool(e.Cell.Row.Cells("Compte_Bloque").Value) = True Then
            EstLockCell = True
        Else
            EstLockCell = Not e.Cell.Row.Cells("Visible").Value
        End If
        If EstLockCell Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Same add flow as the other classes, on grdCompte7.
    ''' </summary>
    Private Sub BoutonsCompte7_AjouterClick() Handles BoutonsCompte7.AjouterClick
        ' Mode saisie
        grdCompte7.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter
        ModeSaisieCompte(True)
        ' Insertion d'une ligne pour la saisie
        grdCompte7.Bands(0).AddNew()
        grdCompte7.Rows(grdCompte7.Rows.Count - 1).Cells("Visible").Value = True
        grdCompte7.CellFocus(grdCompte7.Rows.Count - 1, "Compte_Lib")
    End Sub

    Private Sub BoutonsCompte7_ModifierClick() Handles BoutonsCompte7.ModifierClick
        ' Mode saisie
        grdCompte7.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier
        ModeSaisieCompte(True)
    End Sub

    ''' <summary>
    ''' Same guarded deletion sequence as classes 4 and 5.
    ''' </summary>
    Private Sub BoutonsCompte7_SupprimerClick() Handles BoutonsCompte7.SupprimerClick
        ' Selection ligne ?
        If grdCompte7.Selected.Rows.Count > 0 Then
            If Not grdCompte7.Selected.Rows(0).Cells("Compte_Bloque").Value _
                    AndAlso grdCompte7.Selected.Rows(0).Cells("Visible").Value Then
                ' Compte utilisé ?
                If IsCompteSupprimable(grdCompte7.Selected.Rows(0).Cells("Compte_Id").Text) Then
                    ' Demande confirmation
                    If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprCompte"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        ' Appel de la procédure suppression
                        DeleteCompte7()
                        ResetTab()
                    End If
                Else
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxCompteUtilise"), Application.ProductName, MessageBoxButtons.OK)
                End If
            Else
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxCompteBloque"), Application.ProductName, MessageBoxButtons.OK)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectCompte"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Same validation flow as the other classes, using the class 7 insert, update and change
    ''' checks.
    ''' </summary>
    Private Sub BoutonsCompte7_ValiderClick() Handles BoutonsCompte7.ValiderClick
        ' Saisie valide ?
        If IsSaisieValideCompte7() Then
            If BoutonsCompte7.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter Then
                ' Appel de la procédure insertion
                InsertCompte7()
            ElseIf BoutonsCompte7.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier Then
                If Not IsChangementsModuleValide7() Then
                    BoutonsCompte7.Cancel = True
                    Exit Sub
                End If
                ' Appel de la procedure modifier
                UpdateCompte7()
            End If
            grdCompte7.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
            ModeSaisieCompte(False)
            ResetTab()
        Else
            BoutonsCompte7.Cancel = True
        End If
    End Sub

    Private Sub BoutonsCompte7_AnnulerClick() Handles BoutonsCompte7.AnnulerClick
        grdCompte7.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        ModeSaisieCompte(False)
        SelectListeCompte7()
    End Sub

    Private Sub cmdImprimerClasse7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerClasse7.Click
        grdCompte7.PrintPreview(lblTitreCompte7.Text)
    End Sub

#End Region

#Region " Compte Affect "

    ''' <summary>
    ''' Reloads the links for the chosen establishment. Nothing happens while the combo has no
    ''' value.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        If cboEtab.Value IsNot Nothing Then SelectListeCptAffect()
    End Sub

    ''' <summary>
    ''' When IsHyperOk refuses, the button is cancelled before the grid enters edit mode.
    ''' </summary>
    Private Sub BoutonsCptAffect_ModifierClick() Handles BoutonsCptAffect.ModifierClick
        If Not IsHyperOk() Then
            BoutonsCptAffect.Cancel = True
            Exit Sub
        End If

        ' Mode saisie
        grdCptAffect.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier
        ModeSaisieCompte(True)
    End Sub

    ''' <summary>
    ''' After validation, if IsLiaisonModif reports a changed link, the user must confirm. AndAlso
    ''' keeps the prompt from showing when nothing changed. Choosing Cancel runs the Annuler path,
    ''' which reloads in read mode, and exits.
    ''' </summary>
    Private Sub BoutonsCptAffect_ValiderClick() Handles BoutonsCptAffect.ValiderClick
        ' Saisie valide ?
        If IsSaisieValideCptAffect() Then
            If IsLiaisonModif() AndAlso MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxModifLiaison"), Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                BoutonsCptAffect.PerformAnnulerClick()
                Exit Sub
            End If
            ' UpdateCptAffect runs only when ModifLiaison returns True. Read mode and ResetTab
            ' follow either way.
            If BoutonsCptAffect.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier Then
                ' Appel de la procedure modifier
                If ModifLiaison() Then UpdateCptAffect()
            End If
            grdCptAffect.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
            ModeSaisieCompte(False)
            ResetTab()
        Else
            BoutonsCptAffect.Cancel = True
        End If
    End Sub

    Private Sub BoutonsCptAffect_AnnulerClick() Handles BoutonsCptAffect.AnnulerClick
        grdCptAffect.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        ModeSaisieCompte(False)
        SelectListeCptAffect()
    End Sub

    ''' <summary>
    ''' The establishment value is passed to the preview along with the title.
    ''' </summary>
    Private Sub cmdImprimerLiaisonCompte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerLiaisonCompte.Click
        grdCptAffect.PrintPreview(lblTitreCptAffect.Text, cboEtab.Value)
    End Sub

    ''' <summary>
    ''' The user picks a source establishment in a dialog, and on OK the link grid is filled from
    ''' that establishment's id.
    ''' </summary>
    Private Sub cmdImporter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImporter.Click
        'Sélection Etab Origine pour Import des liaisons de comptes
        Dim frmEtabSelect As New frmEtabSelect

        If frmEtabSelect.ShowDialog() = DialogResult.OK Then SelectListeCptAffect(frmEtabSelect.Etab_Id)
    End Sub

#End Region

#Region " Visibilité comptes partagés (Etab) "

    ''' <summary>
    ''' Only blocked accounts are locked here. Unlike the class grids, no Visible condition applies.
    ''' </summary>
    Private Sub grdVisibilite_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdVisibilite.BeforeCellActivate
        If Not IsDBNull(e.Cell.Row.Cells("Compte_Bloque").Value) _
                AndAlso e.Cell.Row.Cells("Compte_Bloque").Value Then
            e.Cancel = True
        End If
    End Sub

    Private Sub BoutonsVisibilite_ModifierClick() Handles BoutonsVisibilite.ModifierClick
        ' Mode saisie
        grdVisibilite.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier
        ModeSaisieCompte(True)
    End Sub

    ''' <summary>
    ''' This page has no add mode, so validation always goes to UpdateVisibilite.
    ''' </summary>
    Private Sub BoutonsVisibilite_ValiderClick() Handles BoutonsVisibilite.ValiderClick
        ' Saisie valide ?
        If IsSaisieValideVisibilite() Then
            ' Appel de la procedure modifier
            UpdateVisibilite()
            grdVisibilite.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
            ModeSaisieCompte(False)
            ResetTab()
        Else
            BoutonsVisibilite.Cancel = True
        End If
    End Sub

    Private Sub BoutonsVisibilite_AnnulerClick() Handles BoutonsVisibilite.AnnulerClick
        grdVisibilite.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        ModeSaisieCompte(False)
        SelectListeVisibilite()
    End Sub

#End Region

#Region " Fonctions & procédures diverses "

    ''' <summary>
    ''' The Tag is set before dispatch, so the page counts as loaded even if its loader fails. An
    ''' unknown key loads nothing, but the form still returns to non-edit mode.
    ''' </summary>
    Private Sub ChargeTabCompte()
        Me.tabCompte.SelectedTab.Tag = True
        Select Case Me.tabCompte.SelectedTab.Key
            Case "Classe4" : ChargeTabPageCompte4()
            Case "Classe5" : ChargeTabPageCompte5()
            Case "Classe7" : ChargeTabPageCompte7()
            Case "Affect" : ChargeTabPageCptAffect()
            Case "Visibilite" : ChargeTabPageVisibilite()
        End Select
        ModeSaisieCompte(False)
    End Sub

    ''' <summary>
    ''' Clears every tab's flag, then restores the current one. The visible page is not reloaded,
    ''' and every other page reloads on its next selection.
    ''' </summary>
    Private Sub ResetTab()
        For Each tabPage As Infragistics.Win.UltraWinTabControl.UltraTab In Me.tabCompte.Tabs
            tabPage.Tag = False
        Next
        Me.tabCompte.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Builds a value list of the applications whose ids appear in the IN clause, sorted by label.
    ''' It drops the ones ListAppli reports as inactive and appends a blank item with no data value,
    ''' so that no application can be chosen.
    ''' </summary>
    Public Function ListAppliComptesDedies() As Infragistics.Win.ValueList
        Dim vlAppliCptDedies As New Infragistics.Win.ValueList

        Cursor.Current = Curseur(Curseurs.Attente)

        Dim strReq As String
        strReq = "  SELECT Appli_Id, Appli_Lib"
        strReq += " FROM TSF_Appli"
        strReq += " WHERE Appli_Id IN (4, 11)"
        strReq += " ORDER BY Appli_Lib"
        vlAppliCptDedies = RempliValueList(strReq, "Appli_Id", "Appli_Lib")
        ' Iterates backwards so RemoveAt never shifts an item not yet visited. With two items
        ' where index 1 is inactive: i=1 is removed, and i=0 is checked and kept.
        For i As Integer = vlAppliCptDedies.ValueListItems.Count - 1 To 0 Step -1
            Dim vlItem As Infragistics.Win.ValueListItem = vlAppliCptDedies.ValueListItems(i)
            If Not ListAppli(vlItem.DataValue).IsActivate Then
                vlAppliCptDedies.ValueListItems.RemoveAt(i)
            End If
        Next
        ' Ajout d'une ligne vide
        vlAppliCptDedies.ValueListItems.Add(Nothing, " ")

        Cursor.Current = Curseur(Curseurs.Standard)

        Return vlAppliCptDedies
    End Function

    ''' <summary>
    ''' Loads accounts whose Compte_Cpt_Affect starts with 4, ordered by that code. Appli_Id is read
    ''' twice: the copy aliased Appli_Id_Initial keeps the loaded value beside the editable one.
    ''' BeginUpdate and EndUpdate suspend the grid's repainting while it is filled and
    ''' ModifGridCompte4 runs.
    ''' </summary>
    Private Sub SelectListeCompte4()
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim strReq As String = "SELECT Compte_Id, Compte_Lib, Compte_Cpt_Affect, Appli_Id AS Appli_Id_Initial, Appli_Id, Compte_Bloque, "
        ' Visible is true when at least one establishment linked to the account is in the user's
        ' authorised list. For example, a count of 2 gives true and a count of 0 gives false.
        strReq &= " (SELECT COUNT(Etab_Id) FROM TSC_CompteEtab WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id AND Etab_Id IN (" & Autorisation.GetListEtab() & ") ) > 0 AS Visible "
        strReq += "FROM TSC_Compte "
        strReq += "WHERE Compte_Cpt_Affect LIKE '4%' "
        strReq += "ORDER BY Compte_Cpt_Affect "
        grdCompte4.BeginUpdate()
        grdCompte4.RempliGrid(strReq, True, False, False, False)
        ModifGridCompte4()
        grdCompte4.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Saves the last grid row as a new account inside one transaction. It reserves the id with
    ''' NextId, inserts the account, links it to every authorised establishment, commits and closes.
    ''' Any failing step shows the database error, and no later step runs.
    ''' </summary>
    Private Sub InsertCompte4()
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim Compte_Id As Integer
        Dim dsCompteId As DataSet
        ' The last row is the one appended by BoutonsCompte4_AjouterClick.
        Dim Ligne As UltraGridRow = grdCompte4.Rows(grdCompte4.Rows.Count - 1)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Récupération du prochain identifiant
            Dim strReq As String = "SELECT NextId('TSC_Compte') "
            dsCompteId = New DataSet
            If Not BDD.ExecuteSelect(strReq, "Compte_Id", dsCompteId, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The new id is the first column of the first row returned by NextId.
                Compte_Id = CInt(dsCompteId.Tables(0).Rows(0).Item(0))
                ' Insertion du compte
                strReq = "INSERT INTO TSC_Compte "
                strReq += "(Compte_Id, Compte_Lib, Compte_Cpt_Affect, Appli_Id) "
                strReq += "VALUES ("
                strReq &= Compte_Id & ", "
                strReq &= VELRELIA.Conversion.Convert.ToTxtBDD(Ligne.Cells("Compte_Lib").Value) & ", "
                strReq &= VELRELIA.Conversion.Convert.ToTxtBDD(Ligne.Cells("Compte_Cpt_Affect").Value.ToString.Trim) & ", "
                ' An empty application cell is written as SQL Null, and otherwise its value is
                ' placed directly in the statement.
                strReq &= IIf(IsDBNull(Ligne.Cells("Appli_Id").Value), "Null", Ligne.Cells("Appli_Id").Value) & " "
                strReq += ")"
                If Not BDD.ExecuteInsert(strReq, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Visibilité du compte pour les établissements autorisés
                    strReq = "INSERT INTO TSC_CompteEtab "
                    ' INSERT ... SELECT adds one TSC_CompteEtab row per authorised id found in
                    ' TSF_Etab. For example, three authorised establishments give three link rows
                    ' for the new account.
                    strReq = strReq & " SELECT " & Compte_Id & ", TSF_Etab.Etab_Id FROM TSF_Etab where TSF_Etab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
                    If Not BDD.ExecuteInsert(strReq, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ElseIf Not BDD.CommitTransaction() Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ElseIf Not BDD.Close() Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' The list reloads only after the commit and the close have both
                        ' succeeded.
                        SelectListeCompte4()
                    End If
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Standard)
    End Sub

#End Region

    ''' <summary>
    ''' Puts the button bar and grid in read mode, and enables the buttons according to the write
    ''' right before filling the list.
    ''' </summary>
    Private Sub ChargeTabPageCompte4()
        BoutonsCompte4.ModeEdit = ControlsLook.ModeEdit.Read
        grdCompte4.ModeEdit = ControlsLook.ModeEdit.Read

        BoutonsCompte4.AccesBoutons(Droit.Ecriture)

        SelectListeCompte4()
    End Sub

End Class
