' Drives the hardware test screen of the main form. Detection opens the chosen COM port, builds
' the `_TransPic` driver form and lists each detected PIC card in `GridPic`. The other handlers
' reuse that `_TransPic` instance: they send test commands to the selected peripheral, poll for
' card reads on a timer and show printer and DAP status events. The remaining handlers toggle
' panels, open log files in Notepad and connect the coin and bill hardware. Detection must run
' first, because sending, the frame viewer and polling all work through the `_TransPic` it
' creates.
Option Explicit On

Imports System.IO
Imports VELRELIA.DriverPIC
Imports VELRELIA.Global

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Carte PIC"

    ''' <summary>
    ''' Closes any previous driver port and creates a new `frmTransPIC`. It then reports one of
    ''' three failures or fills the grid from the `CartesPIC` hashtable, which is keyed by card
    ''' address. Whatever the outcome, it ends by closing both ports and re-enabling the button.
    ''' </summary>
    Private Sub cmdDetecter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDetecter.Click
        Dim Cartes As Hashtable
        Dim oInfo As VELRELIA.GridPIC.GridPic.TypePeriph
        Dim aKey() As Integer
        Dim keyVar As Object
        Dim DetectError As Boolean = False

        Cursor.Current = Cursors.WaitCursor
        cmdDetecter.Enabled = False

        lblLastDetect.Text = "Initialisation des communications ..."
        pnlDetection.Height = 25
        pnlDetection.Visible = True
        GridPic.Visible = False
        GridPic.ClearAll()

        lblLastDetect.Text = "Détection en cours ..."
        lblLastDetect.Refresh()
        If _TransPic IsNot Nothing Then
            If _TransPic.PortOpen = True Then _TransPic.FermerPort()
        End If
        ' The combo text must have the form COMn, because only "COM" is stripped before `CInt`;
        ' "COM3" gives port 3.
        _TransPic = New frmTransPIC(CInt(cboCOMLecteur.Text.Replace("COM", "")), Appli.Verif)
        Cartes = _TransPic.CartesPIC

        ' The code "-0" goes with the running-without-reader message and "-9" with the
        ' invalid-or-busy-port message. These codes are tested before the card count, so either
        ' one wins over an empty result.
        If _TransPic.LastErrorAutoConf = "-0" Then
            lblLastDetect.Text = "Détection impossible :"
            lblLastDetect.Text &= vbCrLf & "Vous avez choisi de fonctionner sans lecteur."
            lblLastDetect.Text &= vbCrLf & "Pour détecter à nouveau décocher la case "" fonctionnement sans lecteur."""
            DetectError = True
            'dernier code d'erreur en cas de port déjà utilisé
        ElseIf _TransPic.LastErrorAutoConf = "-9" Then
            lblLastDetect.Text = "PORT  COM  NON  VALIDE OU OCCUPÉ (COM " & _TransPic.PortCom & ")"
            lblLastDetect.Text &= vbCrLf & "Causes possibles : "
            lblLastDetect.Text &= vbCrLf & "Le port RS232 est occupé par une autre application."
            lblLastDetect.Text &= vbCrLf & "Le numéro du port RS232 n'est pas correct."
            lblLastDetect.Text &= vbCrLf & "Le port RS232 ne fonctionne pas."
            DetectError = True

        ElseIf Cartes.Count = 0 Then
            lblLastDetect.Text = "AUCUNE  CARTE  DÉTECTÉE  SUR  COM " & _TransPic.PortCom
            lblLastDetect.Text &= vbCrLf & "Vérifiez si les lecteurs sont allumés."
            lblLastDetect.Text &= vbCrLf & "Vérifiez la connexion au port série du PC."
            lblLastDetect.Text &= vbCrLf & "Essayez sur un autre port COM."
            DetectError = True
        Else
            ' Coral is applied before the loop, and each detected address is then recoloured
            ' GreenYellow on its own row.
            GridPic.CellBackColor(GridPic.ColKey.Type, Color.Coral)
            lblLastDetect.Text = ""
            ' Hashtable keys have no order, so they are copied into an Integer array and sorted.
            ' For example, keys 12, 3 and 7 produce the label "3. 7. 12. ". The keys must be
            ' Integers for `CopyTo` to fill `aKey`.
            With Cartes.Keys
                ReDim aKey(.Count - 1)
                .CopyTo(aKey, 0)
            End With
            Array.Sort(aKey)

            For Each keyVar In aKey
                With CType(Cartes.Item(keyVar), CartePIC)
                    lblLastDetect.Text &= .Adresse & ". "

                    ' The card's type letter selects the grid peripheral type; any unrecognised
                    ' letter is shown as RELAI.
                    Select Case .TypeLetter
                        Case "B" ' BORNE Auto
                            oInfo = VELRELIA.GridPIC.GridPic.TypePeriph.autobornes
                        Case "R" ' RELAI         
                            oInfo = VELRELIA.GridPIC.GridPic.TypePeriph.RELAI
                        Case "T" ' TERMINAL
                            oInfo = VELRELIA.GridPIC.GridPic.TypePeriph.TERMINAL
                        Case "A" ' AFFICHEUR
                            oInfo = VELRELIA.GridPIC.GridPic.TypePeriph.AFFICHEUR
                        Case "O" ' BORNE Option
                            oInfo = VELRELIA.GridPIC.GridPic.TypePeriph.OPTION
                        Case "P" ' PhotoCopieur
                            oInfo = VELRELIA.GridPIC.GridPic.TypePeriph.PhotoCopieur
                        Case "D" ' Depileur
                            oInfo = VELRELIA.GridPIC.GridPic.TypePeriph.Depileur
                        Case Else
                            oInfo = VELRELIA.GridPIC.GridPic.TypePeriph.RELAI
                    End Select

                    GridPic.OnDetect(CStr(.Adresse), oInfo, .Programme, .Version)
                    GridPic.CellBackColor(CStr(.Adresse), GridPic.ColKey.Type, Color.GreenYellow)

                End With
            Next keyVar
        End If
        cmdDetecter.Enabled = True
        ' On error, the panel grows to 80 pixels so the multi-line red message fits, and a close
        ' button appears. On success, the panel stays one line high, the address list gets the
        ' "Dernière détection : " prefix and the grid is shown.
        If DetectError Then
            pnlDetection.Height = 80
            lblLastDetect.ForeColor = Color.Red
            cmdFermerMessage.Visible = True
        Else
            pnlDetection.Height = 25
            cmdFermerMessage.Visible = False
            lblLastDetect.ForeColor = Color.Green
            lblLastDetect.Text = "Dernière détection : " & lblLastDetect.Text
            GridPic.Visible = True
        End If
        pnlDetection.Visible = True
        ' The options panel mode depends on whether at least one card was found.
        ModeControlPICOptions(Cartes.Values.Count > 0)
        _TransPic.FermerPort()
        _TransPic.FermerPortRS232()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Basculer en mode RS232
    ''' </summary>
    Private Sub optRs232_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRs232.CheckedChanged
        ModeRs232(optRs232.Checked)
    End Sub
    ''' <summary>
    ''' Choosing the RS232 stacker mode also switches to RS232 mode. It locks the reader COM combo,
    ''' and the Aplon checkbox follows that combo's enabled state.
    ''' </summary>
    Private Sub optDepileurRSDepil_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDepileurRSDepil.CheckedChanged
        ModeRs232(optDepileurRSDepil.Checked)
        cboCOMLecteur.Enabled = Not optDepileurRSDepil.Checked
        chkAplon.Enabled = cboCOMLecteur.Enabled
    End Sub
    Private Sub cmdFermerMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermerMessage.Click
        pnlDetection.Visible = False
        GridPic.Visible = True
    End Sub
