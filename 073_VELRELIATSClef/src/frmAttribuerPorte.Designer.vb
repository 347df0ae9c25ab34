<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAttribuerPorte
    Inherits VELRELIA.Forms.PopupTS

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAttribuerPorte))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.label1 = New System.Windows.Forms.Label
        Me.lblNom = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.grdPortesNonAccess = New VELRELIA.ControlsLook.TS_Grid
        Me.grdPortesAccess = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.cmdAjouter = New System.Windows.Forms.Button
        Me.cmdSupprimer = New System.Windows.Forms.Button
        Me.BoutonsAttribuerPorte = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(158, 17)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(249, 17)
        Me.label1.TabIndex = 58
        Me.label1.Text = "Portes accessibles avec la clé :"
        '
        'lblNom
        '
        Me.lblNom.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNom.Location = New System.Drawing.Point(413, 13)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(257, 49)
        Me.lblNom.TabIndex = 60
        Me.lblNom.Text = "Clé 123"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(158, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "Liste des portes"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(505, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(165, 13)
        Me.Label3.TabIndex = 67
        Me.Label3.Text = "Liste des portes accessibles"
        '
        'grdPortesNonAccess
        '
        Me.grdPortesNonAccess.ActiveCell = Nothing
        Me.grdPortesNonAccess.ActiveRow = Nothing
        Me.grdPortesNonAccess.AfficheAucuneDonnee = False
        Me.grdPortesNonAccess.AfficheExpand = False
        Me.grdPortesNonAccess.AfficheExportExcel = False
        Me.grdPortesNonAccess.AfficheExportMail = False
        Me.grdPortesNonAccess.AfficheNbLigne = True
        Me.grdPortesNonAccess.AfficheNbSelect = False
        Me.grdPortesNonAccess.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdPortesNonAccess.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdPortesNonAccess.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPortesNonAccess.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdPortesNonAccess.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdPortesNonAccess.ColonneSelect = Nothing
        Me.grdPortesNonAccess.ColToSearch = Nothing
        Me.grdPortesNonAccess.ColumnsSortedByValue = CType(resources.GetObject("grdPortesNonAccess.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPortesNonAccess.CreationFilter = Nothing
        Me.grdPortesNonAccess.DataErrorCellAppearance = Appearance3
        Me.grdPortesNonAccess.DataSource = Nothing
        Me.grdPortesNonAccess.DefaultRowHeight = -1
        Me.grdPortesNonAccess.ExpandDetail = True
        Me.grdPortesNonAccess.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdPortesNonAccess.Location = New System.Drawing.Point(161, 78)
        Me.grdPortesNonAccess.MarqueeText = ""
        Me.grdPortesNonAccess.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.grdPortesNonAccess.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdPortesNonAccess.Name = "grdPortesNonAccess"
        Me.grdPortesNonAccess.NbSelect = 0
        Me.grdPortesNonAccess.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPortesNonAccess.RowSelectorWidth = 0
        Me.grdPortesNonAccess.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdPortesNonAccess.RowSpacingBefore = -1
        Me.grdPortesNonAccess.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPortesNonAccess.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPortesNonAccess.Size = New System.Drawing.Size(236, 416)
        Me.grdPortesNonAccess.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdPortesNonAccess.TabIndex = 69
        Me.grdPortesNonAccess.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPortesNonAccess.ToolTipText = ""
        Me.grdPortesNonAccess.UnSelectRow = False
        Me.grdPortesNonAccess.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdPortesAccess
        '
        Me.grdPortesAccess.ActiveCell = Nothing
        Me.grdPortesAccess.ActiveRow = Nothing
        Me.grdPortesAccess.AfficheAucuneDonnee = False
        Me.grdPortesAccess.AfficheExpand = False
        Me.grdPortesAccess.AfficheExportExcel = False
        Me.grdPortesAccess.AfficheExportMail = False
        Me.grdPortesAccess.AfficheNbLigne = True
        Me.grdPortesAccess.AfficheNbSelect = False
        Me.grdPortesAccess.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdPortesAccess.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdPortesAccess.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPortesAccess.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdPortesAccess.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdPortesAccess.ColonneSelect = Nothing
        Me.grdPortesAccess.ColToSearch = Nothing
        Me.grdPortesAccess.ColumnsSortedByValue = CType(resources.GetObject("grdPortesAccess.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPortesAccess.CreationFilter = Nothing
        Me.grdPortesAccess.DataErrorCellAppearance = Appearance4
        Me.grdPortesAccess.DataSource = Nothing
        Me.grdPortesAccess.DefaultRowHeight = -1
        Me.grdPortesAccess.ExpandDetail = True
        Me.grdPortesAccess.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdPortesAccess.Location = New System.Drawing.Point(508, 78)
        Me.grdPortesAccess.MarqueeText = ""
        Me.grdPortesAccess.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.grdPortesAccess.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdPortesAccess.Name = "grdPortesAccess"
        Me.grdPortesAccess.NbSelect = 0
        Me.grdPortesAccess.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPortesAccess.RowSelectorWidth = 0
        Me.grdPortesAccess.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdPortesAccess.RowSpacingBefore = -1
        Me.grdPortesAccess.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPortesAccess.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPortesAccess.Size = New System.Drawing.Size(236, 416)
        Me.grdPortesAccess.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdPortesAccess.TabIndex = 68
        Me.grdPortesAccess.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPortesAccess.ToolTipText = ""
        Me.grdPortesAccess.UnSelectRow = False
        Me.grdPortesAccess.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(678, 9)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 70
        '
        'cmdAjouter
        '
        Me.cmdAjouter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAjouter.Image = CType(resources.GetObject("cmdAjouter.Image"), System.Drawing.Image)
        Me.cmdAjouter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAjouter.Location = New System.Drawing.Point(413, 173)
        Me.cmdAjouter.Name = "cmdAjouter"
        Me.cmdAjouter.Size = New System.Drawing.Size(78, 26)
        Me.cmdAjouter.TabIndex = 83
        Me.cmdAjouter.Text = "Ajouter"
        Me.cmdAjouter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAjouter.UseVisualStyleBackColor = True
        Me.cmdAjouter.Visible = False
        '
        'cmdSupprimer
        '
        Me.cmdSupprimer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSupprimer.Image = CType(resources.GetObject("cmdSupprimer.Image"), System.Drawing.Image)
        Me.cmdSupprimer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSupprimer.Location = New System.Drawing.Point(413, 205)
        Me.cmdSupprimer.Name = "cmdSupprimer"
        Me.cmdSupprimer.Size = New System.Drawing.Size(78, 26)
        Me.cmdSupprimer.TabIndex = 84
        Me.cmdSupprimer.Text = "Supprimer"
        Me.cmdSupprimer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSupprimer.UseVisualStyleBackColor = True
        Me.cmdSupprimer.Visible = False
        '
        'BoutonsAttribuerPorte
        '
        Me.BoutonsAttribuerPorte.Ajout = False
        Me.BoutonsAttribuerPorte.AjoutEnabled = True
        Me.BoutonsAttribuerPorte.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsAttribuerPorte.Cancel = False
        Me.BoutonsAttribuerPorte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsAttribuerPorte.Location = New System.Drawing.Point(413, 71)
        Me.BoutonsAttribuerPorte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.BoutonsAttribuerPorte.Modification = True
        Me.BoutonsAttribuerPorte.ModificationEnabled = True
        Me.BoutonsAttribuerPorte.Name = "BoutonsAttribuerPorte"
        Me.BoutonsAttribuerPorte.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsAttribuerPorte.Suppression = False
        Me.BoutonsAttribuerPorte.SuppressionEnabled = True
        Me.BoutonsAttribuerPorte.TabIndex = 82
        Me.BoutonsAttribuerPorte.TextAjouter = "Ajouter"
        Me.BoutonsAttribuerPorte.TextAnnuler = "Annuler"
        Me.BoutonsAttribuerPorte.TextModifier = "Modifier"
        Me.BoutonsAttribuerPorte.TextSupprimer = "Supprimer"
        '
        'frmAttribuerPorte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(766, 506)
        Me.Controls.Add(Me.cmdAjouter)
        Me.Controls.Add(Me.cmdSupprimer)
        Me.Controls.Add(Me.BoutonsAttribuerPorte)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.grdPortesNonAccess)
        Me.Controls.Add(Me.grdPortesAccess)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblNom)
        Me.Controls.Add(Me.label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.KeyPreview = True
        Me.Name = "frmAttribuerPorte"
        Me.Text = "Attribution de portes"
        Me.Titre = "Attribution de portes"
        Me.Controls.SetChildIndex(Me.label1, 0)
        Me.Controls.SetChildIndex(Me.lblNom, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.grdPortesAccess, 0)
        Me.Controls.SetChildIndex(Me.grdPortesNonAccess, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.BoutonsAttribuerPorte, 0)
        Me.Controls.SetChildIndex(Me.cmdSupprimer, 0)
        Me.Controls.SetChildIndex(Me.cmdAjouter, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grdPortesNonAccess As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdPortesAccess As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdAjouter As System.Windows.Forms.Button
    Friend WithEvents cmdSupprimer As System.Windows.Forms.Button
    Friend WithEvents BoutonsAttribuerPorte As VELRELIA.ControlsLook.TS_BoutonsEditDetail
End Class
