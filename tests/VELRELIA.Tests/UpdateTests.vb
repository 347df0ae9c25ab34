Imports Xunit
Imports System.IO
Imports System.Runtime.InteropServices
Imports ICSharpCode.SharpZipLib.Zip

' La chaîne de mise à jour : TSMaj (008) et Patch (023), lancés comme TSVersion les lance, sous Mono,
' dans un dossier temporaire.
Public Class UpdateTests
    Implements IDisposable

    Private ReadOnly sBin As String = Path.GetDirectoryName(GetType(UpdateTests).Assembly.Location) & "/"

    <Fact>
    Public Sub TSMajInstalleLaMiseAJourEtGardeLaSauvegarde()
        Dim sDir As String = NouveauDossier()
        Ecrire(sDir & "/Update/BIN/TS.exe", "nouveau")
        Ecrire(sDir & "/Update/BIN/Nouveau.dll", "ajout")
        Ecrire(sDir & "/VELRELIA/BIN/TS.exe", "ancien")
        Ecrire(sDir & "/VELRELIA/BIN/Garde.txt", "garde")

        Executer(sBin & "TSMaj.exe", Arguments(sDir), sDir)

        Assert.Equal("nouveau", Lire(sDir & "/VELRELIA/BIN/TS.exe"))
        Assert.Equal("ajout", Lire(sDir & "/VELRELIA/BIN/Nouveau.dll"))
        Assert.Equal("garde", Lire(sDir & "/VELRELIA/BIN/Garde.txt"))
        Assert.Equal("ancien", Lire(sDir & "/Backup/BIN/TS.exe"))
        Assert.EndsWith("2612141530", Lire(sDir & "/VELRELIA/BIN/VersionTS.txt"))
        Assert.Contains("Mise à jour réalisée avec succès.", File.ReadAllText(sDir & "/VELRELIA/TSMaj.log"))
    End Sub

    <Fact>
    Public Sub TSMajRevientALaSauvegardeQuandUnFichierNePeutEtreEcrit()
        Dim sDir As String = NouveauDossier()
        Ecrire(sDir & "/Update/BIN/TS.exe", "nouveau")
        Ecrire(sDir & "/Update/BIN/Langues/Fr.dll", "fr")
        Ecrire(sDir & "/VELRELIA/BIN/TS.exe", "ancien")
        ' Le dossier Langues de l'installation est en lecture seule, même pour root.
        Dim ln As Process = Process.Start("ln", "-s /sys """ & sDir & "/VELRELIA/BIN/Langues""")
        ln.WaitForExit()

        ' L'utilisateur ferme la boîte "Abandonner / Réessayer / Ignorer", puis celle de l'erreur.
        Executer(sBin & "TSMaj.exe", Arguments(sDir), sDir, "Erreur de copie des fichiers", "TSVersion")

        Assert.Equal("ancien", Lire(sDir & "/VELRELIA/BIN/TS.exe"))
        Assert.Equal("ancien", Lire(sDir & "/Backup/BIN/TS.exe"))
        Assert.False(File.Exists(sDir & "/VELRELIA/BIN/VersionTS.txt"))
        Assert.Contains("Erreur lors de la mise à jour.", File.ReadAllText(sDir & "/VELRELIA/TSMaj.log"))
    End Sub

    <Fact>
    Public Sub PatchInstallePatchZip()
        Dim sDir As String = PreparerPatch("2501010000", "2612141530")

        Executer(sDir & "/Patch/Patch.exe", "HYPER", sDir & "/Patch")

        Assert.Equal("nouveau", Lire(sDir & "/VELRELIA/BIN/Lib.dll"))
        Assert.Equal("etat", Lire(sDir & "/VELRELIA/Edition/Etat.rpt"))
        Assert.EndsWith("2612141530", Lire(sDir & "/VELRELIA/BIN/VersionTS.txt"))
    End Sub

    <Fact>
    Public Sub PatchRefuseUnPatchPlusAncienQueLaVersionInstallee()
        Dim sDir As String = PreparerPatch("2612141530", "2501010000")

        ' En mode HYPER, le refus s'affiche dans deux boîtes au titre du programme, que l'on ferme.
        Executer(sDir & "/Patch/Patch.exe", "HYPER", sDir & "/Patch", "Patch")

        Assert.Equal("ancien", Lire(sDir & "/VELRELIA/BIN/Lib.dll"))
        Assert.False(Directory.Exists(sDir & "/VELRELIA/Edition"))
        Assert.EndsWith("2612141530", Lire(sDir & "/VELRELIA/BIN/VersionTS.txt"))
    End Sub

    ' Les arguments que TSVersion passe à TSMaj : mise à jour, installation, sauvegarde, date, applis.
    Private Shared Function Arguments(ByVal sDir As String) As String
        Return """" & sDir & "/Update"" """ & sDir & "/VELRELIA"" """ & sDir & "/Backup"" 2612141530 Verif2"
    End Function

    ' Une installation datée sDateInstallee et le paquet que "Créer un patch" (072) fait d'une
    ' installation datée sDatePatch : Patch.exe, la SharpZipLib, Patch.zip et PatchVersion.txt. Patch
    ' trouve l'installation par le TS.CFG du dossier de données communes (%ProgramData%, /usr/share
    ' sous Mono), remis en place après le test.
    Private Function PreparerPatch(ByVal sDateInstallee As String, ByVal sDatePatch As String) As String
        Dim sDir As String = NouveauDossier()
        Directory.CreateDirectory(sDir & "/VELRELIA/BIN")
        File.Copy(sBin & "TSMaj.exe", sDir & "/VELRELIA/BIN/TS.exe")
        Ecrire(sDir & "/VELRELIA/BIN/Lib.dll", "ancien")
        Ecrire(sDir & "/VELRELIA/BIN/VersionTS.txt", "Date de dernière mise à jour" & vbCrLf & sDateInstallee)

        Ecrire(sDir & "/Temp/Patch/VELRELIA/BIN/Lib.dll", "nouveau")
        Ecrire(sDir & "/Temp/Patch/VELRELIA/Edition/Etat.rpt", "etat")
        Directory.CreateDirectory(sDir & "/Patch")
        Dim zip As New FastZip()
        zip.CreateZip(sDir & "/Patch/Patch.zip", sDir & "/Temp/Patch/VELRELIA", True, "")
        Ecrire(sDir & "/Patch/PatchVersion.txt", FileVersionInfo.GetVersionInfo(sDir & "/VELRELIA/BIN/TS.exe").FileVersion & vbCrLf & sDatePatch)
        File.Copy(sBin & "Patch.exe", sDir & "/Patch/Patch.exe")
        File.Copy(sBin & "ICSharpCode.SharpZipLib.dll", sDir & "/Patch/ICSharpCode.SharpZipLib.dll")

        Dim sConfig As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "LorbeVo", "TS.CFG")
        Dim sAncienne As String = If(File.Exists(sConfig), File.ReadAllText(sConfig), Nothing)
        Ecrire(sConfig, "<?xml version=""1.0"" encoding=""utf-8""?><Config><appSettings><key>sCheminLocal</key><value>" & sDir & "/VELRELIA</value></appSettings></Config>")
        aRemettre = Sub()
                        If sAncienne Is Nothing Then File.Delete(sConfig) Else File.WriteAllText(sConfig, sAncienne)
                    End Sub
        Return sDir
    End Function

    Private aRemettre As Action

    Public Sub Dispose() Implements IDisposable.Dispose
        If aRemettre IsNot Nothing Then aRemettre()
    End Sub

    Private Shared Function NouveauDossier() As String
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "maj" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sDir)
        Return sDir
    End Function

    Private Shared Sub Ecrire(ByVal sFichier As String, ByVal sTexte As String)
        Directory.CreateDirectory(Path.GetDirectoryName(sFichier))
        File.WriteAllText(sFichier, sTexte)
    End Sub

    Private Shared Function Lire(ByVal sFichier As String) As String
        Return File.ReadAllText(sFichier).Trim()
    End Function

    ' Lance le programme sous Mono et attend sa fin ; pendant ce temps, ferme (comme le bouton de
    ' fermeture de la barre de titre) les fenêtres dont le titre commence par l'un des titres donnés.
    Private Shared Sub Executer(ByVal sExe As String, ByVal sArguments As String, ByVal sDossier As String, ByVal ParamArray sTitres As String())
        Dim psi As New ProcessStartInfo("mono", """" & sExe & """ " & sArguments)
        psi.WorkingDirectory = sDossier
        psi.UseShellExecute = False
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Dim dFin As Date = Date.Now.AddSeconds(90)
            While Not p.WaitForExit(500)
                If Date.Now > dFin Then
                    p.Kill()
                    Throw New TimeoutException(sExe & " ne s'est pas terminé")
                End If
                FermerFenetres(sTitres)
            End While
        End Using
    End Sub

#Region "Fermeture des fenêtres par X11"

    <StructLayout(LayoutKind.Sequential)>
    Private Structure XClientMessageEvent
        Public type As Integer
        Public serial As IntPtr
        Public send_event As Integer
        Public display As IntPtr
        Public window As IntPtr
        Public message_type As IntPtr
        Public format As Integer
        Public l0, l1, l2, l3, l4 As IntPtr
    End Structure

    <DllImport("libX11")> Private Shared Function XOpenDisplay(ByVal nom As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")> Private Shared Function XDefaultRootWindow(ByVal d As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")> Private Shared Function XQueryTree(ByVal d As IntPtr, ByVal w As IntPtr, ByRef racine As IntPtr, ByRef parent As IntPtr, ByRef enfants As IntPtr, ByRef n As Integer) As Integer
    End Function
    <DllImport("libX11")> Private Shared Function XFetchName(ByVal d As IntPtr, ByVal w As IntPtr, ByRef nom As IntPtr) As Integer
    End Function
    <DllImport("libX11")> Private Shared Function XInternAtom(ByVal d As IntPtr, ByVal nom As String, ByVal existant As Boolean) As IntPtr
    End Function
    <DllImport("libX11")> Private Shared Function XSendEvent(ByVal d As IntPtr, ByVal w As IntPtr, ByVal propager As Boolean, ByVal masque As IntPtr, ByRef ev As XClientMessageEvent) As Integer
    End Function
    <DllImport("libX11")> Private Shared Function XFlush(ByVal d As IntPtr) As Integer
    End Function

    Private Shared pDisplay As IntPtr

    Private Shared Sub FermerFenetres(ByVal sTitres As String())
        If sTitres.Length = 0 Then Exit Sub
        If pDisplay = IntPtr.Zero Then pDisplay = XOpenDisplay(IntPtr.Zero)
        Dim racine, parent, enfants As IntPtr
        Dim n As Integer
        XQueryTree(pDisplay, XDefaultRootWindow(pDisplay), racine, parent, enfants, n)
        For i As Integer = 0 To n - 1
            Dim w As IntPtr = Marshal.ReadIntPtr(enfants, i * IntPtr.Size)
            Dim pNom As IntPtr
            If XFetchName(pDisplay, w, pNom) = 0 OrElse pNom = IntPtr.Zero Then Continue For
            Dim sNom As String = Marshal.PtrToStringAnsi(pNom)
            If sTitres.Any(Function(t) sNom.StartsWith(t)) Then
                Dim ev As New XClientMessageEvent With {.type = 33, .display = pDisplay, .window = w, .format = 32,
                    .message_type = XInternAtom(pDisplay, "WM_PROTOCOLS", False), .l0 = XInternAtom(pDisplay, "WM_DELETE_WINDOW", False)}
                XSendEvent(pDisplay, w, False, IntPtr.Zero, ev)
                XFlush(pDisplay)
            End If
        Next
    End Sub

#End Region

End Class
