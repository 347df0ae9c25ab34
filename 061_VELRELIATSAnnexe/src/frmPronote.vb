' Manages the synchronisation screen for one or all establishments and the per-establishment
' security-key configuration. Tabs load lazily: a tab's Tag is set True once loaded, and selecting
' a tab whose Tag is not True loads it. The configuration grid edits only in-memory rows until the
' validate button runs IsSaisieValide and then UpdateConfig, which writes the changes and reloads
' through SelectConfig. Synchronisation buttons first check that an access token date exists, ask
' for confirmation, then hand the transfer to a remote host whose address is read from the general
' configuration.
Imports System.IO
Imports VELRELIA.ControlsLook

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Shared

Public Class frmPronote


    ''' <summary>
    ''' Read once when the form is built, so a later change to the server address in the
    ''' configuration is only seen by a new instance of the form.
    ''' </summary>
    Private PC_SYNCHRO As String = [Global].Variables.ConfigGeneral.IP_PC_Serveur

    Private Enum Transfert
        AffectationJours
        Previsionnel
        RemonteePresence
    End Enum
    Private Sub frmPronote_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Routes the shared cancel request through the configuration buttons, so it ends in
        ' SelectConfig reloading the grid and dropping unsaved edits.
        AnnulationSaisie = AddressOf BoutonsConfig.PerformAnnulerClick
    End Sub
    Private Sub tabPronote_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabPronote.SelectedTabChanged
        ' A Tag of Nothing or False means the page has not been loaded since the last ResetTab, so
        ' it is filled now; ChargeTabPronote sets the Tag to True so later visits skip the reload.
        If tabPronote.SelectedTab IsNot Nothing AndAlso (tabPronote.SelectedTab.Tag Is Nothing OrElse Not CBool(tabPronote.SelectedTab.Tag)) Then
            ChargeTabPronote()
        End If
    End Sub

    Private Sub cmdAffectationJours_Click(sender As Object, e As EventArgs) Handles cmdAffectationJours.Click
        SynchroPronote([Global].Pronote.TypeTransfert.AffectationJours)
    End Sub

    Private Sub cmdPrevisionnel_Click(sender As Object, e As EventArgs) Handles cmdPrevisionnel.Click
        SynchroPronote([Global].Pronote.TypeTransfert.Previsionnel)
    End Sub

    Private Sub cmdRemonteePresence_Click(sender As Object, e As EventArgs) Handles cmdRemonteePresence.Click
        SynchroPronote([Global].Pronote.TypeTransfert.RemonteePresence)
    End Sub

    Private Sub cmdRapprochement_Click(sender As Object, e As EventArgs) Handles cmdRapprochement.Click
        Try
            If IsSynchroPossible() Then
                ' Value 0 is the all-establishments choice; with it and a first configuration row
                ' on version 2017, the export is refused. For example, all establishments selected
                ' and row 0 holding 2017 shows the warning; picking one establishment skips this
                ' branch.
                If cboEtab.Value = 0 AndAlso cboEtab.Rows.Count > 0 AndAlso grdConfig.Rows(0).Cells("config_versionpronote").Value = "2017" Then
                    ' Seul l'intitulé NUM ETABLISSEMENT DU BATIMENT est exporté pour le rapprochement.
                    ' pour tous les établissements, sauf un seul en version 2017 de PRONOTE.
                    ' Il faut donc choisir UN seul établissement et remplacer la version
                    Dim listeEtab = [Global].Variables.ListEtabConfig
                    MessageBox.Show("Il n'est pas possible de faire un rapprochement" & vbCrLf &
                                    "sur tous les établissements en version 2017 de PRONOTE." & vbCrLf & vbCrLf &
                                    "Veuillez sélectionner un établissement à rapprocher." & vbCrLf,
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Else
                    ' When the commensal check fails, the user may still go on after a warning;
                    ' when it passes, a plain confirmation is asked instead. Either way a No
                    ' answer leaves before any file is written.
                    If Not IsComnensauxInDivProfPers() Then
                        If MessageBox.Show("Vous n'avez pas attribué de division 'Personnel' ou 'Professeur' aux commensaux." & vbCrLf &
                                           "Ils n'auront donc pas d'identifiant dans PRONOTE et ne pourront pas accéder directement à l'espace numérique depuis PRONOTE." & vbCrLf & vbCrLf &
                                           "Voulez-vous continuer quand même ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                            Exit Sub
                        End If
                    Else
                        If MessageBox.Show("Exporter les données de LORBEVO pour le rapprochement avec PRONOTE ?" & vbCrLf & vbCrLf &
                                           "Remarque: Les élèves sans date de naissance dans LORBEVO ne seront pas rapprochés dans PRONOTE.", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    End If

                    ExportRapprochement()
                End If
            End If
        Catch ex As Exception
            ' Also reports the exception thrown by ExportRapprochement when the export program
            ' ends with a non-zero exit code.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdActualiser_Click(sender As Object, e As EventArgs) Handles cmdActualiser.Click
        ' Transfer dates are kept per establishment, so the all-establishments value 0 (or a
        ' negative one) is rejected here.
        If cboEtab.Value <= 0 Then
            MessageBox.Show("Veuillez sélectionner un établissement pour actualiser les dates de transfert.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ActualiserDateTransfert()

    End Sub

    Private Sub BoutonsConfig_AnnulerClick() Handles BoutonsConfig.AnnulerClick

        ' Reloading from the database discards every edit made since the modify click;
        ' ModifGridConfig then puts the grid back in read mode and re-enables the first tab.
        SelectConfig()
    End Sub

    Private Sub BoutonsConfig_ValiderClick() Handles BoutonsConfig.ValiderClick
        If IsSaisieValide() Then
            UpdateConfig()
        Else
            ' Setting Cancel keeps the buttons in entry mode so the user can correct the version
            ' column instead of losing the edits.
            BoutonsConfig.Cancel = True
        End If
    End Sub

    Private Sub BoutonsConfig_ModifierClick() Handles BoutonsConfig.ModifierClick
        grdConfig.ModeEdit = ModeEdit.Modification
        ModeSaisie = True
        ' The first tab stays disabled during entry and is enabled again by ModifGridConfig when
        ' the grid is reloaded.
        tabPronote.Tabs(0).Enabled = False
    End Sub

    ''' <summary>
    ''' Wired with AddHandler in ModifGridConfig to the editor on the key-date column; the button
    ''' Key chosen there ("add" or "del") picks the action for the row of the clicked cell.
    ''' </summary>
    Private Sub txtEditorAddDelClef_Click(sender As Object, e As EditorButtonEventArgs)
        Dim Row As UltraGridRow = DirectCast(e.Context, UltraGridCell).Row
        Dim key As String = DirectCast(e.Button, KeyedSubObjectBase).Key

        Select Case key
            Case "add" : ImportClefSecurite(Row)
            Case "del" : DelClefSecurite(Row)
        End Select


    End Sub
#Region "Chargement TAB"

    Private Sub ChargeTabPageSynchro()
        ' The transfer dates are refreshed right after the establishment combo is initialised, so
        ' they match its current value.
        cboEtab.InitTous()
        ActualiserDateTransfert()
        Dim vlUsage = [Global].Liste.ListeUsage([Global].Appli.TSAnnexe)
        Dim list As New ArrayList
        Try

            For Each v As ValueListItem In vlUsage.ValueListItems
                ' Every usage except the student one is offered; each kept item copies the list
                ' item's data value and display text into a code/label pair for RempliCombo.
                If v.DataValue <> [Global].Usage.Etudiant Then

                    Dim item As New [Global].Item
                    item.Code = v.DataValue
                    item.Libelle = v.DisplayText
                    list.Add(item)
                End If
            Next
            [Global].Controls.RempliCombo(list, cboUsage)

            ' Any exception while filling the usage combo is caught, so the border styles below
            ' are still applied.
            cboUsage.Value = 3L
        Catch ex As Exception

        End Try
        cboUsage.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Dotted
        cboUsage.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Dotted

    End Sub

    Private Sub ChargeTabPageConfiguration()
        SelectConfig()

    End Sub
    Private Sub ChargeTabPronote()
        ' Marked as loaded before loading, which is the flag tabPronote_SelectedTabChanged tests.
        tabPronote.SelectedTab.Tag = True
        Select Case tabPronote.SelectedTab.Key
            Case "Synchro" : ChargeTabPageSynchro()
            Case "Configuration" : ChargeTabPageConfiguration()
        End Select
    End Sub
    ''' <summary>
    ''' Returns True straight away when application entry 33 is not active. Otherwise it looks for
    ''' divisions whose code starts with "prof" or "perso" (case-insensitive through iLike) that
    ''' hold commensal hosts, limited to the chosen establishment when one is selected. It returns
    ''' True if at least one such division exists, and False on an empty result or a failed query.
    ''' </summary>
    Private Function IsComnensauxInDivProfPers() As Boolean
        Dim result As Boolean
        Dim ds As New DataSet
        Dim szCmd As String

        If Not [Global].Variables.ListAppli(33).IsActivate() Then
            result = True
        Else
            szCmd = "SELECT DISTINCT Division_Divcod"
            szCmd += " FROM TSF_Division"
            szCmd += "   LEFT JOIN TSF_Hote ON TSF_Division.Division_Id = TSF_Hote.Division_Id"
            szCmd += " WHERE (Division_Divcod iLike 'prof%' Or Division_Divcod iLike 'perso%')"
            szCmd += " AND Hote_Elecom = " & [Global].TypeUtilisation.Commensal

            If cboEtab.Value > 0 Then
                szCmd &= " AND TSF_Division.Etab_Id = " & CInt(cboEtab.Value)
            End If

            If Not [Global].Variables.BDD.ExecuteSelect(szCmd, "division", ds) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName,
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                result = False

            Else
                result = (ds.Tables(0).Rows.Count > 0)
            End If

        End If
        Return result
    End Function
    Private Sub ExportRapprochement()

        ' The export program reads its filter from FicEntree and writes its result to FicSortie;
        ' both are deleted first so that stale files from an earlier run are not read or shown.
        Dim FicSortie As String = [Global].Variables.AppDir & "\Echanges\RapprochementIdentites_LORBEVO.xml"
        Dim FicEntree = String.Format("{0}\Temp\FiltreRapprochementPronote.xml", [Global].Variables.AppDir)

        ' Création du fichier xml temporaire pour filtrer sur le num Etablissement
        If File.Exists(FicEntree) Then File.Delete(FicEntree)
        ' The filter file is an appSettings table of key/value rows; the establishment value
        ' passed here may be 0 when all establishments are selected.
        Dim dsParams As New DataSet
        dsParams.Tables.Add("appSettings")
        dsParams.Tables(0).Columns.Add("key")
        dsParams.Tables(0).Columns.Add("value")
        dsParams.Tables(0).Rows.Add("cboEtab", cboEtab.Value)
        dsParams.Tables(0).Rows.Add("FilterChecked", "True")
        dsParams.Tables(0).Rows.Add("chkSupprime", "False")
        dsParams.WriteXml(FicEntree)

        ' The outgoing-division display setting is forced off while the export runs and restored
        ' afterwards to the value read here, which defaults to False when unset.
        Dim useDivSortante As Boolean = [Global].Variables.ConfigTS.Value("bVisuDivisionSortante", False)
        [Global].Variables.ConfigTS.SetValue("bVisuDivisionSortante", False)
        If File.Exists(FicSortie) Then File.Delete(FicSortie)

        Dim processExport As New Process()
        processExport.StartInfo.FileName = [Global].Variables.AppDir & "\BIN\Export.exe"
        processExport.StartInfo.Arguments = String.Format("-e 22 -h ""{0}"" -f 1 -s ""{1}""", FicEntree, FicSortie)

        processExport.Start()
        ' Blocks the form until the export program exits, so ExitCode can be read below.
        processExport.WaitForExit()

        If MessageBox.Show("Exportation terminée vers le fichier: '" & FicSortie & "'" & vbCrLf &
                        "Voulez-vous ouvrir l'explorateur de fichier ?",
                        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information,
                        MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\explorer.exe", "/select,""" & FicSortie & """")
        End If

        ' Restored before the exit code is checked, so a failed export still gets its setting back
        ' before the exception is thrown.
        [Global].Variables.ConfigTS.SetValue("bVisuDivisionSortante", useDivSortante)

        If processExport.ExitCode <> 0 Then
            Throw New Exception("Erreur lors de l'exportation du fichier des hôtes pour le rapprochement d'identité PRONOTE.")
        End If

    End Sub
    Private Sub ResetTab()
        ' Marks every tab as not loaded, then only the current one as loaded, so moving to another
        ' tab reloads it from fresh data.
        For i = 0 To tabPronote.Tabs.Count - 1
            tabPronote.Tabs(i).Tag = False
        Next
        tabPronote.SelectedTab.Tag = True
        If tabPronote.SelectedTab.Key = "Synchro" Then
            tabPronote.SelectedTab.Tag = True
        End If
    End Sub

    Private Sub ActualiserDateTransfert()
        ' A Date equal to Nothing is the default DateTime value and is shown as "Aucune"; the same
        ' test is repeated for each of the three transfer kinds.
        Dim date_tmp As Date = [Global].Pronote.GetDateSynchroOk(cboEtab.Value, [Global].SousActe.AffectationJour)
        If date_tmp = Nothing Then
            lblDateAffectationJours.Text = "Aucune"
        Else
            lblDateAffectationJours.Text = date_tmp.ToString
        End If

        date_tmp = [Global].Pronote.GetDateSynchroOk(cboEtab.Value, [Global].SousActe.RemonteePrevi)
        If date_tmp = Nothing Then
            lblDatePrevisionnel.Text = "Aucune"
        Else
            lblDatePrevisionnel.Text = date_tmp.ToString
        End If

        date_tmp = [Global].Pronote.GetDateSynchroOk(cboEtab.Value, [Global].SousActe.RemonteePresence)
        If date_tmp = Nothing Then
            lblDateRemonteePresence.Text = "Aucune"
        Else
            lblDateRemonteePresence.Text = date_tmp.ToString
        End If

    End Sub
    Private Function IsSynchroPossible() As Boolean
        ' A missing token date for the chosen establishment blocks both the synchronisation
        ' buttons and the reconciliation export.
        If [Global].Pronote.GetDateAccessToken(cboEtab.Value) = Nothing Then
            MessageBox.Show("Vous devez importer la clé de sécurité PRONOTE ou activer la synchronisation avant d'utiliser cette fonctionnalité.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function
    Private Sub SynchroPronote(typeTransfert As [Global].Pronote.TypeTransfert)
        Dim message As String = ""
        If Not IsSynchroPossible() Then Exit Sub

        ' Only the explanatory first part of the prompt depends on the transfer kind; the closing
        ' question is added for all of them.
        Select Case typeTransfert
            Case [Global].Pronote.TypeTransfert.AffectationJours
                message = "Cette opération peut être effectuée manuellement dans le cas" & vbCrLf
                message = message & "d'un changement sur les droits de passage au Self." & vbCrLf & vbCrLf
            Case [Global].Pronote.TypeTransfert.Previsionnel
                message = "Cette opération peut être effectuée manuellement" & vbCrLf
                message = message & "AVANT l'ouverture du Self. " & vbCrLf
                message = message & "Les hôtes absents dans PRONOTE" & vbCrLf
                message = message & "seront mis en opposition dans LORBEVO." & vbCrLf & vbCrLf
            Case [Global].Pronote.TypeTransfert.RemonteePresence
                message = "Cette opération peut être effectuée manuellement" & vbCrLf
                message = message & "APRES les passages au Self. " & vbCrLf
                message = message & "Les hôtes présent/absents au Self" & vbCrLf
                message = message & "seront mis à jour dans PRONOTE." & vbCrLf & vbCrLf
        End Select
        message = message & "Etes-vous sûr de vouloir réaliser cette opération ?"
        If MessageBox.Show(message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The wait cursor is set before the remote call and reset after the Try, so it is
            ' restored whether the call succeeds or fails.
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

            Try

                Dim Param As New ClientWinSock.Remote(Me.PC_SYNCHRO)

                ' Passes the selected establishment, the selected usage and the transfer kind to
                ' the remote host at PC_SYNCHRO; any failure is reported but not retried.
                Param.SynchroPronote(cboEtab.Value, cboUsage.Value, typeTransfert)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Curseur)
        End If

    End Sub
    Private Sub DelClefSecurite(row As UltraGridRow)
        ' Nothing is removed if the row has no UAI number or no key date yet.
        If row.Cells!EtabInfos_Num_Etab.Text = "" OrElse row.Cells!config_dateaccesstoken.Text = "" Then
            MessageBox.Show("Rien à supprimer", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If MessageBox.Show("Si vous supprimez la clef de sécurité," & vbCrLf &
                           "les synchronisations PRONOTE sur cet établissement" & vbCrLf &
                           "ne seront plus actives." & vbCrLf & vbCrLf &
                           "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

            ' Only the grid row changes here; the stored token is deleted later, when UpdateConfig
            ' sees DBNull in a changed row after validation.
            row.Cells!Config_DateAccessToken.Value = DBNull.Value
            row.Cells!Config_ActiveSynchro.Value = False
            row.Selected = True
        End If
    End Sub

    Private Sub ImportClefSecurite(row As UltraGridRow)
        ' A UAI number is required because imported keys are matched to other rows by that number
        ' below.
        If row.Cells!EtabInfos_Num_Etab.Text = "" Then
            MessageBox.Show("Vous devez configurer le numéro d'établissement UAI avant d'importer la clef de sécurité." & vbCrLf &
                            "Veuillez le renseigner dans le menu Configuration / Etablissement.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim ofd As New OpenFileDialog
        ofd.Filter = "Fichiers XML (*.xml)|*.xml"
        ofd.Multiselect = False
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True

        If ofd.ShowDialog = DialogResult.OK Then

            Try
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
                Dim objPronote As New [Global].Pronote
                ' The token file is decoded first; if this throws, the row is left unchanged and
                ' the error is shown.
                objPronote.DecrypteAccessToken(ofd.FileName)

                ' The hidden fileName column carries the chosen path to UpdateConfig, which
                ' imports the file again when the edits are validated.
                row.Cells!fileName.Value = ofd.FileName

                row.Cells!Config_DateAccessToken.Value = objPronote.DateAccessToken
                row.Cells!Config_ActiveSynchro.Value = True

                ' Mise à jour des lignes des autres établissements de la même entité / Num Etab PP
                For Each rowGrid As UltraGridRow In grdConfig.Rows
                    ' Rows whose UAI matches case-insensitively (for example "0123abc" and
                    ' "0123ABC") but that belong to another establishment get the same file, key
                    ' date, activation and version.
                    If rowGrid.Cells!EtabInfos_Num_Etab.Text.ToUpper.Equals(row.Cells!EtabInfos_Num_Etab.Text.ToUpper) AndAlso rowGrid.Cells!Etab_Id.Value <> row.Cells!Etab_Id.Value Then
                        rowGrid.Cells!fileName.Value = ofd.FileName
                        rowGrid.Cells!Config_DateAccessToken.Value = objPronote.DateAccessToken
                        rowGrid.Cells!Config_ActiveSynchro.Value = True
                        rowGrid.Cells!Config_VersionPronote.Value = row.Cells!Config_VersionPronote.Value
                    End If
                Next

            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Curseur)
            End Try
        End If
    End Sub

    Private Function IsSaisieValide() As Boolean
        Dim listeVersions As New List(Of String)

        For Each rowGrid As UltraGridRow In grdConfig.Rows
            ' Collects the distinct version values across all rows; for example rows on 2017, 2018
            ' and 2018 give two distinct values, so validation fails.
            If Not listeVersions.Contains(CStr(rowGrid.Cells!Config_VersionPronote.Value)) Then
                listeVersions.Add(CStr(rowGrid.Cells!Config_VersionPronote.Value))
            End If
        Next

        If listeVersions.Count > 1 Then
            MessageBox.Show("Vous ne pouvez pas configurer des versions PRONOTE différentes par établissement.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    Private Sub ModifGridConfig()
        With grdConfig.Bands(0)
            .Columns!Etab_Nom.Header.Caption = "Etablissement"
            .Columns!EtabInfos_Num_Etab.Header.Caption = "UAI"
            .Columns!Config_DateAccessToken.Header.Caption = "Date de la clef de sécurité"
            .Columns!Config_ActiveSynchro.Header.Caption = "Activer"
            .Columns!Config_VersionPronote.Header.Caption = "Version PRONOTE"
            .Columns!Config_Id.Hidden = True
            .Columns!Etab_Id.Hidden = True
            .Columns!fileName.Hidden = True


            ' Name and UAI cells select the whole row on click and cannot be edited, so only the
            ' activation, version and key columns take input.
            .Columns!Etab_Nom.CellClickAction = CellClickAction.RowSelect
            .Override.BorderStyleRow = UIElementBorderStyle.None

            .Columns!EtabInfos_Num_Etab.CellClickAction = CellClickAction.RowSelect
            .Override.BorderStyleRow = UIElementBorderStyle.None

            .Override.BorderStyleRow = UIElementBorderStyle.None
            .Columns!Etab_Nom.CellActivation = Activation.NoEdit
            .Columns!EtabInfos_Num_Etab.CellActivation = Activation.NoEdit

            ' The key date cannot be typed in; it changes only through the add and delete buttons
            ' of the editor set up below.
            .Columns!Config_DateAccessToken.CellActivation = Activation.NoEdit

            .Columns!Config_DateAccessToken.Style = ColumnStyle.DateTime
            .Columns!EtabInfos_Num_Etab.CellAppearance.TextHAlign = HAlign.Right
            .Columns!Config_DateAccessToken.CellAppearance.TextHAlign = HAlign.Center
            ' A new editor and a new event handler are made each time the grid is reloaded.
            Dim txtEditor As New UltraTextEditor, btnAdd As New EditorButton, btnDel As New EditorButton
            btnAdd.Text = "..."
            btnDel.Appearance.Image = My.Resources.remove
            btnAdd.Key = "add"
            btnDel.Key = "del"
            txtEditor.ButtonsRight.Add(btnAdd)
            txtEditor.ButtonsRight.Add(btnDel)
            .Columns!Config_DateAccessToken.EditorControl = txtEditor
            .Columns!Config_DateAccessToken.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
            AddHandler txtEditor.EditorButtonClick, AddressOf txtEditorAddDelClef_Click
            .Columns!Config_VersionPronote.Style = ColumnStyle.DropDownList
            .Columns!Config_VersionPronote.ValueList = GetVersionsPronote()
            ' The version column is limited to the two values from GetVersionsPronote.
            .Columns!Config_VersionPronote.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns!Config_VersionPronote.Width = 100
            .Columns!Etab_Nom.Width = 250
            .Columns!EtabInfos_Num_Etab.Width = 95
            .Columns!Config_DateAccessToken.Width = 150

        End With

        grdConfig.AutoFitStyle = AutoFitStyle.ExtendLastColumn

        ' Each reload puts the grid back in read mode and leaves entry mode, which closes the edit
        ' cycle started by the modify button.
        grdConfig.ModeEdit = ModeEdit.Lecture

        ModeSaisie = False
        tabPronote.Tabs(0).Enabled = True
    End Sub

    ''' <summary>
    ''' The data values are the numbers 2017 and 2018; the second one stands for 2018 and any later
    ''' version.
    ''' </summary>
    Private Function GetVersionsPronote()
        Dim vl = New ValueList
        vl.ValueListItems.Add(New ValueListItem(2017, "2017"))
        vl.ValueListItems.Add(New ValueListItem(2018, "2018 et sup."))
        Return vl
    End Function

    Private Sub ModeControlConfig(ByVal Saisie As Boolean)
        Dim Tab As UltraTab
        For Each Tab In tabPronote.Tabs
            If Tab.Selected Then
                Tab.Enabled = True
            Else
                ' Parsed as Enabled = (Saisie = False): unselected tabs are disabled while in
                ' entry mode and enabled otherwise, while the selected tab is always enabled.
                Tab.Enabled = Saisie = False
            End If
        Next
        Select Case tabPronote.SelectedTab.Key
            Case "Synchronisation"
            Case "Configuration"

        End Select
        ModeSaisie = Saisie
    End Sub
    Private Sub SelectConfig()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim szCmd As String
        ' The LEFT JOIN keeps establishments that have no configuration row, leaving their
        ' configuration columns null; the empty fileName column is there to receive the path of a
        ' newly imported key.
        szCmd = "  SELECT Config_Id, TSF_Etab.Etab_Id, Etab_Nom, EtabInfos_Num_Etab, Config_DateAccessToken, Config_VersionPronote, Config_ActiveSynchro, " &
            " ''::varchar as fileName"
        szCmd += " FROM TSF_Etab"
        szCmd += "   LEFT JOIN PRO_Config ON TSF_Etab.Etab_Id = PRO_Config.Etab_Id"
        szCmd += "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        szCmd += " ORDER BY TSF_Etab.Etab_Id"
        Dim ds As New DataSet

        If Not [Global].Variables.BDD.ExecuteSelect(szCmd, "Liste", ds) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' A failed query leaves the previous data source and grid state in place; only a
            ' successful one rebinds and resets the layout.
            grdConfig.DataSource = ds

            ModifGridConfig()
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Curseur)
    End Sub

    Private Sub UpdateConfig()
        Try
            Dim objPronote As New [Global].Pronote

            For Each Row As UltraGridRow In grdConfig.Rows
                ' Only rows edited since the last load are written: a null key date deletes the
                ' stored token by Config_Id, any other value imports from the file named in the
                ' fileName column along with the activation flag and version.
                If Row.DataChanged Then
                    If Row.Cells!Config_DateAccessToken.Value Is DBNull.Value Then

                        If Not [Global].Pronote.DeleteAccessToken(Row.Cells!Config_Id.Value) Then
                            Throw New Exception([Global].Variables.BDD.ErrorMessage)
                        End If
                    Else
                        objPronote.ImportAccessToken(Row.Cells!Etab_Id.Value, Row.Cells!fileName.Value, Row.Cells!Config_ActiveSynchro.Value, Row.Cells!Config_VersionPronote.Value)
                    End If
                End If
            Next
            ' On success the grid is rebuilt from the database; if an exception is thrown, the
            ' reload is skipped and the grid keeps its unsaved values.
            SelectConfig()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

    Function IsConfigOk()
        ' True when the token date lookup for value 0 returns a date other than the default.
        Return [Global].Pronote.GetDateAccessToken(0) <> Nothing
    End Function
    Public Overrides Sub ChargeFeuille()
        ' The form is hidden while loading so that the tab reset below happens before it is shown.
        Me.Visible = False

        ChargeTabPronote()
        ' Runs after the current tab is loaded, so every other tab is marked for reload and only
        ' the current one counts as loaded.
        ResetTab()


        Me.Visible = True
        Me.Focus()
    End Sub
    Public Sub AfficheConfig()
        ' The Configuration tab is selected and the Synchro tab hidden before loading, so
        ' ChargeFeuille loads only the configuration grid before the modal dialog opens.
        Me.tabPronote.SelectedTab = tabPronote.Tabs("Configuration")
        tabPronote.Tabs("Synchro").Visible = False
        Me.ChargeFeuille()
        Me.Visible = False
        Me.ShowDialog(Owner)
    End Sub

End Class
