' Event handlers for a multi-step import wizard. Each handler reacts to a user choice on one step
' and sets the ATraiter flag of later steps so they are rebuilt. It also keeps the shared oImport
' object in sync: separator, delimiter, data type and mapping file path. The file preview is drawn
' by hand from oImport.Lines, scrolled by two scrollbars, with column boundaries supplied by
' DecoupeLigne. The mapping grids rebuild their drop-down lists through ListSelectionChamp
' whenever a cell is activated or changed, and the field mapping can be saved to and restored from
' an XML file. Option Strict Off is relied on here: ArrayList items are used as coordinates, and
' DataRow values are compared with strings without explicit conversions.
Option Strict Off
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports System.Windows.Forms
Imports System.Drawing
Imports VELRELIA.Ressources
Imports VELRELIA.TSResto
Imports VELRELIA.TSCompta

Partial Public Class frmMain
    Inherits VELRELIA.Forms.frmWizard

#Region " Formulaire "

#Region " API "

    ' Test de la connection aux serveurs OMT.
    Private Sub cmdOmtLvsTesterConnexion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOmtLvsTesterConnexion.Click
        ' The button is disabled and repainted at once, because the connection test below is
        ' synchronous. No message loop runs until the handler returns, so without Refresh the
        ' disabled state would never be shown.
        cmdOmtLvsTesterConnexion.Enabled = False
        cmdOmtLvsTesterConnexion.Refresh()
        Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)
        ' The establishment URL is completed by CompleterUrl before the test. The Boolean result
        ' only decides which message box appears.
        If oImport.WsOmtLvs_InitialiserConnexion(txtOmtLvsLogin.Text, txtOmtLvsPwd.Text, VELRELIA.Web.OmtLvs.CompleterUrl(txtOmtLvsUrlEtab.Text)) = True Then
            MessageBox.Show("Connexion réussie aux serveurs 'OMT - La Vie Scolaire'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Echec de connexion aux serveurs 'OMT - La Vie Scolaire'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' The cursor is set back to the Attendre cursor, not to the default cursor, once the
        ' message box is closed.
        Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attendre)
        cmdOmtLvsTesterConnexion.Enabled = True
        cmdOmtLvsTesterConnexion.Refresh()
    End Sub

    ' Récupérer le caractère "Séparateur"
    Private Sub optSeparateur_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSeparateur.ValueChanged
        ' GetSeparateur updates oImport.Separateur, which the preview Paint handler splits on.
        ' Invalidate only queues a repaint, so the preview is redrawn on the next paint cycle.
        GetSeparateur()
        pctApercu.Invalidate()
        Step4.ATraiter = True
    End Sub
#End Region

