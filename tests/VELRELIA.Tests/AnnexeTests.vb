Imports System.IO
Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSAnnexe
Imports Infragistics.Win.UltraWinGrid

' 061 : les fenêtres ouvertes par les menus de 072 (AfficherForm : création, ChargeFeuille), menées
' par leur barre d'édition comme une personne le ferait, sur la base locale.
Public Class AnnexeTests

    Private Shared Sub Demarrer()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIAAnnexeTests")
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

    ''' <summary>Relève et ferme les boîtes de message que la fenêtre ouvrirait (un test ne s'y bloque pas).</summary>
    Private Shared Function FermerMessages(ByVal Messages As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType.Name.Contains("MessageBox") Then
                                       Messages.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Comme AfficherForm (072) : fille MDI de la fenêtre principale, ChargeFeuille, à sa taille.</summary>
    Private Shared Sub Ouvrir(ByVal fMain As Form, ByVal frm As VELRELIA.Forms.FormTS)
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

    ''' <summary>Tape le texte dans la cellule que la grille a ouverte en saisie.</summary>
    Private Shared Sub Taper(ByVal grd As TS_Grid, ByVal Texte As String)
        grd.Controls.OfType(Of DataGridView)().First().EditingControl.Text = Texte
    End Sub

    Private Shared Function Ctrl(Of T As Control)(ByVal f As Control, ByVal Nom As String) As T
        Return CType(f.Controls.Find(Nom, True)(0), T)
    End Function

    Private Shared Function Valeur(ByVal sql As String) As Object
        Dim ds As DataSet = Nothing
        Assert.True(Variables.BDD.ExecuteSelect(sql, "t", ds), Variables.BDD.ErrorMessage)
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows(0)(0)
    End Function

    ' Administration (mnuConfigAdmin) : un groupe saisi avec le droit de voir le self, puis un
    ' utilisateur coché dans ce groupe ; l'utilisateur a les droits du groupe et se connecte.
    <Fact>
    Public Sub UtilisateurCreeDansUnGroupeAvecSesDroits()
        Demarrer()
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New frmUser
        Try
            Using t As Timer = FermerMessages(Messages)
                Ouvrir(fMain, f)
                Application.DoEvents()

                ' Onglet Groupes : Ajouter, le nom, la ligne dépliée montre les droits, Valider.
                Dim grdGroupe As TS_Grid = Ctrl(Of TS_Grid)(f, "grdGroupeUser")
                Dim BoutonsGroupe As TS_BoutonsEditDetail = Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsGroupeUser")
                BoutonsGroupe.PerformAjouterClick()
                Dim Groupe As UltraGridRow = grdGroupe.Rows(grdGroupe.Rows.Count - 1)
                Taper(grdGroupe, "Essai annexe")
                Groupe.Expanded = True
                Application.DoEvents()
                Assert.True(Ctrl(Of Control)(f, "tabDroits").Visible)
                Ctrl(Of Infragistics.Win.UltraWinEditors.UltraOptionSet)(f, "optSelfVisualisation").CheckedIndex = 1
                BoutonsGroupe.PerformValiderClick()
                Application.DoEvents()
                Dim GroupeId As Object = Valeur("SELECT GroupeUser_Id FROM TSF_GroupeUser WHERE GroupeUser_Lib = 'Essai annexe'")
                Assert.True(GroupeId IsNot Nothing, String.Join(" | ", Messages))
                Assert.Equal(2, CInt(Valeur("SELECT DroitGroupe_Type_Acces FROM TSF_DroitGroupe WHERE GroupeUser_Id = " & GroupeId & " AND DroitGroupe_Droit_Soft = " & CInt(Droit.SelfVisualation))))

                ' Onglet Utilisateurs : Ajouter, nom et mot de passe, le groupe coché, Valider.
                Dim tabUser As Infragistics.Win.UltraWinTabControl.UltraTabControl = Ctrl(Of Infragistics.Win.UltraWinTabControl.UltraTabControl)(f, "tabUser")
                tabUser.Tabs("Utilisateur").Selected = True
                Application.DoEvents()
                Dim grdUser As TS_Grid = Ctrl(Of TS_Grid)(f, "grdUser")
                Dim BoutonsUser As TS_BoutonsEditDetail = Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsUser")
                BoutonsUser.PerformAjouterClick()
                Dim User As UltraGridRow = grdUser.Rows(grdUser.Rows.Count - 1)
                Taper(grdUser, "essaiannexe")
                User.Cells("User_Pwd").Value = "secret"
                For Each Lien As UltraGridRow In User.ChildBands(0).Rows
                    If Lien.Cells("GroupeUser_Lib").Text = "Essai annexe" Then Lien.Cells("Selection").Value = True
                Next
                BoutonsUser.PerformValiderClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using

            Dim UserId As Integer = CInt(Valeur("SELECT User_Id FROM TSF_User WHERE User_Nom = 'essaiannexe'"))
            Assert.Equal("Essai annexe", Valeur("SELECT GroupeUser_Lib FROM TSF_UsersInGroupe INNER JOIN TSF_GroupeUser USING (GroupeUser_Id) WHERE User_Id = " & UserId))

            ' Ses droits sont ceux du groupe : le self complet, pas la cafétéria.
            Variables.User_Id = UserId
            GlobalInit.InitGlobalDroit()
            Assert.Equal(TypeAcces.AccesTotal, Autorisation.TypeAcces(Droit.Self))
            Assert.Equal(TypeAcces.Aucun, Autorisation.TypeAcces(Droit.CafeteriaVisualisation))

            ' Il se connecte par la fenêtre d'identification du démarrage de 072.
            Dim Id As Integer
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub()
                                       For Each fl As Form In Application.OpenForms
                                           If fl.Name <> "frmLogin" OrElse Not fl.Visible Then Continue For
                                           t.Stop()
                                           Ctrl(Of TextBox)(fl, "txtUser").Text = "essaiannexe"
                                           Ctrl(Of TextBox)(fl, "txtPwd").Text = "secret"
                                           Ctrl(Of Button)(fl, "cmdOk").PerformClick()
                                           Exit For
                                       Next
                                   End Sub
                t.Start()
                Id = VELRELIA.Passe.Passe.GetUser(New VELRELIA.Config.XMLConfig(Path.Combine(Path.GetTempPath(), "Annexe" & Guid.NewGuid.ToString("N") & ".CFG")))
            End Using
            Assert.Equal(UserId, Id)
        Finally
            f.Dispose()
            fMain.Dispose()
            Variables.User_Id = 1
            Variables.User_Nom = "admin"
            Dim BDD = Variables.BDD
            BDD.ExecuteDelete("DELETE FROM TSF_UsersInGroupe WHERE User_Id IN (SELECT User_Id FROM TSF_User WHERE User_Nom = 'essaiannexe') OR GroupeUser_Id IN (SELECT GroupeUser_Id FROM TSF_GroupeUser WHERE GroupeUser_Lib = 'Essai annexe')")
            BDD.ExecuteDelete("DELETE FROM TSF_DroitGroupe WHERE GroupeUser_Id IN (SELECT GroupeUser_Id FROM TSF_GroupeUser WHERE GroupeUser_Lib = 'Essai annexe')")
            BDD.ExecuteDelete("DELETE FROM TSF_GroupeUser WHERE GroupeUser_Lib = 'Essai annexe'")
            BDD.ExecuteDelete("DELETE FROM TSF_User WHERE User_Nom = 'essaiannexe'")
            GlobalInit.InitGlobalDroit()
        End Try
    End Sub

    ' Vacances (mnuConfigVacances) : Modifier, une période choisie sur le calendrier de l'année
    ' scolaire en cours, Valider ; les jours sont enregistrés dans TSF_Vacances et relus.
    <Fact>
    Public Sub PeriodeDeVacancesEnregistree()
        Demarrer()
        Dim BDD = Variables.BDD
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New frmVacances
        Try
            Assert.True(BDD.ExecuteInsert("INSERT INTO TSC_AnneeSco (AnneeSco_Id, AnneeSco_Annee_Sco) VALUES (900, " & VELRELIA.Conversion.Convert.ToTxtBDD(Data.GetAnneeScolaire(Now)) & "), (901, " & VELRELIA.Conversion.Convert.ToTxtBDD(Data.GetAnneeScolaire(Now.AddYears(1))) & ")"), BDD.ErrorMessage)
            Dim Debut As Date = CDate(Data.GetAnneeScolaire(Now).Substring(0, 4) & "-10-19")
            Using t As Timer = FermerMessages(Messages)
                Ouvrir(fMain, f)
                Application.DoEvents()
                Dim Boutons As TS_BoutonsEditDetail = Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsVacances")
                Dim cal As Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti = Ctrl(Of Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti)(f, "calVacances")
                Boutons.PerformAnnulerClick()
                Boutons.PerformModifierClick()
                Assert.True(cal.Enabled)
                ' Les jours fériés de l'année, proposés d'office, puis la période glissée à la souris.
                Dim Feries As Integer = cal.CalendarInfo.Holidays.Count
                cal.SelectionRange = New SelectionRange(Debut, Debut.AddDays(4))
                GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cal, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
                Assert.Equal(Feries + 5, cal.CalendarInfo.Holidays.Count)
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.False(cal.Enabled)
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Assert.Equal(5L, CLng(Valeur("SELECT Count(*) FROM TSF_Vacances WHERE AnneeSco_Id = 900 AND Vacances_Debut BETWEEN '" & Debut.ToString("yyyy-MM-dd") & "' AND '" & Debut.AddDays(4).ToString("yyyy-MM-dd") & "'")))
        Finally
            f.Dispose()
            fMain.Dispose()
            BDD.ExecuteDelete("DELETE FROM TSF_Vacances WHERE AnneeSco_Id IN (900, 901)")
            BDD.ExecuteDelete("DELETE FROM TSC_AnneeSco WHERE AnneeSco_Id IN (900, 901)")
        End Try
    End Sub

    ' Notes (mnuOutilNote) : Ajouter, le destinataire, le texte et le rappel du jour, Valider ; la
    ' note due s'ouvre au démarrage dans frmRappel (072 modMain), qui l'acquitte.
    <Fact>
    Public Sub NoteEnregistreeEtRappelee()
        Demarrer()
        Dim BDD = Variables.BDD
        Dim Messages As New List(Of String)
        Dim fMain As New Form
        Dim f As New frmNote
        Try
            Using t As Timer = FermerMessages(Messages)
                Ouvrir(fMain, f)
                Application.DoEvents()
                Dim grdNote As TS_Grid = Ctrl(Of TS_Grid)(f, "grdNote")
                Dim Boutons As TS_BoutonsEditDetail = Ctrl(Of TS_BoutonsEditDetail)(f, "BoutonsNote")
                Boutons.PerformAjouterClick()
                Assert.True(f.ModeSaisie)
                Dim Note As UltraGridRow = grdNote.Rows(grdNote.Rows.Count - 1)
                ' Le destinataire choisi dans la liste ouverte sur la ligne : « Tous » (l'utilisateur 1).
                Dim Liste As ComboBox = CType(grdNote.Controls.OfType(Of DataGridView)().First().EditingControl, ComboBox)
                Liste.SelectedIndex = Liste.FindStringExact("Tous")
                Note.Cells("Note_Texte").Value = "Rappel essai annexe"
                Note.Cells("Note_Rappel").Value = Now.ToString("dd/MM/yyyy")
                Boutons.PerformValiderClick()
                Application.DoEvents()
                Assert.False(f.ModeSaisie)
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            End Using
            Dim NoteId As Integer = CInt(Valeur("SELECT Note_Id FROM TSF_Note WHERE Note_Texte = 'Rappel essai annexe' AND User_Id_Cree = 1 AND User_Id_Destine = 1 AND Note_Rappel <= Now() AND NOT Note_Acquitte"))

            Dim Expediteur As String = Nothing, Texte As String = Nothing
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub()
                                       For Each fr As Form In Application.OpenForms
                                           If fr.Name <> "frmRappel" OrElse Not fr.Visible Then Continue For
                                           t.Stop()
                                           Expediteur = Ctrl(Of Control)(fr, "lblExpediteur").Text
                                           Texte = Ctrl(Of Control)(fr, "lblTexte").Text
                                           Ctrl(Of Infragistics.Win.UltraWinEditors.UltraOptionSet)(fr, "optNote").CheckedIndex = 0
                                           Ctrl(Of TS_BoutonOk)(fr, "cmdOk").PerformClick()
                                           Exit For
                                       Next
                                   End Sub
                t.Start()
                Using r As New frmRappel
                    r.Note_Id = NoteId
                    r.ShowDialog()
                End Using
            End Using
            Assert.Equal("admin", Expediteur)
            Assert.Equal("Rappel essai annexe", Texte)
            Assert.True(CBool(Valeur("SELECT Note_Acquitte FROM TSF_Note WHERE Note_Id = " & NoteId)))
        Finally
            f.Dispose()
            fMain.Dispose()
            BDD.ExecuteDelete("DELETE FROM TSF_Note WHERE Note_Texte = 'Rappel essai annexe'")
        End Try
    End Sub

End Class
