' Imports passages read from a portable reader or a data file into the database, for one of three
' applications chosen in cboAppli (Self, Reserv or Acces). The file and option handlers reload
' data, clear the host and recap grids and reset the screen through ModeLecteurPortable, and the
' reader's completion and error events are moved onto the UI thread before they touch controls.
' Importer wraps the whole run in one transaction and dispatches on cboAppli to ImportSelf,
' ImportReserv or ImportAcces. Each of these walks the rows in grdHote's DataTable and then
' reports its counters through AfficheRapport. AfficheBornes and GetBornes share the first row of
' grdBornes: the first lays out checkboxes for the bornes in use, and the second folds the ticked
' ones into a bit mask.
Imports VELRELIA.[Global]

Partial Public Class frmLecteurPortable
    Inherits VELRELIA.Forms.PopupTS


#Region " AUTRES "

#Region " RECUP FIC IMPORT "
    Private Sub txtFichier_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtFichier.EditorButtonClick
        ' The "refresh" button reloads the path already in the box; any other editor button opens
        ' a file picker instead.
        If e.Button.Key = "refresh" Then
            LoadFile(txtFichier.Text)
        Else
            Dim OpenFileDialog As New OpenFileDialog
            OpenFileDialog.Filter = "Fichiers data (*.xml)|*.xml|Fichier texte avec NumCarte (*.csv;*.txt)|*.csv;*.txt|Fichier Zebex (*.uld)|*.uld"
            ' The .pda filter is offered only while the PDA application is activated.
            If Variables.ListAppli(Appli.PDA).IsActivate Then OpenFileDialog.Filter &= "|Fichiers LorbeVo version PDA (*.pda)|*.pda"
            If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Repaints the form so the area under the closed dialog is redrawn before LoadFile
                ' starts its work.
                Me.Refresh()
                LoadFile(OpenFileDialog.FileName)
            End If
        End If
    End Sub
