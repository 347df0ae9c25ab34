Imports Infragistics.Win.UltraWinGrid

Partial Class frmPrelevement
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim HeaderAppearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrelevement))
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageAppelReglement = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.triPrelev = New VELRELIA.ControlsLook.TS_ComboTri()
        Me.cboPrelevImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.cmdPrelevImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.cmdComblerTout = New Infragistics.Win.Misc.UltraButton()
        Me.lblTitrePrelevPeriode = New Infragistics.Win.Misc.UltraLabel()
        Me.cboPrelevPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode()
        Me.BoutonsPrelev = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.grdPrelevHote = New VELRELIA.ControlsLook.TS_Grid()
        Me.txtPrelevTotal = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreTotalRemboursement = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdPrelevExecuter = New VELRELIA.ControlsLook.TS_BoutonExecuter()
        Me.cboPrelevEtab = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.lblTitreReglement = New Infragistics.Win.Misc.UltraLabel()
        Me.grpPrelevEdition2 = New System.Windows.Forms.GroupBox()
        Me.pnlPrelevDate = New System.Windows.Forms.Panel()
        Me.lblPrelevCompens = New Infragistics.Win.Misc.UltraLabel()
        Me.dtPrelevCompens = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmdEditerRTFEcheancier = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.optPrelevEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.tabPageFacture = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpSelectionHisto = New System.Windows.Forms.GroupBox()
        Me.chkHistoAfficherRcur = New System.Windows.Forms.CheckBox()
        Me.chkHistoAfficherFrst = New System.Windows.Forms.CheckBox()
        Me.grdCompteHisto = New VELRELIA.ControlsLook.TS_SelectGrid()
        Me.cboEtabHisto = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.cmdAppliquerHistorique = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.grpCritere = New System.Windows.Forms.GroupBox()
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode()
        Me.cmdImprimerHisto = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.grdHoteHisto = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblTitreHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.BoutonsSupprimerPrelev = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.grpPrelevEdition1 = New System.Windows.Forms.GroupBox()
        Me.cmdEditerRTFEditionAvisMigrationSepa = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.filterEditionAvisMigrationSepa = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.filterEditionMandatSepa = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.cboEditionImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.cmdEditionImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.filterEditionPrelevable = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.filterEditionDemande = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cmdRegenererDiskTG = New VELRELIA.ControlsLook.TS_Bouton()
        Me.cmdValiderDiskTG = New VELRELIA.ControlsLook.TS_Bouton()
        Me.pnlDiskTGDateComp = New System.Windows.Forms.Panel()
        Me.lblDiskTGDateComp = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdCodesErreur = New VELRELIA.ControlsLook.TS_Bouton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboEtabDiskTG = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.grdDiskTG = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsSupprimerDiskTG = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPrelevement = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.tabPageAppelReglement.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtPrelevTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPrelevEdition2.SuspendLayout()
        Me.pnlPrelevDate.SuspendLayout()
        CType(Me.dtPrelevCompens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPrelevEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageFacture.SuspendLayout()
        Me.grpSelectionHisto.SuspendLayout()
        Me.grpCritere.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.grpPrelevEdition1.SuspendLayout()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.pnlDiskTGDateComp.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.tabPrelevement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPrelevement.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabPrelevement)
        Me.pnlForm.Size = New System.Drawing.Size(872, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabPrelevement, 0)
        '
        'tabPageAppelReglement
        '
        Me.tabPageAppelReglement.Controls.Add(Me.GroupBox1)
        Me.tabPageAppelReglement.Controls.Add(Me.cmdComblerTout)
        Me.tabPageAppelReglement.Controls.Add(Me.lblTitrePrelevPeriode)
        Me.tabPageAppelReglement.Controls.Add(Me.cboPrelevPeriode)
        Me.tabPageAppelReglement.Controls.Add(Me.BoutonsPrelev)
        Me.tabPageAppelReglement.Controls.Add(Me.grdPrelevHote)
        Me.tabPageAppelReglement.Controls.Add(Me.txtPrelevTotal)
        Me.tabPageAppelReglement.Controls.Add(Me.lblTitreTotalRemboursement)
        Me.tabPageAppelReglement.Controls.Add(Me.cmdPrelevExecuter)
        Me.tabPageAppelReglement.Controls.Add(Me.cboPrelevEtab)
        Me.tabPageAppelReglement.Controls.Add(Me.lblTitreReglement)
        Me.tabPageAppelReglement.Controls.Add(Me.grpPrelevEdition2)
        Me.tabPageAppelReglement.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAppelReglement.Name = "tabPageAppelReglement"
        Me.tabPageAppelReglement.Size = New System.Drawing.Size(868, 543)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.triPrelev)
        Me.GroupBox1.Controls.Add(Me.cboPrelevImprimante)
        Me.GroupBox1.Controls.Add(Me.cmdPrelevImprimer)
        Me.GroupBox1.Location = New System.Drawing.Point(469, 405)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(340, 119)
        Me.GroupBox1.TabIndex = 191
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Impression"
        '
        'triPrelev
        '
        Me.triPrelev.BackColor = System.Drawing.Color.Transparent
        Me.triPrelev.DataValue = Nothing
        Me.triPrelev.DisplayText = ""
        Me.triPrelev.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triPrelev.Location = New System.Drawing.Point(25, 22)
        Me.triPrelev.Name = "triPrelev"
        Me.triPrelev.Ordre = VELRELIA.Global.OrdreTri.Croissant
        Me.triPrelev.Size = New System.Drawing.Size(153, 24)
        Me.triPrelev.TabIndex = 187
        Me.triPrelev.ValueList = ValueList1
        '
        'cboPrelevImprimante
        '
        Me.cboPrelevImprimante.BackColor = System.Drawing.SystemColors.Control
        Me.cboPrelevImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrelevImprimante.Location = New System.Drawing.Point(25, 52)
        Me.cboPrelevImprimante.Name = "cboPrelevImprimante"
        Me.cboPrelevImprimante.PrinterName = ""
        Me.cboPrelevImprimante.PrinterSelectedIsDefault = False
        Me.cboPrelevImprimante.Size = New System.Drawing.Size(291, 25)
        Me.cboPrelevImprimante.TabIndex = 185
        '
        'cmdPrelevImprimer
        '
        Me.cmdPrelevImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrelevImprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdPrelevImprimer.Location = New System.Drawing.Point(131, 77)
        Me.cmdPrelevImprimer.Name = "cmdPrelevImprimer"
        Me.cmdPrelevImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdPrelevImprimer.TabIndex = 184
        '
        'cmdComblerTout
        '
        Me.cmdComblerTout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance24.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance24.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdComblerTout.Appearance = Appearance24
        Me.cmdComblerTout.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdComblerTout.Location = New System.Drawing.Point(784, 172)
        Me.cmdComblerTout.Name = "cmdComblerTout"
        Me.cmdComblerTout.Size = New System.Drawing.Size(77, 30)
        Me.cmdComblerTout.TabIndex = 190
        Me.cmdComblerTout.Text = "Combler les soldes négatifs"
        '
        'lblTitrePrelevPeriode
        '
        Appearance22.ForeColor = System.Drawing.Color.Black
        Appearance22.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance22.TextHAlignAsString = "Left"
        Appearance22.TextVAlignAsString = "Middle"
        Me.lblTitrePrelevPeriode.Appearance = Appearance22
        Me.lblTitrePrelevPeriode.AutoSize = True
        Me.lblTitrePrelevPeriode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePrelevPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitrePrelevPeriode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePrelevPeriode.Location = New System.Drawing.Point(505, 21)
        Me.lblTitrePrelevPeriode.Name = "lblTitrePrelevPeriode"
        Me.lblTitrePrelevPeriode.Size = New System.Drawing.Size(94, 15)
        Me.lblTitrePrelevPeriode.TabIndex = 189
        Me.lblTitrePrelevPeriode.Text = "Période scolaire"
        '
        'cboPrelevPeriode
        '
        Me.cboPrelevPeriode.ActiveRow = Nothing
        Me.cboPrelevPeriode.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cboPrelevPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboPrelevPeriode.Location = New System.Drawing.Point(605, 16)
        Me.cboPrelevPeriode.Name = "cboPrelevPeriode"
        Me.cboPrelevPeriode.SelectedRow = Nothing
        Me.cboPrelevPeriode.Size = New System.Drawing.Size(256, 23)
        Me.cboPrelevPeriode.TabIndex = 188
        Me.cboPrelevPeriode.Value = Nothing
        '
        'BoutonsPrelev
        '
        Me.BoutonsPrelev.Ajout = True
        Me.BoutonsPrelev.AjoutEnabled = True
        Me.BoutonsPrelev.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsPrelev.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsPrelev.Cancel = False
        Me.BoutonsPrelev.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsPrelev.Location = New System.Drawing.Point(784, 48)
        Me.BoutonsPrelev.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsPrelev.Modification = False
        Me.BoutonsPrelev.ModificationEnabled = True
        Me.BoutonsPrelev.Name = "BoutonsPrelev"
        Me.BoutonsPrelev.Size = New System.Drawing.Size(77, 118)
        Me.BoutonsPrelev.Suppression = True
        Me.BoutonsPrelev.SuppressionEnabled = True
        Me.BoutonsPrelev.TabIndex = 187
        Me.BoutonsPrelev.TextAjouter = "Ajouter"
        Me.BoutonsPrelev.TextAnnuler = "Annuler"
        Me.BoutonsPrelev.TextModifier = "Modifier"
        Me.BoutonsPrelev.TextSupprimer = "Supprimer"
        '
        'grdPrelevHote
        '
        Me.grdPrelevHote.ActiveCell = Nothing
        Me.grdPrelevHote.ActiveRow = Nothing
        Me.grdPrelevHote.AfficheAjoutPanier = False
        Me.grdPrelevHote.AfficheAucuneDonnee = False
        Me.grdPrelevHote.AfficheExpand = False
        Me.grdPrelevHote.AfficheExportExcel = True
        Me.grdPrelevHote.AfficheExportMail = False
        Me.grdPrelevHote.AfficheImprimer = False
        Me.grdPrelevHote.AfficheLigneActive = False
        Me.grdPrelevHote.AfficheNbLigne = True
        Me.grdPrelevHote.AfficheNbSelect = True
        Me.grdPrelevHote.AfficheRecherche = True
        Me.grdPrelevHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdPrelevHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdPrelevHote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdPrelevHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPrelevHote.BackColor = System.Drawing.SystemColors.Control
        Me.grdPrelevHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdPrelevHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdPrelevHote.ColonneSelect = Nothing
        Me.grdPrelevHote.ColToSearch = Nothing
        Me.grdPrelevHote.ColumnsSortedByValue = CType(resources.GetObject("grdPrelevHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPrelevHote.CreationFilter = Nothing
        Me.grdPrelevHote.DataErrorCellAppearance = Appearance16
        Me.grdPrelevHote.DataSource = Nothing
        Me.grdPrelevHote.DefaultRowHeight = -1
        Me.grdPrelevHote.ExpandDetail = True
        Me.grdPrelevHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdPrelevHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdPrelevHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPrelevHote.ForceMultiSelect = True
        Me.grdPrelevHote.LigneActive = 0
        Me.grdPrelevHote.Location = New System.Drawing.Point(12, 55)
        Me.grdPrelevHote.MarqueeText = ""
        Me.grdPrelevHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification
        Me.grdPrelevHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Free
        Me.grdPrelevHote.Name = "grdPrelevHote"
        Me.grdPrelevHote.NbSelect = 0
        Me.grdPrelevHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPrelevHote.RowSelectorWidth = 0
        Me.grdPrelevHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdPrelevHote.RowSpacingBefore = -1
        Me.grdPrelevHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPrelevHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPrelevHote.Size = New System.Drawing.Size(762, 291)
        Me.grdPrelevHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdPrelevHote.TabIndex = 7
        Me.grdPrelevHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPrelevHote.ToolTipText = ""
        Me.grdPrelevHote.UnSelectRow = True
        Me.grdPrelevHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'txtPrelevTotal
        '
        Me.txtPrelevTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance20.BackColor = System.Drawing.Color.White
        Appearance20.BackColorDisabled = System.Drawing.Color.White
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Appearance20.TextHAlignAsString = "Right"
        Me.txtPrelevTotal.Appearance = Appearance20
        Me.txtPrelevTotal.BackColor = System.Drawing.Color.White
        Me.txtPrelevTotal.Enabled = False
        Me.txtPrelevTotal.Location = New System.Drawing.Point(171, 361)
        Me.txtPrelevTotal.Name = "txtPrelevTotal"
        Me.txtPrelevTotal.ReadOnly = True
        Me.txtPrelevTotal.Size = New System.Drawing.Size(87, 22)
        Me.txtPrelevTotal.TabIndex = 185
        Me.txtPrelevTotal.Text = "0"
        '
        'lblTitreTotalRemboursement
        '
        Me.lblTitreTotalRemboursement.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Appearance25.ForeColor = System.Drawing.Color.Black
        Appearance25.ForeColorDisabled = System.Drawing.Color.Black
        Appearance25.TextHAlignAsString = "Left"
        Appearance25.TextVAlignAsString = "Middle"
        Me.lblTitreTotalRemboursement.Appearance = Appearance25
        Me.lblTitreTotalRemboursement.BackColorInternal = System.Drawing.SystemColors.Control
        Me.lblTitreTotalRemboursement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalRemboursement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalRemboursement.Location = New System.Drawing.Point(13, 360)
        Me.lblTitreTotalRemboursement.Name = "lblTitreTotalRemboursement"
        Me.lblTitreTotalRemboursement.Size = New System.Drawing.Size(180, 26)
        Me.lblTitreTotalRemboursement.TabIndex = 184
        Me.lblTitreTotalRemboursement.Text = "Total des prélèvements"
        '
        'cmdPrelevExecuter
        '
        Me.cmdPrelevExecuter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPrelevExecuter.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrelevExecuter.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrelevExecuter.Location = New System.Drawing.Point(268, 353)
        Me.cmdPrelevExecuter.Name = "cmdPrelevExecuter"
        Me.cmdPrelevExecuter.Size = New System.Drawing.Size(78, 32)
        Me.cmdPrelevExecuter.TabIndex = 183
        '
        'cboPrelevEtab
        '
        Me.cboPrelevEtab.ActiveRow = Nothing
        Me.cboPrelevEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboPrelevEtab.ConfigCommune = False
        Me.cboPrelevEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboPrelevEtab.Location = New System.Drawing.Point(171, 16)
        Me.cboPrelevEtab.Name = "cboPrelevEtab"
        Me.cboPrelevEtab.SelectedRow = Nothing
        Me.cboPrelevEtab.Size = New System.Drawing.Size(282, 23)
        Me.cboPrelevEtab.TabIndex = 1
        Me.cboPrelevEtab.ToujoursVisible = False
        Me.cboPrelevEtab.Value = Nothing
        '
        'lblTitreReglement
        '
        Me.lblTitreReglement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReglement.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreReglement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreReglement.Location = New System.Drawing.Point(9, 15)
        Me.lblTitreReglement.Name = "lblTitreReglement"
        Me.lblTitreReglement.Size = New System.Drawing.Size(156, 24)
        Me.lblTitreReglement.TabIndex = 0
        Me.lblTitreReglement.Text = "Prélèvements"
        '
        'grpPrelevEdition2
        '
        Me.grpPrelevEdition2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpPrelevEdition2.BackColor = System.Drawing.Color.Transparent
        Me.grpPrelevEdition2.Controls.Add(Me.pnlPrelevDate)
        Me.grpPrelevEdition2.Controls.Add(Me.cmdEditerRTFEcheancier)
        Me.grpPrelevEdition2.Controls.Add(Me.optPrelevEdition)
        Me.grpPrelevEdition2.Location = New System.Drawing.Point(12, 405)
        Me.grpPrelevEdition2.Name = "grpPrelevEdition2"
        Me.grpPrelevEdition2.Size = New System.Drawing.Size(441, 119)
        Me.grpPrelevEdition2.TabIndex = 186
        Me.grpPrelevEdition2.TabStop = False
        Me.grpPrelevEdition2.Text = "Editions"
        '
        'pnlPrelevDate
        '
        Me.pnlPrelevDate.Controls.Add(Me.lblPrelevCompens)
        Me.pnlPrelevDate.Controls.Add(Me.dtPrelevCompens)
        Me.pnlPrelevDate.Location = New System.Drawing.Point(187, 37)
        Me.pnlPrelevDate.Name = "pnlPrelevDate"
        Me.pnlPrelevDate.Size = New System.Drawing.Size(234, 27)
        Me.pnlPrelevDate.TabIndex = 191
        '
        'lblPrelevCompens
        '
        Me.lblPrelevCompens.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPrelevCompens.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblPrelevCompens.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPrelevCompens.Location = New System.Drawing.Point(3, 6)
        Me.lblPrelevCompens.Name = "lblPrelevCompens"
        Me.lblPrelevCompens.Size = New System.Drawing.Size(131, 18)
        Me.lblPrelevCompens.TabIndex = 187
        Me.lblPrelevCompens.Text = "Date de prélèvement"
        '
        'dtPrelevCompens
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance19.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtPrelevCompens.Appearance = Appearance19
        Me.dtPrelevCompens.DateTime = New Date(2007, 12, 9, 0, 0, 0, 0)
        Me.dtPrelevCompens.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtPrelevCompens.Location = New System.Drawing.Point(140, 2)
        Me.dtPrelevCompens.Name = "dtPrelevCompens"
        Me.dtPrelevCompens.Size = New System.Drawing.Size(91, 22)
        Me.dtPrelevCompens.TabIndex = 188
        Me.dtPrelevCompens.Value = New Date(2007, 12, 9, 0, 0, 0, 0)
        '
        'cmdEditerRTFEcheancier
        '
        Me.cmdEditerRTFEcheancier.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFEcheancier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdEditerRTFEcheancier.Location = New System.Drawing.Point(190, 60)
        Me.cmdEditerRTFEcheancier.Name = "cmdEditerRTFEcheancier"
        Me.cmdEditerRTFEcheancier.SetText = "Editer"
        Me.cmdEditerRTFEcheancier.Size = New System.Drawing.Size(78, 33)
        Me.cmdEditerRTFEcheancier.TabIndex = 190
        Me.cmdEditerRTFEcheancier.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdEditerRTFEcheancier.Visible = False
        '
        'optPrelevEdition
        '
        Me.optPrelevEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPrelevEdition.CheckedIndex = 0
        ValueListItem4.DataValue = "PrelevementAvis"
        ValueListItem4.DisplayText = "Avis de prélèvement"
        ValueListItem5.DataValue = "PrelevementEcheancier"
        ValueListItem5.DisplayText = "Echéancier"
        Me.optPrelevEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5})
        Me.optPrelevEdition.ItemSpacingVertical = 15
        Me.optPrelevEdition.Location = New System.Drawing.Point(22, 36)
        Me.optPrelevEdition.Name = "optPrelevEdition"
        Me.optPrelevEdition.Size = New System.Drawing.Size(159, 70)
        Me.optPrelevEdition.TabIndex = 179
        Me.optPrelevEdition.Text = "Avis de prélèvement"
        '
        'tabPageFacture
        '
        Me.tabPageFacture.Controls.Add(Me.grpSelectionHisto)
        Me.tabPageFacture.Controls.Add(Me.grdCompteHisto)
        Me.tabPageFacture.Controls.Add(Me.cboEtabHisto)
        Me.tabPageFacture.Controls.Add(Me.cmdAppliquerHistorique)
        Me.tabPageFacture.Controls.Add(Me.grpCritere)
        Me.tabPageFacture.Controls.Add(Me.cmdImprimerHisto)
        Me.tabPageFacture.Controls.Add(Me.grdHoteHisto)
        Me.tabPageFacture.Controls.Add(Me.lblTitreHistorique)
        Me.tabPageFacture.Controls.Add(Me.BoutonsSupprimerPrelev)
        Me.tabPageFacture.Location = New System.Drawing.Point(2, 34)
        Me.tabPageFacture.Name = "tabPageFacture"
        Me.tabPageFacture.Size = New System.Drawing.Size(868, 543)
        '
        'grpSelectionHisto
        '
        Me.grpSelectionHisto.Controls.Add(Me.chkHistoAfficherRcur)
        Me.grpSelectionHisto.Controls.Add(Me.chkHistoAfficherFrst)
        Me.grpSelectionHisto.Location = New System.Drawing.Point(214, 43)
        Me.grpSelectionHisto.Name = "grpSelectionHisto"
        Me.grpSelectionHisto.Size = New System.Drawing.Size(127, 128)
        Me.grpSelectionHisto.TabIndex = 181
        Me.grpSelectionHisto.TabStop = False
        Me.grpSelectionHisto.Text = "Selection"
        '
        'chkHistoAfficherRcur
        '
        Me.chkHistoAfficherRcur.AutoSize = True
        Me.chkHistoAfficherRcur.Location = New System.Drawing.Point(13, 73)
        Me.chkHistoAfficherRcur.Name = "chkHistoAfficherRcur"
        Me.chkHistoAfficherRcur.Size = New System.Drawing.Size(104, 43)
        Me.chkHistoAfficherRcur.TabIndex = 1
        Me.chkHistoAfficherRcur.Text = "Afficher les" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "prélèvements" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "RCUR"
        Me.chkHistoAfficherRcur.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkHistoAfficherRcur, "Un prélèvement RCUR correspond aux" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "présentations suivantes du mandat.")
        Me.chkHistoAfficherRcur.UseVisualStyleBackColor = True
        '
        'chkHistoAfficherFrst
        '
        Me.chkHistoAfficherFrst.AutoSize = True
        Me.chkHistoAfficherFrst.Location = New System.Drawing.Point(13, 24)
        Me.chkHistoAfficherFrst.Name = "chkHistoAfficherFrst"
        Me.chkHistoAfficherFrst.Size = New System.Drawing.Size(104, 43)
        Me.chkHistoAfficherFrst.TabIndex = 0
        Me.chkHistoAfficherFrst.Text = "Afficher les" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "prélèvements" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FRST"
        Me.chkHistoAfficherFrst.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkHistoAfficherFrst, "Un prélèvement FRST correspond à la" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "toute première présentation du mandat.")
        Me.chkHistoAfficherFrst.UseVisualStyleBackColor = True
        '
        'grdCompteHisto
        '
        Me.grdCompteHisto.AfficheAjoutPanier = False
        Me.grdCompteHisto.AfficheExpand = False
        Me.grdCompteHisto.AfficheExportExcel = False
        Me.grdCompteHisto.AfficheNbLigne = False
        Me.grdCompteHisto.AfficheNbSelect = False
        Me.grdCompteHisto.AfficheRecherche = False
        Me.grdCompteHisto.Appli = VELRELIA.Global.Appli.Compta
        Me.grdCompteHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompteHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompteHisto.CheckBoxOnColumnHeaderGrid = False
        Me.grdCompteHisto.DataSource = Nothing
        Me.grdCompteHisto.Etab = 0
        Me.grdCompteHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        HeaderAppearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        HeaderAppearance1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        HeaderAppearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        HeaderAppearance1.FontData.Name = "Tahoma"
        HeaderAppearance1.FontData.SizeInPoints = 8.0!
        HeaderAppearance1.ForeColor = System.Drawing.Color.WhiteSmoke
        HeaderAppearance1.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Me.grdCompteHisto.HeaderAppearance = HeaderAppearance1
        Me.grdCompteHisto.HeaderFontData = HeaderAppearance1.FontData
        Me.grdCompteHisto.Location = New System.Drawing.Point(364, 52)
        Me.grdCompteHisto.MarqueeText = ""
        Me.grdCompteHisto.Name = "grdCompteHisto"
        Me.grdCompteHisto.Size = New System.Drawing.Size(288, 119)
        Me.grdCompteHisto.TabIndex = 180
        Me.grdCompteHisto.TextGrid = "Comptes approvisionnés"
        Me.grdCompteHisto.Valeur = ""
        Me.grdCompteHisto.ValeurArray = CType(resources.GetObject("grdCompteHisto.ValeurArray"), System.Collections.ArrayList)
        '
        'cboEtabHisto
        '
        Me.cboEtabHisto.ActiveRow = Nothing
        Me.cboEtabHisto.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabHisto.ConfigCommune = False
        Me.cboEtabHisto.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabHisto.Location = New System.Drawing.Point(307, 13)
        Me.cboEtabHisto.Name = "cboEtabHisto"
        Me.cboEtabHisto.SelectedRow = Nothing
        Me.cboEtabHisto.Size = New System.Drawing.Size(370, 23)
        Me.cboEtabHisto.TabIndex = 179
        Me.cboEtabHisto.ToujoursVisible = False
        Me.cboEtabHisto.Value = Nothing
        '
        'cmdAppliquerHistorique
        '
        Me.cmdAppliquerHistorique.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerHistorique.Location = New System.Drawing.Point(6, 176)
        Me.cmdAppliquerHistorique.Name = "cmdAppliquerHistorique"
        Me.cmdAppliquerHistorique.SetText = "Visualiser"
        Me.cmdAppliquerHistorique.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquerHistorique.TabIndex = 175
        '
        'grpCritere
        '
        Me.grpCritere.BackColor = System.Drawing.Color.Transparent
        Me.grpCritere.Controls.Add(Me.tsPeriode)
        Me.grpCritere.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCritere.Location = New System.Drawing.Point(7, 43)
        Me.grpCritere.Name = "grpCritere"
        Me.grpCritere.Size = New System.Drawing.Size(184, 128)
        Me.grpCritere.TabIndex = 174
        Me.grpCritere.TabStop = False
        Me.grpCritere.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(17, 32)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriode.TabIndex = 1
        '
        'cmdImprimerHisto
        '
        Me.cmdImprimerHisto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimerHisto.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdImprimerHisto.Location = New System.Drawing.Point(784, 101)
        Me.cmdImprimerHisto.Name = "cmdImprimerHisto"
        Me.cmdImprimerHisto.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimerHisto.TabIndex = 176
        '
        'grdHoteHisto
        '
        Me.grdHoteHisto.ActiveCell = Nothing
        Me.grdHoteHisto.ActiveRow = Nothing
        Me.grdHoteHisto.AfficheAjoutPanier = False
        Me.grdHoteHisto.AfficheAucuneDonnee = True
        Me.grdHoteHisto.AfficheExpand = False
        Me.grdHoteHisto.AfficheExportExcel = True
        Me.grdHoteHisto.AfficheExportMail = False
        Me.grdHoteHisto.AfficheImprimer = False
        Me.grdHoteHisto.AfficheLigneActive = False
        Me.grdHoteHisto.AfficheNbLigne = True
        Me.grdHoteHisto.AfficheNbSelect = False
        Me.grdHoteHisto.AfficheRecherche = True
        Me.grdHoteHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHoteHisto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHoteHisto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdHoteHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdHoteHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHoteHisto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHoteHisto.ColonneSelect = Nothing
        Me.grdHoteHisto.ColToSearch = Nothing
        Me.grdHoteHisto.ColumnsSortedByValue = CType(resources.GetObject("grdHoteHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteHisto.CreationFilter = Nothing
        Me.grdHoteHisto.DataErrorCellAppearance = Appearance21
        Me.grdHoteHisto.DataSource = Nothing
        Me.grdHoteHisto.DefaultRowHeight = -1
        Me.grdHoteHisto.ExpandDetail = True
        Me.grdHoteHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHoteHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHoteHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHoteHisto.LigneActive = 0
        Me.grdHoteHisto.Location = New System.Drawing.Point(7, 183)
        Me.grdHoteHisto.MarqueeText = ""
        Me.grdHoteHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdHoteHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Free
        Me.grdHoteHisto.Name = "grdHoteHisto"
        Me.grdHoteHisto.NbSelect = 0
        Me.grdHoteHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteHisto.RowSelectorWidth = 0
        Me.grdHoteHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHoteHisto.RowSpacingBefore = -1
        Me.grdHoteHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteHisto.Size = New System.Drawing.Size(854, 346)
        Me.grdHoteHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteHisto.TabIndex = 177
        Me.grdHoteHisto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteHisto.ToolTipText = ""
        Me.grdHoteHisto.UnSelectRow = True
        Me.grdHoteHisto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreHistorique
        '
        Me.lblTitreHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreHistorique.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHistorique.Location = New System.Drawing.Point(11, 13)
        Me.lblTitreHistorique.Name = "lblTitreHistorique"
        Me.lblTitreHistorique.Size = New System.Drawing.Size(348, 24)
        Me.lblTitreHistorique.TabIndex = 173
        Me.lblTitreHistorique.Text = "Historique des prélèvements"
        '
        'BoutonsSupprimerPrelev
        '
        Me.BoutonsSupprimerPrelev.Ajout = False
        Me.BoutonsSupprimerPrelev.AjoutEnabled = True
        Me.BoutonsSupprimerPrelev.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsSupprimerPrelev.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsSupprimerPrelev.Cancel = False
        Me.BoutonsSupprimerPrelev.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSupprimerPrelev.Location = New System.Drawing.Point(784, 140)
        Me.BoutonsSupprimerPrelev.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsSupprimerPrelev.Modification = False
        Me.BoutonsSupprimerPrelev.ModificationEnabled = True
        Me.BoutonsSupprimerPrelev.Name = "BoutonsSupprimerPrelev"
        Me.BoutonsSupprimerPrelev.Size = New System.Drawing.Size(77, 39)
        Me.BoutonsSupprimerPrelev.Suppression = True
        Me.BoutonsSupprimerPrelev.SuppressionEnabled = True
        Me.BoutonsSupprimerPrelev.TabIndex = 178
        Me.BoutonsSupprimerPrelev.TextAjouter = "Ajouter"
        Me.BoutonsSupprimerPrelev.TextAnnuler = "Annuler"
        Me.BoutonsSupprimerPrelev.TextModifier = "Modifier"
        Me.BoutonsSupprimerPrelev.TextSupprimer = "Supprimer"
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl6.Controls.Add(Me.grpPrelevEdition1)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(868, 543)
        '
        'UltraLabel4
        '
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(13, 14)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(620, 24)
        Me.UltraLabel4.TabIndex = 192
        Me.UltraLabel4.Text = "Editions liées aux prélèvements"
        '
        'grpPrelevEdition1
        '
        Me.grpPrelevEdition1.Controls.Add(Me.cmdEditerRTFEditionAvisMigrationSepa)
        Me.grpPrelevEdition1.Controls.Add(Me.filterEditionAvisMigrationSepa)
        Me.grpPrelevEdition1.Controls.Add(Me.filterEditionMandatSepa)
        Me.grpPrelevEdition1.Controls.Add(Me.cboEditionImprimante)
        Me.grpPrelevEdition1.Controls.Add(Me.cmdEditionImprimer)
        Me.grpPrelevEdition1.Controls.Add(Me.filterEditionPrelevable)
        Me.grpPrelevEdition1.Controls.Add(Me.optEdition)
        Me.grpPrelevEdition1.Controls.Add(Me.filterEditionDemande)
        Me.grpPrelevEdition1.Location = New System.Drawing.Point(13, 60)
        Me.grpPrelevEdition1.Name = "grpPrelevEdition1"
        Me.grpPrelevEdition1.Size = New System.Drawing.Size(559, 281)
        Me.grpPrelevEdition1.TabIndex = 191
        Me.grpPrelevEdition1.TabStop = False
        Me.grpPrelevEdition1.Text = "Editions"
        '
        'cmdEditerRTFEditionAvisMigrationSepa
        '
        Me.cmdEditerRTFEditionAvisMigrationSepa.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFEditionAvisMigrationSepa.Location = New System.Drawing.Point(459, 135)
        Me.cmdEditerRTFEditionAvisMigrationSepa.Name = "cmdEditerRTFEditionAvisMigrationSepa"
        Me.cmdEditerRTFEditionAvisMigrationSepa.SetText = "Editer"
        Me.cmdEditerRTFEditionAvisMigrationSepa.Size = New System.Drawing.Size(78, 33)
        Me.cmdEditerRTFEditionAvisMigrationSepa.TabIndex = 193
        '
        'filterEditionAvisMigrationSepa
        '
        Me.filterEditionAvisMigrationSepa.Appli = VELRELIA.Global.Appli.Personne
        Me.filterEditionAvisMigrationSepa.BackColor = System.Drawing.Color.Transparent
        Me.filterEditionAvisMigrationSepa.Checked = False
        Me.filterEditionAvisMigrationSepa.DateDebut = New Date(CType(0, Long))
        Me.filterEditionAvisMigrationSepa.DateFin = New Date(CType(0, Long))
        Me.filterEditionAvisMigrationSepa.Detail = True
        Me.filterEditionAvisMigrationSepa.Etab_Id = 0
        Me.filterEditionAvisMigrationSepa.FicheBloque = False
        Me.filterEditionAvisMigrationSepa.FicheCache = False
        Me.filterEditionAvisMigrationSepa.FicheSupprime = False
        Me.filterEditionAvisMigrationSepa.Fichier = Nothing
        Me.filterEditionAvisMigrationSepa.FiltreBorne = False
        Me.filterEditionAvisMigrationSepa.FiltreFicheBloque = False
        Me.filterEditionAvisMigrationSepa.FiltreFicheCache = False
        Me.filterEditionAvisMigrationSepa.FiltreFicheSupprime = False
        Me.filterEditionAvisMigrationSepa.FiltreHistorique = False
        Me.filterEditionAvisMigrationSepa.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterEditionAvisMigrationSepa.Location = New System.Drawing.Point(301, 141)
        Me.filterEditionAvisMigrationSepa.Name = "filterEditionAvisMigrationSepa"
        Me.filterEditionAvisMigrationSepa.Size = New System.Drawing.Size(152, 25)
        Me.filterEditionAvisMigrationSepa.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterEditionAvisMigrationSepa.TabIndex = 192
        Me.filterEditionAvisMigrationSepa.WhereValue = ""
        '
        'filterEditionMandatSepa
        '
        Me.filterEditionMandatSepa.Appli = VELRELIA.Global.Appli.Personne
        Me.filterEditionMandatSepa.BackColor = System.Drawing.Color.Transparent
        Me.filterEditionMandatSepa.Checked = False
        Me.filterEditionMandatSepa.DateDebut = New Date(CType(0, Long))
        Me.filterEditionMandatSepa.DateFin = New Date(CType(0, Long))
        Me.filterEditionMandatSepa.Detail = False
        Me.filterEditionMandatSepa.Etab_Id = 0
        Me.filterEditionMandatSepa.FicheBloque = False
        Me.filterEditionMandatSepa.FicheCache = False
        Me.filterEditionMandatSepa.FicheSupprime = False
        Me.filterEditionMandatSepa.Fichier = Nothing
        Me.filterEditionMandatSepa.FiltreBorne = False
        Me.filterEditionMandatSepa.FiltreFicheBloque = False
        Me.filterEditionMandatSepa.FiltreFicheCache = False
        Me.filterEditionMandatSepa.FiltreFicheSupprime = False
        Me.filterEditionMandatSepa.FiltreHistorique = False
        Me.filterEditionMandatSepa.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterEditionMandatSepa.Location = New System.Drawing.Point(301, 111)
        Me.filterEditionMandatSepa.Name = "filterEditionMandatSepa"
        Me.filterEditionMandatSepa.Size = New System.Drawing.Size(148, 27)
        Me.filterEditionMandatSepa.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterEditionMandatSepa.TabIndex = 191
        Me.filterEditionMandatSepa.WhereValue = ""
        '
        'cboEditionImprimante
        '
        Me.cboEditionImprimante.BackColor = System.Drawing.SystemColors.Control
        Me.cboEditionImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboEditionImprimante.Location = New System.Drawing.Point(38, 230)
        Me.cboEditionImprimante.Name = "cboEditionImprimante"
        Me.cboEditionImprimante.PrinterName = ""
        Me.cboEditionImprimante.PrinterSelectedIsDefault = False
        Me.cboEditionImprimante.Size = New System.Drawing.Size(316, 25)
        Me.cboEditionImprimante.TabIndex = 185
        '
        'cmdEditionImprimer
        '
        Me.cmdEditionImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionImprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdEditionImprimer.Location = New System.Drawing.Point(371, 222)
        Me.cmdEditionImprimer.Name = "cmdEditionImprimer"
        Me.cmdEditionImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdEditionImprimer.TabIndex = 184
        '
        'filterEditionPrelevable
        '
        Me.filterEditionPrelevable.Appli = VELRELIA.Global.Appli.Personne
        Me.filterEditionPrelevable.BackColor = System.Drawing.Color.Transparent
        Me.filterEditionPrelevable.Checked = False
        Me.filterEditionPrelevable.DateDebut = New Date(CType(0, Long))
        Me.filterEditionPrelevable.DateFin = New Date(CType(0, Long))
        Me.filterEditionPrelevable.Detail = False
        Me.filterEditionPrelevable.Etab_Id = 0
        Me.filterEditionPrelevable.FicheBloque = False
        Me.filterEditionPrelevable.FicheCache = False
        Me.filterEditionPrelevable.FicheSupprime = False
        Me.filterEditionPrelevable.Fichier = Nothing
        Me.filterEditionPrelevable.FiltreBorne = False
        Me.filterEditionPrelevable.FiltreFicheBloque = False
        Me.filterEditionPrelevable.FiltreFicheCache = False
        Me.filterEditionPrelevable.FiltreFicheSupprime = False
        Me.filterEditionPrelevable.FiltreHistorique = False
        Me.filterEditionPrelevable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterEditionPrelevable.Location = New System.Drawing.Point(301, 51)
        Me.filterEditionPrelevable.Name = "filterEditionPrelevable"
        Me.filterEditionPrelevable.Size = New System.Drawing.Size(148, 27)
        Me.filterEditionPrelevable.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterEditionPrelevable.TabIndex = 190
        Me.filterEditionPrelevable.WhereValue = ""
        '
        'optEdition
        '
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEdition.CheckedIndex = 0
        ValueListItem6.DataValue = "PrelevementListePrelevable"
        ValueListItem6.DisplayText = "Liste des personnes prélevables"
        ValueListItem7.DataValue = "PrelevementDemande"
        ValueListItem7.DisplayText = "Demande de prélèvement (Obsolète)"
        ValueListItem1.DataValue = "PrelevementMandatSepa"
        ValueListItem1.DisplayText = "Mandat de prélèvement SEPA"
        ValueListItem2.DataValue = "PrelevementAvisMigrationSepa"
        ValueListItem2.DisplayText = "Avis de migration au prélèvement SEPA"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem1, ValueListItem2})
        Me.optEdition.ItemSpacingVertical = 15
        Me.optEdition.Location = New System.Drawing.Point(38, 48)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(257, 141)
        Me.optEdition.TabIndex = 188
        Me.optEdition.Text = "Liste des personnes prélevables"
        '
        'filterEditionDemande
        '
        Me.filterEditionDemande.Appli = VELRELIA.Global.Appli.Personne
        Me.filterEditionDemande.BackColor = System.Drawing.Color.Transparent
        Me.filterEditionDemande.Checked = False
        Me.filterEditionDemande.DateDebut = New Date(CType(0, Long))
        Me.filterEditionDemande.DateFin = New Date(CType(0, Long))
        Me.filterEditionDemande.Detail = False
        Me.filterEditionDemande.Etab_Id = 0
        Me.filterEditionDemande.FicheBloque = False
        Me.filterEditionDemande.FicheCache = False
        Me.filterEditionDemande.FicheSupprime = False
        Me.filterEditionDemande.Fichier = Nothing
        Me.filterEditionDemande.FiltreBorne = False
        Me.filterEditionDemande.FiltreFicheBloque = False
        Me.filterEditionDemande.FiltreFicheCache = False
        Me.filterEditionDemande.FiltreFicheSupprime = False
        Me.filterEditionDemande.FiltreHistorique = False
        Me.filterEditionDemande.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterEditionDemande.Location = New System.Drawing.Point(301, 81)
        Me.filterEditionDemande.Name = "filterEditionDemande"
        Me.filterEditionDemande.Size = New System.Drawing.Size(148, 27)
        Me.filterEditionDemande.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterEditionDemande.TabIndex = 189
        Me.filterEditionDemande.WhereValue = ""
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.cmdRegenererDiskTG)
        Me.UltraTabPageControl1.Controls.Add(Me.cmdValiderDiskTG)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlDiskTGDateComp)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.cboEtabDiskTG)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl1.Controls.Add(Me.grdDiskTG)
        Me.UltraTabPageControl1.Controls.Add(Me.BoutonsSupprimerDiskTG)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(868, 543)
        '
        'cmdRegenererDiskTG
        '
        Me.cmdRegenererDiskTG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Me.cmdRegenererDiskTG.Appearance = Appearance11
        Me.cmdRegenererDiskTG.BackColor = System.Drawing.Color.Transparent
        Me.cmdRegenererDiskTG.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdRegenererDiskTG.Location = New System.Drawing.Point(552, 65)
        Me.cmdRegenererDiskTG.Name = "cmdRegenererDiskTG"
        Me.cmdRegenererDiskTG.Size = New System.Drawing.Size(216, 41)
        Me.cmdRegenererDiskTG.TabIndex = 183
        Me.cmdRegenererDiskTG.Text = "Regénérer le fichier Trésor"
        '
        'cmdValiderDiskTG
        '
        Me.cmdValiderDiskTG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Me.cmdValiderDiskTG.Appearance = Appearance12
        Me.cmdValiderDiskTG.BackColor = System.Drawing.Color.Transparent
        Me.cmdValiderDiskTG.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdValiderDiskTG.Location = New System.Drawing.Point(782, 155)
        Me.cmdValiderDiskTG.Name = "cmdValiderDiskTG"
        Me.cmdValiderDiskTG.Size = New System.Drawing.Size(77, 34)
        Me.cmdValiderDiskTG.TabIndex = 183
        Me.cmdValiderDiskTG.Text = "Valider"
        '
        'pnlDiskTGDateComp
        '
        Me.pnlDiskTGDateComp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDiskTGDateComp.Controls.Add(Me.lblDiskTGDateComp)
        Me.pnlDiskTGDateComp.Controls.Add(Me.Label1)
        Me.pnlDiskTGDateComp.Location = New System.Drawing.Point(546, 124)
        Me.pnlDiskTGDateComp.Name = "pnlDiskTGDateComp"
        Me.pnlDiskTGDateComp.Size = New System.Drawing.Size(222, 29)
        Me.pnlDiskTGDateComp.TabIndex = 182
        '
        'lblDiskTGDateComp
        '
        Me.lblDiskTGDateComp.BackColor = System.Drawing.Color.Transparent
        Me.lblDiskTGDateComp.Location = New System.Drawing.Point(143, 8)
        Me.lblDiskTGDateComp.Name = "lblDiskTGDateComp"
        Me.lblDiskTGDateComp.Size = New System.Drawing.Size(78, 17)
        Me.lblDiskTGDateComp.TabIndex = 0
        Me.lblDiskTGDateComp.Text = "13/03/2007"
        Me.lblDiskTGDateComp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date de compensation :"
        '
        'UltraPictureBox1
        '
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance13
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(18, 54)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(25, 26)
        Me.UltraPictureBox1.TabIndex = 180
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.cmdCodesErreur)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(9, 65)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(512, 89)
        Me.UltraGroupBox1.TabIndex = 179
        '
        'cmdCodesErreur
        '
        Me.cmdCodesErreur.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        Me.cmdCodesErreur.Appearance = Appearance14
        Me.cmdCodesErreur.BackColor = System.Drawing.Color.Transparent
        Me.cmdCodesErreur.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdCodesErreur.Location = New System.Drawing.Point(394, 21)
        Me.cmdCodesErreur.Name = "cmdCodesErreur"
        Me.cmdCodesErreur.Size = New System.Drawing.Size(110, 46)
        Me.cmdCodesErreur.TabIndex = 184
        Me.cmdCodesErreur.Text = "Explication des codes d'erreur"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(375, 57)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'cboEtabDiskTG
        '
        Me.cboEtabDiskTG.ActiveRow = Nothing
        Me.cboEtabDiskTG.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabDiskTG.ConfigCommune = False
        Me.cboEtabDiskTG.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabDiskTG.Location = New System.Drawing.Point(429, 15)
        Me.cboEtabDiskTG.Name = "cboEtabDiskTG"
        Me.cboEtabDiskTG.SelectedRow = Nothing
        Me.cboEtabDiskTG.Size = New System.Drawing.Size(339, 23)
        Me.cboEtabDiskTG.TabIndex = 176
        Me.cboEtabDiskTG.ToujoursVisible = False
        Me.cboEtabDiskTG.Value = Nothing
        '
        'UltraLabel1
        '
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(13, 14)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(443, 24)
        Me.UltraLabel1.TabIndex = 175
        Me.UltraLabel1.Text = "Prélèvements en attente de validation"
        '
        'grdDiskTG
        '
        Me.grdDiskTG.ActiveCell = Nothing
        Me.grdDiskTG.ActiveRow = Nothing
        Me.grdDiskTG.AfficheAjoutPanier = False
        Me.grdDiskTG.AfficheAucuneDonnee = True
        Me.grdDiskTG.AfficheExpand = True
        Me.grdDiskTG.AfficheExportExcel = True
        Me.grdDiskTG.AfficheExportMail = False
        Me.grdDiskTG.AfficheImprimer = True
        Me.grdDiskTG.AfficheLigneActive = False
        Me.grdDiskTG.AfficheNbLigne = True
        Me.grdDiskTG.AfficheNbSelect = False
        Me.grdDiskTG.AfficheRecherche = True
        Me.grdDiskTG.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdDiskTG.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdDiskTG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDiskTG.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdDiskTG.BackColor = System.Drawing.SystemColors.Control
        Me.grdDiskTG.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdDiskTG.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdDiskTG.ColonneSelect = Nothing
        Me.grdDiskTG.ColToSearch = Nothing
        Me.grdDiskTG.ColumnsSortedByValue = CType(resources.GetObject("grdDiskTG.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdDiskTG.CreationFilter = Nothing
        Me.grdDiskTG.DataErrorCellAppearance = Appearance3
        Me.grdDiskTG.DataSource = Nothing
        Me.grdDiskTG.DefaultRowHeight = -1
        Me.grdDiskTG.ExpandDetail = True
        Me.grdDiskTG.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdDiskTG.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdDiskTG.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDiskTG.LigneActive = 0
        Me.grdDiskTG.Location = New System.Drawing.Point(9, 160)
        Me.grdDiskTG.MarqueeText = ""
        Me.grdDiskTG.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdDiskTG.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Free
        Me.grdDiskTG.Name = "grdDiskTG"
        Me.grdDiskTG.NbSelect = 0
        Me.grdDiskTG.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdDiskTG.RowSelectorWidth = 0
        Me.grdDiskTG.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdDiskTG.RowSpacingBefore = -1
        Me.grdDiskTG.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdDiskTG.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdDiskTG.Size = New System.Drawing.Size(759, 369)
        Me.grdDiskTG.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdDiskTG.TabIndex = 174
        Me.grdDiskTG.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdDiskTG.Text = "Prélèvements en attente"
        Me.grdDiskTG.ToolTipText = ""
        Me.grdDiskTG.UnSelectRow = False
        Me.grdDiskTG.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsSupprimerDiskTG
        '
        Me.BoutonsSupprimerDiskTG.Ajout = False
        Me.BoutonsSupprimerDiskTG.AjoutEnabled = True
        Me.BoutonsSupprimerDiskTG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsSupprimerDiskTG.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsSupprimerDiskTG.Cancel = False
        Me.BoutonsSupprimerDiskTG.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSupprimerDiskTG.Location = New System.Drawing.Point(782, 193)
        Me.BoutonsSupprimerDiskTG.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsSupprimerDiskTG.Modification = False
        Me.BoutonsSupprimerDiskTG.ModificationEnabled = True
        Me.BoutonsSupprimerDiskTG.Name = "BoutonsSupprimerDiskTG"
        Me.BoutonsSupprimerDiskTG.Size = New System.Drawing.Size(77, 50)
        Me.BoutonsSupprimerDiskTG.Suppression = True
        Me.BoutonsSupprimerDiskTG.SuppressionEnabled = True
        Me.BoutonsSupprimerDiskTG.TabIndex = 178
        Me.BoutonsSupprimerDiskTG.TextAjouter = "Ajouter"
        Me.BoutonsSupprimerDiskTG.TextAnnuler = "Annuler"
        Me.BoutonsSupprimerDiskTG.TextModifier = "Modifier"
        Me.BoutonsSupprimerDiskTG.TextSupprimer = "Supprimer"
        '
        'tabPrelevement
        '
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabPrelevement.Appearance = Appearance1
        Me.tabPrelevement.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabPrelevement.ClientAreaAppearance = Appearance17
        Me.tabPrelevement.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabPrelevement.Controls.Add(Me.tabPageFacture)
        Me.tabPrelevement.Controls.Add(Me.tabPageAppelReglement)
        Me.tabPrelevement.Controls.Add(Me.UltraTabPageControl1)
        Me.tabPrelevement.Controls.Add(Me.UltraTabPageControl6)
        Me.tabPrelevement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPrelevement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabPrelevement.Location = New System.Drawing.Point(0, 0)
        Me.tabPrelevement.MinTabWidth = 120
        Me.tabPrelevement.Name = "tabPrelevement"
        Appearance15.BackColor = System.Drawing.Color.White
        Appearance15.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance15.FontData.BoldAsString = "True"
        Appearance15.FontData.Name = "Trebuchet MS"
        Appearance15.FontData.SizeInPoints = 10.0!
        Me.tabPrelevement.SelectedTabAppearance = Appearance15
        Me.tabPrelevement.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabPrelevement.Size = New System.Drawing.Size(872, 579)
        Me.tabPrelevement.TabIndex = 1
        UltraTab1.Key = "Prelevement"
        UltraTab1.TabPage = Me.tabPageAppelReglement
        UltraTab1.Text = "Prélèvements"
        UltraTab2.Key = "Historique"
        UltraTab2.TabPage = Me.tabPageFacture
        UltraTab2.Text = "Historique"
        UltraTab3.Key = "Edition"
        UltraTab3.TabPage = Me.UltraTabPageControl6
        UltraTab3.Text = "Editions"
        UltraTab4.Key = "DiskTG"
        UltraTab4.TabPage = Me.UltraTabPageControl1
        UltraTab4.Text = "Prélèvements en attente"
        Me.tabPrelevement.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        Me.tabPrelevement.TabSize = New System.Drawing.Size(0, 30)
        Me.tabPrelevement.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(868, 543)
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(837, 440)
        '
        'frmPrelevement
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(880, 608)
        Me.MinimumSize = New System.Drawing.Size(880, 608)
        Me.Name = "frmPrelevement"
        Me.Resizable = True
        Me.Text = "Prélèvements"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageAppelReglement.ResumeLayout(False)
        Me.tabPageAppelReglement.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.txtPrelevTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPrelevEdition2.ResumeLayout(False)
        Me.pnlPrelevDate.ResumeLayout(False)
        Me.pnlPrelevDate.PerformLayout()
        CType(Me.dtPrelevCompens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPrelevEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageFacture.ResumeLayout(False)
        Me.grpSelectionHisto.ResumeLayout(False)
        Me.grpSelectionHisto.PerformLayout()
        Me.grpCritere.ResumeLayout(False)
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.grpPrelevEdition1.ResumeLayout(False)
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.pnlDiskTGDateComp.ResumeLayout(False)
        Me.pnlDiskTGDateComp.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.tabPrelevement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPrelevement.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
