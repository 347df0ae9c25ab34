' Finds the most recently written ".backup" file under a log folder, copies it to a network share
' under a folder for the numeric code and the backup's date, and then tells the user about it.
' Copy errors are ignored, so the message appears whether or not the copy worked. If the external
' restore tool is already running, the user only gets the file path; otherwise they are offered to
' launch that tool with the file.
Partial Public Class frmMain
    Inherits VELRELIA.Forms.PopupTS

#Region "DECLARATIONS"
    Private Enum InfoMonnayeur
        Tube
        Cashbox
        Payout
        Annule
        BillEscrow
        BillAccept
        NewLine
        Maintenance
        Espece

    End Enum

#End Region

#Region "VARIABLES"
    ' Infos pour le FTP
    Private Structure EltFtp
        Dim _Date As Date
        Dim _IsRepertoire As Boolean
        Dim _Taille As Long
        Dim _Nom As String
    End Structure

    ''' <summary>
    ''' Root of the remote copy; the code adds "&lt;code&gt;\&lt;yyyy-MM-dd&gt;\" under it.
    ''' </summary>
    Private Const REP_Backup_DataClients As String = "\\192.168.0.8\partage\Data_Clients\"

#End Region

    Private Sub AvertirSiBackupDispo(ByVal sRepertoire As String, ByVal sCode2p5 As String)

        ' An empty path or a missing folder means nothing happens and no message is shown.
        If sRepertoire.Length > 0 AndAlso System.IO.Directory.Exists(sRepertoire) Then
            ' The search also looks in all subfolders.
            Dim Backups() As String = System.IO.Directory.GetFiles(sRepertoire, "*.backup", System.IO.SearchOption.AllDirectories)
            If Backups.Length > 0 Then
                Dim dDateBackup As Date = Date.MinValue
                Dim sPlusVieuxBackup As String = ""
                For Each sNomCompletBackup As String In Backups
                    ' Date.MinValue means "nothing chosen yet". The strict "<" keeps the first
                    ' file found when two files share the same write time.
                    If dDateBackup = Date.MinValue OrElse dDateBackup < System.IO.File.GetLastWriteTime(sNomCompletBackup) Then
                        sPlusVieuxBackup = sNomCompletBackup
                        dDateBackup = System.IO.File.GetLastWriteTime(sNomCompletBackup)
                    End If
                Next
                If sPlusVieuxBackup.Length > 0 Then
                    Try 'Au cas où un problème arrivait à la copie par windows
                        ' CInt turns "0042" into folder "42". A non-numeric code throws here and
                        ' is caught below, so the copy is skipped.
                        Dim sBackupDistantDir As String = System.IO.Path.Combine(System.IO.Path.Combine(REP_Backup_DataClients, CInt(sCode2p5)), dDateBackup.ToString("yyyy-MM-dd"))
                        If Not System.IO.Directory.Exists(sBackupDistantDir) Then System.IO.Directory.CreateDirectory(sBackupDistantDir)
                        Dim sBackupDistant As String = System.IO.Path.Combine(sBackupDistantDir, System.IO.Path.GetFileName(sPlusVieuxBackup))
                        ' An existing remote copy is left as it is, so running again does not copy
                        ' the file twice.
                        If Not System.IO.File.Exists(sBackupDistant) Then
                            System.IO.File.Copy(sPlusVieuxBackup, sBackupDistant, False)
                        End If
                    Catch ex As Exception
                    End Try
                End If
                Dim sMessage As String = "Une sauvegarde datant du " & dDateBackup.ToString("dddd dd/MM/yyyy à HH:mm") & " est disponible avec ces fichiers de logs."
                If Process.GetProcessesByName("SAV").Length > 0 Then
                    MessageBox.Show(sMessage & vbNewLine & vbNewLine & "Elle est disponible dans le chemin suivant :" & vbNewLine & sPlusVieuxBackup & vbNewLine & vbNewLine & "Pour la restaurer, utilisez l'outil SAV.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    If MessageBox.Show(sMessage & vbNewLine & vbNewLine & "Voulez-vous la rajouter à votre liste de bases avec l'outil SAV ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' The path is wrapped in quotes inside the -ADD= argument so that paths
                        ' with spaces reach the tool intact.
                        Process.Start("C:\SAV_V3\SAV.exe", "-ADD=""" & sPlusVieuxBackup & """")
                    End If
                End If
            End If
        End If


    End Sub

End Class
