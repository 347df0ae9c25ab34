' Runs a TCP server on port 3500 that answers one command per connection and drives a card reader
' firmware update. ThreadServeur accepts clients in a loop and gives each its own thread running
' ReadCallback, which feeds received bytes to a Materiel.Commande until it reports a complete
' frame, sends the command's reply, closes the socket, then raises Receive or Error or hands
' reader replies to TraitementLecteurLordalin. The update moves from reset acknowledgement to
' bootloader command, repeated packets and exit, advanced by TraitementLecteurLordalin and by the
' handler for SocketMirozo's LecteurLordalin event. Both share state through the SocketMirozo set
' by SetSocketMirozo: its LecLordalin holds the current step and its Commandes queue what to send.
' A one-second timer resends the current packet when no reply arrives.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class ServeurMirozo

#Region "Variables"

    ''' <summary>
    ''' Clients reach the server on this port on every local interface, since the listener binds
    ''' IPAddress.Any.
    ''' </summary>
    Private Const PORT_SERVEUR As Integer = 3500
    ''' <summary>
    ''' Both timeouts are in milliseconds and are applied to each client socket; a Receive that
    ''' waits longer throws, and ReadCallback's Catch then closes that client.
    ''' </summary>
    Private Const TIMEOUT_RECEIVE As Integer = 1000
    Private Const TIMEOUT_SEND As Integer = 1000
    ''' <summary>
    ''' bufGet is declared with this value as its upper bound, so it holds 2049 bytes, while each
    ''' Receive reads at most 2048.
    ''' </summary>
    Private Const BUFFER_RECEIVE As Integer = 2048

    ''' <summary>
    ''' Created on the server thread in ThreadServeur, not in StartServeur, so it stays Nothing
    ''' until that thread has run.
    ''' </summary>
    Private _SocketServeur As TcpListener = Nothing
#End Region

