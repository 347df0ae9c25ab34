' Polls the PIC boards on the serial link, passes what they send to the host application through
' events, and drives relays, printer status checks and transparent mode on those boards. GetCarte
' is meant to be called again and again. Each call walks the board collection and interrogates the
' boards that belong to the host application. It returns at the first real frame after raising
' Trans, and remembers that board so the next call skips it once. OnComm builds incoming
' characters into STX…ETX messages held in shared globals, and acknowledges each character.
' Printer status comes from a timer started by StartEtatPrinter, and listeners are told of changes
' through the On… methods.
Imports VELRELIA.Global
Imports VELRELIA.Depileur
Imports VELRELIA.Conversion
Imports VELRELIA.Printer

Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

#Region "Enumerations" '=======================================================================================================================

    Public Enum OpenClose
        Ouvrir
        Fermer
    End Enum

    Public Enum Voyant
        Aucun
        Vert
        Rouge
        RougeClignotant
        ' Noms employés par Verif2 (081, autre version)
        ACCES = Vert
        RETARD = Rouge
    End Enum

    Public Enum Defilement
        Statique = &H0
        Defiler = &H10
    End Enum

    ''' <summary>
    ''' Command codes that are turned into frames by CFtoString, for example the relay commands used
    ''' in Relais and RelaisRC3.
    ''' </summary>
    Public Enum CF
        Aucune = &H0
        Interroger = &H1
        Autoconfig = &H2
        Relais_Travail = &H3
        Relais_Repos = &H4
        Synchro_Heure = &H5
        Buzzer_On = &H6
        Buzzer_Off = &H7
        RAZ_Afficheur = &H8
        Afficher = &H9
        Declencher = &HA
        Totaliser = &HB
        RelaisRC3_Travail = &HC
        RelaisRC3_Repos = &HD
        Depiler = &HE
        RAZ_Depileur = &HF
        Lecteurs_OnOff = &H10
        RAZ_Buffer = &H11
        Parametres = &H12
    End Enum

    Public Enum TypeTicketCafet
        TicketRepas
        Synthese
        CoutRevient
        Consommation
        Passage
        ListArticle
        SyntheseEncaiss
        ' Éditions des précommandes de la caisse cafétéria (037)
        Precommande
        SynthesePrecommande
    End Enum

    Public Enum Afficheur
        Clear_Line1
        Clear_Line2
        Clear_Lines
        Init_Date
        Test
        Reset_EEPROM
        Cafet_Fermee
    End Enum

    Public Enum AppliCartePic
        Self
        Reserv
        Cafet
        Retard
        Acces
        Consult
        Photocop
    End Enum

    Public Enum ChampsUtilsTicket
        Usage
        UsageAbrev
        BornePassage
        BorneAutoriseSelf
        EleCom
        Nom
        Prenom
        Division
        Regime
        Mode
        Carte1
        Carte2
        Tarif
        SoldeRepas
        SoldePoints
        SoldeArgent
        NewSoldeRepas
        NewSoldePoints
        NewSoldeArgent
        Etablissement
        NumeroSerie
        DateRepasReserve
        MsgProfeseur
        MsgEleve
        Jour
        Heure
        ArticleCafet
        PassagesCafetParService
        PassagesCafetParUser
        EntetePerso
        PiedPerso
        NumeroTicket
        NumeroReleve
        MontantTotal
        RepriseTicket
        Duplicata
        [Date]
        Monnaie
        InfoEncaiss
        LibelleBorne
        Titre
        NbReservationsSelf
        ImprimeTva
        SoldeRepasSelf
        SoldeArgentSelf
        NewSoldeRepasSelf
        NewSoldeArgentSelf
        RetardMotifLib
        ' Champs de la caisse cafétéria (037) sans équivalent ci-dessus
        NuméroTicket
        PointsFidelite
        PrecommandeNum
        nb_resa
        TicketGlobal
        TypeHote
        Lib1
        Lib2
        Credit
        SoldeAvant
        DateExpiration
        Libre
        LogoURL
        ' Noms employés par TSCompta (reçu d'encaissement) : autre version de l'énumération
        strTexte1 = Titre
        strEleNom = Nom
        strElePre = Prenom
        uiMontant = MontantTotal
        objEncaiss = InfoEncaiss
        strLibEuro = Monnaie
        ' Noms employés par TSJet (reçu de carte jetable)
        CB = Titre
        TotalTTC = MontantTotal
        MoyenPaiement = InfoEncaiss
        ' Noms employés par le monnayeur (030, reçu de rechargement)
        LibelleTicket = Titre
        NomTitulaire = Nom
        PrenomTitulaire = Prenom
        Total_Cash = MontantTotal
        DetailEncaissement = InfoEncaiss
        CurrencySymbol = Monnaie
    End Enum

    Public Enum ChampsUtilsTicketCB
        Titre
        DateHeure
        EnseigneL1
        EnseigneL2
        NumContrat
        NumCarteCB
        Cryptogramme
        NumTransaction
        Montant
        MontantContreValeur
        Nom
        Prenom
        CarteTS
    End Enum

