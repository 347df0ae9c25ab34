''' <summary>
''' L'écoute d'un programme (Centrale : port 12001) pour les ordres que lui envoient les autres
''' PC par ClientWinSock (Global.Centrale). Chaque connexion porte une trame : le listener
''' répond aussitôt par la même action, puis lève MessageArrive avec le message de la trame, sur
''' son propre thread.
''' </summary>
Public Class Listener

    Public Delegate Sub MessageEventHandler(ByVal sender As Object, ByVal e As MessageEventArgs)
    Public Event MessageArrive As MessageEventHandler

    Private _Port As Integer
    Private _Ecoute As Net.Sockets.TcpListener

    Public Sub New(ByVal Port As Integer)
        _Port = Port
    End Sub

    Public Sub Start()
        If _Ecoute IsNot Nothing Then Exit Sub
        _Ecoute = New Net.Sockets.TcpListener(Net.IPAddress.Any, _Port)
        _Ecoute.Start()
        Dim t As New Threading.Thread(AddressOf BoucleEcoute)
        t.IsBackground = True
        t.Start(_Ecoute)
    End Sub

    Public Sub StopListen()
        If _Ecoute IsNot Nothing Then _Ecoute.Stop()
        _Ecoute = Nothing
    End Sub

    Private Sub BoucleEcoute(ByVal etat As Object)
        Dim ecoute As Net.Sockets.TcpListener = CType(etat, Net.Sockets.TcpListener)
        Do
            Dim client As Net.Sockets.TcpClient
            Try
                client = ecoute.AcceptTcpClient()
            Catch ex As Exception
                ' écoute arrêtée
                Exit Do
            End Try
            Threading.ThreadPool.QueueUserWorkItem(AddressOf TraiterClient, client)
        Loop
    End Sub

    Private Sub TraiterClient(ByVal etat As Object)
        Dim client As Net.Sockets.TcpClient = CType(etat, Net.Sockets.TcpClient)
        Dim action As Protocole.Action = Protocole.Action.None
        Dim message As String = ""
        Try
            Dim flux As Net.Sockets.NetworkStream = client.GetStream()
            Dim donnees As New IO.MemoryStream
            Dim tampon(8191) As Byte
            Dim n As Integer
            Do
                n = flux.Read(tampon, 0, tampon.Length)
                If n <= 0 Then Exit Do
                donnees.Write(tampon, 0, n)
            Loop Until tampon(n - 1) = AscW(Protocole.Constantes.Separateurs.FIN_TRAME)
            Dim trame As String = Protocole.Encode.GetString(donnees.ToArray(), 0, CInt(donnees.Length))
            message = Protocole.Trame.GetMessage(trame, action)
            Dim reponse As Byte() = Protocole.Encode.GetBytes(Protocole.Trame.SetTrame(Protocole.Trame.GetDestinataire(trame), action, ""))
            flux.Write(reponse, 0, reponse.Length)
            client.Client.Shutdown(Net.Sockets.SocketShutdown.Send)
        Catch ex As Exception
            action = Protocole.Action.None
        Finally
            client.Close()
        End Try
        If action <> Protocole.Action.None Then RaiseEvent MessageArrive(Me, New MessageEventArgs(message))
    End Sub

End Class

''' <summary>
''' Le message d'une trame reçue par le Listener.
''' </summary>
Public Class MessageEventArgs
    Inherits EventArgs

    Private _Message As String

    Public Sub New(ByVal Message As String)
        _Message = Message
    End Sub

    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property
End Class