#Region " Apercu fichier "
    ' Affiche un aperçu du fichier à importer
    Private Sub pctApercu_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pctApercu.Paint
        ' Ypos is the y coordinate of the current text row. It grows by one font height per line
        ' drawn.
        Dim Ypos As Single = 0
        Dim Txt As String = String.Empty
        ' The vertical scrollbar gives the index of the first file line shown. The horizontal
        ' scrollbar gives a pixel offset that is subtracted from every x coordinate.
        Dim xLine As Integer = scrVertical.Value
        Dim xCol As Integer = scrHorizontal.Value
        Dim s() As String = Nothing
        Dim i As Integer = 0
        Dim ArrayTailleColonne As ArrayList = Nothing
        Try
            ' Nothing is drawn when the first visible index is at or past the last line index. For
            ' example, with 10 lines (indexes 0 to 9), a scroll value of 9 or more leaves the
            ' preview empty.
            If xLine >= oImport.Lines.Count - 1 Then
                Exit Sub
            End If
            ' The returned list is used as the x positions of the column boundaries. Entry i-1 is
            ' where field i starts, and every entry gets a red separator line.
            ArrayTailleColonne = DecoupeLigne(e)

            Txt = oImport.Lines.Item(xLine)
            ' Afficher toutes les lignes
            While Ypos < pctApercu.Height - DrawingFont.GetHeight(e.Graphics)
                ' Each line is split on the separator character. The delimiter is then removed
                ' everywhere in each field, including any copies inside the text, not only the
                ' surrounding ones.
                s = Txt.Split(oImport.Separateur)
                For i = 0 To s.Length - 1
                    ' Enlever le 'Texte' de la colonne
                    If oImport.Delimiteur = Nothing Then
                    Else
                        s(i) = s(i).Replace(oImport.Delimiteur, "")
                    End If
                    If i = 0 Then
                        ' The first field always starts at x = 0, shifted left by the horizontal
                        ' scroll offset.
                        e.Graphics.DrawString(s(i), DrawingFont, Brushes.Black, 0 - xCol, Ypos)
                    Else
                        ' When a line has more fields than there are boundaries plus one, Item
                        ' throws here. The Catch below then shows the exception message.
                        e.Graphics.DrawString(s(i), DrawingFont, Brushes.Black, ArrayTailleColonne.Item(i - 1) - xCol, Ypos)
                    End If
                Next
                ' Stopping at the last index keeps the next Lines.Item call inside the list. So
                ' the loop ends on whichever comes first: the end of the file or the bottom of the
                ' box.
                If xLine >= oImport.Lines.Count - 1 Then
                    Exit While
                End If
                xLine += 1
                Txt = oImport.Lines.Item(xLine)
                Ypos += DrawingFont.GetHeight(e.Graphics)
            End While
            ' ---------------------------------- Affiche les séparateur de colonne
            For i = 0 To ArrayTailleColonne.Count - 1
                ' The separators are drawn after all the text, so they sit on top of it, and they
                ' span the full height of the preview.
                e.Graphics.DrawLine(New Pen(Brushes.Red, 2), ArrayTailleColonne.Item(i) - xCol, 0, ArrayTailleColonne.Item(i) - xCol, pctApercu.Height)
            Next
        Catch ex As Exception
            ' Any exception raised while painting is reported in a message box instead of being
            ' thrown out of the Paint event.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub scrVertical_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrVertical.ValueChanged
        ' Refresh repaints synchronously, so the preview follows the scrollbar as it moves.
        ' Invalidate would only queue the repaint.
        pctApercu.Refresh()
    End Sub

    Private Sub scrHorizontal_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrHorizontal.ValueChanged
        pctApercu.Refresh()
    End Sub

#End Region

#Region " Etape 2 "
    ' Choix Separateur = autre
    Private Sub txtAutreSeparateur_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAutreSeparateur.ValueChanged
        ' Typing a custom separator forces option index 3. If the index actually changes,
        ' optSeparateur.ValueChanged also fires, so GetSeparateur can run twice.
        optSeparateur.CheckedIndex = 3
        GetSeparateur()
        pctApercu.Refresh()
        Step2.ATraiter = True
    End Sub
    ' Choix Delimiteur
    Private Sub cboSeparateurText_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSeparateurText.ValueChanged
        ' GetDelimiteur updates oImport.Delimiteur. The Paint handler strips that value from every
        ' field, so the preview is refreshed straight away.
        GetDelimiteur()
        pctApercu.Refresh()
        Step2.ATraiter = True
    End Sub
#End Region

#Region " Etape 3 "

    Private Sub optTypeHote_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTypeHote.ValueChanged
        ' -1 means no host type is selected. Next stays disabled until one option is checked.
        EnabledSuivant = optTypeHote.CheckedIndex <> -1
    End Sub

#End Region

#Region " Etape 4 "

    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtab.ValueChanged
        ' A different establishment makes the results of steps 5, 6, 10 and 11 stale, so each is
        ' marked for reprocessing.
        Step5.ATraiter = True
        Step6.ATraiter = True
        Step10.ATraiter = True
        Step11.ATraiter = True
    End Sub

#End Region

