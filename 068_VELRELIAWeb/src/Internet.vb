''' <summary>
''' Accès Internet des modules : liens ouverts dans le navigateur, téléchargement et envoi de
''' fichiers (http:// ou ftp://), taille et date d'un fichier distant, état de la connexion,
''' heure Internet (SNTP) et adresse IP publique. Les requêtes passent par le proxy configuré
''' (Variables.Proxy pour le http, Variables.ProxyFtp pour le ftp) quand il y en a un.
''' </summary>
Public Class Internet

    ''' <summary>
    ''' Ouvre l'adresse dans le navigateur (ou le client ftp) par défaut du poste.
    ''' </summary>
    Public Shared Sub LinkToURL(ByVal sUrl As String)
        Process.Start(sUrl)
    End Sub

    ''' <summary>
    ''' Télécharge sUrl dans le fichier sFichierLocal. Renvoie False en cas d'erreur.
    ''' </summary>
    Public Shared Function DownloadFile(ByVal sUrl As String, ByVal sFichierLocal As String, Optional ByVal sLogin As String = "", Optional ByVal sPwd As String = "") As Boolean
        Try
            Using oClient As System.Net.WebClient = GetWebClient(sUrl, sLogin, sPwd)
                oClient.DownloadFile(sUrl, sFichierLocal)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Envoie le fichier sFichierLocal à l'adresse sUrl. Renvoie False en cas d'erreur.
    ''' </summary>
    Public Shared Function UploadFile(ByVal sFichierLocal As String, ByVal sUrl As String) As Boolean
        Try
            Using oClient As System.Net.WebClient = GetWebClient(sUrl, "", "")
                oClient.UploadFile(sUrl, sFichierLocal)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Taille en octets du fichier distant (-1 si le serveur ne la donne pas).
    ''' </summary>
    Public Shared Function GetWebFileSize(ByVal sUrl As String) As Long
        Dim oRequete As System.Net.WebRequest = GetWebRequest(sUrl, "", "")
        If TypeOf oRequete Is System.Net.FtpWebRequest Then
            oRequete.Method = System.Net.WebRequestMethods.Ftp.GetFileSize
        Else
            oRequete.Method = "HEAD"
        End If
        Using oReponse As System.Net.WebResponse = oRequete.GetResponse()
            Return oReponse.ContentLength
        End Using
    End Function

    Public Shared Function IsFtpFileExists(ByVal sUrl As String, ByVal sLogin As String, ByVal sPwd As String) As Boolean
        Try
            Dim oRequete As System.Net.WebRequest = GetWebRequest(sUrl, sLogin, sPwd)
            oRequete.Method = System.Net.WebRequestMethods.Ftp.GetFileSize
            oRequete.GetResponse().Close()
            Return True
        Catch ex As System.Net.WebException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Réponse du serveur ftp à la demande de date du fichier (LastModified).
    ''' </summary>
    Public Shared Function GetFtpFileInfos(ByVal sUrl As String, ByVal sLogin As String, ByVal sPwd As String) As System.Net.FtpWebResponse
        Dim oRequete As System.Net.WebRequest = GetWebRequest(sUrl, sLogin, sPwd)
        oRequete.Method = System.Net.WebRequestMethods.Ftp.GetDateTimestamp
        Return DirectCast(oRequete.GetResponse(), System.Net.FtpWebResponse)
    End Function

    ''' <summary>
    ''' Vrai si le poste a une connexion réseau active.
    ''' </summary>
    Public Shared Function IsConnected() As Boolean
        Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
    End Function

    ''' <summary>
    ''' Heure locale corrigée du décalage donné par le serveur de temps (paramètre Web_ServeurNTP).
    ''' </summary>
    Public Shared Function GetInternetTime() As Date
        Dim oSntp As New SNTPClient(My.MySettings.Default.Web_ServeurNTP)
        Return Now.AddMilliseconds(oSntp.GetInternetTime())
    End Function

    ''' <summary>
    ''' Adresse IP publique du poste, telle que la renvoie le service du paramètre Web_UrlIpWeb.
    ''' </summary>
    Public Shared Function GetMonIpWeb() As String
        Dim sUrl As String = My.MySettings.Default.Web_UrlIpWeb
        Using oClient As System.Net.WebClient = GetWebClient(sUrl, "", "")
            Return oClient.DownloadString(sUrl).Trim()
        End Using
    End Function

    Private Shared Function GetProxy(ByVal sUrl As String) As System.Net.WebProxy
        If sUrl.StartsWith("ftp://", StringComparison.OrdinalIgnoreCase) Then
            Return VELRELIA.Global.Variables.ProxyFtp
        End If
        Return VELRELIA.Global.Variables.Proxy
    End Function

    Private Shared Function GetWebClient(ByVal sUrl As String, ByVal sLogin As String, ByVal sPwd As String) As System.Net.WebClient
        Dim oClient As New System.Net.WebClient
        If GetProxy(sUrl) IsNot Nothing Then oClient.Proxy = GetProxy(sUrl)
        If sLogin.Length > 0 Then oClient.Credentials = New System.Net.NetworkCredential(sLogin, sPwd)
        Return oClient
    End Function

    Private Shared Function GetWebRequest(ByVal sUrl As String, ByVal sLogin As String, ByVal sPwd As String) As System.Net.WebRequest
        Dim oRequete As System.Net.WebRequest = System.Net.WebRequest.Create(sUrl)
        If GetProxy(sUrl) IsNot Nothing Then oRequete.Proxy = GetProxy(sUrl)
        If sLogin.Length > 0 Then oRequete.Credentials = New System.Net.NetworkCredential(sLogin, sPwd)
        Return oRequete
    End Function

End Class
