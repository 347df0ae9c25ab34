' Builds the detail lines of the AvisDetaille edition for a set of claims. One function gathers
' the Forfait, RO, Remise and reminder lines, and the other gathers the Bourse, subsidy and
' reminder lines. Each function runs a single UNION ALL query into a named table of the caller's
' DataSet. It then walks the rows backwards to drop repeated keys and negative values, and
' replaces some amounts with ones computed by CreanceHisto for the row's host and the period
' chosen in cboEditionAvisPeriode. Both functions share the form's dProgress, iNbBoucles and
' TraitementAnnule: progress advances by a share of timeEtape, and a raised cancel flag makes them
' return False.
Imports System.Windows.Forms
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement
Imports VELRELIA.Validation
Imports VELRELIA.Ressources
Imports VELRELIA.Config

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region " Declarations"

#End Region

#Region " Edition"

    ''' <summary>
    ''' Fills the "ForfaitRO" table of ds for the claim ids in strCreances, which is pasted as is
    ''' into each IN clause, so it must be a non-empty, comma-separated id list. Returns False when
    ''' the query fails (after showing the error) or when processing is cancelled, and True
    ''' otherwise.
    ''' </summary>
    Private Function Edition_AvisDetaille_ForfaitRO(ByRef ds As DataSet, ByVal timeEtape As Integer, ByVal strCreances As String) As Boolean
        Dim requete As String
        Dim i As Integer
        Dim creance As CreanceHisto

        'Récupération des données des Forfaits + RO
        requete = " 	SELECT C.Creance_Id, C.Hote_Id,"
        requete &= "   SSC.SousCreance_Nb_Jour AS Valeur,"
        requete &= "   SousCreance_Num,"
        requete &= "   0::int AS RO_Num,"
        requete &= "   SousCreance_Constat AS Constat,"
        ' When chkAvisDetailleCacherJoursForfait is checked, the " (n j)" day-count suffix is left
        ' out of the label.
        requete &= " 	'Forfait : ' || SSC.Regime_Lib " & IIf(chkAvisDetailleCacherJoursForfait.Checked, "", "|| ' (' || SSC.SousCreance_Nb_Jour || ' j)'") & " AS Libelle,"
        ' Prorates the Forfait amount by days, casts it to whole hundredths and then divides by
        ' 100. For example, 30000 for 30 days with 10 days gives 10000, shown as 100.0.
        requete &= "   ((Forfait_Mnt_Forfait * SousCreance_Nb_Jour / Forfait_Nb_Jour)::int)::float8/100 AS Montant"
        requete &= " FROM ELRETRA_Creance AS C"
        requete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        requete &= "   INNER JOIN ELRETRA_SousCreance AS SSC ON SSC.Creance_Id = C.Creance_Id"
        requete &= "   INNER JOIN ELRETRA_Forfait ON ELRETRA_Forfait.Forfait_Id = SSC.Forfait_Id"
        requete &= " WHERE C.Creance_Id IN ( " & strCreances & " ) "
        ' Drops a sub-claim number whose day counts, summed over all its rows for the claim, come
        ' to zero; for example, a +5 row and a -5 row cancel and neither is printed. The same
        ' filter is repeated in the RO part, so the RO rows of such a sub-claim disappear too.
        requete &= "   AND 	("
        requete &= " 	SELECT SUM(ELRETRA_SousCreance.SousCreance_Nb_Jour)"
        requete &= " 	FROM ELRETRA_SousCreance"
        requete &= " 	WHERE ELRETRA_SousCreance.SousCreance_Num = SSC.SousCreance_Num"
        requete &= " 	  AND ELRETRA_SousCreance.Creance_Id = SSC.Creance_Id"
        requete &= " 	) <> 0"
        requete &= " UNION ALL "
        requete &= " SELECT C.Creance_Id, C.Hote_Id,"
        requete &= "   RO_Jour AS Valeur,"
        requete &= "   SousCreance_Num,"
        requete &= "   RO_Num,"
        requete &= "   RO_Constat AS Constat,"
        requete &= "   RO_Motif_Ro || ' (' || (RO_Jour)::int || ' j)' AS Libelle,"
        ' RO amounts are negated so they reduce the total.
        requete &= "   -(RO_Mnt_Ro)::float8/100 AS Montant"
        requete &= " FROM ELRETRA_Creance AS C"
        requete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        requete &= "   INNER JOIN ELRETRA_SousCreance AS SSC ON SSC.Creance_Id = C.Creance_Id"
        requete &= "   INNER JOIN ELRETRA_RO ON ELRETRA_Ro.SousCreance_Id = SSC.SousCreance_Id"
        requete &= " WHERE C.Creance_Id IN ( " & strCreances & " ) "
        requete &= "   AND 	("
        requete &= " 	SELECT SUM(ELRETRA_SousCreance.SousCreance_Nb_Jour)"
        requete &= " 	FROM ELRETRA_SousCreance"
        requete &= " 	WHERE ELRETRA_SousCreance.SousCreance_Num = SSC.SousCreance_Num"
        requete &= " 	  AND ELRETRA_SousCreance.Creance_Id = SSC.Creance_Id"
        requete &= " 	) <> 0"

        requete &= " UNION ALL "
        ' Remise part: the fixed SousCreance_Num 999 sorts it after every real sub-claim, and only
        ' rows with RMVar_Num 1 are taken.
        requete &= " SELECT C.Creance_Id, C.Hote_Id,"
        requete &= "   RMVar_Taux AS Valeur,"
        requete &= "   999 AS SousCreance_Num,"
        requete &= "   RMVar_Num AS RO_Num,"
        requete &= "   RMVar_Constat AS Constat,"
        ' The rate is in hundredths of a percent, so 2000 shows as 20%. A rate outside the four
        ' listed values makes the CASE null, and in PostgreSQL concatenating a null yields a null
        ' label.
        requete &= " 	'Remise : ' || CASE RMVar_Taux"
        requete &= "                    WHEN 2000 THEN '3 enfants'"
        requete &= "                    WHEN 3000 THEN '4 enfants'"
        requete &= "                    WHEN 4000 THEN '5 enfants'"
        requete &= "                    WHEN 10000 THEN '6 enfants'"
        requete &= "                  END || ' (' || (RMVar_Taux::float8/100) || '%)' AS Libelle,"
        ' Montant is left null here and filled in after the query from CreanceHisto.
        requete &= "   Null::float8 AS Montant"
        requete &= " FROM ELRETRA_Creance AS C"
        requete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        requete &= "   INNER JOIN ELRETRA_RMVar ON ELRETRA_RMVar.Creance_Id = C.Creance_Id"
        requete &= " WHERE C.Creance_Id IN ( " & strCreances & " ) "
        requete &= "   AND RMVar_Num = 1"

        requete &= " UNION ALL "
        ' Reminder part: SousCreance_Num 1000 sorts it after the Remise. RO_Num 1 to 3 is fixed
        ' per family, so the duplicate pass below keeps a single reminder per family for each
        ' claim.
        requete &= " SELECT C.Creance_Id, C.Hote_Id,"
        requete &= "   Rappel_Mnt_Rappel AS Valeur,"
        requete &= "   1000 AS SousCreance_Num,"
        requete &= " 	Case Rappel_Famille"
        requete &= "     WHEN " & ModFacture.RappelFamille.Forfait & " THEN 1"
        requete &= "     WHEN " & ModFacture.RappelFamille.Ro & " THEN 2"
        requete &= "     WHEN " & ModFacture.RappelFamille.RP & " THEN 3"
        requete &= "   End AS RO_Num,"
        requete &= "   Rappel_Constat AS Constat,"
        requete &= " 	Case Rappel_Famille"
        requete &= "     WHEN " & ModFacture.RappelFamille.Forfait & " THEN 'Rap. Forfait : ' "
        requete &= "     WHEN " & ModFacture.RappelFamille.Ro & " THEN 'Rap. RO : '"
        requete &= "     WHEN " & ModFacture.RappelFamille.RP & " THEN 'Rap. RP : '"
        requete &= "   End || Rappel_Motif AS Libelle,"
        requete &= " 	Case Rappel_Famille"
        ' Forfait reminders add to the total, while RO and RP reminders are negated.
        requete &= "     WHEN " & ModFacture.RappelFamille.Forfait & " THEN (Rappel_Mnt_Rappel::float8)/100"
        requete &= "     WHEN " & ModFacture.RappelFamille.Ro & " THEN -(Rappel_Mnt_Rappel::float8)/100"
        requete &= "     WHEN " & ModFacture.RappelFamille.RP & " THEN -(Rappel_Mnt_Rappel::float8)/100"
        requete &= "   End AS Montant"
        requete &= " FROM ELRETRA_Creance AS C"
        requete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        requete &= "   INNER JOIN ELRETRA_Rappel ON ELRETRA_Rappel.Creance_Id = C.Creance_Id"
        requete &= " WHERE C.Creance_Id IN ( " & strCreances & " ) "
        requete &= "   AND Rappel_Famille IN (" & ModFacture.RappelFamille.Forfait & "," & ModFacture.RappelFamille.Ro & "," & ModFacture.RappelFamille.RP & ")"

        ' The loop below relies on this ordering: rows with the same claim, sub-claim and RO_Num
        ' become adjacent, with the highest Constat first and then the highest Valeur.
        requete &= " ORDER BY Creance_Id, SousCreance_Num, RO_Num, Constat DESC, Valeur DESC"

        ' ExecuteSelect loads the result into ds under the name "ForfaitRO"; on failure its error
        ' message is shown and nothing is processed.
        If Not Variables.BDD.ExecuteSelect(requete, "ForfaitRO", ds) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If TraitementAnnule Then Return False

        Dim valence_precedent As Integer = -1
        Dim iSousCList_precedent As Integer = -1
        Dim iR0_Num_precedent As Integer = -1

        creance = Nothing
        ' iNbBoucles is the row count before any removal, and each iteration adds timeEtape
        ' divided by that count to the progress.
        iNbBoucles = ds.Tables("ForfaitRO").Rows.Count
        ' Walks backwards so that RemoveAt(i) never shifts rows still to be visited. Row i is
        ' compared with row i-1, so in each run of equal keys only the first row in sort order is
        ' kept. Row 0 has no predecessor and is handled after the loop.
        For i = ds.Tables("ForfaitRO").Rows.Count - 1 To 1 Step -1
            valence_precedent = ds.Tables("ForfaitRO").Rows(i - 1).Item("Creance_Id")
            iSousCList_precedent = ds.Tables("ForfaitRO").Rows(i - 1).Item("SousCreance_Num")
            iR0_Num_precedent = ds.Tables("ForfaitRO").Rows(i - 1).Item("RO_Num")
            If (ds.Tables("ForfaitRO").Rows(i).Item("Creance_Id") = valence_precedent AndAlso _
                ds.Tables("ForfaitRO").Rows(i).Item("SousCreance_Num") = iSousCList_precedent AndAlso _
                ds.Tables("ForfaitRO").Rows(i).Item("RO_Num") = iR0_Num_precedent) OrElse _
                ds.Tables("ForfaitRO").Rows(i).Item("Valeur") < 0 Then
                ds.Tables("ForfaitRO").Rows.RemoveAt(i)
            Else
                ' For a kept Remise row, the null Montant is replaced by the negated mntRP of a
                ' CreanceHisto built for the row's host and the selected period.
                If ds.Tables("ForfaitRO").Rows(i).Item("SousCreance_Num") = 999 Then
                    creance = New CreanceHisto(ds.Tables("ForfaitRO").Rows(i).Item("Hote_Id"), cboEditionAvisPeriode.Value, False)
                    ds.Tables("ForfaitRO").Rows(i).Item("Montant") = -Convert.AmountToDecimal(creance.mntRP)

                End If
            End If

            If TraitementAnnule Then Return False
            dProgress += (timeEtape / iNbBoucles)
            ' The bar moves only once accumulated progress exceeds its position by more than one,
            ' which limits redraws; the label shows one decimal, so 42.37 appears as "42.4%".
            If dProgress > fMain.ProgressBar.Position + 1 Then
                fMain.ProgressBar.Position = dProgress
                fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If
        Next i
        ' The loop skipped row 0, so only the negative-Valeur rule is applied to it here; an empty
        ' table is left as is.
        If ds.Tables("ForfaitRO").Rows.Count > 0 Then
            If ds.Tables("ForfaitRO").Rows(0).Item("Valeur") < 0 Then
                ds.Tables("ForfaitRO").Rows.RemoveAt(0)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fills the "BourseAides" table of ds for the claim ids in strCreances, with the same list
    ''' requirement and the same return values as the ForfaitRO function.
    ''' </summary>
    Private Function Edition_AvisDetaille_BourseAides(ByRef ds As DataSet, ByVal timeEtape As Integer, ByVal strCreances As String) As Boolean
        Dim i As Integer
        Dim requete As String
        Dim valence_precedent As Integer
        Dim Tri1_valence_precedent As Integer
        Dim Tri2_valence_precedent As Integer

        ' Bourse part: Tri1 -1 places these rows before every subsidy and reminder row of the
        ' claim.
        requete = " 	SELECT C.Creance_Id, C.Hote_Id,"
        requete &= "   BourseAttrib_Mnt_Bourse_Eleve AS Valeur,"
        requete &= "   -1::int AS Tri1,"
        requete &= "   0::int AS Tri2,"
        requete &= "   BourseAttrib_Constat AS Constat,"
        ' For part-based grants, a single part whose label contains 'échelon' shows the label from
        ' that word onward; otherwise the number of parts is shown. Other grants show 'taux'
        ' followed by the count.
        requete &= " 	'Bourses (' || CASE Bourse_Part "
        requete &= "     WHEN True  THEN "
        requete &= "            CASE BourseAttrib_Nb_Part = 1 AND Bourse_Lib LIKE '%échelon%' "
        requete &= "              WHEN True THEN SUBSTRING(Bourse_Lib, POSITION('échelon' IN Bourse_Lib)) "
        requete &= "              ELSE BourseAttrib_Nb_Part || ' parts' "
        requete &= "            END "
        requete &= "     WHEN False THEN 'taux ' || BourseAttrib_Nb_Part "
        requete &= "   END || ')' AS Libelle,"
        requete &= "   -(BourseAttrib_Mnt_Bourse_Eleve)::float8/100 AS Montant, "
        requete &= "   BourseAttrib_Paiement_Separe AS Paiement_Separe "
        requete &= " FROM ELRETRA_Creance AS C"
        requete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        requete &= "   INNER JOIN ELRETRA_BourseAttrib ON ELRETRA_BourseAttrib.Creance_Id = C.Creance_Id"
        requete &= "   INNER JOIN ELRETRA_Bourse ON ELRETRA_Bourse.Bourse_Id = ELRETRA_BourseAttrib.Bourse_Id"
        requete &= " WHERE C.Creance_Id IN ( " & strCreances & " ) "

        requete &= " UNION ALL "
        requete &= " SELECT C.Creance_Id, C.Hote_Id,"
        ' Valeur adds amount and rate with nulls counted as zero; it feeds only the sort and the
        ' negative-value filter.
        requete &= "   COALESCE(SubventionAttrib_Mnt,0) + COALESCE(SubventionAttrib_Taux,0) AS Valeur,"
        ' The subsidy number serves as the sort key and picks the letter Z, A, B, C or D for
        ' numbers 0 to 4; numbers above 4 get no suffix.
        requete &= "   SubventionAttrib_Num AS Tri1,"
        requete &= "   0 AS Tri2,"
        requete &= "   SubventionAttrib_Constat AS Constat,"
        requete &= "   Subvention_Lib ||"
        requete &= "   CASE "
        requete &= "     WHEN SubventionAttrib_Num = 0 THEN ' (Z:' || (SubventionAttrib_Taux::float8)/100 || '%)'"
        requete &= "     WHEN SubventionAttrib_Num = 1 THEN ' (A:' || (SubventionAttrib_Taux::float8)/100 || '%)'"
        requete &= "     WHEN SubventionAttrib_Num = 2 THEN ' (B:' || (SubventionAttrib_Taux::float8)/100 || '%)'"
        requete &= "     WHEN SubventionAttrib_Num = 3 THEN ' (C:' || (SubventionAttrib_Taux::float8)/100 || '%)'"
        requete &= "     WHEN SubventionAttrib_Num = 4 THEN ' (D:' || (SubventionAttrib_Taux::float8)/100 || '%)'"
        requete &= "     WHEN SubventionAttrib_Num > 4 THEN ''"
        requete &= "   END AS Libelle,"
        ' For subsidy numbers 0 to 4, this amount is overwritten after the query from
        ' CreanceHisto.
        requete &= "   -(SubventionAttrib_Mnt)::float8/100 AS Montant, "
        requete &= "   SubventionAttrib_Paiement_Separe AS Paiement_Separe "
        requete &= " FROM ELRETRA_Creance AS C"
        requete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        requete &= "   INNER JOIN ELRETRA_SubventionAttrib ON ELRETRA_SubventionAttrib.Creance_Id = C.Creance_Id"
        requete &= "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id"
        requete &= " WHERE C.Creance_Id IN ( " & strCreances & " ) "

        requete &= " UNION ALL "
        requete &= " SELECT C.Creance_Id, C.Hote_Id,"
        requete &= "   Rappel_Mnt_Rappel AS Valeur,"
        ' Reminders use Tri1 1000 so they sort last. Tri2 adds the subsidy id (0 when there is
        ' none) to the family, so the duplicate key depends on both the family and the subsidy.
        requete &= "   1000 AS Tri1,"
        requete &= "   Rappel_Famille + COALESCE(ELRETRA_Rappel.Subvention_Id,0) AS Tri2,"
        requete &= "   Rappel_Constat AS Constat,"
        requete &= " 	Case Rappel_Famille"
        requete &= "     WHEN " & ModFacture.RappelFamille.Bourse & " THEN 'Rap. Bourse : '"
        requete &= "     WHEN " & ModFacture.RappelFamille.Subvention & " THEN 'Rap. ' || Subvention_Lib || ' : ' "
        requete &= "   End || Rappel_Motif AS Libelle,"
        requete &= "   -(Rappel_Mnt_Rappel::float8)/100 AS Montant, "
        requete &= "   Rappel_Paiement_Separe AS Paiement_Separe "
        requete &= " FROM ELRETRA_Creance AS C"
        requete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        requete &= "   INNER JOIN ELRETRA_Rappel ON ELRETRA_Rappel.Creance_Id = C.Creance_Id"
        ' The LEFT JOIN keeps Bourse reminders, which have no subsidy; their Subvention_Lib is
        ' null, but only the Subvention branch of the label uses it.
        requete &= "   LEFT JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_Rappel.Subvention_Id"
        requete &= " WHERE C.Creance_Id IN ( " & strCreances & " ) "
        requete &= " AND Rappel_Famille IN (" & ModFacture.RappelFamille.Bourse & ", " & ModFacture.RappelFamille.Subvention & ")"
        ' As in ForfaitRO, rows with equal Creance_Id, Tri1 and Tri2 become adjacent, with the
        ' highest Constat first and then the highest Valeur.
        requete &= " ORDER BY Creance_Id, Tri1, Tri2, Constat DESC, Valeur DESC"

        If Not Variables.BDD.ExecuteSelect(requete, "BourseAides", ds) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If TraitementAnnule Then Return False

        ' These starting values are overwritten before first use.
        valence_precedent = -1
        Tri1_valence_precedent = -2
        Tri2_valence_precedent = -1

        ' The first pass only removes rows: repeated keys (keeping the first row in sort order)
        ' and negative Valeur rows, walking backwards so indexes stay valid. Progress is not
        ' advanced in this pass.
        For i = ds.Tables("BourseAides").Rows.Count - 1 To 1 Step -1
            valence_precedent = ds.Tables("BourseAides").Rows(i - 1).Item("Creance_Id")
            Tri1_valence_precedent = ds.Tables("BourseAides").Rows(i - 1).Item("Tri1")
            Tri2_valence_precedent = ds.Tables("BourseAides").Rows(i - 1).Item("Tri2")
            If (ds.Tables("BourseAides").Rows(i).Item("Creance_Id") = valence_precedent AndAlso _
                ds.Tables("BourseAides").Rows(i).Item("Tri1") = Tri1_valence_precedent AndAlso _
                ds.Tables("BourseAides").Rows(i).Item("Tri2") = Tri2_valence_precedent) OrElse _
                ds.Tables("BourseAides").Rows(i).Item("Valeur") < 0 Then
                ds.Tables("BourseAides").Rows.RemoveAt(i)
            End If
            If TraitementAnnule Then Return False
        Next i

        Dim creance As CreanceHisto

        ' Counted after the removals; the second loop visits every remaining row, including row 0,
        ' so progress advances by exactly timeEtape. When no rows remain, the loop does not run.
        iNbBoucles = ds.Tables("BourseAides").Rows.Count

        For i = ds.Tables("BourseAides").Rows.Count - 1 To 0 Step -1
            ' Only subsidy rows numbered 0 to 4 qualify; Bourse rows (-1), higher subsidy numbers
            ' and reminders (1000) keep their query amount.
            If ds.Tables("BourseAides").Rows(i).Item("Tri1") >= 0 AndAlso _
                ds.Tables("BourseAides").Rows(i).Item("Tri1") < 5 Then
                ' A new CreanceHisto is built for each qualifying row from its host and the
                ' selected period, and the amount for the row's subsidy letter is negated into
                ' Montant.
                creance = New CreanceHisto(ds.Tables("BourseAides").Rows(i).Item("Hote_Id"), cboEditionAvisPeriode.Value, False)
                Select Case ds.Tables("BourseAides").Rows(i).Item("Tri1")
                    Case 0
                        ds.Tables("BourseAides").Rows(i).Item("Montant") = -Convert.AmountToDecimal(creance.mntSubvTauxZ)
                    Case 1
                        ds.Tables("BourseAides").Rows(i).Item("Montant") = -Convert.AmountToDecimal(creance.mntSubvTauxA)
                    Case 2
                        ds.Tables("BourseAides").Rows(i).Item("Montant") = -Convert.AmountToDecimal(creance.mntSubvTauxB)
                    Case 3
                        ds.Tables("BourseAides").Rows(i).Item("Montant") = -Convert.AmountToDecimal(creance.mntSubvTauxC)
                    Case 4
                        ds.Tables("BourseAides").Rows(i).Item("Montant") = -Convert.AmountToDecimal(creance.mntSubvTauxD)
                End Select
            End If
            If TraitementAnnule Then Return False
            dProgress += (timeEtape / iNbBoucles)
            If dProgress > fMain.ProgressBar.Position + 1 Then
                fMain.ProgressBar.Position = dProgress
                fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If
        Next i

        ' The removal pass never visited row 0, so the negative-Valeur rule is applied to it here.
        If ds.Tables("BourseAides").Rows.Count > 0 Then
            If ds.Tables("BourseAides").Rows(0).Item("Valeur") < 0 Then
                ds.Tables("BourseAides").Rows.RemoveAt(0)
            End If
        End If

        Return True
    End Function

#End Region

End Class
