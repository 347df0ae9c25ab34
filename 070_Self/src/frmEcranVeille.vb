''' <summary>
''' Closes the form on any click or key press, whether on the form itself or on the ClockAnalog
''' control, which needs its own handlers because a child control's clicks and keys don't reach the
''' form's. Disposing the form sets the shared ComptVeilleEcran counter back to zero.
''' </summary>
Public Class frmEcranVeille

    Private Sub frmEcranVeille_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

        Me.Close()

    End Sub

    Private Sub frmEcranVeille_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        'Réinitialise le compteur de l'écran de veille
        ComptVeilleEcran = 0

    End Sub

    Private Sub frmEcranVeille_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Me.Close()

    End Sub

    Private Sub ClockAnalog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClockAnalog.Click

        Me.Close()

    End Sub

    Private Sub ClockAnalog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ClockAnalog.KeyDown

        Me.Close()

    End Sub

End Class
