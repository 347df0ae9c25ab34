' Builds the datasets behind two official-document printouts for a variable subsidy, for the
' period, establishment and subsidy chosen in the form's combo boxes. Each function runs one SQL
' select into a "Hote" table, ordered by the sort control. It then walks the rows from last to
' first and recomputes each claim's subsidy with ELRETRA.CalculerMntSubventionVar. If the
' recomputed amount differs from the stored attribution, it shows a message and exits, returning
' Nothing. The first function spreads the amount over every regime in "QualiteCreance", inserting
' extra rows, and appends a recap table; the second derives reduction and prices from the first
' regime's flat rate.
Imports Infragistics.Win.UltraWinGrid

Imports VELRELIA.[Global]
Imports VELRELIA.Forms
Imports Convert = VELRELIA.Conversion.Convert

Partial Public Class frmSubventionVar
    Inherits FormTS


#Region " Code généré par le Concepteur Windows Form "

#End Region

  ''' <summary>
  ''' Returns the "Hote" table with one row per claim and regime, plus recall rows and the table
  ''' from GetTableRecapParTranche, or Nothing if the select, the recomputation or the amount check
  ''' fails for any row.
  ''' </summary>
  Private Function EditionDocumentOfficielCalbevia() As DataSet
    Dim MyDRowOr, MyDRow As DataRow
    Dim MyDs As New DataSet()
    Dim MyDsD As DataSet
    Dim intRes As Integer
    Dim Msg, MygroupBy, Temp As String
    Dim SubventionId As Integer = cboSubventionVarEdition.Value
    Dim intMntSubvDiponible As Integer

    ' The detail columns are typed nulls so that both halves of the UNION line up and the
    ' DataTable gets columns that the loop below fills per regime; Rappel is False here so those
    ' rows are expanded.
    temp = _
      "  SELECT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Creance_Nb_Enfants_Charge, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, "
    ' The summed rate is divided by 100 and formatted as text, so a summed RMVar_Taux of 1500
    ' shows as 15.
    temp += "   TO_CHAR((RMVar_Taux::float8 / 100.0), '999') As RemisePrincipe, "
    temp += "   SUM(SubventionAttrib_Mnt) As SubventionAttrib_Mnt, "
    '-- Ajout des champs du détail de l'attribution
    temp += "   null::numeric AS Regime_Id, "
    temp += "   null::text AS Regime_Lib, "
    temp += "   null::float8 AS NbJours, "
    temp += "   null::float8 AS NbJoursForfait, "
    temp += "   null::float8 AS NbJoursRO, "
    temp += "   null::float8 AS MntAideRetenu, "
    temp += "   null::numeric AS TrancheRetenue, "
    temp += "   null::text AS TrancheRetenue_Lib, "
    temp += "   null::boolean AS BaseSurJour, "
    temp += "   null::float8 As MntSubventionAttrib, "
    temp += "   False::bool AS Rappel, "
    temp += "   null::text AS Rappel_Motif "
    temp += " FROM ELRETRA_Creance"
    temp += "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
    temp += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
    ' Rates are summed per claim over RMVar_Num = 1 before joining, so each claim matches at most
    ' one rate row; the LEFT JOIN keeps claims with no rate, leaving RemisePrincipe null.
    temp += "   LEFT JOIN (SELECT Creance_Id, SUM(RMVar_Taux) AS RMVar_Taux FROM ELRETRA_RMVar WHERE RMVar_Num = 1 GROUP BY Creance_Id) AS RMVAR ON RMVAR.Creance_Id = ELRETRA_Creance.Creance_Id"
    ' The INNER JOIN keeps only claims that have attribution rows for the selected subsidy.
    temp += "   INNER JOIN ELRETRA_SubventionAttrib ON (ELRETRA_SubventionAttrib.Creance_Id = ELRETRA_Creance.Creance_Id AND ELRETRA_SubventionAttrib.Subvention_Id = " & SubventionId & ")"
    temp += " WHERE ELRETRA_Creance.Periode_Id = " & cboPeriodeEdition.Value
    temp += "   AND TSF_Hote.Etab_Id = " & cboEtabEdition.Value
    ' The chosen establishment must also be in the Autorisation.GetListEtab list; otherwise the
    ' select returns no rows.
    temp += "   AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
    temp += " GROUP BY ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Creance_Nb_Enfants_Charge, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, RMVar_Taux "
    ' Claims whose attributions sum to zero or less are dropped.
    temp += " HAVING (SUM(ELRETRA_SubventionAttrib.SubventionAttrib_Mnt) > 0)"

    '-- Union Rappel
    temp += " UNION "
    ' The recall half sums Rappel_Mnt_Rappel per claim and per motif, so one claim can produce
    ' several recall rows; only recalls with Rappel_Famille 5 are taken. Its unnamed last column
    ' takes the name Rappel_Motif from the first half of the UNION.
    temp += " SELECT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Creance_Nb_Enfants_Charge, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, "
    temp += "   TO_CHAR((RMVar_Taux::float8 / 100.0), '999') As RemisePrincipe, "
    temp += "   SUM(Rappel_Mnt_Rappel) As SubventionAttrib_Mnt, "
    '-- Ajout des champs du détail de l'attribution
    temp += "   null::numeric AS Regime_Id, "
    temp += "   null::text AS Regime_Lib, "
    temp += "   null::float8 AS NbJours, "
    temp += "   null::float8 AS NbJoursForfait, "
    temp += "   null::float8 AS NbJoursRO, "
    temp += "   null::float8 AS MntAideRetenu, "
    temp += "   null::numeric AS TrancheRetenue, "
    temp += "   null::text AS TrancheRetenue_Lib, "
    temp += "   null::boolean AS BaseSurJour, "
    ' Recall rows get their displayed amount here rather than in the loop, for example 2550
    ' becomes 25.5.
    temp += "   (SUM(Rappel_Mnt_Rappel)::float8 / 100.0)::float8 As MntSubventionAttrib, "
    temp += "   True::bool AS Rappel, "
    temp += "   'Rappel : ' || Rappel_Motif "
    temp += " FROM ELRETRA_Creance"
    temp += "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
    temp += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
    temp += "   LEFT JOIN (SELECT Creance_Id, SUM(RMVar_Taux) AS RMVar_Taux FROM ELRETRA_RMVar WHERE RMVar_Num = 1 GROUP BY Creance_Id) AS RMVAR ON RMVAR.Creance_Id = ELRETRA_Creance.Creance_Id"
    temp += "   INNER JOIN ELRETRA_Rappel ON (ELRETRA_Rappel.Creance_Id = ELRETRA_Creance.Creance_Id AND ELRETRA_Rappel.Subvention_Id = " & SubventionId & " AND ELRETRA_Rappel.Rappel_Famille = " & 5 & ")"
    temp += " WHERE ELRETRA_Creance.Periode_Id = " & cboPeriodeEdition.Value
    temp += "   AND TSF_Hote.Etab_Id = " & cboEtabEdition.Value
    temp += "   AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
    temp += " GROUP BY ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Creance_Nb_Enfants_Charge, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, RMVar_Taux, ELRETRA_Rappel.Rappel_Motif "
    temp += " HAVING (SUM(ELRETRA_Rappel.Rappel_Mnt_Rappel) > 0)"

    ' The ORDER BY applies to the whole UNION; the chosen direction affects only the first key,
    ' and names always follow in ascending order.
    Dim Tri As VELRELIA.[Global].Tri = triDocumentOfficiel.DataValue
    If Tri = VELRELIA.[Global].Tri.Division Then
      MygroupBy = " ORDER BY Division_Divcod " & triDocumentOfficiel.Ordre.ToString() & ", Hote_EleNom, Hote_ElePre "
    Else
      MygroupBy = " ORDER BY Hote_EleNom " & triDocumentOfficiel.Ordre.ToString() & ", Hote_ElePre "
    End If

    temp = temp & MygroupBy

    ' On failure the error is shown and the function returns Nothing.
    If Not Variables.BDD.ExecuteSelect(temp, "Hote", MyDs) Then
      MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Function
    End If

    Dim regim1erRec As DataRow

    MyDsD = Nothing
    ' Walking backwards lets rows be inserted after row i without shifting the index of any row
    ' still to be visited.
    For i As Integer = MyDs.Tables("Hote").Rows.Count - 1 To 0 Step -1
      MyDsD = Nothing
      MyDRowOr = MyDs.Tables("Hote").Rows(i)
      ' Recall rows keep their null detail columns and are not checked against the computed
      ' amount.
      If Not MyDRowOr("Rappel") Then


        ' MyDsD is cleared before each call so that a call that leaves it unset fails the check
        ' below, instead of reusing the previous claim's detail.
        intRes = VELRELIA.[Global].ELRETRA.CalculerMntSubventionVar(CInt(MyDRowOr("Creance_Id")), SubventionId, MyDsD)

        ' A negative result or an empty "QualiteCreance" table stops the whole edition, not just
        ' this row.
        If intRes < 0 OrElse (MyDsD Is Nothing OrElse MyDsD.Tables("QualiteCreance").Rows.Count = 0) Then
          Msg = "Une erreur est survenue lors du calcul du détail de l'attribution"
          Msg += vbNewLine + "de cette aide à " & MyDRowOr("Hote_Elenom") & " " & MyDRowOr("Hote_Elepre")
          msgBox.Show(Msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Exit Function
        End If

        ' The recomputed amount must equal the summed attribution; any difference stops the
        ' edition and asks the user to correct the amount or rerun the attribution.
        If intRes <> MyDRowOr("SubventionAttrib_Mnt") Then
          Msg = CStr(MyDRowOr("Hote_Elenom") & " " & MyDRowOr("Hote_Elepre")) & " a actuellement une attribution de " & Convert.AmountToDecimal(MyDRowOr("SubventionAttrib_Mnt")) & Environnement.Environnement.GetCurrencySymbol()
          Msg = Msg & vbNewLine & "Pourtant ses droits actuels semblent lui donner plutôt " & Convert.AmountToDecimal(intRes) & Environnement.Environnement.GetCurrencySymbol()
          Msg = Msg & vbNewLine
          Msg = Msg & vbNewLine & "Vous devez modifier son montant d'aide ou simplement relancer un"
          Msg = Msg & vbNewLine & "calcul d'attribution de cette aide pour corriger ce problème."
          msgBox.Show(Msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Exit Function
        End If


        ' The remaining budget is consumed regime by regime in the order of the "QualiteCreance"
        ' rows.
        intMntSubvDiponible = intRes

        '-- Récupération des informations dans le 1er regime trouvé
        regim1erRec = MyDsD.Tables("QualiteCreance").Rows(0)

        ' The first regime's details go into the claim's own row.
        MyDRowOr("Regime_Id") = regim1erRec("Regime_Id")
        MyDRowOr("Regime_Lib") = regim1erRec("Regime_Lib")
        MyDRowOr("NbJours") = regim1erRec("NbJours")
        MyDRowOr("NbJoursForfait") = regim1erRec("NbJoursForfait")
        MyDRowOr("NbJoursRO") = regim1erRec("NbJoursRO")
        MyDRowOr("MntAideRetenu") = Convert.AmountToDecimal(regim1erRec("MntAideRetenu"))
        MyDRowOr("TrancheRetenue") = regim1erRec("TrancheRetenue")
        MyDRowOr("TrancheRetenue_Lib") = regim1erRec("TrancheRetenue_Lib")
        MyDRowOr("BaseSurJour") = regim1erRec("BaseSurJour")


        '-- Calcul du montant de la subvention pour le regime en cours
        If regim1erRec("MntAideRetenu") * regim1erRec("NbJours") > intMntSubvDiponible Then
          ' A regime costs MntAideRetenu × NbJours and gets at most what remains. With a budget of
          ' 10000, a first regime of 1500 × 4 = 6000 takes 6000 and leaves 4000. A next regime of
          ' 1500 × 5 = 7500 then takes only 4000, and every later regime gets 0.
          MyDRowOr("MntSubventionAttrib") = Convert.AmountToDecimal(intMntSubvDiponible)
          intMntSubvDiponible = 0
        Else
          MyDRowOr("MntSubventionAttrib") = Convert.AmountToDecimal(regim1erRec("MntAideRetenu") * regim1erRec("NbJours"))
          intMntSubvDiponible = intMntSubvDiponible - regim1erRec("MntAideRetenu") * regim1erRec("NbJours")
        End If

        ' Each further regime becomes a new row carrying the claim's identifying columns; with a
        ' single regime this loop does nothing.
        For j As Integer = 1 To MyDsD.Tables("QualiteCreance").Rows.Count - 1
          regim1erRec = MyDsD.Tables("QualiteCreance").Rows(j)

          MyDRow = MyDs.Tables("Hote").NewRow()
          MyDRow("Creance_Id") = MyDRowOr("Creance_Id")
          MyDRow("Hote_Id") = MyDRowOr("Hote_Id")
          MyDRow("Creance_Nb_Enfants_Charge") = MyDRowOr("Creance_Nb_Enfants_Charge")
          MyDRow("Hote_Elenom") = MyDRowOr("Hote_Elenom")
          MyDRow("Hote_Elepre") = MyDRowOr("Hote_Elepre")
          MyDRow("Division_Divcod") = MyDRowOr("Division_Divcod")
          MyDRow("RemisePrincipe") = MyDRowOr("RemisePrincipe")
          MyDRow("SubventionAttrib_Mnt") = MyDRowOr("SubventionAttrib_Mnt")
          MyDRow("MntSubventionAttrib") = MyDRowOr("MntSubventionAttrib")

          '-- Ajout des valeurs du détail du suivant
          MyDRow("Regime_Id") = regim1erRec("Regime_Id")
          MyDRow("Regime_Lib") = regim1erRec("Regime_Lib")
          MyDRow("NbJours") = regim1erRec("NbJours")
          MyDRow("NbJoursForfait") = regim1erRec("NbJoursForfait")
          MyDRow("NbJoursRO") = regim1erRec("NbJoursRO")
          MyDRow("MntAideRetenu") = Convert.AmountToDecimal(regim1erRec("MntAideRetenu"))
          MyDRow("TrancheRetenue") = regim1erRec("TrancheRetenue")
          MyDRow("TrancheRetenue_Lib") = regim1erRec("TrancheRetenue_Lib")
          MyDRow("BaseSurJour") = regim1erRec("BaseSurJour")

          '-- Calcul du montant de la subvention pour le regime en cours
          If regim1erRec("MntAideRetenu") * regim1erRec("NbJours") > intMntSubvDiponible Then
            MyDRow("MntSubventionAttrib") = Convert.AmountToDecimal(intMntSubvDiponible)
            intMntSubvDiponible = 0
          Else
            MyDRow("MntSubventionAttrib") = Convert.AmountToDecimal(regim1erRec("MntAideRetenu") * regim1erRec("NbJours"))
            intMntSubvDiponible = intMntSubvDiponible - regim1erRec("MntAideRetenu") * regim1erRec("NbJours")
          End If

          ' Inserting at i + j places the extra rows straight after the original row, in regime
          ' order.
          MyDs.Tables("Hote").Rows.InsertAt(MyDRow, i + j)
        Next
      End If
    Next i

    ' The recap table is added only when every claim passed both checks.
    MyDs.Tables.Add(GetTableRecapParTranche(CInt(cboPeriodeEdition.Value), CInt(cboEtabEdition.Value), SubventionId, ""))
    Return MyDs
  End Function

  ''' <summary>
  ''' Returns the "Hote" table with the reduction percentage, the price before aid and the
  ''' applicable price per claim, or Nothing on the first failure.
  ''' </summary>
  Private Function EditionDocumentOfficielEVDEBEX() As DataSet
    Dim MyDRowOr As DataRow
    Dim MyDRow As DataRow
    Dim MyDs As New DataSet()
    Dim MyDsD As DataSet
    Dim intRes As Integer
    Dim Msg, MygroupBy, Temp As String
    Dim SubventionId As Integer = cboSubventionVarEdition.Value

    ' Revenue and amount are cast to float8 so that the converted values written back in the loop
    ' fit their columns.
    temp = _
      "  SELECT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, Creance_Revenu_Fiscal::float8 AS Creance_Revenu_Fiscal, "
    temp += "   SUM(SubventionAttrib_Mnt)::float8 As SubventionAttrib_Mnt, "
    temp += "   null::float8 AS PourcentageReduction, "
    temp += "   null::float8 AS TarifAvantAide, "
    temp += "   null::float8 AS TarifApplicable "
    temp += " FROM ELRETRA_Creance"
    temp += "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
    temp += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
    ' Although this is a LEFT JOIN, the HAVING clause still drops claims without attribution rows,
    ' because their SUM is null.
    temp += "   LEFT JOIN ELRETRA_SubventionAttrib ON (ELRETRA_SubventionAttrib.Creance_Id = ELRETRA_Creance.Creance_Id AND ELRETRA_SubventionAttrib.Subvention_Id = " & SubventionId & ")"
    temp += " WHERE ELRETRA_Creance.Periode_Id = " & cboPeriodeEdition.Value
    temp += "   AND TSF_Hote.Etab_Id = " & cboEtabEdition.Value
    temp += "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
    temp += " GROUP BY ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, Creance_Revenu_Fiscal "
    temp += " HAVING (SUM(ELRETRA_SubventionAttrib.SubventionAttrib_Mnt) > 0)"

    Dim Tri As VELRELIA.[Global].Tri = triDocumentOfficiel.DataValue
    If Tri = VELRELIA.[Global].Tri.Division Then
      MygroupBy = " ORDER BY Division_Divcod " & triDocumentOfficiel.Ordre.ToString() & ", Hote_EleNom, Hote_ElePre "
    Else
      MygroupBy = " ORDER BY Hote_EleNom " & triDocumentOfficiel.Ordre.ToString() & ", Hote_ElePre "
    End If

    temp = temp & MygroupBy

    If Not Variables.BDD.ExecuteSelect(temp, "Hote", MyDs) Then
      MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Function
    End If

    Dim forfait1Jour As Integer = 0
    Dim tarifAidante As Integer = 0

    MyDsD = Nothing
    ' No rows are inserted here, but the backward walk means a mismatch is reported for the last
    ' row in sort order first.
    For i As Integer = MyDs.Tables("Hote").Rows.Count - 1 To 0 Step -1
      MyDsD = Nothing
      MyDRowOr = MyDs.Tables("Hote").Rows(i)

      ' The same recomputation and checks as in the first edition apply.
      intRes = VELRELIA.[Global].ELRETRA.CalculerMntSubventionVar(CInt(MyDRowOr("Creance_Id")), SubventionId, MyDsD)

      If intRes < 0 OrElse (MyDsD Is Nothing OrElse MyDsD.Tables("QualiteCreance").Rows.Count = 0) Then
        Msg = "Une erreur est survenue lors du calcul du détail de l'attribution"
        Msg += vbNewLine + "de cette aide à " & MyDRowOr("Hote_Elenom") & " " & MyDRowOr("Hote_Elepre")
        msgBox.Show(Msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Function
      End If

      If intRes <> MyDRowOr("SubventionAttrib_Mnt") Then
        Msg = CStr(MyDRowOr("Hote_Elenom") & " " & MyDRowOr("Hote_Elepre")) & " a actuellement une attribution de " & Convert.AmountToDecimal(MyDRowOr("SubventionAttrib_Mnt")) & Environnement.Environnement.GetCurrencySymbol()
        Msg = Msg & vbNewLine & "Pourtant ses droits actuels semblent lui donner plutôt " & Convert.AmountToDecimal(intRes) & Environnement.Environnement.GetCurrencySymbol()
        Msg = Msg & vbNewLine
        Msg = Msg & vbNewLine & "Vous devez modifier son montant d'aide ou simplement relancer un"
        Msg = Msg & vbNewLine & "calcul d'attribution de cette aide pour corriger ce problème."
        msgBox.Show(Msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Function
      End If

      ' Only the first regime row is used for the prices.
      MyDRow = MyDsD.Tables("QualiteCreance").Rows(0)

      ' The first row of the flat rate returned by SelectForfait gives the one-day price
      ' Forfait_Mnt_1jRO.
      Dim msDs As DataSet = SelectForfait(CInt(MyDRow("Forfait_Id")))
      forfait1Jour = msDs.Tables(0).Rows(0)("Forfait_Mnt_1jRO")
      ' With a one-day price of 5000 and MntAideRetenu of 1500, tarifAidante is 3500 and
      ' PourcentageReduction is (5000 − 3500) × 100 / 5000 = 30. Because 100.0 makes this a
      ' floating division, a price of 0 yields an infinite or NaN percentage instead of raising an
      ' error.
      tarifAidante = forfait1Jour - MyDRow("MntAideRetenu")

      ' The amounts are converted in place only after the comparison with intRes, which needs the
      ' raw stored value.
      MyDRowOr("Creance_Revenu_Fiscal") = Convert.AmountToDecimal(MyDRowOr("Creance_Revenu_Fiscal"))
      MyDRowOr("SubventionAttrib_Mnt") = Convert.AmountToDecimal(MyDRowOr("SubventionAttrib_Mnt"))

      MyDRowOr("PourcentageReduction") = ((forfait1Jour - tarifAidante) * 100.0) / forfait1Jour
      MyDRowOr("TarifAvantAide") = Convert.AmountToDecimal(forfait1Jour)
      MyDRowOr("TarifApplicable") = Convert.AmountToDecimal(tarifAidante)
    Next

    ' Unlike the first edition, no recap table is appended.
    Return MyDs
  End Function

End Class
