' Windows form that runs a map-region import through an Import object and reports on it. On load
' it shows the object's FTP source and destination folder. The Executer button disables the
' controls and calls ImportCarteRegion. The object's Progress events drive the bar and label, and
' EndImport restores the form and shows a summary.
Imports VELRELIA.IO
Public Class frmMain

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind EndImport and Progress to this instance, and
    ''' it is created once at load.
    ''' </summary>
    Private WithEvents ImportCarte As Import
  
#Region " LOAD - CHARGEMENT "

    ''' <summary>
    ''' Chargement de la form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ImportCarte = New Import(False)
        lblFichierSource.Text = ImportCarte.ConfigCarteRegion.UrlFtp
        lblFichierDestination.Text = ImportCarte.RepDestination

    End Sub

#End Region


#Region " LANCEMENT "

    ''' <summary>
    ''' Execution de l'importation
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExecuter.Click

        Try

            ' The wait cursor set here is put back to default only in the EndImport handler.
            System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.ENATTENTE)
            ModeControl(False)
            ImportCarte.ImportCarteRegion()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether or not the import throws, so the buttons are re-enabled and the
            ' progress panel hidden even after an error message.
            ModeControl(True)
        End Try

    End Sub

#End Region

#Region " EVENEMENTS IMPORTATION "

    ''' <summary>
    ''' Fin de l'importation
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ImportCarte_EndImport(ByVal sender As Object, ByVal e As Import.Rapport) Handles ImportCarte.EndImport

        ModeControl(True)
        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.DEFAUT)

        Dim Message As String = "Importation terminée." & vbCrLf & vbCrLf
        ' The plural "s" is added only when the count is above 1, so 3 of 10 gives "3/10 fiches
        ' mise à jour." while 0 or 1 stays singular.
        Message = Message & String.Format("{0}/{1} fiche{2} mise à jour.", e.FichesMiseAJour, e.FichesTotale, IIf(e.FichesMiseAJour > 1, "s", "")) & vbCrLf
        ' {1} is reused so the noun and the participle agree in number.
        If e.FichesAJour > 0 Then Message = Message & String.Format("{0} fiche{1} déjà à jour (non traitée{1}). ", e.FichesAJour, IIf(e.FichesAJour > 1, "s", ""))
        If e.FichesErreur > 0 Then Message = Message & String.Format("{0} fiche{1} non traitée{1}.", e.FichesErreur, IIf(e.FichesErreur > 1, "s", ""))
        MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Progression de l'importation
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ImportCarte_Progress(ByVal sender As Object, ByVal e As ProgressEventArgs) Handles ImportCarte.Progress

        ' Values outside 0 to 100 are skipped, so only the message changes for them.
        If e.ProgressValue >= 0 AndAlso e.ProgressValue <= 100 Then progressBar.Value = CInt(e.ProgressValue)
        lblMessage.Text = e.Message
        ' Refresh repaints the label at once instead of waiting for the next paint cycle.
        lblMessage.Refresh()

    End Sub

#End Region

#Region " EVENEMENTS BOUTONS "

    ''' <summary>
    ''' Cliquer sur le bouton fermer
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click

        ' End follows Close to stop the whole process, not just this form.
        Me.Close()
        End

    End Sub

#End Region


#Region " MODE DE CONTROL "

    ''' <summary>
    ''' Changement du mode CRUD de l'ecran
    ''' </summary>
    ''' <param name="Valide"></param>
    ''' <remarks></remarks>
    Private Sub ModeControl(ByVal Valide As Boolean)

        ' False locks both buttons and shows the progress panel, so neither a second import nor
        ' closing can start while one runs.
        cmdExecuter.Enabled = Valide
        cmdFermer.Enabled = Valide
        pnlProgress.Visible = Not Valide

    End Sub

#End Region


End Class
