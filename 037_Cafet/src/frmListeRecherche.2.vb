''' <summary>
''' The search list is Self's (070 frmListeRecherche, compiled here too); the till adds the
''' pre-order settings it passes before each search.
''' </summary>
Partial Public Class frmListeRecherche

    Private _PrecommandeVisible As Boolean
    Private _Precommande_Id As Integer = -1

    Public Property PrecommandeVisible() As Boolean
        Get
            Return _PrecommandeVisible
        End Get
        Set(ByVal Value As Boolean)
            _PrecommandeVisible = Value
        End Set
    End Property

    Public Property Precommande_Id() As Integer
        Get
            Return _Precommande_Id
        End Get
        Set(ByVal Value As Integer)
            _Precommande_Id = Value
        End Set
    End Property

End Class
