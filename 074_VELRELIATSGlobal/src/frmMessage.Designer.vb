<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessage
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessage))
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.lblTitre = New System.Windows.Forms.Label
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.dtDate = New System.Windows.Forms.DateTimePicker
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.chkDateMessage = New System.Windows.Forms.CheckBox
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.BoutonsMessage = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdAcquitte = New Infragistics.Win.Misc.UltraButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdAcquitte)
        Me.pnlForm.Controls.Add(Me.BoutonsMessage)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grpSelection)
        Me.pnlForm.Controls.Add(Me.grdHote)
        Me.pnlForm.Controls.Add(Me.cboEtab)
        Me.pnlForm.Size = New System.Drawing.Size(896, 562)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsMessage, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAcquitte, 0)
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(14, 127)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 24
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(257, 24)
        Me.lblTitre.TabIndex = 20
        Me.lblTitre.Text = "Gestion des Messages"
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.dtDate)
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Controls.Add(Me.chkDateMessage)
        Me.grpSelection.Location = New System.Drawing.Point(14, 50)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(420, 68)
        Me.grpSelection.TabIndex = 23
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'dtDate
        '
        Me.dtDate.CustomFormat = "ddd dd MMM yyyy"
        Me.dtDate.Enabled = False
        Me.dtDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtDate.Location = New System.Drawing.Point(229, 38)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(164, 21)
        Me.dtDate.TabIndex = 3
        '
        'filterHote
        '
        Me.filterHote.Appli = Global.VELRELIA.Global.Appli.Aucun
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(24, 26)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(156, 33)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.horizontal
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'chkDateMessage
        '
        Me.chkDateMessage.AutoSize = True
        Me.chkDateMessage.Location = New System.Drawing.Point(229, 20)
        Me.chkDateMessage.Name = "chkDateMessage"
        Me.chkDateMessage.Size = New System.Drawing.Size(148, 17)
        Me.chkDateMessage.TabIndex = 4
        Me.chkDateMessage.Text = "Messages valides le :"
        Me.ToolTip1.SetToolTip(Me.chkDateMessage, "Liste des personnes qui auront un message affiché à la date sélectionnée")
        Me.chkDateMessage.UseVisualStyleBackColor = True
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAucuneDonnee = True
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = True
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance1
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHote.ForceMultiSelect = True
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(14, 134)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdHote.Size = New System.Drawing.Size(784, 416)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdHote.TabIndex = 25
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(273, 10)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(291, 23)
        Me.cboEtab.TabIndex = 21
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'BoutonsMessage
        '
        Me.BoutonsMessage.Ajout = False
        Me.BoutonsMessage.AjoutEnabled = True
        Me.BoutonsMessage.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsMessage.Cancel = False
        Me.BoutonsMessage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsMessage.Location = New System.Drawing.Point(810, 127)
        Me.BoutonsMessage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsMessage.Modification = False
        Me.BoutonsMessage.ModificationEnabled = True
        Me.BoutonsMessage.Name = "BoutonsMessage"
        Me.BoutonsMessage.Size = New System.Drawing.Size(78, 84)
        Me.BoutonsMessage.Suppression = True
        Me.BoutonsMessage.SuppressionEnabled = False
        Me.BoutonsMessage.TabIndex = 29
        Me.BoutonsMessage.TextAjouter = "Ajouter"
        Me.BoutonsMessage.TextAnnuler = "Annuler"
        Me.BoutonsMessage.TextModifier = "Modifier"
        Me.BoutonsMessage.TextSupprimer = "Supprimer"
        '
        'cmdAcquitte
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdAcquitte.Appearance = Appearance3
        Me.cmdAcquitte.Enabled = False
        Me.cmdAcquitte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAcquitte.Location = New System.Drawing.Point(810, 177)
        Me.cmdAcquitte.Name = "cmdAcquitte"
        Me.cmdAcquitte.Size = New System.Drawing.Size(78, 29)
        Me.cmdAcquitte.TabIndex = 52
        Me.cmdAcquitte.Text = "Acquitter"
        Me.ToolTip1.SetToolTip(Me.cmdAcquitte, "Acquitte les messages sélectionnés")
        '
        'frmMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(904, 591)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(910, 608)
        Me.Name = "frmMessage"
        Me.Text = "Messages"
        Me.pnlForm.ResumeLayout(False)
        Me.grpSelection.ResumeLayout(False)
        Me.grpSelection.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents BoutonsMessage As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents chkDateMessage As System.Windows.Forms.CheckBox
    Friend WithEvents dtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdAcquitte As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
