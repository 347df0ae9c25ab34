' These functions build the datasets for the summary reports of the reservation form. Most of them
' assemble a SQL string from the form's shared controls: tsPeriode gives the date range, cboUsage
' the usage, and each report has its own filter and sort pair. They run it through
' Variables.BDD.ExecuteSelect into a DataSet with a named table. EditionRepasReservesNonConsommes
' instead delegates to ListeReservationEtConsommation and prunes the rows it gets back. Every
' function that returns data checks the form's TraitementAnnule flag last, so a cancelled run
' yields Nothing even after a successful load.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Edition
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif


Partial Public Class frmReserv
    Inherits FormTS


#Region " Gestion des éditions des synthèses "

#Region " Eléments poulent répondre aux devoirs "

    ''' <summary>
    ''' Lists journal entries with action 1006 whose anomaly field has bit 1024 set, joined to host,
    ''' division and regime details. Usage and host mode are turned into display labels inside the
    ''' query itself.
    ''' </summary>
    Private Function EditionRepasPrisNonReserves() As DataSet

        Dim val As Integer
        Dim filename As String
        Dim requete As String = String.Empty
        Dim ds As New DataSet
        Dim Anomalie As Long

        filename = Variables.EditionDir & "\" & CStr(243) & ".xml"
        Anomalie = 1024

        requete = "SELECT "
        requete = requete & "CASE TSC_Journal.Journal_Usage "
        ' Emits one WHEN per value of the Usage enum, so the CASE maps each stored numeric usage
        ' to its rmUsage label. A usage missing from the enum would produce NULL in Journal_Usage.
        For Each val In System.Enum.GetValues(GetType(Usage))
            requete = requete & "WHEN " & val & " THEN '" & rmUsage.GetString(val) & "' "
        Next
        requete = requete & "END AS Journal_Usage, "
        requete = requete & "TSF_Hote.Hote_EleCom, TSC_Journal.Journal_Date_Heure_Action, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_DivCod, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Carte2, TSF_Regime.Regime_Lib, "
        requete = requete & " CASE TSF_Hote.Hote_Mode "
        requete = requete & "   WHEN " & Hote_Mode.TMP_Jour & " THEN '" & rmMode.GetString(Hote_Mode.TMP_Jour) & "' "
        requete = requete & "   WHEN " & Hote_Mode.TMP_Semaine & " THEN '" & rmMode.GetString(Hote_Mode.TMP_Semaine) & "' "
        requete = requete & "   WHEN " & Hote_Mode.TMP_Mois & " THEN '" & rmMode.GetString(Hote_Mode.TMP_Mois) & "' "
        requete = requete & " END AS Hote_Mode "
        requete = requete & " FROM TSC_Journal INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        requete = requete & "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        requete = requete & "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        requete = requete & "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        requete = requete & " WHERE TSC_Journal.Journal_Anomalie > 0 "
        requete = requete & "   AND TSC_Journal.Journal_Passage_Ok "
        ' A cboUsage value of 0 means all usages, so no usage restriction is added.
        If Me.cboUsage.Value <> 0 Then
            requete = requete & " AND TSC_Journal.Journal_Usage = " & Me.cboUsage.Value & " "
        End If
        requete = requete & " AND TSC_Journal.Journal_Acte = " & CStr(1006) & " "
        ' The lower bound is inclusive and the upper bound is exclusive at DateFin plus one day.
        ' With a period of the 1st to the 10th at midnight, actions at any time on the 10th match,
        ' because the test is "< the 11th".
        requete = requete & " AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(Me.tsPeriode.DateDebut.ToString()) & " "
        requete = requete & " AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(Me.tsPeriode.DateFin.AddDays(1).ToString()) & " "
        ' Bitwise test in SQL: a row matches only when every bit of Anomalie is set.
        ' Journal_Anomalie 1030 (1024+6) AND 1024 gives 1024 and matches; 6 AND 1024 gives 0 and
        ' does not.
        requete = requete & " AND (TSC_Journal.Journal_Anomalie & " & Anomalie & " = " & Anomalie & ") "

        ' When the filter is checked, its WhereValue replaces the establishment restriction
        ' applied in the Else branch. It must therefore carry its own leading AND.
        If Me.filterRepasPrisNonReserves.Checked Then
            requete = requete & filterRepasPrisNonReserves.WhereValue
            ' The string length is used as a Boolean, so any non-empty terminal list counts as
            ' true.
            If filterRepasPrisNonReserves.WhereValueByBorneNum.Length Then
                Dim tmp() As String
                Dim msg As String
                Dim borne As String

                ' A list such as "2,5" becomes AND ( JournalResto_Borne = 2 OR JournalResto_Borne
                ' = 5). The parentheses keep the OR from escaping the other conditions.
                tmp = filterRepasPrisNonReserves.WhereValueByBorneNum.Split(",")
                msg = ""
                For Each borne In tmp
                    If msg <> "" Then
                        msg = msg & " OR "
                    End If
                    msg = msg & " JournalResto_Borne = " & borne
                Next
                requete = requete & " AND (" & msg & ")"
            End If
        Else
            ' With the filter unchecked, results are limited to the establishments returned by
            ' Autorisation.GetListEtab.
            requete = requete & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        ' Only the chosen sort column takes the Ordre direction; the following columns are
        ' ascending tie-breakers. The default case orders by date and usage ascending, then
        ' applies the direction to last and first name.
        Select Case Me.triRepasPrisNonReserves.DataValue
            Case frmReserv.Tris.Division
                requete = requete & " ORDER BY TSF_Division.Division_Divcod " & Me.triRepasPrisNonReserves.Ordre.ToString() & ", TSC_Journal.Journal_Date_Heure_Action, Journal_Usage, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case frmReserv.Tris.Carte
                requete = requete & " ORDER BY TSF_Hote.Hote_Carte " & Me.triRepasPrisNonReserves.Ordre.ToString() & ", TSC_Journal.Journal_Date_Heure_Action, Journal_Usage, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case frmReserv.Tris.DateAction
                requete = requete & " ORDER BY TSC_Journal.Journal_Date_Heure_Action " & Me.triRepasPrisNonReserves.Ordre.ToString() & ", Journal_Usage, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case frmReserv.Tris.Nom
                requete = requete & " ORDER BY TSF_Hote.Hote_EleNom " & Me.triRepasPrisNonReserves.Ordre.ToString() & ", TSF_Hote.Hote_ElePre " & Me.triRepasPrisNonReserves.Ordre.ToString() & ", TSC_Journal.Journal_Date_Heure_Action, Journal_Usage "
            Case Else
                requete = requete & " ORDER BY TSC_Journal.Journal_Date_Heure_Action, Journal_Usage, TSF_Hote.Hote_EleNom " & Me.triRepasPrisNonReserves.Ordre.ToString() & ", TSF_Hote.Hote_ElePre " & Me.triRepasPrisNonReserves.Ordre.ToString()
        End Select

        ' The result table is named "RepasPrisNonReserves". A failed query returns Nothing rather
        ' than an empty DataSet.
        If Not Variables.BDD.ExecuteSelect(requete, "RepasPrisNonReserves", ds) Then
            Return Nothing
        End If

        ' Checked after the query, so a cancellation requested during loading discards the result.
        If TraitementAnnule Then
            Return Nothing
        End If

        Return ds

    End Function

    ''' <summary>
    ''' Builds no SELECT of its own. It prepares an ORDER BY clause and a terminal bitmask clause,
    ''' hands both to ListeReservationEtConsommation, then keeps only rows with more reservations
    ''' than consumptions.
    ''' </summary>
    Private Function EditionRepasReservesNonConsommes() As DataSet
        Dim filterBorneNum As String
        Dim filter As TS_Filtrer
        Dim tri As TS_ComboTri
        Dim requete As String
        Dim ds As DataSet
        Dim i As Integer

        filterBorneNum = ""
        filter = Me.filterRepasReservesNonConsommes
        tri = Me.triRepasReservesNonConsommes
        ds = New DataSet

        requete = String.Empty

        ' Here requete holds only the ORDER BY text, using unqualified column names of the result
        ' set produced by ListeReservationEtConsommation. The DateAction sort also applies the
        ' direction to Reserve_Le.
        Select Case tri.DataValue
            Case frmReserv.Tris.Division
                requete = " ORDER BY Division_Divcod " & tri.Ordre.ToString() & ", Jour_Repas, Journal_Usage, Hote_EleNom, Hote_ElePre "
            Case frmReserv.Tris.Carte
                requete = " ORDER BY Hote_Carte " & tri.Ordre.ToString() & ", Jour_Repas, Journal_Usage, Hote_EleNom, Hote_ElePre "
            Case frmReserv.Tris.DateAction
                requete = " ORDER BY Jour_Repas " & tri.Ordre.ToString() & ", Journal_Usage, Reserve_Le " & tri.Ordre.ToString() & ", Hote_EleNom, Hote_ElePre "
            Case frmReserv.Tris.Nom
                requete = " ORDER BY Hote_EleNom " & tri.Ordre.ToString() & ", Hote_ElePre " & tri.Ordre.ToString() & ", Jour_Repas, Journal_Usage "
            Case Else
                requete = " ORDER BY Jour_Repas, Journal_Usage, Hote_EleNom " & tri.Ordre.ToString() & ", Hote_ElePre " & tri.Ordre.ToString()
        End Select

        ' AndAlso ensures the terminal list is read only when the filter is checked; an empty list
        ' adds no clause.
        If filterRepasReservesNonConsommes.Checked AndAlso filterRepasReservesNonConsommes.WhereValueByBorneNum.Length Then
            Dim tmp() As String
            Dim borne As String
            Dim msg As String

            tmp = filterRepasReservesNonConsommes.WhereValueByBorneNum.Split(",")
            msg = ""
            For Each borne In tmp
                If msg <> "" Then
                    msg = msg & " OR "
                End If
                ' Terminal n is tested as bit 2^(n-1) of Passage_Borne_Self. Terminal 3 gives
                ' "Passage_Borne_Self & 4 = 4", and terminal 1 gives "& 1 = 1". CInt fails on a
                ' non-numeric entry.
                msg = msg & " Passage_Borne_Self & " & 2 ^ (CInt(borne) - 1) & " = " & 2 ^ (CInt(borne) - 1)
            Next
            filterBorneNum = filterBorneNum & " AND (" & msg & ")"
        End If

        ' The filter's WhereValue is passed only when the filter is checked, otherwise an empty
        ' string. The sort clause and terminal clause built above go in as separate arguments.
        ds = ListeReservationEtConsommation(Me.cboUsage.Value, Me.tsPeriode.DateDebut, Me.tsPeriode.DateFin, 0, IIf(filter.Checked, filter.WhereValue, ""), requete, False, Variables.fMain.ProgressBar, filterBorneNum)

        ' Guards against a Nothing result and an empty first table before renaming the table and
        ' pruning it.
        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            ds.Tables(0).TableName = "RepasReservesNonConsommes"
            ' Iterates from the last row down so that RemoveAt does not shift the indexes of rows
            ' not yet visited.
            For i = ds.Tables(0).Rows.Count - 1 To 0 Step -1
                ' A row is dropped when reservations do not exceed consumptions. For example, 2
                ' reserved and 2 consumed is removed, while 3 reserved and 1 consumed is kept.
                If ds.Tables(0).Rows.Item(i).Item("NbReserves") <= ds.Tables(0).Rows.Item(i).Item("NbConsommes") Then
                    ds.Tables(0).Rows.RemoveAt(i)
                End If
            Next
        End If

        ' Cancellation is checked after the pruning, so a cancelled run returns Nothing even if
        ' rows were found.
        If TraitementAnnule Then
            Return Nothing
        End If

        Return ds
    End Function

    ''' <summary>
    ''' Produces no dataset; callers of this report always receive Nothing.
    ''' </summary>
    Private Function EditionConvivesDebitesPenalises() As DataSet
        Return Nothing
    End Function

    ''' <summary>
    ''' Counts valid reservation passages in the period, grouped by usage, host category and
    ''' reservation terminal. Each group carries the terminal's label.
    ''' </summary>
    Private Function EditionSyntheseParBorne() As DataSet

        Dim val As Integer

        Dim requete As String = String.Empty
        Dim filtre As TS_Filtrer
        Dim tri As TS_ComboTri
        Dim ds As New DataSet

        filtre = filterSyntheseParBorne
        tri = triSyntheseParBorne


        requete = "  SELECT "
        requete = requete & " CASE RSV_Passage.Passage_Usage "
        For Each val In System.Enum.GetValues(GetType(Usage))
            requete = requete & " WHEN " & val & " THEN '" & rmUsage.GetString(val) & "' "
        Next
        requete = requete & " END AS Journal_Usage, "
        requete = requete & " TSF_Hote.Hote_EleCom, "
        ' Only host categories 0, 1 and 2 get an rmTypeHote label; any other value yields NULL in
        ' Hote_EleComLib.
        requete = requete & " CASE TSF_Hote.Hote_EleCom "
        requete = requete & "   WHEN " & CStr(0) & " THEN '" & rmTypeHote.GetString(CStr(0)) & "' "
        requete = requete & "   WHEN " & CStr(1) & " THEN '" & rmTypeHote.GetString(CStr(1)) & "' "
        requete = requete & "   WHEN " & CStr(2) & " THEN '" & rmTypeHote.GetString(CStr(2)) & "' "
        requete = requete & " END AS Hote_EleComLib, "
        requete = requete & " RSV_Passage.Passage_Borne_Reserv AS borne_reservation, "
        ' The correlated subquery looks up the label of the terminal with the same number under
        ' Appli_Id 2. COALESCE turns a missing terminal into an empty string, so the column is
        ' never NULL.
        requete = requete & "   COALESCE((SELECT Borne_Lib FROM TSF_Borne WHERE Appli_Id = " & CStr(2)
        requete = requete & "             AND Borne_Num = RSV_Passage.Passage_Borne_Reserv), '') As Passage_Borne_Reserv_Lib,"
        requete = requete & " COUNT(*) AS Nombre_Reservations "
        requete = requete & " FROM RSV_Passage "
        requete = requete & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = RSV_Passage.Hote_Id "
        ' Restricts to passages flagged Passage_Ok and reserved for a date in the period, using
        ' the same exclusive day-after upper bound as the other reports, and to Appli_Id 1.
        requete = requete & " WHERE RSV_Passage.Passage_Ok "
        requete = requete & "   AND RSV_Passage.Passage_Reserv_Pour >= " & ToDateBDD(Me.tsPeriode.DateDebut.ToString()) & " "
        requete = requete & "   AND RSV_Passage.Passage_Reserv_Pour < " & ToDateBDD(Me.tsPeriode.DateFin.AddDays(1).ToString()) & " "
        requete = requete & "   AND RSV_Passage.Appli_Id = " & CStr(1) & " "
        If Me.cboUsage.Value <> 0 Then
            requete = requete & " AND RSV_Passage.Passage_Usage = " & Me.cboUsage.Value & " "
        End If
        ' Unchecked, the report excludes deleted, hidden and blocked hosts and limits results to
        ' authorised establishments. Checked, the filter's WhereValue is the only extra
        ' restriction.
        If Not filtre.Checked Then
            requete = requete & " AND TSF_Hote.Hote_Supprime = False "
            requete = requete & " AND TSF_Hote.Hote_Cache = False "
            requete = requete & " AND TSF_Hote.Hote_Fiche_Bloque = False "
            requete = requete & " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ")"
        Else
            requete = requete & filtre.WhereValue & " "
        End If
        ' The grouping includes the computed label alias alongside the numeric category, so each
        ' count row pairs one usage, one category and one terminal.
        requete = requete & " GROUP BY RSV_Passage.Passage_Usage, TSF_Hote.Hote_EleCom, Hote_EleComLib, RSV_Passage.Passage_Borne_Reserv "
        requete = requete & " ORDER BY RSV_Passage.Passage_Usage, TSF_Hote.Hote_EleCom "

        ' Unlike the journal-based reports, an empty result also returns Nothing, so callers
        ' cannot tell "no rows" apart from a failed query.
        If Not Variables.BDD.ExecuteSelect(requete, "SyntheseParBorne", ds) OrElse ds.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If

        If TraitementAnnule Then
            Return Nothing
        End If

        Return ds

    End Function

    ''' <summary>
    ''' Same journal query shape as EditionRepasPrisNonReserves but tests a different anomaly bit.
    ''' Its host restriction excludes deleted, hidden and blocked hosts when the filter is off, and
    ''' it has no terminal list.
    ''' </summary>
    Private Function EditionDebitsRepasReservesNonConsommes() As DataSet

        Dim val As Integer
        Dim requete As String = String.Empty
        Dim ds As New DataSet
        Dim Anomalie As Long

        ' 2 ^ 24 is computed as a Double (16777216) and stored in the Long used for the bitwise
        ' test below.
        Anomalie = 2 ^ 24

        requete = "SELECT "
        requete = requete & "CASE TSC_Journal.Journal_Usage "
        For Each val In System.Enum.GetValues(GetType(Usage))
            requete = requete & "WHEN " & val & " THEN '" & rmUsage.GetString(val) & "' "
        Next
        requete = requete & "END AS Journal_Usage, "
        requete = requete & "TSF_Hote.Hote_EleCom, TSC_Journal.Journal_Date_Heure_Action, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_DivCod, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Carte2, TSF_Regime.Regime_Lib, "
        requete = requete & " CASE TSF_Hote.Hote_Mode "
        requete = requete & "   WHEN " & Hote_Mode.TMP_Jour & " THEN '" & rmMode.GetString(Hote_Mode.TMP_Jour) & "' "
        requete = requete & "   WHEN " & Hote_Mode.TMP_Semaine & " THEN '" & rmMode.GetString(Hote_Mode.TMP_Semaine) & "' "
        requete = requete & "   WHEN " & Hote_Mode.TMP_Mois & " THEN '" & rmMode.GetString(Hote_Mode.TMP_Mois) & "' "
        requete = requete & " END AS Hote_Mode "
        requete = requete & " FROM TSC_Journal INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        requete = requete & "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        requete = requete & "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        requete = requete & "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        requete = requete & " WHERE TSC_Journal.Journal_Anomalie > 0 "
        requete = requete & "   AND TSC_Journal.Journal_Passage_Ok "
        If Me.cboUsage.Value <> 0 Then
            requete = requete & " AND TSC_Journal.Journal_Usage = " & Me.cboUsage.Value & " "
        End If
        requete = requete & " AND TSC_Journal.Journal_Acte = " & CStr(1006) & " "
        requete = requete & " AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(Me.tsPeriode.DateDebut.ToString()) & " "
        requete = requete & " AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(Me.tsPeriode.DateFin.AddDays(1).ToString()) & " "
        requete = requete & " AND (TSC_Journal.Journal_Anomalie & " & Anomalie & " = " & Anomalie & ") "

        ' With the filter unchecked, hosts must be active, visible, unblocked and in an authorised
        ' establishment. When checked, the filter's WhereValue alone is appended.
        If Not Me.filterDebitsRepasReservesNonConsommes.Checked Then
            requete = requete & "AND TSF_Hote.Hote_Supprime = False "
            requete = requete & "AND TSF_Hote.Hote_Cache = False "
            requete = requete & "AND TSF_Hote.Hote_Fiche_Bloque = False "
            requete = requete & "AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            requete = requete & filterDebitsRepasReservesNonConsommes.WhereValue & " "
        End If

        ' Sort rules mirror EditionRepasPrisNonReserves: the chosen column takes the direction,
        ' and the rest break ties ascending.
        Select Case Me.triDebitsRepasReservesNonConsommes.DataValue
            Case frmReserv.Tris.Division
                requete = requete & " ORDER BY TSF_Division.Division_Divcod " & Me.triDebitsRepasReservesNonConsommes.Ordre.ToString() & ", TSC_Journal.Journal_Date_Heure_Action, Journal_Usage, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case frmReserv.Tris.Carte
                requete = requete & " ORDER BY TSF_Hote.Hote_Carte " & Me.triDebitsRepasReservesNonConsommes.Ordre.ToString() & ", TSC_Journal.Journal_Date_Heure_Action, Journal_Usage, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case frmReserv.Tris.DateAction
                requete = requete & " ORDER BY TSC_Journal.Journal_Date_Heure_Action " & Me.triDebitsRepasReservesNonConsommes.Ordre.ToString() & ", Journal_Usage, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case frmReserv.Tris.Nom
                requete = requete & " ORDER BY TSF_Hote.Hote_EleNom " & Me.triDebitsRepasReservesNonConsommes.Ordre.ToString() & ", TSF_Hote.Hote_ElePre " & Me.triDebitsRepasReservesNonConsommes.Ordre.ToString() & ", TSC_Journal.Journal_Date_Heure_Action, Journal_Usage "
            Case Else
                requete = requete & " ORDER BY TSC_Journal.Journal_Date_Heure_Action, Journal_Usage, TSF_Hote.Hote_EleNom " & Me.triDebitsRepasReservesNonConsommes.Ordre.ToString() & ", TSF_Hote.Hote_ElePre " & Me.triDebitsRepasReservesNonConsommes.Ordre.ToString()
        End Select

        ' The table is given the same name, "RepasPrisNonReserves", as the first report's table.
        If Not Variables.BDD.ExecuteSelect(requete, "RepasPrisNonReserves", ds) Then
            Return Nothing
        End If

        If TraitementAnnule Then
            Return Nothing
        End If

        Return ds
    End Function

#End Region

#End Region


End Class
