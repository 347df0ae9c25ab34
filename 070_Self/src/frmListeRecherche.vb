' Search dialog that lists hosts from TSF_Hote in a grid and lets the user pick one by typing a
' name prefix or card number, using the arrow keys, double-clicking or pressing Enter.
' ChargerListeConvive builds the SQL, adding the optional filter, and binds the result;
' MiseEnFormeGrid then styles the columns. txtRecherche_ValueChanged moves the grid selection to
' the first matching row as the user types. cmdOk_Click copies the selected row into the Hote_*
' fields and raises ValideRecherche, or accepts a typed card number; cmdAnnuler_Click resets those
' fields and raises AnnuleRecherche. The form is only ever hidden, so callers read the Hote_*
' properties after an event and reuse the same instance.
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Global.Variables
Imports System.Reflection

Imports VELRELIA.ControlsLook.TS_Grid.GridChangeMode
Imports VELRELIA.Global
Imports System.Resources

Public Class frmListeRecherche

#Region " VARIABLES "

    ''' <summary>
    ''' Drives both on-screen keyboards and cmdClavier's visibility at load; toggled by
    ''' cmdClavier_Click.
    ''' </summary>
    Private _ClavierVisuel As Boolean = False

    ''' <summary>
    ''' Holds 0 when nothing is chosen, -1 after a cancel, and the row's Hote_Id after OK; a
    ''' non-zero value also picks the row reactivated on the next Activated.
    ''' </summary>
    Private _Hote_Id As Integer = 0
    Private _Hote_Elenom As String = String.Empty
    Private _Hote_Elepre As String = String.Empty
    Private _Hote_Carte As Integer = 0
    Private _Num_Borne As Integer = 0
    Private _CarteOublie As Boolean

#End Region

#Region " PROPRIETEES "

    Public Property ClavierVisuel() As Boolean
        Get
            Return _ClavierVisuel
        End Get
        Set(ByVal Value As Boolean)
            _ClavierVisuel = Value
            ' The grid span is set to 2 on every assignment, whether the keyboard is being shown
            ' or hidden.
            tabLayout.SetColumnSpan(grdListeConvive, 2)

            ClavierAlpha.Visible = _ClavierVisuel
            ClavierNum.Visible = _ClavierVisuel
        End Set
    End Property

    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    Public ReadOnly Property Hote_Elenom() As String
        Get
            Return _Hote_Elenom
        End Get
    End Property

    Public ReadOnly Property Hote_Elepre() As String
        Get
            Return _Hote_Elepre
        End Get
    End Property

    Public ReadOnly Property Hote_Carte() As Integer
        Get
            Return _Hote_Carte
        End Get
    End Property

    Public Property Num_Borne() As Integer
        Get
            Return _Num_Borne
        End Get
        Set(ByVal Value As Integer)
            _Num_Borne = Value
        End Set
    End Property

    Public Property CarteOublie() As Boolean
        Get
            Return _CarteOublie
        End Get
        Set(ByVal Value As Boolean)
            _CarteOublie = Value
        End Set
    End Property

#End Region

#Region "Evènements"
    Public Event ValideRecherche(ByVal CJ As Boolean)
    Public Event AnnuleRecherche()
    Public Event AfficherClavierVisuel(ByVal Afficher As Boolean)
#End Region

