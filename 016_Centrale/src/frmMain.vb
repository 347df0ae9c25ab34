' Main window of the reader hub. A scan timer polls the transport object Trans for the latest
' message from a reader board, updates the link status, and routes the message by its shape: the
' timeout marker, an "S"-prefixed special message, or an 8-character card code that is decoded and
' handed to TraiterPassage. A watch timer (tmrSurveil) checks the closed-period date, can switch
' readers off, triggers periodic data refreshes outside configured quiet windows and meal times,
' and drives relay RC3 for reception readers. Closing the window only minimizes it until Quitter
' has run; Quitter stops the timers, shuts the readers down, optionally exports data and ends the
' process. Thread-safe wrappers move trace-box and network-indicator updates onto the UI thread.
Imports System.IO
Imports VELRELIA.Environnement
Imports VELRELIA.IO
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.DriverPIC
Imports VELRELIA.Passe

Public Class frmMain

    ''' <summary>
    ''' Built as a field initializer from Variables.ConfigDir and LigneDeCmd.FileEVROTEC, so both
    ''' must be set before the form is created; no events are raised until frmMain_Load sets
    ''' EnableRaisingEvents.
    ''' </summary>
    Private WithEvents EspionEVROTEC As New System.IO.FileSystemWatcher(Variables.ConfigDir, LigneDeCmd.FileEVROTEC & ".CFG")

    Private Enum EtatConnexion
        Deconnecte = 0
        Connecte = 1
    End Enum

    Public Sub New()
        '------------------------------------------------------------------------
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Variables "
    ''' <summary>
    ''' Last closing date, read through Data.GetLastDateBFM(0) at load and on each maintenance tick;
    ''' VerifBFM compares it with today. Its default value is far in the past and passes the check.
    ''' </summary>
    Private dtLastBFM As New DateTime
    ''' <summary>
    ''' Number of tmrSurveil ticks between automatic refreshes, taken from iPeriodeRefresh (default
    ''' 15); zero or less turns the periodic refresh off.
    ''' </summary>
    Private _DelaiRefresh As Integer
    ''' <summary>
    ''' Starts one day in the past so the first scan tick runs MiseEnVeille at once; after that it
    ''' limits MiseEnVeille to at most one call per second.
    ''' </summary>
    Private _MemoTime As DateTime = DateTime.Now.AddDays(-1)
    ''' <summary>
    ''' Set only by Quitter; while it is False, frmMain_FormClosing cancels every close request.
    ''' </summary>
    Private _bClosingByUser As Boolean

#End Region

