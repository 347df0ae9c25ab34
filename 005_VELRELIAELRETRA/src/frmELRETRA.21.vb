' Builds the dataset behind the awarded-scholarship report for one period. One large query returns
' a row per claim and scholarship. Each row carries the summed award amounts, parts and days, the
' reminder and subsidy totals, and a formatted bank identity. A second query then runs for each
' row and replaces the subsidy amount and name with values from the subsidies tied to the
' establishment's scholarship source, adding amounts from the claim history for subsidy numbers 0
' to 4. The shared fields dProgress and TraitementAnnule and the main form's progress bar follow
' the work, and the caller's report title gets extra lines describing which scholarship types were
' selected.
Imports VELRELIA.[Global]

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Returns Nothing if a query fails or processing is cancelled after the main query; otherwise
    ''' returns the filled "BoursesAttribuees" table, and sTitreEdition, passed by reference, may
    ''' come back with extra lines.
    ''' </summary>
    Private Function Edition_BoursesAttribuees(ByRef sTitreEdition As String) As DataSet
        Dim dsBoursesAttribuees As New DataSet
        Dim dsSubvSourceBourse As DataSet
        Dim sql As String
        Dim sTri As String
        Dim dr As DataRow
        Dim sNumSubv As String
        Dim AncienneCrea As CreanceHisto

        Dim sTypeBourses As String = String.Empty

        ' Sorting defaults to ascending, and the shared progress value restarts at zero for this
        ' report.
        sTri = "ASC"
        dProgress = 0
        ' Amounts are summed and then divided by 100, so stored hundredths come back as units, for
        ' example 12345 becomes 123.45.
        sql = "  SELECT C.Creance_Id, C.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, R.Regime_Lib, D.Division_DivCod, "
        sql &= " B.Bourse_Id, B.Bourse_Lib_Court, BA.BourseAttrib_Paiement_Separe, "
        sql &= " FLOAT4(SUM(BA.BourseAttrib_Mnt_Bourse_Eleve))/100 AS BourseAttrib_Mnt_Bourse_Eleve, "
        sql &= " SUM(BA.BourseAttrib_Nb_Part) AS BourseAttrib_Nb_Part, "
        sql &= " SUM(BA.BourseAttrib_Nb_Jour) AS BourseAttrib_Nb_Jour, "


        'Récupération des rappels
        sql &= "   COALESCE((	SELECT (SUM(R.Rappel_Mnt_Rappel))::float8/100"
        sql &= " 	  FROM ELRETRA_Rappel AS R"
        sql &= " 	  WHERE Rappel_Famille = " & 4
        sql &= " 	    AND R.Creance_Id = C.Creance_Id"
        sql &= " 	    AND R.Rappel_Paiement_Separe = False"
        sql &= " 	  HAVING SUM(R.Rappel_Mnt_Rappel) <> 0"
        sql &= "   ),0)::float8 As Rappel_Bourse, "

        'Récupération des subventions
        sql &= " Null::text AS Nom_Subvention, "
        ' Counts only subsidies whose source equals the establishment's configured scholarship
        ' source and that are not paid separately; the loop later overwrites this value row by
        ' row.
        sql &= "   COALESCE((	SELECT (SUM(SA.SubventionAttrib_Mnt))::float8/100"
        sql &= " 	  FROM ELRETRA_SubventionAttrib AS SA"
        sql &= " 	    INNER JOIN ELRETRA_Subvention ON SA.Subvention_Id = ELRETRA_Subvention.Subvention_Id"
        sql &= " 	    INNER JOIN ELRETRA_Creance AS Cr ON SA.Creance_Id = Cr.Creance_Id"
        sql &= " 	    INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = Cr.Etab_Id"
        sql &= " 	  WHERE ELRETRA_Subvention.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse"
        sql &= " 	    AND Cr.Creance_Id = C.Creance_Id"
        sql &= " 	    AND SA.SubventionAttrib_Paiement_Separe = False"
        sql &= " 	  HAVING SUM(SA.SubventionAttrib_Mnt) <> 0"
        sql &= "   ),0)::float8 As Mnt_Subvention, "

        ' Family 5 reminders that are linked to a subsidy from the same scholarship source, with
        ' the same zero-to-0 handling.
        sql &= "   COALESCE((	SELECT SUM(R.Rappel_Mnt_Rappel)::float8/100"
        sql &= " 	  FROM ELRETRA_Rappel AS R "
        sql &= "       INNER JOIN ELRETRA_Subvention ON R.Subvention_Id = ELRETRA_Subvention.Subvention_Id"
        sql &= " 	    INNER JOIN ELRETRA_Creance AS Cr ON R.Creance_Id = Cr.Creance_Id"
        sql &= " 	    INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = Cr.Etab_Id"
        sql &= " 	  WHERE ELRETRA_Subvention.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse"
        sql &= " 	    AND Cr.Creance_Id = C.Creance_Id"
        sql &= " 	    AND R.Rappel_Paiement_Separe = False"
        sql &= " 	    AND R.Rappel_Famille = " & 5
        sql &= " 	  HAVING SUM(R.Rappel_Mnt_Rappel) <> 0"
        sql &= "   ),0)::float8 As Rappel_Subvention,"

        ' With IBAN/BIC enabled, a 27-character IBAN is split as 4,4,4,4,4,4,3 and a BIC of 8 or
        ' 11 characters as 4,2,2 or 4,2,2,3; other lengths are shown raw, and chr(10) starts each
        ' new line.
        If ConfigGeneral.Config_NormeSepa_IBANBIC Then
            sql &= " CASE LENGTH(HoteRib_Iban) "
            sql &= "   WHEN 27 THEN SUBSTRING(HoteRib_Iban FROM 1 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 5 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 9 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 13 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 17 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 21 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 25 FOR 3) "
            sql &= "   ELSE HoteRib_Iban "
            sql &= " END "
            sql &= " || chr(10) || "
            sql &= " CASE LENGTH(HoteRib_Bic) "
            sql &= "   WHEN  8 THEN SUBSTRING(HoteRib_Bic FROM 1 FOR 4) || ' ' || SUBSTRING(HoteRib_Bic FROM 5 FOR 2) || ' ' || SUBSTRING(HoteRib_Bic FROM 7 FOR 2) "
            sql &= "   WHEN 11 THEN SUBSTRING(HoteRib_Bic FROM 1 FOR 4) || ' ' || SUBSTRING(HoteRib_Bic FROM 5 FOR 2) || ' ' || SUBSTRING(HoteRib_Bic FROM 7 FOR 2) || ' ' || SUBSTRING(HoteRib_Bic FROM 9 FOR 3) "
            sql &= "   ELSE HoteRib_Bic "
            sql &= " END "
            sql &= " || ' - ' || HoteRib_Titulaire || chr(10) || EtabPayeur_Lib || ' - ' || LieuCompens_Lib "
        Else
            ' A 23-character RIB is split into groups of 5, 5, 11 and 2 characters; any other
            ' length is shown unchanged.
            sql &= " CASE LENGTH(HoteRib_Rib) "
            sql &= "   WHEN 23 THEN SUBSTRING(HoteRib_Rib FROM 1 FOR 5) || ' ' || SUBSTRING(HoteRib_Rib FROM 6 FOR 5) || ' ' || SUBSTRING(HoteRib_Rib FROM 11 FOR 11) || ' ' || SUBSTRING(HoteRib_Rib FROM 22 FOR 2) "
            sql &= "   ELSE HoteRib_Rib "
            sql &= " END "
            sql &= " || chr(10) || HoteRib_Titulaire || chr(10) || EtabPayeur_Lib || ' - ' || LieuCompens_Lib "
        End If
        sql &= " AS Identite_Bancaire "

        ' LEFT JOINs keep claims that have no award at all; their scholarship columns come back
        ' null.
        sql &= " FROM ELRETRA_Creance AS C "
        'jointure sur les bourses attribuées
        sql &= " LEFT JOIN ELRETRA_BourseAttrib AS BA ON C.Creance_Id = BA.Creance_Id "
        sql &= " LEFT JOIN ELRETRA_Bourse AS B ON B.Bourse_Id = BA.Bourse_Id "

        sql &= " INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id "
        sql &= " INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id "
        sql &= " INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id "
        'Jointure pour le RIB
        sql &= " LEFT JOIN TSC_HoteRib ON (TSC_HoteRib.Hote_Id = TSF_Hote.Hote_Id AND TSC_HoteRib.HoteRib_Rib_Principal) "
        sql &= " LEFT JOIN TSC_EtabPayeur ON TSC_HoteRib.EtabPayeur_Id = TSC_Etabpayeur.EtabPayeur_Id "
        sql &= " LEFT JOIN TSC_LieuCompens ON TSC_HoteRib.LieuCompens_Id = TSC_lieucompens.LieuCompens_Id "

        ' The period is required; the establishment filter uses the selected one when its id is
        ' positive, otherwise the list from GetListEtab.
        sql &= " WHERE C.Periode_Id = " & CInt(cboEditionBourSubvRapPeriode.Value)
        If cboEditionBourSubvRapEtab.Value IsNot Nothing AndAlso cboEditionBourSubvRapEtab.Value > 0 Then
            sql &= " AND C.Etab_Id = " & CInt(cboEditionBourSubvRapEtab.Value)
        Else
            sql &= " AND C.Etab_Id IN (" & GetListEtab() & ") "
        End If

        ' WhereValue is appended verbatim, so it has to carry its own leading connector.
        If filterEditionBoursesAttribuees.Checked Then
            sql &= filterEditionBoursesAttribuees.WhereValue
        End If

        ' Picks scholarship ids: if neither grid has a selection, all ids of both grids are used,
        ' with a comma only when both lists are non-empty. If one grid has a selection, only that
        ' grid's ids are used, and if both do, the two are joined, for example "3,5" and "7" give
        ' "3,5,7".
        If grdEditionBourseTaux.Valeur = String.Empty Then
            If grdEditionBoursePart.Valeur = String.Empty Then
                sTypeBourses = grdEditionBoursePart.AllValeur
                If sTypeBourses <> String.Empty AndAlso grdEditionBourseTaux.AllValeur <> String.Empty Then
                    sTypeBourses &= ","
                End If
                sTypeBourses &= grdEditionBourseTaux.AllValeur
            Else
                sTypeBourses = grdEditionBoursePart.Valeur
            End If
        Else
            If grdEditionBoursePart.Valeur = String.Empty Then
                sTypeBourses = grdEditionBourseTaux.Valeur
            Else
                sTypeBourses = grdEditionBoursePart.Valeur & "," & grdEditionBourseTaux.Valeur
            End If
        End If

        ' Bourse_Id IS Null keeps claims without any award row, so they can still appear through
        ' their reminders or subsidies.
        sql &= "AND (B.Bourse_Id IS Null OR B.Bourse_Id IN (" & sTypeBourses & ") ) "

        ' The bank columns must be grouped because Identite_Bancaire is built from them.
        sql &= " GROUP BY C.Creance_Id, C.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, R.Regime_Lib, D.Division_DivCod, "
        sql &= " B.Bourse_Id, B.Bourse_Lib_Court, BA.BourseAttrib_Paiement_Separe, D.Division_Divcod, "
        sql &= " EtabPayeur_Lib, LieuCompens_Lib, HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, HoteRib_Titulaire "
        ' Keeps groups with a non-zero part total. A group whose parts are null or net to zero
        ' must also pass the BA2 check when zero, and in either case is kept only if one of the
        ' three amounts below is non-zero.
        sql &= " HAVING SUM(BA.BourseAttrib_Nb_Part) <> 0 "
        sql &= " OR "
        sql &= " ( "
        sql &= "   ( "
        sql &= "     SUM(BA.BourseAttrib_Nb_Part) IS Null "
        sql &= "     OR "
        sql &= "     ( "
        sql &= "       SUM(BA.BourseAttrib_Nb_Part) = 0 "
        sql &= "       AND "
        sql &= "        ( SELECT (SUM(BA2.BourseAttrib_Nb_Part)) "
        sql &= " 	       FROM ELRETRA_BourseAttrib AS BA2 "
        sql &= " 	       WHERE BA2.BourseAttrib_Paiement_Separe = BA.BourseAttrib_Paiement_Separe "
        sql &= " 	         AND BA2.Bourse_Id = B.Bourse_Id "
        sql &= " 	         AND BA2.Creance_Id = C.Creance_Id "
        sql &= " 	       HAVING SUM(BA2.BourseAttrib_Nb_Part) <> 0"
        sql &= "        ) <> 0 "
        sql &= "     ) "
        sql &= "   ) "
        sql &= "   AND "
        sql &= "   ( "


        ' These repeat the select-list subqueries; an empty result is null, and null <> 0 is not
        ' true, so zero totals never qualify a group.
        sql &= "     (	SELECT (SUM(R.Rappel_Mnt_Rappel))::float8/100"
        sql &= "   	  FROM ELRETRA_Rappel AS R"
        sql &= "   	  WHERE Rappel_Famille = " & 4
        sql &= "   	    AND R.Creance_Id = C.Creance_Id"
        sql &= "   	    AND R.Rappel_Paiement_Separe = False"
        sql &= "   	  HAVING SUM(R.Rappel_Mnt_Rappel) <> 0"
        sql &= "     ) <> 0 "
        sql &= "     OR "
        sql &= "     (	SELECT (SUM(SA.SubventionAttrib_Mnt))::float8/100"
        sql &= " 	    FROM ELRETRA_SubventionAttrib AS SA"
        sql &= " 	      INNER JOIN ELRETRA_Subvention ON SA.Subvention_Id = ELRETRA_Subvention.Subvention_Id"
        sql &= " 	      INNER JOIN ELRETRA_Creance AS Cr ON SA.Creance_Id = Cr.Creance_Id"
        sql &= " 	      INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = Cr.Etab_Id"
        sql &= " 	    WHERE ELRETRA_Subvention.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse"
        sql &= " 	      AND Cr.Creance_Id = C.Creance_Id"
        sql &= " 	      AND SA.SubventionAttrib_Paiement_Separe = False"
        sql &= " 	    HAVING SUM(SA.SubventionAttrib_Mnt) <> 0"
        sql &= "     ) <> 0 "
        sql &= "     OR "
        sql &= "     (	SELECT SUM(R.Rappel_Mnt_Rappel)::float8/100"
        sql &= "   	  FROM ELRETRA_Rappel AS R "
        sql &= "         INNER JOIN ELRETRA_Subvention ON R.Subvention_Id = ELRETRA_Subvention.Subvention_Id"
        sql &= "   	    INNER JOIN ELRETRA_Creance AS Cr ON R.Creance_Id = Cr.Creance_Id"
        sql &= "   	    INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = Cr.Etab_Id"
        sql &= "   	  WHERE ELRETRA_Subvention.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse"
        sql &= "   	    AND Cr.Creance_Id = C.Creance_Id"
        sql &= "   	    AND R.Rappel_Paiement_Separe = False"
        sql &= "   	    AND R.Rappel_Famille = " & 5
        sql &= " 	    HAVING SUM(R.Rappel_Mnt_Rappel) <> 0"
        sql &= "     ) <> 0 "

        sql &= "   ) "
        sql &= " ) "


        ' One direction is applied to every sort key.
        If triEditionBoursesAttribuees.Ordre = OrdreTri.Decroissant Then
            sTri = "DESC"
        End If

        ' Sorting by division uses the division code alone; otherwise rows sort by last name, then
        ' first name.
        If triEditionBoursesAttribuees.DataValue = Tri.DivCod Then
            sql &= " ORDER BY D.Division_Divcod " & sTri
        Else
            sql &= " ORDER BY TSF_Hote.Hote_EleNom " & sTri & ", TSF_Hote.Hote_ElePre " & sTri
        End If

        ' On a query error the message is shown and Nothing is returned before any row is
        ' processed.
        If BDD.ExecuteSelect(sql, "BoursesAttribuees", dsBoursesAttribuees) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' Cancellation is checked once, after the main query; the per-row loop does not check it.
        If TraitementAnnule Then
            Return Nothing
        End If

        'si pas d'erreur et dataset rempli
        'subvention avec taux de versement séparé par les differntes sources
        ' icone du subvention est illiste , une boucle pour traiter les ligne lignes 
        dsSubvSourceBourse = New DataSet

        ' One extra query is run per claim row, so the report's cost grows with the number of
        ' rows.
        For Each dr In dsBoursesAttribuees.Tables("BoursesAttribuees").Rows



            ' Reset on each pass so a previous claim's result table is not read for this one.
            dsSubvSourceBourse = Nothing

            ' Each subsidy number is wrapped in asterisks, so a later Contains("*1*") matches
            ' number 1 but not 11 or 21.
            sql = "  SELECT SA.Creance_Id,"
            sql &= "   group_concat('*' || SubventionAttrib_Num || '*') AS Num_Subvention,"
            sql &= "   SUM(FLOAT8(COALESCE(SubventionAttrib_Mnt,0))/100) AS Mnt_Subvention,"
            sql &= "   group_concat(Subvention_Lib_Court) AS Nom_Subvention"

            sql &= " FROM ELRETRA_SubventionAttrib AS SA "
            sql &= "   INNER JOIN ELRETRA_Subvention AS S ON SA.Subvention_Id = S.Subvention_Id "
            sql &= "   INNER JOIN ELRETRA_Creance         ON ELRETRA_Creance.Creance_Id = SA.Creance_Id "
            sql &= "	  INNER JOIN ELRETRA_EtabConfig      ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id "

            sql &= " WHERE SA.Creance_Id = " & dr.Item("Creance_Id")
            sql &= "   AND SubventionAttrib_Paiement_Separe = False "
            sql &= "   AND S.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse "
            ' Only the latest constat of each subsidy number counts, and a null constat is treated
            ' as 9999, so an attribution without a constat wins over dated ones.
            sql &= "   AND COALESCE(SubventionAttrib_Constat,9999) = (SELECT MAX(COALESCE(SubventionAttrib_Constat,9999)) "
            sql &= "                                                  FROM ELRETRA_SubventionAttrib "
            sql &= "                                                  WHERE ELRETRA_SubventionAttrib.Creance_Id = SA.Creance_Id "
            sql &= "                                                    AND ELRETRA_SubventionAttrib.SubventionAttrib_Num = SA.SubventionAttrib_Num "
            sql &= "                                                  ) "
            ' Attributions with neither a positive amount nor a positive rate are ignored.
            sql &= "   AND (SubventionAttrib_Mnt > 0 OR SubventionAttrib_Taux > 0)"
            sql &= " GROUP BY SA.Creance_Id "

            If BDD.ExecuteSelect(sql, "SubvSourceBourse", dsSubvSourceBourse) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            ' When a subsidy is found, its amount and names overwrite the values from the main
            ' query; otherwise the amount becomes 0 and the name stays null.
            If dsSubvSourceBourse.Tables("SubvSourceBourse").Rows.Count > 0 Then
                dr("Mnt_Subvention") = dsSubvSourceBourse.Tables("SubvSourceBourse").Rows(0).Item("Mnt_Subvention")
                dr("Nom_Subvention") = dsSubvSourceBourse.Tables("SubvSourceBourse").Rows(0).Item("Nom_Subvention")

                sNumSubv = dsSubvSourceBourse.Tables("SubvSourceBourse").Rows(0).Item("Num_Subvention").ToString
                'un calcul sur la créance est obligatoire sauf si on doit utiliser le montant de la subv'attribuée
                If sNumSubv.Contains("*0*") OrElse sNumSubv.Contains("*1*") OrElse sNumSubv.Contains("*2*") OrElse _
                    sNumSubv.Contains("*3*") OrElse sNumSubv.Contains("*4*") Then
                    'Récupération des infos sur la créance
                    AncienneCrea = New CreanceHisto(CInt(dr.Item("Hote_Id")), CInt(cboEditionBourSubvRapPeriode.Value), False)

                    If sNumSubv.Contains("*0*") Then dr("Mnt_Subvention") += Conversion.Convert.AmountToDecimal(AncienneCrea.mntSubvTauxZ)
                    If sNumSubv.Contains("*1*") Then dr("Mnt_Subvention") += Conversion.Convert.AmountToDecimal(AncienneCrea.mntSubvTauxA)
                    If sNumSubv.Contains("*2*") Then dr("Mnt_Subvention") += Conversion.Convert.AmountToDecimal(AncienneCrea.mntSubvTauxB)
                    If sNumSubv.Contains("*3*") Then dr("Mnt_Subvention") += Conversion.Convert.AmountToDecimal(AncienneCrea.mntSubvTauxC)
                    If sNumSubv.Contains("*4*") Then dr("Mnt_Subvention") += Conversion.Convert.AmountToDecimal(AncienneCrea.mntSubvTauxD)
                End If
            Else
                dr("Mnt_Subvention") = 0
            End If

            ' Each row adds an equal share, for example 8 rows add 12.5 each, reaching 100 on the
            ' last row.
            dProgress += (100 / dsBoursesAttribuees.Tables("BoursesAttribuees").Rows.Count)
            fMain.ProgressBar.Position = dProgress
            fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
        Next

        ' Title lines are added only when at least one grid has a selection and that selection is
        ' not all of that grid's values.
        If grdEditionBoursePart.Valeur <> grdEditionBoursePart.AllValeur OrElse grdEditionBourseTaux.Valeur <> grdEditionBourseTaux.AllValeur Then
            If grdEditionBoursePart.Valeur.Length > 0 OrElse grdEditionBourseTaux.Valeur.Length > 0 Then
                'edition du titre
                If grdEditionBoursePart.Valeur.Length > 0 Then
                    If grdEditionBoursePart.Valeur <> grdEditionBoursePart.AllValeur Then
                        sTitreEdition &= vbNewLine & "SUR UNE PARTIE DES BOURSES DE TYPE PART"
                    Else
                        sTitreEdition &= vbNewLine & "SUR TOUTES LES BOURSES DE TYPE PART"
                    End If
                End If
                If grdEditionBourseTaux.Valeur.Length > 0 Then
                    If grdEditionBourseTaux.Valeur <> grdEditionBourseTaux.AllValeur Then
                        sTitreEdition &= vbNewLine & "SUR UNE PARTIE DES BOURSES DE TYPE TAUX"
                    Else
                        sTitreEdition &= vbNewLine & "SUR TOUTES LES BOURSES DE TYPE TAUX"
                    End If
                End If
            End If
        End If

        ' The rows returned carry the subsidy amounts and names rewritten in the loop.
        Return dsBoursesAttribuees
    End Function

End Class
