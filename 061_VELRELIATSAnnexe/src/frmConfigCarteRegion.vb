' Loads a stored FTP configuration (address, login, password and a format index) into the form's
' fields and lets the user edit it through the BoutonModifier control: Modifier enables the
' fields, Valider validates and saves, and Annuler reloads the stored values. A test button builds
' a CSV file address from the FTP address and the establishment number, then checks that the file
' exists using the credentials currently typed. When the form closes, IsConfigOk reports whether
' an FTP address is filled in. The configCarteRegion object is shared by loading and saving, so it
' must be created by GetConfigCarteRegion before any save.
Imports VELRELIA.Web
Imports VELRELIA.Audio.beep, VELRELIA.Global, VELRELIA.Affichage, VELRELIA.Forms


Public Class frmConfigCarteRegion

    Dim configCarteRegion As DataClass.ZZZ_ConfigCarteRegion
    ''' <summary>
    ''' Assigned only in FormClosed, so IsConfigOk reads False until the form has closed.
    ''' </summary>
    Private _IsConfigOk As Boolean = False

#Region "Propriété"

    Public ReadOnly Property IsConfigOk() As Boolean
        Get
            Return _IsConfigOk
        End Get
    End Property

#End Region

#Region "Load"

    'Chargement du formulaire
    Private Sub frmConfigCarteRegion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Access rights are applied to the button control before the fields are filled from the
        ' stored configuration.
        BoutonModifier.AccesBoutons(Droit.Annexe)
        GetConfigCarteRegion()
    End Sub

    Private Sub frmConfigCarteRegion_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Reads the address box as it stands at close time; a box holding only spaces still counts
        ' as configured.
        _IsConfigOk = Not String.IsNullOrEmpty(txtUrlFtp.Text)
    End Sub

#End Region

#Region "Commun"

    'Bouton "Fermer"
    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

#End Region

#Region "Test"

    Private Sub cmdTestFtp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestFtp.Click

        ' Passing True also requires an establishment number, because the tested file name is
        ' built from it.
        If IsSaisieValideConfigCarteRegion(True) Then

            Dim message As String
            Dim strUrl As String = txtUrlFtp.Text
            Cursor.Current = Curseur(Affichage.Curseurs.Sablier)
            Dim fileName As String = String.Format("{0}.CSV", ListEtabConfig.Item(1).EtabInfos_Num_Etab).ToUpper
            strUrl &= IIf(strUrl.EndsWith("/"), "", "/")
            strUrl += fileName

            ' The test uses the login and password as currently typed, not the saved values.
            If IsFtpFileExists(strUrl, txtLogin.Text, txtPwd.Text) Then
                message = "Connexion réussie au ftp."
                MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                message = "Impossible de se connecter au ftp ou fichier {0} inexistant." & vbCrLf & vbCrLf
                message += "Veuillez vérifier l'adresse ftp, le login, le mot de passe, le numéro d'établissement."
                message = String.Format(message, strUrl)
                MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End If

        ' This also runs when validation fails, restoring the arrow cursor.
        Cursor.Current = Curseur(Affichage.Curseurs.Fleche)
    End Sub

#End Region

#Region "Modifier"

    'Sur le clic du bouton "Modifier"
    Private Sub BoutonModifier_ModifierClick() Handles BoutonModifier.ModifierClick
        ModeControl(True)
        txtUrlFtp.Focus()
    End Sub

    'Sur le clic du bouton "Valider"
    Private Sub BoutonModifier_ValiderClick() Handles BoutonModifier.ValiderClick
        ' Saving happens only after validation succeeds; if either step fails, the fields stay
        ' enabled and the button control is given Cancel = True.
        If IsSaisieValideConfigCarteRegion() AndAlso UpdateConfigCarteRegion() Then
            ModeControl(False)
            Return
        End If
        BoutonModifier.Cancel = True
    End Sub

    'Sur le clic du bouton "Annuler"
    Private Sub BoutonModifier_AnnulerClick() Handles BoutonModifier.AnnulerClick
        ' Reading back the stored values discards any unsaved edits before the fields are
        ' disabled.
        GetConfigCarteRegion()
        ModeControl(False)
    End Sub

#End Region
    'chargement de la config ftp
    Private Sub GetConfigCarteRegion()
        Try
            '##############################################################
            'Chargement des informations	
            If configCarteRegion Is Nothing Then
                ' The object is created once and reused, so later Charger and SauverConfig calls
                ' act on the same instance.
                configCarteRegion = New DataClass.ZZZ_ConfigCarteRegion(BDD)
            End If
            configCarteRegion.Charger()

            txtUrlFtp.Text = configCarteRegion.UrlFtp
            txtLogin.Text = configCarteRegion.Login
            txtPwd.Text = configCarteRegion.Pwd
            ' The stored format value is used directly as the combo index, so the combo's item
            ' order must match the stored values.
            cboFormat.SelectedIndex = configCarteRegion.CarteRegionFormat
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'Validation de la saisie
    Private Function IsSaisieValideConfigCarteRegion(Optional ByVal configNumEtab As Boolean = False) As Boolean
        'Vérification de la saisie
        'Url 
        If txtUrlFtp.Text.Trim.Length > 0 AndAlso Not txtUrlFtp.Text.Trim.ToLower.StartsWith("ftp://") Then
            MessageBox.Show("Le dossier d'échange doit désigner une adresse ftp commençant par 'ftp://'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtUrlFtp.Focus()
            txtUrlFtp.SelectAll()
            Return False
        End If

        ' Any error while reading the establishment list is reported and makes validation fail.
        Try
            ' numéro étab
            If configNumEtab Then
                Dim NumEtab As String = ListEtabConfig.Item(1).EtabInfos_Num_Etab
                If String.IsNullOrEmpty(NumEtab.Trim()) Then
                    MessageBox.Show("Le numéro d'établissement doit être renseigné dans le menu Configuration / Etablissement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur lors de la récupération du numéro d'établissement." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    'Mise en mode saisie ou consultation
    Private Sub ModeControl(ByVal Saisie As Boolean)
        txtUrlFtp.Enabled = Saisie
        txtLogin.Enabled = Saisie
        txtPwd.Enabled = Saisie
        cboFormat.Enabled = Saisie
        ' The close button is disabled while editing, so changes must be validated or cancelled
        ' first.
        cmdFermer.Enabled = Not Saisie
    End Sub

    'Enregistrement Config carte région
    Private Function UpdateConfigCarteRegion() As Boolean
        '##############################################################
        'Enregistrement des informations

        Try

            If txtUrlFtp.Text.Trim.EndsWith("/") Then
                configCarteRegion.UrlFtp = txtUrlFtp.Text.Trim.Substring(0, txtUrlFtp.Text.Trim.Length - 1)
            Else
                configCarteRegion.UrlFtp = txtUrlFtp.Text
            End If
            configCarteRegion.Login = txtLogin.Text
            configCarteRegion.Pwd = txtPwd.Text
            ' With no selection, the index -1 is stored as is.
            configCarteRegion.CarteRegionFormat = CShort(cboFormat.SelectedIndex)

            ' Any exception in this block, including one from SauverConfig, shows its message and
            ' leads to the False return below.
            configCarteRegion.SauverConfig()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return False

    End Function

End Class
