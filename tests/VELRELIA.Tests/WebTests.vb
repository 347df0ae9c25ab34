Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports VELRELIA.Web
Imports Xunit

Public Class WebTests

    Private Shared Function DossierTemp() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "velrelia_web_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Private Shared Function PortLibre() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ' Envoi d'un fichier dans un dossier distant qui n'existe pas encore, puis retour du fichier
    ' dans un dossier local à créer, par FTP_Progress contre un petit serveur FTP local (port 21,
    ' le seul que FTP_Progress emploie).
    <Fact>
    Public Sub FtpProgressEnvoieEtTelechargeUnFichier()
        Dim racine As String = DossierTemp()
        Dim d As String = DossierTemp()
        Dim envoi As String = Path.Combine(d, "passages.txt")
        File.WriteAllText(envoi, New String("x"c, 100000))
        Dim progression As New List(Of Integer)

        Using serveur As New ServeurFtp(racine)
            Dim ftp As New FTP_Progress
            AddHandler ftp.ProgressBarChanged, Sub(p, recus, total) progression.Add(p)
            Assert.Equal(FTP_Progress.RETOUR_FTP.OK, ftp.EnvoyerFichier(envoi, "ftp://127.0.0.1/self/passages.txt", "self", "mdp"))
            Assert.Equal(100000, New FileInfo(Path.Combine(racine, "self", "passages.txt")).Length)
            Assert.Equal(100, progression.Last())

            ' Le contenu du dossier distant, tel que le lisent les écrans de réception.
            Dim contenu As DataTable = ftp.RecupererContenuRepertoire("ftp://127.0.0.1/self", "self", "mdp").Tables("Contenu")
            Assert.Equal(1, contenu.Rows.Count)
            Assert.Equal("passages.txt", contenu.Rows(0)("Nom"))
            Assert.Equal(100000L, contenu.Rows(0)("Taille"))
            Assert.False(CBool(contenu.Rows(0)("IsRepertoire")))

            Dim retour As String = Path.Combine(d, "retour", "passages.txt")
            Assert.Equal(FTP_Progress.RETOUR_FTP.OK, ftp.TelechargerFichier(retour, "ftp://127.0.0.1/self/passages.txt", "self", "mdp"))
            Assert.Equal(File.ReadAllText(envoi), File.ReadAllText(retour))

            ' Un fichier absent du serveur : Erreur, avec le message donné par FTP_Progress.
            Assert.Equal(FTP_Progress.RETOUR_FTP.Erreur, ftp.TelechargerFichier(Path.Combine(d, "absent.txt"), "ftp://127.0.0.1/self/absent.txt", "self", "mdp"))
            Assert.StartsWith("Le fichier distant n'existe pas.", ftp.GetDerniereErreur)
        End Using
        Directory.Delete(racine, True)
        Directory.Delete(d, True)
    End Sub

    ' Téléchargement par Internet.DownloadFile depuis un serveur HTTP local ; une adresse absente
    ' du serveur donne False.
    <Fact>
    Public Sub InternetDownloadFileDepuisUnServeurHttp()
        Dim d As String = DossierTemp()
        Dim prefixe As String = "http://127.0.0.1:" & PortLibre() & "/"
        Using ecoute As New HttpListener
            ecoute.Prefixes.Add(prefixe)
            ecoute.Start()
            Dim serveur As New Thread(Sub()
                                          For i As Integer = 1 To 2
                                              Dim ctx As HttpListenerContext = ecoute.GetContext()
                                              If ctx.Request.Url.AbsolutePath = "/PreparationSelf.zip" Then
                                                  Dim contenu() As Byte = Encoding.ASCII.GetBytes("contenu du fichier")
                                                  ctx.Response.OutputStream.Write(contenu, 0, contenu.Length)
                                              Else
                                                  ctx.Response.StatusCode = 404
                                              End If
                                              ctx.Response.Close()
                                          Next
                                      End Sub)
            serveur.IsBackground = True
            serveur.Start()

            Dim local As String = Path.Combine(d, "PreparationSelf.zip")
            Assert.True(Internet.DownloadFile(prefixe & "PreparationSelf.zip", local))
            Assert.Equal("contenu du fichier", File.ReadAllText(local))
            Assert.False(Internet.DownloadFile(prefixe & "Absent.zip", Path.Combine(d, "Absent.zip")))
            serveur.Join(5000)
        End Using
        Directory.Delete(d, True)
    End Sub

    ' Le service web pointé par son paramètre sur un port local où rien n'écoute : l'appel
    ' remonte l'erreur de connexion à l'appelant.
    <Fact>
    Public Sub WebServiceTSRemonteLErreurSiLeServiceEstInjoignable()
        Dim typeReglages As Type = GetType(WebServiceTS).Assembly.GetType("VELRELIA.Web.My.MySettings")
        Dim reglages As System.Configuration.ApplicationSettingsBase = CType(typeReglages.GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
        Dim ancien As Object = reglages("Web_TS_WebService_WebServiceTS")
        Dim url As String = "http://127.0.0.1:" & PortLibre() & "/webservice2/WebServiceTS.asmx"
        reglages("Web_TS_WebService_WebServiceTS") = url
        Try
            Assert.Equal(url, WebServiceTS.GetUrl())
            Dim ex As WebException = Assert.Throws(Of WebException)(Function() WebServiceTS.GetLastVersion("mdp"))
            Assert.Equal(WebExceptionStatus.ConnectFailure, ex.Status)
        Finally
            reglages("Web_TS_WebService_WebServiceTS") = ancien
        End Try
    End Sub

    ''' <summary>
    ''' Petit serveur FTP pour les tests, sur 127.0.0.1:21 : connexion, dossiers (CWD, MKD),
    ''' taille (SIZE), liste (LIST) et transferts passifs (EPSV, PASV, RETR, STOR) dans un dossier local.
    ''' </summary>
    Private Class ServeurFtp
        Implements IDisposable

        Private ReadOnly _Racine As String
        Private ReadOnly _Ecoute As New TcpListener(IPAddress.Loopback, 21)

        Public Sub New(ByVal racine As String)
            _Racine = racine
            _Ecoute.Start()
            Dim t As New Thread(AddressOf Accepter)
            t.IsBackground = True
            t.Start()
        End Sub

        Private Sub Accepter()
            Try
                Do
                    Dim client As TcpClient = _Ecoute.AcceptTcpClient()
                    Dim t As New Thread(Sub() Servir(client))
                    t.IsBackground = True
                    t.Start()
                Loop
            Catch ex As SocketException
            End Try
        End Sub

        Private Function Local(ByVal cwd As String, ByVal chemin As String) As String
            If Not chemin.StartsWith("/") Then chemin = cwd.TrimEnd("/"c) & "/" & chemin
            Return Path.Combine(_Racine, chemin.TrimStart("/"c))
        End Function

        Private Sub Servir(ByVal client As TcpClient)
            Dim cwd As String = "/"
            Dim passif As TcpListener = Nothing
            Using client
                Dim flux As NetworkStream = client.GetStream()
                Dim lecteur As New StreamReader(flux, Encoding.GetEncoding(1252))
                Dim ecrire As Action(Of String) = Sub(s)
                                                      Dim b() As Byte = Encoding.GetEncoding(1252).GetBytes(s & vbCrLf)
                                                      flux.Write(b, 0, b.Length)
                                                  End Sub
                ecrire("220 Serveur de test")
                Do
                    Dim ligne As String = lecteur.ReadLine()
                    If ligne Is Nothing Then Exit Do
                    Dim cmd As String = ligne.Split(" "c)(0).ToUpperInvariant()
                    Dim arg As String = If(ligne.Length > cmd.Length, ligne.Substring(cmd.Length + 1), "")
                    Select Case cmd
                        Case "USER" : ecrire("331 Mot de passe")
                        Case "PASS" : ecrire("230 Connecte")
                        Case "SYST" : ecrire("215 UNIX Type: L8")
                        Case "FEAT" : ecrire("211-Extensions" & vbCrLf & " SIZE" & vbCrLf & "211 Fin")
                        Case "TYPE" : ecrire("200 Type")
                        Case "PWD" : ecrire("257 """ & cwd & """")
                        Case "CWD"
                            If Directory.Exists(Local(cwd, arg)) Then
                                cwd = If(arg.StartsWith("/"), arg, cwd.TrimEnd("/"c) & "/" & arg)
                                ecrire("250 OK")
                            Else
                                ecrire("550 Dossier absent")
                            End If
                        Case "MKD"
                            Directory.CreateDirectory(Local(cwd, arg))
                            ecrire("257 """ & arg & """ cree")
                        Case "SIZE"
                            If File.Exists(Local(cwd, arg)) Then
                                ecrire("213 " & New FileInfo(Local(cwd, arg)).Length)
                            Else
                                ecrire("550 Fichier absent")
                            End If
                        Case "EPSV", "PASV"
                            passif = New TcpListener(IPAddress.Loopback, 0)
                            passif.Start()
                            Dim port As Integer = CType(passif.LocalEndpoint, IPEndPoint).Port
                            If cmd = "EPSV" Then
                                ecrire("229 Passif (|||" & port & "|)")
                            Else
                                ecrire("227 Passif (127,0,0,1," & (port \ 256) & "," & (port Mod 256) & ")")
                            End If
                        Case "LIST", "RETR", "STOR"
                            If cmd = "LIST" Then arg = String.Join(" ", arg.Split(" "c).Where(Function(a) Not a.StartsWith("-")))
                            If cmd = "RETR" AndAlso Not File.Exists(Local(cwd, arg)) Then
                                ecrire("550 Fichier absent")
                                Continue Do
                            End If
                            ecrire("150 Ouverture")
                            Using donnees As TcpClient = passif.AcceptTcpClient(), fluxDonnees As NetworkStream = donnees.GetStream()
                                If cmd = "LIST" Then
                                    For Each f As String In Directory.GetFiles(Local(cwd, arg))
                                        Dim b() As Byte = Encoding.ASCII.GetBytes("-rw-r--r-- 1 ftp ftp " & New FileInfo(f).Length & " Jan 10 12:00 " & Path.GetFileName(f) & vbCrLf)
                                        fluxDonnees.Write(b, 0, b.Length)
                                    Next
                                ElseIf cmd = "RETR" Then
                                    Using f As FileStream = File.OpenRead(Local(cwd, arg))
                                        f.CopyTo(fluxDonnees)
                                    End Using
                                Else
                                    Using f As FileStream = File.Create(Local(cwd, arg))
                                        fluxDonnees.CopyTo(f)
                                    End Using
                                End If
                            End Using
                            passif.Stop()
                            ecrire("226 Transfert termine")
                        Case "QUIT"
                            ecrire("221 Au revoir")
                            Exit Do
                        Case Else : ecrire("502 Non gere")
                    End Select
                Loop
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _Ecoute.Stop()
        End Sub

    End Class

End Class
