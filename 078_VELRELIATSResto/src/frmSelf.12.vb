' Builds the self-service monthly meal grid and prints the self-service reports from the edition
' tab. ChargementRepasMois_HS counts passages per day and per usage for the month of
' tsPeriodeEdition.DateDebut, binds the result to grdRepasMois, then appends a totals row and
' selects today. EditionImpression walks the selected reports in order, builds each dataset,
' writes it to an XML file named after the report number, composes the title and filter text, and
' passes everything to frmCrystal for preview or direct printing. The usage helpers turn the
' comma-separated EditionUsage.Valeur into labels or report parameters. CompleterDataSetDetailMois
' pads the month-detail dataset so that each host has one row for every day of the month.
#Region "Imports"
Imports VELRELIA.Global
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Passe.PasseClass
Imports VELRELIA.TSAcces.clsAcces.AccesData
Imports VELRELIA.TSReserv.clsReserv.AccesData
Imports VELRELIA.DateTime.DateTime
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Validation.Validation
Imports VELRELIA.Database
Imports VELRELIA.Edition
Imports VELRELIA.Passe

Imports VELRELIA.TSSpecifique.Self

Imports VELRELIA.Annexe.CarteJetable

Imports System.IO
Imports System.Data.OleDb
Imports VELRELIA.Config
Imports VELRELIA.TSAcces
Imports VELRELIA.Crystal.frmCrystal
Imports VELRELIA.Ressources
Imports System.Drawing.Color
#End Region

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region " Ressources "
#Region "Chargement des données"

    ''' <summary>
    ''' Fills a DataTable with one row per day of the month and one column per usage. The column
    ''' order is fixed: "Jour" for display, "Date" as a hidden key, then one column per usage named
    ''' after its DataValue. The loops below start at index 2 because they rely on this order.
    ''' </summary>
    Private Sub ChargementRepasMois_HS()

        Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim oDateDebut As Date
        Dim dtRepas As New DataTable

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)
        grdRepasJour.Clear()

        Dim iIndex As Integer
        Dim iCol As Integer
        ' The order of the items in this list sets the order of the usage columns, and the header
        ' loop maps column iIndex back to item iIndex - 2.
        Dim oListeUsage As Infragistics.Win.ValueList = Liste.ListeUsage(Appli.Resto)

        dtRepas.Columns.Add("Jour", GetType(String))
        dtRepas.Columns.Add("Date", GetType(Date))

        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim oJour As Date
        Dim oDataRow As DataRow
        Dim iNbPassage As Integer
        Dim oDateLigne As Date
        Dim iTotal As Integer
        Dim oDateSelection As Date

        For iIndex = 0 To oListeUsage.ValueListItems.Count - 1
            ' The column name is the usage's DataValue as text, and it is parsed back with CInt
            ' when counting. Every DataValue must therefore be an integer.
            dtRepas.Columns.Add(CStr(oListeUsage.ValueListItems(iIndex).DataValue), GetType(String))
        Next

        ' Only the year and month of DateDebut are used. For example, a DateDebut of 15 February
        ' 2024 gives 29 rows, and DateFin plays no part.
        oDateDebut = tsPeriodeEdition.DateDebut

        For iIndex = 1 To Date.DaysInMonth(oDateDebut.Year, oDateDebut.Month)
            oJour = New Date(oDateDebut.Year, oDateDebut.Month, iIndex)
            oDataRow = dtRepas.NewRow
            oDataRow("Jour") = oJour.ToString("ddd dd")
            oDataRow("Date") = oJour

            For iCol = 2 To dtRepas.Columns.Count - 1
                ' Counts self passages for this usage over one day, from oJour to oJour plus one
                ' day.
                iNbPassage = Resto.GetNbPassages(Acte.PassageSelf, CType(CInt(dtRepas.Columns(iCol).ColumnName), Usage), oJour, oJour.AddDays(1))
                ' Disposable-card passages are added to the same cell only when the include
                ' checkbox is ticked.
                If chkEditionInclureCJ.Checked Then
                    iNbPassage += CarteJetable.GetNbPassages(Acte.PassageSelf, CType(CInt(dtRepas.Columns(iCol).ColumnName), Usage), oJour, oJour.AddDays(1))
                End If
                ' A zero count is not written, so the cell stays DBNull and shows blank. This is
                ' why the totals loop tests IsNumeric.
                If iNbPassage <> 0 Then
                    oDataRow(iCol) = iNbPassage
                End If
            Next

            dtRepas.Rows.Add(oDataRow)
        Next

        grdRepasMois.BeginUpdate()
        grdRepasMois.DataSource = dtRepas
        grdRepasMois.Text = oDateDebut.ToString("MMMM yyyy")
        grdRepasMois.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        oBand = grdRepasMois.Bands(0)
        oBand.Columns("Date").Hidden = True
        grdRepasMois.Pyjama()

        ' Les dimanches sont mis en évidence
        For Each oRow In grdRepasMois.Rows
            ' The hidden Date column is still read here to find Sundays, which get a red label and
            ' a grey row.
            oDateLigne = CDate(oRow.Cells("Date").Value)
            If oDateLigne.DayOfWeek = DayOfWeek.Sunday Then
                oRow.Cells("Jour").Appearance.ForeColor = Color.Red
                oRow.Cells("Jour").Row.Appearance.BackColor = Color.LightGray
            End If
            oRow.Height = 16
        Next

        grdRepasMois.UpdateData()
        grdRepasMois.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        oBand.Columns("Jour").MinWidth = 60
        oBand.Columns("Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Ligne des totaux
        oRow = oBand.AddNew()
        ' The totals row is added through the band, so it becomes the last grid row. Its label
        ' comes from the resource keyed by the form name plus ".Total".
        oRow.Cells("Jour").Value = rmMessage.GetString(Me.Name & ".Total")

        For iIndex = 2 To oBand.Columns.Count - 1
            iTotal = 0
            ' Stops at Count - 2 to leave out the totals row that was just added. For a 30-day
            ' month there are 31 rows, and days 0 to 29 are summed.
            For iCol = 0 To grdRepasMois.Rows.Count - 2
                If IsNumeric(grdRepasMois.Rows(iCol).Cells(iIndex).Value) Then
                    ' Cell values are numeric strings and are converted implicitly when added to
                    ' the Integer total.
                    iTotal += grdRepasMois.Rows(iCol).Cells(iIndex).Value
                End If
            Next
            ' Replaces the numeric column name in the header with the usage's display text, using
            ' the same order as the list.
            oBand.Columns(iIndex).Header.Caption = oListeUsage.ValueListItems(iIndex - 2).DisplayText
            oBand.Columns(iIndex).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            oRow.Cells(iIndex).Value = iTotal
        Next

        ' The row index is passed as text, and Count - 1 is the totals row.
        grdRepasMois.ColorLigne(CStr(grdRepasMois.Rows.Count - 1), Color.LavenderBlush)
        grdRepasMois.ActiveRowScrollRegion().ScrollRowIntoView(grdRepasMois.Rows(0))
        grdRepasMois.EndUpdate()

        ' Sélection du jour courant
        For Each oRow In grdRepasMois.Rows
            ' The totals row has no Date, so it is skipped here.
            If Not IsDBNull(oRow.Cells("Date").Value) Then
                oDateSelection = CDate(oRow.Cells("Date").Value)
                ' Only the day of the year is compared, not the year. A row is selected only when
                ' the shown month contains the same day-of-year as today.
                If oDateSelection.DayOfYear = Now.DayOfYear Then
                    oRow.Activated = True
                    oRow.Selected = True
                    Exit For
                End If
            End If
        Next

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub
#End Region

#End Region

#Region " Controles "
#End Region

#Region "Edition"

    ''' <summary>
    ''' Prints every report selected on the edition tab, one after another. Report number iEtat is
    ''' processed when bit iEtat + 1 of the value from GetEdition is set. iNbCopies decides the
    ''' flow: when it is 1, results are previewed and an empty report stops the loop with a message.
    ''' Otherwise, empty reports are skipped and the others go straight to the printer.
    ''' </summary>
    Private Sub EditionImpression()

        Dim strDirEdit As String = Variables.EditionDir & "\"

        ' Stores the current selections of tabPageEdition through XMLEdit in the file named 100 in
        ' the edition directory.
        Dim oEdit As XMLEdit = New XMLEdit(Variables.EditionDir & "\" & 100.ToString)
        oEdit.WriteSelect(tabPageEdition, False)

        Dim oDataSet As DataSet = Nothing
        Dim strEdition As String = String.Empty
        Dim strFiltres As String = String.Empty
        Dim oTri As ControlsLook.TS_ComboTri = Nothing
        Dim iTypeEd As Integer
        ' These three flags are declared outside the loop, so they keep their value from one
        ' report to the next unless a case sets them.
        Dim bDetailJour As Boolean = False
        Dim bDatePeriode As Boolean = False
        Dim bAfficherUsage As Boolean = False
        ' The parameter values are strings converted with CBool, so they must read as a boolean
        ' such as "True" or "False".
        Dim bUseStagiaire As Boolean = CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur)
        Dim bUseCJ As Boolean = CBool(Variables.ListParametre("UseCarteJetable").Parametre_Valeur)
        Dim htParams As New Hashtable
        Dim iNbCopies As Integer
        Dim iEdit As Integer = Me.GetEdition(iNbCopies)

        For iEtat As Integer = 0 To [Enum].GetValues(GetType(EditionSelf)).Length - 1 Step 1

            ' Parameters are emptied before each report. Case 6 replaces the Hashtable entirely.
            htParams.Clear()

            If Conversion.Convert.IsBitTrue(iEdit, iEtat + 1) Then

                Select Case iEtat

                    Case 0 'Journal des passages
                        oDataSet = EditionJournalPassages()
                        ' iTypeEd names both the XML data file and the Crystal report that is
                        ' printed.
                        iTypeEd = 101
                        strEdition = "JOURNAL DES PASSAGES"
                        strEdition &= CJDansTitreEdition()
                        bDatePeriode = True
                        bAfficherUsage = True
                        oTri = triJournalPassage
                        strFiltres = filterJournalPassage.WhereValueToText & vbNewLine & filterJournalPassage.WhereValueToTextBorne
                        htParams.Add("bUseStagiaire", bUseStagiaire)
                        htParams.Add("bUseCJ", bUseCJ)
                    Case 1 ' Convives en situation irrégulière
                        oDataSet = EditionJournalAnomalies()
                        iTypeEd = 102
                        strEdition = "CONVIVES EN SITUATION IRREGULIERE"
                        bDatePeriode = True
                        bAfficherUsage = True
                        oTri = triJournalAnomalie
                        strFiltres = filterJournalAnomalie.WhereValueToText
                        htParams.Add("bUseStagiaire", bUseStagiaire)
                        htParams.Add("bUseCJ", bUseCJ)

                    Case 2 'Journal des oublis de carte
                        oDataSet = EditionJournalOublisCartes()
                        iTypeEd = 103
                        strEdition = "JOURNAL DES OUBLIS DE CARTES"
                        ' The minimum number of forgotten cards is added to the title only when it
                        ' is above 1.
                        If updNbOubliCarte.Value > 1 Then
                            strEdition &= vbNewLine & "(uniquement ceux avec au moins " & updNbOubliCarte.Value & " oublis)"
                        End If
                        bDatePeriode = True
                        bAfficherUsage = True
                        oTri = triJournalOubliCarte
                        strFiltres = filterJournalOubliCarte.WhereValueToText
                        htParams.Add("bUseStagiaire", bUseStagiaire)
                        htParams.Add("bUseCJ", bUseCJ)

                    Case 3 ' Nombre total de repas par jour
                        oDataSet = EditionTotalRepas()
                        iTypeEd = 104
                        strEdition = "NOMBRE TOTAL DE REPAS "
                        strEdition &= CJDansTitreEdition()
                        bDatePeriode = True
                        bAfficherUsage = True
                        strFiltres = filterTotalRepas.WhereValueToText & vbNewLine & filterTotalRepas.WhereValueToTextBorne
                        htParams.Add("bAfficherQualitesEtRecapBorne", chkTotalRepasDetailBorne.Checked)

                    Case 11 ' Nombre total de repas par niveau borne
                        oDataSet = EditionTotalRepasNiveau()
                        iTypeEd = 114
                        strEdition = "NOMBRE TOTAL DE REPAS PAR NIVEAU"
                        bDatePeriode = True
                        bAfficherUsage = False
                        strFiltres = filterTotalRepasNiveau.WhereValueToText

                    Case 10
                        If chkTotalRepasBorneRecapMois.Checked = True Then

                            oDataSet = EditionTotalRepasBorne_RecapMois()

                            ' When the dataset has more than 6 columns, a different report number
                            ' is used: 118 instead of 117 for the monthly recap, and 116 instead
                            ' of 115 otherwise.
                            If GetNbColonnesTotalRepasBorne(oDataSet) > 6 Then
                                iTypeEd = 118
                            Else
                                iTypeEd = 117
                            End If

                            strEdition = "RECAPITULATIF DES REPAS PAR BORNE"

                        Else

                            oDataSet = EditionTotalRepasBorne()

                            ' Nombre total de repas par borne
                            If GetNbColonnesTotalRepasBorne(oDataSet) > 6 Then
                                iTypeEd = 116
                            Else
                                iTypeEd = 115
                            End If

                            strEdition = "NOMBRE TOTAL DE REPAS PAR BORNE"

                        End If

                        strEdition &= CJDansTitreEdition()
                        bDatePeriode = True
                        bAfficherUsage = True
                        strFiltres = filterTotalRepasBorne.WhereValueToText

                    Case 4 'Détail du mois
                        oDataSet = EditionDetailMois()
                        iTypeEd = 105
                        strEdition = "DETAIL DU MOIS"
                        strEdition &= CJDansTitreEdition()
                        bDetailJour = True
                        bAfficherUsage = True
                        strFiltres = filterDetailMois.WhereValueToText

                    Case 5 ' Récapitulatif des repas
                        ' The annual recap is labelled with a school year that starts at the month
                        ' in MoisDebutAnneeSco. For example, with a start month of 9, a DateDebut
                        ' in March 2024 and one in October 2023 both give "2023/2024".
                        If optRecap.Value = "annuel" Then
                            oDataSet = EditionRecapitulatifAnnuel()
                            iTypeEd = 1060
                            strEdition = "RECAPITULATIF ANNUEL "
                            If tsPeriodeEdition.DateDebut.Month >= Variables.ListParametre("MoisDebutAnneeSco").Parametre_Valeur Then

                                strEdition &= CStr(tsPeriodeEdition.DateDebut.Year.ToString)
                                strEdition &= "/" & CStr(tsPeriodeEdition.DateDebut.AddYears(1).Year.ToString)
                            Else
                                strEdition &= CStr(tsPeriodeEdition.DateDebut.AddYears(-1).Year.ToString)
                                strEdition &= "/" & CStr(tsPeriodeEdition.DateDebut.Year.ToString)
                            End If
                            strEdition &= IIf(chkEditionInclureCafet.Checked, " / SELF + CAFET", "")
                            strEdition &= CJDansTitreEdition()
                            ' All three flags are set explicitly here because they persist from
                            ' earlier reports in the loop.
                            bDetailJour = False
                            bDatePeriode = False
                            bAfficherUsage = False
                        Else
                            oDataSet = EditionRecapitulatifMois()
                            iTypeEd = 106
                            strEdition = "RECAPITULATIF DES REPAS"
                            strEdition &= IIf(chkEditionInclureCafet.Checked, " / SELF + CAFET", "")
                            strEdition &= CJDansTitreEdition()
                            bDetailJour = True
                            bDatePeriode = False
                            bAfficherUsage = False
                        End If
                        oTri = triRecapMois
                        strFiltres = filterRecapMois.WhereValueToText & vbNewLine & filterRecapMois.WhereValueToTextBorne

                    Case 6 'Repas consommés
                        oDataSet = EditionRepasConsommes()
                        iTypeEd = 107
                        strEdition = "REPAS CONSOMMES"
                        strEdition &= CJDansTitreEdition()
                        bDatePeriode = True
                        bAfficherUsage = False
                        ' Replaces the cleared Hashtable with the five usage slots, then adds the
                        ' aid and surcharge flags.
                        htParams = ParametresUsagesRepasConsommes()
                        htParams.Add("bUseAide", Variables.ListAppli(4).IsActivate)
                        ' Compares the raw parameter text with "True", so any other spelling
                        ' counts as false.
                        htParams.Add("bUseMajoration", (Variables.ListParametre("UseMajoration").Parametre_Valeur = "True"))
                        oTri = triRepasConso
                        strFiltres = filterRepasConso.WhereValueToText & vbNewLine & filterRepasConso.WhereValueToTextBorne

                    Case 7 'Absents au repas
                        oDataSet = EditionAbsentsRepas()
                        iTypeEd = 108
                        strEdition = "ABSENTS AU REPAS"
                        bDatePeriode = True
                        bAfficherUsage = False
                        oTri = triAbsentsRepas
                        strFiltres = filterAbsentsRepas.WhereValueToText
                        htParams.Add("bUseStagiaire", bUseStagiaire)

                End Select

                ' Each report reads its data from the file <iTypeEd>.xml in the edition directory.
                Dim strNomFichierXML As String = strDirEdit & iTypeEd.ToString & ".xml"

                ' A missing dataset or an empty first table stops everything when iNbCopies is 1.
                ' Otherwise only this report is skipped.
                If (oDataSet Is Nothing) OrElse (oDataSet.Tables(0).Rows.Count = 0) Then
                    If iNbCopies = 1 Then
                        StopTraitement()
                        MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If

                    Continue For
                Else
                    Try
                        StopAnnulation()

                        If File.Exists(strNomFichierXML) = True Then
                            File.Delete(strNomFichierXML)
                        End If

                        ' The schema is written with the data, so column types are kept in the
                        ' file read by the report.
                        oDataSet.WriteXml(strNomFichierXML, XmlWriteMode.WriteSchema)

                        If bDetailJour = True Then
                            ' d1 and d2 are the first and last days of DateDebut's month. For
                            ' example, a DateDebut of 10/02/2024 gives "Période du 01/02/2024 au
                            ' 29/02/2024".
                            Dim d1 As Date = New Date(CType(tsPeriodeEdition.DateDebut.Year, Integer), CType(tsPeriodeEdition.DateDebut.Month, Integer), 1)
                            Dim d2 As Date = New Date(CType(tsPeriodeEdition.DateDebut.Year, Integer), CType(tsPeriodeEdition.DateDebut.Month, Integer), CType(Date.DaysInMonth(d1.Year, d1.Month), Integer))

                            strEdition &= vbNewLine & "Période du " & d1.ToShortDateString & " au " & d2.ToShortDateString
                        End If


                        ' Start and end are compared as short-date strings, so times of day are
                        ' ignored when choosing between a single day and a period.
                        If bDatePeriode = True Then
                            ' Affichage de la date si edition sur un jour ou sur une periode
                            If tsPeriodeEdition.DateDebut.ToShortDateString = tsPeriodeEdition.DateFin.ToShortDateString Then
                                ' journée
                                strEdition &= vbNewLine & "Journée du " & ToShortDateString(CType(tsPeriodeEdition.DateDebut, Date), True)
                            Else
                                strEdition &= vbNewLine & "Période du " & tsPeriodeEdition.DateDebut.ToShortDateString & " au " & tsPeriodeEdition.DateFin.ToShortDateString
                            End If
                        End If

                        If bAfficherUsage Then
                            Dim strUsage As String = String.Empty
                            ' Appends the labels of the selected usages as a new line of the
                            ' title, only when at least one is selected.
                            strUsage = ListeUsagesSelectionnes()

                            If (strUsage.Length > 0) Then
                                strEdition &= vbNewLine & strUsage
                            End If
                        End If

                        ' The viewer is created for the printer chosen in cboImprimante.
                        Dim crystalSelf As New VELRELIA.Crystal.frmCrystal(cboImprimante.PrinterName)

                        ' A sort order is passed only for reports that have a sort combo and when
                        ' that combo has a value.
                        If oTri Is Nothing OrElse oTri.DataValue Is Nothing Then
                            ' An establishment value of 0 is sent as 1.
                            crystalSelf.PrintEtat(iTypeEd, CType(IIf(cboEditionEtab.Value = 0, 1, cboEditionEtab.Value), Integer), strEdition, strFiltres, htParams)
                        Else
                            crystalSelf.PrintEtat(iTypeEd, CType(IIf(cboEditionEtab.Value = 0, 1, cboEditionEtab.Value), Integer), strEdition, strFiltres, CType(oTri.DataValue, Tri), htParams)
                        End If

                        ' With one copy the report is shown modally. Otherwise it is printed
                        ' without a preview.
                        If iNbCopies = 1 Then
                            StopTraitement()
                            crystalSelf.ShowDialog()
                        Else
                            crystalSelf.PrintDirectly()
                        End If

                        crystalSelf.Dispose()

                    Catch ex As Exception
                        ' Any error stops processing, shows the message and leaves the loop, so
                        ' the remaining selected reports are not printed.
                        StopTraitement()
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit For
                    End Try
                End If

            End If

        Next

        ' Called after the loop in every case, including after the Exit For paths that already
        ' called it.
        StopTraitement()

    End Sub

    ''' <summary>
    ''' Turns EditionUsage.Valeur into a comma-separated list of usage labels. IDs are split on
    ''' commas, blank entries are skipped, and each label comes from rmUsage keyed by the ID. For
    ''' example, "1,,3" gives the labels of 1 and 3 joined by ", ". An empty value gives an empty
    ''' string. A non-numeric entry makes CInt throw.
    ''' </summary>
    Private Function ListeUsagesSelectionnes() As String
        Dim strListeUsage As String = String.Empty

        Dim strOneUsageID As String
        Dim sOneUsageLib As String
        Dim iOneUsageID As Integer
        Dim strValueUsagesID As String = EditionUsage.Valeur

        Dim straUsagesID() As String
        straUsagesID = strValueUsagesID.Split(","c)

        If straUsagesID.Length > 0 Then
            For Each strOneUsageID In straUsagesID
                If strOneUsageID IsNot Nothing And _
                   strOneUsageID.Trim.Length > 0 Then

                    iOneUsageID = CInt(strOneUsageID)
                    sOneUsageLib = rmUsage.GetString(iOneUsageID.ToString)

                    If strListeUsage.Length > 0 Then
                        strListeUsage &= ", "
                    End If

                    strListeUsage &= sOneUsageLib

                End If
            Next
        End If

        Return strListeUsage
    End Function

    ''' <summary>
    ''' Returns one label per comma-separated entry, from rmUsage or from rmUsageAb when
    ''' bFormeCourte is set. The array has the same length as the split list, and iIndex advances
    ''' even for blank entries. A blank entry therefore leaves Nothing at its position, which keeps
    ''' labels aligned with the ID list.
    ''' </summary>
    Private Function UsagesSelectionnes(Optional ByVal bFormeCourte As Boolean = False) As String()
        Dim straUsagesID() As String
        Dim strListeUsagesID As String = EditionUsage.Valeur
        Dim straUsagesLib() As String
        Dim iIndex As Integer
        Dim sOneUsageLib As String
        Dim strOneUsageID As String
        Dim iOneUsageID As Integer

        straUsagesID = strListeUsagesID.Split(","c)
        ReDim straUsagesLib(straUsagesID.Length - 1)


        iIndex = 0
        For Each strOneUsageID In straUsagesID
            If strOneUsageID IsNot Nothing And _
             strOneUsageID.Trim.Length > 0 Then

                iOneUsageID = CInt(strOneUsageID)

                If Not bFormeCourte Then
                    sOneUsageLib = rmUsage.GetString(iOneUsageID.ToString)
                Else
                    sOneUsageLib = rmUsageAb.GetString(iOneUsageID.ToString)
                End If

                straUsagesLib(iIndex) = sOneUsageLib
            End If
            iIndex += 1
        Next
        Return straUsagesLib
    End Function


    ''' <summary>
    ''' Builds the five usage slots expected by the consumed-meals report: sLibUsage1 to 5 and
    ''' iNumUsage1 to 5. With selected usages, the first five fill the slots in order and the rest
    ''' are ignored. Unused slots get "" and -1. For example, "2,4" fills slots 1 and 2 and leaves
    ''' slots 3 to 5 empty. In this branch iNumUsage holds the ID text from the split list. With no
    ''' selection, usages 1 to 5 are used with their short labels and Integer numbers.
    ''' </summary>
    Private Function ParametresUsagesRepasConsommes() As Hashtable
        Dim htRetour As Hashtable
        Dim iIndex As Integer
        Dim strValueUsagesID As String
        Dim straLibUsage() As String
        Dim straNumUsage() As String

        htRetour = New Hashtable

        If EditionUsage.Valeur.Length > 0 Then

            strValueUsagesID = EditionUsage.Valeur
            straNumUsage = strValueUsagesID.Split(","c)

            ' REMARQUE : seuls, les 5 premiers usages, sont traités.
            straLibUsage = UsagesSelectionnes(True)

            For iIndex = 1 To 5 Step 1
                ' straLibUsage comes from the same split as straNumUsage, so the two arrays have
                ' equal length and the same index is valid for both.
                If (iIndex - 1) < (straLibUsage.Length) Then
                    htRetour.Add("sLibUsage" & iIndex, straLibUsage(iIndex - 1))
                    htRetour.Add("iNumUsage" & iIndex, straNumUsage(iIndex - 1))
                Else
                    htRetour.Add("sLibUsage" & iIndex, "")
                    htRetour.Add("iNumUsage" & iIndex, -1)
                End If
            Next iIndex

        Else
            For iIndex = 1 To 5 Step 1
                htRetour.Add("sLibUsage" & iIndex, rmUsageAb.GetString(iIndex.ToString))
                htRetour.Add("iNumUsage" & iIndex, iIndex)
            Next iIndex
        End If

        Return htRetour

    End Function