#End Region

#Region "Imprimante TG2460"
    Private Sub cboImprimateType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboImprimateType.SelectedIndexChanged
        ' Index 0 of the printer type disables the print test. The same index 0 check skips
        ' printing in the send and polling handlers.
        optPICImprimer.Enabled = cboImprimateType.SelectedIndex <> 0
    End Sub
#End Region

#Region "Visualiseur de trame Communication"
    Private Sub cmdVisuTrans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisuTrans.Click
        ' The frame viewer is the driver form itself. It is shown only after detection has created
        ' it, and never in RS232 mode.
        If _TransPic IsNot Nothing AndAlso optRs232.Checked = False Then _TransPic.Show()
    End Sub
#End Region

#Region "Matériel PIC"

    Private Sub cmdDAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDAP.Click
        ' The DAP group and the material log always have opposite visibility. `ctrlPic` reappears
        ' only when the group is hidden and the PIC reader option is checked.
        grpDAP.Visible = Not grpDAP.Visible
        txtLogMateriel.Visible = Not grpDAP.Visible
        Me.ctrlPic.Visible = Not grpDAP.Visible AndAlso optLecteurPIC.Checked

    End Sub

    Private Sub cmdOpenFileDAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenFileDAP.Click
        ' Notepad is started only when LogDAP.txt exists, the file that DAP tracing writes; a
        ' launch failure is appended to the log instead.
        If File.Exists(Environment.CurrentDirectory & "\LogDAP.txt") Then
            Try
                Process.Start("NotePad.exe", Environment.CurrentDirectory & "\LogDAP.txt")
            Catch exp As Exception
                txtLogMateriel.AppendText(exp.Message)
            End Try
        End If
    End Sub

    Private Sub _TransPic_EtatDAP(ByVal sender As Object, ByVal e As EtatDAPEventArgs) Handles _TransPic.EtatDAP
        Try
            ' Events are kept only for the address typed in `cboAdresseDAP`. A non-numeric entry
            ' makes `CDbl` throw, and that message goes to the log.
            If e.Adresse = CDbl(cboAdresseDAP.Text) Then
                Dap1.SetEtat(e)
                If chkTraceDAP.Checked Then
                    Dap1.SaveEtat(e, Environment.CurrentDirectory & "\LogDAP.txt")
                End If
            End If
        Catch exp As Exception
            txtLogMateriel.AppendText(exp.Message & vbCrLf)
        End Try
    End Sub

    Private Sub _TransPic_EtatPrinter(ByVal sender As Object, ByVal e As EtatPrinterEventArgs) Handles _TransPic.EtatPrinter
        ' Each status flag shows the green point when True and the red point when False. The motor
        ' uses the on/off output images instead.
        imgBourrage.Image = IIf(e.BourragePapier, My.Resources.pointGreen, My.Resources.pointRed)
        imgPresenceRouleau.Image = IIf(e.PresenceRouleau, My.Resources.pointGreen, My.Resources.pointRed)
        imgPresencePapier.Image = IIf(e.PresencePapierEnEntree, My.Resources.pointGreen, My.Resources.pointRed)
        imgBoutonFEED.Image = IIf(e.BoutonFEED, My.Resources.pointGreen, My.Resources.pointRed)
        imgBoutonPRINT.Image = IIf(e.BoutonPRINT, My.Resources.pointGreen, My.Resources.pointRed)
        imgPapierSortie.Image = IIf(e.PresencePapierEnSortie, My.Resources.pointGreen, My.Resources.pointRed)
        imgMoteur.Image = IIf(e.MoteurEnRotation, My.Resources.onsortie, My.Resources.offsortie)

        ' Every event appends `ErreurMsg` to both logs, so an empty message still adds a blank
        ' line.
        txtLogPrinter.AppendText(e.ErreurMsg & vbCrLf)
        txtLogMateriel.AppendText(e.ErreurMsg & vbCrLf)

    End Sub

