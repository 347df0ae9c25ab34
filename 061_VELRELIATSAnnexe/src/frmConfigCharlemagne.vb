Imports System.Threading

Public Class frmConfigCharlemagne
    Inherits VELRELIA.Forms.PopupTS

    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Private bHyperDejaDemande As Boolean = False
    Private configCharlemagne As VELRELIA.Global.Charlemagne

    Public Sub New(Optional ByVal _bHyperDejaDemande As Boolean = False)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Initialisations
        bHyperDejaDemande = _bHyperDejaDemande

    End Sub

    ''' <summary>
    ''' The combos and lists must be filled before GetConfigCharlemagne assigns their Value,
    ''' otherwise the saved values find no matching item to select.
    ''' </summary>
    Private Sub frmConfigCharlemagne_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Droits d'accès
        Me.BoutonModifier.AccesBoutons(VELRELIA.Global.Droit.config)

        ' Remplissage des listes déroulantes
        InitCombo()

        ' Liste des établissements autorisés
        SelectListeImportEtablissements()

        ' Liste des comptes de paiement
        SelectListeComptePaiement()

        ' Récupère la config Charlemagne
        GetConfigCharlemagne()

    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub BoutonModifier_ModifierClick() Handles BoutonModifier.ModifierClick
        ' bHyperDejaDemande lets the caller skip the IsHyperOk check when it has already been
        ' passed.
        If bHyperDejaDemande OrElse VELRELIA.Passe.Hyper.IsHyperOk() Then
            pnlCharlemagne.Enabled = True
            ' The run buttons use the loaded config, not the fields being edited, so they stay
            ' disabled until the edit is validated or cancelled.
            cmdCharlemagneImportExecuter.Enabled = False
            cmdCharlemagneExportExecuter.Enabled = False
        Else
            ' When refused, the panel stays disabled and BoutonModifier is told to cancel the
            ' change of mode.
            Me.BoutonModifier.Cancel = True
        End If
    End Sub

    Private Sub BoutonModifier_ValiderClick() Handles BoutonModifier.ValiderClick

        ' Sauvegarde la config Charlemagne
        ' si saisie OK ET modification en BDD OK
        If IsSaisieValideConfigCharlemagne() AndAlso UpdateConfigCharlemagne() Then
            pnlCharlemagne.Enabled = False
            cmdCharlemagneImportExecuter.Enabled = True
            cmdCharlemagneExportExecuter.Enabled = True
        Else
            Me.BoutonModifier.Cancel = True
        End If
    End Sub

    Private Sub BoutonModifier_AnnulerClick() Handles BoutonModifier.AnnulerClick
        ErrorProvider.Clear()
        ' Edits are discarded by reloading the config from the database.
        GetConfigCharlemagne()
        pnlCharlemagne.Enabled = False
        cmdCharlemagneImportExecuter.Enabled = True
        cmdCharlemagneExportExecuter.Enabled = True
    End Sub

    Private Sub txtCharlemagneImportFichierXml_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCharlemagneImportFichierXml.EditorButtonClick
        ' The Length guard avoids calling GetDirectoryName on an empty string, which throws. The
        ' start folder is set only when the saved folder still exists.
        If txtCharlemagneImportFichierXml.Text.Length > 0 AndAlso System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Me.txtCharlemagneImportFichierXml.Text)) Then
            OpenFileDialogCharlemagneImportFichierXml.InitialDirectory = System.IO.Path.GetDirectoryName(Me.txtCharlemagneImportFichierXml.Text)
        End If
        ' CheckFileExists is off on this dialog, so a path can be chosen before Charlemagne has
        ' generated the file. Existence is checked only when an import is launched.
        If OpenFileDialogCharlemagneImportFichierXml.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtCharlemagneImportFichierXml.Text = OpenFileDialogCharlemagneImportFichierXml.FileName
        End If
    End Sub

    Private Sub cmdCharlemagneImportExecuter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCharlemagneImportExecuter.Click
        Dim dateSynchro As Date

        Try
            ' Vérif que les chemins de lancement import sont corrects
            configCharlemagne.VerifierCheminImport()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Vérif que le PC actuel est le bon pour lancer la synchro
        If Not configCharlemagne.IsPcLiaisonCharlemagne() Then
            MessageBox.Show("Ce PC n'est pas celui en charge de la liaison avec Charlemagne", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Vérif de l'existence du fichier d'import
        If Not System.IO.File.Exists(configCharlemagne.ConfigCharlemagne_ImportFichierXml) Then
            MessageBox.Show("Le fichier suivant à importer n'existe pas." _
                            & vbCrLf & configCharlemagne.ConfigCharlemagne_ImportFichierXml _
                            & vbCrLf & vbCrLf & "Il faut d'abord aller le générer depuis le logiciel Charlemagne." _
                            , Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Vérif qu'aucune synchro n'est déjà en cours
        Dim lesProcess() As Process
        ' The process name is given without ".exe". Any running instance blocks the launch,
        ' whether it was started for import or export.
        lesProcess = System.Diagnostics.Process.GetProcessesByName("TSSynchroCharlemagne")    ' Vérif sans le .exe
        If lesProcess.Length > 0 Then
            MessageBox.Show("Un processus de liaison avec Charlemagne (import ou export) est déjà en cours d'exécution." _
                            & vbCrLf & "Veuillez réessayer dans quelques instants." _
                            , Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If MessageBox.Show("Cette opération peut durer plusieurs minutes." _
                           & vbCrLf & vbCrLf & "Voulez-vous continuer ?" _
                           , Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        ' Dernière synchro import réussie
        dateSynchro = configCharlemagne.ConfigCharlemagne_ImportLastSynchroOk

        ' Lance le processus d'import
        StartTraitement(New ThreadStart(AddressOf DeclencherImport), Nothing)

        ' Relit la config Charlemagne
        GetConfigCharlemagne()

        ' Informe du résultat de la synchronisation
        If dateSynchro = configCharlemagne.ConfigCharlemagne_ImportLastSynchroOk Then
            ' La date de dernière synchro import réussie n'a pas changé
            ' donc pas de synchro réussie
            MessageBox.Show("Une erreur est survenue lors de l'import du fichier issu de Charlemagne." _
                            , Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' La date de dernière synchro import réussie a changé
            ' Synchro réussie
            MessageBox.Show("Import du fichier issu de Charlemagne réalisé avec succès." _
                            , Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub txtCharlemagneExportFichierTxt_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtCharlemagneExportFichierTxt.EditorButtonClick
        If txtCharlemagneExportFichierTxt.Text.Length > 0 AndAlso System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Me.txtCharlemagneExportFichierTxt.Text)) Then
            SaveFileDialogCharlemagneExportFichierTxt.InitialDirectory = System.IO.Path.GetDirectoryName(Me.txtCharlemagneExportFichierTxt.Text)
        End If
        ' OverwritePrompt is off, so an existing file can be chosen without a warning.
        If SaveFileDialogCharlemagneExportFichierTxt.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtCharlemagneExportFichierTxt.Text = SaveFileDialogCharlemagneExportFichierTxt.FileName
        End If
    End Sub

    Private Sub cmdCharlemagneExportExecuter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCharlemagneExportExecuter.Click
        ' Unlike the import, none of the checks on PC, file or running process are made in this
        ' form.
        VELRELIA.Global.Variables.fMain.ChargeFactureCharlemagne()
    End Sub

    Private Sub InitCombo()
        Dim Lvalue As Infragistics.Win.ValueList
        Dim Lsql As String

        ' Nom du PC chargé de la liaison
        Lsql = "  SELECT Pc_Nom, (Pc_Nom || CASE(group_concat(Pc_IpAddress) IS NOT NULL AND LENGTH(TRIM(group_concat(Pc_IpAddress))) > 0) WHEN True THEN ' (' || group_concat(Pc_IpAddress) || ')' ELSE '' END) AS Libelle "
        Lsql += " FROM ("
        Lsql += "     SELECT Pc_Nom, Pc_IpAddress "
        Lsql += "     FROM ZZZ_Pc "
        Lsql += "     UNION "
        Lsql += "     SELECT ConfigCharlemagne_PC AS Pc_Nom, '' as Pc_IpAddress "
        Lsql += "     FROM ZZZ_ConfigCharlemagne "
        Lsql += " ) AS MaTable "
        Lsql += " GROUP BY PC_Nom "
        Lsql += " ORDER BY PC_Nom "
        VELRELIA.Global.Controls.RempliCombo(Lsql, cboCharlemagnePc, "Pc_Nom", "Libelle")
        ' A blank first item allows "no PC" to be shown. It is added only when the list has
        ' entries, and validation rejects it.
        If cboCharlemagnePc.Items.Count > 0 Then
            cboCharlemagnePc.Items.Insert(0, Nothing, Nothing)
        End If

        ' Lieu d'affectation du Badge
        Lvalue = New Infragistics.Win.ValueList
        ' The enum values are the stored values; the texts are display only.
        Lvalue.ValueListItems.Add(VELRELIA.Global.Charlemagne.ImportChampBadge.NePasImporter, "Ne pas l'importer")
        Lvalue.ValueListItems.Add(VELRELIA.Global.Charlemagne.ImportChampBadge.MettreDansCarte, "Mettre dans le champ Carte LorbeVo")
        Lvalue.ValueListItems.Add(VELRELIA.Global.Charlemagne.ImportChampBadge.MettreDansCarte2, "Mettre dans le champ 2nd Carte")
        Lvalue.MaxDropDownItems = 30
        VELRELIA.Global.Controls.RempliCombo(Lvalue, cboCharlemagneImportChampBadge)

    End Sub

    Private Sub SelectListeImportEtablissements()
        Dim Lsql As String
        Lsql = "SELECT  Etab_Id, Etab_Nom "
        Lsql += "FROM TSF_Etab "
        Lsql += "ORDER BY Etab_Nom "

        ' Chargement de la grille
        grdCharlemagneImportEtablissements.Charger(Lsql, "frmUser", New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly))

        ' Column names must match the aliases in the SELECT above. Etab_Id is hidden but remains
        ' in the grid.
        grdCharlemagneImportEtablissements.Bands(0).Columns("Etab_Id").Hidden = True
        grdCharlemagneImportEtablissements.Bands(0).Columns("Etab_Nom").Width = 220
        grdCharlemagneImportEtablissements.Bands(0).ColHeadersVisible = False
        grdCharlemagneImportEtablissements.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grdCharlemagneImportEtablissements.Bands(0).Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        grdCharlemagneImportEtablissements.Bands(0).Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None

        ' Pour le mode desktop grisé qui n'est par ailleurs pas rechargé
        grdCharlemagneImportEtablissements.BackColor = Color.Transparent
    End Sub

    Private Sub SelectListeComptePaiement()
        Dim sqlStr As String

        ' Curseur en mode Attente
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        ' la liste déroulante
        sqlStr = "SELECT TSC_MoyPaiement.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        sqlStr += " FROM TSC_MoyPaiement "
        sqlStr += vbTab & "INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        sqlStr += " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sqlStr += "               FROM TSC_CompteEtab "
        sqlStr += "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' Only accounts linked to at least one establishment returned by GetListEtab are offered.
        sqlStr += "               AND TSC_CompteEtab.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        sqlStr += "           ) "
        sqlStr += " ORDER BY Compte_Cpt_Affect "
        VELRELIA.Global.Controls.RempliCombo(sqlStr, Me.cboCharlemagneExportComptePaiement, "Compte_Id", "Lib")

        ' Curseur en mode Normal
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)
    End Sub

    Private Sub GetConfigCharlemagne()

        ' Charge la config Charlemagne
        configCharlemagne = New VELRELIA.Global.Charlemagne
        ' On failure configCharlemagne is left as Nothing and the fields keep their previous
        ' contents.
        If Not configCharlemagne.ChargerConfig() Then
            configCharlemagne = Nothing
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Config
        ' =======

        ' Config du Nom du PC chargé de la liaison
        cboCharlemagnePc.Value = configCharlemagne.ConfigCharlemagne_PC

        ' Config du Fichier XML issu de Charlemagne
        txtCharlemagneImportFichierXml.Text = configCharlemagne.ConfigCharlemagne_ImportFichierXml

        ' Config de la Dernière importation
        If configCharlemagne.ConfigCharlemagne_ImportLastSynchroOk = Date.MinValue Then
            lblCharlemagneImportLastSynchroOk.Text = "Jamais"
        Else
            ' The day name follows the current culture.
            lblCharlemagneImportLastSynchroOk.Text = configCharlemagne.ConfigCharlemagne_ImportLastSynchroOk.ToString("dddd dd/MM/yyyy à HH:mm")
        End If

        ' Config du Délai entre 2 imports automatiques
        txtCharlemagneImportDelaiJoursSynchro.Value = configCharlemagne.ConfigCharlemagne_ImportDelaiJoursSynchro

        ' Config du Champ 'Badge'
        cboCharlemagneImportChampBadge.Value = CType(configCharlemagne.ConfigCharlemagne_ImportChampBadge, Integer)

        ' Config des Commensaux
        chkCharlemagneImportTraiterCommensaux.Checked = configCharlemagne.ConfigCharlemagne_ImportTraiterCommensaux

        ' Config des J.F.M
        chkCharlemagneImportJourForfaitModule.Checked = configCharlemagne.ConfigCharlemagne_ImportJourForfaitModule

        ' Config des Etablissements autorisés
        grdCharlemagneImportEtablissements.Valeur = configCharlemagne.ConfigCharlemagne_ImportEtablissements

        ' ... en fonction du droit du client
        chkCharlemagneImportJourForfaitModule.Visible = _
                        CBool(VELRELIA.Global.Variables.ListParametre.Item("UseForfaitModule").Parametre_Valeur) _
                     OrElse configCharlemagne.ConfigCharlemagne_ImportJourForfaitModule

        ' Config de la ligne Fichier à générer pour Charlemagne
        txtCharlemagneExportFichierTxt.Text = configCharlemagne.ConfigCharlemagne_ExportFichierTxt

        ' Config de la Date du dernier export
        If configCharlemagne.ConfigCharlemagne_ExportLastSynchroOk = Date.MinValue Then
            lblCharlemagneExportLastSynchroOk.Text = "Jamais"
        Else
            lblCharlemagneExportLastSynchroOk.Text = configCharlemagne.ConfigCharlemagne_ExportLastSynchroOk.ToString("dddd dd/MM/yyyy à HH:mm")
        End If

        ' Config du Moyen de paiement pour remettre les soldes négatifs exportés à 0
        cboCharlemagneExportComptePaiement.Value = configCharlemagne.ConfigCharlemagne_ExportComptePaiement_Id

    End Sub

    ''' <summary>
    ''' Checks run in screen order. The first failure gets the focus and an error icon, and the rest
    ''' are not checked.
    ''' </summary>
    Private Function IsSaisieValideConfigCharlemagne() As Boolean
        ' retourne vrai si saisie complète

        ' traitement de l 'erreur
        ErrorProvider.Clear()

        ' Le nom du PC chargé de la liaison
        If cboCharlemagnePc.Value = Nothing Then
            Me.cboCharlemagnePc.Focus()
            ErrorProvider.SetIconAlignment(Me.cboCharlemagnePc, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(Me.cboCharlemagnePc, "Le nom de l'ordinateur chargé de la liaison doit être renseigné")
            Return False
        End If

        ' Le chemin du Fichier XML issu de Charlemagne
        If Me.txtCharlemagneImportFichierXml.Text.Trim.Equals(String.Empty) Then
            Me.txtCharlemagneImportFichierXml.Focus()
            ErrorProvider.SetIconAlignment(Me.txtCharlemagneImportFichierXml, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(Me.txtCharlemagneImportFichierXml, "Le chemin vers le fichier XML issu de Charlemagne doit être renseigné")
            Return False
        End If

        ' Le Délai entre 2 imports automatiques
        If Me.txtCharlemagneImportDelaiJoursSynchro.Value Is Nothing Then
            Me.txtCharlemagneImportDelaiJoursSynchro.Focus()
            ErrorProvider.SetIconAlignment(Me.txtCharlemagneImportDelaiJoursSynchro, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(Me.txtCharlemagneImportDelaiJoursSynchro, "Le délai entre 2 imports automatiques doit être renseigné")
            Return False
        End If

        ' Traitement du champ 'Badge'
        If cboCharlemagneImportChampBadge.Value Is Nothing Then
            cboCharlemagneImportChampBadge.Focus()
            ErrorProvider.SetIconAlignment(Me.cboCharlemagneImportChampBadge, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(Me.cboCharlemagneImportChampBadge, "Le traitement à apporter au champ Badge issu de Charlemagne doit être renseigné")
            Return False
        End If

        ' Traitement des Etablissements à importer 
        If grdCharlemagneImportEtablissements.Valeur Is Nothing OrElse grdCharlemagneImportEtablissements.Valeur.Trim.Length = 0 Then
            grdCharlemagneImportEtablissements.Focus()
            ErrorProvider.SetIconAlignment(Me.grdCharlemagneImportEtablissements, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(Me.grdCharlemagneImportEtablissements, "Au moins 1 établissement doit être géré par l'import")
            Return False
        End If

        ' Le chemin de la ligne Fichier à générer pour Charlemagne
        If Me.txtCharlemagneExportFichierTxt.Text.Trim.Equals(String.Empty) Then
            Me.txtCharlemagneExportFichierTxt.Focus()
            ErrorProvider.SetIconAlignment(Me.txtCharlemagneExportFichierTxt, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(Me.txtCharlemagneExportFichierTxt, "Le chemin vers le fichier de facturation (TXT) à générer pour Charlemagne doit être renseigné")
            Return False
        End If

        ' Traitement du Moyen de paiement pour remettre les soldes négatifs exportés à 0
        If cboCharlemagneExportComptePaiement.Value Is Nothing Then
            cboCharlemagneExportComptePaiement.Focus()
            ErrorProvider.SetIconAlignment(Me.cboCharlemagneExportComptePaiement, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(Me.cboCharlemagneExportComptePaiement, "Le moyen de paiement pour recréditer dans LorbeVo les montants facturés dans Charlemagne doit être renseigné")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' The fields are copied into configCharlemagne first, then SauverConfig saves that object.
    ''' Callers must validate first, since the casts below assume non-empty values.
    ''' </summary>
    Private Function UpdateConfigCharlemagne() As Boolean
        ' retourne vrai si sauvegarde OK

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        ' chargement des données 

        ' Config Charlemagne
        ' =================

        ' Config du Nom du PC chargé de la liaison
        configCharlemagne.ConfigCharlemagne_PC = cboCharlemagnePc.Value

        ' config du Fichier XML issu de Charlemagne
        configCharlemagne.ConfigCharlemagne_ImportFichierXml = Me.txtCharlemagneImportFichierXml.Text.Trim

        ' Config du Délai entre 2 imports automatiques
        configCharlemagne.ConfigCharlemagne_ImportDelaiJoursSynchro = Me.txtCharlemagneImportDelaiJoursSynchro.Value

        ' config du Champ 'Badge'
        configCharlemagne.ConfigCharlemagne_ImportChampBadge = CType(cboCharlemagneImportChampBadge.Value, VELRELIA.Global.Charlemagne.ImportChampBadge)

        ' config des Commensaux
        configCharlemagne.ConfigCharlemagne_ImportTraiterCommensaux = Me.chkCharlemagneImportTraiterCommensaux.Checked

        ' config des J.F.M
        configCharlemagne.ConfigCharlemagne_ImportJourForfaitModule = Me.chkCharlemagneImportJourForfaitModule.Checked

        ' config des Etablissements autorisés
        configCharlemagne.ConfigCharlemagne_ImportEtablissements = Me.grdCharlemagneImportEtablissements.Valeur

        ' config du Chemin du Fichier TXT à générer pour Charlemagne
        configCharlemagne.ConfigCharlemagne_ExportFichierTxt = Me.txtCharlemagneExportFichierTxt.Text.Trim

        ' config du Moyen de paiement pour remettre les soldes négatifs exportés à 0
        configCharlemagne.ConfigCharlemagne_ExportComptePaiement_Id = CType(Me.cboCharlemagneExportComptePaiement.Value, Integer)

        ' mise à  jour en BDD
        UpdateConfigCharlemagne = configCharlemagne.SauverConfig()
        ' The cursor is restored before any error message is shown.
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)

        ' message d 'erreur
        If Not UpdateConfigCharlemagne Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Function

    ''' <summary>
    ''' This runs through StartTraitement and on the thread it starts, not on the form's thread.
    ''' </summary>
    Private Sub DeclencherImport()

        Try
            ' Pour éviter le message de confirmation d'arret du processus par l'utilisateur
            StopAnnulation()
            ' Déclenchement de l'import Charlemagne
            Dim processImport As Process = System.Diagnostics.Process.Start(VELRELIA.Global.Variables.AppDir & "\BIN\TSSynchroCharlemagne.exe", "-i")
            processImport.WaitForExit()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This sits outside the Try, so processing is stopped both after a normal run and after a
        ' caught error.
        StopTraitement()

    End Sub

End Class
