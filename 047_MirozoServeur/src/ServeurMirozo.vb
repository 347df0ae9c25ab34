' Runs a TCP server on port 3500 whose listener thread accepts clients and starts one reader
' thread per connection. Each reader collects bytes into a Commande until a frame is complete,
' sends the command's bytes back as the acknowledgement and closes the connection. It then raises
' Receive or Error, or hands Lordalin reader frames to a firmware-update step sequence that runs
' through the assigned SocketMirozo. A timer resends the current firmware packet while LecLordalin
' is set. SetSocketMirozo must be assigned before Lordalin traffic arrives.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Mirozo.Materiel.Commande

Public Class ServeurMirozo
    Public Delegate Sub EndCommandHandler(sender As Object, e As EndCommandEventArgs)
    Public Delegate Sub ErrorHandler(sender As Object, e As ErrorEventArgs)
    Public Delegate Sub ProgressHandler(sender As Object, e As ProgressEventArgs)
    Public Delegate Sub ReceiveHandler(sender As Object, e As ReceiveEventArgs)

    ''' <summary>
    ''' These events are raised from the per-client reader threads and the timer thread, so handlers
    ''' run off the caller's thread and may run concurrently.
    ''' </summary>
    Public Event EndCommand As EndCommandHandler
    Public Event [Error] As ErrorHandler
    Public Event Receive As ReceiveHandler
    Public Event Progress As ProgressHandler

    Private Const PORT_SERVEUR As Integer = 3500
    ''' <summary>
    ''' Milliseconds: this is the socket receive timeout and also the timer interval, so a resend
    ''' fires 1000 ms after tmrTimeout starts.
    ''' </summary>
    Private Const TIMEOUT_RECEIVE As Integer = 1000
    Private Const TIMEOUT_SEND As Integer = 1000
    ''' <summary>
    ''' Because VB array bounds are upper indexes, data(BUFFER_RECEIVE) holds 2049 bytes, and
    ''' Receive reads at most 2048.
    ''' </summary>
    Private Const BUFFER_RECEIVE As Integer = 2048

    ''' <summary>
    ''' Created inside ThreadServeur, so it stays Nothing until that thread has run.
    ''' </summary>
    Private _SocketServeur As TcpListener = Nothing
    ''' <summary>
    ''' A System.Timers.Timer keeps firing every interval until stopped, because AutoReset defaults
    ''' to True.
    ''' </summary>
    Private WithEvents tmrTimeout As Timers.Timer
    Private _IsListen As Boolean = False

    ''' <summary>
    ''' Start serveur
    ''' </summary>
    Public Sub StartServeur()
        ' The listener is built on this thread, so it may not exist yet when StartServeur returns;
        ' IsListen turns True once it does.
        Dim oThreadServeur As New Threading.Thread(AddressOf Me.ThreadServeur)
        oThreadServeur.Name = "Serveur3500"
        oThreadServeur.Start()

        'Timer pour timeout envoie paquets
        tmrTimeout = New Timers.Timer
        ' The timer is only configured here; the SEND_FIRMWARE event from SocketMirozo starts it.
        tmrTimeout.Interval = TIMEOUT_RECEIVE
    End Sub

    ''' <summary>
    ''' Arrêt du serveur
    ''' </summary>
    Public Sub StopServeur()
        ' Closing the socket makes the blocking AcceptTcpClient in ThreadServeur throw, which ends
        ' the accept loop through its catch.
        _SocketServeur.Server.Close()
        _SocketServeur.Stop()
    End Sub

#Region "Accesseur"
    Public ReadOnly Property IsListen As Boolean
        Get
            Return _IsListen
        End Get
    End Property

    Private WithEvents _SocketMirozo As SocketMirozo
    ''' <summary>
    ''' The field is WithEvents, so assigning a new instance moves the LecteurLordalin handler to
    ''' it.
    ''' </summary>
    Public Property SetSocketMirozo As SocketMirozo
        Get
            Return _SocketMirozo
        End Get
        Set(value As SocketMirozo)
            _SocketMirozo = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Reacts to SocketMirozo's own firmware-update steps. RESET_SERVEUR queues SEND_BOOTLOADER_ON,
    ''' SEND_FIRMWARE starts the resend timer, and END_SEND_FIRMWARE stops it, clears LecLordalin,
    ''' sends REBOOT and reports it through Receive.
    ''' </summary>
    Private Sub _SocketMirozo_LecteurLordalin(sender As Object, e As LecteurLordalinEventArgs) Handles _SocketMirozo.LecteurLordalin
        If e.GetLecteurLordalin.SousFonction = Materiel.LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE Then
            Utils.WriteConsoleLog("_SocketMirozo_LecteurLordalin " & e.GetLecteurLordalin.Etape.ToString)

            If e.GetLecteurLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.RESET_SERVEUR Then
                'réponse au reset
                Threading.Thread.Sleep(30)

                'réponse au reset
                _SocketMirozo.LecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.SEND_BOOTLOADER_ON
                ' The shared LecLordalin state and the new queued command both carry
                ' SEND_BOOTLOADER_ON. SendCommandesMajLecteurLordalin then sends the queue.
                _SocketMirozo.Commandes.Add(New Materiel.LecteurLordalin(Materiel.LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE, e.GetLecteurLordalin.NumCOM, Materiel.LecteurLordalin.EnumEtape.SEND_BOOTLOADER_ON))
                _SocketMirozo.SendCommandesMajLecteurLordalin()

            ElseIf e.GetLecteurLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.SEND_FIRMWARE Then
                'accusé paquet firmware recu
                tmrTimeout.Start()

            ElseIf e.GetLecteurLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.END_SEND_FIRMWARE Then
                'écriture firmware terminée
                tmrTimeout.Stop()

                'lancement application
                _SocketMirozo.LecLordalin = Nothing

                Threading.Thread.Sleep(30)

                ' LecLordalin is already Nothing at this point, so a timer tick that is still
                ' pending stops itself instead of resending.
                Dim cmd As Materiel.Commande = New Materiel.LecteurLordalin(Materiel.LecteurLordalin.EnumSousFonction.REBOOT, e.GetLecteurLordalin.NumCOM)
                _SocketMirozo.Commandes.Add(cmd)
                _SocketMirozo.SendCommandesSortie(True, -1)

                ' The application sees the REBOOT command as a received command, tagged with the
                ' address carried by the event.
                RaiseEvent Receive(Me, New ReceiveEventArgs(cmd, e.GetIpAddress))

            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-queues the same LecLordalin object at the SEND_FIRMWARE step, so the packet that is
    ''' resent depends on that object's own state. This runs on a thread-pool thread, alongside the
    ''' reader threads.
    ''' </summary>
    Private Sub tmrTimeout_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles tmrTimeout.Elapsed
        Utils.WriteConsoleLog("relance")
        ' Nothing means no update is in progress, so the timer is stopped to end the resends.
        If _SocketMirozo.LecLordalin Is Nothing Then
            tmrTimeout.Stop()
            Exit Sub
        End If

        _SocketMirozo.LecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.SEND_FIRMWARE
        _SocketMirozo.Commandes.Add(_SocketMirozo.LecLordalin)
        _SocketMirozo.SendCommandesMajLecteurLordalin()
    End Sub

    ''' <summary>
    ''' Thread serveur
    ''' </summary>
    Private Sub ThreadServeur()
        Dim tClient As TcpClient

        Try
            ' IPAddress.Any accepts connections on every local interface.
            _SocketServeur = New TcpListener(IPAddress.Any, PORT_SERVEUR)
            _SocketServeur.Start()
            Utils.WriteConsoleLog("Start écoute port " & PORT_SERVEUR)

            _IsListen = True
            ' The loop has no normal exit; an exception, such as the one StopServeur causes, ends
            ' it.
            Do While True
                tClient = _SocketServeur.AcceptTcpClient()
                Utils.WriteConsoleLog("Client serveur " & tClient.Client.RemoteEndPoint.ToString & " connecté " & tClient.Connected)

                'traitement connexion
                Dim tReadCallback As New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf Me.ReadCallback))
                ' Each client gets its own thread, so several ReadCallback calls can run at the
                ' same time.
                tReadCallback.Start(tClient)
            Loop

        Catch ex As Exception
            Console.WriteLine("ThreadServeur " & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' réception data 
    ''' </summary>
    Private Sub ReadCallback(ByVal ar As Object)
        Dim sIpAddress As String = Nothing
        Dim mClient As TcpClient = Nothing
        Dim i As Integer
        ' Counts zero-byte reads over the whole connection without resetting. Reads one to six
        ' raise j to six, and the sixth read throws because 6 > 5.
        Dim j As Integer = 0
        ' A single Commande accumulates across receives. ReceiveBytes returns False while the
        ' frame is still incomplete, and the loop then reads again.
        Dim cmd As New Materiel.Commande
        Dim data(BUFFER_RECEIVE) As Byte

        mClient = CType(ar, TcpClient)
        ' Receive throws after 1000 ms without data, which the catch below turns into cleanup.
        mClient.Client.ReceiveTimeout = TIMEOUT_RECEIVE
        mClient.Client.SendTimeout = TIMEOUT_SEND

        Try
            Do While mClient.Connected
                'réception
                i = mClient.Client.Receive(data, BUFFER_RECEIVE, SocketFlags.None)
                If i > 0 Then
                    Utils.DebugData(data, i, "receive serveur ")
                    If cmd.ReceiveBytes(data, i, True) = True Then
                        ' IsErreur is captured before the events run, so the choice to raise Error
                        ' uses the state at parse time.
                        Dim IsErreur = cmd.IsErreur

                        'send comme accusé de réception
                        Dim cmdData = cmd.GetBytes
                        Utils.DebugData(cmdData, "send serveur ")

                        ' The address is read before the socket is closed, because RemoteEndPoint
                        ' is not available afterward.
                        sIpAddress = CType(mClient.Client.RemoteEndPoint, IPEndPoint).Address.ToString
                        mClient.Client.Send(cmdData, cmdData.Length, SocketFlags.None)

                        ' Exactly one command is handled per connection, and the client has its
                        ' acknowledgement before any event is raised.
                        mClient.Client.Shutdown(SocketShutdown.Both)
                        mClient.Client.Disconnect(True)
                        mClient.Client.Close()

                        ' Lordalin frames go to TraitementLecteurLordalin, which decides whether
                        ' to raise Receive.
                        If cmd.Fonction = Materiel.Commande.EnumFonction.LECTEUR_LORDALIN Then
                            'traitement cmd lecteur Lordalin
                            Console.WriteLine("lec " & CType(cmd.Materiel, Materiel.LecteurLordalin).IsErreur)
                            Me.TraitementLecteurLordalin(cmd, sIpAddress)
                        Else
                            RaiseEvent Receive(Me, New ReceiveEventArgs(cmd, sIpAddress))
                        End If

                        'erreur reception ?
                        If IsErreur = False Then
                            'sortie boucle reception
                            Exit Do
                        Else
                            ' An erroneous frame has already been passed to Receive or to the
                            ' Lordalin processing above, so listeners get both events.
                            RaiseEvent [Error](Me, New ErrorEventArgs(cmd, sIpAddress))
                            Exit Do
                        End If

                    Else
                        Utils.WriteConsoleLog("continu la réception de données serveur")
                    End If

                Else
                    Utils.WriteConsoleLog("client data=0 cpt=" & j)
                    j += 1
                    If j > 5 Then
                        Throw New Exception(" - Aucune données à lire")
                    End If
                End If
            Loop

        Catch ex As Exception
            ' The catch also covers timeouts, the zero-byte limit and exceptions thrown by Receive
            ' or Error handlers, because those events are raised inside the Try.
            Console.WriteLine("ReadCallBack serveur " & ex.Message)

            Try
                If mClient.Connected Then
                    mClient.Client.Shutdown(SocketShutdown.Both)
                    mClient.Client.Disconnect(False)
                End If
            Catch exSck As Exception
                OnError(New ErrorEventArgs("Erreur shutdown socket Client " & exSck.Message, ErrorEventArgs.Erreur.ErreurDeconnexion, sIpAddress))
            End Try

            Try
                ' Close(1) allows up to one second to send queued data before the socket is
                ' released.
                mClient.Client.Close(1)
                mClient.Close()
            Catch exSck As Exception
                OnError(New ErrorEventArgs("Erreur close socket Client " & exSck.Message, ErrorEventArgs.Erreur.ErreurDeconnexion, sIpAddress))
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Traitement echage socket pour MAJ lecteur Lordalin
    ''' </summary>
    Private Sub TraitementLecteurLordalin(cmd As Materiel.Commande, ip As String)
        ' Relies on cmd.Materiel being a LecteurLordalin for every LECTEUR_LORDALIN frame.
        Dim lecF As Materiel.LecteurLordalin = cmd.Materiel

        ' Handles frames coming from the device. RESET_SERVEUR queues the bootloader command,
        ' BOOTLOADER_ON_OK only logs, and each SEND_FIRMWARE acknowledgement stops the resend
        ' timer, reports progress and sends the next packet.
        Try
            If lecF.SousFonction = Materiel.LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE Then
                ' Requires _SocketMirozo.LecLordalin to be set; when it is Nothing the exception
                ' is only written to the console below.
                Utils.WriteConsoleLog("TraitementLecteurLordalin " & _SocketMirozo.LecLordalin.Etape.ToString)

                Select Case lecF.Etape
                    Case Materiel.LecteurLordalin.EnumEtape.RESET_SERVEUR
                        'réponse au reset
                        Utils.WriteConsoleLog("send ACK_RESET")
                        _SocketMirozo.LecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.SEND_BOOTLOADER_ON
                        _SocketMirozo.Commandes.Add(New Materiel.LecteurLordalin(Materiel.LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE, _SocketMirozo.LecLordalin.NumCOM, Materiel.LecteurLordalin.EnumEtape.SEND_BOOTLOADER_ON))
                        _SocketMirozo.SendCommandesMajLecteurLordalin()

                    Case Materiel.LecteurLordalin.EnumEtape.BOOTLOADER_ON_OK
                        'accusé paquet firmware recu
                        Utils.WriteConsoleLog("send BOOTLOADER_ON_OK")

                    Case Materiel.LecteurLordalin.EnumEtape.SEND_FIRMWARE
                        'paquet firmware reçu, envoi du suivant
                        tmrTimeout.Stop()
                        Utils.WriteConsoleLog("send PAQUET_SUIVANT")

                        If _SocketMirozo.LecLordalin.DatasFirmware IsNot Nothing Then
                            ' The first argument is LenDatasFirmware minus DatasFirmware.Count.
                            ' For example, a length of 1000 with 250 items left gives
                            ' ProgressEventArgs(750, 1000).
                            OnProgress(New ProgressEventArgs(_SocketMirozo.LecLordalin.LenDatasFirmware - _SocketMirozo.LecLordalin.DatasFirmware.Count, _SocketMirozo.LecLordalin.LenDatasFirmware))
                        End If

                        _SocketMirozo.LecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.SEND_FIRMWARE
                        ' Re-queues the same object. The SEND_FIRMWARE event from SocketMirozo
                        ' restarts the timer, so a lost acknowledgement leads to a resend.
                        _SocketMirozo.Commandes.Add(_SocketMirozo.LecLordalin)
                        _SocketMirozo.SendCommandesMajLecteurLordalin()
                        Exit Select

                End Select

            Else
                ' Frames with no sous-fonction (-1, unrecognised) are not reported to the application.
                If Not lecF.SousFonction = -1 Then
                    RaiseEvent Receive(Me, New ReceiveEventArgs(cmd, ip))
                End If
            End If

        Catch ex As Exception
            ' Failures here are written to the console only and never reach the Error event.
            Console.WriteLine(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Envoie un evenement Receive 
    ''' </summary>
    Protected Sub OnReceive(e As ReceiveEventArgs)
        ' Lets derived classes raise Receive; the code in this class raises it directly instead.
        RaiseEvent Receive(Me, e)
    End Sub

    ''' <summary>
    ''' Envoie un evenement EndCommand
    ''' </summary>
    Protected Overridable Sub OnEndCommand(e As EndCommandEventArgs)
        RaiseEvent EndCommand(Me, e)
    End Sub

    ''' <summary>
    ''' Envoie un evenement erreur
    ''' </summary>
    Protected Overridable Sub OnError(e As ErrorEventArgs)
        ' ReadCallback calls this only for socket cleanup failures. An override therefore does not
        ' see the Error raised directly for erroneous frames.
        RaiseEvent [Error](Me, e)
    End Sub

    ''' <summary>
    ''' Envoie un evenement progression
    ''' </summary>
    Protected Overridable Sub OnProgress(e As ProgressEventArgs)
        ' Called from the SEND_FIRMWARE acknowledgement in TraitementLecteurLordalin.
        RaiseEvent Progress(Me, e)
    End Sub

End Class
