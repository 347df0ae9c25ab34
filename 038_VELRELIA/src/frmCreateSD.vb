' Prepares a removable SD card for the device: it lists ready removable drives, optionally formats
' or empties the chosen one, unpacks the base content through Utils.UnzipSD, then writes five
' configuration objects into a CONF folder and optionally copies a firmware hex file to the card
' root. The caller supplies the configurations through the properties before the card is built.
' UnzipFile runs the whole sequence from the create button, and each helper reads the drive again
' from the cboDrives selection.
Imports System.IO
Imports ConfigMirozo
Imports Mirozo.UserControls
Imports VELRELIA.Global.UI
Imports VELRELIA.Global
Imports Mirozo.Materiel

Public Class frmCreateSD

#Region "Declaration des variables"
    ''' <summary>
    ''' The network and display configurations start as new instances, while the other three stay
    ''' Nothing until the caller assigns them.
    ''' </summary>
    Private _configReseau As New FileConfigReseau
    Private _configAfficheur As New FileConfigAfficheur
    Private _configParam As FileConfigParam
    Private _configCom As FileConfigCom
    Private _configIpg As FileConfigIpg

#End Region

#Region "Declaration des propriétés"
    Public Property ConfigReseau() As FileConfigReseau
        Get
            Return _configReseau
        End Get
        Set(ByVal value As FileConfigReseau)
            _configReseau = value
        End Set
    End Property

    Public Property ConfigAfficheur() As FileConfigAfficheur
        Get
            Return _configAfficheur
        End Get
        Set(ByVal value As FileConfigAfficheur)
            _configAfficheur = value
        End Set
    End Property

    Public Property ConfigParam() As FileConfigParam
        Get
            Return _configParam
        End Get
        Set(ByVal value As FileConfigParam)
            _configParam = value
        End Set
    End Property

    Public Property ConfigCom() As FileConfigCom
        Get
            Return _configCom
        End Get
        Set(ByVal value As FileConfigCom)
            _configCom = value
        End Set
    End Property

    Public Property ConfigIpg() As FileConfigIpg
        Get
            Return _configIpg
        End Get
        Set(ByVal value As FileConfigIpg)
            _configIpg = value
        End Set
    End Property
#End Region

#Region "Evènements"
    ''' <summary>
    ''' Filling the list on open preselects the first card, so the user can create it without
    ''' touching the combo.
    ''' </summary>
    Private Sub frmSelectDrive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDrives()
    End Sub

    ''' <summary>
    ''' Lets the user pick up a card inserted after the form opened.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        LoadDrives()
    End Sub

    Private Sub cmdCreateSD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateSD.Click
        UnzipFile()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub txtFirmware_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtFirmware.EditorButtonClick
        Dim d = New OpenFileDialog
        d.Title = "Firmware"
        d.Filter = "Fichiers firmware (*.hex)|*.hex"

        If d.ShowDialog = DialogResult.OK Then
            txtFirmware.Text = d.FileName
        End If
    End Sub

    Private Sub chkInclureFirmware_CheckedChanged(sender As Object, e As EventArgs) Handles chkInclureFirmware.CheckedChanged
        ' Only visibility changes here; InclureFirmware checks both the box and that a path was
        ' entered.
        txtFirmware.Visible = chkInclureFirmware.Checked
    End Sub
#End Region

