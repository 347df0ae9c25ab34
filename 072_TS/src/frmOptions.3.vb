' Handles the events of the options dialog: it checks the backup file name pattern, tests the
' database, update and FTP connections, launches or registers the screen saver, and enables or
' shows controls that depend on a checkbox or combo. Errors are shown through the shared
' ErrorProvider, and the cursor is switched to a wait cursor during slow steps and restored
' afterwards. OK runs IsSaisieValide before SaveConfig and closes only when the save succeeds.
' Cancel undoes a connection change made by the test button by reconnecting to the settings stored
' in ConfigTS. InitCombo binds every list combo, and the background combo's Tag keeps binding from
' changing the main window.
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.GlobalInit
Imports VELRELIA.Global.Controls
Imports VELRELIA.Environnement
Imports VELRELIA.DataClass
Imports VELRELIA.Database
Imports VELRELIA.Passe
Imports VELRELIA.Passe.Secret
Imports VELRELIA.Graphisme
Imports VELRELIA.Graphisme.Image
Imports VELRELIA.Web
Imports VELRELIA.TSAnnexe
Imports VELRELIA.Ressources
Imports VELRELIA.IO
Imports VELRELIA.Config
Imports VELRELIA.Forms

Partial Public Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

    ''' <summary>
    ''' Vérifier si le nom du fichier de sauvegarde est valide
    ''' </summary>
    Private Sub txtCheminSauvegarde_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheminSauvegarde.ValueChanged
        ' Clears any earlier error on the box first, because the result of this check is shown by
        ' the box's colours and not by the provider.
        ErrorProvider.SetError(txtCheminSauvegarde, "")

        ' The path counts as valid unless automatic local save is checked and some text is
        ' entered, so an empty box or an unchecked option leaves the field white.
        Dim bOkSave As Boolean = True
        If chkSaveAutoLocal.Checked AndAlso txtCheminSauvegarde.Text.Trim.Length > 0 Then
            ' The text is lowered before the placeholders are replaced, so "%D" is handled like
            ' "%d" and ".BACKUP" passes the extension test below.
            Dim sSaveFile As String = txtCheminSauvegarde.Text.Trim().ToLower()
            ' Placeholders are expanded with the current date so that a concrete name is checked:
            ' "%d" becomes the two-digit day, "%m" the two-digit month, "%y" the four-digit year
            ' and "%jour" the day name.
            sSaveFile = sSaveFile.Replace("%d", Now.ToString("dd"))
            sSaveFile = sSaveFile.Replace("%m", Now.ToString("MM"))
            sSaveFile = sSaveFile.Replace("%y", Now.ToString("yyyy"))
            sSaveFile = sSaveFile.Replace("%jour", Now.ToString("dddd"))


            ' Fails if File.IsValidFilePath rejects the expanded path or if the extension is
            ' anything other than ".backup"; for example "c:\sav\%y.bak" turns red.
            If Not File.IsValidFilePath(sSaveFile, False) OrElse System.IO.Path.GetExtension(sSaveFile) <> ".backup" Then
                bOkSave = False
            End If
        End If

        If bOkSave Then
            txtCheminSauvegarde.BackColor = Color.White
            txtCheminSauvegarde.ForeColor = Color.Black
        Else
            txtCheminSauvegarde.BackColor = Color.Red
            txtCheminSauvegarde.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Tester l'accès au chemin de sauvegarde
    ''' </summary>
    Private Sub cmdTesterSauvegardeUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTesterSauvegardeUser.Click
        ' Clears every error on the form, including one left on the label by an earlier click.
        ErrorProvider.Clear()

        ' An empty path puts the error on the title label, aligned top-left, and gives the box
        ' focus.
        If txtCheminSauvegarde.Text.Trim.Length > 0 Then
            ' A message appears here only when IsCheminSauvegardeValide returns True; nothing is
            ' shown at this level when it returns False.
            If IsCheminSauvegardeValide() Then
                MessageBox.Show("Vérification de l'accès au chemin de sauvegarde réalisée avec succès", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            ErrorProvider.SetIconAlignment(lblTitreCheminSauvegarde, ErrorIconAlignment.TopLeft)
            ErrorProvider.SetError(lblTitreCheminSauvegarde, "Veuillez indiquer un chemin de sauvegarde")
            txtCheminSauvegarde.Focus()
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Validation runs before anything is written, and the result of SaveConfig decides whether
        ' the dialog closes, so a failed save keeps the entered values on screen.
        If Not IsSaisieValide() Then Exit Sub
        Cursor.Current = Curseur(Curseurs.Enregistrement)


        Dim bRetour As Boolean = SaveConfig()

        Cursor.Current = Cursors.Default

        If bRetour Then Close()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        ' The test button may have reconnected to the server typed in the form; if the current
        ' IpBDD or PortBDD differ from the stored settings, the connection is rebuilt from them,
        ' with the defaults when a key is missing, before closing.
        If ConfigTS.Value("sIpServerBDD", "127.0.0.1").Trim <> IpBDD.Trim OrElse ConfigTS.Value("sPortServerBDD", 5432) <> PortBDD.Trim Then
            InitConnexionBDD(ConfigTS.Value("sIpServerBDD", "127.0.0.1").Trim, ConfigTS.Value("sPortServerBDD", 5432))
        End If

        Close()
    End Sub

    Private Sub cmdTestConnexion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTestConnexion.Click
        Cursor.Current = Curseur(Curseurs.Attente)
        ' Uses the raw text of the boxes, untrimmed; on failure no message is shown here, and only
        ' the cursor is restored.
        If InitConnexionBDD(txtIpServerBDD.Text, txtPortServerBDD.Text) Then
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    Private Sub cmdTestMajNet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTestMajNet.Click
        Cursor.Current = Curseur(Curseurs.Attente)
        Try
            ' An empty version string and any exception are both treated as failure and give the
            ' same "Ko" message.
            Dim sVersion As String = WebServiceTS.GetLastVersion(txtMdpMajNet.Text)

            If sVersion <> "" Then
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionKo"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        Catch ex As Exception
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionKo"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Accéder au paramètres régionaux de Windows (: format de date, langue, ...)
    ''' </summary>
    Private Sub cmdParametresRegionaux_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdParametresRegionaux.Click
        ' Opens the regional settings page of the Windows control panel through rundll32.
        Process.Start("rundll32.exe", "shell32.dll,Control_RunDLL intl.cpl,,0")
    End Sub

    Private Sub lblTitreMdpMajNet_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreMdpMajNet.DoubleClick
        ' Double-clicking the label fills the password box with the MDP_INTERNET constant.
        txtMdpMajNet.Text = MDP_INTERNET
    End Sub

    Private Sub cboFondEcran_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFondEcran.Enter
        ' The Tag is set only once the user enters the combo, so rows selected before it first
        ' gets focus, such as during data binding, leave the main background untouched.
        cboFondEcran.Tag = "Loaded"
    End Sub

    Private Sub cboFondEcran_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFondEcran.RowSelected
        ' Both the Tag and a non-null fMain are needed before the background is changed.
        If cboFondEcran.Tag = "Loaded" AndAlso Not fMain Is Nothing Then
            ' The resource name is built from the selected code; for example code 3 gives
            ' "VELRELIA.Ressources.fondecran3.jpg".
            fMain.BackgroundImage = GetFromRessource("VELRELIA.Ressources.fondecran" & cboFondEcran.Value & ".jpg")
        End If
    End Sub

    Private Sub chkVeilleTS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkVeilleTS.Checked Then
            ' The screen saver is expected under the Bin folder of AppDir; if it is missing,
            ' IsFileExist shows an error and the box is unchecked.
            Dim sFileScreenBlankTS As String = AppDir & "\Bin\VeilleTURBO-Self.scr"
            If Not IsFileExist(sFileScreenBlankTS) Then chkVeilleTS.CheckState = CheckState.Unchecked
        End If
        ' The configure and test buttons follow the final state, so they are disabled whenever the
        ' file was not found.
        cmdConfigurerVeille.Enabled = chkVeilleTS.Checked
        cmdTesterVeille.Enabled = chkVeilleTS.Checked
    End Sub

    Private Sub cmdConfigurerVeille_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConfigurerVeille.Click
        Dim sFile As String = AppDir & "\Bin\VeilleTURBO-Self.scr"

        If IsFileExist(sFile) Then
            ' "/c:" is the standard screen saver argument for its settings dialog; the .scr file
            ' is started directly because UseShellExecute is False.
            Dim Inf As New ProcessStartInfo()
            Inf.Arguments = "/c:"
            Inf.FileName = sFile
            Inf.UseShellExecute = False
            Process.Start(Inf)
        End If
    End Sub

    Private Sub cmdTesterVeille_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTesterVeille.Click
        Dim sFile As String = AppDir & "\Bin\VeilleTURBO-Self.scr"

        If IsFileExist(sFile) Then
            Dim Inf As New ProcessStartInfo()
            ' "/s" is the standard screen saver argument to run it full screen at once.
            Inf.Arguments = "/s"
            Inf.FileName = sFile
            Inf.UseShellExecute = False
            Process.Start(Inf)
        End If
    End Sub

    Private Sub chkRolmre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRolmre.CheckedChanged
        ' The whole group of settings is usable only while the option is checked.
        grpRolmre.Enabled = chkRolmre.Checked
    End Sub

    Private Sub chkChequeActive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkChequeActive.CheckedChanged
        ' The COM port box, its label and the permanent-listening option are all enabled together
        ' with the cheque reader.
        txtChequeCOM.Enabled = chkChequeActive.Checked
        chkChequeActiveEcoutePermanenteSansF11.Enabled = chkChequeActive.Checked
        lblChequeCOM.Enabled = chkChequeActive.Checked
    End Sub

    Private Sub chkConsultActive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConsultActive.CheckedChanged
        txtConsultCOM.Enabled = chkConsultActive.Checked
        lblConsultCOM.Enabled = chkConsultActive.Checked
    End Sub

    Private Sub cboPcCentral_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPcCentral.ValueChanged
        ' The delay panel is enabled only when a central PC is chosen; the blank row added in
        ' InitCombo lets the user clear the choice and disable it again.
        pnlPicRetard.Enabled = Not cboPcCentral.Text.Equals(String.Empty)
    End Sub

    Private Sub cboImprimanteType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboImprimanteType.ValueChanged
        ' On désactive le panel de paramétrage de l'imprimante tickets si l'utilisateur sélectionne "aucune". On l'active dans tous les autres cas 
        pnlImprimante.Enabled = cboImprimanteType.ValueImprimante <> Imprimante.AUCUNE
    End Sub

    Private Sub chkSelfPreparationReception_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelfPreparationReception.CheckedChanged
        grpPreparationReception.Visible = chkSelfPreparationReception.Checked
    End Sub

    Private Sub TypePreparationReception_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPreparationReceptionFTP.CheckedChanged, optPreparationReceptionUSB.CheckedChanged
        ' Both radio buttons share this handler, so each panel is enabled exactly when its own
        ' option is checked.
        pnlPreparationReceptionUSB.Enabled = optPreparationReceptionUSB.Checked
        pnlPreparationReceptionFTP.Enabled = optPreparationReceptionFTP.Checked
    End Sub

    Private Sub txtCheminPrepaRepas_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheminPrepaRepas.GotFocus
        ' Removes any error left on the box as soon as it gets focus again.
        ErrorProvider.SetError(txtCheminPrepaRepas, "")
    End Sub

    Private Sub txtCheminPrepaRepas_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminPrepaRepas.EditorButtonClick
        Dim fDossier As New FolderBrowserDialog

        ' The folder dialog opens on the path held in txtCheminReseau.
        fDossier.SelectedPath = txtCheminReseau.Text

        If fDossier.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCheminPrepaRepas.Text = fDossier.SelectedPath
        End If
    End Sub

    Private Sub cmdPreparationReceptionFtpTestConnexion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPreparationReceptionFtpTestConnexion.Click
        Dim retourProgress As New FTP_Progress
        Dim sMessage As String
        Dim urlFtp As String = txtPreparationReceptionFtpUrl.Text.Trim
        If Not urlFtp.EndsWith("/") Then
            urlFtp += "/"
        End If

        ' Checked after the slash is added; a wrong scheme stops the test before any temporary
        ' file or report is created.
        If Not urlFtp.StartsWith("ftp://") Then
            MessageBox.Show("L'URL doit commencer par 'ftp://'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtPreparationReceptionFtpUrl.Focus()
            Exit Sub
        End If

        ' The report collects one line per step, and Succes turns False at the first failure; at
        ' the end it decides between showing the report and showing a plain success box.
        Dim rapport As New clsRapport
        Dim fRapport As New frmRapport
        fRapport.Succes = True

        Cursor.Current = Curseur(Curseurs.Attente)

        Try
            Dim sNomFichier As String = "test.xml"

            ' The Temp folder under AppDir is created if needed and holds both the uploaded and
            ' the downloaded file.
            Dim sRepertoire As String = AppDir & "\Temp\"
            If Not System.IO.Directory.Exists(sRepertoire) Then
                System.IO.Directory.CreateDirectory(sRepertoire)
            End If

            ' Writes a small local test file, overwriting any earlier test.xml.
            System.IO.File.WriteAllText(sRepertoire & sNomFichier, "Fichier de test d'ecriture sur le FTP pour la prepa-recep")

            sMessage = ""
            rapport.Add("")
            rapport.Add("Test d'envoi de fichier sur le FTP :")
            sMessage = ""

            ' One progress bar serves all steps: the upload uses 0 to 35, the listing jumps to 65,
            ' and the download uses 65 to 100.
            FtpProgressBar.Value = 0
            FtpProgressBar.Maximum = 100
            FtpProgressBar.Visible = True
            Try
                ' A STOP result adds no line and leaves Succes unchanged; only KO or an exception
                ' marks failure.
                Select Case retourProgress.EnvoyerFichier(sRepertoire & sNomFichier, urlFtp & sNomFichier, txtPreparationReceptionFtpLogin.Text, txtPreparationReceptionFtpPwd.Text, FtpProgressBar, 0, 35)
                    Case FTP_Progress.RETOUR_FTP.OK
                        rapport.Add("Envoi réalisé avec succès", Color.Green, FontStyle.Regular)
                    Case FTP_Progress.RETOUR_FTP.STOP
                    Case FTP_Progress.RETOUR_FTP.KO
                        rapport.Add("Erreur : " & retourProgress.GetDerniereErreur, Color.Red, FontStyle.Regular)
                        fRapport.Succes = False
                End Select
            Catch ex As Exception
                rapport.Add("Erreur : " & ex.Message, Color.Red, FontStyle.Regular)
                fRapport.Succes = False
            End Try

            rapport.Add("")
            rapport.Add("Test de récupération du contenu du répertoire FTP :")
            sMessage = ""
            ' The listing is attempted even if the upload failed; Nothing means failure, and the
            ' last FTP error is reported.
            Dim retour As DataSet = retourProgress.RecupererContenuRepertoire(urlFtp, txtPreparationReceptionFtpLogin.Text, txtPreparationReceptionFtpPwd.Text)
            FtpProgressBar.Value = 65
            FtpProgressBar.Refresh()

            If retour Is Nothing Then
                rapport.Add("Erreur : " & retourProgress.GetDerniereErreur, Color.Red, FontStyle.Regular)
                fRapport.Succes = False
            Else
                rapport.Add("Récupération du contenu réalisée avec succès", Color.Green, FontStyle.Regular)
                rapport.Add("")
                rapport.Add("Test de téléchargement d'un fichier du répertoire FTP :")
                Try
                    ' Picks the smallest entry that is not a folder, with -1 meaning nothing found
                    ' yet; for files of 120, 40 and 300 bytes it picks the 40-byte one.
                    Dim taille As Long = -1
                    ' If no file is found or a row fails to convert, the exception is ignored and
                    ' sNomFichier keeps its last value, at first the "test.xml" just uploaded.
                    For Each rowF As DataRow In retour.Tables(0).Rows
                        If Not rowF("IsRepertoire") AndAlso (rowF("Taille") < taille OrElse taille = -1) Then
                            sNomFichier = CStr(rowF("Nom"))
                            taille = CLng(rowF("Taille"))
                        End If
                    Next
                Catch ex As Exception

                End Try

                Try
                    ' The chosen file is downloaded into the Temp folder under the same name, so
                    ' it may overwrite the local test file.
                    Select Case retourProgress.TelechargerFichier(sRepertoire & sNomFichier, urlFtp & sNomFichier, txtPreparationReceptionFtpLogin.Text, txtPreparationReceptionFtpPwd.Text, FtpProgressBar, 65, 100)
                        Case FTP_Progress.RETOUR_FTP.OK
                            rapport.Add("Téléchargement réalisé avec succès", Color.Green, FontStyle.Regular)
                        Case FTP_Progress.RETOUR_FTP.STOP
                        Case FTP_Progress.RETOUR_FTP.KO
                            rapport.Add("Erreur : " & retourProgress.GetDerniereErreur, Color.Red, FontStyle.Regular)
                            fRapport.Succes = False
                    End Select
                Catch ex As Exception
                    rapport.Add("Erreur : " & ex.Message, Color.Red, FontStyle.Regular)
                    fRapport.Succes = False
                End Try
            End If
        Catch ex As Exception

        End Try

        ' The bar is hidden after every path, including one that ended in an exception.
        FtpProgressBar.Visible = False

        Cursor.Current = Curseur(Curseurs.Defaut)

        ' The detailed report is shown only when some step failed.
        If Not fRapport.Succes Then
            fRapport.AfficheRapport(rapport.Rtf)
        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub lnkMaConfig_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMaConfig.LinkClicked
        ' Creates a global configuration form and calls its AfficheMessagerie method.
        Dim fConfig As New frmConfigGlobal
        fConfig.AfficheMessagerie()
    End Sub

    ''' <summary>
    ''' Binds each list combo with Libelle shown and Code as its value; for the grid-style combos
    ''' the code column and headers are hidden and the list is widened to the combo.
    ''' </summary>
    Private Sub InitCombo()
        With cboLangue
            .DisplayMember = "Libelle"
            .ValueMember = "Code"
            .DataSource = New ListLangue
        End With

        With cboFenetreStart
            .DisplayMember = "Libelle"
            .ValueMember = "Code"
            .DataSource = New ListFenetreStart
            .DisplayLayout.Bands(0).Columns(0).Hidden = True ' cache la colonne code
            .DisplayLayout.Bands(0).ColHeadersVisible = False ' cache les entetes dans la liste
            .DisplayLayout.Bands(0).Columns(1).Width = cboFenetreStart.Width
            .MaxDropDownItems = 30 ' permet de limiter le nombres de lignes
        End With

        With cboOngletStart
            .DisplayMember = "Libelle"
            .ValueMember = "Code"
            .DataSource = New ListOngletStart
            .DisplayLayout.Bands(0).Columns(0).Hidden = True ' cache la colonne code
            .DisplayLayout.Bands(0).ColHeadersVisible = False ' cache les entetes dans la liste
            .DisplayLayout.Bands(0).Columns(1).Width = cboOngletStart.Width
            .MaxDropDownItems = 30 ' permet de limiter le nombres de lignes
        End With

        With cboFondEcran
            .DisplayMember = "Libelle"
            .ValueMember = "Code"
            .DataSource = New ListFondEcran
            .DisplayLayout.Bands(0).Columns(0).Hidden = True ' cache la colonne code
            .DisplayLayout.Bands(0).ColHeadersVisible = False ' cache les entetes dans la liste
            .DisplayLayout.Bands(0).Columns(1).Width = cboOngletStart.Width
            .MaxDropDownItems = 30 ' permet de limiter le nombres de lignes
        End With


        ' Liste des actions possible pour le lecteur de consult
        With cboLecteurConsult
            .DisplayMember = "Libelle"
            .ValueMember = "Code"
            .DataSource = New ListActionLecteurConsult
            .DisplayLayout.Bands(0).Columns(0).Hidden = True ' cache la colonne code
            .DisplayLayout.Bands(0).ColHeadersVisible = False ' cache les entetes dans la liste
            .DisplayLayout.Bands(0).Columns(1).Width = cboLecteurConsult.Width
            .MaxDropDownItems = 30 ' permet de limiter le nombres de lignes
        End With

        ' Remplissage du combo
        If BDD.IsConnectable() Then
            ' Fills the central PC combo only when the database can be reached; a blank row is
            ' added after at least one PC is loaded, so that no central PC can be chosen.
            RempliCombo("SELECT Pc_Nom FROM ZZZ_Pc WHERE Pc_Centrale = True", cboPcCentral, "Pc_Nom", "Pc_Nom")
            If cboPcCentral.Items.Count > 0 Then
                cboPcCentral.Items.Add(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the missing-file message, with [FILE] replaced by the full path, and returns False;
    ''' callers only have to test the result.
    ''' </summary>
    Private Function IsFileExist(ByVal sFile As String) As Boolean
        If Not System.IO.File.Exists(sFile) Then
            Dim sMessage As String = rmMessage.GetString(Me.Name & ".MsgBoxFileNotFound")

            sMessage = sMessage.Replace("[FILE]", sFile)
            MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sauvegarder de ou desactiver l'écran de veille de TS
    ''' </summary>
    Private Sub SaveEcranVeille()
        ' Any failure, such as a missing file or a denied registry write, is shown in a message
        ' box and not passed on to the caller.
        Try
            If chkVeilleTS.Checked Then
                'http://support.microsoft.com/kb/894539/fr
                Dim fs As Object = CreateObject("Scripting.FileSystemObject")
                ' The short form of the path, taken through the late-bound FileSystemObject, is
                ' what gets written to the user's SCRNSAVE.EXE value.
                Dim Fp As Object = fs.GetFile(AppDir & "\Bin\VeilleTURBO-Self.scr")
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "SCRNSAVE.EXE", Fp.ShortPath)
            Else
                ' Désactivation uniquement si Veille de TS déjà activée
                If ConfigTS.Value("bEcranVeille", False) = True Then
                    ' A single space is written in place of the path, and only when the stored
                    ' settings say this screen saver was on, so a screen saver the user chose
                    ' outside the program is kept.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "SCRNSAVE.EXE", " ")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
