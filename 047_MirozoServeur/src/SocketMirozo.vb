' Sends a queued list of Commande objects to one remote device over TCP and reports the outcome
' through events. GetInstance hands out one shared instance per IP string. Callers fill Commandes,
' then call one of the three public senders, which choose the remote port and an id and all lead
' into SendCommandes. SendCommandes opens a fresh connection and runs each command through
' send/receive round trips, raising Receive, InfoMessage, Progress and Error along the way. On
' exit it closes the socket, empties Commandes, raises the held-back reader and Reboot replies,
' and finishes with EndCommand. ResetCommand can be called from another thread to abandon the rest
' of the batch.
Imports Mirozo.Materiel
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class SocketMirozo

    ''' <summary>
    ''' Lazily builds the shared cache and returns the one instance stored for this exact IP string,
    ''' creating it on first request; the lock keeps two threads from both adding the same key,
    ''' which would make Dictionary.Add throw.
    ''' </summary>
    Public Shared Function GetInstance(ip As String) As SocketMirozo
        SyncLock (mylock)
            If _DicSockets Is Nothing Then _DicSockets = New Dictionary(Of String, SocketMirozo)
            If _DicSockets.ContainsKey(ip) Then
                Return _DicSockets(ip)
            End If

            _DicSockets.Add(ip, New SocketMirozo(ip))
            Return _DicSockets(ip)

        End SyncLock
    End Function

#Region "Constantes"
    Private Const PORT_SERVEUR As Integer = 3500
    ''' <summary>
    ''' Used by SendCommandesSortie and SendCommandesMajLecteurLordalin; SendCommandesFichier uses
    ''' PORT_FICHIER instead.
    ''' </summary>
    Private Const PORT_SORTIE As Integer = 3501

    Private Const PORT_FICHIER As Integer = 504
    Public Const PORT_CONSOLE As Integer = 503

    ''' <summary>
    ''' Milliseconds: the connect wait in SendCommandes, and the receive and send timeouts set on
    ''' each new TcpClient; a Receive that waits longer than TIMEOUT_RECEIVE throws and ends the
    ''' batch as a reception error.
    ''' </summary>
    Public Const TIMEOUT_CONNECT As Integer = 2000
    Public Const TIMEOUT_RECEIVE As Integer = 1000
    Public Const TIMEOUT_SEND As Integer = 1000

    ''' <summary>
    ''' Receive buffers use this as their upper bound, so each holds BUFFER_RECEIVE + 1 bytes, i.e.
    ''' 2049.
    ''' </summary>
    Public Const BUFFER_RECEIVE As Integer = 2048
