' Shows a summary window of the installation: on load it reads the program configuration, decides
' whether this PC hosts the database, connects to it and loads global data, then fills the
' selected tab. The General tab shows the program version and build stamp, the database address,
' the network path, the establishment codes and codings, and the state of local Windows services,
' with buttons to start and stop them. Three BackgroundWorkers query a patch web service and test
' two online connections off the UI thread, and each hands its result back to the controls through
' Invoke. Each tab loads only once, marked through its Tag. The Ressource tab lists the files of
' the Bin folder in a grid. The PostgreSQL service row and both connection tests appear only on
' the database host.
Imports VELRELIA.Environnement            ''Namespace VELRELIA.Environnement
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.IO
Imports VELRELIA.Ressources
Imports VELRELIA.Global ''Namespace VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.ControlsLook
Imports System.Reflection
Imports System.ServiceProcess
Imports VELRELIA.EspaceNum
Imports VELRELIA.Web

Public Class frmRecapInstall

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Picks which service the shared service routines work on. LorbeVo uses a fixed service name,
    ''' while the PostgreSql name is looked up at run time.
    ''' </summary>
    Private Enum ServiceDispo
        LorbeVo
        PostgreSql
    End Enum

    ''' <summary>
    ''' These delegate types let each display method call itself again on the UI thread when a
    ''' BackgroundWorker DoWork handler reaches it.
    ''' </summary>
    Public Delegate Sub AfficherDebutConnexionBackupOnLineCallback()
    Public Delegate Sub AfficherDebutConnexionPaiementEnLigneCallback()
    Public Delegate Sub AfficherDebutRecherchePatchDispoCallback()
    Public Delegate Sub AfficherResultatConnexionBackupOnLineCallback(ByVal bConnexionOk As Boolean)
    Public Delegate Sub AfficherResultatConnexionPaiementEnLigneCallback(ByVal bConnexionOk As Boolean)
    Public Delegate Sub AfficherResultatRecherchePatchDispoCallback(ByVal sDateDernierPatch As String)

    ''' <summary>
    ''' Supplies the grid column headers, looked up with keys of the form "&lt;form
    ''' name&gt;.&lt;column key&gt;" in ModifGridRessource.
    ''' </summary>
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_RecapInstall", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Only DoWork is handled for these workers, so results reach the controls through Invoke
    ''' inside the display methods, not through RunWorkerCompleted.
    ''' </summary>
    Private WithEvents thread_RecherchePatchDispo As New System.ComponentModel.BackgroundWorker
    Private WithEvents thread_ConnexionPaiementEnLigne As New System.ComponentModel.BackgroundWorker
    Private WithEvents thread_ConnexionBackupOnLine As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' True when the configured database IP is the loopback address or this PC's address. It
    ''' decides whether the administration panel and the server-only checks are shown.
    ''' </summary>
    Private _IsServeurLorbeVo As Boolean = False
    ''' <summary>
    ''' The second line of VersionTS.txt read as a Long, used to compare against the latest patch
    ''' number. It stays 0 when the file is absent or unreadable, so any positive patch number then
    ''' counts as newer.
    ''' </summary>
    Private _lDateVersionTS As Long = 0

    Private Sub frmRecapInstall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'récupéartion du fichier de config TS avant init GLobal
        If VELRELIA.Global.GlobalInit.InitGlobalConfigTS Then
            If Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1") = "127.0.0.1" OrElse Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1") = VELRELIA.Environnement.Environnement.GetIpAdresse Then
                _IsServeurLorbeVo = True
            End If
        End If

        'init de la connexion BDD
        If VELRELIA.Global.GlobalInit.InitConnexionBDD(Variables.ConfigTS.Value("sIpServerBDD"), Variables.ConfigTS.Value("sPortServerBDD"), False) Then
            ' Exceptions from the two init calls are swallowed. An init that returns False leaves
            ' the Sub, so the tab handler is never attached and no tab is filled.
            Try
                If Not VELRELIA.Global.GlobalInit.InitGlobalConfigBasic Then
                    Exit Sub
                End If
                If Not VELRELIA.Global.GlobalInit.InitGlobalData("TS") Then
                    Exit Sub
                End If
            Catch
            End Try
        End If

        'déclaration des évenements sur les tabs
        AddHandler tabRecap.SelectedTabChanged, AddressOf tabRecap_SelectedTabChanged

        'affichage du tab General
        Call ChargeTabRecap()

    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click

        Me.Close()

    End Sub

#Region "Gestion des tab"

    ''' <summary>
    ''' Reloads only a tab whose Tag is not yet set. A tab already loaded keeps its content when it
    ''' is selected again.
    ''' </summary>
    Private Sub tabRecap_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)

        If Me.tabRecap.SelectedTab.Tag Is Nothing Or Not Me.tabRecap.SelectedTab.Tag Then
            ChargeTabRecap()
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the tab Key. A Key other than "General" or "Ressource" is still marked as
    ''' loaded but shows nothing.
    ''' </summary>
    Private Sub ChargeTabRecap()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        ' Set before loading, so a tab that fails partway is still treated as loaded and is not
        ' retried on reselection.
        Me.tabRecap.SelectedTab.Tag = True

        Select Case Me.tabRecap.SelectedTab.Key
            Case "General"
                ChargeTabPageGeneral()
            Case "Ressource"
                ChargeTabPageRessource()
        End Select

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

#End Region

#Region "Tab General"

    ''' <summary>
    ''' Fills the General tab. It runs at most once per form because of the Tag mark, which also
    ''' keeps RunWorkerAsync from being called on a busy worker, a call that throws.
    ''' </summary>
    Private Sub ChargeTabPageGeneral()

        lblVersionTS.Text = "LorbeVo  V " & VELRELIA.IO.File.GetVersion(Variables.AppDir & "\Bin\TS.exe")
        ' Must run before the patch worker starts, because the worker's result is compared with
        ' the _lDateVersionTS value this call sets.
        SelectFileVersionTS()
        InfoBDD()
        lblCheminReseau.Text = Variables.ConfigTS.Value("sCheminReseau")
        SelectCodeEtab()
        SelectCodage()

        thread_RecherchePatchDispo.RunWorkerAsync()

        ' The LorbeVo service state is shown on every PC. The PostgreSQL state and the two
        ' connection tests are only run on the database host.
        GetEtatServiceLocal(ServiceDispo.LorbeVo)

        pnlAdministrationServeur.Visible = _IsServeurLorbeVo
        If _IsServeurLorbeVo Then
            GetEtatServiceLocal(ServiceDispo.PostgreSql)
            TesterConnexionPaiementEnLigne()
            TesterConnexionBackupOnLine()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same loopback-or-own-IP test as the Load handler. A local database is shown by this
    ''' PC's IP with a note, and a remote one by its configured address.
    ''' </summary>
    Private Sub InfoBDD()

        If Variables.ConfigTS.Value("sIpServerBDD") = "127.0.0.1" Or Variables.ConfigTS.Value("sIpServerBDD") = VELRELIA.Environnement.Environnement.GetIpAdresse Then
            lblIpServerBDD.Text = VELRELIA.Environnement.Environnement.GetIpAdresse & " (il s'agit de cet ordinateur)"
        Else
            lblIpServerBDD.Text = Variables.ConfigTS.Value("sIpServerBDD")
        End If

    End Sub

    ''' <summary>
    ''' Lists the distinct non-empty, non-null establishment codes joined with ", ". For example,
    ''' rows "A1" and "B2" give "A1, B2". On a query error it shows the database message and leaves
    ''' the label unchanged.
    ''' </summary>
    Private Sub SelectCodeEtab()
        Dim dr As DataRow
        Dim ds As New DataSet
        Dim sCode As String
        Dim sSql As String

        sSql = "SELECT DISTINCT EtabInfos_Code_2p5 "
        sSql &= "FROM TSF_EtabInfos "
        sSql &= "WHERE EtabInfos_Code_2p5 <> '' "
        sSql &= "AND EtabInfos_Code_2p5 IS NOT Null "

        If Not Variables.BDD.ExecuteSelect(sSql, "Etab", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        sCode = ""
        ' The separator is added before every value except the first, so the list has no leading
        ' or trailing comma.
        For Each dr In ds.Tables("Etab").Rows
            If sCode <> "" Then
                sCode &= ", "
            End If
            sCode = sCode & dr("EtabInfos_Code_2p5")
        Next

        lblCodeEtab.Text = sCode

    End Sub

    ''' <summary>
    ''' Same joining as SelectCodeEtab, for the distinct coding values, but without filtering out
    ''' empty values in the query.
    ''' </summary>
    Private Sub SelectCodage()
        Dim dr As DataRow
        Dim ds As New DataSet
        Dim sCodage As String
        Dim sSql As String

        sSql = "SELECT DISTINCT(EtabConfig_Codage) "
        sSql &= "FROM TSF_EtabConfig "

        ' The table name "Etab" is only the DataSet table the rows are read back from.
        If Not Variables.BDD.ExecuteSelect(sSql, "Etab", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        sCodage = ""
        For Each dr In ds.Tables("Etab").Rows
            If sCodage <> "" Then
                sCodage &= ", "
            End If
            sCodage = sCodage & dr("EtabConfig_Codage")
        Next

        lblCodage.Text = sCodage

    End Sub

    ''' <summary>
    ''' Builds the "Du &lt;date&gt; à &lt;time&gt;" label from VersionTS.txt, whose first line is
    ''' skipped and whose second holds a YYMMDDhhmm stamp. A missing file, a short line or
    ''' non-digits end with "???".
    ''' </summary>
    Private Sub SelectFileVersionTS()

        lblDateVersion.Text = "Du "

        Dim dDate As DateTime
        Dim sr As System.IO.StreamReader
        Dim sLigne As String

        Try
            If System.IO.File.Exists(Variables.AppDir & "\BIN\VersionTS.txt") Then
                sr = New System.IO.StreamReader(Variables.AppDir & "\BIN\VersionTS.txt")
                sr.ReadLine()
                sLigne = sr.ReadLine()
                sr.Close()

                ' Characters 0-1 plus 2000 give the year, 2-3 the month, 4-5 the day, 6-7 the hour
                ' and 8-9 the minute. Seconds are fixed at 0. A throw here skips the TryParse, so
                ' _lDateVersionTS stays 0.
                dDate = New DateTime(2000 + CInt(sLigne.Substring(0, 2)), CInt(sLigne.Substring(2, 2)), CInt(sLigne.Substring(4, 2)), CInt(sLigne.Substring(6, 2)), CInt(sLigne.Substring(8, 2)), 0)
                ' The whole stamp is kept as a number. Its fields run from year down to minute, so
                ' two ten-digit stamps compare numerically in time order.
                Long.TryParse(sLigne, _lDateVersionTS)

                lblDateVersion.Text &= dDate.ToLongDateString & " à " & dDate.ToShortTimeString
            Else
                lblDateVersion.Text &= "???"
            End If
        Catch ex As Exception
            lblDateVersion.Text &= "???"
        End Try

    End Sub

#End Region

#Region "Recherche de patch"

    ''' <summary>
    ''' Runs on a worker thread. It shows the searching state, asks the web service for the latest
    ''' patch stamp of the installed TS.exe version, then shows the outcome; both display calls
    ''' marshal to the UI thread themselves.
    ''' </summary>
    Private Sub thread_RecherchePatchDispo_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles thread_RecherchePatchDispo.DoWork

        AfficherDebutRecherchePatchDispo()

        ' The reply is either a stamp in the same YYMMDDhhmm form as VersionTS.txt, the text
        ' "Erreur BlackList", or some other text that is shown as is.
        Dim sDateDernierPatch As String = VELRELIA.Web.WebServiceTS.GetNumPatchTS(4, VELRELIA.IO.File.GetVersion(Variables.AppDir & "\Bin\TS.exe"))

        AfficherResultatRecherchePatchDispo(sDateDernierPatch)

    End Sub

    Private Sub AfficherDebutRecherchePatchDispo()

        ' Invoke is synchronous, so the worker waits until the UI thread has made the controls
        ' visible.
        If Me.InvokeRequired Then
            Dim d As New AfficherDebutRecherchePatchDispoCallback(AddressOf AfficherDebutRecherchePatchDispo)
            Me.Invoke(d)
        Else
            imgRecherchePatchDispo.Visible = True
            lblRecherchePatchDispo.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Turns the web service reply into the label text, colour and button visibility.
    ''' </summary>
    Private Sub AfficherResultatRecherchePatchDispo(ByVal sDateDernierPatch As String)
        Dim d As AfficherResultatRecherchePatchDispoCallback
        Dim lDateDernierPatch As Long
        Dim dDate As DateTime
        Dim cCouleurDefaut As System.Drawing.Color

        If Me.InvokeRequired Then
            d = New AfficherResultatRecherchePatchDispoCallback(AddressOf AfficherResultatRecherchePatchDispo)
            Me.Invoke(d, New Object() {sDateDernierPatch})
        Else
            imgRecherchePatchDispo.Visible = False

            lDateDernierPatch = 0
            ' A numeric reply is compared with the local stamp. Only a strictly greater value
            ' counts as a new patch, so an equal stamp shows "no new patch".
            If Long.TryParse(sDateDernierPatch, lDateDernierPatch) Then
                If _lDateVersionTS < lDateDernierPatch Then
                    lblRecherchePatchDispo.Text = "Un nouveau patch est disponible"
                    ' A numeric reply that is not a valid stamp still shows the headline, just
                    ' without the date line.
                    Try
                        dDate = New DateTime(2000 + CInt(sDateDernierPatch.Substring(0, 2)), CInt(sDateDernierPatch.Substring(2, 2)), CInt(sDateDernierPatch.Substring(4, 2)), CInt(sDateDernierPatch.Substring(6, 2)), CInt(sDateDernierPatch.Substring(8, 2)), 0)
                        lblRecherchePatchDispo.Text &= vbCrLf & "(du " & dDate.ToLongDateString & " à " & dDate.ToShortTimeString & ")"
                    Catch
                    End Try
                    lblRecherchePatchDispo.ForeColor = System.Drawing.Color.Green
                    cmdRecherchePatchDispo.Visible = True
                Else
                    lblRecherchePatchDispo.Text = "(Aucun nouveau patch disponible)"
                    ' cCouleurDefaut is never assigned, so it holds Color.Empty, which lets the
                    ' label fall back to its inherited colour.
                    lblRecherchePatchDispo.ForeColor = cCouleurDefaut
                    cmdRecherchePatchDispo.Visible = False
                End If
            Else
                ' A non-numeric reply is an error. The exact text "Erreur BlackList" gets the
                ' maintenance message, and any other text is shown in red as received.
                If sDateDernierPatch.CompareTo("Erreur BlackList") = 0 Then
                    lblRecherchePatchDispo.Text = "Vous n'êtes plus sous contrat de maintenance"
                Else
                    lblRecherchePatchDispo.Text = sDateDernierPatch
                End If
                lblRecherchePatchDispo.ForeColor = System.Drawing.Color.Red
                cmdRecherchePatchDispo.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Starts TSVersion.exe with the argument "HYPER" and closes this window. If the file is
    ''' absent, the click does nothing.
    ''' </summary>
    Private Sub cmdRecherchePatchDispo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecherchePatchDispo.Click

        If System.IO.File.Exists(Variables.AppDir & "\BIN\TSVersion.exe") Then
            VELRELIA.Environnement.Environnement.RunAppli(Variables.AppDir & "\BIN\TSVersion.exe", "HYPER")
            Me.Close()
        End If


    End Sub

#End Region

#Region "service"

    ''' <summary>
    ''' Shared by both service buttons; the sender's Name picks the service. The button caption set
    ''' by GetEtatServiceLocal is the state that drives the action, so changing those captions
    ''' changes what a click does.
    ''' </summary>
    Private Sub cmdEtatService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEtatServiceLorbeVo.Click, cmdEtatServicePostgreSql.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim iService As ServiceDispo
        Dim sService As String = ""
        Dim txtEtat As Infragistics.Win.UltraWinEditors.UltraTextEditor = Nothing
        Dim cmdEtat As Infragistics.Win.Misc.UltraButton

        cmdEtat = Nothing
        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            Case "cmdEtatServiceLorbeVo"
                iService = ServiceDispo.LorbeVo
                sService = "LorbeVo"
                cmdEtat = cmdEtatServiceLorbeVo
            Case "cmdEtatServicePostgreSql"
                iService = ServiceDispo.PostgreSql
                sService = VELRELIA.Environnement.Environnement.GetPostgreSqlServiceName()
                cmdEtat = cmdEtatServicePostgreSql
        End Select

        'si le service n'a pas été trouvé
        If cmdEtat.Text = "Rechercher" Then

            'lancement du gestionnaire de service
            Try
                VELRELIA.Environnement.Environnement.RunAppli("Services.msc")
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Else

            'récupérer la liste des services SUR L'ORDI LOCAL et chercher le service concerné
            Dim ServicesArray As System.ServiceProcess.ServiceController() = GetServices()
            Dim ServiceX As System.ServiceProcess.ServiceController
            ' Only the first service whose name matches is acted on. Each branch and the catch
            ' leave the loop.
            For Each ServiceX In ServicesArray
                If ServiceX.ServiceName = sService Then
                    Try

                        'arrêt ou démarrage du service
                        If cmdEtat.Text = "Démarrer" Then
                            If iService = ServiceDispo.PostgreSql Then
                                Try
                                    ' A postmaster.pid left over from an earlier run can keep
                                    ' PostgreSQL from starting, so it is removed first. Failure to
                                    ' delete it is ignored and the start is still tried.
                                    If System.IO.File.Exists("C:\VELRELIA\PostgreSQL\data\postmaster.pid") Then
                                        System.IO.File.Delete("C:\VELRELIA\PostgreSQL\data\postmaster.pid")
                                    End If
                                Catch
                                End Try
                            End If
                            ' Start and Stop return without waiting for the service to reach its
                            ' new state. The state is read right away and again after the pause
                            ' below.
                            ServiceX.Start()
                            Exit For
                        ElseIf cmdEtat.Text = "Arrêter" Then
                            ServiceX.Stop()
                            Exit For
                        End If

                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    Exit For
                End If
            Next

            'afficher l'état du service suite au démarrage ou arret
            Call GetEtatServiceLocal(iService)

            ' Blocks the UI thread for 2 seconds so the second state read, after the If, can catch
            ' the service having moved past its pending state.
            Threading.Thread.Sleep(2000)

        End If

        'afficher l'état du service suite au démarrage ou arret
        Call GetEtatServiceLocal(iService)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        cmdEtat.Focus()

    End Sub

    ''' <summary>
    ''' Finds the service among the local services and sets the state text and button caption.
    ''' Pending states disable the button so no second command can be sent while the service is
    ''' changing state.
    ''' </summary>
    Private Sub GetEtatServiceLocal(ByVal iService As ServiceDispo)
        Dim bTrouve As Boolean = False
        Dim sService As String = ""
        Dim txtEtat As Infragistics.Win.UltraWinEditors.UltraTextEditor = Nothing
        Dim cmdEtat As Infragistics.Win.Misc.UltraButton

        cmdEtat = Nothing
        Select Case iService
            Case ServiceDispo.LorbeVo
                sService = "LorbeVo"
                txtEtat = txtEtatServiceLorbeVo
                cmdEtat = cmdEtatServiceLorbeVo
            Case ServiceDispo.PostgreSql
                sService = VELRELIA.Environnement.Environnement.GetPostgreSqlServiceName()
                txtEtat = txtEtatServicePostgreSql
                cmdEtat = cmdEtatServicePostgreSql
        End Select

        'récupérer la liste des services SUR L'ORDI LOCAL et chercher le service concerné
        Dim ServiceX As System.ServiceProcess.ServiceController
        Dim ServicesArray As System.ServiceProcess.ServiceController() = GetServices()
        ' The loop does not stop at the first match, so with duplicate names the last matching
        ' service wins.
        For Each ServiceX In ServicesArray
            If ServiceX.ServiceName = sService Then
                bTrouve = True
                Select Case ServiceX.Status
                    Case System.ServiceProcess.ServiceControllerStatus.ContinuePending
                        txtEtat.Text = "Redémarrage en cours ..."
                        cmdEtat.Text = "Arrêter"
                        cmdEtat.Enabled = False
                    Case System.ServiceProcess.ServiceControllerStatus.Paused
                        txtEtat.Text = "Suspendu"
                        cmdEtat.Text = "Arrêter"
                        cmdEtat.Enabled = True
                    Case System.ServiceProcess.ServiceControllerStatus.PausePending
                        txtEtat.Text = "Suspension en cours ..."
                        cmdEtat.Text = "Arrêter"
                        cmdEtat.Enabled = False
                    Case System.ServiceProcess.ServiceControllerStatus.Running
                        txtEtat.Text = "Démarré"
                        cmdEtat.Text = "Arrêter"
                        cmdEtat.Enabled = True
                    Case System.ServiceProcess.ServiceControllerStatus.StartPending
                        txtEtat.Text = "Démarrage en cours ..."
                        cmdEtat.Text = "Arrêter"
                        cmdEtat.Enabled = False
                    Case System.ServiceProcess.ServiceControllerStatus.Stopped
                        txtEtat.Text = "Arrêté"
                        cmdEtat.Text = "Démarrer"
                        cmdEtat.Enabled = True
                    Case System.ServiceProcess.ServiceControllerStatus.StopPending
                        txtEtat.Text = "Arrêt en cours ..."
                        cmdEtat.Text = "Démarrer"
                        cmdEtat.Enabled = False
                    ' Any status not listed above is shown as unknown and offers a start.
                    Case Else
                        txtEtat.Text = "Inconnu"
                        cmdEtat.Text = "Démarrer"
                        cmdEtat.Enabled = True
                End Select
            End If
        Next

        'le service n'a pas été trouvé
        If Not bTrouve Then
            txtEtat.Text = "Service non trouvé"
            cmdEtat.Text = "Rechercher"
            cmdEtat.Enabled = True
        End If

        ' Forces an immediate repaint so the new state shows even when the caller then blocks the
        ' UI thread in Sleep.
        Me.Update()

    End Sub

    ''' <summary>
    ''' Services of this PC. Outside Windows, Mono has no service manager and throws
    ''' NotImplementedException: no service is listed, so each service shows as not found.
    ''' </summary>
    Private Shared Function GetServices() As System.ServiceProcess.ServiceController()
        Try
            Return System.ServiceProcess.ServiceController.GetServices()
        Catch ex As NotImplementedException
            Return New System.ServiceProcess.ServiceController() {}
        End Try
    End Function

#End Region

#Region "Paiement en ligne"

    ''' <summary>
    ''' Treats online payment as active when at least one establishment config has both a login and
    ''' a password. Only then is the connection test started on its worker.
    ''' </summary>
    Private Sub TesterConnexionPaiementEnLigne()

        Try
            Dim bActif As Boolean = False
            Dim ListEtab As Dictionary(Of Long, TSF_EtabConfig) = Variables.ListEtabConfig

            For Each iEtab As Integer In ListEtab.Keys
                If ListEtab(iEtab).EtabEspaceNum_Pwd <> "" AndAlso ListEtab(iEtab).EtabEspaceNum_Login <> "" Then
                    bActif = True
                    Exit For
                End If
            Next

            If bActif Then
                thread_ConnexionPaiementEnLigne.RunWorkerAsync()
            Else
                lblConnexionPaiementEnLigne.Text = "Module non activé"
                lblConnexionPaiementEnLigne.Visible = True
            End If
        Catch ex As Exception
            lblConnexionPaiementEnLigne.Text = "Une erreur inconnue est survenue"
            lblConnexionPaiementEnLigne.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a worker thread. Any exception from creating or querying the Synchro object counts
    ''' as a failed connection, and the Using block disposes it either way.
    ''' </summary>
    Private Sub thread_ConnexionPaiementEnLigne_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles thread_ConnexionPaiementEnLigne.DoWork

        AfficherDebutConnexionPaiementEnLigne()

        Dim bConnexionOk As Boolean = False
        Try
            Using oSynchro As New VELRELIA.EspaceNum.Synchro
                oSynchro.ShowMessage = False
                oSynchro.Hote_Id = 0
                bConnexionOk = oSynchro.IsConnexionOK()
            End Using
        Catch
        End Try

        AfficherResultatConnexionPaiementEnLigne(bConnexionOk)

    End Sub

    Private Sub AfficherDebutConnexionPaiementEnLigne()

        ' The title, spinner and result label are only shown once a test actually starts. When the
        ' module is inactive, only the result label appears.
        If Me.InvokeRequired Then
            Dim d As New AfficherDebutConnexionPaiementEnLigneCallback(AddressOf AfficherDebutConnexionPaiementEnLigne)
            Me.Invoke(d)
        Else
            lblTitreConnexionPaiementEnLigne.Visible = True
            imgConnexionPaiementEnLigne.Visible = True
            lblConnexionPaiementEnLigne.Visible = True
        End If

    End Sub

    Private Sub AfficherResultatConnexionPaiementEnLigne(ByVal bConnexionOk As Boolean)
        Dim d As AfficherResultatConnexionPaiementEnLigneCallback
        Dim cCouleurDefaut As System.Drawing.Color

        If Me.InvokeRequired Then
            d = New AfficherResultatConnexionPaiementEnLigneCallback(AddressOf AfficherResultatConnexionPaiementEnLigne)
            Me.Invoke(d, New Object() {bConnexionOk})
        Else
            imgConnexionPaiementEnLigne.Visible = False
            If bConnexionOk Then
                lblConnexionPaiementEnLigne.Text = "Connexion réussie"
                ' Color.Empty, since cCouleurDefaut is never assigned, so a success takes the
                ' label's inherited colour.
                lblConnexionPaiementEnLigne.ForeColor = cCouleurDefaut
            Else
                lblConnexionPaiementEnLigne.Text = "Echec de connexion"
                lblConnexionPaiementEnLigne.ForeColor = System.Drawing.Color.Red
            End If
        End If

    End Sub

#End Region

#Region "Sauvegarde par Internet"

    ''' <summary>
    ''' The backup connection test only runs when the application entry at index 26 of
    ''' Variables.ListAppli reports itself active. Otherwise, or if that check throws, a message is
    ''' shown instead.
    ''' </summary>
    Private Sub TesterConnexionBackupOnLine()

        Try
            If Variables.ListAppli(26).IsActivate() Then
                thread_ConnexionBackupOnLine.RunWorkerAsync()
            Else
                lblConnexionBackupOnLine.Text = "Module non activé"
                lblConnexionBackupOnLine.Visible = True
            End If
        Catch ex As Exception
            lblConnexionBackupOnLine.Text = "Une erreur inconnue est survenue"
            lblConnexionBackupOnLine.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a worker thread. A constructor or connection exception counts as a failure, and the
    ''' Using block disposes the object.
    ''' </summary>
    Private Sub thread_ConnexionBackupOnLine_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles thread_ConnexionBackupOnLine.DoWork

        AfficherDebutConnexionBackupOnLine()

        Dim bConnexionOk As Boolean = False
        Try
            Using oBackup As New VELRELIA.Web.BackupOnLine("0000", False, False)
                bConnexionOk = oBackup.IsConnexionOK()
            End Using
        Catch
        End Try

        AfficherResultatConnexionBackupOnLine(bConnexionOk)

    End Sub

    Private Sub AfficherDebutConnexionBackupOnLine()

        If Me.InvokeRequired Then
            Dim d As New AfficherDebutConnexionBackupOnLineCallback(AddressOf AfficherDebutConnexionBackupOnLine)
            Me.Invoke(d)
        Else
            lblTitreConnexionBackupOnLine.Visible = True
            imgConnexionBackupOnLine.Visible = True
            lblConnexionBackupOnLine.Visible = True
        End If

    End Sub

    Private Sub AfficherResultatConnexionBackupOnLine(ByVal bConnexionOk As Boolean)
        Dim d As AfficherResultatConnexionBackupOnLineCallback
        Dim cCouleurDefaut As System.Drawing.Color

        ' Same marshalling pattern as the other display methods: a call from the worker is re-sent
        ' synchronously to the UI thread.
        If Me.InvokeRequired Then
            d = New AfficherResultatConnexionBackupOnLineCallback(AddressOf AfficherResultatConnexionBackupOnLine)
            Me.Invoke(d, New Object() {bConnexionOk})
        Else
            imgConnexionBackupOnLine.Visible = False
            If bConnexionOk Then
                lblConnexionBackupOnLine.Text = "Connexion réussie"
                lblConnexionBackupOnLine.ForeColor = cCouleurDefaut
            Else
                lblConnexionBackupOnLine.Text = "Echec de connexion"
                lblConnexionBackupOnLine.ForeColor = System.Drawing.Color.Red
            End If
        End If

    End Sub

#End Region

#Region "Tab Ressource"

    Private Sub ChargeTabPageRessource()

        SelectListeRessources()

    End Sub

    ''' <summary>
    ''' Builds one row per file directly in AppDir\Bin, without subfolders. The type is the
    ''' extension without its dot, in capitals, so "tools.dll" gives "DLL" and a file without an
    ''' extension gets an empty type.
    ''' </summary>
    Private Sub SelectListeRessources()
        Dim dt As New DataTable
        dt.Columns.Add("Fichier", GetType(String))
        dt.Columns.Add("TypeFichier", GetType(String))
        dt.Columns.Add("DateModif", GetType(DateTime))
        dt.Columns.Add("Version", GetType(String))

        Dim fi As System.IO.FileInfo
        Dim ListeFichiers As String() = System.IO.Directory.GetFiles(Variables.AppDir & "\Bin")
        Dim sFichier As String = ""
        Dim dr As DataRow

        For Each sFichier In ListeFichiers
            dr = dt.NewRow
            fi = New System.IO.FileInfo(sFichier)
            dr("Fichier") = fi.Name
            dr("TypeFichier") = fi.Extension.Trim("."c).ToUpper
            dr("DateModif") = fi.LastWriteTime
            ' Only DLL and EXE files carry a version. Every other type gets an empty string, so
            ' the column holds no DBNull.
            If dr("TypeFichier") = "DLL" OrElse dr("TypeFichier") = "EXE" Then
                dr("Version") = VELRELIA.IO.File.GetVersion(sFichier)
            Else
                dr("Version") = ""
            End If
            dt.Rows.Add(dr)
        Next

        ' The grid must be bound first, because the band columns that ModifGridRessource formats
        ' exist only after the DataSource is set.
        grdRessource.DataSource = dt
        ModifGridRessource()

    End Sub

    Private Sub ModifGridRessource()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdRessource.Bands(0)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        For Each col In band.Columns
            ' Each header caption comes from the resource file under a key built from the form
            ' name and the column key.
            col.Header.Caption = CStr(rmLibelle.GetObject(Me.Name & "." & col.Key))
        Next

        band.Columns("DateModif").MaskInput = "dd/mm/yyyy hh:mm:ss"

        band.Columns("Fichier").Width = 130
        band.Columns("TypeFichier").Width = 50
        band.Columns("DateModif").Width = 120
        band.Columns("Version").Width = 60

        band.Columns("TypeFichier").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        band.Columns("DateModif").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        grdRessource.Pyjama()

    End Sub

#End Region

End Class
