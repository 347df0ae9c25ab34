<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKioskCopy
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKioskCopy))
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdKioskDestination = New VELRELIA.ControlsLook.TS_Grid
        Me.cboKioskSource = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.Label3 = New System.Windows.Forms.Label
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        CType(Me.cboKioskSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdKioskDestination
        '
        Me.grdKioskDestination.ActiveCell = Nothing
        Me.grdKioskDestination.ActiveRow = Nothing
        Me.grdKioskDestination.AfficheAucuneDonnee = False
        Me.grdKioskDestination.AfficheExpand = False
        Me.grdKioskDestination.AfficheExportExcel = False
        Me.grdKioskDestination.AfficheExportMail = False
        Me.grdKioskDestination.AfficheImprimer = False
        Me.grdKioskDestination.AfficheLigneActive = False
        Me.grdKioskDestination.AfficheNbLigne = False
        Me.grdKioskDestination.AfficheNbSelect = False
        Me.grdKioskDestination.AfficheRecherche = False
        Me.grdKioskDestination.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdKioskDestination.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdKioskDestination.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdKioskDestination.BackColor = System.Drawing.SystemColors.Control
        Me.grdKioskDestination.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdKioskDestination.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdKioskDestination.ColonneSelect = Nothing
        Me.grdKioskDestination.ColToSearch = Nothing
        Me.grdKioskDestination.ColumnsSortedByValue = CType(resources.GetObject("grdKioskDestination.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdKioskDestination.CreationFilter = Nothing
        Me.grdKioskDestination.DataErrorCellAppearance = Appearance27
        Me.grdKioskDestination.DataSource = Nothing
        Me.grdKioskDestination.DefaultRowHeight = -1
        Me.grdKioskDestination.ExpandDetail = True
        Me.grdKioskDestination.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdKioskDestination.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdKioskDestination.ForceMultiSelect = True
        Me.grdKioskDestination.LigneActive = 0
        Me.grdKioskDestination.Location = New System.Drawing.Point(183, 85)
        Me.grdKioskDestination.MarqueeText = ""
        Me.grdKioskDestination.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Desactive
        Me.grdKioskDestination.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdKioskDestination.Name = "grdKioskDestination"
        Me.grdKioskDestination.NbSelect = 0
        Me.grdKioskDestination.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdKioskDestination.RowSelectorWidth = 0
        Me.grdKioskDestination.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdKioskDestination.RowSpacingBefore = -1
        Me.grdKioskDestination.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdKioskDestination.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdKioskDestination.Size = New System.Drawing.Size(265, 170)
        Me.grdKioskDestination.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdKioskDestination.TabIndex = 5
        Me.grdKioskDestination.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdKioskDestination.ToolTipText = ""
        Me.grdKioskDestination.UnSelectRow = False
        Me.grdKioskDestination.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboKioskSource
        '
        Me.cboKioskSource.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboKioskSource.DisplayLayout.Appearance = Appearance32
        Me.cboKioskSource.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboKioskSource.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance33.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.cboKioskSource.DisplayLayout.GroupByBox.Appearance = Appearance33
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboKioskSource.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance29
        Me.cboKioskSource.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboKioskSource.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.cboKioskSource.DisplayLayout.MaxColScrollRegions = 1
        Me.cboKioskSource.DisplayLayout.MaxRowScrollRegions = 1
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboKioskSource.DisplayLayout.Override.ActiveCellAppearance = Appearance34
        Appearance36.BackColor = System.Drawing.SystemColors.Highlight
        Appearance36.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboKioskSource.DisplayLayout.Override.ActiveRowAppearance = Appearance36
        Me.cboKioskSource.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboKioskSource.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Me.cboKioskSource.DisplayLayout.Override.CardAreaAppearance = Appearance35
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Appearance37.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboKioskSource.DisplayLayout.Override.CellAppearance = Appearance37
        Me.cboKioskSource.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cboKioskSource.DisplayLayout.Override.CellPadding = 0
        Appearance28.BackColor = System.Drawing.SystemColors.Control
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.cboKioskSource.DisplayLayout.Override.GroupByRowAppearance = Appearance28
        Appearance25.TextHAlignAsString = "Left"
        Me.cboKioskSource.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.cboKioskSource.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboKioskSource.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BorderColor = System.Drawing.Color.Silver
        Me.cboKioskSource.DisplayLayout.Override.RowAppearance = Appearance30
        Me.cboKioskSource.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboKioskSource.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.cboKioskSource.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboKioskSource.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboKioskSource.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboKioskSource.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboKioskSource.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboKioskSource.Location = New System.Drawing.Point(183, 27)
        Me.cboKioskSource.Name = "cboKioskSource"
        Me.cboKioskSource.Size = New System.Drawing.Size(265, 23)
        Me.cboKioskSource.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(180, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Copier la configuration ..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(180, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Vers ..."
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(323, 312)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 8
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(228, 307)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(206, 268)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(242, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Plusieurs Kiosk peuvent être sélectionnés."
        '
        'UltraPictureBox1
        '
        Appearance38.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance38
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = resources.GetObject("UltraPictureBox1.Image")
        Me.UltraPictureBox1.Location = New System.Drawing.Point(183, 261)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 60
        '
        'frmKioskCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 362)
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Controls.Add(Me.cboKioskSource)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grdKioskDestination)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmKioskCopy"
        Me.Text = "Copie de configuration Kiosk"
        Me.Titre = "Copie Kiosk"
        Me.Controls.SetChildIndex(Me.grdKioskDestination, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cboKioskSource, 0)
        Me.Controls.SetChildIndex(Me.UltraPictureBox1, 0)
        CType(Me.cboKioskSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdKioskDestination As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboKioskSource As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
End Class
