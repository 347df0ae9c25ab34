' Shows a school year's holiday days on a calendar and saves them back to TSF_Vacances.
' ChargeFeuille fills the year list and selects its first row. Selecting a year moves the calendar
' to that September and loads the days through SelectVacances. In edit mode, clicking days toggles
' them in the calendar's Holidays collection, and Valider writes that collection back. That
' collection is the state shared by loading, toggling, saving and GetIndex.
Imports VELRELIA.[Global]
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports VELRELIA.Affichage

Public Class frmVacances

    ''' <summary>
    ''' Shared formatter for every literal built into this form's SQL strings: text, dates and
    ''' years.
    ''' </summary>
    Private Convert As New VELRELIA.Conversion.Convert
#Region "Load Form + SelectListeAnnee Scolaire + Form Activate"

    ''' <summary>
    ''' The form opens in Ajout mode and read-only, so days can't be toggled until Modifier is
    ''' clicked.
    ''' </summary>
    Private Sub frmVacances_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BoutonsVacances.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout

        ValideControl(False)

        BoutonsVacances.AccesBoutons(CType(10, Droit))
    End Sub


#End Region

    ''' <summary>
    ''' ActiveRow is checked, but the label is then read from SelectedRow.
    ''' </summary>
    Private Sub cboAnneeSco_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAnneeSco.RowSelected
        If Not (cboAnneeSco.ActiveRow Is Nothing) Then
            Dim Anneesco As String
            Dim AnneDebut As Integer
            Dim DateDeb As Date

            Anneesco = cboAnneeSco.SelectedRow.Cells("Libelle").Value
            ' The label must contain "/". For "2023/2024", Substring(0, 4) gives "2023", which
            ' converts to Integer 2023, so DateDeb is 1 Sep 2023.
            AnneDebut = Anneesco.Substring(0, Anneesco.IndexOf("/"))
            DateDeb = New Date(AnneDebut, 9, 1)

            ' The calendar starts on the school year's first month.
            calVacances.FirstMonth = calVacances.CalendarInfo.GetMonth(DateDeb)

            ' Reloads the days for the newly selected year, replacing whatever the calendar showed
            ' before.
            SelectVacances()
        End If
    End Sub

    ''' <summary>
    ''' Each left-button release toggles every day of the first selected range. If a 3-day drag
    ''' covers one stored day, the other two are added and that one is removed. The calendar is
    ''' disabled outside edit mode, so clicks there do nothing.
    ''' </summary>
    Private Sub calVacances_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles calVacances.MouseUp
        Dim Jour As Day
        Dim Index As Integer

        If e.Button = MouseButtons.Left Then
            If calVacances.CalendarInfo.SelectedDateRanges.Count > 0 Then
                If calVacances.CalendarInfo.SelectedDateRanges(0).Days.Count > 0 Then
                    For Each Jour In calVacances.CalendarInfo.SelectedDateRanges(0).Days
                        ' GetIndex returns -1 when the date is not yet a holiday. Otherwise it
                        ' returns the position that RemoveAt needs.
                        Index = GetIndex(Jour.Date)
                        If Index = -1 Then
                            calVacances.CalendarInfo.Holidays.Add(Jour.Date, Jour.Date.ToString)
                        Else
                            calVacances.CalendarInfo.Holidays.RemoveAt(Index)
                        End If
                    Next

                    ' Clearing the selection lets the next click start a fresh range. Otherwise
                    ' the same days would toggle again.
                    calVacances.CalendarInfo.SelectedDateRanges.Clear()
                End If
            End If
        End If
    End Sub

    Private Sub BoutonsVacances_ModifierClick() Handles BoutonsVacances.ModifierClick
        ValideControl(True)
    End Sub

    Private Sub BoutonsVacances_ValiderClick() Handles BoutonsVacances.ValiderClick
        ' UpdateVacances runs only when the button bar reports Modification mode. In any other
        ' mode, Valider just leaves edit mode without writing.
        If IsSaisieValideVacances() Then
            If BoutonsVacances.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification Then
                UpdateVacances()
            End If

            ValideControl(False)
        Else
            ' Setting Cancel on the button bar is the only action taken when validation fails.
            BoutonsVacances.Cancel = True
        End If
    End Sub

    Private Sub BoutonsVacances_AnnulerClick() Handles BoutonsVacances.AnnulerClick
        ValideControl(False)
        ' Annuler discards unsaved toggles by reloading the year's days from the database.
        SelectVacances()
    End Sub

    ''' <summary>
    ''' Mise en mode saisie ou consultation : les jours ne se cochent qu'en saisie, et l'année
    ''' scolaire ne change pas pendant la saisie, Valider remplaçant les jours de l'année affichée.
    ''' </summary>
    Private Sub ValideControl(ByVal Saisie As Boolean)
        calVacances.Enabled = Saisie
        cboAnneeSco.Enabled = Not Saisie
        ModeSaisie = Saisie
    End Sub

    Public Sub SelectListeAnneeSco()
        ' Only two years are offered: the school year of today and that of one year from today.
        Dim AnneeScoEnCours As String = Data.GetAnneeScolaire(Now())
        Dim AnneeScoSuiv As String = Data.GetAnneeScolaire(Now().AddYears(1))
        Dim SQL As String

        SQL = "SELECT AnneeSco_Id, AnneeSco_Annee_Sco "
        SQL = SQL & "FROM TSC_AnneeSco "
        SQL = SQL & "WHERE AnneeSco_Annee_Sco = " & Convert.ToTxtBDD(AnneeScoEnCours) & " "
        SQL = SQL & "   OR AnneeSco_Annee_Sco = " & Convert.ToTxtBDD(AnneeScoSuiv) & " "
        SQL = SQL & "ORDER BY AnneeSco_Annee_Sco "

        VELRELIA.[Global].Controls.RempliCombo(SQL, cboAnneeSco, "AnneeSco_Id", "AnneeSco_Annee_Sco")

        ' Nothing is left active after filling, so a year is chosen only when ChargeFeuille
        ' selects a row.
        cboAnneeSco.ActiveRow = Nothing
    End Sub

    Private Sub SelectVacances()
        Dim SQL As String
        Dim Sel As DataSet
        Dim Vacances As DataRow
        Dim JourVacances As Date
        Dim DateDeb As Date
        Dim DateFin As Date
        Dim Anneesco As String
        Dim AnneDebut As Integer
        Dim Annefin As Integer
        Dim IndexJour As Integer
        Dim TabJour() As Date

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        SQL = "SELECT TSF_Vacances.* "
        SQL = SQL & "FROM TSF_Vacances "
        ' cboAnneeSco.Value is placed unquoted, as a numeric year id.
        SQL = SQL & "WHERE AnneeSco_Id = " & cboAnneeSco.Value & " "

        Sel = New DataSet

        ' On a failed query, the message is shown and the calendar keeps its previous days.
        If Not (BDD.ExecuteSelect(SQL, "Liste", Sel)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName _
                            , MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Stored days replace the calendar content entirely. Only the date part of
            ' Vacances_Debut is kept.
            calVacances.CalendarInfo.Holidays.Clear()

            If Sel.Tables(0).Rows.Count > 0 Then
                For Each Vacances In Sel.Tables(0).Rows

                    JourVacances = New Date()

                    JourVacances = Vacances("Vacances_Debut")

                    calVacances.CalendarInfo.Holidays.Add(JourVacances.Date, JourVacances.Date.ToString)
                Next

            Else
                ' No stored days for this year, so public holidays are offered instead. They reach
                ' the database only when Valider is clicked.
                Anneesco = cboAnneeSco.SelectedRow.Cells("Libelle").Value
                AnneDebut = Anneesco.Substring(0, Anneesco.IndexOf("/"))
                Annefin = Anneesco.Substring(Anneesco.IndexOf("/") + 1)

                DateDeb = New Date(AnneDebut, 9, 1)
                DateFin = New Date(Annefin, 8, 31)

                '----------------------
                'CHARGEMENT AUTO
                '----------------------

                TabJour = DateTime.DateTime.GetJoursFerie(AnneDebut)
                For IndexJour = 0 To TabJour.Length - 1
                    If Not TabJour(IndexJour) < DateDeb Then
                        calVacances.CalendarInfo.Holidays.Add(TabJour(IndexJour), TabJour(IndexJour).ToString)
                    End If
                Next

                TabJour = DateTime.DateTime.GetJoursFerie(Annefin)
                For IndexJour = 0 To TabJour.Length - 1
                    If Not TabJour(IndexJour) > DateFin Then
                        calVacances.CalendarInfo.Holidays.Add(TabJour(IndexJour), TabJour(IndexJour).ToString)
                    End If
                Next

            End If

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Replaces the year's stored days with the calendar's Holidays. All rows for the year are
    ''' deleted, then one row per day is inserted with an empty label and both flags False. Commit
    ''' happens only after every insert succeeds. Each failure shows BDD.ErrorMessage and stops.
    ''' </summary>
    Private Sub UpdateVacances()
        Dim Jour As Holiday
        Dim SQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not (BDD.Open) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName _
                            , MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
            Exit Sub
        End If

        If Not (BDD.BeginTransaction) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName _
                            , MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            SQL = "DELETE "
            SQL = SQL & "FROM TSF_Vacances "
            SQL = SQL & "WHERE AnneeSco_Id = " & cboAnneeSco.Value & " "

            If Not (BDD.ExecuteDelete(SQL, False)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName _
                                , MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                For Each Jour In calVacances.CalendarInfo.Holidays
                    SQL = "INSERT INTO TSF_Vacances "
                    SQL = SQL & "(Vacances_Id, AnneeSco_Id, Vacances_Debut, Vacances_Lib, Vacances_Vac_Fixe, Vacances_Ferie) "
                    SQL = SQL & "VALUES ("
                    ' The id comes from NextId evaluated in the database, not from this code.
                    SQL = SQL & "NextId('TSF_Vacances'), "
                    SQL = SQL & cboAnneeSco.Value & ", "
                    ' Only the calendar date of each Holiday is stored. Its description text is
                    ' not stored.
                    SQL = SQL & Convert.ToDateBDD(Jour.Day.Date.ToString) & ", "
                    SQL = SQL & "'', "
                    SQL = SQL & "False, "
                    SQL = SQL & "False "
                    SQL = SQL & ")"

                    If Not (BDD.ExecuteInsert(SQL, False)) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName _
                                        , MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                        Exit Sub
                    End If

                Next

                If Not (BDD.CommitTransaction) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName _
                                    , MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    If Not (BDD.Close) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName _
                                        , MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' After a successful commit and close, reloading shows the days exactly as
                        ' stored.
                        SelectVacances()
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Every input is accepted, so Valider always takes the saving path.
    ''' </summary>
    Private Function IsSaisieValideVacances() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Linear scan comparing date parts, returning the first match.
    ''' </summary>
    Private Function GetIndex(ByVal DateVacances As Date) As Integer
        Dim Index As Integer

        For Index = 0 To calVacances.CalendarInfo.Holidays.Count - 1
            If calVacances.CalendarInfo.Holidays(Index).Day.Date = DateVacances Then
                Return Index
            End If
        Next

        Return -1
    End Function

    Public Overrides Sub ChargeFeuille()
        ' The parameterless override always loads and shows the form.
        ChargeFeuille(True)
    End Sub

    Public Overloads Sub ChargeFeuille(ByVal Affiche As Boolean)
        SelectListeAnneeSco()
        ' Selects the first year in label order when the query returned any.
        If Me.cboAnneeSco.Rows.Count > 0 Then Me.cboAnneeSco.Rows(0).Selected = True
        ' Button rights are applied again after each load, as in frmVacances_Load.
        BoutonsVacances.AccesBoutons(CType(10, Droit))

        If Affiche Then
            Me.Visible = Affiche
            Me.Focus()
        End If
    End Sub
End Class
