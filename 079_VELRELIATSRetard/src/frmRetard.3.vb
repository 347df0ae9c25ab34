' Runs the tabs of a lateness screen: a history search, a printed list, weekly grids,
' configurations and lateness reasons. Each tab loads only when first selected: ChargeTabRetard
' sets the tab's Tag to True and calls that tab's loader, and ResetTab clears every flag after a
' save or delete so the other tabs reload when next visited. On the history tab, any change to a
' criterion clears the grid, and the Apply button then builds and runs the SQL query. The grid,
' configuration and reason tabs share one Add/Modify/Delete/Validate/Cancel flow that sets the
' grid's edit mode and calls ModeControlRetard to lock or unlock the form. Printing writes a
' DataSet to an XML file named after the report number, and the frmCrystal form then prints it.
Imports VELRELIA.Global
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources

Partial Public Class frmRetard
    Inherits Forms.FormTS

#Region " Déclarations des variables "

#End Region

#Region " Composants Windows "


#End Region

#Region " Ajout VELRELIA : Gestion des onglets "

    ''' <summary>
    ''' The tab's Tag is used as a loaded flag: Nothing (never visited) or False (cleared by
    ''' ResetTab) triggers a load, and True leaves the tab as it is.
    ''' </summary>
    Private Sub tabRetard_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabRetard.SelectedTabChanged
        If tabRetard.SelectedTab.Tag Is Nothing Or tabRetard.SelectedTab.Tag = False Then
            ChargeTabRetard()
        End If
    End Sub

    ''' <summary>
    ''' The Tag is set to True before the loader runs, so the tab counts as loaded even if its
    ''' loader stops partway. A key that matches no case is still flagged, and
    ''' ModeControlRetard(False) still returns the form to its non-editing state.
    ''' </summary>
    Private Sub ChargeTabRetard()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        tabRetard.SelectedTab.Tag = True
        Select Case tabRetard.SelectedTab.Key
            Case "Historique" : ChargeTabPageHistorique()
            Case "Edition" : ChargeTabPageEdition()
            Case "Grille" : ChargeTabPageGrille()
            Case "Configuration" : ChargeTabPageConfiguration()
            Case "Motif" : ChargeTabPageMotif()
        End Select
        ModeControlRetard(False)
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Detecte)
    End Sub

    ''' <summary>
    ''' Flags every tab as not loaded, then re-flags the current one so it is not reloaded. The
    ''' other tabs run their loaders again through ChargeTabRetard when next selected, so they show
    ''' the rows just saved or deleted.
    ''' </summary>
    Private Sub ResetTab()
        For Each itab As Infragistics.Win.UltraWinTabControl.UltraTab In tabRetard.Tabs
            itab.Tag = False
        Next
        tabRetard.SelectedTab.Tag = True
    End Sub


    ' ------------------------
    ' ----- ONGLET HISTORIQUE
    ' ------------------------

    Private Sub ChargeTabPageHistorique()

        ' Gestion des Droits
        Autorisation.AccesTab(Droit.RETARD_CONSULTER, tabRetard.Tabs("Historique"))

        ' The history period is reset to the current year each time the tab is loaded.
        tsPeriodeHisto.InitPeriode(ControlsLook.TS_Periode.InitDate.AnneeCourante)

        ' Type "0" adds no extra condition in SelectHistoRetard, "1" keeps unacknowledged rows,
        ' and "2" keeps hosts with at least cptNbRetardHisto delays, which defaults to 2.
        optTypeHisto.Value = "0"
        cptNbRetardHisto.Value = 2
        filterHistorique.Appli = Appli.Hote
        ' The filter and the saved control values share file 5412 in FilterDir. ReadSelect
        ' restores the saved selections onto tabPageHisto.
        filterHistorique.Fichier = VELRELIA.Global.Variables.FilterDir & "\" & 5412
        Dim xml As New Edition.XMLEdit(VELRELIA.Global.Variables.FilterDir & "\" & 5412)
        xml.ReadSelect(tabPageHisto)

    End Sub

    ''' <summary>
    ''' Every history criterion clears the grid instead of querying. Clearing raises Cleared, which
    ''' shows the Apply button again, so the query runs only on Apply.
    ''' </summary>
    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        InitGridHisto()
    End Sub

    Private Sub filterHistorique_SelectChanged() Handles filterHistorique.SelectChanged
        InitGridHisto()
    End Sub

    Private Sub optTypeHisto_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTypeHisto.ValueChanged
        InitGridHisto()
        ' The minimum count is only editable for type "2", the only case where SelectHistoRetard
        ' uses it.
        cptNbRetardHisto.Enabled = (optTypeHisto.Value = "2")
    End Sub

    Private Sub cptNbRetardHisto_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cptNbRetardHisto.ValueChanged
        InitGridHisto()
    End Sub

    ''' <summary>
    ''' Apply hides itself once the grid is filled. grdHistoRetard_Cleared shows it again when a
    ''' criterion changes.
    ''' </summary>
    Private Sub cmdHistoAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        SelectHistoRetard()
        cmdHistoAppliquer.Visible = False
    End Sub

    Private Sub grdHistoRetard_Cleared() Handles grdHistoRetard.Cleared
        cmdHistoAppliquer.Visible = True
    End Sub

    ''' <summary>
    ''' The upper bound is DateFin plus one day, compared with "&lt;". If DateFin is day D at
    ''' midnight, rows at any time on D are kept and rows from D+1 are not. The lower bound is
    ''' inclusive.
    ''' </summary>
    Private Sub SelectHistoRetard()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        Dim requete As String
        requete = "SELECT RTD_Retard.Retard_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, RTD_Retard.Retard_Date_Heure, RTD_Retard.Retard_Manuel, RTD_Retard.Retard_Acquitte, RTD_Retard.Retard_Lettre, RTD_Retard.Retard_Sms, RTD_Retard.RetardMotif_Lib "
        requete &= "FROM RTD_Retard "
        requete &= "   INNER JOIN TSF_Hote ON RTD_Retard.Hote_Id = TSF_Hote.Hote_Id "
        requete &= " WHERE RTD_Retard.Retard_Date_Heure >= " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateDebut) & " "
        requete &= "   AND RTD_Retard.Retard_Date_Heure < " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1)) & " "

        If optTypeHisto.Value = "1" Then ' Non acquittés
            requete &= "AND Retard_Acquitte IS Null "
        ElseIf optTypeHisto.Value = "2" Then ' Nombre minimum de retard sur la période
            ' The subquery counts each host's rows within the same period bounds, and HAVING keeps
            ' hosts whose count reaches cptNbRetardHisto. With 2, a host with one delay in the
            ' period is dropped, and a host with three is kept with all three rows listed.
            requete &= "AND RTD_Retard.Hote_Id IN ("
            requete &= "SELECT Hote_Id "
            requete &= "FROM RTD_Retard "
            requete &= "WHERE RTD_Retard.Retard_Date_Heure >= " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateDebut) & " "
            requete &= "AND RTD_Retard.Retard_Date_Heure < " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1)) & " "
            requete &= "GROUP BY Hote_Id "
            requete &= "HAVING COUNT(Hote_Id) >= " & cptNbRetardHisto.Value & ") "
        End If

        ' Filtre
        If filterHistorique.Checked Then
            ' The filter's WHERE text is appended exactly as returned, right after the previous
            ' condition. It must therefore carry its own leading AND and spacing, as the Else
            ' branch does. When the filter is checked, it replaces the establishment restriction.
            requete &= filterHistorique.WhereValue
        Else
            requete &= " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ") "
        End If
        requete &= "ORDER BY RTD_Retard.Retard_Date_Heure "

        ' RempliGrid rebuilds the band from the query result, so ModifGridRetard must run after it
        ' to find the named columns. BeginUpdate and EndUpdate hold repainting until both steps
        ' are done.
        grdHistoRetard.BeginUpdate()
        grdHistoRetard.RempliGrid(requete, True, False, False, False)
        ModifGridRetard()
        grdHistoRetard.EndUpdate()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Detecte)
    End Sub

    ''' <summary>
    ''' Each caption comes from rmLibelle under the key form name, a dot, then the column key, for
    ''' example frmRetard.Retard_Lettre. The column keys are the aliases-free names selected in
    ''' SelectHistoRetard, so renaming a selected column needs a matching resource entry.
    ''' </summary>
    Private Sub ModifGridRetard()

        Dim band As UltraGridBand = grdHistoRetard.Bands(0)
        For Each col As UltraGridColumn In band.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next
        band.Columns("Retard_Id").Hidden = True
        band.Columns("Retard_Sms").Hidden = True

        ' The three date columns get the same calendar dropdown, mask and width. IncludeLiterals
        ' keeps the mask separators both in the edited value and on screen.
        band.Columns("Retard_Date_Heure").Style = ColumnStyle.DropDownCalendar
        band.Columns("Retard_Date_Heure").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnRowActivate
        band.Columns("Retard_Date_Heure").MaskInput = "dd/mm/yy hh:mm"
        band.Columns("Retard_Date_Heure").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("Retard_Date_Heure").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        band.Columns("Retard_Acquitte").Style = ColumnStyle.DropDownCalendar
        band.Columns("Retard_Acquitte").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnRowActivate
        band.Columns("Retard_Acquitte").MaskInput = "dd/mm/yy hh:mm"
        band.Columns("Retard_Acquitte").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("Retard_Acquitte").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        band.Columns("Retard_Lettre").Style = ColumnStyle.DropDownCalendar
        band.Columns("Retard_Lettre").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnRowActivate
        band.Columns("Retard_Lettre").MaskInput = "dd/mm/yy hh:mm"
        band.Columns("Retard_Lettre").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("Retard_Lettre").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        band.Columns("Retard_Date_Heure").Width = 116
        band.Columns("Retard_Acquitte").Width = 116
        band.Columns("Retard_Lettre").Width = 116

        ' Auto-fit is set after the widths, so columns are resized to fill the grid width.
        grdHistoRetard.AutoFitStyle = AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' Clearing raises grdHistoRetard.Cleared, which brings back the Apply button.
    ''' </summary>
    Private Sub InitGridHisto()
        grdHistoRetard.Clear()
    End Sub


    ' -------------------------
    ' ----- ONGLET EDITION
    ' -------------------------

    Private Sub ChargeTabPageEdition()
        ' Gestion des Droits
        Autorisation.AccesTab(Droit.RETARD_EDITION, tabRetard.Tabs("Edition"))
        ' The sort list is built before the filter restores saved selections, so a saved sort
        ' value can match one of its items. The period defaults to the current month.
        InitTri()
        tsPeriodeEdition.InitPeriode(ControlsLook.TS_Periode.InitDate.Mois)
        cboEditionImprimante.Charger()
        InitFilter()
    End Sub

    Private Sub InitFilter()
        ' File 5410 is shared by filterRetard, by the ReadSelect here and by the WriteSelect in
        ' cmdEditionImprimer_Click. Choices saved on print are therefore restored the next time
        ' this tab loads.
        filterRetard.Fichier = VELRELIA.Global.Variables.FilterDir & "\" & 5410
        Dim xml As New VELRELIA.Edition.XMLEdit(VELRELIA.Global.Variables.FilterDir & "\" & 5410)
        xml.ReadSelect(tabPageEdition)
    End Sub

    Private Sub InitTri()
        ' Entries are keyed by Tri values, with labels read from the Tri resource set, and are
        ' preceded by a blank entry keyed -1.
        Dim lstTri As New ValueList
        Dim rmTri As New ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)
        lstTri.ValueListItems.Add(-1, " ")
        lstTri.ValueListItems.Add(Tri.DateHeure, rmTri.GetString(Tri.DateHeure))
        lstTri.ValueListItems.Add(Tri.HoteNomPre, rmTri.GetString(Tri.HoteNomPre))
        lstTri.ValueListItems.Add(Tri.EtabNom, rmTri.GetString(Tri.EtabNom))
        triRetard.ValueList = lstTri
    End Sub

    Private Sub cmdEditionImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditionImprimer.Click
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        Dim monDataSet As DataSet

        Dim filter As New Edition.XMLEdit(VELRELIA.Global.Variables.FilterDir & "\" & 5410)
        ' The current selections are saved to file 5410 before the report is built.
        filter.WriteSelect(tabPageEdition, False)

        ' Initialisation des variables d'impression
        Dim iValEtat As Integer
        Dim triSelect As ControlsLook.TS_ComboTri = Nothing
        Dim DefaultDir As String = VELRELIA.Global.Variables.EditionDir & "\"
        Dim msTitre As String = String.Empty
        Dim msCritere As String = String.Empty

        monDataSet = Nothing
        ' Only the "Retard" choice sets the data, report number, sort and title. Any other value
        ' leaves monDataSet as Nothing, which ends in the no-data message.
        Select Case optEdition.Value.ToString
            Case "Retard"
                monDataSet = EditionRetard()
                triSelect = triRetard
                ' Report 5413 also names the data file written below: EditionDir\5413.xml.
                iValEtat = 5413
                msCritere = filterRetard.WhereValueToText()
                msTitre = "LISTE DES RETARDS "
                ' Any other cboAcquitte value leaves the title without the acknowledged or
                ' unacknowledged qualifier.
                Select Case cboAcquitte.Value
                    Case "Acquitte" : msTitre &= "ACQUITTES "
                    Case "NonAcquitte" : msTitre &= "NON ACQUITTES "
                End Select
        End Select

        ' The two dates are compared as short date strings, so their time parts are ignored. A
        ' single day gives "Journée du" with that date, and otherwise the title shows both ends of
        ' the period.
        If tsPeriodeEdition.DateDebut.ToShortDateString = tsPeriodeEdition.DateFin.ToShortDateString Then
            msTitre &= vbCrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(tsPeriodeEdition.DateDebut, True)
        Else
            msTitre &= vbCrLf & "Période du " & tsPeriodeEdition.DateDebut.ToShortDateString & " au " & tsPeriodeEdition.DateFin.ToShortDateString
        End If

        ' Récupération du chemin du fichier d'xml des états
        DefaultDir &= iValEtat.ToString & ".xml"

        ' A missing DataSet or an empty first table shows the no-data message, and no file is
        ' written.
        If monDataSet Is Nothing OrElse monDataSet.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim oFrm As Crystal.frmCrystal
            Try
                ' The previous file is removed and rewritten with its schema, so the report reads
                ' this run's rows together with their column types.
                If System.IO.File.Exists(DefaultDir) Then
                    System.IO.File.Delete(DefaultDir)
                End If
                monDataSet.WriteXml(DefaultDir, XmlWriteMode.WriteSchema)
                oFrm = New Crystal.frmCrystal(cboEditionImprimante.PrinterName)
                ' The sort is passed only when a sort combo was chosen and it holds a value.
                ' Otherwise the overload without a sort is used.
                If triSelect Is Nothing OrElse triSelect.DataValue Is Nothing Then
                    oFrm.PrintEtat(iValEtat, 1, msTitre, msCritere)
                Else
                    oFrm.PrintEtat(iValEtat, 1, msTitre, msCritere, CType(triSelect.DataValue, Tri))
                End If
                oFrm.ShowDialog()
                oFrm.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Detecte)
    End Sub


    ' -------------------------
    ' ----- ONGLET GRILLE
    ' -------------------------

    Private Sub grdGrille_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdGrille.AfterRowCollapsed
        ' Collapsing hides the detail tab and calls RecupGrille(e.Row) to copy the detail values
        ' back into the row. The row's spacing is then reset to iRowSpace.
        tabGrille.Visible = False
        tabGrille.SendToBack()
        RecupGrille(e.Row)
        e.Row.RowSpacingAfter = iRowSpace
    End Sub

    Private Sub grdGrille_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grdGrille.BeforeRowExpanded
        ' The expanding row is made active first, so handlers that work on ActiveRow, such as
        ' cmdSaisieRapide_Click, act on the row whose detail AfficheGrille shows.
        grdGrille.ActiveRow = e.Row
        AfficheGrille(e.Row)
    End Sub

    Private Sub BoutonsGrille_AjouterClick() Handles BoutonsGrille.AjouterClick
        ' AddNew adds the row at the end, which is why focus goes to Grille_Lib of the last row.
        ' ExitEditMode runs first so that no cell starts out in edit mode.
        grdGrille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout
        ModeControlRetard(True)
        grdGrille.Bands(0).AddNew()
        grdGrille.PerformAction(UltraGridAction.ExitEditMode, False, False)
        grdGrille.CellFocus(grdGrille.Rows.Count - 1, "Grille_Lib")
    End Sub

    Private Sub BoutonsGrille_ModifierClick() Handles BoutonsGrille.ModifierClick
        grdGrille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification
        ModeControlRetard(True)
        grdGrille.PerformAction(UltraGridAction.ExitEditMode, False, False)
    End Sub

    Private Sub BoutonsGrille_SupprimerClick() Handles BoutonsGrille.SupprimerClick
        ' Deleting needs a selected row and a confirmation. ResetTab then makes the other tabs
        ' reload.
        If grdGrille.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprGrille"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteGrille()
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectGrille"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsGrille_ValiderClick() Handles BoutonsGrille.ValiderClick
        ' The row is collapsed before saving, so AfterRowCollapsed copies the detail values into
        ' it through RecupGrille first. The choice between insert and update follows
        ' BoutonsGrille.ModeEdit. Invalid input sets Cancel, which keeps the form in edit mode.
        If IsSaisieValideGrille() Then
            grdGrille.CollapseRow()
            If BoutonsGrille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout Then
                InsertGrille()
            ElseIf BoutonsGrille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification Then
                UpdateGrille()
            End If
            grdGrille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
            ModeControlRetard(False)
            ResetTab()
        Else
            BoutonsGrille.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Cancel reloads the list from SelectListeGrille, dropping any unsaved added or edited row.
    ''' </summary>
    Private Sub BoutonsGrille_AnnulerClick() Handles BoutonsGrille.AnnulerClick
        grdGrille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        ModeControlRetard(False)
        SelectListeGrille()
    End Sub

    ''' <summary>
    ''' On OK, the seven day values from the quick-entry dialog are written into the active row, and
    ''' AffectGrille applies them to the row. An active row is required, which expanding a row
    ''' provides.
    ''' </summary>
    Private Sub cmdSaisieRapide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaisieRapide.Click
        Dim frm As New frmSaisieRapide
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            grdGrille.ActiveRow.Cells("Grille_Lun").Value = frm.ValeurLun
            grdGrille.ActiveRow.Cells("Grille_Mar").Value = frm.ValeurMar
            grdGrille.ActiveRow.Cells("Grille_Mer").Value = frm.ValeurMer
            grdGrille.ActiveRow.Cells("Grille_Jeu").Value = frm.ValeurJeu
            grdGrille.ActiveRow.Cells("Grille_Ven").Value = frm.ValeurVen
            grdGrille.ActiveRow.Cells("Grille_Sam").Value = frm.ValeurSam
            grdGrille.ActiveRow.Cells("Grille_Dim").Value = frm.ValeurDim
            AffectGrille(grdGrille.ActiveRow)
        End If
    End Sub


    ' -------------------------
    ' ----- ONGLET CONFIGURATION
    ' -------------------------

    Private Sub BoutonsConfig_AjouterClick() Handles BoutonsConfig.AjouterClick
        ' The new row is last, so focus goes to its Config_Message_Prof cell.
        grdConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout
        ModeControlRetard(True)
        grdConfig.Bands(0).AddNew()
        grdConfig.CellFocus(grdConfig.Rows.Count - 1, "Config_Message_Prof")
    End Sub

    Private Sub BoutonsConfig_ModifierClick() Handles BoutonsConfig.ModifierClick
        grdConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification
        ModeControlRetard(True)
    End Sub

    Private Sub BoutonsConfig_SupprimerClick() Handles BoutonsConfig.SupprimerClick
        If grdConfig.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprConfig"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteConfig()
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConfig"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the grid tab, nothing is collapsed here, and the row is saved straight from the grid.
    ''' </summary>
    Private Sub BoutonsConfig_ValiderClick() Handles BoutonsConfig.ValiderClick
        If IsSaisieValideConfig() Then
            If BoutonsConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout Then
                InsertConfig()
            ElseIf BoutonsConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification Then
                UpdateConfig()
            End If
            grdConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
            ModeControlRetard(False)
            ResetTab()
        Else
            BoutonsConfig.Cancel = True
        End If
    End Sub

    Private Sub BoutonsConfig_AnnulerClick() Handles BoutonsConfig.AnnulerClick
        grdConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        ModeControlRetard(False)
        SelectListeConfig()
    End Sub

    ''' <summary>
    ''' Needs the HOTE_GERER right, checked against this button, and a selected configuration. The
    ''' host picker is opened with its blocked, hidden and deleted filters turned off.
    ''' </summary>
    Private Sub cmdAppliquerConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquerConfig.Click
        Dim bAutorise As Boolean
        bAutorise = Autorisation.AccesControl(Droit.HOTE_GERER, cmdAppliquerConfig, True)
        If Not bAutorise Then
            Exit Sub
        End If
        If grdConfig.Selected.Rows.Count > 0 Then
            Dim frmHote As New Forms.frmHoteSelect
            frmHote.FiltreFicheBloque = False
            frmHote.FiltreFicheCache = False
            frmHote.FiltreFicheSupprime = False
            ' Valeur holds the picked host ids and is inserted as is into the IN list below. A
            ' cancelled dialog or a blank value skips the update.
            If frmHote.ShowDialog() = DialogResult.OK AndAlso frmHote.Valeur.Trim <> "" Then
                ' The warning defaults to No, and answering No leaves before the database is
                ' opened.
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAppliquerConfig"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Sub
                End If

                Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
                If Not BDD.Open Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                Dim requete As String
                requete = "UPDATE TSF_HoteProfil "
                requete &= "SET "
                ' Only the first selected configuration row is applied, whatever the number of
                ' rows selected.
                requete &= "Config_Id = " & grdConfig.Selected.Rows(0).Cells("Config_Id").Value & " "
                requete &= "WHERE Hote_Id IN (" & frmHote.Valeur & ") "

                ' The connection is closed only when the update succeeds. A failed update reports
                ' its error, then execution continues past the close.
                If Not BDD.ExecuteUpdate(requete, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Detecte)
            End If
            ' The picker is disposed here when the dialog was cancelled or the update finished.
            frmHote.Dispose()
            frmHote = Nothing
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConfig"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub


    ' -------------------------
    ' ----- ONGLET MOTIF
    ' -------------------------

    Private Sub BoutonsRetardMotif_AjouterClick() Handles BoutonsRetardMotif.AjouterClick
        ' The new reason row is last, so focus goes to its RetardMotif_Code cell.
        grdRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout
        ModeControlRetard(True)
        grdRetardMotif.Bands(0).AddNew()
        grdRetardMotif.CellFocus(grdRetardMotif.Rows.Count - 1, "RetardMotif_Code")
    End Sub

    Private Sub BoutonsRetardMotif_ModifierClick() Handles BoutonsRetardMotif.ModifierClick
        grdRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification
        ModeControlRetard(True)
    End Sub

    Private Sub BoutonsRetardMotif_SupprimerClick() Handles BoutonsRetardMotif.SupprimerClick
        ' Deleting a reason needs a selected row and a confirmation, and ResetTab then makes the
        ' other tabs reload.
        If grdRetardMotif.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprRetardMotif"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteRetardMotif()
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectRetardMotif"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsRetardMotif_ValiderClick() Handles BoutonsRetardMotif.ValiderClick
        ' Follows the same flow as the configuration tab: check the input, then insert or update
        ' according to BoutonsRetardMotif.ModeEdit. Invalid input sets Cancel so editing
        ' continues.
        If IsSaisieValideMotif() Then
            If BoutonsRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout Then
                InsertRetardMotif()
            ElseIf BoutonsRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification Then
                UpdateRetardMotif()
            End If
            grdRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
            ModeControlRetard(False)
            ResetTab()
        Else
            BoutonsRetardMotif.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Cancel reloads the reasons from SelectListeRetardMotif, discarding unsaved rows.
    ''' </summary>
    Private Sub BoutonsRetardMotif_AnnulerClick() Handles BoutonsRetardMotif.AnnulerClick
        grdRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        ModeControlRetard(False)
        SelectListeRetardMotif()
    End Sub


#End Region

End Class
