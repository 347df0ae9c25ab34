' Event handlers and helpers for a form whose tabs cover history, editions and configuration. Each
' set of edit buttons follows the same cycle: Ajouter or Modifier first checks IsHyperOk, then
' enters entry mode through ModeControlELRETRA, which locks every tab except the current one.
' Valider checks the fields, writes them and leaves entry mode. Annuler leaves entry mode and
' reloads the stored data. The Tag of each tab serves as a "loaded" flag. ResetTab clears it so
' other tabs reload on their next visit. The history tab runs two queries with the same filter and
' links them in one DataSet as parent constats and child totals.
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Edition
Imports VELRELIA.Global
Imports VELRELIA.Global.Autorisation
Imports VELRELIA.TSCompta
Imports VELRELIA.Passe.Hyper

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region " Déclarations "

#End Region

#Region " Evènements "

    Private Sub optEditionContentieux_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionContentieux.ValueChanged

        ' Both sides are lowered, so the match ignores case. A value matching no case leaves the
        ' group visibility as it was, but the print button below is still refreshed.
        Select Case optEditionContentieux.Value.ToString.ToLower
            Case "AutorisationPoursuite".ToLower
                grpAutorisation.Visible = True
                grpEtatExecutoire.Visible = False
                grpLettreContentieuse.Visible = False
                grpLettreRecouvrement.Visible = False
            Case "LettreContentieuse".ToLower
                grpAutorisation.Visible = False
                grpEtatExecutoire.Visible = False
                grpLettreContentieuse.Visible = True
                grpLettreRecouvrement.Visible = False
            Case "LettreRecouvrement".ToLower
                grpAutorisation.Visible = False
                grpEtatExecutoire.Visible = False
                grpLettreContentieuse.Visible = False
                grpLettreRecouvrement.Visible = True
            Case "EtatExecutoire".ToLower
                grpAutorisation.Visible = False
                grpEtatExecutoire.Visible = True
                grpLettreContentieuse.Visible = False
                grpLettreRecouvrement.Visible = False
        End Select

        BoutonImpressionBrouillard()
    End Sub

    Private Sub tabConfiguration_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabConfiguration.SelectedTabChanged
        ' The sub-tab is reloaded when it was never loaded (Tag Nothing) or when ResetTab has
        ' flagged it False. A tab already marked True keeps what it shows.
        If tabConfiguration.SelectedTab.Tag Is Nothing Or Not tabConfiguration.SelectedTab.Tag Then
            ChargeTabConfiguration()
        End If
    End Sub

    Private Sub chkUseSubventionVar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseSubventionVar.CheckedChanged
        ' The barème flat-rate option can only be changed while the variable subsidy option is
        ' checked. Unchecking the subsidy disables it without changing its value.
        chkUseForfaitBareme.Enabled = chkUseSubventionVar.Checked
    End Sub

