' Lets a user open the log files of a terminal folder and shows them either as plain text or as
' report rows in a grid, and moves zipped log packs to and from a LOGS folder on FTP.
' ActualiserChemins is the hub: it stores the folder, writes each log's full path into its
' button's Tag and enables only the buttons whose file exists, and the click handlers then read
' that Tag. Each report parser builds a DataSet, binds it to grdRapport and only then calls its
' layout routine, because the layout reads the bound band's columns. grdRapport.Tag and
' txtContent.Tag hold the path of what is on screen, which the clear command uses to pick its
' file. Sending zips the logs into the temp folder and uploads them under the client's four-digit
' code folder; retrieving downloads a pack, unzips it next to the zip and repoints the whole form
' at that folder.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports Infragistics.Win.UltraWinTree
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsLook.TS_Grid
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports System.Threading
Imports System.Resources
Imports System.Reflection
Imports VELRELIA.Conversion
Imports VELRELIA.Web
Imports VELRELIA.Passe
Imports VELRELIA.Ressource
Partial Public Class frmMain
    Inherits PopupTS
    ''' <summary>
    ''' Shared by every FTP operation on the form and created in frmMain_Load; after a failed call
    ''' its GetDerniereErreur text is shown to the user.
    ''' </summary>
    Private monFTP As VELRELIA.Web.FTP_Progress
    ''' <summary>
    ''' Base remote folder; each client has a subfolder named by its code formatted to four digits,
    ''' e.g. 42 gives 0042.
    ''' </summary>
    Const SITE_FTP_LOGS As String = "ftp://ftp.example/LOGS/"
    ''' <summary>
    ''' Current log folder, written only by ActualiserChemins and reused by the clear and browse
    ''' commands to rebuild or reopen the same folder.
    ''' </summary>
    Private _RepertoireLog As String
    ''' <summary>
    ''' Loaded by InitIcones at form load and applied to directory nodes of the FTP tree, so the
    ''' tree can only be filled after that call.
    ''' </summary>
    Private FolderIcon As System.Drawing.Icon
    Private FolderOpenIcon As System.Drawing.Icon
    ''' <summary>
    ''' Last text searched with Ctrl+F; stays Nothing until the first search, which is what the F3
    ''' handler checks.
    ''' </summary>
    Dim sSearch As String

    ''' <summary>
    ''' Reads the comma-separated card journal into one row per valid line and shows it newest
    ''' first. The buyer name comes from a second file, LogTransactionCB, matched on a
    ''' transaction/authorisation/remittance key.
    ''' </summary>
    Private Sub TraiterJournalDeFondCB(sFichier As String)
        Dim drLigne As System.Data.DataRow
        Dim res As DataSet
        Dim itemCAD30 As Item
        ' Cleared first so that if the file is missing no path is left for the clear command.
        grdRapport.Tag = ""
        res = New DataSet
        res.Tables.Add("JournalDeFondCB")
        res.Tables(0).Columns.Add("DateEnregistrement", GetType(Date))
        res.Tables(0).Columns.Add("EnteteTicket", GetType(String))
        res.Tables(0).Columns.Add("DateTransac", GetType(Date))
        res.Tables(0).Columns.Add("HeureTransac", GetType(String))
        res.Tables(0).Columns.Add("Etab", GetType(String))
        res.Tables(0).Columns.Add("TypeTransac", GetType(String))
        res.Tables(0).Columns.Add("NumCommercant", GetType(String))
        res.Tables(0).Columns.Add("Siret", GetType(String))
        res.Tables(0).Columns.Add("ActiviteCommerciale", GetType(String))
        res.Tables(0).Columns.Add("TypePaiement", GetType(String))
        res.Tables(0).Columns.Add("TypeDeSite", GetType(String))
        res.Tables(0).Columns.Add("NumCB", GetType(String))
        res.Tables(0).Columns.Add("TASA", GetType(String))
        res.Tables(0).Columns.Add("DateFinValidite", GetType(String))
        res.Tables(0).Columns.Add("CodeService", GetType(String))
        res.Tables(0).Columns.Add("Cryptogramme", GetType(String))
        res.Tables(0).Columns.Add("NumMonnaie", GetType(Integer))
        res.Tables(0).Columns.Add("NumSA", GetType(Integer))
        res.Tables(0).Columns.Add("NumTransac", GetType(String))
        res.Tables(0).Columns.Add("NumRemise", GetType(String))
        res.Tables(0).Columns.Add("ModeLecture", GetType(String))
        res.Tables(0).Columns.Add("NumAutorisation", GetType(String))
        res.Tables(0).Columns.Add("CodeForcage", GetType(String))
        res.Tables(0).Columns.Add("Montant", GetType(Double))
        res.Tables(0).Columns.Add("LibMonnaie", GetType(String))
        res.Tables(0).Columns.Add("PartieFractionMonnaie", GetType(Integer))
        res.Tables(0).Columns.Add("MontantCV", GetType(Double))
        res.Tables(0).Columns.Add("LibMonnaieCV", GetType(String))
        res.Tables(0).Columns.Add("PartieFractionMonnaieCV", GetType(Integer))
        res.Tables(0).Columns.Add("MontantEstime", GetType(Double))
        res.Tables(0).Columns.Add("PiedTicket", GetType(String))
        res.Tables(0).Columns.Add("AID", GetType(String))
        res.Tables(0).Columns.Add("Label", GetType(String))
        res.Tables(0).Columns.Add("NomPrenom", GetType(String))

        If System.IO.File.Exists(sFichier) Then
            Dim ListeTransacCAD30 As ArrayList
            ListeTransacCAD30 = New ArrayList
            Dim lignes As String()
            lignes = System.IO.File.ReadAllLines(sFichier)
            Dim ligneLogCAD30 As String()
            Dim i, j As Integer
            Dim Parties As String()
            Dim sCleTransac As String
            ' Uses the path ActualiserChemins stored in the LogTransactionCB button's Tag, read
            ' even when that button is disabled; if the file is absent, no names are filled in.
            If System.IO.File.Exists(cmdLogTransactionCB.Tag) Then
                ligneLogCAD30 = System.IO.File.ReadAllLines(cmdLogTransactionCB.Tag)
                Dim transaction As Item
                transaction = Nothing
                ' Scans from the last line up: a "N° Transaction" line opens an item and the next
                ' "NOM :" line met going up, which sits above it in the file, closes it. Because
                ' of the reverse scan, items in the list run from the newest to the oldest in the
                ' file.
                For i = ligneLogCAD30.Length - 1 To 0 Step -1
                    If ligneLogCAD30(i).Contains("N° Transaction") Then
                        'on a une nouvelle transac
                        transaction = New Item
                        transaction.Code = TrouverCodeTransaction(ligneLogCAD30(i))
                        ' TrouverCodeTransaction returns "-1" when the line lacks one of the three
                        ' numbers, so that transaction is dropped and the following name line is
                        ' ignored.
                        If transaction.Code = "-1" Then
                            transaction = Nothing
                        End If
                    End If
                    If ligneLogCAD30(i).Contains("NOM :") AndAlso Not transaction Is Nothing Then
                        ' Keeps the trimmed text after the marker, e.g. "NOM :  X Y " gives "X Y";
                        ' the item is added to the list only at this point, so a transaction
                        ' without a name line is never listed.
                        transaction.Libelle = ligneLogCAD30(i).Substring(ligneLogCAD30(i).IndexOf("NOM :") + "NOM :".Length).Trim
                        ListeTransacCAD30.Add(transaction)
                        transaction = Nothing
                    End If
                Next
            End If
            For j = 0 To lignes.Length - 1
                'trouver les 33 champs
                Parties = lignes(j).Split(","c)
                ' Lines with any other field count are skipped without a message, so a field that
                ' itself contains a comma drops its whole line.
                If Parties.Length = 33 Then
                    ' Removes just one leading space from each field, the one that follows the
                    ' separator.
                    For i = 0 To Parties.Length - 1
                        If Parties(i).StartsWith(" ") Then
                            Parties(i) = Parties(i).Substring(1)
                        End If
                    Next
                    drLigne = res.Tables(0).NewRow
                    ' The text is stored in a Date column, so the DataRow converts it on
                    ' assignment and an unconvertible value raises an exception here.
                    drLigne.Item("DateEnregistrement") = Parties(0)
                    drLigne.Item("EnteteTicket") = Parties(1)
                    ' Reads DDMMYY: "150324" gives day 15, month 03 and year 2000 + 24 = 2024. Any
                    ' other length leaves the cell DBNull.
                    If Parties(2).Length = 6 Then
                        drLigne.Item("DateTransac") = New Date(CInt(2000 + CDbl(Parties(2).Substring(4, 2))), CInt(Parties(2).Substring(2, 2)), CInt(Parties(2).Substring(0, 2)))
                    End If
                    ' Reads HHMMSS into text: "093005" becomes "09:30:05"; any other length leaves
                    ' the cell empty.
                    If Parties(3).Length = 6 Then
                        drLigne.Item("HeureTransac") = Parties(3).Substring(0, 2) & ":" & Parties(3).Substring(2, 2) & ":" & Parties(3).Substring(4, 2)
                    End If
                    drLigne("Etab") = Parties(4)
                    drLigne("TypeTransac") = Parties(5)
                    drLigne("NumCommercant") = Parties(6)
                    drLigne("Siret") = Parties(7)
                    drLigne("ActiviteCommerciale") = Parties(8)
                    drLigne("TypePaiement") = Parties(9)
                    drLigne("TypeDeSite") = Parties(10)
                    drLigne("NumCB") = Parties(11)
                    drLigne("TASA") = Parties(12)
                    drLigne("DateFinValidite") = Parties(13)
                    drLigne("CodeService") = Parties(14)
                    drLigne("Cryptogramme") = Parties(15)
                    ' The IsNumeric checks on the integer and amount fields leave the typed cell
                    ' DBNull instead of failing the conversion on blank or non-numeric text.
                    If IsNumeric(Parties(16)) Then
                        drLigne("NumMonnaie") = Parties(16)
                    End If
                    If IsNumeric(Parties(17)) Then
                        drLigne("NumSA") = Parties(17)
                    End If
                    drLigne("NumTransac") = Parties(18)
                    drLigne("NumRemise") = Parties(19)
                    drLigne("ModeLecture") = Parties(20)
                    drLigne("NumAutorisation") = Parties(21)
                    drLigne("CodeForcage") = Parties(22)
                    If IsNumeric(Parties(23)) Then
                        ' The amount text is converted by the shared Conversion helper before it
                        ' is stored in the Double column.
                        drLigne("Montant") = VELRELIA.Conversion.Convert.AmountToDecimal(Parties(23))
                    End If
                    drLigne("LibMonnaie") = Parties(24)
                    If IsNumeric(Parties(25)) Then
                        drLigne("PartieFractionMonnaie") = Parties(25)
                    End If
                    If IsNumeric(Parties(26)) Then
                        drLigne("MontantCV") = VELRELIA.Conversion.Convert.AmountToDecimal(Parties(26))
                    End If
                    drLigne("LibMonnaieCV") = Parties(27)
                    If IsNumeric(Parties(28)) Then
                        drLigne("PartieFractionMonnaieCV") = Parties(28)
                    End If
                    If IsNumeric(Parties(29)) Then
                        drLigne("MontantEstime") = VELRELIA.Conversion.Convert.AmountToDecimal(Parties(29))
                    End If
                    drLigne("PiedTicket") = Parties(30)
                    drLigne("AID") = Parties(31)
                    drLigne("Label") = Parties(32)

                    ' Builds the same T…-A…-R… form as TrouverCodeTransaction, e.g. transaction
                    ' 000123, authorisation 456789, remittance 000012 give
                    ' "T000123-A456789-R000012"; digits are unchanged by that function's
                    ' upper-casing, so the two keys compare equal.
                    If Not (IsDBNull(drLigne("NumTransac")) OrElse IsDBNull(drLigne("NumRemise")) OrElse IsDBNull(drLigne("NumAutorisation"))) Then
                        sCleTransac = "T" & drLigne("NumTransac") & "-" & "A" & drLigne("NumAutorisation") & "-" & "R" & drLigne("NumRemise")
                        ' The loop does not stop at the first match, so with duplicate keys the
                        ' last item in the list wins, which is the earliest occurrence in the
                        ' LogTransactionCB file.
                        For Each itemCAD30 In ListeTransacCAD30
                            If itemCAD30.Code = sCleTransac Then
                                drLigne.Item("NomPrenom") = itemCAD30.Libelle
                            End If
                        Next
                    End If

                    ' Inserting at index 0 reverses the file order, so the last line of the
                    ' journal becomes the first grid row.
                    res.Tables(0).Rows.InsertAt(drLigne, 0)
                End If
            Next
            ' The path is kept whenever the file exists, even if no line had 33 fields.
            grdRapport.Tag = sFichier
        End If

        ' Layout runs only when rows exist, since it addresses columns of the bound band; with no
        ' rows the grid is simply unbound.
        If res.Tables(0).Rows.Count > 0 Then
            grdRapport.DataSource = res
            ModifGridRapportJournalDeFondCB()
        Else
            grdRapport.DataSource = Nothing
        End If
        grdRapport.UpdateData()
        grdRapport.Refresh()
        ' The clear command stays disabled for this journal whatever its content.
        cmdRazRapport.Enabled = False

    End Sub

    ''' <summary>
    ''' Builds the matching key for a LogTransactionCB line. Each marker is searched in the
    ''' upper-cased line and the six characters after it are taken as they are, e.g. "… N°
    ''' Transaction 000123 N° Autorisation 456789 N° Remise 000012" gives "T000123-A456789-R000012".
    ''' </summary>
    Private Function TrouverCodeTransaction(ByVal sLigne As String) As String
        'si sLigne contient  "N° Transaction " et contient des chiffres
        'sinon on renvoie "-1"
        'on renvoie T[numtransac]-A[numautorisation]-R[numremise]
        Dim i As Integer
        Dim NumTransac, NumRemise, NumAutorisation As String
        Try
            sLigne = sLigne.ToUpper
            NumTransac = ""
            NumRemise = ""
            NumAutorisation = ""

            ' The test is i > 0, so a marker at the very start of the line is treated as not
            ' found; the offset adds the length of the original marker, which upper-casing does
            ' not change.
            i = sLigne.IndexOf("N° Transaction ".ToUpper)
            If i > 0 Then
                NumTransac = "T" & sLigne.Substring(i + "N° Transaction ".Length, 6) '6 chiffres
            End If

            i = sLigne.IndexOf("N° Autorisation ".ToUpper)
            If i > 0 Then
                NumAutorisation = "A" & sLigne.Substring(i + "N° Autorisation ".Length, 6) '6 chiffres
            End If

            i = sLigne.IndexOf("N° Remise ".ToUpper)
            If i > 0 Then
                NumRemise = "R" & sLigne.Substring(i + "N° Remise ".Length, 6) '6 chiffres
            End If


            ' All three parts must be present; one missing number makes the whole line invalid.
            If NumTransac.StartsWith("T") AndAlso NumAutorisation.StartsWith("A") AndAlso NumRemise.StartsWith("R") Then
                'sLigne is valide
                Return NumTransac & "-" & NumAutorisation & "-" & NumRemise
            Else
                Return "-1"
            End If
        Catch ex As Exception
            ' Reached when fewer than six characters follow a marker and Substring throws, so
            ' short lines also yield "-1".
            Return "-1"
        End Try

    End Function

    ''' <summary>
    ''' Lays out the card journal grid; it must run after binding because it indexes band columns by
    ''' name. Captions come from the resource key "JournalDeFondCB." plus the column key, numeric
    ''' columns are right-aligned and Double columns get a two-decimal mask.
    ''' </summary>
    Private Sub ModifGridRapportJournalDeFondCB()
        Dim col As UltraGridColumn
        Dim band As UltraGridBand = grdRapport.Bands(0)
        band.ColHeaderLines = 2
        grdRapport.DefaultRowHeight = -1
        For Each col In band.Columns
            col.Header.Caption = rmLibelle.GetString("JournalDeFondCB." & col.Key)
            If col.DataType Is GetType(Integer) OrElse col.DataType Is GetType(Long) OrElse col.DataType Is GetType(Double) Then
                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            End If
            If col.DataType Is GetType(Double) Then
                col.MaskInput = "-nnnnnnnnnnn.nn"
            End If
            ' Every column is hidden first and only the nine below are shown again; the widths
            ' further down still apply to the hidden ones if they are shown later.
            col.Hidden = True
        Next

        band.Columns("DateEnregistrement").Hidden = False
        band.Columns("DateTransac").Hidden = False
        band.Columns("HeureTransac").Hidden = False
        band.Columns("NumTransac").Hidden = False
        band.Columns("NumRemise").Hidden = False
        band.Columns("NumAutorisation").Hidden = False
        band.Columns("Montant").Hidden = False
        band.Columns("LibMonnaie").Hidden = False
        band.Columns("NomPrenom").Hidden = False

        ' Shows the recording date with its time down to the second.
        band.Columns("DateEnregistrement").MaskInput = "dd/mm/yy hh:mm:ss"
        band.Columns("DateEnregistrement").Width = 110
        band.Columns("EnteteTicket").Width = 90
        band.Columns("DateTransac").Width = 60
        band.Columns("HeureTransac").Width = 55
        band.Columns("Etab").Width = 120
        band.Columns("TypeTransac").Width = 50
        band.Columns("NumCommercant").Width = 70
        band.Columns("Siret").Width = 100
        band.Columns("ActiviteCommerciale").Width = 50
        band.Columns("TypePaiement").Width = 60
        band.Columns("TypeDeSite").Width = 50
        band.Columns("NumCB").Width = 100
        band.Columns("TASA").Width = 40
        band.Columns("DateFinValidite").Width = 65
        band.Columns("CodeService").Width = 45
        band.Columns("Cryptogramme").Width = 115
        band.Columns("NumMonnaie").Width = 50
        band.Columns("NumSA").Width = 65
        band.Columns("NumTransac").Width = 80
        band.Columns("NumRemise").Width = 60
        band.Columns("ModeLecture").Width = 45
        band.Columns("NumAutorisation").Width = 85
        band.Columns("CodeForcage").Width = 50
        band.Columns("Montant").Width = 70
        band.Columns("LibMonnaie").Width = 50
        band.Columns("PartieFractionMonnaie").Width = 70
        band.Columns("MontantCV").Width = 85
        band.Columns("LibMonnaieCV").Width = 80
        band.Columns("PartieFractionMonnaieCV").Width = 80
        band.Columns("MontantEstime").Width = 65
        band.Columns("PiedTicket").Width = 100
        band.Columns("AID").Width = 100
        band.Columns("Label").Width = 90
        band.Columns("NomPrenom").Width = 105
        grdRapport.Pyjama()
    End Sub

    ''' <summary>
    ''' Reads the tab-separated SelfTrace log: the first three fields fill fixed columns and each
    ''' extra field goes into a "Traitement_n" column. Rows keep the file order, unlike the card
    ''' journal.
    ''' </summary>
    Private Sub TraiterLogSelfTrace(sFichier As String)
        Dim drLigne As System.Data.DataRow
        Dim res As DataSet
        grdRapport.Tag = ""
        res = New DataSet
        res.Tables.Add("LogSelfTrace")
        res.Tables(0).Columns.Add("DatePassage", GetType(Date))
        res.Tables(0).Columns.Add("Hote_Carte", GetType(String))
        res.Tables(0).Columns.Add("Has_Anomalie", GetType(String))
        If System.IO.File.Exists(sFichier) Then
            Dim lignes As String()
            lignes = System.IO.File.ReadAllLines(sFichier)
            Dim i, j As Integer
            Dim Parties As String()
            For i = 0 To lignes.Length - 1
                Parties = lignes(i).Split(ControlChars.Tab)
                ' Adds only the columns this line needs beyond those already present: a 5-field
                ' line on the base table adds Traitement_1 and Traitement_2 (j = 3 gives 3 + 1 - 3
                ' = 1). Shorter lines later leave their trailing cells DBNull.
                For j = res.Tables(0).Columns.Count To Parties.Length - 1
                    res.Tables(0).Columns.Add("Traitement_" & (j + 1 - 3), GetType(String))
                Next
                drLigne = res.Tables(0).NewRow
                For j = 0 To Parties.Length - 1
                    ' Fields are placed by position, so the first must convert to the DatePassage
                    ' Date column or the assignment throws.
                    drLigne(j) = Parties(j)
                    ' Only String columns get the True/False to Oui/Non translation; DatePassage
                    ' is skipped since it is a Date.
                    If res.Tables(0).Columns(j).DataType Is GetType(String) Then
                        If drLigne(j) = "True" Then
                            drLigne(j) = "Oui"
                        End If
                        If drLigne(j) = "False" Then
                            drLigne(j) = "Non"
                        End If
                    End If
                Next
                res.Tables(0).Rows.Add(drLigne)
            Next
            grdRapport.Tag = sFichier
        End If

        If res.Tables(0).Rows.Count > 0 Then
            grdRapport.DataSource = res
            ModifGridRapportLogSelfTrace()
        Else
            grdRapport.DataSource = Nothing
        End If
        grdRapport.UpdateData()
        grdRapport.Refresh()
        ' As with the card journal, this report cannot be cleared from the button.
        cmdRazRapport.Enabled = False
    End Sub
    ''' <summary>
    ''' Captions come from the resource key "LogSelfTrace." plus the column key, except the dynamic
    ''' columns, which are named from their key: "Traitement_2" becomes "Traitement n°2". No column
    ''' is hidden here.
    ''' </summary>
    Private Sub ModifGridRapportLogSelfTrace()
        Dim col As UltraGridColumn
        Dim band As UltraGridBand = grdRapport.Bands(0)
        band.ColHeaderLines = 2
        grdRapport.DefaultRowHeight = -1
        For Each col In band.Columns
            col.Header.Caption = rmLibelle.GetString("LogSelfTrace." & col.Key)
            If col.Key.StartsWith("Traitement_") Then
                col.Header.Caption = col.Key.Replace("_", " n°")
            End If
            If col.DataType Is GetType(Integer) OrElse col.DataType Is GetType(Long) OrElse col.DataType Is GetType(Double) Then
                col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            End If
            If col.DataType Is GetType(Double) Then
                col.MaskInput = "-nnnnnnnnnnn.nn"
            End If
        Next
        band.Columns("DatePassage").MaskInput = "dd/mm/yy hh:mm:ss"
        band.Columns("DatePassage").Width = 110
        band.Columns("Hote_Carte").Width = 70
        band.Columns("Has_Anomalie").Width = 65

        grdRapport.Pyjama()
    End Sub

    ''' <summary>
    ''' Points the form at a log folder: every log button's Tag gets its file path and each button
    ''' is enabled only if that file exists at this moment. Called at load, after browsing, after
    ''' clearing a file and after unzipping a pack from FTP, so button states are recomputed each
    ''' time.
    ''' </summary>
    Private Sub ActualiserChemins(ByVal sChemin As String)
        _RepertoireLog = sChemin
        txtCheminLOG.Text = _RepertoireLog
        cmdLogPostgre.Tag = _RepertoireLog & "\LogPostgre.txt"
        cmdTSVersion.Tag = _RepertoireLog & "\TSVersion.log"
        cmdLogTransactionCB.Tag = _RepertoireLog & "\LogTransactionCB.log"
        cmdJournalDeFondCB.Tag = _RepertoireLog & "\JournalDeFondCB.log"
        cmdLogCAD30.Tag = _RepertoireLog & "\LogCAD30.txt"
        cmdLogCentrale.Tag = _RepertoireLog & "\LogCentrale.txt"
        cmdLogKiosk.Tag = _RepertoireLog & "\LogKiosk.txt"
        cmdMemoire.Tag = _RepertoireLog & "\Memoire.txt"
        cmdLogMonnayeur.Tag = _RepertoireLog & "\LogMonnayeur.txt"
        cmdLogSelf.Tag = _RepertoireLog & "\LogSelf.txt"
        cmdLogSelfTrace.Tag = _RepertoireLog & "\LogSelfTrace.txt"
        cmdLogClientWinSock.Tag = _RepertoireLog & "\LogClientWinSock.txt"
        cmdLogSynchroOnLine.Tag = _RepertoireLog & "\LogSynchroOnLine.txt"
        cmdLogBackupOnLine.Tag = _RepertoireLog & "\LogBackupOnLine.txt"

        ' Enabled reflects existence only at this call; a file created later stays unreachable
        ' until the next call.
        cmdLogPostgre.Enabled = System.IO.File.Exists(cmdLogPostgre.Tag)
        cmdTSVersion.Enabled = System.IO.File.Exists(cmdTSVersion.Tag)
        cmdLogTransactionCB.Enabled = System.IO.File.Exists(cmdLogTransactionCB.Tag)
        cmdJournalDeFondCB.Enabled = System.IO.File.Exists(cmdJournalDeFondCB.Tag)
        cmdLogCAD30.Enabled = System.IO.File.Exists(cmdLogCAD30.Tag)
        cmdLogCentrale.Enabled = System.IO.File.Exists(cmdLogCentrale.Tag)
        cmdLogKiosk.Enabled = System.IO.File.Exists(cmdLogKiosk.Tag)
        cmdMemoire.Enabled = System.IO.File.Exists(cmdMemoire.Tag)
        cmdLogMonnayeur.Enabled = System.IO.File.Exists(cmdLogMonnayeur.Tag)
        cmdLogSelf.Enabled = System.IO.File.Exists(cmdLogSelf.Tag)
        cmdLogSelfTrace.Enabled = System.IO.File.Exists(cmdLogSelfTrace.Tag)
        cmdLogClientWinSock.Enabled = System.IO.File.Exists(cmdLogClientWinSock.Tag)
        cmdLogSynchroOnLine.Enabled = System.IO.File.Exists(cmdLogSynchroOnLine.Tag)
        cmdLogBackupOnLine.Enabled = System.IO.File.Exists(cmdLogBackupOnLine.Tag)

        ' Both views and their Tags are emptied so nothing from the previous folder stays shown or
        ' can be cleared by mistake.
        grdRapport.Clear()
        grdRapport.Tag = ""
        txtContent.Clear()
        txtContent.Tag = ""

        ' Flashes the path box green as feedback: Refresh paints the colour before Sleep blocks
        ' the UI thread for 100 ms, then white is restored.
        txtCheminLOG.Appearance.BackColor = Color.Green
        txtCheminLOG.Refresh()
        System.Threading.Thread.Sleep(100)
        txtCheminLOG.Appearance.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Fills the FTP tree recursively, depth first, from SITE_FTP_LOGS; with Nothing it lists the
    ''' root and adds nodes to the tree itself. It returns False as soon as any listing fails, which
    ''' aborts the whole fill while keeping the nodes already added.
    ''' </summary>
    Private Function AjouterRepertoireFtpAuTreeView(ByRef noeudParent As Infragistics.Win.UltraWinTree.UltraTreeNode) As Boolean
        Dim sRepParent As String
        Dim resFTP As DataSet
        Dim dr As DataRow
        Dim elt As frmMain.EltFtp
        Dim nouvellenode As UltraTreeNode
        sRepParent = ""
        If noeudParent IsNot Nothing Then
            ' The tree path uses backslashes and is turned into the remote sub-path; directory
            ' nodes use the name as both key and text, so the path matches the remote folders.
            sRepParent = noeudParent.FullPath.Replace("\", "/")
        End If
        ' A Nothing result means the listing failed; the caller then shows monFTP's last error.
        resFTP = monFTP.RecupererContenuRepertoire(SITE_FTP_LOGS & sRepParent, "prendre valeur dans VELRELIA.Passe.Secret", "prendre valeur dans VELRELIA.Passe.Secret")
        If resFTP Is Nothing Then
            Return False
        End If

        For Each dr In resFTP.Tables(0).Rows
            elt = New frmMain.EltFtp
            elt._Date = dr.Item("Date")
            elt._IsRepertoire = dr.Item("IsRepertoire")
            elt._Taille = dr.Item("Taille")
            elt._Nom = dr.Item("Nom")
            ' Keeps directories and only files whose name starts with "LOGS" (case-sensitive) and
            ' ends with ".zip" (any case).
            If elt._IsRepertoire OrElse (elt._Nom.StartsWith("LOGS") AndAlso elt._Nom.ToLower.EndsWith(".zip")) Then
                If dr.Item("IsRepertoire") Then
                    nouvellenode = New UltraTreeNode(dr.Item("Nom"), dr.Item("Nom"))
                    nouvellenode.Override.NodeAppearance.Image = FolderIcon.ToBitmap
                    nouvellenode.Override.ExpandedNodeAppearance.Image = FolderOpenIcon.ToBitmap
                Else
                    ' Shows the remote date and the part after the first underscore:
                    ' LOGS_0042_<stamp>.zip shows "(0042)". Split("_")(1) needs at least one
                    ' underscore in the name.
                    nouvellenode = New UltraTreeNode(dr.Item("Nom"), elt._Date.ToString("yyyy-MM-dd HH:mm") & " (" & elt._Nom.Split("_"c)(1) & ")")
                    nouvellenode.Override.NodeAppearance.Image = Nothing
                    nouvellenode.Override.ExpandedNodeAppearance.Image = Nothing
                End If
                ' The EltFtp kept in Tag lets the key handler tell directories from files.
                nouvellenode.Tag = elt
                If noeudParent Is Nothing Then
                    tvwLogsFtp.Nodes.Add(nouvellenode)
                Else
                    noeudParent.Nodes.Add(nouvellenode)
                End If
                If dr.Item("IsRepertoire") Then
                    ' Recurses into each subfolder right after adding its node, so children are
                    ' attached under it.
                    If Not AjouterRepertoireFtpAuTreeView(nouvellenode) Then
                        Return False
                    End If
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Loads the two folder icons from resources embedded in the assembly;
    ''' GetManifestResourceStream with a Type resolves the names relative to that type's namespace.
    ''' </summary>
    Private Sub InitIcones()
        Dim stream As System.IO.Stream
        Dim monType As Type = Me.GetType
        stream = monType.Module.Assembly.GetManifestResourceStream(monType, "Folder.ICO")
        FolderIcon = New System.Drawing.Icon(stream)
        stream.Close()
        stream = monType.Module.Assembly.GetManifestResourceStream(monType, "FolderOpen.ICO")
        FolderOpenIcon = New System.Drawing.Icon(stream)
        stream.Close()
    End Sub

    ''' <summary>
    ''' Finds the next occurrence of sSearch in the text view, case-sensitive, starting one
    ''' character after the current selection so repeated calls move forward, and wraps to the top
    ''' when nothing follows. Example: in "abcabc" with "bc" selected at 1, the search from 2 finds
    ''' 4; the next call searches from 5, fails, and wraps to 1.
    ''' </summary>
    Private Sub ChercherProchain()
        Dim iPos As Integer
        ' A blank or whitespace-only search does nothing; callers ensure sSearch is not Nothing
        ' before calling.
        If sSearch.Trim.Length > 0 Then
            iPos = -1
            ' The start index is only used while it stays inside the text; otherwise iPos stays -1
            ' and the search goes straight to the wrap.
            If txtContent.SelectionStart + 1 < txtContent.Text.Length Then
                iPos = txtContent.Text.IndexOf(sSearch, txtContent.SelectionStart + 1)
            End If
            If iPos = -1 Then 'pas trouvé
                'on recommence depuis le début du texte
                iPos = txtContent.Text.IndexOf(sSearch, 0)
            End If
            If iPos >= 0 Then
                txtContent.Select(iPos, sSearch.Length)
                txtContent.ScrollToCaret()
            Else
                MessageBox.Show("'" & sSearch & "' introuvable", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.None)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the backup dialog modally and returns its chosen path; the sender treats an empty
    ''' string as no backup to add.
    ''' </summary>
    Private Function ProposerJoindreSauvegarde() As String
        Dim frm As frmJoindreSauvegarde
        frm = New frmJoindreSauvegarde
        frm.ShowDialog()
        Return frm.sCheminSauvegarde
    End Function


#Region "Evènements"
    ''' <summary>
    ''' Sets up shared state before any user action: rmLibelle must exist before a grid layout reads
    ''' captions and monFTP before any FTP command.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        rmLibelle = New ResourceManager("VELRELIA.Ressources.Libelle_ConsultLog", GetType(VELRELIA.Ressources.Ressources).Assembly)
        iTotalPieces = New Dictionary(Of String, Integer)
        iTotalBillets = New Dictionary(Of String, Integer)
        monFTP = New VELRELIA.Web.FTP_Progress
        InitIcones()
        ' Les journaux sont dans le dossier local du poste (sCheminLocal de TS.CFG), à défaut dans
        ' celui du programme
        If GlobalInit.InitGlobalConfigBasic(False, False) Then
            ActualiserChemins(Variables.AppDir)
        Else
            ActualiserChemins(Application.StartupPath)
        End If
        ' Le support (Hyper) choisit le dossier et récupère les journaux des clients sur le FTP ;
        ' l'envoi sur le FTP est celui du client
        pnlRepLog.Visible = Hyper.IsHyperOk
        grpHyper.Enabled = Hyper.IsHyperOk
        lblPasDispoSiHyper.Visible = Hyper.IsHyperOk
        ' The send command is disabled exactly when the Hyper controls are enabled.
        cmdEnvoyerFTP.Enabled = Not Hyper.IsHyperOk
    End Sub

    ' Ctrl+F cherche un texte dans le journal affiché, F3 passe au suivant
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts only work while the text view is shown, not over the report grid.
        If Not txtContent.Visible Then Exit Sub
        If e.Control AndAlso e.KeyCode = Keys.F Then
            ' The previous search is offered as default; cancelling the box returns an empty
            ' string, which ChercherProchain ignores.
            sSearch = InputBox("Texte à rechercher :", Application.ProductName, sSearch)
            ChercherProchain()
        ElseIf e.KeyCode = Keys.F3 AndAlso sSearch IsNot Nothing Then
            ChercherProchain()
        End If
    End Sub

    ' Journaux texte : chaque bouton porte son fichier dans sa Tag (ActualiserChemins)
    Private Sub cmdLogTexte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTSVersion.Click, cmdLogTransactionCB.Click, cmdLogCAD30.Click, cmdLogCentrale.Click, cmdLogKiosk.Click, cmdMemoire.Click, cmdLogSelf.Click, cmdLogClientWinSock.Click, cmdLogSynchroOnLine.Click, cmdLogBackupOnLine.Click
        ' Shows a log as plain text: the grid is hidden and its Tag cleared so the clear command
        ' targets this file only.
        grdRapport.Visible = False
        grdRapport.Tag = ""
        txtContent.Visible = True
        txtContent.Text = ""
        txtContent.Tag = ""
        ' sender.Tag is read late-bound; it holds the path stored by ActualiserChemins.
        If System.IO.File.Exists(sender.Tag) Then
            txtContent.Text = System.IO.File.ReadAllText(sender.Tag)
            txtContent.Tag = sender.Tag
            ' Moves the caret to the end so the latest lines are in view.
            txtContent.Select(txtContent.TextLength, 0)
            txtContent.ScrollToCaret()
        End If
        ' Clearing is offered only when the file had content.
        cmdRazRapport.Enabled = (txtContent.TextLength > 0)
    End Sub

    ' Journaux lus en rapport dans la grille
    Private Sub cmdLogRapport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLogMonnayeur.Click, cmdJournalDeFondCB.Click, cmdLogSelfTrace.Click, cmdLogPostgre.Click
        ' Dispatches on which button raised the event; the final Else can only be cmdLogPostgre,
        ' the last of the four handled buttons.
        txtContent.Visible = False
        txtContent.Tag = ""
        grdRapport.Visible = True
        If sender Is cmdLogMonnayeur Then
            TraiterLogMonnayeur(cmdLogMonnayeur.Tag)
        ElseIf sender Is cmdJournalDeFondCB Then
            TraiterJournalDeFondCB(cmdJournalDeFondCB.Tag)
        ElseIf sender Is cmdLogSelfTrace Then
            TraiterLogSelfTrace(cmdLogSelfTrace.Tag)
        Else
            TraiterLogPostgre(cmdLogPostgre.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Un bloc par erreur SQL (BddNpgsql.LogErreur) : la ligne datée, le message, la pile
    ''' d'appels, la requête, puis la ligne d'étoiles qui le ferme.
    ''' </summary>
    Private Sub TraiterLogPostgre(ByVal sFichier As String)
        ' Rebuilds one row per error block. While drLigne is Nothing the parser waits for a line
        ' starting with a "dd/MM/yyyy HH:mm:ss" stamp, ignoring anything else; inside a block, the
        ' marker lines switch the target column and a line of stars adds the row. A block with no
        ' closing star line is not added.
        Dim res As New DataSet
        Dim drLigne As DataRow = Nothing
        Dim sColonne As String = "Message"
        Dim dDate As Date
        grdRapport.Tag = ""
        res.Tables.Add("LogPostgre")
        res.Tables(0).Columns.Add("Date", GetType(Date))
        res.Tables(0).Columns.Add("Message", GetType(String))
        res.Tables(0).Columns.Add("Pile", GetType(String))
        res.Tables(0).Columns.Add("Requete", GetType(String))
        If System.IO.File.Exists(sFichier) Then
            For Each sLigne As String In System.IO.File.ReadAllLines(sFichier)
                If drLigne Is Nothing Then
                    ' Only the first 19 characters are parsed, with the invariant culture; any
                    ' text after the stamp on that line is not stored.
                    If sLigne.Length >= 19 AndAlso Date.TryParseExact(sLigne.Substring(0, 19), "dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dDate) Then
                        drLigne = res.Tables(0).NewRow
                        drLigne("Date") = dDate
                        sColonne = "Message"
                    End If
                ElseIf sLigne.StartsWith("*****") Then
                    res.Tables(0).Rows.Add(drLigne)
                    drLigne = Nothing
                ElseIf sLigne.Trim = "Pile d'appels:" Then
                    sColonne = "Pile"
                ElseIf sLigne.Trim = "Requete:" Then
                    sColonne = "Requete"
                ElseIf sLigne.Trim.Length > 0 Then
                    ' The first text goes into an empty cell as is; later lines are joined with
                    ' CRLF, so "a" then "b" give "a" CRLF "b". Lines are stored trimmed and blank
                    ' lines are dropped.
                    drLigne(sColonne) = IIf(IsDBNull(drLigne(sColonne)), "", drLigne(sColonne) & vbCrLf) & sLigne.Trim
                End If
            Next
            grdRapport.Tag = sFichier
        End If

        If res.Tables(0).Rows.Count > 0 Then
            grdRapport.DataSource = res
            ModifGridRapportLogPostgre()
        Else
            grdRapport.DataSource = Nothing
        End If
        grdRapport.UpdateData()
        grdRapport.Refresh()
        ' Unlike the other reports, this one can be cleared as soon as it has rows.
        cmdRazRapport.Enabled = (res.Tables(0).Rows.Count > 0)
    End Sub

    ' Vide le journal affiché (texte ou rapport)
    Private Sub cmdRazRapport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRazRapport.Click
        ' Takes the path from whichever view is visible; an empty Tag means nothing was loaded
        ' from a file, so no prompt is shown.
        Dim sFichier As String = CStr(IIf(txtContent.Visible, txtContent.Tag, grdRapport.Tag))
        If sFichier <> "" AndAlso MessageBox.Show("Voulez-vous vider le fichier " & sFichier & " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Call New VELRELIA.IO.FileRW(sFichier).ClearLogFile(False)
            ' Re-scanning the folder refreshes the button states and empties both views, so the
            ' cleared content is no longer shown.
            ActualiserChemins(_RepertoireLog)
        End If
    End Sub

    Private Sub cmdParcourir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdParcourir.Click
        ' Opens on the current folder; cancelling leaves the form unchanged.
        Dim dlg As New FolderBrowserDialog
        dlg.SelectedPath = _RepertoireLog
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then ActualiserChemins(dlg.SelectedPath)
    End Sub

    ''' <summary>
    ''' Le client envoie ses journaux, avec une sauvegarde de la base s'il le veut, dans son
    ''' dossier (code client) des LOGS du FTP : LOGS_&lt;date&gt;_&lt;code&gt;.zip.
    ''' </summary>
    Private Sub cmdEnvoyerFTP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnvoyerFTP.Click
        ' Requires the configuration and the main establishment's details, since iCode2p5 names
        ' both the zip and the remote folder; on failure the report text explains why and nothing
        ' is sent.
        Dim iEtabId As Integer, sEtabNom As String = "", iCode2p5 As Integer, sRNE As String = "", sRapport As String = ""
        If Not GlobalInit.InitGlobalConfigBasic(True) Then Exit Sub
        GlobalInit.InitEtab()
        If Not Data.GetEtabPrincipalInfos(iEtabId, sEtabNom, iCode2p5, sRNE, sRapport) Then
            MessageBox.Show(sRapport, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim Fichiers As New ArrayList
        ' Same fourteen buttons as in ActualiserChemins; only files that exist now go into the
        ' zip, read from the paths in their Tags.
        For Each cmd As Infragistics.Win.Misc.UltraButton In New Infragistics.Win.Misc.UltraButton() {cmdLogPostgre, cmdTSVersion, cmdLogTransactionCB, cmdJournalDeFondCB, cmdLogCAD30, cmdLogCentrale, cmdLogKiosk, cmdMemoire, cmdLogMonnayeur, cmdLogSelf, cmdLogSelfTrace, cmdLogClientWinSock, cmdLogSynchroOnLine, cmdLogBackupOnLine}
            If System.IO.File.Exists(cmd.Tag) Then Fichiers.Add(cmd.Tag)
        Next
        Dim sSauvegarde As String = ProposerJoindreSauvegarde()
        If sSauvegarde <> "" Then Fichiers.Add(sSauvegarde)
        ' Name is LOGS_<code on four digits>_<yyyyMMdd-HHmmss>.zip, e.g. code 42 gives
        ' LOGS_0042_…; the code after the first underscore is what the FTP tree shows.
        Dim sNomZip As String = "LOGS_" & iCode2p5.ToString("0000") & "_" & Now.ToString("yyyyMMdd-HHmmss") & ".zip"
        ' The zip is built in the user's temp folder and is not removed here.
        Dim sZip As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, sNomZip)
        Call New VELRELIA.IO.ZIP().Zip(sZip, Fichiers)
        progressBar.Visible = True
        ' The upload goes into the client's four-digit folder with the same name, moving the
        ' progress bar across 0 to 100.
        Dim iRetour As FTP_Progress.RETOUR_FTP = monFTP.EnvoyerFichier(sZip, SITE_FTP_LOGS & iCode2p5.ToString("0000") & "/" & sNomZip, "prendre valeur dans VELRELIA.Passe.Secret", "prendre valeur dans VELRELIA.Passe.Secret", progressBar, 0, 100)
        progressBar.Visible = False
        If iRetour = FTP_Progress.RETOUR_FTP.OK Then
            MessageBox.Show("Les fichiers de LOGS ont été envoyés.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Erreur d'envoi des fichiers de LOGS" & vbCrLf & vbCrLf & "Détail :" & vbCrLf & monFTP.GetDerniereErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub cmdClientFtp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClientFtp.Click
        ' Only numeric input goes on; the code is then sent to the chooser and used as the
        ' four-digit folder, e.g. "42" gives 0042.
        If Not IsNumeric(txtCodeClientFtp.Text) Then
            MessageBox.Show("Veuillez saisir le code client", Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        Dim frm As New frmChoixLogClientFtp
        frm.DirLogs = SITE_FTP_LOGS
        frm.Code2p5 = CInt(txtCodeClientFtp.Text)
        frm.ShowDialog()
        ' An empty FichierChoisi means the dialog was closed without a choice.
        If frm.FichierChoisi <> "" Then
            RecupererLogsFtp(SITE_FTP_LOGS & CInt(txtCodeClientFtp.Text).ToString("0000") & "/" & frm.FichierChoisi, txtCodeClientFtp.Text)
        End If
    End Sub

    Private Sub txtCodeClientFtp_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCodeClientFtp.KeyDown
        ' Enter in the code box acts like pressing the button.
        If e.KeyCode = Keys.Enter Then cmdClientFtp.PerformClick()
    End Sub

    Private Sub cmdRefreshLogsFtp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRefreshLogsFtp.Click
        ' The tree is emptied first so a refresh does not duplicate nodes.
        tvwLogsFtp.Nodes.Clear()
        If Not AjouterRepertoireFtpAuTreeView(Nothing) Then
            MessageBox.Show("Erreur de récupération des fichiers de LOGS du FTP" & vbCrLf & vbCrLf & "Détail:" & vbCrLf & monFTP.GetDerniereErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ' Entrée récupère le pack de LOGS choisi dans l'arbre, Suppr le supprime du FTP
    Private Sub tvwLogsFtp_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tvwLogsFtp.KeyDown
        Dim noeud As UltraTreeNode = tvwLogsFtp.SelectedNode
        ' Only file nodes inside a folder react; root nodes and directories are ignored.
        If noeud Is Nothing OrElse noeud.Parent Is Nothing OrElse CType(noeud.Tag, EltFtp)._IsRepertoire Then Exit Sub
        Dim sRepertoire As String = SITE_FTP_LOGS & noeud.Parent.FullPath.Replace("\", "/")
        ' The client code is the first folder in the path, e.g. a parent path "0042" gives "0042".
        Dim sCode2p5 As String = noeud.Parent.FullPath.Split("\"c)(0)
        If e.KeyCode = Keys.Enter Then
            RecupererLogsFtp(sRepertoire & "/" & noeud.Name, sCode2p5)
        ElseIf e.KeyCode = Keys.Delete AndAlso MessageBox.Show("Voulez-vous supprimer " & noeud.Name & " du FTP ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The tree node is removed only when the server reports success, so the tree keeps
            ' matching the FTP content.
            If monFTP.SupprimerFichier(sRepertoire, noeud.Name, "prendre valeur dans VELRELIA.Passe.Secret", "prendre valeur dans VELRELIA.Passe.Secret", True) = FTP_Progress.RETOUR_FTP.OK Then
                noeud.Remove()
            Else
                MessageBox.Show("Erreur de suppression du fichier" & vbCrLf & vbCrLf & "Détail :" & vbCrLf & monFTP.GetDerniereErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ' Télécharge un pack de LOGS, le décompresse dans le dossier temporaire et l'ouvre
    Private Sub RecupererLogsFtp(ByVal sFichierDistant As String, ByVal sCode2p5 As String)
        ' Downloads to the temp folder under the remote file name and unzips into a folder named
        ' after it without ".zip", e.g. …/0042/LOGS_0042_x.zip becomes temp\LOGS_0042_x.zip and
        ' folder temp\LOGS_0042_x.
        Dim sZip As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, sFichierDistant.Substring(sFichierDistant.LastIndexOf("/") + 1))
        Dim sRepertoire As String = sZip.Substring(0, sZip.Length - 4)
        progressBar.Visible = True
        Dim iRetour As FTP_Progress.RETOUR_FTP = monFTP.TelechargerFichier(sZip, sFichierDistant, "prendre valeur dans VELRELIA.Passe.Secret", "prendre valeur dans VELRELIA.Passe.Secret", progressBar, 0, 100)
        progressBar.Visible = False
        ' A failed download stops here, before unzipping or repointing the form.
        If iRetour <> FTP_Progress.RETOUR_FTP.OK Then
            MessageBox.Show("Erreur de récupération du fichier de LOGS" & vbCrLf & vbCrLf & "Détail :" & vbCrLf & monFTP.GetDerniereErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Call New VELRELIA.IO.ZIP().Unzip(sZip, sRepertoire)
        ' The unzipped folder becomes the current log folder, so every log button now opens the
        ' client's files.
        ActualiserChemins(sRepertoire)
        AvertirSiBackupDispo(sRepertoire, sCode2p5)
    End Sub
#End Region

End Class
