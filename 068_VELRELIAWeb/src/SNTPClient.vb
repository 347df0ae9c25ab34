' Queries an SNTP server over UDP and returns how far the local clock is from it, in milliseconds.
' GetInternetTime resolves the host, fills the 48-byte packet through Initialize and SetDate,
' sends it, then polls a flag while a callback replaces the buffer with the reply. The timestamp
' properties decode fixed offsets of that shared buffer through GetMilliSeconds and ComputeDate,
' and LocalClockOffset combines them with the arrival time. The properties only give meaningful
' values after a successful GetInternetTime.
Imports System.Net.Sockets
Imports System.Threading
Imports System.Net

Public Class SNTPClient
    Private SNTPServer As String
    ''' <summary>
    ''' Highest index of the 48-byte packet, used as the clearing bound in Initialize and as the
    ''' minimum reply length in IsResponseValid.
    ''' </summary>
    Private Const SNTPDataLength As Integer = 47
    Private SNTPData() As Byte = New Byte(47) {}
    ''' <summary>
    ''' Byte offsets of 8-byte timestamps, each 4 big-endian bytes of seconds followed by 4 bytes of
    ''' fraction.
    ''' </summary>
    Private Const offOriginateTimestamp As Integer = 24
    Private Const offReceiveTimestamp As Integer = 32
    Private Const offTransmitTimestamp As Integer = 40
    Private DestinationTimestamp As Date

    Public ReadOnly Property LocalClockOffset() As Long
        Get
            ' Computes ((T2-T1)+(T3-T4))/2: with T1 10:00:00.000, T2 10:00:01.100, T3 10:00:01.120
            ' and T4 10:00:00.220 the sum is 1100+900 ms, so 1000 is returned, meaning the server
            ' is one second ahead.
            Dim clockOffset As TimeSpan = (ReceiveDateTime.Subtract(OriginateDateTime)).Add(TransmitDateTime.Subtract(DestinationTimestamp))
            'Renvoi le decalage en milliseconde
            Return CLng(clockOffset.TotalMilliseconds / 2)
        End Get
    End Property

    Public ReadOnly Property Mode() As SNTP_Mode
        Get
            ' The low three bits of byte 0 hold the NTP mode number; the enum values differ from
            ' those wire numbers, so each is mapped explicitly and reserved values become Unknown.
            Select Case SNTPData(0) And 7
                Case 0, 6, 7
                    Return SNTP_Mode.Unknown
                Case 1
                    Return SNTP_Mode.SymmetricActive
                Case 2
                    Return SNTP_Mode.SymmetricPassive
                Case 3
                    Return SNTP_Mode.Client
                Case 4
                    Return SNTP_Mode.Server
                Case 5
                    Return SNTP_Mode.Broadcast
            End Select
        End Get
    End Property

    Public Enum SNTP_Mode
        SymmetricActive = 0
        SymmetricPassive
        Client
        Server
        Broadcast
        Unknown
    End Enum

    Public ReadOnly Property OriginateDateTime() As Date
        Get
            ' No zone offset is added because the server copies the client's transmit field, which
            ' Initialize filled with local time.
            Return ComputeDate(GetMilliSeconds(offOriginateTimestamp))
        End Get
    End Property

    Public ReadOnly Property ReceiveDateTime() As Date
        Get
            ' The server writes UTC, so the current zone offset is added to compare it with the
            ' local originate and arrival times.
            Return ComputeDate(GetMilliSeconds(offReceiveTimestamp)).Add(TimeZone.CurrentTimeZone.GetUtcOffset(Date.Now))
        End Get
    End Property

    Public Property TransmitDateTime() As Date
        Get
            Return ComputeDate(GetMilliSeconds(offTransmitTimestamp)).Add(TimeZone.CurrentTimeZone.GetUtcOffset(Date.Now))
        End Get
        Set(ByVal value As Date)
            ' Setting encodes into the outgoing buffer; reading decodes whatever the buffer holds,
            ' which after a reply is the server's transmit time.
            SetDate(offTransmitTimestamp, value)
        End Set
    End Property

    Public Sub New(ByVal Host As String)
        SNTPServer = Host
    End Sub

    ''' <summary>
    ''' Set by the receive callback on another thread and polled by GetInternetTime; reset before
    ''' each request.
    ''' </summary>
    Dim messageReceived As Boolean = False

    Public Function GetInternetTime() As Long

        Try
            Dim counter As Integer
            Dim remoteEndPoint As IPEndPoint
            Dim udpSocket As UdpClient

            messageReceived = False

            'Spécifie l'IP et le port du serveur
            remoteEndPoint = New IPEndPoint(Dns.GetHostEntry(SNTPServer).AddressList(0), 123)
            'Initialisation du socket

            udpSocket = New UdpClient()
            udpSocket.Connect(remoteEndPoint)

            'Création du tampon de données
            Initialize()

            'Envoi des données 
            udpSocket.Send(SNTPData, SNTPData.Length)

            ' The callback reads index 0 as the endpoint and index 1 as the socket, so this order
            ' must be kept.
            Dim recState As New ArrayList
            recState.Add(remoteEndPoint)
            recState.Add(udpSocket)

            Dim recAsyncResult As IAsyncResult = udpSocket.BeginReceive(New AsyncCallback(AddressOf ReceiveDataAsynchro), recState)

            'Reception asynchrone avec 5 secondes de latence max
            While messageReceived = False And counter < 50
                Threading.Thread.Sleep(100)
                counter += 1
            End While

            'S'il n'y a aucune réponse du serveur (Time Out !)
            If messageReceived = False Then Throw New Exception("TimeOut" & vbNewLine & "Si vous utilisez un pare-feu, vérifiez l'ouverture du port 123 en UDP.")
            ' Validation runs before the arrival time is recorded, so a rejected reply leaves
            ' DestinationTimestamp unchanged.
            If IsResponseValid() = False Then Throw New Exception("Réponse invalide du serveur " & SNTPServer)

            'Enregistre l'heure de réception
            DestinationTimestamp = Date.Now

            Return LocalClockOffset

        Catch ex As SocketException
            ' Only the message text of the socket error is kept.
            Throw New Exception(ex.Message)
        End Try

    End Function

    Private Sub ReceiveDataAsynchro(ByVal ar As IAsyncResult)
        Dim remoteEndPoint As IPEndPoint
        Dim udpSocket As UdpClient

        remoteEndPoint = CType(CType(ar.AsyncState, ArrayList).Item(0), IPEndPoint)
        udpSocket = CType(CType(ar.AsyncState, ArrayList).Item(1), UdpClient)
        ' EndReceive returns a new array that replaces the request buffer, so the properties then
        ' read the reply.
        SNTPData = udpSocket.EndReceive(ar, remoteEndPoint)
        messageReceived = True
    End Sub

    Private Function ComputeDate(ByVal MilliSeconds As Decimal) As Date
        ' The milliseconds are added to the NTP epoch with no zone adjustment.
        Dim span As TimeSpan = TimeSpan.FromMilliseconds(Convert.ToDouble(MilliSeconds))
        Dim time As New Date(1900, 1, 1)
        time = time.Add(span)
        Return time
    End Function

    Private Function GetMilliSeconds(ByVal offset As Integer) As Decimal
        Dim intpart As Decimal = 0
        Dim fractpart As Decimal = 0
        'Il est possible d'installer une client NTP sous Windows !
        'Ne travailler qu'avec des milliseconde conduit à des
        'imprécisions indésirables.
        Dim MilliSeconds As Decimal = 0
        Dim i As Integer

        For i = 0 To 3
            intpart = Int(256 * intpart + SNTPData(offset + i))
        Next i

        For i = 4 To 7
            fractpart = Int(256 * fractpart + SNTPData(offset + i))
        Next i

        ' The fraction is a share of 2^32: seconds 1 with fraction 0x80000000 gives 1000 + 500 =
        ' 1500 ms, truncated to whole milliseconds.
        MilliSeconds = Int(intpart * 1000 + (fractpart * 1000) / &H100000000L)

        Return MilliSeconds
    End Function

    Private Sub Initialize()
        ' Définie la version de protocole a 3 et le mode client.
        SNTPData(0) = &H1B
        ' Le reste des données est inutile pour une requête Client --> Serveur
        Dim i As Integer
        For i = 1 To SNTPDataLength
            SNTPData(i) = 0
        Next i

        ' The local send time goes into the transmit field so the server echoes it back as the
        ' originate timestamp.
        TransmitDateTime = Date.Now
    End Sub

    Private Function IsResponseValid() As Boolean
        ' A reply passes only with at least 47 bytes and mode bits that read as Server.
        If SNTPData.Length < SNTPDataLength Or Mode <> SNTP_Mode.Server Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub SetDate(ByVal offset As Integer, ByVal dateval As Date)
        Dim milliseconds As Double = 0
        Dim intpart As Double = 0
        Dim fractpart As Double = 0

        'Calcul de l'heure
        Dim epoch As New Date(1900, 1, 1, 0, 0, 0)
        Dim span As TimeSpan = dateval.Subtract(epoch)
        milliseconds = Int(span.TotalMilliseconds)

        intpart = Int(milliseconds / 1000D)
        ' Remaining milliseconds become a 32-bit fraction: 1500 ms gives 1 second and 500 * 2^32 /
        ' 1000 = 0x80000000.
        fractpart = Int((milliseconds Mod 1000D) * &H100000000L / 1000D)
        'Calcul Big Endian
        Dim temp As Double = intpart
        Dim i As Integer
        ' Bytes are written from offset+3 down to offset so the field is big-endian, matching the
        ' read order in GetMilliSeconds.
        For i = 3 To 0 Step (-1)
            SNTPData(offset + i) = CByte(Int(temp Mod 256D))
            temp = Int(temp / 256D)
        Next i

        temp = Int(fractpart)
        For i = 7 To 4 Step (-1)
            SNTPData(offset + i) = CByte(Int(temp Mod 256D))
            temp = Int(temp / 256D)
        Next i

    End Sub

End Class
