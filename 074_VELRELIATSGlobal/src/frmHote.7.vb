' Handles the interface events of the host record form. Covered here are biometric enrollment, the
' alert and info images that jump to a tab page, the record panel colour for pass cards, the
' printout of record events, group editing and opposition grid editing. Navigation handlers select
' a page on the outer tabHote control and one on a nested tab control (tabGeneral,
' tabConfiguration, or the self control's tabs). Edit cycles share one pattern: Add or Modify
' calls ValideControlHote(True), and Validate or Cancel calls ValideControlHote(False). Most
' handlers read the shared form state _Hote_Id, _Hote_EleCom, ModeSaisie and the Variables
' settings; tab pages are loaded lazily when their Tag is not True.
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports VELRELIA.Data
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Config
Imports VELRELIA.Crystal
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.TSCompta
Imports VELRELIA.Global
Imports VELRELIA.Validation
Imports VELRELIA.Environnement.Utilisateur
Imports VELRELIA.Passe

Partial Public Class frmHote
    Inherits FormTS


#Region "Biometrie"
    ''' <summary>
    ''' Runs only when the UseBiometrie parameter is true and iBiometriePic is above zero. txtCarte
    ''' must parse to a positive integer: "abc" or "0" shows the message asking for a hand number,
    ''' while "42" goes on to enrollment.
    ''' </summary>
    Private Sub imgBiometrie_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBiometrieOk.DoubleClick, imgBiometrieKo.DoubleClick
        Dim _Result As Boolean
        Dim _Carte As Integer
        If CBool(Variables.ListParametre("UseBiometrie").Parametre_Valeur) Then
            If Variables.ConfigTS.Value("iBiometriePic", 0) > 0 Then
                _Result = Integer.TryParse(txtCarte.Text, _Carte)
                If _Result AndAlso _Carte > 0 Then
                    ' The port name comes from iBiometrieCOM, with 1 as the default, so a setting
                    ' of 3 gives "COM3". Opening and closing the port at once tests that it can be
                    ' taken before the enroller dialog uses it. A busy port makes Open throw
                    ' UnauthorizedAccessException, which is reported below.
                    Try
                        'Test si l'accès au port COM est possible
                        Using _biometrieCOM As New System.IO.Ports.SerialPort("COM" & CStr(Variables.ConfigTS.Value("iBiometrieCOM", 1)))
                            _biometrieCOM.Open()
                            _biometrieCOM.Close()
                        End Using
                        ' The enroller receives the port number, the iBiometriePic setting with
                        ' "|0" appended (a setting of 2 gives "2|0") and the current host id.
                        Using _frmBiometrieEnroller As New frmBiometrieEnroller(CInt(Variables.ConfigTS.Value("iBiometrieCOM", 1)), CStr(Variables.ConfigTS.Value("iBiometriePic", 0)) & "|0", Nothing, _Hote_Id)
                            _frmBiometrieEnroller.ShowDialog(Me)
                        End Using
                        ' After the dialog closes, the biometric status image is refreshed for the
                        ' card number parsed above.
                        GererImageBiometrie(_Carte)
                    Catch ex As UnauthorizedAccessException 'Access to the port is denied. The port is currently in use or a file mapping operation was not successful. To prevent the error, use a different serial port. 
                        MessageBox.Show("Le port COM" & CStr(Variables.ConfigTS.Value("iBiometrieCOM", 1)) & " est actuellement utilisé." & vbCrLf & "Cela est peut-être dû au fait que le Self est lancé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Catch ex As Exception

                    End Try
                Else
                    MessageBox.Show("Vous devez renseigner un numéro de main avant de pouvoir l'enrôler.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If
    End Sub
#End Region

#Region "Double Click pour accèder à un onglet en cliquant sur l'image d'alerte"

    ''' <summary>
    ''' Skipped while ModeSaisie is true, so the visible page never changes during data entry. The
    ''' outer Configuration tab is selected before the inner page.
    ''' </summary>
    Private Sub imgAlertOpposition_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAlertOpposition.DoubleClick, imgAlertOppositionFutur.DoubleClick
        If Not ModeSaisie Then
            tabHote.Tabs("Configuration").Selected = True
            tabConfiguration.Tabs("Opposition").Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Same guard as above; jumps to the record information page of the Identite tab.
    ''' </summary>
    Private Sub imgAlertBloque_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAlertBloque.DoubleClick
        If Not ModeSaisie Then
            tabHote.Tabs("Identite").Selected = True
            tabGeneral.Tabs("InfosFiche").Selected = True
        End If
    End Sub
    Private Sub imgAlertPrelev_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAlertPrelev.DoubleClick
        If Not ModeSaisie Then
            tabHote.Tabs("Configuration").Selected = True
            tabConfiguration.Tabs("RIB").Selected = True
        End If
    End Sub
