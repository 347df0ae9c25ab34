<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrelevHoteSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrelevHoteSelect))
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.grdForfait = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsForfait = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cboFiltreAnneeCivile = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.pnlELRETRA = New System.Windows.Forms.Panel
        Me.pnlPeriode = New System.Windows.Forms.Panel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.cboPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.pnlTS = New System.Windows.Forms.Panel
        Me.chkAutoriseDepassementPrelevTS = New System.Windows.Forms.CheckBox
        Me.cboCompte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreCompte = New System.Windows.Forms.Label
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.spnNombre = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtMontant = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.optMntPrelev = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.expConfig = New Infragistics.Win.Misc.UltraExpandableGroupBox
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
        Me.grdHote = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.cboFiltreAnneeCivile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlELRETRA.SuspendLayout()
        Me.pnlPeriode.SuspendLayout()
        Me.pnlTS.SuspendLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnNombre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMntPrelev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.expConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.expConfig.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(472, 539)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 12
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(370, 534)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 11
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(10, 6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(495, 17)
        Me.UltraLabel1.TabIndex = 180
        Me.UltraLabel1.Text = "Définissez les montants OU taux à prélever par forfait de l'année civile"
        '
        'grdForfait
        '
        Me.grdForfait.ActiveCell = Nothing
        Me.grdForfait.ActiveRow = Nothing
        Me.grdForfait.AfficheAucuneDonnee = False
        Me.grdForfait.AfficheExpand = True
        Me.grdForfait.AfficheExportExcel = False
        Me.grdForfait.AfficheExportMail = False
        Me.grdForfait.AfficheImprimer = False
        Me.grdForfait.AfficheLigneActive = False
        Me.grdForfait.AfficheNbLigne = True
        Me.grdForfait.AfficheNbSelect = False
        Me.grdForfait.AfficheRecherche = False
        Me.grdForfait.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdForfait.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdForfait.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdForfait.BackColor = System.Drawing.SystemColors.Control
        Me.grdForfait.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdForfait.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdForfait.ColonneSelect = Nothing
        Me.grdForfait.ColToSearch = Nothing
        Me.grdForfait.ColumnsSortedByValue = CType(resources.GetObject("grdForfait.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdForfait.CreationFilter = Nothing
        Me.grdForfait.DataErrorCellAppearance = Appearance16
        Me.grdForfait.DataSource = Nothing
        Me.grdForfait.DefaultRowHeight = -1
        Me.grdForfait.ExpandDetail = True
        Me.grdForfait.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdForfait.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdForfait.LigneActive = 0
        Me.grdForfait.Location = New System.Drawing.Point(13, 32)
        Me.grdForfait.MarqueeText = ""
        Me.grdForfait.ModeEdit = VELRELIA.ControlsLook.ModeEdit.std
        Me.grdForfait.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Bande
        Me.grdForfait.Name = "grdForfait"
        Me.grdForfait.NbSelect = 0
        Me.grdForfait.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdForfait.RowSelectorWidth = 0
        Me.grdForfait.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdForfait.RowSpacingBefore = -1
        Me.grdForfait.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdForfait.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdForfait.Size = New System.Drawing.Size(530, 255)
        Me.grdForfait.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdForfait.TabIndex = 20
        Me.grdForfait.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdForfait.ToolTipText = ""
        Me.grdForfait.UnSelectRow = True
        Me.grdForfait.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsForfait
        '
        Me.BoutonsForfait.Ajout = False
        Me.BoutonsForfait.AjoutEnabled = True
        Me.BoutonsForfait.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsForfait.Cancel = False
        Me.BoutonsForfait.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsForfait.Location = New System.Drawing.Point(547, 25)
        Me.BoutonsForfait.ModeEdit = VELRELIA.ControlsLook.ModeEdit.std
        Me.BoutonsForfait.Modification = True
        Me.BoutonsForfait.ModificationEnabled = True
        Me.BoutonsForfait.Name = "BoutonsForfait"
        Me.BoutonsForfait.Size = New System.Drawing.Size(77, 92)
        Me.BoutonsForfait.Suppression = False
        Me.BoutonsForfait.SuppressionEnabled = True
        Me.BoutonsForfait.TabIndex = 179
        Me.BoutonsForfait.TextAjouter = "Ajouter"
        Me.BoutonsForfait.TextAnnuler = "Annuler"
        Me.BoutonsForfait.TextModifier = "Modifier"
        Me.BoutonsForfait.TextSupprimer = "Supprimer"
        '
        'cboFiltreAnneeCivile
        '
        Me.cboFiltreAnneeCivile.AutoEdit = False
        Me.cboFiltreAnneeCivile.AutoSize = False
        Me.cboFiltreAnneeCivile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboFiltreAnneeCivile.DisplayLayout.Appearance = Appearance9
        Me.cboFiltreAnneeCivile.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboFiltreAnneeCivile.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.cboFiltreAnneeCivile.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboFiltreAnneeCivile.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
        Me.cboFiltreAnneeCivile.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance11.BackColor2 = System.Drawing.SystemColors.Control
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboFiltreAnneeCivile.DisplayLayout.GroupByBox.PromptAppearance = Appearance11
        Me.cboFiltreAnneeCivile.DisplayLayout.MaxColScrollRegions = 1
        Me.cboFiltreAnneeCivile.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.ActiveCellAppearance = Appearance1
        Appearance4.BackColor = System.Drawing.SystemColors.Highlight
        Appearance4.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.ActiveRowAppearance = Appearance4
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Appearance3.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.CellAppearance = Appearance3
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.CellPadding = 0
        Appearance2.BackColor = System.Drawing.SystemColors.Control
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.GroupByRowAppearance = Appearance2
        Appearance13.TextHAlignAsString = "Left"
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.RowAppearance = Appearance6
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboFiltreAnneeCivile.DisplayLayout.Override.TemplateAddRowAppearance = Appearance5
        Me.cboFiltreAnneeCivile.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboFiltreAnneeCivile.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboFiltreAnneeCivile.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboFiltreAnneeCivile.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboFiltreAnneeCivile.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboFiltreAnneeCivile.Location = New System.Drawing.Point(512, 2)
        Me.cboFiltreAnneeCivile.Name = "cboFiltreAnneeCivile"
        Me.cboFiltreAnneeCivile.Size = New System.Drawing.Size(112, 24)
        Me.cboFiltreAnneeCivile.TabIndex = 22
        '
        'pnlELRETRA
        '
        Me.pnlELRETRA.Controls.Add(Me.cboFiltreAnneeCivile)
        Me.pnlELRETRA.Controls.Add(Me.UltraLabel1)
        Me.pnlELRETRA.Controls.Add(Me.grdForfait)
        Me.pnlELRETRA.Controls.Add(Me.BoutonsForfait)
        Me.pnlELRETRA.Location = New System.Drawing.Point(4, 1)
        Me.pnlELRETRA.Name = "pnlELRETRA"
        Me.pnlELRETRA.Size = New System.Drawing.Size(632, 294)
        Me.pnlELRETRA.TabIndex = 182
        '
        'pnlPeriode
        '
        Me.pnlPeriode.Controls.Add(Me.UltraLabel4)
        Me.pnlPeriode.Controls.Add(Me.cboPeriode)
        Me.pnlPeriode.Location = New System.Drawing.Point(412, 7)
        Me.pnlPeriode.Name = "pnlPeriode"
        Me.pnlPeriode.Size = New System.Drawing.Size(369, 26)
        Me.pnlPeriode.TabIndex = 187
        '
        'UltraLabel4
        '
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(0, 5)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(110, 17)
        Me.UltraLabel4.TabIndex = 183
        Me.UltraLabel4.Text = "pour la période"
        '
        'cboPeriode
        '
        Me.cboPeriode.ActiveRow = Nothing
        Me.cboPeriode.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cboPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriode.Location = New System.Drawing.Point(111, 1)
        Me.cboPeriode.Name = "cboPeriode"
        Me.cboPeriode.SelectedRow = Nothing
        Me.cboPeriode.Size = New System.Drawing.Size(256, 23)
        Me.cboPeriode.TabIndex = 186
        Me.cboPeriode.Value = Nothing
        '
        'pnlTS
        '
        Me.pnlTS.Controls.Add(Me.chkAutoriseDepassementPrelevTS)
        Me.pnlTS.Controls.Add(Me.cboCompte)
        Me.pnlTS.Controls.Add(Me.lblTitreCompte)
        Me.pnlTS.Controls.Add(Me.UltraLabel6)
        Me.pnlTS.Controls.Add(Me.spnNombre)
        Me.pnlTS.Controls.Add(Me.txtMontant)
        Me.pnlTS.Controls.Add(Me.optMntPrelev)
        Me.pnlTS.Controls.Add(Me.UltraLabel3)
        Me.pnlTS.Location = New System.Drawing.Point(155, 418)
        Me.pnlTS.Name = "pnlTS"
        Me.pnlTS.Size = New System.Drawing.Size(611, 116)
        Me.pnlTS.TabIndex = 181
        '
        'chkAutoriseDepassementPrelevTS
        '
        Me.chkAutoriseDepassementPrelevTS.AutoSize = True
        Me.chkAutoriseDepassementPrelevTS.Checked = True
        Me.chkAutoriseDepassementPrelevTS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoriseDepassementPrelevTS.Location = New System.Drawing.Point(317, 73)
        Me.chkAutoriseDepassementPrelevTS.Name = "chkAutoriseDepassementPrelevTS"
        Me.chkAutoriseDepassementPrelevTS.Size = New System.Drawing.Size(266, 17)
        Me.chkAutoriseDepassementPrelevTS.TabIndex = 185
        Me.chkAutoriseDepassementPrelevTS.Text = "Autoriser le dépassement de prélèvement"
        Me.toolTip.SetToolTip(Me.chkAutoriseDepassementPrelevTS, resources.GetString("chkAutoriseDepassementPrelevTS.ToolTip"))
        Me.chkAutoriseDepassementPrelevTS.UseVisualStyleBackColor = True
        '
        'cboCompte
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCompte.Appearance = Appearance7
        Me.cboCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompte.Location = New System.Drawing.Point(430, 44)
        Me.cboCompte.Name = "cboCompte"
        Me.cboCompte.Size = New System.Drawing.Size(175, 23)
        Me.cboCompte.TabIndex = 183
        '
        'lblTitreCompte
        '
        Me.lblTitreCompte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte.Location = New System.Drawing.Point(314, 47)
        Me.lblTitreCompte.Name = "lblTitreCompte"
        Me.lblTitreCompte.Size = New System.Drawing.Size(121, 20)
        Me.lblTitreCompte.TabIndex = 184
        Me.lblTitreCompte.Text = "Compte à créditer"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(0, 16)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(505, 22)
        Me.UltraLabel6.TabIndex = 182
        Me.UltraLabel6.Text = "Définissez les montants qui seront prélevés"
        '
        'spnNombre
        '
        Me.spnNombre.Location = New System.Drawing.Point(129, 64)
        Me.spnNombre.MaskInput = "nnn"
        Me.spnNombre.MaxValue = 100
        Me.spnNombre.MinValue = 0
        Me.spnNombre.Name = "spnNombre"
        Me.spnNombre.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnNombre.Size = New System.Drawing.Size(81, 22)
        Me.spnNombre.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.spnNombre.TabIndex = 10
        '
        'txtMontant
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.txtMontant.Appearance = Appearance12
        Me.txtMontant.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtMontant.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Currency
        Me.txtMontant.InputMask = "nnnn.nn"
        Me.txtMontant.Location = New System.Drawing.Point(129, 44)
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.Size = New System.Drawing.Size(81, 21)
        Me.txtMontant.TabIndex = 7
        Me.txtMontant.Text = "0,00"
        '
        'optMntPrelev
        '
        Me.optMntPrelev.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optMntPrelev.CheckedIndex = 0
        ValueListItem1.DataValue = "montant"
        ValueListItem1.DisplayText = "Montant fixe"
        ValueListItem2.DataValue = "nombre"
        ValueListItem2.DisplayText = "Quantité"
        Me.optMntPrelev.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optMntPrelev.ItemSpacingVertical = 10
        Me.optMntPrelev.Location = New System.Drawing.Point(16, 42)
        Me.optMntPrelev.Name = "optMntPrelev"
        Me.optMntPrelev.Size = New System.Drawing.Size(99, 50)
        Me.optMntPrelev.TabIndex = 181
        Me.optMntPrelev.Text = "Montant fixe"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(214, 69)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(90, 19)
        Me.UltraLabel3.TabIndex = 9
        Me.UltraLabel3.Text = "par personne"
        '
        'expConfig
        '
        Me.expConfig.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.expConfig.Expanded = False
        Me.expConfig.ExpandedSize = New System.Drawing.Size(638, 317)
        Me.expConfig.Location = New System.Drawing.Point(142, 512)
        Me.expConfig.Name = "expConfig"
        Me.expConfig.Size = New System.Drawing.Size(638, 21)
        Me.expConfig.TabIndex = 185
        Me.expConfig.Text = "Configuration des montants à prélever"
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.pnlELRETRA)
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(632, 0)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        Me.UltraExpandableGroupBoxPanel1.Visible = False
        '
        'grdHote
        '
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = False
        Me.grdHote.Appli = VELRELIA.Global.Appli.Tous
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BackColor = System.Drawing.Color.Gainsboro
        Me.grdHote.CheckBoxOnColumnHeaderGrid = False
        Me.grdHote.DataSource = Nothing
        Me.grdHote.Etab = 0
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.FontData.Name = "Tahoma"
        Appearance14.FontData.SizeInPoints = 8.0!
        Appearance14.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance14.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdHote.HeaderAppearance = Appearance14
        Me.grdHote.HeaderFontData = Appearance14.FontData
        Me.grdHote.Location = New System.Drawing.Point(155, 91)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.Name = "grdHote"
        Me.grdHote.Size = New System.Drawing.Size(625, 324)
        Me.grdHote.TabIndex = 186
        Me.grdHote.TextGrid = ""
        Me.grdHote.Valeur = ""
        Me.grdHote.ValeurArray = CType(resources.GetObject("grdHote.ValeurArray"), System.Collections.ArrayList)
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelection.Location = New System.Drawing.Point(155, 35)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(156, 50)
        Me.grpSelection.TabIndex = 188
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.Tous
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(9, 15)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(152, 26)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'UltraLabel5
        '
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(155, 12)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(267, 17)
        Me.UltraLabel5.TabIndex = 184
        Me.UltraLabel5.Text = "Sélectionnez les personnes à prélever"
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(155, 84)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 189
        '
        'frmPrelevHoteSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 578)
        Me.Controls.Add(Me.grpSelection)
        Me.Controls.Add(Me.cmdAppliquer)
        Me.Controls.Add(Me.pnlPeriode)
        Me.Controls.Add(Me.grdHote)
        Me.Controls.Add(Me.UltraLabel5)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.pnlTS)
        Me.Controls.Add(Me.expConfig)
        Me.Name = "frmPrelevHoteSelect"
        Me.Text = "Sélection des personnes à prélever"
        Me.Titre = "Sélection"
        Me.Controls.SetChildIndex(Me.expConfig, 0)
        Me.Controls.SetChildIndex(Me.pnlTS, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel5, 0)
        Me.Controls.SetChildIndex(Me.grdHote, 0)
        Me.Controls.SetChildIndex(Me.pnlPeriode, 0)
        Me.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.Controls.SetChildIndex(Me.grpSelection, 0)
        CType(Me.cboFiltreAnneeCivile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlELRETRA.ResumeLayout(False)
        Me.pnlELRETRA.PerformLayout()
        Me.pnlPeriode.ResumeLayout(False)
        Me.pnlPeriode.PerformLayout()
        Me.pnlTS.ResumeLayout(False)
        Me.pnlTS.PerformLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnNombre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMntPrelev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.expConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.expConfig.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        Me.grpSelection.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdForfait As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsForfait As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cboFiltreAnneeCivile As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents pnlELRETRA As System.Windows.Forms.Panel
    Friend WithEvents spnNombre As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtMontant As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents optMntPrelev As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlTS As System.Windows.Forms.Panel
    Friend WithEvents pnlPeriode As System.Windows.Forms.Panel
    Friend WithEvents cboPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents expConfig As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel1 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents cboCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreCompte As System.Windows.Forms.Label
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents chkAutoriseDepassementPrelevTS As System.Windows.Forms.CheckBox
    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
End Class
