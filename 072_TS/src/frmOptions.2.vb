' Options popup whose Load handler sets a wait cursor, fills the combos, calls ChargeConfig and
' then, when InitTS is True, SaveConfig. The remaining handlers react to user edits: folder and
' save-file browse buttons, error-marker clearing, mask-rejection reverts, and enabling the
' auto-save controls.
Imports VELRELIA
Imports VELRELIA.Global
Imports VELRELIA.Constante
Imports VELRELIA.Config
Imports VELRELIA.EspaceNum

Partial Public Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

    ''' <summary>
    ''' When True, the database address and port fields are editable whatever the user's rights, and
    ''' the form calls SaveConfig as soon as it has loaded.
    ''' </summary>
    Public Property InitTS() As Boolean
        Get
            Return _InitTS
        End Get
        Set(ByVal value As Boolean)
            _InitTS = value
        End Set
    End Property

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.reglage.png")

        InitCombo()

        ChargeConfig()

        ' Editable when the user has write access to the TCP/IP address right, or when InitTS is
        ' set.
        txtIpServerBDD.Enabled = (Autorisation.TypeAcces(Droit.AdresseTCPIP) = TypeAcces.Ecriture) Or (_InitTS)
        txtPortServerBDD.Enabled = (Autorisation.TypeAcces(Droit.AdresseTCPIP) = TypeAcces.Ecriture) Or (_InitTS)

        VELRELIA.Global.Controls.RempliCombo(VELRELIA.Global.Liste.ListeUsageOpposition(Appli.TS), cboUsage)

        ' In InitTS mode SaveConfig runs right after ChargeConfig, before the user has changed
        ' anything.
        If _InitTS Then
            SaveConfig()
        End If


        System.Windows.Forms.Cursor.Current = Cursors.Default


    End Sub

    Private Sub txtCheminReseau_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminReseau.EditorButtonClick

        Dim fdlg As New FolderBrowserDialog

        ' Starts browsing from the path already typed in the box.
        fdlg.SelectedPath = txtCheminReseau.Text

        If fdlg.ShowDialog() = DialogResult.OK Then

            txtCheminReseau.Text = fdlg.SelectedPath

        End If

    End Sub

    Private Sub txtCheminReseau_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheminReseau.GotFocus

        ' Clears any error marker on the path box once the user focuses it again.
        ErrorProvider.SetError(txtCheminReseau, "")

    End Sub

    Private Sub txtCheminExport_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminExport.EditorButtonClick

        Dim fdlg As New FolderBrowserDialog

        fdlg.SelectedPath = txtCheminExport.Text

        If fdlg.ShowDialog() = DialogResult.OK Then

            txtCheminExport.Text = fdlg.SelectedPath

        End If

    End Sub

    Private Sub txtCheminExport_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheminExport.ValueChanged

        ErrorProvider.SetError(txtCheminExport, "")

    End Sub

    Private Sub txtIpServerBDD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIpServerBDD.TextChanged

        ' UCase changes only letters, so digits and dots typed into the address stay as they are.
        txtIpServerBDD.Text = UCase(txtIpServerBDD.Text)

    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on GotFocus and clears the address box's error marker.
    ''' </summary>
    Private Sub txtIpServerBDD_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIpServerBDD.GotFocus

        ErrorProvider.SetError(txtIpServerBDD, "")

    End Sub


    Private Sub txtIpServerBDD_MaskValidationError(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinMaskedEdit.MaskValidationErrorEventArgs) Handles txtIpServerBDD.MaskValidationError

        ' Beeps on an entry the mask rejects and restores the previous value.
        e.Beep = True

        e.Revert = True

    End Sub

    Private Sub chkSaveAutoLocal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSaveAutoLocal.CheckedChanged

        ' These controls are usable only while local auto-save is checked.
        txtSaveAutoLocalHeure.Enabled = chkSaveAutoLocal.Checked
        txtCheminSauvegarde.Enabled = chkSaveAutoLocal.Checked
        grpUserSvgBdd.Enabled = chkSaveAutoLocal.Checked

    End Sub

    Private Sub txtSaveAutoLocalHeure_MaskValidationError(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinMaskedEdit.MaskValidationErrorEventArgs) Handles txtSaveAutoLocalHeure.MaskValidationError

        e.Beep = True

        e.Revert = True

    End Sub

    Private Sub txtCheminSauvegarde_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminSauvegarde.EditorButtonClick

        Dim fdlg As New SaveFileDialog

        fdlg.FileName = "LorbeVo_%jour.Backup"

        fdlg.DefaultExt = ".backup"

        fdlg.Filter = "Backup LorbeVo (*.backup)|*.backup"

        ' The dialog only picks a target path, so existing or missing files and folders are
        ' accepted without prompts.
        fdlg.OverwritePrompt = False

        fdlg.CheckFileExists = False

        fdlg.CheckPathExists = False

        ' For example, "C:\Svg\LorbeVo.backup" with an existing C:\Svg opens in C:\Svg with file
        ' name "LorbeVo.backup". If the folder does not exist, the whole trimmed text becomes the
        ' file name.
        If txtCheminSauvegarde.Text.Trim.Length > 0 Then

            Dim sPath As String = System.IO.Path.GetDirectoryName(txtCheminSauvegarde.Text)

            If System.IO.Directory.Exists(sPath) Then

                fdlg.InitialDirectory = sPath

                fdlg.FileName = System.IO.Path.GetFileName(txtCheminSauvegarde.Text.Trim)

            Else

                fdlg.FileName = txtCheminSauvegarde.Text.Trim

            End If

        End If


        If fdlg.ShowDialog() = DialogResult.OK Then

            txtCheminSauvegarde.Text = fdlg.FileName

        End If

    End Sub

End Class
