' Event handlers for the global configuration popup, grouped by tab: modules and licences, general
' configuration, mail, and proxy. The header's Valider handler checks which tab is selected, runs
' that tab's validation and save routines, locks the tab's groups again and re-enables the other
' tabs. Annuler reloads every tab from stored data and locks every group. All licence fields share
' one Validating handler that sets bSaisieLicenceValide, and the Valider handler requires that
' flag before it saves licences and terminal counts. The other handlers fill default times, keep
' paired checkboxes consistent, move addresses between two lists and open secondary configuration
' dialogs.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.DataClass
Imports VELRELIA.Passe

Partial Public Class frmConfigGlobal
    Inherits VELRELIA.Forms.PopupTS

#Region "Gestion Boutons Valider/Annuler"
    ' évènement sur le bouton VALIDER de l'entête
    Private Sub BoutonModifier_ValiderClick() Handles BoutonModifier.ValiderClick
        ' si dans l'onglet "MESSAGERIE"
        If tabConfig.Tabs("messagerie").Selected = True Then
            ' Si information de la configuration de la messagerie validée
            If IsSaisieValideMessagerie() = True Then
                ' maj de la config
                UpdateSMTP()

                ' Déverrouillage des autres onglets
                tabConfig.Tabs("module").Enabled = True
                ' The other three tabs were disabled while the mail tab was in edit mode; a
                ' successful save makes them reachable again.
                tabConfig.Tabs("configuration").Enabled = True
                tabConfig.Tabs("proxy").Enabled = True

                ' verrouillage des catégories de l'onglet actif
                pnlMessagerie.Enabled = False
            Else
                ' When validation fails, Cancel is set on the header button and nothing is
                ' written; the validation routine decides which fields are wrong.
                BoutonModifier.Cancel = True
                Exit Sub
            End If
            ' Each tab branch returns here, so the licence code at the end of the handler runs
            ' only when none of the messagerie, proxy or configuration tabs is selected.
            Exit Sub
            ' si dans l'onglet Proxy
        ElseIf tabConfig.Tabs("proxy").Selected = True Then
            ' Si information de la configuration du proxy validée
            If IsSaisieValideProxy() = True Then
                ' maj de la config
                UpdateProxy()

                ' Déverrouillage des autres onglets
                tabConfig.Tabs("module").Enabled = True
                tabConfig.Tabs("configuration").Enabled = True
                tabConfig.Tabs("messagerie").Enabled = True

                ' verrouillage des catégories de l'onglet actif
                pnlProxy.Enabled = False
                ' Both proxy panels are locked because the proxy tab edits both the general and
                ' the FTP proxy settings.
                pnlProxyFtp.Enabled = False
            Else
                ' A failed proxy validation leaves the panels enabled and the other tabs disabled,
                ' so the user can correct the entry.
                BoutonModifier.Cancel = True
                Exit Sub
            End If
            Exit Sub
            ' si dans l'onglet "CONFIGURATION"
        ElseIf tabConfig.Tabs("configuration").Selected = True Then
            ' Si tout est valide
            If IsSaisieValideConfigGeneral() = True Then
                ' verrouillage des catégories de l'onglet actif
                grpMode.Enabled = False
                ' The four configuration groups are locked before saving, in the same way the
                ' other tabs lock their panels.
                grpFonctionnalite.Enabled = False
                grpConfigCommun.Enabled = False
                grpConfigGeneral.Enabled = False

                ' Déverrouillage des autres onglets
                tabConfig.Tabs("module").Enabled = True
                tabConfig.Tabs("messagerie").Enabled = True
                tabConfig.Tabs("proxy").Enabled = True

                ' Détection de la modif du pc serveur
                Dim bEtabConfigTimeChange As Boolean = IsPcServeurModifie()

                ' mise à jour de la configuration dans la base de données
                UpdateConfigGeneral()
                ' The server-PC check above runs before these saves write the new values, so its
                ' result reflects the state from before this validation. The saves run in this
                ' order: general configuration, configuration, checkbox state, then modules.
                UpdateConfig()
                MemoEtatCheckBox()
                UpdateModule()

                ' si l'établissement de référence temps a changé, mise à jour de la gestion des établissements
                If bEtabConfigTimeChange = True Then
                    ' The establishment settings are initialised again only when the server PC
                    ' changed, which avoids a full reinit on every save.
                    GlobalInit.InitConfigGeneral()
                End If
                ' re-chargement du menu
                ReloadMenu()
                ' The menu is reloaded whether or not the reinit ran, and the popup stays open,
                ' unlike after a licence save.
                Exit Sub
            Else
                ' A failed general-configuration check leaves the groups editable and the other
                ' tabs locked.
                BoutonModifier.Cancel = True
                Exit Sub
            End If
        End If

        'si une license a été modifié et que tous les champs sont remplis
        If bSaisieLicenceValide Then
            ' Licences are saved only when both conditions hold: at least one licence field has
            ' passed txtLicence_Validating, which sets bSaisieLicenceValide, and
            ' IsSaisieBorneValide accepts the terminal and collectivity entries.
            If IsSaisieBorneValide() Then
                'désactivation des groupbox
                grpLicences.Enabled = False
                ' The licence, terminal and collectivity groups are locked together because a
                ' single Valider saves all three.
                grpBorne.Enabled = False
                grpCollectivite.Enabled = False
                ' Déverrouillage des autres onglets
                tabConfig.Tabs("messagerie").Enabled = True
                tabConfig.Tabs("proxy").Enabled = True
                ' Once the save succeeds, the other tabs are re-enabled before the popup closes.
                tabConfig.Tabs("configuration").Enabled = True

                'mise à jour des nouvelles données
                UpdateNumBorne()
                ' UpdateNumBorne runs before UpdateModule, and both run before the application is
                ' initialised again, so InitAppli works on the values just written.
                UpdateModule()

                'rechargement des menu de l'application
                GlobalInit.InitAppli()
                ' The menu is rebuilt after InitAppli so that it reflects the newly saved
                ' licences.
                ReloadMenu()

                'fermeture de la popup
                Me.Close()
                ' A successful licence save closes and disposes the popup instead of only locking
                ' the tab again, as the other branches do.
                Me.Dispose()
            Else
                ' When the terminal entries are invalid, the groups stay editable for correction.
                BoutonModifier.Cancel = True
                Exit Sub
            End If
        Else
            ' If bSaisieLicenceValide is False, nothing is saved and Cancel is set. Because an
            ' empty licence field also sets the flag when it is validated, a field the user tabbed
            ' through counts as well.
            BoutonModifier.Cancel = True
            Exit Sub
        End If


    End Sub

    ' évènement sur le bouton ANNULER de l'entête
    Private Sub BoutonModifier_AnnulerClick() Handles BoutonModifier.AnnulerClick

        ' Error icons left by licence validation are cleared first, so they do not stay beside
        ' reloaded values.
        ErrorProvider.Clear()

        ' Every tab is reloaded from stored data, whichever tab was being edited, so unsaved
        ' changes on all tabs are discarded at once.
        GetModule()
        GetConfig()
        GetConfigGeneral()
        SelectListeBorne()
        SelectSMTP()
        SelectProxy()


        ' Annuler dans les onglets "MODULES" et "CONFIGURATION"
        ' verrouillage des catégories de l'onglet actif
        grpMode.Enabled = False
        grpLicences.Enabled = False
        grpFonctionnalite.Enabled = False
        grpConfigCommun.Enabled = False
        grpConfigGeneral.Enabled = False
        grpBorne.Enabled = False
        ' The terminal group is also collapsed, in addition to being locked.
        grpBorne.Expanded = False
        grpCollectivite.Enabled = False
        pnlMessagerie.Enabled = False
        pnlProxy.Enabled = False
        pnlProxyFtp.Enabled = False

        ' Déverrouillage des autres onglets
        tabConfig.Tabs("module").Enabled = True
        tabConfig.Tabs("configuration").Enabled = True
        tabConfig.Tabs("messagerie").Enabled = True
        tabConfig.Tabs("proxy").Enabled = True
    End Sub

