<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigCharlemagne
    Inherits VELRELIA.Forms.PopupTS

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigCharlemagne))
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("lblTitreMoyPaiement.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("chkCharlemagneImportJourForfaitModule.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.BoutonModifier = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.lblTitreMoyPaiement = New Infragistics.Win.Misc.UltraLabel
        Me.chkCharlemagneImportJourForfaitModule = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cboCharlemagnePc = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.txtCharlemagneImportDelaiJoursSynchro = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpCharlemagneExport = New System.Windows.Forms.GroupBox
        Me.cboCharlemagneExportComptePaiement = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.lblCharlemagneExportLastSynchroOk = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtCharlemagneExportFichierTxt = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.grpCharlemagneImport = New System.Windows.Forms.GroupBox
        Me.lblTitreEtablissementsAutorisesAffichage = New Infragistics.Win.Misc.UltraLabel
        Me.grdCharlemagneImportEtablissements = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.lblCharlemagneImportLastSynchroOk = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreNom = New Infragistics.Win.Misc.UltraLabel
        Me.chkCharlemagneImportTraiterCommensaux = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cboCharlemagneImportChampBadge = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtCharlemagneImportFichierXml = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OpenFileDialogCharlemagneImportFichierXml = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialogCharlemagneExportFichierTxt = New System.Windows.Forms.SaveFileDialog
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.pnlCharlemagne = New System.Windows.Forms.Panel
        Me.cmdCharlemagneImportExecuter = New System.Windows.Forms.Button
        Me.cmdCharlemagneExportExecuter = New System.Windows.Forms.Button
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCharlemagnePc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCharlemagneImportDelaiJoursSynchro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCharlemagneExport.SuspendLayout()
        CType(Me.cboCharlemagneExportComptePaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCharlemagneExportFichierTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCharlemagneImport.SuspendLayout()
        CType(Me.cboCharlemagneImportChampBadge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCharlemagneImportFichierXml, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCharlemagne.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'BoutonModifier
        '
        Me.BoutonModifier.Ajout = False
        Me.BoutonModifier.AjoutEnabled = True
        Me.BoutonModifier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonModifier.BackColor = System.Drawing.Color.Transparent
        Me.BoutonModifier.Cancel = False
        Me.BoutonModifier.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonModifier.Location = New System.Drawing.Point(700, 42)
        Me.BoutonModifier.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Normal
        Me.BoutonModifier.Modification = True
        Me.BoutonModifier.ModificationEnabled = True
        Me.BoutonModifier.Name = "BoutonModifier"
        Me.BoutonModifier.Size = New System.Drawing.Size(78, 63)
        Me.BoutonModifier.Suppression = False
        Me.BoutonModifier.SuppressionEnabled = True
        Me.BoutonModifier.TabIndex = 7
        Me.BoutonModifier.TextAjouter = "Ajouter"
        Me.BoutonModifier.TextAnnuler = "Annuler"
        Me.BoutonModifier.TextModifier = "Modifier"
        Me.BoutonModifier.TextSupprimer = "Supprimer"
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(700, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 27)
        Me.cmdFermer.TabIndex = 6
        '
        'ToolTip
        '
        Me.ToolTip.ContainingControl = Me
        '
        'lblTitreMoyPaiement
        '
        Me.lblTitreMoyPaiement.AutoSize = True
        Me.lblTitreMoyPaiement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMoyPaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMoyPaiement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMoyPaiement.Location = New System.Drawing.Point(15, 109)
        Me.lblTitreMoyPaiement.Name = "lblTitreMoyPaiement"
        Me.lblTitreMoyPaiement.Size = New System.Drawing.Size(200, 29)
        Me.lblTitreMoyPaiement.TabIndex = 5
        Me.lblTitreMoyPaiement.Text = "Moyen de paiement pour remettre" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "les soldes négatifs exportés à 0"
        UltraToolTipInfo2.ToolTipText = resources.GetString("UltraToolTipInfo2.ToolTipText")
        Me.ToolTip.SetUltraToolTip(Me.lblTitreMoyPaiement, UltraToolTipInfo2)
        '
        'chkCharlemagneImportJourForfaitModule
        '
        Appearance9.FontData.Name = "Verdana"
        Appearance9.FontData.SizeInPoints = 8.25!
        Me.chkCharlemagneImportJourForfaitModule.Appearance = Appearance9
        Me.chkCharlemagneImportJourForfaitModule.BackColor = System.Drawing.Color.Transparent
        Me.chkCharlemagneImportJourForfaitModule.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCharlemagneImportJourForfaitModule.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCharlemagneImportJourForfaitModule.Location = New System.Drawing.Point(14, 205)
        Me.chkCharlemagneImportJourForfaitModule.Name = "chkCharlemagneImportJourForfaitModule"
        Me.chkCharlemagneImportJourForfaitModule.Size = New System.Drawing.Size(232, 16)
        Me.chkCharlemagneImportJourForfaitModule.TabIndex = 11
        Me.chkCharlemagneImportJourForfaitModule.Text = "Traiter jours en hors Forfait Modulé"
        UltraToolTipInfo1.ToolTipText = resources.GetString("UltraToolTipInfo1.ToolTipText")
        Me.ToolTip.SetUltraToolTip(Me.chkCharlemagneImportJourForfaitModule, UltraToolTipInfo1)
        '
        'cboCharlemagnePc
        '
        Me.cboCharlemagnePc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCharlemagnePc.Appearance = Appearance10
        Me.cboCharlemagnePc.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboCharlemagnePc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCharlemagnePc.Location = New System.Drawing.Point(213, 18)
        Me.cboCharlemagnePc.MRUList = New Object() {"ValueListItem0"}
        Me.cboCharlemagnePc.Name = "cboCharlemagnePc"
        Me.cboCharlemagnePc.Size = New System.Drawing.Size(305, 22)
        Me.cboCharlemagnePc.TabIndex = 1
        '
        'txtCharlemagneImportDelaiJoursSynchro
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance19.FontData.Name = "Verdana"
        Appearance19.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance19.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCharlemagneImportDelaiJoursSynchro.Appearance = Appearance19
        Me.txtCharlemagneImportDelaiJoursSynchro.Location = New System.Drawing.Point(233, 113)
        Me.txtCharlemagneImportDelaiJoursSynchro.MaskInput = "nnn"
        Me.txtCharlemagneImportDelaiJoursSynchro.MaxValue = 999
        Me.txtCharlemagneImportDelaiJoursSynchro.MinValue = 0
        Me.txtCharlemagneImportDelaiJoursSynchro.Name = "txtCharlemagneImportDelaiJoursSynchro"
        Me.txtCharlemagneImportDelaiJoursSynchro.NullText = "0"
        Me.txtCharlemagneImportDelaiJoursSynchro.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtCharlemagneImportDelaiJoursSynchro.Size = New System.Drawing.Size(67, 22)
        Me.txtCharlemagneImportDelaiJoursSynchro.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtCharlemagneImportDelaiJoursSynchro.TabIndex = 6
        Me.txtCharlemagneImportDelaiJoursSynchro.Value = 200
        '
        'UltraPictureBox4
        '
        Appearance20.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.Appearance = Appearance20
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(154, 12)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox4.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(178, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(325, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Configuration de la liaison avec le logiciel Charlemagne"
        '
        'grpCharlemagneExport
        '
        Me.grpCharlemagneExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCharlemagneExport.BackColor = System.Drawing.Color.Transparent
        Me.grpCharlemagneExport.Controls.Add(Me.cboCharlemagneExportComptePaiement)
        Me.grpCharlemagneExport.Controls.Add(Me.lblTitreMoyPaiement)
        Me.grpCharlemagneExport.Controls.Add(Me.UltraLabel9)
        Me.grpCharlemagneExport.Controls.Add(Me.lblCharlemagneExportLastSynchroOk)
        Me.grpCharlemagneExport.Controls.Add(Me.UltraLabel8)
        Me.grpCharlemagneExport.Controls.Add(Me.UltraLabel1)
        Me.grpCharlemagneExport.Controls.Add(Me.txtCharlemagneExportFichierTxt)
        Me.grpCharlemagneExport.Controls.Add(Me.PictureBox3)
        Me.grpCharlemagneExport.Controls.Add(Me.PictureBox4)
        Me.grpCharlemagneExport.Location = New System.Drawing.Point(10, 415)
        Me.grpCharlemagneExport.Name = "grpCharlemagneExport"
        Me.grpCharlemagneExport.Size = New System.Drawing.Size(624, 145)
        Me.grpCharlemagneExport.TabIndex = 3
        Me.grpCharlemagneExport.TabStop = False
        '
        'cboCharlemagneExportComptePaiement
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCharlemagneExportComptePaiement.Appearance = Appearance3
        EditorButton2.Text = "..."
        EditorButton2.Visible = False
        Me.cboCharlemagneExportComptePaiement.ButtonsRight.Add(EditorButton2)
        Me.cboCharlemagneExportComptePaiement.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboCharlemagneExportComptePaiement.Location = New System.Drawing.Point(233, 111)
        Me.cboCharlemagneExportComptePaiement.MaxLength = 30
        Me.cboCharlemagneExportComptePaiement.Name = "cboCharlemagneExportComptePaiement"
        Me.cboCharlemagneExportComptePaiement.Size = New System.Drawing.Size(247, 22)
        Me.cboCharlemagneExportComptePaiement.TabIndex = 6
        '
        'UltraLabel9
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance1.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance1.ForeColorDisabled = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UltraLabel9.Appearance = Appearance1
        Me.UltraLabel9.AutoSize = True
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel9.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel9.Location = New System.Drawing.Point(8, 0)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(549, 15)
        Me.UltraLabel9.TabIndex = 0
        Me.UltraLabel9.Text = "Partie Export : Export des soldes des élèves de LorbeVo pour facturation dans " & _
            "Charlemagne"
        '
        'lblCharlemagneExportLastSynchroOk
        '
        Me.lblCharlemagneExportLastSynchroOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.TextHAlignAsString = "Center"
        Me.lblCharlemagneExportLastSynchroOk.Appearance = Appearance21
        Me.lblCharlemagneExportLastSynchroOk.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCharlemagneExportLastSynchroOk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblCharlemagneExportLastSynchroOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCharlemagneExportLastSynchroOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCharlemagneExportLastSynchroOk.Location = New System.Drawing.Point(432, 51)
        Me.lblCharlemagneExportLastSynchroOk.Name = "lblCharlemagneExportLastSynchroOk"
        Me.lblCharlemagneExportLastSynchroOk.Size = New System.Drawing.Size(187, 13)
        Me.lblCharlemagneExportLastSynchroOk.TabIndex = 2
        Me.lblCharlemagneExportLastSynchroOk.Text = "Jamais"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.TextHAlignAsString = "Center"
        Me.UltraLabel8.Appearance = Appearance6
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic)
        Me.UltraLabel8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel8.Location = New System.Drawing.Point(432, 34)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(187, 13)
        Me.UltraLabel8.TabIndex = 1
        Me.UltraLabel8.Text = "Date du dernier export réalisé :"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(14, 87)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(210, 15)
        Me.UltraLabel1.TabIndex = 3
        Me.UltraLabel1.Text = "Fichier à générer pour Charlemagne"
        '
        'txtCharlemagneExportFichierTxt
        '
        Me.txtCharlemagneExportFichierTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance2.TextTrimming = Infragistics.Win.TextTrimming.EllipsisPath
        Me.txtCharlemagneExportFichierTxt.Appearance = Appearance2
        Me.txtCharlemagneExportFichierTxt.BackColor = System.Drawing.SystemColors.Window
        EditorButton3.AccessibleDescription = "Parcourrir"
        EditorButton3.AccessibleName = "Parcourrir"
        EditorButton3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.ButtonSoft
        EditorButton3.Text = "..."
        Me.txtCharlemagneExportFichierTxt.ButtonsRight.Add(EditorButton3)
        Me.txtCharlemagneExportFichierTxt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCharlemagneExportFichierTxt.Location = New System.Drawing.Point(233, 82)
        Me.txtCharlemagneExportFichierTxt.Name = "txtCharlemagneExportFichierTxt"
        Me.txtCharlemagneExportFichierTxt.ReadOnly = True
        Me.txtCharlemagneExportFichierTxt.Size = New System.Drawing.Size(385, 22)
        Me.txtCharlemagneExportFichierTxt.TabIndex = 4
        '
        'PictureBox3
        '
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(294, 24)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(133, 45)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 88
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(14, 24)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(122, 45)
        Me.PictureBox4.TabIndex = 87
        Me.PictureBox4.TabStop = False
        '
        'grpCharlemagneImport
        '
        Me.grpCharlemagneImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCharlemagneImport.BackColor = System.Drawing.Color.Transparent
        Me.grpCharlemagneImport.Controls.Add(Me.chkCharlemagneImportJourForfaitModule)
        Me.grpCharlemagneImport.Controls.Add(Me.lblTitreEtablissementsAutorisesAffichage)
        Me.grpCharlemagneImport.Controls.Add(Me.grdCharlemagneImportEtablissements)
        Me.grpCharlemagneImport.Controls.Add(Me.UltraLabel7)
        Me.grpCharlemagneImport.Controls.Add(Me.lblCharlemagneImportLastSynchroOk)
        Me.grpCharlemagneImport.Controls.Add(Me.UltraLabel6)
        Me.grpCharlemagneImport.Controls.Add(Me.UltraLabel5)
        Me.grpCharlemagneImport.Controls.Add(Me.UltraLabel4)
        Me.grpCharlemagneImport.Controls.Add(Me.UltraLabel3)
        Me.grpCharlemagneImport.Controls.Add(Me.lblTitreNom)
        Me.grpCharlemagneImport.Controls.Add(Me.chkCharlemagneImportTraiterCommensaux)
        Me.grpCharlemagneImport.Controls.Add(Me.cboCharlemagneImportChampBadge)
        Me.grpCharlemagneImport.Controls.Add(Me.txtCharlemagneImportDelaiJoursSynchro)
        Me.grpCharlemagneImport.Controls.Add(Me.txtCharlemagneImportFichierXml)
        Me.grpCharlemagneImport.Controls.Add(Me.PictureBox2)
        Me.grpCharlemagneImport.Controls.Add(Me.PictureBox1)
        Me.grpCharlemagneImport.Location = New System.Drawing.Point(10, 72)
        Me.grpCharlemagneImport.Name = "grpCharlemagneImport"
        Me.grpCharlemagneImport.Size = New System.Drawing.Size(624, 337)
        Me.grpCharlemagneImport.TabIndex = 2
        Me.grpCharlemagneImport.TabStop = False
        '
        'lblTitreEtablissementsAutorisesAffichage
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreEtablissementsAutorisesAffichage.Appearance = Appearance15
        Me.lblTitreEtablissementsAutorisesAffichage.AutoSize = True
        Me.lblTitreEtablissementsAutorisesAffichage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtablissementsAutorisesAffichage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtablissementsAutorisesAffichage.Location = New System.Drawing.Point(14, 235)
        Me.lblTitreEtablissementsAutorisesAffichage.Name = "lblTitreEtablissementsAutorisesAffichage"
        Me.lblTitreEtablissementsAutorisesAffichage.Size = New System.Drawing.Size(153, 15)
        Me.lblTitreEtablissementsAutorisesAffichage.TabIndex = 12
        Me.lblTitreEtablissementsAutorisesAffichage.Text = "Etablissements à importer"
        '
        'grdCharlemagneImportEtablissements
        '
        Me.grdCharlemagneImportEtablissements.AfficheAjoutPanier = False
        Me.grdCharlemagneImportEtablissements.AfficheExpand = False
        Me.grdCharlemagneImportEtablissements.AfficheExportExcel = False
        Me.grdCharlemagneImportEtablissements.AfficheNbLigne = False
        Me.grdCharlemagneImportEtablissements.AfficheNbSelect = False
        Me.grdCharlemagneImportEtablissements.AfficheRecherche = False
        Me.grdCharlemagneImportEtablissements.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCharlemagneImportEtablissements.Appli = VELRELIA.Global.Appli.Config
        Me.grdCharlemagneImportEtablissements.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCharlemagneImportEtablissements.BackColor = System.Drawing.Color.Transparent
        Me.grdCharlemagneImportEtablissements.CheckBoxOnColumnHeaderGrid = False
        Me.grdCharlemagneImportEtablissements.DataSource = Nothing
        Me.grdCharlemagneImportEtablissements.Etab = 0
        Me.grdCharlemagneImportEtablissements.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.FontData.Name = "Tahoma"
        Appearance4.FontData.SizeInPoints = 8.0!
        Appearance4.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance4.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdCharlemagneImportEtablissements.HeaderAppearance = Appearance4
        Me.grdCharlemagneImportEtablissements.HeaderFontData = Appearance4.FontData
        Me.grdCharlemagneImportEtablissements.Location = New System.Drawing.Point(233, 235)
        Me.grdCharlemagneImportEtablissements.MarqueeText = ""
        Me.grdCharlemagneImportEtablissements.Name = "grdCharlemagneImportEtablissements"
        Me.grdCharlemagneImportEtablissements.Size = New System.Drawing.Size(385, 80)
        Me.grdCharlemagneImportEtablissements.TabIndex = 13
        Me.grdCharlemagneImportEtablissements.TextGrid = ""
        Me.grdCharlemagneImportEtablissements.Valeur = ""
        Me.grdCharlemagneImportEtablissements.ValeurArray = CType(resources.GetObject("grdCharlemagneImportEtablissements.ValeurArray"), System.Collections.ArrayList)
        '
        'UltraLabel7
        '
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance5.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance5.ForeColorDisabled = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UltraLabel7.Appearance = Appearance5
        Me.UltraLabel7.AutoSize = True
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel7.Location = New System.Drawing.Point(8, 0)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(392, 15)
        Me.UltraLabel7.TabIndex = 0
        Me.UltraLabel7.Text = "Partie Import : Import des élèves de Charlemagne vers LorbeVo"
        '
        'lblCharlemagneImportLastSynchroOk
        '
        Me.lblCharlemagneImportLastSynchroOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.TextHAlignAsString = "Center"
        Me.lblCharlemagneImportLastSynchroOk.Appearance = Appearance7
        Me.lblCharlemagneImportLastSynchroOk.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCharlemagneImportLastSynchroOk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblCharlemagneImportLastSynchroOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCharlemagneImportLastSynchroOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCharlemagneImportLastSynchroOk.Location = New System.Drawing.Point(432, 51)
        Me.lblCharlemagneImportLastSynchroOk.Name = "lblCharlemagneImportLastSynchroOk"
        Me.lblCharlemagneImportLastSynchroOk.Size = New System.Drawing.Size(187, 13)
        Me.lblCharlemagneImportLastSynchroOk.TabIndex = 2
        Me.lblCharlemagneImportLastSynchroOk.Text = "Jamais"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.TextHAlignAsString = "Center"
        Me.UltraLabel6.Appearance = Appearance8
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic)
        Me.UltraLabel6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(432, 34)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(187, 13)
        Me.UltraLabel6.TabIndex = 1
        Me.UltraLabel6.Text = "Date du dernier import réalisé :"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(14, 147)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(172, 15)
        Me.UltraLabel5.TabIndex = 8
        Me.UltraLabel5.Text = "Traitement du champ 'Badge'"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(306, 117)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(266, 15)
        Me.UltraLabel4.TabIndex = 7
        Me.UltraLabel4.Text = "jours (0 = ne pas faire d'import automatique)"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(14, 117)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(207, 15)
        Me.UltraLabel3.TabIndex = 5
        Me.UltraLabel3.Text = "Délai entre 2 imports automatiques"
        '
        'lblTitreNom
        '
        Me.lblTitreNom.AutoSize = True
        Me.lblTitreNom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNom.Location = New System.Drawing.Point(14, 88)
        Me.lblTitreNom.Name = "lblTitreNom"
        Me.lblTitreNom.Size = New System.Drawing.Size(192, 15)
        Me.lblTitreNom.TabIndex = 3
        Me.lblTitreNom.Text = "Fichier XML issu de Charlemagne"
        '
        'chkCharlemagneImportTraiterCommensaux
        '
        Appearance11.FontData.Name = "Verdana"
        Appearance11.FontData.SizeInPoints = 8.25!
        Me.chkCharlemagneImportTraiterCommensaux.Appearance = Appearance11
        Me.chkCharlemagneImportTraiterCommensaux.BackColor = System.Drawing.Color.Transparent
        Me.chkCharlemagneImportTraiterCommensaux.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCharlemagneImportTraiterCommensaux.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCharlemagneImportTraiterCommensaux.Location = New System.Drawing.Point(14, 175)
        Me.chkCharlemagneImportTraiterCommensaux.Name = "chkCharlemagneImportTraiterCommensaux"
        Me.chkCharlemagneImportTraiterCommensaux.Size = New System.Drawing.Size(232, 16)
        Me.chkCharlemagneImportTraiterCommensaux.TabIndex = 10
        Me.chkCharlemagneImportTraiterCommensaux.Text = "Importer aussi les commensaux"
        '
        'cboCharlemagneImportChampBadge
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCharlemagneImportChampBadge.Appearance = Appearance12
        Me.cboCharlemagneImportChampBadge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCharlemagneImportChampBadge.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCharlemagneImportChampBadge.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.cboCharlemagneImportChampBadge.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboCharlemagneImportChampBadge.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboCharlemagneImportChampBadge.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCharlemagneImportChampBadge.Location = New System.Drawing.Point(233, 142)
        Me.cboCharlemagneImportChampBadge.Name = "cboCharlemagneImportChampBadge"
        Me.cboCharlemagneImportChampBadge.Size = New System.Drawing.Size(242, 23)
        Me.cboCharlemagneImportChampBadge.TabIndex = 9
        '
        'txtCharlemagneImportFichierXml
        '
        Me.txtCharlemagneImportFichierXml.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance13.TextTrimming = Infragistics.Win.TextTrimming.EllipsisPath
        Me.txtCharlemagneImportFichierXml.Appearance = Appearance13
        Me.txtCharlemagneImportFichierXml.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.AccessibleDescription = "Parcourrir"
        EditorButton1.AccessibleName = "Parcourrir"
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.ButtonSoft
        EditorButton1.Text = "..."
        Me.txtCharlemagneImportFichierXml.ButtonsRight.Add(EditorButton1)
        Me.txtCharlemagneImportFichierXml.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCharlemagneImportFichierXml.Location = New System.Drawing.Point(233, 84)
        Me.txtCharlemagneImportFichierXml.Name = "txtCharlemagneImportFichierXml"
        Me.txtCharlemagneImportFichierXml.ReadOnly = True
        Me.txtCharlemagneImportFichierXml.Size = New System.Drawing.Size(385, 22)
        Me.txtCharlemagneImportFichierXml.TabIndex = 4
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(294, 24)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(133, 45)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 86
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(14, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(122, 45)
        Me.PictureBox1.TabIndex = 85
        Me.PictureBox1.TabStop = False
        '
        'OpenFileDialogCharlemagneImportFichierXml
        '
        Me.OpenFileDialogCharlemagneImportFichierXml.CheckFileExists = False
        Me.OpenFileDialogCharlemagneImportFichierXml.DefaultExt = "xml"
        Me.OpenFileDialogCharlemagneImportFichierXml.FileName = "TurboExport"
        Me.OpenFileDialogCharlemagneImportFichierXml.Filter = "Fichier XML|*.xml"
        Me.OpenFileDialogCharlemagneImportFichierXml.RestoreDirectory = True
        Me.OpenFileDialogCharlemagneImportFichierXml.Title = "Fichier XML issu de Charlemagne à importer"
        '
        'SaveFileDialogCharlemagneExportFichierTxt
        '
        Me.SaveFileDialogCharlemagneExportFichierTxt.DefaultExt = "txt"
        Me.SaveFileDialogCharlemagneExportFichierTxt.FileName = "FACCATER"
        Me.SaveFileDialogCharlemagneExportFichierTxt.Filter = "Fichier TXT|*.txt"
        Me.SaveFileDialogCharlemagneExportFichierTxt.OverwritePrompt = False
        Me.SaveFileDialogCharlemagneExportFichierTxt.RestoreDirectory = True
        Me.SaveFileDialogCharlemagneExportFichierTxt.Title = "Fichier TXT à destination de Charlemagne"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(25, 22)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(182, 15)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Nom du PC chargé de la liaison"
        '
        'pnlCharlemagne
        '
        Me.pnlCharlemagne.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCharlemagne.Controls.Add(Me.grpCharlemagneImport)
        Me.pnlCharlemagne.Controls.Add(Me.grpCharlemagneExport)
        Me.pnlCharlemagne.Controls.Add(Me.UltraLabel2)
        Me.pnlCharlemagne.Controls.Add(Me.cboCharlemagnePc)
        Me.pnlCharlemagne.Enabled = False
        Me.pnlCharlemagne.Location = New System.Drawing.Point(145, 39)
        Me.pnlCharlemagne.Name = "pnlCharlemagne"
        Me.pnlCharlemagne.Size = New System.Drawing.Size(640, 573)
        Me.pnlCharlemagne.TabIndex = 3
        '
        'cmdCharlemagneImportExecuter
        '
        Me.cmdCharlemagneImportExecuter.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCharlemagneImportExecuter.Image = CType(resources.GetObject("cmdCharlemagneImportExecuter.Image"), System.Drawing.Image)
        Me.cmdCharlemagneImportExecuter.Location = New System.Drawing.Point(298, 130)
        Me.cmdCharlemagneImportExecuter.Name = "cmdCharlemagneImportExecuter"
        Me.cmdCharlemagneImportExecuter.Size = New System.Drawing.Size(144, 56)
        Me.cmdCharlemagneImportExecuter.TabIndex = 4
        Me.cmdCharlemagneImportExecuter.Text = "Déclencher l'IMPORT maintenant"
        Me.cmdCharlemagneImportExecuter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCharlemagneImportExecuter.UseVisualStyleBackColor = True
        '
        'cmdCharlemagneExportExecuter
        '
        Me.cmdCharlemagneExportExecuter.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCharlemagneExportExecuter.Image = CType(resources.GetObject("cmdCharlemagneExportExecuter.Image"), System.Drawing.Image)
        Me.cmdCharlemagneExportExecuter.Location = New System.Drawing.Point(298, 473)
        Me.cmdCharlemagneExportExecuter.Name = "cmdCharlemagneExportExecuter"
        Me.cmdCharlemagneExportExecuter.Size = New System.Drawing.Size(144, 56)
        Me.cmdCharlemagneExportExecuter.TabIndex = 5
        Me.cmdCharlemagneExportExecuter.Text = "Déclencher l'EXPORT maintenant"
        Me.cmdCharlemagneExportExecuter.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdCharlemagneExportExecuter.UseVisualStyleBackColor = True
        '
        'frmConfigCharlemagne
        '
        Me.ClientSize = New System.Drawing.Size(790, 618)
        Me.Controls.Add(Me.cmdCharlemagneImportExecuter)
        Me.Controls.Add(Me.cmdCharlemagneExportExecuter)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UltraPictureBox4)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.BoutonModifier)
        Me.Controls.Add(Me.pnlCharlemagne)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmConfigCharlemagne"
        Me.ShowIcon = True
        Me.Text = "Configuration de la liaison avec Charlemagne"
        Me.Titre = "Liaison avec Charlemagne"
        Me.Controls.SetChildIndex(Me.pnlCharlemagne, 0)
        Me.Controls.SetChildIndex(Me.BoutonModifier, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.UltraPictureBox4, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.cmdCharlemagneExportExecuter, 0)
        Me.Controls.SetChildIndex(Me.cmdCharlemagneImportExecuter, 0)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCharlemagnePc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCharlemagneImportDelaiJoursSynchro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCharlemagneExport.ResumeLayout(False)
        Me.grpCharlemagneExport.PerformLayout()
        CType(Me.cboCharlemagneExportComptePaiement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCharlemagneExportFichierTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCharlemagneImport.ResumeLayout(False)
        Me.grpCharlemagneImport.PerformLayout()
        CType(Me.cboCharlemagneImportChampBadge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCharlemagneImportFichierXml, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCharlemagne.ResumeLayout(False)
        Me.pnlCharlemagne.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents BoutonModifier As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpCharlemagneExport As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents grpCharlemagneImport As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cboCharlemagnePc As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtCharlemagneImportFichierXml As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboCharlemagneImportChampBadge As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtCharlemagneImportDelaiJoursSynchro As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents OpenFileDialogCharlemagneImportFichierXml As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkCharlemagneImportTraiterCommensaux As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtCharlemagneExportFichierTxt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents SaveFileDialogCharlemagneExportFichierTxt As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblTitreNom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCharlemagneImportLastSynchroOk As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCharlemagneExportLastSynchroOk As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlCharlemagne As System.Windows.Forms.Panel
    Friend WithEvents cmdCharlemagneImportExecuter As System.Windows.Forms.Button
    Friend WithEvents cmdCharlemagneExportExecuter As System.Windows.Forms.Button
    Friend WithEvents grdCharlemagneImportEtablissements As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents lblTitreEtablissementsAutorisesAffichage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboCharlemagneExportComptePaiement As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreMoyPaiement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkCharlemagneImportJourForfaitModule As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
