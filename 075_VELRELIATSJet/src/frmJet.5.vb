' Runs the carte jetable form's user interactions: tab and filter changes reload lists, and the
' BoutonsFicheCJ button bar puts the form into an operation recorded in CurrentOperation. The
' Valider handler then carries out that operation. Adding, modifying, deleting and the sale dialog
' each set CurrentOperation and show the matching panels; a successful Valider, or Annuler,
' restores the consultation layout and reloads the list around _Jet_Id. The combos cascade:
' establishment filters distributors, application refills usages, and usage and application filter
' tariffs. A change of tariff, quantity or card range recomputes the amount through
' CalculMontantDebit. Handlers refuse an action by setting BoutonsFicheCJ.Cancel or e.Cancel
' rather than by throwing.
Imports System.Data.odbc
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Controls
Imports VELRELIA.Global.Liste
Imports VELRELIA.Environnement.Environnement
Imports VELRELIA.Global.CarteJetable.GestionDroitCJ
Imports VELRELIA.Global.CompteJet
Imports VELRELIA.Global.EncaissementJet
Imports VELRELIA.Global.ModeregEncaiss.TypeModeEncaiss
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global.UsageCJ
Imports VELRELIA.Forms
Imports System.Threading
Imports VELRELIA.Forms.frmImpression
Imports System.ComponentModel
Imports VELRELIA.Impression.Ticket
Imports VELRELIA.DriverPIC.frmTransPIC
Imports VELRELIA.DriverPIC.clsTransPIC
Imports VELRELIA.ControlsLook.TS_StatusProgressBar

Partial Public Class frmJet : Inherits FormTS

