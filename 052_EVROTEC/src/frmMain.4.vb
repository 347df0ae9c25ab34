' Runs the main configuration form. On load it picks or initialises the EVROTEC configuration,
' builds the PIC grid, starts a loading thread and fills the COM port names. Every save button
' first checks the input with IsSaisieValide and then calls SauveEVROTEC. The Tag property is the
' shared flag: when "NoSave" or "SaveOk" is set before Application.Exit, FormClosing skips the
' SaveModif prompt. Tab changes wait on the ChargementDone handle before copying the active IP
' into the Kiosk or SelfAvance label.
Imports System.Data.SqlClient
Imports System.Threading
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '170204
    '170204
    '120408

#Region "Form"

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Repaints the form before the file choice below, which may open a dialog.
        Refresh()

        ' With more than one EVROTEC file the user must pick one, and cancelling the pick quits
        ' without saving. With at most one, the globals are initialised from sFichierEVROTEC and the
        ' load button is hidden because there is nothing to choose.
        If GetNbFichiersEVROTEC() > 1 Then

            ' Passing True is the startup call. A False result means no file was chosen.
            If Not ChargerConfigEVROTEC(True) Then
                '-- Pas de fichier EVROTEC sélectionné par l'utilisateur.
                Tag = "NoSave"
                ' Tag was set just above, so FormClosing skips SaveModif. End then stops the
                ' process straight away.
                Application.Exit()
                End
            End If

            ' Kept visible so the user can switch to another EVROTEC file later.
            cmdLoadConfigEVROTEC.Visible = True

        Else
            '-- Initialisation des variables automatiquement.
            GlobalInit.InitGlobalConfigEVROTEC(sFichierEVROTEC)
            cmdLoadConfigEVROTEC.Visible = False
        End If

        GridPIC.CreateGridPic()

        '-- Chargements initial >>> Action déclenchée au changement de TAB.
        '-------------------------------------------------------------------

        AddHandler tabEVROTEC.SelectedTabChanged, AddressOf tabEVROTEC_SelectedTabChanged

        ' The handler is attached before the thread starts. A tab change that comes in while
        ' loading is still running blocks in the handler on ChargementDone.
        Dim oWorkThread As New Thread(New ThreadStart(AddressOf ChargementInvoke))
        oWorkThread.Start()

        InitPortCOMName()

        Activate()      '050304

    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Tag is Nothing only for an ordinary close. If SaveModif returns False, the form stays
        ' open.
        If Tag Is Nothing AndAlso Not SaveModif() Then
            e.Cancel = True
        End If

    End Sub

#End Region

#Region "cmdLoadConfigEVROTEC"

    Private Sub cmdLoadConfigEVROTEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadConfigEVROTEC.Click

        ' If SaveModif returns False, the current configuration stays loaded and nothing else
        ' happens.
        If Not SaveModif() Then
            Exit Sub
        End If

        ' The form is refreshed and the tab pages reloaded only when a new file was actually
        ' loaded.
        If ChargerConfigEVROTEC(False) Then
            Refresh()
            ChargeTabPage()
        End If

    End Sub

#End Region

#Region "Sauvegarde"

    Private Sub cmdSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveAs.Click

        Me.lblMessage.Visible = False

        If IsSaisieValide() Then

            ' Passing True is the save-as path. The message, the restore button and the title
            ' change only when SauveEVROTEC reports success.
            If SauveEVROTEC(True) Then
                Me.lblMessage.Visible = True
                Me.cmdPic_RestaurConfig.Enabled = False

                '-- Affichage du nom du fichier dans le titre.
                '---------------------------------------------
                Me.TitleForm()

            End If
        End If

    End Sub

    Private Sub cmdSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveExit.Click

        If IsSaisieValide() Then
            SauveEVROTEC(False)
            ' Marks the exit as saved so FormClosing does not prompt again during
            ' Application.Exit.
            Tag = "SaveOk"
            Application.Exit()

            End
        End If

    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Me.lblMessage.Visible = False

        If IsSaisieValide() Then
            SauveEVROTEC(False)
            ' Only a plain save writes this temporary copy. Its name is the config name plus
            ' "1.tmp", so "site.evrotec" gives "site.evrotec1.tmp".
            CreateTemporyFile(Variables.ConfigEVROTEC.NameFile & "1" & ".tmp")
            Me.lblMessage.Visible = True
            ' After a save there is nothing left to restore, so the button is disabled.
            Me.cmdPic_RestaurConfig.Enabled = False
        End If

    End Sub

#End Region

#Region "Fermer"

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click

        Close()

    End Sub

#End Region

#Region "Change TAB"

    Private Sub tabEVROTEC_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)

        ' Runs on the UI thread and blocks it until ChargementDone is signalled.
        ChargementDone.WaitOne()

        If tabEVROTEC.SelectedTab.Key = "Kiosk" Then
            ' The network IP is shown when optGen_CheminReseau is checked. Otherwise the local IP
            ' is shown.
            lblKSK_EtabIP.Text = CStr(IIf(Me.optGen_CheminReseau.Checked, txtGen_IpReseau.Text, txtGen_IpLocal.Text))
        End If

        If tabEVROTEC.SelectedTab.Key = "SelfAvance" Then
            lblSelf_SimulationBorneIP.Text = CStr(IIf(Me.optGen_CheminReseau.Checked, txtGen_IpReseau.Text, txtGen_IpLocal.Text))
        End If

    End Sub

#End Region

#Region "TEST CONNEXION"

    Private Sub cmdTestConnexion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestConnexion.Click, cmdTestConnexion2.Click

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.WaitCursor)

        ' Tests the network IP and port exactly as typed. Only a success gets a message here.
        If GlobalInit.InitConnexionBDD(Me.txtGen_IpReseau.Text, Me.txtGen_PortReseau.Text) Then
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxConnexionOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Default)

    End Sub

    '200509
    Private Sub txtGen_CheminUSB_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtGen_CheminUSB.EditorButtonClick

        ' The "Chemin" button browses for a folder. Any other button scans the drives.
        If (e.Button.Key = "Chemin") Then
            Dim oSaveDialog As New FolderBrowserDialog
            oSaveDialog.SelectedPath = Me.txtGen_CheminUSB.Text

            If (oSaveDialog.ShowDialog = DialogResult.OK) Then
                Me.txtGen_CheminUSB.Text = oSaveDialog.SelectedPath
            End If

        Else

            Dim myDrives As String()
            Dim i As Integer

            myDrives = Disk.GetDrives

            i = 0

            Cursor.Current = Windows.Forms.Cursors.WaitCursor

            ' Takes the first drive that qualifies. For example, with "A:\", "C:\" and a removable
            ' "E:\", the result is "E:\".
            For i = 0 To myDrives.Length - 1
                '170109
                If ((myDrives(i).Substring(0, 1).ToUpper <> "A") And (Disk.IsRemovableDrive(myDrives(i)))) Then
                    Me.txtGen_CheminUSB.Text = myDrives(i)
                    Cursor.Current = Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            Next

            Cursor.Current = Windows.Forms.Cursors.Default

            ' Clears the path when no removable drive was found.
            Me.txtGen_CheminUSB.Text = ""

            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAucunDisqueAmovible"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub
    '200509

#End Region

End Class
