''' <summary>
''' Outcome holder: resultat is compared against SUCCES or ERREUR, with a message and an untyped
''' value.
''' </summary>
Public Class Resultat
    Public Shared SUCCES As String = "success"
    Public Shared ERREUR As String = "error"
    Public resultat As String
    Public message As String
    Public value As Object

End Class
