' Computes how much of one variable subsidy a claim earns. It loads the subsidy's variable
' definition, the tranches for the claim's period, the claim and its host, all into one DataSet.
' It then drops the claim when the host's department is not listed, and drops tranches for other
' scales. Next it builds, or reuses from the caller, a per-regime "QualiteCreance" table of days
' and keeps the highest tranche amount for each regime. Finally it sums the amounts and, for
' subsidies without excess, caps the total. It returns -1 after showing an error box on any
' failure and 0 when no aid applies; on success the ByRef DataSet receives the per-regime table.
#Region " Imports "

Imports VELRELIA.Donnee

Imports VELRELIA.Conversion.Convert

Imports VELRELIA.Data
Imports VELRELIA.Data.Common

#End Region


Partial Public Class ELRETRA

#Region " Methodes "

#Region " Déclarations "

#Region " Créances "

#Region " Subventions variables "

#Region "Fonctions "
#Region " public "

    ''' <summary>
    ''' Calcul dans une créance le montant d'une subvention
    ''' </summary>
    ''' <param name="Creance_Id">Identifiant de la créance</param>
    ''' <param name="Subvention_Id">Identifiant de la subvention</param>
    ''' <param name="dsInfosSubvVar">Jdd contenant les informations sur la subv var (uniquement utilisé pour la sub var de l'enquete RP</param>
    ''' <returns>Montant de l'aide</returns>
    ''' <remarks>RP : Montant variable total max sans excédent pour la subvention  Budgetisation : Année en cours</remarks>
    Public Shared Function CalculerMntSubventionVar(ByVal Creance_Id As Int32, _
                                                    ByVal Subvention_Id As Int32, _
                                           Optional ByRef dsInfosSubvVar As DataSet = Nothing) As Int32
        ' Any exception is caught at the end and reported with the subsidy and claim ids; the
        ' caller then gets -1, the same as a failed query.
        Try

            ' Shared by the first four queries, which each add their own named table
            ' (SubventionVar, SubventionVarTranche, Creance, Hote_HoteInfos).
            Dim ds As New DataSet()
            Dim a As Integer
            Dim requete As String = ""


            'Informations sur la subvention variable
            requete = "  SELECT ELRETRA_SubventionVar.* "
            ' The variable definition is reached through the subsidy row, so a subsidy with no
            ' SubventionVar_Id matches nothing and yields 0 below.
            requete += " FROM ELRETRA_SubventionVar "
            requete += "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.SubventionVar_Id = ELRETRA_SubventionVar.SubventionVar_Id "
            requete += " WHERE Subvention_Id = " & Subvention_Id


            ' ExecuteSelect reports failure through its return value. Returning -1 keeps a query
            ' failure distinct from the legitimate 0 of "no aid".
            If Not BDD.ExecuteSelect(requete, "SubventionVar", ds) Then
                msgBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If

            ' A subsidy without a variable part earns no variable amount.
            If ds.Tables("SubventionVar").Rows.Count = 0 Then
                Return 0
            End If


            Dim rSubvVar As DataRow
            rSubvVar = ds.Tables("SubventionVar").Rows(0)


            'Informations sur les différentes tranches
            requete = "  SELECT ELRETRA_SubventionVarTranche.*, TSC_Bareme.Bareme_Lib, COALESCE(GROUP_CONCAT('*' || ELRETRA_SubventionVarTranche_Regime.Regime_Id::text || '*'), '') AS Regime_Ids "
            requete += " FROM ELRETRA_SubventionVarTranche "
            'Année N (idem historique : jointure sur ELRETRA_Creance et pas sur ELRETRA_HistoCreance)
            requete += "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Periode_Id = ELRETRA_SubventionVarTranche.Periode_Id "
            requete += "   LEFT JOIN ELRETRA_SubventionVarTranche_Regime ON ELRETRA_SubventionVarTranche_Regime.SubventionVarTranche_Id = ELRETRA_SubventionVarTranche.SubventionVarTranche_Id "
            requete += "   LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = ELRETRA_SubventionVarTranche.Bareme_Id "
            requete += " WHERE SubventionVar_Id = " & rSubvVar.Item("SubventionVar_Id")
            requete += "   AND ELRETRA_Creance.Creance_Id = " & Creance_Id
            ' Every non-aggregated column is grouped so that the concatenation still yields
            ' exactly one row per tranche.
            requete += " GROUP BY ELRETRA_SubventionVarTranche.SubventionVarTranche_Id, SubventionVarTranche_Lib, SubventionVar_Id, SubventionVarTranche_Base_Sur_Jour, ELRETRA_SubventionVarTranche.Periode_Id, ELRETRA_SubventionVarTranche.Bareme_Id, SubventionVarTranche_Mnt, SubventionVarTranche_Mnt_RP20, SubventionVarTranche_Mnt_RP30, SubventionVarTranche_Mnt_RP40, SubventionVarTranche_Mnt_RP100, TSC_Bareme.Bareme_Lib "

            If Not BDD.ExecuteSelect(requete, "SubventionVarTranche", ds) Then
                msgBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If

            ' The join on ELRETRA_Creance limits tranches to the claim's period. No tranche for
            ' that period means no aid.
            If ds.Tables("SubventionVarTranche").Rows.Count = 0 Then
                Return 0
            End If


            'Informations sur la créance
            requete = "  SELECT Regime_Lib, Forfait_Id, ELRETRA_Creance.Periode_Id, Bareme_Id, Etab_Id, Periode_Debut, ELRETRA_Creance.Hote_Id "
            requete += " FROM ELRETRA_Creance "
            requete += "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id"
            requete += " WHERE Creance_Id = " & Creance_Id

            If Not BDD.ExecuteSelect(requete, "Creance", ds) Then
                msgBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If
            Dim rCreance As DataRow
            rCreance = ds.Tables("Creance").Rows(0)

            'Informations sur l'hote
            requete = "  SELECT Regime_Id, TSF_Regime.Regime_Lib, HoteInfos_Erecld "
            requete += " FROM TSF_Hote "
            requete += "   INNER JOIN TSF_HoteInfos USING (HoteInfos_Id) "
            requete += "   INNER JOIN ELRETRA_Creance USING (Hote_Id) "
            requete += "   LEFT JOIN TSF_Regime USING (Regime_Id) "
            requete += " WHERE Creance_Id = " & Creance_Id

            If Not BDD.ExecuteSelect(requete, "Hote_HoteInfos", ds) Then
                msgBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If
            Dim rHote As DataRow
            rHote = ds.Tables("Hote_HoteInfos").Rows(0)

            'Si l'aide est ouverte aux EHPA conventionne d'une region ET si le departement de l'etab de la creance n'est pas concerne
            'alors pas de proposition a l'indu
            If Not IsDBNull(rSubvVar("SubventionVar_Departements")) AndAlso rSubvVar("SubventionVar_Departements").ToString.Trim.Length > 0 Then
                Dim departement As String = ""
                ' When the subsidy is limited to departments, a host with no value there cannot
                ' qualify.
                If IsDBNull(rHote("HoteInfos_Erecld")) OrElse rHote("HoteInfos_Erecld").ToString.Trim.Length = 0 Then
                    Return 0
                Else
                    departement = rHote("HoteInfos_Erecld").ToString.Trim
                End If

                Dim DepartementOK As Boolean = False
                ' The list is comma-separated and matched by prefix. For example, with "75,92" a
                ' value "92120" starts with "92" and qualifies. Empty entries, such as one left by
                ' a trailing comma, are ignored.
                For Each d As String In rSubvVar("SubventionVar_Departements").ToString.Trim.Split(","c)
                    If d.Trim.Length > 0 AndAlso departement.StartsWith(d) Then
                        DepartementOK = True
                        Exit For
                    End If
                Next
                If Not DepartementOK Then
                    Return 0
                End If
            End If


            'Suppression des lignes de tranche qui n'ont rien à faire ici (pas de réponse)
            Dim IdBareme As Int32 = 0
            ' A claim with no scale keeps IdBareme at 0, so in practice only tranches with a null
            ' scale (base tranches) survive the filter.
            If Not IsDBNull(rCreance("Bareme_Id")) Then IdBareme = rCreance("Bareme_Id")
            ' Iterating backwards lets RemoveAt drop a row without shifting the indexes still to
            ' be visited.
            For a = ds.Tables("SubventionVarTranche").Rows.Count - 1 To 0 Step -1
                Dim rTranche As DataRow
                rTranche = ds.Tables("SubventionVarTranche").Rows(a)
                'Null = tranche pour les sub de base
                If Not IsDBNull(rTranche("Bareme_Id")) Then
                    If rTranche("Bareme_Id") <> IdBareme Then
                        ds.Tables("SubventionVarTranche").Rows.RemoveAt(a)
                    End If
                End If
            Next
            ' All tranches belonged to other scales, so nothing can be paid.
            If ds.Tables("SubventionVarTranche").Rows.Count = 0 Then
                Return 0
            End If


            ' jourUtile marks a day-based tranche, regimeUtile a regime-restricted tranche, and
            ' TrancheRP a tranche whose amount changes with the RP rate. These flags decide which
            ' extra data is fetched.
            Dim regimeUtile, jourUtile, TrancheRP As Boolean
            regimeUtile = False : jourUtile = False : TrancheRP = False
            Dim dsInfos As DataSet = Nothing
            ' When the caller passes a DataSet, its QualiteCreance table is used as is and updated
            ' in place. The day query is then skipped, and the RP rate and cap are read from its
            ' "RP" table.
            If Not dsInfosSubvVar Is Nothing Then
                dsInfos = dsInfosSubvVar
            End If
            For a = ds.Tables("SubventionVarTranche").Rows.Count - 1 To 0 Step -1
                Dim rTranche As DataRow
                rTranche = ds.Tables("SubventionVarTranche").Rows(a)

                'tranche utile
                If CBool(rTranche("SubventionVarTranche_Base_Sur_Jour")) Then jourUtile = True
                If rTranche("Regime_Ids").ToString.Length > 0 Then regimeUtile = True

                'sub var jour => verification de l'utilisation des taux
                If Not IsDBNull(rTranche("SubventionVarTranche_Mnt_RP20")) _
                   AndAlso rTranche("SubventionVarTranche_Mnt_RP20") <> rTranche("SubventionVarTranche_Mnt") Then
                    ' Any RP amount that differs from the base amount makes the RP rate relevant.
                    ' The jump skips the remaining checks and sets the flag.
                    GoTo TrancheRPOK
                End If
                If Not IsDBNull(rTranche("SubventionVarTranche_Mnt_RP30")) _
                   AndAlso rTranche("SubventionVarTranche_Mnt_RP30") <> rTranche("SubventionVarTranche_Mnt") Then
                    GoTo TrancheRPOK
                End If
                If Not IsDBNull(rTranche("SubventionVarTranche_Mnt_RP40")) _
                   AndAlso rTranche("SubventionVarTranche_Mnt_RP40") <> rTranche("SubventionVarTranche_Mnt") Then
                    GoTo TrancheRPOK
                End If
                If Not IsDBNull(rTranche("SubventionVarTranche_Mnt_RP100")) _
                   AndAlso rTranche("SubventionVarTranche_Mnt_RP100") <> rTranche("SubventionVarTranche_Mnt") Then
                    GoTo TrancheRPOK
                End If
                ' Reached only when every RP amount is null or equal to the base amount, so
                ' TrancheRP is left unchanged for this tranche.
                Continue For
TrancheRPOK:
                TrancheRP = True
            Next

            'S'il y a une tranche base sur le jour et/ou un regime utilisé dans les tranches, récupération des infos sur la créance
            If jourUtile OrElse regimeUtile Then
                ' The day breakdown is queried only when the caller did not supply one.
                If dsInfos Is Nothing Then
                    'Recuperation des eventuels regime + ro : risque de necessiter plusieurs montants d'aide
                    requete = "  SELECT Forfait_Id, Regime_Id, Regime_Lib, SUM(NbJoursRegime) AS NbJours, SUM(NbJoursForfait) AS NbJoursForfait, SUM(NbJoursRO) AS NbJoursRO, 0::int4 AS MntAideRetenu, null::numeric AS TrancheRetenue, ''::text AS TrancheRetenue_Lib, false::bool AS BaseSurJour"
                    ' The outer query sums the inner rows per forfait and regime. MntAideRetenu,
                    ' TrancheRetenue, TrancheRetenue_Lib and BaseSurJour are placeholder columns
                    ' that the tranche loop fills in later.
                    requete += " FROM"
                    requete += " ("
                    ' First branch: the days of each sub-claim, counted both as regime days and as
                    ' forfait days.
                    requete += "   SELECT ELRETRA_Forfait.Forfait_Id, Regime_Id, Regime_Lib, SUM(SousCreance_Nb_Jour::float8) AS NbJoursRegime, SUM(SousCreance_Nb_Jour::float8) AS NbJoursForfait, 0::float8 AS NbJoursRO "
                    requete += "   FROM ELRETRA_SousCreance"
                    requete += "     INNER JOIN ELRETRA_Forfait USING (Forfait_Id)"
                    requete += "   WHERE Creance_Id = " & Creance_Id
                    requete += "   GROUP BY ELRETRA_Forfait.Forfait_Id, Regime_Id, Regime_Lib"
                    requete += "   UNION"
                    ' Second branch: the RO days, subtracted from regime days and also reported
                    ' separately. They are attributed to the forfait and regime of the current
                    ' version of the sub-claim when one exists, otherwise to the sub-claim's own.
                    ' For example, 30 days in regime 3 with 5 RO days gives NbJours 25,
                    ' NbJoursForfait 30 and NbJoursRO 5.
                    requete += "   SELECT COALESCE(ForfaitActuel.Forfait_Id, ELRETRA_Forfait.Forfait_Id) AS Forfait_Id, COALESCE(ForfaitActuel.Regime_Id, ELRETRA_Forfait.Regime_Id) AS Regime_Id, COALESCE(SCActuelle.Regime_Lib, ELRETRA_SousCreance.Regime_Lib) AS Regime_Lib, -COALESCE(SUM(RO_Jour)::float8,0::float8)::float8 AS NbJoursRegime, 0::float8 AS NbJoursForfait, COALESCE(SUM(RO_Jour)::float8, 0::float8) AS NbJoursRO   "
                    requete += "   FROM ELRETRA_Ro"
                    requete += "     INNER JOIN ELRETRA_SousCreance ON ELRETRA_SousCreance.SousCreance_Id = ELRETRA_Ro.SousCreance_Id"
                    requete += "     INNER JOIN ELRETRA_Forfait ON ELRETRA_SousCreance.Forfait_Id = ELRETRA_Forfait.Forfait_Id"
                    requete += "     LEFT JOIN "
                    requete += "     ("
                    requete += "       SELECT Creance_Id, SousCreance_Id, Regime_Lib, Forfait_Id, SousCreance_Num"
                    requete += "       FROM ELRETRA_SousCreance "
                    ' The current version of a sub-claim number is the row with the highest
                    ' SousCreance_Constat, where a null counts as 9999 and so as the latest. That
                    ' row is used only if it has days.
                    requete += "       WHERE (Creance_Id, SousCreance_Num, COALESCE(SousCreance_Constat,9999)) IN"
                    requete += "                  ("
                    requete += "                  SELECT Creance_Id, SousCreance_Num, MAX(COALESCE(SousCreance_Constat,9999))"
                    requete += "                  FROM ELRETRA_SousCreance"
                    requete += "                  GROUP BY Creance_Id, SousCreance_Num"
                    requete += "                  ORDER BY Creance_Id, SousCreance_Num"
                    requete += "                  )"
                    requete += "         AND SousCreance_Nb_Jour > 0"
                    requete += "     ) SCActuelle ON (SCActuelle.Creance_Id = ELRETRA_SousCreance.Creance_Id AND SCActuelle.SousCreance_Num = ELRETRA_SousCreance.SousCreance_Num)"
                    requete += "     LEFT JOIN ELRETRA_Forfait AS ForfaitActuel ON ForfaitActuel.Forfait_Id = SCActuelle.Forfait_Id"
                    requete += "   WHERE ELRETRA_SousCreance.Creance_Id = " & Creance_Id
                    requete += "   GROUP BY COALESCE(ForfaitActuel.Forfait_Id, ELRETRA_Forfait.Forfait_Id), COALESCE(ForfaitActuel.Regime_Id, ELRETRA_Forfait.Regime_Id), COALESCE(SCActuelle.Regime_Lib, ELRETRA_SousCreance.Regime_Lib) "
                    requete += " ) AS RegimeEtJours"
                    requete += " GROUP BY Forfait_Id, Regime_Id, Regime_Lib"
                    ' Regimes whose RO days cancel all their days are dropped, so only regimes
                    ' with positive net days can earn day-based aid.
                    requete += " HAVING SUM(NbJoursRegime) > 0 "
                    If Not BDD.ExecuteSelect(requete, "QualiteCreance", dsInfos) Then
                        msgBox.Show(BDD.ErrorMessage, _
                                    Application.ProductName, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return -1
                    End If
                    'Si aucun regime pour la creance recuperation du regime de base (forfait)
                    If dsInfos.Tables("QualiteCreance").Rows.Count = 0 Then
                        Dim dsRGFoRa As New DataSet
                        Dim RegimeId As Integer = 0
                        Dim RegimeLib As String = SiDBNull(rCreance("Regime_Lib"), RetourDbNull.Defaut)
                        ' Without a forfait, the regime is found by the claim's regime label;
                        ' otherwise it is taken from the forfait.
                        If IsDBNull(rCreance("Forfait_Id")) Then
                            requete = "  SELECT Regime_Id "
                            requete += " FROM TSF_Regime "
                            requete += " WHERE Regime_Lib = " & ToTxtBDD(RegimeLib)
                            If Not BDD.ExecuteSelect(requete, "QualiteDeBase", dsRGFoRa) Then
                                msgBox.Show(BDD.ErrorMessage, _
                                            Application.ProductName, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return -1
                            End If
                        Else
                            requete = "  SELECT Regime_Id "
                            requete += " FROM ELRETRA_Forfait "
                            requete += " WHERE Forfait_Id = " & rCreance("Forfait_Id")
                            If Not BDD.ExecuteSelect(requete, "QualiteDeBase", dsRGFoRa) Then
                                msgBox.Show(BDD.ErrorMessage, _
                                            Application.ProductName, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return -1
                            End If
                        End If

                        ' Only a single, unambiguous match is used. The added row has zero days,
                        ' so a day-based tranche contributes nothing, but a flat tranche still
                        ' counts once.
                        If dsRGFoRa.Tables("QualiteDeBase").Rows.Count = 1 Then
                            RegimeId = dsRGFoRa.Tables("QualiteDeBase").Rows(0).Item("Regime_Id")
                            If dsInfos.Tables("QualiteCreance").Select("Regime_Id = " & RegimeId).Length = 0 Then
                                Dim dr As DataRow = dsInfos.Tables("QualiteCreance").NewRow
                                dr("Forfait_Id") = rCreance("Forfait_Id")
                                dr("Regime_Id") = RegimeId
                                dr("Regime_Lib") = RegimeLib
                                dr("NbJours") = 0
                                dr("NbJoursForfait") = 0
                                dr("NbJoursRO") = 0
                                dr("MntAideRetenu") = 0
                                dr("TrancheRetenue") = DBNull.Value
                                dr("TrancheRetenue_Lib") = String.Empty
                                dr("BaseSurJour") = False
                                dsInfos.Tables("QualiteCreance").Rows.Add(dr)
                            End If
                        End If
                    End If
                End If
            End If

            ' Neither day-based nor regime-restricted tranches exist, so no breakdown was queried.
            If dsInfos Is Nothing Then
                dsInfos = New DataSet()
            End If

            'si la table QualiteCreance n'existe pas la créer (pour permettre la creation de la ligne qui suit)
            If Not dsInfos.Tables.Contains("QualiteCreance") Then
                dsInfos.Tables.Add("QualiteCreance")
                dsInfos.Tables("QualiteCreance").Columns.Add("Forfait_Id", GetType(Integer))
                dsInfos.Tables("QualiteCreance").Columns.Add("Regime_Id", GetType(Integer))
                dsInfos.Tables("QualiteCreance").Columns.Add("Regime_Lib", GetType(String))
                dsInfos.Tables("QualiteCreance").Columns.Add("NbJours", GetType(Double))
                dsInfos.Tables("QualiteCreance").Columns.Add("NbJoursForfait", GetType(Double))
                dsInfos.Tables("QualiteCreance").Columns.Add("NbJoursRO", GetType(Double))
                dsInfos.Tables("QualiteCreance").Columns.Add("MntAideRetenu", GetType(Integer))
                dsInfos.Tables("QualiteCreance").Columns.Add("TrancheRetenue", GetType(Integer))
                dsInfos.Tables("QualiteCreance").Columns.Add("TrancheRetenue_Lib", GetType(String))
                dsInfos.Tables("QualiteCreance").Columns.Add("BaseSurJour", GetType(Boolean))
            End If

            ' An empty table falls back to the host's regime with zero days. This happens when no
            ' query ran or when the base-regime lookup did not find exactly one regime.
            If dsInfos.Tables("QualiteCreance").Rows.Count = 0 Then
                Dim drNew As DataRow = dsInfos.Tables("QualiteCreance").NewRow

                drNew("Forfait_Id") = rCreance("Forfait_Id")
                drNew("Regime_Id") = rHote("Regime_Id")
                drNew("Regime_Lib") = rHote("Regime_Lib")
                drNew("NbJours") = 0.0
                drNew("NbJoursForfait") = 0.0
                drNew("NbJoursRO") = 0.0
                drNew("MntAideRetenu") = 0
                drNew("TrancheRetenue") = DBNull.Value
                drNew("TrancheRetenue_Lib") = String.Empty
                drNew("BaseSurJour") = False

                dsInfos.Tables("QualiteCreance").Rows.Add(drNew)
            End If


            'Recherche du montant max d'aide variable pour chaque qualité

            Dim tauxRP As Integer = 0
            ' tauxRP stays 0 when no tranche depends on the RP rate, and that 0 is what the
            ' per-tranche amount calculation then receives.
            If TrancheRP Then
                'Recup du taux RP uniquement s'il y a des réponses aux tranches de sub var (optimisation)
                If dsInfosSubvVar Is Nothing Then
                    tauxRP = GetTotalTauxRemiseVariable(Creance_Id, 1)
                Else
                    ' A caller-supplied DataSet must contain an "RP" table whose first row holds
                    ' RP_Taux.
                    tauxRP = dsInfosSubvVar.Tables("RP").Rows(0).Item("RP_Taux")
                End If
            End If

            'Particularite IDF RENMEMEX : détection des aides à majorée à 15€ si la créance a une qualité avec internat, les parametres sont à configurer dans la methode
            Dim qualitesavecinternat As String = ""
            ' The period start gates both the majoration below and the cap at the end.
            Dim DatePeriodeDebut As Date = rCreance.Item("Periode_Debut")
            Dim MajorationRenmemexValraZo As Boolean : MajorationRenmemexValraZo = False
            ' All four conditions must hold: the specific feature is in use, the establishment is
            ' concerned, the configured subsidy is this one, and the period starts on or after the
            ' fixed cutoff date.
            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) AndAlso _
                CBool(Collectivite.IsEtabConcerne(rCreance.Item("Etab_Id"), CollectiviteSpecificite.ValraZo)) AndAlso _
                CollectiviteValraZo.GetConfigSubventionVar = rSubvVar.Item("SubventionVar_Id") AndAlso _
                DatePeriodeDebut >= New Date(2016, 1, 1) Then
                MajorationRenmemexValraZo = True
                ' A star-delimited regime list, tested with the same "*id*" pattern as the tranche
                ' regimes.
                qualitesavecinternat = CollectiviteValraZo.GetQualitesAvecInternat
            End If

            'Calcul de l'aide variable pour toutes les qualités : le fait de boucler sur les regimes dans un premier temps empeche de faire plusieurs calcul de montant puisque liés aux jours
            For Each rTranche As DataRow In ds.Tables("SubventionVarTranche").Rows
                For Each rQualite As DataRow In dsInfos.Tables("QualiteCreance").Rows
                    'Traitement de la tranche
                    '- soit sub var de base
                    '- soit il n'y a pas de regime défini pour la qualité
                    '- soit il faut traiter le regime de la qualité
                    If rTranche("Regime_Ids").ToString.Length = 0 OrElse rTranche("Regime_Ids").ToString.Contains("*" & rQualite("Regime_Id") & "*") Then
                        Dim mntCalc As Integer = GetMntSubventionVarTrancheSelonRP(rTranche, tauxRP)
                        'Si internat + renmemexIdf majoration de 15€ pour règle des 40 petits jours
                        If MajorationRenmemexValraZo AndAlso qualitesavecinternat.Contains("*" & rQualite("Regime_Id") & "*") Then
                            ' A null Forfait_Id is passed as 0.
                            mntCalc = CollectiviteValraZo.GetMntTrancheAvecInternat(rTranche("Bareme_Lib"), CInt(SiDBNull(rQualite("Forfait_Id"), RetourDbNull.Zero)), mntCalc)
                        End If
                        ' The strict comparison keeps the first tranche on ties. Because the
                        ' starting value is 0 (or the value left in a reused table), a tranche
                        ' worth 0 or less is never retained, and its regime keeps a null
                        ' TrancheRetenue.
                        If (mntCalc > rQualite("MntAideRetenu")) Then
                            'on garde le maximum possible
                            rQualite("MntAideRetenu") = mntCalc
                            rQualite("TrancheRetenue") = rTranche("SubventionVarTranche_Id")
                            rQualite("TrancheRetenue_Lib") = rTranche("SubventionVarTranche_Lib")
                            rQualite("BaseSurJour") = rTranche("SubventionVarTranche_Base_Sur_Jour")
                        End If
                    End If
                Next
            Next


            'Mnt total de toutes les qualités ( Q1 x J1 + Q2 x J2 + ...) + ( R1 + R2 ... )
            'TranchesUtilisees sert à ne compter qu'une fois la part des tranches qui ne sont pas basées sur le jour
            'Ce qui n'empeche pas cette part d'être comptée autant de fois qu'y a de tranches différentes utilisées !!!
            Dim TranchesUtilisees As String = ""
            ' Example: regime A retains a day-based tranche at 10 with 25 net days, giving 250.
            ' Regimes B and C both retain flat tranche 12 at 40, which is counted once. The total
            ' is 290.
            Dim mntTotal As Integer = 0
            For Each rQualite As DataRow In dsInfos.Tables("QualiteCreance").Rows
                ' A regime with no retained tranche adds nothing.
                If Not IsDBNull(rQualite("TrancheRetenue")) Then
                    If CBool(rQualite("BaseSurJour")) Then
                        ' NbJours is a Double, possibly fractional, so the product is rounded when
                        ' it is added back into the Integer total.
                        mntTotal += rQualite("MntAideRetenu") * rQualite("NbJours")
                    Else
                        'deux qualités peuvent avoir la même tranche retenue : elle n'est comptée qu'une fois
                        If Not TranchesUtilisees.Contains("*" & rQualite("TrancheRetenue") & "*") Then
                            mntTotal += rQualite("MntAideRetenu")
                        End If
                        'on stocke les tranches deja utilisées
                        TranchesUtilisees = TranchesUtilisees & "*" & rQualite("TrancheRetenue") & "*"
                    End If
                End If
            Next

            ' The cap applies only to subsidies flagged as having no excess, and only from the
            ' same cutoff date as the majoration.
            If IsSubventionVariableSansExcedent(rSubvVar.Item("SubventionVar_Id")) AndAlso DatePeriodeDebut >= New Date(2016, 1, 1) Then
                Dim RPMtSubventionVarTotalMaxSansExcedent As Integer = 9999999
                If dsInfosSubvVar Is Nothing Then
                    ' The cap is the forfait amount minus the RO and RP amounts from the host's
                    ' history for the period. For example, 1000 - 200 - 300 gives 500, so a total
                    ' of 650 becomes 500. A supplied DataSet must carry this value in its "RP"
                    ' table instead.
                    Dim hist As New CreanceHisto(rCreance.Item("Hote_Id"), rCreance.Item("Periode_Id"), False)
                    RPMtSubventionVarTotalMaxSansExcedent = hist.mntForfait - hist.mntRO - hist.mntRP
                Else
                    RPMtSubventionVarTotalMaxSansExcedent = dsInfosSubvVar.Tables("RP").Rows(0).Item("RP_MntSubventionVarTotalMaxSansExcedent")
                End If

                If mntTotal > RPMtSubventionVarTotalMaxSansExcedent Then
                    mntTotal = RPMtSubventionVarTotalMaxSansExcedent
                End If
            End If

            ' Reached only on success. The caller gets back the per-regime table with the retained
            ' amount and tranche for each regime; early returns leave its DataSet untouched.
            dsInfosSubvVar = dsInfos

            Return mntTotal

        Catch ex As Exception
            msgBox.Show("Une erreur est survenue lors du calcul du montant variable de l'aide d'id " & Subvention_Id & " sur la créance d'id " & Creance_Id & vbCrLf & vbCrLf & _
                        "Détail : " & vbCrLf & _
                        ex.Message, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The same failure value as the query errors, so callers test for a negative result.
            Return -1
        End Try
    End Function

#End Region
#End Region
#End Region
#End Region
#End Region
#End Region

End Class
