' Event handlers and loaders for the collectivity configuration area of the form, covering two
' specificities, ValraZo and Alsace. For each specificity, a grid of authorised establishments
' with URL, login and password is filled by SelectConfig from one shared query. The edit buttons
' pass the specificity value to the shared BoutonsConfig_Modifier, _Valider and _Annuler helpers.
' ValraZo handlers apply next-year registrations, reset the current year's files, propagate
' tranches, tariffs and aids through StartTraitement, and test an SFTP login. Alsace handlers test
' web-service authentication, download regional tariffs and send consumptions through a
' stop-processing dialog, while tab Tag values act as Boolean flags managed by ResetTab and
' ChargeTabCollectivite.
Option Explicit On

Imports VELRELIA.Affichage
Imports VELRELIA.RegionConsoClient
Imports VELRELIA.Web
Imports VELRELIA.[Global]
Partial Public Class frmCollectivite
    Inherits Forms.FormTS

#Region "Attributs"

#End Region

#Region "Configuration de la collectivité"

#Region "ValraZo"

    ''' <summary>
    ''' AnneeParam is set to -1 before the check, and that same variable is then given to the apply
    ''' call, so both calls see whatever it holds after the check.
    ''' </summary>
    Private Sub cmdAppliquerAnneeSuivanteValraZo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerAnneeSuivanteValraZo.Click
        Dim AnneeParam As Integer
        Dim Annee As Integer
        Dim msg As String

        Try
            AnneeParam = -1
            If [Global].CollectiviteValraZo.IsApplicationInscriptionsRequise(AnneeParam, True) Then
                If [Global].CollectiviteValraZo.AppliquerInscriptionsAnneeSuivanteValraZo(AnneeParam) Then
                    SelectConfig([Global].CollectiviteSpecificite.ValraZo)
                End If

            Else
                ' The school year starts in the month stored in parameter MoisDebutAnneeSco. With
                ' that parameter at 9, a run in month 3 reports the previous calendar year and a
                ' run in month 10 reports the current one. A non-numeric parameter makes CDbl
                ' throw, and the Catch below shows that error.
                Annee = CInt(IIf(Now.Month >= CDbl(Variables.ListParametre("MoisDebutAnneeSco").Parametre_Valeur), Now.Year, Now.Year - 1))
                msg = "Les inscriptions pour " & CStr(Annee) & " n'ont plus à être appliquées."

                MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Two gates protect this destructive reset. Any answer but Yes, including Cancel, aborts, and
    ''' IsHyperOk must then also pass before anything is deleted.
    ''' </summary>
    Private Sub cmdRazDossiersValraZo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRazDossiersValraZo.Click
        Dim msg As String
        Dim Annee As Integer

        msg = "Vous êtes sur le point de supprime TOUS les dossiers de l'année en cours." & ControlChars.CrLf & _
                "Etes-vous sûr ?"

        If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return
        If Not Passe.Hyper.IsHyperOk() Then Return

        Try
            ' The wait cursor is put back in the Finally block, so it is restored even when
            ' RazDossiersValraZo throws.
            Cursor.Current = Cursors.WaitCursor

            Annee = -1  'Annee en cours

            ' The configuration grid is reloaded only when the reset reports success.
            If [Global].CollectiviteValraZo.RazDossiersValraZo(Annee) Then
                SelectConfig([Global].CollectiviteSpecificite.ValraZo)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try
    End Sub

    Private Sub cmdTelechargerInformationValraZo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTelechargerInformationValraZo.Click
        RecupererInformationsValraZo()
    End Sub

    Private Sub cmdAppliquerInfosValraZo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerInfosValraZo.Click
        Dim msg As String, AppliquerDateReprise As Boolean = True
        Dim resultat As String = ""
        Dim Annee As Integer

        ' Same school-year rule as the registration handler: the current year from month
        ' MoisDebutAnneeSco onward, the previous year before it.
        Annee = CInt(IIf(Now.Month >= CDbl(Variables.ListParametre("MoisDebutAnneeSco").Parametre_Valeur), Now.Year, Now.Year - 1))

        msg = "Vous êtes sur le point d'appliquer les tranches, tarifs et aides de l'année " & CStr(Annee) & "."
        ' The duration warning is added only when the ListAppli entry at index 11 is active.
        If Variables.ListAppli.Item(11).IsActivate Then
            msg += ControlChars.CrLf & "Cette opération peut durer pusieurs minutes."
            msg += ControlChars.CrLf & "Veuillez patienter jusqu'à l'affichage du message de fin."
        End If

        msg += ControlChars.CrLf & ControlChars.CrLf & "Voulez-vous continuer ?"
        If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        ' The button panel stays disabled while propagation runs and is enabled again at the end,
        ' so the operation cannot be started twice.
        pnlBoutonsInformationsValraZo.Enabled = False

        ' The array passes Annee, resultat, False, AppliquerDateReprise and True to PropagerInfos
        ' in that order. It holds the string value, not the local variable, so the worker cannot
        ' send a message back through resultat.
        StartTraitement(New Threading.ParameterizedThreadStart(AddressOf PropagerInfos), _
                        New Object() {Annee, resultat, False, AppliquerDateReprise, True}, Nothing)

        ' The outcome is read from the _PropagerInfos_Error field right after StartTraitement
        ' returns. An empty string is treated as success.
        resultat = _PropagerInfos_Error

        If resultat.Length > 0 Then
            MessageBox.Show(resultat, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else
            ' On success the grid is reloaded before the confirmation message, so the user sees
            ' the applied data.
            SelectConfig([Global].CollectiviteSpecificite.ValraZo)
            MessageBox.Show("Informations appliquées avec succès.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

        pnlBoutonsInformationsValraZo.Enabled = True
    End Sub

    ''' <summary>
    ''' Entering edit mode requires IsHyperOk; otherwise Cancel is set on the button bar and no edit
    ''' setup is done.
    ''' </summary>
    Private Sub BoutonsConfigValraZo_ModifierClick() Handles BoutonsConfigValraZo.ModifierClick
        If Passe.Hyper.IsHyperOk Then
            BoutonsConfig_Modifier([Global].CollectiviteSpecificite.ValraZo)

            ' Label columns are set to RowSelect so clicking them selects the row instead of
            ' editing the label. Focus is then placed on the editable code column.
            grdRegimeEleveRegimeValraZo.Bands(0).Columns("Regime_Lib").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            grdRegimeEleveRegimeValraZo.CellFocus(0, grdRegimeEleveRegimeValraZo.Bands(0).Columns("CodeRegion"))

            grdBaremeTarifValraZo.Bands(0).Columns("Bareme_Lib").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            ' Focus is moved only when the tariff grid has at least one row.
            If grdBaremeTarifValraZo.Rows.Count > 0 Then grdBaremeTarifValraZo.CellFocus(0, grdBaremeTarifValraZo.Bands(0).Columns("Tarif_Id"))

        Else
            BoutonsConfigValraZo.Cancel = True
        End If
    End Sub

    Private Sub BoutonsConfigValraZo_ValiderClick() Handles BoutonsConfigValraZo.ValiderClick
        BoutonsConfig_Valider([Global].CollectiviteSpecificite.ValraZo)
    End Sub

    Private Sub BoutonsConfigValraZo_AnnulerClick() Handles BoutonsConfigValraZo.AnnulerClick
        BoutonsConfig_Annuler([Global].CollectiviteSpecificite.ValraZo)
    End Sub

    Private Sub cmdTestConnexionServiceValraZo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestConnexionServiceValraZo.Click
        Dim url As String, NomUtilisateur As String, MotDePasse As String
        Dim msg As String
        Dim ligne As Infragistics.Win.UltraWinGrid.UltraGridRow

        Try
            Me.cmdTestConnexionServiceValraZo.Enabled = False
            Me.cmdTestConnexionServiceValraZo.Refresh()

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ligne = Nothing
            ' With more than one row, read mode needs exactly one selected row and edit mode uses
            ' the active row. With a single row, that row is used. For example, three rows in read
            ' mode with two selected leave ligne at Nothing, which raises the message below.
            If grdConfigValraZo.Rows.Count > 1 Then
                If Me.grdConfigValraZo.ModeEdit = ControlsLook.ModeEdit.Lecture Then
                    If grdConfigValraZo.Selected.Rows.Count = 1 Then
                        ligne = grdConfigValraZo.Selected.Rows(0)
                    End If
                Else
                    ligne = grdConfigValraZo.ActiveRow
                End If
            Else
                ligne = grdConfigValraZo.Rows(0)
            End If

            If ligne Is Nothing Then
                Throw New Exception("Veuillez sélectionner une ligne dans le tableau " & _
                "ci-dessous pour tester les paramètres de connexion.")
            End If

            url = ""
            NomUtilisateur = ""
            MotDePasse = ""

            ' Values come from the displayed cell text, so in edit mode an uncommitted value
            ' already typed in the cell is tested.
            url = CStr(ligne.Cells("EtabConfig_Url").Text)
            NomUtilisateur = CStr(ligne.Cells("EtabConfig_Login").Text)
            MotDePasse = CStr(ligne.Cells("EtabConfig_Pwd").Text)

            ' Fields are checked in the order URL, user, password, and only the first empty one is
            ' reported.
            If String.IsNullOrEmpty(url) Then Throw New Exception("Veuillez indiquer l'URL d'échange.")
            If String.IsNullOrEmpty(NomUtilisateur) Then Throw New Exception("Veuillez indiquer l'utilisateur.")
            If String.IsNullOrEmpty(MotDePasse) Then Throw New Exception("Veuillez indiquer le mot de passe.")

            msg = ""

            ' Port 22 is passed explicitly. On failure, msg may carry a detail that is appended
            ' after a blank line only when it is non-empty.
            If SFTP.IsConnexionOk(url, msg, NomUtilisateur, MotDePasse, 22) Then
                ' The cursor is reset before the success dialog so it does not display under the
                ' wait cursor; the Finally block resets it again.
                Cursor.Current = System.Windows.Forms.Cursors.Default

                MessageBox.Show("Connexion réussie.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                Throw New Exception("Erreur de connexion, vérifiez les informations saisies." & IIf(msg.Length > 0, ControlChars.CrLf & ControlChars.CrLf & "Détail :" & msg, ""))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' The Finally block re-enables the button on every outcome. Refresh repaints it at
            ' once because the handler blocks the UI thread while it works.
            Me.cmdTestConnexionServiceValraZo.Enabled = True
            Me.cmdTestConnexionServiceValraZo.Refresh()

            Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try
    End Sub

    Private Sub optEditionValraZo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionValraZo.ValueChanged
        ' The explanation checkbox is usable only when the selected edition is
        ' TotalRepasReelsPrisParQualiteTranche.
        chkEditionValraZo_RepasPris_Explication.Enabled = (optEditionValraZo.Value = "TotalRepasReelsPrisParQualiteTranche")
    End Sub

    Private Sub cmdImprimerValraZo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerValraZo.Click
        ' Printing runs through StartTraitement, with the main form's progress bar given for
        ' feedback.
        StartTraitement(New Threading.ThreadStart(AddressOf EditionImpressionValraZo), Variables.fMain.ProgressBar)
    End Sub

#End Region

#Region "Alsace"

    ''' <summary>
    ''' This method has no Handles clause, so it runs only where AddHandler attaches it.
    ''' </summary>
    Private Sub tabAlsace_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ChargeTabAlsace()
    End Sub


    Private Sub BoutonsConfigAlsace_ModifierClick() Handles BoutonsConfigAlsace.ModifierClick
        BoutonsConfig_Modifier([Global].CollectiviteSpecificite.Alsace)
    End Sub

    Private Sub BoutonsConfigAlsace_ValiderClick() Handles BoutonsConfigAlsace.ValiderClick
        BoutonsConfig_Valider([Global].CollectiviteSpecificite.Alsace)
    End Sub

    Private Sub BoutonsConfigAlsace_AnnulerClick() Handles BoutonsConfigAlsace.AnnulerClick
        BoutonsConfig_Annuler([Global].CollectiviteSpecificite.Alsace)
    End Sub

    Private Sub cmdTestConnexionServiceAlsace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestConnexionServiceAlsace.Click
        Dim url As String, NomUtilisateur As String, MotDePasse As String, UrlWebService As String
        Dim service As VELRELIA.RegionConsoClient.RegionAlsace
        Dim res As VELRELIA.RegionConsoClient.Resultat
        Dim ligne As Infragistics.Win.UltraWinGrid.UltraGridRow

        Try
            Me.cmdTestConnexionServiceAlsace.Enabled = False
            Me.cmdTestConnexionServiceAlsace.Refresh()

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ligne = Nothing
            ' Row choice follows the same rules as the ValraZo connection test: exactly one
            ' selected row in read mode, the active row in edit mode, or the only row.
            If grdConfigAlsace.Rows.Count > 1 Then
                If Me.grdConfigAlsace.ModeEdit = ControlsLook.ModeEdit.Lecture Then
                    If grdConfigAlsace.Selected.Rows.Count = 1 Then
                        ligne = grdConfigAlsace.Selected.Rows(0)
                    End If
                Else
                    ligne = grdConfigAlsace.ActiveRow
                End If
            Else
                ligne = grdConfigAlsace.Rows(0)
            End If

            If ligne Is Nothing Then
                Throw New Exception("Veuillez sélectionner une ligne dans le tableau " & _
                "ci-dessous pour tester les paramètres de connexion.")
            End If

            url = ""
            NomUtilisateur = ""
            MotDePasse = ""

            url = ligne.Cells("EtabConfig_Url").Text
            NomUtilisateur = ligne.Cells("EtabConfig_Login").Text
            MotDePasse = ligne.Cells("EtabConfig_Pwd").Text

            If String.IsNullOrEmpty(url) Then Throw New Exception("Veuillez indiquer l'URL du service Web.")
            If String.IsNullOrEmpty(NomUtilisateur) Then Throw New Exception("Veuillez indiquer l'utilisateur.")
            If String.IsNullOrEmpty(MotDePasse) Then Throw New Exception("Veuillez indiquer le mot de passe.")

            res = New VELRELIA.RegionConsoClient.Resultat()
            service = New VELRELIA.RegionConsoClient.RegionAlsace()

            ' The stored URL is passed through GetUrlWebService before being assigned, so the grid
            ' value is not used as the service address as-is.
            UrlWebService = GetUrlWebService(url)

            service.Url = UrlWebService

            ' Expect100Continue is a process-wide ServicePointManager setting. Turning it off
            ' stops later HTTP posts from sending the Expect: 100-continue header, including
            ' requests unrelated to this service.
            System.Net.ServicePointManager.Expect100Continue = False

            res = service.authentification(NomUtilisateur, MotDePasse)

            ' A failed authentication is not an exception. The service returns resultat False, and
            ' its own message is shown as an error.
            If res.resultat Then
                MessageBox.Show("La connexion au site de la Région est disponible", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(res.message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.cmdTestConnexionServiceAlsace.Enabled = True
            Me.cmdTestConnexionServiceAlsace.Refresh()

            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Any exception while switching to edit mode is swallowed, so the form simply stays in its
    ''' current mode.
    ''' </summary>
    Private Sub BoutonsTarifsAlsace_ModifierClick() Handles BoutonsTarifsAlsace.ModifierClick
        Try
            ModeControlCollectivite(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BoutonsTarifsAlsace_AnnulerClick() Handles BoutonsTarifsAlsace.AnnulerClick
        ' The tariffs are reloaded first, discarding unsaved edits before leaving edit mode.
        SelectTarifs()
        ModeControlCollectivite(False)
    End Sub

    Private Sub BoutonsTarifsAlsace_ValiderClick() Handles BoutonsTarifsAlsace.ValiderClick
        UpdateTarifs()

        ' After saving, InitEtab refreshes the global establishment data so other screens see the
        ' new tariffs.
        GlobalInit.InitEtab()

        ModeControlCollectivite(False)
    End Sub

    Private Sub cmdTelechargerTarifsAlsace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTelechargerTarifsAlsace.Click
        Dim ligne As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim i As Integer, EtabId As String, login As String, mdp As String, url As String
        Dim region As RegionAlsace
        Dim res As VELRELIA.RegionConsoClient.Resultat

        Try
            Me.cmdTelechargerTarifsAlsace.Enabled = False
            Me.cmdTelechargerTarifsAlsace.Refresh()

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Exit Sub inside the Try still runs the Finally block, which re-enables the button
            ' and restores the cursor.
            If Not IsConfigRenseignee([Global].CollectiviteSpecificite.Alsace) Then
                MessageBox.Show("La configuration n'est pas renseignée.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Only the first row with a non-empty trimmed URL is used, because Exit For follows
            ' the call. For example, if row 0 has no URL and row 1 has one, row 1's establishment
            ' and credentials are used. If no row has a URL, the loop ends silently.
            For i = 0 To grdConfigAlsace.Rows.Count - 1
                ligne = grdConfigAlsace.Rows.Item(i)

                ' CInt on an empty or non-numeric Etab_Id throws, and the Catch shows that error.
                EtabId = ligne.Cells("Etab_Id").Text.Trim()
                url = ligne.Cells("EtabConfig_Url").Text.Trim()
                login = ligne.Cells("EtabConfig_Login").Text.Trim()
                mdp = ligne.Cells("EtabConfig_Pwd").Text.Trim()

                If url.Length > 0 Then
                    'service web avec l'ID de l'établissement
                    region = New RegionAlsace(CInt(EtabId), login, mdp, GetUrlWebService(url))

                    System.Net.ServicePointManager.Expect100Continue = False

                    res = region.ObtenirTarifsRegion()

                    If res.resultat Then
                        ' The tariff grid is refreshed only when the download succeeds; the
                        ' service message is shown in both cases.
                        SelectTarifs()
                        MessageBox.Show(res.message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(res.message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    Exit For
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.cmdTelechargerTarifsAlsace.Enabled = True
            Me.cmdTelechargerTarifsAlsace.Refresh()

            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Private Sub cmdEnvoyerConsos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnvoyerConsos.Click
        Dim QteTarifGround As Integer, QteTarifLorbeVo As Integer, msg As String

        Try
            ' The configuration check runs before the button is disabled. Every later Exit Sub
            ' still goes through the Finally block.
            If Not IsConfigRenseignee([Global].CollectiviteSpecificite.Alsace) Then
                MessageBox.Show("La configuration n'est pas renseignée.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Me.cmdEnvoyerConsos.Enabled = False
            Me.cmdEnvoyerConsos.Refresh()

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' A value of 0 in the establishment combo means no establishment is selected.
            If CInt(Me.cboExportEtab.Value) = 0 Then
                MessageBox.Show("Veuillez sélectionner un établissement dans la liste déroulante des établissements.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The number of tariffs mapped to the Region is compared with the local count. For
            ' example, 0 mapped stops the send; 8 mapped against 10 local asks for confirmation;
            ' 10 against 10 sends without asking. Only No aborts the YesNo prompt.
            QteTarifGround = RegionAlsace.GetNbTarifsRegionAffectes()
            QteTarifLorbeVo = RegionAlsace.GetNbTarifsLorbeVo()

            If QteTarifGround = 0 Then
                MessageBox.Show("Veuillez configurer les tarifs.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            ElseIf QteTarifGround < QteTarifLorbeVo Then
                msg = "Les tarifs LorbeVo n'ont pas tous de correspondance avec les tarifs Région. "
                msg += "Seules les consommations rattachées à des tarifs associés à la Région seront envoyées." & ControlChars.CrLf
                msg += "Souhaitez-vous envoyer les consommations ?"
                If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            'Récupération des données qui vont être exportées
            fStopTraitement = New Forms.frmStopTraitement()
            ' The thread is not started here; it is handed to the dialog as ThreadAppele.
            ' ShowDialog keeps this handler waiting until the dialog closes, so the button is
            ' re-enabled only afterwards.
            fStopTraitement.ThreadAppele = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf EnvoyerConsos))
            fStopTraitement.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Me.cmdEnvoyerConsos.Enabled = True
            Me.cmdEnvoyerConsos.Refresh()

            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

#End Region

    Private Sub ChargeTabCollectivite()
        ' The selected outer tab's Tag is set to True before its content is loaded. Only the keys
        ' ValraZo and Alsace trigger a load.
        tabCollectivite.SelectedTab.Tag = True

        Select Case tabCollectivite.SelectedTab.Key
            Case "ValraZo" : ChargeTabValraZo()
            Case "Alsace" : ChargeTabAlsace()
        End Select

        ' Loading always ends with the collectivity controls in read mode.
        ModeControlCollectivite(False)
    End Sub

    Private Sub FiltrerOnglets()
        ' Each specificity's tab is shown only when Collectivite reports that specificity in use.
        tabCollectivite.Tabs("ValraZo").Visible = Collectivite.IsSpecificiteUtilisee([Global].CollectiviteSpecificite.ValraZo)
        tabCollectivite.Tabs("Alsace").Visible = Collectivite.IsSpecificiteUtilisee([Global].CollectiviteSpecificite.Alsace)
    End Sub

    Private Sub ResetTab()
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab

        ' Every tab Tag in the three tab sets is cleared to False first. Then only the selected
        ' outer tab and, for ValraZo or Alsace, its selected inner tab are set back to True.
        For Each tab In tabCollectivite.Tabs
            tab.Tag = False
        Next tab

        For Each tab In tabValraZo.Tabs
            tab.Tag = False
        Next tab

        For Each tab In tabAlsace.Tabs
            tab.Tag = False
        Next tab

        tabCollectivite.SelectedTab.Tag = True

        Select Case tabCollectivite.SelectedTab.Key
            Case "ValraZo" : tabValraZo.SelectedTab.Tag = True
            Case "Alsace" : tabAlsace.SelectedTab.Tag = True
        End Select
    End Sub

    Private Sub ChargeTabPageConfiguration(ByVal specificite As [Global].CollectiviteSpecificite)
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim tabs As ControlsLook.TS_TabControl = Nothing, boutons As ControlsLook.TS_BoutonsEditDetail = Nothing, grid As ControlsLook.TS_Grid = Nothing

        Select Case specificite
            ' Only ValraZo and Alsace are mapped. Any other value leaves tabs, boutons and
            ' grid at Nothing and fails on the next line.
            Case [Global].CollectiviteSpecificite.ValraZo : tabs = tabValraZo : boutons = BoutonsConfigValraZo : grid = grdConfigValraZo
            Case [Global].CollectiviteSpecificite.Alsace : tabs = tabAlsace : boutons = BoutonsConfigAlsace : grid = grdConfigAlsace
        End Select

        ' The Configuration tab and its buttons go through the same right,
        ' CollectiviteConfigurationOnglet. Both the buttons and the grid start in read mode before
        ' the data is loaded.
        tab = tabs.Tabs("Configuration")
        Autorisation.AccesTab([Global].Droit.CollectiviteConfigurationOnglet, tab)

        boutons.AccesBoutons([Global].Droit.CollectiviteConfigurationOnglet)
        boutons.ModeEdit = ControlsLook.ModeEdit.Lecture

        grid.ModeEdit = ControlsLook.ModeEdit.Lecture

        SelectConfig(specificite)
    End Sub


    Private Sub SelectConfig(ByVal specificite As [Global].CollectiviteSpecificite)
        Dim req As String, ds As DataSet, grid As ControlsLook.TS_Grid = Nothing

        Select Case specificite
            ' ValraZo loads its own extra configuration first. Both specificities then share
            ' the query below.
            Case [Global].CollectiviteSpecificite.ValraZo : grid = grdConfigValraZo : SelectConfigValraZo()
            Case [Global].CollectiviteSpecificite.Alsace : grid = grdConfigAlsace
        End Select

        Cursor.Current = Curseur(Curseurs.Attente)

        'récupération des données pour la requete commune
        req = "  SELECT EtabConfig_Id, TSF_Etab.Etab_Id, TSF_Etab.Etab_Nom, EtabConfig_Url, EtabConfig_Login, EtabConfig_Pwd "
        req += " FROM TSF_Etab "
        req += "   LEFT JOIN COL_EtabConfig ON TSF_Etab.Etab_Id = COL_EtabConfig.Etab_Id "
        ' The establishment list comes from Autorisation.GetListEtab and is inserted directly into
        ' the IN clause, so only establishments it returns can appear.
        req += " WHERE TSF_Etab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        req += " AND (EtabConfig_Collectivite IS NULL OR EtabConfig_Collectivite = " & CInt(specificite) & ")"
        req += " ORDER BY TSF_Etab.Etab_Id "

        ds = New DataSet()

        ' On a query failure the database error is shown and the grid keeps its previous data
        ' source. ModifGridConfig runs only after a successful bind.
        If Not Variables.BDD.ExecuteSelect(req, "Config", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grid.DataSource = ds

            ModifGridConfig(specificite)
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub


#End Region

End Class
