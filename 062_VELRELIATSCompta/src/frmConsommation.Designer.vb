<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsommation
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
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsommation))
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem23 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.cboSoldeReliquat = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboAppliConso = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreAppliConso = New Infragistics.Win.Misc.UltraLabel
        Me.periodeConsommation = New VELRELIA.ControlsLook.TS_Periode
        Me.cboFiltreSolde = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtFiltreSolde2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreFiltreSolde2 = New System.Windows.Forms.Label
        Me.txtFiltreSolde1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cboCompte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreCompte = New System.Windows.Forms.Label
        Me.periodeMouvement = New VELRELIA.ControlsLook.TS_Periode
        Me.cboAppli = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreAppli = New Infragistics.Win.Misc.UltraLabel
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cmdImprimerAvisRegul = New Infragistics.Win.Misc.UltraButton
        Me.txtTotal = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotal = New Infragistics.Win.Misc.UltraLabel
        Me.pnlForm.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.cboSoldeReliquat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAppliConso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFiltreSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFiltreSolde2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFiltreSolde1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.txtTotal)
        Me.pnlForm.Controls.Add(Me.lblTitreTotal)
        Me.pnlForm.Controls.Add(Me.cmdImprimerAvisRegul)
        Me.pnlForm.Controls.Add(Me.grpEdition)
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 582)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpEdition, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimerAvisRegul, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreTotal, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.txtTotal, 0)
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(18, 197)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 34)
        Me.cmdAppliquer.TabIndex = 3
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAucuneDonnee = True
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = False
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = False
        Me.grdHote.AfficheRecherche = False
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance4
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(19, 204)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.UnSeul
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHote.Size = New System.Drawing.Size(978, 371)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 4
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(915, 130)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 32)
        Me.cmdImprimer.TabIndex = 5
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(14, 35)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(243, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Consommations"
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelection.Location = New System.Drawing.Point(21, 77)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(113, 81)
        Me.grpSelection.TabIndex = 1
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.Defaut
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
        Me.filterHote.Location = New System.Drawing.Point(18, 18)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(84, 57)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'grpEdition
        '
        Me.grpEdition.Controls.Add(Me.cboSoldeReliquat)
        Me.grpEdition.Controls.Add(Me.cboAppliConso)
        Me.grpEdition.Controls.Add(Me.lblTitreAppliConso)
        Me.grpEdition.Controls.Add(Me.periodeConsommation)
        Me.grpEdition.Controls.Add(Me.cboFiltreSolde)
        Me.grpEdition.Controls.Add(Me.txtFiltreSolde2)
        Me.grpEdition.Controls.Add(Me.lblTitreFiltreSolde2)
        Me.grpEdition.Controls.Add(Me.txtFiltreSolde1)
        Me.grpEdition.Controls.Add(Me.cboCompte)
        Me.grpEdition.Controls.Add(Me.lblTitreCompte)
        Me.grpEdition.Controls.Add(Me.periodeMouvement)
        Me.grpEdition.Controls.Add(Me.cboAppli)
        Me.grpEdition.Controls.Add(Me.lblTitreAppli)
        Me.grpEdition.Controls.Add(Me.optEdition)
        Me.grpEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpEdition.Location = New System.Drawing.Point(139, 52)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(767, 121)
        Me.grpEdition.TabIndex = 2
        Me.grpEdition.TabStop = False
        '
        'cboSoldeReliquat
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboSoldeReliquat.Appearance = Appearance5
        Me.cboSoldeReliquat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSoldeReliquat.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSoldeReliquat.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboSoldeReliquat.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboSoldeReliquat.Location = New System.Drawing.Point(24, 18)
        Me.cboSoldeReliquat.Name = "cboSoldeReliquat"
        Me.cboSoldeReliquat.Size = New System.Drawing.Size(114, 23)
        Me.cboSoldeReliquat.TabIndex = 15
        '
        'cboAppliConso
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppliConso.Appearance = Appearance6
        Me.cboAppliConso.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboAppliConso.Location = New System.Drawing.Point(586, 89)
        Me.cboAppliConso.Name = "cboAppliConso"
        Me.cboAppliConso.Size = New System.Drawing.Size(169, 22)
        Me.cboAppliConso.TabIndex = 9
        '
        'lblTitreAppliConso
        '
        Me.lblTitreAppliConso.AutoSize = True
        Me.lblTitreAppliConso.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAppliConso.Location = New System.Drawing.Point(517, 93)
        Me.lblTitreAppliConso.Name = "lblTitreAppliConso"
        Me.lblTitreAppliConso.Size = New System.Drawing.Size(67, 15)
        Me.lblTitreAppliConso.TabIndex = 0
        Me.lblTitreAppliConso.Text = "Application"
        '
        'periodeConsommation
        '
        Me.periodeConsommation.BackColor = System.Drawing.Color.Transparent
        Me.periodeConsommation.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.periodeConsommation.HeureVisible = False
        Me.periodeConsommation.Location = New System.Drawing.Point(123, 85)
        Me.periodeConsommation.MonthPeriode = False
        Me.periodeConsommation.Name = "periodeConsommation"
        Me.periodeConsommation.Size = New System.Drawing.Size(392, 37)
        Me.periodeConsommation.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
        Me.periodeConsommation.TabIndex = 8
        '
        'cboFiltreSolde
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboFiltreSolde.Appearance = Appearance7
        Me.cboFiltreSolde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFiltreSolde.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFiltreSolde.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboFiltreSolde.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboFiltreSolde.Location = New System.Drawing.Point(149, 18)
        Me.cboFiltreSolde.Name = "cboFiltreSolde"
        Me.cboFiltreSolde.Size = New System.Drawing.Size(159, 23)
        Me.cboFiltreSolde.TabIndex = 2
        '
        'txtFiltreSolde2
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtFiltreSolde2.Appearance = Appearance8
        Me.txtFiltreSolde2.FormatString = ""
        Me.txtFiltreSolde2.Location = New System.Drawing.Point(417, 18)
        Me.txtFiltreSolde2.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtFiltreSolde2.MaskInput = "{LOC}-nnnnn.nn"
        Me.txtFiltreSolde2.Name = "txtFiltreSolde2"
        Me.txtFiltreSolde2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtFiltreSolde2.Size = New System.Drawing.Size(65, 22)
        Me.txtFiltreSolde2.TabIndex = 4
        Me.txtFiltreSolde2.Visible = False
        '
        'lblTitreFiltreSolde2
        '
        Me.lblTitreFiltreSolde2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFiltreSolde2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFiltreSolde2.Location = New System.Drawing.Point(394, 22)
        Me.lblTitreFiltreSolde2.Name = "lblTitreFiltreSolde2"
        Me.lblTitreFiltreSolde2.Size = New System.Drawing.Size(21, 16)
        Me.lblTitreFiltreSolde2.TabIndex = 14
        Me.lblTitreFiltreSolde2.Text = "et"
        Me.lblTitreFiltreSolde2.Visible = False
        '
        'txtFiltreSolde1
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtFiltreSolde1.Appearance = Appearance9
        Me.txtFiltreSolde1.FormatString = ""
        Me.txtFiltreSolde1.Location = New System.Drawing.Point(323, 18)
        Me.txtFiltreSolde1.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtFiltreSolde1.MaskInput = "{LOC}-nnnnn.nn"
        Me.txtFiltreSolde1.Name = "txtFiltreSolde1"
        Me.txtFiltreSolde1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtFiltreSolde1.Size = New System.Drawing.Size(65, 22)
        Me.txtFiltreSolde1.TabIndex = 3
        Me.txtFiltreSolde1.Visible = False
        '
        'cboCompte
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCompte.Appearance = Appearance13
        Me.cboCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompte.Location = New System.Drawing.Point(586, 52)
        Me.cboCompte.Name = "cboCompte"
        Me.cboCompte.Size = New System.Drawing.Size(169, 23)
        Me.cboCompte.TabIndex = 7
        '
        'lblTitreCompte
        '
        Me.lblTitreCompte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte.Location = New System.Drawing.Point(531, 57)
        Me.lblTitreCompte.Name = "lblTitreCompte"
        Me.lblTitreCompte.Size = New System.Drawing.Size(66, 20)
        Me.lblTitreCompte.TabIndex = 11
        Me.lblTitreCompte.Text = "Compte"
        '
        'periodeMouvement
        '
        Me.periodeMouvement.BackColor = System.Drawing.Color.Transparent
        Me.periodeMouvement.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.periodeMouvement.HeureVisible = False
        Me.periodeMouvement.Location = New System.Drawing.Point(123, 48)
        Me.periodeMouvement.MonthPeriode = False
        Me.periodeMouvement.Name = "periodeMouvement"
        Me.periodeMouvement.Size = New System.Drawing.Size(392, 37)
        Me.periodeMouvement.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
        Me.periodeMouvement.TabIndex = 6
        '
        'cboAppli
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance14
        Me.cboAppli.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboAppli.Location = New System.Drawing.Point(586, 18)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(169, 22)
        Me.cboAppli.TabIndex = 5
        '
        'lblTitreAppli
        '
        Me.lblTitreAppli.AutoSize = True
        Me.lblTitreAppli.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAppli.Location = New System.Drawing.Point(517, 22)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(67, 15)
        Me.lblTitreAppli.TabIndex = 10
        Me.lblTitreAppli.Text = "Application"
        '
        'optEdition
        '
        Me.optEdition.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEdition.CheckedIndex = 0
        ValueListItem22.DataValue = "Solde"
        ValueListItem22.DisplayText = " "
        ValueListItem23.DataValue = "Mouvement"
        ValueListItem23.DisplayText = " Mouvements"
        ValueListItem25.DataValue = "Consommation"
        ValueListItem25.DisplayText = " Consommations"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem22, ValueListItem23, ValueListItem25})
        Me.optEdition.ItemSpacingVertical = 22
        Me.optEdition.Location = New System.Drawing.Point(6, 9)
        Me.optEdition.Margin = New System.Windows.Forms.Padding(15, 3, 3, 3)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(127, 108)
        Me.optEdition.TabIndex = 1
        Me.optEdition.Text = " "
        '
        'cmdImprimerAvisRegul
        '
        Appearance1.FontData.Name = "Verdana"
        Appearance1.FontData.SizeInPoints = 7.0!
        Appearance1.Image = resources.GetObject("Appearance3.Image")
        Me.cmdImprimerAvisRegul.Appearance = Appearance1
        Me.cmdImprimerAvisRegul.Enabled = False
        Me.cmdImprimerAvisRegul.Location = New System.Drawing.Point(915, 70)
        Me.cmdImprimerAvisRegul.Name = "cmdImprimerAvisRegul"
        Me.cmdImprimerAvisRegul.Size = New System.Drawing.Size(78, 46)
        Me.cmdImprimerAvisRegul.TabIndex = 6
        Me.cmdImprimerAvisRegul.Text = "Imprimer les avis de régul."
        '
        'txtTotal
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance3.TextHAlignAsString = "Right"
        Me.txtTotal.Appearance = Appearance3
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotal.Enabled = False
        Me.txtTotal.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtTotal.Location = New System.Drawing.Point(798, 554)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(87, 22)
        Me.txtTotal.TabIndex = 14
        Me.txtTotal.Text = "0"
        '
        'lblTitreTotal
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreTotal.Appearance = Appearance10
        Me.lblTitreTotal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotal.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotal.Location = New System.Drawing.Point(456, 558)
        Me.lblTitreTotal.Name = "lblTitreTotal"
        Me.lblTitreTotal.Size = New System.Drawing.Size(336, 15)
        Me.lblTitreTotal.TabIndex = 13
        Me.lblTitreTotal.Text = "Total des Soldes"
        '
        'frmConsommation
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1014, 611)
        Me.Controls.Add(Me.cmdAppliquer)
        Me.Controls.Add(Me.grdHote)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.grpSelection)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmConsommation"
        Me.Text = "Consommations"
        Me.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.Controls.SetChildIndex(Me.grdHote, 0)
        Me.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.grpSelection.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        Me.grpEdition.PerformLayout()
        CType(Me.cboSoldeReliquat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAppliConso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFiltreSolde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFiltreSolde2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFiltreSolde1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cboAppli As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreAppli As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents periodeMouvement As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cboCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreCompte As System.Windows.Forms.Label
    Friend WithEvents cboFiltreSolde As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtFiltreSolde2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreFiltreSolde2 As System.Windows.Forms.Label
    Friend WithEvents txtFiltreSolde1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cboAppliConso As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreAppliConso As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents periodeConsommation As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cboSoldeReliquat As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdImprimerAvisRegul As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtTotal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotal As Infragistics.Win.Misc.UltraLabel

End Class
