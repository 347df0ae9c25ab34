' Shows live meal counters for the RestoBar application, either meals already served for the
' current meal (Repas) or reservations for the next meal (Reservation). Start must run first: it
' builds the per-borne grid from the configured number of bornes, creates the reservation
' configuration, starts the timer and forces a first refresh. Each timer tick goes through
' RefreshData, which honours the configured no-update time window, while Refresh bypasses it. With
' one borne the totals go into the panel labels; with several they go into one grid row per borne
' plus a final Total row that accumulates the per-borne values.
#Region "Imports"
Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion

#End Region

''' <summary>
''' Contrôle d'affichage d'un compteur.
''' </summary>
Public Class Compteur
    ''' <summary>
    ''' Meal titles are looked up here by the text of the Usage value; VB's CType of an enum to
    ''' String yields its numeric value, not its name.
    ''' </summary>
    Private rmUsage As New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Created only in Start; MajReserv dereferences it, so a Reservation refresh needs Start to
    ''' have run first.
    ''' </summary>
    Private _configReserv As ConfigReserv

    ''' <summary>
    ''' Selects which update routine RefreshData calls and the colours and bottom title set by
    ''' InitAffichage.
    ''' </summary>
    Public Enum TypeCompteur
        Repas
        Reservation
    End Enum

    Private _AfficheEleves As Boolean = True
    ''' <summary>
    ''' Like the other Affiche flags, the setter toggles its panel at once; the stored value also
    ''' drives column hiding in ModifGridBorne, which runs only from SelectListBorne, so grid
    ''' columns follow a change only after Start runs again.
    ''' </summary>
    Public Property AfficheEleves() As Boolean
        Get
            Return _AfficheEleves
        End Get
        Set(value As Boolean)
            _AfficheEleves = value
            pnlElv.Visible = value
        End Set
    End Property

    Private _AfficheCommensaux As Boolean = True
    Public Property AfficheCommensaux() As Boolean
        Get
            Return _AfficheCommensaux
        End Get
        Set(value As Boolean)
            _AfficheCommensaux = value
            pnlCom.Visible = value
        End Set
    End Property

    Private _AfficheStagiaires As Boolean = True
    Public Property AfficheStagiaires() As Boolean
        Get
            Return _AfficheStagiaires
        End Get
        Set(value As Boolean)
            _AfficheStagiaires = value
            pnlStg.Visible = value
        End Set
    End Property

    Private _AfficheCj As Boolean = True
    ''' <summary>
    ''' InitAffichage also forces pnlCj visible for Repas and hidden for Reservation, so setting
    ''' CompteurType overrides this panel's visibility.
    ''' </summary>
    Public Property AfficheCj() As Boolean
        Get
            Return _AfficheCj
        End Get
        Set(value As Boolean)
            _AfficheCj = value
            pnlCj.Visible = value
        End Set
    End Property

    Private _AfficheDetailBorne As Boolean = True
    ''' <summary>
    ''' The setter shows the grid unconditionally, whereas SelectListBorne shows it only with more
    ''' than one borne and also swaps flpCompteur; this setter leaves flpCompteur alone.
    ''' </summary>
    Public Property AfficheDetailBorne() As Boolean
        Get
            Return _AfficheDetailBorne
        End Get
        Set(value As Boolean)
            _AfficheDetailBorne = value
            Me.grdBorne.Visible = value
        End Set
    End Property

    Private _BorneSelf As Integer
    ''' <summary>
    ''' Number of bornes in use, read in SelectListBorne; 1 selects the label layout in the update
    ''' routines, more selects the grid.
    ''' </summary>
    Public ReadOnly Property BorneSelf() As Integer
        Get
            Return _BorneSelf
        End Get
    End Property

    Private _BorneReserv As Integer
    Public ReadOnly Property BorneReserv() As Integer
        Get
            Return _BorneReserv
        End Get
    End Property

#Region "Propriétés"

    Private _CompteurType As TypeCompteur = TypeCompteur.Repas
    Public Property CompteurType() As TypeCompteur
        Get
            Return _CompteurType
        End Get
        Set(ByVal value As TypeCompteur)
            _CompteurType = value

            ' InitAffichage hides the grid and shows flpCompteur, so setting the type after Start
            ' reverts to the label layout even with several bornes.
            InitAffichage()
        End Set
    End Property

