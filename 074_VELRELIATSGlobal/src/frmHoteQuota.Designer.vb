<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteQuota
    Inherits VELRELIA.Forms.PopupTS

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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHoteQuota))
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk()
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler()
        Me.lblTitreRaison = New Infragistics.Win.Misc.UltraLabel()
        Me.dtDateDebut = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblTitreDateDebut = New Infragistics.Win.Misc.UltraLabel()
        Me.dtDateFin = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblTitreDateFin = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreUsage = New Infragistics.Win.Misc.UltraLabel()
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreAppli = New Infragistics.Win.Misc.UltraLabel()
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.grdBornes = New VELRELIA.ControlsLook.TS_Grid()
        Me.cboLecteur = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreNbHote = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNbHote = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdSelectHote = New VELRELIA.ControlsLook.TS_BoutonSelection()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboFrequence = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtQuantite = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtMontant = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlLecteur = New System.Windows.Forms.Panel()
        Me.errorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.dtDateDebut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLecteur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFrequence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlLecteur.SuspendLayout()
        CType(Me.errorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Enabled = False
        Me.cmdOk.Location = New System.Drawing.Point(245, 443)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 33)
        Me.cmdOk.TabIndex = 7
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(347, 448)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 8
        '
        'lblTitreRaison
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreRaison.Appearance = Appearance2
        Me.lblTitreRaison.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRaison.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRaison.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRaison.Location = New System.Drawing.Point(2, 0)
        Me.lblTitreRaison.Name = "lblTitreRaison"
        Me.lblTitreRaison.Size = New System.Drawing.Size(96, 16)
        Me.lblTitreRaison.TabIndex = 0
        Me.lblTitreRaison.Text = "Lecteur d'accès"
        '
        'dtDateDebut
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance15.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateDebut.Appearance = Appearance15
        Me.dtDateDebut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateDebut.Location = New System.Drawing.Point(94, 20)
        Me.dtDateDebut.Name = "dtDateDebut"
        Me.dtDateDebut.Size = New System.Drawing.Size(104, 22)
        Me.dtDateDebut.TabIndex = 0
        '
        'lblTitreDateDebut
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreDateDebut.Appearance = Appearance1
        Me.lblTitreDateDebut.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateDebut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateDebut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateDebut.Location = New System.Drawing.Point(22, 24)
        Me.lblTitreDateDebut.Name = "lblTitreDateDebut"
        Me.lblTitreDateDebut.Size = New System.Drawing.Size(72, 18)
        Me.lblTitreDateDebut.TabIndex = 0
        Me.lblTitreDateDebut.Text = "Date début"
        '
        'dtDateFin
        '
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance20.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateFin.Appearance = Appearance20
        Me.dtDateFin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateFin.Location = New System.Drawing.Point(94, 41)
        Me.dtDateFin.Name = "dtDateFin"
        Me.dtDateFin.Size = New System.Drawing.Size(104, 22)
        Me.dtDateFin.TabIndex = 1
        '
        'lblTitreDateFin
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblTitreDateFin.Appearance = Appearance19
        Me.lblTitreDateFin.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateFin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateFin.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateFin.Location = New System.Drawing.Point(22, 44)
        Me.lblTitreDateFin.Name = "lblTitreDateFin"
        Me.lblTitreDateFin.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreDateFin.TabIndex = 0
        Me.lblTitreDateFin.Text = "Date fin"
        '
        'lblTitreUsage
        '
        Appearance25.ForeColor = System.Drawing.Color.Black
        Appearance25.ForeColorDisabled = System.Drawing.Color.Black
        Appearance25.TextHAlignAsString = "Left"
        Appearance25.TextVAlignAsString = "Middle"
        Me.lblTitreUsage.Appearance = Appearance25
        Me.lblTitreUsage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreUsage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreUsage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreUsage.Location = New System.Drawing.Point(155, 32)
        Me.lblTitreUsage.Name = "lblTitreUsage"
        Me.lblTitreUsage.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreUsage.TabIndex = 0
        Me.lblTitreUsage.Text = "Usage"
        '
        'cboUsage
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance26.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance26.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance26
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(228, 31)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(136, 23)
        Me.cboUsage.TabIndex = 1
        '
        'lblTitreAppli
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblTitreAppli.Appearance = Appearance14
        Me.lblTitreAppli.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAppli.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAppli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAppli.Location = New System.Drawing.Point(156, 12)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(72, 16)
        Me.lblTitreAppli.TabIndex = 3
        Me.lblTitreAppli.Text = "Application"
        '
        'cboAppli
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance8
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(228, 9)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(136, 23)
        Me.cboAppli.TabIndex = 0
        '
        'grdBornes
        '
        Me.grdBornes.ActiveCell = Nothing
        Me.grdBornes.ActiveRow = Nothing
        Me.grdBornes.AfficheAucuneDonnee = False
        Me.grdBornes.AfficheExpand = False
        Me.grdBornes.AfficheExportExcel = False
        Me.grdBornes.AfficheExportMail = False
        Me.grdBornes.AfficheImprimer = False
        Me.grdBornes.AfficheLigneActive = False
        Me.grdBornes.AfficheNbLigne = False
        Me.grdBornes.AfficheNbSelect = False
        Me.grdBornes.AfficheRecherche = False
        Me.grdBornes.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdBornes.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdBornes.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBornes.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBornes.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdBornes.ColonneSelect = Nothing
        Me.grdBornes.ColToSearch = Nothing
        Me.grdBornes.ColumnsSortedByValue = CType(resources.GetObject("grdBornes.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBornes.CreationFilter = Nothing
        Me.grdBornes.DataErrorCellAppearance = Appearance16
        Me.grdBornes.DataSource = Nothing
        Me.grdBornes.DefaultRowHeight = -1
        Me.grdBornes.ExpandDetail = True
        Me.grdBornes.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBornes.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdBornes.LigneActive = 0
        Me.grdBornes.Location = New System.Drawing.Point(156, 233)
        Me.grdBornes.MarqueeText = ""
        Me.grdBornes.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdBornes.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdBornes.Name = "grdBornes"
        Me.grdBornes.NbSelect = 0
        Me.grdBornes.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBornes.RowSelectorWidth = 0
        Me.grdBornes.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBornes.RowSpacingBefore = -1
        Me.grdBornes.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBornes.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBornes.Size = New System.Drawing.Size(250, 64)
        Me.grdBornes.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBornes.TabIndex = 4
        Me.grdBornes.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBornes.Text = "Bornes"
        Me.grdBornes.ToolTipText = ""
        Me.grdBornes.UnSelectRow = True
        Me.grdBornes.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboLecteur
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLecteur.Appearance = Appearance4
        Me.cboLecteur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboLecteur.DisplayLayout.Appearance = Appearance27
        Me.cboLecteur.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboLecteur.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.cboLecteur.DisplayLayout.GroupByBox.Appearance = Appearance7
        Appearance44.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboLecteur.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance44
        Me.cboLecteur.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance36.BackColor2 = System.Drawing.SystemColors.Control
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboLecteur.DisplayLayout.GroupByBox.PromptAppearance = Appearance36
        Me.cboLecteur.DisplayLayout.MaxColScrollRegions = 1
        Me.cboLecteur.DisplayLayout.MaxRowScrollRegions = 1
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboLecteur.DisplayLayout.Override.ActiveCellAppearance = Appearance39
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboLecteur.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.cboLecteur.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboLecteur.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Me.cboLecteur.DisplayLayout.Override.CardAreaAppearance = Appearance45
        Appearance55.BorderColor = System.Drawing.Color.Silver
        Appearance55.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboLecteur.DisplayLayout.Override.CellAppearance = Appearance55
        Me.cboLecteur.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboLecteur.DisplayLayout.Override.CellPadding = 0
        Appearance49.BackColor = System.Drawing.SystemColors.Control
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.cboLecteur.DisplayLayout.Override.GroupByRowAppearance = Appearance49
        Appearance52.TextHAlignAsString = "Left"
        Me.cboLecteur.DisplayLayout.Override.HeaderAppearance = Appearance52
        Me.cboLecteur.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboLecteur.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Me.cboLecteur.DisplayLayout.Override.RowAppearance = Appearance53
        Me.cboLecteur.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboLecteur.DisplayLayout.Override.TemplateAddRowAppearance = Appearance54
        Me.cboLecteur.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboLecteur.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboLecteur.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboLecteur.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboLecteur.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboLecteur.Location = New System.Drawing.Point(1, 18)
        Me.cboLecteur.MaxLength = 50
        Me.cboLecteur.Name = "cboLecteur"
        Me.cboLecteur.Size = New System.Drawing.Size(248, 23)
        Me.cboLecteur.TabIndex = 5
        '
        'lblTitreNbHote
        '
        Appearance24.ForeColor = System.Drawing.Color.Black
        Appearance24.ForeColorDisabled = System.Drawing.Color.Black
        Appearance24.TextHAlignAsString = "Left"
        Appearance24.TextVAlignAsString = "Middle"
        Me.lblTitreNbHote.Appearance = Appearance24
        Me.lblTitreNbHote.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbHote.Location = New System.Drawing.Point(306, 374)
        Me.lblTitreNbHote.Name = "lblTitreNbHote"
        Me.lblTitreNbHote.Size = New System.Drawing.Size(115, 16)
        Me.lblTitreNbHote.TabIndex = 0
        Me.lblTitreNbHote.Text = "hôtes sélectionnés"
        '
        'lblNbHote
        '
        Appearance22.ForeColor = System.Drawing.Color.Black
        Appearance22.ForeColorDisabled = System.Drawing.Color.Black
        Appearance22.TextHAlignAsString = "Right"
        Appearance22.TextVAlignAsString = "Middle"
        Me.lblNbHote.Appearance = Appearance22
        Me.lblNbHote.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNbHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblNbHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbHote.Location = New System.Drawing.Point(260, 374)
        Me.lblNbHote.Name = "lblNbHote"
        Me.lblNbHote.Size = New System.Drawing.Size(40, 16)
        Me.lblNbHote.TabIndex = 0
        Me.lblNbHote.Text = "0"
        '
        'cmdSelectHote
        '
        Me.cmdSelectHote.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectHote.Location = New System.Drawing.Point(255, 329)
        Me.cmdSelectHote.Name = "cmdSelectHote"
        Me.cmdSelectHote.SetText = "Sélectionner les Hôtes"
        Me.cmdSelectHote.Size = New System.Drawing.Size(161, 39)
        Me.cmdSelectHote.TabIndex = 6
        '
        'UltraLabel1
        '
        Appearance23.ForeColor = System.Drawing.Color.Black
        Appearance23.ForeColorDisabled = System.Drawing.Color.Black
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance23
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(250, 20)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(67, 16)
        Me.UltraLabel1.TabIndex = 10
        Me.UltraLabel1.Text = "Fréquence"
        '
        'cboFrequence
        '
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance21.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboFrequence.Appearance = Appearance21
        Me.cboFrequence.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFrequence.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFrequence.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboFrequence.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboFrequence.Location = New System.Drawing.Point(250, 39)
        Me.cboFrequence.Name = "cboFrequence"
        Me.cboFrequence.Size = New System.Drawing.Size(136, 23)
        Me.cboFrequence.TabIndex = 2
        '
        'UltraLabel2
        '
        Appearance17.FontData.BoldAsString = "True"
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance17
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(211, 35)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(31, 16)
        Me.UltraLabel2.TabIndex = 12
        Me.UltraLabel2.Text = "OU"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UltraLabel2)
        Me.GroupBox1.Controls.Add(Me.UltraLabel1)
        Me.GroupBox1.Controls.Add(Me.cboFrequence)
        Me.GroupBox1.Controls.Add(Me.dtDateFin)
        Me.GroupBox1.Controls.Add(Me.lblTitreDateFin)
        Me.GroupBox1.Controls.Add(Me.dtDateDebut)
        Me.GroupBox1.Controls.Add(Me.lblTitreDateDebut)
        Me.GroupBox1.Location = New System.Drawing.Point(156, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(401, 74)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Période"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtQuantite)
        Me.GroupBox2.Controls.Add(Me.txtMontant)
        Me.GroupBox2.Controls.Add(Me.UltraLabel5)
        Me.GroupBox2.Controls.Add(Me.UltraLabel4)
        Me.GroupBox2.Controls.Add(Me.UltraLabel3)
        Me.GroupBox2.Location = New System.Drawing.Point(156, 146)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(250, 81)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Valeur"
        '
        'txtQuantite
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance3.TextHAlignAsString = "Right"
        Me.txtQuantite.Appearance = Appearance3
        Me.txtQuantite.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtQuantite.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Integer]
        Me.txtQuantite.InputMask = "nnnnn"
        Me.txtQuantite.Location = New System.Drawing.Point(22, 40)
        Me.txtQuantite.Name = "txtQuantite"
        Me.txtQuantite.Size = New System.Drawing.Size(60, 21)
        Me.txtQuantite.TabIndex = 1
        Me.txtQuantite.Text = "0"
        '
        'txtMontant
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance5.TextHAlignAsString = "Right"
        Me.txtMontant.Appearance = Appearance5
        Me.txtMontant.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtMontant.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.CurrencyPositive
        Me.txtMontant.InputMask = "nnn.nn"
        Me.txtMontant.Location = New System.Drawing.Point(174, 42)
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.Size = New System.Drawing.Size(60, 21)
        Me.txtMontant.TabIndex = 2
        Me.txtMontant.Text = "0,00"
        '
        'UltraLabel5
        '
        Appearance9.FontData.BoldAsString = "True"
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance9
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(113, 42)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(31, 16)
        Me.UltraLabel5.TabIndex = 0
        Me.UltraLabel5.Text = "OU"
        '
        'UltraLabel4
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance10
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(174, 20)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(57, 18)
        Me.UltraLabel4.TabIndex = 2
        Me.UltraLabel4.Text = "Montant"
        '
        'UltraLabel3
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance12
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(22, 20)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(57, 18)
        Me.UltraLabel3.TabIndex = 1
        Me.UltraLabel3.Text = "Quantité"
        '
        'pnlLecteur
        '
        Me.pnlLecteur.Controls.Add(Me.cboLecteur)
        Me.pnlLecteur.Controls.Add(Me.lblTitreRaison)
        Me.pnlLecteur.Location = New System.Drawing.Point(156, 233)
        Me.pnlLecteur.Name = "pnlLecteur"
        Me.pnlLecteur.Size = New System.Drawing.Size(293, 51)
        Me.pnlLecteur.TabIndex = 9
        '
        'errorProvider
        '
        Me.errorProvider.ContainerControl = Me
        '
        'frmHoteQuota
        '
        Me.ClientSize = New System.Drawing.Size(568, 488)
        Me.Controls.Add(Me.pnlLecteur)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdSelectHote)
        Me.Controls.Add(Me.lblNbHote)
        Me.Controls.Add(Me.lblTitreNbHote)
        Me.Controls.Add(Me.lblTitreAppli)
        Me.Controls.Add(Me.cboAppli)
        Me.Controls.Add(Me.lblTitreUsage)
        Me.Controls.Add(Me.cboUsage)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.grdBornes)
        Me.Name = "frmHoteQuota"
        Me.Text = "Ajouter des quotas"
        Me.Titre = "Ajouter des quotas"
        Me.Controls.SetChildIndex(Me.grdBornes, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cboUsage, 0)
        Me.Controls.SetChildIndex(Me.lblTitreUsage, 0)
        Me.Controls.SetChildIndex(Me.cboAppli, 0)
        Me.Controls.SetChildIndex(Me.lblTitreAppli, 0)
        Me.Controls.SetChildIndex(Me.lblTitreNbHote, 0)
        Me.Controls.SetChildIndex(Me.lblNbHote, 0)
        Me.Controls.SetChildIndex(Me.cmdSelectHote, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.pnlLecteur, 0)
        CType(Me.dtDateDebut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLecteur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFrequence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlLecteur.ResumeLayout(False)
        Me.pnlLecteur.PerformLayout()
        CType(Me.errorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents lblTitreRaison As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtDateDebut As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateDebut As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtDateFin As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateFin As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreUsage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreAppli As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboAppli As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grdBornes As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreNbHote As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNbHote As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdSelectHote As VELRELIA.ControlsLook.TS_BoutonSelection
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboFrequence As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtQuantite As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtMontant As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents cboLecteur As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents pnlLecteur As System.Windows.Forms.Panel
    Friend WithEvents errorProvider As System.Windows.Forms.ErrorProvider
End Class
