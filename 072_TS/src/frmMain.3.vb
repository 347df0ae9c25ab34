' Builds and receives the meal files exchanged with a central PC, either through a local or USB
' folder or through FTP, as chosen by the ConfigTS flags. It also pushes fresh data to the central
' PCs, looks up a host by coded card number, and opens or refreshes the host, cash-in and other
' child forms. FormActive, which child forms report through SetActiveForm, controls which menu
' items are enabled and what HoteElecom returns. The form fields fHoteEleve, fHoteCommensal,
' fHoteStagiaire and fEncaiss are created or reused through AfficherForm and then loaded with
' data.
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Global.Variables
Imports VELRELIA.TSCompta
Imports VELRELIA.TSGlobal
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Configuration
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolbars
Imports VELRELIA.ControlsLook

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Préparation réception repas sur Centrale"

    ''' <summary>
    ''' Writes the meal preparation file to a fixed file name. The USB mode is tested first and
    ''' defaults to True, so the FTP mode is used only when USB has been turned off explicitly.
    ''' </summary>
    Private Sub PrepaRepas()

        Dim sNomFichierPrepaRepas As String = "PreparationSelf.zip"
        Dim newPath As String

        ' Example: with sCheminPrepaRepas set to "D:\Self", the file is written to
        ' "D:\Self\PreparationSelf.zip".
        If ConfigTS.Value("bPreparationReceptionUSB", True) = True Then
            newPath = ConfigTS.Value("sCheminPrepaRepas", "")
            ' A backslash is added only to a non-empty path that lacks one. An empty setting stays
            ' empty, Directory.Exists then fails, and the user is asked to choose a location.
            newPath = newPath & IIf((newPath = "") OrElse (newPath.EndsWith("\")), "", "\")

            ' When the configured folder is missing, for example because the USB key is not
            ' inserted, the user picks a target file instead of the write failing.
            If System.IO.Directory.Exists(newPath) Then
                ' On met directement le fichier de préparation à envoyer dans le USB
                VELRELIA.TSResto.PrepaRecepRepas.PreparationRepas(newPath & sNomFichierPrepaRepas)
            Else
                ' On demande à l'utilisateur de choisir le répertoire et le nom de fichier pour envoyer le fichier dans le USB'
                Dim dlg As New SaveFileDialog
                ' ZIP is the first filter, so it is the default choice and matches DefaultExt and
                ' the suggested file name.
                dlg.Filter = "Fichiers compressés ZIP (*.zip)|*.zip"
                With dlg
                    .Filter &= "|Fichiers XML (*.xml)|*.xml"
                    .Filter &= "|Tous (*.*)|*.*"
                End With
                dlg.AddExtension = True
                dlg.DefaultExt = "zip"
                dlg.FileName = sNomFichierPrepaRepas

                ' Application.DoEvents lets the closed dialog repaint before PreparationRepas
                ' starts. If the user cancels, nothing is written.
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Application.DoEvents()
                    VELRELIA.TSResto.PrepaRecepRepas.PreparationRepas(dlg.FileName)
                End If

                dlg.Dispose()
                dlg = Nothing

            End If
        ElseIf ConfigTS.Value("bPreparationReceptionFTP", False) = True Then
            newPath = ConfigTS.Value("sPreparationReceptionFtpUrl", "")
            newPath = newPath & IIf((newPath = "") OrElse (newPath.EndsWith("/")), "", "/")

            VELRELIA.TSResto.PrepaRecepRepas.PreparationRepas(newPath & sNomFichierPrepaRepas)
        End If
    End Sub

#End Region

#Region "Réception repas sur Centrale"

    ''' <summary>
    ''' Lets the user choose a received meal file and passes it to ReceptionRepas through
    ''' fSelf.StartTraitement, which also receives the main progress bar. The mode flags are checked
    ''' in the same order as in PrepaRepas.
    ''' </summary>
    Private Sub RecepRepas()

        Dim sPathPrepaRepas As String
        Dim newPath As String

        If ConfigTS.Value("bPreparationReceptionUSB", True) Then
            sPathPrepaRepas = ConfigTS.Value("sCheminPrepaRepas", "")
            sPathPrepaRepas = sPathPrepaRepas & IIf((sPathPrepaRepas = "") OrElse (sPathPrepaRepas.EndsWith("\")), "", "\")

' The Start label is also the target of the fallback in the FTP branch, which lets the user pick a
' local file when no FTP file was chosen.
Start:
            Dim dlg As New OpenFileDialog
            dlg.Title = "Sélectionnez le fichier de réception de repas"
            dlg.Filter = "Fichiers compressés ZIP (*.zip)|*.zip"
            With dlg
                .Filter &= "|Fichiers XML (*.xml)|*.xml"
                .Filter &= "|Tous (*.*)|*.*"
            End With
            ' The configured folder is used only as a starting point when it exists. Otherwise the
            ' dialog opens at its own default location.
            If System.IO.Directory.Exists(sPathPrepaRepas) Then
                dlg.InitialDirectory = sPathPrepaRepas
            End If
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Application.DoEvents()
                ' fSelf is created on first use and then reused, so later receptions run through
                ' the same form instance.
                If (fSelf Is Nothing) Then
                    fSelf = New VELRELIA.TSResto.frmSelf
                End If
                ' The reception routine is passed as a delegate together with the file name, and
                ' StartTraitement decides how it runs.
                fSelf.StartTraitement(AddressOf VELRELIA.TSResto.PrepaRecepRepas.ReceptionRepas, dlg.FileName, fMain.ProgressBar)
            End If

            dlg.Dispose()
            dlg = Nothing

        ElseIf ConfigTS.Value("bPreparationReceptionFTP", False) Then
            ' The FTP URL, login and password are read from ConfigTS and handed to the FTP file
            ' picker, which lists the server files.
            sPathPrepaRepas = ConfigTS.Value("sPreparationReceptionFtpUrl", "")
            sPathPrepaRepas = sPathPrepaRepas & IIf((sPathPrepaRepas = "") OrElse (sPathPrepaRepas.EndsWith("/")), "", "/")

            Dim sFTPUser As String = ConfigTS.Value("sPreparationReceptionFtpLogin", "")
            Dim sFTPPassword As String = ConfigTS.Value("sPreparationReceptionFtpPwd", "")
            Dim frm As New VELRELIA.TSResto.frmReceptionRepasFichiersFtp(sPathPrepaRepas, sFTPUser, sFTPPassword)
            ' FichierChoisi is read only when the picker returns OK. Any other result is treated
            ' as no file being available on the FTP server.
            If (frm.ShowDialog(Me) = DialogResult.OK) Then
                Dim sFichierChoisi As String = frm.FichierChoisi
                Application.DoEvents()

                If (fSelf Is Nothing) Then
                    fSelf = New VELRELIA.TSResto.frmSelf
                End If
                fSelf.StartTraitement(AddressOf VELRELIA.TSResto.PrepaRecepRepas.ReceptionRepas, sFichierChoisi, fMain.ProgressBar)
            Else
                ' On propose une réception via USB si aucun fichier ne se trouve sur le FTP
                If (MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxProposerReceptionUSB"), _
                                    Application.ProductName, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                    ' Jumps back into the USB file dialog code above, skipping the mode test. The
                    ' picker is disposed only on the path that does not jump.
                    GoTo Start
                End If
            End If

            frm.Dispose()
            frm = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Starts the external clock-in recovery program from the BIN folder under AppDir with the
    ''' "-ts" argument and does not wait for it to finish. If the file is missing, an error box
    ''' shows the path that was tried.
    ''' </summary>
    Private Sub RecepRepasPointage()
        Dim processPath As String = AppDir & "\BIN\RecupPointage.exe"
        If (System.IO.File.Exists(processPath)) Then
            System.Diagnostics.Process.Start(processPath, "-ts")
        Else
            MessageBox.Show( _
                String.Format("Impossible de trouver le fichier '{0}'", processPath), _
                Application.ProductName, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
        End If
    End Sub

#Region "Affichage"

    Private Sub RedonnerFocusSurApplication()
        ' A minimized window is always restored to Maximized, not to its earlier size, before it
        ' is activated.
        If (WindowState = FormWindowState.Minimized) Then
            WindowState = FormWindowState.Maximized
        End If
        Activate()
    End Sub

    ' Force l'application à intérrogger la base de données centrale et à transmettre les données
    ' sur tous les terminaux associés par le dispatcher
    Private Sub RefreshDataCentrale()
        ' Reads the PCs flagged as central, asks the user to confirm, calls RefreshData on each
        ' named one, and reports successes and failures in a single message.
        Dim PcCentrale As Centrale
        Dim listePcErreurRefresh As String
        Dim listePcRefresh As String
        Dim msgConfirmation As String

        'Select du PC CENTRALE
        Dim DsReq As New DataSet
        ' The WHERE clause relies on the database treating the Pc_Centrale column itself as a true
        ' or false condition.
        Dim Req As String = " SELECT * FROM ZZZ_Pc"
        Req = Req & " WHERE Pc_Centrale "

        If (BDD.ExecuteSelect(Req, "PcCentrale", DsReq) = False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' An empty result is reported as a warning, and nothing is refreshed.
        If DsReq.Tables(0).Rows.Count = 0 Then
            msgConfirmation = "Il n'y a aucun PC Centrale de configuré ou" & vbCrLf
            msgConfirmation = msgConfirmation & "le PC centrale ne s'est jamais connecté à la base de données."
            MessageBox.Show(msgConfirmation, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        Else
            msgConfirmation = "L'opération de mise à jour des données sur les PC Centrale" & vbCrLf
            msgConfirmation = msgConfirmation & "peut-être longue et bloquer les lecteurs associés." & vbCrLf & vbCrLf

            msgConfirmation = msgConfirmation & "Cette opération est nécessaire dans le cas d'une modification" & vbCrLf
            msgConfirmation = msgConfirmation & "sur une fiche qui doit être prise en compte immédiatement." & vbCrLf & vbCrLf

            msgConfirmation = msgConfirmation & "Voulez-vous continuer ?"

            ' The confirmation is asked only once, before the loop. Answering No leaves the wait
            ' cursor unset and every PC untouched.
            If (MessageBox.Show(msgConfirmation, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No) Then
                Exit Sub
            End If

        End If

        Cursor.Current = Curseur(Curseurs.Sablier)

        listePcErreurRefresh = ""
        listePcRefresh = ""

        ' Rows whose Pc_Nom is blank are skipped. A new Centrale is built for each PC, so one PC's
        ' error message never leaks into the next.
        For Each row As DataRow In DsReq.Tables(0).Rows
            If Not row("Pc_Nom").ToString.Trim.Equals(String.Empty) Then
                PcCentrale = New Centrale(row("Pc_Nom").ToString)
                If PcCentrale.RefreshData() Then
                    If (listePcRefresh <> "") Then
                        listePcRefresh &= ","
                    End If
                    listePcRefresh &= row("Pc_Nom").ToString
                Else
                    If (listePcErreurRefresh <> "") Then
                        listePcErreurRefresh &= ","
                    End If
                    ' Each failure entry ends with a line break and the next entry is prefixed
                    ' with a comma. Example: failures on A and B give "A (msg)" + CrLf + ",B
                    ' (msg)" + CrLf.
                    listePcErreurRefresh &= row("Pc_Nom").ToString & " (" & PcCentrale.ErrorMessage.Replace(vbCrLf, "") & ")" & vbCrLf
                End If
            End If
        Next

        ' Exactly one of the three messages is shown, depending on which lists are non-empty. If
        ' every row had a blank name, both lists stay empty and no message appears.
        If (listePcRefresh <> "" AndAlso listePcErreurRefresh = "") Then
            msgConfirmation = "Les données sur les postes '" & listePcRefresh & "' ont été mises à jour"
            MessageBox.Show(msgConfirmation, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf (listePcRefresh = "" AndAlso listePcErreurRefresh <> "") Then
            msgConfirmation = "Aucune donnée n'a été mise à jour sur les postes :" & vbCrLf & listePcErreurRefresh & vbCrLf
            msgConfirmation = msgConfirmation & "    - Vérifier que le service LorbeVo est bien démarré sur votre PC et sur les PC Centrale"
            MessageBox.Show(msgConfirmation, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf (listePcRefresh <> "" AndAlso listePcErreurRefresh <> "") Then
            msgConfirmation = "Les données sur les postes '" & listePcRefresh & "' ont été mises à jour" & vbCrLf
            msgConfirmation = msgConfirmation & "Aucune donnée n'a été mise à jour sur les postes :" & vbCrLf & listePcErreurRefresh & vbCrLf
            msgConfirmation = msgConfirmation & "    - Vérifier que le service LorbeVo est bien démarré sur votre PC et sur les PC Centrale"
            MessageBox.Show(msgConfirmation, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' The cursor is reset only on this path. The early exits above return before the wait
        ' cursor is set.
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' FormActive is late bound, so Actualiser must exist on whatever form registered itself
    ''' through SetActiveForm.
    ''' </summary>
    Private Sub RefreshActiveForm()
        If IsInstance(FormActive) Then FormActive.Actualiser()
    End Sub

    ''' <summary>
    ''' iFenetreStart picks the host list to open at startup: 1 for pupils, 2 for commensals, 3 for
    ''' trainees. 0 or any other value opens nothing. Each choice also needs a non-Aucun access
    ''' right.
    ''' </summary>
    Private Sub FenetreDemarrage()
        Select Case ConfigTS.Value("iFenetreStart", 0)
            Case 1
                If Autorisation.TypeAcces(Droit.IdentiteEleve) <> TypeAcces.Aucun Then fHoteEleve = AfficherForm(fHoteEleve, GetType(frmHote), TypeHote.Eleve)
            Case 2
                If Autorisation.TypeAcces(Droit.IdentiteCommensal) <> TypeAcces.Aucun Then fHoteCommensal = AfficherForm(fHoteCommensal, GetType(frmHote), TypeHote.Commensal)
            ' Trainees use the pupil identity right and also need the UseStagiaire parameter to be
            ' true.
            Case 3
                If Autorisation.TypeAcces(Droit.IdentiteEleve) <> TypeAcces.Aucun AndAlso _
                   CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then fHoteStagiaire = AfficherForm(fHoteStagiaire, GetType(frmHote), TypeHote.Stagiaire)
        End Select
    End Sub

    ''' <summary>
    ''' When bSaveTaille is on, stores the size as "height;width", for example "768;1024", and
    ''' stores the window state as a number.
    ''' </summary>
    Private Sub FermeForm()
        If ConfigTS.Value("bSaveTaille", False) Then
            ConfigTS.SetValue("sTailleFenetre", Height & ";" & Width)
            ConfigTS.SetValue("sStatusFenetre", WindowState)
        End If
    End Sub

    ' Proc de recherche de moyen de payement : renvoie true si trouvé le compte
    Public Function Rechercher(ByVal NumCarteCodee As String) As Boolean
        ' Returns True as soon as a host with this coded card exists in one of the user's
        ' authorised establishments, even if the user lacks the right to open that host's form.
        Dim Ds As New DataSet
        Dim Req As String

        Req = "SELECT Hote_Id, Etab_Id, Hote_Elecom FROM TSF_Hote "
        ' Single quotes are doubled so that a card number containing an apostrophe stays inside
        ' the SQL string literal.
        Req = Req & "WHERE Hote_Carte_codee = '" & Replace(NumCarteCodee, "'", "''") & "' "
        Req = Req & " AND Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        If BDD.ExecuteSelect(Req, "Hote", Ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' If several hosts match, only the first returned row is used.
        If Ds.Tables(0).Rows.Count > 0 Then
            ' Hote_Elecom holds the host type. Each type opens its own reused form instance, and
            ' the host is loaded by establishment and host id.
            Dim TypeHote As TypeHote = CType(Ds.Tables(0).Rows(0).Item("Hote_Elecom"), TypeHote)
            Select Case TypeHote
                Case TypeHote.Eleve
                    If Autorisation.TypeAcces(Droit.IdentiteEleve) <> TypeAcces.Aucun Then
                        fHoteEleve = AfficherForm(fHoteEleve, GetType(frmHote), TypeHote.Eleve)
                        fHoteEleve.ChargeHote(Ds.Tables(0).Rows(0).Item("Etab_Id"), Ds.Tables(0).Rows(0).Item("Hote_Id"))
                    End If
                Case TypeHote.Commensal
                    If Autorisation.TypeAcces(Droit.IdentiteCommensal) <> TypeAcces.Aucun Then
                        fHoteCommensal = AfficherForm(fHoteCommensal, GetType(frmHote), TypeHote.Commensal)
                        fHoteCommensal.ChargeHote(Ds.Tables(0).Rows(0).Item("Etab_Id"), Ds.Tables(0).Rows(0).Item("Hote_Id"))
                    End If
                Case TypeHote.Stagiaire
                    If Autorisation.TypeAcces(Droit.IdentiteEleve) <> TypeAcces.Aucun Then
                        fHoteStagiaire = AfficherForm(fHoteStagiaire, GetType(frmHote), TypeHote.Stagiaire)
                        fHoteStagiaire.ChargeHote(Ds.Tables(0).Rows(0).Item("Etab_Id"), Ds.Tables(0).Rows(0).Item("Hote_Id"))
                    End If
            End Select
            Return True
        Else
            Return False
        End If
    End Function

    ' Vérifie si la version a changé pour tenter de mettre une date de fin sur les événements
    ' qui sont peut-être restés bloqués si l'utilisateur éteint son poste sans arrêter l'application.
    Private Sub VersionChanged()
        ' Compares the saved version with the running assembly's Major.Minor.Build and logs a
        ' software event when they differ. Any parsing or reading failure is ignored, and the
        ' saved version is then left unchanged.
        Try
            ' version sauvegardée
            Dim sVersionConfig() As String = ConfigTS.Value("sVersion", "3.0.0").Split(New Char() {"."c})
            Dim VersionConfig As New Version(CInt(sVersionConfig(0)), CInt(sVersionConfig(1)), CInt(sVersionConfig(2)), 0)
            ' version courante
            Dim VersionApp As New Version(My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, 0)
            'comparaison des deux versions
            If (VersionConfig.CompareTo(VersionApp) <> 0) Then
                ' A failure while logging the event is swallowed, so the new version is still
                ' saved below and the event is not retried at the next start.
                Try
                    ' MAJ version
                    Evenement.SetEvenSoft(Acte.ModificationVersion, _
                                          VersionConfig.ToString(3) & " => " & VersionApp.ToString(3))
                Catch ex As Exception
                    'Catcher une erreur sql avec code d'erreur
                    'dans la conception de l'instruction
                End Try
                ' Example: saved "3.1.4" and running 3.2.0 log "3.1.4 => 3.2.0" and then store
                ' "3.2.0", so the event appears once per change.
                ConfigTS.SetValue("sVersion", VersionApp.ToString(3))
            End If
        Catch ex As Exception
            'Catcher une erreur si les opérations
            'de récupération de la version ne fonctionne pas
        End Try
    End Sub

#End Region

#Region "Interface"

    ''' <summary>
    ''' Opens or reuses the cash-in form and sets only the host id on it.
    ''' </summary>
    Public Sub ChargeEncaissement(ByVal HoteIdEncaiss As Integer)
        fEncaiss = AfficherForm(fEncaiss, GetType(frmEncaiss))
        fEncaiss.Hote_Id = HoteIdEncaiss
    End Sub

    Public Sub ChargeEtabConfigGenerale()
        fEtab = AfficherForm(fEtab, GetType(frmEtab))
        fEtab.AfficheConfigGenerale()
    End Sub

    ''' <summary>
    ''' Routes the host to the form of its type. Unlike Rechercher, no access right is checked here.
    ''' Any other type value does nothing.
    ''' </summary>
    Public Sub ChargeHote(ByVal Hote_EleCom As TypeHote, ByVal EtabId As Integer, ByVal HoteId As Integer)
        Select Case Hote_EleCom
            Case TypeHote.Eleve
                fHoteEleve = AfficherForm(fHoteEleve, GetType(frmHote), TypeHote.Eleve)
                fHoteEleve.ChargeHote(EtabId, HoteId)
            Case TypeHote.Stagiaire
                fHoteStagiaire = AfficherForm(fHoteStagiaire, GetType(frmHote), TypeHote.Stagiaire)
                fHoteStagiaire.ChargeHote(EtabId, HoteId)
            Case TypeHote.Commensal
                fHoteCommensal = AfficherForm(fHoteCommensal, GetType(frmHote), TypeHote.Commensal)
                fHoteCommensal.ChargeHote(EtabId, HoteId)
        End Select
    End Sub

    Public Sub ChargeOpposition()
        fOpposition = AfficherForm(fOpposition, GetType(frmOpposition))
    End Sub

    ''' <summary>
    ''' The options dialog is modal and created fresh on each call. The requested tab is selected
    ''' before it is shown, and the dialog is disposed when it closes.
    ''' </summary>
    Public Sub ChargeOptions(ByVal tabName As String)
        Dim dlgConfig As New frmOptions
        dlgConfig.AfficheTab(tabName)
        dlgConfig.ShowDialog()
        dlgConfig.Dispose()
        dlgConfig = Nothing
    End Sub

    Public Sub ChargeFactureCharlemagne()
        fFactureCharlemagne = AfficherForm(fFactureCharlemagne, GetType(frmFactureCharlemagne))
    End Sub

    'Les formulaires contenues dans le MDI parent ne cessent d'appeler cette 
    'Sub pour indiquer quel est le form actif. Cela permet le traitement des boutons
    'du menu en fonction de la page en cours.
    Public Sub SetActiveForm(ByVal frm As Object)
        ' FormActive is stored before the menu update, so HoteElecom and RefreshActiveForm follow
        ' the latest reported form.
        FormActive = frm

        If Not FormActive Is Nothing Then
            Select Case FormActive.Name
                Case "frmHote"
                    MenuTS.Tools("mnuEditIndividuel").SharedProps.Enabled = True
                    MenuTS.Tools("mnuAffichRefresh").SharedProps.Enabled = True
                    MenuTS.Tools("mnuAffichAtteindre").SharedProps.Enabled = True
                    MenuTS.Tools("mnuAffichRechercher").SharedProps.Enabled = True
                ' For these forms only the refresh item is enabled, and the other three items keep
                ' whatever state they had before.
                Case "frmSelf", _
                     "frmEncaiss", _
                     "frmKiosk", _
                     "frmEventSoft", _
                     "frmAcces", _
                     "frmJet", _
                     "frmPaiementInternet"
                    MenuTS.Tools("mnuAffichRefresh").SharedProps.Enabled = True
                ' Any unlisted form name disables all four items. A Nothing form instead calls
                ' InitMenu to reset the whole menu.
                Case Else
                    MenuTS.Tools("mnuEditIndividuel").SharedProps.Enabled = False
                    MenuTS.Tools("mnuAffichRefresh").SharedProps.Enabled = False
                    MenuTS.Tools("mnuAffichAtteindre").SharedProps.Enabled = False
                    MenuTS.Tools("mnuAffichRechercher").SharedProps.Enabled = False
            End Select
        Else
            'Lorsqu'il n'y a plus de fenêtre active, on réinitialise le menu.
            InitMenu()
        End If
    End Sub

    ''' <summary>
    ''' Prepares the cash-in form for a host, establishment and assigned account, then adds a
    ''' cash-in entry.
    ''' </summary>
    Public Sub Encaiss(ByVal Hote_Id As Integer, ByVal Etab_Id As Integer, ByVal CptAffect_Application As CompteAffecte, Optional ByVal sNumChq As String = "", Optional ByVal sCodeBanque As String = "")
        fEncaiss = AfficherForm(fEncaiss, GetType(frmEncaiss))
        fEncaiss.Hote_Id = Hote_Id
        fEncaiss.Etab_Id = Etab_Id
        fEncaiss.CptAffect_Application = CptAffect_Application
        ' An empty cheque number adds a blank entry. Otherwise the cheque number and bank code are
        ' preloaded with state 2.
        If sNumChq.Length = 0 Then
            fEncaiss.AjoutEncaiss()
        Else
            'Si le code banque et le numéro de compte ont déjà été définis, on précharge le chèque sur l'état 2
            fEncaiss.AjoutEncaiss(sNumChq, 2, sCodeBanque)
        End If
    End Sub

    Public Sub EditionAvis()
        AfficherForm(fAvis, GetType(frmAvis))
    End Sub

    ''' <summary>
    ''' Panel 0 of the status bar holds the plain status text.
    ''' </summary>
    Public Sub SetStatusMessage(ByVal Message As String)
        StatusBar.Panels(0).Text = Message
    End Sub

    ''' <summary>
    ''' Panel 1 holds the scrolling message. A non-empty text starts the marquee in white on blue,
    ''' and an empty string stops it and restores black on WhiteSmoke.
    ''' </summary>
    Public Sub SetMarqueeMessage(ByVal Message As String)
        StatusBar.Panels(1).Text = Message
        If Message <> "" Then
            StatusBar.Panels(1).Appearance.ForeColor = Color.White
            StatusBar.Panels(1).Appearance.BackColor = Color.Blue
            StatusBar.Panels(1).MarqueeInfo.Start()
        Else
            StatusBar.Panels(1).Appearance.ForeColor = Color.Black
            StatusBar.Panels(1).Appearance.BackColor = Color.WhiteSmoke
            StatusBar.Panels(1).MarqueeInfo.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Records whether the F11 cheque read is in progress. When it starts, the serial cheque reader
    ''' is closed and released so the port is free. Errors while closing are ignored, and a False
    ''' value only updates the flag.
    ''' </summary>
    Public Sub SetLectureChequeParF11EnCours(ByVal l_bLectureChequeParF11EnCours As Boolean)
        bLectureChequeParF11EnCours = l_bLectureChequeParF11EnCours
        If bLectureChequeParF11EnCours AndAlso _
            Not RS232_Cheque Is Nothing Then
            Try
                RS232_Cheque.FermerPort()
                RS232_Cheque = Nothing
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' While bSaisie is true the whole menu is disabled, so menu actions cannot interrupt the entry
    ''' in progress.
    ''' </summary>
    Public Sub ModeControl(ByVal bSaisie As Boolean)
        Me.MenuTS.Enabled = Not bSaisie
    End Sub

    ''' <summary>
    ''' Type de la fiche hôte active (074 frmHote : majorations de la fiche), TypeHote.Vide quand la
    ''' fenêtre active n'est pas une fiche hôte.
    ''' </summary>
    Public ReadOnly Property HoteElecom() As TypeHote
        Get
            ' Hote_EleCom is read late bound from FormActive, and only after checking that the
            ' form is named frmHote.
            If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then Return FormActive.Hote_EleCom
            Return TypeHote.Vide
        End Get
    End Property

    ''' <summary>
    ''' Reloads the sheet of every visible host form, so all open host tabs show the same data after
    ''' a change.
    ''' </summary>
    Public Sub RechargeHote()

        'Si l'utilisateur a sélectionné plusieurs formulaires de recherche dans les onglets
        'on lui propose une passerelle d'un onglet à l'autre.
        If IsInstance(fHoteEleve) AndAlso fHoteEleve.Visible Then fHoteEleve.ChargeFeuille()
        If IsInstance(fHoteCommensal) AndAlso fHoteCommensal.Visible Then fHoteCommensal.ChargeFeuille()
        If IsInstance(fHoteStagiaire) AndAlso fHoteStagiaire.Visible Then fHoteStagiaire.ChargeFeuille()

    End Sub

    ''' <summary>
    ''' Same scope as RechargeHote, but calls Actualiser on each visible host form instead of
    ''' reloading its sheet.
    ''' </summary>
    Public Sub RefreshHote()

        'Si l'utilisateur a sélectionné plusieurs formulaires de recherche dans les onglets
        'on lui propose une passerelle d'un onglet à l'autre.
        If IsInstance(fHoteEleve) AndAlso fHoteEleve.Visible Then fHoteEleve.Actualiser()
        If IsInstance(fHoteCommensal) AndAlso fHoteCommensal.Visible Then fHoteCommensal.Actualiser()
        If IsInstance(fHoteStagiaire) AndAlso fHoteStagiaire.Visible Then fHoteStagiaire.Actualiser()

    End Sub


    ''' <summary>
    ''' Re-initialises the divisions on each visible host form, and forms that are hidden or not yet
    ''' created are skipped.
    ''' </summary>
    Public Sub InitDivision()
        If IsInstance(fHoteEleve) AndAlso fHoteEleve.Visible Then fHoteEleve.InitDivision()
        If IsInstance(fHoteCommensal) AndAlso fHoteCommensal.Visible Then fHoteCommensal.InitDivision()
        If IsInstance(fHoteStagiaire) AndAlso fHoteStagiaire.Visible Then fHoteStagiaire.InitDivision()
    End Sub

    ''' <summary>
    ''' Calls InitEncaiss only when the cash-in form exists and is visible.
    ''' </summary>
    Public Sub InitEncaiss()
        If IsInstance(fEncaiss) AndAlso fEncaiss.Visible Then fEncaiss.InitEncaiss()
    End Sub

#End Region

End Class
