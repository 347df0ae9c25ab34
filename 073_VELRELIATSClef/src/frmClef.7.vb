' Fills the door grid and a door's key-family grid from SQL built from the current combo values,
' and loads and prints the report tabs for key holders and keys. Selecting a report tab goes
' through ChargeTabEdition, which marks the tab as loaded in its Tag and calls that tab's loader.
' Each loader applies access rights, prepares filters and combos, then restores the saved screen
' choices from an XML file in EditionDir. Printing the holder tab saves those choices back to the
' same file and builds one of four DataSets according to the chosen option. It writes that DataSet
' to an XML file named after the report number and opens frmCrystal. TraitementAnnule is checked
' after each query so that a cancelled run stops before anything is written.
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Text

Partial Public Class frmClef
    Inherits VELRELIA.Forms.FormTS

#Region "Declaration variables"
#End Region

#Region "Declaration variables"
#End Region

#Region "Sélection d'un établissement pour les portes.."
    ''' <summary>
    ''' Rebuilds the door list from the establishment and building combos; while
    ''' _bAttendreAvantMajListePorte is True no query runs and the grid keeps its current rows.
    ''' </summary>
    Private Sub SelectListePorte()
        If _bAttendreAvantMajListePorte Then Exit Sub
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        ' The building filter is used only when a building id above 0 is selected; 0 or an empty
        ' combo means all buildings.
        Dim bWhereBat As Boolean = (Not (cboBatiment.Value Is Nothing) And cboBatiment.Value > 0)

        Dim strSQL As String = "  SELECT Porte_Id, Porte_Lib, GCL_Porte.Batiment_Id"
        strSQL &= " FROM GCL_Porte"
        ' The join to GCL_Batiment is added only with an establishment filter, so that Etab_Id can
        ' restrict doors through their building; without it the query reads GCL_Porte alone.
        If Not cboEtabPorte.Value Is Nothing AndAlso cboEtabPorte.Value > 0 Then
            strSQL &= "   INNER JOIN GCL_Batiment ON GCL_Porte.Batiment_Id = GCL_Batiment.Batiment_Id"
            strSQL &= " WHERE Etab_Id = " & cboEtabPorte.Value
        End If
        ' Because WHERE may already be present, the building test is joined with AND or opens the
        ' clause itself. With establishment 3 and building 7: "... INNER JOIN GCL_Batiment ...
        ' WHERE Etab_Id = 3 AND GCL_Porte.Batiment_Id = 7 ORDER BY Porte_Lib". With building 7
        ' alone: "FROM GCL_Porte WHERE GCL_Porte.Batiment_Id = 7 ORDER BY Porte_Lib".
        If bWhereBat Then
            If Not cboEtabPorte.Value Is Nothing AndAlso cboEtabPorte.Value > 0 Then
                strSQL &= " AND GCL_Porte.Batiment_Id = " & cboBatiment.Value
            Else
                strSQL &= " WHERE GCL_Porte.Batiment_Id = " & cboBatiment.Value
            End If
        End If
        strSQL &= " ORDER BY Porte_Lib"

        ' EndUpdate runs whether or not the fill succeeds, but the column layout is applied only
        ' when RempliGrid returns True.
        grdPortePorte.BeginUpdate()
        If grdPortePorte.RempliGrid(strSQL, True, False, False, False) Then
            ModifGridPorte()
        End If
        grdPortePorte.EndUpdate()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Standard)
    End Sub


    ''' <summary>
    ''' Formats the door grid after each successful fill, since the columns are recreated from the
    ''' query.
    ''' </summary>
    Private Sub ModifGridPorte()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdPortePorte.Bands(0)
        Dim grdCol As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        For Each grdCol In band.Columns
            ' Each caption comes from the label resources, keyed by the form's Name plus the
            ' column key, e.g. "<Name>.Porte_Lib".
            grdCol.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & grdCol.Key)
        Next

        ' Porte_Id stays in the row but is hidden from the user.
        band.Columns("Porte_Id").Hidden = True

        ' The building id is shown through the ListBatiment value list, and DropDownValidate
        ' restricts edited values to entries of that list.
        band.Columns("Batiment_Id").ValueList = ListBatiment()
        band.Columns("Batiment_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        band.Columns("Batiment_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        grdPortePorte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        grdPortePorte.UnSelectRow = False

        ' Selects the first row only when the grid has rows, because Rows(0) does not exist on an
        ' empty grid.
        If grdPortePorte.Rows.Count > 0 Then grdPortePorte.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Lists the key families linked to the given door through GCL_Open, sorted by family label.
    ''' </summary>
    Private Sub SelectPorteClef(ByVal Porte_Id As Integer)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim strSQL As String = " SELECT GCL_Open.FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id"
        strSQL &= " FROM GCL_Open"
        ' The tab before INNER JOIN acts as ordinary whitespace in the SQL.
        strSQL &= vbTab & "INNER JOIN GCL_FamilleClef ON GCL_Open.FamilleClef_Id = GCL_FamilleClef.FamilleClef_Id"
        ' Porte_Id is an Integer, so only a number can be concatenated into this clause.
        strSQL &= " WHERE GCL_Open.Porte_Id = " & Porte_Id
        strSQL &= " ORDER BY FamilleClef_Lib"

        grdPorteClef.BeginUpdate()
        If grdPorteClef.RempliGrid(strSQL, True, False, False, False) Then
            ModifGridPorteClef()
        End If
        grdPorteClef.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Same treatment as ModifGridPorte for the key grid: captions come from resources, the id is
    ''' hidden, and the category id is edited through the ListCategorie value list.
    ''' </summary>
    Private Sub ModifGridPorteClef()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdPorteClef.Bands(0)
        Dim grdCol As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
        For Each grdCol In band.Columns
            grdCol.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & grdCol.Key)
        Next

        band.Columns("FamilleClef_Id").Hidden = True
        band.Columns("CategorieClef_Id").ValueList = ListCategorie()
        band.Columns("CategorieClef_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        band.Columns("CategorieClef_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        If grdPorteClef.Rows.Count > 0 Then grdPorteClef.Rows(0).Selected = True
        grdPorteClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        grdPorteClef.UnSelectRow = False
    End Sub

#End Region

#Region "Chargements des TabsEdition"
    ''' <summary>
    ''' Marks the selected tab as loaded (Tag = True) and then calls its loader according to the tab
    ''' Key; a key outside the four cases is only marked.
    ''' </summary>
    Private Sub ChargeTabEdition()


        tabEdition.SelectedTab.Tag = True

        Select Case tabEdition.SelectedTab.Key

            Case "Hote"
                'Si l'onglet contenant les divers états est demandé
                ChargeTabPageEditionHote()

            Case "Cle"
                'Si l'onglet contenant les divers états est demandé
                ChargeTabPageEditionClef()

            Case "Porte"
                'Si l'onglet contenant les divers états est demandé
                ChargeTabPageEditionPorte()

            Case "Pret"
                'Si l'onglet contenant les divers états est demandé
                ChargeTabPageEditionPret()

        End Select


    End Sub

    ''' <summary>
    ''' Réinitialisation de tous les onglets d'edition
    ''' Cette fonction est appelé avant chaque chargement d'un onglet
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetTabEdition()
        ' Clears the loaded mark on every tab, then marks only the selected one again, so the
        ' other tabs are seen as not yet loaded.
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each tab In tabEdition.Tabs
            tab.Tag = False
        Next
        tabEdition.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Affichage ou non des alertes pour informer l'utilisateur
    ''' de clés non encore restituées
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AfficheAlerteRestitutionsAttendues()
        ' The label and the image are always shown or hidden together: shown when the count is
        ' above zero and hidden otherwise.
        If GestClef.GetNbRestitutionsAttendues() > 0 Then
            Me.lblAlerteRestitutionsAttendues.Visible = True
            Me.imgAlerteRestitutionsAttendues.Visible = True
        Else
            Me.lblAlerteRestitutionsAttendues.Visible = False
            Me.imgAlerteRestitutionsAttendues.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The order is rights, filter files, printer combo, then ReadSelect, so the saved choices are
    ''' applied to controls that are already prepared.
    ''' </summary>
    Private Sub ChargeTabPageEditionHote()
        ' Gestion des droits daccčs
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
        tab = tabEdition.Tabs("Hote")
        ' Access to the tab depends on the Gestion_Clefs_Etat right.
        [Global].Autorisation.AccesTab([Global].Droit.Gestion_Clefs_Etat, tab)

        ' Initialisation des filtres
        InitFilterEditionHote()
        ' Remplissage des combos
        cboEditionHoteImprimante.Charger()
        ' Chargement du fichier XML dans l'objet xmledit
        Dim xmledit As New Edition.XMLEdit([Global].Variables.EditionDir & "\" & CStr(Crystal.frmCrystal.EditionXML.GestionClefHote))
        ' Lecture du fichier XML  affichage du XML dans les objets de l'onglet
        xmledit.ReadSelect(tabPageEditionHote)

    End Sub

    ''' <summary>
    ''' Initialise les filtres de chaque état
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitFilterEditionHote()
        ' Each of the four holder reports gets its own filter file under FilterDir, named from its
        ' report value.
        Dim fichier As String = [Global].Variables.FilterDir & "\"
        filterHoteListeClefsDetenues.Fichier = fichier & CStr(Crystal.frmCrystal.EditionXML.GestionClefHoteListeClefsDetenues)
        filterHoteListeDetailDetenteurs.Fichier = fichier & CStr(Crystal.frmCrystal.EditionXML.GestionClefHoteListeDetailDetenteurs)
        filterHoteListeSimplifieDetenteurs.Fichier = fichier & CStr(Crystal.frmCrystal.EditionXML.GestionClefHoteListeSimplifieDetenteurs)
        filterHoteListePortesOuvertes.Fichier = fichier & CStr(Crystal.frmCrystal.EditionXML.GestionClefHoteListePortesOuvertes)
    End Sub

    ' Menu Principal - Impression
    Private Sub EditionImpressionHote()
        ' camine starts as the folder path; the report number and ".xml" are added once a report
        ' has been chosen.
        Dim camine As String = [Global].Variables.EditionDir & "\"

        ' Enregistrement des valeurs de l'écran dans le XML.
        Dim xmledit As New Edition.XMLEdit([Global].Variables.EditionDir & "\" & CStr(Crystal.frmCrystal.EditionXML.GestionClefHote))
        ' Saving the screen choices first means the next ReadSelect in ChargeTabPageEditionHote
        ' brings them back, even if the print finds no data.
        xmledit.WriteSelect(Me.tabPageEditionHote, False)

        Dim dsEdition As DataSet = Nothing

        ' etat stays -1 and dsEdition stays Nothing when no option is checked. The method then
        ' ends with the no-data message, after camine has become "<EditionDir>\-1.xml".
        Dim etat As Integer = -1
        Dim strWhere As String = String.Empty
        Dim hParams As New Hashtable

        ' The UseStagiaire setting is converted with CBool and passed to every report as the
        ' bUseStagiaire parameter.
        Dim bUseStagiaire As Boolean = CBool([Global].Variables.ListParametre("UseStagiaire").Parametre_Valeur)
        Dim strFilterText As String = String.Empty

        If Me.optEditionHote.CheckedIndex <> -1 Then
            Select Case Me.optEditionHote.Value.ToString
                Case "HoteListeClefsDetenues"
                    ' Récupération des données
                    etat = Crystal.frmCrystal.EditionXML.GestionClefHoteListeClefsDetenues
                    ' strWhere carries the report title, not SQL; it is passed as the third
                    ' argument of PrintEtat.
                    strWhere = "LISTE DES PORTEURS ET DES CLES QU'ILS DETIENNENT"
                    dsEdition = EditionHoteListeClefsDetenues()
                    hParams.Add("bUseStagiaire", bUseStagiaire)
                    ' WhereValueToText gives a readable description of the active filter, which
                    ' the report receives alongside the title.
                    strFilterText = Me.filterHoteListeClefsDetenues.WhereValueToText

                Case "HoteListeDetailDetenteurs"
                    ' Récupération des données
                    etat = Crystal.frmCrystal.EditionXML.GestionClefHoteListeDetailDetenteurs
                    strWhere = "LISTE DETAILLEE DES PORTEURS DE CLES"
                    dsEdition = EditionHoteListeDetailDetenteurs()
                    hParams.Add("bUseStagiaire", bUseStagiaire)
                    strFilterText = Me.filterHoteListeDetailDetenteurs.WhereValueToText


                Case "HoteListeSimplifieDetenteurs"
                    ' Récupération des données
                    etat = Crystal.frmCrystal.EditionXML.GestionClefHoteListeSimplifieDetenteurs
                    strWhere = "LISTE SIMPLIFIEE DES PORTEURS DE CLES"
                    dsEdition = EditionHoteListeSimplifieDetenteurs()
                    hParams.Add("bUseStagiaire", bUseStagiaire)
                    strFilterText = Me.filterHoteListeSimplifieDetenteurs.WhereValueToText

                Case "HoteListePortesOuvertes"
                    ' Récupération des données
                    etat = Crystal.frmCrystal.EditionXML.GestionClefHoteListePortesOuvertes
                    strWhere = "LISTE DES PORTES OUVERTES"
                    dsEdition = EditionHoteListePortesOuvertes()
                    hParams.Add("bUseStagiaire", bUseStagiaire)
                    strFilterText = Me.filterHoteListePortesOuvertes.WhereValueToText

            End Select

        End If

        ' A cancellation during the query ends the method here without any message or file.
        If Me.TraitementAnnule Then Exit Sub

        camine &= etat.ToString & ".xml"

        ' Vérification que la requete a remonté des enregistrements
        If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(Me.rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        Try
            StopAnnulation()
            'traitement impression
            If File.Exists(camine) Then
                File.Delete(camine)
            End If

            dsEdition.WriteXml(camine, XmlWriteMode.WriteSchema)

            ' The report is sent to the printer chosen in the holder tab's printer combo.
            Dim frm As New Crystal.frmCrystal(Me.cboEditionHoteImprimante.PrinterName)

            frm.PrintEtat(etat, 1, strWhere, strFilterText, hParams)

            ' Processing is stopped before the modal ShowDialog, and the form is disposed only
            ' after the dialog closes.
            StopTraitement()

            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            ' Any error while writing or printing stops processing and shows the exception text.
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Try
    End Sub

    ''' <summary>
    ''' Retourne le dataset qui sera affiche dans letat cristal 'Hote_listeClesDetenues'
    ''' </summary>
    ''' <returns>Dataset</returns>
    ''' <remarks></remarks>
    Private Function EditionHoteListeClefsDetenues() As DataSet
        ' One row per loan: holder, division code, key family and category, loan start and
        ' comment. The division is LEFT JOINed so that holders without a division remain.
        Dim strSQL As String = String.Empty

        ' Requête de recherche
        strSQL = "  SELECT GCL_Pret.Hote_Id, Hote_Elenom, Hote_Elepre, division_divcod,"
        strSQL &= " familleclef_lib, categorieclef_lib, Pret_Debut, Hote_Elecom"
        strSQL &= " FROM GCL_Pret"
        strSQL &= "   INNER JOIN GCL_Clef On GCL_Clef.Clef_Id = GCL_Pret.Clef_Id"
        strSQL &= "   INNER JOIN GCL_FamilleClef On GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id"
        strSQL &= "   INNER JOIN GCL_CategorieClef On GCL_CategorieClef.categorieclef_id = GCL_FamilleClef.categorieclef_id"
        strSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        strSQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        ' With a filter, Substring(4) drops its first four characters so that it can follow WHERE
        ' directly. Without one, the rows are limited to the establishments returned by
        ' GetListEtab.
        If Me.filterHoteListeClefsDetenues.WhereValue.Length <> 0 Then
            strSQL &= " WHERE " & Me.filterHoteListeClefsDetenues.WhereValue.Substring(4)
        Else
            strSQL &= " WHERE TSF_Hote.Etab_Id IN (" & [Global].Autorisation.GetListEtab & ") "
        End If
        ' Deleted holders are always excluded, whether or not a filter is set.
        strSQL &= " AND TSF_Hote.Hote_Supprime = False "

        ' Visu de la division sortante
        If Not [Global].Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            strSQL &= " AND TSF_Division.Division_Sortante = False) "
            strSQL &= " OR TSF_Hote.Division_Id IS Null) "
        End If

        strSQL &= " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_DivCod"

        Dim dsEdition As New DataSet
        ' A failed query or a cancellation returns Nothing. The caller then reads Tables(0), the
        ' single table named here.
        If Not [Global].Variables.BDD.ExecuteSelect(strSQL, "HoteListeClefsDetenues", dsEdition) Then Return Nothing
        If Me.TraitementAnnule Then Return Nothing

        Return dsEdition
    End Function

    ''' <summary>
    ''' Retourne le dataset qui sera affiche dans letat cristal 'Hote_listeDetailDetenteurs'
    ''' </summary>
    ''' <returns>Dataset</returns>
    ''' <remarks></remarks>
    Private Function EditionHoteListeDetailDetenteurs() As DataSet
        ' One row per holder with the address and home-phone fields and NbClefsDetenues, the count
        ' of loan rows for that holder.
        Dim strSQL As String = String.Empty

        ' Requête de recherche
        strSQL = "  SELECT GCL_Pret.Hote_Id, Hote_Elenom, Hote_Elepre, division_divcod, Hote_Elecom,"
        strSQL &= "  hoteinfos_ereadr1, hoteinfos_ereadr2, hoteinfos_erecld, hoteinfos_erelcom, hoteinfos_tel_dom,"
        strSQL &= "  COUNT(Clef_Id) As NbClefsDetenues"
        strSQL &= " FROM GCL_Pret"
        strSQL &= "  INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        strSQL &= "  LEFT JOIN TSF_HoteInfos ON TSF_HoteInfos.hoteinfos_id = TSF_Hote.hoteinfos_id"
        strSQL &= "  LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        ' TSC_Caution is joined only on rows for the same holder and for the Gestion_Clefs
        ' application id, converted to Integer.
        strSQL &= "  LEFT JOIN TSC_Caution ON ( TSC_Caution.Hote_Id = GCL_Pret.Hote_Id AND TSC_Caution.Appli_Id = " & CType([Global].Applications.Gestion_Clefs, Integer) & " )"
        ' WHERE is written before the branch, so the filter minus its first four characters, or
        ' the establishment list, follows it directly.
        strSQL &= " WHERE "
        If Me.filterHoteListeDetailDetenteurs.WhereValue.Length <> 0 Then
            strSQL &= Me.filterHoteListeDetailDetenteurs.WhereValue.Substring(4)
        Else
            strSQL &= " TSF_Hote.Etab_Id IN (" & [Global].Autorisation.GetListEtab & ") "
        End If
        strSQL &= " AND TSF_Hote.Hote_Supprime = False "

        ' Visu de la division sortante
        If Not [Global].Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            strSQL &= " AND TSF_Division.Division_Sortante = False) "
            strSQL &= " OR TSF_Hote.Division_Id IS Null) "
        End If

        ' Every selected column that is not aggregated appears here. A holder with three loan rows
        ' therefore gives one row with NbClefsDetenues = 3.
        strSQL &= " GROUP BY GCL_Pret.Hote_Id, Hote_Elenom, Hote_Elepre, division_divcod, Hote_Elecom, hoteinfos_ereadr1, hoteinfos_ereadr2,"
        strSQL &= "   hoteinfos_erecld, hoteinfos_erelcom, hoteinfos_tel_dom"
        strSQL &= " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_DivCod "

        Dim dsEdition As New DataSet
        If Not [Global].Variables.BDD.ExecuteSelect(strSQL, "HoteListeDetailDetenteurs", dsEdition) Then Return Nothing
        If Me.TraitementAnnule Then Return Nothing

        Return dsEdition
    End Function

    ''' <summary>
    ''' Retourne le dataset qui sera affiche dans letat cristal 'Hote_listeSimplifieDetenteurs'
    ''' </summary>
    ''' <returns>Dataset</returns>
    ''' <remarks></remarks>
    Private Function EditionHoteListeSimplifieDetenteurs() As DataSet
        ' Same count per holder as the detailed list, without the TSF_HoteInfos address columns.
        Dim strSQL As String = String.Empty

        ' Requête de recherche
        strSQL = "  SELECT GCL_Pret.Hote_Id, Hote_Elenom, Hote_Elepre, division_divcod, Hote_Elecom,"
        strSQL &= " COUNT(Clef_Id) As NbClefsDetenues"
        strSQL &= " FROM GCL_Pret"
        strSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        strSQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        ' Joined under the same holder and application conditions as in the detailed list.
        strSQL &= "   LEFT JOIN TSC_Caution ON ( TSC_Caution.Hote_Id = GCL_Pret.Hote_Id AND TSC_Caution.Appli_Id = " & CType([Global].Applications.Gestion_Clefs, Integer) & " )"
        If Me.filterHoteListeSimplifieDetenteurs.WhereValue.Length <> 0 Then
            strSQL &= " WHERE " & Me.filterHoteListeSimplifieDetenteurs.WhereValue.Substring(4)
        Else
            strSQL &= " WHERE TSF_Hote.Etab_Id IN (" & [Global].Autorisation.GetListEtab & ") "
        End If
        strSQL &= " AND TSF_Hote.Hote_Supprime = False "

        ' Visu de la division sortante
        If Not [Global].Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            strSQL &= " AND TSF_Division.Division_Sortante = False) "
            strSQL &= " OR TSF_Hote.Division_Id IS Null) "
        End If

        ' The grouping matches the five plain columns selected, so each holder appears once with
        ' its key count.
        strSQL &= " GROUP BY GCL_Pret.Hote_Id, Hote_Elenom, Hote_Elepre, division_divcod, Hote_Elecom"
        strSQL &= " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_DivCod "

        Dim dsEdition As New DataSet
        If Not [Global].Variables.BDD.ExecuteSelect(strSQL, "HoteListeSimplifieDetenteurs", dsEdition) Then Return Nothing
        If Me.TraitementAnnule Then Return Nothing

        Return dsEdition
    End Function

    ''' <summary>
    ''' Retourne le dataset qui sera affiche dans letat cristal 'Hote_listePortesOuvertes'
    ''' </summary>
    ''' <returns>Dataset</returns>
    ''' <remarks></remarks>
    Private Function EditionHoteListePortesOuvertes() As DataSet
        ' Joins each door to the key families that open it (GCL_Open), then to the keys of those
        ' families, their loans and the holders. The result is the doors each holder can open with
        ' the keys they hold.
        Dim strSQL As String = String.Empty

        ' Requête de recherche
        strSQL = "SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Division_DivCod, Porte_Lib, Batiment_Lib, Hote_Elecom "
        strSQL &= " FROM GCL_Porte "
        strSQL &= "   INNER JOIN GCL_Open ON  GCL_Porte.Porte_Id =  GCL_Open.Porte_Id"
        strSQL &= "   INNER JOIN GCL_Batiment ON GCL_Porte.Batiment_id = GCL_Batiment.Batiment_id"
        strSQL &= "   INNER JOIN GCL_Clef ON GCL_Open.FamilleClef_Id = GCL_Clef.FamilleClef_Id  "
        strSQL &= "   INNER JOIN GCL_Pret ON GCL_Clef.Clef_Id = GCL_Pret.Clef_Id   "
        strSQL &= "   INNER JOIN TSF_Hote ON GCL_Pret.Hote_Id = TSF_Hote.Hote_Id"
        strSQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id   "
        ' WHERE True lets the filter text be appended unchanged, with its own leading connector,
        ' and lets every following condition start with AND.
        strSQL &= " WHERE True "
        If Me.filterHoteListePortesOuvertes.WhereValue.Length <> 0 Then
            strSQL &= Me.filterHoteListePortesOuvertes.WhereValue
        Else
            strSQL &= " AND TSF_Hote.Etab_Id IN (" & [Global].Autorisation.GetListEtab & ") "
        End If

        strSQL &= " AND TSF_Hote.Hote_Supprime = False "

        ' Visu de la division sortante
        If Not [Global].Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            strSQL &= " AND TSF_Division.Division_Sortante = False) "
            strSQL &= " OR TSF_Hote.Division_Id IS Null) "
        End If

        ' The GROUP BY has no aggregate and removes duplicates: a holder with two keys that both
        ' open the same door gets one row for that door.
        strSQL &= " GROUP BY TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Division_DivCod, Porte_Lib, Batiment_Lib, Hote_Elecom"
        strSQL &= " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Batiment_Lib, TSF_Division.Division_DivCod "

        Dim dsEdition As New DataSet
        If Not [Global].Variables.BDD.ExecuteSelect(strSQL, "HoteListePortesOuvertes", dsEdition) Then Return Nothing
        If Me.TraitementAnnule Then Return Nothing

        Return dsEdition
    End Function

    ''' <summary>
    ''' Same order as the holder tab: rights, then the category combo, then the printer, then the
    ''' choices restored from the GestionClefClef settings file.
    ''' </summary>
    Private Sub ChargeTabPageEditionClef()
        ' Gestion des droits daccčs
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
        tab = tabEdition.Tabs("Cle")
        [Global].Autorisation.AccesTab([Global].Droit.Gestion_Clefs_Etat, tab)

        ' Remplissage des combos 'Editions'
        SelectComboEditionClefCategorie()

        ' Remplissage des combos
        cboEditionClefImprimante.Charger()
        ' Chargement du fichier XML dans l'objet xmledit
        Dim xmledit As New Edition.XMLEdit([Global].Variables.EditionDir & "\" & CStr(Crystal.frmCrystal.EditionXML.GestionClefClef))
        ' Lecture du fichier XML  affichage du XML dans les objets de l'onglet
        xmledit.ReadSelect(tabPageEditionClef)
    End Sub


    ''' <summary>
    ''' Remplissage du combo catégories
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectComboEditionClefCategorie()
        ' Catégorie de la Clef
        Dim strSQL As String = "SELECT categorieclef_id, categorieclef_lib "
        strSQL &= "FROM gcl_categorieclef "
        strSQL &= "ORDER BY categorieclef_lib "
        ' RempliCombo fills the combo's DataSource with an ArrayList, which is read back here so
        ' that an extra first entry can be added.
        [Global].Controls.RempliCombo(strSQL, Me.cboEditionClefCategorie, "categorieclef_id", "categorieclef_lib")

        Dim lstCategorie As ArrayList = Me.cboEditionClefCategorie.DataSource

        ' But : Afficher toutes les catégories
        Dim item As New [Global].Item
        ' The "all" entry has code "0". FiltreCategorieFamille treats a value of 0 as no category
        ' filter, because it tests Value > 0.
        item.Code = "0"
        item.Libelle = "Toutes les catégories"

        ' The entry goes in at index 0 and the list is rebound, so the first row, selected just
        ' after, is always "all categories".
        lstCategorie.Insert(0, item)
        Me.cboEditionClefCategorie.DataSource = lstCategorie
        Me.cboEditionClefCategorie.DataBind()

        If Me.cboEditionClefCategorie.Rows.Count > 0 Then
            Me.cboEditionClefCategorie.Rows(0).Selected = True

            ' This sizing runs only when the combo holds a single row, that is, only the added
            ' "all" entry. The label column then takes the combo width when its content is
            ' narrower, and is autosized to the visible rows otherwise.
            If Me.cboEditionClefCategorie.Rows.Count = 1 Then
                Me.cboEditionClefCategorie.DisplayLayout.Bands(0).Columns("Code").Hidden = True
                ' Réajuster le largeur du combo
                If Me.cboEditionClefCategorie.DisplayLayout.Bands(0).Columns("Libelle").CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, False) < Me.cboEditionClefCategorie.Width Then
                    Me.cboEditionClefCategorie.DisplayLayout.Bands(0).Columns("Libelle").Width = Me.cboEditionClefCategorie.Width
                Else
                    Me.cboEditionClefCategorie.DisplayLayout.Bands(0).Columns("Libelle").PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, False)
                End If

                'Fin réajuster
                Me.cboEditionClefCategorie.MaxDropDownItems = 30
            End If
        End If

    End Sub

    ''' <summary>
    ''' Remplissage du combo familles seulement
    ''' </summary>
    ''' <param name="idCategorie"></param>
    ''' <remarks>idCategorie vaut 0 alors on affiche TOUTES les familles</remarks>
    Private Sub SelectComboEditionClefFamille(ByVal idCategorie As Integer)
        ' An idCategorie of 0 or less lists every family. For 4 the query is "SELECT
        ' familleclef_id, familleclef_lib FROM gcl_familleclef WHERE categorieclef_id = 4 ORDER BY
        ' familleclef_lib".
        Dim strSQL As String = "  SELECT familleclef_id, familleclef_lib"
        strSQL &= " FROM gcl_familleclef"
        If idCategorie > 0 Then
            strSQL = strSQL + " WHERE categorieclef_id = " & idCategorie
        End If
        strSQL &= " ORDER BY familleclef_lib"
        [Global].Controls.RempliCombo(strSQL, Me.cboEditionClefFamille, "familleclef_id", "familleclef_lib")
        ' As with the categories, an "all keys" entry with code "0" is placed first and selected
        ' by default.
        Dim lstFamille As ArrayList = Me.cboEditionClefFamille.DataSource

        ' But : Afficher toutes les familles
        Dim item As New [Global].Item
        item.Code = "0"
        item.Libelle = "Toutes les clés"
        lstFamille.Insert(0, item)

        Me.cboEditionClefFamille.DataSource = lstFamille
        Me.cboEditionClefFamille.DataBind()

        If Me.cboEditionClefFamille.Rows.Count > 0 Then
            Me.cboEditionClefFamille.Rows(0).Selected = True
            ' Same sizing as the category combo, applied only when the list holds just the "all"
            ' entry.
            If Me.cboEditionClefFamille.Rows.Count = 1 Then
                Me.cboEditionClefFamille.DisplayLayout.Bands(0).Columns("Code").Hidden = True

                ' Réajuster le largeur du combo
                If Me.cboEditionClefFamille.DisplayLayout.Bands(0).Columns("Libelle").CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, False) < Me.cboEditionClefFamille.Width Then
                    Me.cboEditionClefFamille.DisplayLayout.Bands(0).Columns("Libelle").Width = Me.cboEditionClefFamille.Width
                Else
                    Me.cboEditionClefFamille.DisplayLayout.Bands(0).Columns("Libelle").PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, False)
                End If
                'Fin réajuster

                Me.cboEditionClefFamille.MaxDropDownItems = 30
            End If
        End If
    End Sub

    ''' <summary>
    ''' Retourne la clause where qui filtre sur la famille
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function FiltreCategorieFamille() As String
        ' The family takes priority over the category, and the result is empty when neither has a
        ' value above 0. With family "all" and category 5 it returns " WHERE
        ' GCL_CategorieClef.CategorieClef_Id = 5". The text starts with WHERE, so the receiving
        ' query must not have a WHERE yet and must include GCL_FamilleClef and GCL_CategorieClef.
        Dim str As String = ""

        If Not Me.cboEditionClefFamille.SelectedRow Is Nothing AndAlso cboEditionClefFamille.Value > 0 Then
            str &= " WHERE GCL_FamilleClef.FamilleClef_Id = " & cboEditionClefFamille.Value

        ElseIf Not Me.cboEditionClefCategorie.SelectedRow Is Nothing AndAlso cboEditionClefCategorie.Value > 0 Then
            str &= " WHERE GCL_CategorieClef.CategorieClef_Id = " & cboEditionClefCategorie.Value

        End If
        Return str
    End Function

#End Region

End Class
