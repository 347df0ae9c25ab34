' Drives the reservation tabs of the form: history, printing, current reservations and the
' configuration of standard reservations. Tabs load lazily: each tab's Tag records whether it is
' loaded, the tab-change handler loads it only when that Tag is not True, and ResetTab clears
' every other tab's Tag so they reload the next time they are shown. Long jobs such as the history
' selection, multiple reservations and printing run through StartTraitement with a progress bar
' and test TraitementAnnule between stages. Configuration edits follow the BoutonsReserv toolbar:
' Ajouter or Modifier put the grid in an edit mode, Valider checks and writes, then reloads the
' establishment data and resets the tabs, and Annuler reloads from the database.
Imports VELRELIA.Global
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Edition
Imports System.Runtime.InteropServices


Partial Public Class frmReserv
    Inherits VELRELIA.Forms.FormTS

    '---------------------------------------------------------------'
    '                       DECLARATIONS                          '
    '---------------------------------------------------------------'

#Region " Gestion Tab Réservations"

#Region "Réservation Form Création Pour Fiches de types multiples"


    Private Sub frmReserv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handler is attached only here, so tab selection changes made before the form has
        ' loaded do not trigger any tab loading.
        AddHandler Me.tabReserv.SelectedTabChanged, AddressOf Me.tabReserv_SelectedTabChanged
    End Sub

    Private Sub tabReserv_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A Tag of Nothing means the tab was never loaded, and False means ResetTab marked it
        ' stale. A tab already marked True is shown again without reloading.
        If Me.tabReserv.SelectedTab.Tag Is Nothing Or Me.tabReserv.SelectedTab.Tag = False Then
            ChargeTabReserv()
        End If
    End Sub

#End Region

#Region " Historique des réservations "

    ''' <summary>
    ''' Risaisie des informations
    ''' </summary>
    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        ' A new period makes the displayed history out of date. The data are fetched again only
        ' through cmdHistoAppliquer_Click.
        InitGridHisto()
    End Sub

    Private Sub filterHistorique_SelectChanged() Handles filterHistorique.SelectChanged
        InitGridHisto()
    End Sub

    ''' <summary>
    ''' Appui sur le bouton 'Appliquer' : sélection des informations correspndants au critère
    ''' </summary>
    Private Sub cmdHistoAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        ' SelectHistoReserv runs under StartTraitement with the grid's progress bar. The Apply
        ' button is then hidden, and grdHistoReserv_Cleared shows it again when the grid is
        ' emptied.
        StartTraitement(AddressOf SelectHistoReserv, Me.grdHistoReserv.ProgressBar)
        Me.cmdHistoAppliquer.Visible = False
    End Sub

    Private Sub cboHistoEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoEtab.RowSelected
        ' A value of 0 is the "all establishments" entry set by InitTous. A multiple reservation
        ' needs one establishment because its id is handed to frmHotePassage.
        If cboHistoEtab.Value = 0 Then
            cmdReservationMultiple.Enabled = False
        Else
            cmdReservationMultiple.Enabled = True
        End If
        InitGridHisto()
    End Sub


