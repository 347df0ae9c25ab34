' Lists hosts that look like duplicates and lets the user open one or print the list.
' SelectListeDoublon first groups non-deleted hosts by NoSpecialChar of surname and first name and
' keeps pairs counted more than once. It then unions a detail query per pair with hosts sharing
' HoteInfos_EleNoEt or HoteInfos_Ine, and loads the result into grdHote, which ModifGridHote
' captions and trims. Printing goes through StartTraitement into Impression, which asks
' EditionFicheDoublon for a second dataset built the same way with type and mode labels, writes it
' to XML and hands it to the report form. Every query is limited to Autorisation.GetListEtab().
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.Affichage.Affichage.Curseurs
Imports VELRELIA.Global

Imports Infragistics.Win.UltraWinGrid

Imports System.Data
Imports System.IO
Imports System.IO.Directory
Imports System.Resources

Imports VELRELIA.ControlsLook
Imports VELRELIA.Ressources


''' <summary>
''' Keeps no data between calls apart from the resource managers; each refresh or print rebuilds its
''' queries from the current parameters, configuration and authorised establishments.
''' </summary>
Public Class frmListeDoublon
    Inherits FormTS

#Region "Déclaration des variables"
    'Form s'enplaçant dans le panel de la MDI

    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Gives the labels of Hote_Mode values 0, 1 and 2 for the printed list, looked up by the value
    ''' as a string.
    ''' </summary>
    Private rmMode As New ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Gives the label of each host type, looked up by its HoteTypeId value, for the CASE in the
    ''' printed query.
    ''' </summary>
    Private rmTypeHote As New ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Column captions, looked up as form Name, a dot and the column key; rmMessage above is looked
    ''' up the same way for message boxes.
    ''' </summary>
    Private rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