#End Region


#Region "Mode Control PIC"

    Private Sub _TransPic_Trans(ByVal sender As System.Object, ByVal e As VELRELIA.DriverPIC.TransEventArgs) Handles _TransPic.Trans
        ' Each received frame updates the grid cell for its card address and goes to `Erreur`.
        ' When `_Depileur` is set, it is also parsed for the stacker state.
        ctrlPic.SetEtat(e.PIC.Adresse, e.PIC.Etat)
        Erreur(e.Trame, e.PIC.Adresse)
        If _Depileur Then
            GetEtatDepileur(e.Trame)
        End If
    End Sub

    Private Sub lblCptEmis_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEmis.DoubleClick, _
                                                                                                    lblCptEmis.DoubleClick, _
                                                                                                    lblRecep.DoubleClick, _
                                                                                                    lblCptRecep.DoubleClick, _
                                                                                                    lblErreur.DoubleClick, _
                                                                                                    lblCptErreur.DoubleClick
        ' A double-click on any of the six emitted, received or error labels, or their counters,
        ' resets all counters.
        ResetCompteurs()
    End Sub

    ''' <summary>
    ''' Scans the radio buttons of `pnlPICOptions` and runs the test named by each checked one.
    ''' Exceptions from any test are logged, and the button and cursor are restored at the end.
    ''' </summary>
    Private Sub cmdPICEnvoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPICEnvoyer.Click
        Dim ctrl As Control
        Dim adresse As VELRELIA.DriverPIC.CartePIC
        Dim ii As Integer
        Dim oTh As System.Threading.Thread
        Dim eEtatPrinter As EtatPrinterEventArgs

        If _TransPic Is Nothing Then Exit Sub

        With _TransPic.CartesPIC
            If _TransPic Is Nothing Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            cmdPICEnvoyer.Enabled = False

            Try
                For Each ctrl In pnlPICOptions.Controls
                    If TypeOf ctrl Is RadioButton Then
                        If CType(ctrl, RadioButton).Checked Then
                            Select Case ctrl.Name
                                Case "optPICDap"
                                    ' Sends `LaisserPasser` to every detected card whose type is
                                    ' DAP.
                                    For Each adresse In .Values
                                        If adresse.Type = VELRELIA.DriverPIC.CartePIC.TypePIC.DAP Then
                                            LaisserPasser(adresse.Adresse)
                                        End If
                                    Next adresse

                                Case "optPICAfficheur"
                                    AfficheurPIC()

                                Case "optPICBuzzer"
                                    Buzzer()

                                Case "optPICCompteur"
                                    ' Counts down from 9999 to 0 in steps of 1111, which is ten
                                    ' values, all digits alike. Each value is shown after a
                                    ' `RazCIB` reset with a 300 ms pause, blocking the form for
                                    ' about three seconds.
                                    For ii = 9999 To 0 Step -1111
                                        _TransPic.RazCIB()
                                        _TransPic.Totaliser(ii)
                                        System.Threading.Thread.Sleep(300)
                                    Next ii

                                ' The stacker test runs `DepileCJ` on its own thread, and `Exit
                                ' Sub` returns at once. As a result, the re-enabling of
                                ' `cmdPICEnvoyer` and the cursor reset below are skipped here.
                                ' `cmdArreterDepileCj` only sets `_Escape`.
                                Case "optPICDepileur"
                                    lblCptDepileCj.Text = "0"
                                    grpPicMateriel.Enabled = False
                                    cmdArreterDepileCj.Visible = True
                                    oTh = New System.Threading.Thread(AddressOf DepileCJ)
                                    oTh.Start()
                                    Exit Sub

                                Case "optPICImprimer"
                                    If cboImprimateType.SelectedIndex <> 0 Then
                                        ' The printer state is read first so that offline,
                                        ' no-paper or jam conditions are logged. The test print is
                                        ' sent whether or not such a problem was found.
                                        eEtatPrinter = _TransPic.GetEtatPrinter ' pour tester la présence de l'imprimante.
                                        If eEtatPrinter IsNot Nothing Then
                                            If eEtatPrinter.IsOnLine = False OrElse eEtatPrinter.PresencePapierEnEntree = False OrElse eEtatPrinter.BourragePapier = True Then
                                                txtLogPrinter.AppendText(eEtatPrinter.ErreurMsg & vbCrLf)
                                                txtLogMateriel.AppendText(eEtatPrinter.ErreurMsg & vbCrLf)
                                            End If
                                        End If
                                        _TransPic.ImprimerTest()
                                    End If

                                Case "optPICAfficheurCafet"
                                    AfficheurClient()

                                Case "optPICExtinction"
                                    OnOffLecteurRetard()

                                Case "optPICRelaiRC3"
                                    RelaiRC3(0)

                            End Select
                        End If
                    End If
                Next ctrl
            Catch exp As Exception
                txtLogMateriel.AppendText(exp.Message & vbCrLf)
            End Try
        End With

        cmdPICEnvoyer.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Scrutation"

    ''' <summary>
    ''' Toggles the photocopier group between 135 and 17 pixels, using the "+" or "-" label as the
    ''' current state.
    ''' </summary>
    Private Sub cmdExpandPhotocop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If lblPlusMoins.Text = "+" Then
            grpPhotocopie.Height = 135
            lblPlusMoins.Text = "-"
        Else
            grpPhotocopie.Height = 17
            lblPlusMoins.Text = "+"
        End If
    End Sub

    ''' <summary>
    ''' On each tick, reads at most one frame, from RS232 or from the PIC bus. In PIC mode it also
    ''' counts the request as emitted and gets the replying address and that card's hybrid flag. An
    ''' empty frame ends the tick.
    ''' </summary>
    Private Sub tmrScrut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrScrut.Tick
        Dim myTrame As String
        Dim myCarte As String = ""
        Dim iAdresseRecu As Integer = 0
        Dim bHybride As Boolean

        myTrame = ""
        myCarte = ""
        iAdresseRecu = 0

        If optRs232.Checked Then
            myTrame = _TransPic.GetCarteRS232
        Else
            lblCptEmis.Text = CStr(CDbl(lblCptEmis.Text) + 1)
            myTrame = _TransPic.GetCarte
            iAdresseRecu = _TransPic.LastAdresseRecu
            If _TransPic.CartesPic.ContainsKey(iAdresseRecu) Then
                bHybride = _TransPic.CartesPic.Item(iAdresseRecu).Hybride
            End If
        End If
        If myTrame = "" Then Exit Sub

        ChangeColor(myTrame)
        ' In RS232 Aplon mode, the raw frame is displayed and kept in `_LastNumCarte`, with an
        ' optional test print. Decoding and everything after it is skipped.
        If optRs232.Checked AndAlso _APLON Then
            lblCarte.Text = myTrame
            lblCarte.Refresh()
            _LastNumCarte = myTrame
            If cboImprimateType.SelectedIndex <> 0 Then _TransPic.ImprimerTest()
            Exit Sub
        End If

        ' `CarteDecodable` decides whether the frame is a usable card and, from the frame, address
        ' and hybrid flag, supplies the decoded number in `myCarte`.
        If CarteDecodable(myTrame, bHybride, myCarte, iAdresseRecu) Then
            LaisserPasser(iAdresseRecu)
            lblCptCarte.Text = CStr(CDbl(lblCptCarte.Text) + 1)
            ' On the biometrics tab, an accepted card is only let through and counted.
            If tabMain.SelectedTab Is tabPageBiometrie Then Exit Sub

            CycleImprimanteAfficheur(myCarte, iAdresseRecu)

            ' Photocopier sessions, totalisers and the RC3 relay need a PIC address, so RS232 mode
            ' stops after the printer and display cycle.
            If optRs232.Checked Then Exit Sub

            ' For Obligeo, `OpenSessionPhotocop` gets False when the address already has an entry
            ' in `_Photocop`, and True otherwise.
            If _Appli = Appli.Obligeo Then
                If _Photocop.ContainsKey(iAdresseRecu) = True Then
                    OpenSessionPhotocop(False, iAdresseRecu)
                Else
                    OpenSessionPhotocop(True, iAdresseRecu)
                End If
            End If
            ' `_Compteur` grows by one for each accepted card on the PIC bus. Its value is sent to
            ' the totaliser configured for the reading card.
            _Compteur += 1

            _TransPic.Totaliser(_TransPic.CartesPic.Item(iAdresseRecu).Totalisateur, _Compteur)
            AfficheurClient()
            RelaiRC3(iAdresseRecu)
        End If

        ' Saving runs even when the frame was not decodable. Coding "Z" saves the raw frame; any
        ' other coding saves `myCarte`, which stays empty unless `CarteDecodable` set it.
        If chkSaveCard.Checked Then
            SaveCard(IIf(cboCodage.Text = "Z", myTrame, myCarte))
        End If

    End Sub
#End Region

#Region "photocopieuse"
    Private Sub chkSaveCard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveCard.CheckedChanged
        cmdOpenFileCard.Enabled = chkSaveCard.Checked
    End Sub

    ''' <summary>
    ''' Opens Cartes.txt in Notepad only if it exists; errors go to the material log.
    ''' </summary>
    Private Sub cmdOpenFileCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenFileCard.Click
        If File.Exists(Environment.CurrentDirectory & "\Cartes.txt") Then
            Try
                Process.Start("NotePad.exe", Environment.CurrentDirectory & "\Cartes.txt")
            Catch exp As Exception
                txtLogMateriel.AppendText(exp.Message)
            End Try
        End If
    End Sub
    Private Sub cmdOpenFileError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Same pattern as the other log buttons, for LogErrorTrans.txt.
        If File.Exists(Environment.CurrentDirectory & "\LogErrorTrans.txt") Then
            Try
                Process.Start("NotePad.exe", Environment.CurrentDirectory & "\LogErrorTrans.txt")
            Catch exp As Exception
                txtLogMateriel.AppendText(exp.Message)
            End Try
        End If
    End Sub


    Private Sub imgOnCOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgOnCOM.Click
        ' Works only on the material tab and uses `tmrRs232` as the running flag. Pausing stops
        ' both timers and shows the pause image, and resuming restarts both without changing the
        ' image.
        If tabMain.SelectedTab Is tabPageMateriel Then
            If tmrRs232.Enabled Then
                tmrRs232.Stop()
                tmrScrut.Stop()
                imgOnCOM.Image = My.Resources.remote_green_pause
            Else
                tmrScrut.Start()
                tmrRs232.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Printer status polling runs only while the TG2460 group is visible. It starts when the group
    ''' opens and stops when it closes.
    ''' </summary>
    Private Sub cmdTG2460_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If grpTG2460.Visible Then
            _TransPic.StopEtatPrinter()
        Else
            _TransPic.StartEtatPrinter()
        End If
        grpTG2460.Visible = Not grpTG2460.Visible
        txtLogMateriel.Visible = Not grpTG2460.Visible
        ctrlPic.Visible = Not grpTG2460.Visible AndAlso optLecteurPIC.Checked
    End Sub

