' Shows the splash screen with the version read from TS.exe in the application's startup folder,
' and leaves the label empty if reading it throws.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports VELRELIA.Global.Declaration
Imports VELRELIA.Config
Imports VELRELIA.Ressources
Imports VELRELIA.Interface

Public Class frmSplashELRETRA
    Inherits System.Windows.Forms.Form

    Private Sub frmSplashELRETRA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            lblVersion.Text = "V " & IO.File.GetVersion(Application.StartupPath & "\TS.exe")

        Catch ex As Exception
            lblVersion.Text = ""

        End Try

    End Sub

End Class
