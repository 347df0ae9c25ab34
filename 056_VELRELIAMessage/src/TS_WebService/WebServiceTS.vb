Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace TS_WebService

    ''' <summary>
    ''' Proxy SOAP du service web TS pour l'envoi du rapport d'erreur (seule méthode appelée ici :
    ''' MailAnomalie). L'adresse vient du paramètre Message_WebServiceTS_WebServiceTS.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"), _
     WebServiceBindingAttribute(Name:="WebServiceTSSoap", [Namespace]:="http://www.services.example/webservice2/WebServiceTS")> _
    Public Class WebServiceTS
        Inherits SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = My.MySettings.Default.Message_WebServiceTS_WebServiceTS
        End Sub

        <SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/MailAnomalie", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function MailAnomalie(ByVal nom As String, ByVal emailfrom As String, ByVal sujet As String, ByVal message As String, ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("MailAnomalie", New Object() {nom, emailfrom, sujet, message, pwd})
            Return CType(results(0), String)
        End Function

    End Class

End Namespace
