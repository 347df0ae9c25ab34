Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Me.SplashScreen = New frmSplashELRETRA
            Me.SplashScreen.Show()
            'récupérer l'identifiant et le nom de l'utilisateur passés en paramètres
            'par TS : ELRETRA.exe User_Id "User_Nom" [Hote_Id Etab_Id]
            If Me.CommandLineArgs.Count > 0 Then
                Variables.User_Id = Me.CommandLineArgs.Item(0)
                If Me.CommandLineArgs.Count > 1 Then
                    Variables.User_Nom = Me.CommandLineArgs.Item(1)
                End If
            End If
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            e.ExitApplication = False
            ErreurInconnue(sender, New System.Threading.ThreadExceptionEventArgs(e.Exception))
        End Sub
    End Class

End Namespace
