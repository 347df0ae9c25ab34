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

End Class
