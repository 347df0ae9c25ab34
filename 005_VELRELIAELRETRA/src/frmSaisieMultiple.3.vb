' Handles the form's multi-entry screen: it moves receivables between a filtered grid and a
' selection grid, then opens one of six dialogs on the selected ids. Each dialog handler follows
' the same path. It joins the selected ids into a comma list, takes a lock through
' GererBlocageCreances, and may refuse a closed period. It then shows the dialog modally and
' removes the ids the dialog reports as modified from the selection. Finally it reloads the
' filtered list and releases the lock. The tab pages are flagged as loaded through their Tag, and
' the history page builds a filtered SQL query whose rows ModifGridHisto then counts, greys or
' drops.
Partial Public Class frmSaisieMultiple
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Any change in the multi-filter selection rebuilds the filtered grid, so the grid never shows
    ''' rows from an older filter.
    ''' </summary>
    Private Sub filterMulti_SelectChanged() Handles filterMulti.SelectChanged
        InitGridCreanceFiltree()
    End Sub

    ''' <summary>
    ''' Once the filtered grid has been cleared, the Apply button comes back so the user can reload
    ''' it, and the button states are recomputed for the empty grid.
    ''' </summary>
    Private Sub grdCreanceFiltree_Cleared() Handles grdCreanceFiltree.Cleared
        cmdCreanceFiltreeAppliquer.Visible = True
        ActualiserBoutons()
    End Sub

#Region "Appliquer données créances"

    ''' <summary>
    ''' SelectListeCreanceFiltree is run through StartTraitement and reports on the filtered grid's
    ''' own progress bar. The Apply button then stays hidden until the grid raises Cleared again.
    ''' </summary>
    Private Sub cmdCreanceFiltreeAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreanceFiltreeAppliquer.Click

        StartTraitement(AddressOf SelectListeCreanceFiltree, grdCreanceFiltree.ProgressBar)
        cmdCreanceFiltreeAppliquer.Visible = False
        ActualiserBoutons()

    End Sub
#End Region