#Region " Méthodes & Fonctions inhérentes a la fiche "
#Region " Méthodes & Fonctions Privées "
    ''' <summary>
    ''' Each tick takes at most one message from Trans.GetCarte, refreshes the link state, then
    ''' dispatches the message. The Static locals keep their values across ticks.
    ''' </summary>
    Private Sub tmrScrut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrScrut.Tick
        ' Last accepted 8-character code and its Environment.TickCount, used by the repeat filter
        ' further down.
        Static sAdrEncours As String
        Static lTime As Long
        Dim sAdresse As String = ""
        Dim carte As CartePIC
        Dim sNumCarte, sNumCarteOriginal As String
        Dim ListePicHS() As String
        Dim i As Integer
        Dim Nb As Integer  '  03/06/08
        Dim Etat As Integer
        Dim NbCopies As Integer
        Dim TypeCopie As Integer
        Dim ex As Exception
        ' blnLiaisonHs records that the outage balloon was shown, so the "OK" balloon appears only
        ' once, on recovery. nCompt counts consecutive ticks with the link down.
        Static blnLiaisonHs As Boolean
        Static nCompt As Integer

        Try
            ' The message is read first but only processed after the Try, so an exception in the
            ' status checks discards it for this tick.
            sAdresse = Trans.GetCarte()

            '--- Clignoter icone horloge -------------------------------
            Clignoter()

            '--- Scrutation du driver des PIC
            If Trans.ListePicHS <> "" Then
                ' ListePicHS is a dot-separated list of board addresses that are down. Each one is
                ' marked inactive and reconnection starts; the down-tick counter is not changed in
                ' this branch.
                ListePicHS = Split(Trans.ListePicHS, ".")
                For i = 0 To ListePicHS.Length - 1
                    GridPic.SetEtatPic(ListePicHS(i), False)
                Next
                tmrReconnect.Start()

            ElseIf Not Trans.LiaisonOk Then
                ' The outage is declared on the 21st consecutive failing tick (nCompt > 20).
                ' nCompt is not reset here, so every later failing tick repeats the log entry,
                ' balloon, RazCIB and reconnect until the link comes back.
                nCompt += 1
                If nCompt > 20 Then
                    TemoinCom.Connected = False
                    FileRW.AddToLogFile(FICHIER_LOG, rmMsg.GetString("liaison_interrompue"))
                    GridPic.SetEtatPic(False) '  tous HS

                    NotifyIcon.ShowBalloonTip(100, "Centrale LorbeVo", "Une coupure des transmission avec les lecteurs LorbeVo " & vbCrLf & _
                                                            "a été détectée. Veuillez vérifier.", ToolTipIcon.Error)

                    blnLiaisonHs = True
                    Trans.RazCIB()
                    tmrReconnect.Start()
                End If


            Else
                ' Link healthy: all boards are marked active, reconnection attempts stop and the
                ' failure count restarts from zero.
                GridPic.SetEtatPic(True)  '  tous actifs
                TemoinCom.Connected = True
                tmrReconnect.Stop()
                nCompt = 0
                If blnLiaisonHs Then
                    blnLiaisonHs = False
                    NotifyIcon.ShowBalloonTip(50, "Centrale LorbeVo", "Etat : OK", ToolTipIcon.Info)
                End If
            End If

            '--- Esclave : rebouclage horloge !
            If DateTime.Now >= _MemoTime.AddSeconds(1) Then
                ' Time-based work for the dispensers and displays runs here at most once per
                ' second, whatever the timer interval.
                _MemoTime = DateTime.Now
                MiseEnVeille()
            End If

        Catch ex
            ' Any exception in the polling part is shown as a balloon and ends the tick.
            NotifyIcon.ShowBalloonTip(50, "Centrale LorbeVo", ex.Message, ToolTipIcon.Error)
            Exit Sub
        End Try

        '--- Traitement de la carte lue
        If sAdresse = "" Then Exit Sub

        ' The board is looked up by Trans.LastAdresseRecu, the board that sent the message, not by
        ' its content. Resetting both counters postpones the periodic refresh and the reader
        ' shutdown in tmrSurveil_Tick while cards are being read.
        carte = CType(Trans.CartesPIC(Trans.LastAdresseRecu), CartePIC)
        ComptRefreshDataBis = 0
        ComptExtinctionLecteurs = 0

        ' Contains, not equality: the marker may appear anywhere in the message. VENDING boards
        ' and Bluetooth ACCUEIL boards treat it as a timeout, other ACCUEIL boards ignore it, and
        ' other applications fall through to card decoding.
        If sAdresse.Contains("00100000") Then
            '--- Traitement de la fin d'un timeout du Dispenser
            If carte.Application = Appli.VENDING OrElse _
               (carte.Application = Appli.ACCUEIL AndAlso carte.TypeLecteurAcces = TypeLecteur.Bluetooth) Then
                TraiterPassage("", "", carte, "00100000", False)
                Exit Sub
            ElseIf carte.Application = Appli.ACCUEIL Then
                Exit Sub
            End If
        ElseIf sAdresse.Substring(0, 1) = "S" Then
            '--- Traitement des messages spécifiques
            If sAdresse.Length > 7 AndAlso sAdresse.Substring(0, 8) = "S???????" Then
                ' Push-button request. When it is allowed at this moment for this reader, the
                ' reader and both associated readers are released; when it is refused, only the
                ' reader itself gets the refusal.
                If Acces.IsBoutonPoussoirActif(Date.Now, carte.Adresse) Then
                    Trans.LaisserPasser(carte.Adresse)
                    Trans.LaisserPasser(carte.LecteurAssocie2)
                    Trans.LaisserPasser(carte.LecteurAssocie3)
                    AfficherMessage(carte.LibelleAdresse & " Bouton poussoir autorisé")
                Else
                    AfficherMessage(carte.LibelleAdresse & " Bouton poussoir refusé", Color.Red)
                    Trans.NotLaisserPasser(carte.Adresse)
                End If
                Exit Sub
            ElseIf lstDistributeur.ContainsKey(carte.Adresse) AndAlso carte.TypeLecteurAcces = TypeLecteur.Bluetooth AndAlso _
                    sAdresse.Length > 3 AndAlso sAdresse.Substring(1, 3) <> "000" Then
                ' Bluetooth dispenser status: Nb is read from characters 1–2 and Etat from
                ' character 2, so the two overlap. Only Nb = 1 with Etat = 1 starts a passage; any
                ' other status falls through to the length check and, if it is 8 characters long,
                ' is decoded as a card.
                Nb = VELRELIA.Conversion.Convert.Base16To10(sAdresse.Substring(1, 2))
                Etat = CInt(sAdresse.Substring(2, 1))
                If Nb = 1 AndAlso Etat = 1 Then
                    TraiterPassage("", "", carte, "1", False)
                    Exit Sub
                End If

            ElseIf carte.Application = Appli.VENDING AndAlso _
                    sAdresse.Length > 3 AndAlso sAdresse.Substring(2, 1) <> "0" Then
                ' Copy count comes from characters 1–2 and copy type from character 3. They go to
                ' the open session for this terminal in lstPhotocopie, and the session is removed
                ' once PhotocopieEncours returns False.
                NbCopies = VELRELIA.Conversion.Convert.Base16To10(sAdresse.Substring(1, 2))
                TypeCopie = CInt(sAdresse.Substring(3, 1))
                If lstPhotocopie.ContainsKey(carte.Borne) Then
                    If lstPhotocopie(carte.Borne).PhotocopieEncours(NbCopies, TypeCopie) = False Then
                        lstPhotocopie.Remove(carte.Borne)
                    End If
                Else
                    AfficherMessage("Photocop. (" & carte.LibelleAdresse.Trim & ") : Aucune session ouverte")
                End If
                Exit Sub
            Else
                If sAdresse.Length > 2 AndAlso sAdresse.Substring(0, 3) = "FFF" Then
                    AfficherMessage(carte.LibelleAdresse & " Fonction télécommande non gérée.")
                Else
                    ' Any other "S" message only switches the readers on and ends the tick.
                    Trans.Allumer()
                    Exit Sub
                End If
            End If
        End If
        ' Messages under 8 characters end here. Longer ones are cut to 8, so trailing data affects
        ' neither the repeat filter nor decoding.
        If sAdresse.Length < 8 Then Exit Sub
        sAdresse = sAdresse.Substring(0, 8)

        ' Forwarded before the repeat filter, so repeated reads are still sent on.
        Trans.BluetoothDirect(carte, sAdresse & vbCrLf)

        '--- Filtrage du caractère répétitif des cartes d'un usager
        If sAdresse = sAdrEncours And Environment.TickCount < lTime + CInt(Variables.ConfigEVROTEC.Value("iFiltragePassage", 1)) * 1000 Then
            ' Repeat filter: the same code within iFiltragePassage seconds (default 1) of the last
            ' accepted read is dropped. The timestamp is only updated on acceptance. Example with
            ' 3 s: accepted at tick 10000, same code at 12500 is dropped (under 13000), at 13200
            ' it is accepted.
            imgPassageFiltre.Visible = True
            Exit Sub
        Else
            sAdrEncours = sAdresse
            lTime = Environment.TickCount
            imgPassageFiltre.Visible = False
        End If

        '--- Décodage de la carte
        Dim Ticket As Boolean  '  26/09/2006
        Dim sTexte As String

        sNumCarte = ""
        sNumCarteOriginal = ""
        ' Both outputs are cleared first, so an empty sNumCarteOriginal after the call means the
        ' decoder set nothing. "-1" and "-2" are result values handled below.
        sNumCarte = Codage.DecodageMultiple(sAdresse, carte.Hybride, sNumCarteOriginal)

        '--- Recherche si c'est un ticket remplace (numéro = 65000 à 65535)
        If sNumCarte = "-1" OrElse sNumCarteOriginal = "" Then
            ' Fallback when decoding failed: if the code decodes as a replaced ticket, its text
            ' becomes the card number. Setting the original to "0" keeps it out of the
            ' empty-original branch below.
            sTexte = ""
            If Codage.DecoderTicketRemplace(sAdresse, sTexte) Then
                Ticket = True
                sNumCarte = sTexte
                sNumCarteOriginal = "0"
            End If
        End If

        ' The status line shows application, reader label, raw code, number and original number;
        ' bTraceLectureCarte copies the same data to the log.
        lblCartes.Text = rmMsg.GetString("derniere_carte") & " : " & _
                         rmAppli.GetString(carte.Application) & " " & carte.LibelleAdresse & "[" & sAdresse & "]  " & sNumCarte & "  (" & sNumCarteOriginal & ")"
        If Variables.ConfigEVROTEC.Value("bTraceLectureCarte", False) Then
            FileRW.AddToLogFile(FICHIER_LOG, "Carte : " & rmAppli.GetString(carte.Application) & " " & carte.LibelleAdresse & "[" & sAdresse & "]  " & sNumCarte & "  (" & sNumCarteOriginal & ")")
        End If
        If sNumCarte = "-1" Then
            '--- Carte inconnue
            AfficherMessage(carte.LibelleAdresse & rmMsg.GetString("carte_inconnue") & " [" & sAdresse & "] " & sNumCarte & " (" & sNumCarteOriginal & ")", Color.Red)
            ' Non-Bluetooth readers hand unknown cards to TraiterCarteInconnue and stop. Bluetooth
            ' readers only show the message and still reach TraiterPassage at the end.
            If carte.TypeLecteurAcces <> TypeLecteur.Bluetooth Then
                TraiterCarteInconnue(carte)
                Exit Sub
            End If
        ElseIf sNumCarte = "-2" Then
            ' "-2" ends processing without any message.
            Exit Sub
        ElseIf sNumCarteOriginal = "" Then
            '--- Carte inconnue !
            AfficherMessage(carte.LibelleAdresse & rmMsg.GetString("carte_inconnue") & " [" & sAdresse & "] " & sNumCarte & " (" & sNumCarteOriginal & ")", Color.Red)
            If carte.TypeLecteurAcces <> TypeLecteur.Bluetooth Then
                TraiterCarteInconnue(carte)
                Exit Sub
            End If
        ElseIf IsCarteSpeciale(sNumCarte, carte) Then
            ' Special cards are handled inside IsCarteSpeciale; only Bluetooth readers go on to
            ' TraiterPassage.
            If carte.TypeLecteurAcces <> TypeLecteur.Bluetooth Then
                Exit Sub
            End If
        ElseIf Not Ticket AndAlso Not carte.Hybride AndAlso CDbl(sNumCarte) >= 65525 AndAlso Not Data.IsCarteRemplace(CInt(sNumCarte), False) Then
            '--- Carte inconnue !
            AfficherMessage(carte.LibelleAdresse & rmMsg.GetString("carte_inconnue"), Color.Red)
            ' Reached for a number of 65525 or more on a non-hybrid reader, not a ticket and not
            ' registered as a replaced card; the non-Bluetooth and Bluetooth outcomes are the same
            ' as for other unknown cards.
            If carte.TypeLecteurAcces <> TypeLecteur.Bluetooth Then
                TraiterCarteInconnue(carte)
                Exit Sub
            End If
        ElseIf (Not carte.Hybride) AndAlso (sNumCarteOriginal.Length > 1) Then

        End If

        '--- Traitement de la carte
        TraiterPassage(sNumCarte, sNumCarteOriginal, carte, sAdresse, Ticket)


    End Sub

    ''' <summary>
    ''' Sets the title from the sync network address or the database address, lays out the controls,
    ''' starts the config watcher, then runs one watch tick before loading the closing date.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Synchroniser Then
            Me.Text = Utils.TitleVersion("CENTRALE", _
            Variables.ConfigEVROTEC.Value("sIpReseau", "127.0.0.1"), _
            Variables.ConfigEVROTEC.Value("iPortIpReseau", "5432"))
        Else

            Me.Text = Utils.TitleVersion("CENTRALE", _
            Variables.IpBDD, _
            Variables.PortBDD)
        End If



        GridPic.Charger()
        ' 22 pixels per visible row plus 43, capped at 250. Example: 5 rows give 153 px; 10 rows
        ' give 263, which is capped to 250.
        GridPic.Height = GridPic.Rows.VisibleRowCount * 22 + 43
        If GridPic.Height > 250 Then
            GridPic.Height = 250
        End If
        ' The trace box fills the space from the grid's bottom edge down to lblCartes, and the
        ' clear button sits inside its top-right corner.
        txtTrace.Top = GridPic.Top + GridPic.Height - 1
        txtTrace.Height = lblCartes.Top - txtTrace.Top
        cmdEffacer.Top = txtTrace.Top + 3
        cmdEffacer.Left = txtTrace.Left + txtTrace.Width - cmdEffacer.Width * 2 - 3

        AfficherMessage("Système démarré")

        ' The network indicator is set to connected when Synchroniser is False.
        TemoinReseau.Connected = Not Synchroniser

        EspionEVROTEC.EnableRaisingEvents = True

        _DelaiRefresh = Variables.ConfigEVROTEC.Value("iPeriodeRefresh", 15)

        ' This first watch tick runs while dtLastBFM still has its default value, so the real
        ' closed-period check is the VerifBFM call just after the date is loaded.
        tmrSurveil_Tick(Nothing, Nothing)
        dtLastBFM = Data.GetLastDateBFM(0)
        VerifBFM()

    End Sub


    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.Width > 900 Then
            ' Wider than 900 px gets a 9-point trace font; otherwise 8-point.
            txtTrace.Font = New Font("Courier New", 9)
        Else
            txtTrace.Font = New Font("Courier New", 8)
        End If
    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 opens maintenance. F5 asks before refreshing, and only in sync mode. Ctrl+K quits
        ' without the confirmation that cmdArret shows.
        Select Case e.KeyCode
            Case Keys.F1
                cmdMaintenance.PerformClick()
            Case Keys.F5
                If Synchroniser Then
                    If MessageBox.Show(rmMsg.GetString("MsgBox_RefreshData"), "Self", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        RefreshData()
                    End If
                End If
            Case Keys.K
                If e.Control Then
                    Quitter()
                End If

        End Select

    End Sub

    Private Sub tmrReconnect_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrReconnect.Tick
        ' Runs only while the scan tick has reconnection started; it stops once the link is
        ' healthy again.
        Trans.SetEtatActif()
    End Sub

    Private Sub cmdMaintenance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMaintenance.Click
        AfficherForm(Centrale.fMaintenance, GetType(frmMaintenance))
    End Sub

    Private Sub cmdArret_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArret.Click
        If MessageBox.Show("Arrêter le programme de gestion des lecteurs LorbeVo ?" & vbCr & _
                                 vbCr & _
                                 "Attention : si vous quittez ce programme, plus aucune carte" & vbCr & _
                                 "ne sera acceptée aux lecteurs multi-services LorbeVo.", _
                                 "Centrale LorbeVo", _
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            Quitter()

        End If
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Unless Quitter has run, closing is cancelled and the window minimized, so the readers
        ' keep being served.
        If _bClosingByUser = False Then
            e.Cancel = True
            Me.WindowState = FormWindowState.Minimized
        End If

    End Sub

    Private Sub cmdReduire_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReduire.Click

        ' Hides to the tray; NotifyIcon_Click or the tray menu brings the window back.
        Me.Hide()

    End Sub

    Private Sub NotifyIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon.Click

        If Me.WindowState = FormWindowState.Minimized OrElse Me.Visible = False Then
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Activate()
        Else
            Me.Hide()
        End If

    End Sub

    Private Sub cmdAjouter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAjouter.Click
        Dim ajouter As New frmAjouter()

        If ajouter.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Manual passage: the dialog's card and establishment values go in as number and
            ' original number, with an empty raw code, on the board found from the chosen
            ' application and terminal number.
            TraiterPassage(ajouter.Hote_Carte, ajouter.Etab_Id, Centrale.GetCartePIC(ajouter.Appli, ajouter.Num_Borne), "", False)
        End If

    End Sub

    Private Sub mnuSysTrayAgrandir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSysTrayAgrandir.Click
        Me.WindowState = FormWindowState.Normal
        Me.Show()
        Me.Activate()

    End Sub

    Private Sub mnuSysTrayArret_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSysTrayArret.Click
        ' Restores the window first so the confirmation box has a visible owner, then asks the
        ' same question as the stop button.
        mnuSysTrayAgrandir.PerformClick()
        cmdArret.PerformClick()

    End Sub

    Private Sub mnuSysTrayAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSysTrayAbout.Click

        Dim frmAbout As AboutForm
        ' Version text is major.minor.build.
        Dim version As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build

        frmAbout = New AboutForm("LorbeVo", version, "VELRELIA", "Centrale des lecteurs LorbeVo")
        frmAbout.Show()

    End Sub


    ''' <summary>
    ''' Stops itself for good when the application at index 2 is inactive; otherwise shows the next
    ''' meal usage and its date. The group is made visible in both cases.
    ''' </summary>
    Sub tmrReserv_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrReserv.Tick

        If Variables.ListAppli(2).IsActivate() = False Then
            tmrReserv.Stop()
            Exit Sub
        End If

        Dim dtDate As DateTime
        Dim usageRepas As Usage

        dtDate = Reserv.GetNextRepas(Now, Appli.RESTAURANT, usageRepas)

        If usageRepas <> Usage.Aucune Then
            lblUsageReserv.Text = usageRepas.ToString
            lblDateReserv.Text = "du " & dtDate.ToShortDateString
            grpReservation.Visible = True
        Else
            lblUsageReserv.Text = "Aucune"
            lblDateReserv.Text = ""
            grpReservation.Visible = True
        End If

    End Sub

    Private Sub tmrSurveil_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSurveil.Tick

        ' Order per tick: closed-period check, optional reader shutdown, refresh scheduling, then
        ' the RC3 relays.
        VerifBFM()
        If CBool(Variables.ConfigEVROTEC.Value("bEteindrePic", False)) Then
            ComptExtinctionLecteurs += 1
            ' Card reads reset this counter, so readers are switched off only after 5 watch ticks
            ' with no read.
            If ComptExtinctionLecteurs = 5 Then
                ComptExtinctionLecteurs = 0
                Trans.Eteindre()
            End If

        End If

        If Synchroniser Then
            ComptRefreshData += 1
            ComptRefreshDataBis += 1
            Dim skipSynchro As Boolean = False
            Dim debut As New Date
            Dim fin As New Date
            Dim debut2 As New Date
            Dim fin2 As New Date

            If Variables.ConfigEVROTEC.Value("sNotRefreshFrom2", "") <> "" Then
                ' Quiet windows are "HH?MM" strings: characters 0–1 give the hour and 3–4 the
                ' minutes, placed on today's date. The second window is only tested when the first
                ' one did not match.
                debut = New Date(Now.Year, Now.Month, Now.Day, CInt(Variables.ConfigEVROTEC.Value("sNotRefreshFrom2").Substring(0, 2)), CInt(Variables.ConfigEVROTEC.Value("sNotRefreshFrom2").Substring(3, 2)), 0)
                fin = New Date(Now.Year, Now.Month, Now.Day, CInt(Variables.ConfigEVROTEC.Value("sNotRefreshTo2").Substring(0, 2)), CInt(Variables.ConfigEVROTEC.Value("sNotRefreshTo2").Substring(3, 2)), 0)

                ' A start later than the end means the window crosses midnight. For 22:00–06:00,
                ' 23:00 and 05:00 skip but 12:00 does not. Here the bounds are strict; in the
                ' normal case (e.g. 08:00–09:00) both ends count.
                If debut > fin Then
                    If (Now > debut) Then
                        skipSynchro = True
                    ElseIf (Now < fin) Then
                        skipSynchro = True
                    Else
                        skipSynchro = False
                    End If
                Else
                    skipSynchro = (Now >= debut) And (Now <= fin)
                End If
            End If

            If skipSynchro = False Then
                If Variables.ConfigEVROTEC.Value("sNotRefreshFrom1", "") <> "" Then
                    debut2 = New Date(Now.Year, Now.Month, Now.Day, CInt(Variables.ConfigEVROTEC.Value("sNotRefreshFrom1").Substring(0, 2)), CInt(Variables.ConfigEVROTEC.Value("sNotRefreshFrom1").Substring(3, 2)), 0)
                    fin2 = New Date(Now.Year, Now.Month, Now.Day, CInt(Variables.ConfigEVROTEC.Value("sNotRefreshTo1").Substring(0, 2)), CInt(Variables.ConfigEVROTEC.Value("sNotRefreshTo1").Substring(3, 2)), 0)

                    If debut2 > fin2 Then
                        If (Now > debut2) Then
                            skipSynchro = True
                        ElseIf (Now < fin2) Then
                            skipSynchro = True
                        Else
                            skipSynchro = False
                        End If
                    Else
                        skipSynchro = ((Now >= debut2) And (Now <= fin2))
                    End If

                End If
            End If

            If (Variables.ConfigEVROTEC.Value("bNoSynchroRepas", False) = True) Then
                ' With bNoSynchroRepas set, no refresh runs strictly between the start and end
                ' times of the current meal, taken on today's date.
                Dim repas As Usage = Resto.GetRepas(Appli.RESTAURANT, Date.Now)
                Dim heureDebutRepas As Date = New Date
                Dim heureFinRepas As Date = New Date
                Resto.GetHeuresRepas(repas, heureDebutRepas, heureFinRepas)
                Dim heureDebutRepasAvecDate As Date = New Date(Now.Year, Now.Month, Now.Day, heureDebutRepas.Hour, heureDebutRepas.Minute, heureDebutRepas.Second)
                Dim heureFinRepasAvecDate As Date = New Date(Now.Year, Now.Month, Now.Day, heureFinRepas.Hour, heureFinRepas.Minute, heureFinRepas.Second)

                If (repas <> Usage.Aucune AndAlso Date.Now > heureDebutRepasAvecDate AndAlso Date.Now < heureFinRepasAvecDate) Then
                    skipSynchro = True
                End If
            End If

            ' A refresh runs once the counter exceeds the delay: with 15 it runs on the 16th tick.
            ' The counter keeps growing through skipped windows, so the refresh runs on the first
            ' tick after a window ends.
            If _DelaiRefresh > 0 AndAlso skipSynchro = False AndAlso ComptRefreshData > _DelaiRefresh Then
                RefreshData()
                ComptRefreshData = 0
                ComptRefreshDataBis = 0
            End If
        Else
            ' Outside sync mode both counters stay at zero.
            ComptRefreshData = 0
            ComptRefreshDataBis = 0
        End If

        ' Allumage des lumieres suite à une réservation site Wifi
        If Variables.ConfigEVROTEC.Value("bACCUseRelaisRC3", False) = True Then
            ' For each ACCUEIL reader board, combining both blocks: reader busy with control
            ' active sets RC3 on; busy with control inactive sets it off; free with control
            ' inactive sets it on; free with control active sends nothing. Associated readers get
            ' the same command.
            If Variables.ListAppli(Appli.ACCUEIL).IsActivate() = True Then

                For Each cpic As CartePIC In Trans.CartesPIC.Values
                    If cpic.Application = Appli.ACCUEIL AndAlso cpic.Type = CartePIC.TypePIC.Lecteur Then
                        If Acces.IsLecteurLibre(cpic.Adresse) = False Then
                            ' Les lumieres s'allume dès que le controle de l'email est actif ( 5 min avant l'heure prévue)
                            If Acces.IsControleAnnexeActif(Date.Now, cpic.Adresse) = True Then
                                Trans.RelaisRC3(cpic.Adresse, frmTransPIC.CommandeRelais.Travail)
                                Trans.RelaisRC3(cpic.LecteurAssocie2, frmTransPIC.CommandeRelais.Travail)
                                Trans.RelaisRC3(cpic.LecteurAssocie3, frmTransPIC.CommandeRelais.Travail)
                            Else
                                Trans.RelaisRC3(cpic.Adresse, frmTransPIC.CommandeRelais.Repos)
                                Trans.RelaisRC3(cpic.LecteurAssocie2, frmTransPIC.CommandeRelais.Repos)
                                Trans.RelaisRC3(cpic.LecteurAssocie3, frmTransPIC.CommandeRelais.Repos)
                            End If
                        End If

                        If Acces.IsControleAnnexeActif(Date.Now, cpic.Adresse) = False Then
                            If Acces.IsLecteurLibre(cpic.Adresse) = True Then
                                Trans.RelaisRC3(cpic.Adresse, frmTransPIC.CommandeRelais.Travail)
                                Trans.RelaisRC3(cpic.LecteurAssocie2, frmTransPIC.CommandeRelais.Travail)
                                Trans.RelaisRC3(cpic.LecteurAssocie3, frmTransPIC.CommandeRelais.Travail)
                            Else
                                Trans.RelaisRC3(cpic.Adresse, frmTransPIC.CommandeRelais.Repos)
                                Trans.RelaisRC3(cpic.LecteurAssocie2, frmTransPIC.CommandeRelais.Repos)
                                Trans.RelaisRC3(cpic.LecteurAssocie3, frmTransPIC.CommandeRelais.Repos)
                            End If
                        End If

                    End If
                Next

            End If
        End If
    End Sub

    Private Sub trmMaintenance_Tick(sender As Object, e As EventArgs) Handles trmMaintenance.Tick

        ' Resyncs the boards' clocks and reloads the closing date, so a closing made elsewhere is
        ' caught by the next VerifBFM.
        Trans.SynchroDateTime()
        dtLastBFM = Data.GetLastDateBFM(0)

    End Sub

    Private Sub cmdEffacer_Click(sender As Object, e As EventArgs) Handles cmdEffacer.Click

        txtTrace.Clear()

    End Sub

    Private Sub EspionEVROTEC_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles EspionEVROTEC.Changed

        ' Warns once and then stops the watcher, so later changes, deletions or renames are no
        ' longer reported.
        MessageBox.Show("Le fichier " & LigneDeCmd.FileEVROTEC.ToUpper & ".CFG a été modifié :" & vbCrLf _
                        & "Pour appliquer les changements, vous devez redémarrer la Centrale LorbeVo." _
                        , "ATTENTION", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        EspionEVROTEC.EnableRaisingEvents = False

    End Sub

    Private Sub EspionEVROTEC_Deleted(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles EspionEVROTEC.Deleted

        MessageBox.Show("Le fichier " & LigneDeCmd.FileEVROTEC.ToUpper & ".CFG a été supprimé : " & vbCrLf _
                        & "Le programme ne pourra plus fonctionner !" _
                        , "ALERTE", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub EspionEVROTEC_Renamed(ByVal sender As Object, ByVal e As System.IO.RenamedEventArgs) Handles EspionEVROTEC.Renamed

        ' Warns only when the new name differs from the config file name (case-insensitive);
        ' renaming back to that name gives no warning.
        If e.Name.ToUpper <> LigneDeCmd.FileEVROTEC.ToUpper & ".CFG" Then
            MessageBox.Show("Le fichier " & LigneDeCmd.FileEVROTEC.ToUpper & ".CFG a été renommé : " & vbCrLf _
            & "Le programme ne pourra plus fonctionner !" _
            , "ALERTE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' For Bluetooth readers: the first dispenser whose session has timed out is handled as a
    ''' timeout and the method returns, so at most one timeout is handled per call; dispensers still
    ''' running are skipped. Because TagDistributeur is one shared state, the first other Bluetooth
    ''' reader reached after iACCAffDuree seconds (default 2) resets it and receives the "EN
    ''' SERVICE" display.
    ''' </summary>
    Private Sub MiseEnVeille()
        For Each cpic As CartePIC In Trans.CartesPIC.Values

            If cpic.TypeLecteurAcces = TypeLecteur.Bluetooth Then
                If lstDistributeur.ContainsKey(cpic.Adresse) Then
                    If lstDistributeur.Item(cpic.Adresse).TimeOut Then
                        TraiterPassage("", "", cpic, "00100000", False)
                        Exit Sub
                    End If
                    Continue For
                ElseIf TagDistributeur.EnService = False Then
                    Dim tempo As Integer = Variables.ConfigEVROTEC.Value("iACCAffDuree", 2)
                    If DateTime.Now >= (TagDistributeur.dtDate.AddSeconds(tempo)) Then
                        TagDistributeur.EnService = True
                        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(cpic.Afficheur, "  EN SERVICE" & Space(29), Space(21) & "EN SERVICE" & Space(9), frmTransPIC.Voyant.Aucun, 0, frmTransPIC.Defilement.Statique, 0, False)
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub TimeOutDistributeur()
        ' Same timeout handling as the first branch of MiseEnVeille, again limited to one
        ' dispenser per call.
        For Each cpic As CartePIC In Trans.CartesPIC.Values
            If cpic.TypeLecteurAcces = TypeLecteur.Bluetooth AndAlso _
               lstDistributeur.ContainsKey(cpic.Adresse) AndAlso lstDistributeur.Item(cpic.Adresse).TimeOut Then
                TraiterPassage("", "", cpic, "00100000", False)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub TimerStop()
        ' Stops the scan and reservation timers; tmrSurveil is stopped separately in VerifBFM.
        tmrScrut.Stop()
        tmrReserv.Stop()
        tmrReserv.Stop()
    End Sub

    Overloads Sub Quitter()

        ' Order matters: timers stop first so no new read is processed, then readers show the stop
        ' text, are switched off, and the port and transport close. A one-second pause with
        ' message pumping follows before the optional export.
        Try
            AfficherMessage("Arrêt en cours ...", Color.DarkCyan)
            TimerStop()
            Trans.AfficherPartout("   SYSTEME ARRETE", " ")
            Trans.Eteindre()
            Trans.FermerPort()

            Trans.Close()
            System.Windows.Forms.Application.DoEvents()
            Call Environnement.xWait(1000)

            If Variables.ConfigEVROTEC.Value("bCheminReseau", False) Then
                If Variables.BDDServeur.IsConnectable() Then
                    ' Export runs only with bCheminReseau set and a reachable server; a failure is
                    ' only displayed, and shutdown goes on.
                    If Not ImportExportData.ExportData() Then
                        AfficherMessage("La mise à jour des données a échoué car le serveur de données n'a pas répondu ou une synchro. est en cours", Color.Red)
                    End If
                End If
            End If
            ' Set so that the close caused by Application.Exit is not cancelled by
            ' frmMain_FormClosing. If an exception occurs before this line, End still terminates
            ' the process.
            _bClosingByUser = True
            NotifyIcon.Visible = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Application.Exit()
        End

    End Sub

    Private Sub Clignoter()
        ' Toggled on every scan tick, so the blinking icon shows the scan loop is running.
        img1.Visible = Not img1.Visible

    End Sub


