' Builds the data behind the form's reservation reports and its grid of current reservations. Each
' Edition function builds a SQL query by string concatenation and turns numeric codes into labels
' inside CASE expressions, using the form's resource managers. It runs the query through
' Variables.BDD.ExecuteSelect and returns a DataSet, or Nothing when the query fails, finds no
' rows or TraitementAnnule is set. EditionRecapitulatif also pads its result so that each of 28
' days from a Monday has rows. ChargeTabPageEnCours initialises cboEtabEnCours, whose value
' ReservationEnCours reads to compute totals per forecast day and usage, which it binds to
' grdReservationEnCours.
#Region " Imports "

Imports System.Resources
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif

#End Region

Partial Public Class frmReserv
    Inherits VELRELIA.Forms.FormTS

#Region " Déclarations des variables "

#End Region

    ''' <summary>
    ''' Counts reservations per day, host type and usage from tsPeriode.DateDebut up to the Sunday
    ''' computed below. Days with no row at all are then filled with zero-count rows, one per usage
    ''' and host type pair found in the range.
    ''' </summary>
    Private Function EditionRecapitulatif() As DataSet

        Dim strSQL As String = String.Empty
        Dim data As DataSet
        Dim data2 As DataSet
        Dim triTentativesReservations As TS_ComboTri = Nothing
        Dim i As Integer
        Dim semaine As Integer
        Dim jour As Date
        Dim dateDebut As Date
        Dim dateFin As Date
        Dim drsList As DataRow()


        ' Récupération des réservation pour un nombre de semaines défini, typesHote et usages
        ' ===================================================================================
        data = New DataSet()

        ' dateDebut starts as the current moment; it is moved back to a Monday further down before
        ' the padding loop.
        dateDebut = Date.Now
        dateFin = dateDebut.AddDays(28)
        ' Moves the end date back to the Sunday before Now + 28 days. If Now+28 is a Wednesday
        ' (DayOfWeek 3), 3 days are subtracted. If it is already a Sunday, 7 days are subtracted,
        ' so the end is always strictly earlier than Now+28.
        dateFin = dateFin.AddDays(-CInt(IIf(dateFin.DayOfWeek = DayOfWeek.Sunday, 7, dateFin.DayOfWeek)))

        ' Requête
        ' -------
        strSQL = "SELECT Count(Jour) As NbReserv, Semaine , Jour, Hote_Elecom, "

        ' ---> Affichage du Type d'hôte
        strSQL = strSQL & "CASE Hote_EleCom "
        ' Only host type codes 0, 1 and 2 get a label; any other code falls through the CASE
        ' without ELSE and yields NULL.
        strSQL = strSQL & "   WHEN " & 0 & " THEN '" & rmTypeHote.GetString(0) & "' "
        strSQL = strSQL & "   WHEN " & 1 & " THEN '" & rmTypeHote.GetString(1) & "' "
        strSQL = strSQL & "   WHEN " & 2 & " THEN '" & rmTypeHote.GetString(2) & "' "
        strSQL = strSQL & "END AS Hote_EleComLib, "

        ' ---> Affichage de L'usage
        strSQL = strSQL & "CASE Usage "
        ' Emits one WHEN per member of the Usage enumeration, so a new member gets a label from
        ' rmUsage without changing this query.
        For Each i In [Enum].GetValues(GetType(VELRELIA.Global.Usage))
            strSQL = strSQL & "WHEN " & i & " THEN '" & rmUsage.GetString(i) & "' "
        Next
        strSQL = strSQL & "END As Usage"

        strSQL = strSQL & " FROM "

        ' 'IW' gives the ISO week number, cast with PostgreSQL syntax to a small integer; Date()
        ' strips the time so rows group per calendar day.
        strSQL = strSQL & " (SELECT (To_Char(Passage_Reserv_Pour, 'IW'))::int2 As Semaine, Passage_Usage As Usage,"
        strSQL = strSQL & "       Date(Passage_Reserv_Pour) As Jour, Hote_Elecom"
        strSQL = strSQL & "   FROM RSV_Passage"
        strSQL = strSQL & "       LEFT JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id"
        ' The lower bound is the period picker's start, not dateDebut, while the upper bound is
        ' the computed Sunday; ToShortDateString drops the time part of both.
        strSQL = strSQL & "   WHERE Passage_Reserv_Pour >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToShortDateString())
        strSQL = strSQL & "  AND Passage_Reserv_Pour <= " & VELRELIA.Conversion.Convert.ToDateBDD(dateFin.ToShortDateString())

        strSQL = strSQL & " ) As MaTable"

        ' One row per week, day, host type and usage, with NbReserv holding the number of
        ' passages.
        strSQL = strSQL & " GROUP BY Semaine, Jour, Hote_Elecom, Usage"

        strSQL = strSQL & " ORDER BY Usage, Hote_EleCom "

        ' Exécution
        ' ---------
        If Not Variables.BDD.ExecuteSelect(strSQL, "Recapitulatif", data) Then Return Nothing
        ' An empty range returns Nothing, so callers never see a DataSet with no reservations.
        If data.Tables(0).Rows.Count = 0 Then Return Nothing

        ' Récupération des typehote et usage existant dans la table de réservation
        ' ========================================================================
        data2 = New DataSet()

        ' Requête
        ' -------
        strSQL = " SELECT Passage_Usage As Usage, Hote_Elecom"
        ' Same range as the first query; it gives the list of usage and host type pairs used as a
        ' template for days with no reservation.
        strSQL = strSQL & "   FROM RSV_Passage"
        strSQL = strSQL & "       LEFT JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id"
        strSQL = strSQL & "   WHERE Passage_Reserv_Pour >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToShortDateString())
        strSQL = strSQL & "  AND Passage_Reserv_Pour <= " & VELRELIA.Conversion.Convert.ToDateBDD(dateFin.ToShortDateString())
        strSQL = strSQL & " GROUP BY Passage_Usage, Hote_Elecom"

        ' Exécution
        ' ---------
        If Not Variables.BDD.ExecuteSelect(strSQL, "Usage", data2) Then Return Nothing
        If data2.Tables(0).Rows.Count = 0 Then Return Nothing
        ' Cancellation is checked only after both queries, before the padding work.
        If TraitementAnnule Then Return Nothing

        ' Remplir le dataset
        ' ===================
        ' Les lundis, mardis etc n'apparaissent pas dans le data.
        ' La structure se fait donc ici. On ajoute par exemple sur les lundis les lundis absents
        ' et si des reservations sont absentes ce jour, ajoute aussi ces reservations pour le jour

        ' se positionne sur le premier lundi
        If dateDebut.DayOfWeek <> DayOfWeek.Monday Then
            ' On a Sunday, going back 6 days reaches the Monday of the same week.
            If dateDebut.DayOfWeek = DayOfWeek.Sunday Then
                dateDebut = dateDebut.AddDays(-6)
            Else
                ' For Monday to Saturday, goes back DayOfWeek - 1 days; a Thursday (4) goes back 3
                ' days.
                dateDebut = dateDebut.AddDays(-dateDebut.DayOfWeek + 1)
            End If
        End If

        ' Pour chaque jour ajoute les lignes absentes
        i = 0
        ' Runs for i = 0 to 27, covering four full weeks starting at the Monday found above.
        Do
            ' recupere le jour
            jour = dateDebut.AddDays(i)
            ' Monday as first day and first four-day week mirror the 'IW' week numbering used in
            ' the query, so padding rows carry a comparable Semaine.
            semaine = DatePart("ww", jour, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
            ' The DataTable filter expects a #MM/dd/yyyy# date literal whatever the culture. A day
            ' is padded only when it has no row at all; a day holding some pairs but not others is
            ' left unchanged.
            drsList = data.Tables(0).Select("Jour = #" & jour.Date.ToString("MM/dd/yyyy") & "#")

            ' Si il n'y a pas de reservation pour le jour
            If drsList.Length = 0 Then
                ' Alors scanne les reservations qui existent dans la table reservation
                For Each drReserv As DataRow In data2.Tables(0).Rows
                    ' Et Ajoute une ligne avec les infos à 0 pour la date scanné
                    data.Tables(0).Rows.Add( _
                        0, semaine, jour.ToString("dd/MM/yy"), (drReserv("Hote_Elecom")), rmTypeHote.GetString(drReserv("Hote_Elecom")), rmUsage.GetString(drReserv("Usage")))
                Next
            End If

            ' Padding rows are appended after the query rows, so the table is no longer in the
            ' query's ORDER BY.
            i = i + 1

        Loop While i <= 27

        Return data


    End Function

    ''' <summary>
    ''' Counts confirmed reservations (Passage_Ok) for the TP application in the selected period,
    ''' one row per usage and host type.
    ''' </summary>
    Private Function EditionRecapitulatif2() As DataSet

        Dim strSQL As String = String.Empty
        Dim data As DataSet
        Dim filterTentativesReservations As TS_Filtrer = Nothing
        Dim triTentativesReservations As TS_ComboTri = Nothing
        Dim i As Integer

        ' Création d'un DataSet
        ' =====================
        data = New DataSet()

        ' Requête
        ' -------
        strSQL = "SELECT "
        strSQL += "CASE RSV_Passage.Passage_Usage "
        For Each i In [Enum].GetValues(GetType(VELRELIA.Global.Usage))
            strSQL += "WHEN " & i & " THEN '" & rmUsage.GetString(i) & "' "
        Next
        strSQL += "END AS Journal_Usage, "
        strSQL += "TSF_Hote.Hote_EleCom, "
        strSQL += "CASE TSF_Hote.Hote_EleCom "
        strSQL += "WHEN " & 0 & " THEN '" & rmTypeHote.GetString(0) & "' "
        strSQL += "WHEN " & 1 & " THEN '" & rmTypeHote.GetString(1) & "' "
        strSQL += "WHEN " & 2 & " THEN '" & rmTypeHote.GetString(2) & "' "
        strSQL += "END AS Hote_EleComLib, "
        strSQL &= "COUNT(*) AS Nombre_Reservations "
        strSQL &= "FROM RSV_Passage "
        strSQL &= "INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = RSV_Passage.Hote_Id "
        strSQL &= "WHERE RSV_Passage.Passage_Ok "
        strSQL &= "AND RSV_Passage.Passage_Reserv_Pour >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString()) & " "
        ' Uses < DateFin + 1 day so reservations at any time on the last selected day are
        ' included.
        strSQL &= "AND RSV_Passage.Passage_Reserv_Pour < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString()) & " "
        strSQL &= "AND RSV_Passage.Appli_Id = " & VELRELIA.Global.Appli.TP & " "

        ' A usage combo value of 0 means every usage; any other value restricts the count to that
        ' usage.
        If cboUsage.Value <> 0 Then
            strSQL &= "AND RSV_Passage.Passage_Usage = " & cboUsage.Value & " "
        End If

        ' Default host conditions exclude deleted, hidden and blocked hosts and keep only
        ' establishments listed by Autorisation.GetListEtab; otherwise the filter's WhereValue
        ' supplies the conditions.
        If filterTentativesReservations Is Nothing OrElse Not filterTentativesReservations.Checked Then
            strSQL &= " AND TSF_Hote.Hote_Supprime = False "
            strSQL &= " AND TSF_Hote.Hote_Cache = False "
            strSQL &= " AND TSF_Hote.Hote_Fiche_Bloque = False "
            strSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            strSQL &= filterTentativesReservations.WhereValue & " "
        End If

        ' Grouping also by the two label columns keeps them selectable alongside the aggregated
        ' count.
        strSQL &= " GROUP BY RSV_Passage.Passage_Usage, Journal_Usage, TSF_Hote.Hote_EleCom, Hote_EleComLib "

        strSQL &= " ORDER BY TSF_Hote.Hote_EleCom "

        ' Exécution
        ' =========
        If Not Variables.BDD.ExecuteSelect(strSQL, "Recapitulatif", data) Then Return Nothing
        If data.Tables(0).Rows.Count = 0 Then Return Nothing
        If TraitementAnnule Then Return Nothing

        ' Retour
        ' ======
        Return data

    End Function

    ''' <summary>
    ''' Lists failed reservation attempts (NOT Passage_Ok), filtered by the time the attempt was
    ''' made. Attempts are grouped per host, terminal, minute, manual flag and anomaly.
    ''' bReservationsMultiples is set to True when any group holds more than one attempt.
    ''' </summary>
    Private Function EditionTentativesReservations(ByRef bReservationsMultiples As Boolean) As DataSet

        Dim strSQL As String = String.Empty
        Dim data As DataSet
        Dim filterTentativesReservations As TS_Filtrer
        Dim triTentativesReservations As TS_ComboTri
        Dim i As Long
        Dim anomalie As Integer
        Dim triValue As String

        ' Both controls are dereferenced below without a null check, so the form must have created
        ' them before this runs.
        filterTentativesReservations = Me.filterTentativesReservations
        triTentativesReservations = Me.triTentativesReservations

        ' Création d'un DataSet
        ' =====================
        data = New DataSet()

        ' Requête
        ' -------
        strSQL = "SELECT "

        ' ---> TSF_Hote.Hote_EleNom,
        strSQL += "TSF_Hote.Hote_EleNom, "

        ' ---> TSF_Hote.Hote_ElePre,
        strSQL += "TSF_Hote.Hote_ElePre, "

        ' ---> TSF_Hote.Hote_Carte,
        strSQL += "TSF_Hote.Hote_Carte, "

        ' ---> TSF_Hote.Hote_EleCom,
        strSQL += "TSF_Hote.Hote_EleCom, "
        strSQL += "CASE TSF_Hote.Hote_EleCom "
        strSQL += "WHEN " & 0 & " THEN '" & rmTypeHote.GetString(0) & "' "
        strSQL += "WHEN " & 1 & " THEN '" & rmTypeHote.GetString(1) & "' "
        strSQL += "WHEN " & 2 & " THEN '" & rmTypeHote.GetString(2) & "' "
        strSQL += "END AS Hote_EleComLib, "

        '      TSF_Hote.Hote_Mode
        strSQL += "CASE TSF_Hote.Hote_Mode "
        strSQL += "WHEN " & 0 & " THEN '" & rmMode.GetString(0) & "' "
        strSQL += "WHEN " & 1 & " THEN '" & rmMode.GetString(1) & "' "
        strSQL += "WHEN " & 2 & " THEN '" & rmMode.GetString(2) & "' "
        strSQL += "END AS Hote_Mode, "

        '      TSF_Division.Division_DivCod,
        strSQL += "TSF_Division.Division_DivCod, "

        '      TSF_Regime.Regime_Lib
        strSQL += "TSF_Regime.Regime_Lib, "

        ' Shows the terminal's formatted number followed by its label when TSF_Borne has a
        ' non-empty label for Appli_Id 2. An empty label or a missing terminal row gives NULL, and
        ' COALESCE then falls back to the raw terminal number as text.
        strSQL &= "   COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib"
        strSQL &= "       FROM TSF_Borne WHERE Appli_Id = " & 2
        strSQL &= "           AND Borne_Num = RSV_Passage.Passage_Borne_Reserv), RSV_Passage.Passage_Borne_Reserv::varchar(20)) As borne_reservation,"

        ' ---> Reserve Le
        strSQL += "TO_CHAR(RSV_Passage.Passage_Reserv_Le,'YYYY-MM-DD HH24:MI')::timestamp " & "AS reserve_le, "

        ' ---> Reserv manuel
        strSQL += " RSV_Passage.Passage_Reserv_Manuel, "

        ' Counts the attempts merged into each group; the loop at the end of the function reads
        ' this column.
        strSQL += " COUNT(RSV_Passage.Passage_Id) AS NbReservations, "

        ' ---> Libelle de l'Anomalie "Anomalie_Libelle",
        strSQL += "RSV_Passage.Passage_Anomalie, "

        ' Passage_Anomalie is a bit mask: enum member n is tested against bit 2^(n-1), so member 3
        ' tests mask 4. CASE stops at the first match, so with several bits set, only the label of
        ' the earliest member in enumeration order is shown.
        strSQL += "CASE "
        For Each anomalie In [Enum].GetValues(GetType(VELRELIA.Global.Anomalie))
            i = CType(2 ^ (anomalie - 1), Long)
            strSQL &= "WHEN ( (RSV_Passage.Passage_Anomalie & " & i & ") = " & i & ") THEN '" & rmAnomalie.GetObject(anomalie) & "' "
        Next
        strSQL += "END AS Anomalie_Lib "

        ' Corps de la requête
        ' --------------------
        strSQL += "FROM RSV_Passage "
        strSQL += "INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = RSV_Passage.Hote_Id "
        strSQL += "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL += "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "

        ' Conditions
        ' ----------
        strSQL += "WHERE NOT RSV_Passage.Passage_Ok "
        ' The period applies to when the attempt was made (Reserv_Le), unlike the recap functions,
        ' which use the date reserved for.
        strSQL += " AND Passage_Reserv_Le >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToShortDateString()) & " "
        strSQL += " AND Passage_Reserv_Le < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToShortDateString()) & " "
        strSQL += "AND RSV_Passage.Appli_Id = " & VELRELIA.Global.Appli.TP & " "

        If Not filterTentativesReservations.Checked Then
            strSQL += "AND TSF_Hote.Hote_Supprime = False "
            strSQL += "AND TSF_Hote.Hote_Cache = False "
            strSQL += "AND TSF_Hote.Hote_Fiche_Bloque = False "
            strSQL += "AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            strSQL += filterTentativesReservations.WhereValue & " "
        End If

        ' The GROUP BY repeats the minute-truncated TO_CHAR expression of reserve_le, so identical
        ' attempts within the same minute merge into one row.
        strSQL += " GROUP BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, TSF_Hote.Hote_EleCom, TSF_Hote.Hote_Mode, TSF_Division.Division_DivCod, "
        strSQL += "   TSF_Regime.Regime_Lib, RSV_Passage.Passage_Borne_Reserv, TO_CHAR(RSV_Passage.Passage_Reserv_Le,'YYYY-MM-DD HH24:MI'), RSV_Passage.Passage_Reserv_Manuel, "
        strSQL += "   RSV_Passage.Passage_Anomalie "

        ' Tri
        ' ---
        triValue = String.Empty

        ' Sort codes: 1 name and first name, 2 division, 3 card, 5 reservation time. Any other
        ' value sorts by reservation time then name. Ordre is appended as the direction of the
        ' main keys, and Reserve_Le breaks ties.
        Select Case triTentativesReservations.DataValue
            Case 2
                triValue = "ORDER BY TSF_Division.Division_Divcod " & triTentativesReservations.Ordre.ToString() & ", " & _
                    "TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Reserve_Le "
            Case 3
                triValue = "ORDER BY TSF_Hote.Hote_Carte " & triTentativesReservations.Ordre.ToString() & ", Reserve_Le "
            Case 5
                triValue = "ORDER BY Reserve_Le " & triTentativesReservations.Ordre.ToString() & ", " & _
                    "TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case 1
                triValue = "ORDER BY TSF_Hote.Hote_EleNom " & triTentativesReservations.Ordre.ToString() & ", TSF_Hote.Hote_ElePre " & triTentativesReservations.Ordre.ToString() & ", Reserve_Le "
            Case Else
                triValue = "ORDER BY Reserve_Le, TSF_Hote.Hote_EleNom " & triTentativesReservations.Ordre.ToString() & " , TSF_Hote.Hote_ElePre " & triTentativesReservations.Ordre.ToString()
        End Select
        strSQL += triValue

        ' Exécution
        ' =========
        If Not Variables.BDD.ExecuteSelect(strSQL, "ReservationsRepas", data) Then Return Nothing
        If data.Tables(0).Rows.Count = 0 Then Return Nothing
        If TraitementAnnule Then Return Nothing

        'Cherche si Reservation a été faite
        bReservationsMultiples = False

        For Each dr As DataRow In data.Tables(0).Rows
            ' NbReservations is a database count compared by late binding; one group above 1 is
            ' enough to set the flag.
            If dr("NbReservations") > 1 Then
                bReservationsMultiples = True
            End If

            ' Cancellation is checked on every row, so a long table can be abandoned midway.
            If TraitementAnnule Then Return Nothing

        Next

        ' Retour
        ' ======
        Return data

    End Function

    ''' <summary>
    ''' Prepares the establishment combo whose value ReservationEnCours reads.
    ''' </summary>
    Private Sub ChargeTabPageEnCours()

        cboEtabEnCours.Init()

    End Sub

    ''' <summary>
    ''' Builds an in-memory table with one row per forecast day and usage, holding per-host-type
    ''' totals and their sum, then binds it to the grid and sets captions, alignment and widths.
    ''' </summary>
    Private Sub ReservationEnCours()

        Dim ugb As UltraGridBand

        ' Création du dataset
        ' -------------------
        Dim dt As New DataTable()

        ' Definition des colonnnes
        ' ------------------------
        dt.Columns.Add("JourPrevu", GetType(String))
        dt.Columns.Add("Repas", GetType(String))
        ' Column names come from the TypeHote member names, so the same ToString calls address
        ' these columns when filling rows and formatting the grid.
        dt.Columns.Add(TypeHote.Normal.ToString(), GetType(Integer))
        dt.Columns.Add(TypeHote.Animateur.ToString(), GetType(Integer))
        dt.Columns.Add(TypeHote.Stagiaire.ToString(), GetType(Integer))
        dt.Columns.Add("Total", GetType(Integer))

        ' Requete
        ' -------
        Dim strSQL As String = "SELECT DISTINCT Reserv_Pour "
        strSQL += "FROM RSV_Reserv "
        strSQL += " ORDER BY Reserv_Pour "

        ' ---> Exécution
        Dim drjour As DataRow
        Dim ds As New DataSet()
        Dim jourPrevu As Date
        ' A query failure is shown to the user and the grid is left untouched.
        If Not Variables.BDD.ExecuteSelect(strSQL, "Jour", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim listeJourPrevu As New ArrayList

        For Each drjour In ds.Tables("Jour").Rows

            ' Calcule le jour de prévision
            jourPrevu = VELRELIA.Global.Data.GetNextJourEcole(CInt(cboEtabEnCours.Value), Now, CType(drjour("Reserv_Pour"), AujourdhuiDemain))

            ' Different Reserv_Pour values can map to the same school day. Checking IndexOf (Date
            ' equality by value) keeps each date only once.
            If listeJourPrevu.IndexOf(jourPrevu) < 0 Then
                listeJourPrevu.Add(jourPrevu)
            End If
        Next

        ' Requete
        ' -------
        strSQL = "SELECT DISTINCT Reserv_Usage "
        strSQL += "FROM RSV_Reserv "
        strSQL += " ORDER BY Reserv_Usage "

        ' ---> Exécution
        Dim drusage As DataRow
        ' The usage list goes into the same DataSet as a second table named "Usage".
        If Not Variables.BDD.ExecuteSelect(strSQL, "Usage", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim j As Integer
        ' Produces every combination of forecast day and usage, even when a combination has no
        ' reservations.
        For j = 0 To listeJourPrevu.Count - 1

            Dim jour As Date = CDate(listeJourPrevu(j))
            Dim dr As DataRow
            For Each drusage In ds.Tables("Usage").Rows

                ' Ajoute une ligne dans le dataset
                dr = dt.NewRow()
                dr("JourPrevu") = jour.ToString("ddd dd MMM")
                dr("Repas") = rmUsage.GetString(drusage("Reserv_Usage"))
                ' An establishment value of 0 selects the overload without an establishment,
                ' giving totals across establishments.
                If cboEtabEnCours.Value <> 0 Then
                    dr(TypeHote.Normal.ToString()) = VELRELIA.Global.Reserv.GetTotalReserv(CInt(cboEtabEnCours.Value), jour, VELRELIA.Global.Appli.TP, CType(drusage("Reserv_Usage"), Usage), TypeHote.Normal)
                    dr(TypeHote.Animateur.ToString()) = VELRELIA.Global.Reserv.GetTotalReserv(CInt(cboEtabEnCours.Value), jour, VELRELIA.Global.Appli.TP, CType(drusage("Reserv_Usage"), Usage), TypeHote.Animateur)
                    dr(TypeHote.Stagiaire.ToString()) = VELRELIA.Global.Reserv.GetTotalReserv(CInt(cboEtabEnCours.Value), jour, VELRELIA.Global.Appli.TP, CType(drusage("Reserv_Usage"), Usage), TypeHote.Stagiaire)
                Else
                    dr(TypeHote.Normal.ToString()) = VELRELIA.Global.Reserv.GetTotalReserv(jour, VELRELIA.Global.Appli.TP, CType(drusage("Reserv_Usage"), Usage), TypeHote.Normal)
                    dr(TypeHote.Animateur.ToString()) = VELRELIA.Global.Reserv.GetTotalReserv(jour, VELRELIA.Global.Appli.TP, CType(drusage("Reserv_Usage"), Usage), TypeHote.Animateur)
                    dr(TypeHote.Stagiaire.ToString()) = VELRELIA.Global.Reserv.GetTotalReserv(jour, VELRELIA.Global.Appli.TP, CType(drusage("Reserv_Usage"), Usage), TypeHote.Stagiaire)
                End If
                ' Total adds all three host types, including Stagiaire even when that column is
                ' hidden below.
                dr("Total") = dr(TypeHote.Normal.ToString()) + dr(TypeHote.Animateur.ToString()) + dr(TypeHote.Stagiaire.ToString())
                dt.Rows.Add(dr)

            Next drusage

        Next

        ' Alimentation de la grille
        ' -------------------------
        grdReservationEnCours.BeginUpdate()
        ' Binding happens between BeginUpdate and EndUpdate so the grid redraws once after all
        ' formatting.
        grdReservationEnCours.DataSource = dt

        ' Mets les libelles à l'affichage
        ugb = grdReservationEnCours.Bands(0)
        ugb.Columns("JourPrevu").Header.Caption = rmLibelle.GetString(Me.Name & ".JourPrevu")
        ugb.Columns("Repas").Header.Caption = rmLibelle.GetString(Me.Name & ".Repas")

        ugb.Columns(TypeHote.Normal.ToString()).Header.Caption = rmTypeHotes.GetString(0)
        ugb.Columns(TypeHote.Animateur.ToString()).Header.Caption = rmTypeHotes.GetString(1)
        ugb.Columns(TypeHote.Stagiaire.ToString()).Header.Caption = rmTypeHotes.GetString(2)

        ugb.Columns("Total").Header.Caption = rmLibelle.GetString(Me.Name & ".Total")

        ' Aligne les colonnes numériques à droite
        ugb.Columns(TypeHote.Normal.ToString()).CellAppearance.TextHAlign = HAlign.Right
        ugb.Columns(TypeHote.Animateur.ToString()).CellAppearance.TextHAlign = HAlign.Right
        ugb.Columns(TypeHote.Stagiaire.ToString()).CellAppearance.TextHAlign = HAlign.Right
        ugb.Columns("Total").CellAppearance.TextHAlign = HAlign.Right

        ' The Stagiaire column is shown only when the UseStagiaire parameter is true.
        ugb.Columns(TypeHote.Stagiaire.ToString()).Hidden = Not CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur)

        ugb.Columns("Repas").Width = 120
        ugb.Columns("JourPrevu").Width = 150
        ugb.Columns("Total").Width = 100

        ' Comportement de la grille
        ' -------------------------
        grdReservationEnCours.AutoFitStyle = AutoFitStyle.None
        grdReservationEnCours.Pyjama()
        ' Clearing ActiveRow leaves no row selected after the reload.
        grdReservationEnCours.ActiveRow = Nothing
        grdReservationEnCours.EndUpdate()

    End Sub

End Class
