<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMultiReaffect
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMultiReaffect))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("cmdComblerSoldesNegatifs.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdComblerSoldesNegatifs = New Infragistics.Win.Misc.UltraButton()
        Me.cmdAppliquer = New Infragistics.Win.Misc.UltraButton()
        Me.lblTexte = New System.Windows.Forms.Label()
        Me.grdCreance = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpFiltre = New System.Windows.Forms.GroupBox()
        Me.grdTypeAvance = New VELRELIA.ControlsLook.TS_SelectGrid()
        Me.grpInfos = New System.Windows.Forms.GroupBox()
        Me.cboCompte = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.optBenef = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.cboPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode()
        Me.lblPeriode = New System.Windows.Forms.Label()
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer()
        Me.lblCreanceBenefContentieux = New System.Windows.Forms.Label()
        Me.grpCreanceBenefContentieux = New System.Windows.Forms.GroupBox()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFiltre.SuspendLayout()
        Me.grpInfos.SuspendLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optBenef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCreanceBenefContentieux.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkRate = 150
        Me.ErrorProvider.ContainerControl = Me
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 15000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.ToolTip.InitialDelay = 200
        '
        'cmdComblerSoldesNegatifs
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Me.cmdComblerSoldesNegatifs.Appearance = Appearance1
        Me.cmdComblerSoldesNegatifs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdComblerSoldesNegatifs.Location = New System.Drawing.Point(47, 132)
        Me.cmdComblerSoldesNegatifs.Name = "cmdComblerSoldesNegatifs"
        Me.cmdComblerSoldesNegatifs.Size = New System.Drawing.Size(300, 24)
        Me.cmdComblerSoldesNegatifs.TabIndex = 65
        Me.cmdComblerSoldesNegatifs.Text = "Pré-remplir uniquement les soldes négatifs du tableau"
        UltraToolTipInfo1.ToolTipText = resources.GetString("UltraToolTipInfo1.ToolTipText")
        Me.ToolTip.SetUltraToolTip(Me.cmdComblerSoldesNegatifs, UltraToolTipInfo1)
        '
        'cmdAppliquer
        '
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        Me.cmdAppliquer.Appearance = Appearance16
        Me.cmdAppliquer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAppliquer.Location = New System.Drawing.Point(811, 162)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.Size = New System.Drawing.Size(180, 47)
        Me.cmdAppliquer.TabIndex = 51
        Me.cmdAppliquer.Text = "Effectuer toutes les réaffectations du tableau"
        '
        'lblTexte
        '
        Me.lblTexte.BackColor = System.Drawing.Color.Transparent
        Me.lblTexte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.Location = New System.Drawing.Point(143, 7)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(542, 21)
        Me.lblTexte.TabIndex = 4
        Me.lblTexte.Text = "Cet outil permet d'effectuer des réaffectations d'avance sur plusieurs créances."
        '
        'grdCreance
        '
        Me.grdCreance.ActiveCell = Nothing
        Me.grdCreance.ActiveRow = Nothing
        Me.grdCreance.AfficheAjoutPanier = False
        Me.grdCreance.AfficheAucuneDonnee = False
        Me.grdCreance.AfficheExpand = True
        Me.grdCreance.AfficheExportExcel = False
        Me.grdCreance.AfficheExportMail = False
        Me.grdCreance.AfficheImprimer = False
        Me.grdCreance.AfficheLigneActive = False
        Me.grdCreance.AfficheNbLigne = True
        Me.grdCreance.AfficheNbSelect = False
        Me.grdCreance.AfficheRecherche = False
        Me.grdCreance.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdCreance.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdCreance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCreance.BackColor = System.Drawing.SystemColors.Control
        Me.grdCreance.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdCreance.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdCreance.ColonneSelect = Nothing
        Me.grdCreance.ColToSearch = Nothing
        Me.grdCreance.ColumnsSortedByValue = CType(resources.GetObject("grdCreance.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCreance.CreationFilter = Nothing
        Me.grdCreance.DataErrorCellAppearance = Appearance17
        Me.grdCreance.DataSource = Nothing
        Me.grdCreance.DefaultRowHeight = -1
        Me.grdCreance.ExpandDetail = True
        Me.grdCreance.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdCreance.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdCreance.LigneActive = 0
        Me.grdCreance.Location = New System.Drawing.Point(146, 221)
        Me.grdCreance.MarqueeText = ""
        Me.grdCreance.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Colonne
        Me.grdCreance.ModeExpand = VELRELIA.ControlsLook.ModeExpand.aucun
        Me.grdCreance.Name = "grdCreance"
        Me.grdCreance.NbSelect = 0
        Me.grdCreance.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCreance.RowSelectorWidth = 0
        Me.grdCreance.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdCreance.RowSpacingBefore = -1
        Me.grdCreance.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCreance.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdCreance.Size = New System.Drawing.Size(845, 358)
        Me.grdCreance.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCreance.TabIndex = 47
        Me.grdCreance.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCreance.ToolTipText = ""
        Me.grdCreance.UnSelectRow = True
        Me.grdCreance.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpFiltre
        '
        Me.grpFiltre.BackColor = System.Drawing.Color.Transparent
        Me.grpFiltre.Controls.Add(Me.grdTypeAvance)
        Me.grpFiltre.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpFiltre.Location = New System.Drawing.Point(146, 53)
        Me.grpFiltre.Name = "grpFiltre"
        Me.grpFiltre.Size = New System.Drawing.Size(258, 162)
        Me.grpFiltre.TabIndex = 48
        Me.grpFiltre.TabStop = False
        Me.grpFiltre.Text = "Filtrer sur le type d'avance à réaffecter"
        '
        'grdTypeAvance
        '
        Me.grdTypeAvance.AfficheAjoutPanier = False
        Me.grdTypeAvance.AfficheExpand = False
        Me.grdTypeAvance.AfficheExportExcel = False
        Me.grdTypeAvance.AfficheNbLigne = True
        Me.grdTypeAvance.AfficheNbSelect = True
        Me.grdTypeAvance.AfficheRecherche = False
        Me.grdTypeAvance.Appli = VELRELIA.Global.Appli.Elretra
        Me.grdTypeAvance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdTypeAvance.BackColor = System.Drawing.SystemColors.Control
        Me.grdTypeAvance.CheckBoxOnColumnHeaderGrid = False
        Me.grdTypeAvance.DataSource = Nothing
        Me.grdTypeAvance.Etab = 0
        Me.grdTypeAvance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance18.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.FontData.Name = "Tahoma"
        Appearance18.FontData.SizeInPoints = 8.0!
        Appearance18.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance18.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdTypeAvance.HeaderAppearance = Appearance18
        Me.grdTypeAvance.HeaderFontData = Appearance18.FontData
        Me.grdTypeAvance.Location = New System.Drawing.Point(6, 20)
        Me.grdTypeAvance.MarqueeText = ""
        Me.grdTypeAvance.Name = "grdTypeAvance"
        Me.grdTypeAvance.Size = New System.Drawing.Size(246, 136)
        Me.grdTypeAvance.TabIndex = 57
        Me.grdTypeAvance.TextGrid = ""
        Me.grdTypeAvance.Valeur = ""
        Me.grdTypeAvance.ValeurArray = CType(resources.GetObject("grdTypeAvance.ValeurArray"), System.Collections.ArrayList)
        '
        'grpInfos
        '
        Me.grpInfos.BackColor = System.Drawing.Color.Transparent
        Me.grpInfos.Controls.Add(Me.cmdComblerSoldesNegatifs)
        Me.grpInfos.Controls.Add(Me.cboCompte)
        Me.grpInfos.Controls.Add(Me.optBenef)
        Me.grpInfos.Controls.Add(Me.cboPeriode)
        Me.grpInfos.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpInfos.Location = New System.Drawing.Point(410, 53)
        Me.grpInfos.Name = "grpInfos"
        Me.grpInfos.Size = New System.Drawing.Size(395, 162)
        Me.grpInfos.TabIndex = 49
        Me.grpInfos.TabStop = False
        Me.grpInfos.Text = "Détails des réaffectations à effectuer"
        '
        'cboCompte
        '
        Me.cboCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboCompte.DisplayLayout.Appearance = Appearance19
        Me.cboCompte.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboCompte.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCompte.DisplayLayout.GroupByBox.Appearance = Appearance20
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCompte.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance21
        Me.cboCompte.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance22.BackColor2 = System.Drawing.SystemColors.Control
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCompte.DisplayLayout.GroupByBox.PromptAppearance = Appearance22
        Me.cboCompte.DisplayLayout.MaxColScrollRegions = 1
        Me.cboCompte.DisplayLayout.MaxRowScrollRegions = 1
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCompte.DisplayLayout.Override.ActiveCellAppearance = Appearance23
        Appearance24.BackColor = System.Drawing.SystemColors.Highlight
        Appearance24.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboCompte.DisplayLayout.Override.ActiveRowAppearance = Appearance24
        Me.cboCompte.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboCompte.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Me.cboCompte.DisplayLayout.Override.CardAreaAppearance = Appearance25
        Appearance2.BorderColor = System.Drawing.Color.Silver
        Appearance2.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboCompte.DisplayLayout.Override.CellAppearance = Appearance2
        Me.cboCompte.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboCompte.DisplayLayout.Override.CellPadding = 0
        Appearance3.BackColor = System.Drawing.SystemColors.Control
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCompte.DisplayLayout.Override.GroupByRowAppearance = Appearance3
        Appearance4.TextHAlignAsString = "Left"
        Me.cboCompte.DisplayLayout.Override.HeaderAppearance = Appearance4
        Me.cboCompte.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboCompte.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Me.cboCompte.DisplayLayout.Override.RowAppearance = Appearance5
        Me.cboCompte.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboCompte.DisplayLayout.Override.TemplateAddRowAppearance = Appearance6
        Me.cboCompte.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboCompte.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboCompte.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompte.Location = New System.Drawing.Point(164, 20)
        Me.cboCompte.Name = "cboCompte"
        Me.cboCompte.Size = New System.Drawing.Size(225, 23)
        Me.cboCompte.TabIndex = 52
        '
        'optBenef
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.BackColorDisabled = System.Drawing.Color.Transparent
        Me.optBenef.Appearance = Appearance7
        Me.optBenef.BackColor = System.Drawing.Color.Transparent
        Me.optBenef.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Compte"
        ValueListItem1.DisplayText = "Compte LorbeVo"
        ValueListItem2.DataValue = "Creance"
        ValueListItem2.DisplayText = "Créance de la période"
        Me.optBenef.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optBenef.ItemSpacingVertical = 14
        Me.optBenef.Location = New System.Drawing.Point(6, 18)
        Me.optBenef.Name = "optBenef"
        Me.optBenef.Size = New System.Drawing.Size(152, 53)
        Me.optBenef.TabIndex = 64
        '
        'cboPeriode
        '
        Me.cboPeriode.ActiveRow = Nothing
        Me.cboPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriode.Location = New System.Drawing.Point(164, 49)
        Me.cboPeriode.Name = "cboPeriode"
        Me.cboPeriode.SelectedRow = Nothing
        Me.cboPeriode.Size = New System.Drawing.Size(225, 23)
        Me.cboPeriode.TabIndex = 60
        Me.cboPeriode.Value = Nothing
        '
        'lblPeriode
        '
        Me.lblPeriode.AutoSize = True
        Me.lblPeriode.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriode.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriode.Location = New System.Drawing.Point(143, 28)
        Me.lblPeriode.Name = "lblPeriode"
        Me.lblPeriode.Size = New System.Drawing.Size(219, 18)
        Me.lblPeriode.TabIndex = 50
        Me.lblPeriode.Text = "Pour la période scolaire "
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(910, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 51
        '
        'lblCreanceBenefContentieux
        '
        Me.lblCreanceBenefContentieux.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCreanceBenefContentieux.BackColor = System.Drawing.Color.Transparent
        Me.lblCreanceBenefContentieux.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreanceBenefContentieux.ForeColor = System.Drawing.Color.Black
        Me.lblCreanceBenefContentieux.Location = New System.Drawing.Point(23, 25)
        Me.lblCreanceBenefContentieux.Name = "lblCreanceBenefContentieux"
        Me.lblCreanceBenefContentieux.Size = New System.Drawing.Size(134, 67)
        Me.lblCreanceBenefContentieux.TabIndex = 52
        Me.lblCreanceBenefContentieux.Text = "Les cases en rouge indiquent les créances bénéficiaires qui sont actuellement au c" & _
            "ontentieux."
        '
        'grpCreanceBenefContentieux
        '
        Me.grpCreanceBenefContentieux.BackColor = System.Drawing.Color.Transparent
        Me.grpCreanceBenefContentieux.Controls.Add(Me.UltraPictureBox1)
        Me.grpCreanceBenefContentieux.Controls.Add(Me.lblCreanceBenefContentieux)
        Me.grpCreanceBenefContentieux.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpCreanceBenefContentieux.Location = New System.Drawing.Point(811, 53)
        Me.grpCreanceBenefContentieux.Name = "grpCreanceBenefContentieux"
        Me.grpCreanceBenefContentieux.Size = New System.Drawing.Size(180, 96)
        Me.grpCreanceBenefContentieux.TabIndex = 53
        Me.grpCreanceBenefContentieux.TabStop = False
        '
        'UltraPictureBox1
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance8
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(13, 0)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 54
        '
        'frmMultiReaffect
        '
        Me.ClientSize = New System.Drawing.Size(1000, 584)
        Me.Controls.Add(Me.grpCreanceBenefContentieux)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblPeriode)
        Me.Controls.Add(Me.grpInfos)
        Me.Controls.Add(Me.cmdAppliquer)
        Me.Controls.Add(Me.grpFiltre)
        Me.Controls.Add(Me.grdCreance)
        Me.Controls.Add(Me.lblTexte)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmMultiReaffect"
        Me.Text = "Saisie multiple de réaffectations d'avance"
        Me.Titre = "Réaffect. Multiples"
        Me.Controls.SetChildIndex(Me.lblTexte, 0)
        Me.Controls.SetChildIndex(Me.grdCreance, 0)
        Me.Controls.SetChildIndex(Me.grpFiltre, 0)
        Me.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.Controls.SetChildIndex(Me.grpInfos, 0)
        Me.Controls.SetChildIndex(Me.lblPeriode, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.grpCreanceBenefContentieux, 0)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFiltre.ResumeLayout(False)
        Me.grpInfos.ResumeLayout(False)
        Me.grpInfos.PerformLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optBenef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCreanceBenefContentieux.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents grdCreance As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpFiltre As System.Windows.Forms.GroupBox
    Friend WithEvents grpInfos As System.Windows.Forms.GroupBox
    Friend WithEvents lblPeriode As System.Windows.Forms.Label
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdAppliquer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents optBenef As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cboCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grdTypeAvance As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents lblCreanceBenefContentieux As System.Windows.Forms.Label
    Friend WithEvents grpCreanceBenefContentieux As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdComblerSoldesNegatifs As Infragistics.Win.Misc.UltraButton
End Class
