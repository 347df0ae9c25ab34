' Shows a grid of messages attached to non-deleted hosts, filtered by establishment, an optional
' display date and a host filter, and lets the user delete or acknowledge the rows ticked in a
' checkbox column. Changing a filter through the handlers below only clears the grid through
' InitGrid, and the grid's Cleared event then shows the Apply button. The query runs only when
' Apply is clicked: that calls SelectListeMessage, which binds the result and has ModifGridMessage
' rebuild the columns, and then hides the button again. The count of ticked rows lives in
' grdHote.NbSelect, kept up by the cell-change handler and read by the delete and acknowledge
' handlers, which gather Message_Id values, run one SQL statement and reload the list.
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Ressources
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid

Public Class frmMessage
    Inherits FormTS
    ''' <summary>
    ''' Message texts for dialogs; every key is the form's Name followed by a suffix, such as the
    ''' form Name and ".MsgBoxSelectMessage".
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Column header and label texts, looked up as the form's Name, a dot and the column key.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Application whose host filter files are used; it starts as tousTS until the property is set.
    ''' </summary>
    Private _Appli As [Global].Appli = [Global].Appli.tousTS
    Public Property Appli() As [Global].Appli
        Get
            Return _Appli
        End Get
        Set(ByVal Value As [Global].Appli)
            _Appli = Value
            ' Reapplying the filter here keeps filterHote's application and filter file path in
            ' step with the new value.
            Me.InitFilter()
        End Set
    End Property

    ''' <summary>
    ''' Closing is driven by the base form's Ferme event.
    ''' </summary>
    Private Sub frmMessage_Ferme() Handles Me.Ferme
        Me.Close()
    End Sub

    ''' <summary>
    ''' These filter-change handlers empty the grid instead of rerunning the query, so no rows
    ''' matching the old filter stay on screen until Apply reloads the list.
    ''' </summary>
    Private Sub cboEtab_RowSelected( _
        ByVal sender As Object, _
        ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) _
        Handles cboEtab.RowSelected

        Call InitGrid()
    End Sub

    Private Sub dtDate_ValueChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles dtDate.ValueChanged

        Call InitGrid()
    End Sub

    Private Sub chkDateMessage_CheckedChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles chkDateMessage.CheckedChanged

        Call InitGrid()
        ' The date picker is usable only while the date filter is ticked, matching
        ' SelectListeMessage, which ignores dtDate when the box is clear.
        Me.dtDate.Enabled = Me.chkDateMessage.Checked
    End Sub

    Private Sub tsPeriode_ValueChanged()
        Call InitGrid()
    End Sub

    Private Sub filterHote_SelectChanged() _
        Handles filterHote.SelectChanged

        Call InitGrid()
    End Sub

    Private Sub cmdAppliquer_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles cmdAppliquer.Click

        Call SelectListeMessage()
        ' Stays hidden until the next filter change clears the grid and grdHote_Cleared shows it
        ' again.
        Me.cmdAppliquer.Visible = False
    End Sub

    Private Sub grdHote_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
        ' Commits the checkbox edit first so the cell text read below holds the new state, not the
        ' old one.
        Me.grdHote.UpdateData()
        Me.grdHote.Update()
        ' Only the select column moves the counter: ticking adds one and unticking removes one, so
        ' after ticking three rows and unticking one, NbSelect is 2.
        If e.Cell.Column.Key.ToLower() = "select" Then
            If CBool(e.Cell.Text) Then
                Me.grdHote.NbSelect += 1
            Else
                Me.grdHote.NbSelect -= 1
            End If
        End If
    End Sub

    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        Me.grdHote.UpdateData()
        Me.grdHote.Update()
    End Sub

    Private Sub grdHote_Cleared() Handles grdHote.Cleared
        Me.cmdAppliquer.Visible = True
    End Sub

    Private Sub BoutonsMessage_SupprimerClick() _
        Handles BoutonsMessage.SupprimerClick

        ' Nothing is asked or deleted when no row is ticked; the user gets a prompt to select one
        ' instead.
        If Me.grdHote.NbSelect > 0 Then
            Dim Msg As String
            ' With a single ticked row, the question names that host by appending the last and
            ' first name of the first ticked row found; with several, the [NBMESSAGE] placeholder
            ' in the text becomes the count, for example 4.
            If Me.grdHote.NbSelect = 1 Then
                Msg = Me.rmMessage.GetString(Me.Name & ".MsgBoxSuppr1Message")
                Dim row As UltraGridRow
                For Each row In Me.grdHote.Rows
                    If CBool(row.Cells("Select").Value) Then
                        Msg = Msg & row.Cells("Hote_Elenom").Text & " "
                        Msg = Msg & row.Cells("Hote_Elepre").Text & " ?"
                        Exit For
                    End If
                Next
            Else
                Msg = Me.rmMessage.GetString( _
                    Me.Name & ".MsgBoxSupprNMessage").Replace( _
                    "[NBMESSAGE]", _
                    Me.grdHote.NbSelect.ToString)
            End If

            If MessageBox.Show(Msg, Application.ProductName, _
                MessageBoxButtons.YesNo, _
                MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                ' Runs only after a Yes answer; No leaves the data and the ticks unchanged.
                Call DeleteMessage()
            End If
        Else
            MessageBox.Show( _
                Me.rmMessage.GetString(Me.Name & ".MsgBoxSelectMessage"), _
                Application.ProductName, _
                MessageBoxButtons.OK)
        End If
    End Sub
    ''' <summary>
    ''' Same confirmation flow as deletion but with the acknowledge texts; ChargeFeuille shows this
    ''' button only when the Audoir application is active.
    ''' </summary>
    Private Sub cmdAcquitte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAcquitte.Click
        If Me.grdHote.NbSelect > 0 Then
            Dim Msg As String
            If Me.grdHote.NbSelect = 1 Then
                Msg = Me.rmMessage.GetString(Me.Name & ".MsgBoxAcquitte1Message")
                Dim row As UltraGridRow
                For Each row In Me.grdHote.Rows
                    If CBool(row.Cells("Select").Value) Then
                        Msg = Msg & row.Cells("Hote_Elenom").Text & " "
                        Msg = Msg & row.Cells("Hote_Elepre").Text & " ?"
                        Exit For
                    End If
                Next
            Else
                Msg = Me.rmMessage.GetString( _
                    Me.Name & ".MsgBoxAcquitteNMessage").Replace( _
                    "[NBMESSAGE]", _
                    Me.grdHote.NbSelect.ToString)
            End If

            If MessageBox.Show(Msg, Application.ProductName, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                Call AcquitteMessage()
            End If
        Else
            MessageBox.Show( _
                Me.rmMessage.GetString(Me.Name & ".MsgBoxSelectMessage"), _
                Application.ProductName, _
                MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Marks every ticked message as acknowledged in one UPDATE and reloads the list on success so
    ''' the acknowledged image appears.
    ''' </summary>
    Private Sub AcquitteMessage()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patienter)
        Dim msglist As String = ""
        Dim row As UltraGridRow
        ' Joins the ids of ticked rows with commas, so ticking messages 12 and 15 gives "12, 15"
        ' for the IN clause.
        For Each row In Me.grdHote.Rows
            If CBool(row.Cells("Select").Value) Then
                If Not msglist = "" Then msglist &= ", "
                msglist &= row.Cells("Message_Id").Text
            End If
        Next

        Dim requete As String = "UPDATE TSF_Message SET " & _
                "Message_Acquitte = True "
        requete &= " WHERE Message_Id IN (" & msglist & ") "

        ' On failure the database error is shown and the grid keeps its rows and ticks; either way
        ' the normal cursor is restored afterwards.
        If Not BDD.ExecuteUpdate(requete) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Call SelectListeMessage()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Empties the grid and its column filters and disables deletion, so no action can target rows
    ''' from an earlier query.
    ''' </summary>
    Private Sub InitGrid()
        Me.grdHote.Clear()
        Me.BoutonsMessage.SuppressionEnabled = False
        Me.grdHote.Bands(0).ColumnFilters.ClearAllFilters()
    End Sub

    ''' <summary>
    ''' Builds and runs the message query from the current filter controls, then binds the result to
    ''' grdHote and enables delete and acknowledge only when at least one row came back.
    ''' </summary>
    Private Sub SelectListeMessage()
        Dim ds As New DataSet
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patienter)
        Dim strSQL As String = " SELECT TSF_Message.Message_Id, TSF_Message.Hote_Id, "
        strSQL &= "   TSF_Hote.Etab_Id, Hote_EleNom, Hote_ElePre, Hote_Carte, "
        strSQL &= "   TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        strSQL &= "   Message_Aff_Debut, Message_Aff_Fin, Message_Date_Lecture, Message_Acquitte AS Message_Acquitte_Bool, Message_Lib, "
        ' The display dates are also returned as eight-digit integers in year, month, day order,
        ' in the hidden columns DateDebutInt and DateFinInt.
        strSQL &= "   (To_Char(Message_Aff_Debut,'yyyymmdd'))::int4 As DateDebutInt, (To_Char(Message_Aff_Fin,'yyyymmdd'))::int4 As DateFinInt"
        strSQL &= " FROM TSF_Hote "
        strSQL &= "	INNER JOIN TSF_Message ON TSF_Hote.Hote_Id = TSF_Message.Hote_Id "
        strSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= " WHERE TSF_Hote.Hote_Supprime = False "
        'activer voir ou cacher les stagiaires CTS suivant le paramètre UseStagiaire
        If Not CType(ListParametre.Item("UseStagiaire").Parametre_Valeur, Boolean) Then
            strSQL &= " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
        End If

        'activer voir ou cacher les sortants si non renseigné Division_Sortante dans config.ini
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= " AND (TSF_Division.Division_Sortante = False "
            strSQL &= "	OR TSF_Hote.Division_Id IS Null) "
        End If

        ' A value of 0 means no single establishment is chosen; the query is then limited to the
        ' establishment list returned by Autorisation.GetListEtab.
        If Me.cboEtab.Value <> 0 Then
            strSQL &= "   AND TSF_Hote.Etab_Id = " & Me.cboEtab.Value
        Else
            strSQL &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If


        ' Keeps messages whose display window covers the chosen date: the start must fall before
        ' one day after dtDate and the end on or after dtDate, or be empty. A message that ended
        ' the day before dtDate is dropped, while one with no end that started earlier is kept.
        If Me.chkDateMessage.Checked Then
            strSQL &= "	AND Message_Aff_Debut < " & Convert.ToDateBDD(Me.dtDate.Value.AddDays(1).ToString)
            strSQL &= "	AND (Message_Aff_Fin >= " & Convert.ToDateBDD(Me.dtDate.Value.ToString)
            strSQL &= "		OR Message_Aff_Fin IS Null) "
        End If

        ' Without a custom host filter, deleted, hidden and blocked hosts are excluded and the
        ' UseStagiaire and bVisuDivisionSortante conditions are added again; with one, its
        ' WhereValue text is appended as is, so it must bring its own leading AND.
        If Not Me.filterHote.Checked Then
            strSQL &= " AND TSF_Hote.Hote_Supprime = False "
            strSQL &= " AND TSF_Hote.Hote_Cache = False "
            strSQL &= " AND TSF_Hote.Hote_Fiche_Bloque = False "

            'affichage ou non des stagiaires suivant valeur de dd_hote.Hote_Elecom
            'chercher les stagiaires 
            If Not CType(ListParametre.Item("UseStagiaire").Parametre_Valeur, Boolean) Then
                strSQL &= " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If

            'activer voir ou cacher les sortants si non renseigné Division_Sortante dans config.ini
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                strSQL &= " AND ((TSF_Hote.Division_Id IS NOT Null "
                strSQL &= "	AND TSF_Division.Division_Sortante = False) "
                strSQL &= "	OR TSF_Hote.Division_Id IS Null) "
            End If
        Else
            strSQL = strSQL & filterHote.WhereValue
        End If

        strSQL &= " ORDER BY Hote_Elenom, Hote_Elepre"

        'éxecution
        If Not BDD.ExecuteSelect(strSQL, "Message", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The grid is left as it was when the query fails.
            Exit Sub
        Else
            ' Painting is suspended while the data is bound and the columns rebuilt, and
            ' afterwards the buttons follow the row count.
            Me.grdHote.BeginUpdate()
            Me.grdHote.DataSource = ds
            Me.grdHote.DataBind()
            Call ModifGridMessage()
            Me.grdHote.EndUpdate()
            Me.BoutonsMessage.SuppressionEnabled = Me.grdHote.Rows.Count > 0
            Me.cmdAcquitte.Enabled = Me.grdHote.Rows.Count > 0
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
        End If

    End Sub
    ''' <summary>
    ''' Reshapes the freshly bound band: resource captions, read-only data columns, an editable
    ''' select checkbox column, hidden id and helper columns, and an image column that shows
    ''' acknowledgement.
    ''' </summary>
    Private Sub ModifGridMessage()
        With Me.grdHote.Bands(0)
            ' Removes the select and Message_Acquitte columns added on an earlier load so that
            ' adding them again below does not clash with existing keys.
            .Columns.ClearUnbound()

            Dim col As UltraGridColumn
            For Each col In .Columns
                col.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & col.Key)
                ' Every bound column is disabled, so the select checkbox is the only editable
                ' cell.
                col.CellActivation = Activation.Disabled
            Next

            .Columns.Add("select", "")
            .Columns("select").DataType = GetType(System.Boolean)
            .Columns("select").Header.VisiblePosition = 1
            .Columns("select").CellActivation = Activation.AllowEdit

            .Columns("Hote_Id").Hidden = True
            .Columns("Etab_Id").Hidden = True
            .Columns("Message_Id").Hidden = True
            .Columns("DateDebutInt").Hidden = True
            .Columns("DateFinInt").Hidden = True
            .Columns("Message_Acquitte_Bool").Hidden = True

            ' The read date, like the acknowledgement image column further down, is shown only
            ' when the Audoir application is active.
            .Columns("Message_Date_Lecture").Hidden = Not ListAppli([Global].Appli.Audoir).IsActivate
            ' date de début et de fin
            .Columns("Message_Aff_Debut").Style = ColumnStyle.Date
            .Columns("Message_Aff_Debut").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("Message_Aff_Fin").Style = ColumnStyle.Date
            .Columns("Message_Aff_Fin").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("Message_Date_Lecture").Style = ColumnStyle.DateTime
            .Columns("Message_Date_Lecture").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            .Columns("Select").MinWidth = 30
            .Columns("Select").MaxWidth = 30
            .Columns("Message_Aff_Debut").Width = 75
            .Columns("Message_Aff_Fin").Width = 75

            Me.grdHote.SetSelectColonne("Select")
            Me.grdHote.DataBind()

            .Override.SelectTypeRow = SelectType.Extended
            Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            Dim ligne As UltraGridRow
            ' colonne acquitte
            .Columns.Add("Message_Acquitte", _
                Me.rmLibelle.GetString(Me.Name & ".message_acquitte"))
            .Columns("Message_Acquitte").DataType = GetType(Byte())
            .Columns("Message_Acquitte").Editor = New Infragistics.Win.EmbeddableImageRenderer()
            .Columns("Message_Acquitte").Hidden = Not ListAppli([Global].Appli.Audoir).IsActivate
            For Each ligne In Me.grdHote.Rows
                If Not IsDBNull(ligne.Cells("Message_Acquitte_Bool").Value) AndAlso ligne.Cells("Message_Acquitte_Bool").Value Then
                    ligne.Cells("Message_Acquitte").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                    ligne.Cells("Message_Acquitte").Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                    Me.grdHote.InsertCellImage(ligne.Cells("Message_Acquitte"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
                Else
                    ligne.Cells("Message_Acquitte").Value = DBNull.Value
                End If
            Next
            .Columns("Message_Acquitte").Header.VisiblePosition = 9
            ' Commits the cell values written in the loop above.
            Me.grdHote.UpdateData()
        End With
    End Sub
    ''' <summary>
    ''' Deletes the ticked messages with one DELETE whose IN list is built the same way as in
    ''' AcquitteMessage, reloads the grid on success, and resets the cursor whatever the outcome.
    ''' </summary>
    Private Sub DeleteMessage()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patienter)
        Dim msglist As String = ""
        Dim row As UltraGridRow
        For Each row In Me.grdHote.Rows
            If CBool(row.Cells("Select").Value) Then
                If Not msglist = "" Then msglist &= ", "
                msglist &= row.Cells("Message_Id").Text
            End If
        Next

        Dim strSQL As String = "DELETE "
        strSQL &= "FROM TSF_Message "
        strSQL &= "WHERE Message_Id IN (" & msglist & ") "

        If Not BDD.ExecuteDelete(strSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Call SelectListeMessage()
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Called from the Appli setter and from ChargeFeuille, so the host filter follows the
    ''' application set on the form.
    ''' </summary>
    Private Sub InitFilter()
        Me.filterHote.Appli = _Appli
        ' The ELRETRA application reads its filters from a "\ELRETRA" folder under FilterDir, and every
        ' other application reads from FilterDir itself.
        Me.filterHote.Fichier = [Global].Variables.FilterDir & IIf(_Appli = [Global].Appli.ELRETRA, "\ELRETRA", "\") & [Global].Filtre.UserFilter
    End Sub

    ''' <summary>
    ''' Prepares the form while it is hidden: grants the buttons delete and modify rights, sets the
    ''' establishment combo to all, sets up the host filter and shows the acknowledge button only
    ''' when Audoir is active. No query runs here; the list is loaded by the Apply button.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        Me.BoutonsMessage.AccesBoutons(Droit.Supprimer Or Droit.Modifier)
        Me.cboEtab.InitTous()
        InitFilter()

        Me.cmdAcquitte.Visible = ListAppli([Global].Appli.Audoir).IsActivate
        Me.Visible = True
        Me.Focus()
    End Sub

End Class
