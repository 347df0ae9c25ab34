' Handles the display side of the host record form: the sex picture, a list dialog for jumping to
' another record, on-demand loading of the selected tabGeneral page, clearing the form for a blank
' record, and input-error tooltips. ChargeTabGeneral reads the current record id, the
' establishment combo and the name fields and passes them to each tab's control before asking it
' to load. The forgotten-card, account and document controls are created only on the first visit
' to their tab and then reused. ToolTipError and ResetToolTipError work as a pair to show and
' clear error tooltips on the input fields.
Imports VELRELIA.[Global]
Imports VELRELIA.Graphisme
Imports VELRELIA.Database
Imports VELRELIA.Config
Imports VELRELIA.Ressources
Imports VELRELIA.TSCompta
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook.ModeEdit
Imports VELRELIA.ControlsLook.TypeCombo
Imports VELRELIA.ControlsLook

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS


#Region "Variables"

#End Region

#Region "Gestion Affichage"

    ''' <summary>
    ''' Shows the boy image for "M" and the girl image for "F", and hides both for any other value,
    ''' including the Nothing set by InitHote.
    ''' </summary>
    Private Sub optEleSexeRefresh()
        Select Case optEleSexe.Value
            Case "M"
                imgGarcon.Visible = True
                imgFille.Visible = False
            Case "F"
                imgGarcon.Visible = False
                imgFille.Visible = True
            Case Else
                imgGarcon.Visible = False
                imgFille.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Opens the search form in list-only mode with the form's current filter and EleCom value. The
    ''' navigation bar moves to the chosen host only when the dialog returns OK; on any other result
    ''' the current record stays displayed.
    ''' </summary>
    Private Sub Lister()
        Dim frmRecherche As New frmHoteRecherche
        frmRecherche.Hote_EleCom = _Hote_EleCom
        frmRecherche.WhereValue = filterHote.WhereValue
        frmRecherche.RechercherVisible = False
        frmRecherche.ListerVisible = True
        frmRecherche.SelectBand = VELRELIA.Forms.HoteRechercheReponse.HoteRechercheReponse_Entete
        If frmRecherche.ShowDialog() = DialogResult.OK Then
            NavBarHote.DeplaceById(frmRecherche.Hote_Id)
        End If
    End Sub

    Private Sub ChargeTabGeneral()
        ' The selected tab's Tag is set to True before its content loads, so it is set even if the
        ' load below fails.
        tabGeneral.SelectedTab.Tag = True
        Select Case tabGeneral.SelectedTab.Key
            Case "General"
                ctrlHoteIdentite.Hote_Id = _Hote_Id
                ctrlHoteIdentite.Hote_EleCom = _Hote_EleCom
                ctrlHoteIdentite.HoteInfos_Id = HoteInfos_Id
                ctrlHoteIdentite.HoteMemo_Id = HoteMemo_Id
                ctrlHoteIdentite.ChargeIdentite()
            Case "CarteOubliee"
                ' Applies the consult right to this tab before its control is built and loaded.
                Autorisation.AccesTab(Droit.GestionCompteCarteOubliee_Consulter, tabGeneral.Tabs("CarteOubliee"))
                ' Built once on the first visit and reused afterwards. It stays hidden while it is
                ' placed, sized and added, and is shown only after its data has loaded.
                If ctrlHoteCarteOubliee Is Nothing Then
                    ctrlHoteCarteOubliee = New TS_HoteCarteOubliee
                    ctrlHoteCarteOubliee.Visible = False
                    ctrlHoteCarteOubliee.Location = New Point(0, 0)
                    ctrlHoteCarteOubliee.Name = "ctrlCarteOubliee"
                    ctrlHoteCarteOubliee.Size = New System.Drawing.Size(573, 485)
                    tabPageCarteOubliee.Controls.Add(ctrlHoteCarteOubliee)
                End If
                ctrlHoteCarteOubliee.Hote_Id = _Hote_Id
                ' The establishment comes from the combo's value at the time of the visit, so the
                ' tab follows the current selection.
                ctrlHoteCarteOubliee.Etab_Id = CInt(cboEtab.Value)
                ctrlHoteCarteOubliee.Hote_Elenom = txtEleNom.Text
                ctrlHoteCarteOubliee.Hote_Elepre = txtElePre.Text
                ctrlHoteCarteOubliee.ChargeCarteOubliee()
                ctrlHoteCarteOubliee.Visible = True
            Case "SituationCompte"
                Autorisation.AccesTab(Droit.GestionComptePermanentHote_Consulter, tabGeneral.Tabs("SituationCompte"))
                If ctrlHoteSituationCompte Is Nothing Then
                    ctrlHoteSituationCompte = New VELRELIA.TSCompta.TS_HoteSituationCompte
                    ctrlHoteSituationCompte.Visible = False
                    ctrlHoteSituationCompte.Location = New Point(0, 0)
                    ctrlHoteSituationCompte.Name = "ctrlHoteSituationCompte"
                    ctrlHoteSituationCompte.Size = New System.Drawing.Size(576, 485)
                    tabPageSituationCompte.Controls.Add(ctrlHoteSituationCompte)
                End If
                ctrlHoteSituationCompte.Hote_Id = _Hote_Id
                ctrlHoteSituationCompte.Etab_Id = CInt(cboEtab.Value)
                ' Joins the trimmed last name, one space and the trimmed first name. For example,
                ' "DUPONT " and " Marie" give "DUPONT Marie".
                ctrlHoteSituationCompte.NomPrenom = txtEleNom.Text.Trim + " " + txtElePre.Text.Trim
                ctrlHoteSituationCompte.ChargeSituationCompte()
                ctrlHoteSituationCompte.Visible = True
            Case "ExtraitCompte"
                Autorisation.AccesTab(Droit.GestionComptePermanentHote_Consulter, tabGeneral.Tabs("ExtraitCompte"))
                If ctrlHoteExtraitCompte Is Nothing Then
                    ctrlHoteExtraitCompte = New VELRELIA.TSCompta.TS_HoteExtraitCompte
                    ctrlHoteExtraitCompte.Visible = False
                    ctrlHoteExtraitCompte.Location = New Point(0, 0)
                    ctrlHoteExtraitCompte.Name = "ctrlHoteExtraitCompte"
                    ctrlHoteExtraitCompte.Size = New System.Drawing.Size(576, 485)
                    tabPageExtraitCompte.Controls.Add(ctrlHoteExtraitCompte)
                End If
                ctrlHoteExtraitCompte.Hote_Id = _Hote_Id
                ctrlHoteExtraitCompte.Etab_Id = CInt(cboEtab.Value)
                ctrlHoteExtraitCompte.NomPrenom = txtEleNom.Text.Trim + " " + txtElePre.Text.Trim
                ctrlHoteExtraitCompte.ChargeExtraitCompte()
                ctrlHoteExtraitCompte.Visible = True
            Case "Evenement"
                SelectListeEvenFiche()
            Case "Document"
                ' Uses the same lazy creation with no access check. The blocked-record checkbox
                ' state is passed to the control before it loads.
                If ctrlHoteDocument Is Nothing Then
                    ctrlHoteDocument = New TS_HoteDocument
                    ctrlHoteDocument.Visible = False
                    ctrlHoteDocument.Location = New Point(0, 0)
                    ctrlHoteDocument.Name = "ctrlHoteDocument"
                    ctrlHoteDocument.Size = New System.Drawing.Size(576, 486)
                    tabPageDocument.Controls.Add(ctrlHoteDocument)
                End If
                ctrlHoteDocument.Hote_Id = _Hote_Id
                ctrlHoteDocument.Hote_Fiche_Bloque = chkFicheBloque.Checked
                ctrlHoteDocument.ChargeDocument()
                ctrlHoteDocument.Visible = True
            Case "InfosFiche"
                ' The blocked checkbox can be edited only when the user's access to that right is
                ' Tous. The group grid and its buttons are set to no edit mode before the group
                ' list is reloaded.
                chkFicheBloque.Enabled = Autorisation.TypeAcces(Droit.GestionHoteIdentite_Bloque_Modifier) = TypeAcces.Tous
                BoutonsGroupe.ModeEdit = ModeEdit.Aucun
                grdGroupe.ModeEdit = ModeEdit.Aucun
                SelectListeGroupe()
            Case "Recap"
                SelectRecap()
            Case "E-mail"
                ctrlHoteMail.Hote_Id = _Hote_Id
                ctrlHoteMail.SelectListeEmail()
        End Select
        ' Runs for every tab key, including keys that match no case above.
        ValideControlGeneral(False)
    End Sub

    Private Sub InitHote()
        ' Clears the record id to 0 and resets every display field to blank or zero. The card
        ' number shows "0" rather than staying empty.
        _Hote_Id = 0
        txtEleNom.Text = ""
        txtElePre.Text = ""
        cboDivision.Text = ""
        cboRegime.Text = ""
        cboMode.Text = ""
        txtCarte.Text = "0"
        lblSoldeSelf.Text = "0"
        lblSoldeNbRepas.Text = "0"
        lblSoldeReste.Text = "0"
        lblTarifSelf.Text = ""
        lblPrixRepas.Text = ""
        lblTotalAide.Text = ""
        ctrlHoteIdentite.InitIdentite()
        optEleSexe.Value = Nothing
        dtNaissance.Value = Nothing
        ' Replaces the photo with the embedded "not available" image.
        imgPhoto.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.photonondispo.jpg")
        dtCarteExpiration.Value = Nothing
        ' Resets the expiry field's enabled and disabled background to the window color, which
        ' clears any alert coloring left from the previous record.
        dtCarteExpiration.Appearance.BackColor = SystemColors.Window
        dtCarteExpiration.Appearance.BackColorDisabled = SystemColors.Window
        imgAlertPerime.Visible = False
        lblAlertPerime.Visible = False
        imgAlertOpposition.Visible = False
        imgAlertOppositionFutur.Visible = False
        lblAlertOpposition.Visible = False
        imgAlertBloque.Visible = False
        lblAlertBloque.Visible = False
        imgAlertPrelev.Visible = False
        lblAlertPrelev.Visible = False
        imgBiometrieOk.Visible = False
        imgBiometrieKo.Visible = False
        lblTitreCarte.Text = "Carte / Expir."
    End Sub

    Private Sub ToolTipError(ByVal ErrorMessage As String, ByVal ctrl As System.Windows.Forms.Control)
        Try
            ' Attaches an error tooltip titled "Erreur de saisie" and shows it at the control's
            ' centre, converted to screen coordinates through its parent. For example, Left 10,
            ' Width 100, Top 20 and Height 30 give the parent point (60, 35).
            ToolTip.SetUltraToolTip(ctrl, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(ErrorMessage, Infragistics.Win.ToolTipImage.Error, "Erreur de saisie", Infragistics.Win.DefaultableBoolean.True))
            ToolTip.ShowToolTip(ctrl, ctrl.Parent.PointToScreen(New Point(CInt(ctrl.Left + (ctrl.Width / 2)), CInt(ctrl.Top + (ctrl.Height / 2)))))
        Catch
            MessageBox.Show(ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ResetToolTipError()
        ' Removes the tooltips from the name, mode, division, regime and card fields. A tooltip
        ' set on any other control stays in place.
        ToolTip.SetUltraToolTip(txtEleNom, Nothing)
        ToolTip.SetUltraToolTip(cboMode, Nothing)
        ToolTip.SetUltraToolTip(cboDivision, Nothing)
        ToolTip.SetUltraToolTip(cboRegime, Nothing)
        ToolTip.SetUltraToolTip(txtCarte, Nothing)
    End Sub
#End Region

End Class
