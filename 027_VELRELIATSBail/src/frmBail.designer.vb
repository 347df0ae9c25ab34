Partial Class frmBail
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBail))
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim editorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpEditionPeriode = New System.Windows.Forms.GroupBox()
        Me.tsPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode()
        Me.grpEdition = New System.Windows.Forms.GroupBox()
        Me.grpImprimante = New System.Windows.Forms.GroupBox()
        Me.cboEditionImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.cmdEditionImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.lblTitreEdition = New System.Windows.Forms.Label()
        Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grdArticle = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsArticle = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.BoutonsBail = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.grdBail = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblTitreConfig = New System.Windows.Forms.Label()
        Me.tabPageAffectation = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cboBailAffecte = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cmdAnnulerCaution = New Infragistics.Win.Misc.UltraButton()
        Me.cmdCaution = New Infragistics.Win.Misc.UltraButton()
        Me.lblTitreAffectation = New System.Windows.Forms.Label()
        Me.BoutonsAffectation = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.grdAffectation = New VELRELIA.ControlsLook.TS_Grid()
        Me.tabPageRemboursement = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtDetail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreDetail = New Infragistics.Win.Misc.UltraLabel()
        Me.cboMoyPaiement = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblTitreMoyPaiement = New Infragistics.Win.Misc.UltraLabel()
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid()
        Me.txtTotalRemboursement = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreTotalRemboursement = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdExecuter = New VELRELIA.ControlsLook.TS_BoutonExecuter()
        Me.lblTitreRemboursement = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cboEtabHisto = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.cmdAppliquerHistorique = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.grdCompteHisto = New VELRELIA.ControlsLook.TS_SelectGrid()
        Me.grdModePaiement = New VELRELIA.ControlsLook.TS_SelectGrid()
        Me.grpCritere = New System.Windows.Forms.GroupBox()
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode()
        Me.grdHoteHisto = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblTitreHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.BoutonsSupprimerRemb = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageDiskTG = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDetailAttente = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreDetailAttente = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdValiderDiskTG = New System.Windows.Forms.Button()
        Me.pnlDiskTGDateComp = New System.Windows.Forms.Panel()
        Me.lblDiskTGDateComp = New System.Windows.Forms.Label()
        Me.lblTitreDiskTGDateComp = New System.Windows.Forms.Label()
        Me.cmdRegenererDiskTG = New System.Windows.Forms.Button()
        Me.cboEtabDiskTG = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.lblTitreDiskTG = New Infragistics.Win.Misc.UltraLabel()
        Me.grdDiskTG = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsSupprimerDiskTG = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabBail = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlForm.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpEditionPeriode.SuspendLayout()
        Me.grpImprimante.SuspendLayout()
        Me.tabPageConfig.SuspendLayout()
        Me.tabPageAffectation.SuspendLayout()
        CType(Me.cboBailAffecte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageRemboursement.SuspendLayout()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalRemboursement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpCritere.SuspendLayout()
        Me.tabPageDiskTG.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.txtDetailAttente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDiskTGDateComp.SuspendLayout()
        CType(Me.tabBail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBail.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabBail)
        Me.pnlForm.Size = New System.Drawing.Size(992, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabBail, 0)
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.grpEditionPeriode)
        Me.tabPageEdition.Controls.Add(Me.grpEdition)
        Me.tabPageEdition.Controls.Add(Me.grpImprimante)
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(988, 543)
        '
        'grpEditionPeriode
        '
        Me.grpEditionPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionPeriode.Controls.Add(Me.tsPeriodeEdition)
        Me.grpEditionPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpEditionPeriode.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpEditionPeriode.Location = New System.Drawing.Point(15, 49)
        Me.grpEditionPeriode.Name = "grpEditionPeriode"
        Me.grpEditionPeriode.Size = New System.Drawing.Size(178, 113)
        Me.grpEditionPeriode.TabIndex = 1
        Me.grpEditionPeriode.TabStop = False
        Me.grpEditionPeriode.Text = "Période"
        '
        'tsPeriodeEdition
        '
        Me.tsPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeEdition.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeEdition.HeureVisible = False
        Me.tsPeriodeEdition.Location = New System.Drawing.Point(9, 20)
        Me.tsPeriodeEdition.MonthPeriode = False
        Me.tsPeriodeEdition.Name = "tsPeriodeEdition"
        Me.tsPeriodeEdition.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriodeEdition.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriodeEdition.TabIndex = 1
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Location = New System.Drawing.Point(14, 178)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(658, 105)
        Me.grpEdition.TabIndex = 2
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        '
        'grpImprimante
        '
        Me.grpImprimante.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimante.Controls.Add(Me.cboEditionImprimante)
        Me.grpImprimante.Controls.Add(Me.cmdEditionImprimer)
        Me.grpImprimante.Location = New System.Drawing.Point(14, 308)
        Me.grpImprimante.Name = "grpImprimante"
        Me.grpImprimante.Size = New System.Drawing.Size(369, 66)
        Me.grpImprimante.TabIndex = 3
        Me.grpImprimante.TabStop = False
        Me.grpImprimante.Text = "Imprimante"
        '
        'cboEditionImprimante
        '
        Me.cboEditionImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboEditionImprimante.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboEditionImprimante.Location = New System.Drawing.Point(10, 27)
        Me.cboEditionImprimante.Name = "cboEditionImprimante"
        Me.cboEditionImprimante.PrinterName = ""
        Me.cboEditionImprimante.PrinterSelectedIsDefault = False
        Me.cboEditionImprimante.Size = New System.Drawing.Size(219, 23)
        Me.cboEditionImprimante.TabIndex = 1
        '
        'cmdEditionImprimer
        '
        Me.cmdEditionImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionImprimer.Location = New System.Drawing.Point(260, 20)
        Me.cmdEditionImprimer.Name = "cmdEditionImprimer"
        Me.cmdEditionImprimer.Size = New System.Drawing.Size(80, 33)
        Me.cmdEditionImprimer.TabIndex = 2
        '
        'lblTitreEdition
        '
        Me.lblTitreEdition.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(398, 24)
        Me.lblTitreEdition.TabIndex = 0
        Me.lblTitreEdition.Text = "Editions liées aux baux"
        '
        'tabPageConfig
        '
        Me.tabPageConfig.Controls.Add(Me.grdArticle)
        Me.tabPageConfig.Controls.Add(Me.BoutonsArticle)
        Me.tabPageConfig.Controls.Add(Me.UltraLabel2)
        Me.tabPageConfig.Controls.Add(Me.UltraLabel1)
        Me.tabPageConfig.Controls.Add(Me.BoutonsBail)
        Me.tabPageConfig.Controls.Add(Me.grdBail)
        Me.tabPageConfig.Controls.Add(Me.lblTitreConfig)
        Me.tabPageConfig.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfig.Name = "tabPageConfig"
        Me.tabPageConfig.Size = New System.Drawing.Size(988, 543)
        '
        'grdArticle
        '
        Me.grdArticle.ActiveCell = Nothing
        Me.grdArticle.ActiveRow = Nothing
        Me.grdArticle.AfficheAjoutPanier = False
        Me.grdArticle.AfficheAucuneDonnee = False
        Me.grdArticle.AfficheExpand = False
        Me.grdArticle.AfficheExportExcel = False
        Me.grdArticle.AfficheExportMail = False
        Me.grdArticle.AfficheImprimer = True
        Me.grdArticle.AfficheLigneActive = False
        Me.grdArticle.AfficheNbLigne = True
        Me.grdArticle.AfficheNbSelect = False
        Me.grdArticle.AfficheRecherche = False
        Me.grdArticle.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdArticle.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdArticle.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdArticle.BackColor = System.Drawing.SystemColors.Control
        Me.grdArticle.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdArticle.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdArticle.ColonneSelect = Nothing
        Me.grdArticle.ColToSearch = Nothing
        Me.grdArticle.ColumnsSortedByValue = CType(resources.GetObject("grdArticle.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdArticle.CreationFilter = Nothing
        Me.grdArticle.DataErrorCellAppearance = appearance1
        Me.grdArticle.DataSource = Nothing
        Me.grdArticle.DefaultRowHeight = -1
        Me.grdArticle.ExpandDetail = True
        Me.grdArticle.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdArticle.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdArticle.LigneActive = 0
        Me.grdArticle.Location = New System.Drawing.Point(15, 351)
        Me.grdArticle.MarqueeText = ""
        Me.grdArticle.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.grdArticle.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SeulementUneLigneExpand
        Me.grdArticle.Name = "grdArticle"
        Me.grdArticle.NbSelect = 0
        Me.grdArticle.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdArticle.RowSelectorWidth = 0
        Me.grdArticle.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdArticle.RowSpacingBefore = -1
        Me.grdArticle.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdArticle.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdArticle.Size = New System.Drawing.Size(712, 181)
        Me.grdArticle.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdArticle.TabIndex = 174
        Me.grdArticle.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdArticle.ToolTipText = ""
        Me.grdArticle.UnSelectRow = True
        Me.grdArticle.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsArticle
        '
        Me.BoutonsArticle.Ajout = True
        Me.BoutonsArticle.AjoutEnabled = True
        Me.BoutonsArticle.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsArticle.Cancel = False
        Me.BoutonsArticle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsArticle.Location = New System.Drawing.Point(736, 344)
        Me.BoutonsArticle.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.BoutonsArticle.Modification = True
        Me.BoutonsArticle.ModificationEnabled = True
        Me.BoutonsArticle.Name = "BoutonsArticle"
        Me.BoutonsArticle.Size = New System.Drawing.Size(78, 105)
        Me.BoutonsArticle.Suppression = True
        Me.BoutonsArticle.SuppressionEnabled = True
        Me.BoutonsArticle.TabIndex = 175
        Me.BoutonsArticle.TextAjouter = "Ajouter"
        Me.BoutonsArticle.TextAnnuler = "Annuler"
        Me.BoutonsArticle.TextModifier = "Modifier"
        Me.BoutonsArticle.TextSupprimer = "Supprimer"
        '
        'UltraLabel2
        '
        appearance2.ForeColor = System.Drawing.Color.Black
        appearance2.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        appearance2.TextHAlignAsString = "Left"
        appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = appearance2
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(15, 329)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(300, 16)
        Me.UltraLabel2.TabIndex = 173
        Me.UltraLabel2.Text = "Liste des dégradations facturables"
        '
        'UltraLabel1
        '
        appearance3.ForeColor = System.Drawing.Color.Black
        appearance3.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        appearance3.TextHAlignAsString = "Left"
        appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = appearance3
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(15, 40)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(153, 16)
        Me.UltraLabel1.TabIndex = 172
        Me.UltraLabel1.Text = "Liste des baux"
        '
        'BoutonsBail
        '
        Me.BoutonsBail.Ajout = True
        Me.BoutonsBail.AjoutEnabled = True
        Me.BoutonsBail.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsBail.Cancel = False
        Me.BoutonsBail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsBail.Location = New System.Drawing.Point(736, 53)
        Me.BoutonsBail.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.BoutonsBail.Modification = True
        Me.BoutonsBail.ModificationEnabled = True
        Me.BoutonsBail.Name = "BoutonsBail"
        Me.BoutonsBail.Size = New System.Drawing.Size(78, 97)
        Me.BoutonsBail.Suppression = True
        Me.BoutonsBail.SuppressionEnabled = True
        Me.BoutonsBail.TabIndex = 2
        Me.BoutonsBail.TextAjouter = "Ajouter"
        Me.BoutonsBail.TextAnnuler = "Annuler"
        Me.BoutonsBail.TextModifier = "Modifier"
        Me.BoutonsBail.TextSupprimer = "Supprimer"
        '
        'grdBail
        '
        Me.grdBail.ActiveCell = Nothing
        Me.grdBail.ActiveRow = Nothing
        Me.grdBail.AfficheAjoutPanier = False
        Me.grdBail.AfficheAucuneDonnee = False
        Me.grdBail.AfficheExpand = False
        Me.grdBail.AfficheExportExcel = False
        Me.grdBail.AfficheExportMail = False
        Me.grdBail.AfficheImprimer = True
        Me.grdBail.AfficheLigneActive = False
        Me.grdBail.AfficheNbLigne = True
        Me.grdBail.AfficheNbSelect = False
        Me.grdBail.AfficheRecherche = False
        Me.grdBail.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdBail.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdBail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdBail.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBail.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBail.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdBail.ColonneSelect = Nothing
        Me.grdBail.ColToSearch = Nothing
        Me.grdBail.ColumnsSortedByValue = CType(resources.GetObject("grdBail.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBail.CreationFilter = Nothing
        Me.grdBail.DataErrorCellAppearance = appearance4
        Me.grdBail.DataSource = Nothing
        Me.grdBail.DefaultRowHeight = -1
        Me.grdBail.ExpandDetail = True
        Me.grdBail.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBail.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdBail.LigneActive = 0
        Me.grdBail.Location = New System.Drawing.Point(15, 62)
        Me.grdBail.MarqueeText = ""
        Me.grdBail.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.grdBail.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SeulementUneLigneExpand
        Me.grdBail.Name = "grdBail"
        Me.grdBail.NbSelect = 0
        Me.grdBail.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBail.RowSelectorWidth = 0
        Me.grdBail.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBail.RowSpacingBefore = -1
        Me.grdBail.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBail.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBail.Size = New System.Drawing.Size(712, 251)
        Me.grdBail.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBail.TabIndex = 1
        Me.grdBail.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBail.ToolTipText = ""
        Me.grdBail.UnSelectRow = True
        Me.grdBail.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreConfig
        '
        Me.lblTitreConfig.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreConfig.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreConfig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfig.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreConfig.Name = "lblTitreConfig"
        Me.lblTitreConfig.Size = New System.Drawing.Size(479, 24)
        Me.lblTitreConfig.TabIndex = 0
        Me.lblTitreConfig.Text = "Configuration"
        '
        'tabPageAffectation
        '
        Me.tabPageAffectation.Controls.Add(Me.cboBailAffecte)
        Me.tabPageAffectation.Controls.Add(Me.cmdAnnulerCaution)
        Me.tabPageAffectation.Controls.Add(Me.cmdCaution)
        Me.tabPageAffectation.Controls.Add(Me.lblTitreAffectation)
        Me.tabPageAffectation.Controls.Add(Me.BoutonsAffectation)
        Me.tabPageAffectation.Controls.Add(Me.grdAffectation)
        Me.tabPageAffectation.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAffectation.Name = "tabPageAffectation"
        Me.tabPageAffectation.Size = New System.Drawing.Size(988, 543)
        '
        'cboBailAffecte
        '
        appearance5.BackColor = System.Drawing.SystemColors.Window
        appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboBailAffecte.Appearance = appearance5
        Me.cboBailAffecte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBailAffecte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBailAffecte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboBailAffecte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboBailAffecte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBailAffecte.Location = New System.Drawing.Point(209, 11)
        Me.cboBailAffecte.Name = "cboBailAffecte"
        Me.cboBailAffecte.Size = New System.Drawing.Size(250, 23)
        Me.cboBailAffecte.TabIndex = 16
        '
        'cmdAnnulerCaution
        '
        appearance6.FontData.Name = "Tahoma"
        appearance6.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdAnnulerCaution.Appearance = appearance6
        Me.cmdAnnulerCaution.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulerCaution.ImageSize = New System.Drawing.Size(13, 13)
        Me.cmdAnnulerCaution.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAnnulerCaution.Location = New System.Drawing.Point(896, 261)
        Me.cmdAnnulerCaution.Name = "cmdAnnulerCaution"
        Me.cmdAnnulerCaution.Size = New System.Drawing.Size(77, 28)
        Me.cmdAnnulerCaution.TabIndex = 4
        Me.cmdAnnulerCaution.Text = "Suppression caution"
        '
        'cmdCaution
        '
        appearance7.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdCaution.Appearance = appearance7
        Me.cmdCaution.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.cmdCaution.ImageSize = New System.Drawing.Size(13, 13)
        Me.cmdCaution.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCaution.Location = New System.Drawing.Point(896, 223)
        Me.cmdCaution.Name = "cmdCaution"
        Me.cmdCaution.Size = New System.Drawing.Size(77, 28)
        Me.cmdCaution.TabIndex = 3
        Me.cmdCaution.Text = "Déposer une caution"
        '
        'lblTitreAffectation
        '
        Me.lblTitreAffectation.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreAffectation.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreAffectation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAffectation.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreAffectation.Name = "lblTitreAffectation"
        Me.lblTitreAffectation.Size = New System.Drawing.Size(479, 24)
        Me.lblTitreAffectation.TabIndex = 0
        Me.lblTitreAffectation.Text = "Affectation du bail"
        '
        'BoutonsAffectation
        '
        Me.BoutonsAffectation.Ajout = True
        Me.BoutonsAffectation.AjoutEnabled = True
        Me.BoutonsAffectation.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsAffectation.Cancel = False
        Me.BoutonsAffectation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsAffectation.Location = New System.Drawing.Point(896, 58)
        Me.BoutonsAffectation.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.BoutonsAffectation.Modification = False
        Me.BoutonsAffectation.ModificationEnabled = True
        Me.BoutonsAffectation.Name = "BoutonsAffectation"
        Me.BoutonsAffectation.Size = New System.Drawing.Size(78, 104)
        Me.BoutonsAffectation.Suppression = True
        Me.BoutonsAffectation.SuppressionEnabled = True
        Me.BoutonsAffectation.TabIndex = 2
        Me.BoutonsAffectation.TextAjouter = "Ajouter"
        Me.BoutonsAffectation.TextAnnuler = "Annuler"
        Me.BoutonsAffectation.TextModifier = "Modifier"
        Me.BoutonsAffectation.TextSupprimer = "Supprimer"
        '
        'grdAffectation
        '
        Me.grdAffectation.ActiveCell = Nothing
        Me.grdAffectation.ActiveRow = Nothing
        Me.grdAffectation.AfficheAjoutPanier = False
        Me.grdAffectation.AfficheAucuneDonnee = False
        Me.grdAffectation.AfficheExpand = False
        Me.grdAffectation.AfficheExportExcel = False
        Me.grdAffectation.AfficheExportMail = False
        Me.grdAffectation.AfficheImprimer = True
        Me.grdAffectation.AfficheLigneActive = False
        Me.grdAffectation.AfficheNbLigne = True
        Me.grdAffectation.AfficheNbSelect = False
        Me.grdAffectation.AfficheRecherche = False
        Me.grdAffectation.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdAffectation.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdAffectation.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdAffectation.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdAffectation.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdAffectation.ColonneSelect = Nothing
        Me.grdAffectation.ColToSearch = Nothing
        Me.grdAffectation.ColumnsSortedByValue = CType(resources.GetObject("grdAffectation.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdAffectation.CreationFilter = Nothing
        Me.grdAffectation.DataErrorCellAppearance = appearance8
        Me.grdAffectation.DataSource = Nothing
        Me.grdAffectation.DefaultRowHeight = -1
        Me.grdAffectation.ExpandDetail = True
        Me.grdAffectation.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdAffectation.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdAffectation.LigneActive = 0
        Me.grdAffectation.Location = New System.Drawing.Point(14, 64)
        Me.grdAffectation.MarqueeText = ""
        Me.grdAffectation.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.grdAffectation.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SeulementUneLigneExpand
        Me.grdAffectation.Name = "grdAffectation"
        Me.grdAffectation.NbSelect = 0
        Me.grdAffectation.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdAffectation.RowSelectorWidth = 0
        Me.grdAffectation.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdAffectation.RowSpacingBefore = -1
        Me.grdAffectation.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdAffectation.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdAffectation.Size = New System.Drawing.Size(870, 449)
        Me.grdAffectation.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdAffectation.TabIndex = 1
        Me.grdAffectation.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdAffectation.ToolTipText = ""
        Me.grdAffectation.UnSelectRow = True
        Me.grdAffectation.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageRemboursement
        '
        Me.tabPageRemboursement.Controls.Add(Me.txtDetail)
        Me.tabPageRemboursement.Controls.Add(Me.lblTitreDetail)
        Me.tabPageRemboursement.Controls.Add(Me.cboMoyPaiement)
        Me.tabPageRemboursement.Controls.Add(Me.lblTitreMoyPaiement)
        Me.tabPageRemboursement.Controls.Add(Me.cboEtab)
        Me.tabPageRemboursement.Controls.Add(Me.grdHote)
        Me.tabPageRemboursement.Controls.Add(Me.txtTotalRemboursement)
        Me.tabPageRemboursement.Controls.Add(Me.lblTitreTotalRemboursement)
        Me.tabPageRemboursement.Controls.Add(Me.cmdExecuter)
        Me.tabPageRemboursement.Controls.Add(Me.lblTitreRemboursement)
        Me.tabPageRemboursement.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRemboursement.Name = "tabPageRemboursement"
        Me.tabPageRemboursement.Size = New System.Drawing.Size(988, 543)
        '
        'txtDetail
        '
        appearance9.BackColor = System.Drawing.SystemColors.Window
        appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDetail.Appearance = appearance9
        Me.txtDetail.BackColor = System.Drawing.SystemColors.Window
        Me.txtDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetail.Location = New System.Drawing.Point(168, 89)
        Me.txtDetail.MaxLength = 50
        Me.txtDetail.Name = "txtDetail"
        Me.txtDetail.Size = New System.Drawing.Size(192, 22)
        Me.txtDetail.TabIndex = 179
        '
        'lblTitreDetail
        '
        appearance10.ForeColor = System.Drawing.Color.Black
        appearance10.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        appearance10.TextHAlignAsString = "Left"
        appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreDetail.Appearance = appearance10
        Me.lblTitreDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDetail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDetail.Location = New System.Drawing.Point(9, 92)
        Me.lblTitreDetail.Name = "lblTitreDetail"
        Me.lblTitreDetail.Size = New System.Drawing.Size(153, 16)
        Me.lblTitreDetail.TabIndex = 178
        Me.lblTitreDetail.Text = "Libellé du remboursement"
        '
        'cboMoyPaiement
        '
        appearance11.BackColor = System.Drawing.SystemColors.Window
        appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMoyPaiement.Appearance = appearance11
        editorButton1.Text = "..."
        editorButton1.Visible = False
        Me.cboMoyPaiement.ButtonsRight.Add(editorButton1)
        Me.cboMoyPaiement.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboMoyPaiement.Location = New System.Drawing.Point(168, 61)
        Me.cboMoyPaiement.MaxLength = 30
        Me.cboMoyPaiement.Name = "cboMoyPaiement"
        Me.cboMoyPaiement.Size = New System.Drawing.Size(192, 22)
        Me.cboMoyPaiement.TabIndex = 175
        '
        'lblTitreMoyPaiement
        '
        appearance12.ForeColor = System.Drawing.Color.Black
        appearance12.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        appearance12.TextHAlignAsString = "Left"
        appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreMoyPaiement.Appearance = appearance12
        Me.lblTitreMoyPaiement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMoyPaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMoyPaiement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMoyPaiement.Location = New System.Drawing.Point(9, 63)
        Me.lblTitreMoyPaiement.Name = "lblTitreMoyPaiement"
        Me.lblTitreMoyPaiement.Size = New System.Drawing.Size(153, 16)
        Me.lblTitreMoyPaiement.TabIndex = 171
        Me.lblTitreMoyPaiement.Text = "Mode de remboursement"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(189, 16)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(210, 23)
        Me.cboEtab.TabIndex = 172
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAjoutPanier = False
        Me.grdHote.AfficheAucuneDonnee = True
        Me.grdHote.AfficheExpand = True
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = True
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = False
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BackColor = System.Drawing.SystemColors.Control
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = appearance13
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(9, 117)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SeulementUneLigneExpand
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHote.Size = New System.Drawing.Size(762, 285)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 176
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'txtTotalRemboursement
        '
        appearance14.BackColor = System.Drawing.Color.White
        appearance14.BackColorDisabled = System.Drawing.Color.White
        appearance14.ForeColor = System.Drawing.Color.Black
        appearance14.ForeColorDisabled = System.Drawing.Color.Black
        appearance14.TextHAlignAsString = "Right"
        Me.txtTotalRemboursement.Appearance = appearance14
        Me.txtTotalRemboursement.BackColor = System.Drawing.Color.White
        Me.txtTotalRemboursement.Enabled = False
        Me.txtTotalRemboursement.Location = New System.Drawing.Point(777, 380)
        Me.txtTotalRemboursement.Name = "txtTotalRemboursement"
        Me.txtTotalRemboursement.ReadOnly = True
        Me.txtTotalRemboursement.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalRemboursement.TabIndex = 169
        Me.txtTotalRemboursement.Text = "0"
        '
        'lblTitreTotalRemboursement
        '
        appearance16.BackColor = System.Drawing.Color.Transparent
        appearance16.ForeColor = System.Drawing.Color.Black
        appearance16.ForeColorDisabled = System.Drawing.Color.Black
        appearance16.TextHAlignAsString = "Left"
        appearance16.TextVAlignAsString = "Middle"
        Me.lblTitreTotalRemboursement.Appearance = appearance16
        Me.lblTitreTotalRemboursement.BackColorInternal = System.Drawing.SystemColors.Control
        Me.lblTitreTotalRemboursement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalRemboursement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalRemboursement.Location = New System.Drawing.Point(777, 348)
        Me.lblTitreTotalRemboursement.Name = "lblTitreTotalRemboursement"
        Me.lblTitreTotalRemboursement.Size = New System.Drawing.Size(87, 26)
        Me.lblTitreTotalRemboursement.TabIndex = 170
        Me.lblTitreTotalRemboursement.Text = "Total à rembourser"
        '
        'cmdExecuter
        '
        Me.cmdExecuter.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuter.Enabled = False
        Me.cmdExecuter.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExecuter.Location = New System.Drawing.Point(780, 112)
        Me.cmdExecuter.Name = "cmdExecuter"
        Me.cmdExecuter.Size = New System.Drawing.Size(78, 32)
        Me.cmdExecuter.TabIndex = 177
        '
        'lblTitreRemboursement
        '
        Me.lblTitreRemboursement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRemboursement.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreRemboursement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRemboursement.Location = New System.Drawing.Point(9, 15)
        Me.lblTitreRemboursement.Name = "lblTitreRemboursement"
        Me.lblTitreRemboursement.Size = New System.Drawing.Size(224, 24)
        Me.lblTitreRemboursement.TabIndex = 0
        Me.lblTitreRemboursement.Text = "Remboursements"
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.cboEtabHisto)
        Me.tabPageHistorique.Controls.Add(Me.cmdAppliquerHistorique)
        Me.tabPageHistorique.Controls.Add(Me.grdCompteHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdModePaiement)
        Me.tabPageHistorique.Controls.Add(Me.grpCritere)
        Me.tabPageHistorique.Controls.Add(Me.grdHoteHisto)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHistorique)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsSupprimerRemb)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(988, 543)
        '
        'cboEtabHisto
        '
        Me.cboEtabHisto.ActiveRow = Nothing
        Me.cboEtabHisto.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabHisto.ConfigCommune = False
        Me.cboEtabHisto.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabHisto.Location = New System.Drawing.Point(350, 9)
        Me.cboEtabHisto.Name = "cboEtabHisto"
        Me.cboEtabHisto.SelectedRow = Nothing
        Me.cboEtabHisto.Size = New System.Drawing.Size(370, 23)
        Me.cboEtabHisto.TabIndex = 1
        Me.cboEtabHisto.ToujoursVisible = False
        Me.cboEtabHisto.Value = Nothing
        '
        'cmdAppliquerHistorique
        '
        Me.cmdAppliquerHistorique.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerHistorique.Location = New System.Drawing.Point(5, 166)
        Me.cmdAppliquerHistorique.Name = "cmdAppliquerHistorique"
        Me.cmdAppliquerHistorique.SetText = "Visualiser"
        Me.cmdAppliquerHistorique.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquerHistorique.TabIndex = 5
        '
        'grdCompteHisto
        '
        Me.grdCompteHisto.AfficheAjoutPanier = False
        Me.grdCompteHisto.AfficheExpand = False
        Me.grdCompteHisto.AfficheExportExcel = False
        Me.grdCompteHisto.AfficheNbLigne = False
        Me.grdCompteHisto.AfficheNbSelect = False
        Me.grdCompteHisto.AfficheRecherche = False
        Me.grdCompteHisto.Appli = VELRELIA.Global.Appli.Bail
        Me.grdCompteHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompteHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompteHisto.CheckBoxOnColumnHeaderGrid = False
        Me.grdCompteHisto.DataSource = Nothing
        Me.grdCompteHisto.Etab = 0
        Me.grdCompteHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        appearance17.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        appearance17.FontData.Name = "Tahoma"
        appearance17.FontData.SizeInPoints = 8.0!
        appearance17.ForeColor = System.Drawing.Color.WhiteSmoke
        appearance17.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdCompteHisto.HeaderAppearance = appearance17
        Me.grdCompteHisto.HeaderFontData = appearance17.FontData
        Me.grdCompteHisto.Location = New System.Drawing.Point(432, 48)
        Me.grdCompteHisto.MarqueeText = ""
        Me.grdCompteHisto.Name = "grdCompteHisto"
        Me.grdCompteHisto.Size = New System.Drawing.Size(288, 114)
        Me.grdCompteHisto.TabIndex = 4
        Me.grdCompteHisto.TextGrid = "Comptes remboursés"
        Me.grdCompteHisto.Valeur = ""
        Me.grdCompteHisto.ValeurArray = CType(resources.GetObject("grdCompteHisto.ValeurArray"), System.Collections.ArrayList)
        '
        'grdModePaiement
        '
        Me.grdModePaiement.AfficheAjoutPanier = False
        Me.grdModePaiement.AfficheExpand = False
        Me.grdModePaiement.AfficheExportExcel = False
        Me.grdModePaiement.AfficheNbLigne = False
        Me.grdModePaiement.AfficheNbSelect = False
        Me.grdModePaiement.AfficheRecherche = False
        Me.grdModePaiement.Appli = VELRELIA.Global.Appli.Bail
        Me.grdModePaiement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdModePaiement.BackColor = System.Drawing.SystemColors.Control
        Me.grdModePaiement.CheckBoxOnColumnHeaderGrid = False
        Me.grdModePaiement.DataSource = Nothing
        Me.grdModePaiement.Etab = 0
        Me.grdModePaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        appearance18.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        appearance18.FontData.Name = "Tahoma"
        appearance18.FontData.SizeInPoints = 8.0!
        appearance18.ForeColor = System.Drawing.Color.WhiteSmoke
        appearance18.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdModePaiement.HeaderAppearance = appearance18
        Me.grdModePaiement.HeaderFontData = appearance18.FontData
        Me.grdModePaiement.Location = New System.Drawing.Point(208, 48)
        Me.grdModePaiement.MarqueeText = ""
        Me.grdModePaiement.Name = "grdModePaiement"
        Me.grdModePaiement.Size = New System.Drawing.Size(208, 114)
        Me.grdModePaiement.TabIndex = 3
        Me.grdModePaiement.TextGrid = ""
        Me.grdModePaiement.Valeur = ""
        Me.grdModePaiement.ValeurArray = CType(resources.GetObject("grdModePaiement.ValeurArray"), System.Collections.ArrayList)
        '
        'grpCritere
        '
        Me.grpCritere.BackColor = System.Drawing.Color.Transparent
        Me.grpCritere.Controls.Add(Me.tsPeriode)
        Me.grpCritere.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCritere.Location = New System.Drawing.Point(6, 39)
        Me.grpCritere.Name = "grpCritere"
        Me.grpCritere.Size = New System.Drawing.Size(184, 123)
        Me.grpCritere.TabIndex = 2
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
        'grdHoteHisto
        '
        Me.grdHoteHisto.ActiveCell = Nothing
        Me.grdHoteHisto.ActiveRow = Nothing
        Me.grdHoteHisto.AfficheAjoutPanier = False
        Me.grdHoteHisto.AfficheAucuneDonnee = True
        Me.grdHoteHisto.AfficheExpand = False
        Me.grdHoteHisto.AfficheExportExcel = True
        Me.grdHoteHisto.AfficheExportMail = False
        Me.grdHoteHisto.AfficheImprimer = True
        Me.grdHoteHisto.AfficheLigneActive = False
        Me.grdHoteHisto.AfficheNbLigne = True
        Me.grdHoteHisto.AfficheNbSelect = False
        Me.grdHoteHisto.AfficheRecherche = True
        Me.grdHoteHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHoteHisto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHoteHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdHoteHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHoteHisto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHoteHisto.ColonneSelect = Nothing
        Me.grdHoteHisto.ColToSearch = Nothing
        Me.grdHoteHisto.ColumnsSortedByValue = CType(resources.GetObject("grdHoteHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteHisto.CreationFilter = Nothing
        Me.grdHoteHisto.DataErrorCellAppearance = appearance19
        Me.grdHoteHisto.DataSource = Nothing
        Me.grdHoteHisto.DefaultRowHeight = -1
        Me.grdHoteHisto.ExpandDetail = True
        Me.grdHoteHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHoteHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHoteHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHoteHisto.LigneActive = 0
        Me.grdHoteHisto.Location = New System.Drawing.Point(6, 174)
        Me.grdHoteHisto.MarqueeText = ""
        Me.grdHoteHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.grdHoteHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SeulementUneLigneExpand
        Me.grdHoteHisto.Name = "grdHoteHisto"
        Me.grdHoteHisto.NbSelect = 0
        Me.grdHoteHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteHisto.RowSelectorWidth = 0
        Me.grdHoteHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHoteHisto.RowSpacingBefore = -1
        Me.grdHoteHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteHisto.Size = New System.Drawing.Size(854, 346)
        Me.grdHoteHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteHisto.TabIndex = 6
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
        Me.lblTitreHistorique.Location = New System.Drawing.Point(10, 9)
        Me.lblTitreHistorique.Name = "lblTitreHistorique"
        Me.lblTitreHistorique.Size = New System.Drawing.Size(348, 24)
        Me.lblTitreHistorique.TabIndex = 0
        Me.lblTitreHistorique.Text = "Historique des remboursements"
        '
        'BoutonsSupprimerRemb
        '
        Me.BoutonsSupprimerRemb.Ajout = False
        Me.BoutonsSupprimerRemb.AjoutEnabled = True
        Me.BoutonsSupprimerRemb.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsSupprimerRemb.Cancel = False
        Me.BoutonsSupprimerRemb.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSupprimerRemb.Location = New System.Drawing.Point(783, 131)
        Me.BoutonsSupprimerRemb.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.BoutonsSupprimerRemb.Modification = False
        Me.BoutonsSupprimerRemb.ModificationEnabled = True
        Me.BoutonsSupprimerRemb.Name = "BoutonsSupprimerRemb"
        Me.BoutonsSupprimerRemb.Size = New System.Drawing.Size(77, 42)
        Me.BoutonsSupprimerRemb.Suppression = True
        Me.BoutonsSupprimerRemb.SuppressionEnabled = True
        Me.BoutonsSupprimerRemb.TabIndex = 8
        Me.BoutonsSupprimerRemb.TextAjouter = "Ajouter"
        Me.BoutonsSupprimerRemb.TextAnnuler = "Annuler"
        Me.BoutonsSupprimerRemb.TextModifier = "Modifier"
        Me.BoutonsSupprimerRemb.TextSupprimer = "Supprimer"
        '
        'tabPageDiskTG
        '
        Me.tabPageDiskTG.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageDiskTG.Controls.Add(Me.UltraGroupBox1)
        Me.tabPageDiskTG.Controls.Add(Me.txtDetailAttente)
        Me.tabPageDiskTG.Controls.Add(Me.lblTitreDetailAttente)
        Me.tabPageDiskTG.Controls.Add(Me.cmdValiderDiskTG)
        Me.tabPageDiskTG.Controls.Add(Me.pnlDiskTGDateComp)
        Me.tabPageDiskTG.Controls.Add(Me.cmdRegenererDiskTG)
        Me.tabPageDiskTG.Controls.Add(Me.cboEtabDiskTG)
        Me.tabPageDiskTG.Controls.Add(Me.lblTitreDiskTG)
        Me.tabPageDiskTG.Controls.Add(Me.grdDiskTG)
        Me.tabPageDiskTG.Controls.Add(Me.BoutonsSupprimerDiskTG)
        Me.tabPageDiskTG.Location = New System.Drawing.Point(2, 34)
        Me.tabPageDiskTG.Name = "tabPageDiskTG"
        Me.tabPageDiskTG.Size = New System.Drawing.Size(988, 543)
        '
        'UltraPictureBox1
        '
        appearance24.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = appearance24
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(15, 34)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(25, 26)
        Me.UltraPictureBox1.TabIndex = 191
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(6, 45)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(389, 81)
        Me.UltraGroupBox1.TabIndex = 190
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(359, 57)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'txtDetailAttente
        '
        appearance20.BackColor = System.Drawing.SystemColors.Window
        appearance20.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance20.ForeColor = System.Drawing.SystemColors.WindowText
        appearance20.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDetailAttente.Appearance = appearance20
        Me.txtDetailAttente.BackColor = System.Drawing.SystemColors.Window
        Me.txtDetailAttente.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetailAttente.Location = New System.Drawing.Point(573, 104)
        Me.txtDetailAttente.MaxLength = 50
        Me.txtDetailAttente.Name = "txtDetailAttente"
        Me.txtDetailAttente.Size = New System.Drawing.Size(192, 22)
        Me.txtDetailAttente.TabIndex = 189
        '
        'lblTitreDetailAttente
        '
        appearance21.ForeColor = System.Drawing.Color.Black
        appearance21.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        appearance21.TextHAlignAsString = "Left"
        appearance21.TextVAlignAsString = "Middle"
        Me.lblTitreDetailAttente.Appearance = appearance21
        Me.lblTitreDetailAttente.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDetailAttente.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDetailAttente.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDetailAttente.Location = New System.Drawing.Point(414, 107)
        Me.lblTitreDetailAttente.Name = "lblTitreDetailAttente"
        Me.lblTitreDetailAttente.Size = New System.Drawing.Size(153, 16)
        Me.lblTitreDetailAttente.TabIndex = 188
        Me.lblTitreDetailAttente.Text = "Libellé du remboursement"
        '
        'cmdValiderDiskTG
        '
        Me.cmdValiderDiskTG.Image = CType(resources.GetObject("cmdValiderDiskTG.Image"), System.Drawing.Image)
        Me.cmdValiderDiskTG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdValiderDiskTG.Location = New System.Drawing.Point(779, 132)
        Me.cmdValiderDiskTG.Name = "cmdValiderDiskTG"
        Me.cmdValiderDiskTG.Size = New System.Drawing.Size(77, 27)
        Me.cmdValiderDiskTG.TabIndex = 3
        Me.cmdValiderDiskTG.Text = "Valider"
        Me.cmdValiderDiskTG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdValiderDiskTG.UseVisualStyleBackColor = True
        '
        'pnlDiskTGDateComp
        '
        Me.pnlDiskTGDateComp.Controls.Add(Me.lblDiskTGDateComp)
        Me.pnlDiskTGDateComp.Controls.Add(Me.lblTitreDiskTGDateComp)
        Me.pnlDiskTGDateComp.Location = New System.Drawing.Point(526, 62)
        Me.pnlDiskTGDateComp.Name = "pnlDiskTGDateComp"
        Me.pnlDiskTGDateComp.Size = New System.Drawing.Size(240, 34)
        Me.pnlDiskTGDateComp.TabIndex = 0
        '
        'lblDiskTGDateComp
        '
        Me.lblDiskTGDateComp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiskTGDateComp.Location = New System.Drawing.Point(147, 8)
        Me.lblDiskTGDateComp.Name = "lblDiskTGDateComp"
        Me.lblDiskTGDateComp.Size = New System.Drawing.Size(90, 21)
        Me.lblDiskTGDateComp.TabIndex = 0
        Me.lblDiskTGDateComp.Text = "13/03/2007"
        Me.lblDiskTGDateComp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitreDiskTGDateComp
        '
        Me.lblTitreDiskTGDateComp.AutoSize = True
        Me.lblTitreDiskTGDateComp.Location = New System.Drawing.Point(5, 11)
        Me.lblTitreDiskTGDateComp.Name = "lblTitreDiskTGDateComp"
        Me.lblTitreDiskTGDateComp.Size = New System.Drawing.Size(135, 13)
        Me.lblTitreDiskTGDateComp.TabIndex = 0
        Me.lblTitreDiskTGDateComp.Text = "Date de compensation"
        '
        'cmdRegenererDiskTG
        '
        Me.cmdRegenererDiskTG.Image = CType(resources.GetObject("cmdRegenererDiskTG.Image"), System.Drawing.Image)
        Me.cmdRegenererDiskTG.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRegenererDiskTG.Location = New System.Drawing.Point(779, 452)
        Me.cmdRegenererDiskTG.Name = "cmdRegenererDiskTG"
        Me.cmdRegenererDiskTG.Size = New System.Drawing.Size(77, 66)
        Me.cmdRegenererDiskTG.TabIndex = 5
        Me.cmdRegenererDiskTG.Text = "Regénérer Fichier Trésor"
        Me.cmdRegenererDiskTG.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRegenererDiskTG.UseVisualStyleBackColor = True
        '
        'cboEtabDiskTG
        '
        Me.cboEtabDiskTG.ActiveRow = Nothing
        Me.cboEtabDiskTG.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabDiskTG.ConfigCommune = False
        Me.cboEtabDiskTG.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabDiskTG.Location = New System.Drawing.Point(457, 11)
        Me.cboEtabDiskTG.Name = "cboEtabDiskTG"
        Me.cboEtabDiskTG.SelectedRow = Nothing
        Me.cboEtabDiskTG.Size = New System.Drawing.Size(308, 23)
        Me.cboEtabDiskTG.TabIndex = 1
        Me.cboEtabDiskTG.ToujoursVisible = False
        Me.cboEtabDiskTG.Value = Nothing
        '
        'lblTitreDiskTG
        '
        Me.lblTitreDiskTG.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDiskTG.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreDiskTG.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDiskTG.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreDiskTG.Name = "lblTitreDiskTG"
        Me.lblTitreDiskTG.Size = New System.Drawing.Size(441, 24)
        Me.lblTitreDiskTG.TabIndex = 0
        Me.lblTitreDiskTG.Text = "Remboursements en attente de validation"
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
        Me.grdDiskTG.AfficheRecherche = False
        Me.grdDiskTG.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdDiskTG.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdDiskTG.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdDiskTG.BackColor = System.Drawing.SystemColors.Control
        Me.grdDiskTG.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdDiskTG.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdDiskTG.ColonneSelect = Nothing
        Me.grdDiskTG.ColToSearch = Nothing
        Me.grdDiskTG.ColumnsSortedByValue = CType(resources.GetObject("grdDiskTG.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdDiskTG.CreationFilter = Nothing
        Me.grdDiskTG.DataErrorCellAppearance = appearance25
        Me.grdDiskTG.DataSource = Nothing
        Me.grdDiskTG.DefaultRowHeight = -1
        Me.grdDiskTG.ExpandDetail = True
        Me.grdDiskTG.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdDiskTG.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdDiskTG.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDiskTG.LigneActive = 0
        Me.grdDiskTG.Location = New System.Drawing.Point(6, 132)
        Me.grdDiskTG.MarqueeText = ""
        Me.grdDiskTG.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.grdDiskTG.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SeulementUneLigneExpand
        Me.grdDiskTG.Name = "grdDiskTG"
        Me.grdDiskTG.NbSelect = 0
        Me.grdDiskTG.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdDiskTG.RowSelectorWidth = 0
        Me.grdDiskTG.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdDiskTG.RowSpacingBefore = -1
        Me.grdDiskTG.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdDiskTG.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdDiskTG.Size = New System.Drawing.Size(759, 386)
        Me.grdDiskTG.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdDiskTG.TabIndex = 2
        Me.grdDiskTG.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdDiskTG.Text = "Liste des remboursements"
        Me.grdDiskTG.ToolTipText = ""
        Me.grdDiskTG.UnSelectRow = True
        Me.grdDiskTG.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsSupprimerDiskTG
        '
        Me.BoutonsSupprimerDiskTG.Ajout = False
        Me.BoutonsSupprimerDiskTG.AjoutEnabled = True
        Me.BoutonsSupprimerDiskTG.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsSupprimerDiskTG.Cancel = False
        Me.BoutonsSupprimerDiskTG.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSupprimerDiskTG.Location = New System.Drawing.Point(779, 165)
        Me.BoutonsSupprimerDiskTG.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Classique
        Me.BoutonsSupprimerDiskTG.Modification = False
        Me.BoutonsSupprimerDiskTG.ModificationEnabled = True
        Me.BoutonsSupprimerDiskTG.Name = "BoutonsSupprimerDiskTG"
        Me.BoutonsSupprimerDiskTG.Size = New System.Drawing.Size(77, 42)
        Me.BoutonsSupprimerDiskTG.Suppression = True
        Me.BoutonsSupprimerDiskTG.SuppressionEnabled = True
        Me.BoutonsSupprimerDiskTG.TabIndex = 4
        Me.BoutonsSupprimerDiskTG.TextAjouter = "Ajouter"
        Me.BoutonsSupprimerDiskTG.TextAnnuler = "Annuler"
        Me.BoutonsSupprimerDiskTG.TextModifier = "Modifier"
        Me.BoutonsSupprimerDiskTG.TextSupprimer = "Supprimer"
        '
        'tabBail
        '
        appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabBail.Appearance = appearance15
        Me.tabBail.BackColorInternal = System.Drawing.Color.WhiteSmoke
        appearance22.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabBail.ClientAreaAppearance = appearance22
        Me.tabBail.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabBail.Controls.Add(Me.tabPageConfig)
        Me.tabBail.Controls.Add(Me.tabPageEdition)
        Me.tabBail.Controls.Add(Me.tabPageAffectation)
        Me.tabBail.Controls.Add(Me.tabPageRemboursement)
        Me.tabBail.Controls.Add(Me.tabPageDiskTG)
        Me.tabBail.Controls.Add(Me.tabPageHistorique)
        Me.tabBail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabBail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabBail.Location = New System.Drawing.Point(0, 0)
        Me.tabBail.MinTabWidth = 120
        Me.tabBail.Name = "tabBail"
        appearance23.BackColor = System.Drawing.Color.White
        appearance23.BackColor2 = System.Drawing.Color.MediumAquamarine
        appearance23.FontData.BoldAsString = "True"
        appearance23.FontData.Name = "Trebuchet MS"
        appearance23.FontData.SizeInPoints = 10.0!
        Me.tabBail.SelectedTabAppearance = appearance23
        Me.tabBail.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabBail.Size = New System.Drawing.Size(992, 579)
        Me.tabBail.TabIndex = 0
        UltraTab1.Key = "Edition"
        UltraTab1.TabPage = Me.tabPageEdition
        UltraTab1.Text = "Editions"
        UltraTab2.Key = "Configuration"
        UltraTab2.TabPage = Me.tabPageConfig
        UltraTab2.Text = "Configuration"
        UltraTab3.Key = "Affectations"
        UltraTab3.TabPage = Me.tabPageAffectation
        UltraTab3.Text = "Affectations"
        UltraTab4.Key = "Remboursements"
        UltraTab4.TabPage = Me.tabPageRemboursement
        UltraTab4.Text = "Remboursements"
        UltraTab5.Key = "Historique"
        UltraTab5.TabPage = Me.tabPageHistorique
        UltraTab5.Text = "Historique Remboursements"
        UltraTab6.Key = "DiskTG"
        UltraTab6.TabPage = Me.tabPageDiskTG
        UltraTab6.Text = "Remboursements en attente"
        Me.tabBail.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6})
        Me.tabBail.TabSize = New System.Drawing.Size(0, 30)
        Me.tabBail.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(988, 543)
        '
        'frmBail
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1000, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmBail"
        Me.Text = "Gestion des baux"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.grpEditionPeriode.ResumeLayout(False)
        Me.grpImprimante.ResumeLayout(False)
        Me.tabPageConfig.ResumeLayout(False)
        Me.tabPageAffectation.ResumeLayout(False)
        Me.tabPageAffectation.PerformLayout()
        CType(Me.cboBailAffecte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageRemboursement.ResumeLayout(False)
        Me.tabPageRemboursement.PerformLayout()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalRemboursement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageHistorique.ResumeLayout(False)
        Me.grpCritere.ResumeLayout(False)
        Me.tabPageDiskTG.ResumeLayout(False)
        Me.tabPageDiskTG.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.txtDetailAttente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDiskTGDateComp.ResumeLayout(False)
        Me.pnlDiskTGDateComp.PerformLayout()
        CType(Me.tabBail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
