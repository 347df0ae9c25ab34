' Routes any unhandled application exception to modMain.ErreurInconnue, wrapping it in
' ThreadExceptionEventArgs to match that method's parameters.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Global.Centrale.modMain.ErreurInconnue(sender, New System.Threading.ThreadExceptionEventArgs(e.Exception))
        End Sub

    End Class

End Namespace
