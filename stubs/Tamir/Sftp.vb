' Stand-in for the SFTP client of the library SharpSsh, which no registry serves. Only the
' members that 068 SFTP calls; the SSH work itself is handed on to SSH.NET.

Public Class Sftp

    Private ReadOnly _Host As String
    Private ReadOnly _User As String
    Private ReadOnly _Password As String
    Private _Client As Renci.SshNet.SftpClient = Nothing

    Public Sub New(ByVal sftpHost As String, ByVal user As String, ByVal password As String)
        _Host = sftpHost
        _User = user
        _Password = password
    End Sub

    Public Sub Connect(ByVal tcpPort As Integer)
        _Client = New Renci.SshNet.SftpClient(_Host, tcpPort, _User, _Password)
        _Client.Connect()
    End Sub

    ' Les erreurs du canal SFTP (fichier absent, droits) remontent comme jsch.SftpException.
    Public Sub [Get](ByVal fromFilePath As String, ByVal toFilePath As String)
        Try
            Using fichier As New System.IO.FileStream(toFilePath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                _Client.DownloadFile(fromFilePath, fichier)
            End Using
        Catch ex As Renci.SshNet.Common.SshException
            Throw New jsch.SftpException(ex.Message)
        End Try
    End Sub

    Public Sub Put(ByVal fromFilePath As String, ByVal toFilePath As String)
        Try
            Using fichier As New System.IO.FileStream(fromFilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                _Client.UploadFile(fichier, toFilePath)
            End Using
        Catch ex As Renci.SshNet.Common.SshException
            Throw New jsch.SftpException(ex.Message)
        End Try
    End Sub

    Public Sub Close()
        If _Client IsNot Nothing Then
            _Client.Dispose()
            _Client = Nothing
        End If
    End Sub

End Class

Namespace jsch

    Public Class SftpException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

End Namespace
