' Wires the main test form to its hardware drivers and to the shared ConfigEVROTEC configuration,
' through its load, close, keyboard, tab-switch and timer handlers. Load reads Verif2.cfg, builds
' and restores the grid, and fills the combo boxes from saved values. Closing saves the
' configuration, stops transmission and closes owned forms. Every tab switch stops transmission
' first, and the equipment tab then creates a new frmTransPIC, resets its link, syncs its time and
' starts polling. Function keys on each tab check an option button and press that tab's send
' button, so one send handler serves every action.
Imports VELRELIA
Imports VELRELIA.CAD30
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Environnement
Imports VELRELIA.GridPIC
Imports VELRELIA.LecteurPortable
Imports VELRELIA.DriverPIC
Imports VELRELIA.Config
Imports VELRELIA.PDA
Imports VELRELIA.Global


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declaration"
    Public WithEvents chkTubeFull6 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Replaced by a new instance each time the equipment tab is opened, and its being Nothing is
    ''' part of the guard there.
    ''' </summary>
    Private WithEvents _TransPic As VELRELIA.DriverPIC.frmTransPIC
    Private WithEvents _Biometrie As Biometrie
    Private WithEvents CB As VELRELIA.CAD30.CAD30
    Private WithEvents _zebex As VELRELIA.LecteurPortable.Zebex
    Private WithEvents monnayeur As Monnaie

#End Region

