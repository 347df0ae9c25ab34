Imports VELRELIA.Global

Module modImportExportData

    Function RefreshData() As Boolean

        ' A missing key counts as False, which skips the whole refresh.
        If (Variables.ConfigEVROTEC.Value("bSemiTempsReel", False)) Then

            fMain.RazEcran()

            fMain.AfficherMessage(rmMsg.GetString("refresh_data"), True, Color.DarkOrchid)
            modMain.Trans.AfficherPartout(rmMsg.GetString("patienter"), rmMsg.GetString("maj_data"))

            'Déclenchement de la procédure si la base de données est disponible
            If (Variables.BDDServeur.IsConnectable()) Then
                ' Import runs only when the export returned True, so a failed export skips the
                ' import.
                If (VELRELIA.Global.ImportExportData.ExportData()) Then
                    VELRELIA.Global.ImportExportData.ImportData(GetListAppliPicUsed())
                End If
            End If

            ' No biometric reader in the EVROTEC config means a card prompt; otherwise the maintenance
            ' message is shown.
            If (Biometrie_GetLecteursDepuisEVROTEC(False).Length = 0) Then
                fMain.AfficherMessage(rmMsg.GetString("presenter_carte"), Color.Green)
            Else
                fMain.AfficherMessage(rmMsg.GetString("entretien_biometrie"), Color.Green)
            End If
            modMain.Trans.AfficherPartout(rmMsg.GetString("presenter"), rmMsg.GetString("votre_carte"))
        End If
    End Function
End Module
