Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmPlageHoraire
    Inherits VELRELIA.Forms.FormTS

#Region " Onglets "
    ''' <summary>
    ''' Charge l'onglet sélectionné ; son Tag True le marque chargé, ResetTab remet les autres à False.
    ''' </summary>
    Private Sub ChargeTabDroitResto()
        tabDroitResto.SelectedTab.Tag = True
        Select Case tabDroitResto.SelectedTab.Key
            Case "Qualite"
                ChargeTabPageQualite()
            Case "Self"
                ChargeTabPageSelf()
            Case "Cafet"
                ChargeTabPageCafet()
            Case "RecapPlageHoraire"
                ChargeTabPageRecapPlageHoraire()
        End Select
    End Sub

    Private Sub ResetTab()
        For Each _Tab As UltraTab In tabDroitResto.Tabs
            _Tab.Tag = False
        Next
        tabDroitResto.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' En saisie, seul l'onglet sélectionné reste accessible ; les semaines et les boutons
    ''' d'application ne se modifient qu'en saisie d'une grille.
    ''' </summary>
    Private Sub ModeControlDroitResto(ByVal Saisie As Boolean)
        For Each _Tab As UltraTab In tabDroitResto.Tabs
            _Tab.Enabled = _Tab.Selected OrElse Not Saisie
        Next
        cmdAppliquerGrilleSelf.Enabled = Not Saisie
        cmdAppliquerGrilleCafet.Enabled = Not Saisie
        cmdPropagerQualite.Enabled = Not Saisie
        cmdVisualiserGrilleSelf.Enabled = Not Saisie
        grpSemaine.Enabled = Saisie
        cmdTouteSemaineSelf.Enabled = Saisie
        GrilleSemaineSelf.Enabled = Saisie
        ModeControlCafet(Saisie)
        ModeSaisie = Saisie
    End Sub

    ''' <summary>
    ''' Les jours de la grille cafétéria ne se choisissent qu'en saisie.
    ''' </summary>
    Private Sub ModeControlCafet(ByVal Saisie As Boolean)
        optCafetLun.Enabled = Saisie
        optCafetMar.Enabled = Saisie
        optCafetMer.Enabled = Saisie
        optCafetJeu.Enabled = Saisie
        optCafetVen.Enabled = Saisie
        optCafetSam.Enabled = Saisie
        optCafetDim.Enabled = Saisie
        cmdTouteSemaineCafet.Enabled = Saisie
    End Sub
#End Region

