' Prepares the application at startup. It parses the command line, loads the configuration named
' by it, and refuses incompatible settings. It then stops a second copy that uses the same
' configuration and sets the current user. Each refusal shows a message and ends the process with
' End. The configuration must be loaded before any Variables.ConfigEVROTEC value is read, and the
' pointage flags must be settled before the login decision. Unhandled exceptions are passed to
' ErreurInconnue.
Option Strict Off

Imports VELRELIA.Message
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports VELRELIA.config
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.donnees
Imports VELRELIA.passe
Imports VELRELIA.Graphisme
Imports VELRELIA.Ressources

Namespace My

Partial Class MyApplication
    
    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        LigneDeCmd = New CommandLine

        ' The CommandLine constructor may already have ended the process. The configuration file
        ' comes from FileEVROTEC, such as "evrotec3".
        If Not GlobalInit.InitGlobalConfigEVROTEC(LigneDeCmd.FileEVROTEC) Then
            msgBox.TimeBeforeClose = 30
            msgBox.Show("Erreur dans le chargement du fichier " & LigneDeCmd.FileEVROTEC.ToUpper & ".cfg" & vbCrLf & vbCrLf & rmMsg.GetString("impossible_continuer"), "STOP", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If

        ' Multi-instance mode is refused when the configuration enables both the network path and
        ' semi-real-time mode. This matches the help text, which says semi-temps is not handled
        ' with -m.
        If LigneDeCmd.MultiInstance AndAlso _
           Variables.ConfigEVROTEC.GetValue(Of Boolean)("bCheminReseau") AndAlso _
           Variables.ConfigEVROTEC.GetValue(Of Boolean)("bSemiTempsReel") Then
            msgBox.TimeBeforeClose = 30
            msgBox.Show("Impossible de fonctionner en mode semi-temps réel" & vbCrLf & _
                        "avec le paramètre -" & LigneDeCmd.FileEVROTEC & " en ligne de commande", "STOP", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If

        ' The configuration applies pointage only when neither -p nor -pf was given. Forced
        ' multiple passages follow only if the configuration also turns pointage on.
        If Not LigneDeCmd.ModePointage AndAlso Not LigneDeCmd.ForceMultiPassage Then
            If Variables.ConfigEVROTEC.GetValue(Of Boolean)("bSelfModePointage") Then ' Demarrage direct en mode pointage
                LigneDeCmd.ModePointage = True
                If Variables.ConfigEVROTEC.GetValue(Of Boolean)("bSelfModePointageMultiPassage") Then ' Autoriser le passage multiple en mode pointage
                    LigneDeCmd.ForceMultiPassage = True
                End If
            End If
        End If

        ' Any exception thrown during the duplicate check is caught and ignored, so startup goes
        ' on.
        Try
            Dim num_evrotec As Integer = 0
            ' If NumEvrotec is empty, TryParse leaves 0, so the default configuration is checked.
            Integer.TryParse(LigneDeCmd.NumEvrotec, num_evrotec)
            ' A positive PID means another instance with the same configuration number is running.
            Dim pid As Integer = Environnement.GetOtherSelfOrCentraleRunningPID(True, num_evrotec)
            If pid > 0 Then
                ' Checked again after one second; only a PID still found on the second check stops
                ' this start.
                System.Threading.Thread.Sleep(1000)
                pid = Environnement.GetOtherSelfOrCentraleRunningPID(True, num_evrotec)
            End If
            If pid > 0 Then ' Un Self lance sur ce poste, et meme EVROTEC => arret du second ou activation du premier lance
                msgBox.TimeBeforeClose = 5
                msgBox.Show("Un autre Self est déjà lancé sur cet ordinateur avec la même configuration (EVROTEC" & LigneDeCmd.NumEvrotec & ")." & vbCrLf & vbCrLf & _
                            "Il va être affiché.", "STOP", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Try
                    ' Failures to bring the other instance forward are ignored; this process ends
                    ' either way.
                    AppActivate(pid)
                    Environnement.SetFocusAppli(Diagnostics.Process.GetProcessById(pid).ProcessName)
                Catch
                End Try
                End
            End If
        Catch ex As Exception
        End Try

        ' Login runs only outside pointage mode, which may have been set by the configuration
        ' above, and only when bSelfLogin is on. ConfigBDD runs before GetUser.
        If Not LigneDeCmd.ModePointage AndAlso _
           Variables.ConfigEVROTEC.GetValue(Of Boolean)("bSelfLogin") Then
            ConfigBDD()
            Variables.User_Id = Passe.GetUser(Variables.ConfigEVROTEC)
            ' A user id of 0 ends the process.
            If Variables.User_Id = 0 Then
                End
            End If
        Else
            ' Pointage mode, or a configuration without login, runs under the fixed user -99 named
            ' "HYPER".
            Variables.User_Id = -99
            Variables.User_Nom = "HYPER"
        End If

    End Sub

    Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' Wraps the exception in ThreadExceptionEventArgs so the shared ErreurInconnue handler can
        ' take it.
        ErreurInconnue(sender, New System.Threading.ThreadExceptionEventArgs(e.Exception))
    End Sub

End Class
End Namespace
