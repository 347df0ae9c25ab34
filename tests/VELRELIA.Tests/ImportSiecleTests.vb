Imports System.IO
Imports System.Reflection
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ImportSiecle

' 032 ImportSiecle : l'assistant mené comme une personne le ferait, sur la base locale et un
' établissement de l'essai (numéro 0320320Z) : le dossier des exports Siècle (élèves, jours de
' demi-pension, coordonnées bancaires, chacun dans son zip), Suivant jusqu'à l'étape 2, puis
' l'import des élèves et son rapport, que « Imports précédents » relit.
Public Class ImportSiecleTests

    ' Les colonnes de l'export des élèves que l'import lit ; le numéro d'élève porte, après ses
    ' 5 premiers caractères, le RNE sans lettre (ici 320320, l'établissement de l'essai).
    Private Shared ReadOnly Colonnes As String() = {"Num. Elève Etab", "Type Structure", "Code Structure", "Nom", "Prénom", "Date Naissance", "Sexe", _
        "Date Sortie", "Id National", "Elève No Etab", "Doublement", "Email", "Tél. Portable", "Lib. Régime"}
    Private Shared ReadOnly ColonnesResp As String() = {"Nom Resp. Lég.", "Prénom Resp. Lég.", "Ligne Adresse 1 Resp. Lég.", "Ligne Adresse 2 Resp. Lég.", _
        "Code Postal Resp. Lég.", "Lib. Postal Resp. Lég.", "Tél. Personnel Resp. Lég.", "Tél. Professionnel Resp. Lég.", "Tél. Portable Resp. Lég.", "Email Resp. Lég."}

    ''' <summary>Une feuille Excel (BIFF8, une cellule texte par valeur) telle que Siècle l'exporte.</summary>
    Private Shared Sub EcrireXls(ByVal Fichier As String, ByVal Lignes As List(Of String()))
        Dim Feuille As New MemoryStream, Classeur As New MemoryStream
        Dim Enreg = Sub(s As Stream, t As Integer, d As Byte())
                        s.Write(BitConverter.GetBytes(CUShort(t)), 0, 2) : s.Write(BitConverter.GetBytes(CUShort(d.Length)), 0, 2) : s.Write(d, 0, d.Length)
                    End Sub
        Dim Bof = Function(Genre As Integer) New Byte() {0, 6, CByte(Genre), 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0}
        Enreg(Feuille, &H809, Bof(&H10))
        For i As Integer = 0 To Lignes.Count - 1
            For j As Integer = 0 To Lignes(i).Length - 1
                Dim d As New List(Of Byte)
                For Each n As Integer In {i, j, 15, Lignes(i)(j).Length} : d.AddRange(BitConverter.GetBytes(CUShort(n))) : Next
                d.Add(1) : d.AddRange(System.Text.Encoding.Unicode.GetBytes(Lignes(i)(j)))
                Enreg(Feuille, &H204, d.ToArray)
            Next
        Next
        Enreg(Feuille, &HA, New Byte() {})
        Enreg(Classeur, &H809, Bof(5))
        Enreg(Classeur, &H42, BitConverter.GetBytes(CUShort(1200)))
        Dim Nom As Byte() = System.Text.Encoding.Unicode.GetBytes("Feuil1")
        Dim Position As Integer = CInt(Classeur.Length) + 4 + 8 + Nom.Length + 4
        Enreg(Classeur, &H85, BitConverter.GetBytes(Position).Concat(New Byte() {0, 0, 6, 1}).Concat(Nom).ToArray)
        Enreg(Classeur, &HA, New Byte() {})
        File.WriteAllBytes(Fichier, Classeur.ToArray.Concat(Feuille.ToArray).ToArray)
    End Sub

    Private Shared Sub Zipper(ByVal Dossier As String, ByVal Zip As String, ByVal Fichier As String)
        Call New VELRELIA.IO.ZIP().ZipFile(Fichier, Path.Combine(Dossier, Zip))
        File.Delete(Fichier)
    End Sub

    ''' <summary>Les trois exports de Siècle pour des élèves (nom, prénom, INE, division, régime).</summary>
    Private Shared Function Exports(ByVal ParamArray Eleves()() As String) As String
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "ImportSiecle_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Dossier)
        Dim Lignes As New List(Of String())
        Lignes.Add(Colonnes.Concat(ColonnesResp.Select(Function(c) c & " 1")).Concat(ColonnesResp.Select(Function(c) c & " 2")).ToArray)
        Dim Jours As New List(Of String()) From {New String() {"ID ELEVE ETAB", "Dejeuner Lundi", "Dejeuner Mardi", "Dejeuner Mercredi", "Dejeuner Jeudi", "Dejeuner Vendredi", "Dejeuner Samedi", "Dejeuner Dimanche"}}
        Dim Xml As String = "<?xml version=""1.0"" encoding=""UTF-8""?><BEE_GFC>"
        For i As Integer = 0 To Eleves.Length - 1
            Dim e As String() = Eleves(i)
            Dim Num As String = (i + 1).ToString("00000") & "320320"
            Lignes.Add(New String() {Num, "D", e(3), e(0), e(1), "01/02/2013", "F", "", e(2), CStr(901 + i), "N", "", "0601020304", e(4)} _
                       .Concat({e(0), "Paul", "1 rue Haute", "", "75001", "PARIS", "0102030405", "", "", ""}) _
                       .Concat({"", "", "", "", "", "", "", "", "", ""}).ToArray)
            Jours.Add(New String() {Num, "O", "O", "N", "O", "N", "N", "N"})
            Xml &= "<ELEVE ELEVE_ID=""" & (i + 1) & """><ID_ELEVE_ETAB>" & Num & "</ID_ELEVE_ETAB><RESP_FINANCIER><NOM>" & e(0) & "</NOM><PRENOM>Paul</PRENOM>" & _
                   "<IBAN_CODE_PAYS_CLE>FR76</IBAN_CODE_PAYS_CLE><RIB>30006000011234567890189</RIB><BIC>AGRIFRPP</BIC></RESP_FINANCIER></ELEVE>"
        Next
        EcrireXls(Path.Combine(Dossier, "ElevesComplete.xls"), Lignes)
        Zipper(Dossier, "ExportExcel_ElevesComplete_Essai.zip", Path.Combine(Dossier, "ElevesComplete.xls"))
        EcrireXls(Path.Combine(Dossier, "JoursDemiPension.xls"), Jours)
        Zipper(Dossier, "ExportExcel_JoursDemiPension_Essai.zip", Path.Combine(Dossier, "JoursDemiPension.xls"))
        File.WriteAllText(Path.Combine(Dossier, "0320320Z.xml"), Xml & "</BEE_GFC>")
        Zipper(Dossier, "ExportXML_Gfc_0320320Z.zip", Path.Combine(Dossier, "0320320Z.xml"))
        Return Dossier
    End Function

    Private Shared Function Membre(ByVal o As Object, ByVal Nom As String) As Object
        Dim T As Type = o.GetType
        While T IsNot Nothing
            Dim p As PropertyInfo = T.GetProperty(Nom, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(o)
            T = T.BaseType
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' Répond aux boîtes de l'assistant : OK / Oui aux messages (le pilote Excel lent, l'âge des
    ''' fichiers), relevés dans Messages ; ferme la liste des anomalies ; laisse l'attente des traitements.
    ''' </summary>
    Private Shared Function Repondre(ByVal Messages As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not f.Visible OrElse Not f.Modal Then Continue For
                                   If f.GetType.Name.Contains("MessageBox") Then
                                       Messages.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                       Dim b As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(c) {"OK", "Yes", "Oui"}.Contains(c.Text.Replace("&", "")))
                                       If b IsNot Nothing Then b.PerformClick() Else f.Close()
                                   ElseIf f.GetType.Name = "frmAfficherAnomalies" Then
                                       Messages.Add(f.GetType.Name)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Ouvre l'assistant sur le dossier et le mène jusqu'à l'étape 2 (élèves identifiés).</summary>
    Private Shared Function Assistant(ByVal Dossier As String, ByVal Messages As List(Of String)) As frmMain
        Dim f As New frmMain
        Variables.fMain = f
        f.Show()
        Application.DoEvents()
        ModulesTests.Ctrl(Of Infragistics.Win.UltraWinEditors.UltraTextEditor)(f, "txtChemin").Value = Dossier
        Assert.True(f.EnabledSuivant, String.Join(" | ", Messages) & " / " & Import().FichierEleves_Source & " / " & Import().FichierIBAN_Source)
        Dim Suivant As Button = CType(Membre(f, "cmdSuivant"), Button)
        Suivant.PerformClick()
        Application.DoEvents()
        If Suivant.Enabled Then Suivant.PerformClick()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Import() As ImportDataSiecle
        Return CType(GetType(frmMain).Assembly.GetType("VELRELIA.ImportSiecle.modMain").GetProperty("oImport", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing), ImportDataSiecle)
    End Function

    Private Shared Sub Nettoyer()
        ModulesTests.Executer("DELETE FROM TSC_HoteTarif WHERE Tarif_Id = 990323", _
                              "DELETE FROM TSC_HoteSepa WHERE Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Hote_Elenom LIKE 'ZZSIECLE%')", _
                              "DELETE FROM TSF_HoteDroitResto WHERE Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Hote_Elenom LIKE 'ZZSIECLE%')", _
                              "DELETE FROM TSF_HoteProfil WHERE Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Hote_Elenom LIKE 'ZZSIECLE%')", _
                              "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (SELECT HoteInfos_Id FROM TSF_Hote WHERE Hote_Elenom LIKE 'ZZSIECLE%')", _
                              "DELETE FROM TSF_Hote WHERE Hote_Elenom LIKE 'ZZSIECLE%'", _
                              "DELETE FROM TSF_Division WHERE Etab_Id = 990320", _
                              "DELETE FROM TSF_RegimeDroitResto WHERE Regime_Id IN (SELECT Regime_Id FROM TSF_Regime WHERE Regime_Lib = 'ZZDP032')", _
                              "DELETE FROM TSF_Regime WHERE Regime_Lib = 'ZZDP032'", _
                              "DELETE FROM TSC_Tarif WHERE Tarif_Id = 990323", _
                              "DELETE FROM TSF_EtabConfig WHERE Etab_Id = 990320", _
                              "DELETE FROM TSF_Etab WHERE Etab_Id = 990320", _
                              "DELETE FROM TSF_EtabInfos WHERE EtabInfos_Id = 990320")
    End Sub

    ''' <summary>
    ''' L'établissement de l'essai (dans la configuration que le programme charge à son départ), sa
    ''' qualité ZZDP032 avec son tarif, et un élève déjà connu : ZZSIECLEB Hugues, numéro Siècle 902.
    ''' </summary>
    Private Shared Sub Preparer()
        ModulesTests.Demarrer()
        Nettoyer()
        ModulesTests.Executer("INSERT INTO TSF_EtabInfos (EtabInfos_Id, EtabInfos_Num_Etab) VALUES (990320, '0320320Z')", _
                              "INSERT INTO TSF_Etab (Etab_Id, EtabInfos_Id, Etab_Nom) VALUES (990320, 990320, 'ZZ Collège Siècle')", _
                              "INSERT INTO TSF_EtabConfig (EtabConfig_Id, Etab_Id, EtabConfig_J_Ouvres) VALUES (990320, 990320, 62)")
        ModulesTests.Demarrer()
        For Each r As String In Directory.GetFiles(Variables.AppDir, VELRELIA.ImportSiecle.Constantes.FICHIER_RAPPORT_FORMAT) : File.Delete(r) : Next
        ModulesTests.Executer("INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Lib) VALUES (990323, 1, 'ZZTARIF032')", _
                              "INSERT INTO TSF_Regime (Regime_Id, Regime_Lib, Regime_Defaut_Mode, Regime_Defaut_Tarif_Self) VALUES (990322, 'ZZDP032', 0, 990323)", _
                              "INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Elenoet) VALUES (990321, '902')", _
                              "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, HoteInfos_Id, Regime_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Naissance) VALUES (990321, 990320, 990321, 990322, 0, 0, 'ZZSIECLEB', 'Hugues', '2013-02-01')", _
                              "INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id) VALUES (990321, 990321)", _
                              "INSERT INTO TSC_HoteSepa (HoteSepa_Id, Hote_Id) VALUES (990321, 990321)")
    End Sub

    ' Un élève nouveau est créé dans sa division (créée elle aussi), avec son responsable et son
    ' régime ; l'élève déjà connu (même numéro Siècle, même date de naissance) est mis à jour ; le
    ' rapport de l'import est enregistré et « Imports précédents » le montre.
    <Fact>
    Public Sub ImportCreeEtMetAJourLesEleves()
        Preparer()
        Dim Dossier As String = Exports(New String() {"ZZSIECLEA", "Léa", "ZZ032000001", "6ZZA", "ZZDP032"}, _
                                        New String() {"ZZSIECLEB", "Hugo", "ZZ032000002", "6ZZA", "ZZDP032"})
        Dim Messages As New List(Of String)
        Dim t As Timer = Repondre(Messages)
        Dim f As frmMain = Nothing
        Try
            f = Assistant(Dossier, Messages)
            Dim oImport As ImportDataSiecle = Import()
            Assert.Equal(990320, oImport.Etab_Id)
            Assert.Equal(2, oImport.Donnees.Tables("Eleves").Rows.Count)
            Assert.True(CBool(Membre(f, "cmdImporter").Enabled), String.Join(" | ", Messages))

            ' cmdImporter : l'import (après la sauvegarde de la base, laissée ici), puis son rapport
            ' (frmRapport, l'événement, le rapport enregistré), comme AfficherRapportImport le fait.
            Variables.Rapport.Clear()
            Assert.True(oImport.ImporterEleves(), String.Join(" | ", Messages))
            GetType(frmMain).Assembly.GetType("VELRELIA.ImportSiecle.modFunctions").GetMethod("AfficherRapportImport").Invoke(Nothing, New Object() {True})
            Application.DoEvents()
            Dim Rapport As Form = Application.OpenForms.Cast(Of Form).Last(Function(fr) fr.GetType.Name = "frmRapport")
            Assert.Contains("Fiches ajoutées : 1", CType(Membre(Rapport, "rtbRapport"), RichTextBox).Text)
            Rapport.Close()

            Assert.Equal("ZZSIECLEA", ModulesTests.Valeur("SELECT Hote_Elenom FROM TSF_Hote H JOIN TSF_HoteInfos I ON I.HoteInfos_Id = H.HoteInfos_Id WHERE HoteInfos_Ine = 'ZZ032000001'"))
            Assert.Equal("6ZZA", ModulesTests.Valeur("SELECT Division_Divcod FROM TSF_Hote H JOIN TSF_Division D ON D.Division_Id = H.Division_Id WHERE Hote_Elenom = 'ZZSIECLEA'"))
            Assert.Equal("ZZSIECLEA", ModulesTests.Valeur("SELECT HoteInfos_Erenom FROM TSF_HoteInfos I JOIN TSF_Hote H ON I.HoteInfos_Id = H.HoteInfos_Id WHERE Hote_Elenom = 'ZZSIECLEA'").ToString.Trim)
            Assert.Equal("Hugo", ModulesTests.Valeur("SELECT Hote_Elepre FROM TSF_Hote WHERE Hote_Id = 990321"))
            Assert.Equal(1L, ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote WHERE Hote_Elenom = 'ZZSIECLEB'"))

            ' Imports précédents : le rapport de cet import, ses paramètres et son rapport de fin.
            Dim fp As New frmImportsPrecedents
            fp.Show()
            Application.DoEvents()
            Assert.Equal(1, CType(Membre(fp, "lstImports"), ListBox).Items.Count)
            Dim Texte As String = CType(Membre(fp, "txtRapport"), TextBox).Text
            Assert.Contains("Fichier des élèves : " & Dossier, Texte)
            Assert.Contains("Fiches ajoutées : 1", Texte)
            fp.Close()
        Finally
            t.Stop()
            If f IsNot Nothing Then f.Dispose()
            Nettoyer()
            Directory.Delete(Dossier, True)
        End Try
    End Sub

    ' Deux fiches LorbeVo pour un élève de Siècle (même numéro, même date de naissance) : l'anomalie
    ' est listée (la liste s'ouvre à l'étape 2) et l'import laisse l'élève et les deux fiches.
    <Fact>
    Public Sub AnomalieLaisseLEleveHorsDeLImport()
        Preparer()
        ModulesTests.Executer("INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Elenoet) VALUES (990324, '902')", _
                              "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, HoteInfos_Id, Regime_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Naissance) VALUES (990324, 990320, 990324, 990322, 0, 0, 'ZZSIECLEB', 'Hubert', '2013-02-01')", _
                              "INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id) VALUES (990324, 990324)")
        Dim Dossier As String = Exports(New String() {"ZZSIECLEA", "Léa", "ZZ032000001", "6ZZA", "ZZDP032"}, _
                                        New String() {"ZZSIECLEB", "Hugo", "ZZ032000002", "6ZZA", "ZZDP032"})
        Dim Messages As New List(Of String)
        Dim t As Timer = Repondre(Messages)
        Dim f As frmMain = Nothing
        Try
            f = Assistant(Dossier, Messages)
            Dim oImport As ImportDataSiecle = Import()
            Assert.Contains("frmAfficherAnomalies", Messages)
            Assert.Equal(1, oImport.DataSetHotesNonTraites.Tables("HotesNonTraites").Rows.Count)
            Assert.Equal(2, oImport.DataSetHotesNonTraites.Tables("Doublon").Rows.Count)
            Assert.True(CBool(Membre(f, "cmdHotesNonTraites").Visible))

            Assert.True(oImport.ImporterEleves(), String.Join(" | ", Messages))
            Assert.Equal("Hugues", ModulesTests.Valeur("SELECT Hote_Elepre FROM TSF_Hote WHERE Hote_Id = 990321"))
            Assert.Equal("Hubert", ModulesTests.Valeur("SELECT Hote_Elepre FROM TSF_Hote WHERE Hote_Id = 990324"))
            Assert.Equal(2L, ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote WHERE Hote_Elenom = 'ZZSIECLEB'"))
            Assert.Equal(1L, ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote WHERE Hote_Elenom = 'ZZSIECLEA'"))
        Finally
            t.Stop()
            If f IsNot Nothing Then f.Dispose()
            Nettoyer()
            Directory.Delete(Dossier, True)
        End Try
    End Sub

End Class
