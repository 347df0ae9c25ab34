' Drives one coin changer and one bill validator as a payment dialog, for either a fixed article
' price or a free amount between a minimum and a maximum. Public calls and button handlers only
' raise private flags, and the display timer's Tick handler acts on them one step per tick, in a
' fixed priority order, talking to the devices through CoincoChanger, CoincoBill and their shared
' API state. A session runs OpenDialogue, then waits for the devices to be enabled, then
' StartTransaction, then collects credit and validates or cancels. It ends with a payout,
' FinTransaction and CloseDialogue, which calls Init to reset every flag for the next session.
Imports VELRELIA.Global
Imports VELRELIA.Data
Imports VELRELIA.Environnement
Imports VELRELIA.DriverPIC
Imports VELRELIA.CF77000API
Imports VELRELIA.CF77000API.ModuleRS232
Imports VELRELIA.Affichage

Partial Public Class COINCO_Guardian6000

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Raised for device and internal errors, including errors forwarded from the base class, so
    ''' the host listens on one event only.
    ''' </summary>
    Public Event ErrorMessage(ByVal ErrorMessage As String)

    ' Les erreurs de MonnayeurBase (fin de transaction) parviennent à l'hôte par l'événement de cette classe
    Private Sub MonnayeurBase_ErrorMessage(ByVal ErrorMessage As String) Handles MyBase.ErrorMessage
        RaiseEvent ErrorMessage(ErrorMessage)
    End Sub

#Region " Variables globales "

    Private Enum TypeEtatAffichage
        attente = 0
        prevend
        in_vend
        postvend
        exact
        free
    End Enum

    ''' <summary>
    ''' Each flag below is set by a handler or public call and cleared by the Tick step that acts on
    ''' it, so a request raised on one tick is carried out on a later one.
    ''' </summary>
    Private _FinTranscation As Boolean = False
    Private _FormLoaded As Boolean = False
    Private _Reset As Boolean = False
    Private _DefautMessage As Boolean = False
    Private _CloseMonnayeur As Boolean = False
    Private _DisableMonnayeur As Boolean = False
    Private _DisableBillet As Boolean = False
    Private _EnableMonnayeur As Boolean = False
    Private _EnableBillet As Boolean = False
    Private _ValideTransaction As Boolean = False
    Private _TubeEmpty As Boolean = False
    Private _TransactionOk As Boolean = False
    Private _TransactionFin As Boolean = False
    Private _TransactionEnCours As Boolean = False
    Private _MntPayout As Integer = 0
    Private _Payout As Boolean = False
    Private _AvaleBillet As Boolean = False
    ''' <summary>
    ''' True once the timer has seen the expected devices enabled after OpenDialogue; it is cleared
    ''' again when the bill validator is disabled.
    ''' </summary>
    Private _DeviceEnabled As Boolean = False
    Private _WaitDevice As Boolean = False
    ''' <summary>
    ''' Bitmask of DeviceEnum values in use; the timer narrows it to the changer alone when the bill
    ''' validator does not come up.
    ''' </summary>
    Private _Device As Integer = 0

    ''' <summary>
    ''' Upper bound on the amount handed to a single payout request, in the same integer units as
    ''' _MntPayout.
    ''' </summary>
    Private Const RENDU_MAX = 127500

#End Region '"Variables globales "

