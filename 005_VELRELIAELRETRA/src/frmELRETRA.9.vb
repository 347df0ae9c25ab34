' Adds and fills computed columns on the bordereau headcount grid, builds the title of a host
' list, fills the duplicate-bordereau and R.O. motif selectors, and dispatches the chosen constat
' report. The establishment and period combos drive every query here, and their values are
' concatenated straight into the SQL text. ModifGridEffectifBordereauELRETRA runs two queries
' grouped by Hote_Mode and copies each count and host id list into the grid row with the same
' Hote_Mode, then hides the list columns. EditionConstat reads the selected option, sets the
' report number, title, filter and sort through its ByRef parameters, and returns the DataSet
' built by the matching report method.
Option Strict Off
Option Explicit On

Imports System.Resources.ResourceManager

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc

Imports System.Windows.Forms

Imports System.Runtime.InteropServices
Imports VELRELIA.ControlsLook.VB6G
Imports VELRELIA.ControlsActif.VB6G

Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Global

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region "Modif Grid Effectif Bordereau"

    ''' <summary>
    ''' Adds four unbound columns to the first band: two counts, each followed by a text column
    ''' holding the matching host id list. It then labels and sizes the columns, and fills the new
    ''' cells from two queries run against the current establishment and period. Column keys are
    ''' written in mixed case here ("nbfichesareconstater" when added, "NbFichesAReconstater"
    ''' later), so every lookup relies on the keys matching without regard to case.
    ''' </summary>
    Private Sub ModifGridEffectifBordereauELRETRA()
        Dim maBand As Infragistics.Win.UltraWinGrid.UltraGridBand = grdEffectifBordereauELRETRA.Bands(0)

        ' Removes the unbound columns left by an earlier call, so the Add calls below do not meet
        ' keys that already exist when the grid is rebuilt.
        maBand.Columns.ClearUnbound()

        maBand.Columns.Add("nbfichesareconstater", "")
        maBand.Columns("nbfichesareconstater").DataType = GetType(System.Int32)
        ' Places the new count two positions after the bound nbfichesaconstater column, which must
        ' exist. Its host list column is placed just after it.
        maBand.Columns("nbfichesareconstater").Header.VisiblePosition = maBand.Columns("nbfichesaconstater").Header.VisiblePosition + 2
        maBand.Columns.Add(ENTETE_LISTE_HOTE & "nbfichesareconstater", "")
        maBand.Columns(ENTETE_LISTE_HOTE & "nbfichesareconstater").Header.VisiblePosition = maBand.Columns("nbfichesareconstater").Header.VisiblePosition + 1
        maBand.Columns(ENTETE_LISTE_HOTE & "nbfichesareconstater").DataType = GetType(System.String)

        maBand.Columns.Add("nbfichesforfaitmanquant", "")
        maBand.Columns("nbfichesforfaitmanquant").DataType = GetType(System.Int32)
        maBand.Columns.Add(ENTETE_LISTE_HOTE & "nbfichesforfaitmanquant", "")
        maBand.Columns(ENTETE_LISTE_HOTE & "nbfichesforfaitmanquant").DataType = GetType(System.String)

        ' The mode column is hidden but still read by the matching loops below.
        maBand.Columns("Hote_Mode").Hidden = True

        maBand.ColHeaderLines = 2

        'Chargement des libellés de colonnes
        Dim maColomn As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim mRow As DataRow
        Dim ds As DataSet
        Dim myRow As UltraGridRow

        For Each maColomn In maBand.Columns
            ' Every caption comes from the resource manager under "formName.columnKey", including
            ' the captions of the host list columns that are hidden at the end.
            maColomn.Header.Caption = rmLibelle.GetString(Me.Name & "." & maColomn.Key)
        Next
        maBand.Columns("NbEleves").CellAppearance.TextHAlign = HAlign.Center
        maBand.Columns("NbFichesInitialisees").CellAppearance.TextHAlign = HAlign.Center
        maBand.Columns("NbFichesAConstater").CellAppearance.TextHAlign = HAlign.Center
        maBand.Columns("NbFichesAReconstater").CellAppearance.TextHAlign = HAlign.Center
        maBand.Columns("NbFichesNonInitialisees").CellAppearance.TextHAlign = HAlign.Center
        maBand.Columns("NbFichesForfaitManquant").CellAppearance.TextHAlign = HAlign.Center
        maBand.Columns("Hote_Mode_Lib").Width = 87
        maBand.Columns("NbEleves").Width = 87
        maBand.Columns("NbFichesInitialisees").Width = 87
        maBand.Columns("NbFichesAConstater").Width = 87
        maBand.Columns("NbFichesAReconstater").Width = 87
        maBand.Columns("NbFichesNonInitialisees").Width = 87
        maBand.Columns("NbFichesForfaitManquant").Width = 87
        grdEffectifBordereauELRETRA.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        'Ajout du nombre de fiche à reconstater
        Dim ssql As String = ""
        ' One DataSet receives both query results, under the distinct table names
        ' "FichesAReconstater" and "FichesForfaitManquant".
        ds = New DataSet
        Dim sSousSQL As String = ""
        Dim sWhere As String = ""

        ' Each clause begins with AND, so sWhere can follow every WHERE of the subquery below. An
        ' empty combo leaves nothing after "=", and ExecuteSelect then fails and shows its error.
        sWhere += "  AND C.Etab_Id = " & cboEditionConstatEtab.Value
        sWhere += " AND C.Periode_Id = " & cboEditionConstatPeriode.Value

        ' Collects the hosts of this establishment and period that have at least one line without
        ' a constat: a rappel, subvention, bourse, RMVar, sous-créance, or an R.O. reached through
        ' its sous-créance. UNION drops hosts that appear in several branches.
        sSousSQL = "  SELECT DISTINCT C.Hote_Id "
        sSousSQL += " FROM ELRETRA_Creance AS C"
        sSousSQL += "   INNER JOIN ELRETRA_Rappel ON C.Creance_Id = ELRETRA_Rappel.Creance_Id"
        sSousSQL += " WHERE ELRETRA_Rappel.Rappel_Constat Is Null"
        sSousSQL += sWhere
        sSousSQL += " UNION"
        sSousSQL += " SELECT DISTINCT C.Hote_Id "
        sSousSQL += " FROM ELRETRA_Creance AS C"
        sSousSQL += "   INNER JOIN ELRETRA_SubventionAttrib ON C.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id"
        sSousSQL += " WHERE ELRETRA_SubventionAttrib.SubventionAttrib_Constat Is Null"
        sSousSQL += sWhere
        sSousSQL += " UNION"
        sSousSQL += " SELECT DISTINCT C.Hote_Id "
        sSousSQL += " FROM ELRETRA_Creance AS C"
        sSousSQL += "   INNER JOIN ELRETRA_BourseAttrib ON C.Creance_Id = ELRETRA_BourseAttrib.Creance_Id"
        sSousSQL += " WHERE ELRETRA_BourseAttrib.BourseAttrib_Constat Is Null"
        sSousSQL += sWhere
        sSousSQL += " UNION"
        sSousSQL += " SELECT DISTINCT C.Hote_Id "
        sSousSQL += " FROM ELRETRA_Creance AS C"
        sSousSQL += "   INNER JOIN ELRETRA_RMVar ON C.Creance_Id = ELRETRA_RMVar.Creance_Id"
        sSousSQL += " WHERE ELRETRA_RMVar.RMVar_Constat Is Null"
        sSousSQL += sWhere
        sSousSQL += " UNION"
        sSousSQL += " SELECT DISTINCT C.Hote_Id "
        sSousSQL += " FROM ELRETRA_Creance AS C"
        sSousSQL += "   INNER JOIN ELRETRA_SousCreance ON C.Creance_Id = ELRETRA_SousCreance.Creance_Id"
        sSousSQL += " WHERE ELRETRA_SousCreance.SousCreance_Constat Is Null"
        sSousSQL += sWhere
        sSousSQL += " UNION"
        sSousSQL += " SELECT DISTINCT C.Hote_Id "
        sSousSQL += " FROM ELRETRA_Creance AS C"
        sSousSQL += "   INNER JOIN ELRETRA_SousCreance ON C.Creance_Id = ELRETRA_SousCreance.Creance_Id"
        sSousSQL += "   INNER JOIN ELRETRA_RO ON ELRETRA_SousCreance.SousCreance_Id = ELRETRA_RO.SousCreance_Id"
        sSousSQL += " WHERE ELRETRA_RO.RO_Constat Is Null"
        sSousSQL += sWhere

        ' Counts, per Hote_Mode, the hosts whose créance already has a constat but which still
        ' have an unconstated line. For example, a host whose créance is constated and which has
        ' two rappels without a constat counts once, because of Count(DISTINCT).
        ssql = "  SELECT TSF_Hote.Hote_Mode, "
        ssql += "        Count(DISTINCT ELRETRA_Creance.Hote_Id) AS NbFichesAReconstater, "
        ssql += "        GROUP_CONCAT(DISTINCT ELRETRA_Creance.Hote_Id::text) AS " & ENTETE_LISTE_HOTE & "NbFichesAReconstater "
        ssql += " FROM ELRETRA_Creance "
        ssql += "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        ssql += " WHERE ELRETRA_Creance.Etab_Id = " & cboEditionConstatEtab.Value
        ssql += "   AND ELRETRA_Creance.Periode_Id = " & cboEditionConstatPeriode.Value
        ssql += "   AND ELRETRA_Creance.Hote_Id IN (" & sSousSQL & ") "
        ssql += "   AND ELRETRA_Creance.Creance_Constat IS NOT Null "
        ' The filter text is appended as it is, so it must read correctly after the preceding AND
        ' conditions and before GROUP BY.
        If filterEditionBordereauConstat.Checked Then ssql += filterEditionBordereauConstat.WhereValue
        ssql += " GROUP BY TSF_Hote.Hote_Mode "
        ssql += " ORDER BY Hote_Mode "

        ' On failure the error is shown and the method stops, so the second query and the column
        ' hiding below do not run.
        If Not BDD.ExecuteSelect(ssql, "FichesAReconstater", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Matches each result row to every grid row with the same Hote_Mode. Grid rows with no
        ' result row keep empty cells rather than zero.
        For Each mRow In ds.Tables("FichesAReconstater").Rows
            For Each myRow In grdEffectifBordereauELRETRA.Rows
                If myRow.Cells("Hote_Mode").Value = mRow("Hote_Mode") Then
                    myRow.Cells("NbFichesAReconstater").Value = mRow("NbFichesAReconstater")
                    myRow.Cells(ENTETE_LISTE_HOTE & "NbFichesAReconstater").Value = mRow(ENTETE_LISTE_HOTE & "NbFichesAReconstater")
                End If
            Next
        Next

        ' Counts the active hosts in modes 1 and 2 of the establishment that have no créance in
        ' the period and whose regime, category and establishment combination has no
        ' ELRETRA_Forfait for the period.
        ssql = "  SELECT TSF_Hote.Hote_Mode, "
        ssql += "        Count(TSF_Hote.Hote_Id) AS NbFichesForfaitManquant, "
        ssql += "        GROUP_CONCAT(DISTINCT TSF_Hote.Hote_Id::text) AS " & ENTETE_LISTE_HOTE & "NbFichesForfaitManquant "
        ssql += " FROM TSF_Hote "
        ssql += "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        ssql += "   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
        ssql += "   INNER JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        ssql += "   INNER JOIN TSF_Niveau ON TSF_Niveau.Niveau_Id = TSF_Division.Niveau_Id "
        ' Concatenating the literal numbers produces " IN ( 1, 2 ) ".
        ssql += " WHERE TSF_Hote.Hote_Mode IN ( " & 1 & ", " & 2 & " ) "
        ssql += "   AND TSF_Hote.Etab_Id = " & cboEditionConstatEtab.Value
        ' Here the filter is appended in the middle of the WHERE clause, before the remaining AND
        ' conditions, unlike the first query.
        If filterEditionBordereauConstat.Checked Then ssql += filterEditionBordereauConstat.WhereValue
        ssql += "	  AND TSF_Hote.Hote_Elecom IN ( " & 0
        ssql += "	                              ) "
        ' Concatenating False writes the word False into the SQL, which the database reads as a
        ' boolean literal.
        ssql += "   AND TSF_Hote.Hote_Carte_Pass = " & False
        ssql += "   AND TSF_Hote.Hote_Supprime = " & False
        ssql += "   AND TSF_Hote.Hote_Cache = " & False
        ssql += "   AND TSF_Hote.Hote_Fiche_Bloque = " & False
        ssql += "   AND TSF_Division.Division_Sortante = " & False
        ' Excludes every host that has a créance in the period, whatever its establishment.
        ssql += "   AND TSF_Hote.Hote_Id NOT IN (SELECT ELRETRA_Creance.Hote_Id FROM ELRETRA_Creance WHERE ELRETRA_Creance.Periode_Id = " & cboEditionConstatPeriode.Value & ")"
        ' Row-value comparison: a host is kept only when its (regime, category, establishment)
        ' triple is missing from the period's forfaits for this establishment.
        ssql += "   AND (TSF_Regime.Regime_Id, TSF_Niveau.Categorie_Id, TSF_Hote.Etab_Id) NOT IN "
        ssql += "                   (SELECT ELRETRA_Forfait.Regime_Id, ELRETRA_Forfait.Categorie_ID, ELRETRA_Forfait.Etab_Id "
        ssql += "                    FROM ELRETRA_Forfait "
        ssql += "                    WHERE ELRETRA_Forfait.Periode_Id = " & cboEditionConstatPeriode.Value
        ssql += "                      AND ELRETRA_Forfait.Etab_Id = " & cboEditionConstatEtab.Value
        ssql += "                   )"
        ssql += " GROUP BY TSF_Hote.Hote_Mode "
        ssql += " ORDER BY Hote_Mode "

        If Not BDD.ExecuteSelect(ssql, "FichesForfaitManquant", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Same row matching as for the first query, this time filling the missing-forfait count
        ' and its host list.
        For Each mRow In ds.Tables("FichesForfaitManquant").Rows
            For Each myRow In grdEffectifBordereauELRETRA.Rows
                If myRow.Cells("Hote_Mode").Value = mRow("Hote_Mode") Then
                    myRow.Cells("NbFichesForfaitManquant").Value = mRow("NbFichesForfaitManquant")
                    myRow.Cells(ENTETE_LISTE_HOTE & "NbFichesForfaitManquant").Value = mRow(ENTETE_LISTE_HOTE & "NbFichesForfaitManquant")
                End If
            Next
        Next
        ' Hides every column whose key starts with ENTETE_LISTE_HOTE, compared without case. The
        ' host lists stay in the cells but are not displayed.
        For Each maColomn In maBand.Columns
            If maColomn.Key.ToLower.StartsWith(ENTETE_LISTE_HOTE.ToLower) Then
                maColomn.Hidden = True
            End If
        Next
        ' Commits pending cell changes to the grid's data source.
        grdEffectifBordereauELRETRA.UpdateData()
    End Sub

    ''' <summary>
    ''' Builds the title of a host list from a row caption, a column caption and a host count. The
    ''' establishment and period parts are added only when their combo is visible and non-zero.
    ''' Example: 3, "Externe" and "Nb fiches" + vbCrLf + "à reconstater" give "Liste des 3 élèves de
    ''' l'établissement '…' au mode 'Externe' faisant partie de 'Nb fiches à reconstater' pour la
    ''' période '…' ".
    ''' </summary>
    Private Function GetTitreListeHoteEffectifBordereauELRETRA(ByVal sTitreLigne As String, ByVal sTitreColonne As String, ByVal iNbHotes As Int32) As String
        Dim sTitre As String
        Dim sTitreEtab As String
        Dim sTitreMode As String
        Dim sTitrePeriode As String

        sTitre = "Liste des hôtes "
        ' Any count of 1 or less, 0 included, gives the singular wording. The "Liste des hôtes "
        ' value set above is always replaced.
        If iNbHotes > 1 Then
            sTitre = "Liste des " & iNbHotes & " élèves "
        Else
            sTitre = "Liste du seul élève "
        End If
        sTitreEtab = ""
        If cboEditionConstatEtab.Visible AndAlso cboEditionConstatEtab.Value <> 0 Then
            sTitreEtab = "de l'établissement '" & cboEditionConstatEtab.Texte & "' "
        End If
        sTitreMode = ""
        sTitreMode += "au mode '" & sTitreLigne & "' "
        sTitreMode += "faisant partie de '" _
            & sTitreColonne.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ") _
            & "' "
        ' This second pass also removes line breaks from sTitreLigne, which the inner Replace
        ' calls above do not touch.
        sTitreMode = sTitreMode.Replace(vbCrLf, " ")
        sTitreMode = sTitreMode.Replace(vbCr, " ")
        sTitreMode = sTitreMode.Replace(vbLf, " ")
        sTitrePeriode = ""
        If cboEditionConstatPeriode.Visible AndAlso cboEditionConstatPeriode.Value <> 0 Then
            sTitrePeriode = "pour la période '" & cboEditionConstatPeriode.Texte & "' "
        End If
        Return sTitre & sTitreEtab & sTitreMode & sTitrePeriode
    End Function

