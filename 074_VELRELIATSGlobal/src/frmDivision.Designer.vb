<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDivision
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDivision))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageNiveau = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreNiveau = New System.Windows.Forms.Label
        Me.BoutonsNiveau = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdNiveau = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageDivision = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdChangerNiveau = New Infragistics.Win.Misc.UltraButton
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdChangerEtab = New Infragistics.Win.Misc.UltraButton
        Me.cmdListeHote = New Infragistics.Win.Misc.UltraButton
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.BoutonsDivision = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdDivision = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.tabPageCategorie = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grdCategorie = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsCategorie = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreCategorie = New System.Windows.Forms.Label
        Me.tabDivision = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkShowComment = New System.Windows.Forms.CheckBox
        Me.pnlForm.SuspendLayout()
        Me.tabPageNiveau.SuspendLayout()
        Me.tabPageDivision.SuspendLayout()
        Me.tabPageCategorie.SuspendLayout()
        CType(Me.tabDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDivision.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabDivision)
        Me.pnlForm.Size = New System.Drawing.Size(632, 561)
        Me.pnlForm.Controls.SetChildIndex(Me.tabDivision, 0)
        '
        'tabPageNiveau
        '
        Me.tabPageNiveau.Controls.Add(Me.lblTitreNiveau)
        Me.tabPageNiveau.Controls.Add(Me.BoutonsNiveau)
        Me.tabPageNiveau.Controls.Add(Me.grdNiveau)
        Me.tabPageNiveau.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageNiveau.Name = "tabPageNiveau"
        Me.tabPageNiveau.Size = New System.Drawing.Size(628, 525)
        '
        'lblTitreNiveau
        '
        Me.lblTitreNiveau.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreNiveau.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreNiveau.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNiveau.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreNiveau.Name = "lblTitreNiveau"
        Me.lblTitreNiveau.Size = New System.Drawing.Size(258, 24)
        Me.lblTitreNiveau.TabIndex = 0
        Me.lblTitreNiveau.Text = "Déclaration des niveaux"
        '
        'BoutonsNiveau
        '
        Me.BoutonsNiveau.Ajout = False
        Me.BoutonsNiveau.AjoutEnabled = True
        Me.BoutonsNiveau.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsNiveau.Cancel = False
        Me.BoutonsNiveau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsNiveau.Location = New System.Drawing.Point(343, 49)
        Me.BoutonsNiveau.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsNiveau.Modification = True
        Me.BoutonsNiveau.ModificationEnabled = True
        Me.BoutonsNiveau.Name = "BoutonsNiveau"
        Me.BoutonsNiveau.Size = New System.Drawing.Size(84, 104)
        Me.BoutonsNiveau.Suppression = False
        Me.BoutonsNiveau.SuppressionEnabled = True
        Me.BoutonsNiveau.TabIndex = 2
        Me.BoutonsNiveau.TextAjouter = "Ajouter"
        Me.BoutonsNiveau.TextAnnuler = "Annuler"
        Me.BoutonsNiveau.TextModifier = "Modifier"
        Me.BoutonsNiveau.TextSupprimer = "Supprimer"
        '
        'grdNiveau
        '
        Me.grdNiveau.ActiveCell = Nothing
        Me.grdNiveau.ActiveRow = Nothing
        Me.grdNiveau.AfficheAucuneDonnee = False
        Me.grdNiveau.AfficheExpand = False
        Me.grdNiveau.AfficheExportExcel = False
        Me.grdNiveau.AfficheExportMail = False
        Me.grdNiveau.AfficheImprimer = True
        Me.grdNiveau.AfficheLigneActive = False
        Me.grdNiveau.AfficheNbLigne = True
        Me.grdNiveau.AfficheNbSelect = False
        Me.grdNiveau.AfficheRecherche = False
        Me.grdNiveau.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdNiveau.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdNiveau.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdNiveau.BackColor = System.Drawing.SystemColors.Control
        Me.grdNiveau.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdNiveau.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdNiveau.ColonneSelect = Nothing
        Me.grdNiveau.ColToSearch = Nothing
        Me.grdNiveau.ColumnsSortedByValue = CType(resources.GetObject("grdNiveau.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdNiveau.CreationFilter = Nothing
        Me.grdNiveau.DataErrorCellAppearance = Appearance4
        Me.grdNiveau.DataSource = Nothing
        Me.grdNiveau.DefaultRowHeight = -1
        Me.grdNiveau.ExpandDetail = True
        Me.grdNiveau.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdNiveau.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdNiveau.LigneActive = 0
        Me.grdNiveau.Location = New System.Drawing.Point(15, 56)
        Me.grdNiveau.MarqueeText = ""
        Me.grdNiveau.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdNiveau.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdNiveau.Name = "grdNiveau"
        Me.grdNiveau.NbSelect = 0
        Me.grdNiveau.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdNiveau.RowSelectorWidth = 0
        Me.grdNiveau.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdNiveau.RowSpacingBefore = -1
        Me.grdNiveau.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdNiveau.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdNiveau.Size = New System.Drawing.Size(317, 366)
        Me.grdNiveau.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdNiveau.TabIndex = 1
        Me.grdNiveau.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdNiveau.ToolTipText = ""
        Me.grdNiveau.UnSelectRow = True
        Me.grdNiveau.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageDivision
        '
        Me.tabPageDivision.Controls.Add(Me.chkShowComment)
        Me.tabPageDivision.Controls.Add(Me.cmdChangerNiveau)
        Me.tabPageDivision.Controls.Add(Me.cmdImprimer)
        Me.tabPageDivision.Controls.Add(Me.cmdChangerEtab)
        Me.tabPageDivision.Controls.Add(Me.cmdListeHote)
        Me.tabPageDivision.Controls.Add(Me.cboEtab)
        Me.tabPageDivision.Controls.Add(Me.BoutonsDivision)
        Me.tabPageDivision.Controls.Add(Me.grdDivision)
        Me.tabPageDivision.Controls.Add(Me.lblTitre)
        Me.tabPageDivision.Location = New System.Drawing.Point(2, 34)
        Me.tabPageDivision.Name = "tabPageDivision"
        Me.tabPageDivision.Size = New System.Drawing.Size(628, 525)
        '
        'cmdChangerNiveau
        '
        Me.cmdChangerNiveau.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChangerNiveau.Location = New System.Drawing.Point(537, 359)
        Me.cmdChangerNiveau.Name = "cmdChangerNiveau"
        Me.cmdChangerNiveau.Size = New System.Drawing.Size(78, 33)
        Me.cmdChangerNiveau.TabIndex = 7
        Me.cmdChangerNiveau.Text = "Attribuer des niveaux"
        Me.ToolTip.SetToolTip(Me.cmdChangerNiveau, "Attribuer un niveau à plusieurs divisions en une opération")
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(537, 167)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimer.TabIndex = 4
        '
        'cmdChangerEtab
        '
        Me.cmdChangerEtab.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChangerEtab.Location = New System.Drawing.Point(537, 308)
        Me.cmdChangerEtab.Name = "cmdChangerEtab"
        Me.cmdChangerEtab.Size = New System.Drawing.Size(78, 33)
        Me.cmdChangerEtab.TabIndex = 6
        Me.cmdChangerEtab.Text = "Déplacer la division"
        Me.ToolTip.SetToolTip(Me.cmdChangerEtab, "déplacer la division sélectionnée vers un autre Établissement")
        '
        'cmdListeHote
        '
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        Me.cmdListeHote.Appearance = Appearance5
        Me.cmdListeHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdListeHote.Location = New System.Drawing.Point(537, 257)
        Me.cmdListeHote.Name = "cmdListeHote"
        Me.cmdListeHote.Size = New System.Drawing.Size(78, 33)
        Me.cmdListeHote.TabIndex = 5
        Me.cmdListeHote.Text = "Liste Élèves"
        Me.ToolTip.SetToolTip(Me.cmdListeHote, "Affiche la liste des Élèves de la division sélectionnée")
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(263, 11)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(259, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'BoutonsDivision
        '
        Me.BoutonsDivision.Ajout = True
        Me.BoutonsDivision.AjoutEnabled = True
        Me.BoutonsDivision.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsDivision.Cancel = False
        Me.BoutonsDivision.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsDivision.Location = New System.Drawing.Point(537, 49)
        Me.BoutonsDivision.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsDivision.Modification = True
        Me.BoutonsDivision.ModificationEnabled = True
        Me.BoutonsDivision.Name = "BoutonsDivision"
        Me.BoutonsDivision.Size = New System.Drawing.Size(80, 100)
        Me.BoutonsDivision.Suppression = True
        Me.BoutonsDivision.SuppressionEnabled = True
        Me.BoutonsDivision.TabIndex = 3
        Me.BoutonsDivision.TextAjouter = "Ajouter"
        Me.BoutonsDivision.TextAnnuler = "Annuler"
        Me.BoutonsDivision.TextModifier = "Modifier"
        Me.BoutonsDivision.TextSupprimer = "Supprimer"
        '
        'grdDivision
        '
        Me.grdDivision.ActiveCell = Nothing
        Me.grdDivision.ActiveRow = Nothing
        Me.grdDivision.AfficheAucuneDonnee = False
        Me.grdDivision.AfficheExpand = False
        Me.grdDivision.AfficheExportExcel = True
        Me.grdDivision.AfficheExportMail = False
        Me.grdDivision.AfficheImprimer = False
        Me.grdDivision.AfficheLigneActive = False
        Me.grdDivision.AfficheNbLigne = True
        Me.grdDivision.AfficheNbSelect = False
        Me.grdDivision.AfficheRecherche = False
        Me.grdDivision.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdDivision.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdDivision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdDivision.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdDivision.BackColor = System.Drawing.SystemColors.Control
        Me.grdDivision.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdDivision.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdDivision.ColonneSelect = Nothing
        Me.grdDivision.ColToSearch = Nothing
        Me.grdDivision.ColumnsSortedByValue = CType(resources.GetObject("grdDivision.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdDivision.CreationFilter = Nothing
        Me.grdDivision.DataErrorCellAppearance = Appearance6
        Me.grdDivision.DataSource = Nothing
        Me.grdDivision.DefaultRowHeight = -1
        Me.grdDivision.ExpandDetail = True
        Me.grdDivision.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdDivision.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdDivision.LigneActive = 0
        Me.grdDivision.Location = New System.Drawing.Point(15, 56)
        Me.grdDivision.MarqueeText = ""
        Me.grdDivision.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdDivision.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdDivision.Name = "grdDivision"
        Me.grdDivision.NbSelect = 0
        Me.grdDivision.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdDivision.RowSelectorWidth = 0
        Me.grdDivision.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdDivision.RowSpacingBefore = -1
        Me.grdDivision.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdDivision.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdDivision.Size = New System.Drawing.Size(508, 459)
        Me.grdDivision.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdDivision.TabIndex = 2
        Me.grdDivision.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdDivision.ToolTipText = ""
        Me.grdDivision.UnSelectRow = False
        Me.grdDivision.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(258, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Déclaration des divisions"
        '
        'tabPageCategorie
        '
        Me.tabPageCategorie.Controls.Add(Me.grdCategorie)
        Me.tabPageCategorie.Controls.Add(Me.BoutonsCategorie)
        Me.tabPageCategorie.Controls.Add(Me.lblTitreCategorie)
        Me.tabPageCategorie.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCategorie.Name = "tabPageCategorie"
        Me.tabPageCategorie.Size = New System.Drawing.Size(628, 525)
        '
        'grdCategorie
        '
        Me.grdCategorie.ActiveCell = Nothing
        Me.grdCategorie.ActiveRow = Nothing
        Me.grdCategorie.AfficheAucuneDonnee = False
        Me.grdCategorie.AfficheExpand = False
        Me.grdCategorie.AfficheExportExcel = False
        Me.grdCategorie.AfficheExportMail = False
        Me.grdCategorie.AfficheImprimer = False
        Me.grdCategorie.AfficheLigneActive = False
        Me.grdCategorie.AfficheNbLigne = True
        Me.grdCategorie.AfficheNbSelect = False
        Me.grdCategorie.AfficheRecherche = False
        Me.grdCategorie.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCategorie.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdCategorie.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdCategorie.BackColor = System.Drawing.SystemColors.Control
        Me.grdCategorie.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCategorie.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCategorie.ColonneSelect = Nothing
        Me.grdCategorie.ColToSearch = Nothing
        Me.grdCategorie.ColumnsSortedByValue = CType(resources.GetObject("grdCategorie.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCategorie.CreationFilter = Nothing
        Me.grdCategorie.DataErrorCellAppearance = Appearance7
        Me.grdCategorie.DataSource = Nothing
        Me.grdCategorie.DefaultRowHeight = -1
        Me.grdCategorie.ExpandDetail = True
        Me.grdCategorie.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCategorie.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCategorie.LigneActive = 0
        Me.grdCategorie.Location = New System.Drawing.Point(15, 56)
        Me.grdCategorie.MarqueeText = ""
        Me.grdCategorie.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdCategorie.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdCategorie.Name = "grdCategorie"
        Me.grdCategorie.NbSelect = 0
        Me.grdCategorie.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCategorie.RowSelectorWidth = 0
        Me.grdCategorie.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCategorie.RowSpacingBefore = -1
        Me.grdCategorie.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCategorie.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCategorie.Size = New System.Drawing.Size(508, 459)
        Me.grdCategorie.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCategorie.TabIndex = 6
        Me.grdCategorie.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCategorie.ToolTipText = ""
        Me.grdCategorie.UnSelectRow = True
        Me.grdCategorie.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsCategorie
        '
        Me.BoutonsCategorie.Ajout = True
        Me.BoutonsCategorie.AjoutEnabled = True
        Me.BoutonsCategorie.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCategorie.Cancel = False
        Me.BoutonsCategorie.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCategorie.Location = New System.Drawing.Point(537, 49)
        Me.BoutonsCategorie.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsCategorie.Modification = True
        Me.BoutonsCategorie.ModificationEnabled = True
        Me.BoutonsCategorie.Name = "BoutonsCategorie"
        Me.BoutonsCategorie.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsCategorie.Suppression = True
        Me.BoutonsCategorie.SuppressionEnabled = True
        Me.BoutonsCategorie.TabIndex = 7
        Me.BoutonsCategorie.TextAjouter = "Ajouter"
        Me.BoutonsCategorie.TextAnnuler = "Annuler"
        Me.BoutonsCategorie.TextModifier = "Modifier"
        Me.BoutonsCategorie.TextSupprimer = "Supprimer"
        '
        'lblTitreCategorie
        '
        Me.lblTitreCategorie.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCategorie.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCategorie.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCategorie.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreCategorie.Name = "lblTitreCategorie"
        Me.lblTitreCategorie.Size = New System.Drawing.Size(364, 24)
        Me.lblTitreCategorie.TabIndex = 1
        Me.lblTitreCategorie.Text = "Déclaration des catégories"
        '
        'tabDivision
        '
        Appearance1.FontData.BoldAsString = "True"
        Me.tabDivision.ActiveTabAppearance = Appearance1
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabDivision.Appearance = Appearance2
        Me.tabDivision.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance3.BackColor = System.Drawing.Color.FromArgb(232, 234, 236)
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabDivision.ClientAreaAppearance = Appearance3
        Me.tabDivision.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabDivision.Controls.Add(Me.tabPageNiveau)
        Me.tabDivision.Controls.Add(Me.tabPageDivision)
        Me.tabDivision.Controls.Add(Me.tabPageCategorie)
        Me.tabDivision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabDivision.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabDivision.Location = New System.Drawing.Point(0, 0)
        Me.tabDivision.MinTabWidth = 100
        Me.tabDivision.Name = "tabDivision"
        Appearance8.BackColor = System.Drawing.Color.White
        Appearance8.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance8.FontData.BoldAsString = "True"
        Appearance8.FontData.Name = "Trebuchet MS"
        Appearance8.FontData.SizeInPoints = 10.0!
        Me.tabDivision.SelectedTabAppearance = Appearance8
        Me.tabDivision.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabDivision.Size = New System.Drawing.Size(632, 561)
        Me.tabDivision.TabIndex = 0
        UltraTab1.Key = "Niveaux"
        UltraTab1.TabPage = Me.tabPageNiveau
        UltraTab1.Text = "Niveaux"
        UltraTab2.Key = "Divisions"
        UltraTab2.TabPage = Me.tabPageDivision
        UltraTab2.Text = "Divisions"
        UltraTab3.Key = "Categories"
        UltraTab3.TabPage = Me.tabPageCategorie
        UltraTab3.Text = "Catégories"
        Me.tabDivision.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabDivision.TabSize = New System.Drawing.Size(0, 30)
        Me.tabDivision.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(628, 525)
        '
        'chkShowComment
        '
        Me.chkShowComment.Location = New System.Drawing.Point(15, 37)
        Me.chkShowComment.Name = "chkShowComment"
        Me.chkShowComment.Size = New System.Drawing.Size(203, 15)
        Me.chkShowComment.TabIndex = 8
        Me.chkShowComment.Text = "Afficher les commentaires"
        Me.chkShowComment.UseVisualStyleBackColor = True
        '
        'frmDivision
        '
        Me.ClientSize = New System.Drawing.Size(640, 590)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(640, 590)
        Me.Name = "frmDivision"
        Me.Text = "Divisions"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageNiveau.ResumeLayout(False)
        Me.tabPageDivision.ResumeLayout(False)
        Me.tabPageCategorie.ResumeLayout(False)
        CType(Me.tabDivision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDivision.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents tabDivision As ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageNiveau As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageDivision As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdListeHote As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboEtab As ControlsLook.TS_ComboEtab
    Friend WithEvents BoutonsDivision As ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdDivision As ControlsLook.TS_Grid
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents BoutonsNiveau As ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdNiveau As ControlsLook.TS_Grid
    Friend WithEvents lblTitreNiveau As System.Windows.Forms.Label
    Friend WithEvents cmdChangerEtab As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdImprimer As ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdChangerNiveau As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tabPageCategorie As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdCategorie As ControlsLook.TS_Grid
    Friend WithEvents BoutonsCategorie As ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreCategorie As System.Windows.Forms.Label
    Friend WithEvents chkShowComment As System.Windows.Forms.CheckBox
End Class
