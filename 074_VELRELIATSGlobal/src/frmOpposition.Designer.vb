<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpposition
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Cliquez sur l'entête de la colonne pour trier les données", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpposition))
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdOpposition = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.BoutonsOpposition = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreAppli = New Infragistics.Win.Misc.UltraLabel
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboUsage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreOppositionUsage = New Infragistics.Win.Misc.UltraLabel
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboProvenance = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblProvenance = New Infragistics.Win.Misc.UltraLabel
        Me.cmdNettoyerOpposition = New Infragistics.Win.Misc.UltraButton
        Me.grpOption = New System.Windows.Forms.GroupBox
        Me.grdOppositionRaison = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboProvenance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.grdOppositionRaison)
        Me.pnlForm.Controls.Add(Me.grpOption)
        Me.pnlForm.Controls.Add(Me.cmdNettoyerOpposition)
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grpPeriode)
        Me.pnlForm.Controls.Add(Me.grpSelection)
        Me.pnlForm.Controls.Add(Me.grdOpposition)
        Me.pnlForm.Controls.Add(Me.cboEtab)
        Me.pnlForm.Controls.Add(Me.BoutonsOpposition)
        Me.pnlForm.Size = New System.Drawing.Size(896, 562)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsOpposition, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdOpposition, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpPeriode, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdNettoyerOpposition, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpOption, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdOppositionRaison, 0)
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(14, 186)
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
        Me.grpPeriode.Size = New System.Drawing.Size(166, 137)
        Me.grpPeriode.TabIndex = 2
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(13, 29)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(150, 82)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriode.TabIndex = 1
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Location = New System.Drawing.Point(189, 50)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(111, 137)
        Me.grpSelection.TabIndex = 3
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.fTous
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
        Me.filterHote.Location = New System.Drawing.Point(18, 40)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(87, 61)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'grdOpposition
        '
        Me.grdOpposition.ActiveCell = Nothing
        Me.grdOpposition.ActiveRow = Nothing
        Me.grdOpposition.AfficheAjoutPanier = False
        Me.grdOpposition.AfficheAucuneDonnee = True
        Me.grdOpposition.AfficheExpand = False
        Me.grdOpposition.AfficheExportExcel = False
        Me.grdOpposition.AfficheExportMail = False
        Me.grdOpposition.AfficheImprimer = False
        Me.grdOpposition.AfficheLigneActive = False
        Me.grdOpposition.AfficheNbLigne = True
        Me.grdOpposition.AfficheNbSelect = False
        Me.grdOpposition.AfficheRecherche = True
        Me.grdOpposition.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdOpposition.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdOpposition.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdOpposition.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdOpposition.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdOpposition.ColonneSelect = Nothing
        Me.grdOpposition.ColToSearch = Nothing
        Me.grdOpposition.ColumnsSortedByValue = CType(resources.GetObject("grdOpposition.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdOpposition.CreationFilter = Nothing
        Me.grdOpposition.DataErrorCellAppearance = Appearance26
        Me.grdOpposition.DataSource = Nothing
        Me.grdOpposition.DefaultRowHeight = -1
        Me.grdOpposition.ExpandDetail = True
        Me.grdOpposition.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdOpposition.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdOpposition.LigneActive = 0
        Me.grdOpposition.Location = New System.Drawing.Point(14, 193)
        Me.grdOpposition.MarqueeText = ""
        Me.grdOpposition.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Affichage
        Me.grdOpposition.ModeExpand = VELRELIA.ControlsLook.ModeExpand.MultiExtend
        Me.grdOpposition.Name = "grdOpposition"
        Me.grdOpposition.NbSelect = 0
        Me.grdOpposition.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdOpposition.RowSelectorWidth = 0
        Me.grdOpposition.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdOpposition.RowSpacingBefore = -1
        Me.grdOpposition.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdOpposition.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdOpposition.Size = New System.Drawing.Size(784, 360)
        Me.grdOpposition.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdOpposition.TabIndex = 5
        Me.grdOpposition.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdOpposition.ToolTipText = ""
        Me.grdOpposition.UnSelectRow = True
        Me.grdOpposition.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(257, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Gestion des Oppositions"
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
        'BoutonsOpposition
        '
        Me.BoutonsOpposition.Ajout = True
        Me.BoutonsOpposition.AjoutEnabled = True
        Me.BoutonsOpposition.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsOpposition.Cancel = False
        Me.BoutonsOpposition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsOpposition.Location = New System.Drawing.Point(807, 186)
        Me.BoutonsOpposition.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Affichage
        Me.BoutonsOpposition.Modification = False
        Me.BoutonsOpposition.ModificationEnabled = True
        Me.BoutonsOpposition.Name = "BoutonsOpposition"
        Me.BoutonsOpposition.Size = New System.Drawing.Size(78, 84)
        Me.BoutonsOpposition.Suppression = False
        Me.BoutonsOpposition.SuppressionEnabled = True
        Me.BoutonsOpposition.TabIndex = 6
        Me.BoutonsOpposition.TextAjouter = "Ajouter"
        Me.BoutonsOpposition.TextAnnuler = "Annuler"
        Me.BoutonsOpposition.TextModifier = "Modifier"
        Me.BoutonsOpposition.TextSupprimer = "Supprimer"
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
        Me.lblTitreAppli.Location = New System.Drawing.Point(21, 30)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(72, 16)
        Me.lblTitreAppli.TabIndex = 7
        Me.lblTitreAppli.Text = "Application"
        '
        'cboAppli
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance3
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(99, 29)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(132, 23)
        Me.cboAppli.TabIndex = 8
        '
        'cboUsage
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance4
        Me.cboUsage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboUsage.Location = New System.Drawing.Point(99, 58)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(132, 22)
        Me.cboUsage.TabIndex = 17
        '
        'lblTitreOppositionUsage
        '
        Me.lblTitreOppositionUsage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreOppositionUsage.Location = New System.Drawing.Point(21, 60)
        Me.lblTitreOppositionUsage.Name = "lblTitreOppositionUsage"
        Me.lblTitreOppositionUsage.Size = New System.Drawing.Size(51, 18)
        Me.lblTitreOppositionUsage.TabIndex = 13
        Me.lblTitreOppositionUsage.Text = "Usage"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Location = New System.Drawing.Point(807, 299)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 19
        UltraToolTipInfo7.ToolTipText = "Cliquez sur l'entête de la colonne pour trier les données"
        Me.ToolTip.SetUltraToolTip(Me.cmdImprimer, UltraToolTipInfo7)
        '
        'cboProvenance
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboProvenance.Appearance = Appearance1
        Me.cboProvenance.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboProvenance.Location = New System.Drawing.Point(99, 86)
        Me.cboProvenance.Name = "cboProvenance"
        Me.cboProvenance.Size = New System.Drawing.Size(132, 22)
        Me.cboProvenance.TabIndex = 21
        '
        'lblProvenance
        '
        Me.lblProvenance.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvenance.Location = New System.Drawing.Point(21, 89)
        Me.lblProvenance.Name = "lblProvenance"
        Me.lblProvenance.Size = New System.Drawing.Size(72, 18)
        Me.lblProvenance.TabIndex = 20
        Me.lblProvenance.Text = "Provenance"
        '
        'cmdNettoyerOpposition
        '
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdNettoyerOpposition.Appearance = Appearance6
        Me.cmdNettoyerOpposition.Enabled = False
        Me.cmdNettoyerOpposition.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNettoyerOpposition.Location = New System.Drawing.Point(807, 459)
        Me.cmdNettoyerOpposition.Name = "cmdNettoyerOpposition"
        Me.cmdNettoyerOpposition.Size = New System.Drawing.Size(78, 28)
        Me.cmdNettoyerOpposition.TabIndex = 5
        Me.cmdNettoyerOpposition.Text = "Nettoyer"
        '
        'grpOption
        '
        Me.grpOption.Controls.Add(Me.lblTitreAppli)
        Me.grpOption.Controls.Add(Me.cboAppli)
        Me.grpOption.Controls.Add(Me.cboProvenance)
        Me.grpOption.Controls.Add(Me.lblTitreOppositionUsage)
        Me.grpOption.Controls.Add(Me.lblProvenance)
        Me.grpOption.Controls.Add(Me.cboUsage)
        Me.grpOption.Location = New System.Drawing.Point(309, 50)
        Me.grpOption.Name = "grpOption"
        Me.grpOption.Size = New System.Drawing.Size(241, 137)
        Me.grpOption.TabIndex = 22
        Me.grpOption.TabStop = False
        Me.grpOption.Text = "Options de recherche"
        '
        'grdOppositionRaison
        '
        Me.grdOppositionRaison.AfficheAjoutPanier = False
        Me.grdOppositionRaison.AfficheExpand = False
        Me.grdOppositionRaison.AfficheExportExcel = False
        Me.grdOppositionRaison.AfficheNbLigne = True
        Me.grdOppositionRaison.AfficheNbSelect = True
        Me.grdOppositionRaison.AfficheRecherche = False
        Me.grdOppositionRaison.Appli = VELRELIA.Global.Appli.fTous
        Me.grdOppositionRaison.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdOppositionRaison.BackColor = System.Drawing.Color.Gainsboro
        Me.grdOppositionRaison.CheckBoxOnColumnHeaderGrid = False
        Me.grdOppositionRaison.DataSource = Nothing
        Me.grdOppositionRaison.Etab = 0
        Me.grdOppositionRaison.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.FontData.Name = "Tahoma"
        Appearance5.FontData.SizeInPoints = 8.0!
        Appearance5.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance5.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdOppositionRaison.HeaderAppearance = Appearance5
        Me.grdOppositionRaison.HeaderFontData = Appearance5.FontData
        Me.grdOppositionRaison.Location = New System.Drawing.Point(560, 57)
        Me.grdOppositionRaison.MarqueeText = ""
        Me.grdOppositionRaison.Name = "grdOppositionRaison"
        Me.grdOppositionRaison.Size = New System.Drawing.Size(238, 130)
        Me.grdOppositionRaison.TabIndex = 23
        Me.grdOppositionRaison.TextGrid = ""
        Me.grdOppositionRaison.Valeur = ""
        Me.grdOppositionRaison.ValeurArray = CType(resources.GetObject("grdOppositionRaison.ValeurArray"), System.Collections.ArrayList)
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'frmOpposition
        '
        Me.ClientSize = New System.Drawing.Size(904, 591)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(910, 608)
        Me.Name = "frmOpposition"
        Me.Text = "Oppositions"
        Me.pnlForm.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        Me.grpSelection.ResumeLayout(False)
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboProvenance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOption.ResumeLayout(False)
        Me.grpOption.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreAppli As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboAppli As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreOppositionUsage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents BoutonsOpposition As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grdOpposition As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cboProvenance As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblProvenance As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdNettoyerOpposition As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpOption As System.Windows.Forms.GroupBox
    Friend WithEvents grdOppositionRaison As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

End Class
