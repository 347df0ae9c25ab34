<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMajorationGestion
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdMajoration = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.BoutonsMajoration = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreAppli = New Infragistics.Win.Misc.UltraLabel
        Me.cboMajoration = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.pnlForm.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        CType(Me.cboMajoration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Controls.Add(Me.lblTitreAppli)
        Me.pnlForm.Controls.Add(Me.cboMajoration)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grpPeriode)
        Me.pnlForm.Controls.Add(Me.grpSelection)
        Me.pnlForm.Controls.Add(Me.grdMajoration)
        Me.pnlForm.Controls.Add(Me.cboEtab)
        Me.pnlForm.Controls.Add(Me.BoutonsMajoration)
        Me.pnlForm.Size = New System.Drawing.Size(896, 562)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsMajoration, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdMajoration, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpPeriode, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboMajoration, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreAppli, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(14, 119)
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
        Me.grpPeriode.Location = New System.Drawing.Point(14, 50)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(407, 58)
        Me.grpPeriode.TabIndex = 2
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(5, 20)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(394, 37)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriode.TabIndex = 1
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Location = New System.Drawing.Point(428, 50)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(158, 58)
        Me.grpSelection.TabIndex = 3
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.TS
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
        Me.filterHote.Location = New System.Drawing.Point(8, 22)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(156, 26)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'grdMajoration
        '
        Me.grdMajoration.ActiveCell = Nothing
        Me.grdMajoration.ActiveRow = Nothing
        Me.grdMajoration.AfficheAucuneDonnee = True
        Me.grdMajoration.AfficheExpand = False
        Me.grdMajoration.AfficheExportExcel = False
        Me.grdMajoration.AfficheExportMail = False
        Me.grdMajoration.AfficheImprimer = False
        Me.grdMajoration.AfficheLigneActive = False
        Me.grdMajoration.AfficheNbLigne = True
        Me.grdMajoration.AfficheNbSelect = False
        Me.grdMajoration.AfficheRecherche = True
        Me.grdMajoration.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdMajoration.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdMajoration.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdMajoration.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdMajoration.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdMajoration.ColonneSelect = Nothing
        Me.grdMajoration.ColToSearch = Nothing
        Me.grdMajoration.ColumnsSortedByValue = Nothing
        Me.grdMajoration.CreationFilter = Nothing
        Me.grdMajoration.DataErrorCellAppearance = Appearance1
        Me.grdMajoration.DataSource = Nothing
        Me.grdMajoration.DefaultRowHeight = -1
        Me.grdMajoration.ExpandDetail = True
        Me.grdMajoration.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdMajoration.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdMajoration.LigneActive = 0
        Me.grdMajoration.Location = New System.Drawing.Point(14, 126)
        Me.grdMajoration.MarqueeText = ""
        Me.grdMajoration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdMajoration.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Invisible
        Me.grdMajoration.Name = "grdMajoration"
        Me.grdMajoration.NbSelect = 0
        Me.grdMajoration.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdMajoration.RowSelectorWidth = 0
        Me.grdMajoration.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdMajoration.RowSpacingBefore = -1
        Me.grdMajoration.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdMajoration.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdMajoration.Size = New System.Drawing.Size(784, 428)
        Me.grdMajoration.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdMajoration.TabIndex = 5
        Me.grdMajoration.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdMajoration.ToolTipText = ""
        Me.grdMajoration.UnSelectRow = True
        Me.grdMajoration.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(257, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Gestion des Majorations"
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
        'BoutonsMajoration
        '
        Me.BoutonsMajoration.Ajout = True
        Me.BoutonsMajoration.AjoutEnabled = True
        Me.BoutonsMajoration.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsMajoration.Cancel = False
        Me.BoutonsMajoration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsMajoration.Location = New System.Drawing.Point(807, 119)
        Me.BoutonsMajoration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.BoutonsMajoration.Modification = False
        Me.BoutonsMajoration.ModificationEnabled = True
        Me.BoutonsMajoration.Name = "BoutonsMajoration"
        Me.BoutonsMajoration.Size = New System.Drawing.Size(78, 84)
        Me.BoutonsMajoration.Suppression = True
        Me.BoutonsMajoration.SuppressionEnabled = True
        Me.BoutonsMajoration.TabIndex = 6
        Me.BoutonsMajoration.TextAjouter = "Ajouter"
        Me.BoutonsMajoration.TextAnnuler = "Annuler"
        Me.BoutonsMajoration.TextModifier = "Modifier"
        Me.BoutonsMajoration.TextSupprimer = "Supprimer"
        '
        'lblTitreAppli
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreAppli.Appearance = Appearance2
        Me.lblTitreAppli.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAppli.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAppli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAppli.Location = New System.Drawing.Point(598, 57)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(106, 16)
        Me.lblTitreAppli.TabIndex = 7
        Me.lblTitreAppli.Text = "Majoration sur"
        '
        'cboMajoration
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMajoration.Appearance = Appearance3
        Me.cboMajoration.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMajoration.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMajoration.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboMajoration.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboMajoration.Location = New System.Drawing.Point(598, 75)
        Me.cboMajoration.Name = "cboMajoration"
        Me.cboMajoration.Size = New System.Drawing.Size(200, 23)
        Me.cboMajoration.TabIndex = 8
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Location = New System.Drawing.Point(807, 209)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 19
        '
        'frmMajorationGestion
        '
        Me.ClientSize = New System.Drawing.Size(904, 591)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(910, 608)
        Me.Name = "frmMajorationGestion"
        Me.Text = "Majorations"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.grpPeriode.ResumeLayout(False)
        Me.grpSelection.ResumeLayout(False)
        CType(Me.cboMajoration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreAppli As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboMajoration As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents BoutonsMajoration As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grdMajoration As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
End Class
