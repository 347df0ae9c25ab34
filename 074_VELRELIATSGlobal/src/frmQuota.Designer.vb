<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuota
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuota))
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdQuota = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.BoutonsQuota = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreAppli = New Infragistics.Win.Misc.UltraLabel
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboUsage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreOppositionUsage = New Infragistics.Win.Misc.UltraLabel
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdCalculQuota = New Infragistics.Win.Misc.UltraButton
        Me.triQuota = New VELRELIA.ControlsLook.TS_ComboTri
        Me.grpImprimer = New System.Windows.Forms.GroupBox
        Me.pnlForm.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimer.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.grpImprimer)
        Me.pnlForm.Controls.Add(Me.cmdCalculQuota)
        Me.pnlForm.Controls.Add(Me.cboUsage)
        Me.pnlForm.Controls.Add(Me.lblTitreOppositionUsage)
        Me.pnlForm.Controls.Add(Me.lblTitreAppli)
        Me.pnlForm.Controls.Add(Me.cboAppli)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grpPeriode)
        Me.pnlForm.Controls.Add(Me.grpSelection)
        Me.pnlForm.Controls.Add(Me.grdQuota)
        Me.pnlForm.Controls.Add(Me.cboEtab)
        Me.pnlForm.Controls.Add(Me.BoutonsQuota)
        Me.pnlForm.Size = New System.Drawing.Size(896, 562)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsQuota, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdQuota, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpPeriode, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboAppli, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreAppli, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreOppositionUsage, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboUsage, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdCalculQuota, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpImprimer, 0)
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(13, 117)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 4
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.tsPeriode)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(14, 60)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(400, 58)
        Me.grpPeriode.TabIndex = 2
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(4, 20)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(396, 37)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriode.TabIndex = 1
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Location = New System.Drawing.Point(429, 60)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(161, 58)
        Me.grpSelection.TabIndex = 3
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = CType(0, VELRELIA.Global.Appli)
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
        Me.filterHote.Location = New System.Drawing.Point(10, 21)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(156, 26)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'grdQuota
        '
        Me.grdQuota.ActiveCell = Nothing
        Me.grdQuota.ActiveRow = Nothing
        Me.grdQuota.AfficheAucuneDonnee = True
        Me.grdQuota.AfficheExpand = False
        Me.grdQuota.AfficheExportExcel = False
        Me.grdQuota.AfficheExportMail = False
        Me.grdQuota.AfficheImprimer = False
        Me.grdQuota.AfficheLigneActive = False
        Me.grdQuota.AfficheNbLigne = True
        Me.grdQuota.AfficheNbSelect = False
        Me.grdQuota.AfficheRecherche = True
        Me.grdQuota.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdQuota.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdQuota.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdQuota.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdQuota.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdQuota.ColonneSelect = Nothing
        Me.grdQuota.ColToSearch = Nothing
        Me.grdQuota.ColumnsSortedByValue = Nothing
        Me.grdQuota.CreationFilter = Nothing
        Me.grdQuota.DataErrorCellAppearance = Appearance1
        Me.grdQuota.DataSource = Nothing
        Me.grdQuota.DefaultRowHeight = -1
        Me.grdQuota.ExpandDetail = True
        Me.grdQuota.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdQuota.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdQuota.LigneActive = 0
        Me.grdQuota.Location = New System.Drawing.Point(14, 124)
        Me.grdQuota.MarqueeText = ""
        Me.grdQuota.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Table
        Me.grdQuota.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Automatique
        Me.grdQuota.Name = "grdQuota"
        Me.grdQuota.NbSelect = 0
        Me.grdQuota.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdQuota.RowSelectorWidth = 0
        Me.grdQuota.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdQuota.RowSpacingBefore = -1
        Me.grdQuota.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdQuota.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdQuota.Size = New System.Drawing.Size(784, 430)
        Me.grdQuota.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdQuota.TabIndex = 5
        Me.grdQuota.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.Default
        Me.grdQuota.ToolTipText = ""
        Me.grdQuota.UnSelectRow = True
        Me.grdQuota.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(257, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Gestion des Quotas"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(273, 10)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(291, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'BoutonsQuota
        '
        Me.BoutonsQuota.Ajout = True
        Me.BoutonsQuota.AjoutEnabled = True
        Me.BoutonsQuota.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsQuota.Cancel = False
        Me.BoutonsQuota.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsQuota.Location = New System.Drawing.Point(804, 117)
        Me.BoutonsQuota.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Table
        Me.BoutonsQuota.Modification = False
        Me.BoutonsQuota.ModificationEnabled = True
        Me.BoutonsQuota.Name = "BoutonsQuota"
        Me.BoutonsQuota.Size = New System.Drawing.Size(78, 90)
        Me.BoutonsQuota.Suppression = False
        Me.BoutonsQuota.SuppressionEnabled = True
        Me.BoutonsQuota.TabIndex = 6
        Me.BoutonsQuota.TextAjouter = "Ajouter"
        Me.BoutonsQuota.TextAnnuler = "Annuler"
        Me.BoutonsQuota.TextModifier = "Modifier"
        Me.BoutonsQuota.TextSupprimer = "Supprimer"
        '
        'lblTitreAppli
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreAppli.Appearance = Appearance5
        Me.lblTitreAppli.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAppli.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAppli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAppli.Location = New System.Drawing.Point(596, 72)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(72, 16)
        Me.lblTitreAppli.TabIndex = 7
        Me.lblTitreAppli.Text = "Application"
        '
        'cboAppli
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance6
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(669, 69)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(129, 23)
        Me.cboAppli.TabIndex = 8
        '
        'cboUsage
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance3
        Me.cboUsage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboUsage.Location = New System.Drawing.Point(669, 91)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(129, 22)
        Me.cboUsage.TabIndex = 17
        '
        'lblTitreOppositionUsage
        '
        Me.lblTitreOppositionUsage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreOppositionUsage.Location = New System.Drawing.Point(596, 95)
        Me.lblTitreOppositionUsage.Name = "lblTitreOppositionUsage"
        Me.lblTitreOppositionUsage.Size = New System.Drawing.Size(51, 18)
        Me.lblTitreOppositionUsage.TabIndex = 13
        Me.lblTitreOppositionUsage.Text = "Usage"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(208, 9)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 19
        '
        'cmdCalculQuota
        '
        Appearance2.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdCalculQuota.Appearance = Appearance2
        Me.cmdCalculQuota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculQuota.Location = New System.Drawing.Point(804, 234)
        Me.cmdCalculQuota.Name = "cmdCalculQuota"
        Me.cmdCalculQuota.Size = New System.Drawing.Size(78, 28)
        Me.cmdCalculQuota.TabIndex = 20
        Me.cmdCalculQuota.Text = "Calcul"
        '
        'triQuota
        '
        Me.triQuota.BackColor = System.Drawing.SystemColors.Control
        Me.triQuota.DataValue = Nothing
        Me.triQuota.DisplayText = ""
        Me.triQuota.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triQuota.Location = New System.Drawing.Point(6, 17)
        Me.triQuota.Name = "triQuota"
        Me.triQuota.Ordre = CType(0, VELRELIA.Global.OrdreTri)
        Me.triQuota.Size = New System.Drawing.Size(196, 24)
        Me.triQuota.TabIndex = 22
        Me.triQuota.ValueList = ValueList1
        '
        'grpImprimer
        '
        Me.grpImprimer.Controls.Add(Me.triQuota)
        Me.grpImprimer.Controls.Add(Me.cmdImprimer)
        Me.grpImprimer.Location = New System.Drawing.Point(596, 9)
        Me.grpImprimer.Name = "grpImprimer"
        Me.grpImprimer.Size = New System.Drawing.Size(292, 50)
        Me.grpImprimer.TabIndex = 23
        Me.grpImprimer.TabStop = False
        Me.grpImprimer.Text = "Impression"
        '
        'frmQuota
        '
        Me.ClientSize = New System.Drawing.Size(904, 591)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(910, 608)
        Me.Name = "frmQuota"
        Me.Text = "Quotas"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.grpPeriode.ResumeLayout(False)
        Me.grpSelection.ResumeLayout(False)
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreAppli As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboAppli As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreOppositionUsage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents BoutonsQuota As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grdQuota As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cmdCalculQuota As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpImprimer As System.Windows.Forms.GroupBox
    Friend WithEvents triQuota As VELRELIA.ControlsLook.TS_ComboTri
End Class
