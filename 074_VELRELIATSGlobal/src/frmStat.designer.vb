<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStat
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        resources = New System.ComponentModel.ComponentResourceManager(GetType(frmStat))
        Appearance7 = New Infragistics.Win.Appearance
        Appearance12 = New Infragistics.Win.Appearance
        Appearance11 = New Infragistics.Win.Appearance
        Appearance9 = New Infragistics.Win.Appearance
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        ValueListItem2 = New Infragistics.Win.ValueListItem
        Appearance1 = New Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Appearance3 = New Infragistics.Win.Appearance
        Appearance4 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        UltraTab14 = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        UltraTab15 = New Infragistics.Win.UltraWinTabControl.UltraTab
        Appearance5 = New Infragistics.Win.Appearance
        Me.tabPageBilan = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpBilan = New System.Windows.Forms.GroupBox
        Me.optBilan = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grpFiltreBilan = New System.Windows.Forms.GroupBox
        Me.filtreBilan = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdImprimerBilan = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdAppliquerBilan = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grdBilan = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreBilan = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageVentilation = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpFiltreVentilation = New System.Windows.Forms.GroupBox
        Me.filtreVentilation = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cboHote = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboEtabVentilation = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cmdImprimerVentilation = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdAppliquerVentilation = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.chkFicheCache = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grdVentilation = New VELRELIA.ControlsLook.TS_Grid
        Me.grpHotes = New System.Windows.Forms.GroupBox
        Me.optVentilation = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblTitreVentilation = New Infragistics.Win.Misc.UltraLabel
        Me.chkFicheBloque = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.tabStat = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cmdListeHote = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        Me.tabPageBilan.SuspendLayout()
        Me.grpBilan.SuspendLayout()
        CType(Me.optBilan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFiltreBilan.SuspendLayout()
        Me.tabPageVentilation.SuspendLayout()
        Me.grpFiltreVentilation.SuspendLayout()
        CType(Me.cboHote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHotes.SuspendLayout()
        CType(Me.optVentilation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabStat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStat.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabStat)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 581)
        Me.pnlForm.Controls.SetChildIndex(Me.tabStat, 0)
        '
        'tabPageBilan
        '
        Me.tabPageBilan.Controls.Add(Me.grpBilan)
        Me.tabPageBilan.Controls.Add(Me.grpFiltreBilan)
        Me.tabPageBilan.Controls.Add(Me.cmdImprimerBilan)
        Me.tabPageBilan.Controls.Add(Me.cmdAppliquerBilan)
        Me.tabPageBilan.Controls.Add(Me.grdBilan)
        Me.tabPageBilan.Controls.Add(Me.lblTitreBilan)
        Me.tabPageBilan.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageBilan.Name = "tabPageBilan"
        Me.tabPageBilan.Size = New System.Drawing.Size(1002, 545)
        '
        'grpBilan
        '
        Me.grpBilan.BackColor = System.Drawing.Color.Transparent
        Me.grpBilan.Controls.Add(Me.optBilan)
        Me.grpBilan.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBilan.Location = New System.Drawing.Point(9, 40)
        Me.grpBilan.Name = "grpBilan"
        Me.grpBilan.Size = New System.Drawing.Size(297, 84)
        Me.grpBilan.TabIndex = 1
        Me.grpBilan.TabStop = False
        Me.grpBilan.Text = "Bilan"
        '
        'optBilan
        '
        Me.optBilan.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optBilan.CheckedIndex = 0
        ValueListItem1.DataValue = "Hote"
        ValueListItem1.DisplayText = "Récapitulatif des hôtes"
        ValueListItem3.DataValue = "DivisionNiveau"
        ValueListItem3.DisplayText = "Répartition des divisions par niveau"
        ValueListItem4.DataValue = "HoteDivision"
        ValueListItem4.DisplayText = "Total hôtes par division"
        Me.optBilan.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem3, ValueListItem4})
        Me.optBilan.ItemSpacingVertical = 5
        Me.optBilan.Location = New System.Drawing.Point(12, 18)
        Me.optBilan.Name = "optBilan"
        Me.optBilan.Size = New System.Drawing.Size(264, 65)
        Me.optBilan.TabIndex = 1
        Me.optBilan.Text = "Récapitulatif des hôtes"
        '
        'grpFiltreBilan
        '
        Me.grpFiltreBilan.BackColor = System.Drawing.Color.Transparent
        Me.grpFiltreBilan.Controls.Add(Me.filtreBilan)
        Me.grpFiltreBilan.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFiltreBilan.Location = New System.Drawing.Point(312, 40)
        Me.grpFiltreBilan.Name = "grpFiltreBilan"
        Me.grpFiltreBilan.Size = New System.Drawing.Size(93, 84)
        Me.grpFiltreBilan.TabIndex = 11
        Me.grpFiltreBilan.TabStop = False
        Me.grpFiltreBilan.Text = "Sélection"
        '
        'filtreBilan
        '
        Me.filtreBilan.Appli = VELRELIA.Global.Appli.TS
        Me.filtreBilan.BackColor = System.Drawing.Color.Transparent
        Me.filtreBilan.Checked = False
        Me.filtreBilan.Detail = False
        Me.filtreBilan.Etab_Id = 0
        Me.filtreBilan.FicheBloque = False
        Me.filtreBilan.FicheCache = False
        Me.filtreBilan.FicheSupprime = False
        Me.filtreBilan.Fichier = Nothing
        Me.filtreBilan.FiltreFicheBloque = False
        Me.filtreBilan.FiltreFicheCache = False
        Me.filtreBilan.FiltreFicheSupprime = False
        Me.filtreBilan.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filtreBilan.ForeColor = System.Drawing.Color.Black
        Me.filtreBilan.Location = New System.Drawing.Point(9, 23)
        Me.filtreBilan.Name = "filtreBilan"
        Me.filtreBilan.Size = New System.Drawing.Size(75, 57)
        Me.filtreBilan.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filtreBilan.TabIndex = 1
        Me.filtreBilan.WhereValue = ""
        '
        'cmdImprimerBilan
        '
        Me.cmdImprimerBilan.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerBilan.Location = New System.Drawing.Point(912, 91)
        Me.cmdImprimerBilan.Name = "cmdImprimerBilan"
        Me.cmdImprimerBilan.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimerBilan.TabIndex = 3
        '
        'cmdAppliquerBilan
        '
        Me.cmdAppliquerBilan.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerBilan.Location = New System.Drawing.Point(8, 123)
        Me.cmdAppliquerBilan.Name = "cmdAppliquerBilan"
        Me.cmdAppliquerBilan.SetText = "Visualiser"
        Me.cmdAppliquerBilan.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquerBilan.TabIndex = 2
        '
        'grdBilan
        '
        Me.grdBilan.ActiveCell = Nothing
        Me.grdBilan.ActiveRow = Nothing
        Me.grdBilan.AfficheAucuneDonnee = True
        Me.grdBilan.AfficheExpand = False
        Me.grdBilan.AfficheExportExcel = False
        Me.grdBilan.AfficheExportMail = False
        Me.grdBilan.AfficheImprimer = False
        Me.grdBilan.AfficheLigneActive = False
        Me.grdBilan.AfficheNbLigne = False
        Me.grdBilan.AfficheNbSelect = False
        Me.grdBilan.AfficheRecherche = False
        Me.grdBilan.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdBilan.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdBilan.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBilan.BackColor = System.Drawing.SystemColors.Control
        Me.grdBilan.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBilan.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdBilan.ColonneSelect = Nothing
        Me.grdBilan.ColToSearch = Nothing
        Me.grdBilan.ColumnsSortedByValue = CType(resources.GetObject("grdBilan.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBilan.CreationFilter = Nothing
        Me.grdBilan.DataErrorCellAppearance = Appearance7
        Me.grdBilan.DataSource = Nothing
        Me.grdBilan.DefaultRowHeight = -1
        Me.grdBilan.ExpandDetail = True
        Me.grdBilan.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBilan.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdBilan.LigneActive = CType(0, Long)
        Me.grdBilan.Location = New System.Drawing.Point(9, 130)
        Me.grdBilan.MarqueeText = ""
        Me.grdBilan.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Non
        Me.grdBilan.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Multiple
        Me.grdBilan.Name = "grdBilan"
        Me.grdBilan.NbSelect = CType(0, Long)
        Me.grdBilan.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdBilan.RowSelectorWidth = 0
        Me.grdBilan.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBilan.RowSpacingBefore = -1
        Me.grdBilan.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBilan.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdBilan.Size = New System.Drawing.Size(981, 409)
        Me.grdBilan.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBilan.TabIndex = 4
        Me.grdBilan.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBilan.ToolTipText = ""
        Me.grdBilan.UnSelectRow = True
        Me.grdBilan.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreBilan
        '
        Me.lblTitreBilan.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBilan.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreBilan.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBilan.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreBilan.Name = "lblTitreBilan"
        Me.lblTitreBilan.Size = New System.Drawing.Size(243, 24)
        Me.lblTitreBilan.TabIndex = 0
        Me.lblTitreBilan.Text = "Bilan"
        '
        'tabPageVentilation
        '
        Me.tabPageVentilation.Controls.Add(Me.cmdListeHote)
        Me.tabPageVentilation.Controls.Add(Me.grpFiltreVentilation)
        Me.tabPageVentilation.Controls.Add(Me.cboHote)
        Me.tabPageVentilation.Controls.Add(Me.cboEtabVentilation)
        Me.tabPageVentilation.Controls.Add(Me.cmdImprimerVentilation)
        Me.tabPageVentilation.Controls.Add(Me.cmdAppliquerVentilation)
        Me.tabPageVentilation.Controls.Add(Me.chkFicheCache)
        Me.tabPageVentilation.Controls.Add(Me.grdVentilation)
        Me.tabPageVentilation.Controls.Add(Me.grpHotes)
        Me.tabPageVentilation.Controls.Add(Me.lblTitreVentilation)
        Me.tabPageVentilation.Controls.Add(Me.chkFicheBloque)
        Me.tabPageVentilation.Location = New System.Drawing.Point(2, 34)
        Me.tabPageVentilation.Name = "tabPageVentilation"
        Me.tabPageVentilation.Size = New System.Drawing.Size(1002, 545)
        '
        'grpFiltreVentilation
        '
        Me.grpFiltreVentilation.BackColor = System.Drawing.Color.Transparent
        Me.grpFiltreVentilation.Controls.Add(Me.filtreVentilation)
        Me.grpFiltreVentilation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFiltreVentilation.Location = New System.Drawing.Point(648, 45)
        Me.grpFiltreVentilation.Name = "grpFiltreVentilation"
        Me.grpFiltreVentilation.Size = New System.Drawing.Size(93, 92)
        Me.grpFiltreVentilation.TabIndex = 10
        Me.grpFiltreVentilation.TabStop = False
        Me.grpFiltreVentilation.Text = "Sélection"
        '
        'filtreVentilation
        '
        Me.filtreVentilation.Appli = VELRELIA.Global.Appli.TS
        Me.filtreVentilation.BackColor = System.Drawing.Color.Transparent
        Me.filtreVentilation.Checked = False
        Me.filtreVentilation.Detail = False
        Me.filtreVentilation.Etab_Id = 0
        Me.filtreVentilation.FicheBloque = False
        Me.filtreVentilation.FicheCache = False
        Me.filtreVentilation.FicheSupprime = False
        Me.filtreVentilation.Fichier = Nothing
        Me.filtreVentilation.FiltreFicheBloque = False
        Me.filtreVentilation.FiltreFicheCache = False
        Me.filtreVentilation.FiltreFicheSupprime = False
        Me.filtreVentilation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filtreVentilation.ForeColor = System.Drawing.Color.Black
        Me.filtreVentilation.Location = New System.Drawing.Point(9, 23)
        Me.filtreVentilation.Name = "filtreVentilation"
        Me.filtreVentilation.Size = New System.Drawing.Size(75, 57)
        Me.filtreVentilation.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filtreVentilation.TabIndex = 1
        Me.filtreVentilation.WhereValue = ""
        '
        'cboHote
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboHote.Appearance = Appearance12
        Me.cboHote.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboHote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHote.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboHote.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboHote.Location = New System.Drawing.Point(66, 40)
        Me.cboHote.Name = "cboHote"
        Me.cboHote.Size = New System.Drawing.Size(182, 23)
        Me.cboHote.TabIndex = 2
        '
        'cboEtabVentilation
        '
        Me.cboEtabVentilation.ActiveRow = Nothing
        Me.cboEtabVentilation.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabVentilation.ConfigCommune = False
        Me.cboEtabVentilation.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabVentilation.Location = New System.Drawing.Point(153, 11)
        Me.cboEtabVentilation.Name = "cboEtabVentilation"
        Me.cboEtabVentilation.SelectedRow = Nothing
        Me.cboEtabVentilation.Size = New System.Drawing.Size(259, 23)
        Me.cboEtabVentilation.TabIndex = 1
        Me.cboEtabVentilation.ToujoursVisible = False
        Me.cboEtabVentilation.Value = Nothing
        '
        'cmdImprimerVentilation
        '
        Me.cmdImprimerVentilation.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerVentilation.Location = New System.Drawing.Point(912, 138)
        Me.cmdImprimerVentilation.Name = "cmdImprimerVentilation"
        Me.cmdImprimerVentilation.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimerVentilation.TabIndex = 7
        '
        'cmdAppliquerVentilation
        '
        Me.cmdAppliquerVentilation.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerVentilation.Location = New System.Drawing.Point(8, 138)
        Me.cmdAppliquerVentilation.Name = "cmdAppliquerVentilation"
        Me.cmdAppliquerVentilation.SetText = "Visualiser"
        Me.cmdAppliquerVentilation.Size = New System.Drawing.Size(78, 34)
        Me.cmdAppliquerVentilation.TabIndex = 6
        '
        'chkFicheCache
        '
        Appearance11.FontData.BoldAsString = "False"
        Appearance11.FontData.Name = "Verdana"
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkFicheCache.Appearance = Appearance11
        Me.chkFicheCache.BackColor = System.Drawing.Color.Transparent
        Me.chkFicheCache.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFicheCache.Location = New System.Drawing.Point(466, 51)
        Me.chkFicheCache.Name = "chkFicheCache"
        Me.chkFicheCache.Size = New System.Drawing.Size(176, 16)
        Me.chkFicheCache.TabIndex = 4
        Me.chkFicheCache.Text = "Inclure les fiches cachées"
        '
        'grdVentilation
        '
        Me.grdVentilation.ActiveCell = Nothing
        Me.grdVentilation.ActiveRow = Nothing
        Me.grdVentilation.AfficheAucuneDonnee = True
        Me.grdVentilation.AfficheExpand = False
        Me.grdVentilation.AfficheExportExcel = False
        Me.grdVentilation.AfficheExportMail = False
        Me.grdVentilation.AfficheImprimer = False
        Me.grdVentilation.AfficheLigneActive = False
        Me.grdVentilation.AfficheNbLigne = False
        Me.grdVentilation.AfficheNbSelect = False
        Me.grdVentilation.AfficheRecherche = False
        Me.grdVentilation.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdVentilation.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdVentilation.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdVentilation.BackColor = System.Drawing.SystemColors.Control
        Me.grdVentilation.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdVentilation.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.grdVentilation.ColonneSelect = Nothing
        Me.grdVentilation.ColToSearch = Nothing
        Me.grdVentilation.ColumnsSortedByValue = CType(resources.GetObject("grdVentilation.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdVentilation.CreationFilter = Nothing
        Me.grdVentilation.DataErrorCellAppearance = Appearance9
        Me.grdVentilation.DataSource = Nothing
        Me.grdVentilation.DefaultRowHeight = -1
        Me.grdVentilation.ExpandDetail = True
        Me.grdVentilation.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdVentilation.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdVentilation.LigneActive = CType(0, Long)
        Me.grdVentilation.Location = New System.Drawing.Point(9, 145)
        Me.grdVentilation.MarqueeText = ""
        Me.grdVentilation.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ColonneEditable
        Me.grdVentilation.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Multiple
        Me.grdVentilation.Name = "grdVentilation"
        Me.grdVentilation.NbSelect = CType(0, Long)
        Me.grdVentilation.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdVentilation.RowSelectorWidth = 0
        Me.grdVentilation.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdVentilation.RowSpacingBefore = -1
        Me.grdVentilation.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdVentilation.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdVentilation.Size = New System.Drawing.Size(892, 394)
        Me.grdVentilation.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdVentilation.TabIndex = 8
        Me.grdVentilation.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdVentilation.ToolTipText = ""
        Me.grdVentilation.UnSelectRow = True
        Me.grdVentilation.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpHotes
        '
        Me.grpHotes.BackColor = System.Drawing.Color.Transparent
        Me.grpHotes.Controls.Add(Me.optVentilation)
        Me.grpHotes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHotes.Location = New System.Drawing.Point(9, 45)
        Me.grpHotes.Name = "grpHotes"
        Me.grpHotes.Size = New System.Drawing.Size(451, 92)
        Me.grpHotes.TabIndex = 3
        Me.grpHotes.TabStop = False
        Me.grpHotes.Text = "Hôtes :"
        '
        'optVentilation
        '
        Me.optVentilation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optVentilation.CheckedIndex = 0
        ValueListItem5.DataValue = "NiveauQualite"
        ValueListItem5.DisplayText = "Niveau / Qualité"
        ValueListItem6.DataValue = "DivisionQualite"
        ValueListItem6.DisplayText = "Division / Qualité"
        ValueListItem7.DataValue = "ModeQualite"
        ValueListItem7.DisplayText = "Mode / Qualité"
        ValueListItem8.DataValue = "QualiteTarifSelf"
        ValueListItem8.DisplayText = "Qualité / Tarif (Self)"
        ValueListItem9.DataValue = "ModeTarifSelf"
        ValueListItem9.DisplayText = "Mode / Tarif (Self)"
        ValueListItem10.DataValue = "QualitePlageSelf"
        ValueListItem10.DisplayText = "Qualité / Plage (Self)"
        ValueListItem2.DataValue = "ModePlageSelf"
        ValueListItem2.DisplayText = "Mode / Plage (Self)"
        Me.optVentilation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem2})
        Me.optVentilation.ItemSpacingHorizontal = 20
        Me.optVentilation.ItemSpacingVertical = 5
        Me.optVentilation.Location = New System.Drawing.Point(10, 19)
        Me.optVentilation.Name = "optVentilation"
        Me.optVentilation.Size = New System.Drawing.Size(432, 64)
        Me.optVentilation.TabIndex = 1
        Me.optVentilation.Text = "Niveau / Qualité"
        '
        'lblTitreVentilation
        '
        Me.lblTitreVentilation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreVentilation.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreVentilation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreVentilation.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreVentilation.Name = "lblTitreVentilation"
        Me.lblTitreVentilation.Size = New System.Drawing.Size(243, 24)
        Me.lblTitreVentilation.TabIndex = 0
        Me.lblTitreVentilation.Text = "Ventilations"
        '
        'chkFicheBloque
        '
        Appearance1.FontData.BoldAsString = "False"
        Appearance1.FontData.Name = "Verdana"
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkFicheBloque.Appearance = Appearance1
        Me.chkFicheBloque.BackColor = System.Drawing.Color.Transparent
        Me.chkFicheBloque.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFicheBloque.Location = New System.Drawing.Point(466, 72)
        Me.chkFicheBloque.Name = "chkFicheBloque"
        Me.chkFicheBloque.Size = New System.Drawing.Size(176, 16)
        Me.chkFicheBloque.TabIndex = 5
        Me.chkFicheBloque.Text = "Inclure les fiches bloquées"
        '
        'tabStat
        '
        Appearance2.FontData.BoldAsString = "True"
        Me.tabStat.ActiveTabAppearance = Appearance2
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabStat.Appearance = Appearance3
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabStat.ClientAreaAppearance = Appearance4
        Me.tabStat.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabStat.Controls.Add(Me.tabPageBilan)
        Me.tabStat.Controls.Add(Me.tabPageVentilation)
        Me.tabStat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabStat.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabStat.Location = New System.Drawing.Point(0, 0)
        Me.tabStat.MinTabWidth = 120
        Me.tabStat.Name = "tabStat"
        Appearance6.BackColor = System.Drawing.Color.White
        Appearance6.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance6.FontData.BoldAsString = "True"
        Appearance6.FontData.Name = "Trebuchet MS"
        Appearance6.FontData.SizeInPoints = 10.0!
        Me.tabStat.SelectedTabAppearance = Appearance6
        Me.tabStat.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabStat.Size = New System.Drawing.Size(1006, 581)
        Me.tabStat.TabIndex = 1
        UltraTab14.Key = "Bilan"
        UltraTab14.TabPage = Me.tabPageBilan
        UltraTab14.Text = "Bilan"
        UltraTab15.Key = "Ventilation"
        UltraTab15.TabPage = Me.tabPageVentilation
        UltraTab15.Text = "Ventilations"
        Me.tabStat.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab14, UltraTab15})
        Me.tabStat.TabSize = New System.Drawing.Size(0, 30)
        Me.tabStat.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1002, 545)
        '
        'cmdListeHote
        '
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        Me.cmdListeHote.Appearance = Appearance5
        Me.cmdListeHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdListeHote.Location = New System.Drawing.Point(912, 274)
        Me.cmdListeHote.Name = "cmdListeHote"
        Me.cmdListeHote.Size = New System.Drawing.Size(78, 33)
        Me.cmdListeHote.TabIndex = 22
        Me.cmdListeHote.Text = "Liste hôtes"
        '
        'frmStat
        '
        Me.ClientSize = New System.Drawing.Size(1014, 610)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmStat"
        Me.Text = "Statistiques"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageBilan.ResumeLayout(False)
        Me.grpBilan.ResumeLayout(False)
        CType(Me.optBilan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFiltreBilan.ResumeLayout(False)
        Me.tabPageVentilation.ResumeLayout(False)
        Me.tabPageVentilation.PerformLayout()
        Me.grpFiltreVentilation.ResumeLayout(False)
        CType(Me.cboHote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHotes.ResumeLayout(False)
        CType(Me.optVentilation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabStat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboHote As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEtabVentilation As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cmdAppliquerBilan As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents cmdAppliquerVentilation As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents cmdImprimerBilan As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdImprimerVentilation As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grdVentilation As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpHotes As System.Windows.Forms.GroupBox
    Friend WithEvents optVentilation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents lblTitreVentilation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabStat As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents tabPageVentilation As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkFicheCache As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFicheBloque As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tabPageBilan As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdBilan As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpBilan As System.Windows.Forms.GroupBox
    Friend WithEvents optBilan As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreBilan As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents filtreVentilation As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpFiltreVentilation As System.Windows.Forms.GroupBox
    Friend WithEvents grpFiltreBilan As System.Windows.Forms.GroupBox
    Friend WithEvents filtreBilan As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdListeHote As Infragistics.Win.Misc.UltraButton
End Class