#Region " Public "

    ''' <summary>
    ''' Sets the closing flags before the close calls and clears them after, so the driver state
    ''' sees the shutdown. Only devices still present in _Device are closed. Init then resets all
    ''' state and restarts the timer. Any exception becomes an ErrorMessage event.
    ''' </summary>
    Public Overrides Sub CloseDialogue()

        Try
            CoincoBillAPI.BillClosing = True
            CoincoChangerAPI.ChangerClosing = True
            ModeControlDebug(True)
            ModeControlInit(True, False)

            If (_Device And DeviceEnum.Changer) = DeviceEnum.Changer Then
                CoincoChanger.ChangerClose()
            End If
            If (_Device And DeviceEnum.Bill) = DeviceEnum.Bill Then
                CoincoBill.BillClose()
            End If
            CoincoChangerAPI.ChangerClosing = False
            CoincoBillAPI.BillClosing = False
            Init()
        Catch ex As Exception
            RaiseEvent ErrorMessage("Communication impossible avec le monnayeur (Close)")
        End Try


    End Sub

    ''' <summary>
    ''' Builds a table with coin value as key and tube count as value, skipping slots whose coin
    ''' value is zero. If an exception occurs, for example when Hashtable.Add meets a duplicate coin
    ''' value, the loop stops and the entries added so far are returned.
    ''' </summary>
    Public Function GetInfosTubes() As Hashtable

        Dim i As Integer
        Dim MontantTubes As Double = 0.0
        Dim Result = New Hashtable()

        Try
            For i = 0 To (CoincoChangerAPI.TubeCounts.Length - 1)
                MontantTubes += CoincoChangerAPI.TubeCounts(i).Count * CoincoChangerAPI.CoinInformations(i).Value
                If CoincoChangerAPI.CoinInformations(i).Value > 0 Then

                    Result.Add(CoincoChangerAPI.CoinInformations(i).Value, CoincoChangerAPI.TubeCounts(i).Count)

                End If
            Next


        Catch ex As Exception
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Resets every driver flag and every form flag to its idle value, so a new session starts from
    ''' a known state. _DefautMessage is set so the default text comes back after the usual tick
    ''' delay. Returns False and raises an error only when the changer has no handle and cannot be
    ''' started.
    ''' </summary>
    Public Function Init() As Boolean
        CoincoChangerAPI.ChangerBusyValue = False
        CoincoChangerAPI.ChangerPayoutBusyValue = False
        CoincoChangerAPI.ChangerInhibitedValue = False
        CoincoChangerAPI.ProcessingCallBack = False
        CoincoChangerAPI.Scrolling = False
        CoincoChangerAPI.ApplicationClosing = False
        CoincoChangerAPI.ChangerClosing = False
        CoincoChangerAPI.EscrowPressed = False
        CoincoChangerAPI.ManualFill = False
        CoincoChangerAPI.CoinTypeCount = 0
        CoincoChangerAPI.DeviceChangerEnabled = False
        CoincoChangerAPI.EndPayout = False
        CoincoChangerAPI.ErrorMonnayeur = False
        CoincoChangerAPI.InfoMessage = ""
        CoincoChangerAPI.CoinCredit = 0
        CoincoBillAPI.ComError = False
        CoincoBillAPI.BillClosing = False
        CoincoBillAPI.BillCredit = 0
        CoincoBill.BillHandle = 0
        CoincoBillAPI.BillInhibitedValue = False
        CoincoBillAPI.Stacking = False
        CoincoChangerAPI.MessageArrive = False
        CoincoBillAPI.DeviceBillEnabled = False

        _FinTranscation = False
        _FormLoaded = False
        _Reset = False
        _DefautMessage = True
        _CloseMonnayeur = False
        _DisableMonnayeur = False
        _DisableBillet = False
        _EnableMonnayeur = False
        _EnableBillet = False
        _ValideTransaction = False
        _TubeEmpty = False
        _TransactionOk = False
        _TransactionFin = False
        _TransactionEnCours = False
        _MntPayout = 0
        _Payout = False
        _AvaleBillet = False
        _DeviceEnabled = False
        _WaitDevice = False
        _MntInsere = 0

        lblMnt.Text = 0.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
        Me.tmrAffichage.Start()
        If CoincoChanger.ChangerHandle = 0 Then
            If CoincoChanger.Start = False Then
                RaiseEvent ErrorMessage("Erreur interne.")
                Return False
            End If
        End If
        CoincoChanger.ChangerHandle = 0
        Return True
    End Function

