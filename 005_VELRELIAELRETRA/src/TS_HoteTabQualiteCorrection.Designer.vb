<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteTabQualiteCorrection
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteTabQualiteCorrection))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdRO = New VELRELIA.ControlsLook.TS_Grid
        Me.txtNbJours = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.txtMontant = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.cboQualite = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.BoutonsQualiteCorrection = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        CType(Me.txtNbJours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboQualite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdRO
        '
        Me.grdRO.ActiveCell = Nothing
        Me.grdRO.ActiveRow = Nothing
        Me.grdRO.AfficheAjoutPanier = False
        Me.grdRO.AfficheAucuneDonnee = False
        Me.grdRO.AfficheExpand = False
        Me.grdRO.AfficheExportExcel = False
        Me.grdRO.AfficheExportMail = False
        Me.grdRO.AfficheImprimer = False
        Me.grdRO.AfficheLigneActive = False
        Me.grdRO.AfficheNbLigne = False
        Me.grdRO.AfficheNbSelect = False
        Me.grdRO.AfficheRecherche = False
        Me.grdRO.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdRO.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdRO.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdRO.BackColor = System.Drawing.SystemColors.Control
        Me.grdRO.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdRO.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdRO.ColonneSelect = Nothing
        Me.grdRO.ColToSearch = Nothing
        Me.grdRO.ColumnsSortedByValue = CType(resources.GetObject("grdRO.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRO.CreationFilter = Nothing
        Me.grdRO.DataErrorCellAppearance = Appearance1
        Me.grdRO.DataSource = Nothing
        Me.grdRO.DefaultRowHeight = -1
        Me.grdRO.ExpandDetail = True
        Me.grdRO.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdRO.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdRO.LigneActive = 0
        Me.grdRO.Location = New System.Drawing.Point(3, 79)
        Me.grdRO.MarqueeText = ""
        Me.grdRO.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdRO.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Detail
        Me.grdRO.Name = "grdRO"
        Me.grdRO.NbSelect = 0
        Me.grdRO.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRO.RowSelectorWidth = 0
        Me.grdRO.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdRO.RowSpacingBefore = -1
        Me.grdRO.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRO.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdRO.Size = New System.Drawing.Size(282, 131)
        Me.grdRO.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRO.TabIndex = 35
        Me.grdRO.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRO.ToolTipText = ""
        Me.grdRO.UnSelectRow = True
        Me.grdRO.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'txtNbJours
        '
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance2.TextHAlignAsString = "Right"
        Me.txtNbJours.Appearance = Appearance2
        Me.txtNbJours.AutoSize = False
        Me.txtNbJours.Enabled = False
        Me.txtNbJours.Location = New System.Drawing.Point(47, 46)
        Me.txtNbJours.MaskInput = "nnn"
        Me.txtNbJours.MaxValue = 999
        Me.txtNbJours.MinValue = 0
        Me.txtNbJours.Name = "txtNbJours"
        Me.txtNbJours.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtNbJours.Size = New System.Drawing.Size(51, 23)
        Me.txtNbJours.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtNbJours.TabIndex = 49
        Me.txtNbJours.Value = 1
        '
        'UltraLabel3
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance3
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(104, 51)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(34, 16)
        Me.UltraLabel3.TabIndex = 48
        Me.UltraLabel3.Text = "jours"
        '
        'txtMontant
        '
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMontant.Appearance = Appearance4
        Me.txtMontant.AutoSize = False
        Me.txtMontant.Enabled = False
        Me.txtMontant.Location = New System.Drawing.Point(205, 46)
        Me.txtMontant.MaskInput = "{currency:6.2}"
        Me.txtMontant.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.txtMontant.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMontant.Size = New System.Drawing.Size(80, 23)
        Me.txtMontant.TabIndex = 47
        '
        'cboQualite
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboQualite.Appearance = Appearance5
        Me.cboQualite.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboQualite.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboQualite.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboQualite.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboQualite.Enabled = False
        Me.cboQualite.Location = New System.Drawing.Point(125, 11)
        Me.cboQualite.Name = "cboQualite"
        Me.cboQualite.Size = New System.Drawing.Size(81, 23)
        Me.cboQualite.TabIndex = 46
        '
        'BoutonsQualiteCorrection
        '
        Me.BoutonsQualiteCorrection.Ajout = False
        Me.BoutonsQualiteCorrection.AjoutEnabled = False
        Me.BoutonsQualiteCorrection.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BoutonsQualiteCorrection.Cancel = False
        Me.BoutonsQualiteCorrection.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsQualiteCorrection.Location = New System.Drawing.Point(210, 4)
        Me.BoutonsQualiteCorrection.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.BoutonsQualiteCorrection.Modification = False
        Me.BoutonsQualiteCorrection.ModificationEnabled = False
        Me.BoutonsQualiteCorrection.Name = "BoutonsQualiteCorrection"
        Me.BoutonsQualiteCorrection.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsQualiteCorrection.Suppression = True
        Me.BoutonsQualiteCorrection.SuppressionEnabled = True
        Me.BoutonsQualiteCorrection.TabIndex = 45
        Me.BoutonsQualiteCorrection.TextAjouter = "Ajouter"
        Me.BoutonsQualiteCorrection.TextAnnuler = "Annuler"
        Me.BoutonsQualiteCorrection.TextModifier = "Modifier"
        Me.BoutonsQualiteCorrection.TextSupprimer = "Supprimer"
        '
        'UltraLabel2
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance6
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(0, 15)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(123, 16)
        Me.UltraLabel2.TabIndex = 44
        Me.UltraLabel2.Text = "Qualité de correction"
        '
        'UltraLabel1
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance7
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(147, 51)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(52, 16)
        Me.UltraLabel1.TabIndex = 54
        Me.UltraLabel1.Text = "Montant"
        '
        'TS_HoteTabQualiteCorrection
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.txtNbJours)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.txtMontant)
        Me.Controls.Add(Me.cboQualite)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.grdRO)
        Me.Controls.Add(Me.BoutonsQualiteCorrection)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TS_HoteTabQualiteCorrection"
        Me.Size = New System.Drawing.Size(289, 211)
        CType(Me.txtNbJours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboQualite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdRO As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents txtNbJours As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMontant As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents cboQualite As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents BoutonsQualiteCorrection As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel

End Class
