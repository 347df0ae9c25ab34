''' <summary>
''' Outils de ConfigMirozo (son programme n'est pas dans le dépôt) : le contenu de base de la carte
''' SD d'un lecteur, l'archive SD.zip livrée à côté du programme, décompressée sur la carte avant les
''' fichiers de configuration et le firmware.
''' </summary>
Public Module Utils

    Public Sub UnzipSD(ByVal drive As String)
        Call New VELRELIA.IO.ZIP().Unzip(System.IO.Path.Combine(Application.StartupPath, "SD.zip"), drive)
    End Sub

End Module
