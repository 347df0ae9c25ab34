' Handles the user actions of the frmAide form. These cover add, edit, delete and cancel on the
' Aide, Source and Bareme grids, the reset (Raz) and attribution runs, and the loading of the
' Edition tab with its detail query. Each Valider handler validates the input, then inserts or
' updates according to its button bar's ModeEdit. It then puts the grid back in Consultation and
' calls ModeControlAide(False) to unlock the tabs and button bars. ChargeTabAide and ResetTab
' share the Tag flag of each tab: loading sets it on the selected tab, and ResetTab clears it
' everywhere else. The execute buttons for Raz and Attribution first run a simulation and only do
' the real run after the user confirms.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.Edition
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Passe

Partial Public Class frmAide
    Inherits VELRELIA.Forms.FormTS

#Region " Variables "
    '----------------------------------------------
    '       Declaration des variables
    '----------------------------------------------

    '  Ressources

#End Region

#Region "Procedures Aide"

    ''' <summary>
    ''' Deleting takes three checks in order: a selected row, IsSupprimableAide, and a Yes to the
    ''' confirmation. ResetTab runs only after an actual delete.
    ''' </summary>
    Private Sub BoutonsAide_SupprimerClick() Handles BoutonsAide.SupprimerClick
        If grdAide.Selected.Rows.Count > 0 Then
            If IsSupprimableAide() Then
                If MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxSupprAide"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    DeleteAide()
                    ResetTab()
                End If
            Else
                MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxNonSupprAide"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxSelectAide"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' If the insert or update fails, the handler exits early, so the grid stays in edit mode and
    ''' the user keeps the input. When validation fails, Cancel on the button bar is set instead.
    ''' </summary>
    Private Sub BoutonsAide_ValiderClick() Handles BoutonsAide.ValiderClick
        If IsSaisieValideAide() Then
            If BoutonsAide.ModeEdit = ModeEdit.ModeAjout Then
                If Not InsertAide() Then Exit Sub
            ElseIf BoutonsAide.ModeEdit = ModeEdit.ModeModif Then
                If Not UpdateAide() Then Exit Sub
            End If
            grdAide.ModeEdit = ModeEdit.Consultation
            ModeControlAide(False)
            ResetTab()
        Else
            BoutonsAide.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Cancelling drops the current input: the grid goes back to Consultation and SelectAide
    ''' reloads the grid.
    ''' </summary>
    Private Sub BoutonsAide_AnnulerClick() Handles BoutonsAide.AnnulerClick
        grdAide.ModeEdit = ModeEdit.Consultation
        ModeControlAide(False)

        SelectAide()
    End Sub

#End Region

