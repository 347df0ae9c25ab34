' A user control that shows one SD-card badge or log file in a list view, or follows a remote
' Teambox log file live in a text box, depending on TypeBadge. The download and delete buttons
' only raise events for the hosting form. ReadFile then parses a file that must already be in the
' temp folder, fills the list and deletes that copy. For LogTeambox, StartTailLog connects to the
' remote share and starts a background thread running TailLogFile, which polls the file each
' second and pushes new lines through AppendLogTeambox. _EndThread is the stop flag shared between
' StartTailLog, StopTailLog and that thread, and _IpTeambox keeps the host so a new log choice can
' restart tailing.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Public Class ControlContentFile
    ''' <summary>
    ''' SD-card file names, picked by FileName from the current badge type.
    ''' </summary>
    Private Const FILE_BADGES As String = "passages.csv"
    Private Const FILE_BADGES_ACCEPT As String = "accept.csv"
    Private Const FILE_BADGES_REFU As String = "refu.csv"
    Private Const FILE_LOGS As String = "log.txt"

#Region "Membres privées"
    Private _IpTeambox As String = ""
    ''' <summary>
    ''' Stop flag shared with the tail thread: True asks it to leave its loop, and the thread sets
    ''' it back to False on exit, which StartTailLog's wait loop watches for.
    ''' </summary>
    Private _EndThread As Boolean = False
    Private ThreadLog As Threading.Thread
    ''' <summary>
    ''' Current display mode; it drives FileName, FullPath, which controls are visible and how
    ''' ReadFile parses each line.
    ''' </summary>
    Private typeDeBadge As EnumTypeBadge = EnumTypeBadge.Tous
    Private modeExpert As Boolean
#End Region

#Region "Events"
    Public Delegate Sub DeleteHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub DownloadHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub DownloadStopHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Event DownloadClick As DownloadHandler
    Public Event DownloadStopClick As DownloadStopHandler
    ''' <summary>
    ''' Declared with DownloadHandler rather than DeleteHandler; both delegates have the same
    ''' (sender, EventArgs) signature.
    ''' </summary>
    Public Event DeleteClick As DownloadHandler
#End Region

#Region "Propriétés"

    <Description("Titre des logs"), Browsable(True)> _
Public Property Titre() As String
        Get
            Return lblTitre.Text
        End Get
        Set(ByVal value As String)
            lblTitre.Text = value
        End Set
    End Property

    <Description("Type de badge à afficher"), Browsable(True), DefaultValue(EnumTypeBadge.Tous)> _
Public Property TypeBadge() As EnumTypeBadge
        Get
            Return typeDeBadge
        End Get
        Set(ByVal value As EnumTypeBadge)
            ' Only LogTeambox shows the filter panel and text box; every other type shows the list
            ' view instead.
            typeDeBadge = value
            pnlFiltre.Visible = value = EnumTypeBadge.LogTeambox
            txtLogs.Visible = pnlFiltre.Visible
            lsvBadges.Visible = Not pnlFiltre.Visible
            cmdDownload.Visible = True

            Select Case value
                Case EnumTypeBadge.Tous
                    lblTitre.Text = "Tous"
                Case EnumTypeBadge.Accept
                    lblTitre.Text = "Badges acceptés"
                    ' Accept hides column index 3 by giving it zero width.
                    lsvBadges.Columns.Item(3).Width = 0
                Case EnumTypeBadge.Refu
                    lblTitre.Text = "Badges refusés"
                Case EnumTypeBadge.LogTeambox
                    lblTitre.Text = "Logs Teambox"
                Case EnumTypeBadge.Logs
                    lblTitre.Text = ""
                    ' Logs reuses column 1 for the message, stretches it over the control width
                    ' left after column 0, and removes column 2, changing the columns in place.
                    lsvBadges.Columns.Item(1).Text = "Logs"
                    lsvBadges.Columns.Item(1).Width = Width - lsvBadges.Columns.Item(0).Width
                    lsvBadges.Columns.RemoveAt(2)
            End Select
        End Set
    End Property

    <Browsable(True), DefaultValue(False), _
    Description("Affiche les controles de maintenance en mode Expert")> _
Public Property Expert() As Boolean
        Get
            Return modeExpert
        End Get
        Set(ByVal value As Boolean)
            modeExpert = value
            cmdDelete.Enabled = modeExpert
        End Set
    End Property

    <Description("Nom du fichier de traitement sur la carte SD"), Browsable(False)> _
    Public ReadOnly Property FileName() As String
        Get
            ' LogTeambox has no SD-card file, so it falls through to the empty string, as FullPath
            ' does.
            Select Case typeDeBadge
                Case EnumTypeBadge.Tous : Return FILE_BADGES
                Case EnumTypeBadge.Accept : Return FILE_BADGES_ACCEPT
                Case EnumTypeBadge.Refu : Return FILE_BADGES_REFU
                Case EnumTypeBadge.Logs : Return FILE_LOGS
                Case Else
                    Return ""
            End Select
        End Get
    End Property


    <Description("Chemin complet du fichier sur la SD"), Browsable(False)> _
     Public ReadOnly Property FullPath() As String
        Get
            ' Badge files live under the CARTES folder and the log file at the card root, e.g.
            ' Refu gives "CARTES/refu.csv" and Logs gives "log.txt".
            Select Case typeDeBadge
                Case EnumTypeBadge.Tous, EnumTypeBadge.Refu, EnumTypeBadge.Accept
                    Return "CARTES/" & FileName
                Case EnumTypeBadge.Logs
                    Return FileName
                Case Else
                    Return ""
            End Select
        End Get
    End Property

#End Region

#Region "Events Controls"
    Private Sub ControlContentFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Selects the first entry so cboLogFile.Text names a file before any tail or download
        ' starts; the combo needs at least one item.
        cboLogFile.SelectedIndex = 0
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        'supprime les fichiers
        OnDeleteClick(e)
    End Sub

    ''' <summary>
    ''' Three cases: a button showing "Annuler" raises the stop event; LogTeambox copies the chosen
    ''' remote log locally and opens it; any other type switches the button to cancel and raises
    ''' DownloadClick.
    ''' </summary>
    Private Sub cmdDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownload.Click
        Dim cheminFile1 As String
        Dim cheminFile As String

        If cmdDownload.Text.Equals("Annuler") Then 'annule  telechargement des fichiers badges(teste Aigle)
            OnDownloadStopClick(e)
        ElseIf typeDeBadge = EnumTypeBadge.LogTeambox Then 'telecharger un fichier log memoire de teambox
            Try

                cheminFile1 = "\\" & _IpTeambox & "\logs\tomcat"
                cheminFile = cheminFile1 & "\" & cboLogFile.Text()
                Cursor.Current = Cursors.WaitCursor
                If File.Exists(cheminFile) Then
                    ' The file is checked before the share connection is made; a false connection
                    ' result becomes an exception caught below.
                    If VELRELIA.IO.Samba.Connecter(cheminFile1, "<USER>", "WORKGROUP", "<PASSWORD>") Then
                        'Connexion ok 
                        Dim contents As String
                        ' The temp copy is overwritten each time, read as UTF-8, rewritten in the
                        ' system default encoding, then opened with Notepad's /a switch so it
                        ' reads as ANSI.
                        Dim tempsDir As String = Path.GetTempPath()
                        'copie du fichier
                        File.Copy(cheminFile1 & "\" & cboLogFile.Text(), tempsDir & cboLogFile.Text(), True)
                        contents = File.ReadAllText(tempsDir & cboLogFile.Text(), Encoding.UTF8)


                        ' Convert encoding UTF-8 to Default
                        File.WriteAllText(tempsDir & cboLogFile.Text(), contents, Encoding.Default)
                        Process.Start("notepad.exe", "/a " & tempsDir & cboLogFile.Text())
                    Else
                        Throw New Exception("Connexion impossible à " & cheminFile1)
                    End If
                Else
                    Throw New Exception("Impossible de trouver le fichier '" & cheminFile & "'.")
                End If
            Catch ex As Exception
                ' Every failure here, including the two thrown above, is shown to the user, and
                ' Finally restores the cursor.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Cursor.Current = Cursors.Default
            End Try

        Else
            cmdDownload.Text = "Annuler"
            cmdDownload.Image = My.Resources.Resources.offsortie
            OnDownloadClick(e)
        End If
        ' Runs after every branch, so the button shows the refresh image and "Télécharger" when
        ' the handler returns.
        cmdDownload.Image = My.Resources.Resources.refresh
        cmdDownload.Text = "Télécharger"
    End Sub

    Private Sub cboLogFile_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLogFile.DropDownClosed
        'redemarre en cas de changement de fichier 
        Dim IpTeambox As String = _IpTeambox
        ' The host is cleared here and passed again to StartTailLog, which stops the running tail
        ' and starts one on the newly chosen file.
        _IpTeambox = ""
        StartTailLog(IpTeambox)
    End Sub

    Private Sub cmdPlayPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlayPause.Click
        ' A Tag of Nothing means playing. One click sets "Pause" and the play icon, the next
        ' clears Tag and shows pause. TailLogFile only reads while Tag is Nothing and keeps its
        ' offset, so lines written during a pause appear on resume.
        cmdPlayPause.Image = IIf(cmdPlayPause.Tag Is Nothing, My.Resources.play, My.Resources.pause)
        cmdPlayPause.Tag = IIf(cmdPlayPause.Tag Is Nothing, "Pause", Nothing)
    End Sub
#End Region

#Region "Procedures et fonctions private"
    Private Delegate Sub AppendLogTeamboxDelegate(ByVal text As String)

    ''' <summary>
    ''' Called from the tail thread; Invoke runs it again on the UI thread and blocks the caller
    ''' until the text is appended.
    ''' </summary>
    Private Sub AppendLogTeambox(ByVal text As String)
        If txtLogs.InvokeRequired Then
            Invoke(New AppendLogTeamboxDelegate(AddressOf AppendLogTeambox), text)
        Else
            txtLogs.AppendText(text)
        End If
    End Sub

    ''' <summary>
    ''' Thread body: it starts from at most the last 1024 bytes, then each second reopens the file
    ''' shared for read/write, reads from the saved offset to the end, keeps matching lines and
    ''' appends them in one call. The offset then moves to the size measured before reading. On
    ''' leaving the loop it resets _EndThread to False.
    ''' </summary>
    Private Sub TailLogFile(ByVal filePath As String)
        Dim ReadLength As Integer
        Dim lastOffset As Integer
        Dim fi As FileInfo
        Dim stream As FileStream
        Dim line As String
        Dim reader As StreamReader
        Dim lignesAffichage As String

        Try
            ' set the file
            fi = New FileInfo(filePath)

            'on lit le fichier par lot de 1024 
            lastOffset = fi.Length - 1024
            ' A 300-byte file gives -724, clamped to 0 so the whole file shows; a 5000-byte file
            ' starts at 3976, possibly mid-line.
            If lastOffset < 0 Then lastOffset = 0

            AppendLogTeambox(vbNewLine & vbNewLine)

            ' monitoring
            Do While Not Me.IsDisposed AndAlso Not _EndThread

                Try
                    ' get the ne file size
                    fi.Refresh()
                    ' The length taken here becomes the next starting offset once this cycle's
                    ' lines are shown.
                    ReadLength = fi.Length

                    ' something new has been written
                    If cmdPlayPause.Tag Is Nothing Then
                        'lecture du fichier
                        stream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

                        ' seek to the last line
                        stream.Seek(lastOffset, SeekOrigin.Begin)

                        'affiche le fichier
                        lignesAffichage = ""
                        reader = New StreamReader(stream, Encoding.UTF8)
                        ' Also checks _EndThread so a stop request ends reading partway through
                        ' the file.
                        Do While (Not reader.EndOfStream) AndAlso Not _EndThread
                            line = reader.ReadLine()

                            'enleve le caractère de fin de chaine
                            'selon la VM :  http://www.vbforums.com/showthread.php?69673-trailing-null-characters
                            line = line.TrimEnd(Chr(0))

                            ' Case-insensitive substring filter with the filter text trimmed, so "
                            ' Error " matches "ERROR: timeout"; a blank filter keeps every line.
                            If txtFiltre.Text.Trim.Length > 0 Then
                                Dim lineFilter As String = line.ToLower
                                Dim filter As String = txtFiltre.Text.ToLower.Trim

                                If lineFilter.Contains(filter) Then
                                    'Found!
                                Else
                                    Continue Do
                                End If
                            Else
                                'no filter
                            End If

                            ' Lines are gathered into one string so the text box gets a single
                            ' append per cycle.
                            lignesAffichage &= line & vbNewLine
                        Loop
                        reader.Close()
                        stream.Close()

                        'evite le repaing de la windows form
                        AppendLogTeambox(lignesAffichage)

                        ' save it
                        lastOffset = ReadLength
                    End If

                    'on dort 1 seconde
                    Threading.Thread.Sleep(1000)

                Catch ex As Exception
                    ' Any error in a cycle waits a second and retries rather than ending the
                    ' thread.
                    Threading.Thread.Sleep(1000)
                End Try

            Loop

            ' exit
            _EndThread = False

        Catch ex As Exception
            ' Errors outside the loop are written into the log text box itself.
            AppendLogTeambox(ex.Message)
        End Try
    End Sub
#End Region

#Region "Procedures et fonctions public"

    Protected Overloads Sub OnDownloadClick(ByVal e As EventArgs)
        RaiseEvent DownloadClick(Me, e)
    End Sub
    Protected Overloads Sub OnDownloadStopClick(ByVal e As EventArgs)
        RaiseEvent DownloadStopClick(Me, e)
    End Sub
    Protected Overloads Sub OnDeleteClick(ByVal e As EventArgs)
        RaiseEvent DeleteClick(Me, e)
        ' The log text box is cleared after the delete handlers have run.
        txtLogs.Clear()
    End Sub

    Public Sub Clear()
        lsvBadges.Items.Clear()
    End Sub

    ''' <summary>
    ''' Loads fileName from the temp folder, parsing it according to TypeBadge; if the file is
    ''' absent nothing changes, and any parse error stops the whole load with a message box.
    ''' </summary>
    Public Sub ReadFile(ByVal fileName As String)
        Try
            ' charger fichier récupéré
            Dim tempsDir As String = Path.GetTempPath()
            ' Adds a backslash only when the temp path lacks one.
            tempsDir &= IIf(tempsDir.EndsWith("\"), "", "\")
            tempsDir &= fileName

            If File.Exists(tempsDir) Then
                Dim data As String()
                Dim cols As String()
                Dim listItems As New List(Of ListViewItem)
                Dim strDate As DateTime

                data = File.ReadAllLines(tempsDir)
                lsvBadges.Items.Clear()

                Cursor.Current = Cursors.WaitCursor

                For Each ligne As String In data

                    ' The semicolon split serves badge files; Logs mode splits again on spaces
                    ' below.
                    cols = ligne.Split(";")

                    If typeDeBadge = EnumTypeBadge.Logs Then
                        cols = ligne.Split(" ")
                        ' A log line needs at least five space-separated fields: "a b c t rest of
                        ' text" gives "a/b/c t" and "rest of text".
                        If cols.Length > 4 Then
                            Dim dt As String = cols(0) & "/" & cols(1) & "/" & cols(2) & " " & cols(3)
                            listItems.Add(New ListViewItem(New String() {dt, String.Join(" ", cols, 4, cols.Length - 4)}))
                        End If
                    Else
                        ' Badge lines are id;time;date, and the date must be 8 characters in
                        ' DDMMYYYY form. The year comes from characters 4-7, the month from 2-3
                        ' and the day from 0-1, while hour, minute and second come from the time's
                        ' first six characters. Out-of-range values throw and end the load.
                        If Not ligne.Trim.Equals("") AndAlso cols.Length >= 3 AndAlso cols(2).Length = 8 Then
                            strDate = New DateTime(cols(2).Substring(4), cols(2).Substring(2, 2), cols(2).Substring(0, 2), cols(1).Substring(0, 2), cols(1).Substring(2, 2), cols(1).Substring(4, 2))

                            ' Tous shows date and badge. Other types need a fourth field, and Refu
                            ' with a fifth also shows the error label. Accept or Refu lines with
                            ' only three fields are skipped.
                            If typeDeBadge = EnumTypeBadge.Tous Then
                                listItems.Add(New ListViewItem(New String() {strDate.ToString("dd/MM/yy HH:mm:ss"), cols(0)}))
                            ElseIf cols.Length >= 4 Then
                                If typeDeBadge = EnumTypeBadge.Refu AndAlso cols.Length >= 5 Then
                                    'Code erreur renseigné: affiche le libellé
                                    listItems.Add(New ListViewItem(New String() {strDate.ToString("dd/MM/yy HH:mm:ss"), cols(0), cols(3), cols(4)}))
                                Else
                                    listItems.Add(New ListViewItem(New String() {strDate.ToString("dd/MM/yy HH:mm:ss"), cols(0), cols(3)}))
                                End If
                            End If
                        End If
                    End If
                Next

                ' Items are added in one AddRange, then the last one is scrolled into view.
                lsvBadges.Items.AddRange(listItems.ToArray)
                If lsvBadges.Items.Count > 0 Then lsvBadges.Items.Item(lsvBadges.Items.Count - 1).EnsureVisible()

                ' The temp copy is deleted after loading, so a repeat call does nothing until the
                ' file is fetched again.
                File.Delete(tempsDir)
                Cursor.Current = Cursors.Default
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub ScrollToEnd()
        If lsvBadges.Items.Count > 0 Then lsvBadges.Items.Item(lsvBadges.Items.Count - 1).EnsureVisible()
    End Sub

    ''' <summary>
    ''' Any running tail thread is stopped first: the flag is set, then it waits in 100 ms steps,
    ''' about 4 seconds at most, before aborting the thread. It then connects to the share and
    ''' starts a new thread on the selected file under logs\tomcat.
    ''' </summary>
    Public Sub StartTailLog(ByVal IpTeambox As String)
        Try
            _IpTeambox = IpTeambox
            Dim mustKill As Date = Date.Now.AddSeconds(4)
            Dim cheminFile As String = "\\" & IpTeambox & "\logs\tomcat"
            Cursor.Current = Cursors.WaitCursor

            If (Not ThreadLog Is Nothing) AndAlso ThreadLog.IsAlive Then
                _EndThread = True
                Threading.Thread.Sleep(100)
                ' The wait ends when the thread dies or when it resets _EndThread to False on its
                ' way out.
                Do While ThreadLog.IsAlive AndAlso _EndThread = True
                    Threading.Thread.Sleep(100)
                    If Date.Now > mustKill Then
                        ThreadLog.Abort()
                        Exit Do
                    End If
                Loop
            End If
            _EndThread = False

            If VELRELIA.IO.Samba.Connecter(cheminFile, "<USER>", "WORKGROUP", "<PASSWORD>") Then
                ' The text box is cleared only after a successful connection; on failure no thread
                ' starts and nothing is reported.
                txtLogs.Clear()

                ThreadLog = New Threading.Thread(AddressOf TailLogFile)
                ThreadLog.Name = "TailLogFile"
                ThreadLog.Start(cheminFile & "\" & cboLogFile.Text)
            End If
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub StopTailLog()
        ' Only requests a stop; the thread sees it at its next line read or after its one-second
        ' sleep.
        _EndThread = True
    End Sub

#End Region

#Region "Enum"
    ''' <summary>
    ''' Tous, Accept, Refu and Logs map to SD-card files; LogTeambox is the live remote log and has
    ''' no SD file.
    ''' </summary>
    Public Enum EnumTypeBadge
        Tous
        Accept
        Refu
        Logs
        LogTeambox
    End Enum
#End Region

End Class
