'''<Summary>
'''Types communs aux monnayeurs : état du périphérique, type de paiement et périphériques ouverts.
'''</Summary>
Public Module modData

    Public Enum EtatMonnayeur
        NonDisponible = 0
        Disponible = 1
    End Enum

    Public Enum TypePaiement
        Fixe = 0
        Libre = 1
    End Enum

    ' Jeu de bits des périphériques ouverts (_Device)
    <Flags()> Public Enum DeviceEnum
        Changer = 1
        Bill = 2
    End Enum

End Module

'''<Summary>
'''Fin de transaction : montant inséré et succès de la vente.
'''</Summary>
Public Class EndTransactionEventArgs
    Inherits EventArgs

    Public ReadOnly Montant As Decimal
    Public ReadOnly Succes As Boolean

    Public Sub New(ByVal Montant As Decimal, ByVal Succes As Boolean)
        Me.Montant = Montant
        Me.Succes = Succes
    End Sub

End Class
