' Drives the options dialog: on load it fills the language and wallpaper lists, loads the saved
' settings and decides whether the database server fields can be edited. Each control has handlers
' for browsing folders or files, clearing error marks and checking input as it is typed. The
' save-path box expands its date placeholders and turns red when the result is not a valid
' ".backup" path. Test buttons try the database connection, the online update service and access
' to the backup path. OK saves only after IsSaisieValide passes, and the wallpaper list changes
' the main window at once.
Imports VELRELIA.Forms
Imports VELRELIA.Validation
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Passe
Imports VELRELIA.Graphisme
Imports VELRELIA.Web
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.IO
Imports Infragistics.Win.UltraWinStatusBar
Imports VELRELIA.Maint
Partial Public Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

    ''' <summary>
    ''' Read by frmOptions_Load, so it has to be set before the form is first shown; True marks the
    ''' server initialisation context.
    ''' </summary>
    Property InitTS() As Boolean
        Get
            Return _InitTS
        End Get
        Set(ByVal value As Boolean)
            _InitTS = value
        End Set
    End Property
#Region "Load Handle"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' INIT FORM
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor

        ' The form icon comes from an embedded resource, not from a file on disk.
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.reglage.png")

        ' Initialisation de la combo des langues
        InitCombo()

        ' Récupération des données sauvegardées
        ChargeConfig()

        '' Le paramétrage de la connexion à la base de données est accessible uniquement pour le superUser
        '' en contexte initialisation TS, il faut que les champs soit accessible dans tous les cas
        txtIpServerBDD.Enabled = CBool(IIf(Autorisation.TypeAcces(Droit.ConfigBdd) = TypeAcces.Ecriture Or _InitTS, True, False))
        ' The IP and port boxes are editable only when the user has write access to the database
        ' settings, or when InitTS is True.
        txtPortServerBDD.Enabled = CBool(IIf(Autorisation.TypeAcces(Droit.ConfigBdd) = TypeAcces.Ecriture Or _InitTS, True, False))

        '' Sauvegarder pour initialiser la connexion avec les nouveaux paramatres
        If _InitTS Then
            ' In the initialisation context the settings just loaded are saved straight away,
            ' without waiting for OK.
            SaveConfig()
        End If


        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Chemin reseau"
    Private Sub txtCheminReseau_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminReseau.EditorButtonClick
        Dim fb As New FolderBrowserDialog
        ' The browser opens on the current path, and cancelling leaves the text as it was.
        fb.SelectedPath = txtCheminReseau.Text
        If fb.ShowDialog = DialogResult.OK Then
            txtCheminReseau.Text = fb.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Runs on GotFocus, not on a value change, so the error mark on the network path clears when
    ''' the box is entered.
    ''' </summary>
    Private Sub txtCheminReseau_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheminReseau.GotFocus
        Me.ErrorProvider.SetError(txtCheminReseau, "")
    End Sub
#End Region

