''' <summary>
''' Envoi d'un e-mail par le serveur SMTP configuré (ZZZ_Parametre Smtp*) : test de la
''' configuration (061 frmConfigGlobal) et avis de réservation refusée de l'espace numérique (042).
''' </summary>
Public Class Mail

    Private _Message As System.Net.Mail.MailMessage
    Private _Client As System.Net.Mail.SmtpClient

    ''' <param name="bPwdSecure">Connexion chiffrée (STARTTLS) pour transmettre le mot de passe.</param>
    ''' <param name="bFullSSL">Connexion entièrement chiffrée.</param>
    ''' <param name="iTimeout">Délai en millisecondes ; 0 garde celui par défaut.</param>
    Public Sub New(ByVal De As System.Net.Mail.MailAddress, ByVal A As System.Net.Mail.MailAddress, ByVal Objet As String, ByVal Corps As String, _
                   ByVal SmtpServeur As String, ByVal SmtpPort As String, ByVal bLoginRequis As Boolean, ByVal Login As String, ByVal Pwd As String, _
                   ByVal bPwdSecure As Boolean, ByVal bFullSSL As Boolean, ByVal iTimeout As Integer)
        _Message = New System.Net.Mail.MailMessage(De, A)
        _Message.Subject = Objet
        _Message.Body = Corps
        _Message.SubjectEncoding = System.Text.Encoding.UTF8
        _Message.BodyEncoding = System.Text.Encoding.UTF8

        _Client = New System.Net.Mail.SmtpClient(SmtpServeur, CInt(SmtpPort))
        If bLoginRequis Then
            _Client.Credentials = New System.Net.NetworkCredential(Login, Pwd)
        End If
        _Client.EnableSsl = bPwdSecure OrElse bFullSSL
        If iTimeout > 0 Then _Client.Timeout = iTimeout
    End Sub

    Public Sub Send()
        Try
            _Client.Send(_Message)
        Finally
            _Message.Dispose()
        End Try
    End Sub

End Class
