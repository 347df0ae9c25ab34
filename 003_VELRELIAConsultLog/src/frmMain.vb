' Reads a coin and bill acceptor log and turns it into a report grid. TraiterLogMonnayeur scans
' the file line by line and collects the coin, bill and payout events between transaction markers
' into DataRows, held in a dictionary keyed by InfoMonnayeur. Each group is flushed into an
' "Erreurs" table when the next marker arrives. CalculTotalMonnnayeur values each row during the
' flush, and the form-level totals, reset at the start of each parse, feed the fixed totals row
' that ModifGridRapportLogMonnayeur appends after binding. grdRapport_InitializeRow colours rows
' from their Erreur and Remarque cells, while ModifGridRapportLogPostgre sets up a different
' column layout on the same grid.
Imports System.IO

Partial Public Class frmMain
    Inherits VELRELIA.Forms.PopupTS

#Region " Attributes "
    ''' <summary>
    ''' Supplies the column captions, looked up as "LogMonnayeur." or "LogPostgre." followed by the
    ''' column key.
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager
    ''' <summary>
    ''' Sum of the block differences written to "Diff.", on the same integer scale as
    ''' AmountToInteger.
    ''' </summary>
    Private iTotalEnErreur As Integer
    ''' <summary>
    ''' Sum of the Total of Espece and Cashbox rows, excluding maintenance and cancelled blocks; the
    ''' totals row shows it minus iTotalPayout.
    ''' </summary>
    Private iTotalEspece As Integer
    ''' <summary>
    ''' Sum of the Total of Payout rows outside maintenance and cancelled blocks.
    ''' </summary>
    Private iTotalPayout As Integer
    Private iTotalAPayer As Integer
    ''' <summary>
    ''' Net coin counts keyed by column name ("p5" to "p200"): insertions add and payout summaries
    ''' subtract, so a value can be negative. Both dictionaries must exist before parsing, since
    ''' TraiterLogMonnayeur calls Clear on them.
    ''' </summary>
    Private iTotalPieces As Dictionary(Of String, Integer)
    Private iTotalBillets As Dictionary(Of String, Integer)

#End Region

#Region " Private methods "
    ''' <summary>
    ''' Builds the report for one log file. "[StartTransaction]", "[InsererEncaiss" and
    ''' "[Annulation" lines are block boundaries; every other line only adds coin, bill or payout
    ''' counts to the rows of the current block.
    ''' </summary>
    Private Sub TraiterLogMonnayeur(ByVal sFichier As String)
        Dim bCoin As Boolean
        Dim bPayout As Boolean
        Dim bBillet As Boolean
        Dim iNbLigneLog As Integer
        Dim bTrans As Boolean
        Dim dtEvent As Date
        Dim bNewLine As Boolean
        Dim sMontant As String, sNbPieces As String
        Dim dRow As DataRow
        Dim isTrans As Boolean
        Dim iMontantAPayer As Integer, iMontantPayoutAdispo As Integer, iMontantInserer As Integer
        Dim sIdentifiant As String = "", sLib As String
        Dim sBillet As String
        Dim bEscrow As Boolean
        Dim isPayment As Boolean, isPayoutSummary As Boolean
        Dim iIndex As Integer
        Dim sTypePayout As String
        Dim iTotalPayoutSummary As Integer
        Dim dicMonnayeur As Dictionary(Of InfoMonnayeur, DataRow)
        Dim iCodeInfoMonnayeur As InfoMonnayeur
        Dim bShowTitle As Boolean
        Dim bTranEnCours As Boolean
        Dim bCommentaireInsertion As Boolean
        Dim bAnnulation As Boolean
        Dim iAnnulation As Integer
        Dim iInsertion As Integer

        grdRapport.Tag = "" 'On utilise le tag de la grille pour savoir si un fichier lg est déjà selectionner dans le multiselecte d'une grille d'historique

        ' Totals are reset on every call, so the totals row reflects only this file.
        iTotalEspece = 0
        iTotalEnErreur = 0
        iTotalPayout = 0
        iTotalAPayer = 0
        iTotalBillets.Clear()
        iTotalPieces.Clear()

        ' Every column except Erreur is String, so counts and amounts are stored as text and read
        ' back through CInt or AmountToInteger.
        Dim ds As New DataSet
        ds.Tables.Add("Erreurs")
        ds.Tables(0).Columns.Add("Date", GetType(String))
        ds.Tables(0).Columns.Add("Carte", GetType(String))
        ds.Tables(0).Columns.Add("p5", GetType(String))
        ds.Tables(0).Columns.Add("p10", GetType(String))
        ds.Tables(0).Columns.Add("p20", GetType(String))
        ds.Tables(0).Columns.Add("p50", GetType(String))
        ds.Tables(0).Columns.Add("p100", GetType(String))
        ds.Tables(0).Columns.Add("p200", GetType(String))
        ds.Tables(0).Columns.Add("b5", GetType(String))
        ds.Tables(0).Columns.Add("b10", GetType(String))
        ds.Tables(0).Columns.Add("b20", GetType(String))
        ds.Tables(0).Columns.Add("MntAPayer", GetType(String))
        ds.Tables(0).Columns.Add("Total", GetType(String))
        ds.Tables(0).Columns.Add("Diff.", GetType(String))
        ds.Tables(0).Columns.Add("Remarque", GetType(String))
        ds.Tables(0).Columns.Add("Erreur", GetType(Boolean))

        If File.Exists(sFichier) Then
            Dim sFileLines() As String = File.ReadAllLines(sFichier)
            If sFileLines.Length > 0 Then

                Dim sLigneLog As String
                Dim sDatas() As String
                Dim sMnt() As String
                Dim iMontant As Integer
                bPayout = False
                bBillet = False
                bCoin = False
                bShowTitle = False
                bAnnulation = False
                isTrans = False
                isPayment = False
                iMontantAPayer = 0
                iMontantInserer = 0
                iMontantPayoutAdispo = 0
                sIdentifiant = ""
                isPayoutSummary = False
                sTypePayout = ""
                iTotalPayoutSummary = 0
                dicMonnayeur = New Dictionary(Of InfoMonnayeur, DataRow)
                bTranEnCours = False
                bCommentaireInsertion = False


                ' All block state lives in the locals below and carries from line to line; the
                ' order of lines in the file therefore decides which block an event belongs to.
                For Each sLigneLog In sFileLines
                    isTrans = sLigneLog.Contains("[StartTransaction]")
                    bCommentaireInsertion = sLigneLog.Contains("[InsererEncaiss")
                    bAnnulation = sLigneLog.Contains("[Annulation")
                    iNbLigneLog += 1
                    ' Ordinary event lines skip the flush and header creation and go straight to
                    ' event parsing.
                    If Not isTrans AndAlso Not bCommentaireInsertion AndAlso Not bAnnulation Then GoTo SUITE
                    ' A boundary drops any bill still in escrow and resets the per-block amounts
                    ' used by the mismatch check.
                    bEscrow = False
                    sIdentifiant = ""
                    iMontantAPayer = 0
                    iMontantPayoutAdispo = 0
                    iMontantInserer = 0
                    ' A StartTransaction always flushes the pending rows, even if a transaction is
                    ' already open. An insertion or cancellation flushes only while a transaction
                    ' is open; otherwise it jumps to NETTOYAGE, which discards the pending rows
                    ' without adding them to the table.
                    If bCommentaireInsertion OrElse bAnnulation Then
                        If Not bTranEnCours Then GoTo NETTOYAGE
                        bTranEnCours = False
                    Else
                        If isTrans Then bTranEnCours = True
                    End If
                    ' Flushes the finished block, valuing each row and adding it to the table.
                    If dicMonnayeur.Count > 0 Then
                        For Each iCodeInfoMonnayeur In dicMonnayeur.Keys
                            dRow = dicMonnayeur(iCodeInfoMonnayeur)
                            ' Total must be computed before it is read below for the error check
                            ' and the running totals.
                            Call CalculTotalMonnnayeur(dRow)
                            ' The block's header row is shown only for a cancelled block, labelled
                            ' Annule; otherwise it is skipped and never reaches the table.
                            If iCodeInfoMonnayeur = InfoMonnayeur.NewLine Then
                                If bAnnulation Then
                                    dRow("Remarque") = InfoMonnayeur.Annule.ToString
                                Else
                                    Continue For
                                End If
                            End If
                            ' Assigned rather than summed, so the last row of the block that
                            ' carries MntAPayer sets the amount due.
                            If Not IsDBNull(dRow("MntAPayer")) Then
                                iMontantAPayer = Conversion.Convert.AmountToInteger(dRow("MntAPayer"))
                            End If
                            ' A block that contained a "[Maintenance" line is only labelled: it
                            ' gets no insertion-comment check and adds nothing to the running
                            ' totals.
                            If bShowTitle Then
                                dRow("Remarque") &= " (" & InfoMonnayeur.Maintenance.ToString & ")"
                            Else
                                'Detection des erreurs
                                sMnt = sLigneLog.Split(New Char() {"="c}, StringSplitOptions.RemoveEmptyEntries)
                                ' On an insertion comment with a single pending row, the value
                                ' after the first "=" on the line is compared, as text, with the
                                ' row's Total. When they differ, it becomes the row's MntAPayer,
                                ' is added to the amount due, and the row is marked in error.
                                If (bCommentaireInsertion AndAlso dicMonnayeur.Keys.Count = 1 AndAlso sMnt.Length > 1 AndAlso sMnt(1).Trim.Length > 0) AndAlso (Not IsDBNull(dRow("Total")) AndAlso dRow("Total").ToString <> sMnt(1)) Then
                                    dRow("MntAPayer") = sMnt(1)
                                    iMontantAPayer += Conversion.Convert.AmountToInteger(sMnt(1))
                                    dicMonnayeur(iCodeInfoMonnayeur)("Erreur") = True
                                End If
                                If Not IsDBNull(dRow("Total")) Then
                                    If iCodeInfoMonnayeur = InfoMonnayeur.Espece OrElse iCodeInfoMonnayeur = InfoMonnayeur.Cashbox Then
                                        If Not bAnnulation Then
                                            iTotalEspece += Conversion.Convert.AmountToInteger(dRow("Total"))
                                        End If
                                    End If
                                End If
                                If Not IsDBNull(dRow("Total")) AndAlso iCodeInfoMonnayeur = InfoMonnayeur.Payout AndAlso Not bAnnulation Then
                                    iTotalPayout += Conversion.Convert.AmountToInteger(dRow("Total"))
                                End If
                                If Not IsDBNull(dRow("MntAPayer")) Then
                                    If iCodeInfoMonnayeur = InfoMonnayeur.Espece OrElse iCodeInfoMonnayeur = InfoMonnayeur.Cashbox Then
                                        If Not bAnnulation Then
                                            iTotalAPayer += Conversion.Convert.AmountToInteger(dRow("MntAPayer"))
                                        End If
                                    End If
                                End If
                            End If
                            ' Per-block amounts are chosen from the Remarque text: Espece or
                            ' Cashbox rows count as inserted, BillEscrow or Payout rows as given
                            ' back.
                            If Not IsDBNull(dRow("Total")) Then
                                If dRow("Remarque") = InfoMonnayeur.Espece.ToString OrElse dRow("Remarque") = InfoMonnayeur.Cashbox.ToString Then
                                    iMontantInserer += Conversion.Convert.AmountToInteger(dRow("Total"))
                                ElseIf dRow("Remarque") = InfoMonnayeur.BillEscrow.ToString OrElse dRow("Remarque") = InfoMonnayeur.Payout.ToString Then
                                    iMontantPayoutAdispo += Conversion.Convert.AmountToInteger(dRow("Total"))
                                End If
                            End If
                            If dRow("Remarque") = InfoMonnayeur.Payout.ToString Then
                                If bAnnulation Then
                                    dRow("Remarque") &= " (Annuler)"
                                End If
                            End If
                            ' Rows are attached here; the later Erreur and Diff. updates still
                            ' show because the dictionary holds the same DataRow objects.
                            ds.Tables(0).Rows.Add(dicMonnayeur(iCodeInfoMonnayeur))
                        Next
                        ' Example: inserted 500, given back 100 and due 350 leaves a difference of
                        ' 50, so the block is flagged. A cancelled block is flagged when inserted
                        ' differs from given back, for example 500 against 300, a difference of
                        ' 200.
                        If (iMontantAPayer > 0 AndAlso iMontantInserer > 0 AndAlso Not bAnnulation AndAlso iMontantInserer - iMontantPayoutAdispo <> iMontantAPayer) OrElse (bAnnulation AndAlso iMontantInserer <> iMontantPayoutAdispo) Then
                            iIndex = 0
                            For Each iCodeInfoMonnayeur In dicMonnayeur.Keys
                                dicMonnayeur(iCodeInfoMonnayeur)("Erreur") = True
                                ' Every row of the block is marked, but only the first one
                                ' enumerated receives the difference, so iTotalEnErreur counts it
                                ' once.
                                If iIndex = 0 Then
                                    If bAnnulation Then
                                        dicMonnayeur(iCodeInfoMonnayeur)("Diff.") = Conversion.Convert.AmountToDecimal(iMontantInserer - iMontantPayoutAdispo)
                                        iTotalEnErreur += iMontantInserer - iMontantPayoutAdispo
                                    Else
                                        dicMonnayeur(iCodeInfoMonnayeur)("Diff.") = Conversion.Convert.AmountToDecimal(iMontantInserer - iMontantPayoutAdispo - iMontantAPayer)
                                        iTotalEnErreur += iMontantInserer - iMontantPayoutAdispo - iMontantAPayer
                                    End If
                                End If
                                iIndex += 1
                            Next
                        End If
                    End If

