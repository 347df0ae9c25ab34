' Wraps an Easilys-style REST service for one site: it resolves a site id from an internal code
' and builds a grid drop-down of that site's service types. SetConfig must run first, because it
' stores the base URL, bearer token and site id that every later call reads.
' ListePrestationsByUsage then goes through RestCallGet, which delegates to RestCall. RestCall
' sends the HTTP request, retries once on 401, turns HTTP errors into exceptions, and maps the
' JSON reply through LitJson. Failures in SetConfig are swallowed and reported as False.
Imports LitJson
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography.X509Certificates
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global

Public Class CollectiviteEasilys

    ' Strutures ( Prestations )
    Public Structure Prestations
        ''' <summary>
        ''' Holds one service type only while its values are copied into a DataTable row.
        ''' </summary>
        Dim id As Integer
        Dim extId As String
        Dim label As String
        Dim usage As Usage
    End Structure

    ' Variables
    Private _UrlEasilys As String
    Private _TokenEasilys As String
    ''' <summary>
    ''' Stays empty until SetConfig runs, and ListePrestationsByUsage throws while it is empty.
    ''' After a search that finds no match among returned sites, it holds "-1".
    ''' </summary>
    Private _CodeSite As String = ""
    Private _PrestaUsages As Dictionary(Of Integer, List(Of Integer))
    Private _ListPrestaByUsages As Dictionary(Of Short, List(Of Integer))

    ' Propriétés
    ReadOnly Property CodeSite As String
        Get
            Return _CodeSite
        End Get
    End Property

    ReadOnly Property PrestaUsages As Dictionary(Of Integer, List(Of Integer))
        Get
            Return _PrestaUsages
        End Get
    End Property


    ReadOnly Property ListPrestaByUsages As Dictionary(Of Short, List(Of Integer))
        Get
            Return _ListPrestaByUsages
        End Get
    End Property

    ' Méthodes Générique
    Function ListePrestationsByUsage(usage As Usage) As UltraDropDown

        Dim ValueList As New ValueList()
        Dim uddCombo As New UltraWinGrid.UltraDropDown


        Dim dtCombo As DataTable = New DataTable()
        dtCombo.Columns.Add("id", GetType(Integer))
        dtCombo.Columns.Add("extId", GetType(String))
        dtCombo.Columns.Add("label", GetType(String))

        uddCombo.ValueMember = "id"
        uddCombo.DisplayMember = "label"


        ' A site id of "-1" passes this check, so the request is sent with that id.
        If _CodeSite.Length > 0 Then
            Dim prestations As JsonData = Me.RestCallGet(Of JsonData)("/service-types/site/" & _CodeSite)
            ' LitJson exposes the boolean as text, so the flag is compared as the lowercase string
            ' "true".
            If prestations IsNot Nothing AndAlso prestations.Item("success").ToString.ToLower.Equals("true") Then
                ' An empty first row lets the drop-down show a blank choice above the real service
                ' types.
                dtCombo.Rows.Add(dtCombo.NewRow)

                ' If "data" is missing or not an array, this throws. The exception is not caught
                ' inside this loop and reaches the caller.
                For i = 0 To prestations.Item("data").Count - 1
                    ' Any item whose fields are missing or whose id is not numeric throws inside
                    ' this block. That item is silently skipped and the rest are still listed.
                    Try
                        ' Only active service types with a non-empty extId and an idSiteOwner of
                        ' exactly "1" are kept.
                        If (prestations.Item("data")(i).Item("isActive").ToString.ToLower.Equals("true") AndAlso Not prestations.Item("data")(i).Item("extId").ToString.Equals("") AndAlso prestations.Item("data")(i).Item("idSiteOwner").ToString.Equals("1")) Then
                            Dim presta As Prestations = Nothing
                            ' The id arrives as JSON and is converted through its text form, so
                            ' "42" becomes 42. Text that is not a number throws, and the item is
                            ' skipped.
                            presta.id = CType(prestations.Item("data")(i).Item("id").ToString, Integer)
                            presta.extId = CType(prestations.Item("data")(i).Item("extId").ToString, String)
                            presta.label = CType(prestations.Item("data")(i).Item("label").ToString, String)

                            Dim mydatarow As DataRow
                            mydatarow = dtCombo.NewRow()
                            mydatarow.Item("id") = presta.id
                            mydatarow.Item("extId") = presta.extId
                            mydatarow.Item("label") = presta.label
                            dtCombo.Rows.Add(mydatarow)
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        Else
            Throw New Exception("Code site non initialisé")
        End If

        ' Columns are bound by name, so the id and extId hiding below depends on the column names
        ' declared above.
        uddCombo.DataSource = dtCombo
        uddCombo.DisplayLayout.Bands(0).ColHeadersVisible = False
        uddCombo.DisplayLayout.Bands(0).Columns("id").Hidden = True
        uddCombo.DisplayLayout.Bands(0).Columns("extId").Hidden = True

        Return uddCombo
    End Function

    ' Configuration
    Function SetConfig(url As String, token As String, codeIdentification As String) As Boolean
        Try
            ' One trailing slash is removed because every resource path starts with "/". A base
            ' ending in "api/" becomes "api", giving "api/Sites?limit=500".
            _UrlEasilys = CType(IIf(url.EndsWith("/"), url.Substring(0, url.Length - 1), url), String)
            _TokenEasilys = token

            ' Only the first 500 sites are requested, so a matching site beyond that page is not
            ' found.
            Dim sites As JsonData = Me.RestCallGet(Of JsonData)("/Sites?limit=500")
            If sites IsNot Nothing AndAlso sites.Item("success").ToString.ToLower.Equals("true") Then
                For i = 0 To sites.Item("data").Count - 1
                    ' Codes are compared case-insensitively. The first match stores that site's id
                    ' and ends the search with True.
                    If sites.Item("data")(i).Item("codeInternal").ToString.ToLower.Equals(codeIdentification.ToLower) Then
                        _CodeSite = CType(sites.Item("data")(i).Item("id").ToString, String)
                        Return True
                    Else
                        ' Each non-matching site overwrites the id with "-1". With no sites
                        ' returned, the previous value is kept.
                        _CodeSite = "-1"
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        Return False
    End Function

    ' Acceptation des certificats autosignés
    Private Function ValidateRemoteCertificate(sender As Object, certification As X509Certificate, chain As X509Chain,
                                             sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' Cette fonction permet d'autoriser les certificats auto-signés.
        ' IMPORTANT (Security) : Cela permet à n'importe qui de jouer les hommes du milieu et d'intercepter les intéractions.

        If certification.Subject.ToUpper.Contains("YourServerName") Then
            Return True
        Else
            Return False
        End If

    End Function

    ' Validation des certificats
    Private Function AcceptAllCertifications(sender As Object, certification As X509Certificate, chain As X509Chain,
                                             sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean

        ' Returns True only when the platform reported no certificate errors, so the default
        ' validation result is kept.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None

    End Function

    ' ############################# REST API ##############################################

    Private Function RestCall(Of T)(resourceUrl As String, method As String, contentType As String, Optional postData As String = Nothing, Optional proxy As WebProxy = Nothing) As T
        Try
            ' A null path returns Nothing for T without any network call.
            If (resourceUrl Is Nothing) Then
                Return Nothing
            End If

            If proxy IsNot Nothing Then
                ' This sets the process-wide default proxy, which affects later requests from
                ' other code too.
                WebRequest.DefaultWebProxy = proxy
            End If

            ' These ServicePointManager settings are global to the process and are reapplied on
            ' every call.
            ServicePointManager.ServerCertificateValidationCallback = AddressOf AcceptAllCertifications
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            '               Disable old SSL v3 and disable old TLS v1 (version 1.0)
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12      ' best way is only with TLS Version 1.2 possible : SecurityProtocolType.Tls12 DIRECTLY

            Dim request As HttpWebRequest = WebRequest.Create(_UrlEasilys & resourceUrl)
            request.Method = method
            request.Accept = contentType & "; charset=utf-8"
            request.ContentType = contentType
            request.Headers.Add(HttpRequestHeader.Authorization, "Bearer " & _TokenEasilys)
            request.ServicePoint.Expect100Continue = False

            Dim response As HttpWebResponse
            Try
                If (method = "POST") OrElse (method = "PUT") Then
                    ' The body is sent as UTF-8 and ContentLength counts bytes, not characters, so
                    ' "é" adds two. ContentType is forced to JSON for POST and PUT.
                    Dim data As Byte() = Encoding.UTF8.GetBytes(postData)
                    request.ContentType = "application/json"
                    request.ContentLength = data.Length
                    Dim dataStream As Stream = request.GetRequestStream()
                    dataStream.Write(data, 0, data.Length)
                    dataStream.Close()
                End If

                response = request.GetResponse()

            Catch webExc As WebException
                Dim errResponse As HttpWebResponse = webExc.Response
                Dim status As HttpStatusCode

                If errResponse IsNot Nothing Then
                    status = errResponse.StatusCode
                End If

                ' With no HTTP response, status keeps its default of 0, which equals Nothing. A
                ' network failure therefore reports as a missing resource.
                If status = Nothing OrElse status = HttpStatusCode.NotFound Then
                    Throw New Exception("Ressource introuvable (" & _UrlEasilys & resourceUrl & ")")
                ElseIf status = HttpStatusCode.Unauthorized Then
                    ' A new request with the same URL, method, headers and token is sent once. If
                    ' it fails again, the WebException goes to the outer handler.
                    request = WebRequest.Create(_UrlEasilys & resourceUrl)
                    request.Method = method
                    request.Accept = contentType & "; charset=utf-8"
                    request.ContentType = contentType
                    request.Headers.Add(HttpRequestHeader.Authorization, "Bearer " & _TokenEasilys)
                    request.ServicePoint.Expect100Continue = False

                    response = request.GetResponse()
                ElseIf status = HttpStatusCode.Forbidden Then
                    Throw New Exception("Code établissement inconnu dans Easilys.")
                Else
                    Throw webExc
                End If
            End Try

            ' The whole body is read into one string before conversion, so response size is
            ' bounded only by memory.
            Dim myResponseStream As Stream = response.GetResponseStream
            Dim myStreamReader As New StreamReader(myResponseStream)
            Dim retJSON As String = myStreamReader.ReadToEnd()
            ' Close everything we opened...
            myStreamReader.Close()
            myResponseStream.Close()
            response.Close()

            ' For JSON, T = String returns the raw text and any other T is mapped by LitJson.
            ' Other content types go through Convert.ChangeType.
            If contentType = "application/json" Then
                If GetType(T).Equals(GetType(String)) Then
                    Return Convert.ChangeType(retJSON, GetType(T))
                Else
                    Return JsonMapper.ToObject(Of T)(retJSON)
                End If
            Else
                Return Convert.ChangeType(retJSON, GetType(T))
            End If

        Catch webExc As WebException
            Dim errResponse As HttpWebResponse = webExc.Response
            Dim errMessage As String

            errMessage = "Erreur lors de l'appel au Web Service " & _UrlEasilys & resourceUrl
            If errResponse IsNot Nothing Then
                Dim status As HttpStatusCode = errResponse.StatusCode

                Try
                    Dim myStreamReader As New StreamReader(webExc.Response.GetResponseStream())
                    Using myStreamReader
                        ' When the server sent an error body, that body replaces the generic
                        ' message.
                        errMessage = myStreamReader.ReadToEnd()
                    End Using
                Catch exc As Exception
                    Throw exc
                End Try
            End If
            Throw New Exception(errMessage)
        End Try
    End Function

    ''' <summary>
    ''' Every call in this class goes through here as a JSON GET, so responses are parsed into T by
    ''' LitJson.
    ''' </summary>
    Private Function RestCallGet(Of T)(resourceUrl As String) As T
        Return RestCall(Of T)(resourceUrl, "GET", "application/json")
    End Function

End Class
