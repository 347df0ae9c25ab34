''' <summary>
''' Collects a name and an error detail, then closes with OK only when both are filled in. Typing in
''' a box hides its error label, and the detail box also refreshes a character counter. Send checks
''' both fields and sets DialogResult, which closes the form when it is shown modally.
''' </summary>
Public Class frmDetailErreur
    Private Sub txtNom_TextChanged(sender As Object, e As EventArgs) Handles txtNom.TextChanged
        lblNomInvalide.Visible = False
    End Sub

    Private Sub txtDetail_TextChanged(sender As Object, e As EventArgs) Handles txtDetail.TextChanged
        lblDetailInvalide.Visible = False

        ' Shows the raw length, including spaces, e.g. "12 / 500".
        lblNbCaracteres.Text = txtDetail.Text.Length & " / 500"
        lblNbCaracteres.Refresh()
    End Sub

    Private Sub cmdEnvoyer_Click(sender As Object, e As EventArgs) Handles cmdEnvoyer.Click
        If IsSaisieValide() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Function IsSaisieValide() As Boolean
        Dim bValid As Boolean
        bValid = True

        ' Both checks always run, so both error labels can show at once; whitespace-only text
        ' counts as empty.
        If txtDetail.Text.Trim().Length = 0 Then
            lblDetailInvalide.Visible = True
            bValid = False
        End If
        If txtNom.Text.Trim().Length = 0 Then
            lblNomInvalide.Visible = True
            bValid = False
        End If

        Return bValid
    End Function
End Class