#Region "Events liés aux bouttons"

    ''' <summary>
    ''' Routes a double-click through cmdDetail so it goes through the same selection check and
    ''' rights test as the button.
    ''' </summary>
    Private Sub grdHote_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHote.DoubleClick
        cmdDetail.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens only the first selected row, even when several are selected.
    ''' </summary>
    Private Sub cmdDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDetail.Click
        If grdHote.Selected.Rows.Count > 0 Then
            ' Hote_EleCom picks the right to test: 0 or 2 need GestionTranches, 1 needs
            ' GestionTranchesPrimaire, and any other value opens nothing and shows no message.
            Dim iHoteTypeId As Integer = CInt(grdHote.Selected.Rows(0).Cells("Hote_EleCom").Value)

            ' OrElse and AndAlso short-circuit, so AccesControl runs only for the right that
            ' matches the row's type; a type-1 row never tests GestionTranches.
            If ((iHoteTypeId = 0 OrElse iHoteTypeId = 2) AndAlso _
                                    Autorisation.AccesControl(Droit.GestionTranches, cmdDetail, True)) OrElse _
                                    ((iHoteTypeId = 1) AndAlso _
                                     Autorisation.AccesControl(Droit.GestionTranchesPrimaire, cmdDetail, True)) Then
                ' Hands the row's type, establishment and host id to the main form, which does the
                ' loading.
                Variables.fMain.ChargeHote(iHoteTypeId, grdHote.Selected.Rows(0).Cells("Etab_Id").Value, _
                                 grdHote.Selected.Rows(0).Cells("Hote_Id").Value)
            End If
        Else
            ' Nothing selected: shows the MsgBoxSelectHote text from rmMessage.
            MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSelectHote")), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Impression runs under StartTraitement with the main form's progress bar, which is why it
    ''' checks TraitementAnnule and calls StopTraitement on each way out.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        StartTraitement(AddressOf Impression, CType(Variables.fMain.ProgressBar, TS_StatusProgressBar))
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list from the database, picking up changes made since it was loaded.
    ''' </summary>
    Private Sub cmdActualiser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualiser.Click
        SelectListeDoublon()
    End Sub

#End Region

    ''' <summary>
    ''' Greys each row whose Hote_Supprime is true; such rows can reach the grid because only the
    ''' grouping query filters on Hote_Supprime.
    ''' </summary>
    Private Sub grdHote_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdHote.InitializeRow
        If CBool(e.Row.Cells("Hote_Supprime").Value) Then
            e.Row.Appearance.ForeColor = Color.Gray
        End If
    End Sub

#Region "Select"

    ''' <summary>
    ''' Works in two round trips: one query finds the duplicated name pairs, then one UNION query
    ''' fetches the matching hosts plus those sharing HoteInfos_EleNoEt or HoteInfos_Ine, and
    ''' RempliGrid loads it.
    ''' </summary>
    Private Sub SelectListeDoublon()
        ' Hourglass cursor for the duration; it is reset to Defaut at the end whether or not the
        ' queries succeeded.
        Cursor.Current = Affichage.Affichage.Curseur(Sablier)

        ' Groups on NoSpecialChar of surname and first name, so two spellings this function maps
        ' to the same text count as one pair.
        Dim sSql As String = "SELECT NoSpecialChar(Hote_EleNom) AS Nom, NoSpecialChar(Hote_ElePre) AS Prenom, COUNT (*) "
        sSql &= " FROM TSF_Hote "
        sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSql &= " WHERE Hote_Supprime = False "
        ' When the UseStagiaire parameter is off, one host type is left out: the Stagiaire id if
        ' HoteTypeId gives one above -1, else the Eleve id. Example: Stagiaire returning -1 makes
        ' the clause exclude the Eleve id instead.
        If Not CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then sSql &= "AND TSF_Hote.Hote_Elecom <> " & CStr(IIf(HoteTypeId.GetValue(TypeHote.Stagiaire) > -1, HoteTypeId.GetValue(TypeHote.Stagiaire), HoteTypeId.GetValue(TypeHote.Eleve))) & " "
        ' The bVisuDivisionSortante setting defaults to False, so hosts in outgoing divisions are
        ' dropped unless it is switched on.
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then sSql &= "AND TSF_Division.Division_Sortante = False "
        ' GetListEtab supplies the IN list; the same list is reapplied in each later branch so
        ' none reaches other establishments.
        sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        sSql &= " GROUP BY NoSpecialChar(Hote_EleNom), NoSpecialChar(Hote_ElePre) "
        ' Keeps pairs seen at least twice; three active hosts named alike give one row with count
        ' 3, while a lone host gives none.
        sSql &= " HAVING COUNT (*) > 1 "

        Dim dsHote As New DataSet
        ' On failure the error is shown and the grid keeps its previous content.
        If Not Variables.BDD.ExecuteSelect(sSql, "Hote", dsHote) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim drRow As DataRow
            ' Reused for the detail query; starting empty lets the first pair skip the UNION
            ' keyword.
            sSql = ""

            For Each drRow In dsHote.Tables(0).Rows
                If sSql <> "" Then sSql &= " UNION "
                sSql &= "(SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Etab_Id, TSF_Hote.Hote_EleCom, TSF_Regime.Regime_Lib, TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, Hote_Supprime, TSF_HoteInfos.HoteInfos_EleNoEt, TSF_HoteInfos.HoteInfos_Ine, "
                ' Pyjama is the pair itself as a string literal, so every row of one name group
                ' carries the same key; Replace doubles apostrophes so a name containing one stays
                ' inside the literal.
                sSql &= "'" & Replace(drRow.Item("Nom").ToString(), "'", "''") & "' || '" & Replace(drRow.Item("Prenom").ToString(), "'", "''") & "' AS Pyjama, TSF_Etab.Etab_Nom "
                sSql &= " FROM TSF_Hote "
                sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
                sSql &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
                sSql &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
                sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                ' Matches on the normalised values returned by the grouping query; the stagiaire,
                ' division and deleted filters are not repeated here, so every host of the pair
                ' within the authorised establishments is listed.
                sSql &= " WHERE NoSpecialChar(Hote_EleNom) = '" & Replace(drRow.Item("Nom").ToString(), "'", "''") & "' "
                sSql &= "   AND NoSpecialChar(Hote_ElePre) = '" & Replace(drRow.Item("Prenom").ToString(), "'", "''") & "' "
                sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
                sSql &= ")"
            Next

            ' With no duplicated names the string is still empty, so the number branch starts
            ' without a leading UNION.
            If sSql <> "" Then sSql &= " UNION "
            ' Same column list as the name branch so UNION can combine them; a column added here
            ' must be added, in the same position, to all three branches.
            sSql &= " (SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Etab_Id, TSF_Hote.Hote_EleCom, TSF_Regime.Regime_Lib, TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, Hote_Supprime, TSF_HoteInfos.HoteInfos_EleNoEt, TSF_HoteInfos.HoteInfos_Ine, "
            ' Pyjama is the shared HoteInfos_EleNoEt as text; a host found both by name and by
            ' this value appears twice, since the Pyjama differs and UNION only drops identical
            ' rows.
            sSql &= "   TSF_HoteInfos.HoteInfos_EleNoEt::text AS Pyjama, TSF_Etab.Etab_Nom "
            sSql &= " FROM TSF_Hote "
            sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
            sSql &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
            sSql &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            ' Null, empty, '0' and '00000' values never make hosts count as sharing this field.
            sSql &= " WHERE TSF_HoteInfos.HoteInfos_EleNoEt Is Not Null "
            sSql &= "   AND TSF_HoteInfos.HoteInfos_EleNoEt <> '' "
            sSql &= "   AND TSF_HoteInfos.HoteInfos_EleNoEt <> '0' "
            sSql &= "   AND TSF_HoteInfos.HoteInfos_EleNoEt <> '00000' "
            ' Keeps a host only if another HoteInfos record with the same value belongs to a host
            ' of the same establishment.
            sSql &= "   AND EXISTS ( SELECT HI.HoteInfos_EleNoEt "
            sSql &= "                FROM TSF_Hote AS H "
            sSql &= "                INNER JOIN TSF_HoteInfos AS HI ON H.HoteInfos_Id = HI.HoteInfos_Id "
            sSql &= "                WHERE HI.HoteInfos_EleNoEt = TSF_HoteInfos.HoteInfos_EleNoEt "
            sSql &= "                  AND HI.HoteInfos_Id <> TSF_HoteInfos.HoteInfos_Id"
            sSql &= "                  AND H.Etab_Id = TSF_Hote.Etab_Id"
            sSql &= "              )"
            sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ")"
            sSql &= " )"

            If sSql <> "" Then sSql &= "UNION "
            sSql &= " (SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Etab_Id, TSF_Hote.Hote_EleCom, TSF_Regime.Regime_Lib, TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, Hote_Supprime, TSF_HoteInfos.HoteInfos_EleNoEt, TSF_HoteInfos.HoteInfos_Ine, "
            ' Third branch: Pyjama is the shared HoteInfos_Ine, so these hosts group by that
            ' value.
            sSql &= " TSF_HoteInfos.HoteInfos_Ine::text AS Pyjama, TSF_Etab.Etab_Nom "
            sSql &= " FROM TSF_Hote "
            sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
            sSql &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
            sSql &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            ' Only null, empty and '0' are excluded here; '00000' is not.
            sSql &= " WHERE TSF_HoteInfos.HoteInfos_Ine Is Not Null "
            sSql &= "   AND TSF_HoteInfos.HoteInfos_Ine <> '' "
            sSql &= "   AND TSF_HoteInfos.HoteInfos_Ine <> '0' "
            ' This EXISTS has no establishment condition, so a match in any establishment counts,
            ' while the outer Etab_Id filter still limits which hosts are listed.
            sSql &= "   AND EXISTS ( SELECT HI.HoteInfos_Ine "
            sSql &= "                FROM TSF_Hote AS H "
            sSql &= "                INNER JOIN TSF_HoteInfos AS HI ON H.HoteInfos_Id = HI.HoteInfos_Id "
            sSql &= "                WHERE HI.HoteInfos_Ine = TSF_HoteInfos.HoteInfos_Ine "
            sSql &= "                  AND HI.HoteInfos_Id <> TSF_HoteInfos.HoteInfos_Id"
            sSql &= "              )"
            sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            sSql &= " )"

            If sSql <> "" Then
                ' Sorting on Pyjama keeps each group's rows together in the grid.
                sSql &= " ORDER BY Pyjama "
                ' BeginUpdate stops redrawing during the load; EndUpdate is reached whether
                ' RempliGrid succeeds or not.
                grdHote.BeginUpdate()
                If grdHote.RempliGrid(sSql, True, False, False, False) Then
                    ' Captions and hidden columns are set only when the grid was filled.
                    ModifGridHote()
                End If
                grdHote.EndUpdate()
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Defaut)
    End Sub

    ''' <summary>
    ''' Captions every column from rmLibelle, hides the columns used only by code, and sets the
    ''' print button from the row count.
    ''' </summary>
    Private Sub ModifGridHote()
        Dim ultraCol As UltraGridColumn

        For Each ultraCol In grdHote.Bands(0).Columns
            ' The key is form Name, a dot and the column key, so each query column needs a
            ' matching entry in the Libelle_TSGlobal resources.
            ultraCol.Header.Caption = CStr(rmLibelle.GetObject(Me.Name & "." & ultraCol.Key))
        Next

        ' These columns stay in the data: cmdDetail reads Hote_Id, Etab_Id and Hote_EleCom,
        ' InitializeRow reads Hote_Supprime, and Pyjama is passed to grdHote.Pyjama below.
        grdHote.Bands(0).Columns("Hote_Id").Hidden = True
        grdHote.Bands(0).Columns("Etab_Id").Hidden = True
        grdHote.Bands(0).Columns("Hote_EleCom").Hidden = True
        grdHote.Bands(0).Columns("Pyjama").Hidden = True
        grdHote.Bands(0).Columns("Hote_Supprime").Hidden = True
        ' The establishment name is shown only when more than one establishment is configured.
        grdHote.Bands(0).Columns("Etab_Nom").Hidden = Not (Variables.ListEtabConfig.Count > 1)

        grdHote.AutoFitStyle = AutoFitStyle.ResizeAllColumns

        grdHote.Pyjama(grdHote.Bands(0), "Pyjama")
        ' An empty list disables printing.
        If grdHote.Rows.Count < 1 Then cmdImprimer.Enabled = False Else cmdImprimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds the print dataset, writes it as XML with its schema under EditionDir and opens the
    ''' report form; cancelling is possible until StopAnnulation.
    ''' </summary>
    Private Sub Impression()
        Dim fichier As String = Variables.EditionDir & "\"  'Répertoire des tables
        Dim ds As New DataSet
        Dim taille As Integer
        Dim titre As String = String.Empty

        ds = EditionFicheDoublon()

        ' 5001 serves both as the XML file name, 5001.xml, and as the first PrintEtat argument, so
        ' the two stay tied through this one variable.
        taille = 5001

        titre = "LISTE DES HOTES" & vbCrLf
        titre &= "DOUBLONS"

        ' Checked after the query so a cancel stops before any file is touched.
        If TraitementAnnule Then Exit Sub

        fichier &= taille.ToString & ".xml"
        'Création du fichier XML pour l'edition
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            Try
                ' From here the work can no longer be cancelled.
                StopAnnulation()
                ' Deleted first so the file holds only this run's data.
                If File.Exists(fichier) Then File.Delete(fichier)
                ds.WriteXml(fichier, XmlWriteMode.WriteSchema)

                Dim frmEtat As New Crystal.frmCrystal

                Dim HashTable As New Hashtable
                ' Option passed to the report through the hashtable, set to False for this list.
                HashTable.Add("bAfficherTranche", False)

                frmEtat.PrintEtat(taille, 1, titre, " ", HashTable)
                ' Processing is stopped before ShowDialog so the progress state ends before the
                ' modal report opens.
                StopTraitement()
                frmEtat.ShowDialog()
                frmEtat.Dispose()
            Catch ex As Exception
                StopTraitement()
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the print data in a table named EditionSimple, built from the same grouping query
    ''' and three branches as SelectListeDoublon; gives Nothing when cancelled and a DataSet without
    ''' rows when a query fails.
    ''' </summary>
    Private Function EditionFicheDoublon() As DataSet
        Dim drRow As DataRow
        Dim dsEdit As New DataSet
        Dim sSqlSelect As String = ""
        Dim dsHote As DataSet

        sSqlSelect = "SELECT NoSpecialChar(Hote_EleNom) AS Nom, NoSpecialChar(Hote_ElePre) AS Prenom, COUNT (*) "
        sSqlSelect &= " FROM TSF_Hote "
        sSqlSelect &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSqlSelect &= " WHERE Hote_Supprime = False "
        If Not CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then sSqlSelect &= "AND TSF_Hote.Hote_Elecom <> " & CStr(IIf(HoteTypeId.GetValue(TypeHote.Stagiaire) > -1, HoteTypeId.GetValue(TypeHote.Stagiaire), HoteTypeId.GetValue(TypeHote.Eleve))) & " "
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then sSqlSelect &= "AND TSF_Division.Division_Sortante = False "
        sSqlSelect &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        sSqlSelect &= " GROUP BY NoSpecialChar(Hote_EleNom), NoSpecialChar(Hote_ElePre) "
        sSqlSelect &= " HAVING COUNT (*) > 1 "

        dsHote = New DataSet
        If Not Variables.BDD.ExecuteSelect(sSqlSelect, "Hote", dsHote) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            sSqlSelect = ""

            For Each drRow In dsHote.Tables(0).Rows
                If sSqlSelect <> "" Then sSqlSelect &= " UNION "
                ' Hote_Elecom_Id keeps the raw type value next to the label built below.
                sSqlSelect &= " (SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Regime.Regime_Lib, TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, TSF_HoteInfos.HoteInfos_EleNoEt, TSF_HoteInfos.HoteInfos_Ine, TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
                ' Turns the type id into the rmTypeHote label for Eleve, Stagiaire and Personnel;
                ' any other value gives NULL, as the CASE has no ELSE.
                sSqlSelect &= vbTab & "CASE TSF_Hote.Hote_EleCom "
                sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(HoteTypeId.GetValue(TypeHote.Eleve)) & " THEN '" & rmTypeHote.GetString(HoteTypeId.GetValue(TypeHote.Eleve)) & "' "
                sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(HoteTypeId.GetValue(TypeHote.Stagiaire)) & " THEN '" & rmTypeHote.GetString(HoteTypeId.GetValue(TypeHote.Stagiaire)) & "' "
                sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(HoteTypeId.GetValue(TypeHote.Personnel)) & " THEN '" & rmTypeHote.GetString(HoteTypeId.GetValue(TypeHote.Personnel)) & "' "
                sSqlSelect &= vbTab & "END AS Hote_EleCom, "
                ' Same for Hote_Mode: 0, 1 and 2 map to rmMode labels, other values to NULL.
                sSqlSelect &= vbTab & "CASE TSF_Hote.Hote_Mode "
                sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(0) & " THEN '" & rmMode.GetString(CStr(0)) & "' "
                sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(1) & " THEN '" & rmMode.GetString(CStr(1)) & "' "
                sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(2) & " THEN '" & rmMode.GetString(CStr(2)) & "' "
                sSqlSelect &= vbTab & "END AS Hote_Mode "
                sSqlSelect &= " FROM TSF_Hote "
                sSqlSelect &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
                sSqlSelect &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
                sSqlSelect &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                sSqlSelect &= " WHERE NoSpecialChar(Hote_EleNom) = '" & Replace(drRow.Item("Nom").ToString(), "'", "''") & "' "
                sSqlSelect &= "   AND NoSpecialChar(Hote_ElePre) = '" & Replace(drRow.Item("Prenom").ToString(), "'", "''") & "' "
                sSqlSelect &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
                sSqlSelect &= ")"
            Next

            If sSqlSelect <> "" Then sSqlSelect &= " UNION "
            ' Same WHERE clauses as the number branches of SelectListeDoublon; with no Pyjama
            ' column, a host matched both by name and by number gives identical rows, which UNION
            ' collapses to one.
            sSqlSelect &= " (SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Regime.Regime_Lib, TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, TSF_HoteInfos.HoteInfos_EleNoEt, TSF_HoteInfos.HoteInfos_Ine, TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
            sSqlSelect &= vbTab & "CASE TSF_Hote.Hote_EleCom "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(HoteTypeId.GetValue(TypeHote.Eleve)) & " THEN '" & rmTypeHote.GetString(HoteTypeId.GetValue(TypeHote.Eleve)) & "' "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(HoteTypeId.GetValue(TypeHote.Stagiaire)) & " THEN '" & rmTypeHote.GetString(HoteTypeId.GetValue(TypeHote.Stagiaire)) & "' "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(HoteTypeId.GetValue(TypeHote.Personnel)) & " THEN '" & rmTypeHote.GetString(HoteTypeId.GetValue(TypeHote.Personnel)) & "' "
            sSqlSelect &= vbTab & "END AS Hote_EleCom, "
            sSqlSelect &= vbTab & "CASE TSF_Hote.Hote_Mode "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(0) & " THEN '" & rmMode.GetString(CStr(0)) & "' "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(1) & " THEN '" & rmMode.GetString(CStr(1)) & "' "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(2) & " THEN '" & rmMode.GetString(CStr(2)) & "' "
            sSqlSelect &= vbTab & "END AS Hote_Mode "
            sSqlSelect &= " FROM TSF_Hote "
            sSqlSelect &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
            sSqlSelect &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            sSqlSelect &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            sSqlSelect &= " WHERE TSF_HoteInfos.HoteInfos_EleNoEt Is Not Null "
            sSqlSelect &= "   AND TSF_HoteInfos.HoteInfos_EleNoEt <> '' "
            sSqlSelect &= "   AND TSF_HoteInfos.HoteInfos_EleNoEt <> '0' "
            sSqlSelect &= "   AND TSF_HoteInfos.HoteInfos_EleNoEt <> '00000' "
            sSqlSelect &= "   AND EXISTS ( SELECT HI.HoteInfos_EleNoEt "
            sSqlSelect &= "                FROM TSF_Hote AS H "
            sSqlSelect &= "                INNER JOIN TSF_HoteInfos AS HI ON H.HoteInfos_Id = HI.HoteInfos_Id "
            sSqlSelect &= "                WHERE HI.HoteInfos_EleNoEt = TSF_HoteInfos.HoteInfos_EleNoEt "
            sSqlSelect &= "                  AND HI.HoteInfos_Id <> TSF_HoteInfos.HoteInfos_Id"
            sSqlSelect &= "                  AND H.Etab_Id = TSF_Hote.Etab_Id"
            sSqlSelect &= "              )"
            sSqlSelect &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            sSqlSelect &= " )"

            If sSqlSelect <> "" Then sSqlSelect &= " UNION "
            sSqlSelect &= " (SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Regime.Regime_Lib, TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, TSF_HoteInfos.HoteInfos_EleNoEt, TSF_HoteInfos.HoteInfos_Ine, TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
            sSqlSelect &= vbTab & "CASE TSF_Hote.Hote_EleCom "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(HoteTypeId.GetValue(TypeHote.Eleve)) & " THEN '" & rmTypeHote.GetString(HoteTypeId.GetValue(TypeHote.Eleve)) & "' "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(HoteTypeId.GetValue(TypeHote.Stagiaire)) & " THEN '" & rmTypeHote.GetString(HoteTypeId.GetValue(TypeHote.Stagiaire)) & "' "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(HoteTypeId.GetValue(TypeHote.Personnel)) & " THEN '" & rmTypeHote.GetString(HoteTypeId.GetValue(TypeHote.Personnel)) & "' "
            sSqlSelect &= vbTab & "END AS Hote_EleCom, "
            sSqlSelect &= vbTab & "CASE TSF_Hote.Hote_Mode "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(0) & " THEN '" & rmMode.GetString(CStr(0)) & "' "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(1) & " THEN '" & rmMode.GetString(CStr(1)) & "' "
            sSqlSelect &= vbTab & vbTab & "WHEN " & CStr(2) & " THEN '" & rmMode.GetString(CStr(2)) & "' "
            sSqlSelect &= vbTab & "END AS Hote_Mode "
            sSqlSelect &= " FROM TSF_Hote "
            sSqlSelect &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
            sSqlSelect &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            sSqlSelect &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            sSqlSelect &= " WHERE TSF_HoteInfos.HoteInfos_Ine Is Not Null "
            sSqlSelect &= "   AND TSF_HoteInfos.HoteInfos_Ine <> '' "
            sSqlSelect &= "   AND TSF_HoteInfos.HoteInfos_Ine <> '0' "
            sSqlSelect &= "   AND EXISTS ( SELECT HI.HoteInfos_Ine "
            sSqlSelect &= "                FROM TSF_Hote AS H "
            sSqlSelect &= "                INNER JOIN TSF_HoteInfos AS HI ON H.HoteInfos_Id = HI.HoteInfos_Id "
            sSqlSelect &= "                WHERE HI.HoteInfos_Ine = TSF_HoteInfos.HoteInfos_Ine "
            sSqlSelect &= "                  AND HI.HoteInfos_Id <> TSF_HoteInfos.HoteInfos_Id"
            sSqlSelect &= "              )"
            sSqlSelect &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            sSqlSelect &= " )"

            ' Print order is by surname then first name, not by group.
            sSqlSelect &= " ORDER BY Hote_EleNom, Hote_ElePre "

            If Not Variables.BDD.ExecuteSelect(sSqlSelect, "EditionSimple", dsEdit) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Cancel is checked once the query returns.
                If TraitementAnnule Then Return Nothing
            End If
        End If

        ' Restores the default cursor on each path out except cancellation.
        Cursor.Current = Affichage.Affichage.Curseur(Defaut)

        Return dsEdit
    End Function

#End Region

#Region "Surcharge des méthodes et fonctions de la classe Form"

    ''' <summary>
    ''' Loads the form: it stays hidden while the list is filled, then is shown and focused.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        SelectListeDoublon()

        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

End Class
