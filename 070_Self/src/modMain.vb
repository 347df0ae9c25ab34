' Starts and configures the self-service reader program. Demarrage calls AnalyseConfigEVROTEC to
' read the reader configuration, which builds the Trans link object and the BorneSelf table. It
' then loads database settings and data through ChargerConfigGlobale and ConfigBDD, gives each
' borne a display in InitEcran, and starts the link and timers in InitTrans before running fMain.
' Module fields such as Trans, BorneSelf, HtCtrlAff, AppliUsed and ModeRs232 are shared state used
' by the forms and by Buzzer and LaisserPasser, which talk either to the PIC bus or to a single
' RS232 reader. RechargerEVROTEC repeats the configuration steps in the same order at run time,
' and ErreurInconnue reports an unhandled thread exception and ends the program.
Imports System.IO
Imports System.Threading
Imports VELRELIA
Imports VELRELIA.Global
Imports VELRELIA.Message
Imports VELRELIA.IO
Imports VELRELIA.Web
Imports VELRELIA.ControlsActif
Imports VELRELIA.Validation
Imports VELRELIA.Passe
Imports VELRELIA.DataClass
Imports VELRELIA.DriverPIC
Imports VELRELIA.Affichage
Imports VELRELIA.Audio
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.Environnement
Imports VELRELIA.ListenerWinSock
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Protocole

