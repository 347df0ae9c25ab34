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

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Identifiant d'accès direct à l'espace numérique (042 Traitement, AccessToken des courriers) :
    ''' l'adresse e-mail du compte et l'empreinte SHA1 de son mot de passe (en hexadécimal).
    ''' </summary>
    Public Sub New(ByVal emailService As String, ByVal pwdSha1 As Byte())
        identifiantEmailService = emailService
        identifiantToken = BitConverter.ToString(pwdSha1).Replace("-", "").ToLower
    End Sub


End Class
End Namespace
