' Builds the DataSet behind the bordereau de constat edition for one school and one period. It
' loads one row per selected creance, then lets a chain of helper methods enrich the rows in a set
' order: forfaits, RO numbers, bourses, subventions, RP and rappels. It then walks the rows again
' to compute per-creance balances and grand totals. When an earlier constat exists, or when a
' duplicate of a reconstat is asked for, the same pipeline runs a second time on an independent
' copy evaluated against the previous constat number; that copy is negated, merged with the new
' rows, re-sorted by Hote, and its totals are corrected with the totals stored in ELRETRA_Constat.
' Progress goes through the shared dProgress field and the main form's progress bar, and the
' stages check TraitementAnnule so a cancel returns Nothing.
Imports VELRELIA.Forms
Imports VELRELIA.[Global]

Partial Public Class frmELRETRA
    Inherits FormTS

    ' Génération des données pour l'édition du bordereau de constat
    Private Function EditionBordereauConstat(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer, _
        ByRef sTitreEdition As String, ByRef lstCreance_Id As String, ByVal Constat_Num As Integer, _
        ByRef bReconstat As Boolean, ByRef htab As Hashtable) As DataSet
        ' Returns a DataSet holding BordereauConstat, TotauxBordereauConstat and Visa_RTF, plus
        ' AnciensTotauxBordereauConstat on a reconstat. It returns Nothing after a database error
        ' message, on an empty creance list or on a user cancel. Constat_Num = 0 asks for a new
        ' edition; a non-zero value regenerates that earlier constat as a duplicate. sTitreEdition
        ' is appended to, lstCreance_Id receives the creance ids, bReconstat reports the mode
        ' used, and htab receives the bAfficherTranche key.
        Dim datasetBordereau As DataSet = Nothing
        ' Second, independent copy of the same rows, filled only in reconstat mode and evaluated
        ' against reconstatKEy instead of Constat_Num. In that mode it is the DataSet that is
        ' finally returned.
        Dim datasetBordereauConstat_Reconstat As DataSet = Nothing
        Dim sSQL As String
        Dim i As Integer
        Dim lPosteId As Object
        Dim drBord, drOldCreance, drBord_Temp As DataRow
        Dim b As Boolean
        Dim lstCreances As String
        ' Sort direction applied only to the leading sort keys (class, or name and first name);
        ' the tie-breaking keys Hote_Id and Num_Ligne always stay ascending.
        Dim sOrdreCF As String = " ASC"
        Dim nMesureRO As Integer
        ' Number of the previous constat that the old values are computed against; it stays 0 when
        ' the edition is not a reconstat.
        Dim reconstatKEy As Integer
        ' Creance_Id of the row just before the current one, used to find the first row of each
        ' run of equal Creance_Id; 0 stands for "no previous row" at index 0.
        Dim Avant_Ordre As Integer

        Dim rtAjouterBordereauForfait, rtAjouterBordereauRO, rtAjouterBordereauBourse As Integer
        Dim rtAjouterBordereauSubvention, rtAjouterBordereauRP, rtAjouterBordereauRappel As Integer

        Dim iPourcentMaxGeneration, iPourcentMaxTotauxNumbers, iPourcentMaxNumerosRO As Integer
        Dim iPourcentMaxNumerosRODuDeductible, iPourcentMaxVirtualisations, iPourcentMaxSoldes As Integer
        Dim iPourcentMaxTotaux, iPourcentMaxEditionDetaillee, iPourcentMaxEditionBroullard As Integer
        Dim iPourcentMaxTotauxDejaCumule, iPourcentMaxAverser, iPourcentMaxImpressionBroullard, iPourcentMaxVisas As Integer

        ' Per-creance accumulators, reset at each creance boundary. Those fed from TauxSubv,
        ' TauxSubvApres and TauxRP sum rates; the others sum amounts converted with
        ' Conversion.Convert.AmountToInteger.
        Dim iCumulMontantInitial, iCumulMontantForfait, iMontantTauxSubvention, iCumulMontantBours As Integer
        Dim iMontantTauxSubventionAttrib, iCumulMontantInitialAttrib, iMontantTauxApresSubvention As Integer
        Dim iMontantNonDeductible, iMontantTauxApresSubventionAttrib, iCumulMontantApresAttribSubvention As Integer
        Dim iMontantTauxApresAttribSubvention, iCumulMontantApresRP As Integer
        Dim iMontantInitialAttribSubvention, iMontantInitialSubvention, iMontantApresSubvention As Integer
        Dim iMontantInitialRP, iMontantApresRP, iMontantApresAttribRP As Integer
        Dim RetourCalculSoldes As Integer
        Dim montantAverser, montantDupar As Integer
        Dim iCumulMontantNonDeductible As Integer

        ' Rows remembered while one creance is summed, so that amounts computed at the creance
        ' boundary can be written back to them and not only to the boundary row.
        Dim drBord_subvAttrib, drForfaitBordOldRO, drForfaitBordOldDernierAppel As DataRow

        ' Grand totals over every creance, kept in the integer form given by AmountToInteger and
        ' converted back with AmountToDecimal when written to TotauxBordereauConstat.
        Dim TotF, TotF_RO, TotB, Avant_Total, Avant_Total_Apres, Apres_Total As Integer
        Dim Eleve_Total, Apres_Ordre, Apres_Ordre_Taux As Integer

        Dim drTotBord_Reconstat As DataRow

        ' dProgress is form state shared with the progress bar. It is reset here, grows stage by
        ' stage, and is later set to the base of the final stages.
        dProgress = 0
        bReconstat = False
        reconstatKEy = 0

        ' Previous constats are looked up when the global edition is not ticked, or whenever a
        ' duplicate is asked for. A global edition of a new constat skips this lookup and is never
        ' a reconstat.
        If Not chkEditionGlobale.Checked OrElse Constat_Num <> 0 Then
            Dim datasetCst As New DataSet
            If Constat_Num <> 0 Then
                ' Duplicate: reads the requested constat and every older one, newest first, so row
                ' 0 is the requested constat and row 1 the one before it. Example: constats 1, 2
                ' and 3 exist and 3 was a reconstat; the rows come back as 3, 2, 1, so
                ' reconstatKEy becomes 2.
                sSQL = " SELECT Constat_Reconstat, Constat_Num "
                sSQL &= " FROM ELRETRA_Constat "
                sSQL &= " WHERE Periode_Id = " & Periode_Id
                sSQL &= "   AND Etab_Id = " & Etab_Id
                sSQL &= "   AND Constat_Num <= " & Constat_Num
                sSQL &= " ORDER BY Constat_Num DESC "

                If Variables.BDD.ExecuteSelect(sSQL, "AncienneConstat", datasetCst) = False Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If

                ' This test fails when the requested number is missing from ELRETRA_Constat for
                ' this period and school. In that case row 0 can only hold a smaller number, or no
                ' row is returned at all.
                If datasetCst.Tables("AncienneConstat").Rows.Count = 0 OrElse datasetCst.Tables("AncienneConstat").Rows(0)("Constat_Num") <> Constat_Num Then
                    msgBox.Show("Erreur de génération du duplicata - Impossible de retrouver l'édition d'origine", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If

                ' The duplicate takes the mode of the original edition, as stored in
                ' Constat_Reconstat.
                bReconstat = datasetCst.Tables("AncienneConstat").Rows(0)("Constat_Reconstat")

                If bReconstat Then
                    reconstatKEy = datasetCst.Tables("AncienneConstat").Rows(1)("Constat_Num")
                End If

            Else
                ' New edition: any existing constat for the period and school makes this a
                ' reconstat against the most recent one. Example: constats 1 and 2 exist, so
                ' bReconstat becomes True and reconstatKEy becomes 2. With no rows the edition
                ' stays a plain constat.
                sSQL = " SELECT Constat_Id, Constat_Reconstat, Constat_Num "
                sSQL &= " FROM ELRETRA_Constat "
                sSQL &= " WHERE Periode_Id = " & Periode_Id
                sSQL &= "   AND Etab_Id = " & Etab_Id
                sSQL &= " ORDER BY Constat_Num DESC "

                If Variables.BDD.ExecuteSelect(sSQL, "AncienneConstat", datasetCst) = False Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If
                If datasetCst.Tables("AncienneConstat").Rows.Count > 0 Then
                    bReconstat = True
                    reconstatKEy = datasetCst.Tables("AncienneConstat").Rows(0)("Constat_Num")
                End If

            End If
        End If

        ' Progress weight of each stage, in percent. They add up to 100: three stages of 2, six
        ' stages of 14, then 6, 1, 2 and 1.
        iPourcentMaxGeneration = 2
        iPourcentMaxTotauxNumbers = 2
        iPourcentMaxNumerosRO = 2
        iPourcentMaxNumerosRODuDeductible = 14
        iPourcentMaxVirtualisations = 14
        iPourcentMaxSoldes = 14
        iPourcentMaxTotaux = 14
        iPourcentMaxEditionDetaillee = 14
        iPourcentMaxEditionBroullard = 14
        iPourcentMaxTotauxDejaCumule = 6
        iPourcentMaxAverser = 1
        iPourcentMaxImpressionBroullard = 2
        iPourcentMaxVisas = 1


        ' In reconstat mode these stages run once per DataSet, so their weight is halved to keep
        ' the overall total at 100: each 14 becomes 7 twice and 6 becomes 3 twice.
        ' iPourcentMaxNumerosRODuDeductible keeps its full weight because its loop advances once
        ' per row while handling both copies.
        If bReconstat Then
            iPourcentMaxVirtualisations = iPourcentMaxVirtualisations / 2
            iPourcentMaxSoldes = iPourcentMaxSoldes / 2
            iPourcentMaxTotaux = iPourcentMaxTotaux / 2
            iPourcentMaxEditionDetaillee = iPourcentMaxEditionDetaillee / 2
            iPourcentMaxEditionBroullard = iPourcentMaxEditionBroullard / 2
            iPourcentMaxTotauxDejaCumule = iPourcentMaxTotauxDejaCumule / 2

        End If

        dProgress += iPourcentMaxGeneration
        Variables.fMain.ProgressBar.Position = dProgress
        Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"

        ' Contrôle de l'interruption par l'utilisateur
        If TraitementAnnule Then Return Nothing


        ' The filter's WHERE value is passed only when the filter box is ticked. The list is
        ' pasted into an IN (...) clause below, so a missing or empty list ends the edition with
        ' Nothing and shows no message.
        lstCreances = GetListeCreancesBordereau(Etab_Id, Periode_Id, IIf(Me.filterEditionBordereauConstat.Checked, Me.filterEditionBordereauConstat.WhereValue, ""), Constat_Num, bReconstat)
        If lstCreances Is Nothing OrElse lstCreances.Length = 0 Then Return Nothing

        dProgress += iPourcentMaxTotauxNumbers
        Variables.fMain.ProgressBar.Position = dProgress
        Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"

        ' Contrôle de l'interruption par l'utilisateur
        If TraitementAnnule Then Return Nothing

        ' One row per selected creance. The Null::type columns are typed empty columns that the
        ' helper methods and the totals pass fill later, and their casts fix the DataTable column
        ' types. Num_Ligne is still null here, so it has no effect in the ORDER BY.
        sSQL = "  SELECT Elretra_Creance.Hote_Id, ELRETRA_Creance.Creance_Id, Hote_Elenom, Hote_Elepre, "
        sSQL &= "   Division_Divcod, Regime_Lib, ELRETRA_Creance.Categorie_Id, COALESCE(Bareme_Lib,'') AS Bareme_Lib, "
        sSQL &= "   TSF_EtabInfos.EtabInfos_Num_Etab,"
        sSQL &= "   Null::int as Num_Ligne,"

        sSQL &= "   Null::boolean as Nouvelle_Valeur,"

        sSQL &= "   Null::boolean as Ligne_Rappel,"
        sSQL &= "   Null::boolean as Ligne_RO,"

        sSQL &= "   Null::int as SousCreance_Num,"
        sSQL &= "   Null::numeric as SousCreance_Id,"

        sSQL &= "   Null::text as Code_Forfait,"
        sSQL &= "   Null::float8 as Mnt_Forfait,"
        sSQL &= "   Null::float8 as Jour_Forfait,"

        sSQL &= "   Null::text As Bourse_Lib_Court, Null::int As Nb_Part, Null::float8 As Mnt_Bourse_Eleve, Null::int As Nb_Jour,"

        sSQL &= "   '' As Subvention_Lib_Court_Avant, Null::float8 As SubventionAttrib_Mnt_Avant, Null::int As SubventionAttrib_Num, Null::int As TauxSubv,"

        sSQL &= "   Null::text as Taux_RP, Null::float8 as Mnt_RP, Null::int As TauxRP,"

        sSQL &= "   '' As Subvention_Lib_Court_Apres, Null::float8 As SubventionAttrib_Mnt_Apres, Null::int As SubventionAttrib_Num_Apres, Null::int As TauxSubvApres,"

        sSQL &= "   Null::float8 as A_Verser, Null::float8 as Du_Par,"
        sSQL &= "   Null::float8 as Non_Deductible"
        sSQL &= " FROM ELRETRA_Creance"
        sSQL &= "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
        sSQL &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Creance.Etab_Id"
        sSQL &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        sSQL &= "   LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = ELRETRA_Creance.Bareme_Id"
        sSQL &= " WHERE ELRETRA_Creance.Creance_Id IN (" & lstCreances & ") "
        ' Every non-constant selected column is a grouping key, and Creance_Id is among them, so
        ' identical rows the joins could produce collapse into one.
        sSQL &= " GROUP BY ELRETRA_Creance.Categorie_Id, Elretra_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, ELRETRA_Creance.Creance_id,  "
        sSQL &= "   Division_Divcod, Regime_Lib, EtabInfos_Num_Etab, COALESCE(Bareme_Lib,'') "

        If triEditionBordereauConstat.Ordre = OrdreTri.Descendant Then
            sOrdreCF = " DESC"
        End If

        ' Class sort: Division_Divcod in the chosen direction, then name, first name and Hote_Id
        ' ascending. Otherwise name and first name in the chosen direction. Hote_Id keeps the rows
        ' of one Hote together when two Hotes share a name.
        If triEditionBordereauConstat.DataValue = Tri.Classe Then
            sSQL &= " ORDER BY Division_Divcod " & sOrdreCF & ", Hote_Elenom, Hote_Elepre, Hote_Id, Num_Ligne"
        Else
            sSQL &= " ORDER BY Hote_Elenom " & sOrdreCF & ", Hote_Elepre " & sOrdreCF & ", Hote_Id, Num_Ligne"
        End If

        ' Creation de la table primaire  
        If Variables.BDD.ExecuteSelect(sSQL, "BordereauConstat", datasetBordereau) = False Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' Bareme.IsBaremeLibUtiliseEtNettoyage gets the table and whether this is a duplicate; its
        ' Boolean is handed to the caller as bAfficherTranche. Hashtable.Add throws if htab
        ' already holds that key.
        b = Bareme.IsBaremeLibUtiliseEtNettoyage(datasetBordereau.Tables("BordereauConstat"), Constat_Num <> 0)

        htab.Add("bAfficherTranche", b)

        If bReconstat Then
            ' Runs the same query a second time into a separate DataSet, so the old values can be
            ' computed without touching the new rows. Both tables start with the same rows in the
            ' same order.
            If Variables.BDD.ExecuteSelect(sSQL, "BordereauConstat", datasetBordereauConstat_Reconstat) = False Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If
        End If

        dProgress += iPourcentMaxNumerosRO
        Variables.fMain.ProgressBar.Position = dProgress
        Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"

        ' Contrôle de l'interruption par l'utilisateur
        If TraitementAnnule Then Return Nothing

        ' Ajout des forfaits
        For nMesureRO = datasetBordereau.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
            drBord = datasetBordereau.Tables("BordereauConstat").Rows(nMesureRO)

            ' Forfait step for the new rows, evaluated against Constat_Num, which is 0 for a new
            ' edition.
            rtAjouterBordereauForfait = AjouterBordereauForfait(drBord, datasetBordereau, nMesureRO, Constat_Num)
            If rtAjouterBordereauForfait = -1 Then
                Return Nothing
            End If

            ' The old copy is handled in the same iteration with reconstatKEy, reading the old row
            ' at the same index as the new one.
            If bReconstat Then
                drBord_Temp = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(nMesureRO)

                ' Contrôle de l'interruption par l'utilisateur
                If TraitementAnnule Then Return Nothing

                rtAjouterBordereauForfait = AjouterBordereauForfait(drBord_Temp, datasetBordereauConstat_Reconstat, nMesureRO, reconstatKEy)
                If rtAjouterBordereauForfait = -1 Then
                    Return Nothing
                End If
            End If

            ' Contrôle de l'interruption par l'utilisateur
            If TraitementAnnule Then Return Nothing

            ' Spreads the stage weight over the rows: with 14 points and 200 rows, each row adds
            ' 0.07. The bar is redrawn only once dProgress is more than one point ahead of it,
            ' which limits repaints on large editions.
            dProgress += iPourcentMaxNumerosRODuDeductible / datasetBordereau.Tables("BordereauConstat").Rows.Count
            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If
        Next

        ' ------------------------ Management des numéros de ROs ---------------------
        For nMesureRO = datasetBordereau.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
            drBord = datasetBordereau.Tables("BordereauConstat").Rows(nMesureRO)

            ' SousCreance_Num is null in the query, so only rows where an earlier step filled it
            ' in reach AjouterBordereauRO.
            If Not IsDBNull(drBord("SousCreance_Num")) Then
                rtAjouterBordereauRO = AjouterBordereauRO(drBord, datasetBordereau, nMesureRO, Constat_Num)
                If rtAjouterBordereauRO = -1 Then Return Nothing
            End If

            ' Contrôle de l'interruption par l'utilisateur
            If TraitementAnnule Then Return Nothing

            dProgress += iPourcentMaxVirtualisations / datasetBordereau.Tables("BordereauConstat").Rows.Count
            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If

        Next

        ' Same RO pass on the old copy, using reconstatKEy. Its progress share divides by the old
        ' table's own row count, which can differ from the new one after the forfait step.
        If bReconstat Then
            For nMesureRO = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
                drBord_Temp = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(nMesureRO)

                If Not IsDBNull(drBord_Temp("SousCreance_Num")) Then
                    rtAjouterBordereauRO = AjouterBordereauRO(drBord_Temp, datasetBordereauConstat_Reconstat, nMesureRO, reconstatKEy)
                    If rtAjouterBordereauRO = -1 Then Return Nothing
                End If

                ' Contrôle de l'interruption par l'utilisateur
                If TraitementAnnule Then Return Nothing

                dProgress += iPourcentMaxVirtualisations / datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count
                If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                    Variables.fMain.ProgressBar.Position = dProgress
                    Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
                End If
            Next

        End If

        Avant_Ordre = 0

        For i = datasetBordereau.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
            drBord = datasetBordereau.Tables("BordereauConstat").Rows(i)
            ' Because the loop runs backwards, comparing with row i - 1 picks the first row
            ' (lowest index) of each run of equal Creance_Id. At index 0 the comparison value is
            ' 0, so row 0 always counts as a first row. Example: ids 7, 7, 9 at indexes 0, 1, 2
            ' call the helper at indexes 2 and 0.
            If i > 0 Then
                drOldCreance = datasetBordereau.Tables("BordereauConstat").Rows(i - 1)
                Avant_Ordre = drOldCreance("Creance_Id")
            Else
                Avant_Ordre = 0
            End If

            If drBord("Creance_Id") <> Avant_Ordre Then
                ' Bourse step, called once per creance run on its first row, with that row's
                ' index.
                rtAjouterBordereauBourse = AjouterBordereauBourse(drBord, datasetBordereau, i, Constat_Num)
                If rtAjouterBordereauBourse = -1 Then Return Nothing
            End If

            ' Contrôle de l'interruption par l'utilisateur
            If TraitementAnnule Then Return Nothing

            dProgress += iPourcentMaxSoldes / datasetBordereau.Tables("BordereauConstat").Rows.Count
            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If
        Next

        ' Same bourse pass on the old copy, with its own rows and reconstatKEy.
        If bReconstat Then
            For i = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
                drBord_Temp = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i)
                If i > 0 Then
                    drOldCreance = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i - 1)
                    Avant_Ordre = drOldCreance("Creance_Id")
                Else
                    Avant_Ordre = 0
                End If

                If drBord_Temp("Creance_Id") <> Avant_Ordre Then
                    rtAjouterBordereauBourse = AjouterBordereauBourse(drBord_Temp, datasetBordereauConstat_Reconstat, i, reconstatKEy)
                    If rtAjouterBordereauBourse = -1 Then Return Nothing

                End If

                ' Contrôle de l'interruption par l'utilisateur
                If TraitementAnnule Then Return Nothing

                dProgress += iPourcentMaxSoldes / datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count
                If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                    Variables.fMain.ProgressBar.Position = dProgress
                    Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
                End If
            Next

        End If


        Avant_Ordre = 0
        For i = datasetBordereau.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
            drBord = datasetBordereau.Tables("BordereauConstat").Rows(i)
            If i > 0 Then
                drOldCreance = datasetBordereau.Tables("BordereauConstat").Rows(i - 1)
                Avant_Ordre = drOldCreance("Creance_Id")
            Else
                Avant_Ordre = 0
            End If

            If drBord("Creance_Id") <> Avant_Ordre Then
                ' Subvention step, with the same first-row-of-run test, run only after the bourse
                ' pass has covered both tables.
                rtAjouterBordereauSubvention = AjouterBordereauSubvention(drBord, datasetBordereau, i, Constat_Num)
                If rtAjouterBordereauSubvention = -1 Then Return Nothing
            End If

            ' Contrôle de l'interruption par l'utilisateur
            If TraitementAnnule Then Return Nothing

            dProgress += iPourcentMaxTotaux / datasetBordereau.Tables("BordereauConstat").Rows.Count
            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If
        Next

        ' Subvention pass on the old copy, evaluated against reconstatKEy.
        If bReconstat Then
            For i = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
                drBord_Temp = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i)
                If i > 0 Then
                    drOldCreance = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i - 1)
                    Avant_Ordre = drOldCreance("Creance_Id")
                Else
                    Avant_Ordre = 0
                End If

                If drBord_Temp("Creance_Id") <> Avant_Ordre Then
                    rtAjouterBordereauSubvention = AjouterBordereauSubvention(drBord_Temp, datasetBordereauConstat_Reconstat, i, reconstatKEy)
                    If rtAjouterBordereauSubvention = -1 Then Return Nothing
                End If

                ' Contrôle de l'interruption par l'utilisateur
                If TraitementAnnule Then Return Nothing

                dProgress += iPourcentMaxTotaux / datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count
                If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                    Variables.fMain.ProgressBar.Position = dProgress
                    Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
                End If
            Next

        End If


        Avant_Ordre = 0
        For i = datasetBordereau.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
            drBord = datasetBordereau.Tables("BordereauConstat").Rows(i)
            If i > 0 Then
                drOldCreance = datasetBordereau.Tables("BordereauConstat").Rows(i - 1)
                Avant_Ordre = drOldCreance("Creance_Id")
            Else
                Avant_Ordre = 0
            End If

            If drBord("Creance_Id") <> Avant_Ordre Then
                ' RP step, again once per creance run on its first row, after the subvention
                ' passes on both tables.
                rtAjouterBordereauRP = AjouterBordereauRP(drBord, datasetBordereau, i, Constat_Num)
                If rtAjouterBordereauRP = -1 Then Return Nothing
            End If

            ' Contrôle de l'interruption par l'utilisateur
            If TraitementAnnule Then Return Nothing

            dProgress += iPourcentMaxEditionDetaillee / datasetBordereau.Tables("BordereauConstat").Rows.Count
            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If
        Next

        ' RP pass on the old copy, evaluated against reconstatKEy.
        If bReconstat Then
            For i = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
                drBord_Temp = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i)
                If i > 0 Then
                    drOldCreance = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i - 1)
                    Avant_Ordre = drOldCreance("Creance_Id")
                Else
                    Avant_Ordre = 0
                End If

                If drBord_Temp("Creance_Id") <> Avant_Ordre Then
                    rtAjouterBordereauRP = AjouterBordereauRP(drBord_Temp, datasetBordereauConstat_Reconstat, i, reconstatKEy)
                    If rtAjouterBordereauRP = -1 Then Return Nothing
                End If

                ' Contrôle de l'interruption par l'utilisateur
                If TraitementAnnule Then Return Nothing

                dProgress += iPourcentMaxEditionDetaillee / datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count
                If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                    Variables.fMain.ProgressBar.Position = dProgress
                    Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
                End If
            Next

        End If

        ' lPosteId holds the Creance_Id of the following row, so this pass finds the last row of
        ' each run rather than the first.
        lPosteId = 0

        For i = datasetBordereau.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
            drBord = datasetBordereau.Tables("BordereauConstat").Rows(i)
            ' Comparing with row i + 1 picks the row with the highest index in each run of equal
            ' Creance_Id. The final row has no successor, is compared with 0, and always
            ' qualifies. Example: ids 7, 7, 9 at indexes 0, 1, 2 call AjouterBordereauRappel at
            ' indexes 2 and 1.
            If i < datasetBordereau.Tables("BordereauConstat").Rows.Count - 1 Then
                lPosteId = datasetBordereau.Tables("BordereauConstat").Rows(i + 1)("Creance_Id")
            Else
                lPosteId = 0
            End If

            If drBord("Creance_Id") <> lPosteId Then
                rtAjouterBordereauRappel = AjouterBordereauRappel(drBord, datasetBordereau, i, Constat_Num)
                If rtAjouterBordereauRappel = -1 Then Return Nothing
            End If

            ' Contrôle de l'interruption par l'utilisateur
            If TraitementAnnule Then Return Nothing

            dProgress += iPourcentMaxEditionBroullard / datasetBordereau.Tables("BordereauConstat").Rows.Count
            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If
        Next

        ' Rappel pass on the old copy, using the same last-row-of-run test and reconstatKEy.
        If bReconstat Then
            For i = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
                drBord_Temp = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i)

                If i < datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count - 1 Then
                    lPosteId = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i + 1)("Creance_Id")
                Else
                    lPosteId = 0
                End If

                If drBord_Temp("Creance_Id") <> lPosteId Then
                    rtAjouterBordereauRappel = AjouterBordereauRappel(drBord_Temp, datasetBordereauConstat_Reconstat, i, reconstatKEy)
                    If rtAjouterBordereauRappel = -1 Then Return Nothing
                End If

                ' Contrôle de l'interruption par l'utilisateur
                If TraitementAnnule Then Return Nothing

                dProgress += iPourcentMaxEditionBroullard / datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count
                If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                    Variables.fMain.ProgressBar.Position = dProgress
                    Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
                End If
            Next

        End If

        ' Grand totals of the new rows. Rappel rows add to them directly; every other row adds
        ' through its creance's balance.
        TotF = 0
        TotF_RO = 0
        TotB = 0
        Avant_Total = 0
        Avant_Total_Apres = 0
        Apres_Total = 0
        Eleve_Total = 0
        Apres_Ordre = 0
        Apres_Ordre_Taux = 0

        ' A constant SELECT with no FROM yields exactly one row of zeros, and its casts fix the
        ' column types of TotauxBordereauConstat. The values are overwritten once the totals are
        ' known.
        sSQL = "  SELECT 0::float8 AS Total_Mnt_Forfait, "
        sSQL &= "   ''::text AS Total_Mnt_Forfait_Txt, "
        sSQL &= "   0::float8 AS Total_Mnt_RO, "
        sSQL &= "   0::float8 AS Total_Mnt_Bourse_Eleve, "
        sSQL &= "   0::float8 AS Total_SubventionAttrib_Mnt_Avant, "
        sSQL &= "   0::float8 AS Total_Mnt_RP, "
        sSQL &= "   0::float8 AS Total_SubventionAttrib_Mnt_Apres, "
        sSQL &= "   0::float8 AS Total_A_Verser, "
        sSQL &= "   0::float8 AS Total_Du_Par, "
        sSQL &= "   0::float8 AS Total_Non_Deductible "


        If Variables.BDD.ExecuteSelect(sSQL, "TotauxBordereauConstat", datasetBordereau) = False Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If


        ' The old copy gets its own one-row totals table, built from the same statement.
        If bReconstat Then
            If Variables.BDD.ExecuteSelect(sSQL, "TotauxBordereauConstat", datasetBordereauConstat_Reconstat) = False Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

        End If


        ' Accumulators and remembered rows start empty before the first creance. The loop below
        ' resets them after every boundary in the same way.
        Avant_Ordre = 0
        iCumulMontantInitial = 0
        iCumulMontantForfait = 0
        iMontantTauxSubvention = 0
        iMontantInitialAttribSubvention = 0
        iCumulMontantBours = 0
        iMontantTauxSubventionAttrib = 0
        iMontantInitialSubvention = 0
        iCumulMontantInitialAttrib = 0
        iMontantTauxApresSubvention = 0
        iMontantApresSubvention = 0
        iMontantNonDeductible = 0
        iMontantInitialRP = 0
        iMontantTauxApresSubventionAttrib = 0
        iMontantApresRP = 0
        iCumulMontantApresAttribSubvention = 0
        iMontantTauxApresAttribSubvention = 0
        iMontantApresAttribRP = 0
        iCumulMontantApresRP = 0
        RetourCalculSoldes = 0
        montantAverser = 0
        montantDupar = 0
        iCumulMontantNonDeductible = 0
        drBord_subvAttrib = Nothing
        drForfaitBordOldRO = Nothing
        drForfaitBordOldDernierAppel = Nothing

        ' Totals pass. Walking backwards, the rows of a creance are summed from its last row to
        ' its first, and its balance is computed on reaching the first row of the run. A_Verser
        ' and Du_Par therefore land on that first row.
        For i = datasetBordereau.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
            drBord = datasetBordereau.Tables("BordereauConstat").Rows(i)
            ' Rows are numbered by position. Nouvelle_Valeur True marks current values; the old
            ' copy's rows get False.
            drBord("Num_Ligne") = i + 1
            drBord("Nouvelle_Valeur") = True

            ' Null flags become False so the If tests below can read them as Booleans.
            If IsDBNull(drBord("Ligne_RO")) Then drBord("Ligne_RO") = False

            If IsDBNull(drBord("Ligne_Rappel")) Then drBord("Ligne_Rappel") = False


            If i > 0 Then
                drOldCreance = datasetBordereau.Tables("BordereauConstat").Rows(i - 1)
                Avant_Ordre = drOldCreance("Creance_Id")
            Else
                Avant_Ordre = 0

            End If

            ' Rappel rows skip the balance calculation and go straight into the grand totals. They
            ' also feed iCumulMontantApresRP, with the forfait subtracted and the bourse, aids and
            ' RP added.
            If drBord("Ligne_Rappel") Then
                ' Cumuls pour les lignes de rappels
                iCumulMontantApresRP = iCumulMontantApresRP - Conversion.Convert.AmountToInteger(drBord("Mnt_Forfait"))
                iCumulMontantApresRP = iCumulMontantApresRP + Conversion.Convert.AmountToInteger(drBord("Mnt_Bourse_Eleve"))
                iCumulMontantApresRP = iCumulMontantApresRP + Conversion.Convert.AmountToInteger(drBord("SubventionAttrib_Mnt_Avant"))
                iCumulMontantApresRP = iCumulMontantApresRP + Conversion.Convert.AmountToInteger(drBord("Mnt_RP"))
                iCumulMontantApresRP = iCumulMontantApresRP + Conversion.Convert.AmountToInteger(drBord("SubventionAttrib_Mnt_Apres"))

                TotF = TotF + Conversion.Convert.AmountToInteger(drBord("Mnt_Forfait"))

                ' A rappel row flagged as RO also counts its forfait in the RO total.
                If drBord("Ligne_RO") Then
                    TotF_RO = TotF_RO + Conversion.Convert.AmountToInteger(drBord("Mnt_Forfait"))
                End If

                TotB = TotB + Conversion.Convert.AmountToInteger(drBord("Mnt_Bourse_Eleve"))
                Avant_Total = Avant_Total + Conversion.Convert.AmountToInteger(drBord("SubventionAttrib_Mnt_Avant"))
                Avant_Total_Apres = Avant_Total_Apres + Conversion.Convert.AmountToInteger(drBord("Mnt_RP"))
                Apres_Total = Apres_Total + Conversion.Convert.AmountToInteger(drBord("SubventionAttrib_Mnt_Apres"))

            Else
                ' Cumul pour les lignes de ROs
                If drBord("Ligne_RO") Then
                    iCumulMontantForfait = iCumulMontantForfait - Conversion.Convert.AmountToInteger(drBord("Mnt_Forfait"))
                Else
                    iCumulMontantInitial = iCumulMontantInitial + Conversion.Convert.AmountToInteger(drBord("Mnt_Forfait"))
                End If

                iCumulMontantBours = iCumulMontantBours + Conversion.Convert.AmountToInteger(drBord("Mnt_Bourse_Eleve"))

                ' SubventionAttrib_Num decides how the aid before RP is gathered. Kinds 0, 1 and 2
                ' add TauxSubv rates for the balance calculation, and rows of kind 1 or 2 are
                ' remembered to receive the computed amount. Any other kind brings its stored
                ' SubventionAttrib_Mnt_Avant. With several rows of kind 1 or 2, only the last one
                ' visited, the lowest index, is remembered.
                If Not IsDBNull(drBord("SubventionAttrib_Num")) Then
                    Select Case drBord("SubventionAttrib_Num")
                        Case 0
                            iMontantTauxSubvention = iMontantTauxSubvention + drBord("TauxSubv")
                        Case 1
                            iMontantTauxSubventionAttrib = iMontantTauxSubventionAttrib + drBord("TauxSubv")
                            drBord_subvAttrib = drBord
                        Case 2
                            iMontantTauxApresSubvention = iMontantTauxApresSubvention + drBord("TauxSubv")
                            drForfaitBordOldRO = drBord
                        Case Else
                            iCumulMontantInitialAttrib = iCumulMontantInitialAttrib + Conversion.Convert.AmountToInteger(drBord("SubventionAttrib_Mnt_Avant"))
                    End Select
                End If


                ' TauxRP is summed as a rate, with null counted as 0, and passed to the balance
                ' calculation in the iMontantNonDeductible position.
                iMontantNonDeductible = iMontantNonDeductible + IIf(IsDBNull(drBord("TauxRP")), 0, drBord("TauxRP"))


                ' Same scheme for the aid after RP. Kinds 3 and 4 add TauxSubvApres rates, and the
                ' row of kind 4 is remembered. Any other kind brings its stored
                ' SubventionAttrib_Mnt_Apres.
                If Not IsDBNull(drBord("SubventionAttrib_Num_Apres")) Then
                    Select Case drBord("SubventionAttrib_Num_Apres")
                        Case 3
                            iMontantTauxApresSubventionAttrib = iMontantTauxApresSubventionAttrib + drBord("TauxSubvApres")
                        Case 4
                            iMontantTauxApresAttribSubvention = iMontantTauxApresAttribSubvention + drBord("TauxSubvApres")
                            drForfaitBordOldDernierAppel = drBord
                        Case Else
                            iCumulMontantApresAttribSubvention = iCumulMontantApresAttribSubvention + Conversion.Convert.AmountToInteger(drBord("SubventionAttrib_Mnt_Apres"))
                    End Select
                End If

                ' Non_Deductible amounts are not passed to the balance calculation; they only feed
                ' the non-deductible grand total.
                iCumulMontantNonDeductible = iCumulMontantNonDeductible + Conversion.Convert.AmountToInteger(drBord("Non_Deductible"))
            End If


            ' Creance boundary: this is the first row of the run, reached after all of the
            ' creance's rows have been summed.
            If drBord("Creance_Id") <> Avant_Ordre Then

                ' Only the new rows add to lstCreance_Id: one id per creance, comma separated, in
                ' reverse row order, after any text the caller passed in.
                If lstCreance_Id.Length > 0 Then lstCreance_Id &= ", "
                lstCreance_Id &= drBord("Creance_Id").ToString

                ' Calculs du A_Verser / Du_Par
                RetourCalculSoldes = VELRELIA.[Global].ELRETRA.CalculSoldeCreanceEtInitMontantTaux(iCumulMontantInitial, iCumulMontantForfait, iMontantTauxSubvention, iCumulMontantBours, _
                    iMontantTauxSubventionAttrib, iCumulMontantInitialAttrib, iMontantTauxApresSubvention, 0, iMontantNonDeductible, 0, _
                    iMontantTauxApresSubventionAttrib, iCumulMontantApresAttribSubvention, iMontantTauxApresAttribSubvention, iCumulMontantApresRP, 0, 0, 0, 0, 0, _
                    iMontantInitialAttribSubvention, iMontantInitialSubvention, iMontantApresSubvention, iMontantInitialRP, iMontantApresRP, iMontantApresAttribRP)


                ' CalculSoldeCreanceEtInitMontantTaux has returned the creance's signed balance.
                ' The six trailing variables, zeroed since the last boundary, are read from here
                ' on as the amounts to write back. Kind 0 is written only when it sits on the
                ' boundary row itself, while kinds 1 and 2 go to their remembered rows.
                If Not IsDBNull(drBord("SubventionAttrib_Num")) AndAlso drBord("SubventionAttrib_Num") = 0 Then
                    drBord("SubventionAttrib_Mnt_Avant") = Conversion.Convert.AmountToDecimal(iMontantInitialAttribSubvention)
                End If

                If Not drBord_subvAttrib Is Nothing Then
                    drBord_subvAttrib("SubventionAttrib_Mnt_Avant") = Conversion.Convert.AmountToDecimal(iMontantInitialSubvention)
                End If


                If Not drForfaitBordOldRO Is Nothing Then
                    drForfaitBordOldRO("SubventionAttrib_Mnt_Avant") = Conversion.Convert.AmountToDecimal(iMontantApresSubvention)
                End If


                ' Mnt_RP is written on the boundary row only when that row carries a Taux_RP
                ' label.
                If Not IsDBNull(drBord("Taux_RP")) Then
                    drBord("Mnt_RP") = Conversion.Convert.AmountToDecimal(iMontantInitialRP)
                End If

                ' Kind 3 after-RP aid is likewise written only on the boundary row; kind 4 goes to
                ' the row remembered for it.
                If Not IsDBNull(drBord("SubventionAttrib_Num_Apres")) AndAlso drBord("SubventionAttrib_Num_Apres") = 3 Then
                    drBord("SubventionAttrib_Mnt_Apres") = Conversion.Convert.AmountToDecimal(iMontantApresRP)
                End If

                If Not drForfaitBordOldDernierAppel Is Nothing Then
                    drForfaitBordOldDernierAppel("SubventionAttrib_Mnt_Apres") = Conversion.Convert.AmountToDecimal(iMontantApresAttribRP)
                End If


                ' The signed balance is split into two non-negative columns. Example: a balance of
                ' 1250 gives A_Verser 1250 and Du_Par 0; -300 gives A_Verser 0 and Du_Par 300; 0
                ' leaves both at 0.
                montantAverser = Math.Max(0, RetourCalculSoldes)
                montantDupar = Math.Max(0, -RetourCalculSoldes)

                drBord("A_Verser") = Conversion.Convert.AmountToDecimal(montantAverser)
                drBord("Du_Par") = Conversion.Convert.AmountToDecimal(montantDupar)

                ' Adds this creance to the grand totals, using the amounts just computed rather
                ' than those stored on its rows.
                TotF = TotF + (iCumulMontantInitial - iCumulMontantForfait)
                TotF_RO = TotF_RO - iCumulMontantForfait
                TotB = TotB + iCumulMontantBours
                Avant_Total = Avant_Total + (iMontantInitialAttribSubvention + iMontantInitialSubvention + iCumulMontantInitialAttrib + iMontantApresSubvention)
                Avant_Total_Apres = Avant_Total_Apres + iMontantInitialRP
                Apres_Total = Apres_Total + (iMontantApresRP + iCumulMontantApresAttribSubvention + iMontantApresAttribRP)
                Eleve_Total = Eleve_Total + montantAverser
                Apres_Ordre = Apres_Ordre + montantDupar
                Apres_Ordre_Taux = Apres_Ordre_Taux + iCumulMontantNonDeductible


                ' Reset for the next creance. Any value left set here would carry one creance's
                ' amounts into the next one's balance.
                iCumulMontantInitial = 0
                iCumulMontantForfait = 0
                iMontantTauxSubvention = 0
                iMontantInitialAttribSubvention = 0
                iCumulMontantBours = 0
                iMontantTauxSubventionAttrib = 0
                iMontantInitialSubvention = 0
                iCumulMontantInitialAttrib = 0
                iMontantTauxApresSubvention = 0
                iMontantApresSubvention = 0
                iMontantNonDeductible = 0
                iMontantInitialRP = 0
                iMontantTauxApresSubventionAttrib = 0
                iMontantApresRP = 0
                iCumulMontantApresAttribSubvention = 0
                iMontantTauxApresAttribSubvention = 0
                iMontantApresAttribRP = 0
                iCumulMontantApresRP = 0
                RetourCalculSoldes = 0
                montantAverser = 0
                montantDupar = 0
                iCumulMontantNonDeductible = 0

                drBord_subvAttrib = Nothing
                drForfaitBordOldRO = Nothing
                drForfaitBordOldDernierAppel = Nothing

            End If

            ' Contrôle de l'interruption par l'utilisateur
            If TraitementAnnule Then Return Nothing

            dProgress += iPourcentMaxTotauxDejaCumule / datasetBordereau.Tables("BordereauConstat").Rows.Count
            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If
        Next

        ' Forces a final redraw, since the throttled updates can leave the bar up to one point
        ' behind dProgress.
        Variables.fMain.ProgressBar.Position = dProgress
        Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"


        ' The new grand totals are written here. In reconstat mode this totals row is not the one
        ' returned, because the old copy's row replaces it below.
        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_Forfait") = Conversion.Convert.AmountToDecimal(TotF)
        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_RO") = Conversion.Convert.AmountToDecimal(TotF_RO)
        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_Bourse_Eleve") = Conversion.Convert.AmountToDecimal(TotB)
        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_SubventionAttrib_Mnt_Avant") = Conversion.Convert.AmountToDecimal(Avant_Total)

        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_RP") = Conversion.Convert.AmountToDecimal(Avant_Total_Apres)
        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_SubventionAttrib_Mnt_Apres") = Conversion.Convert.AmountToDecimal(Apres_Total)

        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_A_Verser") = Conversion.Convert.AmountToDecimal(Eleve_Total)

        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_Du_Par") = Conversion.Convert.AmountToDecimal(Apres_Ordre)

        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_Non_Deductible") = Conversion.Convert.AmountToDecimal(Apres_Ordre_Taux)


        ' Grand totals of the old copy, computed the same way. In reconstat mode they are
        ' subtracted from the totals stored for the previous constat.
        Dim TotFTemp, TotF_ROTemp, TotBTemp, Avant_TotalTemp, Avant_Total_ApresTemp As Integer
        Dim Apres_TotalTemp, Eleve_TotalTemp, Apres_OrdreTemp, Apres_Ordre_TauxTemp As Integer

        TotFTemp = 0
        TotF_ROTemp = 0
        TotBTemp = 0
        Avant_TotalTemp = 0
        Avant_Total_ApresTemp = 0
        Apres_TotalTemp = 0
        Eleve_TotalTemp = 0
        Apres_OrdreTemp = 0
        Apres_Ordre_TauxTemp = 0


        ' Old-copy totals pass. It mirrors the new-row pass on the copy evaluated with
        ' reconstatKEy, but does not add to lstCreance_Id.
        If bReconstat Then
            iCumulMontantInitial = 0
            iCumulMontantForfait = 0
            iMontantTauxSubvention = 0
            iMontantInitialAttribSubvention = 0
            iCumulMontantBours = 0
            iMontantTauxSubventionAttrib = 0
            iMontantInitialSubvention = 0
            iCumulMontantInitialAttrib = 0
            iMontantTauxApresSubvention = 0
            iMontantApresSubvention = 0
            iMontantNonDeductible = 0
            iMontantInitialRP = 0
            iMontantTauxApresSubventionAttrib = 0
            iMontantApresRP = 0
            iCumulMontantApresAttribSubvention = 0
            iMontantTauxApresAttribSubvention = 0
            iMontantApresAttribRP = 0
            iCumulMontantApresRP = 0
            RetourCalculSoldes = 0
            montantAverser = 0
            montantDupar = 0
            iCumulMontantNonDeductible = 0

            drBord_subvAttrib = Nothing
            drForfaitBordOldRO = Nothing
            drForfaitBordOldDernierAppel = Nothing


            For i = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
                drBord_Temp = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i)

                ' On renumerote et on signale qu'il s'agit des anciennes valeurs
                drBord_Temp("Num_Ligne") = i + 1
                drBord_Temp("Nouvelle_Valeur") = False

                ' On corrige les bizareries des procédures précédentes qui ne savent pas traiter les NULL
                If IsDBNull(drBord_Temp("Ligne_RO")) Then drBord_Temp("Ligne_RO") = False
                If IsDBNull(drBord_Temp("Ligne_Rappel")) Then drBord_Temp("Ligne_Rappel") = False

                ' Récupération de la Creance_Id de la créance précédente ("avant_ordre")
                If i > 0 Then
                    drOldCreance = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i - 1)
                    Avant_Ordre = drOldCreance("Creance_Id")
                Else
                    Avant_Ordre = 0
                End If

                ' Rappel rows of the old copy go straight into the Temp totals and feed
                ' iCumulMontantApresRP, just as for the new rows.
                If drBord_Temp("Ligne_Rappel") Then
                    ' Cumuls pour les lignes de rappels

                    iCumulMontantApresRP = iCumulMontantApresRP - Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_Forfait"))
                    iCumulMontantApresRP = iCumulMontantApresRP + Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_Bourse_Eleve"))
                    iCumulMontantApresRP = iCumulMontantApresRP + Conversion.Convert.AmountToInteger(drBord_Temp("SubventionAttrib_Mnt_Avant"))
                    iCumulMontantApresRP = iCumulMontantApresRP + Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_RP"))
                    iCumulMontantApresRP = iCumulMontantApresRP + Conversion.Convert.AmountToInteger(drBord_Temp("SubventionAttrib_Mnt_Apres"))

                    TotFTemp = TotFTemp + Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_Forfait"))

                    If drBord_Temp("Ligne_RO") Then
                        TotF_ROTemp = TotF_ROTemp + Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_Forfait"))
                    End If
                    TotBTemp = TotBTemp + Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_Bourse_Eleve"))
                    Avant_TotalTemp = Avant_TotalTemp + Conversion.Convert.AmountToInteger(drBord_Temp("SubventionAttrib_Mnt_Avant"))
                    Avant_Total_ApresTemp = Avant_Total_ApresTemp + Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_RP"))
                    Apres_TotalTemp = Apres_TotalTemp + Conversion.Convert.AmountToInteger(drBord_Temp("SubventionAttrib_Mnt_Apres"))

                Else
                    ' Cumul pour les lignes de ROs
                    If drBord_Temp("Ligne_RO") Then
                        iCumulMontantForfait = iCumulMontantForfait - Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_Forfait"))
                    Else
                        iCumulMontantInitial = iCumulMontantInitial + Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_Forfait"))
                    End If

                    iCumulMontantBours = iCumulMontantBours + Conversion.Convert.AmountToInteger(drBord_Temp("Mnt_Bourse_Eleve"))

                    ' Aid kinds and remembered rows follow the same rules as in the new-row pass,
                    ' so both copies are balanced the same way.
                    If Not IsDBNull(drBord_Temp("SubventionAttrib_Num")) Then
                        Select Case drBord_Temp("SubventionAttrib_Num")
                            Case 0
                                iMontantTauxSubvention = iMontantTauxSubvention + drBord_Temp("TauxSubv")
                            Case 1
                                iMontantTauxSubventionAttrib = iMontantTauxSubventionAttrib + drBord_Temp("TauxSubv")
                                drBord_subvAttrib = drBord_Temp
                            Case 2
                                iMontantTauxApresSubvention = iMontantTauxApresSubvention + drBord_Temp("TauxSubv")
                                drForfaitBordOldRO = drBord_Temp
                            Case Else
                                iCumulMontantInitialAttrib = iCumulMontantInitialAttrib + Conversion.Convert.AmountToInteger(drBord_Temp("SubventionAttrib_Mnt_Avant"))
                        End Select
                    End If

                    iMontantNonDeductible = iMontantNonDeductible + IIf(IsDBNull(drBord_Temp("TauxRP")), 0, drBord_Temp("TauxRP"))

                    If Not IsDBNull(drBord_Temp("SubventionAttrib_Num_Apres")) Then
                        Select Case drBord_Temp("SubventionAttrib_Num_Apres")
                            Case 3
                                iMontantTauxApresSubventionAttrib = iMontantTauxApresSubventionAttrib + drBord_Temp("TauxSubvApres")
                            Case 4
                                iMontantTauxApresAttribSubvention = iMontantTauxApresAttribSubvention + drBord_Temp("TauxSubvApres")
                                drForfaitBordOldDernierAppel = drBord_Temp
                            Case Else
                                iCumulMontantApresAttribSubvention = iCumulMontantApresAttribSubvention + Conversion.Convert.AmountToInteger(drBord_Temp("SubventionAttrib_Mnt_Apres"))
                        End Select
                    End If

                    iCumulMontantNonDeductible = iCumulMontantNonDeductible + Conversion.Convert.AmountToInteger(drBord_Temp("Non_Deductible"))
                End If

                ' Boundary of an old creance: its balance is computed and written back exactly as
                ' for the new rows, then added to the Temp totals.
                If drBord_Temp("Creance_Id") <> Avant_Ordre Then
                    ' Calculs du A_Verser / Du_Par

                    RetourCalculSoldes = VELRELIA.[Global].ELRETRA.CalculSoldeCreanceEtInitMontantTaux(iCumulMontantInitial, iCumulMontantForfait, iMontantTauxSubvention, iCumulMontantBours, _
                        iMontantTauxSubventionAttrib, iCumulMontantInitialAttrib, iMontantTauxApresSubvention, 0, iMontantNonDeductible, _
                        0, iMontantTauxApresSubventionAttrib, iCumulMontantApresAttribSubvention, iMontantTauxApresAttribSubvention, iCumulMontantApresRP, _
                        0, 0, 0, 0, 0, iMontantInitialAttribSubvention, iMontantInitialSubvention, iMontantApresSubvention, iMontantInitialRP, iMontantApresRP, iMontantApresAttribRP)


                    If Not IsDBNull(drBord_Temp("SubventionAttrib_Num")) AndAlso drBord_Temp("SubventionAttrib_Num") = 0 Then
                        drBord_Temp("SubventionAttrib_Mnt_Avant") = Conversion.Convert.AmountToDecimal(iMontantInitialAttribSubvention)
                    End If

                    If Not (drBord_subvAttrib Is Nothing) Then
                        drBord_subvAttrib("SubventionAttrib_Mnt_Avant") = Conversion.Convert.AmountToDecimal(iMontantInitialSubvention)
                    End If


                    If Not (drForfaitBordOldRO Is Nothing) Then
                        drForfaitBordOldRO("SubventionAttrib_Mnt_Avant") = Conversion.Convert.AmountToDecimal(iMontantApresSubvention)
                    End If

                    If Not IsDBNull(drBord_Temp("Taux_RP")) Then
                        drBord_Temp("Mnt_RP") = Conversion.Convert.AmountToDecimal(iMontantInitialRP)
                    End If

                    If Not IsDBNull(drBord_Temp("SubventionAttrib_Num_Apres")) AndAlso drBord_Temp("SubventionAttrib_Num_Apres") = 3 Then
                        drBord_Temp("SubventionAttrib_Mnt_Apres") = Conversion.Convert.AmountToDecimal(iMontantApresRP)
                    End If

                    If Not drForfaitBordOldDernierAppel Is Nothing Then
                        drForfaitBordOldDernierAppel("SubventionAttrib_Mnt_Apres") = Conversion.Convert.AmountToDecimal(iMontantApresAttribRP)
                    End If


                    montantAverser = Math.Max(0, RetourCalculSoldes)
                    montantDupar = Math.Max(0, -RetourCalculSoldes)

                    drBord_Temp("A_Verser") = Conversion.Convert.AmountToDecimal(montantAverser)
                    drBord_Temp("Du_Par") = Conversion.Convert.AmountToDecimal(montantDupar)

                    TotFTemp = TotFTemp + (iCumulMontantInitial - iCumulMontantForfait)
                    TotF_ROTemp = TotF_ROTemp - iCumulMontantForfait
                    TotBTemp = TotBTemp + iCumulMontantBours
                    Avant_TotalTemp = Avant_TotalTemp + (iMontantInitialAttribSubvention + iMontantInitialSubvention + iCumulMontantInitialAttrib + iMontantApresSubvention)
                    Avant_Total_ApresTemp = Avant_Total_ApresTemp + iMontantInitialRP
                    Apres_TotalTemp = Apres_TotalTemp + (iMontantApresRP + iCumulMontantApresAttribSubvention + iMontantApresAttribRP)
                    Eleve_TotalTemp = Eleve_TotalTemp + montantAverser
                    Apres_OrdreTemp = Apres_OrdreTemp + montantDupar
                    Apres_Ordre_TauxTemp = Apres_Ordre_TauxTemp + iCumulMontantNonDeductible

                    iCumulMontantInitial = 0
                    iCumulMontantForfait = 0
                    iMontantTauxSubvention = 0
                    iMontantInitialAttribSubvention = 0
                    iCumulMontantBours = 0
                    iMontantTauxSubventionAttrib = 0
                    iMontantInitialSubvention = 0
                    iCumulMontantInitialAttrib = 0
                    iMontantTauxApresSubvention = 0
                    iMontantApresSubvention = 0
                    iMontantNonDeductible = 0
                    iMontantInitialRP = 0
                    iMontantTauxApresSubventionAttrib = 0
                    iMontantApresRP = 0
                    iCumulMontantApresAttribSubvention = 0
                    iMontantTauxApresAttribSubvention = 0
                    iMontantApresAttribRP = 0
                    iCumulMontantApresRP = 0
                    RetourCalculSoldes = 0
                    montantAverser = 0
                    montantDupar = 0
                    iCumulMontantNonDeductible = 0

                    drBord_subvAttrib = Nothing
                    drForfaitBordOldRO = Nothing
                    drForfaitBordOldDernierAppel = Nothing
                End If


                ' Contrôle de l'interruption par l'utilisateur
                If TraitementAnnule Then Return Nothing

                dProgress += iPourcentMaxTotauxDejaCumule / datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count
                If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                    Variables.fMain.ProgressBar.Position = dProgress
                    Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
                End If
            Next


            ' Old-copy totals are stored here, but every one of these nine values is overwritten
            ' by the combined totals further down.
            datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_Forfait") = Conversion.Convert.AmountToDecimal(TotFTemp)
            datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_RO") = Conversion.Convert.AmountToDecimal(TotF_ROTemp)
            datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_Bourse_Eleve") = Conversion.Convert.AmountToDecimal(TotBTemp)
            datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)("Total_SubventionAttrib_Mnt_Avant") = Conversion.Convert.AmountToDecimal(Avant_TotalTemp)

            datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_RP") = Conversion.Convert.AmountToDecimal(Avant_Total_ApresTemp)
            datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)("Total_SubventionAttrib_Mnt_Apres") = Conversion.Convert.AmountToDecimal(Apres_TotalTemp)

            datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)("Total_A_Verser") = Conversion.Convert.AmountToDecimal(Eleve_TotalTemp)

            datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)("Total_Du_Par") = Conversion.Convert.AmountToDecimal(Apres_OrdreTemp)
            datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)("Total_Non_Deductible") = Conversion.Convert.AmountToDecimal(Apres_Ordre_TauxTemp)

        End If


        ' Progress jumps to the base of the last three stages, 100 - (1 + 2 + 1) = 96, whatever
        ' rounding the per-row increments left behind.
        dProgress = 100 - (iPourcentMaxAverser + iPourcentMaxImpressionBroullard + iPourcentMaxVisas)

        ' Détection des CF à 0
        For i = datasetBordereau.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
            drBord = datasetBordereau.Tables("BordereauConstat").Rows(i)

            ' A row is dropped only when all six amount columns are null and both A_Verser and
            ' Du_Par are null or zero. Walking backwards keeps RemoveAt from shifting rows that
            ' are still to be checked.
            If IsDBNull(drBord("Mnt_Forfait")) AndAlso IsDBNull(drBord("Mnt_Bourse_Eleve")) _
                AndAlso IsDBNull(drBord("SubventionAttrib_Mnt_Avant")) AndAlso IsDBNull(drBord("Mnt_RP")) _
                AndAlso IsDBNull(drBord("SubventionAttrib_Mnt_Apres")) _
                AndAlso IsDBNull(drBord("Non_Deductible")) Then

                ' suppression des lignes complimentaires pleines de virgule
                If (IsDBNull(drBord("A_Verser")) OrElse drBord("A_Verser") = 0) AndAlso (IsDBNull(drBord("Du_Par")) OrElse drBord("Du_Par") = 0) Then
                    datasetBordereau.Tables("BordereauConstat").Rows.RemoveAt(i)
                End If

            End If
        Next

        ' The same empty-row removal applies to the old copy, before its rows are negated and
        ' merged.
        If bReconstat Then
            ' Détection des CF à 0 (en Reconstat)
            For i = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Count - 1 To 0 Step -1
                drBord_Temp = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows(i)

                If IsDBNull(drBord_Temp("Mnt_Forfait")) AndAlso IsDBNull(drBord_Temp("Mnt_Bourse_Eleve")) _
                    AndAlso IsDBNull(drBord_Temp("SubventionAttrib_Mnt_Avant")) AndAlso IsDBNull(drBord_Temp("Mnt_RP")) _
                    AndAlso IsDBNull(drBord_Temp("SubventionAttrib_Mnt_Apres")) _
                    AndAlso IsDBNull(drBord_Temp("Non_Deductible")) Then
                    ' suppression des lignes complimentaires pleines de virgule
                    If (IsDBNull(drBord_Temp("A_Verser")) OrElse drBord_Temp("A_Verser") = 0) AndAlso _
                        (IsDBNull(drBord_Temp("Du_Par")) OrElse drBord_Temp("Du_Par") = 0) Then
                        datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.RemoveAt(i)
                    End If
                End If
            Next
        End If

        ' Contrôle de l'interruption par l'utilisateur
        If TraitementAnnule Then Return Nothing


        dProgress += iPourcentMaxAverser
        Variables.fMain.ProgressBar.Position = dProgress
        Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"

        Dim drCopy, drSr As DataRow

        ' Reconstat assembly: read the totals stored for the previous constat, negate the old
        ' rows, merge in the new rows, re-sort by Hote, then rebuild the totals.
        If bReconstat Then
            ' Stored totals are cast to float8 and divided by 100 so they match the float8 columns
            ' of TotauxBordereauConstat, which AmountToInteger then reads.
            sSQL = "  SELECT FLOAT8(Constat_Total_Forfait)/100 AS Total_Mnt_Forfait, "
            sSQL &= "   ''::text AS Total_Mnt_Forfait_Txt, "
            sSQL &= "   FLOAT8(Constat_Total_RO)/100 AS Total_Mnt_RO, "
            sSQL &= "   FLOAT8(Constat_Total_Bourse)/100 AS Total_Mnt_Bourse_Eleve, "
            sSQL &= "   FLOAT8(Constat_Total_Aide_Avant_RP)/100 AS Total_SubventionAttrib_Mnt_Avant, "
            sSQL &= "   FLOAT8(Constat_Total_RP)/100 AS Total_Mnt_RP, "
            sSQL &= "   FLOAT8(Constat_Total_Aide_Apres_RP)/100 AS Total_SubventionAttrib_Mnt_Apres, "
            sSQL &= "   FLOAT8(Constat_Total_A_Verser)/100 AS Total_A_Verser, "
            sSQL &= "   FLOAT8(Constat_Total_Du_Par)/100 AS Total_Du_Par, "
            sSQL &= "   FLOAT8(Constat_Total_Non_Deductible)/100 AS Total_Non_Deductible "
            sSQL &= " FROM ELRETRA_Constat "
            sSQL &= " WHERE Constat_Num = " & reconstatKEy
            sSQL &= "   AND Periode_Id = " & Periode_Id
            sSQL &= "   AND Etab_Id = " & Etab_Id

            ' Creation de la deuxieme table   
            If Variables.BDD.ExecuteSelect(sSQL, "AnciensTotauxBordereauConstat", datasetBordereauConstat_Reconstat) = False Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            ' Every old amount changes sign so the old lines appear as reversals beside the new
            ' ones; null cells stay null.
            For Each drCopy In datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows

                If Not IsDBNull(drCopy("Mnt_Forfait")) Then _
                    drCopy("Mnt_Forfait") = -drCopy("Mnt_Forfait")

                If Not IsDBNull(drCopy("Mnt_Bourse_Eleve")) Then _
                    drCopy("Mnt_Bourse_Eleve") = -drCopy("Mnt_Bourse_Eleve")

                If Not IsDBNull(drCopy("SubventionAttrib_Mnt_Avant")) Then drCopy("SubventionAttrib_Mnt_Avant") = -drCopy("SubventionAttrib_Mnt_Avant")
                If Not IsDBNull(drCopy("Mnt_RP")) Then drCopy("Mnt_RP") = -drCopy("Mnt_RP")
                If Not IsDBNull(drCopy("SubventionAttrib_Mnt_Apres")) Then drCopy("SubventionAttrib_Mnt_Apres") = -drCopy("SubventionAttrib_Mnt_Apres")

                If Not IsDBNull(drCopy("A_Verser")) Then drCopy("A_Verser") = -drCopy("A_Verser")
                If Not IsDBNull(drCopy("Du_Par")) Then drCopy("Du_Par") = -drCopy("Du_Par")

                If Not IsDBNull(drCopy("Non_Deductible")) Then _
                    drCopy("Non_Deductible") = -drCopy("Non_Deductible")


            Next

            ' With no primary key set, DataTable.Merge appends the new rows after the old ones.
            ' Both tables come from the same query, so their columns match.
            datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Merge(datasetBordereau.Tables("BordereauConstat"))

            ' Numbering the merged table in its current order puts every old row before every new
            ' one. The later sort by num_ligne relies on this to show each Hote's old lines first.
            Dim iNumLignes As Integer = 0
            For Each drSr In datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows
                iNumLignes = iNumLignes + 1
                drSr("num_ligne") = iNumLignes
            Next


            Dim dtHoteDedoublonne As DataTable
            Dim tabTriPrenomHote() As DataRow

            ' Clone copies only the schema. Select keeps the rows whose Hote_id is not null and
            ' sorts them by name, first name, Hote_Id, then num_ligne. Example: old rows numbered
            ' 1 and 2 and new rows numbered 10 and 11 for one Hote come out as 1, 2, 10, 11.
            dtHoteDedoublonne = datasetBordereau.Tables("BordereauConstat").Clone

            tabTriPrenomHote = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Select("Hote_id is not null", "Hote_EleNom, Hote_ElePre, Hote_Id, num_ligne ")

            Dim DrMoyenne As DataRow

            For Each DrMoyenne In tabTriPrenomHote
                dtHoteDedoublonne.ImportRow(DrMoyenne)
            Next

            ' Clearing and refilling keeps the same DataTable inside the reconstat DataSet.
            ' Copying ItemArray works because dtHoteDedoublonne shares the column layout of the
            ' query result.
            datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Clear()

            iNumLignes = 0
            Dim drDeductionHote As DataRow
            Dim drDeductionFinale As DataRow

            ' Final num_ligne values follow the sorted order, starting at 1.
            For Each drDeductionHote In dtHoteDedoublonne.Rows
                iNumLignes = iNumLignes + 1
                drDeductionHote("num_ligne") = iNumLignes
                drDeductionFinale = datasetBordereauConstat_Reconstat.Tables("BordereauConstat").NewRow
                drDeductionFinale.ItemArray = drDeductionHote.ItemArray
                datasetBordereauConstat_Reconstat.Tables("BordereauConstat").Rows.Add(drDeductionFinale)
            Next

            ' Rows(0) expects the constat reconstatKEy to exist for this period and school, as it
            ' was read from ELRETRA_Constat above.
            Dim drAnciensTotaux As DataRow = datasetBordereauConstat_Reconstat.Tables("AnciensTotauxBordereauConstat").Rows(0)
            ' Each new total is corrected by the gap between the total stored for the previous
            ' constat and the one recomputed for it. Example: TotF 10000, stored forfait total
            ' 8000 and recomputed old total 7500 give 10000 + (8000 - 7500) = 10500.
            TotF = TotF + (Conversion.Convert.AmountToInteger(drAnciensTotaux("Total_Mnt_Forfait")) - TotFTemp)
            TotF_RO = TotF_RO + (Conversion.Convert.AmountToInteger(drAnciensTotaux("Total_Mnt_RO")) - TotF_ROTemp)
            TotB = TotB + (Conversion.Convert.AmountToInteger(drAnciensTotaux("Total_Mnt_Bourse_Eleve")) - TotBTemp)
            Avant_Total = Avant_Total + (Conversion.Convert.AmountToInteger(drAnciensTotaux("Total_SubventionAttrib_Mnt_Avant")) - Avant_TotalTemp)


            Avant_Total_Apres = Avant_Total_Apres + (Conversion.Convert.AmountToInteger(drAnciensTotaux("Total_Mnt_RP")) - Avant_Total_ApresTemp)
            Apres_Total = Apres_Total + (Conversion.Convert.AmountToInteger(drAnciensTotaux("Total_SubventionAttrib_Mnt_Apres")) - Apres_TotalTemp)


            Eleve_Total = Eleve_Total + (Conversion.Convert.AmountToInteger(drAnciensTotaux("Total_A_Verser")) - Eleve_TotalTemp)

            Apres_Ordre = Apres_Ordre + (Conversion.Convert.AmountToInteger(drAnciensTotaux("Total_Du_Par")) - Apres_OrdreTemp)

            Apres_Ordre_Taux = Apres_Ordre_Taux + (Conversion.Convert.AmountToInteger(drAnciensTotaux("Total_Non_Deductible")) - Apres_Ordre_TauxTemp)

            ' The combined totals overwrite the old copy's totals row, which is the row returned
            ' to the caller.
            drTotBord_Reconstat = datasetBordereauConstat_Reconstat.Tables("TotauxBordereauConstat").Rows(0)
            drTotBord_Reconstat("Total_Mnt_Forfait") = Conversion.Convert.AmountToDecimal(TotF)
            drTotBord_Reconstat("Total_Mnt_RO") = Conversion.Convert.AmountToDecimal(TotF_RO)
            drTotBord_Reconstat("Total_Mnt_Bourse_Eleve") = Conversion.Convert.AmountToDecimal(TotB)
            drTotBord_Reconstat("Total_SubventionAttrib_Mnt_Avant") = Conversion.Convert.AmountToDecimal(Avant_Total)


            drTotBord_Reconstat("Total_Mnt_RP") = Conversion.Convert.AmountToDecimal(Avant_Total_Apres)
            drTotBord_Reconstat("Total_SubventionAttrib_Mnt_Apres") = Conversion.Convert.AmountToDecimal(Apres_Total)

            drTotBord_Reconstat("Total_A_Verser") = Conversion.Convert.AmountToDecimal(Eleve_Total)

            drTotBord_Reconstat("Total_Du_Par") = Conversion.Convert.AmountToDecimal(Apres_Ordre)

            drTotBord_Reconstat("Total_Non_Deductible") = Conversion.Convert.AmountToDecimal(Apres_Ordre_Taux)

            ' The merged DataSet becomes the result, still carrying AnciensTotauxBordereauConstat.
            ' The title gains a new line with the previous constat number, for example
            ' "Reconstatation n°2" when reconstatKEy is 2.
            datasetBordereau = datasetBordereauConstat_Reconstat
            sTitreEdition &= vbCrLf & "Reconstatation n°" & reconstatKEy

        Else
            ' Plain constat: only the mode label is added on a new line of the title.
            sTitreEdition &= vbCrLf & "Constatation"
        End If

        If TraitementAnnule Then Return Nothing

        ' The text version of the total is built right after this step from Total_Mnt_Forfait of
        ' the returned totals row, so in reconstat mode it uses the combined forfait total.
        dProgress += iPourcentMaxImpressionBroullard
        Variables.fMain.ProgressBar.Position = dProgress
        Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"

        ' Récupération du montant total en toutes lettres
        datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_Forfait_Txt") = MontantEnToutesLettres(CType(datasetBordereau.Tables("TotauxBordereauConstat").Rows(0)("Total_Mnt_Forfait"), Decimal), VELRELIA.Conversion.Convert.GetLibMonnaie(VELRELIA.Environnement.Environnement.GetCurrencySymbol()), "Centime")


        ' Récupération de la version RTF du visa
        If Not datasetBordereau Is Nothing Then
            ' Visa_RTF is a one-row, one-column table holding the RTF text returned for the visa
            ' chosen in cboEditionVisa.
            datasetBordereau.Tables.Add("Visa_RTF")
            datasetBordereau.Tables("Visa_RTF").Columns.Add("Content_Rtf", GetType(String))
            drBord = datasetBordereau.Tables("Visa_RTF").NewRow
            drBord("Content_RTF") = VELRELIA.[Global].ELRETRA.GetEditionELRETRA_RTF(CInt(cboEditionVisa.Value))
            datasetBordereau.Tables("Visa_RTF").Rows.Add(drBord)
        End If

        dProgress += iPourcentMaxVisas
        Variables.fMain.ProgressBar.Position = dProgress
        Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"

        ' bImpressionBrouillard is form state; here it only marks the title as a draft.
        If bImpressionBrouillard Then
            sTitreEdition &= " BROUILLARD"
        End If

        ' The date shows the day name, a two-digit day, the month name and a four-digit year, in
        ' the current culture.
        sTitreEdition &= " à la date du " & Now.ToString("dddd dd MMMM yyyy")

        ' suppression de la colonne SubventionAttrib_Num_Apres
        datasetBordereau.Tables("BordereauConstat").Columns.Remove("SubventionAttrib_Num_Apres")


        ' Contrôle de l'interruption par l'utilisateur
        If TraitementAnnule Then Return Nothing

        ' The returned table no longer has SubventionAttrib_Num_Apres, which is removed only after
        ' every pass that reads it; SubventionAttrib_Num and the other added columns stay.
        Return datasetBordereau

    End Function

End Class
