Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinSchedule
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNote
    Inherits FormTS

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
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNote))
        Me.BoutonsNote = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdNote = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.grpInfo = New System.Windows.Forms.GroupBox
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteInfo1 = New System.Windows.Forms.Label
        Me.pnlForm.SuspendLayout()
        Me.grpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.grpInfo)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grdNote)
        Me.pnlForm.Controls.Add(Me.BoutonsNote)
        Me.pnlForm.Size = New System.Drawing.Size(769, 511)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsNote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdNote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpInfo, 0)
        '
        'BoutonsNote
        '
        Me.BoutonsNote.Ajout = True
        Me.BoutonsNote.AjoutEnabled = True
        Me.BoutonsNote.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsNote.Cancel = False
        Me.BoutonsNote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsNote.Location = New System.Drawing.Point(667, 120)
        Me.BoutonsNote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Selection
        Me.BoutonsNote.Modification = True
        Me.BoutonsNote.ModificationEnabled = True
        Me.BoutonsNote.Name = "BoutonsNote"
        Me.BoutonsNote.Size = New System.Drawing.Size(78, 104)
        Me.BoutonsNote.Suppression = True
        Me.BoutonsNote.SuppressionEnabled = True
        Me.BoutonsNote.TabIndex = 2
        Me.BoutonsNote.TextAjouter = "Ajouter"
        Me.BoutonsNote.TextAnnuler = "Annuler"
        Me.BoutonsNote.TextModifier = "Modifier"
        Me.BoutonsNote.TextSupprimer = "Supprimer"
        '
        'grdNote
        '
        Me.grdNote.ActiveCell = Nothing
        Me.grdNote.ActiveRow = Nothing
        Me.grdNote.AfficheAucuneDonnee = False
        Me.grdNote.AfficheExpand = False
        Me.grdNote.AfficheExportExcel = False
        Me.grdNote.AfficheNbLigne = True
        Me.grdNote.AfficheNbSelect = False
        Me.grdNote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdNote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdNote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdNote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdNote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdNote.ColonneSelect = Nothing
        Me.grdNote.ColToSearch = Nothing
        Me.grdNote.ColumnsSortedByValue = CType(resources.GetObject("grdNote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdNote.CreationFilter = Nothing
        Me.grdNote.DataErrorCellAppearance = Appearance3
        Me.grdNote.DataSource = Nothing
        Me.grdNote.DefaultRowHeight = -1
        Me.grdNote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdNote.Location = New System.Drawing.Point(13, 126)
        Me.grdNote.MarqueeText = ""
        Me.grdNote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Selection
        Me.grdNote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Selection
        Me.grdNote.Name = "grdNote"
        Me.grdNote.NbSelect = 0
        Me.grdNote.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdNote.RowSelectorWidth = 0
        Me.grdNote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdNote.RowSpacingBefore = -1
        Me.grdNote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdNote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdNote.Size = New System.Drawing.Size(637, 373)
        Me.grdNote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdNote.TabIndex = 1
        Me.grdNote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdNote.Text = "Notes"
        Me.grdNote.ToolTipText = ""
        Me.grdNote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(192, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Notes diverses"
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.imgInfo)
        Me.grpInfo.Controls.Add(Me.lblTexteInfo1)
        Me.grpInfo.Location = New System.Drawing.Point(14, 41)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(636, 79)
        Me.grpInfo.TabIndex = 3
        Me.grpInfo.TabStop = False
        '
        'imgInfo
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = Appearance4
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = resources.GetObject("imgInfo.Image")
        Me.imgInfo.Location = New System.Drawing.Point(11, 0)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(24, 24)
        Me.imgInfo.TabIndex = 0
        '
        'lblTexteInfo1
        '
        Me.lblTexteInfo1.Location = New System.Drawing.Point(6, 27)
        Me.lblTexteInfo1.Name = "lblTexteInfo1"
        Me.lblTexteInfo1.Size = New System.Drawing.Size(627, 43)
        Me.lblTexteInfo1.TabIndex = 0
        Me.lblTexteInfo1.Text = resources.GetString("lblTexteInfo1.Text")
        '
        'frmNote
        '
        Me.ClientSize = New System.Drawing.Size(777, 540)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(777, 540)
        Me.Name = "frmNote"
        Me.Text = "Notes"
        Me.pnlForm.ResumeLayout(False)
        Me.grpInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents BoutonsNote As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdNote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteInfo1 As System.Windows.Forms.Label
End Class
