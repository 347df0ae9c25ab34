' Runs application startup, session checks and maintenance tasks for the main program. Demarrage
' works in a fixed order: it loads the TS configuration, starts the service, cross-checks a second
' configuration, connects to the database, checks for updates, identifies the user, loads rights
' and data, then shows first-run, archiving, reminder and verification dialogs. Every failed step
' ends in FermeAppli. CreatePatch opens a progress dialog whose worker, CreatePatchThread, copies
' the listed installation files into a temporary folder, zips them and copies the package to a
' folder the user picks. Progress reaches the dialog through the module's Progress event and the
' shared progressArgs. ErreurInconnue reports unhandled thread exceptions.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Threading
Imports System.IO
Imports VELRELIA.TSAnnexe
Imports VELRELIA.Acces
Imports VELRELIA.Affichage
Imports VELRELIA.Compta
Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Essentiel
Imports VELRELIA.Global
Imports VELRELIA.IntefaceTechnique
Imports VELRELIA.Jet
Imports VELRELIA.Forms
Imports VELRELIA.Passe
Imports VELRELIA.Config
Imports VELRELIA.Ressources
Imports VELRELIA.TSMaintenance
Imports VELRELIA.Message
Imports VELRELIA.AssistantConfig
Imports VELRELIA.Essentiel.Data
Imports VELRELIA.ControlsActif.ControlActif
Imports VELRELIA.Validation.Validation

