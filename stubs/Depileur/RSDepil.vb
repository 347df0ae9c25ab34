' Stand-in for the RSDepil driver of the card dispenser wired straight to a COM port. Its protocol
' is not in the repo, so this stand-in never finds a dispenser: Connecter leaves IsConnected False
' and returns "" (the callers then show "Aucun dépileur détecté" and go through the PIC dispenser
' boards), and the dispenser commands answer "ComKO", the code the callers read as "Le dépileur de
' carte ne répond pas".

''' <summary>
''' État reçu du dépileur.
''' </summary>
Public Class StateReceivedEventArgs
    Inherits EventArgs

    Private _Etat As String

    Public Sub New(ByVal Etat As String)
        _Etat = Etat
    End Sub

    Public ReadOnly Property Etat() As String
        Get
            Return _Etat
        End Get
    End Property
End Class

Public Class RSDepil

    Private Const COM_KO As String = "ComKO"

    Private _IsConnected As Boolean = False

    Public Event StateReceived(ByVal sender As Object, ByVal e As StateReceivedEventArgs)

    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return _IsConnected
        End Get
    End Property

    ''' <summary>
    ''' Rend le nom du port du dépileur trouvé, "" si aucun.
    ''' </summary>
    Public Function Connecter(ByVal Trace As Boolean) As String
        Return Connecter(Trace, "")
    End Function

    Public Function Connecter(ByVal Trace As Boolean, ByVal PortName As String) As String
        _IsConnected = False
        Return ""
    End Function

    Public Sub Close()
        _IsConnected = False
    End Sub

    Public Function Depiler() As String
        Return COM_KO
    End Function

    Public ReadOnly Property Etat() As String
        Get
            Return COM_KO
        End Get
    End Property

    Public Sub Reset()
    End Sub

End Class
