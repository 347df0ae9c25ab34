' Builds the multi-table DataSet behind the detailed notices for one period. It first runs a main
' Creances query shaped by the form's filters. It then adds child tables ForfaitRO, BourseAides,
' Paiements, RTF and RIB, each linked back to Creances by a DataRelation. Each sub-edition gets
' its share of the progress bar and the comma-separated Creance_Id list built after the
' scholarship filter, and dProgress is reset to the cumulative share once each returns.
' TraitementAnnule is checked between steps, and any failure, cancellation or empty result returns
' Nothing.
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.modFonctions
Imports VELRELIA.modMain
Imports Infragistics.Win

Partial Public Class frmELRETRA
	Inherits VELRELIA.Forms.FormTS

	'---> Variables globales

#Region " Avis detaille "

	''' <summary>
	''' Returns Nothing both on error and when there is nothing to print, so the caller cannot tell
	''' these apart. sTitreEdition and lstCreance_Id are appended to rather than replaced.
	''' </summary>
	Private Function Edition_AvisDetaille(ByRef sTitreEdition As String, ByRef lstCreance_Id As String, ByRef htab As Hashtable) As DataSet

		'---> Déclaration des variables

		Dim dsResult As New DataSet
		Dim dtbCreances As DataTable
		Dim bAfficherTranche As Boolean
		Dim bIsAfficher As Boolean

		Dim oColPere As DataColumn
		Dim oColFils As DataColumn
		Dim oRow As DataRow
		Dim oRelation As DataRelation

		Dim iNb As Integer

		'---> Sens du tri
		Dim sSens As String = "ASC"
		'---> Critère du tri
		Dim sTri As String

		'---> Chaine SQL de la requête
		Dim sSql As String
		Dim sListID As String = ""

		'---> Libellé du solde
		Dim sSoldeLib As String

		'---> Variables de calcul de la progress bar
		dProgress = 0
		' The step shares add up to 100 (2 + 15 + 20 + 50 + 3 + 4 + 4 + 2), so dProgress reaches
		' 100 when every step completes.
		Dim iPctInit As Integer = 2
		Dim iPctCreance As Integer = 15
		Dim iPctBourseAides As Integer = 20
		Dim iPctPaiement As Integer = 50
		Dim iPctNetForfaitRO As Integer = 3
		Dim iPctRTF As Integer = 4
		Dim iPctRIB As Integer = 4
		Dim iPctFiltreExtra As Integer = 2

		' The label is built into the SQL text. With no dtDate, a negative balance without direct
		' debit reads "Montant à payer (payable à réception) :". With a date, the date is shown
		' instead.
		sSoldeLib = "Montant à payer"
		If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RestantDu) Then
			sSoldeLib = "Restant dû"
		End If

		'---> Selection des créances
		sSql = " " & ControlChars.Tab & "SELECT C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_Id, COALESCE(Bareme_Lib,'') AS Bareme_Lib, " & _
		 "   (TSF_Hote.Hote_EleNom || ' ' || TSF_Hote.Hote_ElePre) AS Hote_Eleve, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte," & _
		 "   (HI.HoteInfos_EreNom || ' ' || HI.HoteInfos_ErePre) AS Hote_Responsable, " & _
		 "   HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom," & _
		 "   CASE CreanceSolde.SoldeCreance > 0 " & _
		 "     WHEN True THEN 'Excédent à vous reverser :'" & _
		 "     WHEN False THEN CASE COALESCE(HoteRib_AutorisePrelev,False)::boolean " & _
		 "                       WHEN True THEN '" & sSoldeLib & " :'" & _
		 "                       WHEN False THEN '" & sSoldeLib & " " & _
					   IIf(dtDate.Value = Nothing, "(payable à réception)", "(avant le " & CType(dtDate.Value, Date).ToShortDateString & ")") & " :' " & _
		 "                     END " & _
		 "   END As SoldePeriode_Lib," & _
		 "   FLOAT8(ABS(CreanceSolde.SoldeCreance))/100 As SoldePeriode_Mnt, COALESCE(HoteRib_AutorisePrelev,False)::boolean As Prelevement," & _
		 "   CASE CreanceSolde.SoldeCreance < 0 " & _
		 "     WHEN True  THEN CASE COALESCE(HoteRib_AutorisePrelev,False)" & _
		 "                       WHEN True  THEN " & 0D & _
		 "                       WHEN False THEN " & 1D & _
		 "                     END" & _
		 "     WHEN False THEN CASE CreanceSolde.SoldeCreance > 0" & _
		 "                           WHEN True  THEN " & 2D & _
		 "                           WHEN False THEN " & 3D & _
		 "                         END" & _
		 "   END::varchar As Rtf," & _
		 "   (CreanceSolde.SoldeCreance > 0)::boolean As enExcedent, " & _
		 "   COALESCE(C.Creance_CodeRolmre,'') AS Code_Rolmre " & _
		 " FROM ELRETRA_Creance AS C" & _
		 "   INNER JOIN CreanceSolde ON CreanceSolde.Creance_Id = C.Creance_Id" & _
		 "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id" & _
		 "   INNER JOIN TSF_HoteInfos AS HI ON HI.HoteInfos_Id = TSF_Hote.HoteInfos_Id" & _
		 "   INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id" & _
		 "   INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id" & _
		 "   INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id" & _
		 "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = C.Etab_Id " & _
		 "   INNER JOIN TSF_EtabInfos AS EI ON EI.EtabInfos_Id = TSF_Etab.EtabInfos_Id " & _
		 "   LEFT JOIN TSC_HoteRib ON (TSC_HoteRib.Hote_Id = TSF_Hote.Hote_Id AND TSC_HoteRib.HoteRib_Rib_Principal) " & _
		 "   LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = C.Bareme_Id "
		' The Rtf column computed above codes each balance: negative with direct debit gives 0,
		' negative without gives 1, positive gives 2, zero gives 3. This code later keys both the
		' RTF relation and the extra filters. SoldePeriode_Mnt is the absolute balance divided by
		' 100.
		sSql &= " WHERE C.Periode_Id = " & cboEditionAvisPeriode.Value
		'---> Filtre
		If filterAvisDetaille.Checked Then
			' The filter control's clause is appended directly after the period condition.
			sSql &= filterAvisDetaille.WhereValue
		End If

		'---> Etablissement
		If Not cboEditionAvisEtab.Value Is Nothing AndAlso cboEditionAvisEtab.Value > 0 Then
			sSql &= " AND C.Etab_Id = " & cboEditionAvisEtab.Value
		Else
			'---> Pour chaque établissement choisis
			sSql &= " AND C.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
		End If

		'---> Avis détaillé
		If chkAvisDetailleAvisRecuOui.Checked AndAlso Not chkAvisDetailleAvisRecuNon.Checked Then
			' Each Oui/Non checkbox pair restricts the query only when exactly one box is ticked.
			' If both or neither are ticked, that criterion is left open.
			sSql &= " AND C.Creance_Avis_Detail IS NOT Null "
		ElseIf Not chkAvisDetailleAvisRecuOui.Checked AndAlso chkAvisDetailleAvisRecuNon.Checked Then
			sSql &= " AND C.Creance_Avis_Detail IS Null "
		End If

		'---> Non constaté
		If chkAvisDetailleNonConstateOui.Checked AndAlso Not chkAvisDetailleNonConstateNon.Checked Then
			sSql &= " AND C.Creance_Constat IS Null "
		ElseIf Not chkAvisDetailleNonConstateOui.Checked AndAlso chkAvisDetailleNonConstateNon.Checked Then
			sSql &= " AND C.Creance_Constat IS NOT Null "
		End If

		'---> Prélevable
		If chkAvisDetaillePrelevableOui.Checked AndAlso Not chkAvisDetaillePrelevableNon.Checked Then
			sSql &= " AND HoteRib_AutorisePrelev = True "
		ElseIf Not chkAvisDetaillePrelevableOui.Checked AndAlso chkAvisDetaillePrelevableNon.Checked Then
			sSql &= " AND (HoteRib_AutorisePrelev Is Null OR HoteRib_AutorisePrelev = False) "
		End If

		'---> Dernière constatation
		If chkAvisDetailleDerniereConstatOui.Checked AndAlso Not chkAvisDetailleDerniereConstatNon.Checked Then
			' Compares against the highest constat number for this period and the row's own
			' establishment. A row whose Creance_Constat is null fails both = and <>, so it drops
			' out in either case.
			sSql &= " AND C.Creance_Constat = (SELECT Max(Constat_Num) FROM ELRETRA_Constat WHERE ELRETRA_Constat.Periode_Id = " & cboEditionAvisPeriode.Value & " AND ELRETRA_Constat.Etab_Id = C.Etab_Id ) "
		ElseIf Not chkAvisDetailleDerniereConstatOui.Checked AndAlso chkAvisDetailleDerniereConstatNon.Checked Then
			sSql &= " AND C.Creance_Constat <> (SELECT Max(Constat_Num) FROM ELRETRA_Constat WHERE ELRETRA_Constat.Periode_Id = " & cboEditionAvisPeriode.Value & " AND ELRETRA_Constat.Etab_Id = C.Etab_Id ) "
		End If

		'---> Tri : Sens
		If triEditionAvisDetaille.Ordre = OrdreTri.Descendant Then
			sSens = "DESC"
		End If
		'---> Tri : Critère
		sTri = ""
		' sTri uses result column names only, so the same string also sorts the DataTable Select
		' further down.
		If triEditionAvisDetaille.DataValue = VELRELIA.Global.Tri.ParClasse Then
			sTri &= " Division_Divcod " & sSens & ", Hote_Eleve"
		Else
			sTri &= " Hote_Eleve " & sSens & ""
		End If
		sSql &= " ORDER BY " & sTri

		'---> Exécution de la requete
		If Not BDD.ExecuteSelect(sSql, "Creances", dsResult) Then
			' A query failure is reported to the user here. The later Return Nothing exits give no
			' message.
			msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		End If
		If TraitementAnnule Then Return Nothing

		'---> Doit on afficher les tranches ?
		dtbCreances = dsResult.Tables("Creances")
		' The flag is stored before the empty check, so the caller receives it even when no rows
		' come back. Hashtable.Add raises an exception if the key already exists, so htab must
		' arrive without it.
		bAfficherTranche = Bareme.IsBaremeLibUtiliseEtNettoyage(dtbCreances, False)
		htab.Add("bAfficherTranche", bAfficherTranche)

		'---> Absence d'enregistrements
		If dsResult.Tables("Creances").Rows.Count = 0 Then Return Nothing

		'---> Paramétrage de la progress bar
		iNbBoucles = dsResult.Tables("Creances").Rows.Count
		bIsAfficher = True
		' Walks backwards so RemoveAt does not shift rows still to be visited. Only rows passing
		' the scholarship filter enter sListID, which therefore lists IDs in reverse query order.
		For iNb = dsResult.Tables("Creances").Rows.Count - 1 To 0 Step -1
			' ---> Filtre boursier
			bIsAfficher = True
			If chkAvisDetailleBoursierOui.Checked AndAlso Not chkAvisDetailleBoursierNon.Checked Then
				If Not IsHoteBoursier(dsResult.Tables("Creances").Rows(iNb)("Hote_Id"), cboEditionAvisPeriode.Value) Then
					bIsAfficher = False
				End If
			ElseIf Not chkAvisDetailleBoursierOui.Checked AndAlso chkAvisDetailleBoursierNon.Checked Then
				If IsHoteBoursier(dsResult.Tables("Creances").Rows(iNb)("Hote_Id"), cboEditionAvisPeriode.Value) Then
					bIsAfficher = False
				End If
			End If
			If bIsAfficher = True Then
				If sListID.Length > 0 Then
					sListID &= ","
				End If
				sListID &= dsResult.Tables("Creances").Rows(iNb)("Creance_Id")
			Else
				dsResult.Tables("Creances").Rows.RemoveAt(iNb)
			End If
			' Each row adds iPctInit / iNbBoucles. With 400 rows, that is 0.005 per row.
			dProgress = dProgress + (iPctInit / iNbBoucles)
			' The bar is only redrawn once dProgress exceeds the displayed position by more than
			' one point. In the 400-row case, this happens roughly every 200 rows.
			If dProgress > fMain.ProgressBar.Position + 1 Then
				fMain.ProgressBar.Position = dProgress
				fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
			End If
		Next
		If dsResult.Tables("Creances").Rows.Count = 0 Then Return Nothing

		'---> Edition du forfait RO associé
		If Not Edition_AvisDetaille_ForfaitRO(dsResult, iPctCreance, sListID) Then Return Nothing
		' dProgress is forced to the cumulative total here, whatever the sub-edition did with it,
		' so later steps start from a known value.
		dProgress = iPctInit + iPctCreance
		'---> Relation Creances -> Créance
		oColPere = dsResult.Tables("Creances").Columns("Creance_Id")
		oColFils = dsResult.Tables("ForfaitRO").Columns("Creance_Id")
		' Constraints are not created (last argument False), so child rows whose Creance_Id has no
		' parent row do not raise an error.
		oRelation = New DataRelation("relForfaitRO", oColPere, oColFils, False)
		dsResult.Relations.Add(oRelation)
		If TraitementAnnule Then Return Nothing

		'---> Edition des Bourses/Aides
		If Not Edition_AvisDetaille_BourseAides(dsResult, iPctBourseAides, sListID) Then Return Nothing
		dProgress = iPctInit + iPctCreance + iPctBourseAides
		'---> Relation Creances -> BoursesAides
		oColPere = dsResult.Tables("Creances").Columns("Creance_Id")
		oColFils = dsResult.Tables("BourseAides").Columns("Creance_Id")
		oRelation = New DataRelation("relBourseAides", oColPere, oColFils, False)
		dsResult.Relations.Add(oRelation)
		If TraitementAnnule Then Return Nothing

		'---> Edition des paiements
		If Not Edition_AvisDetaille_Paiements(dsResult, iPctPaiement, sListID) Then Return Nothing
		dProgress = iPctInit + iPctCreance + iPctBourseAides + iPctPaiement
		'---> Relation Creances -> Paiements
		oColPere = dsResult.Tables("Creances").Columns("Creance_Id")
		oColFils = dsResult.Tables("Paiements").Columns("Creance_Id")
		oRelation = New DataRelation("relPaiements", oColPere, oColFils, False)
		dsResult.Relations.Add(oRelation)
		If TraitementAnnule Then Return Nothing

		'---> Suppression des lignes sans tranches, bourses/aides, ni paiements
		iNbBoucles = dsResult.Tables("Creances").Rows.Count
		' Rebuilds the loop count so the 3% share is spread over the rows that remain.
		For iNb = dsResult.Tables("Creances").Rows.Count - 1 To 0 Step -1
			oRow = dsResult.Tables("Creances").Rows(iNb)
			' The test matches on Hote_Id, not Creance_Id. A claim is kept if its host has at
			' least one row in any of the three child tables, and removed only when all three are
			' empty for that host.
			If dsResult.Tables("ForfaitRO").Select("Hote_Id = " & oRow("Hote_Id")).Length = 0 AndAlso _
		            dsResult.Tables("BourseAides").Select("Hote_Id = " & oRow("Hote_Id")).Length = 0 AndAlso _
		            dsResult.Tables("Paiements").Select("Hote_Id = " & oRow("Hote_Id")).Length = 0 Then
				dsResult.Tables("Creances").Rows.RemoveAt(iNb)
			End If
			If TraitementAnnule Then Return Nothing
			dProgress = dProgress + (iPctNetForfaitRO / iNbBoucles)
			If dProgress > fMain.ProgressBar.Position + 1 Then
				fMain.ProgressBar.Position = dProgress
				fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
			End If
		Next

		'---> Edition du RTF associé
		If Not Edition_AvisDetaille_Rtf(dsResult, iPctRTF) Then Return Nothing
		' At this point dProgress stands at 94, leaving 4 for RIB and 2 for the extra filter.
		dProgress = iPctInit + iPctCreance + iPctBourseAides + iPctPaiement + iPctNetForfaitRO + iPctRTF
		'---> Relation Creances -> RTF
		oColPere = dsResult.Tables("Creances").Columns("Rtf")
		' The numeric Rtf code of each claim selects its text block through the RTF table's
		' condition column.
		oColFils = dsResult.Tables("RTF").Columns("condition")
		oRelation = New DataRelation("relRTF", oColPere, oColFils, False)
		dsResult.Relations.Add(oRelation)
		If TraitementAnnule Then Return Nothing

		'---> Edition du RIB associé
		If Not Edition_AvisDetaille_RIB(dsResult, iPctRIB) Then Return Nothing
		dProgress = iPctInit + iPctCreance + iPctBourseAides + iPctPaiement + iPctNetForfaitRO + iPctRTF + iPctRIB
		'---> Relation Creances -> RIB
		oColPere = dsResult.Tables("Creances").Columns("Hote_Id")
		' RIB rows hang off the host rather than the claim, so two claims of the same host share
		' the same bank details.
		oColFils = dsResult.Tables("RIB").Columns("Hote_Id")
		oRelation = New DataRelation("relRIB", oColPere, oColFils, False)
		dsResult.Relations.Add(oRelation)
		If TraitementAnnule Then Return Nothing

		' The period's display text is added on a new line of the caller's title.
		sTitreEdition &= ControlChars.NewLine & "Période " & cboEditionAvisPeriode.Texte

		'---> Filtres supplémentaires
		'----> Créances soldées
		Dim sFiltre As String = ""
		' Ticked boxes are OR-ed together. For example, "soldées" plus "excédent" gives "RTF = 3
		' OR RTF = 2". If none is ticked, sFiltre stays empty.
		If chkAvisDetailleElevesCreanceSoldee.Checked Then
			sFiltre = "RTF = " & 3D
		End If
		'----> Elèves en excédent
		If chkAvisDetailleElevesExcedent.Checked Then
			If sFiltre <> "" Then sFiltre &= " OR "
			sFiltre &= "RTF = " & 2D
		End If

		'----> Elèves avec reste du avec prélèvement
		If chkAvisDetailleElevesResteDuAvecPrelev.Checked Then
			If sFiltre <> "" Then sFiltre &= " OR "
			sFiltre &= "RTF = " & 0D
		End If
		'----> Elèves avec reste du sans prélèvement
		If chkAvisDetailleElevesResteDuSsPrelev.Checked Then
			If sFiltre <> "" Then sFiltre &= " OR "
			sFiltre &= "RTF = " & 1D
		End If

		'----> Filtre ELIOR
		If chkAvisDetailleELIOR.Checked Then
			' When this box is ticked, each row's amount, excess flag and Rtf code are recomputed
			' from the host's balance from GetSoldeDroitConstates instead of the SQL period
			' balance. The same thresholds are used: a negative balance with Prelevement True
			' gives 0, with False gives 1, zero gives 3, and positive gives 2.
			Dim drwCreance As DataRow
			For Each drwCreance In dsResult.Tables("Creances").Rows
				Dim iSolde As Integer = 0
				Dim iSoldeAncien As Integer = 0
				' --> Calcul du solde de l'hôte
				If Not VELRELIA.Global.ELRETRA.GetSoldeDroitConstates(drwCreance("Hote_Id"), iSolde) Then
					' A failed balance lookup abandons the whole edition without showing a
					' message.
					Return Nothing
				End If
				' Updating the same columns as the SQL keeps the excess label and RTF choice
				' consistent with the recomputed amount, but SoldePeriode_Lib keeps its query
				' value.
				drwCreance("SoldePeriode_Mnt") = VELRELIA.Conversion.Convert.AmountToDecimal(iSolde)
				drwCreance("EnExcedent") = iSolde > 0
				Select Case iSolde
					Case Is < 0
						If drwCreance("Prelevement") Then
							drwCreance("Rtf") = 0D
						Else
							drwCreance("Rtf") = 1D
						End If
					Case 0
						drwCreance("Rtf") = 3D
					Case Is > 0
						drwCreance("Rtf") = 2D
				End Select
			Next
		End If

		' --> Copie du dataset pour enregsirement des données à enlever
		Dim dtbCreancesFiltre As New DataTable("CreancesFiltre")
		' The copy keeps every row. Clear then empties the original table while the table object
		' and its relations stay in the DataSet, so the filtered rows are added back into that
		' same table.
		dtbCreancesFiltre = dsResult.Tables("Creances").Copy()
		dsResult.Tables("Creances").Clear()

		' ---> Filtre
		Dim oRowFiltre As DataRow
		Dim oRowFinale As DataRow
		' --> Avancement
		dProgress += iPctFiltreExtra
		fMain.ProgressBar.Position = dProgress
		fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
		' --> Parcours des créances
		For Each oRowFiltre In dtbCreancesFiltre.Select(sFiltre, sTri)
			oRowFinale = dsResult.Tables("Creances").NewRow()
			' ItemArray copies the values by position, which matches because the copy has the same
			' column layout as the target.
			oRowFinale.ItemArray = oRowFiltre.ItemArray()
			dsResult.Tables("Creances").Rows.Add(oRowFinale)
		Next
		If TraitementAnnule Then Return Nothing

		'---> Liste des créances à éditer
		For Each oRow In dsResult.Tables("Creances").Rows
			' Only rows that survived every filter end up in the ID list returned to the caller.
			If lstCreance_Id.Length > 0 Then lstCreance_Id = lstCreance_Id & ","
			lstCreance_Id = lstCreance_Id & oRow("Creance_Id")
		Next
		' --> Il doit y avoir des avis
		If lstCreance_Id.Length = 0 Then Return Nothing

		'---> Contrôle sur le non constaté
		Dim dsCreancesNonConstatees As New DataSet
		' COUNT always yields exactly one row, so the real test is the value it holds, not the row
		' count.
		sSql = "  SELECT COUNT(Creance_Id) AS NbCreancesNonConstatees "
		sSql &= " FROM ELRETRA_Creance "
		sSql &= " WHERE Creance_Constat IS Null "
		sSql &= "   AND Creance_Id IN (" & lstCreance_Id & ") "
		'---> Exécution de la requête
		If Not BDD.ExecuteSelect(sSql, "CreancesNonConstatees", dsCreancesNonConstatees) Then
			msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		ElseIf dsCreancesNonConstatees.Tables("CreancesNonConstatees").Rows.Count > 0 Then
			' --> Affichage d'un message si des élèves ne sont pas constatés
			Dim iNbNonConstatees As Integer = CInt(dsCreancesNonConstatees.Tables("CreancesNonConstatees").Rows(0)("NbCreancesNonConstatees"))
			' A single claim that has not been constated blocks the whole print. The message
			' adjusts its wording for singular or plural.
			If iNbNonConstatees > 0 Then
				msgBox.Show("Impression des avis détaillés impossible" & ControlChars.NewLine & ControlChars.NewLine & _
				            iNbNonConstatees & " créance" & IIf(iNbNonConstatees > 1, "s", "") & " parmi celles dont vous voulez éditer l'avis détaillé " & _
				            IIf(iNbNonConstatees > 1, "n'ont pas été constatées.", "n'a pas été constatée."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return Nothing
			End If
		End If

		'---> Suppression des données des hôtes qui une fois filtrées n'ont plus de créances
		' On verifie si un enregistrement filtré à une créance a supprimé
		Dim lstHote_ID As String = ""
		' Each ID is wrapped in asterisks so the Contains test matches whole values only. For
		' example, "*12*" is not found inside "*123*".
		For Each oRow In dsResult.Tables("Creances").Rows
			lstHote_ID &= "*" & oRow("Hote_Id") & "*"
		Next
		For iNb = 0 To dsResult.Tables.Count - 1
			' Creances itself is skipped. Tables without a Hote_Id column, such as one keyed only
			' by condition, are left untouched.
			If dsResult.Tables(iNb).TableName.ToLower.CompareTo("Creances".ToLower) <> 0 AndAlso dsResult.Tables(iNb).Columns.Contains("Hote_Id") Then
				For iNb2 As Integer = dsResult.Tables(iNb).Rows.Count - 1 To 0 Step -1
					' Child rows are removed backwards for the same index reason as above. This
					' drops data belonging to hosts whose claims were all filtered out after the
					' child tables were loaded.
					If Not lstHote_ID.Contains("*" & dsResult.Tables(iNb).Rows(iNb2)("Hote_Id") & "*") Then dsResult.Tables(iNb).Rows.RemoveAt(iNb2)
				Next
			End If
		Next

		'---> Renvoie du résultat
		Return dsResult

	End Function

#End Region

End Class
