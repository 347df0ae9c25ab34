Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSGlobal
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

' 074 : la fiche de l'hôte et les données de référence de TS, menées comme une personne le ferait,
' sur la base locale, les fenêtres ouvertes comme 072 les ouvre (ModulesTests.Ouvrir).
Public Class TSGlobalTests

    ''' <summary>
    ''' La fenêtre principale (072 frmMain, pas encore dans la construction) pour ce que les fenêtres
    ''' de 074 lui demandent par Variables.fMain : son menu, sa barre de progression, les rappels.
    ''' </summary>
    Public Class FenetreTS
        Inherits Form
        Public MenuTS As New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
        Public ProgressBar As New TS_StatusProgressBar(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel)
        Public Appels As New List(Of String)
        Public Sub New()
            For Each Cle As String In {"mnuFichierStat", "mnuComptaTransfert", "mnuComptaRembours", "mnuComptaPrelevement", "mnuEditIndividuel"}
                MenuTS.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool(Cle))
            Next
        End Sub
        Public Sub ChargeHote(ByVal Hote_EleCom As TypeHote, ByVal EtabId As Integer, ByVal HoteId As Integer)
            Appels.Add("ChargeHote " & HoteId)
        End Sub
        Public Sub RefreshHote()
            Appels.Add("RefreshHote")
        End Sub
        Public Sub InitDivision()
            Appels.Add("InitDivision")
        End Sub
    End Class

    Private Shared Azip As Object

    Friend Shared Sub Fixtures()
        ModulesTests.Demarrer()
        ' Le self est une application installée : la fiche ouvre son onglet après l'ajout d'un hôte.
        Azip = ModulesTests.Valeur("SELECT Appli_Azip FROM TSF_Appli WHERE Appli_Id = 1")
        ModulesTests.Executer("UPDATE TSF_Appli SET Appli_Azip = 'SELF' WHERE Appli_Id = 1 AND COALESCE(Appli_Azip, '') = ''")
        Assert.True(GlobalInit.InitGlobalData("TS", True))
        Variables.fMain = Nothing
        ModulesTests.Executer("DELETE FROM TSF_HoteProfil WHERE Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZGLOB%')", _
                              "DELETE FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZGLOB%'", _
                              "DELETE FROM TSF_Division WHERE Division_Id IN (990501, 990502)", "DELETE FROM TSF_Regime WHERE Regime_Id = 990501", _
                              "INSERT INTO TSF_Niveau (Niveau_Id, Niveau_Lib) SELECT 10, 'ZZNIV' WHERE NOT EXISTS (SELECT 1 FROM TSF_Niveau WHERE Niveau_Id = 10)", _
                              "INSERT INTO TSF_Division (Division_Id, Etab_Id, Division_Divcod, Division_Lib, Niveau_Id, Division_Sortante) VALUES (990501, 1, 'ZZ6A', 'Sixième A', 10, false), (990502, 1, 'ZZ6B', 'Sixième B', 10, false)", _
                              "INSERT INTO TSF_Regime (Regime_Id, Regime_Lib) VALUES (990501, 'ZZDemi-pensionnaire')")
    End Sub

    Friend Shared Sub Nettoyer()
        If IsDBNull(Azip) OrElse CStr(Azip).Trim = "" Then ModulesTests.Executer("UPDATE TSF_Appli SET Appli_Azip = NULL WHERE Appli_Id = 1")
        ModulesTests.Executer("DELETE FROM TSF_HoteProfil WHERE Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZGLOB%')", _
                              "DELETE FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZGLOB%'", _
                              "DELETE FROM TSF_Division WHERE Division_Id IN (990501, 990502)", "DELETE FROM TSF_Regime WHERE Regime_Id = 990501", _
                              "DELETE FROM TSF_Niveau WHERE Niveau_Lib = 'ZZNIV'")
    End Sub

    ''' <summary>Le contrôle que la fenêtre déclare sous ce nom (ses champs WithEvents).</summary>
    Friend Shared Function Champ(Of T)(ByVal f As Object, ByVal Nom As String) As T
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim Type As Type = f.GetType
        Do
            Dim p As Reflection.PropertyInfo = Type.GetProperty(Nom, Flags Or Reflection.BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return CType(p.GetValue(f), T)
            Dim c As Reflection.FieldInfo = Type.GetField(Nom, Flags Or Reflection.BindingFlags.DeclaredOnly)
            If c IsNot Nothing Then Return CType(c.GetValue(f), T)
            Type = Type.BaseType
        Loop
    End Function

    ''' <summary>Répond Oui aux questions (boîtes de message) et relève les autres boîtes, fermées.</summary>
    Friend Shared Function RepondreOui(ByVal Messages As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each b As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not b.Visible OrElse Not b.Modal Then Continue For
                                   Messages.Add(b.GetType.Name & ": " & String.Join(" ", Textes(b)))
                                   Dim Oui As Button = AllButtons(b).FirstOrDefault(Function(x) x.Text.Replace("&", "") = "Oui")
                                   If Oui IsNot Nothing Then Oui.PerformClick() Else b.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Friend Shared Function Textes(ByVal c As Control) As IEnumerable(Of String)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x.Text}.Concat(Textes(x)))
    End Function

    Friend Shared Function AllButtons(ByVal c As Control) As IEnumerable(Of Button)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) If(TypeOf x Is Button, {CType(x, Button)}.Concat(AllButtons(x)), AllButtons(x)))
    End Function

    Friend Shared Function Hote(ByVal Id As Integer, ByVal Nom As String) As String
        Return "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Division_Id, Regime_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Supprime, Hote_Cache, Hote_Fiche_Bloque) VALUES (" & Id & ", 1, 990501, 990501, 0, " & CInt(Mode.Argent) & ", '" & Nom & "', 'Bob', " & Id & ", false, false, false); " & _
               "INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id) VALUES (" & Id & ", " & Id & ")"
    End Function

    ''' <summary>La cellule en saisie de la grille est quittée, comme par un clic ailleurs.</summary>
    Friend Shared Sub QuitterCellule(ByVal grd As TS_Grid)
        Champ(Of DataGridView)(grd, "grd").EndEdit()
    End Sub

    ''' <summary>La personne coche la ligne de l'hôte dans une grille de sélection.</summary>
    Friend Shared Sub Cocher(ByVal grd As TS_SelectGrid, ByVal Hote_Id As Integer)
        QuitterCellule(grd)
        grd.Rows.Cast(Of UltraGridRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = Hote_Id).Cells("B_SELECT").Value = True
    End Sub

    Friend Shared Sub Clic(ByVal f As Object, ByVal Nom As String)
        CallByName(Champ(Of Object)(f, Nom), "PerformClick", CallType.Method)
        Application.DoEvents()
    End Sub

    ' Fichier > Élèves : la fiche s'ouvre ; Ajouter, nom, prénom, division, qualité, mode, Valider :
    ' l'élève est écrit (TSF_Hote, son profil), et la fiche rappelle de configurer ses repas ;
    ' Modifier sa division, Valider : la fiche change.
    <Fact>
    Public Sub FicheHoteCreeEtModifieUnEleve()
        Fixtures()
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmHote
        Try
            Using t As Timer = RepondreOui(Messages)
                f.Hote_EleCom = TypeHote.Eleve
                ModulesTests.Ouvrir(fMain, f)
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Clic(f, "cmdAjouterHote")
                Champ(Of UltraTextEditor)(f, "txtEleNom").Text = "ZZGLOBNOM"
                Champ(Of UltraTextEditor)(f, "txtElePre").Text = "Alice"
                Champ(Of TS_ComboEtab)(f, "cboEtab").Value = 1
                Champ(Of TS_ComboDivision)(f, "cboDivision").Value = 990501
                Champ(Of UltraCombo)(f, "cboRegime").Value = 990501
                Champ(Of UltraCombo)(f, "cboMode").Value = CInt(Mode.Argent)
                Application.DoEvents()
                Clic(f, "cmdValiderHote")
                Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote WHERE Hote_EleNom = 'ZZGLOBNOM' AND Hote_ElePre = 'Alice' AND Division_Id = 990501 AND Hote_EleCom = 0")))
                Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_HoteProfil INNER JOIN TSF_Hote USING (Hote_Id) WHERE Hote_EleNom = 'ZZGLOBNOM'")))
                Assert.Contains(Messages, Function(m) m.Contains("pensez à"))
                ' Onglet Identité, Modifier : la division change, Valider.
                Champ(Of UltraTabControl)(f, "tabHote").Tabs("Identite").Selected = True
                Application.DoEvents()
                Clic(f, "cmdModifierHote")
                Champ(Of TS_ComboDivision)(f, "cboDivision").Value = 990502
                Application.DoEvents()
                Clic(f, "cmdValiderHote")
            End Using
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote WHERE Hote_EleNom = 'ZZGLOBNOM' AND Division_Id = 990502")))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Fichier > Panier : les hôtes mis au panier sont listés ; Vider le panier le vide.
    <Fact>
    Public Sub PanierListeEtVide()
        Fixtures()
        ModulesTests.Executer(Hote(990515, "ZZGLOBPANIER"))
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmPanier
        Dim Ancien As Panier = Variables.Panier
        Try
            Variables.Panier = New Panier(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "VELRELIATSGlobalPanier.xml"))
            Variables.Panier.ViderPanier()
            Variables.Panier.AddToPanier("990515")
            Using t As Timer = RepondreOui(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Dim grd As TS_Grid = Champ(Of TS_Grid)(f, "grdPanier")
                Assert.Equal(1, grd.Rows.Count)
                Assert.Equal("ZZGLOBPANIER", CStr(grd.Rows(0).Cells("Hote_EleNom").Value))
                Clic(f, "cmdViderPanier")
            End Using
            Assert.Equal(0, Variables.Panier.GetTaillePanier())
        Finally
            Variables.Panier = Ancien
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Module > Photos, Trombinoscope : la division choisie montre une vignette par élève.
    <Fact>
    Public Sub TrombinoscopeDUneDivision()
        Fixtures()
        ModulesTests.Executer(Hote(990516, "ZZGLOBPHOTO"))
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmPhoto
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                f.AfficheTrombinoscope()
                Application.DoEvents()
                Champ(Of UltraCombo)(f, "cboDivision").Value = 990501
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Contains(Champ(Of Panel)(f, "pnlTrombinoscope").Controls.OfType(Of VELRELIA.ControlsLook.TS_PhotoHote), Function(v) v.Hote_Id = 990516)
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Onglet Photocopies de la fiche (TSPhotocop) : Modifier, admis aux photocopieurs, Valider :
    ' le profil est écrit ; admis sans tarif photocopie, un tarif est requis.
    <Fact>
    Public Sub OngletPhotocopiesAdmetLHote()
        Fixtures()
        ModulesTests.Executer(Hote(990517, "ZZGLOBCOPIE"))
        Dim Messages As New List(Of String)
        Dim fHote As New Form With {.Size = New Size(620, 600)}
        Dim Onglet As New VELRELIA.TSPhotocop.TS_HotePhotocop
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                fHote.Controls.Add(Onglet)
                fHote.Show()
                Onglet.Hote_Id = 990517
                Onglet.Etab_Id = 1
                Onglet.ChargePhotocopie()
                Assert.False(Onglet.IsTarifRequis(990517))
                Dim Boutons As TS_BoutonsEditDetail = Champ(Of TS_BoutonsEditDetail)(Onglet, "BoutonsPhotocop")
                Boutons.PerformModifierClick()
                Champ(Of CheckBox)(Onglet, "chkPhotocop").Checked = True
                Champ(Of NumericUpDown)(Onglet, "numMntNegatif").Value = 2.5D
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(1, CInt(ModulesTests.Valeur("SELECT HoteProfil_Photocopie FROM TSF_HoteProfil WHERE Hote_Id = 990517")))
            Assert.Equal(250, CInt(ModulesTests.Valeur("SELECT HoteProfil_Photocopie_MntNegatif FROM TSF_HoteProfil WHERE Hote_Id = 990517")))
            Assert.True(Onglet.IsTarifRequis(990517))
        Finally
            Onglet.Dispose()
            fHote.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Fiche de l'hôte, Organiser > Cacher la fiche (Oui) : la fiche est cachée, et la liste des
    ' fiches cachées (frmHoteListeCache, Visualiser) la montre.
    <Fact>
    Public Sub FicheCacheeListeeParmiLesCachees()
        Fixtures()
        ModulesTests.Executer(Hote(990511, "ZZGLOBCACHE"))
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmHote
        Dim l As New frmHoteListeCache
        Try
            Using t As Timer = RepondreOui(Messages)
                f.Hote_EleCom = TypeHote.Eleve
                ModulesTests.Ouvrir(fMain, f)
                f.ChargeHote(1, 990511)
                Application.DoEvents()
                Assert.Equal(990511, f.Hote_Id)
                Champ(Of UltraTabControl)(f, "tabGeneral").Tabs("InfosFiche").Selected = True
                Application.DoEvents()
                Clic(f, "cmdInfoFicheCacher")
                Assert.True(CBool(ModulesTests.Valeur("SELECT Hote_Cache FROM TSF_Hote WHERE Hote_Id = 990511")), String.Join(" | ", Messages))

                ModulesTests.Ouvrir(fMain, l)
                ' La personne affiche la liste (Visualiser).
                Clic(l, "cmdVisualiser")
                Dim grd As TS_SelectGrid = Champ(Of TS_SelectGrid)(l, "grdHote")
                Assert.Contains(grd.Rows.Cast(Of UltraGridRow), Function(r) CInt(r.Cells("Hote_Id").Value) = 990511)
            End Using
        Finally
            l.Dispose()
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Fiche de l'hôte, Supprimer (Oui) : un hôte sans mouvement est effacé.
    <Fact>
    Public Sub FicheSupprimee()
        Fixtures()
        ModulesTests.Executer(Hote(990512, "ZZGLOBSUPPR"))
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmHote
        Try
            Using t As Timer = RepondreOui(Messages)
                f.Hote_EleCom = TypeHote.Eleve
                ModulesTests.Ouvrir(fMain, f)
                f.ChargeHote(1, 990512)
                Application.DoEvents()
                Assert.Equal(990512, f.Hote_Id)
                Champ(Of UltraTabControl)(f, "tabHote").Tabs("Identite").Selected = True
                Champ(Of Button)(f, "cmdSupprimerHote").PerformClick()
            End Using
            Assert.Equal(0L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote WHERE Hote_Id = 990512 AND NOT Hote_Supprime")))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Fichier > Divisions : Ajouter une ligne (code, libellé), Valider : la division est écrite.
    <Fact>
    Public Sub DivisionAjoutee()
        Fixtures()
        ModulesTests.Executer("DELETE FROM TSF_Division WHERE Division_Divcod = 'ZZ5C'")
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmDivision
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Dim Boutons As TS_BoutonsEditDetail = Champ(Of TS_BoutonsEditDetail)(f, "BoutonsDivision")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Dim grd As TS_Grid = Champ(Of TS_Grid)(f, "grdDivision")
                QuitterCellule(grd)
                Dim Ligne As UltraGridRow = grd.Rows(grd.Rows.Count - 1)
                Ligne.Cells("Division_Divcod").Value = "ZZ5C"
                Ligne.Cells("Division_Lib").Value = "Cinquième C"
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Division WHERE Division_Divcod = 'ZZ5C' AND Etab_Id = 1")))
            Assert.Contains("InitDivision", fMain.Appels)
        Finally
            f.Dispose()
            fMain.Dispose()
            ModulesTests.Executer("DELETE FROM TSF_Division WHERE Division_Divcod = 'ZZ5C'")
            Nettoyer()
        End Try
    End Sub

    ' Fichier > Statistiques, Bilan des fiches : une ligne par type d'hôte, les élèves comptés.
    <Fact>
    Public Sub StatistiquesBilanDesFiches()
        Fixtures()
        ModulesTests.Executer(Hote(990514, "ZZGLOBSTAT"))
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmStat
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Champ(Of Infragistics.Win.UltraWinEditors.UltraOptionSet)(f, "optBilan").Value = "Hote"
                Champ(Of TS_BoutonAppliquer)(f, "cmdAppliquerBilan").PerformClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Dim grd As TS_Grid = Champ(Of TS_Grid)(f, "grdBilan")
            Assert.True(CLng(grd.Rows(0).Cells("NbFiche").Value) >= 1)
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Fichier > Groupes : Ajouter une ligne (libellé), Valider : le groupe est écrit.
    <Fact>
    Public Sub GroupeAjoute()
        Fixtures()
        ModulesTests.Executer("DELETE FROM TSF_Groupe WHERE Groupe_Lib = 'ZZGLOB groupe'")
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmGroupe
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Dim Boutons As TS_BoutonsEditDetail = Champ(Of TS_BoutonsEditDetail)(f, "BoutonsGroupe")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Dim grd As TS_Grid = Champ(Of TS_Grid)(f, "grdGroupe")
                QuitterCellule(grd)
                grd.Rows(grd.Rows.Count - 1).Cells("Groupe_Lib").Value = "ZZGLOB groupe"
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Groupe WHERE Groupe_Lib = 'ZZGLOB groupe'")))
        Finally
            f.Dispose()
            fMain.Dispose()
            ModulesTests.Executer("DELETE FROM TSF_Groupe WHERE Groupe_Lib = 'ZZGLOB groupe'")
            Nettoyer()
        End Try
    End Sub

    ' Spécial > Transfert de division : l'hôte coché, la division choisie, Appliquer : l'hôte
    ' change de division.
    <Fact>
    Public Sub TransfertDeDivision()
        Fixtures()
        ModulesTests.Executer(Hote(990513, "ZZGLOBTRANS"))
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmTransfertDivision
        Try
            Using t As Timer = RepondreOui(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Champ(Of TS_ComboEtab)(f, "cboEtabSource").Value = 1
                Champ(Of TS_ComboEtab)(f, "cboEtabDestination").Value = 1
                Application.DoEvents()
                Cocher(Champ(Of TS_SelectGrid)(f, "grdHote"), 990513)
                Dim grdDivision As TS_Grid = Champ(Of TS_Grid)(f, "grdDivision")
                ' La personne clique sur la division de destination : elle seule est choisie.
                grdDivision.Selected.Rows.Clear()
                grdDivision.Rows.Cast(Of UltraGridRow).First(Function(r) CInt(r.Cells("Division_Id").Value) = 990502).Selected = True
                Clic(f, "cmdAppliquer")
            End Using
            Assert.True(990502 = CInt(ModulesTests.Valeur("SELECT Division_Id FROM TSF_Hote WHERE Hote_Id = 990513")), String.Join(" | ", Messages))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Édition > Hôtes : la liste simple, Imprimer ; l'aperçu (frmCrystal) s'ouvre sur EditionDir\5001.xml,
    ' qui tient l'élève. L'option liste à codes-barres suit l'application Code barre (TSF_Appli 21).
    <Fact>
    Public Sub EditionSimpleDesHotes()
        Fixtures()
        ModulesTests.Executer(Hote(990518, "ZZGLOBEDIT"), "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id = 990518", _
                              "INSERT INTO TSF_HoteInfos (HoteInfos_Id) VALUES (990518)", "UPDATE TSF_Hote SET HoteInfos_Id = 990518 WHERE Hote_Id = 990518")
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmHoteEdit
        Dim Apercu As String = ""
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                                      If TypeOf dlg Is VELRELIA.Crystal.frmCrystal Then Apercu = System.IO.File.ReadAllText(Variables.EditionDir & "\5001.xml")
                                                                      Messages.Add(dlg.GetType.Name)
                                                                      dlg.Close()
                                                                  End Sub)
                ModulesTests.Ouvrir(fMain, f)
                Assert.Equal(Variables.ListAppli(21).IsActivate(), Champ(Of Panel)(f, "pnlSimpleCodeBarre").Visible)
                Champ(Of UltraOptionSet)(f, "optEdition").Value = "Simple"
                Application.DoEvents()
                Clic(f, "cmdImprimer")
                Dim Fin As Date = Now.AddSeconds(10)
                While Not Messages.Contains("frmCrystal") AndAlso Now < Fin
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                End While
            End Using
            Assert.True(Messages.Where(Function(m) m <> "frmStopTraitement").SequenceEqual({"frmCrystal"}), String.Join(" | ", Messages))
            Assert.Contains("ZZGLOBEDIT", Apercu)
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
            ModulesTests.Executer("DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id = 990518")
        End Try
    End Sub

    ' Fichier > Établissements, onglet RIB d'un établissement sans teneur de compte : la fiche se
    ' charge (champs du teneur vides) ; Modifier, RIB saisi, bouton du RIB : l'IBAN est calculé ;
    ' Valider : le RIB et l'IBAN sont écrits.
    <Fact>
    Public Sub EtablissementIbanDepuisLeRib()
        Fixtures()
        ModulesTests.Executer("DELETE FROM TSC_EtabRib WHERE EtabRib_Id = 990601", "DELETE FROM TSC_EtabCompta WHERE EtabCompta_Id = 990601", _
                              "INSERT INTO TSC_EtabRib (EtabRib_Id, Etab_Id) SELECT 990601, 1 WHERE NOT EXISTS (SELECT 1 FROM TSC_EtabRib WHERE Etab_Id = 1)", _
                              "INSERT INTO TSC_EtabCompta (EtabCompta_Id, Etab_Id) SELECT 990601, 1 WHERE NOT EXISTS (SELECT 1 FROM TSC_EtabCompta WHERE Etab_Id = 1)", _
                              "UPDATE TSC_EtabRib SET EtabTeneurCompte_Id = NULL WHERE Etab_Id = 1")
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmEtab
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Champ(Of TS_ComboEtab)(f, "cboEtab").Value = 1
                Application.DoEvents()
                Champ(Of UltraTabControl)(f, "tabEtab").Tabs(2).Selected = True
                Application.DoEvents()
                Assert.Equal("", Champ(Of Control)(f, "txtEtabTeneurCompteIban").Text.Trim)
                Dim Boutons As TS_BoutonsEditDetail = Champ(Of TS_BoutonsEditDetail)(f, "BoutonsEtab")
                Boutons.PerformModifierClick()
                Dim Rib As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit = Champ(Of Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit)(f, "txtNumTresor")
                Rib.Text = "30002 00550 0000157845Z 02"
                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Rib, {EventArgs.Empty})
                Application.DoEvents()
                Assert.Equal("FR7030002005500000157845Z02", Champ(Of Control)(f, "txtIban").Text.Replace(" ", ""))
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal("FR7030002005500000157845Z02", CStr(ModulesTests.Valeur("SELECT EtabRib_Iban FROM TSC_EtabRib WHERE Etab_Id = 1")))
        Finally
            f.Dispose()
            fMain.Dispose()
            ModulesTests.Executer("DELETE FROM TSC_EtabRib WHERE EtabRib_Id = 990601", "DELETE FROM TSC_EtabCompta WHERE EtabCompta_Id = 990601")
            Nettoyer()
        End Try
    End Sub

    ' Listes > Fiches cachées : la personne coche la fiche (clic dans la case), Restaurer (Oui) :
    ' la fiche n'est plus cachée.
    <Fact>
    Public Sub FicheCacheeRestauree()
        Fixtures()
        ModulesTests.Executer(Hote(990519, "ZZGLOBRESTAURE"), "UPDATE TSF_Hote SET Hote_Cache = true WHERE Hote_Id = 990519")
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim l As New frmHoteListeCache
        Try
            Using t As Timer = RepondreOui(Messages)
                ModulesTests.Ouvrir(fMain, l)
                Dim grd As DataGridView = Champ(Of DataGridView)(Champ(Of TS_SelectGrid)(l, "grdHote"), "grd")
                Dim Ligne As DataGridViewRow = grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = 990519)
                ' Le clic dans la case à cocher de la ligne.
                Dim Case_ As Rectangle = grd.GetCellDisplayRectangle(Ligne.Cells("B_SELECT").ColumnIndex, Ligne.Index, False)
                Dim Souris As New MouseEventArgs(MouseButtons.Left, 1, Case_.X + Case_.Width \ 2, Case_.Y + Case_.Height \ 2, 0)
                For Each Evenement As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                    GetType(DataGridView).GetMethod(Evenement, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grd, {Souris})
                Next
                Application.DoEvents()
                Assert.True(Champ(Of TS_Bouton)(l, "cmdRestaurer").Enabled)
                Clic(l, "cmdRestaurer")
            End Using
            Assert.False(CBool(ModulesTests.Valeur("SELECT Hote_Cache FROM TSF_Hote WHERE Hote_Id = 990519")), String.Join(" | ", Messages))
        Finally
            l.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Configuration > Raisons d'opposition : Ajouter une ligne (libellé), Valider : la raison est écrite.
    <Fact>
    Public Sub RaisonDOppositionAjoutee()
        Fixtures()
        ModulesTests.Executer("DELETE FROM TSF_OppositionRaison WHERE OppositionRaison_Libelle = 'ZZGLOB raison'")
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmOppositionRaison
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Dim Boutons As TS_BoutonsEditDetail = Champ(Of TS_BoutonsEditDetail)(f, "BoutonsOppositionRaison")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Dim grd As TS_Grid = Champ(Of TS_Grid)(f, "grdOppositionRaison")
                QuitterCellule(grd)
                grd.Rows(grd.Rows.Count - 1).Cells("OppositionRaison_Libelle").Value = "ZZGLOB raison"
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_OppositionRaison WHERE OppositionRaison_Libelle = 'ZZGLOB raison'")))
        Finally
            f.Dispose()
            fMain.Dispose()
            ModulesTests.Executer("DELETE FROM TSF_OppositionRaison WHERE OppositionRaison_Libelle = 'ZZGLOB raison'")
            Nettoyer()
        End Try
    End Sub

    ' Listes > Doublons : deux fiches du même nom et prénom sont listées ensemble.
    <Fact>
    Public Sub DoublonsListes()
        Fixtures()
        ModulesTests.Executer(Hote(990520, "ZZGLOBDOUBLE"), Hote(990521, "ZZGLOBDOUBLE"), "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (990520, 990521)", _
                              "INSERT INTO TSF_HoteInfos (HoteInfos_Id) VALUES (990520), (990521)", "UPDATE TSF_Hote SET HoteInfos_Id = Hote_Id WHERE Hote_Id IN (990520, 990521)")
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmListeDoublon
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Dim grd As TS_Grid = Champ(Of TS_Grid)(f, "grdHote")
            Assert.Equal(2, grd.Rows.Cast(Of UltraGridRow).Count(Function(r) CStr(r.Cells("Hote_EleNom").Value) = "ZZGLOBDOUBLE"))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
            ModulesTests.Executer("DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (990520, 990521)")
        End Try
    End Sub

    ' Spécial > Suppression des hôtes : l'établissement, Appliquer : les hôtes sans mouvement sont
    ' listés ; l'hôte coché, Supprimer (Oui) : il est effacé, les autres restent.
    <Fact>
    Public Sub SuppressionDesHotesSansMouvement()
        Fixtures()
        ModulesTests.Executer(Hote(990522, "ZZGLOBSANSSOLDE"), Hote(990523, "ZZGLOBGARDE"), "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (990522, 990523)", _
                              "INSERT INTO TSF_HoteInfos (HoteInfos_Id) VALUES (990522), (990523)", "UPDATE TSF_Hote SET HoteInfos_Id = Hote_Id WHERE Hote_Id IN (990522, 990523)")
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmHoteSuppression
        Try
            Using t As Timer = RepondreOui(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Champ(Of TS_ComboEtab)(f, "cboEtab").Value = 1
                Application.DoEvents()
                Clic(f, "cmdAppliquer")
                Dim grd As TS_Grid = Champ(Of TS_Grid)(f, "grdHote")
                Dim Ligne As UltraGridRow = Nothing
                Dim Fin As Date = Now.AddSeconds(30)
                While Ligne Is Nothing AndAlso Now < Fin
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                    If grd.Bands.Count > 0 AndAlso grd.Bands(0).Columns.Exists("Select") Then Ligne = grd.Rows.Cast(Of UltraGridRow).FirstOrDefault(Function(r) CStr(r.Cells("Hote_Id").Value) = "990522")
                End While
                Assert.True(Ligne IsNot Nothing, String.Join(" | ", Messages))
                Ligne.Cells("Select").Value = True
                grd.UpdateData()
                Champ(Of TS_BoutonsEditDetail)(f, "BoutonsSuppression").PerformSupprimerClick()
                Application.DoEvents()
            End Using
            Assert.True(0L = CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote WHERE Hote_Id = 990522 AND NOT Hote_Supprime")), String.Join(" | ", Messages))
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Hote WHERE Hote_Id = 990523 AND NOT Hote_Supprime")))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
            ModulesTests.Executer("DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id IN (990522, 990523)")
        End Try
    End Sub

    ' Listes > Modifications des fiches : Appliquer : l'événement du jour d'une fiche (cachée) est listé.
    <Fact>
    Public Sub ModificationsDesFichesListees()
        Fixtures()
        ModulesTests.Executer(Hote(990524, "ZZGLOBMODIF"), "DELETE FROM TSF_EventFiche WHERE Hote_Id = 990524")
        Assert.True(Evenement.SetEvenFiche(990524, Acte.Cache_Fiche, "ZZGLOB changement"))
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTS
        Variables.fMain = fMain
        Dim f As New frmListeModif
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                ModulesTests.Ouvrir(fMain, f)
                Clic(f, "cmdAppliquer")
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Dim grd As TS_Grid = Champ(Of TS_Grid)(f, "grdModifFiche")
            Assert.Contains(grd.Rows.Cast(Of UltraGridRow), Function(r) CStr(r.Cells("EventFiche_Detail").Value) = "ZZGLOB changement")
        Finally
            f.Dispose()
            fMain.Dispose()
            ModulesTests.Executer("DELETE FROM TSF_EventFiche WHERE Hote_Id = 990524")
            Nettoyer()
        End Try
    End Sub

End Class
