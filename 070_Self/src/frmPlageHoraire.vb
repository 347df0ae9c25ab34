''' <summary>
''' Dialog for switching the time-slot setting on or off: on load it copies PlageHoraireActive into
''' the switch and updates the labels, and on close it writes the switch back, stores it in
''' configuration when the checkbox asks, and calls fMain.SauveWebSelf.
''' </summary>
Public Class frmPlageHoraire

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click

        PlageHoraireActive = Switch.Value.AsBoolean

        If chkConserveParametre.Checked Then
            VELRELIA.Global.Variables.ConfigEVROTEC.SetValue("bSelfPasPlageHoraire", Switch.Value.AsBoolean)
        End If

        ' Runs whether or not the setting was stored in configuration.
        fMain.SauveWebSelf()

        Me.Close()

    End Sub

    Private Sub Switch_ValueChanged(ByVal sender As Object, ByVal e As Iocomp.Classes.ValueBooleanEventArgs) Handles Switch.ValueChanged

        Select Case Switch.Value.AsBoolean
            Case True
                lblActive.Visible = True
                lblDesactive.Visible = False
            Case False
                lblActive.Visible = False
                lblDesactive.Visible = True
        End Select

    End Sub

    Private Sub frmPlageHoraire_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Switch.Value.AsBoolean = PlageHoraireActive

        ' The handler reads only Switch.Value, so passing Nothing is harmless; the call makes the
        ' labels match the loaded value even if setting it raised no ValueChanged.
        Call Switch_ValueChanged(Switch, Nothing)

    End Sub

End Class
