Imports System.IO
Imports System.Reflection
Imports Xunit
Imports VELRELIA.Global
Imports Infragistics.Win.UltraWinToolbars

' 005 ELRETRA, les Droits Constatés : le démarrage de ELRETRA.exe (modMain.Demarrage) sur la base
' locale et les fenêtres que son menu ouvre, comme AfficherForm les ouvre.
Public Class ElretraTests

    ''' <summary>La configuration, la connexion, l'utilisateur et la config du module, comme Demarrage les charge.</summary>
    Private Shared Function Demarrer() As VELRELIA.ELRETRA.frmMain
        ModulesTests.Demarrer()
        VELRELIA.Global.ELRETRA.ChargerConfigGlobale()
        Dim f As New VELRELIA.ELRETRA.frmMain
        Variables.fMain = f
        Return f
    End Function

    ''' <summary>Un clic sur l'entrée du menu (MenuELRETRA.ToolClick).</summary>
    Private Shared Sub Cliquer(ByVal f As VELRELIA.ELRETRA.frmMain, ByVal Cle As String)
        GetType(VELRELIA.ELRETRA.frmMain).GetMethod("MenuELRETRA_ToolClick", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(f, {f.MenuELRETRA, New ToolClickEventArgs(f.MenuELRETRA.Tools(Cle), Nothing)})
        Application.DoEvents()
    End Sub

    ' ELRETRA.exe 1 admin : la configuration, la base et l'utilisateur passent ; la base livrée n'a pas
    ' le module Droits Constatés (TSF_Appli 11 sans clé) : le démarrage le dit et s'arrête.
    <Fact>
    Public Sub DemarrageRefuseSansLeModule()
        ModulesTests.Demarrer()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIAElretraTests")
        Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Dim ConfigDir As String = Variables._ConfigDir
        Variables._ConfigDir = Dossier
        VELRELIA.ELRETRA.My.MyProject.Application.SplashScreen = New VELRELIA.ELRETRA.frmSplashELRETRA
        Dim Messages As New List(Of String)
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                Assert.False(VELRELIA.ELRETRA.modMain.Demarrage())
            End Using
            Assert.Contains(Messages, Function(m) m.Contains("Le module Droits Constatés n'est pas activé"))
        Finally
            Variables._ConfigDir = ConfigDir
            VELRELIA.ELRETRA.My.MyProject.Application.SplashScreen.Dispose()
            ModulesTests.Demarrer()
        End Try
    End Sub

    ' Le menu ouvre ses fenêtres sur la base locale : la fiche des élèves (celle de 074), l'état des
    ' créances, la saisie multiple et les fenêtres de paramétrage.
    <Fact>
    Public Sub MenuOuvreSesFenetres()
        Dim f As VELRELIA.ELRETRA.frmMain = Demarrer()
        Dim Messages As New List(Of String)
        Dim Erreurs As New List(Of String)
        Dim h As Threading.ThreadExceptionEventHandler = Sub(s, ev) Erreurs.Add(ev.Exception.ToString)
        AddHandler Application.ThreadException, h
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                f.InitMenu()
                For Each Cle As String In {"mnuFichierEleves", "mnuElretraConstat", "mnuElretraRMO", "mnuConfigPeriodes", "mnuConfigMotifRO", "mnuConfigEditionPerso", "mnuConfigStatELRETRA", "mnuConfigSubventions"}
                    Cliquer(f, Cle)
                Next
            End Using
            Assert.Equal(New String() {}, Messages.Concat(Erreurs).ToArray)
            Assert.Equal({"frmELRETRA", "frmEdition", "frmHote", "frmMotifRO", "frmPeriode", "frmSaisieMultiple", "frmStatELRETRA", "frmSubvention"}, _
                         f.MdiChildren.Select(Function(c) c.GetType.Name).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray)
        Finally
            RemoveHandler Application.ThreadException, h
            Variables.fMain = Nothing
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Ouvre la fenêtre par son entrée du menu et la rend (fille MDI de frmMain).</summary>
    Private Shared Function Ouvrir(Of T As Form)(ByVal f As VELRELIA.ELRETRA.frmMain, ByVal Cle As String) As T
        Cliquer(f, Cle)
        Return f.MdiChildren.OfType(Of T).Single()
    End Function

    ' Configuration > Périodes : sur l'année scolaire choisie, Ajouter, la personne donne le libellé,
    ' les jours et les dates, Valider ; la période des Droits Constatés est enregistrée (TSC_Periode,
    ' Appli_Id 11) et la liste la montre.
    <Fact>
    Public Sub PeriodeAjoutee()
        Dim f As VELRELIA.ELRETRA.frmMain = Demarrer()
        ' Les années que le démarrage ajoute sont ôtées après le test (d'autres tests posent les leurs).
        Dim AnneeSco As Object = ModulesTests.Valeur("SELECT COALESCE(MAX(AnneeSco_Id), 0) FROM TSC_AnneeSco")
        Dim AnneeCivile As Object = ModulesTests.Valeur("SELECT COALESCE(MAX(AnneeCivile_Id), 0) FROM TSC_AnneeCivile")
        VELRELIA.ELRETRA.modMain.VerifierAnneeScolaire()
        VELRELIA.ELRETRA.modMain.VerifierAnneeCivile()
        Dim Messages As New List(Of String)
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                Dim fp As VELRELIA.ELRETRA.frmPeriode = Ouvrir(Of VELRELIA.ELRETRA.frmPeriode)(f, "mnuConfigPeriodes")
                Dim Annee As Integer = CInt(fp.cboAnneeScolaire.Text.Split("/"c)(0))
                ModulesTests.Executer("DELETE FROM TSC_Periode WHERE Periode_Lib = 'ZZ900501'")
                fp.BoutonsPeriode.PerformAjouterClick()
                Dim r = fp.grdPeriode.Rows(fp.grdPeriode.Rows.Count - 1)
                r.Cells("Periode_Lib").Value = "ZZ900501"
                r.Cells("Periode_Nbr_Jours").Value = 20
                r.Cells("Periode_Debut").Value = New Date(Annee, 11, 1)
                r.Cells("Periode_Fin").Value = New Date(Annee, 11, 30)
                fp.BoutonsPeriode.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSC_Periode WHERE Periode_Lib = 'ZZ900501' AND Appli_Id = 11 AND Periode_Nbr_Jours = 20")))
                Assert.Contains(fp.grdPeriode.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow), Function(l) CStr(l.Cells("Periode_Lib").Value) = "ZZ900501")
            End Using
        Finally
            ModulesTests.Executer("DELETE FROM TSC_Periode WHERE Periode_Lib = 'ZZ900501'", _
                                  "DELETE FROM TSC_AnneeSco WHERE AnneeSco_Id > " & AnneeSco.ToString, "DELETE FROM TSC_AnneeCivile WHERE AnneeCivile_Id > " & AnneeCivile.ToString)
            Variables.fMain = Nothing
            f.Dispose()
        End Try
    End Sub

    ' Configuration > Motifs de remise d'ordre : Ajouter, le libellé, Valider ; le motif est
    ' enregistré actif (ELRETRA_ROMotif).
    <Fact>
    Public Sub MotifDeRemiseDOrdreAjoute()
        Dim f As VELRELIA.ELRETRA.frmMain = Demarrer()
        Dim Messages As New List(Of String)
        Try
            ModulesTests.Executer("DELETE FROM ELRETRA_ROMotif WHERE ROMotif_Lib = 'ZZ900502'")
            Using t As Timer = ModulesTests.FermerBoites(Messages)
                Dim fm As VELRELIA.ELRETRA.frmMotifRO = Ouvrir(Of VELRELIA.ELRETRA.frmMotifRO)(f, "mnuConfigMotifRO")
                fm.BoutonsMotifs.PerformAjouterClick()
                fm.grdMotifs.Rows(fm.grdMotifs.Rows.Count - 1).Cells("ROMotif_Lib").Value = "ZZ900502"
                fm.BoutonsMotifs.PerformValiderClick()
                Application.DoEvents()
            End Using
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal(True, ModulesTests.Valeur("SELECT ROMotif_Actif FROM ELRETRA_ROMotif WHERE ROMotif_Lib = 'ZZ900502'"))
        Finally
            ModulesTests.Executer("DELETE FROM ELRETRA_ROMotif WHERE ROMotif_Lib = 'ZZ900502'")
            Variables.fMain = Nothing
            f.Dispose()
        End Try
    End Sub

End Class
