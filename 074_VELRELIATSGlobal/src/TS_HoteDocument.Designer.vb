<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteDocument
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UltraPictureBox17 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grdHoteDocument As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsHoteDocument As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreIdentiteDocument As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteDocument))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblTitreIdentiteDocument = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox17 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.grdHoteDocument = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsHoteDocument = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.SuspendLayout()
        '
        'lblTitreIdentiteDocument
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.ForeColor = System.Drawing.Color.Navy
        Appearance8.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreIdentiteDocument.Appearance = Appearance8
        Me.lblTitreIdentiteDocument.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreIdentiteDocument.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIdentiteDocument.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreIdentiteDocument.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreIdentiteDocument.Name = "lblTitreIdentiteDocument"
        Me.lblTitreIdentiteDocument.Size = New System.Drawing.Size(167, 21)
        Me.lblTitreIdentiteDocument.TabIndex = 0
        Me.lblTitreIdentiteDocument.Text = "Documents attachés"
        '
        'UltraPictureBox17
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox17.Appearance = Appearance9
        Me.UltraPictureBox17.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox17.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox17.Image = CType(resources.GetObject("UltraPictureBox17.Image"), Object)
        Me.UltraPictureBox17.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox17.Name = "UltraPictureBox17"
        Me.UltraPictureBox17.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox17.TabIndex = 3
        '
        'grdHoteDocument
        '
        Me.grdHoteDocument.ActiveCell = Nothing
        Me.grdHoteDocument.ActiveRow = Nothing
        Me.grdHoteDocument.AfficheAucuneDonnee = False
        Me.grdHoteDocument.AfficheExpand = False
        Me.grdHoteDocument.AfficheExportExcel = False
        Me.grdHoteDocument.AfficheNbLigne = True
        Me.grdHoteDocument.AfficheNbSelect = False
        Me.grdHoteDocument.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHoteDocument.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdHoteDocument.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdHoteDocument.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteDocument.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHoteDocument.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHoteDocument.ColonneSelect = Nothing
        Me.grdHoteDocument.ColToSearch = Nothing
        Me.grdHoteDocument.ColumnsSortedByValue = CType(resources.GetObject("grdHoteDocument.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteDocument.CreationFilter = Nothing
        Me.grdHoteDocument.DataErrorCellAppearance = Appearance1
        Me.grdHoteDocument.DataSource = Nothing
        Me.grdHoteDocument.DefaultRowHeight = -1
        Me.grdHoteDocument.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHoteDocument.Location = New System.Drawing.Point(10, 50)
        Me.grdHoteDocument.MarqueeText = ""
        Me.grdHoteDocument.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdHoteDocument.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdHoteDocument.Name = "grdHoteDocument"
        Me.grdHoteDocument.NbSelect = 0
        Me.grdHoteDocument.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteDocument.RowSelectorWidth = 0
        Me.grdHoteDocument.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHoteDocument.RowSpacingBefore = -1
        Me.grdHoteDocument.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteDocument.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteDocument.Size = New System.Drawing.Size(447, 407)
        Me.grdHoteDocument.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteDocument.TabIndex = 4
        Me.grdHoteDocument.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteDocument.ToolTipText = ""
        Me.grdHoteDocument.UnSelectRow = True
        Me.grdHoteDocument.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsHoteDocument
        '
        Me.BoutonsHoteDocument.Ajout = True
        Me.BoutonsHoteDocument.AjoutEnabled = True
        Me.BoutonsHoteDocument.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsHoteDocument.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHoteDocument.Cancel = False
        Me.BoutonsHoteDocument.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsHoteDocument.Location = New System.Drawing.Point(478, 42)
        Me.BoutonsHoteDocument.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsHoteDocument.Modification = True
        Me.BoutonsHoteDocument.ModificationEnabled = True
        Me.BoutonsHoteDocument.Name = "BoutonsHoteDocument"
        Me.BoutonsHoteDocument.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsHoteDocument.Suppression = True
        Me.BoutonsHoteDocument.SuppressionEnabled = True
        Me.BoutonsHoteDocument.TabIndex = 5
        Me.BoutonsHoteDocument.TextAjouter = "Ajouter"
        Me.BoutonsHoteDocument.TextAnnuler = "Annuler"
        Me.BoutonsHoteDocument.TextModifier = "Modifier"
        Me.BoutonsHoteDocument.TextSupprimer = "Supprimer"
        '
        'TS_HoteDocument
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.BoutonsHoteDocument)
        Me.Controls.Add(Me.grdHoteDocument)
        Me.Controls.Add(Me.UltraPictureBox17)
        Me.Controls.Add(Me.lblTitreIdentiteDocument)
        Me.Name = "TS_HoteDocument"
        Me.Size = New System.Drawing.Size(576, 470)
        Me.ResumeLayout(False)

    End Sub

End Class
