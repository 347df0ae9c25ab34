' Lets the user pick the current week number. On load the spinner is capped at the configured
' number of weeks and preset to the current week. On close the chosen week and today's week of the
' year, counted from Monday, are applied to the shared configuration and shown on the main window.
' If the box is ticked, they are also written to ZZZ_Config.
Imports VELRELIA.Global

Public Class frmSemaine

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        'RESUME[]
        ' On met en place la nouvelle semaine
        ' et on met à jour la config si demandé
        Dim Requete As String
        Variables.ConfigGeneral.ModifierSemaineActuelle(CInt(updConfig_Semaine_Actuel.Value), VELRELIA.DateTime.DateTime.GetWeekOfYear(Now, DayOfWeek.Monday))
        fMain.lblSemaine.Text = "Semaine n°" & VELRELIA.Global.Variables.ConfigGeneral.Config_Semaine_Actuel

        If chkConserveParametre.Checked = True Then
            Requete = "UPDATE ZZZ_Config "
            Requete = Requete & "SET "
            Requete = Requete & "	Config_Semaine_Actuel = '" & CInt(updConfig_Semaine_Actuel.Value) & "', "
            Requete = Requete & "   Config_Semaine_Changement = " & VELRELIA.DateTime.DateTime.GetWeekOfYear(Now, DayOfWeek.Monday) & " "
            ' If the update fails, only the database error is shown: the in-memory change made
            ' above stays and the window still closes.
            If Not VELRELIA.Global.Variables.BDD.ExecuteUpdate(Requete) Then MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        'on ferme la fenêtre
        Me.Close()
    End Sub

    Private Sub frmSemaine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        updConfig_Semaine_Actuel.MaxValue = VELRELIA.Global.Variables.ConfigGeneral.Config_Nb_Semaine
        updConfig_Semaine_Actuel.Value = VELRELIA.Global.Variables.ConfigGeneral.Config_Semaine_Actuel
    End Sub
End Class
