Imports VELRELIA.IO

''' <summary>
''' Splash screen de TS
''' </summary>
Public Class frmSplashTS

    Private Sub frmSplashTS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The version comes from TS.exe in the startup folder.
        lblVersion.Text = "V " & File.GetVersion(Application.StartupPath & "\TS.exe")
    End Sub

End Class