#Region "Chemin export"
    Private Sub txtCheminExport_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminExport.EditorButtonClick
        Dim fb As New FolderBrowserDialog
        ' The browser opens on the current export path, and cancelling leaves the text as it was.
        fb.SelectedPath = txtCheminExport.Text
        If fb.ShowDialog = DialogResult.OK Then
            txtCheminExport.Text = fb.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Unlike the network path, this error mark clears on every edit of the value.
    ''' </summary>
    Private Sub txtCheminExport_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheminExport.ValueChanged
        Me.ErrorProvider.SetError(txtCheminExport, "")
    End Sub
#End Region

#Region "Settings serveur BDD"
    Private Sub txtIpServerBDD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIpServerBDD.TextChanged
        ' Reassigning Text raises TextChanged again, but the second pass finds the text already in
        ' upper case.
        txtIpServerBDD.Text = UCase(txtIpServerBDD.Text)
    End Sub

    Private Sub txtIpServerBDD_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIpServerBDD.GotFocus
        Me.ErrorProvider.SetError(txtIpServerBDD, "")
    End Sub

    Private Sub txtIpServerBDD_MaskValidationError(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinMaskedEdit.MaskValidationErrorEventArgs) Handles txtIpServerBDD.MaskValidationError
        e.Beep = True
        ' An entry that breaks the mask beeps and goes back to the previous value instead of being
        ' kept.
        e.Revert = True
    End Sub
#End Region

#Region "Champs Save auto local"
    Private Sub chkSaveAutoLocal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSaveAutoLocal.CheckedChanged
        ' The hour box, the save path and the database user group are usable only while automatic
        ' local backup is checked.
        txtSaveAutoLocalHeure.Enabled = chkSaveAutoLocal.Checked
        txtCheminSauvegarde.Enabled = chkSaveAutoLocal.Checked
        grpUserSvgBdd.Enabled = chkSaveAutoLocal.Checked
    End Sub

    Private Sub txtSaveAutoLocalHeure_MaskValidationError(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinMaskedEdit.MaskValidationErrorEventArgs) Handles txtSaveAutoLocalHeure.MaskValidationError
        e.Beep = True
        e.Revert = True
    End Sub
#End Region

#Region "ChemindeSauvegarde"
    Private Sub txtCheminSauvegarde_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminSauvegarde.EditorButtonClick

        Dim saveFileDialog As New SaveFileDialog

        ' The default name holds the "%jour" placeholder, which txtCheminSauvegarde_ValueChanged
        ' expands when it checks the path.
        saveFileDialog.FileName = "LorbeVo_%jour.Backup"
        saveFileDialog.DefaultExt = ".backup"
        saveFileDialog.Filter = "Backup LorbeVo (*.backup)|*.backup"
        ' The chosen name is a template rather than a real file, so the dialog must neither prompt
        ' to overwrite nor require the file or folder to exist.
        saveFileDialog.OverwritePrompt = False
        saveFileDialog.CheckFileExists = False
        saveFileDialog.CheckPathExists = False

        '' si un chemin de sauvegarde avait déjà été initilisé, on reconstruit l'inforamtion au niveau liste d'élement
        If txtCheminSauvegarde.Text.Trim.Length > 0 Then

            ' A bare file name gives an empty directory, which Directory.Exists rejects, so the
            ' whole text becomes the proposed file name.
            Dim repertoire As String = Path.GetDirectoryName(txtCheminSauvegarde.Text)
            '' on vérifie si le repertoire existe
            If Directory.Exists(repertoire) Then
                saveFileDialog.InitialDirectory = repertoire
                saveFileDialog.FileName = Path.GetFileName(txtCheminSauvegarde.Text.Trim)

            Else
                '' le repertoire n'existe pas, on affecte directement le filename tout seul
                saveFileDialog.FileName = txtCheminSauvegarde.Text.Trim
            End If

        End If

        '' affiche des répertoires 
        If saveFileDialog.ShowDialog() = DialogResult.OK Then
            txtCheminSauvegarde.Text = saveFileDialog.FileName
        End If

    End Sub

    Private Sub txtCheminSauvegarde_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheminSauvegarde.ValueChanged
        Me.ErrorProvider.SetError(txtCheminSauvegarde, "")

        ' The box stays white when automatic backup is off or the path is empty; only a filled
        ' path with backup enabled is checked.
        Dim isValide As Boolean = True

        '' si le system de sauvegarde auto local avait été activé, il faut contrôler que le chemin de sauvegarde est correct et valide
        If chkSaveAutoLocal.Checked AndAlso txtCheminSauvegarde.Text.Trim.Length > 0 Then

            ' Lowercasing first lets upper-case placeholders match, and lets an extension typed as
            ' ".Backup" compare equal to ".backup".
            Dim CheminSauveAvecDateProvisoir As String = txtCheminSauvegarde.Text.Trim.ToLower()

            ' "%d" becomes the two-digit day (7 gives "07"), "%m" the two-digit month and "%y" the
            ' four-digit year. "%jour" becomes the day name in the current culture, so
            ' "LorbeVo_%jour.Backup" checks as something like "lorbevo_lundi.backup".
            CheminSauveAvecDateProvisoir = CheminSauveAvecDateProvisoir.Replace("%d", Now.ToString("dd"))
            CheminSauveAvecDateProvisoir = CheminSauveAvecDateProvisoir.Replace("%m", Now.ToString("MM"))
            CheminSauveAvecDateProvisoir = CheminSauveAvecDateProvisoir.Replace("%y", Now.ToString("yyyy"))
            CheminSauveAvecDateProvisoir = CheminSauveAvecDateProvisoir.Replace("%jour", Now.ToString("dddd"))

            '' validation avec le nouveau string
            If Not VELRELIA.IO.File.IsValidFilePath(CheminSauveAvecDateProvisoir, False) OrElse System.IO.Path.GetExtension(CheminSauveAvecDateProvisoir) <> ".backup" Then
                isValide = False
            End If

        End If

        If isValide Then
            ' The colours only signal the state to the user; this handler saves nothing and blocks
            ' nothing.
            txtCheminSauvegarde.BackColor = Color.White
            txtCheminSauvegarde.ForeColor = Color.Black

        Else
            txtCheminSauvegarde.BackColor = Color.Red
            txtCheminSauvegarde.ForeColor = Color.White
        End If


    End Sub

    ''' <summary>
    ''' Checks that a backup path is given, then relies on IsCheminSauvegardeValide; the success
    ''' message appears only when that returns True.
    ''' </summary>
    Private Sub cmdTesterSauvegardeUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTesterSauvegardeUser.Click

        '' effacer toutes les erreurs associés au message
        ErrorProvider.Clear()

        '' contrôle de cohérence 

        If txtCheminSauvegarde.Text.Trim.Length > 0 Then

            If IsCheminSauvegardeValide() Then

                '' Vérification de l'accès au chemin de sauvegarde OK
                MessageBox.Show("Vérification de l'accès au chemin de sauvegarde réalisée avec succès", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Else
            ' With no path, the error goes on the title label with its icon top-left, and focus
            ' moves to the empty box.
            ErrorProvider.SetIconAlignment(lblTitreCheminSauvegarde, ErrorIconAlignment.TopLeft)
            ErrorProvider.SetError(lblTitreCheminSauvegarde, "Veuillez indiquer un chemin de sauvegarde")
            txtCheminSauvegarde.Focus()

        End If

    End Sub

#End Region


#Region "Boutons de validation"
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        ' Nothing is saved and the dialog stays open while IsSaisieValide returns False.
        If Not IsSaisieValide() Then Exit Sub

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Impression)

        SaveConfig()

        ' The cursor is reset before closing so the printing cursor is not left showing.
        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub
#End Region

#Region "Test connexion BDD"
    Private Sub cmdTestConnexion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestConnexion.Click
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Ipop_Info)
        ' The test uses the IP and port as typed, not the saved values, and a message appears only
        ' when InitConnexionBDD returns True.
        If GlobalInit.InitConnexionBDD(txtIpServerBDD.Text, txtPortServerBDD.Text) Then
            msgBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionOk")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Restaurer)
    End Sub
#End Region

#Region "Test mise à jour par Internet"
    Private Sub cmdTestMajNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestMajNet.Click
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Ipop_Info)

        Try
            ' An empty version string or any exception counts as failure and shows the "Ko"
            ' message; the cursor is restored afterwards in either case.
            Dim NVersionAnnualite As String = WebServiceTS.GetLastVersion(txtMdpMajNet.Text)
            If NVersionAnnualite <> "" Then
                msgBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionOk")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                msgBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionKo")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            msgBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionKo")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Restaurer)
    End Sub
#End Region

#Region "Accéder aux paramètres régionaux de Windows"
    Private Sub cmdParametresRegionaux_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParametresRegionaux.Click
        ' Opens the Windows Region control panel applet on its first tab through rundll32.
        Process.Start("rundll32.exe", "shell32.dll,Control_RunDLL intl.cpl,,0")
    End Sub
#End Region

#Region "MDP MAJ Net Click sur le titre"
    Private Sub lblTitreMdpMajNet_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreMdpMajNet.DoubleClick
        ' Double-clicking the title fills the password box from the Secret.MDP_INTERNET constant.
        txtMdpMajNet.Text = Secret.MDP_INTERNET
    End Sub
#End Region

#Region "FondEcran"
    ''' <summary>
    ''' The Tag is set the first time the list gets focus, so RowSelected can tell real user choices
    ''' from selections made while the form loads.
    ''' </summary>
    Private Sub cboFondEcran_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFondEcran.Enter
        ' Permet de différencier un premier clic d'un deuxième Clic
        Me.cboFondEcran.Tag = "Loaded"
    End Sub

    Private Sub cboFondEcran_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFondEcran.RowSelected
        ' Selections raised before the list is entered, or when no main window exists, leave the
        ' background untouched.
        If cboFondEcran.Tag = "Loaded" AndAlso Variables.fMain IsNot Nothing Then
            ' The resource name is built from the row's Code; a Code of 3 gives
            ' "VELRELIA.Ressources.fondecran3.jpg". The image is applied at once, before OK is
            ' pressed.
            Variables.fMain.BackgroundImage = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.fondecran" & cboFondEcran.Value & ".jpg")
        End If
    End Sub
#End Region

#Region "ROLMRE Click sur le titre"
    Private Sub chkRolmre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRolmre.CheckedChanged
        ' The group's fields can be used only while the box is checked.
        grpRolmre.Enabled = chkRolmre.Checked
    End Sub
#End Region

#Region "Fonctions privées"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Pour initialiser les combobox
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub InitCombo()
        ' Langue
        cboLangue.DisplayMember = "Libelle"
        ' The list binds to the Code and Libelle properties of the ListLangue items, so its Value
        ' is the Code.
        cboLangue.ValueMember = "Code"
        cboLangue.DataSource = New ListLangue()

        ' Fond Ecran
        cboFondEcran.DisplayMember = "Libelle"
        cboFondEcran.ValueMember = "Code"
        ' Each wallpaper row's Code is the number used to build the resource name in
        ' cboFondEcran_RowSelected.
        cboFondEcran.DataSource = New ListFondEcran()
        ' The first column is hidden and the headers are removed, so the drop-down shows only the
        ' labels.
        cboFondEcran.DisplayLayout.Bands(0).Columns(0).Hidden = True
        cboFondEcran.DisplayLayout.Bands(0).ColHeadersVisible = False
        ' Up to 30 rows show in the drop-down before it scrolls.
        cboFondEcran.MaxDropDownItems = 30
    End Sub
#End Region
End Class
