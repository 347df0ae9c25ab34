' Builds the datasets behind two restaurant reports from the card-reader journal: hosts who reach
' a threshold count of passages carrying one anomaly flag, and meal totals per tariff and per
' regime. Each function concatenates a SQL SELECT from the form's controls (usage list,
' establishment combo, edition period, filter and sort controls) and fills a new DataSet through
' BDD.ExecuteSelect under a named table. Both share the same filtering rules: the filter control's
' WHERE text, when present, replaces the default restriction to Autorisation.GetListEtab. Any
' failed select makes the function return Nothing instead of a partial dataset.
Imports VELRELIA.Forms
Imports VELRELIA.Data
Imports VELRELIA.Global
Imports VELRELIA.Outils
Imports VELRELIA.Fichier
Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Maintenance
Imports VELRELIA.Conversion
Imports System.Resources
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Config
Imports VELRELIA.Config.RegFrm
Imports System.Math
Imports VELRELIA.Forms.FastMonitoring
Imports System.Management
Imports VELRELIA.Fichier.Utils
Imports System.Environment
Imports Microsoft.Win32
Imports VELRELIA.WinSock
Imports VELRELIA.Compression
Imports System.Diagnostics.Debug
Imports VELRELIA.Global.Constantes
Imports VELRELIA.Global.Variables
Imports VELRELIA.TSCompta.Validation
Imports VELRELIA.ClientClientAppli
Imports VELRELIA.PDA


Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region "Edition"

    ''' <summary>
    ''' Returns one "JournalOubliCarte" table with one row per host, usage, division, cards, regime
    ''' and mode, plus NbOubli, the number of card-reader journal rows carrying the anomaly flag in
    ''' the edition period; returns Nothing if the select fails.
    ''' </summary>
    Private Function EditionJournalOublisCartes() As DataSet
        Dim Champ As String = String.Empty
        Dim nUsage As Integer
        Dim NomFichier As String
        Dim nAnomalie As Long
        Dim dsEdition As DataSet
        dsEdition = New DataSet
        NomFichier = EditionDir & "\" & CInt(edt.JournalOubliCarte) & ".xml"
        ' Bit mask tested against Journal_Anomalie further down; only rows with this bit set are
        ' counted.
        nAnomalie = 8192

        Champ = "SELECT TSC_Journal.Hote_Id, Journal_Usage,"
        Champ = Champ & vbTab & "CASE TSC_Journal.Journal_Usage "
        ' One WHEN per value of the Usage enum, labelled from rmUsage, so a new enum value gets
        ' its label without touching the SQL; a usage code outside the enum yields a NULL label.
        For Each nUsage In [Enum].GetValues(GetType(Usage))
            Champ = Champ & vbTab & vbTab & "WHEN " & nUsage & " THEN '" & rmUsage.GetString(nUsage) & "' "
        Next
        Champ = Champ & vbTab & "END AS Journal_Usage_Lib, "
        Champ = Champ & vbTab & "TSF_Hote.Hote_EleCom, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        Champ = Champ & vbTab & "TSC_Journal.Division_DivCod, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Carte2, Regime_Lib, "
        ' Only these three ModeForfait values get a label; any other Journal_Mode gives a NULL
        ' Hote_Mode.
        Champ = Champ & vbTab & "CASE TSC_Journal.Journal_Mode "
        Champ = Champ & vbTab & vbTab & "WHEN " & CInt(ModeForfait.NonDefini) & " THEN '" & rmMode.GetString(ModeForfait.NonDefini) & "' "
        Champ = Champ & vbTab & vbTab & "WHEN " & CInt(ModeForfait.Forfait) & " THEN '" & rmMode.GetString(ModeForfait.Forfait) & "' "
        Champ = Champ & vbTab & vbTab & "WHEN " & CInt(ModeForfait.ForfaitModule) & " THEN '" & rmMode.GetString(ModeForfait.ForfaitModule) & "' "
        Champ = Champ & vbTab & "END AS Hote_Mode, "
        Champ = Champ & "   Count(TSC_Journal.Hote_Id) As NbOubli"
        Champ = Champ & " FROM TSC_Journal "
        Champ = Champ & vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        Champ = Champ & vbTab & "INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        Champ = Champ & vbTab & "LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id "
        ' Called between the last JOIN and the WHERE clause, the place where extra joins still fit
        ' in the statement.
        filterJournalOubliCarte.CompleteJointureHisto(Champ)
        Champ &= " WHERE TSC_Journal.Journal_Acte = " & CInt(Acte.LecteurCarte)

        'Usage
        If EditionUsage.Valeur.Length > 0 Then Champ &= vbTab & "AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
        'Etablissement
        If cboEditionEtab.Value <> 0 Then
            Champ &= " AND TSF_Hote.Etab_Id = " & cboEditionEtab.Value & " "
        End If
        'Période
        Champ = Champ & vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToString) & " "
        Champ = Champ & vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "
        ' Bitwise test, so other bits may be set too: with the mask 8192, an anomaly value of 8193
        ' passes and a value of 1 does not.
        Champ = Champ & vbTab & "AND (TSC_Journal.Journal_Anomalie & " & CStr(nAnomalie) & " = " & CStr(nAnomalie) & ") "
        ' A non-empty filter WHERE replaces the default restriction to the establishments returned
        ' by Autorisation.GetListEtab.
        If filterJournalOubliCarte.WhereValue.Length <> 0 Then
            Champ = Champ & " AND " & filterJournalOubliCarte.WhereValue
        Else
            Champ = Champ & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        'GROUP BY
        Champ = Champ & " GROUP BY TSC_Journal.Hote_Id, Journal_Usage_Lib, Journal_Usage, Hote_Elecom, Hote_Elenom, Hote_Elepre, TSC_Journal.Division_Divcod, Hote_Carte, Hote_Carte2, Regime_Lib, Journal_Mode"
        'HAVING
        Champ &= " HAVING Count(TSC_Journal.Hote_Id) >= " & updNbOubliCarte.Value

        Dim sOrderBy As String
        ' Rows are always ordered by usage first; the chosen sort then decides whether division or
        ' name comes next, and Ordre (ascending or descending) applies only to that column.
        Select Case CType(triJournalOubliCarte.DataValue, Tri)
            Case Tri.Division
                sOrderBy = " ORDER BY Journal_Usage, TSC_Journal.Division_DivCod " & triJournalOubliCarte.Ordre.ToString & ", " &
                           "TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                sOrderBy = " ORDER BY Journal_Usage, TSF_Hote.Hote_Elecom, TSF_Hote.Hote_EleNom " & triJournalOubliCarte.Ordre.ToString & ", TSF_Hote.Hote_ElePre, TSC_Journal.Division_DivCod "
        End Select

        Champ = Champ & sOrderBy
        ' Callers must test for Nothing, which signals a failed select.
        If Not BDD.ExecuteSelect(Champ, "JournalOubliCarte", dsEdition) Then Return Nothing
        Return dsEdition
    End Function

    ''' <summary>
    ''' Returns a dataset with two tables filled in turn: "TotalTarif" (passages and amounts per
    ''' usage, host type, tariff and terminal, optionally with disposable cards) and "TotalRegime"
    ''' (passages per usage, host type, regime and terminal); if either select fails the whole
    ''' result is Nothing.
    ''' </summary>
    Private Function EditionTotalRepas() As DataSet
        Dim Champ As String = String.Empty
        Dim nUsage As Integer
        Dim dsEdition As DataSet
        dsEdition = New DataSet
        Dim NomFichier As String = EditionDir & "\" & CInt(edt.EditionTotalRepas) & ".xml"
        'Hors Cartes jetables
        Champ = "(SELECT "
        Champ = Champ & " CASE TSC_Journal.Journal_Usage"
        For Each nUsage In [Enum].GetValues(GetType(Usage))
            Champ = Champ & " WHEN " & nUsage & " THEN '" & rmUsage.GetString(nUsage) & "'"
        Next
        Champ = Champ & " END AS Journal_Usage,"

        ' Host types other than the three mapped here yield a NULL Hote_EleCom.
        Champ = Champ & " CASE TSF_Hote.Hote_EleCom"
        Champ = Champ & "   WHEN " & CInt(TypeHote.Client) & " THEN '" & rmTypeHote.GetString(TypeHote.Client) & "'"
        Champ = Champ & "   WHEN " & CInt(TypeHote.Accompagnant) & " THEN '" & rmTypeHote.GetString(TypeHote.Accompagnant) & "'"
        Champ = Champ & "   WHEN " & CInt(TypeHote.Interne) & " THEN '" & rmTypeHote.GetString(TypeHote.Interne) & "'"
        Champ = Champ & " END AS Hote_EleCom,"

        Champ = Champ & " TSC_Journal.Journal_Num_Tarif, "
        ' When the journal row has no tariff label, a label is derived from the mode; the
        ' modulated mode is split by whether a debit amount was recorded.
        Champ = Champ & " CASE "
        Champ = Champ & "   WHEN Journal_Lib_Tarif  = '' AND Journal_Mode = " & CInt(ModeForfait.Forfait) & " THEN 'Forfait'"
        Champ = Champ & "   WHEN Journal_Lib_Tarif  = '' AND Journal_Mode = " & CInt(ModeForfait.LibreParametre) & " THEN 'Montant libre'"
        Champ = Champ & "   WHEN Journal_Lib_Tarif  = '' AND Journal_Mode = " & CInt(ModeForfait.ForfaitModule) & " AND Journal_Mnt_Debit IS     NULL THEN 'Forfait (Modulé)'"
        Champ = Champ & "   WHEN Journal_Lib_Tarif  = '' AND Journal_Mode = " & CInt(ModeForfait.ForfaitModule) & " AND Journal_Mnt_Debit IS NOT NULL THEN 'Mnt libre (Modulé)'"
        Champ = Champ & "   ELSE Journal_Lib_Tarif "
        Champ = Champ & " END AS Journal_Lib_Tarif, "
        ' Amounts are divided by 100 as FLOAT8 so the division is not integral: a stored 350
        ' becomes 3.5.
        Champ = Champ & " FLOAT8("
        Champ = Champ & "   CASE "
        ' Returns NULL for unlabelled rows whose Journal_Mode is the literal 1, or 2 without a
        ' debit, so these rows carry no unit amount.
        Champ = Champ & "     WHEN Journal_Lib_Tarif = '' AND (Journal_Mode = 1 OR (Journal_Mode = 2 AND Journal_Mnt_Debit IS NULL )) THEN NULL"
        Champ = Champ & "     ELSE JournalResto_Mnt_Tarif "
        Champ = Champ & "   END)/100 AS Tarif_Mnt,"
        ' Counting distinct serial numbers means several journal rows sharing one
        ' Journal_Num_Serie count as a single passage.
        Champ = Champ & " COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NbPassage, "
        ' SUM ignores the NULLs produced by the CASE, so those passages still add to NbPassage but
        ' contribute nothing to MntPassage.
        Champ = Champ & " FLOAT8(SUM("
        Champ = Champ & "   CASE "
        Champ = Champ & "     WHEN Journal_Lib_Tarif = '' AND (Journal_Mode = 1 OR (Journal_Mode = 2 AND Journal_Mnt_Debit IS NULL )) THEN NULL"
        Champ = Champ & "     ELSE JournalResto_Mnt_Tarif "
        Champ = Champ & "   END))/100 AS MntPassage, "
        ' Terminals without a label get a built one, e.g. terminal 4 shows as "Borne 4".
        Champ = Champ & " TSF_Borne.Borne_Num, COALESCE(Borne_Lib, 'Borne ' || Borne_Num) As Borne_Lib"
        Champ = Champ & " FROM TSC_Journal "
        Champ = Champ & "   LEFT JOIN TSF_Regime RJ ON TSC_Journal.Regime_Id = RJ.Regime_Id"
        Champ = Champ & vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        ' Inner join on terminals of the Resto application: only passages whose terminal number
        ' exists for that application appear in this branch.
        Champ = Champ & "   INNER JOIN TSF_Borne ON (TSC_JournalResto.JournalResto_Borne = TSF_Borne.Borne_Num AND TSF_Borne.Appli_Id = " & CInt(Societe.Resto) & ")"
        Champ = Champ & "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        filterTotalRepas.CompleteJointureHisto(Champ)
        ' Journal_Passage_Ok is used directly as a boolean condition, so only accepted passages
        ' are totalled.
        Champ = Champ & " WHERE TSC_Journal.Journal_Passage_Ok "
        'Usage
        If EditionUsage.Valeur.Length > 0 Then Champ &= " AND TSC_Journal.Journal_Usage IN (" + EditionUsage.Valeur + ") "
        'Etablissement
        If cboEditionEtab.Value <> 0 Then
            Champ &= " AND TSF_Hote.Etab_Id = " & cboEditionEtab.Value & " "
        End If

        Champ &= " AND TSC_Journal.Journal_Acte = " & CInt(Acte.LecteurCarte) & " "
        ' Same half-open period as elsewhere, built from the Date part of each bound.
        Champ &= " AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.Date) & " "
        Champ &= " AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).Date) & " "
        If filterTotalRepas.WhereValue.Length <> 0 Then
            Champ = Champ + " AND " & filterTotalRepas.WhereValue
        Else
            Champ = Champ + " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        If filterTotalRepas.WhereValueByBorneNum.Length <> 0 Then
            ' Turns the comma list into a row constructor: "3,7" becomes ANY( VALUES(3),(7)),
            ' matching terminal 3 or 7.
            Champ = Champ + " AND JournalResto_Borne = ANY( VALUES(" & filterTotalRepas.WhereValueByBorneNum.Replace(",", "),(") & "))"
        End If
        ' The CASE expressions are repeated rather than referenced by alias, so the grouping
        ' follows exactly the label and amount computed in the SELECT list.
        Champ &= " GROUP BY Journal_Usage, Hote_EleCom, TSC_Journal.Journal_Num_Tarif, "
        Champ &= " CASE "
        Champ &= "   WHEN Journal_Lib_Tarif  = '' AND Journal_Mode = " & CInt(ModeForfait.Forfait) & " THEN 'Forfait'"
        Champ &= "   WHEN Journal_Lib_Tarif  = '' AND Journal_Mode = " & CInt(ModeForfait.LibreParametre) & " THEN 'Montant libre'"
        Champ &= "   WHEN Journal_Lib_Tarif  = '' AND Journal_Mode = " & CInt(ModeForfait.ForfaitModule) & " AND Journal_Mnt_Debit IS     NULL THEN 'Forfait (Modulé)'"
        Champ &= "   WHEN Journal_Lib_Tarif  = '' AND Journal_Mode = " & CInt(ModeForfait.ForfaitModule) & " AND Journal_Mnt_Debit IS NOT NULL THEN 'Mnt libre (Modulé)'"
        Champ &= "   ELSE Journal_Lib_Tarif"
        Champ &= " END, "
        Champ &= " CASE "
        Champ &= "   WHEN Journal_Lib_Tarif = '' AND (Journal_Mode = 1 OR (Journal_Mode = 2 AND Journal_Mnt_Debit IS NULL )) THEN NULL"
        Champ &= "   ELSE JournalResto_Mnt_Tarif "
        Champ &= " END, "
        ' The closing parenthesis ends the first branch, so the optional UNION ALL below can be
        ' appended.
        Champ &= " Journal_Mode, JournalResto_Borne, Borne_Num, Borne_Lib) "

        'Cartes Jetables
        If chkEditionInclureCJ.Checked Then
            ' UNION ALL keeps duplicate rows; the second branch must keep the same nine columns in
            ' the same order: usage, host type, tariff number, tariff label, unit amount,
            ' passages, total amount, terminal number, terminal label.
            Champ &= " UNION ALL "
            Champ &= " (SELECT "
            Champ &= " CASE TSC_Journal.Journal_Usage"
            For Each nUsage In [Enum].GetValues(GetType(Usage))
                Champ &= " WHEN " & nUsage & " THEN '" & rmUsage.GetString(nUsage) & "'"
            Next
            Champ &= " END AS Journal_Usage,"
            ' Disposable cards have no host row, so the host type is a fixed text and the unit
            ' amount comes straight from Journal_Mnt_Debit.
            Champ &= " 'Carte Jetable' AS Hote_EleCom, TSC_Journal.Journal_Num_Tarif, TSC_Journal.Journal_Lib_Tarif,"
            Champ &= " FLOAT8(Journal_Mnt_Debit)/100 as Tarif_Mnt,"
            Champ &= " COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) As NbPassage,"
            Champ &= " FLOAT8(SUM(TSC_Journal.Journal_Mnt_Debit))/100 AS MntPassage,"
            Champ &= " TSF_Borne.Borne_Num, COALESCE(Borne_Lib, 'Borne ' || Borne_Num) As Borne_Lib"
            Champ &= " FROM TSC_Journal"
            Champ &= "  INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
            Champ &= "  LEFT JOIN TSF_Borne ON (TSC_JournalResto.JournalResto_Borne = TSF_Borne.Borne_Num AND TSF_Borne.Appli_Id = " & CInt(Societe.Resto) & ")"
            ' Disposable passages are reached through the card and its distributor instead of
            ' TSF_Hote, which is why the establishment test below uses TSF_JetDistrib.Etab_Id.
            Champ &= "  INNER JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            Champ &= "  INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
            Champ &= " WHERE TSC_Journal.Journal_Passage_Ok"

            'Usage
            If EditionUsage.Valeur.Length > 0 Then Champ &= " AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ")"
            ' Only the terminal part of the filter control is applied in this branch; its WHERE
            ' text is not.
            If filterTotalRepas.WhereValueByBorneNum.Length <> 0 Then
                Champ = Champ & " AND JournalResto_Borne = ANY( VALUES(" & filterTotalRepas.WhereValueByBorneNum.Replace(",", "),(") & "))"
            End If
            Champ &= " AND TSC_Journal.Journal_Acte = " & CInt(Acte.LecteurCarte) & " "
            Champ &= " AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToString) & " "
            Champ &= " AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "
            ' Here the authorised-establishments list applies whenever no single establishment is
            ' chosen, since no filter WHERE text is used in this branch.
            If cboEditionEtab.Value <> 0 Then
                Champ &= " AND TSF_JetDistrib.Etab_Id = " & cboEditionEtab.Value & " "
            Else
                Champ = Champ & " AND TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            End If
            'GROUP BY
            Champ &= " GROUP BY Journal_Usage, Hote_EleCom, TSC_Journal.Journal_Num_Tarif, TSC_Journal.Journal_Lib_Tarif,"
            Champ &= " Journal_Mnt_Debit, JournalResto_Borne, Borne_Num, Borne_Lib) "
        End If

        ' First table of the dataset; on failure the function stops before the regime query.
        If Not BDD.ExecuteSelect(Champ, "TotalTarif", dsEdition) Then Return Nothing

        ' Second query: same period, usage, establishment, filter and terminal rules as the first
        ' branch, but counting passages per regime and without disposable cards.
        Champ = "SELECT "
        Champ = Champ + vbTab & "CASE TSC_Journal.Journal_Usage "
        For Each nUsage In [Enum].GetValues(GetType(Usage))
            Champ = Champ + vbTab & "WHEN " & nUsage & " THEN '" & rmUsage.GetString(nUsage) & "' "
        Next
        Champ = Champ + vbTab & "END AS Journal_Usage, "
        Champ = Champ + vbTab & "CASE TSF_Hote.Hote_EleCom "
        Champ = Champ + vbTab & vbTab & "WHEN " & CInt(TypeHote.Client) & " THEN '" & rmTypeHote.GetString(TypeHote.Client) & "' "
        Champ = Champ + vbTab & vbTab & "WHEN " & CInt(TypeHote.Accompagnant) & " THEN '" & rmTypeHote.GetString(TypeHote.Accompagnant) & "' "
        Champ = Champ + vbTab & vbTab & "WHEN " & CInt(TypeHote.Interne) & " THEN '" & rmTypeHote.GetString(TypeHote.Interne) & "' "
        Champ = Champ + vbTab & "END AS Hote_EleCom, "
        Champ = Champ + vbTab & "TSF_Regime.Regime_Lib, COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NbPassage, "
        Champ = Champ + " TSF_Borne.Borne_Num, COALESCE(Borne_Lib, 'Borne ' || Borne_Num) As Borne_Lib"
        Champ = Champ + " FROM TSC_Journal "
        Champ = Champ + vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        Champ = Champ + "   LEFT JOIN TSF_Borne ON (TSC_JournalResto.JournalResto_Borne = TSF_Borne.Borne_Num AND TSF_Borne.Appli_Id = " & CInt(Societe.Resto) & ")"
        Champ = Champ + vbTab & "INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        ' Left join keeps passages without a regime; they are grouped under a NULL Regime_Lib.
        Champ = Champ + vbTab & "LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id "
        filterTotalRepas.CompleteJointureHisto(Champ)
        Champ = Champ + " WHERE TSC_Journal.Journal_Passage_Ok "
        'Usage
        If EditionUsage.Valeur.Length > 0 Then Champ = Champ + " AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
        'Etablissement
        If cboEditionEtab.Value <> 0 Then
            Champ &= " AND TSF_Hote.Etab_Id = " & cboEditionEtab.Value & " "
        End If
        Champ &= " AND TSC_Journal.Journal_Acte = " & CInt(Acte.LecteurCarte) & " "
        ' The short-date text of each bound is passed to ToDateBDD, giving the same day-inclusive
        ' range as the other queries.
        Champ = Champ + " AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToShortDateString) & " "
        Champ = Champ + " AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString) & " "
        If filterTotalRepas.WhereValue.Length <> 0 Then
            Champ = Champ + " AND " & filterTotalRepas.WhereValue
        Else
            Champ = Champ + " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        If filterTotalRepas.WhereValueByBorneNum.Length <> 0 Then
            Champ = Champ + " AND JournalResto_Borne = ANY( VALUES(" & filterTotalRepas.WhereValueByBorneNum.Replace(",", "),(") & "))"
        End If
        ' Grouping by JournalResto_Borne as well as Borne_Num and Borne_Lib, so terminal rows are
        ' kept apart even when the left join finds no TSF_Borne match.
        Champ &= " GROUP BY TSC_Journal.Journal_Usage, TSF_Hote.Hote_EleCom, TSF_Regime.Regime_Lib, JournalResto_Borne, TSF_Borne.Borne_Num, Borne_Lib "
        ' Adds "TotalRegime" to the dataset that already holds "TotalTarif"; a failure here
        ' discards both.
        If Not BDD.ExecuteSelect(Champ, "TotalRegime", dsEdition) Then Return Nothing

        Return dsEdition
    End Function

#End Region

End Class
