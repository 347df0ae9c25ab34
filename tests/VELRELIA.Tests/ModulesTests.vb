Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid

' 079, 060, 077 : les retards, l'accès et les réservations, menés comme une personne le ferait, sur
' la base locale : les fenêtres comme 072 les ouvre (AfficherForm : création, ChargeFeuille), les
' onglets de la fiche de l'hôte comme frmHote les charge.
Public Class ModulesTests

    Friend Shared Sub Demarrer()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIAModulesTests")
        Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Variables._ConfigDir = Dossier
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Variables.User_Id = 1
        Variables.User_Nom = "admin"
        Assert.True(GlobalInit.InitGlobalData("TS", True))
        GlobalInit.InitGlobalDroit()
    End Sub

    ''' <summary>
    ''' Relève et ferme les boîtes de message ; les autres boîtes (choix de l'impression...) sont
    ''' fermées sans choix, sauf celles que Mener conduit.
    ''' </summary>
    Friend Shared Function FermerBoites(ByVal Messages As List(Of String), Optional ByVal Mener As Action(Of Form) = Nothing) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not f.Visible OrElse Not f.Modal Then Continue For
                                   If f.GetType.Name.Contains("MessageBox") Then
                                       Messages.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                       f.Close()
                                   ElseIf Mener IsNot Nothing Then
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

    ''' <summary>Comme AfficherForm (072) : fille MDI de la fenêtre principale, ChargeFeuille, à sa taille.</summary>
    Friend Shared Sub Ouvrir(ByVal fMain As Form, ByVal frm As VELRELIA.Forms.FormTS)
        fMain.IsMdiContainer = True
        fMain.Size = New Size(1024, 768)
        fMain.Show()
        frm.Size = New Size(1, 1)
        frm.MdiParent = fMain
        frm.ChargeFeuille()
        frm.WindowState = FormWindowState.Normal
        frm.Location = New Point(0, 0)
        frm.Size = If(frm.MaximumSize.IsEmpty, New Size(1000, 700), frm.MaximumSize)
        Application.DoEvents()
    End Sub

    Friend Shared Function Ctrl(Of T As Control)(ByVal f As Control, ByVal Nom As String) As T
        Return CType(f.Controls.Find(Nom, True)(0), T)
    End Function

    Friend Shared Function Valeur(ByVal sql As String) As Object
        Dim ds As DataSet = Nothing
        Assert.True(Variables.BDD.ExecuteSelect(sql, "t", ds), Variables.BDD.ErrorMessage)
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows(0)(0)
    End Function

    Friend Shared Sub Executer(ByVal ParamArray Sql() As String)
        For Each s As String In Sql
            Assert.True(Variables.BDD.ExecuteCommandParam(s), Variables.BDD.ErrorMessage)
        Next
    End Sub

    ' 079, onglet Retards de la fiche (frmHote) : Ajouter, Valider ; le retard est enregistré
    ' (RTD_Retard) et la liste le montre.
    <Fact>
    Public Sub RetardSaisiSurLaFicheDeLHote()
        Demarrer()
        Executer("DELETE FROM RTD_Retard WHERE Hote_Id = 990401", "DELETE FROM TSF_Hote WHERE Hote_Id = 990401", _
                 "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990401, 1, 0, 0, 'ZZRETARD', 'Un')")
        Dim Messages As New List(Of String)
        Dim fHote As New Form With {.Size = New Size(620, 600)}
        Dim Onglet As New VELRELIA.TSRetard.TS_HoteRetard
        Try
            Using t As Timer = FermerBoites(Messages)
                fHote.Controls.Add(Onglet)
                fHote.Show()
                Onglet.Hote_Id = 990401
                Onglet.Etab_Id = 1
                Onglet.DateDebutAnneeSco = Today.AddMonths(-6)
                Onglet.ChargeRetard()
                Application.DoEvents()
                ' La personne ouvre l'onglet Historique.
                Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(Onglet, "tabRetard").Tabs("Historique").Selected = True
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))

                Dim Boutons As TS_BoutonsEditDetail = Ctrl(Of TS_BoutonsEditDetail)(Onglet, "BoutonsRetard")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Boutons.PerformValiderClick()
                Application.DoEvents()
            End Using

            Assert.Equal(1L, CLng(Valeur("SELECT COUNT(*) FROM RTD_Retard WHERE Hote_Id = 990401 AND Retard_Manuel")))
            Assert.Equal(1, Ctrl(Of TS_Grid)(Onglet, "grdRetard").Rows.Count)
            Assert.Equal({"frmImpression"}, Messages.ToArray)
        Finally
            Onglet.Dispose()
            fHote.Dispose()
            Executer("DELETE FROM RTD_Retard WHERE Hote_Id = 990401", "DELETE FROM TSF_Hote WHERE Hote_Id = 990401")
        End Try
    End Sub

    ' 060, fenêtre Accès (mnuConfigAcces), onglet Autorisation : le lecteur choisi, Ajouter,
    ' l'hôte coché dans la sélection ; il a le droit au lecteur (ACC_HoteLecteur) avec la grille
    ' d'activité du lecteur.
    <Fact>
    Public Sub DroitDAccesDonneAUnHoteSurUnLecteur()
        Demarrer()
        Executer("DELETE FROM ACC_HoteLecteur WHERE Hote_Id = 990402", "DELETE FROM ACC_Lecteur WHERE Lecteur_Id = 990402", "DELETE FROM TSF_Hote WHERE Hote_Id = 990402", _
                 "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990402, 1, 0, 0, 'ZZACCES', 'Un')", _
                 "INSERT INTO ACC_Lecteur (Lecteur_Id, Lecteur_Lib) VALUES (990402, 'Portail essai')")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSAcces.frmAcces
        Try
            Using t As Timer = FermerBoites(Messages, Sub(Boite)
                                                          If Boite.GetType.Name <> "frmHoteSelect" Then
                                                              Messages.Add(Boite.GetType.Name)
                                                              Boite.Close()
                                                              Exit Sub
                                                          End If
                                                          ' La personne coche l'hôte dans la liste et fait OK.
                                                          Dim grd As DataGridView = Boite.Controls.OfType(Of DataGridView)().First()
                                                          If grd.DataSource Is Nothing Then Exit Sub
                                                          For Each r As DataRowView In CType(grd.DataSource, DataView)
                                                              If CInt(r("Hote_Id")) = 990402 Then r("Selection") = True : r.EndEdit()
                                                          Next
                                                          Boite.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                                      End Sub)
                Ouvrir(fMain, f)
                Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabAcces").Tabs("Autorisation").Selected = True
                Application.DoEvents()
                Ctrl(Of Infragistics.Win.UltraWinGrid.UltraCombo)(f, "cboAutorisationLecteur").Value = 990402
                Application.DoEvents()
                Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsAutorisationHote").PerformAjouterClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using

            Assert.Equal(1L, CLng(Valeur("SELECT COUNT(*) FROM ACC_HoteLecteur WHERE Hote_Id = 990402 AND Lecteur_Id = 990402")))
            Assert.Equal(1, Ctrl(Of TS_Grid)(f, "grdAutorisationHote").Rows.Count)
        Finally
            f.Dispose()
            fMain.Dispose()
            Executer("DELETE FROM ACC_HoteLecteur WHERE Hote_Id = 990402", "DELETE FROM ACC_Lecteur WHERE Lecteur_Id = 990402", "DELETE FROM TSF_Hote WHERE Hote_Id = 990402")
        End Try
    End Sub

    ' 060, onglet Accès de la fiche (frmHote), Droits : « l'accès est-il permis ? » sur un lecteur
    ' où l'hôte n'a pas de droit ; la boîte (frmAccesPermis) répond non, avec la raison.
    <Fact>
    Public Sub AccesPermisRefuseSurUnLecteurSansDroit()
        Demarrer()
        Executer("DELETE FROM ACC_Lecteur WHERE Lecteur_Id = 990403", "DELETE FROM TSF_Hote WHERE Hote_Id = 990403", _
                 "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990403, 1, 0, 0, 'ZZPERMIS', 'Un')", _
                 "INSERT INTO ACC_Lecteur (Lecteur_Id, Lecteur_Lib) VALUES (990403, 'Portail essai')")
        Dim Messages As New List(Of String)
        Dim Reponse As String = ""
        Dim fHote As New Form With {.Size = New Size(620, 600)}
        Dim Onglet As New VELRELIA.TSAcces.TS_HoteAcces
        Try
            Using t As Timer = FermerBoites(Messages, Sub(Boite)
                                                          Dim cbo As ComboBox = Ctrl(Of ComboBox)(Boite, "cboBorne")
                                                          cbo.SelectedItem = cbo.Items.Cast(Of KeyValuePair(Of Integer, String)).First(Function(p) p.Key = 990403)
                                                          Ctrl(Of Button)(Boite, "cmdTester").PerformClick()
                                                          Reponse = Boite.Controls.OfType(Of Label).First(Function(l) l.Text.StartsWith("Accès")).Text & " : " & Ctrl(Of RichTextBox)(Boite, "rtbRapport").Text
                                                          Boite.Close()
                                                      End Sub)
                fHote.Controls.Add(Onglet)
                fHote.Show()
                Onglet.Hote_Id = 990403
                Onglet.Etab_Id = 1
                Onglet.ErrorProviderHote = New ErrorProvider
                Onglet.ChargeAcces()
                Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(Onglet, "tabAcces").Tabs("Droits").Selected = True
                Application.DoEvents()
                Ctrl(Of Button)(Onglet, "cmdAccesPermis").PerformClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using

            Assert.StartsWith("Accès refusé : ", Reponse)
            Assert.Contains(CStr(New Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly).GetString("AccesPermisAccesKo")), Reponse)
        Finally
            Onglet.Dispose()
            fHote.Dispose()
            Executer("DELETE FROM ACC_Lecteur WHERE Lecteur_Id = 990403", "DELETE FROM TSF_Hote WHERE Hote_Id = 990403")
        End Try
    End Sub

    ' 077, fenêtre Réservations (mnuConfigReserv), onglet Configuration : Ajouter une réservation
    ' type (la borne, le type d'hôte, le lundi, les heures, l'application), Valider ; elle est
    ' enregistrée (RSV_Reserv), une par jour coché.
    <Fact>
    Public Sub ReservationTypeEnregistree()
        Demarrer()
        Executer("DELETE FROM RSV_Reserv WHERE Reserv_Lib = 'Essai réserv'")
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New VELRELIA.TSReserv.frmReserv
        Try
            Using t As Timer = FermerBoites(Messages)
                Ouvrir(fMain, f)
                f.AfficheConfig()
                Application.DoEvents()
                Dim grd As TS_Grid = Ctrl(Of TS_Grid)(f, "grdReserv")
                Dim Boutons As TS_BoutonsEditDetail = Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsReserv")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Dim Row As UltraGridRow = grd.Rows(grd.Rows.Count - 1)
                Row.Cells("Reserv_Lib").Value = "Essai réserv"
                Row.Cells("Reserv_Borne_Reserv").Value = 1
                Row.Cells("Reserv_Elecom").Value = CInt(TypeHote.Eleve)
                For j As Integer = 0 To 6
                    Row.Cells("Jour_" & j).Value = (j = 1 OrElse j = 2)
                Next
                Row.Cells("Reserv_Debut").Value = "08:00"
                Row.Cells("Reserv_Fin").Value = "10:30"
                Row.Cells("Reserv_Pour").Value = 0
                Row.Cells("Appli_Id").Value = CInt(Appli.Self)
                Row.Cells("Reserv_Usage").Value = CInt(Usage.Dejeuner)
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using

            Assert.Equal("1,2", CStr(Valeur("SELECT string_agg(Reserv_Jour_Reserv::text, ',' ORDER BY Reserv_Jour_Reserv) FROM RSV_Reserv WHERE Reserv_Lib = 'Essai réserv' AND Reserv_Borne_Reserv = 1 AND Appli_Id = " & CInt(Appli.Self))))
        Finally
            f.Dispose()
            fMain.Dispose()
            Executer("DELETE FROM RSV_Reserv WHERE Reserv_Lib = 'Essai réserv'")
        End Try
    End Sub

End Class
