Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.Data
Imports VELRELIA.Forms
Imports VELRELIA.Common
Imports VELRELIA.ControlsLook
Partial Public Class frmSubvention
    Inherits VELRELIA.Forms.FormTS

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubvention))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageSubvention = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grdSubvention = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsSubvention = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPageSubventionPeriode = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdRappelPeriodePrecedente = New Infragistics.Win.Misc.UltraButton
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboFiltrePeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.grdSubventionPeriode = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsSubventionPeriode = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grdSubventionMotif = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsSubventionMotif = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageSubventionVar = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grdSubventionVar = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsSubventionVar = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPageSubventionVarTranche = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche = New Infragistics.Win.Misc.UltraButton
        Me.BoutonsSubventionVarTranche = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.BoutonsBareme = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdBareme = New VELRELIA.ControlsLook.TS_Grid
        Me.grdSubventionVarTranche = New VELRELIA.ControlsLook.TS_Grid
        Me.cboFiltrePeriodeTranche = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.grpInfosSubventionVarTranche = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblInfosSubventionVarTranche = New System.Windows.Forms.Label
        Me.tabSubvention = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabFondsSociaux = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TS_TabControl1 = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cmdRappelPeriodePrecedenteBareme = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        Me.tabPageSubvention.SuspendLayout()
        Me.tabPageSubventionPeriode.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.tabPageSubventionVar.SuspendLayout()
        Me.tabPageSubventionVarTranche.SuspendLayout()
        Me.grpInfosSubventionVarTranche.SuspendLayout()
        CType(Me.tabSubvention, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSubvention.SuspendLayout()
        CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabSubvention)
        Me.pnlForm.Size = New System.Drawing.Size(992, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.tabSubvention, 0)
        '
        'tabPageSubvention
        '
        Me.tabPageSubvention.Controls.Add(Me.grdSubvention)
        Me.tabPageSubvention.Controls.Add(Me.UltraLabel1)
        Me.tabPageSubvention.Controls.Add(Me.BoutonsSubvention)
        Me.tabPageSubvention.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSubvention.Name = "tabPageSubvention"
        Me.tabPageSubvention.Size = New System.Drawing.Size(988, 535)
        '
        'grdSubvention
        '
        Me.grdSubvention.ActiveCell = Nothing
        Me.grdSubvention.ActiveRow = Nothing
        Me.grdSubvention.AfficheAjoutPanier = False
        Me.grdSubvention.AfficheAucuneDonnee = False
        Me.grdSubvention.AfficheExpand = False
        Me.grdSubvention.AfficheExportExcel = False
        Me.grdSubvention.AfficheExportMail = False
        Me.grdSubvention.AfficheImprimer = False
        Me.grdSubvention.AfficheLigneActive = False
        Me.grdSubvention.AfficheNbLigne = True
        Me.grdSubvention.AfficheNbSelect = False
        Me.grdSubvention.AfficheRecherche = False
        Me.grdSubvention.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdSubvention.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdSubvention.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdSubvention.BackColor = System.Drawing.SystemColors.Control
        Me.grdSubvention.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdSubvention.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdSubvention.ColonneSelect = Nothing
        Me.grdSubvention.ColToSearch = Nothing
        Me.grdSubvention.ColumnsSortedByValue = CType(resources.GetObject("grdSubvention.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSubvention.CreationFilter = Nothing
        Me.grdSubvention.DataErrorCellAppearance = Appearance1
        Me.grdSubvention.DataSource = Nothing
        Me.grdSubvention.DefaultRowHeight = -1
        Me.grdSubvention.ExpandDetail = True
        Me.grdSubvention.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdSubvention.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdSubvention.LigneActive = 0
        Me.grdSubvention.Location = New System.Drawing.Point(10, 49)
        Me.grdSubvention.MarqueeText = ""
        Me.grdSubvention.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdSubvention.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Defaut
        Me.grdSubvention.Name = "grdSubvention"
        Me.grdSubvention.NbSelect = 0
        Me.grdSubvention.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdSubvention.RowSelectorWidth = 0
        Me.grdSubvention.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdSubvention.RowSpacingBefore = -1
        Me.grdSubvention.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSubvention.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSubvention.Size = New System.Drawing.Size(723, 470)
        Me.grdSubvention.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSubvention.TabIndex = 26
        Me.grdSubvention.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSubvention.ToolTipText = ""
        Me.grdSubvention.UnSelectRow = True
        Me.grdSubvention.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraLabel1
        '
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(10, 14)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(335, 24)
        Me.UltraLabel1.TabIndex = 25
        Me.UltraLabel1.Text = "Configuration des Aides"
        '
        'BoutonsSubvention
        '
        Me.BoutonsSubvention.Ajout = True
        Me.BoutonsSubvention.AjoutEnabled = True
        Me.BoutonsSubvention.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSubvention.Cancel = False
        Me.BoutonsSubvention.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSubvention.Location = New System.Drawing.Point(744, 42)
        Me.BoutonsSubvention.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.BoutonsSubvention.Modification = True
        Me.BoutonsSubvention.ModificationEnabled = True
        Me.BoutonsSubvention.Name = "BoutonsSubvention"
        Me.BoutonsSubvention.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsSubvention.Suppression = True
        Me.BoutonsSubvention.SuppressionEnabled = True
        Me.BoutonsSubvention.TabIndex = 27
        Me.BoutonsSubvention.TextAjouter = "Ajouter"
        Me.BoutonsSubvention.TextAnnuler = "Annuler"
        Me.BoutonsSubvention.TextModifier = "Modifier"
        Me.BoutonsSubvention.TextSupprimer = "Supprimer"
        '
        'tabPageSubventionPeriode
        '
        Me.tabPageSubventionPeriode.Controls.Add(Me.cmdRappelPeriodePrecedente)
        Me.tabPageSubventionPeriode.Controls.Add(Me.cboImprimante)
        Me.tabPageSubventionPeriode.Controls.Add(Me.cmdImprimer)
        Me.tabPageSubventionPeriode.Controls.Add(Me.cboFiltrePeriode)
        Me.tabPageSubventionPeriode.Controls.Add(Me.grdSubventionPeriode)
        Me.tabPageSubventionPeriode.Controls.Add(Me.UltraLabel10)
        Me.tabPageSubventionPeriode.Controls.Add(Me.BoutonsSubventionPeriode)
        Me.tabPageSubventionPeriode.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSubventionPeriode.Name = "tabPageSubventionPeriode"
        Me.tabPageSubventionPeriode.Size = New System.Drawing.Size(988, 535)
        '
        'cmdRappelPeriodePrecedente
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdRappelPeriodePrecedente.Appearance = Appearance4
        Me.cmdRappelPeriodePrecedente.ButtonStyle = Infragistics.Win.UIElementButtonStyle.OutlookGroup
        Me.cmdRappelPeriodePrecedente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRappelPeriodePrecedente.Location = New System.Drawing.Point(628, 494)
        Me.cmdRappelPeriodePrecedente.Name = "cmdRappelPeriodePrecedente"
        Me.cmdRappelPeriodePrecedente.Size = New System.Drawing.Size(158, 25)
        Me.cmdRappelPeriodePrecedente.TabIndex = 45
        Me.cmdRappelPeriodePrecedente.Text = "Idem période précédente"
        Me.cmdRappelPeriodePrecedente.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.SystemColors.Control
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(384, 53)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(239, 24)
        Me.cboImprimante.TabIndex = 44
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(634, 45)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimer.TabIndex = 43
        '
        'cboFiltrePeriode
        '
        Me.cboFiltrePeriode.ActiveRow = Nothing
        Me.cboFiltrePeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboFiltrePeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboFiltrePeriode.Location = New System.Drawing.Point(430, 15)
        Me.cboFiltrePeriode.Name = "cboFiltrePeriode"
        Me.cboFiltrePeriode.SelectedRow = Nothing
        Me.cboFiltrePeriode.Size = New System.Drawing.Size(282, 23)
        Me.cboFiltrePeriode.TabIndex = 24
        Me.cboFiltrePeriode.Value = Nothing
        '
        'grdSubventionPeriode
        '
        Me.grdSubventionPeriode.ActiveCell = Nothing
        Me.grdSubventionPeriode.ActiveRow = Nothing
        Me.grdSubventionPeriode.AfficheAjoutPanier = False
        Me.grdSubventionPeriode.AfficheAucuneDonnee = False
        Me.grdSubventionPeriode.AfficheExpand = False
        Me.grdSubventionPeriode.AfficheExportExcel = False
        Me.grdSubventionPeriode.AfficheExportMail = False
        Me.grdSubventionPeriode.AfficheImprimer = False
        Me.grdSubventionPeriode.AfficheLigneActive = False
        Me.grdSubventionPeriode.AfficheNbLigne = True
        Me.grdSubventionPeriode.AfficheNbSelect = False
        Me.grdSubventionPeriode.AfficheRecherche = False
        Me.grdSubventionPeriode.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdSubventionPeriode.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdSubventionPeriode.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdSubventionPeriode.BackColor = System.Drawing.SystemColors.Control
        Me.grdSubventionPeriode.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdSubventionPeriode.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdSubventionPeriode.ColonneSelect = Nothing
        Me.grdSubventionPeriode.ColToSearch = Nothing
        Me.grdSubventionPeriode.ColumnsSortedByValue = CType(resources.GetObject("grdSubventionPeriode.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSubventionPeriode.CreationFilter = Nothing
        Me.grdSubventionPeriode.DataErrorCellAppearance = Appearance2
        Me.grdSubventionPeriode.DataSource = Nothing
        Me.grdSubventionPeriode.DefaultRowHeight = -1
        Me.grdSubventionPeriode.ExpandDetail = True
        Me.grdSubventionPeriode.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdSubventionPeriode.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdSubventionPeriode.LigneActive = 0
        Me.grdSubventionPeriode.Location = New System.Drawing.Point(10, 94)
        Me.grdSubventionPeriode.MarqueeText = ""
        Me.grdSubventionPeriode.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdSubventionPeriode.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Defaut
        Me.grdSubventionPeriode.Name = "grdSubventionPeriode"
        Me.grdSubventionPeriode.NbSelect = 0
        Me.grdSubventionPeriode.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdSubventionPeriode.RowSelectorWidth = 0
        Me.grdSubventionPeriode.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdSubventionPeriode.RowSpacingBefore = -1
        Me.grdSubventionPeriode.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSubventionPeriode.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSubventionPeriode.Size = New System.Drawing.Size(618, 425)
        Me.grdSubventionPeriode.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSubventionPeriode.TabIndex = 21
        Me.grdSubventionPeriode.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSubventionPeriode.ToolTipText = ""
        Me.grdSubventionPeriode.UnSelectRow = True
        Me.grdSubventionPeriode.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraLabel10
        '
        Me.UltraLabel10.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel10.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel10.Location = New System.Drawing.Point(10, 14)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(414, 24)
        Me.UltraLabel10.TabIndex = 20
        Me.UltraLabel10.Text = "Montant des Aides pour la période"
        '
        'BoutonsSubventionPeriode
        '
        Me.BoutonsSubventionPeriode.Ajout = False
        Me.BoutonsSubventionPeriode.AjoutEnabled = False
        Me.BoutonsSubventionPeriode.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSubventionPeriode.Cancel = False
        Me.BoutonsSubventionPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSubventionPeriode.Location = New System.Drawing.Point(634, 86)
        Me.BoutonsSubventionPeriode.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.BoutonsSubventionPeriode.Modification = True
        Me.BoutonsSubventionPeriode.ModificationEnabled = True
        Me.BoutonsSubventionPeriode.Name = "BoutonsSubventionPeriode"
        Me.BoutonsSubventionPeriode.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsSubventionPeriode.Suppression = False
        Me.BoutonsSubventionPeriode.SuppressionEnabled = False
        Me.BoutonsSubventionPeriode.TabIndex = 22
        Me.BoutonsSubventionPeriode.TextAjouter = "Ajouter"
        Me.BoutonsSubventionPeriode.TextAnnuler = "Annuler"
        Me.BoutonsSubventionPeriode.TextModifier = "Modifier"
        Me.BoutonsSubventionPeriode.TextSupprimer = "Supprimer"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.grdSubventionMotif)
        Me.UltraTabPageControl1.Controls.Add(Me.BoutonsSubventionMotif)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(988, 535)
        '
        'grdSubventionMotif
        '
        Me.grdSubventionMotif.ActiveCell = Nothing
        Me.grdSubventionMotif.ActiveRow = Nothing
        Me.grdSubventionMotif.AfficheAjoutPanier = False
        Me.grdSubventionMotif.AfficheAucuneDonnee = False
        Me.grdSubventionMotif.AfficheExpand = False
        Me.grdSubventionMotif.AfficheExportExcel = False
        Me.grdSubventionMotif.AfficheExportMail = False
        Me.grdSubventionMotif.AfficheImprimer = False
        Me.grdSubventionMotif.AfficheLigneActive = False
        Me.grdSubventionMotif.AfficheNbLigne = True
        Me.grdSubventionMotif.AfficheNbSelect = False
        Me.grdSubventionMotif.AfficheRecherche = False
        Me.grdSubventionMotif.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdSubventionMotif.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdSubventionMotif.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdSubventionMotif.BackColor = System.Drawing.SystemColors.Control
        Me.grdSubventionMotif.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdSubventionMotif.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdSubventionMotif.ColonneSelect = Nothing
        Me.grdSubventionMotif.ColToSearch = Nothing
        Me.grdSubventionMotif.ColumnsSortedByValue = CType(resources.GetObject("grdSubventionMotif.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSubventionMotif.CreationFilter = Nothing
        Me.grdSubventionMotif.DataErrorCellAppearance = Appearance3
        Me.grdSubventionMotif.DataSource = Nothing
        Me.grdSubventionMotif.DefaultRowHeight = -1
        Me.grdSubventionMotif.ExpandDetail = True
        Me.grdSubventionMotif.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdSubventionMotif.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdSubventionMotif.LigneActive = 0
        Me.grdSubventionMotif.Location = New System.Drawing.Point(10, 49)
        Me.grdSubventionMotif.MarqueeText = ""
        Me.grdSubventionMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdSubventionMotif.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Defaut
        Me.grdSubventionMotif.Name = "grdSubventionMotif"
        Me.grdSubventionMotif.NbSelect = 0
        Me.grdSubventionMotif.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdSubventionMotif.RowSelectorWidth = 0
        Me.grdSubventionMotif.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdSubventionMotif.RowSpacingBefore = -1
        Me.grdSubventionMotif.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSubventionMotif.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSubventionMotif.Size = New System.Drawing.Size(437, 470)
        Me.grdSubventionMotif.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSubventionMotif.TabIndex = 28
        Me.grdSubventionMotif.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSubventionMotif.ToolTipText = ""
        Me.grdSubventionMotif.UnSelectRow = True
        Me.grdSubventionMotif.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsSubventionMotif
        '
        Me.BoutonsSubventionMotif.Ajout = True
        Me.BoutonsSubventionMotif.AjoutEnabled = True
        Me.BoutonsSubventionMotif.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSubventionMotif.Cancel = False
        Me.BoutonsSubventionMotif.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSubventionMotif.Location = New System.Drawing.Point(453, 41)
        Me.BoutonsSubventionMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.BoutonsSubventionMotif.Modification = True
        Me.BoutonsSubventionMotif.ModificationEnabled = True
        Me.BoutonsSubventionMotif.Name = "BoutonsSubventionMotif"
        Me.BoutonsSubventionMotif.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsSubventionMotif.Suppression = True
        Me.BoutonsSubventionMotif.SuppressionEnabled = True
        Me.BoutonsSubventionMotif.TabIndex = 29
        Me.BoutonsSubventionMotif.TextAjouter = "Ajouter"
        Me.BoutonsSubventionMotif.TextAnnuler = "Annuler"
        Me.BoutonsSubventionMotif.TextModifier = "Modifier"
        Me.BoutonsSubventionMotif.TextSupprimer = "Supprimer"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(10, 14)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(414, 24)
        Me.UltraLabel2.TabIndex = 26
        Me.UltraLabel2.Text = "Configuration des Motifs des Aides"
        '
        'tabPageSubventionVar
        '
        Me.tabPageSubventionVar.Controls.Add(Me.grdSubventionVar)
        Me.tabPageSubventionVar.Controls.Add(Me.UltraLabel3)
        Me.tabPageSubventionVar.Controls.Add(Me.BoutonsSubventionVar)
        Me.tabPageSubventionVar.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSubventionVar.Name = "tabPageSubventionVar"
        Me.tabPageSubventionVar.Size = New System.Drawing.Size(988, 535)
        '
        'grdSubventionVar
        '
        Me.grdSubventionVar.ActiveCell = Nothing
        Me.grdSubventionVar.ActiveRow = Nothing
        Me.grdSubventionVar.AfficheAjoutPanier = False
        Me.grdSubventionVar.AfficheAucuneDonnee = False
        Me.grdSubventionVar.AfficheExpand = False
        Me.grdSubventionVar.AfficheExportExcel = False
        Me.grdSubventionVar.AfficheExportMail = False
        Me.grdSubventionVar.AfficheImprimer = False
        Me.grdSubventionVar.AfficheLigneActive = False
        Me.grdSubventionVar.AfficheNbLigne = True
        Me.grdSubventionVar.AfficheNbSelect = False
        Me.grdSubventionVar.AfficheRecherche = False
        Me.grdSubventionVar.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdSubventionVar.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdSubventionVar.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdSubventionVar.BackColor = System.Drawing.SystemColors.Control
        Me.grdSubventionVar.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdSubventionVar.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdSubventionVar.ColonneSelect = Nothing
        Me.grdSubventionVar.ColToSearch = Nothing
        Me.grdSubventionVar.ColumnsSortedByValue = CType(resources.GetObject("grdSubventionVar.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSubventionVar.CreationFilter = Nothing
        Me.grdSubventionVar.DataErrorCellAppearance = Appearance5
        Me.grdSubventionVar.DataSource = Nothing
        Me.grdSubventionVar.DefaultRowHeight = -1
        Me.grdSubventionVar.ExpandDetail = True
        Me.grdSubventionVar.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdSubventionVar.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdSubventionVar.LigneActive = 0
        Me.grdSubventionVar.Location = New System.Drawing.Point(10, 49)
        Me.grdSubventionVar.MarqueeText = ""
        Me.grdSubventionVar.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdSubventionVar.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Defaut
        Me.grdSubventionVar.Name = "grdSubventionVar"
        Me.grdSubventionVar.NbSelect = 0
        Me.grdSubventionVar.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdSubventionVar.RowSelectorWidth = 0
        Me.grdSubventionVar.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdSubventionVar.RowSpacingBefore = -1
        Me.grdSubventionVar.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSubventionVar.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSubventionVar.Size = New System.Drawing.Size(723, 470)
        Me.grdSubventionVar.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSubventionVar.TabIndex = 29
        Me.grdSubventionVar.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSubventionVar.ToolTipText = ""
        Me.grdSubventionVar.UnSelectRow = True
        Me.grdSubventionVar.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraLabel3
        '
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(10, 14)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(440, 24)
        Me.UltraLabel3.TabIndex = 28
        Me.UltraLabel3.Text = "Configuration des Aides Variables"
        '
        'BoutonsSubventionVar
        '
        Me.BoutonsSubventionVar.Ajout = True
        Me.BoutonsSubventionVar.AjoutEnabled = True
        Me.BoutonsSubventionVar.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSubventionVar.Cancel = False
        Me.BoutonsSubventionVar.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSubventionVar.Location = New System.Drawing.Point(744, 42)
        Me.BoutonsSubventionVar.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.BoutonsSubventionVar.Modification = True
        Me.BoutonsSubventionVar.ModificationEnabled = True
        Me.BoutonsSubventionVar.Name = "BoutonsSubventionVar"
        Me.BoutonsSubventionVar.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsSubventionVar.Suppression = True
        Me.BoutonsSubventionVar.SuppressionEnabled = True
        Me.BoutonsSubventionVar.TabIndex = 30
        Me.BoutonsSubventionVar.TextAjouter = "Ajouter"
        Me.BoutonsSubventionVar.TextAnnuler = "Annuler"
        Me.BoutonsSubventionVar.TextModifier = "Modifier"
        Me.BoutonsSubventionVar.TextSupprimer = "Supprimer"
        '
        'tabPageSubventionVarTranche
        '
        Me.tabPageSubventionVarTranche.Controls.Add(Me.cmdRappelPeriodePrecedenteBareme)
        Me.tabPageSubventionVarTranche.Controls.Add(Me.cmdRappelPeriodePrecedenteSubventionVarTranche)
        Me.tabPageSubventionVarTranche.Controls.Add(Me.BoutonsSubventionVarTranche)
        Me.tabPageSubventionVarTranche.Controls.Add(Me.BoutonsBareme)
        Me.tabPageSubventionVarTranche.Controls.Add(Me.grdBareme)
        Me.tabPageSubventionVarTranche.Controls.Add(Me.grdSubventionVarTranche)
        Me.tabPageSubventionVarTranche.Controls.Add(Me.cboFiltrePeriodeTranche)
        Me.tabPageSubventionVarTranche.Controls.Add(Me.UltraLabel4)
        Me.tabPageSubventionVarTranche.Controls.Add(Me.grpInfosSubventionVarTranche)
        Me.tabPageSubventionVarTranche.Location = New System.Drawing.Point(2, 34)
        Me.tabPageSubventionVarTranche.Name = "tabPageSubventionVarTranche"
        Me.tabPageSubventionVarTranche.Size = New System.Drawing.Size(988, 535)
        '
        'cmdRappelPeriodePrecedenteSubventionVarTranche
        '
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche.Appearance = Appearance9
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche.ButtonStyle = Infragistics.Win.UIElementButtonStyle.OutlookGroup
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche.Location = New System.Drawing.Point(897, 317)
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche.Name = "cmdRappelPeriodePrecedenteSubventionVarTranche"
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche.Size = New System.Drawing.Size(87, 47)
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche.TabIndex = 69
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche.Text = "Idem période précédente"
        Me.cmdRappelPeriodePrecedenteSubventionVarTranche.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BoutonsSubventionVarTranche
        '
        Me.BoutonsSubventionVarTranche.Ajout = True
        Me.BoutonsSubventionVarTranche.AjoutEnabled = True
        Me.BoutonsSubventionVarTranche.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSubventionVarTranche.Cancel = False
        Me.BoutonsSubventionVarTranche.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSubventionVarTranche.Location = New System.Drawing.Point(899, 92)
        Me.BoutonsSubventionVarTranche.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.BoutonsSubventionVarTranche.Modification = True
        Me.BoutonsSubventionVarTranche.ModificationEnabled = True
        Me.BoutonsSubventionVarTranche.Name = "BoutonsSubventionVarTranche"
        Me.BoutonsSubventionVarTranche.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsSubventionVarTranche.Suppression = True
        Me.BoutonsSubventionVarTranche.SuppressionEnabled = True
        Me.BoutonsSubventionVarTranche.TabIndex = 67
        Me.BoutonsSubventionVarTranche.TextAjouter = "Ajouter"
        Me.BoutonsSubventionVarTranche.TextAnnuler = "Annuler"
        Me.BoutonsSubventionVarTranche.TextModifier = "Modifier"
        Me.BoutonsSubventionVarTranche.TextSupprimer = "Supprimer"
        '
        'BoutonsBareme
        '
        Me.BoutonsBareme.Ajout = True
        Me.BoutonsBareme.AjoutEnabled = True
        Me.BoutonsBareme.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsBareme.Cancel = False
        Me.BoutonsBareme.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsBareme.Location = New System.Drawing.Point(899, 386)
        Me.BoutonsBareme.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.BoutonsBareme.Modification = True
        Me.BoutonsBareme.ModificationEnabled = True
        Me.BoutonsBareme.Name = "BoutonsBareme"
        Me.BoutonsBareme.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsBareme.Suppression = True
        Me.BoutonsBareme.SuppressionEnabled = True
        Me.BoutonsBareme.TabIndex = 66
        Me.BoutonsBareme.TextAjouter = "Ajouter"
        Me.BoutonsBareme.TextAnnuler = "Annuler"
        Me.BoutonsBareme.TextModifier = "Modifier"
        Me.BoutonsBareme.TextSupprimer = "Supprimer"
        '
        'grdBareme
        '
        Me.grdBareme.ActiveCell = Nothing
        Me.grdBareme.ActiveRow = Nothing
        Me.grdBareme.AfficheAjoutPanier = False
        Me.grdBareme.AfficheAucuneDonnee = False
        Me.grdBareme.AfficheExpand = False
        Me.grdBareme.AfficheExportExcel = False
        Me.grdBareme.AfficheExportMail = False
        Me.grdBareme.AfficheImprimer = True
        Me.grdBareme.AfficheLigneActive = False
        Me.grdBareme.AfficheNbLigne = True
        Me.grdBareme.AfficheNbSelect = False
        Me.grdBareme.AfficheRecherche = False
        Me.grdBareme.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdBareme.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdBareme.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdBareme.BackColor = System.Drawing.SystemColors.Control
        Me.grdBareme.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBareme.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdBareme.ColonneSelect = Nothing
        Me.grdBareme.ColToSearch = Nothing
        Me.grdBareme.ColumnsSortedByValue = CType(resources.GetObject("grdBareme.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBareme.CreationFilter = Nothing
        Me.grdBareme.DataErrorCellAppearance = Appearance11
        Me.grdBareme.DataSource = Nothing
        Me.grdBareme.DefaultRowHeight = -1
        Me.grdBareme.ExpandDetail = True
        Me.grdBareme.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBareme.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdBareme.LigneActive = 0
        Me.grdBareme.Location = New System.Drawing.Point(10, 393)
        Me.grdBareme.MarqueeText = ""
        Me.grdBareme.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdBareme.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Defaut
        Me.grdBareme.Name = "grdBareme"
        Me.grdBareme.NbSelect = 0
        Me.grdBareme.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdBareme.RowSelectorWidth = 0
        Me.grdBareme.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBareme.RowSpacingBefore = -1
        Me.grdBareme.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBareme.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdBareme.Size = New System.Drawing.Size(881, 131)
        Me.grdBareme.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBareme.TabIndex = 65
        Me.grdBareme.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBareme.Text = "Barèmes utilisables par les tranches"
        Me.grdBareme.ToolTipText = ""
        Me.grdBareme.UnSelectRow = True
        Me.grdBareme.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdSubventionVarTranche
        '
        Me.grdSubventionVarTranche.ActiveCell = Nothing
        Me.grdSubventionVarTranche.ActiveRow = Nothing
        Me.grdSubventionVarTranche.AfficheAjoutPanier = False
        Me.grdSubventionVarTranche.AfficheAucuneDonnee = False
        Me.grdSubventionVarTranche.AfficheExpand = False
        Me.grdSubventionVarTranche.AfficheExportExcel = False
        Me.grdSubventionVarTranche.AfficheExportMail = False
        Me.grdSubventionVarTranche.AfficheImprimer = False
        Me.grdSubventionVarTranche.AfficheLigneActive = False
        Me.grdSubventionVarTranche.AfficheNbLigne = True
        Me.grdSubventionVarTranche.AfficheNbSelect = False
        Me.grdSubventionVarTranche.AfficheRecherche = False
        Me.grdSubventionVarTranche.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdSubventionVarTranche.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdSubventionVarTranche.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdSubventionVarTranche.BackColor = System.Drawing.SystemColors.Control
        Me.grdSubventionVarTranche.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdSubventionVarTranche.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdSubventionVarTranche.ColonneSelect = Nothing
        Me.grdSubventionVarTranche.ColToSearch = Nothing
        Me.grdSubventionVarTranche.ColumnsSortedByValue = CType(resources.GetObject("grdSubventionVarTranche.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSubventionVarTranche.CreationFilter = Nothing
        Me.grdSubventionVarTranche.DataErrorCellAppearance = Appearance12
        Me.grdSubventionVarTranche.DataSource = Nothing
        Me.grdSubventionVarTranche.DefaultRowHeight = -1
        Me.grdSubventionVarTranche.ExpandDetail = True
        Me.grdSubventionVarTranche.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdSubventionVarTranche.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdSubventionVarTranche.LigneActive = 0
        Me.grdSubventionVarTranche.Location = New System.Drawing.Point(10, 99)
        Me.grdSubventionVarTranche.MarqueeText = ""
        Me.grdSubventionVarTranche.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdSubventionVarTranche.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Defaut
        Me.grdSubventionVarTranche.Name = "grdSubventionVarTranche"
        Me.grdSubventionVarTranche.NbSelect = 0
        Me.grdSubventionVarTranche.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdSubventionVarTranche.RowSelectorWidth = 0
        Me.grdSubventionVarTranche.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdSubventionVarTranche.RowSpacingBefore = -1
        Me.grdSubventionVarTranche.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSubventionVarTranche.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSubventionVarTranche.Size = New System.Drawing.Size(881, 278)
        Me.grdSubventionVarTranche.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSubventionVarTranche.TabIndex = 64
        Me.grdSubventionVarTranche.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSubventionVarTranche.ToolTipText = ""
        Me.grdSubventionVarTranche.UnSelectRow = True
        Me.grdSubventionVarTranche.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboFiltrePeriodeTranche
        '
        Me.cboFiltrePeriodeTranche.ActiveRow = Nothing
        Me.cboFiltrePeriodeTranche.BackColor = System.Drawing.Color.Transparent
        Me.cboFiltrePeriodeTranche.ForeColor = System.Drawing.Color.Navy
        Me.cboFiltrePeriodeTranche.Location = New System.Drawing.Point(639, 15)
        Me.cboFiltrePeriodeTranche.Name = "cboFiltrePeriodeTranche"
        Me.cboFiltrePeriodeTranche.SelectedRow = Nothing
        Me.cboFiltrePeriodeTranche.Size = New System.Drawing.Size(282, 23)
        Me.cboFiltrePeriodeTranche.TabIndex = 63
        Me.cboFiltrePeriodeTranche.Value = Nothing
        '
        'UltraLabel4
        '
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(10, 14)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(623, 24)
        Me.UltraLabel4.TabIndex = 62
        Me.UltraLabel4.Text = "Tranches des aides variables et leur montant pour la période"
        '
        'grpInfosSubventionVarTranche
        '
        Me.grpInfosSubventionVarTranche.BackColor = System.Drawing.Color.Transparent
        Me.grpInfosSubventionVarTranche.Controls.Add(Me.UltraPictureBox1)
        Me.grpInfosSubventionVarTranche.Controls.Add(Me.lblInfosSubventionVarTranche)
        Me.grpInfosSubventionVarTranche.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpInfosSubventionVarTranche.Location = New System.Drawing.Point(10, 46)
        Me.grpInfosSubventionVarTranche.Name = "grpInfosSubventionVarTranche"
        Me.grpInfosSubventionVarTranche.Size = New System.Drawing.Size(967, 42)
        Me.grpInfosSubventionVarTranche.TabIndex = 61
        Me.grpInfosSubventionVarTranche.TabStop = False
        '
        'UltraPictureBox1
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance16
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(13, 0)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 54
        '
        'lblInfosSubventionVarTranche
        '
        Me.lblInfosSubventionVarTranche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblInfosSubventionVarTranche.BackColor = System.Drawing.Color.Transparent
        Me.lblInfosSubventionVarTranche.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfosSubventionVarTranche.ForeColor = System.Drawing.Color.Black
        Me.lblInfosSubventionVarTranche.Location = New System.Drawing.Point(43, 17)
        Me.lblInfosSubventionVarTranche.Name = "lblInfosSubventionVarTranche"
        Me.lblInfosSubventionVarTranche.Size = New System.Drawing.Size(918, 22)
        Me.lblInfosSubventionVarTranche.TabIndex = 52
        Me.lblInfosSubventionVarTranche.Text = "Lorsque plusieurs tranches sont définies pour une même aide variable, seule la tra" & _
            "nche apportant le plus haut montant d'aide sera retenue."
        '
        'tabSubvention
        '
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.GlassBottom
        Me.tabSubvention.Appearance = Appearance15
        Me.tabSubvention.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.tabSubvention.ClientAreaAppearance = Appearance13
        Me.tabSubvention.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tabSubvention.Controls.Add(Me.tabPageSubvention)
        Me.tabSubvention.Controls.Add(Me.tabPageSubventionPeriode)
        Me.tabSubvention.Controls.Add(Me.UltraTabPageControl1)
        Me.tabSubvention.Controls.Add(Me.tabPageSubventionVar)
        Me.tabSubvention.Controls.Add(Me.tabPageSubventionVarTranche)
        Me.tabSubvention.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSubvention.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabSubvention.Location = New System.Drawing.Point(0, 0)
        Me.tabSubvention.MinTabWidth = 180
        Me.tabSubvention.Name = "tabSubvention"
        Appearance14.FontData.BoldAsString = "True"
        Me.tabSubvention.SelectedTabAppearance = Appearance14
        Me.tabSubvention.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tabSubvention.Size = New System.Drawing.Size(992, 571)
        Me.tabSubvention.TabIndex = 3
        UltraTab1.Key = "Subvention"
        UltraTab1.TabPage = Me.tabPageSubvention
        UltraTab1.Text = "Liste des Aides"
        UltraTab2.Key = "SubventionPeriode"
        UltraTab2.TabPage = Me.tabPageSubventionPeriode
        UltraTab2.Text = "Montants par période"
        UltraTab3.Key = "SubventionMotif"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Liste des Motifs des Aides"
        UltraTab4.Key = "SubventionVar"
        UltraTab4.TabPage = Me.tabPageSubventionVar
        UltraTab4.Text = "Liste des Aides Variables"
        UltraTab5.Key = "SubventionVarTranche"
        UltraTab5.TabPage = Me.tabPageSubventionVarTranche
        UltraTab5.Text = "Tranches des Aides Variables par période"
        Me.tabSubvention.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.tabSubvention.TabSize = New System.Drawing.Size(0, 30)
        Me.tabSubvention.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(988, 535)
        '
        'tabFondsSociaux
        '
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.GlassBottom
        Me.tabFondsSociaux.Appearance = Appearance6
        Me.tabFondsSociaux.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.tabFondsSociaux.ClientAreaAppearance = Appearance7
        Me.tabFondsSociaux.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabFondsSociaux.Location = New System.Drawing.Point(0, 0)
        Me.tabFondsSociaux.Name = "tabFondsSociaux"
        Appearance17.BackColor = System.Drawing.Color.White
        Appearance17.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance17.FontData.BoldAsString = "True"
        Appearance17.FontData.Name = "Trebuchet MS"
        Appearance17.FontData.SizeInPoints = 10.0!
        Me.tabFondsSociaux.SelectedTabAppearance = Appearance17
        Me.tabFondsSociaux.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabFondsSociaux.Size = New System.Drawing.Size(200, 100)
        Me.tabFondsSociaux.TabIndex = 0
        Me.tabFondsSociaux.TabSize = New System.Drawing.Size(0, 30)
        Me.tabFondsSociaux.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(196, 77)
        '
        'TS_TabControl1
        '
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.GlassBottom
        Me.TS_TabControl1.Appearance = Appearance18
        Me.TS_TabControl1.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.TS_TabControl1.ClientAreaAppearance = Appearance10
        Me.TS_TabControl1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.TS_TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TS_TabControl1.Name = "TS_TabControl1"
        Appearance19.BackColor = System.Drawing.Color.White
        Appearance19.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance19.FontData.BoldAsString = "True"
        Appearance19.FontData.Name = "Trebuchet MS"
        Appearance19.FontData.SizeInPoints = 10.0!
        Me.TS_TabControl1.SelectedTabAppearance = Appearance19
        Me.TS_TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.TS_TabControl1.Size = New System.Drawing.Size(200, 100)
        Me.TS_TabControl1.TabIndex = 0
        Me.TS_TabControl1.TabSize = New System.Drawing.Size(0, 30)
        Me.TS_TabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(196, 77)
        '
        'cmdRappelPeriodePrecedenteBareme
        '
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdRappelPeriodePrecedenteBareme.Appearance = Appearance8
        Me.cmdRappelPeriodePrecedenteBareme.ButtonStyle = Infragistics.Win.UIElementButtonStyle.OutlookGroup
        Me.cmdRappelPeriodePrecedenteBareme.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRappelPeriodePrecedenteBareme.Location = New System.Drawing.Point(897, 484)
        Me.cmdRappelPeriodePrecedenteBareme.Name = "cmdRappelPeriodePrecedenteBareme"
        Me.cmdRappelPeriodePrecedenteBareme.Size = New System.Drawing.Size(87, 47)
        Me.cmdRappelPeriodePrecedenteBareme.TabIndex = 70
        Me.cmdRappelPeriodePrecedenteBareme.Text = "Idem période précédente"
        Me.cmdRappelPeriodePrecedenteBareme.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'frmSubvention
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmSubvention"
        Me.Text = "Aides"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageSubvention.ResumeLayout(False)
        Me.tabPageSubventionPeriode.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.tabPageSubventionVar.ResumeLayout(False)
        Me.tabPageSubventionVarTranche.ResumeLayout(False)
        Me.grpInfosSubventionVarTranche.ResumeLayout(False)
        CType(Me.tabSubvention, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSubvention.ResumeLayout(False)
        CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
