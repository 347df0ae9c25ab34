' Records, deletes, lists and prints the self-service meal passages of the current host, which are
' stored in TSC_Journal. InsertSelfPassage and DeleteSelfPassage each work inside one database
' transaction. After a deletion, DeleteSelfPassage reloads the history through
' SelectSelfHistorique. The history grid has day rows in band 0 and passage detail rows in band 1.
' SelectSelfHistorique fills it, then calls ModifGridSelfHistorique and TotalRepas, while
' FormatAnomalie and EditionHistoResto turn the detail rows into readable or printable form. All
' of these share the host fields _Hote_Id, _Hote_Mode and _Etab_Id, and the grid
' grdSelfHistorique.
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Conversion

Imports System.Resources
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Validation
Imports VELRELIA.Affichage
Imports VELRELIA.Forms

Partial Public Class TS_HoteSelf
  Inherits System.Windows.Forms.UserControl

#Region " Declaration des variables "

#End Region

#Region " Méthodes privées "

    ''' <summary>
    ''' Writes Nombre identical manual passages for the host, all on Date_Action. Each one gets its
    ''' own serial number and an event-log entry. A Nombre of zero or less writes nothing, but the
    ''' empty transaction is still committed.
    ''' </summary>
    Private Sub InsertSelfPassage(ByVal Date_Action As Date, ByVal Usage As Usage, ByVal Borne As Integer, ByVal Tarif_Id As Integer, ByVal Montant As Integer, ByVal Nombre As Integer, ByVal Detail As String, ByVal Aide As Boolean)
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.AttenteBDD)

        ' If the connection cannot be opened, the error is shown and nothing is written.
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim no_compte As Integer
        Dim no_compte_provenance As Integer

        ' The tariff lookup, the account lookup and every save in the loop share one transaction,
        ' which is committed once after the loop. If BeginTransaction fails, only the error
        ' message at the Else branch runs.
        If BDD.BeginTransaction(False) Then
            Dim i As Integer
            Dim Anomalie As Long
            Dim ListeAnomalie As ArrayList
            Dim TarifTrouve As Integer = 0
            Dim EtiquetteTarif As String = ""
            Dim MontantTarif As Integer = 0

            ' In free mode with no tariff supplied, the tariff is searched from the host, usage
            ' and terminal (Borne). Otherwise the details of the given Tarif_Id are read. The
            ' values written later come from TarifTrouve, EtiquetteTarif and MontantTarif as
            ' passed to these calls.
            If _Hote_Mode = Mode.Libre AndAlso Tarif_Id = 0 Then
                Data.GetTarif(_Hote_Id, Appli.Restauration, Usage, Borne, TarifTrouve, EtiquetteTarif, MontantTarif, Tarif_Id)
            Else
                Data.GetTarifInfos(Tarif_Id, Appli.Restauration, Usage, Borne, TarifTrouve, EtiquetteTarif, MontantTarif)
            End If

            ' A positive Montant overrides the tariff amount. For example, a tariff of 350 with
            ' Montant 400 records 400, while Montant 0 keeps 350.
            If Montant > 0 Then MontantTarif = Montant

          'numéro de compte
            Resto.GetCompteSelf(_Hote_EleCom, _Etab_Id, no_compte, no_compte_provenance)

            ' The anomaly list holds only the Modification flag, so every manual passage carries
            ' that single bit once encoded. FormatAnomalie later turns the bit back into its
            ' label.
            ListeAnomalie = New ArrayList
            ListeAnomalie.Add(VELRELIA.Global.Anomalie.Modification)

            Anomalie = Conversion.Convert.EncodeToBit(ListeAnomalie)

            ' The account balance and the serial number are fetched anew for each passage rather
            ' than once before the loop.
            For i = 1 To Nombre
                Resto.SavePassageSelf(_Hote_Id, Acte.PassageHote, Usage, MontantTarif, Date_Action, _Hote_Mode, _Hote_Regime, Borne, no_compte, no_compte_provenance, Journal.GetSoldeCompte(no_compte, _Hote_Id), TarifTrouve.ToString, EtiquetteTarif, Anomalie, Detail, False, Utils.GetNumSerie.ToString, Aide)
                Evenement.SetEvenFiche(_Hote_Id, Acte.PassageHote, "Ajout d'un passage manuel pour le " & Date_Action.ToShortDateString)
            Next

            ' Close is attempted only after a successful commit.
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        Else
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Deletes the selected passages, committing all deletions together, and builds a report line
    ''' for each selected row. A day row (band 0) removes all of its detail rows with one DELETE on
    ''' their serial numbers, and a detail row goes through Journal.DeletePassage. After the commit
    ''' and close, the deleted serial numbers may also be removed remotely, then the grid is
    ''' reloaded.
    ''' </summary>
    Private Sub DeleteSelfPassage()
        Dim fRapport As New frmRapport
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.AttenteBDD)

        ' The report is cleared first, so the window shown at the end lists only this run.
        Variables.Rapport.Clear()
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim ListNumSerieRepasSupprimee As New List(Of String)
            Dim row As UltraGridRow
            Dim NumSerie As String
            Dim rowDet As UltraGridRow
            Dim NumSerieDet As String
            Dim NumSerieValeur As Long
      'pour chaque ligne sélectionnée
            For Each row In grdSelfHistorique.Selected.Rows
                ' Rows whose day is no longer modifiable are not deleted. Instead they add a red
                ' report line and mark the report as failed, and the loop continues with the other
                ' rows.
                If Journal.IsModifiable(CDate(row.Cells("Jour").Value), _Etab_Id) Then
                    NumSerieDet = ""
                    NumSerie = ""
                    If row.Band.Index = 0 Then
                        'pour toutes les lignes de détails
                        For Each rowDet In row.ChildBands(0).Rows
                            ' Only serials that parse as numbers enter the IN list. For example,
                            ' children "101" and "102" give "101,102", which produces DELETE ...
                            ' WHERE Journal_Num_Serie IN (101,102). The event entry is written for
                            ' every child, numeric or not.
                            If Long.TryParse(rowDet.Cells("Journal_Num_Serie").Text, NumSerieValeur) Then
                                If NumSerie <> "" Then NumSerie &= ","
                                NumSerie &= rowDet.Cells("Journal_Num_Serie").Text
                            End If
                            Evenement.SetEvenFiche(_Hote_Id, Acte.PassageHote, "Suppression d'un passage du " & rowDet.Cells("Jour").Text)
                        Next

                        ' When no child serial is numeric, no DELETE runs, yet the row still gets
                        ' a success line in the report.
                        If NumSerie <> "" Then
                            NumSerieDet = "DELETE "
                            NumSerieDet &= "FROM TSC_Journal "
                            NumSerieDet &= "WHERE Journal_Num_Serie IN (" & NumSerie & ")"
                            If Not BDD.ExecuteDelete(NumSerieDet) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ' On failure, execution jumps past the commit and the reload
                                ' straight to restoring the cursor and showing the report.
                                GoTo Fin
                            Else
                                ' The joined list is split back into single serials for the remote
                                ' deletion call.
                                ListNumSerieRepasSupprimee.AddRange(NumSerie.Split(","c))
                            End If
                        End If
                    Else
            'passage client
                        Journal.DeletePassage(row.Cells("Journal_Num_Serie").Text, CInt(row.Cells("Hote_Id").Value), Acte.PassageHote)
                        ' Detail rows add their serial as text, without the numeric check used for
                        ' day rows.
                        ListNumSerieRepasSupprimee.Add(row.Cells("Journal_Num_Serie").Text)
                    End If

                    Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoOk") & " (" & row.Cells("Jour").Text & ")")
                Else
                    Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoKo") & " (" & row.Cells("Jour").Text & "). " & rmErreur.GetString("BFMValide"), Drawing.Color.Red)
                    fRapport.Succes = False
                End If
            Next

            If Not BDD.CommitTransaction() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Try
                        ' The remote copy is updated only when something was deleted, the
                        ' digital-space application is active, the establishment has both a login
                        ' and a password, and this PC is a client. A remote failure only shows a
                        ' message, because the local deletions are already committed.
                        If ListNumSerieRepasSupprimee.Count > 0 Then
                            'Modif espace num
                            If Variables.ListAppli(Appli.EspaceNumerique).IsActivate _
              AndAlso Variables.ListEtabConfig(Etab_Id).EtabEspaceNum_Login <> "" _
              AndAlso Variables.ListEtabConfig(Etab_Id).EtabEspaceNum_Pwd <> "" AndAlso _
              Environnement.Environnement.IsPcClient(Variables.Proxy) Then
                                Dim Socket As New ClientWinSock.Remote(Variables.ConfigGeneral.Nom_PC_Serveur)

                                If Not Socket.SupprimerHistoriquePassage(ListNumSerieRepasSupprimee, Variables.ListEtabConfig(Etab_Id).EtabEspaceNum_Login, Variables.ListEtabConfig(Etab_Id).EtabEspaceNum_Pwd, Variables.Proxy, Etab_Id) Then
                                    Throw New Exception(Socket.ErrorMessage)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Modification des passages sur l'espace numérique" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    ' The active row is saved before the reload and restored afterwards, so the
                    ' selection position survives SelectSelfHistorique rebuilding the grid; the
                    ' main form's host view is refreshed in between.
                    grdSelfHistorique.ActiveRowSave()
                    SelectSelfHistorique()

                    Call Variables.fMain.RefreshHote()
                    grdSelfHistorique.ActiveRowRestaure()

                End If
            End If
        End If

