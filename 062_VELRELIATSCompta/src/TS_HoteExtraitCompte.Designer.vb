<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteExtraitCompte
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblTitreExtraitComptePeriode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboExtraitComptePeriode As VELRELIA.ControlsLook.TS_ComboPeriode

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'REMARQUE : la procedure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents txtTotalDebit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalDebit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtExtraitCompte As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdExtraitCompte As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents txtTotalCredit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalCredit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboExtraitCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents imgTitre As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreExtraitCompte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdPrintExtraitCompte As VELRELIA.ControlsLook.TS_BoutonPrint
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteExtraitCompte))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.imgTitre = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.txtTotalDebit = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotalDebit = New Infragistics.Win.Misc.UltraLabel
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtExtraitCompte = New VELRELIA.ControlsLook.TS_Periode
        Me.cmdPrintExtraitCompte = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdExtraitCompte = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.txtTotalCredit = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotalCredit = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreExtraitCompte = New Infragistics.Win.Misc.UltraLabel
        Me.cboExtraitCompte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreExtraitComptePeriode = New Infragistics.Win.Misc.UltraLabel
        Me.cboExtraitComptePeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        CType(Me.txtTotalDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriode.SuspendLayout()
        CType(Me.txtTotalCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboExtraitCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgTitre
        '
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Me.imgTitre.Appearance = Appearance33
        Me.imgTitre.BackColor = System.Drawing.Color.Transparent
        Me.imgTitre.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitre.Image = CType(resources.GetObject("imgTitre.Image"), Object)
        Me.imgTitre.Location = New System.Drawing.Point(10, 3)
        Me.imgTitre.Name = "imgTitre"
        Me.imgTitre.Size = New System.Drawing.Size(32, 32)
        Me.imgTitre.TabIndex = 0
        '
        'txtTotalDebit
        '
        Me.txtTotalDebit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance1.TextHAlignAsString = "Right"
        Me.txtTotalDebit.Appearance = Appearance1
        Me.txtTotalDebit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalDebit.Enabled = False
        Me.txtTotalDebit.Location = New System.Drawing.Point(282, 444)
        Me.txtTotalDebit.Name = "txtTotalDebit"
        Me.txtTotalDebit.Size = New System.Drawing.Size(87, 21)
        Me.txtTotalDebit.TabIndex = 0
        Me.txtTotalDebit.Text = "0"
        '
        'lblTitreTotalDebit
        '
        Me.lblTitreTotalDebit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreTotalDebit.Appearance = Appearance4
        Me.lblTitreTotalDebit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalDebit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalDebit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalDebit.Location = New System.Drawing.Point(207, 446)
        Me.lblTitreTotalDebit.Name = "lblTitreTotalDebit"
        Me.lblTitreTotalDebit.Size = New System.Drawing.Size(69, 16)
        Me.lblTitreTotalDebit.TabIndex = 0
        Me.lblTitreTotalDebit.Text = "Total débit"
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtExtraitCompte)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(10, 45)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(420, 54)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtExtraitCompte
        '
        Me.dtExtraitCompte.BackColor = System.Drawing.Color.Transparent
        Me.dtExtraitCompte.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtExtraitCompte.HeureVisible = False
        Me.dtExtraitCompte.Location = New System.Drawing.Point(10, 16)
        Me.dtExtraitCompte.MonthPeriode = False
        Me.dtExtraitCompte.Name = "dtExtraitCompte"
        Me.dtExtraitCompte.Size = New System.Drawing.Size(399, 37)
        Me.dtExtraitCompte.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.dtExtraitCompte.TabIndex = 1
        '
        'cmdPrintExtraitCompte
        '
        Me.cmdPrintExtraitCompte.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintExtraitCompte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintExtraitCompte.Location = New System.Drawing.Point(488, 58)
        Me.cmdPrintExtraitCompte.Name = "cmdPrintExtraitCompte"
        Me.cmdPrintExtraitCompte.Size = New System.Drawing.Size(78, 33)
        Me.cmdPrintExtraitCompte.TabIndex = 3
        '
        'grdExtraitCompte
        '
        Me.grdExtraitCompte.ActiveCell = Nothing
        Me.grdExtraitCompte.ActiveRow = Nothing
        Me.grdExtraitCompte.AfficheAucuneDonnee = False
        Me.grdExtraitCompte.AfficheExpand = False
        Me.grdExtraitCompte.AfficheExportExcel = False
        Me.grdExtraitCompte.AfficheExportMail = False
        Me.grdExtraitCompte.AfficheImprimer = False
        Me.grdExtraitCompte.AfficheLigneActive = False
        Me.grdExtraitCompte.AfficheNbLigne = False
        Me.grdExtraitCompte.AfficheNbSelect = False
        Me.grdExtraitCompte.AfficheRecherche = False
        Me.grdExtraitCompte.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdExtraitCompte.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdExtraitCompte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdExtraitCompte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdExtraitCompte.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdExtraitCompte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdExtraitCompte.ColonneSelect = Nothing
        Me.grdExtraitCompte.ColToSearch = Nothing
        Me.grdExtraitCompte.ColumnsSortedByValue = CType(resources.GetObject("grdExtraitCompte.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdExtraitCompte.CreationFilter = Nothing
        Me.grdExtraitCompte.DataErrorCellAppearance = Appearance9
        Me.grdExtraitCompte.DataSource = Nothing
        Me.grdExtraitCompte.DefaultRowHeight = -1
        Me.grdExtraitCompte.ExpandDetail = True
        Me.grdExtraitCompte.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdExtraitCompte.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdExtraitCompte.LigneActive = 0
        Me.grdExtraitCompte.Location = New System.Drawing.Point(10, 135)
        Me.grdExtraitCompte.MarqueeText = ""
        Me.grdExtraitCompte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Readonly
        Me.grdExtraitCompte.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdExtraitCompte.Name = "grdExtraitCompte"
        Me.grdExtraitCompte.NbSelect = 0
        Me.grdExtraitCompte.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdExtraitCompte.RowSelectorWidth = 0
        Me.grdExtraitCompte.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdExtraitCompte.RowSpacingBefore = -1
        Me.grdExtraitCompte.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdExtraitCompte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdExtraitCompte.Size = New System.Drawing.Size(557, 299)
        Me.grdExtraitCompte.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdExtraitCompte.TabIndex = 4
        Me.grdExtraitCompte.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdExtraitCompte.Text = "Extrait de comptes"
        Me.grdExtraitCompte.ToolTipText = ""
        Me.grdExtraitCompte.UnSelectRow = True
        Me.grdExtraitCompte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.ForeColor = System.Drawing.Color.Navy
        Appearance3.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitre.Appearance = Appearance3
        Me.lblTitre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(50, 15)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(232, 16)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Extrait de comptes"
        '
        'txtTotalCredit
        '
        Me.txtTotalCredit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance7.TextHAlignAsString = "Right"
        Me.txtTotalCredit.Appearance = Appearance7
        Me.txtTotalCredit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalCredit.Enabled = False
        Me.txtTotalCredit.Location = New System.Drawing.Point(480, 444)
        Me.txtTotalCredit.Name = "txtTotalCredit"
        Me.txtTotalCredit.Size = New System.Drawing.Size(87, 21)
        Me.txtTotalCredit.TabIndex = 0
        Me.txtTotalCredit.Text = "0"
        '
        'lblTitreTotalCredit
        '
        Me.lblTitreTotalCredit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreTotalCredit.Appearance = Appearance2
        Me.lblTitreTotalCredit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalCredit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalCredit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalCredit.Location = New System.Drawing.Point(408, 446)
        Me.lblTitreTotalCredit.Name = "lblTitreTotalCredit"
        Me.lblTitreTotalCredit.Size = New System.Drawing.Size(69, 16)
        Me.lblTitreTotalCredit.TabIndex = 0
        Me.lblTitreTotalCredit.Text = "Total crédit"
        '
        'lblTitreExtraitCompte
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreExtraitCompte.Appearance = Appearance10
        Me.lblTitreExtraitCompte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreExtraitCompte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreExtraitCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreExtraitCompte.Location = New System.Drawing.Point(11, 110)
        Me.lblTitreExtraitCompte.Name = "lblTitreExtraitCompte"
        Me.lblTitreExtraitCompte.Size = New System.Drawing.Size(51, 16)
        Me.lblTitreExtraitCompte.TabIndex = 0
        Me.lblTitreExtraitCompte.Text = "Compte"
        '
        'cboExtraitCompte
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboExtraitCompte.Appearance = Appearance6
        Me.cboExtraitCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboExtraitCompte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboExtraitCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboExtraitCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboExtraitCompte.Location = New System.Drawing.Point(68, 107)
        Me.cboExtraitCompte.MaxDropDownItems = 30
        Me.cboExtraitCompte.Name = "cboExtraitCompte"
        Me.cboExtraitCompte.Size = New System.Drawing.Size(208, 22)
        Me.cboExtraitCompte.TabIndex = 2
        '
        'lblTitreExtraitComptePeriode
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreExtraitComptePeriode.Appearance = Appearance5
        Me.lblTitreExtraitComptePeriode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreExtraitComptePeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreExtraitComptePeriode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreExtraitComptePeriode.Location = New System.Drawing.Point(298, 110)
        Me.lblTitreExtraitComptePeriode.Name = "lblTitreExtraitComptePeriode"
        Me.lblTitreExtraitComptePeriode.Size = New System.Drawing.Size(51, 16)
        Me.lblTitreExtraitComptePeriode.TabIndex = 5
        Me.lblTitreExtraitComptePeriode.Text = "Période"
        Me.lblTitreExtraitComptePeriode.Visible = False
        '
        'cboExtraitComptePeriode
        '
        Me.cboExtraitComptePeriode.ActiveRow = Nothing
        Me.cboExtraitComptePeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboExtraitComptePeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboExtraitComptePeriode.Location = New System.Drawing.Point(355, 107)
        Me.cboExtraitComptePeriode.Name = "cboExtraitComptePeriode"
        Me.cboExtraitComptePeriode.SelectedRow = Nothing
        Me.cboExtraitComptePeriode.Size = New System.Drawing.Size(208, 23)
        Me.cboExtraitComptePeriode.TabIndex = 64
        Me.cboExtraitComptePeriode.Value = Nothing
        Me.cboExtraitComptePeriode.Visible = False
        '
        'TS_HoteExtraitCompte
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.cboExtraitComptePeriode)
        Me.Controls.Add(Me.lblTitreExtraitComptePeriode)
        Me.Controls.Add(Me.imgTitre)
        Me.Controls.Add(Me.txtTotalDebit)
        Me.Controls.Add(Me.lblTitreTotalDebit)
        Me.Controls.Add(Me.grpPeriode)
        Me.Controls.Add(Me.cmdPrintExtraitCompte)
        Me.Controls.Add(Me.grdExtraitCompte)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.txtTotalCredit)
        Me.Controls.Add(Me.lblTitreTotalCredit)
        Me.Controls.Add(Me.lblTitreExtraitCompte)
        Me.Controls.Add(Me.cboExtraitCompte)
        Me.Name = "TS_HoteExtraitCompte"
        Me.Size = New System.Drawing.Size(576, 473)
        CType(Me.txtTotalDebit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriode.ResumeLayout(False)
        CType(Me.txtTotalCredit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboExtraitCompte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