#Region " Qualité (régimes) "
    Private Sub ChargeTabPageQualite()
        Dim ds As New DataSet
        BoutonsRegime.AccesBoutons(Droit.Self_PlageHoraire)
        BoutonsRegime.ModeEdit = ControlsLook.ModeEdit.Browse

        ListMode = Liste.ListeMode()
        ' Droits d'accès du self et de la cafétéria proposés pour chaque régime
        If BDD.ExecuteSelectParam("SELECT DroitResto_Id, DroitResto_Lib, DroitResto_Borne, DroitResto_En_Service FROM TSF_DroitResto WHERE Appli_Id = @p0 ORDER BY DroitResto_Lib", "Self", ds, 1) Then
            uddSelf.DataSource = ds.Tables("Self")
            ModifComboDroitResto([Global].Appli.TS_Self)
        End If
        If BDD.ExecuteSelectParam("SELECT DroitResto_Id, DroitResto_Lib, DroitResto_Borne, DroitResto_En_Service FROM TSF_DroitResto WHERE Appli_Id = @p0 ORDER BY DroitResto_Lib", "Cafet", ds, 3) Then
            uddCafet.DataSource = ds.Tables("Cafet")
            ModifComboDroitResto([Global].Appli.TS_Cafet)
        End If
        If BDD.ExecuteSelectParam("SELECT Tarif_Id, Tarif_Lib FROM TSC_Tarif WHERE Appli_Id = @p0 ORDER BY Tarif_Lib", "Tarif", ds, CInt([Global].Appli.Self)) Then
            uddTarif.DataSource = ds.Tables("Tarif")
            uddTarif.ValueMember = "Tarif_Id"
            uddTarif.DisplayMember = "Tarif_Lib"
            uddTarif.DisplayLayout.Bands(0).Columns("Tarif_Id").Hidden = True
        End If

        SelectListeRegime()
        ModeControlDroitResto(False)
    End Sub

    ''' <summary>
    ''' Les régimes, avec le droit d'accès par défaut de chaque application (TSF_RegimeDroitResto).
    ''' </summary>
    Private Sub SelectListeRegime()
        Dim sql As String
        Cursor.Current = Affichage.Curseur(Curseurs.Attente)
        sql = "SELECT r.Regime_Id, r.Regime_Num, r.Regime_Lib, r.Regime_Defaut_Mode, r.Regime_Defaut_Tarif_Self, "
        sql &= " (SELECT rd.DroitResto_Id FROM TSF_RegimeDroitResto rd INNER JOIN TSF_DroitResto d ON rd.DroitResto_Id = d.DroitResto_Id "
        sql &= "   WHERE rd.Regime_Id = r.Regime_Id AND d.Appli_Id = 1 LIMIT 1) AS Appli_Self, "
        sql &= " (SELECT rd.DroitResto_Id FROM TSF_RegimeDroitResto rd INNER JOIN TSF_DroitResto d ON rd.DroitResto_Id = d.DroitResto_Id "
        sql &= "   WHERE rd.Regime_Id = r.Regime_Id AND d.Appli_Id = 3 LIMIT 1) AS Appli_Cafet, "
        sql &= " False AS Bloque "
        sql &= " FROM TSF_Regime r "
        sql &= " ORDER BY r.Regime_Num, r.Regime_Lib "
        grdRegime.BeginUpdate()
        grdRegime.RempliGrid(sql, True, False, False, False)
        ModifGridRegime()
        grdRegime.EndUpdate()
        Cursor.Current = Affichage.Curseur(Curseurs.Normal)
    End Sub

    Private Sub BoutonsRegime_AjouterClick() Handles BoutonsRegime.AjouterClick
        If Not IsModifRegimeAutorise() Then
            BoutonsRegime.Cancel = True
            Exit Sub
        End If
        grdRegime.ModeEdit = ModeEdit.Ajouter
        ModeControlDroitResto(True)
        grdRegime.Bands(0).AddNew()
        grdRegime.CellFocus(grdRegime.Rows.Count - 1, "Regime_Lib")
    End Sub

    Private Sub BoutonsRegime_ModifierClick() Handles BoutonsRegime.ModifierClick
        If Not IsModifRegimeAutorise() Then
            BoutonsRegime.Cancel = True
            Exit Sub
        End If
        grdRegime.ModeEdit = ModeEdit.Modifier
        ModeControlDroitResto(True)
    End Sub

    Private Sub BoutonsRegime_SupprimerClick() Handles BoutonsRegime.SupprimerClick
        If grdRegime.Selected.Rows.Count > 0 Then
            If IsSupprimableRegime() Then
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprRegime"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    DeleteRegime()
                    ResetTab()
                End If
            Else
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNonSupprRegime"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectRegime"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BoutonsRegime_ValiderClick() Handles BoutonsRegime.ValiderClick
        If IsSaisieValideRegime() Then
            If BoutonsRegime.ModeEdit = ModeEdit.Ajouter Then
                InsertRegime()
            ElseIf BoutonsRegime.ModeEdit = ModeEdit.Modifier Then
                UpdateRegime()
            End If
            grdRegime.ModeEdit = ModeEdit.None
            ModeControlDroitResto(False)
            ' Les hôtes affichés dans le récapitulatif suivent les droits de leur régime
            ResetTab()
        Else
            BoutonsRegime.Cancel = True
        End If
    End Sub

    Private Sub BoutonsRegime_AnnulerClick() Handles BoutonsRegime.AnnulerClick
        grdRegime.ModeEdit = ModeEdit.None
        ModeControlDroitResto(False)
        SelectListeRegime()
    End Sub

    ''' <summary>
    ''' Ouvre le détail par jour et heure de la grille self du régime actif.
    ''' </summary>
    Private Sub cmdVisualiserGrilleSelf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVisualiserGrilleSelf.Click
        If grdRegime.ActiveRow Is Nothing OrElse IsDBNull(grdRegime.ActiveRow.Cells("Appli_Self").Value) OrElse grdRegime.ActiveRow.Cells("Appli_Self").Value Is Nothing Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectPlage"), Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        Dim frm As New frmPlageHoraireGrilleSelf(CStr(grdRegime.ActiveRow.Cells("Appli_Self").Value))
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Donne le régime actif aux hôtes choisis.
    ''' </summary>
    Private Sub cmdPropagerQualite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropagerQualite.Click
        If grdRegime.ActiveRow Is Nothing OrElse IsDBNull(grdRegime.ActiveRow.Cells("Regime_Id").Value) Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectRegime"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim frmSelect As New VELRELIA.Forms.frmHoteSelect
        frmSelect.FiltreFicheBloque = False
        frmSelect.FiltreFicheCache = False
        frmSelect.FiltreFicheSupprime = False
        If frmSelect.ShowDialog = DialogResult.OK AndAlso frmSelect.Valeur.Trim <> "" Then
            Dim lstHotes As New List(Of Integer)
            Dim lHoteId As Integer
            For Each s As String In frmSelect.Valeur.Split(","c)
                If Integer.TryParse(s.Trim, lHoteId) Then lstHotes.Add(lHoteId)
            Next
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxPropagerQualite").Replace("[NBHOTES]", lstHotes.Count.ToString), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Cursor.Current = Affichage.Curseur(Curseurs.Sablier)
                If BDD.ExecuteCommandParam("UPDATE TSF_Hote SET Regime_Id = @p0 WHERE Hote_Id::int = ANY(@p1)", CInt(grdRegime.ActiveRow.Cells("Regime_Id").Value), lstHotes.ToArray) Then
                    Me.tabDroitResto.Tabs("RecapPlageHoraire").Tag = False
                End If
                Cursor.Current = Affichage.Curseur(Curseurs.Normal)
            End If
        End If
        frmSelect.Dispose()
    End Sub
#End Region

#Region " Grilles self "
    Private Sub ChargeTabPageSelf()
        BoutonsGrilleSelf.ModeEdit = ControlsLook.ModeEdit.Browse

        ' Comme pour la cafétéria : les onglets et la grille se reconstruisent sans leurs handlers
        InitHandlerSelf(False)
        SelectListeGrilleSelf()
        tabPageSelf.Controls.Add(pnlGrilleSelf)
        tabSemaineSelf.Tabs.Clear()
        tabUsageSelf.Tabs.Clear()
        PosControlSelf()
        SaveGrilleSelf()
        InitHandlerSelf(True)

        If ctrlGrilleSelf IsNot Nothing Then
            ctrlGrilleSelf.SendToBack()
            ctrlGrilleSelf.Visible = False
        End If

        ' Le Tag garde la valeur enregistrée : Valider ne réécrit les semaines que si elles ont changé
        updConfig_Nb_Semaine.Value = ConfigGeneral.Config_Nb_Semaine
        updConfig_Nb_Semaine.Tag = updConfig_Nb_Semaine.Value
        updConfig_Semaine_Actuel.MaxValue = Math.Max(ConfigGeneral.Config_Nb_Semaine, 1)
        updConfig_Semaine_Actuel.Value = ConfigGeneral.Config_Semaine_Actuel
        updConfig_Semaine_Actuel.Tag = updConfig_Semaine_Actuel.Value

        BoutonsGrilleSelf.AccesBoutons(Droit.Self_PlageHoraire)
        cmdAppliquerGrilleSelf.AccesBoutons(Droit.Self_PlageHoraire)
        Autorisation.AccesTab(Droit.Self_PlageHoraire, tabDroitResto.Tabs("Self"))

        ModeControlDroitResto(False)
        pnlGrilleSelf.Visible = True
    End Sub

    ''' <summary>
    ''' Crée les onglets de semaine et de repas et place la grille, comme PosControlCafet.
    ''' </summary>
    Private Sub PosControlSelf()
        Dim nSemaines As Integer = ConfigGeneral.Config_Nb_Semaine

        If ConfigGeneral.Config_Pdj_Use Then tabUsageSelf.Tabs.Add("1", rmUsage.GetString("1"))
        If ConfigGeneral.Config_Coll_Use Then tabUsageSelf.Tabs.Add("2", rmUsage.GetString("2"))
        If ConfigGeneral.Config_Dej_Use Then tabUsageSelf.Tabs.Add("3", rmUsage.GetString("3"))
        If ConfigGeneral.Config_Gout_Use Then tabUsageSelf.Tabs.Add("4", rmUsage.GetString("4"))
        If ConfigGeneral.Config_Din_Use Then tabUsageSelf.Tabs.Add("5", rmUsage.GetString("5"))
        For j As Integer = 0 To nSemaines - 1
            tabSemaineSelf.Tabs.Add((j + 1).ToString, rmLibelle.GetString(Me.Name & ".semaine") & (j + 1))
        Next
        If tabUsageSelf.Tabs.Count = 0 Then tabUsageSelf.Tabs.Add("3", rmUsage.GetString("3"))
        If nSemaines = 0 Then tabSemaineSelf.Tabs.Add("1", rmLibelle.GetString(Me.Name & ".semaine"))

        If tabUsageSelf.Tabs.Count = 1 Then
            If nSemaines > 1 Then
                tabSemaineSelf.Tabs(0).Selected = True
                tabSemaineSelfOnglet.Controls.Add(pnlGrilleSelf)
                tabUsageSelf.Visible = False
                pnlGrilleSelf.Visible = True
                pnlGrilleSelf.Left = 10
                pnlGrilleSelf.Top = 10
                ctrlGrilleSelf = tabSemaineSelf
            Else
                tabUsageSelf.Visible = False
                tabSemaineSelf.Visible = False
                cmdTouteSemaineSelf.Visible = False
                ctrlGrilleSelf = pnlGrilleSelf
            End If
        Else
            tabUsageSelf.Tabs(0).Selected = True
            tabUsageSelfOnglet.Controls.Add(pnlGrilleSelf)
            tabUsageSelf.Visible = True
            pnlGrilleSelf.Visible = True
            pnlGrilleSelf.Top = 0
            pnlGrilleSelf.Left = 0
            If nSemaines > 1 Then
                tabSemaineSelf.Tabs(0).Selected = True
                tabSemaineSelfOnglet.Controls.Add(tabUsageSelf)
                tabUsageSelf.Left = 10
                tabUsageSelf.Top = 10
                ctrlGrilleSelf = tabSemaineSelf
            Else
                tabSemaineSelf.Visible = False
                cmdTouteSemaineSelf.Visible = False
                ctrlGrilleSelf = tabUsageSelf
            End If
        End If
        ctrlGrilleSelf.Visible = False
        GrilleSemaineSelf.Visible = True
        InitLabelHeure(tabUsageSelf.Tabs(0))
    End Sub

    Private Sub SelectListeGrilleSelf()
        Cursor.Current = Affichage.Curseur(Curseurs.Attente)
        grdGrilleSelf.BeginUpdate()
        grdGrilleSelf.RempliGrid("SELECT * FROM TSF_DroitResto WHERE Appli_Id = 1 ORDER BY DroitResto_Id ", True, False, False, False)
        ModifGridGrille(grdGrilleSelf, Appli.Self)
        grdGrilleSelf.EndUpdate()
        Cursor.Current = Affichage.Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Met en forme une grille de droits d'accès comme ModifGridGrilleCafet : libellé, en service,
    ''' type d'hôte et une case par borne de l'application.
    ''' </summary>
    Private Sub ModifGridGrille(ByVal grd As ControlsLook.TS_Grid, ByVal _Appli As Appli)
        With grd.Bands(0)
            For Each col As UltraGridColumn In .Columns
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
                col.Hidden = True
            Next
            .Columns("DroitResto_Lib").Hidden = False
            .Columns("DroitResto_En_Service").Hidden = False
            .Columns("DroitResto_En_Service").DefaultCellValue = True
            ListTypeHote = Liste.ListeTypeHote()
            .Columns("DroitResto_Elecom").Hidden = False
            .Columns("DroitResto_Elecom").ValueList = ListTypeHote
            .Columns("DroitResto_Elecom").Style = ColumnStyle.DropDownList
            .Columns("DroitResto_Elecom").Width = 95
            .Columns("DroitResto_Lib").MaxLength = 50
            .Columns("DroitResto_Lib").Width = 150
            .Columns.ClearUnbound()
            For i As Integer = 1 To Variables.ListAppli(_Appli).Appli_Nb_Bornes_Used
                .Columns.Add("Bornes" & i.ToString, "B" & i.ToString)
                .Columns("Bornes" & i.ToString).DataType = GetType(System.String)
                .Columns("Bornes" & i.ToString).Width = 30
            Next
        End With
        For Each row As UltraGridRow In grd.Rows
            AfficheBornes(_Appli, row)
        Next
        grd.CollapseRow()
        grd.UpdateData()
    End Sub

    ''' <summary>
    ''' Cases des bornes de la ligne : une case à cocher par borne de l'application, lue dans les bits
    ''' de DroitResto_Borne (toutes cochées pour une ligne sans valeur), une cellule vide au-delà.
    ''' </summary>
    Private Sub AfficheBornes(ByVal Appli_Id As Integer, ByVal row As UltraGridRow)
        Dim nbBornes As Integer = 0
        Dim nb As Integer = 0
        If Appli_Id <> 0 Then nbBornes = Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used
        For c As Integer = row.Band.Columns.BoundColumnsCount To row.Band.Columns.Count - 1
            If row.Band.Columns(c).Key.StartsWith("Bornes") Then
                nb += 1
                Dim EditorOwnerSetting As New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
                If nb > nbBornes Then
                    EditorOwnerSetting.DataType = GetType(String)
                    row.Cells.Item(c).Editor = New Infragistics.Win.EditorWithText(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(EditorOwnerSetting))
                    row.Cells.Item(c).Value = ""
                Else
                    EditorOwnerSetting.DataType = GetType(Boolean)
                    Dim chkBorne As New Infragistics.Win.CheckEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(EditorOwnerSetting))
                    chkBorne.CheckAlign = Drawing.ContentAlignment.MiddleCenter
                    If IsDBNull(row.Cells("DroitResto_Borne").Value) OrElse row.Cells("DroitResto_Borne").Value Is Nothing Then
                        row.Cells.Item(c).Value = True
                    Else
                        row.Cells.Item(c).Value = Conversion.Convert.IsBitTrue(CInt(row.Cells("DroitResto_Borne").Value), nb)
                    End If
                    row.Cells.Item(c).Editor = chkBorne
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Bit i pour la borne i cochée (relu par AfficheBornes).
    ''' </summary>
    Private Function GetBornes(ByVal row As UltraGridRow) As Integer
        Dim iBornes As Integer = 0
        Dim i As Integer = 1
        While row.Band.Columns.Exists("Bornes" & i.ToString)
            If CStr(row.Cells("Bornes" & i.ToString).Value) = "True" Then iBornes += CInt(2 ^ (i - 1))
            i += 1
        End While
        Return iBornes
    End Function

    ''' <summary>
    ''' Affiche sous la ligne dépliée la grille de la semaine et du repas sélectionnés.
    ''' </summary>
    Private Sub AfficheGrilleSelf(ByVal row As UltraGridRow)
        AffectGrilleSelf(tabUsageSelf.SelectedTab, tabSemaineSelf.SelectedTab)
        InitLabelHeure(tabUsageSelf.SelectedTab)
        AfficheGrille(grdGrilleSelf, ctrlGrilleSelf, row)
    End Sub

    Private Sub AfficheGrille(ByVal grd As Control, ByVal ctrlGrille As Control, ByVal row As UltraGridRow)
        If ctrlGrille Is Nothing Then Exit Sub
        ' La ligne laisse la place de la grille ; AfterRowCollapsed lui rend son espacement
        iRowSpace = row.RowSpacingAfter
        row.RowSpacingAfter = ctrlGrille.Height
        ctrlGrille.SetBounds(grd.Left + 20, grd.Top + 60, ctrlGrille.Width, ctrlGrille.Height)
        ctrlGrille.Visible = True
        ctrlGrille.BringToFront()
    End Sub

    ''' <summary>
    ''' Grilles vides (aucune plage) pour chaque semaine et repas de la ligne qui n'en a pas encore.
    ''' </summary>
    Private Sub AjoutGrilleSelf()
        For Each tabSemaine As UltraTab In tabSemaineSelf.Tabs
            For Each tabUsage As UltraTab In tabUsageSelf.Tabs
                Dim sKey As String = DroitRestoId.ToString & "|" & tabSemaine.Key & "|" & tabUsage.Key
                If Not listGrilleSelf.ContainsKey(sKey) Then listGrilleSelf.Add(sKey, New String() {"", "", "", "", "", "", ""})
            Next
        Next
        GrilleSemaineSelf.Valeur = New String() {"", "", "", "", "", "", ""}
    End Sub

    Private Function IsSaisieValideGrilleSelf(ByVal Mode As ControlsLook.ModeEdit) As Boolean
        Return IsSaisieValideGrille(grdGrilleSelf)
    End Function

    Private Function IsSaisieValideGrille(ByVal grd As ControlsLook.TS_Grid) As Boolean
        For idx As Integer = 0 To grd.Rows.Count - 1
            If grd.Rows(idx).Cells("DroitResto_Lib").Text.Trim = String.Empty Then
                grd.CellFocus(idx, "DroitResto_Lib")
                Return False
            End If
            If IsDBNull(grd.Rows(idx).Cells("DroitResto_Elecom").Value) Then
                grd.CellFocus(idx, "DroitResto_Elecom")
                Return False
            End If
        Next
        Return True
    End Function

    Private Function IsGrilleSelfSupprimable() As Boolean
        Return IsGrilleSupprimable(grdGrilleSelf)
    End Function

    ''' <summary>
    ''' Une grille encore donnée à un régime ne se supprime pas.
    ''' </summary>
    Private Function IsGrilleSupprimable(ByVal grd As ControlsLook.TS_Grid) As Boolean
        Dim ds As New DataSet
        For Each row As UltraGridRow In grd.Selected.Rows
            If Not BDD.ExecuteSelectParam("SELECT COUNT(*) AS Nb FROM TSF_RegimeDroitResto WHERE DroitResto_Id = @p0", "Nb", ds, CInt(row.Cells("DroitResto_Id").Value)) Then Return False
            If CInt(ds.Tables("Nb").Rows(ds.Tables("Nb").Rows.Count - 1)("Nb")) > 0 Then
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNonSupprPlage"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub DeleteGrilleSelf()
        DeleteGrille(grdGrilleSelf)
        SelectListeGrilleSelf()
        SaveGrilleSelf()
        Me.tabDroitResto.Tabs("RecapPlageHoraire").Tag = False
    End Sub

    ''' <summary>
    ''' Supprime les droits d'accès sélectionnés, leurs grilles et leurs attributions aux hôtes.
    ''' </summary>
    Private Sub DeleteGrille(ByVal grd As ControlsLook.TS_Grid)
        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)
        For Each row As UltraGridRow In grd.Selected.Rows
            Dim Id As Integer = CInt(row.Cells("DroitResto_Id").Value)
            If Not BDD.ExecuteCommandParam("DELETE FROM TSF_DroitRestoGrille WHERE DroitResto_Id = @p0", Id) Then Exit For
            If Not BDD.ExecuteCommandParam("DELETE FROM TSF_HoteDroitResto WHERE DroitResto_Id = @p0", Id) Then Exit For
            If Not BDD.ExecuteCommandParam("DELETE FROM TSF_DroitResto WHERE DroitResto_Id = @p0", Id) Then Exit For
        Next
        Cursor.Current = Affichage.Curseur(Curseurs.Normal)
    End Sub

    Private Sub InsertGrilleSelf()
        MajGrilleSelf(tabUsageSelf.SelectedTab, tabSemaineSelf.SelectedTab)
        InsertGrille(grdGrilleSelf, 1, listGrilleSelf, tabSemaineSelf, tabUsageSelf)
        SelectListeGrilleSelf()
        SaveGrilleSelf()
    End Sub

    Private Sub UpdateGrilleSelf()
        MajGrilleSelf(tabUsageSelf.SelectedTab, tabSemaineSelf.SelectedTab)
        UpdateGrille(grdGrilleSelf, listGrilleSelf, tabSemaineSelf, tabUsageSelf)
        SelectListeGrilleSelf()
        SaveGrilleSelf()
    End Sub

    ''' <summary>
    ''' Enregistre la nouvelle ligne (la dernière) de la grille et ses plages par semaine et repas ;
    ''' ses plages sont rangées sous l'Id 0 tant qu'elle n'en a pas.
    ''' </summary>
    Private Sub InsertGrille(ByVal grd As ControlsLook.TS_Grid, ByVal Appli_Id As Integer, ByVal lstGrille As Hashtable, ByVal tabSemaine As UltraTabControl, ByVal tabUsage As UltraTabControl)
        Dim ds As New DataSet
        Dim row As UltraGridRow = grd.Rows(grd.Rows.Count - 1)
        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)
        If BDD.ExecuteSelectParam("SELECT NextId('TSF_DroitResto') AS Id", "Id", ds) Then
            Dim Id As Integer = CInt(ds.Tables("Id").Rows(0)("Id"))
            If BDD.ExecuteCommandParam("INSERT INTO TSF_DroitResto (DroitResto_Id, Appli_Id, DroitResto_Elecom, DroitResto_En_Service, DroitResto_Borne, DroitResto_Note, DroitResto_Lib) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", _
                            Id, Appli_Id, CShort(row.Cells("DroitResto_Elecom").Value), CBool(Conversion.Convert.SiDbNull(row.Cells("DroitResto_En_Service").Value, Conversion.Convert.RetourDbNull.False)), _
                            CShort(GetBornes(row)), Conversion.Convert.SiDbNull(row.Cells("DroitResto_Note").Value, Conversion.Convert.RetourDbNull.Nothing), row.Cells("DroitResto_Lib").Text.Trim) Then
                SaveGrilleDroitResto(Id, "0", lstGrille, tabSemaine, tabUsage)
            End If
        End If
        Cursor.Current = Affichage.Curseur(Curseurs.Normal)
    End Sub

    Private Sub UpdateGrille(ByVal grd As ControlsLook.TS_Grid, ByVal lstGrille As Hashtable, ByVal tabSemaine As UltraTabControl, ByVal tabUsage As UltraTabControl)
        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)
        For Each row As UltraGridRow In grd.Rows
            Dim Id As Integer = CInt(row.Cells("DroitResto_Id").Value)
            If row.DataChanged Then
                If Not BDD.ExecuteCommandParam("UPDATE TSF_DroitResto SET DroitResto_Elecom = @p0, DroitResto_En_Service = @p1, DroitResto_Borne = @p2, DroitResto_Note = @p3, DroitResto_Lib = @p4 WHERE DroitResto_Id = @p5", _
                                    CShort(row.Cells("DroitResto_Elecom").Value), CBool(Conversion.Convert.SiDbNull(row.Cells("DroitResto_En_Service").Value, Conversion.Convert.RetourDbNull.False)), _
                                    CShort(GetBornes(row)), Conversion.Convert.SiDbNull(row.Cells("DroitResto_Note").Value, Conversion.Convert.RetourDbNull.Nothing), row.Cells("DroitResto_Lib").Text.Trim, Id) Then Exit For
            End If
            ' Les plages de la grille peuvent avoir changé sans que la ligne le soit
            If Not SaveGrilleDroitResto(Id, Id.ToString, lstGrille, tabSemaine, tabUsage) Then Exit For
        Next
        Cursor.Current = Affichage.Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Réécrit TSF_DroitRestoGrille du droit d'accès : une ligne par semaine et repas, un texte par
    ''' jour, pris dans la liste des grilles sous la clé "Cle|semaine|repas".
    ''' </summary>
    Private Function SaveGrilleDroitResto(ByVal DroitResto_Id As Integer, ByVal Cle As String, ByVal lstGrille As Hashtable, ByVal tabSemaine As UltraTabControl, ByVal tabUsage As UltraTabControl) As Boolean
        If lstGrille Is Nothing Then Return True
        If Not BDD.ExecuteCommandParam("DELETE FROM TSF_DroitRestoGrille WHERE DroitResto_Id = @p0", DroitResto_Id) Then Return False
        For Each _TabSemaine As UltraTab In tabSemaine.Tabs
            For Each _TabUsage As UltraTab In tabUsage.Tabs
                Dim Valeur() As String = CType(lstGrille(Cle & "|" & _TabSemaine.Key & "|" & _TabUsage.Key), String())
                If Valeur IsNot Nothing Then
                    If Not BDD.ExecuteCommandParam("INSERT INTO TSF_DroitRestoGrille (DroitRestoGrille_Id, DroitResto_Id, DroitRestoGrille_Semaine, DroitRestoGrille_Usage, DroitRestoGrille_Lun, DroitRestoGrille_Mar, DroitRestoGrille_Mer, DroitRestoGrille_Jeu, DroitRestoGrille_Ven, DroitRestoGrille_Sam, DroitRestoGrille_Dim) " & _
                                        "VALUES (NextId('TSF_DroitRestoGrille'), @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", _
                                        DroitResto_Id, CShort(_TabSemaine.Key), CShort(_TabUsage.Key), Valeur(0), Valeur(1), Valeur(2), Valeur(3), Valeur(4), Valeur(5), Valeur(6)) Then Return False
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Enregistre la semaine actuelle et le nombre de semaines, puis relit la configuration.
    ''' </summary>
    Private Sub UpdateSemaine()
        If BDD.ExecuteCommandParam("UPDATE ZZZ_Config SET Config_Nb_Semaine = @p0, Config_Semaine_Actuel = @p1, Config_Semaine_Changement = @p2", _
                        CShort(updConfig_Nb_Semaine.Value), CShort(updConfig_Semaine_Actuel.Value), VELRELIA.DateTime.DateTime.GetWeekOfYear(Now, DayOfWeek.Monday)) Then
            GlobalInit.InitConfigGeneral()
            updConfig_Nb_Semaine.Tag = updConfig_Nb_Semaine.Value
            updConfig_Semaine_Actuel.Tag = updConfig_Semaine_Actuel.Value
        End If
    End Sub
