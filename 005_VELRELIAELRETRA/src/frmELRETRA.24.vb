' Builds the data behind two printed reports for the form: a list of payments received and a
' payment call for one period. Each function assembles a SQL string from the form's selection
' controls, runs it with Variables.BDD.ExecuteSelect and returns the filled DataSet. Each also
' appends subtitle lines to the title passed by reference. Both restrict rows to the establishment
' chosen in cboEditionGestionFinanceEtab, or to Autorisation.GetListEtab() when none is chosen.
' They return Nothing when the query fails or TraitementAnnule is set; the payment call also
' returns Nothing when the user declines its missing-forfait warning.
#Region " Imports "

Imports VELRELIA.[Global]
Imports VELRELIA.Conversion

#End Region

Partial Public Class frmELRETRA
	Inherits VELRELIA.Forms.FormTS

	#Region " Edition de l'encaissement "

	#Region " Déclarations "
	#End Region

	#Region " Traitements "

	''' <summary>
	''' Returns a DataSet with one table, "Encaissement", holding one row per piece, act, timestamp
	''' and host. Only acts 1001 and 1002 are kept. The caller's title gets period, payment-means
	''' and date-range lines appended.
	''' </summary>
	Private Function Edition_Encaissement(ByRef sTitreEdition As String) As DataSet

		Dim dtrSelect As DataRow

		Dim dstEncaissement As DataSet = Nothing
		Dim sModeTri As String = "ASC"
		Dim sSQL, sListMoyPaiement, sListPeriode As String

		sSQL = "  SELECT Journal_Piece, Journal_Date_Heure_Action, TSC_Journal.Hote_Id, Hote_EleNom, Hote_ElePre, TSF_Division.Division_Divcod, Hote_Carte, TSF_Regime.Regime_Lib,"
		' Sums the credit over every joined row sharing the GROUP BY key and divides by 100, so
		' two rows of 5000 yield 100.
		sSQL &= "   Float4(SUM(Journal_Mnt_Credit))/100 As Journal_Mnt_Credit,"

		' For act 1001 the label comes from the first encashment row of the same piece, ordered by
		' Hote_Id; LIMIT(1) keeps the subquery scalar. Act 1002 gets the fixed text instead. Any
		' other act would give NULL, but the WHERE clause excludes them.
		sSQL &= vbTab & vbTab & "Case Journal_Acte"
		sSQL &= "     WHEN " & 1001 & " THEN "
		sSQL &= "     (" & vbTab
		sSQL &= "       Select MP.MoyPaiement_Lib"
		sSQL &= "       FROM TSC_Journal AS J2"
		sSQL &= "         INNER JOIN TSC_JournalEncaiss AS JE ON J2.Journal_Id = JE.Journal_Id"
		sSQL &= "         INNER JOIN TSC_MoyPaiement AS MP ON MP.Compte_Id = J2.Compte_Id"
		sSQL &= "       WHERE J2.Journal_Piece = TSC_Journal.Journal_Piece"
		sSQL &= "       ORDER BY J2.Hote_Id"
		sSQL &= "       LIMIT(1)"
		sSQL &= "     )::text"
		sSQL &= "     WHEN " & 1002 & " THEN 'Prélèvement'::text"
		sSQL &= "   END AS MoyPaiement_Lib,"

		' For act 1001 the drawer comes from the piece's encashment row. For act 1002 it is the
		' holder of the host's principal RIB with the lowest HoteRib_Id. The result is NULL when
		' no such row exists.
		sSQL &= vbTab & vbTab & "Case Journal_Acte"
		sSQL &= "     WHEN " & 1001 & " THEN "
		sSQL &= "     (" & vbTab
		sSQL &= "       Select JE.JournalEncaiss_Tireur"
		sSQL &= "       FROM TSC_Journal AS J2"
		sSQL &= "         INNER JOIN TSC_JournalEncaiss AS JE ON J2.Journal_Id = JE.Journal_Id"
		sSQL &= "       WHERE J2.Journal_Piece = TSC_Journal.Journal_Piece"
		sSQL &= "       ORDER BY J2.Hote_Id"
		sSQL &= "       LIMIT(1)"
		sSQL &= "     )::text"
		sSQL &= "     WHEN " & 1002 & " THEN "
		sSQL &= "     (" & vbTab
		sSQL &= "       Select HR.HoteRib_Titulaire"
		sSQL &= "       FROM TSC_HoteRib AS HR"
		sSQL &= "       WHERE HR.Hote_Id = TSC_Journal.Hote_Id "
		sSQL &= "         AND HR.HoteRib_Rib_Principal"
		sSQL &= "       ORDER BY HR.HoteRib_Id"
		sSQL &= "       LIMIT(1)"
		sSQL &= "     )::text"
		sSQL &= "   END AS JournalEncaiss_Tireur,"

		' Same two-branch lookup as the drawer column, here returning the paying establishment's
		' label.
		sSQL &= vbTab & vbTab & "Case Journal_Acte"
		sSQL &= "     WHEN " & 1001 & " THEN "
		sSQL &= "     (" & vbTab
		sSQL &= "       Select JE.JournalEncaiss_Etab_Payeur"
		sSQL &= "       FROM TSC_Journal AS J2"
		sSQL &= "         INNER JOIN TSC_JournalEncaiss AS JE ON J2.Journal_Id = JE.Journal_Id"
		sSQL &= "       WHERE J2.Journal_Piece = TSC_Journal.Journal_Piece"
		sSQL &= "       ORDER BY J2.Hote_Id"
		sSQL &= "       LIMIT(1)"
		sSQL &= "     )::text"
		sSQL &= "     WHEN " & 1002 & " THEN "
		sSQL &= "     (" & vbTab
		sSQL &= "       Select EP.EtabPayeur_Lib"
		sSQL &= "       FROM TSC_HoteRib AS HR"
		sSQL &= "         INNER JOIN TSC_EtabPayeur AS EP ON EP.EtabPayeur_Id = HR.EtabPayeur_Id "
		sSQL &= "       WHERE HR.Hote_Id = TSC_Journal.Hote_Id "
		sSQL &= "         AND HR.HoteRib_Rib_Principal"
		sSQL &= "       ORDER BY HR.HoteRib_Id"
		sSQL &= "       LIMIT(1)"
		sSQL &= "     )::text"
		sSQL &= "   END AS JournalEncaiss_Etab_Payeur"

		sSQL &= " FROM TSC_Journal"
		sSQL &= "   INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
		sSQL &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
		sSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id"
		sSQL &= "   INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
		' LEFT JOIN keeps hosts without a division; their Division_Divcod is NULL.
		sSQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"

		sSQL &= vbTab & "WHERE Journal_Mnt_Credit Is Not Null"
		sSQL &= "   AND ( Journal_Acte = " & 1001 & " OR Journal_Acte = " & 1002 & " )"

		' A value of 0 means no single establishment is chosen, so every establishment the user is
		' authorised for is included.
		If cboEditionGestionFinanceEtab.Value <> 0 Then
			sSQL &= " AND ELRETRA_Creance.Etab_Id = " & cboEditionGestionFinanceEtab.Value
		Else
			sSQL &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
		End If
		' Half-open date range: the end date plus one day with a strict < covers the whole last
		' day. An end of 31/01 becomes < 01/02, keeping actions timed late on 31/01.
		sSQL &= "   AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsEncaissementPeriode.DateDebut.ToShortDateString())
		sSQL &= "   AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsEncaissementPeriode.DateFin.AddDays(1).ToShortDateString())

		' Valeur is pasted straight into an IN list, and an empty string means no filter. A whole
		' piece is kept when at least one of its encashment rows uses a selected payment means.
		sListMoyPaiement = grdEncaissementMoyPaiement.Valeur
		If sListMoyPaiement <> "" Then
			sSQL &= " AND TSC_Journal.Journal_Piece IN"
			sSQL &= " ("
			sSQL &= " SELECT DISTINCT J3.Journal_Piece"
			sSQL &= " FROM TSC_Journal AS J3"
			sSQL &= " INNER JOIN TSC_JournalEncaiss AS JE3 ON J3.Journal_Id = JE3.Journal_Id"
			sSQL &= " INNER JOIN TSC_MoyPaiement AS MP ON J3.Compte_Id = MP.Compte_Id"
			sSQL &= " WHERE MP.MoyPaiement_Id IN (" & sListMoyPaiement & ") "
			sSQL &= " )"
		End If

		sListPeriode = grdEditionGestionFinancePeriode.Valeur
		If sListPeriode <> "" Then
			sSQL &= " AND ELRETRA_Creance.Periode_Id In (" & sListPeriode & ")"
		End If

		' WhereValue is appended with no separator, so it must supply its own leading space and
		' AND.
		If filterEditionEncaissement.Checked Then
			sSQL &= filterEditionEncaissement.WhereValue
		End If

		' Every non-aggregated selected column must appear here. Journal_Acte is included because
		' the CASE expressions read it.
		sSQL &= " GROUP BY Journal_Piece, Journal_Acte, Journal_Date_Heure_Action, TSC_Journal.Hote_Id, Hote_EleNom, Hote_ElePre, Hote_Carte, TSF_Regime.Regime_Lib, TSF_Division.Division_Divcod"

		If triEditionEncaissement.Ordre = OrdreTri.Decroissant Then
			sModeTri = "DESC"
		End If

		' Sorting by division uses only Division_Divcod, so rows within one division come back in
		' no set order.
		If triEditionEncaissement.DataValue = Tri.Division Then
			sSQL &= " ORDER BY TSF_Division.Division_Divcod " & sModeTri
		Else
			sSQL &= " ORDER BY TSF_Hote.Hote_EleNom " & sModeTri & ", TSF_Hote.Hote_ElePre " & sModeTri
		End If

		' A failed query shows the driver's message and yields Nothing. A cancellation raised
		' while the query ran also yields Nothing, so the caller must handle a Nothing result.
		If Variables.BDD.ExecuteSelect(sSQL, "Encaissement", dstEncaissement) = False Then
			msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		ElseIf TraitementAnnule = True Then
			Return Nothing
		End If

		'Les préparations sur le titre
		Dim sTitreCreance As String = ""
		Dim sTitreMoyPaiement As String = ""
		Dim iNumElement As Integer = 0

		' No selection and a full selection both mean "all", so no subtitle is added. With exactly
		' one selection, Valeur holds a single id that Integer.Parse can read. Its label is found
		' in column 1 of the grid row whose column 0 matches.
		Select Case grdEncaissementMoyPaiement.NbSelect
			Case 0, grdEncaissementMoyPaiement.NbLignes
				sTitreMoyPaiement = ""
			Case 1 'un seul
				iNumElement = Integer.Parse(grdEncaissementMoyPaiement.Valeur)
				For Each dtrSelect In CType(grdEncaissementMoyPaiement.DataSource, DataTable).Rows
					If dtrSelect(0) = iNumElement Then
						sTitreMoyPaiement = vbCrLf & "PAR " & dtrSelect(1)
					End If
				Next
			Case Else
				sTitreMoyPaiement = vbCrLf & "POUR PLUSIEURS MOYENS DE PAIEMENT"
		End Select

		' Same rule as the payment-means subtitle, applied to the period grid.
		Select Case grdEditionGestionFinancePeriode.NbSelect
			Case 0, grdEditionGestionFinancePeriode.NbLignes 'toutes
				sTitreCreance = ""
			Case 1 'un seul
				iNumElement = Integer.Parse(grdEditionGestionFinancePeriode.Valeur)
				For Each dtrSelect In CType(grdEditionGestionFinancePeriode.DataSource, DataTable).Rows
					If dtrSelect(0) = iNumElement Then
						sTitreCreance = vbCrLf & "POUR LA PÉRIODE " & dtrSelect(1)
					End If
				Next
			Case Else
				sTitreCreance = vbCrLf & "POUR PLUSIEURS PÉRIODES"
		End Select

		' The title is ByRef, so these lines reach the caller in this order: period, payment
		' means, date range.
		sTitreEdition &= sTitreCreance & sTitreMoyPaiement
		sTitreEdition &= vbCrLf & "DU " & tsEncaissementPeriode.DateDebut & " AU " & tsEncaissementPeriode.DateFin

		Return dstEncaissement

	End Function

	#End Region

	#End Region

	#Region " Edition de l'appel du paiement "

	#Region " Déclarations "
	#End Region

	#Region " Traitements "

	''' <summary>
	''' Returns a DataSet with one table, "AppelPaiement", holding one row per eligible host with
	''' its responsible party's address and the forfait for the selected period. It asks the user
	''' before continuing if any host has no forfait.
	''' </summary>
	Private Function Edition_AppelPaiement(ByRef sTitreEdition As String) As DataSet
		Dim dstAppelPaiement As New DataSet
		Dim dtrAppelPaiement As DataRow
		Dim sModeTri As String = "ASC"
		Dim sSQL As String
		Dim sEleve As String
		Dim iNbrEleveSansForfait As Integer

		sSQL = "  SELECT EtabInfos_Num_Etab, TSF_Hote.Hote_Id, "
		sSQL &= "   (TSF_Hote.Hote_EleNom || ' ' || TSF_Hote.Hote_ElePre) AS Hote_Eleve, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
		sSQL &= "   (HI.HoteInfos_EreNom || ' ' || HI.HoteInfos_ErePre) AS Hote_Responsable, "
		sSQL &= "   HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
		' Divided by 100 as in the payments report. The value is NULL when the LEFT JOIN finds no
		' forfait, which the check below detects.
		sSQL &= "   (Forfait_Mnt_Forfait::float8)/100 AS Forfait"
		sSQL &= " FROM TSF_Hote"
		sSQL &= "   INNER JOIN TSF_HoteInfos AS HI ON HI.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
		sSQL &= "   INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id"
		sSQL &= "   INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id"
		sSQL &= "   INNER JOIN TSF_Niveau AS N ON N.Niveau_Id = D.Niveau_Id"
		sSQL &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
		sSQL &= "   INNER JOIN TSF_EtabInfos AS EI ON EI.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
		' A forfait matches on the host's regime and establishment, the category of the division's
		' level, and the selected period.
		sSQL &= "   LEFT JOIN ELRETRA_Forfait AS F ON (" & vbTab & "F.Regime_Id = TSF_Hote.Regime_Id"
		sSQL &= " " & vbTab & vbTab & vbTab & vbTab & "AND" & vbTab & "F.Etab_Id = TSF_Hote.Etab_Id"
		sSQL &= " " & vbTab & vbTab & vbTab & vbTab & "AND" & vbTab & "F.Categorie_Id = N.Categorie_Id"
		sSQL &= " " & vbTab & vbTab & vbTab & vbTab & "AND" & vbTab & "F.Periode_Id = " & cboEditionGestionFinancePeriode.Value
		sSQL &= " " & vbTab & vbTab & vbTab & vbTab & ")"
		sSQL &= " WHERE TSF_Hote.Hote_Mode IN (" & 1 & ", " & 2 & ")"
		sSQL &= "   AND TSF_Hote.Hote_EleCom = 0"
		sSQL &= "   AND D.Division_Sortante = False"
		sSQL &= "   AND TSF_Hote.Hote_Supprime = False"
		' Excludes hosts that already have a creance with a constat for this period.
		sSQL &= "   AND TSF_Hote.Hote_Id NOT IN (SELECT ELRETRA_Creance.Hote_Id FROM ELRETRA_Creance WHERE ELRETRA_Creance.Periode_Id = " & cboEditionGestionFinancePeriode.Value & " AND Creance_Constat IS NOT NULL)"

		If filterAppelPaiement.Checked Then
			sSQL &= filterAppelPaiement.WhereValue
		End If

		' Nothing or 0 falls back to all authorised establishments.
		If cboEditionGestionFinanceEtab.Value IsNot Nothing AndAlso cboEditionGestionFinanceEtab.Value > 0 Then
			sSQL &= " AND TSF_Hote.Etab_Id = " & cboEditionGestionFinanceEtab.Value
		Else
			sSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
		End If

		'Tri
		If triEditionAppelPaiement.Ordre = OrdreTri.Decroissant Then
			sModeTri = "DESC"
		End If
		If triEditionAppelPaiement.DataValue = Tri.Division Then
			' Hote_Id is the last sort key, so hosts with identical names keep a stable order.
			sSQL &= " ORDER BY Division_Divcod " & sModeTri & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Hote_Id"
		Else
			sSQL &= " ORDER BY TSF_Hote.Hote_EleNom " & sModeTri & ", TSF_Hote.Hote_ElePre " & sModeTri & ", Hote_Id"
		End If

		If Variables.BDD.ExecuteSelect(sSQL, "AppelPaiement", dstAppelPaiement) = False Then
			msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		End If

		'Vérification de l'existance de forfait
		sEleve = String.Empty
		iNbrEleveSansForfait = 0
		' Checked after the query, so a cancellation still costs one round trip but skips the
		' forfait scan and dialog.
		If TraitementAnnule Then
			Return Nothing
		End If

		' Counts every host without a forfait but lists only the first 19 names. With 25 such
		' hosts, the message reports 25 and names 19.
		For Each dtrAppelPaiement In dstAppelPaiement.Tables(0).Rows
			If IsDBNull(dtrAppelPaiement.Item("Forfait")) Then
				iNbrEleveSansForfait += 1
				If iNbrEleveSansForfait < 20 Then
					sEleve &= ControlChars.NewLine & dtrAppelPaiement.Item("Hote_Eleve")
				End If
			End If
		Next

		If iNbrEleveSansForfait > 0 Then
			' Answering No abandons the report. Yes returns the rows unchanged, including those
			' with a NULL Forfait.
			If msgBox.Show(iNbrEleveSansForfait & " élèves sont au forfait mais aucun forfait n'est défini pour leur Qualité/Catégorie sur la période '" & cboEditionGestionFinancePeriode.Texte & "'." & ControlChars.NewLine & "Souhaitez-vous quand même éditer l'appel à paiement ? " & ControlChars.NewLine & "(Il est vivement conseiller de vérifier la configuration des forfaits avant d'imprimer l'appel à paiement)" & ControlChars.NewLine & "Liste non exhaustive des élèves concernés : " & sEleve, "Erreur - Forfaits manquants", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
				Return Nothing
			End If
		End If

		' Only the period label is appended; establishment and filters do not appear in the title.
		sTitreEdition &= ControlChars.NewLine & "Période " & cboEditionGestionFinancePeriode.Texte
		Return dstAppelPaiement
	End Function

	#End Region

	#End Region

End Class
