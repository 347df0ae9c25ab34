' Drives the equipment test screen: a coin changer with bill validator, a bank-card terminal (CB),
' a portable reader and the biometric port. The coin changer has two paths. An NRIc2 object has
' its own connect and payout methods. Any other device goes through shared routines (ChangerClose,
' Payout3, EnableAllCoins…) whose state lives in flags and arrays such as CoinCredit,
' CoinDeposit_Renamed and CoinInformation_Renamed. The tmrMonnaie timer polls that shared state,
' drains the message queue into the log, and refreshes labels and button states. Card-terminal and
' reader events may arrive off the UI thread, so each handler re-invokes itself on the form thread
' before touching controls.
Imports Verif2.Global
Imports System.Threading
Imports LectCode2MHz
Imports VELRELIA.Global
Imports VELRELIA
Imports VELRELIA.Biom
Imports VELRELIA.CAD30

Partial Public Class frmMain
    Inherits Form

#Region "Monnayeur"

    ''' <summary>
    ''' Ferme le flux de communication avec l'équipement
    ''' </summary>
    Private Sub cmdMonnayeurClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonnayeurClose.Click

        ' On attend...
        Cursor.Current = Cursors.WaitCursor

        ' The NRIc2 branch only resets the display and its own connection, while the other branch
        ' also clears CoinCredit and the shared busy, inhibit and closing flags.
        If TypeOf monnayeur Is NRIc2 Then

            ' Deconnexion is only attempted when IsConnected is true; when it is false the Else
            ' branch still logs the closing error.
            If CType(monnayeur, NRIc2).IsConnected AndAlso CType(monnayeur, NRIc2).Deconnexion() Then
                txtLogMonnayeur.AppendText("Commnunication arrêté avec le monnayeur" & vbNewLine)
                lblMonnayeurMnt.Text = "0,00"
                lblCoinCount0.Text = "0"
                lblCoinCount1.Text = "0"
                lblCoinCount2.Text = "0"
                lblCoinCount3.Text = "0"
                lblCoinCount4.Text = "0"
                lblCoinCount5.Text = "0"
                chkTubeFull0.Enabled = False
                chkTubeFull1.Enabled = False
                chkTubeFull2.Enabled = False
                chkTubeFull3.Enabled = False
                chkTubeFull4.Enabled = False
                chkTubeFull5.Enabled = False
                chkOnlinePiece.Checked = False
                chkOnlineBillet.Checked = False
                chkInhibitedBillet.Checked = False
                chkInhibitedPiece.Checked = False
                cmdMonnayeurRetour.Enabled = False
                cmdMonnayeurAnnuler.Enabled = False
                cmdMonnayeurReset.Enabled = False
                cmdBilletReset.Enabled = False
                cmdMonnayeurInhibe.Enabled = False
                cmdMonnayeurInhibe.BackColor = Color.Red
            Else
                txtLogMonnayeur.AppendText("Erreur lors de la fermeture" & vbNewLine)
            End If

        Else

            ' Si le flux est déjà fermé on sort direct
            If chkOnlinePiece.Checked = False AndAlso chkOnlineBillet.Checked = False Then
                ' The online checkboxes are set by the timer from ChangerIsOnline and
                ' ValidatorIsOnline, so both unchecked means neither device answers; leaving here
                ' skips the Open/Close button and selector updates at the end.
                Exit Sub
            End If

            ' #### On desactive tout les monnayage
            EnableAllCoins(False)
            ' Coins and bills are inhibited before the link is closed, so nothing more is accepted
            ' while the devices go down.
            EnableBill(False)

            ' Both closing flags stay raised for the whole close and are cleared at the end of
            ' this branch, whichever way ChangerClose went.
            ChangerClosing = True
            ValidatorClosing = True

            ' The validator is closed only when the changer closed successfully; on failure both
            ' stay open and only the error is logged.
            If ChangerClose() Then

                ' #### Fermeture du validateur de billet
                ValidatorClose()

                txtLogMonnayeur.AppendText("Commnunication arrêté avec le monnayeur" & vbNewLine)
                lblMonnayeurMnt.Text = "0,00"
                CoinCredit = 0
                lblCoinCount0.Text = "0"
                lblCoinCount1.Text = "0"
                lblCoinCount2.Text = "0"
                lblCoinCount3.Text = "0"
                lblCoinCount4.Text = "0"
                lblCoinCount5.Text = "0"
                cmdMonnayeurRetour.Enabled = False
                cmdMonnayeurAnnuler.Enabled = False
                cmdMonnayeurReset.Enabled = False
                cmdBilletReset.Enabled = False
                cmdMonnayeurInhibe.Enabled = False
                cmdMonnayeurInhibe.BackColor = Color.Red

                ' Runs after the counters and buttons are reset, once both devices are closed.
                InitialiseMonnayeur()

            Else

                txtLogMonnayeur.AppendText("Erreur lors de la fermeture" & vbNewLine)

            End If

            ' Pending window messages are processed before the busy, inhibit and closing flags are
            ' cleared.
            Application.DoEvents()

            ' Remise à zéro de la variable d'inhibition et busy
            ChangerPayoutBusyValue = False
            ' Inhibit flags are cleared so the timer shows both devices as not inhibited on its
            ' next tick.
            ChangerInhibitedValue = False
            ValidatorInhibitedValue = False

            ChangerClosing = False
            ValidatorClosing = False

        End If

        ' Reached on both paths, even after a failed close, so Open is re-enabled and the device
        ' selector unlocked regardless of the outcome.
        cmdMonnayeurOpen.Enabled = True
        cmdMonnayeurClose.Enabled = False

        cboMonnayeurSelect.Enabled = True

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Permet de sortire le nombre de pièces désiré
    ''' </summary>
    Private Sub cmdMonnayeurRetour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonnayeurRetour.Click

        ' Skipped while a device callback is being processed, the same guard the timer uses.
        If Not ProcessingCallBack Then

            ' On recupère la denomination la plus basse pour rendre la monnaie
            Dim iRet As Integer = 0
            Dim tubeSel As Integer
            ' GetCoinType returns a tube index and writes that tube's coin count into iRet by
            ' reference. Example: the spinner asks for 5 and the tube holds 3, so the spinner is
            ' lowered to 3 and 3 coins are paid out.
            tubeSel = GetCoinType(iRet)

            ' An empty tube gives iRet = 0 and no payout is requested.
            If iRet = 0 Then Exit Sub

            ' Si il y en a plus que ce qu'il y a de pièces on les remets toutes
            If spnNbCoinReturn.Value > iRet Then spnNbCoinReturn.Value = iRet

            ' The button is disabled for the duration of the payout call to block a second click,
            ' then re-enabled whatever the payout returned.
            cmdMonnayeurRetour.Enabled = False

            If TypeOf monnayeur Is NRIc2 Then
                CType(monnayeur, NRIc2).Payout(tubeSel, Convert.ToInt32(spnNbCoinReturn.Value))
            Else
                Payout3(tubeSel, Convert.ToInt32(spnNbCoinReturn.Value))
            End If

            cmdMonnayeurRetour.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' On remet tout a zéro et l'on éjecte tout
    ''' </summary>
    Private Sub cmdMonnayeurAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonnayeurAnnuler.Click

        ' Or evaluates both flags, and either one set cancels the refund.
        If ProcessingCallBack Or ApplicationClosing Then Exit Sub

        cmdMonnayeurAnnuler.Enabled = False

        ' Initialisation
        Dim NewCount As Integer, TubeSel As Integer, iNewCount As Integer
        Dim bOK As Boolean = False

        ' On sauvegarde de la valeur du déclancheur de retour
        iNewCount = spnNbCoinReturn.Value

        ' Every radio of the tubes group whose name starts with optCoinValue, except
        ' optCoinValue6, is visited in Controls order, and each non-empty tube is emptied.
        For Each ctrRB As Control In grpInfosTubes.Controls

            ' On recupère la valeur de tube 
            If TypeOf ctrRB Is RadioButton Then

                If ctrRB.Name.StartsWith("optCoinValue") AndAlso (Not ctrRB.Name.Equals("optCoinValue6")) Then

                    Try

                        ' Find(...)(0) throws when no matching lblCoinCount label exists, and the
                        ' empty Catch then silently skips that tube.
                        Dim ctrLB As Label = grpInfosTubes.Controls.Find("lblCoinCount" & ctrRB.Name.Replace("optCoinValue", ""), True)(0)

                        ' Each tube's radio is checked in turn before GetCoinType is called, so
                        ' the last processed radio stays checked once the loop ends.
                        CType(ctrRB, RadioButton).Checked = True

                        TubeSel = GetCoinType(NewCount)

                        ' A tube with zero coins requests no payout, and NewCount keeps its last
                        ' value into the next iteration only until GetCoinType overwrites it.
                        If NewCount > 0 Then

                            If TypeOf monnayeur Is NRIc2 Then
                                bOK = CType(monnayeur, NRIc2).Payout(TubeSel, NewCount)

                                ' On the NRIc2 path the inserted total is cleared after each tube
                                ' payout, so the displayed amount drops to zero on the next tick.
                                monnayeur.Mnt.TotalInsere = 0D

                            Else
                                bOK = Payout3(TubeSel, NewCount)
                            End If

                        End If

                    Catch ex As System.Exception
                    End Try

                End If

            End If

        Next

        ' Et l'on remet la valeure de déclanchement de retour au montant initial
        spnNbCoinReturn.Value = iNewCount

        cmdMonnayeurAnnuler.Enabled = True

    End Sub

    ''' <summary>
    ''' A double click clears the displayed credit and the credit counters without paying anything
    ''' out.
    ''' </summary>
    Private Sub lblMonnayeurMnt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMonnayeurMnt.DoubleClick

        ' Both the credit and its integer form are cleared so they stay consistent with each
        ' other.
        CoinCredit = 0 : CoinCreditInt = 0
        lblMonnayeurMnt.Text = "0,00"

        If TypeOf monnayeur Is NRIc2 Then
            monnayeur.Mnt.TotalInsere = 0D
        End If

    End Sub

    ''' <summary>
    ''' permet d'inhiber le monnayeur puis de l'activer
    ''' </summary>
    Private Sub cmdMonnayeurInhibe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonnayeurInhibe.Click

        ' The button colour holds the state: Lime means accepting and Red means inhibited, and
        ' both close paths leave it Red.
        If cmdMonnayeurInhibe.BackColor = Color.Lime Then

            EnableAllCoins(False)
            EnableBill(False)
            cmdMonnayeurInhibe.BackColor = Color.Red

        Else

            EnableAllCoins(True)
            EnableBill(True)
            cmdMonnayeurInhibe.BackColor = Color.Lime

        End If

    End Sub

    ''' <summary>
    ''' Resets the changer, then zeroes every tube counter, the credit and the payout counters;
    ''' unlike the other resets it also clears lblCoinCount6.
    ''' </summary>
    Private Sub cmdMonnayeurReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If ChangerIsOnline() Then

                Cursor.Current = Cursors.WaitCursor

                ' Lets the wait cursor appear before the reset call blocks the UI thread.
                Application.DoEvents()

                ' On fait un reset
                ChangerReset()

                ' On remet à zéro toutes les pièces 
                For i As Integer = 0 To TubeCount_Renamed.Length - 1
                    ' Zeroes each entry of TubeCount_Renamed over its full length, whatever number
                    ' of tubes was reported.
                    TubeCount_Renamed(i).Count = 0
                Next i
                CoinCredit = 0
                CoinCreditInt = 0
                PayoutCoin = 0
                PayoutCoinInt = 0

                ' Et le label associer
                lblCoinCount0.Text = "0"
                lblCoinCount1.Text = "0"
                lblCoinCount2.Text = "0"
                lblCoinCount3.Text = "0"
                lblCoinCount4.Text = "0"
                lblCoinCount5.Text = "0"
                lblCoinCount6.Text = "0"

                Cursor.Current = Cursors.Default

            Else
                txtLogMateriel.AppendText("Changer is Offline" & vbNewLine)
            End If
        Catch ex As System.Exception
            ' Errors from the reset are written to the hardware log, not to the coin-changer log.
            txtLogMateriel.AppendText(ex.Message & vbNewLine)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the bill validator only when it reports online; no credit or counter is touched here.
    ''' </summary>
    Private Sub cmdBilletReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If ValidatorIsOnline() Then

                Cursor.Current = Cursors.WaitCursor

                ' Lets the wait cursor appear before the reset call blocks the UI thread.
                Application.DoEvents()

                ' On fait un reset
                ValidatorReset()

                Cursor.Current = Cursors.Default

            Else
                txtLogMateriel.AppendText("Bill Validator is offline" & vbNewLine)
            End If
        Catch ex As System.Exception
            txtLogMateriel.AppendText(ex.Message & vbNewLine)
        End Try

    End Sub

    ''' <summary>
    ''' Picks the device type, its picture and which controls apply from the selected index.
    ''' </summary>
    Private Sub cboMonnayeurSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMonnayeurSelect.SelectedIndexChanged

        ' Je ne sais pas si cela vas poser des problemes.
        chkTubeFull.Text = "Plein"

        ' Index 0 and 1 map to two devices, and any other index, including -1 when nothing is
        ' selected, falls to NriC2.
        If cboMonnayeurSelect.SelectedIndex() = 0 Then
            imgMonnayeur.Image = My.Resources.RR6_HD
            TypeDevice = TypeMonnayeur.ComesteroRR6
        ElseIf cboMonnayeurSelect.SelectedIndex() = 1 Then
            imgMonnayeur.Image = My.Resources.guardian
            TypeDevice = TypeMonnayeur.CoincoGuardian6000
        Else
            imgMonnayeur.Image = My.Resources.nriC2
            TypeDevice = TypeMonnayeur.NriC2

            ' For NriC2 the full checkbox is relabelled Cashbox; the other devices keep the Plein
            ' label set above.
            chkTubeFull.Text = "Cashbox"

        End If

        ' Petite mise a jour de l'interface pour chaque monnayeur
        cmdMonnayeurReset.Visible = Not (TypeDevice = TypeMonnayeur.NriC2)
        ' The reset buttons and the fill and busy indicators are hidden for NriC2 and shown for
        ' the other devices, all following the changer reset button's visibility.
        cmdBilletReset.Visible = cmdMonnayeurReset.Visible
        chkTubeFillPiece.Visible = cmdMonnayeurReset.Visible
        chkDeviceBusyPiece.Visible = cmdMonnayeurReset.Visible
        chkDeviceBusyBillet.Visible = cmdMonnayeurReset.Visible
        chkPayoutBusyPiece.Visible = cmdMonnayeurReset.Visible

        ' Tube captions stay as ??? until the timer receives NewData for that tube and writes its
        ' value.
        optCoinValue0.Text = "???"
        optCoinValue1.Text = "???"
        optCoinValue2.Text = "???"
        optCoinValue3.Text = "???"
        optCoinValue4.Text = "???"
        optCoinValue5.Text = "???"
        lblCoinCount0.Text = "0"
        lblCoinCount1.Text = "0"
        lblCoinCount2.Text = "0"
        lblCoinCount3.Text = "0"
        lblCoinCount4.Text = "0"
        lblCoinCount5.Text = "0"

    End Sub

    Private Sub tmrMonnaie_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMonnaie.Tick

        ' Each tick, in order, drains queued messages, re-applies enabling, reflects device flags,
        ' handles an escrow cancel, merges new coin deposits into the tube labels, relabels tubes
        ' with new data, then shows the total and online state.
        Dim lIndex As Integer, I As Short, K As Integer

        Try

            ' On decode les messages de fifo monnayeur
            If (ApplicationClosing Or ProcessingCallBack) Then Exit Sub

            ' The queue is locked while drained because it is shared with the code that fills it.
            SyncLock listMessages
                If (listMessages.Count > 0) Then
                    ' The For bound is read once, so exactly the messages present at the start are
                    ' dequeued. Example: Count = 3 gives three Dequeue calls.
                    For K = 0 To listMessages.Count - 1
                        txtLogMonnayeur.AppendText(listMessages.Dequeue & vbCrLf)
                    Next
                End If
            End SyncLock

            ' Gestion de l'état d'activation/desactivation 
            If ValidatorEnabled Then EnableBill(True)

            ' Enabling is re-applied on every tick while the flags stay set, not only when they
            ' change.
            If DeviceEnabled Then EnableAllCoins(True)

            ' The buttons are enabled while either device is online but never disabled here; the
            ' close routine disables them.
            If chkOnlinePiece.Checked OrElse chkOnlineBillet.Checked Then
                cmdMonnayeurClose.Enabled = True
                cmdMonnayeurRetour.Enabled = True
                cmdMonnayeurReset.Enabled = True
                cmdBilletReset.Enabled = True
            End If

            ' On met a jour des variables
            chkDeviceBusyPiece.Checked = ChangerBusyValue
            chkPayoutBusyPiece.Checked = ChangerPayoutBusyValue
            chkInhibitedPiece.Checked = ChangerInhibitedValue
            chkDeviceBusyBillet.Checked = ValidatorBusyValue
            chkInhibitedBillet.Checked = ValidatorInhibitedValue

            ' Cancel is allowed only when the changer is neither busy nor paying out, is online,
            ' and the display is not 0,00. That text depends on the culture-formatted total
            ' written later in this tick, so it reflects the previous tick. Example: display 1,50,
            ' not busy, online → enabled.
            cmdMonnayeurAnnuler.Enabled = ((Not (CBool(chkDeviceBusyPiece.Checked) OrElse (CBool(chkPayoutBusyPiece.Checked)))) AndAlso chkOnlinePiece.Checked AndAlso (Not lblMonnayeurMnt.Text = "0,00"))

            ' When escrow cancel is pressed, the bill credit is merged into the coin credit and
            ' Cancel is triggered so the whole amount is returned in coins.
            If EscrowPressed Then
                ' Si l'on annule, on reporte les valeurs d'ecrow toujours en cours dans les credit
                If (CoinCredit > 0) Or (BillCredit > 0) Then

                    ' On ajoute le montant de l'EScrow avant qu'il soit retourné
                    CoinCredit += BillCredit
                    ' The bill credit is cleared once merged, so it is not counted twice in the
                    ' displayed total.
                    BillCredit = 0

                    ' On fait un retour penalisant à notre convenance
                    lIndex = CInt(CoinCredit * 100)

                    ' PerformClick runs the Cancel handler at once, but only if the button can be
                    ' selected, so the enable rule computed above decides whether the refund
                    ' happens.
                    cmdMonnayeurAnnuler.PerformClick()

                End If

                ' Pending escrow is handed to ValidatorEscrow with tube 0 and then cleared.
                If EscrowCredit > 0 Then

                    Dim Tube As Integer = 0

                    ValidatorEscrow(Tube)
                    EscrowCredit = 0

                End If

                ' The flag is cleared so each escrow press is handled on a single tick.
                EscrowPressed = False

            End If

            ' Nothing coin-related is refreshed until the changer has reported at least one coin
            ' type.
            If CoinTypeCount > 0 Then

                ' Each deposit counter is added to its tube label and then zeroed. Example: label
                ' 4 with 2 new coins becomes 6, and the counter goes back to 0.
                For I = 0 To CoinDeposit_Renamed.Length - 1

                    With GetControl(lblCoinCount, I)

                        ' An empty label is seeded with 0, and its pending deposits wait for the
                        ' next tick.
                        If Len(.Text) = 0 Then

                            .Text = "0"

                        Else

                            ' Labels showing cashbox are skipped and their deposit counter is left
                            ' untouched. Any other non-numeric text is replaced by 0 and its
                            ' deposits are dropped.
                            If .Text <> "cashbox" Then
                                .Text = IIf(IsNumeric(.Text), (CDbl(.Text) + CoinDeposit_Renamed(I).Count()).ToString, "0")
                                CoinDeposit_Renamed(I).Count = 0
                            End If

                        End If

                    End With

                Next

                ' Mise à jour du montant total du monnayeur
                CalculMonnayeurMontantTotal()

                ' Only tubes flagged NewData are relabelled, and the flag is cleared afterwards,
                ' so each update is applied once.
                For I = 0 To CoinInformation_Renamed.Length - 1

                    If CoinInformation_Renamed(I).NewData Then

                        Dim bVisible As Boolean = CoinInformation_Renamed(I).Visible()

                        ' A zero value shows Free and stays selectable when Type is 2; otherwise
                        ' it shows N/A and both its radio and its count are disabled.
                        If CoinInformation_Renamed(I).Value = 0 Then
                            If CoinInformation_Renamed(I).Type = 2 Then
                                GetControl(optCoinValue, I).Text = "Free"
                                GetControl(optCoinValue, I).Enabled = True
                            Else
                                GetControl(optCoinValue, I).Text = "N/A"
                                GetControl(optCoinValue, I).Enabled = False
                                GetControl(lblCoinCount, I).Enabled = False
                            End If
                        Else
                            GetControl(optCoinValue, I).Text = CoinInformation_Renamed(I).Value.ToString("0.00")
                            GetControl(optCoinValue, I).Enabled = True
                        End If

                        ' Route 1 shows the tube count; any other route shows cashbox, which the
                        ' deposit merge above then leaves alone.
                        If CoinInformation_Renamed(I).Route = 1 Then
                            GetControl(lblCoinCount, I).Text = CoinInformation_Renamed(I).Count.ToString
                            GetControl(lblCoinCount, I).Enabled = True
                        Else
                            GetControl(lblCoinCount, I).Text = "cashbox"
                            GetControl(lblCoinCount, I).Enabled = False
                        End If

                        ' On dit que l'on a traité la nouveauté pour ce tube
                        CoinInformation_Renamed(I).NewData = False

                    End If

                Next

                ' On autorisera le retour de la whisky dans le cas ou le système monnayeur envoie un retour via ses propres boutons
                If Not cmdMonnayeurRetour.Enabled AndAlso ChangerBusyValue Then
                    ' A busy changer with Return disabled re-enables Return, covering payouts
                    ' started from the device's own buttons.
                    cmdMonnayeurRetour.Enabled = True
                End If

            End If

            ' ##########################################################################################
            ' # Mise à jour du montant affiché = Pièces + Billet + Escrow
            ' ##########################################################################################
            lblMonnayeurMnt.Text = (CoinCredit + BillCredit + EscrowCredit).ToString("0.00")

            ' These checkboxes drive the button enabling on the next tick and the early exit of
            ' the close routine.
            chkOnlinePiece.Checked = ChangerIsOnline()
            chkOnlineBillet.Checked = ValidatorIsOnline()

            ' The device can only be changed while Open is enabled, i.e. while no device is open.
            cboMonnayeurSelect.Enabled = cmdMonnayeurOpen.Enabled

        Catch ex As System.Exception
            ' Any exception is logged and the tick ends; the next tick starts again from the top.
            txtLogMonnayeur.AppendText(ex.Message & vbNewLine)
        End Try

    End Sub

