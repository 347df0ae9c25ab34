' Loads the options form from the ConfigTS settings store, writes the edited values back, and
' checks the entries before they are kept. ChargeConfig copies each key into its control and shows
' the current culture's number and date formats. SaveConfig does the reverse, then persists the
' store, and also calls GlobalInit.SaveCfg when the file is a .cfg. IsSaisieValide runs the checks
' in order and stops at the first failure, passing backup-path checks to IsCheminSauvegardeValide.
' Key names must stay identical between the load and save methods, or a setting is written but
' never read back.
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables

Partial Public Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

#Region " Fonctions Privées "
    ''' <summary>
    ''' Fills every control from ConfigTS, where the second argument to Value acts as the fallback
    ''' when a key is absent; keys read without one (language, backup path, backup password) get no
    ''' explicit default.
    ''' </summary>
    Private Sub ChargeConfig()

        txtCheminReseau.Text = ConfigTS.Value("sCheminReseau", ConfigTS.Value("sCheminLocal\Echanges", "C:\VELRELIA\Echanges"))
        cboLangue.Value = ConfigTS.Value("sLangue")
        txtIpServerBDD.Text = ConfigTS.Value("sIpServerBDD", "127.0.0.1")
        ' The integer default 5432 is implicitly converted to a string by VB when assigned to
        ' Text.
        txtPortServerBDD.Text = ConfigTS.Value("sPortServerBDD", 5432)
        txtMdpMajNet.Text = ConfigTS.Value("sMdpMajNet", "")
        chkCheckUpdateInternet.Checked = ConfigTS.Value("bCheckUpdateInternet", False)
        chkMultiInstance.Checked = ConfigTS.Value("bMultiInstance", False)
        chkBlocOrderPcDistant.Checked = ConfigTS.Value("bBlocOrderPcDistant", False)
        chkConfirmQuitter.Checked = ConfigTS.Value("bConfirmQuitter", False)
        chkAstuceStart.Checked = ConfigTS.Value("bAstuceStart", True)
        cboFondEcran.Value = ConfigTS.Value("iELRETRAFondEcran", 9)
        chkVisuPhoto.Checked = ConfigTS.Value("bVisuPhoto", True)
        chkVisuDivisionSortante.Checked = ConfigTS.Value("bVisuDivisionSortante", False)
        chkVisuPendule.Checked = ConfigTS.Value("bVisuPendule", False)
        chkVisuFiltreGeneral.Checked = ConfigTS.Value("bVisuFiltreGeneral", False)
        chkVisuLastEncaissEncaisser.Checked = ConfigTS.Value("bVisuLastEncaissEncaisser", True)
        chkDesactiverTousLesFiltresElretra.Checked = ConfigTS.Value("bDesactiverTousLesFiltresElretra", False)
        chkEntete.Checked = ConfigTS.Value("bEntete", True)
        chkVisuEtat.Checked = ConfigTS.Value("bVisuEtat", True)
        txtCheminExport.Text = ConfigTS.Value("sCheminExport", ConfigTS.Value("sCheminLocal\Echanges", "C:\VELRELIA\Echanges"))
        txtMaxBE.Value = ConfigTS.Value("iMaxBE", 200)

        ' These labels only display the running culture's formats; SaveConfig never writes them
        ' back.
        lblDecimal.Text = Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
        lblMilliers.Text = Application.CurrentCulture.NumberFormat.NumberGroupSeparator
        lblLangue.Text = Application.CurrentCulture.NativeName.ToUpper
        lblFormatDate.Text = Application.CurrentCulture.DateTimeFormat.ShortDatePattern
        lblFormatHeure.Text = Application.CurrentCulture.DateTimeFormat.ShortTimePattern
        lblSymboleMonetaire.Text = Application.CurrentCulture.NumberFormat.CurrencySymbol

        chkRolmre.Checked = ConfigTS.Value("bRolmre", False)
        ' The Rolmre group starts enabled only when its checkbox was saved as checked.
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
        ' User and domain default to the current Windows account when nothing is stored.
        txtSauvegardeUser.Text = ConfigTS.Value("sSauvegardeUser", Environment.UserName)
        txtSauvegardeDomain.Text = ConfigTS.Value("sSauvegardeDomain", Environment.UserDomainName)
        txtSauvegardePwd.Text = ConfigTS.Value("sSauvegardePwd")

    End Sub
    ''' <summary>
    ''' Writes each control back under the same keys ChargeConfig reads; every assignment must come
    ''' before Save, or it would not reach the persisted file.
    ''' </summary>
    Private Sub SaveConfig()

        ConfigTS.Value("sCheminReseau") = txtCheminReseau.Text
        ConfigTS.Value("sLangue") = cboLangue.Value
        ConfigTS.Value("sIpServerBDD") = txtIpServerBDD.Text
        ConfigTS.Value("sPortServerBDD") = txtPortServerBDD.Text
        ConfigTS.Value("sMdpMajNet") = txtMdpMajNet.Text
        ConfigTS.Value("bCheckUpdateInternet") = chkCheckUpdateInternet.Checked
        ConfigTS.Value("bMultiInstance") = chkMultiInstance.Checked
        ConfigTS.Value("bBlocOrderPcDistant") = chkBlocOrderPcDistant.Checked
        ConfigTS.Value("bConfirmQuitter") = chkConfirmQuitter.Checked
        ConfigTS.Value("bAstuceStart") = chkAstuceStart.Checked
        ConfigTS.Value("iELRETRAFondEcran") = cboFondEcran.Value
        ConfigTS.Value("bVisuPhoto") = chkVisuPhoto.Checked
        ConfigTS.Value("bVisuDivisionSortante") = chkVisuDivisionSortante.Checked
        ConfigTS.Value("bVisuPendule") = chkVisuPendule.Checked
        ConfigTS.Value("bVisuFiltreGeneral") = chkVisuFiltreGeneral.Checked
        ConfigTS.Value("bVisuLastEncaissEncaisser") = chkVisuLastEncaissEncaisser.Checked
        ConfigTS.Value("bDesactiverTousLesFiltresElretra") = chkDesactiverTousLesFiltresElretra.Checked
        ConfigTS.Value("bEntete") = chkEntete.Checked
        ConfigTS.Value("bVisuEtat") = chkVisuEtat.Checked
        ConfigTS.Value("sCheminExport") = txtCheminExport.Text
        ConfigTS.Value("iMaxBE") = txtMaxBE.Value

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

        ConfigTS.Save()

        ' The extension is compared in lower case, so ".CFG" matches too. Any exception from
        ' SaveCfg is swallowed, so ConfigTS.Save has already kept the values even if this extra
        ' write fails.
        If System.IO.Path.GetExtension(ConfigTS.NameFile).ToLower = ".cfg" Then
            Try
                GlobalInit.SaveCfg(ConfigTS.NameFile)
            Catch ex As Exception
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Clears earlier errors, then returns False at the first failing check after putting an error
    ''' icon on the relevant control and moving focus there; True means every check passed.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean

        ' Effacement des anciennes erreurs
        Me.ErrorProvider.Clear()

        ' Vérification de la validité de l'adresse IP
        If Not Validation.Validate.IsValidIP(txtIpServerBDD.Text) Then
            ' The icon goes on the field's title label, placed top-left, not on the text box
            ' itself.
            Me.ErrorProvider.SetIconAlignment(lblTitreIpServerBDD, ErrorIconAlignment.TopLeft)
            Me.ErrorProvider.SetError(lblTitreIpServerBDD, "Adresse IP non valide")
            txtIpServerBDD.Focus()
            Return False
        End If

        ' Connection réseau
        If GlobalInit.InitGlobalConfigEVROTEC() Then

            ' The server counts as local when it is the loopback address or this machine's own IP.
            If txtIpServerBDD.Text = "127.0.0.1" OrElse txtIpServerBDD.Text = Environnement.Environnement.GetIpAdresse Then

                ' Both EVROTEC flags must be True (missing ones default to False). For example,
                ' bCheminLocal True with bCheminLocalement False still rejects the local address.
                If Not (ConfigEVROTEC.Value("bCheminLocal", False) And ConfigEVROTEC.Value("bCheminLocalement", False)) Then

                    Dim sError As String = "Vous voulez configurer LorbeVo pour fonctionner en local."
                    sError &= vbCrLf & "EVROTEC est configuré en mode réseau ou en mode ""Fichier navette."""
                    sError &= vbCrLf & vbCrLf & "Pour des raisons de sécurité, pour utiliser le mode local,"""
                    sError &= vbCrLf & "veuillez d'abord modifier la configuration dans EVROTEC."

                    Me.ErrorProvider.SetIconAlignment(lblTitreIpServerBDD, ErrorIconAlignment.TopLeft)
                    Me.ErrorProvider.SetError(lblTitreIpServerBDD, sError)
                    txtIpServerBDD.Focus()
                    Return False

                End If

            End If

        End If

        ' Vérification de la validité du chemin de la sauvegarde automatique
        If chkSaveAutoLocal.Checked AndAlso txtCheminSauvegarde.Text.Trim.Length > 0 Then
            ' The backup path is only tested when automatic local backup is on and the path is not
            ' blank; an empty path passes.
            If Not IsCheminSauvegardeValide() Then
                Return False
            End If
        End If

        Return True

    End Function
    ''' <summary>
    ''' Tests a lowercased, trimmed copy of the path with date placeholders expanded, so the check
    ''' concerns the file that would be written today. Example: "\\srv\bk_%y%m%d.backup" becomes
    ''' "\\srv\bk_" followed by the four-digit year, two-digit month and two-digit day, then
    ''' ".backup".
    ''' </summary>
    Private Function IsCheminSauvegardeValide() As Boolean

        Dim sFileName As String = txtCheminSauvegarde.Text.Trim.ToLower
        ' Lowercasing first means "%D" or "%M" are also replaced; "%jour" becomes the full day
        ' name in the current culture.
        sFileName = sFileName.Replace("%d", System.DateTime.Now.ToString("dd"))
        sFileName = sFileName.Replace("%m", System.DateTime.Now.ToString("MM"))
        sFileName = sFileName.Replace("%y", System.DateTime.Now.ToString("yyyy"))
        sFileName = sFileName.Replace("%jour", System.DateTime.Now.ToString("dddd"))

        ' Only ".backup" is accepted, checked on the expanded name, so an uppercase ".BACKUP" also
        ' passes.
        If System.IO.Path.GetExtension(sFileName) <> ".backup" Then
            Me.ErrorProvider.SetIconAlignment(lblTitreCheminSauvegarde, ErrorIconAlignment.TopLeft)
            Me.ErrorProvider.SetError(lblTitreCheminSauvegarde, "Extension non valide (seule l'extension '.backup' est autorisée)")
            txtCheminSauvegarde.Focus()
            Return False
        Else
            ' The text box keeps its own text, placeholders included, converted to a UNC path;
            ' sFileName, used for the access test below, stays in its original form.
            txtCheminSauvegarde.Text = IO.Disk.ConvertToUncPath(txtCheminSauvegarde.Text)

        End If

        ' User name and then password are required; the domain may be empty.
        If txtSauvegardeUser.Text.Length = 0 Then
            Me.ErrorProvider.SetIconAlignment(txtSauvegardeUser, ErrorIconAlignment.MiddleRight)
            Me.ErrorProvider.SetError(txtSauvegardeUser, "Veuillez indiquer un nom d'utilisateur")
            txtSauvegardeUser.Focus()
            Return False
        ElseIf txtSauvegardePwd.Text.Length = 0 Then
            Me.ErrorProvider.SetIconAlignment(txtSauvegardePwd, ErrorIconAlignment.MiddleRight)
            Me.ErrorProvider.SetError(txtSauvegardePwd, "Veuillez indiquer un mot de passe")
            txtSauvegardePwd.Focus()
            Return False
        End If

        Try
            ' The path is checked inside an impersonation scope so access is tested under the
            ' backup credentials; Using ends the impersonation even when the Return inside it
            ' runs.
            Using Impersonation As New Environnement.Impersonation(txtSauvegardeUser.Text, txtSauvegardeDomain.Text, txtSauvegardePwd.Text)
                If IO.File.IsValidFilePath(sFileName, False) = False Then
                    Me.ErrorProvider.SetIconAlignment(lblTitreCheminSauvegarde, ErrorIconAlignment.TopLeft)
                    Me.ErrorProvider.SetError(lblTitreCheminSauvegarde, "Chemin non valide")
                    txtCheminSauvegarde.Focus()
                    Return False
                End If
            End Using
        Catch ex As Exception
            ' Any failure here, such as the impersonation itself failing, is reported in a message
            ' box instead of through ErrorProvider, and validation fails.
            MessageBox.Show("Erreur lors de la vérification de l'accès au chemin de sauvegarde." & vbCrLf & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' Reached only after the extension, the credentials and the path access have all passed.
        Return True

    End Function
#End Region

End Class
