<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMotifRO
    Inherits VELRELIA.Forms.FormTS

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMotifRO))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.grdMotifs = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsMotifs = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.UltraLabel1)
        Me.pnlForm.Controls.Add(Me.grdMotifs)
        Me.pnlForm.Controls.Add(Me.BoutonsMotifs)
        Me.pnlForm.Size = New System.Drawing.Size(470, 511)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsMotifs, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdMotifs, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel1, 0)
        '
        'UltraLabel1
        '
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(14, 16)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(418, 24)
        Me.UltraLabel1.TabIndex = 8
        Me.UltraLabel1.Text = "Motifs de Remises d'Ordre"
        '
        'grdMotifs
        '
        Me.grdMotifs.ActiveCell = Nothing
        Me.grdMotifs.ActiveRow = Nothing
        Me.grdMotifs.AfficheAjoutPanier = False
        Me.grdMotifs.AfficheAucuneDonnee = False
        Me.grdMotifs.AfficheExpand = False
        Me.grdMotifs.AfficheExportExcel = False
        Me.grdMotifs.AfficheExportMail = False
        Me.grdMotifs.AfficheImprimer = False
        Me.grdMotifs.AfficheLigneActive = False
        Me.grdMotifs.AfficheNbLigne = True
        Me.grdMotifs.AfficheNbSelect = False
        Me.grdMotifs.AfficheRecherche = False
        Me.grdMotifs.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdMotifs.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdMotifs.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdMotifs.BackColor = System.Drawing.SystemColors.Control
        Me.grdMotifs.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdMotifs.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdMotifs.ColonneSelect = Nothing
        Me.grdMotifs.ColToSearch = Nothing
        Me.grdMotifs.ColumnsSortedByValue = CType(resources.GetObject("grdMotifs.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdMotifs.CreationFilter = Nothing
        Me.grdMotifs.DataErrorCellAppearance = Appearance1
        Me.grdMotifs.DataSource = Nothing
        Me.grdMotifs.DefaultRowHeight = -1
        Me.grdMotifs.ExpandDetail = True
        Me.grdMotifs.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdMotifs.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdMotifs.LigneActive = 0
        Me.grdMotifs.Location = New System.Drawing.Point(18, 54)
        Me.grdMotifs.MarqueeText = ""
        Me.grdMotifs.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Init
        Me.grdMotifs.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Masquable
        Me.grdMotifs.Name = "grdMotifs"
        Me.grdMotifs.NbSelect = 0
        Me.grdMotifs.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdMotifs.RowSelectorWidth = 0
        Me.grdMotifs.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdMotifs.RowSpacingBefore = -1
        Me.grdMotifs.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdMotifs.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdMotifs.Size = New System.Drawing.Size(344, 441)
        Me.grdMotifs.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdMotifs.TabIndex = 6
        Me.grdMotifs.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdMotifs.ToolTipText = ""
        Me.grdMotifs.UnSelectRow = True
        Me.grdMotifs.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsMotifs
        '
        Me.BoutonsMotifs.Ajout = True
        Me.BoutonsMotifs.AjoutEnabled = True
        Me.BoutonsMotifs.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsMotifs.Cancel = False
        Me.BoutonsMotifs.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsMotifs.Location = New System.Drawing.Point(376, 47)
        Me.BoutonsMotifs.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Init
        Me.BoutonsMotifs.Modification = True
        Me.BoutonsMotifs.ModificationEnabled = True
        Me.BoutonsMotifs.Name = "BoutonsMotifs"
        Me.BoutonsMotifs.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsMotifs.Suppression = True
        Me.BoutonsMotifs.SuppressionEnabled = True
        Me.BoutonsMotifs.TabIndex = 7
        Me.BoutonsMotifs.TextAjouter = "Ajouter"
        Me.BoutonsMotifs.TextAnnuler = "Annuler"
        Me.BoutonsMotifs.TextModifier = "Modifier"
        Me.BoutonsMotifs.TextSupprimer = "Supprimer"
        '
        'frmMotifRO
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(478, 540)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(478, 540)
        Me.Name = "frmMotifRO"
        Me.Text = "Motifs de Remise d'Ordre"
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdMotifs As ControlsLook.TS_Grid
    Friend WithEvents BoutonsMotifs As ControlsLook.TS_BoutonsEditDetail
End Class