#End Region
#Region "Variables"
    Private Shared _DicSockets As Dictionary(Of String, SocketMirozo)

    Private WithEvents tmrTimeoutConnect As Timers.Timer
    Private _IDialogue As IDialogue
    Private _IpDistante As String = ""
    Private _StopServeur As Boolean = False
    ''' <summary>
    ''' Cancel flag: cleared at the start of every SendCommandes and set by ResetCommand or by any
    ''' error; once set, the current command's loops stop and every remaining command in the batch
    ''' is skipped.
    ''' </summary>
    Private _ResetCommand As Boolean = False
#End Region
#Region "Events"
    Public Event Receive As ReceiveHandler
    Public Event InfoMessage As InfoMessageHandler
    Public Event [Error] As ErrorHandler
    Public Event Progress As ProgressHandler
    Public Event EndCommand As EndCommandHandler
    Public Event LecteurLordalin As LecteurLordalinHandler
#End Region
#Region "Property"
    ''' <summary>
    ''' SendCommandes reads this batch in order and clears it in its Finally block, so each call
    ''' consumes the whole list.
    ''' </summary>
    Private _Commandes As List(Of Commande)
    Public Property Commandes As List(Of Commande)
        Get
            Try
                Return Me._Commandes
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(value As List(Of Commande))
            Try
                Me._Commandes = value
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        End Set
    End Property

    Private _LecteurLordalin As LecteurLordalin
    Public Property LecLordalin As LecteurLordalin
        Get
            Return Me._LecteurLordalin
        End Get
        Set(value As LecteurLordalin)
            Me._LecteurLordalin = value
        End Set
    End Property

    Private _VersionFirmware As String = ""
    Public Property VersionFirmware As String
        Get
            Return Me._VersionFirmware
        End Get
        Set(value As String)
            Me._VersionFirmware = value
        End Set
    End Property
#End Region
#Region "Delegate"
    Public Delegate Sub EndCommandHandler(sender As Object, e As EndCommandEventArgs)
    Public Delegate Sub ErrorHandler(sender As Object, e As ErrorEventArgs)
    Public Delegate Sub InfoMessageHandler(sender As Object, e As InfoMessageEventArgs)
    Public Delegate Sub LecteurLordalinHandler(sender As Object, e As LecteurLordalinEventArgs)
    Public Delegate Sub ProgressHandler(sender As Object, e As ProgressEventArgs)
    Public Delegate Sub ReceiveHandler(sender As Object, e As ReceiveEventArgs)

    Private Shared ReadOnly mylock As New Object
#End Region
    Private Structure StateObject
        Public workSocket As TcpClient
        Public Const BUFFER_SIZE As Integer = 512
        Public buffer() As Byte
    End Structure
    Public Sub New(ipDistante As String)

        _IpDistante = ipDistante
        _Commandes = New List(Of Commande)
    End Sub
    ''' <summary>
    ''' Only raises the flag; a running SendCommandes sees it at its next loop check, so a Receive
    ''' that is already blocking still waits up to TIMEOUT_RECEIVE.
    ''' </summary>
    Public Sub ResetCommand()
        _ResetCommand = True
    End Sub
    ''' <summary>
    ''' Unlike the other two senders, this keeps LecLordalin, so reader replies can reach the
    ''' LecteurLordalin event.
    ''' </summary>
    Public Function SendCommandesMajLecteurLordalin() As Boolean
        ' SendCommandes reads the list by index as [remote port, command id], so the order
        ' matters; the id is passed unchanged to EndCommand.
        Dim params As List(Of Integer) = New List(Of Integer)
        params.Add(PORT_SORTIE)
        params.Add(-1)
        Console.WriteLine("lecteur")
        Return SendCommandes(params)
    End Function
    Public Function SendCommandesSortie(Optional wait As Boolean = False, Optional id As Integer = -1) As Boolean
        _LecteurLordalin = Nothing
        Dim retour As Boolean
        Dim params As List(Of Integer) = New List(Of Integer)
        params.Add(PORT_SORTIE)
        params.Add(id)
        ' With wait False the batch runs on a new thread named ThreadSortie and this returns False
        ' at once, so the real outcome arrives only through the Error and EndCommand events.
        If wait Then
            retour = SendCommandes(params)
        Else
            Dim thSendCommandeSortie As Thread = New Thread(
            Sub(p As Object)
                SendCommandes(p)
            End Sub)
            thSendCommandeSortie.Name = "ThreadSortie"
            thSendCommandeSortie.Start(params)
        End If
        Return retour
    End Function
    Public Function SendCommandesFichier(Optional id As Integer = -1) As Boolean
        _LecteurLordalin = Nothing
        Console.WriteLine("fichier")
        Dim result As Boolean
        Dim params As List(Of Integer) = New List(Of Integer)
        params.Add(PORT_FICHIER)
        params.Add(id)
        result = SendCommandes(params)

        Return result
    End Function
    Private Function SendCommandes(params As List(Of Integer))
        Dim portDistant As Integer = params(0)
        Dim idCmd As Integer = params(1)
        Dim nbBytes As Integer
        Dim tcp As TcpClient = Nothing
        Dim retour As Boolean = False
        ' Holds reader and Reboot replies until the socket has been closed.
        Dim listLecLordalin As List(Of Commande) = New List(Of Commande)
        Dim nbCmdsTraitees = 0
        Try

            tcp = New TcpClient
            ' Cleared here, so a ResetCommand call made before the batch starts has no effect on
            ' it.
            _ResetCommand = False
            tcp.ReceiveTimeout = TIMEOUT_RECEIVE
            tcp.SendTimeout = TIMEOUT_SEND

            ' The BeginConnect wait handle bounds connecting to TIMEOUT_CONNECT; on timeout the
            ' exception goes to the outer Catch, which reports ErreurConnexion, and no command is
            ' sent.
            If Not tcp.BeginConnect(_IpDistante, portDistant, Nothing, Nothing).AsyncWaitHandle.WaitOne(TIMEOUT_CONNECT) Then
                Throw New Exception("TimeOut de connexion")
            End If
            For i = 0 To _Commandes.Count - 1
                Dim cmd As Commande = _Commandes(i)
                Dim data() As Byte
                Dim iReceive As Integer
                Dim bEndCmd As Boolean = False
                Dim bRecvOk As Boolean = False
                ' Each pass sends cmd.GetBytes and waits for one accepted reply; a command that
                ' accepts a reply without setting EndCommande is sent again, so GetBytes is called
                ' once per round trip until EndCommande or a reset.
                While Not bEndCmd And Not _ResetCommand
                    Utils.WriteConsoleLog("SendCommandes " & cmd.Fonction.ToString)
                    data = cmd.GetBytes
                    Dim nbSend As Integer = tcp.Client.Send(data, data.Length, SocketFlags.None)
                    Utils.DebugData(data, "send ")
                    If TypeOf cmd Is Fichier Then
                        Utils.WriteConsoleLog(CType(cmd, Fichier).SousFonction.ToString & "  " & CType(cmd, Fichier).FileName)
                    End If

                    ' A send that writes zero bytes is reported as a send timeout and cancels the
                    ' batch; a Send that throws goes to the outer Catch instead.
                    If nbSend > 0 Then
                        ' Five-second deadline for an accepted reply, checked only between Receive
                        ' calls, each of which can block up to TIMEOUT_RECEIVE on its own.
                        Dim tps As DateTime = DateTime.Now.AddSeconds(5)
                        bRecvOk = False
                        While Not bRecvOk And Not _ResetCommand
                            Try
                                If DateTime.Now.CompareTo(tps) = 1 Then
                                    Utils.WriteConsoleLog("TimeOut réception 5 sec.")
                                    Throw New Exception("TimeOut réception 5 sec.")
                                End If
                                If TypeOf cmd Is Reboot AndAlso Utils.IsV1SupV2("2.0.0b23", _VersionFirmware) Then

                                    bRecvOk = True
                                    bEndCmd = True
                                    nbCmdsTraitees = _Commandes.Count
                                    Exit While
                                End If

                                'Sinon réception normale
                                Dim dataReceive(SocketMirozo.BUFFER_RECEIVE) As Byte

                                ' Receive returns as soon as any bytes arrive, so one reply may
                                ' come in pieces; when ReceiveBytes returns False, bRecvOk stays
                                ' unset and the loop reads again.
                                nbBytes = tcp.Client.Receive(dataReceive, dataReceive.Length, SocketFlags.None)
                                If nbBytes > 0 Then
                                    Utils.DebugData(dataReceive, nbBytes, "receive ")
                                    If cmd.ReceiveBytes(dataReceive, nbBytes) Then

                                        If Not cmd.ErrorMessage.Equals("") Then
                                            Utils.WriteConsoleLog("error: " & cmd.ErrorMessage)
                                        End If

                                        ' An error reply stops the batch: bRecvOk stays False, but
                                        ' the reset flag ends the receive loop.
                                        If cmd.IsErreur Then
                                            OnError(New ErrorEventArgs(cmd, _IpDistante))
                                            _ResetCommand = True
                                        Else
                                            bRecvOk = True

                                            ' Raised for every accepted reply without an error,
                                            ' even when ErrorMessage is empty.
                                            OnInfoMessage(New InfoMessageEventArgs(cmd.ErrorMessage))

                                        End If

                                        If cmd.EndCommande Then
                                            bEndCmd = True
                                            ' The result follows the last command to finish, so a
                                            ' later command overwrites an earlier result.
                                            retour = Not cmd.IsErreur
                                            nbCmdsTraitees += 1
                                        End If

                                        If cmd.EventProgress Then
                                            ' Precondition: a command that sets EventProgress must
                                            ' be a Fichier; otherwise the casts throw and the pass
                                            ' ends in the receive Catch.
                                            OnProgress(New ProgressEventArgs(CType(cmd, Fichier).SizeDataTransfert, CType(cmd, Fichier).SizeFile, CType(cmd, Fichier).FileTransfert.Name))
                                        End If
                                        If cmd.EventReceive Then

                                            ' Reader (LECTEUR_LORDALIN) and Reboot replies
                                            ' are held back and raised only after the connection
                                            ' is closed.
                                            If (cmd.Fonction = Commande.EnumFonction.LECTEUR_LORDALIN AndAlso cmd.EndCommande) OrElse (cmd.Fonction = Commande.EnumFonction.Reboot) OrElse (cmd.Fonction = Commande.EnumFonction.LECTEUR_LORDALIN) Then
                                                ' Any reader reply, whether or not it has ended, and
                                                ' any Reboot reply land here.
                                                listLecLordalin.Add(cmd)
                                            ElseIf cmd.Fonction <> Commande.EnumFonction.LECTEUR_LORDALIN AndAlso cmd.Materiel IsNot Nothing Then

                                                ' Other replies are raised at once, but only when
                                                ' they carry a Materiel.
                                                OnReceive(New ReceiveEventArgs(cmd, _IpDistante))
                                            End If
                                        End If
                                    End If
                                End If

                            Catch ex As Exception
                                ' Any failure in a receive pass, such as the five-second deadline,
                                ' a socket timeout or a failed cast, is reported as
                                ' ErreurReception and cancels the batch.
                                Utils.WriteConsoleLog("timeOut receive: " & ex.Message)
                                OnError(New ErrorEventArgs(ex.Message, ErrorEventArgs.Erreur.ErreurReception, _IpDistante))
                                _ResetCommand = True
                                retour = False
                            End Try
                        End While
                    Else
                        Utils.WriteConsoleLog("timeOut send")
                        OnError(New ErrorEventArgs("TimeOut d'envoi", ErrorEventArgs.Erreur.TimeOut, _IpDistante))
                        _ResetCommand = True
                        retour = False
                    End If
                End While

                bEndCmd = (_Commandes.Count = nbCmdsTraitees)
                ' On cancel, each Fichier in the batch has its open transfer stream closed,
                ' including those skipped without being sent.
                If _ResetCommand AndAlso TypeOf cmd Is Fichier AndAlso CType(cmd, Fichier).FileTransfert IsNot Nothing Then

                    CType(cmd, Fichier).FileTransfert.Close()
                End If

            Next


        Catch ex As Exception
            ' Connect timeouts and any exception the receive pass does not catch, such as a
            ' throwing Send, end here as ErreurConnexion, and the rest of the batch is dropped.
            Utils.WriteConsoleLog("sendCommandes : " & ex.Message & vbNewLine & ex.StackTrace.ToString)
            OnError(New ErrorEventArgs(ex.Message, ErrorEventArgs.Erreur.ErreurConnexion, _IpDistante))
            retour = False
        Finally
            Try

                ' Each shutdown step has its own Try, so a failing Shutdown or Disconnect still
                ' lets Close run; if the TcpClient was never created, both inner Try blocks only
                ' log.
                Try
                    If tcp.Connected Then
                        tcp.Client.Shutdown(SocketShutdown.Both)
                        tcp.Client.Disconnect(False)
                        Utils.WriteConsoleLog("shutdown OK")

                    End If
                Catch ex As Exception
                    Utils.WriteConsoleLog("shutdown " & ex.Message)
                End Try
                Try
                    tcp.Client.Close()
                    tcp.Close()
                    Utils.WriteConsoleLog("close OK")

                Catch ex As Exception
                    Utils.WriteConsoleLog("close " & ex.Message)
                End Try
            Catch ex As Exception
                Utils.WriteConsoleLog("soc.Disconnect(False)" & ex.Message)
            Finally

                ' Taken before Clear because EndCommand reports the last command of the batch.
                Dim lastcmd As Commande = Nothing
                If _Commandes.Count > 0 Then
                    lastcmd = _Commandes(_Commandes.Count - 1)
                End If
                ' Cleared before the held-back events and EndCommand, so their handlers see an
                ' empty list and can queue the next batch.
                _Commandes.Clear()
                For Each cmdLecteur As Commande In listLecLordalin
                    ' Reader replies reach LecteurLordalin only when LecLordalin is set.
                    ' SendCommandesSortie and SendCommandesFichier always clear it, so after those
                    ' calls reader replies fall back to Receive.
                    If _LecteurLordalin IsNot Nothing AndAlso cmdLecteur.Fonction = Materiel.Commande.EnumFonction.LECTEUR_LORDALIN Then
                        OnLecteurLordalin(New LecteurLordalinEventArgs(cmdLecteur, _IpDistante, _LecteurLordalin))
                    ElseIf cmdLecteur.Materiel IsNot Nothing Then
                        OnReceive(New ReceiveEventArgs(cmdLecteur, _IpDistante))
                    End If
                Next

                ' Raised last on every exit path, with the id supplied by the public sender, -1 by
                ' default.
                OnEndCommand(New EndCommandEventArgs(idCmd, lastcmd, _IpDistante))
            End Try
        End Try
        Return retour
    End Function

    ''' <summary>
    ''' Subclasses can intercept the events through these overridable hooks; OnReceive is not
    ''' overridable.
    ''' </summary>
    Protected Overridable Sub OnEndCommand(e As EndCommandEventArgs)
        RaiseEvent EndCommand(Me, e)
    End Sub

    Protected Overridable Sub OnInfoMessage(e As InfoMessageEventArgs)
        RaiseEvent InfoMessage(Me, e)
    End Sub

    Protected Overridable Sub OnError(e As ErrorEventArgs)
        RaiseEvent [Error](Me, e)
    End Sub

    Protected Sub OnReceive(e As ReceiveEventArgs)
        RaiseEvent Receive(Me, e)
    End Sub

    Protected Overridable Sub OnProgress(e As ProgressEventArgs)
        RaiseEvent Progress(Me, e)
    End Sub

    Protected Overridable Sub OnLecteurLordalin(e As LecteurLordalinEventArgs)
        RaiseEvent LecteurLordalin(Me, e)
    End Sub

End Class
