' Event handlers for the host form's claim tab. Modify, Validate and Cancel run an edit cycle
' around a lock on the claim: Modify takes the lock, and Validate or Cancel releases it through
' BlocageCreanceId. Text boxes, combos and three editable grids (remises d'ordre, subventions and
' subvention reminders) recompute the matching totals whenever a value changes. Each grid handler
' follows the same pattern: a reentrancy flag, work specific to the column, appending a fresh
' blank row once the last row is edited, and then a total refresh. NePasEnchainerLesActualiser,
' when set, stops most of these handlers from starting the recalculation chain.
Imports Crystal, VELRELIA.Global, System.IO, VELRELIA.ControlsLook, VELRELIA.Config, VELRELIA.Passe, VELRELIA.Environnement, VELRELIA.Etiquette, VELRELIA.Validation
Imports VELRELIA.Edition, System.Exception, VELRELIA.Forms, VELRELIA.Affichage, VELRELIA.Conversion, System.Data, VELRELIA.DataClass
Imports TS.Global, TS.Compta, VELRELIA.Ressources
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global.Controls

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "Méthodes"

    ''' <summary>
    ''' Loads the selected tab lazily, and only once a host is loaded (_Hote_Id other than 0). A Tag
    ''' of Nothing or False counts as not yet loaded and triggers ChargeTabGeneral. A True Tag skips
    ''' the reload.
    ''' </summary>
    Private Sub tabGeneral_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        If _Hote_Id = 0 Then Exit Sub
        If tabGeneral.SelectedTab.Tag Is Nothing OrElse Not tabGeneral.SelectedTab.Tag Then
            ChargeTabGeneral()
        End If
    End Sub

#End Region

#Region "Evènements"

    ''' <summary>
    ''' Passes the photo request from the identity control straight to LoadHotePhoto.
    ''' </summary>
    Private Sub ctrlHoteIdentite_HotePhotoImage(ByVal imgFile As String, ByVal FromRessource As Boolean) Handles ctrlHoteIdentite.HotePhotoImage

        LoadHotePhoto(imgFile, FromRessource)

    End Sub

    ''' <summary>
    ''' A card-pass identity hides the birth date and division fields, and shows them again when the
    ''' flag is False.
    ''' </summary>
    Private Sub ctrlHoteIdentite_InitCartePassIdentite(ByVal _CartePass As Boolean) Handles ctrlHoteIdentite.InitCartePassIdentite

        lblTitreNaissance.Visible = Not _CartePass
        dtNaissance.Visible = Not _CartePass

        cboDivision.Visible = Not _CartePass
        lblTitreDivisionId.Visible = Not _CartePass

        ' The gender images are only hidden here. A False flag leaves their visibility as it was.
        If _CartePass Then

            imgGarcon.Visible = False
            imgFille.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Entering or leaving input mode in the document control switches the form's host controls the
    ''' same way.
    ''' </summary>
    Private Sub ctrlHoteDocument_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteDocument.ModeSaisieChanged

        ValideControlHote(Saisie)

    End Sub

    ''' <summary>
    ''' Like the document control, but the direct-debit image is refreshed as well, since the bank
    ''' details may have changed.
    ''' </summary>
    Private Sub ctrlHoteRib_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteRib.ModeSaisieChanged

        ValideControlHote(Saisie)

        GererImagePrelev()

    End Sub

    ''' <summary>
    ''' The closed-period check runs before the lock is requested, so a closed period never leaves a
    ''' lock behind. On any failure, Cancel keeps the button bar out of edit mode.
    ''' </summary>
    Private Sub BoutonsELRETRA_ModifierClick() Handles BoutonsELRETRA.ModifierClick

        If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(cboRecapEtab.Value, cboFiltrePeriode.Value) Then

            modMain.msgBox.Show("Cette période est cloturée. Impossible de modifier la créance", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            BoutonsELRETRA.Cancel = True
            Exit Sub

        End If

        ' The returned lock id is kept for Validate and Cancel, which release it. A value of -1
        ' means the lock could not be taken.
        BlocageCreanceId = VELRELIA.Global.ELRETRA.GererBlocage1Creance(Creance.Creance_Id, "Modification fiche ELRETRA", True)

        If BlocageCreanceId = -1 Then

            BoutonsELRETRA.Cancel = True
            Exit Sub

        End If

        ' Host, last record and tab are reloaded before the controls are enabled, so the user
        ' edits the current stored data and not a stale screen.
        SelectHote()
        SelectDerniereFiche()
        ChargeTabHote()

        ValideControlHote(True)

    End Sub

    ''' <summary>
    ''' Validation, save, leaving input mode and unlocking run in that order, and any failing step
    ''' sets Cancel. If the unlock fails, BlocageCreanceId keeps its id while the controls are
    ''' already locked, so a later call can still try to release it.
    ''' </summary>
    Private Sub BoutonsELRETRA_ValiderClick() Handles BoutonsELRETRA.ValiderClick

        If IsSaisieValideELRETRA() Then

            If UpdateCreance() Then

                ValideControlHote(False)

                If Not VELRELIA.Global.ELRETRA.DebloquerCreance(BlocageCreanceId, True) Then

                    BoutonsELRETRA.Cancel = True
                    Exit Sub

                End If

                BlocageCreanceId = -1

            Else

                BoutonsELRETRA.Cancel = True

            End If

        Else

            BoutonsELRETRA.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' Reloading the tab throws away unsaved edits before the controls are disabled and the lock
    ''' released. A failed unlock keeps the id and cancels the click.
    ''' </summary>
    Private Sub BoutonsELRETRA_AnnulerClick() Handles BoutonsELRETRA.AnnulerClick

        ChargeTabHote()
        ValideControlHote(False)

        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(BlocageCreanceId, True) Then

            BoutonsELRETRA.Cancel = True
            Exit Sub

        End If

        BlocageCreanceId = -1

    End Sub

    ''' <summary>
    ''' Clicks on the claim panels, grids and tab pages while not in edit mode flash the button bar
    ''' to point the user to Modify.
    ''' </summary>
    Private Sub ctrlELRETRA_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grpForfait.MouseDown, pnlForfait.MouseDown, lblAucunForfait.MouseDown, grpBourse.MouseDown, grdSubvention.MouseDown, tabPageRemiseOrdreQualiteInitiale.MouseDown, grdRemiseOrdre.MouseDown, pnlBourse.MouseDown, grdRappelSubvention.MouseDown, tabPageConstatation.MouseDown, tabPageRappelsConstatation.MouseDown, tabPageSubventions.MouseDown, tabPageRappelsDeductions.MouseDown, pnlSubventionsTaux.MouseDown, pnlRemiseVariable.MouseDown, pnlCreance.MouseDown, pnlRappelConstat.MouseDown, pnlRappelDeductions.MouseDown

        If BoutonsELRETRA.ModeEdit = ModeEdit.None Then

            BoutonsELRETRA.Flash()

        End If

    End Sub

    ''' <summary>
    ''' When a variable subvention exists, the whole before-RP subvention total is recomputed.
    ''' Otherwise only the variable discount amount is refreshed.
    ''' </summary>
    Private Sub cboRemiseVariable_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRemiseVariable.ValueChanged

        If NePasEnchainerLesActualiser Then Exit Sub

        If HasSubventionVariable(False) Then

            ActualiserTotalSubventionAvantRP(Nothing, Nothing)

        Else

            ActualiserMontantRemiseVariable()

        End If

    End Sub

    Private Sub txtMontantCreance_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMontantCreance.ValueChanged

        If NePasEnchainerLesActualiser Then Exit Sub

        ActualiserTotalForfait(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Prorates the package by days: amount = round(package / total days × claim days, 0). For
    ''' example, a package of 30000 over 30 days with 10 claim days gives 10000. Setting
    ''' txtMontantCreance.Value then raises its own ValueChanged, which refreshes the package total.
    ''' </summary>
    Private Sub txtNbJourCreance_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNbJourCreance.ValueChanged

        ' Nothing is computed while the total days box is empty or zero, which also avoids
        ' dividing by zero.
        If txtNbJours.Text <> "" Then
            If txtNbJours.Text > 0 Then
                txtMontantCreance_Num = Arrondi((txtMntForfait_Num / txtNbJours.Text) * txtNbJourCreance.Value, 0)

                txtMontantCreance.Value = AmountToDecimal(txtMontantCreance_Num)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds a correction sub-claim tab with -1 ids, then selects it, relying on the new tab being
    ''' the last one.
    ''' </summary>
    Private Sub lnkAjoutQualiteCorrection_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAjoutQualiteCorrection.LinkClicked

        AjouterOngletSousCreance(Creance.Categorie_Id, Creance.Etab_Id, cboFiltrePeriode.Value, -1, -1, True)
        tabRemiseOrdre.Tabs(tabRemiseOrdre.Tabs.Count - 1).Selected = True

    End Sub


#End Region

    ''' <summary>
    ''' Filters keys typed into the RO_Jour column so that it only holds a decimal number.
    ''' </summary>
    Private Sub grdRemiseOrdre_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdRemiseOrdre.KeyPress

        If grdRemiseOrdre.ActiveCell IsNot Nothing Then

            If grdRemiseOrdre.ActiveCell.Column.Key.ToLower = "RO_Jour".ToLower Then

                ' A dot and a comma are both turned into the system decimal separator, so users
                ' can type either one. A second separator is swallowed.
                If CType(e.KeyChar, String) = "." Or CType(e.KeyChar, String) = "," Then

                    If grdRemiseOrdre.ActiveCell.Text.IndexOf(".") = -1 And grdRemiseOrdre.ActiveCell.Text.IndexOf(",") = -1 Then

                        e.KeyChar = VELRELIA.Environnement.Environnement.GetDecimalSeparator

                    Else

                        e.Handled = True

                    End If

                ElseIf Asc(e.KeyChar) <> Keys.Back Then

                    ' Gérer la saisie
                    Dim s As Short = CType(Asc(e.KeyChar), Short)

                    If Not VELRELIA.Validation.Validate.IsValidKey(s, VELRELIA.Validation.Validate.TypeSaise.Decimal) Then

                        e.Handled = True

                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Keeps days and amount in step on the remise d'ordre grid. The EnCours flag stops the cell
    ''' writes below from raising this handler again and bouncing between the two columns.
    ''' </summary>
    Private Sub grdRemiseOrdre_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRemiseOrdre.AfterCellUpdate

        If grdRemiseOrdre_AfterCellUpdate_EnCours Then Exit Sub

        If grdRemiseOrdre.ActiveRow Is Nothing Then Exit Sub
        grdRemiseOrdre_AfterCellUpdate_EnCours = True

        Try

            Select Case e.Cell.Column.Key.ToLower

                Case "ro_motif_ro"

                    If e.Cell.Text.Trim.Length > 0 Then

                        ' Unknown motifs are inserted only after the user confirms. The column's
                        ' value list is then rebuilt so the new motif appears in the dropdown.
                        If Not IsMotifExistant(e.Cell.Text) Then

                            If modMain.msgBox.Show("Voulez-vous ajouter ce nouveau motif à la liste des motifs existants ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                                InsertMotif(e.Cell.Text)
                                grdRemiseOrdre.Bands(0).Columns("RO_Motif_Ro").ValueList = ListMotif()

                            End If

                        End If

                    End If

                ' Amount = days × daily rate, rounded to 2 places. For example, 2 days at 25.5
                ' gives 51.00. With a zero daily rate, nothing is derived.
                Case "ro_jour"

                    If MntForfait1JourRO > 0 Then

                        If Not IsNumeric(e.Cell.Value) Then

                            ' A non-numeric day count jumps to the empty Catch, so the amount
                            ' keeps its old value while the second block below still runs.
                            Throw New Exception

                        End If

                        e.Cell.Row.Cells("RO_Mnt_Ro").Value = Arrondi(e.Cell.Value * MntForfait1JourRO, 2)

                    End If

                Case "ro_mnt_ro"

                    If MntForfait1JourRO > 0 Then

                        ' The reverse conversion is not rounded. For example, 51 at 25.5 a day
                        ' gives 2.
                        e.Cell.Row.Cells("RO_Jour").Value = e.Cell.Value / MntForfait1JourRO

                    End If

            End Select

        Catch ex As Exception

        End Try


        Try

            ' Editing the last (blank) row turns its Supprimer cell into an "X" button and appends
            ' a new blank row. The new row's Supprimer cell stays a plain edit cell, so the
            ' trailing blank row has no delete button.
            If e.Cell.Row.Index = grdRemiseOrdre.Rows.Count - 1 Then

                e.Cell.Row.Cells("Supprimer").Style = ColumnStyle.Button
                e.Cell.Row.Cells("Supprimer").Value = "X"

                grdRemiseOrdre.Bands(0).AddNew()

                grdRemiseOrdre.Rows(grdRemiseOrdre.Rows.Count - 1).Cells("Supprimer").Style = ColumnStyle.Edit

            End If

            If Not NePasEnchainerLesActualiser Then

                ActualiserTotalRemiseOrdre(Nothing, Nothing)

            End If

        Catch ex As Exception

        End Try

        ' Both blocks swallow their exceptions, so the flag is always cleared here and the handler
        ' stays active.
        grdRemiseOrdre_AfterCellUpdate_EnCours = False

    End Sub

    ''' <summary>
    ''' Deletes the row behind the clicked "X" without a confirmation prompt, and only in edit mode.
    ''' LigneSupprimee records that a row was removed.
    ''' </summary>
    Private Sub grdRemiseOrdre_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRemiseOrdre.ClickCellButton

        Try

            If grdRemiseOrdre.ModeEdit <> ModeEdit.None Then

                'Supprimer la ligne
                e.Cell.Row.Delete(False)

                If Not NePasEnchainerLesActualiser Then

                    ActualiserTotalRemiseOrdre(Nothing, Nothing)

                End If

                grdRemiseOrdre_LigneSupprimee = True

            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Each reminder box caches its integer amount in its _Num field and then recomputes the
    ''' reminder total. These handlers do not check NePasEnchainerLesActualiser.
    ''' </summary>
    Private Sub txtRappelForfait_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRappelForfait.ValueChanged

        txtRappelForfait_Num = AmountToInteger(txtRappelForfait.Value)

        ActualiserTotalRappelConstatation(Nothing, Nothing)

    End Sub
    Private Sub txtRappelRemiseOrdre_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRappelRemiseOrdre.ValueChanged

        txtRappelRemiseOrdre_Num = AmountToInteger(txtRappelRemiseOrdre.Value)

        ActualiserTotalRappelConstatation(Nothing, Nothing)

    End Sub
    Private Sub txtRappelRemiseVariable_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRappelRemiseVariable.ValueChanged

        txtRappelRemiseVariable_Num = AmountToInteger(txtRappelRemiseVariable.Value)

        ActualiserTotalRappelConstatation(Nothing, Nothing)

    End Sub

#Region "BOURSES"

    ''' <summary>
    ''' A value of -1 or Nothing means no grant: the panel is hidden and the daily amount is zeroed,
    ''' so the computed grant amount drops to nothing. Otherwise the panel is initialised and the
    ''' daily rate for the selected period is fetched.
    ''' </summary>
    Private Sub cboBourse_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBourse.ValueChanged

        If cboBourse.Value = -1 OrElse cboBourse.Value Is Nothing Then

            pnlBourse.Visible = False

            MntBoursePeriode1Jour = 0

        Else

            InitBourse()

            MntBoursePeriode1Jour = VELRELIA.Global.ELRETRA.GetMontantBoursePeriode1Jour(cboBourse.Value, cboFiltrePeriode.Value)

            pnlBourse.Visible = True

        End If

        ' The amount is refreshed after the daily rate has been set, because
        ' ActualiserMontantBourse relies on MntBoursePeriode1Jour.
        If Not NePasEnchainerLesActualiser Then

            ActualiserMontantBourse()

        End If

    End Sub

    ''' <summary>
    ''' Days and share rate feed the computed grant amount.
    ''' </summary>
    Private Sub txtBourseNbJours_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBourseNbJours.ValueChanged

        If Not NePasEnchainerLesActualiser Then

            ActualiserMontantBourse()

        End If

    End Sub
    Private Sub txtBourseTauxPart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBourseTauxPart.ValueChanged

        If Not NePasEnchainerLesActualiser Then

            ActualiserMontantBourse()

        End If

    End Sub

    ''' <summary>
    ''' A direct change to the amount, or to the separate-payment flag, only refreshes the grant
    ''' total.
    ''' </summary>
    Private Sub txtBourseMontant_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBourseMontant.ValueChanged

        If Not NePasEnchainerLesActualiser Then

            ActualiserTotalBourse(Nothing, Nothing)

        End If

    End Sub

    Private Sub chkBoursePaiementSepare_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBoursePaiementSepare.CheckedChanged

        If Not NePasEnchainerLesActualiser Then

            ActualiserTotalBourse(Nothing, Nothing)

        End If

    End Sub

#End Region

#Region "SUBVENTIONS (Taux/Définitives)"

    ''' <summary>
    ''' Cancels exactly one activation right after a motif was inserted, then clears the flag.
    ''' </summary>
    Private Sub grdSubvention_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdSubvention.BeforeCellActivate

        If bJusteApresInsertSubventionMotif = True Then
            bJusteApresInsertSubventionMotif = False
            e.Cancel = True
        End If
        ' Montant cells of variable-subvention rows (with a SubventionVar_Id) cannot be activated,
        ' because their amount is computed in CellChange.
        If e.Cell.Column.Key = "Montant" Then
            If e.Cell.Row.Band.Columns.Exists("SubventionVar_Id") Then
                If Not IsDBNull(e.Cell.Row.Cells("SubventionVar_Id").Value) Then
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' iTypeActualisationTaux picks the total to refresh: -1 for before RP, 1 for after RP, 0 for
    ''' none. The EnCours flag is shared with AfterCellUpdate, so updates raised by the writes here
    ''' are ignored there.
    ''' </summary>
    Private Sub grdSubvention_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSubvention.CellChange


        If grdSubvention_ModificationEnCours Then Exit Sub
        Dim iTypeActualisationTaux As Integer = 0 '1:après RP, -1:avant RP
        If grdSubvention.ActiveRow Is Nothing Then Exit Sub
        grdSubvention_ModificationEnCours = True

        Try

            Select Case e.Cell.Column.Key.ToLower
                Case "subvention_id"

                    If e.Cell.Text.Trim.Length > 0 Then

                        InitSubventionRowParDefaut(False, e.Cell.Text, e.Cell.Row)

                        Dim DataSet As DataSet
                        Dim mntsubvention As Integer

                        ' For a variable subvention, the amount is computed from the claim and the
                        ' variable-subvention data, and a negative result is clamped to 0 (for
                        ' example, -500 becomes 0). Both the integer and decimal columns are
                        ' filled.
                        If Not IsDBNull(e.Cell.Row.Cells("SubventionVar_Id").Value) Then
                            DataSet = GetDatasetInfosSubvVar()
                            mntsubvention = VELRELIA.Global.ELRETRA.CalculerMntSubventionVar(Creance.Creance_Id, e.Cell.Value, DataSet)


                            If mntsubvention < 0 Then
                                mntsubvention = 0
                            End If
                            e.Cell.Row.Cells("SubventionAttrib_Mnt").Value = mntsubvention
                            e.Cell.Row.Cells("Montant").Value = AmountToDecimal(mntsubvention)
                        End If

                        iTypeActualisationTaux = -1

                    End If

                Case "montant"

                    ' UpdateData commits the typed text first. The integer amount is then written
                    ' one above its target and then the target itself, so the cell always changes
                    ' even when the amount is the same as before.
                    grdSubvention.UpdateData()
                    e.Cell.Row.Cells("SubventionAttrib_Mnt").Value = AmountToInteger(e.Cell.Value) + 1
                    e.Cell.Row.Cells("SubventionAttrib_Mnt").Value = AmountToInteger(e.Cell.Value)

                    ' A row's Avant_RP flag decides which total it belongs to.
                    If CType(e.Cell.Row.Cells("SubventionAttrib_Avant_RP").Value, Boolean) Then
                        iTypeActualisationTaux = -1
                    Else
                        iTypeActualisationTaux = 1
                    End If

                Case "subventionattrib_paiement_separe"

                    grdSubvention.UpdateData()
                    ' Writing minus one and then plus one leaves SubventionAttrib_Mnt unchanged in
                    ' the end, but makes the row go through a change to its amount.
                    e.Cell.Row.Cells("SubventionAttrib_Mnt").Value = CType(e.Cell.Row.Cells("SubventionAttrib_Mnt").Value, Integer) - 1
                    e.Cell.Row.Cells("SubventionAttrib_Mnt").Value = CType(e.Cell.Row.Cells("SubventionAttrib_Mnt").Value, Integer) + 1
                    If CType(e.Cell.Row.Cells("SubventionAttrib_Avant_RP").Value, Boolean) Then
                        iTypeActualisationTaux = -1
                    Else
                        iTypeActualisationTaux = 1
                    End If

                Case "subventionattrib_avant_rp"

                    grdSubvention.UpdateData()
                    e.Cell.Row.Cells("SubventionAttrib_Mnt").Value = CType(e.Cell.Row.Cells("SubventionAttrib_Mnt").Value, Integer) - 1
                    e.Cell.Row.Cells("SubventionAttrib_Mnt").Value = CType(e.Cell.Row.Cells("SubventionAttrib_Mnt").Value, Integer) + 1
                    ' Toggling Avant_RP always refreshes the before-RP total.
                    iTypeActualisationTaux = -1

            End Select

        Catch ex As Exception

        End Try


        Try

            ' Same trailing blank row rule as the remise d'ordre grid, with both checkbox columns
            ' set to False so the new row starts with defined flags.
            If e.Cell.Row.Index = grdSubvention.Rows.Count - 1 Then

                e.Cell.Row.Cells("Supprimer").Style = ColumnStyle.Button
                e.Cell.Row.Cells("Supprimer").Value = "X"

                grdSubvention.Bands(0).AddNew()

                grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("SubventionAttrib_Paiement_Separe").Value = False
                grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("SubventionAttrib_Avant_RP").Value = False

                grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("Supprimer").Style = ColumnStyle.Edit

            End If

            If Not NePasEnchainerLesActualiser Then

                If iTypeActualisationTaux = -1 Then
                    ActualiserTotalSubventionAvantRP(Nothing, Nothing)
                ElseIf iTypeActualisationTaux = 1 Then
                    ActualiserTotalSubventionApresRP(Nothing, Nothing)
                End If


            End If

        Catch ex As Exception


        End Try

        grdSubvention_ModificationEnCours = False

    End Sub

    ''' <summary>
    ''' Handles free-text motifs. A motif not in the list is inserted, and the grid list and the
    ''' four rate combos are refreshed only when the insert reports it was not already present.
    ''' </summary>
    Private Sub grdSubvention_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSubvention.AfterCellUpdate

        If grdSubvention_ModificationEnCours Then Exit Sub

        If grdSubvention.ActiveRow Is Nothing Then Exit Sub
        grdSubvention_ModificationEnCours = True
        Try

            Select Case e.Cell.Column.Key.ToLower

                Case "subventionmotif_lib"

                    If e.Cell.Text.Trim.Length > 0 Then

                        If Not IsSubventionMotifExistant(e.Cell.Text.Trim) Then

                            'Si motif non existant
                            Dim _alreadyExist As Boolean = False
                            modFonctions.InsertSubventionMotif(e.Cell.Text.Trim, _alreadyExist)
                            If Not _alreadyExist Then
                                grdSubvention.Bands(0).Columns("SubventionMotif_Lib").ValueList = ListSubventionMotif()

                                RempliCombo(ListSubventionMotif, cboSubventionTauxAMotif)
                                RempliCombo(ListSubventionMotif, cboSubventionTauxBMotif)
                                RempliCombo(ListSubventionMotif, cboSubventionTauxCMotif)
                                RempliCombo(ListSubventionMotif, cboSubventionTauxDMotif)
                            End If

                            ' The flag is set in both cases and makes BeforeCellActivate cancel
                            ' the next activation.
                            bJusteApresInsertSubventionMotif = True

                        End If

                    End If

            End Select

        Catch ex As Exception

        End Try

        ' The before-RP total is recomputed after every committed update, whatever the column.
        If Not NePasEnchainerLesActualiser Then

            ActualiserTotalSubventionAvantRP(Nothing, Nothing)

        End If

        grdSubvention_ModificationEnCours = False

    End Sub

    Private Sub grdSubvention_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSubvention.ClickCellButton

        Try

            If grdSubvention.ModeEdit <> ModeEdit.None Then
                Dim iTypeActualisationTaux As Integer = 0 '1:après RP, -1:avant RP

                ' Avant_RP is read before Delete, since the row's cells are gone afterwards and
                ' are needed to pick which total to refresh.
                If CType(e.Cell.Row.Cells("SubventionAttrib_Avant_RP").Value, Boolean) Then
                    iTypeActualisationTaux = -1
                Else
                    iTypeActualisationTaux = 1
                End If

                'Supprimer la ligne
                e.Cell.Row.Delete(False)

                If Not NePasEnchainerLesActualiser Then

                    If iTypeActualisationTaux = -1 Then
                        ActualiserTotalSubventionAvantRP(Nothing, Nothing)
                    ElseIf iTypeActualisationTaux = 1 Then
                        ActualiserTotalSubventionApresRP(Nothing, Nothing)
                    End If

                End If

                grdSubvention_LigneSupprimee = True

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Expanding the rates group shrinks the grid by 130 pixels and moves the group up by the same
    ''' amount. Collapsing reverses both, so the layout returns to where it started.
    ''' </summary>
    Private Sub grpExpSubventionsTaux_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpExpSubventionsTaux.ExpandedStateChanged

        Dim isExpanded As Boolean = grpExpSubventionsTaux.Expanded
        Dim itailleChangement As Integer = 130

        If grpExpSubventionsTaux.Expanded Then

            grdSubvention.Height -= itailleChangement
            grpExpSubventionsTaux.Location = New Point(grpExpSubventionsTaux.Location.X, grpExpSubventionsTaux.Location.Y - itailleChangement)


        Else
            grdSubvention.Height += itailleChangement
            grpExpSubventionsTaux.Location = New Point(grpExpSubventionsTaux.Location.X, grpExpSubventionsTaux.Location.Y + itailleChangement)


        End If
    End Sub

#End Region

#Region "RAPPELS SUBVENTIONS"

    ''' <summary>
    ''' Same pattern as grdSubvention. Choosing a subvention fills the row defaults in reminder mode
    ''' (True), and a typed amount is stored as an integer in Rappel_Mnt_Rappel.
    ''' </summary>
    Private Sub grdRappelSubvention_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRappelSubvention.CellChange

        If grdRappelSubvention_ModificationEnCours Then Exit Sub

        If grdRappelSubvention.ActiveRow Is Nothing Then Exit Sub
        grdRappelSubvention_ModificationEnCours = True

        Try

            Select Case e.Cell.Column.Key.ToLower

                Case "subvention_id"

                    If e.Cell.Text.Trim.Length > 0 Then

                        InitSubventionRowParDefaut(True, e.Cell.Text, e.Cell.Row)

                    End If

                Case "montant"

                    grdRappelSubvention.UpdateData()
                    e.Cell.Row.Cells("Rappel_Mnt_Rappel").Value = AmountToInteger(e.Cell.Value)

            End Select

        Catch ex As Exception

        End Try


        Try

            ' A new trailing row gets an empty label, the Subvention family and both flags set to
            ' False.
            If e.Cell.Row.Index = grdRappelSubvention.Rows.Count - 1 Then

                e.Cell.Row.Cells("Supprimer").Style = ColumnStyle.Button
                e.Cell.Row.Cells("Supprimer").Value = "X"

                grdRappelSubvention.Bands(0).AddNew()

                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Rappel_Lib").Value = String.Empty
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Rappel_Famille").Value = RappelFamille.Subvention
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Rappel_Paiement_Separe").Value = False
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Rappel_Avant_RP").Value = False
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Supprimer").Style = ColumnStyle.Edit

            End If

            If Not NePasEnchainerLesActualiser Then

                ActualiserTotalRappelBourseEtSubventions(Nothing, Nothing)

            End If

        Catch ex As Exception

        End Try

        grdRappelSubvention_ModificationEnCours = False

    End Sub

    ''' <summary>
    ''' Recomputes the reminder total after a committed update. Updates raised while CellChange is
    ''' writing cells are skipped through the shared flag.
    ''' </summary>
    Private Sub grdRappelSubvention_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRappelSubvention.AfterCellUpdate

        If grdRappelSubvention_ModificationEnCours Then Exit Sub

        If grdRappelSubvention.ActiveRow Is Nothing Then Exit Sub
        grdRappelSubvention_ModificationEnCours = True

        Try

            If e.Cell.Row.Index = grdRappelSubvention.Rows.Count - 1 Then
            End If

        Catch ex As Exception

        End Try

        If Not NePasEnchainerLesActualiser Then

            ActualiserTotalRappelBourseEtSubventions(Nothing, Nothing)

        End If

        grdRappelSubvention_ModificationEnCours = False

    End Sub

    ''' <summary>
    ''' Deletes the clicked row without a prompt while in edit mode, refreshes the grant and
    ''' subvention reminder total, and records the deletion.
    ''' </summary>
    Private Sub grdRappelSubvention_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRappelSubvention.ClickCellButton

        Try

            If grdRappelSubvention.ModeEdit <> ModeEdit.None Then

                'Supprimer la ligne
                e.Cell.Row.Delete(False)

                If Not NePasEnchainerLesActualiser Then

                    ActualiserTotalRappelBourseEtSubventions(Nothing, Nothing)

                End If

                grdRappelSubvention_LigneSupprimee = True

            End If

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "RAPPELS BOURSE & ADMIN"

    ''' <summary>
    ''' Caches the integer amount and refreshes the grant and subvention reminder total, without
    ''' checking NePasEnchainerLesActualiser.
    ''' </summary>
    Private Sub txtRappelBourse_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRappelBourse.ValueChanged

        txtRappelBourse_Num = AmountToInteger(txtRappelBourse.Value)

        ActualiserTotalRappelBourseEtSubventions(Nothing, Nothing)

    End Sub

#End Region

End Class
