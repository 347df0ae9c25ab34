''' <summary>
''' Holds an access type code and a particularity text, with no behavior.
''' </summary>
Public Class clsDroit
    Public TypeAcces As Integer
    Public Particularite As String
End Class
