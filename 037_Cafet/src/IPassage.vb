''' <summary>
''' Exposes a passage's establishment, amount, tariff and stock flag read-only, and saves it,
''' returning an integer.
''' </summary>
Public Interface IPassage
    ReadOnly Property Etab_Id() As Integer
    ReadOnly Property Prix_Montant() As Integer
    ReadOnly Property Tarif_Lib() As String
    ReadOnly Property Tarif_Num_Tarif() As Integer
    ReadOnly Property GestionStock() As Boolean
    Function SauvePassage() As Integer
End Interface
