''' <summary>
''' Runs a coin-changer payment dialog. It opens the device, starts a fixed-price or free-amount
''' transaction, tracks the inserted credit, charges the sale, returns change, and reports status
''' and faults to the host through StateChange and ErrorMessage. Device events arrive off the UI
''' thread, so each handler re-invokes itself on the UI thread through the delegate kept in a field.
''' One display timer drives the sale as a small state machine: buttons and handlers call StartTimer
''' with a delay and a step, and each tick acts on _EtatAffichage. OpenDialogue must run before
''' StartTransaction, because it creates the device object and wires its events.
''' </summary>
Public Class MEI_CF7000

    Private _Monnayeur As MEI.Coins.CF7XXX

    ''' <summary>
    ''' These fields keep the handler delegates so that each handler can pass itself to Invoke when
    ''' it is called from a device thread. AddEvents also uses the same instances with AddHandler.
    ''' </summary>
    Private CoinFaultDelegate As MEI.CF7000Coin.AbstractCoinChanger.CoinFaultHandler
    Private CoinExtFaultDelegate As MEI.CF7000Coin.AbstractCoinChanger.CoinExtFaultHandler
    Private EscrowLeverDelegate As MEI.CF7000Coin.AbstractCoinChanger.EscrowLeverHandler
    Private CoinDispensedDelegate As MEI.CF7000Coin.AbstractCoinChanger.CoinDispensedHandler
    Private CoinAcceptedDelegate As MEI.CF7000Coin.AbstractCoinChanger.CoinAcceptedHandler
    Private StateChangedDelegate As MEI.CF7000Coin.AbstractCoinChanger.StateChangedHandler

    ''' <summary>
    ''' The step the display timer runs on its next tick. StartTimer sets it, as do the
    ''' coin-accepted handler and the tick itself.
    ''' </summary>
    Private _EtatAffichage As TypeEtatAffichage = TypeEtatAffichage.idle1
    ''' <summary>
    ''' Set by the cancel button and the escrow lever. The postvend tick reads it to report the sale
    ''' as failed, and then clears it. CoinDispensedHandler reads it to start a fresh transaction.
    ''' </summary>
    Private _Cancel As Boolean

    Private _FormLoaded As Boolean = False

    ''' <summary>
    ''' Raised with Disponible or NonDisponible when the changer reports one of the two states
    ''' handled in StateChangedHandler.
    ''' </summary>
    Public Event StateChange(ByVal sender As Object, ByVal e As EtatMonnayeur)
    Public Event ErrorMessage(ByVal ErrorMessage As String)

    ' Les erreurs de MonnayeurBase (fin de transaction) parviennent à l'hôte par l'événement de cette classe
    Private Sub MonnayeurBase_ErrorMessage(ByVal ErrorMessage As String) Handles MyBase.ErrorMessage
        RaiseEvent ErrorMessage(ErrorMessage)
    End Sub

    ''' <summary>
    ''' Steps of the display timer state machine. idle1 only logs and free does nothing.
    ''' </summary>
    Private Enum TypeEtatAffichage
        idle1
        prevend
        in_vend
        postvend
        exact
        free
    End Enum