#Region " Etape 5 "
    Private Sub optTypeDonnees_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTypeDonnees.ValueChanged
        If optTypeDonnees.Value Is Nothing Then
            ' -1 is the "no data type" marker. It also keeps Next disabled further down.
            oImport.TypeDonnees = -1
        Else
            ' The value is matched case-insensitively, because both the option value and each
            ' literal are upper-cased.
            Select Case optTypeDonnees.Value.ToString.ToUpper

                Case "Fiche".ToUpper : oImport.TypeDonnees = TypeDonnees.Fiche
                Case "Bourse".ToUpper : oImport.TypeDonnees = TypeDonnees.Bourse
                    Step8.ATraiter = True
                    Step10.ATraiter = True
                    Step11.ATraiter = True
                Case "Opposition".ToUpper : oImport.TypeDonnees = TypeDonnees.Opposition
                    ' The default times are only filled in when the fields are DBNull. A time the
                    ' user already entered survives switching away and back to this type.
                    If IsDBNull(txtOppositionHeureDebut.Value) Then txtOppositionHeureDebut.Value = "11:30"
                    If IsDBNull(txtOppositionHeureFin.Value) Then txtOppositionHeureFin.Value = "11:30"
                Case "Encaiss".ToUpper : oImport.TypeDonnees = TypeDonnees.Encaiss
                Case "AideELRETRA".ToUpper : oImport.TypeDonnees = TypeDonnees.AideELRETRA
                    Step10.ATraiter = True
                    Step11.ATraiter = True
                Case "Revenu".ToUpper : oImport.TypeDonnees = TypeDonnees.Revenu
                    Step10.ATraiter = True
                    Step11.ATraiter = True
                Case "RevenuELRETRA".ToUpper : oImport.TypeDonnees = TypeDonnees.RevenuELRETRA
                    Step10.ATraiter = True
                    Step11.ATraiter = True
                ' Any option value not listed above resets the type to -1.
                Case Else : oImport.TypeDonnees = -1
            End Select
        End If
        EnabledSuivant = oImport.TypeDonnees <> -1


        ' At most one of these panels is visible. Fiche, Revenu and -1 show none of them.
        pnlBourse.Visible = oImport.TypeDonnees = TypeDonnees.Bourse

        pnlOpposition.Visible = oImport.TypeDonnees = TypeDonnees.Opposition

        pnlEncaiss.Visible = oImport.TypeDonnees = TypeDonnees.Encaiss

        pnlAideELRETRA.Visible = oImport.TypeDonnees = TypeDonnees.AideELRETRA

        pnlRevenuELRETRA.Visible = oImport.TypeDonnees = TypeDonnees.RevenuELRETRA
    End Sub

    Private Sub cboImportBoursePeriode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboImportBoursePeriode.ValueChanged
        Step8.ATraiter = True
        Step10.ATraiter = True
        Step11.ATraiter = True
    End Sub

    Private Sub cboOppositionAppli_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOppositionAppli.ValueChanged
        Dim list As Infragistics.Win.ValueList
        ' The usage list depends on the selected application. An entry for usage 0, with its text
        ' taken from the rmUsage resource key "0", is put at the top only when the list has more
        ' than one item.
        list = Liste.ListeUsage(CInt(cboOppositionAppli.Value))
        If list.ValueListItems.Count > 1 Then
            list.ValueListItems.Insert(0, CType(0, Usage), CStr(rmUsage.GetObject(CStr(0))))
        End If
        cboOppositionUsage.Items.Clear()
        VELRELIA.Global.Controls.RempliCombo(list, cboOppositionUsage)
        ' Restaurant preselects the Resto_Cfr usage. Other applications select the first entry,
        ' which is the usage-0 entry whenever it was inserted above.
        If cboOppositionAppli.Items.Count > 0 Then
            If CInt(cboOppositionAppli.Value) = Appli.Restaurant Then
                cboOppositionUsage.Value = CInt(Usage.Resto_Cfr)
            Else
                cboOppositionUsage.SelectedIndex = 0
            End If
        End If
        Step11.ATraiter = True
    End Sub

    Private Sub cboImportAideELRETRAPeriode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboImportAideELRETRAPeriode.ValueChanged
        Step10.ATraiter = True
        Step11.ATraiter = True
    End Sub

    Private Sub cboImportRevenuELRETRAPeriode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboImportRevenuELRETRAPeriode.ValueChanged
        Step10.ATraiter = True
        Step11.ATraiter = True
    End Sub

