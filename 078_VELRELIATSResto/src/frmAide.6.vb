' Builds the PostgreSQL queries behind this form's aid reports and returns their results as
' DataSets. Each query takes its period from dtPeriodeEdition. Unless a report's own filter
' control is checked, each query also keeps only hosts in the establishments listed by
' Autorisation.GetListEtab, with an extra host condition that depends on the UseStagiaire
' parameter. EditionRecap runs four queries into one DataSet and also hands meal counts and
' amounts back through its ByRef arguments. EditionParticipationFamille and EditionAvisFamille
' each run one query. A failed query shows the database error in a message box and the method
' returns Nothing.
Imports VELRELIA.Forms
Imports VELRELIA.Config
Imports VELRELIA.Configuration
Imports VELRELIA.TSAcces
Imports System.Data
Imports System.DateTime
Imports VELRELIA.DataClass
Imports VELRELIA.Validation
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports TSAnnexe
Imports VELRELIA.TSReserv
Imports VELRELIA.Environnement
Imports VELRELIA.Editions
Imports System.Resources
Imports VELRELIA.Passe
Imports VELRELIA.TSCompta
Imports VELRELIA.TSCompta.TSCIHM
Imports VELRELIA.Crystal
Imports VELRELIA.Ressources
Imports VELRELIA.PDA
Imports VELRELIA.Forms.FormTS2
Imports System.Text

Partial Public Class frmAide
    Inherits FormTS

#Region "Champs privés"

