<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTALMEREX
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTALMEREX))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cboAnneeSco = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboSource = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreEtab = New System.Windows.Forms.Label
        Me.lblTitreAnneeSco = New System.Windows.Forms.Label
        Me.lblTitreSource = New System.Windows.Forms.Label
        Me.cmdGenererFichier = New System.Windows.Forms.Button
        Me.cmdFermer = New System.Windows.Forms.Button
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.cboSubventionVar = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreSubventionVar = New System.Windows.Forms.Label
        Me.grdRegime = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreRegimePassagesArgent = New System.Windows.Forms.Label
        Me.cboRegimePassagesArgent = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.chkInclureRepasNonAides = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.cboAnneeSco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSubventionVar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRegimePassagesArgent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(101, 12)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(493, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = True
        Me.cboEtab.Value = CType(Nothing, Object)
        '
        'cboAnneeSco
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAnneeSco.Appearance = Appearance1
        Me.cboAnneeSco.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAnneeSco.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAnneeSco.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboAnneeSco.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAnneeSco.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAnneeSco.Location = New System.Drawing.Point(101, 43)
        Me.cboAnneeSco.Name = "cboAnneeSco"
        Me.cboAnneeSco.Size = New System.Drawing.Size(120, 23)
        Me.cboAnneeSco.TabIndex = 3
        '
        'cboSource
        '
        Me.cboSource.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboSource.Location = New System.Drawing.Point(101, 77)
        Me.cboSource.MaxLength = 50
        Me.cboSource.Name = "cboSource"
        Me.cboSource.Size = New System.Drawing.Size(163, 22)
        Me.cboSource.TabIndex = 5
        '
        'lblTitreEtab
        '
        Me.lblTitreEtab.AutoSize = True
        Me.lblTitreEtab.Location = New System.Drawing.Point(12, 17)
        Me.lblTitreEtab.Name = "lblTitreEtab"
        Me.lblTitreEtab.Size = New System.Drawing.Size(73, 13)
        Me.lblTitreEtab.TabIndex = 0
        Me.lblTitreEtab.Text = "Etablissement"
        '
        'lblTitreAnneeSco
        '
        Me.lblTitreAnneeSco.AutoSize = True
        Me.lblTitreAnneeSco.Location = New System.Drawing.Point(12, 49)
        Me.lblTitreAnneeSco.Name = "lblTitreAnneeSco"
        Me.lblTitreAnneeSco.Size = New System.Drawing.Size(77, 13)
        Me.lblTitreAnneeSco.TabIndex = 2
        Me.lblTitreAnneeSco.Text = "Année scolaire"
        '
        'lblTitreSource
        '
        Me.lblTitreSource.AutoSize = True
        Me.lblTitreSource.Location = New System.Drawing.Point(12, 81)
        Me.lblTitreSource.Name = "lblTitreSource"
        Me.lblTitreSource.Size = New System.Drawing.Size(82, 13)
        Me.lblTitreSource.TabIndex = 4
        Me.lblTitreSource.Text = "Source de l'aide"
        '
        'cmdGenererFichier
        '
        Me.cmdGenererFichier.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdGenererFichier.Location = New System.Drawing.Point(97, 530)
        Me.cmdGenererFichier.Name = "cmdGenererFichier"
        Me.cmdGenererFichier.Size = New System.Drawing.Size(320, 23)
        Me.cmdGenererFichier.TabIndex = 22
        Me.cmdGenererFichier.Text = "Générer le fichier CSV des repas pris pour le Département"
        Me.ToolTip1.SetToolTip(Me.cmdGenererFichier, resources.GetString("cmdGenererFichier.ToolTip"))
        Me.cmdGenererFichier.UseVisualStyleBackColor = True
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Location = New System.Drawing.Point(436, 530)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(75, 23)
        Me.cmdFermer.TabIndex = 23
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(235, 41)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(371, 34)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Normal
        Me.tsPeriode.TabIndex = 24
        '
        'cboSubventionVar
        '
        Me.cboSubventionVar.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboSubventionVar.Location = New System.Drawing.Point(389, 77)
        Me.cboSubventionVar.MaxLength = 50
        Me.cboSubventionVar.Name = "cboSubventionVar"
        Me.cboSubventionVar.Size = New System.Drawing.Size(205, 22)
        Me.cboSubventionVar.TabIndex = 27
        '
        'lblTitreSubventionVar
        '
        Me.lblTitreSubventionVar.AutoSize = True
        Me.lblTitreSubventionVar.Location = New System.Drawing.Point(290, 81)
        Me.lblTitreSubventionVar.Name = "lblTitreSubventionVar"
        Me.lblTitreSubventionVar.Size = New System.Drawing.Size(93, 13)
        Me.lblTitreSubventionVar.TabIndex = 28
        Me.lblTitreSubventionVar.Text = "Aide variable ELRETRA"
        '
        'grdRegime
        '
        Me.grdRegime.ActiveCell = Nothing
        Me.grdRegime.ActiveRow = Nothing
        Me.grdRegime.AfficheAjoutPanier = False
        Me.grdRegime.AfficheAucuneDonnee = False
        Me.grdRegime.AfficheExpand = False
        Me.grdRegime.AfficheExportExcel = False
        Me.grdRegime.AfficheExportMail = False
        Me.grdRegime.AfficheImprimer = False
        Me.grdRegime.AfficheLigneActive = False
        Me.grdRegime.AfficheNbLigne = True
        Me.grdRegime.AfficheNbSelect = False
        Me.grdRegime.AfficheRecherche = False
        Me.grdRegime.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRegime.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRegime.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRegime.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRegime.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdRegime.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdRegime.ColonneSelect = Nothing
        Me.grdRegime.ColToSearch = Nothing
        Me.grdRegime.ColumnsSortedByValue = CType(resources.GetObject("grdRegime.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRegime.CreationFilter = Nothing
        Me.grdRegime.DataErrorCellAppearance = Appearance2
        Me.grdRegime.DataSource = Nothing
        Me.grdRegime.DefaultRowHeight = -1
        Me.grdRegime.ExpandDetail = True
        Me.grdRegime.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdRegime.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdRegime.LigneActive = 0
        Me.grdRegime.Location = New System.Drawing.Point(15, 135)
        Me.grdRegime.MarqueeText = ""
        Me.grdRegime.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Updatable
        Me.grdRegime.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Mono
        Me.grdRegime.Name = "grdRegime"
        Me.grdRegime.NbSelect = 0
        Me.grdRegime.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRegime.RowSelectorWidth = 0
        Me.grdRegime.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRegime.RowSpacingBefore = -1
        Me.grdRegime.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRegime.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRegime.Size = New System.Drawing.Size(580, 363)
        Me.grdRegime.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRegime.TabIndex = 29
        Me.grdRegime.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRegime.Text = "Lien entre les qualités LorbeVo et celles de la collectivité (utilisé pour les p" & _
            "assages au Forfait)"
        Me.grdRegime.ToolTipText = ""
        Me.grdRegime.UnSelectRow = True
        Me.grdRegime.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreRegimePassagesArgent
        '
        Me.lblTitreRegimePassagesArgent.AutoSize = True
        Me.lblTitreRegimePassagesArgent.Location = New System.Drawing.Point(12, 109)
        Me.lblTitreRegimePassagesArgent.Name = "lblTitreRegimePassagesArgent"
        Me.lblTitreRegimePassagesArgent.Size = New System.Drawing.Size(356, 13)
        Me.lblTitreRegimePassagesArgent.TabIndex = 30
        Me.lblTitreRegimePassagesArgent.Text = "Qualité de la collectivité à utiliser pour tous les passages en mode Argent"
        '
        'cboRegimePassagesArgent
        '
        Me.cboRegimePassagesArgent.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboRegimePassagesArgent.Location = New System.Drawing.Point(389, 105)
        Me.cboRegimePassagesArgent.MaxLength = 50
        Me.cboRegimePassagesArgent.Name = "cboRegimePassagesArgent"
        Me.cboRegimePassagesArgent.Size = New System.Drawing.Size(205, 22)
        Me.cboRegimePassagesArgent.TabIndex = 31
        '
        'chkInclureRepasNonAides
        '
        Me.chkInclureRepasNonAides.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkInclureRepasNonAides.AutoSize = True
        Me.chkInclureRepasNonAides.Location = New System.Drawing.Point(97, 507)
        Me.chkInclureRepasNonAides.Name = "chkInclureRepasNonAides"
        Me.chkInclureRepasNonAides.Size = New System.Drawing.Size(154, 17)
        Me.chkInclureRepasNonAides.TabIndex = 32
        Me.chkInclureRepasNonAides.Text = "Inclure les repas non aidés"
        Me.chkInclureRepasNonAides.UseVisualStyleBackColor = True
        '
        'frmTALMEREX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(608, 565)
        Me.Controls.Add(Me.chkInclureRepasNonAides)
        Me.Controls.Add(Me.cboRegimePassagesArgent)
        Me.Controls.Add(Me.lblTitreRegimePassagesArgent)
        Me.Controls.Add(Me.grdRegime)
        Me.Controls.Add(Me.lblTitreSubventionVar)
        Me.Controls.Add(Me.cboSubventionVar)
        Me.Controls.Add(Me.tsPeriode)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdGenererFichier)
        Me.Controls.Add(Me.lblTitreSource)
        Me.Controls.Add(Me.lblTitreAnneeSco)
        Me.Controls.Add(Me.lblTitreEtab)
        Me.Controls.Add(Me.cboSource)
        Me.Controls.Add(Me.cboAnneeSco)
        Me.Controls.Add(Me.cboEtab)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTALMEREX"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Outil de création des tranches d'aide et des montants rattachés"
        CType(Me.cboAnneeSco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSubventionVar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRegimePassagesArgent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cboAnneeSco As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboSource As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreEtab As System.Windows.Forms.Label
    Friend WithEvents lblTitreAnneeSco As System.Windows.Forms.Label
    Friend WithEvents lblTitreSource As System.Windows.Forms.Label
    Friend WithEvents cmdGenererFichier As System.Windows.Forms.Button
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cboSubventionVar As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreSubventionVar As System.Windows.Forms.Label
    Friend WithEvents grdRegime As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreRegimePassagesArgent As System.Windows.Forms.Label
    Friend WithEvents cboRegimePassagesArgent As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents chkInclureRepasNonAides As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
