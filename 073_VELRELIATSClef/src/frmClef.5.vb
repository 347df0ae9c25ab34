' Event handlers for the key-management form, grouped by tab: hosts, keys, doors, printing and
' configuration. Selection changes cascade downward. A combo filter reloads a master grid, and the
' master row's id reloads the detail grids, with -1 when no row is selected. Double-clicks open
' the configuration view of the key family or door in the first selected row. Assignment buttons
' open modal dialogs and, once those close, reload the affected grids and call ResetTabClef. The
' configuration grids go through an add, modify, delete, validate or cancel cycle driven by their
' ModeEdit.
Imports System.Drawing.Printing
Imports VELRELIA.ControlsLook
Imports System.Threading
Imports VELRELIA.DataClass
Imports VELRELIA.[Global].Variables
Imports VELRELIA.Forms.FormTS
Imports VELRELIA.[Global]
Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports System.Text
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.IO

Partial Public Class frmClef
   Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

   Private Sub tabClef_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
      ' Si premier accés, lancement du thread de chargement
      If tabClef.SelectedTab.Tag Is Nothing Or tabClef.SelectedTab.Tag = False Then
         ChargeTabClef()
      End If
   End Sub
#End Region

   '------------------------------------------------------------------------
   ' Tab Clef / Hote

   Private Sub cboEtabHote_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabHote.RowSelected
      ' Each of the three host filters reloads grdHoteHote only when its combo actually has a
      ' selected row, so clearing a combo leaves the current list in place.
      If Not cboEtabHote.SelectedRow Is Nothing Then
         SelectListeHote(grdHoteHote)
      End If
   End Sub

   Private Sub cboGroupe_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboGroupe.RowSelected
      If Not cboGroupe.SelectedRow Is Nothing Then
         SelectListeHote(grdHoteHote)
      End If
   End Sub

   Private Sub cboTypeHote_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboTypeHote.RowSelected
      If Not cboTypeHote.SelectedRow Is Nothing Then
         SelectListeHote(grdHoteHote)
      End If
   End Sub

   Private Sub grdHoteHote_AfterRowInsert(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdHoteHote.AfterRowInsert

   End Sub

   Private Sub grdHoteHote_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdHoteHote.AfterSelectChange
      Dim iId As Integer

      ' Only the first selected row is read, even if several are selected. The host's last name
      ' and first name are joined with one space for the label.
      If grdHoteHote.Selected.Rows.Count > 0 Then
         iId = CInt(grdHoteHote.Selected.Rows(0).Cells("Hote_Id").Value)
         lblHoteNomPrenom.Text = grdHoteHote.Selected.Rows(0).Cells("Hote_Elenom").Value & " " & grdHoteHote.Selected.Rows(0).Cells("Hote_Elepre").Value
      Else
         ' -1 is the value used here for "no host selected"; the label is cleared so it never
         ' shows a stale name.
         iId = -1
         lblHoteNomPrenom.Text = String.Empty
      End If
      ' Reloads the keys tied to this host; that in turn changes the selection in grdHoteClef,
      ' whose handler below reloads the doors.
      SelectHoteClef(iId)
   End Sub

   Private Sub grdHoteClef_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdHoteClef.AfterSelectChange
      Dim iId As Integer

      ' Second level of the host cascade: the selected key family drives the door list in
      ' grdHotePorte, and -1 is passed when nothing is selected.
      If grdHoteClef.Selected.Rows.Count > 0 Then
         iId = CInt(grdHoteClef.Selected.Rows(0).Cells("FamilleClef_Id").Value)
         lblHoteClef.Text = grdHoteClef.Selected.Rows(0).Cells("FamilleClef_Lib").Value
      Else
         iId = -1
         lblHoteClef.Text = String.Empty
      End If
      SelectClefPorte(grdHotePorte, iId)
   End Sub

   Private Sub grdHoteHote_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHoteHote.DoubleClick
      ' PerformClick routes the double-click through the assign button, so it gets the same
      ' ActiveRow guard and the same refresh afterwards.
      cmdAttribuerClef.PerformClick()
   End Sub

   Private Sub grdHoteClef_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHoteClef.DoubleClick
      If grdHoteClef.Selected.Rows.Count > 0 Then
         ' AfficheConfig takes a kind string plus an id: "Cle" goes with a FamilleClef_Id, and
         ' "Porte" goes with a Porte_Id.
         AfficheConfig("Cle", CInt(grdHoteClef.Selected.Rows(0).Cells("FamilleClef_Id").Value))
      End If
   End Sub

   Private Sub grdHotePorte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHotePorte.DoubleClick
      If grdHotePorte.Selected.Rows.Count > 0 Then
         AfficheConfig("Porte", CInt(grdHotePorte.Selected.Rows(0).Cells("Porte_Id").Value))
      End If
   End Sub

   Private Sub cmdAttribuerClef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttribuerClef.Click
      Dim frmAttribuerClef As frmAttribuerClef

      ' Works from ActiveRow rather than the Selected collection used by the selection handlers,
      ' so the host acted on is the one holding focus.
      If Not grdHoteHote.ActiveRow Is Nothing Then
         frmAttribuerClef = New frmAttribuerClef(True)
         frmAttribuerClef.NomPrenom = grdHoteHote.ActiveRow.Cells("Hote_Elenom").Text & " " & grdHoteHote.ActiveRow.Cells("Hote_Elepre").Text
         frmAttribuerClef.Hote_Id = CInt(grdHoteHote.ActiveRow.Cells("Hote_Id").Value)
         ' ShowDialog blocks until the dialog closes, so the refresh below sees whatever the
         ' dialog saved. The host id is read again from the active row for that refresh.
         frmAttribuerClef.ShowDialog()
         SelectHoteClef(CInt(grdHoteHote.ActiveRow.Cells("Hote_Id").Value))
         ' ResetTabClef comes after the local refresh, so other parts of the key tab can reflect
         ' the new assignments.
         ResetTabClef()
      End If
   End Sub

   Private Sub cmdDetailPret_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDetailPret.Click
      Dim frmDetailPret As frmDetailPrets

      ' Same pattern as the assign button: it opens the loan detail dialog for the active host,
      ' then reloads that host's keys once the dialog closes.
      If Not grdHoteHote.ActiveRow Is Nothing Then
         frmDetailPret = New frmDetailPrets()
         frmDetailPret.NomPrenom = grdHoteHote.ActiveRow.Cells("Hote_Elenom").Text & " " & grdHoteHote.ActiveRow.Cells("Hote_Elepre").Text
         frmDetailPret.Hote_Id = CInt(grdHoteHote.ActiveRow.Cells("Hote_Id").Value)
         frmDetailPret.ShowDialog()
         SelectHoteClef(CInt(grdHoteHote.ActiveRow.Cells("Hote_Id").Value))
         ResetTabClef()
      End If
   End Sub

   ' Tab Clef / Clef

   '--------------------------------------------------------------
   Private Sub grdClefClef_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdClefClef.AfterSelectChange
      Dim iId As Integer

      ' Both labels get the family label because this one key selection feeds two detail grids:
      ' its doors and its hosts.
      If grdClefClef.Selected.Rows.Count > 0 Then
         iId = CInt(grdClefClef.Selected.Rows(0).Cells("FamilleClef_Id").Value)
         lblClefClef.Text = grdClefClef.Selected.Rows(0).Cells("FamilleClef_Lib").Value
         lblClefHote.Text = grdClefClef.Selected.Rows(0).Cells("FamilleClef_Lib").Value
      Else
         iId = -1
         lblClefClef.Text = String.Empty
         lblClefHote.Text = String.Empty
      End If
      ' -1 is passed to both helpers when nothing is selected; the same helpers serve other tabs
      ' with a different target grid.
      SelectClefPorte(grdClefPorte, iId)
      SelectClefHote(grdClefHote, iId)
   End Sub

   '--------------------------------------------------------------
   Private Sub grdClefClef_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdClefClef.DoubleClick
      If grdClefClef.Selected.Rows.Count > 0 Then
         AfficheConfig("Cle", CInt(grdClefClef.Selected.Rows(0).Cells("FamilleClef_Id").Value))
      End If
   End Sub

   '--------------------------------------------------------------
   Private Sub grdClefPorte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdClefPorte.DoubleClick
      If grdClefPorte.Selected.Rows.Count > 0 Then
         AfficheConfig("Porte", CInt(grdClefPorte.Selected.Rows(0).Cells("Porte_Id").Value))
      End If
   End Sub

   Private Sub cboCategorie_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCategorie.RowSelected
      ' Changing the category reloads the key family list through SelectListeClef.
      If Not cboCategorie.SelectedRow Is Nothing Then
         SelectListeClef()
      End If
   End Sub

   '--------------------------------------------------------------
   Private Sub cmdAttribuerPorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttribuerPorte.Click
      Dim frmAttribuerPorte As frmAttribuerPorte

      If Not grdClefClef.ActiveRow Is Nothing Then
         ' The True argument is the same one the host tab passes to its assign dialogs. The
         ' printing tab passes False for the loan detail.
         frmAttribuerPorte = New frmAttribuerPorte(True)
         frmAttribuerPorte.FamilleClef_Id = CInt(grdClefClef.ActiveRow.Cells("FamilleClef_Id").Value)
         frmAttribuerPorte.LibelleFamilleClef = grdClefClef.ActiveRow.Cells("FamilleClef_Lib").Text
         frmAttribuerPorte.ShowDialog()
         ' Both detail grids are reloaded after the dialog, because assigning doors can change
         ' what the hosts grid shows for the family.
         SelectClefPorte(grdClefPorte, CInt(grdClefClef.ActiveRow.Cells("FamilleClef_Id").Value))
         SelectClefHote(grdClefHote, CInt(grdClefClef.ActiveRow.Cells("FamilleClef_Id").Value))
         ResetTabClef()
      End If
   End Sub

   '--------------------------------------------------------------
   Private Sub cmdAttribuerHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttribuerHote.Click
      Dim frmAttribuerHote As frmAttribuerHote

      If Not grdClefClef.ActiveRow Is Nothing Then
         frmAttribuerHote = New frmAttribuerHote(True)
         frmAttribuerHote.FamilleClef_Id = CInt(grdClefClef.ActiveRow.Cells("FamilleClef_Id").Value)
         frmAttribuerHote.LibelleFamilleClef = grdClefClef.ActiveRow.Cells("FamilleClef_Lib").Text
         frmAttribuerHote.ShowDialog()
         ' Refreshes the same two grids as the door assignment, in the same order, before
         ' ResetTabClef.
         SelectClefPorte(grdClefPorte, CInt(grdClefClef.ActiveRow.Cells("FamilleClef_Id").Value))
         SelectClefHote(grdClefHote, CInt(grdClefClef.ActiveRow.Cells("FamilleClef_Id").Value))
         ResetTabClef()
      End If
   End Sub

   ' Tab CLef / Porte

   Private Sub cboEtabPorte_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabPorte.RowSelected
      ' The building combo is refilled for the new site before the door list is reloaded.
      ' SelectListePorte is also what the building combo's own handler calls.
      If Not cboEtabPorte.SelectedRow Is Nothing Then
         SelectComboBatiment()
         SelectListePorte()
      End If
   End Sub

   '--------------------------------------------------------------
   Private Sub grdPortePorte_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdPortePorte.AfterSelectChange
      Dim iId As Integer

      ' Door selection drives the key list of the door tab through SelectPorteClef, with -1 when
      ' no door is selected.
      If grdPortePorte.Selected.Rows.Count > 0 Then
         iId = CInt(grdPortePorte.Selected.Rows(0).Cells("Porte_Id").Value)
         lblPortePorte.Text = grdPortePorte.Selected.Rows(0).Cells("Porte_Lib").Value
      Else
         iId = -1
         lblPortePorte.Text = String.Empty
      End If
      SelectPorteClef(iId)
   End Sub

   Private Sub grdPorteClef_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdPorteClef.AfterSelectChange
      Dim iId As Integer

      ' Third level of the door cascade: the selected key family fills grdPorteHote through the
      ' same SelectClefHote helper the key tab uses.
      If grdPorteClef.Selected.Rows.Count > 0 Then
         iId = CInt(grdPorteClef.Selected.Rows(0).Cells("FamilleClef_Id").Value)
         ' The family label goes into lblPorteHote, the label above the hosts grid, not into a
         ' door label.
         lblPorteHote.Text = grdPorteClef.Selected.Rows(0).Cells("FamilleClef_Lib").Value
      Else
         iId = -1
         lblPorteHote.Text = String.Empty
      End If
      SelectClefHote(grdPorteHote, iId)
   End Sub

   '--------------------------------------------------------------
   Private Sub grdPortePorte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPortePorte.DoubleClick
      If grdPortePorte.Selected.Rows.Count > 0 Then
         AfficheConfig("Porte", CInt(grdPortePorte.Selected.Rows(0).Cells("Porte_Id").Value))
      End If
   End Sub

   Private Sub grdPorteClef_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPorteClef.DoubleClick
      If grdPorteClef.Selected.Rows.Count > 0 Then
         AfficheConfig("Cle", CInt(grdPorteClef.Selected.Rows(0).Cells("FamilleClef_Id").Value))
      End If
   End Sub

   Private Sub cboBatiment_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboBatiment.RowSelected
      ' Only the door list depends on the building; the site combo is left as it is.
      If Not cboBatiment.SelectedRow Is Nothing Then
         SelectListePorte()
      End If
   End Sub

   ' Tab CLef / Edition
   Private Sub tabEdition_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabEdition.SelectedTabChanged
      ' Calcul du nombre de restitutions attendues
      AfficheAlerteRestitutionsAttendues()
      ' Si premier accés, lancement du thread de chargement
      If tabEdition.SelectedTab.Tag Is Nothing Or tabEdition.SelectedTab.Tag = False Then
         ' The expected-returns alert above is recalculated on every tab change, while the tab's
         ' data itself is loaded only on first access.
         ChargeTabEdition()
      End If
   End Sub

   '--------------------------------------------------------------
   Private Sub cmdEditionHoteImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionHoteImprimer.Click
      ' The print routine is wrapped in a ThreadStart delegate and handed to StartTraitement along
      ' with the main window's progress bar, so the work does not run inline in this click
      ' handler.
      StartTraitement(New ThreadStart(AddressOf EditionImpressionHote), fMain.ProgressBar)
   End Sub

   '--------------------------------------------------------------
   Private Sub cmdEditionClefImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionClefImprimer.Click
      StartTraitement(New ThreadStart(AddressOf EditionImpressionClef), fMain.ProgressBar)
   End Sub

   Private Sub cboEditionClefCategorie_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEditionClefCategorie.RowSelected
      If Not cboEditionClefCategorie.SelectedRow Is Nothing Then
         ' The category combo's Value is converted to an Integer id and used to refill the key
         ' family combo for printing.
         SelectComboEditionClefFamille(CInt(cboEditionClefCategorie.Value))
      End If
   End Sub

   '--------------------------------------------------------------
   Private Sub cmdEditionPorteImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionPorteImprimer.Click
      StartTraitement(New ThreadStart(AddressOf EditionImpressionPorte), fMain.ProgressBar)
   End Sub

   Private Sub cboEditionPorteBatiment_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEditionPorteBatiment.RowSelected
      If Not cboEditionPorteBatiment.SelectedRow Is Nothing Then
         ' The building combo's Value is converted to an Integer id and used to refill the door
         ' combo for the door report.
         SelectComboEditionPortePorte(CInt(cboEditionPorteBatiment.Value))
      End If
   End Sub

   '--------------------------------------------------------------
   Private Sub cmdEditionPretImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionPretImprimer.Click
      StartTraitement(New ThreadStart(AddressOf EditionImpressionPret), fMain.ProgressBar)
   End Sub

   Private Sub chkEditionPretExpireOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEditionPretExpireOnly.CheckedChanged, chkHoteSupprime.CheckedChanged
      ' This handler is wired to two check boxes, the expired-only filter and chkHoteSupprime.
      ' Either one reloads the loan list.
      SelectListeEditionPret()
   End Sub

   Private Sub cmdEditionPretDetailPret_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionPretDetailPret.Click
      Dim frmAttribuer As frmAttribuerClef

      If Not grdEditionPret.ActiveRow Is Nothing Then
         ' The dialog is built with False here and also gets Clef_Id_Depart from the loan row. The
         ' name comes from the Porteur column instead of the joined last and first names.
         frmAttribuer = New frmAttribuerClef(False)
         frmAttribuer.NomPrenom = grdEditionPret.ActiveRow.Cells("Porteur").Text
         frmAttribuer.Hote_Id = CInt(grdEditionPret.ActiveRow.Cells("Hote_Id").Value)
         frmAttribuer.Clef_Id_Depart = CInt(grdEditionPret.ActiveRow.Cells("Clef_Id").Value)
         frmAttribuer.ShowDialog()
         ' The loan list is reloaded after the dialog closes, so loans changed in the dialog show
         ' up right away.
         SelectListeEditionPret()
      End If
   End Sub

   Private Sub grdEditionPret_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdEditionPret.DoubleClick
      ' PerformClick gives the double-click the same ActiveRow check as the button.
      cmdEditionPretDetailPret.PerformClick()
   End Sub

   Private Sub cmdEditionPretAttestationRTF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionPretAttestationRTF.Click
      Dim sExecutable As String

      Try
         ' The editor path is the configured sCheminLocal, with C:\VELRELIA as the default,
         ' followed by the editor's relative path. The document is Operation.CreationHote as a
         ' string plus the report suffix in EditionDir. The four RTF buttons differ only in that
         ' suffix.
         sExecutable = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & DEFAULT_OBJECT_CHEMIN_EDITEUR_RTF
         File.OpenRTF(sExecutable, EditionDir & "\" & CType(Operation.CreationHote, String) & REPORT_ATTESTATION_NON_VISA_RTF)
      Catch ex As Exception
         ' Any failure, from reading the setting to launching the editor, is shown in an error box
         ' with the product name and goes no further.
         MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
   End Sub

   Private Sub cmdEditionPretAttestationRTFVisa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionPretAttestationRTFVisa.Click
      Dim sExecutable As String

      Try
         sExecutable = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & DEFAULT_OBJECT_CHEMIN_EDITEUR_RTF
         ' Same editor and folder as the attestation button above; only the report suffix differs.
         File.OpenRTF(sExecutable, EditionDir & "\" & CType(Operation.CreationHote, String) & REPORT_ATTESTATION_VISA_RTF)
      Catch ex As Exception
         MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
   End Sub

   Private Sub cmdEditionPretRestitutionRTF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionPretRestitutionRTF.Click
      Dim sExecutable As String

      Try
         sExecutable = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & DEFAULT_OBJECT_CHEMIN_EDITEUR_RTF
         ' Same editor and folder as the attestation button above; only the report suffix differs.
         File.OpenRTF(sExecutable, EditionDir & "\" & CType(Operation.CreationHote, String) & REPORT_RESTITUTION_NON_VISA_RTF)
      Catch ex As Exception
         MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
   End Sub

   Private Sub cmdEditionPretRestitutionRTFVisa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionPretRestitutionRTFVisa.Click
      Dim sExecutable As String

      Try
         sExecutable = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & DEFAULT_OBJECT_CHEMIN_EDITEUR_RTF
         ' Same editor and folder as the attestation button above; only the report suffix differs.
         File.OpenRTF(sExecutable, EditionDir & "\" & CType(Operation.CreationHote, String) & REPORT_RESTITUTION_VISA_RTF)
      Catch ex As Exception
         MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
   End Sub

   ' Tab Configuration
   Private Sub tabConfig_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabConfig.SelectedTabChanged
      ' Si premier accés, lancement du thread de chargement
      If tabConfig.SelectedTab.Tag Is Nothing Or tabConfig.SelectedTab.Tag = False Then
         ' Same lazy-load rule as the other tab controls, keyed on the selected configuration
         ' tab's Tag.
         ChargeTabConfig()
      End If
   End Sub

   Private Sub cboEtabConfigBatiment_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabConfigBatiment.RowSelected
      ' Unlike the other combos, this one is checked through Value rather than SelectedRow before
      ' the building list is reloaded.
      If Not cboEtabConfigBatiment.Value Is Nothing Then
         SelectListeConfigBatiment()
      End If
   End Sub

   Private Sub BoutonsConfigBatiment_AjouterClick() Handles BoutonsConfigBatiment.AjouterClick
      ' The mode is set and the edit controls are enabled before the row is added. AddNew appends
      ' at the end, so Rows.Count - 1 is the new row. For example, with 3 buildings the new row
      ' gets index 3.
      grdConfigBatiment.ModeEdit = ModeEdit.Ajouter
      ModeControlConfig(True)
      grdConfigBatiment.Bands(0).AddNew()
      grdConfigBatiment.CellFocus(grdConfigBatiment.Rows.Count - 1, "Batiment_Lib")
   End Sub

   Private Sub BoutonsConfigBatiment_AnnulerClick() Handles BoutonsConfigBatiment.AnnulerClick
      ' Cancel reloads the list from its source, which replaces whatever the user typed in the
      ' grid.
      grdConfigBatiment.ModeEdit = ModeEdit.Aucun
      ModeControlConfig(False)
      SelectListeConfigBatiment()
   End Sub

   Private Sub BoutonsConfigBatiment_ModifierClick() Handles BoutonsConfigBatiment.ModifierClick
      ' With an empty grid there is nothing to edit, so Cancel is set on the button control to
      ' refuse the action. Otherwise focus goes to the label of row 0.
      If grdConfigBatiment.Rows.Count > 0 Then
         grdConfigBatiment.ModeEdit = ModeEdit.Modifier
         ModeControlConfig(True)
         grdConfigBatiment.CellFocus(0, "Batiment_Lib")
      Else
         BoutonsConfigBatiment.Cancel = True
      End If
   End Sub

   Private Sub BoutonsConfigBatiment_SupprimerClick() Handles BoutonsConfigBatiment.SupprimerClick
      ' This If has three branches. With no selection, an information message is shown. If the
      ' user does not answer Yes, the empty branch does nothing. Only a Yes deletes.
      If Not grdConfigBatiment.Selected.Rows.Count > 0 Then
         MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConfigBatiment"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      ElseIf Not MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprConfigBatiment"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
      Else
         DeleteConfigBatiment()
      End If
   End Sub

   Private Sub BoutonsConfigBatiment_ValiderClick() Handles BoutonsConfigBatiment.ValiderClick
      If IsSaisieValideConfigBatiment() Then
         ' The save branch is chosen from the button control's ModeEdit, not the grid's. The
         ' Ajouter and Modifier handlers set only the grid's mode, so the two must agree.
         If BoutonsConfigBatiment.ModeEdit = ModeEdit.Ajouter Then
            InsertConfigBatiment()
         ElseIf BoutonsConfigBatiment.ModeEdit = ModeEdit.Modifier Then
            UpdateConfigBatiment()
         End If
         grdConfigBatiment.ModeEdit = ModeEdit.Aucun
         ModeControlConfig(False)
         ' Both tabs are reset after a save because buildings also feed the combos of the key tab.
         ResetTabClef()
         ResetTabConfig()
      Else
         ' On invalid input Cancel is set and the grid stays in edit mode, so the user can correct
         ' the entry.
         BoutonsConfigBatiment.Cancel = True
      End If
   End Sub

   Private Sub BoutonsConfigCatClef_AjouterClick() Handles BoutonsConfigCategorie.AjouterClick
      ' Same add cycle as for buildings, applied to the key categories grid and its
      ' CategorieClef_Lib cell.
      grdConfigCategorie.ModeEdit = ModeEdit.Ajouter
      ModeControlConfig(True)
      grdConfigCategorie.Bands(0).AddNew()
      grdConfigCategorie.CellFocus(grdConfigCategorie.Rows.Count - 1, "CategorieClef_Lib")
   End Sub

   Private Sub BoutonsConfigCatClef_AnnulerClick() Handles BoutonsConfigCategorie.AnnulerClick
      grdConfigCategorie.ModeEdit = ModeEdit.Aucun
      ModeControlConfig(False)
      SelectListeConfigCatClef()
   End Sub

   Private Sub BoutonsConfigCatClef_ModifierClick() Handles BoutonsConfigCategorie.ModifierClick
      If grdConfigCategorie.Rows.Count > 0 Then
         grdConfigCategorie.ModeEdit = ModeEdit.Modifier
         ModeControlConfig(True)
         grdConfigCategorie.CellFocus(0, "CategorieClef_Lib")
      Else
         BoutonsConfigCategorie.Cancel = True
      End If
   End Sub

   Private Sub BoutonsConfigCatClef_SupprimerClick() Handles BoutonsConfigCategorie.SupprimerClick
      If Not grdConfigCategorie.Selected.Rows.Count > 0 Then
         ' Same three-way confirmation as for buildings: no selection shows a message, an answer
         ' other than Yes does nothing, and Yes deletes.
         MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConfigCatClef"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      ElseIf Not MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprConfigCatClef"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
      Else
         DeleteConfigCatClef()
      End If
   End Sub

   Private Sub BoutonsConfigCatClef_ValiderClick() Handles BoutonsConfigCategorie.ValiderClick
      If IsSaisieValideConfigCatClef() Then
         ' Same rule as for buildings: the insert or update is chosen from
         ' BoutonsConfigCategorie.ModeEdit, then both tabs are reset.
         If BoutonsConfigCategorie.ModeEdit = ModeEdit.Ajouter Then
            InsertConfigCatClef()
         ElseIf BoutonsConfigCategorie.ModeEdit = ModeEdit.Modifier Then
            UpdateConfigCatClef()
         End If
         grdConfigCategorie.ModeEdit = ModeEdit.Aucun
         ModeControlConfig(False)
         ResetTabClef()
         ResetTabConfig()
      Else
         BoutonsConfigCategorie.Cancel = True
      End If
   End Sub

   Private Sub BoutonsConfigFourClef_AjouterClick() Handles BoutonsConfigFournisseur.AjouterClick
      ' Same add cycle as the other reference grids, applied to suppliers and focused on
      ' FournisseurClef_Lib.
      grdConfigFournisseur.ModeEdit = ModeEdit.Ajouter
      ModeControlConfig(True)
      grdConfigFournisseur.Bands(0).AddNew()
      grdConfigFournisseur.CellFocus(grdConfigFournisseur.Rows.Count - 1, "FournisseurClef_Lib")
   End Sub

   Private Sub BoutonsConfigFourClef_AnnulerClick() Handles BoutonsConfigFournisseur.AnnulerClick
      grdConfigFournisseur.ModeEdit = ModeEdit.Aucun
      ModeControlConfig(False)
      SelectListeConfigFourClef()
   End Sub

   Private Sub BoutonsConfigFourClef_ModifierClick() Handles BoutonsConfigFournisseur.ModifierClick
      If grdConfigFournisseur.Rows.Count > 0 Then
         grdConfigFournisseur.ModeEdit = ModeEdit.Modifier
         ModeControlConfig(True)
         grdConfigFournisseur.CellFocus(0, "FournisseurClef_Lib")
      Else
         BoutonsConfigFournisseur.Cancel = True
      End If
   End Sub

   Private Sub BoutonsConfigFourClef_SupprimerClick() Handles BoutonsConfigFournisseur.SupprimerClick
      If Not grdConfigFournisseur.Selected.Rows.Count > 0 Then
         ' Same three-way confirmation: no selection shows a message, an answer other than Yes
         ' does nothing, and Yes deletes.
         MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConfigFourClef"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      ElseIf Not MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprConfigFourClef"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
      Else
         DeleteConfigFourClef()
      End If
   End Sub

   Private Sub BoutonsConfigFourClef_ValiderClick() Handles BoutonsConfigFournisseur.ValiderClick
      If IsSaisieValideConfigFourClef() Then
         ' The insert or update is chosen from the button control's mode. After a save both tabs
         ' are reset; on failure Cancel keeps edit mode on.
         If BoutonsConfigFournisseur.ModeEdit = ModeEdit.Ajouter Then
            InsertConfigFourClef()
         ElseIf BoutonsConfigFournisseur.ModeEdit = ModeEdit.Modifier Then
            UpdateConfigFourClef()
         End If
         grdConfigFournisseur.ModeEdit = ModeEdit.Aucun
         ModeControlConfig(False)
         ResetTabClef()
         ResetTabConfig()
      Else
         BoutonsConfigFournisseur.Cancel = True
      End If
   End Sub

   Private Sub BoutonsConfigClef_AjouterClick() Handles BoutonsConfigClef.AjouterClick
      grdConfigClef.ModeEdit = ModeEdit.Ajouter
      ModeControlConfig(True)
      ' Key families add their row through AddLineClef instead of Bands(0).AddNew. The focus step
      ' still assumes the new row is last.
      AddLineClef()
      grdConfigClef.CellFocus(grdConfigClef.Rows.Count - 1, "FamilleClef_Lib")
   End Sub

   Private Sub BoutonsConfigClef_AnnulerClick() Handles BoutonsConfigClef.AnnulerClick
      grdConfigClef.ModeEdit = ModeEdit.Aucun
      ModeControlConfig(False)
      ' Reloading the key family list replaces any unsaved edits.
      SelectListeConfigClef()
   End Sub

   Private Sub BoutonsConfigClef_ModifierClick() Handles BoutonsConfigClef.ModifierClick
      ' With an empty grid Cancel refuses the edit; otherwise focus goes to the label of the first
      ' key family.
      If grdConfigClef.Rows.Count > 0 Then
         grdConfigClef.ModeEdit = ModeEdit.Modifier
         ModeControlConfig(True)
         grdConfigClef.CellFocus(0, "FamilleClef_Lib")
      Else
         BoutonsConfigClef.Cancel = True
      End If
   End Sub

End Class
