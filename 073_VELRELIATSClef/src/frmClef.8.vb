' Handles the key-loan printing tab and the building settings page of the key management form.
' Loading the print tab restores its saved control settings and fills a grid of loans, with every
' row ticked at the start. The user's ticks then feed two things: a SQL filter of (key, holder)
' pairs, and in-memory tables built from the grid's displayed text. Printing saves the tab
' settings, builds a DataSet for the chosen option, writes it as XML beside the report files and
' opens a Crystal preview form. The configuration part tracks loaded tabs through each tab's Tag,
' and lists and inserts buildings for the establishment chosen in its combo.
Imports VELRELIA.Crystal
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Config
Imports VELRELIA.Global

Partial Public Class frmClef
    Inherits FormTS

#Region " Windows Form Designer generated code "

#End Region

    Private Sub ChargeTabPageEditionPret()
        ' Vérification des droits d'accès
        Autorisation.AccesTab(Droit.GCL_Edition_Autre_Pret, tabEdition.Tabs("Pret"))
        ' Chargement des listes
        cboEditionPretImprimante.Charger()
        ' The same path (edition folder plus 730) is used by WriteSelect before printing, so the
        ' settings saved at the last print are the ones restored here.
        Dim xmlEtat As New Edition.XMLEdit(EditionDir + "\" + CStr(730))
        xmlEtat.ReadSelect(tabPageEditionPret)
        ' The grid is filled only after the saved settings are read, so restored checkbox states
        ' such as the expired-only filter already apply to the first query.
        SelectListeEditionPret()
    End Sub

    Private Sub SelectListeEditionPret()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The PostgreSQL cast gives every loaded row a ticked Selection column. By default
        ' everything is therefore printed unless the user unticks rows.
        Dim req As String = "  SELECT True::boolean As Selection, GCL_Pret.Clef_Id, GCL_Pret.Hote_Id, FamilleClef_Lib,"
        req &= " CategorieClef_Id, (Hote_EleNom || ' ' || Hote_ElePre) As Porteur, Pret_Debut, Pret_Fin"
        req &= " FROM GCL_Pret"
        req &= "   INNER JOIN GCL_Clef On GCL_Clef.Clef_Id = GCL_Pret.Clef_Id"
        req &= "   INNER JOIN GCL_FamilleClef On GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id"
        req &= "   INNER JOIN TSF_Hote On TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        req &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        ' hote non supprimé
        req &= " WHERE TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        ' Checked.ToString yields True or False, which the database reads as a boolean literal.
        ' Ticking the box lists only deleted holders rather than adding them to the list.
        req &= " AND TSF_Hote.Hote_Supprime =  " & chkHoteSupprime.Checked.ToString
        ' Pas de divisions sortante sauf paramétrage 
        If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            ' Holders with no division are always kept. Holders in a division are kept only while
            ' that division is not outgoing, unless the bVisuDivisionSortante setting allows them.
            req &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            req &= " AND TSF_Division.Division_Sortante = False) "
            req &= " OR TSF_Hote.Division_Id IS Null) "
        End If
        ' Filtre sur Pret_Fin
        If chkEditionPretExpireOnly.Checked Then
            ' With expired-only ticked, loans with no end date are dropped and an end date equal
            ' to the current moment still counts as expired.
            req &= " AND Pret_Fin Is Not Null AND Pret_Fin <= " & Conversion.Convert.ToDateBDD(Date.Now.ToString)
        End If

        req &= " ORDER BY FamilleClef_Lib, CategorieClef_Id, Porteur"

        grdEditionPret.BeginUpdate()
        ' Captions, hidden columns and editors are set up only when the grid was actually filled.
        ' The red colouring below runs either way.
        If grdEditionPret.RempliGrid(req, True, False, True, False) Then
            ModifGridEditionPret()
        End If
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim dateFinBDD As String
        Dim dateNowBDD As String
        ' This loop runs on every row, not only when expired-only is ticked, so any loan whose end
        ' date is already past shows its end date in red. Rows with an empty end date are skipped.
        For Each row In grdEditionPret.Rows
            If row.Cells("Pret_Fin").Text.Length > 0 Then
                dateFinBDD = Conversion.Convert.ToDateBDD(row.Cells("Pret_Fin").Text)
                dateNowBDD = Conversion.Convert.ToDateBDD(Date.Now.ToString)
                ' The two converted strings are compared as text, so the ordering depends on the
                ' format ToDateBDD produces. The current date is converted again for each row.
                If dateFinBDD.CompareTo(dateNowBDD) < 0 Then
                    row.Cells("Pret_Fin").Appearance.ForeColor = Drawing.Color.Red
                End If
            End If
        Next row
        ' EndUpdate is paired with the BeginUpdate above and must run even when RempliGrid fails,
        ' otherwise the grid stays frozen.
        grdEditionPret.EndUpdate()
        ' Alerte sur les retours de clés attendus

        AfficheAlerteRestitutionsAttendues()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub ModifGridEditionPret()
        Dim bd As Infragistics.Win.UltraWinGrid.UltraGridBand = grdEditionPret.Bands(0)
        Dim co As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        For Each co In bd.Columns
            ' Each caption comes from the label resources under the key form name, dot, column
            ' key, so a new query column needs a matching resource entry.
            co.Header.Caption = rmLibelle.GetString(Me.Name & "." & co.Key)
        Next co
        bd.Columns("Selection").Header.Caption = ""
        ' The two id columns are hidden but still read by FiltreSelectionPret and by the DataSet
        ' builders, so they must stay in the query.
        bd.Columns("Clef_Id").Hidden = True
        bd.Columns("Hote_Id").Hidden = True
        ' The data columns select the whole row on click instead of entering edit mode, which
        ' leaves the Selection checkbox as the column the user actually changes.
        bd.Columns("FamilleClef_Lib").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        bd.Columns("CategorieClef_Id").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        bd.Columns("Porteur").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        bd.Columns("Pret_Debut").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        bd.Columns("Pret_Fin").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        ' The column stores the category id but displays the entry from ListCategorie. The print
        ' tables later copy this displayed Text as the category label.
        bd.Columns("CategorieClef_Id").ValueList = ListCategorie()
        bd.Columns("CategorieClef_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bd.Columns("CategorieClef_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        Dim editOwnerSetting As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
        editOwnerSetting = Nothing
        ' One settings object with a day/month/two-digit-year mask is shared by the editors of
        ' both date columns.
        editOwnerSetting = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
        editOwnerSetting.DataType = GetType(System.DateTime)
        editOwnerSetting.MaskInput = "dd/mm/yy"
        bd.Columns("Pret_Debut").Editor = New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(editOwnerSetting))
        bd.Columns("Pret_Debut").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        bd.Columns("Pret_Debut").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bd.Columns("Pret_Debut").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bd.Columns("Pret_Debut").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        bd.Columns("Pret_Fin").Editor = New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(editOwnerSetting))
        bd.Columns("Pret_Fin").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        bd.Columns("Pret_Fin").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bd.Columns("Pret_Fin").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bd.Columns("Pret_Fin").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        ' The fixed widths are starting sizes, because ResizeAllColumns then scales every column
        ' to fill the grid.
        bd.Columns("Selection").Width = 30
        bd.Columns("Pret_Debut").Width = 75
        bd.Columns("Pret_Fin").Width = 75

        ' Taille automatique des collones
        grdEditionPret.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        ' Controls autorisés
        grdEditionPret.ModeEdit = ModeEdit.Edit
        grdEditionPret.RowSelectors = Infragistics.Win.DefaultableBoolean.False
    End Sub

    ''' <summary>
    ''' Builds a row-value IN clause from the ticked grid rows. For example, ticked rows with key 5
    ''' / holder 12 and key 7 / holder 3 give " (GCL_Pret.Clef_Id, GCL_Pret.Hote_Id) IN ((5, 12),
    ''' (7, 3)) ".
    ''' </summary>
    Private Function FiltreSelectionPret() As String
        FiltreSelectionPret = ""
        ' Filtre toutes les clefs qui ont une impression 
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim WhereOk As Boolean = False

        FiltreSelectionPret &= " (GCL_Pret.Clef_Id, GCL_Pret.Hote_Id) IN ("

        For Each row In grdEditionPret.Rows
            ' Si la ligne est sélectionnée
            If row.Cells("Selection").Value = True Then
                ' WhereOk doubles as a first-item flag, so a comma goes only between pairs and
                ' never before the first one.
                If WhereOk Then
                    FiltreSelectionPret &= ", "
                End If
                ' The ids are concatenated as they are, which relies on both cells holding
                ' numbers.
                FiltreSelectionPret &= "(" & row.Cells("Clef_Id").Value & ", " & row.Cells("Hote_Id").Value & ")"
                WhereOk = True
            End If
        Next

        FiltreSelectionPret &= ") "
        ' Bug avec les listes vides
        If WhereOk = False Then
            ' An empty IN () list is not valid SQL, so when nothing is ticked a single placeholder
            ' pair is used to keep the clause valid.
            Return " (GCL_Pret.Clef_Id, GCL_Pret.Hote_Id) IN ((-1,-1)) "
        End If
    End Function

    ''' <summary>
    ''' Returns a line to append to the report title that describes the scope of the print. It is
    ''' empty when expired-only is off and every row is ticked.
    ''' </summary>
    Private Function FiltreSelectionPretText() As String
        ' Prends en compte la checkBox ExpireOnly
        FiltreSelectionPretText = ""
        ' Filtre toutes les clefs qui ont une impression 
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim AllSelected As Boolean = True

        ' The scan stops at the first unticked row, since one such row is enough to describe a
        ' partial selection.
        For Each row In grdEditionPret.Rows
            ' Si la ligne est sélectionnée
            If row.Cells("Selection").Value = False Then
                AllSelected = False
                Exit For
            End If
        Next

        ' Possible results: expired-only with partial selection, expired-only with everything
        ' ticked, or partial selection without the filter. Each starts with a line break so it
        ' prints under the main title.
        If chkEditionPretExpireOnly.Checked Then
            If AllSelected = False Then
                FiltreSelectionPretText = vbCrLf & "SUR UNE PARTIE DES PRETS EXPIRES UNIQUEMENT"
            Else
                FiltreSelectionPretText = vbCrLf & "SUR L'ENSEMBLE DES PRETS EXPIRES"
            End If
        Else
            If AllSelected = False Then
                FiltreSelectionPretText = vbCrLf & "SUR UNE PARTIE DES PRETS UNIQUEMENT"
            End If
        End If
    End Function

    Private Sub EditionImpressionPret()
        ' The folder prefix is completed below with the report id and .xml, for example the
        ' edition folder plus 731.xml for the attribution list.
        Dim fileName As String = EditionDir + "\"
        ' Sauvegarde des élément graphiques d'impression
        Dim xmlEtat As New Edition.XMLEdit(EditionDir + "\" + CStr(730))
        xmlEtat.WriteSelect(tabPageEditionPret, False)

        Dim xmlManager As DataSet = Nothing
        Dim IdEtat As Integer = -1
        Dim titre As String = String.Empty
        Dim Hashtable As New Hashtable
        ' The parameter value is converted implicitly to Boolean and passed to the list reports
        ' through the hashtable.
        Dim bUseStagiaire As Boolean = ListParametre("UseStagiaire").Parametre_Valeur
        Dim req As String = String.Empty
        'requete envoyée
        If optEditionPret.CheckedIndex <> -1 Then
            Dim OptChoisie As String = optEditionPret.Value.ToString
            Select Case OptChoisie
                Case ("PretListeDetailAttributions")
                    ' Both list options share report 731 and differ only in title and in which
                    ' grid rows go into the table.
                    IdEtat = CInt(731)
                    titre = "SUIVI DES ATTRIBUTIONS DE CLES" & FiltreSelectionPretText()
                    xmlManager = EditionPretListeDetailAttributions()
                    Hashtable.Add("bUseStagiaire", bUseStagiaire)

                Case ("PretListePretsExpires")
                    IdEtat = CInt(731)
                    titre = "LISTE DES PRETS DE CLES AYANT EXPIRES" & FiltreSelectionPretText()
                    xmlManager = EditionPretListePretsExpires()
                    Hashtable.Add("bUseStagiaire", bUseStagiaire)

                Case ("LettreAttestationPretClef")
                    ' Both letter options share report 704. The letter body and the signature
                    ' block come from RTF files named after the report id with an _Attestation or
                    ' _Restitution suffix, passed as Content_Rtf and Visa_Rtf.
                    IdEtat = CInt(704)
                    titre = "ATTESTATION DE PRET DE CLES"
                    xmlManager = EditionLettreAttestationPretClef()
                    ' Lecture de la rtf
                    Dim rtfDemandeBlanchiment As New IO.FileRW(EditionDir + "\" + CStr(IdEtat) + "_Attestation.rtf")
                    Hashtable.Add("Content_Rtf", rtfDemandeBlanchiment.ReadText())
                    Dim rtfDemandeBlanchimentVisa As New IO.FileRW(EditionDir + "\" + CStr(IdEtat) + "_AttestationVisa.rtf")
                    Hashtable.Add("Visa_Rtf", rtfDemandeBlanchimentVisa.ReadText())

                Case ("LettreDemandeRestitutionClef")
                    IdEtat = CInt(704)
                    titre = "DEMANDE DE RESTITUTION DE CLES"
                    xmlManager = EditionLettreDemandeRestitutionClef()
                    ' Lecture de la rtf
                    Dim rtfDemandeBlanchiment As New IO.FileRW(EditionDir + "\" + CStr(IdEtat) + "_Restitution.rtf")
                    Hashtable.Add("Content_Rtf", rtfDemandeBlanchiment.ReadText())
                    Dim rtfDemandeBlanchimentVisa As New IO.FileRW(EditionDir + "\" + CStr(IdEtat) + "_RestitutionVisa.rtf")
                    Hashtable.Add("Visa_Rtf", rtfDemandeBlanchimentVisa.ReadText())

            End Select
        End If

        ' Leaves before any file is written when the processing was cancelled while the data was
        ' being built.
        If TraitementAnnule Then Exit Sub
        fileName = fileName & IdEtat.ToString & ".xml"
        ' A failed letter query returns Nothing, so a query error shows its own message first and
        ' then this no-data message.
        If xmlManager Is Nothing OrElse xmlManager.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Try
            StopAnnulation()

            ' Any previous file is deleted first so the output holds only this run's data. The
            ' schema is written with it so the column definitions travel with the rows.
            If System.IO.File.Exists(fileName) Then System.IO.File.Delete(fileName)
            xmlManager.WriteXml(fileName, System.Data.XmlWriteMode.WriteSchema)
            Dim frm As New frmCrystal(cboEditionPretImprimante.PrinterName)
            frm.PrintEtat(IdEtat, 1, titre, Hashtable)
            ' Processing is stopped before the modal preview opens, and the form is disposed once
            ' the preview is closed.
            StopTraitement()
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As System.Exception
            ' Any failure while writing, printing or showing the form ends the processing and
            ' shows the exception text instead of propagating.
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report table from the grid rather than from the database. Each ticked row is
    ''' copied using its displayed text, so dates appear as masked and categories as their list
    ''' label.
    ''' </summary>
    Private Function EditionPretListeDetailAttributions() As DataSet
        EditionPretListeDetailAttributions = New DataSet
        'creation de la table sous dataset
        Dim Table As New DataTable("PretListeDetailAttributions")
        With Table
            .Columns.Add("Clef_Id")
            .Columns.Add("Hote_Id")
            .Columns.Add("FamilleClef_Lib")
            .Columns.Add("CategorieClef_Lib")
            .Columns.Add("Porteur")
            .Columns.Add("Pret_Debut")
            .Columns.Add("Pret_Fin")
        End With

        'parcours de la liste
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim TableRow As DataRow
        ' Ajoute une ligne par impression
        For Each row In grdEditionPret.Rows
            ' Si la ligne est sélectionnée
            If row.Cells("Selection").Value = True Then
                TableRow = Table.NewRow
                TableRow("Clef_Id") = row.Cells("Clef_Id").Value
                TableRow("Hote_Id") = row.Cells("Hote_Id").Value
                TableRow("FamilleClef_Lib") = row.Cells("FamilleClef_Lib").Text
                TableRow("CategorieClef_Lib") = row.Cells("CategorieClef_Id").Text
                TableRow("Porteur") = row.Cells("Porteur").Text
                TableRow("Pret_Debut") = row.Cells("Pret_Debut").Text
                TableRow("Pret_Fin") = row.Cells("Pret_Fin").Text
                Table.Rows.Add(TableRow)
            End If
        Next
        EditionPretListeDetailAttributions.Tables.Add(Table)
        Return EditionPretListeDetailAttributions
    End Function

    Private Function EditionPretListePretsExpires() As DataSet
        EditionPretListePretsExpires = New DataSet
        'creation de la table sous dataset
        Dim Table As New DataTable("PretListeDetailAttributions")
        With Table
            .Columns.Add("Clef_Id")
            .Columns.Add("Hote_Id")
            .Columns.Add("FamilleClef_Lib")
            .Columns.Add("CategorieClef_Lib")
            .Columns.Add("Porteur")
            .Columns.Add("Pret_Debut")
            .Columns.Add("Pret_Fin")
        End With

        'parcours de la liste
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim TableRow As DataRow
        Dim ExpireOk As Boolean
        ' Ajoute une ligne par impression
        Dim dateBDD As String = Conversion.Convert.ToDateBDD(dtDateExpiration.Value.ToString)
        Dim dateFinBDD As String
        For Each row In grdEditionPret.Rows
            ' Si la ligne est sélectionnée
            If row.Cells("Selection").Value = True Then
                ExpireOk = False
                If row.Cells("Pret_Fin").Text.Length > 0 Then
                    dateFinBDD = Conversion.Convert.ToDateBDD(row.Cells("Pret_Fin").Text)
                    ' A ticked row is kept only when its end date is non-empty and its converted
                    ' text sorts at or after the reference date. Rows without an end date are
                    ' never printed here.
                    If dateFinBDD.CompareTo(dateBDD) >= 0 Then ExpireOk = True
                End If
                If ExpireOk Then
                    TableRow = Table.NewRow
                    TableRow("Clef_Id") = row.Cells("Clef_Id").Value
                    TableRow("Hote_Id") = row.Cells("Hote_Id").Value
                    TableRow("FamilleClef_Lib") = row.Cells("FamilleClef_Lib").Text
                    TableRow("CategorieClef_Lib") = row.Cells("CategorieClef_Id").Text
                    TableRow("Porteur") = row.Cells("Porteur").Text
                    TableRow("Pret_Debut") = row.Cells("Pret_Debut").Text
                    TableRow("Pret_Fin") = row.Cells("Pret_Fin").Text
                    Table.Rows.Add(TableRow)
                End If
            End If
        Next
        EditionPretListePretsExpires.Tables.Add(Table)
        Return EditionPretListePretsExpires
    End Function

    ''' <summary>
    ''' Queries, for the ticked (key, holder) pairs only, each holder's name and address fields
    ''' together with the key's family, reference and category label, for the letter report.
    ''' </summary>
    Private Function EditionLettreAttestationPretClef() As DataSet
        Dim req As String
        req = "  SELECT GCL_Pret.Hote_Id, (Hote_EleNom || ' ' || Hote_ElePre) As Porteur, hoteinfos_ereadr1, hoteinfos_ereadr2, hoteinfos_erecld, hoteinfos_erelcom,"
        req &= " GCL_Pret.Clef_Id, FamilleClef_Lib, familleclef_reference, CategorieClef_Lib"
        req &= " FROM GCL_Pret"
        req &= "   INNER JOIN GCL_Clef On GCL_Clef.Clef_Id = GCL_Pret.Clef_Id"
        req &= "   INNER JOIN GCL_FamilleClef On GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id"
        req &= "   INNER JOIN GCL_CategorieClef On GCL_CategorieClef.CategorieClef_Id = GCL_FamilleClef.CategorieClef_Id"
        req &= "   INNER JOIN TSF_Hote On TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        ' These are inner joins, so a loan whose holder has no HoteInfos row or whose family has
        ' no category does not appear in the letter.
        req &= "   INNER JOIN TSF_HoteInfos On TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        req &= "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id"
        ' Filtre sur les Clef_Id, Hote_Id
        req &= " WHERE "
        ' The selection filter always starts the WHERE clause, so the establishment and deletion
        ' conditions are joined to it with AND.
        Dim filtrePret As String = FiltreSelectionPret()
        If filtrePret.Length > 0 Then
            req &= filtrePret
            req &= " AND "
        End If
        req &= " TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        ' Unlike the grid query, deleted holders are always excluded here, whatever the state of
        ' chkHoteSupprime.
        req &= " AND TSF_Hote.Hote_Supprime = False "
        If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            req &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            req &= " AND TSF_Division.Division_Sortante = False) "
            req &= " OR TSF_Hote.Division_Id IS Null) "
        End If
        ' Sorting by holder first keeps all the keys of one holder together for their letter.
        req &= " ORDER BY GCL_Pret.Hote_Id, FamilleClef_Lib, CategorieClef_Lib"
        ' lancement de la requete envoyée
        EditionLettreAttestationPretClef = New DataSet
        ' The result table is named LettrePretClef, a name shared with the restitution letter that
        ' also uses report 704.
        If BDD.ExecuteSelect(req, "LettrePretClef", EditionLettreAttestationPretClef) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        ' The function's result already holds the filled DataSet, so a cancelled run still returns
        ' the data. The caller checks TraitementAnnule itself.
        If TraitementAnnule Then Exit Function
    End Function

    ''' <summary>
    ''' Same query, joins, filters and table name as the attestation letter. Only the caller's title
    ''' and RTF files differ, so a change to one query usually needs the same change in the other.
    ''' </summary>
    Private Function EditionLettreDemandeRestitutionClef() As DataSet
        Dim req As String
        req = "  SELECT GCL_Pret.Hote_Id, (Hote_EleNom || ' ' || Hote_ElePre) As Porteur, hoteinfos_ereadr1, hoteinfos_ereadr2, hoteinfos_erecld, hoteinfos_erelcom,"
        req &= " GCL_Pret.Clef_Id, FamilleClef_Lib, familleclef_reference, CategorieClef_Lib"
        req &= " FROM GCL_Pret"
        req &= "   INNER JOIN GCL_Clef On GCL_Clef.Clef_Id = GCL_Pret.Clef_Id"
        req &= "   INNER JOIN GCL_FamilleClef On GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id"
        req &= "   INNER JOIN GCL_CategorieClef On GCL_CategorieClef.CategorieClef_Id = GCL_FamilleClef.CategorieClef_Id"
        req &= "   INNER JOIN TSF_Hote On TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        req &= "   INNER JOIN TSF_HoteInfos On TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        req &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        ' Filtre sur les Clef_Id, Hote_Id
        req &= " WHERE "
        Dim filtrePret As String = FiltreSelectionPret()
        If filtrePret.Length > 0 Then
            req &= filtrePret
            req &= " AND "
        End If
        req &= " TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        req &= " AND TSF_Hote.Hote_Supprime = False "
        If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            req &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            req &= " AND TSF_Division.Division_Sortante = False) "
            req &= " OR TSF_Hote.Division_Id IS Null) "
        End If
        req &= " ORDER BY GCL_Pret.Hote_Id, FamilleClef_Lib, CategorieClef_Lib"
        ' lancement de la requete envoyée
        EditionLettreDemandeRestitutionClef = New DataSet
        If BDD.ExecuteSelect(req, "LettrePretClef", EditionLettreDemandeRestitutionClef) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If TraitementAnnule Then Exit Function
    End Function

