''' <summary>
''' Asks whether to attach a database backup and leaves the chosen path in sCheminSauvegarde for the
''' caller to read once the form closes. Each button sets that path, then closes the form.
''' </summary>
Public Class frmJoindreSauvegarde
    ''' <summary>
    ''' Empty means no backup. It stays empty if the file dialog is cancelled or the save fails.
    ''' </summary>
    Public sCheminSauvegarde As String = ""

    Private Sub cmdOuiSauvegardeAFaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOuiSauvegardeAFaire.Click
        sCheminSauvegarde = SaveDb()
        Me.Close()
    End Sub

    Private Sub cmdOuiSauvegardeExistante_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOuiSauvegardeExistante.Click
        If OpenFileDialogBackup.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sCheminSauvegarde = OpenFileDialogBackup.FileName
        End If

        Me.Close()
    End Sub

    Private Sub cmdNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNon.Click
        sCheminSauvegarde = ""
        Me.Close()
    End Sub


    Function SaveDb() As String
        Try

            'ici : message : en cours d'export ...
            lblMessage.Text = "Sauvegarde de la base de données en cours." & vbCrLf & vbCrLf & "Veuillez patienter ..."
            lblMessage.Visible = True
            ' Repainting and pumping messages make the wait message show before the save blocks
            ' the UI thread.
            Me.Refresh()
            Application.DoEvents()

            SaveDb = VELRELIA.Global.DataBase.SaveBDDDansTemp(Nothing)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            ' A failed save returns an empty path, like choosing no.
            SaveDb = ""
            Exit Function
        Finally
            'ici : ok : export terminé
            lblMessage.Visible = False
            Me.Refresh()
        End Try

        Exit Function
    End Function

End Class
