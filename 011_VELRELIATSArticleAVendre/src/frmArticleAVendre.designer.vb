<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArticleAVendre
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArticleAVendre))
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim New_Item1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim New_List1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdDebitManuelMultiple = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.BoutonsHistoSupprimer = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdHistoImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriodeHisto = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.cboHistoEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpSelectionHisto = New System.Windows.Forms.GroupBox
        Me.filterHistorique = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdHistoArticleAVendre = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpEditionArticleConsomme = New System.Windows.Forms.GroupBox
        Me.grdEditionArticleConsomme = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpPeriodeEdition = New System.Windows.Forms.GroupBox
        Me.tsPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode
        Me.grpImprimante = New System.Windows.Forms.GroupBox
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitreEdition = New System.Windows.Forms.Label
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.triArticleConsomme = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterArticleConsomme = New VELRELIA.ControlsActif.TS_Filtrer
        Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.BoutonsArticleAVendre = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdArticleAVendre = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreConfig = New System.Windows.Forms.Label
        Me.tabArticleAVendre = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpPeriodeHisto.SuspendLayout()
        Me.grpSelectionHisto.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpEditionArticleConsomme.SuspendLayout()
        Me.grpPeriodeEdition.SuspendLayout()
        Me.grpImprimante.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfig.SuspendLayout()
        CType(Me.tabArticleAVendre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabArticleAVendre.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabArticleAVendre)
        Me.pnlForm.Size = New System.Drawing.Size(992, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabArticleAVendre, 0)
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.cmdDebitManuelMultiple)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHistoSupprimer)
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoImprimer)
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHistorique.Controls.Add(Me.grpPeriodeHisto)
        Me.tabPageHistorique.Controls.Add(Me.cboHistoEtab)
        Me.tabPageHistorique.Controls.Add(Me.grpSelectionHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoArticleAVendre)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(988, 543)
        '
        'cmdDebitManuelMultiple
        '
        Me.cmdDebitManuelMultiple.BackColor = System.Drawing.Color.Transparent
        Me.cmdDebitManuelMultiple.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDebitManuelMultiple.Location = New System.Drawing.Point(707, 91)
        Me.cmdDebitManuelMultiple.Name = "cmdDebitManuelMultiple"
        Me.cmdDebitManuelMultiple.SetText = "Débit manuel collectif"
        Me.cmdDebitManuelMultiple.Size = New System.Drawing.Size(156, 38)
        Me.cmdDebitManuelMultiple.TabIndex = 13
        '
        'BoutonsHistoSupprimer
        '
        Me.BoutonsHistoSupprimer.Ajout = False
        Me.BoutonsHistoSupprimer.AjoutEnabled = True
        Me.BoutonsHistoSupprimer.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsHistoSupprimer.Cancel = False
        Me.BoutonsHistoSupprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHistoSupprimer.Location = New System.Drawing.Point(879, 128)
        Me.BoutonsHistoSupprimer.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsHistoSupprimer.Modification = False
        Me.BoutonsHistoSupprimer.ModificationEnabled = True
        Me.BoutonsHistoSupprimer.Name = "BoutonsHistoSupprimer"
        Me.BoutonsHistoSupprimer.Size = New System.Drawing.Size(83, 100)
        Me.BoutonsHistoSupprimer.Suppression = True
        Me.BoutonsHistoSupprimer.SuppressionEnabled = True
        Me.BoutonsHistoSupprimer.TabIndex = 12
        Me.BoutonsHistoSupprimer.TextAjouter = "Ajouter"
        Me.BoutonsHistoSupprimer.TextAnnuler = "Annuler"
        Me.BoutonsHistoSupprimer.TextModifier = "Modifier"
        Me.BoutonsHistoSupprimer.TextSupprimer = "Supprimer"
        '
        'cmdHistoImprimer
        '
        Me.cmdHistoImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoImprimer.Enabled = False
        Me.cmdHistoImprimer.Location = New System.Drawing.Point(879, 234)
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
        Me.grpPeriodeHisto.ForeColor = System.Drawing.SystemColors.ControlText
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
        Me.tsPeriodeHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
        Me.tsPeriodeHisto.TabIndex = 1
        '
        'cboHistoEtab
        '
        Me.cboHistoEtab.ActiveRow = Nothing
        Me.cboHistoEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboHistoEtab.ConfigCommune = False
        Me.cboHistoEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboHistoEtab.Location = New System.Drawing.Point(361, 11)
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
        Me.grpSelectionHisto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpSelectionHisto.Location = New System.Drawing.Point(445, 54)
        Me.grpSelectionHisto.Name = "grpSelectionHisto"
        Me.grpSelectionHisto.Size = New System.Drawing.Size(175, 67)
        Me.grpSelectionHisto.TabIndex = 3
        Me.grpSelectionHisto.TabStop = False
        Me.grpSelectionHisto.Text = "Sélection"
        '
        'filterHistorique
        '
        Me.filterHistorique.Appli = VELRELIA.Global.Appli.TSSurveillante
        Me.filterHistorique.BackColor = System.Drawing.Color.Transparent
        Me.filterHistorique.Checked = False
        Me.filterHistorique.DateDebut = New Date(CType(0, Long))
        Me.filterHistorique.DateFin = New Date(CType(0, Long))
        Me.filterHistorique.Detail = False
        Me.filterHistorique.Etab_Id = 0
        Me.filterHistorique.FicheBloque = False
        Me.filterHistorique.FicheCache = False
        Me.filterHistorique.FicheSupprime = False
        Me.filterHistorique.Fichier = Nothing
        Me.filterHistorique.FiltreBorne = False
        Me.filterHistorique.FiltreFicheBloque = False
        Me.filterHistorique.FiltreFicheCache = False
        Me.filterHistorique.FiltreFicheSupprime = False
        Me.filterHistorique.FiltreHistorique = False
        Me.filterHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHistorique.Location = New System.Drawing.Point(18, 26)
        Me.filterHistorique.Name = "filterHistorique"
        Me.filterHistorique.Size = New System.Drawing.Size(151, 27)
        Me.filterHistorique.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterHistorique.TabIndex = 1
        Me.filterHistorique.WhereValue = ""
        '
        'grdHistoArticleAVendre
        '
        Me.grdHistoArticleAVendre.ActiveCell = Nothing
        Me.grdHistoArticleAVendre.ActiveRow = Nothing
        Me.grdHistoArticleAVendre.AfficheAjoutPanier = False
        Me.grdHistoArticleAVendre.AfficheAucuneDonnee = True
        Me.grdHistoArticleAVendre.AfficheExpand = True
        Me.grdHistoArticleAVendre.AfficheExportExcel = True
        Me.grdHistoArticleAVendre.AfficheExportMail = False
        Me.grdHistoArticleAVendre.AfficheImprimer = True
        Me.grdHistoArticleAVendre.AfficheLigneActive = False
        Me.grdHistoArticleAVendre.AfficheNbLigne = True
        Me.grdHistoArticleAVendre.AfficheNbSelect = False
        Me.grdHistoArticleAVendre.AfficheRecherche = False
        Me.grdHistoArticleAVendre.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHistoArticleAVendre.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdHistoArticleAVendre.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoArticleAVendre.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHistoArticleAVendre.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHistoArticleAVendre.ColonneSelect = Nothing
        Me.grdHistoArticleAVendre.ColToSearch = Nothing
        Me.grdHistoArticleAVendre.ColumnsSortedByValue = CType(resources.GetObject("grdHistoArticleAVendre.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoArticleAVendre.CreationFilter = Nothing
        Me.grdHistoArticleAVendre.DataErrorCellAppearance = Appearance12
        Me.grdHistoArticleAVendre.DataSource = Nothing
        Me.grdHistoArticleAVendre.DefaultRowHeight = -1
        Me.grdHistoArticleAVendre.ExpandDetail = True
        Me.grdHistoArticleAVendre.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHistoArticleAVendre.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHistoArticleAVendre.LigneActive = 0
        Me.grdHistoArticleAVendre.Location = New System.Drawing.Point(12, 135)
        Me.grdHistoArticleAVendre.MarqueeText = ""
        Me.grdHistoArticleAVendre.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdHistoArticleAVendre.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdHistoArticleAVendre.Name = "grdHistoArticleAVendre"
        Me.grdHistoArticleAVendre.NbSelect = 0
        Me.grdHistoArticleAVendre.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoArticleAVendre.RowSelectorWidth = 0
        Me.grdHistoArticleAVendre.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHistoArticleAVendre.RowSpacingBefore = -1
        Me.grdHistoArticleAVendre.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoArticleAVendre.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdHistoArticleAVendre.Size = New System.Drawing.Size(851, 377)
        Me.grdHistoArticleAVendre.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoArticleAVendre.TabIndex = 5
        Me.grdHistoArticleAVendre.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoArticleAVendre.ToolTipText = ""
        Me.grdHistoArticleAVendre.UnSelectRow = True
        Me.grdHistoArticleAVendre.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(345, 24)
        Me.lblTitreHisto.TabIndex = 10
        Me.lblTitreHisto.Text = "Historique des ventes d'articles"
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.grpEditionArticleConsomme)
        Me.tabPageEdition.Controls.Add(Me.grpPeriodeEdition)
        Me.tabPageEdition.Controls.Add(Me.grpImprimante)
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Controls.Add(Me.grpEdition)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(988, 543)
        '
        'grpEditionArticleConsomme
        '
        Me.grpEditionArticleConsomme.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionArticleConsomme.Controls.Add(Me.grdEditionArticleConsomme)
        Me.grpEditionArticleConsomme.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpEditionArticleConsomme.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpEditionArticleConsomme.Location = New System.Drawing.Point(14, 238)
        Me.grpEditionArticleConsomme.Name = "grpEditionArticleConsomme"
        Me.grpEditionArticleConsomme.Size = New System.Drawing.Size(473, 293)
        Me.grpEditionArticleConsomme.TabIndex = 6
        Me.grpEditionArticleConsomme.TabStop = False
        Me.grpEditionArticleConsomme.Text = "Choix des articles"
        '
        'grdEditionArticleConsomme
        '
        Me.grdEditionArticleConsomme.AfficheAjoutPanier = False
        Me.grdEditionArticleConsomme.AfficheExpand = False
        Me.grdEditionArticleConsomme.AfficheExportExcel = False
        Me.grdEditionArticleConsomme.AfficheNbLigne = True
        Me.grdEditionArticleConsomme.AfficheNbSelect = True
        Me.grdEditionArticleConsomme.AfficheRecherche = False
        Me.grdEditionArticleConsomme.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEditionArticleConsomme.Appli = VELRELIA.Global.Appli.TSSurveillante
        Me.grdEditionArticleConsomme.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdEditionArticleConsomme.BackColor = System.Drawing.Color.Gainsboro
        Me.grdEditionArticleConsomme.CheckBoxOnColumnHeaderGrid = False
        Me.grdEditionArticleConsomme.DataSource = Nothing
        Me.grdEditionArticleConsomme.Etab = 0
        Me.grdEditionArticleConsomme.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance10.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.FontData.Name = "Tahoma"
        Appearance10.FontData.SizeInPoints = 8.0!
        Appearance10.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance10.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdEditionArticleConsomme.HeaderAppearance = Appearance10
        Me.grdEditionArticleConsomme.HeaderFontData = Appearance10.FontData
        Me.grdEditionArticleConsomme.Location = New System.Drawing.Point(16, 23)
        Me.grdEditionArticleConsomme.MarqueeText = ""
        Me.grdEditionArticleConsomme.Name = "grdEditionArticleConsomme"
        Me.grdEditionArticleConsomme.Size = New System.Drawing.Size(441, 256)
        Me.grdEditionArticleConsomme.TabIndex = 5
        Me.grdEditionArticleConsomme.TextGrid = ""
        Me.grdEditionArticleConsomme.Valeur = ""
        Me.grdEditionArticleConsomme.ValeurArray = CType(resources.GetObject("grdEditionArticleConsomme.ValeurArray"), System.Collections.ArrayList)
        '
        'grpPeriodeEdition
        '
        Me.grpPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeEdition.Controls.Add(Me.tsPeriodeEdition)
        Me.grpPeriodeEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeEdition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpPeriodeEdition.Location = New System.Drawing.Point(14, 47)
        Me.grpPeriodeEdition.Name = "grpPeriodeEdition"
        Me.grpPeriodeEdition.Size = New System.Drawing.Size(416, 67)
        Me.grpPeriodeEdition.TabIndex = 4
        Me.grpPeriodeEdition.TabStop = False
        Me.grpPeriodeEdition.Text = "Période"
        '
        'tsPeriodeEdition
        '
        Me.tsPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeEdition.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeEdition.HeureVisible = False
        Me.tsPeriodeEdition.Location = New System.Drawing.Point(9, 27)
        Me.tsPeriodeEdition.MonthPeriode = False
        Me.tsPeriodeEdition.Name = "tsPeriodeEdition"
        Me.tsPeriodeEdition.Size = New System.Drawing.Size(399, 37)
        Me.tsPeriodeEdition.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
        Me.tsPeriodeEdition.TabIndex = 1
        '
        'grpImprimante
        '
        Me.grpImprimante.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimante.Controls.Add(Me.cboImprimante)
        Me.grpImprimante.Controls.Add(Me.cmdImprimer)
        Me.grpImprimante.Location = New System.Drawing.Point(582, 117)
        Me.grpImprimante.Name = "grpImprimante"
        Me.grpImprimante.Size = New System.Drawing.Size(374, 113)
        Me.grpImprimante.TabIndex = 3
        Me.grpImprimante.TabStop = False
        Me.grpImprimante.Text = "Imprimante"
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboImprimante.Location = New System.Drawing.Point(26, 30)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(234, 23)
        Me.cboImprimante.TabIndex = 1
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(278, 23)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(80, 33)
        Me.cmdImprimer.TabIndex = 2
        '
        'lblTitreEdition
        '
        Me.lblTitreEdition.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(416, 24)
        Me.lblTitreEdition.TabIndex = 0
        Me.lblTitreEdition.Text = "Editions liées aux articles à vendre"
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.optEdition)
        Me.grpEdition.Controls.Add(Me.triArticleConsomme)
        Me.grpEdition.Controls.Add(Me.filterArticleConsomme)
        Me.grpEdition.Location = New System.Drawing.Point(14, 117)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(557, 113)
        Me.grpEdition.TabIndex = 2
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        '
        'optEdition
        '
        Me.optEdition.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.ItemAppearance = Appearance9
        New_Item1.DataValue = "ArticleConsomme"
        New_Item1.DisplayText = "Liste des articles consommés"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {New_Item1})
        Me.optEdition.ItemSpacingHorizontal = 60
        Me.optEdition.ItemSpacingVertical = 13
        Me.optEdition.Location = New System.Drawing.Point(22, 20)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(191, 86)
        Me.optEdition.TabIndex = 4
        '
        'triArticleConsomme
        '
        Me.triArticleConsomme.BackColor = System.Drawing.SystemColors.Control
        Me.triArticleConsomme.DataValue = Nothing
        Me.triArticleConsomme.DisplayText = ""
        Me.triArticleConsomme.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triArticleConsomme.Location = New System.Drawing.Point(372, 23)
        Me.triArticleConsomme.Name = "triArticleConsomme"
        Me.triArticleConsomme.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triArticleConsomme.Size = New System.Drawing.Size(153, 24)
        Me.triArticleConsomme.TabIndex = 3
        Me.triArticleConsomme.ValueList = New_List1
        '
        'filterArticleConsomme
        '
        Me.filterArticleConsomme.Appli = VELRELIA.Global.Appli.TSSurveillante
        Me.filterArticleConsomme.BackColor = System.Drawing.Color.Transparent
        Me.filterArticleConsomme.Checked = False
        Me.filterArticleConsomme.DateDebut = New Date(CType(0, Long))
        Me.filterArticleConsomme.DateFin = New Date(CType(0, Long))
        Me.filterArticleConsomme.Detail = True
        Me.filterArticleConsomme.Etab_Id = 0
        Me.filterArticleConsomme.FicheBloque = False
        Me.filterArticleConsomme.FicheCache = False
        Me.filterArticleConsomme.FicheSupprime = False
        Me.filterArticleConsomme.Fichier = Nothing
        Me.filterArticleConsomme.FiltreBorne = False
        Me.filterArticleConsomme.FiltreFicheBloque = False
        Me.filterArticleConsomme.FiltreFicheCache = False
        Me.filterArticleConsomme.FiltreFicheSupprime = False
        Me.filterArticleConsomme.FiltreHistorique = False
        Me.filterArticleConsomme.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterArticleConsomme.Location = New System.Drawing.Point(219, 22)
        Me.filterArticleConsomme.Name = "filterArticleConsomme"
        Me.filterArticleConsomme.Size = New System.Drawing.Size(147, 25)
        Me.filterArticleConsomme.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterArticleConsomme.TabIndex = 2
        Me.filterArticleConsomme.WhereValue = ""
        '
        'tabPageConfig
        '
        Me.tabPageConfig.Controls.Add(Me.BoutonsArticleAVendre)
        Me.tabPageConfig.Controls.Add(Me.grdArticleAVendre)
        Me.tabPageConfig.Controls.Add(Me.lblTitreConfig)
        Me.tabPageConfig.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfig.Name = "tabPageConfig"
        Me.tabPageConfig.Size = New System.Drawing.Size(988, 543)
        '
        'BoutonsArticleAVendre
        '
        Me.BoutonsArticleAVendre.Ajout = True
        Me.BoutonsArticleAVendre.AjoutEnabled = True
        Me.BoutonsArticleAVendre.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsArticleAVendre.Cancel = False
        Me.BoutonsArticleAVendre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsArticleAVendre.Location = New System.Drawing.Point(896, 59)
        Me.BoutonsArticleAVendre.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsArticleAVendre.Modification = True
        Me.BoutonsArticleAVendre.ModificationEnabled = True
        Me.BoutonsArticleAVendre.Name = "BoutonsArticleAVendre"
        Me.BoutonsArticleAVendre.Size = New System.Drawing.Size(78, 97)
        Me.BoutonsArticleAVendre.Suppression = True
        Me.BoutonsArticleAVendre.SuppressionEnabled = True
        Me.BoutonsArticleAVendre.TabIndex = 2
        Me.BoutonsArticleAVendre.TextAjouter = "Ajouter"
        Me.BoutonsArticleAVendre.TextAnnuler = "Annuler"
        Me.BoutonsArticleAVendre.TextModifier = "Modifier"
        Me.BoutonsArticleAVendre.TextSupprimer = "Supprimer"
        '
        'grdArticleAVendre
        '
        Me.grdArticleAVendre.ActiveCell = Nothing
        Me.grdArticleAVendre.ActiveRow = Nothing
        Me.grdArticleAVendre.AfficheAjoutPanier = False
        Me.grdArticleAVendre.AfficheAucuneDonnee = False
        Me.grdArticleAVendre.AfficheExpand = True
        Me.grdArticleAVendre.AfficheExportExcel = True
        Me.grdArticleAVendre.AfficheExportMail = False
        Me.grdArticleAVendre.AfficheImprimer = True
        Me.grdArticleAVendre.AfficheLigneActive = False
        Me.grdArticleAVendre.AfficheNbLigne = True
        Me.grdArticleAVendre.AfficheNbSelect = False
        Me.grdArticleAVendre.AfficheRecherche = False
        Me.grdArticleAVendre.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdArticleAVendre.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdArticleAVendre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdArticleAVendre.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdArticleAVendre.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdArticleAVendre.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdArticleAVendre.ColonneSelect = Nothing
        Me.grdArticleAVendre.ColToSearch = Nothing
        Me.grdArticleAVendre.ColumnsSortedByValue = CType(resources.GetObject("grdArticleAVendre.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdArticleAVendre.CreationFilter = Nothing
        Me.grdArticleAVendre.DataErrorCellAppearance = Appearance1
        Me.grdArticleAVendre.DataSource = Nothing
        Me.grdArticleAVendre.DefaultRowHeight = -1
        Me.grdArticleAVendre.ExpandDetail = True
        Me.grdArticleAVendre.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdArticleAVendre.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdArticleAVendre.LigneActive = 0
        Me.grdArticleAVendre.Location = New System.Drawing.Point(12, 68)
        Me.grdArticleAVendre.MarqueeText = ""
        Me.grdArticleAVendre.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdArticleAVendre.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdArticleAVendre.Name = "grdArticleAVendre"
        Me.grdArticleAVendre.NbSelect = 0
        Me.grdArticleAVendre.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdArticleAVendre.RowSelectorWidth = 0
        Me.grdArticleAVendre.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdArticleAVendre.RowSpacingBefore = -1
        Me.grdArticleAVendre.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdArticleAVendre.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdArticleAVendre.Size = New System.Drawing.Size(870, 442)
        Me.grdArticleAVendre.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdArticleAVendre.TabIndex = 1
        Me.grdArticleAVendre.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdArticleAVendre.ToolTipText = ""
        Me.grdArticleAVendre.UnSelectRow = True
        Me.grdArticleAVendre.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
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
        Me.lblTitreConfig.Text = "Configuration des articles à vendre"
        '
        'tabArticleAVendre
        '
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabArticleAVendre.Appearance = Appearance2
        Me.tabArticleAVendre.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabArticleAVendre.ClientAreaAppearance = Appearance3
        Me.tabArticleAVendre.Controls.Add(Me.tabPageHistorique)
        Me.tabArticleAVendre.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabArticleAVendre.Controls.Add(Me.tabPageConfig)
        Me.tabArticleAVendre.Controls.Add(Me.tabPageEdition)
        Me.tabArticleAVendre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabArticleAVendre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabArticleAVendre.Location = New System.Drawing.Point(0, 0)
        Me.tabArticleAVendre.MinTabWidth = 120
        Me.tabArticleAVendre.Name = "tabArticleAVendre"
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance4.FontData.BoldAsString = "True"
        Appearance4.FontData.Name = "Trebuchet MS"
        Appearance4.FontData.SizeInPoints = 10.0!
        Me.tabArticleAVendre.SelectedTabAppearance = Appearance4
        Me.tabArticleAVendre.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabArticleAVendre.Size = New System.Drawing.Size(992, 579)
        Me.tabArticleAVendre.TabIndex = 0
        UltraTab14.Key = "Historique"
        UltraTab14.TabPage = Me.tabPageHistorique
        UltraTab14.Text = "Historique"
        UltraTab15.Key = "Edition"
        UltraTab15.TabPage = Me.tabPageEdition
        UltraTab15.Text = "Editions"
        UltraTab16.Key = "Configuration"
        UltraTab16.TabPage = Me.tabPageConfig
        UltraTab16.Text = "Configuration"
        Me.tabArticleAVendre.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab14, UltraTab15, UltraTab16})
        Me.tabArticleAVendre.TabSize = New System.Drawing.Size(0, 30)
        Me.tabArticleAVendre.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(988, 543)
        '
        'frmArticleAVendre
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1000, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmArticleAVendre"
        Me.Text = "Gestion des articles à vendre"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        Me.grpPeriodeHisto.ResumeLayout(False)
        Me.grpSelectionHisto.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.grpEditionArticleConsomme.ResumeLayout(False)
        Me.grpPeriodeEdition.ResumeLayout(False)
        Me.grpImprimante.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfig.ResumeLayout(False)
        CType(Me.tabArticleAVendre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabArticleAVendre.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabArticleAVendre As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConfig As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsArticleAVendre As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdArticleAVendre As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreConfig As System.Windows.Forms.Label
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents grpImprimante As System.Windows.Forms.GroupBox
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents lblTitreEdition As System.Windows.Forms.Label
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdHistoAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriodeHisto As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cboHistoEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents grpSelectionHisto As System.Windows.Forms.GroupBox
    Friend WithEvents filterHistorique As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grdHistoArticleAVendre As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cmdHistoImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents triArticleConsomme As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterArticleConsomme As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents BoutonsHistoSupprimer As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdDebitManuelMultiple As VELRELIA.ControlsLook.TS_BoutonSelection
    Friend WithEvents grpPeriodeEdition As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeEdition As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpEditionArticleConsomme As System.Windows.Forms.GroupBox
    Friend WithEvents grdEditionArticleConsomme As VELRELIA.ControlsLook.TS_SelectGrid
End Class
