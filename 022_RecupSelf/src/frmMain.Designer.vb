<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits VELRELIA.Forms.PopupTS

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdRepas = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdRecupBase = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.slbSelection = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdRecupFichier = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdFusion = New System.Windows.Forms.Button
        Me.progressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdRepas
        '
        Me.grdRepas.ActiveCell = Nothing
        Me.grdRepas.ActiveRow = Nothing
        Me.grdRepas.AfficheAucuneDonnee = False
        Me.grdRepas.AfficheExpand = False
        Me.grdRepas.AfficheExportExcel = False
        Me.grdRepas.AfficheExportMail = False
        Me.grdRepas.AfficheImprimer = False
        Me.grdRepas.AfficheLigneActive = False
        Me.grdRepas.AfficheNbLigne = False
        Me.grdRepas.AfficheNbSelect = False
        Me.grdRepas.AfficheRecherche = False
        Me.grdRepas.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRepas.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRepas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRepas.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRepas.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdRepas.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdRepas.ColonneSelect = Nothing
        Me.grdRepas.ColToSearch = Nothing
        Me.grdRepas.ColumnsSortedByValue = CType(resources.GetObject("grdRepas.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRepas.CreationFilter = Nothing
        Me.grdRepas.DataErrorCellAppearance = Appearance1
        Me.grdRepas.DataSource = Nothing
        Me.grdRepas.DefaultRowHeight = -1
        Me.grdRepas.ExpandDetail = True
        Me.grdRepas.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdRepas.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRepas.LigneActive = 0
        Me.grdRepas.Location = New System.Drawing.Point(169, 73)
        Me.grdRepas.MarqueeText = ""
        Me.grdRepas.ModeEdit = VELRELIA.ControlsLook.ModeEdit.[Default]
        Me.grdRepas.ModeExpand = VELRELIA.ControlsLook.ModeExpand.[Default]
        Me.grdRepas.Name = "grdRepas"
        Me.grdRepas.NbSelect = 0
        Me.grdRepas.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRepas.RowSelectorWidth = 0
        Me.grdRepas.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRepas.RowSpacingBefore = -1
        Me.grdRepas.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRepas.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdRepas.Size = New System.Drawing.Size(443, 357)
        Me.grdRepas.SupportThemes = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRepas.TabIndex = 0
        Me.grdRepas.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRepas.ToolTipText = ""
        Me.grdRepas.UnSelectRow = True
        Me.grdRepas.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdRecupBase
        '
        Me.cmdRecupBase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRecupBase.Enabled = False
        Me.cmdRecupBase.ForeColor = System.Drawing.Color.Green
        Me.cmdRecupBase.Image = CType(resources.GetObject("cmdRecupBase.Image"), System.Drawing.Image)
        Me.cmdRecupBase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRecupBase.Location = New System.Drawing.Point(524, 41)
        Me.cmdRecupBase.Name = "cmdRecupBase"
        Me.cmdRecupBase.Size = New System.Drawing.Size(88, 27)
        Me.cmdRecupBase.TabIndex = 1
        Me.cmdRecupBase.Text = "Base"
        Me.cmdRecupBase.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cmdRecupBase, "Récupération des données à partir de la base de données sur les jours sélectionnés" & _
                ".")
        Me.cmdRecupBase.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.slbSelection, Me.progressBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(138, 444)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(509, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'slbSelection
        '
        Me.slbSelection.AutoSize = False
        Me.slbSelection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.slbSelection.ForeColor = System.Drawing.Color.Maroon
        Me.slbSelection.Name = "slbSelection"
        Me.slbSelection.Size = New System.Drawing.Size(170, 17)
        Me.slbSelection.Text = "ToolStripStatusLabel1"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(166, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(266, 49)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Cet outil reconstitut une sélection de repas pour réceptionner ensuite les données" & _
            " sur le PC de l'intendance."
        '
        'cmdRecupFichier
        '
        Me.cmdRecupFichier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRecupFichier.Enabled = False
        Me.cmdRecupFichier.ForeColor = System.Drawing.Color.Red
        Me.cmdRecupFichier.Image = CType(resources.GetObject("cmdRecupFichier.Image"), System.Drawing.Image)
        Me.cmdRecupFichier.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRecupFichier.Location = New System.Drawing.Point(429, 41)
        Me.cmdRecupFichier.Name = "cmdRecupFichier"
        Me.cmdRecupFichier.Size = New System.Drawing.Size(88, 27)
        Me.cmdRecupFichier.TabIndex = 1
        Me.cmdRecupFichier.Text = "Fichiers"
        Me.cmdRecupFichier.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cmdRecupFichier, "Récupération des données à partir des fichiers sur les jours sélectionnés.")
        Me.cmdRecupFichier.UseVisualStyleBackColor = True
        '
        'cmdFusion
        '
        Me.cmdFusion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFusion.Enabled = False
        Me.cmdFusion.ForeColor = System.Drawing.Color.Black
        Me.cmdFusion.Image = CType(resources.GetObject("cmdFusion.Image"), System.Drawing.Image)
        Me.cmdFusion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFusion.Location = New System.Drawing.Point(429, 12)
        Me.cmdFusion.Name = "cmdFusion"
        Me.cmdFusion.Size = New System.Drawing.Size(183, 27)
        Me.cmdFusion.TabIndex = 1
        Me.cmdFusion.Text = "Fusionner"
        Me.ToolTip1.SetToolTip(Me.cmdFusion, "Récupération des données à partir des fichiers et de la base de données, sur les " & _
                "jours sélectionnés.")
        Me.cmdFusion.UseVisualStyleBackColor = True
        '
        'progressBar
        '
        Me.progressBar.AutoSize = False
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(300, 16)
        Me.progressBar.Step = 1
        Me.progressBar.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(647, 466)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdFusion)
        Me.Controls.Add(Me.cmdRecupFichier)
        Me.Controls.Add(Me.cmdRecupBase)
        Me.Controls.Add(Me.grdRepas)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.MinimumSize = New System.Drawing.Size(655, 500)
        Me.Name = "frmMain"
        Me.ShowIcon = True
        Me.ShowInTaskbar = True
        Me.Text = "Récupération de repas"
        Me.Titre = "Récupération Self"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.grdRepas, 0)
        Me.Controls.SetChildIndex(Me.cmdRecupBase, 0)
        Me.Controls.SetChildIndex(Me.cmdRecupFichier, 0)
        Me.Controls.SetChildIndex(Me.cmdFusion, 0)
        Me.Controls.SetChildIndex(Me.StatusStrip1, 0)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdRepas As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdRecupBase As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdRecupFichier As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdFusion As System.Windows.Forms.Button
    Friend WithEvents slbSelection As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents progressBar As System.Windows.Forms.ToolStripProgressBar

End Class
