Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit
Imports Mirozo.Materiel
Imports Mirozo.Serveur
Imports Mirozo.ExplorerSD

Public Class MaterielTests

    ' Trame STX, fonction, sous-fonction, longueur (2 octets), données, CRC (XOR des données), ETX.
    Private Shared Function Trame(ByVal cf As Char, ByVal csf As Char, ByVal donnees As String) As Byte()
        Dim data As Byte() = Text.Encoding.Default.GetBytes(donnees)
        Dim crc As Byte = 0
        For Each b As Byte In data
            crc = crc Xor b
        Next
        Dim t As New List(Of Byte) From {2, Convert.ToByte(cf), Convert.ToByte(csf), CByte(data.Length >> 8), CByte(data.Length And 255)}
        t.AddRange(data)
        t.Add(crc)
        t.Add(3)
        Return t.ToArray()
    End Function

    <Fact>
    Public Sub CommandeVersionEtSaReponse()
        Dim cmd As New Version(Version.EnumSousFonction.SOFTWARE)
        Assert.Equal(New Byte() {2, Asc("V"), Asc("S"), 0, 1, Asc("0"), Asc("0"), 3}, cmd.GetBytes())

        ' La réponse peut arriver en deux lectures du socket.
        Dim reponse As Byte() = Trame("v"c, "s"c, "2.0.0b23")
        Assert.False(cmd.ReceiveBytes(reponse.Take(6).ToArray(), 6))
        Assert.True(cmd.ReceiveBytes(reponse.Skip(6).ToArray(), reponse.Length - 6))

        Assert.False(cmd.IsErreur)
        Assert.True(cmd.EndCommande)
        Assert.Equal(Commande.EnumFonction.VERSION, cmd.Fonction)
        Dim v As Version = Assert.IsType(Of Version)(cmd.Materiel)
        Assert.Equal("2.0.0b23", v.VersionSoft)
    End Sub

    <Fact>
    Public Sub BadgeLuParLeBoitier()
        ' Trame poussée par le boîtier (ServeurMirozo) : port;type;csn;badge.
        Dim cmd As New Commande()
        Dim trameBadge As Byte() = Trame("C"c, "P"c, "2;A;04A1B2;12345678" & vbCr)
        Assert.True(cmd.ReceiveBytes(trameBadge, trameBadge.Length))

        Dim badge As Badge = Assert.IsType(Of Badge)(cmd.Materiel)
        Assert.Equal(Commande.EnumFonction.BADGE, cmd.Fonction)
        Assert.Equal(2S, badge.ComPort)
        Assert.Equal(ConfigBadge.TypeBadge.VELRELIA, badge.TypeBadge)
        Assert.Equal("04A1B2", badge.Csn)
        Assert.Equal("12345678", badge.BadgeDecodee)
    End Sub

    <Fact>
    Public Sub TrameErronee()
        ' CRC faux : la trame va jusqu'à l'ETX et finit en erreur.
        Dim reponse As Byte() = Trame("v"c, "s"c, "2.0.0b23")
        reponse(reponse.Length - 2) = reponse(reponse.Length - 2) Xor CByte(1)
        Dim cmd As New Version(Version.EnumSousFonction.SOFTWARE)
        Assert.True(cmd.ReceiveBytes(reponse, reponse.Length))
        Assert.True(cmd.IsErreur)
        Assert.True(cmd.EndCommande)
        Assert.Equal("Erreur mirozo, CRC incorrect", cmd.ErrorMessage)
        Assert.Null(cmd.Materiel)

        ' Trame coupée : pas de fin de commande.
        cmd = New Version(Version.EnumSousFonction.SOFTWARE)
        reponse = Trame("v"c, "s"c, "2.0.0b23")
        Assert.False(cmd.ReceiveBytes(reponse, reponse.Length - 2))
        Assert.False(cmd.EndCommande)
        Assert.Null(cmd.Materiel)

        ' ETX manquant : la trame est perdue, la suivante est lue.
        cmd = New Version(Version.EnumSousFonction.SOFTWARE)
        reponse(reponse.Length - 1) = 0
        Assert.False(cmd.ReceiveBytes(reponse, reponse.Length))
        reponse = Trame("v"c, "s"c, "2.0.1")
        Assert.True(cmd.ReceiveBytes(reponse, reponse.Length))
        Assert.Equal("2.0.1", CType(cmd.Materiel, Version).VersionSoft)
    End Sub

    <Fact>
    Public Sub ExploreSDCardListeLaCarte()
        ' Réponses "a" du boîtier à la commande Fichier ExploreSdCard, une entrée par trame ; les
        ' trames de fichier n'ont pas d'octet de fonction.
        Dim cmd As New Fichier(Fichier.EnumSousFonction.ExploreSdCard, "/")
        Dim entrees As New List(Of FichierInfos)
        For Each entree As String In {"DCIM,0,14/12/2026 10:05:30,16", "param.ini,2048,01/12/2026 08:00:00,32"}
            Dim reponse As List(Of Byte) = Trame("f"c, "a"c, entree).ToList()
            reponse.RemoveAt(1)
            Assert.True(cmd.ReceiveBytes(reponse.ToArray(), reponse.Count))
            entrees.Add(CType(cmd.Materiel, Fichier).FileInfos)
        Next
        Assert.Equal(New Date(2026, 12, 14, 10, 5, 30), entrees(0).DateModif)
        Assert.Equal(FichierInfos.Attrib.Directory, entrees(0).Attribut)
        Assert.Equal(2048L, entrees(1).Size)

        Using explorateur As New ExploreSDCard()
            explorateur.GoHome()
            For Each fi As FichierInfos In entrees
                explorateur.AddItems(fi)
            Next
            explorateur.ShowItems()
            Dim liste As ListView = CType(explorateur.Controls.Find("lsvSDCard", True)(0), ListView)
            Assert.Equal({"DCIM", "param.ini"}, liste.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Assert.Equal("param.ini", CType(liste.Items(1).Tag, FichierInfos).FullPath)
            Assert.Equal("2 KB", liste.Items(1).SubItems(1).Text)
            Assert.Equal("1 fichier et 1 dossier", explorateur.Controls.Find("lblNbElements", True)(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub SocketMirozoEnvoieLaFileEtRemonteLaReponse()
        ' Le boîtier est remplacé par un écouteur local sur le port des sorties (3501).
        Dim ecoute As New TcpListener(IPAddress.Loopback, 3501)
        ecoute.Start()
        Dim recu As Byte() = Nothing
        Dim boitier As New Thread(
            Sub()
                Using client As TcpClient = ecoute.AcceptTcpClient()
                    Dim buffer(63) As Byte
                    Dim n As Integer = client.GetStream().Read(buffer, 0, buffer.Length)
                    recu = buffer.Take(n).ToArray()
                    Dim reponse As Byte() = Trame("v"c, "h"c, "DAP-3")
                    client.GetStream().Write(reponse, 0, reponse.Length)
                    client.GetStream().Read(buffer, 0, buffer.Length)
                End Using
            End Sub)
        boitier.Start()

        Dim socket As New SocketMirozo("127.0.0.1")
        Dim receive As ReceiveEventArgs = Nothing
        Dim fin As EndCommandEventArgs = Nothing
        AddHandler socket.Receive, Sub(s, e) receive = e
        AddHandler socket.EndCommand, Sub(s, e) fin = e
        socket.Commandes.Add(New Version(Version.EnumSousFonction.HARDWARE))
        Try
            Assert.True(socket.SendCommandesSortie(True, 7))
        Finally
            boitier.Join(5000)
            ecoute.Stop()
        End Try

        Assert.Equal(New Byte() {2, Asc("V"), Asc("H"), 0, 1, Asc("0"), Asc("0"), 3}, recu)
        Assert.NotNull(receive)
        Assert.Equal("127.0.0.1", receive.GetIpAddress)
        Assert.Equal("DAP-3", CType(receive.GetCommande.Materiel, Version).VersionHard)
        Assert.NotNull(fin)
        Assert.Equal(7, fin.Id)
        Assert.Same(receive.GetCommande, fin.Cmd)
        Assert.Empty(socket.Commandes)
    End Sub

    <Fact>
    Public Sub ServeurMirozoRecoitLeBadgeDuBoitier()
        ' Le boîtier ouvre la connexion sur le port 3500 et pousse la lecture d'un badge.
        Dim serveur As New ServeurMirozo()
        Dim recu As New ManualResetEvent(False)
        Dim receive As ReceiveEventArgs = Nothing
        AddHandler serveur.Receive, Sub(s, e)
                                        receive = e
                                        recu.Set()
                                    End Sub
        serveur.StartServeur()
        Try
            For i As Integer = 1 To 50
                If serveur.IsListen Then Exit For
                Thread.Sleep(20)
            Next
            Using boitier As New TcpClient("127.0.0.1", 3500)
                Dim trameBadge As Byte() = Trame("C"c, "P"c, "1;A;04A1B2;87654321")
                boitier.GetStream().Write(trameBadge, 0, trameBadge.Length)
                Dim accuse(63) As Byte
                Dim n As Integer = boitier.GetStream().Read(accuse, 0, accuse.Length)
                Assert.Equal(New Byte() {2, Asc("c"), Asc("p"), 0, 1, Asc("0"), Asc("0"), 3}, accuse.Take(n).ToArray())
            End Using
            Assert.True(recu.WaitOne(5000))
        Finally
            serveur.StopServeur()
        End Try

        Assert.Equal("127.0.0.1", receive.GetIpAddress)
        Assert.Equal("87654321", CType(receive.GetCommande.Materiel, Badge).BadgeBrute)
    End Sub

    <Fact>
    Public Sub SocketMirozoSansBoitier()
        ' Rien n'écoute : Error (connexion) puis EndCommand, et l'envoi rend False.
        Dim socket As New SocketMirozo("127.0.0.1")
        Dim erreur As ErrorEventArgs = Nothing
        Dim fin As EndCommandEventArgs = Nothing
        AddHandler socket.Error, Sub(s, e) erreur = e
        AddHandler socket.EndCommand, Sub(s, e) fin = e
        socket.Commandes.Add(New Version(Version.EnumSousFonction.HARDWARE))

        Assert.False(socket.SendCommandesSortie(True))
        Assert.NotNull(erreur)
        Assert.Equal(ErrorEventArgs.Erreur.ErreurConnexion, erreur.CodeErreur)
        Assert.NotNull(fin)
        Assert.Equal(-1, fin.Id)
    End Sub

End Class
