' Applies a downloaded update. Main reads the source, destination and backup folders and a version
' stamp from the command line, plus an optional comma-separated list of programs to restart, then
' runs the form. When the form is first shown it asks for confirmation, or goes ahead without
' asking when a restart list was given. It then runs InstallerMaj on a worker thread while the UI
' thread pumps messages until that thread ends. The worker reports progress through
' Invoke-marshalled helpers and passes failures back through the shared sExceptionMessage, which
' the UI thread rethrows once the worker has finished.
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ServiceProcess

Public Class frmMaj

    ''' <summary>
    ''' The default value selects interactive mode. Every test uses a case-insensitive Contains, so
    ''' a fifth argument that contains this word also counts as interactive.
    ''' </summary>
    Private Shared sAppliARelancer As String = "Aucune"
    ''' <summary>
    ''' Set by Main to a file in the destination folder; every EcritLog call writes there.
    ''' </summary>
    Private Shared sLogFile As String = String.Empty
    Private Shared sSourceDir As String
    Private Shared sDestDir As String
    Private Shared sBackUpDir As String
    Private Shared sDateVersion As String
    ''' <summary>
    ''' Holds the form's original caption so StepProgressBar can put a percentage in front of it.
    ''' </summary>
    Private Shared sTitre As String = ""
    ''' <summary>
    ''' Each member name is used as a process name, both by GetProcessesByName and by ArreteProcess,
    ''' so a name must match the executable without ".exe". GetValues returns the members in
    ''' declaration order here, and they are processed in that order.
    ''' </summary>
    Private Enum AppliAArreter
        BarreVELRELIA
        Cafet
        Centrale
        CompteKiosk
        ConsultLog
        ELRETRA
        Export
        Import
        Evrotec
        Kiosk
        RemoteManager
        SauveTS
        Self
        SelfAuto
        ServiceUI
        TeleAcces
        TeleAccess
        TS
        TSBiometrie
        Verif
        Verif2
        Vision

    End Enum

    ''' <summary>
    ''' Carries an error from the worker thread to the UI thread. It is written by CopyDir or
    ''' InstallerMaj, read after the thread ends, and reset before each run.
    ''' </summary>
    Private Shared sExceptionMessage As String = ""

    ''' <summary>
    ''' Windows Forms and its message boxes need a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main(ByVal CmdArgs As String())
        ' With fewer than four arguments no log path is known yet, so the error is shown but not
        ' logged.
        If CmdArgs.Length < 4 Then
            MessageBox.Show("Erreur au lancement de l'installation de la mise à jour LorbeVo", "TSMaj", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        sSourceDir = CmdArgs(0)
        sDestDir = CmdArgs(1)
        sBackUpDir = CmdArgs(2)
        sDateVersion = CmdArgs(3)
        ' A fifth argument replaces the default and switches to automatic mode, with a restart
        ' list.
        If CmdArgs.Length > 4 Then sAppliARelancer = CmdArgs(4)

        sLogFile = sDestDir & "\TSMaj.log"

        ' append False truncates the log, so the file holds only the current run.
        EcritLog("**************", True, False)
        EcritLog("Début de TSMaj")

        Dim maj As New frmMaj()
        ' Blocks until the message loop ends. Closing is always cancelled, and the Terminé button
        ' ends the process with End, so the two log lines after this depend on how the loop ends.
        Application.Run(maj)

        EcritLog("Fin de TSMaj")
        EcritLog("************")
    End Sub

    Private Sub cmdTermine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTermine.Click
        EcritLog("Clic sur Terminé")
        End
    End Sub

    Private Sub txtSuiviMaj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSuiviMaj.TextChanged
        ' Moves the caret to the end of the text so each new message stays in view; Refresh
        ' repaints at once while the UI thread is busy with the install loop.
        txtSuiviMaj.SelectionStart = txtSuiviMaj.Text.Length
        txtSuiviMaj.SelectionLength = txtSuiviMaj.Text.Length
        txtSuiviMaj.ScrollToCaret()
        txtSuiviMaj.Refresh()
    End Sub

    ''' <summary>
    ''' Shown fires once, after the form is first displayed, so dialogs have a visible owner window.
    ''' </summary>
    Private Sub frmMaj_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim rep As DialogResult

        sTitre = Me.Text
        ' In interactive mode the user is asked; in automatic mode the answer is taken as Yes.
        If sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
            rep = MessageBox.Show(Me, "Une mise à jour de LorbeVo est disponible." & vbCrLf & vbCrLf & "Voulez-vous l'installer maintenant ?" & vbCrLf & vbCrLf & "(Si le self est en cours d'utilisation, il est" & vbCrLf & "recommandé d'attendre la fin du service)", "LorbeVo", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        Else
            AfficherTexte("Une mise à jour de LorbeVo est disponible." & vbCrLf & "Lancement de l'installation automatique", True, True)
            rep = DialogResult.Yes
        End If
        EcritLog("Mise à jour dispo et téléchargée. L'installer ? ")
        If rep = Windows.Forms.DialogResult.Yes Then
            ' Passing False for a new line puts "Oui" on the same log line as the question.
            EcritLog("Oui", False)
            EcritLog("Affichage de la fenetre")

            sExceptionMessage = ""
            Try
                Dim sDescAppli As String
                Dim sAppli As String
                Dim sList As String
                Dim iAppli As Integer
                ' Only interactive mode lists running programs, and only as a warning: the install
                ' continues after OK, and the worker kills these processes anyway.
                If sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
                    sList = ""
                    sDescAppli = ""
                    ' If, for example, Kiosk and TS are running, sList becomes "Kiosk.exe,
                    ' TS.exe".
                    For Each iAppli In [Enum].GetValues(GetType(AppliAArreter))
                        sDescAppli = [Enum].GetName(GetType(AppliAArreter), iAppli)
                        If Process.GetProcessesByName(sDescAppli).Length > 0 Then
                            If sList.Length > 0 Then sList = sList & ", "
                            sList = sList & sDescAppli & ".exe"
                        End If
                    Next
                    If sList.Length > 0 Then MessageBox.Show(Me, "Veuillez fermer toutes vos applications LorbeVo avant de continuer." & vbCrLf & "(Liste des programmes encore ouverts : " & sList & ")", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                ' The worker's Invoke calls only complete while the UI thread processes messages,
                ' so the DoEvents loop both keeps the form responsive and lets the worker
                ' progress.
                Dim threadInstall As New Thread(AddressOf InstallerMaj)
                threadInstall.Start()
                While (threadInstall.IsAlive)
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(50)
                End While

                ' Turns a worker failure into an exception here, so the Catch below logs it and
                ' shows it.
                If sExceptionMessage.Length > 0 Then Throw New Exception(sExceptionMessage)

                lblProgressBar.Visible = False
                If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
                Me.Refresh()

                If sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
                    MessageBox.Show(Me, "LorbeVo a été correctement mis à jour sur ce poste.", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    AfficherTexte("LorbeVo a été correctement mis à jour sur ce poste.", True, True)
                    ' For example, "Self, Kiosk" splits into "Self" and " Kiosk"; Trim gives the
                    ' path destination\BIN\Kiosk.exe.
                    Dim tabAppliARelancer As String() = sAppliARelancer.Split(CChar(","))
                    Dim iIndex As Integer
                    For iIndex = 0 To tabAppliARelancer.Length - 1
                        ' Waits one second before each launch.
                        Thread.Sleep(1000)

                        AfficherTexte("Relancement de l'application " & tabAppliARelancer(iIndex).Trim & " ... ", True, True)
                        ' A launch failure is logged as "Echec", and the remaining programs are
                        ' still tried.
                        Try
                            Dim psi As New ProcessStartInfo(sDestDir & "\BIN\" & tabAppliARelancer(iIndex).Trim & ".exe")
                            psi.WindowStyle = ProcessWindowStyle.Normal
                            Process.Start(psi)
                            AfficherTexte("OK", False, True)
                        Catch ex As Exception
                            AfficherTexte("Echec", False, True)
                        End Try
                    Next
                    Thread.Sleep(3000)
                End If

                ' Starts the service after the install if it is stopped, waits up to 60 seconds
                ' for Running, then sends it custom command 129.
                Dim sc As ServiceController
                For Each sc In GetServices()
                    If sc.ServiceName = "LorbeVo" Then
                        If sc.Status = ServiceControllerStatus.Stopped Then sc.Start()
                        Dim TempsMin As New TimeSpan(0, 0, 60)
                        ' WaitForStatus throws a timeout exception if the service is not running
                        ' within 60 seconds; the outer Catch reports it.
                        If sc.Status <> ServiceControllerStatus.Running Then sc.WaitForStatus(ServiceControllerStatus.Running, TempsMin)
                        sc.ExecuteCommand(129)
                        Thread.Sleep(1000)

                        ' A registry value is compared with the volume serial number of drive C:,
                        ' read through the late-bound Scripting.FileSystemObject. When they are
                        ' equal, the loop ends without sending command 130; otherwise command 130
                        ' is sent.
                        Dim sNumHyper As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LorbeVo\Hyper", "Clef", Nothing)
                        If sNumHyper IsNot Nothing Then
                            Dim oFSO As Object = CreateObject("Scripting.FileSystemObject")
                            Dim oDrv As Object = oFSO.GetDrive("c:")
                            If sNumHyper = oDrv.SerialNumber Then
                                Exit For
                            End If
                        End If
                        sc.ExecuteCommand(130)
                        Exit For
                    End If
                Next

            Catch ex As Exception
                ' Errors from the worker, from the service steps or from the registry check all
                ' end up here, are logged, and are shown to the user.
                EcritLog("Exception levée dans la fenetre : " + ex.Message)
                MessageBox.Show(Me, ex.Message, "TSVersion", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
                Me.Refresh()
            End Try

        Else
            EcritLog("Non", False)
            ' Clears the box before the refusal message, so only that message is visible.
            txtSuiviMaj.Text = ""
            AfficherTexte("Vous avez choisi de ne pas installer la mise à jour." & vbCrLf, True, True)
            AfficherTexte("La mise à jour sera à nouveau proposée au prochain lancement d'une application LorbeVo.", True, True)
        End If

        ' The button is enabled only once everything has finished. In automatic mode it is clicked
        ' in code, which ends the process.
        cmdTermine.Enabled = True
        cmdTermine.Focus()
        If Not sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then cmdTermine.PerformClick()
    End Sub

    Private Sub frmMaj_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is always cancelled, so the form can only be left through Terminé, which calls
        ' End.
        e.Cancel = True
    End Sub

    Public Delegate Sub AfficherTexteCallBack(ByVal text As String, ByVal bSautLigneAvant As Boolean, ByVal bAfficherEcran As Boolean)
    ''' <summary>
    ''' Calls from the worker are marshalled to the UI thread with a synchronous Invoke. When
    ''' bAfficherEcran is False the text is logged only. bSautLigneAvant starts a new line both on
    ''' screen and in the log, where the new line carries a timestamp.
    ''' </summary>
    Private Sub AfficherTexte(ByVal text As String, ByVal bSautLigneAvant As Boolean, ByVal bAfficherEcran As Boolean)
        If (txtSuiviMaj.InvokeRequired) Then
            Dim d As New AfficherTexteCallBack(AddressOf AfficherTexte)
            Me.Invoke(d, New Object() {text, bSautLigneAvant, bAfficherEcran})
        Else
            If bAfficherEcran Then
                If bSautLigneAvant Then txtSuiviMaj.Text += vbCrLf
                txtSuiviMaj.Text += text
            End If
            EcritLog(text, bSautLigneAvant)
        End If
    End Sub

    ''' <summary>
    ''' Kills only the first process whose name matches, ignoring case, and waits for it to exit;
    ''' further instances with the same name keep running.
    ''' </summary>
    Private Sub ArreteProcess(ByVal sProcessName As String)
        Dim PrcsList As Process() = Process.GetProcesses()
        Dim pr As Process
        For Each pr In PrcsList
            ' Outside Windows, a process that ended after the list was taken has no readable name: it is skipped.
            Try
                If pr.ProcessName.ToUpper.Equals(sProcessName.ToUpper) Then
                    pr.Kill()
                    pr.WaitForExit()
                    Exit Sub
                End If
            Catch ex As InvalidOperationException
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns False if the source folder is missing or if anything throws during the copy. In the
    ''' second case it also keeps the error text in sExceptionMessage, which InstallerMaj later
    ''' replaces with a generic message, so the detail remains only in the log.
    ''' </summary>
    Private Function CopyDir(ByVal SourceDir As String, ByVal DestDir As String, ByVal BackupDir As String, Optional ByVal Recursif As Boolean = False, Optional ByVal Backup As Boolean = False) As Boolean

        If Not Directory.Exists(SourceDir) Then Return False

        Dim bReturn As Boolean = True

        Try
            bReturn = CopyRepertoire(SourceDir, DestDir, BackupDir, Recursif, Backup)
        Catch ex As Exception
            EcritLog("Erreur de copie : " & ex.Message)
            sExceptionMessage = "Erreur de copie des fichiers à mettre à jour" & vbCrLf & ex.Message
            bReturn = False
        End Try

        Return bReturn

    End Function
    ''' <summary>
    ''' Copies each file, keeping a copy of any existing destination file in the backup folder
    ''' first, then recurses into subfolders. Choosing Abort in the error dialog throws; choosing
    ''' Ignore skips that file.
    ''' </summary>
    Private Function CopyRepertoire(ByVal SourceDir As String, ByVal DestDir As String, ByVal BackupDir As String, ByVal Recursif As Boolean, ByVal Backup As Boolean) As Boolean
        Dim sFilePath As String = ""
        Dim sFileBackupPath As String = ""
        Dim sRepertoire As String
        Dim sTabFolder As String()
        Dim sDirName As String

        sTabFolder = Directory.GetDirectories(SourceDir)

        sRepertoire = ""

        If Not Directory.Exists(SourceDir) Then Return False

        Try
            If Not Directory.Exists(DestDir) Then Directory.CreateDirectory(DestDir)

            ' The backup folder is cleared and recreated at every level, since the recursion
            ' passes Backup along with the matching backup subfolder. Attributes are reset first
            ' so that read-only files can be deleted.
            If Backup Then
                If Directory.Exists(BackupDir) Then
                    Attrib(BackupDir, FileAttributes.Normal, True)
                    My.Computer.FileSystem.DeleteDirectory(BackupDir, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If

                Directory.CreateDirectory(BackupDir)
            End If

            For Each currentFile As Object In Directory.GetFiles(SourceDir)
                sFilePath = DestDir & "\" & Path.GetFileName(currentFile.ToString)
                AfficherTexteProgressBar("Copie du fichier : " & sFilePath & " ...", True)

                If Backup Then
                    sFileBackupPath = BackupDir & "\" & Path.GetFileName(currentFile.ToString)
                    ' File.Copy does not overwrite, but the backup folder was just recreated
                    ' empty, so there is no name clash.
                    If File.Exists(sFilePath) Then File.Copy(sFilePath, sFileBackupPath)
                End If


                ' The loop lets Retry copy the same file again. Ignore leaves the old file deleted
                ' or in place, and the progress bar does not step.
                Do
                    Try
                        If File.Exists(sFilePath) Then
                            File.SetAttributes(sFilePath, FileAttributes.Normal)
                            File.Delete(sFilePath)
                        End If
                        File.Copy(currentFile.ToString, sFilePath)
                        AfficherTexte(" OK", False, False)
                        StepProgressBar()
                        Exit Do
                    Catch ex As Exception
                        AfficherTexte(" Echec", False, False)
                        ' The dialog is shown from the worker thread without an owner, and the
                        ' copy waits for the user's choice.
                        Dim rep As DialogResult = MessageBox.Show("Une erreur est survenue lors de la copie du fichier " & vbCrLf & sFilePath & vbCrLf & vbCrLf & "Détail :" & vbCrLf & ex.Message, "Erreur de copie des fichiers à mettre à jour", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Warning)
                        If rep = DialogResult.Retry Then
                            AfficherTexte("        Nouvelle tentative ...", True, False)
                            Continue Do
                        ElseIf rep = DialogResult.Ignore Then
                            AfficherTexte("        Fichier Ignoré", True, False)
                        Else
                            AfficherTexte("*** Abandon de la copie des fichiers ***", True, False)
                            ' The exception passes through every level of the recursion up to
                            ' CopyDir, which returns False.
                            Throw New Exception(ex.Message)
                        End If
                        Exit Do
                    End Try
                Loop
            Next


            If Recursif Then

                For Each sRepertoire In sTabFolder
                    ' Swaps the source prefix for the destination, e.g. source C:\Maj, subfolder
                    ' C:\Maj\BIN and destination D:\App give D:\App\BIN.
                    sDirName = sRepertoire.Replace(SourceDir, DestDir)
                    Dim sDirBackupName = ""
                    If Backup Then sDirBackupName = sRepertoire.Replace(SourceDir, BackupDir)
                    ' The Boolean result is not used; a failure in a subfolder is seen above only
                    ' as an exception.
                    CopyRepertoire(sRepertoire, sDirName, sDirBackupName, Recursif, Backup)
                Next

            End If

            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try


    End Function

    ''' <summary>
    ''' Sets the attribute on a single file, or on every file of a folder and, with Recursif, of its
    ''' subfolders. It returns False when the path does not exist. The folders' own attributes are
    ''' left unchanged.
    ''' </summary>
    Private Function Attrib(ByVal PathName As String, ByVal Attribut As FileAttributes, ByVal Recursif As Boolean) As Boolean
        Try
            If Not Directory.Exists(PathName) Then
                If File.Exists(PathName) Then
                    File.SetAttributes(PathName, Attribut)
                    Return True
                Else
                    Return False
                End If
            End If

            If Not Directory.Exists(PathName) Then Return False

            Dim sTabFiles As String() = Directory.GetFiles(PathName)
            Dim sTabFolders As String() = Directory.GetDirectories(PathName)
            Dim sFilename As String = ""
            Dim sFolder As String = ""

            For Each sFilename In sTabFiles
                File.SetAttributes(sFilename, Attribut)
                System.Windows.Forms.Application.DoEvents()
            Next

            If Recursif Then
                For Each sFolder In sTabFolders
                    Attrib(sFolder, Attribut, Recursif)
                Next
            End If

            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Opens, writes and closes the file on each call, so the log is complete even when End stops
    ''' the process. Shared so that Main can log before the form exists. Without a new line, the
    ''' text continues the previous line, e.g. "Copie du fichier : X ..." followed by " OK".
    ''' </summary>
    Private Shared Sub EcritLog(ByVal message As String, Optional ByVal bSautLigneAvant As Boolean = True, Optional ByVal append As Boolean = True)

        Dim dt As DateTime = New DateTime()
        dt = DateTime.Now
        Dim logStream As New StreamWriter(sLogFile, append)
        If bSautLigneAvant Then logStream.Write(vbCrLf & dt.ToString() + " - ")
        logStream.Write(message)
        logStream.Close()
    End Sub

    Public Delegate Sub InitProgressBarCallback(ByVal iNbPositions As Integer)
    ''' <summary>
    ''' The range runs from 0 to the number of files, with one step per copied file.
    ''' </summary>
    Public Sub InitProgressBar(ByVal iNbPositions As Integer)
        If (ctrlProgressBar.InvokeRequired) Then
            Dim d As New InitProgressBarCallback(AddressOf InitProgressBar)
            Me.Invoke(d, New Object() {iNbPositions})
        Else
            ctrlProgressBar.Step = 1
            ctrlProgressBar.Minimum = 0
            ctrlProgressBar.Maximum = iNbPositions
            ctrlProgressBar.Value = 0
            ctrlProgressBar.Visible = True
            lblProgressBar.Visible = True
            Me.Update()
        End If
    End Sub

    Public Delegate Sub StepProgressBarCallback()
    Public Sub StepProgressBar()
        If (ctrlProgressBar.InvokeRequired) Then
            Dim d As New StepProgressBarCallback(AddressOf StepProgressBar)
            Me.Invoke(d)
        Else
            ctrlProgressBar.PerformStep()
            ' The Double ratio is formatted with "%", which multiplies it by 100. For example, 37
            ' / 150 = 0.2467 gives "25% - Mise à jour LorbeVo". Maximum is 0 only when there
            ' are no files, and then this method is never reached.
            Me.Text = (ctrlProgressBar.Value / ctrlProgressBar.Maximum).ToString("00% - ") + sTitre
            Me.Update()
        End If
    End Sub

    Public Delegate Sub AfficherTexteProgressBarCallBack(ByVal text As String, ByVal bSautLigneAvant As Boolean)
    ''' <summary>
    ''' The label shows the current file; the text is logged but not added to the text box.
    ''' </summary>
    Private Sub AfficherTexteProgressBar(ByVal text As String, ByVal bSautLigneAvant As Boolean)
        If lblProgressBar.InvokeRequired Then
            Dim d As New AfficherTexteProgressBarCallBack(AddressOf AfficherTexteProgressBar)
            Me.Invoke(d, New Object() {text, bSautLigneAvant})
        Else
            lblProgressBar.Text = text
            AfficherTexte(text, bSautLigneAvant, False)
        End If
    End Sub

    ''' <summary>
    ''' Services of this PC. Outside Windows, Mono has no service manager and throws
    ''' NotImplementedException: no service is listed, so the install goes on as on a PC without
    ''' the LorbeVo service.
    ''' </summary>
    Private Shared Function GetServices() As ServiceController()
        Try
            Return ServiceController.GetServices()
        Catch ex As NotImplementedException
            Return New ServiceController() {}
        End Try
    End Function

    ''' <summary>
    ''' Runs on the worker thread in this order: kill processes, stop the service, copy with backup,
    ''' restart the service, write the version file. Any exception is stored for the UI thread
    ''' instead of being thrown.
    ''' </summary>
    Private Sub InstallerMaj()
        Try

            AfficherTexte("Début de la mise à jour" & vbCrLf, True, True)
            Dim bErreurMAJ As Boolean = False

            ' Arrêt du Self
            Thread.Sleep(2000)
            AfficherTexte("Arrêt des processus LorbeVo ...", True, True)

            Dim sDescAppli As String = ""
            ' Unlike the check on the UI thread, which only warns, every listed process is killed
            ' here.
            For Each iAppli As Integer In [Enum].GetValues(GetType(AppliAArreter))
                sDescAppli = [Enum].GetName(GetType(AppliAArreter), iAppli)
                ArreteProcess(sDescAppli)
            Next

            AfficherTexte(" OK", False, True)
            Thread.Sleep(1000)

            Dim sc As ServiceController
            AfficherTexte("Arrêt du service LorbeVo ...", True, True)
            For Each sc In GetServices()
                If sc.ServiceName = "LorbeVo" Then
                    ' Stop only sends the request and does not wait for it; the fixed one-second
                    ' pause follows.
                    If sc.Status = ServiceControllerStatus.Running Then sc.Stop()
                End If
            Next
            AfficherTexte(" OK", False, True)
            Thread.Sleep(1000)

            ' Copie des nouveaux fichiers
            Dim MyStringArray As String()
            Dim iCompteur As Integer = 0
            ' Counts files in every subfolder so that the bar's maximum matches the number of
            ' copies, e.g. 150 files give 150 steps.
            MyStringArray = Directory.GetFiles(sSourceDir, "*", SearchOption.AllDirectories)
            iCompteur = MyStringArray.Length
            InitProgressBar(iCompteur)
            AfficherTexte("Copie des fichiers ...", True, True)
            If Not CopyDir(sSourceDir, sDestDir, sBackUpDir, True, True) Then
                bErreurMAJ = True
                ' Restores the backup over the destination, with Backup False so the backup folder
                ' itself is left as it is.
                CopyDir(sBackUpDir, sDestDir, "", True)
            End If

            AfficherTexte(" OK", False, True)
            Thread.Sleep(1000)

            AfficherTexte("Relancement du service LorbeVo ...", True, True)
            For Each sc In GetServices()
                If sc.ServiceName = "LorbeVo" Then sc.Start()
            Next
            AfficherTexte(" Ok", False, True)
            Thread.Sleep(1000)

            If bErreurMAJ Then
                AfficherTexte("Erreur lors de la mise à jour.", True, True)
                ' Replaces any detailed copy error with a generic message for the UI thread.
                sExceptionMessage = "Une erreur est survenue lors de la mise à jour de LorbeVo"
            Else
                ' Recopier le fichier de version
                Dim sFichierVersion As String = sDestDir & "\BIN\VersionTS.txt"

                If Not Directory.Exists(sDestDir & "\BIN") Then Directory.CreateDirectory(sDestDir & "\BIN")

                ' Overwrites the version file with a header line and the version stamp from the
                ' command line; this happens only when the copy succeeded.
                Dim fichier As New StreamWriter(sFichierVersion, False)
                fichier.WriteLine("Date de dernière mise à jour (ne surtout pas modifier cette valeur ou supprimer ce fichier)")
                fichier.WriteLine(sDateVersion)
                fichier.Close()

                AfficherTexte("Mise à jour réalisée avec succès.", True, True)
            End If

            EcritLog("Fin normale de l'affichage de la fenetre")
        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try
    End Sub

End Class
