<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPDA
    Inherits VELRELIA.Forms.PopupTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPDA))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cmdAfficherPDA = New Infragistics.Win.Misc.UltraButton
        Me.cmdOuvrir = New Infragistics.Win.Misc.UltraButton
        Me.cmdEnregistrer = New Infragistics.Win.Misc.UltraButton
        Me.grpPeripherique = New Infragistics.Win.Misc.UltraGroupBox
        Me.imgPdaRead = New System.Windows.Forms.PictureBox
        Me.cmdInstallPda = New Infragistics.Win.Misc.UltraButton
        Me.imgPdaWrite = New System.Windows.Forms.PictureBox
        Me.cmdEnvoyerPhotos = New Infragistics.Win.Misc.UltraButton
        Me.pnlPda = New System.Windows.Forms.Panel
        Me.txtTSMobileVersion = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTSMobileVersion = New Infragistics.Win.Misc.UltraLabel
        Me.txtPdaVersion = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePdaVersion = New Infragistics.Win.Misc.UltraLabel
        Me.txtPdaModele = New Infragistics.Win.Misc.UltraLabel
        Me.txtPdaNom = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePdaModele = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePdaNom = New Infragistics.Win.Misc.UltraLabel
        Me.imgPdaKO = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.txtPdaEtat = New System.Windows.Forms.Label
        Me.imgPdaOK = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdEcraserPDA = New Infragistics.Win.Misc.UltraButton
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.tmrScrutPDA = New System.Windows.Forms.Timer(Me.components)
        Me.cmdGenererPreparation = New Infragistics.Win.Misc.UltraButton
        Me.cmdSauverSelection = New Infragistics.Win.Misc.UltraButton
        Me.lblTitreNbPointes = New Infragistics.Win.Misc.UltraLabel
        Me.txtNbPointes = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreNbPassages = New Infragistics.Win.Misc.UltraLabel
        Me.txtNbPassages = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmdInsertPassages = New Infragistics.Win.Misc.UltraButton
        Me.chkInclureHoteSansCarte = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpPreparation = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grpOrdinateur = New System.Windows.Forms.GroupBox
        Me.imgOrdiWrite = New System.Windows.Forms.PictureBox
        Me.imgOrdiRead = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.imgPdaInstall = New System.Windows.Forms.PictureBox
        Me.grpPeripheriqueAndroid = New Infragistics.Win.Misc.UltraGroupBox
        Me.imgAndroidRead = New System.Windows.Forms.PictureBox
        Me.imgAndroidWrite = New System.Windows.Forms.PictureBox
        Me.cmdEnvoyerPhotosAndroid = New Infragistics.Win.Misc.UltraButton
        Me.pnlAndroid = New System.Windows.Forms.Panel
        Me.txtAndroidNom = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreAndroidNom = New Infragistics.Win.Misc.UltraLabel
        Me.imgAndroidKO = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.txtAndroidEtat = New System.Windows.Forms.Label
        Me.imgAndroidOK = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdAfficherAndroid = New Infragistics.Win.Misc.UltraButton
        Me.cmdEcraserAndroid = New Infragistics.Win.Misc.UltraButton
        Me.chkUseAndroid = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.grpPeripherique, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeripherique.SuspendLayout()
        CType(Me.imgPdaRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPdaWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPda.SuspendLayout()
        CType(Me.txtNbPointes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNbPassages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPreparation.SuspendLayout()
        Me.grpOrdinateur.SuspendLayout()
        CType(Me.imgOrdiWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgOrdiRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPdaInstall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpPeripheriqueAndroid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeripheriqueAndroid.SuspendLayout()
        CType(Me.imgAndroidRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAndroidWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAndroid.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAfficherPDA
        '
        Me.cmdAfficherPDA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdAfficherPDA.Appearance = Appearance1
        Me.cmdAfficherPDA.Enabled = False
        Me.cmdAfficherPDA.Location = New System.Drawing.Point(5, 228)
        Me.cmdAfficherPDA.Name = "cmdAfficherPDA"
        Me.cmdAfficherPDA.Size = New System.Drawing.Size(191, 28)
        Me.cmdAfficherPDA.TabIndex = 200
        Me.cmdAfficherPDA.Text = "Afficher le contenu du PDA"
        '
        'cmdOuvrir
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.cmdOuvrir.Appearance = Appearance2
        Me.cmdOuvrir.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.cmdOuvrir.Location = New System.Drawing.Point(6, 367)
        Me.cmdOuvrir.Name = "cmdOuvrir"
        Me.cmdOuvrir.Size = New System.Drawing.Size(160, 28)
        Me.cmdOuvrir.TabIndex = 198
        Me.cmdOuvrir.Text = "Ouvrir ..."
        '
        'cmdEnregistrer
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdEnregistrer.Appearance = Appearance3
        Me.cmdEnregistrer.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.cmdEnregistrer.Location = New System.Drawing.Point(6, 397)
        Me.cmdEnregistrer.Name = "cmdEnregistrer"
        Me.cmdEnregistrer.Size = New System.Drawing.Size(160, 28)
        Me.cmdEnregistrer.TabIndex = 199
        Me.cmdEnregistrer.Text = "Enregistrer sous ..."
        '
        'grpPeripherique
        '
        Me.grpPeripherique.Controls.Add(Me.imgPdaRead)
        Me.grpPeripherique.Controls.Add(Me.cmdInstallPda)
        Me.grpPeripherique.Controls.Add(Me.imgPdaWrite)
        Me.grpPeripherique.Controls.Add(Me.cmdEnvoyerPhotos)
        Me.grpPeripherique.Controls.Add(Me.pnlPda)
        Me.grpPeripherique.Controls.Add(Me.imgPdaKO)
        Me.grpPeripherique.Controls.Add(Me.txtPdaEtat)
        Me.grpPeripherique.Controls.Add(Me.imgPdaOK)
        Me.grpPeripherique.Controls.Add(Me.cmdAfficherPDA)
        Me.grpPeripherique.Controls.Add(Me.cmdEcraserPDA)
        Me.grpPeripherique.Location = New System.Drawing.Point(794, 46)
        Me.grpPeripherique.Name = "grpPeripherique"
        Me.grpPeripherique.Size = New System.Drawing.Size(200, 391)
        Me.grpPeripherique.TabIndex = 197
        Me.grpPeripherique.Text = "Appareil 'LorbeVo Mobile'"
        '
        'imgPdaRead
        '
        Me.imgPdaRead.Image = CType(resources.GetObject("imgPdaRead.Image"), System.Drawing.Image)
        Me.imgPdaRead.Location = New System.Drawing.Point(6, 31)
        Me.imgPdaRead.Name = "imgPdaRead"
        Me.imgPdaRead.Size = New System.Drawing.Size(49, 32)
        Me.imgPdaRead.TabIndex = 219
        Me.imgPdaRead.TabStop = False
        Me.imgPdaRead.Visible = False
        '
        'cmdInstallPda
        '
        Me.cmdInstallPda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdInstallPda.Appearance = Appearance4
        Me.cmdInstallPda.Enabled = False
        Me.cmdInstallPda.Location = New System.Drawing.Point(5, 355)
        Me.cmdInstallPda.Name = "cmdInstallPda"
        Me.cmdInstallPda.Size = New System.Drawing.Size(191, 28)
        Me.cmdInstallPda.TabIndex = 204
        Me.cmdInstallPda.Text = "Installer LorbeVo Mobile"
        '
        'imgPdaWrite
        '
        Me.imgPdaWrite.Image = CType(resources.GetObject("imgPdaWrite.Image"), System.Drawing.Image)
        Me.imgPdaWrite.Location = New System.Drawing.Point(6, 31)
        Me.imgPdaWrite.Name = "imgPdaWrite"
        Me.imgPdaWrite.Size = New System.Drawing.Size(49, 32)
        Me.imgPdaWrite.TabIndex = 216
        Me.imgPdaWrite.TabStop = False
        Me.imgPdaWrite.Visible = False
        '
        'cmdEnvoyerPhotos
        '
        Me.cmdEnvoyerPhotos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.ForeColor = System.Drawing.Color.DarkGray
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdEnvoyerPhotos.Appearance = Appearance5
        Me.cmdEnvoyerPhotos.Enabled = False
        Me.cmdEnvoyerPhotos.Location = New System.Drawing.Point(5, 296)
        Me.cmdEnvoyerPhotos.Name = "cmdEnvoyerPhotos"
        Me.cmdEnvoyerPhotos.Size = New System.Drawing.Size(191, 28)
        Me.cmdEnvoyerPhotos.TabIndex = 209
        Me.cmdEnvoyerPhotos.Text = "Envoyer les photos (caché)"
        Me.cmdEnvoyerPhotos.Visible = False
        '
        'pnlPda
        '
        Me.pnlPda.Controls.Add(Me.txtTSMobileVersion)
        Me.pnlPda.Controls.Add(Me.lblTitreTSMobileVersion)
        Me.pnlPda.Controls.Add(Me.txtPdaVersion)
        Me.pnlPda.Controls.Add(Me.lblTitrePdaVersion)
        Me.pnlPda.Controls.Add(Me.txtPdaModele)
        Me.pnlPda.Controls.Add(Me.txtPdaNom)
        Me.pnlPda.Controls.Add(Me.lblTitrePdaModele)
        Me.pnlPda.Controls.Add(Me.lblTitrePdaNom)
        Me.pnlPda.Location = New System.Drawing.Point(4, 79)
        Me.pnlPda.Name = "pnlPda"
        Me.pnlPda.Size = New System.Drawing.Size(193, 111)
        Me.pnlPda.TabIndex = 190
        '
        'txtTSMobileVersion
        '
        Me.txtTSMobileVersion.Location = New System.Drawing.Point(131, 88)
        Me.txtTSMobileVersion.Name = "txtTSMobileVersion"
        Me.txtTSMobileVersion.Size = New System.Drawing.Size(60, 15)
        Me.txtTSMobileVersion.TabIndex = 7
        Me.txtTSMobileVersion.Text = "-"
        '
        'lblTitreTSMobileVersion
        '
        Me.lblTitreTSMobileVersion.AutoSize = True
        Me.lblTitreTSMobileVersion.Location = New System.Drawing.Point(3, 88)
        Me.lblTitreTSMobileVersion.Name = "lblTitreTSMobileVersion"
        Me.lblTitreTSMobileVersion.Size = New System.Drawing.Size(129, 15)
        Me.lblTitreTSMobileVersion.TabIndex = 8
        Me.lblTitreTSMobileVersion.Text = "Version de TSMobile :"
        '
        'txtPdaVersion
        '
        Me.txtPdaVersion.Location = New System.Drawing.Point(58, 60)
        Me.txtPdaVersion.Name = "txtPdaVersion"
        Me.txtPdaVersion.Size = New System.Drawing.Size(131, 26)
        Me.txtPdaVersion.TabIndex = 5
        Me.txtPdaVersion.Text = "-"
        '
        'lblTitrePdaVersion
        '
        Me.lblTitrePdaVersion.AutoSize = True
        Me.lblTitrePdaVersion.Location = New System.Drawing.Point(3, 60)
        Me.lblTitrePdaVersion.Name = "lblTitrePdaVersion"
        Me.lblTitrePdaVersion.Size = New System.Drawing.Size(56, 15)
        Me.lblTitrePdaVersion.TabIndex = 4
        Me.lblTitrePdaVersion.Text = "Version :"
        '
        'txtPdaModele
        '
        Me.txtPdaModele.Location = New System.Drawing.Point(58, 32)
        Me.txtPdaModele.Name = "txtPdaModele"
        Me.txtPdaModele.Size = New System.Drawing.Size(131, 26)
        Me.txtPdaModele.TabIndex = 3
        Me.txtPdaModele.Text = "-"
        '
        'txtPdaNom
        '
        Me.txtPdaNom.Location = New System.Drawing.Point(58, 4)
        Me.txtPdaNom.Name = "txtPdaNom"
        Me.txtPdaNom.Size = New System.Drawing.Size(131, 26)
        Me.txtPdaNom.TabIndex = 2
        Me.txtPdaNom.Text = "-"
        '
        'lblTitrePdaModele
        '
        Me.lblTitrePdaModele.AutoSize = True
        Me.lblTitrePdaModele.Location = New System.Drawing.Point(3, 32)
        Me.lblTitrePdaModele.Name = "lblTitrePdaModele"
        Me.lblTitrePdaModele.Size = New System.Drawing.Size(53, 15)
        Me.lblTitrePdaModele.TabIndex = 1
        Me.lblTitrePdaModele.Text = "Modèle :"
        '
        'lblTitrePdaNom
        '
        Me.lblTitrePdaNom.AutoSize = True
        Me.lblTitrePdaNom.Location = New System.Drawing.Point(3, 4)
        Me.lblTitrePdaNom.Name = "lblTitrePdaNom"
        Me.lblTitrePdaNom.Size = New System.Drawing.Size(56, 15)
        Me.lblTitrePdaNom.TabIndex = 0
        Me.lblTitrePdaNom.Text = "Nom     :"
        '
        'imgPdaKO
        '
        Me.imgPdaKO.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgPdaKO.Image = CType(resources.GetObject("imgPdaKO.Image"), Object)
        Me.imgPdaKO.Location = New System.Drawing.Point(50, 22)
        Me.imgPdaKO.Name = "imgPdaKO"
        Me.imgPdaKO.Size = New System.Drawing.Size(53, 50)
        Me.imgPdaKO.TabIndex = 188
        '
        'txtPdaEtat
        '
        Me.txtPdaEtat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPdaEtat.ForeColor = System.Drawing.Color.Red
        Me.txtPdaEtat.Location = New System.Drawing.Point(103, 22)
        Me.txtPdaEtat.Name = "txtPdaEtat"
        Me.txtPdaEtat.Size = New System.Drawing.Size(93, 50)
        Me.txtPdaEtat.TabIndex = 185
        Me.txtPdaEtat.Text = "DÉCONNECTÉ"
        Me.txtPdaEtat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgPdaOK
        '
        Me.imgPdaOK.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgPdaOK.Image = CType(resources.GetObject("imgPdaOK.Image"), Object)
        Me.imgPdaOK.Location = New System.Drawing.Point(50, 22)
        Me.imgPdaOK.Name = "imgPdaOK"
        Me.imgPdaOK.Size = New System.Drawing.Size(53, 50)
        Me.imgPdaOK.TabIndex = 187
        Me.imgPdaOK.Visible = False
        '
        'cmdEcraserPDA
        '
        Me.cmdEcraserPDA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdEcraserPDA.Appearance = Appearance6
        Me.cmdEcraserPDA.Enabled = False
        Me.cmdEcraserPDA.Location = New System.Drawing.Point(5, 262)
        Me.cmdEcraserPDA.Name = "cmdEcraserPDA"
        Me.cmdEcraserPDA.Size = New System.Drawing.Size(191, 28)
        Me.cmdEcraserPDA.TabIndex = 196
        Me.cmdEcraserPDA.Text = "Ecraser le contenu du PDA"
        Me.ToolTip1.SetToolTip(Me.cmdEcraserPDA, "Maintenir la touche ""Control"" enfoncée au moment du clic sur" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ce bouton pour forc" & _
                "er également l'envoi de toutes les photos.")
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAjoutPanier = False
        Me.grdHote.AfficheAucuneDonnee = False
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = False
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = False
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance7
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(323, 15)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.EnableOption
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.DerniereColonne
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdHote.Size = New System.Drawing.Size(466, 422)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 195
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(910, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 201
        '
        'tmrScrutPDA
        '
        Me.tmrScrutPDA.Interval = 1000
        '
        'cmdGenererPreparation
        '
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdGenererPreparation.Appearance = Appearance8
        Me.cmdGenererPreparation.Location = New System.Drawing.Point(21, 101)
        Me.cmdGenererPreparation.Name = "cmdGenererPreparation"
        Me.cmdGenererPreparation.Size = New System.Drawing.Size(122, 41)
        Me.cmdGenererPreparation.TabIndex = 202
        Me.cmdGenererPreparation.Text = "Afficher la" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "préparation"
        '
        'cmdSauverSelection
        '
        Appearance9.ForeColor = System.Drawing.Color.DarkGray
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdSauverSelection.Appearance = Appearance9
        Me.cmdSauverSelection.Location = New System.Drawing.Point(6, 324)
        Me.cmdSauverSelection.Name = "cmdSauverSelection"
        Me.cmdSauverSelection.Size = New System.Drawing.Size(160, 28)
        Me.cmdSauverSelection.TabIndex = 203
        Me.cmdSauverSelection.Text = "Sauver cette sélection pour l'utiliser dans LorbeVo (caché)"
        Me.cmdSauverSelection.Visible = False
        '
        'lblTitreNbPointes
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreNbPointes.Appearance = Appearance10
        Me.lblTitreNbPointes.AutoSize = True
        Me.lblTitreNbPointes.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbPointes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbPointes.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbPointes.Location = New System.Drawing.Point(323, 449)
        Me.lblTitreNbPointes.Name = "lblTitreNbPointes"
        Me.lblTitreNbPointes.Size = New System.Drawing.Size(114, 15)
        Me.lblTitreNbPointes.TabIndex = 205
        Me.lblTitreNbPointes.Text = "Personnes pointées"
        '
        'txtNbPointes
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance11.TextHAlignAsString = "Right"
        Me.txtNbPointes.Appearance = Appearance11
        Me.txtNbPointes.BackColor = System.Drawing.SystemColors.Window
        Me.txtNbPointes.Enabled = False
        Me.txtNbPointes.Location = New System.Drawing.Point(443, 445)
        Me.txtNbPointes.Name = "txtNbPointes"
        Me.txtNbPointes.Size = New System.Drawing.Size(63, 22)
        Me.txtNbPointes.TabIndex = 204
        Me.txtNbPointes.Text = "0"
        '
        'lblTitreNbPassages
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreNbPassages.Appearance = Appearance12
        Me.lblTitreNbPassages.AutoSize = True
        Me.lblTitreNbPassages.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbPassages.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbPassages.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbPassages.Location = New System.Drawing.Point(516, 449)
        Me.lblTitreNbPassages.Name = "lblTitreNbPassages"
        Me.lblTitreNbPassages.Size = New System.Drawing.Size(123, 15)
        Me.lblTitreNbPassages.TabIndex = 207
        Me.lblTitreNbPassages.Text = "Nombre de passages"
        '
        'txtNbPassages
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance13.TextHAlignAsString = "Right"
        Me.txtNbPassages.Appearance = Appearance13
        Me.txtNbPassages.BackColor = System.Drawing.SystemColors.Window
        Me.txtNbPassages.Enabled = False
        Me.txtNbPassages.Location = New System.Drawing.Point(645, 445)
        Me.txtNbPassages.Name = "txtNbPassages"
        Me.txtNbPassages.Size = New System.Drawing.Size(63, 22)
        Me.txtNbPassages.TabIndex = 206
        Me.txtNbPassages.Text = "0"
        '
        'cmdInsertPassages
        '
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        Me.cmdInsertPassages.Appearance = Appearance14
        Me.cmdInsertPassages.Enabled = False
        Me.cmdInsertPassages.Location = New System.Drawing.Point(6, 291)
        Me.cmdInsertPassages.Name = "cmdInsertPassages"
        Me.cmdInsertPassages.Size = New System.Drawing.Size(160, 41)
        Me.cmdInsertPassages.TabIndex = 203
        Me.cmdInsertPassages.Text = "Insérer ces passages dans LorbeVo"
        '
        'chkInclureHoteSansCarte
        '
        Me.chkInclureHoteSansCarte.Location = New System.Drawing.Point(12, 65)
        Me.chkInclureHoteSansCarte.Name = "chkInclureHoteSansCarte"
        Me.chkInclureHoteSansCarte.Size = New System.Drawing.Size(131, 32)
        Me.chkInclureHoteSansCarte.TabIndex = 210
        Me.chkInclureHoteSansCarte.Text = "Inclure les hôtes sans carte"
        '
        'grpPreparation
        '
        Me.grpPreparation.Controls.Add(Me.filterHote)
        Me.grpPreparation.Controls.Add(Me.chkInclureHoteSansCarte)
        Me.grpPreparation.Controls.Add(Me.cmdGenererPreparation)
        Me.grpPreparation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPreparation.Location = New System.Drawing.Point(6, 113)
        Me.grpPreparation.Name = "grpPreparation"
        Me.grpPreparation.Size = New System.Drawing.Size(160, 149)
        Me.grpPreparation.TabIndex = 211
        Me.grpPreparation.TabStop = False
        Me.grpPreparation.Text = "Préparation de la liste des élèves pour le PDA"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.TS
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.DateDebut = New Date(CType(0, Long))
        Me.filterHote.DateFin = New Date(CType(0, Long))
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreBorne = False
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.FiltreHistorique = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(12, 33)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(146, 33)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'grpOrdinateur
        '
        Me.grpOrdinateur.Controls.Add(Me.cmdOuvrir)
        Me.grpOrdinateur.Controls.Add(Me.imgOrdiWrite)
        Me.grpOrdinateur.Controls.Add(Me.cmdEnregistrer)
        Me.grpOrdinateur.Controls.Add(Me.cmdInsertPassages)
        Me.grpOrdinateur.Controls.Add(Me.imgOrdiRead)
        Me.grpOrdinateur.Controls.Add(Me.PictureBox2)
        Me.grpOrdinateur.Controls.Add(Me.grpPreparation)
        Me.grpOrdinateur.Controls.Add(Me.cmdSauverSelection)
        Me.grpOrdinateur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOrdinateur.Location = New System.Drawing.Point(144, 8)
        Me.grpOrdinateur.Name = "grpOrdinateur"
        Me.grpOrdinateur.Size = New System.Drawing.Size(173, 429)
        Me.grpOrdinateur.TabIndex = 212
        Me.grpOrdinateur.TabStop = False
        Me.grpOrdinateur.Text = "Ordinateur 'LorbeVo'"
        '
        'imgOrdiWrite
        '
        Me.imgOrdiWrite.Image = CType(resources.GetObject("imgOrdiWrite.Image"), System.Drawing.Image)
        Me.imgOrdiWrite.Location = New System.Drawing.Point(117, 46)
        Me.imgOrdiWrite.Name = "imgOrdiWrite"
        Me.imgOrdiWrite.Size = New System.Drawing.Size(49, 32)
        Me.imgOrdiWrite.TabIndex = 217
        Me.imgOrdiWrite.TabStop = False
        Me.imgOrdiWrite.Visible = False
        '
        'imgOrdiRead
        '
        Me.imgOrdiRead.Image = CType(resources.GetObject("imgOrdiRead.Image"), System.Drawing.Image)
        Me.imgOrdiRead.Location = New System.Drawing.Point(117, 46)
        Me.imgOrdiRead.Name = "imgOrdiRead"
        Me.imgOrdiRead.Size = New System.Drawing.Size(49, 32)
        Me.imgOrdiRead.TabIndex = 215
        Me.imgOrdiRead.TabStop = False
        Me.imgOrdiRead.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(15, 20)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 85)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 220
        Me.PictureBox2.TabStop = False
        '
        'imgPdaInstall
        '
        Me.imgPdaInstall.Image = CType(resources.GetObject("imgPdaInstall.Image"), System.Drawing.Image)
        Me.imgPdaInstall.Location = New System.Drawing.Point(732, 61)
        Me.imgPdaInstall.Name = "imgPdaInstall"
        Me.imgPdaInstall.Size = New System.Drawing.Size(62, 62)
        Me.imgPdaInstall.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgPdaInstall.TabIndex = 218
        Me.imgPdaInstall.TabStop = False
        Me.imgPdaInstall.Visible = False
        '
        'grpPeripheriqueAndroid
        '
        Me.grpPeripheriqueAndroid.Controls.Add(Me.imgAndroidRead)
        Me.grpPeripheriqueAndroid.Controls.Add(Me.imgAndroidWrite)
        Me.grpPeripheriqueAndroid.Controls.Add(Me.cmdEnvoyerPhotosAndroid)
        Me.grpPeripheriqueAndroid.Controls.Add(Me.pnlAndroid)
        Me.grpPeripheriqueAndroid.Controls.Add(Me.imgAndroidKO)
        Me.grpPeripheriqueAndroid.Controls.Add(Me.txtAndroidEtat)
        Me.grpPeripheriqueAndroid.Controls.Add(Me.imgAndroidOK)
        Me.grpPeripheriqueAndroid.Controls.Add(Me.cmdAfficherAndroid)
        Me.grpPeripheriqueAndroid.Controls.Add(Me.cmdEcraserAndroid)
        Me.grpPeripheriqueAndroid.Location = New System.Drawing.Point(794, 46)
        Me.grpPeripheriqueAndroid.Name = "grpPeripheriqueAndroid"
        Me.grpPeripheriqueAndroid.Size = New System.Drawing.Size(200, 391)
        Me.grpPeripheriqueAndroid.TabIndex = 219
        Me.grpPeripheriqueAndroid.Text = "Appareil Android 'REMOTE-Self'"
        Me.grpPeripheriqueAndroid.Visible = False
        '
        'imgAndroidRead
        '
        Me.imgAndroidRead.Image = CType(resources.GetObject("imgAndroidRead.Image"), System.Drawing.Image)
        Me.imgAndroidRead.Location = New System.Drawing.Point(6, 43)
        Me.imgAndroidRead.Name = "imgAndroidRead"
        Me.imgAndroidRead.Size = New System.Drawing.Size(49, 32)
        Me.imgAndroidRead.TabIndex = 219
        Me.imgAndroidRead.TabStop = False
        Me.imgAndroidRead.Visible = False
        '
        'imgAndroidWrite
        '
        Me.imgAndroidWrite.Image = CType(resources.GetObject("imgAndroidWrite.Image"), System.Drawing.Image)
        Me.imgAndroidWrite.Location = New System.Drawing.Point(6, 43)
        Me.imgAndroidWrite.Name = "imgAndroidWrite"
        Me.imgAndroidWrite.Size = New System.Drawing.Size(49, 32)
        Me.imgAndroidWrite.TabIndex = 216
        Me.imgAndroidWrite.TabStop = False
        Me.imgAndroidWrite.Visible = False
        '
        'cmdEnvoyerPhotosAndroid
        '
        Me.cmdEnvoyerPhotosAndroid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.ForeColor = System.Drawing.Color.DarkGray
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        Me.cmdEnvoyerPhotosAndroid.Appearance = Appearance15
        Me.cmdEnvoyerPhotosAndroid.Enabled = False
        Me.cmdEnvoyerPhotosAndroid.Location = New System.Drawing.Point(5, 297)
        Me.cmdEnvoyerPhotosAndroid.Name = "cmdEnvoyerPhotosAndroid"
        Me.cmdEnvoyerPhotosAndroid.Size = New System.Drawing.Size(191, 28)
        Me.cmdEnvoyerPhotosAndroid.TabIndex = 209
        Me.cmdEnvoyerPhotosAndroid.Text = "Envoyer les photos (caché)"
        Me.cmdEnvoyerPhotosAndroid.Visible = False
        '
        'pnlAndroid
        '
        Me.pnlAndroid.Controls.Add(Me.txtAndroidNom)
        Me.pnlAndroid.Controls.Add(Me.lblTitreAndroidNom)
        Me.pnlAndroid.Location = New System.Drawing.Point(4, 148)
        Me.pnlAndroid.Name = "pnlAndroid"
        Me.pnlAndroid.Size = New System.Drawing.Size(193, 50)
        Me.pnlAndroid.TabIndex = 190
        '
        'txtAndroidNom
        '
        Me.txtAndroidNom.Location = New System.Drawing.Point(45, 4)
        Me.txtAndroidNom.Name = "txtAndroidNom"
        Me.txtAndroidNom.Size = New System.Drawing.Size(145, 30)
        Me.txtAndroidNom.TabIndex = 2
        Me.txtAndroidNom.Text = "-"
        '
        'lblTitreAndroidNom
        '
        Me.lblTitreAndroidNom.AutoSize = True
        Me.lblTitreAndroidNom.Location = New System.Drawing.Point(3, 4)
        Me.lblTitreAndroidNom.Name = "lblTitreAndroidNom"
        Me.lblTitreAndroidNom.Size = New System.Drawing.Size(40, 15)
        Me.lblTitreAndroidNom.TabIndex = 0
        Me.lblTitreAndroidNom.Text = "Nom :"
        '
        'imgAndroidKO
        '
        Me.imgAndroidKO.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgAndroidKO.Image = CType(resources.GetObject("imgAndroidKO.Image"), Object)
        Me.imgAndroidKO.Location = New System.Drawing.Point(65, 24)
        Me.imgAndroidKO.Name = "imgAndroidKO"
        Me.imgAndroidKO.Size = New System.Drawing.Size(70, 70)
        Me.imgAndroidKO.TabIndex = 188
        '
        'txtAndroidEtat
        '
        Me.txtAndroidEtat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAndroidEtat.ForeColor = System.Drawing.Color.Red
        Me.txtAndroidEtat.Location = New System.Drawing.Point(54, 96)
        Me.txtAndroidEtat.Name = "txtAndroidEtat"
        Me.txtAndroidEtat.Size = New System.Drawing.Size(93, 50)
        Me.txtAndroidEtat.TabIndex = 185
        Me.txtAndroidEtat.Text = "DÉCONNECTÉ"
        Me.txtAndroidEtat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgAndroidOK
        '
        Me.imgAndroidOK.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgAndroidOK.Image = CType(resources.GetObject("imgAndroidOK.Image"), Object)
        Me.imgAndroidOK.Location = New System.Drawing.Point(65, 24)
        Me.imgAndroidOK.Name = "imgAndroidOK"
        Me.imgAndroidOK.Size = New System.Drawing.Size(70, 70)
        Me.imgAndroidOK.TabIndex = 187
        Me.imgAndroidOK.Visible = False
        '
        'cmdAfficherAndroid
        '
        Me.cmdAfficherAndroid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        Me.cmdAfficherAndroid.Appearance = Appearance16
        Me.cmdAfficherAndroid.Enabled = False
        Me.cmdAfficherAndroid.Location = New System.Drawing.Point(5, 213)
        Me.cmdAfficherAndroid.Name = "cmdAfficherAndroid"
        Me.cmdAfficherAndroid.Size = New System.Drawing.Size(191, 37)
        Me.cmdAfficherAndroid.TabIndex = 200
        Me.cmdAfficherAndroid.Text = "Afficher le contenu de" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "l'appareil Android"
        '
        'cmdEcraserAndroid
        '
        Me.cmdEcraserAndroid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        Me.cmdEcraserAndroid.Appearance = Appearance17
        Me.cmdEcraserAndroid.Enabled = False
        Me.cmdEcraserAndroid.Location = New System.Drawing.Point(5, 254)
        Me.cmdEcraserAndroid.Name = "cmdEcraserAndroid"
        Me.cmdEcraserAndroid.Size = New System.Drawing.Size(191, 39)
        Me.cmdEcraserAndroid.TabIndex = 196
        Me.cmdEcraserAndroid.Text = "Ecraser le contenu de" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "l'appareil Android"
        Me.ToolTip1.SetToolTip(Me.cmdEcraserAndroid, "Maintenir la touche ""Control"" enfoncée au moment du clic sur" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ce bouton pour forc" & _
                "er également l'envoi de toutes les photos.")
        '
        'chkUseAndroid
        '
        Me.chkUseAndroid.Location = New System.Drawing.Point(800, 446)
        Me.chkUseAndroid.Name = "chkUseAndroid"
        Me.chkUseAndroid.Size = New System.Drawing.Size(189, 22)
        Me.chkUseAndroid.TabIndex = 210
        Me.chkUseAndroid.Text = "Utiliser un appareil Android"
        '
        'frmPDA
        '
        Me.ClientSize = New System.Drawing.Size(1000, 476)
        Me.Controls.Add(Me.chkUseAndroid)
        Me.Controls.Add(Me.imgPdaInstall)
        Me.Controls.Add(Me.grpPeripheriqueAndroid)
        Me.Controls.Add(Me.grpOrdinateur)
        Me.Controls.Add(Me.lblTitreNbPassages)
        Me.Controls.Add(Me.txtNbPassages)
        Me.Controls.Add(Me.lblTitreNbPointes)
        Me.Controls.Add(Me.txtNbPointes)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.grpPeripherique)
        Me.Controls.Add(Me.grdHote)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmPDA"
        Me.ShowIcon = True
        Me.Text = "Communication avec LorbeVo Mobile"
        Me.Titre = "LorbeVo Mobile"
        Me.Controls.SetChildIndex(Me.grdHote, 0)
        Me.Controls.SetChildIndex(Me.grpPeripherique, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.txtNbPointes, 0)
        Me.Controls.SetChildIndex(Me.lblTitreNbPointes, 0)
        Me.Controls.SetChildIndex(Me.txtNbPassages, 0)
        Me.Controls.SetChildIndex(Me.lblTitreNbPassages, 0)
        Me.Controls.SetChildIndex(Me.grpOrdinateur, 0)
        Me.Controls.SetChildIndex(Me.grpPeripheriqueAndroid, 0)
        Me.Controls.SetChildIndex(Me.imgPdaInstall, 0)
        Me.Controls.SetChildIndex(Me.chkUseAndroid, 0)
        CType(Me.grpPeripherique, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeripherique.ResumeLayout(False)
        CType(Me.imgPdaRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPdaWrite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPda.ResumeLayout(False)
        Me.pnlPda.PerformLayout()
        CType(Me.txtNbPointes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNbPassages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPreparation.ResumeLayout(False)
        Me.grpOrdinateur.ResumeLayout(False)
        CType(Me.imgOrdiWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgOrdiRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPdaInstall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpPeripheriqueAndroid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeripheriqueAndroid.ResumeLayout(False)
        CType(Me.imgAndroidRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAndroidWrite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAndroid.ResumeLayout(False)
        Me.pnlAndroid.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdAfficherPDA As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdOuvrir As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdEnregistrer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpPeripherique As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents pnlPda As System.Windows.Forms.Panel
    Friend WithEvents txtPdaVersion As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePdaVersion As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPdaModele As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPdaNom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePdaModele As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePdaNom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgPdaKO As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents txtPdaEtat As System.Windows.Forms.Label
    Friend WithEvents imgPdaOK As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdEcraserPDA As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents tmrScrutPDA As System.Windows.Forms.Timer
    Friend WithEvents cmdGenererPreparation As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdSauverSelection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdInstallPda As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreNbPointes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNbPointes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreNbPassages As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNbPassages As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmdInsertPassages As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdEnvoyerPhotos As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtTSMobileVersion As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTSMobileVersion As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkInclureHoteSansCarte As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpPreparation As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpOrdinateur As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgOrdiRead As System.Windows.Forms.PictureBox
    Friend WithEvents imgPdaWrite As System.Windows.Forms.PictureBox
    Friend WithEvents imgOrdiWrite As System.Windows.Forms.PictureBox
    Friend WithEvents imgPdaRead As System.Windows.Forms.PictureBox
    Friend WithEvents imgPdaInstall As System.Windows.Forms.PictureBox
    Friend WithEvents grpPeripheriqueAndroid As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents imgAndroidRead As System.Windows.Forms.PictureBox
    Friend WithEvents imgAndroidWrite As System.Windows.Forms.PictureBox
    Friend WithEvents cmdEnvoyerPhotosAndroid As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlAndroid As System.Windows.Forms.Panel
    Friend WithEvents txtAndroidNom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAndroidNom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgAndroidKO As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents txtAndroidEtat As System.Windows.Forms.Label
    Friend WithEvents imgAndroidOK As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdAfficherAndroid As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdEcraserAndroid As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkUseAndroid As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