#Region "Procedure Source"

    ''' <summary>
    ''' Same checks as for Aide, but a deletable source is removed without a confirmation prompt.
    ''' </summary>
    Private Sub BoutonsSource_SupprimerClick() Handles BoutonsSource.SupprimerClick
        If grdSource.Selected.Rows.Count > 0 Then
            If IsSupprimableSource() Then
                DeleteSource()
            Else
                MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxNonSupprSource"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxSelectSource"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Works like the Aide validation, except that ResetTab is not called after a successful save.
    ''' </summary>
    Private Sub BoutonsSource_ValiderClick() Handles BoutonsSource.ValiderClick
        If IsSaisieValideSource() Then
            If BoutonsSource.ModeEdit = ModeEdit.ModeAjout Then
                If Not InsertSource() Then Exit Sub
            ElseIf BoutonsSource.ModeEdit = ModeEdit.ModeModif Then
                If Not UpdateSource() Then Exit Sub
            End If
            grdSource.ModeEdit = ModeEdit.Consultation
            ModeControlAide(False)
        Else
            BoutonsSource.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the sources with SelectSource, so edits that were not validated are discarded.
    ''' </summary>
    Private Sub BoutonsSource_AnnulerClick() Handles BoutonsSource.AnnulerClick
        grdSource.ModeEdit = ModeEdit.Consultation
        ModeControlAide(False)

        SelectSource()
    End Sub

#End Region

#Region "Procedure Bareme"

    ''' <summary>
    ''' A typed '.' is swallowed and replaced by the system decimal separator through SendKeys. For
    ''' example, with a comma separator, typing 12.5 enters 12,5 in the scale grid.
    ''' </summary>
    Private Sub grdBareme_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdBareme.KeyPress
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(Environnement.Environnement.GetDecimalSeparator)
        End If
    End Sub

    Private Sub BoutonsBareme_SupprimerClick() Handles BoutonsBareme.SupprimerClick

        ' With the RENMEMEX module the scale brackets cannot be changed here. Deleting is refused
        ' before any selection check.
        If [Global].Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ModuleValraZo) Then
            MessageBox.Show("Les tranches de barèmes étant pilotées par la Région Ile de France (module RENMEMEX), elles ne sont pas modifiables.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            BoutonsBareme.Cancel = True
            Exit Sub
        End If

        ' Past the module check, the flow is the same as for Aide: selection, IsSupprimableBareme,
        ' confirmation, then DeleteBareme and ResetTab.
        If grdBareme.Selected.Rows.Count > 0 Then
            If IsSupprimableBareme() Then
                If MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxSupprBareme"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    DeleteBareme()
                    ResetTab()
                End If
            Else
                MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxNonSupprBareme"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxSelectBareme"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' If InsertBareme or UpdateBareme returns False, the grid stays in edit mode. Otherwise it is
    ''' set to Consultation, controls are unlocked and the tab flags are reset.
    ''' </summary>
    Private Sub BoutonsBareme_ValiderClick() Handles BoutonsBareme.ValiderClick
        If IsSaisieValideBareme() Then
            If BoutonsBareme.ModeEdit = ModeEdit.ModeAjout Then
                If Not InsertBareme() Then
                    Exit Sub
                End If
            ElseIf BoutonsBareme.ModeEdit = ModeEdit.ModeModif Then
                If Not UpdateBareme() Then
                    Exit Sub
                End If
            End If
            grdBareme.ModeEdit = ModeEdit.Consultation
            ModeControlAide(False)
            ResetTab()
        Else
            BoutonsBareme.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Discards unsaved edits by reloading the scale grid with SelectBareme.
    ''' </summary>
    Private Sub BoutonsBareme_AnnulerClick() Handles BoutonsBareme.AnnulerClick
        grdBareme.ModeEdit = ModeEdit.Consultation
        ModeControlAide(False)
        SelectBareme()
    End Sub

#End Region