#End Region

#Region ""

    ''' <summary>
    ''' Collects received characters in OnComm until an ETX completes a message.
    ''' </summary>
    Private sBuffRx As String

#End Region

#Region "Délegués" '=======================================================================================================================

    Public Delegate Sub TransHandler(ByVal sender As Object, ByVal e As TransEventArgs)
    Public Delegate Sub EtatDAPHandler(ByVal sender As Object, ByVal e As EtatDAPEventArgs)
    Public Delegate Sub EtatPrinterHandler(ByVal sender As Object, ByVal e As EtatPrinterEventArgs)
    Public Delegate Sub EtatDepileurHandler(ByVal sender As Object, ByVal e As EtatDepileurEventArgs)

#End Region

#Region "Propriétés" '=======================================================================================================================

#End Region

#Region "Variables Privées" '=======================================================================================================================

    ''' <summary>
    ''' Address of the board whose frame the previous GetCarte call returned. The next call skips
    ''' that board once so the other boards get polled, and it is cleared after a full pass.
    ''' </summary>
    Private iPICDerniereReponse As Integer

#End Region

#Region "Appel de la trame pour chaque pic"

    Public Function GetCarte() As String
        Dim Trame As String = ""

        ' While the link is busy, nothing is polled. The link is reported as fine and an empty
        ' string is returned.
        If _Occupe Then
            _LiaisonOk = True
            Return ""
        End If

        ' The list of out-of-service boards, the link flag and the last answering address are
        ' rebuilt on every pass.
        _ListePicHS = ""
        _LiaisonOk = False

        _LastAdresseRecu = 0
        For Each PIC In _CartesPIC.Values

            ' Skipping the board that answered last time still counts as a working link.
            If iPICDerniereReponse <> 0 AndAlso PIC.Adresse = iPICDerniereReponse Then
                iPICDerniereReponse = 0
                LiaisonOk = True
            Else
                Dim CheckApp As Boolean = False
                Select Case True
                    ' Only boards whose application code belongs to the host application are
                    ' polled. Verif and Toutes (no application given) poll every board.
                    Case _AppliConteneur = VELRELIA.Global.Appli.Self And (PIC.Application = 1 OrElse PIC.Application = 19 OrElse PIC.Application = 22)
                        CheckApp = True
                    Case _AppliConteneur = VELRELIA.Global.Appli.Centrale And (PIC.Application = 6 OrElse PIC.Application = 2 OrElse PIC.Application = 5 OrElse PIC.Application = 8 OrElse PIC.Application = 16)
                        CheckApp = True
                    Case (_AppliConteneur = VELRELIA.Global.Appli.Cafeteria) And PIC.Application = 3
                        CheckApp = True
                    Case _AppliConteneur = VELRELIA.Global.Appli.Verif
                        CheckApp = True
                    Case _AppliConteneur = VELRELIA.Global.Appli.Toutes
                        CheckApp = True
                End Select

                If CheckApp Then
                    ' In hardware test mode, every selected board is interrogated directly,
                    ' whatever its state or type.
                    If _TestMateriel Then
                        Trame = Interroger(PIC.Adresse)
                        _DataRecu = ""
                        ' No reply, or the internal error frame "-9", marks the board HS and jumps
                        ' to the Trans raised at Sortie.
                        If _PasDeReponse OrElse Trame = "-9" Then
                            _LiaisonOk = False 'Code Erreur Interne
                            PIC.Etat = CartePIC.EtatPIC.HS
                            GoTo Sortie
                        Else
                            ' Frames of three characters or fewer count as a reply with no data:
                            ' the board is active but nothing is raised here.
                            If Microsoft.VisualBasic.Len(Trame) > 3 Then
                                _LastAdresseRecu = PIC.Adresse
                                PIC.Etat = CartePIC.EtatPIC.Actif
                                _LiaisonOk = True
                                ' Boards at addresses 70 to 77 raise EtatDAP and polling goes on;
                                ' those boards then also reach the Trans at Sortie. Any other
                                ' board with data raises Trans and ends the call.
                                If PIC.Adresse >= 70 AndAlso PIC.Adresse <= 77 Then
                                    OnEtatDAP(New EtatDAPEventArgs(PIC.Adresse, Trame))
                                Else
                                    OnTrans(New TransEventArgs(PIC, Trame))
                                    iPICDerniereReponse = PIC.Adresse
                                    Return Trame
                                End If
                            Else
                                PIC.Etat = CartePIC.EtatPIC.Actif
                                LiaisonOk = True
                            End If
                        End If
                    Else
                        ' An HS board is listed in _ListePicHS as "address. " on each pass. After
                        ' 100 passes it is set back to Actif so that it is tried again.
                        If PIC.Etat = CartePIC.EtatPIC.HS Then
                            PIC.ScutOutPeriode += 1
                            _ListePicHS = _ListePicHS + CStr(PIC.Adresse) + ". "
                            If PIC.ScutOutPeriode = 100 Then
                                PIC.ScutOutPeriode = 0
                                PIC.Etat = CartePIC.EtatPIC.Actif
                            End If
                        End If

                        If PIC.Etat = CartePIC.EtatPIC.Actif Then
                            ' Readers and totalisers are interrogated on every pass.
                            If PIC.Type = CartePIC.TypePIC.Lecteur OrElse PIC.Type = CartePIC.TypePIC.Totalisateur Then
                                Trame = Interroger(PIC.Adresse)
                                ' The internal error "-9" stops the pass at once and is passed on
                                ' to listeners and to the caller.
                                If Trame = "-9" Then 'Code Erreur Interne
                                    _LiaisonOk = False
                                    OnTrans(New TransEventArgs(PIC, Trame))
                                    Return Trame
                                ElseIf _PasDeReponse Then
                                    ' A board with no reply becomes HS when its error count
                                    ' reaches 3, and the count then goes back to 0.
                                    PIC.CompteurErreur += 1
                                    If PIC.CompteurErreur = 3 Then
                                        PIC.CompteurErreur = 0
                                        PIC.Etat = CartePIC.EtatPIC.HS
                                    End If
                                Else
                                    If Microsoft.VisualBasic.Len(Trame) > 3 Then
                                        _LastAdresseRecu = PIC.Adresse
                                        LiaisonOk = True
                                        OnTrans(New TransEventArgs(PIC, Trame))
                                        iPICDerniereReponse = PIC.Adresse
                                        Return Trame
                                    Else
                                        LiaisonOk = True
                                    End If
                                End If
                            ElseIf PIC.Type = CartePIC.TypePIC.Afficheur Then
                                ' Displays are interrogated only when the counter is 1. The
                                ' counter runs 1 to 101 and then wraps, so a display is polled
                                ' once every 101 passes.
                                If PIC.CycleInterrogation > 100 Then PIC.CycleInterrogation = 0
                                PIC.CycleInterrogation += 1
                                If PIC.CycleInterrogation = 1 Then
                                    Trame = Interroger(PIC.Adresse)
                                    If _PasDeReponse Then
                                        PIC.CompteurErreur += 1
                                        If PIC.CompteurErreur = 3 Then
                                            PIC.CompteurErreur = 0
                                            PIC.Etat = CartePIC.EtatPIC.HS
                                        End If
                                    Else
                                        LiaisonOk = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

Sortie:
                ' Every board that reaches this point, whether it was polled or filtered out,
                ' raises Trans with the current value of Trame.
                OnTrans(New TransEventArgs(PIC, Trame))
            End If
        Next

        ' No board returned a frame on this pass, so the next pass starts without skipping any
        ' board.
        iPICDerniereReponse = 0

        Return ""
    End Function

#End Region

#Region "Read buffer COM RS232"

    Public Function GetCarteRS232() As String
        Return GetCarteRS232(ComRS232)
    End Function

    Public Function GetCarteRS232(ByVal COM_RS232 As Port.RS232) As String
        If COM_RS232 Is Nothing Then Return ""

        ' Nothing is read until at least 8 characters are buffered.
        If COM_RS232.BufferIN.Length >= 8 Then
            Dim Resultat As String = ""
            ' Hybrid mode needs all three configuration flags. The whole buffer is returned
            ' without CR and LF, but only once it ends with LF.
            If Not ConfigEVROTEC Is Nothing AndAlso ConfigEVROTEC.Value("bKSKModeAPLON", False) AndAlso ConfigEVROTEC.Value("bKSKLecteurRS232", False) AndAlso ConfigEVROTEC.Value("bKSKRS232Hybride", False) Then
                Resultat = COM_RS232.BufferIN
                If Not Resultat.EndsWith(Chr(10)) Then
                    Resultat = ""
                Else
                    Resultat = COM_RS232.BufferIN.Replace(Chr(10), "").Replace(Chr(13), "")
                End If
            Else
                ' In the default mode the first 8 characters are kept and filtered to letters and
                ' digits. For example, "12AB-34CD" gives "12AB-34C" and then "12AB34C".
                Resultat = Convert.AlphaNumericOnly(COM_RS232.BufferIN.Substring(0, 8))
            End If
            ' The buffer is cleared in both modes, so in hybrid mode a part line with no LF is
            ' thrown away.
            COM_RS232.ViderBuffer()
            Return Resultat
        End If

        Return ""
    End Function

    Public Sub SetTrameDirectRS232(ByVal trame As String)
        ComRS232.Envoyer(trame)
    End Sub

    Public Sub RazLecteurRS232()
        ComRS232.ViderBuffer()
    End Sub

#End Region

#Region "Convert Ticket to Device-specific syntax"

    ''' <summary>
    ''' Returns the first board of type Lecteur in collection order, or Nothing if there is none.
    ''' </summary>
    Public Function GetFirstLecteurPic() As CartePIC
        For Each PIC In _CartesPIC.Values
            If PIC.Type = CartePIC.TypePIC.Lecteur Then
                Return PIC
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region " CF Relais "

    Public Enum CommandeRelais
        Impulsion
        Travail
        Repos
        ' Noms employés par Verif2 (081, autre version)
        Ouvert = Travail
        Fermer = Repos
    End Enum

    ''' <summary>
    ''' Address 0 means no relay and is ignored. An impulse switches the relay to working, waits
    ''' GetDureeOuverture(adr) × 300 in xWait units (a duration of 5 gives xWait(1500)), then
    ''' switches it back to rest.
    ''' </summary>
    Public Sub Relais(ByVal adr As Integer, ByVal TypeCommande As CommandeRelais)
        If adr = 0 Then Exit Sub
        Select Case TypeCommande
            Case CommandeRelais.Impulsion
                GetTrans(adr, CFtoString(frmTransPIC.CF.Relais_Travail))
                xWait(GetDureeOuverture(adr) * 300)
                GetTrans(adr, CFtoString(frmTransPIC.CF.Relais_Repos))
            Case CommandeRelais.Repos
                GetTrans(adr, CFtoString(frmTransPIC.CF.Relais_Repos))
            Case CommandeRelais.Travail
                GetTrans(adr, CFtoString(frmTransPIC.CF.Relais_Travail))
        End Select
    End Sub

    ''' <summary>
    ''' Same sequence as Relais, but it sends the RC3 relay commands.
    ''' </summary>
    Public Sub RelaisRC3(ByVal adr As Integer, ByVal TypeCommande As CommandeRelais)
        If adr = 0 Then Exit Sub
        Select Case TypeCommande
            Case CommandeRelais.Impulsion
                GetTrans(adr, CFtoString(frmTransPIC.CF.RelaisRC3_Travail))
                xWait(GetDureeOuverture(adr) * 300)
                GetTrans(adr, CFtoString(frmTransPIC.CF.RelaisRC3_Repos))
            Case CommandeRelais.Repos
                GetTrans(adr, CFtoString(frmTransPIC.CF.RelaisRC3_Repos))
            Case CommandeRelais.Travail
                GetTrans(adr, CFtoString(frmTransPIC.CF.RelaisRC3_Travail))
        End Select
    End Sub

