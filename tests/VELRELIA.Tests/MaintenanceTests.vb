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

End Class
