<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteRib
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpHoteMandat As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreRUM As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRUM As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreDateSignature As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtDateSignature As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents BoutonsHoteMandat As ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdPrintMandat As ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdHoteMandat As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteRib))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitreConfigurationRib = New Infragistics.Win.Misc.UltraLabel
        Me.grdHoteRib = New ControlsLook.TS_Grid
        Me.BoutonsHoteRib = New ControlsLook.TS_BoutonsEditDetail
        Me.imgTitre = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grdHoteCmc7 = New ControlsLook.TS_Grid
        Me.BoutonsHoteCmc7 = New ControlsLook.TS_BoutonsEditDetail
        Me.grpHoteMandat = New System.Windows.Forms.GroupBox
        Me.txtRUM = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmdHoteMandat = New System.Windows.Forms.Button
        Me.cmdPrintMandat = New ControlsLook.TS_BoutonPrint
        Me.dtDateSignature = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDateSignature = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreRUM = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsHoteMandat = New ControlsLook.TS_BoutonsEditDetail
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdHoteMandatFRST = New System.Windows.Forms.Button
        Me.grpHoteMandat.SuspendLayout()
        CType(Me.txtRUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitreConfigurationRib
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.ForeColor = System.Drawing.Color.Navy
        Appearance1.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreConfigurationRib.Appearance = Appearance1
        Me.lblTitreConfigurationRib.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationRib.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreConfigurationRib.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigurationRib.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreConfigurationRib.Name = "lblTitreConfigurationRib"
        Me.lblTitreConfigurationRib.Size = New System.Drawing.Size(167, 21)
        Me.lblTitreConfigurationRib.TabIndex = 0
        Me.lblTitreConfigurationRib.Text = "Identités bancaires"
        '
        'grdHoteRib
        '
        Me.grdHoteRib.ActiveCell = Nothing
        Me.grdHoteRib.ActiveRow = Nothing
        Me.grdHoteRib.AfficheAjoutPanier = False
        Me.grdHoteRib.AfficheAucuneDonnee = False
        Me.grdHoteRib.AfficheExpand = False
        Me.grdHoteRib.AfficheExportExcel = False
        Me.grdHoteRib.AfficheExportMail = False
        Me.grdHoteRib.AfficheImprimer = True
        Me.grdHoteRib.AfficheLigneActive = False
        Me.grdHoteRib.AfficheNbLigne = True
        Me.grdHoteRib.AfficheNbSelect = False
        Me.grdHoteRib.AfficheRecherche = False
        Me.grdHoteRib.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHoteRib.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHoteRib.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteRib.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHoteRib.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHoteRib.ColonneSelect = Nothing
        Me.grdHoteRib.ColToSearch = Nothing
        Me.grdHoteRib.ColumnsSortedByValue = CType(resources.GetObject("grdHoteRib.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteRib.CreationFilter = Nothing
        Me.grdHoteRib.DataErrorCellAppearance = Appearance2
        Me.grdHoteRib.DataSource = Nothing
        Me.grdHoteRib.DefaultRowHeight = -1
        Me.grdHoteRib.ExpandDetail = True
        Me.grdHoteRib.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHoteRib.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHoteRib.LigneActive = 0
        Me.grdHoteRib.Location = New System.Drawing.Point(10, 50)
        Me.grdHoteRib.MarqueeText = ""
        Me.grdHoteRib.ModeEdit = Global.VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdHoteRib.ModeExpand = Global.VELRELIA.ControlsLook.ModeExpand.Developper
        Me.grdHoteRib.Name = "grdHoteRib"
        Me.grdHoteRib.NbSelect = 0
        Me.grdHoteRib.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteRib.RowSelectorWidth = 0
        Me.grdHoteRib.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHoteRib.RowSpacingBefore = -1
        Me.grdHoteRib.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteRib.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteRib.Size = New System.Drawing.Size(469, 158)
        Me.grdHoteRib.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteRib.TabIndex = 1
        Me.grdHoteRib.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteRib.ToolTipText = ""
        Me.grdHoteRib.UnSelectRow = True
        Me.grdHoteRib.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsHoteRib
        '
        Me.BoutonsHoteRib.Ajout = True
        Me.BoutonsHoteRib.AjoutEnabled = True
        Me.BoutonsHoteRib.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHoteRib.Cancel = False
        Me.BoutonsHoteRib.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsHoteRib.Location = New System.Drawing.Point(488, 44)
        Me.BoutonsHoteRib.ModeEdit = Global.VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsHoteRib.Modification = True
        Me.BoutonsHoteRib.ModificationEnabled = True
        Me.BoutonsHoteRib.Name = "BoutonsHoteRib"
        Me.BoutonsHoteRib.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsHoteRib.Suppression = True
        Me.BoutonsHoteRib.SuppressionEnabled = True
        Me.BoutonsHoteRib.TabIndex = 2
        Me.BoutonsHoteRib.TextAjouter = "Ajouter"
        Me.BoutonsHoteRib.TextAnnuler = "Annuler"
        Me.BoutonsHoteRib.TextModifier = "Modifier"
        Me.BoutonsHoteRib.TextSupprimer = "Supprimer"
        '
        'imgTitre
        '
        Me.imgTitre.BackColor = System.Drawing.Color.Transparent
        Me.imgTitre.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitre.Image = resources.GetObject("imgTitre.Image")
        Me.imgTitre.Location = New System.Drawing.Point(10, 3)
        Me.imgTitre.Name = "imgTitre"
        Me.imgTitre.Size = New System.Drawing.Size(32, 32)
        Me.imgTitre.TabIndex = 0
        '
        'grdHoteCmc7
        '
        Me.grdHoteCmc7.ActiveCell = Nothing
        Me.grdHoteCmc7.ActiveRow = Nothing
        Me.grdHoteCmc7.AfficheAjoutPanier = False
        Me.grdHoteCmc7.AfficheAucuneDonnee = False
        Me.grdHoteCmc7.AfficheExpand = False
        Me.grdHoteCmc7.AfficheExportExcel = False
        Me.grdHoteCmc7.AfficheExportMail = False
        Me.grdHoteCmc7.AfficheImprimer = False
        Me.grdHoteCmc7.AfficheLigneActive = False
        Me.grdHoteCmc7.AfficheNbLigne = True
        Me.grdHoteCmc7.AfficheNbSelect = False
        Me.grdHoteCmc7.AfficheRecherche = False
        Me.grdHoteCmc7.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHoteCmc7.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHoteCmc7.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteCmc7.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHoteCmc7.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHoteCmc7.ColonneSelect = Nothing
        Me.grdHoteCmc7.ColToSearch = Nothing
        Me.grdHoteCmc7.ColumnsSortedByValue = CType(resources.GetObject("grdHoteCmc7.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteCmc7.CreationFilter = Nothing
        Me.grdHoteCmc7.DataErrorCellAppearance = Appearance3
        Me.grdHoteCmc7.DataSource = Nothing
        Me.grdHoteCmc7.DefaultRowHeight = -1
        Me.grdHoteCmc7.ExpandDetail = True
        Me.grdHoteCmc7.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHoteCmc7.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHoteCmc7.LigneActive = 0
        Me.grdHoteCmc7.Location = New System.Drawing.Point(10, 220)
        Me.grdHoteCmc7.MarqueeText = ""
        Me.grdHoteCmc7.ModeEdit = Global.VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdHoteCmc7.ModeExpand = Global.VELRELIA.ControlsLook.ModeExpand.Developper
        Me.grdHoteCmc7.Name = "grdHoteCmc7"
        Me.grdHoteCmc7.NbSelect = 0
        Me.grdHoteCmc7.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteCmc7.RowSelectorWidth = 0
        Me.grdHoteCmc7.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHoteCmc7.RowSpacingBefore = -1
        Me.grdHoteCmc7.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteCmc7.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteCmc7.Size = New System.Drawing.Size(469, 132)
        Me.grdHoteCmc7.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteCmc7.TabIndex = 3
        Me.grdHoteCmc7.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteCmc7.ToolTipText = ""
        Me.grdHoteCmc7.UnSelectRow = True
        Me.grdHoteCmc7.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsHoteCmc7
        '
        Me.BoutonsHoteCmc7.Ajout = False
        Me.BoutonsHoteCmc7.AjoutEnabled = True
        Me.BoutonsHoteCmc7.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHoteCmc7.Cancel = False
        Me.BoutonsHoteCmc7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsHoteCmc7.Location = New System.Drawing.Point(488, 213)
        Me.BoutonsHoteCmc7.ModeEdit = Global.VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsHoteCmc7.Modification = False
        Me.BoutonsHoteCmc7.ModificationEnabled = True
        Me.BoutonsHoteCmc7.Name = "BoutonsHoteCmc7"
        Me.BoutonsHoteCmc7.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsHoteCmc7.Suppression = True
        Me.BoutonsHoteCmc7.SuppressionEnabled = True
        Me.BoutonsHoteCmc7.TabIndex = 4
        Me.BoutonsHoteCmc7.TextAjouter = "Ajouter"
        Me.BoutonsHoteCmc7.TextAnnuler = "Annuler"
        Me.BoutonsHoteCmc7.TextModifier = "Modifier"
        Me.BoutonsHoteCmc7.TextSupprimer = "Supprimer"
        '
        'grpHoteMandat
        '
        Me.grpHoteMandat.BackColor = System.Drawing.Color.Transparent
        Me.grpHoteMandat.Controls.Add(Me.cmdHoteMandatFRST)
        Me.grpHoteMandat.Controls.Add(Me.txtRUM)
        Me.grpHoteMandat.Controls.Add(Me.cmdHoteMandat)
        Me.grpHoteMandat.Controls.Add(Me.cmdPrintMandat)
        Me.grpHoteMandat.Controls.Add(Me.dtDateSignature)
        Me.grpHoteMandat.Controls.Add(Me.lblTitreDateSignature)
        Me.grpHoteMandat.Controls.Add(Me.lblTitreRUM)
        Me.grpHoteMandat.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpHoteMandat.Location = New System.Drawing.Point(10, 364)
        Me.grpHoteMandat.Name = "grpHoteMandat"
        Me.grpHoteMandat.Size = New System.Drawing.Size(469, 90)
        Me.grpHoteMandat.TabIndex = 5
        Me.grpHoteMandat.TabStop = False
        Me.grpHoteMandat.Text = "Partie propre au Mandat SEPA (pour le prélèvement)"
        '
        'txtRUM
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtRUM.Appearance = Appearance4
        Me.txtRUM.BackColor = System.Drawing.SystemColors.Window
        Me.txtRUM.Enabled = False
        Me.txtRUM.Location = New System.Drawing.Point(71, 21)
        Me.txtRUM.MaxLength = 35
        Me.txtRUM.Name = "txtRUM"
        Me.txtRUM.ReadOnly = True
        Me.txtRUM.Size = New System.Drawing.Size(266, 22)
        Me.txtRUM.TabIndex = 2
        Me.txtRUM.Text = "++FR72ZZZ123456-56325-131231120000"
        Me.ToolTip1.SetToolTip(Me.txtRUM, "Référence Unique de Mandat")
        '
        'cmdHoteMandat
        '
        Me.cmdHoteMandat.Enabled = False
        Me.cmdHoteMandat.Location = New System.Drawing.Point(343, 15)
        Me.cmdHoteMandat.Name = "cmdHoteMandat"
        Me.cmdHoteMandat.Size = New System.Drawing.Size(120, 35)
        Me.cmdHoteMandat.TabIndex = 8
        Me.cmdHoteMandat.Text = "Attribuer un nouveau mandat"
        Me.cmdHoteMandat.UseVisualStyleBackColor = True
        '
        'cmdPrintMandat
        '
        Me.cmdPrintMandat.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintMandat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintMandat.Location = New System.Drawing.Point(259, 49)
        Me.cmdPrintMandat.Name = "cmdPrintMandat"
        Me.cmdPrintMandat.Size = New System.Drawing.Size(78, 33)
        Me.cmdPrintMandat.TabIndex = 7
        '
        'dtDateSignature
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateSignature.Appearance = Appearance5
        Me.dtDateSignature.Enabled = False
        Me.dtDateSignature.Location = New System.Drawing.Point(71, 53)
        Me.dtDateSignature.Name = "dtDateSignature"
        Me.dtDateSignature.Size = New System.Drawing.Size(98, 22)
        Me.dtDateSignature.TabIndex = 4
        '
        'lblTitreDateSignature
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreDateSignature.Appearance = Appearance6
        Me.lblTitreDateSignature.AutoSize = True
        Me.lblTitreDateSignature.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateSignature.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateSignature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateSignature.Location = New System.Drawing.Point(15, 57)
        Me.lblTitreDateSignature.Name = "lblTitreDateSignature"
        Me.lblTitreDateSignature.Size = New System.Drawing.Size(50, 15)
        Me.lblTitreDateSignature.TabIndex = 3
        Me.lblTitreDateSignature.Text = "Signé le"
        '
        'lblTitreRUM
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreRUM.Appearance = Appearance7
        Me.lblTitreRUM.AutoSize = True
        Me.lblTitreRUM.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRUM.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRUM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRUM.Location = New System.Drawing.Point(15, 25)
        Me.lblTitreRUM.Name = "lblTitreRUM"
        Me.lblTitreRUM.Size = New System.Drawing.Size(42, 15)
        Me.lblTitreRUM.TabIndex = 1
        Me.lblTitreRUM.Text = "R.U.M."
        Me.ToolTip1.SetToolTip(Me.lblTitreRUM, "Référence Unique de Mandat")
        '
        'BoutonsHoteMandat
        '
        Me.BoutonsHoteMandat.Ajout = False
        Me.BoutonsHoteMandat.AjoutEnabled = False
        Me.BoutonsHoteMandat.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHoteMandat.Cancel = False
        Me.BoutonsHoteMandat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsHoteMandat.Location = New System.Drawing.Point(485, 375)
        Me.BoutonsHoteMandat.ModeEdit = Global.VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsHoteMandat.Modification = True
        Me.BoutonsHoteMandat.ModificationEnabled = True
        Me.BoutonsHoteMandat.Name = "BoutonsHoteMandat"
        Me.BoutonsHoteMandat.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsHoteMandat.Suppression = False
        Me.BoutonsHoteMandat.SuppressionEnabled = False
        Me.BoutonsHoteMandat.TabIndex = 6
        Me.BoutonsHoteMandat.TextAjouter = "Ajouter"
        Me.BoutonsHoteMandat.TextAnnuler = "Annuler"
        Me.BoutonsHoteMandat.TextModifier = "Modifier"
        Me.BoutonsHoteMandat.TextSupprimer = "Supprimer"
        '
        'cmdHoteMandatFRST
        '
        Me.cmdHoteMandatFRST.Enabled = False
        Me.cmdHoteMandatFRST.Location = New System.Drawing.Point(343, 54)
        Me.cmdHoteMandatFRST.Name = "cmdHoteMandatFRST"
        Me.cmdHoteMandatFRST.Size = New System.Drawing.Size(120, 28)
        Me.cmdHoteMandatFRST.TabIndex = 9
        Me.cmdHoteMandatFRST.Text = "Repasser en FRST"
        Me.cmdHoteMandatFRST.UseVisualStyleBackColor = True
        Me.cmdHoteMandatFRST.Visible = False
        '
        'TS_HoteRib
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.BoutonsHoteMandat)
        Me.Controls.Add(Me.grpHoteMandat)
        Me.Controls.Add(Me.BoutonsHoteCmc7)
        Me.Controls.Add(Me.grdHoteCmc7)
        Me.Controls.Add(Me.imgTitre)
        Me.Controls.Add(Me.lblTitreConfigurationRib)
        Me.Controls.Add(Me.grdHoteRib)
        Me.Controls.Add(Me.BoutonsHoteRib)
        Me.Name = "TS_HoteRib"
        Me.Size = New System.Drawing.Size(576, 473)
        Me.grpHoteMandat.ResumeLayout(False)
        Me.grpHoteMandat.PerformLayout()
        CType(Me.txtRUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateSignature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdHoteCmc7 As ControlsLook.TS_Grid
    Friend WithEvents BoutonsHoteCmc7 As ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents imgTitre As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreConfigurationRib As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdHoteRib As ControlsLook.TS_Grid
    Friend WithEvents BoutonsHoteRib As ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdHoteMandatFRST As System.Windows.Forms.Button
End Class
