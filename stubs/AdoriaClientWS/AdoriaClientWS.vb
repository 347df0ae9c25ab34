' Stand-in for the web-service client of the catering management service (three services: the
' hosts, the sales and the bookings). The service can't be had here: the messages are plain data
' classes with the fields that 051 and 068 fill and read, and each call of a service fails as a
' call to an unreachable server does, with a WebException, which the callers catch and report.

Namespace Hote

    Public Class ExternalTrade
        Inherits System.ComponentModel.Component

        Public Property Timeout As Integer = 100000

        Public Function post(ByVal key As String, ByVal data As postMessage) As result()
            Throw Indisponible.Exception("ExternalTrade (hôtes)")
        End Function
    End Class

    Public Class postMessage
        Public data As level()
    End Class

    Public Class level
        Public name As String
        Public internalCode1 As String
        Public credit As Decimal
        Public creditSpecified As Boolean
        Public expirationDate As Date
        Public expirationDateSpecified As Boolean
        Public resources As resource()
        Public userAccount As account
        Public childsLevel As level()
    End Class

    Public Class account
        Public name As String
        Public firstName As String
        Public mail As String
        Public internalCode As String
        Public passwordInit As String
        Public credit As Decimal
        Public creditSpecified As Boolean
        Public transactionLogs As TransactionLog()
    End Class

    Public Class TransactionLog
        Public Amount As Decimal
        Public AmountSpecified As Boolean
        Public BillNumber As String
        Public TransactionDate As Date
        Public TransactionDateSpecified As Boolean
        Public Comment As String
    End Class

    Public Class resource
        Public internalCode As String
        Public price As Decimal
        Public priceSpecified As Boolean
    End Class

    ' Résultat d'un envoi asynchrone des hôtes (068 en a le gestionnaire postCompleted).
    Public Class postCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private ReadOnly _Result As result()

        Public Sub New(ByVal results As result(), ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            _Result = results
        End Sub

        Public ReadOnly Property Result As result()
            Get
                RaiseExceptionIfNecessary()
                Return _Result
            End Get
        End Property
    End Class

    Public Class result
        Public status As Integer
        Public message As String
    End Class

End Namespace

Namespace Conso

    Public Class ServiceCateringSales
        Inherits System.ComponentModel.Component

        Public Property Timeout As Integer = 100000

        Public Function SendSales(ByVal key As String, ByVal data As SalesMessage) As result()
            Throw Indisponible.Exception("ServiceCateringSales (ventes)")
        End Function
    End Class

    Public Class SalesMessage
        Public CashRegisterList As CashRegister()
    End Class

    Public Class CashRegister
        Public Identity As String
        Public DocumentNumber As String
        Public NumberDayCashCollection As Integer
        Public NumberDayCashCollectionSpecified As Boolean
        Public CashCollectionList As CashCollection()
    End Class

    Public Class CashCollection
        Public SaleDate As Date
        Public SaleDateSpecified As Boolean
        Public LockDateTime As Date
        Public LockDateTimeSpecified As Boolean
        Public DestinationCode As String
        Public CategoryCode As String
        Public GuestNumber As Integer
        Public GuestNumberSpecified As Boolean
        Public TtcAmount As Decimal
        Public TtcAmountSpecified As Boolean
    End Class

    Public Class Sale
    End Class

    Public Class SaleDetail
    End Class

    Public Class result
        Public message As String
    End Class

End Namespace

Namespace Reserv

    Public Class ExternalTrade
        Inherits System.ComponentModel.Component

        Public Property Timeout As Integer = 100000

        Public Function [get](ByVal key As String, ByVal dateDebut As Date, ByVal dateDebutSpecified As Boolean, ByVal dateFin As Date, ByVal dateFinSpecified As Boolean, ByRef reponse As getMessage) As result()
            Throw Indisponible.Exception("ExternalTrade (réservations)")
        End Function
    End Class

    Public Class getMessage
        Public data As transaction()
    End Class

    Public Class transaction
        Public booking As stage
        Public undo As stage
    End Class

    Public Class stage
        Public [date] As Date
        Public dateSpecified As Boolean
        Public account As level
        Public detail As stageDetail()
    End Class

    Public Class stageDetail
        Public internalCode As String
        Public quantity As Integer
        Public quantitySpecified As Boolean
        Public extraInformation As String
        Public recipient As level
    End Class

    Public Class level
        Public internalCode1 As String
    End Class

    Public Class result
        Public message As String
    End Class

End Namespace

Friend Class Indisponible
    Friend Shared Function Exception(ByVal service As String) As System.Net.WebException
        Return New System.Net.WebException("Le service web " & service & " n'est pas joignable.", System.Net.WebExceptionStatus.ConnectFailure)
    End Function
End Class
