' Runs a Windows Forms tool that saves a database server to a backup file and restores one from
' it, through clsSaveRestoreTS. Command output from that object arrives through its ReceiveOutputs
' event and is appended to the message box. Save and restore each create a fresh instance and
' disable the main panel while the call blocks the UI thread. Afterwards they re-initialise the
' database connection and record an event. Restore also stops a local Windows service before the
' operation, restarts it afterwards, and first requires identification and a confirmation.
' Address, port and save path come from shared configuration at load, and the save path is written
' back when the form closes.
Option Explicit On 

Imports System.ServiceProcess
Imports VELRELIA.Affichage
Imports VELRELIA.Validation
Imports VELRELIA.Passe
Imports VELRELIA.Database
Imports VELRELIA.IO
Imports VELRELIA.Protocole
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Global

Public Class frmMain
    ''' <summary>
    ''' Every lookup key is the form's Name followed by a suffix such as ".MsgBoxPatientez", so
    ''' renaming the form breaks all message lookups.
    ''' </summary>
    Dim rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_SauveTS", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' WithEvents rebinds the handler each time a click assigns a new instance, so output always
    ''' comes from the object currently in use.
    ''' </summary>
    Private WithEvents mySaveRestoreBDD As clsSaveRestoreTS

    Private Sub mySaveRestoreBDD_ReceiveOutputs(ByVal CommandOutputs As String) Handles mySaveRestoreBDD.ReceiveOutputs
        ' A line is dropped only when both phrases appear after its first character. For example,
        ' "dropdb: database accessed by other users" contains "dropdb" at index 0, so that line is
        ' still shown.
        If CommandOutputs.IndexOf("accessed by other users") <= 0 OrElse CommandOutputs.IndexOf("dropdb") <= 0 Then
            Me.txtMessage.AppendText(CommandOutputs & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Saves the database to the path in txtCheminSave.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.mySaveRestoreBDD = New clsSaveRestoreTS

        Me.txtMessage.ScrollToCaret()
        Me.txtMessage.Clear()
        Me.txtMessage.Focus()
        Me.pnlMain.Enabled = False
        Me.cmdFermer.Enabled = True

        Me.cmdDetail.Checked = True
        Me.lblLogFile.Text = String.Empty
        Me.txtMessage.AppendText(rmMessage.GetString(Me.Name & ".MsgBoxPatientez") & vbNewLine)
        ' The save call below blocks the UI thread, so pending paint messages are processed first
        ' to make the wait text and the cleared box visible.
        Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        Try
            Me.mySaveRestoreBDD.Save(Me.txtIpServerBDD.Text, Me.txtPortServer.Text, Me.txtCheminSave.Text)
            Me.txtMessage.AppendText(rmMessage.GetString(Me.Name & ".MsgBoxSaveOk"))
            ' These steps run only if Save returned without throwing. A failure skips them, shows
            ' the error and clears the output box.
            Dim sDBName As String = GlobalInit.GetDBName()
            GlobalInit.InitConnexionBDD(Me.txtIpServerBDD.Text, Me.txtPortServer.Text, False, sDBName, False)
            Evenement.SetEvenSoft(Acte.SAUVEGARDE, "Sauvegarde le " & Now.ToString)
        Catch Exp As Exception
            System.Windows.Forms.MessageBox.Show(Exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtMessage.Clear()
        End Try

        ' Runs on both success and failure, so the log file location is shown even after an error.
        Me.lblLogFile.Text = "Rapport généré dans : " & Me.mySaveRestoreBDD.LogFile
        Me.pnlMain.Enabled = True

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Restores the database from txtCheminRestore after identification and confirmation, wrapping
    ''' the restore between stopping and restarting the local service.
    ''' </summary>
    Private Sub cmdRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestore.Click
        ' Restore is refused outright for addresses this check flags, before any object is
        ' created.
        If VELRELIA.Global.Data.IsIpTeamBoxVelreliaProd(Me.txtIpServerBDD.Text) Then
            System.Windows.Forms.MessageBox.Show("Vous utilisez une TeamBox réservée au service Production de la Société LorbeVo." & ControlChars.NewLine & _
                                                 "Il est interdit de restaurer une base de données dessus.", _
                                                 "Erreur", _
                                                 MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim bIdentifier As Boolean = False
        ' CInt throws on non-numeric port text, and this call is outside any Try.
        Me.mySaveRestoreBDD = New clsSaveRestoreTS(Me.txtIpServerBDD.Text, CInt(Me.txtPortServer.Text))

        If Me.mySaveRestoreBDD.IsDataBaseVide Then
            '' Si la Base est vierge on demande un nouveau mot de passe
            bIdentifier = VELRELIA.Passe.Hyper.IsHyperOk()
        Else
            '' Si la Base n'est pas vierge elle est prete a servir, on ne redemande pas de nouveau mot de passe
            bIdentifier = VELRELIA.Passe.Hyper.IsHyperOkSansMdpDuMois()
        End If

        If Not bIdentifier Then Exit Sub

        If bIdentifier OrElse Autorisation.TypeAcces(Droit.FCT1, True) = TypeAcces.TotalAutorise Then
            ' Button2 is the default, so pressing Enter answers No. The prompt ends with the
            ' target "address:port ?".
            If System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxConfirmeRestore") & Me.txtIpServerBDD.Text & ":" & Me.txtPortServer.Text & " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                Me.txtMessage.ScrollToCaret()
                Me.txtMessage.Clear()
                Me.txtMessage.Focus()
                Me.pnlMain.Enabled = False

                Me.cmdDetail.Checked = True
                Me.lblLogFile.Text = String.Empty
                Me.txtMessage.AppendText(rmMessage.GetString(Me.Name & ".MsgBoxPatientez") & vbNewLine)
                Application.DoEvents()
                System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier_Fleche)

                '' On commence par arreter le service
                Try
                    ' A failure to stop the service is reported, but execution falls through to
                    ' the restore.
                    If Not Me.ModifierEtatServiceTS(True) Then Throw New Exception("Erreur lors de l'arrêt du service LorbeVo")
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message & ControlChars.NewLine & ControlChars.NewLine & "La restauration va quand même être tentée", _
                                                         Application.ProductName, _
                                                         MessageBoxButtons.OK, _
                                                         MessageBoxIcon.Error)
                End Try

                '' On restore la base
                Dim bRestoreOk As Boolean = False
                Try
                    Me.mySaveRestoreBDD.Restore(Me.txtIpServerBDD.Text, Me.txtPortServer.Text, Me.txtCheminRestore.Text)
                    Me.txtMessage.AppendText(rmMessage.GetString(Me.Name & ".MsgBoxRestoreOk"))
                    GlobalInit.InitConnexionBDD(Me.txtIpServerBDD.Text, Me.txtPortServer.Text, False, GlobalInit.GetDBName(), False)
                    ' The event text uses the backup file's creation time. The search and the date
                    ' label use its last write time instead.
                    Evenement.SetEvenSoft(Acte.RESTAURATION, "Restauration de la sauvegarde du " & IO.File.GetCreationTime(Me.txtCheminRestore.Text).ToString)
                    ' Checked in the restart handler below to tell the user whether the restore
                    ' itself succeeded.
                    bRestoreOk = True
                Catch Exp As Exception
                    System.Windows.Forms.MessageBox.Show(Exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.txtMessage.Clear()
                End Try

                '' On relance le service
                Try
                    ' The restart is attempted whether or not the restore succeeded.
                    If Not Me.ModifierEtatServiceTS(False) Then System.Windows.Forms.MessageBox.Show("Erreur lors du redémarrage du service LorbeVo")
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message & IIf(bRestoreOk, ControlChars.NewLine & ControlChars.NewLine & "La restauration a quand même été réalisée avec succès", ""), _
                                                         Application.ProductName, _
                                                         MessageBoxButtons.OK, _
                                                         MessageBoxIcon.Error)
                End Try

                ' Unlike save, the label shows the bare log path without the "Rapport généré dans"
                ' prefix.
                Me.lblLogFile.Text = Me.mySaveRestoreBDD.LogFile
                Me.pnlMain.Enabled = True
                System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the newest *.backup file under the folder and selects it for restore, reporting its
    ''' path, size and date.
    ''' </summary>
    Private Sub cmdRestoreRechercherSauvegardeLaPlusRecente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestoreRechercherSauvegardeLaPlusRecente.Click
        Try
            Try
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                ' Every subfolder of C:\VELRELIA is searched. An unreadable folder throws and ends
                ' in the error message below.
                Dim sListeFichier As String() = IO.Directory.GetFiles(VELRELIA.Config.CheminMachine("C:\VELRELIA"), "*.backup", IO.SearchOption.AllDirectories)

                Dim fiFichierSauvegarde As IO.FileInfo = Nothing
                Dim fiFichierSauvegardeNouveau As IO.FileInfo

                '' On itère sur tous les éléments de la liste
                '' Et on detecte le plus récent
                For Each sElement As String In sListeFichier
                    fiFichierSauvegardeNouveau = New IO.FileInfo(sElement)
                    ' The comparison is strict, so among files with equal LastWriteTime the first
                    ' one returned is kept. With times 10:00, 12:00, 12:00 the first 12:00 file
                    ' wins.
                    If (fiFichierSauvegarde Is Nothing) OrElse (fiFichierSauvegardeNouveau.LastWriteTime > fiFichierSauvegarde.LastWriteTime) Then
                        '' Le fichier le plus récent est [fiFichierSauvegardeNouveau] (le dernier fichier en cours d'analyse)
                        fiFichierSauvegarde = fiFichierSauvegardeNouveau
                    End If
                Next

                '' No backup file found
                If fiFichierSauvegarde Is Nothing Then
                    System.Windows.Forms.MessageBox.Show("Aucune sauvegarde LorbeVo n'a été trouvée.", _
                                                         Application.ProductName, _
                                                         MessageBoxButtons.OK, _
                                                         MessageBoxIcon.Exclamation)
                    '' Early exit
                    Exit Sub
                End If

                '' define backup file path
                DefinirCheminFichierRestauration(fiFichierSauvegarde.FullName)

                '' Display a report about backup file
                Dim sMsgRapport As String

                sMsgRapport = "La sauvegarde la plus récente sur cet ordinateur est : "
                sMsgRapport = sMsgRapport & ControlChars.NewLine & fiFichierSauvegarde.FullName
                ' Length is in bytes.
                sMsgRapport = sMsgRapport & ControlChars.NewLine & "       Taille" & ControlChars.Tab & ": " & VELRELIA.Conversion.Convert.Num1024ToText(fiFichierSauvegarde.Length, "o")
                ' Formatted as day/month/two-digit year and 24-hour time, e.g. 03/04/25 14:07.
                sMsgRapport = sMsgRapport & ControlChars.NewLine & "       Date" & ControlChars.Tab & ": " & fiFichierSauvegarde.LastWriteTime.ToString("dd/MM/yy HH:mm")

                System.Windows.Forms.MessageBox.Show(sMsgRapport, _
                                                     Application.ProductName, _
                                                     MessageBoxButtons.OK, _
                                                     MessageBoxIcon.Information)

            Catch Exp As Exception
                System.Windows.Forms.MessageBox.Show("Erreur lors de la recherche de la sauvegarde la plus récente." & ControlChars.NewLine & _
                                                     "Détail : " & Exp.Message, _
                                                     Application.ProductName, _
                                                     MessageBoxButtons.OK, _
                                                     MessageBoxIcon.Error)
            End Try
        Finally
            ' The outer Finally resets the cursor on every path, including the early Exit Sub when
            ' nothing is found.
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current contents of the message box to a text file the user picks.
    ''' </summary>
    Private Sub cmdSaveError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveError.Click
        Dim chooser As New System.Windows.Forms.SaveFileDialog()
        chooser.DefaultExt = ".txt"
        chooser.Filter = "Fichier texte (*.txt)|*.txt"
        If (chooser.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim fr As New FileRW(chooser.FileName)
            fr.WriteText(Me.txtMessage.Text)
            System.Windows.Forms.MessageBox.Show("Enregistrement Ok", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        ' Close raises FormClosed, which persists the save path before the application exits.
        Me.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Picks the backup destination. Choosing a file is one of two ways cmdSave becomes enabled;
    ''' the other is a successful configuration read at load.
    ''' </summary>
    Private Sub txtCheminSave_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminSave.EditorButtonClick
        Dim ofDialogue As New SaveFileDialog
        ' Pre-fills the dialog with the current path so its folder and name are proposed.
        ofDialogue.FileName = Me.txtCheminSave.Text
        ofDialogue.DefaultExt = ".backup"
        ofDialogue.Filter = "Backup LorbeVo (*.backup)|*.backup"

        If ofDialogue.ShowDialog() = DialogResult.OK Then
            Me.txtCheminSave.Text = ofDialogue.FileName
            Me.cmdSave.Enabled = True
            Me.cmdSave.Select()
        End If
    End Sub

    ''' <summary>
    ''' Only an existing file can be picked here. The path is then applied the same way as by the
    ''' search button.
    ''' </summary>
    Private Sub txtCheminRestore_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCheminRestore.EditorButtonClick
        Dim ofDialogue As New OpenFileDialog
        ofDialogue.DefaultExt = ".backup"
        ofDialogue.Filter = "Restore LorbeVo (*.backup)|*.backup"
        If ofDialogue.ShowDialog() = DialogResult.OK Then
            DefinirCheminFichierRestauration(ofDialogue.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Toggles between the wide and narrow layouts. Save and restore set it checked so their
    ''' progress text is visible.
    ''' </summary>
    Private Sub cmdDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDetail.CheckedChanged
        If Me.cmdDetail.Checked Then
            Me.Width = 975
        Else
            Me.Width = 605
        End If
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Only a non-empty save path is persisted. Address and port are never written back from
        ' this form.
        If (Variables.ConfigTS IsNot Nothing) AndAlso (Me.txtCheminSave.Text.Equals(String.Empty) = False) Then
            Variables.ConfigTS.SetValue("sCheminSaveBDD", Me.txtCheminSave.Text)
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Forces a paint before the configuration read so the form appears while loading.
        Me.Refresh()
        Try
            ' Without configuration the fields get built-in defaults and cmdSave stays disabled
            ' until a path is chosen.
            If Variables.ConfigTS Is Nothing Then
                Me.txtIpServerBDD.Text = "127.0.0.1"
                Me.txtPortServer.Text = "5432"
                Me.txtCheminSave.Text = ""
            Else
                Me.txtIpServerBDD.Text = Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1").Trim
                Me.txtPortServer.Text = Variables.ConfigTS.Value("sPortServerBDD", "5432").Trim
                Me.txtCheminSave.Text = Variables.ConfigTS.Value("sCheminSaveBDD", "C:\VELRELIA\Sauvegarde_LorbeVo.Backup").Trim
                Me.cmdSave.Enabled = True
            End If
        Catch Exp As Exception
            Me.txtIpServerBDD.Text = "127.0.0.1"
            Me.txtPortServer.Text = "5432"
            Me.txtCheminSave.Text = ""
        End Try

        ' Starts in the narrow layout regardless of the designer width.
        Me.Width = 605
    End Sub

    ''' <summary>
    ''' Schedules a recurring save by passing a command line for this executable to Task.exe in the
    ''' startup folder.
    ''' </summary>
    Private Sub cmdPlanifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPlanifier.Click
        Dim CmdStart As System.Diagnostics.ProcessStartInfo
        Dim sBatFile As String = String.Empty

        Try
            '' Creation d'un fichier Bat de sauvegarde
            Dim objSaveBDD As New clsSaveRestoreTS

            objSaveBDD.AdressIp = Me.txtIpServerBDD.Text
            objSaveBDD.PortServer = Me.txtPortServer.Text
            objSaveBDD.FileName = Me.txtCheminSave.Text
            ' An exception here aborts scheduling. An empty return is handled separately below.
            sBatFile = objSaveBDD.CreateSaveBatFile
        Catch Exp As Exception
            System.Windows.Forms.MessageBox.Show(Exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        CmdStart = New System.Diagnostics.ProcessStartInfo
        ' An empty result means no batch file was produced. The user is shown the two resource
        ' messages and the startup folder.
        If sBatFile = String.Empty Then
            System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxPlanifier1") & ControlChars.NewLine & rmMessage.GetString(Me.Name & ".MsgBoxPlanifier2") & " " & Application.StartupPath, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Inner arguments are double-quoted as one "-p" value with the file path in single quotes.
        ' For path C:\a.backup, host H and port P the inner value is: -save -f 'C:\a.backup' -h H
        ' -p P. The "-h" value is the current date and time.
        CmdStart.Arguments = "-e """ & Application.StartupPath & "\SauveTS.exe"" -h """ & Now.ToString & """ -d 62 -p ""-save -f '" & Me.txtCheminSave.Text & "' -h " & Me.txtIpServerBDD.Text & " -p " & Me.txtPortServer.Text & " "" "
        CmdStart.FileName = Application.StartupPath & "\Task.exe"

        Try
            Dim myApp As New Process
            myApp.StartInfo = CmdStart
            ' Start is not awaited, so errors from Task.exe itself are not seen here.
            myApp.Start()
        Catch Exp As Exception
            System.Windows.Forms.MessageBox.Show(Exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the service by case-insensitive name and stops or starts it, waiting at most 60
    ''' seconds for the target status. Only a Running service is stopped and only a Stopped service
    ''' is started. Any other state, or no matching service, changes nothing. A timeout from
    ''' WaitForStatus or any other exception is shown in a message box and swallowed here. The
    ''' function returns True on every path.
    ''' </summary>
    Private Function ModifierEtatServiceTS(ByVal bArreter As Boolean) As Boolean
        Dim delaiAttente As TimeSpan

        Try
            For Each myTS As ServiceController In ServiceController.GetServices
                If myTS.ServiceName.ToLower = "LorbeVo".ToLower Then
                    delaiAttente = New TimeSpan(0, 0, 60)

                    If bArreter Then
                        '' On l'arrete
                        If myTS.Status = ServiceControllerStatus.Running Then
                            myTS.Stop()
                            myTS.WaitForStatus(ServiceControllerStatus.Stopped, delaiAttente)
                        End If
                    Else
                        '' On le relance
                        If myTS.Status = ServiceControllerStatus.Stopped Then
                            myTS.Start()
                            myTS.WaitForStatus(ServiceControllerStatus.Running, delaiAttente)
                        End If
                    End If

                    ' Only the first matching service is handled.
                    Exit For
                End If
            Next
        Catch Exp As Exception
            System.Windows.Forms.MessageBox.Show("Erreur lors " & IIf(bArreter, "de l'arrêt ", "du lancement") & " du service LorbeVo." & _
                                                 ControlChars.NewLine & _
                                                 ControlChars.NewLine & _
                                                 Exp.Message, _
                                                 Application.ProductName, _
                                                 MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Error)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Shared by the file picker and the newest-backup search. It sets the restore path, enables
    ''' restore and moves focus to the restore button.
    ''' </summary>
    Private Sub DefinirCheminFichierRestauration(ByVal sFichier As String)
        Me.txtCheminRestore.Text = sFichier
        Me.cmdRestore.Enabled = True
        Me.cmdRestore.Select()

        Try
            ' If the date cannot be read, the label keeps its previous text and visibility and the
            ' error is ignored.
            Me.lblDateFichier.Text = CStr(System.IO.File.GetLastWriteTime(sFichier))
            Me.lblLibDate.Visible = True
        Catch
            ' Do nothing
        End Try
    End Sub

End Class
