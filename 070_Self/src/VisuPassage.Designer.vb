<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VisuPassage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdCacherDetail As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdPassage As VELRELIA.ControlsLook.TS_Grid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VisuPassage))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdCacherDetail = New Infragistics.Win.Misc.UltraButton
        Me.grdPassage = New VELRELIA.ControlsLook.TS_Grid
        Me.grdRecap = New VELRELIA.ControlsLook.TS_Grid
        Me.chkRecap = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'cmdCacherDetail
        '
        Me.cmdCacherDetail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdCacherDetail.Appearance = Appearance1
        Me.cmdCacherDetail.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCacherDetail.ImageSize = New System.Drawing.Size(22, 22)
        Me.cmdCacherDetail.Location = New System.Drawing.Point(384, 6)
        Me.cmdCacherDetail.Name = "cmdCacherDetail"
        Me.cmdCacherDetail.Size = New System.Drawing.Size(110, 40)
        Me.cmdCacherDetail.TabIndex = 2
        Me.cmdCacherDetail.Text = "&Ok"
        Me.cmdCacherDetail.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'grdPassage
        '
        Me.grdPassage.ActiveCell = Nothing
        Me.grdPassage.ActiveRow = Nothing
        Me.grdPassage.AfficheAucuneDonnee = False
        Me.grdPassage.AfficheExpand = False
        Me.grdPassage.AfficheExportExcel = False
        Me.grdPassage.AfficheExportMail = False
        Me.grdPassage.AfficheImprimer = False
        Me.grdPassage.AfficheLigneActive = False
        Me.grdPassage.AfficheNbLigne = True
        Me.grdPassage.AfficheNbSelect = False
        Me.grdPassage.AfficheRecherche = False
        Me.grdPassage.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdPassage.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdPassage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdPassage.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdPassage.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdPassage.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdPassage.ColonneSelect = Nothing
        Me.grdPassage.ColToSearch = Nothing
        Me.grdPassage.ColumnsSortedByValue = CType(resources.GetObject("grdPassage.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPassage.CreationFilter = Nothing
        Me.grdPassage.DataErrorCellAppearance = Appearance4
        Me.grdPassage.DataSource = Nothing
        Me.grdPassage.DefaultRowHeight = -1
        Me.grdPassage.ExpandDetail = True
        Me.grdPassage.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdPassage.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdPassage.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPassage.LigneActive = Nothing
        Me.grdPassage.Location = New System.Drawing.Point(9, 6)
        Me.grdPassage.MarqueeText = ""
        Me.grdPassage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdPassage.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Natif
        Me.grdPassage.Name = "grdPassage"
        Me.grdPassage.NbSelect = Nothing
        Me.grdPassage.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPassage.RowSelectorWidth = 0
        Me.grdPassage.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdPassage.RowSpacingBefore = -1
        Me.grdPassage.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPassage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPassage.Size = New System.Drawing.Size(353, 492)
        Me.grdPassage.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdPassage.TabIndex = 1
        Me.grdPassage.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPassage.ToolTipText = ""
        Me.grdPassage.UnSelectRow = True
        Me.grdPassage.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdRecap
        '
        Me.grdRecap.ActiveCell = Nothing
        Me.grdRecap.ActiveRow = Nothing
        Me.grdRecap.AfficheAucuneDonnee = False
        Me.grdRecap.AfficheExpand = False
        Me.grdRecap.AfficheExportExcel = True
        Me.grdRecap.AfficheExportMail = False
        Me.grdRecap.AfficheImprimer = True
        Me.grdRecap.AfficheLigneActive = False
        Me.grdRecap.AfficheNbLigne = False
        Me.grdRecap.AfficheNbSelect = False
        Me.grdRecap.AfficheRecherche = False
        Me.grdRecap.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRecap.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRecap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRecap.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdRecap.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRecap.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRecap.ColonneSelect = Nothing
        Me.grdRecap.ColToSearch = Nothing
        Me.grdRecap.ColumnsSortedByValue = CType(resources.GetObject("grdRecap.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRecap.CreationFilter = Nothing
        Me.grdRecap.DataErrorCellAppearance = Appearance5
        Me.grdRecap.DataSource = Nothing
        Me.grdRecap.DefaultRowHeight = -1
        Me.grdRecap.ExpandDetail = True
        Me.grdRecap.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdRecap.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRecap.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdRecap.LigneActive = Nothing
        Me.grdRecap.Location = New System.Drawing.Point(9, 6)
        Me.grdRecap.MarqueeText = ""
        Me.grdRecap.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdRecap.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Natif
        Me.grdRecap.Name = "grdRecap"
        Me.grdRecap.NbSelect = Nothing
        Me.grdRecap.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRecap.RowSelectorWidth = 0
        Me.grdRecap.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRecap.RowSpacingBefore = -1
        Me.grdRecap.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRecap.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRecap.Size = New System.Drawing.Size(353, 492)
        Me.grdRecap.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRecap.TabIndex = 1
        Me.grdRecap.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRecap.ToolTipText = ""
        Me.grdRecap.UnSelectRow = False
        Me.grdRecap.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Me.grdRecap.Visible = False
        '
        'chkRecap
        '
        Me.chkRecap.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRecap.AutoSize = True
        Me.chkRecap.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRecap.ForeColor = System.Drawing.Color.White
        Me.chkRecap.Location = New System.Drawing.Point(384, 77)
        Me.chkRecap.Name = "chkRecap"
        Me.chkRecap.Size = New System.Drawing.Size(132, 27)
        Me.chkRecap.TabIndex = 3
        Me.chkRecap.Text = "Récapitulatif"
        Me.chkRecap.UseVisualStyleBackColor = True
        '
        'VisuPassage
        '
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.Controls.Add(Me.chkRecap)
        Me.Controls.Add(Me.grdRecap)
        Me.Controls.Add(Me.grdPassage)
        Me.Controls.Add(Me.cmdCacherDetail)
        Me.Name = "VisuPassage"
        Me.Size = New System.Drawing.Size(522, 328)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkRecap As System.Windows.Forms.CheckBox
    Friend WithEvents grdRecap As VELRELIA.ControlsLook.TS_Grid

End Class
