Imports System.Resources
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms

Public Class frmDivision
    Inherits FormTS

#Region "Déclaration des variables"

    Dim rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Dim rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)

#Region "Variables utilisées pour les listes"

    Dim ListNiveau As New Infragistics.Win.ValueList
    Dim ListGrille As New Infragistics.Win.ValueList

#End Region

#End Region

    Private Sub frmDivision_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Tester que cette feuille est bien enfant
        ' ----------------------------------------
        AddHandler tabDivision.SelectedTabChanged, AddressOf tabDivision_SelectedTabChanged
        ' Nothing is loaded here unless the form is modal. Otherwise ChargeFeuille must be called
        ' by whoever opens the form.
        If Modal Then
            ' Centrage de la feuille
            ' ----------------------
            CenterToParent()
            ' Affiche cette fiche seule
            ' -------------------------
            ChargeFeuille()
        End If

    End Sub
    Dim fHoteListe As TSCompta.frmHoteListe


    Private Sub frmDivision_Ferme() Handles Me.Ferme
        ' The pupil list is hidden, not closed, when this form closes.
        If Affichage.IsInstance(fHoteListe) Then
            fHoteListe.Visible = False
        End If
    End Sub

#Region "Procédures événementielles"

    ''' <summary>
    ''' Changement de TAB sélectionné
    ''' </summary>
    Private Sub tabDivision_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A Tag of Nothing means the tab was never loaded, and False means ResetTab marked it
        ' stale. Only then is the tab reloaded on selection, so switching back to a loaded tab
        ' keeps its grid and any pending edits.
        If tabDivision.SelectedTab.Tag Is Nothing Or tabDivision.SelectedTab.Tag = False Then
            ' La procèdure de chargement de la tab
            ' ------------------------------------
            ChargeTabDivision()
        End If
    End Sub

    ''' <summary>
    ''' Click sur bouton Etablissement
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' Sélection de la ligne dans la grille de ListClientEtab
        ' Si elle existe
        ' ------------------------------------------------------
        If cboEtab.SelectedRow Is Nothing Then Exit Sub
        ' The level and tariff grid lists are rebuilt before the division grid because
        ' ModifGridDivision binds ListNiveau and ListGrille to the Niveau_Id and Grille_Id
        ' columns. SelectListeNiveau also refills grdNiveau.
        SelectListeNiveau()
        SelectListeGrille()
        SelectListeDivision()

    End Sub

#Region "Grille Division"

    'Double.Click
    'Si on le double-click sur une ligne --> Afficher la liste des Elèves attachés à la division
    Private Sub grdDivision_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDivision.DoubleClick
        cmdListeHote.PerformClick()
    End Sub

    'Gestion des boutons de la barre de la grille

    ''' <summary>
    ''' Click sur bouton Ajouter de la tab Division : Ajout d'une nouvelle entité : Il faut faire passer la grille en mode Ajout et
    ''' rendre les contrôles du zone de saisie présente sous cette grille
    ''' </summary>
    Private Sub BoutonsDivision_AjouterClick() Handles BoutonsDivision.AjouterClick
        grdDivision.ModeEdit = ModeEdit.Ajout
        ModeControlDivision(True)
        grdDivision.Bands(0).AddNew()
        grdDivision.Rows(grdDivision.Rows.Count - 1).Cells("Division_Sortante").Value = False
        ' AddNew appends the row, so the new row is always the last one. It starts as not
        ' outgoing, with level 10 chosen in the drop-down.
        grdDivision.Rows(grdDivision.Rows.Count - 1).Cells("Niveau_Id").Value = 10
        ' Column index 3 follows the SELECT order in SelectListeDivision (Etab_Id, Etab_Nom,
        ' Division_Id, Division_DivCod), so focus lands on the division code. Reordering that
        ' SELECT moves the focus.
        grdDivision.CellFocus(grdDivision.Rows.Count - 1, 3)
    End Sub

    ''' <summary>
    ''' Click sur bouton Modifier de la tab Division
    ''' </summary>
    Private Sub BoutonsDivision_ModifierClick() Handles BoutonsDivision.ModifierClick
        grdDivision.ModeEdit = ModeEdit.Modif
        ModeControlDivision(True)
    End Sub

    ''' <summary>
    ''' Click sur bouton Supprimer de la tab Division
    ''' </summary>
    Private Sub BoutonsDivision_SupprimerClick() Handles BoutonsDivision.SupprimerClick
        ' Appeler la suppression de la ligne sélectionnée s'il y en a une
        ' ---------------------------------------------------------------
        If grdDivision.Selected.Rows.Count > 0 Then
            ' A division can be deleted only while no pupil who is not deleted belongs to it.
            If grdDivision.Selected.Rows(0).Cells("NbHote").Value = 0 Then
                If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprDivision"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    ' Supprimer la division
                    ' ---------------------
                    DeleteDivision()
                    ' Réinit du tsglobal
                    ' ------------------
                    GlobalInit.InitDivision(True)
                    ' The global division data is reinitialised first, then other tabs are marked
                    ' stale, then the main window is refreshed when one exists.
                    ResetTab()
                    If fMain IsNot Nothing Then
                        fMain.InitDivision()
                    End If
                End If
            Else
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprDivisionImpossible"), Application.ProductName, MessageBoxButtons.OK)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectDivision"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Click sur bouton Valider de la tab Division : Contrôle de saisie
    ''' </summary>
    Private Sub BoutonsDivision_ValiderClick() Handles BoutonsDivision.ValiderClick
        ' Validation de la saisie
        ' -----------------------
        If IsSaisieValideDivision() Then
            ' Only the insert path reinitialises GlobalInit here. Both paths then leave edit mode,
            ' mark tabs stale and refresh fMain.
            If BoutonsDivision.ModeEdit = ModeEdit.Ajout Then
                ' Ajouter la division dans la base
                ' ------------------------------
                InsertDivision()
                ' Réinit du tsglobal
                ' ------------------
                GlobalInit.InitDivision(True)
            ElseIf BoutonsDivision.ModeEdit = ModeEdit.Modif Then
                ' Modification de la division
                ' ------------------------
                UpdateDivision()
            End If


            grdDivision.ModeEdit = ModeEdit.Aucun
            ModeControlDivision(False)
            ' Resetter la tab de TabDivision
            ' ------------------------------
            ResetTab()
            ' TSGlobal plus à jour
            ' --------------------
            If fMain IsNot Nothing Then
                fMain.InitDivision()
            End If
        Else
            BoutonsDivision.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' Click sur bouton Annuler de la tab Division
    ''' </summary>
    Private Sub BoutonsDivision_AnnulerClick() Handles BoutonsDivision.AnnulerClick
        ' Reloading from the database drops the unsaved new row and any pending edits.
        grdDivision.ModeEdit = ModeEdit.Aucun
        ModeControlDivision(False)
        ' Réactualise la grille
        ' ---------------------
        SelectListeDivision()
    End Sub

    'Bouton Liste des Hotes affectés à la division sélectionnée
    Private Sub cmdListeHote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdListeHote.Click

        If grdDivision.Selected.Rows.Count > 0 Then
            'Affiche la liste des Elèves de la division sélectionnée si la fenetre n'est pas déjà instanciée
            If Affichage.IsInstance(Me.fHoteListe) Then
                ' An existing pupil list window is reused. It gets the new division and title
                ' before ChargeFeuille reloads it.
                Me.fHoteListe.DivisionId = grdDivision.Selected.Rows(0).Cells("Division_Id").Value
                Me.fHoteListe.Titre = "Liste des hôtes dans la division '" & grdDivision.Selected.Rows(0).Cells("Division_Divcod").Value & "'"
                Me.fHoteListe.ChargeFeuille()
            Else 'Instancie la feuille à la fenetre
                Me.fHoteListe = New TSCompta.frmHoteListe
                ' The pupil list opens as an MDI child of the main window, not of this form.
                Me.fHoteListe.MdiParent = Variables.fMain
                Me.fHoteListe.DivisionId = grdDivision.Selected.Rows(0).Cells("Division_Id").Value
                Me.fHoteListe.Titre = "Liste des hôtes dans la division '" & grdDivision.Selected.Rows(0).Cells("Division_Divcod").Value & "'"
                Me.fHoteListe.ChargeFeuille()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectDivision"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    ''' <summary>
    ''' Imprimer ou Exporter EXCEL de la grille
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Dim sFic As String
        Dim ds As DataSet
        Dim sFormule As String
        Dim idEtat As Int32

        ' Printing needs at least two rows. A site with a single division prints nothing and shows
        ' no message.
        If grdDivision.Rows.Count < 2 Then Exit Sub

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        sFic = EditionDir & "\"

        ds = EditionDivision()
        idEtat = 5301
        sFormule = "Liste des Divisions"

        ' The report number names both the data file and the report passed to PrintEtat; 5301
        ' gives EditionDir\5301.xml.
        sFic += idEtat.ToString & ".xml"
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
            Exit Sub
        End If
        ' Écriture de la dataset
        ' ----------------------
        Try
            ' A file left by a previous print is removed first. A failure here or in WriteXml is
            ' caught, and then no report is shown.
            If System.IO.File.Exists(sFic) Then
                System.IO.File.Delete(sFic)
            End If
            ds.WriteXml(sFic, XmlWriteMode.WriteSchema)
            ' Impression avec Crystal
            ' -----------------------
            With New Crystal.frmCrystal()
                ' The report reads the XML written just above, so the file must be complete before
                ' this call.
                .PrintEtat(idEtat, 1, sFormule)
                .ShowDialog()
                .Dispose()
            End With
        Catch err As Exception
            MessageBox.Show(err.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Click sur le bouton Changer l'établissement
    ''' </summary>
    Private Sub cmdChangerEtab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdChangerEtab.Click

        If grdDivision.Selected.Rows.Count > 0 Then
            ' Only an empty division can be moved to another site. On OK the list is reloaded
            ' because the moved division no longer belongs to this site.
            If grdDivision.Selected.Rows(0).Cells("NbHote").Value = 0 Then
                Dim fChange As New frmDivisionChanger
                fChange.Division_Id = grdDivision.Selected.Rows(0).Cells("Division_Id").Value
                If fChange.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    SelectListeDivision()
                    ' Réinit du tsglobal
                    ' ------------------
                    GlobalInit.InitDivision(True)
                End If
            Else
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxDivisionNonVide"), Application.ProductName, MessageBoxButtons.OK)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectDivision"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    ''' <summary>
    ''' Click sur le bouton Attribuer des niveaux
    ''' </summary>
    Private Sub cmdChangerNiveau_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdChangerNiveau.Click
        Dim fNiveau As New frmDivisionNiveau
        ' The bulk level change is made in frmDivisionNiveau. On OK the list and the global
        ' division data are reloaded.
        If fNiveau.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SelectListeDivision()
            ' Réinit du tsglobal
            ' ------------------
            GlobalInit.InitDivision(True)
        End If

    End Sub

    ''' <summary>
    ''' Afficher les commentaires de la division
    ''' </summary>
    Private Sub chkShowComment_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowComment.CheckedChanged
        ConfigTS.SetValue("bShowCommentDivision", chkShowComment.Checked)
        ' Before the first SelectListeDivision the grid has no band and no Division_Lib column, so
        ' the checkbox only stores the setting.
        If grdDivision.Bands.Count > 0 Then
            If grdDivision.Bands(0).Columns.Exists("Division_Lib") Then

                grdDivision.Bands(0).Columns("Division_Lib").Hidden = Not chkShowComment.Checked
            End If
        End If
    End Sub

