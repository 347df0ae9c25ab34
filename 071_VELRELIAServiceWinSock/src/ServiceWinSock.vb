''' <summary>
''' Le service "LorbeVo" d'un PC (voir ProjectInstaller) : il écoute sur le port des clients
''' (ClientWinSock.Remote), lit une trame par connexion, fait ce qu'elle demande sur ce PC et
''' répond par une trame : l'action demandée quand elle a réussi, None et l'erreur sinon.
''' Les messages popup s'affichent par l'icône de frmNotify. Chaque demande est notée dans
''' LOG\LogClientWinSock.txt du répertoire LorbeVo.
''' </summary>
Public Class ServiceWinSock
    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>Les programmes LorbeVo qu'arrête StopAppliTS (noms des processus)</summary>
    Private Shared ReadOnly ProgrammesLorbeVo As String() = {"BarreVELRELIA", "Cafet", "Centrale", "CompteKiosk", "ConsultLog", "ELRETRA", "Export", "Import", "Evrotec", "Kiosk", "RemoteManager", "SauveTS", "Self", "SelfAuto", "TeleAcces", "TeleAccess", "TS", "TSBiometrie", "Verif", "Verif2", "Vision"}

    Private Listener As Net.Sockets.TcpListener
    Private ThreadEcoute As Threading.Thread
    Private ThreadNotify As Threading.Thread
    Private fNotify As frmNotify
    Private NotifyPret As New Threading.ManualResetEvent(False)
    Private _Port As Integer
    Private _RepertoireVELRELIA As String

    Public Sub New()
        ServiceName = "LorbeVo"
        _Port = My.Settings.PortServiceWinSock
        _RepertoireVELRELIA = My.Settings.RepertoireVELRELIA
        ' Sans réglage : le répertoire au-dessus de BIN, où sont les programmes
        If _RepertoireVELRELIA = "" Then _RepertoireVELRELIA = IO.Path.GetDirectoryName(IO.Path.GetDirectoryName(GetType(ServiceWinSock).Assembly.Location))
    End Sub

#Region "Propriétés"
    Public ReadOnly Property Port() As Integer
        Get
            Return _Port
        End Get
    End Property

    ''' <summary>Le répertoire d'installation de LorbeVo sur ce PC</summary>
    Public Property RepertoireVELRELIA() As String
        Get
            Return _RepertoireVELRELIA
        End Get
        Set(ByVal value As String)
            _RepertoireVELRELIA = value
        End Set
    End Property
#End Region

