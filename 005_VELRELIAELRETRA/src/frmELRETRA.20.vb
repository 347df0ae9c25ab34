' Assembles, for one period, the rows of the bourse slip report: one row per claim with its bourse
' attributions, bourse reminders, bourse-source subventions and rate-subvention reminders, each
' converted from hundredths to units. A single SQL query builds the rows, filtered by the period,
' establishment and optional filter controls and sorted by the sort control. Extra rows of the
' same claim that carry no bourse amount are then removed. Each remaining row is completed with
' further queries: rate subventions from CreanceHisto, and the journal part already covered by
' advance, which splits the row total into Sur_Avance and Sur_Creance. The shared dProgress field
' and the main progress bar report progress, and TraitementAnnule is polled to stop early.
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms
Imports VELRELIA.ELRETRA.TemplateReporting
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.DataClass
Imports VELRELIA.Maintenance
Imports VELRELIA.Edition
Imports VELRELIA.Message
Imports VELRELIA.Validation
Imports VELRELIA.Graphisme
Imports VELRELIA.Config
Imports VELRELIA.Environnement
Imports VELRELIA.Ressources
Imports VELRELIA.Restitution
Imports VELRELIA.Affichage
Imports VELRELIA.Passe
Imports VELRELIA.Compta
Imports VELRELIA.Annexe
Imports VELRELIA.Web
Imports VELRELIA.Etiquette
Imports VELRELIA.Formulaire
Imports VELRELIA.Divers
Imports System.Windows.Forms.ToolBarButton
Imports System.Math
Imports System.Text.RegularExpressions
Imports System.Text