#End Region

#Region "Carte Bleue"

    ''' <summary>
    ''' Stores only the port number, with the COM prefix removed, in the configuration.
    ''' </summary>
    Private Sub cboCOMCarteBleue_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCOMCarteBleue.SelectedValueChanged
        ' Enregistre la valeur du port COM sélectionné
        ConfigEVROTEC("iKSKPortComCAD30") = cboCOMCarteBleue.Text.Replace("COM", "")
    End Sub

    ''' <summary>
    ''' The first checked radio of grpCB selects which request is sent to the card terminal.
    ''' </summary>
    Private Sub cmdCBEnvoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCBEnvoyer.Click

        Cursor.Current = Cursors.WaitCursor

        ' Controls stay disabled until a reply arrives; CB_Erreur and CB_EtatCAD30 call
        ' ModeControlCB(True) to enable them again.
        ModeControlCB(False)
        ' Forces a repaint so the disabled state shows before the request blocks.
        tabPageCB.Refresh()

        Try

            Dim ctrl As Control

            For Each ctrl In grpCB.Controls

                If TypeOf ctrl Is RadioButton Then

                    If CType(ctrl, RadioButton).Checked Then

                        Select Case ctrl.Name

                            ' Exit For after each request ensures one request per click.
                            Case "optCBTelecollecte"

                                ' Lancement de la télécollecte
                                CB.DemandeTelecollecte()

                                Exit For

                            Case "optCBEtatTelecollecte"

                                ' Interroge sur les informations de la dernière télécollecte
                                CB.DemandeEtatTelecollecte()

                                Exit For

                            ' Amounts are in cents, so 100 asks solvency for 1 €; the reply
                            ' arrives in CB_EtatCAD30, which disables Abandon again.
                            Case "optCBSolvabilite"

                                ' Demande la Solvabilité, appel callback EtatCAD30
                                CB.DemandeSolvabilite(100, True)

                                ' Bouton Abandon Actif
                                cmdAbandon.Enabled = True

                                Exit For

                            Case "optCBEnregistrer"

                                ' Demande Enregistrement Paiement
                                CB.DemandeEnregistrement(100)

                                Exit For

                            ' A registration with amount 0 is sent to cancel the previous
                            ' registration.
                            Case "optCBAnnuler"

                                ' Demande Enregistrement Paiement pour annuler l'enregistrement précédent
                                CB.DemandeEnregistrement(0)

                                Exit For

                            Case "optCBEtat"

                                ' Interroge sur l'état de l'automate Carte Bancaire
                                CB.DemandeEtatCAD30()

                                Exit For

                            Case "optCBDateHeure"

                                ' Met à jour la date et l'heure
                                CB.DemandeMiseAHeure(System.DateTime.Now)

                                Exit For

                            Case "optCBConsulteParam"

                                ' Demande la consultation des paramètres de l'automate
                                CB.DemandeConsultation()

                                Exit For

                            Case "optCBReboot"

                                ' Demande le reboot de l'automate Carte Bancaire
                                If (MessageBox.Show("Cette opération peut durer 1 à 2 minutes." & vbCrLf & vbCrLf & _
                                                    "Voulez-vous continuer ?", "Redémarrage de l'Automate Cartes Bancaire", _
                                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) _
                                    Then
                                    ' The reboot is sent only after the user confirms with Yes.
                                    CB.DemandeReboot()
                                    Exit For
                                End If

                        End Select

                    End If

                End If

            Next ctrl

        Catch ex As System.Exception

            ' Request failures are logged in the card log; the cursor is restored in Finally on
            ' every path.
            txtLogCB.AppendText(ex.Message & vbNewLine)

        Finally

            Cursor.Current = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Terminal events can be raised off the UI thread, so each handler re-invokes itself on the
    ''' form thread through Invoke, which waits for it, before writing to controls.
    ''' </summary>
    Private Sub CB_Afficheur(ByVal sender As Object, ByVal e As VELRELIA.CAD30.AfficheurEventArgs) Handles CB.Afficheur

        If Me.InvokeRequired Then
            Me.Invoke(New VELRELIA.CAD30.CAD30.AfficheurHandler(AddressOf CB_Afficheur), New Object() {sender, e})
        Else
            txtAfficheurCB.Text = e.OriginalText
        End If

    End Sub

    ''' <summary>
    ''' An error ends the pending request and re-enables the card controls.
    ''' </summary>
    Private Sub CB_Erreur(ByVal sender As Object, ByVal e As VELRELIA.CAD30.InfosEventArgs) Handles CB.Erreur

        If Me.InvokeRequired Then
            Me.Invoke(New VELRELIA.CAD30.CAD30.ErreurHandler(AddressOf CB_Erreur), New Object() {sender, e})
        Else
            txtLogCB.AppendText(e.InfosMessage & vbNewLine)
            ModeControlCB(True)
        End If

    End Sub

    Private Sub CB_EtatCAD30(ByVal sender As Object, ByVal e As VELRELIA.CAD30.EtatCAD30EventArgs) Handles CB.EtatCAD30

        If Me.InvokeRequired Then
            Me.Invoke(New VELRELIA.CAD30.CAD30.EtatCAD30Handler(AddressOf CB_EtatCAD30), New Object() {sender, e})
        Else

            ' Sur réponse Carte Bleue OK
            Select Case e.Demande

                ' A solvency reply closes the Abandon window whatever its result.
                Case VELRELIA.CAD30.DemandeCAD30.NumDemande.Solvabilite

                    cmdAbandon.Enabled = False

                    ' Only an OK reply with a completed solvency moves on to registration; any
                    ' other result re-enables the controls.
                    If e.Etat = VELRELIA.CAD30.EMVBase.CREtat.OK AndAlso e.Solvabilite.SolvabiliteAboutie Then

                        ' Registration runs on its own thread so this handler returns to the UI
                        ' loop; Start passes the amount in cents as the thread argument.
                        Dim thrCBEnreg As New Threading.Thread(AddressOf EnregistrementThread)

                        ' Credit cards register 100 cents (1 €); any other card type registers 0
                        ' for the history.
                        If e.Solvabilite.TypeCarte = VELRELIA.CAD30.EMVSolvabilite.CRTypeCarte.Credit Then
                            ' Enregistrement de 1€ pour type carte crédit
                            thrCBEnreg.Start(100)
                        Else
                            ' Enregistrement immédiat de 0€ sur historique pour type carte débit
                            thrCBEnreg.Start(0)
                        End If

                    Else
                        ModeControlCB(True)
                    End If

                Case Else

                    ' Every other reply ends the request and re-enables the controls.
                    ModeControlCB(True)

            End Select

            ' Every reply message is logged, whichever request it answers.
            txtLogCB.AppendText(e.Message & vbNewLine)

        End If

    End Sub

    Private Sub CB_Ticket(ByVal sender As Object, ByVal e As VELRELIA.CAD30.InfosEventArgs) Handles CB.Ticket

        If Me.InvokeRequired Then
            Me.Invoke(New VELRELIA.CAD30.CAD30.TicketHandler(AddressOf CB_Ticket), New Object() {sender, e})
        Else
            ' Scrolls to the caret so the newest ticket line stays visible.
            txtTicketCB.AppendText(e.InfosMessage & vbNewLine)
            txtTicketCB.ScrollToCaret()
        End If

    End Sub

    ''' <summary>
    ''' Opens the card terminal on the selected COM port and switches the Open/Close buttons and the
    ''' port selector to match the result.
    ''' </summary>
    Private Sub cmdOpenCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Cursor.Current = Cursors.WaitCursor

        ' The terminal object is created once, but its port is set again on every open, so a
        ' changed port selection takes effect.
        If CB Is Nothing Then CB = New VELRELIA.CAD30.CAD30(CInt(cboCOMCarteBleue.Text.Replace("COM", "")))

        CB.PortCom = CInt(cboCOMCarteBleue.Text.Replace("COM", ""))

        ' Open's result drives the buttons: on success Open is disabled, Close enabled and the
        ' port selector locked.
        cmdCBOpen.Enabled = Not CB.Open()
        cmdCBClose.Enabled = Not cmdCBOpen.Enabled
        cboCOMCarteBleue.Enabled = Not cmdCBClose.Enabled

        ModeControlCB(cmdCBClose.Enabled)

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub cmdCBClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If CB IsNot Nothing Then

            Cursor.Current = Cursors.WaitCursor

            ' Close stays enabled if closing fails, but CB is set to Nothing in every case.
            cmdCBClose.Enabled = Not CB.Close()

            cmdCBOpen.Enabled = Not cmdCBClose.Enabled
            cboCOMCarteBleue.Enabled = Not cmdCBClose.Enabled

            ' Because CB is declared WithEvents, assigning Nothing detaches its handlers, and the
            ' next open builds a new object.
            CB = Nothing

            ModeControlCB(cmdCBClose.Enabled)

            Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub cmdAbandon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Abandon is only enabled between a solvency request and its reply.
        CB.DemandeAbandon()
        cmdAbandon.Enabled = False

    End Sub

    '--- Fin CAD30 ---

    Private Sub cmdCBImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Ceci est pour tester
        InitEVROTEC()

        ' A new printer driver is built in test mode for each print, prints the ticket text,
        ' closes its serial port and is disposed.
        _TransPic = New VELRELIA.DriverPIC.frmTransPIC(0, VELRELIA.Global.Appli.TransPIC)
        _TransPic.TestMateriel = True

        _TransPic.ImprimerTicket(txtTicketCB.Text & vbCrLf)

        _TransPic.FermerPortRS232()

        _TransPic.Dispose()
        _TransPic = Nothing

    End Sub

#End Region

#Region "Lecteur Portable"

    ''' <summary>
    ''' Builds a new Zebex object for the port selected in cboCOMLectPortable, then either downloads
    ''' or clears its data depending on the checked option.
    ''' </summary>
    Private Sub cmdZebexEnvoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZebexEnvoyer.Click

        ' On attend...
        Cursor.Current = Cursors.WaitCursor

        ' On interdit le bouton
        cmdZebexEnvoyer.Enabled = False

        ' On prepare l'objet LPAC

        Dim iLect As New VELRELIA.LecteurPortable.InfoLecteur

        iLect.NumCom = CInt(cboCOMLectPortable.Text.Replace("COM", ""))
        iLect.Codage = "Z"c
        iLect.FileName = Environment.CurrentDirectory & "\zebex.xml"

        ' _zebex is replaced on every send, and assigning the WithEvents field attaches the
        ' EndDownload and Erreur handlers to the new object.
        _zebex = New VELRELIA.LecteurPortable.Zebex(iLect)

        Try

            ' Si je download
            If optZebexDownload.Checked Then

                _zebex.Download()

            ElseIf optZebexClear.Checked Then

                _zebex.DeleteData()

            End If


        Catch ex As System.Exception

            ' Errors from the send are logged, and the button is enabled again afterwards either
            ' way.
            txtLogLectPortable.AppendText(vbNewLine & ex.Message & vbNewLine)

        End Try

        cmdZebexEnvoyer.Enabled = True

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub _zebex_EndDownload(ByVal sender As Object, ByVal e As VELRELIA.LecteurPortable.EndDownloadEventArgs) Handles _zebex.EndDownload

        If Me.InvokeRequired Then

            Me.Invoke(New VELRELIA.LecteurPortable.Zebex.EndDownloadEventHandler(AddressOf _zebex_EndDownload), New Object() {sender, e})

        Else

            ' Dans ce cas on decode le tab de string envoyé **********
            txtLogLectPortable.AppendText(vbNewLine)

            ' Each downloaded record is shown as three fields taken at character positions 0–7,
            ' 8–13 and 13–20.
            For Each sL As String In e.Data

                ' A record shorter than 21 characters makes Substring throw
                ' ArgumentOutOfRangeException, which is not caught in this handler.
                txtLogLectPortable.AppendText(sL.Substring(0, 8) & " " & sL.Substring(8, 6) & " " & sL.Substring(13, 8) & vbNewLine)

            Next

        End If

    End Sub

    Private Sub _zebex_Erreur(ByVal sender As Object, ByVal e As VELRELIA.LecteurPortable.ErreurEventArgs) Handles _zebex.Erreur

        If Me.InvokeRequired Then

            Me.Invoke(New VELRELIA.LecteurPortable.Zebex.ErreurEventHandler(AddressOf _zebex_Erreur), New Object() {sender, e})

        Else

            ' Reader errors are written to the reader log.
            txtLogLectPortable.AppendText(vbNewLine & e.Message & vbNewLine)

        End If

    End Sub

#End Region

#Region "Biometrie"

    ''' <summary>
    ''' The biometric controls are disabled during the close, then re-enabled whatever the result.
    ''' </summary>
    Private Sub cmdBiomCloseCOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBiomCloseCOM.Click

        cmdBiomCloseCOM.Enabled = False

        ModeControlBiom(False)

        ' If ClosePortBiom fails, Close stays enabled and Open stays disabled.
        cmdBiomCloseCOM.Enabled = Not _Biometrie.ClosePortBiom()

        cmdBiomOpenCOM.Enabled = Not cmdBiomCloseCOM.Enabled

        ModeControlBiom(True)

    End Sub

#End Region

#Region "Imprimante"

#Region "TelPortLib"

#End Region

#End Region


End Class
