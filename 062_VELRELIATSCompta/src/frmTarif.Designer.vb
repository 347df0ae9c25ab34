<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTarif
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

    Friend WithEvents grdTarif As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsTarif As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdPropagerTarif As VELRELIA.ControlsLook.TS_BoutonPropager
    Friend WithEvents chkConfigAvancee As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents tabTarif As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents sharedPageDroitResto As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageValidationChq As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreTarif As System.Windows.Forms.Label
    Friend WithEvents cmdValiderEncaiss As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents BoutonsSupprimerEncaiss As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents tabPageConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreTva As System.Windows.Forms.Label
    Friend WithEvents grdTva As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsTva As VELRELIA.ControlsLook.TS_BoutonsEditDetail

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTarif))
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Me.tabPageValidationChq = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreTarif = New System.Windows.Forms.Label()
        Me.chkConfigAvancee = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cmdPropagerTarif = New VELRELIA.ControlsLook.TS_BoutonPropager()
        Me.cmdValiderEncaiss = New VELRELIA.ControlsLook.TS_Bouton()
        Me.BoutonsSupprimerEncaiss = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.grdTarif = New VELRELIA.ControlsLook.TS_Grid()
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.BoutonsTarif = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grdTva = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsTva = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.lblTitreTva = New System.Windows.Forms.Label()
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabTarif = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.sharedPageDroitResto = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlForm.SuspendLayout()
        Me.tabPageValidationChq.SuspendLayout()
        Me.tabPageConfiguration.SuspendLayout()
        CType(Me.tabTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTarif.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabTarif)
        Me.pnlForm.Size = New System.Drawing.Size(726, 491)
        Me.pnlForm.Controls.SetChildIndex(Me.tabTarif, 0)
        '
        'tabPageValidationChq
        '
        Me.tabPageValidationChq.Controls.Add(Me.lblTitreTarif)
        Me.tabPageValidationChq.Controls.Add(Me.chkConfigAvancee)
        Me.tabPageValidationChq.Controls.Add(Me.cmdPropagerTarif)
        Me.tabPageValidationChq.Controls.Add(Me.cmdValiderEncaiss)
        Me.tabPageValidationChq.Controls.Add(Me.BoutonsSupprimerEncaiss)
        Me.tabPageValidationChq.Controls.Add(Me.grdTarif)
        Me.tabPageValidationChq.Controls.Add(Me.cmdImprimer)
        Me.tabPageValidationChq.Controls.Add(Me.BoutonsTarif)
        Me.tabPageValidationChq.Location = New System.Drawing.Point(2, 34)
        Me.tabPageValidationChq.Name = "tabPageValidationChq"
        Me.tabPageValidationChq.Size = New System.Drawing.Size(722, 455)
        '
        'lblTitreTarif
        '
        Me.lblTitreTarif.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreTarif.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreTarif.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTarif.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreTarif.Name = "lblTitreTarif"
        Me.lblTitreTarif.Size = New System.Drawing.Size(364, 24)
        Me.lblTitreTarif.TabIndex = 2
        Me.lblTitreTarif.Tag = "Configuration des tarifs"
        Me.lblTitreTarif.Text = "Configuration des tarifs"
        '
        'chkConfigAvancee
        '
        Me.chkConfigAvancee.Location = New System.Drawing.Point(14, 48)
        Me.chkConfigAvancee.Name = "chkConfigAvancee"
        Me.chkConfigAvancee.Size = New System.Drawing.Size(149, 20)
        Me.chkConfigAvancee.TabIndex = 13
        Me.chkConfigAvancee.Text = "Configuration avancée"
        '
        'cmdPropagerTarif
        '
        Me.cmdPropagerTarif.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerTarif.Location = New System.Drawing.Point(617, 179)
        Me.cmdPropagerTarif.Name = "cmdPropagerTarif"
        Me.cmdPropagerTarif.Size = New System.Drawing.Size(83, 32)
        Me.cmdPropagerTarif.TabIndex = 12
        Me.cmdPropagerTarif.ToolTipText = "Applique un Tarif à un ensemble d'individu."
        '
        'cmdValiderEncaiss
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdValiderEncaiss.Appearance = Appearance4
        Me.cmdValiderEncaiss.BackColor = System.Drawing.Color.Transparent
        Me.cmdValiderEncaiss.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdValiderEncaiss.Location = New System.Drawing.Point(755, 56)
        Me.cmdValiderEncaiss.Name = "cmdValiderEncaiss"
        Me.cmdValiderEncaiss.Size = New System.Drawing.Size(77, 34)
        Me.cmdValiderEncaiss.TabIndex = 184
        Me.cmdValiderEncaiss.Text = "Valider"
        '
        'BoutonsSupprimerEncaiss
        '
        Me.BoutonsSupprimerEncaiss.Ajout = False
        Me.BoutonsSupprimerEncaiss.AjoutEnabled = True
        Me.BoutonsSupprimerEncaiss.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSupprimerEncaiss.Cancel = False
        Me.BoutonsSupprimerEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSupprimerEncaiss.Location = New System.Drawing.Point(755, 110)
        Me.BoutonsSupprimerEncaiss.ModeEdit = VELRELIA.ControlsLook.ModeEdit.aucun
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
        'grdTarif
        '
        Me.grdTarif.ActiveCell = Nothing
        Me.grdTarif.ActiveRow = Nothing
        Me.grdTarif.AfficheAjoutPanier = False
        Me.grdTarif.AfficheAucuneDonnee = False
        Me.grdTarif.AfficheExpand = False
        Me.grdTarif.AfficheExportExcel = False
        Me.grdTarif.AfficheExportMail = False
        Me.grdTarif.AfficheImprimer = False
        Me.grdTarif.AfficheLigneActive = False
        Me.grdTarif.AfficheNbLigne = True
        Me.grdTarif.AfficheNbSelect = False
        Me.grdTarif.AfficheRecherche = False
        Me.grdTarif.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdTarif.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdTarif.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdTarif.BackColor = System.Drawing.SystemColors.Control
        Me.grdTarif.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdTarif.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdTarif.ColonneSelect = Nothing
        Me.grdTarif.ColToSearch = Nothing
        Me.grdTarif.ColumnsSortedByValue = Nothing
        Me.grdTarif.CreationFilter = Nothing
        Me.grdTarif.DataErrorCellAppearance = Appearance7
        Me.grdTarif.DataSource = Nothing
        Me.grdTarif.DefaultRowHeight = -1
        Me.grdTarif.ExpandDetail = True
        Me.grdTarif.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdTarif.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdTarif.LigneActive = 0
        Me.grdTarif.Location = New System.Drawing.Point(14, 74)
        Me.grdTarif.MarqueeText = ""
        Me.grdTarif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.aucun
        Me.grdTarif.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Tous
        Me.grdTarif.Name = "grdTarif"
        Me.grdTarif.NbSelect = 0
        Me.grdTarif.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdTarif.RowSelectorWidth = 0
        Me.grdTarif.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdTarif.RowSpacingBefore = -1
        Me.grdTarif.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdTarif.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdTarif.Size = New System.Drawing.Size(582, 353)
        Me.grdTarif.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdTarif.TabIndex = 1
        Me.grdTarif.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdTarif.ToolTipText = ""
        Me.grdTarif.UnSelectRow = True
        Me.grdTarif.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(617, 219)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(77, 33)
        Me.cmdImprimer.TabIndex = 6
        '
        'BoutonsTarif
        '
        Me.BoutonsTarif.Ajout = True
        Me.BoutonsTarif.AjoutEnabled = True
        Me.BoutonsTarif.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsTarif.Cancel = False
        Me.BoutonsTarif.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsTarif.Location = New System.Drawing.Point(617, 68)
        Me.BoutonsTarif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.aucun
        Me.BoutonsTarif.Modification = True
        Me.BoutonsTarif.ModificationEnabled = True
        Me.BoutonsTarif.Name = "BoutonsTarif"
        Me.BoutonsTarif.Size = New System.Drawing.Size(78, 105)
        Me.BoutonsTarif.Suppression = True
        Me.BoutonsTarif.SuppressionEnabled = True
        Me.BoutonsTarif.TabIndex = 2
        Me.BoutonsTarif.TextAjouter = "Ajouter"
        Me.BoutonsTarif.TextAnnuler = "Annuler"
        Me.BoutonsTarif.TextModifier = "Modifier"
        Me.BoutonsTarif.TextSupprimer = "Supprimer"
        '
        'tabPageConfiguration
        '
        Me.tabPageConfiguration.Controls.Add(Me.grdTva)
        Me.tabPageConfiguration.Controls.Add(Me.BoutonsTva)
        Me.tabPageConfiguration.Controls.Add(Me.lblTitreTva)
        Me.tabPageConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfiguration.Name = "tabPageConfiguration"
        Me.tabPageConfiguration.Size = New System.Drawing.Size(722, 455)
        '
        'grdTva
        '
        Me.grdTva.ActiveCell = Nothing
        Me.grdTva.ActiveRow = Nothing
        Me.grdTva.AfficheAjoutPanier = False
        Me.grdTva.AfficheAucuneDonnee = False
        Me.grdTva.AfficheExpand = False
        Me.grdTva.AfficheExportExcel = False
        Me.grdTva.AfficheExportMail = False
        Me.grdTva.AfficheImprimer = False
        Me.grdTva.AfficheLigneActive = False
        Me.grdTva.AfficheNbLigne = True
        Me.grdTva.AfficheNbSelect = False
        Me.grdTva.AfficheRecherche = False
        Me.grdTva.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdTva.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdTva.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdTva.BackColor = System.Drawing.SystemColors.Control
        Me.grdTva.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdTva.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdTva.ColonneSelect = Nothing
        Me.grdTva.ColToSearch = Nothing
        Me.grdTva.ColumnsSortedByValue = Nothing
        Me.grdTva.CreationFilter = Nothing
        Me.grdTva.DataErrorCellAppearance = Appearance8
        Me.grdTva.DataSource = Nothing
        Me.grdTva.DefaultRowHeight = -1
        Me.grdTva.ExpandDetail = True
        Me.grdTva.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdTva.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdTva.LigneActive = 0
        Me.grdTva.Location = New System.Drawing.Point(14, 56)
        Me.grdTva.MarqueeText = ""
        Me.grdTva.ModeEdit = VELRELIA.ControlsLook.ModeEdit.aucun
        Me.grdTva.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Tous
        Me.grdTva.Name = "grdTva"
        Me.grdTva.NbSelect = 0
        Me.grdTva.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdTva.RowSelectorWidth = 0
        Me.grdTva.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdTva.RowSpacingBefore = -1
        Me.grdTva.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdTva.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdTva.Size = New System.Drawing.Size(225, 379)
        Me.grdTva.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdTva.TabIndex = 3
        Me.grdTva.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdTva.ToolTipText = ""
        Me.grdTva.UnSelectRow = True
        Me.grdTva.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsTva
        '
        Me.BoutonsTva.Ajout = True
        Me.BoutonsTva.AjoutEnabled = True
        Me.BoutonsTva.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsTva.Cancel = False
        Me.BoutonsTva.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsTva.Location = New System.Drawing.Point(258, 50)
        Me.BoutonsTva.ModeEdit = VELRELIA.ControlsLook.ModeEdit.aucun
        Me.BoutonsTva.Modification = True
        Me.BoutonsTva.ModificationEnabled = True
        Me.BoutonsTva.Name = "BoutonsTva"
        Me.BoutonsTva.Size = New System.Drawing.Size(78, 105)
        Me.BoutonsTva.Suppression = True
        Me.BoutonsTva.SuppressionEnabled = True
        Me.BoutonsTva.TabIndex = 4
        Me.BoutonsTva.TextAjouter = "Ajouter"
        Me.BoutonsTva.TextAnnuler = "Annuler"
        Me.BoutonsTva.TextModifier = "Modifier"
        Me.BoutonsTva.TextSupprimer = "Supprimer"
        '
        'lblTitreTva
        '
        Me.lblTitreTva.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreTva.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTva.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreTva.Name = "lblTitreTva"
        Me.lblTitreTva.Size = New System.Drawing.Size(422, 24)
        Me.lblTitreTva.TabIndex = 0
        Me.lblTitreTva.Text = "Configuration des taux de Tva"
        '
        'tabTarif
        '
        Appearance1.FontData.BoldAsString = "True"
        Me.tabTarif.ActiveTabAppearance = Appearance1
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabTarif.Appearance = Appearance2
        Me.tabTarif.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.tabTarif.ClientAreaAppearance = Appearance3
        Me.tabTarif.Controls.Add(Me.sharedPageDroitResto)
        Me.tabTarif.Controls.Add(Me.tabPageValidationChq)
        Me.tabTarif.Controls.Add(Me.tabPageConfiguration)
        Me.tabTarif.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabTarif.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabTarif.Location = New System.Drawing.Point(0, 0)
        Me.tabTarif.MinTabWidth = 120
        Me.tabTarif.Name = "tabTarif"
        Appearance5.BackColor = System.Drawing.Color.White
        Appearance5.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.FontData.Name = "Trebuchet MS"
        Appearance5.FontData.SizeInPoints = 10.0!
        Me.tabTarif.SelectedTabAppearance = Appearance5
        Me.tabTarif.SharedControlsPage = Me.sharedPageDroitResto
        Me.tabTarif.Size = New System.Drawing.Size(726, 491)
        Me.tabTarif.TabIndex = 187
        UltraTab1.Key = "Tarif"
        UltraTab1.TabPage = Me.tabPageValidationChq
        UltraTab1.Text = "Tarifs"
        UltraTab2.Key = "Tva"
        UltraTab2.TabPage = Me.tabPageConfiguration
        UltraTab2.Text = "Tva"
        Me.tabTarif.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabTarif.TabSize = New System.Drawing.Size(0, 30)
        Me.tabTarif.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'sharedPageDroitResto
        '
        Me.sharedPageDroitResto.Location = New System.Drawing.Point(-10000, -10000)
        Me.sharedPageDroitResto.Name = "sharedPageDroitResto"
        Me.sharedPageDroitResto.Size = New System.Drawing.Size(722, 455)
        '
        'frmTarif
        '
        Me.ClientSize = New System.Drawing.Size(734, 520)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.MaximumSize = New System.Drawing.Size(734, 520)
        Me.Name = "frmTarif"
        Me.Text = "Configuration des tarifs et Tva"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageValidationChq.ResumeLayout(False)
        Me.tabPageConfiguration.ResumeLayout(False)
        CType(Me.tabTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTarif.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
