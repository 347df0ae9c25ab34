' Builds and runs the SQL behind three meal-count editions of frmSelf. Each function assembles one
' query string from the form's edition controls (usage list, establishment combo, period, filter
' object, disposable-card checkbox). It then loads the result into a new DataSet through
' Variables.BDD.ExecuteSelect. The level edition fills two tables that share a -1 / "N/A" pseudo
' level. The terminal editions count distinct serial numbers per host type, tariff and terminal,
' and can append disposable-card passages with UNION ALL. A function returns Nothing as soon as
' one of its queries fails, so callers must test for it before reading tables.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Config

Partial Public Class frmSelf
    Inherits FormTS

    ''' <summary>
    ''' EDITION DU SORT DU TOTAL DES REPAS PAR NIVEAUX (NOMBRE ET COUTS)
    ''' </summary>
    ''' <returns>Un dataset contenant deux tables:
    ''' Une table "TotalRegimeNiveau" qui contient la liste des montants pour les niveaux
    ''' Une table "Niveau" qui contient la liste des niveaux, utilisés pour les entête de colonnes</returns>
    ''' <history>
    ''' 18/11/13    Création
    ''' </history>
    Private Function EditionTotalRepasNiveau() As DataSet
        Dim requete As String = String.Empty
        Dim tempNiveau As Integer
        Dim tempRepas As Integer
        ' The caller receives this DataSet with the tables "TotalRegimeNiveau" and then "Niveau";
        ' both queries load into the same instance.
        Dim ds As DataSet = New DataSet

        ' Pseudo level for passages whose host has no division, or whose division has no level.
        ' The same -1 / "N/A" pair is injected into both queries so the data rows match a header
        ' column.
        Dim trId As Integer = -1
        Dim trLib As String = "N/A"
        Dim fichierXML As String = Variables.EditionDir & "\" & CInt(Int.TotalRepasNiveauSelf) & ".xml"

        requete = "SELECT "
        'Récupération du régime été/hiver
        requete &= "	CASE TSC_Journal.Journal_Usage "
        ' Turns every value of the Usage enum into a WHEN branch that maps the stored number to
        ' its text from rmUsage. A stored value outside the enum matches no branch, and a CASE
        ' without ELSE yields NULL.
        For Each tempRepas In System.Enum.GetValues(GetType(Usage))
            requete &= "	WHEN " & CInt(tempRepas) & " THEN '" & rmUsage.GetString(tempRepas) & "' "
        Next
        requete &= "	END AS Journal_Usage, "

        ' COUNT(DISTINCT Journal_Num_Serie) counts a serial number once per group, so several
        ' journal rows sharing a serial give a count of 1.
        requete &= "	TSF_Regime.Regime_Lib, COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NbPassage, "
        ' Because of the LEFT JOINs below, a passage without a division or level gets NULL here,
        ' and COALESCE turns it into -1 / "N/A". Example: a host with no Division_Id is reported
        ' under Niveau_Id -1.
        requete &= "   COALESCE(TSF_Niveau.Niveau_Lib, " & Conversion.Convert.ToTxtBDD(trLib) & ") AS Niveau_Lib, COALESCE(TSF_Niveau.Niveau_Id, " & trId & ") AS Niveau_Id "
        requete &= " FROM TSC_Journal "
        requete &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        requete &= "	LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id "
        requete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        requete &= "   LEFT JOIN TSF_Niveau ON TSF_Division.Niveau_Id = TSF_Niveau.Niveau_Id"

        ' Called once the FROM and JOIN clauses are written and before WHERE starts, so anything
        ' it appends to requete lands among the joins.
        filterTotalRepasNiveau.CompleteJointureHisto(requete)

        ' Every condition after this one is appended with a leading AND, so this clause must stay
        ' first in the WHERE.
        requete &= " WHERE TSC_Journal.Journal_Passage_Ok "
        ' An empty usage list adds no usage restriction; otherwise the value is inserted verbatim
        ' inside IN (...).
        If EditionUsage.Valeur.Length > 0 Then
            requete &= "	AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
        End If
        ' A combo value of 0 means no establishment is chosen, and no equality filter is added.
        If cboEditionEtab.Value <> 0 Then
            requete &= " AND TSF_Hote.Etab_Id = " & cboEditionEtab.Value & " "
        End If
        requete &= "	AND TSC_Journal.Journal_Acte = " & CInt(Acte.PassageBon) & " "
        requete &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToShortDateString) & " "
        ' The upper bound is the day after DateFin with a strict "<", so the whole last day is
        ' included. Example: a period ending on the 31st keeps passages up to, but not including,
        ' midnight of the 1st.
        requete &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString) & " "
        ' A non-empty filter replaces the authorised-establishment restriction; only when the
        ' filter is empty is the list from Autorisation.GetListEtab applied.
        If filterTotalRepasNiveau.WhereValue.Length <> 0 Then
            requete &= " AND " & filterTotalRepasNiveau.WhereValue
        Else
            requete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        ' Unless the bVisuDivisionSortante setting is on, passages of hosts in a division flagged
        ' Division_Sortante are dropped. Hosts with no division at all are kept.
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            requete &= " AND ((TSF_Hote.Division_Id IS NOT Null AND TSF_Division.Division_Sortante = False) "
            requete &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        ' Grouping on both Niveau_Lib and Niveau_Id yields one row per usage, regime and level.
        ' The ORDER BY lists usages together, with levels in id order inside each.
        requete &= " GROUP BY TSC_Journal.Journal_Usage, TSF_Regime.Regime_Lib, TSF_Niveau.Niveau_Lib, TSF_Niveau.Niveau_Id "
        requete &= " ORDER BY TSC_Journal.Journal_Usage, TSF_Niveau.Niveau_Id"

        ' Execution de la requete
        If Not (Variables.BDD.ExecuteSelect(requete, "TotalRegimeNiveau", ds)) Then Return Nothing

        'Requête permettant de récupérer la liste des niveaux
        requete = "SELECT Niveau_Id, Niveau_Lib"
        requete &= " FROM TSF_Niveau"
        ' UNION (not UNION ALL) removes duplicate rows, so the pseudo level appears once. The
        ' header list then contains every TSF_Niveau row plus -1 / "N/A", even for levels with no
        ' passage.
        requete &= " UNION "
        requete &= " SELECT " & trId & " AS Niveau_Id, " & Conversion.Convert.ToTxtBDD(trLib) & " AS Niveau_Lib "
        ' Sorting by Niveau_Id places the -1 pseudo level before any level with a non-negative id.
        requete &= " ORDER BY Niveau_Id"

        ' Execution de la requete
        If Not (Variables.BDD.ExecuteSelect(requete, "Niveau", ds)) Then Return Nothing

        ' Reached only if both queries succeeded; a failure of the first returns Nothing without
        ' running the second.
        Return ds
    End Function

    ''' <summary>
    ''' Edition des Nombre et des coûts de repas selfs utilisés par bornes
    ''' </summary>
    ''' <returns>DataSet avec les lignes de données</returns>
    ''' <history>
    ''' 03/10/06    Modifié avec visuDataSetSite 2.30
    ''' 23/10/06    Concernant les repas éco, lorsqu'il est annulé, il ne faut pas le prendre en compte.
    ''' 01/02/08    Suprression de SnapCourant.Table + Anomalie Débit manuel pour Carteplus
    ''' 09/02/12    Correction pour l'affichage de toutes les bornes éditées (BUG MANTIS 4904: TSRE: anomalie borne et carte jetable)
    ''' 30/08/13    Gestion de la jointure spécifique HISTO
    ''' </history>
    Private Function EditionTotalRepasBorne() As DataSet
        Dim requete As String = String.Empty
        Dim tempRepas As Integer
        Dim ds As DataSet = New DataSet

        Dim fichierXML As String = Variables.EditionDir & "\" & CInt(Int.TotalArticleMois) & ".xml"

        ' The outer query re-aggregates the inner rows. The inner rows are split by
        ' Journal_Anomalie, and this level sums them back into one row per usage, host type,
        ' tariff and terminal.
        requete = " SELECT Journal_Usage_Lib, Journal_Usage, Hote_Elecom, Journal_Num_Tarif, Journal_Lib_Tarif,"
        requete &= " JournalResto_Borne, SUM(nbAnomalie) AS nbAnomalie, SUM(nbPassage) AS nbPassage "
        requete &= " FROM "   ' Pour faire le premier regroupement "unique" sur les logiciels Layton et Carteplus
        ' This parenthesis is closed by ") AS tableTemp" further down, after the optional
        ' disposable-card branch. The card branch must therefore stay inside it.
        requete &= " (SELECT "
        'Récupération du régime été/hiver
        requete &= "CASE TSC_Journal.Journal_Usage "
        For Each tempRepas In System.Enum.GetValues(GetType(Usage))
            requete &= "WHEN " & CInt(tempRepas) & " THEN '" & rmUsage.GetString(tempRepas) & "' "
        Next
        requete &= " END AS Journal_Usage_Lib, "
        'Récupération des type de repas
        requete &= " Journal_Usage, "
        'Récupération du nom de l'hote self
        requete &= "CASE TSF_Hote.Hote_EleCom "
        ' Only the three listed host types get a label; any other Hote_EleCom value falls to NULL
        ' because the CASE has no ELSE.
        requete &= "	WHEN " & CInt(TypeHote.Autonome) & " THEN '" & rmTypeHote.GetString(TypeHote.Autonome) & "' "
        requete &= "	WHEN " & CInt(TypeHote.ACI) & " THEN '" & rmTypeHote.GetString(TypeHote.ACI) & "' "
        requete &= "	WHEN " & CInt(TypeHote.TLC) & " THEN '" & rmTypeHote.GetString(TypeHote.TLC) & "' "
        requete &= "END AS Hote_EleCom, "
        'Récupération du tarif et du libelle du tarif
        requete &= "TSC_Journal.Journal_Num_Tarif, "
        ' An empty tariff label becomes 'Forfait'; a NULL label matches no WHEN and stays NULL.
        requete &= "CASE TSC_Journal.Journal_Lib_Tarif "
        requete &= "	WHEN '' THEN 'Forfait' "
        requete &= "	ELSE TSC_Journal.Journal_Lib_Tarif "
        requete &= "END AS Journal_Lib_Tarif, "
        'Bornes
        requete &= " COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib"
        requete &= "       FROM TSF_Borne WHERE Appli_Id = " & Usage.Autonome & ""
        requete &= "           AND Borne_Num = jr.JournalResto_Borne), jr.JournalResto_Borne::varchar(20)) "
        requete &= " As JournalResto_Borne,"
        ' Bitwise AND test on Journal_Anomalie: true only when the MontantEnEchecBorne bit is set.
        ' A NULL anomaly, or one without that bit, yields false and counts as an ordinary passage.
        requete &= " CASE TSC_Journal.Journal_Anomalie IS NOT Null AND (TSC_Journal.Journal_Anomalie & " & Anomalie.MontantEnEchecBorne & " = " & Anomalie.MontantEnEchecBorne & ") "
        requete &= "	WHEN True THEN COUNT(DISTINCT TSC_Journal.Journal_Num_Serie)"
        requete &= "   ELSE 0"
        requete &= " END AS nbAnomalie,"
        requete &= " CASE TSC_Journal.Journal_Anomalie IS NOT Null AND (TSC_Journal.Journal_Anomalie & " & Anomalie.MontantEnEchecBorne & " = " & Anomalie.MontantEnEchecBorne & ") "
        ' The two CASEs are complementary, so each inner row puts its distinct count in exactly
        ' one column. Example: a terminal with 3 flagged and 5 unflagged serials gives inner rows
        ' (3, 0) and (0, 5); the outer SUM turns them into (3, 5).
        requete &= "	WHEN False THEN COUNT(DISTINCT TSC_Journal.Journal_Num_Serie)"
        requete &= "   ELSE 0"
        requete &= " END AS nbPassage"
        requete &= " FROM TSC_Journal "
        requete &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        ' INNER JOIN on TSC_JournalResto keeps only journal rows with a restaurant detail, which
        ' supplies JournalResto_Borne.
        requete &= "	INNER JOIN TSC_JournalResto As jr ON TSC_Journal.Journal_Id = jr.Journal_Id "

        ' Applied to the host branch only; the disposable-card branch below gets no history join
        ' and no filter WHERE.
        filterTotalRepasBorne.CompleteJointureHisto(requete)

        requete &= " WHERE TSC_Journal.Journal_Passage_Ok "
        If EditionUsage.Valeur.Length > 0 Then
            requete &= " AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
        End If
        If cboEditionEtab.Value <> 0 Then
            requete &= " AND TSF_Hote.Etab_Id = " & cboEditionEtab.Value & " "
        End If
        requete &= "AND TSC_Journal.Journal_Acte = " & CInt(Acte.PassageBon) & " "
        requete &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToString) & " "
        requete &= "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "

        If filterTotalRepasBorne.WhereValue.Length <> 0 Then
            requete &= " AND " & filterTotalRepasBorne.WhereValue
        Else
            requete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        ' Journal_Anomalie is part of the grouping so each group has one anomaly value. That keeps
        ' the CASE conditions on it consistent with the COUNT inside the group.
        requete &= " GROUP BY Journal_Usage, Journal_Usage_Lib, Hote_EleCom, TSC_Journal.Journal_Num_Tarif, TSC_Journal.Journal_Lib_Tarif, JournalResto_Borne, Journal_Anomalie "

        'Carte jetable
        If chkEditionInclureCJ.Checked Then
            ' UNION ALL keeps duplicate rows, so identical card rows are summed by the outer query
            ' rather than merged.
            requete &= " UNION ALL "
            requete &= "(SELECT "
            'Récupération du régime été/hiver
            requete &= "CASE TSC_Journal.Journal_Usage "
            For Each tempRepas In System.Enum.GetValues(GetType(Usage))
                requete &= "WHEN " & CInt(tempRepas) & " THEN '" & rmUsage.GetString(tempRepas) & "' "
            Next
            requete &= "END AS Journal_Usage_Lib, "
            'Récupération des type de repas
            requete &= " Journal_Usage, "
            'Récupération du nom de l'hote self
            requete &= "'Carte Jetable' AS Hote_EleCom, TSC_Journal.Journal_Num_Tarif, TSC_Journal.Journal_Lib_Tarif, "
            requete &= " COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib"
            requete &= "       FROM TSF_Borne WHERE Appli_Id = " & Usage.Autonome & ""
            requete &= "           AND Borne_Num = jr.JournalResto_Borne), jr.JournalResto_Borne::varchar(20)) "
            requete &= " As JournalResto_Borne,"
            requete &= " CASE TSC_Journal.Journal_Anomalie IS NOT Null AND (TSC_Journal.Journal_Anomalie & " & Anomalie.MontantEnEchecBorne & " = " & Anomalie.MontantEnEchecBorne & ") "
            requete &= "	WHEN True THEN COUNT(DISTINCT TSC_Journal.Journal_Num_Serie)"
            requete &= "   ELSE 0"
            requete &= " END AS nbAnomalie,"
            requete &= " CASE TSC_Journal.Journal_Anomalie IS NOT Null AND (TSC_Journal.Journal_Anomalie & " & Anomalie.MontantEnEchecBorne & " = " & Anomalie.MontantEnEchecBorne & ") "
            requete &= "	WHEN False THEN COUNT(DISTINCT TSC_Journal.Journal_Num_Serie)"
            requete &= "   ELSE 0"
            requete &= " END AS nbPassage"
            requete &= " FROM TSC_Journal "
            ' Card passages are reached through TSF_Jet and TSF_JetDistrib instead of TSF_Hote.
            ' The establishment therefore comes from the distributor, and Hote_EleCom is the
            ' constant 'Carte Jetable'.
            requete &= "  INNER JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
            requete &= "  INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
            requete &= "  INNER JOIN TSC_JournalResto As jr ON TSC_Journal.Journal_Id = jr.Journal_Id "
            requete &= " WHERE TSC_Journal.Journal_Passage_Ok "

            If EditionUsage.Valeur.Length > 0 Then
                requete &= "AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
            End If

            ' Unlike the host branch, the authorised-establishment list is applied here whenever
            ' no establishment is selected.
            If cboEditionEtab.Value <> 0 Then
                requete &= " AND TSF_JetDistrib.Etab_Id = " & cboEditionEtab.Value & " "
            Else
                requete &= " AND TSF_JetDistrib.Etab_Id IN ( " & Autorisation.GetListEtab & ") "
            End If

            requete &= " AND TSC_Journal.Journal_Acte = " & CInt(Acte.PassageBon) & " "
            requete &= " AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToString) & " "
            requete &= " AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "
            ' The trailing parenthesis closes the "(SELECT" opened for this branch.
            requete &= " GROUP BY Journal_Usage, Journal_Usage_Lib, Hote_EleCom, TSC_Journal.Journal_Num_Tarif, TSC_Journal.Journal_Lib_Tarif, JournalResto_Borne, Journal_Anomalie) "
        End If

        ' Closes the derived table opened before the first SELECT; PostgreSQL requires the alias
        ' tableTemp here.
        requete &= ") AS tableTemp"
        ' Same key as the inner SELECT list minus the anomaly split, so flagged and unflagged
        ' counts of one terminal share a row.
        requete &= " GROUP BY Journal_Usage_Lib, Journal_Usage, Hote_Elecom, Journal_Num_Tarif, Journal_Lib_Tarif, JournalResto_Borne"

        ' Execution de la requete
        If Not (Variables.BDD.ExecuteSelect(requete, "TotalTarif", ds)) Then Return Nothing

        ' On success the DataSet holds a single "TotalTarif" table.
        Return ds
    End Function

    ''' <summary>
    ''' Edition des Nombre et des coûts de repas selfs utilisés par bornes, avec tous les jours d'un mois
    ''' </summary>
    ''' <returns>DataSet avec les lignes de données</returns>
    ''' <history>
    ''' 07/09/09    Correction requete agregate dans requete EditionTotalRepasAnomalieBorneRecap
    ''' 01/02/08    Suprression de SnapCourant.Table + Anomalie Débit manuel pour Carteplus
    ''' 09/02/12    Correction pour l'affichage de toutes les bornes éditées (BUG MANTIS 4904: TSRE: anomalie borne et carte jetable)
    ''' 30/08/13    Gestion de la jointure spécifique HISTO
    ''' 29/03/15    Correction BUG MANTIS 10963: TSRestaurant: problèmes d'éditions Anomalie, Total jetable, Résumé, Total des articles
    ''' 02/10/18    Correction BUG MANTIS 12370: TSRestaurant: trier le Total des articles par ordre décroissant sur le nombre de passage
    ''' </history>
    Private Function EditionTotalRepasBorne_RecapMois() As DataSet
        Dim requete As String = String.Empty
        Dim tempRepas As Integer
        Dim ds As DataSet = New DataSet
        Dim dtDebut As Date
        Dim dtFin As Date

        Dim fichierXML As String = Variables.EditionDir & "\" & CInt(Int.TotalArticleMois) & ".xml"

        ' Only the month of DateDebut is used; DateFin is ignored. The range covers day 1 through
        ' the last day of that month.
        dtDebut = New Date(tsPeriodeEdition.DateDebut.Year, tsPeriodeEdition.DateDebut.Month, 1)
        ' Date.DaysInMonth supplies the last day, so 28, 29, 30 or 31 comes out right. Example: a
        ' start on the 14th of a 30-day month gives day 1 to day 30, and the query bound becomes
        ' "< day 1 of the next month".
        dtFin = New Date(tsPeriodeEdition.DateDebut.Year, tsPeriodeEdition.DateDebut.Month, Date.DaysInMonth(tsPeriodeEdition.DateDebut.Year, tsPeriodeEdition.DateDebut.Month))

        ' No outer aggregation wraps this query; the optional card SELECT is simply appended with
        ' UNION ALL after the closing parenthesis below.
        requete = "(SELECT "
        'Récupération du régime été/hiver
        requete &= "CASE TSC_Journal.Journal_Usage "
        For Each tempRepas In System.Enum.GetValues(GetType(Usage))
            requete &= "WHEN " & CInt(tempRepas) & " THEN '" & rmUsage.GetString(tempRepas) & "' "
        Next
        requete &= " END AS Journal_Usage_Lib, "
        'Récupération des type de repas
        requete &= " Journal_Usage, "
        'Récupération du nom de l'hote self
        requete &= "CASE TSF_Hote.Hote_EleCom "
        requete &= "	WHEN " & CInt(TypeHotes.Autonome) & " THEN '" & rmTypeHotes.GetString(TypeHotes.Autonome) & "' "
        requete &= "	WHEN " & CInt(TypeHotes.ACI) & " THEN '" & rmTypeHotes.GetString(TypeHotes.ACI) & "' "
        requete &= "	WHEN " & CInt(TypeHotes.TLC) & " THEN '" & rmTypeHotes.GetString(TypeHotes.TLC) & "' "
        requete &= "END AS Hote_EleCom, "
        'Récupération du tarif et du libelle du tarif
        requete &= "TSC_Journal.Journal_Num_Tarif, "
        requete &= "CASE TSC_Journal.Journal_Lib_Tarif "
        requete &= "	WHEN '' THEN 'Forfait' "
        requete &= "	ELSE TSC_Journal.Journal_Lib_Tarif "
        requete &= "END AS Journal_Lib_Tarif, "
        'Bornes
        requete &= " CASE TSC_Journal.Journal_Anomalie IS NOT Null AND (TSC_Journal.Journal_Anomalie & " & Anomalie.MontantEnEchecBorne & " = " & Anomalie.MontantEnEchecBorne & ") "
        ' Passages carrying the MontantEnEchecBorne bit are grouped under the fixed label '  Débit
        ' manuel' instead of their terminal. Every other passage keeps its terminal label or
        ' number.
        requete &= "   WHEN True THEN '  Débit manuel' "
        requete &= "   ELSE COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib"
        requete &= "       FROM TSF_Borne WHERE Appli_Id = " & Usage.Autonome & ""
        requete &= "           AND Borne_Num = jr.JournalResto_Borne), jr.JournalResto_Borne::varchar(20)) "
        requete &= " END As JournalResto_Borne,"
        ' The ::date cast drops the time, giving one row per calendar day so CompleterJoursVides
        ' can match days.
        requete &= "   TSC_Journal.Journal_Date_Heure_Action::date AS JourPassage, "
        ' Distinct serial numbers per usage, host type, tariff, terminal label and day.
        requete &= "	COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NbPassage "
        requete &= "FROM TSC_Journal "
        requete &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        requete &= "	INNER JOIN TSC_JournalResto As jr ON TSC_Journal.Journal_Id = jr.Journal_Id "

        filterTotalRepasBorne.CompleteJointureHisto(requete)

        requete &= "WHERE TSC_Journal.Journal_Passage_Ok "
        If EditionUsage.Valeur.Length > 0 Then
            requete &= "AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
        End If
        If cboEditionEtab.Value <> 0 Then
            requete &= " AND TSF_Hote.Etab_Id = " & cboEditionEtab.Value & " "
        End If

        requete &= "AND TSC_Journal.Journal_Acte = " & CInt(Acte.PassageBon) & " "
        requete &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtDebut.ToString) & " "
        requete &= "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtFin.AddDays(1).ToString) & " "

        If filterTotalRepasBorne.WhereValue.Length <> 0 Then
            requete &= " AND " & filterTotalRepasBorne.WhereValue
        Else
            requete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        ' Grouping by Journal_Anomalie can produce several rows with the same terminal label and
        ' day.
        requete &= "GROUP BY Journal_Usage, Journal_Usage_Lib, Hote_EleCom, JourPassage, JournalResto_Borne, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Anomalie) "

        'Carte jetable
        If chkEditionInclureCJ.Checked Then
            requete &= " UNION ALL "
            requete &= "(SELECT "
            'Récupération du régime été/hiver
            requete &= "CASE TSC_Journal.Journal_Usage "
            For Each tempRepas In System.Enum.GetValues(GetType(Usage))
                requete &= "WHEN " & CInt(tempRepas) & " THEN '" & rmUsage.GetString(tempRepas) & "' "
            Next
            requete &= "END AS Journal_Usage_Lib, "
            'Récupération des type de repas
            requete &= " Journal_Usage, "
            'Récupération du nom de l'hote self
            requete &= "'" & rmTypeHotes.GetString(TypeHotes.Jetable) & "' AS Hote_EleCom, "
            'Récupération du tarif et du libelle du tarif
            requete &= "TSC_Journal.Journal_Num_Tarif, "
            requete &= "CASE TSC_Journal.Journal_Lib_Tarif "
            requete &= "	WHEN '' THEN 'Forfait' "
            requete &= "	ELSE TSC_Journal.Journal_Lib_Tarif "
            requete &= "END AS Journal_Lib_Tarif, "
            'Bornes
            requete &= " CASE TSC_Journal.Journal_Anomalie IS NOT Null AND (TSC_Journal.Journal_Anomalie & " & Anomalie.MontantEnEchecBorne & " = " & Anomalie.MontantEnEchecBorne & ") "
            requete &= "   WHEN True THEN '  Débit manuel' "
            requete &= "   ELSE COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib"
            requete &= "       FROM TSF_Borne WHERE Appli_Id = " & Usage.Autonome & ""
            requete &= "           AND Borne_Num = jr.JournalResto_Borne), jr.JournalResto_Borne::varchar(20)) "
            requete &= " END As JournalResto_Borne,"
            requete &= "   TSC_Journal.Journal_Date_Heure_Action::date AS JourPassage, "
            requete &= " COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) As NbPassage "
            requete &= "FROM TSC_Journal "
            ' As in the total edition, card passages are linked through the distributor tables,
            ' not TSF_Hote.
            requete &= " INNER JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
            requete &= " INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
            requete &= " INNER JOIN TSC_JournalResto As jr ON TSC_Journal.Journal_Id = jr.Journal_Id "
            requete &= "WHERE TSC_Journal.Journal_Passage_Ok "
            If EditionUsage.Valeur.Length > 0 Then
                requete &= "AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
            End If
            ' With no establishment chosen, the authorised-establishment list restricts the card
            ' rows.
            If cboEditionEtab.Value <> 0 Then
                requete &= " AND TSF_JetDistrib.Etab_Id = " & cboEditionEtab.Value & " "
            Else
                requete &= " AND TSF_JetDistrib.Etab_Id IN ( " & Autorisation.GetListEtab & ") "
            End If
            requete &= "AND TSC_Journal.Journal_Acte = " & CInt(Acte.PassageBon) & " "
            requete &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtDebut.ToString) & " "
            requete &= "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtFin.AddDays(1).ToString) & " "
            requete &= "GROUP BY Journal_Usage, Journal_Usage_Lib, Hote_EleCom, JourPassage, JournalResto_Borne, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Anomalie) "
        End If

        ' Execution de la requete
        If Not (Variables.BDD.ExecuteSelect(requete, "TotalTarif", ds)) Then Return Nothing

        ' Empty days are filled only when at least one row came back. An empty result is returned
        ' as is, with no padded days.
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            CompleterJoursVides(dtDebut, dtFin, EditionUsage.Valeur, ds)
        End If

        ' The DataSet holds the "TotalTarif" table, possibly completed by CompleterJoursVides for
        ' the month range.
        Return ds
    End Function

End Class