#End Region

#Region "Events"

    Private Sub tmrRefresh_Tick(sender As System.Object, e As System.EventArgs) Handles tmrRefresh.Tick
        ' While modMain.IsMajRequise returns True, ticks do nothing at all; otherwise the
        ' non-forced refresh still passes through RequestRefresh.
        If (modMain.IsMajRequise()) Then
            Return
        End If

        Me.RefreshData()
    End Sub

#End Region

    ''' <summary>
    ''' Repaints and then forces a data update, skipping the time-window check in RequestRefresh.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()

        Me.RefreshData(True)
    End Sub

    Public Sub Start()
        ' The grid and its Total row must exist before any update, since the multi-borne branches
        ' index the last grid row.
        Me.SelectListBorne()

        _configReserv = New ConfigReserv()

        Me.tmrRefresh.Start()
        ' The first update is forced, so the counters are filled even inside a no-update window.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Counts valid RestoBar passages for one meal date, usage and host type at a single borne,
    ''' returning 0 when the query fails or returns no row. Passage_Borne_Self is a bit mask with
    ''' bit (Borne - 1) for each borne, and a passage is credited only to the lowest borne whose bit
    ''' is set, so a passage is never counted twice across bornes.
    ''' </summary>
    Private Function GetReserv(DateRepas As Date, _Usage As Usage, _Hote_Elecom As TypeHote, Optional Borne As Integer = 1) As Integer
        Dim sNotI1AndI2 As String = ""

        Dim sSql As String
        Dim ds As New DataSet()

        ' Builds one exclusion per lower borne. For Borne = 3 this adds "& 1 = 0" and "& 2 = 0"; a
        ' mask of 6 then counts for borne 2, not 3. For Borne = 1 nothing is added.
        For i As Integer = 1 To Borne
            If i <> Borne Then
                sNotI1AndI2 &= " AND (Passage_Borne_Self & " & CType(2 ^ (i - 1), String) & " = 0)"
            End If
        Next

        sSql = "SELECT COUNT (RSV_Passage.Passage_Id) AS NbPassage"
        sSql &= " FROM RSV_Passage "
        sSql &= "	INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= " WHERE RSV_Passage.Passage_Ok "
        sSql &= "	AND RSV_Passage.Appli_Id = " & CType(Appli.Appli_RestoBar, String)
        sSql &= "	AND RSV_Passage.Passage_Usage = " & CType(_Usage, String)
        sSql &= "  AND Hote_Elecom =  " & CType(_Hote_Elecom, String)
        sSql &= "	AND RSV_Passage.Passage_Reserv_Pour = " & Convert.ToDateBDD(DateRepas) & " "
        sSql &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        ' Requires this borne's own bit: for Borne = 3 the test is "Passage_Borne_Self & 4 = 4".
        sSql &= "  AND (Passage_Borne_Self & " & CType(2 ^ (Borne - 1), String) & " = " & CType(2 ^ (Borne - 1), String) & ")"
        sSql &= sNotI1AndI2
        ' Since Hote_Elecom is fixed by the filter, the grouping yields at most one row, which is
        ' why only the first row is read.
        sSql &= " GROUP BY Hote_Elecom"

        If Not Variables.BDD.ExecuteSelect(sSql, "Liste", ds) Then
            Return 0
        Else
            If ds.Tables(0).Rows.Count > 0 Then
                Return CType(ds.Tables(0).Rows(0)(0), Integer)
            Else
                Return 0
            End If
        End If
    End Function

