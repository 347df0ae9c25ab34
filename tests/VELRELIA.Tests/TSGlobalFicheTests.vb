Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSGlobal
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

' 074 frmHote (Fichier > Élèves de 072) : bloquer la fiche, la retrouver parmi les fiches bloquées
' et la débloquer ; imprimer la fiche par un bouton de raccourci de la fiche, comme 072 l'imprime.
Public Class TSGlobalFicheTests

    ''' <summary>La fenêtre principale de 072, son démarrage (Load : connexion, utilisateur) déjà fait.</summary>
    Private Class FenetreTSDemarree
        Inherits TS.frmMain
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        End Sub
    End Class

    Private Shared Sub Effacer()
        ModulesTests.Executer("DELETE FROM TSF_EventFiche WHERE Hote_Id BETWEEN 991000 AND 991099", "DELETE FROM TSF_HoteMemo WHERE Hote_Id BETWEEN 991000 AND 991099", _
                              "DELETE FROM TSF_HoteInfos WHERE HoteInfos_Id BETWEEN 991000 AND 991099", _
                              "DELETE FROM TSF_HoteProfil WHERE Hote_Id BETWEEN 991000 AND 991099", "DELETE FROM TSF_Hote WHERE Hote_Id BETWEEN 991000 AND 991099")
    End Sub

    ''' <summary>Un élève comme la fiche l'écrit : ses infos et son mémo, que la fiche lit avec lui.</summary>
    Private Shared Sub Eleve(ByVal Id As Integer, ByVal Nom As String)
        ModulesTests.Executer(TSGlobalTests.Hote(Id, Nom), "INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Creation, HoteInfos_LastModif) VALUES (" & Id & ", now(), now())", _
                              "UPDATE TSF_Hote SET HoteInfos_Id = " & Id & " WHERE Hote_Id = " & Id, "INSERT INTO TSF_HoteMemo (HoteMemo_Id, Hote_Id) VALUES (" & Id & ", " & Id & ")")
    End Sub

    ' Fiche de l'hôte, onglet Infos de la fiche, la case Fiche bloquée cochée : la fiche est bloquée
    ' (l'évènement écrit, l'alerte montrée, Modifier éteint) ; Fichier > Fiches bloquées la liste ; la
    ' personne la coche, Débloquer (Oui) : la fiche ne l'est plus.
    <Fact>
    Public Sub FicheBloqueeListeeEtDebloquee()
        TSGlobalTests.Fixtures()
        Effacer()
        Eleve(991001, "ZZFICBLOQUE")
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As New frmHote
        Dim l As New frmHoteListeBloque
        Try
            Using t As Timer = TSGlobalTests.RepondreOui(Messages)
                f.Hote_EleCom = TypeHote.Eleve
                ModulesTests.Ouvrir(fMain, f)
                f.ChargeHote(1, 991001)
                Application.DoEvents()
                TSGlobalTests.Champ(Of UltraTabControl)(f, "tabHote").Tabs("Identite").Selected = True
                TSGlobalTests.Champ(Of UltraTabControl)(f, "tabGeneral").Tabs("InfosFiche").Selected = True
                Application.DoEvents()
                Assert.Equal(991001, f.Hote_Id)
                Dim chk As CheckBox = TSGlobalTests.Champ(Of CheckBox)(f, "chkFicheBloque")
                Assert.True(chk.Enabled AndAlso Not chk.Checked)
                chk.Checked = True
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.True(CBool(ModulesTests.Valeur("SELECT Hote_Fiche_Bloque FROM TSF_Hote WHERE Hote_Id = 991001")))
                Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_EventFiche WHERE Hote_Id = 991001 AND EventFiche_Acte = " & CInt(Acte.Verrou))))
                Assert.True(TSGlobalTests.Champ(Of Control)(f, "lblAlertBloque").Visible)
                Assert.False(TSGlobalTests.Champ(Of Control)(f, "cmdModifierHote").Enabled)

                ModulesTests.Ouvrir(fMain, l)
                Dim grd As DataGridView = TSGlobalTests.Champ(Of DataGridView)(TSGlobalTests.Champ(Of TS_SelectGrid)(l, "grdHote"), "grd")
                Dim Ligne As DataGridViewRow = grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = 991001)
                ' Le clic dans la case à cocher de la ligne.
                Dim Case_ As Rectangle = grd.GetCellDisplayRectangle(Ligne.Cells("B_SELECT").ColumnIndex, Ligne.Index, False)
                Dim Souris As New MouseEventArgs(MouseButtons.Left, 1, Case_.X + Case_.Width \ 2, Case_.Y + Case_.Height \ 2, 0)
                For Each Evenement As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                    GetType(DataGridView).GetMethod(Evenement, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grd, {Souris})
                Next
                Application.DoEvents()
                TSGlobalTests.Clic(l, "cmdRestaurer")
            End Using
            Assert.False(CBool(ModulesTests.Valeur("SELECT Hote_Fiche_Bloque FROM TSF_Hote WHERE Hote_Id = 991001")), String.Join(" | ", Messages))
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_EventFiche WHERE Hote_Id = 991001 AND EventFiche_Acte = " & CInt(Acte.FicheDebloquee))))
        Finally
            l.Dispose()
            f.Dispose()
            fMain.Dispose()
            Effacer()
            TSGlobalTests.Nettoyer()
        End Try
    End Sub

    ' Fiche de l'hôte ouverte par 072, son bouton de raccourci Modif. Tarif pris sur Éditions > Fiche
    ' individuelle (le choix gardé, que la fiche rejoue à l'ouverture), cliqué : 072 imprime la fiche
    ' active, l'aperçu (frmCrystal) montre l'hôte.
    <Fact>
    Public Sub FicheImprimeeParSonRaccourci()
        TSGlobalTests.Fixtures()
        Effacer()
        Eleve(991002, "ZZFICIMPRIME")
        Dim Messages As New List(Of String)
        Dim fMain As New FenetreTSDemarree
        Variables.fMain = fMain
        Dim Apercu As String = ""
        Try
            Variables.ConfigTS.SetValue("cmdImprimerHote", "mnuEditIndividuel")
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(dlg)
                                                                      If TypeOf dlg Is VELRELIA.Crystal.frmCrystal Then Apercu = System.IO.File.ReadAllText(Variables.EditionDir & "\5000.xml")
                                                                      Messages.Add(dlg.GetType.Name)
                                                                      dlg.Close()
                                                                  End Sub)
                fMain.InitMenu()
                fMain.Show()
                fMain.ChargeHote(TypeHote.Eleve, 1, 991002)
                Application.DoEvents()
                Dim f As frmHote = fMain.MdiChildren.OfType(Of frmHote).Single()
                Assert.Equal(991002, f.Hote_Id)
                Dim Bouton As Button = TSGlobalTests.Champ(Of Button)(f, "cmdImprimerHote")
                Assert.Equal(fMain.MenuTS.Tools("mnuEditIndividuel").CaptionResolved, Bouton.Text)
                Bouton.PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(Messages.SequenceEqual({"frmCrystal"}), String.Join(" | ", Messages))
            Assert.Contains("ZZFICIMPRIME", Apercu)
        Finally
            Variables.ConfigTS.SetValue("cmdImprimerHote", "")
            fMain.Dispose()
            Effacer()
            TSGlobalTests.Nettoyer()
        End Try
    End Sub

End Class
