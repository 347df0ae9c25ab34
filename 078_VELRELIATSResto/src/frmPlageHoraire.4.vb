' Drives the editing of two lists of time-slot rights on the form: the Self grid, whose new rows
' get Appli_Id 1, and the Cafet grid, whose new rows get Appli_Id 3. It also links selected Self
' rows to hosts in the database. Each grid follows the same cycle: a buttons control raises
' Ajouter, Modifier, Supprimer, Valider and Annuler events. Expanding a row loads its detail
' control through AfficheGrilleSelf or AfficheGrilleCafet, and collapsing hides that control and
' stores its content back with MajGrilleSelf or MajGrilleCafet. Validation writes through the
' Insert or Update routines and sets the recap tab's Tag to False so that tab is rebuilt. Both
' grids share the DroitRestoId field and the iRowSpace spacing value.
#Region "Imports"
Imports System.Text
Imports VELRELIA.Crystal
Imports VELRELIA.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.win.UltraWinTabControl
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports System.Resources
Imports System.ComponentModel.Design
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

#End Region

Partial Public Class frmPlageHoraire
    Inherits VELRELIA.Forms.FormTS

#Region "Variables"

#End Region

#Region "Variables Form"
#End Region

#Region "Contrôles"
#End Region

#Region "Procédures Form"

    ''' <summary>
    ''' Runs after a row folds: the detail control is pushed behind and hidden, and the current
    ''' usage and week tabs are stored from it. The row then gets back its normal spacing, and both
    ''' scrollbars return because expanding had set them to Default.
    ''' </summary>
    Private Sub grdGrilleSelf_AfterRowCollapsed(ByVal Sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdGrilleSelf.AfterRowCollapsed
        ctrlGrilleSelf.SendToBack()
        ctrlGrilleSelf.Visible = False
        MajGrilleSelf(tabUsageSelf.SelectedTab, tabSemaineSelf.SelectedTab)
        e.Row.RowSpacingAfter = iRowSpace
        Me.grdGrilleSelf.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
    End Sub

    ''' <summary>
    ''' Reacts only to edits of the Appli_Id column, upper-casing both sides so the key match
    ''' ignores case; an empty text is skipped.
    ''' </summary>
    Private Sub grdGrilleSlef_CellChange(ByVal Sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdGrilleSelf.CellChange
        If e.Cell.Column.Key.ToUpper = "Appli_Id".ToUpper Then
            If e.Cell.Row.Cells("Appli_Id").Text <> "" Then
                Dim iAppliId As Integer = 0
                Cursor.Current = Affichage.Curseur(Curseurs.Sablier)
                ' The cell holds display text, so its position is found in ListAppliReservation by
                ' exact text, and that item's DataValue gives the numeric Id passed to
                ' AfficheBornes with the row; the hourglass cursor covers the call.
                iAppliId = ListAppliReservation.ValueListItems(ListAppliReservation.FindStringExact(e.Cell.Row.Cells("Appli_Id").Text)).DataValue
                AfficheBornes(iAppliId, e.Cell.Row)
                Cursor.Current = Affichage.Curseur(Curseurs.Normal)
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty cell in an unbound, display-only column cannot be entered, so activation is
    ''' cancelled and focus stays where it was.
    ''' </summary>
    Private Sub grdGrilleSelf_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdGrilleSelf.BeforeCellActivate
        If Not e.Cell.Column.IsBound AndAlso e.Cell.Value = "" Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' While the buttons control is in Ajouter mode, rows may not be expanded, and the next handler
    ''' also blocks collapsing, so the row being added keeps its current state until validation or
    ''' cancel.
    ''' </summary>
    Private Sub grdGrilleSelf_BeforeRowExpanded(ByVal Sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grdGrilleSelf.BeforeRowExpanded
        If BoutonsGrilleSelf.ModeEdit = ModeEdit.Ajouter Then
            e.Cancel = True
            Exit Sub
        End If

        ' The expanded row becomes active and the scrollbars go back to Default, to be restored to
        ' Both in AfterRowCollapsed; DroitRestoId is then read from the row, with 0 for a DBNull
        ' Id.
        Me.grdGrilleSelf.ActiveRow = e.Row
        Me.grdGrilleSelf.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Default

        ' Définit l'Id de la fiche
        DroitRestoId = CType(IIf(IsDBNull(e.Row.Cells("DroitResto_Id").Value), 0, e.Row.Cells("DroitResto_Id").Value), Long)

        ' Affiche la plage horaire
        AfficheGrilleSelf(e.Row)
    End Sub

    Private Sub grdGrilleSelf_BeforeRowCollapsed(ByVal Sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grdGrilleSelf.BeforeRowCollapsed
        If BoutonsGrilleSelf.ModeEdit = ModeEdit.Ajouter Then
            e.Cancel = True
        End If
    End Sub

    Private Sub BoutonsGrilleSelf_AjouterClick() Handles BoutonsGrilleSelf.AjouterClick
        'Créer une nouvelle enregistrement
        grdGrilleSelf.Bands.Item(0).AddNew()
        ' AddNew appended the new row, so Rows.Count - 1 addresses it. DroitResto_Elecom takes the
        ' first item of ListTypeHote, Appli_Id is fixed to 1, and AfficheBornes is called with
        ' that Id and row before the focus moves to the label and the row is expanded.
        grdGrilleSelf.Rows(grdGrilleSelf.Rows.Count - 1).Cells("DroitResto_Elecom").Value = ListTypeHote.ValueListItems(0).DataValue
        grdGrilleSelf.Rows(grdGrilleSelf.Rows.Count - 1).Cells("Appli_Id").Value = 1
        AfficheBornes(CType(grdGrilleSelf.Rows(grdGrilleSelf.Rows.Count - 1).Cells("Appli_Id").Value, Integer), grdGrilleSelf.Rows(grdGrilleSelf.Rows.Count - 1))

        'Focus sur le libellé
        grdGrilleSelf.CellFocus(grdGrilleSelf.Rows.Count - 1, "DroitResto_Lib")

        'Active les contrôles
        ModeControlDroitResto(True)

        'Déplier la ligne pour afficher la grille
        grdGrilleSelf.PerformAction(UltraGridAction.ToggleRowExpand, False, False)
        ' The grid is put into Ajouter mode only after the expand toggle has run.
        grdGrilleSelf.ModeEdit = ModeEdit.Ajouter
    End Sub

    ''' <summary>
    ''' Switches the grid to Modifier, enables the detail controls and toggles the active row open
    ''' so its slot grid can be edited.
    ''' </summary>
    Private Sub BoutonsGrilleSelf_ModifierClick() Handles BoutonsGrilleSelf.ModifierClick
        'Modifier d'un enregistrement
        grdGrilleSelf.ModeEdit = ModeEdit.Modifier

        'Activer les contrôles
        ModeControlDroitResto(True)

        'Déplier la ligne pour afficher la grille
        grdGrilleSelf.PerformAction(UltraGridAction.ToggleRowExpand, False, False)
    End Sub

    ''' <summary>
    ''' Asks for confirmation with a message matching the selection: one row, several rows, or none,
    ''' which only shows a hint. For several rows the [NB_GRILLES] placeholder becomes the count, so
    ''' 3 rows give "3". IsGrilleSelfSupprimable must agree before DeleteGrilleSelf runs.
    ''' </summary>
    Private Sub BoutonsGrilleSelf_SupprimerClick() Handles BoutonsGrilleSelf.SupprimerClick
        If grdGrilleSelf.Selected.Rows.Count = 1 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprPlage"), Application.ProductName, MessageBoxButtons.YesNo) = MsgBoxResult.Yes Then
                If IsGrilleSelfSupprimable() Then DeleteGrilleSelf()
            End If
        ElseIf grdGrilleSelf.Selected.Rows.Count > 1 Then
            Dim sMessage As String
            sMessage = rmMessage.GetString(Me.Name & ".MsgBoxSupprNPlages").Replace("[NB_GRILLES]", CType(grdGrilleSelf.Selected.Rows.Count, String))
            If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo) = MsgBoxResult.Yes Then
                If IsGrilleSelfSupprimable() Then DeleteGrilleSelf()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectPlage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' When IsSaisieValideGrilleSelf accepts the input for the current mode, rows are folded first,
    ''' which also runs AfterRowCollapsed and stores the detail, then the row is inserted or updated
    ''' according to the mode.
    ''' </summary>
    Private Sub BoutonsGrilleSelf_ValiderClick() Handles BoutonsGrilleSelf.ValiderClick
        If IsSaisieValideGrilleSelf(BoutonsGrilleSelf.ModeEdit) Then
            'Referme toutes les grilles
            grdGrilleSelf.CollapseRow()

            If BoutonsGrilleSelf.ModeEdit = ModeEdit.Ajouter Then
                'Insertion en base
                InsertGrilleSelf()

            ElseIf BoutonsGrilleSelf.ModeEdit = ModeEdit.Modifier Then
                'Mise à jour en base
                UpdateGrilleSelf()
            End If

            'Si changement de semaine actuel ou de nombre de semaines sauvegarder les permutations
            If updConfig_Semaine_Actuel.Tag <> updConfig_Semaine_Actuel.Value OrElse updConfig_Nb_Semaine.Tag <> updConfig_Nb_Semaine.Value Then
                ' Each week spinner's Tag is compared with its Value. When either differs, for
                ' example Nb_Semaine Tag 4 and Value 3, UpdateSemaine saves the weeks and the
                ' Cafet tab's Tag is set to False so that tab reloads.
                UpdateSemaine()
                Me.tabDroitResto.Tabs("Cafet").Tag = False
            End If

            'Désactivation des contrôles
            grdGrilleSelf.ModeEdit = ModeEdit.None
            ' Edit mode is left before the detail controls are switched off.
            ModeControlDroitResto(False)

            'Force la mise à jour de l'onglet récap
            Me.tabDroitResto.Tabs("RecapPlageHoraire").Tag = False
        Else
            ' Refused input is reported to the buttons control through its Cancel flag, and
            ' nothing is written.
            BoutonsGrilleSelf.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Cancelling reloads everything rather than undoing edits one by one. ActiveRow.Index is read
    ''' inside Try because there may be no active row; the empty Catch absorbs that and leaves the
    ''' index at 0, and the Finally block always runs.
    ''' </summary>
    Private Sub BoutonsGrilleSelf_AnnulerClick() Handles BoutonsGrilleSelf.AnnulerClick
        Dim iIndexLigne As Integer = 0
        Try
            iIndexLigne = grdGrilleSelf.ActiveRow.Index
        Catch ex As Exception
        Finally
            'Annulation des modifications (reloading)
            grdGrilleSelf.ModeEdit = ModeEdit.None
            ModeControlDroitResto(False)
            ' The list is reselected and SaveGrilleSelf runs on the fresh data. The week spinners
            ' then return to the ConfigGeneral values, and through the Nb_Semaine ValueChanged
            ' handler the current week stays bounded.
            SelectListeGrilleSelf()
            SaveGrilleSelf()

            updConfig_Semaine_Actuel.Value = ConfigGeneral.Config_Semaine_Actuel
            updConfig_Nb_Semaine.Value = ConfigGeneral.Config_Nb_Semaine

            ' The seven day entries of GrilleSemaineSelf, indices 0 to 6, are emptied.
            GrilleSemaineSelf.Valeur(0) = ""
            GrilleSemaineSelf.Valeur(1) = ""
            GrilleSemaineSelf.Valeur(2) = ""
            GrilleSemaineSelf.Valeur(3) = ""
            GrilleSemaineSelf.Valeur(4) = ""
            GrilleSemaineSelf.Valeur(5) = ""
            GrilleSemaineSelf.Valeur(6) = ""

            ' Affichage des données
            ctrlGrilleSelf.Visible = False
            ' The former row is reactivated only if it still exists. With index 4 and 3 rows left,
            ' nothing is activated; with no active row before, index 0 reactivates the first row
            ' when there is one.
            If iIndexLigne <= grdGrilleSelf.Rows.Count - 1 AndAlso grdGrilleSelf.Rows.Count > 0 Then
                grdGrilleSelf.Rows(iIndexLigne).Activate()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Links the selected Self rows to hosts picked in frmHoteSelect, and nothing happens without a
    ''' selected row. The dialog's three filters are turned off, so blocked, hidden and deleted
    ''' hosts are listed too.
    ''' </summary>
    Private Sub cmdAppliquerGrilleSelf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerGrilleSelf.Click
        If grdGrilleSelf.Selected.Rows.Count <= 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectPlage"), Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If

        Dim frmHotesSelect As New VELRELIA.Forms.frmHoteSelect
        Dim iIndex As Integer = 0
        Dim iIndexRestaurant As Integer = 0
        Dim sTypeHote As String
        Dim sSQL As String = ""
        Dim iLoop As Integer
        Dim iLoop2 As Integer
        Dim asHotes() As String
        Dim sHotes As String = ""
        Dim sHotesSupprimee As Boolean = True
        Dim lHoteId As Long

        ' Filtre de lavue ssur l'hotel
        frmHotesSelect.FiltreFicheBloque = False
        frmHotesSelect.FiltreFicheCache = False
        frmHotesSelect.FiltreFicheSupprime = False

        ' Selection des types
        For Each iIndex In System.Enum.GetValues(GetType(TypeHote))
            If sTypeHote <> "" Then
                sTypeHote = sTypeHote & ","
            End If
            sTypeHote = sTypeHote & iIndex.ToString
        Next

        ' Selection de l'hotel
        If frmHotesSelect.ShowDialog = Windows.Forms.DialogResult.OK AndAlso frmHotesSelect.Valeur.Trim <> "" Then
            ' Mise en tableau des hôtels/restaurants
            asHotes = frmHotesSelect.Valeur.Split(",")

            ' The host count fills [NB_HOTES] in the question. Yes keeps each host's existing Self
            ' links and, when a host has none, first copies one from its regime. No instead
            ' deletes, afterwards, each Self link of the host that is not among the selected rows.
            ' Cancel jumps to FinTraitement, which only restores the cursor.
            Select Case MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAppliquerGrilleAjouterSansEcraser").Replace("[NB_HOTES]", CType(asHotes.Length, String)), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                Case Windows.Forms.DialogResult.Yes
                    sHotesSupprimee = True
                Case Windows.Forms.DialogResult.No
                    sHotesSupprimee = False
                Case Windows.Forms.DialogResult.Cancel
                    GoTo FinTraitement
            End Select

            ' Refresh repaints the form once the dialog is gone, before the blocking database work
            ' starts.
            Cursor.Current = Affichage.Curseur(Curseurs.Sablier)
            Me.Refresh()

            'Ouverture de la BDD
            If Not BDD.Open Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo FinTraitement
            End If

            ' Boucle sur les hotes puis sur l'ensemble des restaurants
            For iLoop = 0 To asHotes.Length - 1
                ' Ignore les identifiants non numériques
                If Not Long.TryParse(asHotes(iLoop).Trim, lHoteId) Then Continue For

                ' The host Ids come from a comma-separated string, and entries that do not parse
                ' to Long were skipped just above. In the Yes case only, the host's own links to
                ' Appli_Id 1 rights are looked up; the vbTab characters in the SQL only act as
                ' spaces.
                If sHotesSupprimee Then
                    ' Supprimer pour l'hotel
                    sSQL = "  SELECT TSF_HoteDroitResto.DroitResto_Id "
                    sSQL = sSQL & " FROM TSF_HoteDroitResto "
                    sSQL = sSQL & "   INNER JOIN TSF_DroitResto ON TSF_DroitResto.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id "
                    sSQL = sSQL & " WHERE Hote_Id = " & lHoteId
                    sSQL = sSQL & vbTab & "  AND" & vbTab & "TSF_DroitResto.Appli_Id = " & 1

                    ' The same DataSet later receives the second query under the table name
                    ' DroitHoteQualite, so each result is read by its table name.
                    Dim dsDroitHote As New DataSet
                    If Not BDD.ExecuteSelect(sSQL, "DroitHote", dsDroitHote, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo FinTraitement
                    End If

                    ' Vérifier si la plage n'est pas pour la qualité
                    If dsDroitHote.Tables("DroitHote").Rows.Count = 0 Then
                        ' Liste les droits par restaurant
                        sSQL = "  SELECT TSF_RegimeDroitResto.DroitResto_Id "
                        sSQL = sSQL & " FROM TSF_RegimeDroitResto "
                        sSQL = sSQL & "   INNER JOIN TSF_Hote ON TSF_Hote.Regime_Id = TSF_RegimeDroitResto.Regime_Id "
                        sSQL = sSQL & "   INNER JOIN TSF_DroitResto ON TSF_DroitResto.DroitResto_Id = TSF_RegimeDroitResto.DroitResto_Id "
                        sSQL = sSQL & " WHERE TSF_Hote.Hote_Id = " & lHoteId
                        sSQL = sSQL & "   AND TSF_DroitResto.Appli_Id = " & 1

                        If Not BDD.ExecuteSelect(sSQL, "DroitHoteQualite", dsDroitHote, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo FinTraitement
                        End If

                        ' Créer le lien si le régime ne comporte pas cette plage
                        If dsDroitHote.Tables("DroitHoteQualite").Rows.Count > 0 Then
                            ' Runs only when the host had no direct Self link and its regime has
                            ' at least one. Just the first row returned, Rows(0), is inserted, so
                            ' a regime with two Self rights gives the host one link.
                            sSQL = "  INSERT INTO TSF_HoteDroitResto "
                            sSQL = sSQL & vbTab & "  (Hote_Id, DroitResto_Id) "
                            sSQL = sSQL & " VALUES ("
                            sSQL = sSQL & lHoteId & ", "
                            sSQL = sSQL & dsDroitHote.Tables("DroitHoteQualite").Rows(0).Item("DroitResto_Id") & ") "

                            If Not BDD.ExecuteInsert(sSQL, False) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo FinTraitement
                            End If
                        End If
                    End If
                End If

                ' Each selected row's Id is appended to sHotes, comma-separated, and a link is
                ' inserted only if the host lacks it, so a second run adds no duplicate. For
                ' example, with rows 5 and 7 and the host already linked to 5, only (host, 7) is
                ' inserted.
                For iLoop2 = 0 To grdGrilleSelf.Selected.Rows.Count - 1
                    ' Constitution de la liste des plages droit récupéré
                    If sHotes.Length > 0 Then
                        sHotes = sHotes & ", "
                    End If
                    sHotes = sHotes & grdGrilleSelf.Selected.Rows(iLoop2).Cells("DroitResto_Id").Text

                    ' Pour chaque plage sélectionnée
                    sSQL = "  SELECT TSF_HoteDroitResto.DroitResto_Id "
                    sSQL = sSQL & " FROM TSF_HoteDroitResto "
                    sSQL = sSQL & " WHERE Hote_Id = " & lHoteId
                    sSQL = sSQL & vbTab & "  AND" & vbTab & "DroitResto_Id = " & grdGrilleSelf.Selected.Rows(iLoop2).Cells("DroitResto_Id").Value

                    Dim dsDroitResto As New DataSet
                    If Not BDD.ExecuteSelect(sSQL, "DroitResto", dsDroitResto, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo FinTraitement
                    End If

                    ' Si le DroitResto n'est pas présent parmis les droits de l'hotel on le rajoute
                    If dsDroitResto.Tables(0).Rows.Count = 0 Then
                        sSQL = "  INSERT INTO TSF_HoteDroitResto "
                        sSQL = sSQL & vbTab & "  (Hote_Id, DroitResto_Id) "
                        sSQL = sSQL & " VALUES ("
                        sSQL = sSQL & lHoteId & ", "
                        sSQL = sSQL & grdGrilleSelf.Selected.Rows(iLoop2).Cells("DroitResto_Id").Value & ") "

                        If Not BDD.ExecuteInsert(sSQL, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo FinTraitement
                        End If
                    End If
                Next

                ' Supprimer les restaurants non présent dans la première ligne 
                If sHotesSupprimee = False Then
                    ' In the No case, the host's links whose right has Appli_Id 1 and whose Id is
                    ' not in sHotes are removed, while links of other applications stay. With
                    ' sHotes "5, 7", Self links 5, 7 and 9, and link 12 of another application,
                    ' only 9 is deleted.
                    sSQL = "  DELETE FROM TSF_HoteDroitResto "
                    sSQL = sSQL & " WHERE Hote_Id = " & lHoteId
                    sSQL = sSQL & "   AND DroitResto_Id NOT IN (" & sHotes & ") "
                    sSQL = sSQL & "   AND DroitResto_Id IN (SELECT DR.DroitResto_Id FROM TSF_DroitResto AS DR WHERE DR.Appli_Id = " & 1 & " ) "


                    If Not BDD.ExecuteDelete(sSQL) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo FinTraitement
                    End If
                End If
            Next

            ' Fermeture de la base
            If Not BDD.Close() Then
                ' A close error is shown, and the code still falls through to the cursor reset
                ' below.
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

' The error branches, the Cancel answer and the normal path all end here to restore the cursor.
FinTraitement:
            Cursor.Current = Affichage.Curseur(Curseurs.Normal)
        End If

        ' Libère la ressource
        frmHotesSelect.Dispose()
        frmHotesSelect = Nothing
    End Sub

    Private Sub cmdEditionImprimerGrilleSelf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionImprimerGrilleSelf.Click
        ' Printing runs through StartTraitement, which receives EditionImpressionGrilleSelf as the
        ' work and the main form's progress bar.
        StartTraitement(AddressOf EditionImpressionGrilleSelf, fMain.ProgressBar)
    End Sub

    ''' <summary>
    ''' Keeps the current week within the number of weeks. The value is clamped before MaxValue is
    ''' lowered, so going from 4 weeks to 2 with week 3 current moves it to 2 and sets the maximum
    ''' to 2. Any exception here is ignored.
    ''' </summary>
    Private Sub cptConfig_Nb_Semaine_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updConfig_Nb_Semaine.ValueChanged
        Try
            If updConfig_Semaine_Actuel.Value > updConfig_Nb_Semaine.Value Then
                updConfig_Semaine_Actuel.Value = updConfig_Nb_Semaine.Value
            End If
            updConfig_Semaine_Actuel.MaxValue = updConfig_Nb_Semaine.Value
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' On a week change, MajGrilleCafet receives the week tab being left, then AffectGrilleCafet
    ''' the new one, both with the current usage tab.
    ''' </summary>
    Private Sub tabSemaineCafet_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.win.UltraWinTabControl.ActiveTabChangedEventArgs)
        MajGrilleCafet(tabUsageCafet.SelectedTab, e.PreviousActiveTab)
        AffectGrilleCafet(tabUsageCafet.SelectedTab, e.Tab)
    End Sub

    ''' <summary>
    ''' Same two calls when the usage tab changes, this time keeping the current week tab.
    ''' </summary>
    Private Sub tabUsageCafet_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.win.UltraWinTabControl.ActiveTabChangedEventArgs)
        MajGrilleCafet(e.PreviousActiveTab, tabSemaineCafet.SelectedTab)
        AffectGrilleCafet(e.Tab, tabSemaineCafet.SelectedTab)
    End Sub

    ''' <summary>
    ''' Calls MajGrilleCafet for every week tab with the selected usage, so the current Cafet grid
    ''' is stored under all weeks.
    ''' </summary>
    Private Sub cmdTouteSemaineCafet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTouteSemaineCafet.Click
        Dim iLoop As Integer = 0
        For iLoop = 0 To tabSemaineCafet.Tabs.Count - 1
            MajGrilleCafet(tabUsageCafet.SelectedTab, tabSemaineCafet.Tabs(iLoop))
        Next
    End Sub

    ''' <summary>
    ''' Same cleanup as the Self grid after a fold, applied to the Cafet detail control.
    ''' </summary>
    Private Sub grdGrilleCafet_AfterRowCollapsed(ByVal Sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdGrilleCafet.AfterRowCollapsed
        ctrlGrilleCafet.SendToBack()
        ctrlGrilleCafet.Visible = False
        MajGrilleCafet(tabUsageCafet.SelectedTab, tabSemaineCafet.SelectedTab)
        e.Row.RowSpacingAfter = iRowSpace
        Me.grdGrilleCafet.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
    End Sub

    ''' <summary>
    ''' Mirrors the Self handler: expansion is refused in Ajouter mode; otherwise the row is
    ''' activated, DroitRestoId is set from it, and AfficheGrilleCafet fills the detail.
    ''' </summary>
    Private Sub grdGrilleCafet_BeforeRowExpanded(ByVal Sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grdGrilleCafet.BeforeRowExpanded
        If BoutonsGrilleCafet.ModeEdit = ModeEdit.Ajouter Then
            e.Cancel = True
            Exit Sub
        End If

        Me.grdGrilleCafet.ActiveRow = e.Row
        Me.grdGrilleCafet.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Default

        ' Définit l'Id de la fiche
        DroitRestoId = CType(IIf(IsDBNull(e.Row.Cells("DroitResto_Id").Value), 0, e.Row.Cells("DroitResto_Id").Value), Long)

        ' Affiche la plage horaire
        AfficheGrilleCafet(e.Row)
    End Sub

    Private Sub grdGrilleCafet_BeforeRowCollapsed(ByVal Sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grdGrilleCafet.BeforeRowCollapsed
        If BoutonsGrilleCafet.ModeEdit = ModeEdit.Ajouter Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same row creation as for Self, with Appli_Id 3; here the grid enters Ajouter mode before the
    ''' focus moves to the label.
    ''' </summary>
    Private Sub BoutonsGrilleCafet_AjouterClick() Handles BoutonsGrilleCafet.AjouterClick
        'Créer une nouvelle enregistrement
        grdGrilleCafet.Bands.Item(0).AddNew()
        grdGrilleCafet.Rows(grdGrilleCafet.Rows.Count - 1).Cells("DroitResto_Elecom").Value = ListTypeHote.ValueListItems(0).DataValue
        grdGrilleCafet.Rows(grdGrilleCafet.Rows.Count - 1).Cells("Appli_Id").Value = 3
        AfficheBornes(CType(grdGrilleCafet.Rows(grdGrilleCafet.Rows.Count - 1).Cells("Appli_Id").Value, Integer), grdGrilleCafet.Rows(grdGrilleCafet.Rows.Count - 1))

        'Activer les contrôles
        ModeControlDroitResto(True)

        'Déplier la ligne pour afficher la grille
        grdGrilleCafet.PerformAction(UltraGridAction.ToggleRowExpand, False, False)
        grdGrilleCafet.ModeEdit = ModeEdit.Ajouter

        'Focus sur le libellé
        grdGrilleCafet.CellFocus(grdGrilleCafet.Rows.Count - 1, "DroitResto_Lib")
    End Sub

    Private Sub BoutonsGrilleCafet_ModifierClick() Handles BoutonsGrilleCafet.ModifierClick
        'Modifier d'un enregistrement
        grdGrilleCafet.ModeEdit = ModeEdit.Modifier

        'Activer les contrôles
        ModeControlDroitResto(True)

        'Déplier la ligne pour afficher la grille
        grdGrilleCafet.PerformAction(UltraGridAction.ToggleRowExpand, False, False)
    End Sub

    ''' <summary>
    ''' Same confirmation flow as the Self deletion, ending in IsGrilleCafetSupprimable and
    ''' DeleteGrilleCafet.
    ''' </summary>
    Private Sub BoutonsGrilleCafet_SupprimerClick() Handles BoutonsGrilleCafet.SupprimerClick

        If grdGrilleCafet.Selected.Rows.Count = 1 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprPlage"), Application.ProductName, MessageBoxButtons.YesNo) = MsgBoxResult.Yes Then
                If IsGrilleCafetSupprimable() Then DeleteGrilleCafet()
            End If
        ElseIf grdGrilleCafet.Selected.Rows.Count > 1 Then
            Dim sMessage As String
            sMessage = rmMessage.GetString(Me.Name & ".MsgBoxSupprNPlages").Replace("[NB_GRILLES]", CType(grdGrilleCafet.Selected.Rows.Count, String))
            If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo) = MsgBoxResult.Yes Then
                If IsGrilleCafetSupprimable() Then DeleteGrilleCafet()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectPlage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the Self validation, without the week spinner comparison and UpdateSemaine
    ''' call.
    ''' </summary>
    Private Sub BoutonsGrilleCafet_ValiderClick() Handles BoutonsGrilleCafet.ValiderClick
        If IsSaisieValideGrilleCafet(BoutonsGrilleCafet.ModeEdit) Then
            'Referme toutes les grilles
            grdGrilleCafet.CollapseRow()

            If BoutonsGrilleCafet.ModeEdit = ModeEdit.Ajouter Then
                'Insertion en base
                InsertGrilleCafet()

            ElseIf BoutonsGrilleCafet.ModeEdit = ModeEdit.Modifier Then
                'Mise à jour en base
                UpdateGrilleCafet()
            End If

            'Désactivation des contrôles
            grdGrilleCafet.ModeEdit = ModeEdit.None
            ModeControlDroitResto(False)

            'Force la mise à jour de l'onglet récap
            Me.tabDroitResto.Tabs("RecapPlageHoraire").Tag = False
        Else
            BoutonsGrilleCafet.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same reload as the Self cancel; the active row index falls back to 0 when no row is active.
    ''' </summary>
    Private Sub BoutonsGrilleCafet_AnnulerClick() Handles BoutonsGrilleCafet.AnnulerClick
        Dim iIndexLigne As Integer = 0
        Try
            iIndexLigne = grdGrilleCafet.ActiveRow.Index
        Catch ex As Exception
        Finally
            'Annulation des modifications (reloading)
            grdGrilleCafet.ModeEdit = ModeEdit.None
            ModeControlDroitResto(False)
            SelectListeGrilleCafet()
            SaveGrilleCafet()

            ' Each of the seven day options is reset to "1".
            optCafetDim.Value = "1"
            optCafetLun.Value = "1"
            optCafetMar.Value = "1"
            optCafetMer.Value = "1"
            optCafetJeu.Value = "1"
            optCafetVen.Value = "1"
            optCafetSam.Value = "1"

            ' Affichage des données
            ctrlGrilleCafet.Visible = False
            ' Reactivates the former row only while its index is still in range.
            If iIndexLigne <= grdGrilleCafet.Rows.Count - 1 AndAlso grdGrilleCafet.Rows.Count > 0 Then
                grdGrilleCafet.Rows(iIndexLigne).Activate()
            End If
        End Try
    End Sub

#End Region

End Class
