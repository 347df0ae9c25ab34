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

    ' MaintenanceBase sans fenêtre (ipServeur et portServeur dans son .config) : le vacuumdb de
    ' l'installation (sCheminLocal\PostgreSQL\bin) analyse la base locale.
    <Fact>
    Public Sub MaintenanceBaseAnalyseLaBase()
        Dim sDossier As String = Path.Combine(Path.GetTempPath(), "velrelia_maint_" & Guid.NewGuid.ToString("N"))
        Dim sBinTest As String = Path.Combine(sDossier, "BIN")
        Directory.CreateDirectory(Path.Combine(sDossier, "VELRELIA", "Config"))
        Directory.CreateDirectory(Path.Combine(sDossier, "VELRELIA", "PostgreSQL", "bin"))
        Directory.CreateDirectory(sBinTest)
        Try
            Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(sDossier, "VELRELIA", "Config", "TS.cfg"))
            Cfg.SetValue("sCheminLocal", Path.Combine(sDossier, "VELRELIA"))
            File.Copy(Path.Combine(sBin, "vacuumdb.exe"), Path.Combine(sDossier, "VELRELIA", "PostgreSQL", "bin", "vacuumdb.exe"))
            File.Copy(Path.Combine(sBin, "MaintenanceBase.exe"), Path.Combine(sBinTest, "MaintenanceBase.exe"))
            File.WriteAllText(Path.Combine(sBinTest, "MaintenanceBase.exe.config"),
                File.ReadAllText(Path.Combine(sBin, "MaintenanceBase.exe.config")).Replace("<configuration>",
                "<configuration><appSettings><add key=""ipServeur"" value=""127.0.0.1"" /><add key=""portServeur"" value=""5432"" /></appSettings>"))

            Dim dDebut As Date = Dernier("last_analyze")
            ' La sortie détaillée de vacuumdb, qui hérite de celle du programme, ne va pas dans celle des tests.
            Dim psi As New ProcessStartInfo("sh", "-c 'exec mono """ & Path.Combine(sBinTest, "MaintenanceBase.exe") & """ >/dev/null 2>&1'")
            psi.UseShellExecute = False
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            psi.EnvironmentVariables("MONO_PATH") = sBin
            psi.EnvironmentVariables("VELRELIA_LECTEUR") = sDossier
            Using p As Process = Process.Start(psi)
                If Not p.WaitForExit(60000) Then
                    p.Kill()
                    Throw New TimeoutException("MaintenanceBase ne s'est pas terminé")
                End If
            End Using
            ' vacuumdb tourne à part : le programme n'attend pas sa fin.
            Dim dFin As Date = Date.Now.AddSeconds(60)
            While Dernier("last_analyze") <= dDebut AndAlso Date.Now < dFin
                Threading.Thread.Sleep(500)
            End While
            Assert.True(Dernier("last_analyze") > dDebut)
        Finally
            Directory.Delete(sDossier, True)
        End Try
    End Sub

    ' La barre de lancement (018) lance le programme de l'installation (sCheminLocal\BIN) que l'on
    ' clique : ici un SQLExecute.exe du test, qui laisse une trace à côté de lui.
    <Fact>
    Public Sub BarreLanceUnProgramme()
        Dim sDossier As String = Path.Combine(Path.GetTempPath(), "velrelia_barre_" & Guid.NewGuid.ToString("N"))
        Dim sBinInstall As String = Path.Combine(sDossier, "VELRELIA", "BIN")
        Directory.CreateDirectory(sBinInstall)
        Dim sAncienConfigDir As String = VELRELIA.Global.Variables._ConfigDir
        Try
            Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(sDossier, "TS.cfg"))
            Cfg.SetValue("sCheminLocal", Path.Combine(sDossier, "VELRELIA"))
            VELRELIA.Global.Variables._ConfigDir = sDossier
            Dim sProgramme As String = Path.Combine(sBinInstall, "SQLExecute.exe")
            File.WriteAllText(sProgramme, "#!/bin/sh" & vbLf & "touch """ & Path.Combine(sDossier, "lance") & """" & vbLf)
            Process.Start("chmod", "+x """ & sProgramme & """").WaitForExit()

            Dim Barre As Windows.Forms.Form = CType(Activator.CreateInstance(Reflection.Assembly.Load("BarreVELRELIA").GetType("BarreVELRELIA.frmMain")), Windows.Forms.Form)
            Try
                Barre.Show()
                Barre.GetType().InvokeMember("lblSqlExecute_Click", Reflection.BindingFlags.InvokeMethod, Nothing, Barre, New Object() {Nothing, Nothing})
                Dim dFin As Date = Date.Now.AddSeconds(10)
                While Not File.Exists(Path.Combine(sDossier, "lance")) AndAlso Date.Now < dFin
                    Threading.Thread.Sleep(200)
                End While
                Assert.True(File.Exists(Path.Combine(sDossier, "lance")))
            Finally
                Barre.Close()
            End Try
        Finally
            VELRELIA.Global.Variables._ConfigDir = sAncienConfigDir
            Directory.Delete(sDossier, True)
        End Try
    End Sub

    ' Dernière analyse des tables de la base locale.
    Private Shared Function Dernier(ByVal sColonne As String) As Date
        Assert.True(VELRELIA.Global.GlobalInit.InitConnexionBDD("127.0.0.1", "5432", False, "LorbeVo"))
        Dim BDD = VELRELIA.Global.Variables.BDD
        Dim ds As New DataSet
        Assert.True(BDD.ExecuteSelect("SELECT COALESCE(MAX(" & sColonne & "), '2000-01-01') AS d FROM pg_stat_user_tables", "d", ds), BDD.ErrorMessage)
        Return CDate(ds.Tables("d").Rows(0)("d"))
    End Function

End Class
