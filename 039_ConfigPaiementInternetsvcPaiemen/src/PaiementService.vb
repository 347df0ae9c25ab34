' Wraps a remote SOAP payment service so the rest of the program can call its operations like
' local methods. Each remote operation has a blocking method that calls Invoke and casts slot 0 of
' the returned array, plus two ...Async overloads that start InvokeAsync and report back through a
' matching ...Completed event. Every async path has the same shape: a completion callback field is
' created on first use and passed to InvokeAsync, its On...OperationCompleted handler unpacks
' InvokeCompletedEventArgs, and the typed event fires only when it has a subscriber. The endpoint
' comes from application settings at construction. The shadowed Url and UseDefaultCredentials
' properties share one flag, so that the current user's default credentials, granted automatically
' to a localhost endpoint, are dropped when the client is pointed at another host.
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization


''' <summary>
''' Derives from SoapHttpClientProtocol, which does the SOAP serialization, the HTTP transport and
''' the bookkeeping for async calls. The binding name ties the methods below to one binding of the
''' service contract. DebuggerStepThrough makes the debugger step over these members instead of into
''' them.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="BasicHttpBinding_IPaiementService", [Namespace]:="http://tempuri.org/")>  _
Public Class PaiementService
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    Private LoginOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ExecuteQueryOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ObtenirNomPcServeurOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ObtenirDatesDernieresMiseAJourOperationCompleted As System.Threading.SendOrPostCallback
    
    Private MettreAJourDonneesOperationCompleted As System.Threading.SendOrPostCallback
    
    Private SupprimerHoteOperationCompleted As System.Threading.SendOrPostCallback
    
    Private DesactiveHoteOperationCompleted As System.Threading.SendOrPostCallback
    
    Private SupprimerCreationCompteOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ObtenirPaiementsOperationCompleted As System.Threading.SendOrPostCallback
    
    Private MettreAJourDatesIntegrationPaiementsOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ObtenirCreationsCompteOperationCompleted As System.Threading.SendOrPostCallback
    
    Private TEST_LISTEOperationCompleted As System.Threading.SendOrPostCallback
    
    Private TEST_CONNEXIONOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Becomes True once a caller sets UseDefaultCredentials through the shadowed property, or when
    ''' the endpoint was not local at construction. While it is False, the Url setter may switch
    ''' default credentials off by itself when the client moves from a localhost endpoint to a
    ''' remote one.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean
    
    '''<remarks/>
    Public Sub New()
        ' The base constructor sets up the protocol state before the URL from settings is applied
        ' below.
        MyBase.New
        ' Assigns through the shadowed Url setter, so the credential rule there is checked against
        ' whatever base URL the new client starts with. A settings value that is not an absolute
        ' URI makes New Uri throw inside IsLocalFileSystemWebService on the next line, and
        ' construction then fails.
        Me.Url = My.MySettings.Default.ConfigPaiementInternet_svcPaiement_PaiementService
        ' An endpoint whose host is localhost on port 1024 or above counts as local and gets the
        ' current user's default credentials. Any other endpoint leaves the base default
        ' untouched.
        If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
            ' Goes through the shadowed setter, which also sets useDefaultCredentialsSetExplicitly
            ' to True; the next line has to come after this one to undo that.
            Me.UseDefaultCredentials = true
            ' Marks the credential choice as automatic, so a later Url change to a non-local host
            ' turns it off again. If this line were placed above the previous one, the flag would
            ' end up True and the credentials would follow the client to a remote server.
            Me.useDefaultCredentialsSetExplicitly = false
        Else
            ' A non-local starting endpoint counts as an explicit choice, so later Url changes
            ' never touch UseDefaultCredentials.
            Me.useDefaultCredentialsSetExplicitly = true
        End If
    End Sub
    
    ''' <summary>
    ''' Shadows the base property rather than overriding it, so the credential rule applies only
    ''' when the client is used through a PaiementService reference. Code holding the object as
    ''' SoapHttpClientProtocol sets the base URL directly and skips the rule.
    ''' </summary>
    Public Shadows Property Url() As String
        Get
            Return MyBase.Url
        End Get
        Set
            ' All three conditions must hold: the old URL is local, default credentials were set
            ' automatically, and the new URL is not local. Example: going from localhost port 8731
            ' to another host on default port 80 clears them, while going to localhost port 9000
            ' keeps them. AndAlso stops at the first False, so the new value is parsed only when
            ' the first two conditions hold.
            If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                        AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                        AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                ' Writes the base property directly so the flag stays False; going through the
                ' shadowed setter would record the change as an explicit choice.
                MyBase.UseDefaultCredentials = false
            End If
            ' The new URL is stored only after the check, because the check reads the old URL from
            ' MyBase.Url.
            MyBase.Url = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadows the base property so every assignment made by a caller is recorded as explicit; as
    ''' with Url, this applies only through a PaiementService reference.
    ''' </summary>
    Public Shadows Property UseDefaultCredentials() As Boolean
        Get
            Return MyBase.UseDefaultCredentials
        End Get
        Set
            ' Stores the value on the base class, which is what the protocol actually uses when
            ' sending requests.
            MyBase.UseDefaultCredentials = value
            ' Once this is True, the Url setter never changes the credential choice again, even
            ' when the client is pointed away from localhost.
            Me.useDefaultCredentialsSetExplicitly = true
        End Set
    End Property
    
    '''<remarks/>
    Public Event LoginCompleted As LoginCompletedEventHandler
    
    '''<remarks/>
    Public Event ExecuteQueryCompleted As ExecuteQueryCompletedEventHandler
    
    '''<remarks/>
    Public Event ObtenirNomPcServeurCompleted As ObtenirNomPcServeurCompletedEventHandler
    
    '''<remarks/>
    Public Event ObtenirDatesDernieresMiseAJourCompleted As ObtenirDatesDernieresMiseAJourCompletedEventHandler
    
    '''<remarks/>
    Public Event MettreAJourDonneesCompleted As MettreAJourDonneesCompletedEventHandler
    
    '''<remarks/>
    Public Event SupprimerHoteCompleted As SupprimerHoteCompletedEventHandler
    
    '''<remarks/>
    Public Event DesactiveHoteCompleted As DesactiveHoteCompletedEventHandler
    
    '''<remarks/>
    Public Event SupprimerCreationCompteCompleted As SupprimerCreationCompteCompletedEventHandler
    
    '''<remarks/>
    Public Event ObtenirPaiementsCompleted As ObtenirPaiementsCompletedEventHandler
    
    '''<remarks/>
    Public Event MettreAJourDatesIntegrationPaiementsCompleted As MettreAJourDatesIntegrationPaiementsCompletedEventHandler
    
    '''<remarks/>
    Public Event ObtenirCreationsCompteCompleted As ObtenirCreationsCompteCompletedEventHandler
    
    '''<remarks/>
    Public Event TEST_LISTECompleted As TEST_LISTECompletedEventHandler
    
    '''<remarks/>
    Public Event TEST_CONNEXIONCompleted As TEST_CONNEXIONCompletedEventHandler
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/Login", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Sub Login(<System.Xml.Serialization.XmlElementAttribute("login", IsNullable:=true)> ByVal login1 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, ByRef LoginResult As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef LoginResultSpecified As Boolean)
        ' Invoke serializes the two strings as a wrapped literal SOAP request, posts it to Url and
        ' blocks until the reply arrives. A SOAP fault or a transport error is thrown rather than
        ' returned. The returned array holds the reply's output values in order.
        Dim results() As Object = Me.Invoke("Login", New Object() {login1, motDePasse})
        ' Slot 0 is the Boolean result. When the reply carried no such element, it holds the
        ' default False.
        LoginResult = CType(results(0),Boolean)
        ' Slot 1 tells whether the reply actually contained the result element, so a False
        ' LoginResult should be read together with this flag. XmlIgnore keeps the flag itself out
        ' of the message.
        LoginResultSpecified = CType(results(1),Boolean)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub LoginAsync(ByVal login1 As String, ByVal motDePasse As String)
        ' Passing Nothing as userState means this call's completion carries no UserState to tell
        ' it apart from other Login calls.
        Me.LoginAsync(login1, motDePasse, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub LoginAsync(ByVal login1 As String, ByVal motDePasse As String, ByVal userState As Object)
        ' Creates the callback only on the first async Login and reuses it afterwards.
        If (Me.LoginOperationCompleted Is Nothing) Then
            Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
        End If
        ' Returns at once. When the reply arrives, the base class posts the completion to
        ' OnLoginOperationCompleted through the synchronization context captured here, so in a UI
        ' application the event runs on the thread that started the call.
        Me.InvokeAsync("Login", New Object() {login1, motDePasse}, Me.LoginOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Runs for every finished Login call, whether it succeeded, failed or was cancelled, and turns
    ''' the untyped arg into the typed event.
    ''' </summary>
    Private Sub OnLoginOperationCompleted(ByVal arg As Object)
        ' LoginCompletedEvent is the hidden delegate field behind the LoginCompleted event. With
        ' no subscribers, the result is dropped, including any error.
        If (Not (Me.LoginCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error and Cancelled are passed through unchanged, so a failed call does not throw
            ' here; handlers have to check them before reading the results.
            RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ExecuteQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ExecuteQuery(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Query As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal mdp As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal mdp2 As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
        ' Sends the query text and the two mdp strings as three nillable elements in this order. A
        ' Nothing argument is sent as a nil element rather than left out.
        Dim results() As Object = Me.Invoke("ExecuteQuery", New Object() {Query, mdp, mdp2})
        ' Slot 0 holds the single string the server returns, or Nothing when the response element
        ' was nil.
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub ExecuteQueryAsync(ByVal Query As String, ByVal mdp As String, ByVal mdp2 As String)
        ' Delegates to the four-argument overload with no userState.
        Me.ExecuteQueryAsync(Query, mdp, mdp2, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ExecuteQueryAsync(ByVal Query As String, ByVal mdp As String, ByVal mdp2 As String, ByVal userState As Object)
        ' Same lazy setup of the callback as in LoginAsync.
        If (Me.ExecuteQueryOperationCompleted Is Nothing) Then
            Me.ExecuteQueryOperationCompleted = AddressOf Me.OnExecuteQueryOperationCompleted
        End If
        ' The argument array must keep the order of ExecuteQuery's parameter list, because Invoke
        ' and InvokeAsync map the array to those parameters by position.
        Me.InvokeAsync("ExecuteQuery", New Object() {Query, mdp, mdp2}, Me.ExecuteQueryOperationCompleted, userState)
    End Sub
    
    Private Sub OnExecuteQueryOperationCompleted(ByVal arg As Object)
        ' Skips building the event arguments when nothing listens; RaiseEvent would do nothing in
        ' that case anyway.
        If (Not (Me.ExecuteQueryCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The whole Results array is handed on, and reading the string out of it is left to
            ' ExecuteQueryCompletedEventArgs.
            RaiseEvent ExecuteQueryCompleted(Me, New ExecuteQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirNomPcServeur", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ObtenirNomPcServeur(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
        ' Uses the same login and motDePasse pair as most operations below; slot 0 is the returned
        ' string, or Nothing for a nil reply.
        Dim results() As Object = Me.Invoke("ObtenirNomPcServeur", New Object() {login, motDePasse})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub ObtenirNomPcServeurAsync(ByVal login As String, ByVal motDePasse As String)
        Me.ObtenirNomPcServeurAsync(login, motDePasse, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ObtenirNomPcServeurAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
        If (Me.ObtenirNomPcServeurOperationCompleted Is Nothing) Then
            Me.ObtenirNomPcServeurOperationCompleted = AddressOf Me.OnObtenirNomPcServeurOperationCompleted
        End If
        ' Same argument order as the blocking ObtenirNomPcServeur, with the callback created on
        ' first use.
        Me.InvokeAsync("ObtenirNomPcServeur", New Object() {login, motDePasse}, Me.ObtenirNomPcServeurOperationCompleted, userState)
    End Sub
    
    Private Sub OnObtenirNomPcServeurOperationCompleted(ByVal arg As Object)
        If (Not (Me.ObtenirNomPcServeurCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Forwards results, error, cancellation and userState unchanged to the typed event.
            RaiseEvent ObtenirNomPcServeurCompleted(Me, New ObtenirNomPcServeurCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirDatesDernieresMiseAJour", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ObtenirDatesDernieresMiseAJour(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintdateTime", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime()
        ' The reply is an array whose items are serialized as KeyValueOfintdateTime elements; each
        ' item becomes one ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime object.
        Dim results() As Object = Me.Invoke("ObtenirDatesDernieresMiseAJour", New Object() {login, motDePasse})
        ' A nil reply gives Nothing rather than an empty array, so callers have to test for both.
        ' Nothing here checks the pairs for duplicate keys.
        Return CType(results(0),ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime())
    End Function
    
    '''<remarks/>
    Public Overloads Sub ObtenirDatesDernieresMiseAJourAsync(ByVal login As String, ByVal motDePasse As String)
        Me.ObtenirDatesDernieresMiseAJourAsync(login, motDePasse, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ObtenirDatesDernieresMiseAJourAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
        If (Me.ObtenirDatesDernieresMiseAJourOperationCompleted Is Nothing) Then
            Me.ObtenirDatesDernieresMiseAJourOperationCompleted = AddressOf Me.OnObtenirDatesDernieresMiseAJourOperationCompleted
        End If
        ' Passes login and motDePasse in the same order as the blocking overload.
        Me.InvokeAsync("ObtenirDatesDernieresMiseAJour", New Object() {login, motDePasse}, Me.ObtenirDatesDernieresMiseAJourOperationCompleted, userState)
    End Sub
    
    Private Sub OnObtenirDatesDernieresMiseAJourOperationCompleted(ByVal arg As Object)
        If (Not (Me.ObtenirDatesDernieresMiseAJourCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The typed event arguments receive the raw Results array; the pair array is read from
            ' it there.
            RaiseEvent ObtenirDatesDernieresMiseAJourCompleted(Me, New ObtenirDatesDernieresMiseAJourCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/MettreAJourDonnees", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function MettreAJourDonnees(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal etablissement As ETABLISSEMENT, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> ByVal listeHotesEtHistoriques() As HOTE_HISTORIQUE) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
        ' Sends one ETABLISSEMENT object and an array of HOTE_HISTORIQUE items in a single
        ' request, and returns the server's RESULTAT object. A nil response yields Nothing.
        Dim results() As Object = Me.Invoke("MettreAJourDonnees", New Object() {login, motDePasse, etablissement, listeHotesEtHistoriques})
        Return CType(results(0),RESULTAT)
    End Function
    
    '''<remarks/>
    Public Overloads Sub MettreAJourDonneesAsync(ByVal login As String, ByVal motDePasse As String, ByVal etablissement As ETABLISSEMENT, ByVal listeHotesEtHistoriques() As HOTE_HISTORIQUE)
        ' Delegates with no userState, like the other short overloads.
        Me.MettreAJourDonneesAsync(login, motDePasse, etablissement, listeHotesEtHistoriques, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub MettreAJourDonneesAsync(ByVal login As String, ByVal motDePasse As String, ByVal etablissement As ETABLISSEMENT, ByVal listeHotesEtHistoriques() As HOTE_HISTORIQUE, ByVal userState As Object)
        If (Me.MettreAJourDonneesOperationCompleted Is Nothing) Then
            Me.MettreAJourDonneesOperationCompleted = AddressOf Me.OnMettreAJourDonneesOperationCompleted
        End If
        ' The four values are packed in parameter order; swapping etablissement and the list would
        ' send them under the wrong elements.
        Me.InvokeAsync("MettreAJourDonnees", New Object() {login, motDePasse, etablissement, listeHotesEtHistoriques}, Me.MettreAJourDonneesOperationCompleted, userState)
    End Sub
    
    Private Sub OnMettreAJourDonneesOperationCompleted(ByVal arg As Object)
        If (Not (Me.MettreAJourDonneesCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Completion for MettreAJourDonnees follows the same route as every other operation.
            RaiseEvent MettreAJourDonneesCompleted(Me, New MettreAJourDonneesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/SupprimerHote", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function SupprimerHote(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal listeHoteIds() As Integer) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
        ' listeHoteIds is sent as an array of Integer items. A Nothing array is sent as nil, while
        ' an empty array is sent as an empty element.
        Dim results() As Object = Me.Invoke("SupprimerHote", New Object() {login, motDePasse, listeHoteIds})
        Return CType(results(0),RESULTAT)
    End Function
    
    '''<remarks/>
    Public Overloads Sub SupprimerHoteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHoteIds() As Integer)
        Me.SupprimerHoteAsync(login, motDePasse, listeHoteIds, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub SupprimerHoteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHoteIds() As Integer, ByVal userState As Object)
        If (Me.SupprimerHoteOperationCompleted Is Nothing) Then
            Me.SupprimerHoteOperationCompleted = AddressOf Me.OnSupprimerHoteOperationCompleted
        End If
        ' Same three-value order as the blocking SupprimerHote.
        Me.InvokeAsync("SupprimerHote", New Object() {login, motDePasse, listeHoteIds}, Me.SupprimerHoteOperationCompleted, userState)
    End Sub
    
    Private Sub OnSupprimerHoteOperationCompleted(ByVal arg As Object)
        If (Not (Me.SupprimerHoteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Raises SupprimerHoteCompleted only when it has subscribers.
            RaiseEvent SupprimerHoteCompleted(Me, New SupprimerHoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/DesactiveHote", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DesactiveHote(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal listeHoteIds() As Integer) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
        ' Takes the same input shape as SupprimerHote, a list of Integer ids, but calls the
        ' DesactiveHote action; on the client side the two differ only in the operation name sent.
        Dim results() As Object = Me.Invoke("DesactiveHote", New Object() {login, motDePasse, listeHoteIds})
        Return CType(results(0),RESULTAT)
    End Function
    
    '''<remarks/>
    Public Overloads Sub DesactiveHoteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHoteIds() As Integer)
        Me.DesactiveHoteAsync(login, motDePasse, listeHoteIds, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DesactiveHoteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHoteIds() As Integer, ByVal userState As Object)
        If (Me.DesactiveHoteOperationCompleted Is Nothing) Then
            Me.DesactiveHoteOperationCompleted = AddressOf Me.OnDesactiveHoteOperationCompleted
        End If
        ' Same argument order as the blocking DesactiveHote.
        Me.InvokeAsync("DesactiveHote", New Object() {login, motDePasse, listeHoteIds}, Me.DesactiveHoteOperationCompleted, userState)
    End Sub
    
    Private Sub OnDesactiveHoteOperationCompleted(ByVal arg As Object)
        If (Not (Me.DesactiveHoteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error and Cancelled reach the handler unchanged, as for the other operations.
            RaiseEvent DesactiveHoteCompleted(Me, New DesactiveHoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/SupprimerCreationCompte", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function SupprimerCreationCompte(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal listeCreationCompteIds() As Integer) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
        ' Same Integer-id list shape as SupprimerHote, sent as listeCreationCompteIds to the
        ' SupprimerCreationCompte action; the reply is again a RESULTAT or Nothing.
        Dim results() As Object = Me.Invoke("SupprimerCreationCompte", New Object() {login, motDePasse, listeCreationCompteIds})
        Return CType(results(0),RESULTAT)
    End Function
    
    '''<remarks/>
    Public Overloads Sub SupprimerCreationCompteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeCreationCompteIds() As Integer)
        Me.SupprimerCreationCompteAsync(login, motDePasse, listeCreationCompteIds, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub SupprimerCreationCompteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeCreationCompteIds() As Integer, ByVal userState As Object)
        If (Me.SupprimerCreationCompteOperationCompleted Is Nothing) Then
            Me.SupprimerCreationCompteOperationCompleted = AddressOf Me.OnSupprimerCreationCompteOperationCompleted
        End If
        ' Packs the three values in the order of the blocking method.
        Me.InvokeAsync("SupprimerCreationCompte", New Object() {login, motDePasse, listeCreationCompteIds}, Me.SupprimerCreationCompteOperationCompleted, userState)
    End Sub
    
    Private Sub OnSupprimerCreationCompteOperationCompleted(ByVal arg As Object)
        If (Not (Me.SupprimerCreationCompteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Forwards completion data for SupprimerCreationCompte to its typed event.
            RaiseEvent SupprimerCreationCompteCompleted(Me, New SupprimerCreationCompteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirPaiements", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ObtenirPaiements(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> PAIEMENT()
        ' Returns the PAIEMENT items the server lists. As with the other array replies, a nil
        ' array becomes Nothing and an empty element becomes an empty array.
        Dim results() As Object = Me.Invoke("ObtenirPaiements", New Object() {login, motDePasse})
        Return CType(results(0),PAIEMENT())
    End Function
    
    '''<remarks/>
    Public Overloads Sub ObtenirPaiementsAsync(ByVal login As String, ByVal motDePasse As String)
        Me.ObtenirPaiementsAsync(login, motDePasse, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ObtenirPaiementsAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
        If (Me.ObtenirPaiementsOperationCompleted Is Nothing) Then
            Me.ObtenirPaiementsOperationCompleted = AddressOf Me.OnObtenirPaiementsOperationCompleted
        End If
        ' Only the two credential strings are sent, as in the blocking call.
        Me.InvokeAsync("ObtenirPaiements", New Object() {login, motDePasse}, Me.ObtenirPaiementsOperationCompleted, userState)
    End Sub
    
    Private Sub OnObtenirPaiementsOperationCompleted(ByVal arg As Object)
        If (Not (Me.ObtenirPaiementsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The PAIEMENT array is read from Results by the typed event arguments.
            RaiseEvent ObtenirPaiementsCompleted(Me, New ObtenirPaiementsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/MettreAJourDatesIntegrationPaiements", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function MettreAJourDatesIntegrationPaiements(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintdateTime", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal listeDatesIntegrationPaiements() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
        ' Takes the same pair type that ObtenirDatesDernieresMiseAJour returns, so a caller can
        ' send back pairs built from that reply. Entries that are Nothing are left out of the
        ' message, because the item element is not nillable.
        Dim results() As Object = Me.Invoke("MettreAJourDatesIntegrationPaiements", New Object() {login, motDePasse, listeDatesIntegrationPaiements})
        Return CType(results(0),RESULTAT)
    End Function
    
    '''<remarks/>
    Public Overloads Sub MettreAJourDatesIntegrationPaiementsAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeDatesIntegrationPaiements() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime)
        Me.MettreAJourDatesIntegrationPaiementsAsync(login, motDePasse, listeDatesIntegrationPaiements, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub MettreAJourDatesIntegrationPaiementsAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeDatesIntegrationPaiements() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime, ByVal userState As Object)
        If (Me.MettreAJourDatesIntegrationPaiementsOperationCompleted Is Nothing) Then
            Me.MettreAJourDatesIntegrationPaiementsOperationCompleted = AddressOf Me.OnMettreAJourDatesIntegrationPaiementsOperationCompleted
        End If
        ' Same three-value order as the blocking MettreAJourDatesIntegrationPaiements.
        Me.InvokeAsync("MettreAJourDatesIntegrationPaiements", New Object() {login, motDePasse, listeDatesIntegrationPaiements}, Me.MettreAJourDatesIntegrationPaiementsOperationCompleted, userState)
    End Sub
    
    Private Sub OnMettreAJourDatesIntegrationPaiementsOperationCompleted(ByVal arg As Object)
        If (Not (Me.MettreAJourDatesIntegrationPaiementsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Raises the typed event with the raw completion data, only when subscribed.
            RaiseEvent MettreAJourDatesIntegrationPaiementsCompleted(Me, New MettreAJourDatesIntegrationPaiementsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirCreationsCompte", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ObtenirCreationsCompte(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> CREATIONCOMPTE()
        ' Returns the CREATIONCOMPTE items as an array; a nil reply gives Nothing.
        Dim results() As Object = Me.Invoke("ObtenirCreationsCompte", New Object() {login, motDePasse})
        Return CType(results(0),CREATIONCOMPTE())
    End Function
    
    '''<remarks/>
    Public Overloads Sub ObtenirCreationsCompteAsync(ByVal login As String, ByVal motDePasse As String)
        Me.ObtenirCreationsCompteAsync(login, motDePasse, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ObtenirCreationsCompteAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
        If (Me.ObtenirCreationsCompteOperationCompleted Is Nothing) Then
            Me.ObtenirCreationsCompteOperationCompleted = AddressOf Me.OnObtenirCreationsCompteOperationCompleted
        End If
        ' Sends the two credential strings in the same order as the blocking call.
        Me.InvokeAsync("ObtenirCreationsCompte", New Object() {login, motDePasse}, Me.ObtenirCreationsCompteOperationCompleted, userState)
    End Sub
    
    Private Sub OnObtenirCreationsCompteOperationCompleted(ByVal arg As Object)
        If (Not (Me.ObtenirCreationsCompteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Forwards completion data for ObtenirCreationsCompte to its typed event.
            RaiseEvent ObtenirCreationsCompteCompleted(Me, New ObtenirCreationsCompteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/TEST_LISTE", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function TEST_LISTE(<System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintArrayOfstringty7Ep6D1", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal lst() As ArrayOfKeyValueOfintArrayOfstringty7Ep6D1KeyValueOfintArrayOfstringty7Ep6D1) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
        ' Apart from TEST_CONNEXION, the only operation that sends no login or motDePasse. It
        ' takes a single array of pair objects and returns a string.
        Dim results() As Object = Me.Invoke("TEST_LISTE", New Object() {lst})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub TEST_LISTEAsync(ByVal lst() As ArrayOfKeyValueOfintArrayOfstringty7Ep6D1KeyValueOfintArrayOfstringty7Ep6D1)
        Me.TEST_LISTEAsync(lst, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub TEST_LISTEAsync(ByVal lst() As ArrayOfKeyValueOfintArrayOfstringty7Ep6D1KeyValueOfintArrayOfstringty7Ep6D1, ByVal userState As Object)
        If (Me.TEST_LISTEOperationCompleted Is Nothing) Then
            Me.TEST_LISTEOperationCompleted = AddressOf Me.OnTEST_LISTEOperationCompleted
        End If
        ' The single array is wrapped in a one-element argument array, since InvokeAsync expects
        ' one slot per parameter.
        Me.InvokeAsync("TEST_LISTE", New Object() {lst}, Me.TEST_LISTEOperationCompleted, userState)
    End Sub
    
    Private Sub OnTEST_LISTEOperationCompleted(ByVal arg As Object)
        If (Not (Me.TEST_LISTECompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Raises TEST_LISTECompleted with the raw completion data.
            RaiseEvent TEST_LISTECompleted(Me, New TEST_LISTECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/TEST_CONNEXION", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function TEST_CONNEXION() As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
        ' New Object(-1) {} has upper bound -1, which means zero elements, matching the empty
        ' parameter list. Invoke still sends a wrapped request element with no children.
        Dim results() As Object = Me.Invoke("TEST_CONNEXION", New Object(-1) {})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub TEST_CONNEXIONAsync()
        ' With no parameters, userState is the only thing that can tell overlapping TEST_CONNEXION
        ' calls apart.
        Me.TEST_CONNEXIONAsync(Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub TEST_CONNEXIONAsync(ByVal userState As Object)
        If (Me.TEST_CONNEXIONOperationCompleted Is Nothing) Then
            Me.TEST_CONNEXIONOperationCompleted = AddressOf Me.OnTEST_CONNEXIONOperationCompleted
        End If
        ' Uses the same zero-length argument array as the blocking call.
        Me.InvokeAsync("TEST_CONNEXION", New Object(-1) {}, Me.TEST_CONNEXIONOperationCompleted, userState)
    End Sub
    
    Private Sub OnTEST_CONNEXIONOperationCompleted(ByVal arg As Object)
        If (Not (Me.TEST_CONNEXIONCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Forwards completion data for TEST_CONNEXION to its typed event.
            RaiseEvent TEST_CONNEXIONCompleted(Me, New TEST_CONNEXIONCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        ' Forwards to the base class, which cancels the pending call started with this userState.
        ' That call's completion still arrives through its On...OperationCompleted handler, with
        ' Cancelled set to True.
        MyBase.CancelAsync(userState)
    End Sub
    
    ''' <summary>
    ''' Decides whether an endpoint counts as local for the credential rule used by the constructor
    ''' and the Url setter.
    ''' </summary>
    Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
        ' Nothing and the String.Empty instance count as not local, which also keeps the parse
        ' below from running on them.
        If ((url Is Nothing)  _
                    OrElse (url Is String.Empty)) Then
            Return false
        End If
        ' A relative or malformed URL makes this constructor throw UriFormatException, which
        ' propagates to the constructor or to the Url setter that asked.
        Dim wsUri As System.Uri = New System.Uri(url)
        If ((wsUri.Port >= 1024)  _
                    AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
            Return true
        End If
        Return false
    End Function
End Class