#Region "Sélection/désélection des créances"

    ''' <summary>
    ''' Both a double-click on the filtered grid and cmdSelect route here. A missing or hidden
    ''' active row is ignored, so a row the filter has hidden cannot be picked.
    ''' </summary>
    Private Sub Click_SelectionnerCreance(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCreanceFiltree.DoubleClick, cmdSelect.Click

        If Not grdCreanceFiltree.ActiveRow Is Nothing AndAlso Not grdCreanceFiltree.ActiveRow.Hidden Then
            ' Painting of both grids is suspended while rows move between them. Each BeginUpdate
            ' must be matched by the EndUpdate below, or the grid stays frozen.
            grdCreanceFiltree.BeginUpdate()
            grdCreanceSelectionnee.BeginUpdate()

            ' The Creance_Id cell goes through CInt, so a DBNull value in that cell would throw
            ' here.
            AjouterCreanceSelectionnee(CInt(grdCreanceFiltree.ActiveRow.Cells("Creance_Id").Value))

            grdCreanceFiltree.EndUpdate()
            grdCreanceSelectionnee.EndUpdate()

            ' AfficherActiveRows and ActualiserBoutons run after EndUpdate so they work on the
            ' grids in their final state.
            AfficherActiveRows()
            ActualiserBoutons()
        End If

    End Sub


    ''' <summary>
    ''' Mirror of the selection handler. A double-click on the selection grid or cmdUnselect hands
    ''' the active row's id to RetirerCreanceSelectionnee.
    ''' </summary>
    Private Sub Click_DeselectionnerCreance(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCreanceSelectionnee.DoubleClick, cmdUnselect.Click

        If Not grdCreanceSelectionnee.ActiveRow Is Nothing AndAlso Not grdCreanceSelectionnee.ActiveRow.Hidden Then
            grdCreanceFiltree.BeginUpdate()
            grdCreanceSelectionnee.BeginUpdate()

            RetirerCreanceSelectionnee(CInt(grdCreanceSelectionnee.ActiveRow.Cells("Creance_Id").Value))

            grdCreanceFiltree.EndUpdate()
            grdCreanceSelectionnee.EndUpdate()

            AfficherActiveRows()
            ActualiserBoutons()
        End If

    End Sub
    ''' <summary>
    ''' Deselects every visible row of the selection grid while driving the filtered grid's progress
    ''' bar; hidden rows are skipped.
    ''' </summary>
    Private Sub cmdUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnselectAll.Click

        grdCreanceFiltree.BeginUpdate()
        grdCreanceSelectionnee.BeginUpdate()
        grdCreanceFiltree.ProgressBar.Visible = True

        Dim pos As Decimal = 0
        ' Position is set to 0 before the loop so the first threshold test below compares against
        ' 0 and not against a value left from an earlier run.
        grdCreanceFiltree.ProgressBar.Position = pos

        ' cnt counts hidden rows as well, so the bar reaches 100 % even when some rows are
        ' skipped. With no rows the loop body never runs, so the 100 / cnt below is never
        ' evaluated.
        Dim cnt As Integer = grdCreanceSelectionnee.Rows.Count
        Dim i As Integer

        ' The loop walks from the last index down to 0, so if removing a row shortens Rows, the
        ' indices not yet visited still point at the same rows.
        For i = grdCreanceSelectionnee.Rows.Count - 1 To 0 Step -1
            If Not grdCreanceSelectionnee.Rows(i).Hidden Then
                RetirerCreanceSelectionnee(CInt(grdCreanceSelectionnee.Rows(i).Cells("Creance_Id").Value))
            End If

            ' Each row adds 100 / cnt percent. For example, with cnt = 8 each step adds 12.5, and
            ' after the first row pos = 12.5.
            pos += 100 / cnt
            ' The bar is only touched when pos exceeds the current Position by more than 1. This
            ' limits redraws: with 8 rows the first update sets Position to CInt(12.5) = 12 and
            ' the label to "12.5%".
            If pos > grdCreanceFiltree.ProgressBar.Position + 1 Then
                grdCreanceFiltree.ProgressBar.Position = CInt(pos)
                grdCreanceFiltree.ProgressBar.LabelMessage = pos.ToString("0.0") & "%"
            End If
        Next

        ' The bar is hidden before the grids resume painting, and the active rows and buttons are
        ' refreshed last.
        grdCreanceFiltree.ProgressBar.Visible = False
        grdCreanceFiltree.EndUpdate()
        grdCreanceSelectionnee.EndUpdate()
        AfficherActiveRows()
        ActualiserBoutons()

    End Sub

    ''' <summary>
    ''' Selects every visible row of the filtered grid, using the same reverse loop and the same
    ''' progress throttle as the deselect-all handler.
    ''' </summary>
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click

        grdCreanceFiltree.BeginUpdate()
        grdCreanceSelectionnee.BeginUpdate()
        grdCreanceFiltree.ProgressBar.Visible = True
        Dim pos As Decimal = 0
        grdCreanceFiltree.ProgressBar.Position = pos

        ' Hidden filtered rows are counted in cnt but never added, so the bar's percentage tracks
        ' rows visited, not rows selected.
        Dim cnt As Integer = grdCreanceFiltree.Rows.Count
        Dim i As Integer

        For i = grdCreanceFiltree.Rows.Count - 1 To 0 Step -1
            If Not grdCreanceFiltree.Rows(i).Hidden Then
                AjouterCreanceSelectionnee(CInt(grdCreanceFiltree.Rows(i).Cells("Creance_Id").Value))
            End If

            pos += 100 / cnt
            If pos > grdCreanceFiltree.ProgressBar.Position + 1 Then
                grdCreanceFiltree.ProgressBar.Position = CInt(pos)
                grdCreanceFiltree.ProgressBar.LabelMessage = pos.ToString("0.0") & "%"
            End If

        Next

        grdCreanceFiltree.ProgressBar.Visible = False
        grdCreanceFiltree.EndUpdate()
        grdCreanceSelectionnee.EndUpdate()
        AfficherActiveRows()
        ActualiserBoutons()

    End Sub


#End Region


#Region "Saisie multiple Remises d'Ordre, Encaissements, Réaffectation d'Avance"

    ''' <summary>
    ''' Multi-entry of order remittances. The lock must be taken before the dialog opens and
    ''' released after the list has been refreshed.
    ''' </summary>
    Private Sub cmdMultiRO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultiRO.Click

        ' Nothing is done unless at least one visible row is in the selection grid.
        If Not (grdCreanceSelectionnee.Rows.VisibleRowCount > 0) Then Exit Sub

        Dim lstCreance As String = GetListCreanceSelectionnee()
        ' GetListCreanceSelectionnee can still return an empty string, and an empty list must not
        ' be locked or passed to the dialog.
        If lstCreance.Length = 0 Then Exit Sub

        ' GererBlocageCreances returns a lock id, and -1 means no lock was obtained. In that case
        ' the handler leaves before DebloquerCreance, so there is nothing to release.
        Dim BlocageId As Integer = VELRELIA.Global.ELRETRA.GererBlocageCreances(lstCreance, "Saisie multiple de Remises d'Ordre", True)
        If BlocageId = -1 Then Exit Sub
        ' If any of the listed receivables lies in a closed period, the dialog is not opened. The
        ' lock is still released at the end, because DebloquerCreance sits after this If.
        If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(lstCreance) Then
            msgBox.Show("Cette période est cloturée pour certaines créances. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim f As New frmMultiRO()
            f.lstCreance = lstCreance
            ' The period chosen in the filter combo goes to the dialog and is appended to the
            ' dialog label's existing text.
            f.Periode_Id = CInt(cboFiltrePeriode.Value)
            f.lblPeriode.Text &= cboFiltrePeriode.Texte
            ' ShowDialog is modal, so the lines below only run once the dialog has closed and
            ' lstCreanceModifiee is final.
            f.ShowDialog(Me)

            ' retirer de la liste des créances sélectionnées, les créances modifiées
            Dim tabCreaModifiees() As String = f.lstCreanceModifiee.Split(",")
            ' Splitting an empty string yields one empty element, so testing element 0 against ""
            ' detects the "nothing modified" case. For example, "12,15" yields two ids, and both
            ' are removed from the selection.
            If tabCreaModifiees.Length > 0 AndAlso tabCreaModifiees(0).CompareTo("") <> 0 Then
                grdCreanceFiltree.BeginUpdate()
                grdCreanceSelectionnee.BeginUpdate()

                Dim Creance_Id As String
                For Each Creance_Id In tabCreaModifiees
                    RetirerCreanceSelectionnee(CInt(Creance_Id))
                Next

                grdCreanceFiltree.EndUpdate()
                grdCreanceSelectionnee.EndUpdate()
            End If

            ' The filtered list is reloaded so it reflects the changes the dialog saved, then the
            ' active rows and buttons are refreshed.
            StartTraitement(AddressOf SelectListeCreanceFiltree, grdCreanceFiltree.ProgressBar)

            AfficherActiveRows()
            ActualiserBoutons()
        End If

        ' Releases the lock taken above. Since this is the last statement, the result only decides
        ' an early exit that has nothing left to skip.
        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(BlocageId, True) Then Exit Sub

    End Sub

    ''' <summary>
    ''' Multi-entry of cash receipts. It follows the same lock, dialog and cleanup sequence, but
    ''' with no closed-period check, so the dialog opens for any period.
    ''' </summary>
    Private Sub cmdMultiEncaiss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultiEncaiss.Click

        If Not (grdCreanceSelectionnee.Rows.VisibleRowCount > 0) Then Exit Sub

        Dim lstCreance As String = GetListCreanceSelectionnee()
        If lstCreance.Length = 0 Then Exit Sub

        Dim BlocageId As Integer = VELRELIA.Global.ELRETRA.GererBlocageCreances(lstCreance, "Saisie multiple d'Encaissements", True)
        If BlocageId = -1 Then Exit Sub

        Dim f As New frmMultiEncaiss()
        f.lstCreance = lstCreance
        f.Periode_Id = CInt(cboFiltrePeriode.Value)
        f.lblPeriode.Text &= cboFiltrePeriode.Texte
        f.ShowDialog(Me)

        ' retirer de la liste des créances sélectionnées, les créances modifiées
        Dim tabCreaModifiees() As String = f.lstCreanceModifiee.Split(",")
        If tabCreaModifiees.Length > 0 AndAlso tabCreaModifiees(0).CompareTo("") <> 0 Then
            grdCreanceFiltree.BeginUpdate()
            grdCreanceSelectionnee.BeginUpdate()

            Dim Creance_Id As String
            For Each Creance_Id In tabCreaModifiees
                RetirerCreanceSelectionnee(CInt(Creance_Id))
            Next

            grdCreanceFiltree.EndUpdate()
            grdCreanceSelectionnee.EndUpdate()
        End If

        StartTraitement(AddressOf SelectListeCreanceFiltree, grdCreanceFiltree.ProgressBar)

        AfficherActiveRows()
        ActualiserBoutons()

        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(BlocageId, True) Then Exit Sub

    End Sub

    ''' <summary>
    ''' Multi-entry of advance reallocations. As with receipts, there is no closed-period check
    ''' before frmMultiReaffect opens.
    ''' </summary>
    Private Sub cmdMultiReaffect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultiReaffect.Click

        If Not (grdCreanceSelectionnee.Rows.VisibleRowCount > 0) Then Exit Sub

        Dim lstCreance As String = GetListCreanceSelectionnee()
        If lstCreance.Length = 0 Then Exit Sub

        Dim BlocageId As Integer = VELRELIA.Global.ELRETRA.GererBlocageCreances(lstCreance, "Saisie multiple de Réaffectations d'Avance", True)
        If BlocageId = -1 Then Exit Sub

        Dim f As New frmMultiReaffect()
        f.lstCreance = lstCreance
        f.Periode_Id = CInt(cboFiltrePeriode.Value)
        f.lblPeriode.Text &= cboFiltrePeriode.Texte
        f.ShowDialog(Me)

        ' retirer de la liste des créances sélectionnées, les créances modifiées
        Dim tabCreaModifiees() As String = f.lstCreanceModifiee.Split(",")
        If tabCreaModifiees.Length > 0 AndAlso tabCreaModifiees(0).CompareTo("") <> 0 Then
            grdCreanceFiltree.BeginUpdate()
            grdCreanceSelectionnee.BeginUpdate()

            Dim Creance_Id As String
            For Each Creance_Id In tabCreaModifiees
                RetirerCreanceSelectionnee(CInt(Creance_Id))
            Next

            grdCreanceFiltree.EndUpdate()
            grdCreanceSelectionnee.EndUpdate()
        End If

        StartTraitement(AddressOf SelectListeCreanceFiltree, grdCreanceFiltree.ProgressBar)

        AfficherActiveRows()
        ActualiserBoutons()

        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(BlocageId, True) Then Exit Sub

    End Sub

    ''' <summary>
    ''' Multi-entry of grants through frmMultiBourse, with the closed-period refusal applied before
    ''' the dialog opens.
    ''' </summary>
    Private Sub cmdMultiBourse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultiBourse.Click

        If Not (grdCreanceSelectionnee.Rows.VisibleRowCount > 0) Then Exit Sub

        Dim lstCreance As String = GetListCreanceSelectionnee()
        If lstCreance.Length = 0 Then Exit Sub

        Dim BlocageId As Integer = VELRELIA.Global.ELRETRA.GererBlocageCreances(lstCreance, "Saisie multiple de Bourses", True)
        If BlocageId = -1 Then Exit Sub

        If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(lstCreance) Then
            msgBox.Show("Cette période est cloturée pour certaines créances. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim f As New frmMultiBourse()
            f.lstCreance = lstCreance
            f.Periode_Id = CInt(cboFiltrePeriode.Value)
            f.lblPeriode.Text &= cboFiltrePeriode.Texte
            f.ShowDialog(Me)

            ' retirer de la liste des créances sélectionnées, les créances modifiées
            Dim tabCreaModifiees() As String = f.lstCreanceModifiee.Split(",")
            If tabCreaModifiees.Length > 0 AndAlso tabCreaModifiees(0).CompareTo("") <> 0 Then
                grdCreanceFiltree.BeginUpdate()
                grdCreanceSelectionnee.BeginUpdate()

                Dim Creance_Id As String
                For Each Creance_Id In tabCreaModifiees
                    RetirerCreanceSelectionnee(CInt(Creance_Id))
                Next

                grdCreanceFiltree.EndUpdate()
                grdCreanceSelectionnee.EndUpdate()
            End If

            StartTraitement(AddressOf SelectListeCreanceFiltree, grdCreanceFiltree.ProgressBar)

            AfficherActiveRows()
            ActualiserBoutons()
        End If

        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(BlocageId, True) Then Exit Sub

    End Sub

    ''' <summary>
    ''' Multi-entry of aid through frmMultiSubvention, with the same closed-period refusal and the
    ''' same cleanup.
    ''' </summary>
    Private Sub cmdMultiAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultiAide.Click

        If Not (grdCreanceSelectionnee.Rows.VisibleRowCount > 0) Then Exit Sub

        Dim lstCreance As String = GetListCreanceSelectionnee()
        If lstCreance.Length = 0 Then Exit Sub

        Dim BlocageId As Integer = VELRELIA.Global.ELRETRA.GererBlocageCreances(lstCreance, "Saisie multiple d'Aides", True)
        If BlocageId = -1 Then Exit Sub

        If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(lstCreance) Then
            msgBox.Show("Cette période est cloturée pour certaines créances. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim f As New frmMultiSubvention()
            f.lstCreance = lstCreance
            f.Periode_Id = CInt(cboFiltrePeriode.Value)
            f.lblPeriode.Text &= cboFiltrePeriode.Texte
            f.ShowDialog(Me)

            ' retirer de la liste des créances sélectionnées, les créances modifiées
            Dim tabCreaModifiees() As String = f.lstCreanceModifiee.Split(",")
            If tabCreaModifiees.Length > 0 AndAlso tabCreaModifiees(0).CompareTo("") <> 0 Then
                grdCreanceFiltree.BeginUpdate()
                grdCreanceSelectionnee.BeginUpdate()

                Dim Creance_Id As String
                For Each Creance_Id In tabCreaModifiees
                    RetirerCreanceSelectionnee(CInt(Creance_Id))
                Next

                grdCreanceFiltree.EndUpdate()
                grdCreanceSelectionnee.EndUpdate()
            End If

            StartTraitement(AddressOf SelectListeCreanceFiltree, grdCreanceFiltree.ProgressBar)

            AfficherActiveRows()
            ActualiserBoutons()
        End If

        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(BlocageId, True) Then Exit Sub

    End Sub

    ''' <summary>
    ''' Multi-entry of household information through frmMultiInfosFoyer, with the same lock,
    ''' closed-period check and reload sequence.
    ''' </summary>
    Private Sub cmdMultiInfosFoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultiInfosFoyer.Click

        If Not (grdCreanceSelectionnee.Rows.VisibleRowCount > 0) Then Exit Sub

        Dim lstCreance As String = GetListCreanceSelectionnee()
        If lstCreance.Length = 0 Then Exit Sub

        Dim BlocageId As Integer = VELRELIA.Global.ELRETRA.GererBlocageCreances(lstCreance, "Saisie multiple d'informations du foyer", True)
        If BlocageId = -1 Then Exit Sub

        If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(lstCreance) Then
            msgBox.Show("Cette période est cloturée pour certaines créances. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim f As New frmMultiInfosFoyer()
            f.lstCreance = lstCreance
            f.Periode_Id = CInt(cboFiltrePeriode.Value)
            f.lblPeriode.Text &= cboFiltrePeriode.Texte
            f.ShowDialog(Me)

            ' retirer de la liste des créances sélectionnées, les créances modifiées
            Dim tabCreaModifiees() As String = f.lstCreanceModifiee.Split(",")
            If tabCreaModifiees.Length > 0 AndAlso tabCreaModifiees(0).CompareTo("") <> 0 Then
                grdCreanceFiltree.BeginUpdate()
                grdCreanceSelectionnee.BeginUpdate()

                Dim Creance_Id As String
                For Each Creance_Id In tabCreaModifiees
                    RetirerCreanceSelectionnee(CInt(Creance_Id))
                Next

                grdCreanceFiltree.EndUpdate()
                grdCreanceSelectionnee.EndUpdate()
            End If

            StartTraitement(AddressOf SelectListeCreanceFiltree, grdCreanceFiltree.ProgressBar)

            AfficherActiveRows()
            ActualiserBoutons()
        End If

        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(BlocageId, True) Then Exit Sub

    End Sub

#End Region

#Region "Impression"

    ''' <summary>
    ''' Printing goes through StartTraitement with EditionImpression and reports on the main form's
    ''' progress bar rather than on this form's grid.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click

        StartTraitement(AddressOf EditionImpression, VELRELIA.Global.Variables.fMain.ProgressBar)

    End Sub

#End Region

    ''' <summary>
    ''' The selected tab's Tag is set to True to mark it as loaded, then its content is loaded by
    ''' Key. A Key other than "Historique" or "Multi" loads nothing, yet entry mode is still
    ''' switched off.
    ''' </summary>
    Private Sub ChargeTabSaisieMultiple()
        tabSaisieMultiple.SelectedTab.Tag = True
        Select Case tabSaisieMultiple.SelectedTab.Key
            Case "Historique"
                ChargeTabPageHisto()
            Case "Multi"
                ChargeTabPageMulti()
        End Select
        ModeSaisieSaisieMultiple(False)
    End Sub
    ''' <summary>
    ''' Every tab is flagged False and then only the currently selected tab is flagged True again.
    ''' </summary>
    Private Sub ResetTab()
        Dim i As Integer

        For i = 0 To tabSaisieMultiple.Tabs.Count - 1
            tabSaisieMultiple.Tabs(i).Tag = False
        Next

        tabSaisieMultiple.SelectedTab.Tag = True
    End Sub

#Region "Page Historique"

    ''' <summary>
    ''' The history page is opened with read-only button rights and a default fortnight period.
    ''' PerformClick on cmdHistoAppliquer raises that button's Click handler, so the history is
    ''' queried right away with the default filters.
    ''' </summary>
    Private Sub ChargeTabPageHisto()

        BoutonsHisto.AccesBoutons(VELRELIA.Global.Droit.Lecture)
        tsPeriodeHisto.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.Quinzaine)
        cboHistoPeriode.InitTous(VELRELIA.Global.Appli.ELRETRA)
        InitComboType()

        cmdHistoAppliquer.PerformClick()

    End Sub

    ''' <summary>
    ''' Fills the type filter: code "-1" stands for all types, followed by the six entry types. Each
    ''' type's label is read from rmELRETRASaisieMultiple using the enum value as a string key, the
    ''' same keys SelectHisto uses to label history rows.
    ''' </summary>
    Private Sub InitComboType()

        Dim lstType As New ArrayList
        Dim UnItem As VELRELIA.Global.Item

        UnItem = New VELRELIA.Global.Item
        UnItem = New VELRELIA.Global.Item
        UnItem.Code = CStr(-1)
        UnItem.Libelle = "Tous les types"
        lstType.Add(UnItem)

        UnItem = New VELRELIA.Global.Item
        UnItem.Code = CStr(VELRELIA.Global.ELRETRASaisieMultiple.RemisesDOrdre)
        UnItem.Libelle = rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.RemisesDOrdre))
        lstType.Add(UnItem)

        UnItem = New VELRELIA.Global.Item
        UnItem.Code = CStr(VELRELIA.Global.ELRETRASaisieMultiple.Encaissements)
        UnItem.Libelle = rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.Encaissements))
        lstType.Add(UnItem)

        UnItem = New VELRELIA.Global.Item
        UnItem.Code = CStr(VELRELIA.Global.ELRETRASaisieMultiple.ReaffectationsDAvance)
        UnItem.Libelle = rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.ReaffectationsDAvance))
        lstType.Add(UnItem)

        UnItem = New VELRELIA.Global.Item
        UnItem.Code = CStr(VELRELIA.Global.ELRETRASaisieMultiple.Bourses)
        UnItem.Libelle = rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.Bourses))
        lstType.Add(UnItem)

        UnItem = New VELRELIA.Global.Item
        UnItem.Code = CStr(VELRELIA.Global.ELRETRASaisieMultiple.Aides)
        UnItem.Libelle = rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.Aides))
        lstType.Add(UnItem)

        UnItem = New VELRELIA.Global.Item
        UnItem.Code = CStr(VELRELIA.Global.ELRETRASaisieMultiple.InformationsDuFoyer)
        UnItem.Libelle = rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.InformationsDuFoyer))
        lstType.Add(UnItem)

        ' ajouter la liste trié des items
        VELRELIA.Global.Controls.RempliCombo(lstType, cboHistoType)

        ' selectionner Tous
        cboHistoType.Value = -1

    End Sub
    ''' <summary>
    ''' Empties the history grid.
    ''' </summary>
    Private Sub InitGridHisto()

        grdHisto.Clear()

    End Sub

    ''' <summary>
    ''' Builds and runs the history query for the chosen date range, period and type, with a wait
    ''' cursor shown meanwhile.
    ''' </summary>
    Private Sub SelectHisto()

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        Dim sql As String

        ' The CASE turns each stored type code into its label, quoted by ToTxtBDD, so Type_Lib
        ' shows the same text as the type combo. The ::text and ::integer casts are PostgreSQL
        ' syntax. NbCreances starts as 0 and is filled per row in ModifGridHisto.
        sql = "  SELECT SaisieMultipleHisto_Id, SaisieMultipleHisto_Date, Periode_Id, SaisieMultipleHisto_Type, "
        sql &= "   CASE SaisieMultipleHisto_Type "
        sql &= "     WHEN " & CStr(VELRELIA.Global.ELRETRASaisieMultiple.RemisesDOrdre) & " THEN " & VELRELIA.Conversion.Convert.ToTxtBDD(rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.RemisesDOrdre)))
        sql &= "     WHEN " & CStr(VELRELIA.Global.ELRETRASaisieMultiple.Encaissements) & " THEN " & VELRELIA.Conversion.Convert.ToTxtBDD(rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.Encaissements)))
        sql &= "     WHEN " & CStr(VELRELIA.Global.ELRETRASaisieMultiple.ReaffectationsDAvance) & " THEN " & VELRELIA.Conversion.Convert.ToTxtBDD(rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.ReaffectationsDAvance)))
        sql &= "     WHEN " & CStr(VELRELIA.Global.ELRETRASaisieMultiple.Bourses) & " THEN " & VELRELIA.Conversion.Convert.ToTxtBDD(rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.Bourses)))
        sql &= "     WHEN " & CStr(VELRELIA.Global.ELRETRASaisieMultiple.Aides) & " THEN " & VELRELIA.Conversion.Convert.ToTxtBDD(rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.Aides)))
        sql &= "     WHEN " & CStr(VELRELIA.Global.ELRETRASaisieMultiple.InformationsDuFoyer) & " THEN " & VELRELIA.Conversion.Convert.ToTxtBDD(rmELRETRASaisieMultiple.GetString(CStr(VELRELIA.Global.ELRETRASaisieMultiple.InformationsDuFoyer)))
        sql &= "   END::text AS Type_Lib, "
        sql &= "   SaisieMultipleHisto_LstCreance, SaisieMultipleHisto_Param, "
        sql &= "   0::integer AS NbCreances, SaisieMultipleHisto_Lib "
        sql &= " FROM ELRETRA_SaisieMultipleHisto "
        ' The date range is half-open: rows from DateDebut inclusive up to, but not including, the
        ' day after DateFin. If DateFin is the 15th, rows from any time on the 15th match because
        ' the bound is the 16th.
        sql &= " WHERE SaisieMultipleHisto_Date >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateDebut.ToShortDateString)
        sql &= vbTab & "AND SaisieMultipleHisto_Date < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1).ToShortDateString)
        ' The period filter applies only to a positive period id, so a missing or non-positive
        ' value returns every period.
        If cboHistoPeriode.Value IsNot Nothing AndAlso cboHistoPeriode.Value > 0 Then
            sql &= " AND Periode_Id = " & cboHistoPeriode.Value
        End If
        ' The "all types" entry has code -1, so the type condition is added only for codes 0 and
        ' above.
        If cboHistoType.Value IsNot Nothing AndAlso cboHistoType.Value >= 0 Then
            sql &= " AND SaisieMultipleHisto_Type = " & cboHistoType.Value
        End If
        sql &= " ORDER BY SaisieMultipleHisto_Date "

        grdHisto.BeginUpdate()
        ' ModifGridHisto runs inside the same BeginUpdate/EndUpdate pair, so the raw rows are
        ' never painted before their formatting and filtering.
        grdHisto.RempliGrid(sql, True, False, False, False)
        ModifGridHisto()
        grdHisto.EndUpdate()

        ' The normal cursor is restored only after the grid has been filled and formatted.
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Formats the history grid and derives per-row values after each load.
    ''' </summary>
    Private Sub ModifGridHisto()

        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHisto.Bands(0)
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim i As Integer

        For Each column In band.Columns
            ' Each header caption is read from rmLibelle with the key form name, dot, column key.
            ' For example, the date column uses Name & ".SaisieMultipleHisto_Date".
            column.Header.Caption = rmLibelle.GetString(Name & "." & column.Key)
        Next

        ' These columns stay in the grid because the row loop below reads
        ' SaisieMultipleHisto_LstCreance, but they are hidden from the user.
        band.Columns("SaisieMultipleHisto_Id").Hidden = True
        band.Columns("SaisieMultipleHisto_Type").Hidden = True
        band.Columns("SaisieMultipleHisto_LstCreance").Hidden = True
        band.Columns("SaisieMultipleHisto_Param").Hidden = True

        ' Periode_Id displays through the value list returned by ListPeriode instead of the raw
        ' id.
        band.Columns("Periode_Id").ValueList = ListPeriode()
        band.Columns("Periode_Id").Style = CType(6, Infragistics.Win.UltraWinGrid.ColumnStyle)
        band.Columns("Periode_Id").ButtonDisplayStyle = CType(2, Infragistics.Win.UltraWinGrid.ButtonDisplayStyle)

        band.Columns("NbCreances").Style = CType(33, Infragistics.Win.UltraWinGrid.ColumnStyle)
        band.Columns("NbCreances").CellAppearance.TextHAlign = CType(3, Infragistics.Win.HAlign)

        band.Columns("SaisieMultipleHisto_Date").Width = 89
        band.Columns("Periode_Id").Width = 180
        band.Columns("Type_Lib").Width = 120
        band.Columns("NbCreances").Width = 70
        band.Columns("SaisieMultipleHisto_Lib").Width = 150

        grdHisto.AutoFitStyle = CType(2, Infragistics.Win.UltraWinGrid.AutoFitStyle)

        ' The loop walks from the last row down to 0 because row.Delete below removes rows and
        ' would otherwise shift the indices still to be visited.
        For i = grdHisto.Rows.Count - 1 To 0 Step -1
            row = grdHisto.Rows(i)

            ' The count is the number of comma-separated pieces. For example, "4,7,9" gives 3,
            ' while an empty list still gives 1, because Split returns one element.
            row.Cells("NbCreances").Value = row.Cells("SaisieMultipleHisto_LstCreance").Text.Split(CChar(",")).Length

            ' The stored id list is classified by IsSaisieMultipleSurEtabNonAutorises. Normal
            ' keeps the default colour, Supprime greys the row, SupprimesTout deletes it from the
            ' grid with no prompt, and any other value leaves the row untouched.
            Select Case IsSaisieMultipleSurEtabNonAutorises(CStr(row.Cells("SaisieMultipleHisto_LstCreance").Value))
                Case Etats_Creances.Normal
                    row.Appearance.ForeColor = Nothing
                Case Etats_Creances.Supprime
                    row.Appearance.ForeColor = Color.Gray
                Case Etats_Creances.SupprimesTout
                    row.Delete(False)
                Case Else
            End Select
        Next

        ' UpdateData commits the NbCreances values written into the cells to the grid's data
        ' source.
        grdHisto.UpdateData()

    End Sub

    ''' <summary>
    ''' The param string is split on the "¤" separator into tabItems, and then branched on the entry
    ''' type.
    ''' </summary>
    Private Sub Traduire_Param(ByVal type As VELRELIA.Global.ELRETRASaisieMultiple, ByVal param As String)

        Dim tabItems() As String = param.Split(CChar("¤"))

        Select Case type
            Case VELRELIA.Global.ELRETRASaisieMultiple.RemisesDOrdre
            Case VELRELIA.Global.ELRETRASaisieMultiple.Encaissements
            Case VELRELIA.Global.ELRETRASaisieMultiple.ReaffectationsDAvance
            Case VELRELIA.Global.ELRETRASaisieMultiple.Bourses
            Case VELRELIA.Global.ELRETRASaisieMultiple.Aides
            Case VELRELIA.Global.ELRETRASaisieMultiple.InformationsDuFoyer
        End Select

    End Sub

#End Region

End Class
