Imports VELRELIA

''' <summary>
''' Form permettant d'envoyer un message popup à un autre ordinateur
''' </summary>
Public Class frmSendMessage
    ''' <summary>Ressource FR</summary>
    Dim rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_RemoteManager", GetType(Ressources.Ressources).Assembly)
    ''' <summary>Objet de la socket UDP pour l'envoi d'un message</summary>
    Private sendMsg As ClientWinSock.Remote

    ''' <summary>
    ''' Trap la fermeture  du formulaire pour libérer la mémoire
    ''' </summary>
    Private Sub frmSendMessage_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        sendMsg = Nothing
    End Sub

    ''' <summary>
    ''' Charge le formulaire de saisie d'un message popup a un autre utilisateur
    ''' </summary>
    Private Sub frmSendMessage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.users.png")

        cmdOk.AccesBoutons(Global.VELRELIA.Global.Droit.Edition)

        SelectListePC()

        sendMsg = New ClientWinSock.Remote
    End Sub

    ''' <summary>
    ''' Lance le processus d'envoi d'un message popup
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        SendMessage()
    End Sub

    ''' <summary>
    ''' Affiche/Cache le champ de saisie de l'ip
    ''' </summary>
    Private Sub lblTitreMarge_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreMarge.DoubleClick
        ' The IP panel starts hidden, and this is the only way shown to reveal it.
        pnlIpAdresse.Visible = Not pnlIpAdresse.Visible
    End Sub

    ''' <summary>
    ''' Rend disponible le champ ip
    ''' </summary>
    Private Sub chkIpAdresse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIpAdresse.CheckedChanged
        txtIpAdress.Enabled = chkIpAdresse.Checked
    End Sub

    ''' <summary>
    ''' Ecriture dans le message : supprime l'ancien rapport
    ''' </summary>
    Private Sub txtMessage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMessage.TextChanged
        ' A new message invalidates the previous report.
        lblRapport.Text = ""
    End Sub

    ''' <summary>
    ''' selection d'une autre ligne du combo
    ''' </summary>
    Private Sub cboUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUser.Click
        lblRapport.Text = ""
    End Sub

#Region "Routines personnelles"
    ''' <summary>
    ''' Rempli le combo avec la liste des PC disponibles (sauf PC local)
    ''' </summary>
    Private Sub SelectListePC()
        Dim ds As New DataSet

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim slt As String = "SELECT Pc_Nom, Pc_Nom As Name_Pc "
        slt = slt & "FROM ZZZ_Pc "
        slt = slt & "WHERE Pc_Nom <> '' "
        ' Both sides are uppercased, so the local PC is excluded whatever its case in the table.
        slt = slt & vbTab & "AND UPPER(Pc_Nom) <> " & VELRELIA.Conversion.Convert.ToTxtBDD(My.Computer.Name.ToUpper()) & " "
        slt = slt & "ORDER BY Pc_Nom "
        Global.VELRELIA.Global.Controls.RempliCombo(slt, cboUser, "Name_Pc", "Pc_Nom")

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Envoi du message
    ''' </summary>
    Private Sub SendMessage()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' IsPcValide runs first, so a missing PC warns even for an empty message. A blank or
        ' whitespace-only message sends nothing and shows no report.
        If IsPcValide() AndAlso txtMessage.Text.Trim().Length > 0 Then
            lblRapport.ForeColor = Color.Black
            lblRapport.Text = "Envoi du message en cours ..."
            ' Repaint now, because the send below blocks the UI thread.
            lblRapport.Refresh()

            ' IsPcValide already called GetPcName once, so this repeats the lookup and any
            ' IP-to-name conversion.
            sendMsg.NomPcDistant = GetPcName() 'Cette méthode peut aussi recevoir un nom DNS

            If sendMsg.SendPopup(txtMessage.Text, False) Then
                lblRapport.ForeColor = Color.Green
                lblRapport.Text = rmMessage.GetString("frmMain.MsgBoxSucces")
            Else
                lblRapport.ForeColor = Color.Red
                lblRapport.Text = sendMsg.ErrorMessage
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Renvoi le nom court ou DNS de la machine
    ''' </summary>
    Private Function GetPcName() As String
        ' Hiding the panel leaves the box checked, so the IP is still used while hidden.
        If chkIpAdresse.Checked Then
            Try
                ' An invalid IP is thrown into the same catch as a failed name lookup, so both
                ' show one error and return an empty name.
                If Validation.Validate.IsValidIP(txtIpAdress.Text) Then
                    Return VELRELIA.Conversion.Convert.GetComputerName(txtIpAdress.Text)
                Else
                    Throw New Exception
                End If
            Catch ex As Exception
                MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxIpInvalide"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        ElseIf cboUser.Text.Length > 0 Then
            Return cboUser.Text
        Else
            MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxSelectNomPc"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' An empty string means failure, and IsPcValide relies on it.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Renvoi True si un nom de PC a pu être obtenu
    ''' </summary>
    Private Function IsPcValide() As Boolean
        Return GetPcName() <> ""
    End Function

#End Region

End Class