#End Region



    ''' <summary>
    ''' Pads the month-detail dataset so that each host has one row per day of the month, with
    ''' zero-passage rows added for days without passages. The code expects rows grouped by host
    ''' (Hote_ID, Jet_ID) with days ascending, because each gap is filled from the previous day
    ''' seen. For example, a host with passages on days 3 and 7 of a 30-day month gives zero rows
    ''' for days 1–2, 4–6 and 8–30 around the two real rows, for 30 rows in all.
    ''' </summary>
    Private Function CompleterDataSetDetailMois(ByVal dsIncomplet As DataSet, ByVal oDateDebut As Date) As DataSet

        Dim oDataSet As DataSet
        Dim oDataTable As DataTable
        Dim oDataRowDsIncomplet As DataRow
        Dim oDataRowDnewRowDsCompletDernJour As DataRow = Nothing
        Dim ihPntVtIDPre As Integer
        Dim ihJetIDPre As Integer
        Dim ihVIDPre As Integer
        Dim ijPre As Integer
        Dim ijCour As Integer
        Dim iNumLigne As Integer
        Dim hPntVtID As Integer
        Dim hJetID As Integer
        Dim hVID As Integer
        Dim aJour As Integer

        oDataSet = New DataSet
        ' Clone copies the column structure only, so the result starts empty with the same columns
        ' as the input.
        oDataTable = dsIncomplet.Tables(0).Clone
        oDataSet.Tables.Add(oDataTable)

        oDataSet.Tables(0).Rows.Clear()
        ihPntVtIDPre = -1
        ihJetIDPre = -1
        ihVIDPre = -1
        iNumLigne = 1
        ijPre = -1
        ijCour = -1

        For Each oDataRowDsIncomplet In dsIncomplet.Tables(0).Rows

            ' The host ids go through SiDbNull before CInt, and a host is identified by the pair
            ' Hote_ID and Jet_ID.
            hPntVtID = CInt(Conversion.Convert.SiDbNull(oDataRowDsIncomplet.Item("Hote_ID"), Conversion.Convert.RetourDbNull.RetourNothing))
            hJetID = CInt(Conversion.Convert.SiDbNull(oDataRowDsIncomplet.Item("Jet_ID"), Conversion.Convert.RetourDbNull.RetourNothing))
            hVID = CInt(oDataRowDsIncomplet.Item("Hote_EleCom_ID"))
            aJour = System.Convert.ToDateTime(oDataRowDsIncomplet.Item("Jour")).Day

            'Nouvel hôte
            If (hPntVtID <> ihPntVtIDPre) OrElse (hJetID <> ihJetIDPre) Then
                ' Le jour zéro
                If ihPntVtIDPre <> -1 Then
                    ' When a new host starts, the previous host is closed first. Days from the one
                    ' after its last passage to the end of the month are filled with copies of its
                    ' last row.
                    InsererRowDataSetDetailMois(oDataSet, oDataRowDnewRowDsCompletDernJour, ijCour + 1, Date.DaysInMonth(oDateDebut.Year, oDateDebut.Month), oDateDebut.Month, oDateDebut.Year, iNumLigne)

                    ' SI Variante on change : incrément
                    If ihVIDPre <> hVID Then
                        ' NoLigne restarts at 1 when Hote_EleCom_ID changes. Otherwise it counts
                        ' successive hosts sharing the same Hote_EleCom_ID.
                        iNumLigne = 1
                    Else
                        iNumLigne += 1
                    End If
                End If


                ' Fills days 1 to aJour - 1 before the host's first passage. If the first passage
                ' is on day 1, the range is empty.
                InsererRowDataSetDetailMois(oDataSet, oDataRowDsIncomplet, 1, aJour - 1, oDateDebut.Month, oDateDebut.Year, iNumLigne)

                ' The real row keeps its own NbPassage and Jour and is stamped with NoLigne. It is
                ' also kept as the template for the trailing fill.
                oDataRowDnewRowDsCompletDernJour = oDataSet.Tables(0).NewRow
                RecopieRow(oDataRowDsIncomplet, oDataRowDnewRowDsCompletDernJour)
                oDataRowDnewRowDsCompletDernJour("NoLigne") = iNumLigne
                oDataSet.Tables(0).Rows.Add(oDataRowDnewRowDsCompletDernJour)
                ijCour = aJour
            Else
                ' For the same host, fills the gap between the previous passage day and this one.
                ' Two rows on the same day give an empty range, and both rows are kept.
                InsererRowDataSetDetailMois(oDataSet, oDataRowDsIncomplet, ijCour + 1, aJour - 1, oDateDebut.Month, oDateDebut.Year, iNumLigne)

                oDataRowDnewRowDsCompletDernJour = oDataSet.Tables(0).NewRow
                RecopieRow(oDataRowDsIncomplet, oDataRowDnewRowDsCompletDernJour)
                oDataRowDnewRowDsCompletDernJour("NoLigne") = iNumLigne
                oDataSet.Tables(0).Rows.Add(oDataRowDnewRowDsCompletDernJour)
                ijCour = aJour
            End If

            ihPntVtIDPre = hPntVtID
            ihJetIDPre = hJetID
            ijPre = aJour
            ihVIDPre = hVID

        Next oDataRowDsIncomplet

        ' Le jour zéro
        If ijPre > -1 Then
            ' Closes the last host to the end of the month. ijPre stays -1 only when there were no
            ' input rows, and in that case an empty table is returned.
            InsererRowDataSetDetailMois(oDataSet, oDataRowDnewRowDsCompletDernJour, ijCour + 1, Date.DaysInMonth(oDateDebut.Year, oDateDebut.Month), oDateDebut.Month, oDateDebut.Year, iNumLigne)
        End If

        Return oDataSet

    End Function

    ''' <summary>
    ''' Adds one row per day from iJourDep to iJourFin inclusive. The range is empty when iJourDep
    ''' is greater than iJourFin. Each row copies all columns of oDataRowSrc and then overrides
    ''' NbPassage with 0, Jour with the date, and NoLigne. The callers keep iJourFin at or below the
    ''' number of days in the month, so the date built here stays valid.
    ''' </summary>
    Private Sub InsererRowDataSetDetailMois( _
                    ByRef oDataSet As DataSet, _
                    ByVal oDataRowSrc As DataRow, _
                    ByVal iJourDep As Integer, _
                    ByVal iJourFin As Integer, _
                    ByVal iMois As Integer, _
                    ByVal iAnnee As Integer, _
                    ByVal iNumLigneHote As Integer)

        Dim iJour As Integer

        iJour = -1
        For iJour = iJourDep To iJourFin Step 1
            Dim dNewRowDsComplet As DataRow
            Dim kJour As Date

            dNewRowDsComplet = oDataSet.Tables(0).NewRow
            kJour = New Date(iAnnee, iMois, iJour)

            RecopieRow(oDataRowSrc, dNewRowDsComplet)
            dNewRowDsComplet("NbPassage") = 0
            dNewRowDsComplet("Jour") = kJour

            dNewRowDsComplet("NoLigne") = iNumLigneHote

            oDataSet.Tables(0).Rows.Add(dNewRowDsComplet)
        Next iJour
    End Sub

    ''' <summary>
    ''' Copies every column of the source row by name. The destination must have all of these
    ''' columns, which holds here because both rows come from the same cloned structure.
    ''' </summary>
    Private Sub RecopieRow(ByVal rowOrig As DataRow, ByRef rowDest As DataRow)
        Dim dCol As DataColumn
        For Each dCol In rowOrig.Table.Columns
            rowDest(dCol.ColumnName) = rowOrig(dCol.ColumnName)
        Next dCol
    End Sub
End Class
