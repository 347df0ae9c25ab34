' Drives the user-group side of a user administration form: a tab control, a grid of user groups
' with add, modify, delete, validate and cancel buttons, and groups of permission options.
' Expanding a group row shows its rights through AfficheDroits, and collapsing it stores them back
' in the row's Tag through RecupDroits. Validation inserts or updates depending on the button
' bar's edit mode, then clears the grid's edit mode, resets the tabs and reloads global rights.
' The group whose Id is 1 cannot be deleted and gets restricted editing. Each visualisation option
' forces its dependent options back to index 0.
Imports VELRELIA.Global

Partial Public Class frmUser
    Inherits VELRELIA.Forms.FormTS

#Region " frmUser "
    ''' <summary>
    ''' Chargement de la form
    ''' </summary>
    Private Sub frmUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handler is attached here, so tab changes start calling tabUser_SelectedTabChanged
        ' only once the form has loaded.
        AddHandler tabUser.SelectedTabChanged, New Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventHandler(AddressOf tabUser_SelectedTabChanged)
    End Sub

    ''' <summary>
    ''' Reacting to the Ferme event closes the form and then disposes it, in that order.
    ''' </summary>
    Private Sub frmUser_Ferme() Handles Me.Ferme
        Me.Close()
        Me.Dispose()
    End Sub

#End Region

#Region " tabUser "
    ''' <summary>
    ''' Change d'onglet
    ''' </summary>
    Private Sub tabUser_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' The selected tab's Tag acts as a loaded flag. A tab whose Tag is Nothing or False goes
        ' through ChargeTabUser, and any other Tag leaves the tab as it is.
        If tabUser.SelectedTab.Tag Is Nothing Or tabUser.SelectedTab.Tag = False Then
            ' Charge l'affichage de l'onglet
            Me.ChargeTabUser()
        End If
    End Sub
#End Region

#Region " grdGroupeUser "

    ''' <summary>
    ''' Replie une ligne du grid
    '''</summary>
    Private Sub grdGroupeUser_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdGroupeUser.AfterRowCollapsed

        ' Cache les droits
        tabDroits.Visible = False

        ' Sauvegarde les modifications
        e.Row.Tag = RecupDroits()

        ' Distanciation entre lignes
        e.Row.RowSpacingAfter = iRowSpace

    End Sub

    ''' <summary>
    ''' Verifie si un groupe du grid peut être etendu
    '''</summary>
    Private Sub grdGroupeUser_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grdGroupeUser.BeforeRowExpanded

        ' Sélection de la ligne
        grdGroupeUser.ActiveRow = e.Row

        ' Recherche des droits
        AfficheDroits(e.Row)

        ' Grise onglet si Id du groupe est 1 et en mode modification
        ModeGroupe(e.Row.Cells("GroupeUser_Id").Value <> 1 AndAlso Not grdGroupeUser.ModeEdit = 0)
    End Sub

#End Region

#Region " BoutonsGroupeUser "
    ''' <summary>
    ''' The new row gets Id -1. That value differs from 1, so the protected-group rules never apply
    ''' to a row that has not been saved yet.
    ''' </summary>
    Private Sub BoutonsGroupeUser_AjouterClick() Handles BoutonsGroupeUser.AjouterClick

        ' Ajoute une ligne
        Dim newRow As Infragistics.Win.UltraWinGrid.UltraGridRow = grdGroupeUser.Bands(0).AddNew()

        ' Défini les valeurs par défaut
        newRow.Cells("GroupeUser_Id").Value = -1

        ' MaJ des cellules
        grdGroupeUser.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)

        ' Active le mode edition
        grdGroupeUser.ModeEdit = ControlsLook.ModeEdit.Ajout

        ' Focus sur le dernier de la liste
        grdGroupeUser.CellFocus(grdGroupeUser.Rows.Count - 1, "GroupeUser_Lib")

        ' Changement mode
        Me.ModeControlUser(True)

    End Sub

    ''' <summary>
    ''' ModeControlUser receives False when the active row is group 1, and True for any other group.
    ''' </summary>
    Private Sub BoutonsGroupeUser_ModifierClick() Handles BoutonsGroupeUser.ModifierClick

        ' Active le mode edition
        grdGroupeUser.ModeEdit = ControlsLook.ModeEdit.Modification

        ' MaJ des cellules
        grdGroupeUser.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

        ' Grise onglet si Id du groupe est 1 et en mode modification
        Me.ModeControlUser(grdGroupeUser.ActiveRow.Cells("GroupeUser_Id").Value <> 1)

    End Sub


    Private Sub BoutonsGroupeUser_SupprimerClick() Handles BoutonsGroupeUser.SupprimerClick

        ' A selection is checked first, so clicking with nothing selected only shows the
        ' select-a-group message.
        If grdGroupeUser.Selected.Rows.Count > 0 Then

            ' Deletion is refused whenever the grid holds a single row, even if that row is not
            ' group 1.
            If grdGroupeUser.Rows.Count = 1 Then

                ' Si il reste 1 groupe validé
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxDeleteLastGroupUser1") & vbCrLf & rmMessage.GetObject(Me.Name & ".MsgBoxDeleteLastGroupUser2"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Else

                ' Si Id Groupe Admin
                If grdGroupeUser.Selected.Rows(0).Cells("GroupeUser_Id").Value = 1 Then

                    ' Message
                    MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprGroupAdmin") & vbCrLf & rmMessage.GetObject(Me.Name & ".MsgBoxDeleteLastGroupUser2"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Else
                    ' Only a Yes answer deletes. DeleteGroupeUser runs first and ResetTab follows,
                    ' so the tabs are rebuilt after the row is gone.
                    If MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprGroupUser"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then

                        ' Suppression
                        DeleteGroupeUser()

                        ResetTab()

                    End If

                End If

            End If

        Else

            ' Message
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectGroupUser"), Application.ProductName, MessageBoxButtons.OK)

        End If

    End Sub


    Private Sub BoutonsGroupeUser_ValiderClick() Handles BoutonsGroupeUser.ValiderClick

        ' Invalid input skips every save and reset step below.
        If IsSaisieValideGroupeUser() Then

            ' Replie la grille si ouverte
            grdGroupeUser.CollapseRow()

            ' The mode is read from the button bar, not the grid. If the mode is neither Ajout nor
            ' Modification, nothing is saved, but the reset steps still run.
            If BoutonsGroupeUser.ModeEdit = ControlsLook.ModeEdit.Ajout Then

                ' Nouveau groupe
                InsertGroupeUser()

            ElseIf BoutonsGroupeUser.ModeEdit = ControlsLook.ModeEdit.Modification Then

                ' Update du groupe
                UpdateGroupeUser()

            End If

            ' Désactive le mode edition
            grdGroupeUser.ModeEdit = 0

            Me.ModeControlUser(False)

            ' The tabs are reset and global rights are reinitialised only after the insert or
            ' update, so they reflect the saved group.
            ResetTab()

            ' Réinitialise droit global
            GlobalInit.InitGlobalDroit()

        Else

            ' Setting the bar's Cancel flag leaves the grid in edit mode so the user can correct
            ' the input.
            BoutonsGroupeUser.Cancel = True

        End If

    End Sub

    Private Sub BoutonsGroupeUser_AnnulerClick() Handles BoutonsGroupeUser.AnnulerClick

        ' Désactive le mode edition
        grdGroupeUser.ModeEdit = 0
        Me.ModeControlUser(False)
        ' Reloading the group list drops any unsaved edits left in the grid.
        SelectListeGroupeUser()

    End Sub