Partial Public Class frmELRETRA
	Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Returns the completed data set, or Nothing when a query fails (after showing the database
    ''' error) or when TraitementAnnule is set between steps.
    ''' </summary>
    Private Function Edition_BordereauBourse() As System.Data.DataSet
        Dim Dt_BordereauBourse As System.Data.DataSet = Nothing
        Dim sSQL As String
        Dim sOrder As String = "ASC"
        ' Reset on every call so the progress bar restarts at 0% and reaches about 100% after the
        ' last row.
        dProgress = 0
        ' Rows are grouped per claim and per bourse label and part flag, so one claim can yield
        ' several rows; with the LEFT JOINs, a claim with no attribution gives a row whose bourse
        ' columns are null.
        sSQL = "  SELECT Elretra_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, ELRETRA_Creance.Creance_Id,  "
        sSQL &= "   Division_Divcod, Regime_Lib, Bourse_Lib_Court,"
        ' Prefixes the summed share count with 'T' when Bourse_Part is false: a sum of 3 gives
        ' 'T3', or '3' when it is true.
        sSQL &= "   (CASE Bourse_Part WHEN True THEN '' WHEN False THEN 'T' END || (Sum(BourseAttrib_Nb_Part))::text) As Nb_Part,  "
        ' Amounts are stored in hundredths and divided by 100 here, so 12345 becomes 123.45.
        sSQL &= "   Sum(BourseAttrib_Nb_Jour) As Nb_Jour, (Sum(BourseAttrib_Mnt_Bourse_Eleve)::float8/100) As BourseAttrib_Mnt_Bourse_Eleve,"
        ' Correlated per claim. The HAVING makes the subquery return no row when the sum is zero,
        ' so the column is NULL rather than 0; the Total step later reads NULL as 0.
        sSQL &= "   (	SELECT (SUM(R.Rappel_Mnt_Rappel))::float8/100"
        sSQL &= " 	  FROM ELRETRA_Rappel AS R"
        sSQL &= " 	  WHERE Rappel_Famille = " & ENUM_RAPPEL_FAMILLE.nRappelBourse
        sSQL &= " 	    AND R.Creance_Id = ELRETRA_Creance.Creance_Id"
        sSQL &= " 	    AND R.Rappel_Paiement_Separe = False"
        sSQL &= " 	  HAVING SUM(R.Rappel_Mnt_Rappel) <> 0"
        sSQL &= "   ) As Rappel_Bourse, "
        ' Only subventions whose source is the bourse source configured for the claim's
        ' establishment are counted, and only those not paid separately.
        sSQL &= "   (	SELECT (SUM(SA.SubventionAttrib_Mnt))::float8/100"
        sSQL &= " 	  FROM ELRETRA_SubventionAttrib AS SA"
        sSQL &= " 	    INNER JOIN ELRETRA_Subvention ON SA.Subvention_Id = ELRETRA_Subvention.Subvention_Id"
        sSQL &= " 	    INNER JOIN ELRETRA_Creance AS C ON SA.Creance_Id = C.Creance_Id"
        sSQL &= " 	    INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = C.Etab_Id"
        sSQL &= " 	  WHERE ELRETRA_Subvention.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse"
        sSQL &= " 	    AND C.Creance_Id = ELRETRA_Creance.Creance_Id"
        sSQL &= " 	    AND SA.SubventionAttrib_Paiement_Separe = False"
        sSQL &= " 	  HAVING SUM(SA.SubventionAttrib_Mnt) <> 0"
        sSQL &= "   ) As SubventionAttrib_Mnt, "
        ' Same filter as above, applied to reminders of the rate-subvention family.
        sSQL &= "   (	SELECT SUM(R.Rappel_Mnt_Rappel)::float8/100"
        sSQL &= " 	  FROM ELRETRA_Rappel AS R "
        sSQL &= "       INNER JOIN ELRETRA_Subvention ON R.Subvention_Id = ELRETRA_Subvention.Subvention_Id"
        sSQL &= " 	    INNER JOIN ELRETRA_Creance AS C ON R.Creance_Id = C.Creance_Id"
        sSQL &= " 	    INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = C.Etab_Id"
        sSQL &= " 	  WHERE ELRETRA_Subvention.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse"
        sSQL &= " 	    AND C.Creance_Id = ELRETRA_Creance.Creance_Id"
        sSQL &= " 	    AND R.Rappel_Paiement_Separe = False"
        sSQL &= " 	    AND R.Rappel_Famille = " & ENUM_RAPPEL_FAMILLE.nRappelSubvTaux
        sSQL &= " 	  HAVING SUM(R.Rappel_Mnt_Rappel) <> 0"
        sSQL &= "   ) As Rappel_Subvention,"
        ' Placeholders filled in by the per-row loop. Sur_Avance starts at 0 so it keeps a number
        ' when no journal row is read.
        sSQL &= "   Null::float8 As Total,"
        sSQL &= "   Null::float8 As Sur_Creance,"
        sSQL &= "   0::float8 As Sur_Avance"
        sSQL &= " FROM ELRETRA_Creance"
        sSQL &= "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
        'Bourse
        sSQL &= "   LEFT JOIN ELRETRA_BourseAttrib ON ELRETRA_Creance.Creance_Id = ELRETRA_BourseAttrib.Creance_Id"
        sSQL &= "   LEFT JOIN ELRETRA_Bourse ON ELRETRA_BourseAttrib.Bourse_Id = ELRETRA_Bourse.Bourse_Id"
        'Where
        sSQL &= " WHERE ELRETRA_Creance.Periode_Id = " & cboEditionBourSubvRapPeriode.Value
        ' The IS Null branch keeps claims that have no attribution row at all, while attributions
        ' paid separately are excluded.
        sSQL &= " 	AND (ELRETRA_BourseAttrib.BourseAttrib_Paiement_Separe IS Null OR ELRETRA_BourseAttrib.BourseAttrib_Paiement_Separe = False) "
        ' A positive establishment choice limits the query to that establishment; otherwise every
        ' establishment listed by Autorisation.GetListEtab is used.
        If cboEditionBourSubvRapEtab.Value IsNot Nothing AndAlso cboEditionBourSubvRapEtab.Value > 0 Then
            sSQL &= " AND ELRETRA_Creance.Etab_Id = " & cboEditionBourSubvRapEtab.Value
        Else
            sSQL &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        If filterEditionBordereauBourse.Checked Then
            ' Appended right after the other WHERE conditions, so the filter text must start with
            ' its own AND/OR connector.
            sSQL &= filterEditionBordereauBourse.WhereValue
        End If
        'Group
        sSQL &= " GROUP BY Elretra_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, ELRETRA_Creance.Creance_id,  "
        sSQL &= " 	Division_Divcod, Regime_Lib, Bourse_Lib_Court, Bourse_Part"
        ' Keeps a row if its share total is nonzero or any of the three subqueries is nonzero.
        ' These subqueries repeat the select-list ones and must stay in step with them. A subquery
        ' with no row gives NULL, so its test fails rather than passing.
        sSQL &= " HAVING Sum(BourseAttrib_Nb_Part) <> 0"
        sSQL &= "   OR "
        sSQL &= "   (	SELECT (SUM(R.Rappel_Mnt_Rappel))::float8/100"
        sSQL &= " 	  FROM ELRETRA_Rappel AS R"
        sSQL &= " 	  WHERE Rappel_Famille = " & ENUM_RAPPEL_FAMILLE.nRappelBourse
        sSQL &= " 	    AND R.Creance_Id = ELRETRA_Creance.Creance_Id"
        sSQL &= " 	    AND R.Rappel_Paiement_Separe = False"
        sSQL &= " 	  HAVING SUM(R.Rappel_Mnt_Rappel) <> 0"
        sSQL &= "   ) <> 0 "
        sSQL &= "   OR "
        sSQL &= "   (	SELECT (SUM(SA.SubventionAttrib_Mnt))::float8/100"
        sSQL &= " 	  FROM ELRETRA_SubventionAttrib AS SA"
        sSQL &= " 	    INNER JOIN ELRETRA_Subvention ON SA.Subvention_Id = ELRETRA_Subvention.Subvention_Id"
        sSQL &= " 	    INNER JOIN ELRETRA_Creance AS C ON SA.Creance_Id = C.Creance_Id"
        sSQL &= " 	    INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = C.Etab_Id"
        sSQL &= " 	  WHERE ELRETRA_Subvention.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse"
        sSQL &= " 	    AND C.Creance_Id = ELRETRA_Creance.Creance_Id"
        sSQL &= " 	    AND SA.SubventionAttrib_Paiement_Separe = False"
        sSQL &= " 	  HAVING SUM(SA.SubventionAttrib_Mnt) <> 0"
        sSQL &= "   ) <> 0 "
        sSQL &= "   OR "
        sSQL &= "   (	SELECT SUM(R.Rappel_Mnt_Rappel)::float8/100"
        sSQL &= " 	  FROM ELRETRA_Rappel AS R "
        sSQL &= "       INNER JOIN ELRETRA_Subvention ON R.Subvention_Id = ELRETRA_Subvention.Subvention_Id"
        sSQL &= " 	    INNER JOIN ELRETRA_Creance AS C ON R.Creance_Id = C.Creance_Id"
        sSQL &= " 	    INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = C.Etab_Id"
        sSQL &= " 	  WHERE ELRETRA_Subvention.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse"
        sSQL &= " 	    AND C.Creance_Id = ELRETRA_Creance.Creance_Id"
        sSQL &= " 	    AND R.Rappel_Paiement_Separe = False"
        sSQL &= " 	    AND R.Rappel_Famille = " & ENUM_RAPPEL_FAMILLE.nRappelSubvTaux
        sSQL &= " 	  HAVING SUM(R.Rappel_Mnt_Rappel) <> 0"
        sSQL &= "   ) <> 0 "
        'Order
        If triEditionBordereauBourse.Ordre = OrdreTri.Decroissant Then sOrder = "DESC"
        ' Sorting by establishment applies the chosen direction only to the division; names stay
        ' ascending inside it.
        If triEditionBordereauBourse.DataValue = Tri.Etablisement Then
            sSQL &= " ORDER BY Division_Divcod " & sOrder & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre"
        Else
            sSQL &= " ORDER BY TSF_Hote.Hote_EleNom " & sOrder & ", TSF_Hote.Hote_ElePre " & sOrder
        End If

        'Execution de la requete
        If BDD.ExecuteSelect(sSQL, "BordereauBourse", Dt_BordereauBourse) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If TraitementAnnule = True Then Return Nothing

        'Suppression des rappels de la bourse quand TT est à 0
        Dim drParcoursCreance, drTest As DataRow
        ' Walks backwards so that RemoveAt(i) only shifts rows that have already been visited.
        For i As Integer = CType(Dt_BordereauBourse.Tables(0).Rows.Count - 1, Integer) To 0 Step -1
            drParcoursCreance = Dt_BordereauBourse.Tables(0).Rows(i)
            drTest = Nothing
            ' Only rows with no bourse amount are candidates. Removal assumes rows of the same
            ' claim sit next to each other in the result order. Reminder and subvention columns
            ' are computed per claim, so a kept duplicate would repeat them.
            If IsDBNull(drParcoursCreance("BourseAttrib_Mnt_Bourse_Eleve")) OrElse drParcoursCreance("BourseAttrib_Mnt_Bourse_Eleve") = 0 Then
                'Suppression de la seconde ligne de creance si besoin
                'Ordre ASC 1ere ligne qui contient la bourse. 2eme qui contient que les rappels
                If i < Dt_BordereauBourse.Tables(0).Rows.Count - 1 Then
                    drTest = Dt_BordereauBourse.Tables(0).Rows(i + 1)
                    If drTest("Creance_Id") = drParcoursCreance("Creance_Id") AndAlso Not IsDBNull(drTest("BourseAttrib_Mnt_Bourse_Eleve")) AndAlso drTest("BourseAttrib_Mnt_Bourse_Eleve") <> 0 Then
                        Dt_BordereauBourse.Tables(0).Rows.RemoveAt(i)
                        Continue For
                    End If
                End If
                'Suppression de la ligne de creance si besoin
                'Ordre ASC 1ere ligne qui contient que les rappels si bourse n'est pas notifié
                If i > 0 Then
                    drTest = Dt_BordereauBourse.Tables(0).Rows(i - 1)
                    If drTest("Creance_Id") = drParcoursCreance("Creance_Id") Then
                        Dt_BordereauBourse.Tables(0).Rows.RemoveAt(i)
                    End If
                End If
            End If
        Next

        'Récupération des infos pour chaque créance (Subventions et Partie sur avance du TT)
        Dim drCreance As DataRow
        Dim dsQuery As DataSet
        For Each drCreance In Dt_BordereauBourse.Tables(0).Rows
            dsQuery = Nothing
            ' Finds which rate numbers 0 to 4 have a nonzero rate total for the bourse source on
            ' this claim.
            sSQL = "  Select SubventionAttrib_Num"
            sSQL &= " FROM ELRETRA_SubventionAttrib"
            sSQL &= "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id"
            sSQL &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id"
            sSQL &= "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id"
            sSQL &= " WHERE SubventionAttrib_Num < 5"
            sSQL &= "   AND ELRETRA_Creance.Creance_Id = " & drCreance.Item("Creance_Id")
            sSQL &= "   AND ELRETRA_Subvention.Source_Id = EtabConfig_SourceBourse"
            sSQL &= "   AND SubventionAttrib_Paiement_Separe = False"
            sSQL &= " GROUP BY SubventionAttrib_Num"
            sSQL &= " HAVING SUM(SubventionAttrib_Taux) <> 0"
            If BDD.ExecuteSelect(sSQL, "SubvTaux", dsQuery) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If
            If dsQuery.Tables(0).Rows.Count > 0 Then
                ' Built only when at least one rate number qualifies. Its Z, A, B, C and D amounts
                ' are added for numbers 0, 1, 2, 3 and 4 respectively.
                Dim objCreance As New VELRELIA.Global.CreanceHisto(CType(drCreance("Hote_Id"), Integer), cboEditionBourSubvRapPeriode.Value, False)
                If dsQuery.Tables(0).Select("SubventionAttrib_Num = 0").Length > 0 Then
                    drCreance("SubventionAttrib_Mnt") += Conversion.Convert.AmountToDecimal(objCreance.mntSubvTauxZ)
                End If
                If dsQuery.Tables(0).Select("SubventionAttrib_Num = 1").Length > 0 Then
                    drCreance("SubventionAttrib_Mnt") += Conversion.Convert.AmountToDecimal(objCreance.mntSubvTauxA)
                End If
                If dsQuery.Tables(0).Select("SubventionAttrib_Num = 2").Length > 0 Then
                    drCreance("SubventionAttrib_Mnt") += Conversion.Convert.AmountToDecimal(objCreance.mntSubvTauxB)
                End If
                If dsQuery.Tables(0).Select("SubventionAttrib_Num = 3").Length > 0 Then
                    drCreance("SubventionAttrib_Mnt") += Conversion.Convert.AmountToDecimal(objCreance.mntSubvTauxC)
                End If
                If dsQuery.Tables(0).Select("SubventionAttrib_Num = 4").Length > 0 Then
                    drCreance("SubventionAttrib_Mnt") += Conversion.Convert.AmountToDecimal(objCreance.mntSubvTauxD)
                End If
            End If

            ' Null parts count as 0. For example, bourse 200, reminder NULL, subvention 80 and
            ' subvention reminder -30 give a Total of 250.
            drCreance("Total") = IIf(IsDBNull(drCreance("BourseAttrib_Mnt_Bourse_Eleve")), 0, drCreance("BourseAttrib_Mnt_Bourse_Eleve")) + _
            IIf(IsDBNull(drCreance("Rappel_Bourse")), 0, drCreance("Rappel_Bourse")) + _
            IIf(IsDBNull(drCreance("SubventionAttrib_Mnt")), 0, drCreance("SubventionAttrib_Mnt")) + _
            IIf(IsDBNull(drCreance("Rappel_Subvention")), 0, drCreance("Rappel_Subvention"))

            'Récupération du TT par créance
            sSQL = "  SELECT SUM( COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) ) AS Sur_Avance "
            sSQL &= " FROM TSC_Journal "
            sSQL &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
            sSQL &= "   INNER JOIN ELRETRA_Creance ON TSC_JournalCreance.Creance_Id = ELRETRA_Creance.Creance_Id "
            sSQL &= "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id "
            sSQL &= "   INNER JOIN ELRETRA_Source ON ELRETRA_EtabConfig.EtabConfig_SourceBourse = ELRETRA_Source.Source_Id "
            sSQL &= " WHERE ELRETRA_Creance.Creance_Id = " & drCreance("Creance_Id")
            sSQL &= "   AND Journal_Acte IN (" & ENUM_VIR_DIV_ACTECOMPTABLE.nVirDivBourse & "," & ENUM_VIR_DIV_ACTECOMPTABLE.nVirDivBourseSupp & ") "
            sSQL &= "   AND TSC_JournalCreance.TypeAvance_Id = ELRETRA_Source.TypeAvance_Id "
            ' dsQuery is reused without reset, so the result is read by table name rather than by
            ' index 0.
            If BDD.ExecuteSelect(sSQL, "Partie_SurAvance", dsQuery) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If
            If dsQuery.Tables("Partie_SurAvance").Rows.Count > 0 Then
                drCreance("Sur_Avance") = Conversion.Convert.AmountToDecimal(dsQuery.Tables("Partie_SurAvance").Rows(0)("Sur_Avance"))
            End If

            ' The part not covered by advance. For example, a Total of 300 with Sur_Avance 120
            ' gives Sur_Creance 180.
            drCreance("Sur_Creance") = drCreance("Total") - drCreance("Sur_Avance")
            'Si on perçoit + d'avance que de créance par rapport au TT
            If drCreance("Sur_Avance") < 0 Then
                drCreance("Sur_Avance") = 0
                drCreance("Sur_Creance") = drCreance("Total")
            End If
            'Si a la suite du déduction du TT au total, il reste une créance négative 
            If drCreance("Sur_Creance") < 0 Then
                drCreance("Sur_Creance") = 0
                drCreance("Sur_Avance") = drCreance("Total")
            End If

            If TraitementAnnule = True Then Return Nothing

            ' Each row adds an equal share: with 4 rows the bar shows 25.0%, 50.0%, 75.0% and
            ' 100.0%. An empty table never enters the loop, so there is no division by zero.
            dProgress += 100 / Dt_BordereauBourse.Tables(0).Rows.Count
            fMain.ProgressBar.Position = dProgress
            fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
        Next

        Return Dt_BordereauBourse
    End Function
End Class
