Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSGlobal
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

' 074 : messages, tickets de remplacement et majorations, menés comme une personne le ferait sur
' la base locale, les fenêtres ouvertes comme 072 les ouvre (Fichier > Message, Carte de
' remplacement, Majoration).
Public Class TSGlobalMessageTests

    Private Shared Sub Fixtures(ByVal ParamArray Hotes() As Integer)
        ModulesTests.Demarrer()
        Variables.fMain = Nothing
        Nettoyer()
        For Each Id As Integer In Hotes
            ModulesTests.Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Supprime, Hote_Cache, Hote_Fiche_Bloque) VALUES (" & Id & ", 1, 0, 0, 'ZZMSG" & Id & "', 'Bob', " & Id & ", false, false, false)", _
                                  "INSERT INTO TSF_HoteProfil (HoteProfil_Id, Hote_Id) VALUES (" & Id & ", " & Id & ")")
        Next
    End Sub

    Private Shared Sub Nettoyer()
        Const Hotes As String = "(SELECT Hote_Id FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZMSG%')"
        ModulesTests.Executer("DELETE FROM TSF_Message WHERE Hote_Id IN " & Hotes, "DELETE FROM TSF_CarteRemplace WHERE Hote_Id IN " & Hotes, _
                              "DELETE FROM TSC_Journal WHERE Hote_Id IN " & Hotes, "DELETE FROM TSC_HoteMajoration WHERE Hote_Id IN " & Hotes, _
                              "DELETE FROM TSF_EventFiche WHERE Hote_Id IN " & Hotes, "DELETE FROM TSC_Majoration WHERE Majoration_Id = 990790", _
                              "DELETE FROM TSF_HoteProfil WHERE Hote_Id IN " & Hotes, "DELETE FROM TSF_Hote WHERE Hote_EleNom LIKE 'ZZMSG%'")
    End Sub

    ''' <summary>Le clic de la personne dans la case à cocher d'une ligne de la grille.</summary>
    Private Shared Sub CliquerCase(ByVal g As DataGridView, ByVal Ligne As Integer, ByVal Colonne As String)
        Dim Case_ As Rectangle = g.GetCellDisplayRectangle(g.Columns(Colonne).Index, Ligne, False)
        Dim Souris As New MouseEventArgs(MouseButtons.Left, 1, Case_.X + Case_.Width \ 2, Case_.Y + Case_.Height \ 2, 0)
        For Each Evenement As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(Evenement, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g, {Souris})
        Next
        Application.DoEvents()
    End Sub

    ' Fiche de l'élève, Configuration > Messages : Ajouter, libellé, Valider : le message est écrit
    ' (TSF_Message). Fichier > Message, Visualiser : il est listé ; coché, Supprimer (Oui) : effacé.
    <Fact>
    Public Sub MessageEcritSurLaFicheListeEtSupprime()
        Fixtures(990701)
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As New frmHote
        Dim l As New frmMessage
        Try
            Using t As Timer = TSGlobalTests.RepondreOui(Messages)
                f.Hote_EleCom = TypeHote.Eleve
                ModulesTests.Ouvrir(fMain, f)
                f.ChargeHote(1, 990701)
                Application.DoEvents()
                TSGlobalTests.Champ(Of UltraTabControl)(f, "tabHote").Tabs("Configuration").Selected = True
                Application.DoEvents()
                TSGlobalTests.Champ(Of UltraTabControl)(f, "tabConfiguration").Tabs("Message").Selected = True
                Application.DoEvents()
                Dim Boutons As TS_BoutonsEditDetail = TSGlobalTests.Champ(Of TS_BoutonsEditDetail)(f, "BoutonsMessage")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Dim grd As TS_Grid = TSGlobalTests.Champ(Of TS_Grid)(f, "grdMessage")
                TSGlobalTests.QuitterCellule(grd)
                grd.Rows(grd.Rows.Count - 1).Cells("Message_Lib").Value = "ZZMSG rendez-vous"
                grd.UpdateData()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Message WHERE Hote_Id = 990701 AND Message_Lib = 'ZZMSG rendez-vous' AND Message_Aff_Debut = current_date")))

                ModulesTests.Ouvrir(fMain, l)
                TSGlobalTests.Clic(l, "cmdAppliquer")
                Dim Liste As TS_Grid = TSGlobalTests.Champ(Of TS_Grid)(l, "grdHote")
                Dim Ligne As UltraGridRow = Liste.Rows.Cast(Of UltraGridRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = 990701)
                Assert.Equal("ZZMSG rendez-vous", CStr(Ligne.Cells("Message_Lib").Value))
                CliquerCase(TSGlobalTests.Champ(Of DataGridView)(Liste, "grd"), Ligne.Index, "select")
                TSGlobalTests.Champ(Of TS_BoutonsEditDetail)(l, "BoutonsMessage").PerformSupprimerClick()
                Application.DoEvents()
            End Using
            Assert.True(0L = CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Message WHERE Hote_Id = 990701")), String.Join(" | ", Messages))
        Finally
            l.Dispose()
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Fichier > Carte de remplacement, Visualiser, Ajouter : l'hôte choisi dans la recherche, un
    ' numéro de ticket jetable, Valider : le ticket est écrit (TSF_CarteRemplace, numéro décalé de
    ' PLAGE_TJ_DEBUT) et listé.
    <Fact>
    Public Sub TicketDeRemplacementAjoute()
        Fixtures(990702)
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As New frmCarteRemplace
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(Boite)
                                                                      If Not TypeOf Boite Is VELRELIA.Forms.frmHoteRecherche Then Messages.Add(Boite.GetType.Name) : Boite.Close() : Exit Sub
                                                                      ' La personne choisit l'hôte dans la liste et fait OK.
                                                                      Dim grd As DataGridView = TSGlobalTests.Champ(Of DataGridView)(Boite, "grdHote")
                                                                      If grd.Rows.Count = 0 Then Exit Sub
                                                                      grd.CurrentCell = grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = 990702).Cells("Nom")
                                                                      TSGlobalTests.Clic(Boite, "cmdOk")
                                                                  End Sub)
                ModulesTests.Ouvrir(fMain, f)
                TSGlobalTests.Clic(f, "cmdAppliquer")
                Dim Boutons As TS_BoutonsEditDetail = TSGlobalTests.Champ(Of TS_BoutonsEditDetail)(f, "BoutonsCarteRemplace")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Dim grd As TS_Grid = TSGlobalTests.Champ(Of TS_Grid)(f, "grdCarteRemplace")
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal(990702, CInt(grd.Rows(grd.Rows.Count - 1).Cells("Hote_Id").Value))
                ' La cellule du ticket jetable est en saisie : la personne tape le numéro.
                TSGlobalTests.Champ(Of DataGridView)(grd, "grd").EditingControl.Text = "4242"
                Application.DoEvents()
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Contains(grd.Rows.Cast(Of UltraGridRow), Function(r) CInt(r.Cells("Hote_Id").Value) = 990702 AndAlso CInt(r.Cells("CarteRemplace_Carte_CJ").Value) = 4242)
            End Using
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_CarteRemplace WHERE Hote_Id = 990702 AND CarteRemplace_Carte = " & 4242 + CarteJetable.PLAGE_TJ_DEBUT & " AND CarteRemplace_DateDebut = current_date")))
        Finally
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' Fichier > Majoration, Ajouter : la majoration (carte oubliée, 0,50, liée à l'hôte) cochée,
    ' l'hôte choisi (frmHoteSelect), OK : l'hôte est débité au journal et la liste le montre, avec son mode.
    <Fact>
    Public Sub MajorationManuelleDebiteeALHote()
        Fixtures(990703)
        ModulesTests.Executer("INSERT INTO TSC_Majoration (Majoration_Id, Appli_Id, Majoration_Lib, Majoration_Montant, Majoration_Type, Majoration_Usage, Majoration_Objet) VALUES (990790, " & CInt(Appli.Self) & ", 'ZZMSG oubli', 50, " & CInt(MajorationType.Montant) & ", " & CInt(Usage.Dejeuner) & ", " & CInt(Majoration.Carte_oubliee) & ")", _
                              "INSERT INTO TSC_HoteMajoration (Majoration_Id, Hote_Id) VALUES (990790, 990703)")
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As New frmMajorationGestion
        Dim Menee As Boolean = False
        ' La boîte des hôtes s'ouvre dans la boîte de la majoration : une seconde minuterie y répond
        ' (et relève les messages qui s'ouvriraient là).
        Dim Choisi As Boolean = False
        Dim tHotes As Timer = ModulesTests.FermerBoites(Messages, Sub(Boite)
                                                                     Dim grd As DataGridView = If(TypeOf Boite Is VELRELIA.Forms.frmHoteSelect, TSGlobalTests.Champ(Of DataGridView)(Boite, "grdHote"), Nothing)
                                                                     If Choisi OrElse grd Is Nothing OrElse grd.DataSource Is Nothing Then Exit Sub
                                                                     Choisi = True
                                                                     ' La personne coche l'hôte (clic dans sa case) et fait OK.
                                                                     CliquerCase(grd, grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("Hote_Id").Value) = 990703).Index, "Selection")
                                                                     TSGlobalTests.Clic(Boite, "cmdOk")
                                                                 End Sub)
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(Boite)
                                                                      If Not TypeOf Boite Is frmHoteMajoration Then Messages.Add(Boite.GetType.Name) : Boite.Close() : Exit Sub
                                                                      If Menee Then Exit Sub
                                                                      Menee = True
                                                                      ' La majoration cochée, les hôtes choisis, OK.
                                                                      Dim Liste As TS_SelectGrid = TSGlobalTests.Champ(Of TS_SelectGrid)(Boite, "grdMajoration")
                                                                      Liste.Rows.Cast(Of UltraGridRow).First(Function(r) CInt(r.Cells("Majoration_Id").Value) = 990790).Cells("B_SELECT").Value = True
                                                                      TSGlobalTests.Clic(Boite, "cmdSelectHote")
                                                                      TSGlobalTests.Clic(Boite, "cmdOk")
                                                                  End Sub)
                ModulesTests.Ouvrir(fMain, f)
                TSGlobalTests.Champ(Of TS_ComboEtab)(f, "cboEtab").Value = 1
                Application.DoEvents()
                TSGlobalTests.Champ(Of TS_BoutonsEditDetail)(f, "BoutonsMajoration").PerformAjouterClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSC_Journal WHERE Hote_Id = 990703 AND Journal_Acte = " & CInt(Acte.Majoration) & " AND Journal_Mnt_Debit = 50 AND Journal_Majoration = " & CInt(Majoration.Carte_oubliee))))
            Assert.Contains(TSGlobalTests.Champ(Of TS_Grid)(f, "grdMajoration").Rows.Cast(Of UltraGridRow), Function(r) CInt(r.Cells("Hote_Id").Value) = 990703 AndAlso CStr(r.Cells("Hote_Mode").Value) = "Argent")
        Finally
            tHotes.Dispose()
            f.Dispose()
            fMain.Dispose()
            Nettoyer()
        End Try
    End Sub

End Class
