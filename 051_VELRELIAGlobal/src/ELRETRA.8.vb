' Reads subsidy attribution rows for a receivable from the database through BDD.ExecuteSelect and
' turns them into filtered lists, yes/no answers and totals. In the SQL, rows with
' SubventionAttrib_Num above 4 carry amounts (SubventionAttrib_Mnt), and rows numbered 0 to 4
' carry rates (SubventionAttrib_Taux) for the slots named Z, A, B, C and D.
' SelectListeSubventionMnt builds the list of current amounts, and the two Has… checks walk that
' list; the second also queries IsSubventionVariableSansExcedent for each candidate row. The
' totals methods hand their results back through ByRef parameters and return a Boolean. Whenever a
' query fails, the method shows BDD.ErrorMessage in a message box and returns Nothing, False or
' -1.
Partial Public Class ELRETRA


#Region "Subvention"

	''' <summary>Récupère la liste des derniers montants actualisés de subvention d'une créance</summary>
	''' <param name="_Creance_Id">Identifiant de la créance</param>
	''' <returns>Les montants actualisés des subventions de la créance</returns>
	Public Shared Function SelectListeSubventionMnt(ByVal _Creance_Id As Integer) As DataSet
           Dim Dt As New DataSet
           Dim SQL As String

           ' A row is kept only if its amount equals the sum of all amounts sharing its
           ' SubventionAttrib_Num and créance, and that sum is not zero. Example: for number 5
           ' with rows 300, -300 and 250, the sum is 250, so only the 250 row survives. For rows
           ' 200, -200 and 200, the sum is 200 and two rows match; the loop below reduces them to
           ' one.
           SQL = "  SELECT SubventionAttrib_Id, Creance_Id, ELRETRA_SubventionAttrib.Subvention_Id, ELRETRA_SubventionAttrib.SubventionMotif_Id, SubventionMotif_Lib, "
           SQL &= "      SubventionAttrib_Mnt, "
           SQL &= "      SubventionAttrib_Constat, SubventionAttrib_Num, "
           SQL &= "      SubventionAttrib_Paiement_Separe, SubventionAttrib_Avant_RP, "
           SQL &= "      ELRETRA_Source.Source_Id, ELRETRA_Source.Compte_Id, ELRETRA_Source.TypeAvance_Id, "
           SQL &= "      ELRETRA_SubventionVar.SubventionVar_Id "
           SQL &= " FROM ELRETRA_SubventionAttrib "
           SQL &= "   INNER JOIN ELRETRA_SubventionMotif ON ELRETRA_SubventionMotif.SubventionMotif_Id = ELRETRA_SubventionAttrib.SubventionMotif_Id "
           SQL &= "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id "
           SQL &= "   INNER JOIN ELRETRA_Source ON ELRETRA_Source.Source_Id = ELRETRA_Subvention.Source_Id "
           ' LEFT JOIN so that subsidies without a variable part still appear, with
           ' SubventionVar_Id left as DBNull; the Has… methods test exactly that null.
           SQL &= "   LEFT JOIN ELRETRA_SubventionVar ON ELRETRA_Subvention.SubventionVar_Id = ELRETRA_SubventionVar.SubventionVar_Id "
           ' The integer identifier is formatted straight into the SQL text.
           SQL &= " WHERE ELRETRA_SubventionAttrib.Creance_Id = " & _Creance_Id
           SQL &= "   AND ELRETRA_SubventionAttrib.SubventionAttrib_Mnt Is Not Null "
		' Numbers 0 to 4 hold rates rather than amounts (see GetTotauxTauxSubventions), so only
		' the amount rows are listed here.
		SQL &= "   AND ELRETRA_SubventionAttrib.SubventionAttrib_Num > 4 "
		SQL &= "   AND ELRETRA_SubventionAttrib.SubventionAttrib_Mnt = ( "
		SQL &= vbTab & vbTab & "          SELECT SUM(SA.SubventionAttrib_Mnt) As MontantFinal "
		SQL &= "             FROM ELRETRA_SubventionAttrib AS SA "
		SQL &= "             WHERE SA.SubventionAttrib_Num = ELRETRA_SubventionAttrib.SubventionAttrib_Num "
           SQL &= "               AND SA.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id "
		SQL &= "             GROUP BY SA.SubventionAttrib_Num, SA.Creance_Id "
		SQL &= "             HAVING SUM(SA.SubventionAttrib_Mnt) <> 0 "
		SQL &= "             ) "
		' Sorting by number first puts duplicate rows of the same number next to each other.
		' Constat and Mnt descending then decide which of them comes first, and that first row is
		' the one the loop keeps.
		SQL &= " ORDER BY SubventionAttrib_Num, SubventionAttrib_Constat DESC, SubventionAttrib_Mnt DESC "

		If BDD.ExecuteSelect(SQL, "SubventionMnt", Dt) = False Then
			msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		End If

		' Indice starts at -1, which no kept number (always above 4) can equal, so the first row
		' is always kept. nbLignesVidees counts removed rows, because the For bound is fixed at
		' the original row count while the table shrinks. Trace with numbers 5, 5, 6: i=0 keeps
		' row 0 (Indice=5). At i=1, row 1 is 5 and is removed (count 1). At i=2, row 2-1=1 now
		' holds 6 and is kept.
		Dim Indice As Integer = -1
		Dim nbLignesVidees As Integer = 0
		For i As Integer = 0 To Dt.Tables(0).Rows.Count - 1
			' The column value is compared with an Integer through late binding on Object.
			If Indice <> DirectCast(Dt.Tables(0).Rows(i - nbLignesVidees), DataRow).Item("SubventionAttrib_Num") Then
				Indice = DirectCast(Dt.Tables(0).Rows(i - nbLignesVidees), DataRow).Item("SubventionAttrib_Num")
			Else
				Dt.Tables(0).Rows.RemoveAt(i - nbLignesVidees)
				nbLignesVidees += 1
			End If
		Next

		Return Dt
       End Function

	''' <summary>Indique si la créance a au moins une subvention variable sur le montant de la créance</summary>
	''' <param name="_Creance_Id">Identifiant de la créance</param>
	''' <param name="_SubventionVar_Id">Identifiant de la subvention variable (à 0 si aucune)</param>
	''' <returns>True / False</returns>
	Public Shared Function HasSubventionVariable(ByVal _Creance_Id As Integer, Optional ByVal _SubventionVar_Id As Integer = -1) As Boolean
		' Any _SubventionVar_Id of 0 or less, including the default -1, means "any variable
		' subsidy". A positive value restricts the match to that identifier. The method returns
		' True at the first matching row, and False when the list has none.
		Dim dtMnt = SelectListeSubventionMnt(_Creance_Id)
		For Each dr As DataRow In dtMnt.Tables("SubventionMnt").Rows
			' DBNull here comes from the LEFT JOIN in SelectListeSubventionMnt, meaning the
			' subsidy has no variable part.
			If Not IsDBNull(dr("SubventionVar_Id")) Then
				If _SubventionVar_Id > 0 Then
					If dr("SubventionVar_Id") = _SubventionVar_Id Then
						Return True
					End If
				Else
					Return True
				End If
			End If
		Next
		Return False
	End Function

	''' <summary>Indique si la créance a au moins une subvention variable sans excédent sur le montant de la créance</summary>
	''' <param name="_Creance_Id">Identifiant de la créance</param>
	''' <param name="_SubventionVar_Id">Identifiant de la subvention variable (à 0 si aucune)</param>
	''' <returns>True / False</returns>
	Public Shared Function HasSubventionVariableSansExcedent(ByVal _Creance_Id As Integer, Optional ByVal _SubventionVar_Id As Integer = -1) As Boolean
		Dim UneSubventionVariableSansExcedent As Boolean = False
		Dim dtMnt = SelectListeSubventionMnt(_Creance_Id)
		' Same filtering as HasSubventionVariable, but each candidate row also costs a database
		' query to read the no-excess flag. The method returns True at the first row whose flag is
		' set.
		For Each dr As DataRow In dtMnt.Tables("SubventionMnt").Rows
			If Not IsDBNull(dr("SubventionVar_Id")) Then
				If _SubventionVar_Id > 0 Then
					If dr("SubventionVar_Id") = _SubventionVar_Id Then
						If IsSubventionVariableSansExcedent(dr("SubventionVar_Id")) Then
							Return True
						End If
					End If
				Else
					If IsSubventionVariableSansExcedent(dr("SubventionVar_Id")) Then
						Return True
					End If
				End If
			End If
		Next
		Return False
	End Function

	''' <summary>Indique si la subvention variable est sans excedent</summary>
	''' <param name="_SubventionVar_Id">Identifiant de la subvention variable</param>
	''' <returns>True/False</returns>
	Public Shared Function IsSubventionVariableSansExcedent(ByVal _SubventionVar_Id As Integer) As Boolean
		Dim Dt As New DataSet
		Dim SQL As String

		' Reads the single no-excess flag for one variable subsidy.
		SQL = "  SELECT SubventionVar_SansExcedent "
		SQL &= " FROM ELRETRA_SubventionVar "
		SQL &= " WHERE SubventionVar_Id = " & _SubventionVar_Id

		' On a query error the method returns False, so callers cannot tell an error apart from a
		' flag that is not set.
		If BDD.ExecuteSelect(SQL, "SubventionVariableSansExcedent", Dt) = False Then
			msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If
           ' False when no row exists for the identifier. Otherwise the flag goes through
           ' Conversion.Convert.SiDbNull with RetourDbNull.Faux before CBool, so a DBNull flag is
           ' not handed to CBool directly.
           Return (Dt.Tables.Count > 0 AndAlso Dt.Tables("SubventionVariableSansExcedent").Rows.Count > 0 AndAlso CBool(Conversion.Convert.SiDbNull(Dt.Tables("SubventionVariableSansExcedent").Rows(0)("SubventionVar_SansExcedent"), Conversion.Convert.RetourDbNull.Faux)))
	End Function

