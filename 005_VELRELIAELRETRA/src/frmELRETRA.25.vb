' Builds the data and screen setup for two editions of the frmELRETRA form.
' Edition_HistoriqueELRETRA runs one SQL query with two parts. The first part gives one base row
' per creance, carrying its stored balance. The second gives one summed reminder ("rappel") row
' per creance. It then walks the rows backwards, fills each base row from a CreanceHisto computed
' for the host and period, and drops base rows that are empty. During the walk it updates the
' shared dProgress and iNbBoucles, watches TraitementAnnule and drives the fMain progress bar.
' ChargeTabPageEditionContentieux sets rights, filters, sort lists, model-text combos and saved
' selections for the Contentieux tab. With Option Strict Off, DataRow values typed as Object can
' be compared with 0 directly.
Option Strict Off
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports VELRELIA.ControlsLook
Imports Infragistics.Win

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region "Edition****************************************************************************************"

#Region "Gestion Financière****************************************************************************************"

    ''' <summary>
    ''' Returns the history dataset and appends the period and, when one is chosen, the
    ''' establishment to sTitreEdition (passed ByRef). It returns Nothing when the query fails or
    ''' the user cancels, because the function's return value is never set on those paths.
    ''' </summary>
    Private Function Edition_HistoriqueELRETRA(ByRef sTitreEdition As String) As DataSet
        ' bLigneRappel records that a rappel row has just been seen in the backward walk. bOptim
        ' makes the balance-mismatch warning appear at most once per run.
        Dim bLigneRappel, bOptim As Boolean

        Dim rDR As DataRow
        Dim dsEDition As DataSet = Nothing
        Dim i As Integer
        Dim hColInt As Global.VELRELIA.Global.CreanceHisto
        Dim sSQLIni As String
        Dim sOrder As String = "ASC"

        dProgress = 0
        ' First SELECT: one base row per creance, with Ligne_Rappel false and every amount column
        ' null, to be filled in the loop. The casts give each column a fixed type so the UNION ALL
        ' below lines up column by column.
        sSQLIni = "  SELECT Elretra_Creance.Hote_Id, ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Lib, Hote_Elenom, Hote_Elepre, "
        sSQLIni &= "   Division_Divcod, Regime_Lib, ELRETRA_Creance.Categorie_Id,"
        sSQLIni &= "   TSF_EtabInfos.EtabInfos_Num_Etab,"
        sSQLIni &= "   False::boolean as Ligne_Rappel,"
        sSQLIni &= "   Null::float8 As Mnt_Forfait,"
        sSQLIni &= "   Null::float8 As Mnt_RO,"
        sSQLIni &= "   Null::float8 As Mnt_Bourse_Eleve,"
        sSQLIni &= "   Null::float8 As SubventionAttrib_Mnt_Avant,"
        sSQLIni &= "   Null::float8 As Mnt_RP,"
        sSQLIni &= "   Null::float8 As SubventionAttrib_Mnt_Apres,"
        sSQLIni &= "   Null::float8 As Mnt_Encaissement_Prelevement,"
        sSQLIni &= "   Null::float8 As Mnt_Remboursement,"
        sSQLIni &= "   Null::float8 As Mnt_Reaffectation_Transfert,"
        sSQLIni &= "   Null::float8 As A_Verser,"
        ' TEST carries the stored creance balance divided by 100. The loop compares it with the
        ' period balance computed by CreanceHisto.
        sSQLIni &= "   FLOAT8(CreanceSolde.SoldeCreance)/100 As TEST,"
        sSQLIni &= "   Null::float8 As Du_Par"

        sSQLIni &= " FROM ELRETRA_Creance"
        sSQLIni &= "   INNER JOIN CreanceSolde ON CreanceSolde.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQLIni &= "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
        sSQLIni &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Creance.Etab_Id"
        sSQLIni &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        ' The period id from the combo is placed straight into the SQL text. The same WHERE clause
        ' is repeated in the second SELECT, so rappel rows cover exactly the same creances as the
        ' base rows.
        sSQLIni &= " WHERE ELRETRA_Creance.Periode_Id = " & cboEditionGestionFinancePeriode.Value
        ' A non-zero establishment restricts the query to that one establishment. Nothing or 0
        ' falls back to the list of establishments the user is authorised for.
        If cboEditionGestionFinanceEtab.Value IsNot Nothing AndAlso cboEditionGestionFinanceEtab.Value <> 0 Then
            sSQLIni &= " AND ELRETRA_Creance.Etab_Id = " & cboEditionGestionFinanceEtab.Value
        Else
            sSQLIni &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        ' WhereValue is appended after the existing conditions, so it has to be a fragment that
        ' continues the WHERE clause.
        If filterEditionHistoriqueELRETRA.Checked Then
            sSQLIni &= filterEditionHistoriqueELRETRA.WhereValue
        End If
        ' Second SELECT: one summed row per creance, with Ligne_Rappel true. Its columns must
        ' match the first SELECT in count, order and type.
        sSQLIni &= " UNION ALL "
        sSQLIni &= " SELECT Elretra_Creance.Hote_Id, ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Lib, Hote_Elenom, Hote_Elepre, "
        sSQLIni &= "   Division_Divcod, Regime_Lib, ELRETRA_Creance.Categorie_Id,"
        sSQLIni &= "   TSF_EtabInfos.EtabInfos_Num_Etab,"
        sSQLIni &= "   True::boolean as Ligne_Rappel,"
        ' Each SUM keeps only the rappel amounts of one family; other families add 0. For example,
        ' forfait rappels of 1500 and -500 give 1000/100 = 10.0 in Mnt_Forfait. The BourseEtab
        ' family is summed into SubventionAttrib_Mnt_Apres.
        sSQLIni &= "   SUM(CASE Rappel_Famille = " & CInt(Rappel_Famille.Forfait) & " WHEN True THEN Rappel_Mnt_Rappel WHEN False THEN 0 END::float8)/100 As Mnt_Forfait,"
        sSQLIni &= "   SUM(CASE Rappel_Famille = " & CInt(Rappel_Famille.RO) & " WHEN True THEN Rappel_Mnt_Rappel WHEN False THEN 0 END::float8)/100 As Mnt_RO,"
        sSQLIni &= "   SUM(CASE Rappel_Famille = " & CInt(Rappel_Famille.BourseEleve) & " WHEN True THEN Rappel_Mnt_Rappel WHEN False THEN 0 END::float8)/100 As Mnt_Bourse_Eleve,"
        sSQLIni &= "   Null::float8 As SubventionAttrib_Mnt_Avant,"
        sSQLIni &= "   SUM(CASE Rappel_Famille = " & CInt(Rappel_Famille.RP) & " WHEN True THEN Rappel_Mnt_Rappel WHEN False THEN 0 END::float8)/100 As Mnt_RP,"
        sSQLIni &= "   SUM(CASE Rappel_Famille = " & CInt(Rappel_Famille.BourseEtab) & " WHEN True THEN Rappel_Mnt_Rappel WHEN False THEN 0 END::float8)/100 As SubventionAttrib_Mnt_Apres,"
        sSQLIni &= "   Null::float8 As Mnt_Encaissement_Prelevement,"
        sSQLIni &= "   Null::float8 As Mnt_Remboursement,"
        sSQLIni &= "   Null::float8 As Mnt_Reaffectation_Transfert,"
        sSQLIni &= "   Null::float8 As A_Verser,"
        sSQLIni &= "   Null::float8 As TEST,"
        sSQLIni &= "   Null::float8 As Du_Par"
        sSQLIni &= " FROM ELRETRA_Creance"
        ' The INNER JOIN means a creance with no rappel produces no row in this part.
        sSQLIni &= "   INNER JOIN ELRETRA_Rappel ON ELRETRA_Rappel.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQLIni &= "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
        sSQLIni &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Creance.Etab_Id"
        sSQLIni &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        sSQLIni &= " WHERE ELRETRA_Creance.Periode_Id = " & cboEditionGestionFinancePeriode.Value
        If cboEditionGestionFinanceEtab.Value IsNot Nothing AndAlso cboEditionGestionFinanceEtab.Value <> 0 Then
            sSQLIni &= " AND ELRETRA_Creance.Etab_Id = " & cboEditionGestionFinanceEtab.Value
        Else
            sSQLIni &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        If filterEditionHistoriqueELRETRA.Checked Then
            sSQLIni &= filterEditionHistoriqueELRETRA.WhereValue
        End If
        sSQLIni &= " GROUP BY Elretra_Creance.Hote_Id, ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Lib, Hote_Elenom, Hote_Elepre, "
        sSQLIni &= "   Division_Divcod, Regime_Lib, ELRETRA_Creance.Categorie_Id,"
        sSQLIni &= "   TSF_EtabInfos.EtabInfos_Num_Etab"
        ' HAVING drops creances whose rappels cancel out. For example, rappels of +500 and -500
        ' sum to 0, so no rappel row is produced.
        sSQLIni &= " HAVING SUM(Rappel_Mnt_Rappel) <> 0 "

        ' The chosen direction applies only to the leading sort key or keys; Hote_Id and
        ' Ligne_Rappel are always ascending.
        If triEditionHistoriqueELRETRA.Ordre = Global.VELRELIA.Global.OrdreTri.Desc Then
            sOrder = "DESC"
        End If

        ' The ORDER BY sorts the whole UNION. Within a host, the base rows (Ligne_Rappel false)
        ' come before the rappel rows (true). The backward loop depends on this order.
        If triEditionHistoriqueELRETRA.DataValue = Tri.Division Then
            sSQLIni &= " ORDER BY Division_Divcod " & sOrder & ", Hote_Elenom, Hote_Elepre, Hote_Id, Ligne_Rappel"
        Else
            sSQLIni &= " ORDER BY Hote_Elenom " & sOrder & ", Hote_Elepre " & sOrder & ", Hote_Id, Ligne_Rappel"
        End If

        ' On a query error the database message is shown and the function returns Nothing.
        If Not BDD.ExecuteSelect(sSQLIni, "HistoriqueELRETRA", dsEDition) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Edition_HistoriqueELRETRA = Nothing
            Exit Function
        End If

        If TraitementAnnule Then Exit Function

        bLigneRappel = False
        bOptim = False
        ' The total is taken before any row is removed, so the progress bar steps stay based on
        ' the original row count.
        iNbBoucles = dsEDition.Tables("HistoriqueELRETRA").Rows.Count

        ' The walk runs backwards for two reasons. RemoveAt(i) then does not shift the rows still
        ' to be visited. And a creance's rappel row, sorted after its base row, is reached first,
        ' so bLigneRappel is already set when the base row is handled.
        For i = dsEDition.Tables("HistoriqueELRETRA").Rows.Count - 1 To 0 Step -1

            rDR = dsEDition.Tables("HistoriqueELRETRA").Rows(i)
            ' Rappel rows only get their zero family sums cleared, so the report prints blanks
            ' instead of 0.
            If CBool(rDR("Ligne_Rappel")) Then
                bLigneRappel = True
                'Affichage des rappels => Si ça vaut 0, on affiche rien
                If rDR("Mnt_Forfait") = 0 Then rDR("Mnt_Forfait") = DBNull.Value
                If rDR("Mnt_RO") = 0 Then rDR("Mnt_RO") = DBNull.Value
                If rDR("Mnt_Bourse_Eleve") = 0 Then rDR("Mnt_Bourse_Eleve") = DBNull.Value
                If rDR("Mnt_RP") = 0 Then rDR("Mnt_RP") = DBNull.Value
                If rDR("SubventionAttrib_Mnt_Apres") = 0 Then rDR("SubventionAttrib_Mnt_Apres") = DBNull.Value

            Else
                'Affichage du creance 
                hColInt = New Global.VELRELIA.Global.CreanceHisto(rDR("Hote_Id"), cboEditionGestionFinancePeriode.Value, False)
                ' A base row is removed only when every total from CreanceHisto is zero and no
                ' rappel row was just seen. Components that are shown together are tested as sums,
                ' for example mntBourseAvRP + mntBourseApRP.
                If hColInt.mntForfait = 0 AndAlso hColInt.mntRO = 0 AndAlso hColInt.mntBourseAvRP + hColInt.mntBourseApRP = 0 AndAlso hColInt.mntSubvTauxZ + hColInt.mntSubvTauxA + hColInt.mntSubvAvRP + hColInt.mntSubvTauxB = 0 AndAlso hColInt.mntRP = 0 AndAlso hColInt.mntSubvTauxC + hColInt.mntSubvApRP + hColInt.mntSubvTauxD = 0 AndAlso hColInt.mntRappelAvRP + hColInt.mntRappelApRP = 0 AndAlso hColInt.mntEncaissements + hColInt.mntPrelevements = 0 AndAlso hColInt.mntRemboursements = 0 AndAlso hColInt.mntReaffectations + hColInt.mntTransferts = 0 AndAlso Not bLigneRappel Then
                    dsEDition.Tables("HistoriqueELRETRA").Rows.RemoveAt(i)
                Else
                    'Affichage des lignes de total
                    rDR("Mnt_Forfait") = IIf(hColInt.mntForfait = 0, DBNull.Value, Conversion.Convert.AmountToDecimal(hColInt.mntForfait))
                    rDR("Mnt_RO") = IIf(hColInt.mntRO = 0, DBNull.Value, Conversion.Convert.AmountToDecimal(hColInt.mntRO))
                    rDR("Mnt_Bourse_Eleve") = IIf(hColInt.mntBourseAvRP + hColInt.mntBourseApRP = 0, DBNull.Value, Conversion.Convert.AmountToDecimal(hColInt.mntBourseAvRP + hColInt.mntBourseApRP))
                    rDR("SubventionAttrib_Mnt_Avant") = IIf(hColInt.mntSubvTauxZ + hColInt.mntSubvTauxA + hColInt.mntSubvAvRP + hColInt.mntSubvTauxB = 0, DBNull.Value, Conversion.Convert.AmountToDecimal(hColInt.mntSubvTauxZ + hColInt.mntSubvTauxA + hColInt.mntSubvAvRP + hColInt.mntSubvTauxB))
                    rDR("Mnt_RP") = IIf(hColInt.mntRP = 0, DBNull.Value, Conversion.Convert.AmountToDecimal(hColInt.mntRP))
                    rDR("SubventionAttrib_Mnt_Apres") = IIf(hColInt.mntSubvTauxC + hColInt.mntSubvApRP + hColInt.mntSubvTauxD = 0, DBNull.Value, Conversion.Convert.AmountToDecimal(hColInt.mntSubvTauxC + hColInt.mntSubvApRP + hColInt.mntSubvTauxD))
                    rDR("Mnt_Encaissement_Prelevement") = IIf(hColInt.mntEncaissements + hColInt.mntPrelevements = 0, DBNull.Value, Conversion.Convert.AmountToDecimal(hColInt.mntEncaissements + hColInt.mntPrelevements))
                    rDR("Mnt_Remboursement") = IIf(hColInt.mntRemboursements = 0, DBNull.Value, Conversion.Convert.AmountToDecimal(hColInt.mntRemboursements))
                    rDR("Mnt_Reaffectation_Transfert") = IIf(hColInt.mntReaffectations + hColInt.mntTransferts = 0, DBNull.Value, Conversion.Convert.AmountToDecimal(hColInt.mntReaffectations + hColInt.mntTransferts))
                    ' The period balance is split by its sign. A positive balance goes to
                    ' A_Verser, with 0 in Du_Par. A balance of 0 or less puts 0 in A_Verser and
                    ' its negation in Du_Par; for example, -1250 shows as the positive decimal of
                    ' 1250.
                    rDR("A_Verser") = IIf(hColInt.mntSoldePeriode > 0, Conversion.Convert.AmountToDecimal(hColInt.mntSoldePeriode), 0)
                    rDR("Du_Par") = IIf(hColInt.mntSoldePeriode > 0, 0, -Conversion.Convert.AmountToDecimal(hColInt.mntSoldePeriode))

                    ' The computed balance is compared with the stored balance, converted back
                    ' through AmountToInteger. The first mismatch shows the warning and sets
                    ' bOptim. After that, every row takes the Else branch and its TEST value is
                    ' cleared.
                    If (hColInt.mntSoldePeriode <> Conversion.Convert.AmountToInteger(rDR("TEST"))) AndAlso Not bOptim Then

                        msgBox.Show("ATTENTION : Une erreur de solde a été détectée sur la créance de " & rDR("Hote_Elenom") & " " & rDR("Hote_Elepre") & vbCrLf _
                                    & "Si vous êtes en train de vous intéresser à une année archivée, cela est normal car une année archivée fausse le détail des créances qu'elle contient." & vbCrLf _
                                    & "Les encaissements/prélèvements/réaffectations/remboursements se trouvent réunis dans la colonne des transferts" _
                                    , "Erreur Optimisation")
                        bOptim = True
                        ' At the first mismatch, TEST is kept only when User_Id is -99; otherwise
                        ' it is cleared like on any other row.
                        If User_Id <> -99 Then rDR("TEST") = DBNull.Value
                    Else
                        rDR("TEST") = DBNull.Value
                    End If

                End If

                ' Reset after each base row, so a rappel row only keeps its own host's base row.
                bLigneRappel = False
            End If

            If TraitementAnnule Then Exit Function
            ' Each visited row adds 100 / iNbBoucles percent; for example, 400 rows add 0.25 each.
            ' With no rows the loop body never runs.
            dProgress += 100 / iNbBoucles
            fMain.ProgressBar.Position = dProgress
            fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
        Next

        ' The establishment line is added only for a positive selection, while the query filter
        ' above treats any non-zero value as a selection.
        sTitreEdition &= vbCrLf & "Période " & cboEditionGestionFinancePeriode.Texte
        If cboEditionGestionFinanceEtab.Value IsNot Nothing AndAlso cboEditionGestionFinanceEtab.Value > 0 Then
            sTitreEdition &= vbCrLf & cboEditionGestionFinanceEtab.Texte
        End If

        Return dsEDition

    End Function

#End Region

    ''' <summary>
    ''' Prepares the Contentieux edition tab. It sets access rights, filters, sort lists, model-text
    ''' combos, saved selections and the period grid, in that order.
    ''' </summary>
    Private Sub ChargeTabPageEditionContentieux()

        Dim xmlFichier As Edition.XMLEdit
        Dim aColCombo, aColEtab As ArrayList
        Dim uEtab As Item

        Dim sSQLIni As String

        Dim vlTri As ValueList
        Dim rmResources As System.Resources.ResourceManager

        ' -- Accès Droit -----------------------------------------------------

        Autorisation.AccesTab(Droit.ELRETRA_Edition, tabEdition.Tabs("Contentieux"))

        ' Every model-letter edit button is gated by the same ModeleLettreEdition right.
        cmdEditerAppelPmtBas.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerAppelPmtHaut.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerAppelPmtTalon.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerAutorisationPoursuiteCorps.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerAutorisationPoursuiteHaut.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerEtatExecutoireBas.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerEtatExecutoireHaut.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerLettreContCorps.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerLettreContTalon.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerLettreRecouvBas.AccesBoutons(Droit.ModeleLettreEdition)
        cmdEditerLettreRecouvHaut.AccesBoutons(Droit.ModeleLettreEdition)

        ' --------------------------------------------------------------------

        sSQLIni = ""

        ' ** Filtre d'edition
        filterEditionAutorisationPoursuite.Appli = Appli.Paie
        ' Each of the four editions gets its own filter file in FilterDir, keyed by its
        ' Contentieux edition number.
        filterEditionLettreContentieuse.Appli = Appli.Paie
        filterEditionLettreRecouvrement.Appli = Appli.Paie
        filterEditionEtatExecutoire.Appli = Appli.Paie

        ' ** Filtre de la gestion de l'edition
        filterEditionAutorisationPoursuite.Fichier = FilterDir & "\" & EditionFilter.Contentieux_1161
        filterEditionLettreContentieuse.Fichier = FilterDir & "\" & EditionFilter.Contentieux_1162
        filterEditionLettreRecouvrement.Fichier = FilterDir & "\" & EditionFilter.Contentieux_1163
        filterEditionEtatExecutoire.Fichier = FilterDir & "\" & EditionFilter.Contentieux_1164

        ' ** Tri
        vlTri = New ValueList
        ' Sort labels are read from the Tri resources, using the enum's numeric value as the key.
        rmResources = New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' The -1 entry with a blank label is the "no sort" choice. One ValueList instance is
        ' shared by all four sort controls.
        vlTri.ValueListItems.Add(-1, " ")
        vlTri.ValueListItems.Add(Tri.Bofip, rmResources.GetString(CStr(CInt(Tri.Bofip))))
        vlTri.ValueListItems.Add(Tri.Division, rmResources.GetString(CStr(CInt(Tri.Division))))

        triEditionAutorisationPoursuite.ValueList = vlTri
        triEditionLettreContentieuse.ValueList = vlTri
        triEditionLettreRecouvrement.ValueList = vlTri
        triEditionEtatExecutoire.ValueList = vlTri

        cboEditionContentieuxEtab.Init()

        ' ** Remplissage combos modèle
        aColEtab = New ArrayList
        aColCombo = New ArrayList
        ' A blank item with code -1 is the first entry of every model combo. ArrayList.Clone is a
        ' shallow copy, so each combo gets its own list but all lists share this one Item object.
        uEtab = New Item
        uEtab.Code = -1
        uEtab.Libelle = ""
        aColEtab.Add(uEtab)

        ' - AUTORISATION Attention Filepage est par rapport au fichier des formats HTML
        sSQLIni = "SELECT EditionTexte_Id, EditionTexte_Lib FROM Elretra_EditionTexte As Et"
        ' The base query ends with "Edition_num = ". Each call below appends the edition number,
        ' the text position and the ordering. Deleted texts are excluded.
        sSQLIni &= " INNER JOIN Elretra_Edition As E ON Et.Edition_Id = E.Edition_Id WHERE EditionTexte_Supprime = False AND Edition_num = "

        aColCombo.Add(aColEtab.Clone)
        ' aColCombo(n) relies on the Add just before it, so indexes 0 to 7 follow the order of the
        ' Add calls. Reordering these pairs would pass a combo the wrong list.
        Remplicombo(sSQLIni & EditionFiles.Contentieux_1161 & " And EditionTexte_Position = " & Texte_position.Haut & " Order by EditionTexte_Lib", cboEditionAutorisationPoursuiteHaut, "EditionTexte_Id", "EditionTexte_Lib", aColCombo(0))
        aColCombo.Add(aColEtab.Clone)
        Remplicombo(sSQLIni & EditionFiles.Contentieux_1161 & " And EditionTexte_Position = " & Texte_position.Corps & " Order by EditionTexte_Lib", cboEditionAutorisationPoursuiteCorps, "EditionTexte_Id", "EditionTexte_Lib", aColCombo(1))

        ' - Etat Exécutoire
        aColCombo.Add(aColEtab.Clone)
        Remplicombo(sSQLIni & EditionFiles.Contentieux_1164 & " And EditionTexte_Position = " & Texte_position.Haut & " Order by EditionTexte_Lib", cboEditionEtatExecutoireHaut, "EditionTexte_Id", "EditionTexte_Lib", aColCombo(2))
        aColCombo.Add(aColEtab.Clone)
        Remplicombo(sSQLIni & EditionFiles.Contentieux_1164 & " And EditionTexte_Position = " & Texte_position.Bas & " Order by EditionTexte_Lib", cboEditionEtatExecutoireBas, "EditionTexte_Id", "EditionTexte_Lib", aColCombo(3))

        ' - Lettre de Recouvrement
        aColCombo.Add(aColEtab.Clone)
        Remplicombo(sSQLIni & EditionFiles.Contentieux_1163 & " And EditionTexte_Position = " & Texte_position.Haut & " Order by EditionTexte_Lib", cboEditionLettreRecouvHaut, "EditionTexte_Id", "EditionTexte_Lib", aColCombo(4))
        aColCombo.Add(aColEtab.Clone)
        Remplicombo(sSQLIni & EditionFiles.Contentieux_1163 & " And EditionTexte_Position = " & Texte_position.Bas & " Order by EditionTexte_Lib", cboEditionLettreRecouvBas, "EditionTexte_Id", "EditionTexte_Lib", aColCombo(5))

        ' - Lettre Contentieuse
        aColCombo.Add(aColEtab.Clone)
        Remplicombo(sSQLIni & EditionFiles.Contentieux_1162 & " And EditionTexte_Position = " & Texte_position.Corps & " Order by EditionTexte_Lib", cboEditionLettreContCorps, "EditionTexte_Id", "EditionTexte_Lib", aColCombo(6))
        aColCombo.Add(aColEtab.Clone)
        Remplicombo(sSQLIni & EditionFiles.Contentieux_1162 & " And EditionTexte_Position = " & Texte_position.Talon & " Order by EditionTexte_Lib", cboEditionLettreContTalon, "EditionTexte_Id", "EditionTexte_Lib", aColCombo(7))

        ' XMLEdit reads saved selections from the Contentieux_1160 file into the tab page. This
        ' runs after every combo has been filled.
        xmlFichier = New Edition.XMLEdit(EditionDir & "\" & EditionFiles.Contentieux_1160)
        xmlFichier.ReadSelect(tabPageEditionContentieux)

        ' Gestion des etab
        lblTitreEditionContentieuxEtab.Visible = ListEtabConfig.Count > 1
        imgEditionContentieuxEtab.Visible = ListEtabConfig.Count > 1

        ' The period grid is loaded last, with its Contentieux grid type.
        grdEditionContentieuxPeriode.Charger(TS_SelectGrid.TypeGrille.gridEditionContentieuxPeriode)

    End Sub

#End Region


End Class
