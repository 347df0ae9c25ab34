' Provides the messaging, proxy and customer-area parts of the global configuration popup, plus a
' small network computer picker. Outgoing mail recipients are split between two lists according to
' bits of the MailSortant parameter. Proxy settings are loaded from the cached parameter list by
' SelectProxy, checked by IsSaisieValideProxy and written back by UpdateProxy, which reloads the
' global data so the cache matches the database. ModeControlProxy must run after any change to the
' two proxy checkboxes so the field groups and their colours follow them. DirBrowser wraps the
' framework folder browser so that only a computer on the network can be picked.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.DateTime.Convert
Imports VELRELIA.Passe
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Database
Imports VELRELIA.Data

Partial Public Class frmConfigGlobal
    Inherits PopupTS

#Region " Messagerie "

#Region " Chargement controles sur le formulaire "

    ''' <summary>
    ''' Rebuilds both lists from scratch, so each of the three addresses lands in exactly one of
    ''' them: selected when its bit position (1, 2 or 3) in MailSortant is set, available otherwise.
    ''' </summary>
    Private Sub ChargeSelectionMail()
        lstMailDispo.Items.Clear()
        lstMailSelect.Items.Clear()

        ' MailSortant must exist in the parameter list and hold an integer, otherwise the lookup
        ' or CInt throws here.
        Dim iConfigMailSortant As Integer = CInt(Variables.ListParametre("MailSortant").Parametre_Valeur)
        If Conversion.Convert.IsBitTrue(iConfigMailSortant, 1) Then
            lstMailSelect.Items.Add(New VELRELIA.Global.Item("HoteInfos_Mail1", "E-Mail Hote"))
        Else
            lstMailDispo.Items.Add(New VELRELIA.Global.Item("HoteInfos_Mail1", "E-Mail Hote"))
        End If
        If Conversion.Convert.IsBitTrue(iConfigMailSortant, 2) Then
            lstMailSelect.Items.Add(New VELRELIA.Global.Item("HoteInfos_Mail2", "E-Mail Responsable1"))
        Else
            lstMailDispo.Items.Add(New VELRELIA.Global.Item("HoteInfos_Mail2", "E-Mail Responsable1"))
        End If
        If Conversion.Convert.IsBitTrue(iConfigMailSortant, 3) Then
            lstMailSelect.Items.Add(New VELRELIA.Global.Item("HoteInfos_Mail2_Bis", "E-Mail Responsable2"))
        Else
            lstMailDispo.Items.Add(New VELRELIA.Global.Item("HoteInfos_Mail2_Bis", "E-Mail Responsable2"))
        End If
    End Sub

#End Region

#End Region

#Region " Proxy "

