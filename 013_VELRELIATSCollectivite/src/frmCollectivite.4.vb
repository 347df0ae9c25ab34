' Manages the per-establishment connection settings (URL, login, password) for the ValraZo and
' Alsace collectivity tabs, and fills the ValraZo Export and Information tabs. Each config method
' picks its grid or button control from the CollectiviteSpecificite argument, so ValraZo and
' Alsace share one code path over two grids. Editing runs in this order: Modifier enters edit mode
' and focuses the URL cell. Valider then validates, saves in one transaction, refreshes global
' establishment data and reloads, while Annuler only reloads and leaves edit mode. The Information
' tab loads three code/label grids from database tables, and RecupererInformationsValraZo
' refreshes those tables through the web layer before reloading each grid. PropagerInfos unpacks a
' five-item argument for the global ValraZo propagation and drives the main window's progress bar
' around the call.
Partial Public Class frmCollectivite
    Inherits VELRELIA.Forms.FormTS

#Region " Déclarations "

#End Region

#Region " Méthode GridConfig"

#Region " Modif Grid "

    ''' <summary>
    ''' Lays out the config grid after it has been bound, because the band's columns only exist once
    ''' a data source is set. Only URL, login and password are editable, and they are tinted green
    ''' to show it. Their MaxLength values (255, 100, 100) limit what can be typed in the grid.
    ''' </summary>
    Private Sub ModifGridConfig(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite)

        'Déclaration
        Dim bdConfig As Infragistics.Win.UltraWinGrid.UltraGridBand
        ' Stays Nothing if specificite is neither ValraZo nor Alsace, so the Bands access below
        ' then throws; callers must pass one of those two values.
        Dim grdConfig As ControlsLook.TS_Grid = Nothing

        Select Case specificite
            Case VELRELIA.Global.CollectiviteSpecificite.ValraZo
                grdConfig = Me.grdConfigValraZo
            Case VELRELIA.Global.CollectiviteSpecificite.Alsace
                grdConfig = Me.grdConfigAlsace
        End Select

        'Initialisation
        bdConfig = grdConfig.Bands.Item(0)

        'Paramétrage des colonnes
        bdConfig.Columns("EtabConfig_Id").Hidden = True
        ' The two id columns stay in the row data because UpdateConfig uses them, but they are
        ' hidden from the user.
        bdConfig.Columns("Etab_Id").Hidden = True
        ' Every column, hidden ones included, takes its header from the resource manager under the
        ' key "FormName.ColumnKey", for example the form's Name followed by ".Etab_Nom".
        For Each unecolonne As Infragistics.Win.UltraWinGrid.UltraGridColumn In bdConfig.Columns
            unecolonne.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & unecolonne.Key)
        Next
        bdConfig.Columns("EtabConfig_Url").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        bdConfig.Columns("EtabConfig_Url").CellAppearance.BackColor = Color.LightGreen
        bdConfig.Columns("EtabConfig_Login").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        bdConfig.Columns("EtabConfig_Login").CellAppearance.BackColor = Color.LightGreen
        bdConfig.Columns("EtabConfig_Pwd").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        bdConfig.Columns("EtabConfig_Pwd").CellAppearance.BackColor = Color.LightGreen
        bdConfig.Columns("Etab_Nom").Width = 250
        bdConfig.Columns("EtabConfig_Url").Width = 300
        bdConfig.Columns("EtabConfig_Login").Width = 150
        bdConfig.Columns("EtabConfig_Pwd").Width = 150
        bdConfig.Columns("EtabConfig_Url").MaxLength = 255
        bdConfig.Columns("EtabConfig_Login").MaxLength = 100
        bdConfig.Columns("EtabConfig_Pwd").MaxLength = 100
        ' A new editor is created on each call and attached to the password column, so the
        ' password shows as '*' both in display and while typing.
        Dim unMotDePassEdit As New Infragistics.Win.UltraWinEditors.UltraTextEditor
        unMotDePassEdit.PasswordChar = "*"c
        bdConfig.Columns("EtabConfig_Pwd").EditorControl = unMotDePassEdit

        'Commun
        grdConfig.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        ' ExtendLastColumn stretches the last visible column to fill the grid width, so the fixed
        ' widths set above apply to the other columns.
        grdConfig.Pyjama()

    End Sub

#End Region

#Region " Boutons config "

    ''' <summary>
    ''' The mode switch runs before any grid access, so the form enters edit mode even if the
    ''' focusing below fails. Any exception in this block is discarded without a message.
    ''' </summary>
    Private Sub BoutonsConfig_Modifier(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite)

        'Déclaration
        Dim grdConfig As ControlsLook.TS_Grid = Nothing

        Select Case specificite
            Case VELRELIA.Global.CollectiviteSpecificite.ValraZo
                grdConfig = Me.grdConfigValraZo
            Case VELRELIA.Global.CollectiviteSpecificite.Alsace
                grdConfig = Me.grdConfigAlsace
        End Select

        Try

            Me.ModeControlCollectivite(True)
            ' A click on the establishment name selects the whole row instead of entering the
            ' cell, so editing starts in the URL, login and password columns.
            grdConfig.Bands(0).Columns("Etab_Nom").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            ' Puts the cursor in the URL cell of the first row so the user can start typing at
            ' once.
            grdConfig.CellFocus(0, grdConfig.Bands(0).Columns("EtabConfig_Url"))

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Validation and then saving: a refused entry sets Cancel on the button control and returns
    ''' with the grid still in edit mode. Otherwise the grid is saved, the global establishment data
    ''' is rebuilt, and the grid is reloaded from the database.
    ''' </summary>
    Private Sub BoutonsConfig_Valider(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite)

        'Déclaration
        Dim boutons As ControlsLook.TS_BoutonsEditDetail = Nothing

        Select Case specificite
            Case VELRELIA.Global.CollectiviteSpecificite.ValraZo
                boutons = Me.BoutonsConfigValraZo
            Case VELRELIA.Global.CollectiviteSpecificite.Alsace
                boutons = Me.BoutonsConfigAlsace
        End Select

        'Test de saisie valide
        If Not IsSaisieValideConfig(specificite) Then
            boutons.Cancel = True
            Exit Sub
        End If

        ' UpdateConfig shows and swallows its own errors, so the steps below run even after a
        ' rolled-back save, and the reload then replaces the user's edits with the stored rows.
        Me.UpdateConfig(specificite)
        ' Runs after the write so the global establishment data picks up the configuration just
        ' saved.
        VELRELIA.Global.GlobalInit.InitEtab()

        ' The main menu is rebuilt unless the application's product name is "test" (compared in
        ' lower case).
        If Application.ProductName.ToLower <> "test" Then VELRELIA.Global.Variables.fMain.InitMenu()

        ' Reloading from the database clears the DataChanged flags, so a second Valider does not
        ' rewrite the same rows.
        Me.SelectConfig(specificite)
        Me.ModeControlCollectivite(False)

    End Sub

    Private Sub BoutonsConfig_Annuler(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite)

        Me.SelectConfig(specificite)
        Me.ModeControlCollectivite(False)

    End Sub

    ''' <summary>
    ''' A row passes only when URL, login and password are all empty or all filled; whitespace-only
    ''' text counts as empty because of Trim. Example: URL "x", login "", password "" makes the
    ''' second clause true, so the URL cell gets focus with the message and the function returns
    ''' False. For ValraZo, the collectivity-specific check runs first and can refuse before any row
    ''' is scanned.
    ''' </summary>
    Private Function IsSaisieValideConfig(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite) As Boolean

        'Déclaration
        Dim strLogin As String
        Dim strPwd As String
        Dim strUrl As String
        Dim i As Integer
        Dim uneRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim grdConfig As ControlsLook.TS_Grid = Nothing

        Select Case specificite
            Case VELRELIA.Global.CollectiviteSpecificite.ValraZo
                grdConfig = Me.grdConfigValraZo
                If Not Me.IsSaisieValideConfigValraZo() Then Return False
            Case VELRELIA.Global.CollectiviteSpecificite.Alsace
                grdConfig = Me.grdConfigAlsace
        End Select

        'Si saisie partielle des informations (URL, Login, Pwd) -> message
        For i = 0 To grdConfig.Rows.Count - 1
            uneRow = grdConfig.Rows(i)
            strUrl = uneRow.Cells.Item("EtabConfig_Url").Text.Trim
            strLogin = uneRow.Cells.Item("EtabConfig_Login").Text.Trim
            strPwd = uneRow.Cells.Item("EtabConfig_Pwd").Text.Trim
            ' Each of the three clauses covers one field that is empty while another is filled.
            If (strUrl.Length = 0 AndAlso (strLogin.Length > 0 OrElse strPwd.Length > 0)) _
            OrElse (strLogin.Length = 0 AndAlso (strUrl.Length > 0 OrElse strPwd.Length > 0)) _
            OrElse (strPwd.Length = 0 AndAlso (strUrl.Length > 0 OrElse strLogin.Length > 0)) Then
                grdConfig.CellFocus(uneRow.Cells("EtabConfig_Url"), "La configuration est incomplète pour cet établissement." & vbCrLf & "Il faut indiquer l'URL, le Login et le Mot de passe.")
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' True only when the rows pass IsSaisieValideConfig and at least one row has a URL. An empty
    ''' grid gives False. Because validation comes first, a row with a URL here also has a login and
    ''' a password.
    ''' </summary>
    Private Function IsConfigRenseignee(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite) As Boolean

        If Not IsSaisieValideConfig(specificite) Then
            Return False
        End If

        'Déclaration
        Dim uneRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim i As Integer
        Dim strUrl As String
        Dim grdConfig As ControlsLook.TS_Grid = Nothing
        Select Case specificite
            Case VELRELIA.Global.CollectiviteSpecificite.ValraZo
                grdConfig = Me.grdConfigValraZo
            Case VELRELIA.Global.CollectiviteSpecificite.Alsace
                grdConfig = Me.grdConfigAlsace
        End Select

        'Une seule URL suffit pour considérer que la configuration est renseignée
        For i = 0 To grdConfig.Rows.Count - 1
            uneRow = grdConfig.Rows(i)
            strUrl = uneRow.Cells.Item("EtabConfig_Url").Text.Trim
            If strUrl.Length > 0 Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' All writes share one transaction: the ValraZo-specific update, then one statement per
    ''' changed row. The Alsace case adds no extra step. Any exception rolls back the whole set, so
    ''' no partial save is kept.
    ''' </summary>
    Private Sub UpdateConfig(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite)

        'Déclarations
        Dim uneRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim grdConfig As ControlsLook.TS_Grid = Nothing

        Select Case specificite
            Case VELRELIA.Global.CollectiviteSpecificite.ValraZo
                grdConfig = Me.grdConfigValraZo
            Case VELRELIA.Global.CollectiviteSpecificite.Alsace
                grdConfig = Me.grdConfigAlsace
        End Select

        Try
            VELRELIA.Global.Data.CommencerTransaction(True)

            Select Case specificite
                Case VELRELIA.Global.CollectiviteSpecificite.ValraZo
                    Me.UpdateConfigValraZo()
                Case VELRELIA.Global.CollectiviteSpecificite.Alsace
            End Select

            'Mise à jour de la table config
            For Each uneRow In grdConfig.Rows
                ' Untouched rows are skipped. A new row (null EtabConfig_Id) is inserted only if
                ' it has a URL, so a blank new row writes nothing. An existing row whose URL was
                ' cleared is deleted instead of updated.
                If uneRow.DataChanged Then
                    If IsDBNull(uneRow.Cells.Item("EtabConfig_Id").Value) Then
                        If uneRow.Cells.Item("Etabconfig_Url").Text.Trim.Length > 0 Then
                            'Insertion
                            Me.InsererConfig(specificite, uneRow)
                        End If
                    Else
                        If uneRow.Cells.Item("Etabconfig_Url").Text.Trim.Length > 0 Then
                            'Mise à jour
                            Me.ModifierConfig(specificite, uneRow)
                        Else
                            'Supression
                            Me.SupprimerConfig(specificite, uneRow)
                        End If
                    End If
                End If
            Next

            VELRELIA.Global.Data.FinirTransaction(True)
        Catch ex As Exception
            ' The error box is shown only when the exception carries a message; the transaction is
            ' cancelled in every case.
            If ex.Message.Length > 0 Then
                MessageBox.Show("Erreur lors de la mise à jour de la configuration par établissement." & vbCrLf & vbCrLf & "Détail :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            VELRELIA.Global.Data.AnnulerTransaction(False)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one INSERT in which the database function NextId('COL_EtabConfig') supplies the key.
    ''' The specificite value is stored in EtabConfig_Collectivite, so ValraZo and Alsace rows share
    ''' the table. Text fields go through ToTxtBDD to become SQL literals.
    ''' </summary>
    Private Sub InsererConfig(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite, ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)

        'Déclaration
        Dim strSqlEtab As String

        'Construction de la requête d'insertion
        strSqlEtab = "INSERT INTO COL_EtabConfig "
        strSqlEtab &= vbTab & "(EtabConfig_Id, Etab_Id, EtabConfig_Collectivite, EtabConfig_Url, EtabConfig_Login, EtabConfig_Pwd) "
        strSqlEtab &= "VALUES ("
        strSqlEtab &= "NextId('COL_EtabConfig'), "
        strSqlEtab &= row.Cells("Etab_Id").Value & ", "
        strSqlEtab &= specificite & ", "
        strSqlEtab &= VELRELIA.Conversion.Convert.ToTxtBDD(row.Cells("EtabConfig_Url").Value) & ", "
        strSqlEtab &= VELRELIA.Conversion.Convert.ToTxtBDD(row.Cells("EtabConfig_Login").Value) & ", "
        strSqlEtab &= VELRELIA.Conversion.Convert.ToTxtBDD(row.Cells("EtabConfig_Pwd").Value) & ") "

        'Exécution de la requête d'insertion
        If Not VELRELIA.Global.Variables.BDD.ExecuteInsert(strSqlEtab, False) Then
            ' A failed execution becomes an exception so that UpdateConfig rolls back the whole
            ' transaction.
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If

    End Sub

    ''' <summary>
    ''' Rewrites the three connection fields of the row identified by its existing EtabConfig_Id. It
    ''' runs through ExecuteInsert, and a False result is raised as an exception like the insert.
    ''' </summary>
    Private Sub ModifierConfig(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite, ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)

        'Déclaration
        Dim strSqlEtab As String

        strSqlEtab = "  UPDATE COL_EtabConfig SET "
        strSqlEtab &= "   EtabConfig_Url = " & VELRELIA.Conversion.Convert.ToTxtBDD(row.Cells("EtabConfig_Url").Value) & ", "
        strSqlEtab &= "   EtabConfig_Login = " & VELRELIA.Conversion.Convert.ToTxtBDD(row.Cells("EtabConfig_Login").Value) & ", "
        strSqlEtab &= "   EtabConfig_Pwd = " & VELRELIA.Conversion.Convert.ToTxtBDD(row.Cells("EtabConfig_Pwd").Value) & " "
        strSqlEtab &= " WHERE EtabConfig_Id = " & row.Cells("EtabConfig_Id").Value

        'Exécution de la requête de mise à jour
        If Not VELRELIA.Global.Variables.BDD.ExecuteInsert(strSqlEtab, False) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If

    End Sub

    ''' <summary>
    ''' Deletes by EtabConfig_Id alone; UpdateConfig calls it only for existing rows whose URL was
    ''' cleared.
    ''' </summary>
    Private Sub SupprimerConfig(ByVal specificite As VELRELIA.Global.CollectiviteSpecificite, ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)

        'Déclaration
        Dim strSqlEtab As String

        'Construction de la requête de suppression
        strSqlEtab = "DELETE FROM COL_EtabConfig WHERE EtabConfig_Id = " & row.Cells("EtabConfig_Id").Value

        'Exécution de la requête de suppression
        If Not VELRELIA.Global.Variables.BDD.ExecuteDelete(strSqlEtab, False) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If

    End Sub

#End Region

#End Region

#Region " Méthode TabPageValraZo "

#Region " ChargeTabPageValraZo "

    ''' <summary>
    ''' Loads the content of whichever ValraZo tab is selected, after setting True in that tab's Tag
    ''' and calling InitConfigXML on every load. "Historique" has no loading step here. The form
    ''' always ends in view mode.
    ''' </summary>
    Private Sub ChargeTabValraZo()

        Me.tabValraZo.SelectedTab.Tag = True

        VELRELIA.Global.CollectiviteValraZo.InitConfigXML()

        Select Case Me.tabValraZo.SelectedTab.Key
            Case "Historique"
            Case "Edition"
                Me.ChargeTabPageEditionValraZo()
            Case "Export"
                Me.ChargeTabPageExportValraZo()
            Case "Information"
                Me.ChargeTabPageInformationValraZo()
            Case "Configuration"
                Me.ChargeTabPageConfiguration(VELRELIA.Global.CollectiviteSpecificite.ValraZo)
        End Select

        Me.ModeControlCollectivite(False)

    End Sub

#End Region

#Region " Export "

    Private Sub ChargeTabPageExportValraZo()

        'Droits et accès
        VELRELIA.Global.Autorisation.AccesTab(VELRELIA.Global.Droit.CollectiviteValraZo_Export, Me.tabValraZo.Tabs("Export"))

        'Chargement de la date de la dernière synchro OK
        Me.ActualiserDateDerniereSynchroValraZo()

    End Sub

    ''' <summary>
    ''' A result equal to Nothing (the default Date value) means no successful synchronisation was
    ''' returned, and the label shows "Jamais". Otherwise the format gives the weekday name in the
    ''' current culture, then day/month/year, then "à" and the 24-hour time.
    ''' </summary>
    Private Sub ActualiserDateDerniereSynchroValraZo()

        'Déclaration
        Dim dteLastSynchroOk As Date

        dteLastSynchroOk = VELRELIA.Global.Evenement.GetLastEventSynchroReussie(VELRELIA.Global.Acte.SynchroValraZo)
        If dteLastSynchroOk = Nothing Then
            Me.lblLastSynchroOkExportValraZo.Text = "Jamais"
        Else
            Me.lblLastSynchroOkExportValraZo.Text = dteLastSynchroOk.ToString("dddd dd/MM/yyyy à HH:mm")
        End If

    End Sub

#End Region

#Region " ChargeTabInfo "

    ''' <summary>
    ''' Access to the Information tab is governed by the same CollectiviteValraZo_Export right as
    ''' the Export tab. The type-of-proof grid is set to view-only before the three grids are filled
    ''' from the local tables.
    ''' </summary>
    Private Sub ChargeTabPageInformationValraZo()

        'Droits et accès
        VELRELIA.Global.Autorisation.AccesTab(VELRELIA.Global.Droit.CollectiviteValraZo_Export, Me.tabValraZo.Tabs("Information"))

        'Initialisation
        Me.grdTypeJustQfValraZo.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation

        'Remplissage des grilles
        Me.SelectRegimeEleveValraZo()
        Me.SelectTypeJustQfValraZo()
        Me.SelectTrancheTarifValraZo()

    End Sub

    ''' <summary>
    ''' Downloads three tables in a fixed order: pupil regime, type of proof, then fare bracket.
    ''' Each success reloads its grid at once. The first failure throws with the message returned by
    ''' the web call and skips the remaining tables, while those already fetched stay reloaded. The
    ''' button panel is disabled during the work, and Finally re-enables it on both paths.
    ''' </summary>
    Private Sub RecupererInformationsValraZo()

        'Déclaration
        Dim strMessage As String = ""
        Dim uneCollectiviteValraZo As VELRELIA.Web.CollectiviteValraZo

        Try
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Me.pnlBoutonsInformationsValraZo.Enabled = False

            uneCollectiviteValraZo = New Web.CollectiviteValraZo(-1)

            'Regime Enfant
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            If uneCollectiviteValraZo.RecupererTableRegimeEleve(strMessage) Then
                Me.SelectRegimeEleveValraZo()
            Else
                Throw New Exception(strMessage)
            End If

            'Type justif
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            If uneCollectiviteValraZo.RecupererTableTypeJustQf(strMessage) Then
                Me.SelectTypeJustQfValraZo()
            Else
                Throw New Exception(strMessage)
            End If

            'Tranche tarif
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            If uneCollectiviteValraZo.RecupererTableTrancheTarif(strMessage) Then
                Me.SelectTrancheTarifValraZo()
            Else
                Throw New Exception(strMessage)
            End If

            'Message de confirmation
            MessageBox.Show("Informations de la Région récupérées avec succès.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            'Message d'erreur
            MessageBox.Show("Erreur lors de la récupération des informations de la Région." & vbCrLf & vbCrLf & "Détail : " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Me.pnlBoutonsInformationsValraZo.Enabled = True
        End Try

    End Sub

#End Region

#Region " Propagation des informations "
    ''' <summary>
    ''' objPDA is read by index and must hold five items in this order: pupil id, dossard, then
    ''' three booleans for the payment, canteen and after-school absence frames. Each item is
    ''' converted with CInt, CStr or CBool.
    ''' </summary>
    Private Sub PropagerInfos(ByVal objPDA As Object)

        'Déclaration
        Dim IdEval As Integer
        Dim Dossard As String
        Dim EnvoiTrameAbsenceReglement As Boolean
        Dim EnvoiTrameAbsenceCantine As Boolean
        Dim EnvoiTrameAbsenceGarderie As Boolean

        IdEval = CInt(objPDA(0))            'Id de l'élève
        Dossard = CStr(objPDA(1))           'Dossard pour le test PDA
        EnvoiTrameAbsenceReglement = CBool(objPDA(2))   'Envoi dans une trame PDA de l'absence de règlement (option collectivité)
        EnvoiTrameAbsenceCantine = CBool(objPDA(3))     'Envoi dans une trame PDA de l'absence de vie scolaire (option collectivité)
        EnvoiTrameAbsenceGarderie = CBool(objPDA(4))    'Envoi dans une trame PDA de l'absence de vie scolaire (option collectivité)

        'Traitement
        VELRELIA.Global.Variables.fMain.ProgressBar.Visible = True
        VELRELIA.Global.Variables.fMain.ProgressBar.LabelMessage = "Propagation des informations ..."
        Me.StopAnnulation()
        ' _PropagerInfos_Error holds "" for the duration of the call and receives the dossard only
        ' after the global propagation returns.
        _PropagerInfos_Error = ""
        'Appel de la méthode de la couche Global
        VELRELIA.Global.CollectiviteValraZo.PropagerInfos(IdEval, Dossard, EnvoiTrameAbsenceReglement, EnvoiTrameAbsenceCantine, EnvoiTrameAbsenceGarderie)
        _PropagerInfos_Error = Dossard
        VELRELIA.Global.Variables.fMain.ProgressBar.Visible = False
        Me.StopTraitement()

    End Sub
#End Region

#Region " Type justif "

    ''' <summary>
    ''' On a query failure the error is shown and the grid keeps its previous data. On success the
    ''' grid is bound first and then laid out, because the layout needs the bound columns. The
    ''' cursor is restored on both paths.
    ''' </summary>
    Private Sub SelectTypeJustQfValraZo()

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim sql As String
        Dim ds As DataSet
        sql = "  SELECT Code, Libelle "
        sql &= " FROM COL_IdfTypeJustQf "
        sql &= " ORDER BY Code "

        ds = New DataSet
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "TypeJustQfValraZo", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.grdTypeJustQfValraZo.DataSource = ds
            Me.ModifGridTypeJustQfValraZo()
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Standard)

    End Sub

    ''' <summary>
    ''' Headers use the same "FormName.ColumnKey" resource lookup as the config grid. Libelle, the
    ''' last column, is stretched to fill the grid.
    ''' </summary>
    Private Sub ModifGridTypeJustQfValraZo()

        'Déclaration
        Dim bdTypeJustifQf As Infragistics.Win.UltraWinGrid.UltraGridBand

        'Initialisation
        bdTypeJustifQf = Me.grdTypeJustQfValraZo.Bands(0)

        For Each unecolonne As Infragistics.Win.UltraWinGrid.UltraGridColumn In bdTypeJustifQf.Columns
            unecolonne.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & unecolonne.Key)
        Next
        bdTypeJustifQf.Columns("Code").Width = 80
        bdTypeJustifQf.Columns("Libelle").Width = 150

        Me.grdTypeJustQfValraZo.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdTypeJustQfValraZo.Pyjama()

    End Sub

#End Region

#Region " Regime élève "

    ''' <summary>
    ''' Same pattern as the type-of-proof load, applied to COL_IdfRegimeEleve, with rows ordered by
    ''' Code.
    ''' </summary>
    Private Sub SelectRegimeEleveValraZo()

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim sql As String
        Dim ds As DataSet
        sql = "  SELECT Code, Libelle "
        sql &= " FROM COL_IdfRegimeEleve "
        sql &= " ORDER BY Code "

        ds = New DataSet
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "RegimeEleveValraZo", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.grdRegimeEleveValraZo.DataSource = ds
            Me.ModifGridRegimeEleveValraZo()
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Standard)

    End Sub

    ''' <summary>
    ''' Lays out the regime grid once it is bound: resource-based headers, fixed widths, and the
    ''' last column stretched to the grid width.
    ''' </summary>
    Private Sub ModifGridRegimeEleveValraZo()

        'Déclaration
        Dim bdRegimeEleve As Infragistics.Win.UltraWinGrid.UltraGridBand

        'Initialisation
        bdRegimeEleve = Me.grdRegimeEleveValraZo.Bands(0)

        'Paramétrage des colonnes
        For Each unecolonne As Infragistics.Win.UltraWinGrid.UltraGridColumn In bdRegimeEleve.Columns
            unecolonne.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & unecolonne.Key)
        Next
        bdRegimeEleve.Columns("Code").Width = 80
        bdRegimeEleve.Columns("Libelle").Width = 150

        'Commun
        Me.grdRegimeEleveValraZo.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdRegimeEleveValraZo.Pyjama()

    End Sub

#End Region

#End Region

End Class
