''' <summary>
''' Pairs a code string with a label string, each exposed as a read-write property; the
''' parameterless constructor leaves both Nothing until set, while the two-argument constructor
''' fills both at once.
''' </summary>
Public Class Item
    ' Classe représentant un item de combo / liste
    Private _Code As String
    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal Value As String)
            _Code = Value
        End Set
    End Property

    Private _Libelle As String
    Public Property Libelle() As String
        Get
            Return _Libelle
        End Get
        Set(ByVal Value As String)
            _Libelle = Value
        End Set
    End Property

    Public Sub New()

    End Sub


    Public Sub New(ByVal itemCode As String, ByVal itemLibelle As String)
        _Code = itemCode
        _Libelle = itemLibelle

    End Sub


End Class
