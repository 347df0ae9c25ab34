' Calls a REST API under WebSite with a bearer token and turns the replies into typed objects,
' DataSets or raw strings. The token comes from POSTing the serialized logins list to /api/token
' and is cached in the shared token field until a 401 clears it. On the first call, RestCall
' probes whether the direct route, the system proxy or the configured Proxy works, and keeps the
' result in ProxyDefined for later calls. All public helpers go through RestCall(Of T) into
' RestCallWS, which builds the request, sends a body for POST and PUT, and retries once after a
' 401. Set logins, and Proxy if one is needed, before the first call.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Text
Imports VELRELIA.DataClass
Imports System.Data
Imports LitJson

Public Class EspaceNumClientREST

    ''' <summary>
    ''' Records which route the probe chose; Undefined means no probe has run yet.
    ''' </summary>
    Public Enum ProxyUsed
        Undefined = -1
        NoProxy = 0
        SystemProxy = 1
        TurboProxy = 2
    End Enum

    Public Shared Proxy As WebProxy
    Public Shared WebSite As String = "https://api.example"
    ''' <summary>
    ''' The whole list is serialized as the JSON body of the token request.
    ''' </summary>
    Public Shared logins As New List(Of EspaceNumLoginDto)
    ''' <summary>
    ''' Empty means no token is cached, so the next GetTokenWS call fetches one.
    ''' </summary>
    Public Shared token As String = ""

    ''' <summary>
    ''' Set once by the first RestCall and never reset in this class, so later calls reuse the first
    ''' probe's result.
    ''' </summary>
    Private Shared ProxyDefined As ProxyUsed = ProxyUsed.Undefined

    ''' <summary>
    ''' Only a WebException from the direct attempt triggers a fallback. If the system proxy then
    ''' fails for any reason, Proxy is tried when it is set; otherwise the first exception is
    ''' rethrown. A failure through Proxy propagates as is.
    ''' </summary>
    Private Shared Function FindProxy() As ProxyUsed
        Try
            GetTokenWS(Nothing)
            Return ProxyUsed.NoProxy
        Catch ex As WebException
            Try
                GetTokenWS(WebRequest.DefaultWebProxy)
                Return ProxyUsed.SystemProxy
            Catch exx As Exception
                If Proxy IsNot Nothing Then
                    GetTokenWS(Proxy)
                    Return ProxyUsed.TurboProxy
                End If
            End Try
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The Case Else branch covers both TurboProxy and Undefined, so both use the configured Proxy.
    ''' </summary>
    Private Shared Function GetToken() As String
        Select Case ProxyDefined
            Case ProxyUsed.NoProxy
                Return GetTokenWS(Nothing)
            Case ProxyUsed.SystemProxy
                Return GetTokenWS(WebRequest.DefaultWebProxy)
            Case Else
                Return GetTokenWS(Proxy)
        End Select
    End Function

    Private Shared Function GetTokenWS(requestProxy As WebProxy) As String

        ' With a token already cached no request is made, so the probe in FindProxy reports
        ' NoProxy without touching the network.
        If token <> "" Then Return token

        Dim request As HttpWebRequest = WebRequest.Create(WebSite + "/api/token")
        Dim oDs As New DataSet
        request.Method = "POST"
        request.Proxy = requestProxy

        Dim postData = JsonMapper.ToJson(logins)
        Dim bytedata As Byte() = Encoding.UTF8.GetBytes(postData)
        request.ContentType = "application/json"
        request.ContentLength = bytedata.Length
        ' This sends the body at once instead of waiting for a 100-Continue reply.
        request.ServicePoint.Expect100Continue = False

        ' Get the Stream object from the request object.
        Dim requeststream As Stream = request.GetRequestStream()

        requeststream.Write(bytedata, 0, bytedata.Length)
        requeststream.Close()

        Dim response As WebResponse = request.GetResponse()
        requeststream = response.GetResponseStream()
        Dim reader As New StreamReader(requeststream)
        Dim responseFromServer As String = reader.ReadToEnd()
        ' Clean up the streams.
        reader.Close()
        requeststream.Close()
        response.Close()

        ' The reply must be JSON with a token field; the value is cached for every later request.
        token = JsonMapper.ToObject(Of TokenDto)(responseFromServer).token

        Return token
    End Function

    Public Shared Function RestCallDataSet(resourceUrl As String) As DataSet

        ' A non-JSON content type makes RestCallWS hand back the raw response text for ReadXml.
        Dim result = RestCall(Of String)(resourceUrl, "GET", "application/xml")
        Dim oDs As New DataSet
        ' In VB a string compared with Nothing is treated as empty, so both a Nothing result and
        ' an empty body give an empty DataSet.
        If result <> Nothing Then
            Dim sr As StringReader = New StringReader(result)
            oDs.ReadXml(sr)
        End If

        Return oDs
    End Function

    Public Shared Function RestCall(resourceUrl As String) As JsonData
        Return RestCall(Of JsonData)(resourceUrl, "GET")
    End Function

    Public Shared Function RestCallGet(Of T)(resourceUrl As String) As T
        Return RestCall(Of T)(resourceUrl, "GET")
    End Function

    ''' <summary>
    ''' Sends an empty string, so the request goes out with Content-Length 0.
    ''' </summary>
    Public Shared Function RestCallPost(resourceUrl As String) As Resultat
        Return RestCall(Of Resultat)(resourceUrl, "POST", "application/json", "")
    End Function

    Public Shared Function RestCallPost(resourceUrl As String, postData As String) As Resultat
        Return RestCall(Of Resultat)(resourceUrl, "POST", "application/json", postData)
    End Function

    Public Shared Function RestCallPut(resourceUrl As String, postData As String) As Resultat
        Return RestCall(Of Resultat)(resourceUrl, "PUT", "application/json", postData)
    End Function

    Public Shared Function RestCallDelete(resourceUrl As String) As Resultat
        Return RestCall(Of Resultat)(resourceUrl, "DELETE")
    End Function

    Public Shared Function RestCall(Of T)(resourceUrl As String, method As String) As T
        Return RestCall(Of T)(resourceUrl, method, "application/json")
    End Function

    ''' <summary>
    ''' postData must not be Nothing for POST or PUT, because it is UTF-8 encoded; the helpers
    ''' always pass a string.
    ''' </summary>
    Public Shared Function RestCall(Of T)(resourceUrl As String, method As String, contentType As String, Optional postData As String = Nothing) As T

        If ProxyDefined = ProxyUsed.Undefined Then
            ProxyDefined = FindProxy()
        End If

        Select Case ProxyDefined
            Case ProxyUsed.NoProxy
                Return RestCallWS(Of T)(resourceUrl, method, contentType, postData)
            Case ProxyUsed.SystemProxy
                Return RestCallWS(Of T)(resourceUrl, method, contentType, postData, WebRequest.DefaultWebProxy)
            Case Else
                Return RestCallWS(Of T)(resourceUrl, method, contentType, postData, Proxy)
        End Select

    End Function

    Private Shared Function RestCallWS(Of T)(resourceUrl As String, method As String, contentType As String, Optional postData As String = Nothing, Optional requestProxy As WebProxy = Nothing) As T
        Try
            ' Returns the default of T; by this point the proxy probe in RestCall has already run.
            If resourceUrl Is Nothing Then Return Nothing

            Dim request As HttpWebRequest = WebRequest.Create(WebSite + "/api" + resourceUrl)
            request.Method = method
            request.Accept = contentType + "; charset=utf-8"
            request.ContentType = contentType
            ' GetToken may itself make a token request over the chosen proxy.
            request.Headers.Add(HttpRequestHeader.Authorization, "Bearer " + GetToken())
            request.ServicePoint.Expect100Continue = False
            request.Proxy = requestProxy

            Dim response As HttpWebResponse
            Try
                ' Only POST and PUT carry a body, and Content-Type is then forced to JSON whatever
                ' contentType says.
                If method = "POST" OrElse method = "PUT" Then
                    Dim postBytes As Byte() = Encoding.UTF8.GetBytes(postData)
                    request.ContentType = "application/json"
                    request.ContentLength = postBytes.Length
                    Dim postStream As Stream = request.GetRequestStream()
                    postStream.Write(postBytes, 0, postBytes.Length)
                    postStream.Close()
                End If
                response = request.GetResponse()
            Catch exp As WebException
                Dim responseExp As HttpWebResponse = exp.Response
                ' An enum set to Nothing is 0, so a failure with no HTTP response, such as a
                ' timeout, is reported as resource not found.
                Dim codeRetour As HttpStatusCode = Nothing
                If responseExp IsNot Nothing Then
                    codeRetour = responseExp.StatusCode
                End If
                If codeRetour = 0 OrElse codeRetour = HttpStatusCode.NotFound Then
                    Throw New Exception("Ressource introuvable (/LorbeVo/ws/api" + resourceUrl + ")")
                ElseIf codeRetour = HttpStatusCode.Unauthorized Then
                    'token invalide on recommence
                    token = ""
                    ' A new request is built with a fresh token and sent once; no request body is
                    ' written on this path. A second failure raises a WebException that the outer
                    ' handler catches.
                    request = WebRequest.Create(WebSite + "/api" + resourceUrl)
                    request.Method = method
                    request.Accept = contentType + "; charset=utf-8"
                    request.ContentType = contentType
                    request.Headers.Add(HttpRequestHeader.Authorization, "Bearer " + GetToken())
                    request.ServicePoint.Expect100Continue = False
                    request.Proxy = requestProxy
                    response = request.GetResponse()
                Else
                    Throw exp
                End If
            End Try

            Dim requeststream As Stream = response.GetResponseStream()
            Dim reader As New StreamReader(requeststream)
            Dim responseFromServer As String = reader.ReadToEnd()
            ' Clean up the streams.
            reader.Close()
            requeststream.Close()
            response.Close()

            ' A literal null body gives the default of T instead of being parsed.
            If responseFromServer = "null" Then Return Nothing

            If contentType = "application/json" Then
                ' When T is String, the raw JSON text is returned unparsed.
                If GetType(T).Equals(GetType(String)) Then
                    Return DirectCast(CObj(responseFromServer), T)
                End If
                Return JsonMapper.ToObject(Of T)(responseFromServer)
            Else
                Return CType(CObj(responseFromServer), T)
            End If
        Catch exp As WebException
            Dim response As HttpWebResponse = exp.Response
            Dim message As String
            Dim codeRetour As HttpStatusCode
            ' This is the default message, used when no HTTP response came back. When one did, its
            ' body text replaces it; for example, a 500 with an error page gives an Exception
            ' whose message is that page.
            message = "Erreur lors de l'appel au Web Service " + WebSite + "/api/" + resourceUrl
            If response IsNot Nothing Then
                codeRetour = response.StatusCode

                Try
                    Using reader As New StreamReader(exp.Response.GetResponseStream())
                        message = reader.ReadToEnd()
                    End Using
                Catch ex As Exception
                    Throw ex
                End Try
            End If
            Throw New Exception(message)
        End Try

    End Function

End Class
