Partial Public Class frmEventSynchro

#Region " Windows Form Designer generated code "

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grdEventSynchro As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpAction As System.Windows.Forms.GroupBox
    Friend WithEvents cboActe As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Appearance1 = New Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Me.grdEventSynchro = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpAction = New System.Windows.Forms.GroupBox
        Me.cboActe = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.pnlForm.SuspendLayout()
        Me.grpAction.SuspendLayout()
        CType(Me.cboActe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriode.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.grpAction)
        Me.pnlForm.Controls.Add(Me.grpPeriode)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grdEventSynchro)
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Size = New System.Drawing.Size(1012, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdEventSynchro, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpPeriode, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpAction, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        '
        'grdEventSynchro
        '
        Me.grdEventSynchro.ActiveCell = Nothing
        Me.grdEventSynchro.ActiveRow = Nothing
        Me.grdEventSynchro.AfficheAjoutPanier = False
        Me.grdEventSynchro.AfficheAucuneDonnee = True
        Me.grdEventSynchro.AfficheExpand = False
        Me.grdEventSynchro.AfficheExportExcel = True
        Me.grdEventSynchro.AfficheExportMail = False
        Me.grdEventSynchro.AfficheImprimer = False
        Me.grdEventSynchro.AfficheLigneActive = False
        Me.grdEventSynchro.AfficheNbLigne = True
        Me.grdEventSynchro.AfficheNbSelect = False
        Me.grdEventSynchro.AfficheRecherche = False
        Me.grdEventSynchro.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdEventSynchro.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdEventSynchro.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdEventSynchro.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEventSynchro.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdEventSynchro.ColonneSelect = Nothing
        Me.grdEventSynchro.ColToSearch = Nothing
        Me.grdEventSynchro.ColumnsSortedByValue = Nothing
        Me.grdEventSynchro.CreationFilter = Nothing
        Me.grdEventSynchro.DataErrorCellAppearance = Appearance1
        Me.grdEventSynchro.DataSource = Nothing
        Me.grdEventSynchro.DefaultRowHeight = -1
        Me.grdEventSynchro.ExpandDetail = True
        Me.grdEventSynchro.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEventSynchro.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdEventSynchro.LigneActive = 0
        Me.grdEventSynchro.Location = New System.Drawing.Point(15, 117)
        Me.grdEventSynchro.MarqueeText = ""
        Me.grdEventSynchro.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdEventSynchro.ModeExpand = VELRELIA.ControlsLook.ModeExpand.NiveauSuivant
        Me.grdEventSynchro.Name = "grdEventSynchro"
        Me.grdEventSynchro.NbSelect = 0
        Me.grdEventSynchro.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdEventSynchro.RowSelectorWidth = 0
        Me.grdEventSynchro.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEventSynchro.RowSpacingBefore = -1
        Me.grdEventSynchro.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEventSynchro.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdEventSynchro.Size = New System.Drawing.Size(989, 446)
        Me.grdEventSynchro.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEventSynchro.TabIndex = 2
        Me.grdEventSynchro.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEventSynchro.ToolTipText = ""
        Me.grdEventSynchro.UnSelectRow = True
        Me.grdEventSynchro.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(675, 25)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Evénements de synchronisation"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(927, 72)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(77, 32)
        Me.cmdImprimer.TabIndex = 1
        '
        'grpAction
        '
        Me.grpAction.Controls.Add(Me.cboActe)
        Me.grpAction.Location = New System.Drawing.Point(434, 38)
        Me.grpAction.Name = "grpAction"
        Me.grpAction.Size = New System.Drawing.Size(424, 66)
        Me.grpAction.TabIndex = 5
        Me.grpAction.TabStop = False
        Me.grpAction.Text = "Action"
        '
        'cboActe
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboActe.Appearance = Appearance2
        Me.cboActe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboActe.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboActe.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboActe.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboActe.Location = New System.Drawing.Point(17, 26)
        Me.cboActe.Name = "cboActe"
        Me.cboActe.Size = New System.Drawing.Size(391, 23)
        Me.cboActe.TabIndex = 1
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.tsPeriode)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpPeriode.Location = New System.Drawing.Point(15, 38)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(408, 66)
        Me.grpPeriode.TabIndex = 4
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(6, 24)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(399, 37)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriode.TabIndex = 1
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(14, 110)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 6
        '
        'frmEventSynchro
        '
        Me.ClientSize = New System.Drawing.Size(1020, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.MaximumSize = New System.Drawing.Size(1020, 600)
        Me.Name = "frmEventSynchro"
        Me.Text = "Evénements de synchronisation"
        Me.pnlForm.ResumeLayout(False)
        Me.grpAction.ResumeLayout(False)
        Me.grpAction.PerformLayout()
        CType(Me.cboActe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