#Region "Ouverture dialogue"

    ''' <summary>
    ''' Hides the base OpenDialogue and marks both devices as wanted. In inhibit debug mode it
    ''' returns before any device is touched. After opening, it only sets _WaitDevice; the timer
    ''' then confirms that the devices are enabled.
    ''' </summary>
    Public Shadows Sub OpenDialogue()

        MyBase.OpenDialogue()

        _Device = DeviceEnum.Changer Or DeviceEnum.Bill

        If ModeDebug_InhiberMonnayeur = True Then
            Exit Sub
        End If

        If Init() = False Then
            Exit Sub
        End If

        If (_Device And DeviceEnum.Changer) = DeviceEnum.Changer Then
            If CoincoChanger.ChangerOpen Then
                _DefautMessage = True
            End If
        End If

        If ((_Device And DeviceEnum.Bill) = DeviceEnum.Bill) Then
            If CoincoBill.BillOpen() Then
                _DefautMessage = True
            End If
        End If

        _WaitDevice = True

    End Sub

#End Region '"Ouverture dialogue"


    ''' <summary>
    ''' Amounts arrive as integer cents and are divided by 100, so 250 starts a fixed-price sale of
    ''' 2.50.
    ''' </summary>
    Public Function StartTransaction(ByVal MntArticle As Integer) As Boolean

        Return StartTransaction(0.0, 0.0, TypePaiement.Fixe, MntArticle / 100)


    End Function

    ''' <summary>
    ''' Free-amount sale; for example 20 and 300 give a range of 0.20 to 3.00.
    ''' </summary>
    Public Function StartTransaction(ByVal MntMin As Integer, ByVal MntMax As Integer) As Boolean

        Return StartTransaction(MntMin / 100, MntMax / 100, TypePaiement.Libre)

    End Function


    ''' <summary>
    ''' Polls the shared changer-enabled flag every 100 ms until TimeOut milliseconds have passed.
    ''' It returns True as soon as the flag is set, or at once in inhibit debug mode.
    ''' </summary>
    Public Overrides Function WaitOpenCom(ByVal TimeOut As Integer) As Boolean

        MyBase.WaitOpenCom(TimeOut)

        If ModeDebug_InhiberMonnayeur = True Then Return True

        Dim FinTest As System.DateTime = System.DateTime.Now.AddMilliseconds(TimeOut)
        While System.DateTime.Now < FinTest

            If CoincoChangerAPI.DeviceChangerEnabled Then Return True
            Threading.Thread.Sleep(100)

        End While

        Return False

    End Function

#End Region