#End Region

#Region "Grille Niveau"

    'Gestion des boutons de la barre de la grille

    ''' <summary>
    ''' Click sur bouton Modifier de la tab Niveaux
    ''' </summary>
    Private Sub BoutonsNiveau_ModifierClick() Handles BoutonsNiveau.ModifierClick
        grdNiveau.ModeEdit = ModeEdit.Modif
        ModeControlDivision(True)
    End Sub

    ''' <summary>
    ''' Click sur bouton Valider de la tab Niveaux
    ''' </summary>
    Private Sub BoutonsNiveau_ValiderClick() Handles BoutonsNiveau.ValiderClick
        ' Saisie valide
        ' -------------
        If IsSaisieValideNiveau() Then
            If BoutonsNiveau.ModeEdit = ModeEdit.Modif Then
                ' Appeler la modification
                ' ---------------------
                UpdateNiveau()
            End If
            grdNiveau.ModeEdit = ModeEdit.Aucun
            ModeControlDivision(False)
            ' Resetter la tab de TabClasse
            ' ------------------------
            ResetTab()
        Else
            BoutonsNiveau.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Click sur bouton Annuler de la tab Niveaux
    ''' </summary>
    Private Sub BoutonsNiveau_AnnulerClick() Handles BoutonsNiveau.AnnulerClick
        grdNiveau.ModeEdit = ModeEdit.Aucun
        ModeControlDivision(False)
        ' Réactualisation de la grille
        ' ----------------------------
        SelectListeNiveau()
    End Sub

#End Region

#Region "Grille Categorie"
    Private Sub grdCategorie_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdCategorie.BeforeCellActivate
        ' No cell of a category used by a forfait can be activated, so such rows cannot be edited
        ' in the grid.
        If e.Cell.Row.Cells("Bloque").Value Then e.Cancel = True
    End Sub

#Region "Boutons de la barre de la grille"
    ' Ajouter
    ' -------
    Private Sub BoutonsCategorie_AjouterClick() Handles BoutonsCategorie.AjouterClick
        grdCategorie.ModeEdit = ModeEdit.Ajout
        ModeControlDivision(True)
        grdCategorie.Bands(0).AddNew()
        ' Bloque is set to False on the new row so that BeforeCellActivate lets its cells be
        ' edited.
        grdCategorie.Rows(grdCategorie.Rows.Count - 1).Cells("Bloque").Value = False
        grdCategorie.CellFocus(grdCategorie.Rows.Count - 1, "Categorie_Id")
    End Sub

    ' Modifier
    ' --------
    Private Sub BoutonsCategorie_ModifierClick() Handles BoutonsCategorie.ModifierClick
        ' Modify is refused on an empty grid by cancelling on the button bar.
        If grdCategorie.Rows.Count > 0 Then
            grdCategorie.ModeEdit = ModeEdit.Modif
            ModeControlDivision(True)
            If Not grdCategorie.ActiveRow Is Nothing Then
                grdCategorie.CellFocus(grdCategorie.ActiveRow.Index, "Categorie_Id")
            End If
        Else
            BoutonsCategorie.Cancel = True
        End If
    End Sub


    ' Supprimer
    ' ---------
    Private Sub BoutonsCategorie_SupprimerClick() Handles BoutonsCategorie.SupprimerClick
        ' Si une ligne est sélectionnée
        ' -----------------------------
        If grdCategorie.Selected.Rows.Count > 0 Then
            If IsSupprimableCategorie() Then
                ' Confirmation
                ' ------------
                If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprCategorie"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    ' Suppression de la catégorie
                    ' ----------------------------
                    DeleteCategorie()
                    ' Resetter uniquement la tab de TabCategorie
                    ' ------------------------------------------
                    ResetTab()
                End If
            Else
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxNonSupprCategorie"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectCategorie"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ' Valider
    ' -------
    Private Sub BoutonsCategorie_ValiderClick() Handles BoutonsCategorie.ValiderClick
        'Validation de la saisie
        '-----------------------
        If IsSaisieValideCategorie() Then
            If BoutonsCategorie.ModeEdit = ModeEdit.Ajout Then
                ' Appeler l'ajout
                ' ---------------
                If Not InsertCategorie() Then Exit Sub


            ElseIf BoutonsCategorie.ModeEdit = ModeEdit.Modif Then
                ' Appeler la modification
                ' ---------------------
                If Not UpdateCategorie() Then Exit Sub
            End If


            grdCategorie.ModeEdit = ModeEdit.Aucun
            ModeControlDivision(False)
            '   Réinitialise tous les tag pour permettre un rafraichissement de la grille
            ' -----------------------------------------------------------------------------------
            ResetTab()

        Else
            BoutonsCategorie.Cancel = True
        End If
    End Sub

    ' Annuler
    ' --------
    Private Sub BoutonsCategorie_AnnulerClick() Handles BoutonsCategorie.AnnulerClick
        grdCategorie.ModeEdit = ModeEdit.Aucun
        ModeControlDivision(False)
        ' réactualisatio de la grille
        ' ---------------------------
        SelectListeCategorie()
    End Sub

#End Region

#End Region

#End Region

#Region "Gestion des divers modes : Ajout/modif/aucun"

    ''' <summary>
    ''' The tab is marked loaded before its load runs.
    ''' </summary>
    Private Sub ChargeTabDivision()
        '   Indiquer que la tab est chargée
        ' -------------------------------
        tabDivision.SelectedTab.Tag = True
        Select Case tabDivision.SelectedTab.Key
            Case "Divisions"
                ChargeTabDivisions()
            Case "Niveaux"
                ChargeTabNiveaux()
            Case "Categories"
                ChargeTabCategories()
        End Select
        ModeControlDivision(False)
    End Sub

    ''' <summary>
    ''' En saisie, seul l'onglet en cours reste accessible, et l'établissement, la liste des élèves,
    ''' les changements d'établissement ou de niveau et l'impression sont bloqués.
    ''' </summary>
    Private Sub ModeControlDivision(ByVal bSaisie As Boolean)
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabDivision.Tabs
            If Not tab.Selected Then tab.Enabled = Not bSaisie
        Next
        cboEtab.Enabled = Not bSaisie
        cmdListeHote.Enabled = Not bSaisie
        cmdChangerEtab.Enabled = Not bSaisie
        cmdChangerNiveau.Enabled = Not bSaisie
        cmdImprimer.Enabled = Not bSaisie
        ModeSaisie = bSaisie
    End Sub

    ''' <summary>
    ''' Permet à chaque tabulation de se mettre à jour quand on charge une nouvelle fenetre
    ''' </summary>
    Private Sub ResetTab()
        Dim Tabs As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each Tabs In tabDivision.Tabs
            Tabs.Tag = False
        Next
        ' Every tab is marked stale so it reloads on its next visit. The current tab is marked
        ' loaded again, because the selection event does not fire for it and its grid was just
        ' refreshed by the caller.
        tabDivision.SelectedTab.Tag = True
    End Sub

#End Region

#Region "Procédures de chargement des tabs "

#Region "Tab Divisions"

    Private Sub ModeDivisions(ByVal Saisie As Boolean)
        cboEtab.Enabled = (Not Saisie)
    End Sub

    Private Sub ChargeTabDivisions()
        BoutonsDivision.ModeEdit = ModeEdit.Aucun
        grdDivision.ModeEdit = ModeEdit.Aucun

        ' Setting Checked raises CheckedChanged, which writes the same value back to ConfigTS. It
        ' applies it to Division_Lib only if the grid already has a band.
        chkShowComment.Checked = ConfigTS.Value("bShowCommentDivision", False)

        BoutonsDivision.AccesBoutons(Droit.Division)

        ' The division grid is not queried here. cboEtab_RowSelected fills it once a site row is
        ' selected.
        cboEtab.Init()
    End Sub

#Region "BDD"

    ''' <summary>
    ''' Récupérer la liste des grilles tarifaires
    ''' </summary>
    Private Sub SelectListeGrille()
        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        ' Construction de la requête
        ' --------------------------
        Dim sSql As String

        sSql = "SELECT Grille_Id, Grille_Lib "
        sSql += "FROM RTD_Grille "
        sSql += "ORDER BY Grille_Lib "

        ListGrille = VELRELIA.Global.Controls.RempliValueList(sSql, "Grille_Id", "Grille_Lib")
        ' The blank entry lets the user clear the tariff grid. Its value is -1 but its text " "
        ' trims to empty, so InsertDivision and UpdateDivision write Null for it.
        ListGrille.ValueListItems.Add(-1, " ")

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Récupérer la liste des division
    ''' </summary>
    Private Sub SelectListeDivision()
        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        ' Construction de la requête
        ' --------------------------
        Dim sSql As String

        sSql = "SELECT TSF_Division.Etab_Id, TSF_Etab.Etab_Nom, TSF_Division.Division_Id, TSF_Division.Division_DivCod, TSF_Division.Division_Lib, "
        sSql += vbTab & "TSF_Division.Niveau_Id, TSF_Niveau.Niveau_Lib, "
        ' NbHote counts only pupils whose Hote_Supprime is False. Delete and move are allowed only
        ' when it is 0.
        sSql += vbTab & "(SELECT COUNT(Division_Id) "
        sSql += vbTab & vbTab & "FROM TSF_Hote "
        sSql += vbTab & vbTab & "WHERE Hote_Supprime = False "
        sSql += vbTab & vbTab & "AND Division_Id = TSF_Division.Division_Id) AS NbHote, "
        sSql += vbTab & "TSF_Division.Grille_Id, "
        sSql += vbTab & "TSF_Division.Division_Sortante "
        sSql += "FROM TSF_Division "
        sSql += vbTab & "INNER JOIN TSF_Niveau ON TSF_Division.Niveau_Id = TSF_Niveau.Niveau_Id "
        sSql += vbTab & "INNER JOIN TSF_Etab ON TSF_Division.Etab_Id = TSF_Etab.Etab_Id "
        ' Only divisions of the site chosen in cboEtab are listed, so the Etab_Id in ORDER BY is
        ' constant and the rows come out in code order.
        sSql += "WHERE TSF_Division.Etab_Id = " & cboEtab.Value & " "
        ' The GROUP BY lists every selected column outside the subquery. A column added to the
        ' SELECT must also be added here.
        sSql += "GROUP BY TSF_Division.Etab_Id, TSF_Etab.Etab_Nom, TSF_Division.Division_Id, TSF_Division.Division_DivCod, TSF_Division.Division_Lib, TSF_Division.Niveau_Id, TSF_Division.Grille_Id, TSF_Niveau.Niveau_Lib, TSF_Division.Division_Sortante "
        sSql += "ORDER BY TSF_Division.Etab_Id, TSF_Division.Division_DivCod "

        grdDivision.BeginUpdate()

        ' (sSQL,bSetOrder, bresizecol, bautoresizecol, bClsSaisieEnabled)
        grdDivision.RempliGrid(sSql, True, False, False, False)
        ' Column settings need the columns created by RempliGrid. BeginUpdate and EndUpdate avoid
        ' a repaint for each change.
        ModifGridDivision()

        grdDivision.EndUpdate()


        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    Private Sub InsertDivision()
        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        Dim sSQL As String
        ' The row to insert is taken as the last grid row, which holds only while the row added by
        ' BoutonsDivision_AjouterClick is still last.
        Dim dg As Infragistics.Win.UltraWinGrid.UltraGridRow = grdDivision.Rows(grdDivision.Rows.Count - 1)

        ' Construction de la requête d'insertion
        ' --------------------------------------
        sSQL = "INSERT INTO TSF_Division "
        sSQL += "(Division_Id, Etab_Id, Niveau_Id, Grille_Id, Division_DivCod, Division_Lib, Division_Sortante) "
        sSQL += "VALUES ("
        ' Division_Id is not read from the grid. NextId('TSF_Division') supplies it in the
        ' statement itself.
        sSQL += "NextId('TSF_Division'), "
        sSQL += cboEtab.Value & ", "
        sSQL += dg.Cells("Niveau_Id").Value & ", "

        ' Null is written when the tariff grid column is hidden or its text is blank, including
        ' the -1 entry.
        If grdDivision.Bands(0).Columns("Grille_Id").Hidden OrElse dg.Cells("Grille_Id").Text.Trim = "" Then
            sSQL += "Null, "
        Else
            sSQL += dg.Cells("Grille_Id").Value & ", "
        End If

        sSQL += Conversion.Convert.ToTxtBDD(dg.Cells("Division_DivCod").Text) & ", "
        sSQL += Conversion.Convert.ToTxtBDD(dg.Cells("Division_Lib").Text) & ", "
        ' The Boolean is concatenated through its string form, True or False.
        sSQL += dg.Cells("Division_Sortante").Value & " "
        sSQL += ")"

        If Not BDD.ExecuteInsert(sSQL) Then
            ' Erreur
            ' ------
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Fin attente
            ' -----------
            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        ' Réactualise la grille
        ' ---------------------
        SelectListeDivision()

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Système de mise à jour de la base n'utilisant pas la fonction de mise à jour du TSGlobal, 
    ''' due à la liaison particulière de la grièe TSF_Division avec le TSGlobal
    ''' </summary>
    Private Sub UpdateDivision()
        Dim sSQL As String
        Dim dg As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        ' One connection is opened for the whole batch, and only rows with DataChanged are
        ' written.
        If BDD.Open() Then
            For Each dg In grdDivision.Rows
                If dg.DataChanged Then
                    ' Construction de la requête de mise à jour
                    ' -----------------------------------------
                    sSQL = "UPDATE TSF_Division "
                    sSQL += "SET "
                    sSQL += "Niveau_Id = " & dg.Cells("Niveau_Id").Value & ", "

                    ' While the Grille_Id column is hidden, every changed row that is saved gets
                    ' Grille_Id = Null, whatever value it held before.
                    If grdDivision.Bands(0).Columns("Grille_Id").Hidden OrElse dg.Cells("Grille_Id").Text.Trim = "" Then
                        sSQL += "Grille_Id = Null, "
                    Else
                        sSQL += "Grille_Id = " & dg.Cells("Grille_Id").Value & ", "
                    End If

                    sSQL += "Division_DivCod = " & Conversion.Convert.ToTxtBDD(dg.Cells("Division_DivCod").Text) & ", "
                    sSQL += "Division_Lib = " & Conversion.Convert.ToTxtBDD(dg.Cells("Division_Lib").Text) & ", "
                    sSQL += "Division_Sortante = " & dg.Cells("Division_Sortante").Value & " "
                    sSQL += "WHERE Division_Id = " & dg.Cells("Division_Id").Text & " "

                    ' At the first failed row the loop stops. Rows written before it keep their
                    ' new values, and the grid is not reloaded.
                    If Not BDD.ExecuteUpdate(sSQL, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Fin attente
                        ' -----------
                        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
                        Exit Sub
                    End If

                End If
            Next
            If Not BDD.Close() Then
                ' ERREUR flux
                ' -----------
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                ' On actualise la liste
                ' ---------------------
                SelectListeDivision()
            End If
        Else
            ' ERREUR flux
            ' -----------
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

    Private Sub DeleteDivision()
        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        Dim sSql As String

        sSql = "DELETE "
        sSql += "FROM TSF_Division "
        ' The division deleted is the first selected row, identified by its Division_Id.
        sSql += "WHERE Division_Id = " & grdDivision.Selected.Rows(0).Cells("Division_Id").Text & " "

        ' Exécute la requête
        ' ------------------
        If Not BDD.ExecuteDelete(sSql) Then
            ' Erreur
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Ajoute un événement
            Evenement.SetEvenSoft(Acte.SupprDiv, "Suppression de la division " & grdDivision.Selected.Rows(0).Cells("Division_Divcod").Text)
            ' Grille
            ' --------------------------------------------------------
            grdDivision.ActiveRowSave()
            ' The event text above reads the selected row before this reload replaces the rows.
            SelectListeDivision()
            grdDivision.ActiveRowRestaure()
        End If

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

#End Region

#Region "Grille"

    Private Sub ModifGridDivision()
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        ' Formatage des colonnes
        ' ----------------------
        With grdDivision.Bands(0)
            ' Renommer les entêtes
            ' --------------------
            For Each col In .Columns
                col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
            Next

            ' Modifier le nom des colonnes
            ' ----------------------------
            .Columns("Niveau_Id").Header.Caption = rmLibelle.GetString(Name & ".niveau_lib")

            ' Cacher la colonne
            ' -----------------
            .Columns("Division_Id").Hidden = True
            ' Pour Se débarrasser de l'afichage du champs Comment : Si autre champ à sauvegarder, modifier son nom de colonne
            .Columns("Division_Lib").Hidden = Not chkShowComment.Checked
            ' Tailles
            ' -------
            .Columns("Division_Divcod").MaxLength = 50
            ' The comment is limited to 20 characters, against 50 for the code.
            .Columns("Division_Lib").MaxLength = 20

            ' The drop-down shows the level label for the stored Niveau_Id and accepts only listed
            ' values. That is why Niveau_Lib is hidden and the column takes the niveau_lib
            ' caption.
            .Columns("Niveau_Id").ValueList = ListNiveau
            .Columns("Niveau_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns("Niveau_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            ' Cette colonne pas besoin pour cette table mais afichage du niveau different que celui de la base
            .Columns("Niveau_Lib").Hidden = True

            .Columns("Etab_Id").Hidden = True
            .Columns("Etab_Nom").Hidden = True
            .Columns("NbHote").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

            .Columns("Grille_Id").ValueList = ListGrille
            .Columns("Grille_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns("Grille_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            ' Formatage
            ' ---------
            .Columns("Division_DivCod").Width = 75
            .Columns("Division_Lib").Width = 125
            .Columns("Niveau_Id").Width = 80
            .Columns("Division_Sortante").Width = 50
            .Columns("NbHote").Width = 50
            .Columns("Grille_Id").Width = 90


            ' NbHote is computed by the query and is read-only.
            .Columns("NbHote").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

            ' The tariff grid column is shown only when ListAppli(5) is active. This same flag
            ' decides whether Grille_Id is saved or set to Null.
            .Columns("Grille_Id").Hidden = Not ListAppli(5).IsActivate

        End With

        ' With ResizeAllColumns set after the widths, those widths act as relative shares of the
        ' grid width.
        grdDivision.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' Contrôle de saisie
    ''' </summary>
    ''' <returns>True la saisie est valide sinon False</returns>
    Private Function IsSaisieValideDivision() As Boolean
        Dim dg As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim iInd As Int32

        For Each dg In grdDivision.Rows

            ' Every row is checked, not only the new or changed one, so an existing row with an
            ' empty code also blocks saving.
            If dg.Cells("Division_DivCod").Text.Trim = String.Empty Then
                grdDivision.CellFocus(dg.Cells("Division_DivCod"), "La division doit être renseignée. Elle est utilisée dans tous les états")
                Return False
            End If

            If dg.Cells("Niveau_Id").Text.Trim = String.Empty Then
                grdDivision.CellFocus(dg.Cells("Niveau_Id"), "Le niveau doit être renseigné")
                Return False
            End If

            iInd = 0
            ' Each pair of rows is compared once, since the inner loop starts after the current
            ' row. The match is exact on the untrimmed code, so "6A" and "6a" both pass.
            For iInd = dg.Index + 1 To grdDivision.Rows.Count - 1
                If dg.Cells("Division_Divcod").Text = grdDivision.Rows(iInd).Cells("Division_Divcod").Text Then
                    'Erreur Double division
                    MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxExisteDivision"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    ' Activer la ligne défaillante
                    ' ----------------------------
                    dg.Activate()

                    Return False
                End If
            Next

        Next

        Return True
    End Function

    ''' <summary>
    ''' The copy holds every column of the grid's data source, hidden ones included. Later changes
    ''' to the grid do not reach the printed data.
    ''' </summary>
    Private Function EditionDivision() As DataSet
        Dim ds As New DataSet
        Dim dt As DataTable
        ' New datatable
        dt = CType(grdDivision.DataSource, DataTable).Copy()
        ds.Tables.Add(dt)
        Return ds
    End Function

#End Region

#End Region

#Region "Tab Niveau"

    ' Charge Tab Niveau
    Private Sub ChargeTabNiveaux()
        BoutonsNiveau.ModeEdit = ModeEdit.Aucun
        grdNiveau.ModeEdit = ModeEdit.Aucun

        ' Authorisation utiliser sur les boutons
        ' --------------------------------------
        BoutonsNiveau.AccesBoutons(Droit.Division)

        SelectListeNiveau()
    End Sub

#Region "BDD"

    Private Sub SelectListeNiveau()
        Dim sSql As String

        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        ' Construction de la requête
        ' --------------------------
        sSql = "SELECT Niveau_Id, Niveau_Lib, Categorie_Id "
        sSql += "FROM TSF_Niveau "
        ' The same query fills ListNiveau, used by the division grid, and grdNiveau, so both list
        ' levels in Niveau_Id order.
        sSql += "ORDER BY Niveau_Id "

        ' Init de ListNiveau qui gère la liste déroulante en fonction du libellé 
        ' -----------------------------------------------------------------------
        ListNiveau = VELRELIA.Global.Controls.RempliValueList(sSql, "Niveau_Id", "Niveau_Lib")

        ' Ensuite Grille niveau
        ' ---------------------
        grdNiveau.BeginUpdate()
        ' (sSQL,bSetOrder, bresizecol, bautoresizecol, bClsSaisieEnabled)
        grdNiveau.RempliGrid(sSql, True, False, False, False)
        ModifGridNiveau()
        grdNiveau.EndUpdate()

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

    Private Function ListCategorie() As Infragistics.Win.ValueList
        Dim ListCategories As New Infragistics.Win.ValueList
        Dim sSql As String


        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)


        sSql = "  SELECT Categorie_Id"
        sSql += " FROM ELRETRA_Categorie"
        sSql += " ORDER BY Categorie_Id"

        ListCategories = VELRELIA.Global.Controls.RempliValueList(sSql, "Categorie_Id", "Categorie_Id")

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

        Return ListCategories

    End Function

    Private Sub UpdateNiveau()
        Dim sSQL As String
        Dim dg As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        If BDD.Open() Then
            ' Only changed rows are written. Niveau_Id is the key and is never edited, since the
            ' column is hidden.
            For Each dg In grdNiveau.Rows
                If dg.DataChanged Then
                    ' Construction de la requête de mise à jour
                    ' -----------------------------------------
                    sSQL = "UPDATE TSF_Niveau "
                    sSQL += "SET "
                    sSQL += "Niveau_Lib = " & Conversion.Convert.ToTxtBDD(dg.Cells("Niveau_Lib").Text) & ", "
                    sSQL += "Categorie_Id = " & Conversion.Convert.ToTxtBDD(dg.Cells("Categorie_Id").Text) & " "
                    sSQL += "WHERE Niveau_Id = " & dg.Cells("Niveau_Id").Text & " "

                    If Not BDD.ExecuteUpdate(sSQL, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Fin attente
                        ' -----------
                        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
                        Exit Sub
                    End If

                End If
            Next
            If Not BDD.Close() Then
                ' ERREUR flux
                ' -----------
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                ' On actualise la liste
                ' ---------------------
                SelectListeNiveau()
            End If
        Else
            ' ERREUR flux
            ' -----------
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region "Grille"

    Private Sub ModifGridNiveau()
        ' Parcours des colonnes pour mettre les caption avec les libellés
        ' ---------------------------------------------------------------
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each col In grdNiveau.Bands(0).Columns
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
        Next
        ' The category column is shown under the same ListAppli(11) flag that shows the Categories
        ' tab.
        grdNiveau.Bands(0).Columns("Niveau_Id").Hidden = True
        ' Controle pour savoir si on fait apparaitre la categorie de niveau ou pas 
        grdNiveau.Bands(0).Columns("Categorie_Id").Hidden = Not ListAppli(11).IsActivate

        grdNiveau.Bands(0).Columns("Niveau_Lib").MaxLength = 10


        ' Largeur et liste des catégories
        ' -------------------------------
        grdNiveau.Bands(0).Columns("Niveau_Lib").Width = 200
        grdNiveau.Bands(0).Columns("Categorie_Id").Width = 70
        ' The category list is queried again each time the level grid is refilled, so new
        ' categories appear after a reload.
        grdNiveau.Bands(0).Columns("Categorie_Id").ValueList = ListCategorie()
        grdNiveau.Bands(0).Columns("Categorie_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        grdNiveau.Bands(0).Columns("Categorie_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        grdNiveau.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

    End Sub

    ''' <summary>
    ''' Contrôle de saisie
    ''' </summary>
    ''' <returns>True la saisie est valide sinon False</returns>
    Private Function IsSaisieValideNiveau() As Boolean
        Dim dg As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        For Each dg In grdNiveau.Rows
            ' The only rule for levels is a non-empty label. The first row that breaks it gets the
            ' focus.
            If dg.Cells("Niveau_Lib").Text.Trim = String.Empty Then
                grdNiveau.CellFocus(dg.Index, "Niveau_Lib")
                Return False
            End If

        Next

        Return True
    End Function


#End Region

#End Region

#Region "Tab Categorie"

    ''' <summary>
    ''' Charge la tab Catégorie
    ''' </summary>
    Private Sub ChargeTabCategories()
        ' Initialisation des boutons
        ' --------------------------
        BoutonsCategorie.ModeEdit = ModeEdit.Aucun
        grdCategorie.ModeEdit = ModeEdit.Aucun

        ' Accès à la tab
        ' --------------
        Autorisation.AccesTab(Droit.Categorie, tabDivision.Tabs("Categories"))
        ' Authorisation d'utilisation des boutons
        ' ---------------------------------------
        BoutonsCategorie.AccesBoutons(Droit.Categorie)

        SelectListeCategorie()

    End Sub

