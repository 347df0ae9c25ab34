Imports System.IO
Imports Xunit
Imports VELRELIA.Global

' 034 Import : l'import des fiches d'hôtes d'un fichier texte (CSV), par la ligne de commande comme
' 063 l'appelle, puis par l'assistant ; sur la base locale.
Public Class ImportTests

    Private Shared ReadOnly sBin As String = Path.GetDirectoryName(GetType(ImportTests).Assembly.Location)

    ' Un poste : VELRELIA_LECTEUR\VELRELIA\Config\TS.CFG, l'installation (sCheminLocal) dont le BIN
    ' est celui des essais (SauveTS.exe y sauvegarde la base avant l'import).
    Private Shared Function Poste() As String
        Dim Racine As String = Path.Combine(Path.GetTempPath(), "VELRELIAImportTests")
        Dim sApp As String = Path.Combine(Racine, "app")
        Directory.CreateDirectory(Path.Combine(Racine, "VELRELIA", "Config"))
        Directory.CreateDirectory(sApp)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Racine, "VELRELIA", "Config", "TS.CFG"))
        Cfg.SetValue("sCheminLocal", sApp)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Process.Start("ln", "-sfn """ & sBin & """ """ & Path.Combine(sApp, "BIN") & """").WaitForExit()
        Return Racine
    End Function

    Private Shared Function Fichier(ByVal Racine As String, ByVal Nom As String, ByVal ParamArray Lignes() As String) As String
        Dim s As String = Path.Combine(Racine, Nom)
        File.WriteAllLines(s, Lignes, System.Text.Encoding.Default)
        Return s
    End Function

    ' Import.exe -i Fiche -f AUTRE, comme 063 (APLON) le lance : les élèves du fichier, avec le
    ' fichier des champs, sont créés dans l'établissement avec leur division (créée) et leur régime ;
    ' le code de sortie est 0.
    <Fact>
    Public Sub LigneDeCommandeImporteLesFichesDuFichier()
        ModulesTests.Demarrer()
        Dim Nettoyer() As String = {"DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (SELECT HoteInfos_Id FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZIMPORTLC%')", _
                                    "DELETE FROM TSC_HoteTarif WHERE Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZIMPORTLC%')", _
                                    "DELETE FROM TSF_HoteProfil WHERE Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZIMPORTLC%')", _
                                    "DELETE FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZIMPORTLC%'", "DELETE FROM TSF_Division WHERE Division_Divcod = 'ZZ6A'"}
        ModulesTests.Executer(Nettoyer)
        Dim Racine As String = Poste()
        Dim sFichier As String = Fichier(Racine, "ElevesAplon.txt", "Nom;Prenom;Classe;Regime", "ZZIMPORTLCUN;Paul;ZZ6A;EXTERNE", "ZZIMPORTLCDEUX;Julie;ZZ6A;EXTERNE")
        Dim sChamps As String = Fichier(Racine, "champs.xml", "<DocumentElement>", _
            "<Mapping><NameTS>Hote_Elenom</NameTS><Selection>Nom</Selection></Mapping>", _
            "<Mapping><NameTS>Hote_Elepre</NameTS><Selection>Prenom</Selection></Mapping>", _
            "<Mapping><NameTS>Division_Divcod</NameTS><Selection>Classe</Selection></Mapping>", _
            "<Mapping><NameTS>Regime_Lib</NameTS><Selection>Regime</Selection></Mapping>", "</DocumentElement>")
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(sBin, "Import.exe") & """ -i Fiche -f AUTRE -fic """ & sFichier & """ -s ; -e 1 -h ELEVES -c """ & sChamps & """")
        psi.UseShellExecute = False
        psi.EnvironmentVariables("VELRELIA_LECTEUR") = Racine
        psi.EnvironmentVariables("MONO_PATH") = sBin
        Try
            Using p As Process = Process.Start(psi)
                If Not p.WaitForExit(180000) Then p.Kill()
                Assert.Equal(0, p.ExitCode)
            End Using
            Assert.Equal(2L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote INNER JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id " & _
                                                       "INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id " & _
                                                       "WHERE Hote_EleNom LIKE 'ZZIMPORTLC%' AND Division_Divcod = 'ZZ6A' AND Regime_Lib = 'EXTERNE' AND TSF_Hote.Etab_Id = 1 AND Hote_EleCom = " & CInt(TypeHote.Eleve))))
        Finally
            ModulesTests.Executer(Nettoyer)
        End Try
    End Sub

    ' Un contrôle de l'assistant, par son champ (ceux de frmWizard n'ont pas de Name).
    Private Shared Function Champ(Of T)(ByVal f As Object, ByVal Nom As String) As T
        Dim Ty As Type = f.GetType
        While Ty IsNot Nothing
            Dim p As Reflection.PropertyInfo = Ty.GetProperty(Nom, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return CType(p.GetValue(f), T)
            Ty = Ty.BaseType
        End While
        Throw New ArgumentException(Nom)
    End Function

    ' Répond Oui aux questions ; relève et ferme les autres boîtes et le rapport.
    Private Shared Function Repondre(ByVal Messages As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not f.Visible OrElse Not f.Modal OrElse f.GetType.Name = "frmStopTraitement" Then Continue For
                                   Messages.Add(f.GetType.Name & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                   Dim Oui As Button = Boutons(f).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Oui" OrElse b.Text.Replace("&", "") = "Yes")
                                   If Oui IsNot Nothing Then Oui.PerformClick() Else f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Boutons(ByVal c As Control) As List(Of Button)
        Dim l As New List(Of Button)
        For Each e As Control In c.Controls
            If TypeOf e Is Button Then l.Add(CType(e, Button))
            l.AddRange(Boutons(e))
        Next
        Return l
    End Function

    ' L'assistant (Fichier > Import de 072) mené jusqu'au bout sur un fichier CSV : source « autre »,
    ' séparateur point-virgule, élèves de l'établissement, fiches ; les champs sont associés d'après
    ' les en-têtes ; Terminer puis Oui : les deux élèves sont créés au régime du fichier.
    <Fact>
    Public Sub AssistantImporteLesFichesDUnFichierCsv()
        ModulesTests.Demarrer()
        Dim Nettoyer() As String = {"DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (SELECT HoteInfos_Id FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZIMPORTASS%')", _
                                    "DELETE FROM TSC_HoteTarif WHERE Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZIMPORTASS%')", _
                                    "DELETE FROM TSF_HoteProfil WHERE Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZIMPORTASS%')", _
                                    "DELETE FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZIMPORTASS%'"}
        ModulesTests.Executer(Nettoyer)
        ' Le régime EXTERNE donne aux nouveaux hôtes le mode argent (réglage des régimes, cmdConfigRegime).
        ModulesTests.Executer("UPDATE TSF_Regime SET Regime_Defaut_Mode = " & CInt(Mode.Argent) & " WHERE Regime_Lib = 'EXTERNE'")
        Dim sFichier As String = Fichier(Poste(), "eleves.csv", "Nom;Prenom;Regime", "ZZIMPORTASSUN;Paul;EXTERNE", "ZZIMPORTASSDEUX;Julie;EXTERNE")
        ' La base est sauvegardée avant l'import par le SauveTS de l'installation (BIN), comme à l'archivage.
        Process.Start("ln", "-sfn """ & sBin & """ """ & Path.Combine(Variables.AppDir, "BIN") & """").WaitForExit()
        Dim sMonoPath As String = Environment.GetEnvironmentVariable("MONO_PATH")
        Environment.SetEnvironmentVariable("MONO_PATH", sBin)
        Dim modMain As Type = GetType(Import.ImportData).Assembly.GetType("Import.modMain")
        modMain.GetProperty("oImport").SetValue(Nothing, New Import.ImportData)
        Variables.Trace = New VELRELIA.IO.FileRW(Path.Combine(Variables.AppDir, "LogImport.txt"))
        Dim f As New Import.frmMain
        Variables.fMain = f
        Dim Etape As Reflection.FieldInfo = GetType(VELRELIA.Forms.frmWizard).GetField("_EtapeEnCours", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim Messages As New List(Of String)
        Try
            Using t As Timer = Repondre(Messages)
                f.Show()
                Application.DoEvents()
                Champ(Of Infragistics.Win.UltraWinEditors.UltraOptionSet)(f, "optTypeImport").Value = "AUTRE"
                Champ(Of Control)(f, "txtChemin").Text = sFichier
                modMain.GetMethod("InitFileExtension", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(Nothing, New Object() {sFichier})
                Dim Suivant As Button = Champ(Of Button)(f, "cmdSuivant")
                For i As Integer = 1 To 14
                    If CInt(Etape.GetValue(f)) = 12 OrElse f.IsDisposed Then Exit For
                    Suivant.PerformClick()
                    Application.DoEvents()
                Next
                Assert.True(12 = CInt(Etape.GetValue(f)), "étape " & CInt(Etape.GetValue(f)) & " : " & String.Join(" | ", Messages))
                Champ(Of Button)(f, "cmdTermine").PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(2L = CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id " & _
                                                      "WHERE Hote_EleNom LIKE 'ZZIMPORTASS%' AND Regime_Lib = 'EXTERNE' AND TSF_Hote.Etab_Id = 1")), String.Join(" | ", Messages))
        Finally
            f.Dispose()
            Environment.SetEnvironmentVariable("MONO_PATH", sMonoPath)
            ModulesTests.Executer(Nettoyer)
            ModulesTests.Executer("UPDATE TSF_Regime SET Regime_Defaut_Mode = NULL WHERE Regime_Lib = 'EXTERNE'")
        End Try
    End Sub

End Class
