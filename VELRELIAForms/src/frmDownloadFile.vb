Imports System.Net

''' <summary>
''' Téléchargement de la nouvelle version : DownloadFile copie l'adresse (http ou file:///) dans
''' le fichier temporaire en montrant l'avancement ; une fois complet, le fichier prend
''' l'extension .exe et le programme d'installation est lancé. Annuler arrête le téléchargement
''' et efface le fichier incomplet.
''' </summary>
Public Class frmDownloadFile
    Inherits System.Windows.Forms.Form

    Private WithEvents Client As WebClient
    Private _Fichier As String = ""
    Private _Erreur As String = ""

    Private lblMessage As Label
    Private prgTelechargement As ProgressBar
    Friend WithEvents cmdAnnuler As Button

    Public Sub New()
        lblMessage = New Label
        prgTelechargement = New ProgressBar
        cmdAnnuler = New Button
        Me.SuspendLayout()
        lblMessage.Location = New Point(12, 12)
        lblMessage.Size = New Size(376, 32)
        prgTelechargement.Location = New Point(12, 48)
        prgTelechargement.Size = New Size(376, 18)
        cmdAnnuler.Location = New Point(308, 76)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(400, 112)
        Me.Controls.AddRange(New Control() {lblMessage, prgTelechargement, cmdAnnuler})
        Me.ControlBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Téléchargement"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Télécharge Adresse dans Fichier (fenêtre modale), puis lance l'installation.
    ''' </summary>
    Public Sub DownloadFile(ByVal Adresse As String, ByVal Fichier As String, Optional ByVal Version As String = "")
        _Fichier = Fichier
        _Erreur = ""
        lblMessage.Text = "Téléchargement de la " & IIf(Version = "", "nouvelle version", "version " & Version) & "..."
        If System.IO.File.Exists(Fichier) Then System.IO.File.Delete(Fichier)
        Client = New WebClient
        Client.DownloadFileAsync(New Uri(Adresse), Fichier)
        Me.ShowDialog()
        Client.Dispose()
        Client = Nothing
        If _Erreur.Length > 0 Then
            MessageBox.Show(_Erreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf System.IO.File.Exists(Fichier) Then
            Installer(Fichier)
        End If
    End Sub

    ' Le fichier complet prend son nom d'installation (setup.tmp -> setup.exe) et est lancé.
    Private Sub Installer(ByVal Fichier As String)
        Dim Setup As String = System.IO.Path.ChangeExtension(Fichier, ".exe")
        Try
            If System.IO.File.Exists(Setup) Then System.IO.File.Delete(Setup)
            System.IO.File.Move(Fichier, Setup)
            Process.Start(Setup)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Client_DownloadProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs) Handles Client.DownloadProgressChanged
        prgTelechargement.Value = Math.Max(0, Math.Min(100, e.ProgressPercentage))
    End Sub

    Private Sub Client_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles Client.DownloadFileCompleted
        If e.Cancelled Then
            _Erreur = "Téléchargement annulé."
        ElseIf Not e.Error Is Nothing Then
            _Erreur = e.Error.Message
        End If
        If _Erreur.Length > 0 Then
            Try
                If System.IO.File.Exists(_Fichier) Then System.IO.File.Delete(_Fichier)
            Catch ex As Exception
            End Try
        End If
        If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
    End Sub

    Private Sub frmDownloadFile_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Téléchargement fini avant l'affichage.
        If Client Is Nothing OrElse Not Client.IsBusy Then Me.Close()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnuler.Click
        If Not Client Is Nothing Then Client.CancelAsync()
    End Sub

End Class
