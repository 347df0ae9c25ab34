Imports System.IO
Imports Xunit
Imports VELRELIA.Global

' 076 : les outils de maintenance (Outils > Maintenance de 072), sur la base locale : la fenêtre
' des outils, puis chaque outil comme elle l'ouvre (ShowDialog), mené comme une personne le ferait.
Public Class MaintenanceTests

    ''' <summary>
    ''' Répond Oui aux boîtes de message (et relève leur texte), relève et ferme les autres boîtes
    ''' (rapport...), sauf la fenêtre d'attente des traitements et celles que Mener conduit.
    ''' </summary>
    Private Shared Function Repondre(ByVal Messages As List(Of String), Optional ByVal Mener As Action(Of Form) = Nothing) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not f.Visible OrElse Not f.Modal OrElse f.GetType.Name = "frmStopTraitement" Then Continue For
                                   If f.GetType.Name.Contains("MessageBox") Then
                                       Messages.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                       Dim Oui As Button = Nothing
                                       For Each b As Button In AllButtons(f)
                                           If b.Text.Replace("&", "") = "Oui" OrElse b.Text.Replace("&", "") = "Yes" Then Oui = b
                                       Next
                                       If Oui IsNot Nothing Then Oui.PerformClick() Else f.Close()
                                   ElseIf Mener IsNot Nothing AndAlso f.GetType.Name <> "frmRapport" Then
                                       Mener(f)
                                   Else
                                       Messages.Add(f.GetType.Name)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function AllButtons(ByVal c As Control) As IEnumerable(Of Button)
        Dim l As New List(Of Button)
        For Each e As Control In c.Controls
            If TypeOf e Is Button Then l.Add(CType(e, Button))
            l.AddRange(AllButtons(e))
        Next
        Return l
    End Function

    ''' <summary>Le texte du rapport (frmRapport, ouvert sans attente) ; le rapport est fermé.</summary>
    Private Shared Function LireRapport() As String
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(r) r.GetType.Name = "frmRapport")
        If f Is Nothing Then Return Nothing
        Dim Texte As String = f.Controls.OfType(Of RichTextBox).First.Text
        f.Close()
        f.Dispose()
        Return Texte
    End Function

    Private Shared Sub Cliquer(ByVal f As Control, ByVal Nom As String)
        Dim c As Control = f.Controls.Find(Nom, True)(0)
        c.GetType.GetMethod("PerformClick").Invoke(c, Nothing)
        Application.DoEvents()
    End Sub

    ' La fenêtre des outils (mnuOutilMaintenance) : l'administrateur a les outils ; ceux que garde
    ' le mot de passe hyper (ici : les tarifs) restent fermés, aucune fenêtre ne s'ouvre.
    <Fact>
    Public Sub OutilsOuvertsSelonLesDroitsEtLeMotDePasseHyper()
        ModulesTests.Demarrer()
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.TSMaintenance.frmMaintenance
        Try
            Using t As Timer = Repondre(Messages)
                f.Show()
                Application.DoEvents()
                Assert.True(ModulesTests.Ctrl(Of Control)(f, "cmdArchivage").Enabled)
                Assert.True(ModulesTests.Ctrl(Of Control)(f, "cmdModifTarif").Enabled)
                Cliquer(f, "cmdModifTarif")
                Cliquer(f, "cmdCloture")
            End Using
            Assert.Empty(Messages)
            Assert.False(Application.OpenForms.OfType(Of VELRELIA.TSMaintenance.frmModifTarif).Any)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Annuler une clôture (frmAnnuleCloture) : la dernière clôture (BFM) de l'établissement est
    ' supprimée, ses mouvements déliés, les soldes du jour effacés ; le rapport le dit.
    <Fact>
    Public Sub AnnulationDeLaDerniereCloture()
        ModulesTests.Demarrer()
        Dim Nettoyer() As String = {"DELETE FROM TSC_HoteCompte WHERE Hote_Id = 990761", "DELETE FROM TSC_Journal WHERE Hote_Id = 990761", _
                                    "DELETE FROM TSC_Bfm WHERE Bfm_Id = 990761", "DELETE FROM TSF_Hote WHERE Hote_Id = 990761"}
        ModulesTests.Executer(Nettoyer)
        Dim dJour As Date = ModulesTests.Valeur("SELECT GREATEST(CURRENT_DATE, (SELECT MAX(Bfm_Date) + 1 FROM TSC_Bfm WHERE Etab_Id = 1))")
        ModulesTests.Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990761, 1, 0, 0, 'ZZCLOTURE', 'Un')")
        Assert.True(Variables.BDD.ExecuteCommandParam("INSERT INTO TSC_Bfm (Bfm_Id, Etab_Id, Bfm_Num, Bfm_Titre, Bfm_Date, Bfm_User) VALUES (990761, 1, 990761, 'Essai', @p0, 'admin')", dJour), Variables.BDD.ErrorMessage)
        Assert.True(Variables.BDD.ExecuteCommandParam("INSERT INTO TSC_HoteCompte (Compte_Id, Hote_Id, HoteCompte_Solde, HoteCompte_Date) VALUES (1, 990761, 500, @p0)", dJour), Variables.BDD.ErrorMessage)
        ModulesTests.Executer("INSERT INTO TSC_Journal (Journal_Id, Hote_Id, Journal_Piece, Journal_Mnt_Debit, Bfm_Id) VALUES (NextId('TSC_Journal'), 990761, 0, 350, 990761)")
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.TSMaintenance.frmAnnuleCloture
        Try
            Using t As Timer = Repondre(Messages)
                f.Show()
                ModulesTests.Ctrl(Of VELRELIA.ControlsLook.TS_ComboEtab)(f, "cboEtab").Value = 1
                Application.DoEvents()
                Assert.Equal(dJour.ToShortDateString, ModulesTests.Ctrl(Of Control)(f, "txtDate").Text)
                Cliquer(f, "cmdOk")
            End Using
            Assert.Empty(Messages)
            Assert.StartsWith("Annulation clôture." & dJour.ToShortDateString, LireRapport())
            Assert.Equal(0L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSC_Bfm WHERE Bfm_Id = 990761")))
            Assert.Equal(0L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSC_HoteCompte WHERE Hote_Id = 990761")))
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSC_Journal WHERE Hote_Id = 990761 AND Bfm_Id IS NULL")))
        Finally
            f.Dispose()
            ModulesTests.Executer(Nettoyer)
        End Try
    End Sub

    ' Supprimer des données (frmDeleteData) : le planning de présence coché, Oui à la
    ' confirmation ; celui des hôtes de l'établissement est supprimé, la case se désactive.
    <Fact>
    Public Sub SuppressionDuPlanningDeLEtablissement()
        ModulesTests.Demarrer()
        Dim Nettoyer() As String = {"DELETE FROM TSF_PlanningPresence WHERE Hote_Id = 990762", "DELETE FROM TSF_Hote WHERE Hote_Id = 990762"}
        ModulesTests.Executer(Nettoyer)
        ModulesTests.Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990762, 1, 0, 0, 'ZZPLANNING', 'Un')", _
                              "INSERT INTO TSF_PlanningPresence (PlanningPresence_Id, PlanningPresence_Date, Hote_Id) VALUES (990762, CURRENT_DATE, 990762)")
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.TSMaintenance.frmDeleteData
        Try
            Using t As Timer = Repondre(Messages)
                f.Show()
                ModulesTests.Ctrl(Of VELRELIA.ControlsLook.TS_ComboEtab)(f, "cboEtab").Value = 1
                Dim chk As CheckBox = ModulesTests.Ctrl(Of CheckBox)(f, "chkDeletePlanning")
                chk.Checked = True
                Application.DoEvents()
                Cliquer(f, "cmdOk")
                Assert.False(chk.Enabled)
            End Using
            Assert.Equal(2, Messages.Count)
            Assert.Contains("Delete planning", Messages(0))
            Assert.Equal(0L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_PlanningPresence WHERE Hote_Id = 990762")))
        Finally
            f.Dispose()
            ModulesTests.Executer(Nettoyer)
        End Try
    End Sub

    ' Propager un mode (frmModifMode) : l'hôte choisi dans la sélection, le mode Argent et un
    ' tarif du self ; l'hôte prend le mode et ce seul tarif du self.
    <Fact>
    Public Sub ModeEtTarifPropagesAuxHotesChoisis()
        ModulesTests.Demarrer()
        Dim Nettoyer() As String = {"DELETE FROM TSC_HoteTarif WHERE Hote_Id = 990763", "DELETE FROM TSC_Prix WHERE Tarif_Id IN (990763, 990764)", "DELETE FROM TSC_Tarif WHERE Tarif_Id IN (990763, 990764)", "DELETE FROM TSF_Hote WHERE Hote_Id = 990763"}
        ModulesTests.Executer(Nettoyer)
        ModulesTests.Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990763, 1, 0, " & CInt(Mode.Forfait) & ", 'ZZMODE', 'Un')", _
                              "INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib) VALUES (990763, 1, 99, 'ZZ ancien'), (990764, 1, 98, 'ZZ nouveau')", _
                              "INSERT INTO TSC_Prix (Prix_Id, Tarif_Id, Prix_Borne, Prix_Montant, Prix_Usage) VALUES (990763, 990763, 1, 300, " & CInt(Usage.Dejeuner) & "), (990764, 990764, 1, 350, " & CInt(Usage.Dejeuner) & ")", _
                              "INSERT INTO TSC_HoteTarif (Tarif_Id, Hote_Id) VALUES (990763, 990763)")
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.TSMaintenance.frmModifMode
        Try
            Using t As Timer = Repondre(Messages, Sub(Boite)
                                                      If Boite.GetType.Name <> "frmHoteSelect" Then Messages.Add(Boite.GetType.Name) : Boite.Close() : Exit Sub
                                                      Dim grd As DataGridView = Boite.Controls.OfType(Of DataGridView)().First()
                                                      If grd.DataSource Is Nothing Then Exit Sub
                                                      For Each r As DataRowView In CType(grd.DataSource, DataView)
                                                          If CInt(r("Hote_Id")) = 990763 Then r("Selection") = True : r.EndEdit()
                                                      Next
                                                      Boite.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                                  End Sub)
                f.Show()
                Application.DoEvents()
                Cliquer(f, "cmdSelectHote")
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(f, "cboMode").Value = CInt(Mode.Argent)
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(f, "cboTarif").Value = 990764
                Application.DoEvents()
                Cliquer(f, "cmdOk")
            End Using
            Assert.True(Messages.Count = 2, String.Join(" | ", Messages))
            Assert.Contains("1 convive ?", Messages(0))
            Assert.Equal(CInt(Mode.Argent), CInt(ModulesTests.Valeur("SELECT Hote_Mode FROM TSF_Hote WHERE Hote_Id = 990763")))
            Assert.Equal("990764", CStr(ModulesTests.Valeur("SELECT string_agg(Tarif_Id::text, ',') FROM TSC_HoteTarif WHERE Hote_Id = 990763")))
        Finally
            f.Dispose()
            ModulesTests.Executer(Nettoyer)
        End Try
    End Sub

    ' Passage au self d'un hôte (pièce 99076x) : la ligne du repas (tarif 97, borne 1) au débit de
    ' l'hôte, et sa contrepartie au crédit ; avec une aide, la ligne de l'aide au débit.
    Private Shared Function PassageSelf(ByVal Hote_Id As Integer, ByVal Montant As Integer, ByVal Aide_Id As Integer, ByVal MontantAide As Integer) As String()
        ModulesTests.Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (" & Hote_Id & ", 1, 0, 0, 'ZZMAINT', 'Un')")
        Dim Lignes As New List(Of String)
        Lignes.Add("(NextId('TSC_Journal'), " & Hote_Id & ", " & Hote_Id & ", 97, 'ZZ tarif', " & CInt(Usage.Dejeuner) & ", " & CInt(Acte.Self) & ", " & Montant & ", NULL, NULL, now() - interval '1 minute')")
        Lignes.Add("(NextId('TSC_Journal'), NULL, " & Hote_Id & ", 97, 'ZZ tarif', " & CInt(Usage.Dejeuner) & ", " & CInt(Acte.Self) & ", NULL, " & Montant + MontantAide & ", NULL, now() - interval '1 minute')")
        If Aide_Id <> 0 Then Lignes.Add("(NextId('TSC_Journal'), " & Hote_Id & ", " & Hote_Id & ", 97, 'ZZ tarif', " & CInt(Usage.Dejeuner) & ", " & CInt(Acte.Self) & ", " & MontantAide & ", NULL, " & Aide_Id & ", now() - interval '1 minute')")
        ModulesTests.Executer("INSERT INTO TSC_Journal (Journal_Id, Hote_Id, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Acte, Journal_Mnt_Debit, Journal_Mnt_Credit, Aide_Id, Journal_Date_Heure_Action) VALUES " & String.Join(", ", Lignes), _
                              "INSERT INTO TSC_JournalResto (JournalResto_Id, Journal_Id, JournalResto_Borne, JournalResto_Mnt_Tarif) SELECT NextId('TSC_JournalResto'), Journal_Id, 1, " & Montant & " FROM TSC_Journal WHERE Journal_Piece = " & Hote_Id & " AND Hote_Id IS NOT NULL AND Aide_Id IS NULL")
        Return {"DELETE FROM TSC_JournalResto WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece = " & Hote_Id & ")", _
                "DELETE FROM TSC_Journal WHERE Journal_Piece = " & Hote_Id, "DELETE FROM TSF_Hote WHERE Hote_Id = " & Hote_Id}
    End Function

    ''' <summary>
    ''' Le self est une application installée (Appli_Azip, comme ModulesTests2) : les listes des
    ''' applications des outils le montrent. Rend ce qui remet la base comme avant.
    ''' </summary>
    Private Shared Function SelfInstalle() As String
        Dim Azip As Object = ModulesTests.Valeur("SELECT Appli_Azip FROM TSF_Appli WHERE Appli_Id = 1")
        ModulesTests.Executer("UPDATE TSF_Appli SET Appli_Azip = 'SELF' WHERE Appli_Id = 1 AND COALESCE(Appli_Azip, '') = ''")
        Assert.True(GlobalInit.InitGlobalData("TS", True))
        Return If(IsDBNull(Azip) OrElse CStr(Azip).Trim = "", "UPDATE TSF_Appli SET Appli_Azip = NULL WHERE Appli_Id = 1", "SELECT 1")
    End Function

    Private Shared Function Montants(ByVal Piece As Integer) As String
        Return CStr(ModulesTests.Valeur("SELECT string_agg(COALESCE(Journal_Mnt_Debit::text, '-') || '/' || COALESCE(Journal_Mnt_Credit::text, '-'), ' ' ORDER BY Journal_Id) FROM TSC_Journal WHERE Journal_Piece = " & Piece))
    End Function

    ' Appliquer les tarifs (frmModifTarif) : le self, le déjeuner, la période jusqu'à ce jour ; le
    ' repas passé au tarif 97 prend son prix actuel (4,00 au lieu de 3,00), au débit, au crédit et
    ' dans la ligne du restaurant ; le rapport le dit.
    <Fact>
    Public Sub TarifActuelAppliqueAuxPassagesNonClotures()
        ModulesTests.Demarrer()
        Dim Nettoyer As New List(Of String)({"DELETE FROM TSC_Prix WHERE Tarif_Id = 990765", "DELETE FROM TSC_Tarif WHERE Tarif_Id = 990765"})
        Nettoyer.Add(SelfInstalle())
        Dim Passage() As String = {"DELETE FROM TSC_JournalResto WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece = 990765)", "DELETE FROM TSC_Journal WHERE Journal_Piece = 990765", "DELETE FROM TSF_Hote WHERE Hote_Id = 990765"}
        ModulesTests.Executer(Passage)
        ModulesTests.Executer(Nettoyer.ToArray)
        ModulesTests.Executer("INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib) VALUES (990765, " & CInt(Appli.Self) & ", 97, 'ZZ tarif')", _
                              "INSERT INTO TSC_Prix (Prix_Id, Tarif_Id, Prix_Borne, Prix_Montant, Prix_Usage) VALUES (990765, 990765, 1, 400, " & CInt(Usage.Dejeuner) & ")")
        PassageSelf(990765, 300, 0, 0)
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.TSMaintenance.frmModifTarif
        Try
            Using t As Timer = Repondre(Messages)
                f.Show()
                Application.DoEvents()
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(f, "cboAppli").Value = CInt(Appli.Self)
                ModulesTests.Ctrl(Of VELRELIA.ControlsLook.TS_ComboEtab)(f, "cboEtab").Value = 1
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(f, "cboUsage").Value = CInt(Usage.Dejeuner)
                Application.DoEvents()
                Cliquer(f, "cmdOk")
            End Using
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal("400/- -/400", Montants(990765))
            Assert.Equal(400L, CLng(ModulesTests.Valeur("SELECT JournalResto_Mnt_Tarif FROM TSC_JournalResto WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece = 990765)")))
            Assert.Contains("Modification tarif.97 (4", LireRapport())
        Finally
            f.Dispose()
            ModulesTests.Executer(Passage)
            ModulesTests.Executer(Nettoyer.ToArray)
        End Try
    End Sub

    ' Appliquer les aides (frmModifAide) : l'aide passée à 4,50 (au lieu de 5,00) ; la ligne de
    ' l'aide prend le nouveau montant, l'écart passe au débit de l'hôte.
    <Fact>
    Public Sub MontantActuelDesAidesApplique()
        ModulesTests.Demarrer()
        Dim Passage() As String = {"DELETE FROM TSC_JournalResto WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece = 990766)", "DELETE FROM TSC_Journal WHERE Journal_Piece = 990766", "DELETE FROM TSF_Hote WHERE Hote_Id = 990766"}
        ModulesTests.Executer(Passage)
        Dim Remettre As String = SelfInstalle()
        ModulesTests.Executer("DELETE FROM AID_Aide WHERE Aide_Id = 990766", "INSERT INTO AID_Aide (Aide_Id, Aide_Usage, Aide_Mnt_Aide) VALUES (990766, " & CInt(Usage.Dejeuner) & ", 450)")
        PassageSelf(990766, 300, 990766, 500)
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.TSMaintenance.frmModifAide
        Try
            Using t As Timer = Repondre(Messages)
                f.Show()
                Application.DoEvents()
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(f, "cboAppli").Value = CInt(Appli.Self)
                ModulesTests.Ctrl(Of VELRELIA.ControlsLook.TS_ComboEtab)(f, "cboEtab").Value = 1
                ModulesTests.Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(f, "cboUsage").Value = CInt(Usage.Dejeuner)
                Application.DoEvents()
                Cliquer(f, "cmdOk")
            End Using
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal("350/- -/800 450/-", Montants(990766))
            Assert.Contains("Modification aide. (4", LireRapport())
        Finally
            f.Dispose()
            ModulesTests.Executer(Passage)
            ModulesTests.Executer("DELETE FROM AID_Aide WHERE Aide_Id = 990766", Remettre)
        End Try
    End Sub

    ' Archiver l'année (frmArchivage) : Oui à l'avertissement ; la base est d'abord sauvegardée par
    ' BIN\SauveTS.exe -save (sCheminLocal\Temp\Av_Archive_*.backup, et son rapport) ; d'autres postes restent
    ' connectés à la base (ceux des autres essais, les connexions gardées du pool) et le serveur
    ' n'est pas redémarré ici : l'archivage s'arrête en le disant, sans créer d'archive.
    <Fact>
    Public Sub ArchivageArreteTantQueDesPostesSontConnectes()
        ModulesTests.Demarrer()
        Dim Nettoyer() As String = {"DELETE FROM TSC_Journal WHERE Hote_Id = 990767", "DELETE FROM TSF_Hote WHERE Hote_Id = 990767"}
        ModulesTests.Executer(Nettoyer)
        ModulesTests.Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990767, 1, 0, 0, 'ZZARCHIVE', 'Un')", _
                              "INSERT INTO TSC_Journal (Journal_Id, Hote_Id, Journal_Piece, Journal_Mnt_Debit, Journal_Date_Heure_Action) VALUES (NextId('TSC_Journal'), 990767, 990767, 100, '2020-10-01 12:00')")
        ' Le programme de sauvegarde de l'installation (sCheminLocal\BIN) : celui de la suite ;
        ' lancé par un chemin à barres inverses, Mono trouve ses bibliothèques par MONO_PATH.
        Dim sBin As String = Path.GetDirectoryName(GetType(MaintenanceTests).Assembly.Location)
        Process.Start("ln", "-sfn """ & sBin & """ """ & Path.Combine(Variables.AppDir, "BIN") & """").WaitForExit()
        Dim sMonoPath As String = Environment.GetEnvironmentVariable("MONO_PATH")
        Environment.SetEnvironmentVariable("MONO_PATH", sBin)
        Dim sTemp As String = Path.Combine(Variables.AppDir, "Temp")
        If Directory.Exists(sTemp) Then
            For Each s As String In Directory.GetFiles(sTemp, "save_Av_Archive_*.txt")
                File.Delete(s)
            Next
        End If
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.TSMaintenance.frmArchivage
        Try
            Using t As Timer = Repondre(Messages)
                f.Show()
                Application.DoEvents()
                Dim sAnnee As String = ModulesTests.Ctrl(Of Label)(f, "lblAnneeArchive").Text
                Assert.Matches("^\d{4}/\d{4}$", sAnnee)
                Cliquer(f, "cmdArchiver")
                Assert.Equal(0L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM pg_database WHERE datname = 'Archive_" & sAnnee & "'")))
            End Using
            Assert.True(Messages.Count = 2, String.Join(" | ", Messages))
            Assert.Contains("archiver l'année scolaire", Messages(0))
            Assert.Matches("Restauration impossible :\s+\d+ utilisateurs? (est|sont) connectés? à la base", Messages(1))
            Assert.Contains("Sauvegarde terminée", File.ReadAllText(Directory.GetFiles(sTemp, "save_Av_Archive_*.txt").Single))
            Assert.True(ModulesTests.Ctrl(Of Control)(f, "cmdArchiver").Enabled)
        Finally
            f.Dispose()
            Environment.SetEnvironmentVariable("MONO_PATH", sMonoPath)
            ModulesTests.Executer(Nettoyer)
        End Try
    End Sub

    ''' <summary>La fenêtre principale de 072, comme les outils la lisent (Variables.fMain) : sa barre de progression, son message d'état.</summary>
    Private Class FenetrePrincipale
        Inherits Form
        Public ReadOnly Property ProgressBar As New VELRELIA.ControlsLook.TS_StatusProgressBar(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel)
        Public Sub SetStatusMessage(ByVal Message As String)
        End Sub
    End Class

    Private Shared ReadOnly NettoyerRecalcul() As String = { _
        "DELETE FROM TSC_JournalResto WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Hote_Id = 990771)", _
        "DELETE FROM TSC_Journal WHERE Hote_Id = 990771", "DELETE FROM TSC_HoteCompteSolde WHERE Hote_Id = 990771", _
        "DELETE FROM TSC_HoteTarif WHERE Hote_Id = 990771", "DELETE FROM TSF_HoteProfil WHERE Hote_Id = 990771", "DELETE FROM TSF_Hote WHERE Hote_Id = 990771", "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id = 990771", _
        "DELETE FROM TSC_Prix WHERE Tarif_Id = 990771", "DELETE FROM TSC_Tarif WHERE Tarif_Id = 990771", _
        "DELETE FROM TSC_CptAffect WHERE CptAffect_Id IN (990771, 990772)", "DELETE FROM TSC_Compte WHERE Compte_Id IN (990771, 990772)"}

    Private Const LigneResto As String = "SELECT COALESCE(JournalResto_Mnt_Tarif || ' ' || JournalResto_Lib_Tarif, '') FROM TSC_JournalResto WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Hote_Id = 990771)"

    ''' <summary>
    ''' Un déjeuner passé au self (débit manuel de frmSelf) par l'hôte 990771 avant qu'il ait son
    ''' tarif (96, 4,00), qu'il reçoit ensuite ; puis l'outil, ouvert comme frmMaintenance l'ouvre,
    ''' mené : le self, l'établissement, le déjeuner, l'hôte dans la sélection, OK, Oui ; la base est
    ''' sauvegardée (BIN\SauveTS.exe, avec MONO_PATH comme pour l'archivage) avant le traitement.
    ''' Rend les messages relevés ; le rapport reste ouvert.
    ''' </summary>
    Private Shared Function RecalculerUnDejeuner(ByVal f As VELRELIA.Forms.PopupTS, Optional ByVal TarifAvantLePassage As Boolean = False, Optional ByVal ApresLePassage As String = "SELECT 1") As List(Of String)
        If TarifAvantLePassage Then ModulesTests.Executer("INSERT INTO TSC_HoteTarif (Tarif_Id, Hote_Id) VALUES (990771, 990771)")
        ModulesTests.Executer("INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (990771, '4111', 'Self élèves'), (990772, '7061', 'Repas élèves')", _
                              "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (990771, 1, 990771, " & CInt(CompteAffecte.SelfEleves) & "), (990772, 1, 990772, " & CInt(CompteAffecte.SelfEleves) & ")", _
                              "INSERT INTO TSF_HoteInfos (HoteInfos_Id) VALUES (990771)", _
                              "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, HoteInfos_Id) VALUES (990771, 1, 0, 0, 'ZZRECALCUL', 'Un', 990771)", _
                              "INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id, HoteProfil_Pass_Max_Passages, HoteProfil_Pass_Self_Repas, HoteProfil_Reserve, HoteProfil_Self, HoteProfil_General, HoteProfil_Acces, HoteProfil_Cafeteria, HoteProfil_Forfait_Module) VALUES (990771, 990771, 1, 31, 0, 0, 0, 0, 0, 127)", _
                              "INSERT INTO TSC_Tarif (Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib) VALUES (990771, 1, 96, 'ZZ recalcul')", _
                              "INSERT INTO TSC_Prix (Prix_Id, Tarif_Id, Prix_Borne, Prix_Montant, Prix_Usage) VALUES (990771, 990771, 1, 400, " & CInt(Usage.Dejeuner) & ")")
        Dim Messages As New List(Of String)
        Using t As Timer = Repondre(Messages)
            Dim fSelf As New VELRELIA.TSResto.frmSelf
            ModulesTests.Ouvrir(CType(Variables.fMain, Form), fSelf)
            fSelf.DMM = Nothing
            fSelf.DMM.Values = {"990771"}
            fSelf.DMM.Date_Action = Date.Now.AddSeconds(-1)
            fSelf.DMM.Usage = Usage.Dejeuner
            fSelf.DMM.Borne = 1
            fSelf.DMM.Nombre = 1
            fSelf.DMM.Detail = "Essai recalcul"
            GetType(VELRELIA.TSResto.frmSelf).GetMethod("DebitManuelCollectif", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(fSelf, Nothing)
            fSelf.Dispose()
        End Using
        Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
        If Not TarifAvantLePassage Then
            Assert.NotEqual("400 ZZ recalcul", CStr(ModulesTests.Valeur(LigneResto)))
            ModulesTests.Executer("INSERT INTO TSC_HoteTarif (Tarif_Id, Hote_Id) VALUES (990771, 990771)")
        End If
        ModulesTests.Executer(ApresLePassage)

        Dim sBin As String = Path.GetDirectoryName(GetType(MaintenanceTests).Assembly.Location)
        Process.Start("ln", "-sfn """ & sBin & """ """ & Path.Combine(Variables.AppDir, "BIN") & """").WaitForExit()
        Environment.SetEnvironmentVariable("MONO_PATH", sBin)
        Using t As Timer = Repondre(Messages, Sub(Boite)
                                                  If Boite.GetType.Name <> "frmHoteSelect" Then Messages.Add(Boite.GetType.Name) : Boite.Close() : Exit Sub
                                                  Dim grd As DataGridView = Boite.Controls.OfType(Of DataGridView)().First()
                                                  If grd.DataSource Is Nothing Then Exit Sub
                                                  For Each r As DataRowView In CType(grd.DataSource, DataView)
                                                      If CInt(r("Hote_Id")) = 990771 Then r("Selection") = True : r.EndEdit()
                                                  Next
                                                  Boite.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                              End Sub)
            f.Show()
            Application.DoEvents()
            ModulesTests.Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(f, "cboAppli").Value = CInt(Appli.Self)
            ModulesTests.Ctrl(Of VELRELIA.ControlsLook.TS_ComboEtab)(f, "cboEtab").Value = 1
            ModulesTests.Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(f, "cboUsage").Value = CInt(Usage.Dejeuner)
            Cliquer(f, "cmdSelectHote")
            Cliquer(f, "cmdOk")
        End Using
        Return Messages
    End Function

    ' Appliquer les informations actuelles des fiches (frmRecalculTout) : le passage prend le tarif
    ' actuel de l'hôte (libellé, prix) ; le rapport compte le passage.
    <Fact>
    Public Sub InformationsActuellesDesFichesAppliqueesAuxPassages()
        ModulesTests.Demarrer()
        ModulesTests.Executer(NettoyerRecalcul)
        Dim Remettre As String = SelfInstalle()
        Dim sMonoPath As String = Environment.GetEnvironmentVariable("MONO_PATH")
        Variables.fMain = New FenetrePrincipale
        Dim f As New VELRELIA.TSMaintenance.frmRecalculTout
        Try
            Dim Messages As List(Of String) = RecalculerUnDejeuner(f)
            Assert.True(Messages.Count = 1, String.Join(" | ", Messages))
            Assert.Equal("400 ZZ recalcul", CStr(ModulesTests.Valeur(LigneResto)))
            Assert.Contains("Nombre de passages total : 1", LireRapport())
        Finally
            f.Dispose()
            CType(Variables.fMain, Form).Dispose()
            Variables.fMain = Nothing
            Environment.SetEnvironmentVariable("MONO_PATH", sMonoPath)
            ModulesTests.Executer(NettoyerRecalcul)
            ModulesTests.Executer(Remettre)
        End Try
    End Sub

    ' Recalculer les prix des passages (frmRecalculPassageModeTarif) : le passage prend le tarif
    ' actuel de l'hôte ; le rapport le compte parmi les passages modifiés.
    <Fact>
    Public Sub ModeEtTarifActuelsAppliquesAuxPassages()
        ModulesTests.Demarrer()
        ModulesTests.Executer(NettoyerRecalcul)
        Dim Remettre As String = SelfInstalle()
        Dim sMonoPath As String = Environment.GetEnvironmentVariable("MONO_PATH")
        Variables.fMain = New FenetrePrincipale
        Dim f As New VELRELIA.TSMaintenance.frmRecalculPassageModeTarif
        Try
            Dim Messages As List(Of String) = RecalculerUnDejeuner(f)
            Assert.True(Messages.Count = 1, String.Join(" | ", Messages))
            Assert.Equal("400 ZZ recalcul", CStr(ModulesTests.Valeur(LigneResto)))
            Assert.Contains("Nombre de passages modifiés : 1", LireRapport())
        Finally
            f.Dispose()
            CType(Variables.fMain, Form).Dispose()
            Variables.fMain = Nothing
            Environment.SetEnvironmentVariable("MONO_PATH", sMonoPath)
            ModulesTests.Executer(NettoyerRecalcul)
            ModulesTests.Executer(Remettre)
        End Try
    End Sub

    ' Recalculer les aides aux repas (frmRecalculAide) : un déjeuner à 4,00 passé avant que l'hôte
    ' ait droit à une aide de 1,50 (AID_HoteAide) ; l'aide est ajoutée au passage (la ligne de
    ' l'aide, sa source), le débit de l'hôte baisse d'autant.
    <Fact>
    Public Sub AideAppliqueeAuxRepasDejaPasses()
        ModulesTests.Demarrer()
        Dim Aide() As String = {"DELETE FROM AID_HoteAide WHERE Hote_Id = 990771", "DELETE FROM AID_Aide WHERE Aide_Id = 990771", "DELETE FROM AID_Source WHERE Source_Id = 990771", "DELETE FROM TSC_Compte WHERE Compte_Id = 990773"}
        ModulesTests.Executer(NettoyerRecalcul)
        ModulesTests.Executer(Aide)
        Dim Remettre As String = SelfInstalle()
        Dim sMonoPath As String = Environment.GetEnvironmentVariable("MONO_PATH")
        Variables.fMain = New FenetrePrincipale
        Dim f As New VELRELIA.TSMaintenance.frmRecalculAide
        Try
            ModulesTests.Executer("INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (990773, '4411', 'Aide essai')", _
                                  "INSERT INTO AID_Source (Source_Id, Source_Lib, Compte_Id) VALUES (990771, 'Source essai', 990773)", _
                                  "INSERT INTO AID_Aide (Aide_Id, Source_Id, Aide_Usage, Aide_Mnt_Aide) VALUES (990771, 990771, " & CInt(Usage.Dejeuner) & ", 150)")
            Dim Messages As List(Of String) = RecalculerUnDejeuner(f, True, "INSERT INTO AID_HoteAide (Hote_Id, Aide_Id, HoteAide_Date_Debut) VALUES (990771, 990771, CURRENT_DATE - 30)")
            Dim sRapport As String = LireRapport()
            Assert.True(Messages.Count = 1, String.Join(" | ", Messages) & sRapport)
            ' Crédit du repas (compte produit), débit de l'hôte, débit de l'aide (compte de la source).
            Assert.Equal("-/400/-/990772 250/-/-/990771 150/-/990771/990773", Montants990771())
            Assert.Contains("Nombre de passages modifiés : 1", sRapport)
        Finally
            f.Dispose()
            CType(Variables.fMain, Form).Dispose()
            Variables.fMain = Nothing
            Environment.SetEnvironmentVariable("MONO_PATH", sMonoPath)
            ModulesTests.Executer(NettoyerRecalcul)
            ModulesTests.Executer(Aide)
            ModulesTests.Executer(Remettre)
        End Try
    End Sub

    Private Shared Function Montants990771() As String
        Return CStr(ModulesTests.Valeur("SELECT string_agg(COALESCE(Journal_Mnt_Debit::text, '-') || '/' || COALESCE(Journal_Mnt_Credit::text, '-') || '/' || COALESCE(Aide_Id::text, '-') || '/' || COALESCE(Compte_Id::text, '-'), ' ' ORDER BY Journal_Id) FROM TSC_Journal WHERE Hote_Id = 990771"))
    End Function

End Class
