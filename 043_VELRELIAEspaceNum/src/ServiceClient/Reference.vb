' Exposes a remote SOAP service as a client class in which every operation has a blocking form and
' an event-based asynchronous form. A blocking call puts its arguments into an object array in
' parameter order, sends it through the inherited Invoke under the operation's method name, and
' casts the first returned element to the declared result type. An asynchronous call creates one
' completion delegate per operation on first use and caches it. It passes that delegate to
' InvokeAsync with the caller's userState, and the delegate raises the matching Completed event
' only when a handler is attached. The constructor reads the endpoint from application settings.
' The shadowed Url and UseDefaultCredentials properties share one flag: default credentials are
' turned on automatically for a localhost endpoint on port 1024 or above, and are turned off again
' when the endpoint moves elsewhere, unless the caller chose them explicitly.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceClient

    ''' <summary>
    ''' The string given to Invoke and InvokeAsync in each operation must equal the name of the .NET
    ''' method that carries the SoapDocumentMethodAttribute, because the base class looks up that
    ''' method's SOAP metadata by name. Renaming a method without also changing its string breaks
    ''' the call at run time, not at compile time. The binding attribute ties every operation of the
    ''' class to the one named binding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BasicHttpBinding_IPaiementService", [Namespace]:="http://tempuri.org/")>  _
    Public Class PaiementService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Holds one cached SendOrPostCallback per asynchronous operation. Each field stays Nothing
        ''' until the first asynchronous call of its operation. That call stores a delegate to the
        ''' matching On...OperationCompleted method, and every later call of the same operation
        ''' reuses it instead of allocating a new one.
        ''' </summary>
        Private GetMinOptimumVersionRequiredOperationCompleted As System.Threading.SendOrPostCallback

        Private LoginOperationCompleted As System.Threading.SendOrPostCallback

        Private ExecuteQueryOperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenirNomPcServeurOperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenirDatesDernieresMiseAJourOperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenirDatesDernieresMiseAJour2OperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenirDatesDernMiseAJourOperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenirDatesDernMiseAJour2OperationCompleted As System.Threading.SendOrPostCallback

        Private MettreAJourDonneesOperationCompleted As System.Threading.SendOrPostCallback

        Private MettreAJourDonneesEtablissementOperationCompleted As System.Threading.SendOrPostCallback

        Private MettreAJourNombreReservationsProchainDejeunerOperationCompleted As System.Threading.SendOrPostCallback

        Private MettreAJourReservationsOperationCompleted As System.Threading.SendOrPostCallback

        Private SaveDBOperationCompleted As System.Threading.SendOrPostCallback

        Private SupprimerHoteOperationCompleted As System.Threading.SendOrPostCallback

        Private DesactiveHoteOperationCompleted As System.Threading.SendOrPostCallback

        Private SupprimerCreationCompteOperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenirPaiementsOperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenirReservationsOperationCompleted As System.Threading.SendOrPostCallback

        Private MettreAJourDatesIntegrationPaiementsOperationCompleted As System.Threading.SendOrPostCallback

        Private MettreAJourDatesIntegrationPaiements2OperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenirCreationsCompteOperationCompleted As System.Threading.SendOrPostCallback

        Private TEST_LISTEOperationCompleted As System.Threading.SendOrPostCallback

        Private TEST_CONNEXIONOperationCompleted As System.Threading.SendOrPostCallback

        Private SupprimerHistoriqueOperationCompleted As System.Threading.SendOrPostCallback

        Private SupprimerHistoriquePassageOperationCompleted As System.Threading.SendOrPostCallback

        Private ModifierHistoriquePassageOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True when the caller has assigned UseDefaultCredentials through the shadowed property,
        ''' or when the constructor found a non-local endpoint. While it is False, the Url setter
        ''' may turn default credentials off by itself. Only the constructor ever sets it to False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Stores the endpoint first and applies the credential rule second, because the locality
        ''' test reads the URL that was just stored.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' This assignment goes through the shadowed Url setter rather than straight to the
            ' base property. The endpoint string comes from the setting
            ' EspaceNumClient_localhost_PaiementService.
            Me.Url = My.MySettings.Default.EspaceNumClient_localhost_PaiementService
            ' Example: an endpoint on host localhost at port 8080 counts as local, so default
            ' credentials are turned on. The same host at port 80, or any other host name at any
            ' port, takes the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowed property also sets
                ' useDefaultCredentialsSetExplicitly to True as a side effect, so the next line
                ' must run after this one.
                Me.UseDefaultCredentials = true
                ' Resets the flag to False so that a later Url change can still undo this
                ' automatic choice. If this line and the one above were swapped, the flag would
                ' end up True and default credentials would stay on after the endpoint moved away
                ' from localhost.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint is marked as explicitly configured, so a later Url change
                ' never alters UseDefaultCredentials by itself, even if the new endpoint is local.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows the base Url so that every change of endpoint through this class passes the
        ''' credential check before the new value is stored.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' MyBase.Url still holds the previous endpoint here. All three conditions must
                ' hold: the old endpoint is local, the credentials were chosen automatically, and
                ' the new endpoint is not local. Moving from local to local, or from remote to
                ' anywhere, leaves the credentials unchanged.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Example: the constructor turned credentials on for localhost at port 8080,
                    ' and the caller then sets a URL on another host, so default credentials are
                    ' cleared here. Writing to MyBase bypasses the shadowed setter, so the
                    ' explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The value is stored only after the check, because the check needs the old value
                ' of MyBase.Url.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base property so that any assignment made by a caller is recorded as an
        ''' explicit choice, which the Url setter then respects.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once this is True, no later Url change in this class touches
                ' UseDefaultCredentials. Only a new instance starts with the automatic behaviour
                ' again.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Each asynchronous operation has one Completed event, raised by its
        ''' On...OperationCompleted callback. A handler must be attached before the call finishes.
        ''' If none is attached, the callback finds no subscriber and the outcome, including any
        ''' error, is discarded without notice.
        ''' </summary>
        Public Event GetMinOptimumVersionRequiredCompleted As GetMinOptimumVersionRequiredCompletedEventHandler

        Public Event LoginCompleted As LoginCompletedEventHandler

        Public Event ExecuteQueryCompleted As ExecuteQueryCompletedEventHandler

        Public Event ObtenirNomPcServeurCompleted As ObtenirNomPcServeurCompletedEventHandler

        Public Event ObtenirDatesDernieresMiseAJourCompleted As ObtenirDatesDernieresMiseAJourCompletedEventHandler

        Public Event ObtenirDatesDernieresMiseAJour2Completed As ObtenirDatesDernieresMiseAJour2CompletedEventHandler

        Public Event ObtenirDatesDernMiseAJourCompleted As ObtenirDatesDernMiseAJourCompletedEventHandler

        Public Event ObtenirDatesDernMiseAJour2Completed As ObtenirDatesDernMiseAJour2CompletedEventHandler

        Public Event MettreAJourDonneesCompleted As MettreAJourDonneesCompletedEventHandler

        Public Event MettreAJourDonneesEtablissementCompleted As MettreAJourDonneesEtablissementCompletedEventHandler

        Public Event MettreAJourNombreReservationsProchainDejeunerCompleted As MettreAJourNombreReservationsProchainDejeunerCompletedEventHandler

        Public Event MettreAJourReservationsCompleted As MettreAJourReservationsCompletedEventHandler

        Public Event SaveDBCompleted As SaveDBCompletedEventHandler

        Public Event SupprimerHoteCompleted As SupprimerHoteCompletedEventHandler

        Public Event DesactiveHoteCompleted As DesactiveHoteCompletedEventHandler

        Public Event SupprimerCreationCompteCompleted As SupprimerCreationCompteCompletedEventHandler

        Public Event ObtenirPaiementsCompleted As ObtenirPaiementsCompletedEventHandler

        Public Event ObtenirReservationsCompleted As ObtenirReservationsCompletedEventHandler

        Public Event MettreAJourDatesIntegrationPaiementsCompleted As MettreAJourDatesIntegrationPaiementsCompletedEventHandler

        Public Event MettreAJourDatesIntegrationPaiements2Completed As MettreAJourDatesIntegrationPaiements2CompletedEventHandler

        Public Event ObtenirCreationsCompteCompleted As ObtenirCreationsCompteCompletedEventHandler

        Public Event TEST_LISTECompleted As TEST_LISTECompletedEventHandler

        Public Event TEST_CONNEXIONCompleted As TEST_CONNEXIONCompletedEventHandler

        Public Event SupprimerHistoriqueCompleted As SupprimerHistoriqueCompletedEventHandler

        Public Event SupprimerHistoriquePassageCompleted As SupprimerHistoriquePassageCompletedEventHandler

        Public Event ModifierHistoriquePassageCompleted As ModifierHistoriquePassageCompletedEventHandler

        ''' <summary>
        ''' Supplies the SOAP action and the wrapped literal style: the request and response bodies
        ''' are each wrapped in an element named after the operation, in the stated namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/GetMinOptimumVersionRequired", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMinOptimumVersionRequired() As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            ' In VB, New Object(-1) {} is an empty array, because the bound gives the last index;
            ' this operation sends no parameters. On a SOAP fault Invoke throws a SoapException,
            ' and on a transport failure a WebException, and nothing here catches either one.
            Dim results() As Object = Me.Invoke("GetMinOptimumVersionRequired", New Object(-1) {})
            ' results(0) is the returned string. It is Nothing when the response carries a nil
            ' element, which the nullable return attribute allows.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' This overload passes Nothing as userState, so the Completed event reports Nothing in its
        ''' UserState and the call cannot be told apart from other calls made without a state.
        ''' </summary>
        Public Overloads Sub GetMinOptimumVersionRequiredAsync()
            Me.GetMinOptimumVersionRequiredAsync(Nothing)
        End Sub

        Public Overloads Sub GetMinOptimumVersionRequiredAsync(ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and kept in the field, so
            ' every later call passes InvokeAsync the same instance.
            If (Me.GetMinOptimumVersionRequiredOperationCompleted Is Nothing) Then
                Me.GetMinOptimumVersionRequiredOperationCompleted = AddressOf Me.OnGetMinOptimumVersionRequiredOperationCompleted
            End If
            ' Returns at once. The response is processed later and delivered to the cached
            ' callback together with userState, the same object that CancelAsync uses to pick out
            ' this call.
            Me.InvokeAsync("GetMinOptimumVersionRequired", New Object(-1) {}, Me.GetMinOptimumVersionRequiredOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Receives the library's InvokeCompletedEventArgs typed as Object, and rewraps its
        ''' Results, Error, Cancelled and UserState into this operation's own event-args type.
        ''' </summary>
        Private Sub OnGetMinOptimumVersionRequiredOperationCompleted(ByVal arg As Object)
            ' GetMinOptimumVersionRequiredCompletedEvent is the hidden delegate field that VB
            ' creates for the event. Testing it first skips the cast and the allocation when
            ' nobody is listening.
            If (Not (Me.GetMinOptimumVersionRequiredCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMinOptimumVersionRequiredCompleted(Me, New GetMinOptimumVersionRequiredCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Login returns its outcome through two ByRef parameters instead of a return value. The
        ''' XmlIgnore-marked Boolean follows the XmlSerializer companion-flag convention and reports
        ''' whether the result element was present in the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/Login", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub Login(<System.Xml.Serialization.XmlElementAttribute("login", IsNullable:=true)> ByVal login1 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, ByRef LoginResult As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef LoginResultSpecified As Boolean)
            ' login1 goes out as an element named login, as its XmlElementAttribute sets. The
            ' two-slot array holds login1 and motDePasse in declaration order, which is the order
            ' Invoke maps onto the parameters.
            Dim results() As Object = Me.Invoke("Login", New Object(1) {login1, motDePasse})
            ' The array returned by Invoke holds the output values in parameter order, so
            ' results(0) is the Boolean result and results(1) is its presence flag.
            LoginResult = CType(results(0),Boolean)
            ' When the response omits the result, this flag comes back False and LoginResult
            ' carries no value from the server, only the Boolean default.
            LoginResultSpecified = CType(results(1),Boolean)
        End Sub

        ''' <summary>
        ''' The asynchronous form of Login. The Results array that reaches the event args holds the
        ''' same two outputs, in the same order as the blocking call reads them.
        ''' </summary>
        Public Overloads Sub LoginAsync(ByVal login1 As String, ByVal motDePasse As String)
            Me.LoginAsync(login1, motDePasse, Nothing)
        End Sub

        Public Overloads Sub LoginAsync(ByVal login1 As String, ByVal motDePasse As String, ByVal userState As Object)
            ' Login keeps its own callback field, so pending Login calls and calls of other
            ' operations never share a completion delegate.
            If (Me.LoginOperationCompleted Is Nothing) Then
                Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
            End If
            Me.InvokeAsync("Login", New Object(1) {login1, motDePasse}, Me.LoginOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' InvokeAsync posts this callback through the asynchronous operation it created, so in an
        ''' application with a synchronization context the handler runs on the thread that started
        ''' the call.
        ''' </summary>
        Private Sub OnLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends three strings and expects a DataSet back. The XmlSerializer rebuilds the DataSet
        ''' from the XML in the response, and a nil element yields Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ExecuteQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteQuery(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Query As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal mdp As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal mdp2 As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> System.Data.DataSet
            ' Query, mdp and mdp2 must stay in this order, because each array position binds to
            ' the declared parameter at the same index; New Object(2) has three slots.
            Dim results() As Object = Me.Invoke("ExecuteQuery", New Object(2) {Query, mdp, mdp2})
            Return CType(results(0),System.Data.DataSet)
        End Function

        Public Overloads Sub ExecuteQueryAsync(ByVal Query As String, ByVal mdp As String, ByVal mdp2 As String)
            Me.ExecuteQueryAsync(Query, mdp, mdp2, Nothing)
        End Sub

        ''' <summary>
        ''' The userState supplied here is the key for CancelAsync and comes back in the event args,
        ''' which lets one handler serve several concurrent queries.
        ''' </summary>
        Public Overloads Sub ExecuteQueryAsync(ByVal Query As String, ByVal mdp As String, ByVal mdp2 As String, ByVal userState As Object)
            If (Me.ExecuteQueryOperationCompleted Is Nothing) Then
                Me.ExecuteQueryOperationCompleted = AddressOf Me.OnExecuteQueryOperationCompleted
            End If
            Me.InvokeAsync("ExecuteQuery", New Object(2) {Query, mdp, mdp2}, Me.ExecuteQueryOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' When the call failed, the exception travels in invokeArgs.Error into the event args
        ''' instead of being thrown, so handlers must inspect it.
        ''' </summary>
        Private Sub OnExecuteQueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteQueryCompleted(Me, New ExecuteQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the credential pair that most operations below also take, and returns a single
        ''' string; the two-argument pattern is the same as for ObtenirPaiements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirNomPcServeur", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenirNomPcServeur(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            ' Two slots, login then motDePasse. A Nothing argument is sent as a nil element,
            ' because each parameter is declared nullable.
            Dim results() As Object = Me.Invoke("ObtenirNomPcServeur", New Object(1) {login, motDePasse})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ObtenirNomPcServeurAsync(ByVal login As String, ByVal motDePasse As String)
            Me.ObtenirNomPcServeurAsync(login, motDePasse, Nothing)
        End Sub

        Public Overloads Sub ObtenirNomPcServeurAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
            If (Me.ObtenirNomPcServeurOperationCompleted Is Nothing) Then
                Me.ObtenirNomPcServeurOperationCompleted = AddressOf Me.OnObtenirNomPcServeurOperationCompleted
            End If
            Me.InvokeAsync("ObtenirNomPcServeur", New Object(1) {login, motDePasse}, Me.ObtenirNomPcServeurOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Fires ObtenirNomPcServeurCompleted only when a subscriber exists, as every callback in
        ''' this class does.
        ''' </summary>
        Private Sub OnObtenirNomPcServeurOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenirNomPcServeurCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenirNomPcServeurCompleted(Me, New ObtenirNomPcServeurCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns an array of the pair type serialised with the item name KeyValueOfintdateTime. A
        ''' nil response gives Nothing rather than an empty array, because the array attribute is
        ''' nullable, so callers must handle both.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirDatesDernieresMiseAJour", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenirDatesDernieresMiseAJour(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintdateTime", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime()
            ' Only the credentials are sent; which dates come back is decided by the service.
            Dim results() As Object = Me.Invoke("ObtenirDatesDernieresMiseAJour", New Object(1) {login, motDePasse})
            ' The cast expects exactly the generated pair-array type. A response of another item
            ' type fails during deserialisation inside Invoke, before this line runs.
            Return CType(results(0),ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime())
        End Function

        Public Overloads Sub ObtenirDatesDernieresMiseAJourAsync(ByVal login As String, ByVal motDePasse As String)
            Me.ObtenirDatesDernieresMiseAJourAsync(login, motDePasse, Nothing)
        End Sub

        Public Overloads Sub ObtenirDatesDernieresMiseAJourAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
            If (Me.ObtenirDatesDernieresMiseAJourOperationCompleted Is Nothing) Then
                Me.ObtenirDatesDernieresMiseAJourOperationCompleted = AddressOf Me.OnObtenirDatesDernieresMiseAJourOperationCompleted
            End If
            Me.InvokeAsync("ObtenirDatesDernieresMiseAJour", New Object(1) {login, motDePasse}, Me.ObtenirDatesDernieresMiseAJourOperationCompleted, userState)
        End Sub

        Private Sub OnObtenirDatesDernieresMiseAJourOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenirDatesDernieresMiseAJourCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenirDatesDernieresMiseAJourCompleted(Me, New ObtenirDatesDernieresMiseAJourCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Has the same result shape as ObtenirDatesDernieresMiseAJour plus Hote_Id.
        ''' Hote_IdSpecified is never written itself, because it is marked XmlIgnore, but it decides
        ''' whether Hote_Id is written at all.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirDatesDernieresMiseAJour2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenirDatesDernieresMiseAJour2(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, ByVal Hote_Id As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal Hote_IdSpecified As Boolean) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintdateTime", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime()
            ' The flag still takes a slot in the four-element array even though it never appears
            ' in the message. Example: Hote_Id 5 with the flag False sends only login and
            ' motDePasse, and 5 is lost.
            Dim results() As Object = Me.Invoke("ObtenirDatesDernieresMiseAJour2", New Object(3) {login, motDePasse, Hote_Id, Hote_IdSpecified})
            Return CType(results(0),ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime())
        End Function

        ''' <summary>
        ''' The caller must pass True for Hote_IdSpecified to actually send the id; there is no
        ''' overload that sets it automatically.
        ''' </summary>
        Public Overloads Sub ObtenirDatesDernieresMiseAJour2Async(ByVal login As String, ByVal motDePasse As String, ByVal Hote_Id As Integer, ByVal Hote_IdSpecified As Boolean)
            Me.ObtenirDatesDernieresMiseAJour2Async(login, motDePasse, Hote_Id, Hote_IdSpecified, Nothing)
        End Sub

        Public Overloads Sub ObtenirDatesDernieresMiseAJour2Async(ByVal login As String, ByVal motDePasse As String, ByVal Hote_Id As Integer, ByVal Hote_IdSpecified As Boolean, ByVal userState As Object)
            If (Me.ObtenirDatesDernieresMiseAJour2OperationCompleted Is Nothing) Then
                Me.ObtenirDatesDernieresMiseAJour2OperationCompleted = AddressOf Me.OnObtenirDatesDernieresMiseAJour2OperationCompleted
            End If
            Me.InvokeAsync("ObtenirDatesDernieresMiseAJour2", New Object(3) {login, motDePasse, Hote_Id, Hote_IdSpecified}, Me.ObtenirDatesDernieresMiseAJour2OperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Rewraps the outcome into ObtenirDatesDernieresMiseAJour2CompletedEventArgs. This
        ''' callback field is separate from the one used without the 2 suffix.
        ''' </summary>
        Private Sub OnObtenirDatesDernieresMiseAJour2OperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenirDatesDernieresMiseAJour2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenirDatesDernieresMiseAJour2Completed(Me, New ObtenirDatesDernieresMiseAJour2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns items of a different pair type, named KeyValueOfintHOTE_DATEMAJEtgblx3I, than
        ''' ObtenirDatesDernieresMiseAJour does. The two results are not interchangeable, even
        ''' though both operations take only the credentials.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirDatesDernMiseAJour", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenirDatesDernMiseAJour(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintHOTE_DATEMAJEtgblx3I", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I()
            ' Two slots, as in the other credential-only reads.
            Dim results() As Object = Me.Invoke("ObtenirDatesDernMiseAJour", New Object(1) {login, motDePasse})
            Return CType(results(0),ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I())
        End Function

        Public Overloads Sub ObtenirDatesDernMiseAJourAsync(ByVal login As String, ByVal motDePasse As String)
            Me.ObtenirDatesDernMiseAJourAsync(login, motDePasse, Nothing)
        End Sub

        Public Overloads Sub ObtenirDatesDernMiseAJourAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
            If (Me.ObtenirDatesDernMiseAJourOperationCompleted Is Nothing) Then
                Me.ObtenirDatesDernMiseAJourOperationCompleted = AddressOf Me.OnObtenirDatesDernMiseAJourOperationCompleted
            End If
            Me.InvokeAsync("ObtenirDatesDernMiseAJour", New Object(1) {login, motDePasse}, Me.ObtenirDatesDernMiseAJourOperationCompleted, userState)
        End Sub

        Private Sub OnObtenirDatesDernMiseAJourOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenirDatesDernMiseAJourCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenirDatesDernMiseAJourCompleted(Me, New ObtenirDatesDernMiseAJourCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same optional Hote_Id pair as ObtenirDatesDernieresMiseAJour2 but returns the
        ''' HOTE_DATEMAJ pair type. Hote_IdSpecified False again removes Hote_Id from the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirDatesDernMiseAJour2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenirDatesDernMiseAJour2(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, ByVal Hote_Id As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal Hote_IdSpecified As Boolean) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintHOTE_DATEMAJEtgblx3I", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I()
            ' Four slots: login, motDePasse, Hote_Id and the flag, in declaration order.
            Dim results() As Object = Me.Invoke("ObtenirDatesDernMiseAJour2", New Object(3) {login, motDePasse, Hote_Id, Hote_IdSpecified})
            Return CType(results(0),ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I())
        End Function

        Public Overloads Sub ObtenirDatesDernMiseAJour2Async(ByVal login As String, ByVal motDePasse As String, ByVal Hote_Id As Integer, ByVal Hote_IdSpecified As Boolean)
            Me.ObtenirDatesDernMiseAJour2Async(login, motDePasse, Hote_Id, Hote_IdSpecified, Nothing)
        End Sub

        ''' <summary>
        ''' Like the other asynchronous overloads, this one passes the flag through unchanged, so
        ''' the same omission rule applies when the call is asynchronous.
        ''' </summary>
        Public Overloads Sub ObtenirDatesDernMiseAJour2Async(ByVal login As String, ByVal motDePasse As String, ByVal Hote_Id As Integer, ByVal Hote_IdSpecified As Boolean, ByVal userState As Object)
            If (Me.ObtenirDatesDernMiseAJour2OperationCompleted Is Nothing) Then
                Me.ObtenirDatesDernMiseAJour2OperationCompleted = AddressOf Me.OnObtenirDatesDernMiseAJour2OperationCompleted
            End If
            Me.InvokeAsync("ObtenirDatesDernMiseAJour2", New Object(3) {login, motDePasse, Hote_Id, Hote_IdSpecified}, Me.ObtenirDatesDernMiseAJour2OperationCompleted, userState)
        End Sub

        Private Sub OnObtenirDatesDernMiseAJour2OperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenirDatesDernMiseAJour2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenirDatesDernMiseAJour2Completed(Me, New ObtenirDatesDernMiseAJour2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends one ETABLISSEMENT and an array of HOTE_HISTORIQUE. The array items are qualified
        ''' by the data-contract namespace given in XmlArrayItemAttribute, and a Nothing array is
        ''' sent as a nil element rather than left out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/MettreAJourDonnees", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MettreAJourDonnees(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal etablissement As ETABLISSEMENT, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> ByVal listeHotesEtHistoriques() As HOTE_HISTORIQUE) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Four slots. The result comes back as a single RESULTAT object, the same result type
            ' the other update and delete operations below return.
            Dim results() As Object = Me.Invoke("MettreAJourDonnees", New Object(3) {login, motDePasse, etablissement, listeHotesEtHistoriques})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub MettreAJourDonneesAsync(ByVal login As String, ByVal motDePasse As String, ByVal etablissement As ETABLISSEMENT, ByVal listeHotesEtHistoriques() As HOTE_HISTORIQUE)
            Me.MettreAJourDonneesAsync(login, motDePasse, etablissement, listeHotesEtHistoriques, Nothing)
        End Sub

        ''' <summary>
        ''' Sends the array reference as given at call time; a list that is later changed while the
        ''' call is pending may affect what gets serialised.
        ''' </summary>
        Public Overloads Sub MettreAJourDonneesAsync(ByVal login As String, ByVal motDePasse As String, ByVal etablissement As ETABLISSEMENT, ByVal listeHotesEtHistoriques() As HOTE_HISTORIQUE, ByVal userState As Object)
            If (Me.MettreAJourDonneesOperationCompleted Is Nothing) Then
                Me.MettreAJourDonneesOperationCompleted = AddressOf Me.OnMettreAJourDonneesOperationCompleted
            End If
            Me.InvokeAsync("MettreAJourDonnees", New Object(3) {login, motDePasse, etablissement, listeHotesEtHistoriques}, Me.MettreAJourDonneesOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises MettreAJourDonneesCompleted with a RESULTAT or an error, following the same Error
        ''' and Cancelled rules as the other callbacks.
        ''' </summary>
        Private Sub OnMettreAJourDonneesOperationCompleted(ByVal arg As Object)
            If (Not (Me.MettreAJourDonneesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MettreAJourDonneesCompleted(Me, New MettreAJourDonneesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same as MettreAJourDonnees without the HOTE_HISTORIQUE list: only the credentials and
        ''' the ETABLISSEMENT are sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/MettreAJourDonneesEtablissement", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MettreAJourDonneesEtablissement(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal etablissement As ETABLISSEMENT) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Three slots; New Object(2) has bound 2.
            Dim results() As Object = Me.Invoke("MettreAJourDonneesEtablissement", New Object(2) {login, motDePasse, etablissement})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub MettreAJourDonneesEtablissementAsync(ByVal login As String, ByVal motDePasse As String, ByVal etablissement As ETABLISSEMENT)
            Me.MettreAJourDonneesEtablissementAsync(login, motDePasse, etablissement, Nothing)
        End Sub

        Public Overloads Sub MettreAJourDonneesEtablissementAsync(ByVal login As String, ByVal motDePasse As String, ByVal etablissement As ETABLISSEMENT, ByVal userState As Object)
            If (Me.MettreAJourDonneesEtablissementOperationCompleted Is Nothing) Then
                Me.MettreAJourDonneesEtablissementOperationCompleted = AddressOf Me.OnMettreAJourDonneesEtablissementOperationCompleted
            End If
            Me.InvokeAsync("MettreAJourDonneesEtablissement", New Object(2) {login, motDePasse, etablissement}, Me.MettreAJourDonneesEtablissementOperationCompleted, userState)
        End Sub

        Private Sub OnMettreAJourDonneesEtablissementOperationCompleted(ByVal arg As Object)
            If (Not (Me.MettreAJourDonneesEtablissementCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MettreAJourDonneesEtablissementCompleted(Me, New MettreAJourDonneesEtablissementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' nbReservationsLocales has a Specified companion. With the flag False the count is left
        ''' out of the request whatever its value, so 0 and 12 then produce the same message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/MettreAJourNombreReservationsProchainDejeuner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MettreAJourNombreReservationsProchainDejeuner(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, ByVal nbReservationsLocales As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal nbReservationsLocalesSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Four slots, with the flag in position 3 even though it is not serialised.
            Dim results() As Object = Me.Invoke("MettreAJourNombreReservationsProchainDejeuner", New Object(3) {login, motDePasse, nbReservationsLocales, nbReservationsLocalesSpecified})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub MettreAJourNombreReservationsProchainDejeunerAsync(ByVal login As String, ByVal motDePasse As String, ByVal nbReservationsLocales As Integer, ByVal nbReservationsLocalesSpecified As Boolean)
            Me.MettreAJourNombreReservationsProchainDejeunerAsync(login, motDePasse, nbReservationsLocales, nbReservationsLocalesSpecified, Nothing)
        End Sub

        ''' <summary>
        ''' Both the count and its flag are forwarded unchanged to InvokeAsync.
        ''' </summary>
        Public Overloads Sub MettreAJourNombreReservationsProchainDejeunerAsync(ByVal login As String, ByVal motDePasse As String, ByVal nbReservationsLocales As Integer, ByVal nbReservationsLocalesSpecified As Boolean, ByVal userState As Object)
            If (Me.MettreAJourNombreReservationsProchainDejeunerOperationCompleted Is Nothing) Then
                Me.MettreAJourNombreReservationsProchainDejeunerOperationCompleted = AddressOf Me.OnMettreAJourNombreReservationsProchainDejeunerOperationCompleted
            End If
            Me.InvokeAsync("MettreAJourNombreReservationsProchainDejeuner", New Object(3) {login, motDePasse, nbReservationsLocales, nbReservationsLocalesSpecified}, Me.MettreAJourNombreReservationsProchainDejeunerOperationCompleted, userState)
        End Sub

        Private Sub OnMettreAJourNombreReservationsProchainDejeunerOperationCompleted(ByVal arg As Object)
            If (Not (Me.MettreAJourNombreReservationsProchainDejeunerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MettreAJourNombreReservationsProchainDejeunerCompleted(Me, New MettreAJourNombreReservationsProchainDejeunerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same HOTE_RESERVATION_SEMAINE element type that ObtenirReservations returns,
        ''' plus an array of BORNE. Each array is nullable as a whole and its items are qualified by
        ''' the data-contract namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/MettreAJourReservations", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MettreAJourReservations(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> ByVal listeHotesEtReservations() As HOTE_RESERVATION_SEMAINE, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> ByVal listeBornes() As BORNE) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' The order login, motDePasse, reservations, bornes must match the parameter list.
            Dim results() As Object = Me.Invoke("MettreAJourReservations", New Object(3) {login, motDePasse, listeHotesEtReservations, listeBornes})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub MettreAJourReservationsAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHotesEtReservations() As HOTE_RESERVATION_SEMAINE, ByVal listeBornes() As BORNE)
            Me.MettreAJourReservationsAsync(login, motDePasse, listeHotesEtReservations, listeBornes, Nothing)
        End Sub

        Public Overloads Sub MettreAJourReservationsAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHotesEtReservations() As HOTE_RESERVATION_SEMAINE, ByVal listeBornes() As BORNE, ByVal userState As Object)
            If (Me.MettreAJourReservationsOperationCompleted Is Nothing) Then
                Me.MettreAJourReservationsOperationCompleted = AddressOf Me.OnMettreAJourReservationsOperationCompleted
            End If
            Me.InvokeAsync("MettreAJourReservations", New Object(3) {login, motDePasse, listeHotesEtReservations, listeBornes}, Me.MettreAJourReservationsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Delivers the RESULTAT of MettreAJourReservations through its own event, separate from
        ''' MettreAJourDonneesCompleted.
        ''' </summary>
        Private Sub OnMettreAJourReservationsOperationCompleted(ByVal arg As Object)
            If (Not (Me.MettreAJourReservationsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MettreAJourReservationsCompleted(Me, New MettreAJourReservationsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes only the two strings pwd and pwd2, without the login and motDePasse pair, and
        ''' returns a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/SaveDB", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDB(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pwd As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal pwd2 As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            ' Two slots, pwd then pwd2.
            Dim results() As Object = Me.Invoke("SaveDB", New Object(1) {pwd, pwd2})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub SaveDBAsync(ByVal pwd As String, ByVal pwd2 As String)
            Me.SaveDBAsync(pwd, pwd2, Nothing)
        End Sub

        ''' <summary>
        ''' SaveDB has its own completion field, so its event never fires for another operation's
        ''' result.
        ''' </summary>
        Public Overloads Sub SaveDBAsync(ByVal pwd As String, ByVal pwd2 As String, ByVal userState As Object)
            If (Me.SaveDBOperationCompleted Is Nothing) Then
                Me.SaveDBOperationCompleted = AddressOf Me.OnSaveDBOperationCompleted
            End If
            Me.InvokeAsync("SaveDB", New Object(1) {pwd, pwd2}, Me.SaveDBOperationCompleted, userState)
        End Sub

        Private Sub OnSaveDBOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveDBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDBCompleted(Me, New SaveDBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Credentials plus an Integer array, the same shape as DesactiveHote and
        ''' SupprimerCreationCompte. An empty array is sent as an empty list element and Nothing as
        ''' a nil element, so the two reach the service differently.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/SupprimerHote", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SupprimerHote(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal listeHoteIds() As Integer) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Three slots; the array is passed as one object in the last slot, not spread out.
            Dim results() As Object = Me.Invoke("SupprimerHote", New Object(2) {login, motDePasse, listeHoteIds})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub SupprimerHoteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHoteIds() As Integer)
            Me.SupprimerHoteAsync(login, motDePasse, listeHoteIds, Nothing)
        End Sub

        ''' <summary>
        ''' The id array is forwarded in the same position as in the blocking call.
        ''' </summary>
        Public Overloads Sub SupprimerHoteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHoteIds() As Integer, ByVal userState As Object)
            If (Me.SupprimerHoteOperationCompleted Is Nothing) Then
                Me.SupprimerHoteOperationCompleted = AddressOf Me.OnSupprimerHoteOperationCompleted
            End If
            Me.InvokeAsync("SupprimerHote", New Object(2) {login, motDePasse, listeHoteIds}, Me.SupprimerHoteOperationCompleted, userState)
        End Sub

        Private Sub OnSupprimerHoteOperationCompleted(ByVal arg As Object)
            If (Not (Me.SupprimerHoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SupprimerHoteCompleted(Me, New SupprimerHoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Has the same message shape as SupprimerHote. Only the operation name and SOAP action
        ''' tell the two apart, so a wrong string in Invoke would still send a valid request to a
        ''' different operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/DesactiveHote", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DesactiveHote(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal listeHoteIds() As Integer) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Three slots: login, motDePasse, listeHoteIds.
            Dim results() As Object = Me.Invoke("DesactiveHote", New Object(2) {login, motDePasse, listeHoteIds})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub DesactiveHoteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHoteIds() As Integer)
            Me.DesactiveHoteAsync(login, motDePasse, listeHoteIds, Nothing)
        End Sub

        Public Overloads Sub DesactiveHoteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeHoteIds() As Integer, ByVal userState As Object)
            If (Me.DesactiveHoteOperationCompleted Is Nothing) Then
                Me.DesactiveHoteOperationCompleted = AddressOf Me.OnDesactiveHoteOperationCompleted
            End If
            Me.InvokeAsync("DesactiveHote", New Object(2) {login, motDePasse, listeHoteIds}, Me.DesactiveHoteOperationCompleted, userState)
        End Sub

        Private Sub OnDesactiveHoteOperationCompleted(ByVal arg As Object)
            If (Not (Me.DesactiveHoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DesactiveHoteCompleted(Me, New DesactiveHoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Credentials plus an Integer array of ids, serialised in the same way as the host id list
        ''' above.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/SupprimerCreationCompte", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SupprimerCreationCompte(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal listeCreationCompteIds() As Integer) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Three slots, returning RESULTAT.
            Dim results() As Object = Me.Invoke("SupprimerCreationCompte", New Object(2) {login, motDePasse, listeCreationCompteIds})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub SupprimerCreationCompteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeCreationCompteIds() As Integer)
            Me.SupprimerCreationCompteAsync(login, motDePasse, listeCreationCompteIds, Nothing)
        End Sub

        Public Overloads Sub SupprimerCreationCompteAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeCreationCompteIds() As Integer, ByVal userState As Object)
            If (Me.SupprimerCreationCompteOperationCompleted Is Nothing) Then
                Me.SupprimerCreationCompteOperationCompleted = AddressOf Me.OnSupprimerCreationCompteOperationCompleted
            End If
            Me.InvokeAsync("SupprimerCreationCompte", New Object(2) {login, motDePasse, listeCreationCompteIds}, Me.SupprimerCreationCompteOperationCompleted, userState)
        End Sub

        Private Sub OnSupprimerCreationCompteOperationCompleted(ByVal arg As Object)
            If (Not (Me.SupprimerCreationCompteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SupprimerCreationCompteCompleted(Me, New SupprimerCreationCompteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns an array of PAIEMENT qualified by the data-contract namespace; a nil response
        ''' yields Nothing instead of an empty array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirPaiements", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenirPaiements(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> PAIEMENT()
            ' Only the credentials are sent.
            Dim results() As Object = Me.Invoke("ObtenirPaiements", New Object(1) {login, motDePasse})
            Return CType(results(0),PAIEMENT())
        End Function

        Public Overloads Sub ObtenirPaiementsAsync(ByVal login As String, ByVal motDePasse As String)
            Me.ObtenirPaiementsAsync(login, motDePasse, Nothing)
        End Sub

        ''' <summary>
        ''' Uses the caller's userState, like the others, so several ObtenirPaiements calls can run
        ''' at once if each has its own state object.
        ''' </summary>
        Public Overloads Sub ObtenirPaiementsAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
            If (Me.ObtenirPaiementsOperationCompleted Is Nothing) Then
                Me.ObtenirPaiementsOperationCompleted = AddressOf Me.OnObtenirPaiementsOperationCompleted
            End If
            Me.InvokeAsync("ObtenirPaiements", New Object(1) {login, motDePasse}, Me.ObtenirPaiementsOperationCompleted, userState)
        End Sub

        Private Sub OnObtenirPaiementsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenirPaiementsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenirPaiementsCompleted(Me, New ObtenirPaiementsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns HOTE_RESERVATION_SEMAINE items, the element type that MettreAJourReservations
        ''' accepts.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirReservations", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenirReservations(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> HOTE_RESERVATION_SEMAINE()
            ' The cast targets the same array type that MettreAJourReservations takes as
            ' listeHotesEtReservations.
            Dim results() As Object = Me.Invoke("ObtenirReservations", New Object(1) {login, motDePasse})
            Return CType(results(0),HOTE_RESERVATION_SEMAINE())
        End Function

        Public Overloads Sub ObtenirReservationsAsync(ByVal login As String, ByVal motDePasse As String)
            Me.ObtenirReservationsAsync(login, motDePasse, Nothing)
        End Sub

        Public Overloads Sub ObtenirReservationsAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
            If (Me.ObtenirReservationsOperationCompleted Is Nothing) Then
                Me.ObtenirReservationsOperationCompleted = AddressOf Me.OnObtenirReservationsOperationCompleted
            End If
            Me.InvokeAsync("ObtenirReservations", New Object(1) {login, motDePasse}, Me.ObtenirReservationsOperationCompleted, userState)
        End Sub

        Private Sub OnObtenirReservationsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenirReservationsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenirReservationsCompleted(Me, New ObtenirReservationsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends the same KeyValueOfintdateTime item type that ObtenirDatesDernieresMiseAJour
        ''' returns, so arrays read from that operation fit this parameter without conversion.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/MettreAJourDatesIntegrationPaiements", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MettreAJourDatesIntegrationPaiements(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintdateTime", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal listeDatesIntegrationPaiements() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Three slots: credentials, then the pair array.
            Dim results() As Object = Me.Invoke("MettreAJourDatesIntegrationPaiements", New Object(2) {login, motDePasse, listeDatesIntegrationPaiements})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub MettreAJourDatesIntegrationPaiementsAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeDatesIntegrationPaiements() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime)
            Me.MettreAJourDatesIntegrationPaiementsAsync(login, motDePasse, listeDatesIntegrationPaiements, Nothing)
        End Sub

        Public Overloads Sub MettreAJourDatesIntegrationPaiementsAsync(ByVal login As String, ByVal motDePasse As String, ByVal listeDatesIntegrationPaiements() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime, ByVal userState As Object)
            If (Me.MettreAJourDatesIntegrationPaiementsOperationCompleted Is Nothing) Then
                Me.MettreAJourDatesIntegrationPaiementsOperationCompleted = AddressOf Me.OnMettreAJourDatesIntegrationPaiementsOperationCompleted
            End If
            Me.InvokeAsync("MettreAJourDatesIntegrationPaiements", New Object(2) {login, motDePasse, listeDatesIntegrationPaiements}, Me.MettreAJourDatesIntegrationPaiementsOperationCompleted, userState)
        End Sub

        Private Sub OnMettreAJourDatesIntegrationPaiementsOperationCompleted(ByVal arg As Object)
            If (Not (Me.MettreAJourDatesIntegrationPaiementsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MettreAJourDatesIntegrationPaiementsCompleted(Me, New MettreAJourDatesIntegrationPaiementsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Has a signature identical to MettreAJourDatesIntegrationPaiements; only the operation
        ''' name and SOAP action differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/MettreAJourDatesIntegrationPaiements2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MettreAJourDatesIntegrationPaiements2(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintdateTime", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal listeDatesIntegrationPaiements() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Three slots, as in the version without the 2 suffix.
            Dim results() As Object = Me.Invoke("MettreAJourDatesIntegrationPaiements2", New Object(2) {login, motDePasse, listeDatesIntegrationPaiements})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub MettreAJourDatesIntegrationPaiements2Async(ByVal login As String, ByVal motDePasse As String, ByVal listeDatesIntegrationPaiements() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime)
            Me.MettreAJourDatesIntegrationPaiements2Async(login, motDePasse, listeDatesIntegrationPaiements, Nothing)
        End Sub

        ''' <summary>
        ''' Keeps a separate completion field from MettreAJourDatesIntegrationPaiements, so each
        ''' operation raises only its own event.
        ''' </summary>
        Public Overloads Sub MettreAJourDatesIntegrationPaiements2Async(ByVal login As String, ByVal motDePasse As String, ByVal listeDatesIntegrationPaiements() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime, ByVal userState As Object)
            If (Me.MettreAJourDatesIntegrationPaiements2OperationCompleted Is Nothing) Then
                Me.MettreAJourDatesIntegrationPaiements2OperationCompleted = AddressOf Me.OnMettreAJourDatesIntegrationPaiements2OperationCompleted
            End If
            Me.InvokeAsync("MettreAJourDatesIntegrationPaiements2", New Object(2) {login, motDePasse, listeDatesIntegrationPaiements}, Me.MettreAJourDatesIntegrationPaiements2OperationCompleted, userState)
        End Sub

        Private Sub OnMettreAJourDatesIntegrationPaiements2OperationCompleted(ByVal arg As Object)
            If (Not (Me.MettreAJourDatesIntegrationPaiements2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MettreAJourDatesIntegrationPaiements2Completed(Me, New MettreAJourDatesIntegrationPaiements2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns an array of CREATIONCOMPTE, nullable at the list level.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ObtenirCreationsCompte", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenirCreationsCompte(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String) As <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> CREATIONCOMPTE()
            ' Credentials only; the result cast matches the declared CREATIONCOMPTE array.
            Dim results() As Object = Me.Invoke("ObtenirCreationsCompte", New Object(1) {login, motDePasse})
            Return CType(results(0),CREATIONCOMPTE())
        End Function

        Public Overloads Sub ObtenirCreationsCompteAsync(ByVal login As String, ByVal motDePasse As String)
            Me.ObtenirCreationsCompteAsync(login, motDePasse, Nothing)
        End Sub

        Public Overloads Sub ObtenirCreationsCompteAsync(ByVal login As String, ByVal motDePasse As String, ByVal userState As Object)
            If (Me.ObtenirCreationsCompteOperationCompleted Is Nothing) Then
                Me.ObtenirCreationsCompteOperationCompleted = AddressOf Me.OnObtenirCreationsCompteOperationCompleted
            End If
            Me.InvokeAsync("ObtenirCreationsCompte", New Object(1) {login, motDePasse}, Me.ObtenirCreationsCompteOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ObtenirCreationsCompteCompleted after rewrapping the four values of the outcome.
        ''' </summary>
        Private Sub OnObtenirCreationsCompteOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenirCreationsCompteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenirCreationsCompteCompleted(Me, New ObtenirCreationsCompteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes no login or password, only an array of the pair type named
        ''' KeyValueOfintArrayOfstringty7Ep6D1, and returns a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/TEST_LISTE", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TEST_LISTE(<System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfintArrayOfstringty7Ep6D1", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal lst() As ArrayOfKeyValueOfintArrayOfstringty7Ep6D1KeyValueOfintArrayOfstringty7Ep6D1) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            ' New Object(0) {lst} is a one-element array, since the bound 0 is its only index.
            Dim results() As Object = Me.Invoke("TEST_LISTE", New Object(0) {lst})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub TEST_LISTEAsync(ByVal lst() As ArrayOfKeyValueOfintArrayOfstringty7Ep6D1KeyValueOfintArrayOfstringty7Ep6D1)
            Me.TEST_LISTEAsync(lst, Nothing)
        End Sub

        ''' <summary>
        ''' The single array is forwarded together with the userState.
        ''' </summary>
        Public Overloads Sub TEST_LISTEAsync(ByVal lst() As ArrayOfKeyValueOfintArrayOfstringty7Ep6D1KeyValueOfintArrayOfstringty7Ep6D1, ByVal userState As Object)
            If (Me.TEST_LISTEOperationCompleted Is Nothing) Then
                Me.TEST_LISTEOperationCompleted = AddressOf Me.OnTEST_LISTEOperationCompleted
            End If
            Me.InvokeAsync("TEST_LISTE", New Object(0) {lst}, Me.TEST_LISTEOperationCompleted, userState)
        End Sub

        Private Sub OnTEST_LISTEOperationCompleted(ByVal arg As Object)
            If (Not (Me.TEST_LISTECompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TEST_LISTECompleted(Me, New TEST_LISTECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes no arguments and returns a string, like GetMinOptimumVersionRequired.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/TEST_CONNEXION", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TEST_CONNEXION() As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> String
            ' Sends an empty parameter array; a failure surfaces as an exception from Invoke, not
            ' as a returned value.
            Dim results() As Object = Me.Invoke("TEST_CONNEXION", New Object(-1) {})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub TEST_CONNEXIONAsync()
            Me.TEST_CONNEXIONAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Without a userState this call cannot be told apart from other parameterless calls made
        ''' without one.
        ''' </summary>
        Public Overloads Sub TEST_CONNEXIONAsync(ByVal userState As Object)
            If (Me.TEST_CONNEXIONOperationCompleted Is Nothing) Then
                Me.TEST_CONNEXIONOperationCompleted = AddressOf Me.OnTEST_CONNEXIONOperationCompleted
            End If
            Me.InvokeAsync("TEST_CONNEXION", New Object(-1) {}, Me.TEST_CONNEXIONOperationCompleted, userState)
        End Sub

        Private Sub OnTEST_CONNEXIONOperationCompleted(ByVal arg As Object)
            If (Not (Me.TEST_CONNEXIONCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TEST_CONNEXIONCompleted(Me, New TEST_CONNEXIONCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Credentials plus an Integer array named histoIdsOrig; returns RESULTAT.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/SupprimerHistorique", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SupprimerHistorique(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal histoIdsOrig() As Integer) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Three slots, with the id array last.
            Dim results() As Object = Me.Invoke("SupprimerHistorique", New Object(2) {login, motDePasse, histoIdsOrig})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub SupprimerHistoriqueAsync(ByVal login As String, ByVal motDePasse As String, ByVal histoIdsOrig() As Integer)
            Me.SupprimerHistoriqueAsync(login, motDePasse, histoIdsOrig, Nothing)
        End Sub

        Public Overloads Sub SupprimerHistoriqueAsync(ByVal login As String, ByVal motDePasse As String, ByVal histoIdsOrig() As Integer, ByVal userState As Object)
            If (Me.SupprimerHistoriqueOperationCompleted Is Nothing) Then
                Me.SupprimerHistoriqueOperationCompleted = AddressOf Me.OnSupprimerHistoriqueOperationCompleted
            End If
            Me.InvokeAsync("SupprimerHistorique", New Object(2) {login, motDePasse, histoIdsOrig}, Me.SupprimerHistoriqueOperationCompleted, userState)
        End Sub

        Private Sub OnSupprimerHistoriqueOperationCompleted(ByVal arg As Object)
            If (Not (Me.SupprimerHistoriqueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SupprimerHistoriqueCompleted(Me, New SupprimerHistoriqueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes a String array of numSeries instead of Integer ids; its item attribute sets only
        ''' the namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/SupprimerHistoriquePassage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SupprimerHistoriquePassage(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> ByVal numSeries() As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Three slots: login, motDePasse, numSeries.
            Dim results() As Object = Me.Invoke("SupprimerHistoriquePassage", New Object(2) {login, motDePasse, numSeries})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub SupprimerHistoriquePassageAsync(ByVal login As String, ByVal motDePasse As String, ByVal numSeries() As String)
            Me.SupprimerHistoriquePassageAsync(login, motDePasse, numSeries, Nothing)
        End Sub

        Public Overloads Sub SupprimerHistoriquePassageAsync(ByVal login As String, ByVal motDePasse As String, ByVal numSeries() As String, ByVal userState As Object)
            If (Me.SupprimerHistoriquePassageOperationCompleted Is Nothing) Then
                Me.SupprimerHistoriquePassageOperationCompleted = AddressOf Me.OnSupprimerHistoriquePassageOperationCompleted
            End If
            Me.InvokeAsync("SupprimerHistoriquePassage", New Object(2) {login, motDePasse, numSeries}, Me.SupprimerHistoriquePassageOperationCompleted, userState)
        End Sub

        Private Sub OnSupprimerHistoriquePassageOperationCompleted(ByVal arg As Object)
            If (Not (Me.SupprimerHistoriquePassageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SupprimerHistoriquePassageCompleted(Me, New SupprimerHistoriquePassageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends pairs serialised with the item name KeyValueOfstringint, from the generated pair
        ''' type, and returns RESULTAT.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IPaiementService/ModifierHistoriquePassage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ModifierHistoriquePassage(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal login As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal motDePasse As String, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("KeyValueOfstringint", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays", IsNullable:=false)> ByVal numSeriesMnt() As ArrayOfKeyValueOfstringintKeyValueOfstringint) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> RESULTAT
            ' Three slots, with the pair array last.
            Dim results() As Object = Me.Invoke("ModifierHistoriquePassage", New Object(2) {login, motDePasse, numSeriesMnt})
            Return CType(results(0),RESULTAT)
        End Function

        Public Overloads Sub ModifierHistoriquePassageAsync(ByVal login As String, ByVal motDePasse As String, ByVal numSeriesMnt() As ArrayOfKeyValueOfstringintKeyValueOfstringint)
            Me.ModifierHistoriquePassageAsync(login, motDePasse, numSeriesMnt, Nothing)
        End Sub

        ''' <summary>
        ''' Forwards the pair array and the userState to InvokeAsync with this operation's cached
        ''' callback.
        ''' </summary>
        Public Overloads Sub ModifierHistoriquePassageAsync(ByVal login As String, ByVal motDePasse As String, ByVal numSeriesMnt() As ArrayOfKeyValueOfstringintKeyValueOfstringint, ByVal userState As Object)
            If (Me.ModifierHistoriquePassageOperationCompleted Is Nothing) Then
                Me.ModifierHistoriquePassageOperationCompleted = AddressOf Me.OnModifierHistoriquePassageOperationCompleted
            End If
            Me.InvokeAsync("ModifierHistoriquePassage", New Object(2) {login, motDePasse, numSeriesMnt}, Me.ModifierHistoriquePassageOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The last per-operation callback; it rewraps the outcome into
        ''' ModifierHistoriquePassageCompletedEventArgs in the same way as the others.
        ''' </summary>
        Private Sub OnModifierHistoriquePassageOperationCompleted(ByVal arg As Object)
            If (Not (Me.ModifierHistoriquePassageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ModifierHistoriquePassageCompleted(Me, New ModifierHistoriquePassageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' A public shadow that forwards to the base class. It cancels the pending asynchronous
        ''' call started with the same userState object, so callers must keep the object they passed
        ''' to the ...Async overload.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Decides locality from the URL text alone: the host must read localhost in any letter
        ''' case and the port must be 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and the empty string count as not local and return before the Uri
            ' constructor sees them.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL raises UriFormatException here, which then surfaces from
            ' the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

End Namespace
