<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteMail
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents dtEmail As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents imgTitre As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPeriodeELRETRA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboPeriodeELRETRA As ControlsLook.TS_ComboPeriode
    Friend WithEvents grdEmail As VELRELIA.ControlsLook.TS_Grid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteMail))
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.imgTitre = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.grpPeriode = New System.Windows.Forms.GroupBox()
        Me.dtEmail = New VELRELIA.ControlsLook.TS_Periode()
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPeriodeELRETRA = New Infragistics.Win.Misc.UltraLabel()
        Me.cboPeriodeELRETRA = New ControlsLook.TS_ComboPeriode()
        Me.grdEmail = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpPeriode.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgTitre
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Me.imgTitre.Appearance = Appearance16
        Me.imgTitre.BackColor = System.Drawing.Color.Transparent
        Me.imgTitre.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitre.Image = CType(resources.GetObject("imgTitre.Image"), Object)
        Me.imgTitre.Location = New System.Drawing.Point(10, 3)
        Me.imgTitre.Name = "imgTitre"
        Me.imgTitre.Size = New System.Drawing.Size(32, 32)
        Me.imgTitre.TabIndex = 0
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtEmail)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(10, 45)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(420, 54)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtEmail
        '
        Me.dtEmail.BackColor = System.Drawing.Color.Transparent
        Me.dtEmail.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtEmail.HeureVisible = False
        Me.dtEmail.Location = New System.Drawing.Point(10, 16)
        Me.dtEmail.MonthPeriode = False
        Me.dtEmail.Name = "dtEmail"
        Me.dtEmail.Size = New System.Drawing.Size(399, 37)
        Me.dtEmail.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.dtEmail.TabIndex = 1
        '
        'lblTitre
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.ForeColor = System.Drawing.Color.Navy
        Appearance8.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitre.Appearance = Appearance8
        Me.lblTitre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(50, 15)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(232, 16)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Boîte d'envoi d'e-Mail"
        '
        'lblPeriodeELRETRA
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblPeriodeELRETRA.Appearance = Appearance12
        Me.lblPeriodeELRETRA.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPeriodeELRETRA.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblPeriodeELRETRA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPeriodeELRETRA.Location = New System.Drawing.Point(10, 105)
        Me.lblPeriodeELRETRA.Name = "lblPeriodeELRETRA"
        Me.lblPeriodeELRETRA.Size = New System.Drawing.Size(51, 16)
        Me.lblPeriodeELRETRA.TabIndex = 5
        Me.lblPeriodeELRETRA.Text = "Période scolaire"
        Me.lblPeriodeELRETRA.Visible = False
        '
        'cboPeriodeELRETRA
        '
        Me.cboPeriodeELRETRA.ActiveRow = Nothing
        Me.cboPeriodeELRETRA.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriodeELRETRA.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriodeELRETRA.Location = New System.Drawing.Point(67, 102)
        Me.cboPeriodeELRETRA.Name = "cboPeriodeELRETRA"
        Me.cboPeriodeELRETRA.SelectedRow = Nothing
        Me.cboPeriodeELRETRA.Size = New System.Drawing.Size(208, 23)
        Me.cboPeriodeELRETRA.TabIndex = 64
        Me.cboPeriodeELRETRA.Value = Nothing
        Me.cboPeriodeELRETRA.Visible = False
        '
        'grdEmail
        '
        Me.grdEmail.ActiveCell = Nothing
        Me.grdEmail.ActiveRow = Nothing
        Me.grdEmail.AfficheAjoutPanier = False
        Me.grdEmail.AfficheAucuneDonnee = False
        Me.grdEmail.AfficheExpand = False
        Me.grdEmail.AfficheExportExcel = False
        Me.grdEmail.AfficheExportMail = False
        Me.grdEmail.AfficheImprimer = False
        Me.grdEmail.AfficheLigneActive = False
        Me.grdEmail.AfficheNbLigne = False
        Me.grdEmail.AfficheNbSelect = False
        Me.grdEmail.AfficheRecherche = False
        Me.grdEmail.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdEmail.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdEmail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEmail.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEmail.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEmail.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdEmail.ColonneSelect = Nothing
        Me.grdEmail.ColToSearch = Nothing
        Me.grdEmail.ColumnsSortedByValue = CType(resources.GetObject("grdEmail.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEmail.CreationFilter = Nothing
        Me.grdEmail.DataErrorCellAppearance = Appearance13
        Me.grdEmail.DataSource = Nothing
        Me.grdEmail.DefaultRowHeight = -1
        Me.grdEmail.ExpandDetail = True
        Me.grdEmail.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEmail.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdEmail.LigneActive = 0
        Me.grdEmail.Location = New System.Drawing.Point(10, 135)
        Me.grdEmail.MarqueeText = ""
        Me.grdEmail.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdEmail.ModeExpand = VELRELIA.ControlsLook.ModeExpand.FloatingFringe
        Me.grdEmail.Name = "grdEmail"
        Me.grdEmail.NbSelect = 0
        Me.grdEmail.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEmail.RowSelectorWidth = 0
        Me.grdEmail.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEmail.RowSpacingBefore = -1
        Me.grdEmail.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEmail.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdEmail.Size = New System.Drawing.Size(557, 325)
        Me.grdEmail.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEmail.TabIndex = 4
        Me.grdEmail.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEmail.ToolTipText = ""
        Me.grdEmail.UnSelectRow = True
        Me.grdEmail.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'TS_HoteMail
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.cboPeriodeELRETRA)
        Me.Controls.Add(Me.lblPeriodeELRETRA)
        Me.Controls.Add(Me.imgTitre)
        Me.Controls.Add(Me.grpPeriode)
        Me.Controls.Add(Me.grdEmail)
        Me.Controls.Add(Me.lblTitre)
        Me.Name = "TS_HoteMail"
        Me.Size = New System.Drawing.Size(576, 473)
        Me.grpPeriode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
