''' <summary>
''' Wraps one token string; the parameterless constructor leaves token as Nothing.
''' </summary>
Public Class TokenDto
    Public token As String

    Public Sub New()

    End Sub

    Public Sub New(token As String)
        Me.token = token
    End Sub

End Class
