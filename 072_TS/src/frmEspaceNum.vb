Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.DataClass
Imports VELRELIA.EspaceNum

Public Class frmEspaceNum
  Inherits VELRELIA.Forms.FormTS

#Region "Variables"

  'Class Resources
  Dim rmAppli As New System.Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

#Region "Evènements du formulaire"

  ''' <summary>
  ''' Nothing is loaded here; data arrives through tab selection and ChargeTabEspaceNum.
  ''' </summary>
  Private Sub frmEspaceNum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

  End Sub
#End Region

#Region "Evènements des tabs"
  Private Sub tabEspaceNum_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabEspaceNum.SelectedTabChanged
    ' Only the payment tab supports adding and removing rows, so the Add and Delete buttons are
    ' enabled there and disabled on the other tabs.
    If tabEspaceNum.SelectedTab.Key = "paiement" Then
      BoutonsEspaceNum.Ajout = True
      BoutonsEspaceNum.Suppression = True
    Else
      BoutonsEspaceNum.Ajout = False
      BoutonsEspaceNum.Suppression = False
    End If
    ' The tab's Tag acts as a "loaded" flag. When it is Nothing or False, the tab has not been
    ' loaded since it was last reset, so its data is queried now. ChargeFeuille and the config
    ' Valider clear the flag to force a reload.
    If tabEspaceNum.SelectedTab IsNot Nothing AndAlso _
    (tabEspaceNum.SelectedTab.Tag Is Nothing OrElse Not tabEspaceNum.SelectedTab.Tag) Then
      ChargeTabEspaceNum()
    End If
  End Sub
#End Region

#Region "Evènements sur les boutons"
  ''' <summary>
  ''' Cancelling reloads the current tab from the database rather than reverting cells one by one,
  ''' which throws away every unsaved edit. This handler is also registered as the form's
  ''' AnnulationSaisie delegate in ModeControlEspaceNum.
  ''' </summary>
  Private Sub BoutonsEspaceNum_AnnulerClick() Handles BoutonsEspaceNum.AnnulerClick
    Select Case tabEspaceNum.SelectedTab.Key
      Case "config"
        ' SelectConfig rebinds grdConfig, and ModifGridConfig also recomputes which of the payment
        ' and reservation tabs are visible.
        SelectConfig()
        grdConfig.ModeEdit = ModeEdit.Consultation
      Case "paiement"
        SelectPaiement()
        grdPaiement.ModeEdit = ModeEdit.Consultation
        ' The payment options group can only be changed while the payment grid is in edit mode.
        grpPaiementOptions.Enabled = False
      Case "reserv"
        SelectReserv()
        grdConfigReserv.ModeEdit = ModeEdit.Consultation
    End Select
    ' Unlocks the other tabs and, on the config tab, re-enables the scheduler and test buttons.
    ModeControlEspaceNum(False)
  End Sub

  ''' <summary>
  ''' Puts the current tab's grid into Modification mode and focuses the first row's first editable
  ''' column. Any exception in the Select block is discarded. The tabs are already locked by
  ''' ModeControlEspaceNum(True) at that point.
  ''' </summary>
  Private Sub BoutonsEspaceNum_ModifierClick() Handles BoutonsEspaceNum.ModifierClick
    Try
      ModeControlEspaceNum(True)

      Select Case tabEspaceNum.SelectedTab.Key
        Case "config"
          grdConfig.ModeEdit = ModeEdit.Modification
          ' A click on the establishment name selects the row instead of entering the cell, so
          ' names cannot be edited.
          grdConfig.Bands(0).Columns("Etab_Nom").CellClickAction = CellClickAction.RowSelect
          grdConfig.CellFocus(0, grdConfig.Bands(0).Columns("EtabEspaceNum_Login"))
          ' The scheduler buttons stay off while the establishment grid is being edited.
          ' ModeControlEspaceNum(False) turns them back on when editing ends on this tab.
          BoutonsPlanification.Enabled = False
        Case "paiement"
          grdPaiement.ModeEdit = ModeEdit.Modification
          grdPaiement.CellFocus(0, grdPaiement.Bands(0).Columns("CompteSynchro_Lib"))
          grpPaiementOptions.Enabled = True
        Case "reserv"
          grdConfigReserv.ModeEdit = ModeEdit.Modification
          ' As in the config grid, the establishment name only selects the row; the simulated
          ' reservation terminal number is the editable field.
          grdConfigReserv.Bands(0).Columns("Etab_Nom").CellClickAction = CellClickAction.RowSelect
          grdConfigReserv.CellFocus(0, grdConfigReserv.Bands(0).Columns("EtabEspaceNum_BorneReserv"))
      End Select
    Catch err As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Validates and saves the current tab. On a validation failure the method exits before any write
  ''' and sets Cancel on the button bar, so the grid stays in its edit mode.
  ''' </summary>
  Private Sub BoutonsEspaceNum_ValiderClick() Handles BoutonsEspaceNum.ValiderClick
    Dim key As String = tabEspaceNum.SelectedTab.Key

    If key = "config" Then
      If Not IsSaisieValideConfig() Then
        BoutonsEspaceNum.Cancel = True
        Exit Sub
      End If

      ' UpdateConfig writes every row, adds default synchronisation accounts for newly enabled
      ' modules, then reloads grdConfig.
      UpdateConfig()
      grdConfig.ModeEdit = ModeEdit.Consultation

      ' The global establishment list is re-read from the values just saved. This must happen
      ' before SelectPlanificateur below, because GetHeureFinReservationDuJour reads credentials
      ' and flags from that list. The main menu is rebuilt afterwards.
      VELRELIA.Global.GlobalInit.InitEtab()
      Variables.fMain.InitMenu()

      Dim fm As Form
      ' MdiChildren returns an array, so closing and disposing forms inside this loop does not
      ' disturb the iteration. Open payment and host forms are closed after the configuration
      ' changes.
      For Each fm In Variables.fMain.MdiChildren
        If fm.Name = "frmPaiementInternet" _
        OrElse fm.Name = "frmHote" Then
          fm.Close()
          fm.Dispose()
        End If
      Next

      ' The set of establishments with payment or reservation enabled may have changed, so both
      ' tabs are marked unloaded and requery on their next selection.
      tabEspaceNum.Tabs("reserv").Tag = Nothing
      tabEspaceNum.Tabs("paiement").Tag = Nothing
      ' The scheduler is rebuilt because its reservation end row depends on the establishment
      ' settings that were just refreshed.
      SelectPlanificateur()
    ElseIf key = "paiement" Then
      If Not IsSaisieValidePaiement() Then
        BoutonsEspaceNum.Cancel = True
        Exit Sub
      End If

      ' Ajout mode is set by the Add button and writes only the appended last row. Modification
      ' writes every row whose data changed.
      Select Case grdPaiement.ModeEdit
        Case ModeEdit.Ajout
          InsertPaiement()
        Case ModeEdit.Modification
          UpdatePaiement()
      End Select
      grdPaiement.ModeEdit = ModeEdit.Consultation
      grpPaiementOptions.Enabled = False
    ElseIf key = "reserv" Then
      If Not IsSaisieValideReserv() Then
        BoutonsEspaceNum.Cancel = True
        Exit Sub
      End If

      UpdateReserv()
      grdConfigReserv.ModeEdit = ModeEdit.Consultation
      ' Global establishment settings are refreshed because GetHeureFinReservationDuJour reads
      ' each establishment's reservation terminal from them.
      VELRELIA.Global.GlobalInit.InitEtab()

    End If
    ModeControlEspaceNum(False)
  End Sub

  ''' <summary>
  ''' Discards scheduler edits by reloading the scheduler grid, including its generated rows, from
  ''' the database.
  ''' </summary>
  Private Sub BoutonsPlanification_AnnulerClick() Handles BoutonsPlanification.AnnulerClick
    SelectPlanificateur()
    grdConfig.ModeEdit = ModeEdit.Consultation
    ModeControlEspaceNum(False)
  End Sub

  ''' <summary>
  ''' While the scheduler is edited, the establishment button bar and the connection test are
  ''' disabled. ModeControlEspaceNum(False) on the config tab re-enables them.
  ''' </summary>
  Private Sub BoutonsPlanification_ModifierClick() Handles BoutonsPlanification.ModifierClick
    ModeControlEspaceNum(True)
    BoutonsEspaceNum.Enabled = False
    cmdTestConnexionService.Enabled = False

    grdPlanificateur.ModeEdit = ModeEdit.Modification
    ' Row 0 is the locked default processing row placed at the top by ModifGridPlanificateur, so
    ' the focus starts on row 1.
    grdPlanificateur.CellFocus(1, grdPlanificateur.Bands(0).Columns("Planificateur_Heure"))
  End Sub

  ''' <summary>
  ''' There is no form-level check here; a time that cannot be parsed is handled earlier by
  ''' grdPlanificateur_CellDataError.
  ''' </summary>
  Private Sub BoutonsPlanification_ValiderClick() Handles BoutonsPlanification.ValiderClick
    UpdatePlanificateur()
    grdPlanificateur.ModeEdit = ModeEdit.Consultation
    ModeControlEspaceNum(False)
  End Sub

  Private Sub cmdTestConnexionService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestConnexionService.Click
    Try
      ' The test needs a selected establishment row, because the credentials are read from it.
      If grdConfig.Selected.Rows.Count = 0 Then
        Dim strErr As String = "Veuillez sélectionner une ligne d'un établissement à tester." & vbCrLf
        MessageBox.Show(strErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If
      Cursor.Current = Curseur(Curseurs.Connexion)
      Dim Synchroniseur As New VELRELIA.EspaceNum.Synchro(1)
      ' The credentials come from the cells' displayed text, so values typed but not yet saved are
      ' the ones tested.
      Dim login As String = grdConfig.Selected.Rows(0).Cells("EtabEspaceNum_Login").Text
      Dim password As String = grdConfig.Selected.Rows(0).Cells("EtabEspaceNum_Pwd").Text

      ' The first stage tests only the connection. When this PC is the synchronisation server,
      ' IsSynchroAutorisee is also checked. Otherwise the user is warned that only part of the
      ' setup could be tested.
      If Synchroniseur.IsConnexionOK(login, password) Then
        Dim strErr As String
        ' strErr is filled with the generic configuration warning first. That text is then shown
        ' both when synchronisation is refused and when the check throws.
        If Data.IsPcServeur Then
          strErr = "La connexion au site de paiement est disponible" & vbCrLf
          strErr += "mais la configuration du poste n'est pas correcte (Nom de PC, E-mail...)"
          Try
            If Synchroniseur.IsSynchroAutorisee(login, password) Then
              ' On success, the synchroniser's own message replaces the warning and is shown as
              ' information.
              strErr = Synchroniseur.Message
              MessageBox.Show(strErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
              MessageBox.Show(strErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
          Catch ex As Exception
            MessageBox.Show(strErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          End Try
        Else
          strErr = "La connexion au site de paiement est disponible" & vbCrLf
          strErr += "mais ce poste n'est pas le serveur de synchronisation." & vbCrLf
          strErr += "Toute la configuration n'a pas pu être testée."
          MessageBox.Show(strErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Synchroniseur.Dispose()
      Else
        ' On a failed connection, the synchroniser's Message carries the reason and is shown as an
        ' error.
        MessageBox.Show(Synchroniseur.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    Catch ex As Exception
      ' Any exception from building or using the synchroniser is reported with its message. The
      ' Finally block always restores the arrow cursor.
      MessageBox.Show("Connexion échouée." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      Cursor.Current = Curseur(Curseurs.Fleche)
    End Try

  End Sub

  Private Sub lnkConfigGlobal_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkConfigGlobal.LinkClicked
    ' Opens the global configuration form through its AfficheMaConfig method.
    Dim frmAvecEspaceNum As New VELRELIA.TSAnnexe.frmConfigGlobal()
    frmAvecEspaceNum.AfficheMaConfig()
  End Sub

  ''' <summary>
  ''' Row 0 acts as a master row: whatever is typed in one of its cells is copied into the same
  ''' column of every other establishment. For example, typing a login in row 0 gives all
  ''' establishments that login. Edits in the other rows are not propagated. Exceptions during the
  ''' copy are discarded.
  ''' </summary>
  Private Sub grdConfig_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdConfig.CellChange
    Try
      If e.Cell.Row.Index = 0 Then
        Dim row As UltraWinGrid.UltraGridRow
        For Each row In grdConfig.Rows
          ' Rows are matched by EtabEspaceNum_Id so the edited row itself is skipped.
          If row.Cells("EtabEspaceNum_Id").Value <> e.Cell.Row.Cells("EtabEspaceNum_Id").Value Then
            ' Text is used rather than Value because, during CellChange, the edited cell's Value
            ' is not yet committed.
            row.Cells(e.Cell.Column).Value = e.Cell.Text
          End If
        Next
      End If
    Catch err As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Suppresses the grid's default data-error dialog and shows the form's own message on the active
  ''' cell instead. The cell then stays focused so the user can correct the time or clear it.
  ''' </summary>
  Private Sub grdPlanificateur_CellDataError(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellDataErrorEventArgs) Handles grdPlanificateur.CellDataError
    e.RaiseErrorEvent = False
    Try
      grdPlanificateur.CellFocus(grdPlanificateur.ActiveCell, "Vous devez indiquer une heure valide (HH:MM)" & vbCrLf & _
                                                              "ou supprimer la valeur.")
    Catch err As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Opens the establishment's online administration page in the default browser. Before that it
  ''' requires a selected row, non-blank credentials, at least one completed synchronisation and a
  ''' working connection.
  ''' </summary>
  Private Sub lnkConfigInternet_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkConfigInternet.LinkClicked
    If grdConfig.Selected.Rows.Count = 0 Then
      Dim strErr As String = "Veuillez sélectionner une ligne d'un établissement à configurer." & vbCrLf
      MessageBox.Show(strErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    ' Refreshes the global establishment list so the last synchronisation date checked below
    ' reflects what is stored.
    VELRELIA.Global.GlobalInit.InitEtab()
    Dim strLog As String = grdConfig.Selected.Rows(0).Cells("EtabEspaceNum_Login").Text
    Dim strPwd As String = grdConfig.Selected.Rows(0).Cells("EtabEspaceNum_Pwd").Text
    ' Checks the grid's current text, not the saved values, so blank credentials in the grid block
    ' the link even if credentials are stored.
    If strLog.Trim.Length = 0 OrElse strPwd.Trim.Length = 0 Then
      grdConfig.CellFocus(grdConfig.Selected.Rows(0).Cells("EtabEspaceNum_Login"), "Veuillez saisir un identifiant et un mot de passe pour activer le module.")
      Exit Sub
    End If

    Dim etabId As String = grdConfig.Selected.Rows(0).Cells("Etab_Id").Text
    Dim dateLastSynchro = Variables.ListEtabConfig(etabId).EtabEspaceNum_DateLastSynchro

    ' A last synchronisation date still at the Date default means no synchronisation has run yet.
    ' UpdateConfig resets that date to NULL when both modules are switched off.
    If dateLastSynchro = Nothing Then
      Dim strErr As String = "Veuillez lancer une première synchronisation manuelle (Menu Comptabilité > Espace numérique) avant de pouvoir accéder à la configuration de votre espace numérique." & vbCrLf
      MessageBox.Show(strErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    Dim Synchroniseur As New VELRELIA.EspaceNum.Synchro(1)
    ' The plain password is used for the connection check, and its encrypted form is what goes
    ' into the page address.
    Dim pwdCrypte As String = VELRELIA.Conversion.Convert.CrypteDecrypte.crypterPwdPaiementInternet(strPwd)

    If Synchroniseur.IsConnexionOK(strLog, strPwd) Then
      Dim url As String = Synchroniseur.GetURL
      ' The site root is everything before "/ws/PaiementService.svc" in the service URL. The
      ' marker must be present: if it is absent, IndexOf returns -1 and Substring throws.
      Dim indexBase As String = url.IndexOf("/ws/PaiementService.svc")

      Dim baseUrl As String = url.Substring(0, indexBase)
      Dim codeEtab As String = Variables.ListEtabConfig(etabId).EtabInfos_Code_2p5
      ' Process.Start with an address opens it in the default browser. The query string carries
      ' the establishment code, the establishment id, the login and the encrypted password.
      Process.Start(baseUrl & "/Connexion.aspx?id=" & codeEtab & "&etabid=" & etabId & "&login=" & strLog & "&pwd_crypt=" & pwdCrypte)

    Else
      MessageBox.Show(Synchroniseur.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If

  End Sub
#End Region

#Region "Boutons Ajouter, Supprimer, Modifier (Paiement)"
  ''' <summary>
  ''' Appends a blank row and restricts its account drop-down list to accounts not already used by
  ''' other rows. The grid is switched to Ajout first so that Valider calls InsertPaiement.
  ''' </summary>
  Private Sub BoutonsEspaceNum_AjouterClick() Handles BoutonsEspaceNum.AjouterClick
    grdPaiement.ModeEdit = ModeEdit.Ajout
    ' InsertPaiement reads the last grid row, which is the row AddNew creates here.
    Dim row As UltraWinGrid.UltraGridRow = grdPaiement.Bands(0).AddNew()
    FiltreListCompteAppli(row.Cells("CompteAppli"))
    ModeControlEspaceNum(True)
  End Sub

  ''' <summary>
  ''' Deletes the selected synchronisation account after a confirmation. The two host accounts
  ''' cannot be deleted, and the last remaining account cannot be deleted either.
  ''' </summary>
  Private Sub BoutonsEspaceNum_SupprimerClick() Handles BoutonsEspaceNum.SupprimerClick
    If grdPaiement.Selected.Rows.Count > 0 Then
      Dim row As UltraWinGrid.UltraGridRow = grdPaiement.Selected.Rows(0)
      ' A positive CompteAppli is an Appli value, and a negative one is an accounting account id
      ' negated by SelectPaiement. Only application rows can be the protected host accounts.
      If row.Cells("CompteAppli").Value > 0 Then
        If row.Cells("CompteAppli").Value = Appli.Hote Then
          Dim strErr As String = "Vous ne pouvez pas supprimer le compte Self " & vbCrLf
          strErr += "utilisé pour les hôtes en mode Argent."
          MessageBox.Show(strErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Exit Sub
        ElseIf row.Cells("CompteAppli").Value = Appli.HoteForfait Then
          Dim strErr As String = "Vous ne pouvez pas supprimer le compte des Droits constatés " & vbCrLf
          strErr += "utilisé pour les hôtes en mode Forfait."
          MessageBox.Show(strErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Exit Sub
        End If
      End If

      ' At least one account must remain for the establishment. Deleting the only row is refused
      ' and the button bar is cancelled.
      If grdPaiement.Rows.Count = 1 Then
        MessageBox.Show("Vous ne pouvez pas supprimer tous les comptes.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        BoutonsEspaceNum.Cancel = True
        Exit Sub
      End If
      Dim strMsg As String = "En supprimant le compte '{0}', vous ne pourrez plus l'utiliser sur le site de paiement en ligne." & vbCrLf
      strMsg += "Il sera supprimer sur le site distant lors de la prochaine synchronisation des données." & vbCrLf & vbCrLf
      strMsg += "Voulez vous vraiment supprimer le compte '{0}' ?"
      ' Both {0} placeholders receive the account's displayed label from the drop-down list.
      strMsg = String.Format(strMsg, row.Cells("CompteAppli").Text)
      ' DeletePaiement deletes the selected row by its id and reloads the grid only when the user
      ' answers Yes.
      If MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
        DeletePaiement()
      End If
    Else
      Dim strMsg As String = "Veuillez sélectionner la ligne à supprimer."
      MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If
  End Sub

  ''' <summary>
  ''' In Modification mode, the account cell of the two host applications cannot be activated. A
  ''' tooltip is shown at the mouse and the activation is cancelled. For any other account cell, the
  ''' drop-down list is filtered just before it opens.
  ''' </summary>
  Private Sub grdPaiement_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdPaiement.BeforeCellActivate
    If grdPaiement.ModeEdit = ModeEdit.Modification AndAlso e.Cell.Column.Key.ToLower = "CompteAppli".ToLower Then
      If e.Cell.Value > 0 Then
        If e.Cell.Value = Appli.Hote Then
          Dim ut As New UltraToolTipInfo()
          ut.ToolTipText = "Vous ne pouvez pas modifier ce compte utilisé pour les hôtes en mode Argent."
          ToolTip.SetUltraToolTip(grdPaiement, ut)
          ToolTip.ShowToolTip(grdPaiement, Control.MousePosition)
          e.Cancel = True
          Exit Sub
        ElseIf e.Cell.Value = Appli.HoteForfait Then
          Dim ut As New UltraToolTipInfo()
          ut.ToolTipText = "Vous ne pouvez pas modifier ce compte utilisé pour les hôtes en mode Forfait."
          ToolTip.SetUltraToolTip(grdPaiement, ut)
          ToolTip.ShowToolTip(grdPaiement, Control.MousePosition)
          e.Cancel = True
          Exit Sub
        End If
      End If
      ' Hides accounts already chosen on other rows, so the same account cannot be picked twice.
      FiltreListCompteAppli(e.Cell)
    End If
  End Sub

  ''' <summary>
  ''' Whenever the account changes while editing, the label shown on the site is set to the
  ''' account's display text. The user can still overwrite that label afterwards.
  ''' </summary>
  Private Sub grdPaiement_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdPaiement.CellChange
    If grdPaiement.ModeEdit <> ModeEdit.Consultation AndAlso e.Cell.Column.Key.ToLower = "CompteAppli".ToLower Then
      e.Cell.Row.Cells("CompteSynchro_Lib").Value = e.Cell.Text
    End If
  End Sub

  ''' <summary>
  ''' This handler is not bound with Handles. ChargeTabPagePaiement attaches it, and it reloads the
  ''' accounts for the newly selected establishment.
  ''' </summary>
  Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
    If cboEtab.SelectedRow IsNot Nothing Then
      SelectPaiement()
    End If
  End Sub
#End Region

#Region "Evènements du grid Reserv"
  ''' <summary>
  ''' Like the config grid, row 0 is a master row whose edits are copied to all other
  ''' establishments. Underscores, the mask's placeholder characters for the "nn" input, are removed
  ''' first; for example "5_" is stored as "5".
  ''' </summary>
  Private Sub grdConfigReserv_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdConfigReserv.CellChange
    Try
      If e.Cell.Row.Index = 0 Then
        Dim row As UltraWinGrid.UltraGridRow
        For Each row In grdConfigReserv.Rows
          If row.Cells("EtabEspaceNum_Id").Value <> e.Cell.Row.Cells("EtabEspaceNum_Id").Value Then
            row.Cells(e.Cell.Column).Value = e.Cell.Text.Replace("_", "")
          End If
        Next
      End If
    Catch ex As Exception

    End Try
  End Sub
#End Region

#Region "Modes d'affichage et de saisie"

  ''' <summary>
  ''' Loads whichever tab is selected, marks it loaded and grants modification rights at level
  ''' Droit4. It returns the form to view mode afterwards. It does nothing when no tab is selected.
  ''' </summary>
  Private Sub ChargeTabEspaceNum()
    If tabEspaceNum.SelectedTab Is Nothing Then Exit Sub
    Cursor.Current = Curseur(Curseurs.Attente)

    'Indique que le tab est chargé en donnée 
    tabEspaceNum.SelectedTab.Tag = True
    'Autorisation des modifications
    BoutonsEspaceNum.AccesBoutons(Droit.Droit4)
    ' The keys must match the tab keys set in the designer; an unknown key loads nothing but still
    ' marks the tab loaded.
    Select Case tabEspaceNum.SelectedTab.Key
      Case "config"
        ChargeTabPageConfig()
      Case "paiement"
        ChargeTabPagePaiement()
      Case "reserv"
        ChargeTabPageReserv()
    End Select
    ' A freshly loaded tab always starts in view mode, with every tab enabled.
    ModeControlEspaceNum(False)
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub

  ''' <summary>
  ''' When Saisie is True, every tab except the selected one is disabled, so the user cannot leave a
  ''' tab with unsaved edits. When it is False, all tabs are enabled again.
  ''' </summary>
  Private Sub ModeControlEspaceNum(ByVal Saisie As Boolean)
    Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
    For Each tab In tabEspaceNum.Tabs
      'Permet de rendre sélectionnable le tab actif
      If tab.Selected Then
        tab.Enabled = True
      Else
        tab.Enabled = Not Saisie
      End If
    Next

    Select Case tabEspaceNum.SelectedTab.Key
      Case "config"
        ' The config tab's buttons are only re-enabled when leaving edit mode. Entering edit mode
        ' leaves them as the caller set them, which lets Modifier disable the scheduler buttons
        ' and the scheduler's Modifier disable the main bar.
        If Not Saisie Then
          BoutonsEspaceNum.Enabled = True
          BoutonsPlanification.Enabled = True
          cmdTestConnexionService.Enabled = True
        End If
      Case "paiement"
        ' The establishment selector is locked during edits because every payment write uses
        ' cboEtab.Value as the target establishment.
        cboEtab.Enabled = Not Saisie
      Case "reserv"

    End Select

    ' AnnulationSaisie and ModeSaisie belong to the base form. They receive this form's cancel
    ' handler and the current edit state.
    AnnulationSaisie = AddressOf BoutonsEspaceNum_AnnulerClick
    ModeSaisie = Saisie
  End Sub

#End Region

#Region "TabPageConfig"
  ''' <summary>
  ''' SelectConfig runs before SelectPlanificateur. The quota information panel is shown or hidden
  ''' from the "UseQuota" parameter.
  ''' </summary>
  Private Sub ChargeTabPageConfig()
    SelectConfig()
    SelectPlanificateur()

    pnlInfoQuota.Visible = ListParametre("UseQuota").Parametre_Valeur
  End Sub

  ''' <summary>
  ''' Goes through the establishments that have both a login and a password and that allow
  ''' reservations. For each one it queries the distinct end times of host meal reservations made on
  ''' that establishment's simulated reservation terminal. It returns the first non-null end time
  ''' found, formatted "HH:mm", or Nothing when no establishment yields one.
  ''' </summary>
  Private Function GetHeureFinReservationDuJour() As String
    Dim dicEtabConfig As Dictionary(Of Long, TSF_EtabConfig) = ListEtabConfig
    For Each Etab As Integer In dicEtabConfig.Keys
      'si l'etab est sélectionné
      If Not dicEtabConfig(Etab).EtabEspaceNum_Pwd = "" AndAlso Not dicEtabConfig(Etab).EtabEspaceNum_Login = "" AndAlso _
      dicEtabConfig(Etab).EtabEspaceNum_AuroriseReserv Then
        Dim BorneResIp As Integer = dicEtabConfig(Etab).EtabEspaceNum_BorneReserv

        Dim req As String = "SELECT DISTINCT Reserv_Fin, Reserv_Elecom "
        req += "   FROM RSV_Reserv "
        req += " WHERE Appli_Id = " & CInt(Appli.Hote)
        req += "   AND Reserv_Usage = " & Usage.MANGER
        req += "   AND Reserv_Borne_Reserv = " & BorneResIp
        Dim reservDS As New DataSet
        ' A failed query or an empty result moves on to the next establishment without raising an
        ' error.
        If Variables.BDD.ExecuteSelect(req, "Liste", reservDS) _
           AndAlso reservDS.Tables(0).Rows.Count > 0 Then
          For Each reservDR As DataRow In reservDS.Tables(0).Rows
            If Not IsDBNull(reservDR("Reserv_Fin")) Then
              Return CType(reservDR("Reserv_Fin"), Date).ToString("HH:mm")
            End If
          Next
        End If
      End If
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Computes the default processing time as 01:00 plus 3600 seconds plus three seconds per unit of
  ''' the first establishment's numeric code. For example, a code of 120 gives 3600 + 360 = 3960
  ''' seconds, so 02:06:00. With no establishments the result is 02:00. A code that cannot be
  ''' converted by CInt falls into the Catch and yields 01:00. Only the time part of the returned
  ''' date is used.
  ''' </summary>
  Private Function GetHeureTraitementParDefaut() As DateTime
    Try
      Dim HeureDeTraitement As Integer = CInt("0000")
      Dim HeureDUne As New Date(1, 1, 1, 1, 0, 0)

      Dim dicEtabConfig As Dictionary(Of Long, TSF_EtabConfig) = ListEtabConfig
      ' Only the first key of the dictionary is used; Exit For stops after reading it.
      For Each EtabKey As Integer In dicEtabConfig.Keys
        HeureDeTraitement = CInt(dicEtabConfig(EtabKey).EtabInfos_Code_2p5)
        Exit For
      Next

      Dim nbSeconde = 3600 + (3 * CInt(HeureDeTraitement))

      Return HeureDUne.AddSeconds(nbSeconde)
    Catch ex As Exception
      Return New DateTime(1, 1, 1, 1, 0, 0)
    End Try
  End Function

  ''' <summary>
  ''' Creates the default synchronisation accounts for an establishment that has none: the host
  ''' account labelled from the resources, plus a 'Forfait' account when the HoteForfait application
  ''' is active. Both INSERTs are sent as one batch. When UpdateConfig calls this twice for the same
  ''' row, the second call finds the accounts and adds nothing.
  ''' </summary>
  Private Sub InsertCompteSynchroDefaut(ByVal EtabId As Integer)
    Dim req As String = ""
    Dim ds As New DataSet
    req = "SELECT CompteSynchro_Id "
    req += " FROM INT_CompteSynchro"
    req += " WHERE Etab_Id = " & EtabId
    ' If the check query fails, the error is shown and nothing is inserted.
    If Not Variables.BDD.ExecuteSelect(req, "Compte", ds) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Sub
    End If

    ' Inserts happen only when the establishment has no synchronisation rows at all. Existing
    ' accounts are never duplicated or completed.
    If ds.Tables(0).Rows.Count = 0 Then
      req = "INSERT INTO INT_CompteSynchro "
      req += " (CompteSynchro_Id, Compte_Id, Appli_Id, Etab_Id, CompteSynchro_Lib"
      req += ") VALUES ("
      req += " NextId('INT_CompteSynchro'),"
      ' These accounts are tied to an application, so Compte_Id is left Null and Appli_Id holds
      ' the application value.
      req += " Null," & CInt(Appli.Hote) & ","
      req += EtabId & ","
      req += ToTxtBDD(rmAppli.GetString(CStr(Appli.Hote)))
      req += ");" & vbCrLf
      If Variables.ListAppli(CInt(Appli.HoteForfait)).IsActivate Then
        req += "INSERT INTO INT_CompteSynchro "
        req += " (CompteSynchro_Id, Compte_Id, Appli_Id, Etab_Id, CompteSynchro_Lib"
        req += ") VALUES ("
        req += " NextId('INT_CompteSynchro'),"
        req += " Null," & CInt(Appli.HoteForfait) & ","
        req += EtabId & ","
        req += " 'Forfait'"
        req += ");"
      End If
      If Not Variables.BDD.ExecuteInsert(req) Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Checks every establishment row and stops at the first invalid one, focusing it with a message.
  ''' isOK records whether any payment or reservation flag changed compared with the loaded value.
  ''' The reminder messages are shown once each, after the loop.
  ''' </summary>
  Private Function IsSaisieValideConfig() As Boolean
    Dim isOK As Boolean = False
    Dim use_Quota As Boolean = ListParametre("UseQuota").Parametre_Valeur

    Dim strMessageReserv As Boolean = False
    Dim strMessagePaiAuto As Boolean = False
    Dim strMessagePaiMan As Boolean = False

    Dim row As UltraWinGrid.UltraGridRow
    For Each row In grdConfig.Rows
      ' An enabled module requires both a non-blank login and a non-blank password.
      If row.Cells("EtabEspaceNum_AutorisePaiement").Value OrElse row.Cells("EtabEspaceNum_AutoriseReserv").Value Then
        If row.Cells("EtabEspaceNum_Login").Text.Trim.Length = 0 OrElse row.Cells("EtabEspaceNum_Pwd").Text.Trim.Length = 0 Then
          grdConfig.CellFocus(row.Cells("EtabEspaceNum_Login"), "Veuillez saisir un identifiant et un mot de passe pour activer le module.")
          Return False
        End If
      End If

      ' Credentials left on a row with no module enabled are blanked in the grid, matching the
      ' empty values UpdateConfig writes for such rows.
      If row.Cells("EtabEspaceNum_Login").Text.Trim.Length > 0 OrElse row.Cells("EtabEspaceNum_Pwd").Text.Trim.Length > 0 Then
        If Not row.Cells("EtabEspaceNum_AutorisePaiement").Value AndAlso Not row.Cells("EtabEspaceNum_AutoriseReserv").Value Then
          row.Cells("EtabEspaceNum_Login").Value = ""
          row.Cells("EtabEspaceNum_Pwd").Value = ""
        End If
      End If

      ' OriginalValue is the value as loaded, so only reservations being newly switched on are
      ' checked against quota management. For example, False→True with "UseQuota" set is rejected,
      ' while a row that was already True stays accepted.
      If Not row.Cells("EtabEspaceNum_AutoriseReserv").OriginalValue AndAlso row.Cells("EtabEspaceNum_AutoriseReserv").Value Then
        If use_Quota Then
          grdConfig.CellFocus(row.Cells("EtabEspaceNum_AutoriseReserv"), "Vous ne pouvez pas activer les réservations avec la gestion des quotas.")
          Return False
        End If
        strMessageReserv = True
        isOK = True
      End If

      ' Any reservation change, on or off, makes the final check below necessary.
      If row.Cells("EtabEspaceNum_AutoriseReserv").OriginalValue <> row.Cells("EtabEspaceNum_AutoriseReserv").Value Then
        isOK = True
      End If

      ' Switching payment on or off each sets its own reminder. Several rows switching the same
      ' way still show that reminder only once.
      If Not row.Cells("EtabEspaceNum_AutorisePaiement").OriginalValue AndAlso row.Cells("EtabEspaceNum_AutorisePaiement").Value Then
        strMessagePaiAuto = True
        isOK = True
      ElseIf row.Cells("EtabEspaceNum_AutorisePaiement").OriginalValue AndAlso Not row.Cells("EtabEspaceNum_AutorisePaiement").Value Then
        strMessagePaiMan = True
        isOK = True
      End If
    Next

    If strMessageReserv = True Then
      Dim strMessage As String = "Pensez à ajouter une borne simulée dans la configuration globale LorbeVo et à configurer les bornes de réservation Internet dans le menu Configuration > Réservations"
      MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If

    If strMessagePaiAuto Then
      Dim strMessage As String = "Pensez à renseigner le nombre de transactions autorisées > 0 sur l'espace numérique afin d'activer le module de paiement en ligne.(Page d'administration de l'espace numérique)"
      MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If
    If strMessagePaiMan Then
      Dim strMessage As String = "Vérifiez que les paiements par Internet ont tous été intégrés dans LorbeVo et pensez à mettre le nombre de réservations autorisées à 0 sur l'espace numérique afin de désactiver le module de paiement en ligne.(Page d'administration de l'espace numérique)"
      MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If


    ' With no flag changes the result is True, and OrElse short-circuits so IsHyperOk is not
    ' called. When any flag changed, the result is whatever VELRELIA.Passe.Hyper.IsHyperOk
    ' returns.
    Return (Not isOK OrElse VELRELIA.Passe.Hyper.IsHyperOk)
  End Function

  ''' <summary>
  ''' Lays out the establishment grid and derives the visibility of the payment and reservation tabs
  ''' from the loaded rows. Because SelectConfig runs after saving and after cancelling, tab
  ''' visibility follows the saved flags, not unsaved edits.
  ''' </summary>
  Private Sub ModifGridConfig()
    Dim band As UltraWinGrid.UltraGridBand = grdConfig.Bands(0)
    band.Columns("EtabEspaceNum_Id").Hidden = True
    band.Columns("Etab_Id").Hidden = True
    band.Columns("EtabEspaceNum_BorneReserv").Hidden = True
    band.Columns("Etab_Nom").Header.Caption = "Etablissements"
    band.Columns("EtabEspaceNum_Login").Header.Caption = "Identifiant"
    band.Columns("EtabEspaceNum_Pwd").Header.Caption = "Mot de passe"
    band.Columns("EtabEspaceNum_AutorisePaiement").Header.Caption = "Paiement"
    band.Columns("EtabEspaceNum_AutoriseReserv").Header.Caption = "Reserv."
    band.Columns("Etab_Nom").CellAppearance.ForeColor = Color.Gray
    band.Override.BorderStyleRow = UIElementBorderStyle.None
    band.Columns("Etab_Nom").Width = 200
    band.Columns("EtabEspaceNum_Pwd").Width = 150
    ' Logins are limited to 4 characters and passwords to 20.
    band.Columns("EtabEspaceNum_Login").MaxLength = 4
    band.Columns("EtabEspaceNum_Pwd").MaxLength = 20

    ' A dedicated text editor with '*' as its password character hides the password cells. Their
    ' Text still returns the real value, which the connection test and saving read.
    Dim strPasswordEdit As New Infragistics.Win.UltraWinEditors.UltraTextEditor
    strPasswordEdit.PasswordChar = "*"c
    band.Columns("EtabEspaceNum_Pwd").EditorControl = strPasswordEdit

    grdConfig.AutoFitStyle = UltraWinGrid.AutoFitStyle.ExtendLastColumn


    ' A tab is shown as soon as at least one establishment has the matching flag. For example, one
    ' establishment with payment and none with reservations shows "paiement" and hides "reserv".
    Dim hasPaiement As Boolean = False
    Dim hasReserv As Boolean = False
    Dim row As UltraWinGrid.UltraGridRow
    For Each row In grdConfig.Rows
      If row.Cells("EtabEspaceNum_AutorisePaiement").Value Then hasPaiement = True
      If row.Cells("EtabEspaceNum_AutoriseReserv").Value Then hasReserv = True
    Next


    tabEspaceNum.Tabs("paiement").Visible = hasPaiement
    tabEspaceNum.Tabs("reserv").Visible = hasReserv

  End Sub

  ''' <summary>
  ''' Adds rows to the scheduler grid that are not stored in the database. The default processing
  ''' time gets Id -1 and sits at index 0. The reservation end time, when there is one, gets Id -2
  ''' and sits at index 1. Both are read-only. UpdatePlanificateur writes only rows with a Null or
  ''' positive Id, so these negative rows are never saved. Blank rows then pad the grid out for new
  ''' entries.
  ''' </summary>
  Private Sub ModifGridPlanificateur()
    Dim band As UltraWinGrid.UltraGridBand = grdPlanificateur.Bands(0)
    band.Columns("Planificateur_Id").Hidden = True
    band.Columns("Planificateur_Heure").Header.Caption = "Heure"
    band.Columns("Planificateur_Actif").Header.Caption = "Activer"

    ' paramétrage colonne date
    band.Columns("Planificateur_Heure").Nullable = UltraWinGrid.Nullable.Null
    ' Clearing the time stores Null, which UpdatePlanificateur treats as a request to delete an
    ' existing scheduler row.
    band.Columns("Planificateur_Heure").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeWithSpin
    band.Columns("Planificateur_Heure").CellAppearance.TextHAlign = HAlign.Center

    band.Columns("Planificateur_Heure").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

    Dim row As UltraWinGrid.UltraGridRow

    ' Planificateur de traitement
    row = band.AddNew()
    row.Cells("Planificateur_Id").Value = -1
    row.Cells("Planificateur_Heure").Value = GetHeureTraitementParDefaut()
    row.Cells("Planificateur_Actif").Value = True
    row.Activation = UltraWinGrid.Activation.NoEdit
    grdPlanificateur.Rows.Move(row, 0)
    ' The "[H_SYN]" placeholder in the information label receives the default processing time as
    ' the grid displays it.
    lblInfoSynchro.Text = lblInfoSynchro.Text.Replace("[H_SYN]", row.Cells("Planificateur_Heure").Text)


    'Planificateur de fin de réservations   
    Dim HeureFinReservDJ As String = GetHeureFinReservationDuJour()
    Dim IncimportResDJ As String = ""
    ' The base count of 3 grows to 4 when the reservation end row is present.
    Dim NbPlanif As Integer = 3

    If HeureFinReservDJ IsNot Nothing Then
      row = band.AddNew()
      row.Cells("Planificateur_Id").Value = -2
      row.Cells("Planificateur_Heure").Value = HeureFinReservDJ
      row.Cells("Planificateur_Actif").Value = True
      row.Activation = UltraWinGrid.Activation.NoEdit
      grdPlanificateur.Rows.Move(row, 1)
      lblInfoReserv.Visible = True
      lblInfoReserv.Text = lblInfoReserv.Text.Replace("[H_RES]", HeureFinReservDJ)
      NbPlanif += 1
    Else
      lblInfoReserv.Visible = False
    End If


    ' The loop runs NbPlanif - Rows.Count + 1 times, or not at all when that is below 1. With no
    ' saved rows and no reservation row: Rows.Count = 1 and NbPlanif = 3, so 3 blank rows are
    ' added, giving 4 rows. With 2 saved rows: Rows.Count = 3, so 1 blank row is added. With 3
    ' saved rows none are added.
    For i As Integer = 0 To (NbPlanif - grdPlanificateur.Rows.Count)
      row = band.AddNew()
      row.Cells("Planificateur_Actif").Value = False
    Next


    grdPlanificateur.AutoFitStyle = UltraWinGrid.AutoFitStyle.ExtendLastColumn
    ' Commits the generated rows to the bound DataSet before the first row is activated.
    grdPlanificateur.UpdateData()
    grdPlanificateur.Rows(0).Activate()
  End Sub

  ''' <summary>
  ''' Only establishments that have a row in INT_EtabEspaceNum appear, through the inner join with
  ''' TSF_Etab. If the query fails, the grid keeps its previous data source and the tab visibility
  ''' is not recomputed.
  ''' </summary>
  Private Sub SelectConfig()
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim req As String = "  SELECT EtabEspaceNum_Id, TSF_Etab.Etab_Id, Etab_Nom, EtabEspaceNum_Login, EtabEspaceNum_Pwd,"
    req += "   EtabEspaceNum_AutorisePaiement, EtabEspaceNum_AutoriseReserv, EtabEspaceNum_BorneReserv"
    req += " FROM INT_EtabEspaceNum"
    req += "   INNER JOIN TSF_Etab ON INT_EtabEspaceNum.Etab_Id = TSF_Etab.Etab_Id"
    Dim ds As New DataSet
    If Not (Variables.BDD.ExecuteSelect(req, "Liste", ds)) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      grdConfig.DataSource = ds
      ModifGridConfig()
    End If
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub

  ''' <summary>
  ''' Saved times come back sorted by hour; ModifGridPlanificateur then places its generated rows
  ''' above them.
  ''' </summary>
  Private Sub SelectPlanificateur()
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim req As String = "  SELECT Planificateur_Id, Planificateur_Heure, Planificateur_Actif"
    req += " FROM INT_Planificateur ORDER BY Planificateur_Heure"
    Dim ds As New DataSet
    If Not (Variables.BDD.ExecuteSelect(req, "Planificateur", ds)) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      grdPlanificateur.DataSource = ds
      ModifGridPlanificateur()
    End If
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub

  ''' <summary>
  ''' Writes every establishment row, whether or not it changed. Default synchronisation accounts
  ''' are created first for any row whose payment or reservation flag switched from off to on. The
  ''' first failed UPDATE stops the loop, so earlier rows stay saved and the grid is not reloaded.
  ''' On success, grdConfig is reloaded.
  ''' </summary>
  Private Sub UpdateConfig()
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim row As UltraWinGrid.UltraGridRow
    Dim req As String

    For Each row In grdConfig.Rows
      If Not row.Cells("EtabEspaceNum_AutorisePaiement").OriginalValue AndAlso row.Cells("EtabEspaceNum_AutorisePaiement").Value Then
        InsertCompteSynchroDefaut(CInt(row.Cells("Etab_Id").Value))

      End If
      If Not row.Cells("EtabEspaceNum_AutoriseReserv").OriginalValue AndAlso row.Cells("EtabEspaceNum_AutoriseReserv").Value Then
        InsertCompteSynchroDefaut(CInt(row.Cells("Etab_Id").Value))
      End If
      req = "UPDATE INT_EtabEspaceNum "
      req += " SET "
      ' When either module is enabled, the credentials and both flags are saved. The Boolean
      ' values are concatenated into the SQL as the text True or False.
      If row.Cells("EtabEspaceNum_AutorisePaiement").Value OrElse row.Cells("EtabEspaceNum_AutoriseReserv").Value Then
        req += " EtabEspaceNum_Login = " & ToTxtBDD(row.Cells("EtabEspaceNum_Login").Text) & ", "
        req += " EtabEspaceNum_Pwd = " & ToTxtBDD(row.Cells("EtabEspaceNum_Pwd").Text) & ", "
        req += " EtabEspaceNum_AutorisePaiement = " & row.Cells("EtabEspaceNum_AutorisePaiement").Value & ", "
        req += " EtabEspaceNum_AutoriseReserv = " & row.Cells("EtabEspaceNum_AutoriseReserv").Value
      Else
        ' With both modules off, the credentials are emptied and the last synchronisation date is
        ' reset. The config internet link therefore asks for a new manual synchronisation after a
        ' module is re-enabled.
        req += " EtabEspaceNum_Login = '',"
        req += " EtabEspaceNum_Pwd = '',"
        req += " EtabEspaceNum_AutorisePaiement = False,"
        req += " EtabEspaceNum_AutoriseReserv = False,"
        req += " EtabEspaceNum_DateLastSynchro = NULL "
      End If
      req += " WHERE EtabEspaceNum_Id = " & row.Cells("EtabEspaceNum_Id").Value
      If Not (Variables.BDD.ExecuteUpdate(req)) Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Cursor.Current = Curseur(Curseurs.Fleche)
        Exit Sub
      End If
    Next
    SelectConfig()
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub

  ''' <summary>
  ''' Saves only rows whose data changed. A Null Id means a blank row to insert. A positive Id with
  ''' a Null time is deleted, and a positive Id with a time is updated. The generated rows with Ids
  ''' -1 and -2 match none of these branches and are skipped. The first failing statement stops the
  ''' loop; otherwise the grid is reloaded.
  ''' </summary>
  Private Sub UpdatePlanificateur()
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim row As UltraWinGrid.UltraGridRow
    Dim req As String

    For Each row In grdPlanificateur.Rows
      If row.DataChanged Then
        ' The padding rows added by ModifGridPlanificateur have no Id, so filling one in produces
        ' an INSERT with the next id.
        If IsDBNull(row.Cells("Planificateur_Id").Value) Then
          req = "INSERT INTO INT_Planificateur "
          req += " (Planificateur_Id, Planificateur_Heure, Planificateur_Actif)"
          req += " VALUES "
          req += " (NextId('INT_Planificateur'), "
          req += "'" & row.Cells("Planificateur_Heure").Text & "',"
          req += row.Cells("Planificateur_Actif").Value & ");"
          If Not (Variables.BDD.ExecuteInsert(req)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Fleche)
            Exit Sub
          End If
        Else
          ' Only positive Ids correspond to stored rows; the negative Ids belong to the generated
          ' rows.
          If row.Cells("Planificateur_Id").Value > 0 Then
            If IsDBNull(row.Cells("Planificateur_Heure").Value) Then
              req = "DELETE FROM INT_Planificateur "
              req += " WHERE Planificateur_Id = " & row.Cells("Planificateur_Id").Value
              If Not (Variables.BDD.ExecuteDelete(req)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Fleche)
                Exit Sub
              End If
            Else
              req = "UPDATE INT_Planificateur "
              req += " SET "
              req += " Planificateur_Heure = '" & row.Cells("Planificateur_Heure").Value & "',"
              req += " Planificateur_Actif = " & row.Cells("Planificateur_Actif").Value
              req += " WHERE Planificateur_Id = " & row.Cells("Planificateur_Id").Value
              If Not (Variables.BDD.ExecuteUpdate(req)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Fleche)
                Exit Sub
              End If
            End If
          End If
        End If
      End If
    Next
    SelectPlanificateur()
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub
#End Region

#Region "TabPagePaiement"
  ''' <summary>
  ''' Restricts the establishment selector to establishments whose payment flag is set in grdConfig,
  ''' and selects the first of them. The config tab must therefore already be loaded. With no such
  ''' establishment, EtabId stays 0 and the selector value is set to 0.
  ''' </summary>
  Private Sub ChargeTabPagePaiement()
    Dim EtabId As Integer = 0
    cboEtab.Rows.ColumnFilters.ClearAllFilters()
    cboEtab.Init()

    'Selectionner par defaut le 1er établissement
    Dim row As UltraWinGrid.UltraGridRow
    For Each row In grdConfig.Rows
      If row.Cells("EtabEspaceNum_AutorisePaiement").Value Then
        ' One Equals condition is added per payment-enabled establishment. With the logical
        ' operator set to Or, any one of them passes the filter.
        cboEtab.Rows.ColumnFilters.Item("Code").FilterConditions.Add(UltraWinGrid.FilterComparisionOperator.Equals, CInt(row.Cells("Etab_Id").Value))
        cboEtab.Rows.ColumnFilters.Item("Code").LogicalOperator = Infragistics.Win.UltraWinGrid.FilterLogicalOperator.Or
        If EtabId = 0 Then
          EtabId = row.Cells("Etab_Id").Value
        End If
      End If
    Next

    cboEtab.Value = EtabId
    ' The option about settling the oldest debt first is shown only when the HoteForfait
    ' application is active.
    chkEncaissElretraCreancePlusAncienne.Visible = ListAppli.Item(CInt(Appli.HoteForfait)).IsActivate()

    ' Removing the handler before adding it keeps exactly one subscription, however many times
    ' this tab is reloaded. RemoveHandler does nothing when the handler is not attached.
    RemoveHandler cboEtab.RowSelected, AddressOf cboEtab_RowSelected
    AddHandler cboEtab.RowSelected, AddressOf cboEtab_RowSelected
    SelectPaiement()
  End Sub

  ''' <summary>
  ''' Deletes the first selected payment row by its CompteSynchro_Id and reloads the grid on
  ''' success. The caller checks that a row is selected.
  ''' </summary>
  Private Sub DeletePaiement()
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim req As String
    req = "DELETE FROM INT_CompteSynchro"
    req += " WHERE CompteSynchro_Id = " & grdPaiement.Selected.Rows(0).Cells("CompteSynchro_Id").Value
    If Not (Variables.BDD.ExecuteDelete(req)) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      SelectPaiement()
    End If
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub
  ''' <summary>
  ''' The drop-down list is the column's shared editor, so its filters are cleared and rebuilt for
  ''' the cell being edited. Each other row's account adds a NotEquals condition, and all the
  ''' conditions are combined with And. For example, with rows holding 1 and -12, editing the first
  ''' row hides only -12 and keeps 1 available.
  ''' </summary>
  Private Sub FiltreListCompteAppli(ByVal cell As UltraWinGrid.UltraGridCell)
    Dim cbo As UltraWinGrid.UltraCombo = CType(cell.Column.EditorControl, UltraWinGrid.UltraCombo)
    cbo.Rows.ColumnFilters.ClearAllFilters()
    cbo.DisplayLayout.Bands(0).Columns("Compte_Lib").Width = grdPaiement.Bands(0).Columns("CompteAppli").Width
    Dim row As UltraWinGrid.UltraGridRow
    For Each row In grdPaiement.Rows
      If cell.Row.Index <> row.Index Then
        cbo.Rows.ColumnFilters.Item("CompteAppli").FilterConditions.Add(UltraWinGrid.FilterComparisionOperator.NotEquals, row.Cells("CompteAppli").Value)
        cbo.Rows.ColumnFilters.Item("CompteAppli").LogicalOperator = UltraWinGrid.FilterLogicalOperator.And
      End If
    Next
  End Sub

  ''' <summary>
  ''' Inserts the grid's last row, the one appended by the Add button, for the establishment in
  ''' cboEtab. A negative CompteAppli is stored as a positive Compte_Id with a Null Appli_Id; for
  ''' example, -12 gives Compte_Id 12. A positive value is stored as Appli_Id with a Null Compte_Id.
  ''' </summary>
  Private Sub InsertPaiement()
    Dim row As UltraWinGrid.UltraGridRow = grdPaiement.Rows(grdPaiement.Rows.Count - 1)
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim req As String
    req = "INSERT INTO INT_CompteSynchro "
    req += " (CompteSynchro_Id, Compte_Id, Appli_Id, Etab_Id, CompteSynchro_Lib"
    req += ") VALUES ("
    req += " NextId('INT_CompteSynchro'),"
    If row.Cells("CompteAppli").Value < 0 Then
      req += (row.Cells("CompteAppli").Value * -1) & ","
      req += " Null,"
    Else
      req += " Null,"
      req += row.Cells("CompteAppli").Value & ","
    End If
    req += cboEtab.Value & ","
    req += ToTxtBDD(row.Cells("CompteSynchro_Lib").Text)
    req += ")"
    If Not (Variables.BDD.ExecuteInsert(req)) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      SelectPaiement()
    End If
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub

  ''' <summary>
  ''' Every row needs an account and a non-blank label. For application accounts, the class-4
  ''' accounts linked to the establishment are queried to reject two applications that map to the
  ''' same accounting account. dicCompteAppli maps an accounting account id to the display text of
  ''' the first application found using it.
  ''' </summary>
  Private Function IsSaisieValidePaiement() As Boolean
    Dim dicCompteAppli As New Dictionary(Of Integer, String)
    Dim strErr As String
    Dim row As UltraWinGrid.UltraGridRow
    For Each row In grdPaiement.Rows
      If IsDBNull(row.Cells("CompteAppli").Value) Then
        grdPaiement.CellFocus(row.Cells("CompteAppli"), "Veuillez sélectionner un compte à synchroniser.")
        Return False
      End If
      If row.Cells("CompteSynchro_Lib").Text.Trim.Length = 0 Then
        grdPaiement.CellFocus(row.Cells("CompteSynchro_Lib"), "Veuillez saisir le texte du compte à afficher sur internet.")
        Return False
      End If

      If row.Cells("CompteAppli").Value > 0 Then
        ' recherche d'un compte 4 utilise deux fois
        Dim dsCompte As New DataSet
        Dim strSql As String
        strSql = " SELECT DISTINCT TSC_CptAffect.Compte_Id, CptAffect_Application As CptAffect "
        strSql += " FROM TSC_CptAffect "
        strSql += " INNER JOIN TSC_Compte on TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id"
        strSql += " WHERE Etab_Id = " & cboEtab.Value
        strSql += " AND TSC_Compte.Compte_Cpt_Affect LIKE '4%'"
        If Not Variables.BDD.ExecuteSelect(strSql, "Compte", dsCompte) Then
          MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Return False
        End If

        ' Data.GetCompteAffect returns the application's affectation code for TypeHote.Argent. The
        ' code is matched against the query's CptAffect alias.
        Dim cptAffect As Integer = Data.GetCompteAffect(row.Cells("CompteAppli").Value, TypeHote.Argent)
        Dim rowTSC_Compte As DataRow()
        rowTSC_Compte = dsCompte.Tables(0).Select("CptAffect=" & cptAffect)
        If cptAffect > 0 AndAlso rowTSC_Compte.Length > 0 Then
          Dim Compte_Application As Integer
          For Each rowDS As DataRow In rowTSC_Compte
            Compte_Application = CInt(rowDS("Compte_Id"))
            ' If applications A and B both map to account 7, the row for B fails with a message
            ' naming B and A.
            If dicCompteAppli.ContainsKey(Compte_Application) Then
              strErr = "L'application {0} utilise le même compte que l'application {1}." & vbCrLf
              strErr += "Veuillez sélectionner l'une ou l'autre application ou" & vbCrLf
              strErr += "modifier la Liaison des Comptes dans le menu Configuration / Comptes comptables."
              strErr = String.Format(strErr, row.Cells("CompteAppli").Text, dicCompteAppli(Compte_Application))
              grdPaiement.CellFocus(row.Cells("CompteAppli"), strErr)
              Return False
            End If
          Next
          ' Recording the account here lets a later row that maps to it be rejected. Add would
          ' throw on a duplicate key, but the check above returns before that can happen.
          dicCompteAppli.Add(Compte_Application, row.Cells("CompteAppli").Text)
        End If
      End If
    Next
    Return True
  End Function

  ''' <summary>
  ''' Lays out the payment grid. The account column gets a newly built drop-down list on every
  ''' reload, so newly activated applications or accounts appear after SelectPaiement.
  ''' </summary>
  Private Sub ModifPaiement()
    Dim band As UltraWinGrid.UltraGridBand = grdPaiement.Bands(0)
    band.Columns("CompteSynchro_Id").Hidden = True
    band.Columns("CompteSynchro_Lib").Header.Caption = "Libellé sur internet"
    band.Columns("CompteAppli").Header.Caption = "Comptes"
    band.Columns("CompteSynchro_Lib").MaxLength = 30
    band.Columns("CompteAppli").Width = 250

    band.Columns("CompteAppli").EditorControl = ListCompteAppli()
    band.Columns("CompteAppli").Style = UltraWinGrid.ColumnStyle.DropDownList
    band.Columns("CompteAppli").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate
    band.Override.BorderStyleRow = UIElementBorderStyle.None
    grdPaiement.AutoFitStyle = UltraWinGrid.AutoFitStyle.ExtendLastColumn
  End Sub

  ''' <summary>
  ''' Builds the account drop-down list used by the payment grid. It holds positive entries for each
  ''' active application in a fixed list, and negative entries (id × -1) for class-4 accounting
  ''' accounts that are not assigned to an application. Those accounts must be either unlinked to an
  ''' establishment or linked to one where payment is allowed. If the query fails, Nothing is
  ''' returned and ends up as the column's editor.
  ''' </summary>
  Private Function ListCompteAppli() As UltraWinGrid.UltraCombo
    Dim band As UltraWinGrid.UltraGridBand
    Dim dataTable As New DataTable
    Dim ds As New DataSet
    Dim combo As UltraWinGrid.UltraCombo = Nothing
    Cursor.Current = Curseur(Curseurs.Attente)

    Dim strSql As String = " SELECT DISTINCT TSC_Compte.Compte_Id, Compte_Lib"
    strSql += " FROM TSC_Compte"
    strSql += "   LEFT JOIN TSC_Cptaffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id"
    strSql += "   LEFT JOIN INT_EtabEspaceNum ON TSC_Cptaffect.Etab_Id = INT_EtabEspaceNum.Etab_Id"
    strSql += " WHERE Compte_Cpt_Affect like '4%'"
    strSql += "   AND (EtabEspaceNum_AutorisePaiement OR TSC_CptAffect.Etab_Id Is Null)"
    strSql += "   AND Appli_Id Is Null AND CptAffect_Application Is Null"
    strSql += " ORDER BY Compte_Lib"
    If Not Variables.BDD.ExecuteSelect(strSql, "Liste", ds) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      Dim ValLstCompteAppli As New List(Of Appli)
      dataTable.Columns.Add("CompteAppli", GetType(Integer))
      dataTable.Columns.Add("Compte_Lib", GetType(String))

      ' liste des comptes appli
      ValLstCompteAppli.Add(Appli.Hote)
      ' The order of this list is the order in which the application entries appear at the top of
      ' the drop-down list.
      ValLstCompteAppli.Add(Appli.Cantine)
      ValLstCompteAppli.Add(Appli.Jpc)
      ValLstCompteAppli.Add(Appli.HoteForfait)
      ValLstCompteAppli.Add(Appli.DroitPeage)
      ValLstCompteAppli.Add(Appli.VoucherVie)

      Dim cptApp As Appli
      For Each cptApp In ValLstCompteAppli
        If Variables.ListAppli(CInt(cptApp)).IsActivate() Then
          ' The empty Then branch leaves DroitPeage out of the list while the "UseAccesPeage"
          ' parameter is off.
          If cptApp = Appli.DroitPeage AndAlso Not Variables.ListParametre("UseAccesPeage").Parametre_Valeur Then
          Else
            dataTable.Rows.Add(cptApp, rmAppli.GetString(cptApp))
          End If
        End If
      Next

      ' liste application 4
      Dim row As DataRow
      For Each row In ds.Tables(0).Rows
        ' Accounting accounts are negated to keep them apart from Appli values in the same integer
        ' column. For example, Compte_Id 12 becomes -12, the same encoding that SelectPaiement's
        ' CASE produces.
        dataTable.Rows.Add(0 - CInt(row("Compte_Id")), row("Compte_Lib").ToString)
      Next

      combo = New UltraWinGrid.UltraCombo
      combo.BeginUpdate()
      combo.DataSource = dataTable
      combo.DisplayMember = "Compte_Lib"
      combo.ValueMember = "CompteAppli"
      band = combo.DisplayLayout.Bands(0)
      band.ColHeadersVisible = False
      band.Columns("CompteAppli").Hidden = True
      band.Columns("Compte_Lib").Width = grdPaiement.Bands(0).Columns("CompteAppli").Width
      band.Override.BorderStyleCell = UIElementBorderStyle.Solid
      band.Override.BorderStyleRow = UIElementBorderStyle.Solid
      combo.MaxDropDownItems = 30
      combo.EndUpdate()
    End If

    Return combo
  End Function

  ''' <summary>
  ''' Loads the synchronisation accounts of the establishment in cboEtab. Application rows appear as
  ''' their positive Appli_Id and accounting rows as Compte_Id × -1. Application rows are kept only
  ''' when the application's Appli_Azip is non-empty. The per-establishment payment option is then
  ''' read into the check box from the first INT_EtabEspaceNum row of that establishment.
  ''' </summary>
  Private Sub SelectPaiement()
    Dim dsParam As DataSet
    Dim ds As New DataSet
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim req As String
    req = " SELECT CompteSynchro_Id, "
    req += " CASE "
    req += "   WHEN INT_CompteSynchro.Appli_Id Is Not Null THEN INT_CompteSynchro.Appli_Id"
    req += "   ELSE  Compte_Id * -1"
    req += " END As CompteAppli, CompteSynchro_Lib"
    req += " FROM INT_CompteSynchro"
    req += " LEFT JOIN TSF_Appli ON INT_CompteSynchro.Appli_Id = TSF_Appli.Appli_Id"
    req += " WHERE Etab_Id = " & cboEtab.Value
    req += " AND (Appli_Azip <> '' OR INT_CompteSynchro.Appli_Id Is Null)"
    If Not (Variables.BDD.ExecuteSelect(req, "Liste", ds)) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      grdPaiement.DataSource = ds
      ModifPaiement()

      req = "  SELECT EtabEspaceNum_EncaissElretraCreancePlusAncienne"
      req += " FROM INT_EtabEspaceNum"
      req += " WHERE Etab_Id = " & cboEtab.Value
      dsParam = New DataSet
      If Not (Variables.BDD.ExecuteSelect(req, "ParamPaiement", dsParam)) Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        chkEncaissElretraCreancePlusAncienne.Checked = CBool(dsParam.Tables("ParamPaiement").Rows(0)("EtabEspaceNum_EncaissElretraCreancePlusAncienne"))
      End If

    End If
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub
  ''' <summary>
  ''' Updates each changed payment row, moving it to the establishment shown in cboEtab, using the
  ''' same sign encoding as InsertPaiement. The check box value is then saved. The first failed
  ''' UPDATE stops the method without saving the option. The grid is reloaded only after the option
  ''' is saved successfully.
  ''' </summary>
  Private Sub UpdatePaiement()
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim row As UltraWinGrid.UltraGridRow
    Dim req As String
    For Each row In grdPaiement.Rows
      If row.DataChanged Then
        req = "UPDATE INT_CompteSynchro "
        req += " SET "
        If row.Cells("CompteAppli").Value < 0 Then
          req += " Compte_Id = " & (row.Cells("CompteAppli").Value * -1) & ","
          req += " Appli_Id = Null,"
        Else
          req += " Compte_Id = Null,"
          req += " Appli_Id = " & row.Cells("CompteAppli").Value & ","
        End If
        req += " Etab_Id = " & cboEtab.Value & ","
        req += " CompteSynchro_Lib = " & ToTxtBDD(row.Cells("CompteSynchro_Lib").Text)
        req += " WHERE CompteSynchro_Id = " & row.Cells("CompteSynchro_Id").Value
        If Not (Variables.BDD.ExecuteUpdate(req)) Then
          MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Cursor.Current = Curseur(Curseurs.Fleche)
          Exit Sub
        End If
      End If
    Next

    req = "UPDATE INT_EtabEspaceNum "
    ' The check box state is concatenated into the SQL as the text True or False.
    req += " SET EtabEspaceNum_EncaissElretraCreancePlusAncienne = " & chkEncaissElretraCreancePlusAncienne.Checked
    req += " WHERE Etab_Id = " & cboEtab.Value
    If Not Variables.BDD.ExecuteUpdate(req) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      SelectPaiement()
    End If

    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub

#End Region

#Region "TabPageReserv"
  ''' <summary>
  ''' The reservation tab has only one grid to load.
  ''' </summary>
  Private Sub ChargeTabPageReserv()
    SelectReserv()
  End Sub

  ''' <summary>
  ''' There are no form-level checks for this tab. The terminal number is constrained by the mask
  ''' and the 1–99 range set in ModifReserv.
  ''' </summary>
  Private Function IsSaisieValideReserv() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' Lays out the reservation grid. The only editable column is the simulated reservation terminal:
  ''' a two-digit masked integer with spin buttons, limited to 1 through 99.
  ''' </summary>
  Private Sub ModifReserv()
    Dim band As UltraWinGrid.UltraGridBand = grdConfigReserv.Bands(0)
    band.Columns("EtabEspaceNum_Id").Hidden = True
    band.Columns("Etab_Id").Hidden = True
    band.Columns("Etab_Nom").Header.Caption = "Etablissements"
    band.Columns("EtabEspaceNum_BorneReserv").Header.Caption = "Borne réserv. simulée"
    band.Columns("Etab_Nom").Width = 200
    band.Columns("Etab_Nom").CellAppearance.ForeColor = Color.Gray
    band.Override.BorderStyleRow = UIElementBorderStyle.None

    band.Columns("EtabEspaceNum_BorneReserv").CellAppearance.TextHAlign = HAlign.Right
    band.Columns("EtabEspaceNum_BorneReserv").MaskInput = "nn"
    band.Columns("EtabEspaceNum_BorneReserv").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate
    band.Columns("EtabEspaceNum_BorneReserv").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
    band.Columns("EtabEspaceNum_BorneReserv").Style = UltraWinGrid.ColumnStyle.IntegerWithSpin
    band.Columns("EtabEspaceNum_BorneReserv").MinValue = 1
    band.Columns("EtabEspaceNum_BorneReserv").MaxValue = 99
    grdConfigReserv.AutoFitStyle = UltraWinGrid.AutoFitStyle.ExtendLastColumn
  End Sub

  ''' <summary>
  ''' Only establishments with reservations allowed are listed, so rows with reservations disabled
  ''' keep their terminal value untouched.
  ''' </summary>
  Private Sub SelectReserv()
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim req As String = "  SELECT EtabEspaceNum_Id, TSF_Etab.Etab_Id, Etab_Nom, EtabEspaceNum_BorneReserv"
    req += " FROM INT_EtabEspaceNum"
    req += "   INNER JOIN TSF_Etab ON INT_EtabEspaceNum.Etab_Id = TSF_Etab.Etab_Id"
    req += " WHERE EtabEspaceNum_AutoriseReserv"
    Dim ds As New DataSet
    If Not (Variables.BDD.ExecuteSelect(req, "Liste", ds)) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      grdConfigReserv.DataSource = ds
      ModifReserv()
    End If
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub

  ''' <summary>
  ''' Writes the terminal number of every row, changed or not. It stops at the first failed UPDATE.
  ''' Instead of requerying, it commits the grid's pending edits to its DataSet and clears the
  ''' active cell.
  ''' </summary>
  Private Sub UpdateReserv()
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim row As UltraWinGrid.UltraGridRow
    Dim req As String
    For Each row In grdConfigReserv.Rows
      req = "UPDATE INT_EtabEspaceNum "
      req += " SET EtabEspaceNum_BorneReserv = " & row.Cells("EtabEspaceNum_BorneReserv").Value
      req += " WHERE EtabEspaceNum_Id = " & row.Cells("EtabEspaceNum_Id").Value
      If Not (Variables.BDD.ExecuteUpdate(req)) Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Cursor.Current = Curseur(Curseurs.Fleche)
        Exit Sub
      End If
    Next
    grdConfigReserv.UpdateData()
    grdConfigReserv.ActiveCell = Nothing
    Cursor.Current = Curseur(Curseurs.Fleche)
  End Sub
#End Region

#Region "ChargeFeuille"
  ''' <summary>
  ''' The parameterless entry point loads the form and shows it.
  ''' </summary>
  Public Overrides Sub ChargeFeuille()
    ChargeFeuille(True)
  End Sub
  ''' <summary>
  ''' Marks the config tab as unloaded and selects it, so its data is loaded on selection. The other
  ''' tabs keep their loaded state. When Affiche is False, the form is prepared without being shown
  ''' or focused.
  ''' </summary>
  Public Overloads Sub ChargeFeuille(ByVal Affiche As Boolean)
    tabEspaceNum.Tabs("config").Tag = Nothing
    tabEspaceNum.SelectedTab = tabEspaceNum.Tabs("config")

    If Affiche Then
      Me.Visible = True
      Me.Focus()
    End If
  End Sub

#End Region

End Class
