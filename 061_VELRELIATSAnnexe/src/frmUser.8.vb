' Drives part of the user and group rights form. Option-set handlers keep each module's rights
' consistent: when its Visualisation set is at index 0, all other sets of that module are forced
' to 0. A double-click on a title label sets every right of a module at once. The user tab's
' button events switch the form between consultation and entry through ModeControlUser, which
' locks the other tabs, while ChargeTabUser and ResetTab use each tab's Tag as a loaded flag.
' Groups are read into grdGroupeUser, and each group row's Tag holds a Hashtable of rights that
' InsertGroupeUser and UpdateGroupeUser write to TSF_DroitGroupe inside one transaction.
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports Infragistics.Win


Partial Public Class frmUser
    Inherits FormTS

    ''' <summary>
    ''' Fires for a change on any of the four photocopy sets, not only Visualisation. While
    ''' Visualisation is at index 0, any attempt to raise another set also lands here and is pushed
    ''' back to 0. Each assignment below can raise this same handler again, but the repeated pass
    ''' only writes 0 again, so it settles.
    ''' </summary>
    Private Sub optsetPhotocopieVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPhotocopieHistorique.ValueChanged, optPhotocopieEdition.ValueChanged, optPhotocopieConfiguration.ValueChanged, optPhotocopieVisualisation.ValueChanged
        If CType(optPhotocopieVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optPhotocopieConfiguration, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optPhotocopieEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optPhotocopieHistorique, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the late-arrival module: Visualisation at index 0 forces Configuration,
    ''' Edition and Historique to 0.
    ''' </summary>
    Private Sub optsetRetardVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRetardHistorique.ValueChanged, optRetardEdition.ValueChanged, optRetardConfiguration.ValueChanged, optRetardVisualisation.ValueChanged
        If CType(optRetardVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optRetardConfiguration, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optRetardEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optRetardHistorique, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The access module also has a Telecommande set, so five sets are wired here and four are
    ''' forced to 0.
    ''' </summary>
    Private Sub optsetAccesVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAccesHistorique.ValueChanged, optAccesEdition.ValueChanged, optAccesConfiguration.ValueChanged, optAccesTelecommande.ValueChanged, optAccesVisualisation.ValueChanged
        If CType(optAccesVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optAccesConfiguration, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optAccesEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optAccesHistorique, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optAccesTelecommande, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same rule for key management, with the usual three dependent sets.
    ''' </summary>
    Private Sub optsetGestClefVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGestClefHistorique.ValueChanged, optGestClefEdition.ValueChanged, optGestClefConfiguration.ValueChanged, optGestClefVisualisation.ValueChanged
        If CType(optGestClefVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optGestClefConfiguration, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optGestClefEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optGestClefHistorique, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The cafeteria module adds Encaissement and PlageHoraire to the dependent sets, so six sets
    ''' are handled and five are reset.
    ''' </summary>
    Private Sub optsetCafeteriaVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCafeteriaHistorique.ValueChanged, optCafeteriaEdition.ValueChanged, optCafeteriaConfiguration.ValueChanged, optCafeteriaEncaissement.ValueChanged, optCafeteriaVisualisation.ValueChanged, optCafeteriaPlageHoraire.ValueChanged

        If CType(optCafeteriaVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optCafeteriaConfiguration, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optCafeteriaEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optCafeteriaHistorique, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optCafeteriaEncaissement, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optCafeteriaPlageHoraire, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' The disposable-card module has no Configuration or Historique set. Its dependents are
    ''' Activation, Brulage, ConsommationManuelle, Edition and Encaissement.
    ''' </summary>
    Private Sub optsetCarteJetableVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCarteJetableBrulage.ValueChanged, optCarteJetableConsommationManuelle.ValueChanged, optCarteJetableEdition.ValueChanged, optCarteJetableVisualisation.ValueChanged, optCarteJetableEncaissement.ValueChanged, optCarteJetableActivation.ValueChanged
        If CType(optCarteJetableVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optCarteJetableActivation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optCarteJetableBrulage, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optCarteJetableConsommationManuelle, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optCarteJetableEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optCarteJetableEncaissement, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The accounting module mixes prefixed sets with unprefixed ones (Transfert, Prelevement,
    ''' Encaissement, Facturation, PaiementSepare, Reaffectation, Remboursement). All nine hang on
    ''' optComptabiliteVisualisation, and a new accounting set must be added both to Handles and to
    ''' this list.
    ''' </summary>
    Private Sub optSetComptabilite_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRemboursement.ValueChanged, optComptabiliteVisualisation.ValueChanged, optComptabiliteEdition.ValueChanged, optComptabiliteConfiguration.ValueChanged, optTransfert.ValueChanged, optPrelevement.ValueChanged, optEncaissement.ValueChanged, optFacturation.ValueChanged, optPaiementSepare.ValueChanged, optReaffectation.ValueChanged

        If CType(optComptabiliteVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optComptabiliteConfiguration, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optComptabiliteEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optEncaissement, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optPrelevement, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optRemboursement, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optTransfert, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optFacturation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optReaffectation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optPaiementSepare, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Seven dependent sets follow optELRETRAVisualisation. A set added to the page must appear in
    ''' both the Handles clause and the reset list, or it will escape the rule.
    ''' </summary>
    Private Sub optSetELRETRA_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optELRETRAContentieux.ValueChanged, optELRETRAValidationEdition.ValueChanged, optELRETRAVisualisation.ValueChanged, optELRETRAModificationMultiple.ValueChanged, optELRETRAMaintenance.ValueChanged, optELRETRAEdition.ValueChanged, optELRETRAConfiguration.ValueChanged, optELRETRAModificationFiche.ValueChanged
        If CType(optELRETRAVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optELRETRAEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optELRETRAValidationEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optELRETRAConfiguration, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optELRETRAModificationFiche, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optELRETRAModificationMultiple, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optELRETRAMaintenance, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optELRETRAContentieux, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the survey module's Configuration, Edition and Historique sets.
    ''' </summary>
    Private Sub optsetSondageVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSondageConfiguration.ValueChanged, optSondageEdition.ValueChanged, optSondageHistorique.ValueChanged, optSondageVisualisation.ValueChanged
        If CType(optSondageVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optSondageConfiguration, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optSondageEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optSondageHistorique, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the articles-for-sale module.
    ''' </summary>
    Private Sub optsetArticleAVendreVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optArticleAVendreConfiguration.ValueChanged, optArticleAVendreEdition.ValueChanged, optArticleAVendreHistorique.ValueChanged, optArticleAVendreVisualisation.ValueChanged
        If CType(optArticleAVendreVisualisation, UltraWinEditors.UltraOptionSet).CheckedIndex = 0 Then
            CType(optArticleAVendreConfiguration, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optArticleAVendreEdition, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
            CType(optArticleAVendreHistorique, UltraWinEditors.UltraOptionSet).CheckedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Shared by every tab page. It looks up the child control under the pointer and hands it to
    ''' AfficherToolTip with the form's tooltip component. When the pointer is over empty page
    ''' space, GetChildAtPoint gives Nothing and that is what gets passed.
    ''' </summary>
    Private Sub tabPageConfig_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabPageGeneral.MouseMove, tabPageCarteJetable.MouseMove, tabPageSelf.MouseMove, tabPageReservation.MouseMove, tabPageCafeteria.MouseMove, tabPageRetard.MouseMove, tabPageAcces.MouseMove, tabPagePhotocopie.MouseMove, tabPageGestClef.MouseMove, tabPageComptabilite.MouseMove, tabPageFiches.MouseMove, tabPageAide.MouseMove, tabPageSondage.MouseMove, tabPageArticleAVendre.MouseMove
        Affichage.Affichage.AfficherToolTip(DirectCast(sender.GetChildAtPoint(e.Location), Control), Me.ToolTip)
    End Sub

#Region "BoutonsUser"

    ''' <summary>
    ''' The new line added by AddLineGroup is expected to be the grid's last row, since focus is put
    ''' on its User_Nom cell by index Rows.Count - 1.
    ''' </summary>
    Private Sub BoutonsUser_AjouterClick() Handles BoutonsUser.AjouterClick
        grdUser.ModeEdit = ModeEdit.Ajout
        ModeControlUser(True)
        AddLineGroup()
        grdUser.CellFocus(grdUser.Rows.Count - 1, "User_Nom")
    End Sub

    ''' <summary>
    ''' Leaving cell edit mode right after entering modification mode closes any cell editor that
    ''' was open, before the user starts changing values.
    ''' </summary>
    Private Sub BoutonsUser_ModifierClick() Handles BoutonsUser.ModifierClick
        grdUser.ModeEdit = ModeEdit.Modification
        ModeControlUser(True)
        grdUser.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
    End Sub

    ''' <summary>
    ''' Only the first selected row is considered. VerifUserUnique becomes True when at least one
    ''' other user has a child group row with Selection checked. Example: users A and B, A selected,
    ''' and B with no group ticked gives False, so the first warning is shown and nothing is
    ''' deleted. The checks then refuse deleting the only row and the user whose User_Id is 1, and
    ''' only after a Yes to the confirmation does DeleteUser run.
    ''' </summary>
    Private Sub BoutonsUser_SupprimerClick() Handles BoutonsUser.SupprimerClick
        If grdUser.Selected.Rows.Count > 0 Then

            Dim VerifUserUnique As Boolean = False
            For Each UsrGrid As Infragistics.Win.UltraWinGrid.UltraGridRow In grdUser.Rows
                If UsrGrid.Cells("User_Id").Text <> grdUser.Selected.Rows(0).Cells("User_Id").Text Then
                    For Each GrpGrid As Infragistics.Win.UltraWinGrid.UltraGridRow In UsrGrid.ChildBands(0).Rows
                        If CBool(GrpGrid.Cells("Selection").Value) Then VerifUserUnique = True
                    Next
                End If
            Next
            If Not VerifUserUnique Then
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxDeleteLastUser1") & vbCrLf & rmMessage.GetObject(Me.Name & ".MsgBoxSelectGroupForUser1"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ElseIf grdUser.Rows.Count = 1 Then
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxDeleteLastUser1") & vbCrLf & rmMessage.GetObject(Me.Name & ".MsgBoxDeleteLastUser2"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ElseIf grdUser.Selected.Rows(0).Cells("User_Id").Value = 1 Then
                MessageBox.Show("Suppression impossible" & vbCrLf & "L'utilisateur '" & grdUser.Selected.Rows(0).Cells("User_Nom").Value & "' ne peut pas être supprimé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ElseIf MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprUser"), Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                DeleteUser()
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectUser"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The insert/update choice reads BoutonsUser.ModeEdit, not grdUser.ModeEdit. When validation
    ''' fails, only BoutonsUser.Cancel is set, and the grid mode and tab locks stay as they are.
    ''' </summary>
    Private Sub BoutonsUser_ValiderClick() Handles BoutonsUser.ValiderClick
        If IsSaisieValideUser() Then
            ' Collapsing the row before saving comes first, ahead of InsertUser or UpdateUser
            ' reading the grid.
            grdUser.CollapseRow()
            If BoutonsUser.ModeEdit = ModeEdit.Ajout Then
                InsertUser()
            ElseIf BoutonsUser.ModeEdit = ModeEdit.Modification Then
                UpdateUser()
            End If
            grdUser.ModeEdit = ModeEdit.Rien
            ModeControlUser(False)
            ' Clears the loaded flag of every other tab, so they are reloaded when next shown
            ' after this save.
            ResetTab()
        Else
            BoutonsUser.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Leaves entry mode and reloads the user list through SelectListeUser, so grid edits made
    ''' since Ajouter or Modifier are not kept.
    ''' </summary>
    Private Sub BoutonsUser_AnnulerClick() Handles BoutonsUser.AnnulerClick
        grdUser.ModeEdit = ModeEdit.Rien
        ModeControlUser(False)
        SelectListeUser()
    End Sub

#End Region

#Region "Fonctions"

    ''' <summary>
    ''' Marks the shown tab as loaded through its Tag, loads the page matching its key, then returns
    ''' to consultation mode, which re-enables every tab. A key other than Groupe or Utilisateur
    ''' loads nothing but still resets the mode.
    ''' </summary>
    Private Sub ChargeTabUser()
        tabUser.SelectedTab.Tag = True
        Select Case tabUser.SelectedTab.Key
            Case "Groupe"
                ChargeTabPageGroupe()
            Case "Utilisateur"
                ChargeTabPageUtilisateur()
        End Select

        ModeControlUser(False)
    End Sub

    ''' <summary>
    ''' Mise en mode saisie ou consultation : pendant la saisie seul l'onglet affiché reste accessible,
    ''' et sur l'onglet Groupe les droits du groupe ouvert suivent le mode.
    ''' </summary>
    Private Sub ModeControlUser(ByVal Saisie As Boolean)
        Dim tab As UltraWinTabControl.UltraTab

        ' The selected tab is always left enabled. In entry mode every other tab is disabled, and
        ' in consultation mode all of them are enabled again.
        For Each tab In tabUser.Tabs
            If tab.Selected Then
                tab.Enabled = True
            Else
                tab.Enabled = Not Saisie
            End If
        Next

        Select Case tabUser.SelectedTab.Key
            Case "Groupe"
                ModeGroupe(Saisie)
        End Select

        ModeSaisie = Saisie
    End Sub

    ''' <summary>
    ''' ChargeTabUser sets Tag to True when it loads a tab. Here every flag is cleared, and then
    ''' only the current tab is marked again, since its data was just refreshed.
    ''' </summary>
    Private Sub ResetTab()
        Dim tab As UltraWinTabControl.UltraTab

        For Each tab In tabUser.Tabs
            tab.Tag = False
        Next
        tabUser.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Puts the group page back in consultation mode, applies the DroitGroupeUser right to the
    ''' group buttons, and loads the group and establishment lists. An exception raised while wiring
    ''' the title labels is swallowed, so the page still finishes loading.
    ''' </summary>
    Private Sub ChargeTabPageGroupe()
        BoutonsGroupeUser.ModeEdit = ModeEdit.Rien
        grdGroupeUser.ModeEdit = ModeEdit.Rien
        BoutonsGroupeUser.AccesBoutons(Droit.DroitGroupeUser)
        Call SelectListeGroupeUser()
        Call SelectListeEtab()
        Try
            InitControl()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Looks two levels deep only: the containers in tabDroits and their direct children. Each
    ''' UltraLabel whose name contains lblTitreAccesType gets a tooltip and the DblClick_Label
    ''' handler.
    ''' </summary>
    Private Sub InitControl()
        Dim labelSuperieur As Control
        Dim leControl As Control
        For Each labelSuperieur In tabDroits.Controls
            For Each leControl In labelSuperieur.Controls
                If TypeOf leControl Is Infragistics.Win.Misc.UltraLabel Then
                    If leControl.Name.IndexOf("lblTitreAccesType") <> -1 Then
                        Dim ttpi As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                        ttpi.ToolTipText = "Double click en mode Ajout/Modification pour changer toutes les valeurs."
                        ToolTip.SetUltraToolTip(leControl, ttpi)
                        AddHandler leControl.DoubleClick, New EventHandler(AddressOf DblClick_Label)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Acts only while the group buttons are in add or modify mode, and never on the group whose
    ''' GroupeUser_Id is 1. The target value is the single character right after the 17-character
    ''' prefix lblTitreAccesType. Example: lblTitreAccesType2 gives StateDroit 2, and
    ''' lblTitreAccesType0 gives 0. The Length &gt; 17 check keeps Substring(17, 1) in range, and
    ''' only digits 0 to 9 can be read.
    ''' </summary>
    Private Sub DblClick_Label(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lbl As Infragistics.Win.Misc.UltraLabel = CType(sender, Infragistics.Win.Misc.UltraLabel)
        If BoutonsGroupeUser.ModeEdit <> ModeEdit.Rien Then
            If lbl.Name.Length > 17 Then
                If IsNumeric(lbl.Name.Substring(17, 1)) Then
                    If Not grdGroupeUser.ActiveRow Is Nothing Then
                        If grdGroupeUser.ActiveRow.Cells("GroupeUser_Id").Value = 1 Then
                            Exit Sub
                        End If
                    End If
                    Dim StateDroit As Integer = CInt(lbl.Name.Substring(17, 1))
                    ' Changement du sous menu en visualisation pour que l'on puisse toucher à l'acces.
                    Dim leControl As Control
                    ' For a non-zero value, the module's Visualisation set is first moved to index
                    ' 1. Otherwise the ValueChanged rule above would push every other set of the
                    ' container back to 0 as soon as it is raised.
                    If StateDroit <> 0 Then
                        For Each leControl In lbl.Parent.Controls
                            If TypeOf leControl Is Infragistics.Win.UltraWinEditors.UltraOptionSet Then
                                If leControl.Name.IndexOf("Visualisation") <> -1 Then
                                    CType(leControl, Infragistics.Win.UltraWinEditors.UltraOptionSet).CheckedIndex = 1
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    ' Walks the option sets that share the label's parent container. For 0, the
                    ' sets met before Visualisation are set to 0 directly; then Visualisation is
                    ' set to 0 and the loop exits, leaving its ValueChanged handler to zero the
                    ' rest. For a non-zero value, Visualisation keeps 1 and every other set
                    ' receives StateDroit.
                    For Each leControl In lbl.Parent.Controls
                        If TypeOf leControl Is Infragistics.Win.UltraWinEditors.UltraOptionSet Then
                            If leControl.Name.IndexOf("Visualisation") <> -1 Then
                                If StateDroit = 0 Then
                                    CType(leControl, Infragistics.Win.UltraWinEditors.UltraOptionSet).CheckedIndex = 0
                                    Exit Sub
                                Else
                                    Continue For
                                End If
                            End If

                            CType(leControl, Infragistics.Win.UltraWinEditors.UltraOptionSet).CheckedIndex = StateDroit
                        End If
                    Next
                End If
            End If
        End If
    End Sub

#End Region

#Region "Gestion Groupe"

    ''' <summary>
    ''' Loads groups sorted by label. Filling and the ModifGridGroupeUser layout both happen between
    ''' BeginUpdate and EndUpdate, so the grid repaints once. The wait cursor is shown meanwhile.
    ''' </summary>
    Private Sub SelectListeGroupeUser()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim cmdRE As String = "SELECT GroupeUser_Id, GroupeUser_Lib "
        cmdRE += "FROM TSF_GroupeUser "
        cmdRE += "ORDER BY GroupeUser_Lib "
        grdGroupeUser.BeginUpdate()
        grdGroupeUser.RempliGrid(cmdRE, True, False, False, False)
        ModifGridGroupeUser()
        grdGroupeUser.EndUpdate()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Saves a new group and its rights in one transaction. A failure at any step shows
    ''' BDD.ErrorMessage and jumps to Fin, where the only statement is restoring the cursor. On
    ''' success the group list is reloaded.
    ''' </summary>
    Private Sub InsertGroupeUser()
        Dim ds As New DataSet
        Dim cmdRE As String
        Dim GroupeId As Integer
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' The new group id is asked of the database through NextId before the insert, because the
        ' same id is needed for every TSF_DroitGroupe row written below.
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSF_GroupeUser')", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        GroupeId = CInt(ds.Tables(0).Rows(0).Item(0))


        cmdRE = "INSERT INTO TSF_GroupeUser "
        cmdRE += "(GroupeUser_Id, GroupeUser_Lib) "
        cmdRE += "VALUES ("
        cmdRE += GroupeId & ", "
        ' The label is read from the grid's last row, which is where the added group line is
        ' expected to be.
        cmdRE += Conversion.Convert.ToTxtBDD(grdGroupeUser.Rows(grdGroupeUser.Rows.Count - 1).Cells("GroupeUser_Lib").Text) & " "
        cmdRE += ")"
        If Not BDD.ExecuteInsert(cmdRE, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' The new row's Tag holds a Hashtable whose integer keys are Droit values. Each entry
        ' exposes TypeAcces and Particularite, and one TSF_DroitGroupe row is written per entry.
        Dim monUsr As Hashtable = CType(grdGroupeUser.Rows(grdGroupeUser.Rows.Count - 1).Tag, Hashtable)
        For Each cleKey As Integer In monUsr.Keys
            Dim partic As String = String.Empty
            Dim leDroit As Droit = CType(cleKey, Droit)
            ' A Nothing Particularite is replaced by an empty string before it goes through
            ' ToTxtBDD.
            If monUsr.Item(leDroit).Particularite Is Nothing Then
                partic = String.Empty
            Else
                partic = monUsr.Item(leDroit).Particularite
            End If
            cmdRE = "INSERT INTO TSF_DroitGroupe "
            cmdRE += "(DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
            cmdRE += "VALUES ("
            ' Each rights row gets its own id from NextId, evaluated by the database inside the
            ' INSERT itself.
            cmdRE += "NextId('TSF_DroitGroupe'), "
            cmdRE += GroupeId & ", "
            ' Concatenating the Droit enum writes its numeric value into the SQL text.
            cmdRE += leDroit & ", "
            cmdRE &= monUsr.Item(leDroit).TypeAcces & ", "
            cmdRE += Conversion.Convert.ToTxtBDD(partic) & " "
            cmdRE += ")"
            If Not BDD.ExecuteInsert(cmdRE, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
        Next

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SelectListeGroupeUser()
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Saves every group row in one transaction. The label UPDATE is issued only for rows with
    ''' DataChanged, but rights are rewritten for every row: all TSF_DroitGroupe rows of the group
    ''' are deleted and then rebuilt from the row's Tag. Example: three groups with one renamed
    ''' gives 1 UPDATE, 3 DELETEs and one INSERT per right in each of the three groups.
    ''' </summary>
    Private Sub UpdateGroupeUser()
        Dim cmdRe As String
        Dim lerow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        For Each lerow In grdGroupeUser.Rows
            If lerow.DataChanged Then
                cmdRe = "UPDATE TSF_GroupeUser "
                cmdRe += "SET "
                cmdRe += "GroupeUser_Lib = " & Conversion.Convert.ToTxtBDD(lerow.Cells("GroupeUser_Lib").Text) & " "
                cmdRe += "WHERE GroupeUser_Id = " & lerow.Cells("GroupeUser_Id").Text & " "
                If Not BDD.ExecuteUpdate(cmdRe, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If

            cmdRe = "DELETE "
            cmdRe += "FROM TSF_DroitGroupe "
            cmdRe += "WHERE GroupeUser_Id = " & lerow.Cells("GroupeUser_Id").Text & " "
            If Not BDD.ExecuteDelete(cmdRe, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
            Dim monUsr As Hashtable = CType(lerow.Tag, Hashtable)
            For Each cleKey As Integer In monUsr.Keys
                Dim leDroit As Droit = CType(cleKey, Droit)
                cmdRe = "INSERT INTO TSF_DroitGroupe "
                cmdRe += "(DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
                cmdRe += "VALUES ("
                cmdRe += "NextId('TSF_DroitGroupe'), "
                cmdRe += lerow.Cells("GroupeUser_Id").Text & ", "
                cmdRe += leDroit & ", "
                cmdRe &= monUsr.Item(leDroit).TypeAcces & ", "
                ' Particularite is passed as is here, without the empty-string substitution used
                ' in InsertGroupeUser.
                cmdRe &= Conversion.Convert.ToTxtBDD(monUsr.Item(leDroit).Particularite) & " "
                cmdRe += ")"
                If Not BDD.ExecuteInsert(cmdRe, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

            Next
        Next

        ' Nothing is committed until all rows have been processed, so a failure at any row jumps
        ' to Fin before this commit.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SelectListeGroupeUser()
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

#End Region

End Class