#Region " Raz "

    Private Sub cmdExecuterRaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuterRaz.Click
        ' AndAlso short-circuits, so the prompt appears only if the simulation SupprAide(True)
        ' returns True. The [NbAides] and [NbHotes] placeholders take the texts of the two Raz
        ' labels. No is the default button. The real SupprAide(False) also requires
        ' Hyper.IsHyperOk to return True.
        If SupprAide(True) AndAlso MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxRazAide").ToString.Replace("[NbAides]", lblNbAidesRaz.Text).Replace("[NbHotes]", lblNbHotesRaz.Text), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes AndAlso Hyper.IsHyperOk() Then
            Call SupprAide(False)
        End If
    End Sub

    ''' <summary>
    ''' Runs the reset in simulation mode only.
    ''' </summary>
    Private Sub cmdSimulationRaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSimulationRaz.Click
        Call SupprAide(True)
    End Sub

#End Region

#Region " Attribution "

    Private Sub grdSourceAideBaremeAttribution_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSourceAideBaremeAttribution.CellChange
        ' UpdateData commits the edited cell before its text is read, so the counter below sees
        ' the new checkbox state.
        grdSourceAideBaremeAttribution.UpdateData()
        grdSourceAideBaremeAttribution.Update()

        ' The column key is compared case-insensitively. NbSelect goes up by one when a Select box
        ' is ticked and down by one when it is cleared, so it follows the number of ticked rows.
        If e.Cell.Column.Key.ToLower = "Select".ToLower Then
            If e.Cell.Text Then
                grdSourceAideBaremeAttribution.NbSelect += 1
            Else
                grdSourceAideBaremeAttribution.NbSelect -= 1
            End If
        End If
    End Sub

    Private Sub cmdExecuterAttribution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuterAttribution.Click
        ' Same pattern as the reset: simulate, then ask for confirmation with the counts taken
        ' from the attribution labels and No as the default button.
        If AttribAide(True) AndAlso MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxAttribAide").ToString.Replace("[NbAides]", lblNbAidesAttribution.Text).Replace("[NbHotes]", lblNbHotesAttribution.Text), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' Both the form and the main window are repainted before the real attribution starts.
            Refresh()
            Variables.fMain.Refresh()
            Call AttribAide(False)
        End If
    End Sub

    Private Sub cmdSimulationAttribution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSimulationAttribution.Click
        Call AttribAide(True)
    End Sub

#End Region

#Region " Utilitaires "

    ''' <summary>
    ''' Saisie True means an input is in progress. Every tab except the selected one is then
    ''' disabled, so the user cannot leave the tab mid-edit.
    ''' </summary>
    Private Sub ModeControlAide(ByVal Saisie As Boolean)
        '----------------------------------------------
        '           Gestion des tabs
        '----------------------------------------------
        Dim tabTab As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each tabTab In tabAide.Tabs
            If tabTab.Selected Then
                tabTab.Enabled = True
            Else
                tabTab.Enabled = Not Saisie
            End If
        Next
        Select Case tabAide.SelectedTab.Key
            Case "Historique"
            Case "Edition"
            Case "Configuration"
                ' And binds tighter than Or in Visual Basic. A bar is therefore enabled when no
                ' input is in progress, or when both other grids are in Consultation. The same
                ' rule applies to the next two lines.
                BoutonsAide.Enabled = Not Saisie Or grdSource.ModeEdit = ModeEdit.Consultation And grdBareme.ModeEdit = ModeEdit.Consultation
                BoutonsSource.Enabled = Not Saisie Or grdAide.ModeEdit = ModeEdit.Consultation And grdBareme.ModeEdit = ModeEdit.Consultation
                BoutonsBareme.Enabled = Not Saisie Or grdSource.ModeEdit = ModeEdit.Consultation And grdAide.ModeEdit = ModeEdit.Consultation
            Case "Raz"
            Case "Attribution"
        End Select
        ' Stores the state in ModeSaisie so that the rest of the form can see it.
        ModeSaisie = Saisie
    End Sub

    Private Sub ChargeTabAide()
        ' Marks the selected tab before it is loaded. ResetTab uses the same Tag flag.
        tabAide.SelectedTab.Tag = True

        Select Case tabAide.SelectedTab.Key
            Case "Historique"
            Case "Edition"
                ChargeTabPageEdition()
            Case "Configuration"
                ChargeTabPageConfiguration()
            Case "RAZ"
                ChargeTabPageRaz()
            Case "Attribution"
                ChargeTabPageAttribution()
        End Select
        ' Every load ends with the form out of input mode.
        ModeControlAide(False)
    End Sub

    ''' <summary>
    ''' After a save or delete, only the selected tab keeps Tag True and every other tab is set back
    ''' to False.
    ''' </summary>
    Private Sub ResetTab()
        Dim i As Integer
        For i = 0 To tabAide.Tabs.Count - 1
            tabAide.Tabs(i).Tag = False
        Next
        tabAide.SelectedTab.Tag = True
    End Sub

#Region " Edition "

    Private Sub ChargeTabPageEdition()
        ' The ValueChanged handler is detached while the period and the saved XML selection are
        ' applied, so loading does not trigger it. It is attached again at the end, which also
        ' avoids a second subscription if the tab is loaded again.
        RemoveHandler dtPeriodeEdition.ValueChanged, AddressOf dtPeriodeEdition_ValueChanged

        '-------------------
        '   Droit accès
        '-------------------

        'Accès au tab 
        Autorisation.AccesTab(Droit.Lecture, CType(tabAide.Tabs.Item("Edition"), Infragistics.Win.UltraWinTabControl.UltraTab))
        '---------------
        '      Grille 
        '---------------

        Call cmdEditerRTFAvisFamille.AccesBoutons(Droit.Lecture)
        Call cmdEditerRTFDecisionAide.AccesBoutons(Droit.Lecture)

        ' Fills the source selection grid that EditionDetail reads through
        ' grdSourceEdition.Valeur.
        grdSourceEdition.Charger(ControlsLook.TS_SelectGrid.TypeGrille.Source)
        '-------------------------
        '        Filtre
        '-------------------------
        InitFilter()

        InitTri()

        dtPeriodeEdition.InitPeriode(TS_Periode.InitDate.DebutFinAnnee)
        EditionUsage.Init()

        ' Cache le HoteBareme si le module n'est pas utilisé
        If Not Bareme.UseBareme OrElse [Global].Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ModuleValraZo) Then
            ' When the Bareme option is off or ModuleValraZo is active, the HoteBareme item is
            ' removed from optEdition and its panel is hidden.
            VELRELIA.Global.Controls.EnleveItemDansUltraOptionSet(optEdition, "HoteBareme")
            pnlHoteBareme.Visible = False
        Else
            pnlHoteBareme.Visible = True
        End If

        '-------------------
        '   Imprimante  
        '-------------------
        cboImprimante.Charger()

        '----------------------
        'Lecture du XML
        '----------------------

        Dim XmlFile As Edition.XMLEdit
        ' Reads the saved selection for the Edition tab page from a file in the filter folder.
        XmlFile = New Edition.XMLEdit(Variables.FilterDir & "\" & 400)
        Call XmlFile.ReadSelect(tabPageEdition)

        AddHandler dtPeriodeEdition.ValueChanged, AddressOf dtPeriodeEdition_ValueChanged
    End Sub


    Private Sub InitFilter()

        Dim FilterPath As String

        ' Each filter gets its file path from the same folder. The recap filter also gets the
        ' period dates and has its history flag set.
        FilterPath = VELRELIA.Global.Variables.FilterDir & "\"

        filterRecap.DateDebut = dtPeriodeEdition.DateDebut
        filterRecap.DateFin = dtPeriodeEdition.DateFin
        filterRecap.FiltreHistorique = True

        filterDetail.Fichier = FilterPath & 401
        filterRecap.Fichier = FilterPath & VELRELIA.Edition.XMLEdit.Vue.EDITION_AIDE_RECAP
        filterParticipationFamille.Fichier = FilterPath & VELRELIA.Edition.XMLEdit.Vue.EDITION_PARTICIPATION_FAMILLE
        filterAvisFamille.Fichier = FilterPath & VELRELIA.Edition.XMLEdit.Vue.EDITION_AVIS_FAMILLE
        filterDecisionAide.Fichier = FilterPath & VELRELIA.Edition.XMLEdit.Vue.EDITION_DECISION_AIDE
    End Sub

    Private Sub InitTri()
        Dim ressTri As New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim value As Infragistics.Win.ValueList
        'Tri Detail
        value = New Infragistics.Win.ValueList()
        ' The -1 item with a blank text comes first and gives an empty sort choice.
        value.ValueListItems.Add(-1, " ")
        value.ValueListItems.Add(VELRELIA.Global.Tri.DivisionHote, ressTri.GetObject(CStr(1)))
        value.ValueListItems.Add(VELRELIA.Global.Tri.HoteDivision, ressTri.GetObject(CStr(2)))
        triDetail.ValueList = value
        ' triParticipationFamille gets a clone taken before CodeAide is added, so only
        ' triHoteBareme's list offers the CodeAide sort.
        triParticipationFamille.ValueList = value.Clone
        'Tri Aide/Barème
        value.ValueListItems.Add(VELRELIA.Global.Tri.CodeAide, ressTri.GetObject(CStr(15)))
        triHoteBareme.ValueList = value.Clone()
    End Sub

    Private Function EditionDetail() As DataSet
        Dim selectSQL As String
        Dim orderSQL As String
        Dim DataSet As New System.Data.DataSet
        Dim SourceId As String

        ' Counts Journal rows that have an Aide as Nb_Repas, grouped by host, division, usage,
        ' debit amount and source.
        selectSQL = "SELECT  TSC_Journal.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, Journal_Mnt_Debit, Journal_Usage,"
        selectSQL &= " COUNT(TSC_Journal.Aide_Id) As Nb_Repas, Source_Lib"
        selectSQL &= " FROM TSC_Journal"
        selectSQL &= "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        selectSQL &= "   LEFT JOIN AID_Aide ON TSC_Journal.Aide_Id = AID_Aide.Aide_Id"
        selectSQL &= "   LEFT JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id"
        selectSQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        selectSQL &= " WHERE  TSC_Journal.Aide_Id Is Not Null"
        selectSQL &= "   AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString) & " "
        ' The upper bound is the day after DateFin with a strict less-than, so the whole last day
        ' is included. For an end of 31/12, actions at 31/12 23:59 match and those from 01/01
        ' onward do not.
        selectSQL &= "   AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString) & " "
        SourceId = grdSourceEdition.Valeur
        ' An empty Valeur means no source filter. Otherwise it is inserted as-is into the IN list,
        ' and the usage filter below works the same way.
        If Not String.Empty.Equals(SourceId) Then
            selectSQL &= " AND AID_Source.Source_Id In (" & SourceId & ")"
        End If
        Dim UsageAide As String = EditionUsage.Valeur
        If Not String.Empty.Equals(UsageAide) Then
            selectSQL &= " AND Journal_Usage IN (" & UsageAide & ")"
        End If
        ' Without a checked detail filter, rows are limited to the user's establishments from
        ' Autorisation.GetListEtab. The Hote_Elecom condition is added only when the UseStagiaire
        ' parameter is false. With the filter checked, its WhereValue is used instead of both
        ' conditions.
        If Not filterDetail.Checked Then
            If Not CBool(Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
                selectSQL &= " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            selectSQL &= " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            selectSQL &= filterDetail.WhereValue & " "
        End If

        selectSQL &= " GROUP BY TSC_Journal.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, TSC_Journal.Hote_Id, " & _
                     " Journal_Usage, Journal_Mnt_Debit, Source_Lib"

        ' HoteDivision sorts by division, then name and first name. Any other value, including the
        ' blank -1, sorts by name then first name. The chosen direction applies only to the first
        ' key.
        Select Case CType(triDetail.DataValue, VELRELIA.Global.Tri)
            Case VELRELIA.Global.Tri.HoteDivision
                orderSQL = " ORDER BY TSF_Division.Division_Divcod " & triDetail.Ordre.ToString & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                orderSQL = " ORDER BY TSF_Hote.Hote_EleNom " & triDetail.Ordre.ToString & ", TSF_Hote.Hote_ElePre "
        End Select

        selectSQL = selectSQL & orderSQL

        ' On a query error the database message is shown and Nothing is returned. An empty result
        ' also returns Nothing, so callers must check for Nothing before using the DataSet.
        If Not Variables.BDD.ExecuteSelect(selectSQL, "EditionDetail", DataSet) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        If DataSet.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If

        Return DataSet
    End Function

#End Region

#End Region

End Class
