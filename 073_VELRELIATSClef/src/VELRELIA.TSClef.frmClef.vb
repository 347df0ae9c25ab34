' Builds the printed key and door reports of the key management form, in two parallel groups: keys
' (reports 711 to 717) and doors (reports 721 to 723). EditionImpressionClef and
' EditionImpressionPorte save the tab's selections, pick a report number, title and query function
' from the checked option, then write the returned DataSet to EditionDir as "<number>.xml" and
' open frmCrystal on it. Each query function builds its SQL from the filter helpers and
' Autorisation.GetListEtab(). Each returns Nothing when the select fails or TraitementAnnule is
' set. The door tab is loaded by ChargeTabPageEditionPorte, which fills the building combo before
' restoring the saved selections.
Imports VELRELIA.Global
Imports VELRELIA.Crystal
Imports VELRELIA.Edition
Imports VELRELIA.DataClass
Imports VELRELIA.Config
Imports System.IO
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.ControlsLook

Imports VELRELIA

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc

Partial Public Class frmClef
    Inherits Global.VELRELIA.Forms.FormTS

#Region "Variables"

#End Region

#Region "Edition"

    ''' <summary>
    ''' Builds the suffix added to key report titles. A chosen family wins over a chosen category.
    ''' For example, a family row with Value 5 gives a new line, then "POUR LA CLE " and the family
    ''' text. The result is empty when neither combo has a selected row with a positive value.
    ''' </summary>
    Private Function FiltreCategorieFamilleText() As String
        Dim strFiltre As String = ""

        If Not Me.cboEditionClefFamille.SelectedRow Is Nothing AndAlso Me.cboEditionClefFamille.Value > 0 Then
            strFiltre &= vbCrLf & "POUR LA CLE " & cboEditionClefFamille.Text
        ElseIf Not Me.cboEditionClefCategorie.SelectedRow Is Nothing AndAlso Me.cboEditionClefCategorie.Value > 0 Then
            strFiltre &= vbCrLf & "POUR LES CLES DE LA CATEGORIE " & cboEditionClefCategorie.Text
        End If

        Return strFiltre

    End Function

#Region "Clefs"
    ''' <summary>
    ''' Runs one key report end to end: save selections, choose the report, query, check for data,
    ''' write the XML, then preview and print through frmCrystal. TraitementAnnule is checked after
    ''' the query, so a cancelled run stops before any file is touched.
    ''' </summary>
    Private Sub EditionImpressionClef()
        Dim strPath As String = Variables.EditionDir & "\"
        Dim objTsXmlEdit As XMLEdit
        Dim dstEdit As DataSet = Nothing
        Dim lngNumEdit As Integer = -1
        Dim strTitreEdit As String = String.Empty
        Dim hshParam As New Hashtable
        Dim bUseStagiaire As Boolean

        ' Lecture du fichier de sauvegarde
        objTsXmlEdit = New XMLEdit(Variables.EditionDir & "\" & CStr(710))
        ' Stores the current selections of the key tab in the file named 710 under EditionDir, so
        ' they can be read back on a later load.
        objTsXmlEdit.WriteSelect(Me.tabPageEditionClef, False)

        ' Simule l'utilisation des stagiaires
        bUseStagiaire = CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur)

        Dim strFiltreCategorie As String = String.Empty
        ' Computed once and appended to every key title except the category list, which ignores
        ' the family and category filter.
        Dim strFiltreCategorieText As String = FiltreCategorieFamilleText()

        ' Sélection de l'option
        If optEditionClef.CheckedIndex <> -1 Then
            ' The option value chooses the report number, title and query function together.
            ' Report number 711 must match the name of the XML file written below and the number
            ' passed to PrintEtat.
            Select Case optEditionClef.Value.ToString
                Case "ClefListePorteurs"
                    lngNumEdit = 711
                    strTitreEdit = "LISTE DES PORTEURS PAR CLE" & strFiltreCategorieText
                    dstEdit = EditionClefListePorteurs()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
                Case "ClefListeDetailClefs"
                    lngNumEdit = 712
                    strTitreEdit = "LISTE DETAILLEE DES CLES" & strFiltreCategorieText
                    dstEdit = EditionClefListeDetailClefs()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
                Case "ClefListeQuantiteClefs"
                    lngNumEdit = 713
                    strTitreEdit = "QUANTITE DE CLES EN PRET ET AU TOTAL" & strFiltreCategorieText
                    dstEdit = EditionClefListeQuantiteClefs()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
                Case "ClefListePortesOuvertes"
                    lngNumEdit = 714
                    strTitreEdit = "LISTE DES PORTES PAR CLE" & strFiltreCategorieText
                    dstEdit = EditionClefListePortesOuvertes()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
                Case "ClefListeFournisseurs"
                    lngNumEdit = 715
                    strTitreEdit = "LISTE DES FOURNISSEURS DE CLES" & strFiltreCategorieText
                    dstEdit = EditionClefListeFournisseurs()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
                Case "ClefListeParRangement"
                    lngNumEdit = 716
                    strTitreEdit = "LISTE DES CLES PAR LIEU DE RANGEMENT" & strFiltreCategorieText
                    dstEdit = EditionClefListeParRangement()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
                Case "ClefListeCategories"
                    lngNumEdit = 717
                    ' No filter suffix here, because EditionClefListeCategories selects all
                    ' categories whatever the combos hold.
                    strTitreEdit = "LISTE DES CATEGORIES DE CLES"
                    dstEdit = EditionClefListeCategories()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
            End Select
        End If

        ' Set when the user cancels during the query. The query functions also return Nothing in
        ' that case.
        If TraitementAnnule Then
            Exit Sub
        End If

        ' Répertoire de génération
        strPath &= lngNumEdit.ToString & ".xml"

        ' S'il n'y a pas de données pas d'impression
        If dstEdit Is Nothing OrElse dstEdit.Tables(0).Rows.Count = 0 Then
            ' Also reached when no option is checked: lngNumEdit stays -1 and dstEdit stays
            ' Nothing, so the user sees the no-data message instead of a report.
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The XML file is rewritten each time with its schema, so the report reads the same
        ' columns and types the query produced.
        Try
            ' Cancelling is turned off before the file is written, so the write and the print
            ' cannot be interrupted halfway.
            StopAnnulation()
            ' Supprime le fichier avant d'en créer un autre avec le meme nom
            If File.Exists(strPath) Then File.Delete(strPath)

            ' Enregistre le dataset dans un fichier XML
            dstEdit.WriteXml(strPath, XmlWriteMode.WriteSchema)

            'Edition de l'état
            Dim objForm As New frmCrystal(cboEditionClefImprimante.PrinterName)
            ' PrintEtat gets the report number, 1 as its second argument, the title with any
            ' filter suffix, and the parameter table holding bUseStagiaire.
            objForm.PrintEtat(lngNumEdit, 1, strTitreEdit, hshParam)
            ' Processing is stopped before the modal preview, so the busy state does not stay on
            ' while the dialog is open.
            StopTraitement()
            objForm.ShowDialog()
            objForm.Dispose()

        Catch ex As Exception
            ' Any failure in deleting or writing the file or in printing is shown to the user.
            ' Processing is stopped first, as on the no-data path.
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Lists loans per key family, with the borrowing host and the loan dates. The inner joins keep
    ''' only loans whose key, family, category and host all exist. The LEFT JOIN keeps hosts that
    ''' have no division.
    ''' </summary>
    Private Function EditionClefListePorteurs() As DataSet
        Dim strSql As String = String.Empty
        Dim strFiltreCategorie As String
        Dim strFiltreEtab As String

        strSql = "  SELECT categorieclef_lib, familleclef_lib, GCL_Pret.Hote_Id, Hote_Elenom, Hote_Elepre, Pret_Debut, Pret_Fin, Hote_Elecom"
        strSql &= " FROM GCL_Pret"
        strSql &= "   INNER JOIN GCL_Clef On GCL_Clef.Clef_Id = GCL_Pret.Clef_Id"
        strSql &= "   INNER JOIN GCL_FamilleClef On GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id"
        strSql &= "   INNER JOIN GCL_CategorieClef On GCL_CategorieClef.categorieclef_id = GCL_FamilleClef.categorieclef_id"
        strSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        strSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"

        ' A non-empty category filter is followed by " AND ", so it must already carry its own
        ' WHERE. Otherwise WHERE is added here, so the establishment condition always has one.
        strFiltreCategorie = FiltreCategorieFamille()
        strFiltreEtab = Autorisation.GetListEtab()

        If strFiltreCategorie.Trim.Length > 0 Then
            strSql &= strFiltreCategorie
            strSql &= " AND "
        Else
            strSql &= " WHERE "
        End If

        ' Keeps only hosts of the establishments that GetListEtab returns, and never deleted
        ' hosts.
        strSql &= " TSF_Hote.Etab_Id IN (" & strFiltreEtab & ") "
        strSql &= " AND TSF_Hote.Hote_Supprime = False "

        ' Visualisation des Stagiaires
        If Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            strSql &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            strSql &= " AND TSF_Division.Division_Sortante = False) "
            strSql &= " OR TSF_Hote.Division_Id IS Null) "
        End If

        strSql &= " ORDER BY categorieclef_lib, familleclef_lib, Hote_Elenom, Hote_Elepre, Pret_Debut, Pret_Fin"

        EditionClefListePorteurs = New DataSet
        ' The rows go into a table named after the option value. On a failed select the function
        ' returns Nothing, and the caller treats that as no data.
        If Not Variables.BDD.ExecuteSelect(strSql, "ClefListePorteurs", EditionClefListePorteurs) Then
            EditionClefListePorteurs = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionClefListePorteurs = Nothing
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Lists one row per key family with its aspect, supplier, storage place, reference and
    ''' quantity. A family without a matching supplier or category is left out by the inner joins.
    ''' </summary>
    Private Function EditionClefListeDetailClefs() As DataSet
        Dim strSql As String = String.Empty

        strSql = "  SELECT categorieclef_lib, familleclef_lib, GCL_FamilleClef.familleclef_id, familleclef_aspect, fournisseurclef_lib, familleclef_lieu, familleclef_reference, familleclef_quantite"
        strSql &= " FROM GCL_FamilleClef"
        strSql &= "   INNER JOIN GCL_FournisseurClef On GCL_FournisseurClef.fournisseurclef_id = GCL_FamilleClef.fournisseurclef_id"
        strSql &= "   INNER JOIN GCL_CategorieClef On GCL_CategorieClef.categorieclef_id = GCL_FamilleClef.categorieclef_id"
        ' The category filter ends the WHERE part directly, with no establishment condition after
        ' it.
        strSql &= FiltreCategorieFamille()
        strSql &= " ORDER BY categorieclef_lib, familleclef_lib, GCL_FamilleClef.familleclef_id, fournisseurclef_lib"

        EditionClefListeDetailClefs = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSql, "ClefListeDetailClefs", EditionClefListeDetailClefs) Then
            EditionClefListeDetailClefs = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionClefListeDetailClefs = Nothing
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Counts the loan rows of each family and keeps the family's total quantity beside that count.
    ''' For example, a family with quantity 10 and 3 loan rows gives QtePretee 3. Because the query
    ''' starts from gcl_pret with inner joins, families with no loans produce no row.
    ''' </summary>
    Private Function EditionClefListeQuantiteClefs() As DataSet
        Dim strSql As String = String.Empty

        strSql = "  SELECT categorieclef_lib, familleclef_lib, GCL_FamilleClef.familleclef_id, Count(hote_id) As QtePretee, familleclef_quantite"
        strSql &= " FROM gcl_pret"
        strSql &= " INNER JOIN gcl_clef ON gcl_clef.clef_id = gcl_pret.clef_id"
        strSql &= " INNER JOIN gcl_familleclef On gcl_familleclef.familleclef_id = gcl_clef.familleclef_id"
        strSql &= " INNER JOIN GCL_CategorieClef On GCL_CategorieClef.categorieclef_id = GCL_FamilleClef.categorieclef_id"
        strSql &= FiltreCategorieFamille()
        ' familleclef_quantite must appear in the GROUP BY because it is selected without an
        ' aggregate.
        strSql &= " GROUP BY categorieclef_lib,familleclef_lib,GCL_FamilleClef.familleclef_id,familleclef_quantite"
        strSql &= " ORDER BY categorieclef_lib, familleclef_lib, GCL_FamilleClef.familleclef_id, familleclef_quantite"

        EditionClefListeQuantiteClefs = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSql, "ClefListeQuantiteClefs", EditionClefListeQuantiteClefs) Then
            EditionClefListeQuantiteClefs = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionClefListeQuantiteClefs = Nothing
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Lists the doors each key family opens, through the GCL_Open link table, together with each
    ''' door's building.
    ''' </summary>
    Private Function EditionClefListePortesOuvertes() As DataSet
        Dim strSql As String = String.Empty
        Dim strFiltreCategorie As String

        strSql = "  SELECT categorieclef_lib, familleclef_lib, GCL_FamilleClef.familleclef_id, porte_lib, batiment_lib"
        strSql &= " FROM GCL_Open"
        strSql &= " INNER JOIN GCL_FamilleClef On GCL_Open.familleclef_id = GCL_FamilleClef.familleclef_id"
        strSql &= " INNER JOIN GCL_CategorieClef On GCL_CategorieClef.categorieclef_id = GCL_FamilleClef.categorieclef_id"
        strSql &= " INNER JOIN gcl_porte On GCL_Open.porte_id = gcl_porte.porte_id"
        strSql &= " INNER JOIN gcl_batiment On gcl_batiment.batiment_id = gcl_porte.batiment_id"

        strFiltreCategorie = FiltreCategorieFamille()
        ' Same WHERE-or-AND pattern as the loan list. Here the establishment limit applies to the
        ' door's building.
        If strFiltreCategorie.Length > 0 Then
            strSql &= strFiltreCategorie
            strSql &= " AND "
        Else
            strSql &= " WHERE "
        End If
        strSql &= " GCL_Batiment.Etab_Id IN (" & Autorisation.GetListEtab() & ")"

        strSql &= " ORDER BY categorieclef_lib, familleclef_lib, GCL_FamilleClef.familleclef_id, porte_lib, batiment_lib"

        EditionClefListePortesOuvertes = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSql, "ClefListePortesOuvertes", EditionClefListePortesOuvertes) Then
            EditionClefListePortesOuvertes = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionClefListePortesOuvertes = Nothing
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Lists the suppliers of the families that pass the category filter. DISTINCT is needed
    ''' because the join yields one row per family: a supplier of 4 families would otherwise appear
    ''' 4 times.
    ''' </summary>
    Private Function EditionClefListeFournisseurs() As DataSet
        Dim strSql As String = String.Empty

        strSql = "  SELECT DISTINCT fournisseurclef_lib, fournisseurclef_adr1, fournisseurclef_adr2, fournisseurclef_cp, fournisseurclef_ville, fournisseurclef_tel, fournisseurclef_fax, fournisseurclef_interloc, fournisseurclef_note"
        strSql &= " FROM GCL_FournisseurClef"
        strSql &= " INNER JOIN GCL_FamilleClef On GCL_FournisseurClef.fournisseurclef_id = GCL_FamilleClef.fournisseurclef_id"
        strSql &= " INNER JOIN GCL_CategorieClef On GCL_CategorieClef.categorieclef_id = GCL_FamilleClef.categorieclef_id"
        strSql &= FiltreCategorieFamille()
        strSql &= " ORDER BY fournisseurclef_lib"

        EditionClefListeFournisseurs = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSql, "ClefListeFournisseurs", EditionClefListeFournisseurs) Then
            EditionClefListeFournisseurs = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionClefListeFournisseurs = Nothing
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Lists families ordered by storage place first, so the report groups keys by where they are
    ''' kept.
    ''' </summary>
    Private Function EditionClefListeParRangement() As DataSet
        Dim strSql As String = String.Empty

        strSql = "  SELECT familleclef_lieu, categorieclef_lib, familleclef_lib, GCL_FamilleClef.familleclef_id, familleclef_aspect"
        strSql &= " FROM GCL_FamilleClef"
        strSql &= "   INNER JOIN GCL_CategorieClef On GCL_CategorieClef.categorieclef_id = GCL_FamilleClef.categorieclef_id"
        strSql &= FiltreCategorieFamille()
        strSql &= " ORDER BY familleclef_lieu, categorieclef_lib, familleclef_lib, GCL_FamilleClef.familleclef_id"

        EditionClefListeParRangement = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSql, "ClefListeParRangement", EditionClefListeParRangement) Then
            EditionClefListeParRangement = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionClefListeParRangement = Nothing
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Lists every category name, with no filter and no establishment limit.
    ''' </summary>
    Private Function EditionClefListeCategories() As DataSet
        Dim strSql As String = String.Empty
        Dim strFiltreCategorie As String

        strSql = "  SELECT CategorieClef_Lib"
        strSql &= " FROM GCL_CategorieClef"

        ' Despite its name, this variable holds only the sort clause.
        strFiltreCategorie = " ORDER BY CategorieClef_Lib"
        strSql &= strFiltreCategorie

        EditionClefListeCategories = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSql, "ClefListeCategories", EditionClefListeCategories) Then
            EditionClefListeCategories = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionClefListeCategories = Nothing
            Exit Function
        End If

    End Function
