Namespace espacenumerique.dto
Public Class IdentifiantDto
    Public identifiantIdInt As Integer
    Public identifiantEmailService As String
    Public hoteIdInt As Integer
    Public identifiantToken As String
    ''' <summary>
    ''' Date is a value type, so when unset this holds Date.MinValue, never Nothing.
    ''' </summary>
    Public identifiantDateDernConn As Date
    Public identifiantSso As String


End Class
End Namespace
