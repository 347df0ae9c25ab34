Imports Xunit

''' <summary>
''' Le service LorbeVo (071) démarré sur ce PC, et le client Remote (002) qui l'appelle par
''' localhost, comme un programme de la suite appelle le service d'un autre PC.
''' </summary>
Public Class WinSockServiceFixture
    Implements IDisposable

    Public ReadOnly Service As VELRELIA.ServiceWinSock.ServiceWinSock
    Public ReadOnly Repertoire As String

    Public Sub New()
        Repertoire = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "LorbeVo_" & Guid.NewGuid().ToString("N"))
        System.IO.Directory.CreateDirectory(System.IO.Path.Combine(Repertoire, "BIN"))
        Service = New VELRELIA.ServiceWinSock.ServiceWinSock
        Service.RepertoireVELRELIA = Repertoire
        Service.Demarrer()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Service.Arreter()
        Try
            System.IO.Directory.Delete(Repertoire, True)
        Catch
        End Try
    End Sub
End Class

Public Class WinSockTests
    Implements IClassFixture(Of WinSockServiceFixture)

    Private ReadOnly Fixture As WinSockServiceFixture

    Public Sub New(ByVal fixture As WinSockServiceFixture)
        Me.Fixture = fixture
    End Sub

    <Fact>
    Public Sub PopupArriveAuServiceDuPc()
        Dim texte As String = "Maintenance à 12h " & Guid.NewGuid().ToString("N")
        Dim remote As New VELRELIA.ClientWinSock.Remote
        remote.NomPcDistant = "localhost"

        Assert.True(remote.SendPopup(texte, False), remote.ErrorMessage)

        Dim log As String = System.IO.File.ReadAllText(System.IO.Path.Combine(Fixture.Repertoire, "LOG", "LogClientWinSock.txt"))
        Assert.Contains("Message affiché : " & texte, log)
    End Sub

    <Fact>
    Public Sub RepertoireDistantListeEtFichierTelecharge()
        Dim editions As String = System.IO.Path.Combine(Fixture.Repertoire, "Editions")
        System.IO.Directory.CreateDirectory(editions)
        Dim fichier As String = System.IO.Path.Combine(editions, "12.xml")
        Dim contenu As Byte() = System.Text.Encoding.UTF8.GetBytes("<Edition titre=""Journal des passages"" />" & Chr(3) & Chr(31))
        System.IO.File.WriteAllBytes(fichier, contenu)
        Dim remote As New VELRELIA.ClientWinSock.Remote("localhost")

        Dim sousRepertoires = New VELRELIA.ClientWinSock.DirectoryInfo(Fixture.Repertoire, remote).GetDirectories()
        Assert.Contains(sousRepertoires, Function(d) d.Name = "Editions")
        Dim fichiers = New VELRELIA.ClientWinSock.DirectoryInfo(editions, remote).GetFiles()
        Dim fi As VELRELIA.ClientWinSock.FileInfo = Assert.Single(fichiers)
        Assert.Equal("12.xml", fi.Name)
        Assert.Equal(contenu.Length, fi.Size)

        Dim copie As String = System.IO.Path.GetTempFileName()
        Assert.True(remote.DownloadFile(fi.FullName, copie), remote.ErrorMessage)
        Assert.Equal(contenu, System.IO.File.ReadAllBytes(copie))
        System.IO.File.Delete(copie)

        ' Un fichier absent du PC distant : False et la raison, rien n'est écrit ici
        Assert.False(remote.DownloadFile(System.IO.Path.Combine(editions, "13.xml"), copie))
        Assert.Contains("13.xml", remote.ErrorMessage)
        Assert.False(System.IO.File.Exists(copie))
    End Sub

    <Fact>
    Public Sub VersionInstalleeDuPcLue()
        Dim programme As String = GetType(Assert).Assembly.Location
        System.IO.File.Copy(programme, System.IO.Path.Combine(Fixture.Repertoire, "BIN", "TS.exe"), True)
        System.IO.File.WriteAllLines(System.IO.Path.Combine(Fixture.Repertoire, "BIN", "VersionTS.txt"), New String() {"Date de dernière mise à jour", "2612011200"})
        Dim remote As New VELRELIA.ClientWinSock.Remote("localhost")
        Dim version As String = String.Empty
        Dim numUpdate As Long = 0

        Assert.True(remote.VersionTS(version), remote.ErrorMessage)
        Assert.True(remote.NumUpdateTS(numUpdate), remote.ErrorMessage)

        Assert.Equal(System.Diagnostics.FileVersionInfo.GetVersionInfo(programme).FileVersion, version)
        Assert.Equal(2612011200L, numUpdate)
    End Sub

End Class

Public Class WinSockSansServiceTests

    <Fact>
    Public Sub PcSansServiceRenvoieErreurSansAttendre()
        Dim remote As New VELRELIA.ClientWinSock.Remote("localhost")
        Dim chrono As Stopwatch = Stopwatch.StartNew()

        Assert.False(remote.SendPopup("Personne n'écoute", False))

        Assert.NotEqual("", remote.ErrorMessage)
        Assert.True(chrono.Elapsed.TotalSeconds < 10)
    End Sub

End Class

Public Class ListenerWinSockTests

    <Fact>
    Public Sub OrdreDuCentraleArriveAuListener()
        ' Global.Centrale envoie ses ordres ainsi, au port 12001 du PC de la Centrale
        Dim listener As New VELRELIA.ListenerWinSock.Listener(12001)
        Dim recu As String = Nothing
        Dim arrive As New Threading.ManualResetEvent(False)
        AddHandler listener.MessageArrive, Sub(sender, e)
                                               recu = e.Message
                                               arrive.Set()
                                           End Sub
        listener.Start()
        Try
            Dim client As New VELRELIA.ClientWinSock.AsynchronousClient("localhost", 12001)
            Dim reponse As String = ""

            Assert.True(client.Send(VELRELIA.Protocole.Action.OrdrePourLeCentrale, "5", reponse), reponse)

            Assert.True(arrive.WaitOne(5000))
            Assert.Equal("5", recu)
        Finally
            listener.StopListen()
        End Try
    End Sub

End Class