#Region " Private "

    Private Sub COINCO_Guardian6000_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.lblMntMin.Text = "0,20 " + Environnement.Environnement.GetCurrencySymbol
        Me.lblMntMax.Text = "3,00 " + Environnement.Environnement.GetCurrencySymbol
        lblMnt.Text = "0,00 " + Environnement.Environnement.GetCurrencySymbol
        tmrAffichage.Tag = 0

    End Sub

    ''' <summary>
    ''' Tells the changer API that the application is closing, so it can stop its own processing.
    ''' </summary>
    Private Sub COINCO_Guardian6000_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

        CoincoChangerAPI.ApplicationClosing = True


    End Sub


    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click

        Try
            Me.cmdOpen.Enabled = False
            OpenDialogue()

        Catch ex As Exception

            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        _CloseMonnayeur = True
    End Sub

    Private Sub cmdGetMntTubes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetMntTubes.Click
        lblMntTube.Text = GetMontantTubes()
    End Sub

    ''' <summary>
    ''' Accepts the bill held in escrow, then waits until the escrow is cleared before hiding the
    ''' panel.
    ''' </summary>
    Private Sub cmdContinuer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinuer.Click
        If CoincoBill.BillEscrow(1) Then
            WaitValidationBillet()
            pnlValideBillet.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the escrowed bill and, if that command succeeds, runs the normal cancel path.
    ''' </summary>
    Private Sub cmdAllReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllReset.Click
        If CoincoBill.BillEscrow(0) Then
            cmdAnnuler.PerformClick()
        End If
    End Sub

    Private Sub cmdRetourBillet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRetourBillet.Click
        If CoincoBill.BillEscrow(0) Then
            WaitValidationBillet()
            pnlValideBillet.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Validation is ignored while a bill is still in escrow, so only stacked credit is counted.
    ''' </summary>
    Private Sub cmdValider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValider.Click
        If CoincoBillAPI.EscrowCredit = 0 Then
            ValideTransaction()
        End If
    End Sub

    ''' <summary>
    ''' Requests disabling of both devices and waits for escrow to settle. Bill credit is then
    ''' folded into coin credit and cleared, so the end-of-transaction step sees the whole credit in
    ''' one counter. The timer then handles _FinTranscation as a cancelled sale.
    ''' </summary>
    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click

        If (_Device And -1) Then
            _DisableMonnayeur = True
        End If
        If (_Device And -1) Then
            _DisableBillet = True
            WaitValidationBillet()
            CoincoChangerAPI.CoinCredit += CoincoBillAPI.BillCredit
            CoincoBillAPI.BillCredit = 0
            pnlValideBillet.Visible = False
        End If
        _TransactionOk = False
        _FinTranscation = True

    End Sub

    ''' <summary>
    ''' Test entry point: starts a transaction from the values in the on-form controls.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click

        StartTransaction(spnMntMin.Value, spnMntMax.Value, IIf(optTypePaiement.Value = "fixe", TypePaiement.Fixe, TypePaiement.Libre), spnMntArticle.Value)
        cmdStart.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs the whole state machine. Credit display and the default-message delay run on every
    ''' tick. After that, nothing runs while a driver callback is in progress, and each later block
    ''' ends the tick with Exit Sub, so only the first pending step in this order runs per tick:
    ''' validate, tube check, device detection, enable, escrow decision, disable, escrow lever, end
    ''' of transaction, payout, end of payout, finish, close, error.
    ''' </summary>
    Private Sub tmrAffichage_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAffichage.Tick
        Static CptDeviceEnabled As Integer
        Static PayoutLance As Boolean
        Dim MntAPayer As Decimal
        Dim MntTempo As Integer
        Dim info As String
        Dim rendu As Double
        Dim MntTmp As Decimal

        ' Fixed price: amount left to pay is price minus credit, floored at zero. For a 2.00
        ' article and 2.50 of credit, -0.50 becomes 0, and that zero triggers validation. Free
        ' amount: the display shows the credit and copies it into the article value.
        If _TransactionEnCours AndAlso (CoincoChangerAPI.CoinCredit + CoincoBillAPI.BillCredit > 0) Then

            MntTmp = CDec(CoincoChangerAPI.CoinCredit) + CDec(CoincoBillAPI.BillCredit)

            If optTypePaiement.Value = "fixe" Then

                MntAPayer = spnMntArticle.Value - MntTmp
                MntAPayer = IIf(MntAPayer < 0, 0, MntAPayer)

            Else

                ' Reaching the maximum stops credit collection and disables both devices, leaving
                ' the user to validate the sale.
                If spnMntMax.Value > 0 Then
                    If MntTmp >= spnMntMax.Value Then
                        lblInfo.Text = "Montant maximum atteind" + vbCrLf + "Veuillez valider la vente"
                        _DisableMonnayeur = True
                        _DisableBillet = True
                        _TransactionEnCours = False
                    End If
                End If

                MntAPayer = CoincoChangerAPI.CoinCredit + CoincoBillAPI.BillCredit
                spnMntArticle.Value = MntAPayer

            End If

            lblMnt.Text = MntAPayer.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
            lblMnt.Refresh()

            If (MntAPayer = 0) Then
                _TransactionEnCours = False
                ValideTransaction()
            End If

        End If

        If CoincoChangerAPI.MessageArrive Then
            txtDebug.Visible = _ModeDebug_InhiberEcritureBDD
            txtDebug.AppendText(CoincoChangerAPI.InfoMessage & vbCrLf)
            txtDebug.ScrollToCaret()
            CoincoChangerAPI.MessageArrive = False
        End If

        ' Counts ticks in the timer's Tag; after 20 ticks a temporary message is replaced by the
        ' default text.
        If (_DefautMessage) Then

            tmrAffichage.Tag += 1
            If tmrAffichage.Tag >= 20 Then
                lblInfo.Text = defaultText
                _DefautMessage = False
                tmrAffichage.Tag = 0
            End If

        End If

        If (CoincoChangerAPI.ProcessingCallBack) Then
            Exit Sub
        End If


        ' The validation request from ValideTransaction is turned into disabling both devices and
        ' a successful end of transaction on the following ticks.
        If _ValideTransaction Then

            txtDebug.AppendText("_ValideTransaction=" & _ValideTransaction & vbCrLf)
            _ValideTransaction = False
            _DisableMonnayeur = True
            _DisableBillet = True
            _TransactionOk = True
            _FinTranscation = True
            Exit Sub

        End If

        ' Only checked once the changer is enabled, because tube counts are read from the changer
        ' state.
        If _TubeEmpty AndAlso CoincoChangerAPI.DeviceChangerEnabled Then
            txtDebug.AppendText("_TubeEmpty=" & _TubeEmpty & vbCrLf)
            _TubeEmpty = False
            IsTubeEmpty()
            Exit Sub
        End If

        ' After OpenDialogue, waits for the expected devices to report enabled, then switches the
        ' controls to transaction mode. If the bill validator reports a communication error or is
        ' still not enabled after 130 ticks, it is closed and the session goes on with the changer
        ' alone.
        If (Not _DeviceEnabled) And _WaitDevice Then

            If _Device = (DeviceEnum.Changer Or DeviceEnum.Bill) AndAlso CoincoChangerAPI.DeviceChangerEnabled AndAlso CoincoBillAPI.DeviceBillEnabled Then

                _DeviceEnabled = True

                ShowBillets = True

                ModeControlDebug(False)
                ModeControlInit(False, True)

                CptDeviceEnabled = 0
                Exit Sub

            ElseIf _Device = (DeviceEnum.Changer) AndAlso CoincoChangerAPI.DeviceChangerEnabled Then

                _DeviceEnabled = True
                ShowBillets = False
                ModeControlDebug(False)
                ModeControlInit(False, True)
                CptDeviceEnabled = 0

            Else

                CptDeviceEnabled += 1
                If CoincoBillAPI.ComError OrElse CptDeviceEnabled >= 130 Then
                    _Device = DeviceEnum.Changer
                    CptDeviceEnabled = 0
                    CoincoBill.BillClose()
                    ShowBillets = False
                    ModeControlInit(False, True)

                End If

            End If

        End If

        '----- Activation des devices 

        If _EnableMonnayeur AndAlso CoincoChangerAPI.DeviceChangerEnabled Then

            txtDebug.AppendText("_EnableMonnayeur=" & _EnableMonnayeur & " optTypePaiement.Value=" & optTypePaiement.Value & vbCrLf)
            CoincoChangerAPI.EscrowPressed = False

            _EnableMonnayeur = Not (CoincoChanger.ChangerEnable())
            If (optTypePaiement.Value = "fixe") Then
                _TubeEmpty = True
            End If
            Exit Sub
        End If

        If _EnableBillet AndAlso CoincoBillAPI.DeviceBillEnabled Then
            txtDebug.AppendText("_EnableBillet=" & _EnableBillet & " optTypePaiement.Value=" & optTypePaiement.Value & vbCrLf)
            _EnableBillet = Not (CoincoBill.BillEnable)
            Exit Sub
        End If

        ' Decides on a bill held in escrow. In free mode, a bill at or above the maximum is
        ' returned. Otherwise it is stacked only if the tubes can return change for stacked plus
        ' escrowed credit, converted to cents. For example, 1.00 stacked plus a 5.00 bill gives
        ' 600.
        If (_Device And -1) AndAlso CoincoBillAPI.EscrowCredit > 0 AndAlso CoincoBillAPI.BillInhibitedValue Then

            If optTypePaiement.Value = "libre" AndAlso spnMntMax.Value > 0 AndAlso CoincoBillAPI.EscrowCredit >= CDbl(spnMntMax.Value) Then
                lblInfo.Text = "Montant maximum atteind" + vbCrLf + "Veuillez faire l'appoint"
                CoincoBill.BillEscrow(0)
                WaitValidationBillet()
                _DefautMessage = True
            ElseIf IsRenduMonnaiePossible(System.Math.Round(((CoincoBillAPI.BillCredit + CoincoBillAPI.EscrowCredit) * 100))) Then

                CoincoBill.BillEscrow(1)
                WaitValidationBillet()

            Else
                CoincoBill.BillEscrow(0)
                WaitValidationBillet()
                lblInfo.Text = "Montant trop élevé" + vbCrLf + "Veuillez faire l'appoint"
                _DefautMessage = True

            End If


        End If


        ' Disabling the changer and the bill validator take separate ticks; disabling the bills
        ' also clears _DeviceEnabled.
        If _DisableMonnayeur AndAlso CoincoChangerAPI.DeviceChangerEnabled Then
            txtDebug.AppendText("_DisableMonnayeur=" & _DisableMonnayeur & vbCrLf)
            _DisableMonnayeur = False
            CoincoChanger.ChangerDisable()
            Exit Sub
        End If


        If _DisableBillet AndAlso CoincoBillAPI.DeviceBillEnabled Then
            txtDebug.AppendText("_DisableBillet=" & _DisableBillet & vbCrLf)
            _DisableBillet = False
            _DeviceEnabled = False
            CoincoBill.BillDisable()
            Exit Sub
        End If

        ' The changer's escrow lever cancels the sale. Any escrowed bill is returned, bill credit
        ' is moved into coin credit, and the transaction ends unsuccessfully.
        If ((Not _DisableMonnayeur) AndAlso (Not _FinTranscation) AndAlso CoincoChangerAPI.EscrowPressed) Then
            txtDebug.AppendText("EscrowPressed=" & CoincoChangerAPI.EscrowPressed & vbCrLf)
            CoincoChangerAPI.CoinCredit += CoincoBillAPI.BillCredit
            CoincoBill.BillEscrow(0)
            WaitValidationBillet()
            CoincoBillAPI.BillCredit = 0
            CoincoChangerAPI.EscrowPressed = False
            _DisableMonnayeur = True
            _DisableBillet = True
            _FinTranscation = True
            _TransactionOk = False
            Exit Sub
        End If

        ' Works out what to return. A successful fixed sale with overpayment pays back credit
        ' minus price, for example 3.00 - 2.20 = 0.80. A cancelled sale pays back the full credit
        ' after returning any escrowed bill. With no credit at all, the sale simply ends.
        If _FinTranscation Then

            txtDebug.AppendText("_FinTranscation=" & _FinTranscation & vbCrLf)
            _FinTranscation = False
            info = ""
            If (HasCredit()) Then

                If (_TransactionOk) Then

                    rendu = CDbl(CoincoBillAPI.BillCredit + CoincoChangerAPI.CoinCredit - spnMntArticle.Value)

                    If (optTypePaiement.Value = "fixe" AndAlso rendu > 0) Then
                        info = "Retour monnaie " & rendu.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
                        _MntPayout = CoincoChanger.CoinCreditInt(rendu)
                        _Payout = True
                    Else
                        _TransactionFin = True
                    End If

                Else

                    info = annuleText & (CoincoBillAPI.BillCredit + CoincoChangerAPI.CoinCredit).ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
                    _MntPayout = CoincoChanger.CoinCreditInt()

                    If (_Device And -1) Then

                        If CoincoBillAPI.EscrowCredit > 0 Then
                            If CoincoBill.BillEscrow(0) Then
                                txtDebug.AppendText("Reject Billet" & vbCrLf)
                            End If
                        End If

                        WaitValidationBillet()
                    End If

                    If (_Device And -1) Then
                        _Payout = True
                        txtDebug.AppendText("_Payout=True _TransactionOk=False" & vbCrLf)
                    End If

                End If

            Else

                info = "Opération annulée"

                _TransactionFin = True

            End If

            PrepareFinTransaction(info)
            Exit Sub

        End If


        ' Caps the request at RENDU_MAX: for 130000, MntTempo is 2500 and 130000 / 127500
        ' truncates to 1, so 127500 is requested. Because AndAlso binds tighter than OrElse,
        ' payout stops when the amount exceeds the article price in integer units, when it is
        ' zero, or when a payout was already launched but the changer reports nothing paid.
        If _Payout Then

            _Payout = False
            MntTempo = _MntPayout - RENDU_MAX

            If MntTempo > 0 Then
                If System.Math.Truncate(_MntPayout / 127500) > 0 Then
                    _MntPayout = RENDU_MAX
                Else
                    _MntPayout = MntTempo
                End If
            End If

            txtDebug.AppendText("_MntPayout=" & _MntPayout.ToString() & " BillCredit= " & CoincoBillAPI.BillCredit.ToString() & " CoinCredit=" & CoincoChangerAPI.CoinCredit.ToString() & vbCrLf)

            If _MntPayout > CoincoChanger.CoinCreditInt(spnMntArticle.Value) OrElse _MntPayout = 0 OrElse PayoutLance AndAlso _MntPayout > 0 AndAlso CoincoChangerAPI.PayoutValue = 0 Then

                _TransactionFin = True
                PayoutLance = False

            Else

                CoincoChanger.ChangerValuePayout(_MntPayout)
                PayoutLance = True

            End If

        End If

        ' When a payout ends, a successful sale finishes and records any leftover credit as
        ' inserted. A cancelled sale with credit remaining relaunches a payout for that remainder.
        If CoincoChangerAPI.EndPayout Then
            txtDebug.AppendText("CoinCoAPI.EndPayout=" & CoincoChangerAPI.EndPayout & vbCrLf)
            CoincoChangerAPI.EndPayout = False

            If (_TransactionOk) Then
                _TransactionFin = True
                If CoincoChangerAPI.CoinCredit + CoincoBillAPI.BillCredit > 0 Then
                    _MntInsere = CoincoChangerAPI.CoinCredit + CoincoBillAPI.BillCredit
                End If
            Else
                If CoincoChangerAPI.CoinCredit + CoincoBillAPI.BillCredit > 0 Then
                    _Payout = True
                    txtDebug.AppendText("Relance Payout=True" & vbCrLf)
                    _MntPayout = CoincoChanger.CoinCreditInt() + CoincoBill.BillCreditInt()
                Else
                    _TransactionFin = True
                End If
            End If

            Exit Sub

        End If


        ' FinTransaction reports the outcome, then the next tick closes the devices.
        If _TransactionFin Then

            txtDebug.AppendText("_TransactionFin=" & _TransactionFin & " lblTubeVide.Visible=" & lblTubeVide.Visible & vbCrLf)
            _TransactionFin = False
            FinTransaction(_TransactionOk)
            _TransactionOk = False
            _CloseMonnayeur = True

            Exit Sub

        End If

        If _CloseMonnayeur Then
            txtDebug.AppendText("_CloseMonnayeur=" & _CloseMonnayeur & vbCrLf)
            _CloseMonnayeur = False
            CloseDialogue()
            Exit Sub
        End If

        ' Forwards the changer's latest info message to the host as an error, once per raised
        ' flag.
        If CoincoChangerAPI.ErrorMonnayeur Then
            txtDebug.AppendText("CoinCoAPI.ErrorMonnayeur=" & CoincoChangerAPI.ErrorMonnayeur & vbCrLf)

            CoincoChangerAPI.ErrorMonnayeur = False
            RaiseEvent ErrorMessage(CoincoChangerAPI.InfoMessage)
        End If

    End Sub

    ''' <summary>
    ''' Sums count times coin value over all tubes and fills the detail label with "value = count"
    ''' pairs. A pair at an even index starts a new line and one at an odd index follows after five
    ''' spaces, so the layout depends on slot positions, not on how many pairs are shown.
    ''' </summary>
    Private Function GetMontantTubes() As String

        Dim MontantTubes As Double = 0.0
        Dim i As Integer
        Dim sret As String = ""

        For i = 0 To (CoincoChangerAPI.TubeCounts.Length - 1)
            MontantTubes += CoincoChangerAPI.TubeCounts(i).Count * CoincoChangerAPI.CoinInformations(i).Value
            If CoincoChangerAPI.CoinInformations(i).Value > 0 Then
                If sret <> "" Then
                    If i Mod 2 = 0 Then
                        sret &= vbCrLf
                    Else
                        sret &= Space(5)
                    End If
                End If
                sret &= CoincoChangerAPI.CoinInformations(i).Value.ToString("0.00") & " = " & CInt(CoincoChangerAPI.TubeCounts(i).Count)
            End If
        Next
        lblDetailTubes.Text = sret
        Return MontantTubes.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)

    End Function


    ''' <summary>
    ''' Escrowed bill credit counts too, so a cancel with only a bill in escrow still goes through
    ''' the refund path.
    ''' </summary>
    Protected Overrides Function HasCredit() As Boolean
        Return (CoincoChangerAPI.CoinCredit + CoincoBillAPI.BillCredit + CoincoBillAPI.EscrowCredit > 0)
    End Function

    ''' <summary>
    ''' Returns True at the first tube whose coin value is between 0 and 2 exclusive and holds at
    ''' most two coins, and shows the empty-tube label. Otherwise it hides the label. The loop
    ''' length comes from CoinDeposits.
    ''' </summary>
    Private Function IsTubeEmpty() As Boolean
        Dim TubeCount As Integer = 0

        For TubeCount = 0 To CoincoChangerAPI.CoinDeposits.Length - 1
            If (CoincoChangerAPI.CoinInformations(TubeCount).Value > 0 And CoincoChangerAPI.CoinInformations(TubeCount).Value < 2) AndAlso CoincoChangerAPI.TubeCounts(TubeCount).Count <= 2 Then
                lblTubeVide.Visible = True
                txtDebug.AppendText("Tube " & CoincoChangerAPI.CoinInformations(TubeCount).Value & " = " & CInt(CoincoChangerAPI.TubeCounts(TubeCount).Count) & vbCrLf)
                Return True
            End If
        Next
        lblTubeVide.Visible = False
        Return False

    End Function

    ''' <summary>
    ''' Counts only coins valued between 0 and 2 exclusive and keeps two of each in reserve. For
    ''' example, ten 0.50 coins and five 1.00 coins give 8*0.50 + 3*1.00 = 7.00, so a 500-cent
    ''' amount passes and an 800-cent amount fails.
    ''' </summary>
    Private Function IsRenduMonnaiePossible(ByVal Mnt As Integer) As Boolean
        Dim MontantTubes As Double = 0.0
        Dim i As Integer
        Dim sret As String = ""

        For i = 0 To (CoincoChangerAPI.TubeCounts.Length - 1)
            If (CoincoChangerAPI.CoinInformations(i).Value > 0 And CoincoChangerAPI.CoinInformations(i).Value < 2) AndAlso CoincoChangerAPI.TubeCounts(i).Count > 2 Then
                MontantTubes += (CoincoChangerAPI.TubeCounts(i).Count - 2) * CoincoChangerAPI.CoinInformations(i).Value
            End If
        Next

        System.Console.WriteLine("IsRenduMonnaiePossible Mnt=" & (Mnt / 100).ToString("0.00") & " Tubes = " & MontantTubes.ToString)

        If MontantTubes * 100 >= Mnt Then
            Return True
        Else
            Return False
        End If
    End Function
    'Tube vide = Tube <= 2

