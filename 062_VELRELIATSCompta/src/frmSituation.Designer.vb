<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSituation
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSituation))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.grpCompte = New System.Windows.Forms.GroupBox
        Me.lblTitrePeriode = New System.Windows.Forms.Label
        Me.cboPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.cboCompte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboFiltreSolde = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreCompte = New System.Windows.Forms.Label
        Me.lblTitreFiltreSolde1 = New System.Windows.Forms.Label
        Me.txtFiltreSolde2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreFiltreSolde2 = New System.Windows.Forms.Label
        Me.txtFiltreSolde1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreDate = New System.Windows.Forms.Label
        Me.dtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitreTotal = New Infragistics.Win.Misc.UltraLabel
        Me.txtTotal = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpTotalSolde = New System.Windows.Forms.GroupBox
        Me.txtTotalSoldeDebit = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotalSoldeDebit = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTotalSoldeCredit = New Infragistics.Win.Misc.UltraLabel
        Me.txtTotalSoldeCredit = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.pnlForm.SuspendLayout()
        Me.grpCompte.SuspendLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFiltreSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFiltreSolde2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFiltreSolde1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelection.SuspendLayout()
        Me.grpTotalSolde.SuspendLayout()
        CType(Me.txtTotalSoldeDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalSoldeCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.grpTotalSolde)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.grdHote)
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grpSelection)
        Me.pnlForm.Controls.Add(Me.grpCompte)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 582)
        Me.pnlForm.Controls.SetChildIndex(Me.grpCompte, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpTotalSolde, 0)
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
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance1
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(15, 149)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHote.Size = New System.Drawing.Size(978, 372)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdHote.TabIndex = 5
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(243, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Situation des Comptes"
        '
        'grpCompte
        '
        Me.grpCompte.Controls.Add(Me.lblTitrePeriode)
        Me.grpCompte.Controls.Add(Me.cboPeriode)
        Me.grpCompte.Controls.Add(Me.cboCompte)
        Me.grpCompte.Controls.Add(Me.cboFiltreSolde)
        Me.grpCompte.Controls.Add(Me.lblTitreCompte)
        Me.grpCompte.Controls.Add(Me.lblTitreFiltreSolde1)
        Me.grpCompte.Controls.Add(Me.txtFiltreSolde2)
        Me.grpCompte.Controls.Add(Me.lblTitreFiltreSolde2)
        Me.grpCompte.Controls.Add(Me.txtFiltreSolde1)
        Me.grpCompte.Controls.Add(Me.lblTitreDate)
        Me.grpCompte.Controls.Add(Me.dtDate)
        Me.grpCompte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCompte.Location = New System.Drawing.Point(164, 52)
        Me.grpCompte.Name = "grpCompte"
        Me.grpCompte.Size = New System.Drawing.Size(729, 81)
        Me.grpCompte.TabIndex = 2
        Me.grpCompte.TabStop = False
        Me.grpCompte.Text = "Compte"
        '
        'lblTitrePeriode
        '
        Me.lblTitrePeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePeriode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePeriode.Location = New System.Drawing.Point(283, 24)
        Me.lblTitrePeriode.Name = "lblTitrePeriode"
        Me.lblTitrePeriode.Size = New System.Drawing.Size(99, 20)
        Me.lblTitrePeriode.TabIndex = 26
        Me.lblTitrePeriode.Text = "Période scolaire"
        '
        'cboPeriode
        '
        Me.cboPeriode.ActiveRow = Nothing
        Me.cboPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriode.Location = New System.Drawing.Point(384, 21)
        Me.cboPeriode.Name = "cboPeriode"
        Me.cboPeriode.SelectedRow = Nothing
        Me.cboPeriode.Size = New System.Drawing.Size(321, 23)
        Me.cboPeriode.TabIndex = 25
        Me.cboPeriode.Value = Nothing
        '
        'cboCompte
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCompte.Appearance = Appearance2
        Me.cboCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompte.Location = New System.Drawing.Point(84, 21)
        Me.cboCompte.Name = "cboCompte"
        Me.cboCompte.Size = New System.Drawing.Size(183, 23)
        Me.cboCompte.TabIndex = 1
        '
        'cboFiltreSolde
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboFiltreSolde.Appearance = Appearance3
        Me.cboFiltreSolde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFiltreSolde.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFiltreSolde.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboFiltreSolde.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboFiltreSolde.Location = New System.Drawing.Point(384, 43)
        Me.cboFiltreSolde.Name = "cboFiltreSolde"
        Me.cboFiltreSolde.Size = New System.Drawing.Size(159, 23)
        Me.cboFiltreSolde.TabIndex = 3
        '
        'lblTitreCompte
        '
        Me.lblTitreCompte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte.Location = New System.Drawing.Point(16, 24)
        Me.lblTitreCompte.Name = "lblTitreCompte"
        Me.lblTitreCompte.Size = New System.Drawing.Size(66, 20)
        Me.lblTitreCompte.TabIndex = 0
        Me.lblTitreCompte.Text = "Compte"
        '
        'lblTitreFiltreSolde1
        '
        Me.lblTitreFiltreSolde1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFiltreSolde1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFiltreSolde1.Location = New System.Drawing.Point(283, 47)
        Me.lblTitreFiltreSolde1.Name = "lblTitreFiltreSolde1"
        Me.lblTitreFiltreSolde1.Size = New System.Drawing.Size(85, 16)
        Me.lblTitreFiltreSolde1.TabIndex = 0
        Me.lblTitreFiltreSolde1.Text = "Dont le Solde"
        '
        'txtFiltreSolde2
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtFiltreSolde2.Appearance = Appearance4
        Me.txtFiltreSolde2.FormatString = ""
        Me.txtFiltreSolde2.Location = New System.Drawing.Point(640, 43)
        Me.txtFiltreSolde2.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtFiltreSolde2.MaskInput = "{LOC}-nnnnn.nn"
        Me.txtFiltreSolde2.Name = "txtFiltreSolde2"
        Me.txtFiltreSolde2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtFiltreSolde2.Size = New System.Drawing.Size(65, 22)
        Me.txtFiltreSolde2.TabIndex = 5
        '
        'lblTitreFiltreSolde2
        '
        Me.lblTitreFiltreSolde2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFiltreSolde2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFiltreSolde2.Location = New System.Drawing.Point(619, 47)
        Me.lblTitreFiltreSolde2.Name = "lblTitreFiltreSolde2"
        Me.lblTitreFiltreSolde2.Size = New System.Drawing.Size(18, 16)
        Me.lblTitreFiltreSolde2.TabIndex = 0
        Me.lblTitreFiltreSolde2.Text = "et"
        '
        'txtFiltreSolde1
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtFiltreSolde1.Appearance = Appearance5
        Me.txtFiltreSolde1.FormatString = ""
        Me.txtFiltreSolde1.Location = New System.Drawing.Point(551, 43)
        Me.txtFiltreSolde1.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtFiltreSolde1.MaskInput = "{LOC}-nnnnn.nn"
        Me.txtFiltreSolde1.Name = "txtFiltreSolde1"
        Me.txtFiltreSolde1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtFiltreSolde1.Size = New System.Drawing.Size(65, 22)
        Me.txtFiltreSolde1.TabIndex = 4
        '
        'lblTitreDate
        '
        Me.lblTitreDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDate.Location = New System.Drawing.Point(16, 48)
        Me.lblTitreDate.Name = "lblTitreDate"
        Me.lblTitreDate.Size = New System.Drawing.Size(66, 16)
        Me.lblTitreDate.TabIndex = 0
        Me.lblTitreDate.Text = "En date du"
        '
        'dtDate
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance6.TextHAlignAsString = "Center"
        Me.dtDate.Appearance = Appearance6
        Me.dtDate.Location = New System.Drawing.Point(84, 43)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(183, 22)
        Me.dtDate.TabIndex = 2
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(915, 110)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 32)
        Me.cmdImprimer.TabIndex = 4
        '
        'lblTitreTotal
        '
        Appearance7.FontData.BoldAsString = "True"
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreTotal.Appearance = Appearance7
        Me.lblTitreTotal.AutoSize = True
        Me.lblTitreTotal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotal.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotal.Location = New System.Drawing.Point(327, 21)
        Me.lblTitreTotal.Name = "lblTitreTotal"
        Me.lblTitreTotal.Size = New System.Drawing.Size(36, 15)
        Me.lblTitreTotal.TabIndex = 0
        Me.lblTitreTotal.Text = "Total"
        '
        'txtTotal
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.FontData.BoldAsString = "True"
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance8.TextHAlignAsString = "Right"
        Me.txtTotal.Appearance = Appearance8
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotal.Enabled = False
        Me.txtTotal.Location = New System.Drawing.Point(365, 17)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(87, 22)
        Me.txtTotal.TabIndex = 0
        Me.txtTotal.Text = "0"
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelection.Location = New System.Drawing.Point(17, 52)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(129, 81)
        Me.grpSelection.TabIndex = 1
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.Aucune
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
        Me.filterHote.Location = New System.Drawing.Point(23, 18)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(84, 57)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(14, 142)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 34)
        Me.cmdAppliquer.TabIndex = 3
        '
        'grpTotalSolde
        '
        Me.grpTotalSolde.BackColor = System.Drawing.Color.Transparent
        Me.grpTotalSolde.Controls.Add(Me.txtTotalSoldeDebit)
        Me.grpTotalSolde.Controls.Add(Me.lblTitreTotalSoldeDebit)
        Me.grpTotalSolde.Controls.Add(Me.lblTitreTotalSoldeCredit)
        Me.grpTotalSolde.Controls.Add(Me.txtTotalSoldeCredit)
        Me.grpTotalSolde.Controls.Add(Me.txtTotal)
        Me.grpTotalSolde.Controls.Add(Me.lblTitreTotal)
        Me.grpTotalSolde.Location = New System.Drawing.Point(531, 527)
        Me.grpTotalSolde.Name = "grpTotalSolde"
        Me.grpTotalSolde.Size = New System.Drawing.Size(462, 47)
        Me.grpTotalSolde.TabIndex = 7
        Me.grpTotalSolde.TabStop = False
        Me.grpTotalSolde.Text = "Total Soldes"
        '
        'txtTotalSoldeDebit
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance9.TextHAlignAsString = "Right"
        Me.txtTotalSoldeDebit.Appearance = Appearance9
        Me.txtTotalSoldeDebit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalSoldeDebit.Enabled = False
        Me.txtTotalSoldeDebit.Location = New System.Drawing.Point(68, 17)
        Me.txtTotalSoldeDebit.Name = "txtTotalSoldeDebit"
        Me.txtTotalSoldeDebit.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalSoldeDebit.TabIndex = 0
        Me.txtTotalSoldeDebit.Text = "0"
        '
        'lblTitreTotalSoldeDebit
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreTotalSoldeDebit.Appearance = Appearance10
        Me.lblTitreTotalSoldeDebit.AutoSize = True
        Me.lblTitreTotalSoldeDebit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalSoldeDebit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalSoldeDebit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalSoldeDebit.Location = New System.Drawing.Point(9, 21)
        Me.lblTitreTotalSoldeDebit.Name = "lblTitreTotalSoldeDebit"
        Me.lblTitreTotalSoldeDebit.Size = New System.Drawing.Size(53, 15)
        Me.lblTitreTotalSoldeDebit.TabIndex = 0
        Me.lblTitreTotalSoldeDebit.Text = "Débiteur"
        '
        'lblTitreTotalSoldeCredit
        '
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblTitreTotalSoldeCredit.Appearance = Appearance11
        Me.lblTitreTotalSoldeCredit.AutoSize = True
        Me.lblTitreTotalSoldeCredit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalSoldeCredit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalSoldeCredit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalSoldeCredit.Location = New System.Drawing.Point(166, 21)
        Me.lblTitreTotalSoldeCredit.Name = "lblTitreTotalSoldeCredit"
        Me.lblTitreTotalSoldeCredit.Size = New System.Drawing.Size(57, 15)
        Me.lblTitreTotalSoldeCredit.TabIndex = 0
        Me.lblTitreTotalSoldeCredit.Text = "Créditeur"
        '
        'txtTotalSoldeCredit
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance12.TextHAlignAsString = "Right"
        Me.txtTotalSoldeCredit.Appearance = Appearance12
        Me.txtTotalSoldeCredit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalSoldeCredit.Enabled = False
        Me.txtTotalSoldeCredit.Location = New System.Drawing.Point(229, 17)
        Me.txtTotalSoldeCredit.Name = "txtTotalSoldeCredit"
        Me.txtTotalSoldeCredit.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalSoldeCredit.TabIndex = 0
        Me.txtTotalSoldeCredit.Text = "0"
        '
        'frmSituation
        '
        Me.ClientSize = New System.Drawing.Size(1014, 611)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmSituation"
        Me.Text = "Situation des Comptes"
        Me.pnlForm.ResumeLayout(False)
        Me.grpCompte.ResumeLayout(False)
        Me.grpCompte.PerformLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFiltreSolde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFiltreSolde2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFiltreSolde1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelection.ResumeLayout(False)
        Me.grpTotalSolde.ResumeLayout(False)
        Me.grpTotalSolde.PerformLayout()
        CType(Me.txtTotalSoldeDebit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalSoldeCredit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreCompte As System.Windows.Forms.Label
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpCompte As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreDate As System.Windows.Forms.Label
    Friend WithEvents dtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreTotal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents txtTotal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreFiltreSolde1 As System.Windows.Forms.Label
    Friend WithEvents txtFiltreSolde2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreFiltreSolde2 As System.Windows.Forms.Label
    Friend WithEvents txtFiltreSolde1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cboFiltreSolde As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents lblTitrePeriode As System.Windows.Forms.Label
    Friend WithEvents cboPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents grpTotalSolde As System.Windows.Forms.GroupBox
    Friend WithEvents txtTotalSoldeDebit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalSoldeDebit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTotalSoldeCredit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalSoldeCredit As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