#Region "Méthodes interne Carte Jetable"

    Private Sub tabJet_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabJet.SelectedTabChanged
        ' The tab's Tag acts as a loaded marker. ChargeTabJet runs only when Tag is Nothing or
        ' converts to False, and the late-bound Not converts any other Tag value to Boolean.
        If Not tabJet.SelectedTab Is Nothing AndAlso (tabJet.SelectedTab.Tag Is Nothing OrElse Not tabJet.SelectedTab.Tag) Then
            ChargeTabJet()
        End If
    End Sub

    Private Sub frmJet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Kiosk tab is shown only when the KtkReveil entry of ListAppli reports IsActivate.
        tabJet.Tabs.Item("Kiosk").Visible = ListAppli(VELRELIA.Global.Appli.KtkReveil).IsActivate
    End Sub

    Private Sub NavBarCJ_PositionChanged() Handles NavBarCJ.PositionChanged
        ' While bActualise is set, _Jet_Id keeps its current card so a list refresh does not
        ' overwrite it with the navigated row. SelectCJ runs in both cases.
        If Not bActualise Then
            _Jet_Id = NavBarCJ.GetValue("Jet_Id")
        End If
        SelectCJ()
    End Sub

    Private Sub cboFicheFiltreEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFicheFiltreEtab.RowSelected
        If Not cboFicheFiltreEtab.SelectedRow Is Nothing Then
            InitFicheCJ()
            SelectListeCJ()
        End If
    End Sub

    Private Sub cboFicheEtab_RowSelected(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFicheEtab.RowSelected
        ' Application and distributor are cleared before the distributor list is refiltered, so a
        ' distributor from the previously chosen establishment cannot stay selected.
        If Not cboFicheEtab.Value Is Nothing Then
            cboAppli.Value = Nothing
            cboDistributeur.Value = Nothing
            cboDistributeur.Rows.ColumnFilters.ClearAllFilters()
            ' The filter compares Etab_Id to the establishment value as a string, and leaves only
            ' that establishment's distributors visible.
            cboDistributeur.Rows.ColumnFilters.Item("Etab_Id").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, cboFicheEtab.Value.ToString)
            ctrlEncaissement.Etab_Id = cboFicheEtab.Value
        End If
    End Sub

    Private Sub cboAppli_RowSelected(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected
        ' The usage list depends on the application. The tariff and usage are cleared because
        ' cboTarifCJ_BeforeDropDown filters tariffs on both.
        RempliCombo(ListeUsage(cboAppli.Value), cboUsage)
        cboTarifCJ.Value = Nothing
        cboUsage.Value = Nothing
        lblPrix_Montant.Text = String.Empty
    End Sub

    Private Sub txtQuantite_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuantite.ValueChanged
        CalculMontantDebit()
        ' The balance field simply mirrors the quantity text typed by the user.
        txtSolde.Text = txtQuantite.Text
    End Sub

    Private Sub txtCarteDebut_BeforeEnterEditMode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCarteDebut.BeforeEnterEditMode
        txtCarteDebut.SelectAll()
    End Sub

    Private Sub txtCarteFin_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCarteFin.AfterEnterEditMode
        ' An empty end card is pre-filled from the start card, so a single card needs no typing.
        ' For example, start 120 with an empty end gives the range 120 to 120.
        If txtCarteFin.Text.Trim = "" OrElse IsDBNull(txtCarteFin.Value) Then
            txtCarteFin.Text = txtCarteDebut.Text
        End If
        txtCarteFin.SelectAll()
    End Sub

    ''' <summary>
    ''' Both ends of the card range feed the same recomputation of the debit amount.
    ''' </summary>
    Private Sub txtCarteDebut_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCarteDebut.ValueChanged, txtCarteFin.ValueChanged
        CalculMontantDebit()
    End Sub

    Private Sub BoutonsFicheCJ_SupprimerClick() Handles BoutonsFicheCJ.SupprimerClick
        ' The permission check applies only when the filter combo's ConfigCommune is set. Setting
        ' Cancel tells the button bar to abort the switch to edit mode.
        If cboFicheFiltreEtab.ConfigCommune AndAlso Not IsDroitsUtilisateurAutoriseCJ() Then
            BoutonsFicheCJ.Cancel = True
            Exit Sub
        End If

        ' Validation mode marks a deletion in progress. Annuler and
        ' cboAppliCarteActive_ValueChanged test this mode rather than CurrentOperation.
        BoutonsFicheCJ.ModeEdit = ControlsLook.ModeEdit.Validation
        BoutonsFicheCJ.AfficheBoutons()
        ModeControlJet(True)
        grdCarte.Clear()
        lblInfoSupOuVente.Text = rmLibelle.GetString(Name & ".infosuppr")
        pnlFicheCJ.Visible = False
        expHote.Visible = False
        lblNumTicket.Visible = False
        lblTicket.Visible = False
        pnlVenteCarteActive.Visible = True

        ' Repainting both panels shows the layout change before the list of deletable cards is
        ' loaded.
        pnlFicheCJ.Refresh()
        pnlVenteCarteActive.Refresh()

        ' With no application chosen, assigning 1 raises cboAppliCarteActive_ValueChanged, which
        ' loads deletable cards because the mode is already Validation. Otherwise the list is
        ' loaded directly.
        If cboAppliCarteActive.Value Is Nothing OrElse IsDBNull(cboAppliCarteActive.Value) Then
            cboAppliCarteActive.Value = 1
        Else
            SelectListeCarteSupprimable()
        End If

        ' CurrentOperation is set last, after the list has been loaded.
        CurrentOperation = TypeOperation.Supprimer
    End Sub

    Private Sub BoutonsFicheCJ_AjouterClick() Handles BoutonsFicheCJ.AjouterClick

        If cboFicheFiltreEtab.ConfigCommune AndAlso Not IsDroitsUtilisateurAutoriseCJ() Then
            BoutonsFicheCJ.Cancel = True
            Exit Sub
        End If

        ' A next card number of 0 means no number can be handed out. The user is told to empty the
        ' replacement card history, and activation is refused.
        Dim cj_num As Integer = CarteJetable.GetNextNumCJ
        If cj_num = 0 Then
            Dim msg As String = "Vous ne pouvez plus activer de carte jetable." & vbCrLf
            msg += "Veuillez vider l'historique des cartes de remplacements, " & vbCrLf
            msg += "depuis le menu 'Fichier / Cartes de remplacements'."
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            BoutonsFicheCJ.Cancel = True
            Exit Sub
        End If

        pnlFicheActivation.Visible = True
        pnlActiveModif.Enabled = True
        expHote.Visible = False
        lblNumTicket.Visible = False
        lblTicket.Visible = False

        InitFicheCJ()
        ModeControlJet(True)

        ' Defaults are quantity 1 and the filtered establishment, or the first establishment row
        ' when the filter value is 0.
        txtQuantite.Value = 1
        If cboFicheFiltreEtab.Value <> 0 Then
            cboFicheEtab.Value = cboFicheFiltreEtab.Value
        Else
            cboFicheEtab.SelectedRow = cboFicheEtab.Rows(0)
        End If
        ' A distributor is chosen automatically only when exactly one is visible for the
        ' establishment.
        If cboDistributeur.Rows.Count = 1 Then cboDistributeur.SelectedRow = cboDistributeur.Rows(0)
        cboAppli.Value = 1
        cboUsage.Value = Usage.Credit.ToString
        lblNumCarte.Text = rmLibelle.GetString(Name & ".delacarte")
        ' The proposed start number comes from GetNextNumCJ. Focus then moves to the end card,
        ' whose AfterEnterEditMode handler copies the start number when the end is empty.
        txtCarteDebut.Text = cj_num.ToString
        txtCarteFin.Focus()
        CurrentOperation = TypeOperation.Activer
    End Sub

    Private Sub BoutonsFicheCJ_AnnulerClick() Handles BoutonsFicheCJ.AnnulerClick
        ' Cancelling restores the consultation layout and puts the payment control back in
        ' read-only mode.
        pnlFicheActivation.Visible = False
        pnlVenteCarteActive.Visible = False
        pnlFicheCJ.Visible = True
        pnlSupprimer.Visible = True
        expHote.Visible = True
        lblNumTicket.Visible = True
        lblTicket.Visible = True
        ctrlEncaissement.ModeEdit = ControlsLook.ModeEdit.Consultation
        lblNumCarte.Text = rmLibelle.GetString(Name & ".carte")
        ModeControlJet(False)
        ' After a cancelled deletion (Validation mode) the card list is not reloaded around
        ' _Jet_Id; every other cancel reloads it.
        If BoutonsFicheCJ.ModeEdit <> ControlsLook.ModeEdit.Validation Then
            SelectListeCJ(_Jet_Id)
        End If
        ' Tariff filters are cleared so the combo is no longer restricted by the cancelled entry.
        cboTarifCJ.Rows.ColumnFilters.ClearAllFilters()
        CurrentOperation = TypeOperation.Aucune
    End Sub

    Private Sub BoutonsFicheCJ_ValiderClick() Handles BoutonsFicheCJ.ValiderClick
        ' IsSaisieValideFicheCJ must pass before any operation runs. A failure leaves the form in
        ' edit mode through Cancel.
        If IsSaisieValideFicheCJ() Then
            Select Case CurrentOperation
                Case TypeOperation.Activer
                    ' Activation continues only when IsCarteActive returns True for the range.
                    ' False shows the message built from MsgBoxCarteDejaActive with both range
                    ' ends substituted.
                    If Not CarteJetable.IsCarteActive(txtCarteDebut.Value, -1, txtCarteFin.Value) Then
                        Dim fmsg As String = rmMessage.GetString(Name & ".MsgBoxCarteDejaActive")
                        fmsg = fmsg.Replace("[CARTEDEBUT]", txtCarteDebut.Value.ToString)
                        fmsg = fmsg.Replace("[CARTEFIN]", txtCarteFin.Value.ToString)
                        MessageBox.Show(fmsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If
                    InsertFicheCJ()

                Case TypeOperation.ModifierFiche
                    ' A fiche modification is refused unless IsTarifEgal succeeds.
                    If Not IsTarifEgal() Then
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If
                    UpdateFicheCJ()

                ' The establishment and _Jet_Id are passed to the payment control before
                ' ValideEncaissement, then the fiche itself is updated.
                Case TypeOperation.ModifierEncaiss, TypeOperation.VendreCarteEnCours
                    If Not IsTarifEgal() OrElse Not ctrlEncaissement.IsSaisieValide Then
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If
                    ctrlEncaissement.Etab_Id = cboFicheEtab.Value
                    ctrlEncaissement.JetId = _Jet_Id
                    ctrlEncaissement.ValideEncaissement()
                    UpdateFicheCJ()

                Case TypeOperation.VendreTouteCarteActive
                    If Not ctrlEncaissement.IsSaisieValide Then
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If
                    ' GetSelectionCartes yields a comma-separated list. Empty entries are dropped,
                    ' so "12,15" counts 2 and an empty string counts 0.
                    Dim selection As String = GetSelectionCartes()
                    Dim nbCJSelect As Integer = selection.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Length
                    Dim Msg As String = rmMessage.GetString(Name & ".MsgBoxVendreCJActive")
                    Msg = Msg.Replace("[NBCARTE]", nbCJSelect.ToString)
                    ' [S] receives the plural suffix, so 1 card gives no "s" and 3 cards give "s".
                    Msg = Msg.Replace("[S]", IIf(nbCJSelect > 1, "s", ""))

                    ' The confirmation text is built before the zero check, but with no selected
                    ' card only the warning is shown.
                    If nbCJSelect = 0 Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectCJPassage"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If
                    If MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If

                    ' InsertVente receives the whole grid table. A False result cancels and keeps
                    ' the form in edit mode.
                    If Not InsertVente(CType(grdCarte.DataSource, System.Data.DataTable)) Then
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If

                Case TypeOperation.VendreEtActiver
                    '---------------------------------
                    ' Vendre et activer des nouvelles 
                    '---------------------------------
                    If CarteJetable.IsCarteActive(txtCarteDebut.Value, -1, txtCarteFin.Value) Then
                        If Not ctrlEncaissement.IsSaisieValide Then
                            BoutonsFicheCJ.Cancel = True
                            Exit Sub
                        End If
                        Dim dtNewCJ As System.Data.DataTable = InsertFicheCJ()
                        ' The sale is recorded only when InsertFicheCJ returned at least one new
                        ' card row. The result of InsertVente is not checked here.
                        If Not dtNewCJ Is Nothing AndAlso dtNewCJ.Rows.Count > 0 Then
                            InsertVente(dtNewCJ)
                        End If
                    Else
                        Dim msg As String = rmMessage.GetString(Name & ".MsgBoxCarteDejaActive")
                        msg = msg.Replace("[CARTEDEBUT]", txtCarteDebut.Value.ToString)
                        msg = msg.Replace("[CARTEFIN]", txtCarteFin.Value.ToString)
                        MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If

                Case TypeOperation.Supprimer

                    Dim selection As String = GetSelectionCartes()
                    Dim nbCJSelect As Integer = selection.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Length
                    Dim Msg As String = rmMessage.GetString(Name & ".MsgBoxSupprCJ")
                    Msg = Msg.Replace("[NBCARTE]", nbCJSelect.ToString)
                    Msg = Msg.Replace("[S]", IIf(nbCJSelect > 1, "s", ""))

                    ' Deletion builds the same count and confirmation as the sale of active cards,
                    ' then needs the user's Yes before DeleteFicheCJ.
                    If nbCJSelect = 0 Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectCJPassage"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If
                    If MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If

                    ' A failed delete cancels, so the form stays in deletion mode with its
                    ' selection.
                    If Not DeleteFicheCJ(selection) Then
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If

                Case TypeOperation.Facturer
                    Dim selection As String = GetSelectionCartes()
                    Dim nbCJSelect As Integer = selection.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Length
                    If nbCJSelect = 0 Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectCJPassage"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        BoutonsFicheCJ.Cancel = True
                        Exit Sub
                    End If

                    Dim numTicket As Integer = 0
                    Try
                        ' When a ticket printer is valid, the dialog chooses the output. Choosing
                        ' Ticket prints one invoice ticket per requested copy, using the ticket
                        ' number given by the dialog.
                        If IsImprimanteTicketValide() Then
                            Dim fimp As New frmImpression()
                            fimp.AfficheOptions = False
                            fimp.NbCopies = 1
                            fimp.DefaultPrinter = Forms.frmImpression.Edition.Ticket
                            fimp.ShowDialog()
                            numTicket = fimp.NumTicket
                            If fimp.TypeEdition = Forms.frmImpression.Edition.Ticket Then
                                For j As Integer = 1 To fimp.NbCopies
                                    ImprimeTicketFacture(numTicket, selection)
                                Next
                                ' Exit Select leaves the Select Case inside the Try, skipping the
                                ' background invoice job below. The Pdf branch does the same.
                                Exit Select
                            ElseIf fimp.TypeEdition = Forms.frmImpression.Edition.Pdf Then
                                'Impression en Pdf
                                Exit Select
                            End If
                        End If
                    Catch ex As Exception
                        ' A printing exception is only shown, after which control falls through to
                        ' the background invoice job.
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try

                    ' The job is reached when no ticket printer is valid, the dialog returns
                    ' another edition type, or an exception occurred. ImpressionFacture receives
                    ' the selection wrapped in an Object array and reports progress on the main
                    ' form's bar.
                    StartTraitement(New System.Threading.ParameterizedThreadStart(AddressOf ImpressionFacture), New Object() {selection}, fMain.ProgressBar)

            End Select

            ' These steps run after every operation that did not exit early, restoring the
            ' consultation layout and reloading the list around _Jet_Id.
            lblTarifCJ.Visible = True
            cboTarifCJ.Visible = True
            pnlVenteCarteActive.Visible = False
            pnlFicheCJ.Visible = True
            pnlSupprimer.Visible = True
            expHote.Visible = True
            ctrlEncaissement.ModeEdit = ControlsLook.ModeEdit.Consultation
            lblNumTicket.Visible = True
            lblTicket.Visible = True
            lblNumCarte.Text = rmLibelle.GetString(Name & ".carte")
            pnlFicheActivation.Visible = False
            ModeControlJet(False)
            SelectListeCJ(_Jet_Id)
        Else
            BoutonsFicheCJ.Cancel = True
        End If
    End Sub

    Private Sub BoutonsFicheCJ_ModifierClick() Handles BoutonsFicheCJ.ModifierClick
        If cboFicheFiltreEtab.ConfigCommune AndAlso Not IsDroitsUtilisateurAutoriseCJ() Then
            BoutonsFicheCJ.Cancel = True
            Exit Sub
        End If

        ' A sold card can be modified only when IsModifiableEncaiss agrees.
        If IsVendue AndAlso Not IsModifiableEncaiss() Then
            BoutonsFicheCJ.Cancel = True
            Exit Sub
        End If

        ' A sold card allows only its payment to change. An unsold card goes to fiche modification
        ' when VendreCarteEnCours returns True; otherwise modification is refused.
        If IsVendue Then
            'Seul le mode encaissement est modifiable
            CurrentOperation = TypeOperation.ModifierEncaiss
            ctrlEncaissement.ModeEdit = ControlsLook.ModeEdit.Modification
        ElseIf VendreCarteEnCours() Then
            CurrentOperation = TypeOperation.ModifierFiche
            ctrlEncaissement.ModeEdit = ControlsLook.ModeEdit.Consultation
        Else
            BoutonsFicheCJ.Cancel = True
            Exit Sub
        End If
        ModeControlJet(True)
        ' The activation fields stay editable only for a card that is neither consumed nor sold.
        pnlActiveModif.Enabled = Not (IsConsomme OrElse IsVendue)
    End Sub

    Private Sub cboTarifCJ_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboTarifCJ.BeforeDropDown
        ' The tariff list opens only once application, usage and establishment are chosen. Only
        ' usage and application are used as filters below, combined with And.
        If cboAppli.Value Is Nothing OrElse cboUsage.Value Is Nothing OrElse cboFicheEtab.Value Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If
        cboTarifCJ.Rows.ColumnFilters.ClearAllFilters()

        If Not IsDBNull(cboUsage.Value) AndAlso Not cboUsage.Value Is Nothing Then
            cboTarifCJ.Rows.ColumnFilters.Item("Prix_Usage").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, cboUsage.Value.ToString)
            cboTarifCJ.Rows.ColumnFilters.Item("Prix_Usage").LogicalOperator = Infragistics.Win.UltraWinGrid.FilterLogicalOperator.And
        End If
        If Not IsDBNull(cboAppli.Value) AndAlso Not cboAppli.Value Is Nothing Then
            cboTarifCJ.Rows.ColumnFilters.Item("Appli_Id").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, cboAppli.Value.ToString)
            cboTarifCJ.Rows.ColumnFilters.Item("Appli_Id").LogicalOperator = Infragistics.Win.UltraWinGrid.FilterLogicalOperator.And
        End If

        ' When no tariff matches both filters, the dropdown is not opened.
        e.Cancel = cboTarifCJ.Rows.VisibleRowCount = 0
    End Sub

    Private Sub cboTarifCJ_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboTarifCJ.RowSelected
        ' The amount is recomputed before the ActiveRow check, so it updates even when no active
        ' row exists.
        CalculMontantDebit()
        If Not cboTarifCJ.ActiveRow Is Nothing Then
            ' The price is shown in parentheses followed by the currency symbol, for example "(5
            ' <symbol>)". _Tarif_Mnt keeps the same price converted by AmountToInteger.
            lblPrix_Montant.Text = String.Format("({0} {1})", e.Row.Cells("Prix_Montant").Value, GetCurrencySymbol())
            _Tarif_Mnt = AmountToInteger(e.Row.Cells("Prix_Montant").Value)
            ChangeColor()
        End If
    End Sub

    Private Sub cboAppliCarteActive_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAppliCarteActive.ValueChanged
        ' Branch order matters. Validation mode (deletion) takes priority over Facturer, and any
        ' other state is a sale.
        If BoutonsFicheCJ.ModeEdit = ControlsLook.ModeEdit.Validation Then
            'Suppression des cartes
            SelectListeCarteSupprimable()
        ElseIf CurrentOperation = TypeOperation.Facturer Then
            SelectListeCarteFacturable()
        Else
            'Active et vend de carte jetable
            SelectListeCarteVendable()
            ' For a sale, the payment control is emptied and given one new line with the arguments
            ' "", -99 and "".
            ctrlEncaissement.Clear()
            ctrlEncaissement.AjouterEncaissement("", -99, "")
        End If
    End Sub

    Private Sub grdCarte_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdCarte.CellChange
        ' The credit total is adjusted incrementally as each Selection box is ticked or unticked.
        ' Cell.Text gives the new state of the box being edited.
        If CurrentOperation = TypeOperation.VendreTouteCarteActive Then
            Dim mnt_credit As Integer
            mnt_credit = ctrlEncaissement.Mnt_Credit
            If CType(e.Cell.Text, Boolean) Then
                ' Ticking adds Quota_Qte times the converted price, and unticking subtracts the
                ' same product. For example, Quota_Qte 3 at a converted price of 200 changes the
                ' credit by 600.
                ctrlEncaissement.Mnt_Credit = mnt_credit + e.Cell.Row.Cells("Quota_Qte").Value * AmountToInteger(e.Cell.Row.Cells("Prix_Montant").Value)
            Else
                ctrlEncaissement.Mnt_Credit = mnt_credit - e.Cell.Row.Cells("Quota_Qte").Value * AmountToInteger(e.Cell.Row.Cells("Prix_Montant").Value)
            End If
        ElseIf CurrentOperation = TypeOperation.Facturer Then
            ' When invoicing, every row sharing the clicked row's Journal_Piece, including that
            ' row, takes the same Selection value, so a piece is selected or deselected as a
            ' whole.
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim enumRows As Infragistics.Win.UltraWinGrid.RowEnumerator = grdCarte.Rows.GetEnumerator
            Do While enumRows.MoveNext
                row = enumRows.Current
                If row.Cells("Journal_Piece").Value = e.Cell.Row.Cells("Journal_Piece").Value Then
                    row.Cells("Selection").Value = CType(e.Cell.Text, Boolean)
                End If
            Loop
        End If
    End Sub

    Private Sub chkAfficheCJPurgee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfficheCJPurgee.CheckedChanged
        ' Toggling display of purged cards reloads the list while keeping _Jet_Id as the current
        ' card.
        SelectListeCJ(_Jet_Id)
    End Sub

    Private Sub cboDistributeur_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboDistributeur.BeforeDropDown
        ' The distributor dropdown is refused when the establishment filter leaves no visible row.
        e.Cancel = cboDistributeur.Rows.VisibleRowCount = 0
    End Sub

#End Region

#Region "Recharge Usage"

    Private Sub cboUsage_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboUsage.BeforeDropDown
        ' The usage dropdown opens only when RempliCombo filled it with at least one item.
        e.Cancel = cboUsage.Items.Count = 0
    End Sub

    Private Sub cboUsage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUsage.ValueChanged
        ' Changing usage invalidates the chosen tariff and resets the payment credit to 0.
        cboTarifCJ.Value = Nothing
        ctrlEncaissement.Mnt_Credit = 0
    End Sub

#End Region

#Region "IBM PCI"

#Region "Vente"

    Private Sub cmdVente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVente.Click
        ' The same permission check as the button bar applies, but here it exits silently.
        If cboFicheFiltreEtab.ConfigCommune AndAlso Not IsDroitsUtilisateurAutoriseCJ() Then Exit Sub

        ' When IsCompte4Exist returns False, the account form opens instead of the sale dialog.
        If Not IsCompte4Exist() Then
            AfficheFrmCompte()
        Else
            fJetVente = New frmJetVente
            ' Selling the current card is offered only for an unsold card in a non-empty list.
            ' Selling active cards also needs a specific establishment (value ≠ 0) whenever the
            ' filter combo is visible.
            fJetVente.EnabledCarteEnCours = Not IsVendue AndAlso NavBarCJ.RecordCount > 0
            fJetVente.EnabledCarteActive = (Not cboFicheFiltreEtab.Visible OrElse cboFicheFiltreEtab.Value <> 0) AndAlso NavBarCJ.RecordCount > 0
            fJetVente.ShowDialog()

            ' CurrentOperation is set before each helper runs, because Valider later dispatches on
            ' it. Payment entry switches to Création only when VendreCarteEnCours returns True.
            Select Case fJetVente.Resultat
                Case frmJetVente.TypeVente.ActiverEtVendre
                    CurrentOperation = TypeOperation.VendreEtActiver
                    VendreEtActiver()
                Case frmJetVente.TypeVente.CarteEnCours
                    CurrentOperation = TypeOperation.VendreCarteEnCours
                    If VendreCarteEnCours() Then
                        ctrlEncaissement.ModeEdit = ControlsLook.ModeEdit.Création
                    End If
                Case frmJetVente.TypeVente.CartesActives
                    CurrentOperation = TypeOperation.VendreTouteCarteActive
                    VendreCartesActives()
            End Select
        End If

    End Sub

#End Region

#End Region

End Class