#Region " HISTORIQUE ACTION RESERVATION "

    ''' <summary>
    ''' ACTION RESERVATION multiple depuis l'historique
    ''' </summary>
    ''' <param name="sender" type="Object">
    ''' <para>Controle sender</para>
    ''' </param>
    ''' <param name="e" type="System.EventArgs">
    ''' <para>Parametre de l'evènement e</para>
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Private Sub cmdReservationMultiple_Click(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) Handles cmdReservationMultiple.Click

        ' The dialog collects the hosts and the reservation parameters. If the user cancels it or
        ' selects no host (blank Valeur), nothing else happens.
        Dim fFormHote As New frmHotePassage
        Dim ok As Boolean

        fFormHote.Appli_Id = Appli.Self
        fFormHote.Etab_Id = CInt(cboHistoEtab.Value)
        ok = False
        If fFormHote.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If Not fFormHote.Valeur.Trim = "" Then

                ' DMM is a form-level field, and ReservationManuelleCollective reads its settings
                ' from it. It must therefore be completely filled before StartTraitement is
                ' called. Succes starts as False, so the history refreshes only when the
                ' collective reservation sets it to True.
                Me.DMM = New DebitManuelMultiple
                With Me.DMM
                    .Appli = fFormHote.Appli_Id
                    .Usage = fFormHote.Usage
                    .BorneSelf = fFormHote.Borne
                    .BorneReserv = -1
                    .Nombre = fFormHote.NbReservations
                    .Date_Repas = fFormHote.Date_Repas.Date
                    .DateFin = fFormHote.DateFin.Date
                    .JoursAReserver = fFormHote.JoursAReserver
                    .ReserverSurRepasNonPrevu = fFormHote.ReserverSurRepasNonPrevu
                    .Succes = False
                    ' The trimmed text returned by the dialog is turned into the host information
                    ' that the collective reservation consumes.
                    .InfosHotes = GetInfosHotes(fFormHote.Valeur.Trim)
                End With

                ' The success test below reads DMM.Succes as soon as StartTraitement returns.
                Me.StartTraitement(AddressOf ReservationManuelleCollective, Me.grdHistoReserv.ProgressBar)

                ' The refresh happens only after a success that was not cancelled. It calls
                ' SelectHistoReserv directly, without a progress wrapper, and hides Apply because
                ' the grid is current again.
                If Me.DMM.Succes AndAlso Not Me.TraitementAnnule Then
                    Me.SelectHistoReserv()
                    Me.cmdHistoAppliquer.Visible = False
                End If

            End If


        End If
    End Sub

    Private Sub BoutonsHistoSupprimer_SupprimerClick() Handles BoutonsHistoSupprimer.SupprimerClick
        ' Only rows from band 2, the host level under day and usage, stand for deletable
        ' reservations. Only the first selected row's band is checked.
        If Me.grdHistoReserv.Selected.Rows.Count > 0 AndAlso Me.grdHistoReserv.Selected.Rows(0).Band.Index = 2 Then

            Dim NbSupprMax As Integer = 0
            ' This returns how many reservations the selection covers. NbSupprMax is compared with
            ' that count below to decide whether a second way of deleting is offered.
            Dim NbSuppr As Integer = GetNbReservationsSelectionnees(NbSupprMax)

            Dim ChoixDeSuppr As DialogResult
            Dim Setence As String
            ' With one row selected, the message uses the singular or multiple wording (with
            ' [NBRESERV] replaced by the count) and ends with the host's name and first name. With
            ' several rows, a generic message carries the count.
            If Me.grdHistoReserv.Selected.Rows.Count = 1 Then

                If NbSuppr = 1 Then
                    Setence = Me.rmMessage.GetString(Me.Name & ".MsgBoxSuppr1Reserv")
                Else
                    Setence = Me.rmMessage.GetString(Me.Name & ".MsgBoxSuppr1ReservMultiple").Replace("[NBRESERV]", NbSuppr)
                End If

                Setence = Setence & Me.grdHistoReserv.Selected.Rows(0).Cells("Hote_Elenom").Text & " " & Me.grdHistoReserv.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"

            Else
                Setence = Me.rmMessage.GetString(Me.Name & ".MsgBoxSupprNReserv").Replace("[NBRESERV]", NbSuppr)
            End If
            ' When the selection covers more reservations than NbSupprMax, an extra paragraph is
            ' added, and the No button then carries a meaning of its own.
            If NbSuppr > NbSupprMax Then
                Setence &= vbCrLf & vbCrLf & vbCrLf & _
                        rmMessage.GetString(Me.Name & ".MsgBoxSupprReservMultipleOu1Seule")
            End If

            ChoixDeSuppr = MessageBox.Show(Setence, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)

            ' Yes calls DeleteReservPassage(False), and No calls DeleteReservPassage(True) only
            ' when NbSuppr > NbSupprMax. For example, with NbSuppr 3 and NbSupprMax 1, No deletes
            ' with True. With NbSuppr 1 and NbSupprMax 1, No does nothing, and Cancel never
            ' deletes.
            If ChoixDeSuppr = Windows.Forms.DialogResult.Yes OrElse (ChoixDeSuppr = Windows.Forms.DialogResult.No AndAlso NbSuppr > NbSupprMax) Then
                DeleteReservPassage(ChoixDeSuppr = Windows.Forms.DialogResult.No AndAlso NbSuppr > NbSupprMax)
            End If

        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectReserv"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub grdHistoReserv_Cleared() Handles grdHistoReserv.Cleared
        ' Every time the grid is emptied, the Apply button comes back so the user can reload the
        ' history.
        Me.cmdHistoAppliquer.Visible = True
    End Sub

