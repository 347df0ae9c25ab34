Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region " Changement de mode de saisie "
    ''' <summary>
    ''' En saisie, seul l'onglet sélectionné reste accessible.
    ''' </summary>
    Private Sub ModeControlSelf(ByVal Saisie As Boolean)
        For Each _Tab As UltraTab In tabSelf.Tabs
            _Tab.Enabled = _Tab.Selected OrElse Not Saisie
        Next
        ModeSaisie = Saisie
    End Sub

    ''' <summary>
    ''' Saisie de la configuration : seuls l'onglet et le sous-onglet sélectionnés restent accessibles ;
    ''' sur l'exploitation, les autorisations et compteurs s'ouvrent à la saisie.
    ''' </summary>
    Private Sub ModeControlConfiguration(ByVal Saisie As Boolean)
        For Each _Tab As UltraTab In tabConfiguration.Tabs
            _Tab.Enabled = _Tab.Selected OrElse Not Saisie
        Next
        If tabConfiguration.SelectedTab IsNot Nothing AndAlso tabConfiguration.SelectedTab.Key = "Exploitation" Then ModeExploitation(Saisie)
        ModeControlSelf(Saisie)
    End Sub
#End Region

#Region " Exploitation "
    ''' <summary>
    ''' Enregistre les autorisations et compteurs de l'exploitation du self de l'établissement choisi,
    ''' aux positions de bit que SelectExploitSelf relit. Une configuration commune à tous les
    ''' établissements est écrite sur chacun.
    ''' </summary>
    Private Sub UpdateEtabExploitSelf()
        Dim ds As New DataSet
        Dim lAutorisations As Long = 0
        Dim tabBits As Object(,) = { _
            {chkAutorisationElvOublieCarteArg, 1}, {chkAutorisationElvOublieCarteFor, 2}, {chkAutorisationComOublieCarteArg, 3}, {chkAutorisationComOublieCarteFor, 4}, _
            {chkAutorisationElvNonPrevu, 5}, {chkAutorisationComNonPrevu, 6}, {chkAutorisationElvNonReserve, 7}, {chkAutorisationComNonReserve, 8}, _
            {chkAutorisationElvSoldeNeg, 9}, {chkAutorisationComSoldeNeg, 10}, {chkAutorisationElvHorsPlage, 11}, {chkAutorisationComHorsPlage, 12}, _
            {chkAutorisationElvPassageMulti, 13}, {chkAutorisationComPassageMulti, 14}, {chkAutorisationElvOpp, 15}, {chkAutorisationComOpp, 16}, _
            {chkAutorisationRepasNonReserve, 17}, {chkAutorisationOpp, 18}, {chkAutorisationRepasNonPrevu, 19}, _
            {chkAutorisationStgOublieCarteArg, 20}, {chkAutorisationStgOublieCarteFor, 21}, {chkAutorisationStgNonPrevu, 22}, {chkAutorisationStgNonReserve, 23}, _
            {chkAutorisationStgSoldeNeg, 24}, {chkAutorisationStgHorsPlage, 25}, {chkAutorisationStgPassageMulti, 26}, {chkAutorisationStgOpp, 27}, _
            {chkAutorisationElvQuota, 28}, {chkAutorisationComQuota, 29}, {chkAutorisationStgQuota, 30}, _
            {chkAutorisationElvBorneInterdit, 31}, {chkAutorisationComBorneInterdit, 32}, {chkAutorisationStgBorneInterdit, 33}, {chkControlSoldeReserv, 34}}

        For i As Integer = 0 To tabBits.GetUpperBound(0)
            lAutorisations = Conversion.Convert.SetBit(lAutorisations, CInt(tabBits(i, 1)), CBool(tabBits(i, 0).Checked))
        Next

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        If Not BDD.ExecuteSelectParam("SELECT ExploitSelf_Id FROM TSF_ExploitSelf WHERE Etab_Id = @p0", "ExploitSelf", ds, CInt(cboEtab.Value)) Then GoTo Fin
        If ds.Tables("ExploitSelf").Rows.Count = 0 Then
            If Not BDD.ExecuteCommandParam("INSERT INTO TSF_ExploitSelf (ExploitSelf_Id, Etab_Id) VALUES (NextId('TSF_ExploitSelf'), @p0)", CInt(cboEtab.Value)) Then GoTo Fin
        End If
        BDD.ExecuteCommandParam("UPDATE TSF_ExploitSelf SET ExploitSelf_Autorisations = @p0, " & _
                     "ExploitSelf_NbMulti_Elv_Arg = @p1, ExploitSelf_NbMulti_Elv_For = @p2, ExploitSelf_NbMulti_Com_Arg = @p3, ExploitSelf_NbMulti_Com_For = @p4, " & _
                     "ExploitSelf_NbMulti_Stg_Arg = @p5, ExploitSelf_NbMulti_Stg_For = @p6, ExploitSelf_NbRepasNeg_Elv = @p7, ExploitSelf_NbRepasNeg_Com = @p8, " & _
                     "ExploitSelf_NbRepasNeg_Stg = @p9, ExploitSelf_Save_Tentative = @p10, ExploitSelf_Seuil_Averto = @p11 " & _
                     "WHERE Etab_Id = @p12 OR @p13", _
                     lAutorisations, _
                     CShort(Val(cptExploitSelf_NbMulti_Elv_Arg.Text)), CShort(Val(cptExploitSelf_NbMulti_Elv_For.Text)), _
                     CShort(Val(cptExploitSelf_NbMulti_Com_Arg.Text)), CShort(Val(cptExploitSelf_NbMulti_Com_For.Text)), _
                     CShort(Val(cptExploitSelf_NbMulti_Stg_Arg.Text)), CShort(Val(cptExploitSelf_NbMulti_Stg_For.Text)), _
                     CShort(Val(cptExploitSelf_NbRepasNeg_Elv.Text)), CShort(Val(cptExploitSelf_NbRepasNeg_Com.Text)), CShort(Val(cptExploitSelf_NbRepasNeg_Stg.Text)), _
                     chkExploitSelf_Save_Tentative.Checked, CShort(Val(cptExploitSelf_Seuil_Averto.Text)), _
                     CInt(cboEtab.Value), CBool(cboEtab.ConfigCommune))
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub
#End Region

