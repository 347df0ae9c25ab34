' Event data reporting the outcome of a transaction: whether it succeeded, whether it was
' cancelled, and optionally its recorded ticket.
Imports Microsoft.VisualBasic
Imports System


Public Class TransactionEventArgs
    Inherits EventArgs
    Private _Result As Boolean
    Private _Ticket As CRInfosEnregistrement
    Private _TransactionAnnulee As Boolean

    ''' <summary>
    ''' This overload passes Nothing as the ticket, so Ticket can be Nothing and callers must check
    ''' it.
    ''' </summary>
    Public Sub New(ByVal result As Boolean, ByVal resetTransaction As Boolean)
        Me.New(result, resetTransaction, Nothing)
    End Sub

    Public Sub New(ByVal result As Boolean, ByVal resetTransaction As Boolean, ByVal ticket As CRInfosEnregistrement)
        _Result = result
        ' The resetTransaction argument is exposed as TransactionAnnulee.
        _TransactionAnnulee = resetTransaction
        _Ticket = ticket
    End Sub

    Public ReadOnly Property Result() As Boolean
        Get
            Return Me._Result
        End Get
    End Property

    Public ReadOnly Property Ticket() As CRInfosEnregistrement
        Get
            Return Me._Ticket
        End Get
    End Property

    Public ReadOnly Property TransactionAnnulee() As Boolean
        Get
            Return Me._TransactionAnnulee
        End Get
    End Property
End Class
