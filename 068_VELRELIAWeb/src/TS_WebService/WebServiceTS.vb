' Gives the rest of the program a SOAP client for one remote service, whose address comes from
' application settings when an instance is built. Each remote operation appears three ways: a
' blocking function that calls Invoke and casts the first returned element, an asynchronous sub
' that calls InvokeAsync with a lazily created callback delegate, and a private callback that
' repackages the InvokeCompletedEventArgs and raises that operation's own Completed event. The Url
' and UseDefaultCredentials properties shadow the base ones and share one private flag. Through
' that flag, default credentials switched on automatically for a local high-port address are
' switched off again when the URL moves elsewhere, unless the caller set them.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TS_WebService
    
    ''' <summary>
    ''' Derives from SoapHttpClientProtocol, which supplies the HTTP transport and the XML
    ''' serialization. The binding attribute names the SOAP binding and the namespace that every
    ''' operation below is sent under. DebuggerStepThrough makes the debugger step over these
    ''' members, and DesignerCategory("code") opens the class as code rather than in a designer.
    ''' URL, credentials and cached delegates are per-instance state, so changing them on one client
    ''' leaves other instances as they were.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebServiceTSSoap", [Namespace]:="http://www.services.example/webservice2/WebServiceTS")>  _
    Public Class WebServiceTS
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each SendOrPostCallback field caches the delegate to one On...OperationCompleted
        ''' handler. The field stays Nothing until the first asynchronous call to that operation and
        ''' is reused afterwards, so repeated calls do not build a new delegate each time. Only the
        ''' matching ...Async overload reads or writes its field.
        ''' </summary>
        Private GetLastVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MailAnomalieOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MailMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VersionTSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NumUpdateTSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InstallVersionTSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NumPatchTSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListFileFiltreOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MajClientVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetClientsVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteClientsVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBlackListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMailsDestinataireOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertMailsDestinataireOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteMailsDestinataireOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLogMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteLogMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMailToAnomalieOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetMailToAnomalieOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStructureBaseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteRequeteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetListeFileLastWriteTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials through the shadowing property, or
        ''' when the constructor found a non-local starting URL. While it is False, the Url setter
        ''' may turn default credentials off on its own. Only the constructor and the
        ''' UseDefaultCredentials setter write it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds a client aimed at the configured address and decides whether default credentials
        ''' start switched on.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowing setter below, not the base one. If the
            ' base URL is still Nothing or empty at this point, IsLocalFileSystemWebService
            ' returns False for it, and the setter only stores the value.
            Me.Url = My.MySettings.Default.Web_TS_WebService_WebServiceTS
            ' Example: a configured localhost address on port 8080 counts as local, so default
            ' credentials are switched on. A named host on port 80 does not count as local and
            ' leaves them as the base class set them.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowing setter, which also sets the flag to
                ' True. The next line must come after it to put the flag back to False, which
                ' marks the credentials as automatic rather than chosen by a caller.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting URL the flag is raised as if the caller had chosen, so
                ' later Url changes never alter UseDefaultCredentials by themselves.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that moving the client off a local address can undo credentials
        ''' that were enabled automatically. Code that holds the object through a base-class
        ''' reference calls the base property and skips this logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current URL is local, the credentials were turned
                ' on automatically, and the new URL is not local. Because AndAlso short-circuits,
                ' the new value is parsed only when the first two tests pass; in that case a
                ' string System.Uri cannot parse throws here, before anything is stored. Example:
                ' moving from a localhost address on port 8080 to a named host on port 80 turns
                ' credentials off, while moving between two local addresses leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the flag stays False and the
                    ' credentials still count as automatic.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new URL is stored on every path that gets this far; only the credential side
                ' effect depends on the test above.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment, True or False, marks the credentials
        ''' as chosen by the caller. After that, the Url setter no longer changes them.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once raised, nothing in this class lowers the flag again; only the constructor
                ' ever sets it to False.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' One event per remote operation, raised by the matching private callback when an
        ''' asynchronous call ends. VB backs each event with a hidden field named after the event
        ''' plus "Event", and the callbacks test that field for Nothing. Completion is posted
        ''' through the SynchronizationContext that was current when the ...Async method was called,
        ''' so in a UI application the handlers run on that UI thread.
        ''' </summary>
        Public Event GetLastVersionCompleted As GetLastVersionCompletedEventHandler
        
        Public Event MailAnomalieCompleted As MailAnomalieCompletedEventHandler
        
        Public Event MailMessageCompleted As MailMessageCompletedEventHandler
        
        Public Event VersionTSCompleted As VersionTSCompletedEventHandler
        
        Public Event NumUpdateTSCompleted As NumUpdateTSCompletedEventHandler
        
        Public Event InstallVersionTSCompleted As InstallVersionTSCompletedEventHandler
        
        Public Event NumPatchTSCompleted As NumPatchTSCompletedEventHandler
        
        Public Event ListFileFiltreCompleted As ListFileFiltreCompletedEventHandler
        
        Public Event MajClientVersionCompleted As MajClientVersionCompletedEventHandler
        
        Public Event GetClientsVersionCompleted As GetClientsVersionCompletedEventHandler
        
        Public Event DeleteClientsVersionCompleted As DeleteClientsVersionCompletedEventHandler
        
        Public Event GetBlackListCompleted As GetBlackListCompletedEventHandler
        
        Public Event GetMailsDestinataireCompleted As GetMailsDestinataireCompletedEventHandler
        
        Public Event InsertMailsDestinataireCompleted As InsertMailsDestinataireCompletedEventHandler
        
        Public Event DeleteMailsDestinataireCompleted As DeleteMailsDestinataireCompletedEventHandler
        
        Public Event GetLogMailCompleted As GetLogMailCompletedEventHandler
        
        Public Event DeleteLogMailCompleted As DeleteLogMailCompletedEventHandler
        
        Public Event GetMailToAnomalieCompleted As GetMailToAnomalieCompletedEventHandler
        
        Public Event SetMailToAnomalieCompleted As SetMailToAnomalieCompletedEventHandler
        
        Public Event GetStructureBaseCompleted As GetStructureBaseCompletedEventHandler
        
        Public Event ExecuteRequeteCompleted As ExecuteRequeteCompletedEventHandler
        
        Public Event SetListeFileLastWriteTimeCompleted As SetListeFileLastWriteTimeCompletedEventHandler
        
        ''' <summary>
        ''' Blocking call that sends pwd as the only parameter and waits for the reply. Invoke finds
        ''' this method by the name string and serializes the arguments according to the method's
        ''' signature, so the string, the method name and the parameter names must stay in step. The
        ''' attribute supplies the SOAPAction and the namespace, and it wraps the parameters in a
        ''' request element named after the operation, with literal encoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/GetLastVersion", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastVersion(ByVal pwd As String) As String
            ' Invoke throws on a SOAP fault or a transport failure, so callers see the error here
            ' as an exception. results holds the deserialized return value first, followed by any
            ' out parameters in order.
            Dim results() As Object = Me.Invoke("GetLastVersion", New Object() {pwd})
            ' Only element 0, the operation's return value, is read; a reply without a string
            ' value yields Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorter overload that supplies Nothing as userState. Use the other overload when the
        ''' call must be told apart in the event handler or passed to CancelAsync.
        ''' </summary>
        Public Overloads Sub GetLastVersionAsync(ByVal pwd As String)
            Me.GetLastVersionAsync(pwd, Nothing)
        End Sub
        
        Public Overloads Sub GetLastVersionAsync(ByVal pwd As String, ByVal userState As Object)
            ' Created on first use and then kept, so every later GetLastVersionAsync call on this
            ' instance reuses the same delegate.
            If (Me.GetLastVersionOperationCompleted Is Nothing) Then
                Me.GetLastVersionOperationCompleted = AddressOf Me.OnGetLastVersionOperationCompleted
            End If
            ' Returns at once, without waiting for the reply. The argument array must list the
            ' parameters in the same order as the blocking GetLastVersion so the same
            ' serialization applies. The result, or any exception, arrives at
            ' OnGetLastVersionOperationCompleted instead of being thrown here.
            Me.InvokeAsync("GetLastVersion", New Object() {pwd}, Me.GetLastVersionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetLastVersionAsync; arg is the InvokeCompletedEventArgs the
        ''' base class built, which the cast below relies on.
        ''' </summary>
        Private Sub OnGetLastVersionOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the result and any error are dropped without notice.
            If (Not (Me.GetLastVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged, so the handler
                ' sees exactly what the base class reported, with this client instance as the
                ' sender.
                RaiseEvent GetLastVersionCompleted(Me, New GetLastVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends nom, emailfrom, sujet, message and pwd in that order and returns the service's
        ''' string reply. The parameter names themselves become the XML element names, so renaming
        ''' one changes the request on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/MailAnomalie", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MailAnomalie(ByVal nom As String, ByVal emailfrom As String, ByVal sujet As String, ByVal message As String, ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("MailAnomalie", New Object() {nom, emailfrom, sujet, message, pwd})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the six-argument overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub MailAnomalieAsync(ByVal nom As String, ByVal emailfrom As String, ByVal sujet As String, ByVal message As String, ByVal pwd As String)
            Me.MailAnomalieAsync(nom, emailfrom, sujet, message, pwd, Nothing)
        End Sub
        
        Public Overloads Sub MailAnomalieAsync(ByVal nom As String, ByVal emailfrom As String, ByVal sujet As String, ByVal message As String, ByVal pwd As String, ByVal userState As Object)
            If (Me.MailAnomalieOperationCompleted Is Nothing) Then
                Me.MailAnomalieOperationCompleted = AddressOf Me.OnMailAnomalieOperationCompleted
            End If
            ' Arguments repeat the blocking call's order; the cached delegate routes completion to
            ' OnMailAnomalieOperationCompleted.
            Me.InvokeAsync("MailAnomalie", New Object() {nom, emailfrom, sujet, message, pwd}, Me.MailAnomalieOperationCompleted, userState)
        End Sub
        
        Private Sub OnMailAnomalieOperationCompleted(ByVal arg As Object)
            ' The result is discarded if nothing is subscribed to MailAnomalieCompleted at the
            ' moment the call finishes.
            If (Not (Me.MailAnomalieCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MailAnomalieCompleted(Me, New MailAnomalieCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as MailAnomalie, except that emailto takes the second place where
        ''' MailAnomalie has emailfrom. Every argument is a string, so swapping two of them still
        ''' compiles; only the order in the array decides which element carries which value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/MailMessage", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MailMessage(ByVal emailfrom As String, ByVal emailto As String, ByVal sujet As String, ByVal message As String, ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("MailMessage", New Object() {emailfrom, emailto, sujet, message, pwd})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub MailMessageAsync(ByVal emailfrom As String, ByVal emailto As String, ByVal sujet As String, ByVal message As String, ByVal pwd As String)
            Me.MailMessageAsync(emailfrom, emailto, sujet, message, pwd, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState given here is handed back unchanged in the MailMessageCompleted event
        ''' arguments, which lets a handler match a reply to the call that produced it.
        ''' </summary>
        Public Overloads Sub MailMessageAsync(ByVal emailfrom As String, ByVal emailto As String, ByVal sujet As String, ByVal message As String, ByVal pwd As String, ByVal userState As Object)
            If (Me.MailMessageOperationCompleted Is Nothing) Then
                Me.MailMessageOperationCompleted = AddressOf Me.OnMailMessageOperationCompleted
            End If
            Me.InvokeAsync("MailMessage", New Object() {emailfrom, emailto, sujet, message, pwd}, Me.MailMessageOperationCompleted, userState)
        End Sub
        
        Private Sub OnMailMessageOperationCompleted(ByVal arg As Object)
            ' Like the other callbacks, this one does nothing unless a handler is attached.
            If (Not (Me.MailMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MailMessageCompleted(Me, New MailMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes an Integer clientId after pwd. The integer is boxed into the argument array and
        ''' serialized as an integer element, and the string reply is returned as is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/VersionTS", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VersionTS(ByVal pwd As String, ByVal clientId As Integer) As String
            Dim results() As Object = Me.Invoke("VersionTS", New Object() {pwd, clientId})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub VersionTSAsync(ByVal pwd As String, ByVal clientId As Integer)
            ' Forwards with Nothing as userState; clientId travels by value.
            Me.VersionTSAsync(pwd, clientId, Nothing)
        End Sub
        
        Public Overloads Sub VersionTSAsync(ByVal pwd As String, ByVal clientId As Integer, ByVal userState As Object)
            If (Me.VersionTSOperationCompleted Is Nothing) Then
                Me.VersionTSOperationCompleted = AddressOf Me.OnVersionTSOperationCompleted
            End If
            ' clientId is boxed here just as in the blocking call, so both paths send the same
            ' request.
            Me.InvokeAsync("VersionTS", New Object() {pwd, clientId}, Me.VersionTSOperationCompleted, userState)
        End Sub
        
        Private Sub OnVersionTSOperationCompleted(ByVal arg As Object)
            If (Not (Me.VersionTSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this client instance, so a single handler can serve several
                ' clients and tell them apart by sender.
                RaiseEvent VersionTSCompleted(Me, New VersionTSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Needs only pwd. Like the other string operations, it returns results(0) without parsing,
        ''' so whatever the reply contains stays text for the caller to interpret.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/NumUpdateTS", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NumUpdateTS(ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("NumUpdateTS", New Object() {pwd})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub NumUpdateTSAsync(ByVal pwd As String)
            Me.NumUpdateTSAsync(pwd, Nothing)
        End Sub
        
        Public Overloads Sub NumUpdateTSAsync(ByVal pwd As String, ByVal userState As Object)
            ' The delegate is created once per instance, on the first asynchronous NumUpdateTS
            ' call.
            If (Me.NumUpdateTSOperationCompleted Is Nothing) Then
                Me.NumUpdateTSOperationCompleted = AddressOf Me.OnNumUpdateTSOperationCompleted
            End If
            Me.InvokeAsync("NumUpdateTS", New Object() {pwd}, Me.NumUpdateTSOperationCompleted, userState)
        End Sub
        
        Private Sub OnNumUpdateTSOperationCompleted(ByVal arg As Object)
            If (Not (Me.NumUpdateTSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NumUpdateTSCompleted(Me, New NumUpdateTSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same two parameters as VersionTS, in the same order (pwd, then clientId), but
        ''' is sent under its own operation name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/InstallVersionTS", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InstallVersionTS(ByVal pwd As String, ByVal clientId As Integer) As String
            Dim results() As Object = Me.Invoke("InstallVersionTS", New Object() {pwd, clientId})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub InstallVersionTSAsync(ByVal pwd As String, ByVal clientId As Integer)
            Me.InstallVersionTSAsync(pwd, clientId, Nothing)
        End Sub
        
        Public Overloads Sub InstallVersionTSAsync(ByVal pwd As String, ByVal clientId As Integer, ByVal userState As Object)
            If (Me.InstallVersionTSOperationCompleted Is Nothing) Then
                Me.InstallVersionTSOperationCompleted = AddressOf Me.OnInstallVersionTSOperationCompleted
            End If
            ' Completion reaches OnInstallVersionTSOperationCompleted and, through it,
            ' InstallVersionTSCompleted.
            Me.InvokeAsync("InstallVersionTS", New Object() {pwd, clientId}, Me.InstallVersionTSOperationCompleted, userState)
        End Sub
        
        Private Sub OnInstallVersionTSOperationCompleted(ByVal arg As Object)
            If (Not (Me.InstallVersionTSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InstallVersionTSCompleted(Me, New InstallVersionTSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three parameters: pwd, then clientId, then sVersion. Their order in the array below must
        ''' match this signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/NumPatchTS", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NumPatchTS(ByVal pwd As String, ByVal clientId As Integer, ByVal sVersion As String) As String
            Dim results() As Object = Me.Invoke("NumPatchTS", New Object() {pwd, clientId, sVersion})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub NumPatchTSAsync(ByVal pwd As String, ByVal clientId As Integer, ByVal sVersion As String)
            ' Forwards all three arguments with Nothing as userState.
            Me.NumPatchTSAsync(pwd, clientId, sVersion, Nothing)
        End Sub
        
        Public Overloads Sub NumPatchTSAsync(ByVal pwd As String, ByVal clientId As Integer, ByVal sVersion As String, ByVal userState As Object)
            If (Me.NumPatchTSOperationCompleted Is Nothing) Then
                Me.NumPatchTSOperationCompleted = AddressOf Me.OnNumPatchTSOperationCompleted
            End If
            ' The array order (pwd, clientId, sVersion) matches the blocking NumPatchTS.
            Me.InvokeAsync("NumPatchTS", New Object() {pwd, clientId, sVersion}, Me.NumPatchTSOperationCompleted, userState)
        End Sub
        
        Private Sub OnNumPatchTSOperationCompleted(ByVal arg As Object)
            If (Not (Me.NumPatchTSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NumPatchTSCompleted(Me, New NumPatchTSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Here the filter comes first and pwd second, unlike most operations in this class, so
        ''' argument order cannot be assumed from the others.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/ListFileFiltre", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListFileFiltre(ByVal sFiltre As String, ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("ListFileFiltre", New Object() {sFiltre, pwd})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ListFileFiltreAsync(ByVal sFiltre As String, ByVal pwd As String)
            Me.ListFileFiltreAsync(sFiltre, pwd, Nothing)
        End Sub
        
        Public Overloads Sub ListFileFiltreAsync(ByVal sFiltre As String, ByVal pwd As String, ByVal userState As Object)
            If (Me.ListFileFiltreOperationCompleted Is Nothing) Then
                Me.ListFileFiltreOperationCompleted = AddressOf Me.OnListFileFiltreOperationCompleted
            End If
            ' The array keeps sFiltre ahead of pwd, as the blocking call does.
            Me.InvokeAsync("ListFileFiltre", New Object() {sFiltre, pwd}, Me.ListFileFiltreOperationCompleted, userState)
        End Sub
        
        Private Sub OnListFileFiltreOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListFileFiltreCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListFileFiltreCompleted(Me, New ListFileFiltreCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a Boolean and takes no pwd. The parameter names with leading underscores are
        ''' sent as element names exactly as written.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/MajClientVersion", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MajClientVersion(ByVal _Client_Code_2p5 As String, ByVal _NomPC As String, ByVal _Version As String, ByVal _Texte As String, ByVal _Valeur As Integer) As Boolean
            Dim results() As Object = Me.Invoke("MajClientVersion", New Object() {_Client_Code_2p5, _NomPC, _Version, _Texte, _Valeur})
            ' CType unboxes the returned Boolean; a Nothing result converts to False, so False
            ' does not by itself show that the service sent a value.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub MajClientVersionAsync(ByVal _Client_Code_2p5 As String, ByVal _NomPC As String, ByVal _Version As String, ByVal _Texte As String, ByVal _Valeur As Integer)
            ' Forwards the five values with Nothing as userState.
            Me.MajClientVersionAsync(_Client_Code_2p5, _NomPC, _Version, _Texte, _Valeur, Nothing)
        End Sub
        
        Public Overloads Sub MajClientVersionAsync(ByVal _Client_Code_2p5 As String, ByVal _NomPC As String, ByVal _Version As String, ByVal _Texte As String, ByVal _Valeur As Integer, ByVal userState As Object)
            If (Me.MajClientVersionOperationCompleted Is Nothing) Then
                Me.MajClientVersionOperationCompleted = AddressOf Me.OnMajClientVersionOperationCompleted
            End If
            ' The integer _Valeur is boxed alongside the four strings, in the signature's order.
            Me.InvokeAsync("MajClientVersion", New Object() {_Client_Code_2p5, _NomPC, _Version, _Texte, _Valeur}, Me.MajClientVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnMajClientVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.MajClientVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MajClientVersionCompleted(Me, New MajClientVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' pwd first, then _Client_Code_2p5; the reply string is returned without change.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/GetClientsVersion", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClientsVersion(ByVal pwd As String, ByVal _Client_Code_2p5 As String) As String
            Dim results() As Object = Me.Invoke("GetClientsVersion", New Object() {pwd, _Client_Code_2p5})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetClientsVersionAsync(ByVal pwd As String, ByVal _Client_Code_2p5 As String)
            Me.GetClientsVersionAsync(pwd, _Client_Code_2p5, Nothing)
        End Sub
        
        Public Overloads Sub GetClientsVersionAsync(ByVal pwd As String, ByVal _Client_Code_2p5 As String, ByVal userState As Object)
            If (Me.GetClientsVersionOperationCompleted Is Nothing) Then
                Me.GetClientsVersionOperationCompleted = AddressOf Me.OnGetClientsVersionOperationCompleted
            End If
            ' Arguments are in the same order as the blocking GetClientsVersion.
            Me.InvokeAsync("GetClientsVersion", New Object() {pwd, _Client_Code_2p5}, Me.GetClientsVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetClientsVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetClientsVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientsVersionCompleted(Me, New GetClientsVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same arguments and order as GetClientsVersion, but the reply is read as a Boolean, with
        ''' Nothing converting to False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/DeleteClientsVersion", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteClientsVersion(ByVal pwd As String, ByVal _Client_Code_2p5 As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteClientsVersion", New Object() {pwd, _Client_Code_2p5})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DeleteClientsVersionAsync(ByVal pwd As String, ByVal _Client_Code_2p5 As String)
            Me.DeleteClientsVersionAsync(pwd, _Client_Code_2p5, Nothing)
        End Sub
        
        Public Overloads Sub DeleteClientsVersionAsync(ByVal pwd As String, ByVal _Client_Code_2p5 As String, ByVal userState As Object)
            If (Me.DeleteClientsVersionOperationCompleted Is Nothing) Then
                Me.DeleteClientsVersionOperationCompleted = AddressOf Me.OnDeleteClientsVersionOperationCompleted
            End If
            ' The completion raises DeleteClientsVersionCompleted; any failure arrives in its
            ' Error value and is not thrown.
            Me.InvokeAsync("DeleteClientsVersion", New Object() {pwd, _Client_Code_2p5}, Me.DeleteClientsVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteClientsVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteClientsVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteClientsVersionCompleted(Me, New DeleteClientsVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes pwd only and returns the reply string unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/GetBlackList", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBlackList(ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("GetBlackList", New Object() {pwd})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetBlackListAsync(ByVal pwd As String)
            Me.GetBlackListAsync(pwd, Nothing)
        End Sub
        
        Public Overloads Sub GetBlackListAsync(ByVal pwd As String, ByVal userState As Object)
            If (Me.GetBlackListOperationCompleted Is Nothing) Then
                Me.GetBlackListOperationCompleted = AddressOf Me.OnGetBlackListOperationCompleted
            End If
            ' The optional userState is handed back in GetBlackListCompleted.
            Me.InvokeAsync("GetBlackList", New Object() {pwd}, Me.GetBlackListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBlackListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBlackListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBlackListCompleted(Me, New GetBlackListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes pwd only and returns the reply string unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/GetMailsDestinataire", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMailsDestinataire(ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("GetMailsDestinataire", New Object() {pwd})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetMailsDestinataireAsync(ByVal pwd As String)
            Me.GetMailsDestinataireAsync(pwd, Nothing)
        End Sub
        
        Public Overloads Sub GetMailsDestinataireAsync(ByVal pwd As String, ByVal userState As Object)
            If (Me.GetMailsDestinataireOperationCompleted Is Nothing) Then
                Me.GetMailsDestinataireOperationCompleted = AddressOf Me.OnGetMailsDestinataireOperationCompleted
            End If
            ' Completion is routed through the delegate cached just above.
            Me.InvokeAsync("GetMailsDestinataire", New Object() {pwd}, Me.GetMailsDestinataireOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMailsDestinataireOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMailsDestinataireCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMailsDestinataireCompleted(Me, New GetMailsDestinataireCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' pwd, then mail; the Boolean reply comes from CType, so a Nothing result reads as False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/InsertMailsDestinataire", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertMailsDestinataire(ByVal pwd As String, ByVal mail As String) As Boolean
            Dim results() As Object = Me.Invoke("InsertMailsDestinataire", New Object() {pwd, mail})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub InsertMailsDestinataireAsync(ByVal pwd As String, ByVal mail As String)
            Me.InsertMailsDestinataireAsync(pwd, mail, Nothing)
        End Sub
        
        Public Overloads Sub InsertMailsDestinataireAsync(ByVal pwd As String, ByVal mail As String, ByVal userState As Object)
            If (Me.InsertMailsDestinataireOperationCompleted Is Nothing) Then
                Me.InsertMailsDestinataireOperationCompleted = AddressOf Me.OnInsertMailsDestinataireOperationCompleted
            End If
            ' Arguments are in the same order as the blocking InsertMailsDestinataire.
            Me.InvokeAsync("InsertMailsDestinataire", New Object() {pwd, mail}, Me.InsertMailsDestinataireOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertMailsDestinataireOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertMailsDestinataireCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertMailsDestinataireCompleted(Me, New InsertMailsDestinataireCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same two string arguments as InsertMailsDestinataire, in the same order, under a
        ''' different operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/DeleteMailsDestinataire", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteMailsDestinataire(ByVal pwd As String, ByVal mail As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteMailsDestinataire", New Object() {pwd, mail})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DeleteMailsDestinataireAsync(ByVal pwd As String, ByVal mail As String)
            Me.DeleteMailsDestinataireAsync(pwd, mail, Nothing)
        End Sub
        
        Public Overloads Sub DeleteMailsDestinataireAsync(ByVal pwd As String, ByVal mail As String, ByVal userState As Object)
            If (Me.DeleteMailsDestinataireOperationCompleted Is Nothing) Then
                Me.DeleteMailsDestinataireOperationCompleted = AddressOf Me.OnDeleteMailsDestinataireOperationCompleted
            End If
            ' Completion reaches OnDeleteMailsDestinataireOperationCompleted.
            Me.InvokeAsync("DeleteMailsDestinataire", New Object() {pwd, mail}, Me.DeleteMailsDestinataireOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteMailsDestinataireOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteMailsDestinataireCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteMailsDestinataireCompleted(Me, New DeleteMailsDestinataireCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes pwd only and returns the reply string unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/GetLogMail", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLogMail(ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("GetLogMail", New Object() {pwd})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetLogMailAsync(ByVal pwd As String)
            Me.GetLogMailAsync(pwd, Nothing)
        End Sub
        
        Public Overloads Sub GetLogMailAsync(ByVal pwd As String, ByVal userState As Object)
            If (Me.GetLogMailOperationCompleted Is Nothing) Then
                Me.GetLogMailOperationCompleted = AddressOf Me.OnGetLogMailOperationCompleted
            End If
            Me.InvokeAsync("GetLogMail", New Object() {pwd}, Me.GetLogMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLogMailOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLogMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLogMailCompleted(Me, New GetLogMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Date argument is serialized as an XML dateTime value; the three strings after it
        ''' follow in the order of this signature. The Boolean reply treats Nothing as False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/DeleteLogMail", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteLogMail(ByVal pwd As String, ByVal dtDateHeure As Date, ByVal EmailEmetteur As String, ByVal NomEmetteur As String, ByVal IPEmetteur As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteLogMail", New Object() {pwd, dtDateHeure, EmailEmetteur, NomEmetteur, IPEmetteur})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DeleteLogMailAsync(ByVal pwd As String, ByVal dtDateHeure As Date, ByVal EmailEmetteur As String, ByVal NomEmetteur As String, ByVal IPEmetteur As String)
            Me.DeleteLogMailAsync(pwd, dtDateHeure, EmailEmetteur, NomEmetteur, IPEmetteur, Nothing)
        End Sub
        
        Public Overloads Sub DeleteLogMailAsync(ByVal pwd As String, ByVal dtDateHeure As Date, ByVal EmailEmetteur As String, ByVal NomEmetteur As String, ByVal IPEmetteur As String, ByVal userState As Object)
            If (Me.DeleteLogMailOperationCompleted Is Nothing) Then
                Me.DeleteLogMailOperationCompleted = AddressOf Me.OnDeleteLogMailOperationCompleted
            End If
            ' dtDateHeure, a Date value type, is boxed into the array like the other non-string
            ' arguments in this class.
            Me.InvokeAsync("DeleteLogMail", New Object() {pwd, dtDateHeure, EmailEmetteur, NomEmetteur, IPEmetteur}, Me.DeleteLogMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteLogMailOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteLogMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteLogMailCompleted(Me, New DeleteLogMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes pwd only and returns the reply string; SetMailToAnomalie below takes the matching
        ''' value as a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/GetMailToAnomalie", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMailToAnomalie(ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("GetMailToAnomalie", New Object() {pwd})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetMailToAnomalieAsync(ByVal pwd As String)
            Me.GetMailToAnomalieAsync(pwd, Nothing)
        End Sub
        
        Public Overloads Sub GetMailToAnomalieAsync(ByVal pwd As String, ByVal userState As Object)
            If (Me.GetMailToAnomalieOperationCompleted Is Nothing) Then
                Me.GetMailToAnomalieOperationCompleted = AddressOf Me.OnGetMailToAnomalieOperationCompleted
            End If
            Me.InvokeAsync("GetMailToAnomalie", New Object() {pwd}, Me.GetMailToAnomalieOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMailToAnomalieOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMailToAnomalieCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMailToAnomalieCompleted(Me, New GetMailToAnomalieCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' pwd, then sMailToAnomalie; the Boolean reply treats Nothing as False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/SetMailToAnomalie", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetMailToAnomalie(ByVal pwd As String, ByVal sMailToAnomalie As String) As Boolean
            Dim results() As Object = Me.Invoke("SetMailToAnomalie", New Object() {pwd, sMailToAnomalie})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetMailToAnomalieAsync(ByVal pwd As String, ByVal sMailToAnomalie As String)
            Me.SetMailToAnomalieAsync(pwd, sMailToAnomalie, Nothing)
        End Sub
        
        Public Overloads Sub SetMailToAnomalieAsync(ByVal pwd As String, ByVal sMailToAnomalie As String, ByVal userState As Object)
            If (Me.SetMailToAnomalieOperationCompleted Is Nothing) Then
                Me.SetMailToAnomalieOperationCompleted = AddressOf Me.OnSetMailToAnomalieOperationCompleted
            End If
            ' Arguments are in the same order as the blocking SetMailToAnomalie.
            Me.InvokeAsync("SetMailToAnomalie", New Object() {pwd, sMailToAnomalie}, Me.SetMailToAnomalieOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetMailToAnomalieOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetMailToAnomalieCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetMailToAnomalieCompleted(Me, New SetMailToAnomalieCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' pwd first, then table_name; the reply string is returned without parsing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/GetStructureBase", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStructureBase(ByVal pwd As String, ByVal table_name As String) As String
            Dim results() As Object = Me.Invoke("GetStructureBase", New Object() {pwd, table_name})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetStructureBaseAsync(ByVal pwd As String, ByVal table_name As String)
            Me.GetStructureBaseAsync(pwd, table_name, Nothing)
        End Sub
        
        Public Overloads Sub GetStructureBaseAsync(ByVal pwd As String, ByVal table_name As String, ByVal userState As Object)
            If (Me.GetStructureBaseOperationCompleted Is Nothing) Then
                Me.GetStructureBaseOperationCompleted = AddressOf Me.OnGetStructureBaseOperationCompleted
            End If
            ' Completion reaches OnGetStructureBaseOperationCompleted.
            Me.InvokeAsync("GetStructureBase", New Object() {pwd, table_name}, Me.GetStructureBaseOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStructureBaseOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetStructureBaseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStructureBaseCompleted(Me, New GetStructureBaseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends sSQL first, then pwd and pwd2. This client passes the query text through unaltered
        ''' and returns the service's reply as a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/ExecuteRequete", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteRequete(ByVal sSQL As String, ByVal pwd As String, ByVal pwd2 As String) As String
            Dim results() As Object = Me.Invoke("ExecuteRequete", New Object() {sSQL, pwd, pwd2})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ExecuteRequeteAsync(ByVal sSQL As String, ByVal pwd As String, ByVal pwd2 As String)
            Me.ExecuteRequeteAsync(sSQL, pwd, pwd2, Nothing)
        End Sub
        
        Public Overloads Sub ExecuteRequeteAsync(ByVal sSQL As String, ByVal pwd As String, ByVal pwd2 As String, ByVal userState As Object)
            If (Me.ExecuteRequeteOperationCompleted Is Nothing) Then
                Me.ExecuteRequeteOperationCompleted = AddressOf Me.OnExecuteRequeteOperationCompleted
            End If
            ' The three strings keep the blocking call's order, with sSQL ahead of both passwords.
            Me.InvokeAsync("ExecuteRequete", New Object() {sSQL, pwd, pwd2}, Me.ExecuteRequeteOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecuteRequeteOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteRequeteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteRequeteCompleted(Me, New ExecuteRequeteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' sListe first, then pwd; the reply string is returned unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.services.example/webservice2/WebServiceTS/SetListeFileLastWriteTime", RequestNamespace:="http://www.services.example/webservice2/WebServiceTS", ResponseNamespace:="http://www.services.example/webservice2/WebServiceTS", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetListeFileLastWriteTime(ByVal sListe As String, ByVal pwd As String) As String
            Dim results() As Object = Me.Invoke("SetListeFileLastWriteTime", New Object() {sListe, pwd})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SetListeFileLastWriteTimeAsync(ByVal sListe As String, ByVal pwd As String)
            Me.SetListeFileLastWriteTimeAsync(sListe, pwd, Nothing)
        End Sub
        
        Public Overloads Sub SetListeFileLastWriteTimeAsync(ByVal sListe As String, ByVal pwd As String, ByVal userState As Object)
            If (Me.SetListeFileLastWriteTimeOperationCompleted Is Nothing) Then
                Me.SetListeFileLastWriteTimeOperationCompleted = AddressOf Me.OnSetListeFileLastWriteTimeOperationCompleted
            End If
            ' Arguments are in the same order as the blocking SetListeFileLastWriteTime.
            Me.InvokeAsync("SetListeFileLastWriteTime", New Object() {sListe, pwd}, Me.SetListeFileLastWriteTimeOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetListeFileLastWriteTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetListeFileLastWriteTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This is the last per-operation callback; every one follows the same
                ' check-then-raise pattern.
                RaiseEvent SetListeFileLastWriteTimeCompleted(Me, New SetListeFileLastWriteTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes straight to the base CancelAsync. userState must be the very object given to the
        ''' ...Async call that is to be cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Counts a URL as local only when its host is localhost and its port is 1024 or higher.
        ''' The constructor and the Url setter use this test to decide about default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the String.Empty instance as compared by reference with Is, returns
            ' False before any parsing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The string must be an absolute URL; a relative or malformed one makes the Uri
            ' constructor throw, and the exception reaches the constructor or the Url setter that
            ' called this.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host comparison ignores case but is otherwise exact, so a loopback IP address
            ' does not count. Examples: a localhost URL on port 8080 gives True, while one on port
            ' 80, written or implied by http, gives False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every URL that is not localhost on a port of 1024 or higher ends here.
            Return false
        End Function
    End Class
    
End Namespace