#Region " Saisie et validation des données "

    ''' <summary>
    ''' Checks only the proxies whose checkbox is ticked; an unticked proxy passes whatever its
    ''' fields hold. The first failing rule raises an exception, whose message is shown before
    ''' returning False, so the user sees one error at a time.
    ''' </summary>
    Private Function IsSaisieValideProxy() As Boolean
        Try
            If chkProxyUse.Checked Then
                If txtProxyAddress.Text.Trim.Length = 0 Then
                    Throw New Exception("L'adresse du proxy HTTP doit être renseignée.")
                End If
                ' A port of 0 counts as missing; a non-numeric port makes CInt throw, and that
                ' conversion message is shown instead of this one.
                If txtProxyPort.Text.Trim.Length = 0 OrElse CInt(txtProxyPort.Text) = 0 Then
                    Throw New Exception("Le port du proxy HTTP doit être renseigné.")
                End If
            End If

            If chkProxyUseFtp.Checked Then
                If txtProxyAddressFtp.Text.Trim.Length = 0 Then
                    Throw New Exception("L'adresse du proxy FTP doit être renseignée.")
                End If
                If txtProxyPortFtp.Text.Trim.Length = 0 OrElse CInt(txtProxyPortFtp.Text) = 0 Then
                    Throw New Exception("Le port du proxy FTP doit être renseigné.")
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

#Region " Mise à jour "

    ''' <summary>
    ''' Writes every proxy field, whether or not its proxy is enabled, so that values survive when
    ''' it is switched off and back on. The edit mode is reset at the end even when opening or
    ''' closing the database failed.
    ''' </summary>
    Private Sub UpdateProxy()
        Cursor.Current = Curseur(Curseurs.Sablier)

        'STEP 0 : Ouverture de la base de données
        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' CStr of a Boolean gives "True" or "False", which CBool in SelectProxy turns back
            ' into the checkbox state.
            SetParam("ProxyUse", CStr(chkProxyUse.Checked))
            SetParam("ProxyAddress", txtProxyAddress.Text)
            SetParam("ProxyPort", txtProxyPort.Text)
            SetParam("ProxyUser", txtProxyUser.Text)
            ' The password is stored encrypted; SelectProxy applies DecryptedData to get the clear
            ' text back, so both sides must use the same CrypteDecrypte pair.
            SetParam("ProxyPwd", Conversion.Convert.CrypteDecrypte.EncryptedData(txtProxyPwd.Text))
            SetParam("ProxyDomain", txtProxyDomain.Text)

            SetParam("ProxyUseFtp", CStr(chkProxyUseFtp.Checked))
            SetParam("ProxyAddressFtp", txtProxyAddressFtp.Text)
            SetParam("ProxyPortFtp", txtProxyPortFtp.Text)
            SetParam("ProxyUserFtp", txtProxyUserFtp.Text)
            SetParam("ProxyPwdFtp", Conversion.Convert.CrypteDecrypte.EncryptedData(txtProxyPwdFtp.Text))
            SetParam("ProxyDomainFtp", txtProxyDomainFtp.Text)

            'CHARGEMENT DES DONNEES DANS LES VARIABLES
            GlobalInit.InitGlobalData("TS", True)

            'STEP 7 : Fermeture de la base de données
            If Not Variables.BDD.Close() Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The look of the fields is refreshed only after a successful close.
                ModeControlProxy()
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

        BoutonModifier.ModeEdit = ControlsLook.ModeEdit.Nothing
    End Sub

#End Region

#Region " Sélection des données "

    ''' <summary>
    ''' Reads from the cached parameter list, not from the database, so it shows the values as of
    ''' the last InitGlobalData call. Every key read here must exist in that list.
    ''' </summary>
    Private Sub SelectProxy()
        chkProxyUse.Checked = CBool(Variables.ListParametre("ProxyUse").Parametre_Valeur)
        txtProxyAddress.Text = Variables.ListParametre("ProxyAddress").Parametre_Valeur
        txtProxyPort.Text = Variables.ListParametre("ProxyPort").Parametre_Valeur
        txtProxyUser.Text = Variables.ListParametre("ProxyUser").Parametre_Valeur
        txtProxyPwd.Text = Variables.ListParametre("ProxyPwd").Parametre_Valeur
        ' The text box first receives the stored ciphertext, then is overwritten with its
        ' decrypted form.
        txtProxyPwd.Text = Conversion.Convert.CrypteDecrypte.DecryptedData(txtProxyPwd.Text)
        txtProxyDomain.Text = Variables.ListParametre("ProxyDomain").Parametre_Valeur

        chkProxyUseFtp.Checked = CBool(Variables.ListParametre("ProxyUseFtp").Parametre_Valeur)
        txtProxyAddressFtp.Text = Variables.ListParametre("ProxyAddressFtp").Parametre_Valeur
        txtProxyPortFtp.Text = Variables.ListParametre("ProxyPortFtp").Parametre_Valeur
        txtProxyUserFtp.Text = Variables.ListParametre("ProxyUserFtp").Parametre_Valeur
        txtProxyPwdFtp.Text = Variables.ListParametre("ProxyPwdFtp").Parametre_Valeur
        txtProxyPwdFtp.Text = Conversion.Convert.CrypteDecrypte.DecryptedData(txtProxyPwdFtp.Text)
        txtProxyDomainFtp.Text = Variables.ListParametre("ProxyDomainFtp").Parametre_Valeur

        Me.ModeControlProxy()
    End Sub

#End Region