#End Region

#Region "Printer"

    Public Sub StartEtatPrinter()
        If Not ComImprimante Is Nothing Then
            ' Status polling applies only to printer models 5 and 6. The model setting is
            ' iKSKImpModel for Centrale and iSelfImpModel for Self, and other host applications
            ' never start the timer.
            If (_AppliConteneur = VELRELIA.Global.Appli.Centrale AndAlso (ConfigEVROTEC.Value("iKSKImpModel", 0) = 5 OrElse ConfigEVROTEC.Value("iKSKImpModel", 0) = 6)) OrElse (_AppliConteneur = VELRELIA.Global.Appli.Self AndAlso (ConfigEVROTEC.Value("iSelfImpModel", 0) = 5 OrElse ConfigEVROTEC.Value("iSelfImpModel", 0) = 6)) Then
                Try
                    ' The status is reset and the printing flag cleared only when the timer is not
                    ' already running, so calling this again does not reset a running poll. The
                    ' timer then ticks every 2 seconds.
                    If Not tmrEtatPrinter.Enabled Then
                        EtatTG2460.ResetEtat()
                        g_ImpressionEnCours = False
                        tmrEtatPrinter.Interval = 2000
                        tmrEtatPrinter.Start()
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Public Sub StopEtatPrinter()
        Try
            If tmrEtatPrinter.Enabled Then tmrEtatPrinter.Stop()
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Mode Transparent"

    ''' <summary>
    ''' Address 0 is ignored. Transparent mode is always turned off first. If the board does not
    ''' answer "0" to "O", the exception path turns it off again.
    ''' </summary>
    Public Sub ActiverModeTransparent(ByVal adr As Integer)
        If adr = 0 Then Exit Sub
        Try
            DesactiverModeTransparent()

            If GetTrans(adr, "O", "", False) <> "0" Then Throw New Exception("")

            xWait(300)

            ' Two fixed byte sequences are written with 100 xWait units after each. Their order
            ' and the pauses are part of the switch-over.
            Dim trame() As Byte = New Byte() {11, 14, 17, 19, 20}
            ComPIC.Write(trame)
            xWait(100)

            trame = New Byte() {16}
            ComPIC.Write(trame)
            xWait(100)

        Catch ex As Exception
            DesactiverModeTransparent()
        End Try
    End Sub

    Public Sub DesactiverModeTransparent()

        ' Writes the fixed exit sequence, then waits 1500 xWait units before any other traffic.
        Dim trame() As Byte = New Byte() {90, 90, 3, 3}
        ComPIC.Write(trame)

        xWait(1500)

    End Sub

