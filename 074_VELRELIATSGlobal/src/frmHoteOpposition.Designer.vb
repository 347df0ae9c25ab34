Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteOpposition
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
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHoteOpposition))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.lblTitreRaison = New Infragistics.Win.Misc.UltraLabel
        Me.dtDateDebut = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDateDebut = New Infragistics.Win.Misc.UltraLabel
        Me.dtDateFin = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDateFin = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreUsage = New Infragistics.Win.Misc.UltraLabel
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreAppli = New Infragistics.Win.Misc.UltraLabel
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grdBornes = New VELRELIA.ControlsLook.TS_Grid
        Me.cboRaison = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreNbHote = New Infragistics.Win.Misc.UltraLabel
        Me.lblNbHote = New Infragistics.Win.Misc.UltraLabel
        Me.cmdSelectHote = New VELRELIA.ControlsLook.TS_BoutonSelection
        CType(Me.dtDateDebut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRaison, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Enabled = False
        Me.cmdOk.Location = New System.Drawing.Point(203, 327)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 33)
        Me.cmdOk.TabIndex = 8
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(305, 332)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 9
        '
        'lblTitreRaison
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreRaison.Appearance = Appearance8
        Me.lblTitreRaison.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRaison.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRaison.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRaison.Location = New System.Drawing.Point(159, 204)
        Me.lblTitreRaison.Name = "lblTitreRaison"
        Me.lblTitreRaison.Size = New System.Drawing.Size(96, 16)
        Me.lblTitreRaison.TabIndex = 0
        Me.lblTitreRaison.Text = "Raison"
        '
        'dtDateDebut
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateDebut.Appearance = Appearance9
        Me.dtDateDebut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateDebut.Location = New System.Drawing.Point(228, 65)
        Me.dtDateDebut.Name = "dtDateDebut"
        Me.dtDateDebut.Size = New System.Drawing.Size(104, 22)
        Me.dtDateDebut.TabIndex = 3
        '
        'lblTitreDateDebut
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreDateDebut.Appearance = Appearance10
        Me.lblTitreDateDebut.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateDebut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateDebut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateDebut.Location = New System.Drawing.Point(156, 68)
        Me.lblTitreDateDebut.Name = "lblTitreDateDebut"
        Me.lblTitreDateDebut.Size = New System.Drawing.Size(72, 18)
        Me.lblTitreDateDebut.TabIndex = 0
        Me.lblTitreDateDebut.Text = "Date début"
        '
        'dtDateFin
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateFin.Appearance = Appearance11
        Me.dtDateFin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateFin.Location = New System.Drawing.Point(228, 93)
        Me.dtDateFin.Name = "dtDateFin"
        Me.dtDateFin.Size = New System.Drawing.Size(104, 22)
        Me.dtDateFin.TabIndex = 4
        '
        'lblTitreDateFin
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreDateFin.Appearance = Appearance12
        Me.lblTitreDateFin.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateFin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateFin.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateFin.Location = New System.Drawing.Point(156, 96)
        Me.lblTitreDateFin.Name = "lblTitreDateFin"
        Me.lblTitreDateFin.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreDateFin.TabIndex = 0
        Me.lblTitreDateFin.Text = "Date fin"
        '
        'lblTitreUsage
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblTitreUsage.Appearance = Appearance17
        Me.lblTitreUsage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreUsage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreUsage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreUsage.Location = New System.Drawing.Point(155, 37)
        Me.lblTitreUsage.Name = "lblTitreUsage"
        Me.lblTitreUsage.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreUsage.TabIndex = 0
        Me.lblTitreUsage.Text = "Usage"
        '
        'cboUsage
        '
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance18.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance18
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(228, 37)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(136, 23)
        Me.cboUsage.TabIndex = 2
        '
        'lblTitreAppli
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblTitreAppli.Appearance = Appearance19
        Me.lblTitreAppli.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAppli.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAppli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAppli.Location = New System.Drawing.Point(156, 12)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(72, 16)
        Me.lblTitreAppli.TabIndex = 0
        Me.lblTitreAppli.Text = "Application"
        '
        'cboAppli
        '
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance20.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance20
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(228, 9)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(136, 23)
        Me.cboAppli.TabIndex = 1
        '
        'grdBornes
        '
        Me.grdBornes.ActiveCell = Nothing
        Me.grdBornes.ActiveRow = Nothing
        Me.grdBornes.AfficheAjoutPanier = False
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
        Me.grdBornes.DataErrorCellAppearance = Appearance13
        Me.grdBornes.DataSource = Nothing
        Me.grdBornes.DefaultRowHeight = -1
        Me.grdBornes.ExpandDetail = True
        Me.grdBornes.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBornes.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdBornes.LigneActive = 0
        Me.grdBornes.Location = New System.Drawing.Point(156, 129)
        Me.grdBornes.MarqueeText = ""
        Me.grdBornes.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Saisie
        Me.grdBornes.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Colonne
        Me.grdBornes.Name = "grdBornes"
        Me.grdBornes.NbSelect = 0
        Me.grdBornes.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdBornes.RowSelectorWidth = 0
        Me.grdBornes.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBornes.RowSpacingBefore = -1
        Me.grdBornes.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBornes.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdBornes.Size = New System.Drawing.Size(279, 64)
        Me.grdBornes.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBornes.TabIndex = 5
        Me.grdBornes.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBornes.Text = "Bornes"
        Me.grdBornes.ToolTipText = ""
        Me.grdBornes.UnSelectRow = True
        Me.grdBornes.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboRaison
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboRaison.Appearance = Appearance14
        Me.cboRaison.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboRaison.DisplayLayout.Appearance = Appearance1
        Me.cboRaison.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboRaison.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cboRaison.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboRaison.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cboRaison.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboRaison.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cboRaison.DisplayLayout.MaxColScrollRegions = 1
        Me.cboRaison.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboRaison.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboRaison.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cboRaison.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboRaison.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cboRaison.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboRaison.DisplayLayout.Override.CellAppearance = Appearance21
        Me.cboRaison.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboRaison.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cboRaison.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.cboRaison.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.cboRaison.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboRaison.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.cboRaison.DisplayLayout.Override.RowAppearance = Appearance24
        Me.cboRaison.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboRaison.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.cboRaison.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboRaison.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboRaison.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboRaison.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboRaison.Location = New System.Drawing.Point(156, 222)
        Me.cboRaison.MaxLength = 50
        Me.cboRaison.Name = "cboRaison"
        Me.cboRaison.Size = New System.Drawing.Size(279, 23)
        Me.cboRaison.TabIndex = 6
        '
        'lblTitreNbHote
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreNbHote.Appearance = Appearance15
        Me.lblTitreNbHote.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbHote.Location = New System.Drawing.Point(249, 300)
        Me.lblTitreNbHote.Name = "lblTitreNbHote"
        Me.lblTitreNbHote.Size = New System.Drawing.Size(115, 16)
        Me.lblTitreNbHote.TabIndex = 0
        Me.lblTitreNbHote.Text = "hôtes sélectionnés"
        '
        'lblNbHote
        '
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Appearance16.TextHAlignAsString = "Right"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblNbHote.Appearance = Appearance16
        Me.lblNbHote.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNbHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblNbHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbHote.Location = New System.Drawing.Point(203, 300)
        Me.lblNbHote.Name = "lblNbHote"
        Me.lblNbHote.Size = New System.Drawing.Size(40, 16)
        Me.lblNbHote.TabIndex = 0
        Me.lblNbHote.Text = "0"
        '
        'cmdSelectHote
        '
        Me.cmdSelectHote.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectHote.Location = New System.Drawing.Point(208, 255)
        Me.cmdSelectHote.Name = "cmdSelectHote"
        Me.cmdSelectHote.SetText = "Sélectionner les Hôtes"
        Me.cmdSelectHote.Size = New System.Drawing.Size(161, 39)
        Me.cmdSelectHote.TabIndex = 7
        '
        'frmHoteOpposition
        '
        Me.ClientSize = New System.Drawing.Size(453, 373)
        Me.Controls.Add(Me.cmdSelectHote)
        Me.Controls.Add(Me.cboRaison)
        Me.Controls.Add(Me.grdBornes)
        Me.Controls.Add(Me.lblNbHote)
        Me.Controls.Add(Me.lblTitreNbHote)
        Me.Controls.Add(Me.lblTitreAppli)
        Me.Controls.Add(Me.cboAppli)
        Me.Controls.Add(Me.lblTitreUsage)
        Me.Controls.Add(Me.cboUsage)
        Me.Controls.Add(Me.dtDateFin)
        Me.Controls.Add(Me.lblTitreDateFin)
        Me.Controls.Add(Me.dtDateDebut)
        Me.Controls.Add(Me.lblTitreDateDebut)
        Me.Controls.Add(Me.lblTitreRaison)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Name = "frmHoteOpposition"
        Me.Text = "Ajouter des oppositions"
        Me.Titre = "Ajouter des oppositions"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.lblTitreRaison, 0)
        Me.Controls.SetChildIndex(Me.lblTitreDateDebut, 0)
        Me.Controls.SetChildIndex(Me.dtDateDebut, 0)
        Me.Controls.SetChildIndex(Me.lblTitreDateFin, 0)
        Me.Controls.SetChildIndex(Me.dtDateFin, 0)
        Me.Controls.SetChildIndex(Me.cboUsage, 0)
        Me.Controls.SetChildIndex(Me.lblTitreUsage, 0)
        Me.Controls.SetChildIndex(Me.cboAppli, 0)
        Me.Controls.SetChildIndex(Me.lblTitreAppli, 0)
        Me.Controls.SetChildIndex(Me.lblTitreNbHote, 0)
        Me.Controls.SetChildIndex(Me.lblNbHote, 0)
        Me.Controls.SetChildIndex(Me.grdBornes, 0)
        Me.Controls.SetChildIndex(Me.cboRaison, 0)
        Me.Controls.SetChildIndex(Me.cmdSelectHote, 0)
        CType(Me.dtDateDebut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRaison, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents cboRaison As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
