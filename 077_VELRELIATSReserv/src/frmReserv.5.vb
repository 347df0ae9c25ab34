' Builds and prints the reservation reports. Each sort combo gets its own list of sort choices.
' When printing, the selected report option picks a report number, a title, a data-building
' function and the filter control, and fills a parameter table. A summary header is then assembled
' from usage, self-service terminals and period. The resulting DataSet is written with its schema
' as an XML file named after the report number in EditionDir, and a frmCrystal viewer prints and
' shows it. TraitementAnnule is checked both while the data is being built and afterwards, so a
' cancellation ends the job before any file is written.
Imports VELRELIA.Forms
Imports VELRELIA.Edition
Imports VELRELIA.Crystal
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Database
Imports VELRELIA.Global
Imports VELRELIA.Global.ReservType
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports System.IO
Imports System.Xml
Imports System.Data.OleDb
Imports System.Resources
Imports System.Reflection

Partial Public Class frmReserv
    Inherits FormTS

#Region "Déclarations"

#End Region

#Region "Tri Edition"
    ''' <summary>
    ''' Fills the sort combo of each report. Every control receives a freshly created ValueList, so
    ''' no two combos share one list object. ByBorneSelfType is offered only for the reservations
    ''' report, the only report whose query and print call handle it. The per-terminal synthesis
    ''' offers only sorting by name.
    ''' </summary>
    Private Sub InitTriEdition()
        Dim vl As ValueList
        ' Display text for each entry is looked up in the Tri resource set, using the sort value
        ' as the key.
        Dim rmTri As New ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)
        vl = New Infragistics.Win.ValueList
        ' The -1 entry with a blank label means no sort was chosen. In EditionReservationsRepas it
        ' matches no Tri case and falls into the default ordering: date and usage first, then
        ' name.
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.ByName, rmTri.GetString(Tri.ByName))
        vl.ValueListItems.Add(Tri.ByDivRest, rmTri.GetString(Tri.ByDivRest))
        vl.ValueListItems.Add(Tri.ByBorneSelfReserv, rmTri.GetString(Tri.ByBorneSelfReserv))
        vl.ValueListItems.Add(Tri.ByNumDv, rmTri.GetString(Tri.ByNumDv))
        vl.ValueListItems.Add(Tri.ByBorneSelfType, rmTri.GetString(Tri.ByBorneSelfType))
        Me.triReservationsRepas.ValueList = vl

        vl = New Infragistics.Win.ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.ByName, rmTri.GetString(Tri.ByName))
        vl.ValueListItems.Add(Tri.ByDivRest, rmTri.GetString(Tri.ByDivRest))
        vl.ValueListItems.Add(Tri.ByBorneSelfReserv, rmTri.GetString(Tri.ByBorneSelfReserv))
        vl.ValueListItems.Add(Tri.ByNumDv, rmTri.GetString(Tri.ByNumDv))
        Me.triRepasPrisNonReserves.ValueList = vl

        vl = New Infragistics.Win.ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.ByName, rmTri.GetString(Tri.ByName))
        vl.ValueListItems.Add(Tri.ByDivRest, rmTri.GetString(Tri.ByDivRest))
        vl.ValueListItems.Add(Tri.ByBorneSelfReserv, rmTri.GetString(Tri.ByBorneSelfReserv))
        vl.ValueListItems.Add(Tri.ByNumDv, rmTri.GetString(Tri.ByNumDv))
        Me.triRepasReservesNonConsommes.ValueList = vl

        vl = New Infragistics.Win.ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.ByName, rmTri.GetString(Tri.ByName))
        vl.ValueListItems.Add(Tri.ByDivRest, rmTri.GetString(Tri.ByDivRest))
        vl.ValueListItems.Add(Tri.ByBorneSelfReserv, rmTri.GetString(Tri.ByBorneSelfReserv))
        vl.ValueListItems.Add(Tri.ByNumDv, rmTri.GetString(Tri.ByNumDv))
        Me.triConvivesDebitesPenalises.ValueList = vl

        vl = New Infragistics.Win.ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.ByName, rmTri.GetString(Tri.ByName))
        Me.triSyntheseParBorne.ValueList = vl

        vl = New Infragistics.Win.ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.ByName, rmTri.GetString(Tri.ByName))
        vl.ValueListItems.Add(Tri.ByDivRest, rmTri.GetString(Tri.ByDivRest))
        vl.ValueListItems.Add(Tri.ByBorneSelfReserv, rmTri.GetString(Tri.ByBorneSelfReserv))
        vl.ValueListItems.Add(Tri.ByNumDv, rmTri.GetString(Tri.ByNumDv))
        Me.triTentativesReservations.ValueList = vl

        vl = New Infragistics.Win.ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.ByName, rmTri.GetString(Tri.ByName))
        vl.ValueListItems.Add(Tri.ByDivRest, rmTri.GetString(Tri.ByDivRest))
        vl.ValueListItems.Add(Tri.ByBorneSelfReserv, rmTri.GetString(Tri.ByBorneSelfReserv))
        vl.ValueListItems.Add(Tri.ByNumDv, rmTri.GetString(Tri.ByNumDv))
        Me.triDebitsRepasReservesNonConsommes.ValueList = vl
    End Sub