#End Region

    Private Sub optImportData_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Errors here, for example a DataSource that is not a DataTable, are swallowed so the
            ' mode reset below still runs.
            If grdHote.DataSource IsNot Nothing Then CType(grdHote.DataSource, DataTable).Rows.Clear()
            If grdRecap.DataSource IsNot Nothing Then CType(grdRecap.DataSource, DataTable).Rows.Clear()
        Catch : End Try
        Me.ModeLecteurPortable(True)
    End Sub

    Private Sub optInfoImport_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ModeLecteurPortable(True)
    End Sub

    Private Sub optPDA_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Same clearing as for the import option, but the reader mode is left as it is.
            If grdHote.DataSource IsNot Nothing Then CType(grdHote.DataSource, DataTable).Rows.Clear()
            If grdRecap.DataSource IsNot Nothing Then CType(grdRecap.DataSource, DataTable).Rows.Clear()
        Catch : End Try
    End Sub

    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtab.ValueChanged
        Dim idx As Integer
        Try
            ' A missing or zero establishment falls back to index 1. Any failure in this block,
            ' such as a missing config entry, is silently ignored.
            If cboEtab.Value Is Nothing OrElse cboEtab.Value = 0 Then idx = 1 Else idx = CType(cboEtab.Value, Integer)

            lblCodage.Text = Variables.ListEtabConfig(idx).EtabConfig_Codage
            ' The codage label follows the visibility of its title label rather than being shown
            ' on its own.
            lblCodage.Visible = lblTitreCodageEtab.Visible
            ' Action dates earlier than the establishment's last GetLastDateBFM date can no longer
            ' be picked.
            dtDateAction.MinDate = [Global].Data.GetLastDateBFM(idx)
        Catch : End Try
    End Sub

    Private Sub lblPortCom_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPortCom.DoubleClick
        ' A double-click on the port label is the only way shown here to reveal the delete button.
        cmdDelete.Visible = True
    End Sub

    Private Sub cboLecteur_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLecteur.ValueChanged
        ModeLecteurPortable(True)
    End Sub

    Private Sub cboAppli_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAppli.ValueChanged
        ' Self and Reserv show the simulated borne and usage pickers, and only Reserv also shows
        ' the borne grid. Acces shows the access reader picker and the time field instead. Any
        ' other value leaves visibility unchanged.
        Select Case CType(cboAppli.Value, Appli)
            Case Appli.Self
                grdBornes.Visible = False
                cboAccesLecteur.Visible = False
                cboBorne.Visible = True
                lblTitreBorne.Text = "Borne simulée"
                lblTitreUsage.Visible = True
                cboUsage.Visible = True
                lblA.Visible = False
                dtHeure.Visible = False
                SelectBorne()
            Case Appli.Reserv
                grdBornes.Visible = True
                cboAccesLecteur.Visible = False
                cboBorne.Visible = True
                lblTitreBorne.Text = "Borne simulée"
                lblTitreUsage.Visible = True
                cboUsage.Visible = True
                lblA.Visible = False
                dtHeure.Visible = False
                SelectBorne()
            Case Appli.Acces
                grdBornes.Visible = False
                cboAccesLecteur.Visible = True
                cboBorne.Visible = False
                lblTitreBorne.Text = "Lecteur simulé"
                lblTitreUsage.Visible = False
                cboUsage.Visible = False
                lblA.Visible = True
                dtHeure.Visible = True
        End Select
        ModeLecteurPortable(True)
        ' Adding stays enabled only when at least one host is selected and IsAutoriseAjout allows
        ' it.
        cmdAjouter.Enabled = (grdHote.NbSelect > 0 AndAlso IsAutoriseAjout())
    End Sub

    Private Sub zebex_EndDownload(ByVal sender As Object, ByVal e As LecteurPortable.EndDownloadEventArgs) Handles zebex.EndDownload
        ' The reader may raise this from another thread, so the handler re-invokes itself on the
        ' UI thread with the same arguments before reading confLecteur.
        If Me.InvokeRequired Then
            Me.Invoke(New LecteurPortable.Zebex.EndDownloadEventHandler(AddressOf zebex_EndDownload), New Object() {sender, e})
        Else
            SelectListeHote(confLecteur.FileName)
        End If
    End Sub

    Private Sub zebex_Erreur(ByVal sender As Object, ByVal e As LecteurPortable.ErreurEventArgs) Handles zebex.Erreur
        ' Marshals onto the UI thread like EndDownload. It then shows the error, re-enables the
        ' reader mode and restores the default cursor.
        If Me.InvokeRequired Then
            Me.Invoke(New LecteurPortable.Zebex.ErreurEventHandler(AddressOf zebex_Erreur), New Object() {sender, e})
        Else
            Windows.Forms.MessageBox.Show(e.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ModeLecteurPortable(True)
            Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
        End If
    End Sub


#End Region

#Region " BORNES "

    Private Sub AfficheBornes(ByVal Appli_Id As Integer)
        Dim idx As Integer
        Dim cpt As Integer
        Dim nbBornes As Integer
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim EditorOwnerSetting As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
        Dim txtBorne As Infragistics.Win.EditorWithText
        Dim chkBorne As Infragistics.Win.CheckEditor

        ' With Appli_Id 0, nbBornes stays 0 and every unbound column becomes a blank text cell.
        If Appli_Id <> 0 Then nbBornes = Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used
        grdBornes.BeginUpdate()
        cpt = 0
        ' Only the first row is edited, so the grid must already hold at least one row.
        row = grdBornes.Rows(0)

        ' Only the unbound columns, from BoundColumnsCount up to Count-1, are borne cells. The
        ' first nbBornes of them get a checked checkbox and the rest a blank text editor. For
        ' example, 3 bornes in use across 5 unbound columns gives columns 1–3 ticked and 4–5
        ' empty.
        For idx = grdBornes.Bands(0).Columns.BoundColumnsCount To grdBornes.Bands(0).Columns.Count - 1
            cpt += 1
            EditorOwnerSetting = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            If cpt > nbBornes Then
                EditorOwnerSetting.DataType = GetType(String)
                txtBorne = New Infragistics.Win.EditorWithText(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(EditorOwnerSetting))
                row.Cells.Item(idx).Editor = txtBorne
                row.Cells.Item(idx).Value = ""
            Else
                EditorOwnerSetting.DataType = GetType(Boolean)
                chkBorne = New Infragistics.Win.CheckEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(EditorOwnerSetting))
                chkBorne.CheckAlign = Drawing.ContentAlignment.MiddleCenter
                row.Cells.Item(idx).Editor = chkBorne
                row.Cells.Item(idx).Value = True
            End If
        Next
        grdBornes.EndUpdate()
        ' A single borne needs no choice, so the grid is hidden in that case.
        grdBornes.Visible = (nbBornes <> 1)
    End Sub
#End Region

