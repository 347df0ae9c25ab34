' A Windows Forms patcher that checks the installed application's version, stops its Windows
' service and one companion process, unpacks Patch.zip (found next to the executable) into the
' configured install folder on a worker thread, records the patch stamp, and restarts the service.
' cmdOk_Click drives the whole sequence. It loads the config XML into dsConfig to find the install
' folder, then calls IsVersionOk, which also replaces the patch stamp with the one in
' PatchVersion.txt. It then starts InstallPatch and pumps messages until that thread ends. The
' worker reports progress through the Invoke-based progress-bar methods and passes a failure back
' only through sExceptionMessage. frmPatch_Load shows the patch version and the readme, and when
' started with the HYPER argument it clicks OK itself.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Data
Imports System.Threading
Imports System.Windows.Forms
Imports System.ServiceProcess

Public Class frmPatch

    ''' <summary>
    ''' Filled once per click from the TS.CFG XML, with an appSettings table of string key/value
    ''' pairs. GetValueProperty reads it.
    ''' </summary>
    Private dsConfig As New DataSet
    ''' <summary>
    ''' Default install folder, used until GetRepertoireVELRELIA replaces it with the configured
    ''' path.
    ''' </summary>
    Private sDirVELRELIA As String = "C:\VELRELIA"
    ''' <summary>
    ''' Set on the UI thread before the worker starts. InstallPatch then reads it from the worker
    ''' thread.
    ''' </summary>
    Private sFichierZip As String = ""
    ''' <summary>
    ''' True when the HYPER command-line argument is present. It hides the buttons, starts the
    ''' install from Load, and suppresses the success message.
    ''' </summary>
    Dim MODE_AUTO As Boolean = False
    ''' <summary>
    ''' The only channel for a worker failure. Empty means success, and InstallPatch clears it on
    ''' entry.
    ''' </summary>
    Private sExceptionMessage As String = ""

    ' Fermer le patch
    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' All checks run before the service is stopped, so a wrong config, folder, version or missing
    ''' zip aborts with the service untouched. Any exception ends in an error box followed by the
    ''' generic "interrupted" box, and the End after the Try ends the program whatever the outcome.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            Dim sBaseAppSettings As String            'adresse base message 
            Dim sErrorMessage As String
            Dim sc As ServiceController
            Dim timeout As TimeSpan
            Dim SerialNumber As String

            ' The inner Try reports the failure, and the outer Finally restores the buttons.
            Try
                If MODE_AUTO Then
                    ' Masquer les boutons ok / annuler
                    cmdOk.Visible = False
                    cmdAnnuler.Visible = False
                    Me.Refresh()
                End If
                ' On empeche l'annulation
                cmdOk.Enabled = False
                cmdAnnuler.Enabled = False
                Me.Refresh()


                ' Detection de la version TURBO
                ' Répertoire de la version TURBO
                sBaseAppSettings = "C:\VELRELIA\Config\TS.CFG"
                If Not File.Exists(sBaseAppSettings) Then
                    sBaseAppSettings = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\LorbeVo\TS.CFG"
                    If Not File.Exists(sBaseAppSettings) Then
                        Throw New Exception("Echec de la détection d'une version de LorbeVo." & vbCrLf & "Vérifiez votre installation de LorbeVo.")
                    End If
                End If

                ' The key/value columns are declared before ReadXml so that they are typed as
                ' strings. InferSchema then adds whatever else the file holds.
                With dsConfig
                    .DataSetName = "Config"
                    .Tables.Add("appSettings")
                    .Tables(0).Columns.Add("key", GetType(String))
                    .Tables(0).Columns.Add("value", GetType(String))
                End With

                dsConfig.ReadXml(sBaseAppSettings, XmlReadMode.InferSchema)
                ' The length check rejects a bare drive root: "C:\" has length 3, so it fails even
                ' though the folder exists.
                sDirVELRELIA = Me.GetRepertoireVELRELIA
                If Not Directory.Exists(sDirVELRELIA) OrElse sDirVELRELIA.Length < 4 Then
                    Throw New Exception("Répertoire de la version de LorbeVo incorrect." & vbCrLf & "Vérifiez votre installation de LorbeVo.")
                End If

                ' Verif de la version
                ' On lit la version dans le patch
                Dim sDatePatch As String
                ' This stamp is only a default. IsVersionOk overwrites it, ByRef, with the second
                ' line of PatchVersion.txt, and that value is what ends up in VersionTS.txt.
                sDatePatch = Format(Now(), "yyMMddHHmm")

                sErrorMessage = ""
                If Not IsVersionOk(sDatePatch, sErrorMessage) Then
                    Throw New Exception(sErrorMessage)
                End If

                ' Verif de la présence des fichiers d'install
                ' - Le fichier Patch.Zip 
                sFichierZip = Application.StartupPath & "\Patch.zip"
                If Not File.Exists(sFichierZip) Then
                    Throw New Exception("Le paquet d'installation de ce patch est absent." & vbCrLf & "(Fichier 'Patch.zip' introuvable)")
                End If

                ' On stoppe LorbeVo
                For Each sc In GetServices()
                    If sc.ServiceName.ToLower = "LorbeVo".ToLower Then
                        ' Définir un timeout de 1 minute
                        timeout = New TimeSpan(0, 0, 60)
                        If sc.Status <> ServiceControllerStatus.Stopped Then
                            ' Stopper le service
                            sc.Stop()
                            sc.WaitForStatus(ServiceControllerStatus.Stopped, timeout)
                            If sc.Status <> ServiceControllerStatus.Stopped Then
                                Throw New Exception("Impossible d'arrêter le service LorbeVo")
                            End If
                        End If
                    End If
                Next

                ' On stoppe barre d'outil et les applis LorbeVo
                Me.ArreteProcess("BarreVELRELIA")

                ' Affichage du Progress bar
                pnlProgress.Visible = True
                pnlProgress.Refresh()

                ''''''''''''''''''''''''''''''''''''''''''''''''
                ' Traitements multi-tâches
                ' Tous les traitements vont se faire dans un thread 
                ' l'objectif est de permettre le refresh de l'interface
                ' pendant la patch

                ' Création
                Dim oInstallThread As New System.Threading.Thread(AddressOf Me.InstallPatch)
                oInstallThread.Start()     ' Démarrage
                While oInstallThread.IsAlive
                    Application.DoEvents()
                End While
                ' The worker cannot throw across threads, so its stored message is rethrown here
                ' to reach the common error handling.
                If Me.sExceptionMessage.Length > 0 Then
                    Throw New Exception(Me.sExceptionMessage)
                End If

                ' traitement du fichier de version

                Call Me.UpdateDateFichierVersion(sDatePatch)

                ' On redemarre LorbeVo
                Dim oService As ServiceController
                ' A running service is left alone. Otherwise the service is started, and once it
                ' is running it receives custom command 129. Command 130 follows unless the
                ' registry key matches the drive serial. If the service does not start within the
                ' timeout, WaitForStatus throws.
                For Each oService In GetServices()
                    If oService.ServiceName.ToLower = "LorbeVo".ToLower Then
                        ' Définir un timeout de 1 minute
                        timeout = New TimeSpan(0, 0, 60)
                        If oService.Status = ServiceControllerStatus.Running Then
                            Exit For
                        End If
                        ' Démarrer le service
                        oService.Start()
                        oService.WaitForStatus(ServiceControllerStatus.Running, timeout)
                        If oService.Status = ServiceControllerStatus.Running Then
                            Threading.Thread.Sleep(1000)
                            oService.ExecuteCommand(129)
                            Threading.Thread.Sleep(1000)

                            ' Registry.GetValue returns Nothing when the key or the value is
                            ' absent, which skips the serial comparison and leads to command 130.
                            SerialNumber = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LorbeVo\Hyper", "Clef", Nothing)
                            If Not SerialNumber Is Nothing Then
                                Dim objFilesys As Object = CreateObject("Scripting.FileSystemObject")
                                Dim objDrive As Object = objFilesys.GetDrive("c:")

                                ' Both sides are compared as Object, so Visual Basic late binding
                                ' decides how the registry string and the drive's serial number
                                ' are compared.
                                If CType(SerialNumber, Object) = CType(objDrive.SerialNumber, Object) Then
                                    Exit For
                                End If
                            End If

                            oService.ExecuteCommand(130)
                        End If
                        Exit For
                    End If
                Next

                ' Message de fin
                If Not MODE_AUTO Then
                    MessageBox.Show("Mise à jour réalisée avec succès.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch oEx As Exception
                ' On autorise a nouveau l'annulation
                cmdOk.Visible = True
                cmdAnnuler.Visible = True
                Me.Refresh()

                ' An empty message, such as when IsVersionOk has already shown its own box, skips
                ' the specific box and leaves only the generic one.
                If oEx.Message.Length > 0 Then
                    MessageBox.Show(oEx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                MessageBox.Show("Installation interrompue", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Finally
            cmdOk.Enabled = True
            cmdAnnuler.Enabled = True
            Me.Refresh()
        End Try
        End
    End Sub

    ''' <summary>
    ''' The argument match is exact and case-sensitive: only "HYPER" switches to automatic mode.
    ''' </summary>
    Private Sub frmPatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Application.CommandLineArgs.Count > 0 Then
            For Each sParameters As String In My.Application.CommandLineArgs
                If sParameters = "HYPER" Then
                    MODE_AUTO = True
                    Exit For
                End If
            Next
        End If

        Call AfficherVersionPatch()
        ' The form is shown before the readme loads and before the automatic click, so the window
        ' is on screen while the whole install runs inside Load.
        Me.Visible = True
        Call AfficherLisezMoi()
        cmdOk.Focus()

        'si MODE_AUTO alors lancer le truc automatiquement
        If MODE_AUTO Then
            Me.Refresh()
            cmdOk.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The button is swapped for the panel, so the readme can be opened once and not hidden again.
    ''' </summary>
    Private Sub cmdAfficherLisezMoi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAfficherLisezMoi.Click
        cmdAfficherLisezMoi.Visible = False
        pnlLisezMoi.Visible = True
    End Sub

    Private Sub UpdateDateFichierVersion(ByVal sDateVersion As String)
        Dim writer As System.IO.StreamWriter

        If Not Directory.Exists(sDirVELRELIA & "\BIN") Then
            Throw New Exception("Erreur de détection du répertoire BIN de votre installation LorbeVo")
        End If

        Dim sFichierVersion As String

        sFichierVersion = sDirVELRELIA & "\BIN\VersionTS.txt"
        writer = New System.IO.StreamWriter(sFichierVersion, False)
        writer.WriteLine("Date de dernière mise à jour (ne surtout pas modifier cette valeur ou supprimer ce fichier)")
        writer.WriteLine(sDateVersion)
        writer.Close()
    End Sub

    ''' <summary>
    ''' Sorts a view on "key" and finds the trimmed, uppercased key. It returns an empty string both
    ''' when the key is missing and when its value is DBNull, so callers cannot tell the two apart.
    ''' </summary>
    Private Function GetValueProperty(ByVal Key As String) As String
        Dim DV As New DataView(dsConfig.Tables(0))
        Dim i As Integer = -1
        DV.Sort = "key"
        i = DV.Find(Key.ToUpper.Trim)
        If i > -1 Then
            If IsDBNull(DV.Item(i).Row("value")) Then
                Return String.Empty
            Else
                Return DV.Item(i).Row("value")
            End If
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Falls back to the default folder when the setting is absent or empty; cmdOk_Click then
    ''' checks that the folder exists.
    ''' </summary>
    Private Function GetRepertoireVELRELIA() As String
        Dim str As String = GetValueProperty("sCheminLocal")
        If str Is String.Empty Then
            Return "C:\VELRELIA"
        Else
            Return str
        End If
    End Function

    ''' <summary>
    ''' Entries are streamed in archive order. Each target path is checked against the base folder
    ''' before anything is written, and one entry outside it aborts the whole extraction. Write
    ''' failures offer Retry/Cancel for the same entry, timestamps are restored where possible, and
    ''' an error while reading the next entry is treated as the end of the archive.
    ''' </summary>
    Public Sub ExtractZIPArchive(ByVal zipFilename As String, ByVal ExtractDir As String)
        Dim outputStream As FileStream = Nothing
        Dim entry As ZipEntry
        Dim stream As New ZipInputStream(New System.IO.FileStream(zipFilename, FileMode.Open, FileAccess.Read))

        ' Init du ProgressBar
        ' The bar runs over the zip file, whose read position is stream.Position (stream.Length is only
        ' the size of the current entry, and there is none yet).
        InitProgressBar(New FileInfo(zipFilename).Length)

        entry = stream.GetNextEntry()
        ' Creates the base folder before any entry is written.
        Directory.CreateDirectory(ExtractDir)
        SetValueProgressBar(0)
        While Not entry Is Nothing
            SetFichierProgressBar("..\" & entry.Name)

            If Not IsDansRepertoire(ExtractDir, ExtractDir & "\" & entry.Name) Then
                Throw New Exception("Le paquet d'installation contient un fichier hors du répertoire d'installation : " & entry.Name)
            End If

            ' The same entry is retried until it succeeds. Cancel rethrows, and InstallPatch turns
            ' the exception into sExceptionMessage.
            Do While True
                Try
                    If entry.IsDirectory Then
                        Directory.CreateDirectory(ExtractDir & "\" & entry.Name)
                    Else
                        ' Creation du repertoire courant
                        If Not Directory.Exists(ExtractDir & "\" & Path.GetDirectoryName(entry.Name)) Then
                            Directory.CreateDirectory(ExtractDir & "\" & Path.GetDirectoryName(entry.Name))
                        End If

                        ' Creation du fichier avec ecrasement
                        ' controlle du fichier s'il existe => supression de l'attribut lecture seule        
                        If File.Exists(ExtractDir & "\" & entry.Name) Then

                            ' Clears a read-only attribute, because FileMode.Create cannot open a
                            ' read-only file.
                            File.SetAttributes(ExtractDir & "\" & entry.Name, FileAttributes.Normal)
                        End If

                        outputStream = New FileStream(ExtractDir & "\" & entry.Name, FileMode.Create, FileAccess.Write)
                        Dim buffer(4096) As Byte
                        Dim count As Int32

                        ' The data is copied in chunks of up to 4096 bytes, and the bar follows
                        ' the archive's read position after each chunk.
                        count = stream.Read(buffer, 0, 4096)
                        While (count > 0)
                            outputStream.Write(buffer, 0, count)
                            count = stream.Read(buffer, 0, 4096)
                            SetValueProgressBar(stream.Position)
                        End While
                        outputStream.Close()

                        ' A timestamp that cannot be set is ignored, because the file content is
                        ' already written.
                        Try
                            ' Mise a l'heure du fichier
                            File.SetLastWriteTime(ExtractDir & "\" & entry.Name, entry.DateTime)

                        Catch exMajDate As Exception

                        End Try
                    End If
                    Exit Do

                Catch exMaj As Exception
                    If MessageBox.Show(exMaj.Message & vbCrLf & vbCrLf & "Assurez-vous que toutes les applications LorbeVo sont fermées avant de cliquer sur Réessayer.", Application.ProductName, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Retry Then
                        Throw exMaj
                    End If
                End Try
            Loop

            ' Updates the bar after each entry, including directory entries, which copy no data.
            SetValueProgressBar(stream.Position)

            ' An exception here ends the loop as if the archive were exhausted, so the files
            ' already written are kept.
            Try
                entry = stream.GetNextEntry()
            Catch exLast As Exception
                entry = Nothing
            End Try
        End While

        ' Both streams are closed after the last entry; outputStream holds the last file stream
        ' opened.
        If Not stream Is Nothing Then
            stream.Close()
        End If

        If Not outputStream Is Nothing Then
            outputStream.Close()
        End If
    End Sub

    ' Vérifie que le chemin cible reste dans le répertoire de base
    Private Function IsDansRepertoire(ByVal sRepertoire As String, ByVal sCible As String) As Boolean
        ' Both paths get one trailing separator. This way "C:\VELRELIA2" does not pass as inside
        ' "C:\VELRELIA\", while the base folder itself does.
        Dim sBase As String = Path.GetFullPath(sRepertoire).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim sComplet As String = Path.GetFullPath(sCible).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        ' Example: base "C:\App" becomes "C:\App\". An entry "..\x.dll" resolves to "C:\x.dll\",
        ' which does not start with "C:\App\", so the check returns False. The comparison ignores
        ' case.
        Return sComplet.StartsWith(sBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ' Detection de la version du patch et de la version installé
    Private Function IsVersionOk(ByRef _sDatePatch As String, ByRef _sError As String) As Boolean
        ' Returns False in two ways. It either fills _sError, or it shows its own box when TS.exe
        ' is missing and leaves _sError empty. Its ByRef _sDatePatch also hands the stamp from
        ' PatchVersion.txt back to the caller.
        Dim sFichierInfoPatch As String
        Dim sFichierVersion As String

        ' Variable temporaire
        Dim reader As StreamReader
        Dim versionCompatible As Version
        Dim sDateDerniereMajTS As String

        ' Controle du format de la version présente dans le patch
        sFichierInfoPatch = Application.StartupPath & "\PatchVersion.txt"

        If Not File.Exists(sFichierInfoPatch) Then
            _sError = "La version incluse dans le patch n'a pas pu être identifiée." & vbCrLf & "(Fichier 'PatchVersion.txt' introuvable)"
            Return False
        End If

        ' recuperer la version contenue dans le patch (et la date du patch aussi desormais)
        reader = New StreamReader(sFichierInfoPatch)
        versionCompatible = New System.Version(reader.ReadLine)
        _sDatePatch = reader.ReadLine

        reader.Close()

        sFichierVersion = sDirVELRELIA & "\BIN\TS.exe"

        If Not File.Exists(sFichierVersion) Then
            MessageBox.Show("La version de LorbeVo sur votre ordinateur n'a pas pu être identifiée" & vbCrLf & "(fichier '" & sFichierVersion & "' introuvable)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Controle de la version patchée
        '  minimum Compatible
        '  maximum compatible

        Dim fileVersionInfo As System.Diagnostics.FileVersionInfo
        fileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(sFichierVersion)

        sDateDerniereMajTS = ""
        Dim sMessage As String

        ' Major, minor and build must all be equal. A patch for 3.2.1 is refused on 3.2.0 and on
        ' 3.3.1 alike.
        If versionCompatible.Major <> fileVersionInfo.FileMajorPart OrElse versionCompatible.Minor <> fileVersionInfo.FileMinorPart OrElse versionCompatible.Build <> fileVersionInfo.FileBuildPart Then

            sMessage = "Ce patch n'est pas destiné à votre version de LorbeVo." & vbCrLf & vbCrLf
            sMessage &= "Votre version de LorbeVo : " & fileVersionInfo.FileMajorPart & "." & fileVersionInfo.FileMinorPart & "." & fileVersionInfo.FileBuildPart & vbCrLf
            sMessage &= "Version ciblée par ce patch : " & versionCompatible.ToString & vbCrLf

            _sError = sMessage
            Return False
        End If

        ' Si la version est semblable, il faut aussi vérifier que le patch proposé
        ' correspond POSTERIEUREMENT a la version installé 
        Dim bErrorDate As Boolean = False
        ' The stamp comparison runs only when a previous patch has left VersionTS.txt. Both stamps
        ' are yyMMddHHmm digits, so comparing them as Long numbers orders them in time within one
        ' century.
        If System.IO.File.Exists(sDirVELRELIA & "\BIN\VersionTS.txt") Then
            Dim lDateVersionPatchee As Long = 0
            Dim readerTS As System.IO.StreamReader

            ' Recuperation de la date de version transmise par le patch
            If _sDatePatch.Length > 0 Then
                ' An empty patch stamp stays 0, which is older than any recorded stamp.
                lDateVersionPatchee = CLng(_sDatePatch)
            End If

            ' recuperer la version installée
            readerTS = New StreamReader(sDirVELRELIA & "\BIN\VersionTS.txt")
            readerTS.ReadLine()
            sDateDerniereMajTS = readerTS.ReadLine
            readerTS.Close()

            If lDateVersionPatchee < CLng(sDateDerniereMajTS) Then
                bErrorDate = True
            End If
        End If

        If bErrorDate Then
            Dim sAnneeDataPatch As String = ""
            Dim sAnneeDateVersionTS As String = ""
            Dim sAnneePatchData As String = CStr(0)
            Dim sMoisPatchData As String = CStr(0)
            Dim sJourPatchData As String = CStr(0)
            Dim sHeurePatchData As String = CStr(0)
            Dim sMinutePatchData As String = CStr(0)

            If _sDatePatch.Length > 0 Then
                ' The year is 2000 plus the first two digits. The other parts are counted from the
                ' end: for a 10-character stamp, Length-8 is 2, so the month is characters 2–3,
                ' the day 4–5, the hour 6–7 and the minute 8–9.
                sAnneePatchData = CStr(2000 + CInt(_sDatePatch.Substring(0, 2)))
                sMoisPatchData = _sDatePatch.Substring(_sDatePatch.Length - 8, 2)
                sJourPatchData = _sDatePatch.Substring(_sDatePatch.Length - 6, 2)
                sHeurePatchData = _sDatePatch.Substring(_sDatePatch.Length - 4, 2)
                sMinutePatchData = _sDatePatch.Substring(_sDatePatch.Length - 2, 2)
                sAnneeDataPatch = " ( datant du " & sJourPatchData & "/" & sMoisPatchData & "/" & sAnneePatchData & " " & sHeurePatchData & ":" & sMinutePatchData & " )"
            End If

            If sDateDerniereMajTS.Length > 0 Then

                ' The same variables are reused to format the installed stamp into the second
                ' message part.
                sAnneePatchData = CStr(2000 + CInt(sDateDerniereMajTS.Substring(0, 2)))
                sMoisPatchData = sDateDerniereMajTS.Substring(sDateDerniereMajTS.Length - 8, 2)
                sJourPatchData = sDateDerniereMajTS.Substring(sDateDerniereMajTS.Length - 6, 2)
                sHeurePatchData = sDateDerniereMajTS.Substring(sDateDerniereMajTS.Length - 4, 2)
                sMinutePatchData = sDateDerniereMajTS.Substring(sDateDerniereMajTS.Length - 2, 2)
                sAnneeDateVersionTS = " ( datant du " & sJourPatchData & "/" & sMoisPatchData & "/" & sAnneePatchData & " " & sHeurePatchData & ":" & sMinutePatchData & " )"
            End If

            sMessage = "La version contenue dans ce patch est plus ancienne que la version actuellement installée sur cet ordinateur." & vbCrLf & vbCrLf
            sMessage &= "Votre version de LorbeVo : " & fileVersionInfo.FileMajorPart & "." & fileVersionInfo.FileMinorPart & "." & fileVersionInfo.FileBuildPart & sAnneeDateVersionTS & vbCrLf
            sMessage &= "Version incluse dans ce patch : " & versionCompatible.ToString & sAnneeDataPatch & vbCrLf

            'recuperer dans la base de registre sa clef
            Dim SerialNumber As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LorbeVo\Hyper", "Clef", Nothing)

            'vérifier si on est sur un poste HYPEr
            Dim bHYPER As Boolean = False
            ' The workstation counts as HYPER when the registry value under the Hyper key equals
            ' the serial number of drive C:, as read through FileSystemObject.
            If Not SerialNumber Is Nothing Then
                Dim objFilesys As Object = CreateObject("Scripting.FileSystemObject")
                Dim objDrive As Object = objFilesys.GetDrive("c:")
                bHYPER = (CType(SerialNumber, Object) = CType(objDrive.SerialNumber, Object))
            End If

            If bHYPER Then
                Dim sOption As String = "HYPER étant installé, vous pouvez forcer l'installation de ce patch a des buts de test."
                sOption &= vbCrLf & "Car la version de LorbeVo résultante peut devenir 'anormale'."
                sOption &= vbCrLf & vbCrLf & "Voulez-vous forcer l'installation de cet ancien patch ?"
                ' Yes lets an older patch go ahead, and No refuses it with _sError left empty, so
                ' the caller shows only the generic box.
                If MessageBox.Show(sMessage & vbCrLf & vbCrLf & vbCrLf & sOption, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            Else
                _sError = sMessage
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads the same PatchVersion.txt as IsVersionOk, but takes the stamp parts at fixed offsets
    ''' 0, 2, 4, 6 and 8. It does nothing when the file is absent.
    ''' </summary>
    Private Sub AfficherVersionPatch()
        Dim sFichierInfoPatch As String
        Dim sVersion As String
        Dim reader As StreamReader
        Dim _DateVersion As DateTime
        Dim iAnnee As Object
        Dim iMois As Object
        Dim iJour As Object
        Dim iHeure As Object
        Dim iMinute As Object

        sFichierInfoPatch = Application.StartupPath & "\PatchVersion.txt"
        If Not File.Exists(sFichierInfoPatch) Then
            Exit Sub
        End If

        ' recuperer la version et la date de version contenues dans le patch
        reader = New StreamReader(sFichierInfoPatch)
        sVersion = reader.ReadLine
        Dim sTmpDate As String = reader.ReadLine

        iAnnee = 2000 + CInt(sTmpDate.Substring(0, 2))
        iMois = CInt(sTmpDate.Substring(2, 2))
        iJour = CInt(sTmpDate.Substring(4, 2))
        iHeure = CInt(sTmpDate.Substring(6, 2))
        iMinute = CInt(sTmpDate.Substring(8, 2))

        _DateVersion = New DateTime(iAnnee, iMois, iJour, iHeure, iMinute, 0)

        reader.Close()

        Me.lblVersionPatch.Text = "Version " & sVersion & " du " & _DateVersion.ToString("dd/MM/yyyy HH:mm")
    End Sub

    ''' <summary>
    ''' Without LisezMoi.txt the whole panel is hidden. Otherwise the text is loaded and scrolled to
    ''' its end.
    ''' </summary>
    Private Sub AfficherLisezMoi()
        Dim sFichierLisezMoi As String

        sFichierLisezMoi = Application.StartupPath & "\LisezMoi.txt"
        If Not File.Exists(sFichierLisezMoi) Then
            pnlLisezMoi.Visible = False
        Else
            txtLisezMoi.Focus()
            Me.txtLisezMoi.Text = File.ReadAllText(sFichierLisezMoi)
            Me.txtLisezMoi.Refresh()
            ' Deplacement du curseur pour scroller la console
            Me.txtLisezMoi.Select(Me.txtLisezMoi.Text.Length, 0)
            Me.txtLisezMoi.ScrollToCaret()
        End If
    End Sub

    Private Sub ExecuteSQL(ByVal fileName As String)
        If File.Exists(sDirVELRELIA + "\PostgreSQL\BIN\psql.exe") Then
            Dim logFile As String
            Dim path As String

            fileName = fileName.Replace("/", "\")
            logFile = sDirVELRELIA + "\" + fileName + ".log"
            'création de l'object process
            path = sDirVELRELIA + "\PostgreSQL\BIN\psql.exe"
            Diagnostics.Process.Start(path, "-a -d LorbeVo -U postgres -h 127.0.0.1 -f " & """" + sDirVELRELIA & "\" & fileName + """" & " -o " + logFile)
        End If
    End Sub

#Region "Gestion des processus concurents"

    ''' <summary>
    ''' The worker thread body. Every exception is caught here, because it cannot reach cmdOk_Click
    ''' directly; only its message is kept for the UI thread.
    ''' </summary>
    Private Sub InstallPatch()
        sExceptionMessage = ""
        Try
            ' Attendre 3 secondes
            Threading.Thread.Sleep(3000)

            ' DirectoryInfo.FullName gives an absolute base, so the target paths and the
            ' containment check compare absolute paths.
            Dim dirInfo As DirectoryInfo = New DirectoryInfo(Me.sDirVELRELIA)
            Me.ExtractZIPArchive(Me.sFichierZip, dirInfo.FullName)
        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try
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
    ''' Names are compared uppercased. The first matching process is killed and waited for, and the
    ''' method then returns, so later processes with the same name keep running.
    ''' </summary>
    Private Sub ArreteProcess(ByVal sProcessName As String)
        Dim oProcess As Process
        For Each oProcess In System.Diagnostics.Process.GetProcesses()
            ' Outside Windows, a process that ended after the list was taken has no readable name: it is skipped.
            Try
                If oProcess.ProcessName.ToUpper.Equals(sProcessName.ToUpper) Then
                    Call oProcess.Kill()
                    Call oProcess.WaitForExit()
                    Return
                End If
            Catch ex As InvalidOperationException
            End Try
        Next
    End Sub

#End Region

#Region "Methode de modification de la barre de progression"

    ''' <summary>
    ''' Each delegate matches one progress method, so that method can invoke itself on the UI
    ''' thread.
    ''' </summary>
    Public Delegate Sub InitProgressBarCallback(ByVal iMaximum As Int32)
    Public Delegate Sub SetValueProgressBarCallback(ByVal iValue As Int32)
    Public Delegate Sub SetFichierProgressBarCallback(ByVal sFichier As String)

    ' Each call is marshalled through the control whose InvokeRequired it tests: under Mono, the form
    ' itself does not report InvokeRequired while its Load runs, where HYPER mode does the install.
    ' Définition du maximum de la progressBar
    Public Sub InitProgressBar(ByVal iMaximum As Int32)
        ' On doit utiliser l'Invoke si le thread en cours ne possede pas la barre de progression
        If cmdProgress.InvokeRequired Then
            Dim x As New InitProgressBarCallback(AddressOf InitProgressBar)
            cmdProgress.Invoke(x, New Object() {iMaximum})
        Else
            Me.cmdProgress.Maximum = iMaximum
        End If
    End Sub

    ' Modification de la valeur
    Public Sub SetValueProgressBar(ByVal iValue As Int32)
        ' On doit utiliser l'Invoke si le thread en cours ne possede pas la barre de progression
        If cmdProgress.InvokeRequired Then
            Dim x As New SetValueProgressBarCallback(AddressOf SetValueProgressBar)
            cmdProgress.Invoke(x, New Object() {iValue})
        Else
            ' Value must lie between 0 and Maximum, or the assignment throws. Such an exception
            ' surfaces in the extraction code through Invoke.
            Me.cmdProgress.Value = iValue
            Me.cmdProgress.Refresh()
        End If
    End Sub

    ' Affichage du nom du fichier courant
    Public Sub SetFichierProgressBar(ByVal sFichier As String)
        ' On doit utiliser l'Invoke si le thread en cours ne possede pas la barre de progression
        If txtFichier.InvokeRequired Then
            Dim x As New SetFichierProgressBarCallback(AddressOf SetFichierProgressBar)
            txtFichier.Invoke(x, New Object() {sFichier})
        Else
            Me.txtFichier.Text = "..\" & sFichier
            Me.txtFichier.Refresh()
        End If
    End Sub

#End Region


End Class