#End Region

#Region "Edition"
    ''' <summary>
    ''' Prints the report selected in optEditionReserv. The steps run in order: build the data, stop
    ''' if cancelled, build the summary, stop if there are no rows, write the XML file, then pick
    ''' the PrintEtat overload that matches the filter and the sort mode.
    ''' </summary>
    Private Sub EditionImpression()
        Dim xml As XMLEdit
        Dim dtsEtat As System.Data.DataSet = Nothing
        Dim numEtat As Integer
        Dim summary As String
        Dim hParam As Hashtable
        Dim fltr As ControlsActif.TS_Filtrer = Nothing

        ' Holds only the directory here. The report number and ".xml" are appended once the Select
        ' Case has set numEtat.
        Dim reportName = EditionDir & "\"

        ' Détermine le rapport à utiliser
        xml = New XMLEdit(EditionDir & "\" & XMLEtatName.ReservationsRepas)
        xml.WriteSelect(tabPageEdition, False)

        ' initialize counters and objects
        numEtat = -1
        summary = String.Empty
        hParam = New Hashtable

        Dim bUseStagiaire As Boolean = CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur)
        Dim bUseCJ As Boolean = CBool(ListParametre.Item("UseCarteJetable").Parametre_Valeur)

        ' Each case sets the report number, the title, the data and the filter. Recapitulatif
        ' leaves fltr as Nothing, which later selects the PrintEtat overloads without filter text.
        ' ConvivesDebitesPenalises adds no parameters at all.
        Select Case optEditionReserv.Value.ToString
            Case "ReservationsRepas"
                numEtat = EtatName.ReservationsRepas
                summary = "RESERVATIONS"

                ' These flags are passed ByRef and set by the data function. They must therefore
                ' be added to hParam only after that call returns.
                Dim bReservationsMultiples As Boolean = False
                Dim bBornesSelfMultiples As Boolean = False
                dtsEtat = EditionReservationsRepas(bReservationsMultiples, bBornesSelfMultiples)
                hParam.Add("bUseStagiaire", bUseStagiaire)
                hParam.Add("bUseCJ", bUseCJ)
                hParam.Add("bReservationsMultiples", bReservationsMultiples)
                hParam.Add("bBornesSelfMultiples", bBornesSelfMultiples)
                hParam.Add("iTri", CInt(triReservationsRepas.DataValue))

                fltr = filterReservationsRepas

            Case "RepasPrisNonReserves"
                numEtat = EtatName.RepasPrisNonReserves
                summary = "REPAS PRIS NON RESERVES"
                dtsEtat = EditionRepasPrisNonReserves()
                hParam.Add("bUseStagiaire", bUseStagiaire)
                hParam.Add("bUseCJ", bUseCJ)
                fltr = filterRepasPrisNonReserves
            Case "RepasReservesNonConsommes"
                numEtat = EtatName.RepasReservesNonConsommes
                summary = "REPAS RESERVES NON CONSOMMES"
                dtsEtat = EditionRepasReservesNonConsommes()
                hParam.Add("bUseStagiaire", bUseStagiaire)
                hParam.Add("bUseCJ", bUseCJ)

                fltr = filterRepasReservesNonConsommes
            Case "ConvivesDebitesPenalises"
                numEtat = EtatName.ConvivesDebitesPenalises
                summary = "CONVIVES DEBITES / PENALISES"
                dtsEtat = EditionConvivesDebitesPenalises()

                fltr = filterConvivesDebitesPenalises
            Case "SyntheseParBorne"
                numEtat = EtatName.SyntheseParBorneReserv
                summary = "SYNTHESE PAR BORNE DE RESERVATION"
                dtsEtat = EditionSyntheseParBorne()
                hParam.Add("bUseStagiaire", bUseStagiaire)

                fltr = filterSyntheseParBorne
            Case "DebitsRepasReservesNonConsommes"
                numEtat = EtatName.RepasPrisNonReserves
                summary = "DÉBITS SUR DES REPAS RÉSERVÉS NON CONSOMMÉS"
                dtsEtat = EditionDebitsRepasReservesNonConsommes()
                hParam.Add("bUseStagiaire", bUseStagiaire)
                hParam.Add("bUseCJ", bUseCJ)

                fltr = filterDebitsRepasReservesNonConsommes
            Case "Recapitulatif"
                numEtat = EtatName.Recapitulatif
                summary = "PRÉVISION DES REPAS"
                dtsEtat = EditionRecapitulatif()
                hParam.Add("bUseStagiaire", bUseStagiaire)

            Case "TentativesReservations"
                numEtat = EtatName.TentativesReservations
                summary = "TENTATIVES DE RESERVATION DE REPAS"

                Dim bReservationsMultiples As Boolean = False
                dtsEtat = EditionTentativesReservations(bReservationsMultiples)
                hParam.Add("bUseStagiaire", bUseStagiaire)
                hParam.Add("bReservationsMultiples", bReservationsMultiples)

                fltr = filterTentativesReservations

        End Select

        ' A cancellation requested while the data was being read stops here, before the summary is
        ' built or any file is touched.
        If Me.TraitementAnnule = True Then
            Exit Sub
        End If

        ' complete the report path
        reportName = reportName & numEtat.ToString & ".xml"

        ' complete the parameters   
        If ((optEditionReserv.Value.ToString() <> "TentativesReservations")) Then
            ' Every report except TentativesReservations gets a usage line. A cboUsage value of 0
            ' means no usage filter, hence "Tous usages".
            If cboUsage.Value <> 0 Then
                summary &= vbCrLf & rmUsage.GetString(cboUsage.Value)
            Else
                summary &= vbCrLf & "Tous usages"
            End If

            If ((optEditionReserv.Value.ToString = "ReservationsRepas") OrElse (optEditionReserv.Value.ToString = "RepasPrisNonReserves") OrElse (optEditionReserv.Value.ToString = "RepasReservesNonConsommes")) Then
                ' WhereValueByBorneNum is a comma-separated list of terminal numbers. For example,
                ' "1,3" gives " - Bornes Self 1,3" and "2" gives " - Borne Self 2". fltr is always
                ' set for the three reports tested here.
                If fltr.WhereValueByBorneNum.Length = 0 Then
                    summary &= " - Toutes bornes Self"
                Else
                    summary &= " - Borne" & IIf(fltr.WhereValueByBorneNum.IndexOf(",") = -1, "", "s") & " Self " & fltr.WhereValueByBorneNum
                End If
            End If
        End If

        ' The forecast period runs from today to the last Sunday strictly before the date 28 days
        ' ahead. With DayOfWeek counting Sunday as 0, a Wednesday target goes back 3 days and a
        ' Sunday target goes back the full 7.
        If numEtat = EtatName.Recapitulatif Then
            Dim y As System.DateTime = System.DateTime.Now
            Dim y2 As System.DateTime = y.AddDays(28)
            y2 = y2.AddDays(-CInt(IIf(y2.DayOfWeek = DayOfWeek.Sunday, 7, y2.DayOfWeek)))

            summary &= vbCrLf & "Période du " & System.DateTime.Now.ToShortDateString & " au " & y2.ToShortDateString
        Else
            ' Comparing the short date strings ignores the time of day. A single-day period is
            ' shown as "Journée du"; otherwise the start and end dates are both shown.
            If Me.tsPeriode.DateDebut.ToShortDateString = Me.tsPeriode.DateFin.ToShortDateString Then
                summary &= vbCrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(tsPeriode.DateDebut, True)
            Else
                summary &= vbCrLf & "Période du " & Me.tsPeriode.DateDebut.ToShortDateString & " au " & Me.tsPeriode.DateFin.ToShortDateString
            End If
        End If

        ' if dtsEtat isn't set, the query return no rows
        If dtsEtat Is Nothing OrElse dtsEtat.Tables(0).Rows.Count = 0 Then
            ' Processing is ended before the message box opens, so the form is not left in its
            ' processing state behind the dialog.
            Me.StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            Me.StopAnnulation()

            ' Supprime le fichier si déjà existant
            If File.Exists(reportName) = True Then
                File.Delete(reportName)
            End If

            ' Creation du fichier de donnees
            dtsEtat.WriteXml(reportName, XmlWriteMode.WriteSchema)

            ' Edition du fichier
            Dim frmEtat As New frmCrystal(Me.cboImprimante.PrinterName)
            ' Only Recapitulatif reaches this branch. Without a filter, the summary and parameters
            ' are printed without filter text.
            If fltr Is Nothing Then
                If numEtat = EtatName.ReservationsRepas AndAlso CInt(triReservationsRepas.DataValue) = Tri.ByBorneSelfReserv Then
                    frmEtat.PrintEtat(numEtat, 1, summary, Tri.ByBorneSelfReserv, hParam)
                Else
                    frmEtat.PrintEtat(numEtat, 1, summary, hParam)
                End If
            Else
                ' Sorting by reservation terminal is passed to the report for reservations and for
                ' attempted reservations. Sorting by terminal type is passed only for
                ' reservations. Any other sort uses the overload that takes no sort argument.
                If (numEtat = EtatName.ReservationsRepas AndAlso CInt(triReservationsRepas.DataValue) = Tri.ByBorneSelfReserv) OrElse (numEtat = EtatName.TentativesReservations AndAlso CInt(triTentativesReservations.DataValue) = Tri.ByBorneSelfReserv) Then
                    frmEtat.PrintEtat(numEtat, 1, summary, fltr.WhereValueToText, Tri.ByBorneSelfReserv, hParam)
                ElseIf (numEtat = EtatName.ReservationsRepas AndAlso CInt(triReservationsRepas.DataValue) = Tri.ByBorneSelfType) Then
                    frmEtat.PrintEtat(numEtat, 1, summary, fltr.WhereValueToText, Tri.ByBorneSelfType, hParam)
                Else
                    frmEtat.PrintEtat(numEtat, 1, summary, fltr.WhereValueToText, hParam)
                End If
            End If
            ' Processing state ends before the modal viewer opens. The viewer is disposed once the
            ' user closes it.
            Me.StopTraitement()
            frmEtat.ShowDialog()
            frmEtat.Dispose()

        Catch ex As Exception
            ' Any exception from deleting or writing the file, or from printing, is reported by
            ' its message. No viewer is shown in that case.
            Me.StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the reservations for the period as one SQL string in PostgreSQL syntax. Identical
    ''' reservation rows are grouped so that NbReservations counts the duplicates. The function then
    ''' replaces each terminal bitmask with its text. It returns Nothing when the query fails,
    ''' returns no rows or is cancelled. It sets bReservationsMultiples when any group counts more
    ''' than one reservation, and bBornesSelfMultiples when any row's terminal text differs from
    ''' "Toutes".
    ''' </summary>
    Private Function EditionReservationsRepas(ByRef bReservationsMultiples As Boolean, ByRef bBornesSelfMultiples As Boolean) As DataSet
        Dim dtsTmpEtat, dtsEtat As DataSet
        Dim lIdUsage As Integer
        Dim ctl As TS_ComboTri
        Dim fltr As TS_Filtrer
        Dim tmp, where As String
        Dim sReq As String = String.Empty

        fltr = Me.filterReservationsRepas
        ctl = Me.triReservationsRepas
        dtsTmpEtat = New DataSet

        sReq = "SELECT "
        sReq &= "CASE RSV_Passage.Passage_Usage "
        ' Usage labels are built into the SQL as a CASE over every value of the Usage enum. The
        ' report therefore receives the text from rmUsage rather than the number.
        For Each lIdUsage In System.Enum.GetValues(GetType(Usage))
            sReq &= "WHEN " & lIdUsage & " THEN '" & Me.rmUsage.GetString(lIdUsage) & "' "
        Next
        sReq &= "END AS Journal_Usage, "
        sReq &= "TSF_Hote.Hote_EleNom, "
        sReq &= "TSF_Hote.Hote_ElePre, "
        sReq &= "TSF_Hote.Hote_Carte, "
        sReq &= "TSF_Hote.Hote_EleCom, "
        sReq &= "CASE TSF_Hote.Hote_EleCom "
        sReq &= "WHEN " & TypeHote.Client & " THEN '" & Me.rmTypeHote.GetString(TypeHote.Client) & "' "
        sReq &= "WHEN " & TypeHote.Convive & " THEN '" & Me.rmTypeHote.GetString(TypeHote.Convive) & "' "
        sReq &= "WHEN " & TypeHote.Stagiaire & " THEN '" & Me.rmTypeHote.GetString(TypeHote.Stagiaire) & "' "
        sReq &= "END AS Hote_EleComLib, "
        sReq &= "CASE TSF_Hote.Hote_Mode "
        sReq &= "WHEN " & ModeHote.NoAutorisation & " THEN '" & Me.rmMode.GetString(ModeHote.NoAutorisation) & "' "
        sReq &= "WHEN " & ModeHote.Autorise & " THEN '" & Me.rmMode.GetString(ModeHote.Autorise) & "' "
        sReq &= "WHEN " & ModeHote.Consomme & " THEN '" & Me.rmMode.GetString(ModeHote.Consomme) & "' "
        sReq &= "END AS Hote_Mode, "
        sReq &= "TSF_Division.Division_DivCod, "
        sReq &= "TSF_Regime.Regime_Lib, "
        sReq &= "RSV_Passage.Passage_Borne_Reserv AS borne_reservation, "
        ' The reservation time is formatted to the minute and cast back to a timestamp. Because
        ' this is an expression, GROUP BY has to repeat the same TO_CHAR call.
        sReq &= "TO_CHAR(RSV_Passage.Passage_Reserv_Le,'YYYY-MM-DD HH24:MI')::timestamp AS reserve_le, "
        sReq &= "RSV_Passage.Passage_Reserv_Manuel, "
        sReq &= " COUNT(RSV_Passage.Passage_Id) AS NbReservations, "
        sReq &= "RSV_Passage.Passage_Reserv_Pour AS reserve_pour, "
        ' A text copy of the terminal bitmask is kept so the loop below can overwrite it with a
        ' label. The raw numeric column stays available for grouping and for ORDER BY.
        sReq &= "RSV_Passage.Passage_Borne_Self::VarChar AS borne_self, "
        sReq &= "RSV_Passage.Passage_Borne_Self "
        sReq &= "FROM RSV_Passage "
        sReq &= "INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = RSV_Passage.Hote_Id "
        sReq &= "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sReq &= "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sReq &= "WHERE RSV_Passage.Passage_Ok "
        ' The range is half-open: from DateDebut inclusive to the day after DateFin exclusive. A
        ' period from day 1 to day 3 therefore keeps every reservation before the start of day 4,
        ' whatever its time.
        sReq &= "AND RSV_Passage.Passage_Reserv_Pour >= " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriode.DateDebut.ToString) & " "
        sReq &= "AND RSV_Passage.Passage_Reserv_Pour < " & VELRELIA.Conversion.Convert.ToDateBDD(Me.tsPeriode.DateFin.AddDays(1).ToString) & " "
        sReq &= "AND RSV_Passage.Appli_Id = " & Applications.TS & " "
        If cboUsage.Value <> 0 Then
            sReq &= "AND RSV_Passage.Passage_Usage = " & CInt(cboUsage.Value) & " "
        End If
        ' With the filter unchecked, the default host restrictions apply: not deleted, hidden or
        ' blocked, and belonging to an establishment returned by Autorisation.GetListEtab. With it
        ' checked, the filter's WHERE text replaces them. That text is appended after other
        ' conditions, so it must be empty or start with AND.
        If fltr.Checked = False Then
            sReq &= "AND TSF_Hote.Hote_Supprime = False "
            sReq &= "AND TSF_Hote.Hote_Cache = False "
            sReq &= "AND TSF_Hote.Hote_Fiche_Bloque = False "
            sReq &= "AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            sReq &= fltr.WhereValue & " "

            If fltr.WhereValueByBorneNum.Length <> 0 Then
                Dim arBorneNum As String()
                Dim str, whereBorneNum As String

                arBorneNum = fltr.WhereValueByBorneNum.Split(",".ToCharArray)
                whereBorneNum = ""
                For Each str In arBorneNum
                    If whereBorneNum <> "" Then
                        whereBorneNum &= " OR "
                    End If
                    ' Each terminal number n maps to bit 2^(n-1) of Passage_Borne_Self. For
                    ' example, "1,3" produces "Passage_Borne_Self & 1 = 1 OR Passage_Borne_Self &
                    ' 4 = 4", which keeps rows that have either bit set.
                    whereBorneNum &= " Passage_Borne_Self & " & Math.Pow(2, CInt(str) - 1) & " = " & Math.Pow(2, CInt(str) - 1)
                Next

                sReq &= " AND (" & whereBorneNum & ")"
            End If
        End If

        sReq &= " GROUP BY RSV_Passage.Passage_Usage, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, TSF_Hote.Hote_EleCom, TSF_Hote.Hote_Mode, TSF_Division.Division_DivCod, "
        sReq &= "   TSF_Regime.Regime_Lib, RSV_Passage.Passage_Borne_Reserv, TO_CHAR(RSV_Passage.Passage_Reserv_Le,'YYYY-MM-DD HH24:MI'), RSV_Passage.Passage_Reserv_Manuel, "
        sReq &= "   RSV_Passage.Passage_Reserv_Pour, RSV_Passage.Passage_Borne_Self, Passage_Reserv_Le "

        ' Paramètres
        where = String.Empty
        ' Ordre supplies the direction of the chosen primary sort key or keys; the trailing keys
        ' keep their default order. Any value not listed, including the blank -1 choice, uses the
        ' date, usage and name ordering.
        Select Case CInt(ctl.DataValue)
            Case Tri.ByDivRest
                where = "ORDER BY TSF_Division.Division_Divcod " & ctl.Ordre.ToString & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, RSV_Passage.Passage_Reserv_Pour, RSV_Passage.Passage_Usage "
            Case Tri.ByNumDv
                where = "ORDER BY TSF_Hote.Hote_Carte " & ctl.Ordre.ToString & ", RSV_Passage.Passage_Reserv_Pour, RSV_Passage.Passage_Usage "
            Case Tri.ByBorneSelfReserv
                where = "ORDER BY RSV_Passage.Passage_Reserv_Pour " & ctl.Ordre.ToString & ", RSV_Passage.Passage_Usage, Reserve_Le " & ctl.Ordre.ToString & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.ByName
                where = "ORDER BY TSF_Hote.Hote_EleNom " & ctl.Ordre.ToString & ", TSF_Hote.Hote_ElePre " & ctl.Ordre.ToString & ", RSV_Passage.Passage_Reserv_Pour, RSV_Passage.Passage_Usage "
            Case Tri.ByBorneSelfType
                where = "ORDER BY RSV_Passage.Passage_Borne_Self " & ctl.Ordre.ToString & ", RSV_Passage.Passage_Usage ASC, RSV_Passage.Passage_Reserv_Le ASC"
            Case Else
                where = "ORDER BY RSV_Passage.Passage_Reserv_Pour, RSV_Passage.Passage_Usage"
                where &= ", TSF_Hote.Hote_EleNom " & ctl.Ordre.ToString & " , TSF_Hote.Hote_ElePre " & ctl.Ordre.ToString
        End Select
        sReq &= where

        ' Execution de la requete
        If Variables.BDD.ExecuteSelect(sReq, "ReservationsRepas", dtsTmpEtat) = False OrElse dtsTmpEtat.Tables(0).Rows.Count = 0 Then
            ' A failed query and an empty result both return Nothing, which EditionImpression
            ' reports as "no data".
            Return Nothing
        End If

        If Me.TraitementAnnule = True Then
            Return Nothing
        End If

        bReservationsMultiples = False : bBornesSelfMultiples = False
        ' Receives the terminal label that GetBorneSelf returns through tmp. It stays null for
        ' rows whose terminal text is "Toutes".
        dtsTmpEtat.Tables(0).Columns.Add("borne_lib", GetType(String))
        tmp = ""
        For Each r As DataRow In dtsTmpEtat.Tables(0).Rows
            tmp = ""
            If IsDBNull(r("borne_self")) = False Then
                ' GetBorneSelf turns the bitmask into display text, which replaces the text copy,
                ' and fills tmp by reference with the label. tmp is reset before each row so that
                ' a label never carries over from the previous row.
                r("borne_self") = VELRELIA.Global.Data.GetBorneSelf(CInt(r("borne_self")), tmp)
                If r("borne_self").ToString.CompareTo("Toutes") <> 0 Then
                    bBornesSelfMultiples = True
                    r("borne_lib") = tmp
                End If
            End If

            ' NbReservations is the COUNT for the group. Any group above 1 means the same
            ' reservation was recorded more than once.
            If r("NbReservations") > 1 Then
                bReservationsMultiples = True
            End If

            ' A cancellation during the loop jumps to lExit and returns Nothing, so the partly
            ' relabelled data is discarded.
            If Me.TraitementAnnule = True Then
                dtsEtat = Nothing : GoTo lExit
            End If
        Next

        Return dtsTmpEtat
lExit:
        Return dtsEtat
    End Function


#End Region

End Class
