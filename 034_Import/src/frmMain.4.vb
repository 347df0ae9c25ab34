' Private helpers that fill and format the grids and combo boxes of a multi-step import wizard. A
' source file is loaded into a file preview grid, and a final preview is built one column at a
' time as the user maps file columns to target fields in the association grid. Association rows
' are coloured by field family. Default values, outgoing divisions, host identification fields and
' account lists are loaded from resources or SQL queries and filtered by the chosen establishment.
' The last part builds the filtered import preview and updates the wizard's counters and
' navigation buttons.
#Region "Imports"

Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources
Imports Infragistics.Win
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Config
#End Region

Partial Public Class frmMain
    Inherits VELRELIA.Forms.frmWizard

#Region "Déclaration des formulaires"
#End Region

#Region "Méthodes privées"
    ''' <summary>
    ''' Sets up a two-column picker grid with an editable "Selection" column beside a read-only
    ''' FieldName column. The field's header caption comes from the same column in grdPreview, so
    ''' that grid must already contain FieldName.
    ''' </summary>
    Private Sub ModifGridSelection(ByVal grdSelection As UltraGrid, ByVal FieldName As String)
        Dim oColSelect As UltraGridBand = grdSelection.DisplayLayout.Bands(0)

        ' Only the selection cell can be edited, and CellClickAction.Edit below opens it on a
        ' single click.
        oColSelect.Columns("Selection").CellActivation = Activation.AllowEdit
        oColSelect.Columns(FieldName).CellActivation = Activation.NoEdit
        oColSelect.Columns("Selection").Width = 55
        oColSelect.Columns(FieldName).Header.Caption = grdPreview.DisplayLayout.Bands(0).Columns(FieldName).Header.Caption
        oColSelect.Override.RowSelectors = DefaultableBoolean.False

        oColSelect.Columns("Selection").Header.Caption = rmLibelle.GetString(Me.Name & ".selection")

        grdSelection.DisplayLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        oColSelect.Columns(FieldName).SortIndicator = SortIndicator.None

        grdSelection.DisplayLayout.Bands(0).Override.CellClickAction = CellClickAction.Edit
        grdSelection.DisplayLayout.Bands(0).Override.SelectTypeCell = SelectType.SingleAutoDrag
    End Sub

    ''' <summary>
    ''' Keeps the final preview in step with one edit in the association grid. The cell's Text is
    ''' the file column now chosen, and its Tag is the file column mapped before, or Nothing.
    ''' Clearing the text removes the mapped column. Setting it adds or re-keys the column and
    ''' copies that file column's values row by row.
    ''' </summary>
    Private Sub RempliApercuFinal(ByVal e As UltraGridCell)
        Dim nbLine As Integer
        Dim oColApercuFinal As UltraGridColumn
        Dim oP As UltraGridRow
        Dim bAddRow As Boolean

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attendre)

        grdApercuFinal.BeginUpdate()
        grdApercuFichier.BeginUpdate()

        ' The Tag holds the key of the column added earlier, so it is the only way to find the
        ' column to remove.
        If e.Text.Equals(String.Empty) Then
            If e.Tag IsNot Nothing Then
                ' suppression de la colonne
                grdApercuFinal.DisplayLayout.Bands(0).Columns.RemoveAt(grdApercuFinal.DisplayLayout.Bands(0).Columns.Item(e.Tag).Index)
                grdApercuFinal.Update()
                ' Clearing the Tag marks the field as unmapped, so the next non-empty choice adds
                ' a new column.
                e.Tag = Nothing
            End If
        Else
            ' Si il n'y a pas de tag -> ajout de la colonne
            If e.Tag Is Nothing Then
                ' The column key is the file column name, so the copy loop below can address the
                ' same key in both grids.
                oColApercuFinal = grdApercuFinal.DisplayLayout.Bands(0).Columns.Add
                oColApercuFinal.Header.Caption = e.Row.Cells("Text").Text
                oColApercuFinal.DataType = GetType(String)
                oColApercuFinal.Key = e.Text
                ' The target field name is kept in the column Tag, while the header shows the
                ' readable label from the association row.
                oColApercuFinal.Tag = e.Row.Cells("NameTS").Text
            Else
                ' Remapping renames the existing column's key to the new file column instead of
                ' adding a second column.
                grdApercuFinal.DisplayLayout.Bands(0).Columns.Item(e.Tag).Key = e.Text
            End If

            ' On remplit chaque ligne de la preview final avec la valeur du champ dans le fichier

            nbLine = 0
            oP = Nothing

            ' Rows are created only when the final grid is empty, which happens on the first
            ' mapping. For example, with 3 file rows, the first mapping adds rows 0 to 2 and each
            ' later mapping writes into those same rows by index.
            bAddRow = grdApercuFinal.Rows.Count = 0

            For nbLine = 0 To grdApercuFichier.Rows.Count - 1
                If bAddRow Then
                    oP = grdApercuFinal.DisplayLayout.Bands(0).AddNew
                Else
                    oP = grdApercuFinal.Rows(nbLine)
                End If
                oP.Cells(e.Text).Value = grdApercuFichier.Rows(nbLine).Cells(e.Text).Text
            Next nbLine

            ' Remembering the current file column lets a later clear or remap find this column
            ' again.
            e.Tag = e.Text

            If grdApercuFinal.Rows.Count > 0 Then grdApercuFinal.Rows(0).Activate()

            grdApercuFinal.UpdateData()
        End If

        ' Next is enabled only when the first two association rows both have a file column
        ' selected. The grid must therefore have at least two rows.
        EnabledSuivant = grdAssociation.Rows(0).Cells("Selection").Text <> String.Empty And grdAssociation.Rows(1).Cells("Selection").Text <> String.Empty

        grdApercuFinal.EndUpdate()
        grdApercuFichier.EndUpdate()

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Loads the source file into the file preview grid and resets the final preview to an empty
    ''' table with matching styling. RempliApercuFinal depends on that empty state to create rows on
    ''' the first mapping.
    ''' </summary>
    Private Sub SelectGrilleApercu()
        Dim fichier As DataTable

        fichier = oImport.GetSourceFile(NB_LINE)

        ' With no table, the exception stops the method before the final preview is reset.
        If fichier Is Nothing Then
            ' On doit avoir un dataSource au niveau du grid
            Throw New Exception("Aucune donnée n'a été importée")
        Else
            grdApercuFichier.DataSource = fichier

            ' Style
            grdApercuFichier.DisplayLayout.Override.CellClickAction = CellClickAction.RowSelect
            grdApercuFichier.DisplayLayout.Bands(0).Override.BorderStyleRow = UIElementBorderStyle.None
            grdApercuFichier.DisplayLayout.Bands(0).Override.BorderStyleCell = UIElementBorderStyle.Dotted
            grdApercuFichier.DisplayLayout.Bands(0).Override.RowSelectors = DefaultableBoolean.False

            grdApercuFichier.DisplayLayout.Appearance.FontData.Name = "Verdana"
            grdApercuFichier.DisplayLayout.Appearance.FontData.SizeInPoints = 7
        End If

        ' --------------------- Apercu Final
        grdApercuFinal.DataSource = Nothing
        ' A new empty table with no columns and zero rows, so the next mapping adds rows from the
        ' file preview.
        grdApercuFinal.DataSource = New DataTable("ApercuFinal")

        ' Copie le style de la grille fichier dans la grille ApercuFinal
        grdApercuFinal.DisplayLayout.Override.CellClickAction = CellClickAction.RowSelect
        grdApercuFinal.DisplayLayout.Bands(0).Override.BorderStyleRow = UIElementBorderStyle.None
        grdApercuFinal.DisplayLayout.Bands(0).Override.BorderStyleCell = UIElementBorderStyle.Dotted
        grdApercuFinal.DisplayLayout.Bands(0).Override.RowSelectors = DefaultableBoolean.False

        grdApercuFinal.DisplayLayout.Appearance.FontData.Name = "Verdana"
        grdApercuFinal.DisplayLayout.Appearance.FontData.SizeInPoints = 7
    End Sub

    ''' <summary>
    ''' Binds the list of target fields and colours each row by the ChampsDispo value whose name
    ''' matches the row's NameTS, ignoring case. The grid is then formatted by ModifGridChamp inside
    ''' the same BeginUpdate/EndUpdate pair.
    ''' </summary>
    Private Sub SelectChamp()
        grdAssociation.BeginUpdate()

        grdAssociation.DataSource = oImport.SelectChamp()

        For Each objRow As Infragistics.Win.UltraWinGrid.UltraGridRow In grdAssociation.Rows
            For Each entier As Integer In [Enum].GetValues(GetType(ChampsDispo))
                Dim ChampName As String = [Enum].GetName(GetType(ChampsDispo), entier)

                ' ChampName is compared in upper case against the upper-cased NameTS cell, so
                ' names that differ only in case still match.
                If ChampName.ToUpper.CompareTo(objRow.Cells("NameTS").Value.ToUpper) = 0 Then
                    ' Enum values are grouped in blocks of 50 per family. For example, a value of
                    ' 120 falls in 100 To 149 and gets the socio-professional colour. Host fields
                    ' take a colour that depends on the selected host type.
                    Select Case entier
                        Case 0 To 49 ' Hote
                            Select Case optTypeHote.Value
                                Case TypeHote.Individuel
                                    objRow.Appearance.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
                                Case TypeHote.Collectif
                                    objRow.Appearance.BackColor = Color.FromArgb(255, 255, 192)
                                Case TypeHote.Communaute
                                    objRow.Appearance.BackColor = System.Drawing.Color.Khaki
                            End Select
                        Case 50 To 99 ' Secteur
                            objRow.Appearance.BackColor = Color.FromArgb(245, 245, 220)
                        Case 100 To 149 ' Socio_professionel
                            objRow.Appearance.BackColor = Color.FromArgb(236, 243, 249)
                        Case 150 To 199 ' Element
                            objRow.Appearance.BackColor = Color.FromArgb(173, 255, 47)
                        Case 200 To 249 ' Repas
                            objRow.Appearance.BackColor = Color.LightGreen
                        Case 250 To 299 ' Convention
                            objRow.Appearance.BackColor = Color.FromArgb(255, 234, 192)
                        Case 300 To 349 ' Forfait
                            objRow.Appearance.BackColor = Color.FromArgb(255, 234, 192)
                        Case 350 To 399 ' Prestation
                            objRow.Appearance.BackColor = Color.FromArgb(255, 234, 192)
                        Case 400 To 449 ' Encaissement
                            objRow.Appearance.BackColor = Color.FromArgb(255, 234, 192)
                        Case 450 To 499 ' Versement
                            objRow.Appearance.BackColor = Color.FromArgb(255, 234, 192)
                        Case 500 To 549 ' Caution
                            objRow.Appearance.BackColor = Color.FromArgb(255, 234, 192)
                    End Select

                    ' Once a matching name is found, the remaining enum names are skipped for this
                    ' row.
                    Exit For
                End If
            Next

        Next

        grdAssociation.UpdateData()

        ModifGridChamp()

        grdAssociation.EndUpdate()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Rebuilds the default value grid with one row for Regime_Lib. Its Selection cell offers the
    ''' regime list plus a blank first entry.
    ''' </summary>
    Private Sub SelectDefautValue()
        Dim p As UltraGridRow = Nothing

        grdDefautValue.DataSource = Nothing
        grdDefautValue.DataSource = New DataTable("DefautValue")

        Dim oColDefautValue As UltraGridBand = grdDefautValue.DisplayLayout.Bands(0)

        oColDefautValue.Columns.Add("Name", "Name")
        oColDefautValue.Columns.Add("Text", rmLibelle.GetString(Me.Name & ".text"))
        oColDefautValue.Columns.Add("Selection", rmLibelle.GetString(Me.Name & ".list_champ"))

        oColDefautValue.Columns("Name").DataType = GetType(String)
        oColDefautValue.Columns("Text").DataType = GetType(String)
        oColDefautValue.Columns("Selection").DataType = GetType(Integer)

        p = oColDefautValue.AddNew
        p.Cells("Name").Value = "Regime_Lib"
        p.Cells("Text").Value = rmLibelle.GetString(Me.Name & "." & p.Cells("Name").Value.ToString.ToLower)
        Dim v As ValueList = Liste.ListeRegime

        ' The blank entry at index 0 gives the user a way to leave the default regime empty.
        v.ValueListItems.Insert(0, Nothing, String.Empty)

        p.Cells("Selection").ValueList = v

        Dim i As Infragistics.Win.ValueListItem
        ' Selects the item whose display text is "externe", ignoring case. If several match, the
        ' last one wins, and if none match the cell stays empty.
        For Each i In v.ValueListItems
            If i.DisplayText.ToLower.CompareTo("externe") = 0 Then
                p.Cells("Selection").Value = i.DataValue
            End If
        Next

        grdDefautValue.UpdateData()

        ModifGridDefautValue()

        grdDefautValue.Visible = True
    End Sub

    ''' <summary>
    ''' Lists every establishment with a Selection flag set to false and an empty Division text,
    ''' ready for the user to edit. The ::boolean and ::varchar casts are PostgreSQL syntax.
    ''' </summary>
    Private Sub SelectDivisionSortante()
        Dim ds_etab As DataSet = Nothing
        Dim sql As String = String.Empty

        sql = "SELECT Etab_Id, False::boolean As Selection , Etab_Nom, ''::varchar as Division"
        sql = sql & " FROM TSF_Etab"
        sql = sql & " ORDER BY Etab_Id"

        ' If the query fails, a warning is shown and the grid keeps its previous data source.
        If Not BDD.ExecuteSelect(sql, "Etab", ds_etab) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        grdDivisionSortante.DataSource = ds_etab.Tables("Etab")

        ' ---------------------------------------------- MODIF DES COLONNES ---------------------------------------------------------------
        ModifGridDivisionSortante()
    End Sub

    ''' <summary>
    ''' Fills the host identification combo with the mapped association rows whose NameTS is
    ''' HoteInfos_Identifiant or HoteInfos_Ine. Each entry uses the field name as its value and the
    ''' chosen file column as its text.
    ''' </summary>
    Private Sub SelectListeChampIdentificationHote()
        Dim ligneTmp As Infragistics.Win.UltraWinGrid.UltraGridRow
        cboChampIdentificationHote.Items.Clear()
        For Each ligneTmp In grdAssociation.Rows
            If ligneTmp.Cells("Selection").Text <> "" Then
                If ligneTmp.Cells("NameTS").Text.ToUpper.CompareTo("HoteInfos_Identifiant".ToUpper) = 0 OrElse _
                    ligneTmp.Cells("NameTS").Text.ToUpper.CompareTo("HoteInfos_Ine".ToUpper) = 0 Then
                    cboChampIdentificationHote.Items.Add(ligneTmp.Cells("NameTS").Text, ligneTmp.Cells("Selection").Text)
                End If
                If ligneTmp.Cells("NameTS").Text.ToUpper.CompareTo("HoteInfos_Ine".ToUpper) = 0 Then
                    ' An HoteInfos_Ine mapping also ticks the identification checkbox. Its value
                    ' is then replaced by the first-item assignment after the loop.
                    cboChampIdentificationHote.Value = ligneTmp.Cells("NameTS").Text
                    chkIdentificationHote.Checked = True
                End If
            End If
        Next
        If cboChampIdentificationHote.Items.Count > 0 Then
            cboChampIdentificationHote.Value = cboChampIdentificationHote.Items(0).DataValue
        End If
        ' The panel is shown only when at least one of the two identifier fields is mapped.
        pnlIdentificationHote.Visible = (cboChampIdentificationHote.Items.Count > 0)
    End Sub

    Private Sub SelectListeOppositionAppli()
        Dim objList As New ValueList
        Dim res As New ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)

        objList = Variables.ListAppliOpposition.Clone()
        VELRELIA.Global.Controls.RempliCombo(objList, cboOppositionAppli)
        ' The combo starts on the entry whose value is 1.
        cboOppositionAppli.Value = 1
    End Sub

    ''' <summary>
    ''' Lists the accounts linked to a payment method, leaving out accounts -1 and 0. The list is
    ''' limited to the chosen establishment, or to the establishments from Autorisation.GetListEtab
    ''' when cboEtab is 0.
    ''' </summary>
    Private Sub SelectListeEncaissMoyPaiement()
        Dim SQL As String = ""

        SQL = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        SQL &= " FROM TSC_MoyPaiement "
        SQL &= vbTab & "INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        SQL &= " WHERE TSC_MoyPaiement.Compte_Id <> -1 AND TSC_MoyPaiement.Compte_Id <> 0 "
        SQL &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        SQL &= "               FROM TSC_CompteEtab "
        SQL &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "

        If cboEtab.Value <> 0 Then
            SQL &= "               AND TSC_CompteEtab.Etab_Id = " & CInt(cboEtab.Value)
        Else
            SQL &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        SQL &= "           ) "
        SQL &= " ORDER BY Compte_Cpt_Affect "

        VELRELIA.Global.Controls.RempliCombo(SQL, cboEncaissMoyPaiement, "Compte_Id", "Lib")

        ' No default is chosen, so the user has to pick a payment account.
        cboEncaissMoyPaiement.Value = Nothing
    End Sub

    ''' <summary>
    ''' Lists the accounts whose code starts with 4 and that have no Appli_Id, with the same
    ''' establishment filter as the payment method list.
    ''' </summary>
    Private Sub SelectListeEncaissCompteCredit()
        Dim SQL As String = ""

        SQL = "SELECT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib "
        SQL &= "FROM TSC_Compte "
        SQL &= "WHERE Compte_Cpt_Affect LIKE '4%' "
        SQL &= vbTab & "AND TSC_Compte.Appli_Id IS Null "

        SQL &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        SQL &= "               FROM TSC_CompteEtab "
        SQL &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "

        If cboEtab.Value <> 0 Then
            SQL &= "               AND TSC_CompteEtab.Etab_Id = " & CInt(cboEtab.Value)
        Else
            SQL &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        SQL &= "           ) "

        SQL &= "ORDER BY Compte_Cpt_Affect "

        VELRELIA.Global.Controls.RempliCombo(SQL, cboEncaissCompteCredit, "Compte_Id", "Compte_Lib")

        ' A default account is chosen only when one establishment is selected. It is looked up
        ' from that establishment and from the account code for the current host type.
        If cboEtab.Value <> 0 Then
            cboEncaissCompteCredit.Value = GetDefaultCompte(CInt(cboEtab.Value), GetCompteAffect(Appli.ALSH, CInt(optTypeHote.Value)), 4)
        Else
            cboEncaissCompteCredit.Value = Nothing
        End If
    End Sub

    Private Sub SelectListeAideELRETRA()
        Dim sql As String = ""

        sql = " SELECT Subvention_Id, (Subvention_Lib || ' (' || Subvention_Lib_Court || ')') AS Subvention_Lib "
        sql &= " FROM ELRETRA_Subvention "
        sql &= "ORDER BY Subvention_Lib "

        VELRELIA.Global.Controls.RempliCombo(sql, cboImportAideELRETRA, "Subvention_Id", "Subvention_Lib")

        cboImportAideELRETRA.Value = Nothing
    End Sub

    ''' <summary>
    ''' Fills the balance recovery combo with the same payment-method account query and
    ''' establishment filter used for payments, showing a wait cursor meanwhile.
    ''' </summary>
    Private Sub SelectRecupSolde()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attendre)

        Dim SQL As String = ""

        SQL = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        SQL &= " FROM TSC_MoyPaiement "
        SQL &= vbTab & "INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        SQL &= " WHERE TSC_MoyPaiement.Compte_Id <> -1 AND TSC_MoyPaiement.Compte_Id <> 0 "
        SQL &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        SQL &= "               FROM TSC_CompteEtab "
        SQL &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "

        If cboEtab.Value <> 0 Then
            SQL &= "               AND TSC_CompteEtab.Etab_Id = " & CInt(cboEtab.Value)
        Else
            SQL &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        SQL &= "           ) "
        SQL &= vbTab & "ORDER BY Compte_Cpt_Affect "

        VELRELIA.Global.Controls.RempliCombo(SQL, cboRecupSolde, "Compte_Id", "Lib")

        cboRecupSolde.Value = Nothing

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Builds the import preview from the chosen division and regime filters, binds the result and
    ''' updates the counters and the buttons that show unmatched or duplicate hosts.
    ''' </summary>
    Private Sub SelectGridPreview()
        ' This placeholder is passed to SelectPreview when the field is not part of the import or
        ' nothing is chosen.
        Dim champDivision As String = "***Pas de selection***"
        Dim champRegime As String = "***Pas de selection***"
        Dim ligne As Infragistics.Win.UltraWinGrid.UltraGridRow

        If oImport.ListFieldsSelect.Contains("Division_Divcod") Then
            If grdDivisionSelect.Valeur <> "" Then
                champDivision = grdDivisionSelect.Valeur
            End If
        End If

        If oImport.ListFieldsSelect.Contains("Regime_Lib") Then
            champRegime = String.Empty
            ' Builds a quoted, comma-separated list of mapped regime labels, doubling single
            ' quotes. For example, A and O'B give 'A','O''B'. With no mapped rows the result is
            ' ''.
            For Each ligne In grdAssociationRegime.Rows
                If ligne.Cells("Selection").Text <> "" Then
                    If Not champRegime = String.Empty Then
                        champRegime &= "','"
                    End If
                    champRegime &= ligne.Cells("Selection").Text.Replace("'", "''")
                End If
            Next
            champRegime = "'" & champRegime & "'"
        End If

        SelectPreview(champDivision, champRegime)

        ' A pending Escape is consumed here, and step 9 is marked so that it is processed again.
        If EscapeDown Then
            EscapeDown = False
            Step9.ATraiter = True
        End If

        ActualiserCompteurPreview()

        grdPreview.BeginUpdate()
        grdPreview.DataSource = oImport._dtPreview
        ModifGridPreview()

        ' Both counters start at the number of visible preview rows, so everything shown begins as
        ' selected.
        iSelectionTotal = grdPreview.Rows.VisibleRowCount()
        iSelection = iSelectionTotal

        AfficheSelection(iSelection, iSelectionTotal)

        If cptFiche.NonReconnue > 0 Then
            cmdAfficheHoteTs.Enabled = True
        Else
            cmdAfficheHoteTs.Enabled = False
        End If

        If cptFiche.Doublon > 0 Then
            cmdAfficheHoteDoublon.Enabled = True
        Else
            cmdAfficheHoteDoublon.Enabled = False
        End If

        grdPreview.EndUpdate()

        StatusBarTexte = ""
        ProgressBar.Position = 0
        EnabledPrecedent = True
        EnabledSuivant = True

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Loads the default mode and tariff of each selected regime into its grid and then fetches the
    ''' tariffs. Both steps run only when the query succeeds.
    ''' </summary>
    Private Sub SelectRegimeModeTarif()
        Dim ds_regime As DataSet = Nothing
        Dim listRegimeId As String = String.Empty ' liste des régimes id sélectionné
        Dim sql As String = String.Empty ' requete

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attendre)

        listRegimeId = GetListRegime()

        sql = "SELECT Regime_ID, Regime_Lib, Regime_Defaut_Mode AS Mode, Regime_Defaut_Tarif_Self AS Tarif "
        sql &= " FROM TSF_Regime"
        ' With no selected regime, the filter Regime_Id = -1 keeps the SQL well formed instead of
        ' producing an empty IN ().
        If listRegimeId = String.Empty Then
            sql &= " WHERE Regime_Id = -1 "
        Else
            sql &= " WHERE Regime_Id IN (" & listRegimeId & ")"
        End If

        If Not BDD.ExecuteSelect(sql, "Regime", ds_regime) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdRegimeModeTarif.DataSource = ds_regime.Tables("Regime")

            ' ---------------------------------------------- MODIF GRID REGIME TARIF MODE ---------------------------------------------------------------
            ModifGridRegimeModeTarif()

            ' Recup les tarif
            SelectTarif()
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

#End Region

End Class