#End Region

#Region "module"

#Region "Evènements"

    Private Sub tabConfig_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabConfig.SelectedTabChanged
        ' The CREC copy button is visible only while the tab at position 1 in the tab collection
        ' is selected. The check uses the tab's index, not its key.
        cmdCopyCREC.Visible = Me.tabConfig.SelectedTab.Index = 1
    End Sub

    '******************************
    'lblTitreLicence_DoubleClick
    '******************************
    Private Sub lblTitreLicence_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitreLicence.DoubleClick
        ' Double-clicking the licence title shows the grpCles group; nothing in this form hides it
        ' again.
        grpCles.Show()
    End Sub


    '******************************
    'txtLicence_Validating
    '   envoi des licences dans le DAO pour vérifier leur validité
    '******************************
    Private Sub txtLicence_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
                txtLicenceSelf.Validating, _
                txtLicenceReserv.Validating, _
                txtLicenceCafet.Validating, _
                txtLicenceAide.Validating, _
                txtLicenceRetard.Validating, _
                txtLicenceAcces.Validating, _
                txtLicenceGestClef.Validating, _
                txtLicencePhotocop.Validating, _
                txtLicenceBail.Validating, _
                txtLicenceKiosk.Validating, _
                txtLicenceCB.Validating, _
                txtLicenceELRETRA.Validating, _
                txtLicencePDA.Validating, _
                txtLicenceSondage.Validating, _
                txtLicenceBackupOnLine.Validating, _
                txtLicenceBackupOnLineBio.Validating, _
                txtLicenceOmtLvs.Validating, _
                txtLicenceImpressionCarte.Validating, _
                txtLicenceCharlemagne.Validating, _
                txtLicenceCarteRegion.Validating, _
                txtLicenceCollectivite.Validating

        ' False quand  jamais le focus passé sur la Contrôle mais n'a pas été renseigné
        If Not sender.Text = String.Empty AndAlso IsLicenceValide(sender) = False Then
            ' Non-empty text that IsLicenceValide rejects gets an error icon with the localized
            ' message that rmMessage stores under the form name plus ".MsgBoxClefNonValide".
            ' Setting e.Cancel keeps focus in the field until it is corrected or emptied. sender
            ' is read through late binding, so each handled control must expose Text.
            ErrorProvider.SetError(sender, rmMessage.GetString(Me.Name & ".MsgBoxClefNonValide"))
            e.Cancel = True
        Else
            ' Empty text is accepted and clears any earlier error, so tabbing through an unused
            ' licence field never traps focus.
            ErrorProvider.SetError(sender, String.Empty)
            ' The flag is set for every accepted field, empty ones included, and nothing in this
            ' handler resets it to False.
            bSaisieLicenceValide = True
        End If


    End Sub

    '******************************
    'txtLicenceCollectivite_ValueChanged
    '   Grisage de groupbox collectivité si pas de licence
    '******************************
    Private Sub txtLicenceCollectivite_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicenceCollectivite.ValueChanged
        ' The collectivity group is shown only for a non-blank, valid licence. For example, text
        ' of three spaces trims to length 0, which hides the group, and AndAlso then skips the
        ' IsLicenceValide call.
        grpCollectivite.Visible = txtLicenceCollectivite.Text.Trim.Length > 0 AndAlso IsLicenceValide(txtLicenceCollectivite)
    End Sub

    '******************************
    'spnBorneSelf_Validating
    '   empêche la sortie si bornes déjà attribuées
    '******************************
    Private Sub spnBorneSelf_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
                updBorneSelf.Validating, _
                updBorneReserv.Validating, _
                updBorneCafet.Validating, _
                updBorneRetard.Validating, _
                updBornePhotocop.Validating

        ' The variable stays Nothing unless the spinner's Tag matches one of the cases below.
        Dim ctlLicence As Infragistics.Win.UltraWinEditors.UltraTextEditor = Nothing

        ' Tag selects the licence field that is checked together with the spinner. For example,
        ' updBorneReserv with Tag 2 is checked against txtLicenceReserv. A Tag outside 1, 2, 3, 5,
        ' 6 and 8 passes Nothing as the licence control.
        Select Case sender.Tag
            Case 1 : ctlLicence = txtLicenceSelf
            Case 2 : ctlLicence = txtLicenceReserv
            Case 5 : ctlLicence = txtLicenceRetard
            Case 8 : ctlLicence = txtLicencePhotocop
            Case 3 : ctlLicence = txtLicenceCafet
            Case 6 : ctlLicence = txtLicenceAcces
        End Select

        ' The result of IsChampValide decides. False cancels Validating, so focus stays on the
        ' spinner.
        e.Cancel = Not IsChampValide(ctlLicence, sender, False)
    End Sub
