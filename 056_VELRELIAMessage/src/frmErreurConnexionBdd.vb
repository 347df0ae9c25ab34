Imports VELRELIA.Environnement

''' <summary>
''' Fenêtre spécifique expliquant le problème de connexion à la base de données.<br/>
''' Contrairement à ce que suggère son nom, ce formulaire ne sert pas qu'en cas d'erreur de connexion.<br/>
''' <u>Exemple d'utilisation :</u><br/>
''' <code>Dim frmErreur As New frmErreurConnexionBdd(
'''                                    SQLDB.GetBddName(),
'''                                    SQLDB.GetIpServer(),
'''                                    SQLDB.GetPortServer(),
'''                                    GetPreferences().Evrotec.General.ActiveEvrotecMode,
'''                                    "Impossible de joindre le serveur de gestion",
'''                                    "Veuillez vérifier que l'application ou le service dédié est lancé sur le serveur de gestion.",
'''                                    ex.Message & ex.StackTrace)
'''
'''     frmErreur.ShowDialog()</code>
''' </summary> 
Public Class frmErreurConnexionBdd

    Public Sub New(dbName As String, IpServer As String, PortServer As String, bEvrotec As Boolean, sServerName As String, sMessage As String, sDetailErreur As String)

        InitializeComponent()


        ' Affichage défini la configuration de connection actuelle et l'erreur
        If bEvrotec Then
            grpConfiguration.Text = grpConfiguration.Text.Replace("Configuration", "Configuration EVROTEC")
        End If
        lblDbName.Text = dbName
        lblIpServer.Text = IpServer

        ' REMARQUE : il peut ne pas avoir de serveur (s'il n'est pas atteignable) car
        ' le IP retourne les valeurs attribuées initialement dans case où la connexion
        ' se fait en IP. Dans ce cas le message "Impossible de trouver le nom depuis l'adresse IP"

        If IpServer = "127.0.0.1" OrElse IpServer = GetIpAdresse() Then
            lblIpServer.Text += "(cet ordinateur)"
        End If

        lblPortServer.Text = PortServer
        ' A server name equal to the address means name lookup failed, so a notice is shown
        ' instead.
        lblServerName.Text = IIf(sServerName = IpServer, "[Impossible de trouver le nom depuis l'adresse IP]", sServerName)
        lblErreur.Text = sDetailErreur

        ' An empty or whitespace-only message hides the advice panel; a Nothing message would
        ' throw on Trim.
        If sMessage.Trim().Length = 0 Then
            ' Shrinks the form by exactly the panel's height so the bottom-anchored close button
            ' moves up under the error box.
            Me.Height = Me.Height - grpMessage.Height
            grpMessage.Visible = False
        Else
            lblMessage.Text = sMessage
        End If

    End Sub

    ''' <summary>
    ''' Fermeture de la fenêtre.
    ''' </summary>
    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

End Class
