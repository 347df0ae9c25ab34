' Loads meal passages from an Access database into a grid for a chosen period, lets the user blank
' individual counts, and then hands the edited table to clsRecup for import into a database
' server. One clsRecup instance carries the path, the loaded table and the server settings; its
' JourChange and Progress events drive the grid selection and progress bar during import. Changing
' the path or the period empties the table and disables import, so Visualiser must run again
' first. Import only starts after VerifConfig connects to the server and its checks pass, and the
' controls stay locked until Import returns.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Passe
Imports Infragistics.Win.UltraWinEditors

Public Class frmMain

#Region " Properties privé "

    ''' <summary>
    ''' Declared WithEvents so that Recup_JourChange and Recup_Progress receive its events; a single
    ''' instance serves every load and import of the form.
    ''' </summary>
    Private WithEvents Recup As New clsRecup

#End Region

#Region " Surcharge  "


#End Region

#Region " Méthodes évènements "

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' End stops the process immediately, so none of the following Load code runs when the
        ' check fails.
        If Hyper.IsHyperOk = False Then
            Application.Exit()
            End
        End If

        txtCheminMdb.Text = Recup.CheminMdb
        grpInfo.Expanded = True
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        End
    End Sub

    Private Sub txtCheminMdb_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminMdb.EditorButtonClick
        Dim dlg As New OpenFileDialog
        dlg.InitialDirectory = txtCheminMdb.Text
        dlg.FileName = "LorbeVo.mdb"
        dlg.Filter = "Base LorbeVo|LorbeVo.mdb;AccesTS.mdb"
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Keeps only the chosen folder and always points to "LorbeVo.mdb" there, even when
            ' AccesTS.mdb was picked.
            txtCheminMdb.Text = IO.Path.GetDirectoryName(dlg.FileName) & "\" & "LorbeVo.mdb"
            ' Setting the text above already raised ValueChanged and cleared the grid; Recup only
            ' reads from the new path on the next GetPassages.
            Recup.CheminMdb = txtCheminMdb.Text
        End If
    End Sub

    Private Sub cmdVisualiser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisualiser.Click
        ' ModifGridPassages expects this table's column order: 0 date, 1 to 3 meal counts, 4 a
        ' spare column it fills with row indexes.
        grdPassage.DataSource = Recup.GetPassages(dtPeriode.DateDebut, dtPeriode.DateFin)
        ModifGridPassages()
        grpInfo.Expanded = False
    End Sub

    Private Sub dtPeriode_ValueChanged() Handles dtPeriode.ValueChanged
        InitGrid()
    End Sub

    Private Sub txtCheminMdb_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheminMdb.ValueChanged
        InitGrid()
    End Sub

    Private Sub cmdImporter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImporter.Click
        ' AndAlso means the confirmation appears only after VerifConfig has connected with the
        ' typed IP and port and every check has passed.
        If VerifConfig() AndAlso MessageBox.Show("Importer les données de LorbeVo V2 vers LorbeVo V3 ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            ModeControl(False)
            ' The bound table already holds the user's blanked cells, because ModifGridPassages
            ' wrote its changes back with UpdateData.
            Recup.DataTablePassage = grdPassage.DataSource
            Recup.AdresseIp = txtIpServerBDD.Text
            Recup.Port = txtPortServer.Text
            Recup.Import()

            ModeControl(True)
        End If
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Global.VELRELIA.Global.Variables.BDD.CancelCommand()
    End Sub

    ''' <summary>
    ''' Selects only the cell Recup is working on and shows both indexes in the label, e.g. Index 3
    ''' and ColIndex 2 give "3 2".
    ''' </summary>
    Private Sub Recup_JourChange(ByVal Index As Integer, ByVal ColIndex As Integer) Handles Recup.JourChange
        grdPassage.Selected.Rows.Clear()
        grdPassage.Selected.Cells.Clear()
        grdPassage.Selected.Cells.Add(grdPassage.Rows(Index).Cells(ColIndex))
        grdPassage.ProgressBar.LabelMessage = Index.ToString & " " & ColIndex.ToString
    End Sub

    Private Sub Recup_Progress(ByVal Value As Integer) Handles Recup.Progress
        grdPassage.ProgressBar.Position = Value
    End Sub

    Private Sub grdPassage_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdPassage.BeforeCellActivate
        ' ModeEdit is 0 only while ModeControl(False) is in effect; blocking activation and
        ' sorting then keeps row positions matching the indexes that JourChange sends.
        If grdPassage.ModeEdit = 0 Then e.Cancel = True
    End Sub

    Private Sub grdPassage_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles grdPassage.BeforeSortChange
        If grdPassage.ModeEdit = 0 Then e.Cancel = True
    End Sub

#End Region

#Region " Méthodes privées "

    Private Sub InitGrid()
        ' Rows are cleared but the table stays bound, so the columns remain; with nothing loaded
        ' yet only the button is disabled.
        If Not grdPassage.DataSource Is Nothing Then CType(grdPassage.DataSource, DataTable).Clear()
        cmdImporter.Enabled = False
    End Sub

    Private Sub ModifGridPassages()
        Dim Band As UltraGridBand = grdPassage.Bands(0)
        Dim r As UltraGridRow
        Dim i As Integer

        If Not grdPassage.DataSource Is Nothing Then
            grdPassage.ModeEdit = 2
            Band.Columns(0).CellActivation = Activation.NoEdit
            Band.Columns(1).Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns(2).Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns(3).Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns(0).Header.Caption = "Date"
            Band.Columns(1).Header.Caption = "Petit Déj."
            Band.Columns(2).Header.Caption = "Déj."
            Band.Columns(3).Header.Caption = "Dîner"
            Band.Columns(4).Hidden = True

            Band.Columns(1).CellAppearance.TextHAlign = HAlign.Right
            Band.Columns(2).CellAppearance.TextHAlign = HAlign.Right
            Band.Columns(3).CellAppearance.TextHAlign = HAlign.Right

            ' Each meal cell gets its own two-entry drop-down: its loaded value and an empty
            ' entry, so the user can only keep the value or blank it.
            Dim List As ValueList
            For Each r In grdPassage.Rows
                For i = 1 To 3
                    List = New ValueList
                    ' The entry is added before a zero is replaced, so a loaded 0 still offers "0"
                    ' besides the blank; a loaded 12 offers "12" or blank.
                    List.ValueListItems.Add(r.Cells(i).Value, CStr(r.Cells(i).Value))
                    List.ValueListItems.Add(DBNull.Value, "")
                    r.Cells(i).ValueList = List
                    ' Zero counts are stored as DBNull, so they appear empty in the grid and reach
                    ' Import as DBNull rather than 0.
                    If r.Cells(i).Value = 0 Then r.Cells(i).Value = DBNull.Value
                Next
                ' Column 4 is hidden above and keeps each row's original position.
                r.Cells(4).Value = r.Index
            Next
            ' Commits the cell changes above to the DataTable, which Import later receives.
            grdPassage.UpdateData()
            cmdImporter.Enabled = grdPassage.Rows.Count > 0
        End If
    End Sub

    ''' <summary>
    ''' True restores entry mode after an import; False locks configuration, period and meal columns
    ''' and shows the cancel area and progress bar.
    ''' </summary>
    Private Sub ModeControl(ByVal Saisie As Boolean)
        grpConfig.Enabled = Saisie
        grpInfo.Enabled = Saisie
        grpPeriode.Enabled = Saisie
        lytBouton.Visible = Saisie
        lytAnnuler.Visible = Not Saisie
        grdPassage.ProgressBar.Visible = Not Saisie
        If Saisie Then
            grdPassage.ModeEdit = 2
            grdPassage.Bands(0).Columns(1).CellActivation = Activation.AllowEdit
            grdPassage.Bands(0).Columns(2).CellActivation = Activation.AllowEdit
            grdPassage.Bands(0).Columns(3).CellActivation = Activation.AllowEdit
        Else
            grdPassage.ModeEdit = 0
            grdPassage.Bands(0).Columns(1).CellActivation = Activation.NoEdit
            grdPassage.Bands(0).Columns(2).CellActivation = Activation.NoEdit
            grdPassage.Bands(0).Columns(3).CellActivation = Activation.NoEdit
        End If
    End Sub

    Private Function VerifConfig() As Boolean
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)
        ' A failed connection returns False here without a message from this method.
        If Not GlobalInit.InitConnexionBDD(txtIpServerBDD.Text, txtPortServer.Text, True) Then
            Return False
        End If

        GlobalInit.InitGlobalData(Application.ProductName)
        Dim sMessage As String = ""

        ' Each check stops at the first error with its resource message; sMessage is filled by the
        ' checks but never displayed.
        If VELRELIA.Global.VerifConfig.VerifCompte(sMessage) = VELRELIA.Global.VerifConfig.Result.Erreur Then
            MessageBox.Show(rm.GetString("erreur_param1"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If VELRELIA.Global.VerifConfig.VerifLiaisonCompte(Appli.Self) = VELRELIA.Global.VerifConfig.Result.Erreur Then
            MessageBox.Show(rm.GetString("erreur_param1"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Tariffs are checked only for the Appli.Self entry.
        Dim l As New ValueList
        l.ValueListItems.Add(Appli.Self, "Self")
        If VELRELIA.Global.VerifConfig.VerifTarif(l, sMessage) = VELRELIA.Global.VerifConfig.Result.Erreur Then
            MessageBox.Show(rm.GetString("erreur_param3"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

#End Region

End Class
