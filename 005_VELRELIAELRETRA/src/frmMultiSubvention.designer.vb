<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMultiSubvention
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMultiSubvention))
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdAppliquer = New Infragistics.Win.Misc.UltraButton
        Me.lblTexte = New System.Windows.Forms.Label
        Me.grdCreance = New VELRELIA.ControlsLook.TS_Grid
        Me.grpInfos = New System.Windows.Forms.GroupBox
        Me.cboMotif = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreMotif = New Infragistics.Win.Misc.UltraLabel
        Me.chkAvantRP = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cmdPropager = New Infragistics.Win.Misc.UltraButton
        Me.txtMontant = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.chkPaiementSepare = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblTitreMontant = New Infragistics.Win.Misc.UltraLabel
        Me.cboSubvention = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblPeriode = New System.Windows.Forms.Label
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.lblTitreAide = New System.Windows.Forms.Label
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfos.SuspendLayout()
        CType(Me.cboMotif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSubvention, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ToolTip.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.ToolTip.InitialDelay = 200
        '
        'cmdAppliquer
        '
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        Me.cmdAppliquer.Appearance = Appearance20
        Me.cmdAppliquer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAppliquer.Location = New System.Drawing.Point(650, 102)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.Size = New System.Drawing.Size(147, 47)
        Me.cmdAppliquer.TabIndex = 51
        Me.cmdAppliquer.Text = "Enregistrer toutes les aides du tableau"
        '
        'lblTexte
        '
        Me.lblTexte.BackColor = System.Drawing.Color.Transparent
        Me.lblTexte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.Location = New System.Drawing.Point(143, 7)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(527, 21)
        Me.lblTexte.TabIndex = 4
        Me.lblTexte.Text = "Cet outil permet d'attribuer une aide à plusieurs créances."
        '
        'grdCreance
        '
        Me.grdCreance.ActiveCell = Nothing
        Me.grdCreance.ActiveRow = Nothing
        Me.grdCreance.AfficheAjoutPanier = False
        Me.grdCreance.AfficheAucuneDonnee = False
        Me.grdCreance.AfficheExpand = False
        Me.grdCreance.AfficheExportExcel = False
        Me.grdCreance.AfficheExportMail = False
        Me.grdCreance.AfficheImprimer = False
        Me.grdCreance.AfficheLigneActive = False
        Me.grdCreance.AfficheNbLigne = True
        Me.grdCreance.AfficheNbSelect = False
        Me.grdCreance.AfficheRecherche = False
        Me.grdCreance.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCreance.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCreance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdCreance.BackColor = System.Drawing.SystemColors.Control
        Me.grdCreance.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCreance.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCreance.ColonneSelect = Nothing
        Me.grdCreance.ColToSearch = Nothing
        Me.grdCreance.ColumnsSortedByValue = CType(resources.GetObject("grdCreance.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCreance.CreationFilter = Nothing
        Me.grdCreance.DataErrorCellAppearance = Appearance14
        Me.grdCreance.DataSource = Nothing
        Me.grdCreance.DefaultRowHeight = -1
        Me.grdCreance.ExpandDetail = True
        Me.grdCreance.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCreance.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCreance.LigneActive = 0
        Me.grdCreance.Location = New System.Drawing.Point(146, 208)
        Me.grdCreance.MarqueeText = ""
        Me.grdCreance.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DatagridView
        Me.grdCreance.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Un
        Me.grdCreance.Name = "grdCreance"
        Me.grdCreance.NbSelect = 0
        Me.grdCreance.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCreance.RowSelectorWidth = 0
        Me.grdCreance.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCreance.RowSpacingBefore = -1
        Me.grdCreance.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCreance.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCreance.Size = New System.Drawing.Size(821, 371)
        Me.grdCreance.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCreance.TabIndex = 47
        Me.grdCreance.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCreance.ToolTipText = ""
        Me.grdCreance.UnSelectRow = True
        Me.grdCreance.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpInfos
        '
        Me.grpInfos.BackColor = System.Drawing.Color.Transparent
        Me.grpInfos.Controls.Add(Me.cboMotif)
        Me.grpInfos.Controls.Add(Me.lblTitreMotif)
        Me.grpInfos.Controls.Add(Me.chkAvantRP)
        Me.grpInfos.Controls.Add(Me.cmdPropager)
        Me.grpInfos.Controls.Add(Me.txtMontant)
        Me.grpInfos.Controls.Add(Me.chkPaiementSepare)
        Me.grpInfos.Controls.Add(Me.lblTitreMontant)
        Me.grpInfos.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpInfos.Location = New System.Drawing.Point(146, 82)
        Me.grpInfos.Name = "grpInfos"
        Me.grpInfos.Size = New System.Drawing.Size(376, 120)
        Me.grpInfos.TabIndex = 49
        Me.grpInfos.TabStop = False
        Me.grpInfos.Text = "Détails de l'aide à propager"
        '
        'cboMotif
        '
        Me.cboMotif.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboMotif.DisplayLayout.Appearance = Appearance3
        Me.cboMotif.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboMotif.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.cboMotif.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboMotif.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.cboMotif.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboMotif.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.cboMotif.DisplayLayout.MaxColScrollRegions = 1
        Me.cboMotif.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboMotif.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboMotif.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.cboMotif.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboMotif.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.cboMotif.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboMotif.DisplayLayout.Override.CellAppearance = Appearance10
        Me.cboMotif.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboMotif.DisplayLayout.Override.CellPadding = 0
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.cboMotif.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Appearance12.TextHAlignAsString = "Left"
        Me.cboMotif.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.cboMotif.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboMotif.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.cboMotif.DisplayLayout.Override.RowAppearance = Appearance13
        Me.cboMotif.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboMotif.DisplayLayout.Override.TemplateAddRowAppearance = Appearance21
        Me.cboMotif.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboMotif.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboMotif.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboMotif.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboMotif.Location = New System.Drawing.Point(64, 49)
        Me.cboMotif.Name = "cboMotif"
        Me.cboMotif.Size = New System.Drawing.Size(135, 23)
        Me.cboMotif.TabIndex = 61
        '
        'lblTitreMotif
        '
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblTitreMotif.Appearance = Appearance16
        Me.lblTitreMotif.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMotif.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMotif.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMotif.Location = New System.Drawing.Point(6, 53)
        Me.lblTitreMotif.Name = "lblTitreMotif"
        Me.lblTitreMotif.Size = New System.Drawing.Size(52, 16)
        Me.lblTitreMotif.TabIndex = 60
        Me.lblTitreMotif.Text = "Motif"
        '
        'chkAvantRP
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAvantRP.Appearance = Appearance17
        Me.chkAvantRP.BackColor = System.Drawing.Color.Transparent
        Me.chkAvantRP.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAvantRP.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAvantRP.Location = New System.Drawing.Point(205, 52)
        Me.chkAvantRP.Name = "chkAvantRP"
        Me.chkAvantRP.Size = New System.Drawing.Size(119, 17)
        Me.chkAvantRP.TabIndex = 59
        Me.chkAvantRP.Text = "Avant la RP ?"
        '
        'cmdPropager
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        Me.cmdPropager.Appearance = Appearance15
        Me.cmdPropager.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPropager.Location = New System.Drawing.Point(63, 81)
        Me.cmdPropager.Name = "cmdPropager"
        Me.cmdPropager.Size = New System.Drawing.Size(250, 30)
        Me.cmdPropager.TabIndex = 56
        Me.cmdPropager.Text = "Propager ces détails aux lignes du tableau"
        '
        'txtMontant
        '
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMontant.Appearance = Appearance18
        Me.txtMontant.AutoSize = False
        Me.txtMontant.Location = New System.Drawing.Point(64, 20)
        Me.txtMontant.MaskInput = "{currency:4.2}"
        Me.txtMontant.MaxValue = New Decimal(New Integer() {999999, 0, 0, 131072})
        Me.txtMontant.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMontant.Size = New System.Drawing.Size(135, 23)
        Me.txtMontant.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.txtMontant.TabIndex = 58
        '
        'chkPaiementSepare
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkPaiementSepare.Appearance = Appearance19
        Me.chkPaiementSepare.BackColor = System.Drawing.Color.Transparent
        Me.chkPaiementSepare.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkPaiementSepare.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPaiementSepare.Location = New System.Drawing.Point(205, 23)
        Me.chkPaiementSepare.Name = "chkPaiementSepare"
        Me.chkPaiementSepare.Size = New System.Drawing.Size(119, 17)
        Me.chkPaiementSepare.TabIndex = 57
        Me.chkPaiementSepare.Text = "Non déductible"
        '
        'lblTitreMontant
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreMontant.Appearance = Appearance2
        Me.lblTitreMontant.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMontant.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMontant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMontant.Location = New System.Drawing.Point(6, 24)
        Me.lblTitreMontant.Name = "lblTitreMontant"
        Me.lblTitreMontant.Size = New System.Drawing.Size(52, 16)
        Me.lblTitreMontant.TabIndex = 56
        Me.lblTitreMontant.Text = "Montant"
        '
        'cboSubvention
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboSubvention.Appearance = Appearance1
        Me.cboSubvention.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSubvention.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cboSubvention.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboSubvention.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboSubvention.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSubvention.Location = New System.Drawing.Point(196, 49)
        Me.cboSubvention.Name = "cboSubvention"
        Me.cboSubvention.Size = New System.Drawing.Size(326, 30)
        Me.cboSubvention.TabIndex = 52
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
        Me.cmdFermer.Location = New System.Drawing.Point(886, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 51
        '
        'lblTitreAide
        '
        Me.lblTitreAide.AutoSize = True
        Me.lblTitreAide.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreAide.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAide.Location = New System.Drawing.Point(143, 56)
        Me.lblTitreAide.Name = "lblTitreAide"
        Me.lblTitreAide.Size = New System.Drawing.Size(46, 18)
        Me.lblTitreAide.TabIndex = 56
        Me.lblTitreAide.Text = "Aide"
        '
        'frmMultiSubvention
        '
        Me.ClientSize = New System.Drawing.Size(976, 584)
        Me.Controls.Add(Me.lblTitreAide)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblPeriode)
        Me.Controls.Add(Me.grpInfos)
        Me.Controls.Add(Me.cboSubvention)
        Me.Controls.Add(Me.cmdAppliquer)
        Me.Controls.Add(Me.grdCreance)
        Me.Controls.Add(Me.lblTexte)
        Me.Name = "frmMultiSubvention"
        Me.Text = "Saisie multiple d'Aide"
        Me.Titre = "Aides Multiples"
        Me.Controls.SetChildIndex(Me.lblTexte, 0)
        Me.Controls.SetChildIndex(Me.grdCreance, 0)
        Me.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.Controls.SetChildIndex(Me.cboSubvention, 0)
        Me.Controls.SetChildIndex(Me.grpInfos, 0)
        Me.Controls.SetChildIndex(Me.lblPeriode, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.lblTitreAide, 0)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfos.ResumeLayout(False)
        Me.grpInfos.PerformLayout()
        CType(Me.cboMotif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSubvention, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents grdCreance As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpInfos As System.Windows.Forms.GroupBox
    Friend WithEvents lblPeriode As System.Windows.Forms.Label
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdAppliquer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboSubvention As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtMontant As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents chkPaiementSepare As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTitreMontant As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdPropager As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkAvantRP As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTitreMotif As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboMotif As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreAide As System.Windows.Forms.Label
End Class
