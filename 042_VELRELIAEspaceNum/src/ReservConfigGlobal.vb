' Loads, for one start date, the data a reservation sync needs: the hosts allowed to pay or
' reserve, each with its open oppositions, and per-terminal reservation settings, cover limits,
' holidays and reservation counts. HotesAutorisesReserv fills itself in its constructor.
' ReservConfigGlobal loads the data shared by all hosts in its constructor. InitReservHote must
' then be called for each host before GetNbReserv or GetNbReservHorsKiosk, because it fills the
' terminal lists and the per-host "ReservHote" table they read. Lookups run on in-memory DataTable
' filters instead of querying again.
Imports VELRELIA.Conversion
Imports VELRELIA.[Global].Variables
Imports VELRELIA.EspaceNum.ServiceClient

''' <summary>
''' Sorted by Hote_Id, so enumeration returns hosts in ascending id order; the whole set is loaded
''' once by the constructor.
''' </summary>
Friend Class HotesAutorisesReserv
    Inherits SortedDictionary(Of Integer, Hote)
    Dim _Date_Debut As Date

    Sub New(ByVal dtDate As Date)
        ' Must be set before SelectHotesAutorises runs, because GetOppositions uses it as the
        ' cutoff for still-active oppositions.
        _Date_Debut = dtDate
        SelectHotesAutorises()
    End Sub

    Private Sub SelectHotesAutorises()

        Dim ds As DataSet = Nothing
        Const conSQLError As String = "[SelectHotesAutorises] "
        ' Each host row carries its own columns plus two computed ones, Compte_Id4 and
        ' HotePrixDej, which the Hote constructor receives through the DataRow.
        Dim strSQL As String = " SELECT H.Hote_Id, Hote_Carte_Expiration, Hote_EleCom, Hote_Mode, H.Etab_Id, HoteProfil_Reserve,"
        strSQL += " ExploitSelf_Autorisations, Hote_Cas_Particulier, HoteProfil_Self, HoteProfil_Forfait_Module,"
        strSQL += " ExploitSelf_Autorisations, Hote_Elenom, Hote_Elepre, HoteInfos_Mail1, HoteInfos_Mail2, HoteInfos_Mail2_Bis,"

        ' Compte_Id4 picks one account whose Compte_Cpt_Affect starts with '4', for the host's
        ' establishment and an application code chosen by CASE on Hote_Elecom; any other Elecom
        ' value makes the CASE NULL, so nothing matches and the column is NULL.
        strSQL += " (SELECT TSC_CptAffect.Compte_Id "
        strSQL += "   FROM TSC_CptAffect"
        strSQL += "   INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id "
        strSQL += " WHERE TSC_CptAffect.CptAffect_Application = (SELECT CASE H.Hote_Elecom"
        strSQL += "   WHEN 0 THEN 10 "
        strSQL += "   WHEN 1 THEN 12"
        strSQL += "   WHEN 2 THEN 11 END)"
        strSQL += " AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' AND H.Etab_Id = TSC_CptAffect.Etab_Id "
        strSQL += "   GROUP BY TSC_CptAffect.Compte_Id LIMIT 1) AS Compte_Id4,"
        'Récupération du tarif de la formule de l'hôte
        strSQL += " COALESCE("
        ' HotePrixDej takes the highest Prix_Montant among the host's tariffs for the filtered
        ' application and usage; COALESCE turns an absent price into 0.
        strSQL += "   ( SELECT  Max(Prix_Montant) as PrixDej  "
        strSQL += "       FROM TSC_HoteTarif"
        strSQL += "   	    INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id"
        strSQL += "           INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id        "
        strSQL += "       WHERE TSC_Tarif.Appli_Id = " & 1
        strSQL += "           AND TSC_Prix.Prix_Usage = " & 3
        strSQL += "           AND TSC_HoteTarif.Hote_Id = H.Hote_Id"
        strSQL += "       GROUP BY TSC_Tarif.Tarif_Id )"
        strSQL += "   , 0) As HotePrixDej "
        strSQL += " FROM TSF_Hote H"
        strSQL += "	INNER JOIN TSF_HoteInfos ON H.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        strSQL += "	INNER JOIN TSF_Etab ON H.Etab_Id = TSF_Etab.Etab_Id "
        strSQL += "	INNER JOIN TSF_ExploitSelf ON TSF_Etab.Etab_Id = TSF_ExploitSelf.Etab_Id "
        strSQL += "	INNER JOIN TSF_HoteProfil ON H.Hote_Id = TSF_HoteProfil.Hote_Id "
        ' The inner joins on both EspaceNum tables drop hosts or establishments with no EspaceNum
        ' record.
        strSQL += "   INNER JOIN INT_EtabEspaceNum ON H.Etab_Id = INT_EtabEspaceNum.Etab_Id"
        strSQL += "   INNER JOIN INT_HoteEspaceNum ON H.Hote_Id = INT_HoteEspaceNum.Hote_Id"
        strSQL += "   LEFT JOIN TSF_Division ON H.Division_Id = TSF_Division.Division_Id"
        ' A host is kept only if it may pay or reserve, has a non-empty login and password, its
        ' establishment has them too, and it is not blocked, deleted, hidden or flagged
        ' Carte_Pass.
        strSQL += " WHERE (HoteEspaceNum_AutorisePaiement OR HoteEspaceNum_AutoriseReserv)"
        strSQL += "   AND COALESCE(HoteEspaceNum_Login, '') <> ''"
        strSQL += "   AND COALESCE(HoteEspaceNum_Pwd, '') <> ''"
        strSQL += "   AND COALESCE(EtabEspaceNum_Login, '') <> ''"
        strSQL += "   AND COALESCE(EtabEspaceNum_Pwd, '') <> ''"
        strSQL += "   AND Not Hote_Fiche_Bloque AND Not Hote_Supprime AND Not Hote_Cache"
        ' TSF_Division is LEFT JOINed, so hosts with no division stay; those with one are kept
        ' only if that division is not outgoing.
        strSQL += " AND ( (H.Division_Id IS NOT Null AND Not TSF_Division.Division_Sortante)"
        strSQL += "  OR H.Division_Id IS Null)"
        strSQL += " AND Not Hote_Carte_Pass"
        strSQL += " ORDER BY H.Hote_Id"


        ' On query failure the SQL is logged and the collection stays empty.
        If Not BDD.ExecuteSelect(strSQL, "hote", ds) Then
            Log.LogSynchroOnLine(conSQLError & strSQL, False, MessageBoxIcon.Hand)
        Else
            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim h As Hote
                    ' Errors are caught per row, so one bad host is logged and skipped while the
                    ' others still load.
                    Try
                        h = New Hote(dr)
                        h.Oppositions = New List(Of Hote.Opposition)
                        h.Oppositions = GetOppositions(h.Hote_Id)
                        ' Add throws on a key already present; that exception is caught below, so
                        ' only the first row for a Hote_Id is kept.
                        Me.Add(h.Hote_Id, h)
                    Catch ex As Exception
                        Log.LogSynchroOnLine(conSQLError & ex.Message, False, MessageBoxIcon.Hand)
                    End Try
                Next
            End If
        End If

    End Sub


    ''' <summary>
    ''' Returns the host's oppositions for the filtered application whose usage matches either value
    ''' and which are still open at _Date_Debut; the list is empty when nothing matches or the query
    ''' fails.
    ''' </summary>
    Private Function GetOppositions(ByVal _Hote_Id As Integer) As List(Of Hote.Opposition)
        Dim lstOpp As New List(Of Hote.Opposition)
        Dim ds As DataSet = Nothing
        Dim strSQL As String = ""
        strSQL += " SELECT Opposition_Borne, Opposition_Debut, Opposition_Fin, Opposition_Raison"
        strSQL += " FROM TSF_Opposition "
        strSQL += " WHERE TSF_Opposition.Hote_Id = " & _Hote_Id
        strSQL += " AND TSF_Opposition.Appli_Id = " & 1
        strSQL += " AND (Opposition_Usage = " & 3
        strSQL += "	    	OR Opposition_Usage = " & 0 & ") "
        ' An opposition with no end date never expires; one whose end is on or after the start
        ' date still applies.
        strSQL += " AND (Opposition_Fin IS NULL OR Opposition_Fin >= " & ToDateBDD(_Date_Debut.ToString) & ")"

        If Not BDD.ExecuteSelect(strSQL, "opposition", ds) Then
            Log.LogSynchroOnLine("[GetOppositions] " & strSQL, False, MessageBoxIcon.Hand)
        Else
            If ds.Tables(0).Rows.Count > 0 Then
                Dim DateFin As Date
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' Rows with no Opposition_Borne are skipped and never reach the list.
                    If Not IsDBNull(dr("Opposition_Borne")) Then
                        ' DateFin is declared outside the loop, so it is reset on each row;
                        ' without this, an open-ended opposition would inherit the previous row's
                        ' end date. Open-ended ones get Date's default value.
                        DateFin = Nothing
                        If Not IsDBNull(dr("Opposition_Fin")) Then
                            DateFin = dr("Opposition_Fin")
                        End If
                        lstOpp.Add(New Hote.Opposition(dr("Opposition_Borne"), dr("Opposition_Debut"), DateFin, dr("Opposition_Raison")))
                    End If
                Next
            End If
        End If
        Return lstOpp
    End Function

End Class


''' <summary>
''' Holds the reservation data for one sync start date and, after InitReservHote, the terminal
''' configuration of the current host.
''' </summary>
Friend Class ReservConfigGlobal

    '---------------------------------------------------------------
    Public _BornesPartagees As Boolean '-- Si les bornes réservation sont partagées par tous les hôtes
    '---------------------------------------------------------------
    Private _DateDebut As Date '-- Date de début de la synchro
    ''' <summary>
    ''' Distinct combinations of Self terminal mask, reservation terminal and Elecom, read by
    ''' InitReservHote.
    ''' </summary>
    Private _dsReservConfig As DataSet '-- Self réservés pour des élecoms
    ''' <summary>
    ''' Holds "ReservTotal" (counts for all hosts, loaded once) and "ReservHote" (counts for the
    ''' current host, replaced by each InitReservHote).
    ''' </summary>
    Private _dsReservPassages As DataSet  '-- Passages possédants une réservation pour une date
    ''' <summary>
    ''' Holds the Vacances_Debut dates plus the public holidays added by SelectVacances.
    ''' </summary>
    Private _dtVacances As DataTable '-- Date de début des vacances
    '------------------------------------------------------------------------------
    Private _BornesKiosk As List(Of String)
    ''' <summary>
    ''' Maps Borne_Id to Borne_Num; InitReservHote narrows it to the terminals enabled in the host's
    ''' configuration.
    ''' </summary>
    Private _BornesSelf As Dictionary(Of Integer, Integer)
    Public Property BornesKiosk() As List(Of String)
        Get
            Return _BornesKiosk
        End Get
        Set(ByVal value As List(Of String))
            _BornesKiosk = value
        End Set
    End Property


    Public Property BornesSelf() As Dictionary(Of Integer, Integer)
        Get
            Return _BornesSelf
        End Get
        Set(ByVal value As Dictionary(Of Integer, Integer))
            _BornesSelf = value
        End Set
    End Property

    '------------------------------------------------------------------------------
    Private _BorneReserv As Integer = 0
    ''' <summary>
    ''' Bit mask of Self terminals from the configuration row InitReservHote matched.
    ''' </summary>
    Private _Bornes_Self As Integer = 0
    '------------------------------------------------------------------------------
    Private _LimiteCouverts As DataTable

    Public ReadOnly Property BorneReserv() As Integer
        Get
            Return _BorneReserv
        End Get
    End Property

    Public ReadOnly Property Bornes_Self() As Integer
        Get
            Return _Bornes_Self
        End Get
    End Property

    Public ReadOnly Property LimiteCouverts() As DataTable
        Get
            Return _LimiteCouverts
        End Get
    End Property

    '-----------------------------------------------------------------------------
    Public Sub New(ByVal dtDate As Date)
        ' Loads the shared data in sequence; a failure in SelectVacances throws out of the
        ' constructor, and the per-host data only comes with InitReservHote.
        _DateDebut = dtDate
        SelectReservConfig()
        SelectVacances()
        SelectLimiteCouvert()
        SelectReservPassage()
    End Sub

    '-----------------------------------------------------------------------------
    Public Function GetLimiteCouvert(ByVal dtDate As Date, ByVal BorneSelf As Integer) As Integer

        ' Returns the limit in the first row whose terminal mask includes BorneSelf; the result is
        ' 0 when there is no table, no row or BorneSelf is not positive, and also on any
        ' exception, since the function then ends without Return.
        Try
            Dim Couvert As Integer = 0
            If Not _LimiteCouverts Is Nothing AndAlso _LimiteCouverts.Rows.Count > 0 AndAlso BorneSelf > 0 Then
                For Each row As DataRow In _LimiteCouverts.Rows
                    If VELRELIA.Conversion.Convert.IsBitTrue(CInt(row("LimiteCouvert_Borne")), BorneSelf) Then
                        ' DayOfWeek.ToString yields English day names that match the aliases in
                        ' SelectLimiteCouvert; a Wednesday date reads the Wednesday column,
                        ' LimiteCouvert_Mer.
                        Couvert = CInt(row(dtDate.DayOfWeek.ToString))
                        Exit For
                    End If
                Next
            End If
            Return Couvert
        Catch ex As Exception
        End Try
    End Function

    '-------------------------------------------------------------------
    Public Function GetNbReserv(ByVal dtDate As Date, ByVal BorneSelf As Integer) As Integer
        ' Reads the current host's "ReservHote" table; before InitReservHote that table is
        ' missing, the access throws, and the caught exception leaves 0.
        Dim Nb As Integer = 0
        Try
            If Not _dsReservPassages Is Nothing AndAlso _dsReservPassages.Tables("ReservHote").Rows.Count > 0 Then
                ' A DataTable filter with a # date literal picks the rows reserved for dtDate.
                Dim rows() As DataRow = _dsReservPassages.Tables("ReservHote").Select("Passage_Reserv_Pour = #" & dtDate.ToString("MM/dd/yy") & "#")
                For Each row As DataRow In rows
                    ' A positive BorneSelf counts only rows whose Self mask includes it; zero or
                    ' less sums every row for the day.
                    If BorneSelf > 0 Then
                        If VELRELIA.Conversion.Convert.IsBitTrue(CInt(row("Passage_Borne_Self")), BorneSelf) Then
                            Nb += CInt(row("NbPassage"))
                        End If
                    Else
                        Nb += CInt(row("NbPassage"))
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Return Nb
    End Function

    '-------------------------------------------------------------------
    Public Function GetNbReservHorsKiosk(ByVal dtDate As Date, ByVal BorneSelf As Integer) As Integer
        ' Same count as GetNbReserv, but it leaves out passages made at the host's reservation
        ' terminal or at any kiosk; any exception returns 0.
        Try
            Dim Nb As Integer = 0
            If Not _dsReservPassages Is Nothing AndAlso _dsReservPassages.Tables("ReservHote").Rows.Count > 0 Then
                Dim sql As String = "Passage_Reserv_Pour = #" & dtDate.ToString("MM/dd/yy") & "#"
                ' The Integer converts to text; with _BorneReserv 5 and kiosks "7" and "9" the
                ' list becomes "5,7,9", giving the filter Not In (5,7,9 ).
                Dim bornes As String = _BorneReserv

                If _BornesKiosk.Count > 0 Then
                    bornes += ","
                    bornes += String.Join(",", _BornesKiosk.ToArray)
                End If

                ' Rows with no reservation terminal do not match a Not In test, so the IS NULL
                ' branch keeps them.
                sql += " AND ( Passage_Borne_Reserv Not In (" & bornes & " )"
                sql += " OR Passage_Borne_Reserv IS NULL)"
                Dim rows() As DataRow = _dsReservPassages.Tables("ReservHote").Select(sql)
                For Each row As DataRow In rows
                    If BorneSelf > 0 Then
                        If VELRELIA.Conversion.Convert.IsBitTrue(CInt(row("Passage_Borne_Self")), BorneSelf) Then
                            Nb += CInt(row("NbPassage"))
                        End If
                    Else
                        Nb += CInt(row("NbPassage"))
                    End If
                Next
            End If
            Return Nb
        Catch ex As Exception
        End Try

        Return 0
    End Function

    '-------------------------------------------------------------------
    Public Function GetReservPassages(ByVal dtDate As Date, ByVal BorneSelf As Integer) As Integer
        ' Counts passages of all hosts from "ReservTotal" for the day and terminal; unlike
        ' GetNbReserv, a BorneSelf of zero or less returns 0, not the day's total.
        Dim Pass As Integer = 0
        Try
            If Not _dsReservPassages Is Nothing AndAlso _dsReservPassages.Tables("ReservTotal").Rows.Count > 0 Then
                Dim rows() As DataRow = _dsReservPassages.Tables("ReservTotal").Select("Passage_Reserv_Pour = #" & dtDate.ToString("MM/dd/yy") & "#")
                If BorneSelf > 0 Then
                    For Each row As DataRow In rows
                        If VELRELIA.Conversion.Convert.IsBitTrue(CInt(row("Passage_Borne_Self")), BorneSelf) Then
                            Pass += CInt(row("NbPassage"))
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
        Return Pass

    End Function

    '-----------------------------------------------------------------------------
    Public Function InitReservHote(ByVal h As Hote)
        '------------------------------
        _BorneReserv = ListEtabConfig(h.Etab_Id).EtabEspaceNum_BorneReserv
        '------------------------------
        SelectListeBornesSelfBornesKiosk()
        ' InitReservHote first reloads the terminal lists because the previous call may have
        ' removed Self entries; each host starts from the full set before filtering by its own
        ' configuration.
        Dim BornesKioskTmp As New List(Of Integer)
        '------------------------------
        Dim rows() As DataRow = _dsReservConfig.Tables(0).Select("Reserv_Borne_Reserv = " & _BorneReserv & " AND Reserv_Elecom = " & CInt(h.Hote_Elecom))
        ' Only the first matching configuration row is used. With no match it returns False and
        ' leaves _Bornes_Self, _BornesPartagees and the ReservHote table as the previous call left
        ' them.
        If rows.Length > 0 Then
            _Bornes_Self = CInt(SiDbNull(rows(0)("Reserv_Borne_Self"), RetourDbNull.Témoin))
            _BornesPartagees = False
            ' Terminals count as shared when the mask has every bit for the known Self terminals
            ' set: with 3 terminals, 2^3 - 1 = 7, so only a mask of 7 sets the flag.
            If _BornesSelf.Count > 1 AndAlso ((2 ^ _BornesSelf.Count) - 1) = _Bornes_Self Then
                _BornesPartagees = True
            End If
            '------------------------------
            '-- Construction de la liste des id des bornes kiosk
            For Each key As Integer In _BornesSelf.Keys
                ' The empty Then keeps terminals whose number is in the mask; the others are
                ' collected for removal.
                If VELRELIA.Conversion.Convert.IsBitTrue(_Bornes_Self, _BornesSelf(key)) Then
                Else
                    BornesKioskTmp.Add(key)

                End If
            Next
            '-- ménage données qui ne correspondent pas à la conf de la réservation
            For Each key As Integer In BornesKioskTmp

                ' Removal happens in a second loop because a Dictionary cannot be modified while
                ' its Keys are being enumerated.
                _BornesSelf.Remove(key)
            Next


            '------------------------------
            SelectReservPassage(h.Hote_Id)
            Return True
        End If

        Return False
    End Function

    '-------------------------------------------------------------------
    Public Function IsJourVacances(ByVal dtDate As Date) As Boolean
        ' True only when the date equals a Vacances_Debut value or an added holiday; a missing
        ' table throws, is caught, and gives False.
        Dim jour As Boolean = False
        Try
            jour = (_dtVacances.Select(String.Format("Vacances_Debut = #{0}#", dtDate.ToString("MM/dd/yy"))).Length > 0)
        Catch ex As Exception
        End Try
        Return jour
    End Function

    '-------------------------------------------------------------------
    Private Sub SelectLimiteCouvert()
        '------------------------------------------------------------------
        ' Gestion des limites de réservation sur les non petits-déjeuners
        '------------------------------------------------------------------

        Const conSQLError As String = "[SelectLimiteCouvert]"
        Dim ds As DataSet = Nothing
        ' The day columns are renamed to English day names so GetLimiteCouvert can index them with
        ' DayOfWeek.ToString.
        Dim strSQL As String = "SELECT LimiteCouvert_Lun As Monday, LimiteCouvert_Mar As Tuesday, LimiteCouvert_Mer As Wednesday,"
        strSQL += " LimiteCouvert_Jeu As Thursday, LimiteCouvert_Ven As Friday, LimiteCouvert_Sam As Saturday, "
        strSQL += " LimiteCouvert_Dim As Sunday, LimiteCouvert_Borne"
        strSQL += "   FROM TSF_LimiteCouvert"
        strSQL += " WHERE Appli_Id = " & 1
        strSQL += "	AND LimiteCouvert_Usage = " & 3

        If Not BDD.ExecuteSelect(strSQL, "LimiteCouvert", ds) Then
            Log.LogSynchroOnLine(conSQLError & " " & BDD.ErrorMessage, False, MessageBoxIcon.Hand)
        End If
        _LimiteCouverts = ds.Tables(0)

    End Sub


    '-------------------------------------------------------------------------------------------------------
    ' Récupère les bornes Selfs de l'espace
    '-------------------------------------------------------------------------------------------------------
    Public Sub SelectListeBornesSelfBornesKiosk()
        ' The UNION returns every terminal of one application, plus terminals of the other
        ' application whose number is no establishment's reservation terminal; Appli_Id then
        ' decides which collection each row joins.
        Dim ds As New DataSet
        Dim strSQL As String = " SELECT Borne_Id, Borne_Num, Appli_Id, Borne_Lib"
        strSQL += "   FROM TSF_Borne"
        strSQL += " WHERE Appli_Id = " & 1
        strSQL += " UNION"
        strSQL += " SELECT Borne_Id, Borne_Num, Appli_Id, Borne_Lib"
        strSQL += "   FROM TSF_Borne"
        strSQL += " WHERE Appli_Id = " & 2
        strSQL += " AND Borne_Num NOT IN("
        strSQL += "     SELECT DISTINCT Etabespacenum_BorneReserv FROM Int_EtabEspaceNum)"
        '---------------------------------------------------------------------------------------------------------
        If Not BDD.ExecuteSelect(strSQL, "Liste", ds) Then
            Log.LogSynchroOnLine("[SelectListeBornesSelfBornesKiosk] " & strSQL & " " & BDD.ErrorMessage, False, MessageBoxIcon.Hand)
            ds = Nothing
        Else
            ' Both collections are rebuilt from scratch; on query failure the previous ones stay
            ' in place.
            _BornesSelf = New Dictionary(Of Integer, Integer)
            _BornesKiosk = New List(Of String)

            For Each dr As DataRow In ds.Tables(0).Rows
                If CInt(dr("Appli_Id")) = 1 Then
                    _BornesSelf.Add(CInt(dr("Borne_Id")), CInt(dr("Borne_Num")))
                Else
                    ' Numbers are kept as text so GetNbReservHorsKiosk can join them straight into
                    ' a filter.
                    _BornesKiosk.Add(CStr(dr("Borne_Num")))
                End If
            Next

        End If
        '---------------------------------------------------------------------------------------------------------
    End Sub
    '-------------------------------------------------------------------------------------------------------
    ' Récupère toutes les réservations pour chaque borne Self, et leur passage à la borne réservation
    '-------------------------------------------------------------------------------------------------------
    Private Sub SelectReservPassage()
        Const conSQLError As String = "[SelectReservPassage]"
        Dim strSQL As String

        ' Counts valid passages from the start date on for all hosts, grouped by Self mask and
        ' day, into "ReservTotal".
        strSQL = "SELECT COUNT(Passage_Id) AS NbPassage, Passage_Borne_Self, Passage_Reserv_Pour "
        strSQL += " FROM RSV_Passage "
        strSQL += " WHERE Passage_Ok "
        strSQL += "	AND Appli_Id = " & 1
        strSQL += "	AND Passage_Usage = " & 3
        strSQL += "	AND Passage_Reserv_Pour >= " & ToDateBDD(_DateDebut.ToString)
        strSQL += " GROUP BY Passage_Borne_Self, Passage_Reserv_Pour"

        If Not BDD.ExecuteSelect(strSQL, "ReservTotal", _dsReservPassages) Then
            Log.LogSynchroOnLine(conSQLError & " " & strSQL & " " & BDD.ErrorMessage, False, MessageBoxIcon.Hand)
        End If
    End Sub

    Private Sub SelectReservPassage(ByVal hoteId As Integer)
        Const conSQLError As String = "[SelectReservPassage_Hote]"
        Dim strSQL As String

        ' Same count for one host, also grouped by reservation terminal so GetNbReservHorsKiosk
        ' can exclude kiosk passages.
        strSQL = "SELECT COUNT (Passage_Id) AS NbPassage, Passage_Borne_Self, Passage_Reserv_Pour, Passage_Borne_Reserv "
        strSQL += " FROM RSV_Passage "
        strSQL += " WHERE Passage_Ok "
        strSQL += "	AND Appli_Id = " & 1
        strSQL += "	AND Passage_Usage = " & 3
        strSQL += "   AND Hote_Id = " & hoteId
        strSQL += "	AND Passage_Reserv_Pour >= " & ToDateBDD(_DateDebut.ToString)
        strSQL += " GROUP BY Passage_Reserv_Pour, Passage_Borne_Self, Passage_Borne_Reserv"

        ' The previous host's table is dropped first so "ReservHote" holds only the current host's
        ' rows.
        If Not _dsReservPassages Is Nothing AndAlso _dsReservPassages.Tables.Contains("ReservHote") Then
            _dsReservPassages.Tables.Remove("ReservHote")
        End If

        If Not BDD.ExecuteSelect(strSQL, "ReservHote", _dsReservPassages) Then
            Log.LogSynchroOnLine(conSQLError & " " & strSQL & " " & BDD.ErrorMessage, False, MessageBoxIcon.Hand)
        End If
    End Sub

    '-------------------------------------------------------------------------------------------------------
    ' Gestion du réserv pour élecom
    '-------------------------------------------------------------------------------------------------------
    Private Sub SelectReservConfig()
        Const conSQLError As String = "[SelectReservConfig]"
        Dim strSQL As String

        ' GROUP BY on all three columns makes each configuration combination appear once.
        strSQL = "SELECT Reserv_Borne_Self, Reserv_Borne_Reserv, Reserv_Elecom "
        strSQL += "   FROM RSV_Reserv "
        strSQL += " WHERE Appli_Id = " & 1
        strSQL += "   AND Reserv_Usage = " & 3
        strSQL += " GROUP BY Reserv_Borne_Self, Reserv_Borne_Reserv, Reserv_Elecom"

        If Not BDD.ExecuteSelect(strSQL, "Liste", _dsReservConfig) Then
            Log.LogSynchroOnLine(conSQLError & " " & strSQL & " " & BDD.ErrorMessage, False, MessageBoxIcon.Hand)
        End If
    End Sub

    '-------------------------------------------------------------------------------------------------------
    ' Vérification du jour de synchro : ne pas synchroniser pendant les vacances ou les jours fériés
    '-------------------------------------------------------------------------------------------------------
    Private Sub SelectVacances()
        Const conSQLError As String = "[SelectVacances]"
        Dim ds As DataSet = Nothing
        Dim jrFrie() As Date = Nothing
        ' Loads holiday start dates from the sync date on; public holidays are then appended as
        ' extra rows of the same table.
        Dim strSQL As String = "SELECT Vacances_Debut "
        strSQL += " FROM TSF_Vacances "
        strSQL += " WHERE Vacances_Debut >= " & ToDateBDD(_DateDebut)
        If Not BDD.ExecuteSelect(strSQL, "Liste", ds) Then
            ' Unlike the other loaders, a failed query here throws instead of logging.
            Throw New Exception(BDD.ErrorMessage)
        Else
            Try
                jrFrie = VELRELIA.DateTime.DateTime.GetJoursFerie(Date.Now.Year)
                ' From September on, next year's public holidays are added too, so dates in early
                ' next year are covered.
                If Date.Now.Month >= 9 Then
                    Dim JourFrieProchanneAnnee() As Date = VELRELIA.DateTime.DateTime.GetJoursFerie(Date.Now.Year + 1)
                    ' With 11 holidays this year and 11 next year, the array grows to 22 and the
                    ' copy starts at index 22 - 11 = 11, filling the new tail.
                    Array.Resize(jrFrie, JourFrieProchanneAnnee.Length + jrFrie.Length)
                    Array.Copy(JourFrieProchanneAnnee, 0, jrFrie, jrFrie.Length - JourFrieProchanneAnnee.Length, JourFrieProchanneAnnee.Length)
                End If
                For Each jf As Date In jrFrie
                    ds.Tables(0).Rows.Add(jf)
                Next
            Catch ex As Exception
                Log.LogSynchroOnLine(conSQLError & " " & ex.Message, False, MessageBoxIcon.Hand)
            Finally
                ' Runs even when adding holidays fails, so the table keeps whatever dates were
                ' already added.
                _dtVacances = ds.Tables(0)
            End Try
        End If
    End Sub

    '-----------------------------------------------------------------------
    Public Shared Function GetListeBornesSelfEspaceNum() As List(Of BORNE)
        ' Builds the Self terminal list for the service; it returns Nothing, not an empty list,
        ' when the query fails.
        Const conSQLError As String = "[GetListeBornesSelfEspaceNum] "
        Dim ds As New DataSet
        Dim listBornes As New List(Of BORNE)
        Dim Borne_Nom_Liste As String = ""
        Dim strSQL As String = " SELECT Borne_Id, Borne_Num, Appli_Id, Borne_Lib"
        strSQL += "   FROM TSF_Borne"
        strSQL += " WHERE Appli_Id = " & 1
        If Not BDD.ExecuteSelect(strSQL, "Liste", ds) Then
            Log.LogSynchroOnLine(conSQLError & " " & strSQL & " " & BDD.ErrorMessage, False, MessageBoxIcon.Hand)
            Return Nothing
        Else
            Dim borne As BORNE
            For Each dr As DataRow In ds.Tables(0).Rows
                borne = New BORNE
                borne.RsvWebBorneIdOrig = dr("Borne_Id")
                borne.RsvWebBorneIdOrigSpecified = True
                Dim Borne_Libelle As String = ""
                ' A blank or null Borne_Lib falls back to "Borne " followed by the terminal
                ' number.
                If Not IsDBNull(dr("Borne_Lib")) AndAlso Not dr("Borne_Lib").ToString.Trim.Length = 0 Then
                    Borne_Libelle = String.Format("{0}", dr("Borne_Lib").ToString)
                Else
                    Borne_Libelle = String.Format("Borne {0}", dr("Borne_Num").ToString)
                End If
                borne.RsvWebBorneLib = Borne_Libelle
                listBornes.Add(borne)
                If Borne_Nom_Liste = "" Then
                    Borne_Nom_Liste = Borne_Libelle
                Else
                    Borne_Nom_Liste += ", " & Borne_Libelle
                End If
            Next
        End If
        ' With two or more terminals an extra entry with id -1 is appended, labelled with all
        ' names joined by commas.
        If listBornes.Count > 1 Then
            Dim Bornes As BORNE
            Bornes = New BORNE
            Bornes.RsvWebBorneIdOrig = -1
            Bornes.RsvWebBorneIdOrigSpecified = True
            Dim length = Borne_Nom_Liste.Length
            ' The label is cut to 20 characters: "Self A, Self B, Self C" is 22 long, so it
            ' becomes "Self A, Self B, Self".
            If length > 20 Then length = 20
            Bornes.RsvWebBorneLib = Borne_Nom_Liste.Substring(0, length)
            listBornes.Add(Bornes)
        End If
        Return listBornes
    End Function
End Class
