' Test-bench handlers for the biometric reader tab, the PDA tab and the PIC boards, displays and
' buzzer driven through a frmTransPIC instance. cmdBiomPIC switches the biometric tab between
' direct reader mode (_Biometrie owns the COM port) and PIC mode (the port is released and
' _TransPic opens it), and StopTrans undoes PIC mode and stops every timer. The send button reads
' that mode from grpBiomPIC.Enabled: it either runs a display test or the selected hand operation.
' Several controls keep toggle state in their Tag property, where Nothing means the first state
' and True the second.
Imports VELRELIA.PDA
Imports VELRELIA.DriverPIC
Imports VELRELIA.[Global]
Imports System.IO
Imports VELRELIA.GridPIC
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private a As Integer
    ''' <summary>
    ''' Call counter used only by AfficheurClient to swap the two display lines; it is reset to 0
    ''' whenever it becomes even, so between calls it holds 0 or 1.
    ''' </summary>
    Private d As Integer


#Region "Onglet BIOMETRIE"

    ''' <summary>
    ''' Opens the reader port after checking that a configured reader address exists, then leaves
    ''' exactly one of the open and close buttons usable.
    ''' </summary>
    Private Sub cmdBiomOpenCOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBiomOpenCOM.Click

        Dim biomAdr As Integer = GetAdrBiom()

        ' GetAdrBiom returns 0 when no suitable reader is configured, so nothing is opened and the
        ' user is pointed to the configuration tab.
        If biomAdr = 0 Then
            txtLogBiom.AppendText("Configuration lecteur absente (type H-HYBRIDE attendu) - Faire une détection dans l'onglet configuration ou corriger le type du lecteur" & vbCrLf)
        Else

            cmdBiomOpenCOM.Enabled = False
            ModeControlBiom(False)

            '-----------------------------------------
            'RECUPERATION DES PARAMETRES BIOMETRIQUES
            '-----------------------------------------
            _Biometrie.AdrBiom = biomAdr

            'récupération du port COM
            _Biometrie.PortCOMBiom = CInt(cboCOMLecteur.Text.Replace("COM", ""))

            'Ouverture du port COM
            cmdBiomOpenCOM.Enabled = Not _Biometrie.OpenPortBiom

            ' The close button always mirrors the open button.
            cmdBiomCloseCOM.Enabled = Not cmdBiomOpenCOM.Enabled
            ModeControlBiom(True)

        End If
    End Sub

    ''' <summary>
    ''' Runs the operation chosen by the option buttons, with all biometric controls disabled for
    ''' its duration and restored at the end. Each operation branch re-enables the close button
    ''' whatever its outcome.
    ''' </summary>
    Private Sub cmdBiomSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBiomEnvoyer.Click

        ' Default restore file, located beside the executable; it is replaced only when "other
        ' file" is checked.
        Dim fichierManip As String = Directory.GetParent(Application.ExecutablePath).ToString & "\incbnoms.gf"


        '----------------------------------------------------------------------------
        'POSSIBILTE DE TESTER L'AFFICHEUR SANS TOUCHER A LA BIOMETRIE
        '----------------------------------------------------------------------------
        ModeControlBiom(False)

        ' grpBiomPIC is enabled only while PIC mode is active (cmdBiomPIC) and disabled again by
        ' StopTrans, so in that mode the button tests the displays instead.
        If grpBiomPIC.Enabled Then
            AfficheurPIC()
        Else

            '----------------------------------------------------------------------------
            'SAUVEGARDE DES MAINS DU LECTEUR
            '----------------------------------------------------------------------------
            If optBiomSauveMain.Checked Then
                Dim retour As SaveFileDialog = New SaveFileDialog
                retour.AddExtension = True
                retour.CheckPathExists = True
                retour.Title = "Fichier de sauvegarde des mains"
                retour.Filter = "Fichier biométrie (*.dat)|*.dat|Tous (*.*)|*.*"
                If retour.ShowDialog() = DialogResult.OK Then

                    Try
                        ' Repaints the form after the dialog closes, before the save call runs.
                        Me.Refresh()
                        ' The success line is logged only when SauvegarderParBloc returns True;
                        ' any exception is written to the log instead.
                        If _Biometrie.SauvegarderParBloc(retour.FileName) Then
                            txtLogBiom.AppendText(String.Format("Sauvegarde terminée vers {0}", retour.FileName))
                        End If
                    Catch ex As Exception
                        txtLogBiom.AppendText(ex.Message & vbCrLf)
                    End Try

                End If

                ' Set even when the dialog is cancelled.
                cmdBiomCloseCOM.Enabled = True

            End If


            '----------------------------------------------------------------------------
            'RESTAURATION DES MAINS DANS LE LECTEUR
            '----------------------------------------------------------------------------
            If optBiomRestaureMain.Checked Then

                ' When unchecked, the default file from the start of the method is used.
                If chkBiomAutreFichier.Checked Then

                    'demande d'un fichier dans une autre localisation que l'application
                    Dim retour As OpenFileDialog = New OpenFileDialog
                    retour.Title = "Fichier de restauration des mains"
                    retour.Filter = "Fichier biométrie (*.dat;*.gf)|*.dat;*.gf|Tous (*.*)|*.*"
                    If retour.ShowDialog() <> DialogResult.OK Then
                        ' Controls must be restored here because Exit Sub skips the final
                        ' ModeControlBiom(True).
                        ModeControlBiom(True)
                        Exit Sub
                    End If

                    fichierManip = retour.FileName

                End If

                Me.Refresh()
                ' A missing file is only logged; LoadFileToBiom is not called.
                If File.Exists(fichierManip) Then
                    _Biometrie.LoadFileToBiom(fichierManip)

                    cmdBiomCloseCOM.Enabled = True

                    txtLogBiom.AppendText("Restauration des mains terminée" & vbCrLf)

                Else
                    txtLogBiom.AppendText(String.Format("Fichier non trouvé '{0}'", fichierManip & vbCrLf))
                    cmdBiomCloseCOM.Enabled = True
                End If

            End If


            '----------------------------------------------------------------------------
            'SUPPRESSION D'UNE SEULE MAIN
            '----------------------------------------------------------------------------
            If optBiomSupp1Main.Checked Then

                ' The check keeps CInt from throwing on non-numeric text; e.g. "12" deletes hand
                ' 12.
                If IsNumeric(txtBiomSupp1Main.Text) Then
                    _Biometrie.DeleteOneHand(CInt(txtBiomSupp1Main.Text))
                    txtLogBiom.AppendText(String.Format("Main {0} supprimée", txtBiomSupp1Main.Text) & vbCrLf)
                Else
                    txtLogBiom.AppendText("Numéro de main à supprimer non numérique" & vbCrLf)

                End If

                cmdBiomCloseCOM.Enabled = True

            End If

            If optBiomRAZ.Checked Then

                Try
                    ' Errors from the reader are caught and logged with an "ERREUR" prefix, so the
                    ' method still reaches its final control restore.
                    _Biometrie.DeleteAllHand()
                    txtLogBiom.AppendText("Toutes les mains ont été supprimée" & vbCrLf)
                Catch ex As Exception
                    txtLogBiom.AppendText("ERREUR : " & ex.Message & vbCrLf)
                End Try


                cmdBiomCloseCOM.Enabled = True

            End If


            '----------------------------------------------------------------------------
            'RENOMMAGE DE IMAGE HEXA EN IMAGE DECIMAL
            '----------------------------------------------------------------------------
            If optBiomRename.Checked Then
                ' Both numbers must be numeric; otherwise focus goes to the first field, even when
                ' only the second is wrong.
                If IsNumeric(txtBiomNumToChange.Text) AndAlso IsNumeric(txtBiomNewNum.Text) Then
                    _Biometrie.RenameHand(CInt(txtBiomNumToChange.Text), _
                                          CInt(txtBiomNewNum.Text))

                    txtLogBiom.AppendText(String.Format("La main {0} a été correctement renommée par {1}", txtBiomNumToChange.Text, txtBiomNewNum.Text) & vbCrLf)

                Else
                    txtLogBiom.AppendText("Numéro de main à changer non numérique" & vbCrLf)
                    txtBiomNumToChange.Select()
                End If

                cmdBiomCloseCOM.Enabled = True

            End If


        End If

        ModeControlBiom(True)
    End Sub

    ''' <summary>
    ''' Shared handler for four of the options. It dispatches on the sender's name and shows the
    ''' hand-number panel or the rename panel only for the two options that need input; any other
    ''' sender hides both panels and the group.
    ''' </summary>
    Private Sub optBiomRAZ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBiomRAZ.CheckedChanged, optBiomRename.CheckedChanged, optBiomSupp1Main.CheckedChanged, optBiomRestaureMain.CheckedChanged

        Select Case sender.Name
            Case "optBiomSupp1Main"
                pnlBiomRename.Visible = False
                pnlBiomSupp1Main.Visible = True
                grpBiomComplement.Visible = True
                txtBiomSupp1Main.Select()

            Case "optBiomRename"
                pnlBiomRename.Visible = True
                pnlBiomSupp1Main.Visible = False
                grpBiomComplement.Visible = True
                txtBiomNumToChange.Select()

            Case Else
                pnlBiomRename.Visible = False
                pnlBiomSupp1Main.Visible = False
                grpBiomComplement.Visible = False

        End Select

    End Sub

    Private Sub cmdBiomStopLecture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Tears down PIC mode, then simulates a click on the open button so the reader port is
        ' reopened directly.
        StopTrans()
        cmdBiomOpenCOM.PerformClick()

    End Sub


    ''' <summary>
    ''' Toggles PIC mode using the button's Tag: Nothing means inactive, so activation runs;
    ''' otherwise StopTrans deactivates and clears the Tag.
    ''' </summary>
    Private Sub cmdBiomPIC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBiomPIC.Click

        If cmdBiomPIC.Tag Is Nothing Then

            lblBiomCarte.Text = ""
            lblBiomCarte.Visible = True

            ' Hand operations are locked while the PIC link is active.
            optBiomSauveMain.Enabled = False
            optBiomRename.Enabled = False
            optBiomRAZ.Enabled = False
            optBiomRestaureMain.Enabled = False
            optBiomSupp1Main.Enabled = False

            cboCodage.Text = "Z"

            ' The reader port is closed first because _TransPic is given the same port number from
            ' cboCOMLecteur.
            _Biometrie.ClosePortBiom()

            InitEVROTEC()

            ' A new frmTransPIC is created on each activation, in hardware-test mode, with its
            ' communication reset before the timers start.
            _TransPic = New frmTransPIC(0, Appli.TOUTES)

            _TransPic.TestMateriel = True
            _TransPic.PortCom = CInt(cboCOMLecteur.Text.Replace("COM", ""))

            _TransPic.RazCommunication()

            ' tmrScrut and, through StartVisuTrans, tmrRs232 run until StopTrans stops them.
            tmrScrut.Start()

            StartVisuTrans()

            grpBiomPIC.Enabled = True

            ' Selects the display option so the send button tests a display in this mode.
            optBiomAff.Checked = True

            cmdBiomOpenCOM.Enabled = False
            cmdBiomCloseCOM.Enabled = False

            lblBiomLectureMain.Visible = True



            cmdBiomPIC.Image = My.Resources.pointGreen
            ' Marks PIC mode as active; StopTrans sets the Tag back to Nothing.
            cmdBiomPIC.Tag = True
            cmdBiomPIC.Text = "Arrêter"

            cmdBiomEnvoyer.Enabled = True


        Else
            StopTrans()

        End If

    End Sub

    Private Sub _Biometrie_InfosMessage(ByVal sender As Object, ByVal e As InfosEventArgs) Handles _Biometrie.InfosMessage
        txtLogBiom.AppendText(e.TxtMessage & vbCrLf)
    End Sub


    Private Sub _Biometrie_Progress(ByVal sender As Object, ByVal e As ProgressEventArgs) Handles _Biometrie.Progress
        ' A value of -1 carries only a message; otherwise the bar shows the value and hides at
        ' 100, e.g. 40 shows it at 40 and 100 hides it.
        If e.Value <> -1 Then

            progressBiom.Visible = (e.Value <> 100)
            progressBiom.Value = e.Value
        End If

        lblBiomInfo.Text = e.Message
        ' The label is hidden when the message is empty.
        lblBiomInfo.Visible = lblBiomInfo.Text.Length > 0

        ' Refresh repaints at once rather than waiting for the message loop to become idle.
        lblBiomInfo.Refresh()
        progressBiom.Refresh()

    End Sub