#Region " Limite de couvert "
    Private Sub ChargeTabPageLimiteCouvert()
        BoutonsLimiteCouvert.AccesBoutons(Droit.GestionSelf)
        BoutonsLimiteCouvert.ModeEdit = ControlsLook.ModeEdit.Lecture
        SelectLimiteCouvert()
    End Sub

    Private Sub SelectLimiteCouvert()
        Dim strSql As String
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        strSql = "SELECT LimiteCouvert_Id, LimiteCouvert_Lib, Appli_Id, LimiteCouvert_Usage, "
        strSql &= " LimiteCouvert_Lun, LimiteCouvert_Mar, LimiteCouvert_Mer, LimiteCouvert_Jeu, LimiteCouvert_Ven, LimiteCouvert_Sam, LimiteCouvert_Dim, "
        strSql &= " LimiteCouvert_Borne "
        strSql &= " FROM TSF_LimiteCouvert "
        strSql &= " ORDER BY Appli_Id, LimiteCouvert_Usage, LimiteCouvert_Lib "
        grdLimiteCouvert.BeginUpdate()
        grdLimiteCouvert.RempliGrid(strSql, True, False, False, False)
        ModifGridLimiteCouvert()
        grdLimiteCouvert.EndUpdate()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Les usages proposés suivent l'application de la ligne, comme les bornes cochables.
    ''' </summary>
    Private Sub ChangeListUsage(ByVal cell As UltraGridCell)
        Dim Appli_Id As Integer = CInt(Conversion.Convert.SiDbNull(cell.Value, Conversion.Convert.RetourDbNull.Zero))
        cell.Row.Cells("LimiteCouvert_Usage").ValueList = Liste.ListeUsage(Appli_Id)
        AfficheBornes(Appli_Id, cell.Row)
    End Sub

    ''' <summary>
    ''' Les colonnes Bornes (non liées, après les colonnes liées) reçoivent une case à cocher pour
    ''' chaque borne de l'application, une cellule vide au-delà. Une case sans valeur part cochée.
    ''' </summary>
    Private Sub AfficheBornes(ByVal Appli_Id As Integer, ByVal row As UltraGridRow)
        Dim nbBornes As Integer = 0
        Dim nb As Integer = 0
        If Appli_Id <> 0 Then nbBornes = Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used
        For c As Integer = grdLimiteCouvert.Bands(0).Columns.BoundColumnsCount To grdLimiteCouvert.Bands(0).Columns.Count - 1
            If grdLimiteCouvert.Bands(0).Columns(c).Key.StartsWith("Bornes") Then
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
                    If Not TypeOf row.Cells.Item(c).Value Is Boolean AndAlso Not (TypeOf row.Cells.Item(c).Value Is String AndAlso (row.Cells.Item(c).Value = "True" OrElse row.Cells.Item(c).Value = "False")) Then row.Cells.Item(c).Value = True
                    row.Cells.Item(c).Editor = chkBorne
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' La borne i cochée sur la ligne donne le bit i (1 pour la borne 1, 4 pour la borne 3), pour les
    ''' bornes de l'application ; IsBitTrue les relit.
    ''' </summary>
    Private Function GetBornes(ByVal row As UltraGridRow, ByVal Appli_Id As Object) As Integer
        Dim iBornes As Integer = 0
        Dim nbBornes As Integer = 0
        If CInt(Conversion.Convert.SiDbNull(Appli_Id, Conversion.Convert.RetourDbNull.Zero)) <> 0 Then nbBornes = Variables.ListAppli(CInt(Appli_Id)).Appli_Nb_Bornes_Used
        For i As Integer = 1 To nbBornes
            If row.Band.Columns.Exists("Bornes" & i.ToString) AndAlso CStr(row.Cells("Bornes" & i.ToString).Value) = "True" Then iBornes += CInt(2 ^ (i - 1))
        Next
        Return iBornes
    End Function
#End Region

#Region " Statistiques "
    ''' <summary>
    ''' Bornes des tranches de cinq minutes des passages du jour : chaque tranche porte l'heure de sa
    ''' fin, la première contient le premier passage et la dernière le dernier.
    ''' </summary>
    Private Sub InitDateHeureStat(ByRef dtActuel As Date, ByRef dtMax As Date, ByVal tbl As DataTable)
        Dim dtPremier As Date = CDate(tbl.Compute("Min(Journal_Date_Heure_Action)", ""))
        Dim dtDernier As Date = CDate(tbl.Compute("Max(Journal_Date_Heure_Action)", ""))
        dtActuel = dtPremier.Date.AddMinutes(Math.Floor(dtPremier.TimeOfDay.TotalMinutes / 5) * 5 + 5)
        dtMax = dtDernier.Date.AddMinutes(Math.Floor(dtDernier.TimeOfDay.TotalMinutes / 5) * 5 + 5)
    End Sub
#End Region

End Class
