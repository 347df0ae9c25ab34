' Drives the self-service part of a host control. It has two areas: configuration (profile check
' boxes, forfait module days, the tariff combo and the restaurant-rights grid) and passage
' history. Configuration follows an edit cycle: Modifier records current values and unlocks the
' grid and combo. Valider checks the tariff, saves everything, may offer a passage recalculation
' and reloads; Annuler restores the rights selection from htOldValue and reloads. Each tab's Tag
' acts as a load flag that SelectedTabChanged tests before calling ChargeSelf. Shared state
' includes _Etab_Id, _Hote_Id, _Hote_Mode, htOldValue and _bModifDroit_EnCours.
Imports System.Resources
Imports VELRELIA.Forms
Imports VELRELIA.Database
Imports VELRELIA.DataClass
Imports VELRELIA.Global
Imports VELRELIA.DateTime.cNonOuvre
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Core.Primitives
Imports Infragistics.UltraChart.Data.Series
Imports VELRELIA.TSAcces.CLSTS_AccesPermis
Imports Infragistics.Win.UltraWinToolTip
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook

Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

#Region "Méthodes"

#Region "Evènements du Control"

    Private Sub TS_HoteSelf_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Skipped in the designer, so configuration reads and data lists are only touched in the
        ' running application.
        If Not Me.DesignMode Then

            'Initialisation date d'historique Self à partir de configuration
            dtSelfHisto.InitPeriode(TS_Periode.InitDate.Config)
            ' Both history periods get their start and end dates from configuration before any
            ' reload can happen.
            dtAideHisto.InitPeriode(TS_Periode.InitDate.Config)

            ' The anomaly list is loaded once here and kept in ListAnomalieSelf for the rest of
            ' the control's life.
            ListAnomalieSelf = [Global].Liste.ListeAnomalie()

            'Gestion evènement 

            AddHandler tabSelf.SelectedTabChanged, AddressOf tabSelf_SelectedTabChanged
            ' Attached only after InitPeriode above, so any ValueChanged raised while the periods
            ' are set up does not run SelectSelfHistorique.
            AddHandler dtSelfHisto.ValueChanged, AddressOf dtSelfHisto_ValueChanged
            AddHandler dtAideHisto.ValueChanged, AddressOf dtAideHisto_ValueChanged
            AddHandler optTypeSelfAnnuel.ValueChanged, AddressOf optTypeSelfAnnuel_ValueChanged
            Try
                ' The lookup is keyed by establishment; the empty Catch leaves the box unchanged
                ' if it fails. Setting Checked raises CheckedChanged, which reloads history only
                ' when a host is loaded (_Hote_Id <> -1).
                chkPassageRefuse.Checked = ListExploitSelf(_Etab_Id).ExploitSelf_Save_Tentative
            Catch
            End Try

        End If

    End Sub

    Private Sub tabSelf_PerformingAction(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.PerformingActionEventArgs) Handles tabSelf.PerformingAction

        ' Clicks, drags, Ctrl+Tab and arrow keys are all cancelled, so these user actions never
        ' change the selected tab.
        If e.Action = UltraTabControlAction.TabClickSelect _
            Or e.Action = UltraTabControlAction.TabClickDrag _
            Or e.Action = UltraTabControlAction.CtrlTab _
            Or e.Action = UltraTabControlAction.LeftRightKey Then

            e.Cancel = True

        End If

    End Sub

    Private Sub tabSelf_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A Tag of Nothing or False means the tab still needs loading, so ChargeSelf runs; a tab
        ' whose Tag is True is not reloaded.
        If tabSelf.SelectedTab.Tag Is Nothing Or Not tabSelf.SelectedTab.Tag Then
            ChargeSelf()
        End If
    End Sub

    Private Sub tabPageSelfCongiguration_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tabPageSelfCongiguration.MouseDown

        ' Only clicks inside the profile, forfait module or tariff group boxes flash the buttons;
        ' clicks elsewhere on the page are ignored.
        If Not grpProfil.Bounds.Contains(e.Location) AndAlso _
            Not grpForfaitModule.Bounds.Contains(e.Location) AndAlso _
            Not grpTarif.Bounds.Contains(e.Location) Then

            Exit Sub

        End If

        BoutonsSelfConfiguration.Flash()

    End Sub

    Private Sub grdSelfDroitResto_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles grdSelfDroitResto.MouseDown

        BoutonsSelfConfiguration.Flash()

    End Sub

    Private Sub grdSelfDroitResto_CellChange(ByVal sender As Object, ByVal e As CellEventArgs) Handles grdSelfDroitResto.CellChange


        ' Acts only in modification mode. The flag blocks re-entry while the commit and reload
        ' below run, because they work on the same grid.
        If BoutonsSelfConfiguration.ModeEdit = ControlsLook.ModeEdit.modif AndAlso Not _bModifDroit_EnCours Then

            _bModifDroit_EnCours = True

            ' Commits the pending cell edit first, so the edited value is in the grid data before
            ' UpdateHoteDroitResto saves it. The rights are therefore saved at each change, not
            ' only on Valider.
            grdSelfDroitResto.UpdateData()

            UpdateHoteDroitResto()


            ' Reloads the rights grid and the recap grid for the week currently chosen in
            ' cboSemaine.
            clsDroitResto.SelectListeDroitResto(grdSelfDroitResto, grdRecap, Appli.Self, CInt(cboSemaine.Value))

            _bModifDroit_EnCours = False

        End If

    End Sub

    Private Sub grdSelfDroitResto_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSelfDroitResto.AfterCellUpdate


    End Sub

    ''' <summary>
    ''' Six profile check boxes share this handler. The sender's control name picks the profile
    ''' value, and a name that matches no Case leaves Value at its default.
    ''' </summary>
    Private Sub chkHoteProfilSelf_PropagerClick(ByVal sender As Object, ByVal rec As System.Drawing.Rectangle) Handles chkHoteProfilSelf6.PropagerClick, chkHoteProfilSelf4.PropagerClick, chkHoteProfilSelf5.PropagerClick, chkHoteProfilSelf2.PropagerClick, chkHoteProfilSelf1.PropagerClick, chkHoteProfilSelf3.PropagerClick

        Dim fp As New frmPropager
        Dim structProfilPropager As New frmPropager.structProfil

        Select Case sender.Name

            Case "chkHoteProfilSelf1"
                structProfilPropager.Value = frmPropager.EnumProfil.Analyse
            Case "chkHoteProfilSelf2"
                structProfilPropager.Value = frmPropager.EnumProfil.Bilan
            Case "chkHoteProfilSelf3"
                structProfilPropager.Value = frmPropager.EnumProfil.Note
            Case "chkHoteProfilSelf4"
                structProfilPropager.Value = frmPropager.EnumProfil.Aide
            Case "chkHoteProfilSelf5"
                structProfilPropager.Value = frmPropager.EnumProfil.ReservationSelf
            Case "chkHoteProfilSelf6"
                structProfilPropager.Value = frmPropager.EnumProfil.Pass

        End Select

        ' AllProfil False marks a single-profile propagation carrying only this box's new checked
        ' state. lnkPropagerProfil_Click sets it True with all profile values instead.
        structProfilPropager.AllProfil = False
        structProfilPropager.Check = DirectCast(sender, TS_CheckPropager).Checked
        structProfilPropager.Profil = frmPropager.structProfil.TypeProfil.Self
        ' rec is the screen rectangle supplied by the check box event; it is captured before
        ' PropagerProfil runs for this establishment.
        fp.CaptureScreen(rec)
        fp.PropagerProfil(_Etab_Id, Appli.Self, structProfilPropager)

    End Sub

    ''' <summary>
    ''' Follows the profile handler, but maps the seven weekday boxes onto forfait module values and
    ''' tags the request as TypeProfil.ForfaitModule.
    ''' </summary>
    Private Sub chkForfaitModuleLundi_PropagerClick(ByVal sender As Object, ByVal rec As System.Drawing.Rectangle) Handles chkForfaitModuleDimanche.PropagerClick, chkForfaitModuleSamedi.PropagerClick, chkForfaitModuleVendredi.PropagerClick, chkForfaitModuleJeudi.PropagerClick, chkForfaitModuleMercredi.PropagerClick, chkForfaitModuleMardi.PropagerClick, chkForfaitModuleLundi.PropagerClick

        Dim fp As New frmPropager
        Dim structProfilPropager As New frmPropager.structProfil

        Select Case sender.Name

            Case "chkForfaitModuleDimanche"
                structProfilPropager.Value = frmPropager.EnumProfilForfaitModule.Dimanche
            Case "chkForfaitModuleLundi"
                structProfilPropager.Value = frmPropager.EnumProfilForfaitModule.Lundi
            Case "chkForfaitModuleMardi"
                structProfilPropager.Value = frmPropager.EnumProfilForfaitModule.Mardi
            Case "chkForfaitModuleMercredi"
                structProfilPropager.Value = frmPropager.EnumProfilForfaitModule.Mercredi
            Case "chkForfaitModuleJeudi"
                structProfilPropager.Value = frmPropager.EnumProfilForfaitModule.Jeudi
            Case "chkForfaitModuleVendredi"
                structProfilPropager.Value = frmPropager.EnumProfilForfaitModule.Vendredi
            Case "chkForfaitModuleSamedi"
                structProfilPropager.Value = frmPropager.EnumProfilForfaitModule.Samedi

        End Select

        structProfilPropager.AllProfil = False
        structProfilPropager.Check = DirectCast(sender, TS_CheckPropager).Checked
        structProfilPropager.Profil = frmPropager.structProfil.TypeProfil.ForfaitModule
        fp.CaptureScreen(rec)
        fp.PropagerProfil(_Etab_Id, Appli.Self, structProfilPropager)

    End Sub

    Private Sub lnkPropagerProfil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkPropagerProfil.Click

        Dim fp As New frmPropager
        Dim structProfilPropager As New frmPropager.structProfil

        structProfilPropager.AllProfil = True
        ' Sends the full profile and forfait module values together, so every profile is
        ' propagated in one call.
        structProfilPropager.Value = HoteProfilSelf()
        structProfilPropager.ValueForfaitModule = HoteProfilForfaitModule()
        structProfilPropager.Profil = frmPropager.structProfil.TypeProfil.Self

        ' The group box client area is converted to screen coordinates, because CaptureScreen is
        ' given screen rectangles here and in the other handlers.
        fp.CaptureScreen(grpProfil.RectangleToScreen(grpProfil.ClientRectangle))
        fp.PropagerProfil(_Etab_Id, Appli.Self, structProfilPropager)

    End Sub

    Private Sub lnkPropagerPlageHoraire_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkPropagerPlageHoraire.Click

        Dim fh As New frmHoteSelect
        Dim fp As New frmPropager
        Dim r As Rectangle
        ' The capture spans both the rights grid and the recap grid, joined into one screen
        ' rectangle with Rectangle.Union.
        r = grdSelfDroitResto.RectangleToScreen(grdSelfDroitResto.ClientRectangle)
        r = Rectangle.Union(r, grdRecap.RectangleToScreen(grdRecap.ClientRectangle))
        fp.CaptureScreen(r)
        ' All three filters are switched off for the host picker.
        fh.FiltreFicheBloque = False
        fh.FiltreFicheCache = False
        fh.FiltreFicheSupprime = False

        If fh.ShowDialog = Windows.Forms.DialogResult.OK Then

            If fh.Valeur.Trim <> "" Then

                ' Valeur is a comma-separated host list, and its part count fills [NBHOTES]; for
                ' example "12,15,40" splits into 3 parts, giving "3".
                fp.Message = rmMessage.GetString("TS_HoteSelf.MsgBoxPropagerPlageHoraire").Replace("[NBHOTES]", fh.Valeur.Split(","c).Length.ToString)

                If fp.ShowDialog = Windows.Forms.DialogResult.Yes Then

                    ' Stored in a field because PropagerPlageHoraire is started through a
                    ' parameterless ThreadStart and cannot take the selection as an argument.
                    _HoteSelects = fh.Valeur

                    CType(ParentForm, FormTS).StartTraitement(New System.Threading.ThreadStart(AddressOf PropagerPlageHoraire), fMain.ProgressBar)

                End If

            End If

        End If

        ' The picker is disposed whatever the dialog outcome, including when it is cancelled or
        ' returns an empty list.
        fh.Dispose()
        fh = Nothing

    End Sub

    ''' <summary>
    ''' Attached only in edit mode (see ModifierClick) and removed on Valider and Annuler, so tariff
    ''' selections made outside editing run none of this.
    ''' </summary>
    Private Sub cboSelfTarif_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)

        clsTarif.SelectGridTarif(grdSelfTarif, CInt(cboSelfTarif.Value))
        'Forcer la validité de la contrainte a true si une valeur est saisie
        If cboSelfTarif.Text <> String.Empty Then
            ' A non-empty combo clears any earlier "tariff required" error set by ValiderClick.
            ErrorProvider.SetError(cboSelfTarif, String.Empty)
        End If

        ' When the Aide application is active, any tariff row whose amount after aid is negative
        ' is painted red; for example -2.50 turns red and 0 does not.
        If Variables.ListAppli(Appli.Aide).IsActivate Then

            For Each ur As UltraGridRow In grdSelfTarif.Rows

                ' The DBNull test comes first and AndAlso skips the comparison on null cells.
                If Not IsDBNull(ur.Cells("Mnt_ApresAide").Value) AndAlso ur.Cells("Mnt_ApresAide").Value < 0 Then
                    ur.Cells("Mnt_ApresAide").Appearance.BackColor = Color.Red
                End If

            Next

        End If

        'Forcer la couleur du tarif lu dans la base
        If cboSelfTarif.DisplayLayout.ActiveRow IsNot Nothing Then

            If Not IsDBNull(cboSelfTarif.DisplayLayout.ActiveRow.Cells("Tarif_Couleur").Value) Then

                ' Tarif_Couleur holds an ARGB integer. It is used for the disabled background as
                ' well, so the colour stays visible once the combo is no longer editable.
                cboSelfTarif.Appearance.BackColor = Color.FromArgb(CInt(cboSelfTarif.DisplayLayout.ActiveRow.Cells("Tarif_Couleur").Value))
                cboSelfTarif.Appearance.BackColorDisabled = Color.FromArgb(CInt(cboSelfTarif.DisplayLayout.ActiveRow.Cells("Tarif_Couleur").Value))


            End If

        End If
    End Sub


    Private Sub BoutonsSelfConfiguration_ModifierClick() Handles BoutonsSelfConfiguration.ModifierClick

        ' Runs before anything switches to edit mode, so the values it records reflect the state
        ' before editing; Valider and Annuler later read htOldValue.
        MemoValueControl()

        grdSelfDroitResto.ColonneSelect = "Selection"
        grdSelfDroitResto.ModeEdit = ModeEdit.modif


        ' Any sort on the rights band is dropped when editing starts.
        grdSelfDroitResto.Bands(0).SortedColumns.Clear()

        RaiseEvent ModeSaisieChanged(True)

        AddHandler cboSelfTarif.RowSelected, AddressOf cboSelfTarif_RowSelected


    End Sub

    ''' <summary>
    ''' Existing hosts must have a tariff. If the combo is empty, the error is shown as a tooltip at
    ''' the combo's centre, Cancel is set on the button bar, and nothing is saved.
    ''' </summary>
    Private Sub BoutonsSelfConfiguration_ValiderClick() Handles BoutonsSelfConfiguration.ValiderClick

        If _Hote_Mode <> Mode.[New] Then

            If cboSelfTarif.Value Is Nothing Then

                ErrorProvider.SetError(cboSelfTarif, rmMessage.GetString("TS_HoteSelf.erreur_tarifvide"))
                ToolTip.SetUltraToolTip(cboSelfTarif, New UltraToolTipInfo(ErrorProvider.GetError(cboSelfTarif), ToolTipImage.Error, "Erreur de saisie", DefaultableBoolean.True))
                ' The centre is computed in grpTarif coordinates, then converted to screen
                ' coordinates; for Left 100 and Width 150 the X is 100 + 75 = 175 inside the
                ' group.
                ToolTip.ShowToolTip(cboSelfTarif, grpTarif.PointToScreen(New Point(CInt(cboSelfTarif.Left + cboSelfTarif.Width / 2), CInt(cboSelfTarif.Top + cboSelfTarif.Height / 2))))
                BoutonsSelfConfiguration.Cancel = True
                Exit Sub

            End If

            ' A new host skips the tariff check and this update.
            clsTarif.UpdateTarif(CInt(cboSelfTarif.Value))

        End If

        ToolTip.SetUltraToolTip(cboSelfTarif, Nothing)
        ErrorProvider.SetError(cboSelfTarif, String.Empty)

        ' Order: leave grid edit mode, save profiles, save rights, log the event, then compare
        ' with the recorded values before reloading.
        grdSelfDroitResto.ModeEdit = ModeEdit.aucun

        UpdateProfilSelf()


        UpdateHoteDroitResto()

        InsertEventFiche()

        ' A recalculation is offered only when the tariff text or the forfait module value differs
        ' from what was recorded when editing began.
        If cboSelfTarif.Text.Trim <> htOldValue("cboSelfTarif") OrElse HoteProfilForfaitModule() <> htOldValue("HoteProfilForfaitModule") Then
            ProposerRecalculerPassageModeTarif(False, False)
        End If

        grdSelfDroitResto.ColonneSelect = ""

        RaiseEvent ModeSaisieChanged(False)
        RaiseEvent ConfigSelfChanged()

        ' Reloads the configuration so the display shows the saved state before the RowSelected
        ' handler is detached.
        ChargeSelf()

        RemoveHandler cboSelfTarif.RowSelected, AddressOf cboSelfTarif_RowSelected

    End Sub

    Private Sub BoutonsSelfConfiguration_AnnulerClick() Handles BoutonsSelfConfiguration.AnnulerClick

        ' For an existing host with no tariff, the Cancel expression is True on this path, so
        ' cancel is refused and no values are restored.
        If _Hote_Mode <> Mode.[New] AndAlso cboSelfTarif.Text = "" Then

            BoutonsSelfConfiguration.Cancel = cboSelfTarif.Text = ""

            Exit Sub

        End If

        ToolTip.SetUltraToolTip(cboSelfTarif, Nothing)
        ErrorProvider.SetError(cboSelfTarif, String.Empty)

        For Each ur As UltraGridRow In grdSelfDroitResto.Rows

            ' Restores each row's Selection from htOldValue under the key "id" plus the rights id;
            ' for example DroitResto_Id 7 reads "id7".
            ur.Cells("Selection").Value = htOldValue("id" & ur.Cells("DroitResto_Id").Value)

        Next

        ' Rights may already have been saved by CellChange during editing, so the restored
        ' selection is written back again here.
        UpdateHoteDroitResto()

        grdSelfDroitResto.ColonneSelect = ""
        grdSelfDroitResto.ModeEdit = ModeEdit.aucun

        RaiseEvent ModeSaisieChanged(False)
        RaiseEvent ConfigSelfChanged()

        ChargeSelf()


        RemoveHandler cboSelfTarif.RowSelected, AddressOf cboSelfTarif_RowSelected

    End Sub

    ''' <summary>
    ''' Changing the week reloads both the rights grid and the recap grid for that week.
    ''' </summary>
    Private Sub cboSemaine_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSemaine.ValueChanged

        clsDroitResto.SelectListeDroitResto(grdSelfDroitResto, grdRecap, Appli.Self, CInt(cboSemaine.Value))

    End Sub

    Private Sub grdRecap_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles grdRecap.BeforeSortChange
        ' Sorting is disabled on the recap grid.
        e.Cancel = True
    End Sub

    Private Sub cmdAccesPermis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccesPermis.Click
        ' Opens the access-permission dialog modally for this host, passing the establishment,
        ' host id, Elecom value and Pass card.
        Dim frm As New frmAccesPermis

        frm.Etab_Id = _Etab_Id
        frm.Appli_Id = Appli.Self
        frm.Hote_Id = _Hote_Id
        frm.Hote_Elecom = _Hote_EleCom
        frm.Carte_Pass = _Carte_Pass
        frm.ShowDialog()

    End Sub

    Private Sub cmdVisualiserRecap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisualiserRecap.Click

        Dim DroitResto_Id As String = ""

        ' Builds a comma-separated id list from rows that are both selected and in service; for
        ' example ids 3 and 8 give "3, 8".
        For Each ur As UltraGridRow In grdSelfDroitResto.Rows

            If ur.Cells("Selection").Value AndAlso ur.Cells("DroitResto_En_Service").Value Then

                If DroitResto_Id.Length > 0 Then
                    DroitResto_Id &= ", "
                End If

                DroitResto_Id &= ur.Cells("DroitResto_Id").Value


            End If

        Next

        ' With no qualifying row, no grid dialog is opened.
        If DroitResto_Id.Length > 0 Then

            Dim fPHGS As New frmPlageHoraireGrilleSelf(DroitResto_Id)

            fPHGS.ShowDialog(Me)

        End If

    End Sub

#Region "Historique Self"

    ''' <summary>
    ''' Any change of the history period reloads the history grid.
    ''' </summary>
    Private Sub dtSelfHisto_ValueChanged()

        SelectSelfHistorique()

    End Sub

    ''' <summary>
    ''' For an existing host, the account link is checked first; an error shows a message, cancels
    ''' the button, and opens no dialog.
    ''' </summary>
    Private Sub BoutonsSelfHistorique_AjouterClick() Handles BoutonsSelfHistorique.AjouterClick

        If _Hote_Mode <> Mode.[New] Then

            If VerifConfig.VerifLiaisonCompte() = VerifConfig.Result.erreur Then

                MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxLiaisonCompteHS"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                BoutonsSelfHistorique.Cancel = True

                Exit Sub

            End If

        End If


        Dim fSP As New frmHotePassage

        fSP.Hote_Id = _Hote_Id
        fSP.Hote_Mode = _Hote_Mode
        fSP.Appli_Id = Appli.Self
        fSP.Etab_Id = _Etab_Id
        fSP.SelectHoteVisible = False

        If grdSelfHistorique.ActiveRow IsNot Nothing Then

            ' The dialog date defaults to the Jour of the active history row, when a row is
            ' active.
            fSP.Date_Action = CDate(grdSelfHistorique.ActiveRow.Cells("Jour").Value)

        End If

        ' Cancel is set before the dialog opens, so the button bar never adds anything itself;
        ' InsertSelfPassage below does the insert.
        BoutonsSelfHistorique.Cancel = True

        If fSP.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' A date later than now needs an explicit Yes; No or Cancel abandons the insert.
            If fSP.Date_Action.Date > Now Then
                If MessageBox.Show("ATTENTION !!" & vbCrLf & vbCrLf & _
                                   "Le passage Self que vous voulez ajouter se trouve sur une date future (" & fSP.Date_Action.Date.ToString("dddd dd/MM/yyyy") & ")." & vbCrLf & vbCrLf & _
                                   "Etes-vous sûr de cette date ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            InsertSelfPassage(fSP.Date_Action, fSP.Usage, fSP.Borne, fSP.Tarif_Id, fSP.Montant, fSP.Nombre, fSP.Detail, fSP.Aide)

            ' Resetting the Aides tab flag makes the next selection of that tab reload it through
            ' ChargeSelf.
            tabSelf.Tabs("Aides").Tag = False

            ' Widens the period so the new passage is visible; for a March period and a 15
            ' February passage, DateDebut becomes 15 February. The change raises ValueChanged,
            ' which reloads the history.
            If fSP.Date_Action < dtSelfHisto.DateDebut Then

                dtSelfHisto.DateDebut = fSP.Date_Action

            ElseIf fSP.Date_Action > dtSelfHisto.DateFin Then

                dtSelfHisto.DateFin = fSP.Date_Action

            End If

            fMain.RefreshHote()

        End If

    End Sub

    Private Sub BoutonsSelfHistorique_SupprimerClick() Handles BoutonsSelfHistorique.SupprimerClick

        ' With nothing selected, a prompt asks the user to select passages.
        If grdSelfHistorique.Selected.Rows.Count > 0 Then

            Dim strMsg As String

            If grdSelfHistorique.Selected.Rows.Count = 1 Then

                ' Band 0 rows are day groups. A single day whose Total_Jour is 0 has nothing to
                ' delete and exits without a message.
                If grdSelfHistorique.Selected.Rows(0).Band.Index = 0 Then

                    If grdSelfHistorique.Selected.Rows(0).Cells("Total_Jour").Value = 0 Then

                        Exit Sub

                    End If

                    strMsg = rmMessage.GetString("TS_HoteSelf.MsgBoxSupprNSelfPassageJour")
                    strMsg &= grdSelfHistorique.Selected.Rows(0).Cells("Jour").Text & " ?"

                Else

                    strMsg = rmMessage.GetString("TS_HoteSelf.MsgBoxSuppr1SelfPassage")
                    strMsg &= grdSelfHistorique.Selected.Rows(0).Cells("Jour").Text & " ?"

                End If

            Else

                ' With several rows selected, the first selected row's band chooses the message,
                ' and [NBSELF] becomes the selection count.
                If grdSelfHistorique.Selected.Rows(0).Band.Index = 0 Then

                    strMsg = rmMessage.GetString("TS_HoteSelf.MsgBoxSupprSelfPassage")

                    strMsg = strMsg.Replace("[NBSELF]", grdSelfHistorique.Selected.Rows.Count.ToString)

                Else

                    strMsg = rmMessage.GetString("TS_HoteSelf.MsgBoxSupprNSelfPassage")

                    strMsg = strMsg.Replace("[NBSELF]", grdSelfHistorique.Selected.Rows.Count.ToString)

                End If

            End If

            If MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then

                ' Deletion happens only if IsSelfPassageSupprimable allows it; otherwise the
                ' message keyed on invoicing is shown and nothing is deleted.
                If IsSelfPassageSupprimable() Then
                    DeleteSelfPassage()

                    tabSelf.Tabs("Aides").Tag = False
                Else
                    MessageBox.Show(rmMessage.GetString("frmSelf.MsgBoxSupprSelfPassageImpossibleFacture"), Application.ProductName, MessageBoxButtons.OK)
                End If

            End If

        Else

            MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxSelectSelfPassage"), Application.ProductName, MessageBoxButtons.OK)

        End If

    End Sub

    Private Sub chkPassageValide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPassageRefuse.CheckedChanged, chkPassageValide.CheckedChanged

        ' Both filter boxes reload the history, but only once a host is loaded; -1 skips it.
        If _Hote_Id <> -1 Then

            SelectSelfHistorique()

        End If

    End Sub

    Private Sub grdSelfHistorique_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdSelfHistorique.InitializeRow

        Try

            Dim ibGroupJour As Boolean

            ' Only band 0 rows that have both Total_Jour and Anomalie columns are treated as day
            ' groups.
            If e.Row.Band.Index = 0 AndAlso _
               e.Row.Band.Columns.Exists("Total_Jour") AndAlso _
               e.Row.Band.Columns.Exists("Anomalie") Then
                ibGroupJour = True
            Else
                ibGroupJour = False
            End If

            ' A day group with an anomaly gets a salmon day total. Any exception is swallowed, so
            ' row initialisation never fails because of this colouring.
            If ibGroupJour AndAlso e.Row.Cells("Anomalie").Value Then

                e.Row.Cells("Total_Jour").Appearance.BackColor = Color.Salmon

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub grdSelfHistorique_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grdSelfHistorique.BeforeRowExpanded

        ' FormatAnomalie runs only the first time a row is expanded; the "Vu" tag makes later
        ' expansions skip it.
        If e.Row.Tag Is Nothing Then

            FormatAnomalie(e.Row)

            e.Row.Tag = "Vu"

        End If

    End Sub

    Private Sub cmdRecalculPassage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecalculPassage.Click

        ' The host is refreshed only when ProposerRecalculerPassageModeTarif returns True.
        If ProposerRecalculerPassageModeTarif(False, True) Then

            fMain.RefreshHote()

        End If

    End Sub

#End Region

#End Region

#End Region

End Class
