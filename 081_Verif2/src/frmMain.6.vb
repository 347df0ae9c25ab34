' Test-form logic that drives peripherals attached through a PIC serial board and reports what
' each one does: PIC error codes, smart-card decodings, the card dispenser, the coin changer, the
' bill validator, the card terminal, the PDA and the coin-tube totals. Long operations, such as
' card dispensing and terminal recording, run off the UI thread and return to it through Invoke
' wrappers before they touch controls. Several counters exist only as label text (sent, error,
' received, dispensed), so these labels must keep numeric text. Changer code indexes
' TubeCount_Renamed and CoinInformation_Renamed by the same channel number and branches on whether
' monnayeur is an NRIc2.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.DriverPIC
Imports VELRELIA.Environnement
Imports VELRELIA.GridPIC
Imports VELRELIA.PDA
Imports VELRELIA.Passe

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declaration"

    'Gestion des cartes à puce de personnel

    'Gestion des périphérique série
    'Les périphérique étant connecté en série, on utilise la carte PIC pour établire la communication

    'Gestion de la lecteur de billet

    Public WithEvents chkErrorTrans As System.Windows.Forms.CheckBox

#End Region

#Region "PIC"
    ''' <summary>
    ''' Turns a PIC return code into a log line and updates the counters. It returns True when the
    ''' code was counted as an error. Any code not listed, including the empty success string,
    ''' recomputes the received count and returns False, provided both counter labels hold numbers.
    ''' </summary>
    Private Function Erreur(ByVal Err As String, ByVal adr As Integer) As Boolean
        Dim str As String = ""

        Select Case Err
            Case "-2"
                str = "Erreur u=-2 : pas de réponse PIC " & adr.ToString
            Case "-6"
                str = "Erreur u=-6 : reçu NACK PIC " & adr.ToString
            Case "-3"
                str = "Erreur u=-3 : buffer plein " & adr.ToString
            Case "-4"
                str = "Erreur u=-4 : ETX ou STX manquant PIC " & adr.ToString
            Case "-7"
                str = "Erreur u=-7 : trop de STX PIC " & adr.ToString
            Case "-9"
                ' Code -9 concerns the serial port, not a device, so the message shows the COM
                ' port instead of the address.
                str = "Erreur u=-9 : port COM" & _TransPic.PortCom & " non valide"
            Case Else
                Try
                    'débordement des trames envoyés ?
                    If IsNumeric(lblCptEmis.Text) AndAlso IsNumeric(lblCptErreur.Text) Then
                        ' VB converts the label texts to numbers for the subtraction. For example,
                        ' 10 sent and 2 errors show 8 received.
                        lblCptRecep.Text = lblCptEmis.Text - lblCptErreur.Text
                        Return False
                    End If
                Catch
                End Try
        End Select

        Try
            ' Late-bound addition: the text is read as a number, incremented and written back as
            ' text.
            lblCptErreur.Text += 1
            txtLogMateriel.AppendText(str & vbCrLf)

            ' The empty-code guard keeps the success string out of the transmission error log when
            ' it reaches this path because a counter label was not numeric.
            If chkErrorTrans.Checked AndAlso Not Err = "" Then LogErrorTrans(str)
        Catch
        End Try

        Return True
    End Function

#Region "Carte à puce"

    ''' <summary>
    ''' Builds a tooltip that lists the card number decoded under each coding letter, grouped by
    ''' blank lines.
    ''' </summary>
    Private Sub AjouterToolTipToutDecodage(ByVal sCarte As String)
        Dim str As String = String.Empty
        ' The "K" decoding serves as a probe: a result of "-2" means the card can't be decoded,
        ' and the tooltip is then set to empty text.
        Dim resDecode As String = Codage.DecodeCarte(sCarte, "K")

        If resDecode <> "-2" Then
            ' An exception from any one decoding keeps the lines built before it and drops the
            ' rest.
            Try
                str = "Liste des décodages possibles :"
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "K")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "V")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "W")
                str &= vbCrLf
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "A")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "B")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "C")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "D")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "E")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "F")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "G")
                str &= vbCrLf
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "P")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "Q")
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "R")
                str &= vbCrLf
                str &= vbCrLf & AjouterToolTipDecodage(sCarte, "Z")
            Catch ex As Exception

            End Try
        End If

        ToolTip1.SetToolTip(lblCarte, str)
        lblCarte.Refresh()

    End Sub

    ''' <summary>
    ''' Splits a decoding result into a 3-digit age and a 5-digit value. Values above 65525 are
    ''' brought back by 65525. For example, "01265530" gives age 12 and value 65530-65525=5, shown
    ''' as "K : 012 00005". A result shorter than 8 characters throws, and the caller catches it.
    ''' </summary>
    Private Function AjouterToolTipDecodage(ByVal sCarte As String, ByVal sCodage As String) As String
        Dim valeur As Integer
        Dim age As Integer

        Dim res As String = Codage.DecodeCarte(sCarte, sCodage)

        age = CInt(res.Substring(0, 3))
        valeur = res.Substring(3, 5) - IIf(CInt(res.Substring(3, 5)) > 65525, 65525, 0)

        Return sCodage & " : " & age.ToString("000") & " " & valeur.ToString("00000")

    End Function

    ''' <summary>
    ''' Runs on a worker thread and dispenses cards one at a time until _Escape is set. It also
    ''' stops after updDepiler.Value attempts unless continuous mode is ticked.
    ''' </summary>
    Private Sub DepileCJ()
        Dim i As Integer = 0
        Dim Err As String

        While Not _Escape
            i += 1

            ' Each attempt is reported through Erreur. Only an empty return string counts as a
            ' dispensed card.
            Err = _TransPic.DepilerCarte()
            ' Spaces the requests, so every iteration lasts at least one second.
            System.Threading.Thread.Sleep(1000)
            Erreur(Err, 0)

            If Err = "" Then CptCj()

            If Not chkDepileCJContinu.Checked AndAlso i >= updDepiler.Value Then Exit While
        End While

        'remet l'indicateur en place
        _Escape = False

        ' Hands the controls back to the user once the loop ends, whether it was stopped or ran
        ' out of attempts.
        ModeControlDepileCj()
    End Sub

    ''' <summary>
    ''' Re-enters itself on the UI thread when called from the dispensing thread, then adds one to
    ''' the dispensed-card label.
    ''' </summary>
    Private Sub CptCj()
        If Me.InvokeRequired Then
            Me.Invoke(New CptCjDelegate(AddressOf CptCj))
        Else
            lblCptDepileCj.Text = CInt(lblCptDepileCj.Text) + 1
        End If
    End Sub
    Private Delegate Sub CptCjDelegate()

    ''' <summary>
    ''' Restores the controls disabled during dispensing and hides the stop button. It marshals to
    ''' the UI thread like CptCj.
    ''' </summary>
    Private Sub ModeControlDepileCj()
        If Me.InvokeRequired Then
            Me.Invoke(New ModeControlDepileCjDelegate(AddressOf ModeControlDepileCj))
        Else
            grpPicMateriel.Enabled = True
            cmdPICEnvoyer.Enabled = True
            cmdArreterDepileCj.Visible = False

            Cursor.Current = Cursors.Default
        End If
    End Sub
    Private Delegate Sub ModeControlDepileCjDelegate()

    ''' <summary>
    ''' The first display choice uses the text display call. Any other choice builds a four-line
    ''' graphic frame: the two given lines go to positions 1 and 3, and blank lines go to 0 and 2.
    ''' </summary>
    Private Sub TransPic_Afficher(ByVal adr As Integer, ByVal ligne1 As String, ByVal ligne2 As String, Optional ByVal voyant As frmTransPIC.Voyant = frmTransPIC.Voyant.aucun)
        If cboAfficheur.SelectedIndex = 0 Then
            _TransPic.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, ligne1, ligne2, voyant)
        Else
            Dim infoPeriph As New VELRELIA.DriverPIC.AfficheurGraphique(adr, voyant)
            Dim l As New List(Of String)
            l.AddRange({"", ligne1, "", ligne2})
            _TransPic.AfficherGraphique(infoPeriph, l)
        End If
    End Sub

