' Manages groups of hosts (TSF_Groupe) and host-to-group links (TSF_GroupeHote) across three tabs:
' the group list, the members of chosen groups, and hosts that belong to no group. Each tab is
' filled on demand. Its Tag becomes True once loaded, and ResetTab or the member actions set tags
' back so a stale tab reloads when it is next selected. The two button bars (BoutonsGroupe,
' BoutonsMembre) put a grid into editing. Valider then writes through BDD.Open, one statement per
' row, and BDD.Close, and reloads the grid, while Annuler reloads from the database. The checkbox
' grid grdComboGroupe holds the chosen groups. CellChange copies them into cboGroupe, and
' SelectListeHote, UpdateHote and DeleteHote read them as the group filter. Printing copies a
' grid's DataTable to an XML file and opens the Crystal form with a report code.
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage.Affichage
Imports System.Resources.ResourceManager
Imports System.Resources.ResXResourceSet
Imports VELRELIA.Ressources.Ressources
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Form for maintaining groups and their member hosts; the first tab is loaded by ChargeFeuille and
''' the others on selection.
''' </summary>
Public Class frmGroupe

#Region "Déclarations des variables"

    Dim iRowSpace As Integer

    ''' <summary>
    ''' Message texts are looked up with keys built from the form name plus a suffix (Me.Name &amp;
    ''' ".MsgBox..."); the print routines use a key under the frmHote prefix instead.
    ''' </summary>
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Column captions for all three grids come from this resource set, keyed by form name, a dot
    ''' and the column key.
    ''' </summary>
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

#Region "Déclaration des evènements sur la feuille"

    ''' <summary>
    ''' Tab-change handling is attached here with AddHandler; the content of the first tab comes
    ''' from ChargeFeuille, which sets the tab tags itself.
    ''' </summary>
    Private Sub frmGroupe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Gestion du changement de tab (grille)
        AddHandler tabGroupe.SelectedTabChanged, AddressOf tabGroupe_SelectedTabChanged

    End Sub

    ''' <summary>
    ''' A tab reloads when its Tag is Nothing (never loaded) or False (marked stale by ResetTab, or
    ''' by the member actions for SansGroupe); ChargeTabGroupe sets it to True again.
    ''' </summary>
    Private Sub tabGroupe_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)

        ' On appelle la fonction de chargement du tab uniquement si celui ci n'est pas déja rempli 
        If tabGroupe.SelectedTab.Tag Is Nothing Or tabGroupe.SelectedTab.Tag = False Then
            ChargeTabGroupe()
        End If

    End Sub

    ''' <summary>
    ''' The blank row is appended at the end of the grid, and InsertGroupe later reads the last row,
    ''' so the new row must stay last until Valider. Column 1 is focused because column 0 is the
    ''' hidden Groupe_Id; with 5 groups, AddNew gives 6 rows and focus goes to row index 5.
    ''' </summary>
    Private Sub BoutonsGroupe_AjouterClick() Handles BoutonsGroupe.AjouterClick

        ' La grille passe en mode modif
        ' de Lecture à Modification
        grdGroupe.ModeEdit = ModeEdit.Modification

        ' L'utilisateur peut saisir ou modifier
        ModeControlGroupe(True)

        ' Ajout d'une nouvelle ligne dans la grille
        grdGroupe.Bands(0).AddNew()

        ' On positionne le curseur sur la colonne 1 de la NvlLigne créé:On met 1 pour ignorer la colonne "Groupe_Id" >0 et <haut
        grdGroupe.CellFocus(grdGroupe.Rows.Count - 1, 1)

    End Sub

    ''' <summary>
    ''' Only switches the grid to editing; UpdateGroupe later writes every row whose DataChanged
    ''' flag is set.
    ''' </summary>
    Private Sub BoutonsGroupe_ModifierClick() Handles BoutonsGroupe.ModifierClick

        ' La grille passe en mode modif
        ' de Lecture à Modification
        grdGroupe.ModeEdit = ModeEdit.Edit

        ' L'utilisateur peut saisir ou modifier
        ModeControlGroupe(True)

    End Sub

    ''' <summary>
    ''' Checks only the first selected row, which is enough because ModifGridGroupe sets single-row
    ''' selection on this grid. A group with hosts can be deleted only when every host belongs to
    ''' one of the user's establishments; DeleteGroupe then removes the selected rows.
    ''' </summary>
    Private Sub BoutonsGroupe_SupprimerClick() Handles BoutonsGroupe.SupprimerClick

        ' Supprime les lignes sélectionnées
        If grdGroupe.Selected.Rows.Count > 0 Then

            'On vérifie si le groupe contient des hôtes
            Dim dtsGroupe As New DataSet
            Dim sRequeteSQL As String
            Dim iNbHotes As Integer

            ' Returns one row per establishment, with the host count in column 0, which is the
            ' column CalculNbHote sums.
            sRequeteSQL = "SELECT COUNT (TSF_GroupeHote.Hote_Id) AS NbHote, Etab_Id "
            sRequeteSQL &= " FROM TSF_GroupeHote "
            sRequeteSQL &= "   INNER JOIN TSF_Hote ON TSF_GroupeHote.Hote_Id = TSF_Hote.Hote_Id"
            sRequeteSQL &= " WHERE Groupe_Id = " & grdGroupe.Selected.Rows(0).Cells("Groupe_Id").Text
            sRequeteSQL &= " GROUP BY Etab_Id"

            If Not BDD.ExecuteSelect(sRequeteSQL, "Hote", dtsGroupe) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Total over all establishments; for rows (3, Etab 1) and (2, Etab 4), iNbHotes is 5.
            iNbHotes = CalculNbHote(dtsGroupe.Tables(0).Rows)

            If iNbHotes > 0 Then
                Dim sMessage As String = ""
                'Le groupe contient des utilisateurs
                'Je verifie que tous les utilisateurs appartiennent bien à l'établissement de l'utilisateur
                Dim iNbHotesEtab As Integer = CalculNbHote(dtsGroupe.Tables(0).Select("Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ")"))
                ' DataTable.Select keeps only the rows of the user's establishments. If the user's
                ' list holds only Etab 1, iNbHotesEtab is 3, not 5, and the deletion is refused in
                ' the Else branch.
                If iNbHotesEtab = iNbHotes Then
                    ' Picks the singular or plural wording from the count.
                    If iNbHotesEtab = 1 Then
                        sMessage = iNbHotesEtab & " personne est affectée à ce groupe." & vbCrLf
                    Else
                        sMessage = iNbHotesEtab & " personnes sont affectées à ce groupe." & vbCrLf
                    End If
                    sMessage &= "En supprimant ce groupe, vous supprimez également ces affectations." & vbCrLf & vbCrLf
                    sMessage &= "Voulez-vous continuer ?"
                    If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                        Exit Sub
                    End If
                Else
                    ' Any host outside the user's establishments blocks the deletion entirely;
                    ' nothing is written.
                    sMessage &= "Il y des personnes qui appartiennent à un autre établissement." & vbCrLf & vbCrLf
                    sMessage &= "Impossible de supprimer ce groupe avec votre compte utilisateur." & vbCrLf
                    MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Else
                'Je demande confirmation
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprGroupe"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            'Suppression du groupe
            Call DeleteGroupe()
            ' The other tabs list groups and memberships, so they are marked stale and reload on
            ' their next selection.
            Call ResetTab()

        Else
            'Inviter à sélectionner au moins un groupe
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectGroupe"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    ''' <summary>
    ''' When validation fails, Cancel is set on the button bar and nothing is written.
    ''' IsSaisieValideGroupe has already focused the empty label cell.
    ''' </summary>
    Private Sub BoutonsGroupe_ValiderClick() Handles BoutonsGroupe.ValiderClick

        ' Valider : enregistrer sans partir
        If IsSaisieValideGroupe() Then
            ' The buttons' mode: Ajout after Ajouter, Modif after Modifier. InsertGroupe writes only
            ' the last grid row; UpdateGroupe writes every changed row.
            If BoutonsGroupe.ModeEdit = ModeEdit.Ajout Then
                Call InsertGroupe()
            ElseIf BoutonsGroupe.ModeEdit = ModeEdit.Edit Then
                Call UpdateGroupe()
            End If
            ' After the write, the grid returns to read mode, the other tabs and the print buttons
            ' are re-enabled, and the other tabs are marked stale.
            grdGroupe.ModeEdit = ModeEdit.Lecture
            Call ModeControlGroupe(False)
            Call ResetTab()
        Else
            BoutonsGroupe.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Reloading from the database discards unsaved edits in the grid, including a row appended by
    ''' Ajouter.
    ''' </summary>
    Private Sub BoutonsGroupe_AnnulerClick() Handles BoutonsGroupe.AnnulerClick

        ' Annuler : ne pas enregistrer et revenir en lecture
        grdGroupe.ModeEdit = ModeEdit.Lecture
        Call ModeControlGroupe(False)
        Call SelectListeGroupe()

    End Sub

    ''' <summary>
    ''' GroupeImpression runs through StartTraitement with the main progress bar, and calls
    ''' StopTraitement itself on its no-data, success and error paths.
    ''' </summary>
    Private Sub cmdGroupeImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupeImprimer.Click

        ' Lance l'édition des groupes
        StartTraitement(AddressOf GroupeImpression, fMain.ProgressBar)

    End Sub

    ''' <summary>
    ''' Rows chosen in the host picker are only appended to grdHote here. They reach TSF_GroupeHote
    ''' when Valider calls UpdateHote, which writes rows that are new or changed. The group buttons
    ''' stay disabled until the member Valider or Annuler re-enables them.
    ''' </summary>
    Private Sub BoutonsHote_AjouterClick() Handles BoutonsMembre.AjouterClick

        'Recherche d'hotes à ajouter au groupe
        'Ouvrir l'écran de recherche hôte

        Dim fRechercheHote As VELRELIA.Forms.frmHoteSelect
        Dim sValeurListId As String
        Dim dtsHoteAAjouter As DataSet
        Dim row As DataRow
        Dim sRequeteSQL As String
        Dim i As Integer
        Dim Pos As Decimal

        'Si pas de groupe sélectionné on empêche l'ajout d'hôte
        If cboGroupe.Text.Length = 0 Then
            'message d'erreur car il n y a pas de groupe selectionne
            MessageBox.Show("Veuillez d'abord sélectionner le ou les groupes auxquels vous voulez ajouter des membres.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboGroupe.Focus()
            ' The member button bar is flagged as cancelled, so no add operation is pending.
            BoutonsMembre.Cancel = True
            Exit Sub
        Else

            fRechercheHote = New VELRELIA.Forms.frmHoteSelect

            'Bloquer les boutons de "Groupes" le temps du traitement
            BoutonsGroupe.Enabled = False

            ' L'utilisateur peut saisir ou modifier
            Call ModeControlGroupe(True)

            'Recherche hote
            'Ici pour eviter les utilisateur supprimés lors de la requete
            fRechercheHote.FiltreFicheBloque = False
            fRechercheHote.FiltreFicheCache = False
            fRechercheHote.FiltreFicheSupprime = False
            If fRechercheHote.ShowDialog() = Windows.Forms.DialogResult.OK Then

                'On laisse le temps a l'UI de se rendre compte de la disparition de la fenetre
                Application.DoEvents()

                sValeurListId = fRechercheHote.Valeur

                ' An empty selection from the picker adds nothing, and the form stays in edit mode
                ' until Valider or Annuler.
                If sValeurListId.Trim <> "" Then

                    'début ajout
                    'vérifier si l'élément n'est pas déja présent dans le grid
                    Dim sListHoteExist As String = ""

                    Cursor.Current = Curseur(Curseurs.Lock)

                    ' Builds the ids already shown so the query excludes them. With 12 and 40 in
                    ' the grid and a picker result of 12,57, only host 57 is added.
                    For i = 0 To grdHote.Rows.Count - 1
                        If sListHoteExist.Trim <> "" Then
                            sListHoteExist &= ", "
                        End If
                        sListHoteExist &= grdHote.Rows(i).Cells("Hote_Id").Value
                    Next

                    sRequeteSQL = "SELECT Hote_Id, Hote_EleNom, Hote_ElePre, Division_Divcod, Regime_Lib  "
                    sRequeteSQL &= "FROM (TSF_Hote LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id) "
                    sRequeteSQL &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
                    ' The picker's Valeur is inserted as the content of the IN list, so it must be
                    ' a comma-separated list of ids.
                    sRequeteSQL &= "WHERE Hote_Id IN (" & fRechercheHote.Valeur & ") "
                    If sListHoteExist.Trim <> "" Then
                        sRequeteSQL &= "AND Hote_Id NOT IN (" & sListHoteExist & ") "
                    End If
                    sRequeteSQL &= "ORDER BY Hote_EleNom, Hote_ElePre "
                    dtsHoteAAjouter = New DataSet

                    If Not BDD.ExecuteSelect(sRequeteSQL, "Hote", dtsHoteAAjouter, False) Then

                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Else

                        row = Nothing

                        'Remplissage enreg apres enreg grille MembreHote

                        grdHote.BeginUpdate()

                        ' La progressBar est maintenant affichée
                        grdHote.ProgressBar.Visible = True

                        ' Each row adds 100/n percent to Pos. With 3 rows, Pos runs 33.33, 66.67
                        ' and 100, the bar shows 33, 67 and 100, and the label shows "33.3%" and
                        ' so on.
                        For Each row In dtsHoteAAjouter.Tables(0).Rows

                            'Gestion de la barre de progression
                            Pos += 100 / dtsHoteAAjouter.Tables(0).Rows.Count
                            grdHote.ProgressBar.Position = Convert.ToInt32(Pos)
                            grdHote.ProgressBar.LabelMessage = Pos.ToString("0.0") & "%"

                            ' AddNew appends the row at the end, so Rows.Count - 1 addresses the
                            ' row just created for each of the five cell assignments.
                            grdHote.Bands(0).AddNew()
                            grdHote.Rows(grdHote.Rows.Count - 1).Cells("Hote_Id").Value = row.Item("Hote_Id")
                            grdHote.Rows(grdHote.Rows.Count - 1).Cells("Hote_EleNom").Value = row.Item("Hote_EleNom")
                            grdHote.Rows(grdHote.Rows.Count - 1).Cells("Hote_ElePre").Value = row.Item("Hote_ElePre")
                            grdHote.Rows(grdHote.Rows.Count - 1).Cells("Division_Divcod").Value = row.Item("Division_Divcod")
                            grdHote.Rows(grdHote.Rows.Count - 1).Cells("Regime_Lib").Value = row.Item("Regime_Lib")

                        Next


                        ' La progressBar est de nouveau cachée
                        grdHote.ProgressBar.Visible = False

                        grdHote.EndUpdate()

                    End If

                    Cursor.Current = Curseur(Curseurs.Actif)


                End If

            End If

            fRechercheHote = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Removes only the links between the selected hosts and the groups checked in grdComboGroupe;
    ''' the hosts themselves and their other memberships remain.
    ''' </summary>
    Private Sub BoutonsHote_SupprimerClick() Handles BoutonsMembre.SupprimerClick

        ' Supprime les lignes sélectionnées
        If grdHote.Selected.Rows.Count > 0 Then

            ' Message de confirmation de suppression
            Dim msg As String
            If grdHote.Selected.Rows.Count = 1 Then 'Cas d'un seul hote
                msg = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1Hote")
                ' The [HOTE] placeholder receives the name and first name of the single selected
                ' host, and the group text from cboGroupe ends the question.
                msg = msg.Replace("[HOTE]", grdHote.Selected.Rows(0).Cells("Hote_Elenom").Text & " " & grdHote.Selected.Rows(0).Cells("Hote_Elepre").Text)
                msg &= " " & cboGroupe.Text & " ?"
            Else 'Cas de plusieurs hotes
                msg = rmMessage.GetString(Me.Name & ".MsgBoxSupprNHote")
                ' The [NBHOTE] placeholder receives the number of selected hosts; extended
                ' selection on grdHote allows several.
                msg = msg.Replace("[NBHOTE]", grdHote.Selected.Rows.Count)
                msg &= " " & cboGroupe.Text & " ?"
            End If

            If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Call DeleteHote()
                ' Hosts whose last link was removed now belong in the SansGroupe tab, so that tab
                ' is marked for reload.
                tabGroupe.Tabs("SansGroupe").Tag = Nothing
            End If
        Else
            'inviter a selectionner un hote
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub BoutonsHote_ValiderClick() Handles BoutonsMembre.ValiderClick

        ' Yes keeps existing memberships and adds only the missing links. No deletes every link of
        ' each new or changed host before linking it to the checked groups. Cancel leaves
        ' everything unwritten.
        Dim bConserverAutresGroupes As Boolean

        ' Valider : enregistrer sans partir
        If IsSaisieValideHote() Then

            Select Case MessageBox.Show("Voulez-vous maintenir les hôtes sélectionnés dans leurs éventuels autres groupes ?" & vbCrLf & "(Ces hôtes appartiendront alors à plusieurs groupes)", _
            Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                Case DialogResult.Yes
                    bConserverAutresGroupes = True
                Case DialogResult.No
                    bConserverAutresGroupes = False
                Case DialogResult.Cancel
                    Me.BoutonsMembre.Cancel = True
                    Exit Sub
            End Select

            ' UpdateHote writes, then reloads grdHote from the database.
            UpdateHote(bConserverAutresGroupes)

            ' Membership changes can move hosts into or out of the SansGroupe list, so that tab
            ' reloads on its next selection.
            tabGroupe.Tabs("SansGroupe").Tag = Nothing

            ' Le groupes peuvent être à nouveau modifiés
            Me.BoutonsGroupe.Enabled = True
            ModeControlGroupe(False)
        Else
            Me.BoutonsMembre.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Reloading from the database drops rows added from the picker that were not yet validated.
    ''' </summary>
    Private Sub BoutonsHote_AnnulerClick() Handles BoutonsMembre.AnnulerClick

        ' Le groupes peuvent être à nouveau modifiés
        Me.BoutonsGroupe.Enabled = True

        ' Annuler : ne pas enregistrer et revenir en lecture
        Call ModeControlGroupe(False)
        Call SelectListeHote()

    End Sub

    ''' <summary>
    ''' MembreImpression prints the rows currently loaded in grdHote, and runs through
    ''' StartTraitement like the group report.
    ''' </summary>
    Private Sub cmdMembreImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMembreImprimer.Click

        ' Lance l'impression des membres des groupes
        StartTraitement(AddressOf MembreImpression, fMain.ProgressBar)

    End Sub

    ''' <summary>
    ''' Only a change in the "select" checkbox column rebuilds the group text in cboGroupe.
    ''' </summary>
    Private Sub grdGroup_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdComboGroupe.CellChange

        'gestion des cases à cocher
        If Not grdComboGroupe.ActiveCell Is Nothing Then
            If grdComboGroupe.ActiveCell.Column.Key.ToLower = "select".ToLower Then
                Call CellChange()
            End If
        End If

    End Sub

    ''' <summary>
    ''' When the drop-down closes with at least one group chosen, the member grid reloads for those
    ''' groups; an empty text leaves the grid as it was.
    ''' </summary>
    Private Sub txtGroup_AfterEditorButtonCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles cboGroupe.AfterEditorButtonCloseUp
        'charger la grille d'hote en fonction des groupes sélectionnés
        If cboGroupe.Text.Length > 0 Then
            Call SelectListeHote()
        End If
    End Sub

    ''' <summary>
    ''' The checkbox switches SelectListeHote between hosts in any checked group and hosts whose
    ''' groups are exactly the checked ones, so the list is reloaded.
    ''' </summary>
    Private Sub chkConditionMembre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConditionMembre.CheckedChanged
        Call SelectListeHote()
    End Sub

    ''' <summary>
    ''' Space inverts the checkbox on every selected row of the drop-down grid, where extended
    ''' selection is allowed. The key is marked handled so the grid does not process it again, and
    ''' CellChange refreshes the text.
    ''' </summary>
    Private Sub grdComboGroupe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdComboGroupe.KeyDown

        'Gestion de la touche "espace" pour cocher/decocher le combo group
        ' Evol I1N00495 : cette sélection est ok pour la case à cocher et la colonne a cliquer
        If Keys.Space = e.KeyCode Then
            Dim row As UltraGridRow
            For Each row In grdComboGroupe.Selected.Rows
                row.Cells("select").Value = Not (row.Cells("select").Value)
            Next

            e.Handled = True

            'gestion des cases à cocher
            Call CellChange()
        Else
            e.Handled = False
        End If

    End Sub

#End Region

    ' Document de conception de cette feuille : \Conception\TS GLOBAL V3 - Gestion des groupes de la daily.doc

#Region "Déclaration des méthodes"

    ''' <summary>
    ''' En saisie, seul l'onglet en cours reste accessible et les impressions sont bloquées.
    ''' </summary>
    Private Sub ModeControlGroupe(ByVal bSaisie As Boolean)
        ' The current tab stays usable; the other tabs are disabled while editing and re-enabled
        ' when bSaisie is False, along with both print buttons.
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabGroupe.Tabs
            If Not tab.Selected Then tab.Enabled = Not bSaisie
        Next
        cmdGroupeImprimer.Enabled = Not bSaisie
        cmdMembreImprimer.Enabled = Not bSaisie
        ModeSaisie = bSaisie
    End Sub

    ''' <summary>
    ''' The tag is set before the loading call, so the tab counts as loaded whatever happens during
    ''' the load. An unknown tab key loads nothing but is still marked.
    ''' </summary>
    Private Sub ChargeTabGroupe()

        'Positionnement du tag à True
        tabGroupe.SelectedTab.Tag = True

        'En fonction du tab sélectionné
        Select Case tabGroupe.SelectedTab.Key
            Case "Groupes" 'Affichage des groupes
                Call ChargeTabGroupes()
            Case "Membres" 'Affichage des membres et des groupes
                Call ChargeTabMembres()
            Case "SansGroupe" 'Affichage des hôtes n'appartenant à aucun groupe
                Call ChargeTabSansGroupe()
        End Select

        ' Pas celle de la feuille car en fait on parcour tous les conteneurs 
        Call ModeControlGroupe(False)

    End Sub

    ' methode qui reinitialise les tabs quand une modification est faite sur un tab
    Private Sub ResetTab()
        Dim tab1 As Infragistics.Win.UltraWinTabControl.UltraTab

        ' Every tab becomes stale, then the current tab, which has just been refreshed, is marked
        ' loaded again.
        For Each tab1 In tabGroupe.Tabs
            tab1.Tag = False
        Next

        tabGroupe.SelectedTab.Tag = True

    End Sub

    ''' <summary>
    ''' Sets the buttons to normal rights and read mode, then fills the group grid.
    ''' </summary>
    Private Sub ChargeTabGroupes()

        ' positionnement des droits utilisateur
        BoutonsGroupe.AccesBoutons(Droit.Normal)
        ' Initialisation du mode de saisie de la fiche
        BoutonsGroupe.ModeEdit = ModeEdit.Lecture
        grdGroupe.ModeEdit = ModeEdit.Lecture
        SelectListeGroupe()

    End Sub

    ''' <summary>
    ''' Lists every group by label. ModifGridGroupe runs after the fill because it addresses the
    ''' Groupe_Id, Groupe_Lib and Groupe_Note columns that the query creates. BeginUpdate and
    ''' EndUpdate bracket both steps.
    ''' </summary>
    Private Sub SelectListeGroupe()

        Cursor.Current = Curseur(Curseurs.Lock)

        ' Charge la liste de tous les groupes
        Dim sRequeteSQL As String = ""

        sRequeteSQL = "SELECT Groupe_Id, Groupe_Lib, Groupe_Note "
        sRequeteSQL &= "FROM TSF_Groupe "
        sRequeteSQL &= "ORDER BY Groupe_Lib "

        grdGroupe.BeginUpdate()
        grdGroupe.RempliGrid(sRequeteSQL, True, False, False, False)
        ModifGridGroupe()
        grdGroupe.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Actif)

    End Sub

    ''' <summary>
    ''' Takes Object so it accepts both the DataRowCollection of a table and the DataRow array
    ''' returned by Select. The loop and the addition bind late, which compiles only with Option
    ''' Strict Off. It sums column 0 and returns 0 for no rows.
    ''' </summary>
    Private Function CalculNbHote(ByVal rows As Object) As Integer
        Dim row As System.Data.DataRow
        For Each row In rows
            CalculNbHote += row(0)
        Next
    End Function

    ''' <summary>
    ''' Writes only the last grid row, which is the one Ajouter appended. Its id comes from
    ''' NextId('TSF_Groupe'), read from the first cell of the first result row; on success the list
    ''' is reloaded.
    ''' </summary>
    Private Sub InsertGroupe()

        Dim dtsNextId As New DataSet
        Dim iLastId As Integer

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Lock)

        If Not BDD.Open() Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSF_Groupe')", dtsNextId, False) Then

                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Else


                iLastId = dtsNextId.Tables(0).Rows(0).Item(0)

                Dim _row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdGroupe.Rows(grdGroupe.Rows.Count - 1)
                Dim sRequete As String

                sRequete = "INSERT INTO TSF_Groupe "
                sRequete &= "(Groupe_Id, Groupe_Lib, Groupe_Note) "
                sRequete &= "VALUES (" & iLastId & ", "
                ' Label and note pass through ToTxtBDD before being concatenated into the
                ' statement.
                sRequete &= VELRELIA.Conversion.Convert.ToTxtBDD(_row.Cells("Groupe_Lib").Text) & ", "
                sRequete &= VELRELIA.Conversion.Convert.ToTxtBDD(_row.Cells("Groupe_Note").Value)
                sRequete &= ")"

                If Not BDD.ExecuteInsert(sRequete, False) Then

                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Else

                    If Not BDD.Close() Then

                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub

                    Else

                        Call SelectListeGroupe()

                    End If
                End If
            End If
        End If


        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Actif)

    End Sub

    ''' <summary>
    ''' Sends one UPDATE per changed row, keyed by the hidden Groupe_Id. On a failure it stops at
    ''' that row, and rows updated before it remain written.
    ''' </summary>
    Private Sub UpdateGroupe()

        Cursor.Current = Curseur(Curseurs.Lock)

        If Not BDD.Open() Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        Else

            Dim _row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim sRequete As String

            For Each _row In grdGroupe.Rows

                If _row.DataChanged Then

                    sRequete = "UPDATE TSF_Groupe "
                    sRequete &= "SET "
                    sRequete &= "Groupe_Lib = " & VELRELIA.Conversion.Convert.ToTxtBDD(_row.Cells("Groupe_Lib").Text) & ", "
                    sRequete &= "Groupe_Note = " & VELRELIA.Conversion.Convert.ToTxtBDD(_row.Cells("Groupe_Note").Value)
                    sRequete &= " WHERE Groupe_Id = " & _row.Cells("Groupe_Id").Text & " "

                    If Not BDD.ExecuteUpdate(sRequete, False) Then

                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Cursor.Current = Curseur(Curseurs.Actif)
                        Exit Sub

                    End If

                End If

            Next

            If Not BDD.Close() Then

                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            Else

                Call SelectListeGroupe()

            End If

        End If

        Cursor.Current = Curseur(Curseurs.Actif)

    End Sub

    ''' <summary>
    ''' Sends one DELETE per selected row. The active row position is saved before the reload and
    ''' restored after it.
    ''' </summary>
    Private Sub DeleteGroupe()

        Cursor.Current = Curseur(Curseurs.Lock)

        If Not BDD.Open() Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        Else

            Dim _row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim sRequete As String

            For Each _row In grdGroupe.Selected.Rows

                sRequete = "DELETE "
                sRequete &= "FROM TSF_Groupe "
                sRequete &= "WHERE Groupe_Id = " & _row.Cells("Groupe_Id").Text & " "

                If Not BDD.ExecuteDelete(sRequete) Then

                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Actif)
                    Exit Sub

                End If

            Next

            If Not BDD.Close() Then

                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            Else

                grdGroupe.ActiveRowSave()
                Call SelectListeGroupe()
                grdGroupe.ActiveRowRestaure()

            End If

        End If

        Cursor.Current = Curseur(Curseurs.Actif)

    End Sub

    ''' <summary>
    ''' Captions come from rmLibelle; MaxLength limits typing to 20 characters for the label and 50
    ''' for the note.
    ''' </summary>
    Private Sub ModifGridGroupe()

        Dim bandgrdGroupe As UltraGridBand

        ' de la colonne à modifier
        bandgrdGroupe = grdGroupe.Bands(0)

        For Each colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn In grdGroupe.Bands(0).Columns
            colonne.Header.Caption = rmLibelle.GetObject(Me.Name & "." & colonne.Key)
        Next

        bandgrdGroupe.Columns("Groupe_Id").Hidden = True

        ' Mise en forme design des colonnes max Length
        bandgrdGroupe.Columns("Groupe_Lib").MaxLength = 20
        bandgrdGroupe.Columns("Groupe_Note").MaxLength = 50

        grdGroupe.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        bandgrdGroupe.Columns("Groupe_Lib").Width = 150
        bandgrdGroupe.Columns("Groupe_Note").Width = 290

        grdGroupe.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        ' Single-row selection is what lets the delete handler check only Selected.Rows(0).
        grdGroupe.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

    End Sub

    ''' <summary>
    ''' Scans every row and stops at the first one with an empty Groupe_Lib text, focusing that
    ''' cell. A label of spaces is not empty, so it passes.
    ''' </summary>
    Private Function IsSaisieValideGroupe() As Boolean

        Dim _row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each _row In grdGroupe.Rows

            'Colonne "Groupe_Lib" obligatoire
            If _row.Cells("Groupe_Lib").Text = String.Empty Then

                grdGroupe.CellFocus(_row.Index, "Groupe_Lib")

                Return False

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Copies the grid's DataTable, assuming DataSource is a DataTable. It writes the copy with its
    ''' schema to EditionDir\5100.xml, then has frmCrystal print report 5100 with the title "LISTE
    ''' DES GROUPES".
    ''' </summary>
    Private Sub GroupeImpression()

        Dim dtsEdition As System.Data.DataSet
        Dim xmlPath As String = EditionDir & "\"
        Dim code As Integer
        Dim titre As String

        ' Chargement et affichage de l'état des groupes
        dtsEdition = New DataSet
        code = -1
        titre = String.Empty

        ' Affichage à déférer
        code = 5100

        'envoyer la datasource en perdant les couleurs
        dtsEdition.Tables.Add(CType(grdGroupe.DataSource, System.Data.DataTable).Copy)

        ' A cancelled run leaves before any file is written.
        If TraitementAnnule Then Exit Sub

        ' Titre de l'état
        titre = "LISTE DES GROUPES"

        ' Nom du fichier XML
        xmlPath &= code.ToString & ".xml"

        ' ---------------------------------------------------------------- '

        If dtsEdition Is Nothing OrElse dtsEdition.Tables(0).Rows.Count = 0 Then

            ' With no rows, the progress is stopped before the message so the bar does not stay
            ' running behind it.
            StopTraitement()
            MessageBox.Show(rmMessage.GetString("frmHote.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            Try

                ' From here the run can no longer be cancelled. Any existing XML file of the same
                ' name is removed first, then the copy is written with its schema.
                Call StopAnnulation()

                ' Suppression du fichier XML s'il existe déjà
                If System.IO.File.Exists(xmlPath) Then System.IO.File.Delete(xmlPath)

                ' Ecriture du fichier XML
                dtsEdition.WriteXml(xmlPath, XmlWriteMode.WriteSchema)

                ' Creation de la form CRYSTAL
                Dim ocrystal As New VELRELIA.Crystal.frmCrystal()

                '    . On signale à CRYSTAL qu'il y a un affichage à déférer
                ocrystal.PrintEtat(code, 1, titre)
                '    . On arrete le traitement
                Call StopTraitement()

                ' Appel de la boite de dialogue modale de l'affichage des états
                ocrystal.ShowDialog()

                ' Liberation du form du state du tableau
                ocrystal.Dispose()

            Catch ex As Exception
                Call StopTraitement()
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub

    Private Sub ModeControlMembres(ByVal Saisie As Boolean)
        ' Control droits
        cboGroupe.Enabled = (Not Saisie)
    End Sub

    ''' <summary>
    ''' Clears the group text and the bound host table, then reloads the drop-down with every group
    ''' unchecked. SelectListeHote then exits at once because cboGroupe is empty, so the member grid
    ''' stays empty until groups are chosen. Exceptions from these steps are caught and dropped.
    ''' </summary>
    Private Sub ChargeTabMembres()

        ' positionnement des droits utilisateur
        BoutonsMembre.AccesBoutons(Droit.Normal)
        ' Initialisation du mode de saisie de la fiche
        BoutonsMembre.ModeEdit = ModeEdit.Lecture
        grdHote.ModeEdit = ModeEdit.Lecture
        'le remplissage du grid
        Try
            cboGroupe.Clear()
            If Not grdHote.DataSource Is Nothing Then CType(grdHote.DataSource, DataTable).Clear()
            SelectComboGroupe()
            SelectListeHote()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Joins the labels of the checked rows with ", "; with Alpha and Gamma checked, cboGroupe
    ''' shows "Alpha, Gamma". The text is only for display, because the queries read the select
    ''' cells directly.
    ''' </summary>
    Private Sub CellChange()
        Dim _row As UltraGridRow
        Dim sListeGroupe As String = ""


        For Each _row In grdComboGroupe.Rows
            ' The cell text is compared with True.ToString in lower case, so "True" in any casing
            ' counts as checked.
            If _row.Cells("select").Text.ToLower = True.ToString.ToLower Then
                If sListeGroupe <> "" Then
                    sListeGroupe &= ", "
                End If
                sListeGroupe &= _row.Cells("Groupe_Lib").Text
            End If
        Next

        'renvoyer la liste des Groupes sélectionnés
        cboGroupe.Text = sListeGroupe

    End Sub


    Private Sub SelectComboGroupe()

        Dim dtsGroupe As New DataSet
        Dim sRequeteSQL As String


        ' The constant False column named Select gives each group an unchecked boolean cell for
        ' the checkbox column.
        sRequeteSQL = "SELECT Groupe_Id, Groupe_Lib, False::Boolean As Select "
        sRequeteSQL &= "FROM TSF_Groupe "
        sRequeteSQL &= "ORDER BY Groupe_Lib "

        If Not BDD.ExecuteSelect(sRequeteSQL, "Groupe", dtsGroupe) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Me.grdComboGroupe.DataSource = dtsGroupe

        Call ModifComboGroupe()


    End Sub

    ''' <summary>
    ''' Lists hosts linked to the checked groups. Each row also carries all of the host's group
    ''' labels (Groupe_Lib) and a mode label. The inner TableGroupe computes, per host, ArrayGroupe,
    ''' a list such as "*3*,*7*", and NbGroupes, the count of distinct groups.
    ''' </summary>
    Private Sub SelectListeHote()
        'deux parties : selection des membres
        'renvoyer une liste des hotes par rapport au groupe ou groupe
        'selectionne(s)
        Dim dtsHoteGroupe As New DataSet
        Dim oResources As System.Resources.ResourceManager
        Dim sRequeteSQL As String
        Dim sListeGroupe As String = ""

        oResources = New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
        ' With no group text the method returns before querying, and the grid keeps its previous
        ' rows.
        If Me.cboGroupe.Text = "" Then Exit Sub

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Lock)

        sRequeteSQL = "SELECT DISTINCT H2.Hote_Id, Hote_EleNom, Hote_ElePre, Division_Divcod, Regime_Lib, Hote_Elecom,  "
        sRequeteSQL &= "  Hote_Carte, Hote_Carte2,"
        sRequeteSQL &= " CASE H2.Hote_Mode"
        ' Each mode value is shown as the text stored under that value in the Mode resource set.
        sRequeteSQL &= "   WHEN " & VELRELIA.Global.Mode.Argent & " THEN '" & oResources.GetString(CStr(VELRELIA.Global.Mode.Argent)) & "' "
        sRequeteSQL &= "   WHEN " & VELRELIA.Global.Mode.Forfait & " THEN '" & oResources.GetString(CStr(VELRELIA.Global.Mode.Forfait)) & "' "
        sRequeteSQL &= "   WHEN " & VELRELIA.Global.Mode.ForfaitModule & " THEN '" & oResources.GetString(CStr(VELRELIA.Global.Mode.ForfaitModule)) & "' "
        sRequeteSQL &= " END AS Hote_Mode,"
        sRequeteSQL &= " (SELECT group_concat(Groupe_Lib) FROM TSF_Groupe"
        sRequeteSQL &= "       INNER JOIN TSF_GroupeHote ON TSF_Groupe.Groupe_Id = TSF_GroupeHote.Groupe_Id "
        sRequeteSQL &= "    WHERE Hote_Id = H2.Hote_Id) AS Groupe_Lib"
        sRequeteSQL &= " FROM TSF_Hote AS H2 "
        sRequeteSQL &= vbTab & "INNER JOIN TSF_GroupeHote ON H2.Hote_Id = TSF_GroupeHote.Hote_Id "
        sRequeteSQL &= vbTab & "LEFT JOIN TSF_Division ON H2.Division_Id = TSF_Division.Division_Id"
        sRequeteSQL &= vbTab & "LEFT JOIN TSF_Regime ON H2.Regime_Id = TSF_Regime.Regime_Id "
        sRequeteSQL &= " INNER JOIN "
        sRequeteSQL &= " " & vbTab & "(SELECT Hote_Id, GROUP_CONCAT('*' || H.Groupe_Id || '*') AS ArrayGroupe, COUNT(DISTINCT H.Groupe_Id) AS NbGroupes "
        sRequeteSQL &= "   FROM TSF_GroupeHote AS H"
        ' Any-group mode: the inner query counts only links to checked groups, and the inner join
        ' drops hosts with none, so a host in group 3 appears when 3 and 7 are checked.
        If chkConditionMembre.Checked Then
            Dim _row As UltraGridRow
            For Each _row In grdComboGroupe.Rows
                If _row.Cells("select").Value Then
                    If sListeGroupe <> "" Then
                        sListeGroupe &= ","
                    End If
                    sListeGroupe &= _row.Cells("Groupe_Id").Text
                End If
            Next
            If sListeGroupe <> "" Then
                sRequeteSQL &= " WHERE H.Groupe_Id IN (" & sListeGroupe & ") "
            End If
        End If
        sRequeteSQL &= " GROUP BY H.Hote_Id) AS TableGroupe ON H2.Hote_Id = TableGroupe.Hote_Id"
        ' Deleted, hidden and blocked hosts are left out.
        sRequeteSQL &= " WHERE H2.Hote_Supprime = False "
        sRequeteSQL &= "   AND H2.Hote_Cache = False "
        sRequeteSQL &= "   AND H2.Hote_Fiche_Bloque = False "

        ' When the UseStagiaire parameter is false, hosts whose Hote_Elecom equals
        ' TypeHote.Stagiaire are excluded.
        If Not CBool(VELRELIA.Global.Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then
            sRequeteSQL &= " AND H2.Hote_Elecom <> " & VELRELIA.Global.TypeHote.Stagiaire & " "
        End If

        'ajout filtre sur visu division en cours
        If Not VELRELIA.Global.Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            sRequeteSQL &= " AND ((H2.Division_Id IS NOT Null "
            sRequeteSQL &= vbTab & "AND TSF_Division.Division_Sortante = False) "
            sRequeteSQL &= vbTab & "OR H2.Division_Id IS Null) "
        End If

        ' Only hosts of the user's establishments appear.
        sRequeteSQL &= " AND H2.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "

        ' Exact-set mode. With 3 and 7 checked, a host in {3,7} matches "*3*" and "*7*" and has
        ' NbGroupes 2, so it is kept. A host in {3,7,9} has NbGroupes 3, and a host in {3} fails
        ' the 7 pattern. The asterisks stop 3 from matching 13.
        If Not chkConditionMembre.Checked Then
            'on gere le comportement de la recherche des groupes pour la partie
            'selection d'un hote qui sera membre de tous les groupes sélectionnés

            Dim _row As UltraGridRow
            Dim iNbGroupeSelectionnes As Integer = 0
            For Each _row In grdComboGroupe.Rows
                If _row.Cells("select").Value Then
                    ' sListeGroupe is still empty here, because the first loop runs only in the
                    ' other mode, so it collects only these LIKE conditions.
                    sListeGroupe &= " AND ArrayGroupe LIKE '%*" & _row.Cells("Groupe_Id").Text & "*%' "
                    iNbGroupeSelectionnes += 1
                End If
            Next


            sRequeteSQL &= sListeGroupe & " AND NbGroupes = " & iNbGroupeSelectionnes.ToString
        End If
        sRequeteSQL &= " ORDER BY Hote_EleNom, Hote_ElePre "

        grdHote.BeginUpdate()
        If Not BDD.ExecuteSelect(sRequeteSQL, "MembreGroupe", dtsHoteGroupe) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The grid is bound to the fresh table, and ModifGridHote then hides the technical
            ' columns.
            grdHote.DataSource = dtsHoteGroupe.Tables(0)
            Call ModifGridHote()
        End If

        grdHote.EndUpdate()


        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Actif)

    End Sub

    ''' <summary>
    ''' For each new or changed grid row, the host's links to the checked groups are inserted. When
    ''' no group is checked, no statement runs, but the grid is still reloaded.
    ''' </summary>
    Private Sub UpdateHote(ByVal bConserverAutresGroupes As Boolean)
        'première chose vérifier si un groupe est sélectionné
        Dim _row As UltraGridRow
        Dim sGroupesSelectionnes As String = ""

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Lock)

        If Not BDD.Open() Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        Else


            ' Collects the ids of the checked groups, for example "3, 7", for the IN lists below.
            For Each _row In grdComboGroupe.Rows
                If _row.Cells("select").Value Then
                    If sGroupesSelectionnes <> "" Then
                        sGroupesSelectionnes &= ", "
                    End If
                    sGroupesSelectionnes &= _row.Cells("Groupe_Id").Text
                End If
            Next

            'ajout des liens du groupe au membre sélectionné
            Dim requete As String
            For Each _row In grdHote.Rows
                If _row.IsAddRow Or _row.DataChanged Then
                    If sGroupesSelectionnes.Trim.Length > 0 Then

                        ' Without keeping other groups, a host in {2} with 3 and 7 checked loses
                        ' link 2 and ends in {3,7}.
                        If Not bConserverAutresGroupes Then
                            'mise à jour des liens de groupeHote vers membre
                            requete = "DELETE FROM TSF_GroupeHote "
                            requete &= " WHERE Hote_Id = " & _row.Cells("Hote_Id").Text

                            If Not BDD.ExecuteDelete(requete, False) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Actif)
                                Exit Sub
                            End If
                        End If

                        ' INSERT with a SELECT and no column list fills TSF_GroupeHote in its
                        ' column order, so the table is expected to take the group id first and
                        ' the host id second.
                        requete = "INSERT INTO TSF_GroupeHote "
                        requete &= " (SELECT Groupe_Id, " & _row.Cells("Hote_Id").Text
                        requete &= " FROM TSF_Groupe WHERE Groupe_Id IN (" & sGroupesSelectionnes & ")"
                        ' When keeping other groups, existing links are skipped. A host already in
                        ' 3 receives only group 7 and keeps group 2, so the same link is not
                        ' inserted twice.
                        If bConserverAutresGroupes Then
                            requete &= " AND Groupe_Id NOT IN (SELECT Groupe_Id FROM TSF_GroupeHote WHERE Hote_Id = " & _row.Cells("Hote_Id").Text & ")"
                        End If
                        requete &= ") "

                        'Creation des liaisons membres groupe
                        If Not BDD.ExecuteInsert(requete, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Actif)
                            Exit Sub
                        End If
                    End If

                End If
            Next

            If Not BDD.Close() Then

                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            Else

                Call SelectListeHote()

            End If

        End If

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Actif)

    End Sub

    ''' <summary>
    ''' Deletes, for each selected host, only its links to the checked groups. A host in {2,3} with
    ''' only 3 checked stays in group 2.
    ''' </summary>
    Private Sub DeleteHote()

        Dim sGroupesSelectionnes As String = ""
        Cursor.Current = Curseur(Curseurs.Lock)

        If Not BDD.Open() Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        Else

            Dim _row As UltraGridRow

            For Each _row In Me.grdComboGroupe.Rows
                If _row.Cells("select").Value Then

                    If sGroupesSelectionnes <> "" Then
                        sGroupesSelectionnes &= ","
                    End If

                    sGroupesSelectionnes &= _row.Cells("Groupe_Id").Text
                End If
            Next

            Dim sRequete As String
            For Each _row In Me.grdHote.Selected.Rows

                sRequete = "DELETE "
                sRequete &= "FROM TSF_GroupeHote "
                sRequete &= "WHERE Hote_Id = " & _row.Cells("Hote_Id").Text
                sRequete &= " AND Groupe_Id IN (" & sGroupesSelectionnes & ");"

                If Not BDD.ExecuteDelete(sRequete, False) Then

                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Actif)
                    Exit Sub

                End If

            Next

            If Not BDD.Close() Then

                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            Else

                ' The active row position is kept across the reload of the member grid.
                grdHote.ActiveRowSave()
                Call SelectListeHote()
                grdHote.ActiveRowRestaure()


            End If

        End If

        Cursor.Current = Curseur(Curseurs.Actif)

    End Sub

    ''' <summary>
    ''' Hidden columns remain in the bound DataTable, so ImprimerMembreGroupe copies them into the
    ''' member report data, including the card numbers and mode label.
    ''' </summary>
    Private Sub ModifGridHote()

        For Each colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn In Me.grdHote.Bands(0).Columns
            colonne.Header.Caption = rmLibelle.GetObject(Me.Name & "." & colonne.Key)
        Next
        Me.grdHote.Bands(0).Columns("Hote_Id").Hidden = True
        Me.grdHote.Bands(0).Columns("Hote_Elecom").Hidden = True
        Me.grdHote.Bands(0).Columns("Hote_Carte").Hidden = True
        Me.grdHote.Bands(0).Columns("Hote_Carte2").Hidden = True
        Me.grdHote.Bands(0).Columns("Regime_Lib").Hidden = True
        Me.grdHote.Bands(0).Columns("Hote_Mode").Hidden = True
        'fixer la largeur des colonnes par rapport a la taille de la grille
        Me.grdHote.Bands(0).Columns("Hote_EleNom").Width = 155
        Me.grdHote.Bands(0).Columns("Hote_ElePre").Width = 126
        Me.grdHote.Bands(0).Columns("Division_Divcod").Width = 120

        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        ' pour limiter l'apparition de l'icone " CheckBox" dans les lignes du Grid
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        Me.grdHote.Pyjama()
        ' autorise le selection par enregistrement
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended


    End Sub

    ''' <summary>
    ''' Sizes the drop-down to show up to 30 rows. With 20-pixel rows, 12 groups give a height of
    ''' 240 and 45 groups give 600; with no rows the height is unchanged.
    ''' </summary>
    Private Sub ModifComboGroupe()
        Dim bandgrdHote As UltraGridBand

        ' de la colonne à modifier
        bandgrdHote = Me.grdComboGroupe.DisplayLayout.Bands(0)
        'affichage de la liste de groupes accessible via un UltraGrid Dropdown
        bandgrdHote.Columns("Groupe_Id").Hidden = True
        ' Clicking a label selects the row, ready for the Space key, while clicking the select
        ' cell toggles the checkbox directly.
        bandgrdHote.Columns("Groupe_Lib").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        bandgrdHote.Columns("select").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        bandgrdHote.ColHeadersVisible = False
        If Me.grdComboGroupe.Rows.Count > 30 Then
            Me.grdComboGroupe.Height = Me.grdComboGroupe.Rows(0).Height * 30
        ElseIf Me.grdComboGroupe.Rows.Count > 0 Then
            Me.grdComboGroupe.Height = Me.grdComboGroupe.Rows(0).Height * Me.grdComboGroupe.Rows.Count
        End If
        Me.grdComboGroupe.Width = Me.cboGroupe.Width
        ' The width follows cboGroupe: with a combo 250 wide, the label column gets 250 - 30 - 20
        ' = 200 and the select column 30.
        bandgrdHote.Columns("Groupe_Lib").Width = Me.grdComboGroupe.Width - 30 - 20
        bandgrdHote.Columns("Select").Width = 30
        Me.grdComboGroupe.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        Me.grdComboGroupe.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended


    End Sub

    ''' <summary>
    ''' Returns True without any check, so the member Valider goes straight to the keep-other-groups
    ''' question.
    ''' </summary>
    Private Function IsSaisieValideHote() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Prints report 5101 from a copy of the member grid's table. The UseStagiaire setting is
    ''' passed to the report in a parameter table, and the file is written to EditionDir\5101.xml.
    ''' </summary>
    Private Sub MembreImpression()

        Dim dtsEdition As System.Data.DataSet
        Dim hParamÉtat As System.Collections.Hashtable
        Dim xmlPath As String = EditionDir & "\"
        Dim code As Integer
        Dim titre As String
        Dim bUseStagiaire As Boolean

        ' Chargement et affichage de l'état des groupes
        dtsEdition = New DataSet
        code = -1
        titre = String.Empty
        hParamÉtat = New Hashtable
        bUseStagiaire = CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur)

        ' Affichage à déférer
        code = 5101

        ' Returns Nothing when the member grid has never been bound; the check below then shows
        ' the no-data message.
        dtsEdition = ImprimerMembreGroupe()
        If TraitementAnnule Then Exit Sub

        'envoyer les parametres dans la datatable
        hParamÉtat.Add("bUseStagiaire", bUseStagiaire)

        ' Titre de l'état
        titre = "LISTE DES MEMBRES"

        ' Nom du fichier XML
        xmlPath &= code.ToString & ".xml"

        ' ---------------------------------------------------------------- '


        If dtsEdition Is Nothing OrElse dtsEdition.Tables(0).Rows.Count = 0 Then

            StopTraitement()
            MessageBox.Show(rmMessage.GetString("frmHote.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            Try


                Call StopAnnulation()

                ' Suppression du fichier XML s'il existe déjà
                If System.IO.File.Exists(xmlPath) Then System.IO.File.Delete(xmlPath)

                ' Ecriture du fichier XML
                dtsEdition.WriteXml(xmlPath, XmlWriteMode.WriteSchema)


                ' Creation de la form CRYSTAL
                Dim ocrystal As New VELRELIA.Crystal.frmCrystal()

                '    . On signale à CRYSTAL qu'il y a un affichage à déférer
                ocrystal.PrintEtat(code, 1, titre, hParamÉtat)
                '    . On arrete le traitement
                Call StopTraitement()

                ' Appel de la boite de dialogue modale de l'affichage des états
                ocrystal.ShowDialog()

                ' Liberation du form du state du tableau
                ocrystal.Dispose()

            Catch ex As Exception
                Call StopTraitement()
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Copy gives the report its own table, detached from the one bound to grdHote.
    ''' </summary>
    Private Function ImprimerMembreGroupe() As DataSet

        ' Controle si il y a des lignes à imprimer dans la grille
        If grdHote.DataSource Is Nothing Then
            Return Nothing
        End If

        Dim dtsEdition As New DataSet

        'Passer le grid en datatable
        dtsEdition.Tables.Add(CType(grdHote.DataSource, System.Data.DataTable).Copy)

        Return dtsEdition

    End Function

    Private Sub ChargeTabSansGroupe()

        SelectListeHoteSansGroupe()

    End Sub

    ''' <summary>
    ''' Applies the same host filters as SelectListeHote: not deleted, hidden or blocked; trainees
    ''' according to UseStagiaire; outgoing divisions; the user's establishments. It also excludes
    ''' every host that has any link in TSF_GroupeHote.
    ''' </summary>
    Private Sub SelectListeHoteSansGroupe()

        Cursor.Current = Curseur(Curseurs.Lock)

        Dim sRequeteSQL As String = ""

        sRequeteSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        sRequeteSQL &= vbTab & "TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib "
        sRequeteSQL &= "FROM TSF_Hote "
        sRequeteSQL &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sRequeteSQL &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sRequeteSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
        sRequeteSQL &= vbTab & "AND TSF_Hote.Hote_Cache = False "
        sRequeteSQL &= vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "

        If Not CBool(VELRELIA.Global.Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then
            sRequeteSQL &= vbTab & "AND TSF_Hote.Hote_Elecom <> " & VELRELIA.Global.TypeHote.Stagiaire & " "
        End If

        'ajout filtre sur visu division en cours
        If Not VELRELIA.Global.Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            sRequeteSQL &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            sRequeteSQL &= vbTab & "AND TSF_Division.Division_Sortante = False) "
            sRequeteSQL &= vbTab & "OR TSF_Hote.Division_Id IS Null) "
        End If

        sRequeteSQL &= " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "

        sRequeteSQL &= vbTab & "AND TSF_Hote.Hote_Id NOT IN ( "
        sRequeteSQL &= vbTab & vbTab & "SELECT DISTINCT Hote_Id "
        sRequeteSQL &= vbTab & vbTab & "FROM TSF_GroupeHote) "
        sRequeteSQL &= "ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        grdHoteSansGroupe.BeginUpdate()
        grdHoteSansGroupe.RempliGrid(sRequeteSQL, True, False, False, False)
        ModifGridHoteSansGroupe()
        grdHoteSansGroupe.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Actif)

    End Sub

    Private Sub ModifGridHoteSansGroupe()

        Dim bandgrdGroupe As UltraGridBand

        ' de la colonne à modifier
        bandgrdGroupe = grdHoteSansGroupe.Bands(0)

        For Each colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandgrdGroupe.Columns
            ' Captions are read with GetString here, where the other grids use GetObject.
            colonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & colonne.Key)
        Next

        bandgrdGroupe.Columns("Hote_Id").Hidden = True
        bandgrdGroupe.Columns("Hote_EleNom").Width = 155
        bandgrdGroupe.Columns("Hote_ElePre").Width = 126
        bandgrdGroupe.Columns("Division_Divcod").Width = 120

        grdHoteSansGroupe.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        ' pour limiter l'apparition de l'icone " CheckBox" dans les lignes du Grid
        grdHoteSansGroupe.RowSelectors = Infragistics.Win.DefaultableBoolean.True

    End Sub

#End Region

    ''' <summary>
    ''' Hides the form while loading. Groupes is marked loaded before it is selected, so if
    ''' SelectedTabChanged fires on that selection its handler skips loading, and the explicit
    ''' ChargeTabGroupe loads the tab once. ResetTab then leaves the other two tabs stale for their
    ''' first selection.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        ' Permet d'éviter un affichage pendant le temps de chargement de la fiche
        Me.Visible = False

        ' On appelle la fonction de chargement du tab uniquement si celui ci n'est pas déja rempli
        ' ini tag volet
        tabGroupe.Tabs("Groupes").Tag = True
        tabGroupe.Tabs("Groupes").Selected = True
        ChargeTabGroupe()
        ResetTab()

        Me.Visible = True
        Me.Focus()

    End Sub

End Class
