' Runs the main window of the meal-service terminal. It polls the card readers on a timer, decodes
' each read in LectureCarte and routes it to passage handling, forcing, remote-control codes or
' the offline mode pointage file. Three timers drive it: tmrScrut reads cards; tmrSurveil runs the
' screen saver, auto-lock, data refresh, the test countdown and the database-loss fallback;
' tmrRepas follows the meal schedule, blocking the terminal between meals and resetting state when
' the meal or date changes. Module state such as UsageActuel, SelfBloque, BorneSelf and HtCtrlAff
' ties these together. When bWebJava is set, status is mirrored to WEB_Self and commands are read
' back from the displays. Quitter is the single shutdown path.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources
Imports VELRELIA.Passe
Imports VELRELIA.Forms
Imports VELRELIA.Audio
Imports VELRELIA.DriverPIC
Imports VELRELIA.ListenerWinSock
Imports VELRELIA.IO
Imports VELRELIA.Environnement
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Protocole

Public Class frmMain

#Region " ATTRIBUTS "
    ''' <summary>
    ''' Search dialog for a forgotten card, recreated for each search; its ValideRecherche and
    ''' AnnuleRecherche events are handled below.
    ''' </summary>
    Private WithEvents fListeRecherche As frmListeRecherche
    ''' <summary>
    ''' Password dialog that unlocks the keyboard; its PassWordValide event leads to
    ''' ClavierDeverrouille.
    ''' </summary>
    Public WithEvents fPasseClavier As frmPasseClavier
    ''' <summary>
    ''' Maintenance dialog whose events reload the terminal configuration or restart the
    ''' application.
    ''' </summary>
    Private WithEvents fMaintenance As VELRELIA.Forms.frmMaintenance
    ''' <summary>
    ''' Watches the terminal's .cfg file. It is created and wired in frmMain_Load, and its Changed
    ''' handler switches it off after the first warning.
    ''' </summary>
    Private EspionEVROTEC As System.IO.FileSystemWatcher
    ''' <summary>
    ''' Date of the last closing, read from Data.GetLastDateBFM(0); VerifBFM shuts the terminal down
    ''' when it is today or later.
    ''' </summary>
    Private dtLastBFM As Date = Nothing
    ''' <summary>
    ''' Measures the time from an accepted card read to the end of its handling, written to the
    ''' console and the trace log.
    ''' </summary>
    Private cWatchPassage As New Stopwatch
    Private modeTestHyper As Boolean = False
    ''' <summary>
    ''' True until tmrRepas_Tick has run once, so the meal change found at startup skips the
    ''' biometric synchronisation and the closing-date reload.
    ''' </summary>
    Private bTmrRepasPremierTick As Boolean = True
    ''' <summary>
    ''' Row id of this terminal in WEB_Self. It is 0 at start, -1 after NettoyerWebSelf or
    ''' DeleteWebSelf, and the NextId value once SauveWebSelf has inserted the row; any value above
    ''' 0 makes SauveWebSelf update instead of insert.
    ''' </summary>
    Public iWebSelfId As Integer = 0
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " EVENEMENT "
    ''' <summary>
    ''' Runs once at startup. It builds the window title, applies keyboard lock and test mode, and
    ''' shows the card prompt or lets tmrRepas_Tick decide the meal state. It then arms the file
    ''' watcher, checks cover limits and closing dates outside mode pointage, resets the web status
    ''' rows and starts the watchdog.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Watches only this terminal's EVROTEC file. Events start only at EnableRaisingEvents
        ' below, after setup.
        EspionEVROTEC = New System.IO.FileSystemWatcher(System.IO.Path.GetDirectoryName(Variables.ConfigEVROTEC.NameFile), LigneDeCmd.FileEVROTEC & ".cfg")
        AddHandler EspionEVROTEC.Changed, AddressOf EspionEVROTEC_Changed
        AddHandler EspionEVROTEC.Deleted, AddressOf EspionEVROTEC_Changed
        AddHandler EspionEVROTEC.Renamed, AddressOf EspionEVROTEC_Renamed

        ' The title shows the network address and port when bCheminReseau is set, and the local
        ' ones otherwise.
        Dim sIp As String
        Dim sPort As String
        If Variables.ConfigEVROTEC.Value("bCheminReseau", False) = True Then
            sIp = Variables.ConfigEVROTEC.Value("sIpReseau")
            sPort = Variables.ConfigEVROTEC.Value("iPortIpReseau")
        Else
            sIp = Variables.ConfigEVROTEC.Value("sIpLocal")
            sPort = Variables.ConfigEVROTEC.Value("iPortIpLocal")
        End If
        Me.Text = Utils.TitleVersion("SELF", sIp, sPort) & "    "
        ' Without a reader, tmrScrut disables itself on its first tick, so this message and the
        ' title note are what signal that mode.
        If CBool(Variables.ConfigEVROTEC.Value("bSelfSansLecteur")) Then
            AfficherMessage(rmMsg.GetString("sans_lecteur"), Color.DarkViolet)
            Me.Text = Me.Text & " Fonctionnement sans lecteur"
        End If
        If LigneDeCmd.ModePointage Then
            AfficherMessage(rmMsg.GetString("mode_pointage"), True, Color.DarkViolet)
            Me.Text = Me.Text & " Mode pointage"
        End If
        ' The shuttle mode is named only for non-network setups; USB wins when both the USB and
        ' URL flags are set.
        If Variables.ConfigEVROTEC.Value("bCheminReseau", False) = False Then
            If Variables.ConfigEVROTEC.Value("bCheminUSB", False) = True Then
                Me.Text = Me.Text & " Mode navette par clé USB"
            ElseIf Variables.ConfigEVROTEC.Value("bCheminURL", False) = True Then
                Me.Text = Me.Text & " Mode navette par Internet"
            End If
        End If
        ' The network indicator shows connected whenever passages are not journaled locally.
        Me.TemoinReseau.Connected = Not JournalLocal
        ' Locking is offered only when a keyboard password is configured;
        ' bSelfVerrouClavierDemarrage decides whether the terminal starts locked.
        If Variables.ConfigEVROTEC.Value("sSelfPwdClavier", "") <> "" Then
            If Variables.ConfigEVROTEC.Value("bSelfVerrouClavierDemarrage", False) = True Then
                VerrouillerClavier()
            Else
                Me.VerrouClavier.Verrouille = False
            End If
            Me.cmdVerrouiller.Visible = True
            Me.lblVerrouiller.Visible = True
        End If
        ' SetModeTest(True) first asks for confirmation, because the test was requested on the
        ' command line.
        If LigneDeCmd.ModeTest Then
            SetModeTest(True)
        End If

        ' During a meal the readers show the card prompt. Otherwise tmrRepas_Tick runs at once
        ' with a Boolean sender, which makes it skip RechargerConfigGlobale on this first pass.
        If UsageActuel > 0 Then
            Trans_AfficherPartout(rmMsg.GetString("presenter"), rmMsg.GetString("votre_carte"), -1)
            ' Display 1 asks for a card when no biometric reader is configured, and shows the
            ' biometric maintenance text otherwise.
            If Biometrie_GetLecteursDepuisEVROTEC(False).Length = 0 Then
                HtCtrlAff(1).MessageL2 = rmMsg.GetString("presenter_carte") 'carte professionnelle
            Else
                HtCtrlAff(1).MessageL2 = rmMsg.GetString("entretien_biometrie")
            End If
        Else
            fMain.tmrRepas_Tick(True, Nothing)
        End If
        ' Events are enabled only here, after the configuration has been read and applied.
        EspionEVROTEC.EnableRaisingEvents = True
        If Variables.ConfigEVROTEC.Value("bSelfSysTray", False) = True Then
            NotifyIcon.Visible = True
        End If

        ' Cover limits and the closed-period check do not apply in mode pointage. VerifBFM may
        ' call Quitter right away when today falls in a closed period.
        If LigneDeCmd.ModePointage = False Then
            ChargeLimiteCouvert()
            dtLastBFM = VELRELIA.Global.Data.GetLastDateBFM(0)
            VerifBFM()
        End If

        'Ecriture dans FichierLog
        VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, "Démarrage : OK")

        ' The order matters. Stale WEB_Self rows for this IP are deleted and iWebSelfId set to -1,
        ' SauveWebSelf then inserts a fresh row, and each display saves its own passage row.
        NettoyerWebSelf()
        SauveWebSelf()
        CreerWebSelfPassage()
        DemarrerSelfWatchDog()
    End Sub

    ''' <summary>
    ''' Sizes the two passage displays to the window. With both visible, a window under 700 pixels
    ''' high gives Aff1 345 and Aff2 0, and a taller one gives 245 each. With only one visible, both
    ''' get 345 below 700 and 500 otherwise.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If (Aff1.Visible Or Aff2.Visible) Then
            If (Aff1.Visible And Aff2.Visible) Then
                If (Me.Height < 700) Then
                    Aff1.Height = 345
                    Aff2.Height = 0
                Else
                    Aff1.Height = 245
                    Aff2.Height = 245
                End If
            Else
                If (Me.Height < 700) Then
                    Aff1.Height = 345
                    Aff2.Height = 345
                Else
                    Aff1.Height = 500
                    Aff2.Height = 500
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Central keyboard dispatcher, also reached from Aff_Forcage_Click. Any key resets the
    ''' screen-saver and auto-lock counters; while the keyboard is locked, the key only opens the
    ''' unlock dialog.
    ''' </summary>
    Public Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ComptVeilleEcran = 0
        ComptVerrouClavier = 0

        If Me.VerrouClavier.Verrouille = True Then
            DeverrouillerClavier()
            Exit Sub
        End If

        Dim Borne1 As Integer
        Dim Borne2 As Integer
        ' Chooses which function key forces which display. The default 119 equals Keys.F8, so
        ' without a setting F8 forces the lower-numbered borne and F7 the higher one; any other
        ' setting swaps them.
        If (Variables.ConfigEVROTEC.Value("iToucheForcageB1", 119) = Keys.F8) Then
            Borne1 = Keys.F8
            Borne2 = Keys.F7
        Else
            Borne1 = Keys.F7
            Borne2 = Keys.F8
        End If

        Dim Touche As Keys = e.KeyCode

        ' In mode pointage only Escape, F10, the media stop key, F11, F12, the two forcing keys
        ' and the letters B, H, I, K and M get through; every other key is ignored.
        If LigneDeCmd.ModePointage Then
            Select Case Touche
                Case Keys.Escape, _
                    Keys.F10, _
                    Keys.MediaStop, _
                    Keys.F11, _
                    Keys.F12, _
                    Keys.B, _
                    Keys.H, _
                    Keys.I, _
                    Keys.K, _
                    Keys.M, _
                    Borne1, _
                    Borne2
                Case Else
                    Exit Sub
            End Select
        End If

        Dim iPlusPetiteBorne As Integer
        Dim iPlusGrosseBorne As Integer
        ' Maps the configured displayed bornes to the two forcing keys. Values are clamped to
        ' BorneSelf.Count. A duplicate is dropped, and so is any second value when only one borne
        ' exists.
        Dim iBorne1 As Integer = Variables.ConfigEVROTEC.Value("iSelfAfficheB1", 0)
        Dim iBorne2 As Integer = Variables.ConfigEVROTEC.Value("iSelfAfficheB2", 0)
        If iBorne1 > BorneSelf.Count Then iBorne1 = BorneSelf.Count
        If iBorne2 > BorneSelf.Count Then iBorne2 = BorneSelf.Count
        If iBorne1 = iBorne2 OrElse (iBorne1 <> iBorne2 And BorneSelf.Count = 1) Then
            iBorne2 = 0
        End If

        ' Worked cases: 0 and 0 give bornes 1 and 2; 3 and 0 give 3 and 2; B1=3 and B2=1 with
        ' three bornes give 1 and 3. When only one value is set, the higher key still targets
        ' borne 2.
        If iBorne1 = 0 And iBorne2 = 0 Then
            iPlusPetiteBorne = 1
            iPlusGrosseBorne = 2
        ElseIf iBorne1 > 0 And iBorne2 = 0 Then
            iPlusPetiteBorne = iBorne1
            iPlusGrosseBorne = 2
        ElseIf iBorne1 = 0 And iBorne2 > 0 Then
            iPlusPetiteBorne = iBorne2
            iPlusGrosseBorne = 2
        ElseIf iBorne1 > 0 And iBorne2 > 0 Then
            iPlusPetiteBorne = Math.Min(iBorne1, iBorne2)
            iPlusGrosseBorne = Math.Max(iBorne1, iBorne2)
        End If

        Select Case Touche
            ' Escape clears all displays, or only hides the open passage detail list (see
            ' RazEcran).
            Case Keys.Escape
                RazEcran()
            Case Keys.F1
                fFonction = AfficherForm(fFonction, GetType(frmFonction))
            Case Keys.F2
                fListePassage = AfficherForm(fListePassage, GetType(frmListePassage))
            Case Keys.F3, _
                Keys.MediaPreviousTrack
                Me.cmdRecherche.PerformClick()
            Case Keys.F4
                ' Alt+F4 is left to the form's own closing, which asks for confirmation.
                If e.Alt = False Then
                    AfficherListePassage()
                End If
            Case Keys.F5
                ' F5 re-evaluates the meal state with a non-Boolean sender, so a meal change found
                ' here also reloads the global configuration.
                Me.tmrRepas_Tick(Nothing, Nothing)

                If Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) = True Then
                    If modMain.msgBox.Show(rmMsg.GetString("MsgBox_RefreshData"), "Self", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        RefreshData()
                    End If
                End If
            Case Keys.F6
                fListePassage = AfficherForm(fListePassage, GetType(frmListePassage))
                fListePassage.AfficheAbsent()
            ' Enter forces only when the passage on Aff1's borne allows forcing. It then jumps
            ' into the Borne1 branch, which forces iPlusPetiteBorne.
            Case Keys.Enter
                'Force la borne 1 (pc interdit)
                Dim PS As PassageSelf = BorneSelf(Me.Aff1.NumBorne).PassageEnCours
                If IsNothing(PS) = False AndAlso PS.CtrlPassage.ForcagePossible Then
                    GoTo forcage_borne1
                End If
            ' In mode pointage, forcing calls AccesPermisModePointage again with the card stored
            ' on the display, which then records the repeat passage. Otherwise, holding Ctrl with
            ' the key makes ForcerBorne skip the remaining anomalies.
            Case Borne2
                If LigneDeCmd.ModePointage Then
                    Dim Aff As TS_PassageHote = HtCtrlAff.Item(iPlusGrosseBorne)
                    If IsNothing(Aff) = False AndAlso Aff.ForcagePossible Then
                        AccesPermisModePointage(Aff.Carte, Aff.CarteCodee, Aff.PIC)
                    End If
                Else
                    ForcerBorne(iPlusGrosseBorne, e.Control)
                End If
            Case Borne1
forcage_borne1:
                If LigneDeCmd.ModePointage Then
                    Dim Aff As TS_PassageHote = HtCtrlAff.Item(iPlusPetiteBorne)
                    If IsNothing(Aff) = False AndAlso Aff.ForcagePossible Then
                        AccesPermisModePointage(Aff.Carte, Aff.CarteCodee, Aff.PIC)
                    End If
                Else
                    ForcerBorne(iPlusPetiteBorne, e.Control)
                End If
            Case Keys.F9
                ' F9 opens the guest form for the host of the passage running on the
                ' forgotten-card borne. It does nothing when that borne has no passage.
                Dim iBorneCarteOublie As Integer = Variables.ConfigEVROTEC.Value("iBorneCarteOublie", 1)
                If Not IsNothing(BorneSelf(iBorneCarteOublie).PassageEnCours) Then
                    fConvive = AfficherForm(fConvive, GetType(frmConvive))
                    fConvive.Charger(BorneSelf(iBorneCarteOublie).PassageEnCours.Hote_Id, iBorneCarteOublie)
                End If
            Case Keys.F10, _
                Keys.MediaStop
                Fonction_F10()
            Case Keys.F11
                fBorne = AfficherForm(fBorne, GetType(frmBorne))
            Case Keys.F12
                fEcranVeille = AfficherForm(fEcranVeille, GetType(frmEcranVeille))
            Case Keys.B
                If e.Control = True Then
                    VerrouillerClavier()
                End If
            Case Keys.C
                If e.Control = True Then
                    fBiometrie = AfficherForm(fBiometrie, GetType(frmBiometrieNettoyage))
                End If
            Case Keys.G
                If e.Control = True Then
                    RechargerConfigGlobale()
                    ' A reload turns the EVROTEC watcher back on, since it stops itself after its
                    ' first change warning.
                    EspionEVROTEC.EnableRaisingEvents = True

                    ' The test-mode colours are applied again after the configuration reload.
                    If LigneDeCmd.ModeTest Then
                        ColorModeTest(True)
                    End If
                End If
            Case Keys.H
                If e.Control = True Then
                    fDate = AfficherForm(fDate, GetType(frmDate))
                End If
            Case Keys.I
                If e.Control = True Then
                    RechargerEVROTEC(True)
                    EspionEVROTEC.EnableRaisingEvents = True

                    If LigneDeCmd.ModeTest Then
                        ColorModeTest(True)
                    End If
                End If
            Case Keys.K
                If e.Control = True Then
                    Me.Close()
                End If
            Case Keys.M
                If e.Control = True Then
                    ' A new maintenance form is built for each Ctrl+M, so its events bind through
                    ' WithEvents to the current instance.
                    Me.fMaintenance = New frmMaintenance
                    fMaintenance.ShowDialog()
                End If
            Case Keys.P
                If e.Control = True Then
                    fPlageHoraire = AfficherForm(fPlageHoraire, GetType(frmPlageHoraire))
                End If
            Case Keys.R
                If e.Control = True Then
                    fReservation = AfficherForm(fReservation, GetType(frmReservation))
                End If
            Case Keys.S
                ' Week selection is offered only when the configuration has more than one week.
                If Variables.ConfigGeneral.Config_Nb_Semaine > 1 Then
                    If e.Control = True Then
                        fSemaine = AfficherForm(fSemaine, GetType(frmSemaine))
                    End If
                End If
            Case Keys.T
                ' Ctrl+T acts only in test mode, and it ends the application through
                ' ResetModeTest.
                If e.Control = True And LigneDeCmd.ModeTest Then
                    ResetModeTest()
                End If
            Case Keys.Z
                If e.Control = True Then
                    ' Ctrl+Z resets the reader display counter after a yes/no confirmation.
                    If System.Windows.Forms.MessageBox.Show("Voulez-vous remettre à zéro le compteur de l'afficheur ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Trans.RazCompteurAfficheur()
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' With the tray option, minimizing hides the window instead. The state is put back to Normal
    ''' and the position to 0,0 first, so showing it from the tray brings it back full size at the
    ''' top-left.
    ''' </summary>
    Private Sub frmMain_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        If Variables.ConfigEVROTEC.Value("bSelfSysTray", False) = True Then
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
                Me.Hide()
                Me.Top = 0
                Me.Left = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every close request comes through here. The close goes ahead only when the user confirms,
    ''' and Quitter then ends the process itself. While Quitter is already running, bQuitterEnCours
    ''' makes any further close request be cancelled.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not bQuitterEnCours AndAlso modMain.msgBox.Show(rmMsg.GetString("MsgBox_quitter_repas"), "Self", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Quitter()
        Else
            e.Cancel = True
        End If
    End Sub

    'Click sur le bouton Quitter
    Private Sub cmdQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitter.Click
        ' Each of these buttons first unlocks a locked keyboard, and does nothing else on that
        ' click.
        If VerrouClavier.Verrouille = True Then
            DeverrouillerClavier()
            Exit Sub
        Else
            Me.Close()
        End If
    End Sub

    Private Sub cmdFonction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFonction.Click
        If VerrouClavier.Verrouille = True Then
            DeverrouillerClavier()
            Exit Sub
        Else
            fFonction = AfficherForm(fFonction, GetType(frmFonction))
        End If
    End Sub

    Private Sub cmdRecherche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecherche.Click
        If VerrouClavier.Verrouille = True Then
            DeverrouillerClavier()
            Exit Sub
        End If

        ' Searching is refused between meals or while the terminal is blocked. While the modal
        ' search is open, the reader of the forgotten-card borne shows the stop message; the
        ' result comes back through ValideRecherche.
        If Not SelfBloque AndAlso UsageActuel <> Usage.Aucun Then
            RazEcran()
            fListeRecherche = New frmListeRecherche
            fListeRecherche.Num_Borne = Variables.ConfigEVROTEC.Value("iBorneCarteOublie", 1)
            fListeRecherche.ClavierVisuel = Variables.ConfigEVROTEC.Value("bSelfClavierVisuel", False)
            fListeRecherche.CarteOublie = True
            Trans_SetMessageStop(GetFirstLecteurBorne(fListeRecherche.Num_Borne))
            fListeRecherche.ShowDialog()
        Else
            AfficherMessage(rmMsg.GetString("attente_horaire_repas"))
            Exit Sub
        End If
    End Sub

    Private Sub cmdVerrouiller_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVerrouiller.Click
        If VerrouClavier.Verrouille = True Then
            DeverrouillerClavier()
            Exit Sub
        End If

        VerrouillerClavier()
    End Sub

    Private Sub fPasseClavier_PassWordValide() Handles fPasseClavier.PassWordValide
        'Client entre le bon password virtuel pour deverrouiller le clavier
        Me.ClavierDeverrouille()
    End Sub

    ''' <summary>
    ''' Passes on the chosen host, the CJ flag and the borne stored on the dialog.
    ''' </summary>
    Private Sub fListeRecherche_ValideRecherche(ByVal CJ As Boolean) Handles fListeRecherche.ValideRecherche
        Fonction_F3_ValideRecherche(fListeRecherche.CarteOublie, CJ, fListeRecherche.Num_Borne, fListeRecherche.Hote_Id, fListeRecherche.Hote_Elenom, fListeRecherche.Hote_Elepre, fListeRecherche.Hote_Carte)
    End Sub

    ''' <summary>
    ''' Restores the idle prompt, or the blocked message, on the forgotten-card borne's first
    ''' reader, choosing by the state of borne 1.
    ''' </summary>
    Private Sub fListeRecherche_AnnulerRecherche() Handles fListeRecherche.AnnuleRecherche
        If BorneSelf(1).Active Then
            Trans_SetMessageVeille(GetFirstLecteurBorne(Variables.ConfigEVROTEC.Value("iBorneCarteOublie", 1)))
        Else
            Trans_SetMessageBloque(GetFirstLecteurBorne(Variables.ConfigEVROTEC.Value("iBorneCarteOublie", 1)))
        End If
    End Sub

    Private Sub fMaintenance_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles fMaintenance.FormClosed
    End Sub

    ''' <summary>
    ''' The watcher is re-armed after the reload, since the Changed handler disabled it.
    ''' </summary>
    Private Sub fMaintenance_RechargerEVROTEC() Handles fMaintenance.RechargerEVROTEC
        RechargerEVROTEC(True)
        EspionEVROTEC.EnableRaisingEvents = True
    End Sub

    Private Sub fMaintenance_RestartApplication() Handles fMaintenance.RestartApplication
        Application.Restart()
    End Sub
#End Region

#Region "TMR surveil"
    ''' <summary>
    ''' Housekeeping timer. In test mode it only runs the countdown. Otherwise it handles web
    ''' commands, the screen saver, auto-lock, periodic data refresh, the meal check in mode
    ''' pointage and the database-loss fallback.
    ''' </summary>
    Private Sub tmrSurveil_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSurveil.Tick
        ' Static, so it counts across ticks; the value -1 stops the database check for good once a
        ' fallback has been launched.
        Static ConnectionErrorCount As Integer

        If LigneDeCmd.ModeTest Then
            ' Counts datePassage down one second per tick and shows it as mm:ss. SetModeTest
            ' starts it at a whole hour plus 15 minutes, so the display starts at 15:00 and the
            ' test ends once it shows 00:04 or less.
            If datePassage <> Nothing Then
                datePassage = datePassage.AddSeconds(-1)
                lblHeureModeTest.Text = Space(5) & datePassage.ToString("mm:ss")
                If (datePassage.Minute = 0 AndAlso datePassage.Second < 5) Then
                    ResetModeTest()
                End If
            End If
        Else
            If bWebJava Then
                TraiterCommandeWeb()
            End If
            ' The screen saver opens after iSelfVeillePC times 60 ticks without activity, 600 for
            ' the default 10; a value of 0 disables it. Key presses and card reads reset
            ' ComptVeilleEcran.
            If Variables.ConfigEVROTEC.Value("iSelfVeillePC", 10) > 0 Then
                ComptVeilleEcran += 1
                If ComptVeilleEcran >= Variables.ConfigEVROTEC.Value("iSelfVeillePC", 10) * 60 Then
                    ComptVeilleEcran = 0
                    fEcranVeille = AfficherForm(fEcranVeille, GetType(frmEcranVeille))
                End If
            End If

            ' Auto-lock after iSelfVerrouClavierAuto ticks without a key press, counted only while
            ' the keyboard is unlocked.
            If Not VerrouClavier.Verrouille AndAlso Variables.ConfigEVROTEC.Value("iSelfVerrouClavierAuto", 0) > 0 Then
                ComptVerrouClavier += 1
                If ComptVerrouClavier >= Variables.ConfigEVROTEC.Value("iSelfVerrouClavierAuto", 0) Then
                    ComptVerrouClavier = 0

                    VerrouillerClavier()
                End If
            End If

            ' Semi-real-time refresh, skipped in mode pointage. ComptRefreshData counts ticks
            ' since the last refresh, while ComptRefreshDataBis is also reset by each card read,
            ' so it measures quiet time.
            If Not LigneDeCmd.ModePointage AndAlso Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) = True Then
                If Variables.ConfigEVROTEC.Value("iPeriodeRefresh", 0) > 0 Then
                    ComptRefreshData += 1
                    ComptRefreshDataBis += 1
                    Dim dtDebutLocal As DateTime
                    Dim dtFinLocal As DateTime
                    Dim bDefiniPeriodeNonMaj As Boolean
                    ' The second no-refresh window overrides the first. Times are read as two hour
                    ' digits, one separator and two minute digits, such as 22:30.
                    If Variables.ConfigEVROTEC.Value("sNotRefreshFrom2", "") <> "" Then
                        dtDebutLocal = New DateTime(Now.Year, Now.Month, Now.Day, CInt(Variables.ConfigEVROTEC.Value("sNotRefreshFrom2").Substring(0, 2)), CInt(Variables.ConfigEVROTEC.Value("sNotRefreshFrom2").Substring(3, 2)), 0)
                        dtFinLocal = New DateTime(Now.Year, Now.Month, Now.Day, CInt(Variables.ConfigEVROTEC.Value("sNotRefreshTo2").Substring(0, 2)), CInt(Variables.ConfigEVROTEC.Value("sNotRefreshTo2").Substring(3, 2)), 0)
                        ' A start later than the end means the window spans midnight. With 22:00
                        ' to 06:00, 23:00 falls after the start and 05:00 before the end, so both
                        ' block the refresh, while 12:00 does not.
                        If dtDebutLocal > dtFinLocal Then
                            'Or
                            If Now > dtDebutLocal Then
                                bDefiniPeriodeNonMaj = True
                            ElseIf Now < dtFinLocal Then
                                bDefiniPeriodeNonMaj = True
                            Else
                                bDefiniPeriodeNonMaj = False
                            End If
                        Else
                            'And
                            bDefiniPeriodeNonMaj = (Now >= dtDebutLocal And Now <= dtFinLocal)
                        End If
                    ElseIf Variables.ConfigEVROTEC.Value("sNotRefreshFrom1", "") <> "" Then
                        ' The same test for the first window, used only when the second is empty.
                        dtDebutLocal = New DateTime(Now.Year, Now.Month, Now.Day, CInt(Variables.ConfigEVROTEC.Value("sNotRefreshFrom1").Substring(0, 2)), CInt(Variables.ConfigEVROTEC.Value("sNotRefreshFrom1").Substring(3, 2)), 0)
                        dtFinLocal = New DateTime(Now.Year, Now.Month, Now.Day, CInt(Variables.ConfigEVROTEC.Value("sNotRefreshTo1").Substring(0, 2)), CInt(Variables.ConfigEVROTEC.Value("sNotRefreshTo1").Substring(3, 2)), 0)
                        If dtDebutLocal > dtFinLocal Then
                            'Or
                            If Now > dtDebutLocal Then
                                bDefiniPeriodeNonMaj = True
                            ElseIf Now < dtFinLocal Then
                                bDefiniPeriodeNonMaj = True
                            Else
                                bDefiniPeriodeNonMaj = False
                            End If
                        Else
                            'And
                            bDefiniPeriodeNonMaj = (Now >= dtDebutLocal And Now <= dtFinLocal)
                        End If
                    Else
                        bDefiniPeriodeNonMaj = False
                    End If

                    ' Outside the window, data refresh after more than 300 quiet ticks, or after
                    ' more than iPeriodeRefresh times 60 ticks in all (600 for a setting of 10).
                    If Not bDefiniPeriodeNonMaj AndAlso (ComptRefreshDataBis > 300 OrElse ComptRefreshData > Variables.ConfigEVROTEC.Value("iPeriodeRefresh", 10) * 60) Then
                        RefreshData()
                        ComptRefreshData = 0
                        ComptRefreshDataBis = 0
                    End If
                Else
                    ' With no period configured, both counters are held at 0.
                    ComptRefreshData = 0
                    ComptRefreshDataBis = 0
                End If
            End If

            ' In mode pointage the application quits as soon as the meal returned by
            ' Resto.GetRepas() differs from UsageActuel.
            If LigneDeCmd.ModePointage Then
                If UsageActuel <> Resto.GetRepas() Then
                    Me.tmrSurveil.Stop()
                    Quitter()
                End If
            ElseIf ConnectionErrorCount >= 0 AndAlso (Variables.ConfigEVROTEC.Value("bCheminReseau", False) = True And Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) = False) Then
                If ConnectionErrorCount >= 10 Then
                    ConnectionErrorCount = 0
                    If Variables.BDD.ConnectionError Then
                        ' On connection loss, the readers are released, a new Self.exe is started
                        ' with the mode pointage arguments for this terminal number, and this
                        ' process kills itself. The value -1 keeps later ticks out of this branch.
                        ConnectionErrorCount = -1
                        VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, "Impossible de joindre l'adresse : " & Variables.IpBDD & " - Lancement Self.exe en mode pointage")

                        Try
                            ' The ports are closed before the replacement process is started.
                            Trans.FermerPort()
                            Trans.Close()

                            Process.Start(Variables.AppDir & "\bin\Self.exe", "-pf -m -evrotec " & LigneDeCmd.NumEvrotec)
                        Catch ex As Exception
                            VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, ex.Message)
                        End Try
                        Process.GetCurrentProcess().Kill()
                        End
                    End If
                Else
                    ConnectionErrorCount += 1
                End If
            End If
        End If
    End Sub
#End Region

#Region "tmr temps repas   tmrRepas_Tick"
    ''' <summary>
    ''' Meal scheduler, also called from frmMain_Load with a Boolean sender and from F5. It applies
    ''' the automatic stop rules, recomputes UsageActuel and blocks the terminal between meals. On a
    ''' new meal or day it reloads configuration and files and resets the counters.
    ''' </summary>
    Public Sub tmrRepas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRepas.Tick
        ' Auto stop applies with bSelfAutoArret or in internet shuttle mode. The application quits
        ' once the time of day reaches the meal's end, but only if it was launched before today's
        ' end, so a terminal started after the meal has ended is not closed at once.
        If Variables.ConfigEVROTEC.Value("bSelfAutoArret", False) OrElse (Not Variables.ConfigEVROTEC.Value("bCheminReseau", False) AndAlso Variables.ConfigEVROTEC.Value("bCheminURL", False)) Then
            Dim hdebabs As DateTime
            Dim hfinabs As DateTime
            Resto.GetHeuresRepas(UsageActuel, hdebabs, hfinabs)

            'Verif si l'heure de lancement est < à l'horaire de fin du repas en cours.
            Dim hfinToday As DateTime = New Date(Now.Year, Now.Month, Now.Day, hfinabs.Hour, hfinabs.Minute, hfinabs.Second)
            If UsageActuel <> Usage.Aucun Then
                If HeureLancement < hfinToday Then
                    If TimeOfDay >= hfinabs Then
                        Quitter()
                    End If
                End If
            End If
        ElseIf IO.File.Exists(Variables.AppDir & "\SelfAuto.xml") Then

            ' Otherwise a SelfAuto.xml file in the application folder decides, through
            ' StopSelfAuto, whether to quit now.
            Dim xmlSelf As New XMLSelfAuto(Variables.AppDir & "\SelfAuto.xml")
            If xmlSelf.StopSelfAuto(DateTime.Now) Then
                Quitter()
            End If
        End If

        '****************************************************************************************************************************************************************
        'recupere si le resto est ouvert, au cas ou le lancement du self auto est lancé en mode attente
        UsageActuel = Resto.GetRepas(Appli.Self, Now)
        ' Between meals, the label check makes this block run once per waiting period. It stops
        ' the reader and housekeeping timers and marks the terminal blocked.
        If UsageActuel = Usage.Aucun Then

            If Me.Compteur.Libelle <> rmMsg.GetString("attente_horaire") Then
                tmrScrut.Stop()
                tmrSurveil.Stop()
                RazEcran()
                Trans_AfficherPartout(rmMsg.GetString("attente_horaire"), rmMsg.GetString("prochain_repas"), 0)
                Me.Compteur.Libelle = rmMsg.GetString("attente_horaire")
                HtCtrlAff(1).MessageL1 = rmMsg.GetString("attente_horaire_repas")
                If Biometrie_GetLecteursDepuisEVROTEC(False).Length > 0 Then
                    HtCtrlAff(1).MessageL2 = rmMsg.GetString("entretien_biometrie")
                End If
                SelfBloque = True
            End If

        End If

        'le repas en cours ou la date diffère du TagRepas chargé en mémoire (repas et date) : vérification chaque jour
        If (UsageActuel <> TagRepas.Repas Or Now.ToShortDateString <> TagRepas.Date.ToShortDateString) Then

            ' Runs when the meal or date differs from TagRepas; SetTagRepas below records the new
            ' state, so the block runs once per change.
            If Not LigneDeCmd.ModePointage Then

                ' A Boolean sender marks the startup call, which skips the global configuration
                ' reload.
                If UsageActuel <> Usage.Aucun AndAlso Not TypeOf (sender) Is Boolean Then
                    RechargerConfigGlobale()
                End If

                If Variables.ConfigGeneral.Config_Nb_Semaine > 1 Then
                    fMain.lblSemaine.Text = "Semaine n°" & Variables.ConfigGeneral.Config_Semaine_Actuel
                End If
            End If

            'Reprise du repas : on ferme les ports, on relance la liaison avec les lecteurs et on remet l'affichage à 0
            If SelfBloque Then
                ' Leaving the blocked state reopens the reader link, restarts the timers stopped
                ' when the meal ended, and puts the card prompt back.
                Trans.FermerPort()
                InitTrans()

                tmrScrut.Start()
                tmrSurveil.Start()

                RazEcran()
                Trans_AfficherPartout(rmMsg.GetString("presenter"), rmMsg.GetString("votre_carte"), -1)
                SelfBloque = False
            End If

            If Biometrie_GetLecteursDepuisEVROTEC(False).Length = 0 Then
                If UsageActuel <> Usage.Aucun Then
                    HtCtrlAff(1).MessageL2 = rmMsg.GetString("presenter_carte") 'carte professionnelle
                End If
            Else
                HtCtrlAff(1).MessageL2 = rmMsg.GetString("entretien_biometrie")
            End If

            ' Records the current meal and date, then sets up the meal file for them.
            SetTagRepas()

            FichierRepas.SetNomFicRepas(False)
            FichierRepas.InitFicRepas()
            ' Skipped on the first tick, because frmMain_Load has already read the closing date.
            If Not bTmrRepasPremierTick AndAlso Not LigneDeCmd.ModePointage Then
                Biometrie_SynchroniserAutomatiquement(True)
                dtLastBFM = VELRELIA.Global.Data.GetLastDateBFM(0)
            End If
            ' Restores the resumed meal's state, then zeroes the reader display counter and clears
            ' the pre-control cache table.
            RepriseRepas()
            Trans.RazCompteurAfficheur()

            'Suppression de toutes les données caches dans la table JournalPreControl
            Variables.BDD.ExecuteDelete("DELETE FROM TSC_JournalPreControl")
        End If
        ' VerifBFM runs on every tick, so a date moved into a closed period is caught while the
        ' terminal is running.
        bTmrRepasPremierTick = False
        Me.VerifBFM()
    End Sub
#End Region

#Region "tmrScrut_Tick           Verification recept carte"
    ''' <summary>
    ''' Reader poll. Each tick toggles the LED as a heartbeat, reads one card over RS232 or the PIC
    ''' link, checks link health, and hands the read to LectureCarte even when it is empty.
    ''' </summary>
    Private Sub tmrScrut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrScrut.Tick
        Dim sCarte As String

        ' Without a reader, the timer switches itself off for good and the LED goes dark.
        If CBool(Variables.ConfigEVROTEC.Value("bSelfSansLecteur")) Then
            tmrScrut.Enabled = False
            ledTrans.Value.AsBoolean = False
            Exit Sub
        End If

        ' Between meals, reads are ignored except in test mode.
        If Not LigneDeCmd.ModeTest AndAlso UsageActuel = Usage.Aucun Then
            Exit Sub
        End If

        ledTrans.Value.AsBoolean = Not ledTrans.Value.AsBoolean

        If ModeRs232 Then
            sCarte = Trans.GetCarteRS232
        Else
            sCarte = Trans.GetCarte
            ' A non-empty list of out-of-service readers shows the error icon and starts
            ' tmrReconnect, which retries activation until a healthy poll stops it.
            If Trans.ListePicHS <> "" Then
                Me.imgErreurTrans.Visible = True
                tmrReconnect.Start()
            ElseIf Not Trans.LiaisonOk Then
                AfficherMessage(rmMsg.GetString("liaison_interrompue"))
                tmrReconnect.Start()
            Else
                Me.imgErreurTrans.Visible = False
                tmrReconnect.Stop()
            End If
        End If

        ' The reader is looked up from the address of the last received frame.
        LectureCarte(sCarte, Trans.CartesPIC.Item(Trans.LastAdresseRecu))

    End Sub

    ''' <summary>
    ''' Decodes one raw read and dispatches it. Static sCarteFiltre and lTempsFiltre hold the last
    ''' read that passed the repeat filter. Any exception shows a retry message on the reader, beeps
    ''' and logs the raw card.
    ''' </summary>
    Private Sub LectureCarte(ByVal sCarte As String, ByVal PIC As CartePIC)
        Static sCarteFiltre As String
        Static lTempsFiltre As Long
        Dim EstTicket As Boolean = False

        Try
            ' Empty polls and reads under three characters are dropped before any state changes.
            If sCarte Is Nothing OrElse sCarte.Length < 3 Then
                Exit Sub
            End If

            Dim sNumCarte As String = ""
            Dim sCodage As String = ""

            ' Each read that gets this far restarts the stopwatch, resets and closes the screen
            ' saver, and resets the quiet-time refresh counter.
            cWatchPassage.Reset()
            cWatchPassage.Start()

            ComptVeilleEcran = 0

            If VELRELIA.Affichage.Affichage.IsInstance(fEcranVeille) Then
                fEcranVeille.Close()
            End If

            If Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) = True Then
                ComptRefreshDataBis = 0
            End If

            Dim EstTurbo As Boolean = False
            Dim bConvive As Boolean = False
            ' A leading Q marks a turbo read with codage 0. A read starting QFFF loses only the Q
            ' and is then handled as a remote code, so QFFF00010 becomes FFF00010. Other Q reads
            ' have the Q replaced by h, and the reader is flagged hybrid. Plain reads are cut to 8
            ' characters.
            If sCarte.Length > 1 AndAlso sCarte.StartsWith("Q") Then
                EstTurbo = True
                If sCarte.StartsWith("QFFF") Then
                    sCarte = sCarte.Substring(1)
                Else
                    sCarte = "h" & sCarte.Substring(1)
                    PIC.Hybride = True
                End If
                sCodage = "0"
            ElseIf sCarte.Length >= 8 Then
                sCarte = sCarte.Substring(0, 8)
            End If

            ' A reader whose Application value is not 1, 19 or 22 only shows that application's
            ' name from the Appli resources, and the card is ignored.
            If Not PIC Is Nothing AndAlso PIC.Application <> 1 AndAlso PIC.Application <> 19 AndAlso PIC.Application <> 22 Then
                Dim rmAppli As New System.Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)
                lblCartes.Text = "Lecteur " & rmAppli.GetObject(PIC.Application) & " !"
                Exit Sub
            End If

            imgPassageFiltre.Visible = False
            ' Repeat filter: the same card within iFiltragePassage seconds of the last filtered
            ' read (1000 ms for the default 1) is ignored and the filtered icon shown. The
            ' timestamp is stored before any dispatch, so remote codes are filtered too.
            If sCarte = sCarteFiltre And System.Environment.TickCount < lTempsFiltre + Variables.ConfigEVROTEC.Value("iFiltragePassage", 1) * 1000 Then
                imgPassageFiltre.Visible = True
                Exit Sub
            End If

            sCarteFiltre = sCarte
            lTempsFiltre = System.Environment.TickCount

            ' FFF followed by five digits is a remote-control code. 00008 forces the reader's
            ' borne, 00010 toggles the borne between active and blocked, and 99999 cancels the
            ' last passage. The other listed codes are rejected, and any other number is handled
            ' as a turbo card.
            If sCarte.Length >= 8 AndAlso sCarte.Substring(0, 3) = "FFF" Then
                sNumCarte = sCarte.Substring(3, 5)
                Select Case sNumCarte
                    Case "00008"
                        Fonction_ForcageADistance(PIC.Borne, False)
                        Exit Sub
                    Case "00010"
                        ' Both branches clear the reader first; only reactivation then shows the
                        ' card prompt.
                        If BorneSelf(PIC.Borne).Active Then
                            BorneSelf(PIC.Borne).Active = False
                            Trans_SetMessageStop(PIC)
                        Else
                            BorneSelf(PIC.Borne).Active = True
                            Trans_SetMessageStop(PIC)
                            Trans_Afficher(PIC, rmMsg.GetString("presenter"), rmMsg.GetString("votre_carte"))
                        End If
                        Exit Sub
                    Case "99999"
                        ' Cancelling removes the last mode pointage entry, or the borne's last
                        ' journal passage for the current meal together with its CJ or regular
                        ' meal-file record by the returned id. The counter drops by one.
                        If LigneDeCmd.ModePointage Then
                            FileModePointage.DeleteLastEntry()
                            fMain.Compteur.Incrementer(-1)
                            SauveWebSelf()
                        Else
                            AfficherMessage("Annulation en cours")
                            Dim idAnnule As Long = 0L
                            Dim isCjAnnule As Boolean = False
                            'Suppression du dernier passage de la borne
                            If Journal.DeleteLastPassage(PIC.Borne, Resto.GetRepas(Appli.Self, DateTime.Now), 1006, idAnnule, isCjAnnule) Then
                                AfficherMessage("Dernier passage supprimé sur borne " & PIC.Borne)
                                fMain.Compteur.Incrementer(-1)
                                SauveWebSelf()
                                If idAnnule > 0L Then
                                    If isCjAnnule Then
                                        FichierRepas.DeletePassageCJ(idAnnule)
                                    Else
                                        FichierRepas.DeletePassage(idAnnule)
                                    End If
                                End If
                            Else
                                AfficherMessage("Rien à supprimer")
                                lblCartes.Text = ""
                            End If
                        End If
                        RazEcran()
                        lblCartes.Text = ""
                        Exit Sub
                    Case "00000", "00001", "00002", "00003", "00004", _
                         "00005", "00006", "00007", "00009"
                        lblCartes.Text = "Fonction télécommande non gérée."
                        Exit Sub
                    Case Else
                        lblCartes.Text = sCarte & " [Télécommande]"
                        sCodage = "0"
                        EstTurbo = True
                End Select
            Else

                ' In mode pointage with iProg TS the card is not decoded; the fixed values -3 and
                ' "0," are used, and the raw string is what gets recorded.
                If LigneDeCmd.ModePointage AndAlso Variables.ConfigEVROTEC.Value("iProg", "A") = "TS" Then
                    sNumCarte = "-3"
                    sCodage = "0,"
                Else
                    ' DecodageMultiple gives the card number and fills sCodage; an empty sCodage
                    ' is treated as an unknown card below.
                    sNumCarte = Codage.DecodageMultiple(sCarte, PIC.Hybride, sCodage)
                End If

                lblCartes.Text = " [" & sCarte & "] " & sNumCarte

                If Variables.ConfigEVROTEC.Value("bTraceLectureCarte", False) = True Then
                    VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, "Carte : " & lblCartes.Text)
                End If

            End If


            ' Outside mode pointage, an unrecognised read is tried again as a replacement ticket.
            ' Success yields the establishment card number with codage 0 and sets EstTicket.
            If Not LigneDeCmd.ModePointage AndAlso (sNumCarte = "-1" OrElse sCodage = "") Then
                Dim sCarteEtab As String = ""
                If Codage.DecoderTicketRemplace(sCarte, sCarteEtab) Then
                    EstTicket = True
                    sNumCarte = sCarteEtab
                    sCodage = "0"
                End If
            End If

            ' Unknown card: a message on screen, the unknown-card text on the reader, the buzzer
            ' and a beep.
            If sCodage = "" OrElse (LigneDeCmd.ModePointage AndAlso sNumCarte = "-1") Then
                AfficherMessage(rmMsg.GetString("etab_inconnu"), Color.Red)

                'Voyant rouge et Affichage message
                Trans_Afficher(PIC, rmMsg.GetString("carte_inconnue"), " ")
                Trans.Buzzer(PIC.Adresse)
                Player.JouerSonBeep()

                Exit Sub

            ElseIf sNumCarte = "-1" Then
                ' A recognised codage with the number -1 still goes to TraiterPassage, through its
                ' two-argument overload.
                TraiterPassage(CInt(sNumCarte), PIC)

            Else
                ' Special cards are handled entirely by IsCarteSpeciale.
                If IsCarteSpeciale(sNumCarte, PIC) Then
                    Exit Sub
                End If

                ' A blocked borne refuses the card and shows the blocked message on the reader.
                If Not BorneSelf(PIC.Borne).Active Then
                    AfficherMessage(rmMsg.GetString("borne") & " " & PIC.Borne & " " & _
                                rmMsg.GetString("bloquee"))
                    Trans_SetMessageBloque(PIC)
                Else

                    ' Non-hybrid numbers from 65525 upward are shown minus 65525, so 65530 is
                    ' shown as 5. Tickets and numbers known to IsCarteRemplace are treated as
                    ' replacement cards; the rest are disposable guest cards (bConvive).
                    If Not PIC.Hybride AndAlso (sNumCarte >= 65525) Then
                        If EstTicket OrElse (Not LigneDeCmd.ModePointage AndAlso VELRELIA.Global.Data.IsCarteRemplace(CInt(sNumCarte), False)) Then
                            lblCartes.Text = "Carte Remplacement " & sNumCarte - 65525
                            bConvive = False
                        Else
                            lblCartes.Text = "Jetable N° " & sNumCarte - 65525
                            bConvive = True
                        End If
                    End If

                    ' Mode pointage clears the display's forcing flag first, so
                    ' AccesPermisModePointage treats this as a fresh read and not as a forcing
                    ' request.
                    If LigneDeCmd.ModePointage Then
                        With CType(HtCtrlAff.Item(PIC.Borne), TS_PassageHote)
                            .ForcagePossible = False
                        End With
                        AccesPermisModePointage(sNumCarte, sCarte, PIC)
                    Else
                        ' Turbo disposable cards take the forgotten-card CJ path and other turbo
                        ' reads the remote path. Regular disposable cards pass their offset number
                        ' to TraiterPassageCJ.
                        If EstTurbo Then
                            If bConvive Then
                                TraiterPassageCarteOublieCJ(CInt(sNumCarte), PIC.Borne)
                            Else
                                TraiterPassageCarteRemote(sNumCarte, PIC)
                            End If
                        Else
                            If bConvive Then
                                TraiterPassageCJ(CStr(sNumCarte - 65525), sCodage, PIC)
                            Else
                                TraiterPassage(sNumCarte, sCodage, PIC, EstTicket)
                            End If
                        End If
                    End If

                    ' The elapsed time covers decoding and passage handling.
                    Console.WriteLine("Total_Passage " & cWatchPassage.ElapsedMilliseconds.ToString())
                    Variables.Trace.AddToLogFile("Total passage=" & cWatchPassage.ElapsedMilliseconds.ToString())


                End If
            End If

        Catch ex As Exception
            AfficherMessage("Erreur de lecture. Veuillez repasser votre carte", Color.Red)
            Trans_Afficher(PIC, "Serveur indispo.", "REPASSER CARTE", frmTransPIC.Voyant.Rouge, Nothing, False)

            Trans.Buzzer(PIC.Adresse)
            Player.JouerSonBeep()
            VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, ex.Message & " Carte=" & sCarte)
        End Try
    End Sub
#End Region

#Region "tmrReconnect"
    ''' <summary>
    ''' Hides the bottom message when its display time runs out; the web status is saved because the
    ''' message is part of it.
    ''' </summary>
    Private Sub tmrCloseMessage_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCloseMessage.Tick
        tmrCloseMessage.Stop()
        pnlMessage.Visible = False
        SauveWebSelf()
    End Sub


    ''' <summary>
    ''' Retries activating the readers on each tick, until tmrScrut finds the link healthy and stops
    ''' this timer.
    ''' </summary>
    Private Sub tmrReconnect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReconnect.Tick
        Trans.SetEtatActif()
    End Sub

#End Region

    Private Sub ledTrans_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ledTrans.DoubleClick
        Trans.Show()
    End Sub

    'Detecte un probleme avec un Lecteur ( si le driver a detecte une erreur de com)
    Private Sub imgErreurTrans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgErreurTrans.Click
        modMain.msgBox.Show("LorbeVo a constaté un problème dans la liaison avec les bornes." & Chr(13) & _
                       "Un ou plusieurs lecteurs ne répondent pas" & Chr(13) & Chr(13) & _
                       "Vérifiez que toutes les bornes sont allumées ou vérifier la configuration EVROTEC" & Chr(13) & _
                       "Pour avoir plus de détail sur cette erreur, double-cliquez sur le voyant vert clignotant", _
                       "Erreur matériel", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' The form background follows the message panel colour while the panel is shown, and returns
    ''' to dark grey when it is hidden.
    ''' </summary>
    Private Sub pnlMessage_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMessage.VisibleChanged
        If Me.pnlMessage.Visible Then
            Me.BackColor = pnlMessage.BackColor
        Else
            Me.BackColor = Drawing.Color.DarkGray
        End If
    End Sub

    ''' <summary>
    ''' Forcing buttons on the displays replay that display's configured forcing key through
    ''' frmMain_KeyDown, so buttons and keys share one path. A locked keyboard only opens the unlock
    ''' dialog.
    ''' </summary>
    Public Sub Aff_Forcage_Click(ByVal NumBorne As Integer) Handles Aff1.Forcage_Click, Aff2.Forcage_Click
        If Me.VerrouClavier.Verrouille = True Then
            DeverrouillerClavier()
            Exit Sub
        End If

        frmMain_KeyDown(New Object, CType(HtCtrlAff(NumBorne).BoutonForcageKey, KeyEventArgs))
    End Sub

    ''' <summary>
    ''' On Changed, the handler warns once and stops the watcher until a reload re-arms it, so
    ''' repeated writes do not stack warnings. On Deleted it warns but leaves the watcher running.
    ''' </summary>
    Private Sub EspionEVROTEC_Changed(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs)
        Dim sMessage As String = ""
        Select Case e.ChangeType
            Case IO.WatcherChangeTypes.Changed
                sMessage = "Le fichier " & LigneDeCmd.FileEVROTEC.ToUpper() & ".CFG a été modifié :" & ControlChars.CrLf
                sMessage &= "Pour appliquer les changements, vous devez redémarrer le Self "
                sMessage &= "ou recharger la configuration EVROTEC par CTRL + I"
                EspionEVROTEC.EnableRaisingEvents = False
            Case IO.WatcherChangeTypes.Deleted
                sMessage = "Le fichier " & LigneDeCmd.FileEVROTEC.ToUpper() & ".CFG a été supprimé : " & ControlChars.CrLf
                sMessage &= "Le programme ne pourra plus fonctionner !"
        End Select

        If sMessage <> "" Then
            MessageBox.Show(sMessage, "ATTENTION", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub EspionEVROTEC_Renamed(ByVal sender As System.Object, ByVal e As System.IO.RenamedEventArgs)
        ' Warns unless the new name equals the configured file name, compared without regard to
        ' case.
        If e.Name.ToUpper <> LigneDeCmd.FileEVROTEC.ToUpper Then
            Dim sMessage As String = ""
            sMessage = "Le fichier " & LigneDeCmd.FileEVROTEC.ToUpper() & ".CFG a été renommé : " & ControlChars.CrLf
            sMessage &= "Le programme ne pourra plus fonctionner !"

            MessageBox.Show(sMessage, "ATTENTION", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

#Region "Menu system tray"
    ''' <summary>
    ''' Tray menu actions; errors from showing or hiding the window are ignored.
    ''' </summary>
    Private Sub mnuSysTrayAgrandir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSysTrayAgrandir.Click
        Try
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Activate()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuSysTrayReduire_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSysTrayReduire.Click
        Try
            Me.Hide()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The window is restored before Close, so the Closing confirmation appears with the form
    ''' shown.
    ''' </summary>
    Private Sub mnuSysTrayArret_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSysTrayArret.Click
        Try
            mnuSysTrayAgrandir.PerformClick()
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuSysTrayAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSysTrayAbout.Click
        ' The version is shown as major.minor.build of the running assembly.
        Dim sVersion As String = My.Application.Info.Version.Major & "." & _
                                 My.Application.Info.Version.Minor & "." & _
                                 My.Application.Info.Version.Build


        Dim fAbout As New VELRELIA.Forms.AboutForm("LorbeVo", sVersion, "VELRELIA", "Gestion des passages au Self")
        fAbout.Show()
    End Sub

    Private Sub NotifyIcon_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseClick
        ' Right clicks are left to the tray context menu; a left click restores a minimized or
        ' hidden window.
        If e.Button = MouseButtons.Right Then
            Exit Sub
        End If

        If Me.WindowState = FormWindowState.Minimized OrElse Not Me.Visible Then
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Activate()
        End If
    End Sub
#End Region

#Region "MESSAGE"
    ''' <summary>
    ''' Listener callback. A call from another thread is re-invoked on the UI thread with the same
    ''' arguments before anything touches the form.
    ''' </summary>
    Private Sub MessageArrive(ByVal sender As Object, ByVal e As VELRELIA.ListenerWinSock.MessageEventArgs)
        'Protection si MessageArrive est lancé depuis un autre thread
        If Me.InvokeRequired Then
            Me.Invoke(New Listener.MessageEventHandler(AddressOf MessageArrive), _
                      New Object() {sender, e})
            Exit Sub
        End If

        'Réception d'un message de type : 7#Message
        'Nouvelle date de changement des prix (fonction désactivée)

        Dim sMessage As String = e.Message
        Dim asCmd() As String

        Try
            'Il n'y a pas de Param, seul le 1er Champ nous intéresse
            asCmd = sMessage.Split(Centrale.Separateur, StringSplitOptions.None)

            ' The first field, split on Centrale.Separateur, is read as a Protocole.Action; a
            ' malformed message is only logged.
            Select Case CType(asCmd(0), VELRELIA.Protocole.Action)
                Case VELRELIA.Protocole.Action.Date_change_prix
            End Select
        Catch ex As Exception
            VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, ex.Message & " sMessage=" & sMessage)
        End Try

    End Sub

    ''' <summary>
    ''' Printer errors from the reader driver are broadcast as a popup and logged; an empty message
    ''' means no error.
    ''' </summary>
    Public Sub Trans_EtatPrinter(ByVal sender As Object, ByVal e As EtatPrinterEventArgs)
        If e.ErreurMsg <> "" Then
            Utils.SendNotifPrinter_PopupBroadcast(e.ErreurMsg & " au Self")
            VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, "Erreur imprimante: " & e.ErreurMsg)
        End If

    End Sub
#End Region

#Region "MODE POINTAGE"
    ''' <summary>
    ''' Records a passage in the offline file. iNbPassage counts earlier entries of the same raw
    ''' card plus one, so two earlier reads give 3. With ForceMultiPassage, a repeat is first
    ''' refused and stored on the display with forcing armed. The forcing key then calls this again,
    ''' finds ForcagePossible True and grants the passage.
    ''' </summary>
    Private Sub AccesPermisModePointage(ByVal NumCarte As String, ByVal CarteBrute As String, ByVal PIC As CartePIC)
        Dim ctrlAff As TS_PassageHote = HtCtrlAff.Item(PIC.Borne)

        Dim iNbPassage As Integer = FileModePointage.Passages(CarteBrute) + 1

        ' With iProg TS the card was not decoded, so the raw string is shown.
        If Variables.ConfigEVROTEC.Value("iProg", "A") = "TS" Then
            ctrlAff.InfoL1 = "POINTAGE Carte en multi-codage (" & CarteBrute & ")"
        Else
            ctrlAff.InfoL1 = "POINTAGE Carte " & NumCarte
        End If

        If LigneDeCmd.ForceMultiPassage AndAlso Not ctrlAff.ForcagePossible AndAlso FileModePointage.Exists(CarteBrute) Then
            'Acces refusé, car déjà passé
            ctrlAff.ForcagePossible = True
            ctrlAff.AccesRefuse()
            ctrlAff.InfoL2 = "..."
            ctrlAff.MessageL2 = iNbPassage & "ème passage"
            ctrlAff.Carte = NumCarte
            ctrlAff.CarteCodee = CarteBrute
            ctrlAff.PIC = PIC
            Trans_Afficher(PIC, ctrlAff.InfoL1, iNbPassage & "ème passage", frmTransPIC.Voyant.Rouge, Nothing, False)
            modMain.Buzzer(PIC)
        Else
            'Acces Permis et ecriture dans le fichier de passage
            If PIC.Application <> 19 AndAlso PIC.Application <> 22 Then
                Dim IDfileModePointage As Long = Utils.GetNumSerie()
                Dim SerieModePointage As String = IDfileModePointage.ToString()
                FileModePointage.Write(CarteBrute, Now, SerieModePointage)
                fMain.Compteur.Incrementer()
                MajTotCuisine(BorneSelf(PIC.Borne))
            End If

            ' The web status is saved in both cases before the gate opens.
            SauveWebSelf()

            LaisserPasser(PIC)

            ' Without ForceMultiPassage, a repeat is allowed but its rank is shown, such as 2ème
            ' passage. Otherwise the text is "...", which the reader replaces with the permis
            ' text.
            If iNbPassage > 1 AndAlso Not LigneDeCmd.ForceMultiPassage Then
                ctrlAff.InfoL2 = iNbPassage & "ème passage"
            Else
                ctrlAff.InfoL2 = "..."
            End If

            ctrlAff.ForcagePossible = False
            ctrlAff.AccesPermis()

            Trans_Afficher(PIC, ctrlAff.InfoL1, IIf(ctrlAff.InfoL2 = "...", rmMsg.GetString("permis"), ctrlAff.InfoL2), frmTransPIC.Voyant.Vert, Nothing, False)
        End If

    End Sub

    ''' <summary>
    ''' Builds HtLimiteCouvert, keyed by borne number, with the cover limit for the current meal and
    ''' weekday. Each borne is passed as the bit mask 2^(n-1), so borne 3 uses 4.
    ''' </summary>
    Private Sub ChargeLimiteCouvert()
        HtLimiteCouvert = New Hashtable
        Dim i As Integer

        For Each i In BorneSelf.Keys
            HtLimiteCouvert.Add(BorneSelf(i).Numero, Resto.GetLimiteCouvert(Appli.Self, UsageActuel, CInt(Math.Pow(2, BorneSelf(i).Numero - 1)), DateTime.Now.DayOfWeek))
        Next i
    End Sub

#End Region

#Region "WatchDog"
    ''' <summary>
    ''' Starts the watchdog executable from the BIN folder when it exists; a failure to start it is
    ''' ignored.
    ''' </summary>
    Private Sub DemarrerSelfWatchDog()
        Try
            If IO.File.Exists(Variables.AppDir & "\BIN\SelfWatchDog.exe") Then
                System.Diagnostics.Process.Start(Variables.AppDir & "\BIN\SelfWatchDog.exe")
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "MODE TEST"
    ''' <summary>
    ''' Test mode asks for confirmation when requested on the command line and lets the user pick a
    ''' meal when several exist. It then stops the meal timer, starts reading and sets a 15-minute
    ''' countdown. Declining the test from the usage dialog ends the application.
    ''' </summary>
    Private Sub SetModeTest(Optional ByVal modeTestLigneCmd As Boolean = False)
        Dim sMsg As String = "Vous avez démarré le Self en mode TEST (pendant 15min)." & vbCrLf
        sMsg &= "Vous pourrez désactiver ce fonctionnement par les touches CTRL + T" & vbCrLf & vbCrLf
        sMsg &= "Voulez-vous activer ce mode maintenant ?"

        If modeTestLigneCmd Then
            If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If


        RazEcran()

        Dim fSelectUsage As frmSelectUsage = Nothing
        ' With a single usage, a manual call toggles the test flag, while a command-line call
        ' keeps it set.
        If Liste.ListeUsage(Appli.Self).ValueListItems.Count > 1 Then
            fSelectUsage = New frmSelectUsage
            fSelectUsage.Usage = UsageActuel
            fSelectUsage.ShowDialog()
            LigneDeCmd.ModeTest = fSelectUsage.ModeTest
        ElseIf modeTestLigneCmd = False Then
            LigneDeCmd.ModeTest = Not LigneDeCmd.ModeTest
        End If

        If LigneDeCmd.ModeTest Then
            Me.tmrRepas.Stop()
            Me.tmrScrut.Start()
            ' Without the dialog, the test uses the Cuisine usage.
            If fSelectUsage Is Nothing Then
                UsageActuel = Usage.Cuisine
            ElseIf fSelectUsage.ModeTest Then
                UsageActuel = fSelectUsage.Usage
            End If
            datePassage = Resto.GetHeureDebutRepas(UsageActuel)

            ' The countdown target is the meal start rounded up to the hour, plus 15 minutes. A
            ' start of 11:40 gets 20 minutes to reach 12:00, then becomes 12:15; a start of 12:00
            ' stays put and gives 12:15.
            If datePassage.Minute <> 0 Then datePassage = datePassage.AddMinutes(60 - datePassage.Minute)
            datePassage = datePassage.AddMinutes(15)

            Me.lblHeureModeTest.Text = datePassage.ToShortTimeString
            SelfBloque = False

            ColorModeTest(True)

        Else
            ResetModeTest()
        End If
    End Sub

    ''' <summary>
    ''' Leaving test mode always quits after an information box; recording passages needs a separate
    ''' launch of the application.
    ''' </summary>
    Private Sub ResetModeTest()
        MessageBox.Show("L'application 'Test Self' va s'arrêter." & vbNewLine & vbNewLine & _
                        "Pour passer en mode production et enregistrer les passages, veuillez lancer l'application 'Self'.", _
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Quitter()
    End Sub

    ''' <summary>
    ''' Shows the test labels and paints every display red. Each display's colour is saved in its
    ''' Tag unless it is already red, so repeated calls keep the original colour for the restore
    ''' branch.
    ''' </summary>
    Private Sub ColorModeTest(ByVal activer As Boolean)
        If activer Then
            Compteur.Libelle = "**  T E S T   " & rmUsageAbrev.GetString(UsageActuel).ToUpper & " **"
            Me.Compteur.ForeColor = Color.Red
        Else
            Me.Compteur.ForeColor = Color.Black
        End If
        Me.lblInfoTest.Visible = activer
        Me.lblInfoTest2.Visible = activer
        Me.lblHeureModeTest.Visible = activer
        Me.lblInfoTestHaut.Visible = activer
        Me.lblInfoTestHaut.BringToFront()

        For Each Aff As TS_PassageHote In HtCtrlAff.Values
            If activer Then
                If Aff.BackColor <> Color.Red Then
                    Aff.Tag = Aff.BackColor
                End If

                Aff.BackColor = Color.Red
            Else
                If Aff.Tag Is Nothing Then
                    Continue For
                End If

                Aff.BackColor = CType(Aff.Tag, Color)
            End If
        Next
    End Sub
#End Region

#Region "Blocage / Déblocage Borne"
    ''' <summary>
    ''' Pauses card reading and the meal schedule; tmrSurveil keeps running.
    ''' </summary>
    Private Sub TimerStop()
        tmrScrut.Stop()
        tmrRepas.Stop()
    End Sub

    ''' <summary>
    ''' Before restarting, the driver is purged and the readers reset; tmrRepas stays off in mode
    ''' pointage.
    ''' </summary>
    Private Sub TimerRun()
        Trans.Purger()
        If ModeRs232 = False Then
            Trans.RazCIB()
        Else
            Trans.RazLecteurRS232()
        End If

        tmrScrut.Start()
        If LigneDeCmd.ModePointage = False Then
            tmrRepas.Start()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Pause, from F10 or a web command. The readers show a waiting message while the modal pause
    ''' form is open. fPause is set for the whole dialog, so the web saves before and after it first
    ''' show the blocked flag and then clear it.
    ''' </summary>
    Private Sub Fonction_F10()
        TimerStop()
        Trans_AfficherPartout(rmMsg.GetString("arret_momentane"), rmMsg.GetString("patienter"), 0)
        fPause = New frmPause
        SauveWebSelf()
        fPause.ShowDialog()
        fPause = Nothing
        SauveWebSelf()


        'Si on a forcé le fonctionnement "sans lecteur" alors on ne reprend pas le temps
        If CBool(Variables.ConfigEVROTEC.Value("bSelfSansLecteur")) = False Then
            TimerRun()
            Trans_AfficherPartout(rmMsg.GetString("presenter"), rmMsg.GetString("votre_carte"), -1)
        End If
    End Sub

    ''' <summary>
    ''' Remote forcing from a reader code or a web command follows the same lock and activity rules
    ''' as a key press. bSelfIgnoreAutreAnomalie can force later anomalies to be skipped.
    ''' </summary>
    Private Sub Fonction_ForcageADistance(ByVal iNumborne As Integer, ByVal bIgnorerAnomaliesSuivantes As Boolean)
        If VerrouClavier.Verrouille Then
            DeverrouillerClavier()
            Exit Sub
        End If

        ComptVeilleEcran = 0
        ComptVerrouClavier = 0

        ForcerBorne(iNumborne, bIgnorerAnomaliesSuivantes OrElse Variables.ConfigEVROTEC.Value("bSelfIgnoreAutreAnomalie", False))
    End Sub

    ''' <summary>
    ''' Completes a forgotten-card search, from the dialog or a web F3 command. A host has its name
    ''' shown on the borne's first reader and goes through TraiterPassageCarteOublie; a CJ card goes
    ''' through TraiterPassageCarteOublieCJ with its number.
    ''' </summary>
    Private Sub Fonction_F3_ValideRecherche(ByVal bCarteOublie As Boolean, ByVal bCJ As Boolean, ByVal iNumBorne As Integer, ByVal iHoteId As Integer, ByVal sNom As String, ByVal sPrenom As String, ByVal iCarte As Integer)

        If SelfBloque OrElse UsageActuel = Usage.Aucun Then
            AfficherMessage(rmMsg.GetString("attente_horaire_repas"))
            Exit Sub
        End If

        If bCarteOublie Then
            bCarteOublie = False
            If bCJ = False Then
                Trans_Afficher(GetFirstLecteurBorne(iNumBorne), sNom, sPrenom, frmTransPIC.Voyant.Aucun, 0, frmTransPIC.Defilement.Statique, 0, False, Nothing, False)
                TraiterPassageCarteOublie(iHoteId, iNumBorne)
            Else
                TraiterPassageCarteOublieCJ(iCarte, iNumBorne)
            End If
        End If
    End Sub

#Region " SAUVE WEB "
    ''' <summary>
    ''' Mirrors the terminal state to WEB_Self when bWebJava is set: date and time, usage, counter,
    ''' icon flags and the visible bottom message. It updates the row when iWebSelfId is above 0;
    ''' otherwise it takes an id from NextId('WEB_Self') and inserts a row with the IP. Any failure
    ''' shows an error box and returns False.
    ''' </summary>
    Public Function SauveWebSelf() As Boolean

        If bWebJava = False Then Return True

        Try
            Dim SQL As String
            Dim tblList As DataSet

            If iWebSelfId > 0 Then
                SQL = " UPDATE WEB_Self "
                SQL &= "SET "
                SQL &= "	Self_Date_Heure = " & VELRELIA.Conversion.Convert.ToDateBDD(Now) & ", "
                SQL &= "	Self_Usage = " & UsageActuel & ", "
                SQL &= "	Self_TotalPassage = " & Compteur.Valeur & ", "
                SQL &= "	Self_UpdateRequis = True, "
                SQL &= "	Self_Icones = " & GetWebSelfIcones() & ", "
                SQL &= "	Self_Message = " & VELRELIA.Conversion.Convert.ToTxtBDD(IIf(Me.pnlMessage.Visible, Me.lblMessage.Text, "")) & " "
                SQL &= " WHERE Self_Id = " & iWebSelfId
                'Exécute la mise à jour
                If Variables.BDD.ExecuteUpdate(SQL) = False Then
                    System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Else
                'Récupère un nouvel ID
                tblList = New DataSet
                If Variables.BDD.ExecuteStoredProcedure("SELECT NextId('WEB_Self')", tblList) = False Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    iWebSelfId = CType(tblList.Tables(0).Rows(0).Item(0), Integer)
                End If

                SQL = "  INSERT INTO WEB_Self "
                SQL &= " ( "
                SQL &= " Self_Id, "
                SQL &= " Self_IpAddress, "
                SQL &= " Self_Date_Heure, "
                SQL &= " Self_Usage, "
                SQL &= " Self_TotalPassage, "
                SQL &= " Self_UpdateRequis, "
                SQL &= " Self_Icones, "
                SQL &= " Self_Message "
                SQL &= " ) "
                SQL &= " VALUES ("
                SQL &= iWebSelfId & ", "
                SQL &= VELRELIA.Conversion.Convert.ToTxtBDD(GetIp()) & ", "
                SQL &= VELRELIA.Conversion.Convert.ToDateBDD(Now) & ", "
                SQL &= UsageActuel & ", "
                SQL &= Compteur.Valeur & ", "
                SQL &= "True, "
                SQL &= GetWebSelfIcones() & ", "
                SQL &= VELRELIA.Conversion.Convert.ToTxtBDD(IIf(Me.pnlMessage.Visible, Me.lblMessage.Text, "")) & ") "
                'Exécute l'insertion
                If Variables.BDD.ExecuteInsert(SQL) = False Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("(SauveWebSelf) " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Flag numbers passed to Convert.SetBit when the Self_Icones value is built.
    ''' </summary>
    Private Enum WEB_SELF_ICONES
        Bit_1_Self_Bloque = 1
        Bit_2_PlageHoraire_Actif = 2
        Bit_3_Reservation_Actif = 3
    End Enum

    ''' <summary>
    ''' Lets each display write its own web passage row; nothing happens outside web mode or before
    ''' the displays exist.
    ''' </summary>
    Private Sub CreerWebSelfPassage()
        If bWebJava = False OrElse HtCtrlAff Is Nothing Then
            Exit Sub
        End If

        For Each Aff As TS_PassageHote In HtCtrlAff.Values
            Aff.SauveWebSelfPassage()
        Next
    End Sub

    ''' <summary>
    ''' Deletes this IP's WEB_Self rows and sets iWebSelfId to -1, so the next save inserts. It is
    ''' skipped while another process of the same assembly runs. When no IP is found, nothing is
    ''' deleted and the function returns False.
    ''' </summary>
    Private Function NettoyerWebSelf() As Boolean

        If Process.GetProcessesByName(My.Application.Info.AssemblyName).Length > 1 Then
            'Plusieurs processus du Self en cours d'exécution, on ne doit pas toucher à la table WEB_Self
            Return False
        End If

        Dim p As String = GetIp()

        If p.Length > 0 Then
            iWebSelfId = -1
            Return Variables.BDD.ExecuteDelete("DELETE FROM WEB_Self WHERE Self_IpAddress = " & VELRELIA.Conversion.Convert.ToTxtBDD(p))
        End If

    End Function

    ''' <summary>
    ''' Removes this terminal's row at shutdown; with no row saved there is nothing to delete, and
    ''' True is returned.
    ''' </summary>
    Private Function DeleteWebSelf() As Boolean
        If iWebSelfId > 0 Then
            If Variables.BDD.ExecuteDelete("DELETE FROM WEB_Self WHERE Self_Id = " & iWebSelfId) Then
                iWebSelfId = -1
                Return True
            End If
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns the address from Convert.GetIPAddress as text, or an empty string when none is found
    ''' or the lookup throws.
    ''' </summary>
    Private Function GetIp() As String
        Try
            Dim ip As System.Net.IPAddress = VELRELIA.Conversion.Convert.GetIPAddress("")
            If Not IsNothing(ip) AndAlso ip.ToString.Length > 0 Then Return ip.ToString
        Catch
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Builds Self_Icones from three flags: blocked while the pause form is open, time slots from
    ''' PlageHoraireActive, and reservations unless they are ignored. Any error gives 0.
    ''' </summary>
    Private Function GetWebSelfIcones() As Integer
        Try
            GetWebSelfIcones = 0
            If Not fPause Is Nothing Then
                GetWebSelfIcones = VELRELIA.Conversion.Convert.SetBit(GetWebSelfIcones, WEB_SELF_ICONES.Bit_1_Self_Bloque, True)
            End If

            GetWebSelfIcones = VELRELIA.Conversion.Convert.SetBit(GetWebSelfIcones, WEB_SELF_ICONES.Bit_2_PlageHoraire_Actif, PlageHoraireActive)
            GetWebSelfIcones = VELRELIA.Conversion.Convert.SetBit(GetWebSelfIcones, WEB_SELF_ICONES.Bit_3_Reservation_Actif, Not IgnorerReserv)

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Reads pending web commands from each display as a ;-separated list of name=value pairs, such
    ''' as F8;ctrlP=1. F3 takes a host id or cj plus a number. F8 and ctrlF8 force that display's
    ''' borne, F10 toggles the pause, ctrlP and ctrlR set the time-slot and reservation flags, and
    ''' ctrlZ resets the reader counter.
    ''' </summary>
    Private Function TraiterCommandeWeb() As Boolean

        Dim CommandeTotale As String
        Dim iNumBorne As Integer
        Dim bCarteOublie As Boolean
        Dim bCJ As Boolean
        Dim iBorneCarteOublie As Integer
        Dim iHoteId As Integer
        Dim sNom As String
        Dim sPrenom As String
        Dim IdentiteRecup As Hashtable

        For Each Aff As TS_PassageHote In HtCtrlAff.Values
            CommandeTotale = Aff.GetCommandeWeb()

            If CommandeTotale.Length > 0 Then
                For Each sTemp As String In CommandeTotale.Split(";"c)

                    Dim Commande() As String = sTemp.Split("="c)

                    Select Case Commande(0)
                        Case "F3"
                            bCarteOublie = True
                            bCJ = False
                            iBorneCarteOublie = Variables.ConfigEVROTEC.Value("iBorneCarteOublie", 1)
                            iHoteId = -1
                            sNom = ""
                            sPrenom = ""
                            iNumBorne = -1
                            ' F3=cj12 passes 12 as the number of a CJ card, while F3=57 looks up
                            ' host 57's name for the reader.
                            If Not Commande(1).StartsWith("cj") Then
                                iHoteId = CInt(Commande(1))
                                IdentiteRecup = VELRELIA.Global.Data.GetHoteInfos(iHoteId)
                                sNom = CStr(IdentiteRecup.Item("Hote_Elenom"))
                                sPrenom = CStr(IdentiteRecup.Item("Hote_Elepre"))
                            Else
                                bCJ = True
                                iNumBorne = CInt(Commande(1).Substring(2))
                            End If

                            Fonction_F3_ValideRecherche(bCarteOublie, bCJ, iBorneCarteOublie, iHoteId, sNom, sPrenom, iNumBorne)
                        Case "F8"
                            Fonction_ForcageADistance(Aff.NumBorne, False)
                        Case "ctrlF8"
                            Fonction_ForcageADistance(Aff.NumBorne, True)
                        Case "F10"
                            ' F10 opens the pause, or closes it when it is already open, which
                            ' lets the waiting Fonction_F10 resume reading.
                            If fPause Is Nothing Then
                                Fonction_F10()
                            Else
                                fPause.Close()
                            End If
                        Case "ctrlP"
                            PlageHoraireActive = Commande(1) = "1"
                            SauveWebSelf()
                        Case "ctrlR"
                            ' ctrlR=1 enables reservations and any other value ignores them; both
                            ' flag commands save the web status at once.
                            IgnorerReserv = Commande(1) <> "1"
                            SauveWebSelf()
                        Case "ctrlZ"
                            Try
                                Trans.RazCompteurAfficheur()
                            Catch ex As Exception

                            End Try

                    End Select

                Next

            End If

        Next
    End Function
#End Region

#Region " VERIF BFM "
    ''' <summary>
    ''' Blocks a terminal whose date lies in a closed period. When the last closing date is today or
    ''' later, it stops the timers, logs a warning event, tells the user and quits. The check is
    ''' skipped in light database mode and in test mode.
    ''' </summary>
    Private Sub VerifBFM()

        If IsModeBDDLight() OrElse LigneDeCmd.ModeTest Then Return

        If IsNothing(dtLastBFM) OrElse dtLastBFM < Date.Today Then
            'Pas de clôture ou clôture antérieure à ce jour
            Return
        End If

        ' The timers stop first, so no card is read while the message box is open.
        tmrRepas.Stop()
        tmrScrut.Enabled = False
        Try
            Evenement.SetEvenSoft(Acte.WARNING, String.Format("Self ouvert dans une période clôturée {0} => {1}", dtLastBFM.ToString("dd/MM/yy"), Now.ToString("dd/MM/yy")))
        Catch ex As Exception
            'ne rien faire
        End Try
        MessageBox.Show("La date de votre ordinateur est située dans une période clôturée." & ControlChars.CrLf & ControlChars.CrLf & _
                        "Cette manipulation étant non autorisée," & ControlChars.CrLf & _
                        "le Self va maintenant se fermer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Quitter()
    End Sub
#End Region

    ''' <summary>
    ''' Forces the passage in progress on a borne when the borne exists, its passage is a
    ''' PassageSelf short of Fin, the passage allows forcing and the user holds the forcing right.
    ''' Ignoring later anomalies sets the step straight to Fin before TesterDroitsConvive continues
    ''' the passage.
    ''' </summary>
    Public Sub ForcerBorne(ByVal iNumBorne As Integer, ByVal bIgnorerAnomaliesSuivantes As Boolean)
        If BorneSelf.Count >= iNumBorne Then
            If TypeOf BorneSelf(iNumBorne).PassageEnCours Is PassageSelf Then
                Dim PS As PassageSelf = BorneSelf(iNumBorne).PassageEnCours
                If Not IsNothing(PS) AndAlso Not IsNothing(BorneSelf(iNumBorne)) AndAlso PS.Etape < PassageSelf.EtapeTraitement.Fin Then
                    If PS.CtrlPassage.ForcagePossible Then
                        ' User id -99 is let through without the rights check.
                        If Variables.User_Id = -99 OrElse Autorisation.TypeAcces(Droit.Autorisation_de_forcer_des_passages) <> TypeAcces.Aucun Then
                            If bIgnorerAnomaliesSuivantes Then
                                PS.Etape = PassageSelf.EtapeTraitement.Fin

                            End If
                            TesterDroitsConvive(PS)
                        Else
                            AfficherMessage(rmMsg.GetString("forcage_non_autorise") & " : " & Variables.User_Nom)
                        End If
                    Else
                        ' When the passage forbids forcing, the display and the reader say so, and
                        ' the reader beeps.
                        PS.CtrlPassage.ForcageInterdit()
                        Trans_Afficher(PS.PicUsed, rmMsg.GetString("forcage_interdit"), " ")
                        Trans.BeepTer(PS.PicUsed.Adresse)
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub ErreurGrave() 'quand on a une erreur base de données
        AfficherMessage("Erreur base de données, Impossible de continuer.")
    End Sub

#Region "AFFICHEUR DE MESSAGE DU BAS"
    ''' <summary>
    ''' Shows the bottom message panel over the buttons. The web status is saved only when the text,
    ''' colour or visibility changes. A non-static message starts tmrCloseMessage, which later hides
    ''' it and saves again.
    ''' </summary>
    Public Sub AfficherMessage(ByVal Msg As String, ByVal Statique As Boolean, ByVal CouleurFond As Color)
        Dim bForcerSauveWebSelf As Boolean = False

        If Not (Msg = Me.lblMessage.Text AndAlso Me.pnlMessage.BackColor = CouleurFond AndAlso Me.pnlMessage.Visible) Then
            bForcerSauveWebSelf = True
        End If
        Me.pnlMessage.BackColor = CouleurFond
        Me.tmrCloseMessage.Stop()
        Me.pnlMessage.Width = Me.Width
        Me.pnlMessage.Height = 80
        Me.pnlMessage.Left = 0
        Me.pnlMessage.Top = Me.cmdQuitter.Top
        Me.pnlMessage.BringToFront()
        Me.lblMessage.Text = Msg
        Me.pnlMessage.Visible = True
        Me.Refresh()

        If bForcerSauveWebSelf Then SauveWebSelf()

        If Statique = False Then Me.tmrCloseMessage.Start()
    End Sub

    ''' <summary>
    ''' Shortcut overloads: the background is black by default, and the message is timed unless
    ''' Statique is True.
    ''' </summary>
    Public Sub AfficherMessage(ByVal Msg As String)
        AfficherMessage(Msg, False, Color.Black)
    End Sub

    Public Sub AfficherMessage(ByVal Msg As String, ByVal Statique As Boolean)
        AfficherMessage(Msg, Statique, Color.Black)
    End Sub

    Public Sub AfficherMessage(ByVal Msg As String, ByVal CouleurFond As Color)
        AfficherMessage(Msg, False, CouleurFond)
    End Sub
#End Region

    ''' <summary>
    ''' Shows the passage list below the header at full form width; RazEcran hides it again.
    ''' </summary>
    Public Sub AfficherListePassage()
        Me.VisuPassage.Location = New System.Drawing.Point(0, 150)
        Me.VisuPassage.Height = 500
        Me.VisuPassage.Width = fMain.Width
        Me.VisuPassage.BringToFront()
        Me.VisuPassage.Visible = True
    End Sub

    ''' <summary>
    ''' Clears every display and drops each borne's passage in progress. If the detail list is open
    ''' with its hide option, the first call only closes it. While borne 1 is active each display
    ''' resynchronises its reader clock; otherwise the forgotten-card borne shows the blocked
    ''' message.
    ''' </summary>
    Public Sub RazEcran()

        If VisuPassage.Visible And VisuPassage.CacherDetailVisible Then
            VisuPassage.Visible = False
            Exit Sub
        End If

        For Each Aff As TS_PassageHote In HtCtrlAff.Values
            Aff.Effacer()
            BorneSelf(Aff.NumBorne).PassageEnCours = Nothing
            If BorneSelf(1).Active = True Then
                Trans_SynchroDateTime(Aff.NumBorne)
            Else
                Trans_SetMessageBloque(GetFirstLecteurBorne(Variables.ConfigEVROTEC.Value("iBorneCarteOublie", 1)))
            End If
            'Self web
            Aff.SauveWebSelfPassage()
        Next
    End Sub

#Region "Demarre le clavier visuel"
    ''' <summary>
    ''' Starts or stops the on-screen keyboard when bSelfClavierVisuel is set. Type 0 starts the BIN
    ''' keyboard tool with the target window handle, type 1 starts another keyboard program, and a
    ''' missing install shows a message.
    ''' </summary>
    Public Sub AfficherClavierVisuel(ByVal Afficher As Boolean, ByVal handle As Integer)

        If Not Variables.ConfigEVROTEC.Value("bSelfClavierVisuel", False) Then
            'Clavier visuel n'est pas activé
            Return
        End If

        Dim TypeClavier As String = Variables.ConfigEVROTEC.Value("iSelfClavierVisuelType")
        If TypeClavier = "0" Then
            'Clavier VirtualKeyBoard
            If Afficher Then
                If Environnement.IsAppliRunning("VirtualKeyBoard") = False Then
                    System.Diagnostics.Process.Start(Variables.AppDir & "\Bin\VirtualKeyBoard", "-a -n -h " & handle)
                End If
            Else
                If Environnement.IsAppliRunning("VirtualKeyBoard") Then
                    Environnement.StopAppli("VirtualKeyBoard")
                End If
            End If
        ElseIf TypeClavier = "1" Then
            'Clavier Clavicom
            If Afficher Then
                If Environnement.IsAppliRunning("Clavicom") = False Then
                    Try
                        System.Diagnostics.Process.Start(Variables.AppDir & "\Clavier_Visuel")
                    Catch ex As Exception
                        modMain.msgBox.Show("Le Clavier visuel n'est pas installé ou un fichier est manquant.")
                    End Try
                End If
            Else
                If Environnement.IsAppliRunning("Clavicom") Then
                    Environnement.StopAppli("Clavicom")
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Opens the password dialog modally with the configured password; a correct entry raises
    ''' PassWordValide, which unlocks through ClavierDeverrouille.
    ''' </summary>
    Private Sub DeverrouillerClavier()
        Me.fPasseClavier = AfficherForm(Me.fPasseClavier, GetType(frmPasseClavier))
        Me.fPasseClavier.PassWord = Variables.ConfigEVROTEC.Value("sSelfPwdClavier")
        Me.fPasseClavier.Visible = False
        Me.fPasseClavier.ClavierVisuel = Variables.ConfigEVROTEC.Value("bSelfClavierVisuel", False)
        Me.fPasseClavier.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lock and unlock both update the button and label texts, so the button always offers the
    ''' opposite action.
    ''' </summary>
    Public Sub ClavierDeverrouille()
        Me.VerrouClavier.Verrouille = False
        Me.AfficherMessage(rmMsg.GetString("clavier_debloque"))
        Me.lblVerrouiller.Text = "Verrouiller le clavier"
        Me.cmdVerrouiller.Text = "Verrouiller"
    End Sub


    Public Sub VerrouillerClavier()
        Me.VerrouClavier.Verrouille = True
        Me.AfficherMessage(rmMsg.GetString("clavier_bloque"))
        Me.lblVerrouiller.Text = "Déverrouiller le clavier"
        Me.cmdVerrouiller.Text = "Déverrouiller"
    End Sub

    ''' <summary>
    ''' Guards Quitter against re-entry; while it is set, the Closing handler cancels every close
    ''' request.
    ''' </summary>
    Private bQuitterEnCours As Boolean = False
    ''' <summary>
    ''' Single shutdown path. It stops the timers and clears the screen. In mode pointage it hands
    ''' the passage file to the recovery program or a save dialog; otherwise it shows totals and
    ''' exports the meal data by USB, FTP or server sync. Finally it closes the reader links, stops
    ''' biometric sync, deletes the web row and exits the process.
    ''' </summary>
    Public Sub Quitter()
        If bQuitterEnCours Then Exit Sub
        bQuitterEnCours = True

        VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, "Arrêt en cours ...")

        TimerStop()
        Me.tmrSurveil.Stop()

        RazEcran()
        HtCtrlAff(1).InfoL1 = rmMsg.GetString("cloture_repas")

        If LigneDeCmd.ModePointage Then
            'Sauvegarde de la clé du repas en cours
            Dim Erreur As String = ""
            Dim Info As String = ""
            Info &= "Fonctionnement en 'Mode pointage'" & ControlChars.Cr & ControlChars.Cr
            Info &= "Vous devez rapatrier le fichier du repas sur le PC Intendance." & ControlChars.Cr
            Info &= "Fichier : " & FileModePointage.FileName & ControlChars.Cr & ControlChars.Cr
            Info &= "Dans la fenêtre qui va s'afficher, indiquez le chemin où copier ce fichier." & ControlChars.Cr
            Info &= "A l'Intendance, vous devrez ensuite faire une réception de ce fichier."

            Try
                FileModePointage.Close()
                ' When the recovery program starts, the save dialog is skipped and shutdown jumps
                ' to closing the links; on error, the user picks a destination to copy the file
                ' to.
                Process.Start(Variables.AppDir & "\BIN\RecupPointage.exe", "-b " & Me.Aff1.NumBorne & " -f """ & FileModePointage.FileName & """")
                GoTo quitter
            Catch ex As Exception
                modMain.msgBox.Show(ex.Message, "Mode pointage", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            Dim svfDialog As New SaveFileDialog
            With svfDialog
                .AddExtension = False
                .CheckPathExists = True
                .DefaultExt = ".xml"
                .FileName = IO.Path.GetFileName(FileModePointage.FileName)
                .Title = "Sélectionnez la destination du fichier repas"
                .Filter = "Fichier SelfPointage (*.xml)|*.xml"
            End With

            Dim Res As DialogResult = svfDialog.ShowDialog
            Me.Refresh()

            If Res = Windows.Forms.DialogResult.OK Then
                Try
                    IO.File.Copy(FileModePointage.FileName, svfDialog.FileName, True)
                Catch ex As Exception
                    modMain.msgBox.Show(ex.Message, "Mode pointage", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

            ' SetTagRepas runs only on the dialog path; the recovery-program path jumps past it.
            SetTagRepas()


        Else

            ' The total adds regular and disposable card passages for today's meal.
            Dim iTotal As Integer = Resto.GetTotalRepas(CDate(Now.ToShortDateString), 1006, UsageActuel)
            iTotal += CarteJetable.GetTotalRepas(CDate(Now.ToShortDateString), 1006, UsageActuel)
            HtCtrlAff(1).MessageL2 = rmMsg.GetString("total_repas") & " : " & iTotal

            For i As Integer = 1 To BorneSelf.Count
                If BorneSelf(i).Active Then
                    Trans_Afficher(GetFirstLecteurBorne(i), "Total repas Borne " & i, BorneSelf(i).TotalRepas, frmTransPIC.Voyant.Aucun, Nothing, False)
                End If
            Next

            'Copie des fichiers vers racine du serveur ou clé USB
            If Variables.ConfigEVROTEC.Value("bCheminReseau", False) = False Then
                HtCtrlAff(1).MessageL3 = rmMsg.GetString("copie_fichiers")
                If Variables.ConfigEVROTEC.Value("bCheminUSB", False) Then
                    'Clé USB
                    If Process.GetProcessesByName(My.Application.Info.AssemblyName).Length <= 1 Then
                        modPrepaRecepRepas.CreateFichierRetourRepas(Variables.ConfigEVROTEC.Value("sCheminUSB", ""))
                    End If
                ElseIf Variables.ConfigEVROTEC.Value("bCheminURL", False) Then
                    'FTP ! (copie uniquement si c'est le dernier self quittant après la cloture d'un repas)
                    If Process.GetProcessesByName(My.Application.Info.AssemblyName).Length <= 1 Then
                        Dim bUploadOuvertureOK As Boolean = False
                        Dim bRetryOuverture As Boolean = True
                        ' Upload retries until it succeeds or the user cancels. The server name
                        ' inserts __PC_ and the cleaned computer name before the extension, so a
                        ' meal file R.xml on PC1 becomes R__PC_PC1.xml. If the upload is
                        ' abandoned, the user is told to carry the file by hand.
                        While bRetryOuverture
                            Dim sServer As String = System.IO.Path.GetFileNameWithoutExtension(FichierRepas.NomFicRepas) & "__PC_" & _
                                                    VELRELIA.Conversion.Convert.NoSpecialChar(My.Computer.Name, True) & System.IO.Path.GetExtension(FichierRepas.NomFicRepas)
                            If Not VELRELIA.Web.Internet.UploadFile(FichierRepas.NomFicRepas, Variables.ConfigEVROTEC.Value("sCheminURL", "") & "/" & sServer) Then
                                If MessageBox.Show("Erreur d'envoi du fichier des passages sur le serveur FTP.", Application.ProductName, MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Retry Then
                                    bRetryOuverture = False
                                End If
                            Else
                                bUploadOuvertureOK = True
                                bRetryOuverture = False
                            End If
                        End While
                        If Not bUploadOuvertureOK Then
                            MessageBox.Show("Abandon de la copie sur le FTP." & ControlChars.CrLf & ControlChars.CrLf & _
                                            "Vous devez placer le fichier des passages sur un support" & ControlChars.CrLf & _
                                            "(une clé USB par exemple) afin de ramener ce fichier" & ControlChars.CrLf & _
                                            "vous-même sur l'ordinateur principal pour en faire la réception.", _
                                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            modPrepaRecepRepas.CreateFichierRetourRepas("")
                        End If
                    End If
                End If
            ElseIf Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) = True Then
                HtCtrlAff(1).MessageL3 = rmMsg.GetString("patienter_maj_data")
                ' In semi-real-time mode the data are exported only when the server answers; a
                ' failed export is reported but does not stop the shutdown.
                If Variables.BDDServeur.IsConnectable() Then
                    If Not ImportExportData.ExportData() Then
                        modMain.msgBox.Show("La mise à jour des données a échoué car le serveur de données n'a pas répondu ou une synchro. est en cours.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If

quitter:
        ' The reader links and the printer watch are closed before the final wait and exit.
        Trans.StopEtatPrinter()
        Trans.FermerPort()
        Trans.FermerPortRS232()
        Trans.Close()
        Environnement.xWait(1000)

        Try
            Me.NotifyIcon.Dispose()
        Catch ex As Exception

        End Try
        VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, "Arrêt : OK " & IIf(LigneDeCmd.ModePointage, "Mode pointage", ""))
        If LigneDeCmd.ModePointage = False Then
            Biometrie_SynchroniserAutomatiquement(False)
        End If

        DeleteWebSelf()

        ' The guard is cleared just before Application.Exit, and Environment.Exit then ends the
        ' process.
        bQuitterEnCours = False

        Application.Exit()
        Environment.Exit(0)

        Close()
    End Sub

End Class
