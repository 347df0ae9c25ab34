Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_ComboPeriode
    Inherits System.Windows.Forms.Panel

    'Panel remplace UserControl pour fixer une erreur dans le designer Visual Studio (VS SP1)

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
        Dim AppearanceGrille As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceGroupBy As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceBandeau As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearancePrompt As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceActive As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceLigneActive As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceZoneCarte As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceCellule As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceGroupeLigne As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_ComboPeriode))
        Dim AppearanceLigne As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceLigneTemplate As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cboPeriode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblInfo = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.cboPeriode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboPeriode
        '
        Me.cboPeriode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        AppearanceGrille.BackColor = System.Drawing.SystemColors.Window
        AppearanceGrille.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboPeriode.DisplayLayout.Appearance = AppearanceGrille
        Me.cboPeriode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboPeriode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        AppearanceGroupBy.BackColor = System.Drawing.SystemColors.ActiveBorder
        AppearanceGroupBy.BackColor2 = System.Drawing.SystemColors.ControlDark
        AppearanceGroupBy.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        AppearanceGroupBy.BorderColor = System.Drawing.SystemColors.Window
        Me.cboPeriode.DisplayLayout.GroupByBox.Appearance = AppearanceGroupBy
        AppearanceBandeau.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboPeriode.DisplayLayout.GroupByBox.BandLabelAppearance = AppearanceBandeau
        Me.cboPeriode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        AppearancePrompt.BackColor = System.Drawing.SystemColors.ControlLightLight
        AppearancePrompt.BackColor2 = System.Drawing.SystemColors.Control
        AppearancePrompt.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        AppearancePrompt.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboPeriode.DisplayLayout.GroupByBox.PromptAppearance = AppearancePrompt
        Me.cboPeriode.DisplayLayout.MaxColScrollRegions = 1
        Me.cboPeriode.DisplayLayout.MaxRowScrollRegions = 1
        AppearanceActive.BackColor = System.Drawing.SystemColors.Window
        AppearanceActive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboPeriode.DisplayLayout.Override.ActiveCellAppearance = AppearanceActive
        AppearanceLigneActive.BackColor = System.Drawing.SystemColors.Highlight
        AppearanceLigneActive.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboPeriode.DisplayLayout.Override.ActiveRowAppearance = AppearanceLigneActive
        Me.cboPeriode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboPeriode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        AppearanceZoneCarte.BackColor = System.Drawing.SystemColors.Window
        Me.cboPeriode.DisplayLayout.Override.CardAreaAppearance = AppearanceZoneCarte
        AppearanceCellule.BorderColor = System.Drawing.Color.Silver
        AppearanceCellule.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboPeriode.DisplayLayout.Override.CellAppearance = AppearanceCellule
        Me.cboPeriode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboPeriode.DisplayLayout.Override.CellPadding = 0
        AppearanceGroupeLigne.BackColor = System.Drawing.SystemColors.Control
        AppearanceGroupeLigne.BackColor2 = System.Drawing.SystemColors.ControlDark
        AppearanceGroupeLigne.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        AppearanceGroupeLigne.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        AppearanceGroupeLigne.BorderColor = System.Drawing.SystemColors.Window
        Me.cboPeriode.DisplayLayout.Override.GroupByRowAppearance = AppearanceGroupeLigne
        resources.ApplyResources(Appearance10, "Appearance10")
        Me.cboPeriode.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cboPeriode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cboPeriode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        AppearanceLigne.BackColor = System.Drawing.SystemColors.Window
        AppearanceLigne.BorderColor = System.Drawing.Color.Silver
        Me.cboPeriode.DisplayLayout.Override.RowAppearance = AppearanceLigne
        Me.cboPeriode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        AppearanceLigneTemplate.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboPeriode.DisplayLayout.Override.TemplateAddRowAppearance = AppearanceLigneTemplate
        Me.cboPeriode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboPeriode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboPeriode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboPeriode.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        resources.ApplyResources(Me.cboPeriode, "cboPeriode")
        Me.cboPeriode.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboPeriode.Name = "cboPeriode"
        '
        'lblInfo
        '
        resources.ApplyResources(Appearance13, "Appearance13")
        Me.lblInfo.Appearance = Appearance13
        Me.lblInfo.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Name = "lblInfo"
        '
        'TS_ComboPeriode
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cboPeriode)
        Me.Controls.Add(Me.lblInfo)
        Me.ForeColor = System.Drawing.Color.Navy
        resources.ApplyResources(Me, "$this")
        CType(Me.cboPeriode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboPeriode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblInfo As Infragistics.Win.Misc.UltraLabel

End Class
