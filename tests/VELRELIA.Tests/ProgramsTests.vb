Imports Xunit
Imports System.IO

' Les petits programmes de la suite (024 SauveTS, ...), lancés ou appelés comme la suite les appelle.
Public Class ProgramsTests

    Private ReadOnly sBin As String = Path.GetDirectoryName(GetType(ProgramsTests).Assembly.Location)

    ' Lance un programme de la suite sous Mono et attend sa fin.
    Private Shared Sub Executer(ByVal sExe As String, ByVal sArguments As String)
        Dim psi As New ProcessStartInfo("mono", """" & sExe & """ " & sArguments)
        psi.UseShellExecute = False
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            If Not p.WaitForExit(120000) Then
                p.Kill()
                Throw New TimeoutException(sExe & " ne s'est pas terminé")
            End If
        End Using
    End Sub

    ' SauveTS -save, comme DataBase.SaveBDDDansTemp l'appelle : la base locale dans un .backup
    ' (format de pg_restore) et son rapport à côté.
    <Fact>
    Public Sub SauveTSSauvegardeLaBase()
        Dim sDossier As String = Path.Combine(Path.GetTempPath(), "velrelia_sauve_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sDossier)
        Try
            Dim sFichier As String = Path.Combine(sDossier, "LorbeVo.backup")
            Executer(Path.Combine(sBin, "SauveTS.exe"), "-save -h 127.0.0.1 -p 5432 -u postgres -f """ & sFichier & """ -d LorbeVo")
            Assert.True(File.Exists(sFichier))
            Dim Entete(4) As Byte
            Using fs As FileStream = File.OpenRead(sFichier)
                fs.Read(Entete, 0, 5)
            End Using
            Assert.Equal("PGDMP", System.Text.Encoding.ASCII.GetString(Entete))
            Assert.Contains("Sauvegarde terminée", File.ReadAllText(Path.Combine(sDossier, "save_LorbeVo.txt")))
        Finally
            Directory.Delete(sDossier, True)
        End Try
    End Sub

    ' Restauration dans une base de travail : sans les outils de PostgreSQL à côté du programme,
    ' elle s'arrête avant de toucher la base et nomme l'outil absent, dans l'erreur et le rapport.
    <Fact>
    Public Sub SauveTSRestaurationSansOutilNommeLOutil()
        Dim sDossier As String = Path.Combine(Path.GetTempPath(), "velrelia_restore_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sDossier)
        Try
            Dim sFichier As String = Path.Combine(sDossier, "LorbeVo.backup")
            File.WriteAllText(sFichier, "")
            Dim Restauration As New SauveTS.clsSaveRestoreTS("127.0.0.1", 5432)
            Restauration.DBName = "LorbeVo_TestRestore"
            Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Restauration.Restore("127.0.0.1", "5432", sFichier))
            Dim sOutil As String = Windows.Forms.Application.StartupPath & "\dropdb.exe"
            Assert.EndsWith(sOutil, ex.Message)
            Assert.Contains(sOutil, File.ReadAllText(Restauration.LogFile))
            Assert.False(Restauration.IsDataBaseExist("LorbeVo_TestRestore"))
        Finally
            Directory.Delete(sDossier, True)
        End Try
    End Sub

End Class