#End Region

#Region " Etape 7 "

    Private Sub grdAssociation_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdAssociation.BeforeCellActivate
        ' The drop-down for the Selection column is rebuilt from the file preview grid and the
        ' association grid each time one of its cells is activated.
        If e.Cell.Column.Key.ToLower.Equals("selection") Then e.Cell.ValueList = ListSelectionChamp(grdApercuFichier, grdAssociation, True)
    End Sub

    Private Sub grdAssociation_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAssociation.CellChange
        e.Cell.ValueList = ListSelectionChamp(grdApercuFichier, grdAssociation, True)
        ' The final preview is only rebuilt, and FichierChamps set to "-1", when the cell text
        ' differs from its Tag. FichierChamps is the same field that save and restore set to a
        ' file path.
        If e.Cell.Text <> e.Cell.Tag Then
            RempliApercuFinal(e.Cell)
            oImport.FichierChamps = "-1"
        End If
        Step10.ATraiter = True
        Step11.ATraiter = True
        ' Which further steps become stale depends on the target field. Division or group marks
        ' steps 5 and 6. Regime or redoublant marks steps 7 and 9. Bourse fields mark step 8.
        ' Identifier fields refresh the host identification list instead.
        Select Case e.Cell.Row.Cells("NameTS").Text
            Case "Division_Divcod", "Groupe_Lib"
                Step5.ATraiter = True
                Step6.ATraiter = True
            Case "Regime_Lib", "HoteInfos_Redoublant"
                Step7.ATraiter = True
                Step9.ATraiter = True
            Case "Bourse_Part", "Bourse_Taux", "Bourse_NbTaux"
                Step8.ATraiter = True
            Case "HoteInfos_Identifiant", "HoteInfos_Elenoet", "HoteInfos_Ine"
                SelectListeChampIdentificationHote()
        End Select
    End Sub

    Private Sub grdApercuFichier_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdApercuFinal.BeforeCellActivate, grdApercuFichier.BeforeCellActivate
        ' Both preview grids share this handler. Cancelling every activation keeps their cells
        ' from being entered or edited.
        e.Cancel = True
    End Sub

    Private Sub cboChampIdentificationHote_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChampIdentificationHote.ValueChanged
        Step11.ATraiter = True
    End Sub

    Private Sub chkIdentificationHote_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIdentificationHote.CheckedChanged
        ' The identification field can only be chosen while the checkbox is ticked. Either change
        ' marks step 11 for reprocessing.
        cboChampIdentificationHote.Enabled = chkIdentificationHote.Checked
        Step11.ATraiter = True
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The file holds one table, "Mapping", with NameTS and Selection columns. It gets one row
        ' per association whose Selection is not empty, and cmdRestore_Click reads back the first
        ' table of such a file.
        Dim dtMapping As New DataTable("Mapping")
        dtMapping.Columns.Add("NameTS", GetType(String))
        dtMapping.Columns.Add("Selection", GetType(String))
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each row In grdAssociation.Rows
            If row.Cells("Selection").Text <> String.Empty Then
                dtMapping.Rows.Add(New String() {row.Cells("NameTS").Text, row.Cells("Selection").Text})
            End If
        Next
        Try
            Dim dlg As New Windows.Forms.SaveFileDialog
            dlg.CheckFileExists = False
            dlg.AddExtension = True
            dlg.InitialDirectory = Variables.AppDir
            dlg.Filter = "XML (*.xml)|*.xml"
            dlg.FileName = "Import"
            If dlg.ShowDialog = DialogResult.OK Then
                Dim NomFichierEnregistre As String = dlg.FileName
                ' An existing file of the same name is deleted before the table is written.
                If IO.File.Exists(NomFichierEnregistre) Then IO.File.Delete(NomFichierEnregistre)
                dtMapping.WriteXml(NomFichierEnregistre)
                ' FichierChamps is only updated after a successful write. Any exception from the
                ' dialog or the write is swallowed by the empty Catch, leaving the previous value.
                oImport.FichierChamps = NomFichierEnregistre
            End If
        Catch
        End Try
    End Sub

    Private Sub cmdRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestore.Click
        Dim ds As New DataSet
        Dim dt As DataTable
        Dim elretra() As DataRow
        Dim list As New Infragistics.Win.ValueList
        Try
            Dim dlg As New Windows.Forms.OpenFileDialog
            dlg.CheckFileExists = True
            dlg.AddExtension = True
            dlg.RestoreDirectory = True
            dlg.Filter = "XML (*.xml)|*.xml"
            dlg.FileName = "Import"
            If dlg.ShowDialog = DialogResult.OK Then
                Dim NomFichierEnregistre As String = dlg.FileName
                If IO.File.Exists(NomFichierEnregistre) = True Then
                    ds.ReadXml(NomFichierEnregistre)
                    ' Only the first table of the chosen file is read. The loops below expect
                    ' NameTS and Selection columns in it.
                    dt = ds.Tables(0)
                    Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
                    ' Remettre à zéro
                    For Each row In grdAssociation.Rows
                        If row.Cells("Selection").Value IsNot Nothing Then
                            row.Cells("Selection").Value = DBNull.Value
                            RempliApercuFinal(row.Cells("Selection"))
                        End If
                    Next
                    ' Remettre avec la restuaration
                    For Each row In grdAssociation.Rows
                        ' The Select filter is built from the row's NameTS value. When several
                        ' file rows match, only the first one is used.
                        elretra = dt.Select("NameTS = '" & row.Cells("NameTS").Value & "'")
                        If elretra.Length > 0 Then
                            ' Only cells whose stored selection differs from the current text are
                            ' rewritten. UpdateData commits the edit to the grid's data before the
                            ' final preview is rebuilt from that cell.
                            If elretra(0)("Selection") <> row.Cells("Selection").Text Then
                                row.Cells("Selection").Value = elretra(0)("Selection")
                                grdAssociation.UpdateData()
                                RempliApercuFinal(row.Cells("Selection"))
                            End If
                        End If
                    Next
                    ' The restored file path is recorded, as save does, only when the file exists
                    ' and was read without an exception.
                    oImport.FichierChamps = NomFichierEnregistre
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Etape 8 "
    Private Sub grdDivisionSelect_SelectChange() Handles grdDivisionSelect.SelectChange
        ' Next requires at least one selected division. Any change to the selection also marks
        ' steps 6 and 11 as stale.
        EnabledSuivant = grdDivisionSelect.NbSelect > 0
        Step6.ATraiter = True
        Step11.ATraiter = True
    End Sub

    Private Sub grdAssociationDivision_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdAssociationDivision.BeforeCellActivate
        If e.Cell.Column.Key.ToLower.Equals("selection") Then
            e.Cell.ValueList = ListSelectionChamp(grdDivisionSelect.ValeurValueList, grdAssociationDivision, True)
        End If
    End Sub

    Private Sub grdAssociationGroupe_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdAssociationGroupe.BeforeCellActivate
        ' The group list comes from the grid's Tag, which must hold a ValueList for this cast to
        ' succeed.
        If e.Cell.Column.Key.ToLower.Equals("selection") Then e.Cell.ValueList = ListSelectionChamp(CType(grdAssociationGroupe.Tag, Infragistics.Win.ValueList), grdAssociationGroupe, True)
    End Sub

    Private Sub grdAssociationDivision_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAssociationDivision.CellChange
        Step9.ATraiter = True
        Step10.ATraiter = True
        Step11.ATraiter = True
        e.Cell.ValueList = ListSelectionChamp(grdDivisionSelect.ValeurValueList, grdAssociationDivision, True)
    End Sub

    Private Sub grdAssociationGroupe_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAssociationGroupe.CellChange
        Step9.ATraiter = True
        Step10.ATraiter = True
        Step11.ATraiter = True
        e.Cell.ValueList = ListSelectionChamp(CType(grdAssociationGroupe.Tag, Infragistics.Win.ValueList), grdAssociationGroupe, True)
    End Sub
