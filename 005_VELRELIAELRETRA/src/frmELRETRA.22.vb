' Builds the datasets behind two report editions of this form: subsidies attributed per host, and
' bursary and subsidy statistics. Each function reads the form's selection controls (period,
' establishment, option buttons, filter, sort and multi-select grids), runs SQL through
' Variables.BDD.ExecuteSelect into a new DataSet, then walks the rows to add amounts fetched row
' by row from other code. The loops share dProgress with the main progress bar and check
' TraitementAnnule after each step, returning Nothing when the user cancels. Both functions also
' return Nothing on a database error, and both append description lines to the title passed ByRef.
Imports System.Environment
Imports Microsoft.Win32
Imports VELRELIA.Global
Imports VELRELIA.Validation
Imports VELRELIA.Database

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

#End Region

#Region "Listes des Bourses/Subventions/Créances"

#Region "Edition du rapport sur les subventions attribuées"

    ''' <summary>
    ''' Returns two tables built with identical filters: "SubventionsAttribuees", one row per host,
    ''' source, subsidy and motif, and "TotalSubventionsAttribuees", one row per subsidy. Rows
    ''' flagged CreanceAvecSubvATaux then get amounts from CreanceHisto added to them, and the
    ''' matching total row gets the same amount, so the two tables stay consistent.
    ''' </summary>
    Private Function Edition_SubventionsAttribuees(ByRef sTitreEdition As String) As System.Data.DataSet

        Dim dtsResult As New DataSet
        '--------
        Dim Creance As CreanceHisto
        '--------
        Dim strSELECT As String
        ' Sort direction for the detail query. It is switched to DESC only when the sort control
        ' is set to descending.
        Dim Ordre As String = "ASC"
        Dim lngSubvIdTaux As Integer
        ' Subsidy ids passed to RecupererIdSubventionTaux for each flagged row, then compared with
        ' that row's Subvention_Id to decide which of the five amounts belongs to it.
        Dim lngSubvIdTauxA As Integer, lngSubvIdTauxB As Integer, lngSubvIdTauxC As Integer, lngSubvIdTauxD As Integer
        '--------
        Dim strIdSource As String = String.Empty
        Dim strIdSubv As String = String.Empty
        Dim strIdNatureSubv As String = String.Empty
        '--------
        'Init
        dProgress = 0
        '--------
        strIdSource = IIf(grdEditionSource.Valeur = String.Empty, grdEditionSource.AllValeur, grdEditionSource.Valeur)
        ' As with the source grid, an empty selection falls back to AllValeur, so the IN clauses
        ' below receive the full list instead of an empty one.
        strIdSubv = IIf(grdEditionSubvention.Valeur = String.Empty, grdEditionSubvention.AllValeur, grdEditionSubvention.Valeur)
        strIdNatureSubv = IIf(grdEditionSubventionMotif.Valeur = String.Empty, grdEditionSubventionMotif.AllValeur, grdEditionSubventionMotif.Valeur)

        '--------
        strSELECT = "  SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, R.Regime_Lib, D.Division_DivCod, "
        strSELECT += " So.Source_Id, So.Source_Lib, S.Subvention_Id, S.Subvention_Lib, SM.SubventionMotif_Id, SM.SubventionMotif_Lib, "
        ' COALESCE makes null amounts count as 0 in the sum, so a group mixing null and real
        ' amounts still yields a number.
        strSELECT += " SUM(COALESCE(SA.SubventionAttrib_Mnt,0)) AS SubventionAttrib_Mnt, "
        ' A boolean that is true when the group's summed rate is non-zero. It marks the groups
        ' whose amount is completed in the loop further down.
        strSELECT += " ((SUM(COALESCE(SA.SubventionAttrib_Taux,0)))<>0) AS CreanceAvecSubvATaux "
        strSELECT += " FROM ELRETRA_SubventionAttrib AS SA "
        strSELECT += " INNER JOIN ELRETRA_Subvention AS S ON S.Subvention_Id = SA.Subvention_Id "
        strSELECT += " INNER JOIN ELRETRA_Source AS So ON So.Source_Id = S.Source_Id "
        strSELECT += " INNER JOIN ELRETRA_SubventionMotif AS SM ON SM.SubventionMotif_Id = SA.SubventionMotif_Id "
        strSELECT += " INNER JOIN ELRETRA_Creance AS C ON C.Creance_Id = SA.Creance_Id "
        strSELECT += " INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id "
        strSELECT += " INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id "
        strSELECT += " INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id "
        ' The period id is concatenated straight into the SQL. A period must therefore be selected
        ' before this runs.
        strSELECT += " WHERE C.Periode_Id = " & cboEditionBourSubvRapPeriode.Value
        ' Boolean.ToString yields "True" or "False", so the "NonDeductibles" option selects
        ' separately paid attributions and any other option selects the rest.
        strSELECT += "   AND SA.SubventionAttrib_Paiement_Separe = " & ((optEditionSubvention.Value = "NonDeductibles").ToString)
        ' A positive establishment restricts to that one. Otherwise the query covers every
        ' establishment returned by Autorisation.GetListEtab.
        If Not cboEditionBourSubvRapEtab.Value Is Nothing AndAlso cboEditionBourSubvRapEtab.Value > 0 Then
            strSELECT += " AND C.Etab_Id = " & cboEditionBourSubvRapEtab.Value
        Else
            strSELECT += " AND C.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        If filterEditionSubventionsAttribuees.Checked Then
            ' WhereValue is appended as-is after the previous condition, so it has to begin with
            ' its own AND.
            strSELECT += filterEditionSubventionsAttribuees.WhereValue
        End If
        strSELECT += " AND So.Source_Id IN (" & strIdSource & ") "
        strSELECT += " AND S.Subvention_Id IN (" & strIdSubv & ") "
        strSELECT += " AND SM.SubventionMotif_Id IN (" & strIdNatureSubv & ") "
        ' Grouping is per host and per source, subsidy and motif, so one host can appear on
        ' several rows.
        strSELECT += " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, R.Regime_Lib, D.Division_DivCod, "
        strSELECT += " So.Source_Id, So.Source_Lib, S.Subvention_Id, S.Subvention_Lib, SM.SubventionMotif_Id, SM.SubventionMotif_Lib, D.Division_Divcod "
        ' Groups are kept when either the amount or the rate sum is non-zero. Rate-only groups
        ' with an amount of 0 therefore survive to be filled in by the loop.
        strSELECT += " HAVING((SUM(SA.SubventionAttrib_Mnt) <> 0) Or (SUM(SA.SubventionAttrib_Taux) <> 0))"
        If triEditionSubventionsAttribuees.Ordre = OrdreTri.Decroissant Then Ordre = "DESC"
        ' Sorting by division uses the chosen direction. Any other sort value orders by last name,
        ' then first name, in that direction.
        If triEditionSubventionsAttribuees.DataValue = Tri.Division Then
            strSELECT += " ORDER BY D.Division_Divcod " & Ordre
        Else
            strSELECT += " ORDER BY TSF_Hote.Hote_EleNom " & Ordre & ", TSF_Hote.Hote_ElePre " & Ordre
        End If
        ' On failure the database error is shown and no dataset is returned, so the edition stops
        ' here.
        If Not Variables.BDD.ExecuteSelect(strSELECT, "SubventionsAttribuees", dtsResult) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If TraitementAnnule Then Return Nothing


        ' The totals query repeats the detail filters exactly but groups by subsidy only. Any
        ' change to the WHERE clause of one query must be made to the other, or the totals will
        ' not match the detail rows.
        strSELECT = "  SELECT S.Subvention_Id, S.Subvention_Lib, "
        strSELECT += " SUM(COALESCE(SA.SubventionAttrib_Mnt,0)) AS SubventionAttrib_Mnt, "
        strSELECT += " ((SUM(COALESCE(SA.SubventionAttrib_Taux,0)))<>0) AS CreanceAvecSubvATaux "
        strSELECT += " FROM ELRETRA_SubventionAttrib AS SA "
        strSELECT += " INNER JOIN ELRETRA_Subvention AS S ON S.Subvention_Id = SA.Subvention_Id "
        strSELECT += " INNER JOIN ELRETRA_Source AS So ON So.Source_Id = S.Source_Id "
        strSELECT += " INNER JOIN ELRETRA_SubventionMotif AS SM ON SM.SubventionMotif_Id = SA.SubventionMotif_Id "
        strSELECT += " INNER JOIN ELRETRA_Creance AS C ON C.Creance_Id = SA.Creance_Id "
        strSELECT += " INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id "
        strSELECT += " INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id "
        strSELECT += " INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id "
        strSELECT += " WHERE C.Periode_Id = " & cboEditionBourSubvRapPeriode.Value
        strSELECT += "   AND SA.SubventionAttrib_Paiement_Separe = " & ((optEditionSubvention.Value = "NonDeductibles").ToString)
        If Not cboEditionBourSubvRapEtab.Value Is Nothing AndAlso cboEditionBourSubvRapEtab.Value > 0 Then
            strSELECT += " AND C.Etab_Id = " & cboEditionBourSubvRapEtab.Value
        Else
            strSELECT += " AND C.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        If filterEditionSubventionsAttribuees.Checked Then
            strSELECT += filterEditionSubventionsAttribuees.WhereValue
        End If
        strSELECT += " AND So.Source_Id IN (" & strIdSource & ") "
        strSELECT += " AND S.Subvention_Id IN (" & strIdSubv & ") "
        strSELECT += " AND SM.SubventionMotif_Id IN (" & strIdNatureSubv & ") "
        strSELECT += " GROUP BY S.Subvention_Id, S.Subvention_Lib "
        strSELECT += " HAVING((SUM(SA.SubventionAttrib_Mnt) <> 0) Or (SUM(SA.SubventionAttrib_Taux) <> 0))"
        strSELECT += " ORDER BY S.Subvention_Lib "
        If Not Variables.BDD.ExecuteSelect(strSELECT, "TotalSubventionsAttribuees", dtsResult) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If TraitementAnnule Then Return Nothing

        '--- 05/11/2012 : Mise à jour des montant de subventions aux taux dans les deux tables ---
        Dim drwToupdate As DataRow
        '---------------------------
        lngSubvIdTaux = 0
        lngSubvIdTauxA = 0
        lngSubvIdTauxB = 0
        lngSubvIdTauxC = 0
        lngSubvIdTauxD = 0
        '--- Calcul des montants de subvention taux pour chaque créance trouvé au-dessus ---
        For Each drwToupdate In dtsResult.Tables.Item("SubventionsAttribuees").Rows
            ' Rows without a rate component are left as the query returned them.
            If drwToupdate.Item("CreanceAvecSubvATaux") = True Then
                '--- Récupération des informations pour les montants de subventions aux taux pour chaque créance ---
                Creance = New CreanceHisto(drwToupdate.Item("Hote_Id"), cboEditionBourSubvRapPeriode.Value, False)
                'Infos sur l'id de la subvention taux
                RecupererIdSubventionTaux(Creance.Creance_Id, lngSubvIdTaux, lngSubvIdTauxA, lngSubvIdTauxB, lngSubvIdTauxC, lngSubvIdTauxD)
                '--- Mise à jour de la table ELRETRA_SubventionAttrib ---
                If Creance.mntSubvTauxZ > 0 Then
                    ' An amount is added only when its rate subsidy id equals this row's subsidy.
                    ' For example, with Subvention_Id 7, lngSubvIdTauxA = 7 and mntSubvTauxA =
                    ' 150, the row's amount rises from 0 to 150 and the total row for subsidy 7
                    ' also rises by 150.
                    If lngSubvIdTaux = drwToupdate.Item("Subvention_Id") Then
                        drwToupdate("SubventionAttrib_Mnt") += Creance.mntSubvTauxZ
                        ' Select(...)(0) takes the first total row for that subsidy and expects
                        ' such a row to exist in the totals table.
                        dtsResult.Tables.Item("TotalSubventionsAttribuees").Select("Subvention_Id = " & lngSubvIdTaux)(0)("SubventionAttrib_Mnt") += Creance.mntSubvTauxZ
                    End If
                End If
                If Creance.mntSubvTauxA > 0 Then
                    If lngSubvIdTauxA = drwToupdate.Item("Subvention_Id") Then
                        drwToupdate("SubventionAttrib_Mnt") += Creance.mntSubvTauxA
                        dtsResult.Tables.Item("TotalSubventionsAttribuees").Select("Subvention_Id = " & lngSubvIdTauxA)(0)("SubventionAttrib_Mnt") += Creance.mntSubvTauxA
                    End If
                End If
                If Creance.mntSubvTauxB > 0 Then
                    If lngSubvIdTauxB = drwToupdate.Item("Subvention_Id") Then
                        drwToupdate("SubventionAttrib_Mnt") += Creance.mntSubvTauxB
                        dtsResult.Tables.Item("TotalSubventionsAttribuees").Select("Subvention_Id = " & lngSubvIdTauxB)(0)("SubventionAttrib_Mnt") += Creance.mntSubvTauxB
                    End If
                End If
                If Creance.mntSubvTauxC > 0 Then
                    If lngSubvIdTauxC = drwToupdate.Item("Subvention_Id") Then
                        drwToupdate("SubventionAttrib_Mnt") += Creance.mntSubvTauxC
                        dtsResult.Tables.Item("TotalSubventionsAttribuees").Select("Subvention_Id = " & lngSubvIdTauxC)(0)("SubventionAttrib_Mnt") += Creance.mntSubvTauxC
                    End If
                End If
                If Creance.mntSubvTauxD > 0 Then
                    If lngSubvIdTauxD = drwToupdate.Item("Subvention_Id") Then
                        drwToupdate("SubventionAttrib_Mnt") += Creance.mntSubvTauxD
                        dtsResult.Tables.Item("TotalSubventionsAttribuees").Select("Subvention_Id = " & lngSubvIdTauxD)(0)("SubventionAttrib_Mnt") += Creance.mntSubvTauxD
                    End If
                End If
            End If
            If TraitementAnnule Then Return Nothing
            ' Each row advances the bar by an equal share. With 4 rows, dProgress goes 25, 50, 75,
            ' 100.
            dProgress += 100 / dtsResult.Tables.Item("SubventionsAttribuees").Rows.Count
            Variables.fMain.ProgressBar.Position = dProgress
            Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
        Next drwToupdate
        ' The title always gains a deductible or non-deductible line, matching the Paiement_Separe
        ' filter used in both queries.
        If optEditionSubvention.Value = "Deductibles" Then
            sTitreEdition = sTitreEdition & vbNewLine & "DEDUCTIBLES"
        Else
            sTitreEdition = sTitreEdition & vbNewLine & "NON DEDUCTIBLES"
        End If
        ' A "partial" line is added only when something is selected and that selection differs
        ' from the full list.
        If grdEditionSource.Valeur <> grdEditionSource.AllValeur AndAlso grdEditionSource.Valeur.Length > 0 Then
            sTitreEdition = sTitreEdition & vbNewLine & "SUR UNE PARTIE DES SOURCES D'AIDE"
        End If
        If grdEditionSubvention.Valeur <> grdEditionSubvention.AllValeur AndAlso grdEditionSubvention.Valeur.Length > 0 Then
            sTitreEdition = sTitreEdition & vbNewLine & "SUR UNE PARTIE DES AIDES"
        End If
        If grdEditionSubventionMotif.Valeur <> grdEditionSubventionMotif.AllValeur AndAlso grdEditionSubventionMotif.Valeur.Length > 0 Then
            sTitreEdition = sTitreEdition & vbNewLine & "SUR UNE PARTIE DES MOTIFS D'AIDE"
        End If
        '--------
        Return dtsResult
    End Function

#End Region

#End Region

#Region "Statistiques des Bourses/Subventions"

    ''' <summary>
    ''' Joins the statistics queries for separate and grouped payment into a single UNION ALL
    ''' ordered by payment mode, statistic type and label. It then raises the Montant of
    ''' grouped-payment rows of type 2 and type 4 with totals fetched per row, and for type 2 also
    ''' recomputes Prorata.
    ''' </summary>
    Private Function Edition_StatistiquesBoursesSubventions(ByRef sTitreEdition As String) As System.Data.DataSet

        Dim strRequete As String = String.Empty
        Dim dtsResult As New DataSet

        Dim strIdSource As String = String.Empty

        dProgress = 0

        '------
        'Boursiers par part : Boursiers traité par paiement séparé et par paiement groupé
        strRequete += StatistiquesBoursesSubventionsParPaiementSepare(True)
        If TraitementAnnule Then Return Nothing

        ' UNION ALL is inserted only when the first query is non-empty, so an empty first part
        ' leaves the second query standing alone.
        If strRequete.Length > 0 Then
            strRequete += " UNION ALL "
        End If
        strRequete += StatistiquesBoursesSubventionsParPaiementSepare(False)
        If TraitementAnnule Then Return Nothing

        ' The ORDER BY applies to the whole union. Its columns must exist in both generated
        ' queries.
        strRequete += " ORDER BY Paiement_Separe, Type_Statistique, Lib "

        If Not Variables.BDD.ExecuteSelect(strRequete, "StatistiquesBoursesSubventions", dtsResult) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If TraitementAnnule Then Return Nothing
        '-------------------------------
        '26/07/2013: boursiers et RP
        '------------------------------
        For Each drwToupdate As DataRow In dtsResult.Tables(0).Rows
            ' Type 2 rows on grouped payment receive the total rate subsidy amount for their Id.
            If (drwToupdate.Item("Type_Statistique") = 2 AndAlso drwToupdate.Item("Paiement_Separe") = False) Then 'boursier taux
                ' When no establishment is selected, 0 is passed as the establishment. A return of
                ' -1 aborts the whole edition with Nothing.
                Dim lngMntSubvTaux As Integer = GetTotalMontantSubventionTaux(cboEditionBourSubvRapPeriode.Value, IIf(cboEditionBourSubvRapEtab.Value Is Nothing, 0, cboEditionBourSubvRapEtab.Value), drwToupdate.Item("Id"))
                If lngMntSubvTaux = -1 Then Return Nothing
                If lngMntSubvTaux > 0 Then
                    ' The integer total goes through AmountToDecimal before being added to the
                    ' decimal Montant.
                    drwToupdate("Montant") += Conversion.Convert.AmountToDecimal(lngMntSubvTaux)
                    If Not IsDBNull(drwToupdate.Item("SubventionPeriode_Mnt_Defo_Pour_Prorata")) AndAlso drwToupdate.Item("SubventionPeriode_Mnt_Defo_Pour_Prorata") > 0 Then
                        ' Prorata is recomputed from the raised Montant. It is skipped when the
                        ' default amount is null or not positive, which avoids dividing by zero.
                        ' For example, a Montant of 300 against a converted default of 600 gives
                        ' 0.5.
                        drwToupdate("Prorata") = drwToupdate.Item("Montant") / Conversion.Convert.AmountToDecimal(drwToupdate.Item("SubventionPeriode_Mnt_Defo_Pour_Prorata"))
                    End If
                End If
            End If
            ' Type 4 rows on grouped payment receive the RP total in the same way, but their
            ' Prorata is not touched.
            If (drwToupdate.Item("Type_Statistique") = 4 AndAlso drwToupdate.Item("Paiement_Separe") = False) Then 'remises de peine
                Dim lngMntRP As Integer = GetTotalMontantRP(cboEditionBourSubvRapPeriode.Value, IIf(cboEditionBourSubvRapEtab.Value Is Nothing, 0, cboEditionBourSubvRapEtab.Value), drwToupdate.Item("Id"))
                If lngMntRP = -1 Then Return Nothing
                If lngMntRP > 0 Then
                    drwToupdate("Montant") += Conversion.Convert.AmountToDecimal(lngMntRP)
                End If
            End If
            If TraitementAnnule Then Return Nothing
            ' The step size is recomputed from the row count on each pass, and it is only reached
            ' when at least one row exists.
            dProgress += 100 / dtsResult.Tables(0).Rows.Count
            Variables.fMain.ProgressBar.Position = dProgress
            Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
        Next
        '--------
        If grdEditionBoursePart.Valeur.Length > 0 AndAlso grdEditionBoursePart.Valeur <> grdEditionBoursePart.AllValeur Then
            sTitreEdition = sTitreEdition & vbNewLine & "SUR UNE PARTIE DES BOURSES DE TYPE PART"
        End If
        If grdEditionBourseTaux.Valeur.Length > 0 AndAlso grdEditionBourseTaux.Valeur <> grdEditionBourseTaux.AllValeur Then
            sTitreEdition = sTitreEdition & vbNewLine & "SUR UNE PARTIE DES BOURSES DE TYPE TAUX"
        End If
        If grdEditionSubvention.Valeur.Length > 0 AndAlso grdEditionSubvention.Valeur <> grdEditionSubvention.AllValeur Then
            sTitreEdition = sTitreEdition & vbNewLine & "SUR UNE PARTIE DES AIDES"
        End If
        '--------
        Return dtsResult

    End Function
#End Region

End Class
