<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPeriode
#Region " Windows Form Designer generated code "

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPeriode))
        Me.lblTitreConfig = New Infragistics.Win.Misc.UltraLabel
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.grdPeriode = New VELRELIA.ControlsLook.TS_Grid
        Me.cboAnneeScolaire = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsPeriode = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.pnlForm.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.cboAnneeScolaire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.GroupBox2)
        Me.pnlForm.Controls.Add(Me.UltraGroupBox1)
        Me.pnlForm.Controls.Add(Me.lblTitreConfig)
        Me.pnlForm.Controls.Add(Me.BoutonsPeriode)
        Me.pnlForm.MaximumSize = New System.Drawing.Size(600, 500)
        Me.pnlForm.Size = New System.Drawing.Size(600, 471)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsPeriode, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreConfig, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.GroupBox2, 0)
        '
        'lblTitreConfig
        '
        Me.lblTitreConfig.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfig.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreConfig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfig.Location = New System.Drawing.Point(12, 12)
        Me.lblTitreConfig.Name = "lblTitreConfig"
        Me.lblTitreConfig.Size = New System.Drawing.Size(447, 24)
        Me.lblTitreConfig.TabIndex = 3
        Me.lblTitreConfig.Text = "Configuration des Périodes"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.grdPeriode)
        Me.UltraGroupBox1.Controls.Add(Me.cboAnneeScolaire)
        Me.UltraGroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance14.FontData.SizeInPoints = 13.0!
        Me.UltraGroupBox1.HeaderAppearance = Appearance14
        Me.UltraGroupBox1.Location = New System.Drawing.Point(12, 125)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(490, 333)
        Me.UltraGroupBox1.TabIndex = 6
        Me.UltraGroupBox1.Text = "Année Scolaire"
        '
        'grdPeriode
        '
        Me.grdPeriode.ActiveCell = Nothing
        Me.grdPeriode.ActiveRow = Nothing
        Me.grdPeriode.AfficheAucuneDonnee = False
        Me.grdPeriode.AfficheExpand = False
        Me.grdPeriode.AfficheExportExcel = False
        Me.grdPeriode.AfficheExportMail = False
        Me.grdPeriode.AfficheLigneActive = False
        Me.grdPeriode.AfficheNbLigne = True
        Me.grdPeriode.AfficheNbSelect = False
        Me.grdPeriode.AfficheRecherche = False
        Me.grdPeriode.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdPeriode.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdPeriode.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdPeriode.BackColor = System.Drawing.SystemColors.Control
        Me.grdPeriode.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdPeriode.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdPeriode.ColonneSelect = Nothing
        Me.grdPeriode.ColToSearch = Nothing
        Me.grdPeriode.ColumnsSortedByValue = CType(resources.GetObject("grdPeriode.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPeriode.CreationFilter = Nothing
        Me.grdPeriode.DataErrorCellAppearance = Appearance15
        Me.grdPeriode.DataSource = Nothing
        Me.grdPeriode.DefaultRowHeight = -1
        Me.grdPeriode.ExpandDetail = True
        Me.grdPeriode.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdPeriode.LigneActive = 0
        Me.grdPeriode.Location = New System.Drawing.Point(12, 35)
        Me.grdPeriode.MarqueeText = ""
        Me.grdPeriode.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucune
        Me.grdPeriode.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Auto
        Me.grdPeriode.Name = "grdPeriode"
        Me.grdPeriode.NbSelect = 0
        Me.grdPeriode.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPeriode.RowSelectorWidth = 0
        Me.grdPeriode.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdPeriode.RowSpacingBefore = -1
        Me.grdPeriode.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPeriode.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPeriode.Size = New System.Drawing.Size(466, 287)
        Me.grdPeriode.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdPeriode.TabIndex = 15
        Me.grdPeriode.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.[Default]
        Me.grdPeriode.ToolTipText = ""
        Me.grdPeriode.UnSelectRow = True
        Me.grdPeriode.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboAnneeScolaire
        '
        Me.cboAnneeScolaire.AutoEdit = False
        Me.cboAnneeScolaire.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboAnneeScolaire.DisplayLayout.Appearance = Appearance9
        Me.cboAnneeScolaire.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboAnneeScolaire.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.cboAnneeScolaire.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboAnneeScolaire.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance19
        Me.cboAnneeScolaire.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance22.BackColor2 = System.Drawing.SystemColors.Control
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboAnneeScolaire.DisplayLayout.GroupByBox.PromptAppearance = Appearance22
        Me.cboAnneeScolaire.DisplayLayout.MaxColScrollRegions = 1
        Me.cboAnneeScolaire.DisplayLayout.MaxRowScrollRegions = 1
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboAnneeScolaire.DisplayLayout.Override.ActiveCellAppearance = Appearance2
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboAnneeScolaire.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.cboAnneeScolaire.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboAnneeScolaire.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Me.cboAnneeScolaire.DisplayLayout.Override.CardAreaAppearance = Appearance17
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboAnneeScolaire.DisplayLayout.Override.CellAppearance = Appearance4
        Me.cboAnneeScolaire.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboAnneeScolaire.DisplayLayout.Override.CellPadding = 0
        Appearance6.BackColor = System.Drawing.SystemColors.Control
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.cboAnneeScolaire.DisplayLayout.Override.GroupByRowAppearance = Appearance6
        Appearance16.TextHAlignAsString = "Left"
        Me.cboAnneeScolaire.DisplayLayout.Override.HeaderAppearance = Appearance16
        Me.cboAnneeScolaire.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboAnneeScolaire.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Me.cboAnneeScolaire.DisplayLayout.Override.RowAppearance = Appearance3
        Me.cboAnneeScolaire.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboAnneeScolaire.DisplayLayout.Override.TemplateAddRowAppearance = Appearance7
        Me.cboAnneeScolaire.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboAnneeScolaire.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboAnneeScolaire.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboAnneeScolaire.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboAnneeScolaire.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAnneeScolaire.Location = New System.Drawing.Point(295, 3)
        Me.cboAnneeScolaire.Name = "cboAnneeScolaire"
        Me.cboAnneeScolaire.Size = New System.Drawing.Size(182, 23)
        Me.cboAnneeScolaire.TabIndex = 7
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(24, 22)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(541, 47)
        Me.UltraLabel10.TabIndex = 7
        Me.UltraLabel10.Text = "Définition des périodes par année scolaire." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Si vous travaillez par tri" & _
            "mestre, vous pouvez créer 3 périodes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mais vous pouvez aussi indiquer des semestres ou des m" & _
            "ois si vous travaillez différemment."
        '
        'BoutonsPeriode
        '
        Me.BoutonsPeriode.Ajout = True
        Me.BoutonsPeriode.AjoutEnabled = True
        Me.BoutonsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsPeriode.Cancel = False
        Me.BoutonsPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsPeriode.Location = New System.Drawing.Point(509, 132)
        Me.BoutonsPeriode.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucune
        Me.BoutonsPeriode.Modification = True
        Me.BoutonsPeriode.ModificationEnabled = True
        Me.BoutonsPeriode.Name = "BoutonsPeriode"
        Me.BoutonsPeriode.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsPeriode.Suppression = True
        Me.BoutonsPeriode.SuppressionEnabled = True
        Me.BoutonsPeriode.TabIndex = 5
        Me.BoutonsPeriode.TextAjouter = "Ajouter"
        Me.BoutonsPeriode.TextAnnuler = "Annuler"
        Me.BoutonsPeriode.TextModifier = "Modifier"
        Me.BoutonsPeriode.TextSupprimer = "Supprimer"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UltraPictureBox2)
        Me.GroupBox2.Controls.Add(Me.UltraLabel10)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 42)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(575, 77)
        Me.GroupBox2.TabIndex = 177
        Me.GroupBox2.TabStop = False
        '
        'UltraPictureBox2
        '
        Appearance21.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance21
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(8, 0)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 0
        '
        'frmPeriode
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(608, 500)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(608, 500)
        Me.Name = "frmPeriode"
        Me.Text = "Périodes"
        Me.pnlForm.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.cboAnneeScolaire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreConfig As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsPeriode As ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboAnneeScolaire As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdPeriode As ControlsLook.TS_Grid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox

#End Region

End Class