#Region "Control Handlers"

    ''' <summary>
    ''' Shows the current tube total in the label as a currency string.
    ''' </summary>
    Private Sub cmdGetMntTubes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGetMntTubes.Click
        lblMntTube.Text = _Monnayeur.QryTubeTotals.ToString("C")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        CloseDialogue()
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        OpenDialogue()
    End Sub

    Private Sub cmdStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStart.Click

        ' The start button is locked and the validate button is unlocked before any device call.
        ' Any pending transaction is cancelled, so a restart never carries old credit into the new
        ' sale.
        cmdStart.Enabled = False
        cmdValider.Enabled = True
        _Monnayeur.CancelTransaction()
        ' If the port does not open within the wait, the device is closed and reopened and the
        ' start is tried once more. The result of that second attempt is not checked.
        If Not StartTransaction(spnMntMin.Value, spnMntMax.Value, CInt(IIf(optTypePaiement.Value = "fixe", TypePaiement.Fixe, TypePaiement.Libre)), spnMntArticle.Value) Then
            CloseDialogue()
            OpenDialogue()
            StartTransaction(spnMntMin.Value, spnMntMax.Value, CInt(IIf(optTypePaiement.Value = "fixe", TypePaiement.Fixe, TypePaiement.Libre)), spnMntArticle.Value)
        End If

    End Sub

    Private Sub cmdValider_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdValider.Click

        ' In debug mode the device is skipped and the article price is treated as the amount
        ' inserted. Otherwise the sale needs an open port and some credit.
        If ModeDebug_InhiberMonnayeur OrElse (_Monnayeur.IsOpen AndAlso _Monnayeur.HasCredit()) Then

            If ModeDebug_InhiberMonnayeur Then
                _MntInsere = spnMntArticle.Value
            Else
                _MntInsere = _Monnayeur.QryCurrentCredit()
            End If

            ' Free mode only enforces the minimum, and only when one is set. For example, with a
            ' minimum of 0.20 and 0.10 inserted, the handler shows the minimum and stops. Fixed
            ' mode demands at least the article price.
            If (optTypePaiement.Value = "libre") Then
                If spnMntMin.Value > 0 Then
                    If _MntInsere < spnMntMin.Value Then
                        lblInfo.Text = "Montant minimum autorisé : " & spnMntMin.Value.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
                        Exit Sub
                    End If
                End If
            ElseIf _MntInsere < spnMntArticle.Value Then
                lblInfo.Text = "Montant à payer : " & spnMntArticle.Value.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
                Exit Sub
            End If

            If _MntInsere >= spnMntArticle.Value Then

                ' In fixed mode the change owed is checked against what the tubes can pay. For
                ' example, price 2.00 and credit 2.50 asks about 0.50. If any shortfall is
                ' estimated, the sale is held, the empty-tube label is shown, and the exact step
                ' falls back to prevend after 500 ms.
                If optTypePaiement.Value = "fixe" AndAlso
                    _Monnayeur.EstimateShortfall(_MntInsere - spnMntArticle.Value) > 0 Then

                    StartTimer(500, TypeEtatAffichage.exact)
                    lblTubeVide.Visible = True
                Else

                    ' Coin intake stops before the credit is reduced, so no coin can arrive
                    ' between the charge and the change payout.
                    _Monnayeur.Disable()

                    ' Fixed mode charges the article price and leaves the rest as change. Free
                    ' mode charges the whole credit. For example, price 2.00 and credit 2.50
                    ' charges 2.00, and the in_vend step pays back the remaining 0.50.
                    _MntInsere = IIf(optTypePaiement.Value = "libre", _MntInsere, spnMntArticle.Value)

                    _Monnayeur.ReduceCredit(_MntInsere)
                    PrepareFinTransaction("Traitement en cours")

                    StartTimer(1000, TypeEtatAffichage.in_vend)
                End If

            End If
        End If

    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click

        ' With credit in the changer, cancelling sets the cancel flag, returns the credit, and
        ' lets the postvend step close the dialog once the credit reaches zero. Without credit,
        ' the sale ends at once as failed.
        If _Monnayeur.HasCredit Then

            _Cancel = True

            StartTimer(1000, TypeEtatAffichage.postvend)
            _Monnayeur.CancelTransaction()
            PrepareFinTransaction(annuleText & _Monnayeur.QryCurrentCredit.ToString("C"))

        Else
            lblInfo.Text = "Opération annulée"
            FinTransaction(False)
            CloseDialogue()
        End If

    End Sub
    Private Sub tmrAffichage_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAffichage.Tick

        ' Each tick acts on the current step. Some steps move to another step or stop the timer.
        ' idle1 leaves the timer running with nothing to do.
        Select Case _EtatAffichage
            Case TypeEtatAffichage.idle1
                Console.WriteLine("tmrAffichage_Elapsed idle1")
            Case TypeEtatAffichage.prevend
                If _Monnayeur.HasCredit Then

                    Console.WriteLine("tmrAffichage_Elapsed prevend HasCredit=True")

                    Dim MntInsere As Decimal = _Monnayeur.QryCurrentCredit()
                    ' A maximum of zero means no cap. For example, with a cap of 3.00 and credit
                    ' of 3.20, coin intake is disabled and the user is asked to validate or
                    ' cancel.
                    If (spnMntMax.Value > 0) AndAlso (MntInsere > spnMntMax.Value) Then
                        _Monnayeur.Disable()
                        lblInfo.Text = "Montant max. atteind" & vbCrLf & "Validez ou annuler la vente"
                    ElseIf optTypePaiement.Value = "fixe" AndAlso IsTubeEmpty() Then
                    Else
                        lblInfo.Text = defaultText
                    End If
                Else
                    Console.WriteLine("tmrAffichage_Elapsed prevend HasCredit=False")
                    ' With no credit left, the transaction is ended and the timer stops until the
                    ' next coin restarts it.
                    _Monnayeur.EndTransaction()
                    tmrAffichage.Enabled = False
                End If
                ' The prevend check runs once per coin and then falls back to idle.
                _EtatAffichage = TypeEtatAffichage.idle1
            Case TypeEtatAffichage.in_vend
                ' After the charge, any leftover credit is paid out as change, and postvend then
                ' waits for the credit to reach zero. With no leftover, the sale is recorded as
                ' successful and the dialog closes right away.
                If _Monnayeur.HasCredit() Then
                    lblInfo.Text = "Rendu monnaie : " & _Monnayeur.QryCurrentCredit().ToString("C")
                    _Monnayeur.DispenseChange(_Monnayeur.QryCurrentCredit())
                    StartTimer(500, TypeEtatAffichage.postvend)
                Else
                    FinTransaction(True)
                    CloseDialogue()
                End If
            Case TypeEtatAffichage.postvend
                ' This step keeps polling each 500 or 1000 ms until the payout or refund has
                ' emptied the credit. It then ends the transaction, reports success unless a
                ' cancel was requested, and closes the dialog.
                If Not _Monnayeur.HasCredit Then
                    Console.WriteLine("tmrAffichage_Elapsed postvend HasCredit=True")

                    _Monnayeur.EndTransaction()
                    FinTransaction(Not _Cancel)
                    _Cancel = False
                    CloseDialogue()
                Else
                    Console.WriteLine("tmrAffichage_Elapsed postvend HasCredit=False")
                End If
            Case TypeEtatAffichage.exact
                ' After the exact-change warning, the next tick runs the normal prevend check
                ' again.
                _EtatAffichage = TypeEtatAffichage.prevend

            Case TypeEtatAffichage.free
        End Select

    End Sub

#End Region
#Region "Cash Handlers"
    Private Sub CoinAcceptedHandler(ByVal sender As Object, ByVal e As MEI.CF7000Coin.CurrencyEventArg)

        Dim MntRestant As Decimal

        If InvokeRequired Then
            Invoke(CoinAcceptedDelegate, sender, e)
        Else

            ' Each accepted coin schedules a prevend check one second later, to apply the maximum
            ' and refresh the info text.
            _EtatAffichage = TypeEtatAffichage.prevend
            tmrAffichage.Interval = 1000
            tmrAffichage.Start()

            Audio.Player.PlaySound([Global].Variables.AppDir & "\Ressources\Sons\can_drop.wav")

            ' Fixed mode shows the amount still due, clamped at zero. For example, price 2.00 with
            ' 1.50 inserted shows 0.50, and with 2.20 inserted shows 0.00. Free mode copies the
            ' credit into the article amount, so the validate check at 83 compares the credit with
            ' itself.
            If optTypePaiement.Value = "fixe" Then
                MntRestant = spnMntArticle.Value - _Monnayeur.QryCurrentCredit()
                MntRestant = IIf(MntRestant < 0, 0, MntRestant)
            Else
                MntRestant = _Monnayeur.QryCurrentCredit().ToString("C")
                spnMntArticle.Value = MntRestant

            End If
            lblMnt.Text = MntRestant.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
            Console.WriteLine("CoinAcceptedHandler " & MntRestant.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol))
            ' Once nothing remains due, the sale is validated without waiting for the user.
            If MntRestant = 0 Then
                cmdValider.PerformClick()
            End If

        End If

    End Sub
    Private Sub CoinDispensedHandler(ByVal sender As Object, ByVal e As MEI.CF7000Coin.CurrencyEventArg)
        If InvokeRequired Then
            Invoke(CoinDispensedDelegate, sender, e)
        Else
            ' A value of zero with a cancel pending re-enables coin intake and begins a new
            ' transaction on the same device.
            If e.GetValue() = 0 Then
                Console.WriteLine("CoinDispensedHandler HasCredit=False Cancel=" & _Cancel)
                If _Cancel Then

                    _Monnayeur.Enable()
                    _Monnayeur.BeginTransaction()

                End If
            Else
                Console.WriteLine("CoinDispensedHandler HasCredit=True")
            End If
        End If

    End Sub
    Private Sub CoinExtFaultHandler(ByVal sender As Object, ByVal e As MEI.CF7000Coin.Int32EventArg)


        If InvokeRequired Then
            Invoke(CoinExtFaultDelegate, sender, e)
        Else
            Dim Msg As String

            ' The extended fault code is mapped to a message. Codes not listed give an empty
            ' message and raise nothing.
            Select Case e.GetValue
                Case 256
                    Msg = "eXD_POWER_UP()"
                Case 512
                    Msg = "eXD_POWER_DOWN()"
                Case 4368
                    Msg = "Levier de rejet enclanché"
                Case 4369
                    Msg = "eXD_ESCROW_STUCK()"
                Case 4400
                    Msg = "Bourrage accepteur"
                Case 4417
                    Msg = "eXD_POOR_ACCEPT()"
                Case 4432
                    Msg = "eXD_SENSOR_A()"
                Case 4433
                    Msg = "eXD_SENSOR_B()"
                Case 4434
                    Msg = "eXD_SENSOR_C()"
                Case 4435
                    Msg = "eXD_SENSOR_TEMP()"
                Case 4437
                    Msg = "eXD_SENSOR_IDLE()"
                Case 4656
                    Msg = "eXD_NO_EXIT()"
                Case 4657
                    Msg = "eXD_GATE_ALARM()"
                Case 4672
                    Msg = "eXD_GATE_ENTER()"
                Case 4688
                    Msg = "eXD_GATE_EXIT()"
                Case 5120
                    Msg = "eXD_DISPENSE_JAM()"
                Case 5378
                    Msg = "Cassette retirée"
                Case 5380
                    Msg = "eXD_AMBIENT()"
                Case Else
                    Msg = ""

            End Select

            If Msg <> "" Then
                RaiseEvent ErrorMessage(Msg)
            End If
        End If

    End Sub

    Private Sub CoinFaultHandler(ByVal sender As Object, ByVal e As MEI.CF7000Coin.Int32EventArg)

        If InvokeRequired Then
            Invoke(CoinFaultDelegate, sender, e)
        Else

            Dim Msg As String

            ' Listed fault codes cancel the sale through the cancel button, close the device, and
            ' raise the message to the host. An unlisted code only adds an empty line to the debug
            ' box.
            Select Case e.GetValue
                Case 1
                    Msg = "Monnayeur indisponible"
                Case 3
                    Msg = "eCCE_CREDIT()"
                Case 4
                    Msg = "eCCE_TUBE_SENSOR()"
                Case 5
                    Msg = "pièces rejetées"
                Case 6
                    Msg = "eCCE_UNPLUGGED()"
                Case 7
                    Msg = "eCCE_PAYOUT()"
                Case 8
                    Msg = "eCCE_ROM()"
                Case 9
                    Msg = "eCCE_ROUTING()"
                Case 10
                    Msg = "Pièce coincée"
                Case 11
                    Msg = "eCCE_REMOVAL()"
                Case 12
                    Msg = "Monnayeur non disponible"
                Case Else
                    Msg = ""
            End Select

            txtDebug.AppendText(Msg & vbCrLf)
            txtDebug.ScrollToCaret()

            If Msg <> "" Then

                cmdAnnuler.PerformClick()
                CloseDialogue()

                RaiseEvent ErrorMessage(Msg)

            End If

        End If

    End Sub

    Private Sub EscrowLeverHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        If InvokeRequired Then
            Invoke(EscrowLeverDelegate, sender, e)
        Else
            ' The lever marks the sale as cancelled. With credit present, the refund text is shown
            ' and postvend waits for the credit to reach zero before ending the transaction and
            ' closing.
            _Cancel = True
            Console.WriteLine("EscrowLeverHandler")
            If _Monnayeur.HasCredit Then

                PrepareFinTransaction(annuleText & _Monnayeur.QryCurrentCredit.ToString("C"))
                StartTimer(1000, TypeEtatAffichage.postvend)

            End If
        End If

    End Sub
#End Region
    Private Sub StateChangedHandler(ByVal sender As Object, ByVal e As MEI.CF7000Coin.ChangerStateEventArg)

        ' Exceptions raised while handling the state change are reported through ErrorMessage
        ' instead of propagating into the device callback.
        Try


            If Me.InvokeRequired Then
                Me.Invoke(Me.StateChangedDelegate, sender, e)
            Else

                ' Only these two states are handled. The first marks the changer available,
                ' restores the controls, and refreshes the tube total. The second marks it
                ' unavailable and switches the controls to debug mode.
                Select Case e.GetChangerState()
                    Case CType(4, MEI.CF7000Coin.ChangerStatus)
                        _EtatMonnayeur = EtatMonnayeur.Disponible
                        RaiseEvent StateChange(Me, _EtatMonnayeur)
                        ModeControlDebug(False)
                        ModeControlInit(False)
                        lblMntTube.Text = _Monnayeur.QryTubeTotals().ToString("C")
                    Case CType(1, MEI.CF7000Coin.ChangerStatus)
                        _EtatMonnayeur = EtatMonnayeur.NonDisponible
                        RaiseEvent StateChange(Me, _EtatMonnayeur)
                        ModeControlDebug(True)
                End Select

            End If

        Catch ex As Exception
            RaiseEvent ErrorMessage(ex.Message)
        End Try


    End Sub

#Region "Fonctions Privées"
    ''' <summary>
    ''' Each handler is attached to the device object that OpenDialogue has just created, so this
    ''' must run after the object is built and before Open.
    ''' </summary>
    Private Sub AddEvents()

        CoinFaultDelegate = AddressOf Me.CoinFaultHandler
        AddHandler _Monnayeur.OnCoinFault, CoinFaultDelegate

        CoinExtFaultDelegate = AddressOf Me.CoinExtFaultHandler
        AddHandler _Monnayeur.OnCoinExtFault, CoinExtFaultDelegate

        EscrowLeverDelegate = AddressOf Me.EscrowLeverHandler
        AddHandler _Monnayeur.OnEscrowLever, EscrowLeverDelegate

        CoinDispensedDelegate = AddressOf Me.CoinDispensedHandler
        AddHandler _Monnayeur.OnCoinDispensed, CoinDispensedDelegate

        CoinAcceptedDelegate = AddressOf Me.CoinAcceptedHandler
        AddHandler _Monnayeur.OnCoinAccepted, CoinAcceptedDelegate

        StateChangedDelegate = AddressOf Me.StateChangedHandler
        AddHandler _Monnayeur.OnStateChanged, StateChangedDelegate

    End Sub

    Protected Overrides Function HasCredit() As Boolean
        ' Returns False once CloseDialogue has released the device, so callers of HasCredit need
        ' no null check.
        If _Monnayeur Is Nothing OrElse Not _Monnayeur.HasCredit() Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Looks at the first tube of each distinct coin value strictly between 0 and 1. If any such
    ''' tube holds two coins or fewer, the empty-tube label is shown and True is returned. For
    ''' example, a 0.50 tube with 2 coins returns True, while a 0.50 tube with 3 coins is accepted.
    ''' Tubes of value 1 and above never count.
    ''' </summary>
    Private Function IsTubeEmpty() As Boolean
        Dim AllTubes() As MEI.CF7000Coin.Tube = _Monnayeur.QryTubeStatus()

        Dim List As New ArrayList
        Dim ValueTube As Decimal
        For Each Tube As MEI.CF7000Coin.Tube In AllTubes

            ValueTube = Tube.QryValue()

            If ValueTube > 0 AndAlso ValueTube < 1 AndAlso List.IndexOf(ValueTube) = -1 Then

                List.Add(ValueTube)

                If Tube.QryCount <= 2 Then
                    lblTubeVide.Visible = True
                    Return True
                End If
            End If
        Next

        lblTubeVide.Visible = False
        Return False

    End Function

    ''' <summary>
    ''' The timer is stopped before the interval and step change, so a tick cannot run the new step
    ''' on the old interval. Enabling it again restarts the countdown.
    ''' </summary>
    Private Sub StartTimer(ByVal Temps As Integer, ByVal EtatAffichage As TypeEtatAffichage)

        tmrAffichage.Enabled = False
        tmrAffichage.Interval = Temps
        _EtatAffichage = EtatAffichage
        tmrAffichage.Enabled = True

    End Sub

    Private Function StartTransaction(ByVal MntMin As Decimal,
                                      ByVal MntMax As Decimal,
                                      ByVal InfoTypePaiement As TypePaiement,
                                      Optional ByVal MntArticle As Decimal = 0) As Boolean

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' Waits up to three seconds for the port. On failure, the error is logged, raised to the
        ' host, and False is returned so the caller can reopen the device.
        If WaitOpenCom(3000) Then
            _Monnayeur.Enable()
            Application.DoEvents()
            'Proprieté du contrôle => Cadre valeurs à rendre ==============
            spnMntMin.Value = MntMin
            spnMntMax.Value = MntMax
            spnMntArticle.Value = MntArticle
            lblInfo.Text = defaultText

            ' Fixed mode checks the tubes at once, so the empty-tube label is right before the
            ' first coin. It then shows the full price as the amount due. Free mode starts from
            ' zero.
            If InfoTypePaiement = TypePaiement.Fixe Then
                IsTubeEmpty()
                optTypePaiement.Value = "fixe"
                lblMnt.Text = (MntArticle).ToString("0.00" & " " & Environnement.Environnement.GetCurrencySymbol)
            Else
                optTypePaiement.Value = "libre"
                lblMnt.Text = (0).ToString("0.00" & " " & Environnement.Environnement.GetCurrencySymbol)
            End If

            '========================================================

            '/!\ Dois Se faire après les propriétés du contrôle pour ne pas avoir de problème avec le monnayeur POUR le Type Libre
            _Monnayeur.BeginTransaction()
            ' The timer starts in idle and waits for the first coin to move it to prevend.
            StartTimer(1000, TypeEtatAffichage.idle1)
            Return True
        Else
            txtDebug.AppendText("Monnayeur non disponible" & vbCrLf)
            txtDebug.ScrollToCaret()
            RaiseEvent ErrorMessage("Monnayeur non disponible")
            Return False
        End If

    End Function

    Public Overrides Sub CloseDialogue()

        ' Plus de monnayeur : le timer de la vente s'arrête (il lirait _Monnayeur)
        tmrAffichage.Enabled = False
        Try

            ' End, cancel, disable and close run in that order. If any of them throws, the rest
            ' are skipped and _Monnayeur keeps its reference, and only a generic message is
            ' raised.
            _Monnayeur.EndTransaction()
            _Monnayeur.CancelTransaction()
            _Monnayeur.Disable()
            _Monnayeur.Close()
            _Monnayeur = Nothing

        Catch ex As Exception
            RaiseEvent ErrorMessage("Communication impossible avec le monnayeur (Close)")
        End Try

    End Sub


#End Region
#Region "Fonctions Partagées"

    Public Function GetEtat() As EtatMonnayeur

        ' The changer counts as available only while the device object exists and its port reports
        ' open.
        If _Monnayeur Is Nothing OrElse Not _Monnayeur.IsOpen Then
            Return EtatMonnayeur.NonDisponible
        Else
            Return EtatMonnayeur.Disponible
        End If

    End Function

    Public Overrides Sub OpenDialogue()
        MyBase.OpenDialogue()
        ' A new device object is built on each open and its events are wired before Open, so
        ' events raised during opening reach the handlers. If Open fails, the object is kept and
        ' WaitOpenCom keeps polling it.
        _Monnayeur = New MEI.Coins.CF7XXX
        AddEvents()
        Try
            _Monnayeur.Open()
        Catch ex As Exception
            RaiseEvent ErrorMessage("Communication impossible avec le monnayeur (Open)")
        End Try

    End Sub

    Public Function StartTransaction(ByVal MntArticle As Integer) As Boolean
        ' Amounts arrive in cents: 250 becomes 2.50. There is no minimum or maximum, and the sale
        ' is fixed price.
        Return StartTransaction(0, 0, TypePaiement.Fixe, MntArticle / 100)
    End Function

    Public Function StartTransaction(ByVal MntMin As Integer, ByVal MntMax As Integer) As Boolean
        ' The minimum and maximum arrive in cents, for example 20 and 300 become 0.20 and 3.00,
        ' for a free-amount sale.
        Return StartTransaction(MntMin / 100, MntMax / 100, TypePaiement.Libre)
    End Function

    Public Overrides Function WaitOpenCom(ByVal TimeOut As Integer) As Boolean

        Dim h As System.DateTime

        ' Debug mode reports the port as open without a device.
        If ModeDebug_InhiberMonnayeur Then Return True

        If _Monnayeur Is Nothing Then Return False

        If _Monnayeur.IsOpen Then Return True

        ' Polls IsOpen in a tight loop until the deadline. For example, a timeout of 3000 gives up
        ' three seconds after the call.
        h = Now().AddMilliseconds(TimeOut)

        While Now() < h
            If _Monnayeur.IsOpen Then Return True
        End While

        Return False

    End Function
#End Region
#Region "Form Connection Handler"

    Private Sub MEI_CF7000_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The labels get fixed text with a comma decimal separator and the currency symbol from
        ' the environment.
        lblMntMin.Text = "0,20 " & Environnement.Environnement.GetCurrencySymbol
        lblMntMax.Text = "3,00 " & Environnement.Environnement.GetCurrencySymbol
        lblMnt.Text = "0,00 " & Environnement.Environnement.GetCurrencySymbol

    End Sub

#End Region

End Class
