' Stand-in for the C4000 cheque reader and printer on a serial port, a device that can't be had
' here. It holds the members that the suite calls: with no device, a read finds no cheque (an
' empty CMC7 line, which the callers treat as "nothing read") and printing a cheque does nothing.

''' <summary>Lecteur / imprimante de chèques C4000 sur le port COM donné.</summary>
Public Class C4000

    Private ReadOnly _Port As Integer

    Public Sub New(ByVal Port As Integer)
        _Port = Port
    End Sub

    ''' <summary>Lit la ligne CMC7 du chèque présenté ; vide quand aucun chèque n'est lu.</summary>
    Public Function Lire() As String
        Return String.Empty
    End Function

    ''' <summary>Imprime le montant (en centimes) et l'ordre sur le chèque présenté.</summary>
    Public Sub Remplir(ByVal Montant As Integer, ByVal Ordre As String)
    End Sub

End Class
