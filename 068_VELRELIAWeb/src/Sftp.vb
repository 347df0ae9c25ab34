' Wraps the SharpSsh Sftp client for a connection test, a download and an upload. Each method
' turns an address or remote file URL into a host and path through ObtenirUri, connects with the
' given login, password and port, and closes in a Finally block, ignoring close errors. Results
' come back as a Boolean plus a message in the ByRef sError, built by GetMessageErreur.
Imports Tamir.SharpSsh

Public Class SFTP

    Public Shared Function IsConnexionOk(ByVal sUrl As String, ByRef sError As String, ByVal sFtpLogin As String, ByVal sFtpPwd As String, Optional ByVal iFtpPort As Integer = 22) As Boolean
        Dim bOK As Boolean = False
        Dim oSftp As Tamir.SharpSsh.Sftp = Nothing
        ' Here the URI is parsed outside any Try, so a malformed address raises an exception
        ' instead of filling sError.
        Dim uri As System.Uri = ObtenirUri(sUrl)
        oSftp = New Tamir.SharpSsh.Sftp(uri.Host, sFtpLogin, sFtpPwd)
        Try
            oSftp.Connect(iFtpPort)
            bOK = True
        Catch ex As Exception
            ' sError is only written on failure; on success it keeps whatever the caller passed
            ' in.
            sError = GetMessageErreur(ex)
        Finally
            Try
                oSftp.Close()
            Catch
            End Try
        End Try
        IsConnexionOk = bOK
    End Function

    Public Shared Function TelechargerFichier(ByVal sFichierLocal As String, ByVal sFichierDistant As String, ByRef sError As String, ByVal sFtpLogin As String, ByVal sFtpPwd As String, Optional ByVal iFtpPort As Integer = 22) As Boolean
        Dim bOK As Boolean = False
        Try
            Dim oSftp As Tamir.SharpSsh.Sftp = Nothing
            Dim uri As System.Uri = ObtenirUri(sFichierDistant)
            oSftp = New Tamir.SharpSsh.Sftp(uri.Host, sFtpLogin, sFtpPwd)
            Try
                oSftp.Connect(iFtpPort)
                ' Only the URL's path is used remotely, and any port written in the URL is ignored
                ' in favour of iFtpPort; server/data/a.txt gives host server and path /data/a.txt.
                oSftp.Get(uri.AbsolutePath, sFichierLocal)
                bOK = True
            Catch ex As Exception
                sError = GetMessageErreur(ex)
            Finally
                Try
                    oSftp.Close()
                Catch
                End Try
            End Try
        Catch ex As Exception 'erreur URI
            ' Reached when ObtenirUri or the Sftp constructor fails, before any connection exists.
            sError = GetMessageErreur(ex)
        End Try
        TelechargerFichier = bOK
    End Function

    Public Shared Function EnvoyerFichier(ByVal sFichierLocal As String, ByVal sFichierDistant As String, ByRef sError As String, ByVal sFtpLogin As String, ByVal sFtpPwd As String, Optional ByVal iFtpPort As Integer = 22) As Boolean
        Dim bOK As Boolean = False
        Try
            Dim oSftp As Tamir.SharpSsh.Sftp = Nothing
            Dim uri As System.Uri = ObtenirUri(sFichierDistant)
            oSftp = New Tamir.SharpSsh.Sftp(uri.Host, sFtpLogin, sFtpPwd)
            Try
                oSftp.Connect(iFtpPort)
                ' Put mirrors the Get in TelechargerFichier, copying the local file to the URL's
                ' path.
                oSftp.Put(sFichierLocal, uri.AbsolutePath)
                bOK = True
            Catch ex As Exception
                sError = GetMessageErreur(ex)
            Finally
                Try
                    oSftp.Close()
                Catch
                End Try
            End Try
        Catch ex As Exception 'erreur URI
            sError = GetMessageErreur(ex)
        End Try
        EnvoyerFichier = bOK
    End Function

    Private Shared Function ObtenirUri(ByVal sUrl As String) As System.Uri
        ' A bare host or host/path gets the sftp scheme so Uri can parse it; input with any other
        ' scheme is kept, and only its host and path are used.
        If Not sUrl.Contains("://") Then sUrl = "sftp://" + sUrl
        ObtenirUri = New System.Uri(sUrl)
    End Function

    Private Shared Function GetMessageErreur(ByVal ex As Exception) As String
        ' For SftpException its own message member is read in preference to Exception.Message.
        If TypeOf ex Is jsch.SftpException Then
            GetMessageErreur = DirectCast(ex, jsch.SftpException).message
        Else
            GetMessageErreur = ex.Message
        End If
    End Function

End Class
