' Runs a full data synchronisation: exports local data, then imports data for the applications
' whose boards are in use. Every display shows a wait message and the network indicator stays on
' for the whole run. The result goes to the trace, and the card prompt is restored afterwards.
Imports VELRELIA.Global

Module modImportExportData

    Public Function RefreshData() As Boolean

        Dim FontColor As Color = Color.Black

        Trans.AfficherPartout(rmMsg.GetString("patienter"), rmMsg.GetString("maj_data"), Nothing)
        AfficherMessage("Synchronisation des données, patienter ...", Color.DarkCyan)
        fMain.TemoinReseau.Connected = True
        fMain.TemoinReseau_Refresh()

        Dim FullMessage As String

        ' The import only runs after a successful export; a failed export skips both the import
        ' and the tag update.
        If ImportExportData.ExportData Then

            If ImportExportData.ImportData(GetListAppliPicUsed()) Then
                FullMessage = "Mise à jour des données terminée avec succès."
                FontColor = Color.DarkCyan
            Else
                FullMessage = "Erreur lors de l'importation des données : " & Variables.BDD.ErrorMessage
                FontColor = Color.Red
            End If

            ' The refresh tag is written whenever the export succeeded, even if the import then
            ' failed.
            SetTagRefresh() 'Utilisé pour maj du TAG refresh data. Permets de remplir le temoin sur la centrale.

        Else
            FullMessage = "La mise à jour des données a échoué car le serveur de données n'a pas répondu ou une synchro. est en cours." & vbCrLf
            FullMessage &= "Le programme tentera une nouvelle synchronisation dans quelques minutes."
            FontColor = Color.Red
        End If

        AfficherMessage(FullMessage, FontColor)

        ' The indicator is turned off and the card prompt is shown again on both the success and
        ' failure paths.
        fMain.TemoinReseau.Connected = False
        Trans.AfficherPartout(rmMsg.GetString("presentez"), rmMsg.GetString("votre_carte"), Nothing)

    End Function

End Module