#Region " FORM "

    Private Sub frmListe_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

        ' Text typed on the visual keyboard is kept across reactivation; otherwise the search box
        ' starts empty.
        If Not ClavierVisuel Then
            txtRecherche.Text = ""
        End If

        txtRecherche.Focus()

        If (Not IsNothing(_Hote_Id) And _Hote_Id <> 0) Then

            ' Reselects the previously chosen host by its hidden Hote_Id column; with no stored id
            ' the first row becomes active instead.
            grdListeConvive.FindAndActiveRow(_Hote_Id.ToString, "Hote_Id")

        Else

            If (grdListeConvive.Rows.Count > 0) Then
                grdListeConvive.ActiveRow = grdListeConvive.Rows(0)
            End If

        End If

    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnuler.Click

        ' Cancel leaves -1 sentinels in the id and card fields, distinct from the 0 that
        ' txtRecherche_ValueChanged writes when no row matches.
        _Hote_Id = -1
        _Hote_Elenom = ""
        _Hote_Elepre = ""
        _Hote_Carte = -1
        _Num_Borne = 0

        RaiseEvent AnnuleRecherche()

        Me.Hide()

    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click

        ' A row only counts when it is both active and selected; txtRecherche_ValueChanged clears
        ' the selection when nothing matches, which routes OK to the card-number branch.
        If grdListeConvive.ActiveRow IsNot Nothing AndAlso grdListeConvive.ActiveRow.Selected Then
            _Hote_Id = CInt(grdListeConvive.ActiveRow.Cells.Item("Hote_Id").Value)
            _Hote_Elenom = CStr(grdListeConvive.ActiveRow.Cells.Item("Hote_Elenom").Value)
            _Hote_Elepre = CStr(grdListeConvive.ActiveRow.Cells.Item("Hote_Elepre").Value)
            _Hote_Carte = CInt(grdListeConvive.ActiveRow.Cells.Item("Hote_Carte").Value)

            RaiseEvent ValideRecherche(CJ:=False)
        Else

            Dim _TextChaine As String = txtRecherche.Text
            Dim _TextLong As Long = 0

            ' A typed number is accepted as a card on its own only when it parses as a Long and is
            ' at least 65525; in that case ValideRecherche is raised with CJ True and the name
            ' fields keep their earlier values. Otherwise no event is raised, but the form still
            ' hides.
            If (Long.TryParse(_TextChaine, _TextLong) = True AndAlso CInt(txtRecherche.Text) >= 65525) Then
                _Hote_Carte = CInt(txtRecherche.Text)
                RaiseEvent ValideRecherche(CJ:=True)
            End If

        End If

        Me.Hide()

    End Sub

    Private Sub frmListeRecherche_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled and turned into a Cancel click, so the form is hidden and reused
        ' and AnnuleRecherche is always raised.
        e.Cancel = True
        Me.cmdAnnuler.PerformClick()
    End Sub

    Private Sub frmListeRecherche_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            ' Left arrow and browser-back act as a backspace in the focused control.
            Case Keys.Left, Keys.BrowserBack
                e.Handled = True
                SendKeys.Send("{BACKSPACE}")

            ' These keys, including the combined Keys value, all behave like the Cancel button.
            Case Keys.MediaPreviousTrack, Keys.RButton Or Keys.MButton Or Keys.ShiftKey
                Me.cmdAnnuler.PerformClick()

        End Select

    End Sub

    Private Sub frmListeRecherche_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Maps the characters of the unshifted number row of an AZERTY keyboard to the digits 1 to
        ' 0, so card numbers can be typed without Shift.
        Select Case e.KeyChar
            Case "&"c
                e.Handled = True
                SendKeys.Send("1")
            Case "é"c
                e.Handled = True
                SendKeys.Send("2")
            Case """"c
                e.Handled = True
                SendKeys.Send("3")
            Case "'"c
                e.Handled = True
                SendKeys.Send("4")
            Case "("c
                e.Handled = True
                SendKeys.Send("5")
            Case "-"c
                e.Handled = True
                SendKeys.Send("6")
            Case "è"c
                e.Handled = True
                SendKeys.Send("7")
            Case "_"c
                e.Handled = True
                SendKeys.Send("8")
            Case "ç"c
                e.Handled = True
                SendKeys.Send("9")
            Case "à"c
                e.Handled = True
                SendKeys.Send("0")
        End Select

    End Sub

#End Region

#Region " LISTE "

    Private Sub frmListe_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        filterRecherche.Appli = VELRELIA.Global.Appli.ST
        ' The filter definition file sits under FilterDir, named by a fixed number.
        filterRecherche.Fichier = VELRELIA.Global.Variables.FilterDir & "\" & CStr(23)


        'Remplissage de la grille
        ChargerListeConvive()

        ' The message label is laid over the grid's header band, one pixel taller than the header,
        ' so it hides the captions while a search finds nothing.
        lblMessage.Top = tabLayout.Top + 3
        lblMessage.Left = tabLayout.Left + 3
        lblMessage.Width = grdListeConvive.Width
        lblMessage.Height = (grdListeConvive.Rows.Band.Header.Height + 1)

        lblMessage.BringToFront()

        cmdClavier.Visible = _ClavierVisuel

    End Sub

    Private Sub filterRecherche_SelectChanged() Handles filterRecherche.SelectChanged
        ChargerListeConvive()
    End Sub

    Private Sub txtRecherche_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtRecherche.ValueChanged

        lblMessage.Visible = False
        txtRecherche.BackColor = Color.White

        ' Blank text skips the lookup and goes straight to clearing the selection and the stored
        ' id.
        If txtRecherche.Text.Trim <> "" Then

            Dim myTable As DataTable = CType(grdListeConvive.DataSource, DataTable)
            Dim Rows() As DataRow

            Dim longT As Long = 0
            ' Numeric input is matched exactly against the card column; any other text is a
            ' name-prefix LIKE with quotes doubled, so typing "DU" matches "DUPONT" and "DURAND".
            If Long.TryParse(txtRecherche.Text, longT) Then

                Rows = myTable.Select("Hote_Carte = " & txtRecherche.Text)

            Else
                Rows = myTable.Select("Hote_Elenom Like '" & txtRecherche.Text.Replace("'", "''") & "*'")

            End If

            If (Rows.Length > 0) Then

                ' The match's position is found in the table's row order, which is assumed to be
                ' the grid's row order so the index can address grdListeConvive.Rows.
                Dim rc As New ArrayList(myTable.Rows)

                Dim curKeyIndex As Integer = -1
                curKeyIndex = rc.IndexOf(Rows(0))

                ' Half the number of rows that fit on screen, using integer division: a 400-pixel
                ' grid with 40-pixel rows gives 400 \ 40 \ 2 = 5.
                Dim index As Integer = grdListeConvive.Height \ grdListeConvive.Rows(0).Height \ 2

                If (grdListeConvive.ActiveRow IsNot Nothing) Then

                    ' Before activating the match, a row half a screen beyond it, in the direction
                    ' of travel, is activated first. For example, with the active row at 3, a
                    ' match at 20 and an offset of 5, row 25 is activated, then row 20.
                    If (grdListeConvive.ActiveRow.Index < curKeyIndex AndAlso curKeyIndex + index < grdListeConvive.Rows.Count) Then

                        grdListeConvive.Rows(curKeyIndex + index).Activated = True

                    ElseIf (grdListeConvive.ActiveRow.Index > curKeyIndex AndAlso curKeyIndex - index > 0) Then

                        grdListeConvive.Rows(curKeyIndex - index).Activated = True

                    End If

                End If

                grdListeConvive.Rows(curKeyIndex).Activated = True
                grdListeConvive.Rows(curKeyIndex).Selected = True

                Exit Sub
            Else

                lblMessage.Visible = True
                txtRecherche.BackColor = Color.MistyRose

            End If

        End If

        ' Reached when the text is blank or nothing matches: no row stays selected and the id is
        ' cleared, so OK will not return a stale host.
        grdListeConvive.Selected.Rows.Clear()

        _Hote_Id = 0

    End Sub

    Private Sub txtRecherche_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRecherche.KeyDown

        Select Case e.KeyCode
            ' Up and Down move focus to the grid, so the arrows browse the list; Enter in the box
            ' behaves like OK.
            Case Keys.Down, Keys.Up
                grdListeConvive.Focus()

            Case Keys.Enter
                cmdOk.PerformClick()

        End Select

    End Sub

    Private Sub grdListeConvive_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grdListeConvive.DoubleClick
        cmdOk.PerformClick()
    End Sub

    Private Sub grdListeConvive_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListeConvive.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdOk.PerformClick()
        End If
    End Sub

#End Region


    Private Sub frmListeRecherche_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        RaiseEvent AfficherClavierVisuel(Me.Visible)
    End Sub


    Private Sub cmdClavier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClavier.Click
        ClavierVisuel = Not _ClavierVisuel
        RaiseEvent AfficherClavierVisuel(_ClavierVisuel)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database, both at load and whenever the filter selection changes.
    ''' </summary>
    Private Sub ChargerListeConvive()

        Dim ds As New DataSet
        Dim req As String

        Cursor.Current = Curseur(Curseurs.Attente)

        'Hote
        req = "  SELECT	" & _
        "Hote_Id,"
        req &= "			Hote_Elenom,"
        req &= "			Hote_Elepre,"
        req &= "			Division_Divcod,"
        req &= "			Regime_Lib,"
        req &= "			Hote_Carte"
        req &= " FROM		TSF_Hote "
        req &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        req &= " LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' Only hosts that are not deleted, whose division is not outgoing or who have no division,
        ' and who belong to an establishment listed by Autorisation.GetListEtab are shown.
        req &= " WHERE TSF_Hote.Hote_Supprime = False"
        req &= " AND (TSF_Division.Division_Sortante = False OR TSF_Division.Division_Sortante Is Null)"
        req &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "

        'Selon les filtres
        If filterRecherche.Checked Then
            ' The filter's WHERE fragment is appended as is after the fixed conditions, so it has
            ' to continue that clause.
            req &= filterRecherche.WhereValue
        End If

        req &= " ORDER		BY	Hote_Elenom, Hote_Elepre"


        ' On a query failure the error is shown and the grid keeps its previous data source.
        If Not BDD.ExecuteSelect(req, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else

            'Chargement de la grille
            grdListeConvive.BeginUpdate()

            grdListeConvive.DataSource = ds.Tables(0)
            ' Must run after binding, since it addresses the new band's columns by name.
            MiseEnFormeGrid()

            grdListeConvive.EndUpdate()

        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    Private Sub MiseEnFormeGrid()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdListeConvive.Bands(0)
        ' Header captions come from a resource table, keyed by this form's Name plus the column
        ' name.
        Dim rm As New ResourceManager("VELRELIA.Ressources.Libelle_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)

        grdListeConvive.Appearance.FontData.Name = "Verdana"
        grdListeConvive.Appearance.FontData.SizeInPoints = 16

        grdListeConvive.Bands(0).Override.HeaderAppearance.FontData.Name = "Verdana"
        grdListeConvive.Bands(0).Override.HeaderAppearance.FontData.SizeInPoints = 14

        band.Columns("Hote_Elenom").Header.Caption = rm.GetString(Name & ".hote_elenom")
        band.Columns("Hote_Elepre").Header.Caption = rm.GetString(Name & ".hote_elepre")
        band.Columns("Division_Divcod").Header.Caption = rm.GetString(Name & ".division_divcod")
        band.Columns("Regime_Lib").Header.Caption = rm.GetString(Name & ".regime_lib")
        band.Columns("Hote_Carte").Header.Caption = rm.GetString(Name & ".hote_carte")

        band.Columns("Hote_Elenom").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        band.Columns("Hote_Elepre").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        band.Columns("Division_Divcod").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        band.Columns("Regime_Lib").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        band.Columns("Hote_Carte").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending

        ' Hote_Id stays in the data for lookup and OK but is hidden from view.
        band.Columns("Hote_Id").Hidden = True
        band.Columns("Hote_Elenom").Width = 230
        band.Columns("Hote_Elepre").Width = 200
        band.Columns("Division_Divcod").Width = 190
        band.Columns("Regime_Lib").Width = 190
        band.Columns("Hote_Carte").Width = 100

        band.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        grdListeConvive.RowAlternateAppearance.BackColor = Color.LightCyan
        grdListeConvive.RowAppearance.BackColor = Color.Azure
        grdListeConvive.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControl
        ' Any click selects the whole row, which satisfies the Selected test in cmdOk_Click.
        grdListeConvive.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

    End Sub

    ''' <summary>
    ''' Lets the host code trigger OK or Cancel with the same side effects as the buttons.
    ''' </summary>
    Public Sub PerformOkClick()
        cmdOk.PerformClick()
    End Sub

    Public Sub PerformAnnulerClick()
        cmdAnnuler.PerformClick()
    End Sub

End Class