#End Region

#Region " Etape 9 "

    Private Sub grdAssociationRegime_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdAssociationRegime.BeforeCellActivate
        ' The Regime_Lib value list from oImport is the source for the regime drop-down.
        If e.Cell.Column.Key.ToLower.Equals("selection") Then e.Cell.ValueList = ListSelectionChamp(oImport.GetValueList("Regime_Lib"), grdAssociationRegime, True)
    End Sub
    Private Sub grdAssociationRegime_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAssociationRegime.CellChange
        Step9.ATraiter = True
        Step10.ATraiter = True
        Step11.ATraiter = True
        ' The sender is cast back to the grid, so the same call works for whichever grid raised
        ' the event.
        e.Cell.ValueList = ListSelectionChamp(oImport.GetValueList("Regime_Lib"), CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid), True)
    End Sub

    Private Sub Association_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAssociationMode.CellChange, grdAssociationRedoublant.CellChange, grdAssociationSexe.CellChange, grdAssociationElecom.CellChange
        Step9.ATraiter = True
        Step10.ATraiter = True
        Step11.ATraiter = True
        ' This handler is shared by four grids. The value list is chosen by the column key of the
        ' row's second cell (index 1), so each grid gets the list named after that column.
        e.Cell.ValueList = ListSelectionChamp(oImport.GetValueList(e.Cell.Row.Cells(1).Column.Key), CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid), True)
    End Sub

    Private Sub cmdConfigRegime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigRegime.Click
        ' The plage horaire sheet is opened modally with OuvertureDepuisImport set and
        ' ChargeFeuille(False). Because ShowDialog blocks, the regime associations are reloaded
        ' only after the dialog closes.
        Dim frm As New frmPlageHoraire
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.OuvertureDepuisImport = True
        frm.ChargeFeuille(False)
        frm.ShowDialog()
        SelectAssociationRegime()
    End Sub
