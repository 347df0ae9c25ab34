' A user control that shows either a card file as a list of badge or log entries, or a live log
' file as text. For badge and log types, the download button raises DownloadClick, and ReadFile
' then parses a file of the given name from the temp folder into the list view and deletes it. For
' the LogTeambox type, StartTailLog opens the log share and runs TailLogFile on a background
' thread, which polls the selected file every second and appends new, filtered lines through
' AppendLogTeambox. _EndThread is the stop flag shared by the UI thread and that worker.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Threading
Imports VELRELIA.IO

Public Class ControlContentFile

#Region "Declaration"

    Public Delegate Sub DeleteHandler(sender As Object, e As EventArgs)
    Public Delegate Sub DownloadHandler(sender As Object, e As EventArgs)
    Public Delegate Sub DownloadStopHandler(sender As Object, e As EventArgs)

    ''' <summary>
    ''' DownloadClick is raised when the button is idle for non-LogTeambox types; DownloadStopClick
    ''' is raised when the button reads "Annuler".
    ''' </summary>
    Public Event DownloadClick As DownloadHandler
    Public Event DownloadStopClick As DownloadStopHandler
    Public Event DeleteClick As DownloadHandler

    ''' <summary>
    ''' SD card file names that FileName returns for each badge type.
    ''' </summary>
    Private Const FILE_BADGES As String = "passages.csv"
    Private Const FILE_BADGES_ACCEPT As String = "accept.csv"
    Private Const FILE_BADGES_REFU As String = "refu.csv"
    Private Const FILE_LOGS As String = "log.txt"

    ''' <summary>
    ''' Log host address last given to StartTailLog; the download branch builds its share path from
    ''' it.
    ''' </summary>
    Private _IpTeambox As String = ""
    ''' <summary>
    ''' Stop flag polled by both loops in TailLogFile. StopTailLog and StartTailLog set it, and the
    ''' worker clears it when it exits.
    ''' </summary>
    Private _EndThread As Boolean = False
    Private ThreadLog As Thread

    ''' <summary>
    ''' LogTeambox has no SD file, so FileName and FullPath return an empty string for it.
    ''' </summary>
    Public Enum EnumTypeBadge
        Tous = 0
        Accept = 1
        Refu = 2
        Logs = 3
        LogTeambox = 4
    End Enum

#End Region

#Region "Property"

    <Browsable(True)>
    <Description("Titre des logs")>
    Public Property Titre As String
        Get
            Return lblTitre.Text
        End Get
        Set
            lblTitre.Text = Value
        End Set
    End Property

    Private typeDeBadge As EnumTypeBadge = EnumTypeBadge.Tous
    <Browsable(True)>
    <Description("Type de badge à afficher")>
    <DefaultValue(0)>
    Public Property TypeBadge As EnumTypeBadge
        Get
            Return typeDeBadge
        End Get
        Set(value As EnumTypeBadge)
            typeDeBadge = value

            ' Only LogTeambox shows the filter panel and the text box; every other type shows the
            ' list view.
            pnlFiltre.Visible = value = EnumTypeBadge.LogTeambox
            txtLogs.Visible = pnlFiltre.Visible
            lsvBadges.Visible = Not pnlFiltre.Visible
            cmdDownload.Visible = True

            Select Case value
                Case EnumTypeBadge.Tous
                    lblTitre.Text = "Tous"
                Case EnumTypeBadge.Accept
                    lblTitre.Text = "Badges acceptés"
                    ' A zero width hides the fourth column for accepted badges.
                    lsvBadges.Columns(3).Width = 0
                Case EnumTypeBadge.Refu
                    lblTitre.Text = "Badges refusés"
                Case EnumTypeBadge.LogTeambox
                    lblTitre.Text = "Logs Teambox"
                Case EnumTypeBadge.Logs
                    lblTitre.Text = ""
                    ' Logs turns column 1 into the message column, filling the width left after
                    ' column 0, and drops column 2.
                    lsvBadges.Columns(1).Text = "Logs"
                    lsvBadges.Columns(1).Width = Width - lsvBadges.Columns(0).Width
                    lsvBadges.Columns.RemoveAt(2) 'Com
            End Select
        End Set
    End Property

    Private modeExpert As Boolean
    <Browsable(True)>
    <Description("Affiche les controles de maintenance en mode Expert")>
    <DefaultValue(False)>
    Public Property Expert As Boolean
        Get
            Return modeExpert
        End Get
        Set(value As Boolean)
            modeExpert = value

            ' Delete is enabled only in expert mode.
            cmdDelete.Enabled = modeExpert
        End Set
    End Property

    <Browsable(False)>
    <Description("Nom du fichier de traitement sur la carte SD")>
    Public ReadOnly Property FileName As String
        Get
            Select Case typeDeBadge
                Case EnumTypeBadge.Tous
                    Return FILE_BADGES
                Case EnumTypeBadge.Accept
                    Return FILE_BADGES_ACCEPT
                Case EnumTypeBadge.Refu
                    Return FILE_BADGES_REFU
                Case EnumTypeBadge.Logs
                    Return FILE_LOGS
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    <Browsable(False)>
    <Description("Chemin complet du fichier sur la SD")>
    Public ReadOnly Property FullPath As String
        Get
            ' Badge files live under CARTES/ and the log file at the root. For example, Accept
            ' gives "CARTES/accept.csv".
            Select Case typeDeBadge
                Case EnumTypeBadge.Tous, EnumTypeBadge.Accept, EnumTypeBadge.Refu
                    Return "CARTES/" & FileName
                Case EnumTypeBadge.Logs : Return FileName
                Case Else : Return ""
            End Select
        End Get
    End Property