#End Region

#Region "Portes"
    ''' <summary>
    ''' Access to the door tab goes through AccesTab with code 111. The building combo and printer
    ''' list are filled before ReadSelect restores the selections saved in the file named 720, so
    ''' the saved values have rows to match.
    ''' </summary>
    Private Sub ChargeTabPageEditionPorte()
        Autorisation.AccesTab(111, tabEdition.Tabs("Porte"))
        SelectComboEditionPorteBatiment()
        cboEditionPorteImprimante.Charger()
        Dim objTsXmlEdit = New XMLEdit(Variables.EditionDir & "\" & CStr(720))
        objTsXmlEdit.ReadSelect(Me.tabPageEditionPorte)
    End Sub

    ''' <summary>
    ''' Fills the building combo with the buildings of the authorised establishments, ordered by
    ''' name, then adds an "all buildings" entry at the top.
    ''' </summary>
    Private Sub SelectComboEditionPorteBatiment()
        Dim strSql As String = "SELECT Batiment_Id, Batiment_Lib "
        strSql &= " FROM GCL_Batiment "
        strSql &= "   WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ")"
        strSql &= " ORDER BY Batiment_Lib "

        VELRELIA.Global.Controls.RempliCombo(strSql, cboEditionPorteBatiment, "Batiment_Id", "Batiment_Lib")

        ' RempliCombo leaves an ArrayList of Item objects as the data source. The extra item is
        ' added to that list and the combo is rebound so it shows up.
        Dim lstItems As ArrayList = CType(cboEditionPorteBatiment.DataSource, ArrayList)
        Dim objItem = New VELRELIA.Global.Item()
        ' Code "0" means no building filter: FiltreBatimentPorte and FiltreBatimentPorteText only
        ' use a building whose Value is above 0.
        objItem.Code = "0"
        objItem.Libelle = "Tous les Bâtiments"
        lstItems.Insert(0, objItem)
        cboEditionPorteBatiment.DataSource = lstItems
        cboEditionPorteBatiment.DataBind()

        ' After the insert there is always at least one row, so the first row, "all buildings", is
        ' selected by default.
        If cboEditionPorteBatiment.Rows.Count > 0 Then
            cboEditionPorteBatiment.Rows(0).Selected = True
            ' Exactly one row means only the "all" entry exists. The Code column is then hidden
            ' and Libelle is made at least as wide as the combo. For example, a text width of 80
            ' in a 150-wide combo sets the column to 150, while a text width of 200 auto-sizes it
            ' to its content.
            If cboEditionPorteBatiment.Rows.Count = 1 Then
                cboEditionPorteBatiment.DisplayLayout.Bands(0).Columns("Code").Hidden = True
                Dim intLargeur As Integer = cboEditionPorteBatiment.DisplayLayout.Bands(0).Columns("Libelle").CalculateAutoResizeWidth(PerformAutoSizeType.VisibleRows, False)
                If intLargeur < cboEditionPorteBatiment.Width Then
                    cboEditionPorteBatiment.DisplayLayout.Bands(0).Columns("Libelle").Width = cboEditionPorteBatiment.Width
                Else
                    cboEditionPorteBatiment.DisplayLayout.Bands(0).Columns("Libelle").PerformAutoResize(PerformAutoSizeType.VisibleRows, False)
                End If
                cboEditionPorteBatiment.MaxDropDownItems = 30
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the door combo, limited to one building when idBatiment is positive, or to every door
    ''' of the authorised establishments when it is 0 or less.
    ''' </summary>
    Private Sub SelectComboEditionPortePorte(ByVal idBatiment As Integer)
        Dim strSql As String = "  SELECT porte_id, porte_lib"
        strSql &= "   FROM gcl_porte"
        strSql &= " INNER JOIN GCL_Batiment ON GCL_Porte.Batiment_Id = GCL_Batiment.Batiment_Id"
        ' The building condition carries the WHERE, so the establishment condition joins with AND.
        ' Otherwise WHERE is added here instead.
        If idBatiment > 0 Then
            strSql &= " WHERE GCL_Porte.Batiment_Id = " & idBatiment
            strSql &= " AND "
        Else
            strSql &= " WHERE "
        End If
        strSql &= " GCL_Batiment.Etab_Id IN (" & Autorisation.GetListEtab() & ")"
        strSql &= " ORDER BY porte_lib"

        VELRELIA.Global.Controls.RempliCombo(strSql, cboEditionPortePorte, "porte_id", "porte_lib")

        Dim lstItems As ArrayList = CType(cboEditionPortePorte.DataSource, ArrayList)
        Dim objItem = New VELRELIA.Global.Item()
        ' As for buildings, code "0" stands for all doors, and the filter helpers skip it.
        objItem.Code = "0"
        objItem.Libelle = "Toutes les portes"
        lstItems.Insert(0, objItem)
        cboEditionPortePorte.DataSource = lstItems
        cboEditionPortePorte.DataBind()

        If cboEditionPortePorte.Rows.Count > 0 Then
            cboEditionPortePorte.Rows(0).Selected = True
            ' Same single-row sizing as the building combo, applied when only "all doors" is
            ' listed.
            If cboEditionPortePorte.Rows.Count = 1 Then
                cboEditionPortePorte.DisplayLayout.Bands(0).Columns("Code").Hidden = True
                Dim intLargeur As Integer = cboEditionPortePorte.DisplayLayout.Bands(0).Columns("Libelle").CalculateAutoResizeWidth(PerformAutoSizeType.VisibleRows, False)
                If intLargeur < cboEditionPortePorte.Width Then
                    cboEditionPortePorte.DisplayLayout.Bands(0).Columns("Libelle").Width = cboEditionPortePorte.Width
                Else
                    cboEditionPortePorte.DisplayLayout.Bands(0).Columns("Libelle").PerformAutoResize(PerformAutoSizeType.VisibleRows, False)
                End If
                cboEditionPortePorte.MaxDropDownItems = 30
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the WHERE clause for the door reports. A chosen door wins over a chosen building.
    ''' For example, door 12 gives " WHERE gcl_porte.porte_id = 12". Building 4 with the door left
    ''' on "all" gives " WHERE gcl_batiment.batiment_id = 4". The result is empty when both are on
    ''' "all".
    ''' </summary>
    Private Function FiltreBatimentPorte() As String
        Dim strFiltre As String = ""

        ' The SelectedRow check comes first so Value is compared only when a row is selected.
        If Not Me.cboEditionPortePorte.SelectedRow Is Nothing AndAlso Me.cboEditionPortePorte.Value > 0 Then
            strFiltre &= " WHERE gcl_porte.porte_id = " & Me.cboEditionPortePorte.Value
        ElseIf Not Me.cboEditionPorteBatiment.SelectedRow Is Nothing AndAlso Me.cboEditionPorteBatiment.Value > 0 Then
            strFiltre &= " WHERE gcl_batiment.batiment_id = " & Me.cboEditionPorteBatiment.Value
        End If

        Return strFiltre
    End Function

    ''' <summary>
    ''' Title suffix that follows the same precedence as FiltreBatimentPorte, so the title matches
    ''' the filter actually applied.
    ''' </summary>
    Private Function FiltreBatimentPorteText() As String
        Dim strFiltre As String = ""

        If Not Me.cboEditionPortePorte.SelectedRow Is Nothing AndAlso Me.cboEditionPortePorte.Value > 0 Then
            strFiltre &= vbCrLf & "POUR LA PORTE " & cboEditionPortePorte.Text
        ElseIf Not Me.cboEditionPorteBatiment.SelectedRow Is Nothing AndAlso Me.cboEditionPorteBatiment.Value > 0 Then
            strFiltre &= vbCrLf & "POUR LES PORTES DU BATIMENT " & cboEditionPorteBatiment.Text
        End If

        Return strFiltre

    End Function
    ''' <summary>
    ''' Door counterpart of EditionImpressionClef. It uses selection file 720, reports 721 to 723
    ''' and the door printer combo, with the same cancel, no-data, XML and preview steps.
    ''' </summary>
    Private Sub EditionImpressionPorte()
        Dim strPath As String = Variables.EditionDir & "\"
        Dim objTsXmlEdit As XMLEdit
        Dim dstEdit As DataSet = Nothing
        Dim lngNumEdit As Integer = -1
        Dim strTitreEdit As String = String.Empty
        Dim hshParam As New Hashtable
        Dim bUseStagiaire As Boolean

        ' Lecture du fichier de sauvegarde
        objTsXmlEdit = New XMLEdit(Variables.EditionDir & "\" & CStr(720))
        ' Saves the door tab selections to the same file 720 that ChargeTabPageEditionPorte reads
        ' back.
        objTsXmlEdit.WriteSelect(Me.tabPageEditionPorte, False)

        ' Simule l'utilisation des stagiaires
        bUseStagiaire = CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur)

        Dim strFiltreBatiment As String = String.Empty
        Dim strFiltreBatimentText As String = FiltreBatimentPorteText()

        ' Sélection de l'option
        If optEditionPorte.CheckedIndex <> -1 Then
            ' An unchecked or unknown option leaves lngNumEdit at -1 and dstEdit at Nothing, which
            ' leads to the no-data message below.
            Select Case optEditionPorte.Value.ToString
                Case "PorteListeDetailPortes"
                    lngNumEdit = 721
                    strTitreEdit = "LISTE DETAILLEE DES PORTES" & strFiltreBatimentText
                    dstEdit = EditionPorteListeDetailPortes()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
                Case "PorteListeClefs"
                    lngNumEdit = 722
                    strTitreEdit = "LISTE DES CLES PAR PORTE" & strFiltreBatimentText
                    dstEdit = EditionPorteListeClefs()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
                Case "PorteListePorteurs"
                    lngNumEdit = 723
                    strTitreEdit = "LISTE DES PORTEURS PAR PORTE" & strFiltreBatimentText
                    dstEdit = EditionPorteListePorteurs()
                    hshParam.Add("bUseStagiaire", bUseStagiaire)
            End Select
        End If

        ' Exits without printing when the query was cancelled.
        If TraitementAnnule Then
            Exit Sub
        End If

        ' Répertoire de génération
        strPath &= lngNumEdit.ToString & ".xml"

        ' S'il n'y a pas de données pas d'impression
        If dstEdit Is Nothing OrElse dstEdit.Tables(0).Rows.Count = 0 Then
            ' Processing is stopped before the message, the same order as on the key tab.
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            ' From here the run cannot be cancelled. The old XML is replaced, then the report is
            ' previewed.
            StopAnnulation()
            ' Supprime le fichier avant d'en créer un autre avec le meme nom
            If File.Exists(strPath) Then File.Delete(strPath)

            ' Enregistre le dataset dans un fichier XML
            dstEdit.WriteXml(strPath, XmlWriteMode.WriteSchema)

            'Edition de l'état
            Dim objForm As New frmCrystal(cboEditionPorteImprimante.PrinterName)
            objForm.PrintEtat(lngNumEdit, 1, strTitreEdit, hshParam)
            ' Stopped before ShowDialog so the busy state does not cover the modal preview.
            StopTraitement()
            objForm.ShowDialog()
            objForm.Dispose()

        Catch ex As Exception
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Lists each door with its building, floor, lock name and reference, and note.
    ''' </summary>
    Private Function EditionPorteListeDetailPortes() As DataSet
        Dim strSql As String = String.Empty
        Dim strFiltreBatiment As String

        strSql = "  SELECT batiment_lib, porte_lib, gcl_porte.porte_Id, porte_etage, porte_serrure_nom, porte_serrure_ref, porte_note"
        strSql &= "   FROM GCL_Porte"
        strSql &= " INNER JOIN GCL_batiment On GCL_Porte.Batiment_Id = GCL_Batiment.Batiment_Id"

        ' The door or building filter brings its own WHERE, so the establishment condition is
        ' joined with AND.
        strFiltreBatiment = FiltreBatimentPorte()
        If strFiltreBatiment.Length > 0 Then
            strSql &= strFiltreBatiment
            strSql &= " AND "
        Else
            strSql &= " WHERE "
        End If
        strSql &= " GCL_Batiment.Etab_Id IN (" & Autorisation.GetListEtab() & ")"

        strSql &= " ORDER BY batiment_lib, porte_lib, porte_etage"

        EditionPorteListeDetailPortes = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSql, "PorteListeDetailPortes", EditionPorteListeDetailPortes) Then
            EditionPorteListeDetailPortes = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionPorteListeDetailPortes = Nothing
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Lists the key families and categories that open each door, through GCL_Open. A door with no
    ''' linked family does not appear, because every join is inner.
    ''' </summary>
    Private Function EditionPorteListeClefs() As DataSet
        Dim strSql As String = String.Empty
        Dim strFiltreBatiment As String

        strSql = "  SELECT batiment_lib, porte_lib, gcl_porte.porte_Id, familleclef_lib, categorieclef_lib"
        strSql &= " FROM GCL_Open"
        strSql &= " INNER JOIN GCL_porte On GCL_porte.porte_Id = GCL_Open.porte_Id"
        strSql &= " INNER JOIN GCL_batiment On GCL_batiment.batiment_Id = GCL_Porte.batiment_Id"
        strSql &= " INNER JOIN GCL_familleclef On GCL_familleclef.familleclef_Id = GCL_Open.familleclef_Id"
        strSql &= " INNER JOIN GCL_categorieclef On GCL_categorieclef.categorieclef_Id = GCL_familleclef.categorieclef_Id"

        strFiltreBatiment = FiltreBatimentPorte()
        If strFiltreBatiment.Length > 0 Then
            strSql &= strFiltreBatiment
            strSql &= " AND "
        Else
            strSql &= " WHERE "
        End If
        strSql &= " GCL_Batiment.Etab_Id IN (" & Autorisation.GetListEtab() & ")"

        strSql &= " ORDER BY batiment_lib, porte_lib, categorieclef_lib, familleclef_lib"

        EditionPorteListeClefs = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSql, "PorteListeClefs", EditionPorteListeClefs) Then
            EditionPorteListeClefs = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionPorteListeClefs = Nothing
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Lists the hosts who hold a loaned key able to open each door, following door, link table,
    ''' family, key, loan and host. Grouping by door and host name gives one row per host and door.
    ''' min(familleclef_lib) keeps only the alphabetically first family: a host whose loans cover
    ''' families "A" and "B" for one door gets a single row showing "A".
    ''' </summary>
    Private Function EditionPorteListePorteurs() As DataSet
        Dim strSql As String = String.Empty
        Dim strFiltreBatiment As String

        strSql = "  SELECT batiment_lib, porte_lib, gcl_porte.porte_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, min(familleclef_lib)"
        strSql &= " FROM GCL_Open"
        strSql &= " INNER JOIN GCL_porte On GCL_porte.porte_Id = GCL_Open.porte_Id"
        strSql &= " INNER JOIN GCL_batiment On GCL_batiment.batiment_Id = GCL_Porte.batiment_Id"
        strSql &= " INNER JOIN GCL_familleclef On GCL_familleclef.familleclef_Id = GCL_Open.familleclef_Id"
        strSql &= " INNER JOIN GCL_categorieclef On GCL_categorieclef.categorieclef_Id = GCL_familleclef.categorieclef_Id"
        strSql &= " INNER JOIN GCL_clef On GCL_clef.familleclef_Id = GCL_familleclef.familleclef_Id"
        strSql &= " INNER JOIN GCL_Pret On GCL_Pret.Clef_Id = GCL_Clef.Clef_Id"
        strSql &= " INNER JOIN TSF_Hote On TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        strSql &= " LEFT JOIN TSF_Division On TSF_Hote.Division_Id = TSF_Division.Division_Id"

        ' Here the building filter is combined with an establishment limit on the host, not on the
        ' building.
        strFiltreBatiment = FiltreBatimentPorte()
        If strFiltreBatiment.Length > 0 Then
            strSql &= strFiltreBatiment
            strSql &= " AND "
        Else
            strSql &= " WHERE "
        End If

        strSql &= " TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        strSql &= " AND TSF_Hote.Hote_Supprime = False "

        ' Visualisation des Stagiaires
        If Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            strSql &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            strSql &= " AND TSF_Division.Division_Sortante = False) "
            strSql &= " OR TSF_Hote.Division_Id IS Null) "
        End If

        strSql &= " GROUP BY batiment_lib, porte_lib, gcl_porte.porte_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre"
        strSql &= " ORDER BY batiment_lib, porte_lib, Hote_EleNom, Hote_ElePre"

        ' The row count of this table decides whether the caller prints or shows the no-data
        ' message.
        EditionPorteListePorteurs = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSql, "PorteListePorteurs", EditionPorteListePorteurs) Then
            EditionPorteListePorteurs = Nothing
            Exit Function
        End If

        If TraitementAnnule Then
            EditionPorteListePorteurs = Nothing
            Exit Function
        End If

    End Function
#End Region

#End Region

End Class