#End Region

#Region "Controle Fiche Hote"

    ''' <summary>
    ''' While the mouse is held on grpFiche outside entry mode, the modify button turns salmon.
    ''' MouseUp below restores the form colour whatever the mode.
    ''' </summary>
    Private Sub grpFiche_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grpFiche.MouseDown
        If Not ModeSaisie Then
            cmdModifierHote.BackColor = Color.LightSalmon
        End If
    End Sub

    Private Sub grpFiche_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grpFiche.MouseUp
        cmdModifierHote.BackColor = Me.BackColor
    End Sub

    ''' <summary>
    ''' The boy and girl images are hidden while the sex option control is shown. When that control
    ''' is hidden, optEleSexeRefresh decides which image appears.
    ''' </summary>
    Private Sub optEleSexe_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEleSexe.VisibleChanged
        If optEleSexe.Visible Then
            imgGarcon.Visible = False
            imgFille.Visible = False
        Else
            optEleSexeRefresh()
        End If
    End Sub

    ''' <summary>
    ''' The link's Visited flag mirrors whether the host is in the basket. Each click flips the
    ''' flag, adds or removes the host id as a string, then ModeControlPanier refreshes the basket
    ''' controls.
    ''' </summary>
    Private Sub lnkAjouterPanier_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAjouterPanier.LinkClicked
        If e.Link.Visited Then
            e.Link.Visited = False
            Variables.Panier.RemoveFromPanier(_Hote_Id.ToString)
        Else
            e.Link.Visited = True
            Variables.Panier.AddToPanier(_Hote_Id.ToString)
        End If
        ModeControlPanier()
    End Sub

    Private Sub lnkTranche_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTranche.LinkClicked
        ' Both the Tranche and LecteurPartiel rights are required. AndAlso skips the second check
        ' when the first fails.
        If AccesControl(Droit.Tranche, lnkTranche, True) AndAlso AccesControl(Droit.LecteurPartiel, lnkTranche, True) Then
            Dim _FrmInfosFoyer As New frmInfosFoyer
            _FrmInfosFoyer.Hote_Id = _Hote_Id

            ' Only an OK result refreshes the self balance and self tab and then applies
            ' retroactive handling to self passages.
            If _FrmInfosFoyer.ShowDialog() = DialogResult.OK Then
                AffichSoldeSelf()
                ChargeTabPageSelf()
                ' Retroactive handling is on only when the GestionGroupeElevesComptas specificity
                ' is used, the host is not an Eleve and the mode is Externe. A Commerçant in
                ' Externe mode with the specificity gives True; an Eleve always gives False.
                Dim _GererRetroactif As Boolean = False
                If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.GestionGroupeElevesComptas) Then
                    If _Hote_EleCom <> TypeHote.Eleve Then
                        _GererRetroactif = (cboMode.Value = Mode.Externe)
                    End If
                End If
                GererRetroactifSurPassagesSelf(_GererRetroactif)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Reselects the current host in the host list when the filter selection changes.
    ''' </summary>
    Private Sub filterHote_SelectChanged()
        SelectListeHote(_Hote_Id, False)
    End Sub


    ''' <summary>
    ''' Lazy loading: the selected page is loaded when its Tag is Nothing or False, and only once a
    ''' host is loaded (_Hote_Id nonzero).
    ''' </summary>
    Private Sub tabGeneral_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        If _Hote_Id <> 0 Then
            'Onglet non chargé
            If tabGeneral.SelectedTab.Tag Is Nothing OrElse Not tabGeneral.SelectedTab.Tag Then
                ChargeTabGeneral()
            End If
        End If
    End Sub

    Private Sub ctrlHoteIdentite_HotePhotoImage(ByVal imgFile As String, ByVal FromRessource As Boolean) Handles ctrlHoteIdentite.HotePhotoImage
        LoadHotePhoto(imgFile, FromRessource)
    End Sub

