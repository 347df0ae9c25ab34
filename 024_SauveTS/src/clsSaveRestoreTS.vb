Imports VELRELIA.IO
Imports VELRELIA.Config
Imports VELRELIA.Protocole
Imports System.Timers
Imports System.IO

Public Class clsSaveRestoreTS

#Region "Variables de la classe"
    Private saveError As VELRELIA.IO.FileRW = Nothing
    Private sendMsg As New VELRELIA.ClientWinSock.Remote
    Private lstPc As New ArrayList
    Private WithEvents tmrRestartServeur As New System.Timers.Timer
    Public Event ReceiveOutputs(ByVal CommandOutputs As String)
#End Region

#Region "Propriétés de la classe"
    Private _AdressIP As String = "127.0.0.1"
    Public Property AdressIp() As String
        Get
            Return _AdressIP
        End Get
        Set(ByVal Value As String)
            _AdressIP = Value
        End Set
    End Property

    Private _PortServer As String = "5432"
    Public Property PortServer() As String
        Get
            Return _PortServer
        End Get
        Set(ByVal Value As String)
            _PortServer = Value
        End Set
    End Property

    Private _DBName As String = "LorbeVo"

    Public Property DBName() As String
        Get
            Return _DBName
        End Get
        Set(ByVal Value As String)
            _DBName = Value
        End Set
    End Property

    Private _FileName As String = String.Empty

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property

    Private _LogFile As String = String.Empty

    Public Property LogFile() As String
        Get
            Return _LogFile
        End Get
        Set(ByVal Value As String)
            _LogFile = Value
        End Set
    End Property

    Public Enum Action
        Save
        Restore
    End Enum

    Private _SaveRestore As Action = Action.Save

    Public Property SaveRestore() As Action
        Get
            Return _SaveRestore
        End Get
        Set(ByVal Value As Action)
            _SaveRestore = Value
        End Set
    End Property

    Private _User As String = "postgres"

    Public Property User() As String
        Get
            Return _User
        End Get
        Set(ByVal Value As String)
            _User = Value
        End Set
    End Property

    Private _DirBDD As String = ""

    Public Property DirBDD() As String
        Get
            Return _DirBDD
        End Get
        Set(ByVal Value As String)
            _DirBDD = Value
        End Set
    End Property

    Private _ViewDos As Boolean = False

    Public Property ViewDos() As Boolean
        Get
            Return _ViewDos
        End Get
        Set(ByVal Value As Boolean)
            _ViewDos = Value
        End Set
    End Property

    Public Sub New()
        ' The database name from the global configuration replaces the default "LorbeVo".
        _DBName = VELRELIA.Global.GlobalInit.GetDBName()
    End Sub

    Public Sub New(ByVal AdressIP As String, ByVal PortServer As Integer)
        _DBName = VELRELIA.Global.GlobalInit.GetDBName()
        _AdressIP = AdressIP
        _PortServer = PortServer
    End Sub

#End Region

#Region "Gestions des événements des timers"
    Private Sub tmrRestartServeur_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrRestartServeur.Elapsed

        ' This runs on a thread-pool thread every second until a connection works. Stopping the
        ' timer is the only signal AttenteServeur waits for, so this must remain the only place
        ' that stops it while the loop is running.
        If VELRELIA.Global.Variables.BDD.IsConnectable Then
            tmrRestartServeur.Stop()
        End If

    End Sub

#End Region


