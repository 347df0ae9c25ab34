Imports Xunit
Imports System.IO

' La recherche de mise à jour : TSVersion (080), lancé comme TS le lance (-s), sous Mono, dans un
' dossier temporaire.
Partial Public Class UpdateTests

    <Fact>
    Public Sub TSVersionCopieLaVersionPlusRecenteDuPcEtLanceTSMaj()
        Dim sDir As String = PreparerTSVersion(sBin & "TSMaj.exe", "2601010000")
        Dim sVersion As String = FileVersionInfo.GetVersionInfo(sDir & "/Pair/BIN/TS.exe").FileVersion

        Executer(sBin & "TSVersion.exe", "-s", sDir)

        Assert.Equal("nouveau", Lire(sDir & "/VELRELIA/Update/" & sVersion & "/BIN/Nouveau.dll"))
        Assert.True(File.Exists(sDir & "/VELRELIA/Update/" & sVersion & "/BIN/TSMaj.exe"))
        ' TSMaj, lancé sur la copie avec l'installation pour destination (son journal y est), demande
        ' s'il faut l'installer ; on l'arrête là.
        Dim dFin As Date = Date.Now.AddSeconds(30)
        While Not File.Exists(sDir & "/VELRELIA/TSMaj.log") AndAlso Date.Now < dFin
            Threading.Thread.Sleep(500)
        End While
        Threading.Thread.Sleep(1000)
        For Each sProc As String In Directory.GetDirectories("/proc")
            Try
                If File.ReadAllText(sProc & "/cmdline").Contains(sDir & "/VELRELIA\Update\" & sVersion & "\BIN\TSMaj.exe") Then Process.GetProcessById(CInt(Path.GetFileName(sProc))).Kill()
            Catch
            End Try
        Next
        Assert.Contains("Début de TSMaj", File.ReadAllText(sDir & "/VELRELIA/TSMaj.log"))
    End Sub

    <Fact>
    Public Sub TSVersionSansVersionPlusRecenteNeCopieRien()
        Dim sDir As String = PreparerTSVersion(GetType(Assert).Assembly.Location, "2612141530")

        Executer(sBin & "TSVersion.exe", "-s", sDir)

        ' Le PC a bien été interrogé : il a la même version, du même jour.
        Dim sLog As String = File.ReadAllText(sDir & "/VELRELIA/TSVersion.log")
        Assert.Contains("': " & FileVersionInfo.GetVersionInfo(sDir & "/Pair/BIN/TS.exe").FileVersion & " (VersionTS : 2612141530)", sLog)
        Assert.Contains("Fin de TSVersion", sLog)
        Assert.False(Directory.Exists(sDir & "/VELRELIA/Update"))
        Assert.False(File.Exists(sDir & "/VELRELIA/TSMaj.log"))
    End Sub

    ' Une installation (VELRELIA : BIN\TS.exe, la copie sTSLocal, et VersionTS.txt daté sDateLocale) et
    ' le répertoire (Pair) du service LorbeVo (071), démarré ici, du PC que ZZZ_Pc nomme (ce PC) : il
    ' tient une version plus récente que TSMaj.exe, datée 2612141530, avec TSMaj.exe et Nouveau.dll.
    ' VELRELIA_LECTEUR fait de sDir le lecteur C: (C:\VELRELIA\Config\TS.CFG) ; le code nomme BIN et
    ' Bin, un seul dossier sous Windows : Bin est un lien vers BIN.
    Private Function PreparerTSVersion(ByVal sTSLocal As String, ByVal sDateLocale As String) As String
        Dim sDir As String = NouveauDossier()
        Directory.CreateDirectory(sDir & "/VELRELIA/BIN")
        File.Copy(sTSLocal, sDir & "/VELRELIA/BIN/TS.exe")
        Ecrire(sDir & "/VELRELIA/BIN/VersionTS.txt", "Date de dernière mise à jour" & vbCrLf & sDateLocale)
        Process.Start("ln", "-s BIN """ & sDir & "/VELRELIA/Bin""").WaitForExit()
        Ecrire(sDir & "/VELRELIA/Config/TS.CFG", "<?xml version=""1.0"" encoding=""utf-8""?><Config><appSettings><key>sCheminLocal</key><value>" & sDir & "/VELRELIA</value></appSettings>" &
               "<appSettings><key>sIpServerBDD</key><value>127.0.0.1</value></appSettings><appSettings><key>sPortServerBDD</key><value>5432</value></appSettings></Config>")

        Directory.CreateDirectory(sDir & "/Pair/BIN")
        File.Copy(GetType(Assert).Assembly.Location, sDir & "/Pair/BIN/TS.exe")
        Ecrire(sDir & "/Pair/BIN/VersionTS.txt", "Date de dernière mise à jour" & vbCrLf & "2612141530")
        File.Copy(sBin & "TSMaj.exe", sDir & "/Pair/BIN/TSMaj.exe")
        Ecrire(sDir & "/Pair/BIN/Nouveau.dll", "nouveau")
        Dim service As New VELRELIA.ServiceWinSock.ServiceWinSock
        service.RepertoireVELRELIA = sDir & "/Pair"
        service.Demarrer()

        Dim sLecteur As String = Environment.GetEnvironmentVariable("VELRELIA_LECTEUR")
        Environment.SetEnvironmentVariable("VELRELIA_LECTEUR", sDir)
        aRemettre = Sub()
                        service.Arreter()
                        Environment.SetEnvironmentVariable("VELRELIA_LECTEUR", sLecteur)
                    End Sub
        Return sDir
    End Function

End Class
