' Builds the datasets behind three reports for the selected period and establishment: household
' files that were entered, files missing household data, and pupils not aided by the selected
' subsidy. Each function builds one SQL string from the period and establishment combos. It adds
' its report's extra filter text when that filter is checked, then an ORDER BY chosen by its sort
' control. It runs the query through BDD.ExecuteSelect. On failure it shows BDD.ErrorMessage and
' returns Nothing, so callers must test for Nothing before binding.
Imports VELRELIA.Global

Partial Public Class frmSubventionVar
    Inherits VELRELIA.Forms.FormTS

#Region "Fonctions d'édition"

#Region "Dossiers saisis"

    ''' <summary>
    ''' Lists the pupils whose household file was entered for the selected school and period. The
    ''' mode decides what counts as entered and whether the QualiteValraZo code is filled. Returns
    ''' Nothing if the query fails.
    ''' </summary>
    Private Function EditionDossiersSaisis(ByVal bModeValraZo As Boolean) As DataSet

        'Déclaration des variables
        Dim dsResults As DataSet = Nothing
        ' Every branch of the Select Case below assigns strOrderBy, so it is always set before
        ' being appended.
        Dim strOrderBy As String

        'Construction de la requete
        Dim strSQL As String = "SELECT TSF_Hote.Etab_Id, EtabInfos_Num_Etab, Etab_Nom, TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, HoteInfos_Ine, TSF_Hote.Hote_Carte, TSF_Regime.Regime_Lib, TSF_Division.Division_Divcod, " & _
                               " Creance_Nb_Enfants_Charge AS Nb_Enfants_Charge, " & _
                               " (Creance_Revenu_Fiscal/100)::int4 AS Revenu_Fiscal, " & _
                               " Creance_TypeJustQf AS TypeJustQF, " & _
                               " Creance_Nom_Utilisateur AS Nom_Utilisateur, " & _
                               " Creance_Prenom_Utilisateur AS Prenom_Utilisateur, " & _
                               " Creance_Statut AS Statut, " & _
                               " Bareme_Lib AS TrancheTarif, "

        ' QualiteValraZo is selected in both modes so that the result always has the same columns.
        ' Outside this mode it is an empty text.
        If bModeValraZo = True Then
            ' The code comes from COL_IdfRegimeEleveRegime, which is joined only in this mode
            ' further down; the two mode tests must stay in step or the query names an unjoined
            ' table.
            strSQL = strSQL & " COL_IdfRegimeEleveRegime.Code AS QualiteValraZo "
        Else
            ' The cast gives the constant column a definite text type in the result.
            strSQL = strSQL & " ''::text AS QualiteValraZo "
        End If

        ' Inner joins drop a file whose pupil has no HoteInfos, Etab, EtabInfos or Regime row;
        ' Division and Bareme are left joins, so a pupil without a class or price band still
        ' appears with nulls.
        strSQL = strSQL & " FROM ELRETRA_Creance" & _
                            "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id" & _
                            "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id " & _
                            "	INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id " & _
                            "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id " & _
                            "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & _
                            "	INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id " & _
                            "	LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = ELRETRA_Creance.Bareme_Id "

        If bModeValraZo = True Then
            ' Being an inner join, pupils whose regime has no row in COL_IdfRegimeEleveRegime are
            ' left out, and a regime with several rows yields one line per row.
            strSQL = strSQL & "	INNER JOIN COL_IdfRegimeEleveRegime ON COL_IdfRegimeEleveRegime.Regime_Id = TSF_Regime.Regime_Id "
        End If

        ' The numbers are concatenated into a literal list, giving "IN (0,2)".
        strSQL = strSQL & " WHERE Hote_Elecom IN (" & 0 & "," & 2 & ")"
        ' Combo values are concatenated as is, so an unselected period or establishment leaves the
        ' comparison incomplete and the query fails.
        strSQL = strSQL & "   AND ELRETRA_Creance.Periode_Id = " & cboPeriodeEdition.Value
        strSQL = strSQL & "   AND TSF_Hote.Etab_Id = " & cboEtabEdition.Value

        If bModeValraZo = True Then
            ' LENGTH of a NULL is NULL, so files with no proof type are excluded as well as those
            ' with a zero-length one.
            strSQL = strSQL & " AND LENGTH(Creance_TypeJustQf) > 0 "
        Else
            ' Outside that mode a file counts as entered once it has either a fiscal income or a
            ' price band.
            strSQL = strSQL & " AND (Creance_Revenu_Fiscal IS NOT NULL OR ELRETRA_Creance.Bareme_Id IS NOT NULL)"
        End If

        'Ajout si besoin des restrictions
        If filterDossiersSaisis.Checked = True Then
            ' The filter text is appended straight after the last condition, so it must start with
            ' its own AND.
            strSQL += filterDossiersSaisis.WhereValue
        End If

        'Tri
        Select Case CType(triDossiersSaisis.DataValue, Tri)
            ' The chosen direction applies to the class code only; last and first names follow in
            ' default order.
            Case Tri.Division
                strOrderBy = " ORDER BY Division_Divcod " & triDossiersSaisis.Ordre.ToString & ", " & _
                             "Hote_EleNom, " & _
                             "Hote_ElePre "
            Case Tri.TrancheTarif
                ' TrancheTarif is the alias of Bareme_Lib, which ORDER BY can use.
                strOrderBy = " ORDER BY TrancheTarif " & triDossiersSaisis.Ordre.ToString & ", " & _
                               "Hote_EleNom, " & _
                               "Hote_ElePre "
            Case Else
                ' Only in this default case does the direction apply to both name keys.
                strOrderBy = " ORDER BY Hote_EleNom " & triDossiersSaisis.Ordre.ToString & ", " & _
                             "Hote_ElePre " & triDossiersSaisis.Ordre.ToString
        End Select
        strSQL += strOrderBy

        'Execution de la requete
        If Not BDD.ExecuteSelect(strSQL, "ValraZoDossiersSaisis", dsResults) Then
            ' The error is shown here, and the caller receives Nothing instead of a dataset.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        'Retour du tabset (table renommée en mode non ValraZo)
        If (bModeValraZo = False) Then
            ' The table is renamed when not in this mode, so the dataset offers HoteBareme instead
            ' of ValraZoDossiersSaisis.
            dsResults.Tables("ValraZoDossiersSaisis").TableName = "HoteBareme"
        End If
        ' The table name looked up in the rename must match the one passed to ExecuteSelect.
        Return dsResults

    End Function

#End Region

#Region "Infos foyer manquantes"

    ''' <summary>
    ''' Lists the files of the period and establishment that have no proof type and lack the fiscal
    ''' income or the number of children, each with its principal discount rate.
    ''' </summary>
    Private Function EditionInfosFoyerManquantes() As DataSet

        'Déclaration des varaibles
        Dim dsResults As New DataSet
        Dim strOrderBy As String

        'Construction de la requete
        Dim strSQL As String = "  SELECT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, "
        ' RMVar_Taux is not in the GROUP BY, so it must be aggregated; the subquery gives one row
        ' per file, so the SUM keeps that value. For example, 2500 / 100 gives 25, formatted as
        ' text with the '999' pattern; a file with no rate gives NULL.
        strSQL &= "   TO_CHAR((SUM(RMVar_Taux)::float8 / 100.0), '999') As RemisePrincipe "
        strSQL &= " FROM ELRETRA_Creance"
        strSQL &= "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
        strSQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        strSQL &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        ' Only discount lines numbered 1 are summed, per file; the left join keeps files that have
        ' none.
        strSQL &= "   LEFT JOIN (SELECT Creance_Id, SUM(RMVar_Taux) AS RMVar_Taux FROM ELRETRA_RMVar WHERE RMVar_Num = 1 GROUP BY Creance_Id) AS RMVAR ON RMVAR.Creance_Id = ELRETRA_Creance.Creance_Id"
        ' These are the same period and establishment combos the other reports use.
        strSQL &= " WHERE ELRETRA_Creance.Periode_Id = " & cboPeriodeEdition.Value
        strSQL &= "   AND TSF_Hote.Etab_Id = " & cboEtabEdition.Value
        'Si pas de type de justificatif de QF
        strSQL &= "   AND (Creance_TypeJustQf IS NULL OR LENGTH(Creance_TypeJustQf) = 0) "
        'Si Rev ou nb enf  null
        strSQL &= "   AND ( "
        ' Either missing value is enough to list the file.
        strSQL &= "          Creance_Revenu_Fiscal IS NULL "
        strSQL &= "        OR "
        strSQL &= "          Creance_Nb_Enfants_Charge IS NULL "
        strSQL &= "       ) "
        'Ajout si besoin des restrictions
        If filterInfosFoyerManquantes.Checked = True Then
            ' The trailing space keeps the filter text apart from the next appended clause.
            strSQL += filterInfosFoyerManquantes.WhereValue & " "
        End If
        ' This restricts rows to the establishments listed by Autorisation.GetListEtab, so a
        ' selected establishment missing from that list yields no rows.
        strSQL += "   AND TSF_Hote.Etab_Id In (" + Autorisation.GetListEtab + ") "

        'Regroupement
        strSQL &= " GROUP BY ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib"

        'Tri
        Select Case CType(triInfosFoyerManquantes.DataValue, Tri)
            ' The direction applies to the class code only.
            Case Tri.Division
                strOrderBy = " ORDER BY TSF_Division.Division_Divcod " & triInfosFoyerManquantes.Ordre.ToString & ", " & _
                      "TSF_Hote.Hote_EleNom, " & _
                      "TSF_Hote.Hote_ElePre "
            Case Else
                ' The direction applies to the last name only.
                strOrderBy = " ORDER BY TSF_Hote.Hote_EleNom " & triInfosFoyerManquantes.Ordre.ToString & ", " & _
                      "TSF_Hote.Hote_ElePre "
        End Select
        strSQL += strOrderBy

        'Execution de la Requete
        If Not BDD.ExecuteSelect(strSQL, "Hote", dsResults) Then
            ' The caller gets Nothing and must handle it.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        'Retour du tabSet
        Return dsResults

    End Function

#End Region

#Region "Eleves non aidés"

    ''' <summary>
    ''' Edition des élèves non aidé par la subvention dans l'établissement.sélectionnés
    ''' </summary>
    Private Function EditionElevesNonAides() As DataSet

        'Déclaration des variables
        Dim dsResults As New DataSet
        ' As above, every sort branch assigns this variable.
        Dim strOrderBy As String

        'Construction de la requete
        Dim strSQL As String = "  SELECT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, "
        strSQL &= "   TO_CHAR((SUM(RMVar_Taux)::float8 / 100.0), '999') As RemisePrincipe "
        strSQL &= " FROM ELRETRA_Creance"
        strSQL &= "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
        strSQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        strSQL &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        ' Only discount lines numbered 1 are summed per file, as in the missing-data report.
        strSQL &= "   LEFT JOIN (SELECT Creance_Id, SUM(RMVar_Taux) AS RMVar_Taux FROM ELRETRA_RMVar WHERE RMVar_Num = 1 GROUP BY Creance_Id) AS RMVAR ON RMVAR.Creance_Id = ELRETRA_Creance.Creance_Id"
        ' The subsidy test sits in the ON clause, so files with no attribution for this subsidy
        ' still appear, with a NULL amount.
        strSQL &= "   LEFT JOIN ELRETRA_SubventionAttrib ON (ELRETRA_SubventionAttrib.Creance_Id = ELRETRA_Creance.Creance_Id" & _
                  " AND ELRETRA_SubventionAttrib.Subvention_Id = " & cboSubventionVarEdition.Value & ")"
        strSQL &= " WHERE ELRETRA_Creance.Periode_Id = " & cboPeriodeEdition.Value
        strSQL &= "   AND TSF_Hote.Etab_Id = " & cboEtabEdition.Value
        strSQL &= "   AND ("
        ' If the subsidy's variable scheme has no tranche tied to a price band, this NOT EXISTS is
        ' true and every file passes; otherwise only files with both income and child count pass.
        strSQL &= "         NOT EXISTS ( SELECT Bareme_Id "
        strSQL &= "                      FROM ELRETRA_SubventionVarTranche"
        strSQL &= "                        INNER JOIN ELRETRA_SubventionVar ON ELRETRA_SubventionVar.SubventionVar_Id = ELRETRA_SubventionVarTranche.SubventionVar_Id"
        strSQL &= "           			 INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.SubventionVar_Id = ELRETRA_SubventionVar.SubventionVar_Id "
        strSQL &= "                      WHERE Bareme_Id IS NOT NULL"
        strSQL &= "                        AND Subvention_Id = " & cboSubventionVarEdition.Value
        strSQL &= "                    )"
        strSQL &= "        OR "
        ' Both household values are required here, the reverse of the missing-data report.
        strSQL &= "         ( Creance_Revenu_Fiscal IS NOT NULL AND Creance_Nb_Enfants_Charge IS NOT NULL ) "
        strSQL &= "       )"

        'Ajout si besoin des restrictions
        If filterElevesNonAides.Checked = True Then
            ' The filter text must begin with its own AND, as in the other reports.
            strSQL += filterElevesNonAides.WhereValue & " "
        End If
        ' Here too, rows outside the authorised establishments are dropped.
        strSQL += "   AND TSF_Hote.Etab_Id In (" + Autorisation.GetListEtab + ") "
        strSQL += " GROUP BY ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib"
        ' Keeps files whose attributed amounts for this subsidy are absent or total zero; COALESCE
        ' turns the no-attribution NULL into 0. For example, amounts 10 and -10 sum to 0, and that
        ' file is kept.
        strSQL += " HAVING (COALESCE(SUM(ELRETRA_SubventionAttrib.SubventionAttrib_Mnt), 0) = 0)"

        'Tri
        Select Case CType(triElevesNonAides.DataValue, Tri)
            Case Tri.Division
                ' The direction applies to the class code only.
                strOrderBy = " ORDER BY TSF_Division.Division_Divcod " & triElevesNonAides.Ordre.ToString & ", " & _
                             "TSF_Hote.Hote_EleNom, " & _
                             "TSF_Hote.Hote_ElePre "
            Case Else
                ' The direction applies to the last name only.
                strOrderBy = " ORDER BY TSF_Hote.Hote_EleNom " & triElevesNonAides.Ordre.ToString & ", " & _
                             "TSF_Hote.Hote_ElePre "
        End Select
        ' ORDER BY must follow GROUP BY and HAVING, which were appended above.
        strSQL += strOrderBy

        'Execution de la requete
        If Not BDD.ExecuteSelect(strSQL, "Hote", dsResults) Then
            ' On failure the message is shown and Nothing is returned.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        'retour du tabset
        Return dsResults

    End Function

#End Region

#End Region

End Class