#End Region

#Region "Edition Duplicata"

    ''' <summary>
    ''' Fills the duplicate combo with the constats of the selected period, in chronological order.
    ''' </summary>
    Private Sub SelectListeDuplicata()
        'Sélectionne les dates d'édition du bordereau suivant l'année
        If cboEditionConstatPeriode.InvokeRequired Then
            Dim d As New SelectListeDuplicataCallback(AddressOf SelectListeDuplicata)
            Me.Invoke(d)
        Else
            Dim ssql As String = String.Empty
            ' Builds the label of each constat. A reconstatation shows Constat_Num minus one, so
            ' Constat_Num 3 gives "Reconstatation n°2 du DD/MM/YY à hh:mm:ss", and a first constat
            ' gives "Constatation du …".
            ssql = "  SELECT Constat_Id, (CASE Constat_Reconstat WHEN True THEN 'Reconstatation n°' || (Constat_Num-1) WHEN False THEN 'Constatation' END || ' du ' || to_char(Constat_Date_Heure, 'DD/MM/YY') || ' à ' || Constat_Date_Heure::time)::text As Titre_Constat "
            ssql += " FROM ELRETRA_Constat "
            ssql += " WHERE ELRETRA_Constat.Periode_Id = " & cboEditionConstatPeriode.Value
            ' A chosen non-zero establishment limits the list to that establishment. Otherwise the
            ' list covers the establishments returned by Autorisation.GetListEtab.
            If (cboEditionConstatEtab.Value IsNot Nothing) AndAlso (cboEditionConstatEtab.Value <> 0) Then
                ssql &= " AND ELRETRA_Constat.Etab_Id = " & cboEditionConstatEtab.Value
            Else
                ssql &= " AND ELRETRA_Constat.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
            End If
            ssql += " ORDER BY Constat_Date_Heure "

            ' Constat_Id is the value of each combo item and Titre_Constat its displayed text.
            VELRELIA.Global.Controls.RempliCombo(ssql, cboEditionDuplicataBordereau, "Constat_Id", "Titre_Constat")
        End If
    End Sub

#End Region

#Region "Edition R.O. motif"

    ''' <summary>
    ''' Loads one row per distinct R.O. motif found on the créances of the selected period.
    ''' </summary>
    Private Sub SelectListeROMotif()
        Dim sSql As String = String.Empty
        ' The Id wraps the motif in single quotes, so a motif ABC gets the Id 'ABC', ready to be
        ' placed in an SQL list.
        sSql = "  SELECT DISTINCT '''' || RO_Motif_Ro || '''' AS Id, RO_Motif_Ro AS Motif_Lib "
        sSql += " FROM ELRETRA_RO "
        sSql += "   INNER JOIN ELRETRA_SousCreance ON ELRETRA_SousCreance.SousCreance_Id = ELRETRA_RO.SousCreance_Id "
        sSql += "   INNER JOIN ELRETRA_Creance ON ELRETRA_SousCreance.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSql += " WHERE ELRETRA_Creance.Periode_Id = " & cboEditionConstatPeriode.Value
        sSql += " ORDER BY RO_Motif_Ro "

        grdEditionROMotif.Charger(sSql, Me.Name, rmLibelle)
    End Sub

