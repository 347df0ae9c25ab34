' Serves as a launcher panel whose labels and icons open folders, start tools from the local
' installation's Bin and Outils folders, or run maintenance tasks. At load, the form reads the
' local and network base paths from the TS.cfg configuration, and almost every click handler
' builds an executable path from those fields. Most launches go through ProcesStart, which
' disables the clicked control, starts the process, fades the form out and minimises it. Two
' support tools are first refreshed from a web server when their size differs from the local copy.
' Alt plus a label's underlined letter finds the matching click handler by reflection.
Imports System.IO
Imports System.Text.RegularExpressions
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.IO
Imports VELRELIA.Web
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports System.Threading

''' <summary>
''' Main window of the launcher; every handler relies on sCheminLocal and sCheminReseau having been
''' filled by GetConfigTS during Load.
''' </summary>
Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ' Raccourci vers la configuration LorbeVo
    Private ConfigTS As XMLConfig = Nothing
    ''' <summary>
    ''' Base folder for nearly every launched executable, set from the "sCheminLocal" key of TS.cfg,
    ''' or the system drive plus \velrelia when the key is absent; it stays empty until Load runs.
    ''' </summary>
    Private sCheminLocal As String = String.Empty
    ''' <summary>
    ''' Read the same way as sCheminLocal; it is used only to open the network folder in Explorer
    ''' and for its tooltip.
    ''' </summary>
    Private sCheminReseau As String = String.Empty

    ''' <summary>
    ''' Height applied at load and used by lblAvancee_Click to decide which caption the toggle label
    ''' shows.
    ''' </summary>
    Private Const DEFAULT_HEIGHT As Integer = 386
    Private Const AVANCE_HEIGHT As Integer = 386

#Region "Evènements de la Form frmMain"

    ''' <summary>
    ''' Keyboard shortcuts: with Alt held, the form and its direct child containers are scanned one
    ''' level deep for a Label whose text has an ampersand, and that label's click handler is
    ''' called; any failure is silently ignored.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            If e.Alt Then
                For Each objCtrl As Control In Me.Controls
                    For Each objControl As Control In objCtrl.Controls
                        If TypeOf objControl Is Label Then
                            ' Only the first ampersand counts; a label ending with "&" makes
                            ' Substring throw, and the empty Catch swallows it.
                            Dim IndexOfAnd As Integer = objControl.Text.IndexOf("&")
                            If IndexOfAnd > -1 Then
                                Dim cKey As Char = CChar(objControl.Text.Substring(IndexOfAnd + 1, 1))
                                ' The comparison is case-insensitive; for example, a label
                                ' "&Vision" gives 'V', Alt+V has KeyValue 86, Chr(86) is "V", both
                                ' lower to "v", and the label matches.
                                If cKey.ToString.ToLower = Chr(e.KeyValue).ToString.ToLower Then
                                    ' The handler is found by name, label Name plus "_Click", with
                                    ' two Nothing arguments; with no lookup flags given,
                                    ' reflection searches public instance and static members, so a
                                    ' handler declared Private is not reached this way.
                                    Me.GetType().InvokeMember(objControl.Name & "_Click", Reflection.BindingFlags.InvokeMethod, Nothing, Me, New Object() {Nothing, Nothing})
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        Catch
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Restores the collapsed height before anything else, so the form always opens at
        ' DEFAULT_HEIGHT.
        Me.Height = DEFAULT_HEIGHT

        ' Récupération de la configuration
        GetConfigTS()

        ' Ajouter l'IP et le NOM du PC dans le Caption
        Me.Text = Me.Text & GetIp()
    End Sub

#End Region

