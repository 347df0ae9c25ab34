Partial Class TS_HoteRetard
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents lnkPropagerProfil As VELRELIA.ControlsLook.TS_LinkPropager
	Friend WithEvents imgTitreRetardHisto As Infragistics.Win.UltraWinEditors.UltraPictureBox
	Friend WithEvents lblTitreRetardHisto As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
	Friend WithEvents dtRetardHisto As VELRELIA.ControlsLook.TS_Periode
	Friend WithEvents cmdAvisRetard As Infragistics.Win.Misc.UltraButton
	Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
	Friend WithEvents tabRetard As Infragistics.Win.UltraWinTabControl.UltraTabControl
	Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
	Friend WithEvents tabPageHistoriqueRetard As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents tabPageProfilRetard As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents lblTitreRetardConfiguration As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents cboConfig As Infragistics.Win.UltraWinGrid.UltraCombo
	Friend WithEvents lblTitreConfig As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents lblTitreRetard As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents BoutonsRetard As VELRELIA.ControlsLook.TS_BoutonsEditDetail
	Friend WithEvents grdRetard As VELRELIA.ControlsLook.TS_Grid
	Friend WithEvents optRetardAcquitte As Infragistics.Win.UltraWinEditors.UltraOptionSet
	Friend WithEvents imgRetard As Infragistics.Win.UltraWinEditors.UltraPictureBox
	Friend WithEvents imgTitreRetardConfiguration As Infragistics.Win.UltraWinEditors.UltraPictureBox
	Friend WithEvents BoutonsRetardConfiguration As VELRELIA.ControlsLook.TS_BoutonsEditDetail
	Friend WithEvents pctApercuTicket As System.Windows.Forms.PictureBox

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteRetard))
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
		Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
		Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance(644954329)
		Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
		Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
		Me.tabPageProfilRetard = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
		Me.lnkPropagerProfil = New VELRELIA.ControlsLook.TS_LinkPropager()
		Me.pctApercuTicket = New System.Windows.Forms.PictureBox()
		Me.imgTitreRetardConfiguration = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
		Me.cboConfig = New Infragistics.Win.UltraWinGrid.UltraCombo()
		Me.lblTitreConfig = New Infragistics.Win.Misc.UltraLabel()
		Me.BoutonsRetardConfiguration = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
		Me.lblTitreRetardConfiguration = New Infragistics.Win.Misc.UltraLabel()
		Me.tabPageHistoriqueRetard = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
		Me.grpPeriode = New System.Windows.Forms.GroupBox()
		Me.dtRetardHisto = New VELRELIA.ControlsLook.TS_Periode()
		Me.imgTitreRetardHisto = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
		Me.lblTitreRetardHisto = New Infragistics.Win.Misc.UltraLabel()
		Me.cmdAvisRetard = New Infragistics.Win.Misc.UltraButton()
		Me.optRetardAcquitte = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
		Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
		Me.grdRetard = New VELRELIA.ControlsLook.TS_Grid()
		Me.BoutonsRetard = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
		Me.lblTitreRetard = New Infragistics.Win.Misc.UltraLabel()
		Me.imgRetard = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
		Me.tabRetard = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
		Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
		Me.tabPageProfilRetard.SuspendLayout()
		CType(Me.pctApercuTicket, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboConfig, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabPageHistoriqueRetard.SuspendLayout()
		Me.grpPeriode.SuspendLayout()
		CType(Me.optRetardAcquitte, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tabRetard, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabRetard.SuspendLayout()
		Me.SuspendLayout()
		'
		'tabPageProfilRetard
		'
		Me.tabPageProfilRetard.Controls.Add(Me.lnkPropagerProfil)
		Me.tabPageProfilRetard.Controls.Add(Me.pctApercuTicket)
		Me.tabPageProfilRetard.Controls.Add(Me.imgTitreRetardConfiguration)
		Me.tabPageProfilRetard.Controls.Add(Me.cboConfig)
		Me.tabPageProfilRetard.Controls.Add(Me.lblTitreConfig)
		Me.tabPageProfilRetard.Controls.Add(Me.BoutonsRetardConfiguration)
		Me.tabPageProfilRetard.Controls.Add(Me.lblTitreRetardConfiguration)
		Me.tabPageProfilRetard.Location = New System.Drawing.Point(2, 21)
		Me.tabPageProfilRetard.Name = "tabPageProfilRetard"
		Me.tabPageProfilRetard.Size = New System.Drawing.Size(573, 485)
		'
		'lnkPropagerProfil
		'
		Me.lnkPropagerProfil.Location = New System.Drawing.Point(276, 12)
		Me.lnkPropagerProfil.Name = "lnkPropagerProfil"
		Me.lnkPropagerProfil.Size = New System.Drawing.Size(82, 20)
		Me.lnkPropagerProfil.TabIndex = 137
		Me.lnkPropagerProfil.Text = "Propager"
		Me.lnkPropagerProfil.ToolTipText = "Diffuse cette configuration vers une sélection d'individus."
		'
		'pctApercuTicket
		'
		Me.pctApercuTicket.BackColor = System.Drawing.Color.White
		Me.pctApercuTicket.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pctApercuTicket.Location = New System.Drawing.Point(22, 144)
		Me.pctApercuTicket.Name = "pctApercuTicket"
		Me.pctApercuTicket.Size = New System.Drawing.Size(188, 277)
		Me.pctApercuTicket.TabIndex = 4
		Me.pctApercuTicket.TabStop = False
		'
		'imgTitreRetardConfiguration
		'
		Me.imgTitreRetardConfiguration.BackColor = System.Drawing.Color.Transparent
		Me.imgTitreRetardConfiguration.BorderShadowColor = System.Drawing.Color.Empty
		Me.imgTitreRetardConfiguration.Image = CType(resources.GetObject("imgTitreRetardConfiguration.Image"), Object)
		Me.imgTitreRetardConfiguration.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.imgTitreRetardConfiguration.Location = New System.Drawing.Point(10, 3)
		Me.imgTitreRetardConfiguration.Name = "imgTitreRetardConfiguration"
		Me.imgTitreRetardConfiguration.Size = New System.Drawing.Size(32, 32)
		Me.imgTitreRetardConfiguration.TabIndex = 0
		'
		'cboConfig
		'
		Appearance1.BackColor = System.Drawing.SystemColors.Window
		Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
		Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
		Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
		Me.cboConfig.Appearance = Appearance1
		Me.cboConfig.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Appearance9.BackColor = System.Drawing.SystemColors.Window
		Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.cboConfig.DisplayLayout.Appearance = Appearance9
		Me.cboConfig.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.cboConfig.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance10.BorderColor = System.Drawing.SystemColors.Window
		Me.cboConfig.DisplayLayout.GroupByBox.Appearance = Appearance10
		Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
		Me.cboConfig.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
		Me.cboConfig.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.cboConfig.DisplayLayout.GroupByBox.Prompt = "Drag a column header here to group by that column."
		Appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance12.BackColor2 = System.Drawing.SystemColors.Control
		Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
		Me.cboConfig.DisplayLayout.GroupByBox.PromptAppearance = Appearance12
		Me.cboConfig.DisplayLayout.MaxColScrollRegions = 1
		Me.cboConfig.DisplayLayout.MaxRowScrollRegions = 1
		Appearance13.BackColor = System.Drawing.SystemColors.Window
		Appearance13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cboConfig.DisplayLayout.Override.ActiveCellAppearance = Appearance13
		Appearance14.BackColor = System.Drawing.SystemColors.Highlight
		Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.cboConfig.DisplayLayout.Override.ActiveRowAppearance = Appearance14
		Me.cboConfig.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.cboConfig.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance15.BackColor = System.Drawing.SystemColors.Window
		Me.cboConfig.DisplayLayout.Override.CardAreaAppearance = Appearance15
		Appearance5.BorderColor = System.Drawing.Color.Silver
		Appearance5.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.cboConfig.DisplayLayout.Override.CellAppearance = Appearance5
		Me.cboConfig.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.cboConfig.DisplayLayout.Override.CellPadding = 0
		Appearance4.BackColor = System.Drawing.SystemColors.Control
		Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance4.BorderColor = System.Drawing.SystemColors.Window
		Me.cboConfig.DisplayLayout.Override.GroupByRowAppearance = Appearance4
		Appearance3.TextHAlignAsString = "Left"
		Me.cboConfig.DisplayLayout.Override.HeaderAppearance = Appearance3
		Me.cboConfig.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.cboConfig.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance2.BackColor = System.Drawing.SystemColors.Window
		Appearance2.BorderColor = System.Drawing.Color.Silver
		Me.cboConfig.DisplayLayout.Override.RowAppearance = Appearance2
		Me.cboConfig.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
		Me.cboConfig.DisplayLayout.Override.TemplateAddRowAppearance = Appearance8
		Me.cboConfig.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.cboConfig.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.cboConfig.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.cboConfig.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
		Me.cboConfig.Location = New System.Drawing.Point(22, 80)
		Me.cboConfig.Name = "cboConfig"
		Me.cboConfig.Size = New System.Drawing.Size(384, 23)
		Me.cboConfig.TabIndex = 1
		'
		'lblTitreConfig
		'
		Appearance6.BackColor = System.Drawing.Color.Transparent
		Appearance6.ForeColor = System.Drawing.Color.Black
		Appearance6.ForeColorDisabled = System.Drawing.Color.Navy
		Me.lblTitreConfig.Appearance = Appearance6
		Me.lblTitreConfig.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreConfig.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
		Me.lblTitreConfig.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreConfig.Location = New System.Drawing.Point(22, 60)
		Me.lblTitreConfig.Name = "lblTitreConfig"
		Me.lblTitreConfig.Size = New System.Drawing.Size(166, 14)
		Me.lblTitreConfig.TabIndex = 0
		Me.lblTitreConfig.Text = "Messages du ticket"
		'
		'BoutonsRetardConfiguration
		'
		Me.BoutonsRetardConfiguration.Ajout = False
		Me.BoutonsRetardConfiguration.AjoutEnabled = True
		Me.BoutonsRetardConfiguration.BackColor = System.Drawing.Color.Transparent
		Me.BoutonsRetardConfiguration.Cancel = False
		Me.BoutonsRetardConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BoutonsRetardConfiguration.Location = New System.Drawing.Point(429, 71)
		Me.BoutonsRetardConfiguration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
		Me.BoutonsRetardConfiguration.Modification = True
		Me.BoutonsRetardConfiguration.ModificationEnabled = True
		Me.BoutonsRetardConfiguration.Name = "BoutonsRetardConfiguration"
		Me.BoutonsRetardConfiguration.Size = New System.Drawing.Size(83, 97)
		Me.BoutonsRetardConfiguration.Suppression = False
		Me.BoutonsRetardConfiguration.SuppressionEnabled = True
		Me.BoutonsRetardConfiguration.TabIndex = 3
		Me.BoutonsRetardConfiguration.TextAjouter = "Ajouter"
		Me.BoutonsRetardConfiguration.TextAnnuler = "Annuler"
		Me.BoutonsRetardConfiguration.TextModifier = "Modifier"
		Me.BoutonsRetardConfiguration.TextSupprimer = "Supprimer"
		'
		'lblTitreRetardConfiguration
		'
		Appearance7.BackColor = System.Drawing.Color.Transparent
		Appearance7.ForeColor = System.Drawing.Color.Navy
		Appearance7.ForeColorDisabled = System.Drawing.Color.Navy
		Me.lblTitreRetardConfiguration.Appearance = Appearance7
		Me.lblTitreRetardConfiguration.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreRetardConfiguration.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTitreRetardConfiguration.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreRetardConfiguration.Location = New System.Drawing.Point(50, 15)
		Me.lblTitreRetardConfiguration.Name = "lblTitreRetardConfiguration"
		Me.lblTitreRetardConfiguration.Size = New System.Drawing.Size(257, 20)
		Me.lblTitreRetardConfiguration.TabIndex = 0
		Me.lblTitreRetardConfiguration.Text = "Profil personnel pour les retards"
		'
		'tabPageHistoriqueRetard
		'
		Me.tabPageHistoriqueRetard.Controls.Add(Me.grpPeriode)
		Me.tabPageHistoriqueRetard.Controls.Add(Me.imgTitreRetardHisto)
		Me.tabPageHistoriqueRetard.Controls.Add(Me.lblTitreRetardHisto)
		Me.tabPageHistoriqueRetard.Controls.Add(Me.cmdAvisRetard)
		Me.tabPageHistoriqueRetard.Controls.Add(Me.optRetardAcquitte)
		Me.tabPageHistoriqueRetard.Controls.Add(Me.cmdImprimer)
		Me.tabPageHistoriqueRetard.Controls.Add(Me.grdRetard)
		Me.tabPageHistoriqueRetard.Controls.Add(Me.BoutonsRetard)
		Me.tabPageHistoriqueRetard.Location = New System.Drawing.Point(2, 21)
		Me.tabPageHistoriqueRetard.Name = "tabPageHistoriqueRetard"
		Me.tabPageHistoriqueRetard.Size = New System.Drawing.Size(573, 485)
		'
		'grpPeriode
		'
		Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
		Me.grpPeriode.Controls.Add(Me.dtRetardHisto)
		Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpPeriode.Location = New System.Drawing.Point(10, 38)
		Me.grpPeriode.Name = "grpPeriode"
		Me.grpPeriode.Size = New System.Drawing.Size(472, 61)
		Me.grpPeriode.TabIndex = 9
		Me.grpPeriode.TabStop = False
		Me.grpPeriode.Text = "Période"
		'
		'dtRetardHisto
		'
		Me.dtRetardHisto.BackColor = System.Drawing.Color.Transparent
		Me.dtRetardHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
		Me.dtRetardHisto.HeureVisible = False
		Me.dtRetardHisto.Location = New System.Drawing.Point(22, 22)
		Me.dtRetardHisto.MonthPeriode = False
		Me.dtRetardHisto.Name = "dtRetardHisto"
		Me.dtRetardHisto.Size = New System.Drawing.Size(399, 37)
		Me.dtRetardHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
		Me.dtRetardHisto.TabIndex = 1
		'
		'imgTitreRetardHisto
		'
		Me.imgTitreRetardHisto.BackColor = System.Drawing.Color.Transparent
		Me.imgTitreRetardHisto.BorderShadowColor = System.Drawing.Color.Empty
		Me.imgTitreRetardHisto.Image = CType(resources.GetObject("imgTitreRetardHisto.Image"), Object)
		Me.imgTitreRetardHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.imgTitreRetardHisto.Location = New System.Drawing.Point(10, 3)
		Me.imgTitreRetardHisto.Name = "imgTitreRetardHisto"
		Me.imgTitreRetardHisto.Size = New System.Drawing.Size(32, 32)
		Me.imgTitreRetardHisto.TabIndex = 8
		'
		'lblTitreRetardHisto
		'
		Appearance17.BackColor = System.Drawing.Color.Transparent
		Appearance17.ForeColor = System.Drawing.Color.Navy
		Appearance17.ForeColorDisabled = System.Drawing.Color.Navy
		Me.lblTitreRetardHisto.Appearance = Appearance17
		Me.lblTitreRetardHisto.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreRetardHisto.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTitreRetardHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreRetardHisto.Location = New System.Drawing.Point(50, 15)
		Me.lblTitreRetardHisto.Name = "lblTitreRetardHisto"
		Me.lblTitreRetardHisto.Size = New System.Drawing.Size(257, 20)
		Me.lblTitreRetardHisto.TabIndex = 7
		Me.lblTitreRetardHisto.Text = "Historique des retards"
		'
		'cmdAvisRetard
		'
		Appearance16.Image = CType(resources.GetObject("Appearance17.Image"), Object)
		Me.cmdAvisRetard.Appearance = Appearance16
		Me.cmdAvisRetard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAvisRetard.ImageSize = New System.Drawing.Size(13, 16)
		Me.cmdAvisRetard.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.cmdAvisRetard.Location = New System.Drawing.Point(490, 272)
		Me.cmdAvisRetard.Name = "cmdAvisRetard"
		Me.cmdAvisRetard.Size = New System.Drawing.Size(78, 33)
		Me.cmdAvisRetard.TabIndex = 6
		Me.cmdAvisRetard.Text = "Avis de retard"
		'
		'optRetardAcquitte
		'
		Appearance18.BackColor = System.Drawing.Color.Transparent
		Appearance18.BackColorDisabled = System.Drawing.Color.Transparent
		Me.optRetardAcquitte.Appearance = Appearance18
		Me.optRetardAcquitte.BackColor = System.Drawing.Color.Transparent
		Me.optRetardAcquitte.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
		Me.optRetardAcquitte.CheckedIndex = 0
		ValueListItem1.DataValue = "0"
		ValueListItem1.DisplayText = "Tous les retards"
		ValueListItem2.DataValue = "1"
		ValueListItem2.DisplayText = "Retards non acquittés"
		Me.optRetardAcquitte.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
		Me.optRetardAcquitte.ItemSpacingHorizontal = 20
		Me.optRetardAcquitte.ItemSpacingVertical = 5
		Me.optRetardAcquitte.Location = New System.Drawing.Point(16, 104)
		Me.optRetardAcquitte.Name = "optRetardAcquitte"
		Me.optRetardAcquitte.Size = New System.Drawing.Size(281, 18)
		Me.optRetardAcquitte.TabIndex = 1
		Me.optRetardAcquitte.Text = "Tous les retards"
		'
		'cmdImprimer
		'
		Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
		Me.cmdImprimer.Location = New System.Drawing.Point(490, 228)
		Me.cmdImprimer.Name = "cmdImprimer"
		Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
		Me.cmdImprimer.TabIndex = 5
		'
		'grdRetard
		'
		Me.grdRetard.ActiveCell = Nothing
		Me.grdRetard.ActiveRow = Nothing
		Me.grdRetard.AfficheAjoutPanier = False
		Me.grdRetard.AfficheAucuneDonnee = False
		Me.grdRetard.AfficheExpand = False
		Me.grdRetard.AfficheExportExcel = False
		Me.grdRetard.AfficheExportMail = False
		Me.grdRetard.AfficheImprimer = False
		Me.grdRetard.AfficheLigneActive = False
		Me.grdRetard.AfficheNbLigne = True
		Me.grdRetard.AfficheNbSelect = False
		Me.grdRetard.AfficheRecherche = False
		Me.grdRetard.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
		Me.grdRetard.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
		Me.grdRetard.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
		Me.grdRetard.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
		Me.grdRetard.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
		Me.grdRetard.ColonneSelect = Nothing
		Me.grdRetard.ColToSearch = Nothing
		Me.grdRetard.ColumnsSortedByValue = CType(resources.GetObject("grdRetard.ColumnsSortedByValue"), System.Collections.ArrayList)
		Me.grdRetard.CreationFilter = Nothing
		Me.grdRetard.DataErrorCellAppearance = Appearance19
		Me.grdRetard.DataSource = Nothing
		Me.grdRetard.DefaultRowHeight = -1
		Me.grdRetard.ExpandDetail = True
		Me.grdRetard.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
		Me.grdRetard.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
		Me.grdRetard.LigneActive = 0
		Me.grdRetard.Location = New System.Drawing.Point(10, 127)
		Me.grdRetard.MarqueeText = ""
		Me.grdRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
		Me.grdRetard.ModeExpand = VELRELIA.ControlsLook.ModeExpand.AucunSelect
		Me.grdRetard.Name = "grdRetard"
		Me.grdRetard.NbSelect = 0
		Me.grdRetard.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
		Me.grdRetard.RowSelectorWidth = 0
		Me.grdRetard.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
		Me.grdRetard.RowSpacingBefore = -1
		Me.grdRetard.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
		Me.grdRetard.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
		Me.grdRetard.Size = New System.Drawing.Size(472, 350)
		Me.grdRetard.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
		Me.grdRetard.TabIndex = 3
		Me.grdRetard.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
		Me.grdRetard.ToolTipText = ""
		Me.grdRetard.UnSelectRow = True
		Me.grdRetard.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
		'
		'BoutonsRetard
		'
		Me.BoutonsRetard.Ajout = True
		Me.BoutonsRetard.AjoutEnabled = True
		Me.BoutonsRetard.BackColor = System.Drawing.Color.Transparent
		Me.BoutonsRetard.Cancel = False
		Me.BoutonsRetard.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BoutonsRetard.Location = New System.Drawing.Point(490, 119)
		Me.BoutonsRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
		Me.BoutonsRetard.Modification = True
		Me.BoutonsRetard.ModificationEnabled = True
		Me.BoutonsRetard.Name = "BoutonsRetard"
		Me.BoutonsRetard.Size = New System.Drawing.Size(78, 96)
		Me.BoutonsRetard.Suppression = True
		Me.BoutonsRetard.SuppressionEnabled = True
		Me.BoutonsRetard.TabIndex = 4
		Me.BoutonsRetard.TextAjouter = "Ajouter"
		Me.BoutonsRetard.TextAnnuler = "Annuler"
		Me.BoutonsRetard.TextModifier = "Modifier"
		Me.BoutonsRetard.TextSupprimer = "Supprimer"
		'
		'lblTitreRetard
		'
		Appearance25.BackColor = System.Drawing.Color.Transparent
		Appearance25.ForeColor = System.Drawing.Color.MediumBlue
		Appearance25.ForeColorDisabled = System.Drawing.Color.MediumBlue
		Me.lblTitreRetard.Appearance = Appearance25
		Me.lblTitreRetard.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreRetard.Font = New System.Drawing.Font("Trebuchet MS", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTitreRetard.Location = New System.Drawing.Point(70, 10)
		Me.lblTitreRetard.Name = "lblTitreRetard"
		Me.lblTitreRetard.Size = New System.Drawing.Size(240, 24)
		Me.lblTitreRetard.TabIndex = 0
		Me.lblTitreRetard.Text = "Retards"
		'
		'imgRetard
		'
		Me.imgRetard.BorderShadowColor = System.Drawing.Color.Empty
		Me.imgRetard.Image = CType(resources.GetObject("imgRetard.Image"), Object)
		Me.imgRetard.Location = New System.Drawing.Point(20, 5)
		Me.imgRetard.Name = "imgRetard"
		Me.imgRetard.Size = New System.Drawing.Size(32, 32)
		Me.imgRetard.TabIndex = 0
		'
		'tabRetard
		'
		Appearance20.BackColor = System.Drawing.Color.BlanchedAlmond
		Appearance20.BackColor2 = System.Drawing.Color.LightSalmon
		Appearance20.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Me.tabRetard.ActiveTabAppearance = Appearance20
		Appearance22.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Appearance22.BorderColor = System.Drawing.Color.Silver
		Me.tabRetard.Appearance = Appearance22
		Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.tabRetard.Appearances.Add(Appearance21)
		Appearance23.BackColor = System.Drawing.Color.WhiteSmoke
		Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.None
		Me.tabRetard.ClientAreaAppearance = Appearance23
		Me.tabRetard.Controls.Add(Me.UltraTabSharedControlsPage2)
		Me.tabRetard.Controls.Add(Me.tabPageHistoriqueRetard)
		Me.tabRetard.Controls.Add(Me.tabPageProfilRetard)
		Me.tabRetard.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tabRetard.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-8)
		Me.tabRetard.Location = New System.Drawing.Point(1, 45)
		Me.tabRetard.MinTabWidth = 95
		Me.tabRetard.Name = "tabRetard"
		Me.tabRetard.SharedControlsPage = Me.UltraTabSharedControlsPage2
		Me.tabRetard.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
		Me.tabRetard.Size = New System.Drawing.Size(577, 508)
		Appearance24.BackColor = System.Drawing.Color.WhiteSmoke
		Me.tabRetard.TabHeaderAreaAppearance = Appearance24
		Me.tabRetard.TabIndex = 1
		Tab1.Key = "Configuration"
		Tab1.TabPage = Me.tabPageProfilRetard
		Tab1.Text = "Profil"
		Tab2.Key = "Historique"
		Tab2.TabPage = Me.tabPageHistoriqueRetard
		Tab2.Text = "Historique"
		Me.tabRetard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2})
		Me.tabRetard.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		Me.tabRetard.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
		'
		'UltraTabSharedControlsPage2
		'
		Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
		Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
		Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(573, 485)
		'
		'TS_HoteRetard
		'
		Me.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Controls.Add(Me.tabRetard)
		Me.Controls.Add(Me.lblTitreRetard)
		Me.Controls.Add(Me.imgRetard)
		Me.Name = "TS_HoteRetard"
		Me.Size = New System.Drawing.Size(579, 550)
		Me.tabPageProfilRetard.ResumeLayout(False)
		Me.tabPageProfilRetard.PerformLayout()
		CType(Me.pctApercuTicket, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboConfig, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabPageHistoriqueRetard.ResumeLayout(False)
		Me.grpPeriode.ResumeLayout(False)
		CType(Me.optRetardAcquitte, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tabRetard, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabRetard.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
