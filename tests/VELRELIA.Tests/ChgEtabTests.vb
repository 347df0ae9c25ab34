Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook

' 026 TSChgEtab : le transfert des fiches d'un établissement vers un autre, mené comme une
' personne le ferait, sur la base locale avec un second établissement.
Public Class ChgEtabTests

    Private Shared ReadOnly Nettoyer() As String = { _
        "DELETE FROM TSF_EventFiche WHERE Hote_Id IN (902601, 902602, 902603)", "DELETE FROM TSC_Journal WHERE Hote_Id IN (902601, 902602, 902603)", _
        "DELETE FROM TSC_HoteCompteSolde WHERE Hote_Id IN (902601, 902602, 902603)", "DELETE FROM TSF_Hote WHERE Hote_Id IN (902601, 902602, 902603)", _
        "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (902601, 902602, 902603)", "DELETE FROM TSC_CptAffect WHERE CptAffect_Id IN (902601, 902602, 902603)", _
        "DELETE FROM TSC_Compte WHERE Compte_Id IN (902601, 902602, 902603)", "DELETE FROM TSF_EtabConfig WHERE Etab_Id = 9026", _
        "DELETE FROM TSF_Etab WHERE Etab_Id = 9026", "DELETE FROM TSF_EtabInfos WHERE EtabInfos_Id = 902601"}

    ''' <summary>
    ''' Relève le texte des fenêtres modales (boîtes de message de Mono ou de 056, lignes de l'édition)
    ''' et répond Oui aux questions, ou les ferme.
    ''' </summary>
    Private Shared Function Repondre(ByVal Messages As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not f.Visible OrElse Not f.Modal OrElse f.GetType.Name = "frmStopTraitement" Then Continue For
                                   Dim Texte As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                   If Texte IsNot Nothing Then
                                       Messages.Add(CStr(Texte.GetValue(f)))
                                   ElseIf TypeOf f Is VELRELIA.Crystal.frmCrystal Then
                                       Messages.Add(String.Join(vbLf, CType(f, VELRELIA.Crystal.frmCrystal).Pages.SelectMany(Function(p) p).Select(Function(l) String.Join(" | ", l.Cellules))))
                                   Else
                                       Messages.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                   End If
                                   Dim Oui As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Oui" OrElse b.Text.Replace("&", "") = "Yes")
                                   If Oui IsNot Nothing Then Oui.PerformClick() Else f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Léa (902601, carte 4242, INE, responsable, 15,00 sur le compte Self élèves) et Tom dans
    ''' l'établissement 1 ; Léa seule, sans rien, dans le second établissement (9026) ; puis, comme
    ''' Sub Main, les données et les établissements chargés.
    ''' </summary>
    Private Shared Sub Preparer()
        ModulesTests.Demarrer()
        ModulesTests.Executer(Nettoyer)
        ModulesTests.Executer( _
            "INSERT INTO TSF_EtabInfos (EtabInfos_Id, EtabInfos_Code_2p5) VALUES (902601, '0026')", _
            "INSERT INTO TSF_Etab (Etab_Id, EtabInfos_Id, Etab_Nom) VALUES (9026, 902601, 'ZZ Nouvel établissement')", _
            "INSERT INTO TSF_EtabConfig (EtabConfig_Id, Etab_Id, EtabConfig_Codage, EtabConfig_Nb_Jours_Archive, EtabConfig_J_Ouvres) VALUES (902601, 9026, 'Z', 365, 31)", _
            "INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Ine, HoteInfos_EreNom, HoteInfos_ErePre) VALUES (902601, '0123456789A', 'MARTIN', 'Paul'), (902602, NULL, NULL, NULL), (902603, NULL, NULL, NULL)", _
            "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, HoteInfos_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Carte) VALUES (902601, 1, 902601, 0, 0, 'ZZCHGETAB', 'Léa', 4242), (902602, 9026, 902602, 0, 0, 'ZZCHGETAB', 'Léa', 0), (902603, 1, 902603, 0, 0, 'ZZCHGETAB', 'Tom', 0)", _
            "INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (902601, '4111', 'Self élèves'), (902602, '4111', 'Self élèves')", _
            "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (902601, 1, 902601, " & CInt(CompteAffecte.SelfEleves) & "), (902602, 9026, 902602, " & CInt(CompteAffecte.SelfEleves) & ")", _
            "INSERT INTO TSC_Journal (Journal_Id, Hote_Id, Compte_Id, Journal_Piece, Journal_Acte, Journal_Mnt_Credit, Journal_Date_Heure_Action) VALUES (NextId('TSC_Journal'), 902601, 902601, 902601, 1, 1500, now())")
        Assert.True(GlobalInit.InitGlobalData("TSChgEtab"))
        GlobalInit.InitEtab(True)
    End Sub

    ' Léa, de l'établissement 1, est inscrite dans un second établissement (même nom), Tom non ; on
    ' choisit les deux établissements et le solde Self, Visualiser n'apparie que Léa, on la coche, Exécuter, Oui :
    ' les soldes demandent le mot de passe du service technique (refusé ici : ils restent), la base
    ' est sauvegardée (BIN\SauveTS.exe), puis sa carte, son INE et son responsable passent sur sa
    ' nouvelle fiche, et la fiche d'origine garde la trace du transfert.
    <Fact>
    Public Sub HoteTransfereVersSaFicheDuNouvelEtablissement()
        Preparer()
        ' Le programme de sauvegarde de l'installation (sCheminLocal\BIN) : celui de la suite.
        Dim sBin As String = Path.GetDirectoryName(GetType(ChgEtabTests).Assembly.Location)
        Process.Start("ln", "-sfn """ & sBin & """ """ & Path.Combine(Variables.AppDir, "BIN") & """").WaitForExit()
        Dim sMonoPath As String = Environment.GetEnvironmentVariable("MONO_PATH")
        Environment.SetEnvironmentVariable("MONO_PATH", sBin)
        Dim sTemp As String = Path.Combine(Variables.AppDir, "Temp")
        Dim nSauvegardes As Integer = If(Directory.Exists(sTemp), Directory.GetFiles(sTemp, "*.backup").Length, 0)
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.TSChgEtab.frmMain
        Variables.fMain = f
        Try
            Using t As Timer = Repondre(Messages)
                f.Show()
                Application.DoEvents()
                ModulesTests.Ctrl(Of TS_ComboEtab)(f, "cboEtabSource").Value = 1
                ModulesTests.Ctrl(Of TS_ComboEtab)(f, "cboEtabDest").Value = 9026
                ModulesTests.Ctrl(Of CheckBox)(f, "chkSoldeSelf").Checked = True
                ModulesTests.Ctrl(Of TS_BoutonAppliquer)(f, "cmdVisualiser").PerformClick()
                Application.DoEvents()
                Dim grd As TS_Grid = ModulesTests.Ctrl(Of TS_Grid)(f, "grdHote")
                Assert.Equal({902601}, grd.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) CInt(r.Cells("Hote_Id").Value)).ToArray)
                grd.CheckAll(True)
                ModulesTests.Ctrl(Of TS_BoutonExecuter)(f, "cmdExecuter").PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(Messages.Count = 3, String.Join(" | ", Messages))
            Assert.Contains("Voulez-vous importer les soldes ?", Messages(0))
            Assert.Contains("Mot de passe erroné", Messages(1))
            Assert.Contains("vers l'établissement 'ZZ Nouvel établissement'", Messages(2))
            Assert.Equal(nSauvegardes + 1, Directory.GetFiles(sTemp, "*.backup").Length)
            Assert.Equal("0 4242", CStr(ModulesTests.Valeur("SELECT string_agg(Hote_Carte::text, ' ' ORDER BY Hote_Id) FROM TSF_Hote WHERE Hote_Id IN (902601, 902602)")))
            Assert.Equal("0123456789A MARTIN", CStr(ModulesTests.Valeur("SELECT HoteInfos_Ine || ' ' || HoteInfos_EreNom FROM TSF_HoteInfos WHERE HoteInfos_Id = 902602")))
            Assert.Equal(1500L, CLng(ModulesTests.Valeur("SELECT HoteCompteSolde_Solde FROM TSC_HoteCompteSolde WHERE Hote_Id = 902601 AND Compte_Id = 902601")))
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_EventFiche WHERE Hote_Id = 902601 AND EventFiche_Detail LIKE '%vers sa fiche%'")))
        Finally
            For Each r As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "frmRapport").ToList()
                r.Dispose()
            Next
            f.Dispose()
            Variables.fMain = Nothing
            Environment.SetEnvironmentVariable("MONO_PATH", sMonoPath)
            ModulesTests.Executer(Nettoyer)
            GlobalInit.InitEtab(True)
        End Try
    End Sub

    ' Après Visualiser, la liste des personnes jamais transférées s'imprime (édition 5500) : Léa,
    ' appariée, y est ; Tom, sans fiche dans le second établissement, non.
    <Fact>
    Public Sub ListeDesJamaisTransfereesImprimee()
        Preparer()
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.TSChgEtab.frmMain
        Variables.fMain = f
        Try
            Using t As Timer = Repondre(Messages)
                f.Show()
                Application.DoEvents()
                ModulesTests.Ctrl(Of TS_ComboEtab)(f, "cboEtabSource").Value = 1
                ModulesTests.Ctrl(Of TS_ComboEtab)(f, "cboEtabDest").Value = 9026
                ModulesTests.Ctrl(Of TS_BoutonAppliquer)(f, "cmdVisualiser").PerformClick()
                Application.DoEvents()
                Assert.True(ModulesTests.Ctrl(Of Button)(f, "cmdPrintJamaisTransferes").Enabled)
                ModulesTests.Ctrl(Of Button)(f, "cmdPrintJamaisTransferes").PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(Messages.Count = 1, String.Join(" | ", Messages))
            Assert.Contains("Personnes jamais transférées", Messages(0))
            Assert.Contains("ZZCHGETAB", Messages(0))
            Assert.DoesNotContain("Tom", Messages(0))
        Finally
            f.Dispose()
            Variables.fMain = Nothing
            ModulesTests.Executer(Nettoyer)
            GlobalInit.InitEtab(True)
        End Try
    End Sub

    ' Le solde Self de Léa (15,00) passe sur sa fiche du second établissement (dans le programme,
    ' après le mot de passe du service technique) : Update_Solde dans la transaction du transfert,
    ' une pièce de virement débite le compte Self de l'établissement 1 et crédite celui du second.
    <Fact>
    Public Sub SoldeSelfVireAuCompteDuNouvelEtablissement()
        Preparer()
        Dim f As New VELRELIA.TSChgEtab.frmMain
        Variables.fMain = f
        Dim BDD = Variables.BDD
        Try
            f.Show()
            Application.DoEvents()
            ModulesTests.Ctrl(Of TS_ComboEtab)(f, "cboEtabSource").Value = 1
            ModulesTests.Ctrl(Of TS_ComboEtab)(f, "cboEtabDest").Value = 9026
            ModulesTests.Ctrl(Of CheckBox)(f, "chkSoldeSelf").Checked = True
            Assert.True(BDD.Open() AndAlso BDD.BeginTransaction(), BDD.ErrorMessage)
            Assert.True(CBool(GetType(VELRELIA.TSChgEtab.frmMain).GetMethod("Update_Solde", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, New Object() {902601, 902602, 0, 0, 0, 0})))
            Assert.True(BDD.CommitTransaction() AndAlso BDD.Close(), BDD.ErrorMessage)
            Assert.Equal("0 1500", CStr(ModulesTests.Valeur("SELECT string_agg(HoteCompteSolde_Solde::text, ' ' ORDER BY Hote_Id) FROM TSC_HoteCompteSolde WHERE (Hote_Id, Compte_Id) IN ((902601, 902601), (902602, 902602))")))
            Assert.Equal("902601:902601:1500/- 902601:0:-/1500 902602:0:1500/- 902602:902602:-/1500", CStr(ModulesTests.Valeur( _
                "SELECT string_agg(Hote_Id || ':' || Compte_Id || ':' || COALESCE(Journal_Mnt_Debit::text, '-') || '/' || COALESCE(Journal_Mnt_Credit::text, '-'), ' ' ORDER BY Journal_Id) FROM TSC_Journal WHERE Journal_Acte = " & CInt(Acte.OD) & " AND Hote_Id IN (902601, 902602)")))
        Finally
            f.Dispose()
            Variables.fMain = Nothing
            ModulesTests.Executer(Nettoyer)
            GlobalInit.InitEtab(True)
        End Try
    End Sub

End Class
