' Pushes local backup files from the application's SOS folder to a remote rsync module over an SSH
' tunnel, using the cwRsync tools bundled under the application directory. StartBackup is the
' entry point: it calls IsConnexionOK, which runs a bare ssh login to test reachability, and then
' ExecuterSynchronisation, which starts the tunnel-plus-rsync wrapper and records failure in the
' shared ErreurBackup flag. Both steps write the private key to a temporary file that lives only
' as long as the child process and is deleted afterwards. Results and errors go to a log file, and
' also to message boxes when message display is on.
Imports System.IO
Imports System.Data
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports System.Environment
Imports System.Diagnostics
Imports Microsoft.Win32
Imports System.Threading
Imports System.Windows.Forms


Public Class BackupOnLine : Implements IDisposable

    ''' <summary>
    ''' Set by ExecuterSynchronisation from the child process exit code or from an exception.
    ''' StartBackup clears it before the run and reads it afterwards to choose its result.
    ''' </summary>
    Private ErreurBackup As Boolean
    Private _Biometrie As Boolean = "true"
    Private _Code2p5 As String = "0000"
    Private _Message As String
    ''' <summary>
    ''' Controls both the message boxes in LogBackupOnLine and whether the sync wrapper window is
    ''' visible.
    ''' </summary>
    Private _ShowMessageBackupOnLine As Boolean


    Public Sub New(ByVal Code2p5Client As String, ByVal AfficheMessage As Boolean, ByVal bBiometrie As Boolean)
        _Code2p5 = Code2p5Client
        _ShowMessageBackupOnLine = AfficheMessage
        _Biometrie = bBiometrie
    End Sub
    Public Property Biometrie() As Boolean
        Get
            Return _Biometrie
        End Get
        Set(ByVal bio As Boolean)
            _Biometrie = bio
        End Set
    End Property
    Public Property Code2p5() As String
        Get
            Return _Code2p5
        End Get
        Set(ByVal Code As String)
            _Code2p5 = Code
        End Set
    End Property
    Public Property ShowMessage() As String
        Get
            Return _ShowMessageBackupOnLine
        End Get
        Set(ByVal AfficheMessage As String)
            _ShowMessageBackupOnLine = AfficheMessage
        End Set
    End Property
    ''' <summary>
    ''' Filled only by IsConnexionOK, so it stays Nothing until that method has run.
    ''' </summary>
    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

    ''' <summary>
    ''' Runs ssh with the command exit, so the remote side only logs in. ssh reports its own
    ''' connection or authentication failures as exit code 255, so any other code counts as success.
    ''' On failure a detail is added, changed to an internet problem when a 5-second ping of a
    ''' public host also fails, and the result is logged.
    ''' </summary>
    Public Function IsConnexionOK() As Boolean

        Dim Ok As Boolean = False, Details As String = ""

        'Test de la connexion SSH
        Dim KeyFilePath As String = Path.GetTempFileName
        Try
            Call File.WriteAllLines(KeyFilePath, Passe.Secret.BackupOnLine_SSH_RSA_PRIVATE_KEY)

            ' Host key checking is turned off so the first connection does not stop at an
            ' interactive prompt. The key path is converted to Cygwin form for the bundled ssh.
            Dim psi As New ProcessStartInfo _
                (VELRELIA.Global.Variables.AppDir & "\BackupOnLine\cwRsync\bin\ssh.exe", _
                 "-ostricthostkeychecking=no -i """ & ConvertPathDosToPathCygwin(KeyFilePath) & """ " & _
                 Passe.Secret.BackupOnLine_SSH_USER & "@" & Passe.Secret.BackupOnLine_SSH_SERVER & " exit")
            psi.UseShellExecute = False
            psi.CreateNoWindow = True

            Dim connexionSSH As New Process
            connexionSSH.StartInfo = psi
            connexionSSH.Start()
            ' Blocks the caller until ssh exits. No timeout is set.
            connexionSSH.WaitForExit()
            Ok = (connexionSSH.ExitCode <> 255)
        Catch Ex As Exception
            Ok = False
        Finally
            ' Deletion errors are swallowed so that they cannot turn a successful test into a
            ' failure.
            Try
                If File.Exists(KeyFilePath) Then File.Delete(KeyFilePath)
            Catch Ex As Exception

            End Try
        End Try

        'Diagnostique si échec connexion

        If Not Ok Then
            Details = "Erreur de connexion SSH avec le serveur sécurisé LorbeVo"

            'Test connexion internet
            Try
                'Avec Google c'est une bonne piste

                If Not My.Computer.Network.Ping("www.google.fr", 5 * 1000) Then
                    Details = "Votre connexion internet ne semble pas opérationnelle"
                End If
            Catch Ex As Exception
                Details = "Votre connexion internet ne semble pas opérationnelle"
            End Try


        End If


        'Script de vérif
        If Ok Then
            _Message = GetMessage(TypeMessage.ConnexionOk)
        Else
            _Message = GetMessage(TypeMessage.ConnexionKo)
            ' Only the failure path is logged, and it is shown when display is on. The detail
            ' tells the network check apart from the SSH check.
            LogBackupOnLine(_Message & vbCrLf & "(Détail : " & Details & ")", True, MessageBoxIcon.Hand)
        End If

        Return Ok

    End Function


    ''' <summary>
    ''' Returns False when the connection test fails or the sync reports an error, and True when the
    ''' sync succeeds. When the machine is not a client PC nothing is done. An unexpected exception
    ''' is only logged. Both of these cases fall through to the final Return True.
    ''' </summary>
    Public Function StartBackup(ByRef sMessageRetour As String) As Boolean

        ' False  => Si erreur 
        ' True   => Si ça marche 
        Try
            ' Every run is logged, but this entry is never shown because bAfficher is False.
            LogBackupOnLine("Start backup" & IIf(_Biometrie, " Bio", ""), False, MessageBoxIcon.Hand)

            '============BO ACTION==================================================================
            If Environnement.Environnement.IsPcClient(Variables.Proxy) Then
                If IsConnexionOK() Then
                    ' Reset before each run because the flag is an instance field and would
                    ' otherwise carry over a previous failure.
                    ErreurBackup = False

                    'Traitement
                    ExecuterSynchronisation()
                    ' Only this path sets sMessageRetour. The other exits leave the caller's value
                    ' untouched.
                    sMessageRetour = "Transfert de vos sauvegardes" & IIf(_Biometrie, " Bio", "") & " vers l'espace sécurisé LorbeVo " & IIf(ErreurBackup, "échoué", "réussi")
                    LogBackupOnLine(sMessageRetour, True, IIf(ErreurBackup, MessageBoxIcon.Hand, MessageBoxIcon.Asterisk))

                    Return Not ErreurBackup
                Else
                    Return False
                End If
            End If
            '============EO ACTION==================================================================

        Catch ex As Exception
            LogBackupOnLine(ex.Message, True, MessageBoxIcon.Hand)
        Finally
        End Try

        Return True 'On force à true dans le cas d'une erreur innatendue

    End Function

    ''' <summary>
    ''' Any unlisted enum value returns an empty string.
    ''' </summary>
    Private Function GetMessage(ByVal typeMsg As TypeMessage) As String
        Dim Message As String = ""
        Select Case typeMsg
            Case TypeMessage.ConnexionOk
                Return "Connexion réussie"
            Case TypeMessage.ConnexionKo
                Message &= "Connexion impossible au serveur." & vbCrLf
                Message &= "  - Vérifiez la connexion internet" & vbCrLf
                Message &= "  - Vérifiez la configuration du proxy (autoriser la communication par protocole SSH)"
                Return Message
            Case Else
                Return ""
        End Select
    End Function


    ''' <summary>
    ''' Writes the key, makes sure the cwRsync registry entries exist, then starts the wrapper with
    ''' its settings passed as environment variables. The wrapper opens the tunnel described in
    ''' SECHAW_TUNNEL and runs SECHAW_CMD through it. An exit code of 0 means success; any exception
    ''' also sets the error flag and is logged.
    ''' </summary>
    Private Sub ExecuterSynchronisation()
        Dim KeyfilePath As String = System.IO.Path.GetTempFileName()

        Try

            'Ecriture de la clé privée dans un fichier temporaire
            File.WriteAllLines(KeyfilePath, Passe.Secret.BackupOnLine_SSH_RSA_PRIVATE_KEY)

            'Determination des chemins
            Dim cwRsyncRootPath As String = VELRELIA.Global.Variables.AppDir & "\BackupOnLine\cwRsync"
            Dim SOSRootPath As String = VELRELIA.Global.Variables.AppDir & "\SOS"

            'Backup configuration
            If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Itefix\cwRsync", "InstallDirectory", Nothing) Is Nothing Then
                Call My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Itefix\cwRsync", "InstallDirectory", cwRsyncRootPath)
                Call My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Itefix\cwRsync", "InstallType", "client")
                Call My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Itefix\cwRsync", "Version", "4.1.0")
            End If
            If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Itefix\cwRsync", "InstallDirectory", Nothing) Is Nothing Then
                Call My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Itefix\cwRsync", "InstallDirectory", cwRsyncRootPath)
                Call My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Itefix\cwRsync", "InstallType", "client")
                Call My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Itefix\cwRsync", "Version", "4.1.0")
            End If

            'Execution du tunnel SSH et rsync
            Dim psi As New ProcessStartInfo(cwRsyncRootPath & "\bin\sechaw.exe", "--verbose")
            psi.UseShellExecute = False
            ' The wrapper window stays visible only when messages are shown.
            If Not _ShowMessageBackupOnLine Then psi.CreateNoWindow = True
            Dim include As String = "*.backup"
            ' Biometric mode uploads *.bio files instead of *.backup files, never both in one run.
            If _Biometrie Then include = "*.bio"
            ' Keeps only letters, digits, hyphens and underscores, so the code forms a single path
            ' segment. For example, "12 3" becomes "123" and is padded to "0123" below. A code of
            ' four or more characters is kept as is, and an empty one becomes "0000".
            Dim codeClient As String = New String(_Code2p5.Replace(" ", "").Where(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "-"c OrElse ch = "_"c).ToArray())
            psi.EnvironmentVariables.Add("SECHAW_IDENTITY", ConvertPathDosToPathCygwin(KeyfilePath))
            psi.EnvironmentVariables.Add("SECHAW_TYPE", "ssh")
            psi.EnvironmentVariables.Add("SECHAW_LOCALPORT", "9120")
            psi.EnvironmentVariables.Add("SECHAW_SERVER", Passe.Secret.BackupOnLine_SSH_SERVER)
            psi.EnvironmentVariables.Add("SECHAW_SERVERPORT", "873")
            psi.EnvironmentVariables.Add("SECHAW_USER", Passe.Secret.BackupOnLine_SSH_USER)
            ' rsync copies SOS recursively to the velrelia module on local port 9120. The include
            ' rule, together with the filter that hides every non-directory, means only matching
            ' files are sent, and -m drops directories left empty. The trailing slash on the
            ' source sends the folder's contents rather than the folder itself.
            psi.EnvironmentVariables.Add("SECHAW_CMD", """" & cwRsyncRootPath & "\bin\rsync.exe"" --progress -rltDvm --include='" & include & "' -f 'hide,! */' """ & ConvertPathDosToPathCygwin(SOSRootPath) & "/"" rsync://localhost:9120/velrelia/" & codeClient.PadLeft(4, "0"c))
            ' Forwards local port 9120 to port 873 on the server's own loopback, which is the port
            ' the rsync URL above reaches. -T -N opens no shell and runs no remote command, so the
            ' tunnel only carries traffic.
            psi.EnvironmentVariables.Add("SECHAW_TUNNEL", "ssh -o stricthostkeychecking=no -i """ & ConvertPathDosToPathCygwin(KeyfilePath) & """ -L 9120:127.0.0.1:873 " & Passe.Secret.BackupOnLine_SSH_USER & "@" & Passe.Secret.BackupOnLine_SSH_SERVER & " -T -N")
            Dim synchro As New Process
            synchro.StartInfo = psi
            synchro.Start()
            synchro.WaitForExit()

            ErreurBackup = (synchro.ExitCode <> 0)
            ' Exit code 23 alone gets a single retry after three seconds with the same start
            ' settings, and the retry's exit code replaces the first result.
            If synchro.ExitCode = 23 Then
                Call Thread.Sleep(3000)
                Dim synchro2 As New Process
                synchro2.StartInfo = psi
                synchro2.Start()
                synchro2.WaitForExit()
                ErreurBackup = (synchro2.ExitCode <> 0)
            End If
        Catch ex As Exception
            ErreurBackup = True
            LogBackupOnLine("ExecuterSynchronisation" & IIf(_Biometrie, " Bio", "") & " : " & ex.Message, True, MessageBoxIcon.Hand)
        Finally
            ' The key file is removed only after the process and any retry have exited, since they
            ' read it while running.
            If File.Exists(KeyfilePath) Then File.Delete(KeyfilePath)
        End Try
    End Sub

    ''' <summary>
    ''' Ajoute le message au journal LogBackupOnLine.txt (lu par ConsultLog) et, si bAfficher et
    ''' ShowMessage, l'affiche avec l'icône donnée.
    ''' </summary>
    Private Sub LogBackupOnLine(ByVal sMessage As String, ByVal bAfficher As Boolean, ByVal icone As MessageBoxIcon)
        VELRELIA.IO.FileRW.AddToLogFile(VELRELIA.Global.Variables.AppDir & "\LogBackupOnLine.txt", sMessage)
        If bAfficher AndAlso _ShowMessageBackupOnLine Then
            MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, icone)
        End If
    End Sub

    ''' <summary>
    ''' Turns a Windows path into the /cygdrive form used by the cwRsync tools by removing colons
    ''' and turning backslashes into forward slashes. For example, C:\Temp\tmp1.tmp becomes
    ''' /cygdrive/C/Temp/tmp1.tmp. A Nothing input throws inside the Try and is returned unchanged.
    ''' </summary>
    Private Function ConvertPathDosToPathCygwin(ByVal sCheminDos As String) As String
        Dim sCheminCygwin As String
        Try
            sCheminCygwin = "/cygdrive/" & sCheminDos.Replace(":", "").Replace("\", "/")
        Catch ex As Exception
            sCheminCygwin = sCheminDos
        End Try
        Return sCheminCygwin
    End Function


#Region "Implémente IDisposable"
    Private disposedValue As Boolean = False        ' Pour dépister les appels redondants

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#End Region

#Region " IDisposable Support "
    ' Ce code est ajouté par Visual Basic pour permettre l'implémentation correcte du modèle Supprimable.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Ne changez pas ce code.  Placez le code de nettoyage dans Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Selects which text GetMessage returns.
    ''' </summary>
    Public Enum TypeMessage As Integer
        ConnexionOk = 0
        ConnexionKo = 1
    End Enum

End Class
