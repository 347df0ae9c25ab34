''' <summary>
''' Dialog for choosing a guest from a grid, along with an application and a terminal number, and
''' handing the choice back through read-only properties. Load fills the guest grid, limited to the
''' user's allowed establishments, and the application combo. Each application change refills the
''' terminal combo from AppliUsed. Typing in the search box activates the first guest whose card
''' number or surname prefix matches. OK, a grid double-click and PerformOkClick all run the same OK
''' handler, which copies the active row and combo values into the private fields and sets
''' DialogResult before closing.
''' </summary>
Public Class frmAjouter

    ''' <summary>
    ''' These fields keep their defaults (0 or empty) until OK copies a selected row into them, so
    ''' callers reading the properties after Cancel get those defaults or earlier values.
    ''' </summary>
    Private _Etab_Id As Integer = 0
    Private _Hote_Id As Integer = 0
    Private _Hote_Elenom As String = String.Empty
    Private _Hote_Elepre As String = String.Empty
    Private _Hote_Carte As Integer = 0
    Private _Num_Borne As Integer = 0
    Private _Appli As VELRELIA.[Global].Appli

#Region "Initialisation des propriétés"

    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
    End Property

    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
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

    Public ReadOnly Property Num_Borne() As Integer
        Get
            Return _Num_Borne
        End Get
    End Property

    Public ReadOnly Property Appli() As VELRELIA.[Global].Appli
        Get
            Return _Appli
        End Get
    End Property


#End Region

    ''' <summary>
    ''' The message label is laid over the grid's header band so that the "not found" notice covers
    ''' the column titles instead of shifting the layout.
    ''' </summary>
    Private Sub frmListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblMessage.Top = grdListeConvive.Top
        lblMessage.Left = grdListeConvive.Left
        lblMessage.Width = grdListeConvive.Width
        lblMessage.Height = grdListeConvive.Rows.Band.Header.Height
        txtRecherche.Text = ""
        txtRecherche.Focus()

        ' Chargement de la liste

        ChargerListeConvive()
        ' The terminal combo is filled through cboAppli_ValueChanged, not here.
        ChargerListeApplication()
    End Sub

    ''' <summary>
    ''' Values are copied only when the active row is also selected; otherwise the fields keep
    ''' whatever they held before, and the reservation test below uses that earlier _Appli.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Dans le cas de la sélection d'un convive
        If grdListeConvive.ActiveRow IsNot Nothing AndAlso grdListeConvive.ActiveRow.Selected Then
            _Etab_Id = grdListeConvive.ActiveRow.Cells("Etab_Id").Value
            _Hote_Id = grdListeConvive.ActiveRow.Cells("Hote_Id").Value
            _Hote_Elenom = grdListeConvive.ActiveRow.Cells("Hote_Elenom").Value
            _Hote_Elepre = grdListeConvive.ActiveRow.Cells("Hote_Elepre").Value
            _Hote_Carte = grdListeConvive.ActiveRow.Cells("Hote_Carte").Value
            ' The combo value is the application's numeric code, converted to Integer and then
            ' cast to the enum.
            _Appli = CType(CInt(cboAppli.Value), VELRELIA.[Global].Appli)
            _Num_Borne = CInt(cboBorne.Value)
        End If
        ' Si assiette manuelle et pas de réservation en cours
        If _Appli = VELRELIA.[Global].Appli.Reservation And UsageReserv = VELRELIA.[Global].Usage.Aucun Then
            MessageBox.Show("Opération impossible pour le moment car il n'y a pas de réservation en cours.")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

        ' DialogResult is set before Close, so a modal caller receives OK or Cancel.
        Me.Close()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any change in the search text first clears the red "not found" state; empty or unmatched
    ''' text falls through to clear the grid selection and reset _Hote_Id.
    ''' </summary>
    Private Sub txtRecherche_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRecherche.ValueChanged
        Dim dt As DataTable
        Dim listeligne() As DataRow

        lblMessage.Visible = False
        txtRecherche.BackColor = Color.White

        If txtRecherche.Text.Trim <> "" Then
            dt = CType(grdListeConvive.DataSource, DataTable)

            ' Numeric text matches a card exactly, e.g. "123" gives "Hote_Carte = 123"; other text
            ' is a surname prefix, e.g. "O'B" gives "Hote_Elenom Like 'O''B*'", with the quote
            ' doubled for the DataTable expression.
            If IsNumeric(txtRecherche.Text) Then
                listeligne = dt.Select("Hote_Carte = " & txtRecherche.Text)
            Else
                listeligne = dt.Select("Hote_Elenom Like '" & Replace(txtRecherche.Text, "'", "''") & "*'")
            End If

            If listeligne.Length > 0 Then
                Dim lstRow As ArrayList
                Dim index As Integer
                ' The first match's position in dt.Rows is used as the grid row index, which
                ' relies on the grid rows being in the same order as the table rows.
                lstRow = New ArrayList(dt.Rows)
                index = -1
                index = lstRow.IndexOf(listeligne(0))
                grdListeConvive.Rows(index).Activated = True
                grdListeConvive.Rows(index).Selected = True
                Exit Sub
            End If

            lblMessage.Visible = True
            txtRecherche.BackColor = Color.MistyRose
        End If

        grdListeConvive.Selected.Rows.Clear()
        _Hote_Id = 0
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus into the grid so the user can browse from the search box.
    ''' </summary>
    Private Sub txtRecherche_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRecherche.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            grdListeConvive.Focus()
        End If
    End Sub

    Private Sub cboAppli_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAppli.ValueChanged
        ' Terminals are reloaded only when an application row is actually selected, because
        ' ChargerListeBorne reads cboAppli.Value.
        If Not cboAppli.SelectedRow Is Nothing Then
            Me.ChargerListeBorne()
        End If
    End Sub

    Private Sub grdListeConvive_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListeConvive.DoubleClick
        cmdOk.PerformClick()
    End Sub

    ''' <summary>
    ''' Joins the AppliUsed keys into a comma list (keys 1 and 3 give "1,3") for ListeAppli, then
    ''' preselects the first application.
    ''' </summary>
    Private Sub ChargerListeApplication()
        ' Chargement de la liste
        Dim appli As Integer
        Dim listeappli As String = ""
        For Each appli In AppliUsed.Keys
            If listeappli <> "" Then
                listeappli &= ","
            End If
            listeappli &= appli
        Next

        VELRELIA.[Global].Controls.RempliCombo(VELRELIA.[Global].Liste.ListeAppli(listeappli), cboAppli)
        If cboAppli.Rows.Count > 0 Then cboAppli.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' AppliUsed maps each application to an ArrayList of terminal numbers; each number becomes an
    ''' Item whose code and label are both its string form, which the OK handler later converts back
    ''' with CInt.
    ''' </summary>
    Private Sub ChargerListeBorne()
        ' Chargement de la liste
        Dim index As Integer
        Dim listeborne As ArrayList
        Dim item As VELRELIA.[Global].Item
        Dim listebornecombo As ArrayList

        listeborne = AppliUsed(CType(CInt(cboAppli.Value), VELRELIA.[Global].Appli))
        listebornecombo = New ArrayList
        For index = 0 To listeborne.Count - 1
            item = New VELRELIA.[Global].Item
            item.Code = CStr(listeborne.Item(index))
            item.Libelle = CStr(listeborne.Item(index))
            listebornecombo.Add(item)
        Next

        VELRELIA.[Global].Controls.RempliCombo(listebornecombo, cboBorne)
        If cboBorne.Rows.Count > 0 Then cboBorne.Rows.Item(0).Selected = True
    End Sub


    ''' <summary>
    ''' Keeps guests who are not deleted, have a non-zero, non-null card and belong to a division
    ''' that is not outgoing. Guests with Hote_Elecom = 1 meeting the same deletion and card tests
    ''' are kept whatever their division. Both groups are then limited to the authorized
    ''' establishments and sorted by surname and first name.
    ''' </summary>
    Private Sub ChargerListeConvive()
        Dim Ds As New DataSet
        Dim Requete As String

        ' The wait cursor stays on during the query and grid layout and is reset at the end.
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        'Préparation de la requete
        Requete = " SELECT TSF_Hote.Hote_Id," & _
                         " TSF_Hote.Hote_Elenom," & _
                         " TSF_Hote.Hote_Elepre," & _
                         " TSF_Division.Division_Divcod," & _
                         " TSF_Hote.Hote_Carte," & _
                         " TSF_Hote.Etab_Id" & _
                  " FROM TSF_Hote" & _
                  " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & _
                  " WHERE (TSF_Hote.Hote_Supprime = False" & _
                  " AND TSF_Hote.Hote_Carte <> 0" & _
                  " AND TSF_Hote.Hote_Carte IS NOT Null" & _
                  " AND TSF_Division.Division_Sortante = False" & _
                  " OR TSF_Hote.Hote_Id IN" & _
                  " (SELECT TSF_Hote.Hote_Id FROM TSF_Hote WHERE TSF_Hote.Hote_Elecom = 1 AND TSF_Hote.Hote_Supprime = False AND TSF_Hote.Hote_Carte <> 0 AND TSF_Hote.Hote_Carte IS NOT Null))"
        Requete &= " AND TSF_Hote.Etab_Id IN (" & VELRELIA.[Global].Autorisation.GetListEtab & ") "
        Requete &= " ORDER BY TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre "

        grdListeConvive.RempliGrid(Requete, True, False, False, False)
        Me.MiseEnFormeGrid()

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Column captions come from the Libelle_Centrale resources, under keys made of the form's Name
    ''' plus the column suffix.
    ''' </summary>
    Private Sub MiseEnFormeGrid()
        With grdListeConvive.Bands(0)
            Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_Centrale", GetType(VELRELIA.Ressources.Ressources).Assembly)
            .Columns("Hote_Elenom").Header.Caption = rm.GetString(Name & ".hote_elenom")
            .Columns("Hote_Elepre").Header.Caption = rm.GetString(Name & ".hote_elepre")
            .Columns("Division_Divcod").Header.Caption = rm.GetString(Name & ".Division_Divcod")
            .Columns("Hote_Carte").Header.Caption = rm.GetString(Name & ".hote_carte")

            .Columns("Hote_Elenom").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
            .Columns("Hote_Elepre").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
            .Columns("Division_Divcod").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
            .Columns("Hote_Carte").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending

            ' Hote_Id and Etab_Id are hidden but stay in the rows because the OK handler reads
            ' them.
            .Columns("Hote_Id").Hidden = True
            .Columns("Etab_Id").Hidden = True
            .Columns("Hote_Elenom").Width = 300
            .Columns("Hote_Elepre").Width = 280
            .Columns("Division_Divcod").Width = 220
            .Columns("Hote_Carte").Width = 150
            .Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        End With

        grdListeConvive.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControl
        ' RowSelect makes a click select the whole row, which the OK handler needs because it
        ' checks ActiveRow.Selected.
        grdListeConvive.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
    End Sub

    ''' <summary>
    ''' These let other code close the dialog through the same logic as the buttons.
    ''' </summary>
    Public Sub PerformOkClick()
        cmdOk.PerformClick()
    End Sub

    Public Sub PerformAnnulerClick()
        cmdAnnuler.PerformClick()
    End Sub

End Class
