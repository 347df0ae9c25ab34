Imports VELRELIA.Global

''' <summary>
''' Fonctions de maintenance d'une borne (Self, Cafétéria) : configuration EVROTEC, rechargement
''' de cette configuration et redémarrage, que le programme de la borne fait sur les évènements
''' RechargerEVROTEC et RestartApplication ; édition du fichier MEMOIRE.TXT.
''' </summary>
Public Class frmMaintenance
    Inherits PopupTS

    ''' <summary>Levé pour que la borne recharge sa configuration EVROTEC.</summary>
    Public Event RechargerEVROTEC()
    ''' <summary>Levé pour que la borne redémarre le programme.</summary>
    Public Event RestartApplication()

    Friend WithEvents cmdConfigEVROTEC As Button
    Friend WithEvents cmdRechargerConfig As Button
    Friend WithEvents cmdEditMemoire As Button
    Friend WithEvents cmdRedemarrer As Button
    Friend WithEvents cmdFermer As Button

    Public Sub New()
        MyBase.New()
        cmdConfigEVROTEC = New Button With {.Text = "&Configuration EVROTEC"}
        cmdRechargerConfig = New Button With {.Text = "Recharger la configuration &EVROTEC"}
        cmdEditMemoire = New Button With {.Text = "Editer MEMOIRE.TXT"}
        cmdRedemarrer = New Button With {.Text = "&Redémarrer l'application"}
        cmdFermer = New Button With {.Text = "&Fermer", .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Dim y As Integer = 12
        For Each b As Button In New Button() {cmdConfigEVROTEC, cmdRechargerConfig, cmdEditMemoire, cmdRedemarrer}
            b.Location = New Point(12, y)
            b.Size = New Size(276, 30)
            Me.Controls.Add(b)
            y += 36
        Next
        cmdFermer.Location = New Point(188, y + 6)
        cmdFermer.Size = New Size(100, 28)
        Me.Controls.Add(cmdFermer)
        Me.ClientSize = New Size(300, y + 46)
        Me.CancelButton = cmdFermer
        Me.KeyPreview = True
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Maintenance"
        Me.Titre = "Fonctions de maintenance"
        Me.ResumeLayout(False)
    End Sub

    Private Sub frmMaintenance_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.reglage2.png")
    End Sub

    Private Sub cmdConfigEVROTEC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConfigEVROTEC.Click
        Lancer(Variables.AppDir & "\bin\Evrotec.exe")
    End Sub

    Private Sub cmdEditMemoire_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditMemoire.Click
        ' Le fichier s'ouvre dans le programme associé aux fichiers .txt.
        Lancer(Variables.AppDir & "\memoire.txt")
    End Sub

    Private Sub cmdRechargerConfig_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRechargerConfig.Click
        RaiseEvent RechargerEVROTEC()
        Me.Close()
    End Sub

    Private Sub cmdRedemarrer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRedemarrer.Click
        Me.Close()
        RaiseEvent RestartApplication()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    ' Un programme absent ne montre rien : la fenêtre se ferme dans tous les cas.
    Private Sub Lancer(ByVal Chemin As String)
        Try
            Process.Start(Chemin)
        Catch ex As Exception
        End Try
        Me.Close()
    End Sub

End Class
