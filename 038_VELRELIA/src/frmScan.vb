' Finds devices on the local network by sending a UDP "Discovery" broadcast from each local IPv4
' address and listening on port 30303 for replies. Each reply is a run of tagged fields, and each
' tag byte picks how many bytes or how much text follows. DecodeDataUDP turns one reply into host
' name, IPv4, MAC and IPv6 text and hands them to InsertRowMirozo. InsertRowMirozo adds a list row
' unless that IPv4 is already listed. The Add button or a double-click copies the selected rows
' into ListInfosMirozo and closes the dialog with OK.
Imports Mirozo.Serveur
Imports Organisation
Imports Database
Imports System.net.sockets
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Net
Imports System.Text

''' <summary>
''' Broadcasts the discovery message on each local IPv4 address and lists each replying device once,
''' keyed by its IPv4 text. The rows the user selects are returned through ListInfosMirozo.
''' </summary>
Public Class frmScan
    Private Class UdpState
        Public e As IPEndPoint
        Public u As UdpClient
        Public s As Socket
    End Class

    ''' <summary>
    ''' One selected device as plain text, built from a list row in cmdAjouter_Click. Values are
    ''' fixed by the constructor and can only be read afterwards.
    ''' </summary>
    Public Class InfosMirozo 'fermé il lit dans chaque boucle et n'enregistre que les dernières valeurs 
        Private _NameMirozo As String
        Private _IpV4Mirozo As String
        Private _IpV6Mirozo As String
        Private _MacAddressMirozo As String

        Public Sub New(Name As String, IpV4 As String, MacAddress As String, IpV6 As String)
            _NameMirozo = Name
            _IpV4Mirozo = IpV4
            _IpV6Mirozo = IpV6
            _MacAddressMirozo = MacAddress
        End Sub
        Public ReadOnly Property NameMirozo() As String
            Get
                Return _NameMirozo
            End Get
        End Property
        Public ReadOnly Property IpV4Mirozo() As String
            Get
                Return _IpV4Mirozo
            End Get
        End Property
        Public ReadOnly Property IpV6Mirozo() As String
            Get
                Return _IpV6Mirozo
            End Get
        End Property
        Public ReadOnly Property MacAddressMirozo() As String
            Get
                Return _MacAddressMirozo
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Used both as the local port each socket binds to and as the broadcast destination port, so
    ''' replies sent back to that port arrive on the same socket.
    ''' </summary>
    Private Const PORT_UDP As Integer = 30303

    Private IpLocal As String
    ''' <summary>
    ''' Stays Nothing until Add runs with at least one row selected. Each Add replaces it with a new
    ''' list, so a caller should read it only after an OK result.
    ''' </summary>
    Private _ListInfosMirozo As List(Of InfosMirozo)
    Public ReadOnly Property ListInfosMirozo() As List(Of InfosMirozo)
        Get
            Return _ListInfosMirozo
        End Get
    End Property

    Public Sub New(ByVal IpLocal As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.IpLocal = IpLocal
    End Sub

    ''' <summary>
    ''' Starts a scan as soon as the form opens. The scan runs on the UI thread, so the form does
    ''' not respond until every interface has timed out.
    ''' </summary>
    Private Sub frmScan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.cmdScan.PerformClick()
    End Sub

    Private Sub cmdScan_Click(sender As Object, e As EventArgs) Handles cmdScan.Click

        Try
            ' Each scan starts from an empty list, so the duplicate check in InsertRowMirozo only
            ' covers replies from the current scan.
            Me.lsvCartesIp.Items.Clear()
            Dim listInfos = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces

            Dim msg As String = "Discovery"

            Dim buffer(512) As Byte
            '**** TEST avec des infos de l'interface qui semble plus juste
            Dim ipms As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName)
            For Each ip As Net.IPAddress In ipms.AddressList
            Next

            ' pour chaque interface réseau du PC on envoie le message Discovery qui ressot répercuté par toutes les interfaces 
            For Each ip As Net.IPAddress In ipms.AddressList

                ' Only IPv4 addresses are used, because broadcast needs IPv4. Each address gets
                ' its own socket, its own send and its own receive loop.
                If ip.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then ' ca sort une carte ipv4 (au pif on ne score que sur une carte ipv4 ca ne semble pas poser de pb)
                    Try
                        Console.WriteLine(ip.ToString & " " & ip.AddressFamily.ToString & " " & ip.IsIPv6LinkLocal & " " & ip.IsIPv6Multicast)
                        '*** avec IPv6 Broadcast est impossible le multicast doit etre utilisé

                        Dim sock As Socket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
                        sock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.Broadcast, 1) '
                        ' Lets the bind to port 30303 succeed even when another socket already
                        ' holds that port on the machine.
                        sock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, 1)
                        ' When nothing arrives for 200 ms, Receive throws, and that is the only
                        ' way out of the receive loop below.
                        sock.ReceiveTimeout = 200
                        Dim ep As IPEndPoint = New IPEndPoint(ip, PORT_UDP) ' notre socket en mode receive va servir d'emetteur 
                        ' Binding to this specific local address makes the broadcast leave through
                        ' that interface, and it makes replies to port 30303 arrive here.
                        sock.Bind(ep)
                        sock.SendTo(Encoding.UTF8.GetBytes(msg), New IPEndPoint(IPAddress.Broadcast, PORT_UDP))

                        ' "On ecoute s'il ne vient RIEN revenu ...
                        Dim bufferRcv As Byte() = New Byte(1024) {}
                        Dim receiveBytes As Int32
                        ' Reads replies until a receive fails. The While test turns the 200 ms
                        ' timeout into True, so the loop only ends through Exit Do.
                        Do
                            Try
                                receiveBytes = sock.Receive(bufferRcv) ''' Bloquant <<< mettre un timeout si ca repond  
                                '"Ok nous avons eu une réponse ...

                                Dim tmp As String = Encoding.UTF8.GetString(bufferRcv)
                                ' The socket can also receive its own broadcast, so any datagram
                                ' starting with "Discovery" is skipped rather than decoded as a
                                ' device.
                                If tmp <> "" AndAlso Not tmp.StartsWith("Discovery") Then

                                    ' Copies exactly the bytes received, so the decoder's length
                                    ' is the length of the datagram and not the length of the
                                    ' 1025-byte buffer.
                                    Dim decoder As Byte() = New Byte(receiveBytes - 1) {}
                                    Array.Copy(bufferRcv, decoder, receiveBytes)
                                    DecodeDataUDP(decoder)
                                End If

                            Catch ex As Exception
                                Exit Do
                            End Try
                        Loop While sock.ReceiveTimeout
                        sock.Close()
                    Catch ex As Exception
                        Console.WriteLine("Interface " & ex.Message)
                    End Try
                End If
            Next
        Catch ex As Exception
            Console.WriteLine("StartScan " & ex.Message)
        End Try
    End Sub
    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub cmdAjouter_Click(sender As Object, e As EventArgs) Handles cmdAjouter.Click
        'on récupère les items selectionnés on ouvre une fenetre pour ajouter l'élement
        'level 1 : on modifie les infos pour avoir les id dans les configs
        'level 2 : on ouvre un visualiseur de config + passr à l'ip sélectionnée

        If Me.lsvCartesIp.SelectedItems.Count = 0 Then
            ' Nothing is selected, so no list is built and the dialog stays open.
            MessageBox.Show("Veuillez sélectionner les cartes Ip à ajouter.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Me._ListInfosMirozo = New List(Of InfosMirozo)
        For Each itm As ListViewItem In Me.lsvCartesIp.SelectedItems
            ' Columns are stored in the order host, IPv4, MAC, IPv6. That order matches the
            ' constructor's argument order.
            Me._ListInfosMirozo.Add(New InfosMirozo(itm.SubItems(0).Text, itm.SubItems(1).Text, itm.SubItems(2).Text, itm.SubItems(3).Text))
        Next
        ' Setting DialogResult closes a modal dialog. The caller then reads ListInfosMirozo.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Walks the reply one field at a time. numTrame points at a tag byte, the matching case reads
    ''' that field and moves past it, and then one CR and one LF are skipped if present. An unknown
    ''' tag or a field cut short by the end of data returns without adding a row, so a partial reply
    ''' is dropped whole. A field that never appears keeps its starting text, such as "MAC-Address -
    ''' ".
    ''' </summary>
    Private Sub DecodeDataUDP(ByVal data As Byte())
        Dim Response As Byte() = data
        Dim tailleTrames As Integer = data.Length
        Dim numTrame As Integer = 0
        '" Decodage de la trame
        Dim macAddress As String = "MAC-Address - "
        Dim hostName As String = "Hostname - "
        Dim ipV4 As String = "IP Addresses"
        Dim buffer As Byte()

        Dim i As Integer = 0
        Dim ipV6 As String = ""
        Dim fi As Byte() = {&HFF, &H2, 0, 0, 0, 0, 0, 0, 0, 0, 0, &H1, &HFF}
        numTrame = 0
        While numTrame < tailleTrames
            Dim champ As Byte = Response(numTrame)

            '                OperationalState  = 1
            ' MAC Address                      = 2
            ' Instance Name                    = 3
            ' Hostname                         = 4
            ' IPv4 Address (Comma-Separated)   = 5
            ' IPv6 Address (Comma-Separated)   = 6
            ' Multicast Address                = 7
            ' Broadcast Address                = 8
            Select Case champ
                ' The MAC field is 6 raw bytes after the tag. The guard needs the tag index plus 6
                ' to be inside the data. For example, with the tag at 0 and a length of 7, bytes 1
                ' to 6 are read.
                Case &H2
                    If numTrame + 6 >= tailleTrames Then
                        Return
                    End If
                    buffer = New Byte(5) {}
                    numTrame += 1
                    i = 0

                    While i < 6
                        buffer(i) = Response(numTrame)
                        numTrame += 1

                        i += 1
                    End While
                    Dim str1 As New StringBuilder(22)
                    For Each b As Byte In buffer
                        If str1.Length > 0 Then
                            str1.Append(":")
                        End If
                        ' Each byte becomes two lowercase hex digits, so 10 becomes "0a" and a
                        ' full address reads like "00:0a:...".
                        str1.Append(b.ToString("x").PadLeft(2, "0"c))
                    Next
                    macAddress = str1.ToString().Trim()
                ' A text field runs from the byte after the tag until the scan stops. The scan
                ' stops at a CR byte or at a byte that is followed by LF. If it reaches the last
                ' byte, the whole reply is dropped.
                Case &H3
                    numTrame += 1
                    i = numTrame

                    While numTrame + 1 < tailleTrames AndAlso Response(numTrame) <> 13 AndAlso Response(numTrame + 1) <> 10
                        numTrame += 1
                    End While
                    If numTrame + 1 >= tailleTrames Then
                        Return
                    End If
                    Dim instanceName As String = Encoding.UTF8.GetString(Response, i, numTrame - i).Trim()

                Case &H4
                    numTrame += 1
                    i = numTrame

                    While numTrame + 1 < tailleTrames AndAlso Response(numTrame) <> 13 AndAlso Response(numTrame + 1) <> 10
                        numTrame += 1
                    End While
                    If numTrame + 1 >= tailleTrames Then
                        Return
                    End If
                    ' Only the bytes before the stop point are decoded, and the CR/LF step after
                    ' the Select then moves past the terminator.
                    hostName = Encoding.UTF8.GetString(Response, i, numTrame - i).Trim()
                Case &H5
                    If numTrame + 4 >= tailleTrames Then
                        Return
                    End If
                    buffer = New Byte(3) {}
                    numTrame += 1
                    i = 0

                    While i < 4
                        buffer(i) = Response(numTrame)
                        i += 1
                        numTrame += 1
                    End While

                    Dim str1 As New StringBuilder(22)
                    For Each b As Byte In buffer
                        If str1.Length > 0 Then
                            str1.Append(".")
                        End If
                        str1.Append((CShort(b And &HFF)).ToString())
                    Next
                    ipV4 = str1.ToString().Trim()
                ' Tags 6 to 9 each take 16 raw bytes after the tag, and the guard needs tag index
                ' plus 16 to be inside the data. Tags 6, 8 and 9 each set ipV6, so the last of
                ' them in the reply wins. Tag 7 only moves past its bytes.
                Case &H6
                    If numTrame + 16 >= tailleTrames Then
                        Return
                    End If
                    buffer = New Byte(15) {}
                    numTrame += 1
                    i = 0

                    While i < 16
                        buffer(i) = Response(numTrame)
                        i += 1
                        numTrame += 1
                    End While

                    ipV6 = Ipv6NumericToTextFormat(buffer)
                Case &H7
                    If numTrame + 16 >= tailleTrames Then
                        Return
                    End If
                    buffer = New Byte(15) {}
                    numTrame += 1
                    i = 0

                    While i < 16
                        buffer(i) = Response(numTrame)
                        i += 1
                        numTrame += 1
                    End While


                Case &H8
                    If numTrame + 16 >= tailleTrames Then
                        Return
                    End If
                    buffer = New Byte(15) {}
                    numTrame += 1
                    i = 0

                    While i < 16
                        buffer(i) = Response(numTrame)
                        i += 1
                        numTrame += 1
                    End While

                    ipV6 = Ipv6NumericToTextFormat(buffer)
                    i = 0

                    ' Copies fi over the first 13 bytes of the buffer just read, and ipV6 is then
                    ' built from the result.
                    While i < fi.Length
                        buffer(i) = fi(i)
                        i += 1
                    End While

                    ipV6 = Ipv6NumericToTextFormat(buffer)

                Case 1
                Case &H9
                    If numTrame + 16 >= tailleTrames Then
                        Return
                    End If
                    buffer = New Byte(15) {}
                    numTrame += 1
                    i = 0

                    While i < 16
                        buffer(i) = Response(numTrame)
                        i += 1
                        numTrame += 1
                    End While

                    ' equivalent to Wireshark
                    If buffer.Length <> 0 Then
                        ipV6 = Ipv6NumericToTextFormat(buffer)
                    End If
                Case Else
                    Return
            End Select

            ' Fields may be followed by CR, LF or both. Each is skipped only if present, so fields
            ' can also follow each other directly.
            If numTrame < tailleTrames AndAlso Response(numTrame) = 13 Then
                numTrame += 1
            End If
            If numTrame < tailleTrames AndAlso Response(numTrame) = 10 Then
                numTrame += 1
            End If
        End While
        ' A reply gives at most one row, and only when every field decoded to the end of the data.
        InsertRowMirozo(hostName, ipV4, ipV6, macAddress)
    End Sub
    ''' <summary>
    ''' Reads 8 big-endian 16-bit groups from the first 16 bytes and writes each in lowercase hex
    ''' without leading zeros or "::" shortening. For example, bytes FE 80 00 00 … 00 01 give
    ''' "fe80:0:0:0:0:0:0:1".
    ''' </summary>
    Private Function Ipv6NumericToTextFormat(ByVal src As Byte()) As String
        Dim dst As New StringBuilder(39)

        For i As Integer = 0 To 7 Step 1
            Dim word As Integer = ((CInt(src(i << 1)) << 8) And &HFF00)
            word = word Or (src((i << 1) + 1) And &HFF)

            dst.Append((word).ToString("x"))

            If i < 7 Then
                dst.Append(":")
            End If
        Next

        Return dst.ToString()
    End Function

    Private Delegate Sub insertGridDelegate(ByVal hostName As String, ByVal ipV4 As String, ByVal ipV6 As String, ByVal macAddress As String)
    ''' <summary>
    ''' When called from a thread other than the UI thread, it re-runs itself on the UI thread
    ''' through Invoke, because the ListView may only be changed there. The row order host, IPv4,
    ''' MAC, IPv6 is the order cmdAjouter_Click reads back.
    ''' </summary>
    Private Sub InsertRowMirozo(ByVal hostName, ByVal ipV4, ByVal ipV6, ByVal macAddress)
        If Me.InvokeRequired Then
            Me.Invoke(New insertGridDelegate(AddressOf InsertRowMirozo), hostName, ipV4, ipV6, macAddress)
            Exit Sub
        End If
        ' Rows are matched on the IPv4 column only, so the first reply from an address is kept and
        ' later replies from it are ignored.
        For Each lvi As ListViewItem In Me.lsvCartesIp.Items
            If lvi.SubItems(1).Text.Equals(ipV4) Then
                Exit Sub
            End If
        Next
        Me.lsvCartesIp.Items.Add(New ListViewItem(New String() {hostName, ipV4, macAddress, ipV6}))
    End Sub

    ''' <summary>
    ''' A double-click on a selected row does the same as pressing Add.
    ''' </summary>
    Private Sub lsvCartesIp_DoubleClick(sender As Object, e As EventArgs) Handles lsvCartesIp.DoubleClick
        If Me.lsvCartesIp.SelectedItems.Count > 0 Then
            Me.cmdAjouter.PerformClick()
        End If
    End Sub
End Class
