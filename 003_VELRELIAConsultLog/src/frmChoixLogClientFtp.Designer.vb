<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChoixLogClientFtp
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChoixLogClientFtp))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.grdFichier = New VELRELIA.ControlsLook.TS_Grid()
        Me.cmdUtiliserLogs = New Infragistics.Win.Misc.UltraButton()
        Me.cmdSupprimerLogs = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'grdFichier
        '
        Me.grdFichier.ActiveCell = Nothing
        Me.grdFichier.ActiveRow = Nothing
        Me.grdFichier.AfficheAucuneDonnee = False
        Me.grdFichier.AfficheExpand = False
        Me.grdFichier.AfficheExportExcel = False
        Me.grdFichier.AfficheExportMail = False
        Me.grdFichier.AfficheImprimer = False
        Me.grdFichier.AfficheLigneActive = False
        Me.grdFichier.AfficheNbLigne = True
        Me.grdFichier.AfficheNbSelect = False
        Me.grdFichier.AfficheRecherche = True
        Me.grdFichier.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdFichier.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdFichier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdFichier.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdFichier.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdFichier.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdFichier.ColonneSelect = Nothing
        Me.grdFichier.ColToSearch = Nothing
        Me.grdFichier.ColumnsSortedByValue = CType(resources.GetObject("grdFichier.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdFichier.CreationFilter = Nothing
        Me.grdFichier.DataErrorCellAppearance = Appearance1
        Me.grdFichier.DataSource = Nothing
        Me.grdFichier.DefaultRowHeight = -1
        Me.grdFichier.ExpandDetail = True
        Me.grdFichier.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdFichier.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdFichier.ForceMultiSelect = True
        Me.grdFichier.LigneActive = 0
        Me.grdFichier.Location = New System.Drawing.Point(12, 12)
        Me.grdFichier.MarqueeText = ""
        Me.grdFichier.ModeEdit = VELRELIA.ControlsLook.ModeEdit.[Default]
        Me.grdFichier.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Filter
        Me.grdFichier.Name = "grdFichier"
        Me.grdFichier.NbSelect = 0
        Me.grdFichier.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdFichier.RowSelectorWidth = 0
        Me.grdFichier.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdFichier.RowSpacingBefore = -1
        Me.grdFichier.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdFichier.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdFichier.Size = New System.Drawing.Size(467, 242)
        Me.grdFichier.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdFichier.TabIndex = 4
        Me.grdFichier.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdFichier.Text = "Liste des packs de logs disponibles sur le site FTP"
        Me.grdFichier.ToolTipText = ""
        Me.grdFichier.UnSelectRow = True
        Me.grdFichier.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdUtiliserLogs
        '
        Me.cmdUtiliserLogs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.FontData.Name = "Tahoma"
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.cmdUtiliserLogs.Appearance = Appearance2
        Me.cmdUtiliserLogs.Location = New System.Drawing.Point(490, 12)
        Me.cmdUtiliserLogs.Name = "cmdUtiliserLogs"
        Me.cmdUtiliserLogs.Size = New System.Drawing.Size(120, 34)
        Me.cmdUtiliserLogs.TabIndex = 71
        Me.cmdUtiliserLogs.Text = "Utiliser ce pack de logs"
        '
        'cmdSupprimerLogs
        '
        Me.cmdSupprimerLogs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.FontData.Name = "Tahoma"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdSupprimerLogs.Appearance = Appearance3
        Me.cmdSupprimerLogs.Location = New System.Drawing.Point(490, 52)
        Me.cmdSupprimerLogs.Name = "cmdSupprimerLogs"
        Me.cmdSupprimerLogs.Size = New System.Drawing.Size(120, 34)
        Me.cmdSupprimerLogs.TabIndex = 72
        Me.cmdSupprimerLogs.Text = "Supprimer"
        '
        'frmChoixLogClientFtp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(622, 266)
        Me.Controls.Add(Me.cmdSupprimerLogs)
        Me.Controls.Add(Me.cmdUtiliserLogs)
        Me.Controls.Add(Me.grdFichier)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(630, 300)
        Me.Name = "frmChoixLogClientFtp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choix du pack de logs du client à utiliser"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdFichier As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdUtiliserLogs As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdSupprimerLogs As Infragistics.Win.Misc.UltraButton
End Class
