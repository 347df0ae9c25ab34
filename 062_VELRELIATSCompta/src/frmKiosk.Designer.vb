Partial Class frmKiosk
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKiosk))
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPageGrille = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tabPageValidationChq = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtChequesAValiderRefresh = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlELRETRA = New System.Windows.Forms.Panel()
        Me.cboELRETRACreanceUnique = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cboELRETRARepartAuto = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.optELRETRAChoixCreance = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.lblTitre = New System.Windows.Forms.Label()
        Me.cmdValiderEncaiss = New VELRELIA.ControlsLook.TS_Bouton()
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsSupprimerEncaiss = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cmdKioskCopy = New Infragistics.Win.Misc.UltraButton()
        Me.tabFonctionKiosk = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlGrille = New System.Windows.Forms.Panel()
        Me.cmdTout = New Infragistics.Win.Misc.UltraButton()
        Me.cmdAucun = New Infragistics.Win.Misc.UltraButton()
        Me.pnlGrilleKiosk = New System.Windows.Forms.Panel()
        Me.GrilleKiosk = New VELRELIA.ControlsLook.TS_Grille()
        Me.lblTitreGrille0 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille8 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille10 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille12 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille14 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille16 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille18 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille20 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille22 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille24 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblGrille1 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkActiver = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BoutonsConfigKiosk = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.grdKiosk = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblTitreSelf = New System.Windows.Forms.Label()
        Me.tabPageTransaction = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtTotalARendre = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboBorne = New System.Windows.Forms.ComboBox()
        Me.cmdPurger = New Infragistics.Win.Misc.UltraButton()
        Me.cmdTransactionAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.grpTransactionTypeEncaissement = New System.Windows.Forms.GroupBox()
        Me.chkTypeELRETRA = New System.Windows.Forms.CheckBox()
        Me.chkTypeEncaiss = New System.Windows.Forms.CheckBox()
        Me.chkTypeCJ = New System.Windows.Forms.CheckBox()
        Me.grpTransactionMoyenPaiement = New System.Windows.Forms.GroupBox()
        Me.chkMonnayeur = New System.Windows.Forms.CheckBox()
        Me.chkCB = New System.Windows.Forms.CheckBox()
        Me.grpTransactionPeriode = New System.Windows.Forms.GroupBox()
        Me.tsPeriodeTransaction = New VELRELIA.ControlsLook.TS_Periode()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grdTransaction = New VELRELIA.ControlsLook.TS_Grid()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboMonnayeurBorne = New System.Windows.Forms.ComboBox()
        Me.txtTotalEspece = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreTotalMouvementCredit = New Infragistics.Win.Misc.UltraLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dtPeriodeCaisse = New VELRELIA.ControlsLook.TS_Periode()
        Me.cmdActualiser = New Infragistics.Win.Misc.UltraButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.grdMonnayeurCaisse = New VELRELIA.ControlsLook.TS_Grid()
        Me.grdMonnayeur = New VELRELIA.ControlsLook.TS_Grid()
        Me.tabKiosk = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.sharedPageDroitResto = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TS_Periode1 = New VELRELIA.ControlsLook.TS_Periode()
        Me.pnlForm.SuspendLayout()
        Me.tabPageValidationChq.SuspendLayout()
        Me.pnlELRETRA.SuspendLayout()
        CType(Me.cboELRETRACreanceUnique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboELRETRARepartAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optELRETRAChoixCreance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfiguration.SuspendLayout()
        CType(Me.tabFonctionKiosk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFonctionKiosk.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.pnlGrille.SuspendLayout()
        Me.pnlGrilleKiosk.SuspendLayout()
        Me.tabPageTransaction.SuspendLayout()
        CType(Me.txtTotalARendre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpTransactionTypeEncaissement.SuspendLayout()
        Me.grpTransactionMoyenPaiement.SuspendLayout()
        Me.grpTransactionPeriode.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.txtTotalEspece, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.tabKiosk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKiosk.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabKiosk)
        Me.pnlForm.Size = New System.Drawing.Size(992, 581)
        Me.pnlForm.Controls.SetChildIndex(Me.tabKiosk, 0)
        '
        'tabPageGrille
        '
        Me.tabPageGrille.Location = New System.Drawing.Point(2, 21)
        Me.tabPageGrille.Name = "tabPageGrille"
        Me.tabPageGrille.Size = New System.Drawing.Size(636, 284)
        '
        'tabPageValidationChq
        '
        Me.tabPageValidationChq.Controls.Add(Me.txtChequesAValiderRefresh)
        Me.tabPageValidationChq.Controls.Add(Me.Label11)
        Me.tabPageValidationChq.Controls.Add(Me.pnlELRETRA)
        Me.tabPageValidationChq.Controls.Add(Me.cboEtab)
        Me.tabPageValidationChq.Controls.Add(Me.lblTitre)
        Me.tabPageValidationChq.Controls.Add(Me.cmdValiderEncaiss)
        Me.tabPageValidationChq.Controls.Add(Me.grdHote)
        Me.tabPageValidationChq.Controls.Add(Me.BoutonsSupprimerEncaiss)
        Me.tabPageValidationChq.Location = New System.Drawing.Point(2, 34)
        Me.tabPageValidationChq.Name = "tabPageValidationChq"
        Me.tabPageValidationChq.Size = New System.Drawing.Size(988, 545)
        '
        'txtChequesAValiderRefresh
        '
        Me.txtChequesAValiderRefresh.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChequesAValiderRefresh.Location = New System.Drawing.Point(883, 462)
        Me.txtChequesAValiderRefresh.Name = "txtChequesAValiderRefresh"
        Me.txtChequesAValiderRefresh.ReadOnly = True
        Me.txtChequesAValiderRefresh.Size = New System.Drawing.Size(100, 65)
        Me.txtChequesAValiderRefresh.TabIndex = 187
        Me.txtChequesAValiderRefresh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(877, 446)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(111, 13)
        Me.Label11.TabIndex = 186
        Me.Label11.Text = "Chèques à valider"
        '
        'pnlELRETRA
        '
        Me.pnlELRETRA.Controls.Add(Me.cboELRETRACreanceUnique)
        Me.pnlELRETRA.Controls.Add(Me.cboELRETRARepartAuto)
        Me.pnlELRETRA.Controls.Add(Me.optELRETRAChoixCreance)
        Me.pnlELRETRA.Location = New System.Drawing.Point(14, 37)
        Me.pnlELRETRA.Name = "pnlELRETRA"
        Me.pnlELRETRA.Size = New System.Drawing.Size(708, 63)
        Me.pnlELRETRA.TabIndex = 173
        '
        'cboELRETRACreanceUnique
        '
        Me.cboELRETRACreanceUnique.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboELRETRACreanceUnique.DisplayLayout.Appearance = Appearance21
        Me.cboELRETRACreanceUnique.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboELRETRACreanceUnique.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cboELRETRACreanceUnique.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboELRETRACreanceUnique.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance23
        Me.cboELRETRACreanceUnique.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance24.BackColor2 = System.Drawing.SystemColors.Control
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboELRETRACreanceUnique.DisplayLayout.GroupByBox.PromptAppearance = Appearance24
        Me.cboELRETRACreanceUnique.DisplayLayout.MaxColScrollRegions = 1
        Me.cboELRETRACreanceUnique.DisplayLayout.MaxRowScrollRegions = 1
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.ActiveCellAppearance = Appearance25
        Appearance26.BackColor = System.Drawing.SystemColors.Highlight
        Appearance26.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.ActiveRowAppearance = Appearance26
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.CardAreaAppearance = Appearance2
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Appearance3.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.CellAppearance = Appearance3
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.CellPadding = 0
        Appearance4.BackColor = System.Drawing.SystemColors.Control
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.GroupByRowAppearance = Appearance4
        Appearance5.TextHAlignAsString = "Left"
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.HeaderAppearance = Appearance5
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.RowAppearance = Appearance6
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboELRETRACreanceUnique.DisplayLayout.Override.TemplateAddRowAppearance = Appearance7
        Me.cboELRETRACreanceUnique.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboELRETRACreanceUnique.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboELRETRACreanceUnique.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboELRETRACreanceUnique.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboELRETRACreanceUnique.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboELRETRACreanceUnique.Location = New System.Drawing.Point(261, 35)
        Me.cboELRETRACreanceUnique.Name = "cboELRETRACreanceUnique"
        Me.cboELRETRACreanceUnique.Size = New System.Drawing.Size(444, 23)
        Me.cboELRETRACreanceUnique.TabIndex = 2
        '
        'cboELRETRARepartAuto
        '
        Me.cboELRETRARepartAuto.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboELRETRARepartAuto.DisplayLayout.Appearance = Appearance8
        Me.cboELRETRARepartAuto.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboELRETRARepartAuto.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cboELRETRARepartAuto.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboELRETRARepartAuto.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
        Me.cboELRETRARepartAuto.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance11.BackColor2 = System.Drawing.SystemColors.Control
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboELRETRARepartAuto.DisplayLayout.GroupByBox.PromptAppearance = Appearance11
        Me.cboELRETRARepartAuto.DisplayLayout.MaxColScrollRegions = 1
        Me.cboELRETRARepartAuto.DisplayLayout.MaxRowScrollRegions = 1
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboELRETRARepartAuto.DisplayLayout.Override.ActiveCellAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboELRETRARepartAuto.DisplayLayout.Override.ActiveRowAppearance = Appearance14
        Me.cboELRETRARepartAuto.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboELRETRARepartAuto.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.cboELRETRARepartAuto.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboELRETRARepartAuto.DisplayLayout.Override.CellAppearance = Appearance16
        Me.cboELRETRARepartAuto.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboELRETRARepartAuto.DisplayLayout.Override.CellPadding = 0
        Appearance17.BackColor = System.Drawing.SystemColors.Control
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.cboELRETRARepartAuto.DisplayLayout.Override.GroupByRowAppearance = Appearance17
        Appearance18.TextHAlignAsString = "Left"
        Me.cboELRETRARepartAuto.DisplayLayout.Override.HeaderAppearance = Appearance18
        Me.cboELRETRARepartAuto.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboELRETRARepartAuto.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.cboELRETRARepartAuto.DisplayLayout.Override.RowAppearance = Appearance19
        Me.cboELRETRARepartAuto.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboELRETRARepartAuto.DisplayLayout.Override.TemplateAddRowAppearance = Appearance20
        Me.cboELRETRARepartAuto.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboELRETRARepartAuto.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboELRETRARepartAuto.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboELRETRARepartAuto.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboELRETRARepartAuto.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboELRETRARepartAuto.Location = New System.Drawing.Point(261, 6)
        Me.cboELRETRARepartAuto.Name = "cboELRETRARepartAuto"
        Me.cboELRETRARepartAuto.Size = New System.Drawing.Size(444, 23)
        Me.cboELRETRARepartAuto.TabIndex = 1
        '
        'optELRETRAChoixCreance
        '
        Me.optELRETRAChoixCreance.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optELRETRAChoixCreance.CheckedIndex = 0
        ValueListItem7.DataValue = "RepartAuto"
        ValueListItem7.DisplayText = "Répartition auto. sur plusieurs créances"
        ValueListItem8.DataValue = "CreanceUnique"
        ValueListItem8.DisplayText = "Encaissement sur une seule créance"
        Me.optELRETRAChoixCreance.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem7, ValueListItem8})
        Me.optELRETRAChoixCreance.ItemSpacingVertical = 14
        Me.optELRETRAChoixCreance.Location = New System.Drawing.Point(3, 3)
        Me.optELRETRAChoixCreance.Name = "optELRETRAChoixCreance"
        Me.optELRETRAChoixCreance.Size = New System.Drawing.Size(252, 57)
        Me.optELRETRAChoixCreance.TabIndex = 0
        Me.optELRETRAChoixCreance.Text = "Répartition auto. sur plusieurs créances"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(367, 10)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(259, 23)
        Me.cboEtab.TabIndex = 185
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(364, 24)
        Me.lblTitre.TabIndex = 2
        Me.lblTitre.Text = "Validation des dépôts de Chèques"
        '
        'cmdValiderEncaiss
        '
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        Me.cmdValiderEncaiss.Appearance = Appearance28
        Me.cmdValiderEncaiss.BackColor = System.Drawing.Color.Transparent
        Me.cmdValiderEncaiss.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdValiderEncaiss.Location = New System.Drawing.Point(895, 56)
        Me.cmdValiderEncaiss.Name = "cmdValiderEncaiss"
        Me.cmdValiderEncaiss.Size = New System.Drawing.Size(77, 34)
        Me.cmdValiderEncaiss.TabIndex = 184
        Me.cmdValiderEncaiss.Text = "Valider"
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAjoutPanier = False
        Me.grdHote.AfficheAucuneDonnee = False
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = True
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = False
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BackColor = System.Drawing.SystemColors.Control
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance29
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHote.ForceMultiSelect = True
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(14, 64)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Impossible
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ChargeIntegrale
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHote.Size = New System.Drawing.Size(865, 463)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 3
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = False
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsSupprimerEncaiss
        '
        Me.BoutonsSupprimerEncaiss.Ajout = False
        Me.BoutonsSupprimerEncaiss.AjoutEnabled = True
        Me.BoutonsSupprimerEncaiss.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSupprimerEncaiss.Cancel = False
        Me.BoutonsSupprimerEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSupprimerEncaiss.Location = New System.Drawing.Point(895, 110)
        Me.BoutonsSupprimerEncaiss.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Impossible
        Me.BoutonsSupprimerEncaiss.Modification = False
        Me.BoutonsSupprimerEncaiss.ModificationEnabled = True
        Me.BoutonsSupprimerEncaiss.Name = "BoutonsSupprimerEncaiss"
        Me.BoutonsSupprimerEncaiss.Size = New System.Drawing.Size(77, 42)
        Me.BoutonsSupprimerEncaiss.Suppression = True
        Me.BoutonsSupprimerEncaiss.SuppressionEnabled = True
        Me.BoutonsSupprimerEncaiss.TabIndex = 172
        Me.BoutonsSupprimerEncaiss.TextAjouter = "Ajouter"
        Me.BoutonsSupprimerEncaiss.TextAnnuler = "Annuler"
        Me.BoutonsSupprimerEncaiss.TextModifier = "Modifier"
        Me.BoutonsSupprimerEncaiss.TextSupprimer = "Supprimer"
        '
        'tabPageConfiguration
        '
        Me.tabPageConfiguration.Controls.Add(Me.cmdKioskCopy)
        Me.tabPageConfiguration.Controls.Add(Me.tabFonctionKiosk)
        Me.tabPageConfiguration.Controls.Add(Me.BoutonsConfigKiosk)
        Me.tabPageConfiguration.Controls.Add(Me.grdKiosk)
        Me.tabPageConfiguration.Controls.Add(Me.lblTitreSelf)
        Me.tabPageConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfiguration.Name = "tabPageConfiguration"
        Me.tabPageConfiguration.Size = New System.Drawing.Size(988, 545)
        '
        'cmdKioskCopy
        '
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        Me.cmdKioskCopy.Appearance = Appearance30
        Me.cmdKioskCopy.Enabled = False
        Me.cmdKioskCopy.Location = New System.Drawing.Point(743, 184)
        Me.cmdKioskCopy.Name = "cmdKioskCopy"
        Me.cmdKioskCopy.Size = New System.Drawing.Size(111, 34)
        Me.cmdKioskCopy.TabIndex = 176
        Me.cmdKioskCopy.Text = "Copier une configuration"
        '
        'tabFonctionKiosk
        '
        Appearance31.BackColor = System.Drawing.Color.PaleTurquoise
        Appearance31.BackColor2 = System.Drawing.Color.LightSeaGreen
        Appearance31.BackGradientStyle = CType(12, Infragistics.Win.GradientStyle)
        Me.tabFonctionKiosk.Appearance = Appearance31
        Me.tabFonctionKiosk.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance32.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance32.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabFonctionKiosk.ClientAreaAppearance = Appearance32
        Me.tabFonctionKiosk.Controls.Add(Me.tabPageGrille)
        Me.tabFonctionKiosk.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabFonctionKiosk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabFonctionKiosk.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-6)
        Me.tabFonctionKiosk.Location = New System.Drawing.Point(60, 76)
        Me.tabFonctionKiosk.MinTabWidth = 0
        Me.tabFonctionKiosk.Name = "tabFonctionKiosk"
        Me.tabFonctionKiosk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Appearance50.BackColor = System.Drawing.Color.Yellow
        Appearance50.FontData.BoldAsString = "True"
        Me.tabFonctionKiosk.SelectedTabAppearance = Appearance50
        Me.tabFonctionKiosk.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.pnlGrille, Me.lblGrille1, Me.chkActiver})
        Me.tabFonctionKiosk.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabFonctionKiosk.Size = New System.Drawing.Size(640, 307)
        Me.tabFonctionKiosk.Style = CType(4, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Appearance51.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.tabFonctionKiosk.TabHeaderAreaAppearance = Appearance51
        Me.tabFonctionKiosk.TabIndex = 175
        UltraTab2.Key = "0"
        UltraTab2.TabPage = Me.tabPageGrille
        UltraTab2.Text = "Encaissement Chèque"
        Me.tabFonctionKiosk.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2})
        Me.tabFonctionKiosk.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabFonctionKiosk.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.pnlGrille)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.lblGrille1)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.chkActiver)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(636, 284)
        '
        'pnlGrille
        '
        Me.pnlGrille.Controls.Add(Me.cmdTout)
        Me.pnlGrille.Controls.Add(Me.cmdAucun)
        Me.pnlGrille.Controls.Add(Me.pnlGrilleKiosk)
        Me.pnlGrille.Location = New System.Drawing.Point(3, 34)
        Me.pnlGrille.Name = "pnlGrille"
        Me.pnlGrille.Size = New System.Drawing.Size(632, 249)
        Me.pnlGrille.TabIndex = 178
        '
        'cmdTout
        '
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        Me.cmdTout.Appearance = Appearance33
        Me.cmdTout.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdTout.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdTout.Location = New System.Drawing.Point(75, 3)
        Me.cmdTout.Name = "cmdTout"
        Me.cmdTout.Size = New System.Drawing.Size(65, 28)
        Me.cmdTout.TabIndex = 131
        Me.cmdTout.Text = "Tout"
        '
        'cmdAucun
        '
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        Me.cmdAucun.Appearance = Appearance34
        Me.cmdAucun.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdAucun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAucun.Location = New System.Drawing.Point(4, 3)
        Me.cmdAucun.Name = "cmdAucun"
        Me.cmdAucun.Size = New System.Drawing.Size(65, 28)
        Me.cmdAucun.TabIndex = 2
        Me.cmdAucun.Text = "Aucun"
        '
        'pnlGrilleKiosk
        '
        Me.pnlGrilleKiosk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrilleKiosk.Controls.Add(Me.GrilleKiosk)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille0)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille2)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille4)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille6)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille8)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille10)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille12)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille14)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille16)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille18)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille20)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille22)
        Me.pnlGrilleKiosk.Controls.Add(Me.lblTitreGrille24)
        Me.pnlGrilleKiosk.Controls.Add(Me.Label7)
        Me.pnlGrilleKiosk.Controls.Add(Me.Label6)
        Me.pnlGrilleKiosk.Controls.Add(Me.Label5)
        Me.pnlGrilleKiosk.Controls.Add(Me.Label4)
        Me.pnlGrilleKiosk.Controls.Add(Me.Label3)
        Me.pnlGrilleKiosk.Controls.Add(Me.Label2)
        Me.pnlGrilleKiosk.Controls.Add(Me.Label1)
        Me.pnlGrilleKiosk.Location = New System.Drawing.Point(4, 37)
        Me.pnlGrilleKiosk.Name = "pnlGrilleKiosk"
        Me.pnlGrilleKiosk.Size = New System.Drawing.Size(625, 210)
        Me.pnlGrilleKiosk.TabIndex = 175
        '
        'GrilleKiosk
        '
        Me.GrilleKiosk.AllowDrop = True
        Me.GrilleKiosk.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.GrilleKiosk.BackColor = System.Drawing.Color.Transparent
        Me.GrilleKiosk.BeginTime = "00:00"
        Me.GrilleKiosk.BoutonVisible = True
        Me.GrilleKiosk.Location = New System.Drawing.Point(59, 22)
        Me.GrilleKiosk.Name = "GrilleKiosk"
        Me.GrilleKiosk.NbJours = 7
        Me.GrilleKiosk.NbMinuteSection = 15
        Me.GrilleKiosk.NbSections = 96
        Me.GrilleKiosk.Regroupements = 4
        Me.GrilleKiosk.Size = New System.Drawing.Size(553, 174)
        Me.GrilleKiosk.SpaceGroup = 2
        Me.GrilleKiosk.SpaceJour = 2
        Me.GrilleKiosk.TabIndex = 1
        Me.GrilleKiosk.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.GrilleKiosk.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'lblTitreGrille0
        '
        Appearance35.ForeColor = System.Drawing.Color.Blue
        Appearance35.TextHAlignAsString = "Center"
        Me.lblTitreGrille0.Appearance = Appearance35
        Me.lblTitreGrille0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrille0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille0.Location = New System.Drawing.Point(49, 1)
        Me.lblTitreGrille0.Name = "lblTitreGrille0"
        Me.lblTitreGrille0.Size = New System.Drawing.Size(23, 24)
        Me.lblTitreGrille0.TabIndex = 0
        Me.lblTitreGrille0.Text = "0h |"
        '
        'lblTitreGrille2
        '
        Appearance36.TextHAlignAsString = "Center"
        Me.lblTitreGrille2.Appearance = Appearance36
        Me.lblTitreGrille2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille2.Location = New System.Drawing.Point(94, 1)
        Me.lblTitreGrille2.Name = "lblTitreGrille2"
        Me.lblTitreGrille2.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille2.TabIndex = 0
        Me.lblTitreGrille2.Text = "2h |"
        '
        'lblTitreGrille4
        '
        Appearance37.TextHAlignAsString = "Center"
        Me.lblTitreGrille4.Appearance = Appearance37
        Me.lblTitreGrille4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille4.Location = New System.Drawing.Point(140, 1)
        Me.lblTitreGrille4.Name = "lblTitreGrille4"
        Me.lblTitreGrille4.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille4.TabIndex = 0
        Me.lblTitreGrille4.Text = "4h |"
        '
        'lblTitreGrille6
        '
        Appearance38.TextHAlignAsString = "Center"
        Me.lblTitreGrille6.Appearance = Appearance38
        Me.lblTitreGrille6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille6.Location = New System.Drawing.Point(183, 1)
        Me.lblTitreGrille6.Name = "lblTitreGrille6"
        Me.lblTitreGrille6.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille6.TabIndex = 0
        Me.lblTitreGrille6.Text = "6h |"
        '
        'lblTitreGrille8
        '
        Appearance39.TextHAlignAsString = "Center"
        Me.lblTitreGrille8.Appearance = Appearance39
        Me.lblTitreGrille8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille8.Location = New System.Drawing.Point(228, 1)
        Me.lblTitreGrille8.Name = "lblTitreGrille8"
        Me.lblTitreGrille8.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille8.TabIndex = 0
        Me.lblTitreGrille8.Text = "8h |"
        '
        'lblTitreGrille10
        '
        Appearance40.TextHAlignAsString = "Center"
        Me.lblTitreGrille10.Appearance = Appearance40
        Me.lblTitreGrille10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille10.Location = New System.Drawing.Point(269, 1)
        Me.lblTitreGrille10.Name = "lblTitreGrille10"
        Me.lblTitreGrille10.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille10.TabIndex = 0
        Me.lblTitreGrille10.Text = "10h |"
        '
        'lblTitreGrille12
        '
        Appearance41.ForeColor = System.Drawing.Color.Blue
        Appearance41.TextHAlignAsString = "Center"
        Me.lblTitreGrille12.Appearance = Appearance41
        Me.lblTitreGrille12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrille12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille12.Location = New System.Drawing.Point(313, 1)
        Me.lblTitreGrille12.Name = "lblTitreGrille12"
        Me.lblTitreGrille12.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille12.TabIndex = 0
        Me.lblTitreGrille12.Text = "12h |"
        '
        'lblTitreGrille14
        '
        Appearance42.TextHAlignAsString = "Center"
        Me.lblTitreGrille14.Appearance = Appearance42
        Me.lblTitreGrille14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille14.Location = New System.Drawing.Point(357, 1)
        Me.lblTitreGrille14.Name = "lblTitreGrille14"
        Me.lblTitreGrille14.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille14.TabIndex = 0
        Me.lblTitreGrille14.Text = "14h |"
        '
        'lblTitreGrille16
        '
        Appearance43.TextHAlignAsString = "Center"
        Me.lblTitreGrille16.Appearance = Appearance43
        Me.lblTitreGrille16.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille16.Location = New System.Drawing.Point(402, 1)
        Me.lblTitreGrille16.Name = "lblTitreGrille16"
        Me.lblTitreGrille16.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille16.TabIndex = 0
        Me.lblTitreGrille16.Text = "16h |"
        '
        'lblTitreGrille18
        '
        Appearance44.TextHAlignAsString = "Center"
        Me.lblTitreGrille18.Appearance = Appearance44
        Me.lblTitreGrille18.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille18.Location = New System.Drawing.Point(445, 1)
        Me.lblTitreGrille18.Name = "lblTitreGrille18"
        Me.lblTitreGrille18.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille18.TabIndex = 0
        Me.lblTitreGrille18.Text = "18h |"
        '
        'lblTitreGrille20
        '
        Appearance45.TextHAlignAsString = "Center"
        Me.lblTitreGrille20.Appearance = Appearance45
        Me.lblTitreGrille20.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille20.Location = New System.Drawing.Point(489, 1)
        Me.lblTitreGrille20.Name = "lblTitreGrille20"
        Me.lblTitreGrille20.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille20.TabIndex = 0
        Me.lblTitreGrille20.Text = "20h |"
        '
        'lblTitreGrille22
        '
        Appearance46.TextHAlignAsString = "Center"
        Me.lblTitreGrille22.Appearance = Appearance46
        Me.lblTitreGrille22.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille22.Location = New System.Drawing.Point(534, 1)
        Me.lblTitreGrille22.Name = "lblTitreGrille22"
        Me.lblTitreGrille22.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille22.TabIndex = 0
        Me.lblTitreGrille22.Text = "22h |"
        '
        'lblTitreGrille24
        '
        Appearance47.ForeColor = System.Drawing.Color.Blue
        Appearance47.TextHAlignAsString = "Center"
        Me.lblTitreGrille24.Appearance = Appearance47
        Me.lblTitreGrille24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrille24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille24.Location = New System.Drawing.Point(576, 1)
        Me.lblTitreGrille24.Name = "lblTitreGrille24"
        Me.lblTitreGrille24.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrille24.TabIndex = 0
        Me.lblTitreGrille24.Text = "24h |"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Dimanche"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Samedi"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Vendredi"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Jeudi"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Mercredi"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Mardi"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Lundi"
        '
        'lblGrille1
        '
        Appearance48.ForeColor = System.Drawing.Color.Black
        Appearance48.ForeColorDisabled = System.Drawing.Color.Black
        Appearance48.TextHAlignAsString = "Left"
        Appearance48.TextVAlignAsString = "Middle"
        Me.lblGrille1.Appearance = Appearance48
        Me.lblGrille1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblGrille1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblGrille1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblGrille1.Location = New System.Drawing.Point(3, 7)
        Me.lblGrille1.Name = "lblGrille1"
        Me.lblGrille1.Size = New System.Drawing.Size(369, 21)
        Me.lblGrille1.TabIndex = 176
        Me.lblGrille1.Text = "Grille de fonctionnement hebdomadaire de cette fonctionnalité."
        '
        'chkActiver
        '
        Appearance49.FontData.BoldAsString = "True"
        Appearance49.FontData.Name = "Tahoma"
        Appearance49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance49.ForeColorDisabled = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkActiver.Appearance = Appearance49
        Me.chkActiver.Enabled = False
        Me.chkActiver.Location = New System.Drawing.Point(378, 7)
        Me.chkActiver.Name = "chkActiver"
        Me.chkActiver.Size = New System.Drawing.Size(77, 21)
        Me.chkActiver.TabIndex = 177
        Me.chkActiver.Text = "Activer"
        '
        'BoutonsConfigKiosk
        '
        Me.BoutonsConfigKiosk.Ajout = True
        Me.BoutonsConfigKiosk.AjoutEnabled = True
        Me.BoutonsConfigKiosk.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsConfigKiosk.Cancel = False
        Me.BoutonsConfigKiosk.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsConfigKiosk.Location = New System.Drawing.Point(760, 36)
        Me.BoutonsConfigKiosk.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Impossible
        Me.BoutonsConfigKiosk.Modification = True
        Me.BoutonsConfigKiosk.ModificationEnabled = True
        Me.BoutonsConfigKiosk.Name = "BoutonsConfigKiosk"
        Me.BoutonsConfigKiosk.Size = New System.Drawing.Size(77, 112)
        Me.BoutonsConfigKiosk.Suppression = True
        Me.BoutonsConfigKiosk.SuppressionEnabled = True
        Me.BoutonsConfigKiosk.TabIndex = 173
        Me.BoutonsConfigKiosk.TextAjouter = "Ajouter"
        Me.BoutonsConfigKiosk.TextAnnuler = "Annuler"
        Me.BoutonsConfigKiosk.TextModifier = "Modifier"
        Me.BoutonsConfigKiosk.TextSupprimer = "Supprimer"
        '
        'grdKiosk
        '
        Me.grdKiosk.ActiveCell = Nothing
        Me.grdKiosk.ActiveRow = Nothing
        Me.grdKiosk.AfficheAjoutPanier = False
        Me.grdKiosk.AfficheAucuneDonnee = False
        Me.grdKiosk.AfficheExpand = False
        Me.grdKiosk.AfficheExportExcel = True
        Me.grdKiosk.AfficheExportMail = False
        Me.grdKiosk.AfficheImprimer = True
        Me.grdKiosk.AfficheLigneActive = False
        Me.grdKiosk.AfficheNbLigne = False
        Me.grdKiosk.AfficheNbSelect = False
        Me.grdKiosk.AfficheRecherche = False
        Me.grdKiosk.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdKiosk.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdKiosk.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdKiosk.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdKiosk.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdKiosk.ColonneSelect = Nothing
        Me.grdKiosk.ColToSearch = Nothing
        Me.grdKiosk.ColumnsSortedByValue = CType(resources.GetObject("grdKiosk.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdKiosk.CreationFilter = Nothing
        Me.grdKiosk.DataErrorCellAppearance = Appearance52
        Me.grdKiosk.DataSource = Nothing
        Me.grdKiosk.DefaultRowHeight = -1
        Me.grdKiosk.ExpandDetail = True
        Me.grdKiosk.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Always
        Me.grdKiosk.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdKiosk.LigneActive = 0
        Me.grdKiosk.Location = New System.Drawing.Point(6, 42)
        Me.grdKiosk.MarqueeText = ""
        Me.grdKiosk.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Impossible
        Me.grdKiosk.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ChargeALaDemande
        Me.grdKiosk.Name = "grdKiosk"
        Me.grdKiosk.NbSelect = 0
        Me.grdKiosk.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdKiosk.RowSelectorWidth = 0
        Me.grdKiosk.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdKiosk.RowSpacingBefore = -1
        Me.grdKiosk.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdKiosk.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdKiosk.Size = New System.Drawing.Size(726, 485)
        Me.grdKiosk.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdKiosk.TabIndex = 1
        Me.grdKiosk.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdKiosk.ToolTipText = ""
        Me.grdKiosk.UnSelectRow = True
        Me.grdKiosk.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreSelf
        '
        Me.lblTitreSelf.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreSelf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSelf.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreSelf.Name = "lblTitreSelf"
        Me.lblTitreSelf.Size = New System.Drawing.Size(422, 24)
        Me.lblTitreSelf.TabIndex = 0
        Me.lblTitreSelf.Text = "Configuration des Kiosks"
        '
        'tabPageTransaction
        '
        Me.tabPageTransaction.Controls.Add(Me.txtTotalARendre)
        Me.tabPageTransaction.Controls.Add(Me.UltraLabel1)
        Me.tabPageTransaction.Controls.Add(Me.GroupBox1)
        Me.tabPageTransaction.Controls.Add(Me.cmdPurger)
        Me.tabPageTransaction.Controls.Add(Me.cmdTransactionAppliquer)
        Me.tabPageTransaction.Controls.Add(Me.grpTransactionTypeEncaissement)
        Me.tabPageTransaction.Controls.Add(Me.grpTransactionMoyenPaiement)
        Me.tabPageTransaction.Controls.Add(Me.grpTransactionPeriode)
        Me.tabPageTransaction.Controls.Add(Me.Label8)
        Me.tabPageTransaction.Controls.Add(Me.grdTransaction)
        Me.tabPageTransaction.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageTransaction.Name = "tabPageTransaction"
        Me.tabPageTransaction.Size = New System.Drawing.Size(988, 545)
        '
        'txtTotalARendre
        '
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance53.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance53.TextHAlignAsString = "Right"
        Me.txtTotalARendre.Appearance = Appearance53
        Me.txtTotalARendre.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalARendre.Enabled = False
        Me.txtTotalARendre.Location = New System.Drawing.Point(517, 513)
        Me.txtTotalARendre.Name = "txtTotalARendre"
        Me.txtTotalARendre.Size = New System.Drawing.Size(101, 22)
        Me.txtTotalARendre.TabIndex = 183
        Me.txtTotalARendre.Text = "0"
        '
        'UltraLabel1
        '
        Appearance54.ForeColor = System.Drawing.Color.Black
        Appearance54.ForeColorDisabled = System.Drawing.Color.Black
        Appearance54.TextHAlignAsString = "Right"
        Appearance54.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance54
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(367, 517)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(139, 16)
        Me.UltraLabel1.TabIndex = 182
        Me.UltraLabel1.Text = "Total à rendre :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cboBorne)
        Me.GroupBox1.Location = New System.Drawing.Point(563, 37)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(161, 97)
        Me.GroupBox1.TabIndex = 181
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtre des bornes"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 180
        Me.Label9.Text = "Borne"
        '
        'cboBorne
        '
        Me.cboBorne.FormattingEnabled = True
        Me.cboBorne.Location = New System.Drawing.Point(21, 40)
        Me.cboBorne.Name = "cboBorne"
        Me.cboBorne.Size = New System.Drawing.Size(118, 21)
        Me.cboBorne.TabIndex = 179
        '
        'cmdPurger
        '
        Appearance55.Image = CType(resources.GetObject("Appearance55.Image"), Object)
        Me.cmdPurger.Appearance = Appearance55
        Me.cmdPurger.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdPurger.Location = New System.Drawing.Point(896, 109)
        Me.cmdPurger.Name = "cmdPurger"
        Me.cmdPurger.Size = New System.Drawing.Size(76, 26)
        Me.cmdPurger.TabIndex = 178
        Me.cmdPurger.Text = "Purger"
        '
        'cmdTransactionAppliquer
        '
        Me.cmdTransactionAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdTransactionAppliquer.Location = New System.Drawing.Point(14, 138)
        Me.cmdTransactionAppliquer.Name = "cmdTransactionAppliquer"
        Me.cmdTransactionAppliquer.SetText = "Visualiser"
        Me.cmdTransactionAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdTransactionAppliquer.TabIndex = 177
        '
        'grpTransactionTypeEncaissement
        '
        Me.grpTransactionTypeEncaissement.Controls.Add(Me.chkTypeELRETRA)
        Me.grpTransactionTypeEncaissement.Controls.Add(Me.chkTypeEncaiss)
        Me.grpTransactionTypeEncaissement.Controls.Add(Me.chkTypeCJ)
        Me.grpTransactionTypeEncaissement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTransactionTypeEncaissement.Location = New System.Drawing.Point(337, 37)
        Me.grpTransactionTypeEncaissement.Name = "grpTransactionTypeEncaissement"
        Me.grpTransactionTypeEncaissement.Size = New System.Drawing.Size(220, 97)
        Me.grpTransactionTypeEncaissement.TabIndex = 176
        Me.grpTransactionTypeEncaissement.TabStop = False
        Me.grpTransactionTypeEncaissement.Text = "Nature de la transaction"
        '
        'chkTypeELRETRA
        '
        Me.chkTypeELRETRA.AutoSize = True
        Me.chkTypeELRETRA.Location = New System.Drawing.Point(14, 69)
        Me.chkTypeELRETRA.Name = "chkTypeELRETRA"
        Me.chkTypeELRETRA.Size = New System.Drawing.Size(203, 17)
        Me.chkTypeELRETRA.TabIndex = 2
        Me.chkTypeELRETRA.Text = "Encaissement Droits Constatés"
        Me.chkTypeELRETRA.UseVisualStyleBackColor = True
        '
        'chkTypeEncaiss
        '
        Me.chkTypeEncaiss.AutoSize = True
        Me.chkTypeEncaiss.Location = New System.Drawing.Point(14, 46)
        Me.chkTypeEncaiss.Name = "chkTypeEncaiss"
        Me.chkTypeEncaiss.Size = New System.Drawing.Size(175, 17)
        Me.chkTypeEncaiss.TabIndex = 1
        Me.chkTypeEncaiss.Text = "Encaissement LorbeVo"
        Me.chkTypeEncaiss.UseVisualStyleBackColor = True
        '
        'chkTypeCJ
        '
        Me.chkTypeCJ.AutoSize = True
        Me.chkTypeCJ.Location = New System.Drawing.Point(14, 23)
        Me.chkTypeCJ.Name = "chkTypeCJ"
        Me.chkTypeCJ.Size = New System.Drawing.Size(152, 17)
        Me.chkTypeCJ.TabIndex = 0
        Me.chkTypeCJ.Text = "Achat de carte jetable"
        Me.chkTypeCJ.UseVisualStyleBackColor = True
        '
        'grpTransactionMoyenPaiement
        '
        Me.grpTransactionMoyenPaiement.Controls.Add(Me.chkMonnayeur)
        Me.grpTransactionMoyenPaiement.Controls.Add(Me.chkCB)
        Me.grpTransactionMoyenPaiement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTransactionMoyenPaiement.Location = New System.Drawing.Point(187, 37)
        Me.grpTransactionMoyenPaiement.Name = "grpTransactionMoyenPaiement"
        Me.grpTransactionMoyenPaiement.Size = New System.Drawing.Size(139, 97)
        Me.grpTransactionMoyenPaiement.TabIndex = 175
        Me.grpTransactionMoyenPaiement.TabStop = False
        Me.grpTransactionMoyenPaiement.Text = "Mode de paiement"
        '
        'chkMonnayeur
        '
        Me.chkMonnayeur.AutoSize = True
        Me.chkMonnayeur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.chkMonnayeur.Location = New System.Drawing.Point(14, 46)
        Me.chkMonnayeur.Name = "chkMonnayeur"
        Me.chkMonnayeur.Size = New System.Drawing.Size(72, 17)
        Me.chkMonnayeur.TabIndex = 1
        Me.chkMonnayeur.Text = "Espèces"
        Me.chkMonnayeur.UseVisualStyleBackColor = True
        '
        'chkCB
        '
        Me.chkCB.AutoSize = True
        Me.chkCB.Location = New System.Drawing.Point(14, 23)
        Me.chkCB.Name = "chkCB"
        Me.chkCB.Size = New System.Drawing.Size(112, 17)
        Me.chkCB.TabIndex = 0
        Me.chkCB.Text = "Carte Bancaire"
        Me.chkCB.UseVisualStyleBackColor = True
        '
        'grpTransactionPeriode
        '
        Me.grpTransactionPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpTransactionPeriode.Controls.Add(Me.tsPeriodeTransaction)
        Me.grpTransactionPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTransactionPeriode.Location = New System.Drawing.Point(14, 37)
        Me.grpTransactionPeriode.Name = "grpTransactionPeriode"
        Me.grpTransactionPeriode.Size = New System.Drawing.Size(162, 97)
        Me.grpTransactionPeriode.TabIndex = 174
        Me.grpTransactionPeriode.TabStop = False
        Me.grpTransactionPeriode.Text = "Période"
        '
        'tsPeriodeTransaction
        '
        Me.tsPeriodeTransaction.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeTransaction.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeTransaction.HeureVisible = False
        Me.tsPeriodeTransaction.Location = New System.Drawing.Point(7, 17)
        Me.tsPeriodeTransaction.MonthPeriode = False
        Me.tsPeriodeTransaction.Name = "tsPeriodeTransaction"
        Me.tsPeriodeTransaction.Size = New System.Drawing.Size(152, 76)
        Me.tsPeriodeTransaction.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Verticale
        Me.tsPeriodeTransaction.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(10, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(504, 24)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Transactions d'argent effectuées sur les Kiosks"
        '
        'grdTransaction
        '
        Me.grdTransaction.ActiveCell = Nothing
        Me.grdTransaction.ActiveRow = Nothing
        Me.grdTransaction.AfficheAjoutPanier = False
        Me.grdTransaction.AfficheAucuneDonnee = True
        Me.grdTransaction.AfficheExpand = False
        Me.grdTransaction.AfficheExportExcel = True
        Me.grdTransaction.AfficheExportMail = False
        Me.grdTransaction.AfficheImprimer = True
        Me.grdTransaction.AfficheLigneActive = False
        Me.grdTransaction.AfficheNbLigne = True
        Me.grdTransaction.AfficheNbSelect = False
        Me.grdTransaction.AfficheRecherche = True
        Me.grdTransaction.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdTransaction.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdTransaction.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdTransaction.BackColor = System.Drawing.SystemColors.Control
        Me.grdTransaction.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdTransaction.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdTransaction.ColonneSelect = Nothing
        Me.grdTransaction.ColToSearch = Nothing
        Me.grdTransaction.ColumnsSortedByValue = CType(resources.GetObject("grdTransaction.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdTransaction.CreationFilter = Nothing
        Me.grdTransaction.DataErrorCellAppearance = Appearance56
        Me.grdTransaction.DataSource = Nothing
        Me.grdTransaction.DefaultRowHeight = -1
        Me.grdTransaction.ExpandDetail = True
        Me.grdTransaction.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdTransaction.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdTransaction.ForceMultiSelect = True
        Me.grdTransaction.LigneActive = 0
        Me.grdTransaction.Location = New System.Drawing.Point(14, 145)
        Me.grdTransaction.MarqueeText = ""
        Me.grdTransaction.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Impossible
        Me.grdTransaction.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ChargeIntegrale
        Me.grdTransaction.Name = "grdTransaction"
        Me.grdTransaction.NbSelect = 0
        Me.grdTransaction.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdTransaction.RowSelectorWidth = 0
        Me.grdTransaction.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdTransaction.RowSpacingBefore = -1
        Me.grdTransaction.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdTransaction.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdTransaction.Size = New System.Drawing.Size(958, 357)
        Me.grdTransaction.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdTransaction.TabIndex = 4
        Me.grdTransaction.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdTransaction.ToolTipText = ""
        Me.grdTransaction.UnSelectRow = True
        Me.grdTransaction.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl1.Controls.Add(Me.txtTotalEspece)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTitreTotalMouvementCredit)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl1.Controls.Add(Me.cmdActualiser)
        Me.UltraTabPageControl1.Controls.Add(Me.Label10)
        Me.UltraTabPageControl1.Controls.Add(Me.grdMonnayeurCaisse)
        Me.UltraTabPageControl1.Controls.Add(Me.grdMonnayeur)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(988, 545)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.cboMonnayeurBorne)
        Me.GroupBox3.Location = New System.Drawing.Point(507, 185)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(235, 61)
        Me.GroupBox3.TabIndex = 183
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Filtre des bornes"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(22, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 13)
        Me.Label12.TabIndex = 180
        Me.Label12.Text = "Borne"
        '
        'cboMonnayeurBorne
        '
        Me.cboMonnayeurBorne.DisplayMember = "Libelle"
        Me.cboMonnayeurBorne.FormattingEnabled = True
        Me.cboMonnayeurBorne.Location = New System.Drawing.Point(70, 25)
        Me.cboMonnayeurBorne.Name = "cboMonnayeurBorne"
        Me.cboMonnayeurBorne.Size = New System.Drawing.Size(147, 21)
        Me.cboMonnayeurBorne.TabIndex = 179
        Me.cboMonnayeurBorne.ValueMember = "Code"
        '
        'txtTotalEspece
        '
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance57.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance57.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance57.TextHAlignAsString = "Right"
        Me.txtTotalEspece.Appearance = Appearance57
        Me.txtTotalEspece.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalEspece.Enabled = False
        Me.txtTotalEspece.Location = New System.Drawing.Point(771, 514)
        Me.txtTotalEspece.Name = "txtTotalEspece"
        Me.txtTotalEspece.Size = New System.Drawing.Size(101, 22)
        Me.txtTotalEspece.TabIndex = 177
        Me.txtTotalEspece.Text = "0"
        '
        'lblTitreTotalMouvementCredit
        '
        Appearance58.ForeColor = System.Drawing.Color.Black
        Appearance58.ForeColorDisabled = System.Drawing.Color.Black
        Appearance58.TextHAlignAsString = "Right"
        Appearance58.TextVAlignAsString = "Middle"
        Me.lblTitreTotalMouvementCredit.Appearance = Appearance58
        Me.lblTitreTotalMouvementCredit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalMouvementCredit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalMouvementCredit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalMouvementCredit.Location = New System.Drawing.Point(621, 518)
        Me.lblTitreTotalMouvementCredit.Name = "lblTitreTotalMouvementCredit"
        Me.lblTitreTotalMouvementCredit.Size = New System.Drawing.Size(139, 16)
        Me.lblTitreTotalMouvementCredit.TabIndex = 176
        Me.lblTitreTotalMouvementCredit.Text = "Total des espèces :"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.dtPeriodeCaisse)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(14, 185)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(466, 61)
        Me.GroupBox2.TabIndex = 175
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Période"
        '
        'dtPeriodeCaisse
        '
        Me.dtPeriodeCaisse.BackColor = System.Drawing.Color.Transparent
        Me.dtPeriodeCaisse.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtPeriodeCaisse.HeureVisible = False
        Me.dtPeriodeCaisse.Location = New System.Drawing.Point(38, 23)
        Me.dtPeriodeCaisse.MonthPeriode = False
        Me.dtPeriodeCaisse.Name = "dtPeriodeCaisse"
        Me.dtPeriodeCaisse.Size = New System.Drawing.Size(405, 32)
        Me.dtPeriodeCaisse.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
        Me.dtPeriodeCaisse.TabIndex = 0
        '
        'cmdActualiser
        '
        Appearance59.Image = CType(resources.GetObject("Appearance59.Image"), Object)
        Me.cmdActualiser.Appearance = Appearance59
        Me.cmdActualiser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualiser.Location = New System.Drawing.Point(888, 47)
        Me.cmdActualiser.Name = "cmdActualiser"
        Me.cmdActualiser.Size = New System.Drawing.Size(80, 29)
        Me.cmdActualiser.TabIndex = 7
        Me.cmdActualiser.Text = "Actualiser"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(10, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(631, 24)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Etat du monnayeur et historique des retraits d'espèces"
        '
        'grdMonnayeurCaisse
        '
        Me.grdMonnayeurCaisse.ActiveCell = Nothing
        Me.grdMonnayeurCaisse.ActiveRow = Nothing
        Me.grdMonnayeurCaisse.AfficheAjoutPanier = False
        Me.grdMonnayeurCaisse.AfficheAucuneDonnee = False
        Me.grdMonnayeurCaisse.AfficheExpand = False
        Me.grdMonnayeurCaisse.AfficheExportExcel = False
        Me.grdMonnayeurCaisse.AfficheExportMail = False
        Me.grdMonnayeurCaisse.AfficheImprimer = False
        Me.grdMonnayeurCaisse.AfficheLigneActive = False
        Me.grdMonnayeurCaisse.AfficheNbLigne = False
        Me.grdMonnayeurCaisse.AfficheNbSelect = False
        Me.grdMonnayeurCaisse.AfficheRecherche = False
        Me.grdMonnayeurCaisse.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdMonnayeurCaisse.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdMonnayeurCaisse.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdMonnayeurCaisse.BackColor = System.Drawing.SystemColors.Control
        Me.grdMonnayeurCaisse.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdMonnayeurCaisse.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdMonnayeurCaisse.ColonneSelect = Nothing
        Me.grdMonnayeurCaisse.ColToSearch = Nothing
        Me.grdMonnayeurCaisse.ColumnsSortedByValue = CType(resources.GetObject("grdMonnayeurCaisse.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdMonnayeurCaisse.CreationFilter = Nothing
        Me.grdMonnayeurCaisse.DataErrorCellAppearance = Appearance60
        Me.grdMonnayeurCaisse.DataSource = Nothing
        Me.grdMonnayeurCaisse.DefaultRowHeight = -1
        Me.grdMonnayeurCaisse.ExpandDetail = True
        Me.grdMonnayeurCaisse.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdMonnayeurCaisse.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdMonnayeurCaisse.ForceMultiSelect = True
        Me.grdMonnayeurCaisse.LigneActive = 0
        Me.grdMonnayeurCaisse.Location = New System.Drawing.Point(14, 260)
        Me.grdMonnayeurCaisse.MarqueeText = ""
        Me.grdMonnayeurCaisse.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Impossible
        Me.grdMonnayeurCaisse.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ChargeIntegrale
        Me.grdMonnayeurCaisse.Name = "grdMonnayeurCaisse"
        Me.grdMonnayeurCaisse.NbSelect = 0
        Me.grdMonnayeurCaisse.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdMonnayeurCaisse.RowSelectorWidth = 0
        Me.grdMonnayeurCaisse.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdMonnayeurCaisse.RowSpacingBefore = -1
        Me.grdMonnayeurCaisse.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdMonnayeurCaisse.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdMonnayeurCaisse.Size = New System.Drawing.Size(858, 248)
        Me.grdMonnayeurCaisse.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdMonnayeurCaisse.TabIndex = 4
        Me.grdMonnayeurCaisse.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdMonnayeurCaisse.Text = "Historique de retrait des espèces"
        Me.grdMonnayeurCaisse.ToolTipText = ""
        Me.grdMonnayeurCaisse.UnSelectRow = False
        Me.grdMonnayeurCaisse.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdMonnayeur
        '
        Me.grdMonnayeur.ActiveCell = Nothing
        Me.grdMonnayeur.ActiveRow = Nothing
        Me.grdMonnayeur.AfficheAjoutPanier = False
        Me.grdMonnayeur.AfficheAucuneDonnee = True
        Me.grdMonnayeur.AfficheExpand = False
        Me.grdMonnayeur.AfficheExportExcel = False
        Me.grdMonnayeur.AfficheExportMail = False
        Me.grdMonnayeur.AfficheImprimer = False
        Me.grdMonnayeur.AfficheLigneActive = False
        Me.grdMonnayeur.AfficheNbLigne = False
        Me.grdMonnayeur.AfficheNbSelect = False
        Me.grdMonnayeur.AfficheRecherche = False
        Me.grdMonnayeur.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdMonnayeur.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdMonnayeur.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdMonnayeur.BackColor = System.Drawing.SystemColors.Control
        Me.grdMonnayeur.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdMonnayeur.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdMonnayeur.ColonneSelect = Nothing
        Me.grdMonnayeur.ColToSearch = Nothing
        Me.grdMonnayeur.ColumnsSortedByValue = CType(resources.GetObject("grdMonnayeur.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdMonnayeur.CreationFilter = Nothing
        Me.grdMonnayeur.DataErrorCellAppearance = Appearance61
        Me.grdMonnayeur.DataSource = Nothing
        Me.grdMonnayeur.DefaultRowHeight = -1
        Me.grdMonnayeur.ExpandDetail = True
        Me.grdMonnayeur.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdMonnayeur.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdMonnayeur.ForceMultiSelect = True
        Me.grdMonnayeur.LigneActive = 0
        Me.grdMonnayeur.Location = New System.Drawing.Point(14, 47)
        Me.grdMonnayeur.MarqueeText = ""
        Me.grdMonnayeur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Impossible
        Me.grdMonnayeur.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ChargeIntegrale
        Me.grdMonnayeur.Name = "grdMonnayeur"
        Me.grdMonnayeur.NbSelect = 0
        Me.grdMonnayeur.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdMonnayeur.RowSelectorWidth = 0
        Me.grdMonnayeur.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdMonnayeur.RowSpacingBefore = -1
        Me.grdMonnayeur.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdMonnayeur.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdMonnayeur.Size = New System.Drawing.Size(858, 127)
        Me.grdMonnayeur.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdMonnayeur.TabIndex = 4
        Me.grdMonnayeur.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdMonnayeur.ToolTipText = ""
        Me.grdMonnayeur.UnSelectRow = False
        Me.grdMonnayeur.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabKiosk
        '
        Appearance1.FontData.BoldAsString = "True"
        Me.tabKiosk.ActiveTabAppearance = Appearance1
        Appearance12.BackGradientStyle = CType(9, Infragistics.Win.GradientStyle)
        Me.tabKiosk.Appearance = Appearance12
        Me.tabKiosk.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance27.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.tabKiosk.ClientAreaAppearance = Appearance27
        Me.tabKiosk.Controls.Add(Me.sharedPageDroitResto)
        Me.tabKiosk.Controls.Add(Me.tabPageValidationChq)
        Me.tabKiosk.Controls.Add(Me.tabPageConfiguration)
        Me.tabKiosk.Controls.Add(Me.tabPageTransaction)
        Me.tabKiosk.Controls.Add(Me.UltraTabPageControl1)
        Me.tabKiosk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabKiosk.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabKiosk.Location = New System.Drawing.Point(0, 0)
        Me.tabKiosk.MinTabWidth = 120
        Me.tabKiosk.Name = "tabKiosk"
        Appearance62.BackColor = System.Drawing.Color.White
        Appearance62.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance62.FontData.BoldAsString = "True"
        Appearance62.FontData.Name = "Trebuchet MS"
        Appearance62.FontData.SizeInPoints = 10.0!
        Me.tabKiosk.SelectedTabAppearance = Appearance62
        Me.tabKiosk.SharedControlsPage = Me.sharedPageDroitResto
        Me.tabKiosk.Size = New System.Drawing.Size(992, 581)
        Me.tabKiosk.TabIndex = 186
        UltraTab1.Key = "ValideChq"
        UltraTab1.TabPage = Me.tabPageValidationChq
        UltraTab1.Text = "Validation des dépôts de chèques"
        UltraTab3.Key = "Configuration"
        UltraTab3.TabPage = Me.tabPageConfiguration
        UltraTab3.Text = "Configuration"
        UltraTab4.Key = "Transaction"
        UltraTab4.TabPage = Me.tabPageTransaction
        UltraTab4.Text = "Historique des transactions"
        UltraTab5.Key = "Monnayeur"
        UltraTab5.TabPage = Me.UltraTabPageControl1
        UltraTab5.Text = "Monnayeur"
        Me.tabKiosk.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab3, UltraTab4, UltraTab5})
        Me.tabKiosk.TabSize = New System.Drawing.Size(0, 30)
        Me.tabKiosk.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'sharedPageDroitResto
        '
        Me.sharedPageDroitResto.Location = New System.Drawing.Point(-10000, -10000)
        Me.sharedPageDroitResto.Name = "sharedPageDroitResto"
        Me.sharedPageDroitResto.Size = New System.Drawing.Size(988, 545)
        '
        'TS_Periode1
        '
        Me.TS_Periode1.BackColor = System.Drawing.Color.Transparent
        Me.TS_Periode1.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.TS_Periode1.HeureVisible = False
        Me.TS_Periode1.Location = New System.Drawing.Point(7, 17)
        Me.TS_Periode1.MonthPeriode = False
        Me.TS_Periode1.Name = "TS_Periode1"
        Me.TS_Periode1.Size = New System.Drawing.Size(152, 76)
        Me.TS_Periode1.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Verticale
        Me.TS_Periode1.TabIndex = 0
        '
        'frmKiosk
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1000, 610)
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(1000, 610)
        Me.Name = "frmKiosk"
        Me.Text = "Gestion des Kiosks"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageValidationChq.ResumeLayout(False)
        Me.tabPageValidationChq.PerformLayout()
        Me.pnlELRETRA.ResumeLayout(False)
        Me.pnlELRETRA.PerformLayout()
        CType(Me.cboELRETRACreanceUnique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboELRETRARepartAuto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optELRETRAChoixCreance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfiguration.ResumeLayout(False)
        CType(Me.tabFonctionKiosk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFonctionKiosk.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.pnlGrille.ResumeLayout(False)
        Me.pnlGrilleKiosk.ResumeLayout(False)
        Me.pnlGrilleKiosk.PerformLayout()
        Me.tabPageTransaction.ResumeLayout(False)
        Me.tabPageTransaction.PerformLayout()
        CType(Me.txtTotalARendre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpTransactionTypeEncaissement.ResumeLayout(False)
        Me.grpTransactionTypeEncaissement.PerformLayout()
        Me.grpTransactionMoyenPaiement.ResumeLayout(False)
        Me.grpTransactionMoyenPaiement.PerformLayout()
        Me.grpTransactionPeriode.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.txtTotalEspece, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.tabKiosk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKiosk.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
