' Manages meal reservations, which are stored as rows of RSV_Passage. It checks whether a host may
' reserve at a terminal, counts and lists reservations, and writes or deletes reservation and
' anomaly rows. Reservation windows come from RSV_Reserv rows keyed by terminal, host type,
' weekday and time of day, and GetDateReservPour turns the matching window into a meal date
' through GetNextJourEcole. IsAccesPermisReserv chains the configuration flags, profile flags,
' counting queries, quota check and balance check, and either stops at the first refusal or, in
' report mode, records every refusal in Variables.Rapport. Terminal selections travel as bit
' masks, and the counting queries turn them into SQL bitwise filters in which a row with a 0 or
' null terminal matches every terminal.
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.DataClass

''' <summary>
''' Every member is Shared, so the class is used without instances, and every query goes through the
''' shared BDD connection or a BddNpgsql passed in by the caller.
''' </summary>
Public Class Reserv

    ''' <summary>
    ''' Resource manager for the report texts that IsAccesPermisReserv adds to Variables.Rapport. It
    ''' is created once and shared by all calls.
    ''' </summary>
    Private Shared rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region "Consultation"


    ''' <summary>
    ''' Narrows the terminal mask _BorneReserv to the terminals allowed both by the host's tariffs
    ''' and by its restaurant rights for this application and meal. Each source ORs its rows into
    ''' one mask, and that mask is then ANDed into the result. A source with no rows leaves the mask
    ''' unchanged. Example: _BorneReserv 7 with tariff masks 1 and 4 gives 5, so 7 And 5 = 5; a
    ''' rights mask of 4 then gives 4. A failed query returns 0, meaning no terminal.
    ''' </summary>
    Public Shared Function GetBorne(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, _
                                    ByVal _Usage As Usage, ByVal _BorneReserv As Integer) As Integer

        Dim dsListe As New DataSet
        Dim RetourReserv As Integer = _BorneReserv

        Dim BornesTarif As Integer
        Dim BornesDroitResto As Integer

        Dim req As String

        ' Recherche sur les bornes sur le tarif
        req = " SELECT Prix_Borne"
        req &= "   FROM TSC_HoteTarif"
        req &= " INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id"
        req &= " INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id"
        req &= "   WHERE Hote_Id = " & _Hote_Id
        req &= "    AND Appli_Id = " & CInt(_Appli_Id).ToString
        req &= "    AND Prix_Usage = " & CInt(_Usage).ToString

        ' dsListe is reused for both queries; each result lands in its own named table, Tarif and
        ' then DroitResto, so the second query does not overwrite the first.
        If Not BDD.ExecuteSelect(req, "Tarif", dsListe) Then
            Return 0
        End If

        BornesTarif = 0
        If dsListe.Tables("Tarif").Rows.Count > 0 Then
            Dim drTarif As DataRow

            For Each drTarif In dsListe.Tables("Tarif").Rows
                ' Or merges the terminal bits of every tariff row, so a terminal allowed by any
                ' one tariff stays allowed.
                BornesTarif = BornesTarif Or drTarif("Prix_Borne")
            Next
            RetourReserv = RetourReserv And BornesTarif
        End If


        ' Recherche sur les bornes sur le droit au resto
        req = " SELECT DroitResto_Borne"
        ' COALESCE takes DroitResto_Id and falls back on DroitResto_Id_1 when the first is null,
        ' so each HoteDroitResto row of the host yields one right id to join on.
        req &= " FROM (SELECT COALESCE(DroitResto_Id, DroitResto_Id_1) AS Resto_id"
        req &= "         FROM HoteDroitResto WHERE Hote_Id = " & _Hote_Id & ") AS DroitResto"
        req &= " INNER JOIN TSF_DroitResto ON DroitResto.Resto_id = TSF_DroitResto.DroitResto_Id"
        req &= " INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id"
        ' These conditions sit in the ON clause of the last inner join, where they filter exactly
        ' the rows that a WHERE clause would.
        req &= "    AND Appli_Id = " & CInt(_Appli_Id).ToString
        req &= "    AND DroitRestoGrille_Usage = " & CInt(_Usage).ToString

        If Not BDD.ExecuteSelect(req, "DroitResto", dsListe) Then
            Return 0
        End If

        BornesDroitResto = 0
        If dsListe.Tables("DroitResto").Rows.Count > 0 Then
            Dim drDroitResto As DataRow

            For Each drDroitResto In dsListe.Tables("DroitResto").Rows
                BornesDroitResto = BornesDroitResto Or drDroitResto("DroitResto_Borne")
            Next
            ' With both sources present, a terminal survives only if the caller's mask, at least
            ' one tariff and at least one restaurant right all include it.
            RetourReserv = RetourReserv And BornesDroitResto
        End If

        Return RetourReserv

    End Function

    ''' <summary>
    ''' Finds the reservation window that is open at _DateHeureReserv for this terminal and host
    ''' type, and derives the meal date it reserves for. The application, meal and self-terminal
    ''' mask of that window are returned through the ByRef arguments. The function returns Nothing
    ''' when no window matches or the query fails, and only the failure shows a message box.
    ''' </summary>
    Public Shared Function GetDateReservPour(ByVal _NumBorne As Integer, ByVal _Etab_Id As Integer, ByVal _DateHeureReserv As Date, ByVal _TypeHote As TypeHote, ByRef _Appli As Appli, ByRef _Usage As Usage, ByRef _Borne As Integer) As Date

        Dim req As String

        req = "SELECT * "
        req &= "FROM RSV_Reserv "
        req &= "WHERE Reserv_Borne_Reserv = " & _NumBorne & " "
        req &= "AND Reserv_Elecom = " & _TypeHote & " "
        ' DayOfWeek is concatenated as its number, with Sunday as 0, so Reserv_Jour_Reserv has to
        ' use the same numbering. The time of day is compared as a text literal against
        ' Reserv_Debut and Reserv_Fin, and both bounds are inclusive.
        req &= "AND Reserv_Jour_Reserv = " & _DateHeureReserv.DayOfWeek & " "
        req &= "AND Reserv_Debut <= '" & _DateHeureReserv.TimeOfDay.ToString & "' "
        req &= "AND Reserv_Fin >= '" & _DateHeureReserv.TimeOfDay.ToString & "' "

        Dim ds As New DataSet
        If Not BDD.ExecuteSelect(req, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                Return Nothing
            Else
                ' Only the first matching row is used when several windows overlap. The ByRef
                ' outputs are set even in the case where the date below stays at its default.
                _Appli = ds.Tables(0).Rows(0)("Appli_Id")
                _Usage = ds.Tables(0).Rows(0)("Reserv_Usage")
                _Borne = ds.Tables(0).Rows(0)("Reserv_Borne_Self")
                Dim retour As Date
                ' Reserv_Pour picks the school-day offset passed to GetNextJourEcole: 0 for today,
                ' 1 for tomorrow, 2 for the day after. Any other value leaves retour at the
                ' default Date, which callers test as Nothing.
                Select Case ds.Tables(0).Rows(0)("Reserv_Pour")
                    Case AujourdhuiDemain.Aujourdhui
                        retour = GetNextJourEcole(_Etab_Id, _DateHeureReserv, 0)
                    Case AujourdhuiDemain.Demain
                        retour = GetNextJourEcole(_Etab_Id, _DateHeureReserv, 1)
                    Case AujourdhuiDemain.ApresDemain
                        retour = GetNextJourEcole(_Etab_Id, _DateHeureReserv, 2)
                End Select

                Return retour
            End If
        End If

    End Function

    ''' <summary>
    ''' Finds the nearest meal reachable from the windows open at _Heure for one application. The
    ''' meal is returned in _Repas and its date as the result. The result is Nothing when no window
    ''' is open or a query fails.
    ''' </summary>
    Public Shared Function GetNextRepas(ByVal _Heure As Date, ByVal _Appli As Appli, ByRef _Repas As Usage) As Date

        Dim req As String

        req = "SELECT * "
        req &= "FROM RSV_Reserv "
        req &= "WHERE Appli_Id = " & _Appli & " "
        req &= "AND Reserv_Jour_Reserv = " & _Heure.DayOfWeek & " "
        req &= "AND Reserv_Debut <= '" & _Heure.TimeOfDay.ToString & "' "
        req &= "AND Reserv_Fin >= '" & _Heure.TimeOfDay.ToString & "' "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(req, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                Return Nothing
            End If
        End If

        ' All establishments are loaded, without the Autorisation.GetListEtab restriction used by
        ' the counting queries.
        req = "SELECT * "
        req &= "FROM TSF_Etab "

        Dim dsEtab As New DataSet

        If Not BDD.ExecuteSelect(req, "Etab", dsEtab) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Dim dr As DataRow
        Dim drEtab As DataRow
        Dim Etab_Id As Integer
        Dim repas As Usage
        Dim retour As Date
        Dim NextRepas As Date
        ' Every open window is crossed with every establishment. The earliest resulting date wins,
        ' and on a tie the lowest Reserv_Usage value wins. Example: a window for today's lunch and
        ' one for tomorrow's breakfast give two dates, and today with lunch is kept; two windows
        ' that land on the same date keep the smaller usage code.
        For Each dr In ds.Tables(0).Rows
            For Each drEtab In dsEtab.Tables(0).Rows
                Etab_Id = drEtab("Etab_Id")

                Select Case dr("Reserv_Pour")
                    Case AujourdhuiDemain.Aujourdhui
                        NextRepas = GetNextJourEcole(Etab_Id, Now, 0)
                    Case AujourdhuiDemain.Demain
                        NextRepas = GetNextJourEcole(Etab_Id, Now, 1)
                    Case AujourdhuiDemain.ApresDemain
                        NextRepas = GetNextJourEcole(Etab_Id, Now, 2)
                End Select
                ' retour starts at the default Date and is tested with = Nothing, so the first
                ' pair always seeds the result.
                If retour = Nothing OrElse retour > NextRepas Then
                    retour = NextRepas
                    repas = CInt(dr("Reserv_Usage"))
                ElseIf retour = NextRepas AndAlso repas > CInt(dr("Reserv_Usage")) Then
                    repas = CInt(dr("Reserv_Usage"))
                End If
            Next
        Next

        _Repas = repas
        Return retour

    End Function

    ''' <summary>
    ''' The short GetTotalReserv overloads all delegate to the seven-argument version and pass -1
    ''' for every filter they leave out.
    ''' </summary>
    Public Shared Function GetTotalReserv(ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage) As Integer

        Return GetTotalReserv(-1, -1, _Jour, _Appli_Id, _Usage, -1, -1)

    End Function

    Public Shared Function GetTotalReserv(ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage) As Integer

        Return GetTotalReserv(-1, _Etab_Id, _Jour, _Appli_Id, _Usage, -1, -1)

    End Function

    Public Shared Function GetTotalReserv(ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage) As Integer

        Return GetTotalReserv(_Hote_Id, _Etab_Id, _Jour, _Appli_Id, _Usage, -1, -1)

    End Function

    Public Shared Function GetTotalReserv(ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _TypeHote As TypeHote) As Integer

        Return GetTotalReserv(-1, -1, _Jour, _Appli_Id, _Usage, _TypeHote, -1)

    End Function

    Public Shared Function GetTotalReserv(ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _TypeHote As TypeHote) As Integer

        Return GetTotalReserv(-1, _Etab_Id, _Jour, _Appli_Id, _Usage, _TypeHote, -1)

    End Function

    ''' <summary>
    ''' This overload differs from the TypeHote one only by the type of its last argument. A
    ''' terminal number has to be passed as an Integer to reach it, and a TypeHote value selects the
    ''' other overload.
    ''' </summary>
    Public Shared Function GetTotalReserv(ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Borne As Integer) As Integer

        Return GetTotalReserv(-1, -1, _Jour, _Appli_Id, _Usage, -1, _Borne)

    End Function

    Public Shared Function GetTotalReserv(ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Borne As Integer) As Integer

        Return GetTotalReserv(-1, _Etab_Id, _Jour, _Appli_Id, _Usage, -1, _Borne)

    End Function

    ''' <summary>
    ''' Counts the valid RSV_Passage rows for one meal date, application and meal. -1 means no
    ''' filter for the host, the establishment, the host type or the terminal. Without an
    ''' establishment, the count is limited to the establishments listed by
    ''' Autorisation.GetListEtab. Rows with Passage_Ok false, such as anomaly rows, are never
    ''' counted.
    ''' </summary>
    Public Shared Function GetTotalReserv(ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _Jour As Date, _
                                          ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _TypeHote As TypeHote, ByVal _Borne As Integer) As Integer

        Dim ds As New DataSet

        Dim req As String
        req = "SELECT COUNT (RSV_Passage.Passage_Id) AS NbPassage "
        req &= "FROM RSV_Passage "
        req &= "	INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id "
        req &= "WHERE RSV_Passage.Passage_Ok "
        req &= "	AND RSV_Passage.Appli_Id = " & _Appli_Id & " "
        req &= "	AND RSV_Passage.Passage_Usage = " & _Usage & " "
        ' ToDateBDD formats the date for SQL, and Passage_Reserv_Pour must match it exactly, so
        ' only that one day is counted.
        req &= "	AND RSV_Passage.Passage_Reserv_Pour = " & ToDateBDD(_Jour) & " "

        If _Hote_Id <> -1 Then
            req &= " AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
        End If

        If _Etab_Id <> -1 Then
            req &= " AND TSF_Hote.Etab_Id = " & _Etab_Id & " "
        Else
            req &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        ' The host type is compared with the Hote_Elecom column.
        If _TypeHote <> -1 Then
            req &= " AND TSF_Hote.Hote_Elecom = " & _TypeHote & " "
        End If

        If _Borne <> -1 Then
            Dim intBorne As Integer
            ' Turns a terminal number into its single-bit mask, for example terminal 1 gives 1 and
            ' terminal 3 gives 4. A row is counted when its Passage_Borne_Self has that bit, or
            ' when it is 0 or null, which marks a reservation not tied to any terminal.
            intBorne = 2 ^ (_Borne - 1)
            req &= "	AND (RSV_Passage.Passage_Borne_Self & " & intBorne & " = " & intBorne & " "
            req &= "		OR RSV_Passage.Passage_Borne_Self = 0 "
            req &= "		OR RSV_Passage.Passage_Borne_Self IS Null) "
        End If

        ' On failure the message is shown and the function ends without a Return, so it yields 0.
        If Not bdd.ExecuteSelect(req, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Return ds.Tables(0).Rows(0)("NbPassage")
        End If

    End Function

    ''' <summary>
    ''' Counts reservations for a day that fall on any terminal in the _Bornes mask, across the
    ''' authorised establishments.
    ''' </summary>
    Public Shared Function GetTotalReservBornes(ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Bornes As Integer) As Integer

        Return GetTotalReservBornes(-1, _Jour, _Appli_Id, _Usage, _Bornes)

    End Function

    ''' <summary>
    ''' Counts valid reservations for one day that match at least one terminal of _Bornes, plus
    ''' every reservation that is not tied to a terminal. -1 as the host means all hosts of the
    ''' authorised establishments.
    ''' </summary>
    Public Shared Function GetTotalReservBornes(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Bornes As Integer) As Integer

        Dim req As String
        Dim ds As New DataSet

        Dim reqWhereBornes As String = ""
        Dim i As Integer
        Dim Borne As Integer

        ' Builds one OR term for each terminal selected in _Bornes, up to the number of terminals
        ' used by ListAppli item 1; Chr(9) only indents the SQL. Example: with _Bornes 5 and three
        ' terminals in use, the terms test masks 1 and 4, and bit 2 is ignored.
        For i = 1 To ListAppli.Item(1).Appli_Nb_Bornes_Used
            If IsBitTrue(_Bornes, i) Then
                Borne = 2 ^ (i - 1)

                If reqWhereBornes <> "" Then
                    reqWhereBornes &= Chr(9) & Chr(9) & "OR "
                End If

                reqWhereBornes &= "RSV_Passage.Passage_Borne_Self & " & Borne & " = " & Borne & " "
            End If
        Next

        req = "SELECT COUNT (RSV_Passage.Passage_Id) AS NbPassage "
        req &= "FROM RSV_Passage "
        req &= "	INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id "
        req &= "WHERE RSV_Passage.Passage_Ok "

        ' With a host id, no establishment list is applied; without one, the count covers every
        ' authorised establishment.
        If _Hote_Id <> -1 Then
            req &= " AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
        Else
            req &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        req &= " AND RSV_Passage.Appli_Id = " & _Appli_Id & " "
        req &= " AND RSV_Passage.Passage_Usage = " & _Usage & " "
        req &= " AND RSV_Passage.Passage_Reserv_Pour = " & ToDateBDD(_Jour) & " "
        ' The parenthesis opened here closes after the null test. The unbound 0/null clause is
        ' therefore always present, and the filter stays valid SQL even when reqWhereBornes is
        ' empty.
        req &= " AND (" & reqWhereBornes

        If reqWhereBornes <> "" Then
            req &= " OR "
        End If

        req &= "RSV_Passage.Passage_Borne_Self = 0 "
        req &= "		OR RSV_Passage.Passage_Borne_Self IS Null) "

        If Not bdd.ExecuteSelect(req, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Return ds.Tables(0).Rows(0)("NbPassage")
        End If

    End Function

    ''' <summary>
    ''' Counts hosts whose reservation profile has the dispensed bit, limited to authorised
    ''' establishments and to hosts that are not deleted, hidden or blocked. Returns 0 when the
    ''' query fails.
    ''' </summary>
    Public Shared Function GetNbDispense() As Integer

        Dim req As String
        Dim ds As DataSet

        req = "SELECT COUNT(TSF_HoteProfil.Hote_Id) AS NbDispense "
        req &= " FROM TSF_HoteProfil "
        req &= "   INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id"
        req &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        req &= " WHERE HoteProfil_Reserve IS NOT Null "
        req &= "   AND (HoteProfil_Reserve & 1 = 1) " 'profil_reserv = 1 (dispense)
        req &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        req &= " AND TSF_Hote.Hote_Supprime = False "
        req &= " AND TSF_Hote.Hote_Cache = False "
        req &= " AND TSF_Hote.Hote_Fiche_Bloque = False "
        ' Hosts that have a division are counted only if the division is not outgoing. The LEFT
        ' JOIN keeps hosts without a division, and they are counted as well.
        req &= " AND ( (TSF_Hote.Division_Id IS NOT Null AND TSF_Division.Division_Sortante = False)"
        req &= "  OR TSF_Hote.Division_Id IS Null)"

        ds = New DataSet
        If Not BDD.ExecuteSelect(req, "Dispense", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        Else
            If ds.Tables("Dispense").Rows.Count > 0 Then
                ' COUNT always returns one row, and SiDbNull maps a null value to 0.
                Return SiDbNull(ds.Tables("Dispense").Rows(0)("NbDispense"), RetourDbNull.Zero)
            Else
                Return 0
            End If
        End If

    End Function

    ''' <summary>
    ''' The single-day overloads pass the same date as start and end. The upper bound is added only
    ''' when the end is after the start, so these count every reservation from that day onward.
    ''' Overloads without the flag show message boxes.
    ''' </summary>
    Public Shared Function GetNbReservFutur(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Bornes As Integer) As Integer

        Return GetNbReservFutur(_Hote_Id, _Jour, _Jour, _Appli_Id, _Usage, _Bornes)

    End Function
    Public Shared Function GetNbReservFutur(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Bornes As Integer, ByVal _bAfficheMessageBox As Boolean) As Integer

        Return GetNbReservFutur(_Hote_Id, _Jour, _Jour, _Appli_Id, _Usage, _Bornes, _bAfficheMessageBox)

    End Function

    Public Shared Function GetNbReservFutur(ByVal _Hote_Id As Integer, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Bornes As Integer) As Integer

        Return GetNbReservFutur(_Hote_Id, _DateDebut, _DateFin, _Appli_Id, _Usage, _Bornes, True)

    End Function

    ''' <summary>
    ''' Counts the host's (or all authorised hosts') valid reservations for a meal from _DateDebut
    ''' up to _DateFin on the selected terminals. Whether today is included depends on whether
    ''' today's meal preparation exists and on the current time. Once today's meal window has
    ''' opened, today's passages are left out and the reservations not yet eaten are added instead.
    ''' </summary>
    Public Shared Function GetNbReservFutur(ByVal _Hote_Id As Integer, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Bornes As Integer, ByVal _bAfficheMessageBox As Boolean) As Integer

        Dim reqPreparation As String
        Dim req As String
        Dim ds As New DataSet

        Dim reqWhereBornes As String = ""
        Dim i As Integer
        Dim Borne As Integer

        ' Same terminal-mask translation as in GetTotalReservBornes: one bitwise OR term for each
        ' selected terminal within ListAppli item 1's terminal count.
        For i = 1 To ListAppli.Item(1).Appli_Nb_Bornes_Used
            If IsBitTrue(_Bornes, i) Then
                Borne = 2 ^ (i - 1)

                If reqWhereBornes <> "" Then
                    reqWhereBornes &= Chr(9) & Chr(9) & "OR "
                End If

                reqWhereBornes &= "RSV_Passage.Passage_Borne_Self & " & Borne & " = " & Borne & " "
            End If
        Next

        req = "SELECT COUNT (RSV_Passage.Passage_Id) AS NbPassage "
        req &= "FROM RSV_Passage "
        req &= "	INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id "
        req &= "WHERE RSV_Passage.Passage_Ok "

        If _Hote_Id <> -1 Then
            req &= " AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
        Else
            req &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        req &= " AND RSV_Passage.Appli_Id = " & _Appli_Id & " "
        req &= " AND RSV_Passage.Passage_Usage = " & _Usage & " "


        Dim Passage_Reserv_Pour_Debut As Date = _DateDebut
        Dim NbPrepa As Integer = 0
        Dim bIsPreparationFaite As Boolean = False
        Dim dsPrepa As New DataSet
        ' The PostgreSQL cast ::date compares only the day part, so any TSF_Preparation row dated
        ' today marks the preparation as done. A failed query is treated as not done.
        reqPreparation = "SELECT Preparation_Id FROM TSF_Preparation WHERE Preparation_Date::date = " & ToDateBDD(Now.Date)
        If Not BDD.ExecuteSelect(reqPreparation, "Preparation", dsPrepa) Then
            If _bAfficheMessageBox Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            bIsPreparationFaite = False
        Else
            bIsPreparationFaite = (dsPrepa.Tables("Preparation").Rows.Count > 0)
        End If

        If bIsPreparationFaite Then ' Si la préparation est faite, la date de début est incluse
            ' Cut-off hour after which today's meal counts as past: 9 for breakfast, 12 for lunch,
            ' 20 for dinner, and 12 for any other usage.
            Dim HeureDebut As Integer = 12
            Select Case _Usage
                Case Usage.Petit_Dejeuner
                    HeureDebut = 9
                Case Usage.Dejeuner
                    HeureDebut = 12
                Case Usage.Diner
                    HeureDebut = 20
            End Select

            ' Example: for lunch at 13:05 today, counting starts tomorrow; at 11:59, today is
            ' still included. A start date other than today is kept as given.
            If _DateDebut.Date = Now.Date Then
                If Now.Hour >= HeureDebut Then
                    Passage_Reserv_Pour_Debut = _DateDebut.AddDays(1) ' Le premier jour ne doit pas etre tenu compte
                End If
            End If
        Else ' Si la préparation n'est pas faite ou non controlée on compte les reservations par HoteReserv - qui va suppléer
            ' le manque d'enregistrements de reservations par Passage

            Dim HeureDebut As Date
            Dim HeureFin As Date
            ' In this branch, each of the five meals takes its start and end times from the
            ' general configuration, and only the hour and minute of those times are compared.
            Select Case _Usage
                Case Usage.Petit_Dejeuner
                    HeureDebut = Variables.ConfigGeneral.Config_Pdj_Debut
                    HeureFin = Variables.ConfigGeneral.Config_Pdj_Fin
                Case Usage.Collation
                    HeureDebut = Variables.ConfigGeneral.Config_Coll_Debut
                    HeureFin = Variables.ConfigGeneral.Config_Coll_Fin
                Case Usage.Dejeuner
                    HeureDebut = Variables.ConfigGeneral.Config_Dej_Debut
                    HeureFin = Variables.ConfigGeneral.Config_Dej_Fin
                Case Usage.Gouter
                    HeureDebut = Variables.ConfigGeneral.Config_Gout_Debut
                    HeureFin = Variables.ConfigGeneral.Config_Gout_Fin
                Case Usage.Diner
                    HeureDebut = Variables.ConfigGeneral.Config_Din_Debut
                    HeureFin = Variables.ConfigGeneral.Config_Din_Fin
            End Select

            If Now.Date = _DateDebut.Date Then ' Si c'est aujourd'hui, verification de l'heure 
                ' Si on enregistre apres l'heure de fin de preparation, la date de début ne doit pas etre tenu en compte.

                If Not (Now.Hour <= HeureFin.Hour AndAlso (Now.Hour <> HeureFin.Hour OrElse Now.Minute <= HeureFin.Minute)) Then
                    Passage_Reserv_Pour_Debut = _DateDebut.AddDays(1) ' Le premier jour ne doit pas etre tenu compte
                Else
                    ' Inside the window (at or after HeureDebut), today is left out of the query
                    ' and replaced by NbPrepa, which is today's reservations minus the passages
                    ' already taken today, floored at 0. Example: 3 reservations and 1 passage add
                    ' 2. Before HeureDebut, today is counted by the query as usual.
                    If (Now.Hour >= HeureDebut.Hour) AndAlso (Now.Hour <> HeureDebut.Hour OrElse Now.Minute >= HeureDebut.Minute) Then
                        Passage_Reserv_Pour_Debut = _DateDebut.AddDays(1) ' Le premier jour ne doit pas etre tenu en compte 
                        NbPrepa = Math.Max(0, GetTotalReserv(_Hote_Id, -1, Now.Date, _Appli_Id, _Usage) - Resto.GetNbPassages(_Hote_Id, GetActe(_Appli_Id), _Usage, Now.Date, Now.Date.AddDays(1)))
                    Else
                        Passage_Reserv_Pour_Debut = _DateDebut
                    End If
                End If
            End If
        End If

        req &= " AND RSV_Passage.Passage_Reserv_Pour >= " & ToDateBDD(Passage_Reserv_Pour_Debut.Date)
        ' The upper bound is only added when _DateFin is strictly after _DateDebut.
        If _DateFin > _DateDebut Then
            req &= " AND RSV_Passage.Passage_Reserv_Pour <= " & ToDateBDD(_DateFin)
        End If
        ' Same parenthesised terminal filter as in GetTotalReservBornes, always ending with the
        ' unbound 0/null clause.
        req &= " AND (" & reqWhereBornes

        If reqWhereBornes <> "" Then
            req &= " OR "
        End If

        req &= "        RSV_Passage.Passage_Borne_Self = 0 "
        req &= "     OR RSV_Passage.Passage_Borne_Self IS Null) "

        ' On failure the function returns 0 without NbPrepa; the message box appears only when
        ' _bAfficheMessageBox is set.
        If Not BDD.ExecuteSelect(req, "Liste", ds) Then
            If _bAfficheMessageBox Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else

            ' NbPrepa is non-zero only in the not-prepared branch, when today's window is open.
            Return ds.Tables(0).Rows(0)("NbPassage") + NbPrepa

        End If

    End Function

    ''' <summary>
    ''' Returns the earliest valid reservation date from _DateDebut onward for the host, or for
    ''' every authorised host when -1 is passed, on the selected terminals or with no terminal.
    ''' Returns Nothing when there is no such date or the query fails.
    ''' </summary>
    Public Shared Function GetNextReserv(ByVal _Hote_Id As Integer, ByVal _DateDebut As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Bornes As Integer) As Date

        Dim req As String
        Dim ds As New DataSet

        Dim reqWhereBornes As String = ""
        Dim i As Integer
        Dim Borne As Integer

        For i = 1 To ListAppli.Item(1).Appli_Nb_Bornes_Used
            If IsBitTrue(_Bornes, i) Then
                Borne = 2 ^ (i - 1)

                If reqWhereBornes <> "" Then
                    reqWhereBornes &= Chr(9) & Chr(9) & "OR "
                End If

                reqWhereBornes &= "RSV_Passage.Passage_Borne_Self & " & Borne & " = " & Borne & " "
            End If
        Next

        req = "SELECT Min(RSV_Passage.Passage_Reserv_Pour) AS nextRsv "
        req &= "FROM RSV_Passage "
        req &= "	INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id "
        req &= "WHERE RSV_Passage.Passage_Ok "

        If _Hote_Id <> -1 Then
            req &= " AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
        Else
            req &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        req &= " AND RSV_Passage.Appli_Id = " & _Appli_Id & " "
        req &= " AND RSV_Passage.Passage_Usage = " & _Usage & " "

        ' Same cut-off hours as GetNbReservFutur's prepared branch: 9, 12, 20, and 12 for other
        ' meals. Once the cut-off has passed, today's reservation is no longer treated as
        ' upcoming.
        Dim HeureDebut As Integer = 12
        Select Case _Usage
            Case Usage.Petit_Dejeuner
                HeureDebut = 9
            Case Usage.Dejeuner
                HeureDebut = 12
            Case Usage.Diner
                HeureDebut = 20
        End Select

        If _DateDebut.Date = Now.Date Then
            If Now.Hour >= HeureDebut Then
                req &= " AND RSV_Passage.Passage_Reserv_Pour >= " & ToDateBDD(_DateDebut.AddDays(1))
            Else
                req &= " AND RSV_Passage.Passage_Reserv_Pour >= " & ToDateBDD(_DateDebut)
            End If
        Else
            req &= " AND RSV_Passage.Passage_Reserv_Pour >= " & ToDateBDD(_DateDebut)
        End If

        req &= " AND (" & reqWhereBornes

        If reqWhereBornes <> "" Then
            req &= Chr(9) & Chr(9) & "OR "
        End If

        req &= "RSV_Passage.Passage_Borne_Self = 0 "
        req &= "		OR RSV_Passage.Passage_Borne_Self IS Null) "

        If Not BDD.ExecuteSelect(req, "NextReserv", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' MIN over no rows still returns one row holding null, hence the IsDBNull test before
            ' CDate.
            If ds.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables(0).Rows(0)("nextRsv")) Then
                Return CDate(ds.Tables(0).Rows(0)("nextRsv"))
            Else
                Return Nothing
            End If
        End If

    End Function

    ''' <summary>
    ''' Uses the same filters and cut-off hours as GetNextReserv but returns every matching date,
    ''' one per reservation row, so a day reserved twice appears twice. The dates keep the order the
    ''' database returns. A failed query returns the empty list without a message box.
    ''' </summary>
    Public Shared Function GetListDateReservFutur(ByVal _Hote_Id As Integer, ByVal _DateDebut As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Bornes As Integer) As List(Of Date)

        Dim ds As New DataSet

        Dim reqWhereBornes As String = ""
        Dim i As Integer
        Dim Borne As Integer
        Dim retour As New List(Of Date)

        For i = 1 To ListAppli.Item(1).Appli_Nb_Bornes_Used
            If IsBitTrue(_Bornes, i) Then
                Borne = 2 ^ (i - 1)

                If reqWhereBornes <> "" Then
                    reqWhereBornes &= Chr(9) & Chr(9) & "OR "
                End If

                reqWhereBornes &= "RSV_Passage.Passage_Borne_Self & " & Borne & " = " & Borne & " "
            End If
        Next

        Dim req As String
        req = "SELECT Passage_Reserv_Pour "
        req &= "FROM RSV_Passage "
        req &= "	INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id "
        req &= "WHERE RSV_Passage.Passage_Ok "

        If _Hote_Id <> -1 Then
            req &= " AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
        Else
            req &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        req &= " AND RSV_Passage.Appli_Id = " & _Appli_Id & " "
        req &= " AND RSV_Passage.Passage_Usage = " & _Usage & " "

        Dim HeureDebut As Integer = 12
        Select Case _Usage
            Case Usage.Petit_Dejeuner
                HeureDebut = 9
            Case Usage.Dejeuner
                HeureDebut = 12
            Case Usage.Diner
                HeureDebut = 20
        End Select

        If _DateDebut.Date = Now.Date Then
            If Now.Hour >= HeureDebut Then
                req &= " AND RSV_Passage.Passage_Reserv_Pour >= " & ToDateBDD(_DateDebut.AddDays(1))
            Else
                req &= " AND RSV_Passage.Passage_Reserv_Pour >= " & ToDateBDD(_DateDebut)
            End If
        Else
            req &= " AND RSV_Passage.Passage_Reserv_Pour >= " & ToDateBDD(_DateDebut)
        End If

        req &= " AND (" & reqWhereBornes

        If reqWhereBornes <> "" Then
            req &= Chr(9) & Chr(9) & "OR "
        End If

        req &= "RSV_Passage.Passage_Borne_Self = 0 "
        req &= "		OR RSV_Passage.Passage_Borne_Self IS Null) "

        If Not BDD.ExecuteSelect(req, "ListeDatesReservFutur", ds) Then
            Return retour
        Else
            For Each dr As DataRow In ds.Tables(0).Rows
                retour.Add(CDate(dr("Passage_Reserv_Pour")))
            Next
        End If

        Return retour

    End Function

#End Region

#Region "Etat des reservations"

    ''' <summary>
    ''' Decides whether the host may reserve at terminal _NumBorne at the moment _Jour. Without a
    ''' report, the first refusing check returns False. With _WithRapport, every check runs, each
    ''' refusal adds 1 to Num_Prestation, and the final verdict and summary are written to
    ''' Variables.Rapport. Most refusals add their own report line in both modes.
    ''' </summary>
    Public Shared Function IsAccesPermisReserv(ByVal _Hote_Id As Integer, ByVal _TypeHote As TypeHote, ByVal _Etab_Id As Integer, _
                                               ByVal _Jour As Date, ByVal _NumBorne As Integer, ByVal _WithRapport As Boolean) As Boolean

        Dim Acces As Boolean = False
        Dim AppliReserv As Appli
        Dim BorneReserv As Integer
        Dim UsageReserv As Usage

        ' Number of refusals collected in report mode; zero at the end means access is granted.
        Dim Num_Prestation As Integer = 0
        Dim dateDebut As Date = Nothing

        ' Pass-card hosts skip every check and fall through to the final verdict, which grants
        ' access.
        If IsCartePass(_Hote_Id) Then
        Else
            Dim ExploitSelf As TSF_ExploitSelf = Variables.ListExploitSelf(_Etab_Id)
            Dim ConfReserv As RSV_Config = Variables.ListConfigReserv(_Etab_Id)

            Dim compte As CompteAffecte

            Dim PrestationOK As Integer

            Dim Num_Semaine As Integer
            ' Week number of the requested moment, used by the planned-meal lookups below.
            Num_Semaine = GetSemaine(_Jour)

            ' With no reservation configuration for the establishment, there is no way to
            ' continue; in report mode the function falls through to the verdict with one refusal.
            If ConfReserv Is Nothing Then
                Variables.Rapport.Add(rmErreur.GetObject("ConfigReservKo"), Color.Red)
                If Not _WithRapport Then
                    Return False
                Else
                    Num_Prestation += 1
                End If
            Else

                ' Determiner la date à reserver
                dateDebut = GetDateReservPour(_NumBorne, _Etab_Id, _Jour, _TypeHote, AppliReserv, UsageReserv, BorneReserv)
                ' No window is open for this terminal, host type and time, so no meal date exists
                ' and the remaining checks are skipped.
                If dateDebut = Nothing Then
                    Variables.Rapport.Add(rmErreur.GetObject("DateReservKo"), Color.Red)
                    If Not _WithRapport Then
                        Return False
                    Else
                        Num_Prestation += 1
                    End If

                Else

                    Dim reqHote As String
                    reqHote = "SELECT Hote_Mode, HoteProfil_Reserve, HoteProfil_Self, HoteProfil_Forfait_Module "
                    reqHote &= "FROM TSF_Hote "
                    reqHote &= "INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
                    reqHote &= "WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "

                    Dim ds As New DataSet
                    If Not BDD.ExecuteSelect(reqHote, "Liste", ds) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else 'traitement généraux fonction de l'acte
                        ' Rows(0) is read directly, so the host needs a TSF_HoteProfil row. ToInt
                        ' turns the profile fields into the bit masks tested below.
                        Dim Reserv_Profil As Integer = ToInt(ds.Tables(0).Rows(0)("HoteProfil_Reserve"))
                        Dim Self_Profil As Integer = ToInt(ds.Tables(0).Rows(0)("HoteProfil_Self"))
                        Dim Hote_Mode As Mode = ds.Tables(0).Rows(0)("Hote_Mode")

                        ' A dispensed host skips all further checks because of the ElseIf chain;
                        ' without a report it is accepted at once.
                        If IsReservDispense(Reserv_Profil) Then
                            Variables.Rapport.Add(rmErreur.GetString("DispenseReserv"), Color.Red)
                            If Not _WithRapport Then
                                Return True
                            Else
                                Num_Prestation += 1
                            End If
                        ElseIf Not IsReservActive(_Etab_Id, _TypeHote, Hote_Mode, SiDbNull(ds.Tables(0).Rows(0)("HoteProfil_Forfait_Module"), RetourDbNull.Zero), dateDebut) Then
                            Variables.Rapport.Add(rmErreur.GetString("ReservActive"), Color.Red)
                            If Not _WithRapport Then
                                Return False
                            Else
                                Num_Prestation += 1
                            End If
                        Else

                            If IsReservIntendance(Reserv_Profil) Then
                                Variables.Rapport.Add(rmErreur.GetObject("ReservIntendance"), Color.Red)
                                If Not _WithRapport Then
                                    Return False
                                Else
                                    Num_Prestation += 1
                                End If
                            End If

                            If Not IsPresent(_Hote_Id, dateDebut) Then
                                Variables.Rapport.Add(rmErreur.GetObject("HoteNonPresentRepasKo"), Color.Red)
                                If Not _WithRapport Then
                                    Return False
                                Else
                                    Num_Prestation += 1
                                End If
                            End If

                            ' Bit 18 of the exploitation authorisations turns off the opposition
                            ' check. IsInOpposition adds no report line here.
                            If Not IsBitTrue(ExploitSelf.ExploitSelf_Autorisations, 18) AndAlso IsInOpposition(_Hote_Id, dateDebut, AppliReserv, UsageReserv, BorneReserv) Then
                                If Not _WithRapport Then
                                    Return False
                                Else
                                    Num_Prestation += 1
                                End If
                            End If

                            ' The planned-meal check is skipped when bit 19 is set, when the
                            ' establishment allows unplanned meals, or when the profile does.
                            If Not IsBitTrue(ExploitSelf.ExploitSelf_Autorisations, 19) AndAlso Not IsReservEtabRepasNonPrevu(_Etab_Id, _TypeHote) AndAlso Not IsReservRepasNonPrevu(Reserv_Profil) Then
                                Dim PrevuOK As Boolean = False
                                ' When BorneReserv covers every terminal in use (2^n − 1, for
                                ' example 7 for three terminals), one lookup without a terminal is
                                ' enough. Otherwise each selected terminal is tried until one has
                                ' the meal planned.
                                If (2 ^ Variables.ListAppli.Item(1).Appli_Nb_Bornes_Used) - 1 = BorneReserv Then
                                    PrevuOK = Resto.IsRepasPrevu(_Hote_Id, dateDebut, UsageReserv, Num_Semaine)
                                Else
                                    For PrestationOK = 1 To Variables.ListAppli.Item(1).Appli_Nb_Bornes_Used
                                        If IsBitTrue(BorneReserv, PrestationOK) Then
                                            PrevuOK = Resto.IsRepasPrevu(_Hote_Id, dateDebut, UsageReserv, PrestationOK, Num_Semaine, Appli.Self)
                                            If PrevuOK Then
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                If Not PrevuOK Then
                                    If Not _WithRapport Then
                                        Return False
                                    Else
                                        Num_Prestation += 1
                                    End If
                                End If
                            End If

                            ' Unless the establishment allows multiple reservations: a host
                            ' without the multiple flag is refused when a reservation already
                            ' exists for that date and meal. Otherwise the existing count is
                            ' compared with the number of passages allowed for the host type and
                            ' mode.
                            If Not IsReservEtabMultiple(_Etab_Id, _TypeHote) Then
                                If Not IsReservMultiple(Reserv_Profil) AndAlso GetTotalReserv(_Hote_Id, _Etab_Id, dateDebut, AppliReserv, UsageReserv) > 0 Then
                                    If GetTotalReserv(_Hote_Id, _Etab_Id, dateDebut, AppliReserv, UsageReserv) > 0 Then
                                        'Si le parametrage de la borne indique une seule reservation
                                        Variables.Rapport.Add(rmErreur.GetObject("DejaReserve"), Color.Red)
                                        If Not _WithRapport Then
                                            Return False
                                        Else
                                            Num_Prestation += 1
                                        End If
                                    End If
                                Else
                                    If GetTotalReserv(_Hote_Id, _Etab_Id, dateDebut, AppliReserv, UsageReserv) >= Resto.GetExploitSelf_NbPassageAutorise(_TypeHote, Hote_Mode, _Etab_Id) Then
                                        'Si le parametrage de la borne indique un nombre de passages déjà comptabilisés
                                        Variables.Rapport.Add(rmErreur.GetObject("PassageMultipleKo"), Color.Red)
                                        If Not _WithRapport Then
                                            Return False
                                        Else
                                            Num_Prestation += 1
                                        End If
                                    End If
                                End If

                            End If

                            ' The host must have a defined tariff for this meal on the reserved
                            ' terminals, for the self application.
                            If Not Resto.IsTarifDefini(_Hote_Id, dateDebut, Appli.Self, UsageReserv, BorneReserv) Then
                                ' Valider lorsque le tarif existe pour le forfait et le repas etudié. 
                                Variables.Rapport.Add(rmErreur.GetString("TarifNonDefinit"), Color.Red)
                                If Not _WithRapport Then
                                    Return False
                                Else
                                    Num_Prestation += 1
                                End If
                            End If

                            ' See IsQuotaOk: one terminal passing its quota is enough.
                            If Not IsQuotaOk(_Hote_Id, dateDebut, Appli.Self, UsageReserv, BorneReserv) Then
                                Variables.Rapport.Add(rmErreur.GetObject("QuotaKo"), Color.Red)
                                If Not _WithRapport Then
                                    Return False
                                Else
                                    Num_Prestation += 1
                                End If
                            End If

                            ' The balance check is skipped when the establishment allows a
                            ' negative balance, when the profile waives it, or when bit 6 of the
                            ' self profile is set.
                            If Not IsReservEtabSoldeNegatif(_Etab_Id, _TypeHote) AndAlso Not IsReservSoldeInsuffisant(Reserv_Profil) AndAlso Not IsBitTrue(Self_Profil, 6) Then

                                Dim Solde As Integer = 0
                                Dim PrixRepas As Integer = 0
                                Dim NbRepasAutorise As Integer = 1
                                Dim Neg As Boolean = False

                                ' The account category follows the host type. NbRepasAutorise
                                ' becomes 1 minus the number of meals allowed on credit, and Neg
                                ' records whether any credit is allowed. Other host types keep 1
                                ' and no credit.
                                Select Case _TypeHote
                                    Case TypeHote.Eleve
                                        compte = CompteAffecte.SelfEleves
                                        NbRepasAutorise -= ExploitSelf.ExploitSelf_NbRepasNeg_Elv
                                        Neg = (ExploitSelf.ExploitSelf_NbRepasNeg_Elv > 0)
                                    Case TypeHote.Commensal
                                        compte = CompteAffecte.SelfCommensaux
                                        NbRepasAutorise -= ExploitSelf.ExploitSelf_NbRepasNeg_Com
                                        Neg = (ExploitSelf.ExploitSelf_NbRepasNeg_Com > 0)
                                    Case TypeHote.Stagiaire
                                        compte = CompteAffecte.SelfStagiaires
                                        NbRepasAutorise -= ExploitSelf.ExploitSelf_NbRepasNeg_Stg
                                        Neg = (ExploitSelf.ExploitSelf_NbRepasNeg_Stg > 0)
                                End Select

                                Dim RepasPrevu As Integer

                                ' Only forfait hosts, and forfait-module hosts whose day bit is
                                ' set for the meal date, are checked against their balance. The
                                ' day bit is DayOfWeek + 1, so Sunday is bit 1 and Saturday is bit
                                ' 7.
                                If CInt(ds.Tables(0).Rows(0)("Hote_Mode")) = Mode.Forfait OrElse IsBitTrue(ds.Tables(0).Rows(0)("HoteProfil_Forfait_Module"), dateDebut.DayOfWeek + 1) Then
                                    Solde = GetSoldeCompte(GetDefaultCompte(_Etab_Id, compte, 4), _Hote_Id)
                                    ' The price used is the one of the first terminal in
                                    ' BorneReserv.
                                    PrixRepas = GetPrixRepas(_Hote_Id, Appli.Self, UsageReserv, GetFirstBorne(BorneReserv, Appli.Self))
                                    Acces = Solde < PrixRepas
                                    ' Without credit, the required margin is reset to exactly one
                                    ' meal.
                                    NbRepasAutorise = IIf(Neg, NbRepasAutorise, 1)

                                    ' Future reservations from now on that fall on forfait-module
                                    ' days are counted as meals already committed against the
                                    ' balance.
                                    Dim ListDateReserv As List(Of Date) = GetListDateReservFutur(_Hote_Id, Now, AppliReserv, UsageReserv, BorneReserv)
                                    RepasPrevu = 0
                                    Dim uneDate As Date
                                    For Each uneDate In ListDateReserv
                                        If IsBitTrue(ds.Tables(0).Rows(0)("HoteProfil_Forfait_Module"), uneDate.DayOfWeek + 1) Then
                                            RepasPrevu += 1
                                        End If
                                    Next

                                    ' Worked example in hundredths: balance 1000, price 350, 2
                                    ' meals already committed. With 2 meals allowed on credit,
                                    ' NbRepasAutorise is −1, and 1000 − 700 = 300 ≥ −350 grants
                                    ' access. Without credit the requirement is 300 ≥ 350, so
                                    ' access is refused. A price of 0 always grants access.
                                    If PrixRepas = 0 OrElse (Solde - RepasPrevu * PrixRepas) >= (PrixRepas * NbRepasAutorise) Then
                                        Acces = True
                                    Else
                                        Acces = False
                                    End If

                                    If Not Acces Then
                                        ' The balance is stored in hundredths and shown with two
                                        ' decimals.
                                        Variables.Rapport.Add(rmErreur.GetObject("SoldeInsuffisant") & " (" & String.Format("{0:###0.00}", Solde / 100) & ")", Color.Red)
                                        If Not _WithRapport Then
                                            Return False
                                        Else
                                            Num_Prestation += 1
                                        End If
                                    End If

                                End If

                            End If

                        End If

                    End If
                End If
            End If
        End If

        ' Without a report, reaching this point means no check refused access.
        If Not _WithRapport Then
            Return True
        Else
            If Num_Prestation = 0 Then
                Variables.Rapport.Add(rmErreur.GetObject("AccesPermisReservOk"), Color.Green, Drawing.FontStyle.Bold)
                ' Building the summary line is wrapped in Try, so a missing resource or list entry
                ' only drops that line and the verdict stays True.
                Try
                    If dateDebut <> Nothing Then
                        Dim rmUsage As New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
                        Dim rmAppli As New System.Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)
                        Dim strMsg As String = rmUsage.GetString(UsageReserv)
                        strMsg &= " (" & rmAppli.GetString(AppliReserv) & ")"
                        strMsg &= " du " & dateDebut.ToShortDateString
                        ' Terminal numbers are listed only when the reserved application uses more
                        ' than one terminal; a mask of 5 prints "1,3".
                        If Variables.ListAppli.Item(AppliReserv).Appli_Nb_Bornes_Used > 1 Then
                            Dim strBorneReserv As String = ""
                            Dim i As Integer = 0
                            For i = 1 To Variables.ListAppli.Item(AppliReserv).Appli_Nb_Bornes_Used
                                If IsBitTrue(BorneReserv, i) Then
                                    If strBorneReserv.Length > 0 Then
                                        strBorneReserv &= ","
                                    End If
                                    strBorneReserv &= i
                                End If
                            Next
                            strMsg &= " (Bornes : " & strBorneReserv & ")"
                        End If

                        Variables.Rapport.Add(strMsg, Color.Green, Drawing.FontStyle.Bold)
                    End If
                Catch ex As Exception
                End Try

                Return True
            Else
                Variables.Rapport.Add(rmErreur.GetObject("AccesPermisReservKo"), Color.Red, Drawing.FontStyle.Bold)
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Non-report variant: returns at the first refusal, and the refusal texts still go to
    ''' Variables.Rapport.
    ''' </summary>
    Public Shared Function IsAccesPermisReserv(ByVal _Hote_Id As Integer, ByVal _TypeHote As TypeHote, ByVal _Etab_Id As Integer, _
                                               ByVal _Jour As Date, ByVal _NumBorne As Integer) As Boolean

        Return IsAccesPermisReserv(_Hote_Id, _TypeHote, _Etab_Id, _Jour, _NumBorne, False)

    End Function

    ''' <summary>
    ''' Accepts when at least one terminal selected in _BorneSelfReserv passes Journal.IsQuotaOK
    ''' with that terminal's own meal price. With no selected bit within the terminal count, the
    ''' result is False.
    ''' </summary>
    Public Shared Function IsQuotaOk(ByVal _Hote_Id As Integer, ByVal _DateReserv As Date, ByVal _AppliReserv As Appli, ByVal _UsageReserv As Usage, ByVal _BorneSelfReserv As Integer) As Boolean

        Dim PrixRepas As Integer = 0
        Dim i As Integer = 0

        For i = 1 To Variables.ListAppli.Item(_AppliReserv).Appli_Nb_Bornes_Used
            If IsBitTrue(_BorneSelfReserv, i) Then
                PrixRepas = GetPrixRepas(_Hote_Id, _AppliReserv, _UsageReserv, i)
                If Journal.IsQuotaOK(_Hote_Id, _DateReserv, _AppliReserv, _UsageReserv, i, 0, PrixRepas, True, 0, 0, "") Then
                    Return True
                End If
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' True if the host has any valid reservation for that day and meal, on any terminal.
    ''' </summary>
    Public Shared Function IsRepasReserv(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage) As Boolean

        Return IsRepasReserv(_Hote_Id, _Jour, _Appli_Id, _Usage, -1)

    End Function

    ''' <summary>
    ''' With _NumBorne −1, any valid reservation row is enough. Otherwise the reservations already
    ''' consumed by passages that day are discounted, and the function checks whether one still
    ''' usable on _NumBorne remains. Returns False when there is no reservation or the query fails.
    ''' </summary>
    Public Shared Function IsRepasReserv(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _NumBorne As Integer) As Boolean

        Dim ds As New DataSet

        Dim req As String
        req = "SELECT Passage_Borne_Self "
        req &= "FROM RSV_Passage "
        req &= "WHERE Passage_Ok "
        req &= "	AND Hote_Id = " & _Hote_Id & " "
        req &= "	AND Appli_Id = " & _Appli_Id & " "
        req &= "	AND Passage_Usage = " & _Usage & " "
        req &= "	AND Passage_Reserv_Pour = " & ToDateBDD(_Jour) & " "
        ' The descending order puts terminal-bound rows first, so the removal loop, which scans
        ' from the end, consumes the rows with the lowest masks, and those with mask 0, first.
        req &= "	ORDER BY Passage_Borne_Self DESC "

        If Not bdd.ExecuteSelect(req, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            Dim Reserv_borne As Integer
            Dim drReserv As DataRow
            If ds.Tables(0).Rows.Count > 0 Then
                If _NumBorne = -1 Then
                    Return True
                Else
                    Reserv_borne = 0
                    For Each drReserv In ds.Tables(0).Rows
                        ' Union of every reserved terminal; unbound rows add no bit.
                        Reserv_borne = Reserv_borne Or CInt(SiDbNull(drReserv("Passage_Borne_Self"), RetourDbNull.Zero))
                    Next
                    Dim i As Integer = 1
                    ' Each terminal number from 1 to 20 found in the union gets its passages for
                    ' the day counted. That many matching reservations, on that terminal or
                    ' unbound, are then removed as already used.
                    For i = 1 To 20
                        If IsBitTrue(Reserv_borne, i) Then
                            Dim NbPassage As Integer = Resto.GetNbPassages(_Hote_Id, GetActe(_Appli_Id), _Usage, New Date(_Jour.Year, _Jour.Month, _Jour.Day, 0, 0, 0), New Date(_Jour.Year, _Jour.Month, _Jour.Day, 0, 0, 0).AddDays(1), i)
                            Dim j As Integer
                            For j = ds.Tables(0).Rows.Count - 1 To 0 Step -1
                                If NbPassage <= 0 Then
                                    Exit For
                                Else
                                    drReserv = ds.Tables(0).Rows(j)
                                    If SiDbNull(drReserv("Passage_Borne_Self"), RetourDbNull.Zero) = 0 OrElse IsBitTrue(drReserv("Passage_Borne_Self"), i) Then
                                        ds.Tables(0).Rows.RemoveAt(j)
                                        NbPassage -= 1
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' Worked example: reservations with masks 1 and 0, and one passage on terminal
                    ' 1. The row with mask 0 is removed, and the row with mask 1 remains.
                    ' _NumBorne 1 then gives True and _NumBorne 2 gives False.
                    For Each drReserv In ds.Tables(0).Rows
                        If SiDbNull(drReserv("Passage_Borne_Self"), RetourDbNull.Zero) = 0 OrElse IsBitTrue(drReserv("Passage_Borne_Self"), _NumBorne) Then
                            Return True
                        End If
                    Next

                    Return False

                End If
            Else
                Return False
            End If
        End If

    End Function

#End Region

#Region "Proprietes"

    ''' <summary>
    ''' Maps the host's payment mode to an establishment flag: Forfait uses the forfait flag and
    ''' Argent uses the money flag. ForfaitModule uses the money flag on days whose bit (DayOfWeek +
    ''' 1) is set and the forfait flag otherwise. Any other mode returns False.
    ''' </summary>
    Public Shared Function IsReservActive(ByVal _Etab_Id As Integer, ByVal _TypeHote As TypeHote, ByVal _Mode As Mode, ByVal _Forfait_Module As Integer, ByVal _Date As Date) As Boolean
        Select Case _Mode
            Case Mode.Forfait
                Return IsReservEtabForfait(_Etab_Id, _TypeHote)
            Case Mode.Argent
                Return IsReservEtabArgent(_Etab_Id, _TypeHote)
            Case Mode.ForfaitModule
                If IsBitTrue(_Forfait_Module, _Date.DayOfWeek + 1) Then
                    Return IsReservEtabArgent(_Etab_Id, _TypeHote)
                Else
                    Return IsReservEtabForfait(_Etab_Id, _TypeHote)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Profile flags are bits of HoteProfil_Reserve: 1 dispensed, 2 intendance, 3 multiple, 4 meal
    ''' not planned, 5 debited, 6 insufficient balance. Each ById variant reads the mask through
    ''' GetProfil, which yields 0 on failure, so every flag is then False.
    ''' </summary>
    Public Shared Function IsReservDebite(ByVal _HoteProfil_Reserve As Integer) As Boolean

        Return IsBitTrue(_HoteProfil_Reserve, 5)

    End Function

    Public Shared Function IsReservDebiteById(ByVal _Hote_Id As Integer) As Boolean

        Return IsReservDebite(GetProfil(_Hote_Id))

    End Function

    Public Shared Function IsReservDispense(ByVal _HoteProfil_Reserve As Integer) As Boolean

        Return IsBitTrue(_HoteProfil_Reserve, 1)

    End Function

    Public Shared Function IsReservDispenseById(ByVal _Hote_Id As Integer) As Boolean

        Return IsReservDispense(GetProfil(_Hote_Id))

    End Function

    ''' <summary>
    ''' Tells whether every reservation window open at _Heure for application 1 leads to one and the
    ''' same meal and date. The nearest meal and its date are returned through _Repas and
    ''' _DateRepas, chosen as in GetNextRepas but with each row's own establishment. A query failure
    ''' returns False.
    ''' </summary>
    Public Shared Function IsReservEnCoursUnique(ByVal _NumBorne As Integer, ByVal _Heure As Date, ByRef _Repas As Usage, ByRef _DateRepas As Date) As Boolean

        Dim req As String

        req = "SELECT * "
        req &= "FROM RSV_Reserv "
        req &= "WHERE Appli_Id = 1 "
        req &= "AND Reserv_Jour_Reserv = " & _Heure.DayOfWeek & " "
        req &= "AND Reserv_Debut <= '" & _Heure.TimeOfDay.ToString & "' "
        req &= "AND Reserv_Fin >= '" & _Heure.TimeOfDay.ToString & "' "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(req, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            ' No open window counts as unique: the meal is Usage.Tous, the date is Nothing and the
            ' result is True.
            If ds.Tables(0).Rows.Count = 0 Then
                _Repas = Usage.Tous
                _DateRepas = Nothing
                Return True
            Else
                Dim Res As Boolean = True
                Dim dr As DataRow
                Dim Repas As Usage
                Dim retour As Date
                Dim NextRepas As Date

                For Each dr In ds.Tables(0).Rows

                    Select Case dr("Reserv_Pour")
                        Case AujourdhuiDemain.Aujourdhui
                            NextRepas = GetNextJourEcole(dr("Etab_Id"), Now, 0)
                        Case AujourdhuiDemain.Demain
                            NextRepas = GetNextJourEcole(dr("Etab_Id"), Now, 1)
                        Case AujourdhuiDemain.ApresDemain
                            NextRepas = GetNextJourEcole(dr("Etab_Id"), Now, 2)
                    End Select
                    ' Res becomes False as soon as a row's date or meal differs from the best pair
                    ' found so far. The first row never sets it, because retour is still Nothing
                    ' then.
                    If retour <> Nothing AndAlso (retour <> NextRepas OrElse Repas <> CInt(dr("Reserv_Usage"))) Then
                        Res = False
                    End If
                    If retour = Nothing OrElse retour > NextRepas Then
                        retour = NextRepas
                        Repas = CInt(dr("Reserv_Usage"))
                    ElseIf retour = NextRepas AndAlso Repas > CInt(dr("Reserv_Usage")) Then
                        Repas = CInt(dr("Reserv_Usage"))
                    End If
                Next

                _Repas = Repas
                _DateRepas = retour

                Return Res

            End If
        End If

    End Function

    ''' <summary>
    ''' Establishment flags are bits of the configuration field for the host type: 1 forfait, 2
    ''' money, 3 debited, 4 meal not planned, 5 multiple, 6 negative balance. A missing
    ''' configuration, or a host type other than the three listed, gives False.
    ''' </summary>
    Public Shared Function IsReservEtabArgent(ByVal _Etab_Id As Integer, ByVal _TypeHote As TypeHote) As Boolean

        Dim RsvConf As RSV_Config = Variables.ListConfigReserv.Item(_Etab_Id)

        If RsvConf Is Nothing Then
            Return False
        End If
        Select Case _TypeHote
            Case TypeHote.Commensal : Return IsBitTrue(RsvConf.Config_Conf_Com, 2)
            Case TypeHote.Eleve : Return IsBitTrue(RsvConf.Config_Conf_Elv, 2)
            Case TypeHote.Stagiaire : Return IsBitTrue(RsvConf.Config_Conf_Stg, 2)
        End Select

    End Function

    Public Shared Function IsReservEtabDebite(ByVal _Etab_Id As Integer, ByVal _TypeHote As TypeHote) As Boolean

        Dim RsvConf As RSV_Config = Variables.ListConfigReserv.Item(_Etab_Id)

        If RsvConf Is Nothing Then
            Return False
        End If
        Select Case _TypeHote
            Case TypeHote.Commensal : Return IsBitTrue(RsvConf.Config_Conf_Com, 3)
            Case TypeHote.Eleve : Return IsBitTrue(RsvConf.Config_Conf_Elv, 3)
            Case TypeHote.Stagiaire : Return IsBitTrue(RsvConf.Config_Conf_Stg, 3)
        End Select

    End Function

    Public Shared Function IsReservEtabForfait(ByVal _Etab_Id As Integer, ByVal _TypeHote As TypeHote) As Boolean

        Dim RsvConf As RSV_Config = Variables.ListConfigReserv.Item(_Etab_Id)

        If RsvConf Is Nothing Then
            Return False
        End If
        Select Case _TypeHote
            Case TypeHote.Commensal : Return IsBitTrue(RsvConf.Config_Conf_Com, 1)
            Case TypeHote.Eleve : Return IsBitTrue(RsvConf.Config_Conf_Elv, 1)
            Case TypeHote.Stagiaire : Return IsBitTrue(RsvConf.Config_Conf_Stg, 1)
        End Select

    End Function

    Public Shared Function IsReservEtabMultiple(ByVal _Etab_Id As Integer, ByVal _TypeHote As TypeHote) As Boolean

        Dim RsvConf As RSV_Config = Variables.ListConfigReserv.Item(_Etab_Id)

        If RsvConf Is Nothing Then
            Return False
        End If
        Select Case _TypeHote
            Case TypeHote.Commensal : Return IsBitTrue(RsvConf.Config_Conf_Com, 5)
            Case TypeHote.Eleve : Return IsBitTrue(RsvConf.Config_Conf_Elv, 5)
            Case TypeHote.Stagiaire : Return IsBitTrue(RsvConf.Config_Conf_Stg, 5)
        End Select

    End Function

    Public Shared Function IsReservEtabRepasNonPrevu(ByVal _Etab_Id As Integer, ByVal _TypeHote As TypeHote) As Boolean

        Dim RsvConf As RSV_Config = Variables.ListConfigReserv.Item(_Etab_Id)

        If RsvConf Is Nothing Then
            Return False
        End If
        Select Case _TypeHote
            Case TypeHote.Commensal : Return IsBitTrue(RsvConf.Config_Conf_Com, 4)
            Case TypeHote.Eleve : Return IsBitTrue(RsvConf.Config_Conf_Elv, 4)
            Case TypeHote.Stagiaire : Return IsBitTrue(RsvConf.Config_Conf_Stg, 4)
        End Select

    End Function

    Public Shared Function IsReservEtabSoldeNegatif(ByVal _Etab_Id As Integer, ByVal _TypeHote As TypeHote) As Boolean

        Dim RsvConf As RSV_Config = Variables.ListConfigReserv.Item(_Etab_Id)

        If RsvConf Is Nothing Then
            Return False
        End If
        Select Case _TypeHote
            Case TypeHote.Commensal : Return IsBitTrue(RsvConf.Config_Conf_Com, 6)
            Case TypeHote.Eleve : Return IsBitTrue(RsvConf.Config_Conf_Elv, 6)
            Case TypeHote.Stagiaire : Return IsBitTrue(RsvConf.Config_Conf_Stg, 6)
        End Select

    End Function

    Public Shared Function IsReservIntendance(ByVal _HoteProfil_Reserve As Integer) As Boolean

        Return IsBitTrue(_HoteProfil_Reserve, 2)

    End Function

    Public Shared Function IsReservIntendanceById(ByVal _Hote_Id As Integer) As Boolean

        Return IsReservIntendance(GetProfil(_Hote_Id))

    End Function

    Public Shared Function IsReservMultiple(ByVal _HoteProfil_Reserve As Integer) As Boolean

        Return IsBitTrue(_HoteProfil_Reserve, 3)

    End Function

    Public Shared Function IsReservMultipleById(ByVal _Hote_Id As Integer) As Boolean

        Return IsReservMultiple(GetProfil(_Hote_Id))

    End Function

    Public Shared Function IsReservRepasNonPrevu(ByVal _HoteProfil_Reserve As Integer) As Boolean

        Return IsBitTrue(_HoteProfil_Reserve, 4)

    End Function

    Public Shared Function IsReservRepasNonPrevuById(ByVal _Hote_Id As Integer) As Boolean

        Return IsReservRepasNonPrevu(GetProfil(_Hote_Id))

    End Function

    Public Shared Function IsReservSoldeInsuffisant(ByVal _HoteProfil_Reserve As Integer) As Boolean

        Return IsBitTrue(_HoteProfil_Reserve, 6)

    End Function

    Public Shared Function IsReservSoldeInsuffisantById(ByVal _Hote_Id As Integer) As Boolean

        Return IsReservSoldeInsuffisant(GetProfil(_Hote_Id))

    End Function

#End Region

#Region "Enregistrement"

    ''' <summary>
    ''' SavePassage overloads fill the omitted terminal masks with -1, which is stored as Null. When
    ''' a terminal argument comes after _Manuel it is the reservation mask, and when it comes before
    ''' it is the self mask.
    ''' </summary>
    Public Shared Function SavePassage(ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _Date_Repas As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _Manuel As Boolean, ByVal _Local As Boolean, ByVal _NumSerie As String, ByVal _Debit As Boolean) As Boolean

        Return SavePassage(_Hote_Id, _Etab_Id, _Date_Repas, _Appli, _Usage, -1, -1, _Manuel, _Local, _NumSerie, _Debit)

    End Function

    Public Shared Function SavePassage(ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _Date_Repas As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _Manuel As Boolean, ByVal _BorneReserv As Integer, ByVal _Local As Boolean, ByVal _NumSerie As String, ByVal _Debit As Boolean) As Boolean

        Return SavePassage(_Hote_Id, _Etab_Id, _Date_Repas, _Appli, _Usage, -1, _BorneReserv, _Manuel, _Local, _NumSerie, _Debit)

    End Function

    Public Shared Function SavePassage(ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _Date_Repas As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _BorneSelf As Integer, ByVal _Manuel As Boolean, ByVal _Local As Boolean, ByVal _NumSerie As String, ByVal _Debit As Boolean) As Boolean

        Return SavePassage(_Hote_Id, _Etab_Id, _Date_Repas, _Appli, _Usage, _BorneSelf, -1, _Manuel, _Local, _NumSerie, _Debit)

    End Function

    Public Shared Function SavePassage(ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _Date_Repas As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _BorneSelf As Integer, ByVal _BorneReserv As Integer, ByVal _Manuel As Boolean, ByVal _Local As Boolean, ByVal _NumSerie As String, ByVal _Debit As Boolean) As Boolean

        ' Uses the shared BDD connection and shows message boxes on failure.
        Return SavePassage(BDD, True, _Hote_Id, _Etab_Id, _Date_Repas, _Appli, _Usage, _BorneSelf, _BorneReserv, _Manuel, _Local, _NumSerie, _Debit)

    End Function

    ''' <summary>
    ''' Same as the caller-connection version with no self terminal.
    ''' </summary>
    Public Shared Function SavePassage(ByVal _BDD As BddNpgsql, ByVal _MessageErreur As Boolean, ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _Date_Repas As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _Manuel As Boolean, ByVal _BorneReserv As Integer, ByVal _Local As Boolean, ByVal _NumSerie As String, ByVal _Debit As Boolean) As Boolean

        Return SavePassage(_BDD, _MessageErreur, _Hote_Id, _Etab_Id, _Date_Repas, _Appli, _Usage, -1, _BorneReserv, _Manuel, _Local, _NumSerie, _Debit)

    End Function


    ''' <summary>
    ''' Gets a new id from NextId first and then inserts a valid reservation row dated now, with
    ''' Passage_Anomalie Null. A -1 terminal mask is stored as Null. _NumSerie goes into the SQL as
    ''' written, so callers pass an already quoted literal or the word Null.
    ''' </summary>
    Public Shared Function SavePassage(ByVal _BDD As BddNpgsql, ByVal _MessageErreur As Boolean, ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _Date_Repas As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _BorneSelf As Integer, ByVal _BorneReserv As Integer, ByVal _Manuel As Boolean, ByVal _Local As Boolean, ByVal _NumSerie As String, ByVal _Debit As Boolean) As Boolean

        Dim dsReserv As New DataSet
        If Not _BDD.ExecuteStoredProcedure("SELECT NextId('RSV_Passage')", dsReserv, False) Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If

        ' The new id is the first column of the first row returned by NextId.
        Dim Passage_Id As Integer = dsReserv.Tables(0).Rows(0)(0)

        Dim strReq As String
        strReq = "INSERT INTO RSV_Passage "
        strReq &= "(Passage_Id, Hote_Id, Appli_Id, Passage_Usage, Passage_Reserv_Manuel, Passage_Reserv_Le, Passage_Reserv_Pour, Passage_Borne_Self, Passage_Borne_Reserv, Passage_Local, Passage_Num_Serie, Passage_Ok, Passage_Anomalie) "
        strReq &= "VALUES ("
        strReq &= Passage_Id & ", "
        strReq &= _Hote_Id & ", "
        strReq &= _Appli & ", "
        strReq &= _Usage & ", "
        ' Booleans are concatenated as True or False, which PostgreSQL accepts as boolean
        ' literals.
        strReq &= _Manuel & ", "
        strReq &= ToDateBDD(Now) & ", "
        strReq &= ToDateBDD(_Date_Repas) & ", "
        If _BorneSelf <> -1 Then
            strReq &= _BorneSelf & ", "
        Else
            strReq &= "Null, "
        End If

        If _BorneReserv <> -1 Then
            strReq &= _BorneReserv & ", "
        Else
            strReq &= "Null, "
        End If
        strReq &= _Local & ", "
        strReq &= _NumSerie & ", "
        strReq &= "True, "
        strReq &= "Null "
        strReq &= ")"

        If Not _BDD.ExecuteInsert(strReq) Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Réservation reçue d'un service en ligne pour le repas _Usage du jour _Date_Repas, sur les
    ''' bornes de réservation _BorneReserv. Elle est datée de son enregistrement, comme les autres.
    ''' </summary>
    Public Shared Function SavePassage(ByVal _Hote_Id As Integer, ByVal _Reserv_Le As Date, ByVal _Date_Repas As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _BorneReserv As Integer) As Boolean

        ' Online reservations have no establishment and no self terminal, are neither manual nor
        ' local, use the literal Null as serial, and show no message box.
        Return SavePassage(BDD, False, _Hote_Id, -1, _Date_Repas, _Appli, _Usage, -1, _BorneReserv, False, False, "Null", False)

    End Function

    ''' <summary>
    ''' Supprime les réservations de l'hôte pour le repas _Usage du jour _Jour.
    ''' </summary>
    Public Shared Function DeletePassage(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli As Appli, ByVal _Usage As Usage) As Boolean

        ' Deletes every row matching the host, application, meal and day, whether valid or not;
        ' anomaly rows have a null meal and are not matched. Errors are returned as False without
        ' a message.
        Dim req As String
        req = "DELETE FROM RSV_Passage "
        req &= "WHERE Hote_Id = " & _Hote_Id & " "
        req &= "	AND Appli_Id = " & _Appli & " "
        req &= "	AND Passage_Usage = " & _Usage & " "
        req &= "	AND Passage_Reserv_Pour = " & ToDateBDD(_Jour.Date) & " "
        Return BDD.ExecuteDelete(req, False)

    End Function

    ''' <summary>
    ''' Uses the shared BDD connection and shows message boxes on failure.
    ''' </summary>
    Public Shared Function SaveAnomalie(ByVal _Hote_Id As Integer, ByVal _Appli As Appli, ByVal _BorneReserv As Integer, ByVal _Anomalie As Long, ByVal _Local As Boolean, ByVal _NumSerie As String) As Boolean

        Return SaveAnomalie(BDD, True, _Hote_Id, _Appli, _BorneReserv, _Anomalie, _Local, _NumSerie)

    End Function

    ''' <summary>
    ''' Writes an anomaly row in its own transaction: open, begin, insert, commit, close; the id
    ''' comes from NextId inside the INSERT. The meal, meal date and self terminal are Null and
    ''' Passage_Ok is False, so the counting queries, which all require Passage_Ok, ignore this row.
    ''' </summary>
    Public Shared Function SaveAnomalie(ByVal _BDD As BddNpgsql, ByVal _MessageErreur As Boolean, ByVal _Hote_Id As Integer, ByVal _Appli As Appli, ByVal _BorneReserv As Integer, ByVal _Anomalie As Long, ByVal _Local As Boolean, ByVal _NumSerie As String) As Boolean

        If Not _BDD.Open Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If

        If Not _BDD.BeginTransaction(False) Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If

        Dim strReq As String
        strReq = "INSERT INTO RSV_Passage "
        strReq &= Chr(9) & "(Passage_Id, Hote_Id, Appli_Id, Passage_Usage, Passage_Reserv_Manuel, Passage_Reserv_Le, Passage_Reserv_Pour, Passage_Borne_Self, Passage_Borne_Reserv, Passage_Local, Passage_Num_Serie, Passage_Ok, Passage_Anomalie) "
        strReq &= "VALUES ("
        strReq &= Chr(9) & "NextId('RSV_Passage'), "
        strReq &= _Hote_Id & ", "
        strReq &= _Appli & ", "
        strReq &= "Null, "
        strReq &= "False, "
        strReq &= ToDateBDD(Now) & ", "
        strReq &= Chr(9) & "Null, "
        strReq &= Chr(9) & "Null, "
        strReq &= _BorneReserv & ", "
        strReq &= _Local & ", "
        strReq &= _NumSerie & ", "
        strReq &= Chr(9) & "False, "
        strReq &= _Anomalie & " "
        strReq &= ")"

        If Not _BDD.ExecuteInsert(strReq, False) Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If

        If Not _BDD.CommitTransaction(False) Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If

        If Not _BDD.Close Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If

        Return True

    End Function

#End Region

#Region "Private"

    ''' <summary>
    ''' Reads the host's HoteProfil_Reserve mask, with null mapped to 0. A failed query shows a
    ''' message and returns 0, so every profile flag reads as False.
    ''' </summary>
    Private Shared Function GetProfil(ByVal _Hote_Id As Object) As Integer

        Dim req As String

        req = "SELECT HoteProfil_Reserve "
        req &= "FROM TSF_HoteProfil "
        req &= "WHERE Hote_Id = " & _Hote_Id & " "

        Dim ds As New DataSet
        If Not BDD.ExecuteSelect(req, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        Else
            Return SiDbNull(ds.Tables(0).Rows(0)("HoteProfil_Reserve"), RetourDbNull.Zero)
        End If

    End Function

#End Region

End Class
