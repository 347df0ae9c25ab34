Partial Class frmCreateSD

    ''' <summary>
    ''' Les outils de ConfigMirozo (son programme n'est pas dans le dépôt) que frmCreateSD appelle :
    ''' le contenu de base de la carte SD d'un lecteur, l'archive SD.zip livrée à côté du programme,
    ''' décompressée sur la carte avant les fichiers de configuration et le firmware. Rangés dans la
    ''' boîte : un module Utils de l'espace VELRELIA cacherait VELRELIA.Global.Utils aux autres parties.
    ''' </summary>
    Private NotInheritable Class Utils

        Public Shared Sub UnzipSD(ByVal drive As String)
            Call New VELRELIA.IO.ZIP().Unzip(System.IO.Path.Combine(Application.StartupPath, "SD.zip"), drive)
        End Sub

    End Class

End Class
