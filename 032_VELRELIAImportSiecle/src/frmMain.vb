' Drives a three-step import wizard that reads student export files from a folder and writes them
' into the database. On load it builds the step list, presets the transfer checkboxes and scans
' the usual download folders for the newest students archive. Putting that folder into txtChemin
' locates the files, colours their dates and enables Next, and if all three files are under four
' days old the first activation clicks Next by itself. Leaving step 0 loads the files on a worker
' thread, step 2 identifies students and checks uniqueness, and the final button confirms, backs
' up the database, imports, synchronises and exits. Worker results come back through the bRetour
' flags and each step's ATraiter flag; a folder change sets ATraiter again so the work reruns, and
' workers reach the UI through the Invoke-based methods at the end.
Imports VELRELIA.Global
Imports VELRELIA.Web
Imports VELRELIA.Forms
Imports System.Threading

Partial Public Class frmMain

#Region " Déclarations étapes "

    ''' <summary>
    ''' Step0 to Step2 carry each step's header text and an ATraiter flag; a true flag means the
    ''' step's work must run again for the current folder, and it is cleared once that work has
    ''' succeeded.
    ''' </summary>
    Private Step0 As ConfigEtape = New ConfigEtape
    Private Step1 As ConfigEtape = New ConfigEtape
    Private Step2 As ConfigEtape = New ConfigEtape
    ''' <summary>
    ''' Decides whether cmdTermine_Click backs up the database before importing; GetMsgRecapFinal
    ''' clears it when Ctrl is held and nothing sets it back, so that choice holds for the rest of
    ''' the session.
    ''' </summary>
    Private bSauve As Boolean = True
    ''' <summary>
    ''' Set by AttribuerFichiersEtAfficherDates only when all three source files exist and were
    ''' written less than four days ago; frmMain_Activated then moves past step 0 without waiting
    ''' for the user.
    ''' </summary>
    Private bFichiersInitiauxPresentsEtMoinsDe4Jours As Boolean = False
    ''' <summary>
    ''' The bRetour flags are written by the worker procedures and read by the UI code right after
    ''' StartTraitement returns, so they only hold a meaningful result once that call has come back.
    ''' </summary>
    Private bRetourIdentifierElevesEtVerifierUnicitesAvantImport As Boolean = False
    Private bRetourChargerDonneesDepuisFichiers As Boolean = False
    Private bRetourImporterEleves As Boolean = False

#End Region

    ''' <summary>
    ''' oImport is created first because RechercherFichiersPotentiels may assign txtChemin.Value,
    ''' and txtChemin_ValueChanged then uses oImport and the step objects at once.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oImport = New ImportDataSiecle

        'Initialisation du tableau d'étapes
        InitStep()

        Application.EnableVisualStyles()
        Application.DoEvents()

        InitialiserCochesTransferer()

        Call RechercherFichiersPotentiels()
    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus; this flag limits the automatic advance to
    ''' the first activation.
    ''' </summary>
    Dim bLoaded As Boolean = False
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Not bLoaded Then
            If bFichiersInitiauxPresentsEtMoinsDe4Jours Then

                ' The form is shown and painted before the simulated Next click, so step 0 is on
                ' screen while the file loading triggered by that click runs.
                Visible = True
                Refresh()
                cmdSuivant.PerformClick()

            End If
        End If
        bLoaded = True
    End Sub

    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' Any released key other than Escape resets EscapeDown to False, so it only reflects the
        ' most recent key.
        EscapeDown = (e.KeyCode = Keys.Escape)
        If e.KeyCode = Keys.F1 Then cmdAide.PerformClick()
    End Sub

    Private Sub cmdAide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAide.Click
        ' The guide is looked up under the configured local folder, with the default given here
        ' when that setting is absent; a missing file does nothing, and only a failure to open it
        ' is reported along with the path.
        Dim FichierDoc As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") + "\Doc\ImportSiecle LorbeVo - Guide Utilisateur.pdf"

        Try
            If IO.File.Exists(FichierDoc) Then
                System.Diagnostics.Process.Start(FichierDoc)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & "(" & FichierDoc & ")", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdImportsPrecedents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportsPrecedents.Click
        Dim frmAffichage As New frmImportsPrecedents
        frmAffichage.ShowDialog()
    End Sub

    Private Sub txtChemin_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtChemin.EditorButtonClick
        ' The file dialog serves as a folder picker: name validation and the existence check are
        ' off and a placeholder name is filled in, so the user can confirm while inside a folder,
        ' and only the directory part of the returned path is kept.
        Dim Dialogue As New OpenFileDialog
        Dialogue.RestoreDirectory = True
        Dialogue.ValidateNames = False
        Dialogue.CheckFileExists = False
        Dialogue.CheckPathExists = True
        Dialogue.FileName = "Dossier choisi"

        If txtChemin.Text.Length > 0 Then
            Dialogue.InitialDirectory = txtChemin.Text
        End If

        If Dialogue.ShowDialog() = DialogResult.OK Then
            txtChemin.Text = System.IO.Path.GetDirectoryName(Dialogue.FileName)
            ' Choosing a folder through the dialog marks every step for rework, step 0 included,
            ' so loading, option reset and identification all run again.
            Call ClearATraiter()
        End If
    End Sub

    Private Sub txtChemin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChemin.ValueChanged
        ' Any path change marks steps 1 and 2 for rework, then relocates the files and
        ' re-evaluates Next at once through Etape0.
        Step1.ATraiter = True
        Step2.ATraiter = True
        AttribuerFichiersEtAfficherDates()
        Etape0()
    End Sub

    Private Sub cmdExporterDepuisSiecle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExporterDepuisSiecle.Click
        Internet.LinkToURL("https://www.logiciel-restauration.example/special-rentree-scolaire/")
    End Sub

    Private Sub cmdHotesNonTraites_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHotesNonTraites.Click
        Dim frmAffichage As New frmAfficherAnomalies
        frmAffichage.ShowDialog()
    End Sub

    ''' <summary>
    ''' Handles both the finish and import buttons. The order is recap and confirmation, off-season
    ''' warning, rights check, optional backup, import on a worker thread, online sync on success,
    ''' report, and then the application exits whatever the outcome.
    ''' </summary>
    Private Sub cmdTermine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTermine.Click, cmdImporter.Click
        Dim Message As String
        Dim Reponse As DialogResult

        ' The recap is built before asking because GetMsgRecapFinal also reads the Ctrl key and
        ' may switch the backup off.
        Message = GetMsgRecapFinal()
        Reponse = MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

        ' No and Cancel both abort; only Yes goes on.
        If Reponse <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        ' Outside the start-of-year window the import leaves qualities and divisions unchanged, so
        ' the user must confirm a second time.
        If Not oImport.IsImportSiecleDebutAnnee() Then
            Message = "ATTENTION :" + vbNewLine +
                      "L'import se faisant en dehors de la période de début" + vbNewLine +
                      "d'année scolaire (de juillet à octobre), il ne modifiera" + vbNewLine +
                      "ni les qualités ni les divisions (et aucun élève ne sera" + vbNewLine +
                      "transféré en classe sortante)." + vbNewLine +
                      vbNewLine +
                      "Voulez-vous quand même continuer ?"
            Reponse = MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)

            If Reponse <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        ' The import needs modification rights on hosts; any lesser access stops here, before the
        ' backup or any change.
        If Autorisation.TypeAcces(Droit.Hote, False) <> TypeAcces.Modification Then
            MessageBox.Show(rmMessageGlobal.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If

        ' Disabled before the long backup and import so a second click cannot start another run.
        cmdImporter.Enabled = False

        If bSauve Then
            VELRELIA.Global.Variables.fMain.StatusBarTexte = "Sauvegarde de la base en cours ..."
            LogErreur("Sauvegarde de la base en cours ...", False, False)
            SaveDb()
            VELRELIA.Global.Variables.fMain.StatusBarTexte = ""
        End If

        ' The report is emptied so that AfficherRapportImport only shows this run.
        Variables.Rapport.Clear()
        StartTraitement(New ThreadStart(AddressOf Thread_ImporterEleves), ProgressBar)

        ' Online synchronisation only follows a successful import.
        If bRetourImporterEleves Then
            Call SynchroOnLine()
        End If

        ProgressBar.Position = 0
        Call AfficherRapportImport(bRetourImporterEleves)

        Application.Exit()
    End Sub

    ''' <summary>
    ''' Locates the source files for the folder in txtChemin and shows each file's last write time:
    ''' blue when written less than four days ago, orange when older, red "Introuvable" when
    ''' missing, and red "ERREUR" on all three when the folder cannot be resolved. Each fresh file
    ''' adds one to iNbValides.
    ''' </summary>
    Private Sub AttribuerFichiersEtAfficherDates()
        Dim dDateModif As Date
        Dim iNbValides As Integer = 0
        Dim cCouleurDefaut As Color

        If oImport.AttribuerCheminEtLocaliserFichiers(Me.txtChemin.Value) Then

            If IO.File.Exists(oImport.FichierEleves_Source) Then
                lblDateFichierEleves.ForeColor = Color.Blue

                dDateModif = IO.File.GetLastWriteTime(oImport.FichierEleves_Source)
                lblDateFichierEleves.Text = dDateModif.ToString("ddd dd/MM/yy HH:mm")

                VELRELIA.Global.Controls.AttribueTooltip("Fichier à traiter :" & vbNewLine & oImport.FichierEleves_Source, _
                                         lblDateFichierEleves, _
                                         toolTip)

                ' TimeSpan.Days truncates, so a file written 3 days 23 hours ago still counts as
                ' fresh (Days = 3), while one written 4 days 1 hour ago turns orange (Days = 4).
                If (Now - dDateModif).Days < 4 Then iNbValides += 1 Else lblDateFichierEleves.ForeColor = Color.Orange
            Else
                lblDateFichierEleves.ForeColor = Color.Red
                lblDateFichierEleves.Text = "Introuvable"
            End If

            ' With an empty RNESansLettre the IBAN and days files are not looked up and show as
            ' missing, so iNbValides reaches at most 1 and no automatic advance happens.
            If oImport.RNESansLettre.Length = 0 Then
                lblDateFichierRib.ForeColor = Color.Red
                lblDateFichierRib.Text = "Introuvable"
                Me.lblFichierJours.ForeColor = Color.DarkGray
                Me.lblDateFichierJours.ForeColor = Color.DarkGray
                Me.lblDateFichierJours.Text = "Introuvable"
            Else
                Me.lblFichierJours.ForeColor = cCouleurDefaut
                If IO.File.Exists(oImport.FichierIBAN_Source) Then
                    lblDateFichierRib.ForeColor = Color.Blue

                    dDateModif = IO.File.GetLastWriteTime(oImport.FichierIBAN_Source)
                    lblDateFichierRib.Text = dDateModif.ToString("ddd dd/MM/yy HH:mm")

                    VELRELIA.Global.Controls.AttribueTooltip("Fichier à traiter :" & vbNewLine & oImport.FichierIBAN_Source, _
                                             lblDateFichierRib, _
                                             toolTip)

                    If (Now - dDateModif).Days < 4 Then iNbValides += 1 Else lblDateFichierRib.ForeColor = Color.Orange
                Else
                    lblDateFichierRib.ForeColor = Color.Red
                    lblDateFichierRib.Text = "Introuvable"
                End If

                ' The days file counts towards the automatic advance, but Etape0 does not require
                ' it to enable Next.
                If IO.File.Exists(oImport.FichierJours_Source) Then
                    lblDateFichierJours.ForeColor = Color.Blue

                    dDateModif = IO.File.GetLastWriteTime(oImport.FichierJours_Source)
                    lblDateFichierJours.Text = dDateModif.ToString("ddd dd/MM/yy HH:mm")

                    VELRELIA.Global.Controls.AttribueTooltip("Fichier à traiter :" & vbNewLine & oImport.FichierJours_Source, _
                                             lblDateFichierJours, _
                                             toolTip)

                    If (Now - dDateModif).Days < 4 Then iNbValides += 1 Else lblDateFichierJours.ForeColor = Color.Orange
                Else
                    lblDateFichierJours.ForeColor = Color.Red
                    lblDateFichierJours.Text = "Introuvable"
                End If
            End If
        Else
            lblDateFichierEleves.ForeColor = Color.Red
            lblDateFichierEleves.Text = "ERREUR"
            lblDateFichierRib.ForeColor = Color.Red
            lblDateFichierRib.Text = "ERREUR"
            lblDateFichierJours.ForeColor = Color.Red
            lblDateFichierJours.Text = "ERREUR"
        End If
        ' Tous les fichiers sont considérés comme PRESENTS ET MOINS DE 4 JOURS
        bFichiersInitiauxPresentsEtMoinsDe4Jours = (iNbValides = 3)
    End Sub

    ' Un nouveau dossier : toutes les étapes se préparent à nouveau.
    Private Sub ClearATraiter()
        For Each s As ConfigEtape In New ConfigEtape() {Step0, Step1, Step2}
            s.ATraiter = True
        Next
    End Sub

    Private Sub InitialiserCochesTransferer()
        ' Both transfers are on by default; Etape1 restores these defaults only while Step1 is
        ' flagged for rework.
        chkTransfererSoldes.Checked = True
        chkTransfererNumerosCartes.Checked = True
    End Sub

    ''' <summary>
    ''' Steps are added in index order so that Step0 to Step2 line up with the CurrentStep values 0
    ''' to 2 handled in frmMain_ValideEtape and with Etape0 to Etape2; steps 1 and 2 reuse the step
    ''' 0 title.
    ''' </summary>
    Private Sub InitStep()
        Dim a As ArrayList = New ArrayList
        'Ajoute les différentes étapes de ton wizard
        Step0.TitreTexte = "Importation des données"
        Step0.DescriptionTexte = "Cet utilitaire importe les données depuis les différents fichiers issus de Siècle." + vbNewLine + _
                                 "Sélectionnez le chemin du dossier contenant les différents fichiers."
        Step0.ImageVisible = True
        Step0.DescriptionVisible = True
        Step0.TitreVisible = True

        Step1.TitreTexte = Step0.TitreTexte
        Step1.DescriptionTexte = "Indiquez quelles sont les informations à transférer lorsqu'un élève change d'établissement."
        Step1.DescriptionVisible = True
        Step1.ImageVisible = True
        Step1.TitreVisible = True

        Step2.TitreTexte = Step0.TitreTexte
        Step2.DescriptionTexte = "Importation des données."
        Step2.DescriptionVisible = True
        Step2.ImageVisible = True
        Step2.TitreVisible = True

        a.Add(Step0)
        a.Add(Step1)
        a.Add(Step2)

        ListEtapes = a
    End Sub

    Private Sub RechercherFichiersPotentiels()
        Dim sNomUtilisateur As String = My.User.Name
        Dim fiPlusRecent As System.IO.FileInfo

        ' My.User.Name can come back empty, in which case the Windows logon name is used to build
        ' the folder paths.
        If sNomUtilisateur.Length = 0 Then
            sNomUtilisateur = System.Environment.UserName
        End If

        ' Ten candidate folders are scanned in this order; the archive with the latest write time
        ' wins, and on a tie the one found first is kept.
        fiPlusRecent = Nothing
        Call MettreAJourFichierLePlusRecent("C:\Users\" & sNomUtilisateur & "\Downloads", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)
        Call MettreAJourFichierLePlusRecent("C:\Documents and Settings\" & sNomUtilisateur & "\Mes documents\Téléchargements", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)
        Call MettreAJourFichierLePlusRecent("C:\Documents and Settings\" & sNomUtilisateur & "\Mes documents\Mes Téléchargements", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)
        Call MettreAJourFichierLePlusRecent("C:\Documents and Settings\" & sNomUtilisateur & "\Mes documents", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)
        Call MettreAJourFichierLePlusRecent("C:\Documents and Settings\" & sNomUtilisateur & "\Downloads", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)
        Call MettreAJourFichierLePlusRecent("C:\Documents and Settings\" & sNomUtilisateur & "\Download", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)
        Call MettreAJourFichierLePlusRecent("C:\VELRELIA", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)
        Call MettreAJourFichierLePlusRecent("C:\VELRELIA\ECHANGES", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)
        Call MettreAJourFichierLePlusRecent("C:\Documents and Settings\" & sNomUtilisateur & "\Desktop", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)
        Call MettreAJourFichierLePlusRecent("C:\Users\" & sNomUtilisateur & "\Desktop", Constantes.FICHIER_ELEVES_ZIP, fiPlusRecent)

        ' Assigning the folder raises txtChemin_ValueChanged, which locates the files and sets the
        ' automatic-advance flag read on activation.
        If fiPlusRecent IsNot Nothing Then txtChemin.Value = fiPlusRecent.DirectoryName
    End Sub

    Private Sub MettreAJourFichierLePlusRecent(ByVal sRepertoire As String, _
                                               ByVal sPattern As String, _
                                               ByRef fichierPlusRecent As System.IO.FileInfo)
        Dim fichierTeste As System.IO.FileInfo

        fichierTeste = oImport.GetFichierLePlusRecentDansRepertoire(sRepertoire, sPattern)

        ' AndAlso binds tighter than OrElse, so the candidate replaces the current best when there
        ' is none yet, or when it exists and is strictly newer; while nothing has been found, a
        ' Nothing result just keeps the reference at Nothing.
        If fichierPlusRecent Is Nothing OrElse _
           fichierTeste IsNot Nothing AndAlso fichierTeste.LastWriteTime > fichierPlusRecent.LastWriteTime Then
            fichierPlusRecent = fichierTeste
        End If
    End Sub

    ''' <summary>
    ''' Runs only when internet payment is active; any error is logged without a message, so a
    ''' failed synchronisation neither blocks nor undoes the finished import.
    ''' </summary>
    Private Sub SynchroOnLine()
        If VELRELIA.Global.Data.IsPaiementInternetActif() Then
            Try
                Dim prRemote As ClientWinSock.Remote = New ClientWinSock.Remote(Variables.ConfigGeneral.Nom_PC_Serveur)
                prRemote.StartSynchroEspaceNum(True)
            Catch ex As Exception
                LogErreur("SynchroOnLine: " & ex.Message, False, False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Worker for step 2: identification must succeed before the uniqueness check runs, any
    ''' exception counts as failure, and the Finally makes sure StopTraitement runs even then.
    ''' </summary>
    Private Sub Thread_IdentifierElevesEtVerifierUnicitesAvantImport()
        Try
            StopAnnulation()
            If oImport.IdentifierEleves() Then
                SetStatusMessage("Vérification de l'unicité de certains champs")
                oImport.VerifierUnicitesAvantImport()

                SetStatusMessage("")
                bRetourIdentifierElevesEtVerifierUnicitesAvantImport = True
            Else
                bRetourIdentifierElevesEtVerifierUnicitesAvantImport = False
            End If
        Catch ex As Exception
            bRetourIdentifierElevesEtVerifierUnicitesAvantImport = False
        Finally
            StopTraitement()
        End Try
    End Sub

    Private Sub Thread_ChargerDonneesDepuisFichiers()
        StopAnnulation()
        ' This Boolean is what frmMain_ValideEtape uses to accept or cancel leaving step 0.
        bRetourChargerDonneesDepuisFichiers = oImport.ChargerDonneesDepuisFichiers()
        StopTraitement()
    End Sub

    Private Sub Thread_ImporterEleves()
        StopAnnulation()
        ' This result decides both the online sync and what AfficherRapportImport reports.
        bRetourImporterEleves = oImport.ImporterEleves()
        StopTraitement()
    End Sub

    Private Sub ValideEtape0()

    End Sub

    Private Sub ValideEtape1()
        ' Copies the step 1 choices into oImport. It is only called when step 1 is validated, so
        ' when step 1 is skipped oImport keeps whatever values it already had.
        oImport.TransfererSoldes = chkTransfererSoldes.Checked
        oImport.TransfererNumerosCartes = chkTransfererNumerosCartes.Checked
    End Sub

    ''' <summary>
    ''' Builds the confirmation text from the Eleves table. Each row is classed by its Hote_Id: an
    ''' update when positive, a new record or a duplicate when it equals the matching constant, and
    ''' rows matching none of these are not counted.
    ''' </summary>
    Private Function GetMsgRecapFinal() As String
        Dim iNbModif As Integer
        Dim iNbNew As Integer
        Dim iNbDoublon As Integer
        Dim uroCurrentRow As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        iNbModif = 0
        iNbNew = 0
        iNbDoublon = 0

        For Each drwRow As DataRow In oImport.Donnees.Tables("Eleves").Rows
            Dim oValeur As Object = drwRow("Hote_Id")

            If (oValeur > 0) Then
                iNbModif = iNbModif + 1
            ElseIf (oValeur = Constantes.FICHE_NOUVELLE) Then
                iNbNew = iNbNew + 1
            ElseIf (oValeur = Constantes.FICHE_DOUBLON) Then
                iNbDoublon = iNbDoublon + 1
            End If
        Next

        Dim sMsgRecap As String
        sMsgRecap = "Vous êtes sur le point d'importer les données des fiches pour les"
        sMsgRecap = sMsgRecap & vbNewLine & "élèves de l'établissement '" & oImport.EtabNom & "'"

        ' Each category line appears only when its count is non-zero and uses the singular at 1;
        ' for example 12 updates, 1 new and 0 duplicates give "12 élèves vont être mis à jour" and
        ' "1 élève va être ajouté" with no duplicate line.
        Select Case iNbModif
            Case Is > 1
                sMsgRecap = sMsgRecap & vbNewLine & vbNewLine & "       - " & iNbModif & " élèves vont être mis à jour"
            Case 1
                sMsgRecap = sMsgRecap & vbNewLine & vbNewLine & "       - 1 élève va être mis à jour"
        End Select

        Select Case iNbNew
            Case Is > 1
                sMsgRecap = sMsgRecap & vbNewLine & vbNewLine & "       - " & iNbNew & " élèves vont être ajoutés"
            Case 1
                sMsgRecap = sMsgRecap & vbNewLine & vbNewLine & "       - 1 élève va être ajouté"
        End Select

        Select Case iNbDoublon
            Case Is > 1
                sMsgRecap = sMsgRecap & vbNewLine & vbNewLine & "       - " & iNbDoublon & " élèves du fichier Siècle ne seront pas traités"
            Case 1
                sMsgRecap = sMsgRecap & vbNewLine & vbNewLine & "       - 1 élève du fichier Siècle ne sera pas traité"
        End Select

        If oImport.TransfererSoldes Then
            sMsgRecap &= vbNewLine & vbNewLine & "       - avec transfert des soldes entre établissements"
        End If

        If oImport.TransfererNumerosCartes Then
            sMsgRecap &= vbNewLine & vbNewLine & "       - avec transfert des numéros de carte entre établissements"
        End If

        ' The test is for Ctrl alone: with Shift or Alt also held it does not match, and the
        ' backup stays on.
        If Control.ModifierKeys = Keys.Control Then
            sMsgRecap &= vbNewLine & vbNewLine & "!! EN ENFONCANT LA TOUCHE 'CTRL', VOUS NE VOULEZ PAS FAIRE DE SAUVEGARDE !!"
            bSauve = False
        End If

        sMsgRecap &= vbNewLine & vbNewLine & "Voulez-vous continuer ?"

        Return sMsgRecap
    End Function

    ''' <summary>
    ''' Next is enabled only when a path is entered and both the students and IBAN files exist.
    ''' </summary>
    Public Overloads Overrides Sub Etape0()
        Me.EnabledSuivant = Not txtChemin.Text.Equals(String.Empty) AndAlso _
                            IO.File.Exists(oImport.FichierEleves_Source) AndAlso _
                            IO.File.Exists(oImport.FichierIBAN_Source)
    End Sub

    Public Overloads Overrides Sub Etape1()
        ProgressBar.Position = 0
        Me.EnabledSuivant = True
        ' This flag is shared with the data load in frmMain_ValideEtape, which clears it after a
        ' successful load; the checkboxes are reset only while it is still true.
        If Step1.ATraiter Then
            InitialiserCochesTransferer()
            Step1.ATraiter = False
        End If
    End Sub

    Public Overloads Overrides Sub Etape2()
        ' Identification runs once per folder; coming back to step 2 without a folder change only
        ' re-enables the buttons below.
        If Step2.ATraiter Then
            Application.DoEvents()

            StartTraitement(New ThreadStart(AddressOf Thread_IdentifierElevesEtVerifierUnicitesAvantImport), ProgressBar)

            ' On failure all forward buttons stay off and Step2 stays flagged, so the work runs
            ' again the next time the step is entered.
            If Not bRetourIdentifierElevesEtVerifierUnicitesAvantImport Then
                cmdSuivant.Enabled = False
                cmdTermine.Enabled = False
                cmdImporter.Enabled = False
                Exit Sub
            End If

            ' Rows in HotesNonTraites are students who will be skipped; the list is shown once
            ' now, and cmdHotesNonTraites keeps it reachable afterwards.
            If oImport.DataSetHotesNonTraites.Tables("HotesNonTraites").Rows.Count > 0 Then
                MessageBox.Show("Des anomalies ont été détectées." + vbNewLine + _
                                "Les élèves du fichier Siècle concernés ne seront pas importés" + vbNewLine + _
                                "dans LorbeVo si vous ne corrigez pas ces situations." + vbNewLine + _
                                vbNewLine + _
                                "La liste va maintenant s'afficher.", _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)

                Dim frmAffichage As New frmAfficherAnomalies
                frmAffichage.ShowDialog()

                cmdHotesNonTraites.Visible = True
            End If

            Step2.ATraiter = False
        End If

        cmdSuivant.Enabled = False
        cmdTermine.Enabled = True
        cmdImporter.Enabled = True
        cmdImporter.Focus()
    End Sub

    ''' <summary>
    ''' Runs when the user leaves a step; e.Cancel keeps the wizard on the current step and
    ''' e.NextStep overrides the destination.
    ''' </summary>
    Private Sub frmMain_ValideEtape(ByVal sender As Object, ByVal e As Forms.NextEventArgs) Handles MyBase.ValideEtape
        Try
            Select Case e.CurrentStep
                Case 0
                    ValideEtape0()
                    ' The files are loaded only while Step1 is flagged, that is after a folder
                    ' change; a failed load cancels the move to the next step.
                    If Step1.ATraiter Then
                        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
                        Me.EnabledSuivant = False
                        StartTraitement(New ThreadStart(AddressOf Thread_ChargerDonneesDepuisFichiers), ProgressBar)
                        Variables.fMain.ProgressBar.Visible = False

                        If Not bRetourChargerDonneesDepuisFichiers Then
                            e.Cancel = True
                            Exit Select
                        Else
                            Step1.ATraiter = False
                        End If

                    End If

                    ' Si plusieurs établissements actifs, afficher l'étape 1
                    ' (pour établissements connexes)
                    If Autorisation.GetListEtab().Contains(",") Then
                        Exit Select
                    End If

                    ' Si un seul établissement actif, sauter l'étape 1
                    ' (pas d'établissements connexes)
                    e.NextStep = 2
                Case 1
                    ValideEtape1()
                Case 2
                Case Else

            End Select
        Catch ex As Exception
            ' Any error during validation is shown, the step change is cancelled and Next is
            ' re-enabled so the user can try again.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Me.EnabledSuivant = True
        End Try
    End Sub

#Region " Interface des invocations "

    ''' <summary>
    ''' Worker threads call the methods below. Each checks InvokeRequired and, when off the UI
    ''' thread, calls itself again through Invoke with the matching delegate, so controls are only
    ''' touched on the UI thread.
    ''' </summary>
    Public Delegate Sub SetStatusMessageCallback(ByVal Value As String)
    Public Delegate Sub AfficherProgressBarCallback(ByVal Message As String)
    Public Delegate Sub IncrementerProgressBarCallback(ByVal dProgress As Double)
    Public Delegate Sub MasquerProgressBarCallback()
    Public Sub SetActiveForm(ByVal frm As Object)
    End Sub
    Public Sub SetStatusMessage(ByVal Message As String)
        If Me.InvokeRequired Then
            Dim d As New SetStatusMessageCallback(AddressOf SetStatusMessage)
            Me.Invoke(d, New Object() {Message})
        Else
            Variables.fMain.StatusBarTexte = Message
        End If
    End Sub
    Public Sub ModeControl(ByVal bSaisie As Boolean)
    End Sub
    Public Sub AfficherProgressBar(ByVal Message As String)
        If Me.InvokeRequired Then
            Dim d As New AfficherProgressBarCallback(AddressOf AfficherProgressBar)
            Me.Invoke(d, New Object() {Message})
        Else
            ' Starting a run resets the bar and disables cmdImportsPrecedents until
            ' MasquerProgressBar enables it again.
            Variables.fMain.ProgressBar.Position = 0
            SetStatusMessage(Message)
            Variables.fMain.ProgressBar.Visible = True
            cmdImportsPrecedents.Enabled = False
        End If
    End Sub
    Public Sub IncrementerProgressBar(ByVal dProgress As Double)
        If Me.InvokeRequired Then
            Dim d As New IncrementerProgressBarCallback(AddressOf IncrementerProgressBar)
            Me.Invoke(d, New Object() {dProgress})
        Else
            ' The bar only moves forward, and only when the new value exceeds the current position
            ' by more than one: at position 10, a value of 11 is ignored while 11.2 is applied.
            If dProgress > (Variables.fMain.ProgressBar.Position + 1) Then
                Variables.fMain.ProgressBar.Position = dProgress
            End If
        End If
    End Sub
    Public Sub MasquerProgressBar()
        If Me.InvokeRequired Then
            Dim d As New MasquerProgressBarCallback(AddressOf MasquerProgressBar)
            Me.Invoke(d)
        Else
            Variables.fMain.ProgressBar.Visible = False
            cmdImportsPrecedents.Enabled = True
        End If
    End Sub

#End Region

End Class