#End Region

#Region " Etape 10 "

    Private Sub grdAssociationBoursePart_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdAssociationBoursePart.BeforeCellActivate
        If e.Cell.Column.Key.ToLower.Equals("selection") Then e.Cell.ValueList = ListSelectionChamp(oImport.GetValueList("Bourse_Part"), grdAssociationBoursePart, True)
    End Sub

    Private Sub grdAssociationBourseTaux_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdAssociationBourseTaux.BeforeCellActivate
        ' The Selection column uses the Bourse_Taux list and Selection2 uses the Bourse_NbTaux
        ' list. Both are built with the flag set to False.
        If e.Cell.Column.Key.ToLower.Equals("selection") Then e.Cell.ValueList = ListSelectionChamp(oImport.GetValueList("Bourse_Taux"), grdAssociationBoursePart, False)
        If e.Cell.Column.Key.ToLower.Equals("selection2") Then e.Cell.ValueList = ListSelectionChamp(oImport.GetValueList("Bourse_NbTaux"), grdAssociationBoursePart, False)

    End Sub

    Private Sub grdAssociationBoursePart_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAssociationBoursePart.CellChange
        Step11.ATraiter = True
        e.Cell.ValueList = ListSelectionChamp(oImport.GetValueList("Bourse_Part"), CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid), True)
    End Sub

    Private Sub grdAssociationBourseTaux_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAssociationBourseTaux.CellChange
        Step11.ATraiter = True
        ' The Selection and Selection2 columns are handled separately here, as in the activation
        ' handler above, so each keeps its own list.
        If e.Cell.Column.Key.ToLower.Equals("selection") Then e.Cell.ValueList = ListSelectionChamp(oImport.GetValueList("Bourse_Taux"), CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid), False)
        If e.Cell.Column.Key.ToLower.Equals("selection2") Then e.Cell.ValueList = ListSelectionChamp(oImport.GetValueList("Bourse_NbTaux"), CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid), False)
    End Sub

    Private Sub cmdConfigBourse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigBourse.Click
        Dim frm As New frmBourse
        ' The bourse dialog opens on the period chosen in step 5. Both bourse association grids
        ' are reloaded after it closes.
        frm.PeriodeInitiale = CInt(cboImportBoursePeriode.Value)
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.ShowDialog()
        SelectAssociationBoursePart()
        SelectAssociationBourseTaux()
    End Sub
