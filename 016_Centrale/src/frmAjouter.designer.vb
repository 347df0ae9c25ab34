<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAjouter
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAjouter))
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.lblTitreAppli = New System.Windows.Forms.Label
        Me.grdListeConvive = New VELRELIA.ControlsLook.TS_Grid
        Me.txtRecherche = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRecherche = New System.Windows.Forms.Label
        Me.lblMessage = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreBorne = New System.Windows.Forms.Label
        Me.cboBorne = New Infragistics.Win.UltraWinGrid.UltraCombo
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRecherche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBorne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.Location = New System.Drawing.Point(12, 12)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(270, 23)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Ajouter un passage"
        '
        'cboAppli
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance1
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(275, 72)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(140, 22)
        Me.cboAppli.TabIndex = 2
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(643, 66)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 5
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(559, 61)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 33)
        Me.cmdOk.TabIndex = 4
        '
        'lblTitreAppli
        '
        Me.lblTitreAppli.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreAppli.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAppli.Location = New System.Drawing.Point(274, 56)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(79, 16)
        Me.lblTitreAppli.TabIndex = 0
        Me.lblTitreAppli.Text = "Application"
        '
        'grdListeConvive
        '
        Me.grdListeConvive.ActiveCell = Nothing
        Me.grdListeConvive.ActiveRow = Nothing
        Me.grdListeConvive.AfficheAucuneDonnee = False
        Me.grdListeConvive.AfficheExpand = False
        Me.grdListeConvive.AfficheExportExcel = False
        Me.grdListeConvive.AfficheNbLigne = True
        Me.grdListeConvive.AfficheNbSelect = False
        Me.grdListeConvive.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdListeConvive.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdListeConvive.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdListeConvive.BackColor = System.Drawing.SystemColors.Control
        Me.grdListeConvive.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdListeConvive.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdListeConvive.ColonneSelect = Nothing
        Me.grdListeConvive.ColToSearch = Nothing
        Me.grdListeConvive.ColumnsSortedByValue = CType(resources.GetObject("grdListeConvive.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdListeConvive.CreationFilter = Nothing
        Me.grdListeConvive.DataErrorCellAppearance = Appearance11
        Me.grdListeConvive.DataSource = Nothing
        Me.grdListeConvive.DefaultRowHeight = -1
        Me.grdListeConvive.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdListeConvive.Location = New System.Drawing.Point(12, 100)
        Me.grdListeConvive.MarqueeText = ""
        Me.grdListeConvive.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Affichage
        Me.grdListeConvive.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Natif
        Me.grdListeConvive.Name = "grdListeConvive"
        Me.grdListeConvive.NbSelect = 0
        Me.grdListeConvive.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdListeConvive.RowSelectorWidth = 0
        Me.grdListeConvive.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdListeConvive.RowSpacingBefore = -1
        Me.grdListeConvive.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdListeConvive.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdListeConvive.Size = New System.Drawing.Size(709, 394)
        Me.grdListeConvive.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdListeConvive.TabIndex = 6
        Me.grdListeConvive.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdListeConvive.ToolTipText = ""
        Me.grdListeConvive.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnUpdate
        '
        'txtRecherche
        '
        Appearance6.BackColor = System.Drawing.Color.White
        Me.txtRecherche.Appearance = Appearance6
        Me.txtRecherche.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecherche.Location = New System.Drawing.Point(12, 72)
        Me.txtRecherche.Name = "txtRecherche"
        Me.txtRecherche.Size = New System.Drawing.Size(255, 22)
        Me.txtRecherche.TabIndex = 1
        '
        'lblTitreRecherche
        '
        Me.lblTitreRecherche.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRecherche.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRecherche.Location = New System.Drawing.Point(12, 56)
        Me.lblTitreRecherche.Name = "lblTitreRecherche"
        Me.lblTitreRecherche.Size = New System.Drawing.Size(239, 16)
        Me.lblTitreRecherche.TabIndex = 0
        Me.lblTitreRecherche.Text = "Recherche (Nom ou N° de carte)"
        '
        'lblMessage
        '
        Appearance10.BackColor = System.Drawing.Color.Red
        Appearance10.ForeColor = System.Drawing.Color.White
        Appearance10.TextHAlignAsString = "Center"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblMessage.Appearance = Appearance10
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(22, 132)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(276, 31)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Aucune  correspondance"
        Me.lblMessage.Visible = False
        '
        'lblTitreBorne
        '
        Me.lblTitreBorne.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreBorne.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBorne.Location = New System.Drawing.Point(420, 56)
        Me.lblTitreBorne.Name = "lblTitreBorne"
        Me.lblTitreBorne.Size = New System.Drawing.Size(79, 16)
        Me.lblTitreBorne.TabIndex = 0
        Me.lblTitreBorne.Text = "Borne"
        '
        'cboBorne
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboBorne.Appearance = Appearance12
        Me.cboBorne.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBorne.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBorne.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboBorne.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboBorne.Location = New System.Drawing.Point(421, 72)
        Me.cboBorne.Name = "cboBorne"
        Me.cboBorne.Size = New System.Drawing.Size(90, 22)
        Me.cboBorne.TabIndex = 3
        '
        'frmAjouter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(733, 506)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.txtRecherche)
        Me.Controls.Add(Me.grdListeConvive)
        Me.Controls.Add(Me.cboBorne)
        Me.Controls.Add(Me.cboAppli)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblTitreRecherche)
        Me.Controls.Add(Me.lblTitreBorne)
        Me.Controls.Add(Me.lblTitreAppli)
        Me.Controls.Add(Me.lblTitre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAjouter"
        Me.Text = "Ajouter un passage"
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRecherche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBorne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboAppli As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents lblTitreAppli As System.Windows.Forms.Label
    Friend WithEvents grdListeConvive As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents txtRecherche As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRecherche As System.Windows.Forms.Label
    Friend WithEvents lblMessage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreBorne As System.Windows.Forms.Label
    Friend WithEvents cboBorne As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
