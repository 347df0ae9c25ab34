Option Strict On
Option Explicit On

' Les tests (tests/VELRELIA.Tests/ElretraTests.vb) mènent les fenêtres des Droits Constatés par leurs contrôles, déclarés Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VELRELIA.Tests")>


Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.VELRELIA.ELRETRA.frmMain
        End Sub
    End Class
End Namespace