#End Region
    Private Sub chkDepileCJContinu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Continuous stacking hides the count selector, since no count is needed.
        lblDepile.Visible = Not chkDepileCJContinu.Checked
        updDepiler.Visible = lblDepile.Visible
    End Sub

    Private Sub cmdArreterDepileCj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only raises the `_Escape` flag; nothing here stops the stacking thread.
        _Escape = True
    End Sub

#Region "Panneau de commande"
    ''' <summary>
    ''' The `Tag` is a two-state switch: Nothing means all options are shown, and True means only
    ''' the RC3 relay and power-off options are. `Remove(0, 3)` strips a three-letter prefix, so
    ''' "optPICRelaiRC3" becomes "picrelairc3". Every control in the panel therefore needs a name of
    ''' at least three characters.
    ''' </summary>
    Private Sub cmdAcces_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objectVar As Control

        If cmdAcces.Tag Is Nothing Then
            cmdAcces.Tag = True
            For Each objectVar In pnlPICOptions.Controls
                If objectVar.Name.Remove(0, 3).ToLower = "picrelairc3" OrElse objectVar.Name.Remove(0, 3).ToLower = "picextinction" Then
                    objectVar.Visible = True
                Else
                    objectVar.Visible = False
                End If
            Next objectVar
            optPICRelaiRC3.Checked = True
            lblCptDepileCj.Visible = False
        Else
            cmdAcces.Tag = Nothing
            For Each objectVar In pnlPICOptions.Controls
                objectVar.Visible = True
            Next objectVar
            lblCptDepileCj.Visible = True
        End If
        ' Clearing the other button's `Tag` means its next click starts from its own restricted
        ' view.
        cmdRetard.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Same switch as `cmdAcces_Click`, but restricted to the power-off delay option.
    ''' </summary>
    Private Sub cmdRetard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objectVar As Control

        If cmdRetard.Tag Is Nothing Then
            cmdRetard.Tag = True
            For Each objectVar In pnlPICOptions.Controls
                If objectVar.Name.Remove(0, 3).ToLower = "picextinction" Then
                    objectVar.Visible = True
                Else
                    objectVar.Visible = False
                End If
            Next objectVar
            optPICExtinction.Checked = True
            lblCptDepileCj.Visible = False
        Else
            cmdRetard.Tag = Nothing
            For Each objectVar In pnlPICOptions.Controls
                objectVar.Visible = True
            Next objectVar
            lblCptDepileCj.Visible = True
        End If
        cmdAcces.Tag = Nothing

    End Sub
#End Region

#Region "Materiel externe"

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base handler runs first. Message &H421 is then passed, with its wParam and lParam,
        ' to the coin device only when it is an `NRIc2`.
        MyBase.WndProc(m)
        If Not monnayeur Is Nothing Then
            If TypeOf monnayeur Is NRIc2 Then
                If m.Msg = &H421 Then
                    CType(monnayeur, NRIc2).processPMMessage(m.WParam.ToInt32, m.LParam.ToInt32)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Connects the coin device. The `NRIc2` path reports a `Connexion` error through its returned
    ''' string. The other path opens the MDB layer once, then the bill validator and then the coin
    ''' changer, and turns each failure into an exception. The catch logs the message and re-enables
    ''' the selection controls.
    ''' </summary>
    Private Sub cmdMonnayeurOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonnayeurOpen.Click
        Dim i As Integer
        If ApplicationClosing Then Exit Sub
        cmdMonnayeurOpen.Enabled = False
        cboMonnayeurSelect.Enabled = False
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If TypeDevice = TypeMonnayeur.NriC2 Then
                Dim msgErreur As String
                monnayeur = New NRIc2
                ' A VB upper bound of 5 gives six entries, indexes 0 to 5, for both arrays.
                CoinInformation_Renamed = New CoinInformation(5) {}
                TubeCount_Renamed = New TubeCount(5) {}
                txtLogMonnayeur.AppendText("Monnayeur NRI_C2 en cours d'initialisation..." & vbCrLf)
                msgErreur = monnayeur.Connexion()
                ' A non-empty message from `Connexion` means failure. `GoTo fin` skips to the end
                ' of the `Try`, and only the open button is re-enabled, while the device combo
                ' stays locked.
                If msgErreur <> "" Then
                    txtLogMonnayeur.AppendText(msgErreur & vbCrLf)
                    cmdMonnayeurOpen.Enabled = True
                    GoTo fin
                End If

            Else

                ' A changer handle of 0 means the MDB layer is not yet started. A start result
                ' below 1 is treated as an internal error.
                If modChanger.ChangerHandle = 0 Then
                    InitialiseMonnayeur()
                    If CAI_MDB_Start() < 1 Then
                        Throw New System.Exception("Erreur Interne")
                    End If
                End If

                '---------------- Billets -------------
                If ValidatorOpen() = True Then
                    txtLogMonnayeur.AppendText("Billet en initialisation..." & vbCrLf)
                Else
                    Throw New System.Exception("Impossible de trouver le matériel (billets)")
                End If
                '------------ Pieces ---------------------
                If ChangerOpen() = True Then
                    txtLogMonnayeur.AppendText("Monnayeur en initialisation..." & vbCrLf)
                    cmdMonnayeurOpen.Enabled = False
                    cboMonnayeurSelect.Enabled = False
                    cmdMonnayeurInhibe.Enabled = True
                    cmdMonnayeurInhibe.BackColor = Color.Lime

                    ' Once the changer opens, every tube count is reset to 0 before the coin timer
                    ' starts.
                    If TubeCount_Renamed IsNot Nothing Then
                        For i = 0 To TubeCount_Renamed.Length - 1
                            TubeCount_Renamed(i).Count = 0
                        Next
                    End If

                    Me.tmrMonnaie.Start()
                Else
                    Throw New System.Exception("Impossible de trouver le matériel (pièces)")
                End If
            End If
fin:
        Catch ex As Exception
            txtLogMonnayeur.AppendText(ex.Message & vbCrLf)
            cmdMonnayeurOpen.Enabled = True
            cboMonnayeurSelect.Enabled = True
        End Try
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
