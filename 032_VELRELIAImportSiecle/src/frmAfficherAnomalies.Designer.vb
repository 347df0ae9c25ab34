<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAfficherAnomalies
#Region " Code généré par le Concepteur Windows Form "

    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grdHotesNonTraites As VELRELIA.ControlsLook.TS_Grid
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAfficherAnomalies))
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdHotesNonTraites = New VELRELIA.ControlsLook.TS_Grid
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdFermer.Location = New System.Drawing.Point(919, 26)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(77, 33)
        Me.cmdFermer.TabIndex = 0
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(919, 120)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(77, 33)
        Me.cmdImprimer.TabIndex = 1
        '
        'grdHotesNonTraites
        '
        Me.grdHotesNonTraites.ActiveCell = Nothing
        Me.grdHotesNonTraites.ActiveRow = Nothing
        Me.grdHotesNonTraites.AfficheAjoutPanier = False
        Me.grdHotesNonTraites.AfficheAucuneDonnee = False
        Me.grdHotesNonTraites.AfficheExpand = False
        Me.grdHotesNonTraites.AfficheExportExcel = False
        Me.grdHotesNonTraites.AfficheExportMail = False
        Me.grdHotesNonTraites.AfficheImprimer = False
        Me.grdHotesNonTraites.AfficheLigneActive = False
        Me.grdHotesNonTraites.AfficheNbLigne = True
        Me.grdHotesNonTraites.AfficheNbSelect = False
        Me.grdHotesNonTraites.AfficheRecherche = False
        Me.grdHotesNonTraites.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHotesNonTraites.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdHotesNonTraites.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.grdHotesNonTraites.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdHotesNonTraites.BackColor = System.Drawing.SystemColors.Control
        Me.grdHotesNonTraites.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHotesNonTraites.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHotesNonTraites.ColonneSelect = Nothing
        Me.grdHotesNonTraites.ColToSearch = Nothing
        Me.grdHotesNonTraites.ColumnsSortedByValue = CType(resources.GetObject("grdHotesNonTraites.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHotesNonTraites.CreationFilter = Nothing
        Me.grdHotesNonTraites.DataErrorCellAppearance = Appearance15
        Me.grdHotesNonTraites.DataSource = Nothing
        Me.grdHotesNonTraites.DefaultRowHeight = -1
        Me.grdHotesNonTraites.ExpandDetail = True
        Me.grdHotesNonTraites.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHotesNonTraites.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHotesNonTraites.LigneActive = 0
        Me.grdHotesNonTraites.Location = New System.Drawing.Point(12, 32)
        Me.grdHotesNonTraites.MarqueeText = ""
        Me.grdHotesNonTraites.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Automatique
        Me.grdHotesNonTraites.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Automatique
        Me.grdHotesNonTraites.Name = "grdHotesNonTraites"
        Me.grdHotesNonTraites.NbSelect = 0
        Me.grdHotesNonTraites.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHotesNonTraites.RowSelectorWidth = 0
        Me.grdHotesNonTraites.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHotesNonTraites.RowSpacingBefore = -1
        Me.grdHotesNonTraites.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHotesNonTraites.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHotesNonTraites.Size = New System.Drawing.Size(898, 518)
        Me.grdHotesNonTraites.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHotesNonTraites.TabIndex = 36
        Me.grdHotesNonTraites.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHotesNonTraites.ToolTipText = ""
        Me.grdHotesNonTraites.UnSelectRow = True
        Me.grdHotesNonTraites.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(668, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Liste des élèves du fichier Siècle qui ne seront pas importés dans LorbeVo ain" & _
            "si que la raison pour vous aider à régulariser ces situations."
        '
        'frmAfficherAnomalies
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1004, 562)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grdHotesNonTraites)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdFermer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1020, 300)
        Me.Name = "frmAfficherAnomalies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liste des anomalies"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
