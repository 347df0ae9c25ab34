' Builds and runs the SQL behind several restaurant self-service reports, returning each result as
' a DataSet. The queries are assembled by string concatenation from the form's controls: edition
' period, usage list, establishment combo, filter objects, sort selectors and checkboxes. Each
' query goes through BDD.ExecuteSelect, and a failed select makes the method return Nothing. The
' monthly recap then walks its rows and calls InsererDateButoirsRecapMois at each change of
' Journal_Usage, which depends on that query ordering by Journal_Usage first. The absent-diners
' report is delegated whole, and a helper counts distinct host-type/terminal pairs in a result.
Imports VELRELIA.Global.Variables

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region "Rechercher Resources"
#End Region
#Region "Edition Repas Consommés"
#Region "Recapitulatif Du Mois"
    ''' <summary>
    ''' Returns one table, "RecapitulatifMois", that counts passages per usage, per grouping key and
    ''' per day over the calendar month holding tsPeriodeEdition.DateDebut, or Nothing if the select
    ''' fails.
    ''' </summary>
    Private Function EditionRecapitulatifMois() As DataSet

        'On intialise la chaine de requete ltcouln$ et le dataset DS
        Dim ltcouln$ = String.Empty
        Dim DS As New DataSet
        'Creation parametres necessaire a critere (period, type, user)
        Dim TriMoisRes As [Global].Tri = CType(Me.triRecapMois.DataValue, [Global].Tri)

        Dim m_TitleEdit$ = EditionDir & "\" & CType(VELRELIA.Edition.Self.RecapMois, String) & ".xml"

        'Creation requete
        ltcouln = "SELECT "

        ' The CASE gets one WHEN per value of the Usage enum, each labelled with the rmUsage
        ' string keyed by that value's number. For example, value 2 yields "WHEN 2 THEN '<rmUsage
        ' "2">'".
        ltcouln += vbTab + "CASE TSC_Journal.Journal_Usage "
        Dim indice%
        For Each indice In [Enum].GetValues(GetType([Global].Usage))
            ltcouln += vbTab + vbTab + "WHEN " + CType(indice, Integer).ToString & _
             " THEN '" + rmUsage.GetString(CStr(indice)) + "' "
        Next
        ltcouln += " END AS Journal_Usage_Lib, "
        ltcouln += " Journal_Usage, "
        'On ajoute un case clause a la requete
        If TriMoisRes = [Global].Tri.Groupe Then
            ltcouln += " COALESCE(TSF_Groupe.Groupe_Lib, '* Aucun groupe *') as Hote_Elecom, "
            ltcouln += " COALESCE(TSF_Groupe.Groupe_Id, 0) as Hote_Elecom_Id, "
        ElseIf TriMoisRes = [Global].Tri.Division Then
            ' For division sorting, hosts with no division are labelled ' Sans division' and given
            ' id 0.
            ltcouln += " COALESCE(TSF_Division.Division_Divcod, ' Sans division') As Hote_Elecom,"
            ltcouln += " COALESCE(TSF_Hote.Division_Id, 0) as Hote_Elecom_Id,"
        Else
            ' For the default sort by host type, a null Hote_Elecom is replaced by the CJ value.
            ' Such rows are labelled and identified as CJ in both the CASE and the Hote_Elecom_Id
            ' column.
            ltcouln += vbTab + "CASE COALESCE(TSF_Hote.Hote_Elecom, " + CType([Global].TypeHote.CJ, Short).ToString + ") "
            ltcouln = ltcouln + vbTab + vbTab + "WHEN " + CType([Global].TypeHote.NonPrecis, Short).ToString + _
        " THEN '" + rmTypeHote.GetString(((CType([Global].TypeHote.NonPrecis, Short)).ToString)) + "' "
            ltcouln = ltcouln + vbTab + vbTab + "WHEN " + CType([Global].TypeHote.Regime, Short).ToString + _
                " THEN '" + rmTypeHote.GetString(((CType([Global].TypeHote.Regime, Short)).ToString)) + "' "
            ltcouln = ltcouln + vbTab + vbTab + "WHEN " + CType([Global].TypeHote.Groupe, Short).ToString + _
                " THEN '" + rmTypeHote.GetString(((CType([Global].TypeHote.Groupe, Short)).ToString)) + "' "
            ltcouln = ltcouln + vbTab + vbTab + "WHEN " + CType([Global].TypeHote.CJ, Short).ToString + _
                " THEN '" + rmTypeHote.GetString(((CType([Global].TypeHote.CJ, Short)).ToString)) + "' "
            ltcouln += vbTab + "END AS Hote_Elecom, "
            ltcouln = ltcouln + vbTab + "COALESCE(TSF_Hote.Hote_EleCom, " + _
                 CType([Global].TypeHote.CJ, Short).ToString + ") AS Hote_Elecom_Id, "
        End If
        ' COUNT ignores null serial numbers and is not DISTINCT, so every journal row with a
        ' serial adds one passage.
        ltcouln += vbTab + "COUNT( TSC_Journal.Journal_Num_Serie) AS NbPassage, "

        ' DATE_TRUNC('day', …) drops the time of day, so passages aggregate per calendar day.
        ltcouln += vbTab + "DATE_TRUNC('day',TSC_Journal.Journal_Date_Heure_Action) AS Jour "
        ltcouln += " FROM TSC_Journal "
        ' The inner join keeps only journal rows that have a TSC_JournalResto record.
        ltcouln += vbTab + "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        ltcouln += vbTab + "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "

        If TriMoisRes = [Global].Tri.Groupe Then
            ltcouln += " LEFT JOIN TSF_GroupeHote ON TSF_GroupeHote.Hote_Id = TSF_Hote.Hote_Id "
            ltcouln += " LEFT JOIN TSF_Groupe ON TSF_GroupeHote.Groupe_Id = TSF_Groupe.Groupe_Id "
        Else
            If TriMoisRes = [Global].Tri.Division Then
                ltcouln += " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
            End If
        End If
        ltcouln += " LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        ltcouln += " LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
        ' Called after the fixed joins and before WHERE, so anything it appends ends up in the
        ' FROM clause.
        filterRecapMois.CompleteJointureHisto(ltcouln)
        ' Journal_Passage_Ok serves as the first boolean predicate, so every later condition must
        ' start with AND.
        ltcouln += " WHERE TSC_Journal.Journal_Passage_Ok "
        ' The bounds cover the whole month of DateDebut, and DateFin is not used. For example,
        ' DateDebut on day 15 of a 30-day month gives day 1 00:00:00 through day 30 23:59:59, both
        ' inclusive.
        Dim DateDebutMois As New Date(tsPeriodeEdition.DateDebut.Year, tsPeriodeEdition.DateDebut.Month, 1)
        Dim DateFinMois As New Date(tsPeriodeEdition.DateDebut.Year, tsPeriodeEdition.DateDebut.Month, Date.DaysInMonth(tsPeriodeEdition.DateDebut.Year, tsPeriodeEdition.DateDebut.Month), 23, 59, 59)
        ' When the cafeteria box is checked, cafeteria hand-over acts are counted alongside
        ' consumption acts.
        If Me.chkEditionInclureCafet.Checked Then
            ltcouln += " AND TSC_Journal.Journal_Acte IN (" + CType([Global].Acte.Consommation, String).ToString + "," + CType([Global].Acte.RemiseCafeteria, String).ToString + ")"
        Else
            ltcouln = ltcouln + " AND TSC_Journal.Journal_Acte = " + CType([Global].Acte.Consommation, String).ToString + " "
        End If
        ltcouln += vbTab + "AND TSC_Journal.Journal_Date_Heure_Action >= " + VELRELIA.Conversion.Convert.ToDateBDD(DateDebutMois.ToString()) + " "
        ltcouln += vbTab + "AND TSC_Journal.Journal_Date_Heure_Action <= " + VELRELIA.Conversion.Convert.ToDateBDD(DateFinMois.ToString()) + " "
        ' EditionUsage.Valeur is inserted verbatim into the IN list, so it must already be a
        ' comma-separated list of numbers. An empty value means no usage filter.
        If Me.EditionUsage.Valeur.Length > 0 Then
            ltcouln += " AND TSC_Journal.Journal_Usage IN (" & Me.EditionUsage.Valeur & ") "
        End If
        ' The Integer Length converts to Boolean, so any non-empty filter applies. It restricts
        ' host passages only, because rows carrying a Jet_Id pass regardless of the filter.
        If filterRecapMois.WhereValue.Length Then
            ltcouln += " AND (TSC_Journal.Jet_Id Is NOT Null OR (" + filterRecapMois.WhereValue + "))"
        End If
        If filterRecapMois.WhereValueByBorneNum.Length Then
            ltcouln += " AND JournalResto_Borne IN (" & filterRecapMois.WhereValueByBorneNum & ")"
        End If
        ' Unchecked, only rows without a Jet_Id are kept.
        If Not chkEditionInclureCJ.Checked Then
            ltcouln += " AND TSC_Journal.Jet_Id Is Null "
        End If
        ' A row matches when either the host's or the TSF_JetDistrib Etab_Id matches. A combo
        ' value of 0 widens this to every establishment returned by Autorisation.GetListEtab.
        If Me.cboEditionEtab.Value <> 0 Then
            ltcouln = ltcouln & " AND (   TSF_Hote.Etab_Id       = " & Me.cboEditionEtab.Value
            ltcouln = ltcouln & "      OR TSF_JetDistrib.Etab_Id = " & Me.cboEditionEtab.Value & ") "
        Else
            ltcouln = ltcouln & " AND (   TSF_Hote.Etab_Id       IN (" & [Global].Autorisation.GetListEtab() & ") "
            ltcouln = ltcouln & "      OR TSF_JetDistrib.Etab_Id IN (" & [Global].Autorisation.GetListEtab() & ")) "
        End If

        ' Every branch orders by Journal_Usage first. That keeps the rows of each usage
        ' contiguous, which the loop below needs so that its change test fires once per usage.
        If TriMoisRes = [Global].Tri.Groupe Then
            ltcouln += " GROUP BY TSC_Journal.Journal_Usage, Journal_Usage_Lib, TSF_Groupe.Groupe_Id, TSF_Groupe.Groupe_Lib, "
            ltcouln += vbTab + "DATE_TRUNC('day',TSC_Journal.Journal_Date_Heure_Action) "
            ltcouln += "ORDER BY TSC_Journal.Journal_Usage, TSF_Groupe.Groupe_Lib, DATE_TRUNC('day',TSC_Journal.Journal_Date_Heure_Action) "
        Else
            If TriMoisRes = [Global].Tri.Division Then
                ltcouln += " GROUP BY TSC_Journal.Journal_Usage, Journal_Usage_Lib, TSF_Hote.Division_Id, TSF_Division.Division_Divcod, "
                ltcouln += vbTab + "DATE_TRUNC('day',TSC_Journal.Journal_Date_Heure_Action) "
                ltcouln += "ORDER BY TSC_Journal.Journal_Usage, TSF_Division.Division_Divcod, DATE_TRUNC('day',TSC_Journal.Journal_Date_Heure_Action) "
            Else
                ltcouln += " GROUP BY TSC_Journal.Journal_Usage, Journal_Usage_Lib, TSF_Hote.Hote_Elecom, "
                ltcouln += vbTab + "DATE_TRUNC('day',TSC_Journal.Journal_Date_Heure_Action) "
                ltcouln += "ORDER BY TSC_Journal.Journal_Usage, TSF_Hote.Hote_Elecom, DATE_TRUNC('day',TSC_Journal.Journal_Date_Heure_Action) "
            End If
        End If
        'on execute la requete recup dans le DataSet DS, si echec return rien
        If Not [Global].Variables.BDD.ExecuteSelect(ltcouln, "RecapitulatifMois", DS) Then Return Nothing
        Dim row As DataRow = Nothing
        Dim CurrentRow% = 0, _LenghtOfIt% = DS.Tables(0).Rows.Count, LenghtOfIt% = 1, I% = 0
        Dim CurrSorting$ = String.Empty
        'initialisation des variables pour barre de progression
        While CurrentRow < DS.Tables(0).Rows.Count
            row = DS.Tables(0).Rows(CurrentRow)
            Dim NewSorting As String = System.Convert.ToString(row("Journal_Usage"))
            ' CurrSorting starts empty, so the first row always triggers the call with the index
            ' where its usage begins. For example, usages 1,1,3 trigger calls at rows 0 and 2 if
            ' no rows are inserted.
            If CurrSorting <> NewSorting Then
                InsererDateButoirsRecapMois(DS, NewSorting, DateDebutMois, CurrentRow, TriMoisRes)
                CurrSorting = NewSorting
            End If
            CurrentRow += 1
        End While
        Return DS
    End Function

#End Region

#Region "Repas Conso"


    ''' <summary>
    ''' Fills one DataSet with two tables: "RepasConso", the passage detail, and "Tarif", the tariff
    ''' list, both under the same filters. If either select fails, the method returns Nothing.
    ''' </summary>
    Private Function EditionRepasConsommes() As DataSet


        'On intialise la chaine de requete ltcouln$ et le dataset DS
        Dim ltcouln$ = String.Empty
        Dim DS As New DataSet
        Dim m_TitleEdit$ = EditionDir & "\" & CType(VELRELIA.Edition.Self.RepasConso, String) & ".xml"

        ltcouln = "SELECT "
        ltcouln += vbTab + "TSC_Journal.Hote_Id, "
        ltcouln += vbTab + "TSC_Journal.Jet_Id, "
        ltcouln += vbTab + "TSC_Journal.Journal_Usage, "
        ltcouln += vbTab + "CASE "
        ' For disposable-card rows, the name column shows 'Carte Jetable' followed by
        ' Jet_Utilisateur. Other rows show the host's surname.
        ltcouln += vbTab + vbTab + "WHEN Jet_Cj IS Null THEN TSF_Hote.Hote_Elenom "
        ltcouln += vbTab + vbTab + "ELSE 'Carte Jetable' || TSF_Jet.Jet_Utilisateur "
        ltcouln += vbTab + "END AS Hote_Elenom, TSF_Hote.Hote_ElePre, "
        ltcouln += "   COALESCE(TSC_Journal.Division_Divcod,'') as Passage_Division_Lib, "
        ltcouln += vbTab + "TSF_Regime.Regime_Lib, "
        ' The card number comes from Jet_Cj when present and otherwise from the host's card.
        ltcouln += vbTab + "COALESCE(Jet_Cj, Hote_Carte) AS Hote_Carte, TSF_Hote.Hote_Carte2, "
        ' Hote_Mode holds the mode label for host passages and the CJ host-type label for card
        ' passages. Combinations with no matching WHEN give null.
        ltcouln += vbTab + "CASE "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Journal_Mode = " + CType([Global].TypeMode.Rapide, String).ToString + _
       " AND Jet_Cj Is Null THEN '" + rmMode.GetString((CType([Global].TypeMode.Rapide, String)).ToString) + "' "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Journal_Mode = " + CType([Global].TypeMode.Standard, String).ToString + _
          " AND Jet_Cj Is Null  THEN '" + rmMode.GetString((CType([Global].TypeMode.Standard, String)).ToString) + "' "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Journal_Mode = " + CType([Global].TypeMode.Tactile, String).ToString + _
        " AND Jet_Cj Is Null  THEN '" + rmMode.GetString((CType([Global].TypeMode.Tactile, String)).ToString) + "' "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Jet_Cj Is Not Null " + _
          "THEN '" + rmTypeHote.GetString((CType([Global].TypeHote.CJ, String)).ToString) + "' "
        ltcouln = ltcouln + vbTab + "END AS Hote_Mode, "
        ' Hote_EleComId takes Journal_Mode for host rows and the number of TypeHote.CJ for card
        ' rows.
        ltcouln = ltcouln + vbTab + "CASE "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Jet_Cj Is Null THEN Journal_Mode "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Jet_Cj Is Not Null THEN " + _
         CType([Global].TypeHote.CJ, String).ToString
        ltcouln = ltcouln + vbTab + "END AS Hote_EleComId, "
        ' The host-type label is produced for host rows; card rows all get the CJ label.
        ltcouln = ltcouln + vbTab + "CASE "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Hote_EleCom = " + CType([Global].TypeHote.NonPrecis, String).ToString + _
          " AND Jet_Cj Is Null THEN '" + rmTypeHote.GetString(((CType([Global].TypeHote.NonPrecis, String)).ToString)) + "' "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Hote_EleCom = " + CType([Global].TypeHote.Regime, String).ToString + _
          " AND Jet_Cj Is Null THEN '" + rmTypeHote.GetString(((CType([Global].TypeHote.Regime, String)).ToString)) + "' "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Hote_EleCom = " + CType([Global].TypeHote.Groupe, String).ToString + _
          " AND Jet_Cj Is Null THEN '" + rmTypeHote.GetString(((CType([Global].TypeHote.Groupe, String)).ToString)) + "' "
        ltcouln = ltcouln + vbTab + vbTab + "WHEN Jet_Cj Is Not Null " + _
         "THEN '" + rmTypeHote.GetString((CType([Global].TypeHote.CJ, String)).ToString) + "' "
        ltcouln = ltcouln + vbTab + "END AS Hote_EleCom, "
        ' The terminal label comes from the TSF_Borne entry for the restaurant application with
        ' the same number. It prefixes the formatted number to Borne_Lib. When there is no such
        ' entry, or its label is empty, COALESCE falls back to the bare terminal number cast to
        ' text.
        ltcouln += "   COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib"
        ltcouln += "       FROM TSF_Borne WHERE Appli_Id = " + CType([Global].Appli.Restaurant, String) + _
            "           AND Borne_Num = jr.JournalResto_Borne), jr.JournalResto_Borne::varchar(20)) As JournalResto_Borne,"
        ltcouln += vbTab + "TSC_Journal.Journal_Num_Tarif, "
        ' Journal_Num_Serie is part of the GROUP BY, so each group holds a single serial and this
        ' count is 1, or 0 when the serial is null.
        ltcouln += vbTab + "COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NombrePassages, "
        ' Amounts are stored in hundredths and divided by 100, so a summed 350 becomes 3.5.
        ltcouln += vbTab & "FLOAT4(SUM(TSC_Journal.Journal_Mnt_Debit)) / 100 AS Journal_Mnt_Debit, "
        ' When ListAppli(4) is active, Mnt_Aide sums the debits of journal rows that share this
        ' row's Journal_Piece and carry an Aide_Id. Otherwise the column is a null. Both branches
        ' receive the ::float4 cast appended next, so the column type stays the same.
        If ListAppli(4).IsActivate Then
            ltcouln += " (SELECT SUM(Float4(J.Journal_Mnt_Debit) / 100) FROM TSC_Journal as J WHERE J.Journal_Mnt_Debit IS NOT Null AND J.Journal_Piece = TSC_Journal.Journal_Piece AND J.Aide_Id IS NOT Null) "
        Else
            ltcouln += " Null"
        End If
        ltcouln += "::float4 AS Mnt_Aide, "
        ' Parametre_Valeur is used as a Boolean. When it is set, Mnt_Majoration sums the
        ' Majoration-act debits that share this row's Journal_Num_Serie; otherwise the column is a
        ' null.
        If ListParametre("UseMajoration").Parametre_Valeur Then
            ltcouln += " (SELECT SUM(Float4(J.Journal_Mnt_Debit) / 100) FROM TSC_Journal as J WHERE J.Journal_Mnt_Debit IS NOT Null AND J.Journal_Num_Serie = TSC_Journal.Journal_Num_Serie AND J.Journal_Acte = " & CType([Global].Acte.Majoration, String).ToString & ") "
        Else
            ltcouln += " Null"
        End If
        ltcouln += "::float4 AS Mnt_Majoration "

        ltcouln += "FROM TSC_Journal "
        ' The alias jr is required by the terminal subquery and by the GROUP BY entry
        ' jr.JournalResto_Borne.
        ltcouln += vbTab + "INNER JOIN TSC_JournalResto As jr ON TSC_Journal.Journal_Id = jr.Journal_Id "
        ltcouln += vbTab + "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        ltcouln += vbTab + "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        ltcouln += vbTab + "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        ltcouln += vbTab + "LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id "
        filterRepasConso.CompleteJointureHisto(ltcouln)
        ltcouln += "WHERE TSC_Journal.Journal_Passage_Ok "

        If Me.EditionUsage.Valeur.Length > 0 Then
            ltcouln += vbTab + "AND TSC_Journal.Journal_Usage IN (" & Me.EditionUsage.Valeur & ") "
        End If
        ltcouln += vbTab + "AND TSC_Journal.Journal_Acte = " + CType([Global].Acte.Consommation, String).ToString + " "
        ' The range runs from DateDebut inclusive to the day after DateFin exclusive, so the whole
        ' last day counts whatever its time. For example, DateFin on day 10 gives < day 11 00:00.
        ltcouln += vbTab + "AND TSC_Journal.Journal_Date_Heure_Action >= " + VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeEdition.DateDebut.ToShortDateString()) + " "
        ltcouln += vbTab + "AND TSC_Journal.Journal_Date_Heure_Action < " + VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString()) + " "
        If filterRepasConso.WhereValue.Length Then
            ltcouln += " AND (TSC_Journal.Jet_Id Is NOT Null OR (" + filterRepasConso.WhereValue + "))"
        End If
        If filterRepasConso.WhereValueByBorneNum.Length Then
            ' The borne list becomes VALUES rows: "3,5" is turned into "= ANY( VALUES(3),(5))".
            ltcouln += " AND JournalResto_Borne = ANY( VALUES(" & filterRepasConso.WhereValueByBorneNum.Replace(",", "),(") & "))"
        End If

        If Not chkEditionInclureCJ.Checked Then
            ltcouln += " AND TSC_Journal.Jet_Id IS Null "
        End If

        If Me.cboEditionEtab.Value <> 0 Then
            ltcouln = ltcouln & " AND (   TSF_Hote.Etab_Id       = " & Me.cboEditionEtab.Value
            ltcouln = ltcouln & "      OR TSF_JetDistrib.Etab_Id = " & Me.cboEditionEtab.Value & ") "
        Else
            ltcouln = ltcouln & " AND (   TSF_Hote.Etab_Id       IN (" & [Global].Autorisation.GetListEtab() & ") "
            ltcouln = ltcouln & "      OR TSF_JetDistrib.Etab_Id IN (" & [Global].Autorisation.GetListEtab() & ")) "
        End If

        ' Journal_Num_Serie and Journal_Piece are grouped because the correlated subqueries
        ' reference them. As a result, each output row is one passage serial rather than one
        ' person.
        ltcouln += "GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Jet_Id, TSC_Journal.Journal_Usage, TSF_Jet.Jet_Utilisateur, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        ltcouln += vbTab + "Passage_Division_Lib, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Carte, TSF_Jet.Jet_Cj, TSF_Hote.Hote_Carte2, Journal_Mode, Hote_EleCom, "
        ltcouln += vbTab + "TSC_Journal.Journal_Num_Tarif, jr.JournalResto_Borne, "
        ltcouln += "   TSC_Journal.Journal_Num_Serie, TSC_Journal.Journal_Piece "

        ' Ordering always starts with host-type label, mode and tariff number. triRepasConso then
        ' picks the next key, and the text of its Ordre is placed right after that key.
        Dim order_str$ = "ORDER BY Hote_EleCom, Hote_Mode, TSC_Journal.Journal_Num_Tarif, "
        Select Case CType(Me.triRepasConso.DataValue, Integer)
            Case [Global].Tri.Division
                order_str = order_str + vbTab + "Passage_Division_Lib " + Me.triRepasConso.Ordre.ToString & _
                                        ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case [Global].Tri.Regime
                order_str = order_str + vbTab + "TSF_Regime.Regime_Lib " + Me.triRepasConso.Ordre.ToString & _
                                        ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Passage_Division_Lib "
            Case Else
                order_str = order_str + vbTab + "TSF_Hote.Hote_EleNom " + Me.triRepasConso.Ordre.ToString & _
                                        ", TSF_Hote.Hote_ElePre, Passage_Division_Lib "

        End Select
        ltcouln += order_str

        If Not [Global].Variables.BDD.ExecuteSelect(ltcouln, "RepasConso", DS) Then Return Nothing

        ' The second query lists tariffs under the same period, usage, act, card, filter and
        ' establishment conditions. Its usage labels come from rmUsageAb for the five listed
        ' usages.
        ltcouln = "SELECT Journal_Num_Tarif, Journal_Lib_Tarif, "
        ltcouln += " CASE Journal_Usage "
        ltcouln = ltcouln + vbTab + "WHEN " + CType([Global].Usage.Adherent, String).ToString + _
         " THEN '" + rmUsageAb.GetString((CType([Global].Usage.Adherent, String)).ToString) + "' "
        ltcouln = ltcouln + vbTab + "WHEN " + CType([Global].Usage.Famille, String).ToString + _
         " THEN '" + rmUsageAb.GetString((CType([Global].Usage.Famille, String)).ToString) + "' "
        ltcouln = ltcouln + vbTab + "WHEN " + CType([Global].Usage.Invite, String).ToString + _
         " THEN '" + rmUsageAb.GetString((CType([Global].Usage.Invite, String)).ToString) + "' "
        ltcouln = ltcouln + vbTab + "WHEN " + CType([Global].Usage.Service, String).ToString + _
         " THEN '" + rmUsageAb.GetString((CType([Global].Usage.Service, String)).ToString) + "' "
        ltcouln = ltcouln + vbTab + "WHEN " + CType([Global].Usage.Personnel, String).ToString + _
         " THEN '" + rmUsageAb.GetString((CType([Global].Usage.Personnel, String)).ToString) + "' "
        ltcouln += " END AS Journal_Usage, "
        ltcouln += " FLOAT4(Journal_Mnt_Debit)/100 AS Journal_Mnt_Debit "
        ltcouln += " FROM TSC_Journal "
        ltcouln += vbTab + "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        ltcouln += vbTab + "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        ltcouln += vbTab + "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        ltcouln += vbTab + "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        filterRepasConso.CompleteJointureHisto(ltcouln)
        ltcouln += " WHERE TSC_Journal.Journal_Passage_Ok "

        If Me.EditionUsage.Valeur.Length > 0 Then
            ltcouln += vbTab + "AND TSC_Journal.Journal_Usage IN (" & Me.EditionUsage.Valeur & ") "
        End If
        ltcouln = ltcouln & vbTab & vbTab & "AND TSC_Journal.Journal_Acte = " & CType([Global].Acte.Consommation, String).ToString & " "
        ltcouln = ltcouln & vbTab & vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeEdition.DateDebut.ToShortDateString) & " "
        ltcouln = ltcouln & vbTab & vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString) & " "
        If Not chkEditionInclureCJ.Checked Then
            ltcouln += " AND TSC_Journal.Jet_Id IS Null "
        End If
        If filterRepasConso.WhereValue.Length Then
            ltcouln += " AND (TSC_Journal.Jet_Id Is NOT Null OR (" + filterRepasConso.WhereValue + "))"
        End If
        If Me.cboEditionEtab.Value <> 0 Then
            ltcouln = ltcouln & " AND (   TSF_Hote.Etab_Id       = " & Me.cboEditionEtab.Value
            ltcouln = ltcouln & "      OR TSF_JetDistrib.Etab_Id = " & Me.cboEditionEtab.Value & ") "
        Else
            ltcouln = ltcouln & " AND (   TSF_Hote.Etab_Id       IN (" & [Global].Autorisation.GetListEtab() & ") "
            ltcouln = ltcouln & "      OR TSF_JetDistrib.Etab_Id IN (" & [Global].Autorisation.GetListEtab() & ")) "
        End If
        ' A GROUP BY with no aggregate acts as DISTINCT, so each tariff, label, usage and amount
        ' combination appears once, ordered by tariff number.
        ltcouln = ltcouln & " GROUP BY Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Debit"
        ltcouln += " ORDER BY Journal_Num_Tarif, Journal_Usage "
        ' This table is added to the same DS as "RepasConso". A failure here discards the detail
        ' table already loaded.
        If Not [Global].Variables.BDD.ExecuteSelect(ltcouln, "Tarif", DS) Then Return Nothing
        Return DS

    End Function
#End Region
#End Region

#Region "Edition Absents Repas"
    ''' <summary>
    ''' The absent-diners report comes entirely from Global.Resto.GetAbsentsRepas, fed with the
    ''' form's period, usage list, filter, sort and options. The opposition checkbox is passed
    ''' negated, the last argument is always False, and fMain.Cancel is set false first.
    ''' </summary>
    Private Function EditionAbsentsRepas() As DataSet
        fMain.Cancel = False
        Return [Global].Resto.GetAbsentsRepas(tsPeriodeEdition.DateDebut, tsPeriodeEdition.DateFin, [Global].Appli.Restaurant, Me.EditionUsage.Valeur, filterAbsentsRepas.WhereValue, CType(Me.triAbsentsRepas.DataValue, [Global].Tri), Me.triAbsentsRepas.Ordre.ToString, Not chkAbsRepasInclureOpp.Checked, chkAbsRepasExclurePltStdCafeteria.Checked, chkAbsRepasExclureForfaitModuleJourArgent.Checked, CInt(Me.cboEditionEtab.Value), False)

    End Function
#End Region

#Region "Edition Repas Reserves"

    ''' <summary>
    ''' Counts the distinct Hote_Elecom/JournalResto_Borne pairs in the first table, returning 0 for
    ''' a Nothing DataSet. Each pair is kept as "*type-borne*" in one string, and the star
    ''' delimiters stop "*A-3*" from matching inside "*A-31*". For example, rows (X,1),(X,1),(X,2)
    ''' give 2.
    ''' </summary>
    Private Function GetNbColonnesTotalRepasBorne(ByVal dsEdition As DataSet) As Integer
        Dim nbBornes As Integer = 0
        Dim listHotes As String = ""
        Dim currHote As String = ""
        If dsEdition IsNot Nothing Then
            For Each row As DataRow In dsEdition.Tables(0).Rows
                currHote = "*" & row("Hote_Elecom") & "-" & row("JournalResto_Borne") & "*"
                If Not listHotes.Contains(currHote) Then
                    listHotes += currHote
                    nbBornes += 1
                End If
            Next
        End If
        Return nbBornes
    End Function
#End Region

End Class
