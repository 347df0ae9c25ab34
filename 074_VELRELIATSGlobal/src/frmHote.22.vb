' Partial form code for one host covering three areas: surcharge (majoration) links, a presence
' calendar and a message grid. The two propagation routines split the comma-separated sHoteSelect
' field into host ids. Inside one opened connection and transaction, they apply the form's current
' choice to each id, advancing fMain's progress bar and checking TraitementAnnule after each host.
' Planning days live in calPlanningPresence's Holidays collection: SelectPlanning fills it from
' TSF_PlanningPresence, and the update and propagation routines write it back by deleting the
' host's rows and then inserting one row per day. The message grid is filled, formatted and
' validated before saving.
Imports VELRELIA.Global
Imports VELRELIA.Crystal
Imports VELRELIA.Affichage
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

    '************************************************************************************************************
    '****                                             TRAITEMENTS MAJORATION                                 ****
    '************************************************************************************************************

#Region " traitements majoration "

    ' Propage les majorations sélectionnés sur les hotes sélélectionnés
    Private Sub PropagerMajoration()

        ' Accumulates the completed percentage and starts at zero. With 3 hosts it adds 100/3 each
        ' pass, so the label shows 33.3%, 66.7% and then 100.0%.
        Dim iIncrementProgressBar As Decimal
        Dim iCompteHote As Integer
        Dim sRequete As String
        Dim oHoteSelect() As String
        Dim oDataSet As DataSet
        Dim oRow As UltraGridRow

        oDataSet = New DataSet

        iCompteHote = 0

        ' Each element is expected to be a numeric host id, because it is concatenated directly
        ' into the SQL text below.
        oHoteSelect = sHoteSelect.Split(",")

        'début de la transaction
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The connection is opened explicitly so every statement in the loop runs in this one
            ' transaction. Every early Exit Sub below leaves before CommitTransaction, so only a
            ' full pass over all hosts reaches the commit.
            If Not BDD.BeginTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Affichage de la progresse bar
                fMain.ProgressBar.Visible = True

                For iCompteHote = 0 To oHoteSelect.Length - 1

                    ' L'élément du grid selectionné est le propager éventuellement
                    oRow = grdMajoration.Selected.Rows(0)
                    ' The first selected row of grdMajoration is read again for every host, so one
                    ' call propagates a single majoration and at least one row must be selected.
                    ' Its Selection checkbox decides whether the link is added or removed.
                    If CBool(oRow.Cells("Selection").Value) Then

                        oDataSet = New DataSet

                        ' Test si le hote a la majoration selectionnee
                        sRequete = "SELECT * "
                        sRequete &= " FROM TSC_HoteMajoration"
                        sRequete &= "   WHERE Hote_Id = " & oHoteSelect(iCompteHote)
                        sRequete &= " AND Majoration_Id = " & oRow.Cells("Majoration_Id").Value

                        ' Checks for an existing link first, so the insert below runs only when
                        ' the host lacks it and no duplicate (Majoration_Id, Hote_Id) row is
                        ' written.
                        If Not BDD.ExecuteSelect(sRequete, "Majo", oDataSet, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            StopTraitement()
                            Exit Sub
                        End If

                        ' Si le hote n'a pas la ligne de tarif, on la lui insère
                        If oDataSet.Tables(0).Rows.Count = 0 Then
                            sRequete = "INSERT INTO TSC_HoteMajoration"
                            sRequete &= " (Majoration_Id, Hote_Id) "
                            sRequete &= " VALUES "
                            sRequete &= "(" & oRow.Cells("Majoration_Id").Value & ", " & oHoteSelect(iCompteHote) & ") "

                            If Not BDD.ExecuteInsert(sRequete, False) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                StopTraitement()
                                Exit Sub
                            End If
                        End If

                    Else

                        ' The majoration is unticked, so its link is removed from this host.
                        sRequete = "DELETE "
                        sRequete &= "FROM TSC_HoteMajoration "
                        sRequete &= "WHERE Hote_Id = " & oHoteSelect(iCompteHote) & " "
                        sRequete &= vbTab & "AND Majoration_Id = " & oRow.Cells("Majoration_Id").Value & " "

                        If Not BDD.ExecuteDelete(sRequete, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            StopTraitement()
                            Exit Sub
                        End If
                    End If

                    ' si l'utilisateur a choisi d'annuler
                    If TraitementAnnule Then
                        ' Cancellation is checked once per host, after that host's statements have
                        ' run. This path exits through AnnulePropager and never reaches the
                        ' commit.
                        AnnulePropager()
                        Exit Sub
                    Else
                        ' The division is applied once per host, so after the last host the total
                        ' reaches 100. With 4 hosts the label shows 25.0%, 50.0%, 75.0% and
                        ' 100.0%.
                        iIncrementProgressBar = iIncrementProgressBar + (100 / oHoteSelect.Length)

                        ' Incrémente la progress bar
                        fMain.ProgressBar.Position = iIncrementProgressBar
                        fMain.ProgressBar.LabelMessage = iIncrementProgressBar.ToString("0.0") & "%"
                    End If
                Next

                'on efface la progress bar
                fMain.ProgressBar.Visible = False

                ' Close is attempted only when the commit succeeds, and each failure is reported
                ' separately.
                If Not BDD.CommitTransaction(False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    If Not BDD.Close() Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If 'Fin pour "Ouverture de la connexion" : Else

        ' fin de propagériation en cours
        StopTraitement()

    End Sub

    ''' <summary>
    ''' Exports the rows of the majoration history grid to an XML file named after report number
    ''' 5022. It then opens the report viewer with a two-line title and the host's parameters plus
    ''' the period dates.
    ''' </summary>
    Private Sub EditionMajoration()

        Dim oDataSet As DataSet
        Dim sFile As String
        Dim iEdition As Integer
        Dim sTitre As String
        Dim oParam As System.Collections.Hashtable

        sFile = Variables.EditionDir & "\"
        oDataSet = EditionMajorationHisto()
        ' The same number names both the XML file in EditionDir and the report requested from
        ' PrintEtat, so the two stay paired.
        iEdition = 5022

        sFile &= iEdition.ToString() & ".xml"

        ' A missing or empty copy ends with the "no data" message instead of an empty report.
        If Not (oDataSet Is Nothing) AndAlso oDataSet.Tables(0).Rows.Count > 0 Then

            Try
                StopAnnulation()

                ' Any previous export is removed first, so the report reads only this run's data.
                If System.IO.File.Exists(sFile) Then
                    System.IO.File.Delete(sFile)
                End If
                ' WriteSchema stores the column types with the rows, so the report can read the
                ' file without a separate schema.
                oDataSet.WriteXml(sFile, XmlWriteMode.WriteSchema)

                Dim frmCrystal As New frmCrystal

                sTitre = "MAJORATIONS"
                ' The period comes from dtMajorationHisto's start and end dates, in short date
                ' format, on a second title line.
                sTitre &= vbCrLf & "Période du " & dtMajorationHisto.DateDebut.ToShortDateString & " au " & dtMajorationHisto.DateFin.ToShortDateString

                ' Récupère les infos concernant la zone
                oParam = Data.GetHoteInfos(_Hote_Id)

                ' Rajout de la date dans les informations
                oParam.Add("DateDebut", dtMajorationHisto.DateDebut)
                ' Hashtable.Add throws if a key is already present. If GetHoteInfos already
                ' returned DateDebut or DateFin, the Catch below would report that error.
                oParam.Add("DateFin", dtMajorationHisto.DateFin)

                ' The establishment chosen in cboEtab is passed to the report as an integer.
                frmCrystal.PrintEtat(iEdition, CInt(cboEtab.Value), sTitre, oParam)
                frmCrystal.ShowDialog()
                ' The viewer is disposed only after the modal dialog closes.
                frmCrystal.Dispose()

            Catch oExcept As Exception
                StopTraitement()
                MessageBox.Show(oExcept.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Else
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' StopTraitement runs at the end of every path. The Catch and Else branches also call it
        ' first, so processing state ends before their message box appears.
        StopTraitement()
    End Sub

    Private Function EditionMajorationHisto() As DataSet
        ' Returns a copy of the DataSet bound to the history grid, with structure and rows, so
        ' writing it to XML leaves the grid's own data untouched.
        Return CType(grdMajorationHisto.DataSource, DataSet).Copy()
    End Function

#End Region

    '************************************************************************************************************
    '****                                             TRAITEMENTS PLANNING PRESENCE                          ****
    '************************************************************************************************************

#Region " traitements planning presence "

    ''' <summary>
    ''' Reloads the current host's stored presence dates into the calendar's Holidays collection and
    ''' sets the day colours according to optPresenceAbsence. The update, delete and propagation
    ''' routines rely on it to refresh the display.
    ''' </summary>
    Private Sub SelectPlanning()
        Dim sRequete As String
        Dim oDataset As DataSet
        Dim oRow As DataRow
        Dim dtDate As Date
        Dim cCouleur As Color

        Cursor.Current = Curseur(Curseurs.Attente)

        ' Récupère la liste des jours spéciaux
        sRequete = " SELECT PlanningPresence_Date "
        sRequete &= " FROM TSF_PlanningPresence "
        sRequete &= " WHERE Hote_Id = " & _Hote_Id
        ' Only dates from the MinDate of the first displayed month onward are loaded, so earlier
        ' stored days never appear in the calendar.
        sRequete &= " AND PlanningPresence_Date >= " & Convert.ToDateBDD(calPlanningPresence.FirstMonth.CalendarInfo.MinDate.ToShortDateString)

        oDataset = New DataSet
        If Not BDD.ExecuteSelect(sRequete, "Liste", oDataset) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Vide les dates déjà sélectionnées dans le calendrier
            calPlanningPresence.CalendarInfo.Holidays.Clear()

            ' A value of 0 highlights days with activity in green with bold white text. Any other
            ' value does the reverse: ordinary days are red with bold white text, and days with
            ' activity stay transparent and plain.
            If optPresenceAbsence.Value = 0 Then
                calLookPlanningPresence.DayAppearance.BackColor = cCouleur
                calLookPlanningPresence.DayAppearance.ForeColor = Color.Black
                calLookPlanningPresence.DayAppearance.FontData.Bold = DefaultableBoolean.False

                calLookPlanningPresence.DayWithActivityAppearance.BackColor = Color.Green
                calLookPlanningPresence.DayWithActivityAppearance.ForeColor = Color.White
                calLookPlanningPresence.DayWithActivityAppearance.FontData.Bold = DefaultableBoolean.True
            Else
                calLookPlanningPresence.DayAppearance.BackColor = Color.Red
                calLookPlanningPresence.DayAppearance.ForeColor = Color.White
                calLookPlanningPresence.DayAppearance.FontData.Bold = DefaultableBoolean.True

                calLookPlanningPresence.DayWithActivityAppearance.BackColor = Color.Transparent
                calLookPlanningPresence.DayWithActivityAppearance.ForeColor = Color.Black
                calLookPlanningPresence.DayWithActivityAppearance.FontData.Bold = DefaultableBoolean.False
            End If
            If oDataset.Tables(0).Rows.Count > 0 Then
                For Each oRow In oDataset.Tables(0).Rows
                    dtDate = New Date
                    ' Only the date part is kept. The same date serves as the holiday's day and,
                    ' in its default string form, as its description.
                    dtDate = CDate(oRow("PlanningPresence_Date"))
                    ' Rajout des dates dans le calendrier
                    calPlanningPresence.CalendarInfo.Holidays.Add(dtDate.Date, dtDate.Date.ToString)
                Next
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' No check is made on the calendar, so any set of selected days is accepted.
    ''' </summary>
    Private Function IsSaisieValidePlanningPresence() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Removes every presence row of the current host in one statement, then reloads so the
    ''' calendar shows the emptied planning.
    ''' </summary>
    Private Sub DeletePlanningPresence()
        Dim sRequete As String

        Cursor.Current = Curseur(Curseurs.Attente)

        sRequete = "DELETE "
        sRequete &= "FROM TSF_PlanningPresence "
        sRequete &= "WHERE Hote_Id = " & _Hote_Id & " "

        If Not BDD.ExecuteDelete(sRequete) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectPlanning()
        End If
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Saves the calendar by replacing the host's planning inside one transaction: all existing
    ''' rows are deleted, then one row is inserted per day in Holidays. The calendar is reloaded
    ''' only after the commit and close both succeed.
    ''' </summary>
    Private Sub UpdatePlanningPresence()
        Dim sRequete As String
        Dim oHoliday As Holiday

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Not BDD.BeginTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                sRequete = "DELETE "
                sRequete &= "FROM TSF_PlanningPresence "
                sRequete &= "WHERE Hote_Id = " & _Hote_Id & " "

                If Not BDD.ExecuteDelete(sRequete, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    For Each oHoliday In calPlanningPresence.CalendarInfo.Holidays
                        sRequete = "INSERT INTO TSF_PlanningPresence "
                        sRequete &= "(PlanningPresence_Id, Hote_Id, PlanningPresence_Date) "
                        sRequete &= "VALUES ("
                        ' The row id is produced by NextId inside the SQL statement itself, not
                        ' computed in this code.
                        sRequete &= "NextId('TSF_PlanningPresence'), "
                        sRequete &= _Hote_Id & ", "
                        ' Only the date part of each day is stored, so two entries on the same day
                        ' produce two rows with the same date.
                        sRequete &= Convert.ToDateBDD(oHoliday.Day.Date.ToString) & " "
                        sRequete &= ")"

                        If Not BDD.ExecuteInsert(sRequete, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Cursor.Current = Curseur(Curseurs.Normal)
                            ' An insert failure restores the cursor here because this path skips
                            ' the cursor reset at the end of the method.
                            Exit Sub
                        End If
                    Next
                    If Not BDD.CommitTransaction(False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        If Not BDD.Close() Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            SelectPlanning()
                        End If
                    End If
                End If
            End If
        End If
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Returns the position of the first day in Holidays whose date equals DatePresence, or -1 if
    ''' there is none. The argument is compared as given, so a DatePresence with a time other than
    ''' midnight never matches.
    ''' </summary>
    Private Function GetIndex(ByVal DatePresence As Date) As Integer
        Dim iLoop As Integer
        For iLoop = 0 To calPlanningPresence.CalendarInfo.Holidays.Count - 1
            If calPlanningPresence.CalendarInfo.Holidays(iLoop).Day.Date = DatePresence Then
                Return iLoop
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Copies the calendar's current days to every selected host, replacing each host's existing
    ''' planning. It uses the same single transaction, per-host progress and cancellation check as
    ''' PropagerMajoration.
    ''' </summary>
    Private Sub PropagerPlanning()

        Dim iIncrementProgressBar As Decimal
        Dim iCompteHote As Integer
        Dim sRequete As String
        Dim oHoteSelect() As String
        Dim oHoliday As Holiday

        iCompteHote = 0

        'stockage des hote id sélectionnés dans un tableau dynamique
        oHoteSelect = sHoteSelect.Split(",")

        'début de la transaction
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Not BDD.BeginTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Affichage de la progresse bar
                fMain.ProgressBar.Visible = True

                ' Each host gets a delete followed by one insert per calendar day. With 3 hosts
                ' and 5 days, that is 3 deletes and 15 inserts before the commit.
                For iCompteHote = 0 To oHoteSelect.Length - 1

                    ' Remet à zéro le planning existant
                    sRequete = "DELETE "
                    sRequete &= "FROM TSF_PlanningPresence "
                    sRequete &= "WHERE Hote_Id = " & oHoteSelect(iCompteHote) & " "

                    If Not BDD.ExecuteDelete(sRequete, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        StopTraitement()
                        Exit Sub
                    End If

                    ' Rajoute les jours propagéss
                    For Each oHoliday In calPlanningPresence.CalendarInfo.Holidays
                        sRequete = "INSERT INTO TSF_PlanningPresence "
                        sRequete &= "(PlanningPresence_Id, Hote_Id, PlanningPresence_Date) "
                        sRequete &= "VALUES ("
                        sRequete &= "NextId('TSF_PlanningPresence'), "
                        sRequete &= oHoteSelect(iCompteHote) & ", "
                        sRequete &= Convert.ToDateBDD(oHoliday.Day.Date.ToString) & " "
                        sRequete &= ")"

                        If Not BDD.ExecuteInsert(sRequete, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            StopTraitement()
                            Exit Sub
                        End If
                    Next

                    ' si l'utilisateur a choisi d'annuler
                    If TraitementAnnule Then
                        AnnulePropager()
                        Exit Sub
                    Else
                        ' With 4 hosts each pass adds 25, so the label shows 25.0%, 50.0%, 75.0%
                        ' and then 100.0%.
                        iIncrementProgressBar = iIncrementProgressBar + (100 / oHoteSelect.Length)

                        ' Incrémente la progress bar
                        fMain.ProgressBar.Position = iIncrementProgressBar
                        fMain.ProgressBar.LabelMessage = iIncrementProgressBar.ToString("0.0") & "%"
                    End If
                Next

                'on efface la progress bar
                fMain.ProgressBar.Visible = False

                If Not BDD.CommitTransaction(False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    If Not BDD.Close() Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If 'Fin pour "Ouverture de la connexion" : Else

        ' fin de propagériation en cours
        StopTraitement()

    End Sub

#End Region

    '************************************************************************************************************
    '****                                           TRAITEMENTS MESSAGES                                     ****
    '************************************************************************************************************

#Region " traitements messages "

    ''' <summary>
    ''' Fills the message grid with the current host's messages, ordered by display start and then
    ''' display end. Modify and delete are enabled only when at least one row was loaded.
    ''' </summary>
    Private Sub SelectListeMessage()
        Dim sRequete As String

        Cursor.Current = Curseur(Curseurs.Attente)

        sRequete = "SELECT Message_Id, Message_Lib, Message_Aff_Debut, Message_Aff_Fin, Message_Date_Lecture, Message_Acquitte "
        sRequete &= "FROM TSF_Message "
        sRequete &= "WHERE Hote_Id = " & _Hote_Id & " "
        sRequete &= "ORDER BY Message_Aff_Debut, Message_Aff_Fin "

        grdMessage.BeginUpdate()
        ' Column formatting runs between BeginUpdate and EndUpdate, so the grid repaints once with
        ' the final layout.
        grdMessage.RempliGrid(sRequete, True, False, False, False)

        ModifGridMessage()

        grdMessage.EndUpdate()

        If grdMessage.Rows.Count = 0 Then
            BoutonsMessage.Modification = False
            BoutonsMessage.Suppression = False
        Else
            BoutonsMessage.Modification = True
            BoutonsMessage.Suppression = True
        End If
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Formats the columns returned by SelectListeMessage's query, looking each one up by key. Any
    ''' column renamed or removed in that SELECT must be changed here too, or the lookup fails.
    ''' </summary>
    Private Sub ModifGridMessage()
        Dim ugbGrille As UltraGridBand = grdMessage.Bands(0)
        Dim ugcColonne As UltraGridColumn

        grdMessage.RowSelectorWidth = 20

        For Each ugcColonne In ugbGrille.Columns
            ' Each header text comes from rmLibelle under the form's Name, a dot and the column
            ' key, for example <form name>.Message_Lib.
            ugcColonne.Header.Caption = rmLibelle.GetString(Name & "." & ugcColonne.Key)
        Next

        ugbGrille.Columns("Message_Lib").CellAppearance.TextTrimming = TextTrimming.EllipsisWord

        ugbGrille.Columns("Message_Id").Hidden = True

        ' The acknowledgement and read-date columns are shown only when
        ' ListAppli.Item(20).IsActivate() returns True; otherwise both are hidden.
        ugbGrille.Columns("Message_Acquitte").Hidden = Not Variables.ListAppli.Item(20).IsActivate()
        ugbGrille.Columns("Message_Date_Lecture").Hidden = Not Variables.ListAppli.Item(20).IsActivate()

        ugbGrille.Columns("Message_Aff_Debut").Style = ColumnStyle.DropDownCalendar
        ugbGrille.Columns("Message_Aff_Debut").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' The two-digit year mask also applies to Message_Aff_Fin below, so both display dates are
        ' entered the same way.
        ugbGrille.Columns("Message_Aff_Debut").MaskInput = "dd/mm/yy"
        ugbGrille.Columns("Message_Aff_Debut").MaskDataMode = MaskMode.IncludeLiterals
        ugbGrille.Columns("Message_Aff_Debut").MaskDisplayMode = MaskMode.IncludeLiterals
        ugbGrille.Columns("Message_Aff_Debut").Width = 80

        ugbGrille.Columns("Message_Aff_Fin").Style = ColumnStyle.DropDownCalendar
        ugbGrille.Columns("Message_Aff_Fin").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ugbGrille.Columns("Message_Aff_Fin").MaskInput = "dd/mm/yy"
        ugbGrille.Columns("Message_Aff_Fin").MaskDataMode = MaskMode.IncludeLiterals
        ugbGrille.Columns("Message_Aff_Fin").MaskDisplayMode = MaskMode.IncludeLiterals
        ugbGrille.Columns("Message_Aff_Fin").Width = 80

        ugbGrille.Columns("Message_Date_Lecture").Style = ColumnStyle.DateTime
        ugbGrille.Columns("Message_Date_Lecture").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' The read date can be seen but not edited in this grid.
        ugbGrille.Columns("Message_Date_Lecture").CellActivation = Activation.Disabled

        ugbGrille.Columns("Message_Lib").CellMultiLine = DefaultableBoolean.True
        grdMessage.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        ' Rows are twice the height of the first column's header, which leaves room for the
        ' multi-line message text.
        grdMessage.DefaultRowHeight = ugbGrille.Columns(0).Header.Height * 2

    End Sub

    ''' <summary>
    ''' Checks rows in grid order and stops at the first problem: it focuses the faulty cell with a
    ''' message and returns False. A row needs a non-empty label and both display dates, and the
    ''' start may not be after the end; equal dates are accepted.
    ''' </summary>
    Private Function IsSaisieValideMessage() As Boolean
        Dim ugrRow As UltraGridRow = Nothing
        Dim dtDateDebutMessage As Date
        Dim dtDateFinMessage As Date

        For Each ugrRow In grdMessage.Rows
            If ugrRow.Cells("Message_Lib").Text = String.Empty Then
                grdMessage.CellFocus(ugrRow.Cells("Message_Lib"), "Un libellé doit être saisi")
                Return False
            End If
            If IsDBNull(ugrRow.Cells("Message_Aff_Debut").Value) Then
                grdMessage.CellFocus(ugrRow.Cells("Message_Aff_Debut"), "Une date valide doit être saisie")
                Return False
            End If
            If IsDBNull(ugrRow.Cells("Message_Aff_Fin").Value) Then
                grdMessage.CellFocus(ugrRow.Cells("Message_Aff_Fin"), "Une date valide doit être saisie")
                Return False
            End If
            ' The DBNull checks above make these conversions reach only filled cells. For a start
            ' one day after the end, the check below focuses Message_Aff_Fin.
            dtDateDebutMessage = CDate(ugrRow.Cells("Message_Aff_Debut").Value)
            dtDateFinMessage = CDate(ugrRow.Cells("Message_Aff_Fin").Value)
            If dtDateDebutMessage > dtDateFinMessage Then
                grdMessage.CellFocus(ugrRow.Cells("Message_Aff_Fin"), "La date de fin du message ne peut être inférieure à la date de début")
                Return False
            End If
        Next

        Return True
    End Function

#End Region

End Class
