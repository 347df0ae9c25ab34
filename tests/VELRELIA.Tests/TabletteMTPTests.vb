Imports System.IO
Imports Xunit
Imports VELRELIA.TabletteMTP

Public Class TabletteMTPTests

    ' Échange avec la tablette Android comme frmPDA le fait : la tablette est trouvée par son nom,
    ' sa base est rapatriée, et une photo envoyée remplace celle du même nom dans Photos_PDA.
    <Fact>
    Public Sub TabletteEchangeBaseEtPhotos()
        Dim d As String = Path.Combine(Path.GetTempPath(), "velrelia_mtp_" & Guid.NewGuid().ToString("N"))
        Dim dirAppli As String = Path.Combine(d, "Tablette 1", "LorbeVoDAP")
        Directory.CreateDirectory(Path.Combine(dirAppli, "Photos_PDA"))
        File.WriteAllText(Path.Combine(dirAppli, "bdd_ts_pda.pda"), "passages")
        File.WriteAllText(Path.Combine(dirAppli, "Photos_PDA", "12"), "ancienne")
        Dim photo As String = Path.Combine(d, "12.png")
        File.WriteAllText(photo, "nouvelle")
        Environment.SetEnvironmentVariable("VELRELIA_MTP", d)
        Try
            Dim liste As ArrayList = TabletteAndroid.InitialiserListeTablettes()
            Assert.Equal(New ArrayList From {"Tablette 1"}, liste)

            Dim tablette As New TabletteAndroid("Tablette 1")
            Assert.True(tablette.IsAppareilVELRELIA())
            Assert.True(tablette.HasFichierBdd())
            Dim copie As String = Path.Combine(d, "PointagePda.pda")
            Assert.True(tablette.RecupererFichierBdd(copie))
            Assert.Equal("passages", File.ReadAllText(copie))

            Assert.True(tablette.EnvoyerFichierVersTablette(photo, TabletteAndroid.EmplacementFichier.SorliensTSFiles_Images))
            Assert.False(File.Exists(Path.Combine(dirAppli, "Photos_PDA", "12")))
            Assert.Equal("nouvelle", File.ReadAllText(Path.Combine(dirAppli, "Photos_PDA", "12.png")))
        Finally
            Environment.SetEnvironmentVariable("VELRELIA_MTP", Nothing)
            Directory.Delete(d, True)
        End Try
    End Sub

End Class
