' Prints invoice reports from the history grid grdHisto and loads that grid from the database.
' SelectListeHisto runs two queries into one DataSet: a Hote table with one row per invoice and a
' Passage table of grouped passage lines. It links the two on Facture_Id and binds them to the
' grid as two bands. The print routines turn the data into a DataSet, write it with its schema to
' an XML file named after the report number in the edition folder, and open frmCrystal on the
' chosen printer with a title and extra parameters. ImpressionHistoFacture depends on
' EditionHistoFacture, which keeps only the invoices ticked in the Select column, so the grid must
' be loaded first. Both print routines use the main form's progress bar and the wait cursor, and
' finish through StopTraitement.
Imports VELRELIA.Global
Imports VELRELIA.DateTime
Imports VELRELIA.Conversion
Imports ctrlGrid = VELRELIA.ControlsLook.TS_Grid
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports System.IO
Imports VELRELIA.Crystal
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsActif


Partial Public Class frmFacture
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Looked up with keys built from the form name, such as Me.Name &amp; ".MsgBoxAucuneDonnee",
    ''' to show the no-data message in both print routines.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager

    ''' <summary>
    ''' Its Checked state is inverted into the duplicata report parameter bImprimerNonConcernes, so
    ''' ticking it passes False.
    ''' </summary>
    Friend WithEvents chkHistoExclureJoursNonConcernes As System.Windows.Forms.CheckBox

#Region " Impression DUPLICATA "

    ''' <summary>
    ''' Builds the duplicata data through EditionDuplicata and CompleterEditionFacture, writes it to
    ''' an XML file and shows report 2009 in a modal frmCrystal.
    ''' </summary>
    Private Sub ImpressionDuplicata()
        Dim iNumEtat As Integer
        Dim sPath As String
        Dim sTitreEdition As String

        ' An empty history grid skips all printing but still reaches StopTraitement and the cursor
        ' reset at the end.
        If Me.grdHisto.Rows.Count <> 0 Then

            System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attendre)

            sPath = Variables.EditionDir & "\"

            sTitreEdition = ""

            'Titre du rapport
            sTitreEdition = "DUPLICATA DE LA FACTURE N°"

            Variables.fMain.ProgressBar.Position = 0
            Variables.fMain.ProgressBar.Visible = True

            'Remplir le dataset pour l'impression
            Me.dsEditionFacture = EditionDuplicata()

            ' The report number also names the XML file, giving EditionDir\2009.xml here.
            iNumEtat = 2009

            Variables.fMain.ProgressBar.Visible = False

            'Fichiers XML
            sPath = sPath & iNumEtat.ToString & ".xml"

            ' A null DataSet or an empty first table ends the run with an information message
            ' instead of a report.
            If Me.dsEditionFacture Is Nothing OrElse Me.dsEditionFacture.Tables(0).Rows.Count = 0 Then

                Me.StopTraitement()

                'Aucune ligne trouvée!
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                ' Called only once data is known to exist; the False argument is passed as is.
                CompleterEditionFacture(False)

                Try 'Impression

                    Me.StopAnnulation()

                    ' Any XML left from an earlier run is removed before the new file is written
                    ' at the same path.
                    If File.Exists(sPath) Then
                        File.Delete(sPath)
                    End If

                    ' WriteSchema stores the table and column definitions alongside the rows.
                    Me.dsEditionFacture.WriteXml(sPath, XmlWriteMode.WriteSchema)

                    'Autres paramètres pour l'ouverture de l'état
                    Dim herParam As Collections.Hashtable
                    herParam = New Collections.Hashtable

                    herParam.Add("bImprimerNonConcernes", Not chkHistoExclureJoursNonConcernes.Checked)

                    ' The form is disposed only after ShowDialog returns, so the report stays open
                    ' until the user closes it.
                    Dim frmCrys As New VELRELIA.Crystal.frmCrystal(Me.cboImprimante.PrinterName)
                    frmCrys.PrintEtat(iNumEtat, Me.cboEtabHisto.Value, sTitreEdition, herParam)
                    frmCrys.ShowDialog()
                    frmCrys.Dispose()

                Catch Ex As Exception
                    ' Any failure while writing the file or opening the report is shown as an
                    ' error, and the routine still falls through to the cleanup below.
                    MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If

        ' Runs on every path, including the no-data branch, which has already called it once.
        Me.StopTraitement()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

#End Region

#Region "Edition de la liste des factures"

    ''' <summary>
    ''' Returns a copy of the grid's DataSet reduced to the invoices ticked in the Select column, or
    ''' Nothing when none is ticked; the grid itself is left unchanged. Passage gains readable
    ''' labels for its act and usage codes. Progress runs from 0 to 50 over Passage rows and from 50
    ''' to 100 over Hote rows.
    ''' </summary>
    Private Function EditionHistoFacture() As DataSet

        'Recup du dataset utilisé dans le grid
        'Suppression des lignes non sélectionnée
        'Toutes les colonnes dans une table : Hote
        'Et une 2ème table pour les colonnes spécifiques aux passages

        Dim rRow As DataRow
        Dim sFactureRep As String
        Dim sHote As String
        Dim iFacture As Integer
        Dim iNbF As Integer
        Dim dAvance As Decimal

        Dim dsResult As New DataSet

        sHote = ""
        sFactureRep = ""
        ' Each ticked row adds its Facture_Id wrapped in asterisks, so ids 12 and 7 give
        ' "*12**7*". A later search for "*1*" therefore fails, where a plain "1" would match
        ' inside "12".
        For Each rFact As Infragistics.Win.UltraWinGrid.UltraGridRow In grdHisto.Rows
            If CBool(rFact.Cells("Select").Value) Then
                If sHote.Length > 0 Then sHote = sHote & ","
                sHote = sHote & rFact.Cells("Hote_Id").Text
                sFactureRep = sFactureRep & "*" & rFact.Cells("Facture_Id").Text & "*"
            End If
        Next

        ' Within this method, sHote only serves to detect that at least one row is ticked.
        If sHote.Length = 0 Then Return Nothing

        ' Copy duplicates the structure, rows and relations, so removing rows below never touches
        ' the grid's bound data.
        dsResult = CType(grdHisto.DataSource, DataSet).Copy()
        dsResult.Tables("Passage").Columns.Add("Journal_Acte_Lib", GetType(String))
        dsResult.Tables("Passage").Columns.Add("Journal_Usage_Lib", GetType(String))

        dAvance = 0
        iNbF = dsResult.Tables("Passage").Rows.Count
        iFacture = dsResult.Tables("Hote").Rows.Count

        ' Walking from the last index down keeps RemoveAt from shifting rows that are still to be
        ' visited.
        For iRow As Integer = dsResult.Tables("Passage").Rows.Count - 1 To 0 Step -1
            rRow = dsResult.Tables("Passage").Rows(iRow)

            ' Kept rows get their labels from the rmActe and rmUsage lookups, keyed by the stored
            ' code.
            If Not sFactureRep.Contains("*" & rRow("Facture_Id") & "*") Then
                dsResult.Tables("Passage").Rows.RemoveAt(iRow)
            Else
                'Transformer les lib
                rRow("Journal_Acte_Lib") = rmActe.GetString(rRow("Journal_Acte"))
                rRow("Journal_Usage_Lib") = rmUsage.GetString(rRow("Journal_Usage"))
            End If

            'Pourcentage
            dAvance = CType(dAvance + 50 / iNbF, Decimal)
            ' Each Passage row adds 50/iNbF, so 4 rows give 12.5, 25, 37.5 and 50. An empty table
            ' skips the loop, so no division by zero occurs.
            Variables.fMain.ProgressBar.Position = dAvance
            Variables.fMain.ProgressBar.LabelMessage = dAvance.ToString("0.0") & "%"

        Next

        ' The second pass restarts from exactly 50, so rounding in the first pass does not carry
        ' over.
        dAvance = CType(50, Decimal)

        ' Passage rows of unticked invoices are already gone, so each Hote row removed here no
        ' longer has children under relA.
        For iRow As Integer = dsResult.Tables("Hote").Rows.Count - 1 To 0 Step -1
            rRow = dsResult.Tables("Hote").Rows(iRow)

            If Not sFactureRep.Contains("*" & rRow("Facture_Id") & "*") Then
                dsResult.Tables("Hote").Rows.RemoveAt(iRow)
            End If

            'Pourcentage
            dAvance = CType(dAvance + 50 / iFacture, Decimal)
            Variables.fMain.ProgressBar.Position = dAvance
            Variables.fMain.ProgressBar.LabelMessage = dAvance.ToString("0.0") & "%"
        Next

        Return dsResult

    End Function

    ''' <summary>
    ''' Prints the list of ticked invoices as report 20091. Its title is built from the period and
    ''' the selection count, plus an optional title typed by the user.
    ''' </summary>
    Private Sub ImpressionHistoFacture()
        Dim iNumEtat As Integer
        Dim dsHisto As DataSet
        Dim sPath As String
        Dim sTitreEdition As String
        Dim oHoteWhere As Object

        If Me.grdHisto.Rows.Count <> 0 Then

            System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attendre)

            sPath = Variables.EditionDir & "\"

            sTitreEdition = ""

            'Titre du rapport
            sTitreEdition = "Liste de factures émises" & vbCrLf
            Dim dtDebut As Date
            Dim dtFin As Date
            dtDebut = Me.tsPeriodeHisto.DateDebut
            dtFin = Me.tsPeriodeHisto.DateFin
            ' A period covering exactly one calendar month, from its first to its last day, is
            ' titled with the month name and year in the current culture.
            If dtDebut.Month = dtFin.Month AndAlso _
               dtDebut.Year = dtFin.Year AndAlso _
               dtDebut.Day = 1 AndAlso _
               dtFin.Day = Date.DaysInMonth(dtFin.Year, dtFin.Month) Then
                sTitreEdition = sTitreEdition & " pendant le mois"
                Select Case dtDebut.Month
                    ' Months 4, 8 and 10 take the elided "d'" because their French names start
                    ' with a vowel; all others take "de ".
                    Case 4, 8, 10
                        sTitreEdition = sTitreEdition & " d'"
                    Case Else
                        sTitreEdition = sTitreEdition & " de "
                End Select
                sTitreEdition = sTitreEdition & _
                    dtDebut.ToString("MMMM") & " " & _
                    dtDebut.ToString("yyyy")
            ElseIf dtDebut = dtFin Then
                ' A one-day period uses the library's date format; any other range lists both
                ' dates in short form.
                sTitreEdition = sTitreEdition & " le " & VELRELIA.DateTime.DateTime.ToShortDateString(dtDebut, True)
            Else
                sTitreEdition = sTitreEdition & " du " & dtDebut.ToShortDateString & " au " & dtFin.ToShortDateString
            End If

            Dim iNbSelected As Integer = Me.GetNbSelection()
            ' The count is appended only when the visible rows and the selected rows differ. For
            ' example, 3 of 10 gives "(3 factures sur les 10 disponibles)", and a single selection
            ' drops the s.
            If grdHisto.Rows.VisibleRowCount <> iNbSelected Then
                sTitreEdition = sTitreEdition & vbCrLf & "(" & iNbSelected & " facture" & _
                    IIf(iNbSelected > 1, "s", "") & _
                    " sur les " & grdHisto.Rows.VisibleRowCount & " disponibles" & _
                    ")"
            End If

            Variables.fMain.ProgressBar.Position = 0
            Variables.fMain.ProgressBar.Visible = True

            dsHisto = New DataSet

            'Remplir le dataset pour l'impression
            dsHisto = EditionHistoFacture()

            ' Report number 20091 also names the XML file written below.
            iNumEtat = 20091

            Variables.fMain.ProgressBar.Visible = False

            'Fichiers XML
            sPath = sPath & iNumEtat.ToString & ".xml"
            ' The hote filter is read as text and passed to the report as a separate argument.
            oHoteWhere = Me.filterHoteHisto.WhereValueToText

            ' EditionHistoFacture returns Nothing when no row is ticked, which lands here with the
            ' no-data message.
            If dsHisto Is Nothing OrElse dsHisto.Tables(0).Rows.Count = 0 Then

                Me.StopTraitement()

                'Aucune ligne trouvée!
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                Try 'Impression

                    Me.StopAnnulation()

                    If File.Exists(sPath) Then
                        File.Delete(sPath)
                    End If

                    dsHisto.WriteXml(sPath, XmlWriteMode.WriteSchema)

                    'Autres paramètres pour l'ouverture de l'état
                    Dim herParam As Collections.Hashtable
                    herParam = New Collections.Hashtable

                    ' The prompt appears after the XML is written. The typed text, possibly empty,
                    ' goes to the report as sTitreListeFacture.
                    Dim oTitre As Object = InputBox("Titre de cette liste de factures." & vbCrLf & _
                    "Ce titre (facultatif) apparaitra en haut du listing", _
                     "Saisie d'un titre (facultatif)", "")
                    herParam.Add("sTitreListeFacture", oTitre)

                    Dim frmCrys As New VELRELIA.Crystal.frmCrystal(Me.cboImprimante.PrinterName)
                    ' Unlike the duplicata, the establishment value is converted with CInt, and
                    ' the hote filter text is passed as an extra argument.
                    frmCrys.PrintEtat(iNumEtat, CInt(Me.cboEtabHisto.Value), sTitreEdition, oHoteWhere, herParam)
                    frmCrys.ShowDialog()
                    frmCrys.Dispose()

                Catch Ex As Exception
                    MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If

        Me.StopTraitement()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Resets the grid after a cancelled load, clearing its content and its selection counter.
    ''' </summary>
    Private Sub InitGridHisto()
        Me.grdHisto.Clear()
        Me.grdHisto.NbSelect = 0
    End Sub

    ''' <summary>
    ''' Loads the history grid with two queries run through BDD into one DataSet, links them and
    ''' binds the result. A query failure shows the database error, and the grid keeps its current
    ''' content.
    ''' </summary>
    Private Sub SelectListeHisto()
        Dim sql As String
        Dim dsHisto As New DataSet
        Dim rel As DataRelation

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attendre)

        'Charger le grid
        sql = "  SELECT DISTINCT "
        sql = sql & "   TSC_Facture.Facture_Id, "
        sql = sql & "   TSC_Facture.Facture_Date_Heure, "
        sql = sql & "   TSC_Facture.Facture_Num_Fact, "
        sql = sql & "   TSC_Facture.Facture_CodeRolmre, "
        sql = sql & "   TSF_Hote.Hote_Id, "
        sql = sql & "   TSF_Hote.Hote_EleNom, "
        sql = sql & "   TSF_Hote.Hote_ElePre, "
        sql = sql & "   TSF_Hote.Hote_Elecom, "
        sql = sql & "   TSF_Division.Division_Divcod, "
        sql = sql & "   TSF_Regime.Regime_Lib, "
        sql = sql & "   TSF_Hote.Hote_Mode, "
        sql = sql & "   TSF_Hote.Hote_Carte, "
        ' Amounts are stored in hundredths. The raw value is kept for calculations, and a text
        ' copy is divided by 100, so 12345 becomes 123.45, with D giving the locale decimal
        ' separator.
        sql = sql & "   Facture_Mnt_Fact AS Mnt_Facture_Num, "
        sql = sql & "   TO_CHAR(Facture_Mnt_Fact::float8/100, '999999D99') As Mnt_Facture, "
        sql = sql & "   TSC_Facture.Facture_Date_Limite, "
        sql = sql & "   TSC_Facture.Facture_Mnt_Regle, "
        sql = sql & "   TSC_Facture.Facture_Facture, "
        sql = sql & "   TSC_Facture.Facture_Creance, "
        sql = sql & "   Facture_Date_Debut, "
        sql = sql & "   Facture_Date_Fin, "
        sql = sql & "   ''::text As Periode_Facturee, "
        sql = sql & "   Facture_Tva As Facture_Tva_Num, "
        sql = sql & "   TO_CHAR(Facture_Tva::float4 / 100, '999D99 %') As Facture_Tva, "
        ' Invoices without a stored title fall back to "Facture n°" followed by their number.
        sql = sql & "   COALESCE(Facture_Titre,'Facture n°' || Facture_Num_Fact) AS Facture_Titre, "
        sql = sql & "   TSF_HoteInfos.HoteInfos_Erenom, "
        sql = sql & "   TSF_HoteInfos.HoteInfos_Erepre, "
        sql = sql & "   TSF_HoteInfos.HoteInfos_Ereadr1, "
        sql = sql & "   TSF_HoteInfos.HoteInfos_Ereadr2, "
        sql = sql & "   TSF_HoteInfos.HoteInfos_Erecld, "
        sql = sql & "   TSF_HoteInfos.HoteInfos_Erelcom "
        sql = sql & " FROM TSC_Facture "
        sql = sql & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Facture.Hote_Id "
        sql = sql & "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sql = sql & "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sql = sql & "   LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        ' WHERE True gives the conditions appended after it a clause to extend.
        sql = sql & " WHERE True "
        sql = sql & Me.RequeteWhereHisto(Nothing)
        ' The hote filter is appended only when it is checked; the second query gets the same two
        ' filters.
        If Me.filterHoteHisto.Checked Then sql = sql & Me.filterHoteHisto.WhereValue

        sql = sql & " ORDER BY TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Hote.Hote_Id, TSC_Facture.Facture_Date_Heure, TSC_Facture.Facture_Num_Fact "
        If Not BDD.ExecuteSelect(sql, "Hote", dsHisto) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' A cancel requested during the first query clears the grid and stops before the
            ' second query runs.
            If Me.TraitementAnnule Then
                Me.InitGridHisto()
                Exit Sub
            End If

            ' The second query returns one row per invoice and distinct tariff line, counting
            ' passages and summing amounts, for journal entries flagged Journal_Passage_Ok only.
            sql = "  SELECT TSC_Facture.Facture_Id, TSF_Hote.Hote_Id, "
            sql = sql & "   COALESCE(TSC_Journal.Division_Divcod,'') as Division_Divcod, Regime_Lib, "
            sql = sql & "   Journal_Acte, "
            sql = sql & "   Journal_Usage, "
            ' The charged amount is the journal debit, else the tariff, else 0. When it differs
            ' from the tariff, the label gets " (aides déduites)". For example, a debit of 250 on
            ' a tariff of 300 over 3 passages gives Tarif_Facture 2.50, NbPassages 3 and
            ' Mnt_Facture_Num 750.
            sql = sql & "   (JournalResto_Lib_Tarif || CASE COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0) <> TSC_JournalResto.JournalResto_Mnt_Tarif WHEN True THEN ' (aides déduites)' ELSE '' END ) AS JournalResto_Lib_Tarif, "
            sql = sql & "   TO_CHAR(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0)::float8/100, '999999D99') As Tarif_Facture, "
            sql = sql & "   COUNT(JournalResto_Id) AS NbPassages, "
            sql = sql & "   SUM(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0)) AS Mnt_Facture_Num, "
            sql = sql & "   TO_CHAR(SUM(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0))::float8/100, '999999D99') As Mnt_Facture "
            sql = sql & " FROM TSC_Facture "
            sql = sql & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Facture.Hote_Id "
            sql = sql & "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Facture_Id = TSC_Facture.Facture_Id "
            sql = sql & "   INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
            sql = sql & "   LEFT JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSC_Journal.Regime_Id "
            sql = sql & " WHERE TSC_Journal.Journal_Passage_Ok "
            sql = sql & Me.RequeteWhereHisto(Nothing)

            If Me.filterHoteHisto.Checked Then sql = sql & Me.filterHoteHisto.WhereValue
            ' Grouping on both the charged amount and the tariff keeps lines with different
            ' charged amounts apart, even when their labels match.
            sql = sql & " GROUP BY TSC_Facture.Facture_Id, TSF_Hote.Hote_Id, Division_Divcod, Regime_Lib, TSC_Journal.Journal_Acte, Journal_Usage, JournalResto_Lib_Tarif, COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0), TSC_JournalResto.JournalResto_Mnt_Tarif "
            sql = sql & " ORDER BY Division_Divcod, Regime_Lib, TSC_Journal.Journal_Acte, Journal_Usage, JournalResto_Lib_Tarif "

            If Not BDD.ExecuteSelect(sql, "Passage", dsHisto) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' relA makes Passage the child band of Hote. Adding it requires a unique
                ' Facture_Id in Hote and a matching parent for each Passage row, and it throws
                ' otherwise.
                rel = New DataRelation("relA", dsHisto.Tables("Hote").Columns("Facture_Id"), dsHisto.Tables("Passage").Columns("Facture_Id"))
                dsHisto.Relations.Add(rel)

                Me.grdHisto.BeginUpdate()
                Me.grdHisto.DataSource = dsHisto
                Me.grdHisto.DataBind()
                ' Clearing the sort on both bands leaves rows in the ORDER BY order of the
                ' queries.
                Me.grdHisto.Bands(0).SortedColumns.Clear()
                Me.grdHisto.Bands(1).SortedColumns.Clear()

                ' A cancel noticed after binding also resets the grid.
                If Me.TraitementAnnule Then
                    Me.InitGridHisto()
                    Exit Sub
                End If

                Me.ModifGridHisto()

                Me.grdHisto.EndUpdate()
            End If
        End If

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

#End Region

End Class
