<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_BoutonCafetConfig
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_BoutonCafetConfig))
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cboArticle = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpPresentation = New System.Windows.Forms.GroupBox
        Me.txtRaccourci = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.spnSize = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cboForeColor = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtIcon = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtLibelle = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboBackColor = New Infragistics.Win.UltraWinEditors.UltraColorPicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        CType(Me.cboArticle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPresentation.SuspendLayout()
        CType(Me.txtRaccourci, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboForeColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLibelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBackColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboArticle
        '
        Me.cboArticle.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboArticle.DisplayLayout.Appearance = Appearance1
        Me.cboArticle.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboArticle.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cboArticle.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboArticle.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cboArticle.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboArticle.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cboArticle.DisplayLayout.MaxColScrollRegions = 1
        Me.cboArticle.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboArticle.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboArticle.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cboArticle.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboArticle.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cboArticle.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboArticle.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cboArticle.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboArticle.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cboArticle.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cboArticle.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cboArticle.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboArticle.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cboArticle.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cboArticle.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboArticle.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cboArticle.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboArticle.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboArticle.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboArticle.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboArticle.Location = New System.Drawing.Point(163, 53)
        Me.cboArticle.Name = "cboArticle"
        Me.cboArticle.Size = New System.Drawing.Size(201, 22)
        Me.cboArticle.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(160, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Articles"
        '
        'grpPresentation
        '
        Me.grpPresentation.Controls.Add(Me.txtRaccourci)
        Me.grpPresentation.Controls.Add(Me.spnSize)
        Me.grpPresentation.Controls.Add(Me.cboForeColor)
        Me.grpPresentation.Controls.Add(Me.Label2)
        Me.grpPresentation.Controls.Add(Me.txtIcon)
        Me.grpPresentation.Controls.Add(Me.txtLibelle)
        Me.grpPresentation.Controls.Add(Me.Label5)
        Me.grpPresentation.Controls.Add(Me.Label3)
        Me.grpPresentation.Controls.Add(Me.cboBackColor)
        Me.grpPresentation.Controls.Add(Me.Label7)
        Me.grpPresentation.Controls.Add(Me.Label6)
        Me.grpPresentation.Controls.Add(Me.Label4)
        Me.grpPresentation.Location = New System.Drawing.Point(163, 105)
        Me.grpPresentation.Name = "grpPresentation"
        Me.grpPresentation.Size = New System.Drawing.Size(295, 280)
        Me.grpPresentation.TabIndex = 1
        Me.grpPresentation.TabStop = False
        Me.grpPresentation.Text = "Présentation du bouton"
        '
        'txtRaccourci
        '
        Appearance13.BackColor = System.Drawing.Color.White
        Me.txtRaccourci.Appearance = Appearance13
        Me.txtRaccourci.BackColor = System.Drawing.Color.White
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        EditorButton1.Appearance = Appearance14
        Me.txtRaccourci.ButtonsRight.Add(EditorButton1)
        Me.txtRaccourci.Location = New System.Drawing.Point(27, 241)
        Me.txtRaccourci.MaxLength = 1
        Me.txtRaccourci.Name = "txtRaccourci"
        Me.txtRaccourci.ReadOnly = True
        Me.txtRaccourci.Size = New System.Drawing.Size(132, 21)
        Me.txtRaccourci.TabIndex = 6
        '
        'spnSize
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance15.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.spnSize.Appearance = Appearance15
        Me.spnSize.Location = New System.Drawing.Point(197, 144)
        Me.spnSize.MaskInput = "nn"
        Me.spnSize.MaxValue = 20
        Me.spnSize.MinValue = 7
        Me.spnSize.Name = "spnSize"
        Me.spnSize.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnSize.Size = New System.Drawing.Size(66, 21)
        Me.spnSize.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.spnSize.TabIndex = 3
        Me.spnSize.Value = 7
        '
        'cboForeColor
        '
        Me.cboForeColor.Location = New System.Drawing.Point(27, 144)
        Me.cboForeColor.Name = "cboForeColor"
        Me.cboForeColor.Size = New System.Drawing.Size(150, 21)
        Me.cboForeColor.TabIndex = 2
        Me.cboForeColor.Text = "Control"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Libellé"
        '
        'txtIcon
        '
        Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisWord
        Me.txtIcon.Appearance = Appearance16
        EditorButton2.Text = "..."
        Me.txtIcon.ButtonsRight.Add(EditorButton2)
        Me.txtIcon.Location = New System.Drawing.Point(27, 194)
        Me.txtIcon.MaxLength = 100
        Me.txtIcon.Name = "txtIcon"
        Me.txtIcon.ReadOnly = True
        Me.txtIcon.Size = New System.Drawing.Size(236, 21)
        Me.txtIcon.TabIndex = 4
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(27, 46)
        Me.txtLibelle.MaxLength = 50
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(150, 21)
        Me.txtLibelle.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(194, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Taille"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Couleur de fond"
        '
        'cboBackColor
        '
        Me.cboBackColor.Location = New System.Drawing.Point(27, 93)
        Me.cboBackColor.Name = "cboBackColor"
        Me.cboBackColor.Size = New System.Drawing.Size(150, 21)
        Me.cboBackColor.TabIndex = 1
        Me.cboBackColor.Text = "Control"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 225)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Raccourci clavier"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 177)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Icone"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Couleur du texte"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'imgForm
        '
        Me.imgForm.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgForm.Image = CType(resources.GetObject("imgForm.Image"), Object)
        Me.imgForm.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgForm.Location = New System.Drawing.Point(0, 0)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(138, 452)
        Me.imgForm.TabIndex = 6
        '
        'lblTitre
        '
        Appearance17.ForeColor = System.Drawing.Color.White
        Appearance17.TextHAlignAsString = "Center"
        Me.lblTitre.Appearance = Appearance17
        Me.lblTitre.BackColorInternal = System.Drawing.Color.LightSlateGray
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(-1, 0)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(139, 54)
        Me.lblTitre.TabIndex = 7
        Me.lblTitre.Text = "Configuration du bouton"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(312, 412)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(77, 34)
        Me.cmdAnnuler.TabIndex = 5
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(214, 407)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(77, 34)
        Me.cmdOk.TabIndex = 4
        '
        'TS_BoutonCafetConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(491, 452)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.imgForm)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grpPresentation)
        Me.Controls.Add(Me.cboArticle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TS_BoutonCafetConfig"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Configuration du bouton"
        CType(Me.cboArticle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPresentation.ResumeLayout(False)
        Me.grpPresentation.PerformLayout()
        CType(Me.txtRaccourci, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboForeColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLibelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBackColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents grpPresentation As System.Windows.Forms.GroupBox
    Private WithEvents cboForeColor As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Private WithEvents cboArticle As Infragistics.Win.UltraWinGrid.UltraCombo
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents txtLibelle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents cboBackColor As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Private WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Private WithEvents spnSize As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Private WithEvents txtRaccourci As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Private WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Private WithEvents txtIcon As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