#End Region

#Region " Etape 11 "
    Private Sub grdDefautValue_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdDefautValue.BeforeCellActivate
        ' The list is built only when the cell has none yet, so each cell keeps its first list.
        ' Names other than the three below get no list.
        If e.Cell.Column.Key.ToLower = "selection" Then
            If e.Cell.ValueList Is Nothing Then
                Dim list As Infragistics.Win.ValueList = Nothing
                Select Case e.Cell.Row.Cells("Name").Text
                    Case "Etab_Id"
                        list = Liste.ListeEtab(False)
                        ' A blank item at index 0 lets the user leave the default value empty.
                        list.ValueListItems.Insert(0, Nothing, String.Empty)
                        e.Cell.ValueList = list
                    Case "Hote_Elecom"
                        list = Liste.ListeTypeHote(False)
                        list.ValueListItems.Insert(0, Nothing, String.Empty)
                        e.Cell.ValueList = list
                    Case "Regime_Lib"
                        list = Liste.ListeRegime()
                        list.ValueListItems.Insert(0, Nothing, String.Empty)
                        e.Cell.ValueList = list
                End Select
            End If
        End If
    End Sub

    Private Sub grdDefautValue_AfterCellListCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdDefautValue.AfterCellListCloseUp
        ' Picking a default regime reloads the regime and tariff mode grid. Any list choice in
        ' this grid marks step 11 for reprocessing.
        If e.Cell.Row.Cells("Name").Text = "Regime_Lib" Then SelectRegimeModeTarif()
        Step11.ATraiter = True
    End Sub

    Private Sub grdRegimeModeTarif_AfterCellListCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRegimeModeTarif.AfterCellListCloseUp
        Step11.ATraiter = True
    End Sub

    Private Sub optRecupMaj_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRecupMaj.ValueChanged
        ' UpdateInsert enables the default values, tariff modes and outgoing divisions. Update
        ' disables the defaults and tariff modes. Insert disables the outgoing divisions and is
        ' the only mode that enables the data deletion button.
        Select Case CStr(optRecupMaj.CheckedItem.DataValue)
            Case "UpdateInsert"
                grdDefautValue.Enabled = True
                grdRegimeModeTarif.Enabled = True
                grdDivisionSortante.Enabled = True
                cmdSuppressionData.Enabled = False
            Case "Update"
                grdDefautValue.Enabled = False
                grdRegimeModeTarif.Enabled = False
                grdDivisionSortante.Enabled = True
                cmdSuppressionData.Enabled = False
            Case "Insert"
                grdDefautValue.Enabled = True
                grdRegimeModeTarif.Enabled = True
                grdDivisionSortante.Enabled = False
                cmdSuppressionData.Enabled = True
        End Select
        ' GetTypeMaj runs after the controls are set, so it sees the option just chosen.
        GetTypeMaj()
        Step11.ATraiter = True
    End Sub
#End Region

#End Region

End Class