#Region " Controles "

    ''' <summary>
    ''' Applies the same rule to the HTTP and FTP proxies: when ticked, the normal window colours
    ''' are also used for the disabled state so the fields stay readable; when unticked, their
    ''' appearance is reset to the default. The group box is then enabled only while its proxy is in
    ''' use.
    ''' </summary>
    Private Sub ModeControlProxy()
        If chkProxyUse.Checked Then
            txtProxyAddress.Appearance.BackColor = SystemColors.Window
            txtProxyAddress.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyAddress.Appearance.ForeColorDisabled = SystemColors.WindowText
            txtProxyPort.Appearance.BackColor = SystemColors.Window
            txtProxyPort.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyPort.Appearance.ForeColorDisabled = SystemColors.WindowText
            txtProxyUser.Appearance.BackColor = SystemColors.Window
            txtProxyUser.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyUser.Appearance.ForeColorDisabled = SystemColors.WindowText
            txtProxyPwd.Appearance.BackColor = SystemColors.Window
            txtProxyPwd.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyPwd.Appearance.ForeColorDisabled = SystemColors.WindowText
            txtProxyDomain.Appearance.BackColor = SystemColors.Window
            txtProxyDomain.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyDomain.Appearance.ForeColorDisabled = SystemColors.WindowText
        Else
            txtProxyAddress.ResetAppearance()
            txtProxyPort.ResetAppearance()
            txtProxyUser.ResetAppearance()
            txtProxyPwd.ResetAppearance()
            txtProxyDomain.ResetAppearance()
        End If
        grpProxy.Enabled = chkProxyUse.Checked

        If chkProxyUseFtp.Checked Then
            txtProxyAddressFtp.Appearance.BackColor = SystemColors.Window
            txtProxyAddressFtp.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyAddressFtp.Appearance.ForeColorDisabled = SystemColors.WindowText
            txtProxyPortFtp.Appearance.BackColor = SystemColors.Window
            txtProxyPortFtp.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyPortFtp.Appearance.ForeColorDisabled = SystemColors.WindowText
            txtProxyUserFtp.Appearance.BackColor = SystemColors.Window
            txtProxyUserFtp.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyUserFtp.Appearance.ForeColorDisabled = SystemColors.WindowText
            txtProxyPwdFtp.Appearance.BackColor = SystemColors.Window
            txtProxyPwdFtp.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyPwdFtp.Appearance.ForeColorDisabled = SystemColors.WindowText
            txtProxyDomainFtp.Appearance.BackColor = SystemColors.Window
            txtProxyDomainFtp.Appearance.BackColorDisabled = SystemColors.Window
            txtProxyDomainFtp.Appearance.ForeColorDisabled = SystemColors.WindowText
        Else
            txtProxyAddressFtp.ResetAppearance()
            txtProxyPortFtp.ResetAppearance()
            txtProxyUserFtp.ResetAppearance()
            txtProxyPwdFtp.ResetAppearance()
            txtProxyDomainFtp.ResetAppearance()
        End If
        grpProxyFtp.Enabled = chkProxyUseFtp.Checked
    End Sub

#End Region

#End Region

#Region " Affichage d'un onglet spécifique "

    ''' <summary>
    ''' The three Affiche functions select the tab by key before opening the form modally, so the
    ''' dialog opens on that tab; each returns the dialog result.
    ''' </summary>
    Public Function AfficheMessagerie() As DialogResult
        tabConfig.Tabs("messagerie").Selected = True
        Return Me.ShowDialog()
    End Function

    Public Function AfficheMaConfig() As DialogResult
        tabConfig.Tabs("configuration").Selected = True
        Return Me.ShowDialog()
    End Function

    Public Function AfficheProxy() As DialogResult
        tabConfig.Tabs("proxy").Selected = True
        Return Me.ShowDialog()
    End Function

#End Region

#Region " Espace Client "

