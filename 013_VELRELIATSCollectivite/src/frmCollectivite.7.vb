' Runs the Alsace part of the collectivity form. The export and tariff controls are enabled only
' when the Alsace configuration is filled in. The export tab filters the establishment combo from
' the rows of grdConfigAlsace, and calls the regional web service for the last synchronised date
' and to send consumptions. The tariff tab maps local tariffs, plus a flat-rate row -1 kept in
' Zzz_parametre, to regional tariffs and writes each mapping back. grdConfigAlsace is shared
' state: loading and sending both read URL, login and password from its rows, and sending uses the
' combo value that loading preselects.
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.RegionConsoClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class frmCollectivite
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Controls are enabled or disabled first, but the combo, date and label are still loaded when
    ''' the configuration is missing.
    ''' </summary>
    Private Sub ChargeTabPageExport()
        'valider que la config de l'Export est renseignée
        Dim bConfigExportRenseignee As Boolean
        bConfigExportRenseignee = IsConfigRenseignee(CollectiviteSpecificite.Alsace)
        'activation du bouton export selon validité de la config
        cmdEnvoyerConsos.Enabled = bConfigExportRenseignee
        'activation du combo établissement selon validité de la config
        cboExportEtab.Enabled = bConfigExportRenseignee
        'activation du Date Fin d’export selon validité de la config
        dtDateFinExport.Enabled = bConfigExportRenseignee

        ' Stays 0 unless a configuration row has a URL. Only the first such row's Etab_Id is kept
        ' and becomes the combo's default.
        Dim iEtabIdFCarte As Integer
        iEtabIdFCarte = 0

        VELRELIA.Global.GlobalInit.InitEtab()
        VELRELIA.Global.GlobalInit.InitGlobalDroit()

        ' Init grille des établissements
        cboExportEtab.Rows.ColumnFilters.ClearAllFilters()
        ' Filters were cleared just above, so NotEquals conditions from an earlier load of this
        ' tab don't pile up with the ones added below.
        cboExportEtab.Init()

        dtDateFinExport.Value = Date.Now

        ' A row with a null or empty URL adds an ANDed "Code <> Etab_Id" condition, which hides
        ' that establishment. For example, rows (3, url), (5, empty), (7, url) hide 5 and
        ' preselect 3.
        For Each row As UltraGridRow In grdConfigAlsace.Rows
            If Not IsDBNull(row.Cells.Item("Etabconfig_Url").Value) AndAlso row.Cells.Item("Etabconfig_Url").Text.Length > 0 Then
                If iEtabIdFCarte = 0 Then
                    iEtabIdFCarte = CInt((row.Cells.Item("Etab_Id").Value))
                End If
            Else
                cboExportEtab.Rows.ColumnFilters("Code").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.NotEquals, CInt(row.Cells.Item("Etab_Id").Value))
                cboExportEtab.Rows.ColumnFilters("Code").LogicalOperator = Infragistics.Win.UltraWinGrid.FilterLogicalOperator.And
            End If
        Next
        ' Receives 0 when no configuration row has a URL.
        cboExportEtab.Value = iEtabIdFCarte

        ' Charger la dernière date de synchronisation
        Dim strEtabId, strLogin, strPwd, strUrlWebService As String
        Dim serviceRegionA As RegionAlsace

        ' Only the first row with a non-empty URL is queried, because every path after the call
        ' leaves the method. If no row has a URL, the label keeps its previous text.
        For Each row As UltraGridRow In grdConfigAlsace.Rows
            strEtabId = row.Cells.Item("Etab_Id").Text.Trim
            strUrlWebService = row.Cells.Item("EtabConfig_Url").Text.Trim
            strLogin = row.Cells.Item("EtabConfig_Login").Text.Trim
            strPwd = row.Cells.Item("EtabConfig_Pwd").Text.Trim

            If strUrlWebService.Length > 0 Then
                ' GetUrlWebService strips a trailing ?wsdl, so the service gets the endpoint
                ' address itself.
                serviceRegionA = New RegionAlsace(CInt(strEtabId), strLogin, strPwd, GetUrlWebService(strUrlWebService))
                ' This is a process-wide ServicePointManager setting. Later HTTP requests send
                ' their body without first waiting for a 100-Continue reply.
                System.Net.ServicePointManager.Expect100Continue = False
                Dim res As Resultat = serviceRegionA.ObtenirDateDerniereConso()
                If res.resultat Then
                    ' A missing or blank date clears the label and ends the method.
                    If res.value Is Nothing OrElse res.value.Trim = "" Then
                        'pas de date renvoyée par le WS, on ne traite pas
                        lblDerniereDateSynchro.Text = ""
                        Return
                    End If
                    'affichage de la date renvoyée par le WS
                    Dim dtDate As Date = CDate(res.value)
                    ' CDate parses with the current culture and throws on text that isn't a date.
                    ' A parsed Date.MinValue equals Nothing here, so it also clears the label.
                    If dtDate <> Nothing Then
                        lblDerniereDateSynchro.Text = "Dernière consommation synchronisée : " + dtDate.ToString("dddd dd/MM/yyyy à HH:mm")
                    Else
                        lblDerniereDateSynchro.Text = ""
                    End If
                Else
                    'msg erreur remontée par le WS
                    MessageBox.Show(res.message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Exit Sub
            End If
        Next


    End Sub

    ''' <summary>
    ''' Sends consumptions for the establishment chosen in cboExportEtab, up to dtDateFinExport.
    ''' Credentials come from the matching row of grdConfigAlsace.
    ''' </summary>
    Private Sub EnvoyerConsos()
        Dim iEtabIdFCarte As Integer
        iEtabIdFCarte = cboExportEtab.Value

        fStopTraitement.Annulation = False

        Try
            Dim strLogin, strPwd, strUrlWebService As String
            Dim serviceRegionA As RegionAlsace

            For Each row As UltraGridRow In grdConfigAlsace.Rows
                ' Compares the cell value late-bound with the combo's integer. The first matching
                ' row with a URL sends and exits; other rows are ignored.
                If row.Cells.Item("Etab_Id").Value = iEtabIdFCarte Then
                    strUrlWebService = row.Cells.Item("EtabConfig_Url").Text.Trim
                    strLogin = row.Cells.Item("EtabConfig_Login").Text.Trim
                    strPwd = row.Cells.Item("EtabConfig_Pwd").Text.Trim

                    If strUrlWebService.Length > 0 Then
                        serviceRegionA = New RegionAlsace(iEtabIdFCarte, strLogin, strPwd, GetUrlWebService(strUrlWebService))
                        ' The chkConfig1Septembre state is passed through unchanged. On success
                        ' the service's message is shown as information, otherwise as an error.
                        Dim answer As Resultat = serviceRegionA.EnvoyerConsos(dtDateFinExport.Value, chkConfig1Septembre.Checked)
                        If answer.resultat Then
                            ' On success the fStopTraitement window is closed before the message
                            ' box. Finally calls Ferme again on every path.
                            If Not fStopTraitement Is Nothing Then
                                fStopTraitement.Ferme()
                            End If
                            MessageBox.Show(answer.message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show(answer.message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Exit Sub
                    End If
                End If
            Next

            ' Reached when no row matches the selected establishment, or the matching row's URL is
            ' empty.
            MessageBox.Show("La configuration n'est pas renseignée pour cet établissement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            ' Any exception, including one from building or calling the service, ends up as a
            ' message box.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally also runs after the Exit Sub inside Try, so the cursor reset happens on
            ' every path.
            Cursor.Current = Curseur(Curseurs.Normal)
            If Not fStopTraitement Is Nothing Then
                fStopTraitement.Ferme()
            End If
        End Try
    End Sub

#Region "Onglet Collectivité : Tarifs"
    ''' <summary>
    ''' The grid is filled before the configuration check, so tariffs are loaded even when the
    ''' controls end up disabled.
    ''' </summary>
    Private Sub ChargeTabPageTarif()
        ' chargement des tarifs de la région alsace (liste en entrée de grille)
        SelectTarifs()

        ' activations des tarifs Alsace
        Dim bConfigExportRenseignee As Boolean
        bConfigExportRenseignee = IsConfigRenseignee(CollectiviteSpecificite.Alsace)

        BoutonsTarifsAlsace.Enabled = bConfigExportRenseignee
        cmdTelechargerTarifsAlsace.Enabled = bConfigExportRenseignee
        grdTarifsAlsace.Enabled = bConfigExportRenseignee

    End Sub

    ''' <summary>
    ''' Lists every tariff of Appli_Id 1 with its regional tariff id, which is null when unmapped
    ''' because of the LEFT JOIN. When the flat rate is present, a synthetic row with Tarif_Id -1 is
    ''' added.
    ''' </summary>
    Private Sub SelectTarifs()

        Cursor.Current = Curseur(Curseurs.Select)

        Dim strSelect As String

        strSelect = "  SELECT t.Tarif_Id, Tarif_Lib, AlsaceTarifRegion_Id"
        strSelect &= " FROM Tsc_Tarif t"
        strSelect &= " INNER JOIN Tsf_appli a ON a.Appli_Id = t.Appli_Id"
        strSelect &= " LEFT JOIN Col_AlsaceTarifRegiontarif tr ON tr.Tarif_Id = t.Tarif_Id "
        strSelect &= " WHERE t.Appli_Id = " & 1
        ' test si Forfait Alsace existe
        If RegionAlsace.IsHoteForfaitPresent Then
            'on récupère le forfait alsace en  paramètres
            strSelect &= " UNION"
            ' The scalar subquery returns null when no parameter row with that name exists. The
            ' value is cast with the PostgreSQL :: syntax, and the name is quote-escaped.
            strSelect &= " SELECT -1, 'FORFAIT   ', (SELECT CASE WHEN parametre_valeur = NULL THEN NULL ELSE parametre_valeur :: Integer END FROM  Zzz_parametre WHERE parametre_nom = '" & EchapperSql(AlsaceTarifRegionForfait) & "')"
        End If

        ' ORDER BY applies to the whole UNION, so the flat-rate row is sorted by label among the
        ' real tariffs.
        strSelect &= " ORDER BY tarif_lib"

        Dim dset = New DataSet
        ' On failure the grid keeps its previous data source and is not reformatted.
        If Not Variables.BDD.ExecuteSelect(strSelect, "Liste", dset) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdTarifsAlsace.DataSource = dset
            ModifGridTarifs()
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Leaves AlsaceTarifRegion_Id as the only editable column, restricted to a drop-down of the
    ''' values returned by ListTarifRegion.
    ''' </summary>
    Private Sub ModifGridTarifs()
        With grdTarifsAlsace.Bands(0)
            .Columns("Tarif_Id").Hidden = True
            .Columns("Tarif_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .Columns("Tarif_Lib").Header.Caption = "Tarifs LorbeVo"
            .Columns("AlsaceTarifRegion_Id").Header.Caption = "Tarifs de la Région Alsace"


            Dim vlist As ValueList
            vlist = ListTarifRegion()
            .Columns("AlsaceTarifRegion_Id").ValueList = vlist
            .Columns("AlsaceTarifRegion_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            ' The drop-down button appears only on the active cell.
            .Columns("AlsaceTarifRegion_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("AlsaceTarifRegion_Id").CellAppearance.BackColor = Color.LightGreen

        End With
        grdTarifsAlsace.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
    End Sub

    ''' <summary>
    ''' Writes one row at a time. The first failure stops the loop, so earlier rows stay saved and
    ''' later ones are not written. Rows with a null regional id are skipped, and -1, the blank
    ''' drop-down entry, removes the link.
    ''' </summary>
    Private Sub UpdateTarifs()
        Cursor.Current = Curseur(Curseurs.Select)
        Dim strUpdate As String

        For Each row As UltraGridRow In grdTarifsAlsace.Rows
            If IsDBNull(row.Cells.Item("AlsaceTarifRegion_Id").Value) Then
                'pas de update
                Continue For
            End If

            ' The flat-rate row has no tariff table of its own, so its mapping lives under the
            ' AlsaceTarifRegionForfait parameter name.
            If row.Cells.Item("Tarif_Id").Value = -1 Then ' le -1 est l'identifiant du tarif "FORFAIT   "
                ' INSERT / CREATE / DELETE dans ZZZ_paramètres et pas INSERT / CREATE / DELETE dans [Col_TarifRegionAlsace] (car pas de table de Tarif pour le forfait)
                If row.Cells.Item("AlsaceTarifRegion_Id").Value = -1 Then ' pas de tarif (délier le tarif)
                    strUpdate = "DELETE FROM Zzz_parametre WHERE parametre_nom='" & EchapperSql(AlsaceTarifRegionForfait) & "'"
                Else
                    ' UPDATE, ou CREATE si existe pas , dans ZZZ_paramètres
                    strUpdate = "UPDATE Zzz_parametre SET parametre_valeur=" & row.Cells.Item("AlsaceTarifRegion_Id").Value & " WHERE parametre_nom='" & EchapperSql(AlsaceTarifRegionForfait) & "';"
                    ' The INSERT adds the parameter only if the preceding UPDATE found no row to
                    ' change.
                    strUpdate &= "INSERT INTO Zzz_parametre (parametre_nom, parametre_valeur)"
                    strUpdate &= " SELECT '" & EchapperSql(AlsaceTarifRegionForfait) & "', " & row.Cells.Item("AlsaceTarifRegion_Id").Value
                    strUpdate &= " WHERE NOT EXISTS (SELECT 1 FROM Zzz_parametre WHERE parametre_nom='" & EchapperSql(AlsaceTarifRegionForfait) & "');"
                End If

            Else
                If row.Cells.Item("AlsaceTarifRegion_Id").Value = -1 Then ' pas de tarif (délier le tarif)
                    strUpdate = "DELETE FROM Col_AlsaceTarifRegionTarif WHERE Tarif_Id=" & row.Cells.Item("Tarif_Id").Value
                Else
                    ' UPDATE, ou CREATE si existe pas , dans [Col_TarifRegionAlsace]
                    strUpdate = "UPDATE Col_AlsaceTarifRegionTarif SET AlsaceTarifRegion_Id=" & row.Cells.Item("AlsaceTarifRegion_Id").Value & " WHERE Tarif_Id=" & row.Cells.Item("Tarif_Id").Value & ";"
                    ' Upsert in two statements. If regional tariff 4 is chosen for Tarif_Id 12
                    ' with no existing link, the UPDATE touches 0 rows and the INSERT adds (12,
                    ' 4). With a link, the UPDATE sets 4 and NOT EXISTS blocks the insert.
                    strUpdate &= "INSERT INTO Col_AlsaceTarifRegionTarif (Tarif_Id, AlsaceTarifRegion_Id)"
                    strUpdate &= " SELECT " & row.Cells.Item("Tarif_Id").Value & ", " & row.Cells.Item("AlsaceTarifRegion_Id").Value
                    strUpdate &= " WHERE NOT EXISTS (SELECT 1 FROM Col_AlsaceTarifRegionTarif WHERE Tarif_Id=" & row.Cells.Item("Tarif_Id").Value & ");"
                End If

            End If

            ' Both statements of an upsert go through one ExecuteUpdate call.
            If Not Variables.BDD.ExecuteUpdate(strUpdate) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Normal)
                Exit Sub
            End If
        Next

        ' Committing grid edits and clearing the active cell only happen when every row was
        ' written. An early failure exits before them.
        grdTarifsAlsace.UpdateData()
        grdTarifsAlsace.ActiveCell = Nothing

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, for example l'été
    ''' becomes l''été. Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function EchapperSql(ByVal valeur As String) As String
        If valeur Is Nothing Then Return valeur
        Return valeur.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Items show "code - label". Rows whose concatenated code and label are empty are left out.
    ''' </summary>
    Private Function ListTarifRegion() As ValueList
        Dim myList As New ValueList

        Cursor.Current = Curseur(Curseurs.Select)

        Dim strSelect As String

        strSelect = "  SELECT AlsaceTarifRegion_Id, (AlsaceTarifRegion_Code || ' - ' || AlsaceTarifRegion_Lib) As AlsaceTarifRegion_Lib"
        strSelect &= " FROM Col_AlsaceTarifRegion"
        strSelect &= " WHERE char_length(AlsaceTarifRegion_Code || AlsaceTarifRegion_Lib) > 0"

        myList = VELRELIA.Global.Controls.RempliValueList(strSelect, "AlsaceTarifRegion_Id", "AlsaceTarifRegion_Lib")

        ' The blank item at index 0 carries -1, which UpdateTarifs treats as removing the link.
        myList.ValueListItems.Insert(0, -1, " ")

        Cursor.Current = Curseur(Curseurs.Normal)

        Return myList
    End Function

    ''' <summary>
    ''' The check ignores case, so "Service.asmx?WSDL" becomes "Service.asmx". A value of five
    ''' characters or fewer is returned as is.
    ''' </summary>
    Private Function GetUrlWebService(wsUrl As String) As String
        'clean Url WebService de Région Alsace
        'prevention ajout erroné fragment ?wsdl dans la config
        If wsUrl.Length > 5 AndAlso wsUrl.Substring(wsUrl.Length - 5).ToLower() = "?wsdl" Then
            Return wsUrl.Substring(0, wsUrl.Length - 5)
        End If
        Return wsUrl
    End Function

#End Region

    ''' <summary>
    ''' Selects the collectivity's outer tab and then its Configuration sub-tab. Other specificity
    ''' values change nothing.
    ''' </summary>
    Public Sub AfficheConfig(ByVal specificite As CollectiviteSpecificite)
        Select Case specificite
            Case CollectiviteSpecificite.ValraZo
                Me.tabCollectivite.SelectedTab = Me.tabCollectivite.Tabs("ValraZo")
                Me.tabValraZo.SelectedTab = Me.tabValraZo.Tabs("Configuration")

            Case CollectiviteSpecificite.Alsace
                Me.tabCollectivite.SelectedTab = Me.tabCollectivite.Tabs("Alsace")
                Me.tabAlsace.SelectedTab = Me.tabAlsace.Tabs("Configuration")

        End Select

    End Sub

    ''' <summary>
    ''' Same as AfficheConfig, but selects the Edition sub-tab.
    ''' </summary>
    Public Sub AfficheEdit(ByVal specificite As CollectiviteSpecificite)
        Select Case specificite
            Case CollectiviteSpecificite.ValraZo
                Me.tabCollectivite.SelectedTab = Me.tabCollectivite.Tabs("ValraZo")
                Me.tabValraZo.SelectedTab = Me.tabValraZo.Tabs("Edition")

            Case CollectiviteSpecificite.Alsace
                Me.tabCollectivite.SelectedTab = Me.tabCollectivite.Tabs("Alsace")
                Me.tabAlsace.SelectedTab = Me.tabAlsace.Tabs("Edition")

        End Select

    End Sub

    ''' <summary>
    ''' The form stays hidden while its tabs are filtered and loaded, and is shown and focused only
    ''' at the end.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        FiltrerOnglets()

        ' ValraZo takes precedence. Only the first visible collectivity tab gets its Tag set and
        ' is selected.
        If Me.tabCollectivite.Tabs("ValraZo").Visible Then
            tabCollectivite.Tabs("ValraZo").Tag = True
            Me.tabCollectivite.Tabs("ValraZo").Selected = True
            Me.tabValraZo.Tabs("Configuration").Selected = True
        ElseIf Me.tabCollectivite.Tabs("Alsace").Visible Then
            tabCollectivite.Tabs("Alsace").Tag = True
            Me.tabCollectivite.Tabs("Alsace").Selected = True
            Me.tabAlsace.Tabs("Configuration").Selected = True
        End If

        ' Runs even when neither collectivity tab is visible, in which case no tab has been tagged
        ' or selected.
        ChargeTabCollectivite()

        ResetTab()

        Me.Visible = True
        Me.Focus()

    End Sub

End Class