#End Region

#Region "Event"

    Private Sub ControlContentFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Selects the first log file so cboLogFile.Text has a value before the first download or
        ' tail; this expects the combo to hold at least one item.
        cboLogFile.SelectedIndex = 0
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        OnDeleteClick(e)
    End Sub

    Private Sub cmdDownload_Click(sender As Object, e As EventArgs) Handles cmdDownload.Click
        ' The button doubles as cancel: while it reads "Annuler", a press raises DownloadStopClick
        ' instead.
        If cmdDownload.Text.Equals("Annuler") Then
            OnDownloadStopClick(e)
        ElseIf typeDeBadge = EnumTypeBadge.LogTeambox Then
            Try
                Dim dossierLogs As String = "\\" + _IpTeambox + "\logs\tomcat"
                Dim fileSourceFullPath As String = dossierLogs + "\" + cboLogFile.Text
                Cursor.Current = Cursors.WaitCursor

                ' Failures are thrown so the Catch shows them in a message box, and the Finally
                ' always restores the cursor.
                If Not System.IO.File.Exists(fileSourceFullPath) Then
                    Throw New Exception("Impossible de trouver le fichier '" + fileSourceFullPath + "'.")
                End If

                If Not Samba.Connecter(dossierLogs, "svc_logs", "WORKGROUP", "<password>") Then
                    Throw New Exception("Connexion impossible à " + dossierLogs)
                End If

                Dim fileDestDirectorySD As String = Path.GetTempPath()
                ' Overwrite is true, so each download replaces the previous temp copy.
                System.IO.File.Copy(dossierLogs + "\" + cboLogFile.Text, fileDestDirectorySD + cboLogFile.Text, True)
                Dim sourceFile As String = System.IO.File.ReadAllText(fileDestDirectorySD + cboLogFile.Text, Encoding.UTF8)
                System.IO.File.WriteAllText(fileDestDirectorySD + cboLogFile.Text, sourceFile, Encoding.Default)
                System.Diagnostics.Process.Start("notepad.exe", "/a " + fileDestDirectorySD + cboLogFile.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Else
            ' The cancel label only lasts while the DownloadClick handlers run, because the event
            ' is raised synchronously and the lines after End If restore "Télécharger" in every
            ' branch.
            cmdDownload.Text = "Annuler"
            cmdDownload.Image = My.Resources.offsortie
            OnDownloadClick(e)
        End If

        cmdDownload.Image = My.Resources.refresh
        cmdDownload.Text = "Télécharger"
    End Sub

    Private Sub cboLogFile_DropDownClosed(sender As Object, e As EventArgs) Handles cboLogFile.DropDownClosed
        ' Clears the stored address and restarts the tail on the newly chosen file; StartTailLog
        ' stores the address again.
        Dim IpTeambox As String = _IpTeambox
        _IpTeambox = ""
        StartTailLog(IpTeambox)
    End Sub

    Private Sub cmdPlayPause_Click(sender As Object, e As EventArgs) Handles cmdPlayPause.Click
        ' A Tag of Nothing means playing. The first press sets "Pause" and shows the play image,
        ' and TailLogFile skips reading while Tag is set.
        cmdPlayPause.Image = IIf(cmdPlayPause.Tag Is Nothing, My.Resources.play, My.Resources.pause)
        cmdPlayPause.Tag = IIf(cmdPlayPause.Tag Is Nothing, "Pause", Nothing)
    End Sub

#End Region

#Region "Method"

    Private Delegate Sub AppendLogTeamboxDelegate(text As String)

    ''' <summary>
    ''' Runs on the worker thread, so it re-enters itself through Invoke on the UI thread, which
    ''' blocks until the text is appended.
    ''' </summary>
    Private Sub AppendLogTeambox(text As String)
        If txtLogs.InvokeRequired Then
            Invoke(New AppendLogTeamboxDelegate(AddressOf AppendLogTeambox), text)
        Else
            txtLogs.AppendText(text)
        End If
    End Sub

    Private Sub TailLogFile(filePath As String)

        Try
            Dim fileInfo As New FileInfo(filePath)
            ' Starts 1024 bytes before the end so the first pass shows only the tail. A 5000-byte
            ' file starts at 3976, and a 300-byte file starts at 0; the first line may be partial.
            Dim position As Integer = fileInfo.Length - 1024
            If position < 0 Then
                position = 0
            End If

            AppendLogTeambox(vbCrLf & vbCrLf)

            Dim x As Integer
            ' Runs until the control is disposed or the stop flag is set.
            While Not Me.IsDisposed AndAlso Not _EndThread
                Try
                    Dim stream As FileStream
                    fileInfo.Refresh()
                    ' The length read before this pass becomes the start position of the next
                    ' pass.
                    x = fileInfo.Length

                    ' While paused, position does not move, so lines written during the pause
                    ' appear after resuming.
                    If cmdPlayPause.Tag Is Nothing Then
                        stream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        stream.Seek(position, SeekOrigin.Begin)

                        Dim line As String
                        Dim log As String = ""
                        Dim sr As New StreamReader(stream, Encoding.UTF8)
                        While Not sr.EndOfStream AndAlso Not _EndThread
                            ' Trailing NUL characters are stripped from each line.
                            line = sr.ReadLine.TrimEnd({ControlChars.NullChar})
                            ' The filter is a case-insensitive substring match. A blank or
                            ' whitespace-only filter keeps every line, and a filter of " Error "
                            ' keeps any line containing "error".
                            If (txtFiltre.Text.Trim.Length > 0 AndAlso line.ToLower.Contains(txtFiltre.Text.ToLower.Trim)) OrElse
                                txtFiltre.Text.Trim.Length = 0 Then
                                log &= line & vbCrLf
                            End If
                        End While
                        sr.Close()
                        stream.Close()

                        AppendLogTeambox(log)

                        position = x
                    End If

                    ' Polls once per second.
                    Thread.Sleep(1000)
                Catch
                    Thread.Sleep(1000)
                End Try
            End While

            ' Clears the flag on exit, which ends StartTailLog's wait loop, since that loop waits
            ' only while the flag stays set.
            _EndThread = False
        Catch ex As Exception
            ' Errors from the initial setup are shown as text in the log box.
            AppendLogTeambox(ex.Message)
        End Try
    End Sub

    Protected Sub OnDownloadClick(e As EventArgs)
        RaiseEvent DownloadClick(Me, e)
    End Sub

    Protected Sub OnDownloadStopClick(e As EventArgs)
        RaiseEvent DownloadStopClick(Me, e)
    End Sub

    Protected Sub OnDeleteClick(e As EventArgs)
        RaiseEvent DeleteClick(Me, e)

        ' The log text is cleared after the DeleteClick handlers have run.
        txtLogs.Clear()
    End Sub

    Public Overloads Sub Clear()
        ' Empties only the list view; txtLogs is left as is.
        lsvBadges.Items.Clear()
    End Sub

    Public Sub ReadFile(fileName As String)
        Try
            Dim pathFile As String = Path.GetTempPath()
            ' Adds a backslash before the file name if the temp path lacks one.
            pathFile &= IIf(pathFile.EndsWith("\"), "", "\")
            pathFile &= fileName
            If System.IO.File.Exists(pathFile) Then
                Dim lignes As String() = System.IO.File.ReadAllLines(pathFile)

                Dim parties As String()
                Dim items As New List(Of ListViewItem)

                lsvBadges.Items.Clear()
                Cursor.Current = Cursors.WaitCursor

                '' Accepté
                '0:21/02/2019 16:29:40 1000
                '1:202bed79 202bed7f 14.11.2018 fv_01|3-26 ok
                '2:2846570d 2846570f 14.11.2018 fv_03|4xx ok
                '3:909c0000 909c000e 05.01.2019 J02|26.14 ok
                ' OU Refusés
                '0:09/04/2019 09:58:40 1001
                '1:0025ac85,0025ac92;;090419 ; ;refus incompatible

                For Each ligne As String In lignes
                    ' Lines are split on ';' as CSV by default; the Logs type re-splits on spaces.
                    parties = ligne.Split(";")
                    If typeDeBadge = EnumTypeBadge.Logs Then
                        parties = ligne.Split(" ")

                        ' A log line needs more than four fields. "21 02 2019 16:29:40 start ok"
                        ' gives the date "21/02/2019 16:29:40" and the message "start ok".
                        If parties.Length > 4 Then
                            Dim sDateTime As String = parties(0) & "/" & parties(1) & "/" & parties(2) & " " & parties(3)
                            items.Add(New ListViewItem({sDateTime, String.Join(" ", parties, 4, parties.Length - 4)}))
                        End If
                        Continue For
                    End If

                    If ligne.Trim.Equals("") Then
                        Continue For 'Ligne vide, possible en fin de fichier
                    End If

                    ' The third field must be eight characters, JJMMAAAA, and the second is read
                    ' as HHMMSS. "0025ac85;095840;09042019" gives "09/04/19 09:58:40". A
                    ' non-numeric part throws into the Catch and stops the whole read.
                    If parties.Length >= 3 AndAlso parties(2).Length = 8 Then
                        Dim dt As New DateTime(CInt(parties(2).Substring(4)), CInt(parties(2).Substring(2, 2)), CInt(parties(2).Substring(0, 2)), 'Date JJMMAAAA
                                CInt(parties(1).Substring(0, 2)), CInt(parties(1).Substring(2, 2)), CInt(parties(1).Substring(4, 2))) 'Heure HHMMSS
                        ' Tous shows the date and first field. The other types need four fields
                        ' and add field 3, and Refu with five fields also adds field 4.
                        Select Case typeDeBadge
                            Case EnumTypeBadge.Tous
                                items.Add(New ListViewItem({dt.ToString("dd/MM/yy HH:mm:ss"), parties(0)}))
                            Case Else
                                If parties.Length >= 4 Then
                                    If typeDeBadge = EnumTypeBadge.Refu AndAlso parties.Length >= 5 Then
                                        items.Add(New ListViewItem({dt.ToString("dd/MM/yy HH:mm:ss"), parties(0), parties(3), parties(4)}))
                                    Else
                                        items.Add(New ListViewItem({dt.ToString("dd/MM/yy HH:mm:ss"), parties(0), parties(3)}))
                                    End If
                                End If
                        End Select
                    End If

                Next
                ' Items are added in one batch, then the last one is scrolled into view.
                lsvBadges.Items.AddRange(items.ToArray)
                If lsvBadges.Items.Count > 0 Then
                    lsvBadges.Items(lsvBadges.Items.Count - 1).EnsureVisible()
                End If
                ' The temp file is deleted after a successful parse, so each downloaded file is
                ' read only once.
                System.IO.File.Delete(pathFile)
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub ScrollToEnd()
        ' Expects at least one item in the list.
        lsvBadges.Items(lsvBadges.Items.Count - 1).EnsureVisible()
    End Sub

    Public Sub StartTailLog(IpTeambox As String)
        Try
            _IpTeambox = IpTeambox

            ' Deadline for the previous worker to stop before it is aborted.
            Dim date0 As DateTime = System.DateTime.Now.AddSeconds(4)
            Dim cheminComplet As String = "\\" + IpTeambox + "\logs\tomcat"

            Cursor.Current = Cursors.WaitCursor

            ' Signals any running worker, then waits in 100 ms steps until it exits or clears the
            ' flag; after about four seconds it calls Abort.
            If ThreadLog IsNot Nothing AndAlso ThreadLog.IsAlive Then
                _EndThread = True
                Thread.Sleep(100)
                While ThreadLog.IsAlive AndAlso _EndThread
                    Thread.Sleep(100)
                    If DateTime.Now > date0 Then
                        ThreadLog.Abort()
                        Exit While
                    End If
                End While
            End If
            ' Reset before the new worker starts, or it would exit at once.
            _EndThread = False

            ' The tail starts only if Connecter returns True; otherwise nothing further happens.
            If Samba.Connecter(cheminComplet, "svc_logs", "WORKGROUP", "<password>") Then
                txtLogs.Clear()
                ThreadLog = New Thread(New ParameterizedThreadStart(AddressOf TailLogFile))
                ThreadLog.Name = "TailLogFile"
                ' The worker gets the share path joined with the selected file name.
                ThreadLog.Start(cheminComplet & "\" & cboLogFile.Text)
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub StopTailLog()
        ' Only sets the flag; the worker stops after its current read or one-second sleep.
        _EndThread = True
    End Sub

#End Region

End Class
