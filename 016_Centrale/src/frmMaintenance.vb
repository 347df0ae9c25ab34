' A maintenance dialog where each button runs one action and then closes the dialog: it reloads
' configuration, launches an external executable, opens a text file from the application folder,
' or shows another form.
Option Explicit On
Option Strict On
Imports VELRELIA.Passe
Imports VELRELIA.Config
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Graphisme
Imports VELRELIA.Message
Imports VELRELIA.Database
Imports VELRELIA.Environnement

Public Class frmMaintenance

    Private Sub frmMaintenance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        imgForm.Image = Image.GetFromRessource("VELRELIA.Ressources.reglage2.png")
    End Sub

    ''' <summary>
    ''' The close and OK buttons share this handler, so OK saves or applies nothing; it only closes.
    ''' </summary>
    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click, cmdOk.Click
        Me.Close()
    End Sub

    Private Sub cmdRechargerConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRechargerConfig.Click
        RechargerEVROTEC()
        Me.Close()
    End Sub

    Private Sub cmdConfigEVROTEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigEVROTEC.Click
        Try
            ' An empty catch ignores any launch failure, such as a missing executable, so the
            ' dialog closes either way.
            Process.Start(AppDir & "\bin\Evrotec.exe")
        Catch ex As Exception

        End Try
        Me.Close()
    End Sub

    Private Sub cmdEditMemoire_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditMemoire.Click
        Try
            ' Process.Start opens the text file with the program associated with it, and errors
            ' are ignored as above.
            Process.Start(AppDir & "\memoire.txt")
        Catch ex As Exception

        End Try
        Me.Close()
    End Sub

    Private Sub cmdVisuTrans_Click(sender As System.Object, e As System.EventArgs) Handles cmdVisuTrans.Click

        Trans.Show()

        Me.Close()

    End Sub
End Class
