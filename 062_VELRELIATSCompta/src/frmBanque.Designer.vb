<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBanque
    Inherits VELRELIA.Forms.FormTS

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

    'NOTE: The following procedure is required by the Window Form Designer
    'It can be modified using the Window Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim LocAppearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TabKey1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim TabKey2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim TabKey3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBanque))
        Me.tabPageEtabPayeur = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreEtabPayeur = New System.Windows.Forms.Label
        Me.grdEtabPayeur = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsEtabPayeur = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPageLieuComp = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreLieuComp = New System.Windows.Forms.Label
        Me.grdLieuComp = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsLieuComp = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPageEtabTeneurCompte = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreEtabTeneurCompte = New System.Windows.Forms.Label
        Me.grdEtabTeneurCompte = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsEtabTeneurCompte = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabBanque = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cmdListeHoteLieuComp = New Infragistics.Win.Misc.UltraButton
        Me.cmdListeHoteEtabPayeur = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        Me.tabPageEtabPayeur.SuspendLayout()
        Me.tabPageLieuComp.SuspendLayout()
        Me.tabPageEtabTeneurCompte.SuspendLayout()
        CType(Me.tabBanque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBanque.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabBanque)
        Me.pnlForm.Size = New System.Drawing.Size(992, 621)
        Me.pnlForm.Controls.SetChildIndex(Me.tabBanque, 0)
        '
        'tabPageEtabPayeur
        '
        Me.tabPageEtabPayeur.Controls.Add(Me.cmdListeHoteEtabPayeur)
        Me.tabPageEtabPayeur.Controls.Add(Me.lblTitreEtabPayeur)
        Me.tabPageEtabPayeur.Controls.Add(Me.grdEtabPayeur)
        Me.tabPageEtabPayeur.Controls.Add(Me.BoutonsEtabPayeur)
        Me.tabPageEtabPayeur.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEtabPayeur.Name = "tabPageEtabPayeur"
        Me.tabPageEtabPayeur.Size = New System.Drawing.Size(988, 585)
        '
        'lblTitreEtabPayeur
        '
        Me.lblTitreEtabPayeur.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtabPayeur.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEtabPayeur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtabPayeur.Location = New System.Drawing.Point(16, 9)
        Me.lblTitreEtabPayeur.Name = "lblTitreEtabPayeur"
        Me.lblTitreEtabPayeur.Size = New System.Drawing.Size(312, 24)
        Me.lblTitreEtabPayeur.TabIndex = 0
        Me.lblTitreEtabPayeur.Text = "Établissements payeurs"
        '
        'grdEtabPayeur
        '
        Me.grdEtabPayeur.ActiveCell = Nothing
        Me.grdEtabPayeur.ActiveRow = Nothing
        Me.grdEtabPayeur.AfficheAjoutPanier = False
        Me.grdEtabPayeur.AfficheAucuneDonnee = False
        Me.grdEtabPayeur.AfficheExpand = False
        Me.grdEtabPayeur.AfficheExportExcel = True
        Me.grdEtabPayeur.AfficheExportMail = False
        Me.grdEtabPayeur.AfficheImprimer = True
        Me.grdEtabPayeur.AfficheLigneActive = False
        Me.grdEtabPayeur.AfficheNbLigne = True
        Me.grdEtabPayeur.AfficheNbSelect = False
        Me.grdEtabPayeur.AfficheRecherche = False
        Me.grdEtabPayeur.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdEtabPayeur.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdEtabPayeur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdEtabPayeur.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEtabPayeur.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEtabPayeur.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdEtabPayeur.ColonneSelect = Nothing
        Me.grdEtabPayeur.ColToSearch = Nothing
        Me.grdEtabPayeur.ColumnsSortedByValue = CType(resources.GetObject("grdEtabPayeur.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEtabPayeur.CreationFilter = Nothing
        Me.grdEtabPayeur.DataErrorCellAppearance = Appearance8
        Me.grdEtabPayeur.DataSource = Nothing
        Me.grdEtabPayeur.DefaultRowHeight = -1
        Me.grdEtabPayeur.ExpandDetail = True
        Me.grdEtabPayeur.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEtabPayeur.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdEtabPayeur.LigneActive = 0
        Me.grdEtabPayeur.Location = New System.Drawing.Point(20, 50)
        Me.grdEtabPayeur.MarqueeText = ""
        Me.grdEtabPayeur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.grdEtabPayeur.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Grid_Aucun
        Me.grdEtabPayeur.Name = "grdEtabPayeur"
        Me.grdEtabPayeur.NbSelect = 0
        Me.grdEtabPayeur.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdEtabPayeur.RowSelectorWidth = 0
        Me.grdEtabPayeur.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEtabPayeur.RowSpacingBefore = -1
        Me.grdEtabPayeur.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEtabPayeur.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdEtabPayeur.Size = New System.Drawing.Size(494, 525)
        Me.grdEtabPayeur.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEtabPayeur.TabIndex = 1
        Me.grdEtabPayeur.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEtabPayeur.ToolTipText = ""
        Me.grdEtabPayeur.UnSelectRow = True
        Me.grdEtabPayeur.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'BoutonsEtabPayeur
        '
        Me.BoutonsEtabPayeur.Ajout = True
        Me.BoutonsEtabPayeur.AjoutEnabled = True
        Me.BoutonsEtabPayeur.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsEtabPayeur.Cancel = False
        Me.BoutonsEtabPayeur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsEtabPayeur.Location = New System.Drawing.Point(525, 43)
        Me.BoutonsEtabPayeur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.BoutonsEtabPayeur.Modification = True
        Me.BoutonsEtabPayeur.ModificationEnabled = True
        Me.BoutonsEtabPayeur.Name = "BoutonsEtabPayeur"
        Me.BoutonsEtabPayeur.Size = New System.Drawing.Size(90, 101)
        Me.BoutonsEtabPayeur.Suppression = True
        Me.BoutonsEtabPayeur.SuppressionEnabled = True
        Me.BoutonsEtabPayeur.TabIndex = 2
        Me.BoutonsEtabPayeur.TextAjouter = "Ajouter"
        Me.BoutonsEtabPayeur.TextAnnuler = "Annuler"
        Me.BoutonsEtabPayeur.TextModifier = "Modifier"
        Me.BoutonsEtabPayeur.TextSupprimer = "Supprimer"
        '
        'tabPageLieuComp
        '
        Me.tabPageLieuComp.Controls.Add(Me.cmdListeHoteLieuComp)
        Me.tabPageLieuComp.Controls.Add(Me.lblTitreLieuComp)
        Me.tabPageLieuComp.Controls.Add(Me.grdLieuComp)
        Me.tabPageLieuComp.Controls.Add(Me.BoutonsLieuComp)
        Me.tabPageLieuComp.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageLieuComp.Name = "tabPageLieuComp"
        Me.tabPageLieuComp.Size = New System.Drawing.Size(988, 585)
        '
        'lblTitreLieuComp
        '
        Me.lblTitreLieuComp.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreLieuComp.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreLieuComp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreLieuComp.Location = New System.Drawing.Point(16, 9)
        Me.lblTitreLieuComp.Name = "lblTitreLieuComp"
        Me.lblTitreLieuComp.Size = New System.Drawing.Size(307, 24)
        Me.lblTitreLieuComp.TabIndex = 0
        Me.lblTitreLieuComp.Text = "Lieux de compensation"
        '
        'grdLieuComp
        '
        Me.grdLieuComp.ActiveCell = Nothing
        Me.grdLieuComp.ActiveRow = Nothing
        Me.grdLieuComp.AfficheAjoutPanier = False
        Me.grdLieuComp.AfficheAucuneDonnee = False
        Me.grdLieuComp.AfficheExpand = False
        Me.grdLieuComp.AfficheExportExcel = True
        Me.grdLieuComp.AfficheExportMail = False
        Me.grdLieuComp.AfficheImprimer = True
        Me.grdLieuComp.AfficheLigneActive = False
        Me.grdLieuComp.AfficheNbLigne = True
        Me.grdLieuComp.AfficheNbSelect = False
        Me.grdLieuComp.AfficheRecherche = False
        Me.grdLieuComp.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdLieuComp.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdLieuComp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdLieuComp.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdLieuComp.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdLieuComp.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdLieuComp.ColonneSelect = Nothing
        Me.grdLieuComp.ColToSearch = Nothing
        Me.grdLieuComp.ColumnsSortedByValue = CType(resources.GetObject("grdLieuComp.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdLieuComp.CreationFilter = Nothing
        Me.grdLieuComp.DataErrorCellAppearance = Appearance2
        Me.grdLieuComp.DataSource = Nothing
        Me.grdLieuComp.DefaultRowHeight = -1
        Me.grdLieuComp.ExpandDetail = True
        Me.grdLieuComp.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdLieuComp.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdLieuComp.LigneActive = 0
        Me.grdLieuComp.Location = New System.Drawing.Point(20, 50)
        Me.grdLieuComp.MarqueeText = ""
        Me.grdLieuComp.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.grdLieuComp.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Grid_Aucun
        Me.grdLieuComp.Name = "grdLieuComp"
        Me.grdLieuComp.NbSelect = 0
        Me.grdLieuComp.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdLieuComp.RowSelectorWidth = 0
        Me.grdLieuComp.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdLieuComp.RowSpacingBefore = -1
        Me.grdLieuComp.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdLieuComp.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdLieuComp.Size = New System.Drawing.Size(421, 525)
        Me.grdLieuComp.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdLieuComp.TabIndex = 1
        Me.grdLieuComp.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdLieuComp.ToolTipText = ""
        Me.grdLieuComp.UnSelectRow = True
        Me.grdLieuComp.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'BoutonsLieuComp
        '
        Me.BoutonsLieuComp.Ajout = True
        Me.BoutonsLieuComp.AjoutEnabled = True
        Me.BoutonsLieuComp.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsLieuComp.Cancel = False
        Me.BoutonsLieuComp.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsLieuComp.Location = New System.Drawing.Point(452, 43)
        Me.BoutonsLieuComp.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.BoutonsLieuComp.Modification = True
        Me.BoutonsLieuComp.ModificationEnabled = True
        Me.BoutonsLieuComp.Name = "BoutonsLieuComp"
        Me.BoutonsLieuComp.Size = New System.Drawing.Size(85, 104)
        Me.BoutonsLieuComp.Suppression = True
        Me.BoutonsLieuComp.SuppressionEnabled = True
        Me.BoutonsLieuComp.TabIndex = 2
        Me.BoutonsLieuComp.TextAjouter = "Ajouter"
        Me.BoutonsLieuComp.TextAnnuler = "Annuler"
        Me.BoutonsLieuComp.TextModifier = "Modifier"
        Me.BoutonsLieuComp.TextSupprimer = "Supprimer"
        '
        'tabPageEtabTeneurCompte
        '
        Me.tabPageEtabTeneurCompte.Controls.Add(Me.lblTitreEtabTeneurCompte)
        Me.tabPageEtabTeneurCompte.Controls.Add(Me.grdEtabTeneurCompte)
        Me.tabPageEtabTeneurCompte.Controls.Add(Me.BoutonsEtabTeneurCompte)
        Me.tabPageEtabTeneurCompte.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEtabTeneurCompte.Name = "tabPageEtabTeneurCompte"
        Me.tabPageEtabTeneurCompte.Size = New System.Drawing.Size(988, 585)
        '
        'lblTitreEtabTeneurCompte
        '
        Me.lblTitreEtabTeneurCompte.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtabTeneurCompte.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEtabTeneurCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtabTeneurCompte.Location = New System.Drawing.Point(16, 9)
        Me.lblTitreEtabTeneurCompte.Name = "lblTitreEtabTeneurCompte"
        Me.lblTitreEtabTeneurCompte.Size = New System.Drawing.Size(571, 24)
        Me.lblTitreEtabTeneurCompte.TabIndex = 0
        Me.lblTitreEtabTeneurCompte.Text = "Établissements teneurs de compte"
        '
        'grdEtabTeneurCompte
        '
        Me.grdEtabTeneurCompte.ActiveCell = Nothing
        Me.grdEtabTeneurCompte.ActiveRow = Nothing
        Me.grdEtabTeneurCompte.AfficheAjoutPanier = False
        Me.grdEtabTeneurCompte.AfficheAucuneDonnee = False
        Me.grdEtabTeneurCompte.AfficheExpand = False
        Me.grdEtabTeneurCompte.AfficheExportExcel = True
        Me.grdEtabTeneurCompte.AfficheExportMail = False
        Me.grdEtabTeneurCompte.AfficheImprimer = True
        Me.grdEtabTeneurCompte.AfficheLigneActive = False
        Me.grdEtabTeneurCompte.AfficheNbLigne = True
        Me.grdEtabTeneurCompte.AfficheNbSelect = False
        Me.grdEtabTeneurCompte.AfficheRecherche = False
        Me.grdEtabTeneurCompte.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdEtabTeneurCompte.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdEtabTeneurCompte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdEtabTeneurCompte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEtabTeneurCompte.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEtabTeneurCompte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdEtabTeneurCompte.ColonneSelect = Nothing
        Me.grdEtabTeneurCompte.ColToSearch = Nothing
        Me.grdEtabTeneurCompte.ColumnsSortedByValue = CType(resources.GetObject("grdEtabTeneurCompte.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEtabTeneurCompte.CreationFilter = Nothing
        Me.grdEtabTeneurCompte.DataErrorCellAppearance = Appearance1
        Me.grdEtabTeneurCompte.DataSource = Nothing
        Me.grdEtabTeneurCompte.DefaultRowHeight = -1
        Me.grdEtabTeneurCompte.ExpandDetail = True
        Me.grdEtabTeneurCompte.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEtabTeneurCompte.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdEtabTeneurCompte.LigneActive = 0
        Me.grdEtabTeneurCompte.Location = New System.Drawing.Point(20, 50)
        Me.grdEtabTeneurCompte.MarqueeText = ""
        Me.grdEtabTeneurCompte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.grdEtabTeneurCompte.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Grid_Aucun
        Me.grdEtabTeneurCompte.Name = "grdEtabTeneurCompte"
        Me.grdEtabTeneurCompte.NbSelect = 0
        Me.grdEtabTeneurCompte.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdEtabTeneurCompte.RowSelectorWidth = 0
        Me.grdEtabTeneurCompte.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEtabTeneurCompte.RowSpacingBefore = -1
        Me.grdEtabTeneurCompte.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEtabTeneurCompte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdEtabTeneurCompte.Size = New System.Drawing.Size(804, 525)
        Me.grdEtabTeneurCompte.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEtabTeneurCompte.TabIndex = 1
        Me.grdEtabTeneurCompte.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEtabTeneurCompte.ToolTipText = ""
        Me.grdEtabTeneurCompte.UnSelectRow = True
        Me.grdEtabTeneurCompte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'BoutonsEtabTeneurCompte
        '
        Me.BoutonsEtabTeneurCompte.Ajout = True
        Me.BoutonsEtabTeneurCompte.AjoutEnabled = True
        Me.BoutonsEtabTeneurCompte.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsEtabTeneurCompte.Cancel = False
        Me.BoutonsEtabTeneurCompte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsEtabTeneurCompte.Location = New System.Drawing.Point(840, 44)
        Me.BoutonsEtabTeneurCompte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.BoutonsEtabTeneurCompte.Modification = True
        Me.BoutonsEtabTeneurCompte.ModificationEnabled = True
        Me.BoutonsEtabTeneurCompte.Name = "BoutonsEtabTeneurCompte"
        Me.BoutonsEtabTeneurCompte.Size = New System.Drawing.Size(90, 101)
        Me.BoutonsEtabTeneurCompte.Suppression = True
        Me.BoutonsEtabTeneurCompte.SuppressionEnabled = True
        Me.BoutonsEtabTeneurCompte.TabIndex = 2
        Me.BoutonsEtabTeneurCompte.TextAjouter = "Ajouter"
        Me.BoutonsEtabTeneurCompte.TextAnnuler = "Annuler"
        Me.BoutonsEtabTeneurCompte.TextModifier = "Modifier"
        Me.BoutonsEtabTeneurCompte.TextSupprimer = "Supprimer"
        '
        'tabBanque
        '
        LocAppearance1.FontData.BoldAsString = "True"
        Me.tabBanque.ActiveTabAppearance = LocAppearance1
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabBanque.Appearance = Appearance3
        Me.tabBanque.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabBanque.ClientAreaAppearance = Appearance5
        Me.tabBanque.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabBanque.Controls.Add(Me.tabPageEtabPayeur)
        Me.tabBanque.Controls.Add(Me.tabPageLieuComp)
        Me.tabBanque.Controls.Add(Me.tabPageEtabTeneurCompte)
        Me.tabBanque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabBanque.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabBanque.Location = New System.Drawing.Point(0, 0)
        Me.tabBanque.MinTabWidth = 170
        Me.tabBanque.Name = "tabBanque"
        Appearance7.BackColor = System.Drawing.Color.White
        Appearance7.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance7.FontData.BoldAsString = "True"
        Appearance7.FontData.Name = "Trebuchet MS"
        Appearance7.FontData.SizeInPoints = 10.0!
        Me.tabBanque.SelectedTabAppearance = Appearance7
        Me.tabBanque.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabBanque.Size = New System.Drawing.Size(992, 621)
        Me.tabBanque.TabIndex = 0
        TabKey1.Key = "EtabPayeur"
        TabKey1.TabPage = Me.tabPageEtabPayeur
        TabKey1.Text = "Établissements payeurs"
        TabKey2.Key = "LieuComp"
        TabKey2.TabPage = Me.tabPageLieuComp
        TabKey2.Text = "Lieux de compensation"
        TabKey3.Key = "EtabTeneurCompte"
        TabKey3.TabPage = Me.tabPageEtabTeneurCompte
        TabKey3.Text = "Établissements teneurs de compte"
        Me.tabBanque.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {TabKey1, TabKey2, TabKey3})
        Me.tabBanque.TabSize = New System.Drawing.Size(0, 30)
        Me.tabBanque.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(988, 585)
        '
        'cmdListeHoteLieuComp
        '
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdListeHoteLieuComp.Appearance = Appearance6
        Me.cmdListeHoteLieuComp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdListeHoteLieuComp.Location = New System.Drawing.Point(452, 276)
        Me.cmdListeHoteLieuComp.Name = "cmdListeHoteLieuComp"
        Me.cmdListeHoteLieuComp.Size = New System.Drawing.Size(78, 33)
        Me.cmdListeHoteLieuComp.TabIndex = 23
        Me.cmdListeHoteLieuComp.Text = "Liste hôtes"
        '
        'cmdListeHoteEtabPayeur
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdListeHoteEtabPayeur.Appearance = Appearance4
        Me.cmdListeHoteEtabPayeur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdListeHoteEtabPayeur.Location = New System.Drawing.Point(525, 276)
        Me.cmdListeHoteEtabPayeur.Name = "cmdListeHoteEtabPayeur"
        Me.cmdListeHoteEtabPayeur.Size = New System.Drawing.Size(78, 33)
        Me.cmdListeHoteEtabPayeur.TabIndex = 24
        Me.cmdListeHoteEtabPayeur.Text = "Liste hôtes"
        '
        'frmBanque
        '
        Me.ClientSize = New System.Drawing.Size(1000, 650)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmBanque"
        Me.Text = "Etablissements payeurs"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageEtabPayeur.ResumeLayout(False)
        Me.tabPageLieuComp.ResumeLayout(False)
        Me.tabPageEtabTeneurCompte.ResumeLayout(False)
        CType(Me.tabBanque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBanque.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabBanque As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageEtabPayeur As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageLieuComp As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreEtabPayeur As System.Windows.Forms.Label
    Friend WithEvents lblTitreLieuComp As System.Windows.Forms.Label
    Friend WithEvents BoutonsEtabPayeur As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents BoutonsLieuComp As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdEtabPayeur As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdLieuComp As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tabPageEtabTeneurCompte As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreEtabTeneurCompte As System.Windows.Forms.Label
    Friend WithEvents grdEtabTeneurCompte As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsEtabTeneurCompte As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdListeHoteEtabPayeur As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdListeHoteLieuComp As Infragistics.Win.Misc.UltraButton
End Class