#End Region

#End Region

#Region " Edition des réservations"

    Private Sub cmdEditionImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditionImprimer.Click
        ' Printing runs under StartTraitement and uses the main window's progress bar instead of a
        ' grid's.
        StartTraitement(AddressOf EditionImpression, fMain.ProgressBar)
    End Sub

    Private Sub optEditionReserv_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionReserv.ValueChanged
        ' The period selector is hidden only for the "Recapitulatif" option and is visible for
        ' every other option.
        Me.tsPeriode.Visible = (Me.optEditionReserv.Value <> "Recapitulatif")
    End Sub

#End Region

#Region " Réservations en cours"

    ''' <summary>
    ''' Evènement généré lors du choix d'un établissement
    ''' </summary>
    Private Sub cboEtabEnCours_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtabEnCours.ValueChanged
        ' Nothing happens unless a row is actually selected. The current reservations and the
        ' dispensed count are then refreshed together.
        If Me.cboEtabEnCours.SelectedRow IsNot Nothing Then
            ReservationEnCours()
            Me.lblNbDispense.Text = CStr(Reserv.GetNbDispense)
        End If
    End Sub

#End Region

#Region " Configuration des réservations"

    ''' <summary>
    ''' Escape une saisie sur une cellule
    ''' On définit	:	- la cellule à l'état null
    '''							- la largeur des colonnes caractéristiques
    ''' </summary>
    Private Sub grdReserv_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdReserv.CellChange
        ' Keys are compared case-insensitively. This branch runs only when the application cell
        ' changes to a non-empty text, which is looked up by its display text in
        ' ListAppliReservation to get its id.
        If e.Cell.Column.Key.ToUpper = "Appli_Id".ToUpper And Not e.Cell.Row.Cells("Appli_Id").Text = "" Then

            ' A wait cursor stays on while the usage list and terminals are rebuilt, and it is
            ' restored at the end of the branch.
            Cursor.Current = Curseur(Curseurs.Attente)

            Dim Appli_Id As Integer = CInt(Variables.ListAppliReservation.ValueListItems(Variables.ListAppliReservation.FindStringExact(e.Cell.Row.Cells("Appli_Id").Text)).DataValue)


            ' The usage choices depend on the application. The cell is reset to the first usage of
            ' the new list so that no usage from the previous application remains selected.
            Dim VL As Infragistics.Win.ValueList = Liste.ListeUsage(CType(Appli_Id, Appli))
            e.Cell.Row.Cells("Reserv_Usage").ValueList = VL
            e.Cell.Row.Cells("Reserv_Usage").Value = VL.ValueListItems(0).DataValue

            ' The terminal cells of the row are redisplayed for the newly chosen application.
            AfficheBornes(Appli_Id, e.Cell.Row)

            Cursor.Current = Curseur(Curseurs.Defaut)

        ElseIf e.Cell.Column.Key.ToUpper = "Reserv_Borne_Reserv".ToUpper Then
            ' After the row is reformatted, the terminals are redisplayed, but only if the
            ' application text is non-empty and is found in the list (index > -1).
            FormatRow(e.Cell.Row, True)

            Dim i As Integer
            Dim S As String = e.Cell.Row.Cells("Appli_Id").Text
            i = Variables.ListAppliReservation.FindStringExact(S)

            If Not S.Equals(String.Empty) AndAlso i > -1 Then

                Dim Id As Integer = CInt(Variables.ListAppliReservation.ValueListItems(i).DataValue)
                AfficheBornes(Id, e.Cell.Row)

            End If
        End If

    End Sub

    Private Sub grdReserv_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdReserv.BeforeCellActivate
        ' Unbound cells that have no value cannot be entered, so their activation is cancelled.
        If Not e.Cell.Column.IsBound AndAlso e.Cell.Value = "" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub grdReserv_AfterRowInsert(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdReserv.AfterRowInsert
        Dim AppliId As Integer
        ' A DBNull application becomes 0. For example, a fresh row with no Appli_Id gets the usage
        ' list and terminals for application 0.
        AppliId = CInt(IIf(IsDBNull(e.Row.Cells("Appli_Id").Value), 0, e.Row.Cells("Appli_Id").Value))

        e.Row.Cells("Reserv_Usage").ValueList = Liste.ListeUsage(CType(AppliId, Appli))
        AfficheBornes(AppliId, e.Row)
    End Sub

    ''' <summary>
    ''' Evènement généré lors du choix d'un établissement
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        If Me.cboEtab.SelectedRow IsNot Nothing Then
            ' The configuration check boxes are reinitialised only when an establishment row is
            ' really selected.
            InitChkConfig()
        End If
    End Sub

#Region " Boutons de commande Configuration des Réservations "

    ''' <summary>
    ''' Ajoute un utilisateur
    ''' </summary>
    Private Sub BoutonsReserv_AjouterClick() Handles BoutonsReserv.AjouterClick
        Dim FicheReserv As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim LigneReserv As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' When the reservation configuration is shared by all establishments, only a user who can
        ' see every establishment may change it. Setting Cancel tells the toolbar to abandon the
        ' action. Modifier and Supprimer repeat this check.
        If Me.cboEtab.ConfigCommune AndAlso Not Autorisation.HasAccessAllEtab Then
            MessageBox.Show("Votre configuration indique que la configuration des réservations est commune à tous les établissements." & vbNewLine & _
            "Donc seul un utilisateur étant autorisé à tous les afficher peut modifier ces informations." & vbNewLine & vbNewLine & _
            "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.BoutonsReserv.Cancel = True
            Exit Sub
        End If

        ' The grid is put in insert mode before the row is added, so that Valider later chooses
        ' InsertReserv.
        Me.grdReserv.ModeEdit = ControlsLook.ModeEdit.Inserer
        ModeControlReserv(True)

        Try
            ' After AddNew the new row is last, so Count - 2 is the previous last row, whose
            ' values become the defaults. For example, with 3 rows the count becomes 4 and values
            ' are copied from index 2. If the new row is alone, it copies from itself.
            FicheReserv = Me.grdReserv.Bands(0).AddNew

            If Me.grdReserv.Rows.Count > 1 Then
                LigneReserv = Me.grdReserv.Rows(Me.grdReserv.Rows.Count - 2)
            Else
                LigneReserv = FicheReserv
            End If

            ' Empty day flags (Jour_0 to Jour_6) become False through SiDbNull with
            ' RetourDbNull.Faux, so the new row never carries DBNull days.
            FicheReserv.Cells("Jour_0").Value = velrelia.Conversion.Convert.SiDbNull(LigneReserv.Cells("Jour_0").Value, velrelia.Conversion.Convert.RetourDbNull.Faux)
            FicheReserv.Cells("Jour_1").Value = velrelia.Conversion.Convert.SiDbNull(LigneReserv.Cells("Jour_1").Value, velrelia.Conversion.Convert.RetourDbNull.Faux)
            FicheReserv.Cells("Jour_2").Value = velrelia.Conversion.Convert.SiDbNull(LigneReserv.Cells("Jour_2").Value, velrelia.Conversion.Convert.RetourDbNull.Faux)
            FicheReserv.Cells("Jour_3").Value = velrelia.Conversion.Convert.SiDbNull(LigneReserv.Cells("Jour_3").Value, velrelia.Conversion.Convert.RetourDbNull.Faux)
            FicheReserv.Cells("Jour_4").Value = velrelia.Conversion.Convert.SiDbNull(LigneReserv.Cells("Jour_4").Value, velrelia.Conversion.Convert.RetourDbNull.Faux)
            FicheReserv.Cells("Jour_5").Value = velrelia.Conversion.Convert.SiDbNull(LigneReserv.Cells("Jour_5").Value, velrelia.Conversion.Convert.RetourDbNull.Faux)
            FicheReserv.Cells("Jour_6").Value = velrelia.Conversion.Convert.SiDbNull(LigneReserv.Cells("Jour_6").Value, velrelia.Conversion.Convert.RetourDbNull.Faux)

            FicheReserv.Cells("Reserv_Elecom").Value = LigneReserv.Cells("Reserv_Elecom").Value
            FicheReserv.Cells("Reserv_Debut").Value = LigneReserv.Cells("Reserv_Debut").Value
            FicheReserv.Cells("Reserv_Fin").Value = LigneReserv.Cells("Reserv_Fin").Value
            FicheReserv.Cells("Reserv_Pour").Value = LigneReserv.Cells("Reserv_Pour").Value
            FicheReserv.Cells("Appli_Id").Value = LigneReserv.Cells("Appli_Id").Value
            ' The usage list is assigned before the usage value, so the copied value is matched
            ' against the right application's list.
            FicheReserv.Cells("Reserv_Usage").ValueList = Liste.ListeUsage(CInt(LigneReserv.Cells("Appli_Id").Value))
            FicheReserv.Cells("Reserv_Usage").Value = LigneReserv.Cells("Reserv_Usage").Value
            FicheReserv.Cells("Reserv_Borne_Self").Value = LigneReserv.Cells("Reserv_Borne_Self").Value

            AfficheBornes(CInt(LigneReserv.Cells("Appli_Id").Value), FicheReserv)

            ' Focus moves to column 1 of the new row so the user can type at once. Any exception
            ' in this block is caught and ignored, and the row keeps whatever cells were already
            ' set.
            Me.grdReserv.CellFocus(FicheReserv.Index, 1)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Modifie une réservation type
    ''' </summary>
    Private Sub BoutonsReserv_ModifierClick() Handles BoutonsReserv.ModifierClick

        If Me.cboEtab.ConfigCommune AndAlso Not Autorisation.HasAccessAllEtab Then
            MessageBox.Show("Votre configuration indique que la configuration des réservations est commune à tous les établissements." & vbNewLine & _
            "Donc seul un utilisateur étant autorisé à tous les afficher peut modifier ces informations." & vbNewLine & vbNewLine & _
            "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.BoutonsReserv.Cancel = True
            Exit Sub
        End If

        ' The modify mode is what makes Valider choose UpdateReserv.
        Me.grdReserv.ModeEdit = ControlsLook.ModeEdit.Modifier
        ModeControlReserv(True)

        ' The grid enters edit mode, and focus goes to the first row, column 1, only if the grid
        ' has at least one row.
        Me.grdReserv.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

        If Me.grdReserv.Rows.Count > 0 Then
            Me.grdReserv.CellFocus(0, 1)
        End If

    End Sub

    ''' <summary>
    ''' Suppression d'une réservation type
    ''' </summary>
    Private Sub BoutonsReserv_SupprimerClick() Handles BoutonsReserv.SupprimerClick

        If Me.cboEtab.ConfigCommune AndAlso Not Autorisation.HasAccessAllEtab Then
            MessageBox.Show("Votre configuration indique que la configuration des réservations est commune à tous les établissements." & vbNewLine & _
            "Donc seul un utilisateur étant autorisé à tous les afficher peut modifier ces informations." & vbNewLine & vbNewLine & _
            "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.BoutonsReserv.Cancel = True
            Exit Sub
        End If

        ' Deletion needs a selected row and a Yes confirmation. ResetTab then forces the other
        ' tabs to reload the data that changed.
        If Me.grdReserv.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprConfig"), _
                                    Application.ProductName, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

                ' Supprime les données dans la base
                DeleteReserv()

                ' 20081219-Réinitialisation des Tabs
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConfig"), _
                                    Application.ProductName, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Validation et écriture dans la BDD de la réservation
    ''' </summary>
    Private Sub BoutonsReserv_ValiderClick() Handles BoutonsReserv.ValiderClick
        ' This runs on every Valider click, before the validity check and whatever its outcome.
        UpdateInsertReservConfig()

        If IsSaisieValideReserv() Then

            ' The toolbar's edit mode, set earlier by Ajouter or Modifier, decides between insert
            ' and update.
            If Me.BoutonsReserv.ModeEdit = ControlsLook.ModeEdit.Inserer Then
                InsertReserv()
            ElseIf Me.BoutonsReserv.ModeEdit = ControlsLook.ModeEdit.Modifier Then
                UpdateReserv()
            End If

            ' Recharge les informations de l'établissement :
            '		si l'ajout s'est effectué ou si la modification s'est correctement déroulée ..
            ' Ne recharge que les réservations type :
            GlobalInit.InitEtab(True)

            Me.grdReserv.ModeEdit = ControlsLook.ModeEdit.Aucun
            ModeControlReserv(False)

            ' 20081219-Réinitialisation des Tabs
            ResetTab()

        Else
            ' Cancel keeps the toolbar in edit mode so the user can correct the entry.
            Me.BoutonsReserv.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Annulation de saisie d'une réservation
    ''' </summary>
    Private Sub BoutonsReserv_AnnulerClick() Handles BoutonsReserv.AnnulerClick
        ' Annule les modifications

        Me.grdReserv.ModeEdit = ControlsLook.ModeEdit.Aucun
        ' The grid and the controls leave edit mode first. Then the data are reloaded from the
        ' database, which discards any unsaved grid edits.
        ModeControlReserv(False)

        ' Recharge les informations
        SelectReserv()
        ' The check boxes are reinitialised after the reload so they match the current
        ' establishment again.
        InitChkConfig()

    End Sub

#End Region

#End Region

#End Region

#Region " FONCTIONS & PROCEDURES"

    ' Voir paramétrage dans Onglet Configuration
    Private Sub lnkConfigEtab_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkConfigEtab.LinkClicked
        ' The main window opens the general establishment configuration.
        fMain.ChargeEtabConfigGenerale()
    End Sub

#End Region

    Private Sub cmdSaisieRapide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaisieRapide.Click

        ' Only one quick-entry form exists at a time. It shares this form's grid, the
        ' configuration toolbar is put into modify mode and disabled while it is open, and
        ' RemoveHandler before AddHandler prevents a duplicate close subscription.
        If Not IsInstance(Me.fSaisieRapide) Then
            Me.fSaisieRapide = New frmSaisieRapide
            Me.BoutonsReserv.PerformModifierClick()
            Me.BoutonsReserv.Enabled = False
            Me.fSaisieRapide.Etab_Id = CInt(Me.cboEtab.Value)
            Me.fSaisieRapide.grdReserv = Me.grdReserv
            Me.fSaisieRapide.Show()
            RemoveHandler Me.fSaisieRapide.FormClosed, AddressOf frmSaisieRapide_FormClosed
            AddHandler Me.fSaisieRapide.FormClosed, AddressOf frmSaisieRapide_FormClosed
        End If

    End Sub

    Private Sub frmSaisieRapide_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' The toolbar is enabled again but stays in modify mode, so the user still has to press
        ' Valider or Annuler.
        Me.BoutonsReserv.Enabled = True
    End Sub

    ''' <summary>
    ''' Chargement de l'onglet sélectionné
    ''' </summary>
    Private Sub ChargeTabReserv()
        ' The tab is marked loaded before it is filled, so selecting it again does not reload it.
        ' ModifyControlReserv(False) then leaves every loaded tab out of edit mode.
        Me.tabReserv.SelectedTab.Tag = True

        Select Case Me.tabReserv.SelectedTab.Key
            Case "Historique"
                ChargeTabPageHistorique()
            Case "Edition"
                ChargeTabPageEdition()
            Case "EnCours"
                ChargeTabPageEnCours()
            Case "Configuration"
                ChargeTabPageConfiguration()
        End Select

        ModeControlReserv(False)
    End Sub

    ''' <summary>
    ''' Réinitialisation des Tabs
    ''' </summary>
    Private Sub ResetTab()
        ' Every tab is marked stale, then the current tab is marked loaded because it already
        ' shows fresh data. The others reload through tabReserv_SelectedTabChanged when they are
        ' next selected.
        Dim Onglet As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each Onglet In Me.tabReserv.Tabs
            Onglet.Tag = False
        Next

        Me.tabReserv.SelectedTab.Tag = True
    End Sub

    Private Sub ChargeTabPageHistorique()
        Dim XmlEditHisto As XMLEdit

        ' Tab access and the permissions for the multiple-reservation and delete buttons come from
        ' the same ReservHistorique right.
        Autorisation.AccesTab(Droit.ReservHistorique, Me.tabReserv.Tabs("Historique"))
        Me.cmdReservationMultiple.AccesBoutons(Droit.ReservHistorique)
        Me.BoutonsHistoSupprimer.AccesBoutons(Droit.ReservHistorique)

        ' The period starts on the month setting, and the establishment combo starts on its "all"
        ' entry (value 0).
        Me.tsPeriodeHisto.InitPeriode(ControlsLook.TS_Periode.InitDate.Mois)
        Me.filterHistorique.Appli = Appli.Self
        Me.cboHistoEtab.InitTous()

        ' The same file path is given to the filter control and read by XMLEdit.ReadSelect into
        ' the history page.
        Me.filterHistorique.Fichier = Variables.FilterDir & "\" & 2410
        XmlEditHisto = New XMLEdit(Variables.FilterDir & "\" & 2410)
        XmlEditHisto.ReadSelect(Me.tabPageHistorique)
    End Sub

    ''' <summary>
    ''' Builds the WHERE body shared by both history count queries. The end bound is "&lt; DateFin +
    ''' 1 day" so the whole last day is included. For example, a period from the 1st to the 31st
    ''' gives "&gt;= 1st AND &lt; the following 1st". The result ends with a space so GROUP BY can
    ''' follow directly.
    ''' </summary>
    Private Function RequeteWhere(ByVal _ChampDate As String) As String
        Dim Where As String
        Dim WhereEtab As String

        Where = _ChampDate & " >= " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeHisto.DateDebut.ToShortDateString) & " "
        Where = Where & vbTab & "AND " & _ChampDate & " < " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeHisto.DateFin.AddDays(1).ToShortDateString) & " "

        ' Establishment 0 expands to the list of establishments the user is authorised for. Any
        ' other value selects that single establishment.
        If Me.cboHistoEtab.Value = 0 Then
            WhereEtab = "Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            WhereEtab = "Etab_Id = " & Me.cboHistoEtab.Value
        End If

        Where = Where & vbTab & "AND (TSF_Hote." & WhereEtab & " "
        ' The optional filter condition goes inside the same parentheses as the establishment
        ' condition.
        If Me.filterHistorique.Checked Then
            Where &= Me.filterHistorique.WhereValue
        End If
        Where &= vbTab & ") "

        Return Where
    End Function

    ''' <summary>
    ''' Builds three linked tables: Jour (totals per day), Usage (totals per usage and day) and Hote
    ''' (one row per host reservation), then binds them to the grid. After each stage a cancellation
    ''' calls AnnulationSelectHistoReserv and exits, while a database error shows its message and
    ''' falls through to StopTraitement.
    ''' </summary>
    Private Sub SelectHistoReserv()
        Dim DsHote As DataSet
        Dim Ds As New DataSet

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim Where, OrderBy As String
            Dim Requete As String = "SELECT RSV_Passage.Passage_Reserv_Pour AS Jour, "
            Requete &= vbTab & "COUNT(RSV_Passage.Passage_Id) AS Total_Jour "
            Requete &= "FROM RSV_Passage "
            Requete &= vbTab & "LEFT JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id "
            Requete &= "WHERE "
            ' The ::Date cast makes the date bounds compare on the date part only. The day totals
            ' themselves are grouped on the raw Passage_Reserv_Pour value.
            Requete &= RequeteWhere("RSV_Passage.Passage_Reserv_Pour::Date")
            Requete &= "GROUP BY Jour "
            Requete &= "ORDER BY Jour "

            If Not Variables.BDD.ExecuteSelect(Requete, "Jour", Ds, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If TraitementAnnule Then
                    AnnulationSelectHistoReserv()
                    Exit Sub
                End If

                ' The second level counts passages per usage and per day with the same filter, so
                ' its rows can be matched to the day rows.
                Requete = "SELECT RSV_Passage.Passage_Usage, RSV_Passage.Passage_Reserv_Pour AS Jour, "
                Requete &= vbTab & "COUNT(RSV_Passage.Passage_Id) AS Total_Usage "
                Requete &= "FROM RSV_Passage "
                Requete &= vbTab & "LEFT JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id "
                Requete &= "WHERE "
                Requete &= RequeteWhere("RSV_Passage.Passage_Reserv_Pour::Date")
                Requete &= "GROUP BY RSV_Passage.Passage_Usage, Jour "
                Requete &= "ORDER BY RSV_Passage.Passage_Usage "

                If Not Variables.BDD.ExecuteSelect(Requete, "Usage", Ds, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    If TraitementAnnule Then
                        AnnulationSelectHistoReserv()
                        Exit Sub
                    End If

                    OrderBy = " ORDER BY Journal_Usage, Hote_Elenom, Hote_elepre "

                    ' The host query gets the same establishment and filter conditions, with a
                    ' leading AND. Its dates are passed as separate arguments rather than in this
                    ' clause.
                    Where = " AND ( "
                    If Me.cboHistoEtab.Value = 0 Then
                        Where = Where & " TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
                    Else
                        Where = Where & " TSF_Hote.Etab_Id = " & Me.cboHistoEtab.Value
                    End If
                    If Me.filterHistorique.Checked Then
                        Where &= Me.filterHistorique.WhereValue
                    End If
                    Where &= vbTab & ") "

                    DsHote = ListeReservationEtConsommation(0, Me.tsPeriodeHisto.DateDebut, Me.tsPeriodeHisto.DateFin, 0, Where, OrderBy, True, Me.grdHistoReserv.ProgressBar, "")

                    If TraitementAnnule Then
                        AnnulationSelectHistoReserv()
                        Exit Sub
                    End If

                    ' The table is renamed Hote and copied into Ds, because a DataTable can belong
                    ' to only one DataSet.
                    DsHote.Tables(0).TableName = "Hote"
                    Ds.Tables.Add(DsHote.Tables(0).Copy())

                    ' The connection is closed before binding, and the grid is bound only if the
                    ' close succeeds.
                    If Not Variables.BDD.Close Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        InitRelations(Ds)

                        If TraitementAnnule Then
                            AnnulationSelectHistoReserv()
                            Exit Sub
                        End If

                        ' BeginUpdate and EndUpdate group the rebinding into a single repaint.
                        ' Resetting bands 0 and 1 clears their old layout before
                        ' ModifGridHistoReserv formats the grid.
                        Me.grdHistoReserv.BeginUpdate()
                        Me.grdHistoReserv.DataSource = Ds
                        Me.grdHistoReserv.DataBind()
                        Me.grdHistoReserv.Bands(0).Reset()
                        Me.grdHistoReserv.Bands(1).Reset()
                        ModifGridHistoReserv()
                        Me.grdHistoReserv.EndUpdate()

                        If TraitementAnnule Then
                            AnnulationSelectHistoReserv()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        ' StopTraitement is reached after a success or after an error message. The cancellation
        ' paths exit earlier through AnnulationSelectHistoReserv.
        StopTraitement()
    End Sub
End Class