#Region " IMPORTER "
    Private Sub AfficheRapport(ByVal CptInsert As Integer, _
                               ByVal CptExist As Integer, _
                               ByVal CptInconnu As Integer, Optional ByVal CptUsageInconnu As Integer = -1)
        Dim rapport As New Forms.frmRapport

        ' The shared report is cleared first, so only this run's lines are shown.
        Variables.Rapport.Clear()
        Variables.Rapport.Add("Total des passages insérés : " & CptInsert.ToString)
        If CptExist > 0 Then Variables.Rapport.Add("Total des passages existants (non insérés) : " & CptExist.ToString, Drawing.Color.Red)
        If CptInconnu > 0 Then Variables.Rapport.Add("Total des cartes inconnues (non insérés) : " & CptInconnu.ToString, Drawing.Color.Red)
        ' The default of -1 for CptUsageInconnu keeps this line out whenever a caller does not
        ' pass the count.
        If CptUsageInconnu > 0 Then Variables.Rapport.Add("Heure en dehors des repas (non insérés) : " & CptUsageInconnu.ToString, Drawing.Color.Red)

        rapport.AfficheRapport(Variables.Rapport.Rtf)
    End Sub

    Private Function GetBornes() As Integer
        Dim idx As Integer
        Dim i As Integer
        Dim nbBornes As Integer
        Dim keyBorne As String = ""
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' The borne count comes from the Self application, whatever application is selected.
        nbBornes = Variables.ListAppli(Appli.Self).Appli_Nb_Bornes_Used
        row = grdBornes.Rows(0)
        If nbBornes > 0 Then
            For i = 1 To nbBornes
                keyBorne = "Bornes" & i.ToString
                ' Each ticked cell "Bornes{i}" sets bit i-1. For example, Bornes1 and Bornes3
                ' ticked give 1 + 4 = 5. The column names must follow that pattern up to nbBornes.
                If CBool(row.Cells.Item(keyBorne).Value) Then idx += 2 ^ (i - 1)
            Next
        Else
            idx = 0
        End If
        Return idx
    End Function

    Private Function GetTableRecap() As DataTable
        Dim table As New DataTable
        table.Columns.Add("Date", GetType(Date))
        table.Columns.Add("Total", GetType(Integer))
        ' Date is the primary key, so adding a second row with the same date throws a constraint
        ' error.
        table.PrimaryKey = New DataColumn() {table.Columns.Item("Date")}
        Return table
    End Function

