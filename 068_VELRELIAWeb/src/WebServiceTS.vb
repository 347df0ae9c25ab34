' Wraps each remote operation in a Shared function, so callers need no proxy object. Every method
' switches off the HTTP Expect: 100-continue handshake and creates a fresh
' VELRELIA.Web.TS_WebService.WebServiceTS. It then either calls one operation and returns its
' answer unchanged or, in GetUrl, reads the proxy's Url. Most methods add Secret.MDP_INTERNET
' themselves, but GetInstallVersionTS and GetLastVersion take a password from the caller and
' MajClientVersion sends none. Nothing catches exceptions, so network or service faults reach the
' caller.
Imports VELRELIA.Passe


Public Class WebServiceTS

    Public Shared Function GetInstallVersionTS(ByVal txtMdpMajNet As String, ByVal codeEtab As Integer) As String
        ' ServicePointManager is process-wide: connections set up afterwards send the request body
        ' at once instead of waiting for a 100 Continue reply, which is why every method repeats
        ' this line.
        System.Net.ServicePointManager.Expect100Continue = False
        ' A new proxy per call; nothing is shared or reused between methods.
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' The password comes from the caller here, not from Secret.
        Return WebS.InstallVersionTS(txtMdpMajNet, codeEtab)
    End Function

    Public Shared Function GetNumPatchTS(ByVal codeEtab As Integer, ByVal sVersion As String) As String
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' Credential first, then codeEtab and sVersion; the order must match the proxy's
        ' parameters.
        Return WebS.NumPatchTS(Secret.MDP_INTERNET, codeEtab, sVersion)
    End Function

    Public Shared Function MailMessage(ByVal emailfrom As String, ByVal emailto As String, ByVal sujet As String, ByVal message As String) As String
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' Here the credential is the last argument, after the four mail fields.
        Return WebS.MailMessage(emailfrom, emailto, sujet, message, Secret.MDP_INTERNET)
    End Function

    Public Shared Sub MailMessageAsync(ByVal emailfrom As String, ByVal emailto As String, ByVal sujet As String, ByVal message As String, ByVal userState As Object)
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' Returns before the remote call finishes; userState is handed to the proxy's asynchronous
        ' call unchanged.
        WebS.MailMessageAsync(emailfrom, emailto, sujet, message, Secret.MDP_INTERNET, userState)
    End Sub

    Public Shared Function DeleteClientsVersion(ByVal sCodeEtab As String) As Boolean
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        Return WebS.DeleteClientsVersion(Secret.MDP_INTERNET, sCodeEtab)
    End Function

    Public Shared Function MajClientVersion(ByVal sCodeEtab As String, ByVal sNomPC As String, ByVal sVersion As String, ByVal sTexte As String, ByVal iValeur As Integer) As Boolean
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' No credential is passed; the five values go through in the order given.
        Return WebS.MajClientVersion(sCodeEtab, sNomPC, sVersion, sTexte, iValeur)
    End Function

    Public Shared Function SetListeFileLastWriteTime(ByVal lstFichiers As String) As String
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' The credential follows the file list, unlike most methods where it comes first.
        Return WebS.SetListeFileLastWriteTime(lstFichiers, Secret.MDP_INTERNET)
    End Function

    Public Shared Function DeleteLogMail(ByVal DateHeure As Date, ByVal EmailEmetteur As String, ByVal NomEmetteur As String, ByVal IPEmetteur As String) As Boolean
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' Credential first, then the date and the three text values in parameter order.
        Return WebS.DeleteLogMail(Secret.MDP_INTERNET, DateHeure, EmailEmetteur, NomEmetteur, IPEmetteur)
    End Function

    Public Shared Function SetMailToAnomalie(ByVal sMailToAnomalie As String) As Boolean
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        Return WebS.SetMailToAnomalie(Secret.MDP_INTERNET, sMailToAnomalie)
    End Function

    Public Shared Function GetMailToAnomalie() As String
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        Return WebS.GetMailToAnomalie(Secret.MDP_INTERNET)
    End Function

    Public Shared Function InsertMailsDestinataire(ByVal sMail As String) As Boolean
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        Return WebS.InsertMailsDestinataire(Secret.MDP_INTERNET, sMail)
    End Function


    Public Shared Function DeleteMailsDestinataire(ByVal sMail As String) As Boolean
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        Return WebS.DeleteMailsDestinataire(Secret.MDP_INTERNET, sMail)
    End Function


    Public Shared Function ExecuteRequete(ByVal sSQL As String) As String
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' Sends the query text followed by two credentials, MDP_INTERNET then MDP_INTERNET_2, and
        ' returns the service's String answer.
        Return WebS.ExecuteRequete(sSQL, Secret.MDP_INTERNET, Secret.MDP_INTERNET_2)
    End Function


    Public Shared Function GetClientsVersion(ByVal sCodeClient As String) As String
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        Return WebS.GetClientsVersion(Secret.MDP_INTERNET, sCodeClient)
    End Function


    Public Shared Function GetUrl() As String
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' Returns the endpoint a new proxy starts with, which is the one every other method here
        ' calls.
        Return WebS.Url
    End Function

    Public Shared Function GetLogMail() As String
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        Return WebS.GetLogMail(Secret.MDP_INTERNET)
    End Function

    Public Shared Function GetBlackList() As String

        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS

        Return WebS.GetBlackList(Secret.MDP_INTERNET)
    End Function

    Public Shared Function GetMailsDestinataire() As String
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        Return WebS.GetMailsDestinataire(Secret.MDP_INTERNET)
    End Function

    Public Shared Function GetStructureBase(ByVal sTableName As String) As String


        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        Return WebS.GetStructureBase(Secret.MDP_INTERNET, sTableName)
    End Function

    Public Shared Function GetLastVersion(ByVal pwd As String) As String



        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' The password comes from the caller, as in GetInstallVersionTS.
        Return WebS.GetLastVersion(pwd)
    End Function

    Public Shared Function GetVersionTS(ByVal codeEtab As Integer) As String
        'M.a.j. automatique
        System.Net.ServicePointManager.Expect100Continue = False
        Dim WebS As New VELRELIA.Web.TS_WebService.WebServiceTS
        ' codeEtab goes out as an Integer, while DeleteClientsVersion and MajClientVersion take
        ' sCodeEtab as a String.
        Return WebS.VersionTS(Secret.MDP_INTERNET, codeEtab)

    End Function

End Class
