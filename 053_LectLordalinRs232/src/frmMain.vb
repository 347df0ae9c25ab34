' A Windows Forms window that talks to a reader over one shared SerialPort component. It lists COM
' ports, reads the reader's firmware version and parameters, writes parameters back, shows badge
' reads during a test, and sends a firmware file. Each exchange writes a frame built by a
' LecteurLordalin object, then polls the replies through ReadRs232, which feeds the bytes back
' into that same object until the awaited step is decoded. ModeControl switches the controls and
' sets the Tag of cmdTestLectureBadge, and that Tag is also the flag that keeps the badge-test
' loop in ThreadReadCom running. Configuration moves between .ini files, the ctrlLordalin control
' and the reader as FileConfigLordalin objects.
Imports System.IO.Ports
Imports System.Threading
Imports Mirozo.UserControls
Imports Mirozo.Materiel
Imports System.Text

Public Class frmMain

    Private etape As Integer = 0
    Private manuelReset As ManualResetEvent


    ''' <summary>
    ''' Fills the port list with pairs of (port number, port name), for example "COM3" becomes (3,
    ''' "COM3"). A name whose text after "COM" is not an integer, such as "COM3A", fails TryParse
    ''' and is skipped. Replace is case-sensitive while the StartsWith check is not, so "com3"
    ''' passes the check but keeps its prefix, fails TryParse and is skipped too.
    ''' </summary>
    Private Sub frmRs232_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim portNames() As String = SerialPort.GetPortNames()
        For Each p As String In portNames
            Dim c As String

            ' An exception on one port name is swallowed and the loop moves on to the next name.
            Try
                c = p.Replace("COM", "")
                If p.ToUpper.StartsWith("COM") Then
                    Dim numCom As Integer = 0
                    If Int32.TryParse(c, numCom) Then
                        Dim key As Integer = CType(c, Integer)
                        cboPortCom.Items.Add(New KeyValuePair(Of Integer, String)(key, p))
                    End If
                End If
            Catch ex As Exception

            End Try

        Next
        ' Selecting the first port raises SelectedIndexChanged, which passes its number to
        ' ctrlLordalin.NumCom.
        If cboPortCom.Items.Count > 0 Then
            cboPortCom.SelectedIndex = 0
        End If
        ' The combo shows the Value of each KeyValuePair, the port name, and exposes its Key.
        ' cboPortCom.Text is later used as the PortName for every exchange.
        cboPortCom.DisplayMember = "value"
        cboPortCom.ValueMember = "key"
        toolSaveFile.Enabled = False
        StatusStrip.Visible = False
        ' These 125 ms timeouts apply until ReadParamsLecteur raises them to 1000 ms. Nothing sets
        ' them back, so later operations keep 1000 ms once a read has run.
        SerialPort.ReadTimeout = 125
        SerialPort.WriteTimeout = 125
    End Sub

    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub cmdRazLogs_Click(sender As Object, e As EventArgs) Handles cmdRazLogs.Click
        txtDebug.Clear()
    End Sub

    ''' <summary>
    ''' Any exception while closing is ignored, so the form always finishes closing.
    ''' </summary>
    Private Sub frmRs232_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If SerialPort.IsOpen Then
                SerialPort.Close()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Loads a .ini file into the control. Only a successful ReadConfig enables the control and
    ''' saving; a failed read shows a message and changes nothing.
    ''' </summary>
    Private Sub toolOpenFile_Click(sender As Object, e As EventArgs) Handles toolOpenFile.Click
        Dim dlg As OpenFileDialog = New OpenFileDialog()
        dlg.Title = "Fichier de configuration"
        dlg.Filter = "Fichier de configuration (*.ini)|*.ini"
        If dlg.ShowDialog() = DialogResult.OK Then
            Dim fRs232 As FileConfigLordalin = New FileConfigLordalin(1)

            If fRs232.ReadConfig(dlg.FileName) Then
                ctrlLordalin.ChargeConfig(fRs232)
                ctrlLordalin.Enabled = True
                toolSaveFile.Enabled = True
            Else
                MessageBox.Show("Fichier non valide", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Nothing happens unless the control reports valid input. An exception from the dialog, the
    ''' cast or the save is shown as an error message.
    ''' </summary>
    Private Sub toolSaveFile_Click(sender As Object, e As EventArgs) Handles toolSaveFile.Click
        Try
            If ctrlLordalin.IsSaisieValide Then
                Dim dlg As SaveFileDialog = New SaveFileDialog()
                dlg.Title = "Fichier de configuration"
                dlg.Filter = "Fichier de configuration (*.ini)|*.ini"
                If dlg.ShowDialog() = DialogResult.OK Then
                    ' GetConfig must return a FileConfigLordalin. Otherwise DirectCast throws and
                    ' the Catch shows the message.
                    DirectCast(ctrlLordalin.GetConfig(), FileConfigLordalin).SaveConfig(dlg.FileName)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the whole firmware update in place on the UI thread. DoEvents lets the disabled
    ''' controls repaint before the blocking send starts.
    ''' </summary>
    Private Sub toolFirmware_Click(sender As Object, e As EventArgs) Handles toolFirmware.Click
        Dim dlg As OpenFileDialog = New OpenFileDialog()
        dlg.Title = "Fichier firmware"
        dlg.Filter = "Fichier firmware (*.hex)|*.hex"
        If dlg.ShowDialog() = DialogResult.OK Then
            If MessageBox.Show("Mettre à jour le firmware du lecteur ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ModeControl(False)
                cmdTestLectureBadge.Enabled = False
                Application.DoEvents()
                Dim res As Boolean = SendFirmware(dlg.FileName)
                ' ModeControl(res) restores editing only on success. The port list and the read
                ' button are enabled either way, so another attempt stays possible after a
                ' failure.
                ModeControl(res)
                cboPortCom.Enabled = True
                cmdLire.Enabled = True
            End If
        End If

    End Sub

    Private Sub toolAbout_Click(sender As Object, e As EventArgs) Handles toolAbout.Click
        Dim frmA As frmAbout = New frmAbout

        frmA.ShowDialog()

    End Sub

    ''' <summary>
    ''' Raised by ctrlLordalin when the user asks to send the parameters to the reader.
    ''' </summary>
    Private Sub ctrlLordalin_SendConfigLecteur(sender As Object, e As EventArgs) Handles ctrlLordalin.SendConfigLecteur
        WriteParamsLecteur()
    End Sub

    ''' <summary>
    ''' Runs alongside SelectedIndexChanged and also sets NumCom, here from the selected text once
    ''' its "COM" prefix is removed.
    ''' </summary>
    Private Sub cboPortCom_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboPortCom.SelectedValueChanged

        If cboPortCom.SelectedText.Length > 0 Then
            ctrlLordalin.NumCom = (CShort(cboPortCom.SelectedText.Replace("COM", "")))
        End If
    End Sub

    ''' <summary>
    ''' Toggles the badge test. A Nothing Tag means idle, so the click starts the test. Otherwise
    ''' ModeControl(True) clears the Tag, and the running loop in ThreadReadCom sees this on its
    ''' next check and stops. That loop pumps messages with DoEvents, so this handler is re-entered
    ''' while the test is still running.
    ''' </summary>
    Private Sub cmdTestLectureBadge_Click(sender As Object, e As EventArgs) Handles cmdTestLectureBadge.Click

        If ctrlLordalin.IsProtocoleChanged Then
            MessageBox.Show("Vous avez changé le protocole." + vbCrLf + "Vous devez écrire les paramètres avant de lire les badges.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If cmdTestLectureBadge.Tag Is Nothing Then
            ModeControl(False)
            cmdTestLectureBadge.Text = "Arrêter le test"
            ' The Mirozo protocol is read at 115200 baud, any other protocol at 9600.
            SerialPort.BaudRate = CInt(IIf(ctrlLordalin.ConfigLecteurLordalin.LecteurLordalin.Protocole = LecteurLordalin.TypeProtocole.Mirozo, 115200, 9600))
            ' Called directly, not on another thread. It returns only after the test is stopped.
            ' It opens the port with whatever PortName was set last.
            ThreadReadCom()
        Else
            ModeControl(True)
            cmdTestLectureBadge.Text = "Tester la lecture de badge"
        End If
    End Sub

    Private Sub cmdLire_Click(sender As Object, e As EventArgs) Handles cmdLire.Click
        ReadParamsLecteur()
    End Sub

    ''' <summary>
    ''' The list holds only KeyValuePair items, so the cast holds whenever an item is selected. The
    ''' Key is the port number.
    ''' </summary>
    Private Sub cboPortCom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPortCom.SelectedIndexChanged
        Dim kvp As KeyValuePair(Of Integer, String) = DirectCast(cboPortCom.SelectedItem, KeyValuePair(Of Integer, String))

        ctrlLordalin.NumCom = CShort(kvp.Key)
    End Sub
    Public Delegate Sub lblBadgeDelegate(text As String)

    ''' <summary>
    ''' Shows one badge read. With more than three ';'-separated fields, such as "X;TYPE;CSN;NUM",
    ''' lblDatas shows the text from index 2 ("TYPE;CSN;NUM") and fields 1 to 3 fill the type, CSN
    ''' and badge labels. With three fields or fewer, lblDatas keeps the raw text and the three
    ''' field labels end up cleared.
    ''' </summary>
    Private Sub AfficheBadgeLu(text As String)
        Dim items As String()

        lblDatas.Text = text

        ' CType turns the one-character string into a one-element Char array for Split.
        items = text.Split(CType(";", Char()))
        If items.Length > 3 Then
            lblDatas.Text = text.Substring(2)
            lblTypeBadge.Text = items(1)
            lblCsn.Text = items(2)
            lblBadge.Text = items(3)
        Else
            lblBadge.Text = text
            lblTypeBadge.ResetText()
            lblCsn.ResetText()
            lblBadge.ResetText()
        End If
        ' The colour alternates between red and blue on each read, so two identical reads in a row
        ' still look different. All four labels take the colour of lblDatas.
        lblDatas.ForeColor = CType(IIf(lblDatas.ForeColor = Color.Red, Color.Blue, Color.Red), Color)
        lblTypeBadge.ForeColor = lblDatas.ForeColor
        lblCsn.ForeColor = lblDatas.ForeColor
        lblBadge.ForeColor = lblDatas.ForeColor
    End Sub

    ''' <summary>
    ''' Reads the reader in two exchanges at 115200 baud with 1 s timeouts: first the detection
    ''' frame, which gives the version, then the parameter frame. traite records whether the reader
    ''' answered. If it is still False in the Finally, the no-reader message is shown.
    ''' </summary>
    Private Sub ReadParamsLecteur()
        Dim pDatas() As Byte
        Dim lect As LecteurLordalin
        Dim datasCmd() As Byte
        Dim byteVal As Byte
        Dim traite As Boolean = False
        Dim versionFirmware As String = "???"

        Try
            ReDim pDatas(128)
            ' The port name is the combo text, for example "COM3".
            SerialPort.PortName = Me.cboPortCom.Text
            SerialPort.BaudRate = 115200
            SerialPort.WriteTimeout = 1000
            SerialPort.ReadTimeout = 1000
            ctrlLordalin.Enabled = False
            cmdTestLectureBadge.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Lecture de la version
                lect = New LecteurLordalin(LecteurLordalin.EnumSousFonction.DETECTION_LECT, 1)
                datasCmd = lect.GetBytesLecteur(False)
                SerialPort.Open()
                TraceLog("Lecture de la version", False)
                SerialPort.Write(datasCmd, 0, datasCmd.Length)
                ' ReadRs232 decodes the replies into lect, so after a True result lect holds the
                ' detection answer.
                If ReadRs232(lect, LecteurLordalin.EnumEtape.DETECT_LECT_OK) Then
                    TraceLog(" => Ok")
                    lect.DecodeTrameLecteur(lect)
                    versionFirmware = lect.Version

                    ' Lecture des paramètres du lecteur
                    lect = New LecteurLordalin(LecteurLordalin.EnumSousFonction.LECTURE_PARAM, 1)
                    datasCmd = lect.GetBytesLecteur(False)
                    TraceLog("Lecture des paramètres", False)
                    SerialPort.Write(datasCmd, 0, datasCmd.Length)
                    If ReadRs232(lect, LecteurLordalin.EnumEtape.LECTURE_PARAM_OK) Then
                        TraceLog(" => Ok")
                        lect.DecodeTrameLecteur(lect)
                        ' The decoded reader is wrapped in a FileConfigLordalin so the same
                        ' ChargeConfig path used for .ini files can load it.
                        Dim config As FileConfigLordalin = New FileConfigLordalin(1)
                        config.LecteurLordalin = lect
                        ctrlLordalin.ChargeConfig(config)
                        ctrlLordalin.VersionFirmware = versionFirmware
                        traite = True
                        ModeControlLecteurDetect()
                    Else
                        MessageBox.Show("Le lecteur est détecté sur le port " + cboPortCom.Text + " mais la lecture des paramètres est impossible.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        SerialPort.Close()
                        cmdTestLectureBadge.Enabled = False
                        ctrlLordalin.Enabled = True
                        ctrlLordalin.VersionFirmware = versionFirmware
                    End If
                Else
                    ' No answer to the detection frame. traite stays False, so the Finally reports
                    ' that no reader was detected.
                    SerialPort.Close()
                    SerialPort.BaudRate = 115200
                End If
            Catch ex As Exception
                TraceLog(vbCrLf + "ERREUR " + ex.Message)
                ' An exception whose Source is "MirozoMateriel" (046) is handled as a reader that answered.
                ' Any other exception leaves traite False and ends as "no reader detected".
                If ex.Source.Equals("MirozoMateriel") Then
                    MessageBox.Show("Le lecteur est détecté sur le port " + cboPortCom.Text + " mais la lecture des paramètres est impossible.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    traite = True
                    cmdTestLectureBadge.Enabled = False
                    ctrlLordalin.Enabled = True
                End If

            Finally
                ' The Finally runs on every path: it restores the cursor, ends the open log line
                ' and closes the port if it is still open.
                Me.Cursor = Cursors.Default
                TraceLog("")
                If Not traite Then
                    MessageBox.Show("Aucun lecteur détecté sur le port " + cboPortCom.Text + ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                If SerialPort.IsOpen Then
                    SerialPort.Close()
                End If
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the control's current parameters to the reader. The reader object taken from the
    ''' control's config is changed in place: its sub-function becomes ECRITURE_PARAM and stays so.
    ''' This method does not set timeouts, so the current ones apply (125 ms from Load, or 1000 ms
    ''' after a read).
    ''' </summary>
    Private Sub WriteParamsLecteur()
        Dim traite As Boolean = False
        Dim pDatas() As Byte
        Dim lect As LecteurLordalin = Nothing
        Dim pdata() As Byte
        Dim traiteOk As Boolean = False

        Try
            ReDim pDatas(128)

            If ctrlLordalin.IsSaisieValide Then
                If MessageBox.Show("Ecrire les paramètres sur le lecteur ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    lect = ctrlLordalin.ConfigLecteurLordalin.LecteurLordalin
                    lect.SousFonction = (LecteurLordalin.EnumSousFonction.ECRITURE_PARAM)
                    pdata = lect.GetBytesLecteur(False)
                    SerialPort.PortName = Me.cboPortCom.Text
                    SerialPort.BaudRate = 115200
                    ' Envoi la lecture des données lecteur
                    SerialPort.Open()
                    TraceLog("Ecriture des paramètres", False)
                    SerialPort.Write(pdata, 0, pdata.Length)
                    If ReadRs232(lect, LecteurLordalin.EnumEtape.ECRITURE_PARAM_OK) Then
                        TraceLog(" => Ok")
                        lect.DecodeTrameLecteur(lect)
                        ' Success needs both the LECTEUR_LORDALIN function and the ECRITURE_PARAM_OK step in the
                        ' decoded reply.
                        traiteOk = (lect.Fonction = Commande.EnumFonction.LECTEUR_LORDALIN AndAlso lect.Etape = LecteurLordalin.EnumEtape.ECRITURE_PARAM_OK)
                        ' Reloads the control from its own config object, whose reader was just
                        ' updated by the decode.
                        ctrlLordalin.ChargeConfig(ctrlLordalin.ConfigLecteurLordalin)
                    End If
                    TraceLog("")
                    SerialPort.Close()
                    If traiteOk Then
                        MessageBox.Show("Ecriture des paramètres OK", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        ' The reader's ErrorMessage is appended to explain the failure. It is also
                        ' shown when ReadRs232 timed out.
                        MessageBox.Show("Erreur lors de l'écriture des paramètres." + vbCrLf + lect.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

            End If
        Catch ex As Exception
            ' If lect was already taken when the exception happened, for example Open failing on a
            ' busy port, the message says no reader was detected. Otherwise the exception text is
            ' shown.
            If SerialPort.IsOpen Then
                SerialPort.Close()
            End If
            If lect IsNot Nothing Then
                MessageBox.Show("Aucun lecteur détecté sur le port " + cboPortCom.Text + ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Polls the port for two seconds from the call. Each byte goes to lect.ReceiveBytes one at a
    ''' time. When a frame completes without error, it is decoded and its Etape is compared with the
    ''' awaited step. Frames with another step or with an error are ignored and reading goes on.
    ''' lect is ByRef and changed in place, so the caller sees the last decoded fields.
    ''' </summary>
    Private Function ReadRs232(ByRef lect As LecteurLordalin, etape As LecteurLordalin.EnumEtape) As Boolean
        Dim pDatas() As Byte
        Dim pdata() As Byte
        Dim len As Integer = 0
        Dim traite As Boolean = False
        Dim listDatas As List(Of Byte) = New List(Of Byte)
        Dim finTimeOut As DateTime
        Dim lu As Byte = 0

        ReDim pDatas(128)
        ReDim pdata(128)
        ' The deadline is fixed before the 30 ms pause, so the pause counts toward the two
        ' seconds.
        finTimeOut = Date.Now.AddSeconds(2)

        Try
            Thread.Sleep(30)

            While Date.Now < finTimeOut
                ' Lit le port com
                len = SerialPort.BytesToRead
                ' When nothing is waiting, the loop polls again at once without sleeping, until
                ' the deadline passes.
                If len > 0 Then
                    For ii As Integer = 0 To len - 1
                        lu = CByte(SerialPort.ReadByte)
                        ' Test si c'est une réponse sur mesure
                        If lect.ReceiveBytes(New Byte() {lu}, 1, False) Then
                            If Not lect.IsErreur Then
                                listDatas.Clear()
                                lect.DecodeTrameLecteur(lect)
                                Dim commandeEtape As LecteurLordalin.EnumEtape = lect.Etape

                                If commandeEtape = etape Then
                                    Return True
                                End If
                            End If
                        End If
                    Next
                End If
            End While

        Catch ex As TimeoutException
            TraceLog(vbCrLf + "ERREUR " + ex.Message)
        End Try

        ' traite is not set anywhere in this function, so reaching this line means False: a
        ' timeout or no matching step.
        Return traite
    End Function

    Private Delegate Sub TraceLogDelegate(text As String)


    ''' <summary>
    ''' Appends to the debug box from any thread. Off the UI thread it calls itself again through
    ''' Invoke with both arguments. returnLine False leaves the line open, so a step and its result
    ''' share it, for example "Lecture de la version =&gt; Ok".
    ''' </summary>
    Private Sub TraceLog(text As String, Optional returnLine As Boolean = True)


        If txtDebug.InvokeRequired Then
            txtDebug.Invoke(New TraceLogDelegate(AddressOf TraceLog), New Object() {text, returnLine})
            Exit Sub
        End If
        txtDebug.AppendText(text + CType(IIf(returnLine, vbCrLf, ""), String))
    End Sub

    ''' <summary>
    ''' Badge-test loop. It runs until cmdTestLectureBadge.Tag becomes Nothing. The inner Catch
    ''' swallows errors on each pass, so a read error does not end the test. The port is closed once
    ''' the loop ends.
    ''' </summary>
    Private Sub ThreadReadCom()
        Dim listDatas As List(Of Byte) = New List(Of Byte)
        Dim lecteur As Commande = Nothing
        Dim nb As Integer
        Dim lu As Byte


        SerialPort.Open()
        Try
            Do
                Try
                    nb = SerialPort.BytesToRead
                    If nb > 0 Then
                        For ii As Integer = 0 To nb - 1
                            ' DoEvents on each byte keeps the stop button responsive, because this
                            ' loop runs on the UI thread.
                            Application.DoEvents()
                            lu = CByte(SerialPort.ReadByte)
                            If ctrlLordalin.ConfigLecteurLordalin.LecteurLordalin.Protocole = LecteurLordalin.TypeProtocole.Rs232 Then
                                ' In Rs232 mode a line feed (10) ends one badge line and is not
                                ' kept in the buffer.
                                If lu = 10 Then
                                    ' The buffered line is decoded as UTF-8. A carriage return
                                    ' before the line feed, if one is sent, stays at the end of
                                    ' the text.
                                    AfficheBadgeLu(Encoding.UTF8.GetString(listDatas.ToArray()))
                                    listDatas.Clear()
                                Else
                                    listDatas.Add(lu)
                                End If
                                ' Affiche les données reçues
                                txtDebug.AppendText(Chr(lu))
                            Else
                                listDatas.Add(lu)
                            End If

                        Next
                    Else
                        ' Protocols other than Rs232 are only parsed when the port is idle.
                        ' Bytes pile up in listDatas while data keeps arriving.
                        Thread.Sleep(5)
                        Application.DoEvents()
                        If listDatas.Count > 0 Then
                            ' A single parser is created when needed and kept across idle passes
                            ' until a frame completes. The whole buffer is given to it again on
                            ' each pass.
                            If lecteur Is Nothing Then
                                lecteur = New Commande()
                            End If
                            If lecteur.ReceiveBytes(listDatas.ToArray(), listDatas.Count, True) Then
                                ' Commande traité
                                TraceLog("Reçu: " + lecteur.GetMessage)
                                AfficheBadgeLu(lecteur.GetMessage)

                                ' After a complete frame, both the buffer and the parser are
                                ' reset, so the next frame starts clean.
                                listDatas.Clear()
                                lecteur = Nothing
                            End If
                        End If


                    End If
                Catch ex As Exception

                End Try

            Loop While cmdTestLectureBadge.Tag IsNot Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        SerialPort.Close()
    End Sub

    ''' <summary>
    ''' saisie True is editing mode: the controls are enabled and the Tag is cleared. False is busy
    ''' mode: the controls are disabled and the Tag is set to True, which ThreadReadCom reads as
    ''' "keep going". cmdTestLectureBadge is left enabled so it can stop a test. The badge labels
    ''' are cleared in both modes.
    ''' </summary>
    Private Sub ModeControl(saisie As Boolean)
        ctrlLordalin.Enabled = saisie
        cmdLire.Enabled = saisie
        cmdTestLectureBadge.Tag = IIf(saisie, Nothing, True)
        cboPortCom.Enabled = saisie
        toolSaveFile.Enabled = saisie
        cmdFermer.Enabled = saisie
        cmdRazLogs.Enabled = saisie

        lblDatas.ResetText()
        lblTypeBadge.ResetText()
        lblCsn.ResetText()
        lblBadge.ResetText()


    End Sub
    ''' <summary>
    ''' Called after a successful parameter read to allow editing, testing and saving. The port is
    ''' closed here, and the Finally of ReadParamsLecteur only closes it if it is still open.
    ''' </summary>
    Private Sub ModeControlLecteurDetect()
        ctrlLordalin.Enabled = True
        cmdTestLectureBadge.Enabled = True
        toolSaveFile.Enabled = True
        SerialPort.Close()
    End Sub

    ''' <summary>
    ''' Firmware sequence at 115200 baud. First a reset, which awaits RESET_SERVEUR. Then the
    ''' bootloader-on and acknowledge frames are sent back to back, and BOOTLOADER_ON_OK is awaited.
    ''' Each SEND_FIRMWARE request is then answered with the next block until END_SEND_FIRMWARE
    ''' arrives. Finally a reboot frame is sent and the parameters are read again. mess holds the
    ''' label of the current step, so the error message in the Finally names where it stopped, for
    ''' example "Reset lecteur" when the reset gets no answer.
    ''' </summary>
    Private Function SendFirmware(fileFirmware As String) As Boolean
        Dim mess As String = ""

        ' Passage de lecteur en mode bootload via commande spéciale donc pas de protocole usinage

        Try
            Dim pdata() As Byte
            Dim pdatafirm() As Byte
            Dim lect As LecteurLordalin
            Dim datas() As Byte
            Dim traite As Boolean = False
            Dim premiereFois As Boolean = True
            ReDim pdata(128)
            ReDim pdatafirm(128)

            Try
                Me.Cursor = Cursors.WaitCursor
                SerialPort.PortName = Me.cboPortCom.Text
                SerialPort.BaudRate = 115200
                ' Envoi la lecture des données lecteur
                SerialPort.Open()

                ' Reset du lecteur
                mess = "Reset lecteur"
                TraceLog(mess, False)
                ' The firmware file path is given to the reader object, which then provides the
                ' blocks sent later.
                lect = New LecteurLordalin(LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE, 1, fileFirmware)
                datas = lect.GetBytesLecteur(False)
                SerialPort.Write(datas, 0, datas.Length)
                If ReadRs232(lect, LecteurLordalin.EnumEtape.RESET_SERVEUR) Then
                    mess = " => Ok"
                    TraceLog(mess)

                    ' Envoi du bootload ON
                    lect.Etape = LecteurLordalin.EnumEtape.SEND_BOOTLOADER_ON
                    lect.SousFonction = LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE
                    datas = lect.GetBytesLecteur(False)
                    SerialPort.Write(datas, 0, datas.Length)
                    mess = "BootloadOn"
                    TraceLog(mess, False)

                    ' Lecture de la confirmation du bootload
                    lect.Etape = LecteurLordalin.EnumEtape.SEND_ACK_RESET
                    lect.SousFonction = LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE
                    datas = lect.GetBytesLecteur(False)
                    SerialPort.Write(datas, 0, datas.Length)
                    If ReadRs232(lect, LecteurLordalin.EnumEtape.BOOTLOADER_ON_OK) Then
                        mess = " => Ok"
                        TraceLog(mess)

                        ' attendre une demande d'envoi du firmware
                        mess = "Attente lecteur en réception"
                        TraceLog(mess, False)
                        Dim etapeAttend As LecteurLordalin.EnumEtape = LecteurLordalin.EnumEtape.SEND_FIRMWARE
                        ' Each reply is checked against etapeAttend. Any step other than
                        ' SEND_FIRMWARE leaves the loop, and the check after the loop decides
                        ' success.
                        While True
                            ' A missing reply returns False at once. The Finally still closes the
                            ' port and shows the error with the current mess.
                            If Not ReadRs232(lect, etapeAttend) Then
                                Return False
                            End If
                            ' Etape préparation réception firmware
                            Select Case lect.Etape
                                Case LecteurLordalin.EnumEtape.SEND_FIRMWARE
                                    ' premiereFois makes the progress bar and the "sending" log
                                    ' line appear only on the first request.
                                    If premiereFois Then
                                        StatusStrip.Visible = True
                                        premiereFois = False
                                        mess = " => Ok"
                                        TraceLog(mess)
                                        TraceLog("Envoi du firmware en cours", False)
                                    End If

                                    TraceLog(".", False)
                                    ' The 512 threshold picks the last send. While more than 512
                                    ' bytes remain, the reader is expected to ask again with
                                    ' SEND_FIRMWARE. Otherwise the next awaited step becomes
                                    ' END_SEND_FIRMWARE.
                                    If lect.DatasFirmware Is Nothing OrElse lect.DatasFirmware.Count > 512 Then
                                        Console.WriteLine("envoi 512 octets")
                                        lect.SousFonction = LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE
                                        datas = lect.GetBytesLecteur(False)
                                        SerialPort.Write(datas, 0, datas.Length)
                                    Else
                                        lect.SousFonction = LecteurLordalin.EnumSousFonction.MAJ_FIRMWARE
                                        datas = lect.GetBytesLecteur(False)
                                        SerialPort.Write(datas, 0, datas.Length)
                                        etapeAttend = LecteurLordalin.EnumEtape.END_SEND_FIRMWARE
                                        TraceLog(vbCrLf + "Reboot lecteur", False)
                                    End If
                                    ' Progress comes from the bytes still left in DatasFirmware.
                                    ' For example, a length of 10240 with 7680 left gives (2560 ×
                                    ' 100) / 10240 = 25, shown as "25%".
                                    statusProgressBar.Value = CInt(((lect.LenDatasFirmware - lect.DatasFirmware.Count) * 100) / lect.LenDatasFirmware)
                                    statusLblProgress.Text = CStr(statusProgressBar.Value) & "%"
                                    StatusStrip.Refresh()
                                Case Else
                                    Exit While
                            End Select
                        End While
                        If lect.Etape = LecteurLordalin.EnumEtape.END_SEND_FIRMWARE Then
                            TraceLog(" => Ok")
                            ' Réinitialisation du lecteur avec les paramètres usines
                            lect = New LecteurLordalin(LecteurLordalin.EnumSousFonction.REBOOT, 1)
                            datas = lect.GetBytesLecteur(False)
                            SerialPort.Write(datas, 0, datas.Length)
                            SerialPort.Close()

                            ' Attendre quelques secondes que le lecteur se reboote
                            ' Afin de contourner un sas Rs232 attendre 1 seconde avant d'envoyer la requete
                            Thread.Sleep(1000)
                            ' ReadParamsLecteur reloads the control from the rebooted reader and
                            ' shows its own messages.
                            ReadParamsLecteur()
                            ' traite True stops the Finally from showing the processing-error
                            ' message.
                            traite = True
                        Else
                            Return False
                        End If
                    End If
                Else

                End If

                Return True
            Catch ex As Exception
                ' After an exception the function ends with its default value, False. traite is
                ' still False, so the Finally shows its error message as well.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
                If Not traite Then
                    MessageBox.Show(mess + vbCrLf + "Erreur de traitemnent.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                If SerialPort.IsOpen Then
                    SerialPort.Close()
                End If
                ' The Finally always hides the progress strip, restores the cursor and closes the
                ' port if it is still open, whether the update succeeded or not.
                StatusStrip.Visible = False
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


End Class