#Region "Gestion des Formulaires"

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim frm As Form

        ' InitEVROTEC runs before Save, so what is written reflects its effect on the
        ' configuration.
        InitEVROTEC()
        ConfigEVROTEC.Save()

        ' Transmission is stopped before owned windows are closed, so none of them is closed while
        ' a transfer is still running.
        StopTrans()

        For Each frm In Me.OwnedForms
            frm.Close()
        Next
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Amount labels use a comma decimal followed by the environment's currency symbol.
        lblMntTotal.Text = "0,00 " & VELRELIA.Environnement.Environnement.GetCurrencySymbol
        optCBSolvabilite.Text = "F4 - Solvabilité de 1,00 " & VELRELIA.Environnement.Environnement.GetCurrencySymbol

        Try
            ' The path is built from the current working directory, not the executable folder, so
            ' starting the program from elsewhere reads or creates a different file.
            Dim PathConfig As String = System.Environment.CurrentDirectory & "\Verif2.cfg"
            If Not (IO.File.Exists(PathConfig)) Then
                ' The XMLConfig instance is dropped at once, so only what its constructor does on
                ' a missing file matters here.
                Dim XMVerifConfig As New VELRELIA.Config.XMLConfig(PathConfig)
                XMVerifConfig = Nothing
            End If
            ' The grid must exist before RestaureFromXml fills it and SortColumn orders it by the
            ' Lib column.
            GridPic.CreateGridPic()
            If (VELRELIA.Global.GlobalInit.InitGlobalConfigEVROTEC(PathConfig)) Then
                GridPic.RestaureFromXml(VELRELIA.Global.Variables.ConfigEVROTEC)
                GridPic.SortColumn(GridPic.ColKey.[Lib], Infragistics.Win.UltraWinGrid.SortIndicator.Ascending)

                ' Each Value call gives a default used when the key is absent, for example index 4
                ' for the client display port.
                cboImprimateType.SelectedIndex = ConfigEVROTEC.Value("iCFTImpModel", 0)
                cboImprimanteCOM.SelectedIndex = ConfigEVROTEC.Value("iCFTImpPortCom", 0)
                cboAfficheurCOM.SelectedIndex = ConfigEVROTEC.Value("iCFTAffClientPortCom", 4)
                ' Stored value minus one gives the list index, so a stored 3 selects index 2 and
                ' the default 1 selects index 0.
                cboCOMLecteur.SelectedIndex = ConfigEVROTEC.Value("iPortComCafet", 1) - 1

                optRs232.Checked = ConfigEVROTEC.Value("bCFTLecteurRS232", False)
                chkAplon.Checked = ConfigEVROTEC.Value("bKSKModeAPLON", False)

                ' These selections are fixed start values and are not read from the configuration.
                cboCOMCarteBleue.SelectedIndex = 0

                cboCOMLectPortable.SelectedIndex = 0
                cboLecteurPortable.SelectedIndex = 0
                cboCodage.Text = "Z"

                cboMonnayeurSelect.SelectedIndex = 2
            Else
                ' Reached when InitGlobalConfigEVROTEC returns False.
                MessageBox.Show("Fichier EVROTEC.CFG absent.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
            End If

            GridPic.Enabled = True
            ' The handler is called directly with Nothing arguments, so it must not rely on sender
            ' or e.
            cmdExpandPhotocop_Click(Nothing, Nothing)

            ' A saved True selects index 1 and False or a missing key selects index 0.
            cboAfficheur.SelectedIndex = IIf(ConfigEVROTEC.Value("bSelfAfficheurLCD", False) = True, 1, 0)
            ' PIC options start disabled and are enabled only when the equipment tab finds a
            ' usable grid.
            ModeControlPICOptions(False)
            Me.Text &= " - V" & My.Application.Info.Version.ToString(3)
            lnkVersion.Text = "V" & My.Application.Info.Version.ToString(3)
            InitVersionPDA()

        Catch ex As Exception
            ' Any failure during loading is shown in a box and the form stays open with whatever
            ' was set before the error.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If tabMain.SelectedTab Is tabPageMateriel Then
            ' On the equipment tab the typed character, upper-cased, becomes the coding letter, so
            ' pressing z sets "Z".
            cboCodage.Text = e.KeyChar.ToString.ToUpper
        End If
    End Sub

    ''' <summary>
    ''' Each function key checks one option button and clicks that tab's send button, and F12
    ''' resends whatever option is already checked.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If tabMain.SelectedTab Is tabPageEVROTEC Then
            Select Case e.KeyCode
                Case Keys.F9
                    cmdDetecter.PerformClick()
            End Select


        ElseIf tabMain.SelectedTab Is tabPageMateriel Then
            Select Case e.KeyCode
                Case Keys.F2
                    ' Exiting when the option is disabled keeps the keyboard from firing an action
                    ' the screen does not offer.
                    If Not optPICDap.Enabled Then Exit Sub
                    optPICDap.Checked = True
                    cmdPICEnvoyer.PerformClick()
                Case Keys.F3
                    If Not optPICAfficheur.Enabled Then Exit Sub
                    optPICAfficheur.Checked = True
                    cmdPICEnvoyer.PerformClick()
                Case Keys.F4
                    If Not optPICBuzzer.Enabled Then Exit Sub
                    optPICBuzzer.Checked = True
                    cmdPICEnvoyer.PerformClick()
                Case Keys.F5
                    If Not optPICCompteur.Enabled Then Exit Sub
                    optPICCompteur.Checked = True
                    cmdPICEnvoyer.PerformClick()
                Case Keys.F6
                    If Not optPICDepileur.Enabled Then Exit Sub
                    optPICDepileur.Checked = True
                    cmdPICEnvoyer.PerformClick()
                Case Keys.F7
                    If Not optPICImprimer.Enabled Then Exit Sub
                    optPICImprimer.Checked = True
                    cmdPICEnvoyer.PerformClick()
                Case Keys.F8
                    If Not optPICAfficheurCafet.Enabled Then Exit Sub
                    optPICAfficheurCafet.Checked = True
                    cmdPICEnvoyer.PerformClick()
                Case Keys.F9
                    If Not optPICExtinction.Enabled Then Exit Sub
                    optPICExtinction.Checked = True
                    cmdPICEnvoyer.PerformClick()
                Case Keys.F1
                    If Not optPICRelaiRC3.Enabled Then Exit Sub
                    optPICRelaiRC3.Checked = True
                    cmdPICEnvoyer.PerformClick()
                Case Keys.F12
                    cmdPICEnvoyer.PerformClick()
                Case Keys.Escape
                    ' Escape only sets the _Escape flag and sends nothing.
                    _Escape = True
            End Select

        ElseIf tabMain.SelectedTab Is tabPageCB Then
            Select Case e.KeyCode
                Case Keys.F2
                    optCBTelecollecte.Checked = True
                    cmdCBEnvoyer.PerformClick()
                Case Keys.F3
                    optCBEtatTelecollecte.Checked = True
                    cmdCBEnvoyer.PerformClick()
                Case Keys.F4
                    optCBSolvabilite.Checked = True
                    cmdCBEnvoyer.PerformClick()
                Case Keys.F6
                    optCBAnnuler.Checked = True
                    cmdCBEnvoyer.PerformClick()
                Case Keys.F7
                    optCBEtat.Checked = True
                    cmdCBEnvoyer.PerformClick()
                Case Keys.F8
                    optCBDateHeure.Checked = True
                    cmdCBEnvoyer.PerformClick()
                Case Keys.F9
                    optCBConsulteParam.Checked = True
                    cmdCBEnvoyer.PerformClick()
                Case Keys.F10
                    optCBReboot.Checked = True
                    cmdCBEnvoyer.PerformClick()
                ' F11 and F5 have an empty case, so they do nothing on this tab.
                Case Keys.F11, Keys.F5
                Case Keys.F12
                    cmdCBEnvoyer.PerformClick()
            End Select


        ElseIf tabMain.SelectedTab Is tabPageLectPortable Then
            Select Case e.KeyCode
                Case Keys.F5
                    If Not optZebexDownload.Enabled Then Exit Sub
                    optZebexDownload.Checked = True
                    cmdZebexEnvoyer.PerformClick()

                Case Keys.F6
                    If Not optZebexClear.Enabled Then Exit Sub
                    optZebexClear.Checked = True
                    cmdZebexEnvoyer.PerformClick()

                ' Keys F7 to F11 are listed with an empty body and have no effect.
                Case Keys.F7, Keys.F8, Keys.F9, Keys.F10, Keys.F11
                Case Keys.F12
                    cmdZebexEnvoyer.PerformClick()
            End Select


        ElseIf tabMain.SelectedTab Is tabPageBiometrie Then
            Select Case e.KeyCode
                Case Keys.F4
                    If Not optBiomSauveMain.Enabled Then Exit Sub
                    optBiomSauveMain.Checked = True
                    cmdBiomEnvoyer.PerformClick()
                Case Keys.F5
                    If Not optBiomRestaureMain.Enabled Then Exit Sub
                    optBiomRestaureMain.Checked = True
                    cmdBiomEnvoyer.PerformClick()
                ' F6 and F7 only select their option without sending, so the user must confirm
                ' with F12 or the send button.
                Case Keys.F6
                    If Not optBiomSupp1Main.Enabled Then Exit Sub
                    optBiomSupp1Main.Checked = True
                Case Keys.F7
                    If Not optBiomRename.Enabled Then Exit Sub
                    optBiomRename.Checked = True
                Case Keys.F8
                    If Not optBiomRAZ.Enabled Then Exit Sub
                    optBiomRAZ.Checked = True
                    cmdBiomEnvoyer.PerformClick()
                Case Keys.F9
                    If Not optBiomAff.Enabled Then Exit Sub
                    optBiomAff.Checked = True
                    cmdBiomEnvoyer.PerformClick()
                Case Keys.F12
                    cmdBiomEnvoyer.PerformClick()
            End Select

        End If
    End Sub

#End Region

#Region "Travail sur les pages d'outils"

    Private Sub tabMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        Dim iPortComCOM As Integer
        Dim sMessReponse As String

        tabMain.SelectedTab.Refresh()
        ' Leaving any tab, including the equipment tab, stops the running transmission before the
        ' new tab is set up.
        StopTrans()

        Select Case tabMain.SelectedTab.Name
            Case "tabPageMateriel"
                txtLogMateriel.ResetText()
                ResetCompteurs()
                tmrRs232.Enabled = optRs232.Checked

                ' At least two grid rows are required, so a one-row grid with the PIC reader
                ' chosen and no driver yet only logs a message.
                If GridPic.Rows.Count < 2 AndAlso (_TransPic Is Nothing) AndAlso optLecteurPIC.Checked Then
                    txtLogMateriel.AppendText("Aucune configuration valide." & vbCrLf)
                    ModeControlPICOptions(False)
                Else
                    tabPageMateriel.Refresh()
                    InitEVROTEC()
                    ' Options are enabled only when the grid has more than one row and the PIC
                    ' reader is chosen.
                    ModeControlPICOptions(GridPic.Rows.Count > 1 AndAlso optLecteurPIC.Checked)

                    ' The port number comes from the combo text with "COM" removed, so "COM4"
                    ' gives 4, and 0 is used when RS232 is not checked.
                    iPortComCOM = IIf(optRs232.Checked, cboCOMLecteur.Text.Replace("COM", ""), 0)

                    ' Printer model 5 or 6 on a port above 0, with a printer type other than index
                    ' 0, selects the Verif2Photo mode and shows the cmdTG2460 button.
                    If (ConfigEVROTEC.Value("iKSKImpModel", 0) = 5 OrElse ConfigEVROTEC.Value("iKSKImpModel", 0) = 6) AndAlso ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 AndAlso cboImprimateType.SelectedIndex <> 0 Then
                        _TransPic = New frmTransPIC(iPortComCOM, Appli.Verif2Photo)
                        cmdTG2460.Visible = True
                        If grpTG2460.Visible = True Then
                            ' Printer status polling starts only if its panel is already visible.
                            _TransPic.StartEtatPrinter()
                        End If
                    Else
                        _TransPic = New frmTransPIC(iPortComCOM, Appli.Verif2)
                    End If


                    _TransPic.TestMateriel = True
                    ' When the PIC reader is chosen, PortCom is overwritten with the reader
                    ' combo's number, whatever the constructor received.
                    If optLecteurPIC.Checked Then _TransPic.PortCom = cboCOMLecteur.Text.Replace("COM", "")
                    If optDepileurRSDepil.Checked Then
                        ' An empty reply means no device was found, which disables both the option
                        ' and the continuous checkbox; otherwise the reply is the port that is
                        ' logged.
                        sMessReponse = _TransPic.OpenDepileurRSDepil()
                        optPICDepileur.Enabled = Not sMessReponse.Equals(String.Empty)
                        chkDepileCJContinu.Enabled = optPICDepileur.Enabled

                        If optPICDepileur.Enabled Then
                            txtLogMateriel.AppendText("Dépileur RSDepil détecté sur port " & sMessReponse & vbCrLf)
                        Else
                            txtLogMateriel.AppendText("Aucun dépileur RSDepil détecté" & vbCrLf)
                        End If
                    End If

                    ' The communication reset comes before the time sync and before the polling
                    ' timer starts, so polling begins on a freshly reset link.
                    _TransPic.RazCommunication()
                    _TransPic.SynchroDateTime()

                    tmrScrut.Start()
                    StartVisuTrans()

                    lblCarte.Text = ""

                    cmdVisuTrans.Enabled = optLecteurPIC.Checked
                End If

            Case "tabPagePDA"
                tmrPDA.Start()

            Case "tabPageMonnayeur"
                ' An index of -1 means no selection, so the first entry is picked.
                If cboMonnayeurSelect.SelectedIndex = -1 Then
                    cboMonnayeurSelect.SelectedIndex = 0
                End If

        End Select
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub txtLogMateriel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLogMateriel.DoubleClick, txtLogBiom.DoubleClick, txtLogMonnayeur.DoubleClick, txtLogLectPortable.DoubleClick, txtLogCB.DoubleClick, txtLogPDA.DoubleClick
        ' sender is called late-bound, so this one handler clears whichever of the six listed log
        ' boxes was double-clicked.
        sender.Clear()
    End Sub

    Private Sub lnkVersion_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVersion.LinkClicked
        Dim frmAbout As New frmAboutBox
        frmAbout.ShowDialog()
    End Sub

    Private Sub optLecteurPIC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLecteurPIC.CheckedChanged
        ' The universal PIC option applies only while the PIC reader is chosen.
        chkPicUniversel.Enabled = optLecteurPIC.Checked
    End Sub

    Private Sub tmrRs232_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRs232.Tick
        ' g holds the time of the last counted second, so the counter advances at most once per
        ' second however often the timer ticks.
        If System.DateTime.Now >= g.AddMilliseconds(1000) Then
            g = System.DateTime.Now
            If Not _dtStartPhotocop Is Nothing Then
                ' While _dtStartPhotocop is set the label counts up by one each second, reaching
                ' 130, and on the next second it returns to 0 and the start time is cleared.
                If CDbl(lblPICTempo.Text) >= 130 Then
                    lblPICTempo.Text = 0
                    _dtStartPhotocop = Nothing
                Else
                    ' The label text is added to numerically, so "5" becomes 6.
                    lblPICTempo.Text += 1
                End If
            End If
        End If

        ' The three indicators go back to red once two seconds have passed since
        ' _dtVoyantPhotocop.
        If System.DateTime.Now >= _dtVoyantPhotocop.AddSeconds(2) Then
            imgPICA4.Image = My.Resources.pointRed
            imgPICA3.Image = My.Resources.pointRed
            imgPICCoul.Image = My.Resources.pointRed
        End If

        ' The Tag alternates between Nothing and True, so the port indicator switches image on
        ' each tick and blinks.
        If imgOnCOM.Tag Is Nothing Then
            imgOnCOM.Image = My.Resources.pointGreen
            imgOnCOM.Tag = True
        Else
            imgOnCOM.Image = My.Resources.greenLight
            imgOnCOM.Tag = Nothing
        End If
    End Sub

#End Region

End Class
