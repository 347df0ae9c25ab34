Imports VELRELIA.Global
Imports VELRELIA.Environnement

Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            'v1.5-513 : M.A.J : initialiser la config de base
            'afin de pouvoir tester le paramètre bMultiInstance
            InitGlobalConfigBasic()
            'v1.5-537 : cf. note et programme dans GeSte
            Dim Apps() As Process = Process.GetProcessesByName("TS")
            If Apps.Length > 1 Then
                System.Threading.Thread.Sleep(3000)
                'v1.5-537 :
                Apps = Process.GetProcessesByName("TS")
                If Apps.Length > 1 Then
                    If Not Variables.ConfigTS.Value("bMultiInstance", False) Then

                        'v1.5-381 : M.A.J : si l'exécutable spécifié est lancé et
                        'variable bMultiInstance est = False, donner le focus à l'appli et quitter
                        'code extrait du LoadMainForm d'INCA
                        Environnement.SetFocusAppli(Apps(0).ProcessName)
                        FermeAppli()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
            Me.SplashScreen = New frmSplashTS
            Me.SplashScreen.Show()
            'récupérer l'identifiant et le nom de l'utilisateur passés en paramètres
            'par l'application de connexion (TST)
            If Me.CommandLineArgs.Count > 0 Then
                Variables.User_Id = Me.CommandLineArgs.Item(0)
                If Me.CommandLineArgs.Count > 1 Then
                    Variables.User_Nom = Me.CommandLineArgs.Item(1)
                End If
            End If
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            'v4.45-760 :
            'Change de système de gestion d'erreur
            e.ExitApplication = False
            ErreurInconnue(sender, New System.Threading.ThreadExceptionEventArgs(e.Exception))
        End Sub
    End Class

End Namespace
