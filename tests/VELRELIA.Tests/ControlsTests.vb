Imports System.IO
Imports System.Reflection
Imports Xunit
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif

''' <summary>
''' Les contrôles des fenêtres de module (041 ControlsLook, 007 ControlsActif, 010 Edition), tels
''' que les écrans les emploient. Les fenêtres sont montrées sous le Xvfb des tests.
''' </summary>
Public Class ControlsTests

    Private Shared Function ChaineConnexion() As String
        Return "Server=127.0.0.1;Port=5432;User Id=postgres;Password=DB_PASSWORD;Database=LorbeVo;Encoding=UNICODE;Pooling=True;CommandTimeout=1200"
    End Function

    ''' <summary>Un contrôle posé sur une fenêtre ouverte, comme dans les écrans.</summary>
    Private Shared Function Afficher(ByVal c As Control, Optional ByVal Largeur As Integer = 500, Optional ByVal Hauteur As Integer = 300) As Form
        Dim f As New Form With {.ClientSize = New Size(Largeur, Hauteur), .ShowInTaskbar = False}
        c.Dock = DockStyle.Fill
        f.Controls.Add(c)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Appelle une méthode protégée d'un contrôle (l'événement qu'y lève la souris ou le clavier).</summary>
    Private Shared Sub Lever(ByVal c As Control, ByVal Methode As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(Methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>Ferme les boîtes d'information que la grille ouvre pendant qu'un test attend.</summary>
    Private Shared Function FermerMessages() As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType.Name.Contains("MessageBox") Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Hotes() As DataSet
        Dim ds As New DataSet
        Dim dt As DataTable = ds.Tables.Add("Hote")
        dt.Columns.Add("Hote_Id", GetType(Integer))
        dt.Columns.Add("Hote_Nom", GetType(String))
        dt.Rows.Add(12, "Martin")
        dt.Rows.Add(40, "Bernard")
        dt.Rows.Add(7, "Durand")
        Return ds
    End Function

    ' La grille des écrans : RempliGrid montre le DataSet, un tri par colonne ordonne ses lignes.
    <Fact>
    Public Sub GrilleRempliDepuisUnDataSetEtTrie()
        Dim grd As New TS_Grid
        Using f As Form = Afficher(grd)
            Assert.True(grd.RempliGrid(Hotes()))
            Assert.Equal(3, grd.Rows.Count)
            grd.Bands(0).SortedColumns.Add("Hote_Nom", False)
            Application.DoEvents()
            Assert.Equal("Bernard", grd.Rows(0).Cells("Hote_Nom").Text)
            Assert.Equal("Martin", grd.Rows(2).Cells("Hote_Nom").Text)
        End Using
    End Sub

    ' Ctrl+F ouvre la recherche (frmGridSearch) : la ligne trouvée devient la ligne active.
    <Fact>
    Public Sub GrilleTrouveUneLigne()
        Dim grd As New TS_Grid
        Using f As Form = Afficher(grd)
            grd.RempliGrid(Hotes())
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each fr As Form In Application.OpenForms
                                       If TypeOf fr IsNot frmGridSearch Then Continue For
                                       t.Stop()
                                       fr.Controls.Find("txtSearch", True)(0).Text = "Dur"
                                       CType(fr.Controls.Find("cmdOk", True)(0), TS_BoutonOk).PerformClick()
                                       Exit For
                                   Next
                               End Sub
            t.Start()
            Dim ug As Control = grd.Controls.Find("grd", True)(0)
            Lever(ug, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.F))
            t.Dispose()
            Assert.Equal(7, CInt(grd.ActiveRow.Cells("Hote_Id").Value))
        End Using
    End Sub

    ' Ctrl+B ajoute les hôtes listés au panier de l'utilisateur (Variables.Panier).
    <Fact>
    Public Sub GrilleAjouteLesHotesAuPanier()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), "PanierControls.xml")
        If File.Exists(Fichier) Then File.Delete(Fichier)
        VELRELIA.Global.Variables.Panier = New VELRELIA.Global.Panier(Fichier)
        Dim grd As New TS_Grid
        Using f As Form = Afficher(grd)
            grd.RempliGrid(Hotes())
            Dim ug As Control = grd.Controls.Find("grd", True)(0)
            Using t As Timer = FermerMessages()
                Lever(ug, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.B))
            End Using
            Assert.Equal(3, VELRELIA.Global.Variables.Panier.GetTaillePanier)
        End Using
    End Sub

    ' Le bouton Excel de la barre d'état enregistre ce que la grille montre : les lignes dans leur
    ' ordre, les colonnes visibles sous leur titre, sans les colonnes cachées.
    <Fact>
    Public Sub GrilleExporteCeQuElleMontre()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), "HotesControls.xls")
        If File.Exists(Fichier) Then File.Delete(Fichier)
        Dim grd As New TS_Grid With {.Name = "grdHotes", .AfficheExportExcel = True}
        Using f As Form = Afficher(grd)
            grd.RempliGrid(Hotes())
            grd.Bands(0).Columns("Hote_Id").Hidden = True
            grd.Bands(0).Columns("Hote_Nom").Header.Caption = "Nom"
            grd.Bands(0).SortedColumns.Add("Hote_Nom", False)
            ' Seule la boîte ouverte par le clic compte (un autre test peut laisser une fenêtre ouverte).
            Dim Avant As New List(Of Form)(Application.OpenForms.Cast(Of Form))
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each fr As Form In Application.OpenForms
                                       If Avant.Contains(fr) OrElse fr.AcceptButton Is Nothing Then Continue For
                                       t.Stop()
                                       ' La boîte d'enregistrement propose le nom de la grille sans « grd ».
                                       Dim Nom As Control = fr.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.Text = "Hotes.xls")
                                       If Nom IsNot Nothing Then Nom.Text = Fichier
                                       CType(fr.AcceptButton, Button).PerformClick()
                                       Exit For
                                   Next
                               End Sub
            t.Start()
            Dim Barre = CType(grd.Controls.Find("StatusBarGrid", True)(0), Infragistics.Win.UltraWinStatusBar.UltraStatusBar)
            Barre.Items(Barre.Panels.IndexOf(Barre.Panels("ExportExcel"))).PerformClick()
            t.Dispose()
        End Using
        Dim Doc As New Xml.XmlDocument
        Doc.Load(Fichier)
        Dim Lignes As New List(Of String)
        For Each Ligne As Xml.XmlElement In Doc.GetElementsByTagName("Row", "urn:schemas-microsoft-com:office:spreadsheet")
            Lignes.Add(String.Join("|", Ligne.ChildNodes.Cast(Of Xml.XmlNode).Select(Function(c) c.InnerText)))
        Next
        Assert.Equal({"Nom", "Bernard", "Durand", "Martin"}, Lignes.ToArray)
    End Sub

    ' La barre Ajouter / Modifier / Supprimer / Valider / Annuler : chaque bouton lève son
    ' événement ; Ajouter et Modifier passent en saisie (Valider, Annuler), Valider et Annuler
    ' reviennent en consultation, sauf quand le gestionnaire pose Cancel.
    <Fact>
    Public Sub BoutonsEditDetailLevesSesEvenementsEtChangeDeMode()
        Dim Boutons As New TS_BoutonsEditDetail With {.Size = New Size(84, 96)}
        Dim Recus As New List(Of String)
        Dim Refuser As Boolean = False
        AddHandler Boutons.AjouterClick, Sub() Recus.Add("Ajouter")
        AddHandler Boutons.ModifierClick, Sub() Recus.Add("Modifier")
        AddHandler Boutons.SupprimerClick, Sub() Recus.Add("Supprimer")
        AddHandler Boutons.ValiderClick, Sub()
                                             Recus.Add("Valider")
                                             Boutons.Cancel = Refuser
                                         End Sub
        AddHandler Boutons.AnnulerClick, Sub() Recus.Add("Annuler")
        Using f As Form = Afficher(Boutons, 84, 96)
            Boutons.ModeEdit = ModeEdit.Consultation
            Dim cmdAjouter As Control = Boutons.Controls.Find("cmdAjouter", True)(0)
            Dim cmdValider As Control = Boutons.Controls.Find("cmdValider", True)(0)
            Assert.True(cmdAjouter.Visible)
            Assert.False(cmdValider.Visible)

            CType(cmdAjouter, Button).PerformClick()
            Assert.Equal(ModeEdit.Ajout, Boutons.ModeEdit)
            Assert.False(cmdAjouter.Visible)
            Assert.True(cmdValider.Visible)

            Refuser = True
            Boutons.PerformValiderClick()
            Assert.Equal(ModeEdit.Ajout, Boutons.ModeEdit)
            Refuser = False
            Boutons.PerformValiderClick()
            Assert.Equal(ModeEdit.Visu, Boutons.ModeEdit)

            Boutons.PerformModifierClick()
            Assert.Equal(ModeEdit.Modif, Boutons.ModeEdit)
            Boutons.PerformAnnulerClick()
            Assert.Equal(ModeEdit.Visu, Boutons.ModeEdit)
            Boutons.PerformSupprimerClick()
            Assert.Equal(ModeEdit.Visu, Boutons.ModeEdit)

            Boutons.Suppression = False
            Assert.False(Boutons.Controls.Find("cmdSupprimer", True)(0).Visible)
        End Using
        Assert.Equal({"Ajouter", "Valider", "Valider", "Modifier", "Annuler", "Supprimer"}, Recus.ToArray)
    End Sub

    ' La liste des établissements ne montre que ceux que le droit Etablissements_Autorises_Affichage
    ' de l'utilisateur permet.
    <Fact>
    Public Sub ComboEtabListeLesEtablissementsPermis()
        Dim BDD As New VELRELIA.Database.BddNpgsql(ChaineConnexion())
        Assert.True(BDD.Open(), BDD.ErrorMessage)
        VELRELIA.Global.Variables.BDD = BDD
        Try
            Assert.True(BDD.ExecuteCommand("INSERT INTO TSF_Etab (Etab_Id, EtabInfos_Id, Etab_Nom) VALUES (901, 1, 'Collège'), (902, 1, 'Lycée')"), BDD.ErrorMessage)
            VELRELIA.Global.GlobalInit.InitEtab()
            VELRELIA.Global.Variables.User_Id = 5
            VELRELIA.Global.Variables.ListDroits.Clear()
            VELRELIA.Global.Variables.ListDroits.Add(VELRELIA.Global.Droit.Etablissements_Autorises_Affichage,
                New VELRELIA.Global.clsDroit With {.TypeAcces = 2, .Particularite = "1,902"})
            Dim cbo As New TS_ComboEtab
            Using f As Form = Afficher(cbo, 300, 30)
                cbo.Init()
                Dim Ids As New List(Of Integer)
                For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In cbo.Rows
                    Ids.Add(CInt(r.Cells("Code").Value))
                Next
                Assert.Equal({1, 902}, Ids.ToArray)
            End Using
        Finally
            BDD.ExecuteCommand("DELETE FROM TSF_Etab WHERE Etab_Id IN (901, 902)")
            VELRELIA.Global.Variables.ListDroits.Clear()
            BDD.Close()
        End Try
    End Sub

    ' La période : InitPeriode donne le mois en cours, les dates choisies se relisent, et chaque
    ' changement lève ValueChanged ; par mois, la fin est le dernier jour du mois.
    <Fact>
    Public Sub PeriodeDonneLesDatesChoisies()
        Dim Periode As New TS_Periode
        Dim NbChangements As Integer = 0
        AddHandler Periode.ValueChanged, Sub() NbChangements += 1
        Using f As Form = Afficher(Periode, 400, 60)
            Periode.InitPeriode(TS_Periode.InitDate.MoisEnCours)
            Assert.Equal(New Date(Date.Today.Year, Date.Today.Month, 1), Periode.DateDebut)
            Assert.Equal(New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(1).AddDays(-1), Periode.DateFin)
            Assert.True(Periode.MonthSelected)
            Assert.Equal(1, NbChangements)

            Periode.DateDebut = New Date(2026, 3, 10)
            Periode.DateFin = New Date(2026, 3, 12)
            Assert.Equal(New Date(2026, 3, 10), Periode.DateDebut)
            Assert.Equal(New Date(2026, 3, 12), Periode.DateFin)
            Assert.False(Periode.MonthSelected)
            Assert.Equal(3, NbChangements)

            Periode.MonthPeriode = True
            Periode.DateFin = New Date(2026, 2, 3)
            Assert.Equal(New Date(2026, 2, 28), Periode.DateFin)
        End Using
    End Sub

    ' XMLEdit garde les filtres d'un écran dans son fichier XML (WriteSelect) et les rend
    ' (ReadSelect), même à une autre instance de l'écran.
    <Fact>
    Public Sub XMLEditSauveEtRelitLesFiltres()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), "1110")
        If File.Exists(Fichier & ".xml") Then File.Delete(Fichier & ".xml")
        Dim Usages As New Infragistics.Win.ValueList
        Usages.ValueListItems.Add(1D, "Petit déjeuner")
        Usages.ValueListItems.Add(3D, "Déjeuner")
        Usages.ValueListItems.Add(5D, "Dîner")

        Dim Ecran As Func(Of Panel) = Function()
                                          Dim p As New Panel
                                          Dim grp As New GroupBox With {.Name = "grpEdition"}
                                          grp.Controls.Add(New CheckBox With {.Name = "chkDetail"})
                                          Dim chkUsage As New TS_ChkUsage With {.Name = "chkUsage"}
                                          chkUsage.Init(Usages)
                                          grp.Controls.Add(chkUsage)
                                          p.Controls.Add(grp)
                                          Return p
                                      End Function
        Dim Premier As Panel = Ecran()
        CType(Premier.Controls.Find("chkDetail", True)(0), CheckBox).Checked = True
        CType(Premier.Controls.Find("chkUsage", True)(0), TS_ChkUsage).Valeur = "1,5"
        Dim Xml As New VELRELIA.Edition.XMLEdit(Fichier)
        Xml.WriteSelect(Premier)

        Dim Second As Panel = Ecran()
        Dim Lu As New VELRELIA.Edition.XMLEdit(Fichier)
        Lu.ReadSelect(Second)
        Assert.True(CType(Second.Controls.Find("chkDetail", True)(0), CheckBox).Checked)
        Assert.Equal("1,5", CType(Second.Controls.Find("chkUsage", True)(0), TS_ChkUsage).Valeur)
        Assert.Equal("Petit déjeuner, Dîner", CType(Second.Controls.Find("chkUsage", True)(0), TS_ChkUsage).ValeurToText)
    End Sub

    ' La barre de navigation parcourt les lignes d'une requête : premier, suivant, dernier,
    ' précédent, et IdValue suit la ligne courante.
    <Fact>
    Public Sub NavBarParcourtLesLignesDUneRequete()
        Dim BDD As New VELRELIA.Database.BddNpgsql(ChaineConnexion())
        Assert.True(BDD.Open(), BDD.ErrorMessage)
        Try
            Dim Nav As New TS_NavBar
            Nav.Connexion = BDD
            Using f As Form = Afficher(Nav, 300, 30)
                Nav.Charger("SELECT n * 10 AS Hote_Id FROM generate_series(1, 4) AS n ORDER BY n", "Hote_Id")
                Assert.Equal(4L, Nav.RecordCount)
                Assert.Equal(10D, Nav.IdValue)
                Nav.DeplaceSuivant()
                Assert.Equal(20D, Nav.IdValue)
                Nav.DeplaceDernier()
                Assert.Equal(40D, Nav.IdValue)
                Nav.DeplacePrecedent()
                Assert.Equal(30D, Nav.IdValue)
                Nav.DeplacePremier()
                Assert.Equal(10D, Nav.IdValue)
            End Using
        Finally
            BDD.Close()
        End Try
    End Sub

    ' Comme frmReaffect (005) et frmTransfertSolde (062) : Init liste les hôtes que l'utilisateur
    ' voit, Hote_Id choisit l'un d'eux et lève HoteSelected, -1 le retire et le lève encore.
    <Fact>
    Public Sub IdentiteHoteTrouveLHoteEtLeSignale()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIAControlsTests")
        Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        VELRELIA.Global.Variables._ConfigDir = Dossier
        Assert.True(VELRELIA.Global.GlobalInit.InitGlobalConfigTS())
        Assert.True(VELRELIA.Global.GlobalInit.InitConnexionBDD(False), VELRELIA.Global.Variables.BDD.ErrorMessage)
        VELRELIA.Global.Variables.User_Id = 1
        Assert.True(VELRELIA.Global.GlobalInit.InitGlobalData("TS", True))
        Dim BDD = VELRELIA.Global.Variables.BDD
        Assert.True(BDD.ExecuteInsert("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Mode) VALUES (990011, 1, 0, 'ZZIDENT', 'Jeanne', 4251, 1), (990012, 1, 1, 'ZZIDENT', 'Marc', 4252, 0)"), BDD.ErrorMessage)
        Try
            Dim Identite As New TS_IdentiteHote
            Dim Signales As New List(Of Integer)
            AddHandler Identite.HoteSelected, Sub() Signales.Add(Identite.Hote_Id)
            Using f As Form = Afficher(Identite, 500, 120)
                Using t As Timer = FermerMessages()
                    Identite.Init()
                End Using
                Assert.Equal(-1, Identite.Hote_Id)
                Identite.Hote_Id = 990011
                Assert.Equal({990011}, Signales.ToArray)
                Assert.Equal(1, Identite.Etab_Id)
                Assert.Equal(VELRELIA.Global.Mode.Forfait, Identite.Hote_Mode)
                Assert.Equal("ZZIDENT", Identite.Hote_EleNom)
                Identite.Hote_Id = -1
                Assert.Equal({990011, -1}, Signales.ToArray)
            End Using
        Finally
            BDD.ExecuteDelete("DELETE FROM TSF_Hote WHERE Hote_Id IN (990011, 990012)")
        End Try
    End Sub

    ' Le pavé numérique tape dans la zone qui a le focus de sa fenêtre.
    <Fact>
    Public Sub ClavierTapeDansLaZoneActive()
        Dim f As New Form With {.ClientSize = New Size(400, 400), .ShowInTaskbar = False}
        Dim txt As New TextBox With {.Location = New Point(5, 5)}
        Dim Clavier As New TS_ClavierNum With {.Location = New Point(5, 40), .FocusAutomatic = True}
        f.Controls.Add(txt)
        f.Controls.Add(Clavier)
        Using f
            f.Show()
            f.ActiveControl = txt
            Application.DoEvents()
            For Each Touche As String In {"Button4", "Button2"}
                Lever(Clavier.Controls.Find(Touche, True)(0), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Next
            Application.DoEvents()
            Assert.Equal("42", txt.Text)
        End Using
    End Sub

End Class
