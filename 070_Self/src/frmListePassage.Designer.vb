<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListePassage
    Inherits System.Windows.Forms.Form

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents chkCarte0 As System.Windows.Forms.CheckBox
    Friend WithEvents tabPagePassage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdPassage As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdSupprimer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPassage As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents cmdImprimerAbsent As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdAbsents As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdCalculer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdVisualiserPassage As Infragistics.Win.Misc.UltraButton
    Friend WithEvents optPassage As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents EditionUsage As VELRELIA.ControlsLook.TS_ChkUsage
    Friend WithEvents filterPassage As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdImprimer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkAbsRepasInclureOpp As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListePassage))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPagePassage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdVisualiserPassage = New Infragistics.Win.Misc.UltraButton
        Me.optPassage = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grdPassage = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdSupprimer = New Infragistics.Win.Misc.UltraButton
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.EditionUsage = New VELRELIA.ControlsLook.TS_ChkUsage
        Me.filterPassage = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdImprimer = New Infragistics.Win.Misc.UltraButton
        Me.cmdImprimerAbsent = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkCarte0 = New System.Windows.Forms.CheckBox
        Me.cmdCalculer = New Infragistics.Win.Misc.UltraButton
        Me.grdAbsents = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabPassage = New VELRELIA.ControlsLook.TS_TabControl()
        Me.chkAbsRepasInclureOpp = New System.Windows.Forms.CheckBox
        Me.tabPagePassage.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.optPassage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.cmdImprimerAbsent.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.tabPassage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPassage.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPagePassage
        '
        Me.tabPagePassage.Controls.Add(Me.GroupBox3)
        Me.tabPagePassage.Controls.Add(Me.GroupBox2)
        Me.tabPagePassage.Controls.Add(Me.grdPassage)
        Me.tabPagePassage.Controls.Add(Me.cmdSupprimer)
        Me.tabPagePassage.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPagePassage.Name = "tabPagePassage"
        Me.tabPagePassage.Size = New System.Drawing.Size(1004, 689)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.UltraPictureBox2)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Location = New System.Drawing.Point(519, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(314, 87)
        Me.GroupBox3.TabIndex = 121
        Me.GroupBox3.TabStop = False
        '
        'UltraPictureBox2
        '
        Me.UltraPictureBox2.BackColor = System.Drawing.SystemColors.Control
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = resources.GetObject("UltraPictureBox2.Image")
        Me.UltraPictureBox2.Location = New System.Drawing.Point(8, 1)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 119
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.SystemColors.Control
        Me.Label42.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Navy
        Me.Label42.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label42.Location = New System.Drawing.Point(22, 27)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(288, 54)
        Me.Label42.TabIndex = 118
        Me.Label42.Text = "Pour éditer la liste des passages refusés, vous devez activer l'option - Enregistrer les tentatives de passages - dans la configuration du Self de LorbeVo."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdVisualiserPassage)
        Me.GroupBox2.Controls.Add(Me.optPassage)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(478, 87)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Passages"
        '
        'cmdVisualiserPassage
        '
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.cmdVisualiserPassage.Appearance = Appearance1
        Me.cmdVisualiserPassage.Location = New System.Drawing.Point(322, 28)
        Me.cmdVisualiserPassage.Name = "cmdVisualiserPassage"
        Me.cmdVisualiserPassage.Size = New System.Drawing.Size(136, 46)
        Me.cmdVisualiserPassage.TabIndex = 15
        Me.cmdVisualiserPassage.Text = "Visualiser"
        '
        'optPassage
        '
        Me.optPassage.BackColor = System.Drawing.SystemColors.Control
        Me.optPassage.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPassage.CheckedIndex = 0
        ValueListItem1.DataValue = "accepte"
        ValueListItem1.DisplayText = "Acceptés"
        ValueListItem2.DataValue = "refuse"
        ValueListItem2.DisplayText = "Refusés"
        Me.optPassage.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optPassage.ItemSpacingHorizontal = 30
        Me.optPassage.Location = New System.Drawing.Point(37, 40)
        Me.optPassage.Name = "optPassage"
        Me.optPassage.Size = New System.Drawing.Size(279, 34)
        Me.optPassage.TabIndex = 14
        Me.optPassage.Text = "Acceptés"
        Me.optPassage.TextIndentation = 6
        '
        'grdPassage
        '
        Me.grdPassage.ActiveCell = Nothing
        Me.grdPassage.ActiveRow = Nothing
        Me.grdPassage.AfficheAucuneDonnee = False
        Me.grdPassage.AfficheExpand = False
        Me.grdPassage.AfficheExportExcel = True
        Me.grdPassage.AfficheExportMail = False
        Me.grdPassage.AfficheImprimer = False
        Me.grdPassage.AfficheLigneActive = False
        Me.grdPassage.AfficheNbLigne = True
        Me.grdPassage.AfficheNbSelect = False
        Me.grdPassage.AfficheRecherche = False
        Me.grdPassage.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdPassage.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdPassage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdPassage.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPassage.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdPassage.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdPassage.ColonneSelect = Nothing
        Me.grdPassage.ColToSearch = Nothing
        Me.grdPassage.ColumnsSortedByValue = CType(resources.GetObject("grdPassage.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPassage.CreationFilter = Nothing
        Me.grdPassage.DataErrorCellAppearance = Appearance2
        Me.grdPassage.DataSource = Nothing
        Me.grdPassage.DefaultRowHeight = -1
        Me.grdPassage.ExpandDetail = True
        Me.grdPassage.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdPassage.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdPassage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPassage.LigneActive = 0
        Me.grdPassage.Location = New System.Drawing.Point(18, 96)
        Me.grdPassage.MarqueeText = ""
        Me.grdPassage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdPassage.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Natif
        Me.grdPassage.Name = "grdPassage"
        Me.grdPassage.NbSelect = 0
        Me.grdPassage.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPassage.RowSelectorWidth = 0
        Me.grdPassage.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdPassage.RowSpacingBefore = -1
        Me.grdPassage.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPassage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPassage.Size = New System.Drawing.Size(807, 579)
        Me.grdPassage.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdPassage.TabIndex = 1
        Me.grdPassage.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPassage.ToolTipText = ""
        Me.grdPassage.UnSelectRow = True
        Me.grdPassage.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdSupprimer
        '
        Me.cmdSupprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        Me.cmdSupprimer.Appearance = Appearance3
        Me.cmdSupprimer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdSupprimer.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSupprimer.ImageSize = New System.Drawing.Size(22, 22)
        Me.cmdSupprimer.Location = New System.Drawing.Point(842, 168)
        Me.cmdSupprimer.Name = "cmdSupprimer"
        Me.cmdSupprimer.Size = New System.Drawing.Size(140, 47)
        Me.cmdSupprimer.TabIndex = 6
        Me.cmdSupprimer.Text = "&Supprimer"
        Me.cmdSupprimer.Visible = False
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        Me.cmdFermer.Appearance = Appearance4
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdFermer.Location = New System.Drawing.Point(842, 95)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(140, 47)
        Me.cmdFermer.TabIndex = 16
        Me.cmdFermer.Text = "&Fermer"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.EditionUsage)
        Me.GroupBox1.Controls.Add(Me.filterPassage)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(842, 392)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(140, 210)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Compléments"
        '
        'EditionUsage
        '
        Me.EditionUsage.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.EditionUsage.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditionUsage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditionUsage.Interval = 5
        Me.EditionUsage.Location = New System.Drawing.Point(13, 29)
        Me.EditionUsage.Name = "EditionUsage"
        Me.EditionUsage.Size = New System.Drawing.Size(117, 109)
        Me.EditionUsage.TabIndex = 12
        Me.EditionUsage.Valeur = ""
        '
        'filterPassage
        '
        Me.filterPassage.Appli = VELRELIA.[Global].Appli.Aucune
        Me.filterPassage.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.filterPassage.Checked = False
        Me.filterPassage.Detail = False
        Me.filterPassage.Etab_Id = 0
        Me.filterPassage.FicheBloque = False
        Me.filterPassage.FicheCache = False
        Me.filterPassage.FicheSupprime = False
        Me.filterPassage.Fichier = Nothing
        Me.filterPassage.FiltreFicheBloque = False
        Me.filterPassage.FiltreFicheCache = False
        Me.filterPassage.FiltreFicheSupprime = False
        Me.filterPassage.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterPassage.Location = New System.Drawing.Point(12, 144)
        Me.filterPassage.Name = "filterPassage"
        Me.filterPassage.Size = New System.Drawing.Size(118, 60)
        Me.filterPassage.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterPassage.TabIndex = 11
        Me.filterPassage.WhereValue = ""
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        Me.cmdImprimer.Appearance = Appearance5
        Me.cmdImprimer.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.ImageSize = New System.Drawing.Size(26, 26)
        Me.cmdImprimer.Location = New System.Drawing.Point(842, 630)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(140, 47)
        Me.cmdImprimer.TabIndex = 15
        Me.cmdImprimer.Text = "&Imprimer"
        '
        'cmdImprimerAbsent
        '
        Me.cmdImprimerAbsent.Controls.Add(Me.GroupBox4)
        Me.cmdImprimerAbsent.Controls.Add(Me.grdAbsents)
        Me.cmdImprimerAbsent.Controls.Add(Me.cmdFermer)
        Me.cmdImprimerAbsent.Controls.Add(Me.GroupBox1)
        Me.cmdImprimerAbsent.Controls.Add(Me.cmdImprimer)
        Me.cmdImprimerAbsent.Location = New System.Drawing.Point(2, 39)
        Me.cmdImprimerAbsent.Name = "cmdImprimerAbsent"
        Me.cmdImprimerAbsent.Size = New System.Drawing.Size(1004, 689)
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkAbsRepasInclureOpp)
        Me.GroupBox4.Controls.Add(Me.chkCarte0)
        Me.GroupBox4.Controls.Add(Me.cmdCalculer)
        Me.GroupBox4.Location = New System.Drawing.Point(18, 2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(564, 87)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Absents"
        '
        'chkCarte0
        '
        Me.chkCarte0.AutoSize = True
        Me.chkCarte0.Location = New System.Drawing.Point(37, 25)
        Me.chkCarte0.Name = "chkCarte0"
        Me.chkCarte0.Size = New System.Drawing.Size(324, 27)
        Me.chkCarte0.TabIndex = 9
        Me.chkCarte0.Text = "Inclure les convives sans carte"
        Me.chkCarte0.UseVisualStyleBackColor = True
        '
        'cmdCalculer
        '
        Me.cmdCalculer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.Image = resources.GetObject("Appearance6.Image")
        Me.cmdCalculer.Appearance = Appearance6
        Me.cmdCalculer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCalculer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdCalculer.Location = New System.Drawing.Point(402, 26)
        Me.cmdCalculer.Name = "cmdCalculer"
        Me.cmdCalculer.Size = New System.Drawing.Size(140, 47)
        Me.cmdCalculer.TabIndex = 3
        Me.cmdCalculer.Text = "&Calculer"
        '
        'grdAbsents
        '
        Me.grdAbsents.ActiveCell = Nothing
        Me.grdAbsents.ActiveRow = Nothing
        Me.grdAbsents.AfficheAucuneDonnee = True
        Me.grdAbsents.AfficheExpand = False
        Me.grdAbsents.AfficheExportExcel = True
        Me.grdAbsents.AfficheExportMail = False
        Me.grdAbsents.AfficheImprimer = False
        Me.grdAbsents.AfficheLigneActive = False
        Me.grdAbsents.AfficheNbLigne = True
        Me.grdAbsents.AfficheNbSelect = False
        Me.grdAbsents.AfficheRecherche = False
        Me.grdAbsents.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdAbsents.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdAbsents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAbsents.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdAbsents.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdAbsents.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdAbsents.ColonneSelect = Nothing
        Me.grdAbsents.ColToSearch = Nothing
        Me.grdAbsents.ColumnsSortedByValue = CType(resources.GetObject("grdAbsents.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdAbsents.CreationFilter = Nothing
        Me.grdAbsents.DataErrorCellAppearance = Appearance7
        Me.grdAbsents.DataSource = Nothing
        Me.grdAbsents.DefaultRowHeight = -1
        Me.grdAbsents.ExpandDetail = True
        Me.grdAbsents.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdAbsents.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdAbsents.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAbsents.LigneActive = 0
        Me.grdAbsents.Location = New System.Drawing.Point(18, 96)
        Me.grdAbsents.MarqueeText = ""
        Me.grdAbsents.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdAbsents.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Natif
        Me.grdAbsents.Name = "grdAbsents"
        Me.grdAbsents.NbSelect = 0
        Me.grdAbsents.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdAbsents.RowSelectorWidth = 0
        Me.grdAbsents.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdAbsents.RowSpacingBefore = -1
        Me.grdAbsents.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdAbsents.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdAbsents.Size = New System.Drawing.Size(807, 577)
        Me.grdAbsents.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdAbsents.TabIndex = 1
        Me.grdAbsents.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdAbsents.ToolTipText = ""
        Me.grdAbsents.UnSelectRow = True
        Me.grdAbsents.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1004, 689)
        '
        'tabPassage
        '
        Appearance8.FontData.BoldAsString = "True"
        Me.tabPassage.ActiveTabAppearance = Appearance8
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabPassage.Appearance = Appearance9
        Me.tabPassage.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabPassage.Controls.Add(Me.tabPagePassage)
        Me.tabPassage.Controls.Add(Me.cmdImprimerAbsent)
        Me.tabPassage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPassage.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPassage.Location = New System.Drawing.Point(0, 0)
        Me.tabPassage.MinTabWidth = 290
        Me.tabPassage.Name = "tabPassage"
        Appearance10.BackColor = System.Drawing.Color.White
        Appearance10.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance10.FontData.BoldAsString = "True"
        Appearance10.FontData.Name = "Trebuchet MS"
        Appearance10.FontData.SizeInPoints = 16.0!
        Me.tabPassage.SelectedTabAppearance = Appearance10
        Me.tabPassage.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.cmdFermer, Me.GroupBox1, Me.cmdImprimer})
        Me.tabPassage.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabPassage.Size = New System.Drawing.Size(1008, 730)
        Me.tabPassage.TabIndex = 107
        UltraTab1.Key = "passage"
        UltraTab1.TabPage = Me.tabPagePassage
        UltraTab1.Text = "Listes des &Passages"
        UltraTab2.Key = "absent"
        UltraTab2.TabPage = Me.cmdImprimerAbsent
        UltraTab2.Text = "Liste des &absents"
        Me.tabPassage.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabPassage.TabSize = New System.Drawing.Size(0, 35)
        Me.tabPassage.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'chkAbsRepasInclureOpp
        '
        Me.chkAbsRepasInclureOpp.AutoSize = True
        Me.chkAbsRepasInclureOpp.Location = New System.Drawing.Point(37, 53)
        Me.chkAbsRepasInclureOpp.Name = "chkAbsRepasInclureOpp"
        Me.chkAbsRepasInclureOpp.Size = New System.Drawing.Size(327, 27)
        Me.chkAbsRepasInclureOpp.TabIndex = 10
        Me.chkAbsRepasInclureOpp.Text = "Inclure les hôtes en opposition"
        Me.chkAbsRepasInclureOpp.UseVisualStyleBackColor = True
        '
        'frmListePassage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.tabPassage)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(1024, 768)
        Me.MinimumSize = New System.Drawing.Size(814, 628)
        Me.Name = "frmListePassage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liste des Passages"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabPagePassage.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.optPassage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.cmdImprimerAbsent.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.tabPassage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPassage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
