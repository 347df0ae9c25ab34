' Event handlers for the host record form: keys, combos, action buttons, record navigation, tabs
' and group boxes. A position change on NavBarHote sets _Hote_Id and reloads the record and its
' current tab. Add and modify set HoteModeEdit and enable the input controls. Validate saves the
' record, applies any TarifsAppliques collected from a frmTarifApplique dialog, and compares the
' edited fields with htOldValue to decide on follow-up steps. It then clears both TarifsAppliques
' and htOldValue, and cancel also reloads the record, so every edit cycle starts from empty state.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.ClientWinSock
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSResto
Imports VELRELIA.TSCompta
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Autorisation
Imports VELRELIA.Global.Data

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "       ************ EVENEMENTS Form ************"
    ''' <summary>
    ''' On form close, saves the last tool chosen on each drop-down button in pnlBoutons under the
    ''' button's name, so it can be restored next time. A ButtonTool tag saves its Key; any other
    ''' tag object saves its Name, read late-bound. Any exception is shown in a message box instead
    ''' of stopping the close.
    ''' </summary>
    Private Sub frmHote_Ferme() Handles MyBase.Ferme
        Try
            Dim ctrl As Control
            For Each ctrl In pnlBoutons.Controls
                If TypeOf ctrl Is Infragistics.Win.Misc.UltraDropDownButton AndAlso _
                    Not (ctrl.Tag Is Nothing) Then
                    If TypeOf ctrl.Tag Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                        ConfigTS.SetValue(ctrl.Name, DirectCast(ctrl.Tag, Infragistics.Win.UltraWinToolbars.ButtonTool).Key)
                    Else
                        ConfigTS.SetValue(ctrl.Name, ctrl.Tag.Name)
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts apply only outside entry mode, so keys typed while editing reach the
    ''' controls.
    ''' </summary>
    Private Sub frmHote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If Not ModeSaisie Then
            Select Case e.KeyCode

                Case Keys.End : AtteindreLast()
                Case Keys.Home : AtteindreFirst()

                Case Keys.PageUp : AtteindreNext()
                Case Keys.PageDown : AtteindrePrevious()


                Case Keys.Subtract : txtCarte_Precedent()
                Case Keys.Add : txtCarte_Suivant()

                ' In these cases e.Control (a Boolean) is bitwise-Anded with the key. With Ctrl
                ' held, True (-1) keeps Keys.F or Keys.F8 unchanged, so the case matches. Without
                ' Ctrl, the result is 0 and matches no pressed key.
                Case Keys.F And e.Control : Rechercher(TriHote.Division)
                Case Keys.F8 And e.Control : cmdEncaisser_Click(cmdEncaisser, Nothing)

            End Select
        End If

    End Sub

    ''' <summary>
    ''' The current id is read before InitHote runs, so SelectListeHote receives the host that was
    ''' shown before the filter changed and can reselect it in the refreshed list.
    ''' </summary>
    Private Sub cboFiltreEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFiltreEtab.RowSelected

        If Not cboFiltreEtab.SelectedRow Is Nothing Then

            Dim hote_OldID As Integer = _Hote_Id

            InitHote()
            SelectListeHote(hote_OldID, True)

        End If

    End Sub

    ''' <summary>
    ''' Reloads the list in the new sort order while keeping the current host selected.
    ''' </summary>
    Private Sub cboTri_TriChanged()
        SelectListeHote(_Hote_Id, True)
    End Sub

    Private Sub cmdLister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLister.Click
        Lister()
    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        InitDivision()
    End Sub

    ''' <summary>
    ''' Opens the tariff dialog only when the new mode is not "whole collectivity". That happens
    ''' when the saved mode was whole collectivity, or when adding a host, and the text differs from
    ''' the stored value. The collected tariffs wait in TarifsAppliques until validation calls
    ''' MajTarifs.
    ''' </summary>
    Private Sub cboMode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.ValueChanged

        If cboMode.Value <> Mode.TouteCollectivite Then

            If htOldValue("cboMode") = Mode.TouteCollectivite.ToString _
                OrElse HoteModeEdit = ControlsLook.ModeEdit.Ajout Then
                'cas 1:  si la valeur de Mode de l'hôte enregistré était en "Toute Collectivité" donc qu'il avait une grille des tarifs sur toute la collectivité
                'cas 2:  si on est en mode Ajout 

                If htOldValue("cboMode") <> cboMode.Text.Trim Then
                    '2 cas ,
                    ' 1er cas : si vous changez de la valeur initial  "Toute Collectivité"
                    ' 2éme cas : si vous revenez à la valeur initial  "Toute Collectivité" alors que affichage grille tarif n'a pas était fait au préalable
                    Dim ftarif As New frmTarifApplique
                    ftarif.Etab_Id = cboEtab.Value
                    ftarif.Hote_Id = _Hote_Id
                    ftarif.Hote_Mode = cboMode.Value
                    ftarif.Regime_Id = cboRegime.Value
                    ftarif.ShowDialog()
                    TarifsAppliques = ftarif.Tarifs
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Keeps the Self control's mode in step with the combo; the control may not exist yet, hence
    ''' the check.
    ''' </summary>
    Private Sub cboMode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboMode.RowSelected

        If Not ctrlHoteSelf Is Nothing Then
            ctrlHoteSelf.Hote_Mode = CType(cboMode.Value, Mode)
        End If

    End Sub

    ''' <summary>
    ''' Card navigation, also bound to the minus and plus keys in the KeyDown handler.
    ''' </summary>
    Private Sub txtCarte_Precedent() Handles txtCarte.Precedent
        NavBarHote.DeplaceByCarte(TS_NavBar.Sens.Precedent)
    End Sub

    Private Sub txtCarte_Suivant() Handles txtCarte.Suivant
        NavBarHote.DeplaceByCarte(TS_NavBar.Sens.Suivant)
    End Sub

    ''' <summary>
    ''' The card field is disabled outside edit mode, so a double-click there opens a search by card
    ''' only while browsing.
    ''' </summary>
    Private Sub txtCarte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCarte.DoubleClick
        If txtCarte.Enabled = False Then
            cmdModifierHote.BackColor = Me.BackColor
            Rechercher(TriHote.Carte)
        End If
    End Sub

    ''' <summary>
    ''' Resets the modify button's colour to the form's colour before opening a search by division.
    ''' </summary>
    Private Sub grpFiche_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpFiche.DoubleClick
        cmdModifierHote.BackColor = Me.BackColor
        Rechercher(TriHote.Division)
    End Sub

    ''' <summary>
    ''' The link is shown by the modify handler only for users with total access to right 55 on an
    ''' unblocked record. Tariffs are replaced only when the dialog returns OK.
    ''' </summary>
    Private Sub lnkModifTarif_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkModifTarif.LinkClicked

        Dim ftarif As New frmTarifApplique
        ftarif.Etab_Id = cboEtab.Value
        ftarif.Hote_Id = _Hote_Id
        ftarif.Hote_Mode = cboMode.Value
        ftarif.Regime_Id = cboRegime.Value

        ' When the host has no modifiable tariff, an information message is shown instead of the
        ' dialog.
        If ftarif.HasTarifModifiable Then
            If ftarif.ShowDialog = Windows.Forms.DialogResult.OK Then
                TarifsAppliques = ftarif.Tarifs
            End If
        Else
            MessageBox.Show("Il n'est pas nécessaire de définir de tarif pour cet hôte.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

#End Region

#Region "       ************ EVENEMENTS BOUTONS ************"

    ''' <summary>
    ''' MyButtonClick acts as a gate; when it returns False, the click does nothing.
    ''' </summary>
    Private Sub cmdAjouterHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjouterHote.Click

        If Not MyButtonClick(sender) Then Exit Sub

        ' HoteModeEdit is set before InitHote and ValideControlHote, so validation later knows to
        ' insert rather than update.
        HoteModeEdit = ControlsLook.ModeEdit.Ajout

        tabHote.Tabs("Identite").Selected = True
        tabGeneral.Tabs("General").Selected = True
        lblDerniereFiche.Visible = True

        ' A new record has no creation or last-modified dates yet, so these labels stay hidden
        ' until validate or cancel shows them again.
        lblTitreCreation.Visible = False : lblCreation.Visible = False
        lblTitreLastModif.Visible = False : lblLastModif.Visible = False


        InitHote()
        ValideControlHote(True)

        txtEleNom.Focus()

    End Sub

    Private Sub cmdModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModifierHote.Click

        If Not MyButtonClick(sender) Then Exit Sub

        HoteModeEdit = ControlsLook.ModeEdit.Modification

        tabHote.Tabs("Identite").Selected = True
        tabGeneral.Tabs("General").Selected = True

        ' Tariffs can be edited only by users with total access to right 55, and never on a
        ' blocked record.
        lnkModifTarif.Visible = Autorisation.TypeAcces(Droit.Droit_55_Resp_Etab_Change_Tarifs) = VELRELIA.Global.TypeAcces.Acces_Total AndAlso _
                                Not chkFicheBloque.Checked

        ValideControlHote(True)

        txtCarte.Focus()

        ' MemoValueControl runs after the controls are enabled and focused, just before the user
        ' starts editing.
        MemoValueControl()

    End Sub
    
    Private Sub cmdSupprimerHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSupprimerHote.Click

        If Not MyButtonClick(sender) Then Exit Sub

        ' comp starts empty, is passed to GetTypeSuppression, and its text is appended to the
        ' refusal message.
        Dim tsupression As Data.TypeSuppression
        Dim message As String
        Dim comp As String = ""

        tsupression = Data.GetTypeSuppression(_Hote_Id, comp)

        ' When deletion is impossible, the user gets the reason plus workarounds instead of a
        ' confirmation.
        If tsupression = Data.TypeSuppression.Impossible Then

            message = rmMessage.GetString(Me.Name & ".MsgBoxHoteNonSupprimable")

            ' AFFICHAGE INFORMATIONS CONCERNANT L'IMPOSSIBILITE DE SUPPRESSION
            message &= comp & vbCrLf & vbCrLf
            ' ASTUCE
            message &= "Astuces :" & vbCrLf
            message &= "  - Pour ne plus ""voir"" cette fiche, vous pouvez changer la division par une division sortante." & vbCrLf
            message &= "  - Dans le menu Outils / Options / Affichage, désactiver l'affichage des divisions sortantes." & vbCrLf
            message &= "  - Vous pouvez également, cacher la fiche dans l'onglet Général / Organiser / Cacher la fiche." & vbCrLf

            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else

            message = rmMessage.GetString(Me.Name & ".MsgBoxSupprHote")

            ' A definitive deletion uses its own warning text; the type is passed on so DeleteHote
            ' can act accordingly.
            If tsupression = Data.TypeSuppression.Definitive Then
                message = rmMessage.GetString(Me.Name & ".MsgBoxSupprHoteDefinitive")
            End If

            ' Button2 (No) is the default button, so pressing Enter does not delete the record.
            If MessageBox.Show(message, _
                Application.ProductName, _
                MessageBoxButtons.YesNo, _
                MessageBoxIcon.Warning, _
                MessageBoxDefaultButton.Button2 _
                ) = Windows.Forms.DialogResult.Yes Then

                DeleteHote(tsupression)

            End If

        End If

    End Sub

    Private Sub cmdValiderHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValiderHote.Click

        ' Nothing is saved or reset unless the entry passes IsSaisieValideHote.
        If Not IsSaisieValideHote() Then Exit Sub

        Dim dejaTabSelf As Boolean = False
        Dim profilAffiche As Boolean

        ' Adding inserts the record and sets dejaTabSelf, which triggers the Self follow-ups
        ' below. Modifying updates the record and writes an event. Any other mode saves nothing
        ' but still runs the steps that follow.
        If HoteModeEdit = ControlsLook.ModeEdit.Ajout Then
            InsertHote() : dejaTabSelf = True
        ElseIf HoteModeEdit = ControlsLook.ModeEdit.Modification Then
            UpdateHote() : WriteEvent()
        End If

        MajTarifs()

        AffichSoldeSelf()

        ' Mode 0 means neither add nor modify, which ends editing.
        HoteModeEdit = 0

        lblDerniereFiche.Visible = False
        lnkModifTarif.Visible = False
        lblTitreCreation.Visible = True : lblCreation.Visible = True
        lblTitreLastModif.Visible = True : lblLastModif.Visible = True

        'gestion de l'affichage lier à la mise a jour de la grille des tarifs
        Dim Tarifmaj = TarifsAppliques Is Nothing = False
        ' Tarifmaj was captured just above, before this reset, so the retroactive check further
        ' down still knows whether tariffs were applied.
        TarifsAppliques = Nothing

        ValideControlHote(False)


        ' If the name or first name changed, or a host was added, every open payment window is
        ' closed. MdiChildren returns an array, so closing forms inside the loop does not disturb
        ' it.
        If txtEleNom.Text.Trim <> htOldValue("txtEleNom") OrElse _
        txtElePre.Text.Trim <> htOldValue("txtElePre") OrElse _
        dejaTabSelf Then

            For Each fenf As Form In fMain.MdiChildren
                If TypeOf fenf Is frmEncaiss Then
                    'Rafraichir la fiche encaissement
                    fenf.Close() : fenf.Dispose() : fenf = Nothing
                End If
            Next

        End If

        ' A quality change, or a new host, leads the user to the Self profile. A new host gets a
        ' reminder only. Otherwise the user may drop the host's individual access grids, which
        ' falls back to the new quality's default grid and reloads the Self tab, and then gets a
        ' reminder.
        If Not (cboRegime.Text.Trim = htOldValue("cboRegime")) OrElse dejaTabSelf Then

            If Not profilAffiche Then
                tabHote.Tabs("Self").Selected = True
                ctrlHoteSelf.AfficheProfil(False)

            End If

            If dejaTabSelf Then
                MessageBox.Show("Vous venez d'ajouter un hôte, pensez à" & vbCrLf & "configurer ses droits aux repas du Self", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                If HasHoteDroitResto(_Hote_Id) Then

                    If MessageBox.Show("Voulez-vous supprimer les grilles d'accès individuelles de cet hôte pour repartir sur la grilles d'accès par défaut liée à cette nouvelle qualité ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        DeleteHoteDroitResto(_Hote_Id)
                        ChargeTabPageSelf()
                        ctrlHoteSelf.ChargeSelf()
                    End If

                End If

                MessageBox.Show("Vous avez changé de qualité, pensez à" & vbCrLf & "configurer les droits aux repas du Self", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        End If

        ' Retroactive recalculation of Self passages runs when any of three things holds. One: the
        ' mode text changed. Two: tariffs were applied. Three: the quality changed, the
        ' collectivity differentiates pupils by commune, and the host is not a commensal. For
        ' example, a pupil whose quality changes under that specificity triggers it. A commensal
        ' with the same change does not, unless the mode changed or tariffs were applied. New
        ' hosts are skipped.
        If (cboMode.Text.Trim <> htOldValue("cboMode")) OrElse _
            ((cboRegime.Text.Trim <> htOldValue("cboRegime")) AndAlso _
             Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.Differencier_Eleves_Communes) AndAlso _
             _Hote_EleCom <> TypeHote.Commensal) _
            OrElse (Tarifmaj = True) Then
            ' le changement de qualité peut avoir un impacte si lie a des tarifs
            ' le changement de mode si sur toute la collectivité qui a vocation de ce lie a une grille de tarif


            If Not dejaTabSelf Then
                If Not profilAffiche Then
                    tabHote.Tabs("Self").Selected = True
                    ctrlHoteSelf.AfficheProfil(False)
                End If

                GererRetroactifSurPassagesSelf(False)

            End If


        End If

        ' Clears the snapshot of the original values, so the next edit compares against fresh
        ' values.
        htOldValue.Clear()

    End Sub

    ''' <summary>
    ''' Cancelling a modification returns to the same host. Cancelling an add passes id 0, because
    ''' the new host was never saved.
    ''' </summary>
    Private Sub cmdAnnulerHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulerHote.Click

        Dim HoteID As Integer

        If HoteModeEdit = ControlsLook.ModeEdit.Modification Then
            HoteID = _Hote_Id
        Else
            HoteID = 0
        End If

        HoteModeEdit = 0

        lblDerniereFiche.Visible = False
        lnkModifTarif.Visible = False
        lblTitreCreation.Visible = True : lblCreation.Visible = True
        lblTitreLastModif.Visible = True : lblLastModif.Visible = True

        SelectListeHote(HoteID, False)
        ' Drops tariffs gathered during the cancelled edit, so a later validation cannot apply
        ' them.
        TarifsAppliques = Nothing

        ValideControlHote(False)
        ResetToolTipError()
        ' DoEvents lets pending repaints and messages run before the empty-list check.
        Application.DoEvents()


        If NavBarHote.RecordCount = 0 Then
            ' SI IL N'EXISTE AUCUNE FICHE à AFFICHER 
            ' Ré-Initialise la fiche Hote. Car la fiche éditée est une nouvelle fiche 

            ' RE INITIALISE LA FICHE HOTE
            InitHote()

            ' REDIRIGE L'UTILISATEUR VERS 'ONGLET UNIQUEMENT OU IL PEUT AGIR
            tabHote.SelectedTab = tabHote.Tabs("Identite")

            Dim t As Infragistics.Win.UltraWinTabControl.UltraTab
            ' désactive les onglets
            For Each t In tabHote.Tabs
                ' Only the selected Identite tab stays enabled; all the others are disabled.
                If Not t.Selected Then t.Enabled = False
            Next

            ' désactive les boutons OBJECTS
            xgrpControlBarre.Enabled = False
            cmdModifierHote.Visible = False
            cmdSupprimerHote.Visible = False


            ' CASTAGE POUR REINITIALISER CBO ETAB EN PREMIER AFFICHAGE
            If cboFiltreEtab.Value <> 0 Then
                cboEtab.Value = cboFiltreEtab.Value
            End If

        End If


        ' The snapshot from the cancelled edit is discarded so it cannot affect the next
        ' validation.
        htOldValue.Clear()

        ' Chargement De Secours, pour restaurer dans l'état d'avant le "intouchable" !!!
        NavBarHote_PositionChanged()

    End Sub

    Private Sub cmdRechercher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRechercher.Click
        If Not MyButtonClick(sender) Then Exit Sub
        Rechercher(TriHote.Division)
    End Sub

    ''' <summary>
    ''' The account depends on the host type: pupil, commensal or employee. Any other type does
    ''' nothing. Ctrl+F8 also calls this handler, passing the button as sender and Nothing as the
    ''' event args.
    ''' </summary>
    Private Sub cmdEncaisser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEncaisser.Click
        If Not MyButtonClick(sender) Then Exit Sub
        Select Case _Hote_EleCom
            Case TypeHote.Eleve
                fMain.Encaiss(_Hote_Id, cboFiltreEtab.Value, CompteAffecte.EleveGira)
            Case TypeHote.Commensal
                fMain.Encaiss(_Hote_Id, cboFiltreEtab.Value, CompteAffecte.ComGira)
            Case TypeHote.Employe
                fMain.Encaiss(_Hote_Id, cboFiltreEtab.Value, CompteAffecte.EmpGira)
        End Select
    End Sub

    Private Sub cmdHistoSelf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoSelf.Click
        If Not MyButtonClick(sender) Then Exit Sub
        tabHote.Tabs("Self").Selected = True
        ctrlHoteSelf.tabSelf.Tabs("Historique").Selected = True
    End Sub

    Private Sub cmdEvenement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEvenement.Click
        If Not MyButtonClick(sender) Then Exit Sub
        tabHote.Tabs("Identite").Selected = True
        tabGeneral.Tabs("Evenement").Selected = True
    End Sub

    ''' <summary>
    ''' Opens the opposition page and starts adding an opposition straight away.
    ''' </summary>
    Private Sub cmdOpposition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpposition.Click
        If Not MyButtonClick(sender) Then Exit Sub
        tabHote.Tabs("Configuration").Selected = True
        tabConfiguration.Tabs("Opposition").Selected = True
        BoutonsOpposition.PerformAjouterClick()
    End Sub

    Private Sub cmdCarteOubliee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCarteOubliee.Click
        If Not MyButtonClick(sender) Then Exit Sub
        tabHote.Tabs("Identite").Selected = True
        tabGeneral.Tabs("CarteOubliee").Selected = True
    End Sub

    ''' <summary>
    ''' Handles the print button's click by opening the tariff dialog. On OK, it applies the tariffs
    ''' at once with MajTarifs and runs the retroactive recalculation when tariffs were returned. It
    ''' then clears TarifsAppliques so validation does not apply them again.
    ''' </summary>
    Private Sub cmdImprimerHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerHote.Click

        Dim profilAffiche As Boolean

        If Not MyButtonClick(sender) Then Exit Sub

        Dim ftarif As New frmTarifApplique
        ftarif.Etab_Id = cboEtab.Value
        ftarif.Hote_Id = _Hote_Id
        ftarif.Hote_Mode = cboMode.Value
        ftarif.Regime_Id = cboRegime.Value

        If ftarif.HasTarifModifiable Then

            If ftarif.ShowDialog = Windows.Forms.DialogResult.OK Then
                TarifsAppliques = ftarif.Tarifs
                MajTarifs()

                ' Refresh repaints the form before the Self tab is selected and its profile shown.
                Me.Refresh()

                If Not TarifsAppliques Is Nothing Then

                    ' On ne met pas à jour la date de passage système
                    If Not profilAffiche Then
                        tabHote.Tabs("Self").Selected = True

                        ctrlHoteSelf.AfficheProfil(False)
                    End If

                    GererRetroactifSurPassagesSelf(False)

                End If

                TarifsAppliques = Nothing
            End If
        Else
            MessageBox.Show("Il n'est pas nécessaire de définir de tarif pour cet hôte.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

#End Region

#Region "       ************ EVENEMENTS NAVIGATION ************"

    ''' <summary>
    ''' Runs on every record move and is also called directly by cancel. ResetTab runs first. Then
    ''' the new id is pushed to the identity and mail controls before SelectHote loads the record,
    ''' and only after that are the current tab and the meal balance loaded.
    ''' </summary>
    Private Sub NavBarHote_PositionChanged() Handles NavBarHote.PositionChanged

        ResetTab()
        _Hote_Id = NavBarHote.GetValue("Hote_Id")
        ctrlHoteIdentite.Hote_Id = _Hote_Id
        ctrlHoteMail.Hote_Id = _Hote_Id
        SelectHote()
        SelectDerniereFiche()

        ChargeTabHote()

        AffichSoldeSelf()

    End Sub

#End Region

#Region "       ************ EVENEMENTS TABCONTROL_HOTE ************"

    ''' <summary>
    ''' Cancels the four tab actions that scroll the tab strip or jump to its first or last
    ''' scrollable tab; all other tab actions proceed.
    ''' </summary>
    Private Sub tabHote_PerformingAction(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.PerformingActionEventArgs) Handles tabHote.PerformingAction
        If e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowPreviousPageOfScrollRegion _
        Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowNextPageOfScrollRegion _
        Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.SelectFirstScrollableTab _
        Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.SelectLastScrollableTab Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' A tab's Tag works as a "loaded" flag. ChargeTabHote runs when the Tag is Nothing or False,
    ''' and never while no host is selected (_Hote_Id 0).
    ''' </summary>
    Private Sub tabHote_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabHote.SelectedTabChanged

        If _Hote_Id = 0 Then Exit Sub

        If tabHote.SelectedTab.Tag Is Nothing _
            OrElse Not tabHote.SelectedTab.Tag Then
            ChargeTabHote()
        End If

    End Sub

#End Region

#Region "       ************ EVENEMENTS EXPANDABLEGROUPBOX ************"

    ''' <summary>
    ''' Saves whether the control bar is expanded so the setting persists across sessions.
    ''' </summary>
    Private Sub xgrpControlBarre_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ConfigTS.SetValue("bControlBarre", Me.xgrpControlBarre.Expanded)
    End Sub

    ''' <summary>
    ''' Saves the expanded state, then refreshes the balance display to match.
    ''' </summary>
    Private Sub xgrpSoldeRepas_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ConfigTS.SetValue("bSoldeRepasExpanded", Me.xgrpSoldeRepas.Expanded)
        AffichSoldeSelf()
    End Sub

#End Region

    ''' <summary>
    ''' Draws a loading message at a fixed position on each listed tab page whenever the page
    ''' repaints.
    ''' </summary>
    Private Sub tabPage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tabPageSelf.Paint, _
     tabPageReservation.Paint, _
     tabPageRetards.Paint, _
     tabPageAcces.Paint, _
     tabPageCle.Paint, _
     tabPagePhotocopie.Paint, _
     tabPageCafeteria.Paint, _
     tabPageExtraitCompte.Paint, _
     tabPageSituationCompte.Paint, _
     tabPageDocument.Paint, _
     tabPageBail.Paint, _
     tabPageArticleAVendre.Paint

        Dim graphic As Graphics = e.Graphics
        graphic.DrawString("Chargement en cours ...", New Font("Verdana", 10), System.Drawing.Brushes.Black, 211, 222)

    End Sub

    ''' <summary>
    ''' Outside entry mode, a double-click on the Self balance jumps to the account situation page.
    ''' </summary>
    Private Sub lblSoldeSelf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSoldeSelf.DoubleClick

        If Not ModeSaisie Then
            tabHote.Tabs("Identite").Selected = True
            tabGeneral.Tabs("SituationCompte").Selected = True
        End If

    End Sub
    
End Class
