<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClotureElretra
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClotureElretra))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblInfo = New Infragistics.Win.Misc.UltraLabel
        Me.grpInfo = New System.Windows.Forms.GroupBox
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grdPeriode = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdCloturer = New VELRELIA.ControlsLook.TS_Bouton
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitreCloture = New System.Windows.Forms.Label
        Me.pnlForm.SuspendLayout()
        Me.grpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.grdPeriode)
        Me.pnlForm.Controls.Add(Me.cmdCloturer)
        Me.pnlForm.Controls.Add(Me.cboEtab)
        Me.pnlForm.Controls.Add(Me.lblTitreCloture)
        Me.pnlForm.Controls.Add(Me.grpInfo)
        Me.pnlForm.Size = New System.Drawing.Size(668, 495)
        Me.pnlForm.Controls.SetChildIndex(Me.grpInfo, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreCloture, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdCloturer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdPeriode, 0)
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(26, 21)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(514, 98)
        Me.lblInfo.TabIndex = 7
        Me.lblInfo.Text = resources.GetString("lblInfo.Text")
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.imgInfo)
        Me.grpInfo.Controls.Add(Me.lblInfo)
        Me.grpInfo.Location = New System.Drawing.Point(12, 42)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(550, 129)
        Me.grpInfo.TabIndex = 177
        Me.grpInfo.TabStop = False
        '
        'imgInfo
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = Appearance1
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), Object)
        Me.imgInfo.Location = New System.Drawing.Point(8, 0)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(24, 24)
        Me.imgInfo.TabIndex = 0
        '
        'grdPeriode
        '
        Me.grdPeriode.ActiveCell = Nothing
        Me.grdPeriode.ActiveRow = Nothing
        Me.grdPeriode.AfficheAucuneDonnee = False
        Me.grdPeriode.AfficheExpand = False
        Me.grdPeriode.AfficheExportExcel = False
        Me.grdPeriode.AfficheExportMail = False
        Me.grdPeriode.AfficheImprimer = False
        Me.grdPeriode.AfficheLigneActive = False
        Me.grdPeriode.AfficheNbLigne = True
        Me.grdPeriode.AfficheNbSelect = False
        Me.grdPeriode.AfficheRecherche = True
        Me.grdPeriode.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdPeriode.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdPeriode.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPeriode.BackColor = System.Drawing.SystemColors.Control
        Me.grdPeriode.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdPeriode.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdPeriode.ColonneSelect = Nothing
        Me.grdPeriode.ColToSearch = Nothing
        Me.grdPeriode.ColumnsSortedByValue = CType(resources.GetObject("grdPeriode.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPeriode.CreationFilter = Nothing
        Me.grdPeriode.DataErrorCellAppearance = Appearance3
        Me.grdPeriode.DataSource = Nothing
        Me.grdPeriode.DefaultRowHeight = -1
        Me.grdPeriode.ExpandDetail = True
        Me.grdPeriode.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdPeriode.LigneActive = 0
        Me.grdPeriode.Location = New System.Drawing.Point(12, 182)
        Me.grdPeriode.MarqueeText = ""
        Me.grdPeriode.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdPeriode.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Desactive
        Me.grdPeriode.Name = "grdPeriode"
        Me.grdPeriode.NbSelect = 0
        Me.grdPeriode.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPeriode.RowSelectorWidth = 0
        Me.grdPeriode.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdPeriode.RowSpacingBefore = -1
        Me.grdPeriode.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPeriode.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPeriode.Size = New System.Drawing.Size(550, 301)
        Me.grdPeriode.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdPeriode.TabIndex = 180
        Me.grdPeriode.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPeriode.ToolTipText = ""
        Me.grdPeriode.UnSelectRow = True
        Me.grdPeriode.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdCloturer
        '
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Appearance5.TextHAlignAsString = "Right"
        Me.cmdCloturer.Appearance = Appearance5
        Me.cmdCloturer.BackColor = System.Drawing.Color.Transparent
        Me.cmdCloturer.ImageSize = New System.Drawing.Size(14, 14)
        Me.cmdCloturer.Location = New System.Drawing.Point(572, 175)
        Me.cmdCloturer.Name = "cmdCloturer"
        Me.cmdCloturer.Size = New System.Drawing.Size(84, 33)
        Me.cmdCloturer.TabIndex = 181
        Me.cmdCloturer.Text = "Clôturer"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(302, 16)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(244, 23)
        Me.cboEtab.TabIndex = 179
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitreCloture
        '
        Me.lblTitreCloture.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCloture.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreCloture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCloture.Location = New System.Drawing.Point(16, 15)
        Me.lblTitreCloture.Name = "lblTitreCloture"
        Me.lblTitreCloture.Size = New System.Drawing.Size(280, 24)
        Me.lblTitreCloture.TabIndex = 178
        Me.lblTitreCloture.Text = "Clôture de période scolaire"
        '
        'frmClotureElretra
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(676, 524)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(676, 524)
        Me.Name = "frmClotureElretra"
        Me.Text = "Clôtures de période scolaire"
        Me.pnlForm.ResumeLayout(False)
        Me.grpInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblInfo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grdPeriode As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdCloturer As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreCloture As System.Windows.Forms.Label
End Class
