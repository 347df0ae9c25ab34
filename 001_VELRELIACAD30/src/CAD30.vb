' Runs a half-duplex serial dialogue with a card payment terminal, one byte at a time, as a state
' machine held in etape. A request starts with env_startDemande sending ENQ; after the terminal's
' ACK, env_demande sends the frame from DemandeCAD30, and once that frame is acknowledged, EOT
' closes the turn. The terminal's answer opens with its own ENQ and arrives as STX-framed blocks,
' which ReadByteThread parses field by field into a Traitement, checking and acknowledging each
' block's LRC until TraitementFinal decodes the message and raises the matching event. Incoming
' bytes are queued by DataReceived, or by polling under Mono, and consumed on the reader thread,
' while the byte timer only sets a flag that the same thread turns into retries through
' TraitementTimeOut. Error paths go through OnErreur, which returns the machine to idle.
Imports System.IO.Ports
Imports System.Threading

Public Class CAD30
    Private WithEvents COM As SerialPort
    Private WithEvents tmrEtat As System.Windows.Forms.Timer
    ''' <summary>
    ''' Timeout for the byte currently awaited; attente_Octet sets its interval per byte, and its
    ''' Elapsed handler runs on a pool thread, so it only sets timeOutR.timeOut for ReadByteThread
    ''' to act on.
    ''' </summary>
    Private WithEvents tmrAttenteOctet As System.Timers.Timer
    ''' <summary>
    ''' Request being exchanged; retries resend this same object, and TraitementTimeOut and
    ''' attente_Octet read it.
    ''' </summary>
    Private DemandeEnCours As DemandeCAD30

#Region "Constantes de Transmission"

    Private Const STX As Integer = 2   ' Start Transmission
    Private Const ETX As Integer = 3   ' End Transmission 
    Private Const EOT As Integer = 4   ' End Of Transmission
    Private Const ENQ As Integer = 5   ' Enquiry
    Private Const ACK As Integer = 6   ' Acknowledge
    Private Const LF As Integer = 10   ' Line Feed
    Private Const DLE As Integer = 16  ' digit lapse end - renvoyé quand longueur du message (2 octets) = 1024 Car max
    Private Const NAK As Integer = 21  ' Negative Acknowledge
    Private Const ETB As Integer = 23  ' End Trame Blocs - Fin de bloc: suite dans le bloc suivant

    Private Structure timeOutReception
        Public timeOut As Boolean
        Public waitOct As Byte
    End Structure

#End Region

    Private Const LOG_TRANS As String = "C:\Velrelia\LogTransCB.txt"

    Private dtTimeOut As Date                ' heure expiration time out
    ''' <summary>
    ''' Bytes read from the port and not yet parsed; NextByte(True) fills it from the DataReceived
    ''' thread or the reader thread, and NextByte() empties it one byte at a time, both under
    ''' SyncLock Me.
    ''' </summary>
    Private buff As Queue(Of Byte) = New Queue(Of Byte)
    ''' <summary>
    ''' Protocol state: 0 idle, 1 waiting ACK to our ENQ, 2 waiting ACK to the request frame, 11
    ''' waiting STX, 12 to 23 inside a received frame; Close and env_startDemande treat any value
    ''' above 10 as a reception in progress.
    ''' </summary>
    Private etape As Integer = 0
    ''' <summary>
    ''' Message being rebuilt from the terminal's blocks; Nothing means the next STX starts a new
    ''' message in state 12, otherwise that STX continues the current one in state 20.
    ''' </summary>
    Private traitementData As Traitement
    ''' <summary>
    ''' Set by Close; ReadByteThread still drains buff before it exits.
    ''' </summary>
    Private stopReadByte As Boolean = False
    Private demarrage = False
    ''' <summary>
    ''' Retry counter for the current step; the tests against 2 allow three attempts (0, 1, 2)
    ''' before an error is raised.
    ''' </summary>
    Private nbTentative As Integer = 0
    Private bCollision As Boolean = False
    Private bTelecollecte As Boolean = False
    ''' <summary>
    ''' Set when an unexpected byte arrives while waiting for STX, so the NAK is sent only once the
    ''' queued bytes have been consumed.
    ''' </summary>
    Private sendNak As Boolean = False
    ''' <summary>
    ''' Shared between the timer thread, which sets timeOut, and the reader thread, which clears it
    ''' and uses waitOct to pick the recovery.
    ''' </summary>
    Private timeOutR As New timeOutReception

#Region "ToolBoxEvents"

    Public Delegate Sub AfficheurHandler(ByVal sender As Object, ByVal e As AfficheurEventArgs)
    Public Delegate Sub ErreurHandler(ByVal sender As Object, ByVal e As InfosEventArgs)
    Public Delegate Sub EtatCAD30Handler(ByVal sender As Object, ByVal e As EtatCAD30EventArgs)
    Public Delegate Sub ReceiveInfosHandler(ByVal sender As Object, ByVal e As InfosEventArgs)
    Public Delegate Sub SendInfosHandler(ByVal sender As Object, ByVal e As InfosEventArgs)
    Public Delegate Sub TicketHandler(ByVal sender As Object, ByVal e As InfosEventArgs)

    Public Event Erreur As ErreurHandler
    Public Event EtatCAD30 As EtatCAD30Handler
    Public Event SendInfos As SendInfosHandler
    Public Event ReceiveInfos As ReceiveInfosHandler
    Public Event Ticket As TicketHandler
    Public Event Afficheur As AfficheurHandler

