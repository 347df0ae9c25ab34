''' <summary>
''' Lists cafeteria passages in a grid and lets the user pick one to resume. Init must run first,
''' because InitGrid binds the DataTable whose column keys every other method uses. RecupPassages
''' loads the journal rows for modMain.TagRepas and modMain.BorneCafet and feeds each one to
''' AddPassage. Choosing a row keeps it in _rowReprise and raises ReprisePassage and then
''' Close(False). A later AddPassage call with Reprise set rewrites that same row. cmdFermer hides
''' the control and raises Close(True), and DeletePassage removes a row by serial number.
''' </summary>
Public Class TS_ListePassage
    ''' <summary>
    ''' Row chosen by cmdReprendre, reused by AddPassage when Reprise is True so that the resumed
    ''' passage is updated in place rather than duplicated; no shown code clears it.
    ''' </summary>
    Private _rowReprise As Infragistics.Win.UltraWinGrid.UltraGridRow

    Public Event ReprisePassage(ByVal NumSerie As String, ByVal TotalConsomme As Int32)
    Public Event Close(ByVal Cancel As Boolean)

    ''' <summary>
    ''' Setting False hides the close button and widens the grid by 300. Each False assignment
    ''' widens it again, and setting True never shrinks it back.
    ''' </summary>
    Public Property CacherDetailVisible() As Boolean
        Get
            Return cmdFermer.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.cmdFermer.Visible = Value
            If Not Me.cmdFermer.Visible Then
                With Me.grdPassage
                    .Width = .Width + 300
                End With
            End If
        End Set
    End Property

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Hide()
        RaiseEvent Close(True)
    End Sub

    Private Sub grdPassage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPassage.DoubleClick
        ' Double-click goes through the button so that the same selection check applies.
        Me.cmdReprendre.PerformClick()
    End Sub

    Private Sub cmdReprendre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReprendre.Click
        ' Only the first selected row is used, even when several are selected.
        If Me.grdPassage.Selected.Rows.Count > 0 Then
            _rowReprise = Me.grdPassage.Selected.Rows(0)
            Me.Visible = False
            ' Reads the hidden NumSerie and TotalConsomme cells, then Close(False) follows, which
            ' tells handlers this is a resume and not the Close(True) sent by cmdFermer.
            RaiseEvent ReprisePassage(Me.grdPassage.Selected.Rows(0).Cells("NumSerie").Text, CInt(Me.grdPassage.Selected.Rows(0).Cells("TotalConsomme").Value))
            RaiseEvent Close(False)
        Else
            MessageBox.Show(rmMessage.GetString("MsgBox_SelectPassage"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub InitGrid()
        ' Column keys here must match the cell names used by AddPassage, DeletePassage,
        ' GetLastPassage and cmdReprendre.
        Dim oTable As New System.Data.DataTable
        Dim curBand As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdPassage.Bands(0)
        'Création des colonnes
        With oTable
            .Columns.Add("Heure_Passage", GetType(Date))
            .Columns.Add("Hote_EleNom", GetType(String))
            .Columns.Add("Hote_ElePre", GetType(String))
            .Columns.Add("Division_Divcod", GetType(String))
            .Columns.Add("NumSerie", GetType(String))
            .Columns.Add("NumTicket", GetType(Integer))
            .Columns.Add("Hote_EleCom", GetType(String))
            .Columns.Add("TotalConsomme", GetType(Integer))
        End With
        Me.grdPassage.DataSource = oTable
        'Libellés des colonnes
        Dim colE As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Me.grdPassage.Bands(0).Columns.GetEnumerator()
        While colE.MoveNext()
            With colE.Current
                ' Caption comes from the resource key "VisuPassage." plus the column key, for
                ' example "VisuPassage.NumTicket".
                .Header.Caption = rmLibelle.GetString("VisuPassage." & .Key)
            End With
        End While
        ' positionner comme il se doit le grid
        curBand.Columns("Heure_Passage").MaskInput = "hh:mm:ss"
        curBand.Columns("Heure_Passage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' Hidden columns still hold data: NumSerie identifies rows for DeletePassage and resume,
        ' and TotalConsomme is sent with ReprisePassage.
        curBand.Columns("NumSerie").Hidden = True
        curBand.Columns("Hote_EleCom").Hidden = True
        curBand.Columns("TotalConsomme").Hidden = True

        curBand.Columns("Heure_Passage").Width = 100
        curBand.Columns("Hote_EleNom").Width = 150
        curBand.Columns("Hote_ElePre").Width = 150
        curBand.Columns("Division_Divcod").Width = 100

        curBand.Columns("NumTicket").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        curBand.Override.RowAppearance.FontData.Name = "Verdana"
        curBand.Override.RowAppearance.FontData.SizeInPoints = 14
        curBand.Override.HeaderAppearance.FontData.Name = "Verdana"
        curBand.Override.HeaderAppearance.FontData.SizeInPoints = 14

        Me.grdPassage.Pyjama()
        Me.grdPassage.ColToSearch = "Hote_EleNom"
    End Sub

    Public Sub AddPassage(ByVal Hote_EleNom As String, ByVal Hote_ElePre As String, ByVal Division_Divcod As String, ByVal Heure_Passage As String, ByVal NumTicket As Integer, ByVal NumSerie As String, ByVal Hote_EleCom As String, ByVal Reprise As Boolean, ByVal TotalConsomme As Integer)
        Dim UltraRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' If Reprise is True but no row was picked yet, a new row is added instead.
        If Reprise AndAlso Not _rowReprise Is Nothing Then
            UltraRow = _rowReprise
        Else
            UltraRow = Me.grdPassage.Bands(0).AddNew()
        End If

        UltraRow.Cells("Hote_EleNom").Value = Hote_EleNom
        UltraRow.Cells("Hote_ElePre").Value = Hote_ElePre
        UltraRow.Cells("Division_Divcod").Value = Division_Divcod
        ' The string is stored in a Date column, so it must be convertible to a date.
        UltraRow.Cells("Heure_Passage").Value = Heure_Passage
        UltraRow.Cells("NumTicket").Value = NumTicket
        UltraRow.Cells("NumSerie").Value = NumSerie
        UltraRow.Cells("Hote_EleCom").Value = Hote_EleCom
        UltraRow.Cells("TotalConsomme").Value = TotalConsomme
        ' Commits the cell edits to the bound DataTable before sorting.
        Me.grdPassage.UpdateData()
        ' positionnement du tri sur le champs heure de passage
        Me.grdPassage.Bands(0).Columns("Heure_Passage").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        ' After the ascending sort on Heure_Passage, Rows(0) is the earliest passage, and it
        ' becomes the selection.
        Me.grdPassage.Rows(0).Selected = True
    End Sub

    Public Sub DeletePassage(ByVal numSerie As String)
        Dim idx As Integer
        Try
            ' Scans from the last row and deletes only the first match found. Delete(False) skips
            ' the confirmation prompt. Any exception is swallowed, so a missing serial or a
            ' failure leaves the grid unchanged without notice.
            For idx = Me.grdPassage.Rows.Count - 1 To 0 Step -1
                With Me.grdPassage.Rows(idx)
                    If .Cells("NumSerie").Text = numSerie Then
                        .Delete(False)
                        Me.grdPassage.UpdateData()
                        Exit For
                    End If
                End With
            Next
        Catch
        End Try
    End Sub

    Public Sub RecupPassages(ByVal _Usage As VELRELIA.Global.Usage)
        Dim ds As New DataSet
        ' Keeps cafeteria journal lines of the given usage that have a JournalResto row on this
        ' terminal with no service set, dated from TagRepas.Date at 00:00 up to the next day at
        ' 00:00, and whose host or card distributor belongs to an authorised establishment.
        ' COALESCE fills gaps: a line with no host shows 'Carte Jetable' with comment type
        ' Externe, and a missing ticket number becomes 1.
        Dim Req As String = "SELECT DISTINCT COALESCE(Hote_Elenom,'Carte Jetable') As Hote_Elenom, " _
                & " COALESCE(Hote_Elepre,'') As Hote_Elepre, " _
                & " COALESCE(Hote_Elecom," & CInt(VELRELIA.Global.TypeHote.Externe) & ") As Hote_Elecom," _
                & " COALESCE(JournalResto_Cft_Ticket, 1) As JournalResto_Cft_Ticket," _
                & " COALESCE(TSF_Division.Division_Divcod,'') As Division_Divcod, Journal_Date_Heure_Action, " _
                & " Journal_Num_Serie,  Journal_Mnt_Debit " _
                & " FROM TSC_Journal" _
                & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" _
                & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" _
                & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id" _
                & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" _
                & "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id" _
                & " WHERE Journal_Acte = " & CInt(VELRELIA.Global.Acte.Cafeteria) _
                & "	AND Journal_Usage = " & _Usage _
                & "	AND Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(CStr(modMain.TagRepas.Date)) _
                & "	AND Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(modMain.TagRepas.Date.AddDays(1).ToShortDateString()) _
                & "	AND JournalResto_Cft_Service Is Null" _
                & "	AND JournalResto_Borne = " & modMain.BorneCafet.Numero _
                & " AND (TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") " _
                & "      OR TSF_JetDistrib.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") " _
                & "     ) "
        ' On query failure the database error is shown and the grid is left as it was.
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(Req, "Hote", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim r As DataRow
        ' Rows are appended and existing ones are not cleared, so calling this twice duplicates
        ' entries. Journal_Mnt_Debit has no COALESCE in the query, so it goes through SiDbNull
        ' before becoming TotalConsomme.
        For Each r In ds.Tables(0).Rows
            Me.AddPassage(r("Hote_EleNom"), r("Hote_ElePre"), r("Division_Divcod"), r("Journal_Date_Heure_Action"), r("JournalResto_Cft_Ticket"), r("Journal_Num_Serie"), r("Hote_EleCom"), False, VELRELIA.Conversion.Convert.SiDbNull(r("Journal_Mnt_Debit"), VELRELIA.Conversion.Convert.RetourDbNull.Zero))
        Next
    End Sub

    Public Sub GetLastPassage(ByRef Hote_EleNom As String, ByRef Hote_ElePre As String, ByRef Heure_Passage As String)
        ' positionnement du tri sur le champs heure de passage
        Me.grdPassage.Bands(0).Columns("Heure_Passage").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        ' Needs at least one row; with the ascending sort, Rows(0) holds the earliest
        ' Heure_Passage. The time is formatted with ToLongTimeString, which follows the current
        ' culture.
        With Me.grdPassage.Rows(0)
            Hote_EleNom = .Cells("Hote_EleNom").Value
            Hote_ElePre = .Cells("Hote_ElePre").Value
            Heure_Passage = CType(.Cells("Heure_Passage").Value, DateTime).ToLongTimeString()
        End With
    End Sub

    Public Sub Init()
        InitGrid()
    End Sub

    Public Sub Show(ByVal ctrlSize As Size)
        ' Docks at the top-left corner with the given size and brings itself in front of sibling
        ' controls.
        Me.Location = New Point(0, 0)
        Me.Size = ctrlSize
        Me.BringToFront()
        Me.Visible = True
    End Sub
End Class