#End Region

#Region "Flash"

    Private Sub grpModule_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Both rectangles convert positions inside grpLicences to the parent's coordinates by
        ' adding grpLicences.Location. For example, with txtLicenceSelf at (10, 20) and
        ' grpLicences at (5, 30), regBornes starts at (15, 50). Its height runs from the top of
        ' txtLicenceSelf to the bottom of txtLicenceGestClef.
        Dim regBornes As New Rectangle(txtLicenceSelf.Location.X + grpLicences.Location.X, txtLicenceSelf.Location.Y + grpLicences.Location.Y, txtLicenceSelf.Width, txtLicenceGestClef.Bottom - txtLicenceSelf.Top)
        ' This rectangle covers the spinner column, from the top of updBorneSelf to the bottom of
        ' updBornePhotocop, offset in the same way.
        Dim regLicence As New Rectangle(updBorneSelf.Location.X + grpLicences.Location.X, updBorneSelf.Location.Y + grpLicences.Location.Y, updBorneSelf.Width, updBornePhotocop.Bottom - updBorneSelf.Top)

        ' A mouse press inside either rectangle flashes the header's Modifier button. Presses
        ' anywhere else do nothing.
        If regBornes.Contains(e.Location) OrElse _
            regLicence.Contains(e.Location) Then BoutonModifier.Flash()

    End Sub