#End Region

    Private _etatCyclique As Boolean

    ''' <summary>
    ''' Creates the port at 9600 baud and the two timers but opens nothing; the 3000 ms status timer
    ''' runs only while EtatCyclique is True.
    ''' </summary>
    Public Sub New(ByVal NumPort As Integer)
        _PortCom = NumPort
        Me.COM = New SerialPort("COM" & _PortCom.ToString, 9600)
        Me.COM.ReadTimeout = 2500
        Me.tmrEtat = New System.Windows.Forms.Timer
        Me.tmrEtat.Interval = 3000
        tmrAttenteOctet = New System.Timers.Timer(5000)
    End Sub

    Public Property EtatCyclique() As Boolean
        Get
            Return _etatCyclique
        End Get
        Set(ByVal value As Boolean)
            _etatCyclique = value
            ' Enabling the timer here is what starts or stops the periodic status requests.
            tmrEtat.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Last state decoded from the terminal; DemandeEtatCAD30 sets it to EnAttente while a status
    ''' request is outstanding.
    ''' </summary>
    Private _Etat As EMVBase.CREtat = EMVBase.CREtat.NonDisponible
    Public ReadOnly Property Etat() As EMVBase.CREtat
        Get
            Return _Etat
        End Get
    End Property

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return COM.IsOpen
        End Get
    End Property

    Private _PortCom As Integer = 1
    ''' <summary>
    ''' Only read when the port is built and in Open, so a new value takes effect at the next Open.
    ''' </summary>
    Public Property PortCom() As Integer
        Get
            Return _PortCom
        End Get
        Set(ByVal value As Integer)
            _PortCom = value
        End Set
    End Property

    ''' <summary>
    ''' Elapsed runs on a pool thread; it only records the timeout, so all port writes for recovery
    ''' happen on ReadByteThread.
    ''' </summary>
    Private Sub tmrAttenteOctet_Tick(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrAttenteOctet.Elapsed
        tmrAttenteOctet.Stop()
        Console.WriteLine("tmrAttenteOctet t" & nbTentative & " octet=" & timeOutR.waitOct)
        timeOutR.timeOut = True
    End Sub

    Private Sub tmrEtat_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrEtat.Tick
        ' Skips the poll while a status answer is still awaited; DemandeEtatCAD30 marks that wait
        ' with EnAttente, and TraitementFinal replaces it with the decoded state.
        If _etatCyclique AndAlso _Etat <> EMVBase.CREtat.EnAttente Then DemandeEtatCAD30()
    End Sub

    Private Sub COM_PinChanged(ByVal sender As Object, ByVal e As SerialPinChangedEventArgs) Handles COM.PinChanged
        ' The message is sent for every PinChanged event, whatever pin changed.
        OnSendInfos("Cable port COM" & _PortCom.ToString & " débranché..." & vbCrLf)
    End Sub

    Private Sub COM_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles COM.DataReceived
        ' Only moves the available bytes into buff; parsing happens on ReadByteThread.
        NextByte(True)
    End Sub

    Public Function Close() As Boolean
        Try
            ' Stops the reader from taking new work, then waits up to 20 s for a reception in
            ' progress (etape above 10) to finish and for the queue to empty before closing the
            ' port.
            stopReadByte = True
            tmrAttenteOctet.Stop()
            tmrEtat.Stop()
            Dim dtFin As Date = Date.Now.AddSeconds(20)
            While etape > LF OrElse buff.Count > 0
                Thread.Sleep(5)
                If Date.Now >= dtFin Then Exit While
            End While
            buff.Clear()
            COM.Close()
            Return True
        Catch ex As Exception
            OnErreur(New InfosEventArgs(ex.Message))
            Return False
        End Try
    End Function

    Public Sub DemandeAbandon()
        ' Both timers stop first, so neither a status poll nor a pending timeout interferes with
        ' the abort request.
        tmrEtat.Stop()
        tmrAttenteOctet.Stop()
        env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.Abandon))
    End Sub

    Public Sub DemandeEnregistrement(ByVal iMnt As Integer)
        ' Zero is accepted here, unlike DemandeSolvabilite, which needs a positive amount.
        If iMnt >= 0 Then
            tmrEtat.Stop()
            env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.Enregistrement, iMnt))
        Else
            OnErreur(New InfosEventArgs("Montant < 0 - Impossible de continuer"))
        End If
    End Sub

    Public Sub DemandeEtatCAD30()
        ' Marks the state as awaiting so tmrEtat_Tick does not send another status request before
        ' the answer is decoded.
        _Etat = EMVBase.CREtat.EnAttente
        env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.EtatCAD30))
    End Sub

    Public Sub DemandeEtatTelecollecte()
        env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.EtatTelecollecte))
    End Sub

    Public Sub DemandeEtatTeleparametrage()
        env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.EtatTeleparametrage))
    End Sub

    ''' <summary>Demande la désactivation du mode Reel et l'activation du mode test(Telecollecte, Enregistrement et Solvabilité)</summary>
    Public Sub DemandeExploitationMode(ByVal modeTest As Boolean)
        env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.ExploitationMode, True))
    End Sub

    Public Sub DemandeReboot()
        env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.RebootCAD30))
    End Sub

    Public Sub DemandeConsultation()
        env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.Consultation))
    End Sub

    Public Sub DemandeMiseAHeure(ByVal dt As Date)
        env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.ChangementDateHeure, dt))
    End Sub

    Public Sub DemandeTelecollecte()
        tmrEtat.Stop()
        env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.Telecollecte))
    End Sub

    Public Sub DemandeSolvabilite(ByVal iMnt As Integer, Optional ByVal CarteTest As Boolean = False)
        ' Negative and zero amounts are both refused and reported through OnErreur, which also
        ' resets the machine.
        If iMnt > 0 Then
            tmrEtat.Stop()
            env_startDemande(New DemandeCAD30(DemandeCAD30.NumDemande.Solvabilite, iMnt, CarteTest))
        Else
            OnErreur(New InfosEventArgs("Montant de la transaction = 0 - Impossible de continuer"))
        End If
    End Sub

    Public Function Open(Optional ByVal simulateur As Boolean = False) As Boolean
        Try
            ' An open port is closed first, which waits for any reception in progress.
            If Me.COM.IsOpen Then Close()

            ' The name is rebuilt from PortCom, so a port number changed after construction is
            ' used here.
            Me.COM.PortName = "COM" + _PortCom.ToString
            Try
                ' A threshold of 1 raises DataReceived as soon as any byte arrives.
                COM.ReceivedBytesThreshold = 1
            Catch ex As NotImplementedException ' Mono : ni seuil ni DataReceived, ReadByteThread relève le port
            End Try
            COM.Open()
            OnReceiveInfos("Connecté au port " & COM.PortName & vbCrLf)

            ' The reader thread handles parsing and timeouts while the port is open; stopReadByte
            ' is cleared before it starts so the loop does not exit at once.
            Dim thReadByte As New Threading.Thread(AddressOf ReadByteThread)
            stopReadByte = False
            thReadByte.Start()
            demarrage = True

            tmrEtat.Tag = ""
            ' With a simulator, a consultation is sent immediately as the first request.
            If simulateur Then DemandeConsultation()

            Return True
        Catch ex As Exception
            OnErreur(New InfosEventArgs(ex.Message))
            Return False
        End Try
    End Function

    Public Sub RazDemandeEnCours()
        ' The request is kept when a collision is recorded, so it can still be resent.
        If Not bCollision Then DemandeEnCours = Nothing
        RazAttenteOctet()
    End Sub

    ''' <summary>
    ''' Arms the single byte timeout for the byte now expected: 5 s for ACK, 10 s for STX, 3 s for
    ''' ETX, 500 ms for EOT unless timeMs gives another value, and for ENQ 5 s, or 300000 ms for a
    ''' solvency request. For ENQ during a reboot it reports an error and returns without arming
    ''' anything.
    ''' </summary>
    Private Sub attente_Octet(ByVal oct As Byte, Optional ByVal timeMs As Integer = 0)
        Dim sEntete As String = ""
        tmrAttenteOctet.Stop()
        Select Case oct
            Case ACK
                tmrAttenteOctet.Interval = 5000
                sEntete = "ACK"
            Case ENQ
                If DemandeEnCours.Demande = DemandeCAD30.NumDemande.Solvabilite Then
                    tmrAttenteOctet.Interval = 300000 ' 5mn
                ElseIf DemandeEnCours.Demande = DemandeCAD30.NumDemande.RebootCAD30 Then
                    OnErreur(New InfosEventArgs("Reboot en cours"))
                    Exit Sub
                Else
                    tmrAttenteOctet.Interval = 5000
                End If
                sEntete = "ENQ"
            Case EOT
                tmrAttenteOctet.Interval = IIf(timeMs > 0, timeMs, 500)
                sEntete = "EOT"
            Case ETX
                tmrAttenteOctet.Interval = 3000
                sEntete = "ETX"
            Case STX
                tmrAttenteOctet.Interval = 10000
                sEntete = "STX"
        End Select
        ' The flag is cleared before the timer restarts so a timeout left over from the previous
        ' wait is not acted on.
        timeOutR.timeOut = False
        timeOutR.waitOct = oct
        If sEntete <> "" AndAlso sEntete <> "ETX" Then OnReceiveInfos("-> Attente " & sEntete & " : ")
        tmrAttenteOctet.Start()
    End Sub

    ''' <summary>
    ''' Starts a request: waits up to 15 s for any reception in progress to end, makes dme the
    ''' current request, sends ENQ and waits for ACK in state 1. If the port is closed, the request
    ''' is only logged and dropped, with no error event.
    ''' </summary>
    Private Sub env_startDemande(ByVal dme As DemandeCAD30)
        Try
            If Not COM.IsOpen Then LogTransCB("[env_startDemande] " & dme.Demande.ToString & " " & COM.PortName & " fermé") : Exit Sub
            COM.ReadTimeout = 1000
            Dim dtFin As Date = Date.Now.AddSeconds(15)
            ' State 1 passes straight through, so a retry issued while still in state 1 is not
            ' delayed.
            While etape <> 1 AndAlso etape > LF
                Thread.Sleep(500)
                If Date.Now >= dtFin Then Exit While
            End While
            DemandeEnCours = dme
            stopReadByte = False
            etape = 1
            OnSendInfos(String.Format("{1}{2} Start demande {0}{1}", dme.Demande.ToString, vbCrLf, Date.Now.ToString("HH:mm:ss.fff")))
            Console.WriteLine("Start demande " & DemandeEnCours.Demande.ToString)
            COM.Write(Chr(ENQ))
            attente_Octet(ACK)
        Catch ex As Exception
            OnErreur(New InfosEventArgs(ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Called once state 1 has received ACK; every byte from GetBufferToSend is written, then the
    ''' next ACK is expected in state 2.
    ''' </summary>
    Private Sub env_demande()
        Try
            Dim data() As Byte = DemandeEnCours.GetBufferToSend
            For Each Car As Byte In data
                COM.Write(Chr(Car))
            Next
            Console.WriteLine("Envoi demande " & DemandeEnCours.Demande.ToString)
            OnSendInfos("-> Envoi demande " & DemandeEnCours.Demande.ToString & vbCrLf)
            attente_Octet(ACK)
        Catch ex As Exception
            OnErreur(New InfosEventArgs(ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Rejects the block being received: the partial message is dropped, state 11 is set, and STX
    ''' is awaited so the next block starts again at state 12.
    ''' </summary>
    Private Sub env_NAK(ByVal Message As String)
        etape = 11
        OnReceiveInfos(vbCrLf & Message & vbCrLf)
        traitementData = Nothing
        tmrAttenteOctet.Stop()
        COM.Write(Chr(NAK))
        attente_Octet(STX)
    End Sub

    ''' <summary>
    ''' Runs on every pass of ReadByteThread and acts only once per expired wait, choosing the
    ''' recovery from the byte that was awaited.
    ''' </summary>
    Private Sub TraitementTimeOut()
        If timeOutR.timeOut Then
            timeOutR.timeOut = False
            Select Case timeOutR.waitOct
                Case ACK
                    LogTransCB("TimeOut t" & nbTentative & " ACK -> send EOT")
                    ' A timeout during the ENQ handshake moves state 1 to -1, which no case
                    ' handles, so stray bytes are ignored until the retry's env_startDemande sets
                    ' state 1 again.
                    etape = IIf(etape = 1, -1, etape)
                    COM.Write(New Byte() {EOT}, 0, 1)
                    ' Counter values 0 and 1 lead to another attempt 3 s later; the third timeout
                    ' raises the error.
                    If nbTentative >= 2 Then
                        OnErreur(New InfosEventArgs("TimeOut sur ACK après 3 tentatives"))
                        Exit Select
                    End If
                    nbTentative += 1
                    If DemandeEnCours IsNot Nothing Then
                        ' With a collision recorded, the flag is cleared and no retry is started.
                        If bCollision Then
                            LogTransCB("Send après collision " & bCollision)
                            bCollision = False
                        Else
                            startDemandeWithTempo(DemandeEnCours)
                        End If
                    End If

                Case ENQ
                    LogTransCB("TimeOut" & nbTentative & " ENQ -> send EOT")
                    If Not bCollision Then COM.Write(New Byte() {EOT}, 0, 1)
                    If nbTentative >= 2 Then
                        OnErreur(New InfosEventArgs("TimeOut sur ENQ"))
                        Exit Select
                    End If
                    nbTentative += 1
                    startDemandeWithTempo(DemandeEnCours)

                ' After the final block's ACK (state 23), a missing EOT is an error and the
                ' message is not decoded; in other states the timeout is answered with ACK.
                Case EOT ' Fin de trame reçue -> acquittement
                    If etape = ETB Then
                        etape = 0
                        LogTransCB("TimeOut EOT - erreur")
                        OnErreur(New InfosEventArgs("TimeOut sur EOT"))
                        Exit Select
                    End If
                    LogTransCB("TimeOut" & nbTentative & " EOT -> send ACK")
                    COM.Write(Chr(ACK))

                ' If no answer starts within 10 s, the exchange is abandoned and the machine
                ' returns to idle without raising an error.
                Case STX
                    LogTransCB("TimeOut STX -> état initial")
                    etape = 0
                    nbTentative = 0

                ' A frame that does not end within 3 s of its STX is rejected with NAK, up to
                ' three times.
                Case ETX
                    LogTransCB("TimeOut" & nbTentative & " " & timeOutR.waitOct & " -> send NAK")
                    If nbTentative >= 2 Then
                        OnErreur(New InfosEventArgs("TimeOut sur STX ETX"))
                        Exit Select
                    End If
                    nbTentative += 1
                    env_NAK("TimeOut STX ETX - envoi NAK")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Appends one comma-separated record per registration, unsuccessful solvency or collection
    ''' report to JournalDeFondCB.log in the application folder; other data types produce no record.
    ''' Errors are caught and only written to the console.
    ''' </summary>
    Private Sub JournalDeFond(ByVal data As IInfos, ByVal textDiagnostic As String)
        Const SEP As Char = ","c

        Dim sb As New System.Text.StringBuilder
        Try
            Dim cr As IInfos

            Dim toPath As String = [Global].Variables.AppDir & "\JournalDeFondCB.log"
            ' The header line is written only when the file does not exist yet, and its columns
            ' follow the order of the values appended below.
            If Not System.IO.File.Exists(toPath) Then
                sb.Append("Opération" & SEP & " ")
                sb.Append("EnteteTicket" & SEP & " ")
                sb.Append("DateHeure" & SEP & " ")
                sb.Append("EnseigneAccepteur" & SEP & " ")
                sb.Append("TypeTransaction" & SEP & " ")
                sb.Append("NumContrat" & SEP & " ")
                sb.Append("NumSIRET.Trim" & SEP & " ")
                sb.Append("TypeActiviteCommerciale" & SEP & " ")
                sb.Append("TypePaiement" & SEP & " ")
                sb.Append("TypeSite" & SEP & " ")
                sb.Append("NumComptePrimairePorteur" & SEP & " ")
                sb.Append("Tasa" & SEP & " ")
                sb.Append("DateFinValiditeCarte" & SEP & " ")
                sb.Append("CodeService" & SEP & " ")
                sb.Append("Cryptogramme" & SEP & " ")
                sb.Append("CodeAlphaDevise" & SEP & " ")
                sb.Append("NumLogique" & SEP & " ")
                sb.Append("NumTransaction" & SEP & " ")
                sb.Append("NumRemise" & SEP & " ")
                sb.Append("ModeLectureNumPorteur" & SEP & " ")
                sb.Append("NumAutorisationTransaction" & SEP & " ")
                sb.Append("CodeForcage" & SEP & " ")
                sb.Append("MntTransaction" & SEP & " ")
                sb.Append("CodeAlphaDevise" & SEP & " ")
                sb.Append("PartieFractDevise" & SEP & " ")
                sb.Append("MntTransactionContreValeur" & SEP & " ")
                sb.Append("CodeAlphaDeviseContreValeur" & SEP & " ")
                sb.Append("PartieFractDeviseContreValeur" & SEP & " ")
                sb.Append("PiedTicket" & SEP & " ")
                sb.Append("AID" & SEP & " ")
                sb.Append("Label")
                IO.FileRW.AddToLogFile(toPath, sb.ToString)
                sb.Remove(0, sb.Length)
            End If


            If TypeOf data Is CRInfosEnregistrement Then
                cr = CType(data, CRInfosEnregistrement)
                sb.Append(String.Concat("Enregistrement: ", textDiagnostic, ", ").ToUpper)
            ElseIf TypeOf (data) Is CRInfosSolvabilite Then
                cr = CType(data, CRInfosSolvabilite)
                sb.Append(String.Concat("Solvabilité non aboutie: ", textDiagnostic, ", ").ToUpper)
            ElseIf TypeOf (data) Is CRInfosTelecollecte Then
                cr = CType(data, CRInfosTelecollecte)
                ' A collection report without a remittance list is still logged, with a note added
                ' to its diagnostic.
                If CType(data, CRInfosTelecollecte).InfosRemises Is Nothing Then
                    textDiagnostic &= " (aucune remise)"
                End If
                sb.Append(String.Concat("Télécollecte: ", textDiagnostic, ", ").ToUpper)
            Else
                Exit Sub
            End If

            sb.Append(cr.EnteteTicket.Trim() & SEP & " ")
            sb.Append(cr.DateHeure.Trim() & SEP & " ")
            sb.Append(cr.EnseigneAccepteur.Trim() & SEP & " ")
            sb.Append(cr.TypeTransaction.Trim() & SEP & " ")
            sb.Append(cr.NumContrat.Trim() & SEP & " ")
            sb.Append(cr.NumSIRET.Trim() & SEP & " ")
            sb.Append(cr.TypeActiviteCommerciale.Trim() & SEP & " ")
            sb.Append(cr.TypePaiement.Trim() & SEP & " ")
            sb.Append(cr.TypeSite.Trim() & SEP & " ")
            ' The card number keeps its first 6 and last 4 characters; expiry date, service code
            ' and cryptogram below are masked entirely.
            sb.Append(Masquer(cr.NumComptePrimairePorteur.Trim(), 6, 4) & SEP & " ")
            sb.Append(cr.Tasa.Trim() & SEP & " ")
            sb.Append(Masquer(cr.DateFinValiditeCarte.Trim(), 0, 0) & SEP & " ")
            sb.Append(Masquer(cr.CodeService.Trim(), 0, 0) & SEP & " ")
            sb.Append(Masquer(cr.Cryptogramme.Trim(), 0, 0) & SEP & " ")
            sb.Append(cr.CodeAlphaDevise.Trim() & SEP & " ")
            sb.Append(cr.NumLogique.Trim() & SEP & " ")
            sb.Append(cr.NumTransaction.Trim() & SEP & " ")
            sb.Append(cr.NumRemise.Trim() & SEP & " ")
            sb.Append(cr.ModeLectureNumPorteur.Trim() & SEP & " ")
            sb.Append(cr.NumAutorisationTransaction.Trim() & SEP & " ")
            sb.Append(cr.CodeForcage.Trim() & SEP & " ")
            sb.Append(cr.MntTransaction.ToString() & SEP & " ")
            sb.Append(cr.CodeAlphaDevise.Trim() & SEP & " ")
            sb.Append(cr.PartieFractDevise.Trim() & SEP & " ")
            sb.Append(cr.MntTransactionContreValeur.ToString() & SEP & " ")
            sb.Append(cr.CodeAlphaDeviseContreValeur.Trim() & SEP & " ")
            sb.Append(cr.PartieFractDeviseContreValeur.Trim() & SEP & " ")
            sb.Append(cr.PiedTicket.Trim() & SEP & " ")
            sb.Append(cr.AID.Trim() & SEP & " ")
            sb.Append(cr.Label.Trim())

            ' Each remittance goes on its own line after the main record, indented by Space(LF),
            ' that is 10 spaces.
            If TypeOf data Is CRInfosTelecollecte Then
                Dim lstRemise As List(Of CRInfosRemise), Remise As CRInfosRemise
                lstRemise = CType(data, CRInfosTelecollecte).InfosRemises
                If lstRemise IsNot Nothing Then
                    For Each Remise In lstRemise
                        sb.Append(String.Format("{0}INFOS REMISES N°{1} TELECOLLECTE : ", vbCrLf & Space(LF), Remise.NumRemise))
                        sb.Append("CodeAlphaDevise " & Remise.CodeAlphaDevise & SEP & " ")
                        sb.Append("MntTotalTransactionDebit " & Remise.MntTotalTransactionDebit & SEP & " ")
                        sb.Append("NbTransactionDebit " & Remise.NbTransactionDebit & SEP & " ")
                        sb.Append("NbTransactionNonAboutie " & Remise.NbTransactionNonAboutie & SEP & " ")
                        sb.Append("NumSeqAcquereur " & Remise.NumSeqAcquereur & SEP & " ")
                        sb.Append("PartieFractDevise " & Remise.PartieFractDevise)
                    Next
                End If
            End If

            IO.FileRW.AddToLogFile(toPath, sb.ToString)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the middle of valeur with asterisks, keeping debut leading and fin trailing
    ''' characters; null or empty is returned unchanged, and a value no longer than debut + fin is
    ''' fully masked. Example: "1234567890123456" with 6 and 4 gives "123456******3456"; an
    ''' 8-character value with 6 and 4 gives 8 asterisks.
    ''' </summary>
    Private Shared Function Masquer(ByVal valeur As String, ByVal debut As Integer, ByVal fin As Integer) As String
        If String.IsNullOrEmpty(valeur) Then Return valeur
        If valeur.Length <= debut + fin Then Return New String("*"c, valeur.Length)
        Return valeur.Substring(0, debut) & New String("*"c, valeur.Length - debut - fin) & valeur.Substring(valeur.Length - fin)
    End Function


    ''' <summary>
    ''' Serves both threads under one lock: with enqueue, it moves everything the port holds into
    ''' buff and returns 0; otherwise it returns the next queued byte, or -1 when buff is empty,
    ''' which is why the result is Int16 rather than Byte.
    ''' </summary>
    Private Function NextByte(Optional ByVal enqueue As Boolean = False) As Int16
        '' traitement thread environnement
        SyncLock Me
            If enqueue Then
                ' When BytesToRead is 0, the array is empty and nothing is read.
                Dim buffBytes(COM.BytesToRead - 1) As Byte
                COM.Read(buffBytes, 0, buffBytes.Length)
                For Each Car As Byte In buffBytes
                    buff.Enqueue(Car)
                Next
                Return 0
            Else
                If buff.Count > 0 Then Return buff.Dequeue
            End If
            Return -1
        End SyncLock
    End Function

    Private Sub RazAttenteOctet()
        tmrAttenteOctet.Stop()
    End Sub

    ''' <summary>
    ''' Consumer loop and state machine: each pass checks for an expired wait, pulls pending port
    ''' bytes, then handles at most one byte according to etape. It keeps running after Close until
    ''' buff is empty.
    ''' </summary>
    Private Sub ReadByteThread()
        Dim octet As Int16
        While Not stopReadByte OrElse buff.Count > 0  'environnement
            TraitementTimeOut()
            ' Mono raises no DataReceived: the bytes waiting on the port are read here too.
            Try
                ' InvalidOperationException here means Close has closed the port in the meantime;
                ' the loop goes on to drain buff.
                If COM.IsOpen AndAlso COM.BytesToRead > 0 Then NextByte(True)
            Catch ex As InvalidOperationException ' port fermé entre-temps par Close
            End Try
            octet = NextByte()
            If octet = -1 Then
                ' The NAK for an unexpected byte in state 11 waits until the queue is empty, so
                ' one NAK answers a whole burst; after the third, the error is raised.
                If etape = 11 AndAlso sendNak Then
                    sendNak = False
                    env_NAK("attente STX, autre car. reçu - envoi NAK")
                    OnSendInfos("attente STX, autre car. reçu - envoi NAK")
                    If nbTentative >= 2 Then
                        OnErreur(New InfosEventArgs("octet " & octet & " reçu etape 11"))
                    Else
                        nbTentative += 1
                    End If
                End If
                Continue While
            End If
            Console.WriteLine("Etape_" & etape & " [" & octet & "]")

            Select Case etape   '' traitement thread lecture buffer local
                ' Idle: only an ENQ from the terminal matters; it is answered with ACK, the retry
                ' counter and any partial message are cleared, and STX is awaited.
                Case 0
                    If octet = ENQ Then
                        RazAttenteOctet()
                        OnReceiveInfos(vbCrLf & Date.Now.ToString("HH:mm:ss:fff") & " Réponse du module" & vbCrLf)
                        OnSendInfos("-> Envoi ACK" & vbCrLf)
                        etape = 11
                        nbTentative = 0
                        traitementData = Nothing
                        COM.Write(New Byte() {ACK}, 0, 1)
                        attente_Octet(STX)
                    End If

                ' Answer to our ENQ. ACK sends the request. An ENQ means both sides bid at once,
                ' so EOT is sent and the machine goes idle to receive the terminal's message. Any
                ' other byte gets EOT and a new attempt 3 s later, up to three in all.
                Case 1
                    If octet = ACK Then
                        RazAttenteOctet()
                        nbTentative = 0
                        etape = 2
                        Console.WriteLine("ACK")
                        OnReceiveInfos(" Ok" & vbCrLf)
                        env_demande()
                    ElseIf octet = ENQ Then
                        LogTransCB("ENQ reçu (collision)")
                        OnReceiveInfos(" ENQ" & vbCrLf)
                        COM.Write(New Byte() {EOT}, 0, 1)
                        etape = 0
                        nbTentative = 0
                    Else
                        OnReceiveInfos(IIf(octet = NAK, " NAK", octet) & vbCrLf)
                        LogTransCB(IIf(octet = NAK, "NAK", octet) & " t" & nbTentative)
                        If nbTentative >= 2 Then
                            etape = 0
                            nbTentative = 0
                            COM.Write(New Byte() {EOT}, 0, 1)
                            OnErreur(New InfosEventArgs("attente ACK, reçu 3x autre car."))
                        Else
                            nbTentative += 1
                            COM.Write(New Byte() {EOT}, 0, 1)
                            startDemandeWithTempo(DemandeEnCours)
                        End If
                    End If

                ' Answer to the request frame: ACK ends our turn with EOT; any other byte resends
                ' the frame, and after three tries EOT is sent and the whole request restarts from
                ' ENQ.
                Case 2   ' Attente ACK suite envoi demande
                    RazAttenteOctet()
                    If octet = ACK Then
                        etape = 0
                        OnReceiveInfos(" Ok" & vbCrLf)
                        OnSendInfos("-> Envoi EOT" & vbCrLf)
                        COM.Write(New Byte() {EOT}, 0, 1)   ' Send EOT après ACK
                    ElseIf nbTentative >= 2 Then
                        LogTransCB("ACK non reçu après 3 tentatives - Send EOT")
                        COM.Write(New Byte() {EOT}, 0, 1)   ' Send EOT non reçu ACK
                        startDemandeWithTempo(DemandeEnCours)
                    Else
                        LogTransCB("Autre car. (" & octet & ") que ACK t" & nbTentative)
                        nbTentative += 1
                        env_demande()
                    End If

                ' STX opens a block; EOT here ends the exchange with no message; any other byte is
                ' answered later with NAK through sendNak.
                Case 11   ' Attente STX début de la réponse de CAD30
                    If octet = STX Then
                        RazAttenteOctet()
                        ' A retained traitementData means the previous block ended with ETB, so
                        ' this block continues the same message without a type byte.
                        etape = IIf(traitementData Is Nothing, 12, 20)  ' nouveau type ou suite message
                        nbTentative = 0
                        OnReceiveInfos(" Ok" & vbCrLf)
                        attente_Octet(ETX)
                        LogTransCB("etape 11 vers " & etape)
                    ElseIf octet = EOT Then
                        RazAttenteOctet()
                        etape = 0
                        nbTentative = 0
                        LogTransCB("etape 11 reçu EOT retour etape0")
                    Else
                        LogTransCB("etape 11 reçu oct " & octet & " t" & nbTentative)
                        OnReceiveInfos(" " & octet & vbCrLf)
                        sendNak = True
                    End If

                ' The first byte of a message gives its type: A for application data, which
                ' carries function code, length and report fields next; P (ticket print) and D
                ' (display) go straight to the data. An unknown type returns to waiting for STX
                ' without a NAK.
                Case 12
                    OnReceiveInfos("-> TYPE " & Chr(octet))
                    If octet = AscW("A") Then ' Application
                        traitementData = New Traitement(Traitement.TypeTraitement.Data)
                        traitementData.LRC.Add(octet)
                        OnReceiveInfos(" : APPLICATION" & vbCrLf)
                        etape = 13
                    ElseIf octet = AscW("P") Then ' Impression ticket
                        traitementData = New Traitement(Traitement.TypeTraitement.Impression)
                        traitementData.LRC.Add(octet)
                        OnReceiveInfos(" : IMPRESSION" & vbCrLf)
                        etape = 20
                    ElseIf octet = AscW("D") Then ' Ecran
                        traitementData = New Traitement(Traitement.TypeTraitement.Affichage)
                        traitementData.LRC.Add(octet)
                        OnReceiveInfos(" : ECRAN" & vbCrLf)
                        etape = 20
                    Else
                        LogTransCB("etape 12 reçu " & octet.ToString)
                        etape = 11
                    End If

                ' One byte of function code is read here, then three length bytes in states 14 to
                ' 16.
                Case 13   ' Code fonction 2 octets
                    traitementData.CodeFonction = Chr(octet)
                    traitementData.LRC.Add(octet)
                    OnReceiveInfos("-> CODE FONCTION : " & traitementData.CodeFonction & vbCrLf)
                    etape += 1

                Case 14 To 16   ' longueur
                    traitementData.LngMsg.Add(octet)
                    traitementData.LRC.Add(octet)
                    etape += 1

                ' The first data byte is the report code; function j adds two sub-function bytes
                ' in states 18 and 19 before the data. A DLE here means the data field is already
                ' closed, so the state 20 code handles it.
                Case 17   ' Début données
                    OnReceiveInfos("-> LONGUEUR : " & traitementData.LngMsg.ToString & vbCrLf)
                    traitementData.Data.Add(octet)
                    If octet = DLE Then    ' trame incomplète - renvoie de la trame (max 1024 car.)
                        GoTo NextTrame
                    End If
                    traitementData.CompteRendu = Chr(octet)
                    traitementData.LRC.Add(octet)
                    OnReceiveInfos("-> COMPTE RENDU : " & Chr(octet) & vbCrLf)
                    etape = IIf(CStr(traitementData.CodeFonction) = "j", 18, 20)

                Case 18 To 19
                    traitementData.CodeSousFonction.Add(octet)
                    traitementData.Data.Add(octet)
                    traitementData.LRC.Add(octet)
                    If etape = 19 Then OnReceiveInfos("-> CODE SOUS FONCTION : " & traitementData.CodeSousFonction.ToString & vbCrLf)
                    etape += 1

                ' Data bytes are collected until DLE, which closes the field. The field is
                ' accepted, moving on to wait for ETX or ETB, when fewer than 1024 bytes are held,
                ' or for application data when the count less one equals the length declared in
                ' LngMsg; otherwise NAK is sent.
                Case 20  ' retour chariot -> lecture STX fin de trame. Donnees