#End Region

#Region " Edition Constats"

    ''' <summary>
    ''' Dispatches on the selected report option. It sets the report number, title, filter, sort and
    ''' flags through its ByRef parameters and returns the report's DataSet, or Nothing when no
    ''' option is chosen or no duplicate is selected.
    ''' </summary>
    Private Function EditionConstat(ByRef iNumEdition As Int32, ByRef iIdEtab As Int32, ByRef sTitreEdition As String, ByRef filterEdition As TS_Filtrer, ByRef triEdition As TS_ComboTri, ByRef bDuplicata As Boolean, ByRef bReconstat As Boolean, ByRef lstCreance_Id As String, ByRef htab As Collections.Hashtable) As DataSet
        Dim DsEdit As DataSet = Nothing
        ' Both flags are reset first, so a caller never keeps a value from a previous run. Only
        ' the bordereau branches can set them again.
        bDuplicata = False
        bReconstat = False

        Dim myXMLEdit As New VELRELIA.Edition.XMLEdit(EditionDir & "\" & CStr(VELRELIA.Edition.ELRETRA.Constat))
        ' Runs before the option is checked, so it happens even when no report is built.
        myXMLEdit.WriteSelect(tabPageEditionConstat, True)

        If optEditionConstat.Value <> Nothing Then
            ' An empty establishment combo gives 0.
            iIdEtab = IIf(cboEditionConstatEtab.Value Is Nothing, 0, cboEditionConstatEtab.Value)
            Dim iNumConstat As Int32

            ' The option value and each enum name are compared in lower case.
            Select Case optEditionConstat.Value.ToString.ToLower
                Case VELRELIA.Edition.ELRETRA.BordereauConstat.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.BordereauConstat
                    sTitreEdition = GetEditionELRETRA_Titre(iNumEdition)
                    filterEdition = filterEditionBordereauConstat
                    triEdition = triEditionBordereauConstat
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Wait)
                    fMain.ProgressBar.Visible = True
                    DsEdit = EditionBordereauConstat(cboEditionConstatEtab.Value, cboEditionConstatPeriode.Value, sTitreEdition, lstCreance_Id, 0, bReconstat, htab)
                    fMain.ProgressBar.Visible = False
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)
                    ' The bordereau builder reports through bReconstat whether the result is a
                    ' reconstatation, and that swaps the report number.
                    If bReconstat Then iNumEdition = 1112

                Case VELRELIA.Edition.ELRETRA.StatistiquesConstat.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.StatistiquesConstat
                    sTitreEdition = GetEditionELRETRA_Titre(iNumEdition)
                    ' The report number changes only after the title is read, so the title stays
                    ' that of StatistiquesConstat.
                    If Config_bUseForfaitBareme Then
                        iNumEdition = 11131
                    End If
                    filterEdition = filterEditionStatistiquesConstat
                    triEdition = triEditionStatistiquesConstat
                    DsEdit = EditionStatistiquesConstat()

                Case VELRELIA.Edition.ELRETRA.RemisesPrincipe.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.RemisesPrincipe
                    sTitreEdition = GetEditionELRETRA_Titre(iNumEdition)
                    filterEdition = filterEditionRemisesPrincipe
                    triEdition = triEditionRemisesPrincipe
                    fMain.ProgressBar.Visible = True
                    DsEdit = EditionRemisesPrincipe()
                    fMain.ProgressBar.Visible = False

                Case VELRELIA.Edition.ELRETRA.RemisesOrdre.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.RemisesOrdre
                    sTitreEdition = GetEditionELRETRA_Titre(iNumEdition)
                    filterEdition = filterEditionRemisesOrdre
                    triEdition = triEditionRemisesOrdre
                    fMain.ProgressBar.Visible = True
                    DsEdit = EditionRemiseOrdre(sTitreEdition)
                    fMain.ProgressBar.Visible = False

                Case VELRELIA.Edition.ELRETRA.DuplicataBordereauConstat.ToString.ToLower
                    ' With no duplicate chosen, the method returns at once, so the title gets no
                    ' period or establishment suffix.
                    If cboEditionDuplicataBordereau.Value Is Nothing Then Return Nothing
                    iNumEdition = VELRELIA.Edition.ELRETRA.BordereauConstat
                    ' A non-zero constat number makes the builder rebuild that earlier bordereau,
                    ' while the first bordereau branch passes 0.
                    iNumConstat = GetConstatNumDepuisCboDuplicata()

                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Wait)
                    fMain.ProgressBar.Visible = True
                    DsEdit = EditionBordereauConstat(cboEditionConstatEtab.Value, cboEditionConstatPeriode.Value, sTitreEdition, lstCreance_Id, iNumConstat, bReconstat, htab)
                    fMain.ProgressBar.Visible = False
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)
                    If bReconstat Then iNumEdition = 1112
                    bDuplicata = True
                    ' The title is computed only after the builder has run, because bReconstat may
                    ' have changed iNumEdition.
                    sTitreEdition = GetEditionELRETRA_Titre(iNumEdition)
                    sTitreEdition &= vbCrLf & cboEditionDuplicataBordereau.Text
                    sTitreEdition &= vbCrLf & "-- DUPLICATA --"

                Case VELRELIA.Edition.ELRETRA.ControlesCoherence.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.ControlesCoherence
                    sTitreEdition = GetEditionELRETRA_Titre(iNumEdition)
                    ' Gives a default title when GetEditionELRETRA_Titre returns an empty string.
                    ' This branch leaves filterEdition as the caller passed it.
                    If sTitreEdition.Length = 0 Then sTitreEdition = "Liste des changements de qualité à vérifier"
                    triEdition = triEditionControleCoherence
                    DsEdit = EditionControleCoherence()

            End Select

        End If

        ' Appended for every path that reaches here, including the case where no option is
        ' selected. The establishment name is added only for an establishment id above 0.
        sTitreEdition += vbCrLf & "Période " & cboEditionConstatPeriode.Texte
        If Not cboEditionConstatEtab.Value Is Nothing AndAlso cboEditionConstatEtab.Value > 0 Then
            sTitreEdition += vbCrLf & cboEditionConstatEtab.Texte
        End If

        EditionConstat = DsEdit

    End Function

#End Region
End Class
