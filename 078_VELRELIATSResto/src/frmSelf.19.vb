' Builds the rows of an absence or presence report for the restaurant, from passage records in
' TSC_Journal over the period in tsPeriodeAbsence, and adds them to the caller's dtAbsence table.
' AbsenceConsecutif, AbsenceNonConsecutif and Presence each load the hosts that pass the same
' filters (not deleted, division rule, absence filter or authorised establishments), walk them
' while moving grdAbsence.ProgressBar, and stop as soon as TraitementAnnule becomes True. Every
' result row goes through InsertAbsence, which merges rows for the same host and period by adding
' up their day counts. GetNbJoursVacances and GetNbJoursRepas supply holiday and meal-day counts
' to the two absence modes.
Option Explicit On 

Imports System.Data.OleDb
Imports VELRELIA.Forms
Imports VELRELIA.Equipement
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Edition
Imports VELRELIA.Config

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    '******************************************************************************************
    ' ABSENCE SELF
    '******************************************************************************************

    '******************************************************************************************
    'AbsenceConsecutif
    '******************************************************************************************

    Private Sub AbsenceConsecutif(ByRef dtAbsence As DataTable)
        ' Running percentage of hosts processed; each host adds 100 / host count, so it reaches
        ' 100 after the last host.
        Dim iSurTotal As Decimal

        Dim dsHote As New DataSet
        Dim drHote As DataRow

        Dim strSQL As String

        ' Host list for the consecutive-gap mode: one row per host with the descriptive columns
        ' that InsertAbsence copies into the report.
        strSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        strSQL &= "	TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte "
        strSQL &= "FROM TSF_Hote "
        strSQL &= "	LEFT JOIN TSF_GroupeHote ON TSF_Hote.Hote_Id = TSF_GroupeHote.Hote_Id "
        strSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
        ' Unless the bVisuDivisionSortante setting is on, hosts of an outgoing division are
        ' dropped; the IS Null branch keeps hosts with no division, whose Division_Sortante is
        ' null after the LEFT JOIN.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= "	AND (TSF_Division.Division_Sortante = False "
            strSQL &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        ' A non-empty absence filter is appended right after the previous condition, so its text
        ' has to supply its own leading AND; without a filter, only the establishments returned by
        ' Autorisation.GetListEtab are kept.
        If filtreAbsence.WhereValue.Length <> 0 Then
            strSQL &= filtreAbsence.WhereValue
        Else
            strSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        strSQL &= " ORDER BY Hote_EleNom, Hote_ElePre "

        If Bdd.ExecuteSelect(strSQL, "Hote", dsHote, False) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        ' Cancel is checked after each database step. Rows already added to dtAbsence stay there
        ' when the method leaves early.
        If TraitementAnnule = True Then Exit Sub

        grdAbsence.ProgressBar.Visible = True

        For Each drHote In dsHote.Tables("Hote").Rows
            Dim dtePrecPassage As Date
            Dim drPassage As DataRow
            Dim nbJourVacance As Integer

            Dim dsPassage As New DataSet

            ' One row per distinct calendar day on which this host has a successful restaurant
            ' passage inside the period, sorted by DateTri, the real date. Sorting on DateTri
            ' rather than on the DD/MM/YY text keeps the days in date order.
            strSQL = "SELECT DISTINCT TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Journal_Date_Heure_Action, "
            strSQL &= " TSC_Journal.Journal_Date_Heure_Action::date AS DateTri "
            strSQL &= "FROM TSC_Journal "
            strSQL &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            strSQL &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            strSQL &= "WHERE TSC_Journal.Journal_Passage_Ok "
            strSQL &= "	AND TSF_Hote.Hote_Id = " & drHote.Item("Hote_Id") & " "
            strSQL &= "	AND TSC_Journal.Journal_Acte = " & CInt(JournalActeEnum.Resto_Passage) & " "
            strSQL &= "	AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsPeriodeAbsence.DateDebut.ToShortDateString) & " "
            strSQL &= "	AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsPeriodeAbsence.DateFin.AddDays(1).ToShortDateString) & " "
            strSQL &= "ORDER BY DateTri "

            If Bdd.ExecuteSelect(strSQL, "Passage", dsPassage) = False Then
                MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            If TraitementAnnule = True Then Exit Sub

            ' Starting the previous passage on the day before the period lets a gap at the very
            ' start of the period be found the same way as a gap between two passages.
            dtePrecPassage = tsPeriodeAbsence.DateDebut.AddDays(-1)

            For Each drPassage In dsPassage.Tables("Passage").Rows
                ' Holiday entries counted between the previous passage and this one lengthen the
                ' gap that is tolerated before it counts as an absence.
                nbJourVacance = GetNbJoursVacances(dtePrecPassage, CDate(drPassage.Item("Journal_Date_Heure_Action")))

                ' With a threshold of 3, no holidays and a period starting on day 1, a first
                ' passage on day 6 gives day 0 + 3 = day 3 < day 6, so days 1 to 5 are recorded. A
                ' first passage on day 3 gives day 3 < day 3, which is false, so nothing is
                ' recorded.
                If dtePrecPassage.AddDays(cptJourAbsenceConsecutif.Value + nbJourVacance) < CDate(drPassage.Item("Journal_Date_Heure_Action")) Then
                    InsertAbsence(drHote, dtAbsence, dtePrecPassage.AddDays(1), CDate(drPassage.Item("Journal_Date_Heure_Action")).AddDays(-1))
                End If

                ' CDate reads back the DD/MM/YY text produced by the query; that value becomes the
                ' start of the next gap.
                dtePrecPassage = CDate(drPassage.Item("Journal_Date_Heure_Action"))

                If TraitementAnnule = True Then Exit Sub
            Next

            ' Closes the last gap, from the last passage (or the day before the period if there
            ' was none) to the period end.
            nbJourVacance = GetNbJoursVacances(dtePrecPassage, tsPeriodeAbsence.DateFin)

            If TraitementAnnule = True Then Exit Sub

            ' With the last passage on day 20, a threshold of 3 and DateFin on day 31: day 23 <
            ' day 31, so days 21 to 31 are recorded, which is 11 days. A host with no passage at
            ' all gets the whole period.
            If dtePrecPassage.AddDays(cptJourAbsenceConsecutif.Value + nbJourVacance) < tsPeriodeAbsence.DateFin Then
                InsertAbsence(drHote, dtAbsence, dtePrecPassage.AddDays(1), tsPeriodeAbsence.DateFin)
            End If

            If TraitementAnnule = True Then Exit Sub

            ' With 4 hosts the bar reads 25.0%, 50.0%, 75.0% and then 100.0%. The loop body only
            ' runs when there are rows, so the division is never by zero.
            iSurTotal += 100 / dsHote.Tables("Hote").Rows.Count
            grdAbsence.ProgressBar.Position = System.Convert.ToInt32(iSurTotal)
            grdAbsence.ProgressBar.LabelMessage = iSurTotal.ToString("0.0") + "%"
        Next

        grdAbsence.ProgressBar.Visible = False
    End Sub

    '******************************************************************************************
    'AbsenceNonConsecutif
    '******************************************************************************************

    Private Sub AbsenceNonConsecutif(ByRef dtAbsence As DataTable)
        Dim iSurTotal As Decimal

        Dim dsHote As New DataSet
        Dim drHote As DataRow

        Dim strSQL As String

        ' One row per host and per Semaine value in HotePlageHoraireUsage. Each weekday column is
        ' True when at least one usage row of that host and week has that day set, so a host can
        ' come back several times, once per week value.
        strSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte, "
        strSQL &= "	HotePlageHoraireUsage.Semaine, "
        strSQL &= "	(SUM(CASE HotePlageHoraireUsage.Lundi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Lundi, "
        strSQL &= "	(SUM(CASE HotePlageHoraireUsage.Mardi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Mardi, "
        strSQL &= "	(SUM(CASE HotePlageHoraireUsage.Mercredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Mercredi, "
        strSQL &= "	(SUM(CASE HotePlageHoraireUsage.Jeudi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Jeudi, "
        strSQL &= "	(SUM(CASE HotePlageHoraireUsage.Vendredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Vendredi, "
        strSQL &= "	(SUM(CASE HotePlageHoraireUsage.Samedi   WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Samedi, "
        strSQL &= "	(SUM(CASE HotePlageHoraireUsage.Dimanche WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Dimanche "
        strSQL &= "FROM TSF_Hote "
        strSQL &= "LEFT JOIN TSF_GroupeHote ON TSF_Hote.Hote_Id = TSF_GroupeHote.Hote_Id "
        strSQL &= "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL &= "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= "INNER JOIN HotePlageHoraireUsage ON TSF_Hote.Hote_Id = HotePlageHoraireUsage.Hote_Id "
        strSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
        ' Same outgoing-division rule as the other modes, written with an explicit IS NOT Null
        ' test on the division.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= "AND ((TSF_Hote.Division_Id IS NOT Null "
            strSQL &= "AND TSF_Division.Division_Sortante = False) "
            strSQL &= "OR TSF_Hote.Division_Id IS Null) "
        End If
        ' As in the other modes, the absence filter must bring its own leading AND; without it the
        ' authorised establishments apply.
        If filtreAbsence.WhereValue.Length <> 0 Then
            strSQL &= filtreAbsence.WhereValue
        Else
            strSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        strSQL &= " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte, HotePlageHoraireUsage.Semaine "
        strSQL &= " ORDER BY Hote_EleNom, Hote_ElePre "

        If Bdd.ExecuteSelect(strSQL, "Hote", dsHote, False) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        If TraitementAnnule = True Then Exit Sub

        grdAbsence.ProgressBar.Visible = True

        ' Calendar of the period, one row per day: the date as dd/MM/yy text, the DayOfWeek and
        ' the week value from Resto.GetSemaine. DataTable.Select below filters on these three
        ' columns.
        Dim dtJours As New DataTable("Jours")
        dtJours.Columns.Add("Date")
        dtJours.Columns.Add("Jour")
        dtJours.Columns.Add("Semaine")

        Dim dteDate As Date
        Dim drDate As DataRow

        dteDate = tsPeriodeAbsence.DateDebut
        ' The loop includes DateFin, so a period of day 1 to day 7 gives 7 rows.
        Do Until dteDate > tsPeriodeAbsence.DateFin
            drDate = dtJours.NewRow
            drDate("Date") = dteDate.ToString("dd/MM/yy")
            drDate("Jour") = dteDate.DayOfWeek
            drDate("Semaine") = Resto.GetSemaine(dteDate)
            dtJours.Rows.Add(drDate)
            dteDate = dteDate.AddDays(1)
        Loop

        Dim strJoursVacances As String
        ' Holiday dates are fetched once for the whole period and reused as a Date NOT IN list for
        ' every host.
        strJoursVacances = Data.GetJoursVacances(tsPeriodeAbsence.DateDebut, tsPeriodeAbsence.DateFin)

        If TraitementAnnule = True Then Exit Sub

        For Each drHote In dsHote.Tables("Hote").Rows
            Dim strProjets As String

            strProjets = ""

            ' A host is examined only when Data.HotePresence returns True. strProjets starts
            ' empty, and when it holds text after the call it restricts the expected days to Date
            ' IN that list.
            If Data.HotePresence(drHote.Item("Hote_Id"), tsPeriodeAbsence.DateDebut, tsPeriodeAbsence.DateFin, strProjets) = True Then
                Dim strJourSemainier As String
                Dim strJourRepasCalc As String

                strJourSemainier = ""

                ' Turns the weekday flags into a filter on Jour, compared with DayOfWeek names.
                ' For example, Monday and Thursday set gives "Jour = 'Monday' OR Jour =
                ' 'Thursday'".
                If CBool(drHote.Item("Lundi")) = True Then
                    strJourSemainier = "Jour = '" & DayOfWeek.Monday.ToString & "' "
                End If

                If CBool(drHote.Item("Mardi")) = True Then
                    If strJourSemainier <> "" Then
                        strJourSemainier &= "OR "
                    End If
                    strJourSemainier &= "Jour = '" & DayOfWeek.Tuesday.ToString & "' "
                End If

                If CBool(drHote.Item("Mercredi")) = True Then
                    If strJourSemainier <> "" Then
                        strJourSemainier &= "OR "
                    End If
                    strJourSemainier &= "Jour = '" & DayOfWeek.Wednesday.ToString & "' "
                End If

                If CBool(drHote.Item("Jeudi")) = True Then
                    If strJourSemainier <> "" Then
                        strJourSemainier &= "OR "
                    End If
                    strJourSemainier &= "Jour = '" & DayOfWeek.Thursday.ToString & "' "
                End If

                If CBool(drHote.Item("Vendredi")) = True Then
                    If strJourSemainier <> "" Then
                        strJourSemainier &= "OR "
                    End If
                    strJourSemainier &= "Jour = '" & DayOfWeek.Friday.ToString & "' "
                End If

                If CBool(drHote.Item("Samedi")) = True Then
                    If strJourSemainier <> "" Then
                        strJourSemainier &= "OR "
                    End If
                    strJourSemainier &= "Jour = '" & DayOfWeek.Saturday.ToString & "' "
                End If

                If CBool(drHote.Item("Dimanche")) = True Then
                    If strJourSemainier <> "" Then
                        strJourSemainier &= "OR "
                    End If
                    strJourSemainier &= "Jour = '" & DayOfWeek.Sunday.ToString & "' "
                End If

                strJourRepasCalc = ""

                ' Each condition is joined with AND only when one is already present, so any mix
                ' of holidays, weekdays and projects still gives a valid expression.
                If strJoursVacances <> "" Then
                    strJourRepasCalc = " Date NOT IN (" & strJoursVacances & ") "
                End If

                If strJourSemainier <> "" Then
                    If strJourRepasCalc.Length > 0 Then
                        strJourRepasCalc &= " AND "
                    End If
                    ' The weekday list is bound to this row's Semaine. With Lundi set and Semaine
                    ' 1, only Mondays whose week value is 1 are expected.
                    strJourRepasCalc &= " ( (" & strJourSemainier & ") AND Semaine = " & drHote.Item("Semaine") & " ) "
                End If

                If strProjets <> "" Then
                    If strJourRepasCalc.Length > 0 Then
                        strJourRepasCalc &= " AND "
                    End If
                    strJourRepasCalc &= " Date IN (" & strProjets & ") "
                End If

                ' No holidays, no weekday flags and no project dates give an empty filter, and the
                ' host is skipped without any row.
                If strJourRepasCalc <> "" Then
                    Dim drJour As DataRow
                    Dim drJours() As DataRow

                    Dim strJours As String
                    Dim intNbRepas As Integer
                    Dim intNbJoursRepasCalc As Integer
                    Dim intNbJoursRepasAbs As Integer

                    strJours = ""

                    ' The rows returned are the days on which a meal was expected. Their dd/MM/yy
                    ' dates are quoted and joined with commas for the IN list in GetNbJoursRepas.
                    drJours = dtJours.Select(strJourRepasCalc)

                    For Each drJour In drJours
                        If strJours <> "" Then
                            strJours &= ","
                        End If
                        strJours &= "'" & drJour.Item("Date") & "'"
                    Next

                    If strJours <> "" Then
                        intNbRepas = GetNbJoursRepas(CInt(drHote.Item("Hote_Id")), strJours)
                        intNbJoursRepasCalc = drJours.Length
                        ' Expected days minus days with at least one passage. For example, 10
                        ' expected days with passages on 7 of them gives 3 absent days.
                        intNbJoursRepasAbs = intNbJoursRepasCalc - intNbRepas

                        ' Any count at or above the threshold is recorded over the whole period.
                        ' Several Semaine rows of one host hit the same period, so InsertAbsence
                        ' adds their counts into a single row.
                        If intNbJoursRepasAbs >= cptJourAbsenceNonConsecutif.Value Then
                            InsertAbsence(drHote, dtAbsence, tsPeriodeAbsence.DateDebut, tsPeriodeAbsence.DateFin, intNbJoursRepasAbs)
                        End If

                        If TraitementAnnule = True Then Exit Sub
                    End If
                End If
            End If

            If TraitementAnnule = True Then Exit Sub

            iSurTotal += 100 / dsHote.Tables("Hote").Rows.Count
            grdAbsence.ProgressBar.Position = System.Convert.ToInt32(iSurTotal)
            grdAbsence.ProgressBar.LabelMessage = iSurTotal.ToString("0.0") + "%"
        Next

        grdAbsence.ProgressBar.Visible = False
    End Sub

    '******************************************************************************************
    'Presence
    '******************************************************************************************

    Private Sub Presence(ByRef dtAbsence As DataTable)
        Dim iSurTotal As Decimal

        Dim dsHote As New DataSet
        Dim drHote As DataRow

        Dim strSQL As String

        ' Presence mode: the INNER JOIN on the journal keeps only hosts with at least one
        ' successful restaurant passage in the period. Passages are counted by distinct
        ' Journal_Num_Serie, not by day.
        strSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte, "
        strSQL &= " COUNT (DISTINCT TSC_Journal.Journal_Num_Serie) AS NbPassage "
        strSQL &= "FROM TSF_Hote "
        strSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= "	INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        strSQL &= "WHERE TSC_Journal.Journal_Passage_Ok "
        strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsPeriodeAbsence.DateDebut.ToShortDateString) & " "
        strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsPeriodeAbsence.DateFin.AddDays(1).ToShortDateString) & " "
        strSQL &= "	AND TSC_Journal.Journal_Acte = " & CInt(JournalActeEnum.Resto_Passage) & " "
        strSQL &= "	AND TSF_Hote.Hote_Supprime = False "
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= "	AND (TSF_Division.Division_Sortante = False "
            strSQL &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        If filtreAbsence.WhereValue.Length <> 0 Then
            strSQL &= filtreAbsence.WhereValue
        Else
            strSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        strSQL &= "GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte "
        ' The threshold is applied in SQL, so every row returned is reported. For example, with
        ' cptJourPresence at 5, a host with 4 passages never reaches the loop.
        strSQL &= "HAVING COUNT (DISTINCT TSC_Journal.Journal_Num_Serie) >= " & cptJourPresence.Value & " "
        strSQL &= " ORDER BY Hote_EleNom, Hote_ElePre "

        If Bdd.ExecuteSelect(strSQL, "Hote", dsHote, False) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        If TraitementAnnule = True Then Exit Sub

        grdAbsence.ProgressBar.Visible = True

        For Each drHote In dsHote.Tables("Hote").Rows
            ' The passage count is stored in Nb_Jours for the whole period.
            InsertAbsence(drHote, dtAbsence, tsPeriodeAbsence.DateDebut, tsPeriodeAbsence.DateFin, CInt(drHote.Item("NbPassage")))

            If TraitementAnnule = True Then Exit Sub

            iSurTotal += 100 / dsHote.Tables("Hote").Rows.Count
            grdAbsence.ProgressBar.Position = System.Convert.ToInt32(iSurTotal)
            grdAbsence.ProgressBar.LabelMessage = iSurTotal.ToString("0.0") + "%"
        Next

        grdAbsence.ProgressBar.Visible = False
    End Sub

    '******************************************************************************************
    'GetNbJoursRepas
    '******************************************************************************************

    Private Function GetNbJoursRepas(ByVal Hote_Id As Integer, ByVal Jours As String) As Integer
        Dim strSQL As String
        Dim dsNbPassage As New DataSet
        Dim intNbPassage As Integer

        ' Counts the distinct days, as DD/MM/YY text, on which the host has a successful
        ' restaurant passage among the listed days.
        strSQL = "SELECT COUNT(DISTINCT TO_CHAR(Journal_Date_Heure_Action, 'DD/MM/YY')) As NbPassage "
        strSQL &= "FROM TSC_Journal "
        strSQL &= "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        strSQL &= "WHERE TSC_Journal.Journal_Passage_Ok "
        strSQL &= "AND TSC_Journal.Hote_Id = " & Hote_Id & " "
        strSQL &= "AND TSC_Journal.Journal_Acte = " & CInt(JournalActeEnum.Resto_Passage) & " "
        ' Jours must be quoted dates in the same two-digit day/month/year layout that TO_CHAR
        ' produces here, otherwise no day matches and the count is 0.
        strSQL &= "AND TO_CHAR(Journal_Date_Heure_Action, 'DD/MM/YY') IN (" & Jours & ") "

        If Bdd.ExecuteSelect(strSQL, "NbPassage", dsNbPassage) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ' Returning 0 on a query error makes the caller treat every expected day as absent.
            Return 0
        Else
            ' COUNT always returns one row, so Rows(0) is present whenever the query succeeds.
            intNbPassage = CInt(dsNbPassage.Tables(0).Rows(0).Item("NbPassage"))
            Return intNbPassage
        End If
    End Function

    '******************************************************************************************
    'GetNbJoursVacances
    '******************************************************************************************

    Private Function GetNbJoursVacances(ByVal DateDebut As Date, ByVal DateFin As Date) As Integer
        Dim dsVacances As New DataSet
        Dim strSQL As String

        ' Counts TSF_Vacances rows whose Vacances_Debut falls from DateDebut through DateFin, both
        ' included. The end bound is DateFin plus one day with a strict less-than.
        strSQL = "SELECT COUNT(*) AS NbJour "
        strSQL &= "FROM TSF_Vacances "
        strSQL &= "WHERE Vacances_Debut >= " & Convert.ToDateBDD(DateDebut.ToShortDateString()) & " "
        strSQL &= "AND Vacances_Debut < " & Convert.ToDateBDD(DateFin.AddDays(1).ToShortDateString()) & " "

        ' On a query error no Return runs, so the function gives the Integer default, 0.
        If Bdd.ExecuteSelect(strSQL, "Liste", dsVacances) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            ' A null count is turned into zero by Convert.SiDbNull.
            Return Convert.SiDbNull(dsVacances.Tables("Liste").Rows(0).Item("NbJour"), Convert.RetourDbNull.ZeroNombre)
        End If
    End Function

    '******************************************************************************************
    'InsertAbsence
    '******************************************************************************************

    Private Sub InsertAbsence(ByVal drHote As DataRow, ByRef dtAbsence As DataTable, ByVal DateDebut As Date, ByVal DateFin As Date)
        Dim iNbJour As Integer
        ' Counts the days from the day before DateDebut up to DateFin, which gives an inclusive
        ' count. Building new Date values drops any time of day. For example, day 21 to day 31
        ' gives 11.
        iNbJour = CInt(DateDiff(DateInterval.Day, New Date(DateDebut.AddDays(-1).Year, DateDebut.AddDays(-1).Month, DateDebut.AddDays(-1).Day), New Date(DateFin.Year, DateFin.Month, DateFin.Day)))

        InsertAbsence(drHote, dtAbsence, DateDebut, DateFin, iNbJour)
    End Sub

    '******************************************************************************************
    'InsertAbsence
    '******************************************************************************************

    Private Sub InsertAbsence(ByVal drHote As DataRow, ByRef dtAbsence As DataTable, ByVal DateDebut As Date, ByVal DateFin As Date, ByVal NbJours As Integer)
        Dim drLigneCurr As DataRow

        For Each drLigneCurr In dtAbsence.Rows
            ' A row matches when all host columns and both period strings are equal.
            ' Division_Divcod goes through SiDbNull because the LEFT JOIN can leave it null, and
            ' null is treated like an empty string.
            If drLigneCurr.Item("Hote_Id") = drHote.Item("Hote_Id") _
                        AndAlso drLigneCurr.Item("Hote_EleNom") = drHote.Item("Hote_EleNom") _
                        AndAlso drLigneCurr.Item("Hote_ElePre") = drHote.Item("Hote_ElePre") _
                        AndAlso Convert.SiDbNull(drLigneCurr.Item("Division_Divcod"), Convert.RetourDbNull.ChaineVide) = Convert.SiDbNull(drHote.Item("Division_Divcod"), Convert.RetourDbNull.ChaineVide) _
                        AndAlso drLigneCurr.Item("Regime_Lib") = drHote.Item("Regime_Lib") _
                        AndAlso drLigneCurr.Item("Hote_Mode") = drHote.Item("Hote_Mode") _
                        AndAlso drLigneCurr.Item("Hote_Carte") = drHote.Item("Hote_Carte") _
                        AndAlso drLigneCurr.Item("Date_Debut") = DateDebut.ToShortDateString _
                        AndAlso drLigneCurr.Item("Date_Fin") = DateFin.ToShortDateString Then
                ' Only the first matching row is updated; its count grows by NbJours and no new
                ' row is created.
                drLigneCurr.Item("Nb_Jours") += NbJours
                Exit Sub
            End If
        Next

        Dim drLigneNew As DataRow
        ' dtAbsence must already have every column written below; NewRow takes them from the
        ' caller's table.
        drLigneNew = dtAbsence.NewRow
        drLigneNew.Item("Hote_Id") = drHote.Item("Hote_Id")
        drLigneNew.Item("Hote_EleNom") = drHote.Item("Hote_EleNom")
        drLigneNew.Item("Hote_ElePre") = drHote.Item("Hote_ElePre")
        drLigneNew.Item("Division_Divcod") = drHote.Item("Division_Divcod")
        drLigneNew.Item("Regime_Lib") = drHote.Item("Regime_Lib")
        drLigneNew.Item("Hote_Mode") = drHote.Item("Hote_Mode")
        drLigneNew.Item("Hote_Carte") = drHote.Item("Hote_Carte")
        ' The dates are stored as short-date text, which is the form the comparison above expects.
        drLigneNew.Item("Date_Debut") = DateDebut.ToShortDateString
        drLigneNew.Item("Date_Fin") = DateFin.ToShortDateString
        drLigneNew.Item("Nb_Jours") = NbJours
        dtAbsence.Rows.Add(drLigneNew)
    End Sub
End Class
