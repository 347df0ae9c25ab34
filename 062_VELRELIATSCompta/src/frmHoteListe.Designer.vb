<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteListe
    Inherits VELRELIA.Forms.FormTS

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHoteListe))
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cboDivision = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmdDetail = New Infragistics.Win.Misc.UltraButton
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitre = New System.Windows.Forms.Label
        Me.lblTitreEtab = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreDivision = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGroupe = New Infragistics.Win.Misc.UltraLabel
        Me.cboGroupe = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.pnlContenu = New System.Windows.Forms.Panel
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreAppli = New Infragistics.Win.Misc.UltraLabel
        Me.pnlForm.SuspendLayout()
        CType(Me.cboDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContenu.SuspendLayout()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.pnlContenu)
        Me.pnlForm.Size = New System.Drawing.Size(910, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.pnlContenu, 0)
        '
        'cboDivision
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboDivision.Appearance = Appearance13
        Me.cboDivision.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDivision.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDivision.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboDivision.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboDivision.Location = New System.Drawing.Point(200, 59)
        Me.cboDivision.Name = "cboDivision"
        Me.cboDivision.Size = New System.Drawing.Size(171, 23)
        Me.cboDivision.TabIndex = 2
        '
        'cmdDetail
        '
        Me.cmdDetail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.cmdDetail.Appearance = Appearance7
        Me.cmdDetail.Location = New System.Drawing.Point(814, 53)
        Me.cmdDetail.Name = "cmdDetail"
        Me.cmdDetail.Size = New System.Drawing.Size(78, 28)
        Me.cmdDetail.TabIndex = 6
        Me.cmdDetail.Text = "Détail"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(17, 59)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(171, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(12, 9)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(792, 77)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Liste des Hôtes"
        '
        'lblTitreEtab
        '
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreEtab.Appearance = Appearance4
        Me.lblTitreEtab.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtab.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtab.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtab.Location = New System.Drawing.Point(18, 41)
        Me.lblTitreEtab.Name = "lblTitreEtab"
        Me.lblTitreEtab.Size = New System.Drawing.Size(87, 16)
        Me.lblTitreEtab.TabIndex = 0
        Me.lblTitreEtab.Text = "Etablissement"
        '
        'lblTitreDivision
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreDivision.Appearance = Appearance3
        Me.lblTitreDivision.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDivision.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDivision.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDivision.Location = New System.Drawing.Point(203, 41)
        Me.lblTitreDivision.Name = "lblTitreDivision"
        Me.lblTitreDivision.Size = New System.Drawing.Size(54, 16)
        Me.lblTitreDivision.TabIndex = 0
        Me.lblTitreDivision.Text = "Division"
        '
        'lblTitreGroupe
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreGroupe.Appearance = Appearance1
        Me.lblTitreGroupe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGroupe.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGroupe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGroupe.Location = New System.Drawing.Point(389, 41)
        Me.lblTitreGroupe.Name = "lblTitreGroupe"
        Me.lblTitreGroupe.Size = New System.Drawing.Size(54, 16)
        Me.lblTitreGroupe.TabIndex = 0
        Me.lblTitreGroupe.Text = "Groupe"
        '
        'cboGroupe
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboGroupe.Appearance = Appearance2
        Me.cboGroupe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGroupe.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboGroupe.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboGroupe.Location = New System.Drawing.Point(386, 58)
        Me.cboGroupe.Name = "cboGroupe"
        Me.cboGroupe.Size = New System.Drawing.Size(171, 23)
        Me.cboGroupe.TabIndex = 3
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAucuneDonnee = True
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = True
        Me.grdHote.AfficheImprimer = True
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = False
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.[Default]
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance16
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(17, 89)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHote.Size = New System.Drawing.Size(876, 478)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 5
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = "Double clique sur un Nom pour accéder à sa fiche"
        Me.grdHote.UnSelectRow = False
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'pnlContenu
        '
        Me.pnlContenu.Controls.Add(Me.cboEtab)
        Me.pnlContenu.Controls.Add(Me.grdHote)
        Me.pnlContenu.Controls.Add(Me.cboAppli)
        Me.pnlContenu.Controls.Add(Me.cboGroupe)
        Me.pnlContenu.Controls.Add(Me.lblTitreAppli)
        Me.pnlContenu.Controls.Add(Me.cboDivision)
        Me.pnlContenu.Controls.Add(Me.lblTitreGroupe)
        Me.pnlContenu.Controls.Add(Me.cmdDetail)
        Me.pnlContenu.Controls.Add(Me.lblTitreDivision)
        Me.pnlContenu.Controls.Add(Me.lblTitreEtab)
        Me.pnlContenu.Controls.Add(Me.lblTitre)
        Me.pnlContenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContenu.Location = New System.Drawing.Point(0, 0)
        Me.pnlContenu.Name = "pnlContenu"
        Me.pnlContenu.Size = New System.Drawing.Size(910, 579)
        Me.pnlContenu.TabIndex = 146
        '
        'cboAppli
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance14
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(577, 58)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(171, 23)
        Me.cboAppli.TabIndex = 4
        '
        'lblTitreAppli
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreAppli.Appearance = Appearance15
        Me.lblTitreAppli.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAppli.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAppli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAppli.Location = New System.Drawing.Point(580, 41)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(73, 16)
        Me.lblTitreAppli.TabIndex = 0
        Me.lblTitreAppli.Text = "Application"
        '
        'frmHoteListe
        '
        Me.ClientSize = New System.Drawing.Size(918, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(918, 608)
        Me.Name = "frmHoteListe"
        Me.Text = "Liste des Hôtes"
        Me.pnlForm.ResumeLayout(False)
        CType(Me.cboDivision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContenu.ResumeLayout(False)
        Me.pnlContenu.PerformLayout()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboAppli As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreAppli As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlContenu As System.Windows.Forms.Panel
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboDivision As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdDetail As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreEtab As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreDivision As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGroupe As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboGroupe As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