#Region " Informations "

    ''' <summary>
    ''' Renvoi un CREC pour la connexion à l'espace client, dans le bon format.
    ''' </summary>
    ''' <returns>Au Boolean, True si connecté, False sinon. Aux Strings ByRef sUaiEnRetour et sCrecEnRetour de quoi se connecter.</returns>
    Public Shared Function GetInfosEspaceClient(ByRef sUaiEnRetour As String, ByRef sCrecEnRetour As String) As Boolean
        Dim sMdp As String = ""
        Try
            Dim iCode As Integer = -1
            Dim sLibelle As String = ""
            Dim iSiret As Integer = -1
            Dim sUAI As String = ""
            Dim sMsgErreur As String = ""
            ' The main establishment supplies the UAI and SIRET from which the customer-area
            ' password is derived; on failure its own error message is passed on.
            If VELRELIA.Global.Data.GetEtabPrincipalInfos(iCode, sLibelle, iSiret, sUAI, sMsgErreur) Then
                sMdp = Hyper.GetMdpEspaceClient(sUAI, iSiret)
                ' An empty password raises an exception without a message, so the detail line
                ' shows only the framework's default exception text.
                If sMdp.Length = 0 Then Throw New Exception()
            Else
                Throw New Exception(sMsgErreur)
            End If
            sUaiEnRetour = sUAI
            sCrecEnRetour = sMdp
            Return True
        Catch ex As Exception
            MessageBox.Show("Erreur lors du calcul du Code de Rattachement à l'Espace Client (CREC)." + ControlChars.CrLf + ControlChars.CrLf + _
                   "Détail : " + ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return False
    End Function

#End Region

#End Region

#Region " Controles "

    ''' <summary>
    ''' The two Alsace checkboxes mirror each other: clicking either one copies its checked state to
    ''' the other.
    ''' </summary>
    Private Sub chkCollectiviteAlsaceAlias_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkCollectiviteAlsaceAlias.Click
        Me.chkCollectiviteAlsace.Checked = Me.chkCollectiviteAlsaceAlias.Checked
    End Sub
    Private Sub chkCollectiviteAlsace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkCollectiviteAlsace.Click
        Me.chkCollectiviteAlsaceAlias.Checked = Me.chkCollectiviteAlsace.Checked
    End Sub

#End Region

End Class

''' <summary>
''' Derives from FolderNameEditor because FolderBrowser is a protected nested type of it and can
''' only be created from a subclass. Callers set Description, call ShowDialog, then read ReturnPath.
''' </summary>
Class DirBrowser
    Inherits System.Windows.Forms.Design.FolderNameEditor

    Private FB As New System.Windows.Forms.Design.FolderNameEditor.FolderBrowser

    '---------------------------------------------------------------------------------------------------------------------------
    Private mDescription As String = "Sélectionner le PC de référence :"
    ''' <summary>
    ''' Text shown above the browse tree; it is copied into the browser on each RunDialog call, so a
    ''' change takes effect on the next ShowDialog.
    ''' </summary>
    Public Property Description() As String
        Get
            Description = mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------------------------------
    Private mReturnPath As String = ""
    ''' <summary>
    ''' Holds the chosen path after OK and an empty string after any other result.
    ''' </summary>
    Public ReadOnly Property ReturnPath() As String
        Get
            ReturnPath = mReturnPath
        End Get
    End Property

    '---------------------------------------------------------------------------------------------------------------------------
    Private Function RunDialog() As System.Windows.Forms.DialogResult
        FB.Description = Description
        ' BrowseForComputer limits the choice to computers, and starting at the network
        ' neighbourhood puts the user directly among the machines on the network.
        FB.Style = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles.BrowseForComputer
        FB.StartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.NetworkNeighborhood

        Dim ret As System.Windows.Forms.DialogResult
        ret = FB.ShowDialog()
        RunDialog = ret
    End Function

    '---------------------------------------------------------------------------------------------------------------------------
    Public Shadows Function ShowDialog() As System.Windows.Forms.DialogResult
        Dim ret As System.Windows.Forms.DialogResult
        ret = RunDialog()
        If ret = Windows.Forms.DialogResult.OK Then
            mReturnPath = FB.DirectoryPath
        Else
            mReturnPath = ""
        End If
        ShowDialog = ret
    End Function
End Class
