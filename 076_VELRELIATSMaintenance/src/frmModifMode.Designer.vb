Imports ect = VELRELIA.ControlsLook
Imports Infrag = Infragistics.Win.UltraWinGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmModifMode
    Inherits VELRELIA.Forms.PopupTS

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModifMode))
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cboMode = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSelectHote = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.lblQuantiteHote = New System.Windows.Forms.Label
        Me.lblTitreQuantiteHote = New System.Windows.Forms.Label
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexte = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboTarif = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.pnlTarif = New System.Windows.Forms.Panel
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        CType(Me.cboMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTarif.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboMode
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMode.Appearance = Appearance1
        Me.cboMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMode.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboMode.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboMode.Location = New System.Drawing.Point(181, 179)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(207, 23)
        Me.cboMode.TabIndex = 13
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(286, 335)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 31)
        Me.cmdAnnuler.TabIndex = 16
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(189, 330)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 35)
        Me.cmdOk.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(178, 158)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 18)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Mode à appliquer"
        '
        'cmdSelectHote
        '
        Me.cmdSelectHote.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectHote.Location = New System.Drawing.Point(181, 66)
        Me.cmdSelectHote.Name = "cmdSelectHote"
        Me.cmdSelectHote.SetText = "Sélectionner les Hôtes"
        Me.cmdSelectHote.Size = New System.Drawing.Size(168, 39)
        Me.cmdSelectHote.TabIndex = 20
        '
        'lblQuantiteHote
        '
        Me.lblQuantiteHote.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblQuantiteHote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQuantiteHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantiteHote.Location = New System.Drawing.Point(303, 108)
        Me.lblQuantiteHote.Name = "lblQuantiteHote"
        Me.lblQuantiteHote.Size = New System.Drawing.Size(46, 18)
        Me.lblQuantiteHote.TabIndex = 19
        Me.lblQuantiteHote.Text = "0"
        Me.lblQuantiteHote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitreQuantiteHote
        '
        Me.lblTitreQuantiteHote.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreQuantiteHote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreQuantiteHote.Location = New System.Drawing.Point(184, 109)
        Me.lblTitreQuantiteHote.Name = "lblTitreQuantiteHote"
        Me.lblTitreQuantiteHote.Size = New System.Drawing.Size(117, 18)
        Me.lblTitreQuantiteHote.TabIndex = 18
        Me.lblTitreQuantiteHote.Text = "Sélection"
        Me.lblTitreQuantiteHote.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'imgEtape2
        '
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(142, 173)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2.TabIndex = 24
        '
        'imgEtape1
        '
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(142, 69)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1.TabIndex = 23
        '
        'lblTexte
        '
        Me.lblTexte.BackColor = System.Drawing.Color.Transparent
        Me.lblTexte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.Location = New System.Drawing.Point(149, 7)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(239, 33)
        Me.lblTexte.TabIndex = 22
        Me.lblTexte.Text = "Cet outil permet de changer de mode à une sélection d'individu." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(41, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 18)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Tarif à appliquer"
        '
        'cboTarif
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboTarif.Appearance = Appearance12
        Me.cboTarif.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboTarif.DisplayLayout.Appearance = Appearance14
        Me.cboTarif.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboTarif.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.cboTarif.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance25.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboTarif.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance25
        Me.cboTarif.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboTarif.DisplayLayout.GroupByBox.Prompt = "Drag a column header here to group by that column."
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboTarif.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.cboTarif.DisplayLayout.MaxColScrollRegions = 1
        Me.cboTarif.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboTarif.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance11.BackColor = System.Drawing.SystemColors.Highlight
        Appearance11.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboTarif.DisplayLayout.Override.ActiveRowAppearance = Appearance11
        Me.cboTarif.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboTarif.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.cboTarif.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboTarif.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cboTarif.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboTarif.DisplayLayout.Override.CellPadding = 0
        Appearance28.BackColor = System.Drawing.SystemColors.Control
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.cboTarif.DisplayLayout.Override.GroupByRowAppearance = Appearance28
        Appearance27.TextHAlignAsString = "Left"
        Me.cboTarif.DisplayLayout.Override.HeaderAppearance = Appearance27
        Me.cboTarif.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboTarif.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Me.cboTarif.DisplayLayout.Override.RowAppearance = Appearance26
        Me.cboTarif.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboTarif.DisplayLayout.Override.TemplateAddRowAppearance = Appearance20
        Me.cboTarif.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboTarif.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboTarif.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboTarif.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboTarif.Location = New System.Drawing.Point(44, 35)
        Me.cboTarif.Name = "cboTarif"
        Me.cboTarif.Size = New System.Drawing.Size(168, 23)
        Me.cboTarif.TabIndex = 26
        '
        'pnlTarif
        '
        Me.pnlTarif.Controls.Add(Me.imgEtape3)
        Me.pnlTarif.Controls.Add(Me.cboTarif)
        Me.pnlTarif.Controls.Add(Me.Label2)
        Me.pnlTarif.Location = New System.Drawing.Point(174, 212)
        Me.pnlTarif.Name = "pnlTarif"
        Me.pnlTarif.Size = New System.Drawing.Size(230, 79)
        Me.pnlTarif.TabIndex = 27
        '
        'imgEtape3
        '
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(9, 28)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3.TabIndex = 27
        '
        'frmModePropager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 378)
        Me.Controls.Add(Me.pnlTarif)
        Me.Controls.Add(Me.cmdSelectHote)
        Me.Controls.Add(Me.lblQuantiteHote)
        Me.Controls.Add(Me.imgEtape2)
        Me.Controls.Add(Me.lblTitreQuantiteHote)
        Me.Controls.Add(Me.imgEtape1)
        Me.Controls.Add(Me.lblTexte)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboMode)
        Me.Name = "frmModePropager"
        Me.Text = "Propager les modes"
        Me.Titre = "Propager les modes"
        Me.Controls.SetChildIndex(Me.cboMode, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.lblTexte, 0)
        Me.Controls.SetChildIndex(Me.imgEtape1, 0)
        Me.Controls.SetChildIndex(Me.lblTitreQuantiteHote, 0)
        Me.Controls.SetChildIndex(Me.imgEtape2, 0)
        Me.Controls.SetChildIndex(Me.lblQuantiteHote, 0)
        Me.Controls.SetChildIndex(Me.cmdSelectHote, 0)
        Me.Controls.SetChildIndex(Me.pnlTarif, 0)
        CType(Me.cboMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTarif.ResumeLayout(False)
        Me.pnlTarif.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboMode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdAnnuler As ect.TS_BoutonAnnuler
    Friend WithEvents cmdOk As ect.TS_BoutonOk
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSelectHote As ect.TS_BoutonSelection
    Friend WithEvents lblQuantiteHote As System.Windows.Forms.Label
    Friend WithEvents lblTitreQuantiteHote As System.Windows.Forms.Label
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboTarif As Infrag.UltraCombo
    Friend WithEvents pnlTarif As System.Windows.Forms.Panel
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
End Class