#Region " TRAITEMENT "
    Private Sub Importer()
        ' True from the moment a transaction is open until it has been committed and closed. Any
        ' run that leaves it True falls through to the rollback below.
        Dim OldConnexion As Boolean = False

        Variables.Rapport.Clear()
        If Not Variables.BDD.Open() Then
            Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Not Variables.BDD.BeginTransaction(False) Then
                Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                OldConnexion = True
                Try
                    Select Case CType(cboAppli.Value, Appli)
                        Case Appli.Self : Me.ImportSelf()
                        Case Appli.Reserv : Me.ImportReserv()
                        Case Appli.Acces : Me.ImportAcces()
                    End Select
                Catch ex As Exception
                    Windows.Forms.MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    ' The progress bar is hidden even when the import throws.
                    Variables.fMain.ProgressBar.Visible = False
                End Try
                If Not Me.TraitementAnnule Then
                    If Not Variables.BDD.CommitTransaction(False) Then
                        Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        If Not Variables.BDD.Close Then
                            Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            OldConnexion = False
                        End If
                    End If
                End If
            End If
        End If
        ' The cancel flag has already been read above, so resetting it here does not affect the
        ' commit decision.
        Me.StopAnnulation()
        ' Reached after a cancellation or a failed commit or close. Whatever was written is rolled
        ' back and the connection closed, and each failure stops the processing early.
        If OldConnexion Then
            If Not Variables.BDD.RollbackTransaction(False) Then
                Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Return
            End If
            If Not Variables.BDD.Close Then
                Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Return
            End If
        End If
        Variables.fMain.ProgressBar.Visible = False
        StopTraitement()
    End Sub

    Private Sub ImportAcces()
        Dim fAcces As New TSAcces.frmAcces
        Dim dateusage As Date
        Dim dt As DataTable = CType(grdHote.DataSource, DataTable)
        Dim row As DataRow
        Dim cptNotExist As Integer
        Dim cptNotGo As Integer
        Dim cptBack As Integer
        Dim i As Integer

        Variables.fMain.ProgressBar.Visible = True
        Variables.fMain.ProgressBar.Position = 0
        Variables.fMain.ProgressBar.Maximum = dt.Rows.Count
        ' Runs backwards because inserted rows are removed from dt, which keeps the indices of the
        ' rows still to visit valid. The progress position still counts upward.
        For i = dt.Rows.Count - 1 To 0 Step -1
            row = dt.Rows.Item(i)
            Variables.fMain.ProgressBar.Position += 1
            Variables.fMain.ProgressBar.LabelMessage = Variables.fMain.ProgressBar.Position & " / " & Variables.fMain.ProgressBar.Maximum
            If CBool(row.Item("B_Select")) Then
                ' Selected rows with no known host count as unknown cards, and a serial number
                ' already recorded counts as an existing passage.
                If row.Item("Hote_Id") > 0 Then
                    If PrepaRecepRepas.IsPassageExist(row.Item("NumSerie")) Then
                        cptNotGo += 1
                    Else
                        dateusage = CDate(row.Item("DateHeure"))
                        ' The row's date and time is handed to GetDateUsage with usage 0 before
                        ' insertion.
                        Me.GetDateUsage(dateusage, 0)
                        If fAcces.InsertAccesPassage(row.Item("Hote_Id"), dateusage, CType(cboAccesLecteur.Value, Integer), 1, "Passage " & cboLecteur.Text, row.Item("NumSerie").ToString) Then
                            ' Only successful inserts remove the row. A failed insert leaves it
                            ' selected and adds to no counter.
                            dt.Rows.Remove(row)
                            cptBack += 1
                        End If
                    End If
                Else
                    cptNotExist += 1
                End If
            End If
            ' A cancellation returns at once, so no report is shown for a cancelled run.
            If TraitementAnnule Then Return
        Next
        AfficheRapport(cptBack, cptNotGo, cptNotExist)
    End Sub 'ImportAcces

    Private Sub ImportReserv()
        Dim fReserv As New TSReserv.frmReserv
        Dim DMM As New TSReserv.frmReserv.DebitManuelMultiple
        Dim dt As DataTable = CType(grdHote.DataSource, DataTable)
        Dim row As DataRow
        Dim i As Integer
        Dim cptNotExist As Integer
        Dim cptNotGo As Integer
        Dim cptBack As Integer
        Dim cptUsageInconnu As Integer

        ' DMM is set up once and reused for every row: borne mask, reservation borne, a count of
        ' 1, Self as the application, and booking allowed on an unplanned meal.
        DMM.BorneSelf = GetBornes()
        DMM.BorneReserv = cboBorne.Value
        DMM.Nombre = 1
        DMM.Appli = Appli.Self
        DMM.ReserverSurRepasNonPrevu = True

        ' Host details are loaded for the hosts selected in grdHote, not row by row.
        DMM.InfosHotes = fReserv.GetInfosHotes(grdHote.Valeur)

        Variables.fMain.ProgressBar.Visible = True
        Variables.fMain.ProgressBar.Position = 0
        Variables.fMain.ProgressBar.Maximum = dt.Rows.Count
        For i = dt.Rows.Count - 1 To 0 Step -1
            row = dt.Rows.Item(i)
            Variables.fMain.ProgressBar.Position += 1
            Variables.fMain.ProgressBar.LabelMessage = Variables.fMain.ProgressBar.Position & " / " & Variables.fMain.ProgressBar.Maximum
            If CBool(row.Item("B_Select")) Then
                If row.Item("Hote_Id") > 0 Then
                    If PrepaRecepRepas.IsPassageExist(row.Item("NumSerie")) Then
                        cptNotGo += 1
                    Else
                        DMM.Usage = CType(row.Item("Usage"), Usage)
                        DMM.Date_Repas = CDate(row.Item("DateHeure"))
                        Me.GetDateUsage(DMM.Date_Repas, DMM.Usage)
                        ' Start and end date are the same, so each insert covers that single meal.
                        DMM.DateFin = DMM.Date_Repas
                        fReserv.DMM = DMM
                        ' The shared report and cptUsageInconnu are passed along with the serial
                        ' number for each row.
                        If fReserv.InsertReserv(row.Item("Hote_Id"), _
                                                Variables.Rapport, _
                                                cptUsageInconnu, _
                                                False, _
                                                row.Item("NumSerie").ToString) Then
                            dt.Rows.Remove(row)
                            cptBack += 1
                        End If
                    End If
                Else
                    cptNotExist += 1
                End If
            End If
            ' As in ImportAcces, a cancellation exits before the report is displayed.
            If TraitementAnnule Then Return
        Next
        AfficheRapport(cptBack, cptNotGo, cptNotExist)
    End Sub 'ImportReserv

    Private Sub ImportSelf()
        Dim cpt As PrepaRecepRepas.Compteur
        Dim DateAction As Date
        Dim usageAction As Usage = -1
        Dim dateFin As Date = Now

        ' Unless the "DateUsage" option is chosen, DateAction keeps the default Date value and
        ' usage stays -1. Otherwise both go through GetDateUsage first.
        If optInfoImport.Value = "DateUsage" Then Me.GetDateUsage(DateAction, usageAction)
        ' All row handling is delegated to ReceptionPointage, which receives the DataSet kept in
        ' grdHote.Tag, the grid's table, the borne and the progress bar, and returns the four
        ' counters shown in the report.
        cpt = PrepaRecepRepas.ReceptionPointage(CType(grdHote.Tag, DataSet), CType(grdHote.DataSource, DataTable), CType(cboBorne.Value, Integer), Variables.fMain.ProgressBar, DateAction, usageAction)
        Me.AfficheRapport(cpt.CptInsert, cpt.CptExist, cpt.CptInconnu, cpt.CptUsageInconnu)
    End Sub 'ImportSelf
#End Region
#End Region

End Class