#Region "Subventions variables avec tranche variable basée sur une double condition baréme / rang de placement"
       ''' <summary>
       ''' Counts the attribution numbers of the créance whose subsidy is variable and has at least
       ''' one tranche with a Bareme_Id, keeping only numbers whose summed amount is positive.
       ''' Example: number 5 with 100 and -100 sums to 0 and is not counted; number 6 with 50 is
       ''' counted, so the result is 1. Returns -1 on a query error, which callers must tell apart
       ''' from 0.
       ''' </summary>
       Public Shared Function GetNbSubventionAttribAvecTranchesVariablesBaseesSurBareme(ByVal _Creance_Id As Integer) As Integer
           Dim Dt As New DataSet
           Dim SQL As String

           ' There is no SubventionAttrib_Num filter here, so rows 0 to 4 also count if their
           ' amounts sum above zero.
           SQL = "  SELECT Creance_Id, SubventionAttrib_Num, SUM(SubventionAttrib_Mnt) "
           SQL &= " FROM ELRETRA_SubventionAttrib "
           SQL &= "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id "
           SQL &= " WHERE Creance_Id = " & _Creance_Id
           SQL &= "   AND SubventionVar_Id IS NOT NULL "
		' Only variable subsidies that have a tranche with a non-null Bareme_Id qualify.
		SQL &= "   AND SubventionVar_Id IN (SELECT DISTINCT SubventionVar_Id FROM ELRETRA_SubventionVarTranche WHERE Bareme_Id IS NOT NULL)"
           SQL &= " GROUP BY Creance_Id, SubventionAttrib_Num "
           SQL &= " HAVING SUM(SubventionAttrib_Mnt) > 0 "

           If BDD.ExecuteSelect(SQL, "NbSubventionAttribVarABareme", Dt) = False Then
               msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Return -1
           End If

           Return Dt.Tables("NbSubventionAttribVarABareme").Rows.Count
       End Function
#End Region

#Region "Historique"

       ''' <summary>
       ''' Splits the amounts of rows above number 4 into three totals. Non-separate payments go to
       ''' before-RP or after-RP according to SubventionAttrib_Avant_RP, and separate payments form
       ''' the third total whatever their RP flag. Example: (separate False, before True, 100),
       ''' (False, False, 40) and (True, True, 25) give 100, 40 and 25.
       ''' </summary>
       Public Shared Function GetTotauxMntSubventions(ByVal Creance_Id As Integer, ByRef MntAvRP As Integer, ByRef MntApRP As Integer, ByRef MntSepare As Integer) As Boolean
           Dim Dt As New DataSet
           Dim SQL As String

           ' Rows whose flags match no CASE yield NULL, which SUM ignores, so they enter no total.
           SQL = "  SELECT SUM(CASE WHEN SubventionAttrib_Paiement_Separe = False AND SubventionAttrib_Avant_RP = True  THEN SubventionAttrib_Mnt End) As TotalMntSubventionAvantRP,"
           SQL &= "        SUM(CASE WHEN SubventionAttrib_Paiement_Separe = False AND SubventionAttrib_Avant_RP = False THEN SubventionAttrib_Mnt End) As TotalMntSubventionApresRP,"
           SQL &= "        SUM(CASE WHEN SubventionAttrib_Paiement_Separe = True THEN SubventionAttrib_Mnt End) As TotalMntSubventionSepare"
           SQL &= " FROM  ELRETRA_SubventionAttrib"
           SQL &= " WHERE Creance_Id = " & Creance_Id
		SQL &= "   AND SubventionAttrib_Num > 4 "

           If BDD.ExecuteSelect(SQL, "TotauxMntSubvention", Dt) = False Then
               msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Return False
           End If

           ' An aggregate without GROUP BY always returns one row, so Rows(0) exists. Its sums are
           ' DBNull when no row matched, hence the mapping to 0. The value reaches the ByRef
           ' Integer through an implicit conversion.
           MntAvRP = IIf(IsDBNull(Dt.Tables(0).Rows(0)("TotalMntSubventionAvantRP")), 0, Dt.Tables(0).Rows(0)("TotalMntSubventionAvantRP"))
           MntApRP = IIf(IsDBNull(Dt.Tables(0).Rows(0)("TotalMntSubventionApresRP")), 0, Dt.Tables(0).Rows(0)("TotalMntSubventionApresRP"))
           MntSepare = IIf(IsDBNull(Dt.Tables(0).Rows(0)("TotalMntSubventionSepare")), 0, Dt.Tables(0).Rows(0)("TotalMntSubventionSepare"))

           Return True
       End Function

       ''' <summary>
       ''' Sums the rates of non-separate rows for each slot from 0 to 4, mapped to the Z, A, B, C
       ''' and D outputs in that order. Separate-payment rates are left out of every slot.
       ''' </summary>
       Public Shared Function GetTotauxTauxSubventions(ByVal Creance_Id As Integer, ByRef TauxSubvZ As Integer, ByRef TauxSubvA As Integer, ByRef TauxSubvB As Integer, ByRef TauxSubvC As Integer, ByRef TauxSubvD As Integer) As Boolean
           Dim Dt As New DataSet
           Dim SQL As String

           SQL = "  SELECT SUM(CASE WHEN SubventionAttrib_Num = 0 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End) As TotalTauxSubventionZ,"
           SQL &= vbTab & "       SUM(CASE WHEN SubventionAttrib_Num = 1 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End) As TotalTauxSubventionA,"
           SQL &= vbTab & "       SUM(CASE WHEN SubventionAttrib_Num = 2 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End) As TotalTauxSubventionB,"
           SQL &= vbTab & "       SUM(CASE WHEN SubventionAttrib_Num = 3 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End) As TotalTauxSubventionC,"
           SQL &= vbTab & "       SUM(CASE WHEN SubventionAttrib_Num = 4 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End) As TotalTauxSubventionD"
           SQL &= " FROM ELRETRA_SubventionAttrib"
           SQL &= vbTab & "WHERE Creance_Id = " & Creance_Id
           SQL &= "   AND SubventionAttrib_Num <= 4"

           If BDD.ExecuteSelect(SQL, "TotauxTauxSubvention", Dt) = False Then
               msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Return False
           End If

           ' Every output is set on both branches, so callers never see the values they passed in
           ' after a True return.
           If Dt.Tables(0).Rows.Count > 0 Then
               TauxSubvZ = IIf(IsDBNull(Dt.Tables(0).Rows(0)("TotalTauxSubventionZ")), 0, Dt.Tables(0).Rows(0)("TotalTauxSubventionZ"))
               TauxSubvA = IIf(IsDBNull(Dt.Tables(0).Rows(0)("TotalTauxSubventionA")), 0, Dt.Tables(0).Rows(0)("TotalTauxSubventionA"))
               TauxSubvB = IIf(IsDBNull(Dt.Tables(0).Rows(0)("TotalTauxSubventionB")), 0, Dt.Tables(0).Rows(0)("TotalTauxSubventionB"))
               TauxSubvC = IIf(IsDBNull(Dt.Tables(0).Rows(0)("TotalTauxSubventionC")), 0, Dt.Tables(0).Rows(0)("TotalTauxSubventionC"))
               TauxSubvD = IIf(IsDBNull(Dt.Tables(0).Rows(0)("TotalTauxSubventionD")), 0, Dt.Tables(0).Rows(0)("TotalTauxSubventionD"))
           Else
               TauxSubvZ = 0
               TauxSubvA = 0
               TauxSubvB = 0
               TauxSubvC = 0
               TauxSubvD = 0
           End If

           Return True
       End Function

       ''' <summary>
       ''' Computes in one query the same eight values that GetTotauxMntSubventions and
       ''' GetTotauxTauxSubventions produce, with the same per-column filters. The number conditions
       ''' sit inside each CASE instead of in a WHERE clause, so amount columns and rate columns can
       ''' share a single scan.
       ''' </summary>
       Public Shared Function GetTotauxSubvention(ByVal Creance_Id As Integer, _
                                                  ByRef mntSubvAvRP As Integer, ByRef mntSubvApRP As Integer, ByRef mntSubvSepare As Integer, _
                                                  ByRef txSubvZ As Integer, ByRef txSubvA As Integer, ByRef txSubvB As Integer, ByRef txSubvC As Integer, ByRef txSubvD As Integer) As Boolean
           Dim Dt As New DataSet

           ' COALESCE turns an empty sum into 0 in SQL, which lets the reads below use CInt
           ' directly without any DBNull test.
           Dim SQL As String = "  SELECT COALESCE(SUM(CASE WHEN SubventionAttrib_Num > 4 AND SubventionAttrib_Paiement_Separe = False AND SubventionAttrib_Avant_RP = True  THEN SubventionAttrib_Mnt End), 0) As TotalMntSubventionAvantRP," & _
                               "        COALESCE(SUM(CASE WHEN SubventionAttrib_Num > 4 AND SubventionAttrib_Paiement_Separe = False AND SubventionAttrib_Avant_RP = False THEN SubventionAttrib_Mnt End), 0) As TotalMntSubventionApresRP," & _
                               "        COALESCE(SUM(CASE WHEN SubventionAttrib_Num > 4 AND SubventionAttrib_Paiement_Separe = True THEN SubventionAttrib_Mnt End), 0) As TotalMntSubventionSepare," & _
                               "        COALESCE(SUM(CASE WHEN SubventionAttrib_Num = 0 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End), 0) As TotalTauxSubventionZ," & _
                               "        COALESCE(SUM(CASE WHEN SubventionAttrib_Num = 1 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End), 0) As TotalTauxSubventionA," & _
                               "        COALESCE(SUM(CASE WHEN SubventionAttrib_Num = 2 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End), 0) As TotalTauxSubventionB," & _
                               "        COALESCE(SUM(CASE WHEN SubventionAttrib_Num = 3 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End), 0) As TotalTauxSubventionC," & _
                               "        COALESCE(SUM(CASE WHEN SubventionAttrib_Num = 4 AND SubventionAttrib_Paiement_Separe = False THEN SubventionAttrib_Taux End), 0) As TotalTauxSubventionD" & _
                               " FROM  ELRETRA_SubventionAttrib" & _
                               " WHERE Creance_Id = " & Creance_Id

           If BDD.ExecuteSelect(SQL, "TotauxSubvention", Dt) = False Then
               msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Return False
           End If

           If Dt.Tables("TotauxSubvention").Rows.Count > 0 Then
               With Dt.Tables("TotauxSubvention").Rows(0)
                   ' CInt converts each summed value to Integer.
                   mntSubvAvRP = CInt(.Item("TotalMntSubventionAvantRP"))
                   mntSubvApRP = CInt(.Item("TotalMntSubventionApresRP"))
                   mntSubvSepare = CInt(.Item("TotalMntSubventionSepare"))
                   txSubvZ = CInt(.Item("TotalTauxSubventionZ"))
                   txSubvA = CInt(.Item("TotalTauxSubventionA"))
                   txSubvB = CInt(.Item("TotalTauxSubventionB"))
                   txSubvC = CInt(.Item("TotalTauxSubventionC"))
                   txSubvD = CInt(.Item("TotalTauxSubventionD"))
               End With
           Else
               mntSubvAvRP = 0
               mntSubvApRP = 0
               mntSubvSepare = 0
               txSubvZ = 0
               txSubvA = 0
               txSubvB = 0
               txSubvC = 0
               txSubvD = 0
           End If

           Return True
       End Function

       ''' <summary>
       ''' Returns one row per advance type, holding the three amount totals of rows above number 4
       ''' (before RP, after RP, separate), ordered by TypeAvance_Num. Results come back in
       ''' dtMntSubv, which is replaced by a new DataSet before the query, so any object the caller
       ''' passed in is not filled.
       ''' </summary>
       Public Shared Function GetTotauxMntSubventionsParTypeAvance(ByVal Creance_Id As Integer, ByRef dtMntSubv As DataSet) As Boolean
           dtMntSubv = New DataSet
           Dim SQL As String

           SQL = "  SELECT ELRETRA_Source.TypeAvance_Id,"
           ' ELSE 0 makes each per-type sum numeric rather than NULL when no row of that type
           ' matches the flags.
           SQL &= "   SUM(CASE WHEN SubventionAttrib_Paiement_Separe = False AND SubventionAttrib_Avant_RP = True  THEN SubventionAttrib_Mnt ELSE 0 END) As MntSubvParTypeAvanceAvRP,"
           SQL &= "   SUM(CASE WHEN SubventionAttrib_Paiement_Separe = False AND SubventionAttrib_Avant_RP = False THEN SubventionAttrib_Mnt ELSE 0 END) As MntSubvParTypeAvanceApRP,"
           SQL &= "   SUM(CASE WHEN SubventionAttrib_Paiement_Separe = True  THEN SubventionAttrib_Mnt ELSE 0 END) As MntSubvParTypeAvanceSepare"
           SQL &= " FROM ELRETRA_SubventionAttrib"
           SQL &= "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id"
           SQL &= "   INNER JOIN ELRETRA_Source ON ELRETRA_Source.Source_Id = ELRETRA_Subvention.Source_Id"
           SQL &= "   INNER JOIN ELRETRA_TypeAvance ON ELRETRA_TypeAvance.TypeAvance_Id = ELRETRA_Source.TypeAvance_Id"
           SQL &= " WHERE Creance_Id = " & Creance_Id
		SQL &= "   AND SubventionAttrib_Num > 4"
           ' TypeAvance_Num is grouped on so it can be used in ORDER BY without being selected.
           SQL &= " GROUP BY ELRETRA_Source.TypeAvance_Id, ELRETRA_TypeAvance.TypeAvance_Num"
           ' Drops advance types whose amounts cancel out, for example +80 and -80.
           SQL &= "   HAVING SUM(SubventionAttrib_Mnt) <> 0"
           SQL &= " ORDER BY ELRETRA_TypeAvance.TypeAvance_Num"

           If BDD.ExecuteSelect(SQL, "TotauxMntSubventionsParTypeAvance", dtMntSubv) = False Then
               msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Return False
           End If

           Return True
       End Function

       ''' <summary>
       ''' For each rate slot from 0 to 4, reports the advance type whose rates for that slot add up
       ''' to a nonzero value. A slot left at 0 had no such type.
       ''' </summary>
       Public Shared Function GetTypeAvanceTauxSubventions(ByVal Creance_Id As Integer, ByRef TA_SubvZ As Integer, ByRef TA_SubvA As Integer, ByRef TA_SubvB As Integer, ByRef TA_SubvC As Integer, ByRef TA_SubvD As Integer) As Boolean
           Dim Dt As New DataSet
           Dim SQL As String

           SQL = "  SELECT SubventionAttrib_Num, TypeAvance_Id, SUM(SubventionAttrib_Taux) As TotalTauxSubvention "
           SQL &= " FROM ELRETRA_SubventionAttrib"
           SQL &= "   INNER JOIN ELRETRA_Subvention ON ELRETRA_SubventionAttrib.Subvention_Id = ELRETRA_Subvention.Subvention_Id "
           SQL &= "   INNER JOIN ELRETRA_Source ON ELRETRA_Source.Source_Id = ELRETRA_Subvention.Source_Id "
           SQL &= vbTab & "WHERE Creance_Id = " & Creance_Id
           SQL &= "   AND SubventionAttrib_Num <= 4"
           SQL &= " GROUP BY SubventionAttrib_Num, TypeAvance_Id "
           ' A slot whose rates cancel to zero for a type yields no row, so that type is not
           ' reported.
           SQL &= "   HAVING SUM(SubventionAttrib_Taux) <> 0 "

           If BDD.ExecuteSelect(SQL, "TotauxTauxSubvention", Dt) = False Then
               msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Return False
           End If

           ' The outputs are reset first, because the loop only assigns slots that have a row.
           TA_SubvZ = 0
           TA_SubvA = 0
           TA_SubvB = 0
           TA_SubvC = 0
           TA_SubvD = 0

           ' If one slot has nonzero rates under several advance types, the last row read wins.
           ' The query has no ORDER BY, so which one that is depends on the database.
           For Each dr As DataRow In Dt.Tables(0).Rows
               Select Case dr("SubventionAttrib_Num")
                   Case 0 : TA_SubvZ = dr("TypeAvance_Id")
                   Case 1 : TA_SubvA = dr("TypeAvance_Id")
                   Case 2 : TA_SubvB = dr("TypeAvance_Id")
                   Case 3 : TA_SubvC = dr("TypeAvance_Id")
                   Case 4 : TA_SubvD = dr("TypeAvance_Id")
               End Select
           Next

           Return True
       End Function

       ''' <summary>
       ''' Same as GetTypeAvanceTauxSubventions, but reports the Source_Id of the subsidy instead of
       ''' the advance type, and so needs no join to ELRETRA_Source.
       ''' </summary>
       Public Shared Function GetSourceTauxSubventions(ByVal Creance_Id As Integer, ByRef Src_SubvZ As Integer, ByRef Src_SubvA As Integer, ByRef Src_SubvB As Integer, ByRef Src_SubvC As Integer, ByRef Src_SubvD As Integer) As Boolean
           Dim Dt As New DataSet
           Dim SQL As String

           SQL = "  SELECT SubventionAttrib_Num, Source_Id, SUM(SubventionAttrib_Taux) As TotalTauxSubvention "
           SQL &= " FROM ELRETRA_SubventionAttrib"
           SQL &= "   INNER JOIN ELRETRA_Subvention ON ELRETRA_SubventionAttrib.Subvention_Id = ELRETRA_Subvention.Subvention_Id "
           SQL &= vbTab & "WHERE Creance_Id = " & Creance_Id
           SQL &= "   AND SubventionAttrib_Num <= 4"
           SQL &= " GROUP BY SubventionAttrib_Num, Source_Id "
           SQL &= "   HAVING SUM(SubventionAttrib_Taux) <> 0 "

           If BDD.ExecuteSelect(SQL, "TotauxTauxSubvention", Dt) = False Then
               msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Return False
           End If

           ' Zero means no source has a nonzero rate sum for that slot. As above, when a slot has
           ' several sources, the last row read wins.
           Src_SubvZ = 0
           Src_SubvA = 0
           Src_SubvB = 0
           Src_SubvC = 0
           Src_SubvD = 0

           For Each dr As DataRow In Dt.Tables(0).Rows
               Select Case dr("SubventionAttrib_Num")
                   Case 0 : Src_SubvZ = dr("Source_Id")
                   Case 1 : Src_SubvA = dr("Source_Id")
                   Case 2 : Src_SubvB = dr("Source_Id")
                   Case 3 : Src_SubvC = dr("Source_Id")
                   Case 4 : Src_SubvD = dr("Source_Id")
               End Select
           Next

           Return True
       End Function

#End Region

#End Region

   End Class
