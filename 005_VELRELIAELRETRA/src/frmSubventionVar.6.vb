' Builds the datasets behind four reports for the selected establishment and period. Three of them
' total meals taken, flat-rate days and RO per regime and tariff band, and the fourth lists pupils
' whose flat rate does not match the days actually counted. Each function concatenates its SQL
' from the edition combo boxes, fills a new DataSet through Variables.BDD.ExecuteSelect under its
' own table name, and returns Nothing after an error box if the query fails. The three totals
' share one shape. A UNION adds one Null-total row for each tariff band defined for the period, so
' bands with no activity still appear. The outer GROUP BY then merges those rows with the real
' totals.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.Edition
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSCompta

Partial Public Class frmSubventionVar
	Inherits FormTS

	'******************************************************************************************
	' Edition de totaux de repas réellement pris par qualité de tranche (TJ, TO, TR)
	'******************************************************************************************
	Private Function EditionTotalRepasReelsPrisParQualiteTranche() As DataSet

		Dim strSQL As String
		Dim donnees As New DataSet

		' Establishments flagged with UtiliseVariableFoyer are served entirely by
		' CollectiviteValraZo.GetRepasPris, and the SQL below is never built for them. The same
		' date bounds are used: the start date, and the day after the end date as the exclusive
		' limit.
		If VELRELIA.Global.Collectivite.IsEtabConcerne(cboEtabEdition.Value, CollectiviteSpecificite.UtiliseVariableFoyer) Then
			Dim strJournalNumSerie As String = ""
			Dim strPresentielNumSerie As String = ""
			Dim bolAvecBaremes As Boolean = False

			Return CollectiviteValraZo.GetRepasPris(cboEtabEdition.Value, _
				dtTotalRepasReelsPrisParQualiteTranche.DateDebut.Date, _
				dtTotalRepasReelsPrisParQualiteTranche.DateFin.AddDays(1).Date, _
				strJournalNumSerie, _
				strPresentielNumSerie, _
				bolAvecBaremes)
		End If

		' The outer query sums the two UNION branches per regime and band. A band present only as
		' a filler row gets a Null total, not 0, because SUM ignores Null.
		strSQL =	"  SELECT Regime_Id, Regime_Lib, Bareme_Id, Bareme_Lib, Bareme_Plafond_1_Enfant, SUM(TotalRepas) AS TotalRepas"
		strSQL &=	" FROM"
		strSQL &=	" ("
		' Hosts with no creance or tariff band for the period fall into a band with Id -1 labelled
		' 'Ind.'. The 999999999 ceiling makes that band sort after the real bands in the final
		' ORDER BY. COUNT(DISTINCT) counts each journal serial once, even if the left joins repeat
		' a journal row.
		strSQL &=	"   SELECT J.Regime_Id, R.Regime_Lib, COALESCE(B.Bareme_Id, -1) AS Bareme_Id, COALESCE(B.Bareme_Lib, 'Ind.') AS Bareme_Lib, COALESCE(BP.Bareme_Plafond_1_Enfant, 999999999) AS Bareme_Plafond_1_Enfant, COUNT(DISTINCT Journal_Num_Serie) AS TotalRepas"
		strSQL &=	"   FROM TSC_Journal J"
		strSQL &=	"     INNER JOIN TSF_Hote H ON H.Hote_Id = J.Hote_Id"
		strSQL &=	"     INNER JOIN TSF_Regime R ON R.Regime_Id = J.Regime_Id"
		' This is a LEFT JOIN, so meals still count when the host has no creance for the chosen
		' period.
		strSQL &=	"     LEFT JOIN ELRETRA_Creance C ON (C.Hote_Id = H.Hote_Id AND C.Periode_Id = " & cboPeriodeEdition.Value & ")"
		strSQL &=	"     LEFT JOIN TSC_Bareme B ON B.Bareme_Id = C.Bareme_Id"
		strSQL &=	"     LEFT JOIN ELRETRA_BaremePeriode BP ON (BP.Bareme_Id = B.Bareme_Id AND BP.Periode_Id = " & cboPeriodeEdition.Value & ")"
		strSQL &=	"   WHERE H.Etab_Id = " & cboEtabEdition.Value
		strSQL &=	"     AND H.Hote_Elecom = " & CInt(TypeHote.Aucun)
		strSQL &=	"     AND J.Journal_Passage_Ok = True"
		strSQL &=	"     AND J.Journal_Acte = " & CInt(Acte.PresenceRepas)
		' The range is half-open. If the start is day D and the end is day F, rows are kept from D
		' at 00:00 up to but excluding F+1 at 00:00, so the whole of day F is included whatever
		' the action time.
		strSQL &=	"     AND J.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtTotalRepasReelsPrisParQualiteTranche.DateDebut.Date)
		strSQL &=	"     AND J.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtTotalRepasReelsPrisParQualiteTranche.DateFin.AddDays(1).Date)
		strSQL &=	"   GROUP BY J.Regime_Id, R.Regime_Lib, B.Bareme_Id, B.Bareme_Lib, BP.Bareme_Plafond_1_Enfant"
		' UNION, not UNION ALL, also drops exact duplicate rows between the branches. This second
		' branch yields one row per band defined for the period. Its regime id and label come from
		' LIMIT 1 subqueries, so every filler row is attached to a single matching regime, or to
		' Null when no journal row matches.
		strSQL &=	"   UNION"
		strSQL &=	"   SELECT (SELECT J.Regime_Id " & _
						" FROM TSC_Journal J INNER JOIN TSF_Hote H USING (Hote_Id)" & _
						"                                                      WHERE Etab_Id = " & cboEtabEdition.Value & _
						" AND Journal_Passage_Ok = True" & _
						" AND H.Hote_Elecom = " & TypeHote.Aucun & _
						" AND Journal_Acte = " & Acte.PresenceRepas & _
						" AND Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtTotalRepasReelsPrisParQualiteTranche.DateDebut.Date) & _
						" AND Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtTotalRepasReelsPrisParQualiteTranche.DateFin.AddDays(1).Date) & " LIMIT 1) AS Regime_Id, "
		strSQL &=	"          (SELECT R.Regime_Lib FROM TSC_Journal J INNER JOIN TSF_Hote H USING (Hote_Id) INNER JOIN TSF_Regime R ON R.Regime_Id = J.Regime_Id WHERE Etab_Id = " & cboEtabEdition.Value & _
						" AND Journal_Passage_Ok = True" & _
						" AND H.Hote_Elecom = " & TypeHote.Aucun & _
						" AND Journal_Acte = " & Acte.PresenceRepas & _
						" AND Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtTotalRepasReelsPrisParQualiteTranche.DateDebut.Date) & _
						" AND Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtTotalRepasReelsPrisParQualiteTranche.DateFin.AddDays(1).Date) & " LIMIT 1) AS Regime_Lib, "
		' The Null total marks these as padding rows. The band columns are not wrapped in COALESCE
		' here, because the inner join to ELRETRA_BaremePeriode guarantees they exist.
		strSQL &=	"          B.Bareme_Id, B.Bareme_Lib, BP.Bareme_Plafond_1_Enfant, Null AS TotalRepas"
		strSQL &=	"   FROM TSC_Bareme B"
		strSQL &=	"     INNER JOIN ELRETRA_BaremePeriode BP ON BP.Bareme_Id = B.Bareme_Id"
		strSQL &=	"   WHERE BP.Periode_Id = " & cboPeriodeEdition.Value
		strSQL &=	" ) AS MaTable"
		' Grouping again on all five keys merges a filler row into the real row of the same regime
		' and band, so each band appears at most once per regime.
		strSQL &=	" GROUP BY Regime_Id, Regime_Lib, Bareme_Id, Bareme_Lib, Bareme_Plafond_1_Enfant"
		strSQL &=	" ORDER BY Regime_Lib, Bareme_Plafond_1_Enfant, Bareme_Lib"

		' Callers receive Nothing on failure and must check for it before reading the table.
		If Not Variables.BDD.ExecuteSelect(strSQL, "TotalRepasReelsPrisParQualiteTranche", donnees) Then
			MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Return Nothing
		End If

		Return donnees
	End Function

	'******************************************************************************************
	' Edition de totaux de jours forfait par qualité de tranche (TJ, TO, TR)
	'******************************************************************************************
	Private Function EditionTotalJoursForfaitParQualiteTranche() As DataSet

		Dim strSQL As String
		Dim donnees As New DataSet

		strSQL =	"  SELECT Regime_Id, Regime_Lib, Bareme_Id, Bareme_Lib, Bareme_Plafond_1_Enfant, SUM(TotalJoursForfait) AS TotalJoursForfait"
		strSQL &=	" FROM"
		strSQL &=	" ("

		' Days are multiplied by the regime's meals per day, or by 1 when the regime has no entry
		' in COL_IdfRegimeEleveRegime. For example, 20 days with 2 meals per day gives 40.
		' NbRepasParJour is in the GROUP BY so each group carries a single multiplier.
		strSQL &=	"   SELECT F.Regime_Id, SC.Regime_Lib, COALESCE(B.Bareme_Id, -1) AS Bareme_Id, COALESCE(B.Bareme_Lib, 'Ind.') AS Bareme_Lib, COALESCE(BP.Bareme_Plafond_1_Enfant, 999999999) AS Bareme_Plafond_1_Enfant, COALESCE(SUM(SC.SousCreance_Nb_Jour),0) * COALESCE(IRER.NbRepasParJour, 1) AS TotalJoursForfait"
		strSQL &=	"   FROM ELRETRA_SousCreance SC"
		strSQL &=	"     INNER JOIN ELRETRA_Forfait F ON F.Forfait_Id = SC.Forfait_Id"
		strSQL &=	"     INNER JOIN ELRETRA_Creance C ON C.Creance_Id = SC.Creance_Id"
		strSQL &=	"     LEFT JOIN TSC_Bareme B ON B.Bareme_Id = C.Bareme_Id"
		' The tariff ceiling is taken for the forfait's own period, which the WHERE clause fixes
		' to the selected period.
		strSQL &=	"     LEFT JOIN ELRETRA_BaremePeriode BP ON (BP.Bareme_Id = B.Bareme_Id AND BP.Periode_Id = F.Periode_Id)"
		strSQL &=	"     LEFT JOIN COL_IdfRegimeEleveRegime IRER ON IRER.Regime_Id = F.Regime_Id"
		strSQL &=	"   WHERE F.Etab_Id = " & cboEtabEdition.Value
		strSQL &=	"     AND F.Periode_Id = " & cboPeriodeEdition.Value
		strSQL &=	"   GROUP BY F.Regime_Id, SC.Regime_Lib, B.Bareme_Id, B.Bareme_Lib, BP.Bareme_Plafond_1_Enfant, IRER.NbRepasParJour"
		strSQL &=	"   UNION"
		' Filler rows borrow the regime of one arbitrary sub-creance of the establishment and
		' period. They get Null regime values if there is none.
		strSQL &=	"   SELECT (SELECT Regime_Id " & " FROM ELRETRA_SousCreance INNER JOIN ELRETRA_Forfait USING (Forfait_Id) WHERE Etab_Id = " & cboEtabEdition.Value & " AND Periode_Id = " & cboPeriodeEdition.Value & " LIMIT 1) AS Regime_Id, "
		strSQL &=	"          (SELECT Regime_Lib " & "FROM ELRETRA_SousCreance INNER JOIN ELRETRA_Forfait USING (Forfait_Id) WHERE Etab_Id = " & cboEtabEdition.Value & " AND Periode_Id = " & cboPeriodeEdition.Value & _
						" LIMIT 1) AS Regime_Lib, "
		strSQL &=	"          B.Bareme_Id, B.Bareme_Lib, BP.Bareme_Plafond_1_Enfant, Null AS TotalJoursForfait"
		strSQL &=	"   FROM TSC_Bareme B"
		strSQL &=	"     INNER JOIN ELRETRA_BaremePeriode BP ON BP.Bareme_Id = B.Bareme_Id"
		strSQL &=	"   WHERE BP.Periode_Id = " & cboPeriodeEdition.Value
		strSQL &=	" ) AS MaTable"
		strSQL &=	" GROUP BY Regime_Id, Regime_Lib, Bareme_Id, Bareme_Lib, Bareme_Plafond_1_Enfant"
		strSQL &=	" ORDER BY Regime_Lib, Bareme_Plafond_1_Enfant, Bareme_Lib"

		' The result table is named TotalJoursForfaitParQualiteTranche, and Nothing is returned on
		' failure.
		If Not Variables.BDD.ExecuteSelect(strSQL, "TotalJoursForfaitParQualiteTranche", donnees) Then
			MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Return Nothing
		End If

		Return donnees
	End Function

	'******************************************************************************************
	' Edition de totaux de RO par qualité de tranche (TJ, TO, TR)
	'******************************************************************************************
	Private Function EditionTotalRoParQualiteTranche() As DataSet

		Dim strSQL As String
		Dim donnees As New DataSet

		strSQL =	"  SELECT Regime_Id, Regime_Lib, Bareme_Id, Bareme_Lib, Bareme_Plafond_1_Enfant, SUM(TotalRO) AS TotalRO"
		strSQL &=	" FROM"
		strSQL &=	" ("
		strSQL &=	"   SELECT F.Regime_Id, SC.Regime_Lib, COALESCE(B.Bareme_Id, -1) AS Bareme_Id, COALESCE(B.Bareme_Lib, 'Ind.') AS Bareme_Lib, COALESCE(BP.Bareme_Plafond_1_Enfant, 999999999) AS Bareme_Plafond_1_Enfant, "
		' RO days are scaled by meals per day in the same way as the flat-rate days, with 1 as the
		' default multiplier.
		strSQL &=	"          COALESCE(SUM(RO_Jour),0) * COALESCE(IRER.NbRepasParJour, 1) AS TotalRO "
		strSQL &=	"   FROM ELRETRA_RO RO"
		strSQL &=	"     INNER JOIN"
		strSQL &=	"     ("
		strSQL &=	"       SELECT ELRETRA_SousCreance.SousCreance_Id, ELRETRA_SousCreance.Regime_Lib, ELRETRA_SousCreance.Forfait_Id, ELRETRA_SousCreance.Creance_Id"
		strSQL &=	"       FROM ELRETRA_SousCreance"
		' For each creance and sub-creance number, only the row with the highest constat is kept.
		' A Null constat counts as 99999, so it wins over numbered ones. For example, constats 1,
		' 2 and Null keep the Null row, while 1 and 2 keep row 2.
		strSQL &=	"       WHERE (ELRETRA_SousCreance.Creance_Id, ELRETRA_SousCreance.SousCreance_Num, COALESCE(ELRETRA_SousCreance.SousCreance_Constat,99999)) IN "
		strSQL &=	"         ("
		strSQL &=	" " & vbTab & "        SELECT ELRETRA_SousCreance.Creance_Id, ELRETRA_SousCreance.SousCreance_Num, MAX(COALESCE(ELRETRA_SousCreance.SousCreance_Constat,99999)) AS SousCreance_Constat"
		strSQL &=	" " & vbTab & "        FROM ELRETRA_SousCreance JOIN ELRETRA_Creance USING (Creance_Id)"
		strSQL &=	" " & vbTab & "        WHERE Etab_Id = " & cboEtabEdition.Value
		strSQL &=	"             AND Periode_Id = " & cboPeriodeEdition.Value
		strSQL &=	" " & vbTab & "        GROUP BY ELRETRA_SousCreance.Creance_Id, ELRETRA_SousCreance.SousCreance_Num"
		strSQL &=	"         )"
		' Sub-creances with zero or negative days are excluded before RO rows are joined to them.
		strSQL &=	"         AND SousCreance_Nb_Jour > 0"
		strSQL &=	"     ) AS SC on SC.SousCreance_Id = RO.SousCreance_Id"
		strSQL &=	"     INNER JOIN ELRETRA_Forfait F ON F.Forfait_Id = SC.Forfait_Id"
		strSQL &=	"     INNER JOIN ELRETRA_Creance C ON C.Creance_Id = SC.Creance_Id"
		strSQL &=	"     LEFT JOIN COL_IdfRegimeEleveRegime IRER ON IRER.Regime_Id = F.Regime_Id"
		strSQL &=	"     LEFT JOIN TSC_Bareme B ON B.Bareme_Id = C.Bareme_Id"
		strSQL &=	"     LEFT JOIN ELRETRA_BaremePeriode BP ON (BP.Bareme_Id = B.Bareme_Id AND BP.Periode_Id = F.Periode_Id)"
		strSQL &=	"   WHERE F.Etab_Id = " & cboEtabEdition.Value
		strSQL &=	"     AND F.Periode_Id = " & cboPeriodeEdition.Value
		' Only positive RO_Jour values contribute, so the total never includes zero or negative
		' entries.
		strSQL &=	"     AND RO.RO_Jour > 0"
		strSQL &=	"   GROUP BY F.Regime_Id, SC.Regime_Lib, B.Bareme_Id, B.Bareme_Lib, BP.Bareme_Plafond_1_Enfant, IRER.NbRepasParJour"

		strSQL &=	"   UNION"
		' As in the other totals, the filler regime comes from one LIMIT 1 match, here among RO
		' rows of the establishment and period.
		strSQL &=	"   SELECT (SELECT Regime_Id " & " FROM ELRETRA_RO INNER JOIN ELRETRA_SousCreance USING (SousCreance_Id) INNER JOIN ELRETRA_Forfait USING (Forfait_Id) WHERE Etab_Id = " & cboEtabEdition.Value & " AND Periode_Id = " & cboPeriodeEdition.Value & " LIMIT 1) AS Regime_Id, "
		strSQL &=	"          (SELECT Regime_Lib " & "FROM ELRETRA_RO INNER JOIN ELRETRA_SousCreance USING (SousCreance_Id) INNER JOIN ELRETRA_Forfait USING (Forfait_Id) WHERE Etab_Id = " & cboEtabEdition.Value & " AND Periode_Id = " & cboPeriodeEdition.Value & " LIMIT 1) AS Regime_Lib, "
		strSQL &=	"          B.Bareme_Id, B.Bareme_Lib, BP.Bareme_Plafond_1_Enfant, Null AS TotalRO"
		strSQL &=	"   FROM TSC_Bareme B"
		strSQL &=	"     INNER JOIN ELRETRA_BaremePeriode BP ON BP.Bareme_Id = B.Bareme_Id"
		strSQL &=	"   WHERE BP.Periode_Id = " & cboPeriodeEdition.Value
		strSQL &=	" ) AS MaTable"
		strSQL &=	" GROUP BY Regime_Id, Regime_Lib, Bareme_Id, Bareme_Lib, Bareme_Plafond_1_Enfant"
		strSQL &=	" ORDER BY Regime_Lib, Bareme_Plafond_1_Enfant, Bareme_Lib"

		' The result table is named TotalRoParQualiteTranche, and Nothing is returned on failure.
		If Not Variables.BDD.ExecuteSelect(strSQL, "TotalRoParQualiteTranche", donnees) Then
			MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Return Nothing
		End If

		Return donnees
	End Function

	'******************************************************************************************
	' Edition de forfaits partiels
	'******************************************************************************************
	Private Function EditionForfaitsPartiels() As DataSet
		Dim strSQL, strSQLTri As String
		Dim donnees As New DataSet

		' Lists each host sub-creance where the forfait's day count differs from the days actually
		' retained. The division code is added through a LEFT JOIN, so hosts without a division
		' are still listed.
		strSQL =	"  SELECT C.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, F.Forfait_Id, SC.Regime_Lib, Forfait_Nb_Jour, SousCreance_Nb_Jour AS JoursReels"
		strSQL &=	" FROM ELRETRA_SousCreance SC "
		strSQL &=	"   INNER JOIN ELRETRA_Forfait F ON F.Forfait_Id = SC.Forfait_Id"
		strSQL &=	"   INNER JOIN ELRETRA_Creance C ON C.Creance_Id = SC.Creance_Id"
		strSQL &=	"   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
		strSQL &=	"   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
		strSQL &=	" WHERE F.Etab_Id = " & cboEtabEdition.Value
		strSQL &=	"   AND F.Periode_Id = " & cboPeriodeEdition.Value
		' Only the latest constat of each sub-creance is kept, with Null treated as 999 so it
		' ranks highest. The inner subquery scans all sub-creances, and the outer conditions then
		' restrict the result to the establishment and period.
		strSQL &=	"   AND (SC.Creance_Id, SC.SousCreance_Num, COALESCE(SousCreance_Constat,999)) IN"
		strSQL &=	"   ("
		strSQL &=	"     SELECT Creance_Id, SousCreance_Num, max(COALESCE(SousCreance_Constat,999)) AS SousCreance_Constat"
		strSQL &=	"     FROM ELRETRA_SousCreance"
		strSQL &=	"     GROUP BY Creance_Id, SousCreance_Num"
		strSQL &=	"   )"
		' Zero actual days are kept, so a forfait with no day retained at all is reported as
		' partial.
		strSQL &=	"   AND SousCreance_Nb_Jour >= 0 "
		strSQL &=	"   AND Forfait_Nb_Jour <> SousCreance_Nb_Jour "

		' The filter's WhereValue is appended directly after the previous condition, so it has to
		' continue the WHERE clause itself.
		If filterForfaitsPartiels.Checked Then
			strSQL &= filterForfaitsPartiels.WhereValue & " "
		End If

		' Rows are further limited to the establishments listed by Autorisation.GetListEtab,
		' inserted as-is into the IN list.
		strSQL &= "   AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "

		' The chosen direction applies only to the first sort key, and the remaining keys stay
		' ascending. Any value other than Tri.Etablissement sorts by pupil name.
		Select Case CType(triForfaitsPartiels.DataValue, Tri)
			Case Tri.Etablissement
				strSQLTri = " ORDER BY TSF_Division.Division_Divcod " & triForfaitsPartiels.Ordre.ToString & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Regime_Lib "
			Case Else	'Tri.nomEleve
				strSQLTri = " ORDER BY TSF_Hote.Hote_EleNom " & triForfaitsPartiels.Ordre.ToString & ", TSF_Hote.Hote_ElePre, Regime_Lib "
		End Select
		strSQL &= strSQLTri

		' The rows land in a table named Hote, and the error message is shown before Nothing is
		' returned.
		If Not Variables.BDD.ExecuteSelect(strSQL, "Hote", donnees) Then
			MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Return Nothing
		End If
		Return donnees
	End Function
End Class
