Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle doit être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Supprimer tous les quotas passés.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mode d'affichage du calendrier :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Mode présence : seuls les jours de présence sont affichés (en vert)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Mode absence : seuls les jours d'absence sont affichés (en rouge)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mode d'affichage du calendrier :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Mode présence : seuls les jours de présence sont affichés (en vert)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Mode absence : seuls les jours d'absence sont affichés (en rouge)", Infragistics.Win.ToolTipImage.Default, "Configuration du logiciel", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Effacer toutes les présences", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHote))
        Me.cmdNettoyerQuota.Location = New System.Drawing.Point(487, 432)
        Me.cmdNettoyerQuota.Name = "cmdNettoyerQuota"
        Me.cmdNettoyerQuota.Size = New System.Drawing.Size(78, 28)
        Me.cmdNettoyerQuota.TabIndex = 5
        Me.cmdNettoyerQuota.Text = "Nettoyer"
        UltraToolTipInfo17.ToolTipText = "Supprimer tous les quotas passés."
        Me.ToolTip.SetUltraToolTip(Me.cmdNettoyerQuota, UltraToolTipInfo17)
        Me.UltraPictureBox15.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox15.Image = CType(resources.GetObject("UltraPictureBox15.Image"), System.Drawing.Image)
        Me.UltraPictureBox15.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox15.Name = "UltraPictureBox15"
        Me.UltraPictureBox15.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox15.TabIndex = 0
        Me.UltraPictureBox15.TabStop = False
        Me.BoutonsQuota.Ajout = True
        Me.BoutonsQuota.AjoutEnabled = True
        Me.BoutonsQuota.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsQuota.Cancel = False
        Me.BoutonsQuota.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsQuota.Location = New System.Drawing.Point(488, 42)
        Me.BoutonsQuota.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Select
        Me.BoutonsQuota.Modification = True
        Me.BoutonsQuota.ModificationEnabled = True
        Me.BoutonsQuota.Name = "BoutonsQuota"
        Me.BoutonsQuota.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsQuota.Suppression = True
        Me.BoutonsQuota.SuppressionEnabled = True
        Me.BoutonsQuota.TabIndex = 3
        Me.BoutonsQuota.TextAjouter = "Ajouter"
        Me.BoutonsQuota.TextAnnuler = "Annuler"
        Me.BoutonsQuota.TextModifier = "Modifier"
        Me.BoutonsQuota.TextSupprimer = "Supprimer"
        Me.grdQuota.ActiveCell = Nothing
        Me.grdQuota.ActiveRow = Nothing
        Me.grdQuota.AfficheAjoutPanier = False
        Me.grdQuota.AfficheAucuneDonnee = False
        Me.grdQuota.AfficheExpand = True
        Me.grdQuota.AfficheExportExcel = False
        Me.grdQuota.AfficheExportMail = False
        Me.grdQuota.AfficheImprimer = True
        Me.grdQuota.AfficheLigneActive = False
        Me.grdQuota.AfficheNbLigne = True
        Me.grdQuota.AfficheNbSelect = False
        Me.grdQuota.AfficheRecherche = False
        Me.grdQuota.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdQuota.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdQuota.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdQuota.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdQuota.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdQuota.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdQuota.ColonneSelect = Nothing
        Me.grdQuota.ColToSearch = Nothing
        Me.grdQuota.ColumnsSortedByValue = CType(resources.GetObject("grdQuota.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdQuota.CreationFilter = Nothing
        Me.grdQuota.DataErrorCellAppearance = Appearance3
        Me.grdQuota.DataSource = Nothing
        Me.grdQuota.DefaultRowHeight = -1
        Me.grdQuota.ExpandDetail = True
        Me.grdQuota.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdQuota.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdQuota.LigneActive = 0
        Me.grdQuota.Location = New System.Drawing.Point(10, 50)
        Me.grdQuota.MarqueeText = ""
        Me.grdQuota.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Select
        Me.grdQuota.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expandable
        Me.grdQuota.Name = "grdQuota"
        Me.grdQuota.NbSelect = CType(0, Long)
        Me.grdQuota.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdQuota.RowSelectorWidth = 0
        Me.grdQuota.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdQuota.RowSpacingBefore = -1
        Me.grdQuota.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdQuota.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdQuota.Size = New System.Drawing.Size(464, 425)
        Me.grdQuota.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdQuota.TabIndex = 2
        Me.grdQuota.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdQuota.ToolTipText = ""
        Me.grdQuota.UnSelectRow = True
        Me.grdQuota.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.ForeColor = System.Drawing.Color.Navy
        Appearance7.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreConfigurationQuota.Appearance = Appearance7
        Me.lblTitreConfigurationQuota.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationQuota.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreConfigurationQuota.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigurationQuota.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreConfigurationQuota.Name = "lblTitreConfigurationQuota"
        Me.lblTitreConfigurationQuota.Size = New System.Drawing.Size(87, 20)
        Me.lblTitreConfigurationQuota.TabIndex = 0
        Me.lblTitreConfigurationQuota.Text = "Quotas"
        Me.UltraTabPageControl1.Controls.Add(Me.grpPeriode)
        Me.UltraTabPageControl1.Controls.Add(Me.cmdImprimerMajorationHisto)
        Me.UltraTabPageControl1.Controls.Add(Me.lnkPropagerMajoration)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPictureBox4)
        Me.UltraTabPageControl1.Controls.Add(Me.grdMajorationHisto)
        Me.UltraTabPageControl1.Controls.Add(Me.grdMajoration)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl1.Controls.Add(Me.BoutonsMajorationHisto)
        Me.UltraTabPageControl1.Controls.Add(Me.BoutonsMajoration)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTitrePlageHoraire)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(573, 487)
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtMajorationHisto)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpPeriode.Location = New System.Drawing.Point(11, 38)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(465, 61)
        Me.grpPeriode.TabIndex = 12
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        Me.dtMajorationHisto.BackColor = System.Drawing.Color.Transparent
        Me.dtMajorationHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtMajorationHisto.HeureVisible = False
        Me.dtMajorationHisto.Location = New System.Drawing.Point(22, 22)
        Me.dtMajorationHisto.MonthPeriode = False
        Me.dtMajorationHisto.Name = "dtMajorationHisto"
        Me.dtMajorationHisto.Size = New System.Drawing.Size(399, 37)
        Me.dtMajorationHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.dtMajorationHisto.TabIndex = 1
        Me.cmdImprimerMajorationHisto.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerMajorationHisto.Location = New System.Drawing.Point(487, 202)
        Me.cmdImprimerMajorationHisto.Name = "cmdImprimerMajorationHisto"
        Me.cmdImprimerMajorationHisto.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimerMajorationHisto.TabIndex = 11
        Me.lnkPropagerMajoration.Location = New System.Drawing.Point(117, 348)
        Me.lnkPropagerMajoration.Name = "lnkPropagerMajoration"
        Me.lnkPropagerMajoration.Size = New System.Drawing.Size(82, 20)
        Me.lnkPropagerMajoration.TabIndex = 10
        Me.lnkPropagerMajoration.Text = "Propager"
        Me.lnkPropagerMajoration.ToolTipText = "Diffuse la majoration sélectionnée vers une sélection d'individus."
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), System.Drawing.Image)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox4.TabIndex = 9
        Me.UltraPictureBox4.TabStop = False
        Me.grdMajorationHisto.ActiveCell = Nothing
        Me.grdMajorationHisto.ActiveRow = Nothing
        Me.grdMajorationHisto.AfficheAjoutPanier = False
        Me.grdMajorationHisto.AfficheAucuneDonnee = False
        Me.grdMajorationHisto.AfficheExpand = True
        Me.grdMajorationHisto.AfficheExportExcel = True
        Me.grdMajorationHisto.AfficheExportMail = False
        Me.grdMajorationHisto.AfficheImprimer = False
        Me.grdMajorationHisto.AfficheLigneActive = False
        Me.grdMajorationHisto.AfficheNbLigne = True
        Me.grdMajorationHisto.AfficheNbSelect = False
        Me.grdMajorationHisto.AfficheRecherche = False
        Me.grdMajorationHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdMajorationHisto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdMajorationHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdMajorationHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdMajorationHisto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdMajorationHisto.ColonneSelect = Nothing
        Me.grdMajorationHisto.ColToSearch = Nothing
        Me.grdMajorationHisto.ColumnsSortedByValue = CType(resources.GetObject("grdMajorationHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdMajorationHisto.CreationFilter = Nothing
        Me.grdMajorationHisto.DataErrorCellAppearance = Appearance11
        Me.grdMajorationHisto.DataSource = Nothing
        Me.grdMajorationHisto.DefaultRowHeight = -1
        Me.grdMajorationHisto.ExpandDetail = True
        Me.grdMajorationHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdMajorationHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdMajorationHisto.LigneActive = 0
        Me.grdMajorationHisto.Location = New System.Drawing.Point(10, 108)
        Me.grdMajorationHisto.MarqueeText = ""
        Me.grdMajorationHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Select
        Me.grdMajorationHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expandable
        Me.grdMajorationHisto.Name = "grdMajorationHisto"
        Me.grdMajorationHisto.NbSelect = CType(0, Long)
        Me.grdMajorationHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdMajorationHisto.RowSelectorWidth = 0
        Me.grdMajorationHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdMajorationHisto.RowSpacingBefore = -1
        Me.grdMajorationHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdMajorationHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdMajorationHisto.Size = New System.Drawing.Size(466, 233)
        Me.grdMajorationHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdMajorationHisto.TabIndex = 8
        Me.grdMajorationHisto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdMajorationHisto.ToolTipText = ""
        Me.grdMajorationHisto.UnSelectRow = True
        Me.grdMajorationHisto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        Me.grdMajoration.ActiveCell = Nothing
        Me.grdMajoration.ActiveRow = Nothing
        Me.grdMajoration.AfficheAjoutPanier = False
        Me.grdMajoration.AfficheAucuneDonnee = False
        Me.grdMajoration.AfficheExpand = False
        Me.grdMajoration.AfficheExportExcel = False
        Me.grdMajoration.AfficheExportMail = False
        Me.grdMajoration.AfficheImprimer = False
        Me.grdMajoration.AfficheLigneActive = False
        Me.grdMajoration.AfficheNbLigne = False
        Me.grdMajoration.AfficheNbSelect = False
        Me.grdMajoration.AfficheRecherche = False
        Me.grdMajoration.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdMajoration.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdMajoration.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdMajoration.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdMajoration.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdMajoration.ColonneSelect = Nothing
        Me.grdMajoration.ColToSearch = Nothing
        Me.grdMajoration.ColumnsSortedByValue = CType(resources.GetObject("grdMajoration.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdMajoration.CreationFilter = Nothing
        Me.grdMajoration.DataErrorCellAppearance = Appearance41
        Me.grdMajoration.DataSource = Nothing
        Me.grdMajoration.DefaultRowHeight = -1
        Me.grdMajoration.ExpandDetail = True
        Me.grdMajoration.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdMajoration.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdMajoration.LigneActive = 0
        Me.grdMajoration.Location = New System.Drawing.Point(10, 370)
        Me.grdMajoration.MarqueeText = ""
        Me.grdMajoration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Select
        Me.grdMajoration.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expandable
        Me.grdMajoration.Name = "grdMajoration"
        Me.grdMajoration.NbSelect = CType(0, Long)
        Me.grdMajoration.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdMajoration.RowSelectorWidth = 0
        Me.grdMajoration.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdMajoration.RowSpacingBefore = -1
        Me.grdMajoration.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdMajoration.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdMajoration.Size = New System.Drawing.Size(466, 108)
        Me.grdMajoration.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdMajoration.TabIndex = 8
        Me.grdMajoration.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdMajoration.ToolTipText = ""
        Me.grdMajoration.UnSelectRow = True
        Me.grdMajoration.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        Appearance53.BackColor = System.Drawing.Color.Transparent
        Appearance53.ForeColor = System.Drawing.Color.Navy
        Appearance53.ForeColorDisabled = System.Drawing.Color.Navy
        Me.UltraLabel1.Appearance = Appearance53
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(50, 15)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(149, 17)
        Me.UltraLabel1.TabIndex = 7
        Me.UltraLabel1.Text = "Majorations"
        Me.BoutonsMajorationHisto.Ajout = True
        Me.BoutonsMajorationHisto.AjoutEnabled = True
        Me.BoutonsMajorationHisto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BoutonsMajorationHisto.Cancel = False
        Me.BoutonsMajorationHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsMajorationHisto.Location = New System.Drawing.Point(487, 101)
        Me.BoutonsMajorationHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Select
        Me.BoutonsMajorationHisto.Modification = False
        Me.BoutonsMajorationHisto.ModificationEnabled = True
        Me.BoutonsMajorationHisto.Name = "BoutonsMajorationHisto"
        Me.BoutonsMajorationHisto.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsMajorationHisto.Suppression = True
        Me.BoutonsMajorationHisto.SuppressionEnabled = True
        Me.BoutonsMajorationHisto.TabIndex = 6
        Me.BoutonsMajorationHisto.TextAjouter = "Ajouter"
        Me.BoutonsMajorationHisto.TextAnnuler = "Annuler"
        Me.BoutonsMajorationHisto.TextModifier = "Modifier"
        Me.BoutonsMajorationHisto.TextSupprimer = "Supprimer"
        Me.BoutonsMajoration.Ajout = False
        Me.BoutonsMajoration.AjoutEnabled = True
        Me.BoutonsMajoration.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BoutonsMajoration.Cancel = False
        Me.BoutonsMajoration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsMajoration.Location = New System.Drawing.Point(487, 363)
        Me.BoutonsMajoration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Select
        Me.BoutonsMajoration.Modification = True
        Me.BoutonsMajoration.ModificationEnabled = True
        Me.BoutonsMajoration.Name = "BoutonsMajoration"
        Me.BoutonsMajoration.Size = New System.Drawing.Size(78, 88)
        Me.BoutonsMajoration.Suppression = False
        Me.BoutonsMajoration.SuppressionEnabled = True
        Me.BoutonsMajoration.TabIndex = 6
        Me.BoutonsMajoration.TextAjouter = "Ajouter"
        Me.BoutonsMajoration.TextAnnuler = "Annuler"
        Me.BoutonsMajoration.TextModifier = "Modifier"
        Me.BoutonsMajoration.TextSupprimer = "Supprimer"
        Appearance54.BackColor = System.Drawing.Color.Transparent
        Appearance54.ForeColor = System.Drawing.Color.Black
        Appearance54.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitrePlageHoraire.Appearance = Appearance54
        Me.lblTitrePlageHoraire.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePlageHoraire.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitrePlageHoraire.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePlageHoraire.Location = New System.Drawing.Point(9, 352)
        Me.lblTitrePlageHoraire.Name = "lblTitrePlageHoraire"
        Me.lblTitrePlageHoraire.Size = New System.Drawing.Size(129, 16)
        Me.lblTitrePlageHoraire.TabIndex = 13
        Me.lblTitrePlageHoraire.Text = "Configuration"
        Me.tabPageConfigurationPlanning.Controls.Add(Me.Label2)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.optPresenceAbsence)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.lblAbsent2)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.lblAbsent1)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.cmdPlanningEffacer)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.Label1)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.lblPresent2)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.lblPresent1)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.lnkPropagerPlanning)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.UltraPictureBox11)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.calPlanningPresence)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.BoutonsPlanningPresence)
        Me.tabPageConfigurationPlanning.Controls.Add(Me.lblTitreConfigurationPlanning)
        Me.tabPageConfigurationPlanning.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigurationPlanning.Name = "tabPageConfigurationPlanning"
        Me.tabPageConfigurationPlanning.Size = New System.Drawing.Size(573, 487)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(451, 177)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Afficher uniquement :"
        UltraToolTipInfo18.ToolTipText = "Mode d'affichage du calendrier :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Mode présence : seuls " & _
            "les jours de présence sont affichés (en vert)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Mode ab" & _
            "sence : seuls les jours d'absence sont affichés (en rouge)"
        Me.ToolTip.SetUltraToolTip(Me.Label2, UltraToolTipInfo18)
        Appearance60.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance60.ForeColor = System.Drawing.Color.Black
        Appearance60.ForeColorDisabled = System.Drawing.Color.Black
        Me.optPresenceAbsence.Appearance = Appearance60
        Me.optPresenceAbsence.BackColor = System.Drawing.Color.Transparent
        Me.optPresenceAbsence.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem9.DataValue = "0"
        ValueListItem9.DisplayText = "les présences"
        ValueListItem10.DataValue = "1"
        ValueListItem10.DisplayText = "les absences"
        Me.optPresenceAbsence.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10})
        Me.optPresenceAbsence.ItemSpacingHorizontal = 20
        Me.optPresenceAbsence.ItemSpacingVertical = 10
        Me.optPresenceAbsence.Location = New System.Drawing.Point(461, 193)
        Me.optPresenceAbsence.Name = "optPresenceAbsence"
        Me.optPresenceAbsence.Size = New System.Drawing.Size(102, 49)
        Me.optPresenceAbsence.TabIndex = 20
        UltraToolTipInfo8.ToolTipText = "Mode d'affichage du calendrier :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Mode présence : seuls " & _
            "les jours de présence sont affichés (en vert)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Mode ab" & _
            "sence : seuls les jours d'absence sont affichés (en rouge)"
        UltraToolTipInfo8.ToolTipTitle = "Configuration du logiciel"
        Me.ToolTip.SetUltraToolTip(Me.optPresenceAbsence, UltraToolTipInfo8)
        Me.lblAbsent2.AutoSize = True
        Me.lblAbsent2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbsent2.Location = New System.Drawing.Point(481, 376)
        Me.lblAbsent2.Name = "lblAbsent2"
        Me.lblAbsent2.Size = New System.Drawing.Size(52, 13)
        Me.lblAbsent2.TabIndex = 19
        Me.lblAbsent2.Text = "= Absent"
        Me.lblAbsent2.Visible = False
        Me.lblAbsent1.BackColor = System.Drawing.Color.Red
        Me.lblAbsent1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAbsent1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbsent1.Location = New System.Drawing.Point(454, 374)
        Me.lblAbsent1.Name = "lblAbsent1"
        Me.lblAbsent1.Size = New System.Drawing.Size(24, 18)
        Me.lblAbsent1.TabIndex = 18
        Me.lblAbsent1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAbsent1.Visible = False
        Appearance62.Image = CType(resources.GetObject("Appearance48.Image"), Object)
        Me.cmdPlanningEffacer.Appearance = Appearance62
        Me.cmdPlanningEffacer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlanningEffacer.Location = New System.Drawing.Point(466, 254)
        Me.cmdPlanningEffacer.Name = "cmdPlanningEffacer"
        Me.cmdPlanningEffacer.Size = New System.Drawing.Size(86, 37)
        Me.cmdPlanningEffacer.TabIndex = 17
        Me.cmdPlanningEffacer.Text = "Effacer les" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "présences"
        UltraToolTipInfo19.ToolTipText = "Effacer toutes les présences"
        Me.ToolTip.SetUltraToolTip(Me.cmdPlanningEffacer, UltraToolTipInfo19)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(452, 354)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Planning vide = inactif"
        Me.lblPresent2.AutoSize = True
        Me.lblPresent2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresent2.Location = New System.Drawing.Point(481, 376)
        Me.lblPresent2.Name = "lblPresent2"
        Me.lblPresent2.Size = New System.Drawing.Size(55, 13)
        Me.lblPresent2.TabIndex = 13
        Me.lblPresent2.Text = "= Présent"
        Me.lblPresent1.BackColor = System.Drawing.Color.Green
        Me.lblPresent1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPresent1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresent1.Location = New System.Drawing.Point(454, 374)
        Me.lblPresent1.Name = "lblPresent1"
        Me.lblPresent1.Size = New System.Drawing.Size(24, 18)
        Me.lblPresent1.TabIndex = 12
        Me.lblPresent1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lnkPropagerPlanning.Location = New System.Drawing.Point(369, 34)
        Me.lnkPropagerPlanning.Name = "lnkPropagerPlanning"
        Me.lnkPropagerPlanning.Size = New System.Drawing.Size(73, 20)
        Me.lnkPropagerPlanning.TabIndex = 11
        Me.lnkPropagerPlanning.Text = "Propager"
        Me.lnkPropagerPlanning.ToolTipText = "Diffuse tout ce planning vers une sélection d'individus."
        Me.UltraPictureBox11.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox11.Image = CType(resources.GetObject("UltraPictureBox11.Image"), System.Drawing.Image)
        Me.UltraPictureBox11.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox11.Name = "UltraPictureBox11"
        Me.UltraPictureBox11.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox11.TabIndex = 0
        Me.UltraPictureBox11.TabStop = False
        Me.calPlanningPresence.AllowMonthPopup = False
        Me.calPlanningPresence.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance8.FontData.Name = "Verdana"
        Appearance8.FontData.SizeInPoints = 8.0!
        Me.calPlanningPresence.Appearance = Appearance8
        Me.calPlanningPresence.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.calPlanningPresence.BorderStyle = Infragistics.Win.UIElementBorderStyle.RaisedSoft
        Me.calPlanningPresence.BorderStyleMonthHeader = Infragistics.Win.UIElementBorderStyle.Rounded4
        Me.calPlanningPresence.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.calPlanningPresence.CalendarLook = Me.calLookPlanningPresence
        Me.calPlanningPresence.Location = New System.Drawing.Point(10, 60)
        Me.calPlanningPresence.MonthDimensions = New System.Drawing.Size(2, 3)
        Me.calPlanningPresence.MonthPadding = New System.Drawing.Size(25, 1)
        Me.calPlanningPresence.Name = "calPlanningPresence"
        Appearance12.BackColor = System.Drawing.Color.White
        Me.calPlanningPresence.ScrollButtonAppearance = Appearance12
        Me.calPlanningPresence.ScrollChange = 6
        Me.calPlanningPresence.Size = New System.Drawing.Size(432, 410)
        Me.calPlanningPresence.TabIndex = 1
        Me.calPlanningPresence.TrailingDaysVisible = False
        Me.calPlanningPresence.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        Me.calPlanningPresence.WeekNumbersVisible = True
        Appearance13.FontData.SizeInPoints = 5.0!
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Me.calLookPlanningPresence.DayAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Me.calLookPlanningPresence.DayOfWeekHeaderAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance15.FontData.BoldAsString = "True"
        Appearance15.ForeColor = System.Drawing.Color.White
        Appearance15.ForeColorDisabled = System.Drawing.Color.White
        Me.calLookPlanningPresence.DayWithActivityAppearance = Appearance15
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Me.calLookPlanningPresence.MonthHeaderAppearance = Appearance18
        Me.calLookPlanningPresence.ViewStyle = Infragistics.Win.UltraWinSchedule.ViewStyle.Office2003
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.calLookPlanningPresence.WeekAppearance = Appearance25
        Me.BoutonsPlanningPresence.Ajout = False
        Me.BoutonsPlanningPresence.AjoutEnabled = True
        Me.BoutonsPlanningPresence.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsPlanningPresence.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsPlanningPresence.Cancel = False
        Me.BoutonsPlanningPresence.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsPlanningPresence.Location = New System.Drawing.Point(474, 53)
        Me.BoutonsPlanningPresence.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Select
        Me.BoutonsPlanningPresence.Modification = True
        Me.BoutonsPlanningPresence.ModificationEnabled = True
        Me.BoutonsPlanningPresence.Name = "BoutonsPlanningPresence"
        Me.BoutonsPlanningPresence.Size = New System.Drawing.Size(78, 103)
        Me.BoutonsPlanningPresence.Suppression = True
        Me.BoutonsPlanningPresence.SuppressionEnabled = True
        Me.BoutonsPlanningPresence.TabIndex = 3
        Me.BoutonsPlanningPresence.TextAjouter = "Ajouter"
        Me.BoutonsPlanningPresence.TextAnnuler = "Annuler"
        Me.BoutonsPlanningPresence.TextModifier = "Modifier"
        Me.BoutonsPlanningPresence.TextSupprimer = "Supprimer"
        Appearance27.BackColor = System.Drawing.Color.Transparent
        Appearance27.ForeColor = System.Drawing.Color.Navy
        Appearance27.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreConfigurationPlanning.Appearance = Appearance27
        Me.lblTitreConfigurationPlanning.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationPlanning.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreConfigurationPlanning.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigurationPlanning.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreConfigurationPlanning.Name = "lblTitreConfigurationPlanning"
        Me.lblTitreConfigurationPlanning.Size = New System.Drawing.Size(157, 18)
        Me.lblTitreConfigurationPlanning.TabIndex = 0
        Me.lblTitreConfigurationPlanning.Text = "Planning"
        Me.tabPageConfigurationRib.Controls.Add(Me.ctrlHoteRib)
        Me.tabPageConfigurationRib.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigurationRib.Name = "tabPageConfigurationRib"
        Me.tabPageConfigurationRib.Size = New System.Drawing.Size(573, 487)
        Me.ctrlHoteRib.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ctrlHoteRib.Etab_Id = 0
        Me.ctrlHoteRib.Hote_Fiche_Bloque = False
        Me.ctrlHoteRib.Hote_Id = 0
        Me.ctrlHoteRib.Location = New System.Drawing.Point(0, 0)
        Me.ctrlHoteRib.Name = "ctrlHoteRib"
        Me.ctrlHoteRib.Size = New System.Drawing.Size(576, 474)
        Me.ctrlHoteRib.TabIndex = 1
        Me.tabPageConfigurationMessage.Controls.Add(Me.lnkPropagerMessage)
        Me.tabPageConfigurationMessage.Controls.Add(Me.UltraPictureBox2)
        Me.tabPageConfigurationMessage.Controls.Add(Me.lblTitreConfigurationMessage)
        Me.tabPageConfigurationMessage.Controls.Add(Me.BoutonsMessage)
        Me.tabPageConfigurationMessage.Controls.Add(Me.grdMessage)
        Me.tabPageConfigurationMessage.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigurationMessage.Name = "tabPageConfigurationMessage"
        Me.tabPageConfigurationMessage.Size = New System.Drawing.Size(573, 487)
        Me.lnkPropagerMessage.Location = New System.Drawing.Point(199, 12)
        Me.lnkPropagerMessage.Name = "lnkPropagerMessage"
        Me.lnkPropagerMessage.Size = New System.Drawing.Size(107, 20)
        Me.lnkPropagerMessage.TabIndex = 7
        Me.lnkPropagerMessage.Text = "Propager"
        Me.lnkPropagerMessage.ToolTipText = "Diffuse le message sélectionné vers une sélection d'individus. Pour supprimer les " & _
            "messages sur plusieurs individus, allez dans le menu ""Fichier / Messages""."
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), System.Drawing.Image)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox2.TabIndex = 0
        Me.UltraPictureBox2.TabStop = False
        Appearance59.BackColor = System.Drawing.Color.Transparent
        Appearance59.ForeColor = System.Drawing.Color.Navy
        Appearance59.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreConfigurationMessage.Appearance = Appearance59
        Me.lblTitreConfigurationMessage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationMessage.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreConfigurationMessage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigurationMessage.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreConfigurationMessage.Name = "lblTitreConfigurationMessage"
        Me.lblTitreConfigurationMessage.Size = New System.Drawing.Size(192, 18)
        Me.lblTitreConfigurationMessage.TabIndex = 0
        Me.lblTitreConfigurationMessage.Text = "Messages personnel"
        Me.BoutonsMessage.Ajout = True
        Me.BoutonsMessage.AjoutEnabled = True
        Me.BoutonsMessage.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsMessage.Cancel = False
        Me.BoutonsMessage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsMessage.Location = New System.Drawing.Point(488, 42)
        Me.BoutonsMessage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Select
        Me.BoutonsMessage.Modification = True
        Me.BoutonsMessage.ModificationEnabled = True
        Me.BoutonsMessage.Name = "BoutonsMessage"
        Me.BoutonsMessage.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsMessage.Suppression = True
        Me.BoutonsMessage.SuppressionEnabled = True
        Me.BoutonsMessage.TabIndex = 2
        Me.BoutonsMessage.TextAjouter = "Ajouter"
        Me.BoutonsMessage.TextAnnuler = "Annuler"
        Me.BoutonsMessage.TextModifier = "Modifier"
        Me.BoutonsMessage.TextSupprimer = "Supprimer"
        Me.grdMessage.ActiveCell = Nothing
        Me.grdMessage.ActiveRow = Nothing
        Me.grdMessage.AfficheAjoutPanier = False
        Me.grdMessage.AfficheAucuneDonnee = False
        Me.grdMessage.AfficheExpand = False
        Me.grdMessage.AfficheExportExcel = False
        Me.grdMessage.AfficheExportMail = False
        Me.grdMessage.AfficheImprimer = True
        Me.grdMessage.AfficheLigneActive = False
        Me.grdMessage.AfficheNbLigne = True
        Me.grdMessage.AfficheNbSelect = False
        Me.grdMessage.AfficheRecherche = False
        Me.grdMessage.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdMessage.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdMessage.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdMessage.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdMessage.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdMessage.ColonneSelect = Nothing
        Me.grdMessage.ColToSearch = Nothing
        Me.grdMessage.ColumnsSortedByValue = CType(resources.GetObject("grdMessage.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdMessage.CreationFilter = Nothing
        Me.grdMessage.DataErrorCellAppearance = Appearance26
        Me.grdMessage.DataSource = Nothing
        Me.grdMessage.DefaultRowHeight = -1
        Me.grdMessage.ExpandDetail = True
        Me.grdMessage.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdMessage.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdMessage.LigneActive = 0
        Me.grdMessage.Location = New System.Drawing.Point(10, 50)
        Me.grdMessage.MarqueeText = ""
        Me.grdMessage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Select
        Me.grdMessage.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expandable
        Me.grdMessage.Name = "grdMessage"
        Me.grdMessage.NbSelect = CType(0, Long)
        Me.grdMessage.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdMessage.RowSelectorWidth = 0
        Me.grdMessage.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdMessage.RowSpacingBefore = -1
        Me.grdMessage.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdMessage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdMessage.Size = New System.Drawing.Size(464, 418)
        Me.grdMessage.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdMessage.TabIndex = 1
        Me.grdMessage.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdMessage.ToolTipText = ""
        Me.grdMessage.UnSelectRow = True
        Me.grdMessage.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        Me.UltraTabPageControl3.Controls.Add(Me.chkEspaceNum)
        Me.UltraTabPageControl3.Controls.Add(Me.cmdRTFEspaceNum)
        Me.UltraTabPageControl3.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl3.Controls.Add(Me.cmdImprimerLoginPwdEspaceNum)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraPictureBox1)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel25)
        Me.UltraTabPageControl3.Controls.Add(Me.BoutonsEspaceNum)
        Me.UltraTabPageControl3.Controls.Add(Me.grpAccesWeb)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(573, 487)
        Me.chkEspaceNum.BackColor = System.Drawing.Color.Transparent
        Me.chkEspaceNum.Location = New System.Drawing.Point(25, 57)
        Me.chkEspaceNum.Name = "chkEspaceNum"
        Me.chkEspaceNum.Size = New System.Drawing.Size(296, 18)
        Me.chkEspaceNum.TabIndex = 3
        Me.chkEspaceNum.Text = "Autoriser l'accès à l'espace numérique"
        Me.cmdRTFEspaceNum.BackColor = System.Drawing.Color.Transparent
        Me.cmdRTFEspaceNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRTFEspaceNum.Location = New System.Drawing.Point(488, 101)
        Me.cmdRTFEspaceNum.Name = "cmdRTFEspaceNum"
        Me.cmdRTFEspaceNum.SetText = "Editer"
        Me.cmdRTFEspaceNum.Size = New System.Drawing.Size(64, 32)
        Me.cmdRTFEspaceNum.TabIndex = 122
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox5)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 301)
        Me.GroupBox1.Name = "GroupBox1"
    End Sub

End Class