#Region "Démarrage"
    ''' <summary>
    ''' Sous mono-service (ou le gestionnaire de services de Windows), ServiceBase.Run ; lancé
    ''' comme un programme (mono VELRELIAServiceWinSock.exe), le service tourne jusqu'à la fin du
    ''' processus.
    ''' </summary>
    <MTAThread()> _
    Public Shared Sub Main(ByVal args As String())
        Dim service As New ServiceWinSock
        ' mono-service se signale par le rappel ServiceBase.RunService de Mono
        Dim hoteMono As Reflection.FieldInfo = GetType(System.ServiceProcess.ServiceBase).GetField("RunService", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        If (hoteMono IsNot Nothing AndAlso hoteMono.GetValue(Nothing) IsNot Nothing) OrElse (Type.GetType("Mono.Runtime") Is Nothing AndAlso Not Environment.UserInteractive) Then
            System.ServiceProcess.ServiceBase.Run(service)
        Else
            service.Demarrer()
            Console.WriteLine("Service LorbeVo à l'écoute sur le port " & service.Port)
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End If
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        Demarrer()
    End Sub

    Protected Overrides Sub OnStop()
        Arreter()
    End Sub

    Public Sub Demarrer()
        ' L'icône de notification vit sur son propre thread d'interface
        ThreadNotify = New Threading.Thread(AddressOf BoucleNotify)
        ThreadNotify.IsBackground = True
        ThreadNotify.SetApartmentState(Threading.ApartmentState.STA)
        ThreadNotify.Start()

        Listener = New Net.Sockets.TcpListener(Net.IPAddress.Any, _Port)
        Listener.Start()
        ThreadEcoute = New Threading.Thread(AddressOf BoucleEcoute)
        ThreadEcoute.IsBackground = True
        ThreadEcoute.Start()
        EcritLog("Démarrage du service sur le port " & _Port)
    End Sub

    Public Sub Arreter()
        If Listener IsNot Nothing Then Listener.Stop()
        Listener = Nothing
        If fNotify IsNot Nothing AndAlso fNotify.IsHandleCreated Then
            Try
                fNotify.Invoke(New MethodInvoker(AddressOf fNotify.Close))
            Catch ex As Exception
            End Try
        End If
        EcritLog("Arrêt du service")
    End Sub

    Private Sub BoucleNotify()
        Try
            fNotify = New frmNotify
            AddHandler fNotify.Load, Sub() NotifyPret.Set()
            Application.Run(fNotify)
        Catch ex As Exception
            ' Pas d'écran sur ce PC : les messages ne pourront pas s'afficher
            fNotify = Nothing
            EcritLog("Icône de notification indisponible : " & ex.Message)
            NotifyPret.Set()
        End Try
    End Sub

    Private Sub BoucleEcoute()
        Dim ecoute As Net.Sockets.TcpListener = Listener
        Do
            Try
                Dim client As Net.Sockets.TcpClient = ecoute.AcceptTcpClient()
                Threading.ThreadPool.QueueUserWorkItem(AddressOf TraiterClient, client)
            Catch ex As Exception
                ' Listener arrêté
                Exit Do
            End Try
        Loop
    End Sub
#End Region

#Region "Traitement d'une demande"
    Private Sub TraiterClient(ByVal etat As Object)
        Dim client As Net.Sockets.TcpClient = CType(etat, Net.Sockets.TcpClient)
        Dim flux As Net.Sockets.NetworkStream = client.GetStream()
        Dim trame As String = ""
        Try
            trame = LitTrame(flux)
            Dim action As Protocole.Action = Protocole.Action.None
            Dim message As String = Protocole.Trame.GetMessage(trame, action)
            Dim destinataire As String = Protocole.Trame.GetDestinataire(trame)
            If Not Protocole.Trame.IsTrameValid(trame) Then Throw New Exception("Trame invalide")
            ' Les demandes de l'espace numérique portent un identifiant et un mot de passe : pas dans le journal
            Select Case action
                Case Protocole.Action.SupprimerHistoriquePassage, Protocole.Action.SupprimerHistoriqueEncaissement, Protocole.Action.ModifierHistoriquePassage
                    EcritLog(action.ToString())
                Case Else
                    EcritLog(action.ToString() & " : " & message.Replace(Protocole.Constantes.Separateurs.ELEMENT, " "c))
            End Select

            Dim reponse As String = ""
            Select Case action
                Case Protocole.Action.ShowMessage
                    AfficherMessage(Parametre(message, 1), CInt(Val(Parametre(message, 0))))
                Case Protocole.Action.ListDir
                    reponse = String.Join(Protocole.Constantes.Separateurs.ELEMENT, IO.Directory.GetDirectories(message))
                Case Protocole.Action.ListFile
                    reponse = ListeFichiers(Parametre(message, 0), Parametre(message, 1))
                Case Protocole.Action.ToSendFile
                    EnvoyerFichier(flux, destinataire, message)
                    Exit Select
                Case Protocole.Action.GetDirVELRELIA
                    reponse = _RepertoireVELRELIA
                Case Protocole.Action.VersionTS
                    reponse = VersionTS()
                Case Protocole.Action.NumUpdateTS
                    reponse = NumUpdateTS()
                Case Protocole.Action.StopAppliTS
                    ArreterProgrammes()
                Case Protocole.Action.RestartServeurBDD
                    RedemarrerServeurBDD()
                Case Else
                    ' L'espace numérique, Pronote, MySodexo et les cartes IP ne sont pas servis ici
                    Throw New Exception("Demande non prise en charge par le service LorbeVo de ce PC : " & action.ToString())
            End Select
            If action <> Protocole.Action.ToSendFile Then Repondre(flux, Protocole.Trame.SetTrame(destinataire, action, reponse))
        Catch ex As Exception
            EcritLog("Erreur : " & ex.Message)
            Try
                Repondre(flux, Protocole.Trame.SetTrame(Protocole.Trame.GetDestinataire(trame), Protocole.Action.None, ex.Message))
            Catch
            End Try
        Finally
            Try
                client.Client.Shutdown(Net.Sockets.SocketShutdown.Send)
            Catch
            End Try
            client.Close()
        End Try
    End Sub

    ''' <summary>Lit jusqu'à la fin de trame (ou la fermeture par le client)</summary>
    Private Function LitTrame(ByVal flux As Net.Sockets.NetworkStream) As String
        Dim donnees As New IO.MemoryStream
        Dim tampon(8191) As Byte
        Dim n As Integer
        Do
            n = flux.Read(tampon, 0, tampon.Length)
            If n <= 0 Then Exit Do
            donnees.Write(tampon, 0, n)
        Loop Until tampon(n - 1) = AscW(Protocole.Constantes.Separateurs.FIN_TRAME)
        Return Protocole.Encode.GetString(donnees.ToArray(), 0, CInt(donnees.Length))
    End Function

    Private Sub Repondre(ByVal flux As Net.Sockets.NetworkStream, ByVal trame As String)
        Dim octets As Byte() = Protocole.Encode.GetBytes(trame)
        flux.Write(octets, 0, octets.Length)
        flux.Flush()
    End Sub

    ''' <summary>Le n-ième paramètre d'une demande ("" s'il manque)</summary>
    Private Function Parametre(ByVal message As String, ByVal index As Integer) As String
        Dim parametres As String() = message.Split(Protocole.Constantes.Separateurs.ELEMENT)
        If index < parametres.Length Then Return parametres(index)
        Return ""
    End Function
#End Region

#Region "Les demandes"
    Private Sub AfficherMessage(ByVal texte As String, ByVal delai As Integer)
        NotifyPret.WaitOne(10000)
        If fNotify Is Nothing OrElse Not fNotify.IsHandleCreated Then Throw New Exception("Affichage des messages impossible sur ce PC")
        Dim titre As String = "LorbeVo"
        ' Les alertes d'imprimante envoyées par SendNotifPrinter_PopupBroadcast
        If texte.StartsWith("NOTIF_IMPRIMANTE") Then
            titre = "LorbeVo - Imprimante"
            texte = texte.Substring("NOTIF_IMPRIMANTE".Length)
        End If
        fNotify.Invoke(New MethodInvoker(Sub()
                                             fNotify.NotifyIcon.BalloonTipTitle = titre
                                             fNotify.NotifyIcon.BalloonTipText = texte
                                             fNotify.NotifyIcon.ShowBalloonTip(IIf(delai > 0, delai * 1000, 30000))
                                         End Sub))
        EcritLog("Message affiché : " & texte)
    End Sub

    ''' <summary>Chaque fichier : chemin, taille, date de modification, attributs, version</summary>
    Private Function ListeFichiers(ByVal repertoire As String, ByVal filtre As String) As String
        Dim elements As New List(Of String)
        If filtre = "" Then filtre = "*"
        For Each fichier As String In IO.Directory.GetFiles(repertoire, filtre)
            Dim fi As New IO.FileInfo(fichier)
            Dim version As String = Diagnostics.FileVersionInfo.GetVersionInfo(fichier).FileVersion
            elements.Add(String.Join(Protocole.Constantes.Separateurs.SOUS_ELEMENT, New String() {fi.FullName, CStr(fi.Length), CStr(fi.LastWriteTime.Ticks), CStr(CInt(fi.Attributes)), If(version, "")}))
        Next
        Return String.Join(Protocole.Constantes.Separateurs.ELEMENT, elements.ToArray())
    End Function

    ''' <summary>Le fichier est le message de la trame de réponse (ToSendFile)</summary>
    Private Sub EnvoyerFichier(ByVal flux As Net.Sockets.NetworkStream, ByVal destinataire As String, ByVal fichier As String)
        If Not IO.File.Exists(fichier) Then Throw New Exception("Fichier introuvable sur " & Environment.MachineName & " : " & fichier)
        Dim octets As Byte() = IO.File.ReadAllBytes(fichier)
        Dim trameP1 As String = "", trameP2 As String = ""
        Protocole.Trame.SetTrame(destinataire, Protocole.Action.ToSendFile, "", trameP1, trameP2)
        Dim debut As Byte() = Protocole.Encode.GetBytes(trameP1)
        Dim fin As Byte() = Protocole.Encode.GetBytes(trameP2)
        flux.Write(debut, 0, debut.Length)
        flux.Write(octets, 0, octets.Length)
        flux.Write(fin, 0, fin.Length)
        flux.Flush()
    End Sub

    ''' <summary>La version de LorbeVo installée : celle de BIN\TS.exe</summary>
    Private Function VersionTS() As String
        Dim fichier As String = IO.Path.Combine(IO.Path.Combine(_RepertoireVELRELIA, "BIN"), "TS.exe")
        If Not IO.File.Exists(fichier) Then Throw New Exception("LorbeVo n'est pas installé sur " & Environment.MachineName & " (" & fichier & ")")
        Return Diagnostics.FileVersionInfo.GetVersionInfo(fichier).FileVersion
    End Function

    ''' <summary>Le numéro de mise à jour : la 2e ligne de BIN\VersionTS.txt, 0 sans ce fichier</summary>
    Private Function NumUpdateTS() As String
        Dim fichier As String = IO.Path.Combine(IO.Path.Combine(_RepertoireVELRELIA, "BIN"), "VersionTS.txt")
        If Not IO.File.Exists(fichier) Then Return "0"
        Dim lignes As String() = IO.File.ReadAllLines(fichier)
        If lignes.Length < 2 Then Return "0"
        Return lignes(1).Trim()
    End Function

    Private Sub ArreterProgrammes()
        Dim moi As Integer = Process.GetCurrentProcess().Id
        For Each pr As Process In Process.GetProcesses()
            For Each nom As String In ProgrammesLorbeVo
                If pr.Id <> moi AndAlso pr.ProcessName.Equals(nom, StringComparison.OrdinalIgnoreCase) Then
                    EcritLog("Arrêt de " & pr.ProcessName)
                    pr.Kill()
                    pr.WaitForExit(10000)
                End If
            Next
        Next
    End Sub

    ''' <summary>Redémarre le service du serveur de base de données de ce PC (My.Settings.NomServiceBDD)</summary>
    Private Sub RedemarrerServeurBDD()
        Using sc As New System.ServiceProcess.ServiceController(My.Settings.NomServiceBDD)
            If sc.Status <> System.ServiceProcess.ServiceControllerStatus.Stopped Then
                sc.Stop()
                sc.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
            End If
            sc.Start()
        End Using
    End Sub
#End Region

    Private Sub EcritLog(ByVal texte As String)
        Try
            Dim repertoire As String = IO.Path.Combine(_RepertoireVELRELIA, "LOG")
            If Not IO.Directory.Exists(repertoire) Then IO.Directory.CreateDirectory(repertoire)
            SyncLock ProgrammesLorbeVo
                IO.File.AppendAllText(IO.Path.Combine(repertoire, "LogClientWinSock.txt"), Now.ToString("dd/MM/yyyy HH:mm:ss") & " " & texte & vbCrLf)
            End SyncLock
        Catch
        End Try
    End Sub

End Class
