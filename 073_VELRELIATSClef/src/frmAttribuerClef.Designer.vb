<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttribuerClef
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAttribuerClef))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.label1 = New System.Windows.Forms.Label
        Me.lblNom = New System.Windows.Forms.Label
        Me.grdClefsDetenues = New VELRELIA.ControlsLook.TS_Grid
        Me.grdClefsDispos = New VELRELIA.ControlsLook.TS_Grid
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.BoutonsAttribuerClef = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdAjouter = New System.Windows.Forms.Button
        Me.cmdSupprimer = New System.Windows.Forms.Button
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.SuspendLayout()
        '
        'frmAttribuerClef.Label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(158, 17)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(139, 17)
        Me.label1.TabIndex = 3
        Me.label1.Text = "Clés prêtées à : "
        '
        'frmAttribuerClef.lblNom
        '
        Me.lblNom.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNom.Location = New System.Drawing.Point(293, 13)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(462, 53)
        Me.lblNom.TabIndex = 4
        Me.lblNom.Text = "DUPOND Marcel"
        '
        'frmAttribuerClef.grdClefsDetenues
        '
        Me.grdClefsDetenues.ActiveCell = Nothing
        Me.grdClefsDetenues.ActiveRow = Nothing
        Me.grdClefsDetenues.AfficheAucuneDonnee = False
        Me.grdClefsDetenues.AfficheExpand = False
        Me.grdClefsDetenues.AfficheExportExcel = False
        Me.grdClefsDetenues.AfficheNbLigne = True
        Me.grdClefsDetenues.AfficheNbSelect = False
        Me.grdClefsDetenues.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdClefsDetenues.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdClefsDetenues.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdClefsDetenues.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdClefsDetenues.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdClefsDetenues.ColonneSelect = Nothing
        Me.grdClefsDetenues.ColToSearch = Nothing
        Me.grdClefsDetenues.ColumnsSortedByValue = CType(resources.GetObject("grdClefsDetenues.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdClefsDetenues.CreationFilter = Nothing
        Me.grdClefsDetenues.DataErrorCellAppearance = Appearance1
        Me.grdClefsDetenues.DataSource = Nothing
        Me.grdClefsDetenues.DefaultRowHeight = -1
        Me.grdClefsDetenues.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdClefsDetenues.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grdClefsDetenues.Location = New System.Drawing.Point(505, 87)
        Me.grdClefsDetenues.MarqueeText = ""
        Me.grdClefsDetenues.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdClefsDetenues.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Defaut
        Me.grdClefsDetenues.Name = "grdClefsDetenues"
        Me.grdClefsDetenues.NbSelect = 0
        Me.grdClefsDetenues.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdClefsDetenues.RowSelectorWidth = 0
        Me.grdClefsDetenues.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdClefsDetenues.RowSpacingBefore = -1
        Me.grdClefsDetenues.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdClefsDetenues.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdClefsDetenues.Size = New System.Drawing.Size(324, 416)
        Me.grdClefsDetenues.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdClefsDetenues.TabIndex = 9
        Me.grdClefsDetenues.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdClefsDetenues.ToolTipText = ""
        Me.grdClefsDetenues.UnSelectRow = True
        Me.grdClefsDetenues.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'frmAttribuerClef.grdClefsDispos
        '
        Me.grdClefsDispos.ActiveCell = Nothing
        Me.grdClefsDispos.ActiveRow = Nothing
        Me.grdClefsDispos.AfficheAucuneDonnee = False
        Me.grdClefsDispos.AfficheExpand = False
        Me.grdClefsDispos.AfficheExportExcel = False
        Me.grdClefsDispos.AfficheNbLigne = True
        Me.grdClefsDispos.AfficheNbSelect = False
        Me.grdClefsDispos.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdClefsDispos.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdClefsDispos.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdClefsDispos.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdClefsDispos.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdClefsDispos.ColonneSelect = Nothing
        Me.grdClefsDispos.ColToSearch = Nothing
        Me.grdClefsDispos.ColumnsSortedByValue = CType(resources.GetObject("grdClefsDispos.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdClefsDispos.CreationFilter = Nothing
        Me.grdClefsDispos.DataErrorCellAppearance = Appearance3
        Me.grdClefsDispos.DataSource = Nothing
        Me.grdClefsDispos.DefaultRowHeight = -1
        Me.grdClefsDispos.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdClefsDispos.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grdClefsDispos.Location = New System.Drawing.Point(160, 87)
        Me.grdClefsDispos.MarqueeText = ""
        Me.grdClefsDispos.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdClefsDispos.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Defaut
        Me.grdClefsDispos.Name = "grdClefsDispos"
        Me.grdClefsDispos.NbSelect = 0
        Me.grdClefsDispos.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdClefsDispos.RowSelectorWidth = 0
        Me.grdClefsDispos.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdClefsDispos.RowSpacingBefore = -1
        Me.grdClefsDispos.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdClefsDispos.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdClefsDispos.Size = New System.Drawing.Size(236, 416)
        Me.grdClefsDispos.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdClefsDispos.TabIndex = 5
        Me.grdClefsDispos.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdClefsDispos.ToolTipText = ""
        Me.grdClefsDispos.UnSelectRow = True
        Me.grdClefsDispos.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'frmAttribuerClef.Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(157, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Liste des clés disponibles"
        '
        'frmAttribuerClef.Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(502, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Liste des clés prêtées"
        '
        'frmAttribuerClef.BoutonsAttribuerClef
        '
        Me.BoutonsAttribuerClef.Ajout = False
        Me.BoutonsAttribuerClef.AjoutEnabled = True
        Me.BoutonsAttribuerClef.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsAttribuerClef.Cancel = False
        Me.BoutonsAttribuerClef.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsAttribuerClef.Location = New System.Drawing.Point(409, 80)
        Me.BoutonsAttribuerClef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.BoutonsAttribuerClef.Modification = True
        Me.BoutonsAttribuerClef.ModificationEnabled = True
        Me.BoutonsAttribuerClef.Name = "BoutonsAttribuerClef"
        Me.BoutonsAttribuerClef.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsAttribuerClef.Suppression = False
        Me.BoutonsAttribuerClef.SuppressionEnabled = True
        Me.BoutonsAttribuerClef.TabIndex = 6
        Me.BoutonsAttribuerClef.TextAjouter = "Ajouter"
        Me.BoutonsAttribuerClef.TextAnnuler = "Annuler"
        Me.BoutonsAttribuerClef.TextModifier = "Modifier"
        Me.BoutonsAttribuerClef.TextSupprimer = "Supprimer"
        '
        'cmdAjouter
        '
        Me.cmdAjouter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAjouter.Image = CType(resources.GetObject("cmdAjouter.Image"), System.Drawing.Image)
        Me.cmdAjouter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAjouter.Location = New System.Drawing.Point(409, 182)
        Me.cmdAjouter.Name = "cmdAjouter"
        Me.cmdAjouter.Size = New System.Drawing.Size(78, 26)
        Me.cmdAjouter.TabIndex = 7
        Me.cmdAjouter.Text = "Prêter"
        Me.cmdAjouter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAjouter.UseVisualStyleBackColor = True
        Me.cmdAjouter.Visible = False
        '
        'cmdSupprimer
        '
        Me.cmdSupprimer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSupprimer.Image = CType(resources.GetObject("cmdSupprimer.Image"), System.Drawing.Image)
        Me.cmdSupprimer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSupprimer.Location = New System.Drawing.Point(409, 214)
        Me.cmdSupprimer.Name = "cmdSupprimer"
        Me.cmdSupprimer.Size = New System.Drawing.Size(78, 26)
        Me.cmdSupprimer.TabIndex = 8
        Me.cmdSupprimer.Text = "Restituer"
        Me.cmdSupprimer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSupprimer.UseVisualStyleBackColor = True
        Me.cmdSupprimer.Visible = False
        '
        'frmAttribuerClef.cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(761, 8)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 10
        '
        'frmAttribuerClef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(849, 515)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdAjouter)
        Me.Controls.Add(Me.cmdSupprimer)
        Me.Controls.Add(Me.BoutonsAttribuerClef)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grdClefsDispos)
        Me.Controls.Add(Me.grdClefsDetenues)
        Me.Controls.Add(Me.lblNom)
        Me.Controls.Add(Me.label1)
        Me.KeyPreview = True
        Me.Name = "frmAttribuerClef"
        Me.Text = "Attribution de clés"
        Me.Titre = "Attribution de clés"
        Me.Controls.SetChildIndex(Me.label1, 0)
        Me.Controls.SetChildIndex(Me.lblNom, 0)
        Me.Controls.SetChildIndex(Me.grdClefsDetenues, 0)
        Me.Controls.SetChildIndex(Me.grdClefsDispos, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.BoutonsAttribuerClef, 0)
        Me.Controls.SetChildIndex(Me.cmdSupprimer, 0)
        Me.Controls.SetChildIndex(Me.cmdAjouter, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents grdClefsDetenues As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdClefsDispos As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BoutonsAttribuerClef As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdAjouter As System.Windows.Forms.Button
    Friend WithEvents cmdSupprimer As System.Windows.Forms.Button
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
End Class
