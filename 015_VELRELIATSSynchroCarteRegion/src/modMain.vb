' Starts the region-map synchronisation: it loads the global configuration, stops if the module is
' inactive or another same-named process is running, then either imports unattended when given a
' "-s" argument or opens the main form.
#Region "Imports"
Imports System.Diagnostics
Imports VELRELIA.Data
Imports VELRELIA.Global
#End Region

Module modMain

    <STAThread()> _
    Sub Main()
        Dim error_Renamed As String = ""
        If Not InitGlobalConfigService(error_Renamed) Then
            MessageBox.Show("Erreur lors de l 'initialisation." & vbNewLine & error_Renamed, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not Variables.ListAppli(eAppli.SynchroCarteRegion).IsActivate Then
            MessageBox.Show("Le module 'Carte région' n'est pas activé", Application.ProductName, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '---Les lignes suivantes permettent de s'assurer qu'une seule instance de l'application est ouverte
        Dim procs() As Process = Process.GetProcessesByName(Application.ProductName)

        ' The current process is itself counted, so more than one means another copy is running,
        ' and End then stops this process immediately.
        If procs.Length > 1 Then
            System.Threading.Thread.Sleep(500)
            End
        End If

        Try
            Dim IsAuto As Boolean = False
            Dim args() As String = Environment.GetCommandLineArgs()
            Dim argument As String
            ' Index 0 is the executable path, so any later argument starting with -s in any case,
            ' such as "-S", selects the unattended import.
            For i As Integer = 1 To args.Length - 1
                argument = args(i)
                If argument.ToLower.StartsWith("-s") Then
                    IsAuto = True
                End If
            Next
            If IsAuto Then
                Dim importer As New Import(IsAuto)
                importer.ImportCarteRegion()
            Else
                Dim Frm As New frmMain
                Application.EnableVisualStyles()
                ' ShowDialog blocks, so Main ends only when the form closes.
                Frm.ShowDialog()
            End If

        Catch ex As Exception

        End Try
    End Sub

End Module
