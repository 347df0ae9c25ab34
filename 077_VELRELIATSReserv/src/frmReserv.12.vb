Imports VELRELIA.Global
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmReserv

#Region " Tris des éditions "

    ''' <summary>
    ''' Les clés de tri des éditions, sous les valeurs de Tri que proposent les listes des combos de tri.
    ''' </summary>
    Public Enum Tris
        Nom = VELRELIA.Global.Tri.ByName
        Division = VELRELIA.Global.Tri.ByDivRest
        Carte = VELRELIA.Global.Tri.ByNumDv
        DateAction = VELRELIA.Global.Tri.Chronologique
    End Enum

#End Region

#Region " Mode de saisie "

    ''' <summary>
    ''' En saisie, seul l'onglet sélectionné reste accessible ; sur la configuration, l'établissement
    ''' reste fixé et ses options s'ouvrent à la saisie.
    ''' </summary>
    Private Sub ModeControlReserv(ByVal Saisie As Boolean)
        For Each itab As UltraTab In tabReserv.Tabs
            itab.Enabled = itab.Selected OrElse Not Saisie
        Next
        If tabReserv.SelectedTab.Key = "Configuration" Then
            cboEtab.Enabled = Not Saisie
            grpRepas.Enabled = Saisie
            tabElvComStg.Enabled = Saisie
            chkConfig_Save_Tentative.Enabled = Saisie
            cmdSaisieRapide.Enabled = Not Saisie
        End If
        ModeSaisie = Saisie
    End Sub

#End Region

#Region " Configuration "

    Private Sub ChargeTabPageConfiguration()
        Autorisation.AccesTab(Droit.Reservation_Configuration, tabReserv.Tabs("Configuration"))
        BoutonsReserv.AccesBoutons(Droit.Reservation_Configuration)
        BoutonsReserv.ModeEdit = ControlsLook.ModeEdit.Consultation
        grdReserv.ModeEdit = ControlsLook.ModeEdit.Consultation

        If cboEtab.Rows.Count = 0 Then cboEtab.Init()
        If cboEtab.Value IsNot Nothing Then InitChkConfig()
        SelectReserv()
    End Sub

    ''' <summary>
    ''' Une ligne de la grille regroupe les réservations types (RSV_Reserv, une par jour) qui ne
    ''' diffèrent que par leur jour : Jour_0 (dimanche) à Jour_6 (samedi) sont cochés pour ces jours.
    ''' </summary>
    Private Sub SelectReserv()
        Dim sSql As String = "SELECT string_agg(Reserv_Id::text, ',') AS Reserv_Ids, Reserv_Lib, Reserv_Borne_Reserv, Reserv_Elecom, "
        For j As Integer = 0 To 6
            sSql &= "bool_or(Reserv_Jour_Reserv = " & j & ") AS Jour_" & j & ", "
        Next
        sSql &= " to_char(Reserv_Debut, 'HH24:MI') AS Reserv_Debut, to_char(Reserv_Fin, 'HH24:MI') AS Reserv_Fin, "
        sSql &= " Reserv_Pour, Appli_Id, Reserv_Usage, Reserv_Borne_Self "
        sSql &= "FROM RSV_Reserv "
        sSql &= "GROUP BY Reserv_Lib, Reserv_Borne_Reserv, Reserv_Elecom, Reserv_Debut, Reserv_Fin, Reserv_Pour, Appli_Id, Reserv_Usage, Reserv_Borne_Self "
        sSql &= "ORDER BY Reserv_Borne_Reserv, Reserv_Debut "
        Dim ds As New DataSet
        If Not BDD.ExecuteSelectParam(sSql, "Reserv", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        grdReserv.BeginUpdate()
        grdReserv.RempliGrid(ds, True, False, False, False)
        Dim Band As UltraGridBand = grdReserv.Bands(0)
        Band.Columns("Reserv_Ids").Hidden = True
        Band.Columns("Reserv_Borne_Self").Hidden = True
        Band.Columns("Reserv_Elecom").ValueList = Liste.ListeTypeHote()
        Band.Columns("Appli_Id").ValueList = Variables.ListAppliReservation
        Dim ListPour As New ValueList
        For j As Integer = 0 To 7
            ListPour.ValueListItems.Add(j, "J + " & j)
        Next
        Band.Columns("Reserv_Pour").ValueList = ListPour

        ' Une colonne par borne, jusqu'au plus grand nombre de bornes des applications de réservation.
        Band.Columns.ClearUnbound()
        Dim NbBorneMax As Integer = GetNbBorneMax(Variables.ListAppliReservation)
        For NbBorne As Integer = 1 To NbBorneMax
            Band.Columns.Add("Bornes" & NbBorne, "B" & NbBorne)
            Band.Columns("Bornes" & NbBorne).DataType = GetType(String)
            Band.Columns("Bornes" & NbBorne).Width = 30
        Next

        For Each Row As UltraGridRow In grdReserv.Rows
            Dim Appli_Id As Integer = CInt(Conversion.Convert.SiDbNull(Row.Cells("Appli_Id").Value, Conversion.Convert.RetourDbNull.Zero))
            Row.Cells("Reserv_Usage").ValueList = Liste.ListeUsage(CType(Appli_Id, Appli))
            AfficheBornes(Appli_Id, Row)
            FormatRow(Row, False)
        Next
        grdReserv.EndUpdate()
    End Sub

    ''' <summary>
    ''' Les colonnes Bornes reçoivent une case à cocher pour chaque borne de l'application, une cellule
    ''' vide au-delà ; les cases se cochent selon Reserv_Borne_Self, toutes quand il est vide.
    ''' </summary>
    Private Sub AfficheBornes(ByVal Appli_Id As Integer, ByVal row As UltraGridRow)
        Dim NbBorne As Integer = 0
        If Appli_Id <> 0 Then NbBorne = ListAppli.Item(Appli_Id).Appli_Nb_Bornes_Used
        Dim nb As Integer = 0
        For c As Integer = grdReserv.Bands(0).Columns.BoundColumnsCount To grdReserv.Bands(0).Columns.Count - 1
            If grdReserv.Bands(0).Columns(c).Key.StartsWith("Bornes") Then
                nb += 1
                Dim EditOwnerSetting As New UltraWinEditors.DefaultEditorOwnerSettings
                If nb > NbBorne Then
                    EditOwnerSetting.DataType = GetType(System.String)
                    row.Cells.Item(c).Editor = New EditorWithText(New UltraWinEditors.DefaultEditorOwner(EditOwnerSetting))
                    row.Cells.Item(c).Value = ""
                    row.Cells.Item(c).ToolTipText = ""
                Else
                    EditOwnerSetting.DataType = GetType(System.Boolean)
                    Dim CheckPass As New CheckEditor(New UltraWinEditors.DefaultEditorOwner(EditOwnerSetting))
                    CheckPass.CheckAlign = ContentAlignment.MiddleCenter
                    If IsDBNull(row.Cells("Reserv_Borne_Self").Value) OrElse row.Cells("Reserv_Borne_Self").Value Is Nothing Then
                        row.Cells.Item(c).Value = True
                    Else
                        row.Cells.Item(c).Value = IsBitTrue(CInt(row.Cells("Reserv_Borne_Self").Value), nb)
                    End If
                    row.Cells.Item(c).Editor = CheckPass
                    row.Cells.Item(c).ToolTipText = ListLibBorne.GetLibBorne(Appli_Id, nb)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' La borne i cochée sur la ligne donne le bit i (1 pour la borne 1, 4 pour la borne 3) ; IsBitTrue
    ''' les relit.
    ''' </summary>
    Private Function GetBornes(ByVal row As UltraGridRow, ByVal Appli_Id As Object) As Integer
        Dim iBornes As Integer = 0
        Dim nbBornes As Integer = 0
        If CInt(Conversion.Convert.SiDbNull(Appli_Id, Conversion.Convert.RetourDbNull.Zero)) <> 0 Then nbBornes = ListAppli.Item(CInt(Appli_Id)).Appli_Nb_Bornes_Used
        For i As Integer = 1 To nbBornes
            If row.Band.Columns.Exists("Bornes" & i.ToString) AndAlso CStr(row.Cells("Bornes" & i.ToString).Value) = "True" Then iBornes += CInt(2 ^ (i - 1))
        Next
        Return iBornes
    End Function

    Private Sub InsertReserv()
        EnregistreReserv()
    End Sub

    Private Sub UpdateReserv()
        EnregistreReserv()
    End Sub

    ''' <summary>
    ''' Chaque ligne nouvelle ou modifiée remplace ses réservations types : les anciennes (Reserv_Ids)
    ''' sont supprimées, puis InsertRowReserv en écrit une par jour coché, dans une même transaction.
    ''' </summary>
    Private Sub EnregistreReserv()
        grdReserv.UpdateData()
        If Not BDD.Open() OrElse Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        For Each Row As UltraGridRow In grdReserv.Rows
            Dim Ids As String = CStr(Conversion.Convert.SiDbNull(Row.Cells("Reserv_Ids").Value, Conversion.Convert.RetourDbNull.ChaineVide))
            If Ids <> "" AndAlso Not Row.DataChanged Then Continue For
            If Ids <> "" AndAlso Not BDD.ExecuteCommandParam("DELETE FROM RSV_Reserv WHERE Reserv_Id::text = ANY (string_to_array(@p0, ','))", Ids) Then GoTo Erreur
            For j As Integer = 0 To 6
                If CBool(Conversion.Convert.SiDbNull(Row.Cells("Jour_" & j).Value, Conversion.Convert.RetourDbNull.Faux)) AndAlso Not InsertRowReserv(Row, j) Then
                    BDD.RollbackTransaction(False)
                    BDD.Close()
                    Exit Sub
                End If
            Next
        Next
        If Not BDD.CommitTransaction(False) OrElse Not BDD.Close() Then GoTo Erreur
        SelectReserv()
        Exit Sub
Erreur:
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        BDD.RollbackTransaction(False)
        BDD.Close()
    End Sub

    Private Sub DeleteReserv()
        Dim Ids As New List(Of String)
        For Each Row As UltraGridRow In grdReserv.Selected.Rows
            If Not IsDBNull(Row.Cells("Reserv_Ids").Value) Then Ids.Add(CStr(Row.Cells("Reserv_Ids").Value))
        Next
        If Ids.Count > 0 AndAlso Not BDD.ExecuteCommandParam("DELETE FROM RSV_Reserv WHERE Reserv_Id::text = ANY (string_to_array(@p0, ','))", String.Join(",", Ids)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        GlobalInit.InitEtab(True)
        SelectReserv()
    End Sub

#End Region

End Class