#Region "Methodes"
    ''' <summary>
    ''' Only drives that are ready and of Removable type are listed, by root name such as "E:\".
    ''' With no card present the combo stays empty, and UnzipFile then throws its "no device"
    ''' message.
    ''' </summary>
    Private Sub LoadDrives()
        Dim drives As DriveInfo() = DriveInfo.GetDrives()
        Dim fullListDrive As New List(Of String)

        cboDrives.Items.Clear()
        For Each d As DriveInfo In drives
            If d.IsReady = True AndAlso d.DriveType = DriveType.Removable Then
                fullListDrive.Add(d.Name)
            End If
        Next
        cboDrives.Items.AddRange(fullListDrive.ToArray)
        If cboDrives.Items.Count > 0 Then cboDrives.SelectedIndex = 0
    End Sub


    Private Sub UnzipFile()
        Try
            Dim drive As String = cboDrives.SelectedItem
            If cboDrives.SelectedItem Is Nothing OrElse cboDrives.SelectedItem.ToString.Length = 0 Then
                Throw New Exception("Aucun périphérique sélectionné ou disponible.")
            End If

            Dim msg As String
            Dim i As DialogResult
            ' A non-empty card needs confirmation before format or delete runs. The overwrite
            ' option does nothing beforehand and leaves replacement to the unzip step. On an empty
            ' card only formatting can still matter.
            If Directory.GetFiles(drive).Length > 0 OrElse Directory.GetDirectories(drive).Length > 0 Then
                msg = "Le périphérique '" & drive & "' n'est pas vide." & vbCrLf & vbCrLf

                If optFormat.Checked OrElse optDelete.Checked Then
                    msg &= "Tous les fichiers/dossiers présents sur la carte SD vont être supprimés." & vbCrLf
                ElseIf optEcraser.Checked Then
                    msg &= "Les fichiers présents sur la carte SD seront écrasés." & vbCrLf
                End If

                msg &= "Etes-vous sûr de vouloir continuer ?" & vbCrLf
                i = MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If i = Windows.Forms.DialogResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor

                    If optFormat.Checked Then
                        FormatDrive()
                    End If

                    If optDelete.Checked Then
                        DeleteAllFiles()
                    End If
                Else
                    ' Answering No leaves the card untouched; the Finally block still clears the
                    ' status label.
                    Return
                End If
            Else
                If optFormat.Checked Then
                    FormatDrive()
                End If
            End If

            lblInfos.Text = "Copie des fichiers en cours ..."
            Utils.UnzipSD(drive)

            ' The config result is only remembered here, so a missing configuration does not stop
            ' the firmware copy that follows.
            Dim missingConfig As Boolean = Not InclureFilesConfig()
            Dim msgIcon As MessageBoxIcon = MessageBoxIcon.Information
            InclureFirmware()

            Me.Cursor = Cursors.Default
            msg = "Traitement terminé."

            If missingConfig Then
                msg &= vbCrLf & vbCrLf & "Une configuration par défaut (DHCP) a été transférée." & vbCrLf
                msgIcon = MessageBoxIcon.Warning
            End If
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, msgIcon)

        Catch ex As Exception
            ' Any failure lands here, including the empty-selection exception and errors from
            ' deleting, unzipping or copying. The cursor is reset because the success path's reset
            ' was skipped.
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            lblInfos.Text = ""
        End Try
    End Sub

    Private Sub DeleteAllFiles()
        lblInfos.Text = "Suppression des fichiers en cours ..."

        Dim drive As String = cboDrives.SelectedItem

        ' Subfolders are removed recursively first, then root files. A file that cannot be deleted
        ' throws and aborts the whole run before anything is copied.
        Dim directories As String() = Directory.GetDirectories(drive)
        For i = 0 To directories.Length - 1
            Directory.Delete(directories(i), True)
        Next

        Dim files As String() = Directory.GetFiles(drive)
        For i = 0 To files.Length - 1
            File.Delete(files(i))
        Next
    End Sub

    Private Sub FormatDrive()
        lblInfos.Text = "Formatage en cours ..."
        ' "E:\" becomes "E:" because format.com takes the bare drive letter with its colon.
        Dim drive As String = cboDrives.SelectedItem.ToString.Replace("\", "")

        Dim psi As New ProcessStartInfo()
        psi.FileName = "format.com"
        psi.WorkingDirectory = Environment.SystemDirectory
        ' /Y suppresses the confirmation prompt, /Q does a quick format, and /V sets the volume
        ' label to mirozo.
        psi.Arguments = drive & " /Y /FS:FAT32 /V:mirozo /Q "
        Dim p = Process.Start(psi)
        ' Waiting keeps the unzip from starting on a card still being formatted. The exit code is
        ' not checked.
        p.WaitForExit()
    End Sub

    Private Function InclureFilesConfig() As Boolean
        Dim drive As String = cboDrives.SelectedItem
        ' For "E:\" this yields "E:\CONF"; the EndsWith test avoids a doubled backslash if the
        ' name lacks a trailing one.
        drive &= IIf(drive.EndsWith("\"), "", "\") & "CONF"

        If chkInclureConfig.Checked Then
            ' All five configurations must be set. If any is Nothing, none are written and False
            ' makes UnzipFile warn the user. With the box unchecked the function returns True
            ' without writing anything.
            If _configReseau Is Nothing OrElse _configAfficheur Is Nothing OrElse _configCom Is Nothing OrElse _configParam Is Nothing OrElse _configIpg Is Nothing Then
                Return False
            End If

            _configReseau.SaveConfig(drive)
            _configAfficheur.SaveConfig(drive)
            _configCom.SaveConfig(drive)
            _configParam.SaveConfig(drive)
            _configIpg.SaveConfig(drive)
        End If

        Return True
    End Function

    Private Sub InclureFirmware()
        Dim drive As String = cboDrives.SelectedItem
        ' For "E:\" the target becomes "E:\mirozo.hex" at the card root.
        drive &= IIf(drive.EndsWith("\"), "", "\") & "mirozo.hex"

        If chkInclureFirmware.Checked AndAlso txtFirmware.TextLength > 0 Then
            ' An existing mirozo.hex on the card is overwritten.
            IO.File.Copy(txtFirmware.Text, drive, True)
        End If
    End Sub

#End Region
End Class
