' Sends a queued list of Commande objects to one remote device over a fresh TCP connection per run
' and reports the outcome through events, with GetInstance keeping one shared instance per IP
' string. Callers fill Commandes, optionally set LecLordalin and VersionFirmware, then call one of
' the public Send methods, which picks the port and passes port and id to SendCommandes. That
' method connects, sends each command and reads replies until the command ends, raising Error,
' InfoMessage, Progress and some Receive events along the way. Afterwards it closes the socket,
' empties the queue, raises the held results and then EndCommand. The _ResetCommand flag, set by
' ResetCommand or by any error, stops the run.
Imports System.Threading
Imports System.Net.Sockets
Imports Materiel

''' <summary>
''' Représente un socket permettant le dialogue avec les logiciels annexes
''' </summary>
Public Class SocketMirozo
    ''' <summary>
    ''' port du serveur socket
    ''' </summary>
    Private Const PORT_SERVEUR As Integer = 3500
    ''' <summary>
    ''' port du socket pour la sortie
    ''' </summary>
    Private Const PORT_SORTIE As Integer = 3501
    ''' <summary>
    ''' port du socket pour le fichier
    ''' </summary>
    Private Const PORT_FICHIER As Integer = 504
    ''' <summary>
    ''' port du socket emettant dans la console
    ''' </summary>
    Public Const PORT_CONSOLE As Integer = 503

    ''' <summary>
    ''' TimeOut de la connexion socket tcp
    ''' </summary>
    Public Const TIMEOUT_CONNECT As Integer = 2000 'milliseconds
    ''' <summary>
    ''' TimeOut de reception socket
    ''' </summary>
    Public Const TIMEOUT_RECEIVE As Integer = 1000 'milliseconds
    ''' <summary>
    ''' TimeOut d'émission
    ''' </summary>
    Public Const TIMEOUT_SEND As Integer = 1000 'milliseconds
    ''' <summary>
    ''' Taille du buffer pour la réception de données
    ''' </summary>
    Public Const BUFFER_RECEIVE As Integer = 2048

    Private WithEvents tmrTimeoutConnect As System.Timers.Timer

    Private _IDialogue As IDialogue  '//! classe gérant les évènements socket
    Private _IpDistante As String = ""  '//! ip du device distant
    Private _StopServeur As Boolean = False '//! arreter le serveur
    ''' <summary>
    ''' Shared between the caller's thread and the sending loop: SendCommandes clears it when it
    ''' starts, errors and ResetCommand set it, and both While loops check it before each pass.
    ''' </summary>
    Private _ResetCommand As Boolean = False '//! force l'arret des commandes

    ''' <summary>
    ''' Registry of instances keyed by the IP string, created lazily on the first GetInstance call.
    ''' </summary>
    Private Shared _DicSockets As Dictionary(Of String, SocketMirozo)
    ''' <summary>
    ''' Récupère l'instance pour un IP donné
    ''' </summary>
    ''' <param name="ip">adresse IP</param>
    Public Shared Function GetInstance(ByVal ip As String) As SocketMirozo
        ' The shared lock makes two threads asking for the same IP get the same instance; a
        ' repeated IP returns the existing entry. New is public, so instances made with it
        ' directly bypass this registry.
        SyncLock (mylock)
            If _DicSockets Is Nothing Then _DicSockets = New Dictionary(Of String, SocketMirozo)
            If _DicSockets.ContainsKey(ip) Then Return _DicSockets(ip)
            _DicSockets.Add(ip, New SocketMirozo(ip))
            Return _DicSockets(ip)
        End SyncLock
    End Function

    ''' <summary>
    ''' Constructeur
    ''' </summary>
    ''' <param name="ipDistante">ip du device distant</param>
    Public Sub New(ByVal ipDistante As String)
        _IpDistante = ipDistante
        ' The queue starts empty. A run with no commands still connects, sends nothing and raises
        ' EndCommand with Nothing as its last command.
        _Commandes = New List(Of Commande)
    End Sub

    ''' <summary>
    ''' Stoper l'envoi de la commande en cours
    ''' </summary>
    Public Sub ResetCommand()
        ' This only sets the flag, so the loops stop at their next check. A call made before
        ' SendCommandes starts is lost because the run clears the flag at the beginning.
        _ResetCommand = True
    End Sub

    ''' <summary>
    ''' Envoi les commandes pour la mise à jour du lecteur Lordalin
    ''' </summary>
    Public Function SendCommandesMajLecteurLordalin() As Boolean
        ' LecLordalin is left as the caller set it, so MaJ results of this run go to
        ' LecteurLordalin instead of Receive.
        Dim params As New List(Of Int32)
        ' Port first, id second: SendCommandes reads them in this order because a thread start can
        ' pass only one object. Id -1 is what EndCommand reports when the caller gave none.
        params.Add(PORT_SORTIE)
        params.Add(-1)
        Console.WriteLine("lecteur")
        Return SendCommandes(params)
    End Function

    ''' <summary>
    ''' Envoi les commandes pour changer l'état des sorties
    ''' </summary>
    ''' <param name="wait">attente ou thread</param>
    Public Function SendCommandesSortie(Optional ByVal wait As Boolean = False, Optional ByVal id As Integer = -1) As Boolean
        ' Cleared so MaJ results of this run are raised through Receive, not LecteurLordalin.
        _LecteurLordalin = Nothing
        Dim params As New List(Of Int32)
        params.Add(PORT_SORTIE)
        params.Add(id)
        ' With wait the run happens on the caller's thread and its Boolean result is returned.
        ' Otherwise it runs on a new thread named ThreadSortie and the outcome arrives only
        ' through events.
        If wait Then Return SendCommandes(params)
        Dim thSortie As New Thread(AddressOf SendCommandes)
        thSortie.Name = "ThreadSortie"
        thSortie.Start(params)
    End Function

    ''' <summary>
    ''' Envoi les commandes pour la gestions des fichiers
    ''' </summary>
    Public Function SendCommandesFichier(Optional ByVal id As Integer = -1) As Boolean
        _LecteurLordalin = Nothing
        Console.WriteLine("fichier")
        Dim params As New List(Of Int32)
        params.Add(PORT_FICHIER)
        params.Add(id)
        Return SendCommandes(params)
    End Function

    ''' <summary>
    ''' Envoi les commandes
    ''' </summary>
    ''' <param name="params">params</param>
    Private Function SendCommandes(ByVal params As List(Of Int32))
        ' The id is not sent to the device; it is only returned to listeners in EndCommand.
        Dim port As Int32 = params(0)
        Dim id As Int32 = params(1)
        Dim soc As TcpClient = Nothing
        Dim res As Boolean = False
        Dim result As IAsyncResult = Nothing
        Dim listResults As New List(Of Commande)
        ' Counts the commands that reached EndCommande. The old-firmware Reboot branch sets it
        ' straight to the queue size.
        Dim i As Int32 = 0
        Try
            soc = New TcpClient
            _ResetCommand = False
            soc.ReceiveTimeout = TIMEOUT_RECEIVE
            soc.SendTimeout = TIMEOUT_SEND
            result = soc.BeginConnect(_IpDistante, port, Nothing, Nothing)
            ' The wait handle caps the connection attempt at TIMEOUT_CONNECT (2000 ms). The
            ' exception thrown here lands in the outer Catch and is reported as ErreurConnexion.
            If Not result.AsyncWaitHandle.WaitOne(TIMEOUT_CONNECT) Then Throw New Exception("TimeOut de connexion")
            For index As Int32 = 0 To _Commandes.Count - 1
                Dim cmd As Commande = _Commandes.Item(index)
                Dim endCommandOk As Boolean = False
                Dim receiveOk As Boolean = False
                ' Each pass sends cmd.GetBytes again. A command that takes several exchanges is
                ' therefore sent repeatedly until a reply sets EndCommande, or until an error or
                ' ResetCommand sets the flag.
                While endCommandOk = False AndAlso Not _ResetCommand
                    Utils.WriteConsoleLog("SendCommandes " & cmd.Fonction.ToString)
                    Dim datas() As Byte = cmd.GetBytes
                    Dim nbBytes As Int32 = soc.Client.Send(datas, datas.Length, SocketFlags.None)
                    Utils.DebugData(datas, "send ")
                    If TypeOf cmd Is Fichier Then
                        Utils.WriteConsoleLog(CType(cmd, Fichier).SousFonction.ToString & "  " & CType(cmd, Fichier).FileName)
                    End If
                    ' A Send that transfers no bytes is treated as a send timeout and ends the
                    ' run.
                    If nbBytes > 0 Then
                        ' Gives a five-second deadline for each reply. It is checked only at the
                        ' top of each read pass. Reads that return 0 bytes keep looping until it
                        ' passes, while a read that waits longer than the socket's 1-second
                        ' ReceiveTimeout throws at once.
                        Dim timeOutRecep As Date = Date.Now.AddSeconds(5)
                        receiveOk = False
                        While receiveOk = False AndAlso Not _ResetCommand
                            Try
                                If Date.Now.CompareTo(timeOutRecep) = 1 Then
                                    Utils.WriteConsoleLog("TimeOut réception 5 sec.")
                                    Throw New Exception("TimeOut réception 5 sec.")
                                End If
                                ' IsV1SupV2 returns True only when 2.0.0b23 is strictly above the
                                ' firmware, for example "2.0.0b22". For that firmware no reply to
                                ' Reboot is awaited. Firmware "2.0.0" or an empty string gives
                                ' False, so the reply is read. Exit While leaves only the read
                                ' loop, and the For loop still moves on to any later commands.
                                If TypeOf (cmd) Is Reboot AndAlso Utils.IsV1SupV2("2.0.0b23", _VersionFirmware) Then
                                    receiveOk = True
                                    endCommandOk = True
                                    i = _Commandes.Count
                                    Exit While
                                End If

                                ' The VB bound makes this BUFFER_RECEIVE + 1 = 2049 bytes. A new
                                ' buffer is used on each read.
                                Dim buf(BUFFER_RECEIVE) As Byte
                                Dim nbioReceived As Int32 = soc.Client.Receive(buf, buf.Length, SocketFlags.None)
                                If nbioReceived > 0 Then
                                    Utils.DebugData(buf, nbioReceived, "receive ")
                                    ' Only a True result is acted on. Otherwise the loop keeps
                                    ' reading for the same command until the deadline.
                                    If cmd.ReceiveBytes(buf, nbioReceived, True) Then
                                        If Not cmd.ErrorMessage.Equals("") Then Utils.WriteConsoleLog("error: " & cmd.ErrorMessage)
                                        ' An error reply raises Error and sets the flag, so
                                        ' neither loop sends or reads again. Later commands in the
                                        ' For loop are visited but not sent.
                                        If cmd.IsErreur Then
                                            OnError(New ErrorEventArgs(cmd, _IpDistante))
                                            _ResetCommand = True
                                        Else
                                            receiveOk = True
                                            OnInfoMessage(New InfoMessageEventArgs(cmd.ErrorMessage))
                                        End If
                                        If cmd.EndCommande Then
                                            endCommandOk = True
                                            ' res is overwritten by every command that ends, so
                                            ' the returned value follows the last ended command
                                            ' unless a later error sets it to False.
                                            res = Not cmd.IsErreur
                                            i += 1
                                        End If
                                        ' EventProgress assumes the command is a Fichier; the
                                        ' casts here depend on that.
                                        If cmd.EventProgress Then OnProgress(New ProgressEventArgs(CType(cmd, Fichier).SizeDataTransfert, CType(cmd, Fichier).SizeFile, CType(cmd, Fichier).FileTransfert.Name))
                                        If cmd.EventReceive Then
                                            ' Ended Lecture, Lordalin and MaJ results are held
                                            ' until the socket is closed. Lordalin and MaJ are
                                            ' added on every reply with EventReceive, so one
                                            ' command can appear several times. Intermediate
                                            ' Lecture replies are never raised.
                                            If (cmd.Fonction = Commande.EnumFonction.Lecture AndAlso cmd.EndCommande) OrElse cmd.Fonction = Commande.EnumFonction.Lordalin OrElse cmd.Fonction = Commande.EnumFonction.MaJ Then
                                                listResults.Add(cmd)
                                            Else
                                                ' Other commands that have a Materiel are raised at
                                                ' once, while the socket is still open, unlike the
                                                ' held results.
                                                If cmd.Fonction <> Commande.EnumFonction.Lecture AndAlso cmd.Materiel IsNot Nothing Then OnReceive(New ReceiveEventArgs(cmd, _IpDistante))
                                            End If
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                ' Every failure in the read loop ends up here, including the
                                ' socket's receive timeout and the five-second deadline. The flag
                                ' then stops the current command and every later one.
                                Utils.WriteConsoleLog("timeOut receive: " & ex.Message)
                                OnError(New ErrorEventArgs(ex.Message, ErrorEventArgs.Erreur.ErreurReception, _IpDistante))
                                _ResetCommand = True
                                res = False
                            End Try
                        End While
                    Else
                        Utils.WriteConsoleLog("timeOut send")
                        OnError(New ErrorEventArgs("TimeOut d'envoi", ErrorEventArgs.Erreur.TimeOut, _IpDistante))
                        _ResetCommand = True
                        res = False
                    End If
                End While
                endCommandOk = _Commandes.Count = i
                ' Only the current command's file is closed. Commands after it in the queue are
                ' never sent, so they never open one.
                If _ResetCommand AndAlso TypeOf cmd Is Fichier AndAlso CType(cmd, Fichier).FileTransfert IsNot Nothing Then CType(cmd, Fichier).FileTransfert.Close()
            Next
        Catch ex As Exception
            Utils.WriteConsoleLog("sendCommandes : " & ex.Message & vbCrLf & ex.StackTrace.ToString)
            OnError(New ErrorEventArgs(ex.Message, ErrorEventArgs.Erreur.ErreurConnexion, _IpDistante))
            res = False
        Finally
            Try
                Try
                    ' Each cleanup step has its own Try, so a failed Shutdown still lets Close
                    ' run, and the inner Finally always delivers results and EndCommand.
                    If soc.Connected Then
                        soc.Client.Shutdown(SocketShutdown.Both)
                        soc.Client.Disconnect(False)
                        Utils.WriteConsoleLog("shutdown OK")
                    End If
                Catch ex As Exception
                    Utils.WriteConsoleLog("shutdown " & ex.Message)
                End Try
                Try
                    soc.Client.Close()
                    soc.Close()
                    Utils.WriteConsoleLog("close OK")
                Catch ex As Exception
                    Utils.WriteConsoleLog("close " & ex.Message)
                End Try
            Catch ex As Exception
                Utils.WriteConsoleLog("soc.Disconnect(False)" & ex.Message)
            Finally
                ' The last queued command is taken before the queue is cleared, whether or not it
                ' was reached. A queue that was empty gives Nothing.
                Dim lastCom As Commande = Nothing
                If _Commandes.Count > 0 Then
                    lastCom = _Commandes(_Commandes.Count - 1)
                End If
                ' The queue is emptied after every run, successful or not, so Commandes must be
                ' refilled before the next Send call.
                _Commandes.Clear()
                ' Held results are raised in the order they arrived, after the socket has been
                ' closed.
                For Each R As Commande In listResults
                    ' MaJ results reach LecteurLordalin only when LecLordalin is set. Sortie
                    ' and Fichier calls clear it first.
                    If _LecteurLordalin IsNot Nothing AndAlso R.Fonction = Commande.EnumFonction.MaJ Then
                        OnLecteurLordalin(New LecteurLordalinEventArgs(R, _IpDistante, _LecteurLordalin))
                    Else
                        If R.Materiel IsNot Nothing Then OnReceive(New ReceiveEventArgs(R, _IpDistante))
                    End If
                Next
                ' Raised exactly once per call, after all Receive and LecteurLordalin events.
                OnEndCommand(New EndCommandEventArgs(id, lastCom, _IpDistante))
            End Try
        End Try
        Return res
    End Function

    Public Delegate Sub EndCommandHandler(ByVal sender As Object, ByVal e As EndCommandEventArgs)
    Public Delegate Sub ErrorHandler(ByVal sender As Object, ByVal e As ErrorEventArgs)
    Public Delegate Sub InfoMessageHandler(ByVal sender As Object, ByVal e As InfoMessageEventArgs)
    Public Delegate Sub LecteurLordalinHandler(ByVal sender As Object, ByVal e As LecteurLordalinEventArgs)
    Public Delegate Sub ProgressHandler(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Delegate Sub ReceiveHandler(ByVal sender As Object, ByVal e As ReceiveEventArgs)

    Public Event Receive As ReceiveHandler
    Public Event InfoMessage As InfoMessageHandler
    Public Event [Error] As ErrorHandler
    Public Event Progress As ProgressHandler
    Public Event EndCommand As EndCommandHandler
    Public Event LecteurLordalin As LecteurLordalinHandler

    Private _Commandes As List(Of Commande)
    Public Property Commandes() As List(Of Commande)
        Get
            Try
                ' Returns the live list, so callers queue commands by adding to it directly.
                Return _Commandes
            Catch ex As Exception

            End Try
            Return Nothing
        End Get
        Set(ByVal value As List(Of Commande))
            Try
                _Commandes = value
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        End Set
    End Property

    Private _LecteurLordalin As LecteurLordalin
    ''' <summary>
    ''' Only SendCommandesMajLecteurLordalin keeps this value. SendCommandesSortie and
    ''' SendCommandesFichier reset it to Nothing before they run.
    ''' </summary>
    Public Property LecLordalin() As LecteurLordalin
        Get
            Return _LecteurLordalin
        End Get
        Set(ByVal value As LecteurLordalin)
            _LecteurLordalin = value
        End Set
    End Property

    Private _VersionFirmware As String = ""
    ''' <summary>
    ''' Read only by the Reboot check in SendCommandes. The empty default makes that check wait for
    ''' a reply.
    ''' </summary>
    Public Property VersionFirmware() As String
        Get
            Return _VersionFirmware
        End Get
        Set(ByVal value As String)
            _VersionFirmware = value
        End Set
    End Property

    Protected Overridable Sub OnEndCommand(ByVal e As EndCommandEventArgs)
        RaiseEvent EndCommand(Me, e)
    End Sub

    Protected Overridable Sub OnInfoMessage(ByVal e As InfoMessageEventArgs)
        RaiseEvent InfoMessage(Me, e)
    End Sub

    Protected Overridable Sub OnError(ByVal e As ErrorEventArgs)
        RaiseEvent [Error](Me, e)
    End Sub

    Protected Sub OnReceive(ByVal e As ReceiveEventArgs)
        RaiseEvent Receive(Me, e)
    End Sub

    Protected Overridable Sub OnProgress(ByVal e As ProgressEventArgs)
        RaiseEvent Progress(Me, e)
    End Sub

    Protected Overridable Sub OnLecteurLordalin(ByVal e As LecteurLordalinEventArgs)
        RaiseEvent LecteurLordalin(Me, e)
    End Sub

    Private Structure StateObject
        Public workSocket As TcpClient
        Public Const BUFFER_SIZE As Integer = 512
        Public buffer() As Byte
    End Structure

    ''' <summary>
    ''' A single lock for all IPs. It guards only the instance registry, not the sending itself.
    ''' </summary>
    Private Shared ReadOnly mylock As New Object()
End Class
