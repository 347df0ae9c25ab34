' Drives a coin changer and bill validator through the NRIc2Wrapper object `pm`, turning device
' notifications into payment progress for fixed-amount, free-amount and float-loading
' transactions. Connexion opens the device and starts it so that its events are posted as
' WM_PAYMENTMESSAGE to the main form's window handle; processPMMessage then decodes each
' wParam/lParam pair. Credit events go through ValueIn, which sends them to MontantFixe or
' MontantLibre according to InfoTypePaiement. Those methods accept or reject escrowed bills, pay
' out change and end the sale through FinPaiement. Amounts are integer cents held in the inherited
' Mnt object. Tube, cash-box and note counts are shared with the modChangerCallback and
' modValidatorCallBack modules, which GetLevels reads back.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices

Public Class NRIc2
    Inherits Monnaie

#Region "Constantes"

    ''' <summary>
    ''' Standard Windows base value for application-defined window messages; anything at or above it
    ''' cannot clash with system messages.
    ''' </summary>
    Public Const WM_USER As Integer = &H400
    ''' <summary>
    ''' Message id the wrapper posts to the main form (0x400 + 33 = 0x421); it is passed to pm.start
    ''' in both connection paths.
    ''' </summary>
    Public Const WM_PAYMENTMESSAGE As Integer = WM_USER + 33
    ''' <summary>
    ''' Passed unchanged as the device-selection argument of pm.start.
    ''' </summary>
    Public Const PM_DEVICES As Integer = &H8003
    Public Const PM_PROTOCOL As Integer = &H1

#End Region

#Region "Variables privees"

    ''' <summary>
    ''' Single wrapper instance, created in the constructor; every device command in the class goes
    ''' through it.
    ''' </summary>
    Private pm As NRIc2Wrapper
    ''' <summary>
    ''' Outcome flag: set to True when a sale validates and to False on cancellation.
    ''' </summary>
    Private _Succes As Boolean = False
    ''' <summary>
    ''' Windows Forms timer, so Tick runs on the UI thread; a "changer OK" notification stops it,
    ''' and if it fires first the machine is declared out of service.
    ''' </summary>
    Private WithEvents _tmrTimeOut As New System.Windows.Forms.Timer
    Private th As Thread
    Private ResetNRI As Boolean = False
    ''' <summary>
    ''' Denomination of the last credited value, remembered so that a later "coin routed to cash
    ''' box" event can move that coin from the tube count to the cash-box total.
    ''' </summary>
    Private lastValueIn As Integer

#End Region

#Region "Constructeur"

    Public Sub New()
        ' Only the wrapper is created here; the device is opened later by Connexion.
        pm = New NRIc2Wrapper
    End Sub

#End Region

#Region "Timer TimeOut"

    ''' <summary>
    ''' Fin du TimeOut
    ''' pas de monnayeur connecté on annule
    ''' </summary>
    Private Sub _tmrTimeOut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _tmrTimeOut.Tick
        ' Stopped first so the cancellation and out-of-service message happen only once.
        _tmrTimeOut.Stop()
        OnMessage(New MessageEventArgs(MessageEventArgs.TypeMessage.FinInitEnCours))
        ' Passing False means no threshold was exceeded; the method disables acceptance and
        ' refunds whatever was inserted, if refunds are allowed.
        AnnuleMontantFixe(False)

        OnMessage(New MessageEventArgs("MONNAYEUR HORS SERVICE", MessageEventArgs.TypeMessage.AfficheInfo))
    End Sub

#End Region

