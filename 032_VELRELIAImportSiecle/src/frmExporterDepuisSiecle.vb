''' <summary>
''' Export form that, as shown, only closes itself, and whose load handler does nothing.
''' </summary>
Public Class frmExporterDepuisSiecle

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub frmExporterDepuisSiecle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
