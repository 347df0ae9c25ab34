''' <summary>
''' Avancement de l'optimisation des exécutables (StartNgen) : le fichier en cours (TextInfo), le pourcentage
''' (Value) et un bouton Annuler qui met DialogResult à Cancel, que la boucle de traitement lit entre deux fichiers.
''' </summary>
Public Class frmProgress
    Inherits System.Windows.Forms.Form

    Private lblInfo As Label
    Private prgAvancement As ProgressBar
    Private WithEvents cmdAnnuler As Button

    Public Sub New()
        lblInfo = New Label
        prgAvancement = New ProgressBar
        cmdAnnuler = New Button
        Me.SuspendLayout()
        lblInfo.Location = New Point(12, 12)
        lblInfo.Size = New Size(456, 32)
        lblInfo.AutoEllipsis = True
        prgAvancement.Location = New Point(12, 48)
        prgAvancement.Size = New Size(456, 18)
        cmdAnnuler.Location = New Point(388, 76)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.Controls.AddRange(New Control() {lblInfo, prgAvancement, cmdAnnuler})
        Me.ClientSize = New Size(480, 112)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Optimisation des exécutables"
        Me.ResumeLayout(False)
    End Sub

    Public Property Value() As Integer
        Get
            Return prgAvancement.Value
        End Get
        Set(ByVal value As Integer)
            prgAvancement.Value = value
            prgAvancement.Refresh()
        End Set
    End Property

    Public Property TextInfo() As String
        Get
            Return lblInfo.Text
        End Get
        Set(ByVal value As String)
            lblInfo.Text = value
            lblInfo.Refresh()
        End Set
    End Property

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnuler.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