#End Region 'BoutonsGroupeUser

#Region " Forçage visu "
    Private Sub optsetSelfVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles optSelfVisualisation.ValueChanged, optSelfConfiguration.ValueChanged, _
    optSelfEdition.ValueChanged, optSelfHistorique.ValueChanged, optSelfPlageHoraire.ValueChanged
        ' This handler also runs when a dependent option changes. For example, while Visualisation
        ' is at 0, setting Edition to 1 is put straight back to 0.
        If optSelfVisualisation.CheckedIndex = 0 Then
            optSelfConfiguration.CheckedIndex = 0
            optSelfEdition.CheckedIndex = 0
            optSelfHistorique.CheckedIndex = 0
            optSelfPlageHoraire.CheckedIndex = 0
        End If
    End Sub
    Private Sub optsetAideVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles optAideVisualisation.ValueChanged, optAideConfiguration.ValueChanged, _
    optAideEdition.ValueChanged, optAideHistorique.ValueChanged
        ' Same rule for the four Aide options. Plage horaire is not part of this set.
        If optAideVisualisation.CheckedIndex = 0 Then
            optAideConfiguration.CheckedIndex = 0
            optAideEdition.CheckedIndex = 0
            optAideHistorique.CheckedIndex = 0
        End If
    End Sub
    Private Sub optsetReservationVisualisation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles optReservationVisualisation.ValueChanged, optReservationConfiguration.ValueChanged, _
    optReservationEdition.ValueChanged, optReservationHistorique.ValueChanged
        ' Same rule for the four Reservation options.
        If optReservationVisualisation.CheckedIndex = 0 Then
            optReservationConfiguration.CheckedIndex = 0
            optReservationEdition.CheckedIndex = 0
            optReservationHistorique.CheckedIndex = 0
        End If
    End Sub
#End Region

End Class
