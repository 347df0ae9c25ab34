Partial Class TS_HoteCafet
    Inherits System.Windows.Forms.UserControl

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteCafet))
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageCafetConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cboSemaine = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblSemaine = New Infragistics.Win.Misc.UltraLabel
        Me.lnkPropagerPlageHoraire = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.lnkPropagerProfil = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.grpProfil = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkHoteProfilCafet3 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilCafet2 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilCafet1 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.cmdAccesPermis = New Infragistics.Win.Misc.UltraButton
        Me.imgTitreCafetConfiguration = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grdRecap = New VELRELIA.ControlsLook.TS_Grid
        Me.grdCafetDroitResto = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreCafetConfiguration = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePlageHoraire = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsCafetConfiguration = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grpTarif = New System.Windows.Forms.GroupBox
        Me.cboCafetTarif = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grdCafetTarif = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageCafetHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlTotalPassage = New System.Windows.Forms.Panel
        Me.lblTitreNbExtra = New System.Windows.Forms.Label
        Me.lblTitreNbDiner = New System.Windows.Forms.Label
        Me.lblTitreNbGouter = New System.Windows.Forms.Label
        Me.lblTitreNbDejeuner = New System.Windows.Forms.Label
        Me.lblNbExtra = New System.Windows.Forms.Label
        Me.lblTitreNbCollation = New System.Windows.Forms.Label
        Me.lblNbDiner = New System.Windows.Forms.Label
        Me.lblNbGouter = New System.Windows.Forms.Label
        Me.lblNbDejeuner = New System.Windows.Forms.Label
        Me.lblNbCollation = New System.Windows.Forms.Label
        Me.lblNbPetitDej = New System.Windows.Forms.Label
        Me.lblTitreNbPetitDej = New System.Windows.Forms.Label
        Me.lblTitreTotalPassage = New System.Windows.Forms.Label
        Me.imgTitreCafetHistorique = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdPrintHistoCafet = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtCafetHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.grdCafetHistorique = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreCafetHistorique = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsCafetHistorique = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.optTypeCafetAnnuel = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.imgTitreCafetAnnuel = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdPrintCafetAnnuel = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdCafetAnnuel = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreCafetAnnuel = New Infragistics.Win.Misc.UltraLabel
        Me.tabCafet = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage8 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblTitreCafeteria = New Infragistics.Win.Misc.UltraLabel
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tabPageCafetConfiguration.SuspendLayout()
        CType(Me.cboSemaine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProfil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfil.SuspendLayout()
        Me.grpTarif.SuspendLayout()
        CType(Me.cboCafetTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageCafetHistorique.SuspendLayout()
        Me.pnlTotalPassage.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.optTypeCafetAnnuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabCafet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCafet.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabPageCafetConfiguration
        '
        Me.tabPageCafetConfiguration.Controls.Add(Me.cboSemaine)
        Me.tabPageCafetConfiguration.Controls.Add(Me.lblSemaine)
        Me.tabPageCafetConfiguration.Controls.Add(Me.lnkPropagerPlageHoraire)
        Me.tabPageCafetConfiguration.Controls.Add(Me.lnkPropagerProfil)
        Me.tabPageCafetConfiguration.Controls.Add(Me.grpProfil)
        Me.tabPageCafetConfiguration.Controls.Add(Me.cmdAccesPermis)
        Me.tabPageCafetConfiguration.Controls.Add(Me.imgTitreCafetConfiguration)
        Me.tabPageCafetConfiguration.Controls.Add(Me.grdRecap)
        Me.tabPageCafetConfiguration.Controls.Add(Me.grdCafetDroitResto)
        Me.tabPageCafetConfiguration.Controls.Add(Me.lblTitreCafetConfiguration)
        Me.tabPageCafetConfiguration.Controls.Add(Me.lblTitrePlageHoraire)
        Me.tabPageCafetConfiguration.Controls.Add(Me.BoutonsCafetConfiguration)
        Me.tabPageCafetConfiguration.Controls.Add(Me.grpTarif)
        Me.tabPageCafetConfiguration.Location = New System.Drawing.Point(2, 21)
        Me.tabPageCafetConfiguration.Name = "tabPageCafetConfiguration"
        Me.tabPageCafetConfiguration.Size = New System.Drawing.Size(573, 485)
        '
        'cboSemaine
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance15.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboSemaine.Appearance = Appearance15
        Me.cboSemaine.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboSemaine.DisplayLayout.Appearance = Appearance4
        Me.cboSemaine.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSemaine.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSemaine.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSemaine.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.cboSemaine.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSemaine.DisplayLayout.GroupByBox.Prompt = "Drag a column header here to group by that column."
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSemaine.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.cboSemaine.DisplayLayout.MaxColScrollRegions = 1
        Me.cboSemaine.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboSemaine.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.SystemColors.Highlight
        Appearance21.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboSemaine.DisplayLayout.Override.ActiveRowAppearance = Appearance21
        Me.cboSemaine.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboSemaine.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Me.cboSemaine.DisplayLayout.Override.CardAreaAppearance = Appearance10
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboSemaine.DisplayLayout.Override.CellAppearance = Appearance11
        Me.cboSemaine.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboSemaine.DisplayLayout.Override.CellPadding = 0
        Appearance3.BackColor = System.Drawing.SystemColors.Control
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSemaine.DisplayLayout.Override.GroupByRowAppearance = Appearance3
        Appearance12.TextHAlignAsString = "Left"
        Me.cboSemaine.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.cboSemaine.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboSemaine.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.cboSemaine.DisplayLayout.Override.RowAppearance = Appearance13
        Me.cboSemaine.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboSemaine.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.cboSemaine.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboSemaine.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboSemaine.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboSemaine.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboSemaine.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboSemaine.Location = New System.Drawing.Point(417, 175)
        Me.cboSemaine.Name = "cboSemaine"
        Me.cboSemaine.Size = New System.Drawing.Size(72, 23)
        Me.cboSemaine.TabIndex = 14
        '
        'lblSemaine
        '
        Appearance23.ForeColor = System.Drawing.Color.Black
        Appearance23.ForeColorDisabled = System.Drawing.Color.Black
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.lblSemaine.Appearance = Appearance23
        Me.lblSemaine.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSemaine.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblSemaine.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSemaine.Location = New System.Drawing.Point(299, 179)
        Me.lblSemaine.Name = "lblSemaine"
        Me.lblSemaine.Size = New System.Drawing.Size(112, 16)
        Me.lblSemaine.TabIndex = 12
        Me.lblSemaine.Text = "Semaine affichée :"
        Me.lblSemaine.Visible = False
        '
        'lnkPropagerPlageHoraire
        '
        Me.lnkPropagerPlageHoraire.Location = New System.Drawing.Point(202, 177)
        Me.lnkPropagerPlageHoraire.Name = "lnkPropagerPlageHoraire"
        Me.lnkPropagerPlageHoraire.Size = New System.Drawing.Size(78, 21)
        Me.lnkPropagerPlageHoraire.TabIndex = 5
        Me.lnkPropagerPlageHoraire.Text = "Propager"
        Me.lnkPropagerPlageHoraire.ToolTipText = "Diffuse cette configuration des grilles d'accès vers une sélection d'individus."
        '
        'lnkPropagerProfil
        '
        Me.lnkPropagerProfil.Location = New System.Drawing.Point(277, 10)
        Me.lnkPropagerProfil.Name = "lnkPropagerProfil"
        Me.lnkPropagerProfil.Size = New System.Drawing.Size(93, 21)
        Me.lnkPropagerProfil.TabIndex = 1
        Me.lnkPropagerProfil.Text = "Propager"
        Me.lnkPropagerProfil.ToolTipText = "Diffuse ce profil vers une sélection d'individus."
        '
        'grpProfil
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.grpProfil.Appearance = Appearance6
        Me.grpProfil.Controls.Add(Me.chkHoteProfilCafet3)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilCafet2)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilCafet1)
        Appearance7.ForeColor = System.Drawing.Color.Blue
        Appearance7.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpProfil.HeaderAppearance = Appearance7
        Me.grpProfil.Location = New System.Drawing.Point(18, 41)
        Me.grpProfil.Name = "grpProfil"
        Me.grpProfil.Size = New System.Drawing.Size(451, 126)
        Me.grpProfil.TabIndex = 4
        Me.grpProfil.Text = "Particularités"
        '
        'chkHoteProfilCafet3
        '
        Me.chkHoteProfilCafet3.Location = New System.Drawing.Point(15, 72)
        Me.chkHoteProfilCafet3.Name = "chkHoteProfilCafet3"
        Me.chkHoteProfilCafet3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkHoteProfilCafet3.Size = New System.Drawing.Size(244, 18)
        Me.chkHoteProfilCafet3.TabIndex = 3
        Me.chkHoteProfilCafet3.Text = "Autoriser le dépassement en négatif"
        '
        'chkHoteProfilCafet2
        '
        Me.chkHoteProfilCafet2.Location = New System.Drawing.Point(15, 48)
        Me.chkHoteProfilCafet2.Name = "chkHoteProfilCafet2"
        Me.chkHoteProfilCafet2.Size = New System.Drawing.Size(296, 18)
        Me.chkHoteProfilCafet2.TabIndex = 2
        Me.chkHoteProfilCafet2.Text = "Ne pas afficher les soldes lors des passages"
        '
        'chkHoteProfilCafet1
        '
        Me.chkHoteProfilCafet1.Location = New System.Drawing.Point(15, 24)
        Me.chkHoteProfilCafet1.Name = "chkHoteProfilCafet1"
        Me.chkHoteProfilCafet1.Size = New System.Drawing.Size(312, 18)
        Me.chkHoteProfilCafet1.TabIndex = 1
        Me.chkHoteProfilCafet1.Text = "Ne pas afficher les anomalies lors des passages"
        '
        'cmdAccesPermis
        '
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        Me.cmdAccesPermis.Appearance = Appearance17
        Me.cmdAccesPermis.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.cmdAccesPermis.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAccesPermis.Location = New System.Drawing.Point(483, 50)
        Me.cmdAccesPermis.Name = "cmdAccesPermis"
        Me.cmdAccesPermis.Size = New System.Drawing.Size(78, 28)
        Me.cmdAccesPermis.TabIndex = 2
        Me.cmdAccesPermis.Text = "l'accès est-il permis ?"
        '
        'imgTitreCafetConfiguration
        '
        Me.imgTitreCafetConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreCafetConfiguration.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreCafetConfiguration.Image = CType(resources.GetObject("imgTitreCafetConfiguration.Image"), Object)
        Me.imgTitreCafetConfiguration.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreCafetConfiguration.Location = New System.Drawing.Point(10, 3)
        Me.imgTitreCafetConfiguration.Name = "imgTitreCafetConfiguration"
        Me.imgTitreCafetConfiguration.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreCafetConfiguration.TabIndex = 10
        '
        'grdRecap
        '
        Me.grdRecap.ActiveCell = Nothing
        Me.grdRecap.ActiveRow = Nothing
        Me.grdRecap.AfficheAjoutPanier = False
        Me.grdRecap.AfficheAucuneDonnee = False
        Me.grdRecap.AfficheExpand = False
        Me.grdRecap.AfficheExportExcel = False
        Me.grdRecap.AfficheExportMail = False
        Me.grdRecap.AfficheImprimer = False
        Me.grdRecap.AfficheLigneActive = False
        Me.grdRecap.AfficheNbLigne = False
        Me.grdRecap.AfficheNbSelect = False
        Me.grdRecap.AfficheRecherche = False
        Me.grdRecap.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRecap.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRecap.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdRecap.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRecap.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRecap.ColonneSelect = Nothing
        Me.grdRecap.ColToSearch = Nothing
        Me.grdRecap.ColumnsSortedByValue = CType(resources.GetObject("grdRecap.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRecap.CreationFilter = Nothing
        Me.grdRecap.DataErrorCellAppearance = Appearance24
        Me.grdRecap.DataSource = Nothing
        Me.grdRecap.DefaultRowHeight = 15
        Me.grdRecap.ExpandDetail = True
        Me.grdRecap.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdRecap.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRecap.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grdRecap.LigneActive = 0
        Me.grdRecap.Location = New System.Drawing.Point(299, 199)
        Me.grdRecap.MarqueeText = ""
        Me.grdRecap.ModeEdit = VELRELIA.ControlsLook.ModeEdit.NoEdit
        Me.grdRecap.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansExpandtion
        Me.grdRecap.Name = "grdRecap"
        Me.grdRecap.NbSelect = 0
        Me.grdRecap.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRecap.RowSelectorWidth = 0
        Me.grdRecap.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRecap.RowSpacingBefore = -1
        Me.grdRecap.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRecap.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRecap.Size = New System.Drawing.Size(220, 123)
        Me.grdRecap.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRecap.TabIndex = 7
        Me.grdRecap.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRecap.ToolTipText = ""
        Me.grdRecap.UnSelectRow = True
        Me.grdRecap.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdCafetDroitResto
        '
        Me.grdCafetDroitResto.ActiveCell = Nothing
        Me.grdCafetDroitResto.ActiveRow = Nothing
        Me.grdCafetDroitResto.AfficheAjoutPanier = False
        Me.grdCafetDroitResto.AfficheAucuneDonnee = False
        Me.grdCafetDroitResto.AfficheExpand = False
        Me.grdCafetDroitResto.AfficheExportExcel = False
        Me.grdCafetDroitResto.AfficheExportMail = False
        Me.grdCafetDroitResto.AfficheImprimer = False
        Me.grdCafetDroitResto.AfficheLigneActive = False
        Me.grdCafetDroitResto.AfficheNbLigne = False
        Me.grdCafetDroitResto.AfficheNbSelect = False
        Me.grdCafetDroitResto.AfficheRecherche = False
        Me.grdCafetDroitResto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCafetDroitResto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCafetDroitResto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdCafetDroitResto.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCafetDroitResto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCafetDroitResto.ColonneSelect = Nothing
        Me.grdCafetDroitResto.ColToSearch = Nothing
        Me.grdCafetDroitResto.ColumnsSortedByValue = CType(resources.GetObject("grdCafetDroitResto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCafetDroitResto.CreationFilter = Nothing
        Me.grdCafetDroitResto.DataErrorCellAppearance = Appearance25
        Me.grdCafetDroitResto.DataSource = Nothing
        Me.grdCafetDroitResto.DefaultRowHeight = -1
        Me.grdCafetDroitResto.ExpandDetail = True
        Me.grdCafetDroitResto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCafetDroitResto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCafetDroitResto.LigneActive = 0
        Me.grdCafetDroitResto.Location = New System.Drawing.Point(18, 199)
        Me.grdCafetDroitResto.MarqueeText = ""
        Me.grdCafetDroitResto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.NoEdit
        Me.grdCafetDroitResto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansExpandtion
        Me.grdCafetDroitResto.Name = "grdCafetDroitResto"
        Me.grdCafetDroitResto.NbSelect = 0
        Me.grdCafetDroitResto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCafetDroitResto.RowSelectorWidth = 0
        Me.grdCafetDroitResto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCafetDroitResto.RowSpacingBefore = -1
        Me.grdCafetDroitResto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCafetDroitResto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCafetDroitResto.Size = New System.Drawing.Size(269, 123)
        Me.grdCafetDroitResto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCafetDroitResto.TabIndex = 6
        Me.grdCafetDroitResto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCafetDroitResto.ToolTipText = ""
        Me.grdCafetDroitResto.UnSelectRow = True
        Me.grdCafetDroitResto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreCafetConfiguration
        '
        Appearance45.BackColor = System.Drawing.Color.Transparent
        Appearance45.ForeColor = System.Drawing.Color.Navy
        Appearance45.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreCafetConfiguration.Appearance = Appearance45
        Me.lblTitreCafetConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCafetConfiguration.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreCafetConfiguration.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCafetConfiguration.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreCafetConfiguration.Name = "lblTitreCafetConfiguration"
        Me.lblTitreCafetConfiguration.Size = New System.Drawing.Size(237, 20)
        Me.lblTitreCafetConfiguration.TabIndex = 0
        Me.lblTitreCafetConfiguration.Text = "Profil personnel pour la Cafétéria"
        '
        'lblTitrePlageHoraire
        '
        Appearance27.BackColor = System.Drawing.Color.Transparent
        Appearance27.ForeColor = System.Drawing.Color.Black
        Appearance27.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitrePlageHoraire.Appearance = Appearance27
        Me.lblTitrePlageHoraire.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePlageHoraire.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitrePlageHoraire.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePlageHoraire.Location = New System.Drawing.Point(19, 181)
        Me.lblTitrePlageHoraire.Name = "lblTitrePlageHoraire"
        Me.lblTitrePlageHoraire.Size = New System.Drawing.Size(177, 16)
        Me.lblTitrePlageHoraire.TabIndex = 0
        Me.lblTitrePlageHoraire.Text = "Grilles d'accès Cafétéria"
        '
        'BoutonsCafetConfiguration
        '
        Me.BoutonsCafetConfiguration.Ajout = False
        Me.BoutonsCafetConfiguration.AjoutEnabled = True
        Me.BoutonsCafetConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCafetConfiguration.Cancel = False
        Me.BoutonsCafetConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCafetConfiguration.Location = New System.Drawing.Point(483, 82)
        Me.BoutonsCafetConfiguration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.NoEdit
        Me.BoutonsCafetConfiguration.Modification = True
        Me.BoutonsCafetConfiguration.ModificationEnabled = True
        Me.BoutonsCafetConfiguration.Name = "BoutonsCafetConfiguration"
        Me.BoutonsCafetConfiguration.Size = New System.Drawing.Size(83, 73)
        Me.BoutonsCafetConfiguration.Suppression = False
        Me.BoutonsCafetConfiguration.SuppressionEnabled = True
        Me.BoutonsCafetConfiguration.TabIndex = 3
        Me.BoutonsCafetConfiguration.TextAjouter = "Ajouter"
        Me.BoutonsCafetConfiguration.TextAnnuler = "Annuler"
        Me.BoutonsCafetConfiguration.TextModifier = "Modifier"
        Me.BoutonsCafetConfiguration.TextSupprimer = "Supprimer"
        '
        'grpTarif
        '
        Me.grpTarif.BackColor = System.Drawing.Color.Transparent
        Me.grpTarif.Controls.Add(Me.cboCafetTarif)
        Me.grpTarif.Controls.Add(Me.grdCafetTarif)
        Me.grpTarif.Location = New System.Drawing.Point(15, 328)
        Me.grpTarif.Name = "grpTarif"
        Me.grpTarif.Size = New System.Drawing.Size(504, 143)
        Me.grpTarif.TabIndex = 8
        Me.grpTarif.TabStop = False
        Me.grpTarif.Text = "Tarif appliqué"
        '
        'cboCafetTarif
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCafetTarif.Appearance = Appearance2
        Me.cboCafetTarif.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboCafetTarif.DisplayLayout.Appearance = Appearance5
        Me.cboCafetTarif.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboCafetTarif.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCafetTarif.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCafetTarif.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance26
        Me.cboCafetTarif.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboCafetTarif.DisplayLayout.GroupByBox.Prompt = "Drag a column header here to group by that column."
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCafetTarif.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.cboCafetTarif.DisplayLayout.MaxColScrollRegions = 1
        Me.cboCafetTarif.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCafetTarif.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboCafetTarif.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.cboCafetTarif.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboCafetTarif.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.cboCafetTarif.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboCafetTarif.DisplayLayout.Override.CellAppearance = Appearance32
        Me.cboCafetTarif.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboCafetTarif.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCafetTarif.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.cboCafetTarif.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.cboCafetTarif.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboCafetTarif.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.cboCafetTarif.DisplayLayout.Override.RowAppearance = Appearance35
        Me.cboCafetTarif.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboCafetTarif.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.cboCafetTarif.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboCafetTarif.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboCafetTarif.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboCafetTarif.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboCafetTarif.Location = New System.Drawing.Point(14, 18)
        Me.cboCafetTarif.Name = "cboCafetTarif"
        Me.cboCafetTarif.Size = New System.Drawing.Size(258, 23)
        Me.cboCafetTarif.TabIndex = 1
        '
        'grdCafetTarif
        '
        Me.grdCafetTarif.ActiveCell = Nothing
        Me.grdCafetTarif.ActiveRow = Nothing
        Me.grdCafetTarif.AfficheAjoutPanier = False
        Me.grdCafetTarif.AfficheAucuneDonnee = False
        Me.grdCafetTarif.AfficheExpand = False
        Me.grdCafetTarif.AfficheExportExcel = False
        Me.grdCafetTarif.AfficheExportMail = False
        Me.grdCafetTarif.AfficheImprimer = False
        Me.grdCafetTarif.AfficheLigneActive = False
        Me.grdCafetTarif.AfficheNbLigne = False
        Me.grdCafetTarif.AfficheNbSelect = False
        Me.grdCafetTarif.AfficheRecherche = False
        Me.grdCafetTarif.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCafetTarif.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCafetTarif.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCafetTarif.BackColor = System.Drawing.Color.WhiteSmoke
        Me.grdCafetTarif.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCafetTarif.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCafetTarif.ColonneSelect = Nothing
        Me.grdCafetTarif.ColToSearch = Nothing
        Me.grdCafetTarif.ColumnsSortedByValue = CType(resources.GetObject("grdCafetTarif.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCafetTarif.CreationFilter = Nothing
        Me.grdCafetTarif.DataErrorCellAppearance = Appearance37
        Me.grdCafetTarif.DataSource = Nothing
        Me.grdCafetTarif.DefaultRowHeight = -1
        Me.grdCafetTarif.ExpandDetail = True
        Me.grdCafetTarif.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
        Me.grdCafetTarif.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCafetTarif.LigneActive = 0
        Me.grdCafetTarif.Location = New System.Drawing.Point(14, 45)
        Me.grdCafetTarif.MarqueeText = ""
        Me.grdCafetTarif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.NoEdit
        Me.grdCafetTarif.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansExpandtion
        Me.grdCafetTarif.Name = "grdCafetTarif"
        Me.grdCafetTarif.NbSelect = 0
        Me.grdCafetTarif.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.grdCafetTarif.RowSelectorWidth = 0
        Me.grdCafetTarif.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Me.grdCafetTarif.RowSpacingBefore = -1
        Me.grdCafetTarif.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCafetTarif.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCafetTarif.Size = New System.Drawing.Size(475, 94)
        Me.grdCafetTarif.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCafetTarif.TabIndex = 2
        Me.grdCafetTarif.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCafetTarif.ToolTipText = ""
        Me.grdCafetTarif.UnSelectRow = True
        Me.grdCafetTarif.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageCafetHistorique
        '
        Me.tabPageCafetHistorique.Controls.Add(Me.pnlTotalPassage)
        Me.tabPageCafetHistorique.Controls.Add(Me.imgTitreCafetHistorique)
        Me.tabPageCafetHistorique.Controls.Add(Me.cmdPrintHistoCafet)
        Me.tabPageCafetHistorique.Controls.Add(Me.grpPeriode)
        Me.tabPageCafetHistorique.Controls.Add(Me.grdCafetHistorique)
        Me.tabPageCafetHistorique.Controls.Add(Me.lblTitreCafetHistorique)
        Me.tabPageCafetHistorique.Controls.Add(Me.BoutonsCafetHistorique)
        Me.tabPageCafetHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCafetHistorique.Name = "tabPageCafetHistorique"
        Me.tabPageCafetHistorique.Size = New System.Drawing.Size(573, 485)
        '
        'pnlTotalPassage
        '
        Me.pnlTotalPassage.BackColor = System.Drawing.Color.Transparent
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbExtra)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbDiner)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbGouter)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbDejeuner)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbExtra)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbCollation)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbDiner)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbGouter)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbDejeuner)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbCollation)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbPetitDej)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbPetitDej)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreTotalPassage)
        Me.pnlTotalPassage.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlTotalPassage.Location = New System.Drawing.Point(468, 328)
        Me.pnlTotalPassage.Name = "pnlTotalPassage"
        Me.pnlTotalPassage.Size = New System.Drawing.Size(104, 123)
        Me.pnlTotalPassage.TabIndex = 0
        '
        'lblTitreNbExtra
        '
        Me.lblTitreNbExtra.AutoSize = True
        Me.lblTitreNbExtra.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbExtra.Location = New System.Drawing.Point(7, 106)
        Me.lblTitreNbExtra.Name = "lblTitreNbExtra"
        Me.lblTitreNbExtra.Size = New System.Drawing.Size(33, 13)
        Me.lblTitreNbExtra.TabIndex = 0
        Me.lblTitreNbExtra.Text = "Extra"
        '
        'lblTitreNbDiner
        '
        Me.lblTitreNbDiner.AutoSize = True
        Me.lblTitreNbDiner.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbDiner.Location = New System.Drawing.Point(7, 89)
        Me.lblTitreNbDiner.Name = "lblTitreNbDiner"
        Me.lblTitreNbDiner.Size = New System.Drawing.Size(32, 13)
        Me.lblTitreNbDiner.TabIndex = 0
        Me.lblTitreNbDiner.Text = "Diner"
        '
        'lblTitreNbGouter
        '
        Me.lblTitreNbGouter.AutoSize = True
        Me.lblTitreNbGouter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbGouter.Location = New System.Drawing.Point(7, 72)
        Me.lblTitreNbGouter.Name = "lblTitreNbGouter"
        Me.lblTitreNbGouter.Size = New System.Drawing.Size(40, 13)
        Me.lblTitreNbGouter.TabIndex = 0
        Me.lblTitreNbGouter.Text = "Gouter"
        '
        'lblTitreNbDejeuner
        '
        Me.lblTitreNbDejeuner.AutoSize = True
        Me.lblTitreNbDejeuner.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbDejeuner.Location = New System.Drawing.Point(7, 55)
        Me.lblTitreNbDejeuner.Name = "lblTitreNbDejeuner"
        Me.lblTitreNbDejeuner.Size = New System.Drawing.Size(51, 13)
        Me.lblTitreNbDejeuner.TabIndex = 0
        Me.lblTitreNbDejeuner.Text = "Déjeuner"
        '
        'lblNbExtra
        '
        Me.lblNbExtra.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbExtra.Location = New System.Drawing.Point(57, 106)
        Me.lblNbExtra.Name = "lblNbExtra"
        Me.lblNbExtra.Size = New System.Drawing.Size(44, 13)
        Me.lblNbExtra.TabIndex = 0
        Me.lblNbExtra.Text = "0"
        Me.lblNbExtra.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTitreNbCollation
        '
        Me.lblTitreNbCollation.AutoSize = True
        Me.lblTitreNbCollation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbCollation.Location = New System.Drawing.Point(7, 38)
        Me.lblTitreNbCollation.Name = "lblTitreNbCollation"
        Me.lblTitreNbCollation.Size = New System.Drawing.Size(48, 13)
        Me.lblTitreNbCollation.TabIndex = 0
        Me.lblTitreNbCollation.Text = "Collation"
        '
        'lblNbDiner
        '
        Me.lblNbDiner.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbDiner.Location = New System.Drawing.Point(57, 89)
        Me.lblNbDiner.Name = "lblNbDiner"
        Me.lblNbDiner.Size = New System.Drawing.Size(44, 13)
        Me.lblNbDiner.TabIndex = 0
        Me.lblNbDiner.Text = "0"
        Me.lblNbDiner.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNbGouter
        '
        Me.lblNbGouter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbGouter.Location = New System.Drawing.Point(57, 72)
        Me.lblNbGouter.Name = "lblNbGouter"
        Me.lblNbGouter.Size = New System.Drawing.Size(44, 13)
        Me.lblNbGouter.TabIndex = 0
        Me.lblNbGouter.Text = "0"
        Me.lblNbGouter.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNbDejeuner
        '
        Me.lblNbDejeuner.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbDejeuner.Location = New System.Drawing.Point(57, 55)
        Me.lblNbDejeuner.Name = "lblNbDejeuner"
        Me.lblNbDejeuner.Size = New System.Drawing.Size(44, 13)
        Me.lblNbDejeuner.TabIndex = 0
        Me.lblNbDejeuner.Text = "0"
        Me.lblNbDejeuner.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNbCollation
        '
        Me.lblNbCollation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbCollation.Location = New System.Drawing.Point(57, 38)
        Me.lblNbCollation.Name = "lblNbCollation"
        Me.lblNbCollation.Size = New System.Drawing.Size(44, 13)
        Me.lblNbCollation.TabIndex = 0
        Me.lblNbCollation.Text = "0"
        Me.lblNbCollation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNbPetitDej
        '
        Me.lblNbPetitDej.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbPetitDej.Location = New System.Drawing.Point(57, 21)
        Me.lblNbPetitDej.Name = "lblNbPetitDej"
        Me.lblNbPetitDej.Size = New System.Drawing.Size(44, 13)
        Me.lblNbPetitDej.TabIndex = 0
        Me.lblNbPetitDej.Text = "0"
        Me.lblNbPetitDej.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTitreNbPetitDej
        '
        Me.lblTitreNbPetitDej.AutoSize = True
        Me.lblTitreNbPetitDej.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbPetitDej.Location = New System.Drawing.Point(7, 21)
        Me.lblTitreNbPetitDej.Name = "lblTitreNbPetitDej"
        Me.lblTitreNbPetitDej.Size = New System.Drawing.Size(52, 13)
        Me.lblTitreNbPetitDej.TabIndex = 0
        Me.lblTitreNbPetitDej.Text = "Petit Dej."
        '
        'lblTitreTotalPassage
        '
        Me.lblTitreTotalPassage.AutoSize = True
        Me.lblTitreTotalPassage.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lblTitreTotalPassage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalPassage.Location = New System.Drawing.Point(7, 0)
        Me.lblTitreTotalPassage.Name = "lblTitreTotalPassage"
        Me.lblTitreTotalPassage.Size = New System.Drawing.Size(92, 13)
        Me.lblTitreTotalPassage.TabIndex = 0
        Me.lblTitreTotalPassage.Text = "Total Passages"
        '
        'imgTitreCafetHistorique
        '
        Me.imgTitreCafetHistorique.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreCafetHistorique.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreCafetHistorique.Image = CType(resources.GetObject("imgTitreCafetHistorique.Image"), Object)
        Me.imgTitreCafetHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreCafetHistorique.Location = New System.Drawing.Point(10, 3)
        Me.imgTitreCafetHistorique.Name = "imgTitreCafetHistorique"
        Me.imgTitreCafetHistorique.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreCafetHistorique.TabIndex = 0
        '
        'cmdPrintHistoCafet
        '
        Me.cmdPrintHistoCafet.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintHistoCafet.Location = New System.Drawing.Point(482, 176)
        Me.cmdPrintHistoCafet.Name = "cmdPrintHistoCafet"
        Me.cmdPrintHistoCafet.Size = New System.Drawing.Size(78, 33)
        Me.cmdPrintHistoCafet.TabIndex = 4
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtCafetHisto)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpPeriode.Location = New System.Drawing.Point(11, 38)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(458, 61)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtCafetHisto
        '
        Me.dtCafetHisto.BackColor = System.Drawing.Color.Transparent
        Me.dtCafetHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtCafetHisto.HeureVisible = False
        Me.dtCafetHisto.Location = New System.Drawing.Point(22, 22)
        Me.dtCafetHisto.MonthPeriode = False
        Me.dtCafetHisto.Name = "dtCafetHisto"
        Me.dtCafetHisto.Size = New System.Drawing.Size(399, 37)
        Me.dtCafetHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.dtCafetHisto.TabIndex = 1
        '
        'grdCafetHistorique
        '
        Me.grdCafetHistorique.ActiveCell = Nothing
        Me.grdCafetHistorique.ActiveRow = Nothing
        Me.grdCafetHistorique.AfficheAjoutPanier = False
        Me.grdCafetHistorique.AfficheAucuneDonnee = False
        Me.grdCafetHistorique.AfficheExpand = True
        Me.grdCafetHistorique.AfficheExportExcel = True
        Me.grdCafetHistorique.AfficheExportMail = False
        Me.grdCafetHistorique.AfficheImprimer = False
        Me.grdCafetHistorique.AfficheLigneActive = False
        Me.grdCafetHistorique.AfficheNbLigne = True
        Me.grdCafetHistorique.AfficheNbSelect = False
        Me.grdCafetHistorique.AfficheRecherche = False
        Me.grdCafetHistorique.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCafetHistorique.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCafetHistorique.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCafetHistorique.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCafetHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCafetHistorique.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCafetHistorique.ColonneSelect = Nothing
        Me.grdCafetHistorique.ColToSearch = Nothing
        Me.grdCafetHistorique.ColumnsSortedByValue = CType(resources.GetObject("grdCafetHistorique.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCafetHistorique.CreationFilter = Nothing
        Me.grdCafetHistorique.DataErrorCellAppearance = Appearance38
        Me.grdCafetHistorique.DataSource = Nothing
        Me.grdCafetHistorique.DefaultRowHeight = -1
        Me.grdCafetHistorique.ExpandDetail = True
        Me.grdCafetHistorique.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCafetHistorique.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCafetHistorique.LigneActive = 0
        Me.grdCafetHistorique.Location = New System.Drawing.Point(10, 106)
        Me.grdCafetHistorique.MarqueeText = ""
        Me.grdCafetHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.NoEdit
        Me.grdCafetHistorique.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansExpandtion
        Me.grdCafetHistorique.Name = "grdCafetHistorique"
        Me.grdCafetHistorique.NbSelect = 0
        Me.grdCafetHistorique.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCafetHistorique.RowSelectorWidth = 0
        Me.grdCafetHistorique.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCafetHistorique.RowSpacingBefore = -1
        Me.grdCafetHistorique.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCafetHistorique.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdCafetHistorique.Size = New System.Drawing.Size(456, 371)
        Me.grdCafetHistorique.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCafetHistorique.TabIndex = 2
        Me.grdCafetHistorique.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCafetHistorique.ToolTipText = ""
        Me.grdCafetHistorique.UnSelectRow = True
        Me.grdCafetHistorique.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreCafetHistorique
        '
        Appearance46.BackColor = System.Drawing.Color.Transparent
        Appearance46.ForeColor = System.Drawing.Color.Navy
        Appearance46.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreCafetHistorique.Appearance = Appearance46
        Me.lblTitreCafetHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCafetHistorique.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreCafetHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCafetHistorique.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreCafetHistorique.Name = "lblTitreCafetHistorique"
        Me.lblTitreCafetHistorique.Size = New System.Drawing.Size(272, 24)
        Me.lblTitreCafetHistorique.TabIndex = 0
        Me.lblTitreCafetHistorique.Text = "Historique des passages à la cafétéria"
        '
        'BoutonsCafetHistorique
        '
        Me.BoutonsCafetHistorique.Ajout = True
        Me.BoutonsCafetHistorique.AjoutEnabled = True
        Me.BoutonsCafetHistorique.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCafetHistorique.Cancel = False
        Me.BoutonsCafetHistorique.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCafetHistorique.Location = New System.Drawing.Point(482, 99)
        Me.BoutonsCafetHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.NoEdit
        Me.BoutonsCafetHistorique.Modification = False
        Me.BoutonsCafetHistorique.ModificationEnabled = True
        Me.BoutonsCafetHistorique.Name = "BoutonsCafetHistorique"
        Me.BoutonsCafetHistorique.Size = New System.Drawing.Size(82, 63)
        Me.BoutonsCafetHistorique.Suppression = True
        Me.BoutonsCafetHistorique.SuppressionEnabled = True
        Me.BoutonsCafetHistorique.TabIndex = 3
        Me.BoutonsCafetHistorique.TextAjouter = "Ajouter"
        Me.BoutonsCafetHistorique.TextAnnuler = "Annuler"
        Me.BoutonsCafetHistorique.TextModifier = "Modifier"
        Me.BoutonsCafetHistorique.TextSupprimer = "Supprimer"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.optTypeCafetAnnuel)
        Me.UltraTabPageControl1.Controls.Add(Me.imgTitreCafetAnnuel)
        Me.UltraTabPageControl1.Controls.Add(Me.cmdPrintCafetAnnuel)
        Me.UltraTabPageControl1.Controls.Add(Me.grdCafetAnnuel)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTitreCafetAnnuel)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(573, 485)
        '
        'optTypeCafetAnnuel
        '
        Appearance40.BackColor = System.Drawing.Color.Transparent
        Appearance40.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance40.FontData.BoldAsString = "False"
        Me.optTypeCafetAnnuel.Appearance = Appearance40
        Me.optTypeCafetAnnuel.BackColor = System.Drawing.Color.Transparent
        Me.optTypeCafetAnnuel.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optTypeCafetAnnuel.CheckedIndex = 0
        ValueListItem1.DataValue = "AnneeSco"
        ValueListItem1.DisplayText = "Année scolaire"
        ValueListItem2.DataValue = "J-12"
        ValueListItem2.DisplayText = "12 derniers mois"
        Me.optTypeCafetAnnuel.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optTypeCafetAnnuel.ItemSpacingHorizontal = 30
        Me.optTypeCafetAnnuel.Location = New System.Drawing.Point(11, 76)
        Me.optTypeCafetAnnuel.Name = "optTypeCafetAnnuel"
        Me.optTypeCafetAnnuel.Size = New System.Drawing.Size(456, 17)
        Me.optTypeCafetAnnuel.TabIndex = 8
        Me.optTypeCafetAnnuel.Text = "Année scolaire"
        Me.optTypeCafetAnnuel.TextIndentation = 4
        '
        'imgTitreCafetAnnuel
        '
        Me.imgTitreCafetAnnuel.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreCafetAnnuel.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreCafetAnnuel.Image = CType(resources.GetObject("imgTitreCafetAnnuel.Image"), Object)
        Me.imgTitreCafetAnnuel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreCafetAnnuel.Location = New System.Drawing.Point(10, 3)
        Me.imgTitreCafetAnnuel.Name = "imgTitreCafetAnnuel"
        Me.imgTitreCafetAnnuel.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreCafetAnnuel.TabIndex = 4
        '
        'cmdPrintCafetAnnuel
        '
        Me.cmdPrintCafetAnnuel.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintCafetAnnuel.Location = New System.Drawing.Point(481, 90)
        Me.cmdPrintCafetAnnuel.Name = "cmdPrintCafetAnnuel"
        Me.cmdPrintCafetAnnuel.Size = New System.Drawing.Size(78, 33)
        Me.cmdPrintCafetAnnuel.TabIndex = 7
        '
        'grdCafetAnnuel
        '
        Me.grdCafetAnnuel.ActiveCell = Nothing
        Me.grdCafetAnnuel.ActiveRow = Nothing
        Me.grdCafetAnnuel.AfficheAjoutPanier = False
        Me.grdCafetAnnuel.AfficheAucuneDonnee = False
        Me.grdCafetAnnuel.AfficheExpand = False
        Me.grdCafetAnnuel.AfficheExportExcel = False
        Me.grdCafetAnnuel.AfficheExportMail = False
        Me.grdCafetAnnuel.AfficheImprimer = False
        Me.grdCafetAnnuel.AfficheLigneActive = False
        Me.grdCafetAnnuel.AfficheNbLigne = False
        Me.grdCafetAnnuel.AfficheNbSelect = False
        Me.grdCafetAnnuel.AfficheRecherche = False
        Me.grdCafetAnnuel.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCafetAnnuel.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCafetAnnuel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCafetAnnuel.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCafetAnnuel.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCafetAnnuel.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCafetAnnuel.ColonneSelect = Nothing
        Me.grdCafetAnnuel.ColToSearch = Nothing
        Me.grdCafetAnnuel.ColumnsSortedByValue = CType(resources.GetObject("grdCafetAnnuel.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCafetAnnuel.CreationFilter = Nothing
        Me.grdCafetAnnuel.DataErrorCellAppearance = Appearance47
        Me.grdCafetAnnuel.DataSource = Nothing
        Me.grdCafetAnnuel.DefaultRowHeight = -1
        Me.grdCafetAnnuel.ExpandDetail = True
        Me.grdCafetAnnuel.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCafetAnnuel.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCafetAnnuel.LigneActive = 0
        Me.grdCafetAnnuel.Location = New System.Drawing.Point(10, 96)
        Me.grdCafetAnnuel.MarqueeText = ""
        Me.grdCafetAnnuel.ModeEdit = VELRELIA.ControlsLook.ModeEdit.NoEdit
        Me.grdCafetAnnuel.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansExpandtion
        Me.grdCafetAnnuel.Name = "grdCafetAnnuel"
        Me.grdCafetAnnuel.NbSelect = 0
        Me.grdCafetAnnuel.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCafetAnnuel.RowSelectorWidth = 0
        Me.grdCafetAnnuel.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCafetAnnuel.RowSpacingBefore = -1
        Me.grdCafetAnnuel.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCafetAnnuel.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCafetAnnuel.Size = New System.Drawing.Size(456, 285)
        Me.grdCafetAnnuel.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCafetAnnuel.TabIndex = 6
        Me.grdCafetAnnuel.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCafetAnnuel.ToolTipText = ""
        Me.grdCafetAnnuel.UnSelectRow = True
        Me.grdCafetAnnuel.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreCafetAnnuel
        '
        Appearance41.BackColor = System.Drawing.Color.Transparent
        Appearance41.ForeColor = System.Drawing.Color.Navy
        Appearance41.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreCafetAnnuel.Appearance = Appearance41
        Me.lblTitreCafetAnnuel.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCafetAnnuel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreCafetAnnuel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCafetAnnuel.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreCafetAnnuel.Name = "lblTitreCafetAnnuel"
        Me.lblTitreCafetAnnuel.Size = New System.Drawing.Size(520, 24)
        Me.lblTitreCafetAnnuel.TabIndex = 5
        Me.lblTitreCafetAnnuel.Text = "Historique annuel des passages à la Cafétéria"
        '
        'tabCafet
        '
        Appearance43.BackColor = System.Drawing.Color.BlanchedAlmond
        Appearance43.BackColor2 = System.Drawing.Color.LightSalmon
        Appearance43.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.tabCafet.ActiveTabAppearance = Appearance43
        Me.tabCafet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance44.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Me.tabCafet.Appearance = Appearance44
        Appearance22.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabCafet.ClientAreaAppearance = Appearance22
        Me.tabCafet.Controls.Add(Me.UltraTabSharedControlsPage8)
        Me.tabCafet.Controls.Add(Me.tabPageCafetConfiguration)
        Me.tabCafet.Controls.Add(Me.tabPageCafetHistorique)
        Me.tabCafet.Controls.Add(Me.UltraTabPageControl1)
        Me.tabCafet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCafet.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-8)
        Me.tabCafet.Location = New System.Drawing.Point(1, 45)
        Me.tabCafet.MinTabWidth = 95
        Me.tabCafet.Name = "tabCafet"
        Me.tabCafet.SharedControlsPage = Me.UltraTabSharedControlsPage8
        Me.tabCafet.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabCafet.Size = New System.Drawing.Size(577, 508)
        Appearance42.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabCafet.TabHeaderAreaAppearance = Appearance42
        Me.tabCafet.TabIndex = 1
        UltraTab1.Key = "Configuration"
        UltraTab1.TabPage = Me.tabPageCafetConfiguration
        UltraTab1.Text = "Profil"
        UltraTab1.ToolTipText = "Profil de configuration des droits à la Cafétéria"
        UltraTab2.Key = "Historique"
        UltraTab2.TabPage = Me.tabPageCafetHistorique
        UltraTab2.Text = "Historique"
        UltraTab2.ToolTipText = "Historique des passages à la Cafétéria"
        UltraTab3.Key = "Annuel"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Historique Annuel"
        Me.tabCafet.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabCafet.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabCafet.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage8
        '
        Me.UltraTabSharedControlsPage8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage8.Name = "UltraTabSharedControlsPage8"
        Me.UltraTabSharedControlsPage8.Size = New System.Drawing.Size(573, 485)
        '
        'lblTitreCafeteria
        '
        Appearance39.BackColor = System.Drawing.Color.Transparent
        Appearance39.ForeColor = System.Drawing.Color.MediumBlue
        Appearance39.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreCafeteria.Appearance = Appearance39
        Me.lblTitreCafeteria.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCafeteria.Font = New System.Drawing.Font("Trebuchet MS", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCafeteria.Location = New System.Drawing.Point(70, 10)
        Me.lblTitreCafeteria.Name = "lblTitreCafeteria"
        Me.lblTitreCafeteria.Size = New System.Drawing.Size(150, 24)
        Me.lblTitreCafeteria.TabIndex = 0
        Me.lblTitreCafeteria.Text = "Cafétéria"
        '
        'UltraPictureBox4
        '
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(20, 5)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox4.TabIndex = 0
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'TS_HoteCafet
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.lblTitreCafeteria)
        Me.Controls.Add(Me.UltraPictureBox4)
        Me.Controls.Add(Me.tabCafet)
        Me.Name = "TS_HoteCafet"
        Me.Size = New System.Drawing.Size(585, 550)
        Me.tabPageCafetConfiguration.ResumeLayout(False)
        Me.tabPageCafetConfiguration.PerformLayout()
        CType(Me.cboSemaine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProfil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfil.ResumeLayout(False)
        Me.grpTarif.ResumeLayout(False)
        Me.grpTarif.PerformLayout()
        CType(Me.cboCafetTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageCafetHistorique.ResumeLayout(False)
        Me.pnlTotalPassage.ResumeLayout(False)
        Me.pnlTotalPassage.PerformLayout()
        Me.grpPeriode.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.optTypeCafetAnnuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabCafet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCafet.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
