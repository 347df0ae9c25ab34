Namespace My

    ' 037 ships no My.Application: as in Centrale and Self, the splash starts the program
    ' (frmSplash.Load runs modMain.Demarrage on its thread).
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Cafet.modMain.fSplash
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Global.Cafet.modMain.ErreurInconnue(sender, New System.Threading.ThreadExceptionEventArgs(e.Exception))
        End Sub

    End Class

End Namespace
