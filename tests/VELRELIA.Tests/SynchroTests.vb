Imports System.IO
Imports System.Reflection
Imports Xunit
Imports VELRELIA.Global

' Les programmes de synchronisation (015, 063, 064, 065) : leurs étapes, appelées comme leur
' Sub Main les enchaîne, sur la base locale (dans une transaction annulée à la fin).
Public Class SynchroTests

    Private Const Prive As BindingFlags = BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Shared Function NouveauRepertoire() As String
        Dim sRepertoire As String = Path.Combine(Path.GetTempPath(), "Synchro_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sRepertoire)
        Return sRepertoire
    End Function

    ' Démarrage comme les modules, puis une transaction sur la connexion.
    Private Shared Sub Demarrer()
        ModulesTests.Demarrer()
        Assert.True(Variables.BDD.Open(), Variables.BDD.ErrorMessage)
        Assert.True(Variables.BDD.BeginTransaction())
    End Sub

    Private Shared Sub Terminer(ByVal sRepertoire As String)
        Variables.BDD.RollbackTransaction()
        Variables.BDD.Close()
        Directory.Delete(sRepertoire, True)
    End Sub

    ' Appelle un membre privé (étape MTn) d'un module ou d'un objet du programme.
    Private Shared Function Appeler(ByVal T As Type, ByVal Cible As Object, ByVal sNom As String, ByVal ParamArray Args() As Object) As Object
        Return T.GetMethod(sNom, Prive).Invoke(Cible, Args)
    End Function

    Private Shared Function Valeur(ByVal sSql As String) As Object
        Dim ds As New DataSet
        Assert.True(Variables.BDD.ExecuteSelect(sSql, "Valeur", ds), Variables.BDD.ErrorMessage)
        Return ds.Tables(0).Rows(0)(0)
    End Function

    ' 063 APLON : le retard non acquitté part dans le fichier d'échange et est acquitté ; le fichier
    ' des retards d'APLON ajoute le retard du lendemain, pas celui qui double le retard existant
    ' (moins de 5 minutes), puis part dans les archives.
    <Fact>
    Public Sub AplonRetard_ExporteEtImporteLesRetards()
        Dim Dossier As String = NouveauRepertoire()
        Demarrer()
        Try
            Dim Evrotec As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "EVROTEC.CFG"))
            Evrotec.SetValue("sKSKAplonCheminFichierEleves", Path.Combine(Dossier, "Eleves.txt"))
            Evrotec.SetValue("sKSKAplonCheminFichierMotifsRetard", Path.Combine(Dossier, "Motifs.txt"))
            Evrotec.SetValue("sKSKAplonCheminFichierRetards", Path.Combine(Dossier, "Retards.txt"))
            Evrotec.SetValue("sKSKAplonCheminFichierEchangeRetard", Path.Combine(Dossier, "Echange.txt"))
            Variables.ConfigEVROTEC = Evrotec
            ModulesTests.Executer("DELETE FROM RTD_Retard",
                "INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Identifiant) VALUES (906301, 'AP906301')",
                "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, HoteInfos_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (906301, 1, 906301, 0, 0, 'ZZAPLON', 'Léa')",
                "INSERT INTO RTD_Retard (Retard_Id, Hote_Id, Retard_Date_Heure, RetardMotif_Code) VALUES (906301, 906301, '2026-12-07 08:10', 'BUS')")

            Dim T As Type = Type.GetType("VELRELIA.TSSynchroAplonRetard.modMain, TSSynchroAplonRetard", True)
            T.GetField("sLogFile", Prive).SetValue(Nothing, Path.Combine(Dossier, "LogTSSynchroAplonRetard.txt"))
            For Each sEtape As String In {"MT1_VerifConfig", "MT2_ExportRetard"}
                Appeler(T, Nothing, sEtape)
                Assert.Equal(sEtape, sEtape & CStr(T.GetField("sExceptionMessage", Prive).GetValue(Nothing)))
            Next
            Assert.Equal("AP906301" & vbTab & "07/12/2026" & vbTab & "08:10:00" & vbTab & vbTab & vbTab & "BUS" & vbTab & "O", File.ReadAllLines(Path.Combine(Dossier, "Echange.txt")).Single)
            Assert.False(IsDBNull(Valeur("SELECT Retard_Acquitte FROM RTD_Retard WHERE Retard_Id = 906301")))

            File.WriteAllLines(Path.Combine(Dossier, "Retards.txt"), {
                "AP906301" & vbTab & vbTab & vbTab & "07/12/2026" & vbTab & "08:12:00" & vbTab & "BUS" & vbTab & "O",
                "AP906301" & vbTab & vbTab & vbTab & "08/12/2026" & vbTab & "08:20:00" & vbTab & "REVEIL" & vbTab & "O"}, Text.Encoding.GetEncoding(1252))
            Appeler(T, Nothing, "MT6_ImportRetardsDepuisAplon")
            Assert.Equal("MT6", "MT6" & CStr(T.GetField("sExceptionMessage", Prive).GetValue(Nothing)))
            Assert.Equal(2L, CLng(Valeur("SELECT COUNT(*) FROM RTD_Retard WHERE Hote_Id = 906301")))
            Assert.Equal("REVEIL", CStr(Valeur("SELECT RetardMotif_Code FROM RTD_Retard WHERE Hote_Id = 906301 AND RetardMotif_Lib = 'Provenant de APLON' AND Retard_Acquitte IS NOT NULL AND Retard_Date_Heure = '2026-12-08 08:20'")))
            Assert.False(File.Exists(Path.Combine(Dossier, "Retards.txt")))
            Assert.Single(Directory.GetFiles(Path.Combine(Dossier, "Archives"), "Retards.txt", SearchOption.AllDirectories))
        Finally
            Terminer(Dossier)
        End Try
    End Sub

    ' 065 Charlemagne : le fichier XML chargé, son établissement reconnu à son nom et sa classe
    ' rapprochée de la division de LorbeVo par son code.
    <Fact>
    Public Sub Charlemagne_RapprocheEtablissementEtDivision()
        Dim Dossier As String = NouveauRepertoire()
        Demarrer()
        Try
            GlobalInit.InitEtab()
            ModulesTests.Executer("INSERT INTO TSF_Division (Division_Id, Etab_Id, Division_Divcod, Division_Lib) VALUES (906501, 1, '6EME A', '6e A')")
            Dim sXml As String = Path.Combine(Dossier, "Charlemagne.xml")
            File.WriteAllText(sXml, "<CHARLEMAGNE>" &
                "<ETABLISSEMENTS><ETABLISSEMENT><Identifiant>77</Identifiant><Code>77</Code><Libelle>" & Variables.ListEtabConfig(1).Etab_Nom & "</Libelle></ETABLISSEMENT></ETABLISSEMENTS>" &
                "<CLASSES><CLASSE><Identifiant>5</Identifiant><Code>6EME A</Code><Libelle>6EME A</Libelle><Etablissement>77</Etablissement></CLASSE></CLASSES>" &
                "<ELEVES><ELEVE><Identifiant>1</Identifiant><Nom>DURAND</Nom><Etablissement>77</Etablissement></ELEVE></ELEVES>" &
                "</CHARLEMAGNE>")
            Dim Config As New Charlemagne With {.ConfigCharlemagne_ImportFichierXml = sXml, .ConfigCharlemagne_ImportEtablissements = "1"}

            Dim T As Type = Type.GetType("VELRELIA.TSSynchroCharlemagne.modMain, TSSynchroCharlemagne", True)
            T.GetField("configCharlemagne", Prive).SetValue(Nothing, Config)
            For Each sEtape As String In {"MT1_ChargerXmlCharlemagne", "MT2_IdentifierEtablissements", "MT3_PreparerDivisions"}
                Appeler(T, Nothing, sEtape)
                Assert.Equal(sEtape, sEtape & CStr(T.GetField("sExceptionMessage", Prive).GetValue(Nothing)))
            Next
            Dim ds As DataSet = CType(T.GetField("dsCharlemagneImport", Prive).GetValue(Nothing), DataSet)
            Assert.Equal(1, CInt(ds.Tables("ETABLISSEMENT").Rows(0)("etab_id")))
            Assert.Equal(906501, CInt(ds.Tables("CLASSE").Rows(0)("division_id")))
        Finally
            Terminer(Dossier)
        End Try
    End Sub

    ' 064, client 3752 : le fichier du jour devient le fichier d'import de LorbeVo ; la carte 2
    ' est le numéro de série aux octets inversés, les lignes "Guest" sont écartées.
    <Fact>
    Public Sub SynchroAutomatique_Renvilio_PrepareLeFichierDImport()
        Dim Dossier As String = NouveauRepertoire()
        Dim AppDir As String = Variables.AppDir
        Try
            Variables.AppDir = Dossier
            Directory.CreateDirectory(Path.Combine(Dossier, "Temp"))
            Dim sSource As String = Path.Combine(Dossier, "lorbevo.csv")
            File.WriteAllLines(sSource, {"Last name;First name;User ID;User group;S/N",
                                         "Martin;Paul;P042;Cuisine;A1B2C3D4",
                                         "Invité;X;Guest;Cuisine;11223344"}, Text.Encoding.GetEncoding(1252))
            Dim T As Type = Type.GetType("VELRELIA.TSSynchroAutomatique.Synchro_3752_Renvilio, TSSynchroAutomatique", True)
            ' Sans le constructeur, qui cherche le fichier à son emplacement fixe sur le réseau.
            Dim Synchro As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(T)
            T.BaseType.GetField("sFichierSource", Prive).SetValue(Synchro, sSource)
            Appeler(T, Synchro, "MT2_PreparerFichierImport")
            Assert.Equal("", CStr(T.BaseType.GetField("sExceptionMessage", Prive).GetValue(Synchro)))
            Assert.Equal({"Nom;Prenom;Identifiant;Division;Qualite;Carte2", "Martin;Paul;P042;Cuisine;Commensal;D4C3B2A1"},
                         File.ReadAllLines(Path.Combine(Dossier, "Temp", "FichierImportRenvilio.csv")))
        Finally
            Variables.AppDir = AppDir
            Directory.Delete(Dossier, True)
        End Try
    End Sub

    ' 015 Carte région : le fichier de la région met à jour la carte 2 et le numéro de la
    ' collectivité de l'élève reconnu à son nom et son prénom.
    <Fact>
    Public Sub CarteRegion_MetAJourLaCarte2()
        Dim Dossier As String = NouveauRepertoire()
        Demarrer()
        Try
            ModulesTests.Executer(
                "INSERT INTO TSF_HoteInfos (HoteInfos_Id) VALUES (901501)",
                "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, HoteInfos_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Carte2) VALUES (901501, 1, 901501, 0, 0, 'ZZREGION', 'Alexandre', '')")
            Dim sFichier As String = Path.Combine(Dossier, "0000000A.CSV")
            File.WriteAllLines(sFichier, {"Numéro de dossier,Nom du jeune,Prénom du jeune,Numéro de carte,Date de naissance",
                                          "4711,ZZREGION,Alexandre,1234,01/02/2012"})
            Dim T As Type = Type.GetType("VELRELIA.TSSynchroCarteRegion.Import, TSSynchroCarteRegion", True)
            Dim Import As Object = Activator.CreateInstance(T, New Object() {True})
            T.GetProperty("RepDestination").SetValue(Import, Dossier)
            Appeler(T, Import, "CompareHote", Appeler(T, Import, "GetFileToDataTable", sFichier), 1)
            Dim Rapport As Object = T.GetProperty("RapportFinale").GetValue(Import)
            Assert.Equal(1, CInt(Rapport.GetType.GetField("FichesMiseAJour", Prive).GetValue(Rapport)))
            Assert.Equal("1234", CStr(Valeur("SELECT Hote_Carte2 FROM TSF_Hote WHERE Hote_Id = 901501")))
            Assert.Equal("4711", CStr(Valeur("SELECT HoteInfos_IdCollectivite FROM TSF_HoteInfos WHERE HoteInfos_Id = 901501")))
        Finally
            Terminer(Dossier)
        End Try
    End Sub

End Class