Module modMain

    Public fMain As frmMain = New frmMain
    Public fEcranVeille As frmEcranVeille
    Public fFonction As frmFonction
    Public fDate As frmDate
    Public fBorne As frmBorne
    Public fConvive As frmConvive
    Public fPause As frmPause
    Public fReservation As frmReservation
    Public fSemaine As frmSemaine
    Public fPlageHoraire As frmPlageHoraire
    Public fListePassage As frmListePassage
    Public fSplash As frmSplash = New frmSplash
    Public fBiometrie As frmBiometrieNettoyage

    ''' <summary>
    ''' Used as a set of Appli values (the values are Nothing). AnalyseConfigEVROTEC clears and
    ''' refills it from the PIC cards. GetListAppliPicUsed and the account-link check in
    ''' ChargerConfigGlobale read it.
    ''' </summary>
    Public AppliUsed As Hashtable = New Hashtable
    Public JournalLocal As Boolean

    Public ComptVeilleEcran As Integer = 0
    Public ComptVerrouClavier As Integer = 0
    Public ComptRefreshData As Integer = 0
    Public ComptRefreshDataBis As Integer = 0

    Public IgnorerReserv As Boolean
    Public PlageHoraireActive As Boolean = True


    Public SelfBloque As Boolean

    Public HeureLancement As Date
    ''' <summary>
    ''' Keyed by borne number starting at 1, as AnalyseConfigEVROTEC builds it. InitEcran turns it
    ''' into displays, and ChargerConfigGlobale compares its count with the configured number of
    ''' bornes.
    ''' </summary>
    Public BorneSelf As Dictionary(Of Integer, TS_Borne) = New Dictionary(Of Integer, TS_Borne)
    ''' <summary>
    ''' Maps a borne number to the TS_PassageHote display that shows it. InitEcran fills it and
    ''' RechargerEVROTEC empties it.
    ''' </summary>
    Public HtCtrlAff As Hashtable = New Hashtable
    Public HtLimiteCouvert As Hashtable

    Public Trans As frmTransPIC
    Public ModeRs232 As Boolean

    Public UsageActuel As Usage

    Public TagRepas As sTagRepas

    Public FichierRepas As FicRepas = New FicRepas

    Public msgBox As MessageBox = New MessageBox

    Public FICHIER_LOG As String



    ''' <summary>
    ''' Module fields are initialised in declaration order, so fSplash already exists here. Reading
    ''' its Handle makes the splash window create its native handle.
    ''' </summary>
    Private WithEvents ScreenSaver As ScreenSaver = New ScreenSaver(fSplash.Handle)


    ''' <summary>
    ''' 37 to 40 are the Windows virtual-key codes of the arrow keys (Keys.Left, Up, Right, Down),
    ''' 13 is Enter and 27 is Escape.
    ''' </summary>
    Public Const REMOTE_GAUCHE As Integer = 37
    Public Const REMOTE_DROITE As Integer = 39
    Public Const REMOTE_HAUT As Integer = 38
    Public Const REMOTE_BAS As Integer = 40
    Public Const REMOTE_OK As Integer = 13
    Public Const REMOTE_F8 As Integer = 13
    Public Const REMOTE_F3 As Integer = 177
    Public Const REMOTE_ESC As Integer = 27
    Public Const REMOTE_STOP As Integer = 178
    Public Const REMOTE_RETOUR As Integer = 166

    Public LigneDeCmd As CommandLine

    Public cStopWatch As Stopwatch = New Stopwatch

    Public FileModePointage As FileCarte

    Friend oBiometrie As Biometrie = Nothing

    Public bWebJava As Boolean = False
    ''' <summary>
    ''' Dernière date de passage.
    ''' </summary>
    Public datePassage As Date = Now


    Sub Demarrage()

        ' The shared message box uses a large font, so messages can be read on the self terminal
        ' screen.
        msgBox.FontSize = 20

        FICHIER_LOG = Variables.AppDir & "\LogSelf.txt"

        Try

            ' The log file lives in the application folder and gets one line at start-up and one
            ' if an exception stops the program.
            FileRW.AddToLogFile(FICHIER_LOG, "Démarrage en cours ...")

            modFonctions.GetTagRepas()

            fSplash.Message = rmMsg.GetString("splash_analyse_config")
            Dim RaisonKO As String = ""
            ' AnalyseConfigEVROTEC creates Trans and fills BorneSelf, and everything below depends on
            ' both.
            If Not AnalyseConfigEVROTEC(RaisonKO) Then
                ' Without a valid reader configuration neither Trans nor BorneSelf can be used.
                ' The reason is shown and the start is abandoned before Application.Run is
                ' reached.
                msgBox.Show(rmMsg.GetString("erreur_evrotec") & vbCrLf & RaisonKO & vbCrLf & vbCrLf & rmMsg.GetString("impossible_continuer"), "STOP", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Exit Sub
            End If

            If LigneDeCmd.ModePointage Then

                ' In clock-in mode, a hybrid reader that is missing from the biometric list makes
                ' the operator confirm. Any answer other than Yes, including Cancel, quits.
                If ExistPicHybrideNonBio() Then
                    If msgBox.Show(rmMsg.GetString("mode_pointage_et_cartes_region"), "Mode pointage", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                        Application.Exit()
                        Exit Sub
                    End If
                End If

                ' -- On récupère le Repas par défaut.
                UsageActuel = Resto.GetRepas()

                ' -- On crée le fichier des cartes pointées (s'il n'existe pas).
                Dim fichier As String = Variables.AppDir & "\SelfPointage_" & LigneDeCmd.FileEVROTEC & _
                        "_" & UsageActuel.ToString & "_" & Now.ToString("yyyy-MM-dd") & ".xml"
                ' The name combines FileEVROTEC, the current meal and today's date, so each
                ' configuration, meal and day gets its own file. If the file already exists it is
                ' loaded, so earlier clock-ins of the same meal are kept.
                FileModePointage = New FileCarte(fichier, False)
                Try
                    If System.IO.File.Exists(fichier) Then
                        FileModePointage.Load()
                    End If

                Catch ex As Exception
                    ' A clock-in file that cannot be loaded stops the process at once with End.
                    ' Nothing after this point runs.
                    System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End Try

                ' Clock-in mode only records cards, so the search and function buttons on the main
                ' form are disabled.
                fMain.cmdRecherche.Enabled = False
                fMain.cmdFonction.Enabled = False

            Else
                ' --- Charge la configuration.
                ChargerConfigGlobale(True)

            End If

            ' -- Initialisation de l'écran (bandeau, titre, ...).
            InitEcran()

            ' The screen saver is switched off during start-up.
            ScreenSaver.Enable = False

            fSplash.Message = "Reprise du repas"
            FichierRepas.SetNomFicRepas(False)

            ' Records the launch time of this session.
            HeureLancement = Now


            If Not LigneDeCmd.ModePointage Then

                ' The name comes from the EVROTEC file without its extension, for example "caisse.evrotec"
                ' gives "BioLastSvg_caisse.tag".
                sFichierLastSvgTag = System.IO.Path.Combine(Variables.AppDir, "BioLastSvg_" & System.IO.Path.GetFileNameWithoutExtension(Variables.ConfigEVROTEC.NameFile) & ".tag")
                ' ----------- /!\ Important de faire cet appel juste avant l'appel a InitTrans.
                Biometrie_AdapterSeuil()
                Biometrie_PropagerNouvellesMains()
            End If

            ' The splash message changes before the link to the readers is set up, which can take
            ' a while.
            fSplash.Message = rmMsg.GetString("splash_init_com")
            InitTrans()

            ' Resuming the meal comes after InitTrans, so the readers are already polled when the
            ' previous state is restored.
            modFonctions.RepriseRepas()

            ' The splash closes only after every start-up step has succeeded. Any exception before
            ' this point goes to the Catch below.
            fSplash.Ferme()

            ' Application.Run blocks until fMain closes. Exceptions thrown by it also reach the
            ' Catch below.
            Application.Run(fMain)

        Catch ex As Exception
            ' Any exception during start-up is logged, shown with its message, and ends the
            ' program.
            FileRW.AddToLogFile(FICHIER_LOG, "Arrêt causé par une exception : " & ex.Message)
            msgBox.Show("Le programme Self a rencontré une erreur et doit se fermer." & vbCrLf & vbCrLf & "(" & ex.Message & ")")
            Application.Exit()

        End Try

    End Sub

    ''' <summary>
    ''' Returns False with a message in RaisonKO when no card, no self application, no borne or no
    ''' first reader is found. On success Trans and BorneSelf are ready for InitEcran and InitTrans.
    ''' </summary>
    Function AnalyseConfigEVROTEC(ByRef RaisonKO As String) As Boolean

        Dim alBorneIdSelf As New ArrayList
        Dim htSelf As New Hashtable
        Dim picSelf As CartePIC = Nothing
        Dim bOkAppSelf As Boolean = False
        Dim borne1 As Integer
        Dim iBorneActive As Integer

        If Variables.ConfigEVROTEC.Value("bSelfLecteurRS232", False) Then
            ModeRs232 = True
            ' In RS232 mode a single serial reader takes the place of the PIC bus. It is described
            ' by one virtual card at address 0 whose borne comes from iSelfBorneRS232.
            Trans = New frmTransPIC(Variables.ConfigEVROTEC.Value("iPortComSelf", 1), Appli.Self)

            ' On crée une carte PIC virtuelle
            picSelf = New CartePIC
            picSelf.Adresse = 0
            picSelf.Application = Appli.Self
            Trans.AppliConteneur = Appli.Self
            picSelf.Borne = Variables.ConfigEVROTEC.Value("iSelfBorneRS232", 1)
            picSelf.Libelle = "Lecteur RS232"
            picSelf.Type = CartePIC.TypePIC.Lecteur

            Trans.CartesPIC.Add(0, picSelf)
            ' The virtual card needs no bus detection, so the link is marked as working straight
            ' away.
            Trans.LiaisonOk = True
        Else
            ModeRs232 = False
            Trans = New frmTransPIC(Appli.Self)
            Trans.AppliConteneur = Appli.Self
        End If
        ' Each new Trans gets its own handler, so printer state changes reach fMain again after
        ' RechargerEVROTEC.
        AddHandler Trans.EtatPrinter, AddressOf fMain.Trans_EtatPrinter

        ' -- S'il n'y a aucune carte, on sort.
        htSelf = Trans.CartesPIC
        ' No card at all means no reader can be served, so the analysis stops here.
        If htSelf Is Nothing OrElse htSelf.Count = 0 Then
            RaisonKO = CStr(rmMsg.GetObject("aucune_appli_self"))
            Return False
        End If

        ' - Sauvegarde les Usage Utiliser par la borne
        AppliUsed.Clear()
        For Each oPic As CartePIC In Trans.CartesPIC.Values
            ' Each application appears once in AppliUsed, however many cards share it.
            If Not AppliUsed.Contains(CType(oPic.Application, Appli)) Then AppliUsed.Add(CType(oPic.Application, Appli), Nothing)
        Next

        ' Verifie les bornes Utiliser par Fonction self - Verif si l'app. utilisé est du self pour recup. la borne
        For Each picSelf In htSelf.Values
            ' Only cards with a borne number above 0 and application 1, 19 or 22 count as self
            ' cards. Their borne numbers are collected once each.
            If picSelf.Borne > 0 And _
                (picSelf.Application = 1 _
                OrElse picSelf.Application = 19 _
                OrElse picSelf.Application = 22) Then

                ' -- On ajoute le N° de la borne dans la collection des bornes.
                bOkAppSelf = True
                If alBorneIdSelf.Contains(picSelf.Borne) = False Then alBorneIdSelf.Add(picSelf.Borne)

            End If
        Next

        ' -- Pas de carte self.
        If bOkAppSelf = False Then
            RaisonKO = CStr(rmMsg.GetObject("aucune_appli_self"))
            Return False
        End If

        ' -- Pas de borne.
        If alBorneIdSelf.Count = 0 Then
            RaisonKO = CStr(rmMsg.GetObject("aucune_borne_self"))
            Return False
        End If

        ' Trans.CartesPIC(0) is the virtual card added above. Bornes 1 up to its number are
        ' created and only the last is active. For example, iSelfBorneRS232 = 2 gives borne 1
        ' inactive and borne 2 active.
        If ModeRs232 Then
            borne1 = CType(Trans.CartesPIC(0), CartePIC).Borne
            For iBorneActive = 1 To borne1
                BorneSelf.Add(iBorneActive, New TS_Borne)
                BorneSelf(iBorneActive).Numero = iBorneActive
                BorneSelf(iBorneActive).Active = IIf(iBorneActive = borne1, True, False)
            Next

        Else
            ' -- Examine chacune des bornes utilisée par le self.
            For iBorneActive = 1 To alBorneIdSelf.Count

                BorneSelf.Add(iBorneActive, New TS_Borne)

                Dim curBorne As TS_Borne = BorneSelf(iBorneActive)
                curBorne.Numero = iBorneActive

                Dim iId As Integer = 0

                ' -- Cherche les lecteurs de chaque borne active. Mais aussi ..
                For Each cPic As CartePIC In htSelf.Values

                    ' -- Les applis de cette borne.
                    If cPic.Borne = iBorneActive And _
                        (cPic.Application = 1 Or cPic.Application = 19 Or cPic.Application = 22) And _
                        cPic.Type = CartePIC.TypePIC.Lecteur Then

                        ' iId counts the self readers of this borne in the order the cards are
                        ' listed. The first three fill slots 1 to 3 and a fourth has no Case.
                        ' Every matching reader overwrites Active and both associated readers, so
                        ' the last one matched decides them.
                        iId += 1

                        ' -- Booléen "Active" a pour déterminer si l'Interface active.
                        curBorne.Active = (cPic.Etat = CartePIC.EtatPIC.Actif)

                        ' -- Parcourt les cartes pour affecter les bons lecteurs / afficheurs / Imprimaintes à la collection Borne.
                        Select Case iId
                            ' Only the first reader sets the totaliser of the borne.
                            Case 1
                                curBorne.Lecteur1 = cPic.Adresse
                                curBorne.LecteurAssocie2 = cPic.LecteurAssocie2
                                curBorne.LecteurAssocie3 = cPic.LecteurAssocie3
                                curBorne.Afficheur1 = cPic.Afficheur
                                curBorne.Imprimante1 = cPic.Imprimante
                                curBorne.Totalisateur = cPic.Totalisateur
                            Case 2
                                curBorne.Lecteur2 = cPic.Adresse
                                curBorne.LecteurAssocie2 = cPic.LecteurAssocie2
                                curBorne.LecteurAssocie3 = cPic.LecteurAssocie3
                                curBorne.Afficheur2 = cPic.Afficheur
                                curBorne.Imprimante2 = cPic.Imprimante
                            Case 3
                                curBorne.Lecteur3 = cPic.Adresse
                                curBorne.LecteurAssocie2 = cPic.LecteurAssocie2
                                curBorne.LecteurAssocie3 = cPic.LecteurAssocie3
                                curBorne.Afficheur3 = cPic.Afficheur
                                curBorne.Imprimante3 = cPic.Imprimante
                        End Select

                    End If

                Next

                ' -- Affiche un message d'erreur si au moins 1 lecteur n'a pas été détecté.
                If curBorne.Lecteur1 = 0 AndAlso Not ModeRs232 Then
                    RaisonKO = rmMsg.GetString("aucun_lecteur_self") & " (" & rmMsg.GetString("borne") & " " & curBorne.Numero & ")"
                    Return False
                End If

            Next
        End If

        Return True

    End Function


    ''' <summary>
    ''' Vérifie s'il y a un pic hybride non bio pour Self.
    ''' </summary>
    ''' <returns></returns>
    Private Function ExistPicHybrideNonBio() As Boolean

        ' Returns True as soon as an application 1 or 19 card is hybrid and its address is not in
        ' the biometric reader list. Any exception gives False.
        Dim pic As CartePIC = Nothing

        Try

            Dim paramBio As String = Biometrie_GetLecteursDepuisEVROTEC(True)
            ' The list loses its spaces and gets commas at both ends, so every entry can be found
            ' as ",address|". For example, with address 5 the search is ",5|". The first entry
            ' still matches, and 15 is never taken for 5.
            paramBio = "," & paramBio.Replace(" ", "") & ","

            For Each pic In Trans.CartesPIC.Values

                If (CInt(pic.Application) = 1 OrElse CInt(pic.Application) = 19) Then
                    If (pic.Hybride AndAlso paramBio.Contains("," & pic.Adresse & "|") = False) Then
                        Return True
                    End If
                End If

            Next

        Catch
        End Try

        Return False

    End Function


    Sub CloseTrans()

        ' The polling and watch timers stop before the ports close, so no tick uses a closed port.
        fMain.tmrScrut.Stop()
        fMain.tmrSurveil.Stop()

        Trans.FermerPort()
        Trans.FermerPortRS232()

    End Sub


    ''' <summary>
    ''' Initialisation de l'écran : un affichage par borne du self (Aff1, Aff2), rangé dans
    ''' HtCtrlAff sous le numéro de la borne ; un affichage sans borne est caché.
    ''' </summary>
    Sub InitEcran()
        Dim Affs() As TS_PassageHote = {fMain.Aff1, fMain.Aff2}
        Dim i As Integer = 0

        ' The first two bornes, in dictionary order, get Aff1 and Aff2. Further bornes get no
        ' display. With a single borne, Aff1 shows it and the loop below hides Aff2.
        HtCtrlAff.Clear()
        For Each b As TS_Borne In BorneSelf.Values
            If i > Affs.GetUpperBound(0) Then Exit For
            Affs(i).NumBorne = b.Numero
            Affs(i).Visible = True
            HtCtrlAff.Add(b.Numero, Affs(i))
            i += 1
        Next
        For j As Integer = i To Affs.GetUpperBound(0)
            Affs(j).Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Initialisation de la liaison avec les lecteurs (démarrage, rechargement de l'EVROTEC,
    ''' reprise du repas, sauvegarde biométrique), puis relance de la scrutation.
    ''' </summary>
    Public Sub InitTrans()
        ' tmrScrut stays stopped during the reset and restarts once the link is ready. A reload
        ' goes through here too, after RechargerEVROTEC has stopped it.
        fMain.tmrScrut.Stop()

        ' The RS232 reader keeps the port opened at its creation; the PIC bus is reset, purged and
        ' its clocks synchronised.
        If Not ModeRs232 Then
            Trans.PortCom = Variables.ConfigEVROTEC.Value("iPortComSelf", 1)
            Trans.RazCommunication()
            Trans.Purger()
            Trans.SynchroDateTime()
        End If

        fMain.tmrScrut.Start()
        fMain.tmrSurveil.Start()
        ' The meal timer is only used outside clock-in mode.
        If Not LigneDeCmd.ModePointage Then fMain.tmrRepas.Start()
    End Sub

    Function AfficherForm(ByVal frm As Form, ByVal typeFrm As Type) As Form

        ' A live form is shown again. Otherwise a new instance of typeFrm is built through its
        ' parameterless constructor. frm is passed ByVal, so callers must keep the returned form.
        If IsInstance(frm) Then
            frm.Visible = True
            frm.Focus()
        Else
            frm = CType(Activator.CreateInstance(typeFrm), Form)
            frm.Show()
            frm.Focus()
        End If

        Return frm

    End Function

    ''' <summary>
    ''' Recharger la configuration globale avec affichage du message listant les opérations.
    ''' </summary>
    Sub RechargerConfigGlobale()

        ' Clock-in mode never loads the global configuration, so there is nothing to reload.
        If LigneDeCmd.ModePointage Then Exit Sub

        fMain.AfficherMessage("Chargement de la configuration Globale en cours ...", Color.DarkCyan)

        ChargerConfigGlobale(False)

        fMain.AfficherMessage("Configuration Globale rechargée", Color.Green)
    End Sub

    ''' <summary>
    ''' Charge la configuration globale.
    ''' </summary>
    ''' <param name="startPrg">Si démarrage du prog, on lance une import data si le réseau est inaccessible en SemiTempsReel.</param>
    ''' <remarks></remarks>
    Private Sub ChargerConfigGlobale(ByVal startPrg As Boolean)

        If GlobalInit.InitGlobalConfigTS() Then
            'Si BDD Locale
            If Not (Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1") <> "127.0.0.1" AndAlso _
                Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1") <> VELRELIA.Environnement.Environnement.GetIpAdresse) Then

                If Not (Variables.ConfigEVROTEC.Value("bCheminLocal", False) And Variables.ConfigEVROTEC.Value("bCheminLocalement", False)) Then

                    System.Windows.Forms.MessageBox.Show("Lancement du Self impossible." & vbNewLine & _
                                        "Veuiller vérifier la configuration des données dans LorbeVo.", Application.ProductName, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Application.Exit()
                    Exit Sub

                End If
            End If
        End If

        ' --------------------------------
        ' Mise à jour
        If Variables.ConfigEVROTEC.Value("bCheminLocal", False) And Variables.ConfigEVROTEC.Value("bCheminLocalement", False) OrElse _
           Variables.ConfigEVROTEC.Value("bCheminReseau", False) Then
            ' And binds tighter than OrElse. The update check runs when both local flags are set,
            ' or when the network path is set.
            GlobalInit.CheckUpdateDispo("-s")
        End If


        ' ConfigBDD builds the connection strings that InitGlobalData and every later query use.
        ConfigBDD()

        ' Without global data the program cannot run, so it quits.
        If Not GlobalInit.InitGlobalData("Self") Then
            Application.Exit()
            Exit Sub
        End If

        ' --- Si démarrage du prog:
        If startPrg Then

            ' -- On récupère le Repas par défaut.
            UsageActuel = Resto.GetRepas(Appli.Self, Now)


            ' -- Vérifie si un changement de tagRepas intervient.
            Dim bBoot As Boolean

            ' bBoot is True when the current meal differs from the saved tag, or when the tag date
            ' is not today as a short date string. A new meal is then treated as a fresh start.
            If UsageActuel <> TagRepas.Repas Or TagRepas.Date <> Now.ToShortDateString Then bBoot = True

            ' --------------------------------
            ' Ajout BioLuxe
            oBiometrie = New Biometrie(Variables.ConfigEVROTEC.Value("iPortComSelf", 1))


            ' Récupère les infos dans la base de données.
            fSplash.Message = rmMsg.GetString("splash_synchro_data")

            ' --- SEMI-TEMPS-REEL
            If Variables.ConfigEVROTEC.Value("bCheminReseau", False) Then

                If Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) Then
                    ' Semi-real-time keeps a local journal and syncs with the server when it can
                    ' be reached.
                    JournalLocal = True


                    'Si le serveur est connectable en ip reseau, on import.
                    If Variables.BDDServeur.IsConnectable() Then
                        'Test la Version de la BDD sur le SERVEUR
                        If GlobalInit.InitConnexionBDD(Variables.ConfigEVROTEC.Value("sIpReseau"), _
                            Variables.ConfigEVROTEC.Value("iPortIpReseau"), False) Then
                            ' The server database version is checked on a temporary connection. An
                            ' incompatible version ends the process before any transfer.
                            If Not GlobalInit.VerifVersionBDD() Then
                                Application.Exit()
                                End
                            End If
                        End If
                        ' The connection goes back to the local database before any export or
                        ' import.
                        GlobalInit.InitConnexionBDD(Variables.ConfigEVROTEC.Value("sIpLocal"), _
                            Variables.ConfigEVROTEC.Value("iPortIpLocal"), False)

                        ' Si on est en démarrage du prog et que le serveur réponds
                        If Not bBoot Then
                            'Demande une resynchro sur le poste local
                            If msgBox.Show(rmMsg.GetString("MsgBox_resynchroniser"), _
                                           rmMsg.GetString("redemarrage_self"), _
                                           MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question, _
                                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                'Export vers le serveur et import vers le local
                                If ImportExportData.ExportData() Then
                                    ' Data is imported only after a successful export, for the
                                    ' applications returned by GetListAppliPicUsed. When the meal
                                    ' has not changed, this happens only if the operator answers
                                    ' Yes. On a new meal it happens without asking.
                                    ImportExportData.ImportData(GetListAppliPicUsed())
                                End If
                            End If
                        Else
                            ' Si le serveur réponds et changement de ravitaillement
                            ' On reprend les dernières données du serveur
                            If ImportExportData.ExportData() Then
                                ImportExportData.ImportData(GetListAppliPicUsed())
                            End If

                        End If
                    End If


                    ' -- DATAS EMPORTEES PAR LE DISQUE
                Else
                    ' Network without semi-real-time uses the server directly, so no local journal
                    ' is kept.
                    JournalLocal = False
                End If

                ' -- DATAS EMPORTEES PAR L'USB
            ElseIf Variables.ConfigEVROTEC.Value("bCheminUSB", False) Then

                JournalLocal = True

                ' GetProcessesByName counts this process too, so the import runs only when no
                ' other instance of the program is open.
                If Process.GetProcessesByName(My.Application.Info.AssemblyName).Length <= 1 Then

                    Dim source As String = Variables.ConfigEVROTEC.Value("sCheminUSB", "") & "\PreparationSelf.zip"

' This label is re-entered as long as the chosen folder holds no PreparationSelf.zip. Each pass
' shows the message and the folder dialog again.
scan:
                    If System.IO.File.Exists(source) = False Then

                        msgBox.Show("Dans la fenêtre qui va s'afficher, veuillez" & vbCrLf & _
                                     "préciser où se trouve la préparation de repas.", Application.ProductName, _
                                         MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Dim f As FolderBrowserDialog = New FolderBrowserDialog

                        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            source = f.SelectedPath & "\PreparationSelf.zip"
                            ' The chosen folder is stored as the new USB path, so the next start
                            ' looks there first.
                            Variables.ConfigEVROTEC.SetValue("sCheminUSB", f.SelectedPath)
                        Else
                            source = ""
                            ' Cancel leaves source empty, which ends the program at exitProc.
                            GoTo exitProc
                        End If

                    End If


                    If System.IO.File.Exists(source) = False Then GoTo scan

exitProc:
                    If source = "" Then
                        Application.Exit()
                        Exit Sub
                    Else
                        ' An archive that PreparationRepas rejects stops the process with End.
                        If PreparationRepas(source) = False Then
                            msgBox.Show("Le fichier " & source & " importé n'est pas valide.", "STOP", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Application.Exit()
                            End
                        End If
                    End If

                End If


                ' - DATAS EMPORTEES PAR L'URL -
            ElseIf Variables.ConfigEVROTEC.Value("bCheminURL", False) Then

                JournalLocal = True

                If Process.GetProcessesByName(My.Application.Info.AssemblyName).Length <= 1 Then

                    ' The archive is downloaded into the application folder. If the download
                    ' fails, the operator picks a folder until it holds the file or Cancel is
                    ' pressed.
                    Dim source As String = Variables.AppDir & "\PreparationSelf.zip"

                    ' -- Si le téléchargement a échoué.
                    If Internet.DownloadFile(Variables.ConfigEVROTEC.Value("sCheminURL", "") & "/PreparationSelf.zip", source) = False Then

                        ' -- On demande à la personne de lui indiquer le fichier
                        source = ""

                        Dim f As FolderBrowserDialog

                        Do
                            f = New FolderBrowserDialog

                            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                source = f.SelectedPath & "\PreparationSelf.zip"
                            Else
                                source = ""
                                Exit Do
                            End If


                        Loop While Not System.IO.File.Exists(source)

                    End If

                    ' After Cancel, source is empty, so the import is skipped and start-up
                    ' continues without ending the program.
                    If source <> "" Then
                        If PreparationRepas(source) = False Then
                            msgBox.Show("Le fichier " & source & " importé n'est pas valide.", "STOP", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Application.Exit()
                            End
                        End If
                    End If

                End If

            Else
                'Semis par Lan et USB désactivé
                JournalLocal = False

            End If

        End If


        ' BorneSelf comes from AnalyseConfigEVROTEC, which must already have run.
        If BorneSelf.Count > Variables.ListAppli(Appli.Self).Appli_Nb_Bornes_Used Then
            ' The bornes found in the reader configuration must not outnumber those allowed for
            ' Self. For example, two bornes declared against one allowed stops the program.
            Dim sMsg As String
            sMsg = "Erreur dans la configuration : " & vbCrLf
            sMsg += "Le nombre de bornes déclarées dans EVROTEC" & vbCrLf
            sMsg += "est supérieur à celui de LorbeVo." & vbCrLf & vbCrLf
            sMsg += rmMsg.GetString("impossible_continuer")
            msgBox.Show(sMsg, _
                        "Erreur de configuration", _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Application.Exit()
            End
        End If


        GlobalInit.InitGlobalDroit()


        ' ------------- VÉRIFICATION DES RÉGLAGES GÉNÉRAUX --------------

        ' -- Vérification des normes comptables.
        Dim RaisonKO As String = ""

        ' Config article # 1
        If VerifConfig.VerifCompte(RaisonKO) = VerifConfig.Result.Erreur Then
            ' Each of the configuration checks below shows an error and stops the process with End
            ' when it returns VerifConfig.Result.Erreur.
            msgBox.Show(rmMsg.GetString("erreur_param1"), Application.ProductName, _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            End
        End If

        ' Config article Liaison Compte
        If VerifConfig.VerifLiaisonCompte(IIf(AppliUsed.Contains(Appli.SelfAvecReservation), Appli.Reservation, Appli.Self)) = VerifConfig.Result.Erreur Then
            ' When AppliUsed contains SelfAvecReservation, the account link is checked for
            ' Appli.Reservation instead of Appli.Self.
            System.Windows.Forms.MessageBox.Show(rmMsg.GetString("erreur_param1"), Application.ProductName, _
                                 MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            End
        End If


        ' Config article #2
        If VerifConfig.VerifPlageHoraire() = VerifConfig.Result.Erreur Then
            msgBox.Show(rmMsg.GetString("erreur_param2"), Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            End
        End If

        ' Config article #3
        Dim listeAppli As ValueList = New ValueList
        ' VerifTarif receives a list holding only the Appli.Self entry.
        listeAppli.ValueListItems.Add(Appli.Self, "Self")

        RaisonKO = ""
        If VerifConfig.VerifTarif(listeAppli, RaisonKO) = VerifConfig.Result.Erreur Then
            msgBox.Show(rmMsg.GetString("erreur_param3"), Application.ProductName, _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            End
        End If


        ' Config article #4
        If VerifConfig.VerifCodeEtab() = VerifConfig.Result.Erreur Then
            msgBox.Show(rmMsg.GetString("erreur_param4"), Application.ProductName, _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            End
        End If


        ' Config article #5
        If VerifConfig.VerifRepas() = VerifConfig.Result.Erreur Then
            msgBox.Show(rmMsg.GetString("erreur_param5"), Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            End
        End If

        If Variables.ListAppli(2).IsActivate AndAlso _
            Variables.ConfigEVROTEC.Value("bRSVPasReservSelf", False) Then

            ' IgnorerReserv is only ever set to True here, and only when application 2 is active
            ' and bRSVPasReservSelf is set.
            IgnorerReserv = True

        End If

        'Affichage de la semaine
        If Variables.ConfigGeneral.Config_Nb_Semaine > 1 Then
            ' The week number is shown only when more than one week is configured.
            fMain.lblSemaine.Text = "Semaine n°" & Variables.ConfigGeneral.Config_Semaine_Actuel
        End If

    End Sub


    ''' <summary>
    ''' The order matters. The timer stops and the ports and Trans close before AnalyseConfigEVROTEC
    ''' builds a new Trans. BorneSelf must be emptied first because AnalyseConfigEVROTEC adds keys from
    ''' 1 again, and Dictionary.Add throws on a duplicate key.
    ''' </summary>
    Public Sub RechargerEVROTEC(Optional ByVal withMessage As Boolean = True)

        If withMessage Then fMain.AfficherMessage(rmMsg.GetString("evrotec_reload"), Color.DarkCyan)

        fMain.tmrScrut.Stop()
        ' The screen is reset before Trans closes.
        fMain.RazEcran()

        Trans.FermerPort()
        Trans.FermerPortRS232()
        Trans.Close()

        BorneSelf.Clear()
        HtCtrlAff.Clear()

        ' The reader configuration is read again before the new Trans is built from it.
        GlobalInit.InitGlobalConfigEVROTEC()

        Dim RaisonKO As String = ""
        ' The result is not checked. If the analysis fails, the reload goes on with whatever
        ' bornes were added before the failure.
        AnalyseConfigEVROTEC(RaisonKO)

        ' Displays, link and meal are rebuilt in the same order as in Demarrage.
        InitEcran()

        InitTrans()

        modFonctions.RepriseRepas()

        If withMessage Then fMain.AfficherMessage(rmMsg.GetString("evrotec_reloaded"), Color.Green)

    End Sub


    ''' <summary>
    ''' The signature matches Application.ThreadException. The message gives OK and Cancel, but
    ''' every path through this method calls Application.Exit.
    ''' </summary>
    Public Sub ErreurInconnue(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)

        Dim dsBase As New DataSet
        Dim HasError As Boolean = False

        Try
            Dim Texte As String = "Une erreur inconnue est survenue."
            Texte += vbCrLf & "Nous vous prions de bien vouloir nous excuser pour ce désagrément."
            Texte += vbCrLf & vbCrLf & _
                        "Cliquez sur OK pour Terminer le programme ou Annuler pour ignorer l'erreur."
            Texte += vbCrLf & _
                        "Cependant une erreur critique peut engendrer d'autres erreurs en chaine."
            Texte += vbCrLf & _
                        "Il est recommandé de quitter le programme puis de le relancer."
            Texte += vbCrLf & vbCrLf & "Merci de votre compréhension."

            Dim sSql As String
            ' The first row, the lowest Etab_Id, gives the name, postcode, town and code shown in
            ' the error report.
            sSql = "  SELECT TSF_Etab.Etab_Nom, TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville, TSF_EtabInfos.EtabInfos_Code_2p5 "
            sSql += " FROM TSF_Etab "
            sSql += "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
            sSql += " ORDER BY TSF_Etab.Etab_Id"

            If Not Variables.BDD.ExecuteSelect(sSql, "Liste", dsBase) Then
                System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' If the query fails, the database error is shown and the Finally below ends the
                ' program.
                Exit Try
            End If

            Dim Etablissement As String
            Dim Code2p5 As String

            If dsBase.Tables(0).Rows.Count > 0 Then

                Etablissement = Convert.SiDbNull(dsBase.Tables(0).Rows(0)("Etab_Nom"), Convert.RetourDbNull.RetourVide) & " "
                Etablissement += Convert.SiDbNull(dsBase.Tables(0).Rows(0)("EtabInfos_Cp"), Convert.RetourDbNull.RetourVide) & " "
                Etablissement += Convert.SiDbNull(dsBase.Tables(0).Rows(0)("EtabInfos_Ville"), Convert.RetourDbNull.RetourVide) & " "
                Code2p5 = Convert.SiDbNull(dsBase.Tables(0).Rows(0)("EtabInfos_Code_2p5"), Convert.RetourDbNull.RetourZero)
            Else

                Etablissement = "Base sans établissement"
                ' With no establishment row, placeholder values are used so the report can still
                ' be filled in.
                Code2p5 = "0000"

            End If


            Dim location As String = ""

            ' Skipping one frame leaves this handler out of the trace. At most eleven frames are
            ' listed (i from 0 to 10), each with its type, method and line.
            Dim x As Diagnostics.StackTrace = New Diagnostics.StackTrace(1, True)
            Dim y() As Diagnostics.StackFrame = x.GetFrames()

            For i As Integer = 0 To y.Length - 1
                If i > 10 Then Exit For

                location &= vbCrLf & "[" & y(i).GetMethod().DeclaringType.FullName & "." & y(i).GetMethod().Name & "] Line " & y(i).GetFileLineNumber()

            Next


            msgBox.TextDetail = e.Exception.ToString & vbCrLf & "Pile:" & location
            ' The detail text is cut to 999 characters at most.
            msgBox.TextDetail = msgBox.TextDetail.Substring(0, Math.Min(msgBox.TextDetail.Length, 999))
            msgBox.NomEtablissement = Etablissement
            msgBox.Code2p5 = Code2p5
            msgBox.VersionTS = My.Application.Info.Version.ToString()
            msgBox.Show(Texte, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)


        Catch ex As Exception
            ' If building the report fails, a shorter message is shown with the bare exception
            ' text.
            Try
                Dim Texte As String = "Une erreur irrécupérable est survenue."
                Texte += vbCrLf & "Nous vous prions de bien vouloir nous excuser pour ce désagrément."
                Texte += vbCrLf & "L'application va se terminer."

                msgBox.TextDetail = e.Exception.ToString
                msgBox.NomEtablissement = ""
                msgBox.VersionTS = ""
                msgBox.Show(Texte, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally

                Application.Exit()

                ' HasError stops the outer Finally from calling Application.Exit a second time.
                HasError = True
            End Try

        Finally

            If Not HasError Then Application.Exit()

        End Try

        ' The touch cursor is set again after the dialogs.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.CurseurTactile)

    End Sub


    Sub ConfigBDD()

        Dim BDDName As String
        Dim IpBDD As String
        Dim PortBDD As String


        ' Clock-in mode forces the local-only data path, whatever the stored flags say.
        If Variables.ConfigEVROTEC.Value("bSelfModePointage", False) Then
            Variables.ConfigEVROTEC.Value("bCheminUSB") = False
            Variables.ConfigEVROTEC.Value("bCheminURL") = False
            Variables.ConfigEVROTEC.Value("bCheminLocal") = True
            Variables.ConfigEVROTEC.Value("bCheminLocalement") = True
            Variables.ConfigEVROTEC.Value("bCheminReseau") = False
        End If


        'Case Timeout Lan (Valeur du timeout lorsque le réseau est en jeu)
        Dim strValTimOutLan As String = "CommandTimeout=3;Timeout=3"
        'Case Timeout Local (Valeur du timeout lorsqu'il est à 0 ou lorssque le réseau est à 0
        Dim strValTimeOutLocalDefault As String = "CommandTimeout=2000"

        ' One database name is used for both the server and the local connection strings.
        BDDName = GlobalInit.GetDBName()

        'On ajoute les variables pour créer la chaine de connexion
        If Variables.ConfigEVROTEC.Value("bCheminReseau", False) Then

            ' The network path needs a valid server IP and port, otherwise the program quits.
            If Not Validate.IsValidIP(Variables.ConfigEVROTEC.Value("sIpReseau")) Then
                System.Windows.Forms.MessageBox.Show("Adresse IP du serveur de données non valide." & vbCr & _
                    "Vérifier les paramètres dans EVROTEC", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                Exit Sub
            End If

            If Not Validate.IsValidPortIP(Variables.ConfigEVROTEC.Value("iPortIpReseau")) Then
                System.Windows.Forms.MessageBox.Show("Port du serveur de données incorrect." & vbCr & _
                    "Vérifier les paramètres EVROTEC", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                Exit Sub
            End If

            IpBDD = Variables.ConfigEVROTEC.Value("sIpReseau")
            PortBDD = Variables.ConfigEVROTEC.Value("iPortIpReseau")

            Dim strReseau As String = "Server=" & IpBDD & ";Port=" & PortBDD & ";User Id=" & _
               VELRELIA.Passe.Secret.PG_USER & ";Password=" & VELRELIA.Passe.Secret.PG_PWD & _
               ";Database=" & BDDName & ";Encoding=UNICODE;"

            If Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) Then
                ' In semi-real-time the server string goes to BDDServeur with the long command
                ' timeout. Otherwise the server becomes the main BDD with 3-second timeouts. For
                ' example, bCheminReseau True and bSemiTempsReel False leaves only this server
                ' string and skips the local block.
                Variables.BDDServeur.ConnectionString = strReseau & strValTimeOutLocalDefault
            Else
                Variables.BDD.ConnectionString = strReseau & strValTimOutLan
                Variables.IpBDD = IpBDD
                Variables.PortBDD = PortBDD
            End If

        End If


        ' The local connection is configured when there is no network path, or when the network
        ' path runs in semi-real-time.
        If Not Variables.ConfigEVROTEC.Value("bCheminReseau", False) OrElse _
            Variables.ConfigEVROTEC.Value("bCheminReseau", False) And Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) Then


            If Not Validate.IsValidPortIP(Variables.ConfigEVROTEC.Value("iPortIpLocal")) Then

                System.Windows.Forms.MessageBox.Show("Port du serveur de données incorrect." & vbCr & _
                    "Vérifier les paramètres EVROTEC", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                Exit Sub

            End If

            IpBDD = Variables.ConfigEVROTEC.Value("sIpLocal")
            PortBDD = Variables.ConfigEVROTEC.Value("iPortIpLocal")

            Dim strLocal As String = "Server=127.0.0.1;Port=" & PortBDD & _
                ";User Id=" & VELRELIA.Passe.Secret.PG_USER & _
                ";Password=" & VELRELIA.Passe.Secret.PG_PWD & ";Database=" & BDDName & _
                ";Encoding=UNICODE;"

            'Case Timeout Local
            If (Not Variables.ConfigEVROTEC.Value("bCheminReseau", False) AndAlso (Variables.ConfigEVROTEC.Value("bCheminUSB") OrElse Variables.ConfigEVROTEC.Value("bCheminURL"))) OrElse _
            (Variables.ConfigEVROTEC.Value("bCheminReseau", False) AndAlso Variables.ConfigEVROTEC.Value("bSemiTempsReel")) Then

                ' USB or URL preparation without network, and semi-real-time, get
                ' CommandTimeout=2000. A plain local setup gets the 3-second timeouts. For
                ' example, bCheminReseau False with bCheminUSB True takes this branch.
                strLocal = strLocal & strValTimeOutLocalDefault

            Else
                strLocal = strLocal & strValTimOutLan

            End If

            Variables.BDD.ConnectionString = strLocal
            Variables.IpBDD = IpBDD
            Variables.PortBDD = PortBDD


            'Test connectable sur le poste local
            If Not Variables.BDD.IsConnectable() Then
                GlobalInit.AfficherMessageErreurClairConnexionBdd(BDDName, "127.0.0.1", PortBDD, True, False)
                Application.Exit()
                Exit Sub
            End If

            'Si connectable test Version
            If Not GlobalInit.IsVersionPostgreSqlOk(True) Then
                Application.Exit()
                Exit Sub
            End If

        End If

        ' This final test covers every mode. On failure, the message shows the server address on
        ' the network path and the local address otherwise.
        If Not Variables.BDD.IsConnectable() Then
            If Variables.ConfigEVROTEC.Value("bCheminReseau", False) Then
                IpBDD = Variables.ConfigEVROTEC.Value("sIpReseau")
                PortBDD = Variables.ConfigEVROTEC.Value("iPortIpReseau")
            Else
                IpBDD = Variables.ConfigEVROTEC.Value("sIpLocal")
                PortBDD = Variables.ConfigEVROTEC.Value("iPortIpLocal")
            End If
            GlobalInit.AfficherMessageErreurClairConnexionBdd(BDDName, IpBDD, PortBDD, True, False)
            Application.Exit()
            Exit Sub
        ElseIf Not GlobalInit.IsVersionPostgreSqlOk(True) Then
            Application.Exit()
            Exit Sub
        End If

    End Sub


    Sub MoveWindow(ByVal MyForm As Form, _
                       ByVal Top As Long, _
                       ByVal Left As Long)

        ' Target coordinates are scaled by 3.
        Top = Top * 3
        Left = Left * 3

        ' Each step is one hundredth of the distance, rounded, with the sign set below. For
        ' example, Top 0 with a target of 100 (300 once scaled) gives h = 3. The 35 steps reach
        ' 105, then the form is set to 300.
        Dim h As Long = CLng(Math.Abs(MyForm.Top - Top) / 100)
        Dim l As Long = CLng(Math.Abs(MyForm.Left - Left) / 100)

        If Top < MyForm.Top Then
            h = -h
        End If

        If Left < MyForm.Left Then
            l = -l
        End If

        ' Thirty-five steps of 2 ms, with DoEvents so the form redraws between moves. The last two
        ' lines then place the form exactly on the target.
        For i As Integer = 1 To 35
            MyForm.Top = CInt(MyForm.Top + h)
            MyForm.Left = CInt(MyForm.Left + l)

            System.Threading.Thread.Sleep(2)

            Application.DoEvents()
        Next i

        MyForm.Top = CInt(Top)
        MyForm.Left = CInt(Left)
    End Sub

    ''' <summary>
    ''' Renvoit la liste des appli correspondantes aux cartes PIC utilisées.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Retourne "-1" si une erreur s'est produite.</remarks>
    Function GetListAppliPicUsed() As String

        Dim sList As String = ""
        Dim bSelfReserv As Boolean = False

        ' A clone of the keys is looped over. Each id is wrapped in stars so that, for example, 1
        ' is not found inside 19. The stars are removed at the end, so {1, 19} gives "1,19".
        For Each iAppli As Integer In AppliUsed.Clone.Keys

            ' Application 2 is replaced by every distinct Appli_Id found in RSV_Reserv. The query
            ' runs once even if 2 came up again.
            If iAppli = 2 Then   ' -- appli self réservation.

                If bSelfReserv = False Then

                    Dim dsBase As New DataSet

                    If Not Variables.BDD.ExecuteSelect("SELECT DISTINCT Appli_Id FROM RSV_Reserv", "AppliReservation", dsBase) Then
                        System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage)
                        ' A failed query returns "-1" instead of a list.
                        Return "-1"
                    Else
                        For Each oRow As DataRow In dsBase.Tables("AppliReservation").Rows

                            ' -- On ajoute les applis de réservation qui ont des réservations dans le moi.
                            If sList.Contains("*" & oRow("Appli_Id") & "*") = False Then

                                If sList.Length > 0 Then sList += ","
                                sList += "*" & oRow("Appli_Id") & "*"

                            End If

                        Next

                    End If

                End If

                bSelfReserv = True

            Else

                ' -- On ajoute les autres applis.
                If sList.Contains("*" & iAppli & "*") = False Then

                    If sList.Length > 0 Then sList += ","
                    sList += "*" & iAppli & "*"

                End If


            End If

        Next

        sList = sList.Replace("*", "")

        Return sList

    End Function

    Sub Buzzer(ByVal pic As CartePIC)

        ' Sound
        Audio.Player.JouerSonBeep()

        If ModeRs232 Then

            ' Over RS232, five BEL characters are sent 80 ms apart, then "S", then "R" 500 ms
            ' later. On the PIC bus the card at the reader's address sounds its buzzer.
            For i As Integer = 1 To 5
                Trans.SetTrameDirectRS232(ChrW(7))
                Environnement.xWait(80)
            Next
            Trans.SetTrameDirectRS232("S")
            Environnement.xWait(500)
            Trans.SetTrameDirectRS232("R")

        Else
            Trans.Buzzer(pic.Adresse)
        End If

    End Sub

    ''' <summary>
    ''' The gate command goes to the reader's address and to both of its associated readers. In
    ''' RS232 mode "A" and "W" are also sent on the serial line.
    ''' </summary>
    Sub LaisserPasser(ByVal pic As CartePIC)
        Trans.LaisserPasser(pic.Adresse)
        Trans.LaisserPasser(pic.LecteurAssocie2)
        Trans.LaisserPasser(pic.LecteurAssocie3)

        If ModeRs232 Then
            Trans.SetTrameDirectRS232("A")
            Trans.SetTrameDirectRS232("W")
        End If

    End Sub

End Module
