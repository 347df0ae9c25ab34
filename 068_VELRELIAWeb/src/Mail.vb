''' <summary>
''' Envoi d'un E-Mail par le serveur SMTP configuré (frmConfigGlobal : mail de test ; espace
''' numérique : avertissement d'une réservation impossible). La connexion sécurisée STARTTLS
''' (mot de passe sécurisé) ou SSL complète passe par EnableSsl de System.Net.Mail ; un délai
''' de 0 garde celui par défaut.
''' </summary>
Public Class Mail

    Private _Message As System.Net.Mail.MailMessage
    Private _Client As System.Net.Mail.SmtpClient

    Public Sub New(ByVal Expediteur As System.Net.Mail.MailAddress, ByVal Destinataire As System.Net.Mail.MailAddress, _
                   ByVal Sujet As String, ByVal Message As String, ByVal Serveur As String, ByVal Port As Integer, _
                   ByVal LoginRequis As Boolean, ByVal Login As String, ByVal Pwd As String, _
                   ByVal PwdSecure As Boolean, ByVal FullSSL As Boolean, ByVal Timeout As Integer)
        _Message = New System.Net.Mail.MailMessage(Expediteur, Destinataire)
        _Message.Subject = Sujet
        _Message.Body = Message
        _Message.SubjectEncoding = System.Text.Encoding.UTF8
        _Message.BodyEncoding = System.Text.Encoding.UTF8

        _Client = New System.Net.Mail.SmtpClient(Serveur, Port)
        If LoginRequis Then _Client.Credentials = New System.Net.NetworkCredential(Login, Pwd)
        _Client.EnableSsl = PwdSecure OrElse FullSSL
        If Timeout > 0 Then _Client.Timeout = Timeout
    End Sub

    ''' <summary>Envoie le message ; une erreur d'envoi remonte à l'appelant.</summary>
    Public Sub Send()
        _Client.Send(_Message)
    End Sub

End Class
