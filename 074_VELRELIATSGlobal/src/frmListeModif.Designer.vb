Partial Class frmListeModif

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grdModifFiche As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cboActe As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents fraSelect As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents filtreHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpAction As System.Windows.Forms.GroupBox

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListeModif))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdModifFiche = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.filtreHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboActe = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.fraSelect = New System.Windows.Forms.GroupBox
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpAction = New System.Windows.Forms.GroupBox
        Me.pnlForm.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        CType(Me.cboActe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSelect.SuspendLayout()
        Me.grpAction.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grdModifFiche)
        Me.pnlForm.Controls.Add(Me.grpAction)
        Me.pnlForm.Controls.Add(Me.fraSelect)
        Me.pnlForm.Controls.Add(Me.grpPeriode)
        Me.pnlForm.Controls.Add(Me.cboEtab)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 562)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpPeriode, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.fraSelect, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpAction, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdModifFiche, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        '
        'grdModifFiche
        '
        Me.grdModifFiche.ActiveCell = Nothing
        Me.grdModifFiche.ActiveRow = Nothing
        Me.grdModifFiche.AfficheAucuneDonnee = True
        Me.grdModifFiche.AfficheExpand = False
        Me.grdModifFiche.AfficheExportExcel = True
        Me.grdModifFiche.AfficheExportMail = False
        Me.grdModifFiche.AfficheNbLigne = True
        Me.grdModifFiche.AfficheNbSelect = False
        Me.grdModifFiche.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdModifFiche.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdModifFiche.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdModifFiche.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdModifFiche.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdModifFiche.ColonneSelect = Nothing
        Me.grdModifFiche.ColToSearch = Nothing
        Me.grdModifFiche.ColumnsSortedByValue = CType(resources.GetObject("grdModifFiche.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdModifFiche.CreationFilter = Nothing
        Me.grdModifFiche.DataErrorCellAppearance = Appearance1
        Me.grdModifFiche.DataSource = Nothing
        Me.grdModifFiche.DefaultRowHeight = -1
        Me.grdModifFiche.ExpandDetail = True
        Me.grdModifFiche.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdModifFiche.Location = New System.Drawing.Point(15, 168)
        Me.grdModifFiche.MarqueeText = ""
        Me.grdModifFiche.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Assistante
        Me.grdModifFiche.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Voir
        Me.grdModifFiche.Name = "grdModifFiche"
        Me.grdModifFiche.NbSelect = 0
        Me.grdModifFiche.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdModifFiche.RowSelectorWidth = 0
        Me.grdModifFiche.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdModifFiche.RowSpacingBefore = -1
        Me.grdModifFiche.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdModifFiche.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdModifFiche.Size = New System.Drawing.Size(973, 386)
        Me.grdModifFiche.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdModifFiche.TabIndex = 7
        Me.grdModifFiche.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdModifFiche.ToolTipText = ""
        Me.grdModifFiche.UnSelectRow = True
        Me.grdModifFiche.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(468, 25)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Liste des modifications sur les fiches des Hôtes"
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.tsPeriode)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpPeriode.Location = New System.Drawing.Point(15, 57)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(408, 66)
        Me.grpPeriode.TabIndex = 2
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
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriode.TabIndex = 1
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(484, 12)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(285, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'filtreHote
        '
        Me.filtreHote.Appli = VELRELIA.Global.Appli.Aucun
        Me.filtreHote.Checked = False
        Me.filtreHote.Detail = True
        Me.filtreHote.FicheBloque = False
        Me.filtreHote.FicheCache = False
        Me.filtreHote.FicheSupprime = False
        Me.filtreHote.Fichier = ""
        Me.filtreHote.FiltreFicheBloque = False
        Me.filtreHote.FiltreFicheCache = False
        Me.filtreHote.FiltreFicheSupprime = False
        Me.filtreHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filtreHote.Location = New System.Drawing.Point(19, 25)
        Me.filtreHote.Name = "filtreHote"
        Me.filtreHote.Size = New System.Drawing.Size(144, 27)
        Me.filtreHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filtreHote.TabIndex = 1
        Me.filtreHote.WhereValue = ""
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Location = New System.Drawing.Point(910, 130)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 6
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
        Me.cboActe.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboActe.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboActe.Location = New System.Drawing.Point(17, 26)
        Me.cboActe.Name = "cboActe"
        Me.cboActe.Size = New System.Drawing.Size(245, 23)
        Me.cboActe.TabIndex = 1
        '
        'fraSelect
        '
        Me.fraSelect.Controls.Add(Me.filtreHote)
        Me.fraSelect.Location = New System.Drawing.Point(754, 57)
        Me.fraSelect.Name = "fraSelect"
        Me.fraSelect.Size = New System.Drawing.Size(184, 66)
        Me.fraSelect.TabIndex = 4
        Me.fraSelect.TabStop = False
        Me.fraSelect.Text = "Sélection"
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(14, 161)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 5
        '
        'grpAction
        '
        Me.grpAction.Controls.Add(Me.cboActe)
        Me.grpAction.Location = New System.Drawing.Point(452, 57)
        Me.grpAction.Name = "grpAction"
        Me.grpAction.Size = New System.Drawing.Size(275, 66)
        Me.grpAction.TabIndex = 3
        Me.grpAction.TabStop = False
        Me.grpAction.Text = "Action"
        '
        'frmListeModif
        '
        Me.ClientSize = New System.Drawing.Size(1014, 591)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1014, 608)
        Me.Name = "frmListeModif"
        Me.Text = "Liste des modifications"
        Me.pnlForm.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        CType(Me.cboActe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSelect.ResumeLayout(False)
        Me.grpAction.ResumeLayout(False)
        Me.grpAction.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
