<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSondage
    Inherits VELRELIA.Forms.FormTS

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
        Me.components = New System.ComponentModel.Container
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSondage))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim PaintElement1 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim GradientEffect1 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect
        Dim View3DAppearance1 As Infragistics.UltraChart.Resources.Appearance.View3DAppearance = New Infragistics.UltraChart.Resources.Appearance.View3DAppearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabSondage = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdAppliquerConfig = New Infragistics.Win.Misc.UltraButton
        Me.BoutonsSondage = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdSondage = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreConfig = New System.Windows.Forms.Label
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdHistoImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriodeHisto = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.cboHistoEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpSelectionHisto = New System.Windows.Forms.GroupBox
        Me.filterHistorique = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdHistoSondage = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteInfo = New System.Windows.Forms.Label
        Me.pnlStatComboSondage = New System.Windows.Forms.Panel
        Me.cboStatSondage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.grdStatSondage = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpImprimante = New System.Windows.Forms.GroupBox
        Me.cboStatImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdStatImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitreEdition = New System.Windows.Forms.Label
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.optStat = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblStatAucuneDonnee = New System.Windows.Forms.Label
        Me.chartSondage = New Infragistics.Win.UltraWinChart.UltraChart
        Me.pnlForm.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpPeriodeHisto.SuspendLayout()
        Me.grpSelectionHisto.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.pnlStatComboSondage.SuspendLayout()
        CType(Me.cboStatSondage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimante.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.optStat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartSondage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfig.SuspendLayout()
        CType(Me.tabSondage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSondage.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabSondage)
        Me.pnlForm.Size = New System.Drawing.Size(992, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabSondage, 0)
        '
        'tabSondage
        '
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Me.tabSondage.Appearance = Appearance1
        Me.tabSondage.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabSondage.ClientAreaAppearance = Appearance2
        Me.tabSondage.Controls.Add(Me.tabPageHistorique)
        Me.tabSondage.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabSondage.Controls.Add(Me.tabPageConfig)
        Me.tabSondage.Controls.Add(Me.tabPageEdition)
        Me.tabSondage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSondage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabSondage.Location = New System.Drawing.Point(0, 0)
        Me.tabSondage.MinTabWidth = 120
        Me.tabSondage.Name = "tabSondage"
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.FontData.Name = "Trebuchet MS"
        Appearance3.FontData.SizeInPoints = 10.0!
        Me.tabSondage.SelectedTabAppearance = Appearance3
        Me.tabSondage.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabSondage.Size = New System.Drawing.Size(992, 579)
        Me.tabSondage.TabIndex = 0
        UltraTab3.Key = "Historique"
        UltraTab3.TabPage = Me.tabPageHistorique
        UltraTab3.Text = "Historique"
        UltraTab1.Key = "Stat"
        UltraTab1.TabPage = Me.tabPageEdition
        UltraTab1.Text = "Statistiques"
        UltraTab2.Key = "Configuration"
        UltraTab2.TabPage = Me.tabPageConfig
        UltraTab2.Text = "Configuration"
        Me.tabSondage.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab1, UltraTab2})
        Me.tabSondage.TabSize = New System.Drawing.Size(0, 30)
        Me.tabSondage.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(988, 543)
        '
        'tabPageConfig
        '
        Me.tabPageConfig.Controls.Add(Me.cmdAppliquerConfig)
        Me.tabPageConfig.Controls.Add(Me.BoutonsSondage)
        Me.tabPageConfig.Controls.Add(Me.grdSondage)
        Me.tabPageConfig.Controls.Add(Me.lblTitreConfig)
        Me.tabPageConfig.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfig.Name = "tabPageConfig"
        Me.tabPageConfig.Size = New System.Drawing.Size(988, 543)
        '
        'cmdAppliquerConfig
        '
        Me.cmdAppliquerConfig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAppliquerConfig.Location = New System.Drawing.Point(891, 239)
        Me.cmdAppliquerConfig.Name = "cmdAppliquerConfig"
        Me.cmdAppliquerConfig.Size = New System.Drawing.Size(88, 65)
        Me.cmdAppliquerConfig.TabIndex = 4
        Me.cmdAppliquerConfig.Text = "Attribuer des participants"
        '
        'BoutonsSondage
        '
        Me.BoutonsSondage.Ajout = True
        Me.BoutonsSondage.AjoutEnabled = True
        Me.BoutonsSondage.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSondage.Cancel = False
        Me.BoutonsSondage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSondage.Location = New System.Drawing.Point(896, 59)
        Me.BoutonsSondage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.BoutonsSondage.Modification = True
        Me.BoutonsSondage.ModificationEnabled = True
        Me.BoutonsSondage.Name = "BoutonsSondage"
        Me.BoutonsSondage.Size = New System.Drawing.Size(78, 97)
        Me.BoutonsSondage.Suppression = True
        Me.BoutonsSondage.SuppressionEnabled = True
        Me.BoutonsSondage.TabIndex = 2
        Me.BoutonsSondage.TextAjouter = "Ajouter"
        Me.BoutonsSondage.TextAnnuler = "Annuler"
        Me.BoutonsSondage.TextModifier = "Modifier"
        Me.BoutonsSondage.TextSupprimer = "Supprimer"
        '
        'grdSondage
        '
        Me.grdSondage.ActiveCell = Nothing
        Me.grdSondage.ActiveRow = Nothing
        Me.grdSondage.AfficheAucuneDonnee = False
        Me.grdSondage.AfficheExpand = True
        Me.grdSondage.AfficheExportExcel = True
        Me.grdSondage.AfficheExportMail = False
        Me.grdSondage.AfficheImprimer = True
        Me.grdSondage.AfficheLigneActive = False
        Me.grdSondage.AfficheNbLigne = True
        Me.grdSondage.AfficheNbSelect = False
        Me.grdSondage.AfficheRecherche = False
        Me.grdSondage.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdSondage.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdSondage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdSondage.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSondage.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdSondage.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdSondage.ColonneSelect = Nothing
        Me.grdSondage.ColToSearch = Nothing
        Me.grdSondage.ColumnsSortedByValue = CType(resources.GetObject("grdSondage.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSondage.CreationFilter = Nothing
        Me.grdSondage.DataErrorCellAppearance = Appearance4
        Me.grdSondage.DataSource = Nothing
        Me.grdSondage.DefaultRowHeight = -1
        Me.grdSondage.ExpandDetail = True
        Me.grdSondage.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdSondage.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdSondage.LigneActive = 0
        Me.grdSondage.Location = New System.Drawing.Point(12, 68)
        Me.grdSondage.MarqueeText = ""
        Me.grdSondage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdSondage.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdSondage.Name = "grdSondage"
        Me.grdSondage.NbSelect = 0
        Me.grdSondage.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdSondage.RowSelectorWidth = 0
        Me.grdSondage.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdSondage.RowSpacingBefore = -1
        Me.grdSondage.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSondage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSondage.Size = New System.Drawing.Size(870, 442)
        Me.grdSondage.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSondage.TabIndex = 1
        Me.grdSondage.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSondage.ToolTipText = ""
        Me.grdSondage.UnSelectRow = True
        Me.grdSondage.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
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
        Me.lblTitreConfig.Text = "Configuration des sondages"
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoImprimer)
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHistorique.Controls.Add(Me.grpPeriodeHisto)
        Me.tabPageHistorique.Controls.Add(Me.cboHistoEtab)
        Me.tabPageHistorique.Controls.Add(Me.grpSelectionHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoSondage)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(988, 543)
        '
        'cmdHistoImprimer
        '
        Me.cmdHistoImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoImprimer.Enabled = False
        Me.cmdHistoImprimer.Location = New System.Drawing.Point(853, 128)
        Me.cmdHistoImprimer.Name = "cmdHistoImprimer"
        Me.cmdHistoImprimer.Size = New System.Drawing.Size(80, 33)
        Me.cmdHistoImprimer.TabIndex = 11
        '
        'cmdHistoAppliquer
        '
        Me.cmdHistoAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoAppliquer.Location = New System.Drawing.Point(11, 128)
        Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
        Me.cmdHistoAppliquer.SetText = "Visualiser"
        Me.cmdHistoAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdHistoAppliquer.TabIndex = 4
        '
        'grpPeriodeHisto
        '
        Me.grpPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeHisto.Controls.Add(Me.tsPeriodeHisto)
        Me.grpPeriodeHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpPeriodeHisto.Location = New System.Drawing.Point(12, 54)
        Me.grpPeriodeHisto.Name = "grpPeriodeHisto"
        Me.grpPeriodeHisto.Size = New System.Drawing.Size(416, 67)
        Me.grpPeriodeHisto.TabIndex = 2
        Me.grpPeriodeHisto.TabStop = False
        Me.grpPeriodeHisto.Text = "Période"
        '
        'tsPeriodeHisto
        '
        Me.tsPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeHisto.HeureVisible = False
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(9, 27)
        Me.tsPeriodeHisto.MonthPeriode = False
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(399, 37)
        Me.tsPeriodeHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.horizontal
        Me.tsPeriodeHisto.TabIndex = 1
        '
        'cboHistoEtab
        '
        Me.cboHistoEtab.ActiveRow = Nothing
        Me.cboHistoEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboHistoEtab.ConfigCommune = False
        Me.cboHistoEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboHistoEtab.Location = New System.Drawing.Point(303, 11)
        Me.cboHistoEtab.Name = "cboHistoEtab"
        Me.cboHistoEtab.SelectedRow = Nothing
        Me.cboHistoEtab.Size = New System.Drawing.Size(259, 23)
        Me.cboHistoEtab.TabIndex = 1
        Me.cboHistoEtab.ToujoursVisible = False
        Me.cboHistoEtab.Value = Nothing
        '
        'grpSelectionHisto
        '
        Me.grpSelectionHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpSelectionHisto.Controls.Add(Me.filterHistorique)
        Me.grpSelectionHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpSelectionHisto.Location = New System.Drawing.Point(445, 54)
        Me.grpSelectionHisto.Name = "grpSelectionHisto"
        Me.grpSelectionHisto.Size = New System.Drawing.Size(175, 67)
        Me.grpSelectionHisto.TabIndex = 3
        Me.grpSelectionHisto.TabStop = False
        Me.grpSelectionHisto.Text = "Sélection"
        '
        'filterHistorique
        '
        Me.filterHistorique.Appli = VELRELIA.Global.Appli.TSF
        Me.filterHistorique.BackColor = System.Drawing.Color.Transparent
        Me.filterHistorique.Checked = False
        Me.filterHistorique.Detail = False
        Me.filterHistorique.Etab_Id = 0
        Me.filterHistorique.FicheBloque = False
        Me.filterHistorique.FicheCache = False
        Me.filterHistorique.FicheSupprime = False
        Me.filterHistorique.Fichier = Nothing
        Me.filterHistorique.FiltreFicheBloque = False
        Me.filterHistorique.FiltreFicheCache = False
        Me.filterHistorique.FiltreFicheSupprime = False
        Me.filterHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHistorique.Location = New System.Drawing.Point(18, 26)
        Me.filterHistorique.Name = "filterHistorique"
        Me.filterHistorique.Size = New System.Drawing.Size(151, 27)
        Me.filterHistorique.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.horizontal
        Me.filterHistorique.TabIndex = 1
        Me.filterHistorique.WhereValue = ""
        '
        'grdHistoSondage
        '
        Me.grdHistoSondage.ActiveCell = Nothing
        Me.grdHistoSondage.ActiveRow = Nothing
        Me.grdHistoSondage.AfficheAucuneDonnee = True
        Me.grdHistoSondage.AfficheExpand = True
        Me.grdHistoSondage.AfficheExportExcel = True
        Me.grdHistoSondage.AfficheExportMail = False
        Me.grdHistoSondage.AfficheImprimer = True
        Me.grdHistoSondage.AfficheLigneActive = False
        Me.grdHistoSondage.AfficheNbLigne = True
        Me.grdHistoSondage.AfficheNbSelect = False
        Me.grdHistoSondage.AfficheRecherche = False
        Me.grdHistoSondage.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHistoSondage.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHistoSondage.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoSondage.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHistoSondage.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHistoSondage.ColonneSelect = Nothing
        Me.grdHistoSondage.ColToSearch = Nothing
        Me.grdHistoSondage.ColumnsSortedByValue = CType(resources.GetObject("grdHistoSondage.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoSondage.CreationFilter = Nothing
        Me.grdHistoSondage.DataErrorCellAppearance = Appearance5
        Me.grdHistoSondage.DataSource = Nothing
        Me.grdHistoSondage.DefaultRowHeight = -1
        Me.grdHistoSondage.ExpandDetail = True
        Me.grdHistoSondage.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHistoSondage.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHistoSondage.LigneActive = 0
        Me.grdHistoSondage.Location = New System.Drawing.Point(12, 135)
        Me.grdHistoSondage.MarqueeText = ""
        Me.grdHistoSondage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdHistoSondage.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdHistoSondage.Name = "grdHistoSondage"
        Me.grdHistoSondage.NbSelect = 0
        Me.grdHistoSondage.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoSondage.RowSelectorWidth = 0
        Me.grdHistoSondage.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHistoSondage.RowSpacingBefore = -1
        Me.grdHistoSondage.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoSondage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdHistoSondage.Size = New System.Drawing.Size(808, 377)
        Me.grdHistoSondage.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoSondage.TabIndex = 5
        Me.grdHistoSondage.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoSondage.ToolTipText = ""
        Me.grdHistoSondage.UnSelectRow = True
        Me.grdHistoSondage.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(287, 24)
        Me.lblTitreHisto.TabIndex = 10
        Me.lblTitreHisto.Text = "Historique des sondages"
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.UltraPictureBox2)
        Me.tabPageEdition.Controls.Add(Me.lblTexteInfo)
        Me.tabPageEdition.Controls.Add(Me.pnlStatComboSondage)
        Me.tabPageEdition.Controls.Add(Me.grdStatSondage)
        Me.tabPageEdition.Controls.Add(Me.grpImprimante)
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Controls.Add(Me.grpEdition)
        Me.tabPageEdition.Controls.Add(Me.lblStatAucuneDonnee)
        Me.tabPageEdition.Controls.Add(Me.chartSondage)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(988, 543)
        '
        'UltraPictureBox2
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance6
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(582, 192)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 182
        '
        'lblTexteInfo
        '
        Me.lblTexteInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblTexteInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexteInfo.Location = New System.Drawing.Point(612, 190)
        Me.lblTexteInfo.Name = "lblTexteInfo"
        Me.lblTexteInfo.Size = New System.Drawing.Size(286, 43)
        Me.lblTexteInfo.TabIndex = 181
        Me.lblTexteInfo.Text = "Pour pivoter le graphique, maintenir la touche ALT + bouton gauche de la souris." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour zoomer, ALT + roulette de la souris."
        '
        'pnlStatComboSondage
        '
        Me.pnlStatComboSondage.Controls.Add(Me.cboStatSondage)
        Me.pnlStatComboSondage.Controls.Add(Me.Label1)
        Me.pnlStatComboSondage.Location = New System.Drawing.Point(14, 49)
        Me.pnlStatComboSondage.Name = "pnlStatComboSondage"
        Me.pnlStatComboSondage.Size = New System.Drawing.Size(333, 45)
        Me.pnlStatComboSondage.TabIndex = 11
        Me.pnlStatComboSondage.Visible = False
        '
        'cboStatSondage
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboStatSondage.Appearance = Appearance7
        EditorButton1.Text = "..."
        EditorButton1.Visible = False
        Me.cboStatSondage.ButtonsRight.Add(EditorButton1)
        Me.cboStatSondage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboStatSondage.Location = New System.Drawing.Point(0, 19)
        Me.cboStatSondage.MaxLength = 30
        Me.cboStatSondage.Name = "cboStatSondage"
        Me.cboStatSondage.Size = New System.Drawing.Size(332, 22)
        Me.cboStatSondage.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Sondage"
        '
        'grdStatSondage
        '
        Me.grdStatSondage.AfficheExpand = False
        Me.grdStatSondage.AfficheExportExcel = False
        Me.grdStatSondage.AfficheNbLigne = False
        Me.grdStatSondage.AfficheNbSelect = False
        Me.grdStatSondage.AfficheRecherche = False
        Me.grdStatSondage.Appli = VELRELIA.Global.Appli.TSF
        Me.grdStatSondage.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdStatSondage.BackColor = System.Drawing.SystemColors.Control
        Me.grdStatSondage.CheckBoxOnColumnHeaderGrid = False
        Me.grdStatSondage.DataSource = Nothing
        Me.grdStatSondage.Etab = 0
        Me.grdStatSondage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.FontData.Name = "Tahoma"
        Appearance8.FontData.SizeInPoints = 8.0!
        Appearance8.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance8.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdStatSondage.HeaderAppearance = Appearance8
        Me.grdStatSondage.HeaderFontData = Appearance8.FontData
        Me.grdStatSondage.Location = New System.Drawing.Point(13, 49)
        Me.grdStatSondage.MarqueeText = ""
        Me.grdStatSondage.Name = "grdStatSondage"
        Me.grdStatSondage.Size = New System.Drawing.Size(333, 113)
        Me.grdStatSondage.TabIndex = 0
        Me.grdStatSondage.TextGrid = ""
        Me.grdStatSondage.Valeur = ""
        Me.grdStatSondage.ValeurArray = CType(resources.GetObject("grdStatSondage.ValeurArray"), System.Collections.ArrayList)
        '
        'grpImprimante
        '
        Me.grpImprimante.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimante.Controls.Add(Me.cboStatImprimante)
        Me.grpImprimante.Controls.Add(Me.cmdStatImprimer)
        Me.grpImprimante.Location = New System.Drawing.Point(582, 49)
        Me.grpImprimante.Name = "grpImprimante"
        Me.grpImprimante.Size = New System.Drawing.Size(353, 113)
        Me.grpImprimante.TabIndex = 3
        Me.grpImprimante.TabStop = False
        Me.grpImprimante.Text = "Imprimante"
        '
        'cboStatImprimante
        '
        Me.cboStatImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboStatImprimante.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboStatImprimante.Location = New System.Drawing.Point(26, 30)
        Me.cboStatImprimante.Name = "cboStatImprimante"
        Me.cboStatImprimante.PrinterName = ""
        Me.cboStatImprimante.PrinterSelectedIsDefault = False
        Me.cboStatImprimante.Size = New System.Drawing.Size(219, 23)
        Me.cboStatImprimante.TabIndex = 1
        '
        'cmdStatImprimer
        '
        Me.cmdStatImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdStatImprimer.Enabled = False
        Me.cmdStatImprimer.Location = New System.Drawing.Point(260, 23)
        Me.cmdStatImprimer.Name = "cmdStatImprimer"
        Me.cmdStatImprimer.Size = New System.Drawing.Size(80, 33)
        Me.cmdStatImprimer.TabIndex = 2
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
        Me.lblTitreEdition.Text = "Editions liées aux sondages"
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.optStat)
        Me.grpEdition.Location = New System.Drawing.Point(353, 49)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(212, 113)
        Me.grpEdition.TabIndex = 2
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Statistiques"
        '
        'optStat
        '
        Me.optStat.BackColor = System.Drawing.Color.Transparent
        Me.optStat.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optStat.CheckedIndex = 0
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.optStat.ItemAppearance = Appearance9
        ValueListItem1.DataValue = "sondage"
        ValueListItem1.DisplayText = "par sondage"
        ValueListItem2.DataValue = "reponse"
        ValueListItem2.DisplayText = "par réponse"
        ValueListItem3.DataValue = "division"
        ValueListItem3.DisplayText = "des réponses par division"
        Me.optStat.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optStat.ItemSpacingHorizontal = 60
        Me.optStat.ItemSpacingVertical = 13
        Me.optStat.Location = New System.Drawing.Point(22, 20)
        Me.optStat.Name = "optStat"
        Me.optStat.Size = New System.Drawing.Size(184, 86)
        Me.optStat.TabIndex = 4
        Me.optStat.Text = "par sondage"
        '
        'lblStatAucuneDonnee
        '
        Me.lblStatAucuneDonnee.BackColor = System.Drawing.Color.LightSeaGreen
        Me.lblStatAucuneDonnee.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatAucuneDonnee.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatAucuneDonnee.ForeColor = System.Drawing.Color.White
        Me.lblStatAucuneDonnee.Location = New System.Drawing.Point(16, 189)
        Me.lblStatAucuneDonnee.Name = "lblStatAucuneDonnee"
        Me.lblStatAucuneDonnee.Size = New System.Drawing.Size(549, 27)
        Me.lblStatAucuneDonnee.TabIndex = 162
        Me.lblStatAucuneDonnee.Text = "Aucune donnée"
        Me.lblStatAucuneDonnee.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblStatAucuneDonnee.Visible = False
        '
        'chartSondage
        '
        Me.chartSondage.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement1.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement1.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.chartSondage.Axis.PE = PaintElement1
        Me.chartSondage.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.X.Labels.FontColor = System.Drawing.Color.DimGray
        Me.chartSondage.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartSondage.Axis.X.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.chartSondage.Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.chartSondage.Axis.X.Labels.SeriesLabels.FormatString = ""
        Me.chartSondage.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartSondage.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.X.Labels.Visible = False
        Me.chartSondage.Axis.X.LineThickness = 1
        Me.chartSondage.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartSondage.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.X.MajorGridLines.Visible = True
        Me.chartSondage.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartSondage.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.X.MinorGridLines.Visible = False
        Me.chartSondage.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.chartSondage.Axis.X.Visible = False
        Me.chartSondage.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.chartSondage.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartSondage.Axis.X2.Labels.ItemFormatString = ""
        Me.chartSondage.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.chartSondage.Axis.X2.Labels.SeriesLabels.FormatString = ""
        Me.chartSondage.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartSondage.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.X2.Labels.Visible = False
        Me.chartSondage.Axis.X2.LineThickness = 1
        Me.chartSondage.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartSondage.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.X2.MajorGridLines.Visible = True
        Me.chartSondage.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartSondage.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.X2.MinorGridLines.Visible = False
        Me.chartSondage.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.chartSondage.Axis.X2.Visible = False
        Me.chartSondage.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.chartSondage.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartSondage.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.chartSondage.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.chartSondage.Axis.Y.Labels.SeriesLabels.FormatString = ""
        Me.chartSondage.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartSondage.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.Y.Labels.Visible = False
        Me.chartSondage.Axis.Y.LineThickness = 1
        Me.chartSondage.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartSondage.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.Y.MajorGridLines.Visible = True
        Me.chartSondage.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartSondage.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.Y.MinorGridLines.Visible = False
        Me.chartSondage.Axis.Y.TickmarkInterval = 10.0R
        Me.chartSondage.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.chartSondage.Axis.Y.Visible = False
        Me.chartSondage.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.chartSondage.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartSondage.Axis.Y2.Labels.ItemFormatString = ""
        Me.chartSondage.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.chartSondage.Axis.Y2.Labels.SeriesLabels.FormatString = ""
        Me.chartSondage.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartSondage.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.Y2.Labels.Visible = False
        Me.chartSondage.Axis.Y2.LineThickness = 1
        Me.chartSondage.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartSondage.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.Y2.MajorGridLines.Visible = True
        Me.chartSondage.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartSondage.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.Y2.MinorGridLines.Visible = False
        Me.chartSondage.Axis.Y2.TickmarkInterval = 10.0R
        Me.chartSondage.Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.chartSondage.Axis.Y2.Visible = False
        Me.chartSondage.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.chartSondage.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartSondage.Axis.Z.Labels.ItemFormatString = ""
        Me.chartSondage.Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.chartSondage.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartSondage.Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.Z.Labels.Visible = False
        Me.chartSondage.Axis.Z.LineThickness = 1
        Me.chartSondage.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartSondage.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.Z.MajorGridLines.Visible = True
        Me.chartSondage.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartSondage.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.Z.MinorGridLines.Visible = False
        Me.chartSondage.Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.chartSondage.Axis.Z.Visible = False
        Me.chartSondage.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.chartSondage.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartSondage.Axis.Z2.Labels.ItemFormatString = ""
        Me.chartSondage.Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartSondage.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.chartSondage.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartSondage.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.chartSondage.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartSondage.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartSondage.Axis.Z2.Labels.Visible = False
        Me.chartSondage.Axis.Z2.LineThickness = 1
        Me.chartSondage.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartSondage.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.Z2.MajorGridLines.Visible = True
        Me.chartSondage.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartSondage.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartSondage.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartSondage.Axis.Z2.MinorGridLines.Visible = False
        Me.chartSondage.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.chartSondage.Axis.Z2.Visible = False
        Me.chartSondage.ChartType = CType(13, Infragistics.UltraChart.Shared.Styles.ChartType)
        Me.chartSondage.ColorModel.AlphaLevel = CType(255, Byte)
        Me.chartSondage.ColorModel.ModelStyle = CType(4, Infragistics.UltraChart.Shared.Styles.ColorModels)
        Me.chartSondage.Effects.Effects.Add(GradientEffect1)
        Me.chartSondage.Location = New System.Drawing.Point(15, 190)
        Me.chartSondage.Name = "chartSondage"
        Me.chartSondage.Size = New System.Drawing.Size(550, 326)
        Me.chartSondage.TabIndex = 4
        Me.chartSondage.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.chartSondage.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        View3DAppearance1.Scale = 95.0!
        View3DAppearance1.ZRotation = 105.0!
        Me.chartSondage.Transform3D = View3DAppearance1
        '
        'frmSondage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1000, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmSondage"
        Me.Text = "Gestion des sondages"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        Me.grpPeriodeHisto.ResumeLayout(False)
        Me.grpSelectionHisto.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.pnlStatComboSondage.ResumeLayout(False)
        Me.pnlStatComboSondage.PerformLayout()
        CType(Me.cboStatSondage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimante.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        CType(Me.optStat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartSondage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfig.ResumeLayout(False)
        CType(Me.tabSondage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSondage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabSondage As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConfig As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsSondage As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdSondage As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreConfig As System.Windows.Forms.Label
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents grpImprimante As System.Windows.Forms.GroupBox
    Friend WithEvents cboStatImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdStatImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents lblTitreEdition As System.Windows.Forms.Label
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdHistoAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriodeHisto As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cboHistoEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents grpSelectionHisto As System.Windows.Forms.GroupBox
    Friend WithEvents filterHistorique As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grdHistoSondage As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents cmdAppliquerConfig As Infragistics.Win.Misc.UltraButton
    Friend WithEvents optStat As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Private WithEvents chartSondage As Infragistics.Win.UltraWinChart.UltraChart
    Friend WithEvents grdStatSondage As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents cboStatSondage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents pnlStatComboSondage As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblStatAucuneDonnee As System.Windows.Forms.Label
    Friend WithEvents cmdHistoImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteInfo As System.Windows.Forms.Label
End Class