#Region "Configuration"

    ''' <summary>
    ''' Setting Tag to True marks the selected page as loaded. ResetTabConfig clears these marks so
    ''' each page can be loaded again.
    ''' </summary>
    Private Sub ChargeTabConfig()
        ' Initialise le flag de chargement de la Tab
        tabConfig.SelectedTab.Tag = True

        ' Charge la page de la tab selectionnee
        Select Case tabConfig.SelectedTab.Key
            Case "Batiment"
                ChargeTabPageConfigBatiment()
            Case "Categorie"
                ChargeTabPageConfigCatClef()
            Case "Fournisseur"
                ChargeTabPageConfigFourClef()
            Case "Cle"
                ChargeTabPageConfigClef()
            Case "Porte"
                ChargeTabPageConfigPorte()
        End Select
    End Sub

    ''' <summary>
    ''' Every tab is marked as not loaded except the current one, which is treated as already up to
    ''' date.
    ''' </summary>
    Private Sub ResetTabConfig()
        ' Reset le flag de chargement de toutes les Tab
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each tab In tabConfig.Tabs
            tab.Tag = False
        Next
        tabConfig.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Only rights, buttons and the establishment combo are set up here. The grid itself is filled
    ''' by SelectListeConfigBatiment using the combo's value.
    ''' </summary>
    Private Sub ChargeTabPageConfigBatiment()
        ' Vérification des droits d'accès
        Autorisation.AccesTab(Droit.GCL_Config_Batiment, tabConfig.Tabs("Batiment"))
        ' Vérification des droits d'accès pour les boutons
        BoutonsConfigBatiment.AccesBoutons(Droit.GCL_Config_Batiment)
        ' Chargement des listes
        cboEtabConfigBatiment.Init()

        grdConfigBatiment.ModeEdit = ModeEdit.Normal
    End Sub

    Private Sub SelectListeConfigBatiment()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim req As String
        req = "  SELECT Batiment_Id, Batiment_Lib"
        req &= " FROM" & vbTab & "GCL_Batiment"
        ' The combo value is concatenated directly, so an establishment must be chosen before this
        ' query runs.
        req &= " WHERE Etab_Id = " & cboEtabConfigBatiment.Value
        req &= " ORDER BY Batiment_Lib"
        grdConfigBatiment.BeginUpdate()
        ' Only these buildings are loaded, ordered by label. Captions and limits are applied only
        ' when rows were loaded.
        If grdConfigBatiment.RempliGrid(req, True, False, False, False) Then
            ModifGridConfigBatiment()
        End If
        grdConfigBatiment.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub ModifGridConfigBatiment()
        Dim bd As Infragistics.Win.UltraWinGrid.UltraGridBand = grdConfigBatiment.Bands(0)
        Dim co As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        For Each co In bd.Columns
            co.Header.Caption = rmLibelle.GetString(Me.Name & "." & co.Key)
        Next co

        bd.Columns("Batiment_Id").Hidden = True

        ' Limitation de la saisie aux champs de la base
        bd.Columns("Batiment_Lib").MaxLength = 50

        ' Taille automatique des collones
        grdConfigBatiment.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' Stops at the first row whose label is empty or only spaces, moves the focus to that cell
    ''' with a message and returns False. An empty grid counts as valid.
    ''' </summary>
    Private Function IsSaisieValideConfigBatiment() As Boolean
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each row In grdConfigBatiment.Rows
            If row.Cells("Batiment_Lib").Text.Trim = "" Then
                grdConfigBatiment.CellFocus(row.Cells("Batiment_Lib"), "Ce champ doit être rempli")
                Return False
            End If
        Next row
        Return True
    End Function

    Private Sub InsertConfigBatiment()
        'récupération de la clé primaire de la ligne insérée
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdConfigBatiment.Rows(grdConfigBatiment.Rows.Count - 1)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        ' Paramétrage de la requete
        Dim req As String = "INSERT INTO GCL_Batiment ( "
        req &= "Batiment_Id, "
        req &= "Etab_Id, "
        req &= "Batiment_Lib "
        req &= ") VALUES ( "
        ' The id is generated by the database function NextId for this table, not by the grid.
        req &= "NextId('GCL_Batiment'), "
        req &= cboEtabConfigBatiment.Value & ", "
        req &= Conversion.Convert.ToTxtBDD(row.Cells("Batiment_Lib").Value) & ") "
        ' Execution de la requete
        If Not BDD.ExecuteInsert(req) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' After a successful insert the list is reloaded so the new row gets its database id.
            ' On failure the grid keeps the unsaved row.
            SelectListeConfigBatiment()
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

#End Region

End Class
