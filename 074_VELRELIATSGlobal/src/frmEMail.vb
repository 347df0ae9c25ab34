''' <summary>
''' Affiche un courriel de l'historique des e-mails d'une fiche (expéditeur, destinataire, date,
''' état, objet et texte).
''' </summary>
Public Class frmEMail
    Inherits VELRELIA.Forms.PopupTS

    Private lblEntete As Label
    Private txtCorps As TextBox
    Private WithEvents cmdFermer As Button

    Public Sub New(ByVal Mail As MailHote)
        MyBase.New()
        lblEntete = New Label
        txtCorps = New TextBox
        cmdFermer = New Button
        Me.SuspendLayout()
        lblEntete.Location = New Point(12, 12)
        lblEntete.Size = New Size(560, 80)
        lblEntete.Text = "De : " & Mail.De & vbCrLf & "À : " & Mail.A & vbCrLf & _
                         "Date : " & Mail.DateEnvoi.ToString("g") & vbCrLf & "État : " & Mail.Etat & vbCrLf & _
                         "Objet : " & Mail.Sujet
        txtCorps.Location = New Point(12, 96)
        txtCorps.Size = New Size(560, 260)
        txtCorps.Multiline = True
        txtCorps.ReadOnly = True
        txtCorps.ScrollBars = ScrollBars.Vertical
        txtCorps.Text = Mail.Corps
        cmdFermer.DialogResult = DialogResult.Cancel
        cmdFermer.Location = New Point(492, 366)
        cmdFermer.Size = New Size(80, 26)
        cmdFermer.Text = "Fermer"
        Me.ClientSize = New Size(584, 404)
        Me.Controls.AddRange(New Control() {lblEntete, txtCorps, cmdFermer})
        Me.CancelButton = cmdFermer
        Me.Text = "E-mail"
        Me.Titre = "E-mail envoyé"
        Me.ResumeLayout(False)
    End Sub

End Class