#End Region

    ''' <summary>
    ''' Fills one DataSet with four tables, in this order: EditionRecap, ParticipationB,
    ''' ParticipationC and ControleCoherence. The two ParticipationB values are written to the first
    ''' pair of ByRef arguments and the two ParticipationC values to the second pair. An argument
    ''' keeps the caller's value when its table has no row. The method returns Nothing, and runs no
    ''' later query, when a query fails or when the EditionRecap table is empty.
    ''' </summary>
    Private Overloads Function EditionRecap(ByRef iParticipationFamilleAide_NbRepas As Decimal, ByRef iParticipationFamilleAide_MntRepas As Decimal, ByRef iParticipationFamilleNonAide_NbRepas As Decimal, ByRef iParticipationFamilleNonAide_MntRepas As Decimal) As System.Data.DataSet
        Dim dsRecapEdition As New DataSet()
        Dim SQL As String
        Dim iUsage As Integer
        Dim strWhere As String
        Dim strUsage As String

        ' First query: journal lines that carry an aid, with one row per aid, source, usage and
        ' unit debit amount.
        SQL = " SELECT TSC_Journal.Aide_Id, Source_Lib, TSC_Journal.Journal_Usage, "
        SQL += " CASE TSC_Journal.Journal_Usage"
        ' Turns the numeric Journal_Usage into a label inside SQL, with one WHEN branch for each
        ' value of the Usage enum and its text taken from rmUsage. A usage value missing from the
        ' enum yields a NULL label.
        For Each iUsage In System.Enum.GetValues(GetType(Usage))
            SQL += vbTab & "WHEN " & iUsage & " THEN '" & rmUsage.GetString(iUsage) & "' "
        Next
        SQL += " END AS Journal_Usage_Lib, "
        ' Debit amounts are divided by 100 after the cast to float8, so a stored 250 is reported
        ' as 2.5. Montant applies the same scaling to the group's sum.
        SQL += " Journal_Mnt_Debit::float8/100 As Aide_Mnt_Aide, "
        SQL += " COUNT(DISTINCT TSC_Journal.Hote_Id) AS NbHote, Count(TSC_Journal.Aide_Id) As Nb_Repas, SUM(Journal_Mnt_Debit)::float8/100 AS Montant "
        SQL += " FROM TSC_Journal"
        SQL += "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        SQL += "   INNER JOIN AID_Aide ON TSC_Journal.Aide_Id = AID_Aide.Aide_Id"
        SQL += "   INNER JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id"
        SQL += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        ' Must stay after the last JOIN and before WHERE is appended, because it works on the
        ' query text built so far. The same placement is repeated in every query below.
        filterRecap.CompleteJointureHisto(SQL)
        SQL += " WHERE TSC_Journal.Aide_Id Is Not Null"
        ' The lower bound is inclusive, and the upper bound is the day after DateFin with the
        ' comparison exclusive. Every action timestamped on the end day itself is therefore
        ' counted.
        SQL += "   AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString()) & " "
        SQL += "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString()) & " "
        SQL += "   AND Journal_Passage_Ok"
        ' An empty selection adds no source condition. A non-empty value is inserted as-is into an
        ' IN list, and strWhere is reused by the two subqueries further down.
        strWhere = Me.grdSourceEdition.Valeur
        If Not String.Empty.Equals(strWhere) Then
            SQL += " AND AID_Source.Source_Id In (" & strWhere & ")"
        End If
        strUsage = Me.EditionUsage.Valeur
        If Not String.Empty.Equals(strUsage) Then
            SQL += " AND Journal_Usage IN (" & strUsage & ")"
        End If
        ' When the filter control is unchecked, the establishment list always applies, and hosts
        ' with Hote_Elecom equal to 2 are excluded only when UseStagiaire is false. When the
        ' control is checked, its WhereValue replaces both conditions.
        If Not filterRecap.Checked Then
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                SQL += " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            SQL += " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            SQL += " AND " & filterRecap.WhereValue & " "
        End If
        ' Grouping on Journal_Mnt_Debit splits one aid into separate rows per unit amount. For
        ' example, three lines at 250 and one at 300 give rows (2.5, 3 meals, 7.5) and (3, 1 meal,
        ' 3). The ORDER BY then puts the larger unit amount first.
        SQL += " GROUP BY TSC_Journal.Aide_Id, Source_Lib, TSC_Journal.Journal_Usage, Journal_Mnt_Debit "
        SQL += " ORDER BY Aide_Mnt_Aide DESC, TSC_Journal.Aide_Id, TSC_Journal.Journal_Usage "

        If Not BDD.ExecuteSelect(SQL, "EditionRecap", dsRecapEdition) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        ' Tables(0) is the EditionRecap table, so an empty first result stops the method before
        ' the participation queries run.
        If dsRecapEdition.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If

        ' Second query: meal lines (those with a TSC_JournalResto row) whose Journal_Piece also
        ' holds an aid line. That aid line must be in the same period and must match the same
        ' usage and source filters.
        SQL = "SELECT  Count(TSC_JournalResto.JournalResto_Id) As NbRepas, Sum(Journal_Mnt_Debit)::float8/100 As MntRepas "
        SQL += " FROM TSC_Journal"
        SQL += "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id"
        SQL += "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        SQL += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        filterRecap.CompleteJointureHisto(SQL)
        SQL += " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString()) & " "
        SQL += "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString()) & " "
        SQL += "   AND Journal_Passage_Ok"
        If Not String.Empty.Equals(strUsage) Then
            SQL += " AND Journal_Usage IN (" & strUsage & ")"
        End If
        ' The piece match is what ties a host's meal line to an aid line recorded separately under
        ' the same piece. This subquery must keep the same date, usage and source conditions as
        ' the first query, or the counts would not match the recap.
        SQL += "   AND TSC_Journal.Journal_Piece IN (SELECT J.Journal_Piece "
        SQL += "               FROM TSC_Journal AS J "
        SQL += "                 INNER JOIN AID_Aide ON J.Aide_Id = AID_Aide.Aide_Id"
        SQL += "                 INNER JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id"
        SQL += "               WHERE J.Aide_Id IS NOT Null "
        SQL += "               AND J.Journal_Passage_Ok"
        SQL += "                 AND J.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString()) & " "
        SQL += "                 AND J.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString()) & " "
        If Not String.Empty.Equals(strUsage) Then
            SQL += "             AND J.Journal_Usage IN (" & strUsage & ")"
        End If
        If Not String.Empty.Equals(strWhere) Then
            SQL += "               AND AID_Source.Source_Id In (" & strWhere & ")"
        End If
        SQL += "              ) "
        If Not filterRecap.Checked Then
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                SQL += " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            SQL += " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            SQL += " AND " & filterRecap.WhereValue & " "
        End If

        If Not BDD.ExecuteSelect(SQL, "ParticipationB", dsRecapEdition) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If dsRecapEdition.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If
        ' The aggregate has no GROUP BY, so it returns a single row even when nothing matches. In
        ' that case NbRepas is 0 and the SUM is not coalesced.
        If dsRecapEdition.Tables("ParticipationB").Rows.Count > 0 Then
            iParticipationFamilleAide_NbRepas = dsRecapEdition.Tables("ParticipationB").Rows(0)("NbRepas")
            iParticipationFamilleAide_MntRepas = dsRecapEdition.Tables("ParticipationB").Rows(0)("MntRepas")
        End If

        ' Third query: meal lines whose acte is in GetActe("1, 3") and whose piece has no matching
        ' aid line. COALESCE turns an empty sum into 0.
        SQL = "SELECT  Count(TSC_JournalResto.JournalResto_Id) As NbRepas, COALESCE(Sum(Journal_Mnt_Debit),0)::float8/100 As MntRepas "
        SQL += " FROM TSC_Journal"
        SQL += "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id"
        SQL += "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        SQL += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        filterRecap.CompleteJointureHisto(SQL)
        SQL += " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString()) & " "
        SQL += "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString()) & " "
        SQL += "   AND Journal_Passage_Ok "
        If Not String.Empty.Equals(strUsage) Then
            SQL += " AND Journal_Usage IN (" & strUsage & ")"
        End If
        SQL += "   AND Journal_Acte IN (" & GetActe("1, 3") & ") "
        ' This NOT EXISTS mirrors the IN subquery of the second query, correlated on
        ' Journal_Piece. Changes to the filters of either subquery should be made in both so the
        ' two counts stay complementary.
        SQL += "   AND NOT EXISTS (SELECT 1 "
        SQL += "               FROM TSC_Journal AS J "
        SQL += "                 INNER JOIN AID_Aide ON J.Aide_Id = AID_Aide.Aide_Id"
        SQL += "                 INNER JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id"
        SQL += "               WHERE J.Aide_Id IS NOT Null "
        SQL += "               AND J.Journal_Passage_Ok "
        SQL += "                 AND J.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString()) & " "
        SQL += "                 AND J.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString()) & " "
        If Not String.Empty.Equals(strUsage) Then
            SQL += "             AND J.Journal_Usage IN (" & strUsage & ")"
        End If
        If Not String.Empty.Equals(strWhere) Then
            SQL += "             AND AID_Source.Source_Id In (" & strWhere & ")"
        End If
        SQL += "                 AND J.Journal_Piece = TSC_Journal.Journal_Piece "
        SQL += "              ) "
        If Not filterRecap.Checked Then
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                SQL += " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            SQL += " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            SQL += " AND " & filterRecap.WhereValue & " "
        End If

        If Not BDD.ExecuteSelect(SQL, "ParticipationC", dsRecapEdition) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If dsRecapEdition.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If
        ' Same single-row aggregate as above. The values go to the NonAide ByRef pair.
        If dsRecapEdition.Tables("ParticipationC").Rows.Count > 0 Then
            iParticipationFamilleNonAide_NbRepas = dsRecapEdition.Tables("ParticipationC").Rows(0)("NbRepas")
            iParticipationFamilleNonAide_MntRepas = dsRecapEdition.Tables("ParticipationC").Rows(0)("MntRepas")
        End If

        ' Fourth query, a coherence check: lines with a credit amount, grouped by tariff number,
        ' tariff label, usage and unit credit. NbRepas and Montant are given per group, with
        ' Montant divided by 100 like the debit amounts above.
        SQL = "SELECT  TSC_Journal.Journal_Num_Tarif, TSC_Journal.Journal_Lib_Tarif, TSC_Journal.Journal_Usage, "
        SQL += " CASE TSC_Journal.Journal_Usage"
        For Each iUsage In System.Enum.GetValues(GetType(Usage))
            SQL += vbTab & "WHEN " & iUsage & " THEN '" & rmUsage.GetString(iUsage) & "' "
        Next
        SQL += " END AS Journal_Usage_Lib, "
        SQL += " Journal_Mnt_Credit::float8/100 AS Mnt_Tarif, "
        SQL += " COUNT(DISTINCT TSC_Journal.Hote_Id) AS NbHote, COUNT(Journal_Id) AS NbRepas, SUM(Journal_Mnt_Credit)::float8/100 AS Montant "
        SQL += " FROM TSC_Journal"
        SQL += "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        SQL += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        filterRecap.CompleteJointureHisto(SQL)
        SQL += " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString()) & " "
        SQL += "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString()) & " "
        SQL += "   AND Journal_Acte IN (" & GetActe("1, 3") & ") "
        If Not String.Empty.Equals(strUsage) Then
            SQL += " AND Journal_Usage IN (" & strUsage & ")"
        End If
        SQL += "   AND Journal_Passage_Ok "
        SQL += "   AND Journal_Mnt_Credit IS NOT Null "
        If Not filterRecap.Checked Then
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                SQL += " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            SQL += " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            SQL += " AND " & filterRecap.WhereValue & " "
        End If
        SQL += " GROUP BY TSC_Journal.Journal_Num_Tarif, TSC_Journal.Journal_Lib_Tarif, TSC_Journal.Journal_Usage, Journal_Mnt_Credit "
        ' The second branch adds one 'Forfait' row per tariff number and usage, counting meal
        ' lines that have no debit. Its amount columns are NULL so the column list lines up with
        ' the first branch. UNION also drops any exact duplicate rows across both branches.
        SQL += " UNION "
        SQL += " SELECT TSC_Journal.Journal_Num_Tarif, 'Forfait' AS Journal_Lib_Tarif, TSC_Journal.Journal_Usage, "
        SQL += " CASE TSC_Journal.Journal_Usage"
        For Each iUsage In System.Enum.GetValues(GetType(Usage))
            SQL += vbTab & "WHEN " & iUsage & " THEN '" & rmUsage.GetString(iUsage) & "' "
        Next
        SQL += " END AS Journal_Usage_Lib, "
        SQL += " Null AS Mnt_Tarif, "
        SQL += " COUNT(DISTINCT TSC_Journal.Hote_Id) AS NbHote, COUNT(TSC_Journal.Journal_Id) AS NbRepas, Null AS Montant "
        SQL += " FROM TSC_Journal"
        SQL += "   INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        SQL += "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        SQL += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        filterRecap.CompleteJointureHisto(SQL)
        SQL += " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString()) & " "
        SQL += "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString()) & " "
        SQL += "   AND Journal_Acte IN (" & GetActe("1, 3") & ") "
        If Not String.Empty.Equals(strUsage) Then
            SQL += " AND Journal_Usage IN (" & strUsage & ")"
        End If
        SQL += "   AND Journal_Passage_Ok "
        SQL += "   AND Journal_Mnt_Debit IS Null "
        If Not filterRecap.Checked Then
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                SQL += " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            SQL += " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            SQL += " AND " & filterRecap.WhereValue & " "
        End If
        SQL += " GROUP BY TSC_Journal.Journal_Num_Tarif, TSC_Journal.Journal_Usage "
        ' This ORDER BY applies to the combined UNION result, using the column names of the first
        ' branch.
        SQL += " ORDER BY Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Mnt_Tarif "

        If Not BDD.ExecuteSelect(SQL, "ControleCoherence", dsRecapEdition) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If dsRecapEdition.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If

        ' Tables(0) was checked after every query, but only the first query could have changed it,
        ' since each query fills its own named table.
        Return dsRecapEdition
    End Function

    ''' <summary>
    ''' Lists lines without an aid but with a debit amount, and only those whose piece also holds an
    ''' aid line in the period. Each row gives the host, the debit amount and the number of such
    ''' lines. Returns Nothing on a query error or an empty result.
    ''' </summary>
    Private Function EditionParticipationFamille() As DataSet
        Dim SQLOrder As String

        Dim dsParticipationFamille As New DataSet()
        Dim strUsage As String

        Dim sql As String = "SELECT  TSC_Journal.Hote_Id, Journal_Mnt_Debit, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, Count(TSC_Journal.Hote_Id) As Nb_Repas"
        sql += " FROM TSC_Journal"
        sql += "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        sql += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sql += " WHERE TSC_Journal.Aide_Id Is Null"
        sql += "   AND Journal_Mnt_Debit Is Not Null"
        sql += "   AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString())
        sql += "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString())
        ' Unlike EditionRecap, this piece subquery uses only the period. It applies no source,
        ' usage or Journal_Passage_Ok condition to the aid line.
        sql += "   AND Journal_Piece In "
        sql += "       (SELECT DISTINCT Journal_Piece FROM TSC_Journal"
        sql += "           INNER JOIN AID_Aide ON TSC_Journal.Aide_Id = AID_Aide.Aide_Id"
        sql += "       WHERE Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString())
        sql += "           AND Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString())
        sql += ")"
        strUsage = Me.EditionUsage.Valeur
        If Not String.Empty.Equals(strUsage) Then
            sql += " AND Journal_Usage IN (" & strUsage & ")"
        End If
        ' When the filter is checked, WhereValue is appended right after the previous condition
        ' with no joining keyword added here.
        If Not filterParticipationFamille.Checked Then
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                sql += " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            sql += " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            sql += filterParticipationFamille.WhereValue & " "
        End If
        sql += " GROUP BY TSC_Journal.Hote_Id, Journal_Mnt_Debit, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod"

        ' The chosen direction applies only to the first sort key, while the name keys that follow
        ' stay ascending. Any sort choice other than Division falls back to sorting by last name.
        If CType(Me.triParticipationFamille.DataValue, Tri) = Tri.Division Then
            SQLOrder = " ORDER BY TSF_Division.Division_Divcod " & Me.triParticipationFamille.Ordre.ToString & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
        Else
            SQLOrder = " ORDER BY TSF_Hote.Hote_EleNom " & Me.triParticipationFamille.Ordre.ToString & ", TSF_Hote.Hote_ElePre "
        End If
        sql += SQLOrder
        If Not BDD.ExecuteSelect(sql, "EditionParticipationFamille", dsParticipationFamille) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If dsParticipationFamille.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If
        Return dsParticipationFamille
    End Function

    ''' <summary>
    ''' Detail lines for the family notice: every debit line whose piece holds an aid line, with
    ''' host, guardian, establishment address and aid source. Lines are limited to the period and to
    ''' the actes returned by GetActe("1, 3"). An empty result is returned as an empty DataSet
    ''' rather than Nothing.
    ''' </summary>
    Private Function EditionAvisFamille() As DataSet
        Dim SQLSelect As String = String.Empty
        Dim dsEditionAvisFamille As New DataSet()
        ' Abbreviated usage labels come from the UsageAbreviation resources, not the rmUsage
        ' labels used by EditionRecap.
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(Ressources.Ressources).Assembly)

        SQLSelect = " SELECT TSC_Journal.Hote_Id, Journal_Date_Heure_Action, Journal_Piece,"
        SQLSelect += " AID_Aide.Aide_Id, AID_Source.Source_Id, Source_Lib, Journal_Mnt_Debit,"
        SQLSelect += " TSF_Etab.Etab_Nom, "
        SQLSelect += " TSF_EtabInfos.EtabInfos_Adr1, "
        SQLSelect += " TSF_EtabInfos.EtabInfos_Adr2, "
        SQLSelect += " TSF_EtabInfos.EtabInfos_Cp, "
        SQLSelect += " TSF_EtabInfos.EtabInfos_Ville, "
        ' Only these five usage values receive a label. Any other usage produces NULL in the
        ' Journal_Usage column.
        SQLSelect += " CASE TSC_Journal.Journal_Usage "
        SQLSelect += vbTab & "WHEN " & Usage.PriseSurPlace & " THEN '" & rm.GetString(Usage.PriseSurPlace) & "'"
        SQLSelect += vbTab & "WHEN " & Usage.Encaissement & " THEN '" & rm.GetString(Usage.Encaissement) & "'"
        SQLSelect += vbTab & "WHEN " & Usage.Rattrapage & " THEN '" & rm.GetString(Usage.Rattrapage) & "'"
        SQLSelect += vbTab & "WHEN " & Usage.Annulation & " THEN '" & rm.GetString(Usage.Annulation) & "'"
        SQLSelect += vbTab & "WHEN " & Usage.Facturation & " THEN '" & rm.GetString(Usage.Facturation) & "'"
        SQLSelect += " END AS Journal_Usage, "
        SQLSelect += vbTab & "Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, Regime_Lib,"
        SQLSelect += vbTab & "HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Erenom_Bis, HoteInfos_Erepre_Bis,"
        SQLSelect += vbTab & "HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Ereadr1_Bis, HoteInfos_Ereadr2_Bis,"
        SQLSelect += vbTab & "HoteInfos_Erecld, HoteInfos_Erecld_Bis,"
        SQLSelect += vbTab & "HoteInfos_Erelcom, HoteInfos_Erelcom_Bis"
        SQLSelect += " FROM TSC_Journal"
        SQLSelect += vbTab & "INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        SQLSelect += " INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        SQLSelect += " INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        SQLSelect += vbTab & "INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        ' Aid and source are LEFT JOINed because a piece's debit lines without an aid are listed
        ' too, with empty aid columns.
        SQLSelect += vbTab & "LEFT JOIN AID_Aide ON TSC_Journal.Aide_Id = AID_Aide.Aide_Id"
        SQLSelect += vbTab & "LEFT JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id"
        SQLSelect += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        SQLSelect += vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        ' This subquery has no date condition, so a piece qualifies through an aid line of any
        ' date. The outer date range still limits which lines are returned.
        SQLSelect += " WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Aide_Id Is Not Null) "
        SQLSelect += vbTab & "AND Journal_Mnt_Debit Is Not Null"
        SQLSelect += vbTab & "AND TSC_Journal.Journal_Passage_Ok"
        SQLSelect += vbTab & "AND TSC_Journal.Journal_Acte In (" & GetActe("1, 3") & ")"
        SQLSelect += vbTab & "AND Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString())
        SQLSelect += vbTab & "AND Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(1).ToString())
        If Not filterAvisFamille.Checked Then
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                SQLSelect += " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            SQLSelect += " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            SQLSelect += filterAvisFamille.WhereValue & " "
        End If
        ' Rows come out grouped by host name, then by piece, so the lines of one piece stay
        ' together on the notice.
        SQLSelect += " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Journal_Piece, Journal_Usage "

        If Not BDD.ExecuteSelect(SQLSelect, "AvisFamille", dsEditionAvisFamille) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return dsEditionAvisFamille
    End Function

End Class
