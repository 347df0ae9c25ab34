' Builds the self-service reports on this form: a daily query for hosts with repeated passages and
' its grid layout, a shared grid setup for absence results, a print path that copies the absence
' grid into an XML file for a Crystal report, and the statistics tab that picks a chart
' computation and hands it to StartTraitement. The passage query fills grdAbsence and then formats
' it. Printing reads whatever grdAbsence currently shows. Opening and closing the database goes
' through the shared BDD object.
#Region "Imports"

Imports VELRELIA.[Global]
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsLook.TS_StatusProgressBar
Imports VELRELIA.ControlsActif
Imports VELRELIA.Compta
Imports VELRELIA.Compta.Export
Imports VELRELIA.AppliTSComponent
Imports VELRELIA.Affichage

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Data
Imports Infragistics.UltraChart.Core.Layers
Imports Infragistics.UltraChart.Resources

Imports System.IO
Imports System.Data.SqlClient
Imports System.Text
Imports System.Xml
Imports System.Drawing.Text
Imports System.Threading
Imports System.Resources

#End Region

Partial Public Class frmSelf
	Inherits VELRELIA.Forms.FormTS

#Region "Variables"

    ' Gestion des chart

#End Region

#Region "Passages multis"

    ''' <summary> Recherche des passages multiples sur une période </summary>
    Private Sub SelectPassagesMultis()

        ' Builds one SELECT by string concatenation. It returns one row per host, per day and per
        ' usage, with the passage count and the host's division, regime, mode and card.
        Dim Request As String
        Dim ds As New DataSet

        Request = "SELECT Date(TSC_Journal.Journal_Date_Heure_Action) AS Jour, "
        Request &= " CASE Journal_Usage"
        ' Each handled usage code is turned into its localized label from rmUsage. A Journal_Usage
        ' value not listed here comes out as NULL in the Journal_Usage column.
        Request &= "   WHEN " & CType(Usage.Midi, String) & " THEN '" & rmUsage.GetString(CType(Usage.Midi, String)) & "'"
        Request &= "   WHEN " & CType(Usage.SoirBuffet, String) & " THEN '" & rmUsage.GetString(CType(Usage.SoirBuffet, String)) & "'"
        Request &= "   WHEN " & CType(Usage.InterdictionCarte, String) & " THEN '" & rmUsage.GetString(CType(Usage.InterdictionCarte, String)) & "'"
        Request &= "   WHEN " & CType(Usage.Bar2, String) & " THEN '" & rmUsage.GetString(CType(Usage.Bar2, String)) & "'"
        Request &= "   WHEN " & CType(Usage.Barman, String) & " THEN '" & rmUsage.GetString(CType(Usage.Barman, String)) & "'"
        Request &= " END AS Journal_Usage,"
        Request &= "    Count(TSF_Hote.Hote_Id) As NbPassage, TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre,"
        Request &= "   TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte"
        Request &= " FROM TSC_Journal "
        Request &= "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        Request &= "   INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        Request &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        Request &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        ' Deleted hosts are always excluded, whatever the filter says.
        Request &= " WHERE TSF_Hote.Hote_Supprime = " & BDD.SqlValueBool(False)
        ' Unless the bVisuDivisionSortante setting is on, hosts of outgoing divisions are dropped.
        ' The OR keeps hosts with no division, whose LEFT JOIN columns are null.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            Request &= "	AND (TSF_Division.Division_Sortante = " & BDD.SqlValueBool(False)
            Request &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        'Filtre
        If filtreAbsence.WhereValue.Length Then
            Request &= filtreAbsence.WhereValue
        Else
            Request &= " AND TSF_Hote.Etab_Id IN (" & GetListEtab() & ") "
        End If
        Request &= " AND Journal_Passage_Ok"
        Request &= " AND Journal_Acte = " & CType([Global].Acte.Self, String)
        ' The range is half-open on the day after DateFin. For a period from the 1st to the 3rd it
        ' keeps actions at or after the 1st and strictly before the 4th, so the whole last day is
        ' included.
        Request &= " AND Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriodeAbsence.DateDebut.ToShortDateString) & " "
        Request &= " AND Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriodeAbsence.DateFin.AddDays(1).ToShortDateString) & " "
        ' Etab_Id and Journal_Usage are part of the grouping. Passages are counted separately for
        ' each usage on the same day, so a lunch and a bar passage are never added together.
        Request &= "   GROUP BY TSF_Hote.Hote_Id, Date(Journal_Date_Heure_Action), Hote_Elenom, Hote_Elepre, Hote_Carte,"
        Request &= "   TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Etab_Id, Journal_Usage"
        ' Keeps only groups that reach the counter value. With the counter at 2, a host seen twice
        ' for the same usage on one day is listed, and a host seen once is not.
        Request &= " HAVING COUNT(TSF_Hote.Hote_Id) >= " & cptPassageMulti.Value
        Request &= "   ORDER BY Date(Journal_Date_Heure_Action), Hote_EleNom, Hote_ElePre "

        ' ExecuteSelect returns False on failure. The grid is only bound and formatted when the
        ' table exists.
        If Not BDD.ExecuteSelect(Request, "Hote", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdAbsence.DataSource = ds.Tables(0)
            'Modification de la grid
            ModifGridPassagesMultis()
        End If

        'Fermeture de la BDD
        Do While Not BDD.Close
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Loop

    End Sub

    ''' <summary>
    ''' Must run after grdAbsence is bound to the passage query. The Jour and Journal_Usage columns
    ''' it sizes exist only in that result.
    ''' </summary>
    Private Sub ModifGridPassagesMultis()

        With grdAbsence.Bands(0)

            'Modification du Nom des colonnes
            For Each col As UltraGridColumn In .Columns
                ' Header text comes from rmLibelle under the form name plus the lowercased column
                ' key. A renamed SQL alias therefore needs a matching resource entry.
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key.ToLower)
            Next

            .Columns("Hote_Id").Hidden = True
            ' Hote_Mode codes are shown through the ListeMode value list rather than as raw
            ' values.
            .Columns("Hote_Mode").ValueList = Liste.ListeMode
            .Columns("Hote_Mode").Style = UltraWinGrid.ColumnStyle.DropDownValidate
            .Columns("Hote_Mode").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            .Columns("Journal_Usage").Width = 120
            .Columns("Jour").Width = 75
            .Columns("Jour").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        End With

        ' Columns are stretched to the grid width after the fixed widths above are set, then the
        ' grid is striped.
        grdAbsence.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
        grdAbsence.Pyjama()

    End Sub

#End Region

#Region "Absence super long / grand - absent"

    ''' <summary>
    ''' Applies only the column settings shared by the absence results: translated headers, hidden
    ''' Hote_Id and the Hote_Mode drop-down.
    ''' </summary>
    Private Sub ModifGridAbsence()

        With grdAbsence.Bands(0)

            'Modification du Nom des colonnes
            For Each col As UltraGridColumn In .Columns
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key.ToLower)
            Next

            .Columns("Hote_Id").Hidden = True
            .Columns("Hote_Mode").ValueList = Liste.ListeMode
            .Columns("Hote_Mode").Style = UltraWinGrid.ColumnStyle.DropDownValidate
            .Columns("Hote_Mode").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        End With

        grdAbsence.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
        grdAbsence.Pyjama()

    End Sub

    ''' <summary>
    ''' The clear is wrapped in BeginUpdate and EndUpdate so the grid repaints once. The apply
    ''' button is shown again for a new search.
    ''' </summary>
    Private Sub InitGridAbsence()

        'Initialisation de la Grid
        grdAbsence.BeginUpdate()
        grdAbsence.Clear()
        grdAbsence.EndUpdate()

        cmdAppliquerAbsence.Visible = True

    End Sub

    ''' <summary>
    ''' Report 150 is used for absences and presences. Report 151 is used for multiple passages. The
    ''' same number names the XML data file in EditionDir.
    ''' </summary>
    Private Sub AbsenceProlongeImpression()

        Dim PathEditionFichier As String = EditionDir & "\"
        Dim Xml As XMLEdit = New XMLEdit(EditionDir & "\" & CStr(150))
        'Récupération des données
        Xml.WriteSelect(tabPageAbsences, False)
        Dim ds As New DataSet
        Dim Nom As String = String.Empty

        'Envoi de la grid dans un dataset
        If Not grdAbsence.DataSource Is Nothing Then
            Dim dsTempGrid As New DataSet
            ' Clone copies only the schema. Rows are rebuilt from the grid's rows, so the printout
            ' follows the grid's current row order and cell values rather than the raw source
            ' table.
            Dim table As DataTable = CType(grdAbsence.DataSource, DataTable).Clone
            Dim row As DataRow
            For Each rowGrid As UltraGridRow In grdAbsence.Rows
                row = table.NewRow
                For i As Integer = 0 To table.Columns.Count - 1
                    ' Cells are looked up by column name, so the grid's column order does not
                    ' matter.
                    row(i) = rowGrid.Cells(table.Columns(i).ColumnName).Value
                Next
                table.Rows.Add(row)
            Next
            ds.Tables.Add(table)
        Else
            ' Nothing marks "no grid bound". A bound but empty table still goes on to print.
            ds = Nothing
        End If


        ' Stops quietly if the user cancelled the processing before the title is built.
        If TraitementAnnule Then Exit Sub

        Dim EtatNum As Integer = 150
        Select Case optAbsencePresence.Value
            Case "Consecutif"
                Nom = "ABSENCES " & vbCrLf
                Nom &= "PLUS DE " & cptJourAbsenceConsecutif.Value & " JOURS CONSÉCUTIFS"
            Case "NonConsecutif"
                Nom = "ABSENCES " & vbCrLf
                ' With the counter at 1 the title reads "at least 1 day" instead of "more than 1
                ' day".
                If cptJourAbsenceNonConsecutif.Value > 1 Then
                    Nom &= "PLUS DE " & cptJourAbsenceNonConsecutif.Value & " JOURS (CONSÉCUTIFS OU NON)"
                Else
                    Nom &= "AU MOINS 1 JOUR"
                End If
            Case "Present"
                Nom = "PRESENCES " & vbCrLf
                Nom &= "PLUS DE " & cptJourPresence.Value & " JOURS"
            Case "PassageMulti"
                Nom = "NOMBRE DE PASSAGES MULTIPLES " & vbCrLf
                If cptPassageMulti.Value > 1 Then
                    Nom &= "PLUS DE " & cptPassageMulti.Value & " FOIS"
                Else
                    Nom &= "AU MOINS 1 FOIS"
                End If
                ' Only the multiple-passages choice switches the report, so PassageMulti writes
                ' 151.xml. Every other choice writes 150.xml.
                EtatNum = 151
        End Select
        Nom &= vbCrLf & "période du " & tsPeriodeAbsence.DateDebut.ToShortDateString & " au " & tsPeriodeAbsence.DateFin.ToShortDateString

        PathEditionFichier &= CStr(EtatNum) & ".xml"

        If ds Is Nothing Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If


        Try
            ' From here on the processing can no longer be cancelled.
            StopAnnulation()

            ' The old file is deleted first. WriteSchema stores column types with the data for the
            ' report to read.
            If File.Exists(PathEditionFichier) Then File.Delete(PathEditionFichier)
            ds.WriteXml(PathEditionFichier, XmlWriteMode.WriteSchema)

            Dim frm As New Crystal.frmCrystal

            'appel de la page d'impression
            frm.PrintEtat(EtatNum, CType(Priorite.Self, [Global].Priorite), Nom, filtreAbsence.WhereValueToText)

            ' Processing is stopped before the modal preview, so the progress display ends while
            ' the user reads the report.
            StopTraitement()

            frm.ShowDialog()
            frm.Dispose()


        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the connection once if it is open, unlike the retry loop used after the query. It
    ''' then empties the grid and hides its progress bar.
    ''' </summary>
    Private Sub AnnuleAbsence()

        If BDD.IsOpen Then
            If Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        InitGridAbsence()
        grdAbsence.ProgressBar.Visible = False

    End Sub


#End Region

#Region "Stats"

    Private Sub ChargeTabPageStats()

        ' The statistics period starts on the previous period. The filter and the saved tab
        ' selections both use file 130 in FilterDir.
        tsPeriodeStat.InitPeriode(TS_Periode.InitDate.PeriodePrecedent)

        filtreStat.Appli = Appli.Self
        filtreStat.Fichier = FilterDir & "\" & CStr(130)

        optUsageStat.Init()

        Dim xml As New XMLEdit(FilterDir & "\" & CStr(130))
        xml.ReadSelect(tabPageStats)

    End Sub

    ''' <summary>
    ''' iX becomes the annotation row and iY the column. The callout therefore sits on a data cell
    ''' of the chart, shown as red bold text with no visible border.
    ''' </summary>
    Private Function GetLabelBox(ByVal iValue As Integer, ByVal iX As Integer, ByVal iY As Integer) As CalloutAnnotation

        Dim annot As New CalloutAnnotation()
        annot.Text = iValue.ToString
        annot.Location.Type = LocationType.RowColumn
        annot.Location.Column = iY
        annot.Location.Row = iX

        annot.Border.Color = Color.Transparent

        Dim labelStyleTot As New Infragistics.UltraChart.Shared.Styles.LabelStyle

        labelStyleTot.Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        labelStyleTot.FontColor = Color.Red

        annot.TextStyle = labelStyleTot

        Return annot

    End Function

    Private Sub SelectStat()

        ' The chart is hidden, emptied and its annotations removed before each run. Values from a
        ' previous statistic cannot show through.
        chartStat.Visible = False
        chartStat.LabelHash = Nothing
        chartStat.Tooltips.Format = TooltipStyle.Custom
        chartStat.Annotations.Annotations.Clear()
        chartStat.Axis.X.ScrollScale.Visible = False
        chartStat.Axis.Y.ScrollScale.Visible = False
        chartStat.DataSource = Nothing
        chartStat.SuspendLayout()
        chartStat.TitleTop.Orientation = TextOrientation.Horizontal

        Select Case optGraphStat.Value
            Case "RepasConsommes"
                chartStat.TitleTop.Text = "Nombre de repas"
                ModifChartStat()
                StartTraitement(New ThreadStart(AddressOf StatRepasConsommes), fMain.ProgressBar)
            Case "Bornes"
                ' Terminal statistics use their own layout. The checkbox chooses between average
                ' time in seconds and meal counts per hour.
                ModifChartStatBornes()
                If chkStatMoyenne.Checked Then
                    chartStat.TitleTop.Text = "Temps en sec."
                    StartTraitement(New ThreadStart(AddressOf StatMoyenne), fMain.ProgressBar)
                Else
                    chartStat.TitleTop.Text = "Nombre de repas"
                    StartTraitement(New ThreadStart(AddressOf StatBornesParHeures), fMain.ProgressBar)
                End If
            Case "OublisCartes"
                chartStat.TitleTop.Text = "Nombre d'oublis de carte"
                ModifChartStat()
                StartTraitement(New ThreadStart(AddressOf StatOublisCartes), fMain.ProgressBar)
            Case "Anomalies"
                chartStat.TitleTop.Text = "Nombre d'anomalies"
                ModifChartStat()
                StartTraitement(New ThreadStart(AddressOf StatAnomalies), fMain.ProgressBar)
            Case "Absences"
                chartStat.TitleTop.Text = "Nombre d'absences"
                ModifChartStat()
                StartTraitement(New ThreadStart(AddressOf StatAbsences), fMain.ProgressBar)
        End Select

        chartStat.ResumeLayout()

        ' Visibility is decided from the DataSource the chart holds once StartTraitement returns.
        ' It was cleared above, so a missing table, an empty table or an unhandled choice keeps it
        ' hidden. The no-data label and a disabled print button then appear.
        chartStat.Visible = Not chartStat.DataSource Is Nothing AndAlso CType(chartStat.DataSource, DataTable).Rows.Count > 0
        lblStatAucuneDonnee.Visible = Not chartStat.Visible
        cmdStatImprimer.Enabled = chartStat.Visible

    End Sub


#End Region

End Class