#Region "Events"

    Public Delegate Sub ReceiveHandler(ByVal sender As Object, ByVal e As ReceiveEventArgs)
    Public Delegate Sub ProgressHandler(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Delegate Sub ErrorHandler(ByVal sender As Object, ByVal e As ErrorEventArgs)
    Public Delegate Sub EndCommandHandler(ByVal sender As Object, ByVal e As EndCommandEventArgs)

    Public Event Receive As ReceiveHandler
    Public Event Progress As ProgressHandler
    Public Event [Error] As ErrorHandler
    Public Event EndCommand As EndCommandHandler

#End Region

#Region "Properties"
    ''' <summary>
    ''' Declared WithEvents so tmrTimeout_Elapsed is attached as soon as StartServeur assigns the
    ''' timer; AutoReset keeps its default of True, so once started it fires every second until
    ''' stopped.
    ''' </summary>
    Private WithEvents tmrTimeout As System.Timers.Timer
    ''' <summary>
    ''' Set only after the listener has started without throwing, which happens on the server thread
    ''' after StartServeur has returned.
    ''' </summary>
    Private _IsListen As Boolean = False

    Public ReadOnly Property IsListen() As Boolean
        Get
            Return _IsListen
        End Get
    End Property

#End Region

#Region "Constructors"

    Public Sub New()

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns at once; IsListen becomes True only when the server thread has bound the port. The
    ''' timer is created here but not started; it first starts when a PAQUET_SUIVANT step is
    ''' reported.
    ''' </summary>
    Public Sub StartServeur()
        Dim thServeur As New Thread(AddressOf Me.ThreadServeur)
        thServeur.Name = "Serveur3500"
        thServeur.Start()

        Me.tmrTimeout = New System.Timers.Timer()
        Me.tmrTimeout.Interval = 1000

    End Sub

    Public Sub StopServeur()
        ' Closing the listener makes the blocking AcceptTcpClient in ThreadServeur throw, which
        ' ends its accept loop through its Catch.
        _SocketServeur.Server.Close()
        _SocketServeur.Stop()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' WithEvents means that assigning a new object through SetSocketMirozo detaches the handler
    ''' below from the old object and attaches it to the new one.
    ''' </summary>
    Private WithEvents _SocketMirozo As SocketMirozo

    Public Property SetSocketMirozo() As SocketMirozo
        Get
            Return _SocketMirozo
        End Get
        Set(ByVal value As SocketMirozo)
            _SocketMirozo = value
        End Set
    End Property

    ''' <summary>
    ''' Runs on whichever thread SocketMirozo raises the event from; only MAJ_FIRMWARE steps are
    ''' acted on.
    ''' </summary>
    Private Sub _SocketMirozo_LecteurLordalin(ByVal sender As Object, ByVal e As LecteurLordalinEventArgs) Handles _SocketMirozo.LecteurLordalin
        If e.GetLecteurLordalin.SousFonction = Materiel.LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE Then

            WriteConsoleLog("_SocketMirozo_LecteurLordalin " & e.GetLecteurLordalin.Etape.ToString)

            ' Once the bootloader command has gone out, the shared step becomes CLOSE_PORT and a
            ' fresh MAJ_FIRMWARE command for the same COM number is queued and sent.
            If e.GetLecteurLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.CMDE_BOOTLOADER_ON Then
                Thread.Sleep(30)
                _SocketMirozo.LecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.CLOSE_PORT
                _SocketMirozo.Commandes.Add(New Materiel.LecteurLordalin(Materiel.LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE, e.GetLecteurLordalin.NumCOM, 4))
                _SocketMirozo.SendCommandesMajLecteurLordalin()
            ElseIf e.GetLecteurLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.PAQUET_SUIVANT Then
                ' A packet has been sent: the timer starts so that, if TraitementLecteurLordalin
                ' does not stop it with a reply within a second, tmrTimeout_Elapsed resends the
                ' packet.
                Me.tmrTimeout.Start()
            ElseIf e.GetLecteurLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.FIN_MAJ_FIRMWARE Then
                Me.tmrTimeout.Stop()
                ' Clearing LecLordalin before anything else makes an Elapsed already in flight
                ' stop the timer instead of resending.
                _SocketMirozo.LecLordalin = Nothing
                Thread.Sleep(30)
                ' The exit command is queued and sent, and Receive subscribers are given it with
                ' the reader's IP, so they learn that the update has ended.
                Dim cmd As Materiel.Commande = New Materiel.LecteurLordalin(Materiel.LecteurLordalin.EnumSousFonction.SORTIE, e.GetLecteurLordalin.NumCOM)
                _SocketMirozo.Commandes.Add(cmd)
                _SocketMirozo.SendCommandesSortie(True, -1)
                Me.OnReceive(New ReceiveEventArgs(cmd, e.GetIpAddress))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. It re-queues the same LecLordalin object, so the packet is
    ''' resent rather than a new one built.
    ''' </summary>
    Private Sub tmrTimeout_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrTimeout.Elapsed
        WriteConsoleLog("relance")
        ' Because the timer repeats, the same packet is resent once per second until a reply stops
        ' the timer or LecLordalin has been cleared.
        If IsNothing(Me._SocketMirozo.LecLordalin) Then
            Me.tmrTimeout.Stop()
        Else
            Me._SocketMirozo.LecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.PAQUET_SUIVANT
            Me._SocketMirozo.Commandes.Add(Me._SocketMirozo.LecLordalin)
            Me._SocketMirozo.SendCommandesMajLecteurLordalin()
        End If
    End Sub

#End Region

#Region "Methods"

#Region "Threads"

    ''' <summary>
    ''' The loop ends only when Start or AcceptTcpClient throws, for example when the port is taken
    ''' or after StopServeur; the exception is only written to the console and no Error event is
    ''' raised.
    ''' </summary>
    Private Sub ThreadServeur()
        Try
            _SocketServeur = New TcpListener(IPAddress.Any, PORT_SERVEUR)
            _SocketServeur.Start()
            WriteConsoleLog("Start écoute port " & PORT_SERVEUR)
            _IsListen = True
            While True
                Dim tcpClient1 As TcpClient = _SocketServeur.AcceptTcpClient
                WriteConsoleLog("Client serveur " & tcpClient1.Client.RemoteEndPoint.ToString & " connecté " & tcpClient1.Connected)
                Dim thClient As New Thread(AddressOf Me.ReadCallback)
                ' Each client gets its own new foreground thread, which the process must wait for
                ' before exiting.
                thClient.Start(tcpClient1)
            End While
        Catch ex As Exception
            Console.WriteLine("ThreadServeur " & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ar is the TcpClient passed in by ThreadServeur. Zero-length reads are counted in cpt, which
    ''' is never reset when data arrives: the first five only log, and the sixth makes cpt 6, which
    ''' is greater than 5, so the loop throws and the Catch closes the client.
    ''' </summary>
    Private Sub ReadCallback(ByVal ar As Object)
        Dim ret As Integer
        Dim cmd As Materiel.Commande
        Dim cpt As Integer
        Dim ep_remote As EndPoint
        Dim ip As String
        Dim bufGet(BUFFER_RECEIVE) As Byte
        Dim client As TcpClient = Nothing
        cmd = New Materiel.Commande
        client = CType(ar, TcpClient)
        client.Client.ReceiveTimeout = TIMEOUT_RECEIVE
        client.Client.SendTimeout = TIMEOUT_SEND
        ep_remote = client.Client.RemoteEndPoint
        Try
            ' The same cmd is fed every chunk while bufGet is overwritten each time, so any
            ' partial frame is kept in cmd between reads.
            While client.Connected
                ret = client.Client.Receive(bufGet, BUFFER_RECEIVE, SocketFlags.None)
                If ret > 0 Then
                    DebugData(bufGet, ret, "receive serveur ")
                    If cmd.ReceiveBytes(bufGet, ret, True) Then 'True=en mode serveur
                        ' The error flag is captured here, but the reply is still sent and the
                        ' command still dispatched before Error is raised.
                        Dim Erreur As Boolean = cmd.IsErreur
                        Dim bufResponse() As Byte = cmd.GetBytes
                        DebugData(bufResponse, "send serveur ")
                        ' The address is read before the socket is shut down and closed, since the
                        ' endpoint cannot be read once the socket is closed.
                        ip = CType(client.Client.RemoteEndPoint, IPEndPoint).Address.ToString()
                        client.Client.Send(bufResponse, bufResponse.Length, SocketFlags.None)
                        ' The connection is closed before dispatching, so each connection carries
                        ' exactly one complete command and its reply.
                        client.Client.Shutdown(SocketShutdown.Both)
                        client.Client.Disconnect(True)
                        client.Client.Close()
                        If cmd.Fonction = Materiel.Commande.EnumFonction.LecteurLordalin Then
                            Console.WriteLine("lec " & CType(cmd.Materiel, Materiel.LecteurLordalin).IsErreur)
                            TraitementLecteurLordalin(cmd, ip)
                        Else
                            Me.OnReceive(New ReceiveEventArgs(cmd, ip))

                        End If

                        If Erreur Then
                            Me.OnError(New ErrorEventArgs(cmd, ip))
                            Exit While
                        End If

                        ' Both the error path and the normal path leave the loop after the first
                        ' complete frame.
                        Exit While
                    End If

                    WriteConsoleLog("continu la réception de données serveur")
                Else
                    WriteConsoleLog("client data=0 cpt=" & cpt)
                    cpt += 1
                    If cpt > 5 Then
                        Throw New Exception(" - Aucune données à lire")
                    End If
                End If
            End While
        Catch ex As Exception
            Console.WriteLine("ReadCallBack serveur " & ex.Message)
            Try
                If client.Connected Then
                    client.Client.Shutdown(SocketShutdown.Both)
                    client.Client.Disconnect(False)
                End If
            Catch exc As Exception
                Me.OnError(New ErrorEventArgs("Erreur shutdown socket Client " & exc.Message, ErrorEventArgs.Erreur.ErreurDeconnexion, ip))
            End Try
            Try
                ' Close(1) gives queued outgoing data up to one second to be sent before the
                ' socket is released.
                client.Client.Close(1)
                client.Close()
            Catch exc As Exception
                Me.OnError(New ErrorEventArgs("Erreur close socket Client " & exc.Message, ErrorEventArgs.Erreur.ErreurDeconnexion, ip))
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Handles the reader's replies during the firmware update. This requires
    ''' _SocketMirozo.LecLordalin to be set: if it is Nothing, the log line throws and the reply is
    ''' only written to the console.
    ''' </summary>
    Private Sub TraitementLecteurLordalin(ByVal cmd As Materiel.Commande, ByVal ip As String)
        Dim lecLordalin As Materiel.LecteurLordalin = cmd.Materiel
        Try
            If lecLordalin.SousFonction = Materiel.LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE Then

                WriteConsoleLog("TraitementLecteurLordalin " & _SocketMirozo.LecLordalin.Etape.ToString)

                ' After the reset acknowledgement, the shared step moves to CMDE_BOOTLOADER_ON and
                ' the bootloader command is queued; its sending is then reported back through
                ' _SocketMirozo_LecteurLordalin.
                If lecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.ACK_RESET Then
                    WriteConsoleLog("send ACK_RESET")
                    Me._SocketMirozo.LecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.CMDE_BOOTLOADER_ON
                    _SocketMirozo.Commandes.Add(New Materiel.LecteurLordalin(Materiel.LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE, Me._SocketMirozo.LecLordalin.NumCOM, Materiel.LecteurLordalin.EnumEtape.CMDE_BOOTLOADER_ON))
                    _SocketMirozo.SendCommandesMajLecteurLordalin()
                ElseIf lecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.BOOTLOADER_ON_OK Then
                    WriteConsoleLog("send BOOTLOADER_ON_OK")

                ElseIf lecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.PAQUET_SUIVANT Then
                    ' A reply has arrived, so the pending resend is cancelled; the timer restarts
                    ' when SocketMirozo next reports a packet sent.
                    Me.tmrTimeout.Stop()
                    WriteConsoleLog("send PAQUET_SUIVANT")
                    If Not IsNothing(Me._SocketMirozo.LecLordalin.DatasFirmware) Then
                        ' Value is LenDatasFirmware minus DatasFirmware.Count: with 1000 and 250
                        ' the event carries 750 out of a maximum of 1000.
                        Me.OnProgress(New ProgressEventArgs(Me._SocketMirozo.LecLordalin.LenDatasFirmware - Me._SocketMirozo.LecLordalin.DatasFirmware.Count, Me._SocketMirozo.LecLordalin.LenDatasFirmware))
                    End If
                    Me._SocketMirozo.LecLordalin.Etape = Materiel.LecteurLordalin.EnumEtape.PAQUET_SUIVANT
                    Me._SocketMirozo.Commandes.Add(Me._SocketMirozo.LecLordalin)
                    Me._SocketMirozo.SendCommandesMajLecteurLordalin()
                End If
            Else
                ' Replies whose SousFonction is -1 are dropped; any other non-firmware reply goes
                ' to Receive subscribers.
                If lecLordalin.SousFonction <> -1 Then
                    Me.OnReceive(New ReceiveEventArgs(cmd, ip))
                End If

            End If
        Catch ex As Exception
            ' Failures are only written to the console; no Error event is raised from here.
            Console.WriteLine(ex.Message)
        End Try
    End Sub

#End Region

#Region "OnEvents"
    ''' <summary>
    ''' Each event is raised on the caller's thread, which may be a client thread, a thread-pool
    ''' timer thread or SocketMirozo's thread, so handlers that touch a UI must marshal to it
    ''' themselves.
    ''' </summary>
    Protected Overridable Sub OnEndCommand(ByVal e As EndCommandEventArgs)
        RaiseEvent EndCommand(Me, e)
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
#End Region

#End Region

End Class
