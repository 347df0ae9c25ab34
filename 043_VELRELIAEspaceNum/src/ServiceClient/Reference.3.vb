' Supplies the completion callbacks for asynchronous calls to a SOAP web service: each delegate is
' the handler signature for one operation's completion event, and each event-args class carries
' that operation's outcome. An args object is built only inside this assembly, because its
' constructor is Friend. It is built from the response value array, the exception raised by the
' call, a cancellation flag and the caller's state token. Handlers read Result, which first
' rethrows any failure or cancellation through the base AsyncCompletedEventArgs check, and only
' then converts the first response element to the operation's return type. A handler must
' therefore test Error and Cancelled before reading Result, or be ready to catch what Result
' throws.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceClient

    ''' <summary>
    ''' Every delegate below has this shape: sender is the object raising the completion event, and
    ''' e is the args type named after the same operation, from which the handler reads Error,
    ''' Cancelled, UserState and, where defined, Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub DesactiveHoteCompletedEventHandler(ByVal sender As Object, ByVal e As DesactiveHoteCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ExecuteQueryCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteQueryCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub GetMinOptimumVersionRequiredCompletedEventHandler(ByVal sender As Object, ByVal e As GetMinOptimumVersionRequiredCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub LoginCompletedEventHandler(ByVal sender As Object, ByVal e As LoginCompletedEventArgs)

    ''' <summary>
    ''' The delegate with the 2 suffix and the one without it are distinct delegate types with
    ''' distinct args classes, so a handler written for one cannot be attached where the other is
    ''' expected, even though both Result properties return RESULTAT.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub MettreAJourDatesIntegrationPaiements2CompletedEventHandler(ByVal sender As Object, ByVal e As MettreAJourDatesIntegrationPaiements2CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub MettreAJourDatesIntegrationPaiementsCompletedEventHandler(ByVal sender As Object, ByVal e As MettreAJourDatesIntegrationPaiementsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub MettreAJourDonneesCompletedEventHandler(ByVal sender As Object, ByVal e As MettreAJourDonneesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub MettreAJourDonneesEtablissementCompletedEventHandler(ByVal sender As Object, ByVal e As MettreAJourDonneesEtablissementCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub MettreAJourNombreReservationsProchainDejeunerCompletedEventHandler(ByVal sender As Object, ByVal e As MettreAJourNombreReservationsProchainDejeunerCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub MettreAJourReservationsCompletedEventHandler(ByVal sender As Object, ByVal e As MettreAJourReservationsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ModifierHistoriquePassageCompletedEventHandler(ByVal sender As Object, ByVal e As ModifierHistoriquePassageCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ObtenirCreationsCompteCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirCreationsCompteCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ObtenirDatesDernMiseAJour2CompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirDatesDernMiseAJour2CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ObtenirDatesDernMiseAJourCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirDatesDernMiseAJourCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ObtenirDatesDernieresMiseAJour2CompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirDatesDernieresMiseAJour2CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ObtenirDatesDernieresMiseAJourCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirDatesDernieresMiseAJourCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ObtenirNomPcServeurCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirNomPcServeurCompletedEventArgs)

    ''' <summary>
    ''' The args for this handler return a PAIEMENT array instead of a single RESULTAT, so handlers
    ''' iterate Result rather than inspect one status object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ObtenirPaiementsCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirPaiementsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub ObtenirReservationsCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirReservationsCompletedEventArgs)

    ''' <summary>
    ''' The SaveDB handler gets a String result, unlike the RESULTAT-returning update and delete
    ''' operations around it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub SaveDBCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDBCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub SupprimerCreationCompteCompletedEventHandler(ByVal sender As Object, ByVal e As SupprimerCreationCompteCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub SupprimerHistoriqueCompletedEventHandler(ByVal sender As Object, ByVal e As SupprimerHistoriqueCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub SupprimerHistoriquePassageCompletedEventHandler(ByVal sender As Object, ByVal e As SupprimerHistoriquePassageCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub SupprimerHoteCompletedEventHandler(ByVal sender As Object, ByVal e As SupprimerHoteCompletedEventArgs)

    ''' <summary>
    ''' The TEST_CONNEXION and TEST_LISTE handlers both receive args whose Result is a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub TEST_CONNEXIONCompletedEventHandler(ByVal sender As Object, ByVal e As TEST_CONNEXIONCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Delegate Sub TEST_LISTECompletedEventHandler(ByVal sender As Object, ByVal e As TEST_LISTECompletedEventArgs)

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members, and DesignerCategory("code")
    ''' opens the class in code view. Result here yields the RESULTAT from the
    ''' MettreAJourDonneesEtablissement call.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class MettreAJourDonneesEtablissementCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Raw response values in return order. Only index 0 is ever read, so an empty array makes
        ''' Result throw IndexOutOfRangeException and a Nothing array makes it throw
        ''' NullReferenceException, but only for a call that completed without error or
        ''' cancellation.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor stores exception, cancelled and userState, which back the
            ' inherited Error, Cancelled and UserState properties that RaiseExceptionIfNecessary
            ' checks.
            MyBase.New(exception, cancelled, userState)
            ' The caller's array reference is stored as is, so later changes to that array are
            ' seen through Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                ' Throws TargetInvocationException wrapping Error when the call failed, and
                ' InvalidOperationException when it was cancelled, so the cast below runs only for
                ' a completed call.
                Me.RaiseExceptionIfNecessary()
                ' A first element of another type raises InvalidCastException here. A Nothing
                ' element passes through the cast.
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for MettreAJourNombreReservationsProchainDejeuner, with the same Result
    ''' contract as the class above.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class MettreAJourNombreReservationsProchainDejeunerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Because the constructor is Friend, handlers outside this assembly can receive these args
        ''' but never create them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                ' Trace: built with exception Nothing and cancelled True, reading Result throws
                ' InvalidOperationException here, and results(0) is never touched. A Nothing
                ' results array therefore causes no NullReferenceException in that case.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for MettreAJourReservations. Result gives the service's RESULTAT for the
    ''' reservation update.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class MettreAJourReservationsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Reading this property more than once repeats the error check and the cast each time. No
        ''' converted value is cached.
        ''' </summary>
        Public ReadOnly Property Result() As RESULTAT
            Get
                Me.RaiseExceptionIfNecessary()
                ' Only slot 0 matters. Any further elements in results are ignored.
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for SaveDB, whose single return value is a String.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class SaveDBCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns String, so a handler compares text instead of inspecting a RESULTAT object.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType to String goes through the Visual Basic conversion rules. A Nothing
                ' element comes back as Nothing, and a non-string element is converted if
                ' possible, instead of failing as a plain cast would.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for SupprimerHote, reporting the delete outcome as a RESULTAT.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class SupprimerHoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                Me.RaiseExceptionIfNecessary()
                ' The conversion is reached only after the base check passes. A faulted call never
                ' yields a RESULTAT, however its results array was filled.
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for DesactiveHote, shaped exactly like SupprimerHote's args but a separate
    ''' type tied to its own delegate.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class DesactiveHoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Exception and cancellation go straight to the base class. Only the results array is kept
        ''' in this class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for SupprimerCreationCompte, with its outcome exposed as RESULTAT.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class SupprimerCreationCompteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                ' Throws before any cast when Error is set, so a handler that reads Result without
                ' first testing Error must catch TargetInvocationException and read its
                ' InnerException.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for ObtenirPaiements, carrying a list of payments instead of a status.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class ObtenirPaiementsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the array itself. A Nothing element yields Nothing, which differs from an empty
        ''' array, so callers that loop over the result must handle both.
        ''' </summary>
        Public ReadOnly Property Result() As PAIEMENT()
            Get
                Me.RaiseExceptionIfNecessary()
                ' The whole PAIEMENT array sits in slot 0 as one value. It is not spread across
                ' the results elements.
                Return CType(Me.results(0), PAIEMENT())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for ObtenirReservations. Result is an array of HOTE_RESERVATION_SEMAINE.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class ObtenirReservationsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As HOTE_RESERVATION_SEMAINE()
            Get
                Me.RaiseExceptionIfNecessary()
                ' As with the payment list, the returned array is the one stored in results(0).
                ' Nothing is copied here, so edits by a handler change the same instance.
                Return CType(Me.results(0), HOTE_RESERVATION_SEMAINE())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for MettreAJourDatesIntegrationPaiements, returning a RESULTAT.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class MettreAJourDatesIntegrationPaiementsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                Me.RaiseExceptionIfNecessary()
                ' If the call succeeded but results(0) holds something other than a RESULTAT, this
                ' throws InvalidCastException rather than returning a partial value.
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for MettreAJourDatesIntegrationPaiements2. It is separate from the
    ''' unnumbered variant, although its Result type is the same.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class MettreAJourDatesIntegrationPaiements2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Filled once by the constructor and never reassigned, so every read of Result sees the
        ''' same slot.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for ObtenirCreationsCompte. Result is an array of CREATIONCOMPTE.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class ObtenirCreationsCompteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As CREATIONCOMPTE()
            Get
                Me.RaiseExceptionIfNecessary()
                ' A cancelled call throws before this cast. An empty CREATIONCOMPTE array is
                ' returned as empty, not as Nothing.
                Return CType(Me.results(0), CREATIONCOMPTE())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for TEST_LISTE, whose result is a String like SaveDB's.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class TEST_LISTECompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Converted with the same String rules as SaveDB. A Nothing slot gives a Nothing
                ' string, so check it before calling string members on the value.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for TEST_CONNEXION, returning a String.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class TEST_CONNEXIONCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Even a String result is guarded. A failed connection shows up as an exception
                ' thrown here, never as an empty or Nothing string.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for SupprimerHistorique, reporting the delete outcome as RESULTAT.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class SupprimerHistoriqueCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                Me.RaiseExceptionIfNecessary()
                ' Same contract as the other RESULTAT properties: check first, then convert slot
                ' 0.
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for SupprimerHistoriquePassage. It is distinct from SupprimerHistorique,
    ''' with its own delegate and args type.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class SupprimerHistoriquePassageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' userState is handed to the base class unchanged and comes back as UserState. This lets a
        ''' handler match this completion with the call that supplied the token.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion data for ModifierHistoriquePassage. Result yields the service's RESULTAT for the
    ''' change.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905")> _
    Public Class ModifierHistoriquePassageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Read Error and Cancelled first: when either is set, this property throws instead of
        ''' returning a RESULTAT.
        ''' </summary>
        Public ReadOnly Property Result() As RESULTAT
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class
End Namespace
