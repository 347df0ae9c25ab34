Partial Class frmFQE
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim AppearanceMasked As Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance As Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        UltraToolTipInfo1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Calcul la date du premier encaissement non validé", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        AppearanceMasked = New Infragistics.Win.Appearance
        Appearance7 = New Infragistics.Win.Appearance
        Appearance9 = New Infragistics.Win.Appearance
        Appearance12 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        Appearance14 = New Infragistics.Win.Appearance
        Appearance10 = New Infragistics.Win.Appearance
        Appearance11 = New Infragistics.Win.Appearance
        resources = New System.ComponentModel.ComponentResourceManager(GetType(frmFQE))
        Appearance3 = New Infragistics.Win.Appearance
        Appearance4 = New Infragistics.Win.Appearance
        Appearance = New Infragistics.Win.Appearance
        Appearance8 = New Infragistics.Win.Appearance
        Appearance13 = New Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Appearance1 = New Infragistics.Win.Appearance
        UltraTab1 = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        UltraTab2 = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblDateAncienEncaiss = New System.Windows.Forms.Label
        Me.lblTitreDateAncienEncaiss = New System.Windows.Forms.LinkLabel
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grdEncaiss = New VELRELIA.ControlsLook.TS_Grid
        Me.grpPeriodeEdition = New System.Windows.Forms.GroupBox
        Me.tsPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode
        Me.grpImprimer = New System.Windows.Forms.GroupBox
        Me.cmdEditionDefinitive = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdEditerRTFVisa = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.cmdImprimer = New Infragistics.Win.Misc.UltraButton
        Me.SelectPrinter = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.lblTitreEdition = New System.Windows.Forms.Label
        Me.grpSelectionEdition = New System.Windows.Forms.GroupBox
        Me.chkToutesPiecesMemeDejaValidees = New System.Windows.Forms.CheckBox
        Me.spnNumFqe = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.grdModePaiement = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.lblTitreTitre = New System.Windows.Forms.Label
        Me.txtTitre = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblNumero = New System.Windows.Forms.Label
        Me.lblTitreCompte4 = New System.Windows.Forms.Label
        Me.cboCompte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.dtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDate = New System.Windows.Forms.Label
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.BoutonsHistorique = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdEncaissHisto = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdDuplicata = New Infragistics.Win.Misc.UltraButton
        Me.lblTitreHistorique = New System.Windows.Forms.Label
        Me.grdFQE = New VELRELIA.ControlsLook.TS_Grid
        Me.tabFQE = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpPeriodeEdition.SuspendLayout()
        Me.grpImprimer.SuspendLayout()
        Me.grpSelectionEdition.SuspendLayout()
        CType(Me.txtTitre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageHistorique.SuspendLayout()
        CType(Me.tabFQE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFQE.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabFQE)
        Me.pnlForm.Size = New System.Drawing.Size(1004, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabFQE, 0)
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.lblDateAncienEncaiss)
        Me.tabPageEdition.Controls.Add(Me.lblTitreDateAncienEncaiss)
        Me.tabPageEdition.Controls.Add(Me.cmdAppliquer)
        Me.tabPageEdition.Controls.Add(Me.grdEncaiss)
        Me.tabPageEdition.Controls.Add(Me.grpPeriodeEdition)
        Me.tabPageEdition.Controls.Add(Me.grpImprimer)
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Controls.Add(Me.grpSelectionEdition)
        Me.tabPageEdition.Controls.Add(Me.cboEtab)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(1000, 543)
        '
        'lblDateAncienEncaiss
        '
        Me.lblDateAncienEncaiss.BackColor = System.Drawing.Color.Transparent
        Me.lblDateAncienEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateAncienEncaiss.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDateAncienEncaiss.Location = New System.Drawing.Point(918, 18)
        Me.lblDateAncienEncaiss.Name = "lblDateAncienEncaiss"
        Me.lblDateAncienEncaiss.Size = New System.Drawing.Size(76, 16)
        Me.lblDateAncienEncaiss.TabIndex = 0
        Me.lblDateAncienEncaiss.Text = "??????"
        '
        'lblTitreDateAncienEncaiss
        '
        Me.lblTitreDateAncienEncaiss.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreDateAncienEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDateAncienEncaiss.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateAncienEncaiss.Location = New System.Drawing.Point(675, 18)
        Me.lblTitreDateAncienEncaiss.Name = "lblTitreDateAncienEncaiss"
        Me.lblTitreDateAncienEncaiss.Size = New System.Drawing.Size(246, 16)
        Me.lblTitreDateAncienEncaiss.TabIndex = 0
        Me.lblTitreDateAncienEncaiss.TabStop = True
        Me.lblTitreDateAncienEncaiss.Text = "Premier encaissement non validé :"
        Me.lblTitreDateAncienEncaiss.TextAlign = System.Drawing.ContentAlignment.TopRight
        UltraToolTipInfo1.ToolTipText = "Calcul la date du premier encaissement non validé"
        Me.ToolTip.SetUltraToolTip(Me.lblTitreDateAncienEncaiss, UltraToolTipInfo1)
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(5, 208)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(77, 33)
        Me.cmdAppliquer.TabIndex = 4
        '
        'grdEncaiss
        '
        Me.grdEncaiss.ActiveCell = Nothing
        Me.grdEncaiss.ActiveRow = Nothing
        Me.grdEncaiss.AfficheAjoutPanier = False
        Me.grdEncaiss.AfficheAucuneDonnee = True
        Me.grdEncaiss.AfficheExpand = False
        Me.grdEncaiss.AfficheExportExcel = True
        Me.grdEncaiss.AfficheExportMail = False
        Me.grdEncaiss.AfficheImprimer = True
        Me.grdEncaiss.AfficheLigneActive = False
        Me.grdEncaiss.AfficheNbLigne = True
        Me.grdEncaiss.AfficheNbSelect = False
        Me.grdEncaiss.AfficheRecherche = True
        Me.grdEncaiss.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdEncaiss.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdEncaiss.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEncaiss.BackColor = System.Drawing.SystemColors.Control
        Me.grdEncaiss.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEncaiss.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdEncaiss.ColonneSelect = Nothing
        Me.grdEncaiss.ColToSearch = Nothing
        Me.grdEncaiss.ColumnsSortedByValue = CType(resources.GetObject("grdEncaiss.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEncaiss.CreationFilter = Nothing
        Me.grdEncaiss.DataErrorCellAppearance = AppearanceMasked
        Me.grdEncaiss.DataSource = Nothing
        Me.grdEncaiss.DefaultRowHeight = -1
        Me.grdEncaiss.ExpandDetail = True
        Me.grdEncaiss.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEncaiss.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdEncaiss.LigneActive = 0
        Me.grdEncaiss.Location = New System.Drawing.Point(6, 215)
        Me.grdEncaiss.MarqueeText = ""
        Me.grdEncaiss.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Avec_Filet
        Me.grdEncaiss.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Integration
        Me.grdEncaiss.Name = "grdEncaiss"
        Me.grdEncaiss.NbSelect = 0
        Me.grdEncaiss.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEncaiss.RowSelectorWidth = 0
        Me.grdEncaiss.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEncaiss.RowSpacingBefore = -1
        Me.grdEncaiss.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEncaiss.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdEncaiss.Size = New System.Drawing.Size(989, 317)
        Me.grdEncaiss.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEncaiss.TabIndex = 5
        Me.grdEncaiss.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEncaiss.Text = "Détail de la Fiche Quotidienne d'Encaissements"
        Me.grdEncaiss.ToolTipText = ""
        Me.grdEncaiss.UnSelectRow = True
        Me.grdEncaiss.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpPeriodeEdition
        '
        Me.grpPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeEdition.Controls.Add(Me.tsPeriodeEdition)
        Me.grpPeriodeEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeEdition.Location = New System.Drawing.Point(9, 41)
        Me.grpPeriodeEdition.Name = "grpPeriodeEdition"
        Me.grpPeriodeEdition.Size = New System.Drawing.Size(177, 157)
        Me.grpPeriodeEdition.TabIndex = 2
        Me.grpPeriodeEdition.TabStop = False
        Me.grpPeriodeEdition.Text = "Période"
        '
        'tsPeriodeEdition
        '
        Me.tsPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeEdition.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeEdition.HeureVisible = False
        Me.tsPeriodeEdition.Location = New System.Drawing.Point(18, 42)
        Me.tsPeriodeEdition.MonthPeriode = False
        Me.tsPeriodeEdition.Name = "tsPeriodeEdition"
        Me.tsPeriodeEdition.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriodeEdition.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriodeEdition.TabIndex = 160
        '
        'grpImprimer
        '
        Me.grpImprimer.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimer.Controls.Add(Me.cmdEditionDefinitive)
        Me.grpImprimer.Controls.Add(Me.cmdEditerRTFVisa)
        Me.grpImprimer.Controls.Add(Me.cmdImprimer)
        Me.grpImprimer.Controls.Add(Me.SelectPrinter)
        Me.grpImprimer.Location = New System.Drawing.Point(760, 41)
        Me.grpImprimer.Name = "grpImprimer"
        Me.grpImprimer.Size = New System.Drawing.Size(234, 157)
        Me.grpImprimer.TabIndex = 6
        Me.grpImprimer.TabStop = False
        Me.grpImprimer.Text = "Imprimer"
        '
        'cmdEditionDefinitive
        '
        Appearance7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance7.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdEditionDefinitive.Appearance = Appearance7
        Me.cmdEditionDefinitive.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionDefinitive.Enabled = False
        Me.cmdEditionDefinitive.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdEditionDefinitive.Location = New System.Drawing.Point(139, 58)
        Me.cmdEditionDefinitive.Name = "cmdEditionDefinitive"
        Me.cmdEditionDefinitive.Size = New System.Drawing.Size(80, 41)
        Me.cmdEditionDefinitive.TabIndex = 8
        Me.cmdEditionDefinitive.Text = "Edition définitive"
        '
        'cmdEditerRTFVisa
        '
        Me.cmdEditerRTFVisa.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFVisa.ForeColor = System.Drawing.Color.Black
        Me.cmdEditerRTFVisa.Location = New System.Drawing.Point(18, 106)
        Me.cmdEditerRTFVisa.MinimumSize = New System.Drawing.Size(0, 28)
        Me.cmdEditerRTFVisa.Name = "cmdEditerRTFVisa"
        Me.cmdEditerRTFVisa.SetText = "Modifier le visa"
        Me.cmdEditerRTFVisa.Size = New System.Drawing.Size(85, 40)
        Me.cmdEditerRTFVisa.TabIndex = 7
        Me.cmdEditerRTFVisa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdEditerRTFVisa.UseAnchor = True
        '
        'cmdImprimer
        '
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdImprimer.Appearance = Appearance9
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(18, 64)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(85, 35)
        Me.cmdImprimer.TabIndex = 2
        Me.cmdImprimer.Text = "Imprimer Brouillard"
        '
        'SelectPrinter
        '
        Me.SelectPrinter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SelectPrinter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectPrinter.Location = New System.Drawing.Point(18, 34)
        Me.SelectPrinter.Name = "SelectPrinter"
        Me.SelectPrinter.PrinterName = ""
        Me.SelectPrinter.PrinterSelectedIsDefault = False
        Me.SelectPrinter.Size = New System.Drawing.Size(201, 23)
        Me.SelectPrinter.TabIndex = 1
        '
        'lblTitreEdition
        '
        Me.lblTitreEdition.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(355, 24)
        Me.lblTitreEdition.TabIndex = 0
        Me.lblTitreEdition.Text = "Fiche quotidienne d'encaissements"
        '
        'grpSelectionEdition
        '
        Me.grpSelectionEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpSelectionEdition.Controls.Add(Me.chkToutesPiecesMemeDejaValidees)
        Me.grpSelectionEdition.Controls.Add(Me.spnNumFqe)
        Me.grpSelectionEdition.Controls.Add(Me.grdModePaiement)
        Me.grpSelectionEdition.Controls.Add(Me.lblTitreTitre)
        Me.grpSelectionEdition.Controls.Add(Me.txtTitre)
        Me.grpSelectionEdition.Controls.Add(Me.lblNumero)
        Me.grpSelectionEdition.Controls.Add(Me.lblTitreCompte4)
        Me.grpSelectionEdition.Controls.Add(Me.cboCompte)
        Me.grpSelectionEdition.Controls.Add(Me.dtDate)
        Me.grpSelectionEdition.Controls.Add(Me.lblTitreDate)
        Me.grpSelectionEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelectionEdition.Location = New System.Drawing.Point(200, 41)
        Me.grpSelectionEdition.Name = "grpSelectionEdition"
        Me.grpSelectionEdition.Size = New System.Drawing.Size(541, 157)
        Me.grpSelectionEdition.TabIndex = 3
        Me.grpSelectionEdition.TabStop = False
        Me.grpSelectionEdition.Text = "Paramètres"
        '
        'chkToutesPiecesMemeDejaValidees
        '
        Me.chkToutesPiecesMemeDejaValidees.AutoSize = True
        Me.chkToutesPiecesMemeDejaValidees.Location = New System.Drawing.Point(288, 132)
        Me.chkToutesPiecesMemeDejaValidees.Name = "chkToutesPiecesMemeDejaValidees"
        Me.chkToutesPiecesMemeDejaValidees.Size = New System.Drawing.Size(199, 17)
        Me.chkToutesPiecesMemeDejaValidees.TabIndex = 8
        Me.chkToutesPiecesMemeDejaValidees.Text = "Intégrer les FQE déjà validées"
        Me.chkToutesPiecesMemeDejaValidees.UseVisualStyleBackColor = True
        '
        'spnNumFqe
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.FontData.BoldAsString = "True"
        Appearance12.FontData.Name = "Verdana"
        Appearance12.FontData.SizeInPoints = 10.0!
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance12.TextHAlignAsString = "Right"
        Me.spnNumFqe.Appearance = Appearance12
        Me.spnNumFqe.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.spnNumFqe.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Integer]
        Me.spnNumFqe.InputMask = "nnnnnnn"
        Me.spnNumFqe.Location = New System.Drawing.Point(345, 98)
        Me.spnNumFqe.MaxValue = "9999999"
        Me.spnNumFqe.MinValue = "1"
        Me.spnNumFqe.Name = "spnNumFqe"
        Me.spnNumFqe.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnNumFqe.Size = New System.Drawing.Size(180, 24)
        Me.spnNumFqe.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.spnNumFqe.TabIndex = 6
        Me.spnNumFqe.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.spnNumFqe.Text = "9999999"
        '
        'grdModePaiement
        '
        Me.grdModePaiement.AfficheAjoutPanier = False
        Me.grdModePaiement.AfficheExpand = False
        Me.grdModePaiement.AfficheExportExcel = False
        Me.grdModePaiement.AfficheNbLigne = False
        Me.grdModePaiement.AfficheNbSelect = False
        Me.grdModePaiement.AfficheRecherche = False
        Me.grdModePaiement.Appli = VELRELIA.Global.Appli.All
        Me.grdModePaiement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdModePaiement.BackColor = System.Drawing.Color.Transparent
        Me.grdModePaiement.CheckBoxOnColumnHeaderGrid = False
        Me.grdModePaiement.DataSource = Nothing
        Me.grdModePaiement.Etab = 0
        Me.grdModePaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.FontData.Name = "Tahoma"
        Appearance6.FontData.SizeInPoints = 8.0!
        Appearance6.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance6.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdModePaiement.HeaderAppearance = Appearance6
        Me.grdModePaiement.HeaderFontData = Appearance6.FontData
        Me.grdModePaiement.Location = New System.Drawing.Point(16, 19)
        Me.grdModePaiement.MarqueeText = ""
        Me.grdModePaiement.Name = "grdModePaiement"
        Me.grdModePaiement.Size = New System.Drawing.Size(230, 132)
        Me.grdModePaiement.TabIndex = 1
        Me.grdModePaiement.TextGrid = "Modes de règlement"
        Me.grdModePaiement.Valeur = ""
        Me.grdModePaiement.ValeurArray = CType(resources.GetObject("grdModePaiement.ValeurArray"), System.Collections.ArrayList)
        '
        'lblTitreTitre
        '
        Me.lblTitreTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreTitre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTitre.Location = New System.Drawing.Point(285, 60)
        Me.lblTitreTitre.Name = "lblTitreTitre"
        Me.lblTitreTitre.Size = New System.Drawing.Size(60, 15)
        Me.lblTitreTitre.TabIndex = 0
        Me.lblTitreTitre.Text = "Titre FQE"
        '
        'txtTitre
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled2 = System.Drawing.Color.White
        Appearance14.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtTitre.Appearance = Appearance14
        Me.txtTitre.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtTitre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtTitre.Location = New System.Drawing.Point(345, 56)
        Me.txtTitre.MaxLength = 50
        Me.txtTitre.Name = "txtTitre"
        Me.txtTitre.Size = New System.Drawing.Size(180, 22)
        Me.txtTitre.TabIndex = 2
        '
        'lblNumero
        '
        Me.lblNumero.BackColor = System.Drawing.Color.Transparent
        Me.lblNumero.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumero.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNumero.Location = New System.Drawing.Point(285, 101)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(57, 20)
        Me.lblNumero.TabIndex = 0
        Me.lblNumero.Text = "Numéro"
        '
        'lblTitreCompte4
        '
        Me.lblTitreCompte4.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCompte4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCompte4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte4.Location = New System.Drawing.Point(285, 28)
        Me.lblTitreCompte4.Name = "lblTitreCompte4"
        Me.lblTitreCompte4.Size = New System.Drawing.Size(52, 16)
        Me.lblTitreCompte4.TabIndex = 0
        Me.lblTitreCompte4.Text = "Compte"
        '
        'cboCompte
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCompte.Appearance = Appearance10
        Me.cboCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompte.Location = New System.Drawing.Point(345, 23)
        Me.cboCompte.Name = "cboCompte"
        Me.cboCompte.Size = New System.Drawing.Size(180, 23)
        Me.cboCompte.TabIndex = 2
        '
        'dtDate
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDate.Appearance = Appearance11
        Me.dtDate.Location = New System.Drawing.Point(345, 77)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(180, 22)
        Me.dtDate.TabIndex = 4
        '
        'lblTitreDate
        '
        Me.lblTitreDate.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDate.Location = New System.Drawing.Point(285, 81)
        Me.lblTitreDate.Name = "lblTitreDate"
        Me.lblTitreDate.Size = New System.Drawing.Size(70, 15)
        Me.lblTitreDate.TabIndex = 0
        Me.lblTitreDate.Text = "Date FQE"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(371, 12)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(298, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHistorique)
        Me.tabPageHistorique.Controls.Add(Me.grdEncaissHisto)
        Me.tabPageHistorique.Controls.Add(Me.cmdDuplicata)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHistorique)
        Me.tabPageHistorique.Controls.Add(Me.grdFQE)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(1000, 543)
        '
        'BoutonsHistorique
        '
        Me.BoutonsHistorique.Ajout = False
        Me.BoutonsHistorique.AjoutEnabled = True
        Me.BoutonsHistorique.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHistorique.Cancel = False
        Me.BoutonsHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsHistorique.Location = New System.Drawing.Point(672, 83)
        Me.BoutonsHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Avec_Filet
        Me.BoutonsHistorique.Modification = False
        Me.BoutonsHistorique.ModificationEnabled = True
        Me.BoutonsHistorique.Name = "BoutonsHistorique"
        Me.BoutonsHistorique.Size = New System.Drawing.Size(78, 39)
        Me.BoutonsHistorique.Suppression = True
        Me.BoutonsHistorique.SuppressionEnabled = True
        Me.BoutonsHistorique.TabIndex = 5
        Me.BoutonsHistorique.TextAjouter = "Ajouter"
        Me.BoutonsHistorique.TextAnnuler = "Annuler"
        Me.BoutonsHistorique.TextModifier = "Modifier"
        Me.BoutonsHistorique.TextSupprimer = "Supprimer"
        '
        'grdEncaissHisto
        '
        Me.grdEncaissHisto.ActiveCell = Nothing
        Me.grdEncaissHisto.ActiveRow = Nothing
        Me.grdEncaissHisto.AfficheAjoutPanier = False
        Me.grdEncaissHisto.AfficheAucuneDonnee = False
        Me.grdEncaissHisto.AfficheExpand = False
        Me.grdEncaissHisto.AfficheExportExcel = True
        Me.grdEncaissHisto.AfficheExportMail = False
        Me.grdEncaissHisto.AfficheImprimer = False
        Me.grdEncaissHisto.AfficheLigneActive = False
        Me.grdEncaissHisto.AfficheNbLigne = True
        Me.grdEncaissHisto.AfficheNbSelect = False
        Me.grdEncaissHisto.AfficheRecherche = True
        Me.grdEncaissHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdEncaissHisto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdEncaissHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEncaissHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdEncaissHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEncaissHisto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdEncaissHisto.ColonneSelect = Nothing
        Me.grdEncaissHisto.ColToSearch = Nothing
        Me.grdEncaissHisto.ColumnsSortedByValue = CType(resources.GetObject("grdEncaissHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEncaissHisto.CreationFilter = Nothing
        Me.grdEncaissHisto.DataErrorCellAppearance = Appearance3
        Me.grdEncaissHisto.DataSource = Nothing
        Me.grdEncaissHisto.DefaultRowHeight = -1
        Me.grdEncaissHisto.ExpandDetail = True
        Me.grdEncaissHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEncaissHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdEncaissHisto.LigneActive = 0
        Me.grdEncaissHisto.Location = New System.Drawing.Point(10, 240)
        Me.grdEncaissHisto.MarqueeText = ""
        Me.grdEncaissHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Avec_Filet
        Me.grdEncaissHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Integration
        Me.grdEncaissHisto.Name = "grdEncaissHisto"
        Me.grdEncaissHisto.NbSelect = 0
        Me.grdEncaissHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEncaissHisto.RowSelectorWidth = 0
        Me.grdEncaissHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEncaissHisto.RowSpacingBefore = -1
        Me.grdEncaissHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEncaissHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdEncaissHisto.Size = New System.Drawing.Size(918, 291)
        Me.grdEncaissHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEncaissHisto.TabIndex = 4
        Me.grdEncaissHisto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEncaissHisto.Text = "Contenu de la FQE"
        Me.grdEncaissHisto.ToolTipText = ""
        Me.grdEncaissHisto.UnSelectRow = True
        Me.grdEncaissHisto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdDuplicata
        '
        Appearance4.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdDuplicata.Appearance = Appearance4
        Me.cmdDuplicata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDuplicata.Location = New System.Drawing.Point(672, 51)
        Me.cmdDuplicata.Name = "cmdDuplicata"
        Me.cmdDuplicata.Size = New System.Drawing.Size(78, 26)
        Me.cmdDuplicata.TabIndex = 2
        Me.cmdDuplicata.Text = "Duplicata"
        '
        'lblTitreHistorique
        '
        Me.lblTitreHistorique.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHistorique.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHistorique.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHistorique.Name = "lblTitreHistorique"
        Me.lblTitreHistorique.Size = New System.Drawing.Size(297, 24)
        Me.lblTitreHistorique.TabIndex = 0
        Me.lblTitreHistorique.Text = "Historique des FQE"
        '
        'grdFQE
        '
        Me.grdFQE.ActiveCell = Nothing
        Me.grdFQE.ActiveRow = Nothing
        Me.grdFQE.AfficheAjoutPanier = False
        Me.grdFQE.AfficheAucuneDonnee = False
        Me.grdFQE.AfficheExpand = False
        Me.grdFQE.AfficheExportExcel = False
        Me.grdFQE.AfficheExportMail = False
        Me.grdFQE.AfficheImprimer = False
        Me.grdFQE.AfficheLigneActive = False
        Me.grdFQE.AfficheNbLigne = True
        Me.grdFQE.AfficheNbSelect = False
        Me.grdFQE.AfficheRecherche = True
        Me.grdFQE.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdFQE.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdFQE.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdFQE.BackColor = System.Drawing.SystemColors.Control
        Me.grdFQE.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdFQE.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdFQE.ColonneSelect = Nothing
        Me.grdFQE.ColToSearch = Nothing
        Me.grdFQE.ColumnsSortedByValue = CType(resources.GetObject("grdFQE.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdFQE.CreationFilter = Nothing
        Me.grdFQE.DataErrorCellAppearance = Appearance
        Me.grdFQE.DataSource = Nothing
        Me.grdFQE.DefaultRowHeight = -1
        Me.grdFQE.ExpandDetail = True
        Me.grdFQE.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdFQE.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdFQE.LigneActive = 0
        Me.grdFQE.Location = New System.Drawing.Point(10, 50)
        Me.grdFQE.MarqueeText = ""
        Me.grdFQE.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Avec_Filet
        Me.grdFQE.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Integration
        Me.grdFQE.Name = "grdFQE"
        Me.grdFQE.NbSelect = 0
        Me.grdFQE.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdFQE.RowSelectorWidth = 0
        Me.grdFQE.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdFQE.RowSpacingBefore = -1
        Me.grdFQE.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdFQE.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdFQE.Size = New System.Drawing.Size(650, 177)
        Me.grdFQE.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdFQE.TabIndex = 1
        Me.grdFQE.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdFQE.Text = "FQE validées"
        Me.grdFQE.ToolTipText = ""
        Me.grdFQE.UnSelectRow = True
        Me.grdFQE.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabFQE
        '
        Appearance8.FontData.BoldAsString = "True"
        Me.tabFQE.ActiveTabAppearance = Appearance8
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabFQE.Appearance = Appearance13
        Me.tabFQE.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabFQE.ClientAreaAppearance = Appearance2
        Me.tabFQE.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabFQE.Controls.Add(Me.tabPageHistorique)
        Me.tabFQE.Controls.Add(Me.tabPageEdition)
        Me.tabFQE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabFQE.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabFQE.Location = New System.Drawing.Point(0, 0)
        Me.tabFQE.MinTabWidth = 130
        Me.tabFQE.Name = "tabFQE"
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.FontData.Name = "Trebuchet MS"
        Appearance1.FontData.SizeInPoints = 10.0!
        Me.tabFQE.SelectedTabAppearance = Appearance1
        Me.tabFQE.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabFQE.Size = New System.Drawing.Size(1004, 579)
        Me.tabFQE.TabIndex = 1
        UltraTab1.Key = "Edition"
        UltraTab1.TabPage = Me.tabPageEdition
        UltraTab1.Text = "Edition"
        UltraTab2.Key = "Historique"
        UltraTab2.TabPage = Me.tabPageHistorique
        UltraTab2.Text = "Historique"
        Me.tabFQE.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabFQE.TabSize = New System.Drawing.Size(0, 30)
        Me.tabFQE.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1000, 543)
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'frmFQE
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1012, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmFQE"
        Me.RefreshAuto = False
        Me.Text = "Fiche quotidienne  d'encaissements"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.grpPeriodeEdition.ResumeLayout(False)
        Me.grpImprimer.ResumeLayout(False)
        Me.grpSelectionEdition.ResumeLayout(False)
        Me.grpSelectionEdition.PerformLayout()
        CType(Me.txtTitre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageHistorique.ResumeLayout(False)
        CType(Me.tabFQE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFQE.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