#Region " BoutonsGlobal "

    Private Sub BoutonsGlobal_ModifierClick() Handles BoutonsGlobal.ModifierClick
        ' Cancel is set when the check fails so the button bar does not go on into edit mode.
        If IsHyperOk() Then
            ModeControlELRETRA(True)
        Else
            BoutonsGlobal.Cancel = True
        End If
    End Sub

    Private Sub BoutonsGlobal_ValiderClick() Handles BoutonsGlobal.ValiderClick
        If IsSaisieValideGlobal() Then
            ' ModeEdit 2 is the modify mode. The advice about rerunning the Droits Constatés is
            ' shown only when UpdateGlobal reports success.
            If BoutonsGlobal.ModeEdit = 2 Then
                If UpdateGlobal() Then msgBox.Show("Il est conseillé de relancer les Droits Constatés afin" _
                           & " de tenir compte de ces nouveaux paramètres généraux.", _
                           Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' Entry mode is left even when nothing was written, and this re-enables the other
            ' tabs. ResetTab then marks every tab except the current one as needing a reload.
            ModeControlELRETRA(False)
            ResetTab()
        Else
            BoutonsGlobal.Cancel = True
        End If
    End Sub

    Private Sub BoutonsGlobal_AnnulerClick() Handles BoutonsGlobal.AnnulerClick
        ModeControlELRETRA(False)
        ' Reloading from the database discards whatever was typed during the edit.
        SelectGlobal()
    End Sub

#End Region

#Region " BoutonsEtabConfig "

    Private Sub cboEtabConfig_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabConfig.RowSelected
        ' The event can fire with no row selected, and CInt on an empty value would then fail.
        If cboEtabConfig.SelectedRow IsNot Nothing Then
            SelectEtabConfig(CInt(cboEtabConfig.Value))
        End If
    End Sub

    Private Sub BoutonsEtabConfig_ModifierClick() Handles BoutonsEtabConfig.ModifierClick
        If IsHyperOk() Then
            ModeControlELRETRA(True)
        Else
            BoutonsEtabConfig.Cancel = True
        End If
    End Sub

    Private Sub BoutonsEtabConfig_ValiderClick() Handles BoutonsEtabConfig.ValiderClick
        If IsSaisieValideEtabConfig() Then
            If BoutonsEtabConfig.ModeEdit = 2 Then
                UpdateEtabConfig(cboEtabConfig.Value)
            End If
            ModeControlELRETRA(False)
            ResetTab()
        Else
            BoutonsEtabConfig.Cancel = True
        End If
    End Sub

    Private Sub BoutonsEtabConfig_AnnulerClick() Handles BoutonsEtabConfig.AnnulerClick
        ' Clears any error markers still shown on the fields before they are reloaded with the
        ' stored values.
        ErrorProvider.Clear()
        ModeControlELRETRA(False)
        SelectEtabConfig(cboEtabConfig.Value)
    End Sub

#End Region

    Private Sub cmdCompteComptable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCompteComptable.Click
        ' The account dialog can change the accounts. After it closes, the combos, the current
        ' establishment configuration and both grids are reloaded so their account lists match.
        Dim fr As New frmCompte
        fr.ChargeFeuille(False)
        fr.ShowDialog()
        InitCombosEtabConfig()
        SelectEtabConfig(cboEtabConfig.Value)
        SelectListeSource()
        SelectListeTypeAvance()
    End Sub

    Private Sub cmdImporter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImporter.Click
        Dim fr As New Forms.frmEtabSelect
        If fr.ShowDialog = DialogResult.OK Then
            ' The chosen establishment's configuration is loaded only when the dialog is confirmed
            ' with OK.
            SelectEtabConfig(fr.Etab_Id)
        End If
    End Sub

#Region " BoutonsSource "

    Private Sub BoutonsSource_AjouterClick() Handles BoutonsSource.AjouterClick
        If IsHyperOk() Then
            ' Grid ModeEdit is 1 for add, 2 for modify and 0 for none. The new row is the last
            ' one, so focus goes to its label cell at Rows.Count - 1.
            grdSource.ModeEdit = 1
            ModeControlELRETRA(True)
            grdSource.Bands(0).AddNew()
            grdSource.CellFocus(grdSource.Rows.Count - 1, "Source_Lib")
        Else
            BoutonsSource.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSource_ModifierClick() Handles BoutonsSource.ModifierClick
        If IsHyperOk() Then
            grdSource.ModeEdit = 2
            ModeControlELRETRA(True)
        Else
            BoutonsSource.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSource_SupprimerClick() Handles BoutonsSource.SupprimerClick
        If grdSource.Selected.Rows.Count > 0 Then
            ' Only the first selected row is checked. Its Source_Id is read from the cell text, so
            ' the cell must hold an integer.
            If IsSourceSupprimable(CInt(grdSource.Selected.Rows(0).Cells("Source_Id").Text)) Then
                If msgBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprSource"), _
                        Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    ' The Hyper check comes after the user confirms. If it fails, nothing is
                    ' deleted.
                    If IsHyperOk() Then
                        DeleteSource()
                        ' Removing a source can change which accounts the advance types may use,
                        ' so that grid's account list is rebuilt.
                        grdTypeAvance.Bands(0).Columns("Compte_Id").ValueList = ListCompteTypeAvance()
                        ResetTab()
                    Else
                        BoutonsSource.Cancel = True
                    End If
                End If
            Else
                msgBox.Show(rmMessage.GetString(Name & ".MsgBoxSourceUtilisee"), _
                            Application.ProductName, MessageBoxButtons.OK)
            End If
        Else
            msgBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectSource"), _
                    Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsSource_ValiderClick() Handles BoutonsSource.ValiderClick
        If IsSaisieValideSource() Then
            ' ModeEdit 1 inserts and 2 updates. Any other value writes nothing but still leaves
            ' entry mode.
            If BoutonsSource.ModeEdit = 1 Then
                InsertSource()
            ElseIf BoutonsSource.ModeEdit = 2 Then
                UpdateSource()
            End If
            ' The type-of-advance account list depends on the sources, so it is rebuilt after any
            ' write.
            grdTypeAvance.Bands(0).Columns("Compte_Id").ValueList = ListCompteTypeAvance()
            grdSource.ModeEdit = 0
            ModeControlELRETRA(False)
            ResetTab()
        Else
            BoutonsSource.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSource_AnnulerClick() Handles BoutonsSource.AnnulerClick
        ' The grid leaves edit mode before the list is reloaded, so the reload replaces the
        ' unsaved rows.
        grdSource.ModeEdit = 0
        ModeControlELRETRA(False)
        SelectListeSource()
    End Sub

#End Region

#Region " BoutonsTypeAvance "

    Private Sub BoutonsTypeAvance_AjouterClick() Handles BoutonsTypeAvance.AjouterClick
        If IsHyperOk() Then
            grdTypeAvance.ModeEdit = 1
            ModeControlELRETRA(True)
            grdTypeAvance.Bands(0).AddNew()
            ' Focus goes to the label cell of the row just added, which is the last row.
            grdTypeAvance.CellFocus(grdTypeAvance.Rows.Count - 1, "TypeAvance_Lib")
        Else
            BoutonsTypeAvance.Cancel = True
        End If
    End Sub

    Private Sub BoutonsTypeAvance_ModifierClick() Handles BoutonsTypeAvance.ModifierClick
        If IsHyperOk() Then
            grdTypeAvance.ModeEdit = 2
            ModeControlELRETRA(True)
        Else
            BoutonsTypeAvance.Cancel = True
        End If
    End Sub

    Private Sub BoutonsTypeAvance_SupprimerClick() Handles BoutonsTypeAvance.SupprimerClick
        If grdTypeAvance.Selected.Rows.Count > 0 Then
            ' As for sources, only the first selected row's id decides whether the delete is
            ' allowed.
            If IsTypeAvanceSupprimable(CInt(grdTypeAvance.Selected.Rows(0).Cells("TypeAvance_Id").Text)) Then
                If msgBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprTypeAvance"), _
                        Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    If IsHyperOk() Then
                        DeleteTypeAvance()
                        ' The source grid's account list depends on the advance types, so it is
                        ' rebuilt after a delete.
                        grdSource.Bands(0).Columns("Compte_Id").ValueList = ListCompteSource()
                        ResetTab()
                    Else
                        BoutonsTypeAvance.Cancel = True
                    End If
                End If
            Else
                msgBox.Show(rmMessage.GetString(Name & ".MsgBoxTypeAvanceUtilise"), _
                            Application.ProductName, MessageBoxButtons.OK)
            End If
        Else
            msgBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectTypeAvance"), _
                    Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsTypeAvance_ValiderClick() Handles BoutonsTypeAvance.ValiderClick
        If IsSaisieValideTypeAvance() Then
            If BoutonsTypeAvance.ModeEdit = 1 Then
                InsertTypeAvance()
            ElseIf BoutonsTypeAvance.ModeEdit = 2 Then
                UpdateTypeAvance()
            End If
            ' Both value lists of the source grid are rebuilt so source rows show the advance
            ' types and accounts just saved.
            grdSource.Bands(0).Columns("Compte_Id").ValueList = ListCompteSource()
            grdSource.Bands(0).Columns("TypeAvance_Id").ValueList = ListTypeAvance()
            grdTypeAvance.ModeEdit = 0
            ModeControlELRETRA(False)
            ResetTab()
        Else
            BoutonsTypeAvance.Cancel = True
        End If
    End Sub

    Private Sub BoutonsTypeAvance_AnnulerClick() Handles BoutonsTypeAvance.AnnulerClick
        ' Grid edit mode is reset first, then the stored advance types are reloaded over the
        ' unsaved edits.
        grdTypeAvance.ModeEdit = 0
        ModeControlELRETRA(False)
        SelectListeTypeAvance()
    End Sub

#End Region

#End Region

#Region " Méthodes privées "

    ''' <summary>
    ''' In entry mode (Saisie True), every tab except the selected one is disabled. The selected tab
    ''' always stays enabled. Only Configuration needs extra handling of its own controls.
    ''' </summary>
    Private Sub ModeControlELRETRA(ByVal Saisie As Boolean)
        Dim Tab As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each Tab In tabELRETRA.Tabs
            If Tab.Selected Then
                Tab.Enabled = True
            Else
                Tab.Enabled = Not Saisie
            End If
        Next

        Select Case tabELRETRA.SelectedTab.Key
            Case "Historique"
            Case "Editions"
            Case "Configuration"
                ModeControlConfiguration(Saisie)
        End Select
    End Sub

    Private Sub ChargeTabELRETRA()
        ' The tab is flagged as loaded before its content is loaded. ResetTab and the sub-tab
        ' handler rely on this flag.
        tabELRETRA.SelectedTab.Tag = True
        Select Case tabELRETRA.SelectedTab.Key
            Case "Historique"
                ChargeTabPageHistorique()
            Case "Editions"
                ChargeTabEdition()
            Case "Configuration"
                ChargeTabConfiguration()
        End Select
    End Sub

    ''' <summary>
    ''' Every top tab and configuration sub-tab is flagged as not loaded. The current top tab, and
    ''' the current sub-tab when it is Configuration, are then flagged as loaded, because they
    ''' already show fresh data.
    ''' </summary>
    Private Sub ResetTab()
        Dim i As Integer
        For i = 0 To tabELRETRA.Tabs.Count - 1
            tabELRETRA.Tabs(i).Tag = False
        Next
        For i = 0 To tabConfiguration.Tabs.Count - 1
            tabConfiguration.Tabs(i).Tag = False
        Next
        tabELRETRA.SelectedTab.Tag = True
        If tabELRETRA.SelectedTab.Key = "Configuration" Then
            tabConfiguration.SelectedTab.Tag = True
        End If
    End Sub

    Private Sub ChargeTabPageHistorique()
        AccesTab(Droit.ELRETRA_Historique, tabELRETRA.Tabs("Historique"))
        ' Duplicates can be made with any access level except Aucun.
        cmdDuplicata.Enabled = Autorisation.TypeAcces(Droit.ELRETRA_HistoDuplicatas, True) <> VELRELIA.Global.TypeAcces.Aucun

        AccesControl(Droit.ELRETRA_HistoDisquette, cmdRegenererDiskTransfert)

        ' The period defaults to the current month and both combos to "all". The saved filter,
        ' read from the file named 1116 in the filter directory, then overrides these defaults on
        ' the page.
        tsPeriodeHisto.InitPeriode(TS_Periode.InitDate.MoisEnCours)
        cboHistoEtab.InitTous()
        cboHistoPeriode.InitTous(Appli.Appli_ELRETRA_ATI)
        Dim xmlEdit As New XMLEdit(Variables.FilterDir & "\" & 1116)
        xmlEdit.ReadSelect(tabPageHistorique)
        ' Runs the query at once, as if the user had clicked Appliquer.
        cmdHistoAppliquer.PerformClick()
    End Sub

    Private Function RequeteWhere() As String
        ' The end bound is exclusive and one day past DateFin, so the whole last day is included.
        ' For example, DateFin 31/01 gives "< 01/02", which keeps 31/01 at 23:59.
        Dim sWhere As String = "	WHERE Constat_Date_Heure >= " & ToDateBDD(tsPeriodeHisto.DateDebut.ToShortDateString) & " "
        sWhere &= "	  AND Constat_Date_Heure < " & ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1).ToShortDateString) & " "

        ' An establishment value of 0 means all, limited to the ids returned by GetListEtab.
        If cboHistoEtab.Value = 0 Then
            sWhere &= " AND ELRETRA_Constat.Etab_Id IN (" & GetListEtab() & ") "
        Else
            sWhere &= " AND ELRETRA_Constat.Etab_Id = " & CInt(cboHistoEtab.Value) & " "
        End If

        ' The period filter applies only for a positive id. A value of 0 (all) adds no condition.
        If cboHistoPeriode.Value > 0 Then
            sWhere &= " AND ELRETRA_Constat.Periode_Id = " & CInt(cboHistoPeriode.Value) & " "
        End If
        Return sWhere
    End Function

    Private Sub SelectHistoConstat()
        Dim Data As New DataSet

        ' The hourglass is set back to the normal cursor at the end on both the success and the
        ' error paths.
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        Dim sSql As String = _
                "  SELECT EtabInfos_Num_Etab, Constat_Id, "
        ' The date and the time are joined with " à " for one column. A second column holds the
        ' short DD/MM/YY HH24:MI form.
        sSql &= "   (Constat_Date_Heure::date || ' à ' || Constat_Date_Heure::time) AS Constat_Date_Heure, "
        sSql &= "   TO_CHAR(Constat_Date_Heure, 'DD/MM/YY HH24:MI') AS Constat_Date_Heure_Lib, "
        sSql &= "   ELRETRA_Constat.Etab_Id, Periode_Id, Constat_Num, Constat_Reconstat, Constat_Filtre, "
        ' Amounts are stored in hundredths. The FLOAT8 cast makes the division by 100 keep
        ' decimals, so 12345 gives 123.45.
        sSql &= "   FLOAT8(Constat_Total_Forfait)/100        AS Total_Arrete, "
        sSql &= "   FLOAT8(Constat_Total_A_Verser)/100       AS Total_A_Verser, "
        sSql &= "   FLOAT8(Constat_Total_Du_Par)/100         AS Total_Du_Par "
        sSql &= " FROM ELRETRA_Constat "
        sSql &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Constat.Etab_Id "
        sSql &= "   INNER JOIN TSF_EtabInfos ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        sSql &= RequeteWhere()
        sSql &= " ORDER BY Constat_Date_Heure "

        ' If the first query fails, its error is shown, the totals query is skipped and the grid
        ' keeps its previous data.
        If Not Variables.BDD.ExecuteSelect(sSql, "Constatations", Data) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The totals query uses the same joins, filter and order, so it returns one totals row
            ' for each constat listed above.
            sSql = "  SELECT Constat_Id, "
            sSql &= "   FLOAT8(Constat_Total_Forfait)/100        AS Constat_Total_Forfait, "
            sSql &= "   FLOAT8(Constat_Total_RO)/100             AS Constat_Total_RO, "
            sSql &= "   FLOAT8(Constat_Total_Bourse)/100         AS Constat_Total_Bourse, "
            sSql &= "   FLOAT8(Constat_Total_Aide_Avant_RP)/100  AS Constat_Total_Aide_Avant_RP, "
            sSql &= "   FLOAT8(Constat_Total_RP)/100             AS Constat_Total_RP, "
            sSql &= "   FLOAT8(Constat_Total_Aide_Apres_RP)/100  AS Constat_Total_Aide_Apres_RP, "
            sSql &= "   FLOAT8(Constat_Total_A_Verser)/100       AS Constat_Total_A_Verser, "
            sSql &= "   FLOAT8(Constat_Total_Du_Par)/100         AS Constat_Total_Du_Par, "
            sSql &= "   FLOAT8(Constat_Total_Non_Deductible)/100 AS Constat_Total_Non_Deductible "
            sSql &= " FROM ELRETRA_Constat "
            sSql &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Constat.Etab_Id "
            sSql &= "   INNER JOIN TSF_EtabInfos ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
            sSql &= RequeteWhere()
            sSql &= " ORDER BY Constat_Date_Heure "

            If Not Variables.BDD.ExecuteSelect(sSql, "TotauxConstatation", Data) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Dim oColKeyRe As DataColumn = Data.Tables("Constatations").Columns("Constat_Id")
                Dim oColForeignKeyRe As DataColumn = Data.Tables("TotauxConstatation").Columns("Constat_Id")
                ' With False, no constraints are created. The relation only lets the grid show
                ' each constat's totals as a child band.
                Dim rel As New DataRelation("rel", oColKeyRe, oColForeignKeyRe, False)
                Data.Relations.Add(rel)

                ' Redraw is suspended while the data is bound and ModifGridHistoConstat adjusts
                ' the layout. The grid is redrawn once at EndUpdate.
                grdHistoConstat.BeginUpdate()
                grdHistoConstat.DataSource = Data
                grdHistoConstat.DataBind()
                ModifGridHistoConstat()
                grdHistoConstat.EndUpdate()
            End If
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#End Region

End Class
