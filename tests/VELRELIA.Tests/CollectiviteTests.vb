Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security
Imports System.Threading
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSCollectivite
Imports ICSharpCode.SharpZipLib.Zip

' 013 : la fenêtre des collectivités (frmCollectivite) comme 072 l'ouvre (AfficherForm puis
' AfficheConfig), sur la base locale. Le service web de la Région est un serveur de ce poste, à
' l'adresse que la configuration de l'établissement donne (COL_EtabConfig).
Public Class CollectiviteTests

    ''' <summary>La fenêtre principale (Variables.fMain) : la configuration validée recalcule ses menus.</summary>
    Public Class FenetrePrincipale
        Public NbInitMenu As Integer
        Public ProgressBar As Object
        Public Sub InitMenu()
            NbInitMenu += 1
        End Sub
    End Class

    ''' <summary>Le site avec la spécificité Région Alsace (ZZZ_Parametre Collectivite, bit 2).</summary>
    Private Shared Sub DemarrerAlsace()
        ModulesTests.Demarrer()
        ModulesTests.Executer("UPDATE ZZZ_Parametre SET Parametre_Valeur = '2' WHERE Parametre_Nom = 'Collectivite'")
        Assert.True(GlobalInit.InitGlobalData("TS", True))
        Directory.CreateDirectory(Path.Combine(Variables.AppDir, "Temp"))
    End Sub

    ''' <summary>
    ''' Le site avec la spécificité RENMEMEX (bit 1), et le module des spécificités de collectivité
    ''' (application 34) acquis.
    ''' </summary>
    Private Shared Sub DemarrerValraZo()
        ModulesTests.Demarrer()
        ModulesTests.Executer("UPDATE ZZZ_Parametre SET Parametre_Valeur = '1' WHERE Parametre_Nom = 'Collectivite'")
        Assert.True(GlobalInit.InitGlobalData("TS", True))
        Variables.ListAppli(34).Appli_Azip = "COLL"
    End Sub

    Private Shared Sub Terminer(ByVal ParamArray Sql() As String)
        ModulesTests.Executer(Sql)
        ModulesTests.Executer("UPDATE ZZZ_Parametre SET Parametre_Valeur = '0' WHERE Parametre_Nom = 'Collectivite'")
        Variables.fMain = Nothing
    End Sub

    ''' <summary>
    ''' Service de la Région sur ce poste : chaque appel (opération, requête) reçoit la réponse
    ''' {resultat, message, value} que Repondre donne.
    ''' </summary>
    Private Shared Function ServeurRegion(ByVal Repondre As Func(Of String, String, String())) As HttpListener
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim Port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim Ecoute As New HttpListener
        Ecoute.Prefixes.Add("http://127.0.0.1:" & Port & "/region/")
        Ecoute.Start()
        Dim Serveur As New Thread(Sub()
                                      While Ecoute.IsListening
                                          Dim ctx As HttpListenerContext
                                          Try
                                              ctx = Ecoute.GetContext()
                                          Catch
                                              Exit While
                                          End Try
                                          Dim Operation As String = ctx.Request.Headers("SOAPAction").Trim(""""c).Split("#"c)(1)
                                          Dim r() As String = Repondre(Operation, New StreamReader(ctx.Request.InputStream).ReadToEnd())
                                          Dim Reponse() As Byte = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><" & Operation & "Response xmlns=""urn:RegionConso""><return><resultat>" & r(0) & "</resultat><message>" & SecurityElement.Escape(r(1)) & "</message><value>" & r(2) & "</value></return></" & Operation & "Response></soap:Body></soap:Envelope>")
                                          ctx.Response.ContentType = "text/xml; charset=utf-8"
                                          ctx.Response.OutputStream.Write(Reponse, 0, Reponse.Length)
                                          ctx.Response.Close()
                                      End While
                                  End Sub)
        Serveur.IsBackground = True
        Serveur.Start()
        Return Ecoute
    End Function

    Private Shared Function Url(ByVal Ecoute As HttpListener) As String
        Return Ecoute.Prefixes.First() & "RegionConso.php?wsdl"
    End Function

    ''' <summary>Les boîtes sont fermées, sauf la fenêtre d'attente d'un traitement en cours.</summary>
    Private Shared Function FermerSaufAttente(ByVal Messages As List(Of String)) As Action(Of Form)
        Return Sub(Boite)
                   If Boite.GetType.Name = "frmStopTraitement" Then Exit Sub
                   Messages.Add(Boite.GetType.Name)
                   Boite.Close()
               End Sub
    End Function

    ''' <summary>Le traitement montre son résultat depuis son propre fil : attendre la boîte qui le dit.</summary>
    Private Shared Sub Attendre(ByVal Messages As List(Of String), ByVal Texte As String)
        Dim Fin As Date = Now.AddSeconds(10)
        While Not Messages.Any(Function(m) m.Contains(Texte)) AndAlso Now < Fin
            Application.DoEvents()
            Thread.Sleep(50)
        End While
    End Sub

    Private Shared Function Ouvrir(ByVal fMain As Form, ByVal Onglet As String) As frmCollectivite
        Dim f As New frmCollectivite
        ModulesTests.Ouvrir(fMain, f)
        f.AfficheConfig(CollectiviteSpecificite.CollectiviteAlsace)
        ModulesTests.Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabAlsace").Tabs(Onglet).Selected = True
        Application.DoEvents()
        Return f
    End Function

    ' Configuration > Région Alsace : Modifier, l'URL, l'utilisateur et le mot de passe de
    ' l'établissement, Valider ; la configuration est enregistrée et les menus recalculés.
    <Fact>
    Public Sub AlsaceConfigurationEnregistree()
        DemarrerAlsace()
        ModulesTests.Executer("DELETE FROM COL_EtabConfig WHERE Etab_Id = 1")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim Fenetre As New FenetrePrincipale
        Variables.fMain = Fenetre
        Dim f As frmCollectivite = Nothing
        Try
            Using t As System.Windows.Forms.Timer = ModulesTests.FermerBoites(Messages)
                f = Ouvrir(fMain, "Configuration")
                Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(f, "grdConfigAlsace")
                Dim Boutons As TS_BoutonsEditDetail = ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsConfigAlsace")
                Assert.Equal("Etablissement", grd.Rows(0).Cells("Etab_Nom").Text)
                Boutons.PerformModifierClick()
                ' Modifier met la cellule de l'URL en saisie ; la personne en sort puis remplit la ligne.
                ModulesTests.Ctrl(Of DataGridView)(grd, "grd").EndEdit()
                grd.Rows(0).Cells("EtabConfig_Url").Value = "http://127.0.0.1/region/RegionConso.php"
                grd.Rows(0).Cells("EtabConfig_Login").Value = "etab1"
                grd.Rows(0).Cells("EtabConfig_Pwd").Value = "secret"
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using

            Assert.Equal("etab1/secret/http://127.0.0.1/region/RegionConso.php", ModulesTests.Valeur("SELECT EtabConfig_Login || '/' || EtabConfig_Pwd || '/' || EtabConfig_Url FROM COL_EtabConfig WHERE Etab_Id = 1 AND EtabConfig_Collectivite = 2"))
            Assert.Equal(1, Fenetre.NbInitMenu)
            Assert.True(Collectivite.IsEtabConcerne(1, CollectiviteSpecificite.Alsace))
        Finally
            If f IsNot Nothing Then f.Dispose()
            fMain.Dispose()
            Terminer("DELETE FROM COL_EtabConfig WHERE Etab_Id = 1")
        End Try
    End Sub

    ' « Tester la connexion » : le service de la Région authentifie l'établissement avec son
    ' utilisateur et son mot de passe ; un refus montre le message du service.
    <Fact>
    Public Sub AlsaceTestDeConnexionAuServiceDeLaRegion()
        DemarrerAlsace()
        Dim Requetes As New List(Of String)
        Dim MotDePasse As String = "secret"
        Using Ecoute As HttpListener = ServeurRegion(Function(Operation, Requete)
                                                         Requetes.Add(Operation)
                                                         If Requete.Contains(">etab1<") AndAlso Requete.Contains(">" & MotDePasse & "<") Then Return {"true", "", ""}
                                                         Return {"false", "Identifiants refusés", ""}
                                                     End Function)
            ModulesTests.Executer("DELETE FROM COL_EtabConfig WHERE Etab_Id = 1", "INSERT INTO COL_EtabConfig VALUES (990131, 1, 2, '" & Url(Ecoute) & "', 'etab1', 'secret')")
            Dim Messages As New List(Of String)
            Dim fMain As New Form
            Dim f As frmCollectivite = Nothing
            Try
                Using t As System.Windows.Forms.Timer = ModulesTests.FermerBoites(Messages)
                    f = Ouvrir(fMain, "Configuration")
                    ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdTestConnexionServiceAlsace").PerformClick()
                    Application.DoEvents()
                    ' Le service n'accepte plus ce mot de passe.
                    MotDePasse = "nouveau"
                    ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdTestConnexionServiceAlsace").PerformClick()
                    Thread.Sleep(300)
                    Application.DoEvents()
                End Using
                Assert.Equal({"authentification", "authentification"}, Requetes.ToArray)
                Assert.Equal(2, Messages.Count)
                Assert.Contains("La connexion au site de la Région est disponible", Messages(0))
                Assert.Contains("Identifiants refusés", Messages(1))
            Finally
                If f IsNot Nothing Then f.Dispose()
                fMain.Dispose()
                Terminer("DELETE FROM COL_EtabConfig WHERE Etab_Id = 1")
            End Try
        End Using
    End Sub

    ' Onglet Tarifs : « Télécharger les tarifs Région » remplace les tarifs de la Région par ceux
    ' du zip que le service rend ; puis Modifier, le tarif de la Région d'un tarif LorbeVo, Valider.
    <Fact>
    Public Sub AlsaceTarifsRegionTelechargesPuisAssocies()
        DemarrerAlsace()
        ' Le zip du service : tarifs_region.xml, deux tarifs.
        Dim Tarifs As New DataSet("tarifs")
        Tarifs.Tables.Add("t")
        Tarifs.Tables(0).Columns.Add("AlsaceTarifregion_Id", GetType(Integer))
        Tarifs.Tables(0).Columns.Add("AlsaceTarifregion_code")
        Tarifs.Tables(0).Columns.Add("AlsaceTarifregion_lib")
        Tarifs.Tables(0).Rows.Add(990131, "DP", "Demi-pension")
        Tarifs.Tables(0).Rows.Add(990132, "INT", "Internat")
        Dim Zip As New MemoryStream
        Using zs As New ZipOutputStream(Zip)
            zs.PutNextEntry(New ZipEntry("tarifs_region.xml"))
            Tarifs.WriteXml(zs)
        End Using
        Dim Value As String = Convert.ToBase64String(Zip.ToArray())
        Using Ecoute As HttpListener = ServeurRegion(Function(Operation, Requete) {"true", "", Value})
            ModulesTests.Executer("DELETE FROM COL_EtabConfig WHERE Etab_Id = 1", "INSERT INTO COL_EtabConfig VALUES (990131, 1, 2, '" & Url(Ecoute) & "', 'etab1', 'secret')", _
                                  "DELETE FROM Col_AlsaceTarifRegionTarif WHERE Tarif_Id = 990131", "DELETE FROM TSC_Tarif WHERE Tarif_Id = 990131", _
                                  "INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib) VALUES (990131, 1, 99, 'ZZTARIF')")
            Dim Messages As New List(Of String)
            Dim fMain As New Form
            Dim f As frmCollectivite = Nothing
            Try
                Using t As System.Windows.Forms.Timer = ModulesTests.FermerBoites(Messages)
                    f = Ouvrir(fMain, "Tarifs")
                    ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdTelechargerTarifsAlsace").PerformClick()
                    Thread.Sleep(300)
                    Application.DoEvents()
                    Assert.Single(Messages)
                    Assert.Contains("Tarifs Région importés avec succès.", Messages(0))
                    Assert.Equal("DP - Demi-pension|INT - Internat", ModulesTests.Valeur("SELECT string_agg(AlsaceTarifRegion_Code || ' - ' || AlsaceTarifRegion_Lib, '|' ORDER BY AlsaceTarifRegion_Id) FROM Col_AlsaceTarifRegion"))

                    Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(f, "grdTarifsAlsace")
                    Dim Boutons As TS_BoutonsEditDetail = ModulesTests.Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsTarifsAlsace")
                    Boutons.PerformModifierClick()
                    Dim Ligne As Infragistics.Win.UltraWinGrid.UltraGridRow = grd.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) r.Cells("Tarif_Lib").Text = "ZZTARIF")
                    Ligne.Cells("AlsaceTarifRegion_Id").Value = 990132
                    Boutons.PerformValiderClick()
                    Application.DoEvents()
                End Using
                Assert.Single(Messages)
                Assert.Equal(990132L, CLng(ModulesTests.Valeur("SELECT AlsaceTarifRegion_Id FROM Col_AlsaceTarifRegionTarif WHERE Tarif_Id = 990131")))
                Assert.Equal(1, RegionAlsace.GetNbTarifsRegionAffectes())
            Finally
                If f IsNot Nothing Then f.Dispose()
                fMain.Dispose()
                Terminer("DELETE FROM COL_EtabConfig WHERE Etab_Id = 1", "DELETE FROM Col_AlsaceTarifRegionTarif WHERE Tarif_Id = 990131", "DELETE FROM TSC_Tarif WHERE Tarif_Id = 990131", _
                         "DELETE FROM Col_AlsaceTarifRegion WHERE AlsaceTarifRegion_Id IN (990131, 990132)")
            End Try
        End Using
    End Sub

    ' Onglet Export : « Envoyer les consommations » envoie au service le zip des tarifs associés,
    ' des hôtes et de leurs passages au self depuis le 1er septembre jusqu'à la date de fin.
    <Fact>
    Public Sub AlsaceConsommationsEnvoyees()
        DemarrerAlsace()
        Dim Envois As New List(Of String)
        Using Ecoute As HttpListener = ServeurRegion(Function(Operation, Requete)
                                                         If Operation = "envoyerConsos" Then Envois.Add(Xml.Linq.XElement.Parse(Requete).Descendants().First(Function(x) x.Name.LocalName = "zip").Value)
                                                         Return {"true", "", ""}
                                                     End Function)
            Dim Nettoyer() As String = {"DELETE FROM COL_EtabConfig WHERE Etab_Id = 1", "DELETE FROM Col_AlsaceTarifRegionTarif WHERE Tarif_Id = 990131", "DELETE FROM TSC_Prix WHERE Prix_Id = 990131", _
                                        "DELETE FROM TSC_Tarif WHERE Tarif_Id = 990131", "DELETE FROM TSF_HistoTarif WHERE HistoTarif_Lib = 'ZZTARIF'", "DELETE FROM TSC_JournalResto WHERE Journal_Id = 990131", _
                                        "DELETE FROM TSC_Journal WHERE Journal_Id = 990131", "DELETE FROM TSF_Hote WHERE Hote_Id = 990131"}
            ModulesTests.Executer(Nettoyer)
            ModulesTests.Executer("INSERT INTO COL_EtabConfig VALUES (990131, 1, 2, '" & Url(Ecoute) & "', 'etab1', 'secret')", _
                                  "INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib) VALUES (990131, 1, 99, 'ZZTARIF')", _
                                  "INSERT INTO TSC_Prix (Prix_Id, Tarif_Id, Prix_Montant, Prix_Usage) VALUES (990131, 990131, 350, 1)", _
                                  "INSERT INTO Col_AlsaceTarifRegionTarif VALUES (990131, 990132)", _
                                  "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990131, 1, 0, 0, 'ZZREGION', 'Un')", _
                                  "INSERT INTO TSC_Journal (Journal_Id, Hote_Id, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mode, Journal_Acte, Journal_Passage_Ok, Journal_Date_Heure_Action) VALUES (990131, 990131, 99, 'ZZTARIF', 1, 0, 1006, True, CURRENT_DATE + TIME '12:05')", _
                                  "INSERT INTO TSC_JournalResto (JournalResto_Id, Journal_Id, JournalResto_Lib_Tarif) VALUES (990131, 990131, 'ZZTARIF')")
            Dim Messages As New List(Of String)
            Dim fMain As New Form
            Dim f As frmCollectivite = Nothing
            Try
                ' La fenêtre d'attente du traitement reste ouverte jusqu'à la fin de l'envoi.
                Using t As System.Windows.Forms.Timer = ModulesTests.FermerBoites(Messages, FermerSaufAttente(Messages))
                    f = Ouvrir(fMain, "Export")
                    Assert.Equal(1, CInt(ModulesTests.Ctrl(Of ControlsLook.TS_ComboEtab)(f, "cboExportEtab").Value))
                    ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdEnvoyerConsos").PerformClick()
                    Attendre(Messages, "Consommations")
                End Using
                Assert.Contains("Consommations envoyées avec succès.", Messages.Last)
                Assert.Single(Envois)
                Dim Fichiers As New Dictionary(Of String, String)
                Using zs As New ZipInputStream(New MemoryStream(Convert.FromBase64String(Envois(0))))
                    Dim e As ZipEntry = zs.GetNextEntry()
                    While e IsNot Nothing
                        Fichiers(e.Name) = New StreamReader(zs).ReadToEnd()
                        e = zs.GetNextEntry()
                    End While
                End Using
                Assert.Equal({"hote.xml", "passage.xml", "tarif.xml"}, Fichiers.Keys.OrderBy(Function(k) k).ToArray)
                Assert.Contains("<alsacetarifregion_id>990132</alsacetarifregion_id>", Fichiers("tarif.xml"))
                Assert.Contains("<hote_id>990131</hote_id>", Fichiers("hote.xml"))
                Assert.Contains("<prix_id>990131</prix_id>", Fichiers("passage.xml"))
            Finally
                If f IsNot Nothing Then f.Dispose()
                fMain.Dispose()
                Terminer(Nettoyer)
            End Try
        End Using
    End Sub

    ' Editions > RENMEMEX (mnuEditCollectiviteValraZo) : « Elèves sans dossier » imprime les élèves
    ' d'un établissement lié à la Région dont la qualité est associée et qui n'ont pas de dossier.
    <Fact>
    Public Sub ValraZoEditionDesElevesSansDossier()
        DemarrerValraZo()
        Dim Nettoyer() As String = {"DELETE FROM COL_EtabConfig WHERE Etab_Id = 1", "DELETE FROM COL_IdfRegimeEleveRegime WHERE Regime_Id = 990132", "DELETE FROM TSF_Hote WHERE Hote_Id = 990132", _
                                    "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id = 990132", "DELETE FROM TSF_Regime WHERE Regime_Id = 990132"}
        ModulesTests.Executer(Nettoyer)
        ModulesTests.Executer("INSERT INTO COL_EtabConfig VALUES (990132, 1, 1, '127.0.0.1', 'etab1', 'secret')", _
                              "INSERT INTO TSF_Regime (Regime_Id, Regime_Lib) VALUES (990132, 'ZZQUALITE')", _
                              "INSERT INTO COL_IdfRegimeEleveRegime (Code, Regime_Id, NbRepasParJour) VALUES ('ZZDP', 990132, 1)", _
                              "INSERT INTO TSF_HoteInfos (HoteInfos_Id) VALUES (990132)", _
                              "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, HoteInfos_Id, Regime_Id, Hote_Supprime) VALUES (990132, 1, 0, 0, 'ZZSANSDOSSIER', 'Un', 990132, 990132, False)")
        Variables.fMain = New FenetrePrincipale
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New frmCollectivite
        Try
            Using t As System.Windows.Forms.Timer = ModulesTests.FermerBoites(Messages, FermerSaufAttente(Messages))
                ModulesTests.Ouvrir(fMain, f)
                f.AfficheEdit(CollectiviteSpecificite.CollectiviteValraZo)
                Application.DoEvents()
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinEditors.UltraOptionSet)(f, "optEditionValraZo").Value = "ValraZoElevesSansDossier"
                ModulesTests.Ctrl(Of TS_BoutonPrint)(f, "cmdImprimerValraZo").PerformClick()
                Attendre(Messages, "frmCrystal")
            End Using
            Assert.True(Messages.SequenceEqual({"frmCrystal"}), String.Join(" | ", Messages))
            Dim Donnees As New DataSet
            Donnees.ReadXml(Path.Combine(Variables.EditionDir, "3403.xml"))
            Assert.Equal({"ZZSANSDOSSIER"}, Donnees.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("hote_elenom"))).ToArray)
            Assert.Equal("ZZDP", Donnees.Tables(0).Rows(0)("qualitevalrazo"))
        Finally
            f.Dispose()
            fMain.Dispose()
            Terminer(Nettoyer)
        End Try
    End Sub

    ' Configuration > RENMEMEX, « Tester la connexion » : la ligne de l'établissement désigne un
    ' serveur SFTP où rien ne répond ; l'erreur de connexion est montrée avec son détail.
    <Fact>
    Public Sub ValraZoTestDeConnexionSftpSansServeur()
        DemarrerValraZo()
        ModulesTests.Executer("DELETE FROM COL_EtabConfig WHERE Etab_Id = 1", "INSERT INTO COL_EtabConfig VALUES (990133, 1, 1, 'sftp://127.0.0.1/depot', 'etab1', 'secret')")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New frmCollectivite
        Try
            Using t As System.Windows.Forms.Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                f.AfficheConfig(CollectiviteSpecificite.CollectiviteValraZo)
                Application.DoEvents()
                Assert.Equal("sftp://127.0.0.1/depot", ModulesTests.Ctrl(Of TS_Grid)(f, "grdConfigValraZo").Rows(0).Cells("EtabConfig_Url").Text)
                ModulesTests.Ctrl(Of Infragistics.Win.Misc.UltraButton)(f, "cmdTestConnexionServiceValraZo").PerformClick()
                Attendre(Messages, "Erreur")
            End Using
            Assert.Single(Messages)
            Assert.Contains("Erreur de connexion, vérifiez les informations saisies.", Messages(0))
            Assert.Contains("Détail :", Messages(0))
        Finally
            f.Dispose()
            fMain.Dispose()
            Terminer("DELETE FROM COL_EtabConfig WHERE Etab_Id = 1")
        End Try
    End Sub

End Class
