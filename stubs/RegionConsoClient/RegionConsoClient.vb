' Stand-in for the web-service client of the Alsace region's consumption service, whose
' description (WSDL) is not in the tree. Only the operations that 013 RegionAlsace and
' frmCollectivite call: each one is a SOAP request (document/literal) sent to Url, which comes
' from the establishment's configuration (COL_EtabConfig.EtabConfig_Url); the answer is a Resultat.

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

''' <summary>
''' Réponse du service de la Région : succès, message à afficher et valeur rendue (date, zip en
''' base 64...).
''' </summary>
<XmlType([Namespace]:=RegionAlsace.EspaceDeNoms)>
Public Class Resultat
    Public resultat As Boolean
    Public message As String
    Public value As String
End Class

<WebServiceBinding(Name:="RegionAlsaceBinding", [Namespace]:=RegionAlsace.EspaceDeNoms)>
Public Class RegionAlsace
    Inherits SoapHttpClientProtocol

    Public Const EspaceDeNoms As String = "urn:RegionConso"

    <SoapDocumentMethod(EspaceDeNoms & "#authentification", RequestNamespace:=EspaceDeNoms, ResponseNamespace:=EspaceDeNoms)>
    Public Function authentification(ByVal login As String, ByVal mdp As String) As <XmlElement("return")> Resultat
        Return CType(Invoke("authentification", New Object() {login, mdp})(0), Resultat)
    End Function

    <SoapDocumentMethod(EspaceDeNoms & "#obtenirTarifsRegion", RequestNamespace:=EspaceDeNoms, ResponseNamespace:=EspaceDeNoms)>
    Public Function obtenirTarifsRegion(ByVal login As String, ByVal mdp As String) As <XmlElement("return")> Resultat
        Return CType(Invoke("obtenirTarifsRegion", New Object() {login, mdp})(0), Resultat)
    End Function

    <SoapDocumentMethod(EspaceDeNoms & "#obtenirDateDerniereConso", RequestNamespace:=EspaceDeNoms, ResponseNamespace:=EspaceDeNoms)>
    Public Function obtenirDateDerniereConso(ByVal login As String, ByVal mdp As String) As <XmlElement("return")> Resultat
        Return CType(Invoke("obtenirDateDerniereConso", New Object() {login, mdp})(0), Resultat)
    End Function

    <SoapDocumentMethod(EspaceDeNoms & "#envoyerConsos", RequestNamespace:=EspaceDeNoms, ResponseNamespace:=EspaceDeNoms)>
    Public Function envoyerConsos(ByVal login As String, ByVal mdp As String, ByVal zip As String) As <XmlElement("return")> Resultat
        Return CType(Invoke("envoyerConsos", New Object() {login, mdp, zip})(0), Resultat)
    End Function
End Class
