''' <summary>
''' Carries a Depileur state in one of two forms, leaving the other member Nothing. The string
''' constructor fills only EtatCBDepil and removes every semicolon, so "A;B" becomes "AB". The other
''' constructor fills only Etat.
''' </summary>
Public Class EtatDepileurEventArgs
    Inherits EventArgs

    Dim _etat As Depileur.StateReceivedEventArgs
    Dim _EtatCBDepil As String

    Public Sub New(ByVal etat As String)
        _EtatCBDepil = etat.Replace(";", "")
    End Sub

    Public Sub New(ByVal etat As Depileur.StateReceivedEventArgs)
        _etat = etat
    End Sub

    Public Property Etat() As Depileur.StateReceivedEventArgs
        Get
            Return _etat
        End Get
        Set(ByVal Value As Depileur.StateReceivedEventArgs)
            _etat = Value
        End Set
    End Property

    Public ReadOnly Property EtatCBDepil() As String
        Get
            Return _EtatCBDepil
        End Get
    End Property

End Class
