''' <summary>
''' Journal de la synchronisation avec l'espace numérique : LogSynchroOnLine.txt dans le dossier
''' de l'application (lu par ConsultLog). ShowMessageSynchroOnLine dit si les messages sont
''' aussi affichés (Synchro le règle à sa création).
''' </summary>
Friend Class Log

    Public Shared ShowMessageSynchroOnLine As Boolean = False

    ''' <summary>
    ''' Ajoute le message au journal et, si bAfficher et ShowMessageSynchroOnLine, l'affiche avec
    ''' l'icône donnée.
    ''' </summary>
    Public Shared Sub LogSynchroOnLine(ByVal sMessage As String, ByVal bAfficher As Boolean, ByVal icone As MessageBoxIcon)
        VELRELIA.IO.FileRW.AddToLogFile(VELRELIA.Global.Variables.AppDir & "\LogSynchroOnLine.txt", sMessage)
        If bAfficher AndAlso ShowMessageSynchroOnLine Then
            MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, icone)
        End If
    End Sub

End Class
