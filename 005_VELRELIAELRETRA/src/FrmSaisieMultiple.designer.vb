Partial Class frmSaisieMultiple
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaisieMultiple))
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.grpPeriodeHisto = New System.Windows.Forms.GroupBox()
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode()
        Me.grpSelectionHisto = New System.Windows.Forms.GroupBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboHistoType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreHistoPeriode = New Infragistics.Win.Misc.UltraLabel()
        Me.cboHistoPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode()
        Me.grdHisto = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblTitreHisto = New Infragistics.Win.Misc.UltraLabel()
        Me.BoutonsHisto = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageMulti = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.filterMulti = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.grpCreanceFiltree = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdCreanceFiltreeAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.grdCreanceFiltree = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpCreanceSelectionnee = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grdCreanceSelectionnee = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpMultiRetirer = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdUnselect = New Infragistics.Win.Misc.UltraButton()
        Me.cmdUnselectAll = New Infragistics.Win.Misc.UltraButton()
        Me.grpMultiAjouter = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdSelectAll = New Infragistics.Win.Misc.UltraButton()
        Me.cmdSelect = New Infragistics.Win.Misc.UltraButton()
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.grpMultiAction = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdMultiInfosFoyer = New Infragistics.Win.Misc.UltraButton()
        Me.cmdMultiRO = New Infragistics.Win.Misc.UltraButton()
        Me.cmdMultiAide = New Infragistics.Win.Misc.UltraButton()
        Me.cmdMultiEncaiss = New Infragistics.Win.Misc.UltraButton()
        Me.cmdMultiBourse = New Infragistics.Win.Misc.UltraButton()
        Me.cmdMultiReaffect = New Infragistics.Win.Misc.UltraButton()
        Me.cboFiltrePeriode = New VELRELIA.ControlsLook.TS_ComboPeriode()
        Me.lblTitreMulti = New Infragistics.Win.Misc.UltraLabel()
        Me.tabSaisieMultiple = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabFondsSociaux = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TS_TabControl1 = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlForm.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpPeriodeHisto.SuspendLayout()
        Me.grpSelectionHisto.SuspendLayout()
        CType(Me.cboHistoType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageMulti.SuspendLayout()
        CType(Me.grpCreanceFiltree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCreanceFiltree.SuspendLayout()
        CType(Me.grpCreanceSelectionnee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCreanceSelectionnee.SuspendLayout()
        CType(Me.grpMultiRetirer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMultiRetirer.SuspendLayout()
        CType(Me.grpMultiAjouter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMultiAjouter.SuspendLayout()
        CType(Me.grpMultiAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMultiAction.SuspendLayout()
        CType(Me.tabSaisieMultiple, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSaisieMultiple.SuspendLayout()
        CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabSaisieMultiple)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 581)
        Me.pnlForm.Controls.SetChildIndex(Me.tabSaisieMultiple, 0)
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHistorique.Controls.Add(Me.grpPeriodeHisto)
        Me.tabPageHistorique.Controls.Add(Me.grpSelectionHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdHisto)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(1002, 545)
        '
        'cmdHistoAppliquer
        '
        Me.cmdHistoAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoAppliquer.Location = New System.Drawing.Point(9, 138)
        Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
        Me.cmdHistoAppliquer.SetText = "Visualiser"
        Me.cmdHistoAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdHistoAppliquer.TabIndex = 31
        '
        'grpPeriodeHisto
        '
        Me.grpPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeHisto.Controls.Add(Me.tsPeriodeHisto)
        Me.grpPeriodeHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpPeriodeHisto.Location = New System.Drawing.Point(10, 44)
        Me.grpPeriodeHisto.Name = "grpPeriodeHisto"
        Me.grpPeriodeHisto.Size = New System.Drawing.Size(155, 94)
        Me.grpPeriodeHisto.TabIndex = 29
        Me.grpPeriodeHisto.TabStop = False
        Me.grpPeriodeHisto.Text = "Période"
        '
        'tsPeriodeHisto
        '
        Me.tsPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeHisto.HeureVisible = False
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(11, 15)
        Me.tsPeriodeHisto.MonthPeriode = False
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(139, 76)
        Me.tsPeriodeHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Verticale
        Me.tsPeriodeHisto.TabIndex = 1
        '
        'grpSelectionHisto
        '
        Me.grpSelectionHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpSelectionHisto.Controls.Add(Me.UltraLabel1)
        Me.grpSelectionHisto.Controls.Add(Me.cboHistoType)
        Me.grpSelectionHisto.Controls.Add(Me.lblTitreHistoPeriode)
        Me.grpSelectionHisto.Controls.Add(Me.cboHistoPeriode)
        Me.grpSelectionHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpSelectionHisto.Location = New System.Drawing.Point(171, 44)
        Me.grpSelectionHisto.Name = "grpSelectionHisto"
        Me.grpSelectionHisto.Size = New System.Drawing.Size(402, 94)
        Me.grpSelectionHisto.TabIndex = 30
        Me.grpSelectionHisto.TabStop = False
        Me.grpSelectionHisto.Text = "Sélection"
        '
        'UltraLabel1
        '
        Appearance47.ForeColor = System.Drawing.Color.Black
        Appearance47.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel1.Appearance = Appearance47
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 25)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(85, 15)
        Me.UltraLabel1.TabIndex = 65
        Me.UltraLabel1.Text = "Type de saisie"
        '
        'cboHistoType
        '
        Me.cboHistoType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboHistoType.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboHistoType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboHistoType.Location = New System.Drawing.Point(106, 20)
        Me.cboHistoType.Name = "cboHistoType"
        Me.cboHistoType.Size = New System.Drawing.Size(285, 23)
        Me.cboHistoType.TabIndex = 32
        '
        'lblTitreHistoPeriode
        '
        Appearance48.ForeColor = System.Drawing.Color.Black
        Appearance48.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreHistoPeriode.Appearance = Appearance48
        Me.lblTitreHistoPeriode.AutoSize = True
        Me.lblTitreHistoPeriode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreHistoPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreHistoPeriode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHistoPeriode.Location = New System.Drawing.Point(6, 54)
        Me.lblTitreHistoPeriode.Name = "lblTitreHistoPeriode"
        Me.lblTitreHistoPeriode.Size = New System.Drawing.Size(94, 15)
        Me.lblTitreHistoPeriode.TabIndex = 64
        Me.lblTitreHistoPeriode.Text = "Période scolaire"
        '
        'cboHistoPeriode
        '
        Me.cboHistoPeriode.ActiveRow = Nothing
        Me.cboHistoPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboHistoPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboHistoPeriode.Location = New System.Drawing.Point(106, 49)
        Me.cboHistoPeriode.Name = "cboHistoPeriode"
        Me.cboHistoPeriode.SelectedRow = Nothing
        Me.cboHistoPeriode.Size = New System.Drawing.Size(285, 23)
        Me.cboHistoPeriode.TabIndex = 63
        Me.cboHistoPeriode.Value = Nothing
        '
        'grdHisto
        '
        Me.grdHisto.ActiveCell = Nothing
        Me.grdHisto.ActiveRow = Nothing
        Me.grdHisto.AfficheAjoutPanier = False
        Me.grdHisto.AfficheAucuneDonnee = True
        Me.grdHisto.AfficheExpand = False
        Me.grdHisto.AfficheExportExcel = False
        Me.grdHisto.AfficheExportMail = False
        Me.grdHisto.AfficheImprimer = False
        Me.grdHisto.AfficheLigneActive = False
        Me.grdHisto.AfficheNbLigne = True
        Me.grdHisto.AfficheNbSelect = False
        Me.grdHisto.AfficheRecherche = False
        Me.grdHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHisto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHisto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHisto.ColonneSelect = Nothing
        Me.grdHisto.ColToSearch = Nothing
        Me.grdHisto.ColumnsSortedByValue = CType(resources.GetObject("grdHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHisto.CreationFilter = Nothing
        Me.grdHisto.DataErrorCellAppearance = Appearance49
        Me.grdHisto.DataSource = Nothing
        Me.grdHisto.DefaultRowHeight = -1
        Me.grdHisto.ExpandDetail = True
        Me.grdHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHisto.LigneActive = 0
        Me.grdHisto.Location = New System.Drawing.Point(10, 144)
        Me.grdHisto.MarqueeText = ""
        Me.grdHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.[Default]
        Me.grdHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Ligne
        Me.grdHisto.Name = "grdHisto"
        Me.grdHisto.NbSelect = 0
        Me.grdHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHisto.RowSelectorWidth = 0
        Me.grdHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHisto.RowSpacingBefore = -1
        Me.grdHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHisto.Size = New System.Drawing.Size(898, 388)
        Me.grdHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHisto.TabIndex = 26
        Me.grdHisto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHisto.ToolTipText = ""
        Me.grdHisto.UnSelectRow = True
        Me.grdHisto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 14)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(335, 24)
        Me.lblTitreHisto.TabIndex = 25
        Me.lblTitreHisto.Text = "Historique des saisies multiples"
        '
        'BoutonsHisto
        '
        Me.BoutonsHisto.Ajout = False
        Me.BoutonsHisto.AjoutEnabled = False
        Me.BoutonsHisto.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHisto.Cancel = False
        Me.BoutonsHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHisto.Location = New System.Drawing.Point(916, 137)
        Me.BoutonsHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.[Default]
        Me.BoutonsHisto.Modification = False
        Me.BoutonsHisto.ModificationEnabled = False
        Me.BoutonsHisto.Name = "BoutonsHisto"
        Me.BoutonsHisto.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsHisto.Suppression = True
        Me.BoutonsHisto.SuppressionEnabled = True
        Me.BoutonsHisto.TabIndex = 27
        Me.BoutonsHisto.TextAjouter = "Ajouter"
        Me.BoutonsHisto.TextAnnuler = "Annuler"
        Me.BoutonsHisto.TextModifier = "Modifier"
        Me.BoutonsHisto.TextSupprimer = "Supprimer"
        '
        'tabPageMulti
        '
        Me.tabPageMulti.Controls.Add(Me.filterMulti)
        Me.tabPageMulti.Controls.Add(Me.grpCreanceFiltree)
        Me.tabPageMulti.Controls.Add(Me.grpCreanceSelectionnee)
        Me.tabPageMulti.Controls.Add(Me.grpMultiRetirer)
        Me.tabPageMulti.Controls.Add(Me.grpMultiAjouter)
        Me.tabPageMulti.Controls.Add(Me.cboImprimante)
        Me.tabPageMulti.Controls.Add(Me.cmdImprimer)
        Me.tabPageMulti.Controls.Add(Me.grpMultiAction)
        Me.tabPageMulti.Controls.Add(Me.cboFiltrePeriode)
        Me.tabPageMulti.Controls.Add(Me.lblTitreMulti)
        Me.tabPageMulti.Location = New System.Drawing.Point(2, 34)
        Me.tabPageMulti.Name = "tabPageMulti"
        Me.tabPageMulti.Size = New System.Drawing.Size(1002, 545)
        '
        'filterMulti
        '
        Me.filterMulti.Appli = VELRELIA.Global.Appli.Definition
        Me.filterMulti.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.filterMulti.Checked = False
        Me.filterMulti.DateDebut = New Date(CType(0, Long))
        Me.filterMulti.DateFin = New Date(CType(0, Long))
        Me.filterMulti.Detail = True
        Me.filterMulti.Etab_Id = 0
        Me.filterMulti.FicheBloque = False
        Me.filterMulti.FicheCache = False
        Me.filterMulti.FicheSupprime = False
        Me.filterMulti.Fichier = Nothing
        Me.filterMulti.FiltreBorne = False
        Me.filterMulti.FiltreFicheBloque = False
        Me.filterMulti.FiltreFicheCache = False
        Me.filterMulti.FiltreFicheSupprime = False
        Me.filterMulti.FiltreHistorique = False
        Me.filterMulti.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterMulti.Location = New System.Drawing.Point(635, 40)
        Me.filterMulti.Name = "filterMulti"
        Me.filterMulti.Size = New System.Drawing.Size(145, 25)
        Me.filterMulti.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterMulti.TabIndex = 45
        Me.filterMulti.WhereValue = ""
        '
        'grpCreanceFiltree
        '
        Me.grpCreanceFiltree.Controls.Add(Me.cmdCreanceFiltreeAppliquer)
        Me.grpCreanceFiltree.Controls.Add(Me.grdCreanceFiltree)
        Me.grpCreanceFiltree.Location = New System.Drawing.Point(10, 46)
        Me.grpCreanceFiltree.Name = "grpCreanceFiltree"
        Me.grpCreanceFiltree.Size = New System.Drawing.Size(776, 245)
        Me.grpCreanceFiltree.TabIndex = 58
        Me.grpCreanceFiltree.Text = "Liste des créances disponibles"
        '
        'cmdCreanceFiltreeAppliquer
        '
        Me.cmdCreanceFiltreeAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdCreanceFiltreeAppliquer.Location = New System.Drawing.Point(10, 13)
        Me.cmdCreanceFiltreeAppliquer.Name = "cmdCreanceFiltreeAppliquer"
        Me.cmdCreanceFiltreeAppliquer.SetText = "Visualiser"
        Me.cmdCreanceFiltreeAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdCreanceFiltreeAppliquer.TabIndex = 57
        '
        'grdCreanceFiltree
        '
        Me.grdCreanceFiltree.ActiveCell = Nothing
        Me.grdCreanceFiltree.ActiveRow = Nothing
        Me.grdCreanceFiltree.AfficheAjoutPanier = False
        Me.grdCreanceFiltree.AfficheAucuneDonnee = False
        Me.grdCreanceFiltree.AfficheExpand = False
        Me.grdCreanceFiltree.AfficheExportExcel = False
        Me.grdCreanceFiltree.AfficheExportMail = False
        Me.grdCreanceFiltree.AfficheImprimer = False
        Me.grdCreanceFiltree.AfficheLigneActive = False
        Me.grdCreanceFiltree.AfficheNbLigne = True
        Me.grdCreanceFiltree.AfficheNbSelect = False
        Me.grdCreanceFiltree.AfficheRecherche = False
        Me.grdCreanceFiltree.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCreanceFiltree.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCreanceFiltree.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdCreanceFiltree.BackColor = System.Drawing.SystemColors.Control
        Me.grdCreanceFiltree.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCreanceFiltree.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCreanceFiltree.ColonneSelect = Nothing
        Me.grdCreanceFiltree.ColToSearch = Nothing
        Me.grdCreanceFiltree.ColumnsSortedByValue = CType(resources.GetObject("grdCreanceFiltree.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCreanceFiltree.CreationFilter = Nothing
        Me.grdCreanceFiltree.DataErrorCellAppearance = Appearance50
        Me.grdCreanceFiltree.DataSource = Nothing
        Me.grdCreanceFiltree.DefaultRowHeight = -1
        Me.grdCreanceFiltree.ExpandDetail = True
        Me.grdCreanceFiltree.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCreanceFiltree.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCreanceFiltree.LigneActive = 0
        Me.grdCreanceFiltree.Location = New System.Drawing.Point(10, 20)
        Me.grdCreanceFiltree.MarqueeText = ""
        Me.grdCreanceFiltree.ModeEdit = VELRELIA.ControlsLook.ModeEdit.[Default]
        Me.grdCreanceFiltree.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Ligne
        Me.grdCreanceFiltree.Name = "grdCreanceFiltree"
        Me.grdCreanceFiltree.NbSelect = 0
        Me.grdCreanceFiltree.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCreanceFiltree.RowSelectorWidth = 0
        Me.grdCreanceFiltree.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCreanceFiltree.RowSpacingBefore = -1
        Me.grdCreanceFiltree.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdCreanceFiltree.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCreanceFiltree.Size = New System.Drawing.Size(756, 215)
        Me.grdCreanceFiltree.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCreanceFiltree.TabIndex = 21
        Me.grdCreanceFiltree.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCreanceFiltree.ToolTipText = ""
        Me.grdCreanceFiltree.UnSelectRow = True
        Me.grdCreanceFiltree.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpCreanceSelectionnee
        '
        Me.grpCreanceSelectionnee.Controls.Add(Me.grdCreanceSelectionnee)
        Me.grpCreanceSelectionnee.Location = New System.Drawing.Point(10, 297)
        Me.grpCreanceSelectionnee.Name = "grpCreanceSelectionnee"
        Me.grpCreanceSelectionnee.Size = New System.Drawing.Size(776, 245)
        Me.grpCreanceSelectionnee.TabIndex = 59
        Me.grpCreanceSelectionnee.Text = "Liste des créances sélectionnées"
        '
        'grdCreanceSelectionnee
        '
        Me.grdCreanceSelectionnee.ActiveCell = Nothing
        Me.grdCreanceSelectionnee.ActiveRow = Nothing
        Me.grdCreanceSelectionnee.AfficheAjoutPanier = False
        Me.grdCreanceSelectionnee.AfficheAucuneDonnee = False
        Me.grdCreanceSelectionnee.AfficheExpand = False
        Me.grdCreanceSelectionnee.AfficheExportExcel = False
        Me.grdCreanceSelectionnee.AfficheExportMail = False
        Me.grdCreanceSelectionnee.AfficheImprimer = False
        Me.grdCreanceSelectionnee.AfficheLigneActive = False
        Me.grdCreanceSelectionnee.AfficheNbLigne = True
        Me.grdCreanceSelectionnee.AfficheNbSelect = False
        Me.grdCreanceSelectionnee.AfficheRecherche = False
        Me.grdCreanceSelectionnee.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCreanceSelectionnee.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCreanceSelectionnee.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdCreanceSelectionnee.BackColor = System.Drawing.SystemColors.Control
        Me.grdCreanceSelectionnee.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCreanceSelectionnee.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCreanceSelectionnee.ColonneSelect = Nothing
        Me.grdCreanceSelectionnee.ColToSearch = Nothing
        Me.grdCreanceSelectionnee.ColumnsSortedByValue = CType(resources.GetObject("grdCreanceSelectionnee.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCreanceSelectionnee.CreationFilter = Nothing
        Me.grdCreanceSelectionnee.DataErrorCellAppearance = Appearance53
        Me.grdCreanceSelectionnee.DataSource = Nothing
        Me.grdCreanceSelectionnee.DefaultRowHeight = -1
        Me.grdCreanceSelectionnee.ExpandDetail = True
        Me.grdCreanceSelectionnee.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCreanceSelectionnee.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCreanceSelectionnee.LigneActive = 0
        Me.grdCreanceSelectionnee.Location = New System.Drawing.Point(10, 20)
        Me.grdCreanceSelectionnee.MarqueeText = ""
        Me.grdCreanceSelectionnee.ModeEdit = VELRELIA.ControlsLook.ModeEdit.[Default]
        Me.grdCreanceSelectionnee.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Ligne
        Me.grdCreanceSelectionnee.Name = "grdCreanceSelectionnee"
        Me.grdCreanceSelectionnee.NbSelect = 0
        Me.grdCreanceSelectionnee.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCreanceSelectionnee.RowSelectorWidth = 0
        Me.grdCreanceSelectionnee.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCreanceSelectionnee.RowSpacingBefore = -1
        Me.grdCreanceSelectionnee.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdCreanceSelectionnee.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCreanceSelectionnee.Size = New System.Drawing.Size(756, 215)
        Me.grdCreanceSelectionnee.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCreanceSelectionnee.TabIndex = 46
        Me.grdCreanceSelectionnee.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCreanceSelectionnee.ToolTipText = ""
        Me.grdCreanceSelectionnee.UnSelectRow = True
        Me.grdCreanceSelectionnee.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpMultiRetirer
        '
        Me.grpMultiRetirer.Controls.Add(Me.cmdUnselect)
        Me.grpMultiRetirer.Controls.Add(Me.cmdUnselectAll)
        Me.grpMultiRetirer.Location = New System.Drawing.Point(783, 305)
        Me.grpMultiRetirer.Name = "grpMultiRetirer"
        Me.grpMultiRetirer.Size = New System.Drawing.Size(49, 91)
        Me.grpMultiRetirer.TabIndex = 63
        '
        'cmdUnselect
        '
        Me.cmdUnselect.Location = New System.Drawing.Point(6, 8)
        Me.cmdUnselect.Name = "cmdUnselect"
        Me.cmdUnselect.Size = New System.Drawing.Size(36, 34)
        Me.cmdUnselect.TabIndex = 48
        Me.cmdUnselect.Tag = ""
        Me.cmdUnselect.Text = "<"
        '
        'cmdUnselectAll
        '
        Me.cmdUnselectAll.Location = New System.Drawing.Point(6, 48)
        Me.cmdUnselectAll.Name = "cmdUnselectAll"
        Me.cmdUnselectAll.Size = New System.Drawing.Size(36, 34)
        Me.cmdUnselectAll.TabIndex = 47
        Me.cmdUnselectAll.Tag = ""
        Me.cmdUnselectAll.Text = "<<"
        '
        'grpMultiAjouter
        '
        Me.grpMultiAjouter.Controls.Add(Me.cmdSelectAll)
        Me.grpMultiAjouter.Controls.Add(Me.cmdSelect)
        Me.grpMultiAjouter.Location = New System.Drawing.Point(783, 200)
        Me.grpMultiAjouter.Name = "grpMultiAjouter"
        Me.grpMultiAjouter.Size = New System.Drawing.Size(49, 91)
        Me.grpMultiAjouter.TabIndex = 62
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Location = New System.Drawing.Point(6, 8)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(36, 34)
        Me.cmdSelectAll.TabIndex = 50
        Me.cmdSelectAll.Tag = ""
        Me.cmdSelectAll.Text = ">>"
        '
        'cmdSelect
        '
        Me.cmdSelect.Location = New System.Drawing.Point(6, 48)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(36, 34)
        Me.cmdSelect.TabIndex = 49
        Me.cmdSelect.Tag = ""
        Me.cmdSelect.Text = ">"
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.SystemColors.Control
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(792, 468)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(195, 24)
        Me.cboImprimante.TabIndex = 61
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(909, 498)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimer.TabIndex = 60
        '
        'grpMultiAction
        '
        Me.grpMultiAction.Controls.Add(Me.cmdMultiInfosFoyer)
        Me.grpMultiAction.Controls.Add(Me.cmdMultiRO)
        Me.grpMultiAction.Controls.Add(Me.cmdMultiAide)
        Me.grpMultiAction.Controls.Add(Me.cmdMultiEncaiss)
        Me.grpMultiAction.Controls.Add(Me.cmdMultiBourse)
        Me.grpMultiAction.Controls.Add(Me.cmdMultiReaffect)
        Me.grpMultiAction.Location = New System.Drawing.Point(862, 46)
        Me.grpMultiAction.Name = "grpMultiAction"
        Me.grpMultiAction.Size = New System.Drawing.Size(131, 355)
        Me.grpMultiAction.TabIndex = 56
        Me.grpMultiAction.Text = "Choix de l'action"
        '
        'cmdMultiInfosFoyer
        '
        Me.cmdMultiInfosFoyer.Location = New System.Drawing.Point(9, 295)
        Me.cmdMultiInfosFoyer.Name = "cmdMultiInfosFoyer"
        Me.cmdMultiInfosFoyer.Size = New System.Drawing.Size(113, 49)
        Me.cmdMultiInfosFoyer.TabIndex = 64
        Me.cmdMultiInfosFoyer.Text = "Quotient familial OU Revenu fiscal et enfants à charge"
        '
        'cmdMultiRO
        '
        Me.cmdMultiRO.Location = New System.Drawing.Point(9, 20)
        Me.cmdMultiRO.Name = "cmdMultiRO"
        Me.cmdMultiRO.Size = New System.Drawing.Size(113, 49)
        Me.cmdMultiRO.TabIndex = 51
        Me.cmdMultiRO.Text = "Remise d'Ordre"
        '
        'cmdMultiAide
        '
        Me.cmdMultiAide.Location = New System.Drawing.Point(9, 240)
        Me.cmdMultiAide.Name = "cmdMultiAide"
        Me.cmdMultiAide.Size = New System.Drawing.Size(113, 49)
        Me.cmdMultiAide.TabIndex = 55
        Me.cmdMultiAide.Text = "Aide"
        '
        'cmdMultiEncaiss
        '
        Me.cmdMultiEncaiss.Location = New System.Drawing.Point(9, 75)
        Me.cmdMultiEncaiss.Name = "cmdMultiEncaiss"
        Me.cmdMultiEncaiss.Size = New System.Drawing.Size(113, 49)
        Me.cmdMultiEncaiss.TabIndex = 52
        Me.cmdMultiEncaiss.Text = "Encaissement"
        '
        'cmdMultiBourse
        '
        Me.cmdMultiBourse.Location = New System.Drawing.Point(9, 185)
        Me.cmdMultiBourse.Name = "cmdMultiBourse"
        Me.cmdMultiBourse.Size = New System.Drawing.Size(113, 49)
        Me.cmdMultiBourse.TabIndex = 54
        Me.cmdMultiBourse.Text = "Bourse"
        '
        'cmdMultiReaffect
        '
        Me.cmdMultiReaffect.Location = New System.Drawing.Point(9, 130)
        Me.cmdMultiReaffect.Name = "cmdMultiReaffect"
        Me.cmdMultiReaffect.Size = New System.Drawing.Size(113, 49)
        Me.cmdMultiReaffect.TabIndex = 53
        Me.cmdMultiReaffect.Text = "Réaffectation"
        '
        'cboFiltrePeriode
        '
        Me.cboFiltrePeriode.ActiveRow = Nothing
        Me.cboFiltrePeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboFiltrePeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboFiltrePeriode.Location = New System.Drawing.Point(326, 15)
        Me.cboFiltrePeriode.Name = "cboFiltrePeriode"
        Me.cboFiltrePeriode.SelectedRow = Nothing
        Me.cboFiltrePeriode.Size = New System.Drawing.Size(282, 23)
        Me.cboFiltrePeriode.TabIndex = 24
        Me.cboFiltrePeriode.Value = Nothing
        '
        'lblTitreMulti
        '
        Me.lblTitreMulti.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMulti.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreMulti.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMulti.Location = New System.Drawing.Point(10, 14)
        Me.lblTitreMulti.Name = "lblTitreMulti"
        Me.lblTitreMulti.Size = New System.Drawing.Size(310, 24)
        Me.lblTitreMulti.TabIndex = 20
        Me.lblTitreMulti.Text = "Assistant de saisies multiples"
        '
        'tabSaisieMultiple
        '
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabSaisieMultiple.Appearance = Appearance8
        Me.tabSaisieMultiple.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabSaisieMultiple.ClientAreaAppearance = Appearance10
        Me.tabSaisieMultiple.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tabSaisieMultiple.Controls.Add(Me.tabPageHistorique)
        Me.tabSaisieMultiple.Controls.Add(Me.tabPageMulti)
        Me.tabSaisieMultiple.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSaisieMultiple.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabSaisieMultiple.Location = New System.Drawing.Point(0, 0)
        Me.tabSaisieMultiple.MinTabWidth = 120
        Me.tabSaisieMultiple.Name = "tabSaisieMultiple"
        Appearance14.FontData.BoldAsString = "True"
        Me.tabSaisieMultiple.SelectedTabAppearance = Appearance14
        Me.tabSaisieMultiple.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tabSaisieMultiple.Size = New System.Drawing.Size(1006, 581)
        Me.tabSaisieMultiple.TabIndex = 3
        UltraTab9.Key = "Historique"
        UltraTab9.TabPage = Me.tabPageHistorique
        UltraTab9.Text = "Historique"
        UltraTab10.Key = "Multi"
        UltraTab10.TabPage = Me.tabPageMulti
        UltraTab10.Text = "Saisie Multiple"
        Me.tabSaisieMultiple.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab9, UltraTab10})
        Me.tabSaisieMultiple.TabSize = New System.Drawing.Size(0, 30)
        Me.tabSaisieMultiple.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(1002, 545)
        '
        'tabFondsSociaux
        '
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabFondsSociaux.Appearance = Appearance1
        Me.tabFondsSociaux.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabFondsSociaux.ClientAreaAppearance = Appearance4
        Me.tabFondsSociaux.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabFondsSociaux.Location = New System.Drawing.Point(0, 0)
        Me.tabFondsSociaux.Name = "tabFondsSociaux"
        Appearance5.BackColor = System.Drawing.Color.White
        Appearance5.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.FontData.Name = "Trebuchet MS"
        Appearance5.FontData.SizeInPoints = 10.0!
        Me.tabFondsSociaux.SelectedTabAppearance = Appearance5
        Me.tabFondsSociaux.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabFondsSociaux.Size = New System.Drawing.Size(200, 100)
        Me.tabFondsSociaux.TabIndex = 0
        Me.tabFondsSociaux.TabSize = New System.Drawing.Size(0, 30)
        Me.tabFondsSociaux.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(196, 77)
        '
        'TS_TabControl1
        '
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.TS_TabControl1.Appearance = Appearance2
        Me.TS_TabControl1.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.TS_TabControl1.ClientAreaAppearance = Appearance3
        Me.TS_TabControl1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.TS_TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TS_TabControl1.Name = "TS_TabControl1"
        Appearance52.BackColor = System.Drawing.Color.White
        Appearance52.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance52.FontData.BoldAsString = "True"
        Appearance52.FontData.Name = "Trebuchet MS"
        Appearance52.FontData.SizeInPoints = 10.0!
        Me.TS_TabControl1.SelectedTabAppearance = Appearance52
        Me.TS_TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.TS_TabControl1.Size = New System.Drawing.Size(200, 100)
        Me.TS_TabControl1.TabIndex = 0
        Me.TS_TabControl1.TabSize = New System.Drawing.Size(0, 30)
        Me.TS_TabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(196, 77)
        '
        'frmSaisieMultiple
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1014, 610)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmSaisieMultiple"
        Me.Text = "Saisies multiples"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        Me.grpPeriodeHisto.ResumeLayout(False)
        Me.grpSelectionHisto.ResumeLayout(False)
        Me.grpSelectionHisto.PerformLayout()
        CType(Me.cboHistoType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageMulti.ResumeLayout(False)
        CType(Me.grpCreanceFiltree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCreanceFiltree.ResumeLayout(False)
        CType(Me.grpCreanceSelectionnee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCreanceSelectionnee.ResumeLayout(False)
        CType(Me.grpMultiRetirer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMultiRetirer.ResumeLayout(False)
        CType(Me.grpMultiAjouter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMultiAjouter.ResumeLayout(False)
        CType(Me.grpMultiAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMultiAction.ResumeLayout(False)
        CType(Me.tabSaisieMultiple, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSaisieMultiple.ResumeLayout(False)
        CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
