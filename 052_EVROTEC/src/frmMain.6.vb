' Event handlers for the main configuration form, covering the biometric, cafeteria, kiosk,
' screensaver and general settings. Most of them keep controls enabled or disabled to match
' checkboxes and combo values, or fill text boxes from folder and file pickers. Several handlers
' call each other directly, passing the control and Nothing, so that dependent states are
' recomputed whenever an upstream checkbox changes. Paired controls on the simple and advanced
' panels copy their values to each other. The APLON mode handler swaps configuration files on
' disk, reloads the settings and uses a flag to block re-entry.
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Affichage
Imports VELRELIA.DriverPIC
Imports VELRELIA.Graphisme
Imports VELRELIA.Environnement
Imports VELRELIA.Web
Imports VELRELIA.Global
Imports VELRELIA.Passe

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The error icon on the button is cleared first; any exception raised by SelectListeAdrBio
    ''' ends in the empty Catch, so no message is shown.
    ''' </summary>
    Private Sub cmdSelf_Biometrie_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelf_Biometrie_Refresh.Click
        ErrProvider.SetError(cmdSelf_Biometrie_Refresh, "")
        Try
            SelectListeAdrBio()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The backup group can only be edited while its checkbox is ticked.
    ''' </summary>
    Private Sub chkSelf_BioSvg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelf_BioSvg.CheckedChanged
        grpSelf_BioSvg.Enabled = chkSelf_BioSvg.Checked
    End Sub

    ''' <summary>
    ''' The picker opens at the path already typed, and cancelling leaves the text unchanged.
    ''' </summary>
    Private Sub txtSelf_BioSvgRepertoire_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtSelf_BioSvgRepertoire.EditorButtonClick
        Dim Dlg As New FolderBrowserDialog
        Dlg.SelectedPath = txtSelf_BioSvgRepertoire.Text
        If (Dlg.ShowDialog() = DialogResult.OK) Then
            txtSelf_BioSvgRepertoire.Text = Dlg.SelectedPath
        End If
    End Sub

    Private Sub chkSelf_BioAdapterSeuil_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelf_BioAdapterSeuil.CheckedChanged
        grpSelf_BioAdapterSeuil.Enabled = chkSelf_BioAdapterSeuil.Checked
    End Sub

    Private Sub chkCFT_ActiverAfficheur_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCFT_ActiverAfficheur.CheckedChanged
        cboCFT_PortComAfficheur.Enabled = chkCFT_ActiverAfficheur.Checked
    End Sub

    ''' <summary>
    ''' The printer COM port can only be chosen when ValueImprimante is nonzero.
    ''' </summary>
    Private Sub impCFT_Model_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles impCFT_Model.ValueChanged
        cboCFT_PortComImprimante.Enabled = (impCFT_Model.ValueImprimante <> 0)
    End Sub

    ''' <summary>
    ''' Both branches call the same routine for Cafet.exe under AppDir; only the ShortCut argument
    ''' differs: Desktop when ticked, none when not.
    ''' </summary>
    Private Sub chkCFT_AutoStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCFT_AutoStart.CheckedChanged
        If chkCFT_AutoStart.Checked Then
            VELRELIA.Environnement.Environnement.StartUpAppliWithWindows(AppDir & "\Cafet.exe", VELRELIA.Environnement.Environnement.ShortCut.Desktop)
        Else
            VELRELIA.Environnement.Environnement.StartUpAppliWithWindows(AppDir & "\Cafet.exe", VELRELIA.Environnement.Environnement.ShortCut.none)
        End If
    End Sub

    ''' <summary>
    ''' Only chkCFT_PtStdSelf decides the panel state, even when chkCFT_UseF3 raised the event.
    ''' </summary>
    Private Sub chkCFT_PtStdSelf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCFT_PtStdSelf.CheckedChanged, chkCFT_UseF3.CheckedChanged
        pnlCFT_PtStdSelf.Enabled = chkCFT_PtStdSelf.Checked
    End Sub

    ''' <summary>
    ''' The terminal field and the second COM port follow the RS232 reader checkbox, then
    ''' DisabledGridPIC recomputes the PIC grid state.
    ''' </summary>
    Private Sub chkCFT_LecteurRS232_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCFT_LecteurRS232.CheckedChanged
        txtCFT_BorneRS232.Enabled = chkCFT_LecteurRS232.Checked
        cboPortComCafetBis.Enabled = chkCFT_LecteurRS232.Checked
        DisabledGridPIC()
    End Sub

    ''' <summary>
    ''' One handler serves fourteen COM port combos. The sender is passed to InitPortCOMName just
    ''' before its list drops down, so the ports are read when the user opens the list rather than
    ''' at form load.
    ''' </summary>
    Private Sub cboPortComCafetBis_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboPortComCafet.BeforeDropDown, cboPortComCafetBis.BeforeDropDown, cboPortComKiosk.BeforeDropDown, cboPortComKioskBis.BeforeDropDown, cboPortComSelf.BeforeDropDown, cboPortComSelfBis.BeforeDropDown, cboPortComSelf2.BeforeDropDown, cboPortComCentrale.BeforeDropDown, cboPortComDetect.BeforeDropDown, cboCFT_PortComImprimante.BeforeDropDown, cboCFT_PortComAfficheur.BeforeDropDown, cboSelf_PortComImprimante.BeforeDropDown, cboKSK_PortComCB.BeforeDropDown, cboKSK_PortComImprimante.BeforeDropDown
        InitPortCOMName(sender)
    End Sub

    Private Sub chkCPYConvertirImpulsionsEnA4_CheckedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCPYConvertirImpulsionsEnA4.CheckedValueChanged
        ModeControl(sender)
    End Sub

    ''' <summary>
    ''' The button stays disabled during the probe so it cannot be started twice. A temporary
    ''' frmTransPIC is created only to call OpenDepileurRSDepil, which returns the port name.
    ''' </summary>
    Private Sub cmdKSK_DetectRSDepil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKSK_DetectRSDepil.Click
        lblKSK_RSDepil.Text = ""
        cmdKSK_DetectRSDepil.Enabled = False
        Dim sCom As String
        Dim Pic As New frmTransPIC

        sCom = ""
        sCom = Pic.OpenDepileurRSDepil
        ' Success needs both the connected flag and a non-empty port name; an empty name counts as
        ' not detected.
        If Pic.RSDepilConnected AndAlso sCom <> "" Then
            lblKSK_RSDepil.Text = "Connecté au port " & sCom
        Else
            lblKSK_RSDepil.Text = "Aucun dépileur détecté"
        End If
        ' The device and the temporary form are closed whether or not a unit was found.
        Pic.CloseDepileurRSDepil()
        Pic.Close()
        cmdKSK_DetectRSDepil.Enabled = True
    End Sub

    Private Sub cboKSK_MonnayeurTypeEncaiss_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKSK_MonnayeurTypeEncaiss.ValueChanged
        ' The operating mode combo is enabled only when the coin checkbox is ticked and the
        ' payment type is not 3. For example, type 3 with the box ticked still gives False.
        cboKSK_MonnayeurFonctionnement.Enabled = If(cboKSK_MonnayeurTypeEncaiss.Value = 3 OrElse chkKSK_Monnayeur.Checked <> True, False, True)
    End Sub

    Private Sub cboKSK_ModelKiosk_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKSK_ModelKiosk.ValueChanged
        ' The model key picks an embedded image, and an unknown key clears it.
        ' InitMonnayeurTypeEncaiss is called after every model change, before the picture is
        ' redrawn.
        Select Case cboKSK_ModelKiosk.Value
            Case "blanc"
                imgKiosk.Image = Image.GetFromRessource("VELRELIA.Ressources.KioskBlanc128.png")
            Case "noir"
                imgKiosk.Image = Image.GetFromRessource("VELRELIA.Ressources.KioskNoir128.png")
            Case "rouge"
                imgKiosk.Image = Image.GetFromRessource("VELRELIA.Ressources.KioskRouge128.png")
            Case "mural"
                imgKiosk.Image = Image.GetFromRessource("VELRELIA.Ressources.KioskMural128.png")
            Case "open"
                imgKiosk.Image = Image.GetFromRessource("VELRELIA.Ressources.KioskOpen128.png")
            Case Else
                imgKiosk.Image = Nothing
        End Select
        InitMonnayeurTypeEncaiss()
        imgKiosk.Refresh()
    End Sub

    Private Sub cboKSK_ModelCB_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKSK_ModelCB.ValueChanged
        ' Setting imgCB.Image to Nothing for an unknown key leaves the picture empty.
        Select Case cboKSK_ModelCB.Value
            Case "CAD30"
                imgCB.Image = Image.GetFromRessource("VELRELIA.Ressources.KioskCAD30.png")
            Case "CAD30_V2"
                imgCB.Image = Image.GetFromRessource("VELRELIA.Ressources.KioskCAD30_V2.png")
            Case "IUP250"
                imgCB.Image = Image.GetFromRessource("VELRELIA.Ressources.KioskIUP250.png")
            Case Else
                imgCB.Image = Nothing
        End Select
        ' Entry 0 of the list disables the CB port and unticks chkKSK_CB. Changing chkKSK_CB
        ' raises the shared checkbox handler below, which writes cboKSK_ModelCB back in turn.
        cboKSK_PortComCB.Enabled = (cboKSK_ModelCB.SelectedIndex <> 0)
        chkKSK_CB.Checked = (cboKSK_ModelCB.SelectedIndex <> 0)
        imgCB.Refresh()
    End Sub

    Private Sub txtKSKCheminReseau_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtKSKCheminReseau.EditorButtonClick
        Dim Dlg As New FolderBrowserDialog
        Dlg.SelectedPath = txtKSKCheminReseau.Text
        If (Dlg.ShowDialog() = DialogResult.OK) Then
            txtKSKCheminReseau.Text = Dlg.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' The current path is preselected only if that file still exists. The filter accepts JPEG and
    ''' BMP only.
    ''' </summary>
    Private Sub txtKSKLogoPub_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtKSKLogoPub.EditorButtonClick
        Dim Dlg As New OpenFileDialog
        Dlg.Filter = "Fichiers Images (*.jpg;*.jpeg;*.bmp)|*.BMP;*.JPEG;*.JPG"
        Dlg.Multiselect = False
        Dlg.CheckFileExists = True
        Dlg.CheckPathExists = True
        If IO.File.Exists(txtKSKLogoPub.Text) Then Dlg.FileName = txtKSKLogoPub.Text
        If (Dlg.ShowDialog() = DialogResult.OK) Then
            txtKSKLogoPub.Text = Dlg.FileName
        End If
    End Sub

    ''' <summary>
    ''' Shared by eleven kiosk checkboxes. ModeControl runs first. The three dependent handlers are
    ''' then called directly, because their results depend on chkKSK_CBMinMaxAutorise,
    ''' chkKSK_MonnayeurMinMaxAutorise and chkKSK_Reservation, which raise this event rather than
    ''' theirs.
    ''' </summary>
    Private Sub chkKSK_Reservation_CheckedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKSK_Reservation.CheckedValueChanged, chkKSK_Presence.CheckedValueChanged, chkKSK_DepotCheque.CheckedValueChanged, chkKSK_CartePerdue.CheckedValueChanged, chkKSK_CJ.CheckedValueChanged, chkKSK_Monnayeur.CheckedValueChanged, chkKSK_MonnayeurMinMaxAutorise.CheckedValueChanged, chkKSK_CBMinMaxAutorise.CheckedValueChanged, chkKSK_CB.CheckedValueChanged, chkKSK_CarteOublieTemporaire.CheckedValueChanged, chkKSK_CarteOublie.CheckedValueChanged
        ModeControl(sender)
        optKSK_MaxAutorise_ValueChanged(optKSK_TypeAutorisation, Nothing)
        optKSK_MonnayeurTypeAutorisation_ValueChanged(optKSK_MonnayeurTypeAutorisation, Nothing)
        chkKSK_ReservFlash_CheckedChanged(chkKSK_ReservFlash, Nothing)
        ' Every call disables chkKSK_GererErrI1 again; only a double-click on imgKSK_infoCB turns
        ' it back on.
        chkKSK_GererErrI1.Enabled = False
        ' The name is read late-bound from the Object sender. Ticking the CB box with model
        ' "AUCUN" switches to "IUP250", and unticking it always forces "AUCUN". Both assignments
        ' raise cboKSK_ModelCB_ValueChanged, which sets chkKSK_CB from SelectedIndex.
        If sender.name = "chkKSK_CB" Then
            If CType(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor).Checked Then
                If cboKSK_ModelCB.Value = "AUCUN" Then cboKSK_ModelCB.Value = "IUP250"
            Else
                cboKSK_ModelCB.Value = "AUCUN"
            End If
        End If
    End Sub
    ''' <summary>
    ''' The cheque-number-required option can only be edited when extra input is requested at cheque
    ''' deposit.
    ''' </summary>
    Private Sub chkKSK_DepotChequeSaisieComplement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKSK_DepotChequeSaisieComplement.CheckedChanged
        chkKSK_NumChqObligatoire.Enabled = chkKSK_DepotChequeSaisieComplement.Checked
    End Sub

    Private Sub txtKSK_SendMailTo_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtKSK_SendMailTo.EditorButtonClick
        Try
            Dim sMail As String = txtKSK_SendMailTo.Text
            ' The check is minimal: the address must be non-blank and contain an '@' and a '.'
            ' anywhere, so "a.b@c" passes. A failing address shows an error and sends nothing.
            If sMail.Trim.Length = 0 OrElse sMail.IndexOf("@") = -1 OrElse sMail.IndexOf(".") = -1 Then
                MessageBox.Show("Adresse mail non valide", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attendre)

            ' The typed address is passed as both the first and the second argument of
            ' MailMessage.
            Dim sRetour As String = WebServiceTS.MailMessage(txtKSK_SendMailTo.Text, txtKSK_SendMailTo.Text, "Message KIOSK", "Essai envoi d'un message EVROTEC")
            Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)

            ' Only the exact return "1" counts as sent; any other string is reported as an
            ' unavailable service or a wrong address.
            If sRetour = "1" Then
                MessageBox.Show("Message envoyé avec succès à l'adresse " & txtKSK_SendMailTo.Text, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Service non disponible ou adresse du destinataire incorrect", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The button's error icon is cleared before SelectEtab reloads the establishment list.
    ''' </summary>
    Private Sub cmdKSK_Raffraichir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKSK_Raffraichir.Click
        ErrProvider.SetError(cmdKSK_Raffraichir, "")
        SelectEtab()
    End Sub

    Private Sub cmdKSK_AppliCompteRaffraichir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKSK_AppliCompteRaffraichir.Click
        ErrProvider.SetError(cmdKSK_AppliCompteRaffraichir, "")
        ' The entries currently ticked, as returned by GetListeAppliCompteCoches, are handed to
        ' ActualiserListeAppliCompte.
        ActualiserListeAppliCompte(GetListeAppliCompteCoches)
    End Sub

    ''' <summary>
    ''' The meal-count fields are enabled only when min/max is ticked and the type is "repas"; the
    ''' amount fields need "montant". For example, ticked with "montant" enables the amounts and
    ''' disables the counts, and unticked disables both. The labels follow their fields.
    ''' </summary>
    Private Sub optKSK_MaxAutorise_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKSK_TypeAutorisation.ValueChanged
        numKSK_NbMaxRepas.Enabled = If(chkKSK_CBMinMaxAutorise.Checked = False OrElse optKSK_TypeAutorisation.Value <> "repas", False, True)
        numKSK_NbMiniRepas.Enabled = numKSK_NbMaxRepas.Enabled
        lblA2.Enabled = numKSK_NbMaxRepas.Enabled
        txtKSK_CBMaxMontant.Enabled = If(chkKSK_CBMinMaxAutorise.Checked = False OrElse optKSK_TypeAutorisation.Value <> "montant", False, True)
        txtKSK_CBMinMontant.Enabled = txtKSK_CBMaxMontant.Enabled
        lblA1.Enabled = txtKSK_CBMaxMontant.Enabled
    End Sub

    ''' <summary>
    ''' Same rule as the card limits, applied to the coin mechanism's own checkbox and option set.
    ''' </summary>
    Private Sub optKSK_MonnayeurTypeAutorisation_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKSK_MonnayeurTypeAutorisation.ValueChanged
        numKSK_MonnayeurNbMaxRepas.Enabled = If(chkKSK_MonnayeurMinMaxAutorise.Checked = False OrElse optKSK_MonnayeurTypeAutorisation.Value <> "repas", False, True)
        numKSK_MonnayeurNbMiniRepas.Enabled = numKSK_MonnayeurNbMaxRepas.Enabled
        lblA2Monnayeur.Enabled = numKSK_MonnayeurNbMaxRepas.Enabled
        txtKSK_MonnayeurMaxMontant.Enabled = If(chkKSK_MonnayeurMinMaxAutorise.Checked = False OrElse optKSK_MonnayeurTypeAutorisation.Value <> "montant", False, True)
        txtKSK_MonnayeurMinMontant.Enabled = txtKSK_MonnayeurMaxMontant.Enabled
        lblA1Monnayeur.Enabled = txtKSK_MonnayeurMaxMontant.Enabled
    End Sub

    ''' <summary>
    ''' Any option other than index 0 enables the limit label and both limit fields.
    ''' </summary>
    Private Sub optKSK_CJ_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKSK_CJ.ValueChanged
        lblCJLimite.Enabled = (optKSK_CJ.CheckedIndex <> 0)
        numKSK_LimiteCJ.Enabled = lblCJLimite.Enabled
        numKSK_LimiteOubli.Enabled = lblCJLimite.Enabled
    End Sub

    Private Sub impKSK_Model_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles impKSK_Model.ValueChanged
        ' The port needs a nonzero printer value. The TG2460 state box is enabled only for printer
        ' values 5 or 6.
        cboKSK_PortComImprimante.Enabled = (impKSK_Model.ValueImprimante <> 0)
        chkKSK_EtatTG2460.Enabled = If(impKSK_Model.ValueImprimante <> 5 AndAlso impKSK_Model.ValueImprimante <> 6, False, True)
    End Sub

    ''' <summary>
    ''' This is the only place in the form that turns chkKSK_GererErrI1 back on after the shared
    ''' checkbox handler disables it.
    ''' </summary>
    Private Sub imgKSK_infoCB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgKSK_infoCB.DoubleClick
        chkKSK_GererErrI1.Enabled = True
    End Sub

    Private Sub chkKSK_ReservFlash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKSK_ReservFlash.CheckedChanged
        ' Both flash fields need flash booking and reservation ticked. The shared checkbox handler
        ' calls this one, so unticking reservation also disables them.
        txtKSK_FlashDebut.Enabled = chkKSK_ReservFlash.Checked And chkKSK_Reservation.Checked
        txtKSK_FlashFin.Enabled = txtKSK_FlashDebut.Enabled
    End Sub

    ''' <summary>
    ''' chkKSK_LecteurRS232 is also handled by chkKSK_Rs232Hybride_CheckedChanged, so DisabledCodage
    ''' runs as well on each change.
    ''' </summary>
    Private Sub chkKSK_LecteurRS232_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKSK_LecteurRS232.CheckedChanged
        pnlKSK_RS232.Enabled = chkKSK_LecteurRS232.Checked
        DisabledGridPIC()
    End Sub

    Private Sub chkKSK_Retard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKSK_Retard.CheckedChanged
        chkKSK_RetardMotif.Enabled = chkKSK_Retard.Checked
    End Sub

    Private Sub chkKSK_RetardMotif_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKSK_RetardMotif.CheckedChanged
        chkKSK_RetardMotifObligatoire.Enabled = chkKSK_RetardMotif.Checked
    End Sub

    Private Sub chkKSK_ModeAPLON_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKSK_ModeAPLON.CheckedChanged
        ' The flag blocks re-entry, because setting Checked below raises this event again. It must
        ' be reset on every path out, or later clicks would be ignored.
        If bModeAPLONCheckedChanged_EnCours Then Exit Sub
        bModeAPLONCheckedChanged_EnCours = True
        ' Files are swapped only while _FormLoad is set. Otherwise only GererModeAplon and
        ' DisabledCodage run.
        If _FormLoad Then
            ' Only a Yes answer goes ahead; No or Cancel untick the box again.
            If chkKSK_ModeAPLON.Checked AndAlso MessageBox.Show("En activant ce mode, toutes les configurations non utilisées vont être réinitialisées." & vbNewLine & vbNewLine & "Etes-vous sûr ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                chkKSK_ModeAPLON.Checked = False
                bModeAPLONCheckedChanged_EnCours = False
                Exit Sub
            End If

            ' Both paths start as the live configuration file and are always overwritten by one
            ' branch below.
            Dim sCh1 As String = VELRELIA.Global.Variables.ConfigEVROTEC.NameFile
            Dim sCh2 As String = VELRELIA.Global.Variables.ConfigEVROTEC.NameFile
            If chkKSK_ModeAPLON.Checked Then
                ' NameFile must end in ".cfg" (4 characters); a shorter name makes Substring
                ' throw. For example, "C:\Evrotec\EVROTEC.cfg" gives "C:\Evrotec\EVROTEC_TS.cfg" and
                ' "C:\Evrotec\EVROTEC_APLON.cfg". Turning the mode on saves the current file as _TS and
                ' brings back the _APLON copy.
                sCh1 = VELRELIA.Global.Variables.ConfigEVROTEC.NameFile.Substring(0, VELRELIA.Global.Variables.ConfigEVROTEC.NameFile.Length - ".cfg".Length) & "_TS.cfg"
                sCh2 = VELRELIA.Global.Variables.ConfigEVROTEC.NameFile.Substring(0, VELRELIA.Global.Variables.ConfigEVROTEC.NameFile.Length - ".cfg".Length) & "_APLON.cfg"
            Else
                ' Turning the mode off does the reverse: the live file is saved as _APLON and the
                ' _TS copy is brought back.
                sCh1 = VELRELIA.Global.Variables.ConfigEVROTEC.NameFile.Substring(0, VELRELIA.Global.Variables.ConfigEVROTEC.NameFile.Length - ".cfg".Length) & "_APLON.cfg"
                sCh2 = VELRELIA.Global.Variables.ConfigEVROTEC.NameFile.Substring(0, VELRELIA.Global.Variables.ConfigEVROTEC.NameFile.Length - ".cfg".Length) & "_TS.cfg"
            End If
            ' File.Copy without the overwrite flag throws if the target exists, so any older
            ' backup is deleted first.
            If IO.File.Exists(sCh1) Then IO.File.Delete(sCh1)
            IO.File.Copy(VELRELIA.Global.Variables.ConfigEVROTEC.NameFile, sCh1)
            ' The other copy is restored only if it exists. On the first switch none exists, so
            ' the live file is only backed up and stays in use.
            If IO.File.Exists(sCh2) Then
                IO.File.Delete(VELRELIA.Global.Variables.ConfigEVROTEC.NameFile)
                IO.File.Copy(sCh2, VELRELIA.Global.Variables.ConfigEVROTEC.NameFile)
                ' The global settings are reloaded from sFichierEVROTEC before ChargeTabPage
                ' refills the tabs from them.
                VELRELIA.Global.GlobalInit.InitGlobalConfigEVROTEC(sFichierEVROTEC)
                Me.Refresh()
                ChargeTabPage()
            End If
        End If
        ' GererModeAplon runs on every call that gets past the flag, whether or not files were
        ' swapped. The flag is cleared before DisabledCodage.
        GererModeAplon()
        bModeAPLONCheckedChanged_EnCours = False
        DisabledCodage()
    End Sub

    ''' <summary>
    ''' Runs alongside chkKSK_LecteurRS232_CheckedChanged for the RS232 box, and alone for the
    ''' hybrid box.
    ''' </summary>
    Private Sub chkKSK_Rs232Hybride_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKSK_LecteurRS232.CheckedChanged, chkKSK_Rs232Hybride.CheckedChanged
        DisabledCodage()
    End Sub

    ''' <summary>
    ''' The four APLON pickers share one pattern: a single .txt file, preselected only if it exists,
    ''' and written back only on OK.
    ''' </summary>
    Private Sub txtKSK_AplonCheminFichierEleves_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtKSK_AplonCheminFichierEleves.EditorButtonClick
        Dim Dlg As New OpenFileDialog
        Dlg.Filter = "Fichiers des élèves à importer (*.txt)|*.TXT"
        Dlg.Multiselect = False
        Dlg.CheckFileExists = True
        Dlg.CheckPathExists = True
        If IO.File.Exists(txtKSK_AplonCheminFichierEleves.Text) Then Dlg.FileName = txtKSK_AplonCheminFichierEleves.Text
        If (Dlg.ShowDialog() = DialogResult.OK) Then txtKSK_AplonCheminFichierEleves.Text = Dlg.FileName
    End Sub
    Private Sub txtKSK_AplonCheminFichierMotifsRetard_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtKSK_AplonCheminFichierMotifsRetard.EditorButtonClick
        Dim Dlg As New OpenFileDialog
        Dlg.Filter = "Fichiers des motifs à importer (*.txt)|*.TXT"
        Dlg.Multiselect = False
        Dlg.CheckFileExists = True
        Dlg.CheckPathExists = True
        If IO.File.Exists(txtKSK_AplonCheminFichierMotifsRetard.Text) Then Dlg.FileName = txtKSK_AplonCheminFichierMotifsRetard.Text
        If (Dlg.ShowDialog() = DialogResult.OK) Then txtKSK_AplonCheminFichierMotifsRetard.Text = Dlg.FileName
    End Sub
    Private Sub txtKSK_AplonCheminFichierRetards_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtKSK_AplonCheminFichierRetards.EditorButtonClick
        Dim Dlg As New OpenFileDialog
        Dlg.Filter = "Fichiers des retards à importer (*.txt)|*.TXT"
        Dlg.Multiselect = False
        Dlg.CheckFileExists = True
        Dlg.CheckPathExists = True
        If IO.File.Exists(txtKSK_AplonCheminFichierRetards.Text) Then Dlg.FileName = txtKSK_AplonCheminFichierRetards.Text
        If (Dlg.ShowDialog() = DialogResult.OK) Then txtKSK_AplonCheminFichierRetards.Text = Dlg.FileName
    End Sub
    ''' <summary>
    ''' CheckFileExists is set here too, so the chosen exchange file must already exist.
    ''' </summary>
    Private Sub txtKSK_AplonCheminFichierEchangeRetard_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtKSK_AplonCheminFichierEchangeRetard.EditorButtonClick
        Dim Dlg As New OpenFileDialog
        Dlg.Filter = "Fichiers d'échange des retards à exporter (*.txt)|*.TXT"
        Dlg.Multiselect = False
        Dlg.CheckFileExists = True
        Dlg.CheckPathExists = True
        If IO.File.Exists(txtKSK_AplonCheminFichierEchangeRetard.Text) Then Dlg.FileName = txtKSK_AplonCheminFichierEchangeRetard.Text
        If (Dlg.ShowDialog() = DialogResult.OK) Then txtKSK_AplonCheminFichierEchangeRetard.Text = Dlg.FileName
    End Sub

    ''' <summary>
    ''' Screensaver files take standard switches: "/c:" opens its settings, and the test button
    ''' below passes "/s" to run it. UseShellExecute False starts the .scr directly. Nothing happens
    ''' if the file is missing under AppDir\Bin.
    ''' </summary>
    Private Sub cmdCPTConfigurerVeille_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCPTConfigurerVeille.Click
        Dim FichierVeille As String = VELRELIA.Global.Variables.AppDir & "\Bin\VeilleTURBO-Self.scr"
        If IsFileExist(FichierVeille) Then
            Dim Proc As New ProcessStartInfo()
            Proc.Arguments = "/c:"
            Proc.FileName = FichierVeille
            Proc.UseShellExecute = False
            Process.Start(Proc)
        End If
    End Sub

    Private Sub cmdCPTTesterVeille_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCPTTesterVeille.Click
        Dim FichierVeille As String = VELRELIA.Global.Variables.AppDir & "\Bin\VeilleTURBO-Self.scr"
        If IsFileExist(FichierVeille) Then
            Dim Proc As New ProcessStartInfo()
            Proc.Arguments = "/s"
            Proc.FileName = FichierVeille
            Proc.UseShellExecute = False
            Process.Start(Proc)
        End If
    End Sub

    Private Sub chkCPTVeilleTS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Ticking the option is undone when the screensaver file is absent, so both buttons stay
        ' disabled in that case.
        If chkCPTVeilleTS.Checked Then
            Dim FichierVeille As String = VELRELIA.Global.Variables.AppDir & "\Bin\VeilleTURBO-Self.scr"
            If Not IsFileExist(FichierVeille) Then
                chkCPTVeilleTS.CheckState = CheckState.Unchecked
            End If
        End If
        cmdCPTConfigurerVeille.Enabled = chkCPTVeilleTS.Checked
        cmdCPTTesterVeille.Enabled = chkCPTVeilleTS.Checked
    End Sub

    Private Sub cmdAvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvance.Click
        ' Confirmation is asked only when the simple panel is hidden, and No stops the switch.
        ' InitConfigSimple receives the panel's visibility as it was before the call.
        If pnlEvrotecSimple.Visible = False Then
            Dim sMess As String = "La configuration simplifiée modifie les paramètres suivant :" & vbNewLine
            sMess = sMess & "   - Onglet Self / Utiliser un lecteur RS232 en direct (ou TSV)" & vbNewLine
            sMess = sMess & "   - Onglet Général / La base de données se trouve sur un serveur" & vbNewLine & vbNewLine
            sMess = sMess & " Voulez-vous continuer ?"
            If MessageBox.Show(sMess, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        InitConfigSimple(pnlEvrotecSimple.Visible)
    End Sub

    ''' <summary>
    ''' The IP and port fields on the two panels copy their values both ways, so a change on either
    ''' side reaches the other.
    ''' </summary>
    Private Sub txtGen2_IpReseau_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGen2_IpReseau.ValueChanged
        txtGen_IpReseau.Value = txtGen2_IpReseau.Value
    End Sub

    Private Sub txtGen_IpReseau_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGen_IpReseau.ValueChanged
        txtGen2_IpReseau.Value = txtGen_IpReseau.Value
    End Sub

    Private Sub txtGen2_PortReseau_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGen2_PortReseau.ValueChanged
        txtGen_PortReseau.Value = txtGen2_PortReseau.Value
    End Sub

    Private Sub txtGen_PortReseau_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGen_PortReseau.ValueChanged
        txtGen2_PortReseau.Value = txtGen_PortReseau.Value
    End Sub

    Private Sub cboGen_Prog_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGen_Prog.ValueChanged
        ' When _FormLoad is set, choosing "Z" while Hyper.IsHyperOk returns False reverts to the
        ' value in cboGen2_Prog. Any other value is copied across.
        If _FormLoad AndAlso cboGen_Prog.Value = "Z" AndAlso Hyper.IsHyperOk() = False Then
            cboGen_Prog.Value = cboGen2_Prog.Value
        Else
            cboGen2_Prog.Value = cboGen_Prog.Value
        End If
    End Sub
    Private Sub cboGen2_Prog_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGen2_Prog.ValueChanged
        ' Copying into cboGen_Prog raises the handler above, so "Z" from this combo is subject to
        ' the same Hyper check.
        cboGen_Prog.Value = cboGen2_Prog.Value
    End Sub

    Private Sub cboPortComKiosk_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The value is synced through ChangeValueCombo, which also receives the Bis combo's
        ' ValueChanged handler.
        ChangeValueCombo(cboPortComKiosk, cboPortComKioskBis, AddressOf cboPortComKioskBis_ValueChanged)
    End Sub
End Class