#End Region

#Region " Grilles cafétéria "
    Private Sub InitHandlerCafet(ByVal Add As Boolean)
        If Add Then
            AddHandler tabSemaineCafet.ActiveTabChanged, AddressOf tabSemaineCafet_ActiveTabChanged
            AddHandler tabUsageCafet.ActiveTabChanged, AddressOf tabUsageCafet_ActiveTabChanged
        Else
            RemoveHandler tabSemaineCafet.ActiveTabChanged, AddressOf tabSemaineCafet_ActiveTabChanged
            RemoveHandler tabUsageCafet.ActiveTabChanged, AddressOf tabUsageCafet_ActiveTabChanged
        End If
    End Sub

    ''' <summary>
    ''' Jours ouverts de chaque droit d'accès de la cafétéria, par semaine et repas ("1" ouvert, "0"
    ''' fermé ; ouvert quand rien n'est enregistré).
    ''' </summary>
    Private Sub SaveGrilleCafet()
        Dim ds As New DataSet
        Dim Jours() As String = {"Lun", "Mar", "Mer", "Jeu", "Ven", "Sam", "Dim"}
        listGrilleCafet = New Hashtable
        If Not BDD.ExecuteSelectParam("SELECT * FROM TSF_DroitRestoGrille WHERE DroitResto_Id IN (SELECT DroitResto_Id FROM TSF_DroitResto WHERE Appli_Id = @p0)", "Grille", ds, 3) Then Exit Sub
        For Each row As UltraGridRow In grdGrilleCafet.Rows
            For Each _TabSemaine As UltraTab In tabSemaineCafet.Tabs
                For Each _TabUsage As UltraTab In tabUsageCafet.Tabs
                    Dim itemVal() As String = {"1", "1", "1", "1", "1", "1", "1"}
                    Dim rows() As DataRow = ds.Tables("Grille").Select("DroitResto_Id = " & CInt(row.Cells("DroitResto_Id").Value) & " AND DroitRestoGrille_Semaine = " & CInt(_TabSemaine.Key) & " AND DroitRestoGrille_Usage = " & CInt(_TabUsage.Key))
                    If rows.Length > 0 Then
                        For j As Integer = 0 To 6
                            If Not IsDBNull(rows(0)("DroitRestoGrille_" & Jours(j))) AndAlso CStr(rows(0)("DroitRestoGrille_" & Jours(j))).Trim <> "" Then itemVal(j) = CStr(rows(0)("DroitRestoGrille_" & Jours(j))).Trim
                        Next
                    End If
                    listGrilleCafet(row.Cells("DroitResto_Id").Text & "|" & _TabSemaine.Key & "|" & _TabUsage.Key) = itemVal
                Next
            Next
        Next
    End Sub

    Private Sub AffectGrilleCafet(ByVal CurrentTabUsage As UltraTab, ByVal CurrentTabSemaine As UltraTab)
        If CurrentTabUsage Is Nothing OrElse CurrentTabSemaine Is Nothing Then Exit Sub
        Dim sKey As String = DroitRestoId.ToString & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key
        If Not listGrilleCafet.ContainsKey(sKey) Then listGrilleCafet(sKey) = New String() {"1", "1", "1", "1", "1", "1", "1"}
        Dim itemVal() As String = CType(listGrilleCafet(sKey), String())
        optCafetLun.Value = itemVal(0)
        optCafetMar.Value = itemVal(1)
        optCafetMer.Value = itemVal(2)
        optCafetJeu.Value = itemVal(3)
        optCafetVen.Value = itemVal(4)
        optCafetSam.Value = itemVal(5)
        optCafetDim.Value = itemVal(6)
    End Sub

    Private Sub MajGrilleCafet(ByVal CurrentTabUsage As UltraTab, ByVal CurrentTabSemaine As UltraTab)
        If CurrentTabUsage Is Nothing OrElse CurrentTabSemaine Is Nothing Then Exit Sub
        listGrilleCafet(DroitRestoId.ToString & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key) = _
            New String() {CStr(optCafetLun.Value), CStr(optCafetMar.Value), CStr(optCafetMer.Value), CStr(optCafetJeu.Value), CStr(optCafetVen.Value), CStr(optCafetSam.Value), CStr(optCafetDim.Value)}
    End Sub

    Private Sub AfficheGrilleCafet(ByVal row As UltraGridRow)
        AffectGrilleCafet(tabUsageCafet.SelectedTab, tabSemaineCafet.SelectedTab)
        AfficheGrille(grdGrilleCafet, ctrlGrilleCafet, row)
    End Sub

    Private Function IsSaisieValideGrilleCafet(ByVal Mode As ControlsLook.ModeEdit) As Boolean
        Return IsSaisieValideGrille(grdGrilleCafet)
    End Function

    Private Function IsGrilleCafetSupprimable() As Boolean
        Return IsGrilleSupprimable(grdGrilleCafet)
    End Function

    Private Sub DeleteGrilleCafet()
        DeleteGrille(grdGrilleCafet)
        SelectListeGrilleCafet()
        SaveGrilleCafet()
        Me.tabDroitResto.Tabs("RecapPlageHoraire").Tag = False
    End Sub

    Private Sub InsertGrilleCafet()
        MajGrilleCafet(tabUsageCafet.SelectedTab, tabSemaineCafet.SelectedTab)
        InsertGrille(grdGrilleCafet, 3, listGrilleCafet, tabSemaineCafet, tabUsageCafet)
        SelectListeGrilleCafet()
        SaveGrilleCafet()
    End Sub

    Private Sub UpdateGrilleCafet()
        MajGrilleCafet(tabUsageCafet.SelectedTab, tabSemaineCafet.SelectedTab)
        UpdateGrille(grdGrilleCafet, listGrilleCafet, tabSemaineCafet, tabUsageCafet)
        SelectListeGrilleCafet()
        SaveGrilleCafet()
    End Sub

    ''' <summary>
    ''' Comme cmdAppliquerGrilleSelf pour les droits de la cafétéria : les droits sélectionnés sont
    ''' donnés aux hôtes choisis, en plus de leurs droits (Oui) ou à leur place (Non).
    ''' </summary>
    Private Sub cmdAppliquerGrilleCafet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerGrilleCafet.Click
        If grdGrilleCafet.Selected.Rows.Count <= 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectPlage"), Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        Dim frmHotesSelect As New VELRELIA.Forms.frmHoteSelect
        frmHotesSelect.FiltreFicheBloque = False
        frmHotesSelect.FiltreFicheCache = False
        frmHotesSelect.FiltreFicheSupprime = False
        If frmHotesSelect.ShowDialog = DialogResult.OK AndAlso frmHotesSelect.Valeur.Trim <> "" Then
            Dim asHotes() As String = frmHotesSelect.Valeur.Split(","c)
            Dim bAjouter As Boolean
            Select Case MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAppliquerGrilleAjouterSansEcraser").Replace("[NB_HOTES]", CType(asHotes.Length, String)), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                Case DialogResult.Yes : bAjouter = True
                Case DialogResult.No : bAjouter = False
                Case Else
                    frmHotesSelect.Dispose()
                    Exit Sub
            End Select
            Dim lstDroits As New List(Of Integer)
            For Each row As UltraGridRow In grdGrilleCafet.Selected.Rows
                lstDroits.Add(CInt(row.Cells("DroitResto_Id").Value))
            Next
            Cursor.Current = Affichage.Curseur(Curseurs.Sablier)
            Dim lHoteId As Integer
            For Each sHote As String In asHotes
                If Not Integer.TryParse(sHote.Trim, lHoteId) Then Continue For
                If Not bAjouter AndAlso Not BDD.ExecuteCommandParam("DELETE FROM TSF_HoteDroitResto WHERE Hote_Id = @p0 AND DroitResto_Id IN (SELECT DroitResto_Id FROM TSF_DroitResto WHERE Appli_Id = 3) AND NOT (DroitResto_Id::int = ANY(@p1))", lHoteId, lstDroits.ToArray) Then Exit For
                If Not BDD.ExecuteCommandParam("INSERT INTO TSF_HoteDroitResto (Hote_Id, DroitResto_Id) SELECT @p0, d FROM unnest(@p1) AS d WHERE NOT EXISTS (SELECT 1 FROM TSF_HoteDroitResto h WHERE h.Hote_Id = @p0 AND h.DroitResto_Id = d)", lHoteId, lstDroits.ToArray) Then Exit For
            Next
            Me.tabDroitResto.Tabs("RecapPlageHoraire").Tag = False
            Cursor.Current = Affichage.Curseur(Curseurs.Normal)
        End If
        frmHotesSelect.Dispose()
    End Sub
