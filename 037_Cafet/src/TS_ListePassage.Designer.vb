<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_ListePassage
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_ListePassage))
        Dim DataErrorCellAppearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton()
        Me.grdPassage = New VELRELIA.ControlsLook.TS_Grid()
        Me.cmdReprendre = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdFermer.Appearance = Appearance1
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(22, 22)
        Me.cmdFermer.Location = New System.Drawing.Point(384, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(110, 40)
        Me.cmdFermer.TabIndex = 2
        Me.cmdFermer.Text = "&Fermer"
        Me.cmdFermer.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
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
        Me.grdPassage.DataErrorCellAppearance = DataErrorCellAppearance1
        Me.grdPassage.DataSource = Nothing
        Me.grdPassage.DefaultRowHeight = -1
        Me.grdPassage.ExpandDetail = True
        Me.grdPassage.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdPassage.LigneActive = 0
        Me.grdPassage.Location = New System.Drawing.Point(13, 12)
        Me.grdPassage.MarqueeText = ""
        Me.grdPassage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.[ReadOnly]
        Me.grdPassage.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdPassage.Name = "grdPassage"
        Me.grdPassage.NbSelect = 0
        Me.grdPassage.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPassage.RowSelectorWidth = 0
        Me.grdPassage.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdPassage.RowSpacingBefore = -1
        Me.grdPassage.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPassage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPassage.Size = New System.Drawing.Size(353, 591)
        Me.grdPassage.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdPassage.TabIndex = 1
        Me.grdPassage.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPassage.ToolTipText = ""
        Me.grdPassage.UnSelectRow = False
        Me.grdPassage.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdReprendre
        '
        Me.cmdReprendre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdReprendre.Appearance = Appearance3
        Me.cmdReprendre.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReprendre.Location = New System.Drawing.Point(384, 71)
        Me.cmdReprendre.Name = "cmdReprendre"
        Me.cmdReprendre.Size = New System.Drawing.Size(110, 40)
        Me.cmdReprendre.TabIndex = 2
        Me.cmdReprendre.Text = "Reprendre le passage"
        Me.cmdReprendre.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'TS_ListePassage
        '
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.grdPassage)
        Me.Controls.Add(Me.cmdReprendre)
        Me.Controls.Add(Me.cmdFermer)
        Me.Name = "TS_ListePassage"
        Me.Size = New System.Drawing.Size(522, 176)
        Me.ResumeLayout(False)

	End Sub
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdPassage As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdReprendre As Infragistics.Win.Misc.UltraButton
End Class