#End Region


#Region "Onglet PDA"

#Region "Variables et constantes"

#End Region

#Region "Fonctions et procédures"



#End Region

    ''' <summary>
    ''' Runs the installer for the version chosen in the combo, e.g. "2.1" gives InstallPda_2.1.exe
    ''' in the current directory. It blocks until the installer exits, then sends the data file. The
    ''' finally block re-enables both buttons after errors and after a "No" answer.
    ''' </summary>
    Private Sub cmdInstallPda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPdaInstall.Click
        Dim PathSetup As String
        Dim processInstall As System.Diagnostics.Process

        Try

            PathSetup = Environment.CurrentDirectory & "\InstallPda_" & cboPdaVersion.Text & ".exe"
            If File.Exists(PathSetup) = True Then
                If MessageBox.Show("Installer la version V" & cboPdaVersion.Text & " sur le PDA ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    Cursor.Current = Cursors.WaitCursor
                    cmdPdaInstall.Enabled = False
                    cmdPdaSendFile.Enabled = False
                    processInstall = System.Diagnostics.Process.Start(PathSetup)
                    processInstall.WaitForExit()
                    SendFileToPDA()
                    ' Clearing the Tag makes the next tmrPDA tick read the installed version
                    ' again.
                    tmrPDA.Tag = Nothing
                End If
            Else
                txtLogPDA.AppendText("Fichier d'installation """ + vbCrLf + PathSetup + """ introuvable." + vbCrLf)
            End If

        Catch ex As Exception
            txtLogPDA.AppendText(ex.Message)
        Finally
            cmdPdaInstall.Enabled = True
            cmdPdaSendFile.Enabled = True
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub cmdPdaSendFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPdaSendFile.Click
        If SendFileToPDA() = True Then txtLogPDA.AppendText("Fichier de données envoyé." + vbCrLf)
    End Sub

    Public Function IsOutilSynchronisationInstalle() As Boolean
        ' The tool counts as installed only if the registry value exists and names a directory
        ' that exists.
        Dim rep As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows CE Services", "InstalledDir", Nothing)
        If rep Is Nothing OrElse Directory.Exists(rep) = False Then
            ' NT platform version 6 or higher selects the newer synchronisation tool's message;
            ' older systems get the other one.
            If Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6 Then
                MessageBox.Show("Communication impossible avec le périphérique." + vbCrLf + _
                                "L'outil Windows Mobile Device Center (WMDC) de Microsoft" + Chr(174) + " n'est pas installé." + vbCrLf + vbCrLf + _
                                "Pour l'installer, insérez votre CD-Rom LorbeVo et exécutez" + vbCrLf + _
                                "le programme '[CD-Rom]:\PDA\Synchronisation_PDA_Vista_Setup.exe'.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Communication impossible avec le périphérique." + vbCrLf + _
                                "L'outil ActiveSync de Microsoft" + Chr(174) + " n'est pas installé." + vbCrLf + vbCrLf + _
                                "Pour l'installer, insérez votre CD-Rom LorbeVo et exécutez" + vbCrLf + _
                                "le programme '[CD-Rom]:\PDA\Synchronisation_PDA_XP_Setup.exe'.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Polls for the PDA on each tick and shows its details when it can connect. The timer stops
    ''' for good (until restarted elsewhere) when the synchronisation tool is missing.
    ''' </summary>
    Private Sub tmrPDA_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPDA.Tick
        Dim oPda As CEDevice
        Dim res As String

        If IsOutilSynchronisationInstalle() = False Then
            txtLogPDA.AppendText("ActiveSync n'est pas installé sur ce poste." + vbCrLf)
            tmrPDA.Stop()
            Return
        End If

        Try
            ' Both DLLs are deleted from the current directory before each poll, and any deletion
            ' error is ignored.
            If File.Exists(Environment.CurrentDirectory & "\ceutil.dll") Then File.Delete(Environment.CurrentDirectory & "\ceutil.dll")
            If File.Exists(Environment.CurrentDirectory & "\rapi.dll") Then File.Delete(Environment.CurrentDirectory & "\rapi.dll")
        Catch
        End Try

        Try
            oPda = New CEDevice
            ' The timer is stopped during the poll so ticks cannot overlap while connecting;
            ' Finally restarts it, even after an exception.
            tmrPDA.Stop()
            If oPda.IsAppareilPresent Then
                oPda.Connecter()
                If oPda.IsConnecte Then
                    lblPdaEtat.Text = oPda.Etat
                    lblPdaNom.Text = oPda.Nom
                    lblPdaModele.Text = oPda.Modele
                    lblPdaVersion.Text = oPda.Version
                    ' The version is read once per connection: a reply starting with a digit sets
                    ' the Tag so later ticks skip the read.
                    If tmrPDA.Tag Is Nothing Then
                        res = oPda.GetVersionTSMobile(Environment.CurrentDirectory)
                        If IsNumeric(res.Substring(0, 1)) = True Then
                            tmrPDA.Tag = True
                            lblPdaVersionTS.Text = "V" & res
                        Else
                            lblPdaVersionTS.Text = "-"
                        End If
                    End If
                    ModeControlPDA(True)
                End If
                oPda.Deconnecter()
            Else
                ' When the device is absent the Tag is cleared, so the version is read again on
                ' the next connection.
                tmrPDA.Tag = Nothing
                lblPdaVersionTS.Text = "-"
                Me.ModeControlPDA(False)
            End If
        Catch ex As Exception
            txtLogPDA.AppendText(ex.Message + vbCrLf)
        Finally
            tmrPDA.Start()
        End Try
    End Sub

#End Region

#Region "Onglet TRANSPIC"


#Region "Procédures/Fonctions"

    ''' <summary>
    ''' Puts every printer status indicator back to red and the motor image to off.
    ''' </summary>
    Private Sub ResetTG2460()
        imgBourrage.Image = My.Resources.pointRed
        imgPresenceRouleau.Image = My.Resources.pointRed
        imgPresencePapier.Image = My.Resources.pointRed
        imgBoutonFEED.Image = My.Resources.pointRed
        imgBoutonPRINT.Image = My.Resources.pointRed
        imgPapierSortie.Image = My.Resources.pointRed
        imgMoteur.Image = My.Resources.offsortie
    End Sub

    Private Sub StartVisuTrans()
        imgOnCOM.Visible = True
        tmrRs232.Start()
    End Sub

    Private Sub StopVisuTrans()
        tmrRs232.Stop()
        imgOnCOM.Visible = False
    End Sub

    ''' <summary>
    ''' Stops every timer and communication link, then returns the biometric, PDA and card tabs to
    ''' their inactive state, so PIC mode can be activated again.
    ''' </summary>
    Private Sub StopTrans()

        Me.tmrScrut.Stop()
        Me.tmrRs232.Stop()
        Me.tmrPDA.Stop()
        ' Both coin-acceptor buttons are enabled first because PerformClick raises Click only on
        ' an enabled control; the close button is disabled again after its handler runs.
        Me.cmdMonnayeurClose.Enabled = True
        Me.cmdMonnayeurOpen.Enabled = True
        Me.cmdMonnayeurClose.PerformClick()
        Me.cmdMonnayeurClose.Enabled = False
        Me.cboMonnayeurSelect.Enabled = True
        Me.tmrMonnaie.Stop()
        ' _TransPic exists only after PIC mode has been activated at least once, so its ports are
        ' closed only then.
        If _TransPic IsNot Nothing Then
            _TransPic.FermerPort()
            _TransPic.FermerPortRS232()
            _TransPic.StopEtatPrinter()
            _TransPic.CloseDepileurRSDepil()
        End If
        _Biometrie.ClosePortBiom()

        cmdVisuTrans.Enabled = False
        cmdTG2460.Visible = False

        'biométrie
        cmdBiomCloseCOM.Enabled = False
        cmdBiomOpenCOM.Enabled = True
        cmdBiomPIC.Image = My.Resources.pointRed
        ' Clearing the Tag makes the next cmdBiomPIC click activate PIC mode again.
        cmdBiomPIC.Tag = Nothing
        cmdBiomPIC.Text = "Activer"
        optBiomSauveMain.Enabled = True
        optBiomRename.Enabled = True
        optBiomRAZ.Enabled = True
        optBiomRestaureMain.Enabled = True
        optBiomSupp1Main.Enabled = True
        grpBiomPIC.Enabled = False
        lblBiomCarte.Visible = False
        lblBiomLectureMain.Visible = False
        ResetTG2460()
        StopVisuTrans()
        ModeControlBiom(False)
        ModeControlPDA(False)
        ModeControlCB(False)
        cmdCBClose.PerformClick()

    End Sub

    ''' <summary>
    ''' Index 0 of the port combo means no customer display, so nothing is sent. Otherwise the
    ''' display is initialised on the parsed port and the two lines swap on each call: d=0 becomes 1
    ''' (odd, accent line first), the next call makes it 2 (even, reset to 0, title first).
    ''' </summary>
    Private Sub AfficheurClient()

        'AFFICHAGE CAFÉTERIA
        Try
            If cboAfficheurCOM.SelectedIndex > 0 Then
                _TransPic.InitComAfficheurClient(CInt(cboAfficheurCOM.Text.Replace("COM", "")))
                Me.d += 1
                If d Mod 2 = 0 Then
                    d = 0
                    _TransPic.DisplayClient("Afficheur cafétéria", "aàäâeéèëêiïîoòöôuùüûç")
                Else
                    _TransPic.DisplayClient("aàäâeéèëêiïîoòöôuùüûç", "Afficheur cafétéria")
                End If

            End If
        Catch ex As Exception
            txtLogMateriel.AppendText(ex.Message & vbCrLf)
        End Try

    End Sub

    ''' <summary>
    ''' Index 0 of cboAfficheur tests text displays; any other index tests graphic displays. In both
    ''' cases cmdPICEnvoyer.Tag flips the content on each send.
    ''' </summary>
    Private Sub AfficheurPIC()

        If cboAfficheur.SelectedIndex = 0 Then
            ' Only display cards whose display address equals their own address and that are
            ' hybrid get the text.
            _TransPic.TesterAfficheur()
            For Each carte As CartePIC In _TransPic.CartesPIC.Values
                If carte.Type = CartePIC.TypePIC.AFFICHEUR Then
                    If carte.Afficheur = carte.Adresse AndAlso carte.Hybride Then
                        ' The Tag flips once per matching card, so with two matching cards the
                        ' second shows the lines in the opposite order.
                        If cmdPICEnvoyer.Tag = Nothing Then
                            cmdPICEnvoyer.Tag = True

                            _TransPic.Afficher___Obsolete___Utiliser___Trans_Afficher(carte.Afficheur, "-test afficheur-", "*TEST AFFICHEUR*")

                        Else
                            cmdPICEnvoyer.Tag = Nothing
                            _TransPic.Afficher___Obsolete___Utiliser___Trans_Afficher(carte.Afficheur, "*TEST AFFICHEUR*", "-test afficheur-")

                        End If

                    End If
                End If

            Next

        Else

            ' sMatrice is created once for the whole loop, so each graphic card appends one more
            ' status line: the first gets 8 lines, the second 9.
            Dim hash As Hashtable = _TransPic.CartesPIC
            Dim sMatrice As List(Of String) = New List(Of String)

            sMatrice.Add(" - test afficheur - ")
            sMatrice.Add(" * TEST AFFICHEUR * ")
            sMatrice.Add("")
            sMatrice.Add(New String("*"c, 20))
            sMatrice.Add(" Accents : éèàç -$€ ")
            sMatrice.Add(New String("*"c, 20))
            sMatrice.Add("")

            For Each PICPoupout As CartePIC In hash.Values
                If PICPoupout.Type = CartePIC.TypePIC.GRAPHIQUE Then
                    ' A Tag of Nothing sends the red indicator with the refused line; True sends
                    ' green with the permitted line.
                    If cmdPICEnvoyer.Tag = Nothing Then
                        cmdPICEnvoyer.Tag = True
                        Dim PicAffGraph = New AfficheurGraphique(CInt(PICPoupout.Adresse), frmTransPIC.Voyant.Rouge)
                        sMatrice.Add("   ACCES REFUSE   ")
                        _TransPic.AfficherGraphique(PicAffGraph, sMatrice)
                    Else
                        cmdPICEnvoyer.Tag = Nothing
                        Dim PicAffGraph = New AfficheurGraphique(CInt(PICPoupout.Adresse), frmTransPIC.Voyant.Vert)
                        sMatrice.Add("   ACCES PERMIS   ")
                        _TransPic.AfficherGraphique(PicAffGraph, sMatrice)
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' In RS232 mode the code sends five BEL characters (Chr(7)) 80 ms apart, then "S", waits 500
    ''' ms and sends "R". That holds the calling thread for about 5 × 80 + 500 = 900 ms. Otherwise
    ''' the call goes to _TransPic.Buzzer.
    ''' </summary>
    Public Sub Buzzer()
        If optRs232.Checked Then
            For i As Integer = 1 To 5 ' On bipe 5 fois pour rendre le son plus audible
                _TransPic.SetTrameDirectRS232(Chr(7))
                Thread.Sleep(80)
            Next
            _TransPic.SetTrameDirectRS232("S")
            Thread.Sleep(500)
            _TransPic.SetTrameDirectRS232("R")
        Else
            _TransPic.Buzzer()
        End If
    End Sub

#End Region

#Region "Variables"

#End Region

#Region "Afficheur / Buzzer"

    ''' <summary>
    ''' Toggles the reader off and on using the option's Tag: Nothing sends Eteindre and stores
    ''' True, and the next call sends Allumer and clears it. The image is updated to match.
    ''' </summary>
    Private Sub OnOffLecteurRetard()
        If optPICExtinction.Tag Is Nothing Then
            _TransPic.Eteindre()
            optPICExtinction.Tag = True
            imgPICExtinction.Image = My.Resources.extinction
        Else
            _TransPic.Allumer()
            optPICExtinction.Tag = Nothing
            imgPICExtinction.Image = My.Resources.alumage
        End If
    End Sub


#End Region

#End Region

End Class
