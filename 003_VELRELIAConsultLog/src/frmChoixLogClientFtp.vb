''' <summary>
''' Lists the log packs in a client's folder on an FTP server, lets the user pick one to use or
''' delete it, and exposes the picked name through FichierChoisi once the form closes. On load, the
''' folder path is built from DirLogs and Code2p5, so both must be set before the form is shown. The
''' listing is bound to the grid, then trimmed and formatted so that only .zip files whose names
''' start with "LOGS" remain. Choosing a row stores its name and closes the form. Deleting a row
''' removes the file on the server and lists the folder again. FichierChoisi stays empty if the form
''' closes without a choice.
''' </summary>
Public Class frmChoixLogClientFtp

#Region "Constantes"

#End Region

#Region "Variables de Classe"
    Dim monFTP As New VELRELIA.Web.FTP_Progress
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ConsultLog", GetType(VELRELIA.Ressources.Ressources).Assembly)
#End Region

#Region "Variables"
    Private _Code2p5 As String
    Private _DirLogs As String = "ftp://ftp.example/LOGS/"
    Private _FichierChoisi As String = ""
#End Region

#Region "Propriétés"
    Public WriteOnly Property Code2p5() As Integer
        Set(ByVal value As Integer)
            ' Pads the number to four digits, e.g. 42 becomes "0042", which is the folder name
            ' appended to DirLogs.
            _Code2p5 = value.ToString("0000")
        End Set
    End Property

    Public Property DirLogs() As String
        Get
            Return _DirLogs
        End Get
        Set(ByVal value As String)
            _DirLogs = value
            If Not _DirLogs.EndsWith("/") Then _DirLogs &= "/"
        End Set
    End Property

    Public ReadOnly Property FichierChoisi() As String
        Get
            Return _FichierChoisi
        End Get
    End Property

#End Region

#Region "Evènements"

    Private Sub frmListeLogsClientFtp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectListeLogsClientFtp()
    End Sub


    Private Sub grdFichier_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdFichier.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                ' Enter in the grid goes through the Use button, so the same single-selection
                ' check applies.
                cmdUtiliserLogs.PerformClick()
        End Select
    End Sub

    Private Sub cmdUtiliserLogs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUtiliserLogs.Click
        If grdFichier.Selected.Rows.Count = 1 Then
            ' The name is set only when exactly one row is selected, and the caller reads it after
            ' Close.
            _FichierChoisi = grdFichier.Selected.Rows(0).Cells("Nom").Value
            Me.Close()
        Else
            MessageBox.Show("Veuillez choisir un pack de LOGS à récupérer", Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub cmdSupprimerLogs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSupprimerLogs.Click
        If grdFichier.Selected.Rows.Count = 1 Then
            ' The target is the client folder, with no trailing slash, plus the Nom cell of the
            ' selected row.
            Select Case monFTP.SupprimerFichier(_DirLogs & _Code2p5, grdFichier.Selected.Rows(0).Cells("Nom").Value, "prendre valeur dans VELRELIA.Passe.Secret", "prendre valeur dans VELRELIA.Passe.Secret", True)
                ' Success and an unknown file are both silent, so a file that is already gone
                ' raises no message.
                Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.OK
                    ' Ne fait rien on laisse 
                Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.fichier_inconnu
                    ' Ne fait rien on laisse 
                Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.erreur
                    MessageBox.Show("Erreur de suppression du fichier" & vbCrLf & vbCrLf & _
                        "Détail :" & vbCrLf & monFTP.GetDerniereErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case Else
                    ' Ne doit jamais passé
            End Select
            ' The folder is listed again in every outcome, so the grid shows what is now on the
            ' server.
            SelectListeLogsClientFtp()
        Else
            MessageBox.Show("Veuillez choisir un pack de LOGS à supprimer", Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub
#End Region

#Region "Fonctions"

    Private Sub SelectListeLogsClientFtp()
        Dim dsListeLogsClientFtp As New DataSet
        ' Whatever the listing returns is bound straight to the grid. A result of Nothing is
        ' treated as a failed listing.
        grdFichier.DataSource = monFTP.RecupererContenuRepertoire(_DirLogs & _Code2p5 & "/", "prendre valeur dans VELRELIA.Passe.Secret", "prendre valeur dans VELRELIA.Passe.Secret")
        If grdFichier.DataSource Is Nothing Then
            MessageBox.Show("Erreur de récupération des fichiers de LOGS envoyés par le client" & vbCrLf & vbCrLf & _
                 "Détail:" & vbCrLf & monFTP.GetDerniereErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The form closes on a failed listing with FichierChoisi still empty, so the caller
            ' sees no choice.
            MyBase.Close()
            Exit Sub
        End If
        ModifGridListeLogsClientFtp()
    End Sub

    Private Sub ModifGridListeLogsClientFtp()
        Dim c As Infragistics.Win.UltraWinGrid.UltraGridBand = grdFichier.Bands(0)
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In c.Columns
            ' Each caption is the resource string keyed "LogPostgre." plus the column key.
            col.Header.Caption = rmLibelle.GetString("LogPostgre." & col.Key)
        Next
        c.Columns("IsRepertoire").Hidden = True
        c.Columns("Taille").Hidden = True
        c.Columns("Date").MaskInput = "dd/mm/yy hh:mm"
        c.Columns("Taille").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        c.Columns("Date").Width = 110
        c.Columns("Nom").Width = 250
        ' The loop runs backwards so that deleting a row does not shift the indices still to
        ' visit.
        For i As Integer = grdFichier.Rows.Count - 1 To 0 Step -1
            Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow = grdFichier.Rows(i)
            If CBool(aRow.Cells("IsRepertoire").Value) OrElse _
               Not aRow.Cells("Nom").Text.StartsWith("LOGS") OrElse _
               Not aRow.Cells("Nom").Text.ToLower.EndsWith(".zip") Then
                ' Directories and any name not shaped like "LOGS….zip" are removed from the grid
                ' only, without a prompt, and the files stay on the server.
                aRow.Delete(False)
            End If
        Next
        ' Sorting Date descending puts the newest pack first.
        grdFichier.Bands(0).Columns("Date").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        ' When any row remains, the first one is selected and activated, so Enter or the Use
        ' button works at once.
        If grdFichier.Rows.Count > 0 Then
            grdFichier.Rows(0).Selected = True
            grdFichier.Rows(0).Activated = True
        End If
        grdFichier.Pyjama()
        grdFichier.UpdateData()
        grdFichier.Refresh()
    End Sub
#End Region


End Class
