Partial Class frmMain

    ''' <summary>
    ''' Messages du monnayeur NRI C2 (connexion, montants, fin de transaction) : leur texte va au
    ''' journal de l'onglet Monnayeur.
    ''' </summary>
    Private Sub monnayeur_Message(ByVal sender As Object, ByVal e As MessageEventArgs) Handles monnayeur.Message
        If e.Texte <> "" Then txtLogMonnayeur.AppendText(e.Texte & vbCrLf)
    End Sub

End Class
