Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

' 074 frmPDA, ouvert par Spécial > PDA de 072 : le fichier .pda écrit sur la tablette Android, et
' les passages que la tablette a pointés importés dans la base. La tablette est un dossier
' (VELRELIA_MTP, stand-in stubs/PortableDeviceApiLib) qui tient le dossier LorbeVoDAP de l'appli.
Public Class TSGlobalPDATests

    Private Shared ReadOnly Appareils As String = Path.Combine(Path.GetTempPath(), "ZZPDAMtp")
    Private Shared ReadOnly Tablette As String = Path.Combine(Appareils, "ZZPDATablette", "LorbeVoDAP")

    Private Shared Sub Fixtures()
        ModulesTests.Demarrer()
        Nettoyer()
        Directory.CreateDirectory(Tablette)
        Environment.SetEnvironmentVariable("VELRELIA_MTP", Appareils)
        ' Les comptes du self des élèves (classe 4 et 7), où le passage s'écrit.
        ModulesTests.Executer("INSERT INTO TSF_Regime (Regime_Id, Regime_Lib) VALUES (990801, 'ZZPDA DP')", Hote(990801, "ZZPDAUN"), Hote(990802, "ZZPDADEUX"), _
                              "INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (990801, '4111', 'ZZPDA Self élèves'), (990802, '7061', 'ZZPDA Repas élèves')", _
                              "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (990801, 1, 990801, " & CInt(CompteAffecte.SelfEleves) & "), (990802, 1, 990802, " & CInt(CompteAffecte.SelfEleves) & ")")
    End Sub

    Private Shared Sub Nettoyer()
        Environment.SetEnvironmentVariable("VELRELIA_MTP", Nothing)
        If Directory.Exists(Appareils) Then Directory.Delete(Appareils, True)
        ModulesTests.Executer("DELETE FROM TSC_Journal WHERE Hote_Id IN (990801, 990802)", "DELETE FROM TSF_EventFiche WHERE Hote_Id IN (990801, 990802)", _
                              "DELETE FROM TSF_HoteProfil WHERE Hote_Id IN (990801, 990802)", "DELETE FROM TSF_Hote WHERE Hote_Id IN (990801, 990802)", _
                              "DELETE FROM TSF_Regime WHERE Regime_Id = 990801", "DELETE FROM TSC_HoteCompteSolde WHERE Hote_Id IN (990801, 990802)", _
                              "DELETE FROM TSC_CptAffect WHERE CptAffect_Id IN (990801, 990802)", "DELETE FROM TSC_Compte WHERE Compte_Id IN (990801, 990802)")
    End Sub

    Private Shared Function Hote(ByVal Id As Integer, ByVal Nom As String) As String
        Return "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Regime_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Supprime, Hote_Cache, Hote_Fiche_Bloque) VALUES (" & Id & ", 1, 990801, 0, " & CInt(Mode.Argent) & ", '" & Nom & "', 'Bob', " & Id & ", false, false, false); " & _
               "INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id) VALUES (" & Id & ", " & Id & ")"
    End Function

    ''' <summary>
    ''' Répond Oui aux boîtes de message et relève les autres boîtes, fermées ; les fenêtres du PDA
    ''' et de l'import sont menées par Etape, sur un second minuteur (sous Mono, un minuteur ne se
    ''' relance pas pendant son propre Tick, où Etape ouvre des boîtes).
    ''' </summary>
    Private Shared Function Mener(ByVal Messages As List(Of String), ByVal Etape As Action(Of Form)) As Timer()
        Dim Boites As New Timer With {.Interval = 100}
        Dim Fenetres As New Timer With {.Interval = 300}
        AddHandler Boites.Tick, Sub()
                                    For Each b As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If Not b.Visible OrElse Not b.Modal OrElse b.GetType.Name = "frmStopTraitement" OrElse TypeOf b Is VELRELIA.TSGlobal.frmPDA OrElse TypeOf b Is VELRELIA.TSResto.frmLecteurPortable Then Continue For
                                        Messages.Add(b.GetType.Name & ": " & String.Join(" ", TSGlobalTests.Textes(b)))
                                        Dim Oui As Button = TSGlobalTests.AllButtons(b).FirstOrDefault(Function(x) x.Text.Replace("&", "") = "Oui")
                                        If Oui IsNot Nothing Then Oui.PerformClick() Else b.Close()
                                    Next
                                End Sub
        AddHandler Fenetres.Tick, Sub()
                                      For Each b As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          If b.Visible AndAlso b.Modal AndAlso (TypeOf b Is VELRELIA.TSGlobal.frmPDA OrElse TypeOf b Is VELRELIA.TSResto.frmLecteurPortable) Then Etape(b)
                                      Next
                                  End Sub
        Boites.Start()
        Fenetres.Start()
        Return {Boites, Fenetres}
    End Function

    ''' <summary>
    ''' Spécial > PDA dans la fenêtre principale de 072, menée jusqu'à sa fermeture ; le module PDA
    ''' acquis (le temps du test, en mémoire).
    ''' </summary>
    Private Shared Sub OuvrirPDA(ByVal Messages As List(Of String), ByVal Etape As Action(Of Form))
        Dim PDA = Variables.ListAppli(TypeAppli.PDA)
        Dim Azip As String = PDA.Appli_Azip
        PDA.Appli_Azip = "PDA"
        Dim fMain As New TS.frmMain
        Dim Minuteurs As Timer() = {}
        ' Sa barre de progression, que l'import demande à Variables.fMain (que frmMain ne devient qu'à son démarrage).
        Variables.fMain = New TSGlobalTests.FenetreTS
        Try
            Minuteurs = Mener(Messages, Etape)
            fMain.InitMenu()
            fMain.MenuTS_ToolClick(fMain.MenuTS, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(fMain.MenuTS.Tools("mnuSpecialPDA"), Nothing))
        Finally
            For Each t As Timer In Minuteurs
                t.Dispose()
            Next
            PDA.Appli_Azip = Azip
            For Each Rapport As Form In Application.OpenForms.OfType(Of VELRELIA.Forms.frmRapport).ToList()
                Rapport.Close()
            Next
            CType(Variables.fMain, Form).Dispose()
            Variables.fMain = Nothing
            fMain.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' La personne clique la case de la ligne de l'hôte (deux fois si le passage était déjà coché :
    ''' le bouton Ajouter ne compte que les cases cliquées).
    ''' </summary>
    Private Shared Sub Cocher(ByVal grd As TS_SelectGrid, ByVal Hote_Id As Integer)
        Dim dgv As DataGridView = TSGlobalTests.Champ(Of DataGridView)(grd, "grd")
        Dim Ligne As DataGridViewRow = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = Hote_Id)
        Dim Case_ As Rectangle = dgv.GetCellDisplayRectangle(Ligne.Cells("B_Select").ColumnIndex, Ligne.Index, False)
        Dim Souris As New MouseEventArgs(MouseButtons.Left, 1, Case_.X + Case_.Width \ 2, Case_.Y + Case_.Height \ 2, 0)
        Do
            For Each Evenement As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                GetType(DataGridView).GetMethod(Evenement, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(dgv, {Souris})
            Next
            Application.DoEvents()
        Loop Until CBool(Ligne.Cells("B_Select").Value)
    End Sub

    ' Spécial > PDA : la tablette branchée est vue ; Générer la préparation liste les hôtes, Écraser
    ' écrit le fichier .pda (les hôtes, sans les colonnes de travail) et tag.txt sur la tablette.
    <Fact>
    Public Sub FichierPdaEcritSurLaTablette()
        Fixtures()
        Dim Messages As New List(Of String)
        Try
            OuvrirPDA(Messages, Sub(f)
                                    If Not TSGlobalTests.Champ(Of Control)(f, "cmdEcraserAndroid").Enabled Then Exit Sub
                                    TSGlobalTests.Clic(f, "cmdGenererPreparation")
                                    TSGlobalTests.Clic(f, "cmdEcraserAndroid")
                                    f.Close()
                                End Sub)
            Assert.Contains(Messages, Function(m) m.Contains("Fichier envoyé avec succès vers l'appareil Android"))
            Dim ds As New DataSet
            ds.ReadXml(Path.Combine(Tablette, "bdd_ts_pda.pda"))
            Dim Lignes As DataRow() = ds.Tables("Hote").Select("Hote_Id IN (990801, 990802)", "Hote_Id")
            Assert.Equal({"ZZPDAUN", "ZZPDADEUX"}, Lignes.Select(Function(r) CStr(r("Hote_EleNom"))).ToArray)
            Assert.Equal("ZZPDA DP", CStr(Lignes(0)("Regime_Lib")))
            Assert.False(ds.Tables("Hote").Columns.Contains("Select"))
            Assert.True(File.Exists(Path.Combine(Tablette, "tag.txt")))
        Finally
            Nettoyer()
        End Try
    End Sub

    ' La tablette revient avec un hôte pointé : Spécial > PDA propose d'insérer les passages, Oui ;
    ' l'import (078 frmLecteurPortable) montre le passage ; la personne choisit le self, force la
    ' date et le déjeuner, coche l'hôte, Ajouter, Oui : le passage est au journal, avec son numéro.
    <Fact>
    Public Sub PassagesDeLaTabletteImportes()
        Fixtures()
        Dim ds As New DataSet
        Dim t As DataTable = ds.Tables.Add("Hote")
        For Each c As String In {"nbpassage_numseries", "select_numserie", "hote_elenom", "hote_elepre", "division_divcod", "regime_lib"}
            t.Columns.Add(c, GetType(String))
        Next
        For Each c As String In {"hote_id", "hote_carte", "hote_carte_codee"}
            t.Columns.Add(c, GetType(Long))
        Next
        t.Rows.Add("", "", "ZZPDAUN", "Bob", Nothing, "ZZPDA DP", 990801L, 990801L, Nothing)
        t.Rows.Add("", "9908020001", "ZZPDADEUX", "Bob", Nothing, "ZZPDA DP", 990802L, 990802L, Nothing)
        ds.WriteXml(Path.Combine(Tablette, "bdd_ts_pda.pda"), XmlWriteMode.WriteSchema)
        Dim Messages As New List(Of String)
        Dim Fait As Boolean = False
        Try
            OuvrirPDA(Messages, Sub(f)
                                    If Not TypeOf f Is VELRELIA.TSResto.frmLecteurPortable OrElse Fait Then Exit Sub
                                    Fait = True
                                    TSGlobalTests.Champ(Of UltraCombo)(f, "cboAppli").Value = CInt(Appli.Self)
                                    TSGlobalTests.Champ(Of UltraOptionSet)(f, "optInfoImport").Value = "DateUsage"
                                    TSGlobalTests.Champ(Of UltraDateTimeEditor)(f, "dtDateAction").Value = Today
                                    TSGlobalTests.Champ(Of UltraCombo)(f, "cboUsage").Value = CInt(Usage.Dejeuner)
                                    Cocher(TSGlobalTests.Champ(Of TS_SelectGrid)(f, "grdHote"), 990802)
                                    TSGlobalTests.Clic(f, "cmdAjouter")
                                    f.Close()
                                End Sub)
            Assert.True(Fait, String.Join(" | ", Messages))
            ' Le passage au journal : ses deux lignes, sur les comptes 4 et 7 du self des élèves.
            Assert.True("990801,990802" = CStr(ModulesTests.Valeur("SELECT string_agg(Compte_Id::text, ',' ORDER BY Compte_Id) FROM TSC_Journal WHERE Hote_Id = 990802 AND Journal_Num_Serie = 9908020001 AND Journal_Usage = " & CInt(Usage.Dejeuner))), String.Join(" | ", Messages))
        Finally
            Nettoyer()
        End Try
    End Sub

End Class