#End Region

#Region "Evénements Objets" '=======================================================================================================================

    Private Sub txtEditerMemoire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditerMemoire.Click
        Try
            ' Opens the memory file with the program the shell links to its type. Any error is
            ' ignored.
            Process.Start(Memoire.FileName)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdInterrogerTout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInterrogerTout.Click
        For Each PIC In CartesPIC.Values
            ' Sends Interroger to every configured board, whatever its application or state.
            GetTrans(PIC.Adresse, CFtoString(CF.Interroger), True)
        Next
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Hide()
    End Sub

    Private Sub chkPause_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPause.CheckedChanged
    End Sub

    Private Sub frmNoyau_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPic.Items.Clear()
        For Each PIC In CartesPIC.Values
            txtPic.Items.Add(PIC.Adresse)
        Next
    End Sub

    Private Sub frmTransPIC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled and the form only hidden, so the same instance and its
        ' communication state stay alive.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub cmdRazTrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRazTrame.Click
        txtTrans.Clear()
    End Sub

    Private Sub cmdRazTrace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRazTrace.Click
        txtTrace.Items.Clear()
    End Sub

#End Region

#Region "Evénements Communication" '=======================================================================================================================

    ''' <summary>
    ''' Runs once for each received character. _DataRecu always holds the last character, and every
    ''' character is counted in g_iNbCar.
    ''' </summary>
    Private Sub OnComm(ByVal sCarRx As String)
        If sCarRx = "" Then Exit Sub

        _DataRecu = sCarRx

        g_iNbCar += CShort(1)
        Select Case sCarRx
            Case Chr(Lecteur.STX)
                g_iNbSTX += CShort(1)
                ' STX is added to the buffer, and the buffer is not emptied.
                sBuffRx += sCarRx
            Case Chr(Lecteur.ETX)
                g_iNbETX += CShort(1)
                ' An ETX is ignored while no STX has ever been counted, and the buffer is kept.
                ' Otherwise the buffer plus ETX makes a message. During an FF cycle it is added to
                ' g_sMessRxTmp so several messages pile up, and outside it it replaces g_sMessRx.
                If g_iNbSTX <> 0 Then 'Le buffer doit commencer par la stx
                    If g_bCycleFF Then
                        g_sMessRxTmp += sBuffRx & sCarRx
                        sBuffRx = ""
                    Else
                        g_sMessRx = sBuffRx & sCarRx
                        sBuffRx = ""
                    End If
                End If
            Case Chr(Lecteur.ACK)
                sBuffRx += sCarRx
            Case Chr(Lecteur.NACK)
                sBuffRx += sCarRx
                ' NACKs are counted only outside an FF cycle.
                If Not g_bCycleFF Then g_iNbNACK += CShort(1)
            Case Else
                sBuffRx += sCarRx
        End Select

        ' Every received character is acknowledged with ACK, and the ACK is traced as text or as a
        ' byte depending on the display option.
        ComPIC.Write(Chr(Lecteur.ACK))
        If optAfficheAscii.Checked Then
            TraceDataTX(Chr(Lecteur.ACK))
        Else
            TraceDataTX(CByte(Lecteur.ACK))
        End If

    End Sub

    Private Sub tmrEtatPrinter_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEtatPrinter.Tick
        ' Status is not reported while a print is in progress. OnEtatPrinter raises the event only
        ' when the data has changed.
        If Not g_ImpressionEnCours Then
            OnEtatPrinter(EtatTG2460)
        End If
    End Sub


    Private Sub Depil_StateReceived(ByVal sender As Object, ByVal e As VELRELIA.Depileur.StateReceivedEventArgs) Handles Depil.StateReceived
        OnEtatDepileur(New EtatDepileurEventArgs(e))
    End Sub


#End Region

#Region "Méthodes"

    Protected Overridable Sub OnTrans(ByVal e As TransEventArgs)
        RaiseEvent Trans(Me, e)
    End Sub

    Protected Overridable Sub OnEtatDAP(ByVal e As EtatDAPEventArgs)
        RaiseEvent EtatDAP(Me, e)
    End Sub

    Protected Overridable Sub OnEtatDepileur(ByVal e As EtatDepileurEventArgs)
        RaiseEvent EtatDepileur(Me, e)
    End Sub

    Protected Overridable Sub OnEtatPrinter(ByVal e As EtatPrinterEventArgs)
        ' A missing status object or an unchanged status raises nothing, so listeners see only
        ' changes.
        If e Is Nothing Then Exit Sub
        If e.DataChanged Then
            RaiseEvent EtatPrinter(Me, e)
        End If
    End Sub

#End Region

End Class
