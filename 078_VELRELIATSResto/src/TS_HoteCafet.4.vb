' Manages the cafeteria part of a host record: it loads and saves a three-checkbox profile stored
' as one integer, writes the access-rights grid for one host or for a list of hosts, and fills the
' cafeteria history grid. SelectProfilCafet must run before UpdateProfilCafet, because it sets
' HoteProfil_Id, which the UPDATE uses as its key. The history is built from three queries (days,
' passages, consumptions) loaded into one DataSet and linked by two relations. The grid then shows
' them as three nested bands, which ModifGridCafetHistorique formats. Database errors are shown in
' a message box and end the step, and the wait cursor is restored afterwards.
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports VELRELIA.Graphisme
Imports VELRELIA.Forms

Partial Public Class TS_HoteCafet
    Inherits System.Windows.Forms.UserControl

#Region "Declaration"
    '***************************************************************************************
    ' Variables privées
    '***************************************************************************************

#End Region
#Region "Fonctions profil resto"
    ''' <summary>
    ''' Loads the cafeteria profile of the current host (_Hote_Id) into the three checkboxes. Only
    ''' the first returned row is read. When no row exists, or the field is null, all boxes are
    ''' cleared.
    ''' </summary>
    Private Sub SelectProfilCafet()
        Dim drProfil As DataRow
        Dim dsProfil As DataSet
        Dim strSQL As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        strSQL = "SELECT HoteProfil_Id, HoteProfil_Cafeteria "
        strSQL = strSQL & "FROM TSF_HoteProfil "
        strSQL = strSQL & "WHERE Hote_Id = " & _Hote_Id & " "

        dsProfil = New DataSet
        If Not BDD.ExecuteSelect(strSQL, "Liste", dsProfil) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        ElseIf dsProfil.Tables(0).Rows.Count = 0 Then
            chkHoteProfilCafet1.Checked = False
            chkHoteProfilCafet2.Checked = False
            chkHoteProfilCafet3.Checked = False
        Else
            drProfil = dsProfil.Tables(0).Rows(0)

            ' Keeps the profile key for UpdateProfilCafet. When no row is found, this line is
            ' skipped and HoteProfil_Id keeps its previous value.
            HoteProfil_Id = CInt(drProfil.Item("HoteProfil_Id"))
            If IsDBNull(drProfil.Item("HoteProfil_Cafeteria")) Then
                chkHoteProfilCafet1.Checked = False
                chkHoteProfilCafet2.Checked = False
                chkHoteProfilCafet3.Checked = False
            Else
                ' Reads the stored integer with IsBitTrue at indexes 1, 2 and 3. This is the field
                ' that HoteProfilCafet writes with the weights 1, 2 and 4.
                chkHoteProfilCafet1.Checked = IsBitTrue(CInt(drProfil.Item("HoteProfil_Cafeteria")), 1)
                chkHoteProfilCafet2.Checked = IsBitTrue(CInt(drProfil.Item("HoteProfil_Cafeteria")), 2)
                chkHoteProfilCafet3.Checked = IsBitTrue(CInt(drProfil.Item("HoteProfil_Cafeteria")), 3)
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)
    End Sub

    ''' <summary>
    ''' Writes the checkbox state back as one integer on the profile row whose key SelectProfilCafet
    ''' loaded. The connection is opened explicitly and is closed only after a successful update.
    ''' </summary>
    Private Sub UpdateProfilCafet()
        Dim strSQL As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            strSQL = "UPDATE TSF_HoteProfil "
            strSQL = strSQL & "SET "
            strSQL = strSQL & "	HoteProfil_Cafeteria = " & HoteProfilCafet() & " "
            strSQL = strSQL & "WHERE HoteProfil_Id = " & HoteProfil_Id

            If Not BDD.ExecuteUpdate(strSQL) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ElseIf Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)
    End Sub
#End Region
#Region "Fonction gestion droit resto"
    ''' <summary>
    ''' Applies the rights grid grdCafetDroitResto, in cafeteria mode, to the current host only. The
    ''' shared connection is opened around the call and closed after it.
    ''' </summary>
    Private Sub UpdateHoteDroitResto()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            clsDroitResto.AppliquerHoteDroitResto(grdCafetDroitResto, Appli.Cafeteria, _Hote_Id)

            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)
    End Sub


    ''' <summary>
    ''' Packs the three checkboxes into one integer, adding 1, 2 and 4 for boxes 1 to 3. For
    ''' example, boxes 1 and 3 checked gives 1 + 4 = 5, and no box checked gives 0.
    ''' </summary>
    Private Function HoteProfilCafet() As Integer
        Dim HoteProfil As Integer

        If chkHoteProfilCafet1.Checked Then HoteProfil += 1
        If chkHoteProfilCafet2.Checked Then HoteProfil += 2
        If chkHoteProfilCafet3.Checked Then HoteProfil += 4

        Return HoteProfil
    End Function
    ''' <summary>
    ''' Applies the same rights grid to every host id in the comma-separated _HoteSelects, all
    ''' inside one transaction, and advances the main progress bar after each host. StopTraitement
    ''' on the parent FormTS runs on every path, including when opening the connection or starting
    ''' the transaction fails.
    ''' </summary>
    Private Sub PropagerPlageHoraire()
        Dim Position As Decimal
        Dim HoteSelect() As String

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        ElseIf Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            Dim i As Integer
            fMain.ProgressBar.Visible = True
            i = 0

            ' Each element is converted with CInt, so the list must hold only integer host ids.
            HoteSelect = _HoteSelects.Split(CChar(","))
            For i = 0 To HoteSelect.Length - 1

                clsDroitResto.AppliquerHoteDroitResto(grdCafetDroitResto, Appli.Cafeteria, CInt(HoteSelect(i)))

                ' Each host adds an equal share of 100. For example, with 4 hosts the bar reads
                ' 25.0%, 50.0%, 75.0% and 100.0%.
                Position += 100 / HoteSelect.Length

                fMain.ProgressBar.Position = Position
                fMain.ProgressBar.LabelMessage = Position.ToString("0.0") & "%"

            Next

            fMain.ProgressBar.Visible = False

            MessageBox.Show(rmGeneral.GetString("MsgBoxOperationTermine"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' The commit and the close run after the completion message has been acknowledged. A
            ' failure in either is reported in a second message box.
            If Not BDD.CommitTransaction() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ElseIf Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End If

        DirectCast(ParentForm, FormTS).StopTraitement()
    End Sub
#End Region
#Region "Historique cafétéria"
    ''' <summary>
    ''' Prepares the history tab: it applies the history access right to the tab and to its buttons,
    ''' resets the totals and then loads the data.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()
        Dim UserAuth As Droit = Droit.Hote_CTL_Cafet_Histo
        AccesTab(UserAuth, tabCafet.Tabs("Historique"))

        BoutonsCafetHistorique.AccesBoutons(Droit.Hote_CTL_Cafet_Histo)

        InitTotaux()
        SelectCafetHistorique()
    End Sub
    ''' <summary>
    ''' Builds the history for the current host and the chosen date range from three queries into
    ''' one DataSet, links them, binds the grid and fills the per-meal counters.
    ''' </summary>
    Private Sub SelectCafetHistorique()

        Dim dsHistorique As New DataSet
        Dim Relation As DataRelation
        Dim strSQL As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        ' The first query counts distinct serial numbers per day. It returns one row per date,
        ' which becomes the parent band.
        strSQL = "SELECT TSC_Journal.Journal_Date_Heure_Action::date AS Jour, "
        strSQL &= "	COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS Total_Jour "
        strSQL &= "FROM TSC_Journal "
        strSQL &= "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        strSQL &= "WHERE TSC_Journal.Journal_Passage_Ok "
        strSQL &= "	AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
        strSQL &= " AND TSC_Journal.Jet_Id IS Null "
        strSQL &= "	AND TSC_Journal.Journal_Acte = " & Acte.ClicCafet & " "
        strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(dtCafetHisto.DateDebut.ToShortDateString) & " "
        ' The upper bound is the day after DateFin with a strict less-than, so the whole end day
        ' is included. For example, the range 1st to 3rd keeps actions before the 4th at midnight.
        strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(dtCafetHisto.DateFin.AddDays(+1).ToShortDateString) & " "
        strSQL &= "GROUP BY Jour "
        strSQL &= "ORDER BY Jour "

        If Not BDD.ExecuteSelect(strSQL, "Jour", dsHistorique) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else

            ' The second query returns one row per passage. Its Jour column matches the day table,
            ' so each passage can attach to its day row. Its filters must stay at least as strict
            ' as the day query's, or relA would find passages without a parent day.
            strSQL = "SELECT TSC_Journal.Journal_Usage, TSC_Journal.Journal_Date_Heure_Action::date AS Jour, "
            strSQL &= "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'HH24:MI:SS') AS Heure,  "
            ' The terminal label is its number, formatted, followed by its name. An empty name
            ' yields null, so COALESCE falls back to the raw terminal number as text.
            strSQL &= "   COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib"
            strSQL &= "       FROM TSF_Borne WHERE Appli_Id = " & 3
            strSQL &= "           AND Borne_Num = jr.JournalResto_Borne), jr.JournalResto_Borne::varchar(20)) As JournalResto_Borne,"
            ' Amounts are stored in hundredths and shown with two decimals. For example, 350 is
            ' shown as 3.50, with the decimal separator taken from the locale (D).
            strSQL &= "	To_Char(Float4(TSC_Journal.Journal_Mnt_Debit) / 100, '9990D99') AS Journal_Mnt_Debit, "
            strSQL &= "	CAST(TSC_Journal.Journal_Anomalie AS varchar) AS Journal_Anomalie, TSC_Journal.Journal_Piece, "
            strSQL &= "	TSC_Journal.Journal_Detail, TSC_Journal.Journal_Num_Serie, TSC_Journal.Hote_Id , TSC_Journal.Journal_Id "
            strSQL &= "FROM TSC_Journal "
            strSQL &= "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            strSQL &= "	LEFT JOIN TSC_JournalResto As jr ON TSC_Journal.Journal_Id = jr.Journal_Id "
            strSQL &= "WHERE TSC_Journal.Journal_Passage_Ok "
            strSQL &= "	AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
            strSQL &= " AND TSC_Journal.Jet_Id IS Null "
            strSQL &= "	AND TSC_Journal.Journal_Acte = " & Acte.ClicCafet & " "
            strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(dtCafetHisto.DateDebut.ToShortDateString) & " "
            strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(dtCafetHisto.DateFin.AddDays(+1).ToShortDateString) & " "
            strSQL &= "	AND TSC_Journal.Aide_Id IS Null "
            strSQL &= "	AND (TSC_Journal.Journal_Mnt_Debit IS NOT Null "
            strSQL &= "		OR TSC_Journal.Compte_Id IS Null) "
            strSQL &= "ORDER BY Journal_Usage, Jour, Heure  "

            If Not BDD.ExecuteSelect(strSQL, "Passage", dsHistorique) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' The third query groups consumptions per journal entry and article. Conso_Qte
                ' counts the lines, and Conso_Mnt sums their amounts in hundredths, formatted like
                ' the passage amount. It repeats the passage filters so that every Journal_Id it
                ' returns also exists in the Passage table for relB.
                strSQL = "SELECT TSC_Journal.Journal_Id, CFT_Conso.Conso_Article, COUNT(*) AS Conso_Qte, TO_CHAR(FLOAT4(SUM(CFT_Conso.Conso_Mnt)) / 100 , '9990D99') AS Conso_Mnt, "
                ' The tray flag comes first from the subquery on the article's family. When that
                ' subquery returns no row, it comes from the journal's own
                ' JournalResto_Cft_Plateau.
                strSQL &= " COALESCE("
                strSQL &= " (SELECT CFT_Famille.Famille_Id = " & -1
                strSQL &= "  FROM CFT_Famille "
                strSQL &= "    INNER JOIN CFT_Article ON CFT_Famille.Famille_Id = CFT_Article.Famille_Id "
                strSQL &= "    WHERE CFT_Article.Article_Id = CFT_Conso.Article_Id "
                strSQL &= " ), JournalResto_Cft_Plateau) AS JournalResto_Cft_Plateau "
                strSQL &= " FROM CFT_Conso "
                strSQL &= "	LEFT JOIN TSC_Journal ON CFT_Conso.Journal_Id = TSC_Journal.Journal_Id "
                strSQL &= "	LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                strSQL &= " WHERE TSC_Journal.Journal_Passage_Ok "
                strSQL &= "	AND TSC_Journal.Hote_Id = " & _Hote_Id & " "
                strSQL &= "	AND TSC_Journal.Jet_Id IS Null "
                strSQL &= "	AND TSC_Journal.Journal_Acte = " & Acte.ClicCafet & " "
                strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(dtCafetHisto.DateDebut.ToShortDateString) & " "
                strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(dtCafetHisto.DateFin.AddDays(+1).ToShortDateString) & " "
                strSQL &= "	AND TSC_Journal.Aide_Id IS Null "
                strSQL &= "	AND (TSC_Journal.Journal_Mnt_Debit IS NOT Null "
                strSQL &= "		OR TSC_Journal.Compte_Id IS Null) "
                strSQL &= " GROUP BY TSC_Journal.Journal_Id, CFT_Conso.Conso_Article, CFT_Conso.Article_Id, JournalResto_Cft_Plateau "

                If Not BDD.ExecuteSelect(strSQL, "Conso", dsHistorique, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    ' The relations define the band order, Jour then Passage then Conso, which
                    ' ModifGridCafetHistorique reads as Bands(0), (1) and (2). With constraints
                    ' enforced, adding a relation fails if a child row has no matching parent.
                    Relation = New DataRelation("relA", _
                                                        dsHistorique.Tables("Jour").Columns("Jour"), _
                                                        dsHistorique.Tables("Passage").Columns("Jour"))
                    dsHistorique.Relations.Add(Relation)

                    Relation = New DataRelation("relB", _
                                                dsHistorique.Tables("Passage").Columns("Journal_Id"), _
                                                dsHistorique.Tables("Conso").Columns("Journal_Id"))
                    dsHistorique.Relations.Add(Relation)

                    ' BeginUpdate and EndUpdate enclose the binding and the formatting, so the
                    ' grid redraws once with its final layout.
                    grdCafetHistorique.BeginUpdate()

                    grdCafetHistorique.DataSource = dsHistorique
                    grdCafetHistorique.DataBind()

                    ModifGridCafetHistorique()

                    grdCafetHistorique.EndUpdate()

                    ' Deletion is offered only when at least one day row is shown.
                    BoutonsCafetHistorique.Suppression = grdCafetHistorique.Rows.Count > 0

                    ' Each meal counter is queried only if its label is visible, using the same
                    ' host, act and date range as the grid.
                    If lblNbPetitDej.Visible Then
                        lblNbPetitDej.Text = CStr(GetNbPassages( _
                                                                _Hote_Id, Acte.ClicCafet, Usage.PetitDejeuner, dtCafetHisto.DateDebut.ToShortDateString, dtCafetHisto.DateFin.AddDays(+1).ToShortDateString))
                    End If

                    If lblNbCollation.Visible Then
                        lblNbCollation.Text = CStr(GetNbPassages( _
                                                            _Hote_Id, Acte.ClicCafet, Usage.Collation, dtCafetHisto.DateDebut.ToShortDateString, dtCafetHisto.DateFin.AddDays(+1).ToShortDateString))
                    End If

                    If lblNbDejeuner.Visible Then
                        lblNbDejeuner.Text = CStr(GetNbPassages( _
                                                            _Hote_Id, Acte.ClicCafet, Usage.Dejeuner, dtCafetHisto.DateDebut.ToShortDateString, dtCafetHisto.DateFin.AddDays(+1).ToShortDateString))
                    End If
                    If lblNbGouter.Visible Then
                        lblNbGouter.Text = CStr(GetNbPassages( _
                                                            _Hote_Id, Acte.ClicCafet, Usage.Gouter, dtCafetHisto.DateDebut.ToShortDateString, dtCafetHisto.DateFin.AddDays(+1).ToShortDateString))
                    End If

                    If lblNbDiner.Visible Then
                        lblNbDiner.Text = CStr(GetNbPassages( _
                                                            _Hote_Id, Acte.ClicCafet, Usage.Diner, dtCafetHisto.DateDebut.ToShortDateString, dtCafetHisto.DateFin.AddDays(+1).ToShortDateString))
                    End If
                    If lblNbExtra.Visible Then
                        lblNbExtra.Text = CStr(GetNbPassages( _
                                                            _Hote_Id, Acte.ClicCafet, Usage.AutreConso, dtCafetHisto.DateDebut.ToShortDateString, dtCafetHisto.DateFin.AddDays(+1).ToShortDateString))
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)
    End Sub
    ''' <summary>
    ''' Formats the three bands of the history grid. It sets localized captions, hides the key
    ''' columns, sets widths and alignments, and adds the unbound Plateau column, which shows an
    ''' image on tray consumptions.
    ''' </summary>
    Private Sub ModifGridCafetHistorique()
        Dim BandJour As UltraGridBand
        Dim BandPassage As UltraGridBand
        Dim BandConso As UltraGridBand
        Dim Col As UltraGridColumn
        Dim RowJour As UltraGridRow
        Dim RowPassage As UltraGridRow
        Dim RowConso As UltraGridRow

        BandJour = grdCafetHistorique.Bands(0)
        BandPassage = grdCafetHistorique.Bands(1)
        BandConso = grdCafetHistorique.Bands(2)

        ' Only the day and passage bands are reset. The consumption band keeps its settings, and
        ' its unbound column is handled by ClearUnbound below.
        BandJour.Reset()
        BandPassage.Reset()

        For Each Col In BandJour.Columns
            ' Caption resource keys are "TS_HoteCafet." followed by the column key, for example
            ' "TS_HoteCafet.Total_Jour".
            Col.Header.Caption = rmLibelle.GetString("TS_HoteCafet." & Col.Key)
        Next

        For Each Col In BandPassage.Columns
            Col.Header.Caption = rmLibelle.GetString("TS_HoteCafet." & Col.Key)
        Next

        For Each Col In BandConso.Columns
            Col.Header.Caption = rmLibelle.GetString("TS_HoteCafet." & Col.Key)
        Next

        BandPassage.Columns("Jour").Hidden = True
        BandPassage.Columns("Journal_Piece").Hidden = True
        BandPassage.Columns("Journal_Num_Serie").Hidden = True
        BandPassage.Columns("Journal_Id").Hidden = True
        BandPassage.Columns("Hote_Id").Hidden = True

        BandConso.Columns("Journal_Id").Hidden = True
        BandConso.Columns("JournalResto_Cft_Plateau").Hidden = True

        grdCafetHistorique.AllowColSizing = AllowColSizing.Free

        BandJour.Columns("Jour").Width = 65
        BandJour.Columns("Total_Jour").Width = 85
        BandPassage.Columns("Journal_Usage").Width = 120
        BandPassage.Columns("Heure").Width = 68
        BandPassage.Columns("JournalResto_Borne").Width = 38
        BandPassage.Columns("Journal_Mnt_Debit").Width = 58
        BandPassage.Columns("Journal_Anomalie").Width = 140

        ' Journal_Usage shows the cafeteria usage list as a drop-down, so the stored code is
        ' displayed with its label.
        BandPassage.Columns("Journal_Usage").ValueList = ListeUsage(Appli.Cafeteria)
        BandPassage.Columns("Journal_Usage").Style = ColumnStyle.DropDownList
        BandPassage.Columns("Journal_Usage").ButtonDisplayStyle = ButtonDisplayStyle.Always

        BandJour.Columns("Total_Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        BandPassage.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        BandPassage.Columns("JournalResto_Borne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        BandConso.Columns("Conso_Qte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        BandConso.Columns("Conso_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        BandPassage.Columns("Journal_Anomalie").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
        grdCafetHistorique.RowSizing = RowSizing.AutoFree

        BandJour.Columns("Jour").SortIndicator = SortIndicator.Ascending
        BandPassage.Columns("Heure").SortIndicator = SortIndicator.Ascending

        ' Removes the Plateau column left by a previous load before adding it again, so reloading
        ' the history never adds a second Plateau column.
        BandConso.Columns.ClearUnbound()

        BandConso.Columns.Add("Plateau", rmLibelle.GetString("TS_HoteCafet.plateau"))
        BandConso.Columns("Plateau").DataType = GetType(Byte())
        BandConso.Columns("Plateau").Width = 90
        BandConso.Columns("Plateau").Editor = New Infragistics.Win.EmbeddableImageRenderer

        ' The outer loop goes over the top-level day rows, the middle loop over each day's passage
        ' rows, and the inner loop over each passage's consumption rows.
        For Each RowPassage In grdCafetHistorique.Rows
            For Each RowJour In RowPassage.ChildBands(0).Rows
                For Each RowConso In RowJour.ChildBands(0).Rows

                    ' The image is shown only when the flag is not null and converts to True.
                    ' Otherwise the cell is emptied.
                    If CBool(Not IsDBNull(RowConso.Cells("JournalResto_Cft_Plateau").Value) AndAlso CBool(RowConso.Cells("JournalResto_Cft_Plateau").Value)) = True Then
                        RowConso.Cells("Plateau").Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
                        RowConso.Cells("Plateau").Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                        grdCafetHistorique.InsertCellImage(RowConso.Cells("Plateau"), Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
                    Else
                        RowConso.Cells("Plateau").Value = DBNull.Value
                    End If

                Next RowConso
            Next RowJour
        Next RowPassage
    End Sub
    ''' <summary>
    ''' For each child row of the given row, it replaces the numeric Journal_Anomalie with the
    ''' labels of every ListAnomalieCafet item whose DataValue bit is set, one label per line. It
    ''' does nothing if the row has no children.
    ''' </summary>
    Private Sub FormatAnomalie(ByVal row As UltraGridRow)
        Dim RowJour As UltraGridRow
        Dim ValueItem As Infragistics.Win.ValueListItem
        Dim Anomalie As Long
        Dim Libelle As String

        If row.HasChild() Then

            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

            For Each RowJour In row.ChildBands(0).Rows

                ' A null, empty or "0" anomaly value becomes an empty string, and no lookup is
                ' done for it.
                If IsDBNull(RowJour.Cells("Journal_Anomalie").Value) _
                    OrElse RowJour.Cells("Journal_Anomalie").Value = "" _
                    OrElse RowJour.Cells("Journal_Anomalie").Value = "0" Then
                    RowJour.Cells("Journal_Anomalie").Value = ""
                    Continue For
                End If

                Anomalie = CLng(RowJour.Cells("Journal_Anomalie").Value)
                Libelle = ""

                For Each ValueItem In ListAnomalieCafet.ValueListItems
                    ' Several bits can be set at once, so labels are joined with line breaks. The
                    ' multi-line cell and the AutoFree row sizing set in ModifGridCafetHistorique
                    ' let them all show.
                    If Convert.IsBitTrue(Anomalie, CInt(ValueItem.DataValue)) Then
                        If Libelle <> "" Then Libelle &= vbCrLf
                        Libelle &= ValueItem.DisplayText
                    End If
                Next ValueItem

                RowJour.Cells("Journal_Anomalie").Value = Libelle
            Next

            ' Applies the edited cell values to the bound data.
            grdCafetHistorique.UpdateData()

            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)
        End If
    End Sub
#End Region
End Class