#End Region


    Private Sub VerifBFM()
        If Not IsNothing(dtLastBFM) Then
            ' A closing date of today or later means the machine date is inside a closed period.
            ' Example: closing dated today leads to shutdown; dated yesterday, the program keeps
            ' running. A failure to log the event is ignored so the message and shutdown still
            ' happen.
            If dtLastBFM >= Date.Today Then

                tmrSurveil.Stop()
                tmrScrut.Stop()
                Try
                    Evenement.SetEvenSoft(Acte.EvenStarted, String.Format("Centrale ouverte dans une période clôturée {0} => {1}", dtLastBFM.ToString("dd/MM/yy"), Now.ToString("dd/MM/yy")))
                Catch ex As Exception

                End Try

                MessageBox.Show("La date de votre ordinateur est située dans une période clôturée." & vbCrLf & vbCrLf & _
                                "Cette manipulation étant non autorisée," & vbCrLf & _
                                "la Centrale va maintenant se fermer." _
                    , System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

                Quitter()

            End If
        End If

    End Sub

#End Region

#Region " Thread Safe methods and delegates : txtTrace "
    ''' <summary>
    ''' Every wrapper below follows one pattern: off the UI thread it calls itself again through the
    ''' control's Invoke, and on the UI thread it acts directly. BeginInvoke followed at once by
    ''' EndInvoke blocks until the line count is returned.
    ''' </summary>
    Public Function txtTrace_NbLines() As Integer

        If txtTrace.InvokeRequired Then
            Dim d As New txtTrace_NbLinesDelegate(AddressOf txtTrace_NbLines)
            Dim resultat As IAsyncResult = txtTrace.BeginInvoke(d)
            Return CInt(txtTrace.EndInvoke(resultat))
        Else
            Return txtTrace.Lines.Length
        End If

    End Function

    Public Sub txtTrace_SelectionColor(ByVal Couleur As Color)

        If txtTrace.InvokeRequired Then
            Dim d As New txtTrace_SelectionColorDelegate(AddressOf txtTrace_SelectionColor)
            txtTrace.Invoke(d, New Object() {Couleur})
        Else
            txtTrace.SelectionColor = Couleur
        End If

    End Sub

    Public Sub txtTrace_AppendText(ByVal Text As String)

        If txtTrace.InvokeRequired Then
            Dim d As New txtTrace_AppendTextDelegate(AddressOf txtTrace_AppendText)
            txtTrace.Invoke(d, New Object() {Text})
        Else
            txtTrace.AppendText(Text)
        End If

    End Sub

    Public Sub txtTrace_ScrollToCaret()

        If txtTrace.InvokeRequired Then
            Dim d As New txtTrace_ScrollToCaretDelegate(AddressOf txtTrace_ScrollToCaret)
            txtTrace.Invoke(d)
        Else
            txtTrace.ScrollToCaret()
        End If

    End Sub

    Public Sub txtTrace_Refresh()

        If txtTrace.InvokeRequired Then
            Dim d As New txtTrace_RefreshDelegate(AddressOf txtTrace_Refresh)
            txtTrace.Invoke(d)
        Else
            txtTrace.Refresh()
        End If

    End Sub

    Public Sub txtTrace_Clear()

        If txtTrace.InvokeRequired Then
            Dim d As New txtTrace_ClearDelegate(AddressOf txtTrace_Clear)
            txtTrace.Invoke(d)
        Else
            txtTrace.Clear()
        End If

    End Sub

#Region " Déclarations des delegates "

    ''' <summary>
    ''' Each delegate's signature matches the wrapper it re-invokes, so Invoke can pass the same
    ''' arguments through.
    ''' </summary>
    Private Delegate Function txtTrace_NbLinesDelegate() As Integer
    Private Delegate Sub txtTrace_SelectionColorDelegate(ByVal Couleur As Color)
    Private Delegate Sub txtTrace_AppendTextDelegate(ByVal Text As String)
    Private Delegate Sub txtTrace_ScrollToCaretDelegate()
    Private Delegate Sub txtTrace_RefreshDelegate()
    Private Delegate Sub txtTrace_ClearDelegate()

#End Region
#End Region

#Region " Thread Safe methods and delegates : TemoinReseau "

    ''' <summary>
    ''' Same marshalling pattern as the trace-box wrappers, for the network indicator.
    ''' </summary>
    Public Sub TemoinReseau_Refresh()

        If TemoinReseau.InvokeRequired Then
            Dim d As New TemoinReseau_RefreshDelegate(AddressOf TemoinReseau_Refresh)
            TemoinReseau.Invoke(d)
        Else
            TemoinReseau.Refresh()
        End If

    End Sub

    Private Delegate Sub TemoinReseau_RefreshDelegate()

#End Region


End Class