#End Region

#Region " Récapitulatif "
    Private Sub cboPlageHoraire_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectListHote()
    End Sub

    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtab.ValueChanged
        SelectListHote()
    End Sub

    Private Sub chkInclureSupprime_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInclureSupprime.CheckedChanged, chkAfficherUniquementAttributionsIndividuelles.CheckedChanged
        SelectListHote()
    End Sub

    ''' <summary>
    ''' Retire aux hôtes sélectionnés leurs attributions individuelles (de la grille choisie).
    ''' </summary>
    Private Sub BoutonsRecapPlageHoraire_SupprimerClick() Handles BoutonsRecapPlageHoraire.SupprimerClick
        If grdHote.Valeur Is Nothing OrElse grdHote.Valeur.Trim = "" Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprAttribPlageHoraire"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            DeleteAttribPlageHoraire()
            SelectListHote()
        End If
    End Sub

    Private Sub cmdAjoutPanier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjoutPanier.Click
        If grdHote.Valeur Is Nothing OrElse grdHote.Valeur.Trim = "" Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim TailleAncien As Integer = Variables.Panier.GetTaillePanier
        Variables.Panier.AddToPanier(grdHote.Valeur)
        MessageBox.Show((Variables.Panier.GetTaillePanier - TailleAncien) & " hôte(s) ajouté(s) au panier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Imprime le récapitulatif affiché (édition RecapPlageHoraire).
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Dim ds As DataSet = EditionPlageHoraire()
        Dim iEtat As Integer = CInt(VELRELIA.Edition.GeneralTS.RecapPlageHoraire)
        Dim sFichier As String = Variables.EditionDir & "\" & iEtat.ToString & ".xml"
        If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            If System.IO.File.Exists(sFichier) Then System.IO.File.Delete(sFichier)
            ds.WriteXml(sFichier, XmlWriteMode.WriteSchema)
            Dim frm As New Crystal.frmCrystal
            frm.PrintEtat(iEtat, CInt(Conversion.Convert.SiDbNull(cboEtab.Value, Conversion.Convert.RetourDbNull.Zero)), "RECAPITULATIF DES PLAGES HORAIRES" & vbCrLf & cboPlageHoraire.Text, New Hashtable)
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