Fin:
        ' This label is reached both normally and from the failed DELETE. The report is shown in
        ' every path, including when the connection or transaction could not start.
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

        fRapport.AfficheRapport(Variables.Rapport.Rtf)

    End Sub

    Private Function GetSelfHistorique(ByVal DateDebut As Date, ByVal DateFin As Date) As DataSet

        Dim strRequete As String = String.Empty
        Dim ds As New DataSet

        Return ds

    End Function

    ''' <summary>
    ''' Flattens the grid into a single "Histo" table for printing, keeping only detail rows whose
    ''' passage flag is true. Journal_Usage takes the displayed text of the usage cell, while Usage
    ''' takes its underlying value.
    ''' </summary>
    Private Function EditionHistoResto() As DataSet

        Dim dsDataSet As New DataSet

        Dim dtHisto As New DataTable("Histo")

        dtHisto.Columns.Add("Journal_Usage")
        dtHisto.Columns.Add("Usage")
        dtHisto.Columns.Add("Jour")
        dtHisto.Columns.Add("Heure")
        dtHisto.Columns.Add("JournalResto_Borne")
        dtHisto.Columns.Add("Journal_Mnt_Debit")
        dtHisto.Columns.Add("Journal_Anomalie")
        dtHisto.Columns.Add("Journal_Piece")
        dtHisto.Columns.Add("Journal_Detail")
        dtHisto.Columns.Add("Hote_Id", GetType(Integer))
        dtHisto.Columns.Add("Mnt_Aide")
        dtHisto.Columns.Add("Mnt_Majoration")
        Dim row As UltraGridRow
        Dim rowDet As UltraGridRow
        Dim newrow As DataRow
    'pour chaque ligne
        For Each row In grdSelfHistorique.Rows
            ' Decoding replaces each numeric anomaly code with its labels. The "Vu" tag marks a
            ' day row as already decoded, so its labels are never decoded a second time.
            If row.Tag Is Nothing Then
                FormatAnomalie(row)
                row.Tag = "Vu"
            End If
      'pour toutes les lignes de détails
            For Each rowDet In row.ChildBands(0).Rows
                ' Detail rows that lack the passage flag column are left out of the printout.
                If rowDet.Cells.Exists("Journal_passage_ok") AndAlso CBool(Conversion.Convert.SiDbNull(rowDet.Cells("Journal_passage_ok").Value, Convert.RetourDbNull.ZeroOuBlanc)) Then
                    newrow = dtHisto.NewRow
                    newrow.Item("Journal_Usage") = rowDet.Cells("Journal_Usage").Text
                    newrow.Item("Usage") = rowDet.Cells("Journal_Usage").Value
                    newrow.Item("Jour") = rowDet.Cells("Jour").Text
                    newrow.Item("Heure") = rowDet.Cells("Heure").Text
                    newrow.Item("JournalResto_Borne") = rowDet.Cells("JournalResto_Borne").Text
                    newrow.Item("Journal_Mnt_Debit") = rowDet.Cells("Journal_Mnt_Debit").Text
                    newrow.Item("Journal_Anomalie") = rowDet.Cells("Journal_Anomalie").Text
                    newrow.Item("Journal_Piece") = rowDet.Cells("Journal_Piece").Text
                    newrow.Item("Journal_Detail") = rowDet.Cells("Journal_Detail").Text
                    newrow.Item("Hote_Id") = _Hote_Id
                    newrow.Item("Mnt_Aide") = rowDet.Cells("Mnt_Aide").Text
                    newrow.Item("Mnt_Majoration") = rowDet.Cells("Mnt_Majoration").Text
                    dtHisto.Rows.Add(newrow)
                End If
            Next
        Next
        dsDataSet.Tables.Add(dtHisto)

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Replaces each child row's numeric anomaly code with readable text. An empty, null or "0"
    ''' code becomes blank. Any other code is tested against every item of ListAnomalieSelf, and the
    ''' labels of all matching items are joined with line breaks, so one passage can show several
    ''' anomalies. UpdateData then pushes the edited cells to the grid's data source.
    ''' </summary>
    Private Sub FormatAnomalie(ByVal row As UltraGridRow)
        If row.HasChild() Then
            Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.AttenteBDD)

            Dim rowDet As UltraGridRow
            Dim item As Infragistics.Win.ValueListItem
            Dim CodeAnomalie As Long
            Dim LibAnomalie As String

            For Each rowDet In row.ChildBands(0).Rows
                If IsDBNull(rowDet.Cells("Journal_Anomalie").Value) _
                  OrElse rowDet.Cells("Journal_Anomalie").Value = "" _
                  OrElse rowDet.Cells("Journal_Anomalie").Value = "0" Then
                    rowDet.Cells("Journal_Anomalie").Value = ""
                Else
                    CodeAnomalie = CLng(rowDet.Cells("Journal_Anomalie").Value)
                    LibAnomalie = ""
                    For Each item In ListAnomalieSelf.ValueListItems
                        If Conversion.Convert.IsBitTrue(CodeAnomalie, CInt(item.DataValue)) Then
                            If LibAnomalie <> "" Then LibAnomalie &= vbCrLf
                            LibAnomalie &= item.DisplayText
                        End If
                    Next
                    rowDet.Cells("Journal_Anomalie").Value = LibAnomalie
                End If
            Next

            grdSelfHistorique.UpdateData()
            Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
        End If
    End Sub

    ''' <summary>
    ''' Collects the serial numbers of the selection, taking all children for a day row and the row
    ''' itself for a detail row, into one comma-separated list. It returns the opposite of
    ''' Resto.IsRepasFacture for that list. With nothing selected it returns True.
    ''' </summary>
    Private Function IsSelfPassageSupprimable() As Boolean
        Dim ListNumSerie As String = ""
        Dim row As UltraGridRow
        Dim rowDet As UltraGridRow

        For Each row In grdSelfHistorique.Selected.Rows
            If row.Band.Index = 0 Then
                'pour toutes les lignes de détails
                For Each rowDet In row.ChildBands(0).Rows
                    If ListNumSerie.Length > 0 Then ListNumSerie &= ","
                    ListNumSerie &= rowDet.Cells("Journal_Num_Serie").Text
                Next
            Else
                If ListNumSerie.Length > 0 Then ListNumSerie &= ","
                ListNumSerie &= row.Cells("Journal_Num_Serie").Text
            End If
        Next

        If ListNumSerie.Length > 0 Then
            Return Not Resto.IsRepasFacture(ListNumSerie)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Expects band 0 to hold day rows and band 1 to hold detail rows with the column keys used
    ''' below. Captions come from the label resources under "TS_HoteSelf." followed by the column
    ''' key. The month view and the date-range view get different sorting, row height and total
    ''' column.
    ''' </summary>
    Private Sub ModifGridSelfHistorique()
        Dim bandJour As UltraGridBand = grdSelfHistorique.Bands(0)
        Dim bandDetail As UltraGridBand = grdSelfHistorique.Bands(1)

        grdSelfHistorique.AllowColSizing = AllowColSizing.Free
        grdSelfHistorique.RowSizing = RowSizing.AutoFree
        grdSelfHistorique.SelectTypeRow = SelectType.Extended

        bandDetail.Columns("Journal_Usage").Width = 100
        bandDetail.Columns("Heure").Width = 68
        bandDetail.Columns("JournalResto_Borne").Width = 38
        bandDetail.Columns("Journal_Mnt_Debit").Width = 58
        bandDetail.Columns("Journal_Anomalie").Width = 140
        bandDetail.Columns("Mnt_Aide").Width = 65
        bandDetail.Columns("Mnt_Majoration").Width = 65
        bandDetail.Columns("Regime_Lib").Width = 70
        bandDetail.Columns("Bareme_Lib").Width = 80
        bandDetail.Columns("Journal_Lib_Tarif").Width = 100

        Dim col As UltraGridColumn
        Dim row As UltraGridRow
        Dim rowDet As UltraGridRow

        For Each col In bandJour.Columns
            col.Header.Caption = rmLibelle.GetString("TS_HoteSelf." & col.Key)
            col.Width = 65
            If dtSelfHisto.MonthSelected Then
                col.SortIndicator = SortIndicator.Descending
                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            End If
        Next

        For Each col In bandDetail.Columns
            col.Header.Caption = rmLibelle.GetString("TS_HoteSelf." & col.Key)
        Next

        bandDetail.Columns("Journal_Piece").Hidden = True
        bandDetail.Columns("Journal_Num_Serie").Hidden = True
        bandDetail.Columns("Hote_Id").Hidden = True
        bandDetail.Columns("Journal_Passage_Ok").Hidden = True
        bandJour.Columns("Jour").Hidden = True
        bandJour.Columns("Anomalie").Hidden = True
        bandDetail.Columns("Jour").Hidden = True
        ' The aid, surcharge and scale columns appear only when the aid application, the
        ' UseMajoration parameter or the scale feature is active.
        bandDetail.Columns("Mnt_Aide").Hidden = Not Variables.ListAppli(Appli.Aide).IsActivate()
        bandDetail.Columns("Mnt_Majoration").Hidden = Not CBool(Variables.ListParametre("UseMajoration").Parametre_Valeur)
        bandDetail.Columns("Bareme_Lib").Hidden = Not Bareme.UseBareme()

        bandDetail.Columns("Journal_Usage").ValueList = Liste.ListeUsage(Appli.Restauration)
        bandDetail.Columns("Journal_Usage").Style = ColumnStyle.DropDownValidate
        bandDetail.Columns("Journal_Usage").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        bandDetail.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ' These Exists checks guard only the alignment. The Hidden settings above already index
        ' Mnt_Aide and Mnt_Majoration directly.
        If bandDetail.Columns.Exists("Mnt_Aide") Then
            bandDetail.Columns("Mnt_Aide").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        End If
        If bandDetail.Columns.Exists("Mnt_Majoration") Then
            bandDetail.Columns("Mnt_Majoration").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        End If
        bandDetail.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandDetail.Columns("JournalResto_Borne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bandJour.Columns("Jour_String").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandDetail.Columns("Journal_Anomalie").CellMultiLine = Infragistics.Win.DefaultableBoolean.True

        ' The month view uses a fixed row height of 15, sorts days by Jour_String in descending
        ' order and hides the daily total. The date-range view shows Total_Jour at width 85 and
        ' sorts days in ascending order.
        If dtSelfHisto.MonthSelected Then
            grdSelfHistorique.DefaultRowHeight = 15
            If grdSelfHistorique.ActiveRow IsNot Nothing Then
                grdSelfHistorique.ActiveRowScrollRegion().ScrollRowIntoView(grdSelfHistorique.ActiveRow)
            End If
            bandJour.SortedColumns.Clear()
            bandJour.Columns("Jour_String").SortIndicator = SortIndicator.Descending
            bandJour.Columns("Jour").SortIndicator = SortIndicator.None
            bandJour.Columns("Total_Jour").Hidden = True
        Else
            grdSelfHistorique.DefaultRowHeight = 0
            bandJour.Columns("Total_Jour").Hidden = False
            bandJour.Columns("Total_Jour").Width = 85
            bandJour.Columns("Total_Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            bandJour.Columns("Jour_String").SortIndicator = SortIndicator.Ascending
            bandDetail.Columns("Heure").SortIndicator = SortIndicator.None
        End If

        'passages refusés en gris italique
        For Each row In grdSelfHistorique.Rows
            If row.HasChild() Then
                For Each rowDet In row.ChildBands(0).Rows
                    If Not Conversion.Convert.SiDbNull(rowDet.Cells("Journal_Passage_Ok").Value, Convert.RetourDbNull.ZeroOuBlanc) Then
                        rowDet.Appearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True
                        rowDet.Appearance.ForeColor = Drawing.Color.DarkGray
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the history for the chosen period. The month view is delegated to
    ''' SelectSelfHistorique2 and always enables deletion. Otherwise a query groups the host's
    ''' passages by day, AddDetail adds the detail rows, and deletion is enabled only when rows
    ''' exist. On either path the grid is formatted before EndUpdate and TotalRepas run.
    ''' </summary>
    Private Sub SelectSelfHistorique()
        Dim ds As New DataSet
        Dim strRequete As String = String.Empty

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.AttenteBDD)

        If dtSelfHisto.MonthSelected Then
            SelectSelfHistorique2()
            BoutonsSelfHistorique.Suppression = True
        Else
            strRequete = "SELECT" & vbTab & "TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') As Jour_String, "
            strRequete &= " Date(TSC_Journal.Journal_Date_Heure_Action) As Jour,"
            ' Total_Jour counts only accepted passages. Anomalie is true when the day's anomaly
            ' codes, with null counted as 0, add up to a non-zero value.
            strRequete &= "  SUM(CASE WHEN Journal_Passage_Ok  THEN 1 ELSE 0 END) AS Total_Jour,"
            strRequete &= " (SUM(COALESCE(Journal_Anomalie,0)) <> 0)::boolean AS Anomalie "
            strRequete &= " FROM TSC_Journal "
            strRequete &= vbTab & "INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            strRequete &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            strRequete &= " WHERE TSF_Hote.Hote_Id = " & _Hote_Id
            ' Only one of the two boxes being checked filters on the passage flag. With both boxes
            ' or neither checked, accepted and refused passages are all returned.
            If chkPassageRefuse.Checked And Not chkPassageValide.Checked Then
                strRequete &= " AND NOT Journal_Passage_Ok "
            ElseIf Not chkPassageRefuse.Checked And chkPassageValide.Checked Then
                strRequete &= " AND Journal_Passage_Ok "
            End If
            ' Only passages with no Jet_Id and with the host-passage act code are counted.
            strRequete &= " AND TSC_Journal.Jet_Id IS Null "
            strRequete &= vbTab & "AND TSC_Journal.Journal_Acte = " & CInt(Acte.PassageHote) & " "
            ' The range includes the start day and stops before the day after the end date, so the
            ' whole last day is kept. For example, 01/03 to 31/03 gives >= 01/03 and < 01/04.
            strRequete &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtSelfHisto.DateDebut.ToShortDateString) & " "
            strRequete &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtSelfHisto.DateFin.AddDays(1).ToShortDateString) & " "
            strRequete &= "GROUP BY Jour, Jour_String "
            strRequete &= "ORDER BY Jour "

            ' The result goes into a table named "Jour". On failure, formatting, EndUpdate and the
            ' totals are all skipped.
            If Not BDD.ExecuteSelect(strRequete, "Jour", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            If Not AddDetail(ds) Then GoTo Fin

            BoutonsSelfHistorique.Suppression = grdSelfHistorique.Rows.Count > 0
        End If

        ModifGridSelfHistorique()
        grdSelfHistorique.EndUpdate()
        TotalRepas()

Fin:
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Shows the count labels for each meal type enabled in the configuration. It stacks them 17
    ''' pixels apart below lblTitreTotalPassage, and a hidden label takes no space. For example,
    ''' with breakfast off and snack on, breakfast keeps Total.Top and the snack label sits at
    ''' Total.Top + 17.
    ''' </summary>
    Private Sub InitTotaux()
        lblTitreNbPetitDej.Visible = Variables.ConfigGeneral.Config_Pdj_Use
        lblNbPetitDej.Visible = lblTitreNbPetitDej.Visible
        lblTitreNbCollation.Visible = Variables.ConfigGeneral.Config_Coll_Use
        lblNbCollation.Visible = lblTitreNbCollation.Visible
        lblTitreNbDejeuner.Visible = Variables.ConfigGeneral.Config_Dej_Use
        lblNbDejeuner.Visible = lblTitreNbDejeuner.Visible
        lblTitreNbGouter.Visible = Variables.ConfigGeneral.Config_Gout_Use
        lblNbGouter.Visible = lblTitreNbGouter.Visible
        lblTitreNbDiner.Visible = Variables.ConfigGeneral.Config_Din_Use
        lblNbDiner.Visible = lblTitreNbDiner.Visible

        lblTitreNbPetitDej.Top = lblTitreTotalPassage.Top + CInt(IIf(lblTitreNbPetitDej.Visible, 17, 0))
        lblNbPetitDej.Top = lblTitreNbPetitDej.Top
        lblTitreNbCollation.Top = lblTitreNbPetitDej.Top + CInt(IIf(lblTitreNbCollation.Visible, 17, 0))
        lblNbCollation.Top = lblTitreNbCollation.Top
        lblTitreNbDejeuner.Top = lblTitreNbCollation.Top + CInt(IIf(lblTitreNbDejeuner.Visible, 17, 0))
        lblNbDejeuner.Top = lblTitreNbDejeuner.Top
        lblTitreNbGouter.Top = lblTitreNbDejeuner.Top + CInt(IIf(lblTitreNbGouter.Visible, 17, 0))
        lblNbGouter.Top = lblTitreNbGouter.Top
        lblTitreNbDiner.Top = lblTitreNbGouter.Top + CInt(IIf(lblTitreNbDiner.Visible, 17, 0))
        lblNbDiner.Top = lblTitreNbDiner.Top
    End Sub

#End Region


End Class