NextTrame:
                    traitementData.LRC.Add(octet)
                    If octet = DLE Then    ' trame incomplète - 
                        ' Example: with 1024 bytes held and a declared length of 1023, an
                        ' application message still passes, while a print or display message of
                        ' that size is rejected.
                        If traitementData.Data.Count < 1024 OrElse traitementData.TypeDonnee = Traitement.TypeTraitement.Data AndAlso traitementData.Data.Count - 1 = Integer.Parse(traitementData.LngMsg.ToString) Then   'renvoie de la trame si reçu max 1024 Car.
                            ' State 21 is reached by assigning NAK, whose value is 21.
                            etape = NAK ' Données incomplètes - Trame partielle
                        Else
                            Console.WriteLine("Longueur des données HS -> envoi NAK")
                            env_NAK("Longueur des données incorrectes : reçu " & traitementData.Data.Count.ToString & "/" & traitementData.LngMsg.ToString)
                        End If
                        Exit Select
                    End If
                    traitementData.Data.Add(octet)
                    ' Counts bytes of the current block only; it is reset after each accepted LRC
                    ' and checked when ETB arrives in state 21.
                    traitementData.LenDataBlock += 1
                    ' Data past 1024 bytes is rejected at once instead of waiting for DLE.
                    If traitementData.Data.Count > 1024 Then
                        Console.WriteLine("Message trop long : " & traitementData.Data.Count.ToString & " -> envoi NACK")
                        env_NAK("Message trop long : " & traitementData.Data.Count.ToString)
                        LogTransCB("etape 20 trop long - reçu " & octet.ToString)
                    End If

                ' ETB ends a block with more to follow and is accepted only if the block carried
                ' at most 248 data bytes; ETX ends the last block; a DLE is ignored and the state
                ' is kept; any other byte is NAKed.
                Case 21   ' Fin de données
                    traitementData.LRC.Add(octet)
                    Select Case octet
                        Case ETB  ' Suite message dans bloc suivant
                            If traitementData.LenDataBlock <= 248 Then
                                etape = 22
                                traitementData.FinBloc = True
                            Else
                                env_NAK("Longueur des données incorrectes : reçu " & traitementData.Data.Count.ToString & "/" & traitementData.LngMsg.ToString)
                            End If
                        Case ETX
                            etape = 22
                            traitementData.FinBloc = False
                        Case DLE
                        Case Else
                            Console.WriteLine("Erreur de réception ETX ou ETB -> envoi NACK")
                            env_NAK("Erreur de réception")
                    End Select

                Case 22   '  Attente LRC -> envoi acquittement 6 fin de trame
                    OnReceiveInfos("-> LRC : " & octet)
                    ' The next state is chosen before the check: 11 after an ETB block, 23 after
                    ' the ETX block. On a match, ACK is sent and STX or, for the last block, EOT
                    ' is awaited; on a mismatch, env_NAK drops the partial message and waits for
                    ' STX.
                    etape = IIf(traitementData.FinBloc, 11, ETB)
                    If traitementData.GetLRC = octet Then
                        RazAttenteOctet()
                        OnReceiveInfos(" Ok" & vbCrLf)
                        OnSendInfos("-> Envoi ACK" & vbCrLf)
                        COM.Write(Chr(ACK))
                        attente_Octet(IIf(etape = ETB, EOT, STX))
                        ' LRC and block length restart for each block, while Data keeps
                        ' accumulating across blocks.
                        traitementData.LRC.Clear()
                        traitementData.LenDataBlock = 0  ' reset
                    Else
                        Dim Msg As String = "Erreur LRC calculé=" & traitementData.GetLRC & " reçu=" & octet & " -> envoi NACK "
                        Console.WriteLine(Msg)
                        env_NAK("ERREUR LRC : " & traitementData.GetLRC & vbCrLf)
                    End If

                ' After the last block, another STX continues the same message in state 20; any
                ' other byte completes it, so TraitementFinal runs before the machine returns to
                ' idle.
                Case 23
                    If octet = STX Then  ' suite trame bloc suivant - Bloc suivant reçu popur mêmes données
                        etape = 20
                    Else
                        RazAttenteOctet()
                        TraitementFinal()
                        LogTransCB("fin de réception (" & octet & ")")
                        etape = 0
                    End If
            End Select
        End While
    End Sub

    ''' <summary>
    ''' Changes how many bytes must arrive before DataReceived fires; failures are reported through
    ''' OnErreur.
    ''' </summary>
    Private Sub ResetTampon(ByVal TailleTampon As Byte)
        Try
            COM.ReceivedBytesThreshold = TailleTampon
        Catch ex As Exception
            OnErreur(New InfosEventArgs(ex.Message))
        End Try
    End Sub

    Private Sub ResetTampon()
        ResetTampon(1)
    End Sub

    ''' <summary>
    ''' Delivers a completed message: display and print text go to their events unchanged, while
    ''' application data is decoded by EtatCAD30EventArgs, stored as the current state and journaled
    ''' for solvency, registration and collection status answers.
    ''' </summary>
    Private Sub TraitementFinal()
        OnReceiveInfos(" Ok" & vbCrLf)

        LogTransCB(traitementData.TypeDonnee.ToString & " " & traitementData.Data.ToString)
        Select Case traitementData.TypeDonnee
            Case Traitement.TypeTraitement.Affichage
                OnAfficheur(traitementData.Data.ToString)
            Case Traitement.TypeTraitement.Impression
                OnTicket(traitementData.Data.ToString)
            Case Traitement.TypeTraitement.Data
                Dim evArgs As EtatCAD30EventArgs = Nothing
                Try
                    evArgs = New EtatCAD30EventArgs(traitementData)
                    ' Cleared right after decoding so the next STX starts a new message.
                    traitementData = Nothing
                    etape = 0
                    _Etat = evArgs.Etat
                    If evArgs.Demande <> -1 Then
                        LogTransCB("Reception " & evArgs.Demande.ToString)
                        If evArgs.Demande = DemandeCAD30.NumDemande.Solvabilite Then
                            LogTransCB("Solvabilite " & evArgs.Solvabilite.DiagnosticText)
                            Me.JournalDeFond(evArgs.Solvabilite.InfosSolvabilite, evArgs.Solvabilite.DiagnosticText)
                        ElseIf evArgs.Demande = DemandeCAD30.NumDemande.Enregistrement Then
                            LogTransCB("Enregistrement " & evArgs.Enregistrement.EtatEnregistrementText)
                            Me.JournalDeFond(evArgs.Enregistrement.InfosEnregistrement, evArgs.Enregistrement.EtatEnregistrementText)

                        ElseIf evArgs.Demande = DemandeCAD30.NumDemande.Telecollecte Then
                            ' Inutile de faire le bilan de la telecollecte maintenant : ce sera fait dès réception de la demande suivante
                            Me.startDemandeWithTempo(New DemandeCAD30(DemandeCAD30.NumDemande.EtatTelecollecte))
                        ElseIf evArgs.Demande = DemandeCAD30.NumDemande.EtatTelecollecte Then
                            Me.JournalDeFond(evArgs.EtatTelecollecte.InfosTelecollecte, evArgs.EtatTelecollecte.EtatTelecollecteText)
                        End If
                    End If
                    ' Raised for every decoded application message, after the journal entries.
                    OnEtatCAD30(evArgs)
                Catch ex As Exception
                    ' Decoding or handler failures end up here and are reported through OnErreur,
                    ' which also resets the machine.
                    Dim strErr As String = "Erreur de décodage de la trame "
                    If evArgs IsNot Nothing Then strErr &= "(" & evArgs.Message & ")"
                    LogTransCB(strErr & " " & ex.ToString)
                    OnErreur(New InfosEventArgs(strErr & " " & ex.ToString))
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Runs the request on a new thread so the caller, often the reader thread itself, is not
    ''' blocked: a registration goes to DemandeEnregistrement at once with the given amount (0 when
    ''' omitted), any other request starts after a 3 s pause.
    ''' </summary>
    Public Sub startDemandeWithTempo(ByVal dmd As DemandeCAD30, Optional ByVal montant As Integer = 0)
        Dim threadStartDemande As New Threading.Thread(AddressOf Me.threadStartDemande)
        Dim objectArray As New ArrayList
        objectArray.Add(dmd)
        objectArray.Add(montant)
        threadStartDemande.Start(objectArray)
    End Sub

    Private Sub threadStartDemande(ByVal arrayList As Object)
        Dim obj As ArrayList = CType(arrayList, ArrayList)
        Dim dmd As DemandeCAD30 = obj(0)
        If dmd.Demande = DemandeCAD30.NumDemande.Enregistrement Then
            Me.DemandeEnregistrement(CType(obj(1), Integer))
        Else
            Thread.Sleep(3000)
            env_startDemande(dmd)
        End If
    End Sub


    ''' <summary>
    ''' Writes to the console and to the fixed transaction log; write failures are ignored.
    ''' </summary>
    Private Sub LogTransCB(ByVal text As String)
        Try
            Console.WriteLine(text)
            IO.FileRW.AddToLogFile(LOG_TRANS, text)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Both timers stop, the machine returns to idle with retries reset and unread bytes dropped,
    ''' then Erreur is raised. Status polling stays off until EtatCyclique is set again.
    ''' </summary>
    Protected Overridable Sub OnErreur(ByVal e As InfosEventArgs)
        Try
            tmrEtat.Stop()
            tmrAttenteOctet.Stop()
            etape = 0
            nbTentative = 0
            buff.Clear()
        Catch ex As Exception

        End Try
        RaiseEvent Erreur(Me, e)
    End Sub

    Protected Overridable Sub OnEtatCAD30(ByVal ev As Object)
        ' The argument is cast, so anything other than EtatCAD30EventArgs throws here.
        RaiseEvent EtatCAD30(Me, CType(ev, EtatCAD30EventArgs))
    End Sub

    Protected Overridable Sub OnSendInfos(ByVal Text As String)
        RaiseEvent SendInfos(Me, New InfosEventArgs(Text))
    End Sub

    Protected Overridable Sub OnReceiveInfos(ByVal Text As String)
        RaiseEvent ReceiveInfos(Me, New InfosEventArgs(Text))
    End Sub

    Protected Overridable Sub OnTicket(ByVal Text As String)
        RaiseEvent Ticket(Me, New InfosEventArgs(Text))
    End Sub

    Protected Overridable Sub OnAfficheur(ByVal Text As String)
        RaiseEvent Afficheur(Me, New AfficheurEventArgs(Text))
    End Sub


End Class
