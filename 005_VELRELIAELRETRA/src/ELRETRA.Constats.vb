' Builds the data for constat editions. AjouterBordereauRappel sums a creance's recall amounts and
' inserts recall rows into an edition DataSet just after the creance's row.
' EditionStatistiquesConstat computes per-forfait and per-stat-category figures for a period and
' establishment scope. GetConstatNumDepuisCboDuplicata maps the duplicate-slip combo selection to
' a constat number. Each function builds SQL by concatenating values, runs it through
' BDD.ExecuteSelect, and on failure shows BDD.ErrorMessage and returns -1 or Nothing. Amounts are
' stored in hundredths and divided by 100 in SQL.
Imports VELRELIA.Global

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region " Ajouter Bordereau du rappel "

    ''' <summary>
    ''' Inserts zero, one or two recall rows into dsEdition.Tables(0) right after index i and
    ''' returns how many it inserted, or -1 if the query fails. The count lets a caller walking the
    ''' table by index step past the new rows.
    ''' </summary>
    Private Function AjouterBordereauRappel(ByRef drCreance As DataRow, ByRef dsEdition As DataSet, ByVal i As Integer, ByVal Constat_Num As Integer) As Integer

        ' Counts inserted rows and also offsets the position of the second insert.
        Dim nbLigneTraitees As Integer = 0
        Dim sqlSelect As String
        Dim blnLigneSaisie As Boolean
        Dim blnLigneForfaitsaisie As Boolean
        Dim drRow As DataRow
        Dim dsRappel As DataSet

        dsRappel = Nothing

        ' Sommation des rappels
        sqlSelect = "  SELECT SUM(Rappel_RO)         AS Rappel_RO,"
        ' The outer SUMs collapse the inner per-family, per-constat groups into a single row of
        ' totals.
        sqlSelect += "        SUM(Rappel_RP)         AS Rappel_RP,"
        sqlSelect += "        SUM(Rappel_Bourse)     AS Rappel_Bourse,"
        sqlSelect += "        SUM(Rappel_Subvention) AS Rappel_Subvention,"
        sqlSelect += "        SUM(Rappel_Forfait)    AS Rappel_Forfait,"
        sqlSelect += "        Group_Concat(Subvention_Lib_Court) AS Subvention_Lib_Court"
        sqlSelect += " FROM "
        sqlSelect += " ( "
        sqlSelect += " SELECT Rappel_Famille, Rappel_Constat,"
        ' Each family code feeds its own column, and family 1 is negated. A stored family-1 amount
        ' of 2500 becomes -25.00 in Rappel_RO, while the same amount in family 2 gives 25.00 in
        ' Rappel_RP.
        sqlSelect += "   FLOAT8(Sum(CASE Rappel_Famille = " & 1 & "       WHEN TRUE THEN -Rappel_Mnt_Rappel WHEN FALSE THEN 0 END))/100 AS Rappel_RO,"
        sqlSelect += "   FLOAT8(Sum(CASE Rappel_Famille = " & 2 & "    WHEN TRUE THEN Rappel_Mnt_Rappel  WHEN FALSE THEN 0 END))/100 AS Rappel_RP,"
        sqlSelect += "   FLOAT8(Sum(CASE Rappel_Famille = " & 4 & "            WHEN TRUE THEN Rappel_Mnt_Rappel  WHEN FALSE THEN 0 END))/100 AS Rappel_Bourse,"
        sqlSelect += "   FLOAT8(Sum(CASE Rappel_Famille = " & 5 & "        WHEN TRUE THEN Rappel_Mnt_Rappel  WHEN FALSE THEN 0 END))/100 AS Rappel_Subvention,"
        sqlSelect += "   FLOAT8(Sum(CASE Rappel_Famille = " & 6 & "           WHEN TRUE THEN Rappel_Mnt_Rappel  WHEN FALSE THEN 0 END))/100 AS Rappel_Forfait,"
        ' Only family 5 rows contribute their short subvention label; rows of other families
        ' contribute an empty string.
        sqlSelect += "   Group_Concat(DISTINCT CASE Rappel_Famille = " & 5 & " WHEN TRUE THEN Subvention_Lib_Court WHEN FALSE THEN '' END) AS Subvention_Lib_Court"
        sqlSelect += " FROM ELRETRA_Rappel"
        ' LEFT JOIN keeps recalls that have no Subvention_Id, which are all recalls outside family
        ' 5.
        sqlSelect += "   LEFT JOIN ELRETRA_Subvention ON ELRETRA_Rappel.Subvention_Id = ELRETRA_Subvention.Subvention_Id"
        sqlSelect += " WHERE Creance_Id = " & drCreance("Creance_Id")
        sqlSelect += "   AND Rappel_Paiement_Separe = False"              ' Rappel sans BEF
        ' Dernier constat
        sqlSelect += "   AND COALESCE(Rappel_Constat,9999) = (SELECT MAX(COALESCE(R.Rappel_Constat,9999)) "
        ' COALESCE maps a null constat to 9999 on both sides of the comparison, so a recall with
        ' no constat outranks any numbered one as the latest of its family.
        sqlSelect += "                                              FROM ELRETRA_Rappel AS R "
        sqlSelect += "                                              WHERE R.Creance_Id = ELRETRA_Rappel.Creance_Id "
        sqlSelect += "                                                AND R.Rappel_Famille = ELRETRA_Rappel.Rappel_Famille "
        ' For subventions the latest constat is found per subvention, so two subventions on one
        ' creance can each keep a different latest constat.
        sqlSelect += "                                                AND (R.Rappel_Famille <> " & 5
        sqlSelect += "                                                     OR "
        sqlSelect += "                                                     (R.Rappel_Famille = " & 5 & " AND R.Subvention_Id = ELRETRA_Subvention.Subvention_Id) "
        sqlSelect += "                                                    ) "
        ' Constat_Num is an Integer, so Nothing compares as 0 and 0 means no cap. Any other value
        ' limits the maximum to constats at or below it. Null constats in R fail the <= test and
        ' drop out of that maximum.
        If Not Constat_Num = Nothing Then
            sqlSelect += "                 AND R.Rappel_Constat <= " & Constat_Num
        End If
        sqlSelect += "                                              ) "
        ' Only positive stored amounts count, which is why the RO column always comes out zero or
        ' negative.
        sqlSelect += "   AND Rappel_Mnt_Rappel > 0 "
        ' Grouping by constat keeps one row per family and constat before the outer sum adds them
        ' up.
        sqlSelect += " GROUP BY ELRETRA_Rappel.Creance_Id, Rappel_Famille, Rappel_Constat"
        sqlSelect += " ) AS MaTable "

        ' Returning -1 lets the caller distinguish a failed query from a creance with nothing to
        ' add.
        If Not BDD.ExecuteSelect(sqlSelect, "Rappel", dsRappel) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' An aggregate with no GROUP BY returns one row even when nothing matches, with null sums.
        ' The empty case is therefore mostly handled by the IsDBNull tests below, which insert
        ' nothing and return 0.
        If dsRappel.Tables(0).Rows.Count = 0 Then Return 0

        ' Mise à jour de la première ligne
        drRow = dsEdition.Tables(0).NewRow
        ' Identifying columns are copied from the creance so the recall row sorts and groups with
        ' it. Ligne_Rappel marks it as a recall row.
        drRow("Hote_Id") = drCreance("Hote_Id")
        drRow("Creance_Id") = drCreance("Creance_Id")
        drRow("Hote_Elenom") = drCreance("Hote_Elenom")
        drRow("Hote_Elepre") = drCreance("Hote_Elepre")
        drRow("Division_Divcod") = drCreance("Division_Divcod")
        drRow("Regime_Lib") = drCreance("Regime_Lib")
        drRow("Categorie_Id") = drCreance("Categorie_Id")
        drRow("EtabInfos_Num_Etab") = drCreance("EtabInfos_Num_Etab")
        drRow("SousCreance_Num") = drCreance("SousCreance_Num")
        drRow("Ligne_Rappel") = True
        ' blnLigneSaisie tells whether the row being built holds any amount. blnLigneForfaitsaisie
        ' tells whether its forfait columns are already taken.
        blnLigneSaisie = False            ' Les lignes sont saisies
        blnLigneForfaitsaisie = False             ' La ligne Forfait est saisie

        ' Rappel de forfait
        If Not IsDBNull(dsRappel.Tables(0).Rows(0).Item("Rappel_Forfait")) AndAlso dsRappel.Tables(0).Rows(0).Item("Rappel_Forfait") > 0 Then

            blnLigneSaisie = True              ' Au moins une ligne est saisie
            blnLigneForfaitsaisie = True             ' La ligne Forfait est saisie

            ' The forfait recall uses the Code_Forfait and Mnt_Forfait columns, which the RO
            ' recall also needs.
            drRow("Code_Forfait") = "Rap. Forfait"
            drRow("Mnt_Forfait") = dsRappel.Tables(0).Rows(0).Item("Rappel_Forfait")

        End If

        ' Rappel de bourse
        If Not IsDBNull(dsRappel.Tables(0).Rows(0).Item("Rappel_Bourse")) AndAlso dsRappel.Tables(0).Rows(0).Item("Rappel_Bourse") > 0 Then
            blnLigneSaisie = True              ' Au moins une ligne est saisie

            ' Bourse, subvention and RP each have their own columns, so they share the first row
            ' with the forfait recall.
            drRow("Bourse_Lib_Court") = "Rap."
            drRow("Mnt_Bourse_Eleve") = dsRappel.Tables(0).Rows(0).Item("Rappel_Bourse")
        End If

        ' Rappel de Subvention
        If Not IsDBNull(dsRappel.Tables(0).Rows(0).Item("Rappel_Subvention")) AndAlso dsRappel.Tables(0).Rows(0).Item("Rappel_Subvention") > 0 Then
            blnLigneSaisie = True              ' Au moins une ligne est saisie

            ' The label wraps the concatenated subvention short labels in parentheses after
            ' "Rap.".
            drRow("Subvention_Lib_Court_Apres") = "Rap. (" & dsRappel.Tables(0).Rows(0).Item("Subvention_Lib_Court") & ")"
            drRow("SubventionAttrib_Mnt_Apres") = dsRappel.Tables(0).Rows(0).Item("Rappel_Subvention")

        End If

        ' Rappel de RP
        If Not IsDBNull(dsRappel.Tables(0).Rows(0).Item("Rappel_RP")) AndAlso dsRappel.Tables(0).Rows(0).Item("Rappel_RP") > 0 Then
            blnLigneSaisie = True              ' Au moins une ligne est saisie

            drRow("Taux_RP") = "Rap."
            drRow("Mnt_RP") = dsRappel.Tables(0).Rows(0).Item("Rappel_RP")

        End If

        ' Si la ligne de forfait est pleine, on doit compléter la ligne suivante
        If blnLigneForfaitsaisie = True Then
            ' When the forfait recall holds the forfait columns, the first row is inserted now and
            ' a fresh row is started for RO. blnLigneSaisie is always True at this point, since
            ' the forfait branch set it.
            If blnLigneSaisie = True Then
                dsEdition.Tables(0).Rows.InsertAt(drRow, i + 1)
                nbLigneTraitees += 1
            End If

            ' Resetting the flag means the second row is inserted only if an RO amount follows.
            blnLigneSaisie = False
            drRow = dsEdition.Tables(0).NewRow

            drRow("Hote_Id") = drCreance("Hote_Id")
            drRow("Creance_Id") = drCreance("Creance_Id")
            drRow("Hote_Elenom") = drCreance("Hote_Elenom")
            drRow("Hote_Elepre") = drCreance("Hote_Elepre")
            drRow("Division_Divcod") = drCreance("Division_Divcod")
            drRow("Regime_Lib") = drCreance("Regime_Lib")
            drRow("Categorie_Id") = drCreance("Categorie_Id")
            drRow("EtabInfos_Num_Etab") = drCreance("EtabInfos_Num_Etab")
            drRow("SousCreance_Num") = drCreance("SousCreance_Num")
            drRow("Ligne_Rappel") = True

        End If

        ' Rappel de RO
        If Not IsDBNull(dsRappel.Tables(0).Rows(0).Item("Rappel_RO")) AndAlso dsRappel.Tables(0).Rows(0).Item("Rappel_RO") <> 0 Then   ' RO est forcément négatif dans le tableau
            blnLigneSaisie = True              ' Au moins une ligne est saisie
            ' RO is tested with <> 0 rather than > 0 because the query negated it. Ligne_RO marks
            ' the row that carries it.
            drRow("Ligne_RO") = True
            drRow("Code_Forfait") = "Rap. RO"
            drRow("Mnt_Forfait") = dsRappel.Tables(0).Rows(0).Item("Rappel_RO")

        End If

        If blnLigneSaisie = True Then
            ' The offset places this row after the one already inserted. For example, with i = 10,
            ' forfait 30.00 and RO -25.00, the forfait row lands at 11 and the RO row at 12. With
            ' no forfait recall, a single row lands at 11.
            dsEdition.Tables(0).Rows.InsertAt(drRow, i + 1 + nbLigneTraitees)
            nbLigneTraitees += 1
        End If

        Return nbLigneTraitees

    End Function

#End Region

#Region " Edition des Statistiques Constat "

    ''' <summary>
    ''' Returns a DataSet holding StatistiquesConstat, with rows per régime, category, forfait,
    ''' barème and stat category, and TotauxStatistiquesConstat, with totals per stat category. It
    ''' returns Nothing on query error, on cancellation, or when the period has no stat rates.
    ''' </summary>
    Private Function EditionStatistiquesConstat() As DataSet

        Dim sqlSelect As String = String.Empty
        Dim sqlSelectDetail As String = String.Empty
        Dim dsStatistiquesConstat As New DataSet
        Dim valeur As String = String.Empty

        ' Récupération des taux statistique
        sqlSelect = "  SELECT COUNT(ELRETRA_StatELRETRAForfait.Forfait_Id) "
        ' This first query only counts the stat-rate links of the period's forfaits within the
        ' selected scope.
        sqlSelect += " FROM ELRETRA_StatELRETRAForfait "
        sqlSelect += "   INNER JOIN ELRETRA_Forfait ON ELRETRA_Forfait.Forfait_Id = ELRETRA_StatELRETRAForfait.Forfait_Id "
        sqlSelect += " WHERE ELRETRA_Forfait.Periode_Id = " & Me.cboEditionConstatPeriode.Value
        ' Scope is the single selected establishment when it is non-zero; otherwise it is every
        ' establishment returned by Autorisation.GetListEtab.
        If Not Me.cboEditionConstatEtab.Value Is Nothing AndAlso Me.cboEditionConstatEtab.Value <> 0 Then
            sqlSelect += " AND ELRETRA_Forfait.Etab_Id = " & Me.cboEditionConstatEtab.Value
        Else
            sqlSelect += " AND ELRETRA_Forfait.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If

        If Not BDD.ExecuteSelect(sqlSelect, "StatELRETRAForfait", dsStatistiquesConstat) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If Me.TraitementAnnule = True Then Return Nothing

        ' With no links, the main query's inner join to the stat rates would yield no rows, so the
        ' user is warned and processing stops.
        If dsStatistiquesConstat.Tables("StatELRETRAForfait").Rows(0).Item(0) = 0 Then
            msgBox.Show("Veuillez configurer les Taux de statistiques sur cette période", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Nothing
        End If

        ' A fresh DataSet drops the count table, so only the report tables are returned.
        dsStatistiquesConstat = New DataSet

        ' Each inner row is matched to every stat rate linked to its base forfait, so one
        ' forfait's amounts appear once per stat category.
        sqlSelect = "  SELECT GROUP_CONCAT(DISTINCT MaTable.EtabInfos_Num_Etab) AS EtabInfos_Num_Etab, "
        sqlSelect += "   MaTable.Regime_Lib, "
        sqlSelect += "   MaTable.Categorie_Id,"
        sqlSelect += "   MaTable.Forfait_Id,"
        sqlSelect += "   MaTable.Bareme_Id,"
        sqlSelect += "   MaTable.Bareme_Lib,"
        sqlSelect += "   SUM(MaTable.Nb_Eleves) AS Nb_Eleves,"
        sqlSelect += "   SUM(MaTable.Prorata) AS Prorata,"
        sqlSelect += "   SUM(MaTable.TotalForfait)::float8 / 100 AS TotalForfait,"
        sqlSelect += "   SUM(MaTable.TotalRO)::float8 / 100 AS TotalRO,"
        sqlSelect += "   SUM(MaTable.TotalReversementSolidaire)::float8 / 100 AS TotalReversementSolidaire,"
        ' Net costs are forfait minus RO minus solidarity reversement, still in hundredths until
        ' the /100.
        sqlSelect += "   SUM(MaTable.TotalForfait - MaTable.TotalRO - MaTable.TotalReversementSolidaire)::float8 / 100 AS TotalFraisNets,"
        sqlSelect += "   ELRETRA_StatELRETRAForfait.StatELRETRA_Id,"
        sqlSelect += "   ELRETRA_StatELRETRA.StatELRETRA_Lib || ' (' || To_Char(ELRETRA_StatELRETRAForfait.StatELRETRAForfait_Taux::float8/100,'FM990D00') || ' %)' AS StatELRETRA_Lib,"
        ' StatELRETRAForfait_Taux is in hundredths of a percent, hence /10000, rounded to whole
        ' hundredths before /100. Example: nets 150000 and rate 1250 (12.50 %) give
        ' 150000*1250/10000 = 18750, shown as 187.50.
        sqlSelect += "   ((SUM(MaTable.TotalForfait - MaTable.TotalRO - MaTable.TotalReversementSolidaire) * ELRETRA_StatELRETRAForfait.StatELRETRAForfait_Taux)::float8/10000)::int::float8 / 100 AS TotalFraisStatELRETRA"
        sqlSelect += " FROM "
        sqlSelect += " ( "
        ' The first UNION branch yields one row per sub-creance version kept by the join condition
        ' below.
        sqlSelect += "   SELECT TSF_EtabInfos.EtabInfos_Num_Etab, ELRETRA_SousCreance.Creance_Id, SousCreance_Num, TSF_Regime.Regime_Lib, ELRETRA_Forfait.Categorie_Id, ELRETRA_Forfait.Forfait_Id,"
        sqlSelect += "          ELRETRA_Forfait.Bareme_Id, TSC_Bareme.Bareme_Lib, ForfaitSansBareme.Forfait_Id AS ForfaitSansBareme_Id, "
        ' Nb_Eleves is 1 only for the lowest sub-creance number of a creance whose days do not
        ' total zero, so each student counts once. Sub-creances 1 and 2 with 10 and 5 days give 1
        ' and 0.
        sqlSelect += "   CASE SousCreance_Num = (SELECT MIN(SSC.SousCreance_Num) FROM ELRETRA_SousCreance AS SSC WHERE SSC.Creance_Id = ELRETRA_SousCreance.Creance_Id GROUP BY SSC.Creance_Id HAVING SUM(SSC.SousCreance_Nb_Jour) <> 0 )"
        sqlSelect += "     WHEN True  THEN 1::int"
        sqlSelect += "     WHEN False THEN 0::int"
        sqlSelect += "   END AS Nb_Eleves,"
        ' Prorata is the share of the forfait's days actually billed. For example, 30 of 60 days
        ' gives 0.5.
        sqlSelect += "   SousCreance_Nb_Jour::float8/ELRETRA_Forfait.Forfait_Nb_Jour::float8 AS Prorata,"
        ' The prorated forfait in hundredths is rounded by ::int. For example, 120000 * 30 / 60
        ' gives 60000, shown later as 600.00.
        sqlSelect += "   (ELRETRA_Forfait.Forfait_Mnt_Forfait * SousCreance_Nb_Jour / ELRETRA_Forfait.Forfait_Nb_Jour)::int AS TotalForfait,"
        ' Without any RO row the sum would be null, so the CASE forces 0.
        sqlSelect += " 	Case COUNT(RO_Id) = 0"
        sqlSelect += "     WHEN True  THEN 0"
        sqlSelect += "     WHEN False THEN SUM(RO_Mnt_Ro)"
        sqlSelect += "   END AS TotalRO,"
        ' Reversement covers days not taken by RO; a missing daily amount counts as 0. For
        ' example, 20 days minus 5 RO days at 300 per day gives 4500.
        sqlSelect += "   ((SousCreance_Nb_Jour - COALESCE(SUM(RO_Jour),0)) * COALESCE(ELRETRA_Forfait.Forfait_Mnt_1j_Reversement_Solidaire,0) )::int AS TotalReversementSolidaire "
        sqlSelect += " 	FROM ELRETRA_Forfait"
        ' Stat rates are linked to the barème-less forfait with the same establishment, period,
        ' category and régime. This inner join drops any forfait lacking such a counterpart.
        sqlSelect += "       INNER JOIN ELRETRA_Forfait AS ForfaitSansBareme ON (ForfaitSansBareme.Bareme_Id IS NULL AND ForfaitSansBareme.Etab_Id = ELRETRA_Forfait.Etab_Id AND ForfaitSansBareme.Periode_Id = ELRETRA_Forfait.Periode_Id AND ForfaitSansBareme.Categorie_Id = ELRETRA_Forfait.Categorie_Id AND ForfaitSansBareme.Regime_Id = ELRETRA_Forfait.Regime_Id)"
        sqlSelect += "	    INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Forfait.Etab_Id"
        sqlSelect += "	    INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        sqlSelect += "     INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = ELRETRA_Forfait.Regime_Id"
        sqlSelect += "     INNER JOIN ELRETRA_SousCreance ON"
        sqlSelect += "       ( ELRETRA_SousCreance.Forfait_Id = ELRETRA_Forfait.Forfait_Id"
        sqlSelect += "         AND ELRETRA_SousCreance.SousCreance_Nb_Jour > 0"
        ' A sub-creance with a null constat is kept as is. Otherwise only its latest-constat
        ' version is kept, and only if no null-constat version of the same number exists, so each
        ' sub-creance number is counted once.
        sqlSelect += "         AND ( ELRETRA_SousCreance.SousCreance_Constat Is Null"
        sqlSelect += "               OR"
        sqlSelect += "               ( ELRETRA_SousCreance.SousCreance_Constat = (SELECT Max(SSC.SousCreance_Constat) FROM ELRETRA_SousCreance AS SSC WHERE SSC.SousCreance_Num = ELRETRA_SousCreance.SousCreance_Num AND SSC.Creance_Id = ELRETRA_SousCreance.Creance_Id)"
        sqlSelect += "                 AND"
        sqlSelect += "                 ELRETRA_SousCreance.SousCreance_Num NOT IN (SELECT SSC.SousCreance_Num FROM ELRETRA_SousCreance AS SSC WHERE SSC.Creance_Id = ELRETRA_SousCreance.Creance_Id AND SSC.SousCreance_Constat Is Null)"
        sqlSelect += "               )"
        sqlSelect += "             )"
        sqlSelect += "       )"
        sqlSelect += "     INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SousCreance.Creance_Id"
        sqlSelect += "     INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id"
        ' Only positive RO amounts join. Several RO rows on one sub-creance are summed thanks to
        ' the GROUP BY below.
        sqlSelect += "     LEFT JOIN ELRETRA_RO ON ( ELRETRA_RO.SousCreance_Id = ELRETRA_SousCreance.SousCreance_Id AND ELRETRA_RO.RO_Mnt_Ro > 0 )"
        sqlSelect += "     LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = ELRETRA_Forfait.Bareme_Id "
        sqlSelect += " 	WHERE ELRETRA_Forfait.Periode_Id = " & Me.cboEditionConstatPeriode.Value
        If Me.filterEditionStatistiquesConstat.Checked Then
            ' Appended right after the period condition in both branches of the UNION. The filter
            ' may only refer to tables both branches join, such as ELRETRA_Creance and TSF_Hote.
            sqlSelect += Me.filterEditionStatistiquesConstat.WhereValue
        End If
        If Not Me.cboEditionConstatEtab.Value Is Nothing AndAlso Me.cboEditionConstatEtab.Value <> 0 Then
            sqlSelect += " AND ELRETRA_Forfait.Etab_Id = " & Me.cboEditionConstatEtab.Value
        Else
            sqlSelect += " AND ELRETRA_Forfait.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        ' Grouping down to SousCreance_Id and its day count keeps one row per sub-creance, while
        ' the joined RO rows are aggregated.
        sqlSelect += "   GROUP BY TSF_EtabInfos.EtabInfos_Num_Etab, ELRETRA_Forfait.Forfait_Id, ELRETRA_Forfait.Bareme_Id, TSC_Bareme.Bareme_Lib, ForfaitSansBareme.Forfait_Id, ELRETRA_Forfait.Forfait_Mnt_Forfait, ELRETRA_Forfait.Forfait_Nb_Jour, ELRETRA_Forfait.Forfait_Mnt_1j_Reversement_Solidaire, TSF_Regime.Regime_Lib, ELRETRA_Forfait.Categorie_Id,"
        sqlSelect += " 	  ELRETRA_SousCreance.Creance_Id, ELRETRA_SousCreance.SousCreance_Id, SousCreance_Constat, SousCreance_Nb_Jour, SousCreance_Num "
        ' The second branch adds one row per creance under the régime 'Rappels', carrying forfait
        ' and RO recall sums with null ids and zero counts.
        sqlSelect += " UNION ALL "
        sqlSelect += " SELECT TSF_EtabInfos.EtabInfos_Num_Etab, ELRETRA_Creance.Creance_Id, Null::int AS SousCreance_Num, 'Rappels' AS Regime_Lib, Null AS Categorie_Id, Null AS Forfait_Id, Null AS Bareme_Id, Null AS Bareme_Lib, Null AS ForfaitSansBareme_Id,"
        sqlSelect += "   0::int AS Nb_Eleves,"
        sqlSelect += "   0::float8 AS Prorata,"
        sqlSelect += "   SUM(CASE Rappel_Famille = " & 6 & " WHEN True THEN Rappel_Mnt_Rappel WHEN False THEN 0 END)::int AS TotalForfait,"
        sqlSelect += "   SUM(CASE Rappel_Famille = " & 1 & " WHEN True THEN Rappel_Mnt_Rappel WHEN False THEN 0 END)::int AS TotalRO,"
        sqlSelect += "   0::int AS TotalReversementSolidaire"
        sqlSelect += " FROM ELRETRA_Rappel"
        sqlSelect += "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_Rappel.Creance_Id"
        sqlSelect += "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id"
        sqlSelect += "	  INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Creance.Etab_Id"
        sqlSelect += "	  INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        sqlSelect += " WHERE ELRETRA_Creance.Periode_Id = " & Me.cboEditionConstatPeriode.Value
        If Me.filterEditionStatistiquesConstat.Checked Then
            sqlSelect += Me.filterEditionStatistiquesConstat.WhereValue
        End If
        If Not Me.cboEditionConstatEtab.Value Is Nothing AndAlso Me.cboEditionConstatEtab.Value <> 0 Then
            sqlSelect += " AND ELRETRA_Creance.Etab_Id = " & Me.cboEditionConstatEtab.Value
        Else
            sqlSelect += " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        sqlSelect += " GROUP BY TSF_EtabInfos.EtabInfos_Num_Etab, ELRETRA_Creance.Creance_Id"
        sqlSelect += " ) AS MaTable"
        ' Recall rows have a null ForfaitSansBareme_Id. The IS NULL branch ties them to stat links
        ' whose Forfait_Id is null.
        sqlSelect += "   INNER JOIN ELRETRA_StatELRETRAForfait ON ((ELRETRA_StatELRETRAForfait.Forfait_Id = MaTable.ForfaitSansBareme_Id) OR (ELRETRA_StatELRETRAForfait.Forfait_Id IS Null AND MaTable.ForfaitSansBareme_Id IS Null)) "
        sqlSelect += "   INNER JOIN ELRETRA_StatELRETRA ON ELRETRA_StatELRETRA.StatELRETRA_Id = ELRETRA_StatELRETRAForfait.StatELRETRA_Id"
        sqlSelect += " GROUP BY MaTable.Regime_Lib, MaTable.Categorie_Id, MaTable.Forfait_Id, MaTable.Bareme_Id, MaTable.Bareme_Lib, "
        sqlSelect += "   ELRETRA_StatELRETRA.StatELRETRA_Lib, ELRETRA_StatELRETRAForfait.Forfait_Id, ELRETRA_StatELRETRAForfait.StatELRETRA_Id, ELRETRA_StatELRETRAForfait.StatELRETRAForfait_Taux"
        sqlSelect += " ORDER BY MaTable.Regime_Lib, MaTable.Categorie_Id, MaTable.Forfait_Id, MaTable.Bareme_Lib, ELRETRA_StatELRETRA.StatELRETRA_Lib"

        If Not BDD.ExecuteSelect(sqlSelect, "StatistiquesConstat", dsStatistiquesConstat) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If Me.TraitementAnnule = True Then Return Nothing

        ' The totals query wraps the full main query as a subquery, so it sees the same filters
        ' and rates, and sums TotalFraisStatELRETRA per stat category.
        sqlSelectDetail = "  SELECT TableTotaux.StatELRETRA_Id, ELRETRA_StatELRETRA.StatELRETRA_Lib, SUM(TableTotaux.TotalFraisStatELRETRA) "
        sqlSelectDetail += " FROM ( " & sqlSelect & " ) AS TableTotaux "
        sqlSelectDetail += "   INNER JOIN ELRETRA_StatELRETRA ON ELRETRA_StatELRETRA.StatELRETRA_Id = TableTotaux.StatELRETRA_Id "
        sqlSelectDetail += " GROUP BY TableTotaux.StatELRETRA_Id, ELRETRA_StatELRETRA.StatELRETRA_Lib "
        sqlSelectDetail += " ORDER BY ELRETRA_StatELRETRA.StatELRETRA_Lib "

        ' The totals table is added to the same DataSet, beside StatistiquesConstat.
        If Not BDD.ExecuteSelect(sqlSelectDetail, "TotauxStatistiquesConstat", dsStatistiquesConstat) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If Me.TraitementAnnule = True Then Return Nothing

        Return dsStatistiquesConstat


    End Function

#End Region

    ''' <summary>
    ''' Returns the Constat_Num of the constat selected in the duplicate combo. It returns -1 when
    ''' nothing is selected, when the query fails, or when no constat matches.
    ''' </summary>
    Private Function GetConstatNumDepuisCboDuplicata() As Integer

        Dim sqlSelect As String
        Dim dsGetConstatNum As New DataSet

        If Me.cboEditionDuplicataBordereau.Value Is Nothing Then Return -1

        sqlSelect = " SELECT Constat_Num "
        sqlSelect += " FROM ELRETRA_Constat "
        sqlSelect += " WHERE Constat_Id = " & Me.cboEditionDuplicataBordereau.Value

        If Not BDD.ExecuteSelect(sqlSelect, "Constat", dsGetConstatNum) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        If dsGetConstatNum.Tables(0).Rows.Count > 0 Then Return dsGetConstatNum.Tables(0).Rows(0).Item("Constat_Num") Else Return -1

    End Function


End Class