#Region "Surcharge des methodes"

    ''' <summary>
    ''' Annulation de transaction à montant fixe
    ''' </summary>
    ''' <param name="seuilDepasse"></param>
    ''' <remarks></remarks>
    Public Overrides Sub AnnuleMontantFixe(ByVal seuilDepasse As Boolean)
        ' Acceptance is turned off before the refund so that no coin or bill can be credited while
        ' change is being paid out.
        DisableControl()

        Dim msg As String = "OPÉRATION ANNULÉE"
        OnMessage(New MessageEventArgs(msg, MessageEventArgs.TypeMessage.PrepareFinTransaction))
        ' Annulation does the refund, sets ARendre and ends the payment.
        Annulation()
    End Sub

    ''' <summary>
    ''' Annulation de transaction à montant libre
    ''' </summary>
    ''' <param name="seuilDepasse"></param>
    ''' <remarks></remarks>
    Public Overrides Sub AnnuleMontantLibre(ByVal seuilDepasse As Boolean)
        ' Free-amount cancellation has no logic of its own and reuses the fixed-amount path,
        ' refund rule included.
        AnnuleMontantFixe(seuilDepasse)
    End Sub

    ''' <summary>
    ''' Connexion au monnayeur
    ''' </summary>
    ''' <returns>vide si reussi, sinon message d'erreur</returns>
    ''' <remarks></remarks>
    Public Overrides Function Connexion() As String
        Try
            OnMessage(New MessageEventArgs("Ouverture des ports USB ...", MessageEventArgs.TypeMessage.AfficheInfo))
            ' The device must be open before options are set and before it is started.
            pm.open(65536)
            OnMessage(New MessageEventArgs("Ok", MessageEventArgs.TypeMessage.AfficheInfo))
            ' Options are set between open and start.
            Call SetOptions()
            OnMessage(New MessageEventArgs("Lancement du Start ...", MessageEventArgs.TypeMessage.AfficheInfo))
            ' Registers the main form's handle as the receiver of device notifications; from here
            ' on, events reach processPMMessage as WM_PAYMENTMESSAGE.
            pm.start(frmMain.Handle, WM_PAYMENTMESSAGE, PM_DEVICES, 1, 0)
            OnMessage(New MessageEventArgs("Ok", MessageEventArgs.TypeMessage.AfficheInfo))
            IsConnected = True

            ' Runs only after IsConnected is True; an exception here also lands in the Catch and
            ' reports the machine as out of service.
            InitialiseMonnayeur()

            ' An empty string signals success to the caller; any exception falls through to the
            ' error text below.
            Return ""
        Catch ex As Exception
            Console.WriteLine("ERREUR " + ex.Message)
        End Try
        Return "Monnayeur hors service"
    End Function

    ''' <summary>
    ''' Deconnexion du Changer
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Deconnexion() As Boolean
        Try
            OnMessage(New MessageEventArgs("Lancement du Stop ...", MessageEventArgs.TypeMessage.AfficheInfo))
            ' Payment is stopped before the ports are closed, the reverse of Connexion's
            ' open-then-start order.
            pm.stopPayment()
            OnMessage(New MessageEventArgs("Ok" + vbNewLine + "Fermeture des ports USB ...", MessageEventArgs.TypeMessage.AfficheInfo))
            pm.close()
            OnMessage(New MessageEventArgs("Ok", MessageEventArgs.TypeMessage.AfficheInfo))
            IsConnected = False
            Return True
        Catch ex As PaymentManagerException
            LogMonnayeur("Deconnexion " + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' active ou desactive les billets
    ''' </summary>
    ''' <param name="enable"></param>
    ''' <returns>vrai ou faux</returns>
    ''' <remarks></remarks>
    Public Overrides Function EnableBills(ByVal enable As Boolean) As Boolean
        ' Mnt is created lazily, so later code that reads or writes Mnt's fields does not meet
        ' Nothing when no transaction has started.
        If Mnt Is Nothing Then
            Mnt = New Monnaie.Montant
        End If

        ' The wrapper's result is returned as-is; DisableControl and StartTransaction rely on it
        ' to detect a failed device.
        Return pm.enableBills(enable)
    End Function

    ''' <summary>
    ''' active ou desactive les pieces 
    ''' </summary>
    ''' <param name="enable"></param>
    ''' <returns>vrai ou faux</returns>
    ''' <remarks></remarks>
    Public Overrides Function EnableCoins(ByVal enable As Boolean) As Boolean
        If Mnt Is Nothing Then
            Mnt = New Monnaie.Montant
        End If

        Return pm.enableCoins(enable)
    End Function

    ''' <summary>
    ''' en final, le payout renvoit true ou false
    ''' </summary>
    ''' <param name="mnt"></param>
    ''' <returns>vrai ou faux</returns>
    ''' <remarks></remarks>
    Public Overrides Function Payout(ByVal mnt As Integer) As Boolean
        Try
            ' The amount actually paid, as reported by the wrapper, is stored in the shared
            ' callback module rather than in Mnt. If an exception occurs, the function ends
            ' without a Return and so yields Boolean's default, False.
            modChangerCallback.PayoutCoinInt = pm.payout(mnt)
            LogMonnayeur("payout " + modChangerCallback.PayoutCoinInt.ToString)
            Return True
        Catch ex As Exception
            LogMonnayeur("payout " + mnt.ToString + " - " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' payout coin manuel
    ''' </summary>
    ''' <param name="type"></param>
    ''' <param name="nbPieceARendre"></param>
    ''' <returns>vrai ou faux</returns>
    ''' <remarks></remarks>
    Public Overrides Function Payout(ByVal type As Short, ByVal nbPieceARendre As Integer) As Boolean
        Try
            ' Works on a copy so the log message in the Catch can still show the requested count.
            Dim nb As Integer = nbPieceARendre
            Dim payoutCoin As Integer = modChangerCallback.PayoutCoinInt
            If (nbPieceARendre > 0) Then
                ' Coins are ejected in batches of at most 15 per call; for example, 40 coins
                ' become calls of 15, 15 and 10. A count of 0 or less skips the loop and still
                ' returns True.
                Do
                    If (nb > 15) Then
                        pm.ejectCoin(type, 15)
                        nb = nb - 15
                    Else
                        pm.ejectCoin(type, nb)
                        nb = 0
                    End If
                Loop While (nb > 0)

                ' Lets pending window messages, including the device's payout notifications, be
                ' processed before returning.
                Application.DoEvents()
            End If
            Return True
        Catch ex As PaymentManagerException
            LogMonnayeur("payout type=" + type.ToString + " nb=" + nbPieceARendre.ToString + " - " + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Demarrage d'une transaction
    ''' </summary>
    ''' <param name="mntMini"></param>
    ''' <param name="mntMaxi"></param>
    ''' <param name="typeDePaiement"></param>
    ''' <remarks></remarks>
    Public Overrides Sub StartTransaction(ByVal mntMini As Integer, ByVal mntMaxi As Integer, ByVal typeDePaiement As TypePaiement)
        ' The base class runs first to record the amounts and payment type that this override then
        ' works with.
        MyBase.StartTransaction(mntMini, mntMaxi, typeDePaiement)
        Try
            ' TotalMonnayeur caps the change MontantFixe will promise; if the read fails it keeps
            ' its previous value and the transaction continues.
            Mnt.TotalMonnayeur = pm.getMntMax()
        Catch ex As PaymentManagerException
            LogMonnayeur("StartTransaction " + ex.Message)
        End Try
        ' Escrow is enabled so that bills stop in escrow (event 50) before being accepted or
        ' returned by billAccept.
        pm.enableEscrow(True)
        ' AndAlso means bills are not enabled when coin enabling fails; either failure takes the
        ' out-of-service branch.
        If ((Me.EnableCoins(True) AndAlso Me.EnableBills(True))) Then
            ' Change is offered only when IsTubesVides is False, so a LibreSansRendu transaction
            ' never gives change.
            Rendu = Not (IsTubesVides())
        Else
            OnMessage(New MessageEventArgs(MessageEventArgs.TypeMessage.DisableControl))
            OnMessage(New MessageEventArgs("MONNAYEUR HORS SERVICE", MessageEventArgs.TypeMessage.AfficheInfo))
            IsConnected = False
            ' The transaction ends at once without waiting for a timeout.
            Me.FinPaiement()
        End If
    End Sub

    ''' <summary>
    ''' Demarrage d'une transaction a montant libre
    ''' </summary>
    ''' <param name="mntAPayer">montant minimum qui peut être payer (sinon pas utilisé)</param>
    ''' <remarks></remarks>
    Public Overrides Sub StartTransaction(ByVal mntAPayer As Integer)
        MyBase.StartTransaction(mntAPayer)
    End Sub

    ''' <summary>
    ''' Montant fixe, validation directe
    ''' </summary>
    ''' <param name="seuilDepasse"></param>
    ''' <remarks></remarks>
    Public Overrides Sub ValideMontantFixe(ByVal seuilDepasse As Boolean)
        ' Shows the amount due again while the inserted total is below the price; when the price
        ' is covered this method does nothing.
        If Mnt.TotalInsere < Mnt.APayer Then
            Dim message As String = "Montant à payer : " + VELRELIA.Conversion.Convert.AmountToDecimal(Mnt.APayer) + " " + VELRELIA.Environnement.Environnement.GetCurrencySymbol()
            OnMessage(New MessageEventArgs(message, MessageEventArgs.TypeMessage.AfficheInfo))
        End If
    End Sub

    ''' <summary>
    ''' Montant libre confirm validation
    ''' </summary>
    ''' <param name="seuilDepasse"></param>
    ''' <remarks></remarks>
    Public Overrides Sub ValideMontantLibre(ByVal seuilDepasse As Boolean)
        ' Runs only when something has been inserted and no bill is waiting in escrow, so a
        ' pending bill cannot be left unresolved by validation.
        If Mnt.TotalInsere > 0 AndAlso Mnt.EscrowCreditInt = 0 Then
            ' With escrow at 0 this compares TotalInsere alone with Mini; for example, Mini 200
            ' and 150 inserted shows the minimum and keeps the transaction open.
            If Mnt.Mini > 0 AndAlso Mnt.TotalInsere + Mnt.EscrowCreditInt < Mnt.Mini Then
                Dim message As String = "Montant minimum autorisé : " + VELRELIA.Conversion.Convert.AmountToDecimal(Mnt.Mini) + " " + VELRELIA.Environnement.Environnement.GetCurrencySymbol()
                OnMessage(New MessageEventArgs(message, MessageEventArgs.TypeMessage.AfficheInfo))
                Return
            End If
            OnMessage(New MessageEventArgs("VALIDATION EN COURS...", MessageEventArgs.TypeMessage.PrepareFinTransaction))
            DisableControl()
            ' In free mode the price becomes whatever was inserted, so nothing is owed back and no
            ' change is paid.
            Mnt.APayer = Mnt.TotalInsere
            Mnt.PrixPaye = Mnt.TotalInsere
            Mnt.ARendre = 0
            Mnt.PayoutCoinInt = 0
            _Succes = True
            Me.FinPaiement()
        End If
    End Sub

#End Region

#Region "Fonctions - methodes"

    ''' <summary>
    ''' retourne la liste des niveaux
    ''' </summary>
    ''' <returns>dictionnaire valeur / nombre</returns>
    ''' <remarks></remarks>
    Public Function GetLevels() As Dictionary(Of Integer, Integer)
        ' Keys are denominations in cents, with key 0 holding the cash-box total; every key starts
        ' at 0 so callers always get the full set, even after an exception.
        Dim dico As New Dictionary(Of Integer, Integer)
        Dim str As String = ""
        Dim coins As String
        Dim coinsLevels As String() = Nothing
        Dim billsLevels As String() = Nothing
        Dim connected As Boolean = False
        Dim state As String = ""

        dico.Add(0, 0) ' cash box
        dico.Add(5, 0)
        dico.Add(10, 0)
        dico.Add(20, 0)
        dico.Add(50, 0)
        dico.Add(100, 0)
        dico.Add(200, 0)
        dico.Add(500, 0)
        dico.Add(1000, 0)
        dico.Add(2000, 0)
        Try
            dico(0) = modChangerCallback.CashBoxInt
            ' Tube indices 0 to 5 map to the 5, 10, 20, 50, 100 and 200 cent coins; the same
            ' mapping is used by ValueIn, ValueOut and UpdateTubeCount.
            dico(5) = pm.getTubeLevel(0)
            dico(10) = pm.getTubeLevel(1)
            dico(20) = pm.getTubeLevel(2)
            dico(50) = pm.getTubeLevel(3)
            dico(100) = pm.getTubeLevel(4)
            dico(200) = pm.getTubeLevel(5)

            ' update tube count in changer module for controle d'ajustement
            modChangerCallback.TubeCount_Renamed(0).Count = dico(5)
            modChangerCallback.TubeCount_Renamed(1).Count = dico(10)
            modChangerCallback.TubeCount_Renamed(2).Count = dico(20)
            modChangerCallback.TubeCount_Renamed(3).Count = dico(50)
            modChangerCallback.TubeCount_Renamed(4).Count = dico(100)
            modChangerCallback.TubeCount_Renamed(5).Count = dico(200)

            ' Coin values are set in currency units; UpdateTubeCount multiplies them by 100 to get
            ' cents, so they must be set before that decoding runs.
            modChangerCallback.CoinInformation_Renamed(0).Value = 0.05
            modChangerCallback.CoinInformation_Renamed(1).Value = 0.1
            modChangerCallback.CoinInformation_Renamed(2).Value = 0.2
            modChangerCallback.CoinInformation_Renamed(3).Value = 0.5
            modChangerCallback.CoinInformation_Renamed(4).Value = 1
            modChangerCallback.CoinInformation_Renamed(5).Value = 2

            ' Note counts come from the validator module's own counters, which ValueIn increments;
            ' they are left at 0 when bills are not in use.
            If UseBillet Then
                dico(500) = modValidatorCallBack.NoteInformation_Renamed(0).Count
                dico(1000) = modValidatorCallBack.NoteInformation_Renamed(1).Count
                dico(2000) = modValidatorCallBack.NoteInformation_Renamed(2).Count
            End If
            coins = "Coins : "
            For i As Integer = 0 To 5
                ' Builds a summary such as "5=12 10=8 …", converting each coin value back to
                ' cents.
                coins += modChangerCallback.CoinInformation_Renamed(i).Value * 100 & "=" & modChangerCallback.TubeCount_Renamed(i).Count & " "
            Next
            coins += "Cashbox=" + VELRELIA.Conversion.Convert.AmountToDecimal(modChangerCallback.CashBoxInt) + " "
            coins += "Bills : "
            coins += "500=" + modValidatorCallBack.NoteInformation_Renamed(0).Count.ToString + " "
            coins += "1000=" + modValidatorCallBack.NoteInformation_Renamed(1).Count.ToString + " "
            coins += "2000=" + modValidatorCallBack.NoteInformation_Renamed(2).Count.ToString + " "
        Catch ex As Exception
            LogMonnayeur("GetLevels " + ex.Message)
        End Try
        Return dico
    End Function

    ''' <summary>
    ''' methode callback qui donne le retour du listener
    ''' </summary>
    ''' <param name="wParam"></param>
    ''' <param name="lParam"></param>
    ''' <remarks></remarks>
    Sub processPMMessage(ByVal wParam As Integer, ByVal lParam As Integer)
        ' wParam selects the device or event kind (1 to 4 are device status codes, higher values
        ' are money and error events); lParam carries the status code or the amount in cents.
        Select Case wParam

            Case 1         ' Changer
                Select Case lParam
                    Case 0
                        LogMonnayeur("Changer found") : Exit Sub
                    Case 1
                        LogMonnayeur("Monnayeur OK")
                        ' The changer answered in time, so the timeout that would declare it out
                        ' of service is cancelled.
                        _tmrTimeOut.Stop()
                        Exit Sub
                    Case 2
                        LogMonnayeur("Changer out of order") : Exit Sub
                    Case 3
                        ' Only marks the machine disconnected; no transaction is cancelled here.
                        LogMonnayeur("Changer not found") : IsConnected = False : Exit Sub
                    Case 4
                        LogMonnayeur("Tube of changer empty") : Exit Sub
                    Case 16
                        ' The coin just counted into a tube by ValueIn went to the cash box
                        ' instead, so the no-argument overload moves lastValueIn from the tube
                        ' count to CashBoxInt.
                        LogMonnayeur("Coin routed to cashBox") : UpdateTubeCount() : Exit Sub
                    Case 17
                        LogMonnayeur("Coin routed to tube") : Exit Sub
                    Case Else
                        ' Any other changer status is treated as an encoded payout report and
                        ' decoded by the overload that takes lParam.
                        UpdateTubeCount(lParam) : Exit Sub
                End Select


            Case 2       ' bill validator
                Select Case lParam
                    Case 0
                        LogMonnayeur("Bill validator found") : Exit Sub
                    Case 1
                        LogMonnayeur("Bill validator ready") : Exit Sub
                    Case 2
                        LogMonnayeur("Bill validator out of order") : Exit Sub
                    Case 3
                        ' Bill handling is turned off; GetLevels then leaves the note counts at 0
                        ' and the flag returns to True only on a validator reset (event 66/2).
                        LogMonnayeur("Bill validator not found") : UseBillet = False : Exit Sub
                    Case 16
                        LogMonnayeur("Bill routed to cassette") : Exit Sub
                    Case Else
                        LogMonnayeur("Unknow status bill " & CStr(wParam) & " " & CStr(lParam)) : Exit Sub
                End Select

            Case 3              ' Cashless
                Select Case lParam
                    Case 0
                        LogMonnayeur("Cashless found") : Exit Sub
                    Case 1
                        LogMonnayeur("Cashless ready") : Exit Sub
                    Case 2
                        LogMonnayeur("Cashless out of order") : Exit Sub
                    Case 3
                        LogMonnayeur("Cashless not found") : Exit Sub
                    Case Else
                        LogMonnayeur("Unknow status Cashless " & CStr(wParam) & " " & CStr(lParam)) : Exit Sub
                End Select

            Case 4              ' Hopper
                Select Case lParam
                    Case 0
                        LogMonnayeur("Hopper validator found") : Exit Sub
                    Case 1
                        LogMonnayeur("Hopper validator ready") : Exit Sub
                    Case 2
                        LogMonnayeur("Hopper validator out of order") : Exit Sub
                    Case 3
                        LogMonnayeur("Hopper validator not found") : Exit Sub
                    Case Else
                        LogMonnayeur("Unknow status Hopper " & CStr(wParam) & " " & CStr(lParam)) : Exit Sub
                End Select

                ' debut des cas
            Case 17 ' coin accepted - Money in Changer
                LogMonnayeur("Coin accepted - Money in changer " & lParam.ToString)
                ' A coin is credited immediately; there is no escrow stage for coins.
                Mnt.CoinCreditInt += lParam
                Mnt.TotalInsere += lParam
                ValueIn(lParam)

            Case 18 'bill accepted
                LogMonnayeur("Bill accepted " & lParam.ToString)
                ' The bill leaves escrow for good, so the escrow credit is cleared before ValueIn;
                ' this makes MontantFixe pay change from coins instead of calling billAccept
                ' again.
                Mnt.BillCreditInt += lParam
                Mnt.TotalInsere += lParam
                Mnt.EscrowCreditInt = 0
                ValueIn(lParam)

            Case 33 ' Payout changer
                LogMonnayeur("Payout changer " & lParam.ToString)


            Case Is = 49 ' 0x31 Reject Button Pressed - Escrow or Escrow lever activation
                LogMonnayeur("Reject button pressed - Escrow or Escrow lever activation")

            Case Is = 50 '0x32 Bill Escrow - bill is in escrow
                Select Case lParam
                    Case -1
                        ' Bill was rejected/returned from Escrow position
                        LogMonnayeur("Escrow reject")
                        ' A returned bill removes its pending credit; ValueIn is not called, so
                        ' the payment logic is not run again.
                        Mnt.EscrowCreditInt = 0

                    Case Is > 0
                        ' Bill in Escrow ' valeur en lParam
                        LogMonnayeur("Bill Escrow " & lParam.ToString)
                        ' The bill's value is held as escrow credit, not in TotalInsere;
                        ' MontantFixe and MontantLibre count it to decide between billAccept(True)
                        ' and billAccept(False).
                        Mnt.EscrowCreditInt = lParam
                        ValueIn(lParam)

                End Select

            Case Is = 65 ' 0x41 Changer Errors
                Select Case lParam
                    Case 0
                        LogMonnayeur("Changer communication error")
                    Case 1
                        LogMonnayeur("Changer was reset")
                        ' After a changer reset this command is sent again and the UI is told
                        ' initialisation has ended.
                        pm.setCoin(4, 1, 0, 0)
                        OnMessage(New MessageEventArgs(MessageEventArgs.TypeMessage.FinInitEnCours))
                    Case 2
                        LogMonnayeur("Bill validator reset")
                    Case 3
                        LogMonnayeur("Sensor problem")
                    Case 4
                        LogMonnayeur("Defective changer motor")
                    Case 5
                        LogMonnayeur("Changer tube jam")
                    Case 6
                        LogMonnayeur("Coin jam in validator")
                    Case 7
                        LogMonnayeur("Bill validator ROM checksum error")
                    Case 8
                        LogMonnayeur("Hanger ROM checksum error")
                    Case 9
                        LogMonnayeur("Bill validator cash-box out of position")
                    Case 10
                        LogMonnayeur("Changer tube sensor defect")
                    Case 11
                        LogMonnayeur("Payment unit disabled")
                    Case 12
                        LogMonnayeur("Changer Acceptor unplugged")
                    Case 13
                        LogMonnayeur("Changer coin jam")
                    Case 14
                        LogMonnayeur("Changer Coin routing error")
                    Case Else
                        LogMonnayeur("Error unknow from changer " + lParam.ToString)
                End Select

            Case Is = 66 ' 0x42 Bill Validator Errors

                Select Case lParam
                    Case 0
                        LogMonnayeur("Bill v. communication error")
                    Case 2
                        LogMonnayeur("Bill v. was reset")
                        UseBillet = True
                        ' The True argument tells the UI to show bill acceptance again now that
                        ' the validator is back.
                        OnMessage(New MessageEventArgs("", MessageEventArgs.TypeMessage.AfficheBillet, True))
                    Case 9
                        LogMonnayeur("Bill v. cashbox out of position")
                    Case 11
                        LogMonnayeur("Bill v. unit disabled")
                    Case Else
                        LogMonnayeur("Error unknow from Bill validator " + lParam.ToString)
                End Select

            Case Else
                LogMonnayeur("unknow message wParam=" + wParam.ToString + " lParam=" + lParam.ToString)
        End Select
    End Sub

    ''' <summary>
    ''' retourne la valeur du "setCoin"
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="selection"></param>
    ''' <param name="info1"></param>
    ''' <param name="info2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function setCoin(ByVal command As Integer, ByVal selection As Integer, ByVal info1 As Integer, ByVal info2 As Integer) As Integer
        ' Public pass-through so callers outside the class can send raw coin commands; the
        ' wrapper's return value is returned unchanged.
        Return pm.setCoin(command, selection, info1, info2)
    End Function

#End Region

#Region "Methodes privees"

    Private Sub AffichePayout(ByVal MntPayout As Integer)
        ' MntPayout is in cents and is converted to a decimal amount with the currency symbol for
        ' display.
        OnMessage(New MessageEventArgs("RETOUR MONNAIE " + vbNewLine + VELRELIA.Conversion.Convert.AmountToDecimal(MntPayout) + "  " + VELRELIA.Environnement.Environnement.GetCurrencySymbol, MessageEventArgs.TypeMessage.PrepareFinTransaction))
    End Sub

    ''' <summary>
    ''' Annulation e montant fixe ou libre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Annulation()
        ' A refund is attempted only when money was inserted and change is allowed; otherwise
        ' PayoutCoinInt keeps its previous value.
        If Mnt.TotalInsere > 0 AndAlso Rendu Then
            AffichePayout(Mnt.TotalInsere)
            Try
                Mnt.PayoutCoinInt = pm.payout(Mnt.TotalInsere)
                LogMonnayeur("payout " + Mnt.PayoutCoinInt.ToString)
            Catch ex As PaymentManagerException
                LogMonnayeur("payout annulation " + ex.Message)
            End Try
        End If

        ' Whatever the changer could not pay back is left in ARendre; for example, 300 inserted
        ' and 250 paid gives ARendre 50.
        Mnt.ARendre = Mnt.TotalInsere - Mnt.PayoutCoinInt
        _Succes = False
        FinPaiement()
        LogMonnayeur("[Annulation] MntInsere=" + VELRELIA.Conversion.Convert.AmountToDecimal(Mnt.TotalInsere) + " Payout=" + VELRELIA.Conversion.Convert.AmountToDecimal(Mnt.PayoutCoinInt))
    End Sub

    ''' <summary>
    ''' Connexion au monnayeur dans un thread
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConnexionThread()
        Try
            ' Same sequence as Connexion, but with no buffer argument to open, no options, no UI
            ' messages and no device initialisation.
            pm.open()
            pm.start(frmMain.Handle, WM_PAYMENTMESSAGE, PM_DEVICES, 1, 0)
            IsConnected = True
        Catch ex As Exception
            Console.WriteLine("ERREUR " + ex.Message)
        End Try
    End Sub

    Private Sub DisableControl()
        OnMessage(New MessageEventArgs(MessageEventArgs.TypeMessage.DisableControl))
        ' Each disable failure is only logged; the transaction goes on regardless.
        If Not EnableCoins(False) Then
            LogMonnayeur("disableAllCashItems")
        End If
        If Not EnableBills(False) Then
            LogMonnayeur("disableAllCashItems")
        End If
    End Sub

    Private Sub FinPaiement(Optional ByVal majTransaction As Boolean = True)
        ' Ending a payment refreshes the tube, cash-box and note levels; the optional argument
        ' does not change what happens here.
        Dim dico As Dictionary(Of Integer, Integer) = GetLevels()
    End Sub

    Private Function IsTubesVides() As Boolean
        Dim mntMax As Integer
        Try
            ' If the read fails, mntMax keeps its default of 0, so the tubes are treated as empty
            ' and no change is offered.
            mntMax = pm.getMntMax()
        Catch ex As Exception
            LogMonnayeur("IsTubesVides " + ex.Message)
        End Try
        If mntMax <> 0 AndAlso InfoTypePaiement <> TypePaiement.Fixe Then
        End If
        ' With no change available this returns True; otherwise it returns True only for
        ' LibreSansRendu, so that payment mode never gives change.
        If mntMax = 0 Then
            Return True
        Else
            Return (InfoTypePaiement = TypePaiement.LibreSansRendu)
        End If
    End Function

    Private Sub LogMonnayeur(ByVal text As String)
        ' Log lines are sent as on-screen info messages, not written to a file.
        OnMessage(New MessageEventArgs(text, MessageEventArgs.TypeMessage.AfficheInfo))
    End Sub

    ''' <summary>
    ''' Méthode appelée dans un cas de paiement fixe
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MontantFixe()
        'Mise à jour des controles
        Dim Succes As Boolean = True
        ' Credit counts the bill in escrow, so the decision on a pending bill includes its value
        ' before it is accepted.
        Dim MntCredit As Integer = Mnt.CoinCreditInt + Mnt.EscrowCreditInt + Mnt.BillCreditInt
        Dim ResteAPayer As Integer = Mnt.APayer - MntCredit
        LogMonnayeur("[NewMontant] MntAPayer=" + VELRELIA.Conversion.Convert.AmountToDecimal(Mnt.APayer) + " ResteAPayer=" + VELRELIA.Conversion.Convert.AmountToDecimal(ResteAPayer) + " MntInsere=" + VELRELIA.Conversion.Convert.AmountToDecimal(Mnt.TotalInsere))

        ' Outcomes: 0 means exact payment and the sale ends; a negative value means overpayment
        ' and change is due; a positive value means more money is needed. For example, price 150
        ' with 100 in coins gives 50 still due.
        Select Case ResteAPayer
            'Si egalite
            Case 0
                DisableControl()
                _Succes = True
                OnMessage(New MessageEventArgs("VALIDATION EN COURS...", MessageEventArgs.TypeMessage.PrepareFinTransaction))
                ' With exact payment no change should be due, so the price paid is the credit
                ' minus any payout already recorded.
                Mnt.PrixPaye = MntCredit - Mnt.PayoutCoinInt
                FinPaiement()
            Case Is < 0
                '  Inverser
                ResteAPayer *= -1
                If Mnt.EscrowCreditInt > 0 Then
                    ' AndAlso binds tighter than OrElse, so the bill is returned when change is
                    ' off, when a non-zero RetourMonnaieMax is exceeded, or when the changer holds
                    ' less than the change due. For example, a 500 bill for a price of 50 needs
                    ' 450 in change, which is refused if TotalMonnayeur is 300.
                    If Not Rendu OrElse Mnt.RetourMonnaieMax <> 0 AndAlso ResteAPayer > Mnt.RetourMonnaieMax OrElse ResteAPayer > Mnt.TotalMonnayeur Then
                        pm.billAccept(False)
                        Mnt.EscrowCreditInt = 0
                        OnMessage(New MessageEventArgs(MessageEventArgs.TypeMessage.AfficheFaiteAppoint))
                        Return
                    End If
                End If

                ' From here the overpayment is accepted, so acceptance stops before change is
                ' handled.
                DisableControl()

                If Rendu Then
                    AffichePayout(MntCredit - Mnt.APayer)
                    If Mnt.EscrowCreditInt > 0 Then
                        ' The bill is accepted and the method returns; the bill-accepted event
                        ' (18) then clears escrow and calls this method again, which reaches the
                        ' coin payout below with the same amount due.
                        pm.billAccept(True)
                        Return
                    Else
                        Try
                            ' Change is the credit above the price; for example, 600 credited for
                            ' 150 gives a request for 450.
                            Mnt.PayoutCoinInt = pm.payout(MntCredit - Mnt.APayer)
                            LogMonnayeur("payout " + Mnt.PayoutCoinInt.ToString)
                        Catch ex As PaymentManagerException
                            LogMonnayeur("payout montantFixe " + ex.Message)
                        End Try
                    End If
                End If

                Mnt.ARendre = ResteAPayer - Mnt.PayoutCoinInt
                Mnt.PrixPaye = ResteAPayer - Mnt.PayoutCoinInt

                _Succes = True
                ' A partial payout, where the changer returned less than requested, ends the
                ' payment with False instead of the default True.
                If (Mnt.PayoutCoinInt <> MntCredit - Mnt.APayer) Then
                    'Il y a eu une erreur de payout
                    Succes = False
                End If

                FinPaiement(Succes)
            Case Is > 0
                If Mnt.EscrowCreditInt > 0 Then
                    pm.billAccept(True)
                Else
                    ' Shows the remaining amount only when no bill is pending; a pending bill is
                    ' accepted instead, and its accept event shows the updated total.
                    OnMessage(New MessageEventArgs(ResteAPayer.ToString, MessageEventArgs.TypeMessage.AfficheMontant))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' methode privee montant libre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MontantLibre()
        ' The total includes any escrowed bill; for example, Maxi 1000 with 700 inserted and a 500
        ' bill in escrow reaches 1200, so the bill is returned.
        If Mnt.Maxi > 0 AndAlso Mnt.TotalInsere + Mnt.EscrowCreditInt >= Mnt.Maxi Then   ' Si le maxi est atteint
            If (Mnt.EscrowCreditInt > 0) Then
                pm.billAccept(False)
                Mnt.EscrowCreditInt = 0
                OnMessage(New MessageEventArgs(MessageEventArgs.TypeMessage.AfficheFaiteAppoint))
            Else
                OnMessage(New MessageEventArgs(Mnt.TotalInsere.ToString, MessageEventArgs.TypeMessage.AfficheMontant))
                ' When coins alone reach the maximum, the sale validates automatically, without
                ' waiting for the user.
                ValideMontantLibre(False)
            End If
        Else ' Si le maxi n'est pas atteint
            If Mnt.EscrowCreditInt > 0 Then
                ' Below the maximum a pending bill is always accepted, and its accept event runs
                ' this method again with the new total.
                pm.billAccept(True)
            End If
            OnMessage(New MessageEventArgs(Mnt.TotalInsere.ToString, MessageEventArgs.TypeMessage.AfficheMontant))
        End If
    End Sub

    ''' <summary>
    ''' active le mode acceptanceDelayed pour pouvoir cloturer le passage des pieces 
    ''' </summary>
    ''' <remarks>page 79 manuel pour option valueless mode</remarks>
    Private Sub SetOptions()
        Try
            pm.optionSet("A"c, 1, 0, 0) 'acceptanceDelayed 1 => activé, 0 => modifie l'état de l'option
            pm.optionSet("A"c, 3, 0, 0) 'enableNegativeRejection 1 => activé, 0 => modifie l'état de l'option 
        Catch ex As PaymentManagerException
            LogMonnayeur(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' decode le mode valueless level management
    ''' </summary>
    ''' <param name="lparam">int value</param>
    ''' <remarks>8 bit par eco46 0x80ABBBBB</remarks>
    Private Sub UpdateTubeCount(ByVal lparam As Integer)
        Try
            ' Hex gives uppercase digits with no prefix, padded to four characters. For example,
            ' lparam &H1203 gives "1203": the leading "1" marks a payout, tube index 2, and 3
            ' coins.
            Dim value As String = Hex(lparam).PadLeft(4, "0"c)   ' int to hex 8 bit in a string
            If value.StartsWith("1") Then
                Dim tubeIndex As Integer = Convert.ToInt32(value.Substring(1, 1), 16)   ' index du tube
                Dim nbCoin As Integer = Convert.ToInt32(value.Substring(2), 16)     ' nombre de pieces
                ' Continuing the example, tube 2 drops by 3 and PayoutCoinInt rises by 0.2 × 100 ×
                ' 3 = 60 cents, using the coin values set in GetLevels.
                modChangerCallback.TubeCount_Renamed(tubeIndex).Count -= nbCoin     ' decremente la valeur du tube
                modChangerCallback.PayoutCoinInt += modChangerCallback.CoinInformation_Renamed(tubeIndex).Value * 100 * nbCoin

                ' Counts are clamped at zero because the tracked estimate can be lower than the
                ' real number of coins paid out.
                If modChangerCallback.TubeCount_Renamed(tubeIndex).Count < 0 Then
                    modChangerCallback.TubeCount_Renamed(tubeIndex).Count = 0
                End If
                LogMonnayeur("payout " & (modChangerCallback.CoinInformation_Renamed(tubeIndex).Value * 100).ToString & " * " & nbCoin.ToString)
            End If
        Catch ex As Exception
            LogMonnayeur("UpdateTubeCount " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' mise à jour des tubes du changer (page 71 de la doc)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateTubeCount()
        ' Only the six coin values are handled; after a bill, or after a correction already made,
        ' nothing changes because lastValueIn is then 0 or a bill value.
        Select Case lastValueIn
            Case 5
                modChangerCallback.TubeCount_Renamed(0).Count -= 1
                ' The coin value moves from the tube estimate to the cash-box total, and
                ' lastValueIn is cleared so the same coin cannot be moved twice.
                modChangerCallback.CashBoxInt += lastValueIn
                lastValueIn = 0
            Case 10
                modChangerCallback.TubeCount_Renamed(1).Count -= 1
                modChangerCallback.CashBoxInt += lastValueIn
                lastValueIn = 0
            Case 20
                modChangerCallback.TubeCount_Renamed(2).Count -= 1
                modChangerCallback.CashBoxInt += lastValueIn
                lastValueIn = 0
            Case 50
                modChangerCallback.TubeCount_Renamed(3).Count -= 1
                modChangerCallback.CashBoxInt += lastValueIn
                lastValueIn = 0
            Case 100
                modChangerCallback.TubeCount_Renamed(4).Count -= 1
                modChangerCallback.CashBoxInt += lastValueIn
                lastValueIn = 0
            Case 200
                modChangerCallback.TubeCount_Renamed(5).Count -= 1
                modChangerCallback.CashBoxInt += lastValueIn
                lastValueIn = 0
        End Select
    End Sub

    Private Sub ValueIn(ByVal value As Integer)
        Console.WriteLine(String.Format("valueIn={0}", value))

        'verification validité du montant entree
        If value >= 5 AndAlso value <= 2000 Then
            Select Case InfoTypePaiement
                Case TypePaiement.Fixe
                    MontantFixe()

                    ' If a bill has just been accepted, escrow is already 0, so the method returns
                    ' before the counters; that bill was counted when it entered escrow. A bill
                    ' still held in escrow after MontantFixe falls through and is counted here.
                    If value >= 500 AndAlso Mnt.EscrowCreditInt = 0 Then
                        'Si premier appoint
                        Return
                    End If

                Case TypePaiement.Libre, TypePaiement.LibreSansRendu
                    ' Once the minimum is reached, the UI is told to disable cancelling.
                    If Mnt.TotalInsere >= Mnt.Mini Then
                        OnMessage(New MessageEventArgs(MessageEventArgs.TypeMessage.DisableAnnuler))
                    End If
                    MontantLibre()

                    If value >= 500 AndAlso Mnt.EscrowCreditInt = 0 Then
                        'Si premier appoint
                        Return
                    End If

                Case TypePaiement.FondCaisse
                    ' Float loading only shows the inserted value; no transaction logic runs.
                    OnMessage(New MessageEventArgs(value.ToString, MessageEventArgs.TypeMessage.AfficheMontant))

            End Select
        End If

        ' Stored before the counters so that a following "routed to cash box" event can move this
        ' coin out of its tube.
        lastValueIn = value
        ' Coins increment the shared tube counts and bills the validator's note counts; both are
        ' estimates until GetLevels reloads the tubes from the device.
        Select Case value
            Case 5
                modChangerCallback.TubeCount_Renamed(0).Count += 1
            Case 10
                modChangerCallback.TubeCount_Renamed(1).Count += 1
            Case 20
                modChangerCallback.TubeCount_Renamed(2).Count += 1
            Case 50
                modChangerCallback.TubeCount_Renamed(3).Count += 1
            Case 100
                modChangerCallback.TubeCount_Renamed(4).Count += 1
            Case 200
                modChangerCallback.TubeCount_Renamed(5).Count += 1

            Case 500
                modValidatorCallBack.NoteInformation_Renamed(0).Count += 1
            Case 1000
                modValidatorCallBack.NoteInformation_Renamed(1).Count += 1
            Case 2000
                modValidatorCallBack.NoteInformation_Renamed(2).Count += 1

        End Select
    End Sub

    ''' <summary>
    ''' Reverse of the counting in ValueIn: removes one unit of the given denomination from the tube
    ''' or note counts, without clamping at zero.
    ''' </summary>
    Private Sub ValueOut(ByVal value As Integer)
        If value = 5 Then
            modChangerCallback.TubeCount_Renamed(0).Count -= 1
        End If
        If value = 10 Then
            modChangerCallback.TubeCount_Renamed(1).Count -= 1
        End If
        If value = 20 Then
            modChangerCallback.TubeCount_Renamed(2).Count -= 1
        End If
        If value = 50 Then
            modChangerCallback.TubeCount_Renamed(3).Count -= 1
        End If
        If value = 100 Then
            modChangerCallback.TubeCount_Renamed(4).Count -= 1
        End If
        If value = 200 Then
            modChangerCallback.TubeCount_Renamed(5).Count -= 1
        End If

        If value = 500 Then
            modValidatorCallBack.NoteInformation_Renamed(0).Count -= 1
        End If
        If value = 1000 Then
            modValidatorCallBack.NoteInformation_Renamed(1).Count -= 1
        End If
        If value = 2000 Then
            modValidatorCallBack.NoteInformation_Renamed(2).Count -= 1
        End If
    End Sub

#End Region

End Class
