' Stand-in for the FTP connection of the library edtFTPnet, which no registry serves. Only the
' members that 068 FTP_Progress calls; the FTP work itself is handed on to FluentFTP.

Public Class FTPConnection

    Private _Client As FtpClient = Nothing
    Private _Transfert As Boolean = False
    Private _Annuler As Boolean = False

    Public Property ServerAddress As String
    Public Property ServerPort As Integer = 21
    Public Property UserName As String
    Public Property Password As String
    ' Délai d'attente des commandes et des transferts, en millisecondes.
    Public Property Timeout As Integer = 0
    Public Property CommandEncoding As System.Text.Encoding = System.Text.Encoding.ASCII

    Public Event BytesTransferred(ByVal sender As Object, ByVal e As BytesTransferredEventArgs)

    Public ReadOnly Property IsConnected As Boolean
        Get
            Return _Client IsNot Nothing AndAlso _Client.IsConnected
        End Get
    End Property

    Public ReadOnly Property IsTransferring As Boolean
        Get
            Return _Transfert
        End Get
    End Property

    Public Sub Connect()
        Close()
        _Client = New FtpClient(ServerAddress, UserName, Password, ServerPort)
        _Client.Encoding = CommandEncoding
        If Timeout > 0 Then
            _Client.Config.ConnectTimeout = Timeout
            _Client.Config.ReadTimeout = Timeout
            _Client.Config.DataConnectionConnectTimeout = Timeout
            _Client.Config.DataConnectionReadTimeout = Timeout
        End If
        _Client.Connect()
    End Sub

    Public Sub Close()
        If _Client IsNot Nothing Then
            Try
                If _Client.IsConnected Then _Client.Disconnect()
            Finally
                _Client.Dispose()
                _Client = Nothing
            End Try
        End If
    End Sub

    ' Arrête le transfert en cours entre deux blocs : le fichier n'est pas transféré en entier.
    Public Sub CancelTransfer()
        _Annuler = True
    End Sub

    Public Function DirectoryExists(ByVal remoteDirectory As String) As Boolean
        Return _Client.DirectoryExists(remoteDirectory)
    End Function

    Public Function Exists(ByVal remoteFile As String) As Boolean
        Return _Client.FileExists(remoteFile)
    End Function

    Public Function DeleteFile(ByVal remoteFile As String) As Boolean
        _Client.DeleteFile(remoteFile)
        Return True
    End Function

    Public Sub CreateDirectory(ByVal directory As String)
        _Client.CreateDirectory(directory)
    End Sub

    Public Sub DeleteDirectory(ByVal directory As String)
        _Client.DeleteDirectory(directory)
    End Sub

    Public Function GetSize(ByVal remoteFile As String) As Long
        Return _Client.GetFileSize(remoteFile)
    End Function

    Public Function GetFileInfos(ByVal directory As String) As FTPFile()
        Return _Client.GetListing(directory).Select(Function(f) New FTPFile(f.Name, f.Type = FtpObjectType.Directory, f.Size, f.Modified)).ToArray()
    End Function

    Public Sub DownloadFile(ByVal localPath As String, ByVal remoteFile As String)
        Using source As Stream = _Client.OpenRead(remoteFile), destination As New FileStream(localPath, FileMode.Create, FileAccess.Write)
            Copier(source, destination)
        End Using
    End Sub

    Public Sub UploadFile(ByVal localPath As String, ByVal remoteFile As String)
        Using source As New FileStream(localPath, FileMode.Open, FileAccess.Read), destination As Stream = _Client.OpenWrite(remoteFile)
            Copier(source, destination)
        End Using
    End Sub

    ' Copie par blocs en signalant le nombre d'octets déjà transférés après chaque bloc.
    Private Sub Copier(ByVal source As Stream, ByVal destination As Stream)
        Dim buffer(32767) As Byte
        Dim lu As Integer
        Dim total As Long = 0
        _Annuler = False
        _Transfert = True
        Try
            Do
                lu = source.Read(buffer, 0, buffer.Length)
                If lu <= 0 Then Exit Do
                destination.Write(buffer, 0, lu)
                total += lu
                RaiseEvent BytesTransferred(Me, New BytesTransferredEventArgs(total))
                If _Annuler Then Throw New OperationCanceledException("Transfert annulé.")
            Loop
        Finally
            _Transfert = False
        End Try
    End Sub

End Class

Public Class FTPFile

    Public Sub New(ByVal name As String, ByVal dir As Boolean, ByVal size As Long, ByVal lastModified As Date)
        Me.Name = name
        Me.Dir = dir
        Me.Size = size
        Me.LastModified = lastModified
    End Sub

    Public ReadOnly Property Name As String
    Public ReadOnly Property Dir As Boolean
    Public ReadOnly Property Size As Long
    Public ReadOnly Property LastModified As Date

End Class

Public Class BytesTransferredEventArgs
    Inherits EventArgs

    Public Sub New(ByVal byteCount As Long)
        Me.ByteCount = byteCount
    End Sub

    Public ReadOnly Property ByteCount As Long

End Class