#Region "BDD"


    Private Sub SelectListeCategorie()
        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        ' Constuction de la requête
        ' -------------------------
        Dim sSql As String
        ' Cat_Id_Initial duplicates Categorie_Id so the stored code survives edits in the grid.
        ' Liste_Niveaux starts empty and is filled row by row in RemplitListeNiveaux. Bloque is
        ' true when at least one ELRETRA_Forfait row uses the category; the LEFT JOIN gives a count of
        ' 0, and so false, for a category with no forfait.
        sSql = "SELECT ELRETRA_Categorie.Categorie_Id AS Cat_Id_Initial, ELRETRA_Categorie.Categorie_Id, "
        sSql += vbTab & "ELRETRA_Categorie.Categorie_Lib, ''::Text As Liste_Niveaux, "
        sSql += vbTab & "(COUNT (ELRETRA_Forfait.Forfait_Id)>0) AS Bloque "
        sSql += "FROM ELRETRA_Categorie "
        sSql += vbTab & "LEFT JOIN ELRETRA_Forfait ON ELRETRA_Categorie.Categorie_Id = ELRETRA_Forfait.Categorie_Id "
        ' The GROUP BY uses the output names Cat_Id_Initial and Liste_Niveaux given in the SELECT.
        sSql += vbTab & "GROUP BY Cat_Id_Initial, ELRETRA_Categorie.Categorie_Id, ELRETRA_Categorie.Categorie_Lib, Liste_Niveaux "
        sSql += vbTab & "ORDER BY ELRETRA_Categorie.Categorie_Id "

        grdCategorie.BeginUpdate()
        ' (sSQL,bSetOrder, bresizecol, bautoresizecol, bClsSaisieEnabled)
        grdCategorie.RempliGrid(sSql, True, False, False, False)
        ' The list of levels is filled and the grid rebound before ModifGridCategorie, so the
        ' column settings apply to the rebound band.
        RemplitListeNiveaux()
        ' Mode des cellules affichées
        ' ---------------------------
        ModifGridCategorie()
        grdCategorie.EndUpdate()

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

    Private Sub RemplitListeNiveaux()
        Dim dt As DataTable
        Dim dr As DataRow
        Dim ds As DataSet

        ' The loop writes into the grid's own DataTable. The rebind below makes the filled
        ' Liste_Niveaux appear.
        dt = CType(grdCategorie.DataSource, DataTable)

        ' remplissage de la dataset
        ' -------------------------
        ds = Nothing
        dr = Nothing

        ' Parcours des lignes du DataTable
        ' --------------------------------
        For Each drCat As DataRow In dt.Rows

            ds = Nothing

            ' toutes les classes attachées à une categorie de classe donnée
            Dim sSql As String
            sSql = "  SELECT Niveau_Lib"
            sSql += " FROM TSF_Niveau"
            ' Levels are matched on the stored code, Cat_Id_Initial, and listed in Niveau_Id
            ' order.
            sSql += " WHERE Categorie_Id = " & Conversion.Convert.ToTxtBDD(drCat("Cat_Id_Initial"))
            sSql += " ORDER BY Niveau_Id"


            ' Exécution de la requête de sélection
            ' -------------------------------------
            If Not BDD.ExecuteSelect(sSql, "LstNiveaux", ds) Then
                ' Message d'erreur
                ' ----------------
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Remplissage de la liste des classes
            ' -----------------------------------
            If ds.Tables("LstNiveaux").Rows.Count > 0 Then
                For Each dr In ds.Tables("LstNiveaux").Rows

                    ' Labels are joined with a comma and a space. Levels "6e" and "5e" give "6e,
                    ' 5e". A category with no level keeps an empty string.
                    If drCat("Liste_Niveaux").ToString <> "" Then
                        drCat("Liste_Niveaux") &= ", "
                    End If

                    drCat("Liste_Niveaux") &= dr("Niveau_Lib").ToString
                Next
            End If
        Next

        ' Mise à jour du datasource
        ' -------------------------
        grdCategorie.DataSource = dt
        grdCategorie.DataBind()

    End Sub

    Private Sub ModifGridCategorie()
        ' Parcours des colonnes pour mettre les caption avec les libellés
        ' ---------------------------------------------------------------
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        With grdCategorie.Bands(0)

            For Each col In .Columns
                col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
            Next

            ' Cat_Id_Initial and Bloque stay in the band for the update key and the edit lock, but
            ' are not shown.
            .Columns("Cat_Id_Initial").Hidden = True
            .Columns("Bloque").Hidden = True

            .Columns("Liste_Niveaux").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

            ' A category code is one character. The '>' in the mask turns it to upper case.
            .Columns("Categorie_Id").MaxLength = 1
            .Columns("Categorie_Lib").MaxLength = 20

            ' Saisie d'une lettre majuscule
            .Columns("Categorie_Id").MaskInput = ">A<"
            .Columns("Categorie_Id").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            .Columns("Categorie_Id").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

            ' Largeur
            ' -------
            .Columns("Categorie_Id").Width = 50
            .Columns("Categorie_Lib").Width = 150
            .Columns("Liste_Niveaux").Width = 200

        End With
        grdCategorie.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' Contrôle de saisie
    ''' </summary>
    ''' <returns>True la saisie est valide sinon False</returns>
    Private Function IsSaisieValideCategorie() As Boolean
        Dim i As Int32 = 0
        Dim j As Int32 = 0

        ' Empty code or label blocks saving for any row, not only the edited one.
        For i = 0 To grdCategorie.Rows.Count - 1
            With grdCategorie.Rows(i)
                ' Contrôle de la cellule code
                ' ---------------------------
                If .Cells("Categorie_Id").Text = "" Then
                    grdCategorie.CellFocus(.Cells("Categorie_Id"), "Un code doit être saisi")
                    Return False
                End If

                If .Cells("Categorie_Lib").Text = "" Then
                    grdCategorie.CellFocus(.Cells("Categorie_Lib"), "Un libellé doit être saisi")
                    Return False
                End If

                Dim sCat_Id As String = .Cells("Categorie_Id").Text
                Dim sLibelle As String = .Cells("Categorie_Lib").Text


                ' La boucle suivante est sans effet si i = grdCategorie.Rows.Count - 1
                ' fin d'un recherche : pour chaque ligne existant après la ligne courante
                For j = i To grdCategorie.Rows.Count - 1
                    If .Index <> grdCategorie.Rows(j).Index Then
                        ' Each row is checked case-insensitively against every later row, on the
                        ' new code, the original code and the label. Comparing with Cat_Id_Initial
                        ' refuses a swap in one save: row A renamed B and row B renamed A fails
                        ' because B is still the second row's original code.
                        If grdCategorie.Rows(j).Cells("Categorie_Id").Text.ToUpper = sCat_Id.ToUpper OrElse
                            grdCategorie.Rows(j).Cells("Cat_Id_Initial").Text.ToUpper = sCat_Id.ToUpper OrElse
                            grdCategorie.Rows(j).Cells("Categorie_Lib").Text.ToUpper = sLibelle.ToUpper Then
                            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxCategorieExiste"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            grdCategorie.CellFocus(i, "Categorie_Id")
                            Return False
                        End If
                    End If
                Next
            End With
        Next

        Return True
    End Function