#Region "Méthodes publiques"
    ''' <summary>
    ''' Sauvegarde de la base LorbeVo
    ''' </summary>
    Public Sub Save()
        Try
            ' Errors are not passed on from here. Callers that need them use the three-argument
            ' overload.
            Save(_AdressIP, _PortServer, _FileName)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Sauvegarde de la base LorbeVo
    ''' </summary>
    ''' <param name="AdressIP">Adreese ip du serveur postgresql</param>
    ''' <param name="PortServer">Port du serveur postgresql</param>
    ''' <param name="FileName">Fichier de sauvegarde</param>
    Public Sub Save(ByVal AdressIP As String, ByVal PortServer As String, ByVal FileName As String)
        ' The arguments overwrite the instance fields, so Start() and the properties reuse them
        ' afterwards.
        _SaveRestore = Action.Save
        _AdressIP = AdressIP
        _PortServer = PortServer
        _FileName = FileName

        Try
            ' saveError is Nothing until InitLogFile runs, so this must come before any
            ' AddToLogFile call.
            InitLogFile()

            ' La base de données existe?
            If IsDataBaseExist(_DBName) Then
                'Suppression du fichier .Dat par defaut
                Try
                    ' The old file is removed first, so a failed dump cannot leave a previous
                    ' backup under the same name.
                    If System.IO.File.Exists(_FileName) Then
                        System.IO.File.Delete(_FileName)
                    End If
                Catch ex As Exception
                    ' The file name is added so the user can see which file could not be deleted.
                    Throw New Exception(ex.Message & vbNewLine & _FileName)
                End Try


                Try
                    ' sauvegarde des donnees
                    StartSave()
                    saveError.AddToLogFile("Sauvegarde terminée")
                Catch ex As Exception
                    saveError.AddToLogFile(ex.Message)
                    Throw New System.Exception(ex.Message)
                End Try

            Else
                Throw New System.Exception("Base '" & _DBName & "' inexistante")
            End If
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restauration de la base LorbeVo
    ''' </summary>
    Public Sub Restore()
        Try
            ' Errors are not passed on from here. Callers that need them use the three-argument
            ' overload.
            Restore(_AdressIP, _PortServer, _FileName)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Restauration de la base LorbeVo
    ''' </summary>
    ''' <param name="AdressIP">Adresse ip du serveur postgresql</param>
    ''' <param name="PortServer">Port du serveur postgresql</param>
    ''' <param name="FileName">Fichier de restauration</param>
    Public Sub Restore(ByVal AdressIP As String, ByVal PortServer As String, ByVal FileName As String)
        _SaveRestore = Action.Restore
        _AdressIP = AdressIP
        _PortServer = PortServer
        _FileName = FileName

        Try
            InitLogFile()

            VerifRestore()
            StartRestore()
            saveError.AddToLogFile("Restauration terminée")
            ' lstPc is filled only by StopAllAppliTS. If no user was connected, it still holds the
            ' list from an earlier run on this instance, or is empty.
            sendMsg.SendPopup("Restauration de la base de donées terminée.", False, lstPc)
        Catch ex As Exception
            ' The inner message comes first. A missing tool from StartRestore carries a
            ' FileNotFoundException inside, so its text comes before the tool's path. Line breaks
            ' become spaces so each log entry stays on one line.
            Dim Message As String = String.Empty
            If ex.InnerException IsNot Nothing Then
                Message = ex.InnerException.Message & vbNewLine
            End If
            Message += ex.Message
            saveError.AddToLogFile(Message.Replace(vbNewLine, " "))
            Throw New System.Exception(Message)
        Finally
            ' This closes the shared connection left open by the checks, whether the restore
            ' succeeded or failed.
            If VELRELIA.Global.Variables.BDD.IsOpen = True Then VELRELIA.Global.Variables.BDD.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Permet de démarrer une sauvegarde ou une restauration
    ''' </summary>
    Public Sub Start()
        If _SaveRestore = Action.Restore Then
            Restore()
        Else
            Save()
        End If
    End Sub

    Public Function CreateSaveBatFile() As String
        Dim pathBat As String = String.Empty
        Dim pathBase As String = String.Empty
        Dim cmdArgs As String = String.Empty
        Dim Error_msg As String = String.Empty

        pathBase = System.Windows.Forms.Application.StartupPath
        pathBat = pathBase & "\save.bat"
        cmdArgs = "-o -h " & _AdressIP & " -p " & _PortServer & " -U " & _User

        Try
            ' Old save.bat and velrelia files are removed first, so nothing from an earlier call
            ' remains in them.
            If System.IO.File.Exists(pathBat) Then System.IO.File.Delete(pathBat)
            If System.IO.File.Exists(pathBase & "\velrelia") Then System.IO.File.Delete(pathBase & "\velrelia")

            If Not System.IO.File.Exists(pathBase & "\pg_dump.exe") Then
                Error_msg = pathBase & "\pg_dump.exe"
                Throw New Exception(Error_msg, New IO.FileNotFoundException)
            End If
        Catch exp As Exception
            If exp.InnerException IsNot Nothing Then
                Error_msg = exp.InnerException.Message
            End If
            ' The message becomes the inner exception's text followed by the missing pg_dump.exe
            ' path.
            Error_msg += exp.Message
            Throw New Exception(Error_msg)
        End Try

        Dim txtfile As String = String.Empty
        txtfile = "@Color F0" & vbNewLine
        ' The standard input of the command is redirected from the velrelia file written below,
        ' next to save.bat.
        txtfile += "@" & pathBase & "\pg_dump.exe -i -v -b -F c " & cmdArgs & " -f """ & _FileName & """ " & _DBName & " < """ & pathBase & "\velrelia""" & vbNewLine
        Try
            Dim Pg_pwd As New VELRELIA.IO.FileRW(pathBase & "\velrelia")
            Pg_pwd.WriteText(VELRELIA.Passe.Secret.PG_PWD)

            Dim Bat As New VELRELIA.IO.FileRW(pathBat)
            Bat.WriteText(txtfile)
            Return pathBat
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try
    End Function

#End Region

#Region "Méthodes privées"

    ''' <summary>
    ''' Vérifie qu'un restauration est possible
    ''' </summary>
    Private Sub VerifRestore()
        Dim BaseTS As String = String.Empty
        Dim ds As New DataSet
        Dim users As Integer

        ' The current base is renamed before anything is dropped, so the old data survives as
        ' "<DBName>_Backup", for example "LorbeVo" becomes "LorbeVo_Backup". The user count
        ' below then runs against the original name.
        Try

            ' renomme la base pour faire une sauvegarde
            RenameDataBase(_DBName, _DBName & "_Backup")

            ' The remote target starts as the local machine. StopAllAppliTS and RestartServeur
            ' overwrite it.
            sendMsg.NomPcDistant = Environment.MachineName

            ' verif nbre utilisateur connecte sur base
            If GetUsersConnect(_DBName) > 0 Then
                ' The steps get stronger in turn: close the client programs, count again, restart
                ' the server, count again. It fails only if sessions still remain after the
                ' restart.
                StopAllAppliTS()
                If GetUsersConnect(_DBName) > 0 Then
                    RestartServeur()
                    users = GetUsersConnect(_DBName)
                    If users > 0 Then
                        Throw New System.Exception("Restauration impossible :" & vbNewLine & users & IIf(users = 1, " utilisateur est connecté à la base.", " utilisateurs sont connectés à la base."))
                    End If
                End If
            End If

        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Redémarre le serveur de base de données
    ''' </summary>
    Private Sub RestartServeur()
        Dim nomPC As String

        Try

            nomPC = ""
            ' The restart request goes to the PC that hosts the server, found from _AdressIP.
            nomPC = VELRELIA.Conversion.Convert.GetComputerName(_AdressIP)
            ' Appel à la fonction d'envoi de message
            sendMsg.NomPcDistant = nomPC

            RaiseEvent ReceiveOutputs("Relance le serveur de base de données sur PC : " & nomPC)

            sendMsg.RestartServeurBDD()

            If Not AttenteServeur() Then Throw New Exception("Le serveur de base de données n'a pu redémarrer (PC : " & nomPC & ")")

        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try

    End Sub

    Private Function AttenteServeur() As Boolean
        tmrRestartServeur.Interval = 1000
        tmrRestartServeur.Start()
        Dim AddTick As Long

        AddTick = DateTime.Now.AddSeconds(15).Ticks

        ' The loop watches tmrRestartServeur.Enabled. The Elapsed handler stops the timer once the
        ' server accepts a connection, so Enabled turning False means the server is back. After 15
        ' seconds it gives up, which is about 15 connection attempts at one per second.
        Do While DateTime.Now.Ticks < AddTick
            If Not tmrRestartServeur.Enabled Then Return True
        Loop

        tmrRestartServeur.Stop()
        ' Temps dépassé
        Return False
    End Function

    ''' <summary>
    ''' Stop-toutes les applications LorbeVo
    ''' </summary>
    Private Sub StopAllAppliTS()
        Try

            Dim ds As DataSet = New DataSet
            Dim nomPC As String = ""
            Dim row As DataRow = Nothing
            Dim sql As String

            ' Initialisation de la connexion
            VELRELIA.Global.GlobalInit.InitConnexionBDD(_AdressIP, _PortServer, False, _DBName, False)

            sql = "SELECT Pc_Nom "
            sql += " FROM ZZZ_Pc "
            sql += " WHERE Pc_Nom <> '' "
            sql += "	ORDER BY Pc_Nom "

            ' If the query fails, a message box is shown and no client is closed. VerifRestore
            ' then recounts and may restart the server.
            If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "NomPc", ds) = False Then
                System.Windows.Forms.MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            lstPc.Clear()

            For Each row In ds.Tables("NomPc").Rows
                nomPC = row("Pc_Nom").ToString
                sendMsg.NomPcDistant = nomPC
                lstPc.Add(nomPC)

                ' StopAppliTS is sent only to PCs where the popup could be delivered. Empty Pc_Nom
                ' values are already excluded by the query.
                If sendMsg.SendPopup("Maintenance sur la base de données en cours..." & vbNewLine & _
                    "Tous les programmes LorbeVo vont être arrêtés.", False) Then
                    sendMsg.StopAppliTS(VELRELIA.Protocole.AppliTS.AllCaisse)
                    RaiseEvent ReceiveOutputs("Fermeture des applications LorbeVo sur PC : " & nomPC)
                Else
                    RaiseEvent ReceiveOutputs("Fermeture des applications LorbeVo impossible sur PC : " & nomPC)
                End If

            Next

        Catch exp As Exception
            ' The raised text is sendMsg.ErrorMessage, whatever exception actually occurred.
            Throw New Exception(sendMsg.ErrorMessage)
        End Try

    End Sub

    ''' <summary>
    ''' Démarrage de la restauration de la base
    ''' </summary>
    Private Function StartRestore() As Boolean

        Dim PathBase As String = String.Empty
        Dim Args As String = String.Empty
        Dim fileNoFound As String = String.Empty
        Dim sMessage As String

        PathBase = System.Windows.Forms.Application.StartupPath
        Args = "-h " & _AdressIP & " -p " & _PortServer & " -U " & _User

        ' Controle de la présence des .dll
        Try
            ' The first missing tool wins. The bare Throw only jumps to the Catch, where
            ' fileNoFound names that tool.
            If Not System.IO.File.Exists(PathBase & "\dropdb.exe") Then
                fileNoFound = PathBase & "\dropdb.exe"
                Throw New Exception
            End If
            If Not System.IO.File.Exists(PathBase & "\createdb.exe") Then
                fileNoFound = PathBase & "\createdb.exe"
                Throw New Exception
            End If
            If Not System.IO.File.Exists(PathBase & "\createlang.exe") Then
                fileNoFound = PathBase & "\createlang.exe"
                Throw New Exception
            End If
            If Not System.IO.File.Exists(PathBase & "\pg_restore.exe") Then
                fileNoFound = PathBase & "\pg_restore.exe"
                Throw New Exception
            End If
        Catch ex As Exception
            Throw New Exception(fileNoFound, New IO.FileNotFoundException)
        End Try

        sMessage = String.Empty

        Try
            ' Vérification du Password
            VELRELIA.Database.BddNpgsql.VerifPassWord(_AdressIP, _PortServer)

            RaiseEvent ReceiveOutputs("Suppression de la base")
            ' StartProcess does not look at exit codes. A failing tool only shows up in the
            ' relayed output and the log, and the next step still runs. dropdb must come before
            ' createdb with the same name.
            StartProcess(PathBase & "\dropdb.exe ", Args & " " & _DBName)
            RaiseEvent ReceiveOutputs("Creation de la base vide")
            ' The -E UTF8 option is combined with template0 because createdb rejects an encoding
            ' that differs from template1's unless template0 is the template.
            StartProcess(PathBase & "\createdb.exe ", Args & " -E UTF8 -T template0 " & _DBName)
            RaiseEvent ReceiveOutputs("Creation du language plpgsql")
            ' The plpgsql language is created in the empty base before pg_restore loads the dump
            ' into it.
            StartProcess(PathBase & "\createlang.exe ", Args & " plpgsql " & _DBName)
            RaiseEvent ReceiveOutputs("Restauration des donnees")
            StartProcess(PathBase & "\pg_restore.exe ", "-i -v " & Args & " -d " & _DBName & " """ & _FileName & """")
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        ' This always returns True. Failures are raised as exceptions.
        Return True
    End Function

    ''' <summary>
    '''	Démarrage de la sauvegarde de la base
    ''' </summary>
    Private Function StartSave() As Boolean

        Dim PathBase As String
        Dim Args As String
        Dim fileNoFound As String

        PathBase = System.Windows.Forms.Application.StartupPath
        Args = "-o -h " & _AdressIP & " -p " & _PortServer & " -U " & _User

        ' Controle de la présence des .dll
        Try
            ' Controle de la présence du fichier pg_dump
            If Not System.IO.File.Exists(PathBase & "\pg_dump.exe") Then
                fileNoFound = PathBase & "\pg_dump.exe"
                Throw New Exception(fileNoFound, New IO.FileNotFoundException)
            End If
        Catch ex As Exception
            If ex.InnerException IsNot Nothing Then
                fileNoFound = ex.InnerException.Message
            End If
            fileNoFound += ex.Message
            Throw New Exception(fileNoFound)
        End Try

        ' Message d'erreur de la méthode
        Dim sMessage As String = String.Empty
        Dim oldPwd As String

        Try
            ' Vérification du Password
            VELRELIA.Database.BddNpgsql.VerifPassWord(_AdressIP, _PortServer)

            RaiseEvent ReceiveOutputs("Sauvegarde de la base en cours ...")

            ' Save oldPwd
            oldPwd = System.Environment.GetEnvironmentVariable("PGPASSWORD")
            ' Child processes inherit this process's environment, so pg_dump, started with -w
            ' (never prompt), takes its password from PGPASSWORD. The previous value is put back
            ' afterwards. If it was unset, oldPwd is Nothing and setting Nothing removes the
            ' variable again.
            System.Environment.SetEnvironmentVariable("PGPASSWORD", VELRELIA.Passe.Secret.PG_PWD)

            ' -F c writes the custom format that pg_restore reads, and -b includes large objects.
            StartProcess(PathBase & "\pg_dump.exe ", "-w -i -v -b -F c " & Args & " -f """ & _FileName & """ " & _DBName)

            ' Restore OldPwd
            System.Environment.SetEnvironmentVariable("PGPASSWORD", oldPwd)

        Catch ex As Exception

            Throw New System.Exception(ex.Message)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Créé un fichier batch pour la restauration de la base de données
    ''' </summary>
    Private Function CreateRestoreBatFile() As Boolean

        Dim PathBase As String = String.Empty
        Dim PathBat As String = String.Empty
        Dim Args As String = String.Empty
        Dim fileNoFound As String = String.Empty
        Dim txtBatFile As String

        PathBase = System.Windows.Forms.Application.StartupPath
        PathBat = PathBase & "\restore.bat"
        Args = "-h " & _AdressIP & " -p " & _PortServer & " -U " & _User

        ' Contrôles
        Try
            ' Controle de la présence du fichier restore.bat
            ' Controle de la présence des .dll
            If System.IO.File.Exists(PathBat) Then
                System.IO.File.Delete(PathBat)
            End If
            If System.IO.File.Exists(PathBase & "\velrelia") Then
                System.IO.File.Delete(PathBase & "\velrelia")
            End If

            If Not System.IO.File.Exists(PathBase & "\dropdb.exe") Then
                fileNoFound = PathBase & "\dropdb.exe"
                Throw New Exception
            End If
            If Not System.IO.File.Exists(PathBase & "\createdb.exe") Then
                fileNoFound = PathBase & "\createdb.exe"
                Throw New Exception
            End If
            If Not System.IO.File.Exists(PathBase & "\createlang.exe") Then
                fileNoFound = PathBase & "\createlang.exe"
                Throw New Exception
            End If
            If Not System.IO.File.Exists(PathBase & "\pg_restore.exe") Then
                fileNoFound = PathBase & "\pg_restore.exe"
                Throw New Exception
            End If


        Catch ex As Exception
            Throw New Exception(fileNoFound, New IO.FileNotFoundException)
        End Try

        ' Each command line reads its standard input from the velrelia file, written together with
        ' restore.bat.
        txtBatFile = ""
        txtBatFile += "@Color F0" & vbNewLine
        txtBatFile += "@echo Suppression de la base" & vbNewLine
        txtBatFile += "@" & PathBase & "\dropdb.exe " & Args & " " & _DBName & " < """ & PathBase & "\velrelia""" & vbNewLine
        txtBatFile += "@echo Creation de la base vide" & vbNewLine
        txtBatFile += "@" & PathBase & "\createdb.exe " & Args & " -E UTF8 -T template0 " & _DBName & " < """ & PathBase & "\velrelia""" & vbNewLine
        txtBatFile += "@echo Creation du language plpgsql" & vbNewLine
        txtBatFile += "@" & PathBase & "\createlang.exe " & Args & " plpgsql " & _DBName & " < """ & PathBase & "\velrelia""" & vbNewLine
        txtBatFile += "@echo Restauration des donnees" & vbNewLine
        txtBatFile += "@" & PathBase & "\pg_restore.exe -i -v " & Args & " -d " & _DBName & " """ & _FileName & """" & " < """ & PathBase & "\velrelia""" & vbNewLine
        Try
            Dim Pg_pwd As New VELRELIA.IO.FileRW(PathBase & "\velrelia")
            Pg_pwd.WriteText(VELRELIA.Passe.Secret.PG_PWD)

            Dim Bat As New VELRELIA.IO.FileRW(PathBat)
            Bat.WriteText(txtBatFile)
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Initialisation du fichier LOG 
    ''' </summary>
    Private Function InitLogFile() As Boolean
        Try
            ' Initialisation du fichier log de chargement
            If _LogFile = String.Empty Then
                ' For example, a _FileName of "D:\Sauv\base.dat" gives "D:\Sauv\save_base.txt" on
                ' save and "D:\Sauv\restore_base.txt" on restore. Once set, _LogFile is kept, so
                ' later calls on the same instance reuse that name. A _FileName with no folder
                ' gives "\save_base.txt", at the root of the current drive.
                _LogFile = Path.GetDirectoryName(_FileName) & "\" _
                                    & IIf(_SaveRestore = Action.Save, "save_", "restore_") _
                                    & Path.GetFileNameWithoutExtension(_FileName) & ".txt"
            End If
            ' Each run starts with a new log.
            If System.IO.File.Exists(_LogFile) Then
                System.IO.File.Delete(_LogFile)
            End If
            saveError = New VELRELIA.IO.FileRW(_LogFile)
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Démarrage d'un processus de sauvegarde ou de restauration
    ''' </summary>
    ''' <param name="FileExe">Fichier exe à démarrer</param>
    ''' <param name="Args">Arguments à donner au fichier Exe</param>
    ''' <returns>Boolean</returns>
    Private Function StartProcess(ByVal FileExe As String, ByVal Args As String) As Boolean
        Try

            Dim myProcess As System.Diagnostics.Process
            Dim saveStartInfos As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(FileExe.Trim)

            saveStartInfos.Arguments = Args


            ' With a visible window nothing is captured, so no tool output reaches ReceiveOutputs
            ' or the log.
            If _ViewDos Then
                saveStartInfos.UseShellExecute = True
                saveStartInfos.CreateNoWindow = False
                myProcess = New System.Diagnostics.Process()
                myProcess.StartInfo = saveStartInfos
                myProcess.Start()

                myProcess.WaitForExit()
            Else
                ' Commande non visible
                ' Controle de la sortie de la méthode
                saveStartInfos.UseShellExecute = False
                saveStartInfos.RedirectStandardOutput = True
                saveStartInfos.RedirectStandardError = True
                saveStartInfos.CreateNoWindow = True

                'Encoding 437
                saveStartInfos.StandardOutputEncoding = System.Text.Encoding.GetEncoding(437)
                Dim sr As StreamReader

                myProcess = New System.Diagnostics.Process()
                myProcess.StartInfo = saveStartInfos
                myProcess.Start()
                sr = myProcess.StandardError
                Dim line As String = sr.ReadLine
                ' ReadLine returns Nothing only when the tool closes standard error, so this loop
                ' is what waits for the process to finish. The tools write their -v progress to
                ' standard error. DoEvents keeps the form responsive while ReceiveOutputs handlers
                ' update it.
                While (line IsNot Nothing)
                    RaiseEvent ReceiveOutputs(line)
                    saveError.AddToLogFile(line)
                    line = sr.ReadLine
                    System.Windows.Forms.Application.DoEvents()
                End While

            End If

        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Vérifie si la base de données existe
    ''' </summary>
    ''' <param name="DBName">Nom de la base</param>
    ''' <returns>Boolean</returns>
    Public Function IsDataBaseExist(ByVal DBName As String) As Boolean
        ' Initialise la connexion
        If VELRELIA.Global.GlobalInit.InitConnexionBDD(_AdressIP, _PortServer, False, "template1", False) = False Then Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)

        Dim sql As String = String.Empty
        Dim ds As New DataSet

        ' The connection goes to template1 because the target database may not exist. A failed
        ' query throws; False means only that no row matched.
        sql = "SELECT * "
        sql += "FROM pg_database "
        sql += "WHERE DatName = " & VELRELIA.Conversion.Convert.ToTxtBDD(DBName)
        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "DataBase", ds) Then
            Return ds.Tables("DataBase").Rows.Count > 0
        End If
        Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
    End Function

    ''' <summary>
    ''' Teste si la base est encore vide
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Function IsDataBaseVide() As Boolean
        ' True is returned for a missing base, a missing or unreadable TSF_Hote, zero rows, or any
        ' exception.
        Try

            ' La base de données existe ?
            If IsDataBaseExist(_DBName) = False Then Return True

            Dim ds As DataSet = New DataSet
            Dim sql As String
            Dim row As DataRow = Nothing

            ' Initialisation de la connexion
            If VELRELIA.Global.GlobalInit.InitConnexionBDD(_AdressIP, _PortServer, False, _DBName, False) = False Then Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)

            sql = "SELECT Hote_Id "
            sql += " FROM TSF_Hote"

            ' Si pas de table ou d'enregistrement, la base est vide
            If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "Hote", ds) = False Then Return True

            Return ds.Tables("Hote").Rows.Count = 0
        Catch ex As Exception
            ' Si la base n'existe pas alors elle est vide.
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Retourne le nombre d'utilisateurs connectés sur une base
    ''' </summary>
    ''' <param name="DBName">Nom de la base</param>
    ''' <returns>Integer</returns>
    Private Function GetUsersConnect(ByVal DBName As String) As Integer
        Dim ds As DataSet = New DataSet
        Dim sql As String

        ' The query runs while connected to template1, so the checker's own session is not counted
        ' for DBName. A failed query throws instead of returning 0, so an unreachable server stops
        ' the restore.
        sql = "SELECT COUNT(*) "
        sql += "FROM pg_stat_activity "
        sql += "WHERE datname = " & VELRELIA.Conversion.Convert.ToTxtBDD(DBName)

        ' Initialisation de la connexion
        VELRELIA.Global.GlobalInit.InitConnexionBDD(_AdressIP, _PortServer, False, "template1", False)

        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "DataBase", ds) Then
            Return CInt(ds.Tables("DataBase").Rows(0)(0))
        End If
        Throw New Exception("Restauration impossible :" & vbNewLine & "Vérifié l'état du serveur.")
    End Function

    ''' <summary>
    ''' Rename une base de données
    ''' </summary>
    ''' <param name="OldName">Nom de la base actuelle</param>
    ''' <param name="NewName">Nom de la nouvelle base</param>
    Private Sub RenameDataBase(ByVal OldName As String, ByVal NewName As String)
        ' La base de données existe?
        If IsDataBaseExist(OldName) = False Then Return

        Dim sql As String
        Dim Message As String
        ' Plus d'un établissement
        If CountEtab() > 1 Then
            ' The warning appears only when TSF_Etab has more than one row. No is the default
            ' button, and choosing it aborts with "Restauration annulée".
            Message = "ATTENTION  " & vbNewLine & vbNewLine
            Message += "Plusieurs établissements utilisent cette base de données." & vbNewLine
            Message += "Les données de TOUS LES ETABLISSEMENTS seront restaurées." & vbNewLine & vbNewLine
            Message += "Voulez-vous continuer ?"
            If System.Windows.Forms.MessageBox.Show(Message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2) = DialogResult.No Then Throw New Exception("Restauration annulée")
        End If

        ' Ecrasement de la base si elle existe déjà
        If IsDataBaseExist(NewName) Then

            ' Nombre d'utilisateurs connecté sur la base
            If GetUsersConnect(NewName) > 0 Then RestartServeur()

            ' suppression de la base
            If VELRELIA.Global.Variables.BDD.ExecuteDelete("DROP DATABASE """ & NewName & """;") = False Then Throw New Exception("Restauration impossible :" & vbNewLine & "Fermez tous les applicatifs LorbeVo," & vbNewLine & "ou vérifiez l'état du serveur.")
        End If

        ' Nombre d'utilisateurs connecté sur la base
        If GetUsersConnect(OldName) > 0 Then RestartServeur()

        ' PostgreSQL refuses to rename or drop a database while other sessions are connected to
        ' it, which is why RestartServeur may run first. The double quotes keep the name's case,
        ' so "LorbeVo" does not become lorbevo. Any existing "_Backup" base was dropped above,
        ' because a rename onto an existing name fails.
        sql = "ALTER DATABASE """ & OldName & """ RENAME TO """ & NewName & """;"

        If VELRELIA.Global.Variables.BDD.ExecuteUpdate(sql) = False Then Throw New Exception("Restauration impossible :" & vbNewLine & "Fermez tous les applicatifs LorbeVo," & vbNewLine & "ou vérifiez l'état du serveur.")

    End Sub


    ''' <summary>
    ''' Retourne le nombre d'établissement sur la base
    ''' </summary>
    ''' <returns>Integer</returns>
    Private Function CountEtab() As Integer
        Dim ds As DataSet = New DataSet
        Dim sql As String

        ' Initialisation de la connexion
        If VELRELIA.Global.GlobalInit.InitConnexionBDD(_AdressIP, _PortServer, False, _DBName, False) = False Then Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)

        sql = "SELECT Etab_Id "
        sql += " FROM TSF_Etab"

        ' A failed query counts as 0 sites, so no warning is shown.
        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "Etab", ds) = False Then Return 0

        Return ds.Tables("Etab").Rows.Count
    End Function

#End Region

End Class
