<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAfficheHoteTS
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

    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grdListeHote As VELRELIA.ControlsLook.TS_Grid

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAfficheHoteTS))
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdListeHote = New VELRELIA.ControlsLook.TS_Grid
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(719, 32)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(77, 33)
        Me.cmdFermer.TabIndex = 0
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(719, 79)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.SetText = "Imprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(77, 33)
        Me.cmdImprimer.TabIndex = 1
        '
        'grdListeHote
        '
        Me.grdListeHote.ActiveCell = Nothing
        Me.grdListeHote.ActiveRow = Nothing
        Me.grdListeHote.AfficheAucuneDonnee = False
        Me.grdListeHote.AfficheExpand = False
        Me.grdListeHote.AfficheExportExcel = False
        Me.grdListeHote.AfficheExportMail = False
        Me.grdListeHote.AfficheNbLigne = True
        Me.grdListeHote.AfficheNbSelect = False
        Me.grdListeHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdListeHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdListeHote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.grdListeHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdListeHote.BackColor = System.Drawing.SystemColors.Control
        Me.grdListeHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdListeHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdListeHote.ColonneSelect = Nothing
        Me.grdListeHote.ColToSearch = Nothing
        Me.grdListeHote.ColumnsSortedByValue = CType(resources.GetObject("grdListeHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdListeHote.CreationFilter = Nothing
        Me.grdListeHote.DataErrorCellAppearance = Appearance21
        Me.grdListeHote.DataSource = Nothing
        Me.grdListeHote.DefaultRowHeight = -1
        Me.grdListeHote.ExpandDetail = True
        Me.grdListeHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdListeHote.Location = New System.Drawing.Point(12, 32)
        Me.grdListeHote.MarqueeText = ""
        Me.grdListeHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.None
        Me.grdListeHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdListeHote.Name = "grdListeHote"
        Me.grdListeHote.NbSelect = 0
        Me.grdListeHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdListeHote.RowSelectorWidth = 0
        Me.grdListeHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdListeHote.RowSpacingBefore = -1
        Me.grdListeHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdListeHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdListeHote.Size = New System.Drawing.Size(698, 361)
        Me.grdListeHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdListeHote.TabIndex = 36
        Me.grdListeHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.Default
        Me.grdListeHote.Text = "Liste des Fiches LorbeVo non trouvées dans le fichier source"
        Me.grdListeHote.ToolTipText = ""
        Me.grdListeHote.UnSelectRow = True
        Me.grdListeHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'frmAfficheHoteTS
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(804, 407)
        Me.Controls.Add(Me.grdListeHote)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdFermer)
        Me.Name = "frmAfficheHoteTS"
        Me.Text = "Liste des hôtes"
        Me.ResumeLayout(False)

    End Sub

End Class
