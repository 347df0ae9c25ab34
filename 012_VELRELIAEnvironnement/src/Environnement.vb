Imports System.Globalization
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports Microsoft.Win32

''' <summary>
''' Environnement du poste : réglages régionaux, réseau, programmes lancés, démarrage avec
''' Windows, service PostgreSQL, date et heure du système. Module : les appelants écrivent
''' Environnement.Environnement.X comme Environnement.X.
''' </summary>
Public Module Environnement

    ''' <summary>
    ''' Raccourci de démarrage avec Windows : Ajouter, Desktop et StartUpAll le posent (StartUpAll
    ''' pour tous les utilisateurs), Supprimer, none et NOT_StartUp l'enlèvent.
    ''' </summary>
    Public Enum ShortCut
        none = 0
        Ajouter = 1
        Supprimer = 2
        Desktop = 3
        StartUpAll = 4
        NOT_StartUp = 5
    End Enum

    Private Const CLE_DEMARRAGE As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Private Const CLE_POSTGRESQL As String = "SOFTWARE\PostgreSQL"

    <StructLayout(LayoutKind.Sequential)>
    Private Structure SYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayOfWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Function SetLocalTime(ByRef lpSystemTime As SYSTEMTIME) As Boolean
    End Function

#Region " Réglages régionaux"
    'Symbole monétaire du poste (€)
    Public Function GetCurrencySymbol() As String
        Return NumberFormatInfo.CurrentInfo.CurrencySymbol
    End Function

    'Séparateur décimal du poste ("," en français)
    Public Function GetDecimalSeparator() As Char
        Return NumberFormatInfo.CurrentInfo.NumberDecimalSeparator.Chars(0)
    End Function
#End Region

#Region " Réseau"
    Public Function GetMachineName() As String
        Return System.Environment.MachineName
    End Function

    ''' <summary>
    ''' Première adresse IPv4 du poste hors boucle locale, sinon 127.0.0.1.
    ''' </summary>
    Public Function GetIpAdresse() As String
        Try
            For Each ip As IPAddress In Dns.GetHostAddresses(Dns.GetHostName())
                If ip.AddressFamily = AddressFamily.InterNetwork AndAlso Not IPAddress.IsLoopback(ip) Then Return ip.ToString
            Next
            For Each carte As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If carte.OperationalStatus <> OperationalStatus.Up Then Continue For
                For Each ua As UnicastIPAddressInformation In carte.GetIPProperties().UnicastAddresses
                    If ua.Address.AddressFamily = AddressFamily.InterNetwork AndAlso Not IPAddress.IsLoopback(ua.Address) Then Return ua.Address.ToString
                Next
            Next
        Catch ex As Exception
        End Try
        Return "127.0.0.1"
    End Function

    ''' <summary>
    ''' Adresse MAC de la première carte réseau active (hors boucle locale), en "00-1A-2B-3C-4D-5E".
    ''' </summary>
    Public Function GetMacAdresse() As String
        For Each carte As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If carte.NetworkInterfaceType = NetworkInterfaceType.Loopback OrElse carte.OperationalStatus <> OperationalStatus.Up Then Continue For
            Dim octets() As Byte = carte.GetPhysicalAddress().GetAddressBytes()
            If octets.Length = 0 Then Continue For
            Return String.Join("-", Array.ConvertAll(octets, Function(b) b.ToString("X2")))
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Vrai sur un poste de client ; faux sur un ordinateur VELRELIA (poste du domaine VELRELIA),
    ''' où les échanges avec les serveurs des clients ne doivent pas partir.
    ''' </summary>
    Public Function IsPcClient(ByVal Proxy As WebProxy) As Boolean
        Return Not String.Equals(System.Environment.UserDomainName, "VELRELIA", StringComparison.OrdinalIgnoreCase)
    End Function
#End Region

#Region " Programmes"
    'Lancer un programme ou un document
    Public Sub RunAppli(ByVal Fichier As String, Optional ByVal Arguments As String = "")
        Process.Start(Fichier, Arguments)
    End Sub

    'Ouvrir un fichier avec le programme associé
    Public Sub ExecuteFile(ByVal Fichier As String)
        Dim psi As New ProcessStartInfo(Fichier)
        psi.UseShellExecute = True
        Process.Start(psi)
    End Sub

    'Lancer une commande avec les droits administrateur (élévation demandée à l'utilisateur)
    Public Sub ExecuteCommandeEnTantQueAdmin(ByVal Commande As String, ByVal Arguments As String)
        Dim psi As New ProcessStartInfo(Commande, Arguments)
        psi.UseShellExecute = True
        psi.Verb = "runas"
        psi.WindowStyle = ProcessWindowStyle.Hidden
        Process.Start(psi)
    End Sub

    Public Function IsAdmin() As Boolean
        Return New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    'Check si un programme tourne (nom du processus sans .exe)
    Public Function IsAppliRunning(ByVal NomAppli As String) As Boolean
        Return Process.GetProcessesByName(NomAppli).Length > 0
    End Function

    'Arrêter toutes les instances d'un programme ; avec Attendre, jusqu'à leur fin
    Public Sub StopAppli(ByVal NomAppli As String, Optional ByVal Attendre As Boolean = True)
        For Each p As Process In Process.GetProcessesByName(NomAppli)
            If p.Id = Process.GetCurrentProcess().Id Then Continue For
            Try
                p.Kill()
                If Attendre Then p.WaitForExit(10000)
            Catch ex As Exception
                ' Processus déjà terminé entre-temps.
            End Try
        Next
    End Sub

    'Mettre au premier plan la fenêtre principale d'un programme lancé
    Public Sub SetFocusAppli(ByVal NomAppli As String)
        For Each p As Process In Process.GetProcessesByName(NomAppli)
            If p.MainWindowHandle <> IntPtr.Zero Then
                User32.SetForegroundWindow(p.MainWindowHandle.ToInt32())
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Numéro de processus d'un autre Self (bSelf) ou d'une autre Centrale lancé sur ce poste avec
    ''' la même configuration ("-evrotec N", 0 sans numéro) ; 0 s'il n'y en a pas.
    ''' </summary>
    Public Function GetOtherSelfOrCentraleRunningPID(ByVal bSelf As Boolean, ByVal NumEvrotec As Integer) As Integer
        For Each p As Process In Process.GetProcessesByName(If(bSelf, "Self", "Centrale"))
            If p.Id = Process.GetCurrentProcess().Id Then Continue For
            If GetNumEvrotec(GetLigneDeCommande(p.Id)) = NumEvrotec Then Return p.Id
        Next
        Return 0
    End Function

    Private Function GetLigneDeCommande(ByVal Pid As Integer) As String
        Dim sFichier As String = "/proc/" & Pid & "/cmdline"
        If System.IO.File.Exists(sFichier) Then Return System.IO.File.ReadAllText(sFichier).Replace(ControlChars.NullChar, " "c)
        Using req As New Management.ManagementObjectSearcher("SELECT CommandLine FROM Win32_Process WHERE ProcessId = " & Pid)
            For Each mo As Management.ManagementObject In req.Get()
                Return CStr(mo("CommandLine"))
            Next
        End Using
        Return ""
    End Function

    Private Function GetNumEvrotec(ByVal LigneDeCommande As String) As Integer
        Dim args() As String = LigneDeCommande.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim i As Integer = Array.FindIndex(args, Function(a) a.ToLower = "-evrotec")
        Dim num As Integer = 0
        If i >= 0 AndAlso i + 1 < args.Length Then Integer.TryParse(args(i + 1), num)
        Return num
    End Function

    ''' <summary>
    ''' Attente qui laisse l'interface se redessiner et traiter ses événements.
    ''' </summary>
    Public Sub xWait(ByVal MiliSecToWait As Long)
        Dim Fin As Date = Date.Now.AddMilliseconds(MiliSecToWait)
        Do While Date.Now < Fin
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Pose ou enlève le lancement du programme à l'ouverture de la session (clé Run du registre,
    ''' de la machine pour StartUpAll, de l'utilisateur sinon).
    ''' </summary>
    Public Sub StartUpAppliWithWindows(ByVal Fichier As String, ByVal Mode As ShortCut)
        Dim Nom As String = System.IO.Path.GetFileNameWithoutExtension(Fichier)
        Dim Racine As RegistryKey = If(Mode = ShortCut.StartUpAll, Registry.LocalMachine, Registry.CurrentUser)
        Using cle As RegistryKey = Racine.CreateSubKey(CLE_DEMARRAGE)
            Select Case Mode
                Case ShortCut.Ajouter, ShortCut.Desktop, ShortCut.StartUpAll
                    cle.SetValue(Nom, """" & Fichier & """")
                Case Else
                    cle.DeleteValue(Nom, False)
                    Using cleMachine As RegistryKey = Registry.LocalMachine.OpenSubKey(CLE_DEMARRAGE, True)
                        If cleMachine IsNot Nothing Then cleMachine.DeleteValue(Nom, False)
                    End Using
            End Select
        End Using
    End Sub
#End Region

#Region " PostgreSQL"
    ''' <summary>
    ''' Nom du service Windows de PostgreSQL, lu dans le registre de l'installation ("" s'il n'y en a pas).
    ''' </summary>
    Public Function GetPostgreSqlServiceName() As String
        Using cle As RegistryKey = Registry.LocalMachine.OpenSubKey(CLE_POSTGRESQL & "\Services")
            If cle IsNot Nothing AndAlso cle.GetSubKeyNames().Length > 0 Then Return cle.GetSubKeyNames()(0)
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Répertoire d'installation de PostgreSQL ("" s'il est introuvable, la raison dans Erreur).
    ''' </summary>
    Public Function GetPostgreSqlBaseDirectory(ByRef Erreur As String) As String
        Erreur = ""
        Try
            Using cle As RegistryKey = Registry.LocalMachine.OpenSubKey(CLE_POSTGRESQL & "\Installations")
                If cle IsNot Nothing Then
                    For Each sInstall As String In cle.GetSubKeyNames()
                        Using cleInstall As RegistryKey = cle.OpenSubKey(sInstall)
                            Dim sRep As String = CStr(cleInstall.GetValue("Base Directory", ""))
                            If sRep <> "" Then Return sRep
                        End Using
                    Next
                End If
            End Using
            Erreur = "Installation de PostgreSQL introuvable dans le registre."
        Catch ex As Exception
            Erreur = ex.Message
        End Try
        Return ""
    End Function
#End Region

#Region " Date et heure"
    ''' <summary>
    ''' Met le système à la date et l'heure données (droits administrateur sous Windows). Hors
    ''' Windows (Mono), kernel32 manque : l'horloge reste celle que le système tient à jour.
    ''' </summary>
    Public Sub SetDateTime(ByVal DateHeure As Date)
        Dim st As New SYSTEMTIME
        st.wYear = CShort(DateHeure.Year) : st.wMonth = CShort(DateHeure.Month) : st.wDay = CShort(DateHeure.Day)
        st.wHour = CShort(DateHeure.Hour) : st.wMinute = CShort(DateHeure.Minute) : st.wSecond = CShort(DateHeure.Second)
        Try
            If Not SetLocalTime(st) Then Throw New ComponentModel.Win32Exception()
        Catch ex As DllNotFoundException
        Catch ex As EntryPointNotFoundException
        End Try
    End Sub
#End Region

End Module
