' Manages surveys across three tabs. Historique shows surveys, their possible answers and the
' hosts who answered as a three-level grid, filtered by period, establishment and a saved
' selection. Stat draws a pie chart per survey, answer or division and can print it. Configuration
' edits surveys and answers in a two-level grid and assigns participants. Each tab loads lazily:
' its Tag flag records whether it is loaded, and ResetTab clears the other tabs after each write
' so they reload on their next visit. Writes run in one BDD transaction, which is rolled back when
' a step fails, and then the configuration grid is reloaded from the database.
#Region " Imports "

Imports VELRELIA.Ressources
Imports System.Resources
Imports VELRELIA.Global
Imports VELRELIA.Edition
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Autorisation
Imports VELRELIA.Global.Controls
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports System.Drawing.Imaging
Imports Infragistics.Win.UltraWinChart
Imports System.IO
Imports Infragistics.UltraChart.Shared.Styles
Imports VELRELIA.ControlsLook
Imports VELRELIA.Ressources.Ressources
Imports VELRELIA.ControlsActif

#End Region

''' <summary>
''' Form holding the survey tabs; it overrides ChargeFeuille from FormTS, and that override opens it
''' on the Historique tab with the other tabs marked for reload.
''' </summary>
Public Class frmSondage
    Inherits FormTS

#Region "Déclaration des variables"

    ' Déclaration des ressources :
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSSondage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ' Déclaration du Resource Manager = chemin d'accès aux fichiers .resx
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSSondage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Every lookup through these managers builds its key as Me.Name followed by a dot and a suffix
    ''' (a message name or a column key), so renaming the form or a grid column changes which
    ''' resource string is found.
    ''' </summary>
    Private rmActe As New System.Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ' ValueList servant au remplissage des listes du tab Historique
    Private ListSondage As New Infragistics.Win.ValueList

#End Region

#Region "Chargement de la feuille"

    ''' <summary>
    ''' The tab change handler is attached here and not through Handles. From now on every tab
    ''' switch goes through tabSondage_SelectedTabChanged. The first Historique load is done
    ''' explicitly by ChargeFeuille.
    ''' </summary>
    Private Sub frmSondage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Ajout du gestionnaire d'évènement SelectedTabChanged pour le tabSondage:
        AddHandler tabSondage.SelectedTabChanged, AddressOf tabSondage_SelectedTabChanged
    End Sub

    ''' <summary>
    ''' Tag is Nothing until a tab has been loaded once, and False after ResetTab has marked it
    ''' stale. Comparing the Object Tag with False relies on late-bound conversion to Boolean.
    ''' Example: after a deletion in Configuration, the Historique tab holds False, so switching to
    ''' it reloads it, while the Configuration tab holds True and is not reloaded.
    ''' </summary>
    Private Sub tabSondage_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' Utilisation de la propriété Tag : charge l'onglet s'il n'a pas été chargé une première fois ou si une condition nécessite une 
        'réactualisation des données
        If tabSondage.SelectedTab.Tag Is Nothing OrElse tabSondage.SelectedTab.Tag = False Then
            ' ChargeTabSondage sets the Tag to True itself, so this branch runs at most once per
            ' tab between two calls to ResetTab.
            ChargeTabSondage()
        End If
    End Sub

#End Region

#Region "Filtres et critères de sélection"

    ' Met à jour la période de l'historique
    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        ' Changing the period does not query the database again. It only clears the history grid.
        ' The Cleared event then shows the Apply button, so the user must press Apply to run the
        ' query with the new criteria.
        InitGridHisto()
    End Sub

    ' Met à jour la sélection de l'historique
    Private Sub filterHistorique_SelectChanged() Handles filterHistorique.SelectChanged
        ' A change in the saved selection filter is treated like a period change: the results are
        ' cleared and wait for Apply.
        InitGridHisto()
    End Sub

    Private Sub cboHistoEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoEtab.RowSelected
        ' Picking another establishment also clears the results. RequeteWhere reads
        ' cboHistoEtab.Value only when Apply runs.
        InitGridHisto()
    End Sub

#End Region