#End Region

#End Region

#Region "TSF_Categorie"

    ''' <summary>
    ''' A category can be deleted only when no forfait and no level in TSF_Niveau use it.
    ''' </summary>
    Private Function IsSupprimableCategorie() As Boolean
        Dim ds As New DataSet
        Dim sSql As String

        ' A category used by a forfait is refused before any query is run.
        If grdCategorie.Selected.Rows(0).Cells("Bloque").Value Then
            ' On a vérifié que la catégorie n'est pas associée à un forfait
            ' -------------------------------------------------------------
            Return False
        End If


        ' pas de forfait
        ' --------------
        sSql = "SELECT COUNT(Categorie_Id) AS Nb "
        sSql += "FROM TSF_Niveau "
        sSql += "WHERE Categorie_Id = " & Conversion.Convert.ToTxtBDD(grdCategorie.Selected.Rows(0).Cells("Categorie_Id").Value) & " "

        ' Exécution de la requête de sélection
        ' -------------------------------------
        If Not BDD.ExecuteSelect(sSql, "CategoriesELRETRA", ds) Then
            ' Message d'erreur
            ' ----------------
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failed count counts as not deletable, so the caller shows its cannot-delete
            ' message after the error message.
            Return False
        End If

        ' Il faut qu'il y ait 0 niveau pour pouvoir supprimer la catégorie
        ' ----------------------------------------------------------------
        Return (ds.Tables(0).Rows(0)("Nb") = 0)

    End Function


#Region "BDD"

    ''' <summary>
    ''' The function returns False, its default, on an empty field or a failed insert.
    ''' BoutonsCategorie_ValiderClick then exits and leaves the grid in edit mode.
    ''' </summary>
    Private Function InsertCategorie() As Boolean

        ' The new category is the last grid row, where BoutonsCategorie_AjouterClick appended it.
        Dim dr As Infragistics.Win.UltraWinGrid.UltraGridRow = grdCategorie.Rows(grdCategorie.Rows.Count - 1)
        Dim sSql As String

        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        ' Contrôle de la saisie
        ' ---------------------

        If dr.Cells("Categorie_Id").Text = "" Then
            grdCategorie.CellFocus(grdCategorie.Rows.Count - 1, "Categorie_Id")
            Return False
        End If

        If dr.Cells("Categorie_Lib").Text = "" Then
            grdCategorie.CellFocus(grdCategorie.Rows.Count - 1, "Categorie_Lib")
            Return False

        End If

        sSql = " INSERT INTO ELRETRA_Categorie ("
        sSql += "Categorie_Id, "
        sSql += "Categorie_Lib "
        sSql += ") "
        sSql += "VALUES ("
        sSql += Conversion.Convert.ToTxtBDD(dr.Cells("Categorie_Id").Value) & ", "
        sSql += Conversion.Convert.ToTxtBDD(dr.Cells("Categorie_Lib").Value) & ") "

        If Not BDD.ExecuteInsert(sSql) Then
            ' Message d'erreur
            ' ----------------
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Actualiser l'affichage de la grille
            ' -----------------------------------
            SelectListeCategorie()
            ' True is set only after the insert and the reload succeed.
            InsertCategorie = True
        End If

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Function

    ''' <summary>
    ''' Système de mise à jour se basant sur les modifications dans la liste de correspondance, et non pas sur 
    ''' les modifications dans la grille elle-même
    ''' </summary>
    Private Function UpdateCategorie() As Boolean

        Dim sSql As String = ""
        Dim i As Int32 = 0
        Dim bErreurSaisie As Boolean = False

        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        ' Ouverture d'un flux
        ' -------------------
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' Va chercher les modifications dans la grille pour les sauvegarder
            ' ------------------------------------------------------------------
            For i = 0 To grdCategorie.Rows.Count - 1
                With grdCategorie.Rows(i)

                    ' test si modification
                    ' --------------------
                    If .DataChanged Then
                        ' Contrôle du code
                        ' ----------------
                        If .Cells("Categorie_Id").Text = "" Then
                            grdCategorie.CellFocus(.Index, "Categorie_Id")
                            bErreurSaisie = True
                            Return False
                        End If

                        ' Contrôle du libellé
                        ' -------------------
                        If .Cells("Categorie_Lib").Text = "" Then
                            grdCategorie.CellFocus(.Index, "Categorie_Lib")
                            bErreurSaisie = True
                            ' Leaving the loop here, rather than returning, lets the connection be
                            ' closed. bErreurSaisie then skips the reload and the function returns
                            ' False. Rows before this one are already updated.
                            Exit For
                        End If

                        ' Construction de la requête de mise à jour
                        ' -----------------------------------------
                        sSql = "  UPDATE ELRETRA_Categorie"
                        sSql += " SET"
                        sSql += " Categorie_Id = " & Conversion.Convert.ToTxtBDD(.Cells("Categorie_Id").Value)
                        sSql += ",Categorie_Lib = " & Conversion.Convert.ToTxtBDD(.Cells("Categorie_Lib").Value)
                        ' The WHERE uses Cat_Id_Initial, the code as read from the database, so
                        ' that a row whose Categorie_Id was retyped still finds its record. The
                        ' SET then renames the key.
                        sSql += " WHERE Categorie_Id = " & Conversion.Convert.ToTxtBDD(.Cells("Cat_Id_Initial").Value)

                        ' Exécution de la requête de mise à jour
                        ' --------------------------------------
                        If Not BDD.ExecuteUpdate(sSql, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Fin attente
                            ' -----------
                            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
                            Exit Function
                        End If
                    End If
                End With

            Next

            ' Fermeture du flux
            ' -----------------
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Actualiser l'affichage de la grille
                ' -----------------------------------
                If bErreurSaisie = False Then
                    SelectListeCategorie()
                    UpdateCategorie = True
                End If
            End If
        End If
        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Function

    Private Sub DeleteCategorie()
        Dim ds As New DataSet
        Dim sSql As String = ""

        ' Attente
        ' -------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        ' Suppression du code cat
        ' -----------------------
        sSql = "  DELETE"
        sSql += " FROM ELRETRA_Categorie"
        sSql += " WHERE Categorie_Id = " & Conversion.Convert.ToTxtBDD(grdCategorie.Selected.Rows(0).Cells("Categorie_Id").Text)

        ' Exécute la requête
        ' ------------------
        If Not BDD.ExecuteDelete(sSql) Then
            ' Erreur
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else
            ' grille
            ' --------------------------------------------------------
            grdCategorie.ActiveRowSave()
            SelectListeCategorie()
            grdCategorie.ActiveRowRestaure()
        End If

        ' Fin attente
        ' -----------
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

#End Region

#End Region

#End Region

#Region "Procédure principale de chargement de tabDivision"
    Public Overrides Sub ChargeFeuille()

        ' Si un seul établissement : Ne pas faire apparaitre le bouton 'Changer établissement'
        If ListEtabConfig.Count > 1 Then
            ' Moving a division needs another site, so the button shows only with more than one
            ' configured site.
            cmdChangerEtab.Visible = True
        Else
            cmdChangerEtab.Visible = False
        End If

        'Si la tab Catégorie n'est pas active : Ne pas la faire apparaitre dans le TabMenu Divisions
        tabDivision.Tabs("Categories").Visible = ListAppli(11).IsActivate

        '   Indiquer que la tab est chargée
        ' -------------------------------
        tabDivision.Tabs("Divisions").Tag = True

        ' Si non chargé, le créer si activation de la feuille
        ' ------------------------------------------------
        tabDivision.Tabs("Divisions").Selected = True

        ' The Tag set just above makes the selection event skip the Divisions tab, so it is loaded
        ' once here and not twice.
        ChargeTabDivision()

        ResetTab()

        ' Idendique à ce qu'il y a dans le designer
        ' -----------------------------------------
        Visible = True
        Focus()

    End Sub

    Public Sub AfficheCategorie()
        ' Selecting the tab raises SelectedTabChanged, which loads the tab if it is stale. The
        ' handler is attached in Load, so this works only after Load.
        tabDivision.SelectedTab = tabDivision.Tabs("Categories")
    End Sub

#End Region

End Class
