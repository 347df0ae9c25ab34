' Builds, for a date range, a per-host list of meal reservations set against the meals actually
' taken, and marks the reservations left unconsumed. One SQL query unions grouped reservation rows
' with grouped consumption journal rows, then adds host, division and diet details. Two in-memory
' passes follow. The first moves surplus consumptions onto matching reservation rows of the same
' host, day, usage and self terminal. The second works out the unconsumed counts and drops rows
' that should not be listed, and the remaining rows are copied in the requested sort order into a
' fresh table that replaces the query result.
Option Strict Off
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.Edition

Partial Public Class frmReserv
    Inherits FormTS

#Region "TYPES"

    ''' <summary>
    ''' DebitManuelMultiple
    ''' </summary>
    Structure DebitManuelMultiple
        ''' <summary>
        ''' Appli_Id
        ''' </summary>
        Dim Appli As [Global].Appli

        ''' <summary>
        ''' Usage
        ''' </summary>
        Dim Usage As [Global].Usage

        ''' <summary>
        ''' BorneSelf
        ''' </summary>
        Dim BorneSelf As Integer

        ''' <summary>
        ''' BorneReserv
        ''' </summary>
        Dim BorneReserv As Integer

        ''' <summary>
        ''' Nombre
        ''' </summary>
        Dim Nombre As Integer

        ''' <summary>
        ''' Date_Repas
        ''' </summary>
        Dim Date_Repas As Date

        ''' <summary>
        ''' DateFin
        ''' </summary>
        Dim DateFin As Date

        ''' <summary>
        ''' JoursAReserver
        ''' </summary>
        Dim JoursAReserver As Integer

        ''' <summary>
        ''' ReserverSurRepasNonPrevu
        ''' </summary>
        Dim ReserverSurRepasNonPrevu As Boolean

        ''' <summary>
        ''' Succes
        ''' </summary>
        Dim Succes As Boolean

        ''' <summary>
        ''' InfosHotes
        ''' </summary>
        Dim InfosHotes As System.Data.DataSet
    End Structure

#End Region ' TYPES

#Region "DECLARATIONS"
    'Gestion des libellés

#End Region

