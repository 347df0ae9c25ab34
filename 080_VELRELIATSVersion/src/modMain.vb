' Drives a software update run from start to finish. Main parses the command line and loads
' configuration. It then asks the database for the list of PCs and, depending on the chosen mode,
' the web service, to find the most recent version and update stamp. Next it fetches files from
' the chosen source (another PC, the TeamBox share or FTP) and launches TSMaj.exe, Patch.exe or
' Setup.exe to install them. Each long step runs on a worker thread while Main pumps UI messages
' and watches _bAnnuler. Workers report back through shared module fields: sNomPcPlusRecent,
' sVersionPlusRecente, lDateUpdateTSPlusRecent, sRepertoireTemporaire, iNbFichiersTelecharges and
' sExceptionMessage.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Infragistics.Win.Misc
Imports VELRELIA.Message
Imports VELRELIA.Web
Imports VELRELIA.ClientWinSock
Imports VELRELIA.Global.Variables

Module modMain
    ''' <summary>
    ''' Marker value stored in sNomPcPlusRecent when the FTP site holds a newer full version; Main
    ''' compares against it to take the install-package path instead of a PC-to-PC copy.
    ''' </summary>
    Public Const SITE_INTERNET As String = "ftp://webservices.example/webservice2/"
    ''' <summary>
    ''' Marker value stored in sNomPcPlusRecent by CherchePatchInternet when the site has a newer
    ''' patch stamp for the local version; Main compares against it before calling
    ''' TelechargerPatchDepuisInternet.
    ''' </summary>
    Private Const PATCH_INTERNET As String = "FTP/Patch/"
    Private Const INSTALL_INTERNET As String = "FTP/Install/"

    ''' <summary>
    ''' Member names are used as process names. Main looks each one up with
    ''' Process.GetProcessesByName to build sAppliARelancer.
    ''' </summary>
    Private Enum ListeAppliARelancer
        Centrale
        Kiosk
    End Enum
    ''' <summary>
    ''' Shared with Annuler so a cancel request can abort the transfer in progress.
    ''' TelechargerInstallDepuisInternet replaces it before use, so Annuler always targets the
    ''' latest instance.
    ''' </summary>
    Private ftpProgress As New FTP_Progress
    ''' <summary>
    ''' Copy of the local version taken before any remote comparison; Main uses it to refuse a
    ''' copy-based jump from a version starting with 3 to one starting with 4.
    ''' </summary>
    Private sVersionLocale As String = String.Empty
    Private sendMsg As Remote
    ''' <summary>
    ''' Stays empty when nothing newer was found. Otherwise it holds the winning PC name,
    ''' SITE_INTERNET or PATCH_INTERNET, and that value picks the branch Main takes.
    ''' </summary>
    Public sNomPcPlusRecent As String = String.Empty
    ''' <summary>
    ''' Starts as the local TS.exe version ("0.0.0" if the file is absent) and is replaced whenever
    ''' a newer source is found; it also names the temporary download folders.
    ''' </summary>
    Private sVersionPlusRecente As String = String.Empty
    ''' <summary>
    ''' Update stamp read from the second line of BIN\VersionTS.txt, overwritten by the winning
    ''' source's stamp. It is written back to that file when nothing had to be downloaded.
    ''' </summary>
    Private lDateUpdateTSPlusRecent As Long = 0
    ''' <summary>
    ''' Set by each download routine to its own folder under AppDir\Update. Main, ExecutePatch and
    ''' DecompressionInstall read it afterwards, so a download routine must run first.
    ''' </summary>
    Private sRepertoireTemporaire As String = String.Empty
    Private sRepertoireBackup As String = String.Empty
    Private sLogFile As String = String.Empty
    ''' <summary>
    ''' Set by the "-s" argument. It suppresses the progress form and dialogs, and is cleared once
    ''' the form is shown because an update was found or a second instance appeared.
    ''' </summary>
    Private bModeSilencieux As Boolean = False
    Private bModeHYPER As Boolean = False
    Private bInterrogerInternet As Boolean = False
    Private bInterrogerPatch As Boolean = False
    ''' <summary>
    ''' Taken from the Pc_Box column of the PC that won on an equal version with a higher stamp.
    ''' When true, Main copies the patch folder from that PC instead of fetching the file list.
    ''' </summary>
    Private isTeamBox As Boolean = False
    ''' <summary>
    ''' Password passed to the web service. RecupVersionEtNomPcPlusRecent only queries the site when
    ''' it equals VELRELIA.Passe.Secret.MDP_INTERNET.
    ''' </summary>
    Private txtMdpMajNet As String = ""
    ''' <summary>
    ''' Quoted, comma-separated list of running applications named in ListeAppliARelancer, or
    ''' "Aucune" in quotes when none run. It is passed to TSMaj.exe, and its content decides whether
    ''' the install asks for confirmation.
    ''' </summary>
    Private sAppliARelancer As String = ""
    ''' <summary>
    ''' Progress window shared by Main and every worker thread. Its Annuler event is wired to the
    ''' Annuler sub in Main.
    ''' </summary>
    Private WithEvents fAvancement As New frmAvancement
    ''' <summary>
    ''' Result code of the last download routine: -1 for failure, 0 when nothing was fetched, or the
    ''' count of files fetched. Main proceeds with installation only when it is above zero.
    ''' </summary>
    Private iNbFichiersTelecharges As Integer = 0
    ''' <summary>
    ''' Set by a worker's outer Catch and cleared when a worker starts; Main rethrows it as an
    ''' exception after the thread finishes.
    ''' </summary>
    Private sExceptionMessage As String = ""

    ''' <summary>
    ''' Raised by Annuler. Main's wait loops and the workers' checkpoints test it and stop, so
    ''' cancelling never kills a thread directly.
    ''' </summary>
    Private _bAnnuler As Boolean = False

    ''' <summary>
    ''' Result of the database connection attempt in Main. When false, the PC list is not queried
    ''' and the client number sent to the web service stays 0.
    ''' </summary>
    Private bIsBddJoignable As Boolean = False

    ''' <summary>
    ''' Called from Main's wait loops in silent mode. A second TSVersion instance focuses this one
    ''' and stays alive for 500 ms before exiting, so a count above one reveals the progress form
    ''' while that newcomer lives.
    ''' </summary>
    Private Sub VerifModeSilencieux()
        If Process.GetProcessesByName("TSVersion").Length > 1 Then
            bModeSilencieux = False
            fAvancement.Show()
            fAvancement.WindowState = FormWindowState.Normal
            fAvancement.Refresh()
        End If
    End Sub

    ''' +-------------------------------------------------------------------------------------------+
    ''' |                                                                                           |
    ''' |   Nom : Main                                                                              |
    ''' |   Date : 25/10/2010                                                                      |
    ''' |   Description : Point d'entre principal de l'application                                 |
    ''' |                 Permet d'effectuer la mise à jour de LorbeVo                           |
    ''' |                                                                                           |
    ''' |   Parametres : En entrée ->                                                               |
    ''' |                En sortie ->                                                               |
    ''' |                                                                                           |
    ''' +-------------------------------------------------------------------------------------------+
    Public Sub Main()

        ' Single-instance guard: the second process counts itself plus the running one, brings the
        ' first to the front, pauses briefly and terminates.
        If Process.GetProcessesByName("TSVersion").Length > 1 Then
            ' Je focus la fenêtre qui existe déjà et je me casse
            Environnement.Environnement.SetFocusAppli("TSVersion")
            Threading.Thread.Sleep(500)
            End
        End If

        ' Running while TSMaj is installing could overwrite files it is replacing, so the run
        ' stops and focuses TSMaj instead.
        If Process.GetProcessesByName("TSMaj").Length > 0 Then
            Environnement.Environnement.SetFocusAppli("TSMaj")
            End
        End If

        Dim bNeedRestart As Boolean = False

        ' Je test si on est en mode silencieux (Lancement au démarrage)
        Dim arg() As String = Environment.GetCommandLineArgs()

        Dim sMdpInternetFourniEnChaineDeCommande As String = ""

        ' Index 0 of GetCommandLineArgs is the executable path, so parsing starts at 1. Later
        ' arguments override earlier ones, and unknown ones are ignored.
        For ii As Integer = 1 To arg.Length - 1
            Dim ss As String = arg(ii)
            ' "-s" is matched case-sensitively, while HYPER, INTERNET and the password prefix are
            ' upper-cased before comparison.
            If ss = "-s" Then
                bModeSilencieux = True
            ElseIf ss.ToUpper = "HYPER" OrElse ss.ToUpper = "INTERNET" Then
                bModeHYPER = True
            ElseIf ss.ToUpper.StartsWith("-MDPINTERNET=") Then
                ' Everything after the prefix is kept as is, including case; e.g.
                ' "-mdpinternet=Abc" yields "Abc".
                sMdpInternetFourniEnChaineDeCommande = ss.Substring("-MDPINTERNET=".Length)
            End If
        Next

        ' A silent start exits at once if this marker file exists; an interactive start ignores
        ' it.
        If System.IO.File.Exists(Config.CheminMachine("C:\velrelia.maj")) AndAlso bModeSilencieux Then
            End
        End If

        Dim sExe As String = ""
        ' Builds the relaunch list. For example, with both Centrale and Kiosk running the result
        ' is "Centrale,Kiosk", then wrapped in quotes below.
        For Each i As Integer In [Enum].GetValues(GetType(ListeAppliARelancer))
            sExe = [Enum].GetName(GetType(ListeAppliARelancer), CObj(i))
            If Process.GetProcessesByName(sExe).Length > 0 Then
                sAppliARelancer &= IIf(sAppliARelancer.Length = 0, "", ",") & sExe
            End If
        Next
        ' Quotes keep the list a single command-line argument for TSMaj.exe; "Aucune" is the
        ' sentinel the rest of the module searches for with Contains.
        If sAppliARelancer.Length = 0 Then sAppliARelancer = "Aucune"
        sAppliARelancer = """" & sAppliARelancer & """"
        ' Must be wired before any worker starts so a cancel click during the first search is
        ' seen.
        AddHandler fAvancement.Annuler, AddressOf Annuler

        ' In silent mode the form stays hidden until an update is found or VerifModeSilencieux
        ' reveals it.
        If Not bModeSilencieux Then fAvancement.Show()

        ' Every Throw below lands in the single Catch at the end of Main, which shows the message
        ' and then lets the program end normally.
        Try
            ' Je charge la config de ts
            If Not VELRELIA.Global.GlobalInit.InitGlobalConfigBasic(False) Then
                End
            End If

            'Supprimer l'ancien exe
            Try
                ' The old BIN\TSUpdate.exe is removed each run; a locked file only delays the
                ' removal.
                If System.IO.File.Exists(String.Concat(AppDir, "\BIN\TSUpdate.exe")) Then
                    System.IO.File.Delete(String.Concat(AppDir, "\BIN\TSUpdate.exe"))
                End If
            Catch
                'On ne fait rien: si le fichier est verrouillé, l'erreur est normale et on tentera de le supprimer lors de la mise à jour suivante
            End Try

            ' Je me connecte à la base pour récupérer la liste des pc 
            Dim sDbName As String = VELRELIA.Global.GlobalInit.GetDBName

            ' The connection result is kept rather than aborting, so the run can continue with the
            ' local or internet search when the database is unreachable.
            bIsBddJoignable = VELRELIA.Global.GlobalInit.InitConnexionBDD(ConfigTS.Value("sIpServerBDD"), ConfigTS.Value("sPortServerBDD"), False, sDbName, False)

            ' The log sits in AppDir. The first write below passes append False, so each run
            ' starts a fresh log.
            sLogFile = String.Concat(AppDir, "\TSVersion.log")
            EcritLog("*****************", True, False)
            EcritLog("Début de TSVersion", True, True)

            ' Extraction des fichier vidéos dans le répertoire temp
            Dim asm As Assembly = Assembly.GetExecutingAssembly()

            ' The three embedded animations are copied into AppDir\Temp for the progress form. A
            ' failure here is only logged and does not stop the update.
            Try
                Dim sTempRepertory As String = System.IO.Path.Combine(VELRELIA.Global.Variables.AppDir, "Temp")
                If Not System.IO.Directory.Exists(sTempRepertory) Then
                    System.IO.Directory.CreateDirectory(sTempRepertory)
                End If

                Dim inStream As Stream = asm.GetManifestResourceStream("VELRELIA.TSVersion.search.avi")
                Dim FoutStream As New FileStream(System.IO.Path.Combine(sTempRepertory, "search.avi"), FileMode.Create)
                Dim binFOutput As New BinaryWriter(FoutStream)
                Dim b As Byte
                ' The Finally closes the output file whether the copy ends normally or by an
                ' exception, so the partly written animation is not left locked.
                Try
                    b = CByte(inStream.ReadByte())
                    Do While b <> -1
                        binFOutput.Write(b)
                        b = CByte(inStream.ReadByte())
                    Loop
                Catch ex As Exception
                Finally
                    FoutStream.Close()
                End Try

                Dim inStream2 As Stream = asm.GetManifestResourceStream("VELRELIA.TSVersion.download.avi")
                Dim FoutStream2 As New FileStream(System.IO.Path.Combine(sTempRepertory, "download.avi"), FileMode.Create)
                Dim binFOutput2 As New BinaryWriter(FoutStream2)
                Dim b2 As Byte
                Try
                    b2 = CByte(inStream2.ReadByte())
                    Do While b2 <> -1
                        binFOutput2.Write(b2)
                        b2 = CByte(inStream2.ReadByte())
                    Loop
                Catch ex As Exception
                Finally
                    FoutStream2.Close()
                End Try

                Dim inStream3 As Stream = asm.GetManifestResourceStream("VELRELIA.TSVersion.downloadweb.avi")
                Dim FoutStream3 As New FileStream(System.IO.Path.Combine(sTempRepertory, "downloadweb.avi"), FileMode.Create)
                Dim binFOutput3 As New BinaryWriter(FoutStream3)
                Dim b3 As Byte
                Try
                    b3 = CByte(inStream3.ReadByte())
                    Do While b3 <> -1
                        binFOutput3.Write(b3)
                        b3 = CByte(inStream3.ReadByte())
                    Loop
                Catch ex As Exception
                Finally
                    FoutStream3.Close()
                End Try
                EcritLog("Fichiers vidéos extraits correctement", True, True)
            Catch ex As Exception
                EcritLog("Erreur lors de l'extraction des fichiers vidéos (pas bloquant)", True, True)
            End Try

            ' The search mode must be settled before sendMsg is created and before the search
            ' thread reads bInterrogerInternet and bInterrogerPatch.
            fAvancement.SetText("Choix de la méthode de mise à jour")
            'Choix de ce que l'on doit interroger
            TrouverQuoiInterroger(sMdpInternetFourniEnChaineDeCommande)
            ' The remote-messaging object is created here, before any worker that calls it starts.
            sendMsg = New Remote

            ' Je récupère la version et le nom du pc le + récent d'un autre Pc
            fAvancement.SetText("Recherche d'une version plus récente")
            EcritLog("Debut - RecupVersionEtNomPcPlusRecent", True, True)
            ' Each long step follows this pattern: a worker thread does the work, Main spins on
            ' DoEvents to keep the form responsive, and the loop exits either when the thread ends
            ' or as soon as cancel is requested.
            Dim tRecupVersionEtNomPcPlusRecent As New Threading.Thread(AddressOf RecupVersionEtNomPcPlusRecent)
            tRecupVersionEtNomPcPlusRecent.Start()
            Do While tRecupVersionEtNomPcPlusRecent.IsAlive AndAlso Not _bAnnuler
                Application.DoEvents()
                If bModeSilencieux Then VerifModeSilencieux()
            Loop
            ' A failure inside the worker is turned into an exception here so the common Catch
            ' reports it.
            If sExceptionMessage.Length > 0 Then
                Throw New Exception("Recherche de mise à jour de LorbeVo impossible." & vbCrLf & sExceptionMessage)
            End If
            If _bAnnuler Then
                Throw New Exception("Recherche de mise à jour annulée")
            End If

            EcritLog("Fin   - RecupVersionEtNomPcPlusRecent", True, True)

            ' A non-empty name means a newer source was found; otherwise only the patch search, if
            ' enabled, remains.
            If sNomPcPlusRecent.Length > 0 Then
                ' In silent mode the user is told through a popup sent to this same machine. The
                ' form then appears minimized and silent mode ends, so later dialogs are shown.
                If bModeSilencieux Then
                    ' On n'affichera qu'un message popup
                    sendMsg.NomPcDistant = My.Computer.Name
                    ' Underscores in the PC name are shown as spaces. The site marker is shown as
                    ' "internet" instead of the address.
                    sendMsg.SendPopup("LorbeVo télécharge une version plus récente depuis " & IIf(sNomPcPlusRecent.CompareTo(SITE_INTERNET) = 0, "internet", "l'ordinateur '" & sNomPcPlusRecent.Replace("_", " ") & "'") & vbCrLf & "Un message vous avertira lorsque le téléchargement sera terminé.", 10)

                    fAvancement.Show()
                    fAvancement.WindowState = FormWindowState.Minimized
                    bModeSilencieux = False
                End If

                ' Je récupère les fichiers avec un version + récente depuis un autre pc
                iNbFichiersTelecharges = 0
                ' Branch on where the newest version lives: the FTP site gives a full install
                ' package, and any other value is a PC name.
                If sNomPcPlusRecent.CompareTo(SITE_INTERNET) = 0 Then
                    EcritLog("Debut TelechargerInstallDepuisInternet sur le site internet ...", True, True)
                    Dim tTelechargerInstallDepuisInternet As New Threading.Thread(AddressOf TelechargerInstallDepuisInternet)
                    tTelechargerInstallDepuisInternet.Start()
                    Do While tTelechargerInstallDepuisInternet.IsAlive AndAlso Not _bAnnuler
                        Application.DoEvents()
                    Loop
                    fAvancement.MasquerTempsRestant()
                    If _bAnnuler Then
                        Throw New Exception("Téléchargement de la mise à jour annulé")
                    End If
                    EcritLog("Fin TelechargerInstallDepuisInternet", True, True)
                    ' -1 means the download routine already showed and logged its error; throwing
                    ' here adds the generic "will be offered again" message.
                    If iNbFichiersTelecharges = -1 Then
                        Throw New Exception("La mise à jour a échoué !" & vbCrLf & "Elle sera à nouveau proposée au prochain lancement d'une application LorbeVo.")
                    ElseIf iNbFichiersTelecharges > 0 Then
                        EcritLog(CStr(iNbFichiersTelecharges) & " fichiers téléchargés ", True, True)
                        Dim ContinuerInstall As Boolean = True
                        ' Confirmation is only asked when other applications are running and will
                        ' be relaunched; with "Aucune" the installation goes ahead directly.
                        If Not sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
                            Dim mbInstalNV As New MessageBox
                            ' This box is given a TimeBeforeClose of 0, unlike the later install
                            ' prompt that uses 10.
                            mbInstalNV.TimeBeforeClose = 0
                            Dim dr As DialogResult = mbInstalNV.Show("Une nouvelle version de LorbeVo a été téléchargée et va maintenant s'installer." & vbCrLf & vbCrLf & "Voulez-vous continuer l'installation ?", "LorbeVo", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                            If dr <> Windows.Forms.DialogResult.Yes Then ContinuerInstall = False
                        End If
                        If _bAnnuler Then
                            Throw New Exception("Installation de la nouvelle version annulée")
                        ElseIf ContinuerInstall Then
                            ' Install_V3.zip must have arrived in sRepertoireTemporaire before
                            ' extraction. Setup.exe must then appear after extraction, otherwise
                            ' the run fails with an explicit message.
                            If System.IO.File.Exists(String.Concat(sRepertoireTemporaire, "\Install_V3.zip")) Then
                                EcritLog("Debut DecompressionInstall ...", True, True)
                                ' DecompressionInstall ends quietly on error, so the presence of
                                ' Setup.exe checked below is what reveals whether extraction
                                ' worked.
                                Dim tDecompressionInstall As New Threading.Thread(AddressOf DecompressionInstall)
                                tDecompressionInstall.Start()
                                Do While tDecompressionInstall.IsAlive AndAlso Not _bAnnuler
                                    Application.DoEvents()
                                Loop
                                fAvancement.MasquerTempsRestant()
                                If _bAnnuler Then
                                    Throw New Exception("Décompression du paquet d'installation annulé")
                                End If
                                EcritLog("Fin DecompressionInstall", True, True)
                                If System.IO.File.Exists(String.Concat(sRepertoireTemporaire, "\Setup.exe")) Then
                                    EcritLog("Lancement de Setup.exe...", True, True)
                                    ' Setup.exe is launched from the extracted folder, and this
                                    ' process then reaches End without waiting for it.
                                    Environnement.Environnement.RunAppli(String.Concat(sRepertoireTemporaire, "\Setup.exe"))
                                    EcritLog("Ok", False, True)
                                Else
                                    EcritLog("*** SETUP.EXE MANQUANT : INSTALLATION IMPOSSIBLE ***", True, True)
                                    Throw New Exception("Le site internet propose une nouvelle version de LorbeVo (v" & sVersionPlusRecente & ") mais ne le paquet d'installation ne contient pas le fichier nécessaire : Setup.exe")
                                End If
                            Else
                                EcritLog("*** Install_V3.zip MANQUANT : INSTALLATION IMPOSSIBLE ***", True, True)
                                Throw New Exception("Le site internet propose une nouvelle version de LorbeVo (v" & sVersionPlusRecente & ") mais ne propose pas le paquet d'installation : Install_V3.zip")
                            End If

                        End If
                    Else
                        ' A zero count means no file was fetched. The winning stamp is saved to
                        ' VersionTS.txt so the next comparison starts from it, and the run reports
                        ' that the version is current.
                        bNeedRestart = True

                        ' Pas de  fichiers avec une version + récente 
                        Dim fichier As String = String.Concat(AppDir, "\BIN\VersionTS.txt")
                        ' The file is overwritten. Line one is a fixed warning text and line two
                        ' the stamp, which RecupVersionEtNomPcPlusRecent reads back with CLng.
                        Dim swVersion As New StreamWriter(fichier, False)
                        swVersion.WriteLine("Date de dernière mise à jour (ne surtout pas modifier cette valeur ou supprimer ce fichier)")
                        swVersion.WriteLine(lDateUpdateTSPlusRecent.ToString)
                        swVersion.Close()
                    End If
                Else
                    ' La version locale est en V3, on ne permet pas le passage en V4 sans installation...
                    If sVersionLocale IsNot Nothing AndAlso sVersionLocale.StartsWith("3") AndAlso sVersionPlusRecente IsNot Nothing AndAlso sVersionPlusRecente.StartsWith("4") Then
                        EcritLog("Le passage de la version " & sVersionLocale & " à une version 4 doit se faire en passant par l'installation proposée au lancement de LorbeVo.", True, True)
                        If Not bModeSilencieux Then
                            Dim mbVersionInstall As New MessageBox
                            mbVersionInstall.TimeBeforeClose = 5
                            mbVersionInstall.Show("Le passage de la version 3 à la version 4 doit se faire en passant par l'installation proposée au lancement de LorbeVo.", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If
                    Else
                        ' Remote calls in the next two routines target the PC chosen during the
                        ' search.
                        sendMsg.NomPcDistant = sNomPcPlusRecent
                        ' isTeamBox is only set when that PC won on an equal version with a higher
                        ' stamp, so a PC that won on a strictly newer version goes through the
                        ' file-list path.
                        If isTeamBox Then
                            EcritLog("Debut TelechargerPatchDepuisTeamBox ...", True, True)
                            Dim tTelechargerPatchDepuisTeamBox As New Threading.Thread(AddressOf TelechargerPatchDepuisTeamBox)
                            tTelechargerPatchDepuisTeamBox.Start()
                            Do While tTelechargerPatchDepuisTeamBox.IsAlive AndAlso Not _bAnnuler
                                Application.DoEvents()
                            Loop
                            fAvancement.MasquerTempsRestant()
                            If _bAnnuler Then
                                Throw New Exception("Téléchargement de la mise à jour annulé")
                            End If
                            EcritLog("Fin TelechargerPatchDepuisTeamBox", True, True)
                            ' Same outcome codes as the internet branch: -1 fails, above zero runs
                            ' Patch.exe, zero records the stamp.
                            If iNbFichiersTelecharges = -1 Then
                                Throw New Exception("La mise à jour a échoué !" & vbCrLf & "Elle sera à nouveau proposée au prochain lancement d'une application LorbeVo.")
                            ElseIf iNbFichiersTelecharges > 0 Then
                                ExecutePatch()
                            Else
                                bNeedRestart = True

                                ' Pas de  fichiers avec une version + récente 
                                Dim fichier As String = String.Concat(AppDir, "\BIN\VersionTS.txt")
                                ' Same stamp file as the other branches, rewritten so the local
                                ' stamp matches the chosen source.
                                Dim swVersion As New StreamWriter(fichier, False)
                                swVersion.WriteLine("Date de dernière mise à jour (ne surtout pas modifier cette valeur ou supprimer ce fichier)")
                                swVersion.WriteLine(lDateUpdateTSPlusRecent.ToString)
                                swVersion.Close()
                            End If
                        Else
                            EcritLog("Debut TelechargerListeFichierToUpdate sur " & sNomPcPlusRecent & "...", True, True)
                            Dim tTelechargerListeFichierToUpdate As New Threading.Thread(AddressOf TelechargerListeFichierToUpdate)
                            tTelechargerListeFichierToUpdate.Start()
                            Do While tTelechargerListeFichierToUpdate.IsAlive AndAlso Not _bAnnuler
                                Application.DoEvents()
                            Loop
                            fAvancement.MasquerTempsRestant()
                            If _bAnnuler Then
                                Throw New Exception("Téléchargement de la mise à jour annulé")
                            End If
                            EcritLog("Fin TelechargerListeFichierToUpdate", True, True)
                            If iNbFichiersTelecharges = -1 Then
                                Throw New Exception("La mise à jour a échoué !" & vbCrLf & "Elle sera à nouveau proposée au prochain lancement d'une application LorbeVo.")
                            ElseIf iNbFichiersTelecharges > 0 Then
                                EcritLog(CStr(iNbFichiersTelecharges) & " fichiers téléchargés ", True, True)
                                Dim ContinuerInstall As Boolean = True
                                ' As in the install branch, confirmation is only requested when
                                ' applications will be relaunched.
                                If Not sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
                                    Dim mbInstalMAJ As New MessageBox
                                    mbInstalMAJ.TimeBeforeClose = 10
                                    Dim dr As DialogResult = mbInstalMAJ.Show("Une nouvelle version de LorbeVo a été téléchargée et va maintenant s'installer automatiquement." & vbCrLf & vbCrLf & "Voulez-vous continuer l'installation ?", "LorbeVo", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                                    If dr <> Windows.Forms.DialogResult.Yes Then ContinuerInstall = False
                                End If

                                If _bAnnuler Then
                                    Throw New Exception("Installation de la mise à jour annulée")
                                ElseIf ContinuerInstall Then
                                    EcritLog("Lancement de TSMaj...", True, True)
                                    ' TSMaj.exe runs from the downloaded BIN folder and receives,
                                    ' in order, the quoted download folder, the quoted AppDir, the
                                    ' quoted backup folder, the winning stamp and the quoted
                                    ' relaunch list.
                                    Environnement.Environnement.RunAppli(String.Concat(sRepertoireTemporaire, "\BIN\TSMaj.exe"), " " & """" & sRepertoireTemporaire & """" & " " & """" & AppDir & """" & " " & """" & sRepertoireBackup & """ " & lDateUpdateTSPlusRecent.ToString & " " & sAppliARelancer)
                                    EcritLog("Ok", False, True)
                                End If
                            Else
                                bNeedRestart = True

                                ' Pas de  fichiers avec une version + récente 
                                Dim fichier As String = String.Concat(AppDir, "\BIN\VersionTS.txt")
                                ' Writes the current stamp when the file-list download fetched
                                ' nothing.
                                Dim swVersion As New StreamWriter(fichier, False)
                                swVersion.WriteLine("Date de dernière mise à jour (ne surtout pas modifier cette valeur ou supprimer ce fichier)")
                                swVersion.WriteLine(lDateUpdateTSPlusRecent.ToString)
                                swVersion.Close()
                            End If
                        End If
                    End If
                End If
            ElseIf bInterrogerPatch Then
                EcritLog("Debut - CherchePatchInternet", True, True)
                Dim tCherchePatchInternet As New Threading.Thread(AddressOf CherchePatchInternet)
                tCherchePatchInternet.Start()
                Do While tCherchePatchInternet.IsAlive AndAlso Not _bAnnuler
                    Application.DoEvents()
                    If bModeSilencieux Then VerifModeSilencieux()
                Loop
                If sExceptionMessage.Length > 0 Then
                    Throw New Exception("Recherche de mise à jour de LorbeVo impossible." & vbCrLf & sExceptionMessage)
                End If
                If _bAnnuler Then
                    Throw New Exception("Recherche de mise à jour annulée")
                End If
                EcritLog("Fin   - CherchePatchInternet", True, True)

                ' Je récupère les fichiers avec un version + récente depuis un autre pc
                iNbFichiersTelecharges = 0
                ' When no newer patch stamp was found, the name is still empty, no download runs
                ' and the count stays 0, leading to the "already current" outcome below.
                If sNomPcPlusRecent.CompareTo(PATCH_INTERNET) = 0 Then
                    EcritLog("Debut TelechargerPatchDepuisInternet sur le site internet ...", True, True)
                    Dim tTelechargerPatchDepuisInternet As New Threading.Thread(AddressOf TelechargerPatchDepuisInternet)
                    tTelechargerPatchDepuisInternet.Start()
                    Do While tTelechargerPatchDepuisInternet.IsAlive AndAlso Not _bAnnuler
                        Application.DoEvents()
                    Loop
                    fAvancement.MasquerTempsRestant()
                    If _bAnnuler Then
                        Throw New Exception("Téléchargement de la mise à jour annulé")
                    End If
                    EcritLog("Fin TelechargerPatchDepuisInternet", True, True)
                End If
                If iNbFichiersTelecharges = -1 Then
                    Throw New Exception("La mise à jour a échoué !" & vbCrLf & "Elle sera à nouveau proposée au prochain lancement d'une application LorbeVo.")
                ElseIf iNbFichiersTelecharges > 0 Then
                    ExecutePatch()
                Else
                    bNeedRestart = True

                    ' Pas de  fichiers avec une version + récente 
                    Dim fichier As String = String.Concat(AppDir, "\BIN\VersionTS.txt")
                    ' Records the stamp when the patch search found nothing newer, keeping the
                    ' file in step with the value just compared.
                    Dim swVersion As New StreamWriter(fichier, False)
                    swVersion.WriteLine("Date de dernière mise à jour (ne surtout pas modifier cette valeur ou supprimer ce fichier)")
                    swVersion.WriteLine(lDateUpdateTSPlusRecent.ToString)
                    swVersion.Close()
                End If
            End If

            ' bNeedRestart is set only on the paths where nothing was downloaded; despite its name
            ' it triggers the "latest version" message.
            If bNeedRestart Then
                EcritLog("Ce PC utilise déjà la dernière version", True, True)
                ' Ce pc utilise déjà la dernière version
                ' Il n'y a rien a faire !
                If Not bModeSilencieux Then
                    ' With no applications to relaunch a standard modal box is shown; otherwise
                    ' the MessageBox type with a TimeBeforeClose of 10 is used.
                    If sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
                        System.Windows.Forms.MessageBox.Show("Vous avez la dernière mise à jour en date.", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Dim mbAquote As New MessageBox
                        mbAquote.TimeBeforeClose = 10
                        mbAquote.Show("Vous avez la dernière mise à jour en date.", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                ElseIf sNomPcPlusRecent.Length > 0 Then
                    sendMsg.NomPcDistant = My.Computer.Name
                    sendMsg.SendPopup("Vous avez la dernière mise à jour en date.", 10)
                End If
            End If

        Catch ex As Exception
            ' Cancellation is logged separately. The message of the exception thrown after the
            ' cancel check is still shown to the user.
            If _bAnnuler Then
                EcritLog("### Annulation demandée par l'utilisateur ###", True, True)
            End If
            System.Windows.Forms.MessageBox.Show(ex.Message, "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' End terminates the process, including any worker thread still running after a cancel.
        EcritLog("Fin de TSVersion", True, True)
        EcritLog("***********************", True, True)
        End
    End Sub

    ''' <summary>
    ''' Shared by the TeamBox and internet patch paths. It relies on sRepertoireTemporaire having
    ''' been set by the download routine to the folder holding Patch.exe.
    ''' </summary>
    Private Sub ExecutePatch()
        EcritLog(CStr(iNbFichiersTelecharges) & " fichiers téléchargés ", True, True)
        Dim ContinuerInstall As Boolean = True
        If Not sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
            Dim mbInstalMAJ As New MessageBox
            mbInstalMAJ.TimeBeforeClose = 10
            Dim dr As DialogResult = mbInstalMAJ.Show("Une nouvelle version de LorbeVo a été téléchargée et va maintenant s'installer automatiquement." & vbCrLf & vbCrLf & "Voulez-vous continuer l'installation ?", "LorbeVo", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If dr <> Windows.Forms.DialogResult.Yes Then ContinuerInstall = False
        End If

        ' A cancel during the prompt throws, and Main's Catch reports it; a "No" answer simply
        ' skips the launch without error.
        If _bAnnuler Then
            Throw New Exception("Installation de la mise à jour annulée")
        ElseIf ContinuerInstall Then
            EcritLog("Lancement de Patch.exe...", True, True)
            Environnement.Environnement.RunAppli(String.Concat(sRepertoireTemporaire, "\Patch.exe"))
            EcritLog("Ok", False, True)
        End If
    End Sub

    ''' <summary>
    ''' Settles the two search flags from configuration, the command line and, when interactive, the
    ''' user's choice in frmModeUpdate. In every case shown, a true bInterrogerInternet ends with
    ''' bInterrogerPatch true as well.
    ''' </summary>
    Private Sub TrouverQuoiInterroger(ByVal sMdpInternetFourniEnChaineDeCommande As String)

        EcritLog("Choix du mode de Recherche : ", True, True)
        'Si l'intallation est configurée pour pouvoir interroger internet, on le fait, pas de question.
        If txtMdpMajNet <> "" AndAlso ConfigTS.Value("bCheckUpdateInternet", False) Then
            bInterrogerInternet = True
        ElseIf bModeHYPER AndAlso sMdpInternetFourniEnChaineDeCommande.CompareTo(VELRELIA.Passe.Secret.MDP_INTERNET) = 0 Then
            txtMdpMajNet = sMdpInternetFourniEnChaineDeCommande
            bInterrogerInternet = True
        End If

        ' HYPER mode alone enables the patch search even when no valid password was given.
        bInterrogerPatch = bModeHYPER OrElse bInterrogerInternet

        ' The mode dialog is skipped in silent mode and when the internet search is already
        ' enabled.
        If Not bModeSilencieux AndAlso Not bInterrogerInternet Then

            Dim frmUpdate As New frmModeUpdate
            frmUpdate.ShowDialog()
            ' The password is reloaded from configuration after the dialog, which may have stored
            ' one there.
            txtMdpMajNet = ConfigTS.Value("sMdpMajNet", "")
            ' A TypeChoisi value other than Patch or Internet leaves the flags as they were
            ' computed above.
            Select Case frmUpdate.TypeChoisi
                Case frmModeUpdate.TypeRecherche.Patch
                    bInterrogerInternet = False
                    bInterrogerPatch = True
                Case frmModeUpdate.TypeRecherche.Internet
                    ' Si les modes hyper ont bien été vérifié on tentera une mise à jour par internet
                    If VELRELIA.Passe.Hyper.IsHyperOk Then
                        txtMdpMajNet = VELRELIA.Passe.Secret.MDP_INTERNET
                        bInterrogerInternet = True
                    ElseIf Not bModeSilencieux Then
                        If sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
                            System.Windows.Forms.MessageBox.Show("La recherche de mise à jour va se poursuivre mais sans interroger la version disponible sur internet.", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            Dim mbAquote As New MessageBox
                            mbAquote.TimeBeforeClose = 5
                            mbAquote.Show("La recherche de mise à jour va se poursuivre mais sans interroger la version disponible sur internet.", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                    bInterrogerPatch = True
            End Select
        End If

        ' The log line reflects the final flags, e.g. "Local + Patch" when only bInterrogerPatch
        ' is true.
        If bInterrogerInternet Then
            EcritLog("Local + Internet + Patch", False, True)
        ElseIf bInterrogerPatch Then
            EcritLog("Local + Patch", False, True)
        Else
            EcritLog("Local Uniquement", False, True)
        End If

    End Sub

    ''' <summary>
    ''' Worker that finds the newest available version. It starts from the local TS.exe version and
    ''' the VersionTS.txt stamp, then compares each PC in the database and, if enabled, the web
    ''' service. The winner is left in sNomPcPlusRecent, sVersionPlusRecente,
    ''' lDateUpdateTSPlusRecent and isTeamBox, and unexpected errors go to sExceptionMessage.
    ''' </summary>
    Private Sub RecupVersionEtNomPcPlusRecent()

        sExceptionMessage = ""

        Try
            ' Je récupère dans la config de ts la version de Ts
            If System.IO.File.Exists(AppDir & "\Bin\TS.exe") Then
                sVersionPlusRecente = VELRELIA.IO.File.GetVersion(AppDir & "\Bin\TS.exe")
            Else
                sVersionPlusRecente = "0.0.0"
            End If
            ' The first line is the warning header and is skipped; the second must convert with
            ' CLng, otherwise the outer Catch stores the error for Main.
            If System.IO.File.Exists(AppDir & "\BIN\VersionTS.txt") Then
                Dim reader As StreamReader = New StreamReader(AppDir & "\BIN\VersionTS.txt")
                reader.ReadLine()
                Dim sUpdateDateTs As String = reader.ReadLine()
                reader.Close()
                lDateUpdateTSPlusRecent = CLng(sUpdateDateTs)
            Else
                lDateUpdateTSPlusRecent = 0
            End If

            EcritLog("Version locale : " & sVersionPlusRecente & "(VersionTS.txt:" & lDateUpdateTSPlusRecent & ")", True, True)
            sVersionLocale = sVersionPlusRecente

            Dim ds As New DataSet
            Dim iNbPc As Integer = 0

            'Ajout pour mise à jour forcée par serveur 
            If bIsBddJoignable AndAlso Not bInterrogerPatch Then
                Dim sSelectPc As String = "SELECT Pc_Nom, Pc_Box "
                sSelectPc &= "FROM ZZZ_Pc "
                sSelectPc &= "WHERE Pc_Nom <> '' "
                ' Rows with Pc_Box true come first, then by name. Ties do not replace the current
                ' winner, so an earlier PC keeps precedence on equal version and stamp.
                sSelectPc &= "ORDER BY (CASE WHEN Pc_Box THEN 1 ELSE 2 END ) ASC , Pc_Nom "
                If Not BDD.ExecuteSelect(sSelectPc, "NomPc", ds) Then
                    System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Leaving here keeps sExceptionMessage empty, so Main treats the run as
                    ' "nothing newer found" after the error box.
                    Exit Sub
                Else
                    iNbPc = ds.Tables("NomPc").Rows.Count ' Nbre de Pc de la base
                End If
            End If

            Dim sNomPcEnCours As String = ""
            Dim sVersionPcEnCours As String = String.Empty
            Dim lDateUpdateTSPcEnCours As Long
            Dim ligne As DataRow
            ' One extra progress step is reserved for the internet query; e.g. 0 PCs with internet
            ' gives a bar of 1 step.
            If bInterrogerInternet Then
                fAvancement.InitProgressBar(iNbPc + 1, CommonControls.AnimationType.CircleRadar)
            Else
                fAvancement.InitProgressBar(iNbPc, CommonControls.AnimationType.CircleRadar)
            End If

            If iNbPc > 0 Then
                For Each ligne In ds.Tables("NomPc").Rows
                    sNomPcEnCours = CStr(ligne.Item("Pc_Nom"))
                    fAvancement.SetText2("Interrogation de l'ordinateur '" & sNomPcEnCours & "'")
                    sendMsg.NomPcDistant = sNomPcEnCours
                    sVersionPcEnCours = String.Empty
                    EcritLog("Version sur '" & sNomPcEnCours & "': ", True, True)
                    ' VersionTS fills sVersionPcEnCours by reference; if the call leaves it empty,
                    ' neither comparison below selects this PC.
                    sendMsg.VersionTS(sVersionPcEnCours)
                    EcritLog(sVersionPcEnCours, False, True)
                    'Version en VersionPc est supérieure => on test le numéro d'update
                    If VELRELIA.Conversion.Convert.IsVersion1PlusRecente(sVersionPcEnCours, sVersionPlusRecente) Then
                        sendMsg.NumUpdateTS(lDateUpdateTSPlusRecent)
                        sVersionPlusRecente = sVersionPcEnCours
                        sNomPcPlusRecent = sNomPcEnCours
                    Else
                        ' Si la version est la meme on vérifie le numéro d'update
                        If sVersionPcEnCours = sVersionPlusRecente Then
                            lDateUpdateTSPcEnCours = 0
                            EcritLog(" (VersionTS : ", False, True)
                            sendMsg.NumUpdateTS(lDateUpdateTSPcEnCours)
                            EcritLog(lDateUpdateTSPcEnCours & ")", False, True)
                            If lDateUpdateTSPcEnCours > lDateUpdateTSPlusRecent Then
                                sVersionPlusRecente = sVersionPcEnCours
                                sNomPcPlusRecent = sNomPcEnCours
                                lDateUpdateTSPlusRecent = lDateUpdateTSPcEnCours
                                isTeamBox = CBool(ligne.Item("Pc_Box"))
                            End If
                        End If
                    End If
                    ' Cancellation is checked once per PC, after its query completes.
                    If _bAnnuler Then
                        Exit Sub
                    Else
                        fAvancement.StepProgressBar()
                    End If
                Next
            End If

            If bInterrogerInternet Then
                Try
                    fAvancement.SetText2("Interrogation du site Internet")
                    ' A wrong password only produces a message, not an exception, so the search
                    ' ends with the PC results alone.
                    If txtMdpMajNet.CompareTo(VELRELIA.Passe.Secret.MDP_INTERNET) <> 0 Then
                        If Not bModeSilencieux Then
                            If sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
                                System.Windows.Forms.MessageBox.Show("Mise à jour par internet impossible" & vbCrLf & "Mot de passe fourni incorrect.", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                Dim mbInternet As New MessageBox
                                mbInternet.TimeBeforeClose = 10
                                mbInternet.Show("Mise à jour par internet impossible" & vbCrLf & "Mot de passe fourni incorrect.", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                        End If
                    Else
                        ' The client number comes from the establishment with the lowest Etab_Id;
                        ' it stays 0 when the value is not numeric.
                        Dim sSelectPc As String = "  SELECT EtabInfos_Code_2p5 "
                        sSelectPc &= " FROM TSF_Etab "
                        sSelectPc &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
                        sSelectPc &= " ORDER BY Etab_Id ASC "

                        ds = New DataSet()
                        If Not BDD.ExecuteSelect(sSelectPc, "NumClient", ds) Then
                            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        Else
                            If ds.Tables("NumcLient").Rows.Count > 0 Then
                                Dim numclient As Integer = 0
                                If IsNumeric(ds.Tables("NumcLient").Rows(0).Item("EtabInfos_Code_2p5")) Then
                                    numclient = CInt(ds.Tables("NumcLient").Rows(0).Item("EtabInfos_Code_2p5"))
                                End If
                                EcritLog("Version sur INTERNET : ", True, True)

                                sVersionPcEnCours = VELRELIA.Web.WebServiceTS.GetInstallVersionTS(txtMdpMajNet, CInt(numclient))
                                EcritLog(sVersionPcEnCours, False, True)

                                If _bAnnuler Then
                                    Exit Sub
                                Else
                                    ' Replies starting with "Erreur" mean no version; only "Erreur
                                    ' BlackList" is reported to the user, and other error replies
                                    ' are merely logged.
                                    If sVersionPcEnCours.StartsWith("Erreur") Then
                                        If sVersionPcEnCours.CompareTo("Erreur BlackList") = 0 Then
                                            If sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
                                                System.Windows.Forms.MessageBox.Show("Mise à jour par internet impossible" & vbCrLf & "Vous n'êtes plus sous contrat de maintenance." & vbCrLf & vbCrLf & "Vous pouvez contacter VELRELIA au 01.23.45.67.89", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Else
                                                Dim mbInternet As New MessageBox
                                                mbInternet.TimeBeforeClose = 30
                                                mbInternet.Show("Mise à jour par internet impossible" & vbCrLf & "Vous n'êtes plus sous contrat de maintenance." & vbCrLf & vbCrLf & "Vous pouvez contacter VELRELIA au 01.23.45.67.89", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End If
                                        End If
                                    Else
                                        ' The reply has the form version*stamp; e.g. "4.1.0*1300"
                                        ' gives stamp 1300 and version "4.1.0". Without "*", the
                                        ' stamp parse fails and leaves 0, and the version is kept
                                        ' whole.
                                        Dim lDateInternet As Long = 0
                                        Try
                                            lDateInternet = CLng(sVersionPcEnCours.Substring(sVersionPcEnCours.IndexOf("*") + 1))
                                        Catch ex As Exception
                                            'on ne fait rien : reprise normale de la V3
                                        End Try
                                        Try
                                            sVersionPcEnCours = sVersionPcEnCours.Substring(0, sVersionPcEnCours.IndexOf("*"))
                                        Catch ex As Exception
                                            'on ne fait rien : reprise normale de la V3
                                        End Try
                                        'Si on a obtenu une version normale
                                        'Si la version est superieure -> on prend
                                        If VELRELIA.Conversion.Convert.IsVersion1PlusRecente(sVersionPcEnCours, sVersionPlusRecente) Then
                                            EcritLog(" (VersionTS : ", False, True)
                                            lDateUpdateTSPlusRecent = lDateInternet
                                            EcritLog(lDateUpdateTSPlusRecent & ")", False, True)
                                            sVersionPlusRecente = sVersionPcEnCours
                                            sNomPcPlusRecent = SITE_INTERNET
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If _bAnnuler Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    fAvancement.SetText2("Interrogation du site Internet - Erreur")
                    If Not bModeSilencieux Then
                        Dim mbInternet As New MessageBox
                        mbInternet.TimeBeforeClose = 5
                        mbInternet.Show("Erreur lors de la recherche de mise à jour sur internet.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        sendMsg.NomPcDistant = My.Computer.Name
                        sendMsg.SendPopup("Erreur lors de la recherche de mise à jour sur internet.", 3)
                    End If

                End Try
                fAvancement.StepProgressBar()
            End If

        Catch ex As Exception
            ' Any other failure, such as an unreadable VersionTS.txt, is handed to Main, which
            ' aborts the run with this message.
            sExceptionMessage = ex.Message
        End Try

        fAvancement.MasquerTempsRestant()
    End Sub

    ''' <summary>
    ''' Worker for the PC-to-PC update. It empties AppDir\Update\&lt;version&gt; and fetches
    ''' TSMaj.exe into its BIN folder. It then downloads every file listed by ListeFichierToUpdate
    ''' from the chosen PC into matching subfolders, ready for TSMaj.exe to copy into AppDir. It
    ''' ends with iNbFichiersTelecharges holding the file count, or -1 on error.
    ''' </summary>
    Private Sub TelechargerListeFichierToUpdate()

        sExceptionMessage = ""
        iNbFichiersTelecharges = 0

        ' The folder name includes the target version, so downloads for different versions do not
        ' mix; the backup path is only handed on to TSMaj.exe.
        sRepertoireTemporaire = AppDir & "\Update\" & sVersionPlusRecente
        sRepertoireBackup = AppDir & "\Update\Backup"
        Try
            ' Any leftover content from an earlier attempt is removed so the folder holds only
            ' this version's files.
            If System.IO.Directory.Exists(sRepertoireTemporaire) Then
                EcritLog("Suppression du répertoire : " & sRepertoireTemporaire, True, True)
                ' J'efface tout le répertoire Update
                My.Computer.FileSystem.DeleteDirectory(sRepertoireTemporaire, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            System.IO.Directory.CreateDirectory(sRepertoireTemporaire)

            ' Déclaration des variables
            Dim sFullPathLocal As String = String.Empty
            Dim sAppendFMSLocal As String = String.Empty
            Dim sFullPathDistant As String = String.Empty
            Dim sAppendFMSGlobal As String
            Dim ListeFichierAUpdater As New VELRELIA.Global.ListeFichierToUpdate
            Dim ListeFichierPlusRecent As New ArrayList
            Dim fichierInfo As VELRELIA.ClientWinSock.FileInfo

            Dim sDirVELRELIA As String = String.Empty

            EcritLog("Récupération du répertoire distant: ", True, True)
            ' The remote PC reports its own installation folder, which prefixes every remote path
            ' below.
            If sendMsg.GetDirVELRELIA(sDirVELRELIA) = False Then
                EcritLog("Echec", False, True)
                Throw New Exception("Erreur de récupération du répertoire VELRELIA distant sur " & sendMsg.NomPcDistant)
            End If
            EcritLog("Ok", False, True)

            If Not System.IO.Directory.Exists(sRepertoireTemporaire & "\BIN\") Then
                System.IO.Directory.CreateDirectory(sRepertoireTemporaire & "\BIN\")
            End If

            EcritLog("Récupération du TSMaj.exe distant: ", True, True)
            fAvancement.SetText("Téléchargement de la version " & sVersionPlusRecente & " (" & lDateUpdateTSPlusRecent & ") " & "(depuis l'ordinateur '" & sNomPcPlusRecent & "')")
            fAvancement.SetText2("Récupération de l'outil d'installation de la nouvelle version")
            ' TSMaj.exe is mandatory because Main launches it from this download folder; without
            ' it the update stops before any other file is fetched.
            If sendMsg.DownloadFile(sDirVELRELIA & "\BIN\TSMaj.exe", sRepertoireTemporaire & "\BIN\TSMaj.exe") = False Then
                EcritLog("Echec", False, True)
                Throw New Exception("L'ordinateur """ & sendMsg.NomPcDistant & """ propose une mise à jour de LorbeVo mais ne dispose pas du fichier nécessaire : " & sDirVELRELIA & "\BIN\TSMaj.exe")
            End If
            EcritLog("Ok", False, True)

            Dim i As Integer = 0
            Dim nbFichier As Integer = 0
            ' First pass only counts the remote files so the progress bar can be sized; the second
            ' pass lists them again and downloads.
            For i = 0 To ListeFichierAUpdater.Count - 1
                sAppendFMSGlobal = CStr(ListeFichierAUpdater(i))
                sFullPathDistant = sDirVELRELIA & sAppendFMSGlobal
                ' Je récupère la liste des fichier du répertoire des fichier à copier (distant)
                ListeFichierPlusRecent.Clear()
                sendMsg.ListFileFiltre(sFullPathDistant, ListeFichierPlusRecent)
                ' Je met à jour le total des fichier 
                nbFichier += ListeFichierPlusRecent.Count
            Next

            If nbFichier > 0 Then
                ' J'initialise la barre d'avancement
                fAvancement.InitProgressBar(nbFichier, CommonControls.AnimationType.CounterSpin)
            End If
            For i = 0 To ListeFichierAUpdater.Count - 1
                ' J'initialise mes chemin
                sAppendFMSGlobal = CStr(ListeFichierAUpdater(i))
                sFullPathDistant = sDirVELRELIA & sAppendFMSGlobal
                ' Je récupère la liste des fichier du répertoire des fichier à copier (distant)
                ListeFichierPlusRecent.Clear()
                sendMsg.ListFileFiltre(sFullPathDistant, ListeFichierPlusRecent)
                ' Each entry is split at its last backslash to keep its folder part; e.g.
                ' "\BIN\*.dll" maps to sRepertoireTemporaire & "\BIN\".
                sFullPathLocal = AppDir & sAppendFMSGlobal.Substring(0, sAppendFMSGlobal.LastIndexOf("\"c) + 1)
                sAppendFMSLocal = sRepertoireTemporaire & sAppendFMSGlobal.Substring(0, sAppendFMSGlobal.LastIndexOf("\"c) + 1)

                For Each fichierInfo In ListeFichierPlusRecent
                    fAvancement.SetText2("Fichier : " & fichierInfo.Name)

                    ' Je créer le rep 
                    If Not System.IO.Directory.Exists(sAppendFMSLocal) Then System.IO.Directory.CreateDirectory(sAppendFMSLocal)
                    EcritLog("Téléchargement de " & fichierInfo.Name, True, True)
                    ' Any single failed file aborts the whole download with -1, so TSMaj.exe is
                    ' never launched on a partial set.
                    If Not sendMsg.DownloadFile(fichierInfo.FullName, sAppendFMSLocal & fichierInfo.Name) Then
                        EcritLog(" ... Echec", False, True)
                        Throw New Exception("Le fichier suivant n'a pu être récupéré sur l'ordinateur """ & sendMsg.NomPcDistant & """ : " & fichierInfo.FullName)
                    Else
                        ' Je modifie la date de la dernière modification
                        Try
                            ' The remote modification time is copied onto the local file; failing
                            ' to set it is ignored.
                            System.IO.File.SetLastWriteTime(sAppendFMSLocal & fichierInfo.Name, fichierInfo.LastWriteTime)
                        Catch ex As Exception
                        End Try
                        EcritLog(" ... Ok", False, True)
                        iNbFichiersTelecharges += 1
                        ' Cancelling keeps the count reached so far, but Main checks _bAnnuler
                        ' first and throws before using it.
                        If _bAnnuler Then
                            Exit Sub
                        Else
                            ' J'avance la barre d'avancement
                            fAvancement.StepProgressBar()
                        End If
                    End If
                Next
            Next
            If _bAnnuler Then
                Exit Sub
            End If
            fAvancement.SetText("Téléchargement de la version " & sVersionPlusRecente & " (" & lDateUpdateTSPlusRecent & ") " & "(depuis l'ordinateur '" & sNomPcPlusRecent & "') - Terminé")
            fAvancement.SetText2("")
        Catch ex As System.IO.IOException
            EcritLog("Erreur de Téléchargement : " & ex.Message, True, True)
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            iNbFichiersTelecharges = -1
        Catch ex As Exception
            EcritLog("Erreur de Téléchargement : " & ex.Message, True, True)
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            iNbFichiersTelecharges = -1
        End Try
    End Sub

    ''' <summary>
    ''' Retries directory creation every 200 ms until it exists. After about 5 seconds it logs and
    ''' throws, which the calling routine turns into a -1 result.
    ''' </summary>
    Private Sub CreateDir(ByVal repertoire As String)
        Dim TimeOut As Date = Date.Now.AddSeconds(5)

        While Not System.IO.Directory.Exists(repertoire)
            Thread.Sleep(200)
            System.IO.Directory.CreateDirectory(repertoire)
            If Date.Now >= TimeOut Then
                EcritLog("Création du répertoire " & repertoire, False, True)
                Throw New Exception("Erreur lors de la création du répertoire " & repertoire)
            End If
        End While

    End Sub

    ''' <summary>
    ''' Worker for the patch search. It sends the client number and the local version to the web
    ''' service and, when the returned stamp is above lDateUpdateTSPlusRecent, marks PATCH_INTERNET
    ''' as the source and adopts that stamp.
    ''' </summary>
    Private Sub CherchePatchInternet()

        sExceptionMessage = ""

        Try
            Try
                fAvancement.SetText2("Recherche d'un patch pour votre version " & sVersionPlusRecente & " sur le site Internet")

                Dim numclient As Integer = 0
                Dim sPatchInternet As String

                ' Without a database connection the client number stays 0 and the query is still
                ' sent.
                If bIsBddJoignable Then
                    Dim ds As DataSet
                    Dim sSelectPc As String = "  SELECT EtabInfos_Code_2p5 "
                    sSelectPc &= " FROM TSF_Etab "
                    sSelectPc &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
                    sSelectPc &= " ORDER BY Etab_Id ASC "

                    ds = New DataSet()
                    If Not BDD.ExecuteSelect(sSelectPc, "NumClient", ds) Then
                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Else
                        If ds.Tables("NumcLient").Rows.Count > 0 Then
                            If IsNumeric(ds.Tables("NumcLient").Rows(0).Item("EtabInfos_Code_2p5")) Then
                                numclient = CInt(ds.Tables("NumcLient").Rows(0).Item("EtabInfos_Code_2p5"))
                            End If
                        End If
                    End If
                End If

                EcritLog("Numéro du dernier Patch " & sVersionPlusRecente & " sur INTERNET : ", True, True)
                sPatchInternet = VELRELIA.Web.WebServiceTS.GetNumPatchTS(CInt(numclient), sVersionPlusRecente)
                EcritLog(sPatchInternet, False, True)

                If _bAnnuler Then
                    Exit Sub
                Else
                    ' An "Erreur" reply leaves the source empty; only "Erreur BlackList" is shown
                    ' to the user.
                    If sPatchInternet.StartsWith("Erreur") Then
                        If sPatchInternet.CompareTo("Erreur BlackList") = 0 Then
                            If sAppliARelancer.ToLower.Contains("Aucune".ToLower) Then
                                System.Windows.Forms.MessageBox.Show("Mise à jour par internet impossible" & vbCrLf & "Vous n'êtes plus sous contrat de maintenance." & vbCrLf & vbCrLf & "Vous pouvez contacter VELRELIA au 01.23.45.67.89", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                Dim mbInternet As New MessageBox
                                mbInternet.TimeBeforeClose = 30
                                mbInternet.Show("Mise à jour par internet impossible" & vbCrLf & "Vous n'êtes plus sous contrat de maintenance." & vbCrLf & vbCrLf & "Vous pouvez contacter VELRELIA au 01.23.45.67.89", "LorbeVo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    Else
                        ' A reply that is not a whole number makes CLng throw, which the inner
                        ' Catch reports as a patch search error.
                        Dim lDateInternet As Long = CLng(sPatchInternet)
                        ' e.g. local stamp 1200 and reply "1250" selects the internet patch;
                        ' "1200" or lower leaves sNomPcPlusRecent empty.
                        If lDateInternet > lDateUpdateTSPlusRecent Then
                            sNomPcPlusRecent = PATCH_INTERNET
                            lDateUpdateTSPlusRecent = lDateInternet
                        End If
                    End If
                End If

                If _bAnnuler Then
                    Exit Sub
                End If

                fAvancement.SetText2("Recherche d'un patch pour votre version " & sVersionPlusRecente & " sur le site Internet - Terminé")
            Catch ex As Exception
                fAvancement.SetText2("Recherche d'un patch pour votre version " & sVersionPlusRecente & " sur le site Internet - Erreur")
                If Not bModeSilencieux Then
                    Dim mbInternet As New MessageBox
                    mbInternet.TimeBeforeClose = 5
                    mbInternet.Show("Erreur lors de la recherche de patch sur internet.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    sendMsg.NomPcDistant = My.Computer.Name
                    sendMsg.SendPopup("Erreur lors de la recherche de patch sur internet.", 3)
                End If

            End Try
        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

        fAvancement.MasquerTempsRestant()
    End Sub

    ''' <summary>
    ''' Worker that fetches the five patch files from the FTP site into
    ''' AppDir\Update\Patch\&lt;version&gt; and counts them. Main then runs Patch.exe from that
    ''' folder through ExecutePatch.
    ''' </summary>
    Private Sub TelechargerPatchDepuisInternet()

        sExceptionMessage = ""
        iNbFichiersTelecharges = 0

        sRepertoireTemporaire = AppDir & "\Update\Patch\" & sVersionPlusRecente
        ' The remote folder is named after the local version, which is still what
        ' sVersionPlusRecente holds when the patch path is taken.
        Dim sWebPatchDir As String = "ftp://webservices.example/webservice2/" & "FTP/Patch/" & sVersionPlusRecente

        Try

            If System.IO.Directory.Exists(sRepertoireTemporaire) Then
                EcritLog("Suppression du répertoire : " & sRepertoireTemporaire, True, True)
                ' J'efface tout le répertoire Update
                My.Computer.FileSystem.DeleteDirectory(sRepertoireTemporaire, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            CreateDir(sRepertoireTemporaire)


            fAvancement.SetText("Téléchargement du patch " & CStr(lDateUpdateTSPlusRecent) & " (version " & sVersionPlusRecente & ") depuis internet")
            ' The bar uses 1000 units shared across the files. Each call gets a start value (the
            ' bar's current value) and an end value: 50, 80, 120, 140, then the maximum for
            ' Patch.zip.
            fAvancement.InitProgressBar(1000, CommonControls.AnimationType.CounterSpin)
            ' ICSharpCode.SharpZipLib.dll
            EcritLog("Récupération du ICSharpCode.SharpZipLib.dll distant: ", True, True)
            fAvancement.SetText2("Récupération de l'outil d'extraction")
            ' The extraction library is fetched first. A failure throws and yields -1, while a
            ' result other than OK or Erreur falls through without counting the file.
            Select Case ftpProgress.TelechargerFichier(sRepertoireTemporaire & "\ICSharpCode.SharpZipLib.dll", sWebPatchDir & "/ICSharpCode.SharpZipLib.dll", VELRELIA.Passe.Secret.FTP_ADMIN_USER, VELRELIA.Passe.Secret.FTP_ADMIN_PWD, fAvancement.ctrlProgressBar, 0, 50)
                Case FTP_Progress.RETOUR_FTP.OK
                    iNbFichiersTelecharges += 1
                    EcritLog("Ok", False, True)
                Case FTP_Progress.RETOUR_FTP.Erreur
                    EcritLog("Echec", False, True)
                    Throw New Exception("Le site internet propose une mise à jour de LorbeVo v" & sVersionPlusRecente & " mais ne dispose pas du fichier nécessaire : ICSharpCode.SharpZipLib.dll")
            End Select

            If _bAnnuler Then
                Exit Sub
            End If

            ' LisezMoi.txt
            EcritLog("Récupération du LisezMoi.txt distant: ", True, True)
            fAvancement.SetText2("Récupération de la liste des modifications contenues dans le patch")
            ' LisezMoi.txt is optional: a failure is logged but does not stop the patch download.
            Select Case ftpProgress.TelechargerFichier(sRepertoireTemporaire & "\LisezMoi.txt", sWebPatchDir & "/LisezMoi.txt", VELRELIA.Passe.Secret.FTP_ADMIN_USER, VELRELIA.Passe.Secret.FTP_ADMIN_PWD, fAvancement.ctrlProgressBar, fAvancement.ctrlProgressBar.Value, 80)

                Case FTP_Progress.RETOUR_FTP.OK
                    iNbFichiersTelecharges += 1
                    EcritLog("Ok", False, True)
                Case FTP_Progress.RETOUR_FTP.Erreur
                    EcritLog("Echec", False, True)
            End Select

            If _bAnnuler Then
                Exit Sub
            End If

            ' Patch.exe
            EcritLog("Récupération du Patch.exe distant: ", True, True)
            fAvancement.SetText2("Récupération de l'outil de déploiement du patch")
            ' Patch.exe is required because ExecutePatch launches it from this folder.
            Select Case ftpProgress.TelechargerFichier(sRepertoireTemporaire & "\Patch.exe", sWebPatchDir & "/Patch.exe", VELRELIA.Passe.Secret.FTP_ADMIN_USER, VELRELIA.Passe.Secret.FTP_ADMIN_PWD, fAvancement.ctrlProgressBar, fAvancement.ctrlProgressBar.Value, 120)
                Case FTP_Progress.RETOUR_FTP.OK
                    iNbFichiersTelecharges += 1
                    EcritLog("Ok", False, True)
                Case FTP_Progress.RETOUR_FTP.Erreur
                    EcritLog("Echec", False, True)
                    Throw New Exception("Le site internet propose une mise à jour de LorbeVo v" & sVersionPlusRecente & " mais ne dispose pas du fichier nécessaire : Patch.exe")
            End Select

            If _bAnnuler Then
                Exit Sub
            End If

            ' PatchVersion
            EcritLog("Récupération du PatchVersion.txt distant: ", True, True)
            fAvancement.SetText2("Récupération des informations de version du patch")
            Select Case ftpProgress.TelechargerFichier(sRepertoireTemporaire & "\PatchVersion.txt", sWebPatchDir & "/PatchVersion.txt", VELRELIA.Passe.Secret.FTP_ADMIN_USER, VELRELIA.Passe.Secret.FTP_ADMIN_PWD, fAvancement.ctrlProgressBar, fAvancement.ctrlProgressBar.Value, 140)
                Case FTP_Progress.RETOUR_FTP.OK
                    iNbFichiersTelecharges += 1
                    EcritLog("Ok", False, True)
                Case FTP_Progress.RETOUR_FTP.Erreur
                    EcritLog("Echec", False, True)
                    Throw New Exception("Le site internet propose une mise à jour de LorbeVo v" & sVersionPlusRecente & " mais ne dispose pas du fichier nécessaire : PatchVersion.txt")
            End Select

            If _bAnnuler Then
                Exit Sub
            End If

            ' Patch.zip
            EcritLog("Récupération du Patch.zip distant: ", True, True)
            fAvancement.SetText2("Récupération du paquet d'installation du patch")
            ' The archive takes the rest of the bar, from wherever the previous files left it to
            ' the maximum.
            Select Case ftpProgress.TelechargerFichier(sRepertoireTemporaire & "\Patch.zip", sWebPatchDir & "/Patch.zip", VELRELIA.Passe.Secret.FTP_ADMIN_USER, VELRELIA.Passe.Secret.FTP_ADMIN_PWD, fAvancement.ctrlProgressBar, fAvancement.ctrlProgressBar.Value, fAvancement.ctrlProgressBar.Maximum)
                Case FTP_Progress.RETOUR_FTP.OK
                    iNbFichiersTelecharges += 1
                    EcritLog("Ok", False, True)
                Case FTP_Progress.RETOUR_FTP.Erreur
                    EcritLog("Echec", False, True)
                    Throw New Exception("Le site internet propose une mise à jour de LorbeVo v" & sVersionPlusRecente & " mais ne dispose pas du fichier nécessaire : Patch.zip")
            End Select

            If _bAnnuler Then
                Exit Sub
            End If

            fAvancement.SetText("Téléchargement du patch " & CStr(lDateUpdateTSPlusRecent) & " (version " & sVersionPlusRecente & ") depuis internet - Terminé")
            fAvancement.SetText2("")
        Catch ex As System.IO.IOException
            EcritLog("Erreur de Téléchargement du patch depuis Internet : " & ex.Message, True, True)
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            iNbFichiersTelecharges = -1
        Catch ex As Exception
            EcritLog("Erreur de Téléchargement du patch depuis Internet : " & ex.Message, True, True)
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            iNbFichiersTelecharges = -1
        End Try
    End Sub

    ''' <summary>
    ''' Worker for the TeamBox patch path. In the branch that runs, it copies the whole patch share
    ''' of the winning PC into AppDir\Update\Patch\&lt;version&gt;.
    ''' </summary>
    Private Sub TelechargerPatchDepuisTeamBox()

        sExceptionMessage = ""
        iNbFichiersTelecharges = 0

        ' Déclaration des variables
        Dim sRepDistantPatch As String = String.Empty
        Dim copyToAppDir As Boolean = True

        ' Same folder layout as the internet patch, so ExecutePatch finds Patch.exe in the same
        ' relative place.
        sRepertoireTemporaire = AppDir & "\Update\Patch\" & sVersionPlusRecente
        Try
            If System.IO.Directory.Exists(sRepertoireTemporaire) Then
                EcritLog("Suppression du répertoire : " & sRepertoireTemporaire, True, True)
                ' J'efface tout le répertoire Update
                My.Computer.FileSystem.DeleteDirectory(sRepertoireTemporaire, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            CreateDir(sRepertoireTemporaire)

            If copyToAppDir Then
                ' The source is a UNC path built from the winning PC name; an IOException or any
                ' other error during the copy sets -1 through the handlers below.
                VELRELIA.IO.File.CopyDir("\\" & sNomPcPlusRecent & "\download\" & "patch", sRepertoireTemporaire, False)
                ' Main only tests this count against 0 and -1, so the fixed 5 is enough for it to
                ' run ExecutePatch.
                iNbFichiersTelecharges += 5
            Else
                fAvancement.SetText("Téléchargement du patch " & CStr(lDateUpdateTSPlusRecent) & " (version " & sVersionPlusRecente & ") depuis la TeamBox")
                fAvancement.InitProgressBar(1000, CommonControls.AnimationType.CounterSpin)

                EcritLog("Récupération du répertoire distant: ", True, True)

                If sendMsg.GetDirVELRELIA(sRepDistantPatch) = False Then
                    EcritLog("Echec", False, True)
                    Throw New Exception("Erreur de récupération du répertoire VELRELIA distant sur " & sendMsg.NomPcDistant)
                End If
                EcritLog("Ok", False, True)

                ' ICSharpCode.SharpZipLib.dll
                EcritLog("Récupération du ICSharpCode.SharpZipLib.dll distant: ", True, True)
                fAvancement.SetText2("Récupération de l'outil d'extraction")
                If sendMsg.DownloadFile(sRepDistantPatch & "ICSharpCode.SharpZipLib.dll", sRepertoireTemporaire & "\ICSharpCode.SharpZipLib.dll") = False Then
                    EcritLog("Echec", False, True)
                    Throw New Exception("La TeamBox propose une mise à jour de LorbeVo v" & sVersionPlusRecente & " mais ne dispose pas du fichier nécessaire : ICSharpCode.SharpZipLib.dll")
                Else
                    iNbFichiersTelecharges += 1
                End If

                If _bAnnuler Then
                    Exit Sub
                End If

                ' LisezMoi.txt
                EcritLog("Récupération du LisezMoi.txt distant: ", True, True)
                fAvancement.SetText2("Récupération de la liste des modifications contenues dans le patch")
                If sendMsg.DownloadFile(sRepDistantPatch & "LisezMoi.txt", sRepertoireTemporaire & "\LisezMoi.txt") = False Then
                    EcritLog("Echec", False, True)
                Else
                    iNbFichiersTelecharges += 1
                End If

                If _bAnnuler Then
                    Exit Sub
                End If

                ' Patch.exe
                EcritLog("Récupération du Patch.exe distant: ", True, True)
                fAvancement.SetText2("Récupération de l'outil de déploiement du patch")
                If sendMsg.DownloadFile(sRepDistantPatch & "Patch.exe", sRepertoireTemporaire & "\Patch.exe") = False Then
                    EcritLog("Echec", False, True)
                    Throw New Exception("La TeamBox propose une mise à jour de LorbeVo v" & sVersionPlusRecente & " mais ne dispose pas du fichier nécessaire : Patch.exe")
                Else
                    iNbFichiersTelecharges += 1
                End If

                If _bAnnuler Then
                    Exit Sub
                End If

                ' PatchVersion
                EcritLog("Récupération du PatchVersion.txt distant: ", True, True)
                fAvancement.SetText2("Récupération des informations de version du patch")
                If sendMsg.DownloadFile(sRepDistantPatch & "PatchVersion.txt", sRepertoireTemporaire & "\PatchVersion.txt") = False Then
                    EcritLog("Echec", False, True)
                    Throw New Exception("La TeamBox propose une mise à jour de LorbeVo v" & sVersionPlusRecente & " mais ne dispose pas du fichier nécessaire : PatchVersion.txt")
                Else
                    iNbFichiersTelecharges += 1
                End If

                If _bAnnuler Then
                    Exit Sub
                End If

                ' Patch.zip
                EcritLog("Récupération du Patch.zip distant: ", True, True)
                fAvancement.SetText2("Récupération du paquet d'installation du patch")
                If sendMsg.DownloadFile(sRepDistantPatch & "Patch.zip", sRepertoireTemporaire & "\Patch.zip") = False Then
                    EcritLog("Echec", False, True)
                    Throw New Exception("La TeamBox propose une mise à jour de LorbeVo v" & sVersionPlusRecente & " mais ne dispose pas du fichier nécessaire : Patch.zip")
                Else
                    iNbFichiersTelecharges += 1
                End If

                If _bAnnuler Then
                    Exit Sub
                End If

                fAvancement.SetText("Téléchargement du patch " & CStr(lDateUpdateTSPlusRecent) & " (version " & sVersionPlusRecente & ") depuis la TeamBox - Terminé")
                fAvancement.SetText2("")
            End If
        Catch ex As System.IO.IOException
            EcritLog("Erreur de Téléchargement du patch depuis la TeamBox : " & ex.Message, True, True)
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            iNbFichiersTelecharges = -1
        Catch ex As Exception
            EcritLog("Erreur de Téléchargement du patch depuis la TeamBox : " & ex.Message, True, True)
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            iNbFichiersTelecharges = -1
        End Try
    End Sub

    ''' <summary>
    ''' Worker that fetches the full install archive Install_V3.zip from the FTP site into
    ''' AppDir\Update\Install\&lt;version&gt;. Main then extracts it and runs Setup.exe.
    ''' </summary>
    Private Sub TelechargerInstallDepuisInternet()

        sExceptionMessage = ""
        iNbFichiersTelecharges = 0

        sRepertoireTemporaire = AppDir & "\Update\Install\" & sVersionPlusRecente
        Dim sWebInstallDir As String = "ftp://webservices.example/webservice2/" & "FTP/Install/"

        Try

            If System.IO.Directory.Exists(sRepertoireTemporaire) Then
                EcritLog("Suppression du répertoire : " & sRepertoireTemporaire, True, True)
                ' J'efface tout le répertoire Update
                My.Computer.FileSystem.DeleteDirectory(sRepertoireTemporaire, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            CreateDir(sRepertoireTemporaire)


            fAvancement.SetText("Téléchargement de l'installation de la version " & sVersionPlusRecente & " (" & lDateUpdateTSPlusRecent & ") depuis internet")
            fAvancement.InitProgressBar(1000, CommonControls.AnimationType.CounterSpin)
            ' A fresh transfer object is created so Annuler cancels this download and not a
            ' finished one.
            ftpProgress = New FTP_Progress
            ' Install_V3.zip
            EcritLog("Récupération du Install_V3.zip distant: ", True, True)
            fAvancement.SetText2("Récupération du paquet d'installation de la nouvelle version")
            ' The single archive uses the whole bar, from its current value to the maximum.
            Select Case ftpProgress.TelechargerFichier(sRepertoireTemporaire & "\Install_V3.zip", sWebInstallDir & "/Install_V3.zip", VELRELIA.Passe.Secret.FTP_ADMIN_USER, VELRELIA.Passe.Secret.FTP_ADMIN_PWD, fAvancement.ctrlProgressBar, fAvancement.ctrlProgressBar.Value, fAvancement.ctrlProgressBar.Maximum)
                Case FTP_Progress.RETOUR_FTP.OK
                    iNbFichiersTelecharges += 1
                    EcritLog("Ok", False, True)
                Case FTP_Progress.RETOUR_FTP.Erreur
                    EcritLog("Echec", False, True)
                    Throw New Exception("Le site internet propose une nouvelle version de LorbeVo (v" & sVersionPlusRecente & ") mais ne dispose pas du fichier nécessaire : Install_V3.zip")
            End Select

            If _bAnnuler Then
                Exit Sub
            End If

            fAvancement.SetText("Téléchargement de l'installation de la version " & sVersionPlusRecente & " (" & lDateUpdateTSPlusRecent & ") depuis internet - Terminé")
            fAvancement.SetText2("")
        Catch ex As System.IO.IOException
            EcritLog("Erreur de Téléchargement de l'installation de la nouvelle version depuis Internet : " & ex.Message, True, True)
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            iNbFichiersTelecharges = -1
        Catch ex As Exception
            EcritLog("Erreur de Téléchargement de l'installation de la nouvelle version depuis Internet : " & ex.Message, True, True)
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            iNbFichiersTelecharges = -1
        End Try
    End Sub

    ''' <summary>
    ''' Worker that extracts Install_V3.zip into the same folder it was downloaded to. Any exception
    ''' ends the thread with no message, and Main then detects the outcome by checking for
    ''' Setup.exe.
    ''' </summary>
    Private Sub DecompressionInstall()

        sExceptionMessage = ""

        Try

            Dim DestDir As New System.IO.DirectoryInfo(sRepertoireTemporaire)

            ExtractZIPArchive(sRepertoireTemporaire & "\Install_V3.zip", DestDir.FullName)
            If _bAnnuler Then
                Exit Sub
            End If
            Exit Sub

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Streams a zip archive entry by entry into ExtractDir, creating folders as needed and
    ''' restoring each entry's timestamp. The progress bar follows the archive stream position. A
    ''' locked file offers Retry or Cancel, and Cancel rethrows to the caller.
    ''' </summary>
    Public Sub ExtractZIPArchive(ByVal zipFilename As String, ByVal ExtractDir As String)

        Dim InFile As New System.IO.FileStream(zipFilename, _
                                               System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim UnZip As New ICSharpCode.SharpZipLib.Zip.ZipInputStream(InFile)
        Dim OutFile As FileStream = Nothing
        fAvancement.SetText("Décompression du fichier d'installation de la nouvelle version")
        ' The bar's maximum comes from the zip stream length and is advanced with the stream
        ' position after each block.
        fAvancement.InitProgressBar(CInt(UnZip.Length), CommonControls.AnimationType.CounterSpin)
        Dim Entry As ICSharpCode.SharpZipLib.Zip.ZipEntry = UnZip.GetNextEntry()
        System.IO.Directory.CreateDirectory(ExtractDir)
        While Not Entry Is Nothing
            If _bAnnuler Then
                Exit While
            End If
            fAvancement.SetText2("Décompression du fichier  ..\" & Entry.Name)
' Target of the Retry choice in the error handler: the same entry is processed again, e.g. once
' the user has closed the application holding the file.
Retry:
            Try
                If Entry.IsDirectory Then
                    System.IO.Directory.CreateDirectory(ExtractDir & "\" & Entry.Name)
                Else
                    'Je vérifie si le répertoire du fichier existe sinon je le créé
                    If Not System.IO.Directory.Exists(ExtractDir & "\" & System.IO.Path.GetDirectoryName(Entry.Name)) Then
                        System.IO.Directory.CreateDirectory(ExtractDir & "\" & System.IO.Path.GetDirectoryName(Entry.Name))
                    End If
                    ' Je créer le rep 
                    If System.IO.File.Exists(ExtractDir & "\" & Entry.Name) Then
                        System.IO.File.SetAttributes(ExtractDir & "\" & Entry.Name, System.IO.FileAttributes.Normal)
                    End If
                    OutFile = New System.IO.FileStream(ExtractDir & "\" & Entry.Name, _
                                    System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
                    Dim Count As Integer
                    Dim data(4096) As Byte
                    ' Copies the entry in blocks of up to 4096 bytes until Read returns 0,
                    ' checking for cancel after each block.
                    Count = UnZip.Read(data, 0, 4096)
                    Do While Count > 0
                        OutFile.Write(data, 0, Count)
                        Count = UnZip.Read(data, 0, 4096)
                        fAvancement.SetProgressBarValue(CInt(UnZip.Position))
                        If _bAnnuler Then
                            Exit Do
                        End If

                    Loop
                    OutFile.Close()
                    ' On cancel the loop is left through EndWhile so the zip stream is still
                    ' closed below.
                    If _bAnnuler Then
                        GoTo EndWhile
                    End If
                    ' Je modifie la date de la dernière modification du fichier
                    Try
                        System.IO.File.SetLastWriteTime(ExtractDir & "\" & Entry.Name, Entry.DateTime)
                    Catch ex As Exception
                    End Try

                End If
            Catch ex As Exception
                ' The message tells the user to close the running applications, since a file in
                ' use is the expected cause of a write error here.
                If System.Windows.Forms.MessageBox.Show(ex.Message & vbCrLf & vbCrLf & "Assurez-vous que toutes les applications LorbeVo sont fermées avant de cliquer sur Réessayer.", Application.ProductName, MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Retry Then
                    GoTo Retry
                Else
                    Throw ex
                End If
            End Try
            fAvancement.SetProgressBarValue(CInt(UnZip.Position))
            ' An error reading the next entry header is treated as the end of the archive.
            Try
                Entry = UnZip.GetNextEntry()
            Catch ex As Exception
                Entry = Nothing
            End Try
        End While
EndWhile:
        ' Runs both after the last entry and after a cancel jump, releasing the archive and the
        ' last output file.
        If Not UnZip Is Nothing Then
            UnZip.Close()
        End If
        If Not OutFile Is Nothing Then
            OutFile.Close()
        End If
    End Sub

#Region " Procedure privée "

    ''' +-------------------------------------------------------------------------------------------+
    ''' |                                                                                           |
    ''' |   Nom : EcritLog                                                                          |
    ''' |   Date : 09/05/2012                                                                       |
    ''' |   Description : Ecrit un message grâce à la classe .Net : System.IO.StreamWriter         |
    ''' |                                                                                           |
    ''' |   Paramètres : En entrée ->  -message: message à Ecrit                                   |
    ''' |                              -bSautLigneAvant : indique si on doit écrire un saut de ligne|
    ''' |                                                 avant d'écrire (True par defaut)          |
    ''' |                              -append:si TRUE  -> écrit à la fin du fichier                |
    ''' |                                                 (ne supprime donc pas les données)        |
    ''' |                                      FALSE -> Efface le contenu avant d'écrire            |
    ''' |                              En sortie ->                                                 |
    ''' |                                                                                           |
    ''' +-------------------------------------------------------------------------------------------+
    Private Sub EcritLog(ByVal message As String, Optional ByVal bSautLigneAvant As Boolean = True, Optional ByVal append As Boolean = True)
        ' Opens and closes the log on every call so each line is on disk at once. With
        ' bSautLigneAvant False the text continues the previous line; e.g. "Version sur 'PC1': "
        ' followed by "3.2.1" gives a single line.
        Dim lTempLogFIle As StreamWriter
        Dim dtDate As New Date

        dtDate = Date.Now

        ' append False truncates the log; Main uses that only for its first line of a run.
        lTempLogFIle = New StreamWriter(sLogFile, append)
        If bSautLigneAvant Then
            lTempLogFIle.Write(vbCrLf & dtDate.ToString & " - ")
        End If
        lTempLogFIle.Write(message)
        lTempLogFIle.Close()

    End Sub

    ''' <summary>
    ''' Handler for the progress form's Annuler event. It stops the FTP transfer in progress, then
    ''' raises _bAnnuler so Main's wait loops and the workers' checkpoints stop.
    ''' </summary>
    Private Sub Annuler()
        'fermer form ftp
        If Not ftpProgress Is Nothing Then
            ftpProgress.AnnulerTelechargement()
        End If
        _bAnnuler = True
    End Sub

#End Region

End Module