#Region "Carte de passage"
    ''' <summary>
    ''' A pass card hides the birth date, division and sex images. Clearing the flag shows the date
    ''' and division again but does not show the sex images here.
    ''' </summary>
    Private Sub ctrlHoteIdentite_InitCartePassIdentite(ByVal _CartePass As Boolean) Handles ctrlHoteIdentite.InitCartePassIdentite
        lblTitreNaissance.Visible = Not _CartePass
        dtNaissance.Visible = Not _CartePass
        cboDivision.Visible = Not _CartePass
        lblTitreDivisionId.Visible = Not _CartePass
        If _CartePass Then
            imgGarcon.Visible = False
            imgFille.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Cyan marks a pass card; otherwise the colour follows the host type. A type matching no Case
    ''' leaves the colour at its default, Color.Empty. The chosen colour is applied to the panel,
    ''' the tab control and the sex option control together.
    ''' </summary>
    Private Sub ctrlHoteIdentite_CheckCartePassIdentite() Handles ctrlHoteIdentite.CheckCartePassIdentite
        'Affichage de la carte de passage
        Dim _ColorCouleur As Color
        If ctrlHoteIdentite.CartePassChecked Then
            _ColorCouleur = Color.Cyan
        Else
            Select Case _Hote_EleCom
                Case TypeHote.Eleve
                    _ColorCouleur = Color.FromArgb(192, 255, 192)
                Case TypeHote.Commerçant
                    _ColorCouleur = Color.FromArgb(255, 255, 192)
                Case TypeHote.Enseignant
                    _ColorCouleur = Color.Khaki
            End Select
        End If
        grpFiche.ContentAreaAppearance.BackColor = _ColorCouleur
        grpFiche.BackColor = _ColorCouleur
        tabHote.Appearance.BackColor = _ColorCouleur
        tabHote.Appearance.BackColor2 = _ColorCouleur
        optEleSexe.BackColor = _ColorCouleur
    End Sub
#End Region

#Region "Onglet Infos Fiche"
    ''' <summary>
    ''' Builds the record events data set, writes it with its schema to EditionDir followed by
    ''' "\5011.xml", then shows it through the report form. The wait cursor is set first and
    ''' restored at the end.
    ''' </summary>
    Private Sub cmdPrintModifFiche_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintModifFiche.Click
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        Dim _EditionTempDir As String = Variables.EditionDir & "\"
        Dim _DtsModifFiche As DataSet = Nothing
        Dim _Report As Integer

        _DtsModifFiche = EditionEvenFiche()

        _Report = 5011
        _EditionTempDir &= _Report.ToString & ".xml"

        ' OrElse keeps Tables(0) from being read when the data set is Nothing. An empty first
        ' table shows the no-data message and writes no file.
        If _DtsModifFiche Is Nothing OrElse _DtsModifFiche.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("frmHote.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' An earlier file is deleted first, so each printout writes a fresh file.
                If IO.File.Exists(_EditionTempDir) Then IO.File.Delete(_EditionTempDir)
                _DtsModifFiche.WriteXml(_EditionTempDir, XmlWriteMode.WriteSchema)

                'appel crystal report pour impression
                Dim _frmCrystal As New frmCrystal
                Dim _Titre As String = "EVENEMENTS FICHE"
                ' The second title line shows the period chosen in dtEvenFiche, the same period
                ' that filters the events list.
                _Titre &= vbCrLf & "Période du " & dtEvenFiche.DateDebut.ToShortDateString & " au " & dtEvenFiche.DateFin.ToShortDateString

                _frmCrystal.PrintEtat(_Report, CInt(cboEtab.Value), _Titre, Data.GetHoteInfos(_Hote_Id))

                _frmCrystal.ShowDialog()
                _frmCrystal.Dispose()

            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Reloads the record events list when the period changes, but only when a host is loaded.
    ''' </summary>
    Private Sub dtEvenFiche_ValueChanged() Handles dtEvenFiche.ValueChanged
        If _Hote_Id <> 0 Then
            SelectListeEvenFiche()
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Forwards the document control's entry state, so the rest of the form locks or unlocks with
    ''' it.
    ''' </summary>
    Private Sub ctrlHoteDocument_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteDocument.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

    ''' <summary>
    ''' Changes the host type through frmHoteAction. The dialog receives the host id, name, type,
    ''' establishment and mode read from the form.
    ''' </summary>
    Private Sub cmdInfoFicheType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdInfoFicheType.Click
        Dim _frmHoteAction As New frmHoteAction
        _frmHoteAction.HoteId = _Hote_Id
        _frmHoteAction.NomPrenom = txtEleNom.Text.Trim & " " & txtElePre.Text.Trim
        _frmHoteAction.TypeHote = _Hote_EleCom
        _frmHoteAction.EtabId = CInt(cboEtab.Value)
        _frmHoteAction.Mode = CType(CInt(cboMode.Value), Mode)
        If _frmHoteAction.ShowDialog = DialogResult.OK Then
            ' On OK, the user is warned to adapt the record and the host list is reloaded. The
            ' host is reopened under its new type only when the user has the view right for that
            ' type: vueCommerEtens for Commerçant or Enseignant, vueEleve for Eleve.
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAdapterFicheAuNouveauTypeHote"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SelectListeHote()

            If ((_frmHoteAction.TypeHote = TypeHote.Commerçant OrElse _frmHoteAction.TypeHote = TypeHote.Enseignant) AndAlso AccesControl(Droit.vueCommerEtens, cmdInfoFicheType, True)) _
                OrElse (_frmHoteAction.TypeHote = TypeHote.Eleve AndAlso AccesControl(Droit.vueEleve, cmdInfoFicheType, True)) Then
                Variables.fMain.ChargeHote(_frmHoteAction.TypeHote, cboEtab.Value, _frmHoteAction.HoteId)
            End If
        End If
    End Sub

    Private Sub cmdInfoFicheCacher_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdInfoFicheCacher.Click
        ' Hides the host only after a Yes answer.
        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxCacheHote"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            CacheHote()
        End If
    End Sub

    Private Sub chkFicheBloque_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        BloqueHote()
    End Sub

#Region "GestionGroupes"
    ''' <summary>
    ''' Naming the "Selection" column turns on row selection in the group grid during editing; an
    ''' empty name turns it off again.
    ''' </summary>
    Private Sub BoutonsGroupe_ModifierClick() Handles BoutonsGroupe.ModifierClick
        grdGroupe.ColonneSelect = "Selection"
        ValideControlHote(True)
    End Sub
    ''' <summary>
    ''' After saving, the Acces tab's Tag is set to False, the same not-loaded flag the tab handlers
    ''' test, so access data can be reloaded.
    ''' </summary>
    Private Sub BoutonsGroupe_ValiderClick() Handles BoutonsGroupe.ValiderClick
        UpdateGroupeHote()
        grdGroupe.ColonneSelect = ""
        ValideControlHote(False)
        tabHote.Tabs("Acces").Tag = False
    End Sub
    ''' <summary>
    ''' Cancel reloads the groups from the data, dropping unsaved selections.
    ''' </summary>
    Private Sub BoutonsGroupe_AnnulerClick() Handles BoutonsGroupe.AnnulerClick
        grdGroupe.ColonneSelect = ""
        ValideControlHote(False)
        SelectListeGroupe()
    End Sub

#End Region

#Region "Images de consultation"
    ''' <summary>
    ''' Each info image selects its page and then asks that page's control to display its data.
    ''' </summary>
    Private Sub imgAcces_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAcces.Click
        tabHote.Tabs("Acces").Selected = True
        ctrlHoteAcces.AfficheDroits()
    End Sub
    Private Sub imgAide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAide.Click
        tabHote.Tabs("Self").Selected = True
        ctrlHoteSelf.tabSelf.Tabs("Aides").Selected = True
    End Sub
    Private Sub imgCafet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCafet.Click
        tabHote.Tabs("Cafeteria").Selected = True
        ctrlHoteCafet.AfficheProfil()
    End Sub
    ''' <summary>
    ''' Here the inner page is selected before the outer tab, the reverse of the alert handlers.
    ''' </summary>
    Private Sub imgCasParticulier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCasParticulier.Click
        tabGeneral.Tabs("General").Selected = True
        tabHote.Tabs("Identite").Selected = True
    End Sub
    Private Sub imgClef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgClef.Click
        tabHote.Tabs("Cles").Selected = True
        ctrlHoteClef.AfficheCles()
    End Sub
    Private Sub imgDocument_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgDocument.Click
        tabGeneral.Tabs("Document").Selected = True
        tabHote.Tabs("Identite").Selected = True
    End Sub
    Private Sub imgGroupe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgGroupe.Click
        tabGeneral.Tabs("InfosFiche").Selected = True
        tabHote.Tabs("Identite").Selected = True
    End Sub
    ''' <summary>
    ''' Acts only when the UseMajoration parameter is enabled; otherwise the click does nothing.
    ''' </summary>
    Private Sub imgMajoration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgMajoration.Click
        If CBool(Variables.ListParametre("UseMajoration").Parametre_Valeur) Then
            tabConfiguration.Tabs("Majoration").Selected = True
            tabHote.Tabs("Configuration").Selected = True
        End If
    End Sub
    Private Sub imgOpposition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgOpposition.Click
        tabConfiguration.Tabs("Opposition").Selected = True
        tabHote.Tabs("Configuration").Selected = True
    End Sub
    Private Sub imgPhotocop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgPhotocop.Click
        tabHote.Tabs("Photocopies").Selected = True
        ctrlHotePhotocop.AfficheProfil()
    End Sub
    Private Sub imgPlanning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgPlanning.Click
        If CBool(Variables.ListParametre("UsePlanning").Parametre_Valeur) Then
            tabConfiguration.Tabs("Planning").Selected = True
            tabHote.Tabs("Configuration").Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Leads to the same Planning page as imgPlanning, under the same UsePlanning check.
    ''' </summary>
    Private Sub imgPresent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgPresent.Click
        If CBool(Variables.ListParametre("UsePlanning").Parametre_Valeur) Then
            tabConfiguration.Tabs("Planning").Selected = True
            tabHote.Tabs("Configuration").Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Acts only when the UseQuota parameter is enabled.
    ''' </summary>
    Private Sub imgQuota_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgQuota.Click
        If CBool(Variables.ListParametre("UseQuota").Parametre_Valeur) Then
            tabConfiguration.Tabs("Quota").Selected = True
            tabHote.Tabs("Configuration").Selected = True
        End If
    End Sub
    Private Sub imgReservation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgReservation.Click
        tabHote.Tabs("Reservation").Selected = True
        ctrlHoteReserv.AfficheProfil()
    End Sub
    Private Sub imgSelf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSelf.Click
        tabHote.Tabs("Self").Selected = True
        ctrlHoteSelf.AfficheProfil()
    End Sub
#End Region

#Region "Configuration Hote"

    ''' <summary>
    ''' Same lazy loading as tabGeneral: a page whose Tag is not True is loaded via
    ''' ChargeTabConfiguration once a host is loaded.
    ''' </summary>
    Private Sub tabConfiguration_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        If _Hote_Id <> 0 Then
            'Onglet non chargé 
            If tabConfiguration.SelectedTab.Tag Is Nothing OrElse Not tabConfiguration.SelectedTab.Tag Then
                ChargeTabConfiguration()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancels the move and scroll actions, so keyboard or button navigation cannot shift or scroll
    ''' the configuration tabs.
    ''' </summary>
    Private Sub tabConfiguration_PerformingAction(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.PerformingActionEventArgs) Handles tabConfiguration.PerformingAction
        If e.Action = UltraTabControlAction.MoveLeft Or e.Action = UltraTabControlAction.MoveRight Or e.Action = UltraTabControlAction.ScrollLeft Or e.Action = UltraTabControlAction.ScrollRight Then
            e.Cancel = True
        End If
    End Sub


#Region "Opposition"
    ''' <summary>
    ''' Unbound cells that hold an empty value cannot be activated.
    ''' </summary>
    Private Sub grdOpposition_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdOpposition.BeforeCellActivate
        If Not e.Cell.Column.IsBound Then
            If e.Cell.Value = "" Then
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' When the application changes, its id is found by exact match of the shown text in
    ''' ListAppliOpposition. The usage list of the row is then rebuilt for that application.
    ''' </summary>
    Private Sub grdOpposition_CellChange(ByVal sender As Object, ByVal e As CellEventArgs) Handles grdOpposition.CellChange
        If e.Cell.Column.Key.ToUpper = "Appli_Id".ToUpper Then
            Dim _UsageDefaut As Integer = Variables.ConfigTS.Value("iDefautUsage", VELRELIA.Global.Usage.Tous)
            Dim _AppliId As Integer

            _AppliId = Variables.ListAppliOpposition.ValueListItems(Variables.ListAppliOpposition.FindStringExact(e.Cell.Text)).DataValue
            Dim _ValueList As Infragistics.Win.ValueList = Liste.ListeUsageOpposition(_AppliId)
            e.Cell.Row.Cells("Opposition_Usage").ValueList = _ValueList
            ' HOTELLERIE takes the iDefautUsage setting (default Usage.Tous); other applications
            ' take the first usage in their list. An empty list sets DBNull in either case.
            If _AppliId = Appli.HOTELLERIE Then
                e.Cell.Row.Cells("Opposition_Usage").Value = IIf(_ValueList.ValueListItems.Count > 0, _UsageDefaut, DBNull.Value)
            Else
                e.Cell.Row.Cells("Opposition_Usage").Value = IIf(_ValueList.ValueListItems.Count > 0, _ValueList.ValueListItems(0).DataValue, DBNull.Value)
            End If

            ' The bounds shown in the row's first child row are updated for the new application.
            AfficheBornesOpposition(_AppliId, e.Cell.Row.ChildBands(0).Rows(0))
        End If
    End Sub

    ''' <summary>
    ''' Adds a parent row with defaults: HOTELLERIE, the default usage, today's date formatted
    ''' dd/MM/yy, generated by BaseTS, and Opposition_Id -1 for a new row.
    ''' </summary>
    Private Sub BoutonsOpposition_AjouterClick() Handles BoutonsOpposition.AjouterClick
        Dim _UsageDefaut As Integer = Variables.ConfigTS.Value("iDefautUsage", VELRELIA.Global.Usage.Tous)

        grdOpposition.ModeEdit = ModeEdit.Ajout
        ValideControlHote(True)
        Dim _Row As UltraGridRow = grdOpposition.Bands(0).AddNew
        _Row.Cells("Appli_Id").Value = Appli.HOTELLERIE
        _Row.Cells("Opposition_Usage").ValueList = Liste.ListeUsageOpposition(Appli.HOTELLERIE)
        _Row.Cells("Opposition_Usage").Value = _UsageDefaut
        _Row.Cells("Opposition_Debut").Value = Format(Now, "dd/MM/yy")
        _Row.Cells("Opposition_Generer_Par").Value = OppositionGenererPar.BaseTS
        _Row.Cells("Opposition_Id").Value = -1
        _Row.Expanded = True
        _Row.Activate()
        ' Commits the parent row to the data source before the child row is added in band 1.
        grdOpposition.UpdateData()

        Dim _Row2 As UltraGridRow
        ' The child row also gets Opposition_Id -1, and its bounds are filled for HOTELLERIE.
        ' Focus then returns to the parent's Appli_Id cell.
        _Row2 = grdOpposition.Bands(1).AddNew
        _Row2.Cells("Opposition_Id").Value = -1
        AfficheBornesOpposition(Appli.HOTELLERIE, _Row2)
        grdOpposition.UpdateData()
        grdOpposition.CellFocus(_Row.Index, "Appli_Id")

    End Sub
    Private Sub BoutonsOpposition_ModifierClick() Handles BoutonsOpposition.ModifierClick
        grdOpposition.ModeEdit = ModeEdit.Modif
        ValideControlHote(True)
    End Sub
    ''' <summary>
    ''' Deletion requires at least one selected row and a Yes answer; with no selection a prompt
    ''' asks the user to select one.
    ''' </summary>
    Private Sub BoutonsOpposition_SupprimerClick() Handles BoutonsOpposition.SupprimerClick
        'Suppression
        If grdOpposition.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprOpposition"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteOpposition()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectOpposition"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
    ''' <summary>
    ''' When entry is valid, the reason is inserted first, then the opposition is inserted or
    ''' updated according to the button bar's edit mode. Invalid entry sets Cancel and leaves the
    ''' grid in edit mode.
    ''' </summary>
    Private Sub BoutonsOpposition_ValiderClick() Handles BoutonsOpposition.ValiderClick
        If IsSaisieValideOpposition() Then
            InsertOppositionRaison()
            If BoutonsOpposition.ModeEdit = ModeEdit.Ajout Then
                InsertOpposition()
            ElseIf BoutonsOpposition.ModeEdit = ModeEdit.Modif Then
                UpdateOpposition()
            End If
            grdOpposition.ModeEdit = ModeEdit.Consultation
            ValideControlHote(False)
        Else
            BoutonsOpposition.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Cancel returns to view mode and reloads the oppositions, discarding unsaved rows.
    ''' </summary>
    Private Sub BoutonsOpposition_AnnulerClick() Handles BoutonsOpposition.AnnulerClick
        grdOpposition.ModeEdit = ModeEdit.Consultation
        ValideControlHote(False)
        SelectListeOpposition()
    End Sub

    ''' <summary>
    ''' Copies the selected opposition to other hosts. The selector's block, hide and delete filters
    ''' are turned off.
    ''' </summary>
    Private Sub lnkPropagerOpposition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkPropagerOpposition.Click
        If grdOpposition.Selected.Rows.Count > 0 Then
            Dim _frmHoteSelect As New frmHoteSelect
            _frmHoteSelect.FiltreFicheBloque = False
            _frmHoteSelect.FiltreFicheCache = False
            _frmHoteSelect.FiltreFicheSupprime = False
            ' Valeur holds comma-separated host ids. "12,15,20" splits into 3, which replaces
            ' [NBHOTES] in the confirmation.
            If _frmHoteSelect.ShowDialog = DialogResult.OK AndAlso _frmHoteSelect.Valeur.Trim <> "" Then
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxPropagerOpposition").Replace("[NBHOTES]", _frmHoteSelect.Valeur.Split(","c).Length.ToString), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ' The selection is kept in sHoteSelect for PropagerOpposition, which
                    ' StartTraitement runs with the main form's progress bar.
                    sHoteSelect = _frmHoteSelect.Valeur
                    StartTraitement(AddressOf PropagerOpposition, Variables.fMain.ProgressBar)
                End If
            End If
            _frmHoteSelect.Dispose()
            _frmHoteSelect = Nothing
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectOpposition"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub
#End Region

#End Region
End Class
