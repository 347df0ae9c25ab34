<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupe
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.None, False)
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 1")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DropDownEditorButton1 As Infragistics.Win.UltraWinEditors.DropDownEditorButton = New Infragistics.Win.UltraWinEditors.DropDownEditorButton
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroupe))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.grdComboGroupe = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.tabPageGroupe = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreGroupe = New Infragistics.Win.Misc.UltraLabel
        Me.grdGroupe = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdGroupeImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.BoutonsGroupe = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPageMembre = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkConditionMembre = New System.Windows.Forms.CheckBox
        Me.cboGroupe = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmdMembreImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitreMembre = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsMembre = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageSansGroupe = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreSansGroupe = New Infragistics.Win.Misc.UltraLabel
        Me.grdHoteSansGroupe = New VELRELIA.ControlsLook.TS_Grid
        Me.tabGroupe = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlForm.SuspendLayout()
        CType(Me.grdComboGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageGroupe.SuspendLayout()
        Me.tabPageMembre.SuspendLayout()
        CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSansGroupe.SuspendLayout()
        CType(Me.tabGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGroupe.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabGroupe)
        Me.pnlForm.Size = New System.Drawing.Size(642, 491)
        Me.pnlForm.Controls.SetChildIndex(Me.tabGroupe, 0)
        '
        'grdComboGroupe
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.grdComboGroupe.DisplayLayout.Appearance = Appearance2
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 102
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
        Me.grdComboGroupe.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.grdComboGroupe.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.grdComboGroupe.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance46.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.grdComboGroupe.DisplayLayout.GroupByBox.Appearance = Appearance46
        Appearance44.ForeColor = System.Drawing.SystemColors.GrayText
        Me.grdComboGroupe.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance44
        Me.grdComboGroupe.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance45.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance45.BackColor2 = System.Drawing.SystemColors.Control
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.grdComboGroupe.DisplayLayout.GroupByBox.PromptAppearance = Appearance45
        Me.grdComboGroupe.DisplayLayout.MaxColScrollRegions = 1
        Me.grdComboGroupe.DisplayLayout.MaxRowScrollRegions = 1
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grdComboGroupe.DisplayLayout.Override.ActiveCellAppearance = Appearance15
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdComboGroupe.DisplayLayout.Override.ActiveRowAppearance = Appearance14
        Me.grdComboGroupe.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.grdComboGroupe.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Me.grdComboGroupe.DisplayLayout.Override.CardAreaAppearance = Appearance13
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.grdComboGroupe.DisplayLayout.Override.CellAppearance = Appearance11
        Me.grdComboGroupe.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.grdComboGroupe.DisplayLayout.Override.CellPadding = 0
        Appearance4.BackColor = System.Drawing.SystemColors.Control
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.grdComboGroupe.DisplayLayout.Override.GroupByRowAppearance = Appearance4
        Appearance47.TextHAlignAsString = "Left"
        Me.grdComboGroupe.DisplayLayout.Override.HeaderAppearance = Appearance47
        Me.grdComboGroupe.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.grdComboGroupe.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Me.grdComboGroupe.DisplayLayout.Override.RowAppearance = Appearance3
        Me.grdComboGroupe.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLight
        Me.grdComboGroupe.DisplayLayout.Override.TemplateAddRowAppearance = Appearance5
        Me.grdComboGroupe.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Vertical
        Me.grdComboGroupe.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.grdComboGroupe.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.grdComboGroupe.Location = New System.Drawing.Point(398, 311)
        Me.grdComboGroupe.Name = "grdComboGroupe"
        Me.grdComboGroupe.Size = New System.Drawing.Size(224, 100)
        Me.grdComboGroupe.TabIndex = 6
        Me.grdComboGroupe.Text = "Grille du comboGroup"
        Me.ToolTip.SetToolTip(Me.grdComboGroupe, "Sélection multiple par glissement sur les lignes, puis la touche Espace pour chan" & _
                "ger l'état des coches")
        Me.grdComboGroupe.Visible = False
        '
        'tabPageGroupe
        '
        Me.tabPageGroupe.Controls.Add(Me.lblTitreGroupe)
        Me.tabPageGroupe.Controls.Add(Me.grdGroupe)
        Me.tabPageGroupe.Controls.Add(Me.cmdGroupeImprimer)
        Me.tabPageGroupe.Controls.Add(Me.BoutonsGroupe)
        Me.tabPageGroupe.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageGroupe.Name = "tabPageGroupe"
        Me.tabPageGroupe.Size = New System.Drawing.Size(638, 455)
        '
        'lblTitreGroupe
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreGroupe.Appearance = Appearance7
        Me.lblTitreGroupe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGroupe.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGroupe.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreGroupe.Name = "lblTitreGroupe"
        Me.lblTitreGroupe.Size = New System.Drawing.Size(477, 24)
        Me.lblTitreGroupe.TabIndex = 0
        Me.lblTitreGroupe.Text = "Déclaration des groupes"
        '
        'grdGroupe
        '
        Me.grdGroupe.ActiveCell = Nothing
        Me.grdGroupe.ActiveRow = Nothing
        Me.grdGroupe.AfficheAjoutPanier = False
        Me.grdGroupe.AfficheAucuneDonnee = False
        Me.grdGroupe.AfficheExpand = False
        Me.grdGroupe.AfficheExportExcel = False
        Me.grdGroupe.AfficheExportMail = False
        Me.grdGroupe.AfficheImprimer = False
        Me.grdGroupe.AfficheLigneActive = False
        Me.grdGroupe.AfficheNbLigne = True
        Me.grdGroupe.AfficheNbSelect = False
        Me.grdGroupe.AfficheRecherche = False
        Me.grdGroupe.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdGroupe.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdGroupe.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdGroupe.BackColor = System.Drawing.SystemColors.Control
        Me.grdGroupe.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdGroupe.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdGroupe.ColonneSelect = Nothing
        Me.grdGroupe.ColToSearch = Nothing
        Me.grdGroupe.ColumnsSortedByValue = CType(resources.GetObject("grdGroupe.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdGroupe.CreationFilter = Nothing
        Me.grdGroupe.DataErrorCellAppearance = Appearance12
        Me.grdGroupe.DataSource = Nothing
        Me.grdGroupe.DefaultRowHeight = -1
        Me.grdGroupe.ExpandDetail = True
        Me.grdGroupe.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdGroupe.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdGroupe.LigneActive = 0
        Me.grdGroupe.Location = New System.Drawing.Point(10, 44)
        Me.grdGroupe.MarqueeText = ""
        Me.grdGroupe.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdGroupe.ModeExpand = VELRELIA.ControlsLook.ModeExpand.EnBloc
        Me.grdGroupe.Name = "grdGroupe"
        Me.grdGroupe.NbSelect = 0
        Me.grdGroupe.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdGroupe.RowSelectorWidth = 0
        Me.grdGroupe.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdGroupe.RowSpacingBefore = -1
        Me.grdGroupe.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdGroupe.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdGroupe.Size = New System.Drawing.Size(520, 402)
        Me.grdGroupe.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdGroupe.TabIndex = 1
        Me.grdGroupe.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdGroupe.ToolTipText = ""
        Me.grdGroupe.UnSelectRow = True
        Me.grdGroupe.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdGroupeImprimer
        '
        Me.cmdGroupeImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdGroupeImprimer.Location = New System.Drawing.Point(544, 139)
        Me.cmdGroupeImprimer.Name = "cmdGroupeImprimer"
        Me.cmdGroupeImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdGroupeImprimer.TabIndex = 3
        '
        'BoutonsGroupe
        '
        Me.BoutonsGroupe.Ajout = True
        Me.BoutonsGroupe.AjoutEnabled = True
        Me.BoutonsGroupe.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsGroupe.Cancel = False
        Me.BoutonsGroupe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsGroupe.Location = New System.Drawing.Point(544, 37)
        Me.BoutonsGroupe.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsGroupe.Modification = True
        Me.BoutonsGroupe.ModificationEnabled = True
        Me.BoutonsGroupe.Name = "BoutonsGroupe"
        Me.BoutonsGroupe.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsGroupe.Suppression = True
        Me.BoutonsGroupe.SuppressionEnabled = True
        Me.BoutonsGroupe.TabIndex = 2
        Me.BoutonsGroupe.TextAjouter = "Ajouter"
        Me.BoutonsGroupe.TextAnnuler = "Annuler"
        Me.BoutonsGroupe.TextModifier = "Modifier"
        Me.BoutonsGroupe.TextSupprimer = "Supprimer"
        '
        'tabPageMembre
        '
        Me.tabPageMembre.Controls.Add(Me.chkConditionMembre)
        Me.tabPageMembre.Controls.Add(Me.grdComboGroupe)
        Me.tabPageMembre.Controls.Add(Me.cboGroupe)
        Me.tabPageMembre.Controls.Add(Me.cmdMembreImprimer)
        Me.tabPageMembre.Controls.Add(Me.lblTitreMembre)
        Me.tabPageMembre.Controls.Add(Me.BoutonsMembre)
        Me.tabPageMembre.Controls.Add(Me.grdHote)
        Me.tabPageMembre.Location = New System.Drawing.Point(2, 34)
        Me.tabPageMembre.Name = "tabPageMembre"
        Me.tabPageMembre.Size = New System.Drawing.Size(638, 455)
        '
        'chkConditionMembre
        '
        Me.chkConditionMembre.AutoSize = True
        Me.chkConditionMembre.Location = New System.Drawing.Point(210, 43)
        Me.chkConditionMembre.Name = "chkConditionMembre"
        Me.chkConditionMembre.Size = New System.Drawing.Size(304, 17)
        Me.chkConditionMembre.TabIndex = 7
        Me.chkConditionMembre.Text = "Membre d'au moins un des groupes sélectionnés"
        Me.ToolTip.SetToolTip(Me.chkConditionMembre, "En ne cochant pas cette case, vous ne verrez que les" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "personnes qui sont membres exactement des groupes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "choisis, pas un de plus et pas un de moins.")
        Me.chkConditionMembre.UseVisualStyleBackColor = True
        '
        'cboGroupe
        '
        Appearance43.BackColor = System.Drawing.Color.White
        Appearance43.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboGroupe.Appearance = Appearance43
        Me.cboGroupe.BackColor = System.Drawing.Color.White
        DropDownEditorButton1.Control = Me.grdComboGroupe
        Me.cboGroupe.ButtonsRight.Add(DropDownEditorButton1)
        Me.cboGroupe.Location = New System.Drawing.Point(210, 12)
        Me.cboGroupe.Name = "cboGroupe"
        Me.cboGroupe.ReadOnly = True
        Me.cboGroupe.Size = New System.Drawing.Size(320, 22)
        Me.cboGroupe.TabIndex = 5
        Me.ToolTip.SetToolTip(Me.cboGroupe, "Sélection du (des) groupe(s)")
        '
        'cmdMembreImprimer
        '
        Me.cmdMembreImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdMembreImprimer.Location = New System.Drawing.Point(544, 161)
        Me.cmdMembreImprimer.Name = "cmdMembreImprimer"
        Me.cmdMembreImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdMembreImprimer.TabIndex = 4
        '
        'lblTitreMembre
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreMembre.Appearance = Appearance8
        Me.lblTitreMembre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMembre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMembre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreMembre.Name = "lblTitreMembre"
        Me.lblTitreMembre.Size = New System.Drawing.Size(209, 24)
        Me.lblTitreMembre.TabIndex = 0
        Me.lblTitreMembre.Text = "Membres du groupe"
        '
        'BoutonsMembre
        '
        Me.BoutonsMembre.Ajout = True
        Me.BoutonsMembre.AjoutEnabled = True
        Me.BoutonsMembre.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsMembre.Cancel = False
        Me.BoutonsMembre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsMembre.Location = New System.Drawing.Point(544, 59)
        Me.BoutonsMembre.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsMembre.Modification = False
        Me.BoutonsMembre.ModificationEnabled = True
        Me.BoutonsMembre.Name = "BoutonsMembre"
        Me.BoutonsMembre.Size = New System.Drawing.Size(78, 62)
        Me.BoutonsMembre.Suppression = True
        Me.BoutonsMembre.SuppressionEnabled = True
        Me.BoutonsMembre.TabIndex = 3
        Me.BoutonsMembre.TextAjouter = "Ajouter"
        Me.BoutonsMembre.TextAnnuler = "Annuler"
        Me.BoutonsMembre.TextModifier = "Modifier"
        Me.BoutonsMembre.TextSupprimer = "Supprimer"
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAjoutPanier = False
        Me.grdHote.AfficheAucuneDonnee = False
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = False
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = False
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = False
        Me.grdHote.AfficheRecherche = False
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance9
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(10, 66)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucune
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHote.Size = New System.Drawing.Size(520, 380)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 2
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageSansGroupe
        '
        Me.tabPageSansGroupe.Controls.Add(Me.lblTitreSansGroupe)
        Me.tabPageSansGroupe.Controls.Add(Me.grdHoteSansGroupe)
        Me.tabPageSansGroupe.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSansGroupe.Name = "tabPageSansGroupe"
        Me.tabPageSansGroupe.Size = New System.Drawing.Size(638, 455)
        '
        'lblTitreSansGroupe
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Appearance10.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreSansGroupe.Appearance = Appearance10
        Me.lblTitreSansGroupe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSansGroupe.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSansGroupe.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreSansGroupe.Name = "lblTitreSansGroupe"
        Me.lblTitreSansGroupe.Size = New System.Drawing.Size(477, 24)
        Me.lblTitreSansGroupe.TabIndex = 0
        Me.lblTitreSansGroupe.Text = "Hôtes n'appartenant à aucun groupe"
        '
        'grdHoteSansGroupe
        '
        Me.grdHoteSansGroupe.ActiveCell = Nothing
        Me.grdHoteSansGroupe.ActiveRow = Nothing
        Me.grdHoteSansGroupe.AfficheAjoutPanier = False
        Me.grdHoteSansGroupe.AfficheAucuneDonnee = False
        Me.grdHoteSansGroupe.AfficheExpand = False
        Me.grdHoteSansGroupe.AfficheExportExcel = False
        Me.grdHoteSansGroupe.AfficheExportMail = False
        Me.grdHoteSansGroupe.AfficheImprimer = True
        Me.grdHoteSansGroupe.AfficheLigneActive = False
        Me.grdHoteSansGroupe.AfficheNbLigne = True
        Me.grdHoteSansGroupe.AfficheNbSelect = False
        Me.grdHoteSansGroupe.AfficheRecherche = False
        Me.grdHoteSansGroupe.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHoteSansGroupe.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHoteSansGroupe.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteSansGroupe.BackColor = System.Drawing.SystemColors.Control
        Me.grdHoteSansGroupe.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHoteSansGroupe.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHoteSansGroupe.ColonneSelect = Nothing
        Me.grdHoteSansGroupe.ColToSearch = Nothing
        Me.grdHoteSansGroupe.ColumnsSortedByValue = CType(resources.GetObject("grdHoteSansGroupe.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteSansGroupe.CreationFilter = Nothing
        Me.grdHoteSansGroupe.DataErrorCellAppearance = Appearance1
        Me.grdHoteSansGroupe.DataSource = Nothing
        Me.grdHoteSansGroupe.DefaultRowHeight = -1
        Me.grdHoteSansGroupe.ExpandDetail = True
        Me.grdHoteSansGroupe.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHoteSansGroupe.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHoteSansGroupe.LigneActive = 0
        Me.grdHoteSansGroupe.Location = New System.Drawing.Point(10, 44)
        Me.grdHoteSansGroupe.MarqueeText = ""
        Me.grdHoteSansGroupe.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdHoteSansGroupe.ModeExpand = VELRELIA.ControlsLook.ModeExpand.EnBloc
        Me.grdHoteSansGroupe.Name = "grdHoteSansGroupe"
        Me.grdHoteSansGroupe.NbSelect = 0
        Me.grdHoteSansGroupe.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteSansGroupe.RowSelectorWidth = 0
        Me.grdHoteSansGroupe.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHoteSansGroupe.RowSpacingBefore = -1
        Me.grdHoteSansGroupe.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteSansGroupe.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteSansGroupe.Size = New System.Drawing.Size(520, 402)
        Me.grdHoteSansGroupe.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteSansGroupe.TabIndex = 1
        Me.grdHoteSansGroupe.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteSansGroupe.ToolTipText = ""
        Me.grdHoteSansGroupe.UnSelectRow = True
        Me.grdHoteSansGroupe.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabGroupe
        '
        Appearance6.FontData.BoldAsString = "True"
        Me.tabGroupe.ActiveTabAppearance = Appearance6
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabGroupe.Appearance = Appearance16
        Me.tabGroupe.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabGroupe.ClientAreaAppearance = Appearance17
        Me.tabGroupe.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabGroupe.Controls.Add(Me.tabPageMembre)
        Me.tabGroupe.Controls.Add(Me.tabPageGroupe)
        Me.tabGroupe.Controls.Add(Me.tabPageSansGroupe)
        Me.tabGroupe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabGroupe.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabGroupe.Location = New System.Drawing.Point(0, 0)
        Me.tabGroupe.MinTabWidth = 120
        Me.tabGroupe.Name = "tabGroupe"
        Appearance18.BackColor = System.Drawing.Color.White
        Appearance18.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance18.FontData.BoldAsString = "True"
        Appearance18.FontData.Name = "Trebuchet MS"
        Appearance18.FontData.SizeInPoints = 10.0!
        Me.tabGroupe.SelectedTabAppearance = Appearance18
        Me.tabGroupe.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabGroupe.Size = New System.Drawing.Size(642, 491)
        Me.tabGroupe.TabIndex = 1
        UltraTab1.Key = "Groupes"
        UltraTab1.TabPage = Me.tabPageGroupe
        UltraTab1.Text = "Groupes"
        UltraTab2.Key = "Membres"
        UltraTab2.TabPage = Me.tabPageMembre
        UltraTab2.Text = "Membres"
        UltraTab3.Key = "SansGroupe"
        UltraTab3.TabPage = Me.tabPageSansGroupe
        UltraTab3.Text = "Hotes sans Groupe"
        Me.tabGroupe.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabGroupe.TabSize = New System.Drawing.Size(0, 30)
        Me.tabGroupe.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(638, 455)
        '
        'frmGroupe
        '
        Me.ClientSize = New System.Drawing.Size(650, 520)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(650, 520)
        Me.Name = "frmGroupe"
        Me.Text = "Gestion des groupes"
        Me.pnlForm.ResumeLayout(False)
        CType(Me.grdComboGroupe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageGroupe.ResumeLayout(False)
        Me.tabPageMembre.ResumeLayout(False)
        Me.tabPageMembre.PerformLayout()
        CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSansGroupe.ResumeLayout(False)
        CType(Me.tabGroupe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGroupe.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdMembreImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents tabPageSansGroupe As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreSansGroupe As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdHoteSansGroupe As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tabGroupe As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageMembre As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageGroupe As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreGroupe As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdGroupe As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdGroupeImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents BoutonsGroupe As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreMembre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsMembre As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboGroupe As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents grdComboGroupe As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents chkConditionMembre As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