' Starts a new block. The boundary line becomes its header row, which is not attached to the table
' until a flush.
NETTOYAGE:
                    dicMonnayeur.Clear()
                    bShowTitle = False

                    dRow = ds.Tables(0).NewRow
                    ' The first two space-separated tokens of the line are taken as the date and
                    ' time.
                    sDatas = sLigneLog.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    If sDatas.Length > 1 Then
                        dRow("Date") = sDatas(0) & " " & sDatas(1)
                    End If
                    If sLigneLog.Contains("MntAPayer=") Then
                        dRow("MntAPayer") = GetDataMonnayeur(sLigneLog, "MntAPayer")
                    End If
                    If sLigneLog.Contains("Hote_Carte") Then
                        sDatas = sLigneLog.Split("=")
                        dRow("Carte") = GetDataMonnayeur(sLigneLog, "Hote_Carte")
                    End If
                    dRow("Remarque") = InfoMonnayeur.NewLine
                    dicMonnayeur.Add(InfoMonnayeur.NewLine, dRow)

SUITE:
                    ' Both routing messages count as inserted coins on the Espece row; the flag
                    ' names do not decide the meaning.
                    bPayout = sLigneLog.Contains("Coin Routed to Cashbox")
                    bCoin = sLigneLog.Contains("Coin Routed To Tube/Hopper")
                    If Not bShowTitle Then
                        bShowTitle = sLigneLog.Contains("[Maintenance")
                    End If
                    If bCoin OrElse bPayout Then
                        sNbPieces = ""
                        iCodeInfoMonnayeur = InfoMonnayeur.Espece
                        dRow = GetRowMonnayeur(dicMonnayeur, ds, iCodeInfoMonnayeur)
                        '-------------------------------------
                        sDatas = sLigneLog.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        ' The coin value is the last token with commas removed. The Integer round
                        ' trip drops leading zeros, so "0,50" becomes "050", then 50, then "p50".
                        sNbPieces = sDatas(sDatas.Length - 1)
                        iMontant = sNbPieces.Replace(",", "")
                        sNbPieces = iMontant.ToString
                        sNbPieces = "p" & sNbPieces
                        dRow("Remarque") = iCodeInfoMonnayeur.ToString
                        '---------------------------------------------------
                        If dRow.Table.Columns.Contains(sNbPieces) Then
                            If IsDBNull(dRow(sNbPieces)) Then
                                dRow(sNbPieces) = 1
                            Else
                                dRow(sNbPieces) += 1
                            End If
                            If Not bShowTitle Then
                                If iTotalPieces.ContainsKey(sNbPieces) Then
                                    iTotalPieces(sNbPieces) += 1
                                Else
                                    iTotalPieces.Add(sNbPieces, 1)
                                End If
                            End If
                        End If
                    End If
                    ' Runs on lines after a "Payout Summary" line. bBillet stays True while the
                    ' following lines carry a "Type: n" marker, and the last token of each is the
                    ' number of coins paid out.
                    If isPayoutSummary OrElse bBillet Then
                        sNbPieces = ""
                        sTypePayout = "0"
                        bBillet = True
                        '-------------------------------------
                        sDatas = sLigneLog.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        sTypePayout = sDatas(sDatas.Length - 1)
                        dRow = GetRowMonnayeur(dicMonnayeur, ds, InfoMonnayeur.Payout)
                        '---------------------------------------------------
                        If sLigneLog.Contains("Type: 0") Then
                            sNbPieces = "p5"
                        ElseIf sLigneLog.Contains("Type: 1") Then
                            sNbPieces = "p10"
                        ElseIf sLigneLog.Contains("Type: 2") Then
                            sNbPieces = "p20"
                        ElseIf sLigneLog.Contains("Type: 3") Then
                            sNbPieces = "p50"
                        ElseIf sLigneLog.Contains("Type: 4") Then
                            sNbPieces = "p100"
                        ElseIf sLigneLog.Contains("Type: 5") Then
                            sNbPieces = "p200"
                        Else
                            ' A line with no Type marker ends the summary.
                            bBillet = False
                        End If
                        If bBillet Then
                            If CInt(sTypePayout) > 0 Then
                                If IsDBNull(dRow(sNbPieces)) Then
                                    dRow(sNbPieces) = CInt(sTypePayout)
                                Else
                                    dRow(sNbPieces) = CInt(dRow(sNbPieces)) + CInt(sTypePayout)
                                End If
                            End If
                            dRow("Remarque") = InfoMonnayeur.Payout
                            ' Paid-out coins reduce the net coin totals; a denomination not yet
                            ' seen starts negative.
                            If Not bShowTitle AndAlso CInt(sTypePayout) > 0 Then
                                If iTotalPieces.ContainsKey(sNbPieces) Then
                                    iTotalPieces(sNbPieces) -= CInt(sTypePayout)
                                Else
                                    iTotalPieces.Add(sNbPieces, 0 - CInt(sTypePayout))
                                End If
                            End If
                        End If
                    End If
                    ' Set after the summary block above, so the marker takes effect from the next
                    ' line.
                    isPayoutSummary = sLigneLog.Contains("Payout Summary")
                    ' The last token of the escrow line is kept and compared with the last token
                    ' of the following Accepted or Returned line.
                    If sLigneLog.Contains("BV - Note Escrow") Then
                        bEscrow = True
                        sDatas = sLigneLog.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        sIdentifiant = sDatas(sDatas.Length - 1)
                    End If
                    If bEscrow Then
                        sDatas = sLigneLog.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        If sLigneLog.Contains("BV - Note Accepted") Then
                            bEscrow = False
                            sBillet = sDatas(sDatas.Length - 1)
                            ' A matching acceptance is counted on the Espece row (or BillEscrow if
                            ' present); a non-matching one goes to a separate row under
                            ' BillAccept.
                            If sIdentifiant = sDatas(sDatas.Length - 1) Then
                                If dicMonnayeur.ContainsKey(InfoMonnayeur.BillEscrow) Then
                                    dRow = dicMonnayeur(InfoMonnayeur.BillEscrow)
                                Else
                                    dRow = GetRowMonnayeur(dicMonnayeur, ds, InfoMonnayeur.Espece)
                                End If
                            Else
                                dRow = ds.Tables(0).NewRow
                                dicMonnayeur.Add(InfoMonnayeur.BillAccept, dRow)
                            End If
                            ' Codes "1", "2" and "3" map to b5, b10 and b20; any other code adds
                            ' no count to the row.
                            Select Case sBillet
                                Case "1"
                                    sBillet = "b5"
                                    If IsDBNull(dRow("b5")) Then
                                        dRow("b5") = 1
                                    Else
                                        dRow("b5") += 1
                                    End If
                                Case "2"
                                    sBillet = "b10"
                                    If IsDBNull(dRow("b10")) Then
                                        dRow("b10") = 1
                                    Else
                                        dRow("b10") += 1
                                    End If
                                Case "3"
                                    sBillet = "b20"
                                    If IsDBNull(dRow("b20")) Then
                                        dRow("b20") = 1
                                    Else
                                        dRow("b20") += 1
                                    End If
                            End Select
                            dRow("Remarque") = InfoMonnayeur.Espece
                            sIdentifiant = ""
                            If Not bShowTitle Then
                                If iTotalBillets.ContainsKey(sBillet) Then
                                    iTotalBillets(sBillet) += 1
                                Else
                                    iTotalBillets.Add(sBillet, 1)
                                End If
                            End If
                        ElseIf sLigneLog.Contains("BV - Note Returned") Then
                            ' A returned bill only ends the escrow when its token matches;
                            ' otherwise escrow stays open for a later line.
                            If sIdentifiant = sDatas(sDatas.Length - 1) Then
                                bEscrow = False
                                sIdentifiant = ""
                            End If
                        End If
                    End If
                Next
            End If
            ' The tag is set whenever the file exists, even when the file is empty or yields no
            ' rows.
            grdRapport.Tag = sFichier
        End If

        If ds.Tables(0).Rows.Count > 0 Then
            ' Removing before adding keeps the handler attached once, however many files are
            ' loaded.
            RemoveHandler grdRapport.InitializeRow, AddressOf grdRapport_InitializeRow
            AddHandler grdRapport.InitializeRow, AddressOf grdRapport_InitializeRow
            grdRapport.DataSource = ds
            Call ModifGridRapportLogMonnayeur()
        Else
            grdRapport.DataSource = Nothing
        End If

        grdRapport.UpdateData()
        grdRapport.Refresh()
        ' Enabled only when the parse produced at least one row.
        cmdRazRapport.Enabled = (ds.Tables(0).Rows.Count > 0)
    End Sub


    ''' <summary>
    ''' Ligne du bloc en cours pour ce type d'information : créée à la première pièce ou au
    ''' premier billet du type, puis reprise.
    ''' </summary>
    Private Function GetRowMonnayeur(ByVal dicMonnayeur As Dictionary(Of InfoMonnayeur, DataRow), ByVal ds As DataSet, ByVal iCodeInfoMonnayeur As InfoMonnayeur) As DataRow
        ' New rows come from NewRow and stay detached until the block is flushed, so an abandoned
        ' block leaves no trace in the table.
        If Not dicMonnayeur.ContainsKey(iCodeInfoMonnayeur) Then
            dicMonnayeur.Add(iCodeInfoMonnayeur, ds.Tables(0).NewRow)
        End If
        Return dicMonnayeur(iCodeInfoMonnayeur)
    End Function

    ''' <summary>
    ''' Valeur d'un champ "Cle=Valeur" d'une ligne du journal (jusqu'à l'espace suivant).
    ''' </summary>
    Private Function GetDataMonnayeur(ByVal sLigneLog As String, ByVal sCle As String) As String
        ' Takes the first occurrence of the key. For example, "MntAPayer=350 Hote_Carte=7" with
        ' key MntAPayer gives "350"; a missing key gives an empty string.
        Dim iPos As Integer = sLigneLog.IndexOf(sCle & "=")
        If iPos < 0 Then Return ""
        Return sLigneLog.Substring(iPos + sCle.Length + 1).Split(" "c)(0).Trim
    End Function

    ''' <summary>
    ''' Total de la ligne : pièces (p5 à p200, en centimes) et billets (b5 à b20, en unités),
    ''' dans l'unité de AmountToDecimal. Une ligne sans pièce ni billet garde un total vide.
    ''' </summary>
    Private Sub CalculTotalMonnnayeur(ByVal dRow As DataRow)
        Dim iTotal As Integer = 0
        Dim bValeur As Boolean = False
        For Each sColonne As String In New String() {"p5", "p10", "p20", "p50", "p100", "p200", "b5", "b10", "b20"}
            If Not IsDBNull(dRow(sColonne)) Then
                bValeur = True
                ' Coins are weighted by their face value and bills by their value times 100. For
                ' example, p50 = 3 and b10 = 1 give 150 + 1000 = 1150.
                iTotal += CInt(dRow(sColonne)) * CInt(sColonne.Substring(1)) * IIf(sColonne.StartsWith("b"), 100, 1)
            End If
        Next
        If bValeur Then dRow("Total") = Conversion.Convert.AmountToDecimal(iTotal)
    End Sub

    Private Sub grdRapport_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs)
        ' Static, so the shade persists between calls and from one loaded file to the next.
        Static cCouleur As Color

        ' Only grids built with the Erreur column are styled; other layouts are left untouched.
        If e.Row.Cells.Exists("Erreur") Then
            If Not IsDBNull(e.Row.Cells("Erreur").Value) AndAlso e.Row.Cells("Erreur").Value = True Then
                e.Row.Appearance.ForeColor = Color.Red
                e.Row.Cells("Diff.").ToolTipText = "Différence entre le montant payé et le montant inséré ou retour de monnaie erroné"
            Else
                If Not IsDBNull(e.Row.Cells("Remarque").Value) Then
                    ' Maintenance is tested first, so a row whose Remarque carries the Maintenance
                    ' suffix gets that colour even when it also names Payout or Espece.
                    If e.Row.Cells("Remarque").Text.Contains(InfoMonnayeur.Maintenance.ToString) Then
                        e.Row.Appearance.ForeColor = Color.LightSalmon
                    ElseIf e.Row.Cells("Remarque").Text.Contains(InfoMonnayeur.Payout.ToString) Then
                        e.Row.Appearance.ForeColor = Color.DarkViolet
                    ElseIf e.Row.Cells("Remarque").Text.Contains(InfoMonnayeur.Espece.ToString) Then
                        e.Row.Appearance.ForeColor = Color.Green
                    ElseIf e.Row.Cells("Remarque").Text.Contains(InfoMonnayeur.Annule.ToString) Then
                        e.Row.Appearance.ForeColor = Color.Gray
                    End If
                End If
            End If

            Dim cPair As Color = Color.FromArgb(255, 236, 243, 249)
            Dim cImpair As Color = Color.FromArgb(255, 255, 255, 255)

            ' Only rows with a Date switch the shade, so undated rows keep the shade of the last
            ' dated row. The default Color differs from cImpair, so the first dated row gets
            ' cImpair.
            If Not IsDBNull(e.Row.Cells("Date").Value) Then
                cCouleur = IIf(cCouleur = cImpair, cPair, cImpair)
            End If
            e.Row.Appearance.BackColor = cCouleur
        End If
    End Sub

    ''' <summary>
    ''' Formats the grid after binding and appends a fixed totals row built from the form-level
    ''' totals.
    ''' </summary>
    Private Sub ModifGridRapportLogMonnayeur()
        Dim uBand As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim uRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim sPieces As String, sBillets As String

        uBand = grdRapport.Bands(0)
        uBand.ColHeaderLines = 1
        grdRapport.DefaultRowHeight = 20

        uBand.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

        For Each oColumn In uBand.Columns
            ' Each caption comes from the resources as "LogMonnayeur." followed by the column key.
            oColumn.Header.Caption = rmLibelle.GetString("LogMonnayeur." & oColumn.Key)
            oColumn.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        Next
        uBand.Columns("Erreur").Hidden = True
        uBand.Columns("Date").MaskInput = "dd/mm/yy hh:mm:ss"
        uBand.Columns("Date").Width = 110
        uBand.Columns("Carte").Width = 55
        uBand.Columns("MntAPayer").Width = 55
        uBand.Columns("Total").Width = 55
        uBand.Columns("p5").Width = 45
        uBand.Columns("p10").Width = 45
        uBand.Columns("p20").Width = 45
        uBand.Columns("p50").Width = 45
        uBand.Columns("p100").Width = 45
        uBand.Columns("p200").Width = 45
        uBand.Columns("b5").Width = 45
        uBand.Columns("b10").Width = 45
        uBand.Columns("b20").Width = 45
        uBand.Columns("Diff.").Width = 50
        uBand.Columns("Date").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        uBand.Columns("Remarque").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
        uBand.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        uBand.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        grdRapport.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        ' AddNew adds the totals row through the grid's bound data, so it must run after
        ' DataSource is set.
        uRow = uBand.AddNew
        uRow.Fixed = True
        uRow.CellAppearance.BackColor = Color.Bisque
        uRow.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        uRow.Cells("Date").Value = "TOTAUX"
        ' Net cash: inserted coins and bills minus payouts, on the same scale as the row totals.
        uRow.Cells("Total").Value = Conversion.Convert.AmountToDecimal(iTotalEspece - iTotalPayout)
        uRow.Cells("Total").ToolTipText = "Montant réellement encaissé, hors mode Maintenance"
        For Each sPieces In iTotalPieces.Keys
            ' The denomination is read back from the key, so "p50" with a net count of 4 gives an
            ' amount of 200 before AmountToDecimal.
            uRow.Cells(sPieces).Value = Conversion.Convert.AmountToDecimal(iTotalPieces(sPieces) * CInt(sPieces.Substring(1)))
            uRow.Cells(sPieces).ToolTipText = "Montant réellement encaissé, hors mode Maintenance"
        Next
        For Each sBillets In iTotalBillets.Keys
            ' Bills use the same times-100 weight as CalculTotalMonnnayeur, so "b10" with a count
            ' of 2 gives 2000.
            uRow.Cells(sBillets).Value = Conversion.Convert.AmountToDecimal(iTotalBillets(sBillets) * CInt(sBillets.Substring(1)) * 100)
            uRow.Cells(sBillets).ToolTipText = "Montant réellement encaissé, hors mode Maintenance"
        Next
        ' Keeps the totals row pinned at the bottom while the other rows scroll.
        uBand.Override.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Bottom
    End Sub

    ''' <summary>
    ''' Lays out the grid for a source with Date, Message, Pile and Requete columns, using taller
    ''' rows for multi-line text.
    ''' </summary>
    Private Sub ModifGridRapportLogPostgre()
        Dim uBand As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

        uBand = grdRapport.Bands(0)
        uBand.ColHeaderLines = 1

        grdRapport.DefaultRowHeight = 80

        For Each oColumn In uBand.Columns
            ' Captions use the "LogPostgre." resource prefix; a bound column without those named
            ' above still gets a caption lookup.
            oColumn.Header.Caption = rmLibelle.GetString("LogPostgre." & oColumn.Key)
            oColumn.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
        Next
        uBand.Columns("Date").MaskInput = "dd/mm/yy hh:mm:ss"
        uBand.Columns("Date").Width = 110
        uBand.Columns("Message").Width = 350
        uBand.Columns("Pile").Width = 400
        uBand.Columns("Requete").Width = 500

        grdRapport.Pyjama()
    End Sub
#End Region

End Class ' frmMain