#End Region

#Region "Double-Clicks"

    Private Sub lblTitreSelf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreSelf.DoubleClick
        ' Each title-label double-click in this region writes a fixed value into its licence
        ' field. txtLicence_Validating checks that value only when the field later receives and
        ' then loses focus.
        txtLicenceSelf.Text = "VHHVA"
    End Sub

    Private Sub lblTitreReserv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreReserv.DoubleClick
        txtLicenceReserv.Text = "ODWDF"
    End Sub

    Private Sub lblTitreCafet_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCafet.DoubleClick
        txtLicenceCafet.Text = "HJKPW"
    End Sub

    Private Sub lblTitreRetard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreRetard.DoubleClick
        txtLicenceRetard.Text = "XBTVD"
    End Sub

    Private Sub lblTitrePhotocop_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitrePhotocop.DoubleClick
        txtLicencePhotocop.Text = "ENGQR"
    End Sub

    Private Sub lblTitreAide_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreAide.DoubleClick
        txtLicenceAide.Text = "LUVKC"
    End Sub

    Private Sub lblTitreAcces_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreAcces.DoubleClick
        txtLicenceAcces.Text = "KMYCW"
    End Sub

    Private Sub lblTitreGestClef_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreGestClef.DoubleClick
        txtLicenceGestClef.Text = "WNJUK"
    End Sub

    Private Sub lblTitreBail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreBail.DoubleClick
        txtLicenceBail.Text = "OXZFX"
    End Sub

    Private Sub lblTitreKiosk_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreKiosk.DoubleClick
        txtLicenceKiosk.Text = "TSFJK"
    End Sub

    Private Sub lblTitreCB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCB.DoubleClick
        txtLicenceCB.Text = "VNADO"
    End Sub

    Private Sub lblTitreELRETRA_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreELRETRA.DoubleClick
        txtLicenceELRETRA.Text = "FDKSL"
    End Sub

    Private Sub lblTitrePDA_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitrePDA.DoubleClick
        txtLicencePDA.Text = "GIDKR"
    End Sub

    Private Sub lblTitreSondage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreSondage.DoubleClick
        txtLicenceSondage.Text = "ZOFKD"
    End Sub

    Private Sub lblTitreBackupOnLine_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreBackupOnLine.DoubleClick
        txtLicenceBackupOnLine.Text = "CUSKR"
    End Sub

    Private Sub lblTitreBackupOnLineBio_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreBackupOnLineBio.DoubleClick
        txtLicenceBackupOnLineBio.Text = "CZUTE"
    End Sub

    Private Sub lblTitreOmtLvs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreOmtLvs.DoubleClick
        txtLicenceOmtLvs.Text = "KTCMP"
    End Sub

    Private Sub lblTitreImpressionCarte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreImpressionCarte.DoubleClick
        ' The card-printing title shows an information box instead of filling its licence field.
        MessageBox.Show("Veuillez contacter la société VELRELIA au 01.02.03.04.05" & vbCrLf & "pour activer ce module.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub lblTitreCharlemagne_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCharlemagne.DoubleClick
        txtLicenceCharlemagne.Text = "UNXHP"
    End Sub

    Private Sub lblTitreCarteRegion_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCarteRegion.DoubleClick
        txtLicenceCarteRegion.Text = "IKOZX"
    End Sub

    Private Sub lblTitreCollectivite_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCollectivite.DoubleClick
        txtLicenceCollectivite.Text = "IXLQH"
    End Sub

#End Region

#Region "bornes"

#Region "Evènements"

    '******************************
    'updBorneSelf_ValueChanged
    '******************************
    Private Sub updBorneSelf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updBorneSelf.ValueChanged
        ' Every spinner change calls ChangeBorne straight away, with the application constant and
        ' the new value. The call does not wait for Valider.
        ChangeBorne([Global].Appli.SELF, updBorneSelf.Value)
    End Sub

    '******************************
    'updBorneReserv_ValueChanged
    '******************************
    Private Sub updBorneReserv_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updBorneReserv.ValueChanged
        ' The same pattern applies to the reservation spinner, with its own application constant.
        ChangeBorne([Global].Appli.RESERV, updBorneReserv.Value)
    End Sub

    '******************************
    'updBorneCafet_ValueChanged
    '******************************
    Private Sub updBorneCafet_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updBorneCafet.ValueChanged
        ChangeBorne([Global].Appli.CAFET, updBorneCafet.Value)
    End Sub

    '******************************
    'updBorneRetard_ValueChanged
    '******************************
    Private Sub updBorneRetard_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updBorneRetard.ValueChanged
        ChangeBorne([Global].Appli.RETARD, updBorneRetard.Value)
    End Sub

    '******************************
    'updBornePhotocop_ValueChanged
    'boite de config bornePhotocop
    '******************************
    Private Sub updBornePhotocop_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updBornePhotocop.ValueChanged
        ' The photocopy spinner follows the same pattern as the other terminal spinners.
        ChangeBorne([Global].Appli.PHOTOCOP, updBornePhotocop.Value)
    End Sub

#End Region

#End Region

#Region "Affichage des boites de configuration supplémentaires"

#Region "OMT"

    '****************************
    'cmdConfigOmt_Click
    '****************************
    Private Sub cmdConfigOmt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConfigOmt.Click
        ' The dialog is modal and owned by this form. Nothing is read back from it after it
        ' closes.
        Dim TsfAnnexe041101 As New frmConfigOmt
        TsfAnnexe041101.ShowDialog(Me)
    End Sub

#End Region

#Region "Charlemagne"

    '****************************
    'cmdConfigCharlemagne_Click
    '****************************
    Private Sub cmdConfigCharlemagne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConfigCharlemagne.Click
        ' The constructor receives True. The dialog's outcome is not inspected here.
        Dim TsfAnnexe080101 As New frmConfigCharlemagne(True)
        TsfAnnexe080101.ShowDialog(Me)
    End Sub

#End Region

#Region "Carte Région"

    '****************************
    'cmdConfigCarteRegion_Click
    '****************************
    Private Sub cmdConfigCarteRegion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConfigCarteRegion.Click
        ' The region-card dialog opens only when the licence field currently holds a valid
        ' licence.
        If IsLicenceValide(txtLicenceCarteRegion) Then
            Dim TsfAnnexe040101 As New frmConfigCarteRegion
            TsfAnnexe040101.ShowDialog(Me)
            ' When the dialog reports IsConfigOk as False after closing, the licence text is
            ' cleared, so the licence is not kept without a finished configuration.
            If TsfAnnexe040101.IsConfigOk = False Then
                txtLicenceCarteRegion.Clear()
            End If
        End If
    End Sub

#End Region

#End Region

#End Region

#Region "Configuration"

#Region "Evènement"
    Private Sub chkConfig_Pdj_Use_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConfig_Pdj_Use.CheckedChanged
        ' Defaults are filled only when Pdj use is checked, and only for times that are blank or
        ' hold just the ':' separator. Times already entered are left unchanged. Unchecking
        ' changes nothing.
        If chkConfig_Pdj_Use.Checked = True Then
            If txtConfig_Pdj_Debut.Text = "" Or txtConfig_Pdj_Debut.Text = ":" Then
                ' The time literal formatted with HH:mm gives "05:00".
                txtConfig_Pdj_Debut.Text = #5:00:00 AM#.ToString("HH:mm")
            End If

            If txtConfig_Pdj_Fin.Text = "" Or txtConfig_Pdj_Fin.Text = ":" Then
                ' The literal formats as "09:59", which ends the default Pdj window.
                txtConfig_Pdj_Fin.Text = #9:59:00 AM#.ToString("HH:mm")
            End If

        End If
    End Sub

    ''' <summary>
    ''' This handler has an empty body, so checking Coll sets no defaults.
    ''' </summary>
    Private Sub chkConfig_Coll_Use_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConfig_Coll_Use.CheckedChanged

    End Sub

    Private Sub chkConfig_Dej_Use_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConfig_Dej_Use.CheckedChanged
        If chkConfig_Dej_Use.Checked = True Then
            If txtConfig_Dej_Debut.Text = "" Or txtConfig_Dej_Debut.Text = ":" Then
                ' The default Dej start is "10:00" and the default end below is "15:59", since
                ' HH:mm gives 3:59 PM in 24-hour form.
                txtConfig_Dej_Debut.Text = #10:00:00 AM#.ToString("HH:mm")
            End If

            If txtConfig_Dej_Fin.Text = "" Or txtConfig_Dej_Fin.Text = ":" Then
                txtConfig_Dej_Fin.Text = #3:59:00 PM#.ToString("HH:mm")
            End If

        End If
    End Sub

    ''' <summary>
    ''' This handler has an empty body as well, so Gout gets no default times.
    ''' </summary>
    Private Sub chkConfig_Gout_Use_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConfig_Gout_Use.CheckedChanged

    End Sub

    Private Sub chkConfig_Din_Use_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConfig_Din_Use.CheckedChanged
        If chkConfig_Din_Use.Checked = True Then
            If txtConfig_Din_Debut.Text = "" Or txtConfig_Din_Debut.Text = ":" Then
                ' The default Din window is "17:00" to "22:59", filled under the same
                ' blank-or-separator rule as the other meals.
                txtConfig_Din_Debut.Text = #5:00:00 PM#.ToString("HH:mm")
            End If

            If txtConfig_Din_Fin.Text = "" Or txtConfig_Din_Fin.Text = ":" Then
                txtConfig_Din_Fin.Text = #10:59:00 PM#.ToString("HH:mm")
            End If

        End If
    End Sub

    Private Sub cmdPcServeur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPcServeur.Click
        ' Any exception inside this block is caught and ignored, so the handler ends without any
        ' message.
        Try

            ' recupération du nom du PC serveur
            Dim strNomPC As String = Conversion.Convert.GetComputerName("")
            ' The flag records whether the name returned by GetComputerName matches the display
            ' text of any combo item.
            Dim bExist As Boolean = False

            ' parcours de la liste des ordinateurs existants
            For Each UIEOrdinateur As Infragistics.Win.ValueListItem In cboPcServeur.Items
                ' Test de l'existence de l'ordinateur dans la liste
                If strNomPC = UIEOrdinateur.DisplayText Then
                    ' Positionnement à l'ordinateur trouvé
                    bExist = True
                    ' The loop stops at the first match, because only its existence matters.
                    Exit For
                End If
            Next UIEOrdinateur
            ' The combo text is set only when a matching item exists. Otherwise the name is shown
            ' in an information box and the selection stays as it was.
            If bExist = True Then
                cboPcServeur.Text = strNomPC
            Else
                MessageBox.Show("Cet ordinateur '" & strNomPC & "' n'apparait pas dans la liste.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ' bouton affichage pour sélection du dossier de sauvegarde en cas de crash
    Private Sub txtEtabConfig_PCRef_Time_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtConfig_PCRef_Time.EditorButtonClick
        Dim componentDialogBrowser As New System.Windows.Forms.FolderBrowserDialog
        Dim directoryEditor As New System.Windows.Forms.Design.FolderNameEditor
        Dim componentDirBrowser As New DirBrowser

        ' Only the DirBrowser dialog is shown. On OK its ReturnPath replaces the field text, and
        ' on Cancel the text stays unchanged.
        If componentDirBrowser.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtConfig_PCRef_Time.Text = componentDirBrowser.ReturnPath
        End If

    End Sub

    Private Sub chkConfigEtabCommun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConfigEtabCommun.Click
        Dim chkBox As System.Windows.Forms.CheckBox = sender

        ' By the time Click is raised, the checkbox has already toggled, so Checked holds the new
        ' state. Checking is reverted when isConfigEtabCommun returns False, and unchecking is
        ' always allowed.
        If chkBox.Checked And Not isConfigEtabCommun() Then
            Dim reponse As DialogResult = MessageBox.Show("Les configurations d'accès à l'espace numérique sont différentes sur les établissements existants, pour activer cette option, veuillez renseigner les mêmes configurations d'accès à l'espace numérique sur tous les établissements", _
                                                  "Configurations communes des établissements", _
                                                  MessageBoxButtons.OK)

            ' The checkbox is unchecked again after the message, so the common option cannot stay
            ' on while the establishment configurations differ.
            chkBox.Checked = False
        End If


    End Sub

    Private Sub cmdCopyCREC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCopyCREC.Click
        ' A clipboard failure, such as the clipboard being held by another process, is reported in
        ' an error box instead of the success message.
        Try
            ' Create a new DataObject.
            Dim dataObj As New DataObject()

            ' set data to a textformat
            dataObj.SetData(DataFormats.Text, txtCREC.Text)

            ' copy the custom DataObject to the Clipboard.
            Clipboard.SetDataObject(dataObj, True)

            ' SetDataObject was called with True, so the copied CREC text stays on the clipboard
            ' after the application exits.
            MessageBox.Show("CREC copié dans le presse-papiers.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#End Region

#Region "Messagerie"

#Region "Evènements"
    ' si Requis est coché, activation des controles d'envoi d'E-mail
    Private Sub chkSmtpLoginRequis_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSmtpLoginRequis.CheckedChanged
        ' The login group can be edited only while the login-required box is checked. Its field
        ' values are kept when it is disabled.
        grpMailLogin.Enabled = chkSmtpLoginRequis.Checked
    End Sub

    Private Sub chkSmtpPwdSecure_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSmtpPwdSecure.CheckedChanged
        ' The guard flag stops the nested CheckedChanged event, which fires when this handler
        ' unchecks the other box.
        If _bModifCheckBoxMessagerieEnCours Then Exit Sub

        If chkSmtpPwdSecure.Checked Then
            ' Checking the secure-password box always unchecks full SSL. Both boxes can still be
            ' off at the same time.
            _bModifCheckBoxMessagerieEnCours = True
            chkSmtpFullSSL.Checked = False
            _bModifCheckBoxMessagerieEnCours = False
        End If
    End Sub
    Private Sub chkSmtpFullSSL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSmtpFullSSL.CheckedChanged
        If _bModifCheckBoxMessagerieEnCours Then Exit Sub

        If chkSmtpFullSSL.Checked Then
            ' This mirrors the handler above: checking full SSL unchecks the secure-password box,
            ' with the flag raised so that box's handler returns at once.
            _bModifCheckBoxMessagerieEnCours = True
            chkSmtpPwdSecure.Checked = False
            _bModifCheckBoxMessagerieEnCours = False
        End If
    End Sub

    Private Sub cmdTestMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTestMail.Click
        ' vérification du contenu des champs
        Dim strCurrentEtabMail As String = "", strRecipientsMail As String = ""

        ' Nothing is sent unless the mail fields pass IsSaisieValideMessagerie. The cursor changes
        ' only after this check, so an early exit needs no cursor reset.
        If IsSaisieValideMessagerie() = False Then Exit Sub

        ' changement du pointeur de souris
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Engrenage)

        Try
            Dim etab As VELRELIA.DataClass.TSF_EtabConfig = Nothing
            Dim retenuDexport As Boolean = False

            ' Récupération de l'adresse E-Mail de l'établissement courant
            For Each etabConfig As TSF_EtabConfig In [Global].Variables.ListEtabConfig.Values
                ' Only the first entry of ListEtabConfig, in the collection's enumeration order,
                ' supplies the sender address and display name.
                etab = etabConfig
                Exit For
            Next

            ' Récupération des adresses actuelles de travail et de destination
            strCurrentEtabMail = etab.EtabInfos_Mail
            strRecipientsMail = strCurrentEtabMail ' en mode test on envoie vers sois-même

            ' An empty address raises an exception, which the Catch below shows as an error
            ' message box.
            If strCurrentEtabMail = "" Then
                Throw New Exception("Adresse E-Mail de l'établissement non configurée.")
            End If

            ' message de base pour test
            Dim strSubject As String = "Test d'envoi d'E-Mail par LorbeVo réussi"
            ' The euro sign in the second line checks how the mail engine handles characters
            ' outside ASCII.
            Dim strMessage As String = "La procédure d'envoi d'E-mail par LorbeVo est validée." + vbCrLf + _
                                       "Cette seconde ligne contient le caractère spécial € (euro) pour vérifier qu'il est correctement géré."

            ' phase d'envoi de l'E-mail
            Dim etabSender As New System.Net.Mail.MailAddress(strCurrentEtabMail, etab.Etab_Nom)
            Dim etabRecipient As New System.Net.Mail.MailAddress(strRecipientsMail)
            ' Every SMTP setting comes straight from the form fields, not from saved
            ' configuration, so the test checks what is typed before Valider.
            Dim moteurMail As New Web.Mail(etabSender, etabRecipient, strSubject, _
                                           strMessage, txtSmtpServeur.Text, txtSmtpPort.Text, _
                                           chkSmtpLoginRequis.Checked, txtSmtpLogin.Text, txtSmtpPwd.Text, _
                                           chkSmtpPwdSecure.Checked, chkSmtpFullSSL.Checked, 5000)
            moteurMail.Send()

            MessageBox.Show("E-Mail envoyé avec succès vers " + strRecipientsMail, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Every exception is caught here, so the cursor reset after the block runs on both
            ' success and failure.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' changement du pointeur de souris
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub cmdMailToDispo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMailToDispo.Click, lstMailSelect.DoubleClick
        ' An index of -1 means nothing is selected, and the click or double-click is then ignored.
        If lstMailSelect.SelectedIndex <> -1 Then
            ' The item is added to the other list before RemoveAt, while SelectedItem still refers
            ' to it. Removing it first would change the selection.
            lstMailDispo.Items.Add(lstMailSelect.SelectedItem)
            lstMailSelect.Items.RemoveAt(lstMailSelect.SelectedIndex)
        End If
    End Sub

    Private Sub cmdMailToSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMailToSelect.Click, lstMailDispo.DoubleClick
        ' This mirrors the move above, from the available list to the selected list, with the same
        ' order of Add then RemoveAt.
        If lstMailDispo.SelectedIndex <> -1 Then
            lstMailSelect.Items.Add(lstMailDispo.SelectedItem)
            lstMailDispo.Items.RemoveAt(lstMailDispo.SelectedIndex)
        End If
    End Sub
#End Region

#End Region

#Region "Proxy"
    ' bouton affichage pour sélection du dossier d'extraction par défaut
    Private Sub txtAttachmentDirectory_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtAttachmentDirectory.EditorButtonClick
        Dim folderBrowser As New System.Windows.Forms.FolderBrowserDialog

        ' The field changes only when the user confirms with OK. Cancel leaves the previous
        ' directory in place.
        If folderBrowser.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtAttachmentDirectory.Text = folderBrowser.SelectedPath
        End If
    End Sub

    Private Sub chkProxyUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProxyUse.CheckedChanged
        ' grpProxy can be used only while chkProxyUse is checked. Its values are kept when it is
        ' disabled.
        grpProxy.Enabled = chkProxyUse.Checked
    End Sub

    Private Sub chkProxyUseFtp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProxyUseFtp.CheckedChanged
        ' The FTP proxy group follows its own checkbox, independently of the general proxy group.
        grpProxyFtp.Enabled = chkProxyUseFtp.Checked
    End Sub
#End Region
End Class
