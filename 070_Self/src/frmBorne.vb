' Places each control from BorneSelf on the form at load, stacked in a column, and removes every
' control again once the form closes.
Imports VELRELIA.ControlsActif
Imports VELRELIA.Graphisme.Image

Public Class frmBorne

    Private Sub frmBorne_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        imgForm.Image = GetFromRessource("VELRELIA.Ressources.takeone2.jpg")

        Dim _Borne As TS_Borne
        For i As Integer = 1 To BorneSelf.Count
            _Borne = BorneSelf(i)
            _Borne.Name = "Borne" & i
            ' Rows are 110 pixels apart from y=75, so the third control sits at y=295.
            _Borne.Location = New Point(170, 75 + (110 * (i - 1)))
            _Borne.Active = BorneSelf(i).Active

            Me.Controls.Add(_Borne)
        Next i

        ' Height is 300 per control: two controls give 600 by 600.
        Me.Size = New Size(600, BorneSelf.Count * 300)

    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub frmBorne_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Me.Controls.Clear()
    End Sub
End Class