#End Region


#End Region

#Region "Changer"

    ''' <summary>
    ''' Pays out Value in chunks of at most LowestValue. Value is ByRef, so the caller sees the
    ''' amount still unpaid. It returns False on a fatal changer code or an exception.
    ''' </summary>
    Private Function ChangerCoinPayout(ByRef Value As Integer) As Boolean
        Dim ChangerPayoutValue As Integer
        Dim Payout As Long
        Dim LowestValue As Long

        Try
            If Not IsNothing(CoinInformation_Renamed) Then
                ' The cap is the first coin value times 10000 times 255. With no coin table, or a
                ' zero result, the line below sets the cap above Value so everything is requested
                ' in one call.
                LowestValue = CoinInformation_Renamed(0).Value * 10000 * 255
            End If
            If LowestValue = 0 Then LowestValue = Value + 1 'set LowestValue to dispense all if we don't have a lowest value

            Do Until Value < 1
                ' For example, Value 500 with a cap of 300 requests 300 and then 200.
                If Value > LowestValue Then Payout = LowestValue Else Payout = Value
                'Check to see if the device is busy
                If Not ChangerBusyValue Then
                    ChangerPayoutValue = ChangerValuePayout(Payout)
                    ' Codes -96, -97, -99 and -100 abort. Code 0 deducts the chunk. Any other code
                    ' leaves Value unchanged, so the same chunk is asked for again.
                    Select Case ChangerPayoutValue
                        Case -96, -97, -99, -100
                            Return False
                        Case 0
                            Value -= Payout
                    End Select
                End If
            Loop
            Return True
        Catch ex As Exception
            txtLogMonnayeur.AppendText(ex.Message & vbCrLf)
        End Try
    End Function

    ''' <summary>
    ''' Finds the numbered twin of a control inside grpInfosTubes. lblCoinCount with index 3 looks
    ''' for "lblCoinCount3", and indexes above 6 map to 6. If no match is found, the control passed
    ''' in is returned.
    ''' </summary>
    Private Function GetControl(ByVal ctrl As Control, ByVal index As Integer) As Control
        If index >= 6 Then index = 6
        Dim ctrlName As String = ctrl.Name.Substring(0, ctrl.Name.Length) & index.ToString

        For Each c As Control In grpInfosTubes.Controls
            If c.Name = ctrlName Then Return c
        Next c

        Return ctrl
    End Function

    ''' <summary>
    ''' Returns the index of the checked coin option, from 0 to 5, and writes that coin's tube count
    ''' into nbCoin. If no option is checked, it returns 0 and leaves nbCoin untouched.
    ''' </summary>
    Private Function GetCoinType(ByRef nbCoin As Integer) As Integer
        Dim ct As Integer = 0

        If optCoinValue0.Checked Then
            ct = 0
            nbCoin = VELRELIA.Conversion.Convert.ToInt(lblCoinCount0.Text)
        ElseIf optCoinValue1.Checked Then
            ct = 1
            nbCoin = VELRELIA.Conversion.Convert.ToInt(lblCoinCount1.Text)
        ElseIf optCoinValue2.Checked Then
            ct = 2
            nbCoin = VELRELIA.Conversion.Convert.ToInt(lblCoinCount2.Text)
        ElseIf optCoinValue3.Checked Then
            ct = 3
            nbCoin = VELRELIA.Conversion.Convert.ToInt(lblCoinCount3.Text)
        ElseIf optCoinValue4.Checked Then
            ct = 4
            nbCoin = VELRELIA.Conversion.Convert.ToInt(lblCoinCount4.Text)
        ElseIf optCoinValue5.Checked Then
            ct = 5
            nbCoin = VELRELIA.Conversion.Convert.ToInt(lblCoinCount5.Text)
        End If

        Return ct
    End Function

    ''' <summary>
    ''' An NRIc2 accepts a single enable call. Other changers get one enable byte per tube channel.
    ''' </summary>
    Private Sub EnableAllCoins(ByVal Enable As Boolean)
        Dim inhibitValue As Byte
        Dim enableValue As Byte
        Dim Channel As Integer
        Dim Start As Integer = 0

        Try
            'gestion monnayeur
            If TypeOf monnayeur Is NRIc2 Then
                CType(monnayeur, NRIc2).EnableCoins(Enable)
                txtLogMonnayeur.AppendText(IIf(Enable, "Accepte", "Refuse") & " pièces" & vbCrLf)
            Else
                ' Leaving here also skips updating ChangerInhibitedValue and the inhibited
                ' checkbox.
                If ApplicationClosing Or CoinInformation_Renamed Is Nothing Then Exit Sub

                ' Bit 1 is always set and bit 0 only when enabling, so the byte sent is &H3 to
                ' accept and &H2 to refuse.
                If Enable Then
                    enableValue = &H1
                    inhibitValue = &H2
                Else
                    enableValue = &H0
                    inhibitValue = &H2
                End If
                DeviceEnabled = False
                For Channel = Start To TubeCount_Renamed.Length - 1
                    Dim RetVal As Byte = &H0
                    RetVal = RetVal Or enableValue
                    RetVal = RetVal Or inhibitValue
                    If ChangerCoinEnable(Channel, RetVal) Then
                        ' Only channels with a nonzero coin value are logged on success. Failures
                        ' are logged for every channel.
                        If CoinInformation_Renamed(Channel).ValueInt <> 0 Then
                            txtLogMonnayeur.AppendText(IIf(Enable, "Accepte", "Refuse") & " pièce " & CoinInformation_Renamed(Channel).Value.ToString("0.00") & vbCrLf)
                        End If
                    Else
                        txtLogMonnayeur.AppendText("ERREUR pièce " & CoinInformation_Renamed(Channel).Value.ToString("0.00") & vbCrLf)
                    End If
                Next Channel
            End If
            ChangerInhibitedValue = Not Enable
            ' Shows the inhibited state only while the changer is online.
            chkInhibitedPiece.Checked = chkOnlinePiece.Checked AndAlso Not Enable
        Catch ex As Exception
            txtLogMonnayeur.AppendText(ex.Message & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Same scheme for notes: an NRIc2 gets one call, and other validators get one byte per note.
    ''' </summary>
    Private Sub EnableBill(ByVal Enable As Boolean)
        Dim EnableValue As Byte
        Dim DisableValue As Byte
        Dim ExtendedValue As Byte
        Dim Index As Short

        Try
            'gestion monnayeur
            If TypeOf monnayeur Is NRIc2 Then
                CType(monnayeur, NRIc2).EnableBills(Enable)
                txtLogMonnayeur.AppendText(IIf(Enable, "Accepte", "Refuse") & " billets" & vbCrLf)
            Else
                If ApplicationClosing Or NoteInformation_Renamed Is Nothing Then Exit Sub

                ValidatorEnabled = False
                If Enable Then
                    EnableValue = &H1
                    DisableValue = &H0
                    ' Accepting sends &H1 Or 8 = &H9. Refusing sends &H0.
                    ExtendedValue = 8  '8 = 1000 which is 10
                Else
                    EnableValue = &H0
                    DisableValue = &H0
                    ExtendedValue = &H0
                End If
                For Index = 0 To NoteInformation_Renamed.Length - 1
                    ' The note table is read up to the first zero value, and later entries are
                    ' ignored.
                    If NoteInformation_Renamed(Index).Value = 0 Then Exit For
                    Dim RetVal As Byte = &H0
                    RetVal = RetVal Or EnableValue
                    RetVal = RetVal Or DisableValue
                    RetVal = RetVal Or ExtendedValue
                    If ValidatorNoteEnable(CInt(Index), RetVal) Then
                        ' If the note value can't be formatted, the log falls back to the note
                        ' index.
                        Try
                            txtLogMonnayeur.AppendText(IIf(Enable, "Accepte", "Refuse") & " billet " & NoteInformation_Renamed(Index).Value.ToString("0.00") & vbCrLf)
                        Catch ex As Exception
                            txtLogMonnayeur.AppendText(IIf(Enable, "Accepte", "Refuse") & " billet " & Index & vbCrLf)
                        End Try
                    Else
                        Try
                            txtLogMonnayeur.AppendText("ERREUR Billet " & NoteInformation_Renamed(Index).Value.ToString("0.00") & vbCrLf)
                        Catch ex As Exception
                            txtLogMonnayeur.AppendText("ERREUR Billet " & Index & vbCrLf)
                        End Try
                    End If
                Next
            End If
            chkInhibitedBillet.Checked = chkOnlineBillet.Checked AndAlso Not Enable
        Catch ex As Exception
            txtLogMonnayeur.AppendText(ex.Message & vbCrLf)
        End Try
    End Sub

#Region "CB"

    ''' <summary>
    ''' Callable from any thread. Off the UI thread it re-invokes itself with the same arguments,
    ''' and it does nothing once the application is closing.
    ''' </summary>
    Public Sub LogEvent(ByVal tEvent As String, ByVal evtCode As Short)
        If Me.InvokeRequired Then
            'use a delegate to call this same method in the
            'context of the main thread
            Dim d As LogEventDelegate = New LogEventDelegate(AddressOf LogEvent)
            Me.Invoke(d, New Object() {tEvent, evtCode})
        Else
            If ApplicationClosing Then Exit Sub

            If tEvent.Length > 0 Then
                txtLogMonnayeur.AppendText(tEvent & vbCrLf)
            End If

            Select Case evtCode
                ' Event 2 means the device closed, so the open button and device selector become
                ' usable again.
                Case 2 'device closed for some reason
                    cmdMonnayeurOpen.Enabled = True
                    cboMonnayeurSelect.Enabled = True
            End Select
        End If
    End Sub

#End Region

#Region "Enregistrement"

    ''' <summary>
    ''' Thread entry point with an Object parameter. The amount arrives boxed and is cast back to
    ''' Integer before the recording request.
    ''' </summary>
    Private Sub EnregistrementThread(ByVal mnt As Object)
        Me.CB.DemandeEnregistrement(CType(mnt, Integer))
    End Sub

#End Region

#End Region

#Region "CB"

    ''' <summary>
    ''' Turns all card-terminal command controls on or off together.
    ''' </summary>
    Private Sub ModeControlCB(ByVal Saisie As Boolean)
        cmdCBEnvoyer.Enabled = Saisie
        optCBAnnuler.Enabled = Saisie
        optCBConsulteParam.Enabled = Saisie
        optCBDateHeure.Enabled = Saisie
        optCBEtat.Enabled = Saisie
        optCBEtatTelecollecte.Enabled = Saisie
        optCBReboot.Enabled = Saisie
        optCBSolvabilite.Enabled = Saisie
        optCBTelecollecte.Enabled = Saisie
    End Sub

#End Region

#Region "Biom"
    Private Sub ModeControlBiom(ByVal Saisie As Boolean)
        ' Sending needs input to be allowed and either the COM close button or the PIC group to be
        ' enabled.
        cmdBiomEnvoyer.Enabled = Saisie AndAlso (cmdBiomCloseCOM.Enabled Or grpBiomPIC.Enabled)

        ' Repaints the tab before the cursor changes, so the new button state is visible during
        ' the wait.
        Me.tabPageBiometrie.Refresh()

        If Saisie = False Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub
#End Region


#Region "PDA"

    ''' <summary>
    ''' Returns the address (column 1) of the first grid row whose type (column 2) is Biom, or 0 if
    ''' no such row exists. Rows with an empty address or type are skipped before the type
    ''' comparison.
    ''' </summary>
    Private Function GetAdrBiom() As Integer
        Dim adr As Integer

        If GridPic.Rows.Count > 0 Then
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In GridPic.Rows
                If row.Cells.Item(1).Text <> "" AndAlso row.Cells.Item(2).Text <> "" AndAlso row.Cells.Item(2).Value = VELRELIA.GridPIC.GridPic.TypePeriph.Biom Then
                    adr = CInt(row.Cells.Item(1).Value)   'adresse
                    Return adr
                End If
            Next
        End If
        Return 0
    End Function

    Private Sub InitVersionPDA()
        Dim fichiers() As String
        Dim f As String

        cboPdaVersion.Items.Clear()
        ' Each "InstallPda_X.exe" in the current directory adds "X" to the list. The last file
        ' returned is preselected.
        fichiers = Directory.GetFiles(Environment.CurrentDirectory, "InstallPda_*.exe")
        For Each f In fichiers
            cboPdaVersion.Items.Add(Path.GetFileNameWithoutExtension(f).Replace("InstallPda_", ""))
        Next
        If cboPdaVersion.Items.Count > 0 Then cboPdaVersion.SelectedIndex = cboPdaVersion.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Connected enables install and send and starts transfer monitoring. Disconnected resets the
    ''' device labels to "-" and stops monitoring.
    ''' </summary>
    Private Sub ModeControlPDA(ByVal Connect As Boolean)
        If Connect Then
            cmdPdaInstall.Enabled = True
            cmdPdaSendFile.Enabled = True
            imgPDA.Image = My.Resources.PdaOK
            lblPdaEtat.ForeColor = Color.Green
            StartVisuTrans()
        Else
            lblPdaEtat.Text = "DÉCONNECTÉ"
            lblPdaNom.Text = "-"
            lblPdaModele.Text = "-"
            lblPdaVersion.Text = "-"
            cmdPdaInstall.Enabled = False
            cmdPdaSendFile.Enabled = False
            imgPDA.Image = My.Resources.PdaKO
            lblPdaEtat.ForeColor = Color.Red
            StopVisuTrans()
        End If
    End Sub

    Private Function SendFileToPDA() As Boolean
        Dim r As Boolean
        Dim DeviceApplication As String = "bdd_ts_pda.xml"
        Dim DeviceConfig As String = "TSPda.xml"

        r = False

        ' Both files must exist before the device is contacted, so a missing file never leaves the
        ' PDA half updated by this method.
        If Not File.Exists(Environment.CurrentDirectory & "\" & DeviceApplication) Then
            txtLogPDA.AppendText("Le fichier de données '" & DeviceApplication & "' est introuvable" & vbCrLf)
            Return False
        End If
        If Not File.Exists(Environment.CurrentDirectory & "\" & DeviceConfig) Then
            txtLogPDA.AppendText("Le fichier de configuration '" & DeviceConfig & "' est introuvable" & vbCrLf)
            Return False
        End If

        ' The PDA timer is paused during the transfer, and 500 ms pass before the device is
        ' opened. The timer restarts after the try block, even when an exception occurred.
        tmrPDA.Stop()
        Thread.Sleep(500)

        Dim dev As New CEDevice

        Try
            If Not dev.IsAppareilPresent Then
                txtLogPDA.AppendText("Veuillez vérifier la connexion de votre PDA à votre ordinateur" & vbCrLf)
            Else
                dev.Connecter()

                If dev.IsConnecte Then
                    dev.EnvoyerFichierVersPDA(Environment.CurrentDirectory & "\" & DeviceApplication, DeviceApplication, True)
                    dev.EnvoyerFichierVersPDA(Environment.CurrentDirectory & "\" & DeviceConfig, DeviceConfig, True)

                    ' True only when the connection succeeded and both sends returned without an
                    ' exception.
                    r = True
                Else
                    txtLogPDA.AppendText("Veuillez vérifier la connexion de votre PDA à votre ordinateur" & vbCrLf)
                End If

                ' Disconnects after every connection attempt, whether or not it connected.
                dev.Deconnecter()
            End If
        Catch ex As Exception
            txtLogPDA.AppendText(ex.Message & vbCrLf)
        End Try

        tmrPDA.Start()

        Return r
    End Function

#End Region

#Region "Calcul Monnayeur"

    ''' <summary>
    ''' Sums coins in hundredths: count times value times 100. For example, 10 coins of 0.50 add
    ''' 500.
    ''' </summary>
    Private Sub CalculMonnayeurMontantTotal()
        Dim i As Integer
        Dim cptcoin As Integer
        Dim Total As Integer


        For i = 0 To TubeCount_Renamed.Length - 1
            ' Only tubes flagged with new data are counted, except that every tube is counted for
            ' an NRIc2. The total therefore covers just the tubes refreshed in this call.
            If (TubeCount_Renamed(i).NewData = True OrElse TypeOf monnayeur Is NRIc2) Then
                cptcoin = TubeCount_Renamed(i).Count
                Total += cptcoin * (CoinInformation_Renamed(i).Value * 100)
                GetControl(lblCoinCount, i).Text = cptcoin
                ' Clearing both flags stops the same reading from being shown again until the
                ' changer reports new data.
                CoinInformation_Renamed(i).NewData = False
                TubeCount_Renamed(i).NewData = False
                ' The label is rewritten inside the loop, so it keeps the running sum. It stays
                ' unchanged when no tube qualifies.
                lblMntTotal.Text = "Total : " & VELRELIA.Conversion.Convert.AmountToDecimal(Total) & " " & Environnement.GetCurrencySymbol()
                lblMntTotal.Visible = True
            End If
        Next

    End Sub

#End Region

End Class
