' Shows a switch for whether reservations are active, with the inverse stored in the shared
' IgnorerReserv flag. On load the switch is set from that flag, and the labels are refreshed. On
' close the flag is written back, saved to configuration only if the checkbox is ticked, and
' fMain.SauveWebSelf runs before the form closes.
Imports VELRELIA.[Global].Variables

Public Class frmReservation

#Region "Events scéen"

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click

        '----------------------------------
        'Backup
        '----------------------------------
        IgnorerReserv = Not Switch.Value.AsBoolean

        If chkConserveParametre.Checked Then
            ConfigEVROTEC.SetValue("bRSVPasReservSelf", Not Switch.Value.AsBoolean)      'Sauve paramètre seulement si l'usager a spécifier de le faire
        End If
        fMain.SauveWebSelf()

        Close()

    End Sub


    Private Sub frmReservActivation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Switch.Value.AsBoolean = Not IgnorerReserv
        ' Calling the handler directly makes the labels match the loaded value; the handler
        ' ignores its arguments, so Nothing is enough.
        Switch_ValueChanged(Switch, Nothing)
    End Sub

#End Region

#Region "Controls"

    Private Sub Switch_ValueChanged(ByVal sender As System.Object, ByVal e As Iocomp.Classes.ValueBooleanEventArgs) Handles Switch.ValueChanged

        ' Exactly one of the two labels is visible at a time.
        Select Case Switch.Value.AsBoolean

            Case True

                lblActive.Visible = True
                lblDesactive.Visible = False

            Case False

                lblActive.Visible = False
                lblDesactive.Visible = True

        End Select

    End Sub

#End Region

End Class