#Region "UTILISATION"

    ''' <summary>
    '''     Retourne un dataset contenant les lignes des réservations et consommations.
    ''' </summary>
    ''' <returns>DataSet contenant les lignes des réservations et consommations.</returns>
    Function ListeReservationEtConsommation(ByVal _Usage As Integer, ByVal _dtDebut As Date, _
                                            ByVal _dtFin As Date, ByVal _BorneSelf As Integer, _
                                            ByVal _Filtre As String, ByVal _OrderBy As String, _
                                            ByVal _bInclurePassageKo As Boolean, _
                                            ByVal _ctlProgress As TS_StatusProgressBar, _
                                            Optional ByVal filtreBorneSelf As String = "") As DataSet
        Dim ds As New DataSet
        Dim drAM As DataRow
        Dim nRowAM As Integer

        Dim nLine As Integer
        Dim drTabDest As DataRow()
        '           LES RESERVS

        Dim sSQL As String = "" & _
        "  SELECT TSF_Hote.Hote_Id, Jour_Repas, Passage_Borne_Self, " & _
        "   GROUP_CONCAT(MaTable.Passage_Id_List) AS Passage_Id_List," & _
        "   Journal_Usage, " & _
        "   CASE Journal_Usage "
        ' Builds a CASE branch for each value of the Usage enum, so the label column covers every
        ' usage with its localized text from rmUsage, and no label is stored in the database.
        For Each Usage As Integer In System.Enum.GetValues(GetType(Usage))
            sSQL &= "" & _
        "   WHEN " & Usage & " THEN '" & rmUsage.GetString(Usage) & "' "
        Next
        ' The outer SELECT sums the counts of inner rows sharing host, day, usage, terminals and
        ' Ok flag. NbReservesNonConsommes and ReservNonConsommee are only typed placeholders (0
        ' and empty text), filled in later by the second in-memory pass.
        sSQL &= "" & _
        "   END AS Journal_Usage_Lib, " & _
        "   TSF_Hote.Hote_EleNom, " & _
        "   TSF_Hote.Hote_ElePre, " & _
        "   TSF_Hote.Hote_Carte, " & _
        "   TSF_HoteProfil.HoteProfil_Forfait_Module, " & _
        "   TSF_Hote.Hote_EleCom, " & _
        "   CASE TSF_Hote.Hote_EleCom " & _
        "     WHEN " & HoteEleCom.TEDS & " THEN '" & rmTypeHote.GetString(HoteEleCom.TEDS) & "' " & _
        "     WHEN " & HoteEleCom.Aucun & " THEN '" & rmTypeHote.GetString(HoteEleCom.Aucun) & "' " & _
        "     WHEN " & HoteEleCom.GSM & " THEN '" & rmTypeHote.GetString(HoteEleCom.GSM) & "' " & _
        "     WHEN " & HoteEleCom.Pocket & " THEN '" & rmTypeHote.GetString(HoteEleCom.Pocket) & "' " & _
        "   END AS Hote_EleCom_Lib, " & _
        "   TSF_Hote.Hote_Mode, " & _
        "   CASE TSF_Hote.Hote_Mode " & _
        "     WHEN " & ModeFacturation.Debit & " THEN '" & rmMode.GetString(ModeFacturation.Debit) & "' " & _
        "     WHEN " & ModeFacturation.Forfait & " THEN '" & rmMode.GetString(ModeFacturation.Forfait) & "' " & _
        "     WHEN " & ModeFacturation.Mixte & " THEN '" & rmMode.GetString(ModeFacturation.Mixte) & "' " & _
        "   END AS Hote_Mode_Lib, " & _
        "   TSF_Division.Division_DivCod, " & _
        "   TSF_Regime.Regime_Lib, " & _
        "   TSF_Regime.Regime_Id, " & _
        "   TSF_Hote.Etab_Id, " & _
        "   MaTable.Passage_Ok, " & _
        "   GROUP_CONCAT(Reserve_Le) AS Reserve_Le, " & _
        "   Passage_Borne_Reserv, " & _
        "   SUM(NbReserves)  AS NbReserves, " & _
        "   SUM(NbConsommes) AS NbConsommes, " & _
        "   0 AS NbReservesNonConsommes, " & _
        "   ''::text AS ReservNonConsommee " & _
        " FROM" & _
        " (" & _
        "   SELECT rsv.Hote_Id, Passage_Reserv_Pour AS Jour_Repas, Passage_Usage AS Journal_Usage, Passage_Borne_Self, " & _
        "   COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib" & _
        "       FROM TSF_Borne WHERE Appli_Id = " & Appli.TSReserv & _
        "           AND Borne_Num = rsv.Passage_Borne_Reserv), rsv.Passage_Borne_Reserv::varchar(20)) As Passage_Borne_Reserv," & _
        "     GROUP_CONCAT(rsv.Passage_Id::text) AS Passage_Id_List, " & _
        "     rsv.Passage_Ok, " & _
        "     COUNT(Passage_Id) AS NbReserves, GROUP_CONCAT(DISTINCT TO_CHAR(Passage_Reserv_Le,'DD/MM/YY HH24:MI')) AS Reserve_Le, " & _
        "     0::int4 AS NbConsommes " & _
        "   FROM RSV_Passage As rsv" & _
        "     INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = rsv.Hote_Id" & _
        "   WHERE True "
        ' Unless failed passages are wanted, only reservations whose Passage_Ok is true are
        ' counted.
        If _bInclurePassageKo = False Then
            sSQL &= "   AND rsv.Passage_Ok "
        End If
        ' The end bound is the day after _dtFin with a strict less-than, so the whole last day is
        ' included: a range of the 1st to the 3rd keeps rows before the 4th.
        sSQL &= "" & _
        "     AND rsv.Appli_Id = " & Appli.TSSelf & " " & _
        "     AND rsv.Passage_Reserv_Pour >= " & Conversion.Convert.ToDateBDD(_dtDebut) & "::date " & _
        "     AND rsv.Passage_Reserv_Pour < " & Conversion.Convert.ToDateBDD(_dtFin.AddDays(1)) & "::date "
        ' For an Integer parameter Nothing is 0, so a usage of 0 means no usage filter; the same
        ' test appears in the consumption branch.
        If _Usage <> Nothing Then sSQL &= "" & _
        "   AND rsv.Passage_Usage = " & _Usage & " "
        ' Passage_Borne_Self on reservations is a bit mask with one bit per self terminal, bit
        ' (n-1) for terminal n. Terminal 3 tests bit value 4, so a reservation valid on several
        ' terminals still matches.
        If _BorneSelf <> 0 Then sSQL &= "" & _
       "   AND ((rsv.Passage_Borne_Self)::int4 & (2 ^ (" & _BorneSelf - 1 & "))::int4)::int4 = (2 ^ (" & _BorneSelf - 1 & "))"
        'Stat Client
        If _Filtre.Length = 0 Then
            ' With no caller filter, hosts that are deleted, hidden or blocked, or that belong to
            ' an establishment outside the user's authorized list, are excluded.
            sSQL &= "   AND TSF_Hote.Hote_Supprime = False " & _
                    "   AND TSF_Hote.Hote_Cache = False " & _
                    "   AND TSF_Hote.Hote_Fiche_Bloque = False " & _
                    "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        Else
            ' A caller filter replaces the default host conditions. It is appended directly after
            ' the previous condition, so it must begin with its own AND. filtreBorneSelf is only
            ' added here, on the reservation branch.
            sSQL &= _Filtre & " "
            sSQL &= filtreBorneSelf
        End If
        ' The consumption branch converts the terminal number to the same bit value
        ' (2^(terminal-1)) used by reservations, so the later bitwise comparison between the two
        ' kinds of rows works. Its reservation count is 0 and its id list is null.
        sSQL &= "   GROUP BY rsv.Hote_Id, Passage_Reserv_Pour, Passage_Usage, Passage_Borne_Self, Passage_Borne_Reserv, rsv.Passage_Ok " & _
        "   UNION" & _
        "   SELECT TSC_Journal.Hote_Id, TSC_Journal.Journal_Date_Heure_Action::date AS Jour_Repas, Journal_Usage, 2 ^ (JournalResto_Borne - 1 ) AS Passage_Borne_Self, ''::varchar(20) AS Passage_Borne_Reserv, " & _
        "     Null::text AS Passage_Id_List, " & _
        "     True::bool AS Passage_Ok, " & _
        "     0 AS NbReserves, ''::text AS Reserve_Le, " & _
        "     COUNT(JournalResto_Id) AS NbConsommes " & _
        "   FROM TSC_Journal" & _
        "     INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id" & _
        "     INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id" & _
        "   WHERE TSC_Journal.Journal_Passage_Ok" & _
        "     AND TSC_Journal.Journal_Acte = " & Acte.JournalResto & _
        "     AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(_dtDebut) & "::date " & _
        "     AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(_dtFin.AddDays(1)) & "::date "
        If _Usage <> Nothing Then sSQL &= "" & _
        "   AND TSC_Journal.Journal_Usage = " & _Usage & " "
        ' Here the terminal is stored as a plain number, so it is compared for equality rather
        ' than tested as a bit.
        If _BorneSelf <> Nothing Then sSQL &= "" & _
        "   AND TSC_JournalResto.JournalResto_Borne = " & _BorneSelf
        'Stat Client
        If _Filtre.Length = 0 Then
            sSQL &= " AND TSF_Hote.Hote_Supprime = False " & _
                    " AND TSF_Hote.Hote_Cache = False " & _
                    " AND TSF_Hote.Hote_Fiche_Bloque = False " & _
                    " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        Else
            sSQL &= _Filtre & " "
        End If


        ' Only consumptions for which an Ok reservation exists for the same host, usage and day
        ' are kept. Meals taken without any reservation never reach the result.
        sSQL &= "     AND EXISTS(" & _
        "       SELECT 1 FROM RSV_Passage" & _
        "       WHERE RSV_Passage.Passage_Ok" & _
        "         AND RSV_Passage.Appli_Id = " & Appli.TSSelf & _
        "         AND RSV_Passage.Hote_Id = TSC_Journal.Hote_Id" & _
        "         AND RSV_Passage.Passage_Usage = TSC_Journal.Journal_Usage" & _
        "         AND RSV_Passage.Passage_Reserv_Pour = TSC_Journal.Journal_Date_Heure_Action::date" & _
        "     )" & _
        "   GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Journal_Date_Heure_Action::date, Journal_Usage, JournalResto_Borne" & _
        "   ORDER BY Hote_Id, Jour_Repas, Journal_Usage, Passage_Borne_Self" & _
        " ) AS MaTable" & _
        " INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = MaTable.Hote_Id " & _
        " INNER JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id " & _
        " LEFT JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id " & _
        " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & _
        " LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id " & _
        " GROUP BY Jour_Repas, Passage_Borne_Self, Passage_Borne_Reserv, Journal_Usage, TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, MaTable.Passage_Ok, " & _
        "   TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, TSF_HoteProfil.HoteProfil_Forfait_Module, " & _
        "   TSF_Hote.Hote_EleCom, TSF_Hote.Hote_Mode, TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, TSF_Regime.Regime_Id " & _
        " ORDER BY Hote_Id, Journal_Usage, Passage_Borne_Self, Passage_Ok "

        ' On a query failure the error is shown to the user and Nothing is returned, so callers
        ' must test the result before use.
        If BDD.ExecuteSelect(sSQL, "ReservationEtConsommation", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        'Gestion de l'avancement 
        Dim PreviousId As Integer = -1
        ' Rows are ordered by Hote_Id, so each host's rows are contiguous. When scanning
        ' backwards, the first row met for a host is the highest index of its block, and it is
        ' kept here as the start of the inner searches.
        Dim LastHoteStart As Integer = 0
        Dim ProgressF As Decimal = 0
        _ctlProgress.Position = ProgressF
        _ctlProgress.Visible = True
        'Lignes de DEBIT MANUEL (consommations)
        For nRowAM = ds.Tables(0).Rows.Count - 1 To 0 Step -1
            ' Walking from the end lets the inner scan reach all of the current host's rows, from
            ' its block start down to the first row of a different host.
            drAM = ds.Tables(0).Rows(nRowAM)

            'changement d'hote
            If drAM.Item("Hote_Id") <> PreviousId Then
                PreviousId = drAM.Item("Hote_Id")
                LastHoteStart = nRowAM
            End If

            ' A row consuming more than it reserved, typically a consumption row with 0
            ' reservations, has its surplus moved onto matching reservation rows of the same host.
            If drAM("NbConsommes") > drAM("NbReserves") Then
                Dim nRowR As Integer
                Dim drR As DataRow
                'On cherche s'il existe des réservations non consommées avant.
                For nRowR = LastHoteStart To 0 Step -1
                    drR = ds.Tables(0).Rows(nRowR)
                    'Si le prochain hote on quitte.
                    If drAM.Item("Hote_Id") <> drR.Item("Hote_Id") Then Exit For

                    ' A reservation row matches when it is Ok, shares at least one terminal bit,
                    ' has the same day and usage, and still has unconsumed reservations.
                    If (drR.Item("Passage_Ok") = True) AndAlso _
                         drAM.Item("Hote_Id") = drR.Item("Hote_Id") AndAlso _
                          (drAM("Passage_Borne_Self") And drR("Passage_Borne_Self")) <> 0 AndAlso _
                          drAM.Item("Jour_Repas") = drR.Item("Jour_Repas") AndAlso _
                        drAM.Item("Journal_Usage") = drR.Item("Journal_Usage") AndAlso _
                        (drR.Item("NbConsommes") < drR.Item("NbReserves")) Then
                        Dim nIncrement As Integer
                        ' Only as much as both sides allow is moved. A surplus of 3 against a row
                        ' with 2 free reservations moves 2, leaving a surplus of 1 for the next
                        ' matching row.
                        nIncrement = Math.Min(drAM.Item("NbConsommes") - drAM.Item("NbReserves"), _
                                              drR.Item("NbReserves") - drR.Item("NbConsommes"))
                        drAM.Item("NbConsommes") -= nIncrement
                        drR.Item("NbConsommes") += nIncrement

                        ' The search stops as soon as the surplus is absorbed.
                        If drAM("NbConsommes") <= drAM("NbReserves") Then Exit For
                    End If
                Next
                ' Any surplus left after all free capacity is used is placed in one go on the
                ' first matching row that has reservations, even if that row is already fully
                ' consumed.
                If drAM("NbConsommes") > drAM("NbReserves") Then
                    For nRowR = LastHoteStart To 0 Step -1
                        drR = ds.Tables(0).Rows(nRowR)
                        'Si le prochain hote on quitte.
                        If drAM.Item("Hote_Id") <> drR.Item("Hote_Id") Then Exit For

                        If (drR.Item("Passage_Ok") = True) AndAlso _
                             drAM.Item("Hote_Id") = drR.Item("Hote_Id") AndAlso _
                              (drAM("Passage_Borne_Self") And drR("Passage_Borne_Self")) <> 0 AndAlso _
                              drAM.Item("Jour_Repas") = drR.Item("Jour_Repas") AndAlso _
                            drAM.Item("Journal_Usage") = drR.Item("Journal_Usage") AndAlso _
                            drR.Item("NbReserves") > 0 Then
                            Dim nIncrement As Integer
                            ' The whole remaining surplus is moved. In the example above, the last
                            ' 1 goes to the reservation row, which ends with 3 consumed for 2
                            ' reserved.
                            nIncrement = drAM.Item("NbConsommes") - drAM.Item("NbReserves")
                            drAM.Item("NbConsommes") -= nIncrement
                            drR.Item("NbConsommes") += nIncrement

                            If drAM("NbConsommes") <= drAM("NbReserves") Then Exit For
                        End If
                    Next
                End If
            End If

            'gestion de l'avancement 
            ProgressF += 100 / ds.Tables(0).Rows.Count
            ' The bar is only refreshed when the progress has grown by more than one point past
            ' the shown position, which limits redraws on large results. The step of 100 divided
            ' by the row count is only computed when there is at least one row.
            If ProgressF > _ctlProgress.Position + 1 Then
                _ctlProgress.Position = ProgressF
                _ctlProgress.LabelMessage = ProgressF.ToString("0.0") & "%"
            End If
        Next

        'Lignes de RESERVATION (reservations)
        For nLine = ds.Tables(0).Rows.Count - 1 To 0 Step -1
            ' Removes a trailing ", " separator from the concatenated reservation times.
            If ds.Tables(0).Rows(nLine).Item("Reserve_Le").ToString.EndsWith(", ") Then ds.Tables(0).Rows(nLine).Item("Reserve_Le") = ds.Tables(0).Rows(nLine).Item("Reserve_Le").ToString.Substring(0, ds.Tables(0).Rows(nLine).Item("Reserve_Le").Length - 2)

            ' Unconsumed counts are only computed for Ok rows. For example, 3 reserved and 1
            ' consumed gives 2 and the text "2 / 3".
            If CBool(ds.Tables(0).Rows(nLine).Item("Passage_Ok")) Then
                ds.Tables(0).Rows(nLine).Item("NbReservesNonConsommes") = ds.Tables(0).Rows(nLine).Item("NbReserves") - ds.Tables(0).Rows(nLine).Item("NbConsommes")
                If ds.Tables(0).Rows(nLine).Item("NbReserves") > ds.Tables(0).Rows(nLine).Item("NbConsommes") Then
                    ' A single reservation left entirely unconsumed is shown as "X" rather than "0
                    ' / 1"-style counts.
                    If ds.Tables(0).Rows(nLine).Item("NbConsommes") = 0 AndAlso ds.Tables(0).Rows(nLine).Item("NbReserves") = 1 Then
                        ds.Tables(0).Rows(nLine).Item("ReservNonConsommee") = "X"
                    Else
                        ds.Tables(0).Rows(nLine).Item("ReservNonConsommee") = ds.Tables(0).Rows(nLine).Item("NbReservesNonConsommes") & " / " & ds.Tables(0).Rows(nLine).Item("NbReserves")
                    End If
                End If
            End If

            ' Without failed passages, only rows that still have unconsumed reservations stay in
            ' the list. With them, only rows with no reservation, such as consumption rows, are
            ' dropped. The loop runs backwards so that RemoveAt does not skip the row that
            ' follows.
            If Not _bInclurePassageKo Then
                If ds.Tables(0).Rows(nLine).Item("NbReserves") <= ds.Tables(0).Rows(nLine).Item("NbConsommes") Then
                    ds.Tables(0).Rows.RemoveAt(nLine)
                End If
            Else
                If ds.Tables(0).Rows(nLine).Item("NbReserves") = 0 Then
                    ds.Tables(0).Rows.RemoveAt(nLine)
                End If
            End If
        Next

        _ctlProgress.Visible = False

        If _OrderBy.Length > 0 Then
            sSQL &= _OrderBy
        Else
            sSQL &= " ORDER BY Hote_Elenom, Hote_Elepre, Hote_Id, Journal_Usage, Journal_Usage, Passage_Borne_Self, Passage_Ok "
        End If

        ' The caller's ORDER BY text is stripped of its keyword and used as the in-memory sort
        ' expression. An empty _OrderBy gives an empty sort, which keeps the current row order.
        drTabDest = ds.Tables(0).Select("True", _OrderBy.Trim.ToUpper.Replace("ORDER BY", ""))

        ' The sorted rows are copied into an empty clone of the table, which keeps the same
        ' columns. The clone then replaces the original table, so the returned DataSet holds the
        ' rows in that order.
        Dim dtVide As DataTable = ds.Tables(0).Clone
        For Each drDest As DataRow In drTabDest
            dtVide.Rows.Add(drDest.ItemArray)
        Next
        ds.Tables.RemoveAt(0)
        ds.Tables.Add(dtVide)

        Return ds
    End Function

#End Region

End Class
