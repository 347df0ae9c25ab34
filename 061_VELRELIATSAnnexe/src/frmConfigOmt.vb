' The form edits two absence-import configurations, an OmtLvs web-service account and an
' OMTMoliere installation folder, each on its own tab. Load creates one settings object for each
' and copies its values into the controls. The shared BoutonModifier drives an edit cycle on the
' current tab. Modifier unlocks that tab's panel and disables the other tab. Valider validates,
' saves and relocks the panel, and Annuler reloads the stored values. Test buttons check
' connectivity or run an import from the values currently typed in.
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.Audio
Imports VELRELIA.Passe
Imports VELRELIA.Web


Public Class frmConfigOmt
    Inherits PopupTS

#Region "Déclaration des variables"

    ''' <summary>
    ''' Both managers read from the assembly that contains the Ressources type; the resource names
    ''' select the message table and the label table.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Long-lived settings objects: the Get methods copy them into the controls, and the Update
    ''' methods write the controls back into them and save.
    ''' </summary>
    Private Moliere As OMTMoliere
    Private oOmtLvs As OmtLvs

#End Region

#Region "Form"

    Private Sub frmConfigOmt_Load(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) Handles MyBase.Load

        ' The edit button's access is set from the ddConfigPoste right before any values are
        ' loaded.
        BoutonModifier.AccesBoutons(Droit.ddConfigPoste)

        ' Each object must exist before its Get method runs, because that method reads the
        ' object's properties straight into the controls.
        oOmtLvs = New OmtLvs(True)
        GetConfigOmtLvs()

        Moliere = New OMTMoliere
        GetConfigMoliere()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub BoutonModifier_ModifierClick() Handles BoutonModifier.ModifierClick
        ' While one tab is being edited, its panel is enabled and the other tab is disabled, so
        ' the user cannot switch tabs with edits pending.
        Select Case tabConfig.SelectedTab.Key
            Case "omtLvs"
                pnlOmtLvsConfigWebService.Enabled = True
                tabConfig.Tabs.Item("omtMoliere").Enabled = False
            Case "omtMoliere"
                pnlMoliereConfig.Enabled = True
                tabConfig.Tabs.Item("omtLvs").Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' If validation fails, Cancel is set and the panel stays enabled so the user can correct the
    ''' flagged field; an unknown tab key also cancels.
    ''' </summary>
    Private Sub BoutonModifier_ValiderClick() Handles BoutonModifier.ValiderClick
        Select Case tabConfig.SelectedTab.Key
            Case "omtLvs"
                If IsSaisieValideConfigOmtLvs() Then
                    UpdateConfigOmtLvs()
                    pnlOmtLvsConfigWebService.Enabled = False
                    tabConfig.Tabs.Item("omtMoliere").Enabled = True
                Else
                    BoutonModifier.Cancel = True
                End If
            Case "omtMoliere"
                If IsSaisieValideConfigMoliere() Then
                    UpdateConfigMoliere()
                    pnlMoliereConfig.Enabled = False
                    tabConfig.Tabs.Item("omtLvs").Enabled = True
                Else
                    BoutonModifier.Cancel = True
                End If
            Case Else
                BoutonModifier.Cancel = True
        End Select
    End Sub

    Private Sub BoutonModifier_AnnulerClick() Handles BoutonModifier.AnnulerClick
        ' Clearing first removes error icons left behind by a refused Valider.
        ErrorProvider.Clear()

        Select Case tabConfig.SelectedTab.Key
            Case "omtLvs"
                ' Reloading from oOmtLvs discards unsaved edits, because only UpdateConfigOmtLvs
                ' writes into that object.
                GetConfigOmtLvs()
                pnlOmtLvsConfigWebService.Enabled = False
                tabConfig.Tabs.Item("omtMoliere").Enabled = True
            Case "omtMoliere"
                GetConfigMoliere()
                pnlMoliereConfig.Enabled = False
                tabConfig.Tabs.Item("omtLvs").Enabled = True
        End Select
    End Sub
#End Region

#Region "Configuration de la Vie Scolaire"

    Private Sub chkOmtLvsAutoGenererAbs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmtLvsAutoGenererAbs.CheckedChanged
        ' The hour fields and the opposition test apply only to automatic generation, so they
        ' follow the checkbox; GetConfigOmtLvs also raises this handler when it changes Checked.
        txtOmtLvsAutoHeure.Enabled = chkOmtLvsAutoGenererAbs.Checked
        txtOmtLvsAutoHeureDebutTranche.Enabled = chkOmtLvsAutoGenererAbs.Checked
        txtOmtLvsAutoHeureFinTranche.Enabled = chkOmtLvsAutoGenererAbs.Checked
        cmdTestOppositionOmtLvs.Enabled = chkOmtLvsAutoGenererAbs.Checked
    End Sub

    Private Sub cmdTestServiceOmtLvs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestServiceOmtLvs.Click
        ' Validation requires all four fields, although the code application is not passed to the
        ' test object.
        If Not IsSaisieValideConfigOmtLvs() Then Exit Sub

        ' Disabling and refreshing the form shows the wait cursor and blocks clicks during the
        ' network call; Finally restores both even after an exception.
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Patientez)
        Me.Enabled = False
        Me.Refresh()

        Try
            ' A separate OmtLvs is built from the typed values, so the test leaves oOmtLvs and the
            ' saved configuration untouched; CompleterUrl turns the establishment URL into the
            ' full URL.
            Dim o As OmtLvs = New OmtLvs(True)
            o.Login = txtOmtLvsLogin.Text
            o.Pwd = txtOmtLvsPwd.Text
            o.URL = OmtLvs.CompleterUrl(txtOmtLvsUrlEtab.Text)

            ' Only success is reported here; when IsConnexionOK returns False, this method shows
            ' nothing.
            If o.IsConnexionOK() Then
                MessageBox.Show("Connexion réussie aux serveurs 'OMT - La Vie Scolaire'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show("Erreur : " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)
            Me.Enabled = True
            Me.Refresh()
        End Try
    End Sub

    Private Sub cmdTestOppositionOmtLvs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestOppositionOmtLvs.Click
        If Not IsSaisieValideConfigOmtLvs() Then Exit Sub

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Patientez)
        Me.Enabled = False
        Me.Refresh()

        Try
            Dim o As OmtLvs = New OmtLvs(True)
            o.Login = txtOmtLvsLogin.Text
            o.Pwd = txtOmtLvsPwd.Text
            o.URL = OmtLvs.CompleterUrl(txtOmtLvsUrlEtab.Text)
            o.AutoGenererAbs = chkOmtLvsAutoGenererAbs.Checked
            o.AutoHeure = txtOmtLvsAutoHeure.Text
            o.AutoHeureDebutTranche = txtOmtLvsAutoHeureDebutTranche.Text
            o.AutoHeureFinTranche = txtOmtLvsAutoHeureFinTranche.Text

            ' When no synchronisation is required, the user is asked to confirm; No or Cancel
            ' leaves through Exit Sub, and the Finally block still restores the cursor and the
            ' form.
            If o.IsConnexionOK Then
                If Not o.IsSynchroOppositionRequise AndAlso _
                  MessageBox.Show("La synchronisation des oppositions a déjà été faite aujourd'hui." & ControlChars.NewLine & _
                                  "Voulez-vous quand même la relancer ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information) _
                    <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If

                Dim retour As Integer
                ' Oppositions are fetched for today's date with Nothing as the second argument; a
                ' negative return means failure. Only the first 10 lines of o.Message are shown so
                ' the box stays readable.
                retour = o.RecupererOppositions(Now.Date, Nothing)
                Dim message As String = VELRELIA.Global.Utils.GetNPremieresLignes(o.Message, 10)
                message &= ControlChars.NewLine & ControlChars.NewLine & "Vous pouvez accéder à l'historique complet et détaillé de ces imports dans le menu : Aide -> Evénements de synchronisation."

                If retour < 0 Then
                    MessageBox.Show("Erreur dans RecupererOppositions" & vbCrLf & message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Else
                    MessageBox.Show("Oppositions récupérées avec succès." & vbCrLf & message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Erreur : " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)
            ' The label is refreshed in Finally so that it reflects any successful synchronisation
            ' recorded by this run, whatever the outcome.
            ActualiserOmtLvsDateLastSynchro()
            Me.Enabled = True
            Me.Refresh()
        End Try
    End Sub

#End Region

#Region "Configuration de Molière classique"

    Private Sub txtMoliereRepertoire_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtMoliereRepertoire.EditorButtonClick
        Dim fb As New System.Windows.Forms.FolderBrowserDialog()

        ' The dialog opens at the current path. A backslash is appended only when missing, so
        ' "C:\Moliere" becomes "C:\Moliere\" while "C:\" stays as is. The result then goes through
        ' ConvertToUncPath.
        fb.SelectedPath = txtMoliereRepertoire.Text
        If fb.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtMoliereRepertoire.Text = fb.SelectedPath & IIf(fb.SelectedPath.EndsWith("\"), "", "\")
            txtMoliereRepertoire.Text = VELRELIA.IO.Disk.ConvertToUncPath(txtMoliereRepertoire.Text)
        End If
    End Sub

    Private Sub txtMoliereFichierAbs_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtMoliereFichierAbs.EditorButtonClick
        Dim fb As New System.Windows.Forms.FolderBrowserDialog()

        fb.SelectedPath = txtMoliereFichierAbs.Text
        If fb.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' This folder gets the same trailing backslash but no UNC conversion.
            txtMoliereFichierAbs.Text = fb.SelectedPath & IIf(fb.SelectedPath.EndsWith("\"), "", "\")
        End If
    End Sub

    Private Sub chkMoliereAutoAbs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMoliereAutoAbs.CheckedChanged
        txtMoliereAutoHeure.Enabled = chkMoliereAutoAbs.Checked
    End Sub

    Private Sub cmdMoliereTestConnexion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoliereTestConnexion.Click
        Dim msg As String = ""

        If IsSaisieValideConfigMoliere() Then
            ' The test needs both paths, whereas IsSaisieValideConfigMoliere accepts empty ones.
            If txtMoliereFichierAbs.Text.Trim().Length = 0 OrElse txtMoliereRepertoire.Text.Trim().Length = 0 Then
                msg = "Veuillez renseigner les chemins des répertoires."
            Else
                ' A trailing separator is added because file names are appended directly to these
                ' folders, as in RepInstallMoliere & "Moliere.env" below. These assignments change
                ' the form's Moliere object, not just a copy used for the test.
                Moliere.RepFichierAbs = txtMoliereFichierAbs.Text & IIf(txtMoliereFichierAbs.Text.Trim.EndsWith("\"), "", "\")
                Moliere.RepInstallMoliere = txtMoliereRepertoire.Text & IIf(txtMoliereRepertoire.Text.Trim().EndsWith("\"), "", "\")

                If Moliere.ConfigurationValide Then
                    ' Première utilisation du nouveau paramétrage avec le logiciel Molière...
                    msg = Moliere.ImportAbsentMoliere(False)
                    If msg = "" Then
                        MessageBox.Show("Configuration valide avec le logiciel Molière.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    ' In the format, {0} and {1} are the two expected file paths and {2} is a
                    ' newline. The hint suggests the other path style: a path starting with "\\"
                    ' gets the drive-letter suggestion, anything else gets the UNC suggestion.
                    msg = "L'un des fichiers, '{0}' ou '{1}'{2}est manquant ou n'est pas accessible.{2}{2}"
                    If Moliere.RepInstallMoliere.StartsWith("\\") Then
                        msg &= "Plutôt que d'indiquer un chemin UNC, essayez avec une lettre réseau (ex: U:\Moliere)."
                    Else
                        msg &= "Plutôt que d'indiquer une lettre réseau, essayez avec un chemin UNC (ex: \\serveur\Moliere)."
                    End If
                    msg = String.Format(msg, Moliere.RepInstallMoliere & "Moliere.env", Moliere.RepInstallMoliere & "BaseAbs.dbf", ControlChars.NewLine)
                End If
            End If
        Else
            msg = "Configuration incomplète ou erronée."
        End If

        If msg <> "" Then
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

#Region "Méthodes privées"

    Private Sub ActualiserOmtLvsDateLastSynchro()
        Dim d As Date
        d = Evenement.GetLastEventSynchroReussie(Acte.aeOMTLvs)
        ' Date.MinValue means no successful synchronisation event was found and is shown as
        ' "Jamais". Otherwise the date is formatted with the abbreviated day name of the current
        ' culture.
        If d = Date.MinValue Then
            lblOmtLvsDateLastSynchro.Text = "Jamais"
        Else
            lblOmtLvsDateLastSynchro.Text = d.ToString("ddd dd/MM/yyyy à HH:mm")
        End If
    End Sub

#End Region

#Region "Méthodes privées : GET / SET / UPDATE"

    ''' <summary>
    ''' If reading fails, the exception message is shown and the controls not yet assigned keep
    ''' their previous values.
    ''' </summary>
    Private Sub GetConfigOmtLvs()
        Try
            txtOmtLvsLogin.Text = oOmtLvs.Login
            txtOmtLvsPwd.Text = oOmtLvs.Pwd
            txtOmtLvsUrlEtab.Text = oOmtLvs.URLEtab
            txtOmtLvsCodeApplication.Text = oOmtLvs.CodeApplication

            chkOmtLvsAutoGenererAbs.Checked = oOmtLvs.AutoGenererAbs
            txtOmtLvsAutoHeure.Value = oOmtLvs.AutoHeure
            txtOmtLvsAutoHeureDebutTranche.Value = oOmtLvs.AutoHeureDebutTranche
            txtOmtLvsAutoHeureFinTranche.Value = oOmtLvs.AutoHeureFinTranche

            ActualiserOmtLvsDateLastSynchro()
        Catch ex As Exception
            'erreur de lecture de la configuration
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function IsSaisieValideConfigOmtLvs() As Boolean
        ErrorProvider.Clear()

        ' Checks run in order and stop at the first empty field, which gets focus and an icon on
        ' its left; a value made only of spaces counts as empty.
        If txtOmtLvsLogin.Text.Trim().Equals(String.Empty) Then
            txtOmtLvsLogin.Focus()
            ErrorProvider.SetIconAlignment(txtOmtLvsLogin, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtOmtLvsLogin, "Le code utilisateur OMT-LVS doit être renseigné")
            Return False
        End If

        If txtOmtLvsPwd.Text.Trim().Equals(String.Empty) Then
            txtOmtLvsPwd.Focus()
            ErrorProvider.SetIconAlignment(txtOmtLvsPwd, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtOmtLvsPwd, "Le mot de passe doit être renseigné")
            Return False
        End If

        If txtOmtLvsUrlEtab.Text.Trim().Equals(String.Empty) Then
            txtOmtLvsUrlEtab.Focus()
            ErrorProvider.SetIconAlignment(txtOmtLvsUrlEtab, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtOmtLvsUrlEtab, "L'URL d'accès doit être renseignée")
            Return False
        End If

        If txtOmtLvsCodeApplication.Text.Trim().Equals(String.Empty) Then
            txtOmtLvsCodeApplication.Focus()
            ErrorProvider.SetIconAlignment(txtOmtLvsCodeApplication, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtOmtLvsCodeApplication, "Le code application doit être renseigné")
            Return False
        End If

        If txtOmtLvsUrlEtab.Text.Trim().Equals(String.Empty) Then
            chkOmtLvsAutoGenererAbs.Checked = False
        End If

        Return True
    End Function

    Private Sub UpdateConfigOmtLvs()
        Try
            oOmtLvs.Login = txtOmtLvsLogin.Text
            oOmtLvs.Pwd = txtOmtLvsPwd.Text
            oOmtLvs.URL = OmtLvs.CompleterUrl(txtOmtLvsUrlEtab.Text)
            oOmtLvs.AutoGenererAbs = chkOmtLvsAutoGenererAbs.Checked
            oOmtLvs.AutoHeure = txtOmtLvsAutoHeure.Text
            oOmtLvs.AutoHeureDebutTranche = txtOmtLvsAutoHeureDebutTranche.Text
            oOmtLvs.AutoHeureFinTranche = txtOmtLvsAutoHeureFinTranche.Text

            ' Save errors are caught here, so BoutonModifier_ValiderClick still disables the panel
            ' and re-enables the other tab after a failed save.
            oOmtLvs.SauverConfig()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GetConfigMoliere()
        Try
            txtMoliereRepertoire.Text = Moliere.RepInstallMoliere
            txtMoliereFichierAbs.Text = Moliere.RepFichierAbs
            chkMoliereAutoAbs.Checked = Moliere.AutoGenererAbs
            txtMoliereAutoHeure.Value = Moliere.AutoHeure
        Catch ex As Exception
            'erreur de lecture du fichier de configuration
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function IsSaisieValideConfigMoliere() As Boolean
        ErrorProvider.Clear()

        ' An empty path is accepted. A non-empty install path must exist and contain MOLIERE.ENV;
        ' for example "U:\Moliere" leads to a check of "U:\Moliere\MOLIERE.ENV".
        If txtMoliereRepertoire.Text.Length > 0 AndAlso Not System.IO.Directory.Exists(txtMoliereRepertoire.Text) Then
            txtMoliereRepertoire.Focus()
            ErrorProvider.SetIconAlignment(txtMoliereRepertoire, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtMoliereRepertoire, "Répertoire non valide.")
            Return False
        End If

        ' The backslash is appended only when missing, so a typed path with or without a trailing
        ' separator builds the same file path.
        If txtMoliereRepertoire.Text.Length > 0 AndAlso Not System.IO.File.Exists(txtMoliereRepertoire.Text & IIf(txtMoliereRepertoire.Text.EndsWith("\"), "", "\") & "MOLIERE.ENV") Then
            txtMoliereRepertoire.Focus()
            ErrorProvider.SetIconAlignment(txtMoliereRepertoire, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtMoliereRepertoire, "Répertoire non valide." & ControlChars.NewLine & "Impossible de trouver le fichier MOLIERE.ENV")
            Return False
        End If

        If txtMoliereFichierAbs.Text.Length > 0 AndAlso Not System.IO.Directory.Exists(txtMoliereFichierAbs.Text) Then
            txtMoliereFichierAbs.Focus()
            ErrorProvider.SetIconAlignment(txtMoliereFichierAbs, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtMoliereFichierAbs, "Répertoire non valide.")
            Return False
        End If

        ' When only the absences folder is given, automatic generation is switched off.
        If txtMoliereRepertoire.Text.Length = 0 AndAlso txtMoliereFichierAbs.Text.Length > 0 Then
            chkMoliereAutoAbs.Checked = False
        End If

        Return True
    End Function

    Private Sub UpdateConfigMoliere()
        Try
            ' Unlike the test button, this stores the paths exactly as typed, without adding a
            ' trailing backslash.
            Moliere.RepInstallMoliere = txtMoliereRepertoire.Text
            Moliere.RepFichierAbs = txtMoliereFichierAbs.Text
            Moliere.AutoGenererAbs = chkMoliereAutoAbs.Checked
            Moliere.AutoHeure = txtMoliereAutoHeure.Text

            ' As in UpdateConfigOmtLvs, a save error is shown here and does not stop the caller
            ' from leaving edit mode.
            Moliere.SaveConfig()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
