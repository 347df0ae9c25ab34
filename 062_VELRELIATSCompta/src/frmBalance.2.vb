Imports Infragistics.Win.UltraWinEditors
Imports CrystalDecisions.CrystalReports.Engine
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports VELRELIA.Forms.Library
Imports VELRELIA.Forms
Imports VELRELIA.Library
Imports VELRELIA.DataClass
Partial Public Class frmBalance
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ResourceFinder As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBalance))
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.tabPageBalanceAction = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cboBalanceActionPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode()
        Me.chkBalanceActionMasquerColonneInutile = New System.Windows.Forms.CheckBox()
        Me.chkBalanceActionELRETRA = New System.Windows.Forms.CheckBox()
        Me.grdBalanceAction = New VELRELIA.ControlsLook.TS_Grid()
        Me.tabPageBalanceJour = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grdBalanceJour = New VELRELIA.ControlsLook.TS_Grid()
        Me.tabPageBalanceCumule = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grdBalanceCumul = New VELRELIA.ControlsLook.TS_Grid()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grdBalanceConso = New VELRELIA.ControlsLook.TS_Grid()
        Me.tabPageBalanceGenerale = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpEdition = New System.Windows.Forms.GroupBox()
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.tabBalanceGenerale = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.grpTotalSolde = New System.Windows.Forms.GroupBox()
        Me.txtTotalSoldeDebit = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreTotalSoldeDebit = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreTotalSoldeCredit = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTotalSoldeCredit = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.grpTotalMouvement = New System.Windows.Forms.GroupBox()
        Me.txtTotalMouvementDebit = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTotalMouvementCredit = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreTotalMouvementCredit = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreTotalMouvementDebit = New Infragistics.Win.Misc.UltraLabel()
        Me.grpImprimer = New System.Windows.Forms.GroupBox()
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.spnNumBfm = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblTitreNumBe = New System.Windows.Forms.Label()
        Me.cmdEditerRTFVisa = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.SelectPrinter = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.grpPeriode = New System.Windows.Forms.GroupBox()
        Me.tsPeriodeBalance = New VELRELIA.ControlsLook.TS_Periode()
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.lblTitreBalanceGenerale = New System.Windows.Forms.Label()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TS_Grid1 = New VELRELIA.ControlsLook.TS_Grid()
        Me.TS_ComboEtab1 = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TS_SelectPrinter1 = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.TS_BoutonPrint1 = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TS_Periode1 = New VELRELIA.ControlsLook.TS_Periode()
        Me.TS_BoutonAppliquer1 = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabBalance = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TS_Periode2 = New VELRELIA.ControlsLook.TS_Periode()
        Me.TS_BoutonAppliquer2 = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.pnlForm.SuspendLayout()
        Me.tabPageBalanceAction.SuspendLayout()
        Me.tabPageBalanceJour.SuspendLayout()
        Me.tabPageBalanceCumule.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.tabPageBalanceGenerale.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabBalanceGenerale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBalanceGenerale.SuspendLayout()
        Me.grpTotalSolde.SuspendLayout()
        CType(Me.txtTotalSoldeDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalSoldeCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTotalMouvement.SuspendLayout()
        CType(Me.txtTotalMouvementDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalMouvementCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimer.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.tabBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBalance.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabBalance)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 581)
        Me.pnlForm.Controls.SetChildIndex(Me.tabBalance, 0)
        '
        'tabPageBalanceAction
        '
        Me.tabPageBalanceAction.Controls.Add(Me.cboBalanceActionPeriode)
        Me.tabPageBalanceAction.Controls.Add(Me.chkBalanceActionMasquerColonneInutile)
        Me.tabPageBalanceAction.Controls.Add(Me.chkBalanceActionELRETRA)
        Me.tabPageBalanceAction.Controls.Add(Me.grdBalanceAction)
        Me.tabPageBalanceAction.Location = New System.Drawing.Point(1, 23)
        Me.tabPageBalanceAction.Name = "tabPageBalanceAction"
        Me.tabPageBalanceAction.Size = New System.Drawing.Size(995, 354)
        '
        'cboBalanceActionPeriode
        '
        Me.cboBalanceActionPeriode.ActiveRow = Nothing
        Me.cboBalanceActionPeriode.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cboBalanceActionPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboBalanceActionPeriode.Location = New System.Drawing.Point(541, 7)
        Me.cboBalanceActionPeriode.Name = "cboBalanceActionPeriode"
        Me.cboBalanceActionPeriode.SelectedRow = Nothing
        Me.cboBalanceActionPeriode.Size = New System.Drawing.Size(196, 23)
        Me.cboBalanceActionPeriode.TabIndex = 2
        Me.cboBalanceActionPeriode.Value = Nothing
        '
        'chkBalanceActionMasquerColonneInutile
        '
        Me.chkBalanceActionMasquerColonneInutile.AutoSize = True
        Me.chkBalanceActionMasquerColonneInutile.Checked = True
        Me.chkBalanceActionMasquerColonneInutile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBalanceActionMasquerColonneInutile.Location = New System.Drawing.Point(9, 11)
        Me.chkBalanceActionMasquerColonneInutile.Name = "chkBalanceActionMasquerColonneInutile"
        Me.chkBalanceActionMasquerColonneInutile.Size = New System.Drawing.Size(233, 17)
        Me.chkBalanceActionMasquerColonneInutile.TabIndex = 3
        Me.chkBalanceActionMasquerColonneInutile.Text = "Masquer les opérations non utilisées"
        Me.chkBalanceActionMasquerColonneInutile.UseVisualStyleBackColor = True
        '
        'chkBalanceActionELRETRA
        '
        Me.chkBalanceActionELRETRA.AutoSize = True
        Me.chkBalanceActionELRETRA.Location = New System.Drawing.Point(280, 11)
        Me.chkBalanceActionELRETRA.Name = "chkBalanceActionELRETRA"
        Me.chkBalanceActionELRETRA.Size = New System.Drawing.Size(259, 17)
        Me.chkBalanceActionELRETRA.TabIndex = 1
        Me.chkBalanceActionELRETRA.Text = "Inclure les droits constatés de la période"
        Me.chkBalanceActionELRETRA.UseVisualStyleBackColor = True
        '
        'grdBalanceAction
        '
        Me.grdBalanceAction.ActiveCell = Nothing
        Me.grdBalanceAction.ActiveRow = Nothing
        Me.grdBalanceAction.AfficheAjoutPanier = False
        Me.grdBalanceAction.AfficheAucuneDonnee = True
        Me.grdBalanceAction.AfficheExpand = False
        Me.grdBalanceAction.AfficheExportExcel = True
        Me.grdBalanceAction.AfficheExportMail = False
        Me.grdBalanceAction.AfficheImprimer = True
        Me.grdBalanceAction.AfficheLigneActive = False
        Me.grdBalanceAction.AfficheNbLigne = True
        Me.grdBalanceAction.AfficheNbSelect = False
        Me.grdBalanceAction.AfficheRecherche = True
        Me.grdBalanceAction.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Me.grdBalanceAction.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdBalanceAction.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBalanceAction.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBalanceAction.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdBalanceAction.ColonneSelect = Nothing
        Me.grdBalanceAction.ColToSearch = Nothing
        Me.grdBalanceAction.ColumnsSortedByValue = CType(ResourceFinder.GetObject("grdBalanceAction.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBalanceAction.CreationFilter = Nothing
        Me.grdBalanceAction.DataErrorCellAppearance = Appearance1
        Me.grdBalanceAction.DataSource = Nothing
        Me.grdBalanceAction.DefaultRowHeight = -1
        Me.grdBalanceAction.ExpandDetail = False
        Me.grdBalanceAction.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBalanceAction.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Bottom
        Me.grdBalanceAction.LigneActive = 0
        Me.grdBalanceAction.Location = New System.Drawing.Point(4, 38)
        Me.grdBalanceAction.MarqueeText = ""
        Me.grdBalanceAction.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdBalanceAction.ModeExpand = VELRELIA.ControlsLook.ModeExpand.LigneAvecSousLigne
        Me.grdBalanceAction.Name = "grdBalanceAction"
        Me.grdBalanceAction.NbSelect = 0
        Me.grdBalanceAction.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBalanceAction.RowSelectorWidth = 0
        Me.grdBalanceAction.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBalanceAction.RowSpacingBefore = -1
        Me.grdBalanceAction.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBalanceAction.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBalanceAction.Size = New System.Drawing.Size(988, 368)
        Me.grdBalanceAction.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBalanceAction.TabIndex = 4
        Me.grdBalanceAction.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBalanceAction.ToolTipText = ""
        Me.grdBalanceAction.UnSelectRow = True
        Me.grdBalanceAction.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageBalanceJour
        '
        Me.tabPageBalanceJour.Controls.Add(Me.grdBalanceJour)
        Me.tabPageBalanceJour.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageBalanceJour.Name = "tabPageBalanceJour"
        Me.tabPageBalanceJour.Size = New System.Drawing.Size(995, 354)
        '
        'grdBalanceJour
        '
        Me.grdBalanceJour.ActiveCell = Nothing
        Me.grdBalanceJour.ActiveRow = Nothing
        Me.grdBalanceJour.AfficheAjoutPanier = False
        Me.grdBalanceJour.AfficheAucuneDonnee = True
        Me.grdBalanceJour.AfficheExpand = True
        Me.grdBalanceJour.AfficheExportExcel = True
        Me.grdBalanceJour.AfficheExportMail = False
        Me.grdBalanceJour.AfficheImprimer = False
        Me.grdBalanceJour.AfficheLigneActive = False
        Me.grdBalanceJour.AfficheNbLigne = True
        Me.grdBalanceJour.AfficheNbSelect = False
        Me.grdBalanceJour.AfficheRecherche = True
        Me.grdBalanceJour.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdBalanceJour.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdBalanceJour.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBalanceJour.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBalanceJour.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdBalanceJour.ColonneSelect = Nothing
        Me.grdBalanceJour.ColToSearch = Nothing
        Me.grdBalanceJour.ColumnsSortedByValue = CType(ResourceFinder.GetObject("grdBalanceJour.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBalanceJour.CreationFilter = Nothing
        Me.grdBalanceJour.DataErrorCellAppearance = Appearance11
        Me.grdBalanceJour.DataSource = Nothing
        Me.grdBalanceJour.DefaultRowHeight = -1
        Me.grdBalanceJour.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdBalanceJour.ExpandDetail = True
        Me.grdBalanceJour.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBalanceJour.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdBalanceJour.LigneActive = 0
        Me.grdBalanceJour.Location = New System.Drawing.Point(0, 0)
        Me.grdBalanceJour.MarqueeText = ""
        Me.grdBalanceJour.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdBalanceJour.ModeExpand = VELRELIA.ControlsLook.ModeExpand.LigneAvecSousLigne
        Me.grdBalanceJour.Name = "grdBalanceJour"
        Me.grdBalanceJour.NbSelect = 0
        Me.grdBalanceJour.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBalanceJour.RowSelectorWidth = 0
        Me.grdBalanceJour.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBalanceJour.RowSpacingBefore = -1
        Me.grdBalanceJour.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBalanceJour.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBalanceJour.Size = New System.Drawing.Size(995, 354)
        Me.grdBalanceJour.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBalanceJour.TabIndex = 1
        Me.grdBalanceJour.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBalanceJour.Text = "Balance Générale Journalière"
        Me.grdBalanceJour.ToolTipText = ""
        Me.grdBalanceJour.UnSelectRow = True
        Me.grdBalanceJour.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageBalanceCumule
        '
        Me.tabPageBalanceCumule.Controls.Add(Me.grdBalanceCumul)
        Me.tabPageBalanceCumule.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageBalanceCumule.Name = "tabPageBalanceCumule"
        Me.tabPageBalanceCumule.Size = New System.Drawing.Size(995, 354)
        '
        'grdBalanceCumul
        '
        Me.grdBalanceCumul.ActiveCell = Nothing
        Me.grdBalanceCumul.ActiveRow = Nothing
        Me.grdBalanceCumul.AfficheAjoutPanier = False
        Me.grdBalanceCumul.AfficheAucuneDonnee = True
        Me.grdBalanceCumul.AfficheExpand = True
        Me.grdBalanceCumul.AfficheExportExcel = False
        Me.grdBalanceCumul.AfficheExportMail = False
        Me.grdBalanceCumul.AfficheImprimer = False
        Me.grdBalanceCumul.AfficheLigneActive = False
        Me.grdBalanceCumul.AfficheNbLigne = True
        Me.grdBalanceCumul.AfficheNbSelect = False
        Me.grdBalanceCumul.AfficheRecherche = False
        Me.grdBalanceCumul.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdBalanceCumul.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdBalanceCumul.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBalanceCumul.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBalanceCumul.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdBalanceCumul.ColonneSelect = Nothing
        Me.grdBalanceCumul.ColToSearch = Nothing
        Me.grdBalanceCumul.ColumnsSortedByValue = CType(ResourceFinder.GetObject("grdBalanceCumul.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBalanceCumul.CreationFilter = Nothing
        Me.grdBalanceCumul.DataErrorCellAppearance = Appearance12
        Me.grdBalanceCumul.DataSource = Nothing
        Me.grdBalanceCumul.DefaultRowHeight = -1
        Me.grdBalanceCumul.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdBalanceCumul.ExpandDetail = True
        Me.grdBalanceCumul.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBalanceCumul.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdBalanceCumul.LigneActive = 0
        Me.grdBalanceCumul.Location = New System.Drawing.Point(0, 0)
        Me.grdBalanceCumul.MarqueeText = ""
        Me.grdBalanceCumul.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdBalanceCumul.ModeExpand = VELRELIA.ControlsLook.ModeExpand.LigneAvecSousLigne
        Me.grdBalanceCumul.Name = "grdBalanceCumul"
        Me.grdBalanceCumul.NbSelect = 0
        Me.grdBalanceCumul.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBalanceCumul.RowSelectorWidth = 0
        Me.grdBalanceCumul.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBalanceCumul.RowSpacingBefore = -1
        Me.grdBalanceCumul.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBalanceCumul.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBalanceCumul.Size = New System.Drawing.Size(995, 354)
        Me.grdBalanceCumul.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBalanceCumul.TabIndex = 1
        Me.grdBalanceCumul.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBalanceCumul.Text = "Balance Générale Cumulée"
        Me.grdBalanceCumul.ToolTipText = ""
        Me.grdBalanceCumul.UnSelectRow = True
        Me.grdBalanceCumul.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.grdBalanceConso)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(995, 354)
        '
        'grdBalanceConso
        '
        Me.grdBalanceConso.ActiveCell = Nothing
        Me.grdBalanceConso.ActiveRow = Nothing
        Me.grdBalanceConso.AfficheAjoutPanier = False
        Me.grdBalanceConso.AfficheAucuneDonnee = True
        Me.grdBalanceConso.AfficheExpand = False
        Me.grdBalanceConso.AfficheExportExcel = True
        Me.grdBalanceConso.AfficheExportMail = False
        Me.grdBalanceConso.AfficheImprimer = False
        Me.grdBalanceConso.AfficheLigneActive = False
        Me.grdBalanceConso.AfficheNbLigne = True
        Me.grdBalanceConso.AfficheNbSelect = False
        Me.grdBalanceConso.AfficheRecherche = True
        Me.grdBalanceConso.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdBalanceConso.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdBalanceConso.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBalanceConso.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBalanceConso.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdBalanceConso.ColonneSelect = Nothing
        Me.grdBalanceConso.ColToSearch = Nothing
        Me.grdBalanceConso.ColumnsSortedByValue = CType(ResourceFinder.GetObject("grdBalanceConso.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBalanceConso.CreationFilter = Nothing
        Me.grdBalanceConso.DataErrorCellAppearance = Appearance13
        Me.grdBalanceConso.DataSource = Nothing
        Me.grdBalanceConso.DefaultRowHeight = -1
        Me.grdBalanceConso.ExpandDetail = True
        Me.grdBalanceConso.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBalanceConso.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Bottom
        Me.grdBalanceConso.LigneActive = 0
        Me.grdBalanceConso.Location = New System.Drawing.Point(4, 3)
        Me.grdBalanceConso.MarqueeText = ""
        Me.grdBalanceConso.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdBalanceConso.ModeExpand = VELRELIA.ControlsLook.ModeExpand.LigneAvecSousLigne
        Me.grdBalanceConso.Name = "grdBalanceConso"
        Me.grdBalanceConso.NbSelect = 0
        Me.grdBalanceConso.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBalanceConso.RowSelectorWidth = 0
        Me.grdBalanceConso.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBalanceConso.RowSpacingBefore = -1
        Me.grdBalanceConso.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBalanceConso.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBalanceConso.Size = New System.Drawing.Size(988, 346)
        Me.grdBalanceConso.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBalanceConso.TabIndex = 5
        Me.grdBalanceConso.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBalanceConso.ToolTipText = ""
        Me.grdBalanceConso.UnSelectRow = True
        Me.grdBalanceConso.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageBalanceGenerale
        '
        Me.tabPageBalanceGenerale.Controls.Add(Me.grpEdition)
        Me.tabPageBalanceGenerale.Controls.Add(Me.tabBalanceGenerale)
        Me.tabPageBalanceGenerale.Controls.Add(Me.cboEtab)
        Me.tabPageBalanceGenerale.Controls.Add(Me.grpTotalSolde)
        Me.tabPageBalanceGenerale.Controls.Add(Me.grpTotalMouvement)
        Me.tabPageBalanceGenerale.Controls.Add(Me.grpImprimer)
        Me.tabPageBalanceGenerale.Controls.Add(Me.grpPeriode)
        Me.tabPageBalanceGenerale.Controls.Add(Me.lblTitreBalanceGenerale)
        Me.tabPageBalanceGenerale.Location = New System.Drawing.Point(2, 34)
        Me.tabPageBalanceGenerale.Name = "tabPageBalanceGenerale"
        Me.tabPageBalanceGenerale.Size = New System.Drawing.Size(1002, 545)
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.optEdition)
        Me.grpEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpEdition.Location = New System.Drawing.Point(522, 10)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(118, 85)
        Me.grpEdition.TabIndex = 10
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        Me.grpEdition.Visible = False
        '
        'optEdition
        '
        Me.optEdition.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEdition.CheckedIndex = 0
        ValueListItem6.DataValue = "Detail"
        ValueListItem6.DisplayText = "détail par hôte"
        ValueListItem7.DataValue = "Recap"
        ValueListItem7.DisplayText = "récapitulative"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7})
        Me.optEdition.ItemSpacingHorizontal = 15
        Me.optEdition.ItemSpacingVertical = 17
        Me.optEdition.Location = New System.Drawing.Point(8, 16)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(107, 65)
        Me.optEdition.TabIndex = 11
        Me.optEdition.Text = "détail par hôte"
        Me.optEdition.TextIndentation = 3
        '
        'tabBalanceGenerale
        '
        Me.tabBalanceGenerale.BackColorInternal = System.Drawing.Color.Transparent
        Me.tabBalanceGenerale.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tabBalanceGenerale.Controls.Add(Me.tabPageBalanceJour)
        Me.tabBalanceGenerale.Controls.Add(Me.tabPageBalanceCumule)
        Me.tabBalanceGenerale.Controls.Add(Me.tabPageBalanceAction)
        Me.tabBalanceGenerale.Controls.Add(Me.UltraTabPageControl2)
        Me.tabBalanceGenerale.Location = New System.Drawing.Point(4, 101)
        Me.tabBalanceGenerale.MinTabWidth = 96
        Me.tabBalanceGenerale.Name = "tabBalanceGenerale"
        Me.tabBalanceGenerale.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tabBalanceGenerale.Size = New System.Drawing.Size(999, 380)
        Me.tabBalanceGenerale.TabIndex = 3
        UltraTab1.Key = "Action"
        UltraTab1.TabPage = Me.tabPageBalanceAction
        UltraTab1.Text = "Par type d'opération"
        UltraTab2.Key = "Jour"
        UltraTab2.TabPage = Me.tabPageBalanceJour
        UltraTab2.Text = "Journalière"
        UltraTab2.Visible = False
        UltraTab3.Key = "Cumul"
        UltraTab3.TabPage = Me.tabPageBalanceCumule
        UltraTab3.Text = "Cumulée"
        UltraTab3.Visible = False
        UltraTab4.Key = "Conso"
        UltraTab4.TabPage = Me.UltraTabPageControl2
        UltraTab4.Text = "Consommation (ENCOURS DE DEVELOPPEMENT)"
        UltraTab4.Visible = False
        Me.tabBalanceGenerale.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(995, 354)
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(219, 10)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(281, 23)
        Me.cboEtab.TabIndex = 0
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'grpTotalSolde
        '
        Me.grpTotalSolde.BackColor = System.Drawing.Color.Transparent
        Me.grpTotalSolde.Controls.Add(Me.txtTotalSoldeDebit)
        Me.grpTotalSolde.Controls.Add(Me.lblTitreTotalSoldeDebit)
        Me.grpTotalSolde.Controls.Add(Me.lblTitreTotalSoldeCredit)
        Me.grpTotalSolde.Controls.Add(Me.txtTotalSoldeCredit)
        Me.grpTotalSolde.Location = New System.Drawing.Point(694, 484)
        Me.grpTotalSolde.Name = "grpTotalSolde"
        Me.grpTotalSolde.Size = New System.Drawing.Size(288, 47)
        Me.grpTotalSolde.TabIndex = 6
        Me.grpTotalSolde.TabStop = False
        Me.grpTotalSolde.Text = "Total Soldes"
        '
        'txtTotalSoldeDebit
        '
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance24.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance24.TextHAlignAsString = "Right"
        Me.txtTotalSoldeDebit.Appearance = Appearance24
        Me.txtTotalSoldeDebit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalSoldeDebit.Enabled = False
        Me.txtTotalSoldeDebit.Location = New System.Drawing.Point(46, 17)
        Me.txtTotalSoldeDebit.Name = "txtTotalSoldeDebit"
        Me.txtTotalSoldeDebit.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalSoldeDebit.TabIndex = 0
        Me.txtTotalSoldeDebit.Text = "0"
        '
        'lblTitreTotalSoldeDebit
        '
        Appearance25.ForeColor = System.Drawing.Color.Black
        Appearance25.ForeColorDisabled = System.Drawing.Color.Black
        Appearance25.TextHAlignAsString = "Left"
        Appearance25.TextVAlignAsString = "Middle"
        Me.lblTitreTotalSoldeDebit.Appearance = Appearance25
        Me.lblTitreTotalSoldeDebit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalSoldeDebit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalSoldeDebit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalSoldeDebit.Location = New System.Drawing.Point(9, 20)
        Me.lblTitreTotalSoldeDebit.Name = "lblTitreTotalSoldeDebit"
        Me.lblTitreTotalSoldeDebit.Size = New System.Drawing.Size(40, 16)
        Me.lblTitreTotalSoldeDebit.TabIndex = 0
        Me.lblTitreTotalSoldeDebit.Text = "Débit"
        '
        'lblTitreTotalSoldeCredit
        '
        Appearance26.ForeColor = System.Drawing.Color.Black
        Appearance26.ForeColorDisabled = System.Drawing.Color.Black
        Appearance26.TextHAlignAsString = "Left"
        Appearance26.TextVAlignAsString = "Middle"
        Me.lblTitreTotalSoldeCredit.Appearance = Appearance26
        Me.lblTitreTotalSoldeCredit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalSoldeCredit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalSoldeCredit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalSoldeCredit.Location = New System.Drawing.Point(145, 20)
        Me.lblTitreTotalSoldeCredit.Name = "lblTitreTotalSoldeCredit"
        Me.lblTitreTotalSoldeCredit.Size = New System.Drawing.Size(40, 16)
        Me.lblTitreTotalSoldeCredit.TabIndex = 0
        Me.lblTitreTotalSoldeCredit.Text = "Crédit"
        '
        'txtTotalSoldeCredit
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance3.TextHAlignAsString = "Right"
        Me.txtTotalSoldeCredit.Appearance = Appearance3
        Me.txtTotalSoldeCredit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalSoldeCredit.Enabled = False
        Me.txtTotalSoldeCredit.Location = New System.Drawing.Point(190, 17)
        Me.txtTotalSoldeCredit.Name = "txtTotalSoldeCredit"
        Me.txtTotalSoldeCredit.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalSoldeCredit.TabIndex = 0
        Me.txtTotalSoldeCredit.Text = "0"
        '
        'grpTotalMouvement
        '
        Me.grpTotalMouvement.BackColor = System.Drawing.Color.Transparent
        Me.grpTotalMouvement.Controls.Add(Me.txtTotalMouvementDebit)
        Me.grpTotalMouvement.Controls.Add(Me.txtTotalMouvementCredit)
        Me.grpTotalMouvement.Controls.Add(Me.lblTitreTotalMouvementCredit)
        Me.grpTotalMouvement.Controls.Add(Me.lblTitreTotalMouvementDebit)
        Me.grpTotalMouvement.Location = New System.Drawing.Point(378, 484)
        Me.grpTotalMouvement.Name = "grpTotalMouvement"
        Me.grpTotalMouvement.Size = New System.Drawing.Size(288, 47)
        Me.grpTotalMouvement.TabIndex = 5
        Me.grpTotalMouvement.TabStop = False
        Me.grpTotalMouvement.Text = "Total mouvements"
        '
        'txtTotalMouvementDebit
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance4.TextHAlignAsString = "Right"
        Me.txtTotalMouvementDebit.Appearance = Appearance4
        Me.txtTotalMouvementDebit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalMouvementDebit.Enabled = False
        Me.txtTotalMouvementDebit.Location = New System.Drawing.Point(46, 18)
        Me.txtTotalMouvementDebit.Name = "txtTotalMouvementDebit"
        Me.txtTotalMouvementDebit.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalMouvementDebit.TabIndex = 0
        Me.txtTotalMouvementDebit.Text = "0"
        '
        'txtTotalMouvementCredit
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance5.TextHAlignAsString = "Right"
        Me.txtTotalMouvementCredit.Appearance = Appearance5
        Me.txtTotalMouvementCredit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalMouvementCredit.Enabled = False
        Me.txtTotalMouvementCredit.Location = New System.Drawing.Point(190, 18)
        Me.txtTotalMouvementCredit.Name = "txtTotalMouvementCredit"
        Me.txtTotalMouvementCredit.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalMouvementCredit.TabIndex = 0
        Me.txtTotalMouvementCredit.Text = "0"
        '
        'lblTitreTotalMouvementCredit
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreTotalMouvementCredit.Appearance = Appearance7
        Me.lblTitreTotalMouvementCredit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalMouvementCredit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalMouvementCredit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalMouvementCredit.Location = New System.Drawing.Point(146, 21)
        Me.lblTitreTotalMouvementCredit.Name = "lblTitreTotalMouvementCredit"
        Me.lblTitreTotalMouvementCredit.Size = New System.Drawing.Size(40, 16)
        Me.lblTitreTotalMouvementCredit.TabIndex = 0
        Me.lblTitreTotalMouvementCredit.Text = "Crédit"
        '
        'lblTitreTotalMouvementDebit
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreTotalMouvementDebit.Appearance = Appearance8
        Me.lblTitreTotalMouvementDebit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalMouvementDebit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalMouvementDebit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalMouvementDebit.Location = New System.Drawing.Point(9, 21)
        Me.lblTitreTotalMouvementDebit.Name = "lblTitreTotalMouvementDebit"
        Me.lblTitreTotalMouvementDebit.Size = New System.Drawing.Size(40, 16)
        Me.lblTitreTotalMouvementDebit.TabIndex = 0
        Me.lblTitreTotalMouvementDebit.Text = "Débit"
        '
        'grpImprimer
        '
        Me.grpImprimer.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimer.Controls.Add(Me.cmdImprimer)
        Me.grpImprimer.Controls.Add(Me.spnNumBfm)
        Me.grpImprimer.Controls.Add(Me.lblTitreNumBe)
        Me.grpImprimer.Controls.Add(Me.cmdEditerRTFVisa)
        Me.grpImprimer.Controls.Add(Me.SelectPrinter)
        Me.grpImprimer.Location = New System.Drawing.Point(648, 10)
        Me.grpImprimer.Name = "grpImprimer"
        Me.grpImprimer.Size = New System.Drawing.Size(348, 85)
        Me.grpImprimer.TabIndex = 2
        Me.grpImprimer.TabStop = False
        Me.grpImprimer.Text = "Imprimer"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(260, 11)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(85, 32)
        Me.cmdImprimer.TabIndex = 2
        '
        'spnNumBfm
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.FontData.BoldAsString = "True"
        Appearance6.FontData.Name = "Verdana"
        Appearance6.FontData.SizeInPoints = 10.0!
        Appearance6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance6.TextHAlignAsString = "Right"
        Me.spnNumBfm.Appearance = Appearance6
        Me.spnNumBfm.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.spnNumBfm.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Integer]
        Me.spnNumBfm.InputMask = "nnnnnnn"
        Me.spnNumBfm.Location = New System.Drawing.Point(71, 51)
        Me.spnNumBfm.MaxValue = "9999999"
        Me.spnNumBfm.MinValue = "1"
        Me.spnNumBfm.Name = "spnNumBfm"
        Me.spnNumBfm.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnNumBfm.Size = New System.Drawing.Size(180, 24)
        Me.spnNumBfm.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.spnNumBfm.TabIndex = 9
        Me.spnNumBfm.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.spnNumBfm.Text = "9999999"
        Me.spnNumBfm.Visible = False
        '
        'lblTitreNumBe
        '
        Me.lblTitreNumBe.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreNumBe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreNumBe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNumBe.Location = New System.Drawing.Point(14, 56)
        Me.lblTitreNumBe.Name = "lblTitreNumBe"
        Me.lblTitreNumBe.Size = New System.Drawing.Size(53, 18)
        Me.lblTitreNumBe.TabIndex = 8
        Me.lblTitreNumBe.Text = "Numéro"
        Me.lblTitreNumBe.Visible = False
        '
        'cmdEditerRTFVisa
        '
        Me.cmdEditerRTFVisa.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFVisa.ForeColor = System.Drawing.Color.Black
        Me.cmdEditerRTFVisa.Location = New System.Drawing.Point(260, 40)
        Me.cmdEditerRTFVisa.Name = "cmdEditerRTFVisa"
        Me.cmdEditerRTFVisa.SetText = "Modifier le visa"
        Me.cmdEditerRTFVisa.Size = New System.Drawing.Size(78, 40)
        Me.cmdEditerRTFVisa.TabIndex = 7
        Me.cmdEditerRTFVisa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdEditerRTFVisa.UseAnchor = True
        '
        'SelectPrinter
        '
        Me.SelectPrinter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SelectPrinter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectPrinter.Location = New System.Drawing.Point(15, 18)
        Me.SelectPrinter.Name = "SelectPrinter"
        Me.SelectPrinter.PrinterName = ""
        Me.SelectPrinter.PrinterSelectedIsDefault = False
        Me.SelectPrinter.Size = New System.Drawing.Size(236, 23)
        Me.SelectPrinter.TabIndex = 1
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.tsPeriodeBalance)
        Me.grpPeriode.Controls.Add(Me.cmdAppliquer)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(9, 34)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(505, 61)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriodeBalance
        '
        Me.tsPeriodeBalance.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeBalance.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeBalance.HeureVisible = False
        Me.tsPeriodeBalance.Location = New System.Drawing.Point(8, 18)
        Me.tsPeriodeBalance.MonthPeriode = False
        Me.tsPeriodeBalance.Name = "tsPeriodeBalance"
        Me.tsPeriodeBalance.Size = New System.Drawing.Size(407, 37)
        Me.tsPeriodeBalance.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Technique
        Me.tsPeriodeBalance.TabIndex = 1
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(417, 14)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(77, 34)
        Me.cmdAppliquer.TabIndex = 2
        '
        'lblTitreBalanceGenerale
        '
        Me.lblTitreBalanceGenerale.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreBalanceGenerale.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreBalanceGenerale.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBalanceGenerale.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreBalanceGenerale.Name = "lblTitreBalanceGenerale"
        Me.lblTitreBalanceGenerale.Size = New System.Drawing.Size(224, 24)
        Me.lblTitreBalanceGenerale.TabIndex = 0
        Me.lblTitreBalanceGenerale.Text = "Balance Générale"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1.Controls.Add(Me.TS_Grid1)
        Me.UltraTabPageControl1.Controls.Add(Me.TS_ComboEtab1)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox4)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox5)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1002, 545)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 14.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(593, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(276, 23)
        Me.Label2.TabIndex = 167
        Me.Label2.Text = "En cours de développement"
        '
        'TS_Grid1
        '
        Me.TS_Grid1.ActiveCell = Nothing
        Me.TS_Grid1.ActiveRow = Nothing
        Me.TS_Grid1.AfficheAjoutPanier = False
        Me.TS_Grid1.AfficheAucuneDonnee = True
        Me.TS_Grid1.AfficheExpand = True
        Me.TS_Grid1.AfficheExportExcel = True
        Me.TS_Grid1.AfficheExportMail = False
        Me.TS_Grid1.AfficheImprimer = False
        Me.TS_Grid1.AfficheLigneActive = False
        Me.TS_Grid1.AfficheNbLigne = True
        Me.TS_Grid1.AfficheNbSelect = False
        Me.TS_Grid1.AfficheRecherche = False
        Me.TS_Grid1.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.TS_Grid1.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.TS_Grid1.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.TS_Grid1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.TS_Grid1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.TS_Grid1.ColonneSelect = Nothing
        Me.TS_Grid1.ColToSearch = Nothing
        Me.TS_Grid1.ColumnsSortedByValue = CType(ResourceFinder.GetObject("TS_Grid1.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.TS_Grid1.CreationFilter = Nothing
        Me.TS_Grid1.DataErrorCellAppearance = Appearance18
        Me.TS_Grid1.DataSource = Nothing
        Me.TS_Grid1.DefaultRowHeight = -1
        Me.TS_Grid1.ExpandDetail = True
        Me.TS_Grid1.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.TS_Grid1.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.TS_Grid1.LigneActive = 0
        Me.TS_Grid1.Location = New System.Drawing.Point(10, 117)
        Me.TS_Grid1.MarqueeText = ""
        Me.TS_Grid1.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.TS_Grid1.ModeExpand = VELRELIA.ControlsLook.ModeExpand.LigneAvecSousLigne
        Me.TS_Grid1.Name = "TS_Grid1"
        Me.TS_Grid1.NbSelect = 0
        Me.TS_Grid1.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.TS_Grid1.RowSelectorWidth = 0
        Me.TS_Grid1.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.TS_Grid1.RowSpacingBefore = -1
        Me.TS_Grid1.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.TS_Grid1.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.TS_Grid1.Size = New System.Drawing.Size(914, 422)
        Me.TS_Grid1.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.TS_Grid1.TabIndex = 166
        Me.TS_Grid1.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.TS_Grid1.Text = "Contrôle de cohérence"
        Me.TS_Grid1.ToolTipText = ""
        Me.TS_Grid1.UnSelectRow = True
        Me.TS_Grid1.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'TS_ComboEtab1
        '
        Me.TS_ComboEtab1.ActiveRow = Nothing
        Me.TS_ComboEtab1.BackColor = System.Drawing.Color.Transparent
        Me.TS_ComboEtab1.ConfigCommune = False
        Me.TS_ComboEtab1.ForeColor = System.Drawing.Color.Navy
        Me.TS_ComboEtab1.Location = New System.Drawing.Point(245, 10)
        Me.TS_ComboEtab1.Name = "TS_ComboEtab1"
        Me.TS_ComboEtab1.SelectedRow = Nothing
        Me.TS_ComboEtab1.Size = New System.Drawing.Size(276, 23)
        Me.TS_ComboEtab1.TabIndex = 165
        Me.TS_ComboEtab1.ToujoursVisible = False
        Me.TS_ComboEtab1.Value = Nothing
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.TS_SelectPrinter1)
        Me.GroupBox4.Controls.Add(Me.TS_BoutonPrint1)
        Me.GroupBox4.Location = New System.Drawing.Point(593, 43)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(331, 57)
        Me.GroupBox4.TabIndex = 164
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Imprimer"
        '
        'TS_SelectPrinter1
        '
        Me.TS_SelectPrinter1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TS_SelectPrinter1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TS_SelectPrinter1.Location = New System.Drawing.Point(17, 20)
        Me.TS_SelectPrinter1.Name = "TS_SelectPrinter1"
        Me.TS_SelectPrinter1.PrinterName = ""
        Me.TS_SelectPrinter1.PrinterSelectedIsDefault = False
        Me.TS_SelectPrinter1.Size = New System.Drawing.Size(206, 23)
        Me.TS_SelectPrinter1.TabIndex = 148
        '
        'TS_BoutonPrint1
        '
        Me.TS_BoutonPrint1.BackColor = System.Drawing.Color.Transparent
        Me.TS_BoutonPrint1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TS_BoutonPrint1.Location = New System.Drawing.Point(240, 18)
        Me.TS_BoutonPrint1.Name = "TS_BoutonPrint1"
        Me.TS_BoutonPrint1.Size = New System.Drawing.Size(77, 33)
        Me.TS_BoutonPrint1.TabIndex = 132
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.TS_Periode1)
        Me.GroupBox5.Controls.Add(Me.TS_BoutonAppliquer1)
        Me.GroupBox5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(9, 43)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(512, 57)
        Me.GroupBox5.TabIndex = 163
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Période"
        '
        'TS_Periode1
        '
        Me.TS_Periode1.BackColor = System.Drawing.Color.Transparent
        Me.TS_Periode1.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.TS_Periode1.HeureVisible = False
        Me.TS_Periode1.Location = New System.Drawing.Point(8, 18)
        Me.TS_Periode1.MonthPeriode = True
        Me.TS_Periode1.Name = "TS_Periode1"
        Me.TS_Periode1.Size = New System.Drawing.Size(407, 37)
        Me.TS_Periode1.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Technique
        Me.TS_Periode1.TabIndex = 1
        '
        'TS_BoutonAppliquer1
        '
        Me.TS_BoutonAppliquer1.BackColor = System.Drawing.Color.Transparent
        Me.TS_BoutonAppliquer1.Location = New System.Drawing.Point(421, 15)
        Me.TS_BoutonAppliquer1.Name = "TS_BoutonAppliquer1"
        Me.TS_BoutonAppliquer1.SetText = "Visualiser"
        Me.TS_BoutonAppliquer1.Size = New System.Drawing.Size(77, 35)
        Me.TS_BoutonAppliquer1.TabIndex = 162
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(269, 24)
        Me.Label1.TabIndex = 162
        Me.Label1.Text = "Contrôle de cohérence"
        '
        'tabBalance
        '
        Appearance19.FontData.BoldAsString = "True"
        Me.tabBalance.ActiveTabAppearance = Appearance19
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabBalance.Appearance = Appearance2
        Me.tabBalance.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabBalance.ClientAreaAppearance = Appearance9
        Me.tabBalance.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabBalance.Controls.Add(Me.tabPageBalanceGenerale)
        Me.tabBalance.Controls.Add(Me.UltraTabPageControl1)
        Me.tabBalance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabBalance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabBalance.Location = New System.Drawing.Point(0, 0)
        Me.tabBalance.MinTabWidth = 180
        Me.tabBalance.Name = "tabBalance"
        Appearance10.BackColor = System.Drawing.Color.White
        Appearance10.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance10.FontData.BoldAsString = "True"
        Appearance10.FontData.Name = "Trebuchet MS"
        Appearance10.FontData.SizeInPoints = 10.0!
        Me.tabBalance.SelectedTabAppearance = Appearance10
        Me.tabBalance.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabBalance.Size = New System.Drawing.Size(1006, 581)
        Me.tabBalance.TabIndex = 1
        UltraTab6.Key = "Balance"
        UltraTab6.TabPage = Me.tabPageBalanceGenerale
        UltraTab6.Text = "Balance Générale"
        UltraTab7.Key = "Coherence"
        UltraTab7.TabPage = Me.UltraTabPageControl1
        UltraTab7.Text = "Contrôle de cohérence"
        UltraTab7.Visible = False
        Me.tabBalance.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab6, UltraTab7})
        Me.tabBalance.TabSize = New System.Drawing.Size(0, 30)
        Me.tabBalance.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1002, 545)
        '
        'TS_Periode2
        '
        Me.TS_Periode2.BackColor = System.Drawing.Color.Transparent
        Me.TS_Periode2.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.TS_Periode2.HeureVisible = False
        Me.TS_Periode2.Location = New System.Drawing.Point(8, 18)
        Me.TS_Periode2.MonthPeriode = True
        Me.TS_Periode2.Name = "TS_Periode2"
        Me.TS_Periode2.Size = New System.Drawing.Size(409, 37)
        Me.TS_Periode2.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Technique
        Me.TS_Periode2.TabIndex = 1
        '
        'TS_BoutonAppliquer2
        '
        Me.TS_BoutonAppliquer2.BackColor = System.Drawing.Color.Transparent
        Me.TS_BoutonAppliquer2.Location = New System.Drawing.Point(423, 14)
        Me.TS_BoutonAppliquer2.Name = "TS_BoutonAppliquer2"
        Me.TS_BoutonAppliquer2.SetText = "Visualiser"
        Me.TS_BoutonAppliquer2.Size = New System.Drawing.Size(77, 34)
        Me.TS_BoutonAppliquer2.TabIndex = 2
        '
        'frmBalance
        '
        Me.ClientSize = New System.Drawing.Size(1014, 610)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmBalance"
        Me.RefreshAuto = False
        Me.Text = "Balance"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageBalanceAction.ResumeLayout(False)
        Me.tabPageBalanceAction.PerformLayout()
        Me.tabPageBalanceJour.ResumeLayout(False)
        Me.tabPageBalanceCumule.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.tabPageBalanceGenerale.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabBalanceGenerale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBalanceGenerale.ResumeLayout(False)
        Me.grpTotalSolde.ResumeLayout(False)
        Me.grpTotalSolde.PerformLayout()
        CType(Me.txtTotalSoldeDebit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalSoldeCredit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTotalMouvement.ResumeLayout(False)
        Me.grpTotalMouvement.PerformLayout()
        CType(Me.txtTotalMouvementDebit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalMouvementCredit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimer.ResumeLayout(False)
        Me.grpImprimer.PerformLayout()
        Me.grpPeriode.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.tabBalance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBalance.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
