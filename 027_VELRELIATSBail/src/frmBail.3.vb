' Event handlers for the lease form, connecting each tab's button bar and grid (lease, invoice
' article, assignment of persons, refund) to the class's Insert, Update, Delete and SelectListe
' methods. Ajouter and Modifier set the grid's edit mode and call ModeControlBail(True), which
' every tab shares to switch its edit controls. Valider checks the input, then picks insert or
' update from the button bar's ModeEdit. Annuler returns the grid to read-only and reloads its
' list. Setting Cancel on a button bar rejects the current click, and the deposit and refund
' handlers count the selected rows by deposit state before asking for confirmation.
#Region "Imports"

Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports VELRELIA.Environnement
Imports VELRELIA.ControlsLook
Imports VELRELIA.DataCBX
Imports VELRELIA.Validation.Validate
Imports VELRELIA.Graphisme.Variables
Imports VELRELIA.Affichage
Imports VELRELIA.Database.DatabaseTSBail
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.DateTime
Imports VELRELIA.Edition.Edition
Imports VELRELIA.Config
Imports VELRELIA.Edition

#End Region

Partial Public Class frmBail
    Inherits VELRELIA.Forms.FormTS

#Region "Champs"

#End Region

#Region "Controls"

#End Region

#Region "Events Form"

    Private Sub frmBail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tab handler is attached here rather than with Handles, so tab changes are only acted
        ' on once the form has loaded.
        AddHandler tabBail.SelectedTabChanged, AddressOf tabBail_SelectedTabChanged
    End Sub

#Region "Tabs"

    Private Sub tabBail_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A tab whose Tag is Nothing or False is loaded through ChargeTabBail; a tab whose Tag is
        ' True is left as it is. Comparing Tag to False relies on late binding of the Object
        ' value.
        If tabBail.SelectedTab.Tag Is Nothing OrElse tabBail.SelectedTab.Tag = False Then
            ChargeTabBail()
        End If
    End Sub

#End Region

#Region "Impression"

    Private Sub cmdEditionImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionImprimer.Click
        ' Printing goes through StartTraitement, which receives EditionImpression as a delegate
        ' and the main window's progress bar.
        Me.StartTraitement(AddressOf EditionImpression, Variables.fMain.ProgressBar)
    End Sub

#End Region

#End Region

#Region "Onglet Bail"

    Private Sub BoutonsBail_AjouterClick() Handles BoutonsBail.AjouterClick
        Me.grdBail.ModeEdit = ModeEdit.Add
        Me.ModeControlBail(True)
        Me.grdBail.Bands(0).AddNew()
        ' Focus goes to Bail_Lib on the last row, which is where AddNew put the new row.
        Me.grdBail.CellFocus(Me.grdBail.Rows.Count - 1, "Bail_Lib")
    End Sub

    Private Sub BoutonsBail_ModifierClick() Handles BoutonsBail.ModifierClick
        If Me.grdBail.Rows.Count > 0 Then
            Me.grdBail.ModeEdit = ModeEdit.Update
            Me.ModeControlBail(True)
        Else
            ' With an empty grid there is nothing to modify, so the button bar is told to drop the
            ' Modifier click.
            Me.BoutonsBail.Cancel = True
        End If
    End Sub

    Private Sub BoutonsBail_SupprimerClick() Handles BoutonsBail.SupprimerClick
        If Me.grdBail.Selected.Rows.Count > 0 Then
            ' A lease can only be deleted when GetHotesAffecte returns 0. Any other count blocks
            ' the deletion and is shown in the warning below.
            Dim iNbHote As Integer = GetHotesAffecte()
            If iNbHote = 0 Then
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprBail"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Me.DeleteBail()
                    Me.ResetTab()
                End If
            Else
                Dim sMessage As String = "Impossible de supprimer le bail '" & Me.grdBail.Selected.Rows(0).Cells("Bail_Lib").Text & "'" & vbCrLf
                ' The count picks singular or plural wording. For example, 3 gives "3 personnes
                ' sont affectées", and 1 gives "1 personne est affectée".
                sMessage = sMessage & iNbHote & IIf(iNbHote > 1, " personnes sont affectées", " personne est affectée") & " à ce bail."
                MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectBail"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsBail_ValiderClick() Handles BoutonsBail.ValiderClick
        If IsSaisieValideBail() Then
            ' The choice between insert and update is read from the button bar's ModeEdit, not
            ' from the grid's.
            If Me.BoutonsBail.ModeEdit = ModeEdit.Add Then
                Me.InsertBail()
            ElseIf Me.BoutonsBail.ModeEdit = ModeEdit.Update Then
                Me.UpdateBail()
            End If
            Me.grdBail.ModeEdit = ModeEdit.ReadOnly
            Me.ModeControlBail(False)
            Me.ResetTab()
        Else
            ' Invalid input cancels the Valider click, so the grid and controls stay in edit mode
            ' for correction.
            Me.BoutonsBail.Cancel = True
        End If
    End Sub
    Private Sub BoutonsBail_AnnulerClick() Handles BoutonsBail.AnnulerClick
        Me.grdBail.ModeEdit = ModeEdit.ReadOnly
        Me.ModeControlBail(False)
        ' Reloading the list throws away any unsaved new or edited row.
        Me.SelectListeBail()
    End Sub

#End Region

#Region "Onglet Article"

    Private Sub grdArticle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdArticle.KeyPress
        If Not Me.grdArticle.ActiveCell Is Nothing Then
            ' The key filter applies only to the ArticleFacture_Mnt column, matched without regard
            ' to case.
            If Me.grdArticle.ActiveCell.Column.Key.ToLower = "ArticleFacture_Mnt".ToLower Then
                If e.KeyChar = "." Or e.KeyChar = "," Then
                    ' Only one decimal separator is allowed. The first '.' or ',' is replaced by
                    ' the system's decimal separator, and any later one is swallowed. For example,
                    ' typing "12." gives "12," when the system uses a comma.
                    If Me.grdArticle.ActiveCell.Text.IndexOf(".") = -1 And Me.grdArticle.ActiveCell.Text.IndexOf(",") = -1 Then
                        e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                    Else
                        e.Handled = True
                    End If
                ElseIf Asc(e.KeyChar) <> Keys.Back Then
                    If Not IsValidKey(Asc(e.KeyChar), TypeSaise.DecimalPositifTS) Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub BoutonsArticle_AjouterClick() Handles BoutonsArticle.AjouterClick
        Me.grdArticle.ModeEdit = ModeEdit.Add
        Me.ModeControlBail(True)
        Me.grdArticle.Bands(0).AddNew()
        ' A new article row starts with TVA_Id set to 1.
        Me.grdArticle.Rows(Me.grdArticle.Rows.Count - 1).Cells("TVA_Id").Value = 1
        Me.grdArticle.CellFocus(Me.grdArticle.Rows.Count - 1, "ArticleFacture_Designation")
    End Sub

    Private Sub BoutonsArticle_ModifierClick() Handles BoutonsArticle.ModifierClick
        Me.grdArticle.ModeEdit = ModeEdit.Update
        Me.ModeControlBail(True)
    End Sub

    Private Sub BoutonsArticle_SupprimerClick() Handles BoutonsArticle.SupprimerClick
        If Me.grdArticle.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprArticle"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Me.DeleteArticle()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectArticle"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsArticle_ValiderClick() Handles BoutonsArticle.ValiderClick
        If IsSaisieValideArticle() Then
            If Me.BoutonsArticle.ModeEdit = ModeEdit.Add Then
                Me.InsertArticle()
            ElseIf Me.BoutonsArticle.ModeEdit = ModeEdit.Update Then
                Me.UpdateArticle()
            End If
            Me.grdArticle.ModeEdit = ModeEdit.ReadOnly
            ' Unlike the lease and assignment tabs, no ResetTab follows an article save.
            Me.ModeControlBail(False)
        Else
            Me.BoutonsArticle.Cancel = True
        End If
    End Sub
    Private Sub BoutonsArticle_AnnulerClick() Handles BoutonsArticle.AnnulerClick
        Me.grdArticle.ModeEdit = ModeEdit.ReadOnly
        Me.ModeControlBail(False)
        Me.SelectListeArticle()
    End Sub

#End Region

#Region "Onglet Affectation"

    Private Sub grdAffectation_AfterSelectChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdAffectation.AfterSelectChange
    End Sub

    Private Sub BoutonsAffectation_AjouterClick() Handles BoutonsAffectation.AjouterClick
        ' Without a lease chosen in cboBailAffecte, no person can be assigned, and focus returns
        ' to the combo.
        If Not Me.cboBailAffecte.Value Is Nothing Then
            Dim frHote As New frmHoteSelect
            frHote.FiltreFicheBloque = False
            frHote.FiltreFicheCache = False
            frHote.FiltreFicheSupprime = False
            If frHote.ShowDialog = DialogResult.OK Then
                Dim sHote As String = frHote.Valeur
                Dim separateur(0) As String : separateur(0) = ","
                ' Valeur is a comma-separated list. Empty entries are dropped before counting, so
                ' "," counts as 0 and nothing is inserted, while "12,15" counts as 2. The full
                ' Valeur string is still what InsertAffectation receives.
                If sHote.Split(separateur, StringSplitOptions.RemoveEmptyEntries).Length > 0 Then
                    Me.InsertAffectation(frHote.Valeur)
                End If
            End If
        Else
            Me.cboBailAffecte.Select()
        End If
        ' Cancel is set on every path. The insert happens directly here, so the button bar never
        ' enters its own add mode.
        Me.BoutonsAffectation.Cancel = True
    End Sub

    Private Sub BoutonsAffectation_ModifierClick() Handles BoutonsAffectation.ModifierClick
        Me.grdAffectation.ModeEdit = ModeEdit.Update
        Me.ModeControlBail(True)
    End Sub

    Private Sub BoutonsAffectation_SupprimerClick() Handles BoutonsAffectation.SupprimerClick
        If Me.grdAffectation.Selected.Rows.Count > 0 Then
            Dim sMessage As String = ""
            Dim iNbCautionNonRendueDeposee As Integer
            For Each oUGR As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdAffectation.Selected.Rows
                ' The empty Then branch skips rows with a cashed and unreturned deposit. The
                ' counter therefore counts the rows that can be removed: no cashed deposit, or a
                ' deposit already returned.
                If oUGR.Cells("Caution_Encaisse").Value And (Not oUGR.Cells("Caution_Rendue").Value) Then
                Else
                    iNbCautionNonRendueDeposee += 1
                End If
            Next
            ' Determiner s'il'y a une caution non remboursée
            If iNbCautionNonRendueDeposee = 0 Then
                sMessage = "Suppression impossible." & vbCrLf
                sMessage &= "La caution doit être rendue ou supprimée pour pouvoir annuler le bail."
                MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf iNbCautionNonRendueDeposee <> Me.grdAffectation.Selected.Rows.Count Then
                sMessage = "Dans votre sélection, des personnes ont une caution non remboursée." & vbCrLf
                sMessage &= iNbCautionNonRendueDeposee & "/" & Me.grdAffectation.Selected.Rows.Count
                sMessage &= IIf(iNbCautionNonRendueDeposee > 1, " personnes seront traitées.", " personne sera traitée.") & vbCrLf & vbCrLf
            End If
            sMessage &= "Etes-vous sûr de vouloir supprimer le bail '" & Me.cboBailAffecte.Text & "'" & vbCrLf
            ' For a single processable row, the confirmation names the person in the first
            ' selected row.
            If iNbCautionNonRendueDeposee = 1 Then
                sMessage &= "pour " & Me.grdAffectation.Selected.Rows(0).Cells("Hote_Elepre").Text & " "
                sMessage &= Me.grdAffectation.Selected.Rows(0).Cells("Hote_Elenom").Text & " ?"
            Else
                sMessage &= "des " & iNbCautionNonRendueDeposee & " personnes sélectionnées ?"
            End If
            If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me.DeleteAffectation()
                ' ResetTab runs only after a confirmed deletion.
                Me.ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectAffectation"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsAffectation_ValiderClick() Handles BoutonsAffectation.ValiderClick
        If IsSaisieValideAffectation() Then
            If Me.BoutonsAffectation.ModeEdit = ModeEdit.Add Then
                ' In add mode the insert is called with an empty string instead of a list of
                ' persons.
                Me.InsertAffectation("")
            ElseIf Me.BoutonsAffectation.ModeEdit = ModeEdit.Update Then
                Me.UpdateAffectation()
            End If
            Me.grdAffectation.ModeEdit = ModeEdit.ReadOnly
            Me.ModeControlBail(False)
            Me.ResetTab()
        Else
            Me.BoutonsAffectation.Cancel = True
        End If
    End Sub

    Private Sub BoutonsAffectation_AnnulerClick() Handles BoutonsAffectation.AnnulerClick
        Me.grdAffectation.ModeEdit = ModeEdit.ReadOnly
        Me.ModeControlBail(False)
        Me.SelectListeAffectation()
    End Sub

    Private Sub cmdCaution_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCaution.Click
        Dim iNbCautionDeja As Integer
        ' Vérifier que les personnes n'ont pas déjà déposées une caution
        If Me.grdAffectation.Selected.Rows.Count > 0 Then
            Dim frCaution As New frmDeposeCaution
            Dim sMessage As String = ""
            If frCaution.ShowDialog = DialogResult.OK Then
                For Each oUGR As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdAffectation.Selected.Rows
                    ' Rows whose Caution_Encaisse is DBNull or False are counted. Those are the
                    ' persons with no cashed deposit, who will receive the new one.
                    If oUGR.Cells("Caution_Encaisse").Value Is DBNull.Value OrElse Not oUGR.Cells("Caution_Encaisse").Value Then
                        iNbCautionDeja += 1
                    End If
                Next
                ' When some selected rows already have a deposit, the message opens with a
                ' processed/selected ratio, built the same way as in the assignment deletion.
                If iNbCautionDeja <> Me.grdAffectation.Selected.Rows.Count Then
                    sMessage = "Dans votre sélection, des personnes ont déjà déposées une caution." & vbCrLf
                    sMessage &= iNbCautionDeja & "/" & Me.grdAffectation.Selected.Rows.Count
                    sMessage &= IIf(iNbCautionDeja > 1, " personnes seront traitées.", " personne sera traitée.") & vbCrLf & vbCrLf
                End If
                If iNbCautionDeja = 1 Then
                    sMessage &= "Etes-vous sûr de vouloir déposer une caution" & vbCrLf
                    ' The amount shown comes from the dialog's credit detail, converted by
                    ' AmountToDecimal and followed by the system currency symbol.
                    sMessage &= "de " & Conversion.Convert.AmountToDecimal(frCaution.DetailCredit.Mnt_Credit)
                    sMessage &= " " & Environnement.Environnement.GetCurrencySymbol() & " sur "
                    sMessage &= Me.grdAffectation.Selected.Rows(0).Cells("Hote_Elepre").Text & " "
                    sMessage &= Me.grdAffectation.Selected.Rows(0).Cells("Hote_Elenom").Text & " ?"
                Else
                    sMessage &= "Etes-vous sûr de vouloir déposer la même" & " caution" & vbCrLf
                    sMessage &= "de " & Conversion.Convert.AmountToDecimal(frCaution.DetailCredit.Mnt_Credit)
                    sMessage &= " " & Environnement.Environnement.GetCurrencySymbol() & " sur " & iNbCautionDeja & " personnes ?"
                End If
                If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' The credit detail, the encashment detail and Compte5_Id all come from the
                    ' deposit dialog that was just confirmed.
                    Me.InsertCautions(frCaution.DetailCredit, frCaution.DetailEncaiss, frCaution.Compte5_Id)
                End If
            Else
                ' Annulation du dépot de la caution
            End If
        Else
            MessageBox.Show("Veuillez sélectionner des personnes sur qui déposer une caution", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdAnnulerCaution_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulerCaution.Click
        Dim iNbCautioProposee As Integer
        If Me.grdAffectation.Selected.Rows.Count > 0 Then
            For Each oUGR As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdAffectation.Selected.Rows
                ' Only rows whose Caution_Encaisse is non-null and True have a deposit that can be
                ' cancelled. The DBNull test comes first so that the Boolean test never sees a
                ' null.
                If Not (oUGR.Cells("Caution_Encaisse").Value Is DBNull.Value) AndAlso oUGR.Cells("Caution_Encaisse").Value Then
                    iNbCautioProposee += 1
                End If
            Next
            If iNbCautioProposee > 0 Then
                Dim sMessage As String = rmMessage.GetString(Me.Name & ".MsgBoxSupprCaution")
                ' The resource message has [NB] and [S] placeholders. One deposit gives "la" plus
                ' " de " and the person's names; two gives "2" and the plural "s".
                If iNbCautioProposee = 1 Then
                    sMessage = sMessage.Replace("[NB]", "la")
                    sMessage = sMessage.Replace("[S]", " de " & Me.grdAffectation.Selected.Rows(0).Cells("Hote_Elepre").Text & " " & Me.grdAffectation.Selected.Rows(0).Cells("Hote_Elenom").Text)
                Else
                    sMessage = sMessage.Replace("[NB]", iNbCautioProposee)
                    sMessage = sMessage.Replace("[S]", "s")
                End If
                If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Me.DeleteCaution()
                    ' After a deletion, cmdCaution is enabled again so a new deposit can be made.
                    Me.cmdCaution.Enabled = True
                End If
            Else
                ' This notice appears only when rows are selected. With no selection the click
                ' does nothing.
                MessageBox.Show("Aucune caution à supprimer", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub cboBailAffecte_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboBailAffecte.RowSelected
        If Not Me.cboBailAffecte.Value Is Nothing Then
            ' Choosing a lease in the combo reloads the assignment grid for that lease.
            Me.SelectListeAffectation()
        End If
    End Sub

#End Region

#Region "Onglet Remboursement"

    Private Sub cboEtab_RowSelected(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' The payment methods are reloaded before the host list whenever the establishment
        ' changes.
        Me.SelectListeMoyPaiement()
        Me.SelectListeHote()
    End Sub

    Private Sub grdHote_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
        ' UpdateData commits the pending cell edit to the data source, so CalculTotal sees the new
        ' value. The same sequence runs on selection changes.
        Me.grdHote.UpdateData()
        Me.grdHote.Update()
        Me.CalculTotal()
        ' Execution is enabled only while at least one host is selected.
        Me.cmdExecuter.Enabled = Me.grdHote.NbSelect > 0
    End Sub

    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        Me.grdHote.UpdateData()
        Me.grdHote.Update()
        Me.CalculTotal()
        Me.cmdExecuter.Enabled = Me.grdHote.NbSelect > 0
    End Sub

    Private Sub cmdExecuter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuter.Click
        If Me.IsSaisieValideRemboursement Then
            ' A payment method value of -1 takes the GenererDiskTG path. The hosts list and tab
            ' are reset only when that call returns True.
            If Me.cboMoyPaiement.Value = -1 Then
                If GenererDiskTG() Then
                    SelectListeHote()
                    ResetTab()
                End If
            Else
                ' Générer le moyen de paiement choisi
                Dim sMessage As String = String.Empty
                ' [NBHOTES] in the resource message is replaced by the selected count. For
                ' example, 4 selected hosts gives "4".
                sMessage = rmMessage.GetString(Me.Name & ".MsgBoxRemboursement").Replace("[NBHOTES]", Me.grdHote.NbSelect.ToString)
                If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    ' After a confirmed refund, the host list and tab are reloaded so the
                    ' processed hosts reflect their new state.
                    Me.InsertRemboursement()
                    SelectListeHote()
                    ResetTab()
                End If
            End If
        End If
    End Sub


#End Region

End Class
