' Builds the statistics charts and print-out for the selected period, and manages the special-card
' list of frmSelf. StatAnomalies and StatAbsences each query the database using tsPeriodeStat,
' optUsageStat and filtreStat. Each turns the result into a table with one row per day of the
' period and binds it to chartStat. ModifChartStat and ModifChartStatBornes switch chartStat
' between its two visual setups, and StatImpression saves the rendered chart as an image for a
' report. The special-card part loads ZZZ_CarteSpecial into grdCarteSpecial, sets the edit and
' delete buttons from the row count, and reloads the grid after each successful insert.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Enumere
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.Win

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region "STATISTIQUES"

    ''' <summary>
    ''' Charts, per day, how many distinct serial numbers logged at least one anomaly for the chosen
    ''' usage. Each day of the period gets a row, with 0 for days the query did not return.
    ''' </summary>
    Private Sub StatAnomalies()

        Dim req As String = String.Empty
        Dim DSStat As New DataSet
        Dim tbStat As DataTable
        Dim drStat As DataRow
        Dim drAnos As DataRow()
        Dim JourDebut As Date
        Dim JourFin As Date
        Dim JourBoucle As Date

        ' The query starts on the first day of the start month, not on DateDebut. If DateDebut is
        ' the 15th, rows from the 1st to the 14th are fetched but never looked up, because the
        ' chart loop starts at DateDebut.
        JourDebut = New Date(tsPeriodeStat.DateDebut.Year, tsPeriodeStat.DateDebut.Month, 1, 0, 0, 0)
        ' Set to 23:59:59 so that the whole last day passes the <= comparison.
        JourFin = New Date(tsPeriodeStat.DateFin.Year, tsPeriodeStat.DateFin.Month, tsPeriodeStat.DateFin.Day, 23, 59, 59)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The 'DD/MM/YY' text produced here is the key matched by the DataTable.Select below,
        ' which uses "dd/MM/yy". Both formats must stay identical or every day will read 0.
        req = " SELECT COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) As NbPassage, TO_CHAR(Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour "
        req &= "FROM TSC_Journal "
        req &= "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        req &= "INNER JOIN TSF_Hote ON TSC_Journal.Hote_ID = TSF_Hote.Hote_ID "
        req &= "WHERE "
        req &= " TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(JourDebut.ToString) & " "
        req &= "AND TSC_Journal.Journal_Date_Heure_Action <= " & Conversion.Convert.ToDateBDD(JourFin.ToString) & " "
        req &= "AND TSC_Journal.Journal_Usage = " & optUsageStat.Valeur & " "
        req &= "AND TSC_Journal.Journal_Anomalie > 0 "

        ' A non-empty filter replaces the establishment restriction and is appended right after
        ' the last condition, so it must carry its own leading AND. With no filter, only
        ' establishments returned by Autorisation.GetListEtab are counted.
        If filtreStat.WhereValue.Length <> 0 Then
            req &= filtreStat.WhereValue
        Else
            req &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        req &= "GROUP BY Jour "

        If Not BDD.ExecuteSelect(req, "Anomalie", DSStat) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If TraitementAnnule Then Exit Sub

            tbStat = New DataTable("Anomalie")
            tbStat.Columns.Add("Jour", GetType(System.String))
            tbStat.Columns.Add("Ano", GetType(System.Int32))

            ' Walks every calendar day from DateDebut to DateFin inclusive, so the chart has one
            ' column per day even when nothing happened.
            JourBoucle = tsPeriodeStat.DateDebut
            While JourBoucle <= tsPeriodeStat.DateFin
                drStat = tbStat.NewRow
                drStat("Jour") = JourBoucle.ToString("ddd d")

                If DSStat.Tables("Anomalie").Rows.Count > 0 Then
                    ' GROUP BY Jour yields at most one row per day string, so only the first match
                    ' is read.
                    drAnos = DSStat.Tables("Anomalie").Select("Jour = '" & JourBoucle.ToString("dd/MM/yy") & "'")
                    If drAnos.Length > 0 Then
                        drStat("Ano") = drAnos(0).Item("NbPassage")
                    Else
                        drStat("Ano") = 0
                    End If

                Else
                    drStat("Ano") = 0
                End If

                tbStat.Rows.Add(drStat)

                JourBoucle = JourBoucle.AddDays(1)

                If TraitementAnnule Then Exit Sub
            End While

            chartStat.DataSource = tbStat
            chartStat.DataBind()
        End If

        StopTraitement()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Charts, per day, how many host schedule rows expected a lunch that Resto.GetJoursRepas did
    ''' not report. Expected days come from each host's weekly pattern, minus holidays, limited to
    ''' the host's presence dates.
    ''' </summary>
    Private Sub StatAbsences()

        Dim req As String = String.Empty
        Dim DSStat As New DataSet
        Dim tbStat As DataTable
        Dim drStat As DataRow

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' One row per host and week number. A weekday column is true when any of that host's slots
        ' for that week has the day set. For example, two slots with Lundi true and false give SUM
        ' 1 > 0, so Lundi is true.
        req = "SELECT TSF_Hote.Hote_Id, "
        req &= "	HotePlageHoraireUsage.Semaine, "
        req &= "	(SUM(CASE HotePlageHoraireUsage.Lundi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Lundi, "
        req &= "	(SUM(CASE HotePlageHoraireUsage.Mardi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Mardi, "
        req &= "	(SUM(CASE HotePlageHoraireUsage.Mercredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Mercredi, "
        req &= "	(SUM(CASE HotePlageHoraireUsage.Jeudi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Jeudi, "
        req &= "	(SUM(CASE HotePlageHoraireUsage.Vendredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Vendredi, "
        req &= "	(SUM(CASE HotePlageHoraireUsage.Samedi   WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Samedi, "
        req &= "	(SUM(CASE HotePlageHoraireUsage.Dimanche WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Dimanche "
        req &= "FROM TSF_Hote "
        req &= "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        req &= "INNER JOIN HotePlageHoraireUsage ON TSF_Hote.Hote_Id = HotePlageHoraireUsage.Hote_Id "
        req &= "WHERE TSF_Hote.Hote_Supprime = False "
        req &= "	 AND HotePlageHoraireUsage.Appli_Id = " & 1 & " "
        req &= "  AND HotePlageHoraireUsage.Usage = " & optUsageStat.Valeur & " "

        ' Unless the bVisuDivisionSortante setting is on, hosts in a division flagged
        ' Division_Sortante are excluded. Hosts with no division are always kept.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            req &= "AND ((TSF_Hote.Division_Id IS NOT Null "
            req &= "AND TSF_Division.Division_Sortante = False) "
            req &= "OR TSF_Hote.Division_Id IS Null) "
        End If

        If filtreStat.WhereValue.Length <> 0 Then
            req &= filtreStat.WhereValue
        Else
            req &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        req &= " GROUP BY TSF_Hote.Hote_Id, HotePlageHoraireUsage.Semaine "

        If Not BDD.ExecuteSelect(req, "Hote", DSStat, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If TraitementAnnule Then Exit Sub

            Dim HotePresence As String
            Dim WhereJour As String
            Dim StrJoursVacances As String = ""
            Dim StrJoursRepas() As String
            Dim drHote As DataRow
            Dim drJour As DataRow
            Dim drJours() As DataRow
            Dim NbHote As Integer
            Dim Absences As Decimal
            Dim tbJours As DataTable
            Dim hsJourSupp As Hashtable
            Dim JourBoucle As Date
            Dim drAbs As DataRow

            With fMain.ProgressBar
                .Visible = True
            End With

            ' hsJourSupp maps each "dd/MM/yy" day of the period to its absence count, starting at
            ' 0. tbJours lists the same days with their weekday and Resto.GetSemaine week, so host
            ' patterns can be matched with DataTable.Select.
            hsJourSupp = New Hashtable
            tbJours = New DataTable("Jours")
            tbJours.Columns.Add("Date")
            ' The untyped column stores the weekday as its name, which is what the "Jour =
            ' 'Monday'" style filters built below compare against.
            tbJours.Columns.Add("Jour")
            tbJours.Columns.Add("Semaine")

            JourBoucle = tsPeriodeStat.DateDebut
            While JourBoucle <= tsPeriodeStat.DateFin
                drJour = tbJours.NewRow
                drJour.Item("Date") = JourBoucle.ToString("dd/MM/yy")
                drJour.Item("Jour") = JourBoucle.DayOfWeek
                drJour.Item("Semaine") = Resto.GetSemaine(JourBoucle)
                tbJours.Rows.Add(drJour)
                hsJourSupp.Add(JourBoucle.ToString("dd/MM/yy"), 0)
                JourBoucle = JourBoucle.AddDays(1)
            End While

            NbHote = 0

            ' Holidays and presence are taken over tsPeriodeAbsence, not tsPeriodeStat. The
            ' returned lists are placed inside IN ( ... ) clauses, so they must already be quoted
            ' and comma-separated.
            StrJoursVacances = VELRELIA.Global.Data.GetJoursVacances(tsPeriodeAbsence.DateDebut, tsPeriodeAbsence.DateFin)
            For Each drHote In DSStat.Tables("Hote").Rows
                HotePresence = ""
                ' Rows for which HotePresence returns False add nothing to the counts, but they
                ' still advance the progress bar.
                If VELRELIA.Global.Data.HotePresence(CInt(drHote("Hote_Id")), tsPeriodeAbsence.DateDebut, tsPeriodeAbsence.DateFin, HotePresence) Then

                    WhereJour = ""

                    ' These blocks build an OR chain of the host's active weekdays. For example,
                    ' Monday and Thursday give "Jour = 'Monday' OR Jour = 'Thursday'".
                    If CBool(drHote.Item("Lundi")) Then
                        WhereJour = "Jour = '" & DayOfWeek.Monday.ToString & "' "
                    End If

                    If CBool(drHote.Item("Mardi")) Then
                        If WhereJour <> "" Then WhereJour &= "OR "
                        WhereJour &= "Jour = '" & DayOfWeek.Tuesday.ToString & "' "
                    End If

                    If CBool(drHote.Item("Mercredi")) Then
                        If WhereJour <> "" Then WhereJour &= "OR "
                        WhereJour &= "Jour = '" & DayOfWeek.Wednesday.ToString & "' "
                    End If

                    If CBool(drHote.Item("Jeudi")) Then
                        If WhereJour <> "" Then WhereJour &= "OR "
                        WhereJour &= "Jour = '" & DayOfWeek.Thursday.ToString & "' "
                    End If

                    If CBool(drHote.Item("Vendredi")) Then
                        If WhereJour <> "" Then WhereJour &= "OR "
                        WhereJour &= "Jour = '" & DayOfWeek.Friday.ToString & "' "
                    End If

                    If CBool(drHote.Item("Samedi")) Then
                        If WhereJour <> "" Then WhereJour &= "OR "
                        WhereJour &= "Jour = '" & DayOfWeek.Saturday.ToString & "' "
                    End If

                    If CBool(drHote.Item("Dimanche")) Then
                        If WhereJour <> "" Then WhereJour &= "OR "
                        WhereJour &= "Jour = '" & DayOfWeek.Sunday.ToString & "' "
                    End If

                    ' Combines up to three conditions with AND: not a holiday, an active weekday
                    ' in this row's week, and a presence date. For instance: Date NOT IN (...) AND
                    ' ((Jour = 'Monday') AND Semaine = 2) AND Date IN (...).
                    Dim StrPres As String = ""
                    If StrJoursVacances <> "" Then
                        StrPres = " Date NOT IN (" & StrJoursVacances & ") "
                    End If

                    If WhereJour <> "" Then
                        If StrPres.Length > 0 Then StrPres &= " AND "
                        StrPres &= " ( (" & WhereJour & ") AND Semaine = " & drHote.Item("Semaine") & " ) "
                    End If
                    If HotePresence <> "" Then
                        If StrPres.Length > 0 Then StrPres &= " AND "
                        StrPres &= " Date IN (" & HotePresence & ") "
                    End If

                    ' An empty filter would make Select return every day, so a row with no
                    ' condition is skipped entirely.
                    If StrPres <> "" Then

                        'Recupération des jours ou l'hote a eu un repas
                        Dim StrJours As String = ""
                        drJours = tbJours.Select(StrPres)

                        For Each drJour In drJours
                            If StrJours <> "" Then StrJours &= ","
                            StrJours &= "'" & drJour("Date") & "'"
                        Next

                        If StrJours <> "" Then
                            ' Asks which of the expected days had a lunch (Acte.Resto_Dejeuner)
                            ' for this usage. Every expected day missing from the returned array
                            ' adds one absence to that day. The match works only if the returned
                            ' strings use the same "dd/MM/yy" form.
                            StrJoursRepas = Resto.GetJoursRepas(CInt(drHote.Item("Hote_Id")), StrJours, Acte.Resto_Dejeuner, CType(optUsageStat.Valeur, Usage), True)
                            For Each drJour In drJours
                                If Array.IndexOf(StrJoursRepas, drJour.Item("Date")) = -1 Then
                                    hsJourSupp(drJour.Item("Date")) += 1
                                End If
                            Next
                        End If

                    End If
                End If

                If TraitementAnnule Then Exit Sub

                ' Each schedule row advances progress by an equal share. With 8 rows the bar moves
                ' 12.5 at a time and reaches 100. The division is safe because the loop runs only
                ' when rows exist.
                Absences += 100 / DSStat.Tables("Hote").Rows.Count

                fMain.ProgressBar.Position = Absences
                fMain.ProgressBar.LabelMessage = Absences.ToString("0.0") & "%"

            Next

            With fMain.ProgressBar
                .Visible = False
            End With

            ' Turns the day counts into the chart table. ContainsKey falls back to 0, although
            ' every day of the period was added earlier.
            tbStat = New DataTable("Absence")
            tbStat.Columns.Add("Jour", GetType(System.String))
            tbStat.Columns.Add("Abs", GetType(System.Int32))

            JourBoucle = tsPeriodeStat.DateDebut
            While JourBoucle <= tsPeriodeStat.DateFin
                drAbs = tbStat.NewRow
                drAbs.Item("Jour") = JourBoucle.ToString("ddd d")
                If hsJourSupp.ContainsKey(JourBoucle.ToString("dd/MM/yy")) Then
                    drAbs.Item("Abs") = hsJourSupp(JourBoucle.ToString("dd/MM/yy"))
                Else
                    drAbs.Item("Abs") = 0
                End If
                tbStat.Rows.Add(drAbs)
                JourBoucle = JourBoucle.AddDays(1)
                If TraitementAnnule Then Exit Sub
            End While

            chartStat.DataSource = tbStat
            chartStat.DataBind()
        End If

        StopTraitement()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Sets up the 3D column layout used by the daily count charts. SwapRowsAndColumns, minor grid
    ''' lines, TitleRight and the legend are set here to the opposite values of
    ''' ModifChartStatBornes. A property changed in only one of the two methods will carry over when
    ''' the chart type is switched.
    ''' </summary>
    Private Sub ModifChartStat()

        'PARAMETRES GENERAUX
        chartStat.ChartType = ChartType.ColumnChart3D
        chartStat.Data.SwapRowsAndColumns = False
        chartStat.Axis.X.MinorGridLines.Visible = False
        chartStat.Axis.X.Labels.SeriesLabels.Orientation = TextOrientation.Custom
        chartStat.Axis.X.Labels.SeriesLabels.OrientationAngle = 45
        chartStat.Axis.X.Labels.SeriesLabels.VerticalAlign = StringAlignment.Center
        chartStat.Axis.X.Labels.SeriesLabels.HorizontalAlign = StringAlignment.Near
        chartStat.Axis.X.Labels.SeriesLabels.Flip = False
        chartStat.TitleRight.Visible = False

        'PARAMETRES DE LA SERIE DE TYPE BAR
        chartStat.ColumnChart.ColumnSpacing = 1

        'TACHE DE FOND
        chartStat.Axis.X.Extent = 50

        ' Prints each column's value above it. ChartText is cleared first so that repeated calls
        ' do not stack duplicate labels.
        Dim cta As New ChartTextAppearance()
        cta.Visible = True
        cta.ChartTextFont = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)
        cta.Row = -2
        cta.Column = -2
        cta.ItemFormatString = "<DATA_VALUE_ITEM>"
        chartStat.ColumnChart.ChartText.Clear()
        chartStat.ColumnChart.ChartText.Add(cta)
        chartStat.Legend.Visible = True

    End Sub

    ''' <summary>
    ''' Sets up the spline layout with swapped rows and columns, a right-hand title for the
    ''' measurement hour, two-digit Y labels and no legend.
    ''' </summary>
    Private Sub ModifChartStatBornes()

        'PARAMETRES GENERAUX
        chartStat.ChartType = ChartType.SplineChart
        chartStat.SplineChart.MidPointAnchors = False
        chartStat.Data.SwapRowsAndColumns = True
        chartStat.Axis.X.Labels.Orientation = TextOrientation.Custom
        chartStat.Axis.X.Labels.OrientationAngle = 45
        chartStat.Axis.X.Labels.HorizontalAlign = StringAlignment.Far
        chartStat.TitleRight.Text = "Heure de la mesure"
        chartStat.TitleRight.Orientation = TextOrientation.Horizontal
        chartStat.TitleRight.HorizontalAlign = StringAlignment.Near
        chartStat.TitleRight.Margins.Bottom = 55
        chartStat.TitleRight.Visible = True

        'TACHE DE FOND
        chartStat.Axis.X.MinorGridLines.Visible = True
        chartStat.Axis.X.Extent = 50

        chartStat.Axis.Y.Labels.ItemFormat = AxisItemLabelFormat.Custom
        chartStat.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00>"
        chartStat.Axis.Y.NumericAxisType = NumericAxisType.Linear
        chartStat.Axis.Y.TickmarkStyle = AxisTickStyle.Smart
        chartStat.Legend.Visible = False

    End Sub

    ''' <summary>
    ''' When called from a thread other than chartStat's, the call is re-sent through Invoke to the
    ''' UI thread. The chart's visibility and the print button are always set together.
    ''' </summary>
    Private Sub SetChartStatVisible(ByVal Value As Boolean)
        If chartStat.InvokeRequired Then
            Dim d As New SetChartStatVisibleCallback(AddressOf SetChartStatVisible)
            Invoke(d, New Object() {Value})
        Else
            chartStat.Visible = Value
            cmdStatImprimer.Enabled = Value
        End If
    End Sub

    ''' <summary>
    ''' Hides the chart, disables printing and hides the no-data label before a new computation
    ''' starts.
    ''' </summary>
    Private Sub InitChartStat()
        chartStat.Visible = False
        cmdStatImprimer.Enabled = False
        lblStatAucuneDonnee.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the tab's selection through XMLEdit and renders chartStat as a JPEG into a one-row
    ''' "Stat" table. It writes that table with its schema to EditionDir\130.xml, then shows report
    ''' 130 with a built title and the filter text.
    ''' </summary>
    Private Sub StatImpression()

        Dim fichier As String
        Dim EditionXML As Edition.XMLEdit
        Dim DSEdit As DataSet
        Dim DRStat As DataRow
        Dim DTStat As DataTable
        Dim MS As System.IO.MemoryStream
        Dim IdEdition As Integer
        Dim Titre As String

        fichier = EditionDir & "\"

        EditionXML = New Edition.XMLEdit(EditionDir & "\" & 130)
        EditionXML.WriteSelect(tabPageStats, False)

        DSEdit = New DataSet()
        Titre = String.Empty

        DTStat = New DataTable("Stat")
        DTStat.Columns.Add("Image", GetType(Byte()))

        MS = New System.IO.MemoryStream()
        ' The chart is stored as raw JPEG bytes in a Byte() column, so the report receives a
        ' picture rather than the data.
        chartStat.Image.Save(MS, Imaging.ImageFormat.Jpeg)

        DRStat = DTStat.NewRow()
        DRStat("Image") = MS.ToArray()
        DTStat.Rows.Add(DRStat)

        DSEdit.Tables.Add(DTStat)

        If TraitementAnnule Then Exit Sub

        IdEdition = 130

        ' For Bornes with the average option, a fixed heading is used. Otherwise the heading is
        ' the selected graph's text, followed on a new line by the usage name.
        If optGraphStat.Value = "Bornes" AndAlso
           chkStatMoyenne.Checked Then
            Titre = "Intervalle de temps moyen entre 2 passages" & vbCrLf
        Else
            Titre = optGraphStat.Text & vbCrLf
        End If

        Titre &= rmUsage.GetString(optUsageStat.Valeur)

        ' A whole calendar month is shown as the proper-cased month and year. Any other span shows
        ' " du " plus the start date, and adds " au " plus the end date only when the dates differ
        ' and the graph is not Bornes.
        If DateTime.DateTime.IsCompletMonth(tsPeriodeStat.DateDebut,
                                            tsPeriodeStat.DateFin) Then
            Titre &= " - " & StrConv(tsPeriodeStat.DateDebut.ToString("MMMM yyyy"), VbStrConv.ProperCase)
        Else
            Titre &= " du " & DateTime.DateTime.ToShortDateString(tsPeriodeStat.DateDebut, True)

            If tsPeriodeStat.DateDebut.ToShortDateString <> tsPeriodeStat.DateFin.ToShortDateString AndAlso
               optGraphStat.Value <> "Bornes" Then
                Titre &= " au " & tsPeriodeStat.DateFin.ToShortDateString
            End If
        End If

        fichier &= IdEdition.ToString & ".xml"

        If DSEdit Is Nothing Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"),
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Return
        End If

        Try
            StopAnnulation()

            ' Any previous export is deleted before writing, so the report only ever reads the
            ' current chart.
            If System.IO.File.Exists(fichier) Then System.IO.File.Delete(fichier)
            DSEdit.WriteXml(fichier, XmlWriteMode.WriteSchema)

            Dim crystalReport As New Crystal.frmCrystal

            crystalReport.PrintEtat(IdEdition, 1, Titre, filtreStat.WhereValueToText)
            ' Processing is stopped before the modal report opens, and the form is disposed once
            ' the report is closed.
            StopTraitement()
            crystalReport.ShowDialog()
            crystalReport.Dispose()
        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "CARTE SPECIALE"

    ''' <summary>
    ''' Applies the CarteSpeciale rights to the tab and its buttons, starts in view mode, then loads
    ''' the list.
    ''' </summary>
    Private Sub ChargeTabPageCarteSpeciale()
        Autorisation.AccesTab(Droit.CarteSpeciale, tabSelf.Tabs("CarteSpeciale"))
        BoutonsCarteSpecial.AccesBoutons(Droit.CarteSpeciale)
        BoutonsCarteSpecial.ModeEdit = ModeEdit.Visualisation

        SelectListeCarteSpecial()
    End Sub

    ''' <summary>
    ''' Reloads the grid sorted by card number. Edit and delete are enabled only when at least one
    ''' card exists.
    ''' </summary>
    Private Sub SelectListeCarteSpecial()

        Dim req As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        req = "SELECT CarteSpecial_Id, CarteSpecial_Carte, CarteSpecial_Fonction, CarteSpecial_Proprietaire, CarteSpecial_Note, CarteSpecial_Mnt_Debit "
        req &= "FROM ZZZ_CarteSpecial "
        req &= "ORDER BY CarteSpecial_Carte "

        grdCarteSpecial.BeginUpdate()
        grdCarteSpecial.RempliGrid(req, True, False, False, False)
        ModifGridCarteSpecial()
        grdCarteSpecial.EndUpdate()
        If grdCarteSpecial.Rows.Count = 0 Then
            BoutonsCarteSpecial.Modification = False
            BoutonsCarteSpecial.Suppression = False
        Else
            BoutonsCarteSpecial.Modification = True
            BoutonsCarteSpecial.Suppression = True
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Inserts the grid's last row as a new card, with its id produced in SQL by
    ''' NextId('ZZZ_CarteSpecial'). The grid must contain at least one row, since Rows(Count - 1) is
    ''' read. On success the list is reloaded, which also resets the buttons.
    ''' </summary>
    Private Sub InsertCarteSpecial()

        Dim req As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        With grdCarteSpecial.Rows(grdCarteSpecial.Rows.Count - 1)
            req = "INSERT INTO ZZZ_CarteSpecial "
            req &= "(CarteSpecial_Id, CarteSpecial_Carte, CarteSpecial_Fonction, CarteSpecial_Proprietaire, CarteSpecial_Note, CarteSpecial_Mnt_Debit) "
            req &= "VALUES ("
            req &= "NextId('ZZZ_CarteSpecial'), "
            req &= ValeurNumeriqueBDD(.Cells("CarteSpecial_Carte").Value) & ", "
            req &= ValeurNumeriqueBDD(.Cells("CarteSpecial_Fonction").Value) & ", "
            req &= Conversion.Convert.ToTxtBDD(.Cells("CarteSpecial_Proprietaire").Text) & ", "
            req &= Conversion.Convert.ToTxtBDD(.Cells("CarteSpecial_Note").Text) & ", "
            ' An empty amount is stored as Null. Otherwise AmountToInteger converts the displayed
            ' amount text to the integer written to the column.
            If .Cells("CarteSpecial_Mnt_Debit").Text <> "" Then
                req &= Conversion.Convert.AmountToInteger(.Cells("CarteSpecial_Mnt_Debit").Text) & " "
            Else
                req &= "Null "
            End If
            req &= ")"

            If Not BDD.ExecuteInsert(req) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                SelectListeCarteSpecial()
            End If
        End With

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Formats a cell value as a SQL numeric literal, using the invariant culture so the decimal
    ''' separator is always a dot. Nothing, DBNull or text that does not parse give "Null". For
    ''' example, "1,234" parses as 1234, "12.5" stays "12.5", and "abc" becomes "Null".
    ''' </summary>
    Private Shared Function ValeurNumeriqueBDD(ByVal valeur As Object) As String
        Dim nombre As Decimal
        If valeur Is Nothing OrElse IsDBNull(valeur) Then Return "Null"
        If Decimal.TryParse(System.Convert.ToString(valeur, System.Globalization.CultureInfo.InvariantCulture), _
                            System.Globalization.NumberStyles.Number, _
                            System.Globalization.CultureInfo.InvariantCulture, nombre) Then
            Return nombre.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "Null"
    End Function

#End Region

End Class