#Region "Code Tab Historique"

    ''' <summary>
    ''' Runs the query with the current criteria, then hides Apply and enables printing.
    ''' grdHistoSondage_Cleared reverses both flags, so printing is only possible when the grid
    ''' matches the criteria on screen.
    ''' </summary>
    Private Sub cmdHistoAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        SelectHistoSondage()
        cmdHistoAppliquer.Visible = False
        cmdHistoImprimer.Enabled = True

    End Sub

    ''' <summary>
    ''' Raised by InitGridHisto through grdHistoSondage.Clear. This is the "results are stale"
    ''' state.
    ''' </summary>
    Private Sub grdHistoSondage_Cleared() Handles grdHistoSondage.Cleared
        cmdHistoAppliquer.Visible = True
        cmdHistoImprimer.Enabled = False

    End Sub

    ''' <summary>
    ''' StatImpression is handed to StartTraitement as a delegate, together with the main window's
    ''' progress bar. StatImpression checks TraitementAnnule and calls StopTraitement before it
    ''' shows a dialog.
    ''' </summary>
    Private Sub cmdStatImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStatImprimer.Click
        StartTraitement(AddressOf StatImpression, fMain.ProgressBar)
    End Sub

    ''' <summary>
    ''' The combo drives the 'reponse' and 'division' modes, which each read a single survey. It
    ''' recomputes the chart in every mode.
    ''' </summary>
    Private Sub cboStatSondage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStatSondage.ValueChanged
        SelectStatSondage()
    End Sub

    ''' <summary>
    ''' The multi-select grid drives the 'sondage' mode through its Valeur list. Any change in the
    ''' selection redraws the chart.
    ''' </summary>
    Private Sub grdStatSondage_SelectChange() Handles grdStatSondage.SelectChange
        SelectStatSondage()
    End Sub

    ''' <summary>
    ''' The value "sondage" shows the multi-select grid and hides the combo panel. Any other option
    ''' shows the single-survey combo. Visibility is set before SelectStatSondage so the query reads
    ''' the matching control.
    ''' </summary>
    Private Sub optStat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStat.ValueChanged
        grdStatSondage.Visible = (optStat.Value = "sondage")
        pnlStatComboSondage.Visible = Not grdStatSondage.Visible

        ' The chart is rebuilt at once, so its title and data always match the chosen option.
        SelectStatSondage()

    End Sub

    ''' <summary>
    ''' Same pattern as the statistics print: HistoriqueImpression runs under StartTraitement with
    ''' the main progress bar.
    ''' </summary>
    Private Sub cmdHistoImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoImprimer.Click
        StartTraitement(AddressOf HistoriqueImpression, fMain.ProgressBar)
    End Sub

#End Region

#Region "Code Tab Configuration"

#Region "Evènements"

    ' Ajoute une nouvelle ligne de réponse vide lors de la saisie dans la dernière ligne de réponse
    Private Sub grdSondage_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSondage.CellChange
        ' CellChange fires on every keystroke. When the edited cell is the answer label of the
        ' last child row of its survey, a new blank row is appended, so there is always one empty
        ' trailing row to type into. Example: with answer rows 0 to 2, typing in row 2 (index 2 =
        ' count 3 - 1) adds row 3. The next keystroke in row 2 no longer matches, because row 2 is
        ' no longer the last row.
        Dim CellSelStart As Integer
        Dim colName As String = e.Cell.Column.Key.ToUpper

        ' The cell key is compared in upper case so the test does not depend on the case of the
        ' column key. ParentRow is used directly because answer labels exist only in the child
        ' band.
        If colName = "SondageReponse_Lib".ToUpper() _
                AndAlso e.Cell.Row.Index = e.Cell.Row.ParentRow.ChildBands(0).Rows.Count - 1 Then

            ' On mémorise la position du curseur dans la cellule en cours de saisie
            CellSelStart = -1
            ' The caret position is saved because AddLigne adds a row and calls UpdateData, which
            ' takes the cell out of edit mode. The next three steps reactivate the cell, re-enter
            ' edit mode and put the caret back, so typing continues without interruption.
            CellSelStart = e.Cell.SelStart
            ' On ajoute une ligne vide
            AddLigne(e.Cell.Row)
            e.Cell.Activate()
            grdSondage.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
            e.Cell.SelStart = CellSelStart
        End If

    End Sub

    ' Répond à l'ajout d'un nouveau sondage dans la liste
    Private Sub BoutonsSondage_AjouterClick() Handles BoutonsSondage.AjouterClick

        ' Puts the grid in add mode, appends a new survey row with default values and gives it
        ' answer rows. After AddLigne runs, the last of these answer rows is the blank trailing
        ' row used for typing, and focus goes to the title cell.
        Dim ligneSondage As Infragistics.Win.UltraWinGrid.UltraGridRow, _
                ligneReponse As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Passage en mode Ajout
        grdSondage.ModeEdit = ModeEdit.Ajout
        ModeControlSondage(True)

        ' Création d'une nouvelle ligne dans le grid
        ligneSondage = grdSondage.Bands(0).AddNew
        ' -1 marks a survey that is not yet in the database. InsertSondage replaces it with
        ' NextId, and IsSaisieValideSondage uses it to require a first answer.
        ligneSondage.Cells("Sondage_Id").Value = -1
        ligneSondage.Cells("Sondage_Anonyme").Value = False
        ligneSondage.Cells("Sondage_Anonyme").Value = False
        ' The creation date and the user are filled in here. ModifGridSondage disables these
        ' cells, so the user never types them.
        ligneSondage.Cells("Sondage_DateCreation").Value = Now
        ligneSondage.Cells("Sondage_User").Value = User_Nom

        ' Style spécifique à l'ajout
        ligneSondage.Height = grdSondage.Bands(0).Header.Height * 2

        ' Création d'une ligne vide dans la couche Réponse
        ligneReponse = grdSondage.Bands(1).AddNew

        ' On affiche la ligne Réponse une seule fois
        ligneSondage.Expanded = True

        ' Automatise l'ajout des réponses
        ligneSondage.Activate()
        ' UpdateData commits the pending new rows before AddLigne reads the parent's Sondage_Id,
        ' which at this point is -1.
        grdSondage.UpdateData()
        AddLigne(ligneReponse)

        ' On force la mise en edition de la première colonne
        grdSondage.CellFocus(ligneSondage.Index, "Sondage_Titre")

    End Sub

    ' Répond à la modification d'un sondage existant
    Private Sub BoutonsSondage_ModifierClick() Handles BoutonsSondage.ModifierClick

        ' Switches to modification mode and appends a blank trailing answer row under every
        ' survey, not only the active one, because UpdateSondage later walks all surveys and skips
        ' the last answer row of each. Each survey is expected to already have at least one answer
        ' row, since Rows(0) is read directly.
        Dim ligneSondage As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim b_expand As Boolean
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Passage en mode Modif
        grdSondage.ModeEdit = ModeEdit.Modification

        ' The active row is saved because activating child rows inside the loop moves the active
        ' row. It is restored at the end of the loop.
        ligneSondage = grdSondage.ActiveRow
        ' Painting is suspended while rows are added across the whole grid. It resumes with the
        ' EndUpdate call after the loop.
        grdSondage.BeginUpdate()

        ' Pour toutes réponses de chaque sondage
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator = grdSondage.Rows.GetEnumerator
        ' The enumerator walks only the top-level survey rows. The answer rows are reached through
        ' ChildBands(0).
        Do While rowEnum.MoveNext
            row = rowEnum.Current

            ' On mémorise l'état d'ouverture du sondage couche 0
            b_expand = row.Expanded

            ' On active la première ligne de réponse existante pour pouvoir automatiser un ajout
            row.ChildBands(0).Rows(0).Activate()

            'on ajoute une ligne Réponse vide
            AddLigne(row.ChildBands(0).Rows(0))

            'on redéplie le sondage pour ne pas perdre le signe +
            row.Expanded = b_expand
        Loop

        ' Puts the user back on the survey that was active before the loop activated child rows.
        grdSondage.ActiveRow = ligneSondage
        grdSondage.EndUpdate()

        ModeControlSondage(True)
    End Sub

    ' Répond à la suppression d'un sondage
    Private Sub BoutonsSondage_SupprimerClick() Handles BoutonsSondage.SupprimerClick
        ' Only the first selected row counts. A child row means one answer is deleted, and a
        ' top-level row means the whole survey is deleted. DeleteSondage decides the same way from
        ' the same row.
        Dim msg As String = ""

        If grdSondage.Selected.Rows.Count > 0 Then

            ' Si l'on est sur une réponse, on choisit d'avoir la version simple du msgbox Supprimer
            If grdSondage.Selected.Rows(0).HasParent() Then
                msg = rmMessage.GetString(Me.Name & ".MsgBoxSupprReponse")
            Else
                msg = rmMessage.GetString(Me.Name & ".MsgBoxSupprSondage")
            End If

            ' Deletion runs only on Yes. No closes the box without touching data or tab flags.
            If System.Windows.Forms.MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteSondage()

                ' Remise à zéro de tous les drapeaux Tag pour forcer une réactualisation des données lors d'un passage sur un autre onglet
                ResetTab()
            End If

        Else
            ' Reached when nothing is selected. No database access happens.
            System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectSondageOuReponse"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    ' Répond à la validation des modifications lors d'un ajout ou d'une modification
    Private Sub BoutonsSondage_ValiderClick() Handles BoutonsSondage.ValiderClick
        ' Validation runs first and stops at the first faulty cell. The branch then reads
        ' BoutonsSondage.ModeEdit to choose between insert and update.
        If IsSaisieValideSondage() Then
            If BoutonsSondage.ModeEdit = ModeEdit.Ajout Then
                InsertSondage()
            ElseIf BoutonsSondage.ModeEdit = ModeEdit.Modification Then
                UpdateSondage()
            End If
            ' Both write paths already reload the grid through SelectListeSondage. Here the grid
            ' only returns to read-only mode.
            grdSondage.ModeEdit = ModeEdit.Consultation
            ModeControlSondage(False)

            ' Remise à zéro de tous les drapeaux Tag pour forcer une réactualisation des données lors d'un passage sur un autre onglet
            ResetTab()
        Else
            ' Tells BoutonsSondage that validation was refused, so the edit stays in progress and
            ' the user can correct the focused cell.
            BoutonsSondage.Cancel = True
        End If

    End Sub

    ' Répond à l'annulation de l'ajout ou modification d'un sondage ou d'un groupe de réponses
    Private Sub BoutonsSondage_AnnulerClick() Handles BoutonsSondage.AnnulerClick

        ' Unsaved rows, including the -1 placeholders and the blank trailing answer rows, are
        ' discarded because SelectListeSondage binds a fresh DataSet read from the database.
        grdSondage.ModeEdit = ModeEdit.Consultation
        ModeControlSondage(False)

        SelectListeSondage()

    End Sub

    ''' <summary>
    ''' Assigns participants to the selected survey. The user picks hosts in frmHoteSelect. The
    ''' hosts picked who are not yet participants are inserted with no answer. The user may then
    ''' remove earlier participants who are not in the new pick. Access rights are checked first,
    ''' and only a survey row, not an answer row, is accepted.
    ''' </summary>
    Private Sub cmdAppliquerConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquerConfig.Click
        Dim filterHote As Forms.frmHoteSelect
        Dim lsthote_id_up As String
        Dim ds As System.Data.DataSet
        Dim select_hote As String

        ' AUTORISATION D'ACCES
        If AccesControl(Droit.TS_FonctionsMenuSondage, cmdAppliquerConfig, True) Then

            ' Only the first selected row is used, and it must be a top-level survey row.
            If grdSondage.Selected.Rows.Count > 0 Then

                If Not grdSondage.Selected.Rows(0).HasParent Then

                    filterHote = New Forms.frmHoteSelect

                    ' Nécessaire pour voir et donc attribuer les hôtes masqués qui auraient une réponse, sinon on ne peut mettre à jour les réponses des participants à ce sondage
                    filterHote.FiltreFicheBloque = False
                    filterHote.FiltreFicheCache = False
                    filterHote.FiltreFicheSupprime = False

                    ' Valeur is later placed verbatim inside IN (...) lists, so it is expected to
                    ' be a comma-separated list of numeric host ids. An empty or blank pick skips
                    ' all database work.
                    If filterHote.ShowDialog() = DialogResult.OK AndAlso filterHote.Valeur.Trim <> String.Empty Then

                        ' Demande de confirmation de l'appliquement de la configuration (ajout de participants)
                        If System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAppliquerConfig"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Sub
                        End If
                        ' The hourglass cursor is set after the confirmation, so it only shows
                        ' while the database is busy.
                        Cursor.Current = Curseur(Curseurs.Sablier)

                        If Not BDD.Open Then
                            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        ' Récupère les identifiants des participants
                        ds = New DataSet()
                        ' The aggregate returns exactly one row. With no participants, COUNT is 0
                        ' and the concatenated list is null; DBNull.ToString gives an empty
                        ' string, so the later NOT IN clause and the deletion prompt are both
                        ' skipped.
                        select_hote = "  SELECT COUNT(SND_SondageHote.Hote_Id) AS nbHote_Id, GROUP_CONCAT(SND_SondageHote.Hote_Id::text) AS lstHote_Id "
                        select_hote &= " FROM SND_SondageHote "
                        select_hote &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = SND_SondageHote.Hote_Id "
                        select_hote &= " WHERE Sondage_Id = " & grdSondage.Selected.Rows(0).Cells("Sondage_Id").Value
                        ' Only participants from the user's establishments (GetListEtab) are
                        ' listed, so participants from other establishments are never compared or
                        ' deleted below.
                        select_hote &= "   AND TSF_Hote.Etab_Id IN (" & GetListEtab() & ") "
                        If Not BDD.ExecuteSelect(select_hote, "Participants", ds, False) Then
                            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' Spaces are removed so the list can be compared by length with
                            ' filterHote.Valeur before the deletion prompt.
                            lsthote_id_up = ds.Tables(0).Rows(0)("lstHote_Id").ToString.Replace(" ", "")

                            ' Requête procurant la sélection des hôtes existants dans TSF_Hote mais pas dans les participants à ce sondage
                            select_hote = " INSERT INTO SND_SondageHote"
                            select_hote &= " SELECT "
                            ' The survey id is written as a literal in the SELECT list, and the
                            ' answer and answer date are NULL, so every inserted host is a
                            ' participant who has not answered yet.
                            select_hote &= grdSondage.Selected.Rows(0).Cells("Sondage_Id").Value & " As Sondage_Id,"
                            select_hote &= "   Hote_Id,"
                            select_hote &= "   NULL AS SondageReponse_Id, "
                            select_hote &= "   NULL AS SondageHote_Date "
                            select_hote &= " FROM TSF_Hote"
                            select_hote &= " WHERE Hote_Id IN (" & filterHote.Valeur & ") "
                            ' Excludes hosts who already take part, so applying the same pick
                            ' again inserts nothing. Example: current participants "3,7" and pick
                            ' "3,5,7" insert only host 5.
                            If lsthote_id_up.Length > 0 Then
                                select_hote &= "   AND Hote_Id NOT IN (" & lsthote_id_up & ") "
                            End If

                            If Not BDD.ExecuteInsert(select_hote, False) Then
                                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                ' Demande de confirmation de la suppression des participants filtrés différemment de ceux qui remplissent les conditions dans la nouvelle sélection
                                If lsthote_id_up.Length > 0 AndAlso lsthote_id_up.Length <> filterHote.Valeur.Length _
                                        AndAlso System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprAnciensParticipants"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                    'les hotes filtrés diff de ceux qui remplissent les conditions de la nouvelle selection sont supp de la liste
                                    select_hote = " DELETE FROM SND_SondageHote"
                                    ' This deletion is offered only when there were participants
                                    ' and the two lists differ in string length. It removes
                                    ' participants from the old list who are absent from the new
                                    ' pick. Example: old "3,7" (3 characters) and pick "3,5,7" (5
                                    ' characters) trigger the prompt, and the DELETE then matches
                                    ' no row.
                                    select_hote &= " WHERE Sondage_Id = " & grdSondage.Selected.Rows(0).Cells("Sondage_Id").Value
                                    select_hote &= "   AND Hote_Id IN (" & lsthote_id_up & ") "
                                    select_hote &= "   AND Hote_Id NOT IN (" & filterHote.Valeur & ") "

                                    ' The connection is closed only once the insert, and the
                                    ' optional delete, have succeeded.
                                    If Not BDD.ExecuteDelete(select_hote, False) Then
                                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    ElseIf Not BDD.Close Then
                                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Sub
                                    End If

                                ElseIf Not BDD.Close Then
                                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            End If
                        End If

                        ' Re-affiche le sondage dont le nombre de participants a peut-être changé
                        SelectListeSondage()

                        ' The cursor is reset after SelectListeSondage has refreshed the
                        ' participant counts.
                        Cursor.Current = Curseur(Curseurs.Standard)
                    End If

                    ' The picker dialog is disposed whether the user confirmed it, cancelled it,
                    ' or picked nothing.
                    filterHote.Dispose()
                    filterHote = Nothing

                Else
                    ' Affiche une erreur si la ligne sélectionnée n'est pas un sondage
                    System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectLigneSondage"), Application.ProductName, MessageBoxButtons.OK)
                End If

            Else
                ' Affiche une erreur si aucun sondage n'est sélectionné
                System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectSondage"), Application.ProductName, MessageBoxButtons.OK)
            End If

        End If

    End Sub

#End Region

#End Region


#Region "Interface de chargement du module"

#Region "Gestion des onglets"

    ' Méthode qui met le drapeau Tag de tous les onglets à False, sauf celui de l'onglet sélectionné
    ' Ainsi forcera-t-on une réactualisation des données à la suppression d'un élément, notamment
    Private Sub ResetTab()
        ' Marks every tab stale and then the current tab fresh. Only the tab on screen, which the
        ' caller has just refreshed, skips the next reload. Example: after a write in
        ' Configuration, the Historique and Stat tabs query the database again on their next
        ' visit.
        Dim onglet As Infragistics.Win.UltraWinTabControl.UltraTab

        ' Pour TOUTES les feuilles du contrôle Tab, on met le Tag à False pour pouvoir forcer une réactualisation des données au prochain SelectedTabChanged
        For Each onglet In tabSondage.Tabs
            onglet.Tag = False
        Next

        ' Must come after the loop, otherwise the current tab would also be marked stale.
        tabSondage.SelectedTab.Tag = True

    End Sub

    ' Méthode qui charge l'onglet sélectionné
    Private Sub ChargeTabSondage()

        ' Admettant que l'on vient par ici pour charger l'onglet, on change le drapeau de SelectedTab.Tag à True pour ne plus y revenir au SelectedTabChanged
        tabSondage.SelectedTab.Tag = True

        ' The flag is set before the dispatch, so the tab counts as loaded even when a query
        ' inside the loader fails. Only ResetTab makes it load again. The keys must match the tab
        ' keys exactly; any other key loads nothing but is still flagged.
        Select Case tabSondage.SelectedTab.Key

            Case "Historique"
                ChargeTabPageHistorique()
            Case "Stat"
                ChargeTabPageStat()
            Case "Configuration"
                ChargeTabPageConfiguration()
        End Select

        ' Runs after each tab load, whichever tab was loaded.
        ModeControlSondage(False)

    End Sub

#End Region

#Region "Tab Historique"

    ' Méthode de chargement de l'onglet Historique
    Private Sub ChargeTabPageHistorique()

        ' AUTORISATION D'ACCES
        AccesTab(Droit.TS_OngletsFilterDate, tabSondage.Tabs("Historique"))

        '======================================================================                   
        ' Initialisation du tabHistorique

        ' Initialisation de la date à afficher dans la période
        tsPeriodeHisto.InitPeriode(TS_Periode.InitDate.DateJour)

        ' Initialisation de la sélection
        filterHistorique.Appli = Appli.TSF
        ' RequeteWhere treats an establishment value of 0 as every establishment returned by
        ' GetListEtab.
        cboHistoEtab.InitTous()

        ' The saved filter file and the XMLEdit reader below use the same path, so the selection
        ' saved by filterHistorique is restored into the controls of tabPageHistorique.
        filterHistorique.Fichier = FilterDir & "\" & 2501

        Dim SaveVarFilter As New XMLEdit(FilterDir & "\" & 2501)
        SaveVarFilter.ReadSelect(tabPageHistorique)

        ' Runs the Apply handler once, so the history is queried at load time with the restored
        ' settings, and the Apply button ends up hidden.
        cmdHistoAppliquer.PerformClick()

    End Sub

    ''' <summary>
    ''' Builds a three-table DataSet: Sondage (one row per matching survey), SondageReponse (each
    ''' possible answer with its number of answers) and SondageHote (each host who answered). Two
    ''' relations chain the tables, so the grid shows three bands. All three queries append
    ''' RequeteWhere, so they share the same period, establishment and selection filters. The
    ''' connection opens once and closes after the third query.
    ''' </summary>
    Private Sub SelectHistoSondage()

        Dim ds As New DataSet
        Dim rel As DataRelation
        Dim sqlSondage As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        ' Ouverture de la BDD
        If Not BDD.Open Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' Sélection des sondages
            sqlSondage = "  SELECT SND_Sondage.Sondage_Id, Sondage_Titre, Sondage_DateDebut, Sondage_DateFin, "
            ' The SUM counts participant rows that have an answer, and COUNT counts all
            ' participant rows; they are joined as text. Example: 4 participants of whom 3
            ' answered gives "3/4". A survey with no participant is kept by the LEFT JOINs and
            ' gives "0/0".
            sqlSondage &= "   SUM(CASE SondageReponse_Id IS NOT NULL WHEN True THEN 1 ELSE 0 END) || '/' || COUNT(SND_SondageHote.Hote_Id) AS NbReponsesSurParticipant, "
            sqlSondage &= "   Sondage_Anonyme, Sondage_DateCreation, Sondage_User, Sondage_Question "
            sqlSondage &= " FROM SND_Sondage "
            sqlSondage &= "   LEFT JOIN SND_SondageHote ON SND_SondageHote.Sondage_Id = SND_Sondage.Sondage_Id "
            sqlSondage &= "   LEFT JOIN TSF_Hote ON SND_SondageHote.Hote_Id = TSF_Hote.Hote_Id "
            ' WHERE True lets RequeteWhere add every condition with a leading AND.
            sqlSondage &= " WHERE True "
            sqlSondage &= RequeteWhere()
            sqlSondage &= " GROUP BY SND_Sondage.Sondage_Id, Sondage_Titre, Sondage_DateDebut, Sondage_DateFin, Sondage_Anonyme, Sondage_DateCreation, Sondage_User, Sondage_Question "
            sqlSondage &= " ORDER BY Sondage_DateDebut "
            If Not BDD.ExecuteSelect(sqlSondage, "Sondage", ds, False) Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                'Sélection des réponses

                sqlSondage = "  SELECT SND_SondageReponse.Sondage_Id, SND_SondageReponse.SondageReponse_Id, SondageReponse_Lib, COUNT(SND_SondageHote.Hote_Id) AS NbReponses "
                ' The first half counts, for each answer, the hosts who chose it; its inner joins
                ' keep only answers chosen at least once. The UNION ALL half adds the remaining
                ' answers with a count of 0. Example: answers A, B and C, where hosts chose A
                ' twice and B once, give A 2 and B 1 from the first half and C 0 from the second.
                sqlSondage &= " FROM SND_SondageReponse "
                sqlSondage &= "   INNER JOIN SND_Sondage ON SND_Sondage.Sondage_Id = SND_SondageReponse.Sondage_Id "
                sqlSondage &= "   INNER JOIN SND_SondageHote ON SND_SondageHote.SondageReponse_Id = SND_SondageReponse.SondageReponse_Id "
                sqlSondage &= "   INNER JOIN TSF_Hote ON SND_SondageHote.Hote_Id = TSF_Hote.Hote_Id "
                sqlSondage &= " WHERE True "
                sqlSondage &= RequeteWhere()
                sqlSondage &= " GROUP BY SND_SondageReponse.Sondage_Id, SND_SondageReponse.SondageReponse_Id, SondageReponse_Lib "
                sqlSondage &= " UNION ALL "
                sqlSondage &= "  SELECT SND_SondageReponse.Sondage_Id, SondageReponse_Id, SondageReponse_Lib, 0::int4 AS NbReponses "
                sqlSondage &= " FROM SND_SondageReponse "
                sqlSondage &= "   INNER JOIN SND_Sondage ON SND_Sondage.Sondage_Id = SND_SondageReponse.Sondage_Id "
                ' The subquery applies RequeteWhere, so an answer counts as chosen only under the
                ' current filters. The outer half does not append RequeteWhere, so the period is
                ' added to it explicitly just below.
                sqlSondage &= " WHERE SondageReponse_Id NOT IN ("
                sqlSondage &= "                                  SELECT SND_SondageHote.SondageReponse_Id "
                sqlSondage &= "                                  FROM SND_SondageHote "
                sqlSondage &= "                                    INNER JOIN SND_Sondage ON SND_Sondage.Sondage_Id = SND_SondageHote.Sondage_Id "
                sqlSondage &= "                                    INNER JOIN TSF_Hote ON SND_SondageHote.Hote_Id = TSF_Hote.Hote_Id "
                sqlSondage &= "                                  WHERE SND_SondageHote.SondageReponse_Id IS NOT NULL "
                sqlSondage &= RequeteWhere()
                sqlSondage &= "                                )"
                sqlSondage &= "   AND SND_Sondage.Sondage_DateDebut <= " & Convert.ToDateBDD(tsPeriodeHisto.DateFin.ToShortDateString) & " "
                sqlSondage &= "   AND SND_Sondage.Sondage_DateFin >= " & Convert.ToDateBDD(tsPeriodeHisto.DateDebut.ToShortDateString) & " "
                sqlSondage &= " ORDER BY SondageReponse_Id "
                If Not BDD.ExecuteSelect(sqlSondage, "SondageReponse", ds, False) Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    'Sélection des hôtes avec réponse

                    sqlSondage = "  SELECT SondageReponse_Id, SondageHote_Date, SND_SondageHote.Hote_Id, Hote_Elecom, "
                    ' Anonymity is applied in the SQL itself: for an anonymous survey, the name
                    ' becomes a fixed label and the first name, division and regime become empty.
                    ' The grid and the printout therefore receive the masked values.
                    sqlSondage &= "   CASE Sondage_Anonyme WHEN True THEN 'Sondage anonyme' ELSE Hote_Elenom END AS Hote_Elenom, "
                    sqlSondage &= "   CASE Sondage_Anonyme WHEN True THEN '' ELSE Hote_Elepre END AS Hote_Elepre, "
                    sqlSondage &= "   CASE Sondage_Anonyme WHEN True THEN '' ELSE Division_Divcod END AS Division_Divcod, "
                    sqlSondage &= "   CASE Sondage_Anonyme WHEN True THEN '' ELSE Regime_Lib END AS Regime_Lib "
                    sqlSondage &= " FROM SND_SondageHote "
                    sqlSondage &= "   INNER JOIN SND_Sondage ON SND_Sondage.Sondage_Id = SND_SondageHote.Sondage_Id "
                    sqlSondage &= "   INNER JOIN TSF_Hote ON SND_SondageHote.Hote_Id = TSF_Hote.Hote_Id "
                    sqlSondage &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    sqlSondage &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
                    ' Only participants who chose an answer are listed. Their SondageReponse_Id is
                    ' the key for the relB relation.
                    sqlSondage &= " WHERE SondageReponse_Id IS NOT NULL "
                    sqlSondage &= RequeteWhere()
                    sqlSondage &= " ORDER BY Hote_Elenom, Hote_Elepre "

                    If Not BDD.ExecuteSelect(sqlSondage, "SondageHote", ds, False) Then
                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Fermeture de la BDD
                    ElseIf Not BDD.Close Then
                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else

                        ' Création de la relation Sondage -> Réponses possibles
                        Try
                            ' Any exception from creating or adding a relation is discarded, and
                            ' binding continues with the relations that were added.
                            rel = New DataRelation("relA", ds.Tables("Sondage").Columns("Sondage_Id"), ds.Tables("SondageReponse").Columns("Sondage_Id"))
                            ds.Relations.Add(rel)
                        Catch ex As Exception

                        End Try

                        ' Création de la relation Réponses possibles -> Hôtes ayant répondu
                        Try
                            rel = New DataRelation("relB", ds.Tables("SondageReponse").Columns("SondageReponse_Id"), ds.Tables("SondageHote").Columns("SondageReponse_Id"))
                            ds.Relations.Add(rel)
                        Catch ex As Exception

                        End Try

                        ' The grid is bound and formatted inside one BeginUpdate/EndUpdate pair,
                        ' so it is painted once, after ModifGridHistoSondage.
                        grdHistoSondage.BeginUpdate()

                        grdHistoSondage.DataSource = ds
                        grdHistoSondage.DataBind()

                        ModifGridHistoSondage()

                        grdHistoSondage.EndUpdate()

                    End If
                End If
            End If
        End If

        ' Restored on every path, including database failures, because it sits after the whole If
        ' block.
        Cursor.Current = Curseur(Curseurs.Standard)

    End Sub

    ''' <summary>
    ''' Returns a fragment starting with AND that is shared by the three history queries and by the
    ''' subquery. It names SND_Sondage, SND_SondageHote and TSF_Hote, so each query using it must
    ''' join those tables under those names. A survey matches when its dates overlap the period:
    ''' start no later than the period end and end no earlier than the period start. Example: a
    ''' period of 1 to 31 March keeps a survey from 20 February to 5 March and drops one from 1 to
    ''' 10 April.
    ''' </summary>
    Private Function RequeteWhere() As String
        Dim sql As String
        Dim sqlEtab As String

        ' Requête commune aux contrôles
        If cboHistoEtab.Value = 0 Then
            ' A value of 0 means every establishment the user has access to. Any other value
            ' selects one establishment.
            sqlEtab = "Etab_Id IN (" & GetListEtab() & ") "
        Else
            sqlEtab = "Etab_Id = " & cboHistoEtab.Value & " "
        End If

        sql = "  AND SND_Sondage.Sondage_DateDebut <= " & Convert.ToDateBDD(tsPeriodeHisto.DateFin.ToShortDateString) & " "
        sql &= " AND SND_Sondage.Sondage_DateFin >= " & Convert.ToDateBDD(tsPeriodeHisto.DateDebut.ToShortDateString) & " "
        ' The Hote_Id IS NULL branch keeps surveys that have no participants yet, as produced by
        ' the LEFT JOINs; otherwise the host's establishment must match.
        sql &= vbTab & "AND (SND_SondageHote.Hote_Id IS NULL OR TSF_Hote." & sqlEtab & ") "

        ' The saved selection filter is appended verbatim, and only when it is checked.
        If filterHistorique.Checked Then
            sql &= filterHistorique.WhereValue
        End If

        Return sql
    End Function

    ''' <summary>
    ''' Shapes the bound history grid. It adds a byte-array column that shows a check image for
    ''' anonymous surveys, sets captions from resources, hides key columns, and sets formats,
    ''' widths, multi-line cells and selection modes. It expects the DataSet from
    ''' SelectHistoSondage, with its three bands in place.
    ''' </summary>
    Private Sub ModifGridHistoSondage()

        ' The Contains test makes the column addition harmless if the same DataSet is formatted
        ' twice. The column lives only in the DataSet and is not part of any query.
        If Not CType(grdHistoSondage.DataSource, DataSet).Tables("Sondage").Columns.Contains("sondage_anonyme_img") Then
            CType(grdHistoSondage.DataSource, DataSet).Tables("Sondage").Columns.Add("sondage_anonyme_img", GetType(Byte()))
        End If

        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim band2 As Infragistics.Win.UltraWinGrid.UltraGridBand

        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowAnonyme As Infragistics.Win.UltraWinGrid.UltraGridRow

        band0 = grdHistoSondage.Bands(0)
        band1 = grdHistoSondage.Bands(1)
        band2 = grdHistoSondage.Bands(2)

        ' Colonne image affichée à côté de la colonne Anonyme
        band0.Columns("Sondage_Anonyme_Img").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
        band0.Columns("Sondage_Anonyme_Img").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
        band0.Columns("Sondage_Anonyme_Img").Editor = New Infragistics.Win.EmbeddableImageRenderer
        ' Placed right after the Anonyme column. That column is hidden below, so the image stands
        ' in for the boolean.
        band0.Columns("Sondage_Anonyme_Img").Header.VisiblePosition = band0.Columns("Sondage_Anonyme").Header.VisiblePosition + 1

        ' Renomme toutes les colonnes via le fichier lang/fr-FR/Libelle_TSSondage
        Dim ColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator
        ' A caption is read for every column of every band under the key Me.Name & "." & column
        ' key. ResourceManager.GetString returns Nothing when a key is missing.
        For Each band In grdHistoSondage.Bands
            ColEnum = band.Columns.GetEnumerator()

            Do While ColEnum.MoveNext()
                col = ColEnum.Current
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            Loop
        Next

        'les suivantes ne sont pas affichées
        band0.Columns("Sondage_Id").Hidden = True
        ' Id columns stay in the data for the relations and for printing but are not shown.
        band0.Columns("Sondage_Anonyme").Hidden = True


        band1.Columns("Sondage_Id").Hidden = True
        band1.Columns("SondageReponse_Id").Hidden = True


        band2.Columns("SondageReponse_Id").Hidden = True
        band2.Columns("Hote_Elecom").Hidden = True
        band2.Columns("Hote_Id").Hidden = True

        ' The count columns are right-aligned. NbReponsesSurParticipant is a "answered/total"
        ' string, so the alignment is set explicitly.
        band0.Columns("NbReponsesSurParticipant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        band1.Columns("NbReponses").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Boucle qui centre verticalement les colonnes
        ColEnum = band0.Columns.GetEnumerator()
        ' Only band 0 cells are centred vertically, because those rows are made double height
        ' below.
        Do While ColEnum.MoveNext()
            col = ColEnum.Current
            col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        Loop

        ' Date and time formats are applied in the grid only; the DataSet keeps the full values.
        band0.Columns("Sondage_DateCreation").Format = "dd/MM/yy HH:mm"
        band2.Columns("SondageHote_Date").Format = "dd/MM/yy HH:mm"

        ' Free sizing lets the user resize each column independently after the fixed widths below.
        grdHistoSondage.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        'affectation de la largeur des colonnes selon leur taille maxi attendue
        band0.Columns("Sondage_Titre").Width = 200
        ' The widths are fixed pixel values chosen for the expected content length.
        band0.Columns("Sondage_DateDebut").Width = 75
        band0.Columns("Sondage_DateFin").Width = 75
        band0.Columns("NbReponsesSurParticipant").Width = 60
        band0.Columns("Sondage_Anonyme").Width = 60
        band0.Columns("Sondage_DateCreation").Width = 110
        band0.Columns("Sondage_User").Width = 90
        band0.Columns("Sondage_Question").Width = 350
        band1.Columns("SondageReponse_Lib").Width = 200
        band1.Columns("NbReponses").Width = 60
        band2.Columns("SondageHote_Date").Width = 110
        band2.Columns("Hote_Elenom").Width = 110
        band2.Columns("Hote_Elepre").Width = 110
        band2.Columns("Division_Divcod").Width = 75
        band2.Columns("Regime_Lib").Width = 75

        'ajout de l'affichage sur plusieurs lignes pour le titre, la question et les réponses
        band0.Columns("Sondage_Titre").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
        ' Multi-line cells let long titles, questions and answer labels wrap within the row
        ' height.
        band0.Columns("Sondage_Question").CellMultiLine = Infragistics.Win.DefaultableBoolean.True

        band1.Columns("SondageReponse_Lib").CellMultiLine = Infragistics.Win.DefaultableBoolean.True

        'affectation de la hauteur des lignes
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator = grdHistoSondage.Rows.GetEnumerator
        Do While rowEnum.MoveNext
            row = rowEnum.Current
            ' The enumerator returns only top-level rows, so only survey rows get double height;
            ' answer and host rows keep the default height.
            row.Height = band0.Header.Height * 2
        Loop

        ' Survey rows are selected one at a time, while host rows in band 2 allow extended
        ' multi-selection.
        grdHistoSondage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

        'Hotes en sélection multiple
        band2.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

        ' Pour toutes réponses de chaque sondage
        rowEnum = grdHistoSondage.Rows.GetEnumerator

        ' Every survey row expects a non-null Sondage_Anonyme, since CBool is applied directly to
        ' the cell value.
        Do While rowEnum.MoveNext
            rowAnonyme = rowEnum.Current

            ' Met automatiquement l'image OK pour toute ligne dont le sondage est anonyme
            If CBool(rowAnonyme.Cells("Sondage_Anonyme").Value) Then
                ' The image comes from the embedded resources of the Ressources assembly and is
                ' stored in the byte-array cell.
                grdHistoSondage.InsertCellImage(rowAnonyme.Cells("Sondage_Anonyme_Img"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                ' Non-anonymous surveys get DBNull, so no image is drawn.
                rowAnonyme.Cells("Sondage_Anonyme_Img").Value = DBNull.Value
            End If
        Loop

        ' UpdateData pushes the image cells into the DataSet. HistoriqueImpression later writes
        ' that DataSet as it stands.
        grdHistoSondage.UpdateData()
        grdHistoSondage.Pyjama()

    End Sub

    ''' <summary>
    ''' Clearing the grid raises Cleared, which shows Apply and disables printing. This is how every
    ''' criteria change invalidates the results.
    ''' </summary>
    Private Sub InitGridHisto()
        ' Efface le grid des Hôte

        grdHistoSondage.Clear()
    End Sub

#End Region

#Region "Tab Stat"

    ' Méthode de chargement de l'onglet Statistiques
    Private Sub ChargeTabPageStat()

        ' AUTORISATION D'ACCES
        AccesTab(Droit.TS_OngletsStats, tabSondage.Tabs("Stat"))

        ' The printer list is loaded before the saved print settings are read into tabPageEdition,
        ' so a saved printer can be matched.
        cboStatImprimante.Charger()

        ' Fills both the multi-select grid and the combo. Selecting the first combo item can
        ' trigger the first chart draw.
        SelectSondage()

        ' Charge la configuration de print précédente
        Dim readXML As New XMLEdit(EditionDir & "\" & 2500)
        ' The print settings file number here is different from the history edition number and
        ' from the statistics edition number.
        readXML.ReadSelect(tabPageEdition)

    End Sub

    ' Méthode qui imprime la liste des sondages
    Private Sub HistoriqueImpression()

        ' Writes the DataSet bound to the history grid, with its schema, to an XML file named
        ' after NumEdit. It then opens frmCrystal with the same number, a header built from the
        ' period, and the filter description. StopTraitement is called on the no-data, success and
        ' error paths before any dialog is shown.
        Dim FileEdit As String = EditionDir & "\"
        Dim ImprDs As DataSet = Nothing
        Dim NumEdit As Integer = -1
        Dim WhereValueToText As String = String.Empty

        ' NumEdit names both the XML file written here and the edition requested from PrintEtat.
        NumEdit = 2501

        FileEdit &= NumEdit.ToString & ".xml"

        WhereValueToText = "Sondages"

        ' After a Clear, the grid may have no DataSet; the Nothing test below handles that case.
        ImprDs = CType(grdHistoSondage.DataSource, DataSet)

        ' Retour si le traitement est annulé
        If TraitementAnnule Then Exit Sub

        ' Affichage detail du Where
        If tsPeriodeHisto.DateDebut.ToShortDateString = tsPeriodeHisto.DateFin.ToShortDateString Then
            ' Equal dates give a single-day header. Example: 5 March to 5 March gives "Journée du"
            ' followed by the date, while 1 to 31 March uses the "Période du ... au ..." form
            ' below.
            WhereValueToText &= vbCrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(tsPeriodeHisto.DateDebut, True)
        Else
            WhereValueToText &= vbCrLf & "Période du " & tsPeriodeHisto.DateDebut.ToShortDateString & " au " & tsPeriodeHisto.DateFin.ToShortDateString
        End If

        ' Aucune donnée
        If ImprDs Is Nothing OrElse ImprDs.Tables(0).Rows.Count = 0 Then
            ' Tables(0) is the Sondage table, the first one filled by SelectHistoSondage, so zero
            ' surveys counts as no data.
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Deleting the old file first means a failed write can never leave an earlier export in
        ' place. WriteSchema keeps column types such as the image bytes and the dates.
        Try
            ' Remise à zéro des annulations
            StopAnnulation()

            ' Suppression du fichier au préalable s'il existe
            If File.Exists(FileEdit) Then
                File.Delete(FileEdit)
            End If

            ' Ecriture du la feuille
            ImprDs.WriteXml(FileEdit, XmlWriteMode.WriteSchema)

            Dim frm As New Crystal.frmCrystal
            frm.PrintEtat(NumEdit, 1, WhereValueToText, filterHistorique.WhereValueToText)

            ' StopTraitement is called before the modal preview, so the progress indicator ends
            ' while the preview is open.
            StopTraitement()
            frm.ShowDialog()
            frm.Dispose()

        Catch er As Exception

            StopTraitement()
            System.Windows.Forms.MessageBox.Show(er.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Saisie is True when the query returned no rows. In that case the "no data" label replaces
    ''' the chart and printing is disabled.
    ''' </summary>
    Private Sub ModeControlStat(ByVal Saisie As Boolean)

        ' Mise à jour du look des contrôles
        lblStatAucuneDonnee.Visible = Saisie
        chartSondage.Visible = Not Saisie
        cmdStatImprimer.Enabled = chartSondage.Visible

    End Sub

    ''' <summary>
    ''' Captures the chart as it is drawn on screen, as a JPEG in a one-row, one-column table named
    ''' Stat. The table is written with its schema to an XML file named after NumEdit and printed
    ''' through frmCrystal with a title built from the chosen option's text.
    ''' </summary>
    Private Sub StatImpression()

        Dim EditTS As DataSet
        Dim FileEdit As String
        Dim NumEdit As Integer
        Dim titreEdit As String

        Dim dtb As DataTable
        Dim row As DataRow
        Dim memstr As MemoryStream

        'on met  la charte dans un dataset
        FileEdit = EditionDir & "\"
        ' The single DataTable holds the whole export: one row whose Image column is the JPEG
        ' bytes.
        EditTS = New DataSet
        titreEdit = String.Empty

        dtb = New DataTable("Stat")
        dtb.Columns.Add("Image", GetType(Byte()))

        memstr = New MemoryStream
        ' Saving chartSondage.Image captures the chart as currently rendered, so the printout
        ' always matches the screen.
        chartSondage.Image.Save(memstr, ImageFormat.Jpeg)
        row = dtb.NewRow()

        row("Image") = memstr.ToArray
        dtb.Rows.Add(row)
        EditTS.Tables.Add(dtb)


        ' Retour si le traitement est annulé
        If TraitementAnnule Then Exit Sub

        ' Numéro de l'édition des statistiques
        NumEdit = 130

        'Titre du crystal
        titreEdit = "Statistiques " & optStat.Text

        ' The file name uses the same NumEdit value that is passed to PrintEtat below.
        FileEdit = FileEdit & NumEdit.ToString & ".xml"

        ' Aucune donnée
        If EditTS Is Nothing Then
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(CType(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee"), String), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If


        ' The cancellation flag is reset and the old file deleted before writing. Any exception
        ' ends the operation and is shown as a message.
        Try
            ' Remise à zéro des annulations
            StopAnnulation()

            ' Suppression du fichier au préalable s'il existe
            If File.Exists(FileEdit) Then
                File.Delete(FileEdit)
            End If

            ' Ecriture du la feuille
            EditTS.WriteXml(FileEdit, XmlWriteMode.WriteSchema)

            Dim frm As New Crystal.frmCrystal
            frm.PrintEtat(NumEdit, 1, titreEdit, "   ")

            StopTraitement()
            frm.ShowDialog()
            frm.Dispose()

        Catch er As Exception
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(er.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' One query, all surveys sorted by title, feeds both the multi-select grid used in 'sondage'
    ''' mode and the combo used in the other two modes.
    ''' </summary>
    Private Sub SelectSondage()

        Dim oI_sql As String

        oI_sql = " SELECT Sondage_Id, Sondage_Titre "
        oI_sql &= " FROM SND_Sondage "
        oI_sql &= " ORDER BY Sondage_Titre"

        ' On charge le grid intermédiaire
        grdStatSondage.Charger(oI_sql, "frmSondage", rmLibelle)

        ' The combo stores Sondage_Id as its data value and shows the title. SelectStatSondage
        ' reads the data value in the 'reponse' and 'division' modes.
        RempliCombo(oI_sql, cboStatSondage, "Sondage_Id", "Sondage_Titre")

        Try
            ' Selecting the first item raises cboStatSondage_ValueChanged when the value changes.
            ' An exception, as with an empty list, is ignored and leaves no selection.
            cboStatSondage.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds the chart query for the current option, binds the result to the chart, switches
    ''' between chart and "no data" label, and reapplies the pie formatting. The SQL yields two
    ''' columns, a label and a count, which the pie chart uses as slice label and slice size.
    ''' </summary>
    Private Sub SelectStatSondage()

        Dim stat_sql As String
        Dim ds As New DataSet

        stat_sql = ""

        Select Case optStat.Value

            ' Par Sondage
            Case "sondage"
                ' The label is the survey title when the participant answered, otherwise a shared
                ' 'Sans Réponse' label across all selected surveys.
                stat_sql = " SELECT CASE "
                stat_sql &= "   WHEN SondageReponse_Id Is Not Null THEN Sondage_Titre"
                stat_sql &= " " & vbTab & "ELSE 'Sans Réponse'"
                stat_sql &= " END As Sondage,"
                ' Both CASE branches yield 1, so Total is the number of participant rows in each
                ' group. Example: a survey with 5 participants of whom 3 answered gives 3 under
                ' its title and adds 2 to 'Sans Réponse'.
                stat_sql &= " COUNT(CASE "
                stat_sql &= "   WHEN SondageReponse_Id Is Not Null THEN 1"
                stat_sql &= "   ELSE 1"
                stat_sql &= " END) As Total"
                stat_sql &= " FROM SND_SondageHote"
                stat_sql &= "   INNER JOIN SND_Sondage ON SND_SondageHote.Sondage_Id = SND_Sondage.Sondage_Id "
                ' An empty grid selection adds no WHERE clause, so every survey is charted.
                If grdStatSondage.Valeur.Length > 0 Then
                    stat_sql &= " WHERE SND_SondageHote.Sondage_Id In (" & grdStatSondage.Valeur & ")"
                End If
                stat_sql &= " GROUP BY Sondage"

                chartSondage.TitleTop.Text = "Sondage"

                ' Par réponse possible
            Case "reponse"
                ' Pas de grid : sondage choisi dans la liste
                stat_sql = " SELECT COALESCE(SondageReponse_Lib,'Sans réponse') As Reponse,"
                ' The LEFT JOIN keeps participants without an answer, and COALESCE names them as a
                ' slice of their own. Example: A chosen twice, B once and 3 unanswered give three
                ' slices: 2, 1 and 3.
                stat_sql &= "   COUNT(SND_SondageHote.Hote_Id) AS NbParReponse"
                stat_sql &= " FROM  SND_SondageHote"
                stat_sql &= "   LEFT JOIN SND_SondageReponse ON SND_SondageHote.SondageReponse_Id = SND_SondageReponse.SondageReponse_Id "
                ' Requires an item to be selected in the combo; its data value is placed directly
                ' in the SQL.
                stat_sql &= " WHERE SND_SondageHote.Sondage_Id = " & cboStatSondage.SelectedItem.DataValue
                ' Grouping by answer id as well as by label keeps two answers with the same
                ' wording as separate slices.
                stat_sql &= " GROUP BY SND_SondageReponse.SondageReponse_Id, Reponse"

                chartSondage.TitleTop.Text = "Réponses au sondage '" & cboStatSondage.SelectedItem.DisplayText & "'"

                ' Par division
            Case "division"
                ' Same counting as the 'sondage' mode, but for one survey, with answered
                ' participants grouped by division code.
                stat_sql = " SELECT CASE "
                stat_sql &= "   WHEN SondageReponse_Id Is Not Null THEN Division_Divcod"
                stat_sql &= " " & vbTab & "ELSE 'Sans Réponse'"
                stat_sql &= " END As Sondage,"
                stat_sql &= " COUNT(CASE"
                stat_sql &= "   WHEN SondageReponse_Id Is Not Null THEN 1"
                stat_sql &= "   ELSE 1"
                stat_sql &= " END) AS Total "
                stat_sql &= " FROM SND_SondageHote"
                ' LEFT JOINs keep participants whose host or division row is missing; they end up
                ' in a group with an empty division.
                stat_sql &= "   LEFT JOIN TSF_Hote ON SND_SondageHote.Hote_Id = TSF_Hote.Hote_Id"
                stat_sql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
                stat_sql &= " WHERE SND_SondageHote.Sondage_Id = " & cboStatSondage.SelectedItem.DataValue
                stat_sql &= " GROUP BY Sondage"

                chartSondage.TitleTop.Text = "Réponses triées par division au sondage '" & cboStatSondage.SelectedItem.DisplayText & "'"

        End Select

        ' On charge les données du graphique
        If Not BDD.ExecuteSelect(stat_sql, "Sondage", ds) Then Exit Sub

        ' If ExecuteSelect fails, the method exits before this point and the chart keeps its
        ' previous data.
        chartSondage.DataSource = ds
        chartSondage.DataBind()

        ' Mise à jour des chartes et labels
        ModeControlStat(ds.Tables(0).Rows.Count = 0)

        ' Formatting is applied after every rebind.
        ModifChartSondage()

    End Sub

    Private Sub ModifChartSondage()

        ' Each slice label shows the item label and its share with two decimals. Example: 3 of 12
        ' shows "25.00%".
        chartSondage.PieChart.Labels.FormatString = "<ITEM_LABEL> (<PERCENT_VALUE:#0.00>%)"

        ' Disparition des étiquettes pour les valeurs annexes
        chartSondage.PieChart.OthersCategoryPercent = 0
        ' With a threshold of 0 percent no slice falls below it, so no slice is grouped under this
        ' label.
        chartSondage.PieChart.OthersCategoryText = "Autres"

        ' The title text is set by SelectStatSondage for each mode; here it is only made visible
        ' and aligned.
        chartSondage.TitleTop.Visible = True
        chartSondage.TitleTop.VerticalAlign = Drawing.StringAlignment.Near

    End Sub
#End Region

#Region "Tab Configuration"

    ' Méthode de chargement de l'onglet de configuration
    Private Sub ChargeTabPageConfiguration()

        ' AUTORISATION D'ACCES
        AccesTab(Droit.TS_FonctionsMenuSondage, tabSondage.Tabs("Configuration"))

        ' Button rights are set from the same right that guards the tab, and both grid and buttons
        ' start read-only.
        BoutonsSondage.AccesBoutons(Droit.TS_FonctionsMenuSondage)

        BoutonsSondage.ModeEdit = ModeEdit.Consultation
        grdSondage.ModeEdit = ModeEdit.Consultation

        ' Loads the surveys and answers into the editable grid.
        SelectListeSondage()

    End Sub

    ''' <summary>
    ''' Loads the configuration grid as two tables linked by relA: surveys with their participant
    ''' count, and every answer. The result is bound to a fresh DataSet, which is also how Annuler
    ''' and every write discard unsaved rows. On a query failure it exits with a message and leaves
    ''' the previous binding.
    ''' </summary>
    Private Sub SelectListeSondage()

        Dim rel As DataRelation
        Dim ds As New DataSet

        Cursor.Current = Curseur(Curseurs.Sablier)

        Dim sqlSondage As String
        ' NbParticipants counts only participants from the user's establishments, because of the
        ' WHERE clause below.
        sqlSondage = "  SELECT SND_Sondage.Sondage_Id, Sondage_Titre, Sondage_DateDebut, Sondage_DateFin, Sondage_Anonyme, COUNT(SND_SondageHote.Hote_Id) AS NbParticipants, Sondage_Question, Sondage_DateCreation, Sondage_User "
        sqlSondage &= " FROM SND_Sondage "
        sqlSondage &= "   LEFT JOIN SND_SondageHote ON SND_SondageHote.Sondage_Id = SND_Sondage.Sondage_Id "
        sqlSondage &= "   LEFT JOIN TSF_Hote ON SND_SondageHote.Hote_Id = TSF_Hote.Hote_Id "
        ' The IS NULL branch keeps surveys without participants, which get a count of 0.
        sqlSondage &= " WHERE (SND_SondageHote.Hote_Id IS NULL OR TSF_Hote.Etab_Id IN (" & GetListEtab() & ") ) "
        sqlSondage &= " GROUP BY SND_Sondage.Sondage_Id, Sondage_Titre, Sondage_DateDebut, Sondage_DateFin, Sondage_Anonyme, Sondage_Question, Sondage_DateCreation, Sondage_User "
        ' Newest surveys first. A row added by Ajouter is appended after them, at the end.
        sqlSondage &= " ORDER BY Sondage_DateDebut DESC "

        If Not BDD.ExecuteSelect(sqlSondage, "Sondage", ds, False) Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Answers are read for every survey without a filter; the relation attaches them to their
        ' survey rows.
        sqlSondage = "  SELECT SND_SondageReponse.Sondage_Id, SND_SondageReponse.SondageReponse_Id, SondageReponse_Lib "
        sqlSondage &= " FROM SND_SondageReponse "
        sqlSondage &= " ORDER BY SondageReponse_Id "
        If Not BDD.ExecuteSelect(sqlSondage, "SondageReponse", ds, False) Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Création de la relation
        rel = New DataRelation("relA", ds.Tables("Sondage").Columns("Sondage_Id"), ds.Tables("SondageReponse").Columns("Sondage_Id"))
        ' The relation turns the answers into the child band, which the editing code reaches
        ' through ChildBands(0).
        ds.Relations.Add(rel)

        grdSondage.BeginUpdate()

        grdSondage.DataSource = ds
        grdSondage.DataBind()

        ' The grid is shaped while painting is suspended, then drawn once at EndUpdate.
        ModifGridSondage()

        grdSondage.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Shapes the editable survey grid: captions from resources, hidden ids, date formats, widths,
    ''' input length limits, wrapping, and disabled computed columns. It expects band 0 for surveys
    ''' and band 1 for answers, as bound by SelectListeSondage.
    ''' </summary>
    Private Sub ModifGridSondage()

        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim ColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator

        ' Band 0 holds the surveys and band 1 their answers.
        band0 = grdSondage.Bands(0)
        band1 = grdSondage.Bands(1)

        ' Renomme toutes les colonnes via le fichier lang/fr-FR/Libelle_TSSondage
        For Each band In grdSondage.Bands
            ' Captions are looked up under Me.Name & "." & column key, the same rule as in the
            ' history grid.
            ColEnum = band.Columns.GetEnumerator()

            Do While ColEnum.MoveNext()
                col = ColEnum.Current
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            Loop
        Next

        'les suivantes ne sont pas affichées
        band0.Columns("Sondage_Id").Hidden = True

        ' Both ids stay in the data for the relation and the writes. SondageReponse_Id -1 marks an
        ' answer that is not yet saved.
        band1.Columns("Sondage_Id").Hidden = True
        band1.Columns("SondageReponse_Id").Hidden = True

        ' Start and end dates show the day only, while the creation date also shows the time.
        band0.Columns("Sondage_DateDebut").Format = "dd/MM/yy"
        band0.Columns("Sondage_DateFin").Format = "dd/MM/yy"
        band0.Columns("Sondage_DateCreation").Format = "dd/MM/yy HH:mm"

        ' The participant count is right-aligned like the other numbers.
        band0.Columns("NbParticipants").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Boucle qui centre verticalement les colonnes
        ColEnum = band0.Columns.GetEnumerator()
        Do While ColEnum.MoveNext()
            col = ColEnum.Current
            col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        Loop

        ' Free sizing lets the user resize columns after the fixed widths below.
        grdSondage.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        'fixe la largeur des colonnes
        band0.Columns("Sondage_Titre").Width = 200
        band0.Columns("Sondage_DateDebut").Width = 75
        band0.Columns("Sondage_DateFin").Width = 75
        band0.Columns("Sondage_Anonyme").Width = 60
        band0.Columns("Sondage_Question").Width = 350
        band0.Columns("NbParticipants").Width = 70
        band0.Columns("Sondage_DateCreation").Width = 110
        band0.Columns("Sondage_User").Width = 90
        band1.Columns("SondageReponse_Lib").Width = 400

        'limitation de la longueur des textes
        band0.Columns("Sondage_Titre").MaxLength = 100
        ' These limits cap what can be typed in the grid. InsertSondage and UpdateSondage send the
        ' text as entered.
        band0.Columns("Sondage_Question").MaxLength = 500
        band1.Columns("SondageReponse_Lib").MaxLength = 500

        'affectation de la hauteur des lignes
        rowEnum = grdSondage.Rows.GetEnumerator
        ' Only top-level survey rows are made double height.
        Do While rowEnum.MoveNext
            row = rowEnum.Current
            ' The row height is derived from the header height, so it follows the header font.
            row.Height = band0.Header.Height * 2
        Loop

        'ajout de l'affichage sur plusieurs lignes pour le titre, la question et les réponses
        band0.Columns("Sondage_Titre").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Word
        ' Word trimming cuts long text at word boundaries when a cell is too small.
        band0.Columns("Sondage_Question").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Word
        band1.Columns("SondageReponse_Lib").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Word

        ' Multi-line cells let long titles, questions and answer labels wrap.
        band0.Columns("Sondage_Titre").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
        band0.Columns("Sondage_Question").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
        band1.Columns("SondageReponse_Lib").CellMultiLine = Infragistics.Win.DefaultableBoolean.True

        'colonnes non modifiables
        band0.Columns("NbParticipants").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ' These columns are computed or filled by Ajouter, so the user cannot edit them.
        band0.Columns("Sondage_DateCreation").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        band0.Columns("Sondage_User").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        'affectation du seltyperow à single select
        grdSondage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single


        ' UpdateData commits the grid state before the rows are painted.
        grdSondage.UpdateData()
        grdSondage.Pyjama()

    End Sub
#Region "Accès aux données : insert/update/delete"

    ''' <summary>
    ''' Writes the survey being added, expected to be the last top-level row because AddNew appends
    ''' it. A new id comes from NextId, then the survey is inserted, then each non-blank answer with
    ''' its own NextId, all in one transaction. A failure at any step leaves bTrans True, which
    ''' leads to a rollback and close. The grid is then reloaded, unless the rollback or close
    ''' itself fails.
    ''' </summary>
    Private Sub InsertSondage()

        Dim bTrans As Boolean
        Dim bErreur As Boolean
        Dim ds As New DataSet
        Dim parentRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim childRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim NewSondageId As Integer
        Dim Sel_Sondage As String

        ' bTrans tracks an open transaction. It becomes True after BeginTransaction and False only
        ' after a successful commit.
        bTrans = False

        Cursor.Current = Curseur(Curseurs.Sablier)

        If Not BDD.Open Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            bTrans = True

            ' Ajouter appended the new row after the surveys loaded from the database, so the new
            ' survey is the last top-level row.
            parentRow = grdSondage.Rows(grdSondage.Rows.Count - 1)

            ' Calcul d'un nouveau Sondage_Id
            If Not BDD.ExecuteStoredProcedure("SELECT NextId('SND_Sondage')", ds, False) Then
                ' The first cell of the first row of the NextId result is the new survey id, which
                ' the answer inserts below reuse.
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                NewSondageId = CType(ds.Tables(0).Rows(0).Item(0), Integer)

                Sel_Sondage = "INSERT INTO SND_Sondage "
                Sel_Sondage &= vbTab & "(Sondage_Id, Sondage_Titre, Sondage_Question, Sondage_DateDebut, Sondage_DateFin, Sondage_Anonyme, Sondage_DateCreation, Sondage_User) "
                Sel_Sondage &= "VALUES ("
                Sel_Sondage &= NewSondageId & ", "
                'converti le texte contenu dans titre et question en format BDD
                Sel_Sondage &= Convert.ToTxtBDD(parentRow.Cells("Sondage_Titre").Value) & ", "
                Sel_Sondage &= Convert.ToTxtBDD(parentRow.Cells("Sondage_Question").Value) & ", "
                Sel_Sondage &= Convert.ToDateBDD(parentRow.Cells("Sondage_DateDebut").Value) & ", "
                Sel_Sondage &= Convert.ToDateBDD(parentRow.Cells("Sondage_DateFin").Value) & ", "
                ' The boolean is written in its string form, True or False, straight into the SQL.
                Sel_Sondage &= parentRow.Cells("Sondage_Anonyme").Value & ", "
                Sel_Sondage &= Convert.ToDateBDD(parentRow.Cells("Sondage_DateCreation").Value) & ", "
                'converti le texte contenu dans user en format BDD
                Sel_Sondage &= Convert.ToTxtBDD(parentRow.Cells("Sondage_User").Value) & " "
                Sel_Sondage &= ")"

                If Not BDD.ExecuteInsert(Sel_Sondage, False) Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    ' bErreur stops the commit if any answer insert fails.
                    bErreur = False

                    ' Pour toutes réponses de chaque sondage
                    Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator = parentRow.ChildBands(0).Rows.GetEnumerator
                    Do While rowEnum.MoveNext

                        childRow = rowEnum.Current

                        ' Blank labels are skipped. This drops the trailing empty row, and
                        ' validation has already refused blank labels in the other rows.
                        If childRow.Cells("SondageReponse_Lib").Text.Trim.Length > 0 Then
                            Sel_Sondage = "INSERT INTO SND_SondageReponse "
                            Sel_Sondage &= vbTab & "(SondageReponse_Id, Sondage_Id, SondageReponse_Lib) "
                            Sel_Sondage &= "VALUES ("
                            ' Each answer's id is computed inside the INSERT by the NextId call.
                            Sel_Sondage &= "NextId('SND_SondageReponse'), "
                            Sel_Sondage &= NewSondageId & ", "
                            'converti le texte contenu dans libelle en format BDD
                            Sel_Sondage &= Convert.ToTxtBDD(childRow.Cells("SondageReponse_Lib").Text.Trim) & " "
                            Sel_Sondage &= ")"

                            If Not BDD.ExecuteInsert(Sel_Sondage, False) Then
                                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                bErreur = True
                                Exit Do
                            End If
                        End If

                    Loop

                    ' The transaction is committed only when the survey and every answer were
                    ' inserted.
                    If Not bErreur Then
                        If Not BDD.CommitTransaction(False) Then
                            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else

                            ' Cleared only after the commit, so the rollback block below does not
                            ' run.
                            bTrans = False

                            If Not BDD.Close Then
                                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Any path that left the transaction open rolls back here and closes the connection, so a
        ' partly written survey is not kept.
        If bTrans Then
            If Not BDD.RollbackTransaction(False) Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Not BDD.Close Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' The reload replaces the -1 placeholder rows with the saved ids.
        SelectListeSondage()

        Cursor.Current = Curseur(Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Saves edits to every survey in the grid within one transaction. Changed surveys are updated,
    ''' new answers (id -1) are inserted and changed answers are updated. Participants whose answer
    ''' is no longer listed are then reset, and those answers deleted. The first failure stops both
    ''' loops and leads to a rollback.
    ''' </summary>
    Private Sub UpdateSondage()

        Dim bTrans As Boolean
        Dim bErreur As Boolean
        Dim parentRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim childRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim sel_sondage As String
        Dim listeSondageReponseId As String = "" ' Liste des identifiants des réponses conservées pour le sondage en cours
        Dim sous_ds As DataSet
        Dim newSondageReponseId As Integer

        ' Same transaction tracking as in InsertSondage: True between a successful
        ' BeginTransaction and a successful commit.
        bTrans = False

        Cursor.Current = Curseur(Curseurs.Sablier)

        If Not BDD.Open Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            bTrans = True
            ' bErreur lets a failure inside the inner answer loop also stop the outer survey loop.
            bErreur = False

            ' Pour tous les sondages
            Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator = grdSondage.Rows.GetEnumerator
            ' Every top-level row is visited, whether or not the user touched it, because the
            ' cleanup of removed answers runs per survey.
            Do While rowEnum.MoveNext

                parentRow = rowEnum.Current
                ' The list of kept answer ids is rebuilt for each survey.
                listeSondageReponseId = ""

                ' Mise à jour de la table Sondage
                If parentRow.DataChanged Then
                    ' A survey row is written only when DataChanged is set; unchanged surveys only
                    ' go through the answer cleanup.
                    sel_sondage = "UPDATE SND_Sondage "
                    sel_sondage &= "SET "
                    'converti le texte contenu dans titre et question en format BDD
                    sel_sondage &= vbTab & "Sondage_Titre = " & Convert.ToTxtBDD(parentRow.Cells("Sondage_Titre").Text) & ", "
                    sel_sondage &= vbTab & "Sondage_Question = " & Convert.ToTxtBDD(parentRow.Cells("Sondage_Question").Text) & ", "
                    sel_sondage &= vbTab & "Sondage_DateDebut = " & Convert.ToDateBDD(parentRow.Cells("Sondage_DateDebut").Value) & ", "
                    sel_sondage &= vbTab & "Sondage_DateFin = " & Convert.ToDateBDD(parentRow.Cells("Sondage_DateFin").Value) & ", "
                    sel_sondage &= vbTab & "Sondage_Anonyme = " & parentRow.Cells("Sondage_Anonyme").Value & ", "
                    sel_sondage &= vbTab & "Sondage_DateCreation = " & Convert.ToDateBDD(parentRow.Cells("Sondage_DateCreation").Value) & ", "
                    sel_sondage &= vbTab & "Sondage_User = " & Convert.ToTxtBDD(parentRow.Cells("Sondage_User").Value) & " "
                    ' The WHERE clause uses the displayed text of the id cell.
                    sel_sondage &= "WHERE Sondage_Id = " & parentRow.Cells("Sondage_Id").Text & " "

                    If Not BDD.ExecuteUpdate(sel_sondage, False) Then
                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bErreur = True
                        Exit Do
                    End If
                End If

                ' Pour toutes réponses de chaque sondage
                Dim rowEnumChild As Infragistics.Win.UltraWinGrid.RowEnumerator = parentRow.ChildBands(0).Rows.GetEnumerator
                ' Walks the answer rows of the current survey, including the blank trailing row,
                ' which is skipped by the test below.
                Do While rowEnumChild.MoveNext

                    childRow = rowEnumChild.Current

                    'pendant qu'on parcourt les réponses, on les ajoute à la liste afin de vérifier tout à la fin que l'on n'a pas laissé traîner des réponses dans l'historique des réponses possibles
                    If childRow.Cells("SondageReponse_Id").Value <> -1 Then
                        ' Every saved answer (id other than -1) is listed whether it changed or
                        ' not, so untouched answers survive the cleanup. An updated answer is
                        ' listed twice, which does not change the IN test.
                        If listeSondageReponseId.Length > 0 Then listeSondageReponseId &= ", "
                        listeSondageReponseId &= childRow.Cells("SondageReponse_Id").Value
                    End If

                    ' Only edited rows are written, and the last row, the blank trailing row added
                    ' for typing, is never written.
                    If childRow.DataChanged AndAlso childRow.Index <> parentRow.ChildBands(0).Rows.Count - 1 Then

                        ' si c'est un insert
                        If childRow.Cells("SondageReponse_Id").Value = -1 Then
                            ' A new answer takes its id from NextId first, so the id can join the
                            ' kept list right after the insert.
                            sous_ds = New DataSet()
                            If Not BDD.ExecuteStoredProcedure("SELECT NextId('SND_SondageReponse')", sous_ds, False) Then
                                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                bErreur = True
                                Exit Do
                            End If

                            ' The first cell of the NextId result is the new answer id.
                            newSondageReponseId = CType(sous_ds.Tables(0).Rows(0).Item(0), Integer)

                            sel_sondage = "INSERT INTO SND_SondageReponse "
                            sel_sondage &= vbTab & "(SondageReponse_Id, Sondage_Id, SondageReponse_Lib) "
                            sel_sondage &= "VALUES ("
                            ' The new answer is attached to the current survey through the
                            ' displayed text of its id cell.
                            sel_sondage &= newSondageReponseId & ", "
                            sel_sondage &= parentRow.Cells("Sondage_Id").Text & ", "
                            sel_sondage &= Convert.ToTxtBDD(childRow.Cells("SondageReponse_Lib").Text.Trim) & " "
                            sel_sondage &= ")"

                            If Not BDD.ExecuteInsert(sel_sondage, False) Then
                                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                bErreur = True
                                Exit Do
                            End If

                            ' New answers join the kept list, so the cleanup below does not delete
                            ' them.
                            If listeSondageReponseId.Length > 0 Then listeSondageReponseId &= ", "
                            listeSondageReponseId &= newSondageReponseId

                        Else

                            ' s'il s'agit d'un update
                            sel_sondage = "UPDATE SND_SondageReponse "
                            ' An existing answer only changes its label; its id, and so the links
                            ' from participants, stay the same.
                            sel_sondage &= "SET "
                            'converti texte libelle en format BDD
                            sel_sondage &= vbTab & "SondageReponse_Lib = " & Convert.ToTxtBDD(childRow.Cells("SondageReponse_Lib").Text) & " "
                            sel_sondage &= "WHERE SondageReponse_Id = " & childRow.Cells("SondageReponse_Id").Text & " "

                            If Not BDD.ExecuteUpdate(sel_sondage, False) Then
                                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                bErreur = True
                                Exit Do
                            End If

                            ' Adds the updated answer id to the kept list a second time.
                            If listeSondageReponseId.Length > 0 Then listeSondageReponseId &= ", "
                            listeSondageReponseId &= childRow.Cells("SondageReponse_Id").Value

                        End If

                    End If

                Loop

                ' The inner Exit Do leaves only the answer loop; this check also leaves the survey
                ' loop, skipping the cleanup.
                If bErreur Then Exit Do

                ' Mise à jour de la table SND_SondageHote
                sel_sondage = "  UPDATE SND_SondageHote SET "
                ' Participants who chose an answer that is no longer listed lose both answer and
                ' date, before the DELETE below removes that answer.
                sel_sondage &= "   SondageHote_Date  = NULL, "
                sel_sondage &= "   SondageReponse_Id = NULL  "
                ' The filter is on the survey id, so only participants of this survey are
                ' affected.
                sel_sondage &= " WHERE Sondage_Id = " & parentRow.Cells("Sondage_Id").Value & " "
                ' With an empty list no NOT IN clause is added, so every participant of the survey
                ' is reset. Example: kept "10, 11, 15" resets those who chose 12, and the DELETE
                ' below removes answer 12.
                If listeSondageReponseId.Length > 0 Then sel_sondage &= " AND SondageReponse_Id NOT IN (" & listeSondageReponseId & ")"

                If Not BDD.ExecuteUpdate(sel_sondage, False) Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    bErreur = True
                    Exit Do
                End If

                ' Mise à jour de la table SND_SondageReponse
                sel_sondage = "  DELETE "
                ' Deletes this survey's answers whose id is not in the kept list. With an empty
                ' list, all its answers are deleted.
                sel_sondage &= " FROM SND_SondageReponse "
                sel_sondage &= " WHERE Sondage_Id = " & parentRow.Cells("Sondage_Id").Value & " "
                ' Uses the same list as the participant reset above, so no remaining participant
                ' points to a deleted answer.
                If listeSondageReponseId.Length > 0 Then sel_sondage &= " AND SondageReponse_Id NOT IN (" & listeSondageReponseId & ")"

                If Not BDD.ExecuteDelete(sel_sondage, False) Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    bErreur = True
                    Exit Do
                End If
            Loop

            ' Commit happens only after every survey went through without error. Otherwise the
            ' block below rolls back.
            If Not bErreur Then
                If Not BDD.CommitTransaction(False) Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    bTrans = False

                    If Not BDD.Close Then
                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If

        If bTrans Then
            If Not BDD.RollbackTransaction(False) Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Not BDD.Close Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        SelectListeSondage()

        Cursor.Current = Curseur(Curseurs.Standard)

    End Sub

    ''' <summary>
    ''' Deletes the first selected row. For an answer row, the participants who chose it are reset
    ''' first and then the answer is deleted, in one transaction. For a survey row, the survey row
    ''' is deleted. The transaction is committed, and the grid reloaded, only when the statements
    ''' succeed.
    ''' </summary>
    Private Sub DeleteSondage()

        Dim parentRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim sqlSondage As String
        ' Set only when every statement of the chosen branch has succeeded; it decides whether to
        ' commit.
        Dim bSuppression As Boolean = False

        Cursor.Current = Curseur(Curseurs.Sablier)

        If Not BDD.Open Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' The same row that SupprimerClick used to choose the confirmation message.
            parentRow = grdSondage.Selected.Rows(0)

            ' Suppression d'une réponse
            If parentRow.HasParent Then
                'dans une meme transaction, on update la table SND_SondageHote
                sqlSondage = "  UPDATE SND_SondageHote SET "
                ' Clearing the answer and its date keeps each participant but marks them as not
                ' having answered.
                sqlSondage &= "   SondageHote_Date  = NULL, "
                sqlSondage &= "   SondageReponse_Id = NULL  "
                sqlSondage &= " WHERE SondageReponse_Id = " & parentRow.Cells("SondageReponse_Id").Value & " "
                If Not BDD.ExecuteUpdate(sqlSondage, False) Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    'ensuite on delete la réponse
                    sqlSondage = "DELETE "
                    sqlSondage &= "FROM SND_SondageReponse "
                    sqlSondage &= "WHERE SondageReponse_Id = " & parentRow.Cells("SondageReponse_Id").Value & " "
                    If Not BDD.ExecuteDelete(sqlSondage, False) Then
                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        bSuppression = True
                    End If
                End If

            Else    ' Suppression d'un sondage
                ' Only the survey row is deleted here; no statement in this branch touches
                ' SND_SondageHote or SND_SondageReponse.
                sqlSondage = "DELETE "
                sqlSondage &= "FROM SND_Sondage "
                sqlSondage &= "WHERE Sondage_Id = " & parentRow.Cells("Sondage_Id").Value & " "
                If Not BDD.ExecuteDelete(sqlSondage, False) Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    bSuppression = True
                End If

            End If

            ' The grid is reloaded only after a successful commit and close.
            If bSuppression Then
                If Not BDD.CommitTransaction(False) Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.Close Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    SelectListeSondage()
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Standard)
    End Sub

#End Region

#Region "Vérification de la saisie"

    ''' <summary>
    ''' Checks every survey row in order and stops at the first problem, focusing the faulty cell
    ''' with a message and returning False. The rules are: non-blank title and question, non-null
    ''' start and end dates, at least one filled answer for a new survey (id -1), and a label on
    ''' every answer except the blank trailing row. Example: answers "Oui", "", "" are refused at
    ''' row 1 (index 1 &lt; 2), while row 2 is the trailing row and passes.
    ''' </summary>
    Private Function IsSaisieValideSondage() As Boolean
        Dim parentRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim childRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Every survey row is checked, not only the edited ones, because UpdateSondage may write
        ' any of them.
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator = grdSondage.Rows.GetEnumerator
        Do While rowEnum.MoveNext

            parentRow = rowEnum.Current

            ' Doit avoir un titre
            If parentRow.Cells("Sondage_Titre").Text.Trim.Equals(String.Empty) Then
                ' Text.Trim means a title of spaces only counts as empty.
                grdSondage.CellFocus(parentRow.Cells("Sondage_Titre"), "Veuillez saisir un titre pour ce sondage")
                Return False
            End If

            ' Doit avoir une date début valide
            If IsDBNull(parentRow.Cells("Sondage_DateDebut").Value) Then
                ' The dates are only tested for DBNull; any date that was entered passes.
                grdSondage.CellFocus(parentRow.Cells("Sondage_DateDebut"), "Une date valide doit être saisie")
                Return False
            End If

            ' Doit avoir une date fin valide
            If IsDBNull(parentRow.Cells("Sondage_DateFin").Value) Then
                grdSondage.CellFocus(parentRow.Cells("Sondage_DateFin"), "Une date valide doit être saisie")
                Return False
            End If

            ' Doit avoir une question
            If parentRow.Cells("Sondage_Question").Text.Trim.Equals(String.Empty) Then
                grdSondage.CellFocus(parentRow.Cells("Sondage_Question"), "Veuillez saisir une question à poser aux personnes concernées")
                Return False
            End If

            ' Doit avoir au moins 1 réponse à cette question-là
            If parentRow.Cells("Sondage_Id").Value = -1 Then

                ' For a new survey, the first answer row must have text. Otherwise a survey could
                ' be saved with only its blank trailing row, which InsertSondage would skip.
                If parentRow.ChildBands(0).Rows.Count = 0 OrElse parentRow.ChildBands(0).Rows(0).Cells("SondageReponse_Lib").Text.Trim.Equals(String.Empty) Then
                    grdSondage.CellFocus(0, "SondageReponse_Lib", True, "Veuillez saisir au moins 1 réponse")
                    Return False
                End If

            End If

            ' Doit avoir un libellé défini pour chacune des réponses
            Dim rowEnumChild As Infragistics.Win.UltraWinGrid.RowEnumerator = parentRow.ChildBands(0).Rows.GetEnumerator
            ' This rule applies to every survey, new or existing.
            Do While rowEnumChild.MoveNext

                childRow = rowEnumChild.Current

                ' Toute réponse vide est refusée, sauf la dernière ligne qui sert à l'ajout
                If childRow.Index < parentRow.ChildBands(0).Rows.Count - 1 AndAlso _
                        childRow.Cells("SondageReponse_Lib").Text.Trim.Equals(String.Empty) Then

                    ' The last row is exempt because it is the blank trailing row kept for typing
                    ' the next answer.
                    grdSondage.CellFocus(childRow.Cells("SondageReponse_Lib"), "Veuillez saisir un libellé pour cette réponse")
                    Return False
                End If
            Loop
        Loop

        ' Reached only when no survey broke any rule.
        Return True

    End Function

#End Region

#Region "BDD & AFFICHAGE : ajout du response child"

    ''' <summary>
    ''' Appends a blank answer row in the same band as the given row, with the parent's survey id
    ''' and the unsaved marker -1. This is the blank trailing row that CellChange, Ajouter and
    ''' Modifier rely on. The argument must be an answer row, since its ParentRow is read. Errors
    ''' are shown in a message box and the method returns normally.
    ''' </summary>
    Private Sub AddLigne(ByVal ActiveRowReponse As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Dim rowReponse As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim sondageId As Integer

        ' For a survey being added this is -1, so the new answer row carries the same placeholder
        ' as its parent.
        sondageId = ActiveRowReponse.ParentRow.Cells("Sondage_Id").Value

        ' Ajout d'une ligne vide dans la couche Réponse
        Try
            ' AddNew on the row's own band creates the row under the same parent.
            rowReponse = ActiveRowReponse.Band.AddNew

            rowReponse.Cells("Sondage_Id").Value = sondageId
            ' -1 tells UpdateSondage to insert this row when it gets a label, and keeps it out of
            ' the kept-answer list until then.
            rowReponse.Cells("SondageReponse_Id").Value = -1

            ' Commits the new row to the bound DataSet so that the next row count includes it.
            grdSondage.UpdateData()

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#End Region

#End Region

#Region "Ouverture depuis d'autres formulaires"

    ''' <summary>
    ''' Selecting the tab raises SelectedTabChanged, which loads it only if its Tag is Nothing or
    ''' False.
    ''' </summary>
    Public Sub AfficheHisto()
        tabSondage.SelectedTab = tabSondage.Tabs("Historique")
    End Sub

    ''' <summary>
    ''' Same lazy rule: the Configuration tab is loaded only if it is not marked as loaded.
    ''' </summary>
    Public Sub AfficheConfig()
        tabSondage.SelectedTab = tabSondage.Tabs("Configuration")
    End Sub

    ''' <summary>
    ''' Same lazy rule for the Stat tab.
    ''' </summary>
    Public Sub AfficheEdit()
        tabSondage.SelectedTab = tabSondage.Tabs("Stat")
    End Sub

#End Region

#Region "Chargement de la feuille"

    ' Charge la feuille en la masquant pendant le chargement et en ouvrant l'onglet Historique
    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while Historique loads. The Tag is set to True before the tab is
        ' selected, so if the tab change handler is already attached it skips the load, and
        ' ChargeTabSondage then loads the tab exactly once.
        Me.Visible = False
        'Méthode qui marque l'onglet Historique comme déjà chargé pour ne pas avoir à le recharger pour chaque nouvel accès
        tabSondage.Tabs("Historique").Tag = True
        tabSondage.Tabs("Historique").Selected = True
        ' Loads Historique, which restores the saved filter and runs the first query through the
        ' Apply button.
        ChargeTabSondage()
        'Remise à zéro de tous les drapeaux Tag pour forcer une réactualisation des données lors d'un passage sur un autre onglet
        ResetTab()
        ' Shown only after ResetTab has left Historique marked loaded and the other tabs marked to
        ' load on first visit.
        Me.Visible = True
        Me.Focus()

    End Sub

#End Region


End Class