#Region "Evènements sur dossier Local/Reseau"

    ''' <summary>
    ''' Opens Explorer on the configured local folder; the icon and the label share this handler.
    ''' </summary>
    Public Sub lblDossierLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDossierLocal.Click, imgDossierLocal.Click
        ProcesStart("Explorer", sCheminLocal, lblDossierLocal)
    End Sub

    Public Sub lblDossierReseau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDossierReseau.Click, imgDossierReseau.Click
        ProcesStart("Explorer", sCheminReseau, lblDossierReseau)
    End Sub

#End Region

#Region "Evènements LorbeVo"

    ''' <summary>
    ''' Executables are addressed as sCheminLocal plus a fixed relative path, so a wrong
    ''' sCheminLocal value only shows up as ProcesStart's error box.
    ''' </summary>
    Public Sub lblTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTS.Click, imgTS.Click
        ProcesStart(sCheminLocal & "\Bin\TS.exe", lblTS)
    End Sub

    Public Sub lblEVROTEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEVROTEC.Click, imgEVROTEC.Click
        ProcesStart(sCheminLocal & "\Bin\Evrotec.exe", lblEVROTEC)
    End Sub

#End Region

#Region "Evènements de l'explorateur de fichiers"

    ''' <summary>
    ''' Starts one IExplore window per drive reported as CD-ROM, passing the drive root as the
    ''' argument.
    ''' </summary>
    Public Sub lblExplorerCD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExplorerCD.Click, imgExplorerCD.Click
        Dim sDrives() As String
        Dim sDrive As String = String.Empty

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        sDrives = Disk.GetDrives
        For Each sDrive In sDrives
            ' The Try is inside the loop, so a drive that fails its type query or launch is
            ' skipped without stopping the others.
            Try
                If Disk.GetDriveType(sDrive) = VELRELIA.IO.DriveType.CD_ROM Then
                    System.Diagnostics.Process.Start("IExplore.exe", sDrive)
                End If
            Catch ex As Exception

            End Try
        Next

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

#Region "Evènement sur la ligne de commande"
    Public Sub lblDOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDOS.Click, imgDOS.Click
        ProcesStart("cmd.exe", lblDOS)
    End Sub

#End Region

#Region "Lancement des applis"

    Public Sub lblSelf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSelf.Click, imgSelf.Click
        ' Lists the EVROTEC*.cfg files at the top level of the shared configuration directory
        ' only; subfolders are not searched.
        Dim sAllFiles() As String = Directory.GetFiles(VELRELIA.Global.Variables.ConfigDir, "EVROTEC*.cfg", SearchOption.TopDirectoryOnly)
        Dim sFICHIER As String = ""
        Dim bExiste As Boolean = False

        For Each sFICHIER In sAllFiles
            Try
                ' The upper-cased file name must contain EVROTEC followed by a number with no
                ' leading zero, such as EVROTEC2.CFG or EVROTEC10.CFG but not EVROTEC0.CFG; the
                ' match is unanchored and the dot matches any character. The file must also pass
                ' XML.IsEvrotecPourAppli with this handler's application code. A file that throws
                ' counts as non-matching.
                If Regex.IsMatch(Path.GetFileName(sFICHIER).ToUpper, "EVROTEC([1-9][0-9]*).CFG") AndAlso XML.IsEvrotecPourAppli(sFICHIER, 1) Then
                    bExiste = True
                End If
            Catch ex As Exception

            End Try
        Next

        ' If any numbered configuration qualifies, the program is not launched and the user is
        ' sent to the desktop shortcuts instead; only the plain configuration launches Self.exe
        ' directly.
        If bExiste Then
            MessageBox.Show("Votre installation propose plusieurs configurations de Self." & vbCrLf & vbCrLf & _
                              "Veuillez lancer vos applications Self en utilisant les raccourcis" & vbCrLf & _
                              "qui doivent se trouver sur votre bureau.", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ProcesStart(sCheminLocal & "\Bin\Self.exe", lblSelf)
        End If
    End Sub

    Public Sub lblKiosk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblKiosk.Click, imgKiosk.Click
        Dim sAllFiles() As String = Directory.GetFiles(VELRELIA.Global.Variables.ConfigDir, "EVROTEC*.cfg", SearchOption.TopDirectoryOnly)
        Dim sFICHIER As String = ""
        Dim bExiste As Boolean = False

        For Each sFICHIER In sAllFiles
            Try
                ' Same test as for Self, with a different application code, and the loop stops at
                ' the first match.
                If Regex.IsMatch(Path.GetFileName(sFICHIER).ToUpper, "EVROTEC([1-9][0-9]*).CFG") AndAlso XML.IsEvrotecPourAppli(sFICHIER, 20) Then
                    bExiste = True
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next

        If bExiste Then
            MessageBox.Show("Votre installation propose plusieurs configurations de Kiosk." & vbCrLf & vbCrLf & _
                              "Veuillez lancer vos applications Kiosk en utilisant les raccourcis" & vbCrLf & _
                              "qui doivent se trouver sur votre bureau.", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Kiosk is the only application in this group started with an argument, "5".
            ProcesStart(sCheminLocal & "\Bin\Kiosk.exe", "5", lblKiosk)
        End If
    End Sub

    Public Sub lblCentrale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCentrale.Click, imgCentrale.Click
        Dim sAllFiles() As String = Directory.GetFiles(VELRELIA.Global.Variables.ConfigDir, "EVROTEC*.cfg", SearchOption.TopDirectoryOnly)
        Dim sFICHIER As String = ""
        Dim bExiste As Boolean = False

        For Each sFICHIER In sAllFiles
            Try
                If Regex.IsMatch(Path.GetFileName(sFICHIER).ToUpper, "EVROTEC([1-9][0-9]*).CFG") AndAlso XML.IsEvrotecPourAppli(sFICHIER, 17) Then
                    bExiste = True
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next

        If bExiste Then
            MessageBox.Show("Votre installation propose plusieurs configurations de Centrale." & vbCrLf & vbCrLf & _
                              "Veuillez lancer vos applications Centrale en utilisant les raccourcis" & vbCrLf & _
                              "qui doivent se trouver sur votre bureau.", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ProcesStart(sCheminLocal & "\Bin\Centrale.exe", lblCentrale)
        End If
    End Sub

    Public Sub lblSauvegarde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSauvegarde.Click, imgSauvegarde.Click
        ProcesStart(sCheminLocal & "\BIN\SauveTS.exe", lblSauvegarde)
    End Sub

#End Region

#Region "Evènements QUITTER"

    Public Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

#End Region

#Region "Evènements sur Répertoire de Ressource(fichiers.dat,nom.dat)"

    Public Sub lblAppliData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAppliData.Click, imgAppliData.Click
        ProcesStart("Explorer", VELRELIA.Global.Variables.ConfigDir, lblAppliData)
    End Sub

#End Region

#Region "Evènements de réseau"

    Public Sub lblVerif2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVerif2.Click, imgVerif2.Click
        ProcesStart(sCheminLocal & "\Bin\Verif2.exe", lblVerif2)
    End Sub

    Public Sub lblChangeDateHeure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblChangeDateHeure.Click, imgChangeDateHeure.Click
        ProcesStart(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\timedate.cpl", lblChangeDateHeure)
    End Sub

    Public Sub lblTeleAssistance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTeleAssistance.Click, imgTeleAssistance.Click
        ' Opens the assistance web page through the library helper rather than ProcesStart, so the
        ' form neither fades nor minimises.
        Internet.LinkToURL("http://assistance.example")
    End Sub

    Public Sub lblTeleAssistanceExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTeleAssistanceExe.Click, imgTeleAssistanceExe.Click
        Dim sUrlDistante As String = "http://assistance.example/anydesk/LorbeVo_AnyDesk.exe"
        Dim sUrlLocale As String = Me.sCheminLocal & "\Outils\LorbeVo_AnyDesk.exe"

        ' The download check must finish before the launch so that the freshest copy is started;
        ' if no local file exists and the download fails, ProcesStart reports the missing file.
        RecupererDerniereVersionSiNecessaire(sUrlLocale, sUrlDistante)

        ProcesStart(sUrlLocale, lblTeleAssistanceExe)
    End Sub


#End Region

#Region "Evènements sur information PC"

    Public Sub lblInfoPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblInfoPC.Click, imgInfoPC.Click
        ' Runs the script through the library helper, bypassing ProcesStart, so the control is not
        ' disabled and the form stays visible.
        Environnement.ExecuteFile(sCheminLocal & "\Outils\InfoSystem.vbs")
    End Sub

#End Region

#Region "Evènements sur GB2000"

    Public Sub lblAdminPostgreSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAdminPostgreSQL.Click, imgAdminPostgreSQL.Click
        Dim PostgreRoot As String = Nothing
        ' The string returned by GetPostgreSqlBaseDirectory is used as the PostgreSQL base folder;
        ' an empty result falls back to a fixed folder on drive C.
        Dim PostgreError As String = Environnement.GetPostgreSqlBaseDirectory(PostgreRoot)
        If PostgreError = "" Then
            PostgreError = "C:\VELRELIA\PostgreSQL\"
        End If
        ' Path.Combine inserts a separator only when the base folder lacks a trailing backslash,
        ' so either form of the base works.
        ProcesStart(Path.Combine(PostgreError, "Bin\pgadmin3.exe"), lblAdminPostgreSQL)
    End Sub

    Public Sub lblRemoteManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRemoteManager.Click, imgRemoteManager.Click
        ProcesStart(sCheminLocal & "\Bin\RemoteManager.exe", lblRemoteManager)
    End Sub

    Public Sub lblRecapInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRecapInstall.Click, imgRecapInstall.Click
        ProcesStart(sCheminLocal & "\BIN\RecapInstall.exe", lblRecapInstall)
    End Sub

    Public Sub lblVision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVision.Click, imgVision.Click
        ProcesStart(sCheminLocal & "\BIN\Vision.exe", lblVision)
    End Sub

    Public Sub lblExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExport.Click, imgExport.Click
        ProcesStart(sCheminLocal & "\BIN\Export.exe", lblExport)
    End Sub

    Public Sub lblImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblImport.Click, imgImport.Click
        ProcesStart(sCheminLocal & "\BIN\Import.exe", lblImport)
    End Sub

    Public Sub lblSqlExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSqlExecute.Click, imgSqlExecute.Click
        ProcesStart(sCheminLocal & "\BIN\SQLExecute.exe", lblSqlExecute)
    End Sub

#End Region

    Public Sub lblClavierVisuel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClavierVisuel.Click, imgClavierVisuel.Click
        ProcesStart(sCheminLocal & "\Clavier_Visuel", lblClavierVisuel)
    End Sub

    Public Sub lblMaintenanceBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMaintenanceBase.Click, imgMaintenanceBase.Click
        ProcesStart(sCheminLocal & "\BIN\MaintenanceBase.exe", lblMaintenanceBase)
    End Sub

    Public Sub lblAvancee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAvancee.Click
        ' The current height decides which caption is shown, so the label alternates between "<<
        ' Moins" and "Plus >>" on each click.
        If Me.Height = DEFAULT_HEIGHT Then
            Me.Height = AVANCE_HEIGHT
            Me.lblAvancee.Text = "<< Moins"
        Else
            Me.Height = DEFAULT_HEIGHT
            Me.lblAvancee.Text = "Plus >>"
        End If
    End Sub

    Public Sub lblOptimisationExe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgOptimisationExe.Click, lblOptimisationExe.Click
        If MessageBox.Show("Optimiser tous les exécutables ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' Both controls are disabled because StartNgen calls Application.DoEvents, which could
            ' otherwise deliver a second click and start another pass.
            lblOptimisationExe.Enabled = False
            imgOptimisationExe.Enabled = False

            ' Blocks the UI thread until every executable has been processed or the progress
            ' window reports Cancel.
            StartNgen()

            lblOptimisationExe.Enabled = True
            imgOptimisationExe.Enabled = True
        End If
    End Sub

    Public Sub lblBDD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgBDD.Click, lblBDD.Click

    End Sub

    Public Sub lblBiometrie_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgBiometrie.Click, lblBiometrie.Click
        ProcesStart(sCheminLocal & "\BIN\TSBiometrie.exe", lblBiometrie)
    End Sub

    Public Sub lblUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgUpdate.Click, lblUpdate.Click
        ProcesStart(sCheminLocal & "\BIN\TSVersion.exe", "HYPER", lblUpdate)
    End Sub

    Public Sub lblSelfPointage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgSelfPointage.Click, lblSelfPointage.Click
        ProcesStart(sCheminLocal & "\Bin\Self.exe", "-p", lblSelfPointage)
    End Sub


    Public Sub lblSelfTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgSelfTest.Click, lblSelfTest.Click
        ProcesStart(sCheminLocal & "\Bin\Self.exe", "-t", lblSelfTest)
    End Sub

    Private Sub lblRecupPointage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblRecupPointage.Click
        ProcesStart(sCheminLocal & "\Bin\RecupPointage.exe", "", lblRecupPointage)
    End Sub

    Public Sub lblRecupSelf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblRecupSelf.Click, imgRecupSelf.Click
        ProcesStart(sCheminLocal & "\Bin\RecupSelf.exe", lblRecupSelf)
    End Sub

    Private Sub lblSelfAuto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSelfAuto.Click, imgSelfAuto.Click
        ProcesStart(sCheminLocal & "\Bin\SelfAuto.exe", lblSelfAuto)
    End Sub

    Public Sub lblTeamViewer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgTeamViewer.Click, lblTeamViewer.Click
        Dim sUrlDistante As String = "http://assistance.example/teamviewer/TSAssistance.exe"
        Dim sUrlLocale As String = Me.sCheminLocal & "\Outils\TSAssistance.exe"

        RecupererDerniereVersionSiNecessaire(sUrlLocale, sUrlDistante)

        ProcesStart(sUrlLocale, lblTeamViewer)
    End Sub


    Public Sub lblConsultLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgConsultLog.Click, lblConsultLog.Click
        ProcesStart(sCheminLocal & "\BIN\ConsultLog.exe", lblConsultLog)
    End Sub

    Public Sub lblDecoderFichier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgDecoderFichier.Click, lblDecoderFichier.Click
        ProcesStart(sCheminLocal & "\BIN\DecoderFichier.exe", lblDecoderFichier)
    End Sub

#Region "Méthodes Private"

    ''' <summary>
    ''' Must run before any click handler; Load calls it first.
    ''' </summary>
    Private Sub GetConfigTS()
        Dim sSystemDrive As String = Environment.GetEnvironmentVariable("SystemDrive")

        ' Création du lien vers la configuration TS
        ConfigTS = New XMLConfig(VELRELIA.Global.Variables.ConfigDir & "\TS.cfg")

        ' Récupération des chemins local et réseau DE LorbeVo
        sCheminLocal = ConfigTS.Value("sCheminLocal", sSystemDrive & "\velrelia")
        ' The tooltips show the resolved paths, including the defaults, so a user can see which
        ' folders the buttons will open.
        ToolTip.SetToolTip(Me.lblDossierLocal, sCheminLocal)
        sCheminReseau = ConfigTS.Value("sCheminReseau", sSystemDrive & "\velrelia")
        ToolTip.SetToolTip(Me.lblDossierReseau, sCheminReseau)

        ToolTip.SetToolTip(Me.lblAppliData, VELRELIA.Global.Variables.ConfigDir)
    End Sub

    ''' <summary>
    ''' Builds the caption suffix " - IP local : &lt;address&gt; - Nom du PC : &lt;name&gt;",
    ''' dropping a part whose value is empty. Any exception returns what was built so far, possibly
    ''' an empty string.
    ''' </summary>
    Private Function GetIp() As String
        Dim sIp As String = ""
        Try
            Dim sNomPC As String = System.Net.Dns.GetHostName

            Dim objIP As System.Net.IPAddress = VELRELIA.Conversion.Convert.GetIPAddress(sNomPC)
            If Not objIP Is Nothing AndAlso objIP.ToString.Length > 0 Then
                sIp = Space(3) & "-" & Space(3) & "IP local : " & objIP.ToString
            End If

            If sNomPC.Length > 0 Then
                sIp = sIp & Space(3) & "-" & Space(3) & "Nom du PC : " & sNomPC
            End If
        Catch
        End Try
        Return sIp
    End Function

    ''' <summary>
    ''' Convenience overload for processes that take no arguments; it passes an empty argument
    ''' string.
    ''' </summary>
    Private Sub ProcesStart(ByVal FileExe As String, ByVal ctrl As Object)
        ProcesStart(FileExe, "", ctrl)
    End Sub

    ''' <summary>
    ''' Shared launch routine: it takes a control typed as Object so that labels and other controls
    ''' can be passed, and it sets Enabled on it through late binding.
    ''' </summary>
    Private Sub ProcesStart(ByVal FileExe As String, ByVal Args As String, ByVal ctrl As Object)
        Dim opacity As Double
        Try
            ' Disabled before the start so a double click cannot launch the process twice during
            ' the fade.
            ctrl.Enabled = False
            Process.Start(FileExe, Args)
            opacity = 1
            ' Fades the form from opacity 1 down in steps of 0.1 with 15 ms pauses, about ten
            ' steps or roughly 150 ms, run on the UI thread.
            Do While opacity > 0
                Me.Opacity = opacity
                opacity = opacity - 0.1
                Thread.Sleep(15)
            Loop
            ' Minimises first, then resets opacity to 1 so that the window is fully visible when
            ' the user restores it.
            Me.WindowState = FormWindowState.Minimized
            Me.Opacity = 1
        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Re-enabled in Finally so the control works again after a failed start as well as a
            ' successful one.
            ctrl.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs the framework's native image generator on each executable in the current directory, one
    ''' at a time, with a progress window.
    ''' </summary>
    Private Sub StartNgen()
        Dim sNgen As String = Environment.GetEnvironmentVariable("WinDir")

        ' Variable pour l'execution du Ngen
        Dim pProcess As Process
        Dim pProcessInfo As New ProcessStartInfo

        ' Positionner le chemin du Ngen en fonction de la version du framework .net
        If sNgen.Trim = "" Then sNgen = "C:\WINDOWS"
        ' Targets the Framework folder of the running runtime, built as "v" & Major & "." & Minor
        ' & "." & Build under WinDir, with C:\WINDOWS used when WinDir is blank.
        sNgen = sNgen & "\Microsoft.NET\Framework\v"
        sNgen = sNgen & Environment.Version.Major.ToString & "."
        sNgen = sNgen & Environment.Version.Minor.ToString & "."
        sNgen = sNgen & Environment.Version.Build.ToString
        sNgen = sNgen & "\Ngen.exe"

        If System.IO.File.Exists(sNgen) Then
            ' Instantation de pProcessInfo
            pProcessInfo.FileName = sNgen
            ' The generator window is hidden; only frmProgress gives feedback.
            pProcessInfo.WindowStyle = ProcessWindowStyle.Hidden

            ' Récupération de tous les fichiers EXE de l'application
            Dim sFiles() As String = Directory.GetFiles(Environment.CurrentDirectory, "*.exe")

            ' Lists only *.exe files in Environment.CurrentDirectory, which is not necessarily the
            ' folder this program was started from.
            Dim frmProgress As New frmProgress()
            Dim dPercent As Decimal = 0
            Dim sExeFile As String = String.Empty

            frmProgress.Show()
            frmProgress.Refresh()
            Me.Refresh()
            For Each sExeFile In sFiles
                ' Adds 100 / file count per file before processing it; with 4 files the bar shows
                ' 25, 50, 75, then 100.
                dPercent = CDec(dPercent + (100 / sFiles.Length))
                frmProgress.Value = CInt(dPercent)
                frmProgress.TextInfo = "Traitement du fichier " + sExeFile

                ' Cancel is checked before each file, after the bar has moved, so the file just
                ' announced is skipped when the user cancels.
                If frmProgress.DialogResult = Windows.Forms.DialogResult.Cancel Then Exit For

                pProcessInfo.Arguments = "install " + sExeFile

                ' Each install runs to completion before the next one starts, so runs never
                ' overlap.
                pProcess = Process.Start(pProcessInfo)
                pProcess.WaitForExit()

                ' Lets the progress window repaint and register a Cancel click between files.
                Application.DoEvents()
            Next

            frmProgress.Close()
            frmProgress.Dispose()
        Else
            MessageBox.Show("Impossible de trouver le fichier " & sNgen, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub


    ''' <summary>
    ''' Refresh forces an immediate repaint, because the download that follows blocks the UI thread
    ''' and the message would otherwise not appear.
    ''' </summary>
    Private Sub AfficherMessage(ByVal sMsg As String)
        Me.lblMessage.Text = sMsg
        Me.lblMessage.Visible = True
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Hides the message and repaints at once, for the same reason AfficherMessage refreshes.
    ''' </summary>
    Private Sub MasquerMessage()
        Me.lblMessage.Visible = False
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Downloads the remote file over the local one when the sizes differ or no local copy exists,
    ''' keeping the previous copy as ".old" so it can be restored if the download fails.
    ''' </summary>
    Private Sub RecupererDerniereVersionSiNecessaire(ByVal sUrlLocale As String, ByVal sUrlDistante As String)
        Dim RecuperationVersion As Boolean = True

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Taille du fichier "externe"
        Try
            Dim lWebFileSize As Long = Internet.GetWebFileSize(sUrlDistante)
            ' A remote size of 0 or less, or any exception while querying it, means no download;
            ' the existing local copy, if any, is kept.
            If lWebFileSize > 0 Then
                ' Si le fichier existe déja y comparer la taille entre le local et le réseau
                If System.IO.File.Exists(sUrlLocale) Then
                    Dim infFile As New FileInfo(sUrlLocale)
                    Dim lFileSize As Long = infFile.Length

                    ' Only the byte length is compared; for example, a remote size of 3 000 000
                    ' against a local 2 950 000 triggers a download, while equal sizes skip it
                    ' even if the content differs.
                    RecuperationVersion = Not (lWebFileSize = lFileSize)
                End If
            Else
                RecuperationVersion = False
            End If
        Catch
            RecuperationVersion = False
        End Try

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        If RecuperationVersion Then
            AfficherMessage("Téléchargement de la dernière version en cours." & vbCrLf & "Veuillez patienter ...")
            Try
                ' Renomer l'ancien si besoin
                If System.IO.File.Exists(sUrlLocale) Then
                    ' A stale ".old" is deleted first because File.Move throws when the
                    ' destination already exists.
                    If System.IO.File.Exists(sUrlLocale & ".old") Then
                        System.IO.File.Delete(sUrlLocale & ".old")
                    End If

                    System.IO.File.Move(sUrlLocale, sUrlLocale & ".old")
                End If

                ' Téléchargement du fichier
                If Not Internet.DownloadFile(sUrlDistante, sUrlLocale) Then
                    ' A False return from DownloadFile is turned into an exception so that it
                    ' reaches the same rollback as a thrown error.
                    Throw New Exception
                End If

                ' Supprimer l'ancien si besoin
                If System.IO.File.Exists(sUrlLocale & ".old") Then
                    System.IO.File.Delete(sUrlLocale & ".old")
                End If
            Catch
                ' En cas d'erreur remettre l'ancien
                If System.IO.File.Exists(sUrlLocale & ".old") Then
                    ' Any partial new file is deleted so the backup can be moved back under the
                    ' original name.
                    If System.IO.File.Exists(sUrlLocale) Then
                        System.IO.File.Delete(sUrlLocale)
                    End If

                    System.IO.File.Move(sUrlLocale & ".old", sUrlLocale)
                End If
            End Try

            ' The message is hidden on success and on failure, because the rollback Catch does not
            ' rethrow.
            MasquerMessage()
        End If
    End Sub

#End Region

End Class
