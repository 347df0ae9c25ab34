Imports System.IO
Imports Xunit

Public Class IOTests

    Private Shared Function DossierTemp() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "velrelia_io_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' Le journal d'un programme (Trace, Memoire) : chaque ajout est une ligne datée à la fin du fichier.
    <Fact>
    Public Sub JournalAjouteDesLignesDatees()
        Dim d As String = DossierTemp()
        Dim Trace As New VELRELIA.IO.FileRW(Path.Combine(d, "Trace.txt"))
        Trace.AddToLogFile("Démarrage en cours ...")
        VELRELIA.IO.FileRW.AddToLogFile(Trace.FileName, "Arrêt : OK")

        Dim lignes() As String = File.ReadAllLines(Trace.FileName)
        Assert.Equal(2, lignes.Length)
        Assert.EndsWith(" Démarrage en cours ...", lignes(0))
        Assert.EndsWith(" Arrêt : OK", lignes(1))
        ' ConsultLog lit la date et l'heure dans les deux premiers champs.
        Dim champs() As String = lignes(1).Split(" "c)
        Assert.True(Date.TryParseExact(champs(0) & " " & champs(1), "dd/MM/yyyy HH:mm:ss", Nothing, Globalization.DateTimeStyles.None, Nothing))
        Directory.Delete(d, True)
    End Sub

    ' Paquet de mise à jour : un dossier et ses sous-dossiers compressés, puis restitués à l'identique.
    <Fact>
    Public Sub ZipDossierPuisDecompression()
        Dim d As String = DossierTemp()
        Dim src As String = Path.Combine(d, "Patch")
        Directory.CreateDirectory(Path.Combine(src, "BIN"))
        File.WriteAllText(Path.Combine(src, "PatchVersion.txt"), "3.0.1")
        File.WriteAllText(Path.Combine(src, "BIN", "VersionTS.txt"), "3.0.1.7")
        Dim zipFichier As String = Path.Combine(d, "Patch.zip")

        Dim progression As New List(Of Double)
        Dim zipPatch As New VELRELIA.IO.ZIP()
        AddHandler zipPatch.Progress, Sub(s, e) progression.Add(e.ProgressValue)
        zipPatch.ZipFolder(src, zipFichier)
        Assert.Equal(100.0, progression.Last())

        Dim dest As String = Path.Combine(d, "Sortie")
        zipPatch.Unzip(zipFichier, dest)
        Assert.Equal("3.0.1", File.ReadAllText(Path.Combine(dest, "PatchVersion.txt")))
        Assert.Equal("3.0.1.7", File.ReadAllText(Path.Combine(dest, "BIN", "VersionTS.txt")))
        Directory.Delete(d, True)
    End Sub

End Class
