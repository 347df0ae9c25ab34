Partial Class frmCompte
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompte))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageCompte4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdImprimerClasse4 = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.BoutonsCompte4 = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdCompte4 = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreCompte4 = New System.Windows.Forms.Label
        Me.tabPageCompte5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdImprimerClasse5 = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.BoutonsCompte5 = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdCompte5 = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreCompte5 = New System.Windows.Forms.Label
        Me.tabPageCompte7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdImprimerClasse7 = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.BoutonsCompte7 = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdCompte7 = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreCompte7 = New System.Windows.Forms.Label
        Me.tabPageCptAffect = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdImporter = New VELRELIA.ControlsLook.TS_BoutonImporter
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cmdImprimerLiaisonCompte = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdCptAffect = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsCptAffect = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreCptAffect = New System.Windows.Forms.Label
        Me.tabPageVisibilite = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.BoutonsVisibilite = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdVisibilite = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreVisibilite = New System.Windows.Forms.Label
        Me.tabCompte = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.tabSharedCompte = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageCompte4.SuspendLayout()
        Me.tabPageCompte5.SuspendLayout()
        Me.tabPageCompte7.SuspendLayout()
        Me.tabPageCptAffect.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.tabPageVisibilite.SuspendLayout()
        CType(Me.tabCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCompte.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabCompte)
        Me.pnlForm.Size = New System.Drawing.Size(752, 551)
        Me.pnlForm.Controls.SetChildIndex(Me.tabCompte, 0)
        '
        'tabPageCompte4
        '
        Me.tabPageCompte4.Controls.Add(Me.cmdImprimerClasse4)
        Me.tabPageCompte4.Controls.Add(Me.BoutonsCompte4)
        Me.tabPageCompte4.Controls.Add(Me.grdCompte4)
        Me.tabPageCompte4.Controls.Add(Me.lblTitreCompte4)
        Me.tabPageCompte4.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCompte4.Name = "tabPageCompte4"
        Me.tabPageCompte4.Size = New System.Drawing.Size(748, 515)
        '
        'cmdImprimerClasse4
        '
        Me.cmdImprimerClasse4.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerClasse4.Location = New System.Drawing.Point(501, 170)
        Me.cmdImprimerClasse4.Name = "cmdImprimerClasse4"
        Me.cmdImprimerClasse4.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimerClasse4.TabIndex = 3
        '
        'BoutonsCompte4
        '
        Me.BoutonsCompte4.Ajout = True
        Me.BoutonsCompte4.AjoutEnabled = True
        Me.BoutonsCompte4.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCompte4.Cancel = False
        Me.BoutonsCompte4.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCompte4.Location = New System.Drawing.Point(501, 55)
        Me.BoutonsCompte4.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter
        Me.BoutonsCompte4.Modification = True
        Me.BoutonsCompte4.ModificationEnabled = True
        Me.BoutonsCompte4.Name = "BoutonsCompte4"
        Me.BoutonsCompte4.Size = New System.Drawing.Size(78, 97)
        Me.BoutonsCompte4.Suppression = True
        Me.BoutonsCompte4.SuppressionEnabled = True
        Me.BoutonsCompte4.TabIndex = 2
        Me.BoutonsCompte4.TextAjouter = "Ajouter"
        Me.BoutonsCompte4.TextAnnuler = "Annuler"
        Me.BoutonsCompte4.TextModifier = "Modifier"
        Me.BoutonsCompte4.TextSupprimer = "Supprimer"
        '
        'grdCompte4
        '
        Me.grdCompte4.ActiveCell = Nothing
        Me.grdCompte4.ActiveRow = Nothing
        Me.grdCompte4.AfficheAjoutPanier = False
        Me.grdCompte4.AfficheAucuneDonnee = False
        Me.grdCompte4.AfficheExpand = False
        Me.grdCompte4.AfficheExportExcel = True
        Me.grdCompte4.AfficheExportMail = False
        Me.grdCompte4.AfficheImprimer = True
        Me.grdCompte4.AfficheLigneActive = False
        Me.grdCompte4.AfficheNbLigne = True
        Me.grdCompte4.AfficheNbSelect = False
        Me.grdCompte4.AfficheRecherche = False
        Me.grdCompte4.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCompte4.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdCompte4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdCompte4.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompte4.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompte4.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCompte4.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCompte4.ColonneSelect = Nothing
        Me.grdCompte4.ColToSearch = Nothing
        Me.grdCompte4.ColumnsSortedByValue = CType(resources.GetObject("grdCompte4.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCompte4.CreationFilter = Nothing
        Me.grdCompte4.DataErrorCellAppearance = Appearance4
        Me.grdCompte4.DataSource = Nothing
        Me.grdCompte4.DefaultRowHeight = -1
        Me.grdCompte4.ExpandDetail = True
        Me.grdCompte4.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCompte4.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCompte4.LigneActive = 0
        Me.grdCompte4.Location = New System.Drawing.Point(15, 62)
        Me.grdCompte4.MarqueeText = ""
        Me.grdCompte4.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SauvegardeAuto
        Me.grdCompte4.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Generique
        Me.grdCompte4.Name = "grdCompte4"
        Me.grdCompte4.NbSelect = 0
        Me.grdCompte4.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCompte4.RowSelectorWidth = 0
        Me.grdCompte4.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCompte4.RowSpacingBefore = -1
        Me.grdCompte4.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCompte4.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCompte4.Size = New System.Drawing.Size(465, 439)
        Me.grdCompte4.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCompte4.TabIndex = 1
        Me.grdCompte4.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCompte4.ToolTipText = ""
        Me.grdCompte4.UnSelectRow = True
        Me.grdCompte4.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreCompte4
        '
        Me.lblTitreCompte4.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCompte4.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreCompte4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte4.Location = New System.Drawing.Point(12, 18)
        Me.lblTitreCompte4.Name = "lblTitreCompte4"
        Me.lblTitreCompte4.Size = New System.Drawing.Size(468, 24)
        Me.lblTitreCompte4.TabIndex = 0
        Me.lblTitreCompte4.Text = "Codes crédits  (classe 4)"
        '
        'tabPageCompte5
        '
        Me.tabPageCompte5.Controls.Add(Me.cmdImprimerClasse5)
        Me.tabPageCompte5.Controls.Add(Me.BoutonsCompte5)
        Me.tabPageCompte5.Controls.Add(Me.grdCompte5)
        Me.tabPageCompte5.Controls.Add(Me.lblTitreCompte5)
        Me.tabPageCompte5.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCompte5.Name = "tabPageCompte5"
        Me.tabPageCompte5.Size = New System.Drawing.Size(748, 515)
        '
        'cmdImprimerClasse5
        '
        Me.cmdImprimerClasse5.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerClasse5.Location = New System.Drawing.Point(501, 170)
        Me.cmdImprimerClasse5.Name = "cmdImprimerClasse5"
        Me.cmdImprimerClasse5.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimerClasse5.TabIndex = 3
        '
        'BoutonsCompte5
        '
        Me.BoutonsCompte5.Ajout = True
        Me.BoutonsCompte5.AjoutEnabled = True
        Me.BoutonsCompte5.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCompte5.Cancel = False
        Me.BoutonsCompte5.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCompte5.Location = New System.Drawing.Point(501, 55)
        Me.BoutonsCompte5.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter
        Me.BoutonsCompte5.Modification = True
        Me.BoutonsCompte5.ModificationEnabled = True
        Me.BoutonsCompte5.Name = "BoutonsCompte5"
        Me.BoutonsCompte5.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsCompte5.Suppression = True
        Me.BoutonsCompte5.SuppressionEnabled = True
        Me.BoutonsCompte5.TabIndex = 2
        Me.BoutonsCompte5.TextAjouter = "Ajouter"
        Me.BoutonsCompte5.TextAnnuler = "Annuler"
        Me.BoutonsCompte5.TextModifier = "Modifier"
        Me.BoutonsCompte5.TextSupprimer = "Supprimer"
        '
        'grdCompte5
        '
        Me.grdCompte5.ActiveCell = Nothing
        Me.grdCompte5.ActiveRow = Nothing
        Me.grdCompte5.AfficheAjoutPanier = False
        Me.grdCompte5.AfficheAucuneDonnee = False
        Me.grdCompte5.AfficheExpand = False
        Me.grdCompte5.AfficheExportExcel = True
        Me.grdCompte5.AfficheExportMail = False
        Me.grdCompte5.AfficheImprimer = True
        Me.grdCompte5.AfficheLigneActive = False
        Me.grdCompte5.AfficheNbLigne = True
        Me.grdCompte5.AfficheNbSelect = False
        Me.grdCompte5.AfficheRecherche = False
        Me.grdCompte5.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCompte5.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdCompte5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdCompte5.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompte5.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompte5.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCompte5.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCompte5.ColonneSelect = Nothing
        Me.grdCompte5.ColToSearch = Nothing
        Me.grdCompte5.ColumnsSortedByValue = CType(resources.GetObject("grdCompte5.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCompte5.CreationFilter = Nothing
        Me.grdCompte5.DataErrorCellAppearance = Appearance3
        Me.grdCompte5.DataSource = Nothing
        Me.grdCompte5.DefaultRowHeight = -1
        Me.grdCompte5.ExpandDetail = True
        Me.grdCompte5.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCompte5.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCompte5.LigneActive = 0
        Me.grdCompte5.Location = New System.Drawing.Point(15, 62)
        Me.grdCompte5.MarqueeText = ""
        Me.grdCompte5.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SauvegardeAuto
        Me.grdCompte5.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Generique
        Me.grdCompte5.Name = "grdCompte5"
        Me.grdCompte5.NbSelect = 0
        Me.grdCompte5.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCompte5.RowSelectorWidth = 0
        Me.grdCompte5.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCompte5.RowSpacingBefore = -1
        Me.grdCompte5.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCompte5.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCompte5.Size = New System.Drawing.Size(465, 439)
        Me.grdCompte5.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCompte5.TabIndex = 1
        Me.grdCompte5.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCompte5.ToolTipText = ""
        Me.grdCompte5.UnSelectRow = True
        Me.grdCompte5.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreCompte5
        '
        Me.lblTitreCompte5.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCompte5.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreCompte5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte5.Location = New System.Drawing.Point(12, 18)
        Me.lblTitreCompte5.Name = "lblTitreCompte5"
        Me.lblTitreCompte5.Size = New System.Drawing.Size(530, 24)
        Me.lblTitreCompte5.TabIndex = 0
        Me.lblTitreCompte5.Text = "Moyens de paiement  (classe 5)"
        '
        'tabPageCompte7
        '
        Me.tabPageCompte7.Controls.Add(Me.cmdImprimerClasse7)
        Me.tabPageCompte7.Controls.Add(Me.BoutonsCompte7)
        Me.tabPageCompte7.Controls.Add(Me.grdCompte7)
        Me.tabPageCompte7.Controls.Add(Me.lblTitreCompte7)
        Me.tabPageCompte7.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCompte7.Name = "tabPageCompte7"
        Me.tabPageCompte7.Size = New System.Drawing.Size(748, 515)
        '
        'cmdImprimerClasse7
        '
        Me.cmdImprimerClasse7.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerClasse7.Location = New System.Drawing.Point(501, 170)
        Me.cmdImprimerClasse7.Name = "cmdImprimerClasse7"
        Me.cmdImprimerClasse7.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimerClasse7.TabIndex = 3
        '
        'BoutonsCompte7
        '
        Me.BoutonsCompte7.Ajout = True
        Me.BoutonsCompte7.AjoutEnabled = True
        Me.BoutonsCompte7.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCompte7.Cancel = False
        Me.BoutonsCompte7.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCompte7.Location = New System.Drawing.Point(501, 55)
        Me.BoutonsCompte7.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter
        Me.BoutonsCompte7.Modification = True
        Me.BoutonsCompte7.ModificationEnabled = True
        Me.BoutonsCompte7.Name = "BoutonsCompte7"
        Me.BoutonsCompte7.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsCompte7.Suppression = True
        Me.BoutonsCompte7.SuppressionEnabled = True
        Me.BoutonsCompte7.TabIndex = 2
        Me.BoutonsCompte7.TextAjouter = "Ajouter"
        Me.BoutonsCompte7.TextAnnuler = "Annuler"
        Me.BoutonsCompte7.TextModifier = "Modifier"
        Me.BoutonsCompte7.TextSupprimer = "Supprimer"
        '
        'grdCompte7
        '
        Me.grdCompte7.ActiveCell = Nothing
        Me.grdCompte7.ActiveRow = Nothing
        Me.grdCompte7.AfficheAjoutPanier = False
        Me.grdCompte7.AfficheAucuneDonnee = False
        Me.grdCompte7.AfficheExpand = False
        Me.grdCompte7.AfficheExportExcel = True
        Me.grdCompte7.AfficheExportMail = False
        Me.grdCompte7.AfficheImprimer = True
        Me.grdCompte7.AfficheLigneActive = False
        Me.grdCompte7.AfficheNbLigne = True
        Me.grdCompte7.AfficheNbSelect = False
        Me.grdCompte7.AfficheRecherche = False
        Me.grdCompte7.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCompte7.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdCompte7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdCompte7.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompte7.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompte7.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCompte7.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCompte7.ColonneSelect = Nothing
        Me.grdCompte7.ColToSearch = Nothing
        Me.grdCompte7.ColumnsSortedByValue = CType(resources.GetObject("grdCompte7.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCompte7.CreationFilter = Nothing
        Me.grdCompte7.DataErrorCellAppearance = Appearance5
        Me.grdCompte7.DataSource = Nothing
        Me.grdCompte7.DefaultRowHeight = -1
        Me.grdCompte7.ExpandDetail = True
        Me.grdCompte7.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCompte7.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCompte7.LigneActive = 0
        Me.grdCompte7.Location = New System.Drawing.Point(15, 62)
        Me.grdCompte7.MarqueeText = ""
        Me.grdCompte7.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SauvegardeAuto
        Me.grdCompte7.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Generique
        Me.grdCompte7.Name = "grdCompte7"
        Me.grdCompte7.NbSelect = 0
        Me.grdCompte7.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCompte7.RowSelectorWidth = 0
        Me.grdCompte7.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCompte7.RowSpacingBefore = -1
        Me.grdCompte7.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCompte7.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCompte7.Size = New System.Drawing.Size(465, 439)
        Me.grdCompte7.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCompte7.TabIndex = 1
        Me.grdCompte7.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCompte7.ToolTipText = ""
        Me.grdCompte7.UnSelectRow = True
        Me.grdCompte7.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreCompte7
        '
        Me.lblTitreCompte7.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCompte7.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreCompte7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte7.Location = New System.Drawing.Point(12, 18)
        Me.lblTitreCompte7.Name = "lblTitreCompte7"
        Me.lblTitreCompte7.Size = New System.Drawing.Size(468, 24)
        Me.lblTitreCompte7.TabIndex = 0
        Me.lblTitreCompte7.Text = "Comptes produits ou caisse (classe 7)"
        '
        'tabPageCptAffect
        '
        Me.tabPageCptAffect.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageCptAffect.Controls.Add(Me.UltraGroupBox1)
        Me.tabPageCptAffect.Controls.Add(Me.cmdImporter)
        Me.tabPageCptAffect.Controls.Add(Me.cboEtab)
        Me.tabPageCptAffect.Controls.Add(Me.cmdImprimerLiaisonCompte)
        Me.tabPageCptAffect.Controls.Add(Me.grdCptAffect)
        Me.tabPageCptAffect.Controls.Add(Me.BoutonsCptAffect)
        Me.tabPageCptAffect.Controls.Add(Me.lblTitreCptAffect)
        Me.tabPageCptAffect.Location = New System.Drawing.Point(2, 34)
        Me.tabPageCptAffect.Name = "tabPageCptAffect"
        Me.tabPageCptAffect.Size = New System.Drawing.Size(748, 515)
        '
        'UltraPictureBox1
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance6
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(26, 50)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 7
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(15, 61)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(565, 64)
        Me.UltraGroupBox1.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(444, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "La liaison des comptes permet de spécifier par exemple vers quelle caisse" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "devra se faire l" & _
            "e transfert d'argent d'un passage de carte au Self." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdImporter
        '
        Me.cmdImporter.BackColor = System.Drawing.Color.Transparent
        Me.cmdImporter.Enabled = False
        Me.cmdImporter.Location = New System.Drawing.Point(600, 230)
        Me.cmdImporter.Name = "cmdImporter"
        Me.cmdImporter.Size = New System.Drawing.Size(78, 34)
        Me.cmdImporter.TabIndex = 5
        Me.cmdImporter.ToolTipText = "Reprendre les informations de l'établissement principal"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(222, 19)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(358, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'cmdImprimerLiaisonCompte
        '
        Me.cmdImprimerLiaisonCompte.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerLiaisonCompte.Location = New System.Drawing.Point(600, 190)
        Me.cmdImprimerLiaisonCompte.Name = "cmdImprimerLiaisonCompte"
        Me.cmdImprimerLiaisonCompte.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimerLiaisonCompte.TabIndex = 4
        '
        'grdCptAffect
        '
        Me.grdCptAffect.ActiveCell = Nothing
        Me.grdCptAffect.ActiveRow = Nothing
        Me.grdCptAffect.AfficheAjoutPanier = False
        Me.grdCptAffect.AfficheAucuneDonnee = False
        Me.grdCptAffect.AfficheExpand = False
        Me.grdCptAffect.AfficheExportExcel = True
        Me.grdCptAffect.AfficheExportMail = False
        Me.grdCptAffect.AfficheImprimer = True
        Me.grdCptAffect.AfficheLigneActive = False
        Me.grdCptAffect.AfficheNbLigne = True
        Me.grdCptAffect.AfficheNbSelect = False
        Me.grdCptAffect.AfficheRecherche = False
        Me.grdCptAffect.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCptAffect.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdCptAffect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdCptAffect.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdCptAffect.BackColor = System.Drawing.SystemColors.Control
        Me.grdCptAffect.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCptAffect.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCptAffect.ColonneSelect = Nothing
        Me.grdCptAffect.ColToSearch = Nothing
        Me.grdCptAffect.ColumnsSortedByValue = CType(resources.GetObject("grdCptAffect.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCptAffect.CreationFilter = Nothing
        Me.grdCptAffect.DataErrorCellAppearance = Appearance7
        Me.grdCptAffect.DataSource = Nothing
        Me.grdCptAffect.DefaultRowHeight = -1
        Me.grdCptAffect.ExpandDetail = True
        Me.grdCptAffect.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCptAffect.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCptAffect.LigneActive = 0
        Me.grdCptAffect.Location = New System.Drawing.Point(15, 133)
        Me.grdCptAffect.MarqueeText = ""
        Me.grdCptAffect.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SauvegardeAuto
        Me.grdCptAffect.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Generique
        Me.grdCptAffect.Name = "grdCptAffect"
        Me.grdCptAffect.NbSelect = 0
        Me.grdCptAffect.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCptAffect.RowSelectorWidth = 0
        Me.grdCptAffect.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCptAffect.RowSpacingBefore = -1
        Me.grdCptAffect.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCptAffect.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCptAffect.Size = New System.Drawing.Size(565, 368)
        Me.grdCptAffect.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCptAffect.TabIndex = 2
        Me.grdCptAffect.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCptAffect.ToolTipText = ""
        Me.grdCptAffect.UnSelectRow = True
        Me.grdCptAffect.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsCptAffect
        '
        Me.BoutonsCptAffect.Ajout = False
        Me.BoutonsCptAffect.AjoutEnabled = True
        Me.BoutonsCptAffect.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCptAffect.Cancel = False
        Me.BoutonsCptAffect.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCptAffect.Location = New System.Drawing.Point(600, 124)
        Me.BoutonsCptAffect.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter
        Me.BoutonsCptAffect.Modification = True
        Me.BoutonsCptAffect.ModificationEnabled = True
        Me.BoutonsCptAffect.Name = "BoutonsCptAffect"
        Me.BoutonsCptAffect.Size = New System.Drawing.Size(78, 69)
        Me.BoutonsCptAffect.Suppression = False
        Me.BoutonsCptAffect.SuppressionEnabled = True
        Me.BoutonsCptAffect.TabIndex = 3
        Me.BoutonsCptAffect.TextAjouter = "Ajouter"
        Me.BoutonsCptAffect.TextAnnuler = "Annuler"
        Me.BoutonsCptAffect.TextModifier = "Modifier"
        Me.BoutonsCptAffect.TextSupprimer = "Supprimer"
        '
        'lblTitreCptAffect
        '
        Me.lblTitreCptAffect.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCptAffect.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreCptAffect.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCptAffect.Location = New System.Drawing.Point(12, 18)
        Me.lblTitreCptAffect.Name = "lblTitreCptAffect"
        Me.lblTitreCptAffect.Size = New System.Drawing.Size(222, 24)
        Me.lblTitreCptAffect.TabIndex = 0
        Me.lblTitreCptAffect.Text = "Liaison des comptes"
        '
        'tabPageVisibilite
        '
        Me.tabPageVisibilite.Controls.Add(Me.BoutonsVisibilite)
        Me.tabPageVisibilite.Controls.Add(Me.grdVisibilite)
        Me.tabPageVisibilite.Controls.Add(Me.lblTitreVisibilite)
        Me.tabPageVisibilite.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageVisibilite.Name = "tabPageVisibilite"
        Me.tabPageVisibilite.Size = New System.Drawing.Size(748, 515)
        '
        'BoutonsVisibilite
        '
        Me.BoutonsVisibilite.Ajout = False
        Me.BoutonsVisibilite.AjoutEnabled = True
        Me.BoutonsVisibilite.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsVisibilite.Cancel = False
        Me.BoutonsVisibilite.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsVisibilite.Location = New System.Drawing.Point(654, 55)
        Me.BoutonsVisibilite.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajouter
        Me.BoutonsVisibilite.Modification = True
        Me.BoutonsVisibilite.ModificationEnabled = True
        Me.BoutonsVisibilite.Name = "BoutonsVisibilite"
        Me.BoutonsVisibilite.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsVisibilite.Suppression = False
        Me.BoutonsVisibilite.SuppressionEnabled = True
        Me.BoutonsVisibilite.TabIndex = 5
        Me.BoutonsVisibilite.TextAjouter = "Ajouter"
        Me.BoutonsVisibilite.TextAnnuler = "Annuler"
        Me.BoutonsVisibilite.TextModifier = "Modifier"
        Me.BoutonsVisibilite.TextSupprimer = "Supprimer"
        '
        'grdVisibilite
        '
        Me.grdVisibilite.ActiveCell = Nothing
        Me.grdVisibilite.ActiveRow = Nothing
        Me.grdVisibilite.AfficheAjoutPanier = False
        Me.grdVisibilite.AfficheAucuneDonnee = False
        Me.grdVisibilite.AfficheExpand = False
        Me.grdVisibilite.AfficheExportExcel = True
        Me.grdVisibilite.AfficheExportMail = False
        Me.grdVisibilite.AfficheImprimer = True
        Me.grdVisibilite.AfficheLigneActive = False
        Me.grdVisibilite.AfficheNbLigne = True
        Me.grdVisibilite.AfficheNbSelect = False
        Me.grdVisibilite.AfficheRecherche = False
        Me.grdVisibilite.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdVisibilite.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdVisibilite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdVisibilite.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdVisibilite.BackColor = System.Drawing.SystemColors.Control
        Me.grdVisibilite.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdVisibilite.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdVisibilite.ColonneSelect = Nothing
        Me.grdVisibilite.ColToSearch = Nothing
        Me.grdVisibilite.ColumnsSortedByValue = CType(resources.GetObject("grdVisibilite.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdVisibilite.CreationFilter = Nothing
        Me.grdVisibilite.DataErrorCellAppearance = Appearance8
        Me.grdVisibilite.DataSource = Nothing
        Me.grdVisibilite.DefaultRowHeight = -1
        Me.grdVisibilite.ExpandDetail = True
        Me.grdVisibilite.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdVisibilite.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdVisibilite.LigneActive = 0
        Me.grdVisibilite.Location = New System.Drawing.Point(15, 62)
        Me.grdVisibilite.MarqueeText = ""
        Me.grdVisibilite.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SauvegardeAuto
        Me.grdVisibilite.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Generique
        Me.grdVisibilite.Name = "grdVisibilite"
        Me.grdVisibilite.NbSelect = 0
        Me.grdVisibilite.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdVisibilite.RowSelectorWidth = 0
        Me.grdVisibilite.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdVisibilite.RowSpacingBefore = -1
        Me.grdVisibilite.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdVisibilite.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdVisibilite.Size = New System.Drawing.Size(623, 439)
        Me.grdVisibilite.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdVisibilite.TabIndex = 4
        Me.grdVisibilite.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdVisibilite.ToolTipText = ""
        Me.grdVisibilite.UnSelectRow = True
        Me.grdVisibilite.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreVisibilite
        '
        Me.lblTitreVisibilite.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreVisibilite.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreVisibilite.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreVisibilite.Location = New System.Drawing.Point(12, 18)
        Me.lblTitreVisibilite.Name = "lblTitreVisibilite"
        Me.lblTitreVisibilite.Size = New System.Drawing.Size(468, 24)
        Me.lblTitreVisibilite.TabIndex = 3
        Me.lblTitreVisibilite.Text = "Visibilité des comptes par établissement"
        '
        'tabCompte
        '
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabCompte.Appearance = Appearance1
        Me.tabCompte.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabCompte.ClientAreaAppearance = Appearance2
        Me.tabCompte.Controls.Add(Me.tabSharedCompte)
        Me.tabCompte.Controls.Add(Me.tabPageCompte5)
        Me.tabCompte.Controls.Add(Me.tabPageCompte4)
        Me.tabCompte.Controls.Add(Me.tabPageCompte7)
        Me.tabCompte.Controls.Add(Me.tabPageCptAffect)
        Me.tabCompte.Controls.Add(Me.tabPageVisibilite)
        Me.tabCompte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCompte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabCompte.Location = New System.Drawing.Point(0, 0)
        Me.tabCompte.MinTabWidth = 149
        Me.tabCompte.Name = "tabCompte"
        Appearance9.BackColor = System.Drawing.Color.White
        Appearance9.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance9.FontData.BoldAsString = "True"
        Appearance9.FontData.Name = "Trebuchet MS"
        Appearance9.FontData.SizeInPoints = 10.0!
        Me.tabCompte.SelectedTabAppearance = Appearance9
        Me.tabCompte.SharedControlsPage = Me.tabSharedCompte
        Me.tabCompte.Size = New System.Drawing.Size(752, 551)
        Me.tabCompte.TabIndex = 1
        UltraTab1.Key = "Classe4"
        UltraTab1.TabPage = Me.tabPageCompte4
        UltraTab1.Text = "Codes crédits"
        UltraTab2.Key = "Classe5"
        UltraTab2.TabPage = Me.tabPageCompte5
        UltraTab2.Text = "Moyens de paiement"
        UltraTab3.Key = "Classe7"
        UltraTab3.TabPage = Me.tabPageCompte7
        UltraTab3.Text = "Comptes produits"
        UltraTab4.Key = "Affect"
        UltraTab4.TabPage = Me.tabPageCptAffect
        UltraTab4.Text = "Liaison des comptes"
        UltraTab5.Key = "Visibilite"
        UltraTab5.TabPage = Me.tabPageVisibilite
        UltraTab5.Text = "Par établissement"
        Me.tabCompte.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.tabCompte.TabSize = New System.Drawing.Size(0, 30)
        Me.tabCompte.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'tabSharedCompte
        '
        Me.tabSharedCompte.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSharedCompte.Name = "tabSharedCompte"
        Me.tabSharedCompte.Size = New System.Drawing.Size(748, 515)
        '
        'frmCompte
        '
        Me.ClientSize = New System.Drawing.Size(760, 580)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(760, 580)
        Me.Name = "frmCompte"
        Me.Text = "Comptes comptables"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageCompte4.ResumeLayout(False)
        Me.tabPageCompte5.ResumeLayout(False)
        Me.tabPageCompte7.ResumeLayout(False)
        Me.tabPageCptAffect.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.tabPageVisibilite.ResumeLayout(False)
        CType(Me.tabCompte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCompte.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