#Region " StartTransaction "

    ''' <summary>
    ''' Shows the amounts and mode in the controls that the timer reads, then sets the enable flags
    ''' so the timer enables both devices on later ticks. In inhibit debug mode the sale is finished
    ''' at once as successful.
    ''' </summary>
    Private Function StartTransaction(ByVal MntMin As Decimal, ByVal MntMax As Decimal, ByVal InfoTypePaiement As TypePaiement, Optional ByVal MntArticle As Decimal = 0) As Boolean

        spnMntMin.Value = MntMin
        spnMntMax.Value = MntMax
        spnMntArticle.Value = MntArticle

        lblInfo.Text = defaultText

        If InfoTypePaiement = TypePaiement.Fixe Then
            optTypePaiement.Value = "fixe"
            lblMnt.Text = MntArticle.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
        Else
            optTypePaiement.Value = "libre"
            lblMnt.Text = 0.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
        End If


        InitControl()

        If (_Device And -1) Then
            _EnableMonnayeur = True
        End If
        If (_Device And -1) Then
            _EnableBillet = True
        End If


        _TransactionEnCours = True

        If ModeDebug_InhiberMonnayeur = True Then

            PrepareFinTransaction("MODE DEBUG")
            FinTransaction(True)

        End If

    End Function

#End Region '" StartTransaction "

    ''' <summary>
    ''' Outside debug mode it does nothing unless an online device holds credit. It rejects credit
    ''' below the minimum (free mode) or below the price (fixed mode) and shows the required amount.
    ''' Otherwise it raises _ValideTransaction for the timer. In free mode the timer has already
    ''' copied the credit into the article value, so the final check passes.
    ''' </summary>
    Private Sub ValideTransaction()

        If (ModeDebug_InhiberMonnayeur = False) Then
            If (CoincoChanger.ChangerIsOnline AndAlso CoincoChangerAPI.CoinCredit > 0) _
                OrElse (CoincoBill.BillIsOnline AndAlso CoincoBillAPI.BillCredit > 0) Then

            Else
                Exit Sub
            End If
        End If

        If ModeDebug_InhiberMonnayeur Then
            _MntInsere = spnMntArticle.Value
        Else
            _MntInsere = CoincoChangerAPI.CoinCredit + CoincoBillAPI.BillCredit
        End If

        If optTypePaiement.Value = "libre" Then

            If spnMntMin.Value > 0 Then
                If _MntInsere < spnMntMin.Value Then
                    lblInfo.Text = "Montant minimum autorisé : " + spnMntMin.Value.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
                    _DefautMessage = True
                    Exit Sub
                End If
            End If
        Else
            If _MntInsere < spnMntArticle.Value Then
                lblInfo.Text = "Montant à payer : " + spnMntArticle.Value.ToString("0.00 " & Environnement.Environnement.GetCurrencySymbol)
                _DefautMessage = True
                Exit Sub
            End If
        End If


        If _MntInsere >= spnMntArticle.Value Then
            _ValideTransaction = True
        End If


    End Sub

    ''' <summary>
    ''' Blocks the calling thread, polling every 10 ms, while escrow credit is nonzero, for at most
    ''' about 500 polls (about 5 s). Returns False if escrow is still held when the wait ends.
    ''' </summary>
    Private Function WaitValidationBillet() As Boolean

        Dim Start As Integer

        Do
            Threading.Thread.Sleep(10)
            Start += 1
        Loop While CoincoBillAPI.EscrowCredit AndAlso Start <= 500

        If CoincoBillAPI.EscrowCredit OrElse Start > 500 Then
            Return False
        End If
        Return True

    End Function


#End Region

End Class