Module modMain

    ''' <summary>
    ''' Raised only inside CreatePatchThread's file-collection loop, always with Nothing as sender.
    ''' The progress form's handler is attached just for that loop.
    ''' </summary>
    Public Event Progress(ByVal sender As Object, ByVal e As VELRELIA.IO.ProgressEventArgs)
    ''' <summary>
    ''' A single instance is shared by every raise of Progress. CurrentFile, Cancel and
    ''' ProgressValue are overwritten in place before each RaiseEvent, so a handler must read the
    ''' values during the call rather than keep the object.
    ''' </summary>
    Dim progressArgs As New VELRELIA.IO.ProgressEventArgs

#Region "Variables globales"
    ''' <summary>
    ''' Module-wide message box reused by ErreurInconnue. Its detail, establishment and version
    ''' properties are reassigned before each Show.
    ''' </summary>
    Public msgBox As New VELRELIA.Message.MessageBox
#End Region

    ''' <summary>
    ''' The three-argument FromArgb overload takes red, green and blue, and gives a fully opaque
    ''' colour.
    ''' </summary>
    Public ColorElv As Color = Color.FromArgb(255, 255, 192)
    Public ColorCom As Color = Color.FromArgb(192, 255, 192)
    Public ColorStg As Color = Color.Khaki

    ''' <summary>
    ''' Returns True only when every startup step succeeds. On each False return FermeAppli has
    ''' already been called, so the caller only has to stop.
    ''' </summary>
    Public Function Demarrage() As Boolean

        ' Two attempts are made. If the first load fails, the options dialog lets the user correct
        ' the settings, and the load is retried once. A second failure closes the application.
        If Not InitGlobalConfigTS() Then
            AfficherConfig()

            If Not InitGlobalConfigTS() Then
                FermeAppli()
                Return False
            End If
        End If

        ' The service is started after the TS configuration has loaded and before any database
        ' connection is made.
        StartServiceTS()

        ' This check applies only when the EVROTEC configuration loads and the database server is this
        ' machine (loopback or its own IP). In that case both EVROTEC local-path flags must be True,
        ' otherwise startup is refused.
        If InitGlobalConfigEVROTEC() Then
            If ConfigTS.Value("sIpServerBDD", "127.0.0.1") = "127.0.0.1" OrElse ConfigTS.Value("sIpServerBDD", "127.0.0.1") = VELRELIA.Environnement.Environnement.GetIpAdresse Then
                ' And (not AndAlso) reads both flags. Both default to False, so if either key is
                ' missing, startup is refused.
                If Not (ConfigEVROTEC.Value("bCheminLocal", False) And ConfigEVROTEC.Value("bCheminLocalement", False)) Then
                    Windows.Forms.MessageBox.Show("Lancement de LorbeVo impossible :" + vbCrLf + vbCrLf + "TS et EVROTEC ne pointent pas sur la même base de données." + vbCrLf + "Ou EVROTEC ne pointe pas sur la base de données locale !", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    FermeAppli()
                    Return False
                End If
            End If
        End If

        ' Uses the same load-or-configure-once pattern as above, run again after the service has
        ' started and the cross-check has passed.
        If Not InitGlobalConfigTS() Then
            AfficherConfig()

            If Not InitGlobalConfigTS() Then
                FermeAppli()
                Return False
            End If
        End If

        ' The options dialog can change the connection settings, so the connection is retried
        ' exactly once after it closes.
        If Not InitConnexionBDD() Then

            AfficherConfig()

            If Not InitConnexionBDD() Then
                ' Only when the final failure message contains this code is an update check
                ' started with the INTERNET argument before closing. Other connection failures
                ' close straight away.
                If BDD.ErrorMessage.Contains("28P01") Then
                    CheckUpdateDispo(" -s INTERNET")
                End If

                FermeAppli()
                Return False
            End If
        End If

        ' The ordinary update check runs only after a successful database connection.
        CheckUpdateDispo("-s")

        ' The splash screen is hidden before any of the interactive dialogs below can open.
        My.Application.SplashScreen.Hide()

        ' A User_Id of 0 means no user is known yet. GetUser is asked once, and if it still
        ' returns 0 the application closes.
        If User_Id = 0 Then
            User_Id = GetUser(ConfigTS)
            If User_Id = 0 Then
                FermeAppli()
                Return False
            End If
        End If
        ' Rights are initialised for the identified user before the application data is loaded.
        InitGlobalDroit()

        If Not InitGlobalData("TS", True) Then
            FermeAppli()
            Return False
        End If

        ' After frmConfig closes, the flag is written as 'False' however the dialog was closed, so
        ' this dialog appears on the first run only.
        If IsPremierChargement() Then
            Dim frmConfig As New frmConfig
            frmConfig.ShowDialog()

            UpdateParametreChargement()
        End If

        ' The archiving note is set or removed before the pending notes are read and shown.
        Archivage()

        AfficheNote()

        ' Only ConfigOk decides whether the verification dialog is shown. Its result is not
        ' checked, and Demarrage returns True either way.
        Dim frmVerif As New frmVerifConfig

        If Not frmVerif.ConfigOk Then
            frmVerif.ShowDialog()
        Else
            frmVerif = Nothing
        End If
        Return True
    End Function

    ''' <summary>
    ''' Creates ConfigTS from ConfigDir\TS.CFG if it does not exist yet, so the options form has an
    ''' object to edit. InitTS puts the form in TS setup mode.
    ''' </summary>
    Private Sub AfficherConfig()
        If ConfigTS Is Nothing Then ConfigTS = New XMLConfig(ConfigDir & "\TS.CFG")
        Dim frmSaisieOption As New frmOptions
        frmSaisieOption.InitTS = True
        frmSaisieOption.Refresh()
        frmSaisieOption.ShowDialog()
    End Sub

    ''' <summary>
    ''' Selects notes that are not acknowledged, are addressed to the current user or to user 1, and
    ''' have no reminder or a reminder that is due. Each note opens its own modal frmRappel, one
    ''' after another. If the query fails, the error is shown and no note is displayed.
    ''' </summary>
    Private Sub AfficheNote()
        Dim dtRow As DataRow
        Dim dtsListeNote As DataSet
        Dim rqSel As String = "SELECT Note_Id "
        rqSel += " FROM TSF_Note "
        rqSel += " WHERE (User_Id_Destine = " & User_Id & " "
        ' Notes addressed to user id 1 are shown to every user, in addition to the user's own
        ' notes.
        rqSel += "		OR User_Id_Destine = " & 1 & ")"
        rqSel += "	AND Note_Acquitte = False "
        rqSel += "	AND (Note_Rappel Is Null "
        ' A reminder time at or before the current time counts as due. For example, a note whose
        ' reminder is set for tomorrow is skipped today and appears at a startup on or after that
        ' time.
        rqSel += "		Or Note_Rappel <= " & Convert.ToDateBDD(Now) & ") "
        dtsListeNote = New DataSet()
        If Not BDD.ExecuteSelect(rqSel, "Note", dtsListeNote) Then
            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        For Each dtRow In dtsListeNote.Tables("Note").Rows
            Dim frmRappel As New frmRappel
            frmRappel.Note_Id = dtRow.Item("Note_Id")
            frmRappel.ShowDialog()
        Next
    End Sub

    ''' <summary>
    ''' Note id -1 is kept for the archiving message. It is written while archiving is required and
    ''' removed otherwise, so it disappears once archiving has been done.
    ''' </summary>
    Private Sub Archivage()
        If IsArchivageRequis() Then
            Dim les_deux_points As String = "Un archivage est requis." & vbCrLf
            les_deux_points += "Il a pour avantage de libérer des ressources du moteur de données et d'améliorer ainsi ses performances." & vbCrLf
            les_deux_points += "Vous pouvez l'effectuer à tout moment par le menu Outils / Maintenance puis Archivage."

            SetNote(-1, les_deux_points)
        Else
            RemoveNote(-1)
        End If
    End Sub

    ''' <summary>
    ''' Declares six steps. Each ValiderEtape(True, True) in CreatePatchThread completes one step,
    ''' in this order. The thread is created on CreatePatchThread, which casts its argument to
    ''' frmAvancement, so it must be started with the form as its parameter.
    ''' </summary>
    Public Function CreatePatch() As Boolean
        Dim frmCreation As frmAvancement = Nothing

        frmCreation = New frmAvancement
        frmCreation.Text = "Création d'un package d'installation"
        frmCreation.Titre = "Créer une installation"
        frmCreation.TextDescription = "Etat d'avancement des étapes de création d'un package d'installation de LorbeVo à partir de votre propre installation"
        frmCreation.AjouterEtape("Choix du chemin de sauvegarde de ce package")
        frmCreation.AjouterEtape("Initialisation du répertoire temporaire")
        frmCreation.AjouterEtape("Analyse de votre installation LorbeVo")
        frmCreation.AjouterEtape("Récupération des fichiers utiles à la création du package")
        frmCreation.AjouterEtape("Création du package")
        frmCreation.AjouterEtape("Copie de l'installation sur le chemin indiqué")

        frmCreation.ThreadAvancement = New Thread(AddressOf CreatePatchThread)
        frmCreation.ShowDialog(fMain)
    End Function

    ''' <summary>
    ''' Every failure is raised as an exception and handled in the single Catch. The temporary
    ''' layout is AppDir\Temp\Patch\VELRELIA, which mirrors the listed relative folders, with
    ''' Patch.zip and PatchVersion.txt placed beside it.
    ''' </summary>
    Public Sub CreatePatchThread(ByVal objAvancement As Object)
        Dim frmAvancement As VELRELIA.Forms.frmAvancement = CType(objAvancement, VELRELIA.Forms.frmAvancement)
        Try
            'Choix du chemin de sauvegarde du package
            Dim cheminpatch As String
            cheminpatch = VELRELIA.Global.Controls.FolderBrowserDialog(fMain, "Indiquez le chemin où vous voulez placer le package à créer", "")
            ' An empty path means the folder dialog returned nothing. The form is closed before
            ' any step is completed.
            If cheminpatch = "" Then
                frmAvancement.Fermer()
                Exit Sub
            End If
            ' For example, D:\Out\ becomes D:\Out. This lets the comparison with AppDir match, and
            ' keeps the later appended "\Patch.exe" and similar names from getting a double
            ' separator.
            If cheminpatch.EndsWith("\") Then
                cheminpatch = cheminpatch.Substring(0, cheminpatch.Length - 1)
            End If
            ' The comparison ignores case and rejects only the installation folder itself; a
            ' subfolder of AppDir passes this test.
            If cheminpatch.ToLower.CompareTo(AppDir.ToLower) = 0 Then
                Throw New Exception("Erreur lors de la création du package" & vbNewLine & vbNewLine & "Le chemin de stockage du package doit être différent" & vbNewLine & "du répertoire de votre installation (" & AppDir & ")")
            End If
            'FIN Choix du chemin de sauvegarde du package
            frmAvancement.ValiderEtape(True, True)

            'Suppression du répertoire temporaire précédemment créé (si c'est le cas)
            If Directory.Exists(AppDir & "\Temp\Patch") Then
                Try
                    ' A recursive delete clears a previous run. This matters because File.Copy
                    ' below is called without overwrite and would fail on files left from that
                    ' run.
                    Directory.Delete(AppDir & "\Temp\Patch", True)
                Catch ex As Exception
                    Throw New Exception("Erreur lors de la suppression du répertoire '" & AppDir & "\Temp\Patch'" & vbNewLine & vbNewLine & ex.Message)
                End Try
            End If
            'CReation du répertoire temporaire
            Dim cheminPatchTemp As String = AppDir & "\Temp\Patch\VELRELIA"
            ' The zip is placed outside cheminPatchTemp, so zipping that folder does not include
            ' the zip itself.
            Dim fileZipPatch As String = AppDir & "\Temp\Patch\Patch.zip"
            ' CreateDirectory also creates the intermediate Temp and Patch folders when they are
            ' missing.
            If Directory.CreateDirectory(cheminPatchTemp) Is Nothing Then
                Throw New Exception("Erreur lors de la création du package")
            End If
            frmAvancement.ValiderEtape(True, True)
            'Récupération des fichiers utiles à la création du package
            Dim fichierToPatch As New ListeFichierToUpdate()

            ' The handler stays attached only for this loop and is removed right after it. The zip
            ' and copy steps below attach their own handlers in the same way.
            AddHandler Progress, AddressOf frmAvancement.Progress
            frmAvancement.AfficherProgress(True)

            'J'initialise le pourcentage d'avancement des fichiers analysés
            For Each fichierActuel As String In fichierToPatch
                ' Each entry is a path relative to AppDir whose last segment is a file pattern.
                ' For example, \BIN\*.dll gives MotifFichiers *.dll and CheminFichier AppDir\BIN,
                ' and the copies go to cheminPatchTemp\BIN. An entry with no backslash makes
                ' Substring(0, -1) throw, which aborts the package.
                Dim PositionAntiSlash As Integer = fichierActuel.LastIndexOf(Chr(92))

                Dim MotifFichiers As String = fichierActuel.Substring(PositionAntiSlash + 1)
                Dim CheminFichier As String = AppDir & fichierActuel.Substring(0, PositionAntiSlash)
                Dim sep As String = ","
                ' Only the top folder is searched. A missing folder throws, and the outer Catch
                ' reports it as a failed step.
                Dim listeFichiers As String() = Directory.GetFiles(CheminFichier, MotifFichiers, SearchOption.TopDirectoryOnly)

                ' The progress is reset to 0 for each entry, so the bar restarts for every
                ' pattern.
                progressArgs.CurrentFile = "Analyse des fichiers : " & CheminFichier & "\" & MotifFichiers
                progressArgs.Cancel = False
                progressArgs.ProgressValue = 0
                RaiseEvent Progress(Nothing, progressArgs)

                Dim compteur As Integer = 0
                For Each Fichier As String In listeFichiers
                    Dim fileobj As FileInfo = New FileInfo(Fichier)
                    If Not Directory.Exists(cheminPatchTemp & fichierActuel.Substring(0, PositionAntiSlash)) Then
                        Directory.CreateDirectory(cheminPatchTemp & fichierActuel.Substring(0, PositionAntiSlash))
                    End If
                    ' The copy does not overwrite. If two entries match the same file, the second
                    ' copy throws and the whole package creation stops.
                    File.Copy(fileobj.FullName, cheminPatchTemp & fichierActuel.Substring(0, PositionAntiSlash) & "\" & fileobj.Name)

                    ' The read-only attribute is cleared on the copy so that the next run's
                    ' recursive Directory.Delete can remove it.
                    If (File.GetAttributes(cheminPatchTemp & fichierActuel.Substring(0, PositionAntiSlash) & "\" & fileobj.Name) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        File.SetAttributes(cheminPatchTemp & fichierActuel.Substring(0, PositionAntiSlash) & "\" & fileobj.Name, FileAttributes.Normal)
                    End If

                    compteur = compteur + 1
                    ' The / operator divides as floating point, so 3 files of 4 give 75. When a
                    ' pattern matches no file the loop body never runs, so there is no division by
                    ' zero.
                    progressArgs.ProgressValue = (compteur / listeFichiers.Length) * 100
                    RaiseEvent Progress(Nothing, progressArgs)

                Next
            Next

            frmAvancement.AfficherProgress(False)
            RemoveHandler Progress, AddressOf frmAvancement.Progress

            frmAvancement.ValiderEtape(True, True)
            'FIN Récupération des fichiers utiles à la création du package

            Dim zipPatch As VELRELIA.IO.ZIP = New VELRELIA.IO.ZIP()

            AddHandler zipPatch.Progress, AddressOf frmAvancement.Progress
            frmAvancement.AfficherProgress(True)

            ' The whole temporary tree is zipped into Patch.zip, and progress comes from the ZIP
            ' object's own event.
            zipPatch.ZipFolder(cheminPatchTemp, fileZipPatch)

            frmAvancement.AfficherProgress(False)
            RemoveHandler zipPatch.Progress, AddressOf frmAvancement.Progress

            frmAvancement.ValiderEtape(True, True)
            'FIN Création du package

            'Copie de l'installation sur le chemin indiqué + Copie des version
            Dim versionTs As String = "3.0.0"
            ' These defaults are kept when TS.exe or VersionTS.txt is missing.
            Dim versionEvrotec As String = "0101010101"
            Dim fileTs As String = AppDir & "\BIN\TS.exe"
            Dim fileVersionTs As String = AppDir & "\BIN\VersionTS.txt"
            ' The version file is written beside Patch.zip in the temporary folder and copied out
            ' with the package at the end.
            Dim filePatchVersion As String = AppDir & "\Temp\Patch\PatchVersion.txt"

            If File.Exists(fileTs) Then
                ' The TS version is read from the executable's own version information.
                versionTs = VELRELIA.IO.File.GetVersion(fileTs)
            End If

            If File.Exists(fileVersionTs) Then
                Dim lecteurVersion As StreamReader = New StreamReader(fileVersionTs)
                ' The first line of VersionTS.txt is skipped and the second line holds the EVROTEC
                ' version. If there is no second line, ReadLine returns Nothing and an empty line
                ' is written.
                lecteurVersion.ReadLine()
                versionEvrotec = lecteurVersion.ReadLine()
                lecteurVersion.Close()
            End If

            ' PatchVersion.txt always contains exactly two lines: the TS version, then the EVROTEC
            ' version.
            Dim writerVersion As StreamWriter = New StreamWriter(filePatchVersion, False)
            writerVersion.WriteLine(versionTs)
            writerVersion.WriteLine(versionEvrotec)
            writerVersion.Close()
            frmAvancement.ValiderEtape(True, True)

            ' Progress is a shared event on the File class. Every failure branch below detaches
            ' the handler before throwing, so it is never left attached to the form after this
            ' step.
            AddHandler VELRELIA.IO.File.Progress, AddressOf frmAvancement.Progress
            frmAvancement.AfficherProgress(True)

            ' Before each overwrite copy, the target's read-only attribute is cleared so the copy
            ' can replace it. The same pattern is repeated for all four output files.
            If File.Exists(cheminpatch & "\Patch.exe") Then
                If (File.GetAttributes(cheminpatch & "\Patch.exe") And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    File.SetAttributes(cheminpatch & "\Patch.exe", FileAttributes.Normal)
                End If
            End If

            If Not VELRELIA.IO.File.Copy(AppDir & "\BIN\Patch.exe", cheminpatch & "\Patch.exe", True) Then
                frmAvancement.AfficherProgress(False)
                RemoveHandler VELRELIA.IO.File.Progress, AddressOf frmAvancement.Progress
                Throw New Exception("Erreur lors de la copie du fichier Patch.exe")
            End If

            If File.Exists(cheminpatch & "\ICSharpCode.SharpZipLib.dll") Then
                If (File.GetAttributes(cheminpatch & "\ICSharpCode.SharpZipLib.dll") And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    File.SetAttributes(cheminpatch & "\ICSharpCode.SharpZipLib.dll", FileAttributes.Normal)
                End If
            End If

            If Not VELRELIA.IO.File.Copy(AppDir & "\BIN\ICSharpCode.SharpZipLib.dll", cheminpatch & "\ICSharpCode.SharpZipLib.dll", True) Then
                frmAvancement.AfficherProgress(False)
                RemoveHandler VELRELIA.IO.File.Progress, AddressOf frmAvancement.Progress
                Throw New Exception("Erreur lors de la copie du fichier ICSharpCode.SharpZipLib.dll")
            End If

            If File.Exists(cheminpatch & "\Patch.zip") Then
                If (File.GetAttributes(cheminpatch & "\Patch.zip") And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    File.SetAttributes(cheminpatch & "\Patch.zip", FileAttributes.Normal)
                End If
            End If

            ' Only Patch.zip is copied with progress reporting. The output folder ends up holding
            ' Patch.exe, the zip library, Patch.zip and PatchVersion.txt.
            If Not VELRELIA.IO.File.CopyWithProgress(AppDir & "\Temp\Patch\Patch.zip", cheminpatch & "\Patch.zip", True) Then
                frmAvancement.AfficherProgress(False)
                RemoveHandler VELRELIA.IO.File.Progress, AddressOf frmAvancement.Progress
                Throw New Exception("Erreur lors de la copie du fichier Patch.zip")
            End If

            If File.Exists(cheminpatch & "\PatchVersion.txt") Then
                If (File.GetAttributes(cheminpatch & "\PatchVersion.txt") And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    File.SetAttributes(cheminpatch & "\PatchVersion.txt", FileAttributes.Normal)
                End If
            End If

            If Not VELRELIA.IO.File.Copy(AppDir & "\Temp\Patch\PatchVersion.txt", cheminpatch & "\PatchVersion.txt", True) Then
                frmAvancement.AfficherProgress(False)
                RemoveHandler VELRELIA.IO.File.Progress, AddressOf frmAvancement.Progress
                Throw New Exception("Erreur lors de la copie du fichier PatchVersion.txt")
            End If

            frmAvancement.AfficherProgress(False)
            RemoveHandler VELRELIA.IO.File.Progress, AddressOf frmAvancement.Progress

            frmAvancement.ValiderEtape(True, True)
            System.Threading.Thread.Sleep(500)
            'FIN Copie de l'installation sur le chemin indiqué

            Dim message As String = ""
            message = "Création du package réalisé avec succès" & vbNewLine & vbNewLine
            message += "Le package est disponible sur " & cheminpatch & vbNewLine & vbNewLine
            message += "Pour installer ce package sur d'autres ordinateurs, il suffit de lancer le fichier 'Patch' qu'il contient." & vbNewLine
            frmAvancement.AfficherMessageFin(message)

        Catch ex As Exception
            ' An exception whose message is STOP, in any case, is treated as a silent stop: no
            ' error box is shown and the current step is not marked as failed.
            If ex.Message.ToLower.CompareTo("STOP".ToLower) <> 0 Then
                frmAvancement.ValiderEtape(False, False)
                Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' Termine is set on every exception path, including STOP.
            frmAvancement.Termine = True
        End Try

    End Sub

    ''' <summary>
    ''' Handles ThreadException. It adds the first establishment's name, postcode, city and code,
    ''' the current call chain and the application version to the report. Retry lets the program
    ''' continue and Cancel exits. If building the report throws, a minimal OK box is shown and the
    ''' application always exits.
    ''' </summary>
    Public Sub ErreurInconnue(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        Dim dtsListe As New DataSet
        Dim MsgError As String
        Dim detailerror As String
        Dim nometabcp2p5 As String
        Dim code2p5 As String

        Try
            MsgError = "Une erreur inconnue est survenue."
            MsgError += vbCrLf & "Nous vous prions de bien vouloir nous excuser pour ce désagrément."
            MsgError += vbCrLf & vbCrLf & "Cliquez sur OK pour Terminer le programme ou annuler pour ignorer l'erreur."
            MsgError += vbCrLf & "Cependant une erreur critique peut engendrer d'autres erreurs en chaine."
            MsgError += vbCrLf & "Il est recommandé de quitter le programme puis de le relancer."
            MsgError += vbCrLf & vbCrLf & "Merci de votre compréhension."

            Dim rqSel As String = "  SELECT TSF_Etab.Etab_Nom, TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville, TSF_EtabInfos.EtabInfos_Code_2p5 "
            rqSel += " FROM TSF_Etab "
            rqSel += "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
            rqSel += " ORDER BY TSF_Etab.Etab_Id"

            ' On a query failure, Exit Try skips the report. Execution continues after the outer
            ' Try and only resets the cursor.
            If Not BDD.ExecuteSelect(rqSel, "Liste", dtsListe) Then
                Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Try
            End If

            ' Only the first row is used, and ORDER BY makes it the lowest Etab_Id. An empty table
            ' gives a fixed placeholder name and the code 0000.
            If dtsListe.Tables(0).Rows.Count > 0 Then
                nometabcp2p5 = SiDbNull(dtsListe.Tables(0).Rows(0).Item("Etab_Nom")) & " "
                nometabcp2p5 &= SiDbNull(dtsListe.Tables(0).Rows(0).Item("EtabInfos_Cp")) & " "
                nometabcp2p5 &= SiDbNull(dtsListe.Tables(0).Rows(0).Item("EtabInfos_Ville")) & " "
                code2p5 = SiDbNull(dtsListe.Tables(0).Rows(0).Item("EtabInfos_Code_2p5"), RetourDbNull.Chaine_Vide)
            Else
                nometabcp2p5 = "Base sans établissement"
                code2p5 = "0000"
            End If

            detailerror = ""
            'Construire detailerror qui contient les 30 dernière ligne qui ont executé l'erreur
            Dim pile As New StackTrace(1, True)
            Dim frames As System.Diagnostics.StackFrame() = pile.GetFrames()

            For index As Integer = 0 To frames.Length - 1
                ' Indices 0 to 30 are kept, so at most 31 frames are listed.
                If index > 30 Then Exit For
                detailerror &= vbCrLf & "[" & frames(index).GetMethod().DeclaringType.FullName & "." & frames(index).GetMethod().Name & "] Line " & frames(index).GetFileLineNumber()
            Next

            msgBox.TextDetail = e.Exception.ToString + vbCrLf + "Pile:" + detailerror
            ' The detail is cut to 999 characters. For example, a 1500-character text keeps its
            ' first 999, and shorter text is unchanged.
            msgBox.TextDetail = msgBox.TextDetail.Substring(0, Math.Min(msgBox.TextDetail.Length, 999))
            msgBox.NomEtablissement = nometabcp2p5
            msgBox.Code2p5 = code2p5
            msgBox.VersionTS = My.Application.Info.Version.ToString()
            If msgBox.Show(MsgError, "Erreur", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Cancel Then
                Application.Exit()
            End If
        Catch ex As Exception
            ' The fallback shows only the exception text and blanks the establishment and version.
            ' Finally exits the application even if this box itself throws.
            Try
                'Bug lors de la récuperation des erreurs inconnue
                MsgError = "Une erreur irrécupérable est survenue."
                MsgError += vbCrLf & "Nous vous prions de bien vouloir nous excuser pour ce désagrément."
                MsgError += vbCrLf & "L'application va se terminer."

                msgBox.TextDetail = e.Exception.ToString
                msgBox.NomEtablissement = ""
                msgBox.VersionTS = ""
                msgBox.Show(MsgError, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Application.Exit()
            End Try
        End Try

        'Curseur souris par defaut
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Closes and disposes every MDI child of frmMain, then exits. Any exception while closing the
    ''' children is swallowed, so Application.Exit always runs.
    ''' </summary>
    Public Sub FermeAppli()
        ' Une seule fermeture : Application.Exit redéclenche la fermeture de frmMain (sous Mono sans
        ' garde), dont le gestionnaire rappelle FermeAppli.
        Static bFermeture As Boolean
        If bFermeture Then Exit Sub
        bFermeture = True
        Try
            ' MdiChildren returns an array, so closing children during the loop does not change
            ' what is being enumerated.
            For Each frmEn_Cours As Form In My.Forms.frmMain.MdiChildren
                frmEn_Cours.Close()
                frmEn_Cours.Dispose()
            Next
        Catch

        End Try

        Application.Exit()
    End Sub

    Private Function IsPremierChargement() As Boolean
        ' The comparison is exact and case-sensitive, so only the value True marks a first run.
        Return (ListParametre("PremierLancementTS").Parametre_Valeur = "True")
    End Function

    ''' <summary>
    ''' Only users with creation access to the recette right are checked. For each establishment,
    ''' the start date is the last BFM date or, when there is none, the earliest journal entry not
    ''' yet closed. True is returned as soon as that date is over three months old and an unclosed
    ''' entry exists on or after it.
    ''' </summary>
    Public Function MustToCloture() As Boolean
        Dim sql As String
        Dim liste() As String
        Dim listeEtab As String
        Dim i As Integer
        Dim dateLastBFM As Date
        Dim dtsListeEtab As DataSet
        Dim dtsListeClotureBFM As DataSet

        If Autorisation.TypeAcces(Droit.CJ_Gestion_Activite_Recette) = TypeAcces.Création Then
            listeEtab = Autorisation.GetListEtab()
            ' The ids arrive as a comma-separated string, and each one goes through CInt, so an
            ' empty or non-numeric element throws.
            liste = listeEtab.Split(","c)
            For i = 0 To liste.Length - 1
                dateLastBFM = GetLastDateBFM(CInt(liste(i)))

                ' Nothing for a Date is its default value, which here means no BFM exists for the
                ' establishment.
                If dateLastBFM = Nothing Then
                    sql = "  SELECT MIN(TSC_Journal.Journal_Date_Heure_Action) AS MinDate "
                    sql += " FROM TSC_Journal "
                    sql += "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                    sql += " WHERE TSC_Journal.Compte_Id Is Not Null "
                    sql += "   AND TSF_Hote.Etab_Id = " & CInt(liste(i)) & " "
                    sql += "   AND TSC_Journal.Journal_Piece IS NOT Null "
                    sql += "   AND TSC_Journal.Bfm_Id IS Null "

                    dtsListeEtab = New DataSet

                    If Not BDD.ExecuteSelect(sql, "Liste", dtsListeEtab) Then
                        Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' After showing the error the function returns its default, False, without
                        ' checking the remaining establishments.
                        Exit Function
                    End If

                    ' MIN always returns one row. It is NULL when no unclosed entry exists, and
                    ' then Now is used, which is never three months old, so the establishment is
                    ' skipped.
                    If IsDBNull(dtsListeEtab.Tables(0).Rows(0).Item("MinDate")) Then
                        dateLastBFM = Now
                    Else
                        dateLastBFM = dtsListeEtab.Tables(0).Rows(0).Item("MinDate")
                    End If
                End If


                ' For example, on 10 June the limit is 10 March: a start date of 1 February goes
                ' on to the query below, while 1 April does not.
                If dateLastBFM < Now.AddMonths(-3) Then
                    sql = "  SELECT Journal_Id "
                    sql += " FROM TSC_Journal "
                    sql += "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                    sql += " WHERE TSC_Journal.Compte_Id Is Not Null "
                    sql += "   AND TSF_Hote.Etab_Id = " & CInt(liste(i)) & " "
                    sql += "   AND TSC_Journal.Journal_Piece IS NOT Null "
                    sql += "   AND TSC_Journal.Bfm_Id IS Null "
                    sql += "   AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dateLastBFM)
                    ' LIMIT 1 is enough because only the existence of a row matters.
                    sql += " LIMIT 1"

                    dtsListeClotureBFM = New DataSet

                    If Not BDD.ExecuteSelect(sql, "Liste", dtsListeClotureBFM) Then
                        Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    End If

                    If dtsListeClotureBFM.Tables(0).Rows.Count > 0 Then Return True
                End If
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Stores PremierLancementTS as 'False' in ZZZ_Parametre, so the next startup no longer sees a
    ''' first run. If the update fails, the error is shown and the flag stays unchanged.
    ''' </summary>
    Private Sub UpdateParametreChargement()
        Dim req As String

        req = "UPDATE ZZZ_Parametre "
        req += "SET "
        req += "Parametre_Valeur = 'False' "
        req += "WHERE Parametre_Nom = 'PremierLancementTS' "

        If Not BDD.ExecuteUpdate(req) Then
            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

End Module
