' Lets the user view and edit, for one or more comma-separated restaurant-right ids, a weekly
' self-service grid per week and per meal usage, held in memory as one string per weekday. On
' load, the tab controls are built from the general configuration, the matching grid rows are read
' from the database, and each week/usage combination is merged into one seven-string array in a
' hashtable. Switching either tab control first writes the grid's current value back to the
' combination being left, then loads the one being entered. The half-hour labels and valid zones
' are recomputed from the usage's opening and closing hours.
#Region " Imports "
Imports VELRELIA.Global
Imports Infragistics.Win.UltraWinTabControl
#End Region

Public Class frmPlageHoraireGrilleSelf

#Region " Variables "
    ''' <summary>
    ''' Comma-separated id list passed to the constructor, filtered in SaveGrilleSelf, and used as
    ''' the first part of every listGrilleSelf key.
    ''' </summary>
    Private _lstDroitRestoId As String = ""

    ''' <summary>
    ''' Outermost control of the nested tab/panel layout chosen by PosControlSelf; it is hidden
    ''' while building and later positioned and shown by AfficheGrilleSelf.
    ''' </summary>
    Private ctrlGrilleSelf As Control
    ''' <summary>
    ''' Keys have the form "&lt;_lstDroitRestoId&gt;|&lt;week tab key&gt;|&lt;usage tab key&gt;".
    ''' Values are String(6) arrays with one grid string per day, Monday at index 0 and Sunday at
    ''' index 6.
    ''' </summary>
    Private listGrilleSelf As Hashtable
#End Region

    Public Sub New(ByVal lstDroitRestoId As String)

        ' Cet appel est requis par le concepteur Windows Form.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        _lstDroitRestoId = lstDroitRestoId
    End Sub

#Region " Forms Events "
    Private Sub frmPlageHoraireGrilleSelf_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must run first: it creates the tabs, sets ctrlGrilleSelf and fills listGrilleSelf, all
        ' of which AfficheGrilleSelf reads.
        ChargeTabPageSelf()

        AfficheGrilleSelf()

    End Sub

    Private Sub frmPlageHoraireGrilleSelf_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Week change inside the same usage. The leaving week's grid is saved before the entering
    ''' week's grid is loaded, otherwise unsaved edits would be overwritten.
    ''' </summary>
    Private Sub tabSemaineSelf_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs)
        'Grille self
        MajGrilleSelf(Me.tabUsageSelf.SelectedTab, e.PreviousActiveTab)
        AffectGrilleSelf(Me.tabUsageSelf.SelectedTab, e.Tab)
    End Sub

    ''' <summary>
    ''' Usage change inside the same week. Besides swapping grid contents, the hour labels and valid
    ''' zones are rebuilt because each usage has its own time window.
    ''' </summary>
    Private Sub tabUsageSelf_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs)
        'Grille Self
        MajGrilleSelf(e.PreviousActiveTab, Me.tabSemaineSelf.SelectedTab)
        AffectGrilleSelf(e.Tab, Me.tabSemaineSelf.SelectedTab)
        InitLabelHeure(e.Tab)
    End Sub
#End Region

#Region " Private Functions "
    Private Sub ChargeTabPageSelf()
        ' Handlers are detached while tabs are cleared and added, so that selection changes during
        ' construction do not call MajGrilleSelf or AffectGrilleSelf before listGrilleSelf is
        ' filled.
        Call InitHandlerSelf(False)

        'Grille Self
        Me.tabSemaineSelf.Tabs.Clear()
        Me.tabUsageSelf.Tabs.Clear()
        PosControlSelf()
        SaveGrilleSelf()

        Call InitHandlerSelf(True)

        If Not ctrlGrilleSelf Is Nothing Then
            ctrlGrilleSelf.SendToBack()
            ctrlGrilleSelf.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Usage tabs are created only for enabled meals, with keys "1" to "5", and week tabs are
    ''' created with keys "1" to Config_Nb_Semaine. These keys are the values later compared with
    ''' DroitRestoGrille_Usage and DroitRestoGrille_Semaine.
    ''' </summary>
    Private Sub PosControlSelf()
        Dim iRow As Integer
        Dim cpt As Integer = 0
        Dim tmpWeek As Integer

        Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(Ressources.Ressources).Assembly)
        Dim rmUsage As New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)

        tmpWeek = Variables.ConfigGeneral.Config_Nb_Semaine

        If Variables.ConfigGeneral.Config_Pdj_Use Then Me.tabUsageSelf.Tabs.Add("1", rmUsage.GetString("1"))
        If Variables.ConfigGeneral.Config_Coll_Use Then Me.tabUsageSelf.Tabs.Add("2", rmUsage.GetString("2"))
        If Variables.ConfigGeneral.Config_Dej_Use Then Me.tabUsageSelf.Tabs.Add("3", rmUsage.GetString("3"))
        If Variables.ConfigGeneral.Config_Gout_Use Then Me.tabUsageSelf.Tabs.Add("4", rmUsage.GetString("4"))
        If Variables.ConfigGeneral.Config_Din_Use Then Me.tabUsageSelf.Tabs.Add("5", rmUsage.GetString("5"))

        For iRow = 0 To tmpWeek - 1
            Me.tabSemaineSelf.Tabs.Add((iRow + 1).ToString, rm.GetString("frmPlageHoraire.semaine") & (iRow + 1))
        Next

        ' With no meal enabled, usage "3" is still shown, and with zero weeks a single week "1"
        ' exists, so Tabs(0) and SelectedTab are never empty afterwards.
        If Me.tabUsageSelf.Tabs.Count = 0 Then Me.tabUsageSelf.Tabs.Add("3", rmUsage.GetString("3"))

        If tmpWeek = 0 Then Me.tabSemaineSelf.Tabs.Add("1", rm.GetString("frmPlageHoraire.semaine"))

        ' Four layouts. One usage and several weeks: the panel sits inside the week tabs. One
        ' usage and at most one week: the panel alone. Several usages: the panel sits inside the
        ' usage tabs, which are themselves nested in the week tabs when there are several weeks.
        If Me.tabUsageSelf.Tabs.Count = 1 Then
            If tmpWeek > 1 Then
                Me.tabSemaineSelf.Tabs(0).Selected = True
                Me.tabSemaineSelfOnglet.Controls.Add(Me.pnlGrilleSelf)
                Me.tabUsageSelf.Visible = False
                Me.pnlGrilleSelf.Visible = True
                Me.pnlGrilleSelf.Left = 10
                Me.pnlGrilleSelf.Top = 10
                ctrlGrilleSelf = Me.tabSemaineSelf
            Else
                Me.tabUsageSelf.Visible = False
                Me.tabSemaineSelf.Visible = False
                ctrlGrilleSelf = Me.pnlGrilleSelf
            End If
        Else
            Me.tabUsageSelf.Tabs(0).Selected = True
            Me.tabUsageSelfOnglet.Controls.Add(Me.pnlGrilleSelf)
            Me.tabUsageSelf.Visible = True
            Me.pnlGrilleSelf.Visible = True
            Me.pnlGrilleSelf.Top = 0
            Me.pnlGrilleSelf.Left = 0
            If tmpWeek > 1 Then
                Me.tabSemaineSelf.Tabs(0).Selected = True
                Me.tabSemaineSelfOnglet.Controls.Add(tabUsageSelf)
                Me.tabUsageSelf.Left = 10
                Me.tabUsageSelf.Top = 10
                ctrlGrilleSelf = Me.tabSemaineSelf
            Else
                Me.tabSemaineSelf.Visible = False
                ctrlGrilleSelf = Me.tabUsageSelf
            End If
        End If

        ctrlGrilleSelf.Visible = False
        Me.GrilleSemaineSelf.Visible = True
        ' The first usage tab drives the initial hour labels, matching the tab selected above.
        InitLabelHeure(Me.tabUsageSelf.Tabs(0))
    End Sub

    Private Sub AfficheGrilleSelf()
        ' Loads the grid for the initially selected week/usage pair before the layout root is
        ' placed at (20, 60) and brought to the front.
        AffectGrilleSelf(Me.tabUsageSelf.SelectedTab, Me.tabSemaineSelf.SelectedTab)

        Dim iHeightPanel, iWidthPanel As Integer
        Dim iLeftPanel, iTopPanel As Integer

        iHeightPanel = ctrlGrilleSelf.Height
        iWidthPanel = ctrlGrilleSelf.Width
        iTopPanel = 60
        iLeftPanel = 20
        ctrlGrilleSelf.SetBounds(iLeftPanel, iTopPanel, iWidthPanel, iHeightPanel)
        ctrlGrilleSelf.SendToBack()
        ctrlGrilleSelf.Visible = True
        ctrlGrilleSelf.BringToFront()

    End Sub

    ''' <summary>
    ''' Adds an empty seven-day array for every week/usage pair. Hashtable.Add raises an exception
    ''' for a key that is already present.
    ''' </summary>
    Private Sub AjoutGrilleSelf()
        Dim i As Integer = 0
        Dim x As Integer
        Dim tabSemaine As UltraTab
        Dim tabSousTab As UltraTab
        Dim value() As String

        For i = 0 To Me.tabSemaineSelf.Tabs.Count - 1

            tabSemaine = Me.tabSemaineSelf.Tabs(i)
            For x = 0 To Me.tabUsageSelf.Tabs.Count - 1
                ' Re-dimensioned on each pass so every hashtable entry owns its own array; reusing
                ' one array would make all entries share the same edits.
                ReDim value(6)
                tabSousTab = Me.tabUsageSelf.Tabs(x)
                value(0) = String.Empty ' Lundi
                value(1) = String.Empty ' Mardi
                value(2) = String.Empty ' Mercredi
                value(3) = String.Empty ' Jeudi
                value(4) = String.Empty ' Vendredi
                value(5) = String.Empty ' Samedi
                value(6) = String.Empty ' Dimanche
                Me.listGrilleSelf.Add(_lstDroitRestoId & "|" & tabSemaine.Key & "|" & tabSousTab.Key, value)
            Next
        Next
    End Sub

    Private Sub SaveGrilleSelf()
        Dim dstmp As New DataSet
        ' Created before the query, so that after a failed query or an empty result lookups still
        ' work against an empty table rather than Nothing.
        Me.listGrilleSelf = New Hashtable

        Dim iTabSemaine As Integer
        Dim iTabUsage As Integer
        Dim lTabRow() As DataRow

        Dim lstIdSql As String = ""
        ' Keeps only entries that parse as Long, trimmed and rejoined, e.g. "12, abc,7" becomes
        ' "12,7".
        For Each sId As String In Split(_lstDroitRestoId, ",")
            Dim lId As Long
            If Long.TryParse(Trim(sId), lId) Then
                If lstIdSql.Length > 0 Then lstIdSql &= ","
                lstIdSql &= lId.ToString()
            End If
        Next

        Dim sqlRequest As String
        sqlRequest = " SELECT TSF_DroitRestoGrille.*, DroitResto_Lib "
        sqlRequest = sqlRequest & "FROM TSF_DroitRestoGrille "
        sqlRequest = sqlRequest & "  INNER JOIN TSF_DroitResto USING (DroitResto_Id) "
        sqlRequest = sqlRequest & "WHERE DroitResto_Id IN (" & lstIdSql & ") "
        sqlRequest = sqlRequest & "ORDER BY DroitResto_Id "
        _lstDroitRestoId = 96581
        'FILL DATASET
        If Not Variables.BDD.ExecuteSelect(sqlRequest, "DroitResto", dstmp) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        Dim wClause As String = ""

        Try
            If dstmp.Tables(0).Rows.Count <> 0 Then
                ' Builds a distinct list of labels, using "*label*" markers in lstOneInfo to
                ' detect repeats. For rows A, B, A the title becomes "'A', 'B'".
                Me.lblTitreDroitResto.Text = ""
                Dim lstOneInfo As String = ""
                For Each dr As DataRow In dstmp.Tables(0).Rows
                    If Not (lstOneInfo.Contains("*" & dr("DroitResto_Lib") & "*")) Then
                        If (Me.lblTitreDroitResto.Text.Length > 0) Then Me.lblTitreDroitResto.Text &= ", "
                        Me.lblTitreDroitResto.Text &= "'" & dr("DroitResto_Lib") & "'"
                        lstOneInfo &= "*" & dr("DroitResto_Lib") & "*"
                    End If
                Next

                'Grille Self
                For iTabSemaine = 0 To Me.tabSemaineSelf.Tabs.Count - 1
                    Dim tabSemaine As UltraTab
                    tabSemaine = Me.tabSemaineSelf.Tabs(iTabSemaine)

                    For iTabUsage = 0 To Me.tabUsageSelf.Tabs.Count - 1
                        ' Declared inside the loop so that each combination receives a new array,
                        ' for the same reason as in AjoutGrilleSelf.
                        Dim value(6) As String
                        value(0) = String.Empty ' Lundi
                        value(1) = String.Empty ' Mardi
                        value(2) = String.Empty ' Mercredi
                        value(3) = String.Empty ' Jeudi
                        value(4) = String.Empty ' Vendredi
                        value(5) = String.Empty ' Samedi
                        value(6) = String.Empty ' Dimanche

                        Dim tabUsage As UltraTab
                        tabUsage = Me.tabUsageSelf.Tabs(iTabUsage)
                        wClause = "DroitRestoGrille_Usage = " & tabUsage.Key & " "
                        wClause = wClause & vbTab & "AND DroitRestoGrille_Semaine = " & tabSemaine.Key & " "
                        ' Several rows, one per selected id, can match the same week and usage.
                        ' Their day strings are merged so that a slot open in any of them is open
                        ' in the result.
                        lTabRow = dstmp.Tables(0).Select(wClause)
                        If lTabRow.Length > 0 Then
                            For Each dr As DataRow In lTabRow
                                value(0) = FusionGrille(value(0), IIf(IsDBNull(dr("DroitRestoGrille_Lun")), "", dr("DroitRestoGrille_Lun"))) ' Lundi
                                value(1) = FusionGrille(value(1), IIf(IsDBNull(dr("DroitRestoGrille_Mar")), "", dr("DroitRestoGrille_Mar"))) ' Mardi
                                value(2) = FusionGrille(value(2), IIf(IsDBNull(dr("DroitRestoGrille_Mer")), "", dr("DroitRestoGrille_Mer"))) ' Mercredi
                                value(3) = FusionGrille(value(3), IIf(IsDBNull(dr("DroitRestoGrille_Jeu")), "", dr("DroitRestoGrille_Jeu"))) ' Jeudi
                                value(4) = FusionGrille(value(4), IIf(IsDBNull(dr("DroitRestoGrille_Ven")), "", dr("DroitRestoGrille_Ven"))) ' Vendredi
                                value(5) = FusionGrille(value(5), IIf(IsDBNull(dr("DroitRestoGrille_Sam")), "", dr("DroitRestoGrille_Sam"))) ' Samedi
                                value(6) = FusionGrille(value(6), IIf(IsDBNull(dr("DroitRestoGrille_Dim")), "", dr("DroitRestoGrille_Dim"))) ' Dimanche
                            Next
                        End If

                        Me.listGrilleSelf.Add(_lstDroitRestoId & "|" & tabSemaine.Key & "|" & tabUsage.Key, value)
                    Next
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("SaveGrille Err:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the longer string (the first when the lengths are equal) as the base and sets a "1"
    ''' wherever the shorter one has "1"; the remaining spaces become "0". Example: "0110" with "10"
    ''' gives "1110", and "" with "0 01" gives "0001".
    ''' </summary>
    Private Function FusionGrille(ByVal sGrille1 As String, ByVal sGrille2 As String) As String
        Dim buff() As Char = IIf(sGrille1.Length >= sGrille2.Length, sGrille1, sGrille2).ToCharArray()
        Dim buff2 As String = IIf(sGrille1.Length >= sGrille2.Length, sGrille2, sGrille1)

        For i As Integer = 0 To buff2.Length - 1
            If buff2(i) = "1" Then
                buff(i) = "1"c
            End If
        Next
        Dim ret As String = New String(buff)

        Return ret.Replace(" ", "0")
    End Function

    Private Sub AffectGrilleSelf(ByVal CurrentTabUsage As UltraTab, ByVal CurrentTabSemaine As UltraTab)
        ' A missing combination, for instance after an empty query result, triggers
        ' AjoutGrilleSelf, and the grid keeps whatever it currently shows.
        Dim listGrille As Object = Me.listGrilleSelf(_lstDroitRestoId & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key)
        If listGrille Is Nothing Then
            AjoutGrilleSelf()
        Else
            Me.GrilleSemaineSelf.Valeur = listGrille
        End If
    End Sub

    Private Sub MajGrilleSelf(ByVal CurrentTabUsage As UltraTab, ByVal CurrentTabSemaine As UltraTab)
        Dim Grille(6) As String

        Grille = Me.GrilleSemaineSelf.Valeur

        ' Only existing keys are overwritten. A combination that was never loaded is not created
        ' from the grid's content.
        If Me.listGrilleSelf.ContainsKey(_lstDroitRestoId & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key) Then
            Me.listGrilleSelf(_lstDroitRestoId & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key) = Grille
        End If
    End Sub

    ''' <summary>
    ''' Each usage has a fixed day window (debJournee) from which the labels start, plus configured
    ''' opening and closing hours. Five-minute zones outside the configured hours are marked "0" and
    ''' the rest "1".
    ''' </summary>
    Private Sub InitLabelHeure(ByVal CurrentTabUsage As UltraTab)
        Dim hOuverture As Date = Nothing
        Dim hFermeture As Date = Nothing
        Dim debJournee As Date = Nothing
        Dim finJournee As Date = Nothing
        Dim dtCurrent As Date = Nothing

        Dim iNbZone As Integer = 0
        Dim iZoneInvalidDebut As Integer = 0
        Dim iZoneInvalidFin As Integer = 0

        Dim ctrl As Control = Nothing
        Dim sGrille As String = String.Empty

        'Recuperer l'Usage
        ctrl = Nothing

        Select Case CurrentTabUsage.Key
            Case "1"
                hOuverture = Variables.ConfigGeneral.Config_Pdj_Debut
                hFermeture = Variables.ConfigGeneral.Config_Pdj_Fin
                debJournee = #5:00:00 AM#
                finJournee = #9:59:00 AM#
            Case "2"
                hOuverture = Variables.ConfigGeneral.Config_Coll_Debut
                hFermeture = Variables.ConfigGeneral.Config_Coll_Fin
                debJournee = #9:00:00 AM#
                finJournee = #10:59:00 AM#
            Case "3"
                hOuverture = Variables.ConfigGeneral.Config_Dej_Debut
                hFermeture = Variables.ConfigGeneral.Config_Dej_Fin
                debJournee = #10:00:00 AM#
                finJournee = #3:59:00 PM#
            Case "4"
                hOuverture = Variables.ConfigGeneral.Config_Gout_Debut
                hFermeture = Variables.ConfigGeneral.Config_Gout_Fin
                debJournee = #3:00:00 PM#
                finJournee = #5:59:00 PM#
            Case "5"
                hOuverture = Variables.ConfigGeneral.Config_Din_Debut
                hFermeture = Variables.ConfigGeneral.Config_Din_Fin
                debJournee = #5:00:00 PM#
                finJournee = #10:59:00 PM#
        End Select

        dtCurrent = debJournee

        ' Each "lblHeure" label in the panel receives the next half-hour step from debJournee, in
        ' the panel's control order.
        For Each ctrl In Me.pnlGrilleSelf.Controls
            If ctrl.Name.Substring(0, 8) = "lblHeure" Then
                ctrl.Text = Format(dtCurrent, "HH'h'mm")
                dtCurrent = dtCurrent.AddMinutes(30)
            End If
        Next
        ' The loop leaves dtCurrent one step past the last label, so it is moved back to the last
        ' label's time. With twelve labels for usage "3", the labels run from 10h00 to 15h30, and
        ' there are 330 minutes, giving 66 zones.
        dtCurrent = dtCurrent.AddMinutes(-30)
        iNbZone = DateDiff(DateInterval.Minute, debJournee, dtCurrent) \ 5

        ' Continuing that example with an opening at 11:00, there are 60 minutes before opening,
        ' giving 12 invalid leading zones.
        If hOuverture > debJournee Then
            iZoneInvalidDebut = DateDiff(DateInterval.Minute, debJournee, hOuverture) \ 5
            iZoneInvalidDebut = IIf(iZoneInvalidDebut < 0, 0, iZoneInvalidDebut)
        End If

        ' An unset closing hour (Date.MinValue) leaves no trailing invalid zone. Closing at 14:00
        ' in the example gives 90 minutes, which means 18 invalid trailing zones, so the mask is
        ' 12 zeros, 36 ones and 18 zeros.
        If hFermeture < dtCurrent And hFermeture <> Date.MinValue Then
            iZoneInvalidFin = DateDiff(DateInterval.Minute, hFermeture, dtCurrent) \ 5
            iZoneInvalidFin = IIf(iZoneInvalidFin < 0, 0, iZoneInvalidFin)
        End If

        sGrille = sGrille & New String("0"c, iZoneInvalidDebut)
        sGrille = sGrille & New String("1"c, iNbZone - iZoneInvalidDebut - iZoneInvalidFin)
        sGrille = sGrille & New String("0"c, iZoneInvalidFin)

        GrilleSemaineSelf.ZoneValide(0) = sGrille
        GrilleSemaineSelf.ZoneValide(1) = sGrille
        GrilleSemaineSelf.ZoneValide(2) = sGrille
        GrilleSemaineSelf.ZoneValide(3) = sGrille
        GrilleSemaineSelf.ZoneValide(4) = sGrille
        GrilleSemaineSelf.ZoneValide(5) = sGrille
        GrilleSemaineSelf.ZoneValide(6) = sGrille
        ' The grid's start time comes from lblHeure1's text with "h" replaced by ":", e.g. "10h00"
        ' becomes "10:00".
        GrilleSemaineSelf.BeginTime = Me.lblHeure1.Text.Replace("h", ":")

    End Sub

    ''' <summary>
    ''' Attaches the two ActiveTabChanged handlers when Add is True and detaches them otherwise.
    ''' ChargeTabPageSelf pairs one False call with one True call so that each handler stays
    ''' attached once.
    ''' </summary>
    Private Sub InitHandlerSelf(ByVal Add As Boolean)
        If Add Then
            AddHandler Me.tabSemaineSelf.ActiveTabChanged, AddressOf Me.tabSemaineSelf_ActiveTabChanged
            AddHandler Me.tabUsageSelf.ActiveTabChanged, AddressOf Me.tabUsageSelf_ActiveTabChanged
        Else
            RemoveHandler Me.tabSemaineSelf.ActiveTabChanged, AddressOf Me.tabSemaineSelf_ActiveTabChanged
            RemoveHandler Me.tabUsageSelf.ActiveTabChanged, AddressOf Me.tabUsageSelf_ActiveTabChanged
        End If
    End Sub

#End Region

End Class
