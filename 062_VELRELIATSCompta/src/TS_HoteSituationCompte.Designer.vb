Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.ControlsLook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteSituationCompte
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblTotalSoldeAu As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalSolde As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalSolde As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdSituationCompte As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents dtSituationCompte As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents imgTitre As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreSituationCompte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents cmdPrintSituation As VELRELIA.ControlsLook.TS_BoutonPrint

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteSituationCompte))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.txtTotalSolde = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotalSolde = New Infragistics.Win.Misc.UltraLabel
        Me.imgTitre = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreSituationCompte = New Infragistics.Win.Misc.UltraLabel
        Me.grdSituationCompte = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdPrintSituation = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtSituationCompte = New VELRELIA.ControlsLook.TS_Periode
        Me.lblTotalSoldeAu = New Infragistics.Win.Misc.UltraLabel
        CType(Me.txtTotalSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriode.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTotalSolde
        '
        Me.txtTotalSolde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance1.TextHAlignAsString = "Right"
        Me.txtTotalSolde.Appearance = Appearance1
        Me.txtTotalSolde.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalSolde.Enabled = False
        Me.txtTotalSolde.Location = New System.Drawing.Point(480, 444)
        Me.txtTotalSolde.Name = "txtTotalSolde"
        Me.txtTotalSolde.Size = New System.Drawing.Size(87, 21)
        Me.txtTotalSolde.TabIndex = 0
        Me.txtTotalSolde.Text = "0"
        '
        'lblTitreTotalSolde
        '
        Me.lblTitreTotalSolde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreTotalSolde.Appearance = Appearance4
        Me.lblTitreTotalSolde.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalSolde.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalSolde.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalSolde.Location = New System.Drawing.Point(297, 445)
        Me.lblTitreTotalSolde.Name = "lblTitreTotalSolde"
        Me.lblTitreTotalSolde.Size = New System.Drawing.Size(99, 19)
        Me.lblTitreTotalSolde.TabIndex = 0
        Me.lblTitreTotalSolde.Text = "Total des soldes"
        '
        'imgTitre
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.imgTitre.Appearance = Appearance7
        Me.imgTitre.BackColor = System.Drawing.Color.Transparent
        Me.imgTitre.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitre.Image = CType(resources.GetObject("imgTitre.Image"), Object)
        Me.imgTitre.Location = New System.Drawing.Point(10, 3)
        Me.imgTitre.Name = "imgTitre"
        Me.imgTitre.Size = New System.Drawing.Size(32, 32)
        Me.imgTitre.TabIndex = 0
        '
        'lblTitreSituationCompte
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.ForeColor = System.Drawing.Color.Navy
        Appearance2.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreSituationCompte.Appearance = Appearance2
        Me.lblTitreSituationCompte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSituationCompte.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSituationCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSituationCompte.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreSituationCompte.Name = "lblTitreSituationCompte"
        Me.lblTitreSituationCompte.Size = New System.Drawing.Size(232, 16)
        Me.lblTitreSituationCompte.TabIndex = 0
        Me.lblTitreSituationCompte.Text = "Situation des comptes"
        '
        'grdSituationCompte
        '
        Me.grdSituationCompte.ActiveCell = Nothing
        Me.grdSituationCompte.ActiveRow = Nothing
        Me.grdSituationCompte.AfficheAjoutPanier = False
        Me.grdSituationCompte.AfficheAucuneDonnee = False
        Me.grdSituationCompte.AfficheExpand = False
        Me.grdSituationCompte.AfficheExportExcel = False
        Me.grdSituationCompte.AfficheExportMail = False
        Me.grdSituationCompte.AfficheImprimer = False
        Me.grdSituationCompte.AfficheLigneActive = False
        Me.grdSituationCompte.AfficheNbLigne = False
        Me.grdSituationCompte.AfficheNbSelect = False
        Me.grdSituationCompte.AfficheRecherche = False
        Me.grdSituationCompte.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdSituationCompte.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdSituationCompte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdSituationCompte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSituationCompte.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdSituationCompte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdSituationCompte.ColonneSelect = Nothing
        Me.grdSituationCompte.ColToSearch = Nothing
        Me.grdSituationCompte.ColumnsSortedByValue = CType(resources.GetObject("grdSituationCompte.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSituationCompte.CreationFilter = Nothing
        Me.grdSituationCompte.DataErrorCellAppearance = Appearance3
        Me.grdSituationCompte.DataSource = Nothing
        Me.grdSituationCompte.DefaultRowHeight = -1
        Me.grdSituationCompte.ExpandDetail = True
        Me.grdSituationCompte.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdSituationCompte.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdSituationCompte.LigneActive = 0
        Me.grdSituationCompte.Location = New System.Drawing.Point(10, 105)
        Me.grdSituationCompte.MarqueeText = ""
        Me.grdSituationCompte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.lecture
        Me.grdSituationCompte.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Simple
        Me.grdSituationCompte.Name = "grdSituationCompte"
        Me.grdSituationCompte.NbSelect = 0
        Me.grdSituationCompte.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdSituationCompte.RowSelectorWidth = 0
        Me.grdSituationCompte.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdSituationCompte.RowSpacingBefore = -1
        Me.grdSituationCompte.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdSituationCompte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSituationCompte.Size = New System.Drawing.Size(557, 329)
        Me.grdSituationCompte.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSituationCompte.TabIndex = 3
        Me.grdSituationCompte.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSituationCompte.ToolTipText = ""
        Me.grdSituationCompte.UnSelectRow = True
        Me.grdSituationCompte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnUpdate
        '
        'cmdPrintSituation
        '
        Me.cmdPrintSituation.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintSituation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintSituation.Location = New System.Drawing.Point(488, 58)
        Me.cmdPrintSituation.Name = "cmdPrintSituation"
        Me.cmdPrintSituation.Size = New System.Drawing.Size(78, 32)
        Me.cmdPrintSituation.TabIndex = 2
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtSituationCompte)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(10, 45)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(416, 54)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtSituationCompte
        '
        Me.dtSituationCompte.BackColor = System.Drawing.Color.Transparent
        Me.dtSituationCompte.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtSituationCompte.HeureVisible = False
        Me.dtSituationCompte.Location = New System.Drawing.Point(10, 16)
        Me.dtSituationCompte.MonthPeriode = False
        Me.dtSituationCompte.Name = "dtSituationCompte"
        Me.dtSituationCompte.Size = New System.Drawing.Size(399, 37)
        Me.dtSituationCompte.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
        Me.dtSituationCompte.TabIndex = 1
        '
        'lblTotalSoldeAu
        '
        Me.lblTotalSoldeAu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTotalSoldeAu.Appearance = Appearance5
        Me.lblTotalSoldeAu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalSoldeAu.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTotalSoldeAu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTotalSoldeAu.Location = New System.Drawing.Point(396, 445)
        Me.lblTotalSoldeAu.Name = "lblTotalSoldeAu"
        Me.lblTotalSoldeAu.Size = New System.Drawing.Size(81, 19)
        Me.lblTotalSoldeAu.TabIndex = 0
        Me.lblTotalSoldeAu.Tag = "au"
        Me.lblTotalSoldeAu.Text = "au 05/10/06"
        '
        'TS_HoteSituationCompte
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.lblTotalSoldeAu)
        Me.Controls.Add(Me.txtTotalSolde)
        Me.Controls.Add(Me.lblTitreTotalSolde)
        Me.Controls.Add(Me.imgTitre)
        Me.Controls.Add(Me.lblTitreSituationCompte)
        Me.Controls.Add(Me.grdSituationCompte)
        Me.Controls.Add(Me.cmdPrintSituation)
        Me.Controls.Add(Me.grpPeriode)
        Me.Name = "TS_HoteSituationCompte"
        Me.Size = New System.Drawing.Size(576, 473)
        CType(Me.txtTotalSolde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriode.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