#Region "Méthodes"

    ''' <summary>
    ''' Resets the layout for the current type: the grid is hidden here and only SelectListBorne
    ''' shows it again.
    ''' </summary>
    Private Sub InitAffichage()
        Me.grdBorne.Visible = False
        Me.flpCompteur.Visible = True

        Select Case Me._CompteurType
            Case TypeCompteur.Repas
                Me.BackColor = Color.LightYellow
                Me.pnlCj.Visible = True
                Me.lblTitreBas.Text = "Réservation pour ce repas :"
            Case TypeCompteur.Reservation
                Me.BackColor = Color.AliceBlue
                Me.pnlCj.Visible = False
                Me.lblTitreBas.Text = "Dispensés de réservation :"
            Case Else

        End Select
    End Sub

    Private Sub ModifGridBorne()
        With Me.grdBorne.Bands(0)
            .Columns("elv").Hidden = Not Me._AfficheEleves
            .Columns("com").Hidden = Not Me._AfficheCommensaux
            .Columns("stg").Hidden = Not Me._AfficheStagiaires
            ' The card column is shown only in Repas mode, since MajReserv never fills it.
            .Columns("cj").Hidden = Not (Me._AfficheCj AndAlso Me._CompteurType <> TypeCompteur.Reservation)

            .Columns("borne").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
            .Columns("elv").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
            .Columns("com").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
            .Columns("stg").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending

            .Columns("borne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Columns("borne").Width = 90

            .Columns("borne_lib").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .Columns("borne_lib").Width = 90

            ' The numeric borne key stays in the table for the update loops but only the label
            ' column is displayed.
            .Columns("borne").Hidden = True
        End With

        Me.grdBorne.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.grdBorne.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.grdBorne.HeaderAppearance.FontData.SizeInPoints = 16
        Me.grdBorne.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        Me.grdBorne.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        Me.grdBorne.HeaderAppearance.ForeColor = Color.Black

        Me.grdBorne.Appearance.FontData.SizeInPoints = 20
        Me.grdBorne.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
        Me.grdBorne.Appearance.BackColor = Me.BackColor

        Me.grdBorne.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        Me.grdBorne.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None

        With Me.grdBorne.Bands(0)
            .Override.CellAppearance.BackColor = Me.BackColor
            .Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
            .Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
            .Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        End With

        Me.grdBorne.BackColor = Me.BackColor

        ' The last row is always the Total row added by SelectListBorne, highlighted here.
        Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Appearance.BackColor = Color.Red
        Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Appearance.ForeColor = Color.White

        Dim nbCol As Integer
        ' Visible columns share the grid width equally. borne_lib is never hidden here, so the
        ' count is at least 1.
        For i As Integer = 0 To Me.grdBorne.Bands(0).Columns.Count - 1
            If Not Me.grdBorne.Bands(0).Columns(i).Hidden Then
                nbCol += 1
            End If
        Next

        Dim nbWidth As Integer = Me.grdBorne.Width
        ' Beyond three bornes a vertical scrollbar is shown and 15 pixels are kept for it.
        ' Example: width 600, five visible columns: (600 - 15) \ 5 = 117 per column.
        If Me._BorneSelf > 3 Then
            Me.grdBorne.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Vertical
            nbWidth -= 15
        End If

        nbWidth = nbWidth \ nbCol

        For i As Integer = 0 To Me.grdBorne.Bands(0).Columns.Count - 1
            If Not Me.grdBorne.Bands(0).Columns(i).Hidden Then
                Me.grdBorne.Bands(0).Columns(i).Width = nbWidth
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the grid's table: rows 1 to N with each borne's label, then a Total row. Every count
    ''' column defaults to 0 so sums start from zero.
    ''' </summary>
    Private Sub SelectListBorne()
        Dim _LibBorne As LibBorne

        Dim tblBorne As New DataTable("Borne")
        Dim drw As DataRow

        Me._BorneSelf = Variables.ListAppli(Appli.Appli_RestoBar).Appli_Nb_Bornes_Used

        ' The grid replaces the label panel only when several bornes exist and detail display is
        ' enabled; with a single borne the labels are always used.
        Me.grdBorne.Visible = Me._BorneSelf > 1 AndAlso Me.AfficheDetailBorne
        Me.flpCompteur.Visible = Not Me.grdBorne.Visible

        If Me.grdBorne.Visible Then
            ' In grid mode the main counter is redrawn at 130 points, keeping the family, style
            ' and unit.
            Me.lblCompteur.Font = New Font(Me.lblCompteur.Font.FontFamily, 130, Me.lblCompteur.Font.Style, Me.lblCompteur.Font.Unit)
        End If

        tblBorne.Columns.Add("borne", GetType(String))
        tblBorne.Columns("borne").Caption = "Borne"

        tblBorne.Columns.Add("borne_lib", GetType(String))
        tblBorne.Columns("borne_lib").Caption = "Borne"

        tblBorne.Columns.Add("elv", GetType(Integer))
        tblBorne.Columns("elv").Caption = "Elv."
        tblBorne.Columns("elv").DefaultValue = 0

        tblBorne.Columns.Add("com", GetType(Integer))
        tblBorne.Columns("com").Caption = "Com."
        tblBorne.Columns("com").DefaultValue = 0

        tblBorne.Columns.Add("stg", GetType(Integer))
        tblBorne.Columns("stg").Caption = "Stg."
        tblBorne.Columns("stg").DefaultValue = 0

        tblBorne.Columns.Add("cj", GetType(Integer))
        tblBorne.Columns("cj").Caption = "Cj."
        tblBorne.Columns("cj").DefaultValue = 0

        _LibBorne = New LibBorne()

        For i As Integer = 1 To Me._BorneSelf
            drw = tblBorne.NewRow()
            drw("borne") = i
            drw("borne_lib") = _LibBorne.GetLibBorne(Appli.Appli_RestoBar, i, LibBorne.TypeAffichage.Tcl)
            tblBorne.Rows.Add(drw)
        Next

        drw = tblBorne.NewRow()
        ' "Total" is not numeric, so the update loops skip this row when querying and use it only
        ' to accumulate sums.
        drw("borne") = "Total"
        tblBorne.Rows.Add(drw)

        Me.grdBorne.DataSource = tblBorne

        Me.ModifGridBorne()

    End Sub

    ''' <summary>
    ''' Updates the served-meal counters for the meal currently in progress; when no meal is running
    ''' every label is reset to "0000".
    ''' </summary>
    Private Sub MajRepas()
        Dim _Repas As Usage = Resto.GetRepas(Appli.Appli_RestoBar, Now)
        Dim iNbRepas As Integer

        If _Repas <> Usage.Usage_Aucun Then
            Me.lblTitreHaut.Text = Me.rmUsage.GetString(CType(_Repas, String))

            If Me._BorneSelf = 1 Then
                Me.lblElv.Text = Resto.GetTotalRepas(Now, Acte.Acte_UnRepasEleve, _Repas, TypeHote.Hote_Eleve).ToString.PadLeft(4, "0")
                Me.lblCom.Text = Resto.GetTotalRepas(Now, Acte.Acte_UnRepasEleve, _Repas, TypeHote.Hote_Commensal).ToString.PadLeft(4, "0")
                Me.lblStg.Text = Resto.GetTotalRepas(Now, Acte.Acte_UnRepasEleve, _Repas, TypeHote.Hote_Stagiaire).ToString.PadLeft(4, "0")
                Me.lblCJ.Text = CarteJetable.GetTotalRepas(Now, Acte.Acte_UnRepasEleve, _Repas).ToString.PadLeft(4, "0")

                ' The total is rebuilt from the padded label texts. Example: 12, 3, 0 and 1 give
                ' "0012", "0003", "0000", "0001" and a counter of "0016". PadLeft never truncates,
                ' so 12345 stays five digits.
                iNbRepas = Convert.ToInt(Me.lblElv.Text)
                iNbRepas += Convert.ToInt(Me.lblCom.Text)
                iNbRepas += Convert.ToInt(Me.lblStg.Text)
                iNbRepas += Convert.ToInt(Me.lblCJ.Text)

            Else
                ' The Total row is zeroed before the loop because its cells are incremented with
                ' +=; without this, totals would grow on every tick.
                Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("elv").Value = 0
                Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("com").Value = 0
                Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("stg").Value = 0
                Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("cj").Value = 0

                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdBorne.Rows
                    ' Only borne rows are queried; each borne's four counts are added both to the
                    ' main counter and to the Total row.
                    If IsNumeric(row.Cells("borne").Value) Then
                        row.Cells("elv").Value = Resto.GetTotalRepas(Now, Acte.Acte_UnRepasEleve, _Repas, TypeHote.Hote_Eleve, CType(row.Cells("borne").Value, Integer))
                        row.Cells("com").Value = Resto.GetTotalRepas(Now, Acte.Acte_UnRepasEleve, _Repas, TypeHote.Hote_Commensal, CType(row.Cells("borne").Value, Integer))
                        row.Cells("stg").Value = Resto.GetTotalRepas(Now, Acte.Acte_UnRepasEleve, _Repas, TypeHote.Hote_Stagiaire, CType(row.Cells("borne").Value, Integer))
                        row.Cells("cj").Value = CarteJetable.GetTotalRepas(Now, Acte.Acte_UnRepasEleve, _Repas, CType(row.Cells("borne").Value, Integer))

                        iNbRepas += row.Cells("elv").Value + row.Cells("com").Value + row.Cells("stg").Value + row.Cells("cj").Value

                        Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("elv").Value += row.Cells("elv").Value
                        Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("com").Value += row.Cells("com").Value
                        Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("stg").Value += row.Cells("stg").Value
                        Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("cj").Value += row.Cells("cj").Value
                    End If
                Next
            End If
            Me.lblCompteur.Text = iNbRepas.ToString.PadLeft(4, "0")
            ' In Repas mode the bottom counter shows the reservations made for this same meal.
            Me.lblCompteurBas.Text = Reserv.GetTotalReserv(Now, Appli.Appli_RestoBar, _Repas).ToString.PadLeft(4, "0")
        Else
            Me.lblTitreHaut.Text = "Pas de repas"
            Me.lblCompteur.Text = "0000"

            Me.lblElv.Text = "0000"
            Me.lblCom.Text = "0000"
            Me.lblStg.Text = "0000"
            Me.lblCJ.Text = "0000"

            Me.lblCompteurBas.Text = "0000"
        End If
    End Sub

    ''' <summary>
    ''' Updates reservation counts for the next meal found by the reservation configuration; the
    ''' card column is not used in this mode. Dispensed hosts are either added to the main counter
    ''' or shown separately according to configuration.
    ''' </summary>
    Private Sub MajReserv()
        Dim DateRepas As Date
        Dim iNbRepas As Integer = 0
        Dim sTitre As String = ""
        Dim _Repas As Usage

        ' _Repas and sTitre start empty and are read only after this call, for the title and the
        ' queries.
        DateRepas = Me._configReserv.GetNextRepas(Now, Appli.Appli_RestoBar, _Repas, False, sTitre)

        ' A default Date here means no upcoming meal, handled by the reset branch below.
        If DateRepas <> Nothing Then
            Me.lblTitreHaut.Text = "Réservations pour le " & rmUsage.GetString(CType(_Repas, String)) & sTitre & " du " & DateRepas.ToLongDateString
            ' With one borne, GetReserv with borne 1 has no exclusions and counts every passage
            ' carrying bit 1.
            If Me._BorneSelf = 1 Then
                Me.lblElv.Text = Me.GetReserv(DateRepas, _Repas, TypeHote.Hote_Eleve, 1).ToString("0000")
                Me.lblCom.Text = Me.GetReserv(DateRepas, _Repas, TypeHote.Hote_Commensal, 1).ToString("0000")
                Me.lblStg.Text = Me.GetReserv(DateRepas, _Repas, TypeHote.Hote_Stagiaire, 1).ToString("0000")

                iNbRepas = Convert.ToInt(Me.lblElv.Text)
                iNbRepas += Convert.ToInt(Me.lblCom.Text)
                iNbRepas += Convert.ToInt(Me.lblStg.Text)
            Else
                ' Zeroed first for the same reason as in MajRepas: the loop adds into these cells.
                Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("elv").Value = 0
                Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("com").Value = 0
                Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("stg").Value = 0

                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdBorne.Rows
                    If IsNumeric(row.Cells("borne").Value) Then
                        row.Cells("elv").Value = Me.GetReserv(DateRepas, _Repas, TypeHote.Hote_Eleve, CType(row.Cells("borne").Value, Integer))
                        row.Cells("com").Value = Me.GetReserv(DateRepas, _Repas, TypeHote.Hote_Commensal, CType(row.Cells("borne").Value, Integer))
                        row.Cells("stg").Value = Me.GetReserv(DateRepas, _Repas, TypeHote.Hote_Stagiaire, CType(row.Cells("borne").Value, Integer))
                        iNbRepas += row.Cells("elv").Value + row.Cells("com").Value + row.Cells("stg").Value

                        Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("elv").Value += row.Cells("elv").Value
                        Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("com").Value += row.Cells("com").Value
                        Me.grdBorne.Rows(Me.grdBorne.Rows.Count - 1).Cells("stg").Value += row.Cells("stg").Value
                    End If
                Next
            End If

            Dim iNbDispense As Integer = Reserv.GetNbDispense()

            ' bInclureDispense defaults to False, giving separate display of the dispensed count
            ' in the bottom label.
            If Variables.ConfigVision.Value("bInclureDispense", False) Then
                Me.lblCompteur.Text = (iNbRepas + iNbDispense).ToString.PadLeft(4, "0")
                Me.lblCompteurBas.Visible = False
                Me.lblTitreBas.Visible = False
            Else
                Me.lblCompteur.Text = iNbRepas.ToString.PadLeft(4, "0")
                Me.lblCompteurBas.Text = iNbDispense
                Me.lblCompteurBas.Visible = True
                Me.lblTitreBas.Visible = True
            End If

        Else
            Me.lblTitreHaut.Text = "Pas de réservation en cours"
            Me.lblCompteur.Text = "0000"

            Me.lblElv.Text = "0000"
            Me.lblCom.Text = "0000"
            Me.lblStg.Text = "0000"

            ' This loop has no IsNumeric check, so the Total row is zeroed too; the card column is
            ' left as is.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdBorne.Rows
                row.Cells("elv").Value = 0
                row.Cells("com").Value = 0
                row.Cells("stg").Value = 0
            Next

        End If
    End Sub

    ''' <summary>
    ''' Manuel = True forces the update; timer ticks pass False and are subject to RequestRefresh.
    ''' </summary>
    Private Sub RefreshData(Optional Manuel As Boolean = False)
        If Not Manuel AndAlso Not Me.RequestRefresh Then Return

        Select Case Me._CompteurType
            Case TypeCompteur.Repas
                Me.MajRepas()
            Case TypeCompteur.Reservation
                Me.MajReserv()
        End Select
    End Sub

    ''' <summary>
    ''' Returns False while the current time lies inside the configured no-update window, which
    ''' applies only when bInhibeMaj is True.
    ''' </summary>
    Private Function RequestRefresh() As Boolean
        Dim bInhibe As Boolean = False

        Try
            If Variables.ConfigVision.Value("bInhibeMaj", False) Then
                Dim dDebutMaJ As Date
                Dim dFinMaj As Date

                If Variables.ConfigVision.Value("sDebutMaj", "") <> "" Then
                    ' Times are read as "HH?MM": characters 0-1 give the hour and 3-4 the minutes,
                    ' so "09:30" becomes 09:30 today. An empty setting leaves the Date at its
                    ' default.
                    dDebutMaJ = New Date(Now.Year, Now.Month, Now.Day, Variables.ConfigVision.Value("sDebutMaj").Substring(0, 2), Variables.ConfigVision.Value("sDebutMaj").Substring(3, 2), 0)
                End If

                If Variables.ConfigVision.Value("sFinMaj", "") <> "" Then
                    dFinMaj = New Date(Now.Year, Now.Month, Now.Day, Variables.ConfigVision.Value("sFinMaj").Substring(0, 2), Variables.ConfigVision.Value("sFinMaj").Substring(3, 2), 0)
                End If

                ' A start later than the end means the window crosses midnight. Example: 22:00 to
                ' 06:00 blocks updates at 23:00 and at 05:00 but not at 12:00.
                If dDebutMaJ > dFinMaj Then
                    If Now > dDebutMaJ Then
                        bInhibe = True
                    ElseIf Now < dFinMaj Then
                        bInhibe = True
                    Else
                        bInhibe = False
                    End If
                Else
                    ' Same-day window with inclusive bounds: 12:00 to 14:00 blocks updates from
                    ' 12:00 through 14:00.
                    bInhibe = (Now >= dDebutMaJ And Now <= dFinMaj)
                End If

            End If
        Catch
        End Try

        Return Not bInhibe
    End Function

#End Region

End Class
