''' <summary>
''' Shows a form that its close button's click handler simply closes.
''' </summary>
Public Class frmCodeIncident

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub
End Class
