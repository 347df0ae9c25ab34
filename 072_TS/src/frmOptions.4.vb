' Moves the options popup's settings between the ConfigTS store and its controls. ChargeConfig
' fills each control from a stored key, with a per-key default, and SaveConfig writes the controls
' back under the same keys before persisting the store. IsSaisieValide checks the database server
' address and the backup path and reports problems through ErrorProvider; SaveConfig does no
' validation of its own. Two control groups are shown only when a ListParametre flag allows it.
' Saving can also close the main form's MDI children, push a .cfg file to the database and rebuild
' the main menu.
Option Strict Off
Option Explicit On

Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports VELRELIA.Validation
Imports System.IO

Partial Public Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

    ''' <summary>
    ''' Reads every option from ConfigTS into the controls. The second argument of ConfigTS.Value is
    ''' the fallback used for the load. The method ends by syncing the dependent enabled states to
    ''' the loaded check values.
    ''' </summary>
    Private Sub ChargeConfig()

        txtCheminReseau.Text = ConfigTS.Value("sCheminReseau", ConfigTS.Value("sCheminLocal\Echanges", "C:\VELRELIA\Echanges"))
        cboLangue.Value = ConfigTS.Value("sLangue")
        txtIpServerBDD.Text = ConfigTS.Value("sIpServerBDD", "127.0.0.1")
        ' The default is an integer, while SaveConfig stores the port as text. Option Strict Off
        ' lets both values be assigned to Text.
        txtPortServerBDD.Text = ConfigTS.Value("sPortServerBDD", 5432)
        txtMdpMajNet.Text = ConfigTS.Value("sMdpMajNet", "")

        chkCheckUpdateInternet.Checked = ConfigTS.Value("bCheckUpdateInternet", False)
        chkMultiInstance.Checked = ConfigTS.Value("bMultiInstance", False)
        chkTranfertZero.Checked = ConfigTS.Value("bTranfertZero", False)
        chkBlocOrderPcDistant.Checked = ConfigTS.Value("bBlocOrderPcDistant", False)
        chkNotSaveMdp.Checked = ConfigTS.Value("bNotSaveMdp", False)
        chkConfirmQuitter.Checked = ConfigTS.Value("bConfirmQuitter", False)
        chkAstuceStart.Checked = ConfigTS.Value("bAstuceStart", True)

        cboFenetreStart.Value = ConfigTS.Value("iFenetreStart", 0)
        cboOngletStart.Value = ConfigTS.Value("iOngletStart", 0)
        cboFondEcran.Value = ConfigTS.Value("iFondEcran", 9)
        cboEtabStart.Value = ConfigTS.Value("iEtabStart")
        cboTriStart.Value = ConfigTS.Value("iTriStart")
        chkVisuPhoto.Checked = ConfigTS.Value("bVisuPhoto", True)
        chkVisuDivisionSortante.Checked = ConfigTS.Value("bVisuDivisionSortante", False)
        ' Visibility follows the UsePlanning entry of ListParametre. If the entry is missing or
        ' its value cannot be converted, the catch hides the box instead of failing the load.
        Try
            chkVisuPresenceSousFormeAbsence.Visible = ListParametre.Item("UsePlanning").Parametre_Valeur
        Catch ex As Exception
            chkVisuPresenceSousFormeAbsence.Visible = False
        End Try
        ' The check state is loaded even when the box is hidden, so SaveConfig writes the stored
        ' value back unchanged.
        chkVisuPresenceSousFormeAbsence.Checked = ConfigTS.Value("bVisuPresenceSousFormeAbsence", False)
        chkVisuPendule.Checked = ConfigTS.Value("bVisuPendule", False)
        chkVisuFiltreGeneral.Checked = ConfigTS.Value("bVisuFiltreGeneral", False)
        chkVeilleTS.Checked = ConfigTS.Value("bEcranVeille", False)
        chkVisuCalculatriceRepasEncaisser.Checked = ConfigTS.Value("bVisuCalculatriceRepasEncaisser", False)
        chkVisuLastEncaissEncaisser.Checked = ConfigTS.Value("bVisuLastEncaissEncaisser", True)

        chkNotifImprimante.Checked = ConfigTS.Value("bNotifImprimante", True)
        ' Both screen saver buttons start with the same enabled state as the loaded checkbox.
        cmdConfigurerVeille.Enabled = chkVeilleTS.Checked
        cmdTesterVeille.Enabled = chkVeilleTS.Checked

        AddHandler chkVeilleTS.CheckedChanged, AddressOf chkVeilleTS_CheckedChanged

        chkEntete.Checked = ConfigTS.Value("bEntete", True)
        chkVisuEtat.Checked = ConfigTS.Value("bVisuEtat", True)
        txtMaxBE.Value = ConfigTS.Value("iMaxBE", 200)
        txtCheminExport.Text = ConfigTS.Value("sCheminExport", ConfigTS.Value("sCheminLocal\Echanges", "C:\VELRELIA\Echanges"))
        cboUsage.Value = ConfigTS.Value("iDefautUsage", 3)
        chkChequeActive.Checked = ConfigTS.Value("bChequeActive", False)
        txtChequeCOM.Value = ConfigTS.Value("iChequeCOM", 1)
        chkChequeActiveEcoutePermanenteSansF11.Checked = ConfigTS.Value("bChequeActiveEcoutePermanenteSansF11", False)
        txtChequeOrdre.Text = ConfigTS.Value("sChequeOrdre", "")
        chkConsultActive.Checked = ConfigTS.Value("bConsultActive", False)
        cboLecteurConsult.Value = ConfigTS.Value("iConsultAction", 1)
        txtConsultCOM.Value = ConfigTS.Value("iConsultCOM", 1)
        txtRetardPic.Value = ConfigTS.Value("iRetardPic", 1)
        cboPcCentral.Value = ConfigTS.Value("sRetardPcCentral")
        Try
            grpLecteurBiometrie.Visible = ListParametre.Item("UseBiometrie").Parametre_Valeur
        Catch ex As Exception
            grpLecteurBiometrie.Visible = False
        End Try
        txtBiometrieCOM.Value = ConfigTS.Value("iBiometrieCOM", 1)
        txtBiometriePic.Value = ConfigTS.Value("iBiometriePic", 0)

        ' These labels only display the current culture's separators, language name, date and time
        ' patterns and currency symbol. Nothing here saves them.
        lblDecimal.Text = Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
        lblMilliers.Text = Application.CurrentCulture.NumberFormat.NumberGroupSeparator
        lblLangue.Text = Application.CurrentCulture.NativeName.ToUpper()
        lblFormatDate.Text = Application.CurrentCulture.DateTimeFormat.ShortDatePattern
        lblFormatHeure.Text = Application.CurrentCulture.DateTimeFormat.ShortTimePattern
        lblSymboleMonetaire.Text = Application.CurrentCulture.NumberFormat.CurrencySymbol

        txtImprimanteCOM.Value = ConfigTS.Value("iImprimanteCOM", 1)
        cboImprimanteType.ValueImprimante = ConfigTS.Value("iImprimanteType", 0)

        chkSelfLecteurPortable.Checked = ConfigTS.Value("bSelfLecteurPortable", False)

        chkSelfPreparationReception.Checked = ConfigTS.Value("bSelfPreparationReception", False)
        ' The USB and FTP options default to true and false respectively, so a fresh configuration
        ' selects USB reception.
        optPreparationReceptionUSB.Checked = ConfigTS.Value("bPreparationReceptionUSB", True)
        txtCheminPrepaRepas.Text = ConfigTS.Value("sCheminPrepaRepas")
        optPreparationReceptionFTP.Checked = ConfigTS.Value("bPreparationReceptionFTP", False)
        txtPreparationReceptionFtpUrl.Text = ConfigTS.Value("sPreparationReceptionFtpUrl")
        txtPreparationReceptionFtpLogin.Text = ConfigTS.Value("sPreparationReceptionFtpLogin")
        txtPreparationReceptionFtpPwd.Text = ConfigTS.Value("sPreparationReceptionFtpPwd")

        chkRolmre.Checked = ConfigTS.Value("bRolmre", False)
        ' The Rolmre group is enabled only when its checkbox was stored as checked.
        grpRolmre.Enabled = chkRolmre.Checked
        txtRolmreCodeCollectivite.Text = ConfigTS.Value("sRolmreCodeCollectivite", "")
        txtRolmreNatureRole.Text = ConfigTS.Value("sRolmreNatureRole", "")
        txtRolmreCodeRecette.Text = ConfigTS.Value("sRolmreCodeRecette", "")
        txtRolmreImputation.Text = ConfigTS.Value("sRolmreImputation", "")
        txtRolmreNumTitre.Text = ConfigTS.Value("sRolmreNumTitre", "")
        txtRolmreNumRole.Text = ConfigTS.Value("sRolmreNumRole", "")
        txtRolmreNumPremiereDette.Text = ConfigTS.Value("sRolmreNumPremiereDette", "")

        chkSaveAutoLocal.Checked = ConfigTS.Value("bSaveAutoLocal", False)
        txtSaveAutoLocalHeure.Text = ConfigTS.Value("sSaveAutoLocalHeure", "01:00")
        txtCheminSauvegarde.Text = ConfigTS.Value("sCheminSauvegarde")
        ' The user and domain default to the current Windows account when no value is stored.
        txtSauvegardeUser.Text = ConfigTS.Value("sSauvegardeUser", Environment.UserName)
        txtSauvegardeDomain.Text = ConfigTS.Value("sSauvegardeDomain", Environment.UserDomainName)
        txtSauvegardePwd.Text = ConfigTS.Value("sSauvegardePwd")

        chkSaveAutoLocal_CheckedChanged(chkSaveAutoLocal, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Writes each control back under the key ChargeConfig read it from, saves the screen saver
    ''' settings, then persists. It returns True on every path, including when SaveCfg throws.
    ''' </summary>
    Private Function SaveConfig() As Boolean

        ConfigTS.Value("sCheminReseau") = txtCheminReseau.Text
        ConfigTS.Value("sLangue") = cboLangue.Value
        ConfigTS.Value("sIpServerBDD") = txtIpServerBDD.Text
        ConfigTS.Value("sPortServerBDD") = txtPortServerBDD.Text
        ConfigTS.Value("sMdpMajNet") = txtMdpMajNet.Text
        ConfigTS.Value("bCheckUpdateInternet") = chkCheckUpdateInternet.Checked
        ConfigTS.Value("bMultiInstance") = chkMultiInstance.Checked
        ConfigTS.Value("bTranfertZero") = chkTranfertZero.Checked
        ConfigTS.Value("bBlocOrderPcDistant") = chkBlocOrderPcDistant.Checked
        ConfigTS.Value("bNotSaveMdp") = chkNotSaveMdp.Checked
        ConfigTS.Value("bConfirmQuitter") = chkConfirmQuitter.Checked
        ConfigTS.Value("bAstuceStart") = chkAstuceStart.Checked

        ConfigTS.Value("iFenetreStart") = cboFenetreStart.Value
        ConfigTS.Value("iOngletStart") = cboOngletStart.Value
        ConfigTS.Value("iFondEcran") = cboFondEcran.Value
        ConfigTS.Value("iEtabStart") = cboEtabStart.Value
        ConfigTS.Value("iTriStart") = cboTriStart.Value
        ConfigTS.Value("bVisuPhoto") = chkVisuPhoto.Checked
        If chkVisuDivisionSortante.Checked <> ConfigTS.Value("bVisuDivisionSortante", False) Then
            For Each frm As Form In Variables.fMain.MdiChildren
                frm.Close()
                frm.Dispose()
                frm = Nothing
            Next
        End If
        ConfigTS.Value("bVisuDivisionSortante") = chkVisuDivisionSortante.Checked
        ConfigTS.Value("bVisuPresenceSousFormeAbsence") = chkVisuPresenceSousFormeAbsence.Checked
        ConfigTS.Value("bVisuPendule") = chkVisuPendule.Checked
        ConfigTS.Value("bVisuFiltreGeneral") = chkVisuFiltreGeneral.Checked
        ConfigTS.Value("bEcranVeille") = chkVeilleTS.Checked
        ConfigTS.Value("bVisuCalculatriceRepasEncaisser") = chkVisuCalculatriceRepasEncaisser.Checked
        ConfigTS.Value("bVisuLastEncaissEncaisser") = chkVisuLastEncaissEncaisser.Checked
        ConfigTS.Value("bNotifImprimante") = chkNotifImprimante.Checked
        ConfigTS.Value("bEntete") = chkEntete.Checked
        ConfigTS.Value("bVisuEtat") = chkVisuEtat.Checked
        ConfigTS.Value("sCheminExport") = txtCheminExport.Text
        ConfigTS.Value("iMaxBE") = txtMaxBE.Value
        ConfigTS.Value("iDefautUsage") = cboUsage.Value
        ConfigTS.Value("bChequeActive") = chkChequeActive.Checked
        ConfigTS.Value("iChequeCOM") = txtChequeCOM.Value
        ConfigTS.Value("bChequeActiveEcoutePermanenteSansF11") = chkChequeActiveEcoutePermanenteSansF11.Checked
        ConfigTS.Value("sChequeOrdre") = txtChequeOrdre.Text
        ConfigTS.Value("bConsultActive") = chkConsultActive.Checked
        ConfigTS.Value("iConsultAction") = cboLecteurConsult.Value
        ConfigTS.Value("iConsultCOM") = txtConsultCOM.Value
        ConfigTS.Value("iRetardPic") = txtRetardPic.Value
        ConfigTS.Value("sRetardPcCentral") = cboPcCentral.Value
        ConfigTS.Value("iBiometrieCOM") = txtBiometrieCOM.Value
        ConfigTS.Value("iBiometriePic") = txtBiometriePic.Value
        ConfigTS.Value("iImprimanteCOM") = txtImprimanteCOM.Value
        ConfigTS.Value("iImprimanteType") = cboImprimanteType.ValueImprimante
        ConfigTS.Value("bSelfLecteurPortable") = chkSelfLecteurPortable.Checked

        ConfigTS.Value("bSelfPreparationReception") = chkSelfPreparationReception.Checked
        ' Both radio states are stored separately, so the USB and FTP flags are read back
        ' independently at load.
        ConfigTS.Value("bPreparationReceptionUSB") = optPreparationReceptionUSB.Checked
        ConfigTS.Value("sCheminPrepaRepas") = txtCheminPrepaRepas.Text
        ConfigTS.Value("bPreparationReceptionFTP") = optPreparationReceptionFTP.Checked
        ConfigTS.Value("sPreparationReceptionFtpUrl") = txtPreparationReceptionFtpUrl.Text
        ConfigTS.Value("sPreparationReceptionFtpLogin") = txtPreparationReceptionFtpLogin.Text
        ConfigTS.Value("sPreparationReceptionFtpPwd") = txtPreparationReceptionFtpPwd.Text

        ConfigTS.Value("bRolmre") = chkRolmre.Checked
        ConfigTS.Value("sRolmreCodeCollectivite") = txtRolmreCodeCollectivite.Text
        ConfigTS.Value("sRolmreNatureRole") = txtRolmreNatureRole.Text
        ConfigTS.Value("sRolmreCodeRecette") = txtRolmreCodeRecette.Text
        ConfigTS.Value("sRolmreImputation") = txtRolmreImputation.Text
        ConfigTS.Value("sRolmreNumTitre") = txtRolmreNumTitre.Text
        ConfigTS.Value("sRolmreNumRole") = txtRolmreNumRole.Text
        ConfigTS.Value("sRolmreNumPremiereDette") = txtRolmreNumPremiereDette.Text

        ConfigTS.Value("bSaveAutoLocal") = chkSaveAutoLocal.Checked
        ConfigTS.Value("sSaveAutoLocalHeure") = txtSaveAutoLocalHeure.Text
        ConfigTS.Value("sCheminSauvegarde") = txtCheminSauvegarde.Text
        ConfigTS.Value("sSauvegardeUser") = txtSauvegardeUser.Text
        ConfigTS.Value("sSauvegardeDomain") = txtSauvegardeDomain.Text
        ConfigTS.Value("sSauvegardePwd") = txtSauvegardePwd.Text

        ' Enregistre les infos d la veille
        SaveEcranVeille()

        ' Called after every key and the screen saver settings are set, so one save persists all
        ' of them together.
        ConfigTS.Save()

        ' The database copy is attempted only for a file with a .cfg extension, in any letter
        ' case, and only when the database is reachable. Any exception from SaveCfg is swallowed,
        ' so the local save still counts as done.
        If Path.GetExtension(ConfigTS.NameFile).ToLower() = ".cfg" AndAlso Variables.BDD.IsConnectable() Then
            Try
                GlobalInit.SaveCfg(ConfigTS.NameFile)
            Catch ex As Exception
            End Try
        End If

        ' The menu is rebuilt only when _InitTS is not set, the main form exists and the database
        ' is reachable.
        If Not _InitTS AndAlso Variables.fMain IsNot Nothing AndAlso Variables.BDD.IsConnectable() Then
            Variables.fMain.InitMenu()
        End If


        Return True

    End Function

    ''' <summary>
    ''' Checks the IP format first. For a local server address, the EVROTEC configuration must also be
    ''' local. Returns False on the first failing check, with the error shown on its label.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean

        ' Clears earlier errors so only the failure found by this run is shown.
        ErrorProvider.Clear()
        ' The IP format is checked before the EVROTEC lookup, so a malformed address is rejected
        ' without loading that configuration.
        If Not VELRELIA.Validation.Validate.IsValidIP(txtIpServerBDD.Text) Then
            ' The error icon is attached to the title label, not to the text box.
            ErrorProvider.SetIconAlignment(lblTitreIpServerBDD, ErrorIconAlignment.TopLeft)
            ErrorProvider.SetError(lblTitreIpServerBDD, "Adresse IP non valide")
            txtIpServerBDD.Focus()
            Return False
        Else
            ' If the EVROTEC configuration cannot be initialised, the local mode consistency check is
            ' skipped and the address is accepted.
            If GlobalInit.InitGlobalConfigEVROTEC() Then
                ' Si le Serveur est locale on verifie que EVROTEC est aussi en local
                If txtIpServerBDD.Text = "127.0.0.1" OrElse txtIpServerBDD.Text = Environnement.GetIpAdresse() Then
                    ' Both EVROTEC flags must be true. If either one is false, local mode is refused.
                    If Not (ConfigEVROTEC.Value("bCheminLocal", False) And ConfigEVROTEC.Value("bCheminLocalement", False)) Then
                        ' The message is built line by line with vbCrLf. The empty line adds a
                        ' blank line between the explanation and the instruction.
                        Dim msg As String
                        msg = "Vous voulez configurer LorbeVo pour fonctionner en local."
                        msg = msg & vbCrLf & "EVROTEC est configuré en mode réseau ou en mode ""Fichier navette."""
                        msg = msg & vbCrLf
                        msg = msg & vbCrLf & "Pour des raisons de sécurité, pour utiliser le mode local,"""
                        msg = msg & vbCrLf & "veuillez d'abord modifier la configuration dans EVROTEC."
                        ' Uses the same label and icon placement as the format error, so both
                        ' failures appear in the same place.
                        ErrorProvider.SetIconAlignment(lblTitreIpServerBDD, ErrorIconAlignment.TopLeft)
                        ErrorProvider.SetError(lblTitreIpServerBDD, msg)
                        txtIpServerBDD.Focus()
                        Return False
                    End If
                End If
            End If
        End If

        ' Vérification du chemin de sauvegarde
        If chkSaveAutoLocal.Checked Then
            ' A blank or whitespace-only path skips the path check. Automatic local saving with an
            ' empty path therefore passes validation.
            If txtCheminSauvegarde.Text.Trim.Length > 0 Then
                ' IsCheminSauvegardeValide decides the result here; a False from it is returned
                ' directly.
                If Not IsCheminSauvegardeValide() Then Return False
            End If
        End If

        ' Reached only after the IP checks pass and, when automatic saving is on with a non-blank
        ' path, the path check passes too.
        Return True

    End Function

End Class
