''' <summary>
''' Password dialog that opens access unless a registry marker is present. On load it gets a client
''' matrix string from the Hyper helpers and shows it. It then computes two accepted passwords, one
''' from that matrix and one from the month at load time. OK, or Enter through KeyDown, returns
''' DialogResult.OK when the "Clef" value under the current user's Hyper settings key exists. It
''' also returns OK when the typed text matches either password, ignoring case. Otherwise a message
''' is shown and the dialog stays open. Escape or Cancel returns Cancel. Any error while reading the
''' registry counts as not installed.
''' </summary>
Public Class frmHyper

#Region "variables"
    Private MatricePasse(4, 4) As Integer
    Private sMatriceCliente, sPwdClient, sPwdMois As String
#End Region

#Region "événements"

    Private Sub frmHyper_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MatricePasse = Hyper.GetMatricePasse
        sMatriceCliente = Hyper.GetMatriceCliente(MatricePasse)
        sPwdClient = Hyper.GetHyperClient(MatricePasse, sMatriceCliente)
        sPwdMois = Hyper.GetHyperMois(Now.Month)

        Me.lblMatriceClient.Text = sMatriceCliente
        Me.lblHyperInstalled.Visible = Me.IsHyperInstalled()
    End Sub

    Private Sub frmHyper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.cmdOk.PerformClick()
            Case Keys.Escape
                Me.cmdAnnuler.PerformClick()
        End Select
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try

            If Me.IsHyperInstalled Then
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                If Me.txtPasse.Text.ToUpper = Me.sPwdClient.ToUpper Or Me.txtPasse.Text.ToUpper = Me.sPwdMois.ToUpper Then
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    MessageBox.Show("Mot de passe incorrect", Application.ProductName, MessageBoxButtons.OK)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


#End Region

#Region "private methods"
    Private Function IsHyperInstalled() As Boolean
        Dim bRetour As Boolean = False
        Try
            bRetour = Not (My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LorbeVo\Hyper", "Clef", Nothing) Is Nothing)
        Catch ex As Exception
        End Try
        Return bRetour
    End Function
#End Region
End Class
