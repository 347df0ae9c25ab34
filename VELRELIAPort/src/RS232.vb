Imports System.IO.Ports
Imports System.Text

''' <summary>
''' Liaison série d'un port COM (bus PIC, imprimante ticket, afficheur client, lecteur direct).
''' Deux manières de s'en servir, selon l'appelant :
''' - en mode synchrone (driver PIC) : Port, Open, Write, Read(n) puis InputStream / InputStreamString ;
''' - en tampon (lecteurs directs) : NumPort, OuvrirPort, Envoyer, BufferIN puis ViderBuffer.
''' Les caractères passent octet pour octet (Latin-1), comme les Chr() des trames.
''' Un port absent ou occupé fait échouer Open (exception) et OuvrirPort (False).
''' </summary>
Public Class RS232

    Private _Com As New SerialPort
    Private _Port As Integer = 0
    Private _Encodage As Encoding = Encoding.GetEncoding(28591)
    Private _Timeout As Integer = 100
    Private _InputStream() As Byte = New Byte() {}
    Private _BufferIN As New List(Of Byte)
    Private _TailleBuffer As Integer = 4096
    Private _DelaiEntre2PaquetsEnEvoi As Integer = 0

    Public Sub New()
        _Com.BaudRate = 9600
        _Com.DataBits = 8
        _Com.Parity = Parity.None
        _Com.StopBits = StopBits.One
        _Com.Encoding = _Encodage
    End Sub

    ''' <summary>
    ''' TailleBuffer : nombre d'octets lus au plus à chaque relevé du port ;
    ''' DelaiEntre2Paquets : pause (ms) que l'appelant observe entre deux envois.
    ''' </summary>
    Public Sub New(ByVal TailleBuffer As Integer, ByVal DelaiEntre2Paquets As Integer)
        Me.New()
        _TailleBuffer = TailleBuffer
        _DelaiEntre2PaquetsEnEvoi = DelaiEntre2Paquets
    End Sub

#Region " Port "

    ''' <summary>
    ''' Numéro du port : 3 donne "COM3". 0 tant qu'aucun port n'est choisi.
    ''' </summary>
    Public Property Port() As Integer
        Get
            Return _Port
        End Get
        Set(ByVal Value As Integer)
            _Port = Value
            _Com.PortName = "COM" & Value
        End Set
    End Property

    ''' <summary>
    ''' Nom du port, par exemple "COM3".
    ''' </summary>
    Public Property NumPort() As String
        Get
            Return _Com.PortName
        End Get
        Set(ByVal Value As String)
            _Com.PortName = Value
            If Not (Value.StartsWith("COM", StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(Value.Substring(3), _Port)) Then _Port = 0
        End Set
    End Property

    ''' <summary>
    ''' Attente (ms) d'une réponse dans Read.
    ''' </summary>
    Public Property Timeout() As Integer
        Get
            Return _Timeout
        End Get
        Set(ByVal Value As Integer)
            _Timeout = Value
        End Set
    End Property

    Public ReadOnly Property DelaiEntre2PaquetsEnEvoi() As Integer
        Get
            Return _DelaiEntre2PaquetsEnEvoi
        End Get
    End Property

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return _Com.IsOpen
        End Get
    End Property

    Public ReadOnly Property EtatPort() As Boolean
        Get
            Return _Com.IsOpen
        End Get
    End Property

    Public Sub Open()
        _Com.ReadTimeout = _Timeout
        _Com.Open()
        _BufferIN.Clear()
    End Sub

    Public Sub Close()
        If _Com.IsOpen Then _Com.Close()
    End Sub

    Public Function OuvrirPort() As Boolean
        Try
            Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub FermerPort()
        Close()
    End Sub

#End Region

#Region " Mode synchrone "

    Public Sub Write(ByVal Data As String)
        Write(_Encodage.GetBytes(Data))
    End Sub

    Public Overridable Sub Write(ByVal Data() As Byte)
        _Com.Write(Data, 0, Data.Length)
    End Sub

    ''' <summary>
    ''' Lit au plus NbOctets, en attendant le premier au plus Timeout ms. Rend le nombre d'octets lus
    ''' (dans InputStream), ou -1 si rien n'est arrivé.
    ''' </summary>
    Public Overridable Function Read(ByVal NbOctets As Integer) As Integer
        Dim Data(NbOctets - 1) As Byte
        Dim n As Integer
        _InputStream = New Byte() {}
        _Com.ReadTimeout = _Timeout
        Try
            n = _Com.Read(Data, 0, NbOctets)
        Catch ex As TimeoutException
            Return -1
        End Try
        If n <= 0 Then Return -1
        ReDim Preserve Data(n - 1)
        _InputStream = Data
        Return n
    End Function

    ''' <summary>
    ''' Octets du dernier Read.
    ''' </summary>
    Public Overridable ReadOnly Property InputStream() As Byte()
        Get
            Return _InputStream
        End Get
    End Property

    Public ReadOnly Property InputStreamString() As String
        Get
            Return _Encodage.GetString(InputStream)
        End Get
    End Property

    Public Sub ClearInputBuffer()
        If _Com.IsOpen Then _Com.DiscardInBuffer()
        _InputStream = New Byte() {}
    End Sub

#End Region

#Region " Mode tampon "

    Public Sub Envoyer(ByVal Trame As String)
        Write(Trame)
    End Sub

    ''' <summary>
    ''' Envoie les octets de Trame à partir de l'indice Debut.
    ''' </summary>
    Public Sub Envoyer(ByVal Debut As Integer, ByVal Trame() As Byte)
        _Com.Write(Trame, Debut, Trame.Length - Debut)
    End Sub

    ''' <summary>
    ''' Tout ce qui est arrivé sur le port depuis le dernier ViderBuffer.
    ''' </summary>
    Public ReadOnly Property oBufferIN() As Byte()
        Get
            Relever()
            Return _BufferIN.ToArray
        End Get
    End Property

    Public ReadOnly Property BufferIN() As String
        Get
            Return _Encodage.GetString(oBufferIN)
        End Get
    End Property

    Public Sub ViderBuffer()
        Relever()
        _BufferIN.Clear()
    End Sub

    ' Ajoute au tampon les octets en attente sur le port.
    Private Sub Relever()
        If Not _Com.IsOpen Then Exit Sub
        Dim n As Integer = Math.Min(_Com.BytesToRead, _TailleBuffer)
        While n > 0
            Dim Data(n - 1) As Byte
            n = _Com.Read(Data, 0, n)
            For i As Integer = 0 To n - 1
                _BufferIN.Add(Data(i))
            Next
            n = Math.Min(_Com.BytesToRead, _TailleBuffer)
        End While
    End Sub

#End Region

End Class
