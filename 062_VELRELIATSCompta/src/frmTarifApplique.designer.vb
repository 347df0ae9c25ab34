<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTarifApplique
	Inherits Forms.PopupTS

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTarifApplique))
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Me.grpSelf = New System.Windows.Forms.GroupBox
		Me.cboSelf = New Infragistics.Win.UltraWinGrid.UltraCombo
		Me.grdSelf = New VELRELIA.ControlsLook.TS_Grid
		Me.imgTitreSelf = New Infragistics.Win.UltraWinEditors.UltraPictureBox
		Me.pnlSelf = New System.Windows.Forms.Panel
		Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
		Me.pnlCafet = New System.Windows.Forms.Panel
		Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
		Me.grpCafet = New System.Windows.Forms.GroupBox
		Me.cboCafet = New Infragistics.Win.UltraWinGrid.UltraCombo
		Me.grdCafet = New VELRELIA.ControlsLook.TS_Grid
		Me.pnlPhotocop = New System.Windows.Forms.Panel
		Me.imgTitre = New Infragistics.Win.UltraWinEditors.UltraPictureBox
		Me.grpPhotocop = New System.Windows.Forms.GroupBox
		Me.cboPhotocop = New Infragistics.Win.UltraWinGrid.UltraCombo
		Me.grdPhotocop = New VELRELIA.ControlsLook.TS_Grid
		Me.Panel4 = New System.Windows.Forms.Panel
		Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
		Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
		Me.grpSelf.SuspendLayout()
		CType(Me.cboSelf, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlSelf.SuspendLayout()
		Me.FlowLayoutPanel1.SuspendLayout()
		Me.pnlCafet.SuspendLayout()
		Me.grpCafet.SuspendLayout()
		CType(Me.cboCafet, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlPhotocop.SuspendLayout()
		Me.grpPhotocop.SuspendLayout()
		CType(Me.cboPhotocop, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel4.SuspendLayout()
		Me.SuspendLayout()
		'
		'grpSelf
		'
		Me.grpSelf.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
		Me.grpSelf.Controls.Add(Me.cboSelf)
		Me.grpSelf.Controls.Add(Me.grdSelf)
		Me.grpSelf.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpSelf.Location = New System.Drawing.Point(7, 5)
		Me.grpSelf.Name = "grpSelf"
		Me.grpSelf.Size = New System.Drawing.Size(371, 166)
		Me.grpSelf.TabIndex = 9
		Me.grpSelf.TabStop = False
		Me.grpSelf.Text = "      SELF"
		'
		'cboSelf
		'
		Me.cboSelf.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cboSelf.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Appearance1.FontData.BoldAsString = "False"
		Appearance1.FontData.SizeInPoints = 8.0!
		Me.cboSelf.DisplayLayout.CaptionAppearance = Appearance1
		Me.cboSelf.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance26.BorderColor = System.Drawing.SystemColors.Window
		Me.cboSelf.DisplayLayout.GroupByBox.Appearance = Appearance26
		Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
		Me.cboSelf.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance40
		Me.cboSelf.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.cboSelf.DisplayLayout.GroupByBox.Prompt = "Drag a column header here to group by that column."
		Appearance41.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance41.BackColor2 = System.Drawing.SystemColors.Control
		Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
		Me.cboSelf.DisplayLayout.GroupByBox.PromptAppearance = Appearance41
		Me.cboSelf.DisplayLayout.MaxColScrollRegions = 1
		Me.cboSelf.DisplayLayout.MaxRowScrollRegions = 1
		Appearance42.BackColor = System.Drawing.SystemColors.Window
		Appearance42.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cboSelf.DisplayLayout.Override.ActiveCellAppearance = Appearance42
		Appearance43.BackColor = System.Drawing.SystemColors.Highlight
		Appearance43.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.cboSelf.DisplayLayout.Override.ActiveRowAppearance = Appearance43
		Me.cboSelf.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.cboSelf.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance44.BackColor = System.Drawing.SystemColors.Window
		Me.cboSelf.DisplayLayout.Override.CardAreaAppearance = Appearance44
		Appearance45.BorderColor = System.Drawing.Color.Silver
		Appearance45.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.cboSelf.DisplayLayout.Override.CellAppearance = Appearance45
		Me.cboSelf.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.cboSelf.DisplayLayout.Override.CellPadding = 0
		Appearance46.BackColor = System.Drawing.SystemColors.Control
		Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance46.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance46.BorderColor = System.Drawing.SystemColors.Window
		Me.cboSelf.DisplayLayout.Override.GroupByRowAppearance = Appearance46
		Appearance27.TextHAlignAsString = "Left"
		Me.cboSelf.DisplayLayout.Override.HeaderAppearance = Appearance27
		Me.cboSelf.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.cboSelf.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance47.BackColor = System.Drawing.SystemColors.Window
		Appearance47.BorderColor = System.Drawing.Color.Silver
		Me.cboSelf.DisplayLayout.Override.RowAppearance = Appearance47
		Me.cboSelf.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
		Me.cboSelf.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
		Me.cboSelf.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.cboSelf.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.cboSelf.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.cboSelf.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
		Me.cboSelf.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboSelf.Location = New System.Drawing.Point(14, 30)
		Me.cboSelf.MaxDropDownItems = 20
		Me.cboSelf.Name = "cboSelf"
		Me.cboSelf.Size = New System.Drawing.Size(341, 23)
		Me.cboSelf.TabIndex = 1
		'
		'grdSelf
		'
		Me.grdSelf.ActiveCell = Nothing
		Me.grdSelf.ActiveRow = Nothing
		Me.grdSelf.AfficheAjoutPanier = False
		Me.grdSelf.AfficheAucuneDonnee = False
		Me.grdSelf.AfficheExpand = False
		Me.grdSelf.AfficheExportExcel = False
		Me.grdSelf.AfficheExportMail = False
		Me.grdSelf.AfficheImprimer = False
		Me.grdSelf.AfficheLigneActive = False
		Me.grdSelf.AfficheNbLigne = False
		Me.grdSelf.AfficheNbSelect = False
		Me.grdSelf.AfficheRecherche = False
		Me.grdSelf.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
		Me.grdSelf.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
		Me.grdSelf.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
		Me.grdSelf.BackColor = System.Drawing.Color.WhiteSmoke
		Me.grdSelf.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
		Me.grdSelf.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
		Me.grdSelf.ColonneSelect = Nothing
		Me.grdSelf.ColToSearch = Nothing
		Me.grdSelf.ColumnsSortedByValue = CType(resources.GetObject("grdSelf.ColumnsSortedByValue"), System.Collections.ArrayList)
		Me.grdSelf.CreationFilter = Nothing
		Me.grdSelf.DataErrorCellAppearance = Appearance2
		Me.grdSelf.DataSource = Nothing
		Me.grdSelf.DefaultRowHeight = -1
		Me.grdSelf.ExpandDetail = True
		Me.grdSelf.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
		Me.grdSelf.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
		Me.grdSelf.LigneActive = 0
		Me.grdSelf.Location = New System.Drawing.Point(14, 58)
		Me.grdSelf.MarqueeText = ""
		Me.grdSelf.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Change
		Me.grdSelf.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Active
		Me.grdSelf.Name = "grdSelf"
		Me.grdSelf.NbSelect = 0
		Me.grdSelf.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Me.grdSelf.RowSelectorWidth = 0
		Me.grdSelf.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
		Me.grdSelf.RowSpacingBefore = -1
		Me.grdSelf.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
		Me.grdSelf.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
		Me.grdSelf.Size = New System.Drawing.Size(341, 94)
		Me.grdSelf.SupportThemes = Infragistics.Win.DefaultableBoolean.True
		Me.grdSelf.TabIndex = 2
		Me.grdSelf.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
		Me.grdSelf.ToolTipText = ""
		Me.grdSelf.UnSelectRow = True
		Me.grdSelf.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
		'
		'imgTitreSelf
		'
		Me.imgTitreSelf.BackColor = System.Drawing.Color.Transparent
		Me.imgTitreSelf.BorderShadowColor = System.Drawing.Color.Empty
		Me.imgTitreSelf.Image = CType(resources.GetObject("imgTitreSelf.Image"), Object)
		Me.imgTitreSelf.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.imgTitreSelf.Location = New System.Drawing.Point(21, 0)
		Me.imgTitreSelf.Name = "imgTitreSelf"
		Me.imgTitreSelf.Size = New System.Drawing.Size(32, 32)
		Me.imgTitreSelf.TabIndex = 3
		'
		'pnlSelf
		'
		Me.pnlSelf.Controls.Add(Me.imgTitreSelf)
		Me.pnlSelf.Controls.Add(Me.grpSelf)
		Me.pnlSelf.Location = New System.Drawing.Point(3, 3)
		Me.pnlSelf.Name = "pnlSelf"
		Me.pnlSelf.Size = New System.Drawing.Size(384, 187)
		Me.pnlSelf.TabIndex = 10
		'
		'FlowLayoutPanel1
		'
		Me.FlowLayoutPanel1.Controls.Add(Me.pnlSelf)
		Me.FlowLayoutPanel1.Controls.Add(Me.pnlCafet)
		Me.FlowLayoutPanel1.Controls.Add(Me.pnlPhotocop)
		Me.FlowLayoutPanel1.Controls.Add(Me.Panel4)
		Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FlowLayoutPanel1.Location = New System.Drawing.Point(138, 0)
		Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
		Me.FlowLayoutPanel1.Size = New System.Drawing.Size(390, 625)
		Me.FlowLayoutPanel1.TabIndex = 11
		'
		'pnlCafet
		'
		Me.pnlCafet.Controls.Add(Me.UltraPictureBox4)
		Me.pnlCafet.Controls.Add(Me.grpCafet)
		Me.pnlCafet.Location = New System.Drawing.Point(3, 196)
		Me.pnlCafet.Name = "pnlCafet"
		Me.pnlCafet.Size = New System.Drawing.Size(384, 187)
		Me.pnlCafet.TabIndex = 10
		'
		'UltraPictureBox4
		'
		Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
		Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
		Me.UltraPictureBox4.Location = New System.Drawing.Point(21, 0)
		Me.UltraPictureBox4.Name = "UltraPictureBox4"
		Me.UltraPictureBox4.Size = New System.Drawing.Size(32, 32)
		Me.UltraPictureBox4.TabIndex = 3
		'
		'grpCafet
		'
		Me.grpCafet.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
		Me.grpCafet.Controls.Add(Me.cboCafet)
		Me.grpCafet.Controls.Add(Me.grdCafet)
		Me.grpCafet.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpCafet.Location = New System.Drawing.Point(7, 5)
		Me.grpCafet.Name = "grpCafet"
		Me.grpCafet.Size = New System.Drawing.Size(371, 166)
		Me.grpCafet.TabIndex = 9
		Me.grpCafet.TabStop = False
		Me.grpCafet.Text = "      CAFÉTÉRIA"
		'
		'cboCafet
		'
		Appearance49.FontData.SizeInPoints = 8.0!
		Me.cboCafet.Appearance = Appearance49
		Me.cboCafet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Appearance50.BackColor = System.Drawing.SystemColors.Window
		Appearance50.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.cboCafet.DisplayLayout.Appearance = Appearance50
		Me.cboCafet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.cboCafet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance51.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance51.BorderColor = System.Drawing.SystemColors.Window
		Me.cboCafet.DisplayLayout.GroupByBox.Appearance = Appearance51
		Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
		Me.cboCafet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance52
		Me.cboCafet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.cboCafet.DisplayLayout.GroupByBox.Prompt = "Drag a column header here to group by that column."
		Appearance53.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance53.BackColor2 = System.Drawing.SystemColors.Control
		Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
		Me.cboCafet.DisplayLayout.GroupByBox.PromptAppearance = Appearance53
		Me.cboCafet.DisplayLayout.MaxColScrollRegions = 1
		Me.cboCafet.DisplayLayout.MaxRowScrollRegions = 1
		Appearance54.BackColor = System.Drawing.SystemColors.Window
		Appearance54.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cboCafet.DisplayLayout.Override.ActiveCellAppearance = Appearance54
		Appearance55.BackColor = System.Drawing.SystemColors.Highlight
		Appearance55.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.cboCafet.DisplayLayout.Override.ActiveRowAppearance = Appearance55
		Me.cboCafet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.cboCafet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance56.BackColor = System.Drawing.SystemColors.Window
		Me.cboCafet.DisplayLayout.Override.CardAreaAppearance = Appearance56
		Appearance57.BorderColor = System.Drawing.Color.Silver
		Appearance57.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.cboCafet.DisplayLayout.Override.CellAppearance = Appearance57
		Me.cboCafet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.cboCafet.DisplayLayout.Override.CellPadding = 0
		Appearance58.BackColor = System.Drawing.SystemColors.Control
		Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance58.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance58.BorderColor = System.Drawing.SystemColors.Window
		Me.cboCafet.DisplayLayout.Override.GroupByRowAppearance = Appearance58
		Appearance59.TextHAlignAsString = "Left"
		Me.cboCafet.DisplayLayout.Override.HeaderAppearance = Appearance59
		Me.cboCafet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.cboCafet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance60.BackColor = System.Drawing.SystemColors.Window
		Appearance60.BorderColor = System.Drawing.Color.Silver
		Me.cboCafet.DisplayLayout.Override.RowAppearance = Appearance60
		Me.cboCafet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance61.BackColor = System.Drawing.SystemColors.ControlLight
		Me.cboCafet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance61
		Me.cboCafet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.cboCafet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.cboCafet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.cboCafet.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
		Me.cboCafet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboCafet.Location = New System.Drawing.Point(14, 30)
		Me.cboCafet.MaxDropDownItems = 20
		Me.cboCafet.Name = "cboCafet"
		Me.cboCafet.Size = New System.Drawing.Size(341, 23)
		Me.cboCafet.TabIndex = 1
		'
		'grdCafet
		'
		Me.grdCafet.ActiveCell = Nothing
		Me.grdCafet.ActiveRow = Nothing
		Me.grdCafet.AfficheAjoutPanier = False
		Me.grdCafet.AfficheAucuneDonnee = False
		Me.grdCafet.AfficheExpand = False
		Me.grdCafet.AfficheExportExcel = False
		Me.grdCafet.AfficheExportMail = False
		Me.grdCafet.AfficheImprimer = False
		Me.grdCafet.AfficheLigneActive = False
		Me.grdCafet.AfficheNbLigne = False
		Me.grdCafet.AfficheNbSelect = False
		Me.grdCafet.AfficheRecherche = False
		Me.grdCafet.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
		Me.grdCafet.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
		Me.grdCafet.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
		Me.grdCafet.BackColor = System.Drawing.Color.WhiteSmoke
		Me.grdCafet.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
		Me.grdCafet.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
		Me.grdCafet.ColonneSelect = Nothing
		Me.grdCafet.ColToSearch = Nothing
		Me.grdCafet.ColumnsSortedByValue = CType(resources.GetObject("grdCafet.ColumnsSortedByValue"), System.Collections.ArrayList)
		Me.grdCafet.CreationFilter = Nothing
		Me.grdCafet.DataErrorCellAppearance = Appearance5
		Me.grdCafet.DataSource = Nothing
		Me.grdCafet.DefaultRowHeight = -1
		Me.grdCafet.ExpandDetail = True
		Me.grdCafet.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
		Me.grdCafet.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
		Me.grdCafet.LigneActive = 0
		Me.grdCafet.Location = New System.Drawing.Point(14, 58)
		Me.grdCafet.MarqueeText = ""
		Me.grdCafet.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Change
		Me.grdCafet.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Active
		Me.grdCafet.Name = "grdCafet"
		Me.grdCafet.NbSelect = 0
		Me.grdCafet.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Me.grdCafet.RowSelectorWidth = 0
		Me.grdCafet.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
		Me.grdCafet.RowSpacingBefore = -1
		Me.grdCafet.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
		Me.grdCafet.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
		Me.grdCafet.Size = New System.Drawing.Size(341, 94)
		Me.grdCafet.SupportThemes = Infragistics.Win.DefaultableBoolean.True
		Me.grdCafet.TabIndex = 2
		Me.grdCafet.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
		Me.grdCafet.ToolTipText = ""
		Me.grdCafet.UnSelectRow = True
		Me.grdCafet.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
		'
		'pnlPhotocop
		'
		Me.pnlPhotocop.Controls.Add(Me.imgTitre)
		Me.pnlPhotocop.Controls.Add(Me.grpPhotocop)
		Me.pnlPhotocop.Location = New System.Drawing.Point(3, 389)
		Me.pnlPhotocop.Name = "pnlPhotocop"
		Me.pnlPhotocop.Size = New System.Drawing.Size(384, 187)
		Me.pnlPhotocop.TabIndex = 10
		'
		'imgTitre
		'
		Me.imgTitre.BorderShadowColor = System.Drawing.Color.Empty
		Me.imgTitre.Image = CType(resources.GetObject("imgTitre.Image"), Object)
		Me.imgTitre.Location = New System.Drawing.Point(21, 0)
		Me.imgTitre.Name = "imgTitre"
		Me.imgTitre.Size = New System.Drawing.Size(32, 32)
		Me.imgTitre.TabIndex = 3
		'
		'grpPhotocop
		'
		Me.grpPhotocop.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
		Me.grpPhotocop.Controls.Add(Me.cboPhotocop)
		Me.grpPhotocop.Controls.Add(Me.grdPhotocop)
		Me.grpPhotocop.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpPhotocop.Location = New System.Drawing.Point(7, 5)
		Me.grpPhotocop.Name = "grpPhotocop"
		Me.grpPhotocop.Size = New System.Drawing.Size(371, 166)
		Me.grpPhotocop.TabIndex = 9
		Me.grpPhotocop.TabStop = False
		Me.grpPhotocop.Text = "      PHOTOCOPIE"
		'
		'cboPhotocop
		'
		Appearance9.FontData.SizeInPoints = 8.0!
		Me.cboPhotocop.Appearance = Appearance9
		Me.cboPhotocop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Appearance10.BackColor = System.Drawing.SystemColors.Window
		Appearance10.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.cboPhotocop.DisplayLayout.Appearance = Appearance10
		Me.cboPhotocop.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.cboPhotocop.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance6.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance6.BorderColor = System.Drawing.SystemColors.Window
		Me.cboPhotocop.DisplayLayout.GroupByBox.Appearance = Appearance6
		Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
		Me.cboPhotocop.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance7
		Me.cboPhotocop.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.cboPhotocop.DisplayLayout.GroupByBox.Prompt = "Drag a column header here to group by that column."
		Appearance8.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance8.BackColor2 = System.Drawing.SystemColors.Control
		Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
		Me.cboPhotocop.DisplayLayout.GroupByBox.PromptAppearance = Appearance8
		Me.cboPhotocop.DisplayLayout.MaxColScrollRegions = 1
		Me.cboPhotocop.DisplayLayout.MaxRowScrollRegions = 1
		Appearance11.BackColor = System.Drawing.SystemColors.Window
		Appearance11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cboPhotocop.DisplayLayout.Override.ActiveCellAppearance = Appearance11
		Appearance12.BackColor = System.Drawing.SystemColors.Highlight
		Appearance12.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.cboPhotocop.DisplayLayout.Override.ActiveRowAppearance = Appearance12
		Me.cboPhotocop.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.cboPhotocop.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance13.BackColor = System.Drawing.SystemColors.Window
		Me.cboPhotocop.DisplayLayout.Override.CardAreaAppearance = Appearance13
		Appearance14.BorderColor = System.Drawing.Color.Silver
		Appearance14.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.cboPhotocop.DisplayLayout.Override.CellAppearance = Appearance14
		Me.cboPhotocop.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.cboPhotocop.DisplayLayout.Override.CellPadding = 0
		Appearance15.BackColor = System.Drawing.SystemColors.Control
		Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance15.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance15.BorderColor = System.Drawing.SystemColors.Window
		Me.cboPhotocop.DisplayLayout.Override.GroupByRowAppearance = Appearance15
		Appearance19.TextHAlignAsString = "Left"
		Me.cboPhotocop.DisplayLayout.Override.HeaderAppearance = Appearance19
		Me.cboPhotocop.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.cboPhotocop.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance16.BackColor = System.Drawing.SystemColors.Window
		Appearance16.BorderColor = System.Drawing.Color.Silver
		Me.cboPhotocop.DisplayLayout.Override.RowAppearance = Appearance16
		Me.cboPhotocop.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance17.BackColor = System.Drawing.SystemColors.ControlLight
		Me.cboPhotocop.DisplayLayout.Override.TemplateAddRowAppearance = Appearance17
		Me.cboPhotocop.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.cboPhotocop.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.cboPhotocop.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.cboPhotocop.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
		Me.cboPhotocop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboPhotocop.Location = New System.Drawing.Point(14, 30)
		Me.cboPhotocop.MaxDropDownItems = 20
		Me.cboPhotocop.Name = "cboPhotocop"
		Me.cboPhotocop.Size = New System.Drawing.Size(341, 23)
		Me.cboPhotocop.TabIndex = 1
		'
		'grdPhotocop
		'
		Me.grdPhotocop.ActiveCell = Nothing
		Me.grdPhotocop.ActiveRow = Nothing
		Me.grdPhotocop.AfficheAjoutPanier = False
		Me.grdPhotocop.AfficheAucuneDonnee = False
		Me.grdPhotocop.AfficheExpand = False
		Me.grdPhotocop.AfficheExportExcel = False
		Me.grdPhotocop.AfficheExportMail = False
		Me.grdPhotocop.AfficheImprimer = False
		Me.grdPhotocop.AfficheLigneActive = False
		Me.grdPhotocop.AfficheNbLigne = False
		Me.grdPhotocop.AfficheNbSelect = False
		Me.grdPhotocop.AfficheRecherche = False
		Me.grdPhotocop.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
		Me.grdPhotocop.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
		Me.grdPhotocop.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
		Me.grdPhotocop.BackColor = System.Drawing.Color.WhiteSmoke
		Me.grdPhotocop.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
		Me.grdPhotocop.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
		Me.grdPhotocop.ColonneSelect = Nothing
		Me.grdPhotocop.ColToSearch = Nothing
		Me.grdPhotocop.ColumnsSortedByValue = CType(resources.GetObject("grdPhotocop.ColumnsSortedByValue"), System.Collections.ArrayList)
		Me.grdPhotocop.CreationFilter = Nothing
		Me.grdPhotocop.DataErrorCellAppearance = Appearance18
		Me.grdPhotocop.DataSource = Nothing
		Me.grdPhotocop.DefaultRowHeight = -1
		Me.grdPhotocop.ExpandDetail = True
		Me.grdPhotocop.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
		Me.grdPhotocop.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
		Me.grdPhotocop.LigneActive = 0
		Me.grdPhotocop.Location = New System.Drawing.Point(14, 58)
		Me.grdPhotocop.MarqueeText = ""
		Me.grdPhotocop.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Change
		Me.grdPhotocop.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Active
		Me.grdPhotocop.Name = "grdPhotocop"
		Me.grdPhotocop.NbSelect = 0
		Me.grdPhotocop.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Me.grdPhotocop.RowSelectorWidth = 0
		Me.grdPhotocop.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
		Me.grdPhotocop.RowSpacingBefore = -1
		Me.grdPhotocop.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
		Me.grdPhotocop.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
		Me.grdPhotocop.Size = New System.Drawing.Size(341, 94)
		Me.grdPhotocop.SupportThemes = Infragistics.Win.DefaultableBoolean.True
		Me.grdPhotocop.TabIndex = 2
		Me.grdPhotocop.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
		Me.grdPhotocop.ToolTipText = ""
		Me.grdPhotocop.UnSelectRow = True
		Me.grdPhotocop.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
		'
		'Panel4
		'
		Me.Panel4.Controls.Add(Me.cmdOk)
		Me.Panel4.Location = New System.Drawing.Point(3, 582)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(384, 43)
		Me.Panel4.TabIndex = 13
		'
		'cmdOk
		'
		Me.cmdOk.BackColor = System.Drawing.Color.Transparent
		Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.cmdOk.Location = New System.Drawing.Point(149, 3)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(78, 32)
		Me.cmdOk.TabIndex = 12
		'
		'ToolTip
		'
		Me.ToolTip.ContainingControl = Me
		'
		'frmTarifApplique
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(528, 625)
		Me.Controls.Add(Me.FlowLayoutPanel1)
		Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
		Me.Name = "frmTarifApplique"
		Me.Text = "Tarif appliqué"
		Me.Titre = "Tarif appliqué"
		Me.Controls.SetChildIndex(Me.FlowLayoutPanel1, 0)
		Me.grpSelf.ResumeLayout(False)
		Me.grpSelf.PerformLayout()
		CType(Me.cboSelf, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlSelf.ResumeLayout(False)
		Me.FlowLayoutPanel1.ResumeLayout(False)
		Me.pnlCafet.ResumeLayout(False)
		Me.grpCafet.ResumeLayout(False)
		Me.grpCafet.PerformLayout()
		CType(Me.cboCafet, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlPhotocop.ResumeLayout(False)
		Me.grpPhotocop.ResumeLayout(False)
		Me.grpPhotocop.PerformLayout()
		CType(Me.cboPhotocop, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel4.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents grpSelf As System.Windows.Forms.GroupBox
	Friend WithEvents cboSelf As Infragistics.Win.UltraWinGrid.UltraCombo
	Friend WithEvents grdSelf As VELRELIA.ControlsLook.TS_Grid
	Friend WithEvents pnlSelf As System.Windows.Forms.Panel
	Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
	Friend WithEvents pnlCafet As System.Windows.Forms.Panel
	Friend WithEvents grpCafet As System.Windows.Forms.GroupBox
	Friend WithEvents cboCafet As Infragistics.Win.UltraWinGrid.UltraCombo
	Friend WithEvents grdCafet As VELRELIA.ControlsLook.TS_Grid
	Friend WithEvents pnlPhotocop As System.Windows.Forms.Panel
	Friend WithEvents grpPhotocop As System.Windows.Forms.GroupBox
	Friend WithEvents cboPhotocop As Infragistics.Win.UltraWinGrid.UltraCombo
	Friend WithEvents grdPhotocop As VELRELIA.ControlsLook.TS_Grid
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
	Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
	Friend WithEvents imgTitreSelf As Infragistics.Win.UltraWinEditors.UltraPictureBox
	Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
	Friend WithEvents imgTitre As Infragistics.Win.UltraWinEditors.UltraPictureBox


End Class
