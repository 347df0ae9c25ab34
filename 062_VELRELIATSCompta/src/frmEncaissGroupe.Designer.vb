<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEncaissGroupe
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
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEncaissGroupe))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsHote = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cboCompte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreCompte = New System.Windows.Forms.Label
        Me.txtDetail = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cboEtabPayeur = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cboLieuCompens = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cboMoyPaiement = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreDetail = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreMoyPaiement = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreEtabPayeur = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreLieuCompens = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre = New System.Windows.Forms.Label
        Me.txtMontant = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreMontant = New Infragistics.Win.Misc.UltraLabel
        Me.grpParam = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmdPropagerDetail = New System.Windows.Forms.Button
        Me.cmdPropagerMontant = New System.Windows.Forms.Button
        Me.cmdPropagerLieuCompens = New System.Windows.Forms.Button
        Me.cmdPropagerEtabPayeur = New System.Windows.Forms.Button
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdEncaisser = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdComblerTout = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEtabPayeur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLieuCompens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpParam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpParam.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdComblerTout)
        Me.pnlForm.Controls.Add(Me.cmdEncaisser)
        Me.pnlForm.Controls.Add(Me.BoutonsHote)
        Me.pnlForm.Controls.Add(Me.imgEtape2)
        Me.pnlForm.Controls.Add(Me.UltraPictureBox1)
        Me.pnlForm.Controls.Add(Me.imgEtape1)
        Me.pnlForm.Controls.Add(Me.imgEtape3)
        Me.pnlForm.Controls.Add(Me.UltraGroupBox1)
        Me.pnlForm.Controls.Add(Me.grpParam)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grdHote)
        Me.pnlForm.Size = New System.Drawing.Size(1012, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.grdHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpParam, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgEtape3, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgEtape1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraPictureBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgEtape2, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdEncaisser, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdComblerTout, 0)
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAucuneDonnee = False
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = False
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = False
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance41
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(53, 268)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.mePlusMoins
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHote.Size = New System.Drawing.Size(850, 274)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 2
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.Text = "Bénéficiaires"
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
        '
        'BoutonsHote
        '
        Me.BoutonsHote.Ajout = True
        Me.BoutonsHote.AjoutEnabled = True
        Me.BoutonsHote.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHote.Cancel = False
        Me.BoutonsHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHote.Location = New System.Drawing.Point(921, 261)
        Me.BoutonsHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsHote.Modification = False
        Me.BoutonsHote.ModificationEnabled = True
        Me.BoutonsHote.Name = "BoutonsHote"
        Me.BoutonsHote.Size = New System.Drawing.Size(78, 90)
        Me.BoutonsHote.Suppression = True
        Me.BoutonsHote.SuppressionEnabled = True
        Me.BoutonsHote.TabIndex = 3
        Me.BoutonsHote.TextAjouter = "Ajouter"
        Me.BoutonsHote.TextAnnuler = "Annuler"
        Me.BoutonsHote.TextModifier = "Modifier"
        Me.BoutonsHote.TextSupprimer = "Supprimer"
        '
        'cboCompte
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCompte.Appearance = Appearance4
        Me.cboCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompte.Location = New System.Drawing.Point(161, 39)
        Me.cboCompte.Name = "cboCompte"
        Me.cboCompte.Size = New System.Drawing.Size(169, 23)
        Me.cboCompte.TabIndex = 1
        '
        'lblTitreCompte
        '
        Me.lblTitreCompte.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCompte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte.Location = New System.Drawing.Point(13, 46)
        Me.lblTitreCompte.Name = "lblTitreCompte"
        Me.lblTitreCompte.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreCompte.TabIndex = 0
        Me.lblTitreCompte.Text = "Compte"
        '
        'txtDetail
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDetail.Appearance = Appearance6
        Me.txtDetail.BackColor = System.Drawing.SystemColors.Window
        Me.txtDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetail.Location = New System.Drawing.Point(161, 161)
        Me.txtDetail.MaxLength = 50
        Me.txtDetail.Name = "txtDetail"
        Me.txtDetail.Size = New System.Drawing.Size(169, 22)
        Me.txtDetail.TabIndex = 6
        '
        'cboEtabPayeur
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEtabPayeur.Appearance = Appearance5
        Me.cboEtabPayeur.AutoComplete = True
        EditorButton3.Text = "..."
        EditorButton3.Visible = False
        Me.cboEtabPayeur.ButtonsRight.Add(EditorButton3)
        Me.cboEtabPayeur.HasMRUList = True
        Me.cboEtabPayeur.Location = New System.Drawing.Point(161, 119)
        Me.cboEtabPayeur.MaxDropDownItems = 30
        Me.cboEtabPayeur.MaxLength = 30
        Me.cboEtabPayeur.MaxMRUItems = 3
        Me.cboEtabPayeur.Name = "cboEtabPayeur"
        Me.cboEtabPayeur.Size = New System.Drawing.Size(169, 22)
        Me.cboEtabPayeur.TabIndex = 4
        '
        'cboLieuCompens
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLieuCompens.Appearance = Appearance2
        Me.cboLieuCompens.AutoComplete = True
        EditorButton2.Text = "..."
        EditorButton2.Visible = False
        Me.cboLieuCompens.ButtonsRight.Add(EditorButton2)
        Me.cboLieuCompens.HasMRUList = True
        Me.cboLieuCompens.Location = New System.Drawing.Point(161, 140)
        Me.cboLieuCompens.MaxDropDownItems = 30
        Me.cboLieuCompens.MaxLength = 30
        Me.cboLieuCompens.MaxMRUItems = 3
        Me.cboLieuCompens.Name = "cboLieuCompens"
        Me.cboLieuCompens.Size = New System.Drawing.Size(169, 22)
        Me.cboLieuCompens.TabIndex = 5
        '
        'cboMoyPaiement
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMoyPaiement.Appearance = Appearance1
        EditorButton1.Text = "..."
        EditorButton1.Visible = False
        Me.cboMoyPaiement.ButtonsRight.Add(EditorButton1)
        Me.cboMoyPaiement.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboMoyPaiement.HasMRUList = True
        Me.cboMoyPaiement.Location = New System.Drawing.Point(161, 61)
        Me.cboMoyPaiement.MaxDropDownItems = 30
        Me.cboMoyPaiement.MaxLength = 30
        Me.cboMoyPaiement.MaxMRUItems = 3
        Me.cboMoyPaiement.Name = "cboMoyPaiement"
        Me.cboMoyPaiement.Size = New System.Drawing.Size(169, 22)
        Me.cboMoyPaiement.TabIndex = 2
        '
        'lblTitreDetail
        '
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblTitreDetail.Appearance = Appearance11
        Me.lblTitreDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDetail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDetail.Location = New System.Drawing.Point(13, 165)
        Me.lblTitreDetail.Name = "lblTitreDetail"
        Me.lblTitreDetail.Size = New System.Drawing.Size(76, 16)
        Me.lblTitreDetail.TabIndex = 0
        Me.lblTitreDetail.Text = "Libellé"
        '
        'lblTitreMoyPaiement
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreMoyPaiement.Appearance = Appearance9
        Me.lblTitreMoyPaiement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMoyPaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMoyPaiement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMoyPaiement.Location = New System.Drawing.Point(13, 63)
        Me.lblTitreMoyPaiement.Name = "lblTitreMoyPaiement"
        Me.lblTitreMoyPaiement.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreMoyPaiement.TabIndex = 0
        Me.lblTitreMoyPaiement.Text = "Mode de paiement"
        '
        'lblTitreEtabPayeur
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreEtabPayeur.Appearance = Appearance8
        Me.lblTitreEtabPayeur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtabPayeur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtabPayeur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtabPayeur.Location = New System.Drawing.Point(13, 123)
        Me.lblTitreEtabPayeur.Name = "lblTitreEtabPayeur"
        Me.lblTitreEtabPayeur.Size = New System.Drawing.Size(112, 16)
        Me.lblTitreEtabPayeur.TabIndex = 0
        Me.lblTitreEtabPayeur.Text = "Etab. payeur"
        '
        'lblTitreLieuCompens
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreLieuCompens.Appearance = Appearance7
        Me.lblTitreLieuCompens.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreLieuCompens.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreLieuCompens.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreLieuCompens.Location = New System.Drawing.Point(13, 144)
        Me.lblTitreLieuCompens.Name = "lblTitreLieuCompens"
        Me.lblTitreLieuCompens.Size = New System.Drawing.Size(130, 16)
        Me.lblTitreLieuCompens.TabIndex = 0
        Me.lblTitreLieuCompens.Text = "Lieu de compensation"
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(237, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Encaissements groupés"
        '
        'txtMontant
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMontant.Appearance = Appearance3
        Me.txtMontant.FormatString = ""
        Me.txtMontant.Location = New System.Drawing.Point(161, 98)
        Me.txtMontant.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtMontant.MaskInput = "{LOC}-nnnnn.nn"
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtMontant.Size = New System.Drawing.Size(169, 22)
        Me.txtMontant.TabIndex = 3
        '
        'lblTitreMontant
        '
        Appearance21.ForeColor = System.Drawing.Color.Black
        Appearance21.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance21.TextHAlignAsString = "Left"
        Appearance21.TextVAlignAsString = "Middle"
        Me.lblTitreMontant.Appearance = Appearance21
        Me.lblTitreMontant.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMontant.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMontant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMontant.Location = New System.Drawing.Point(13, 102)
        Me.lblTitreMontant.Name = "lblTitreMontant"
        Me.lblTitreMontant.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreMontant.TabIndex = 0
        Me.lblTitreMontant.Text = "Montant"
        '
        'grpParam
        '
        Me.grpParam.Controls.Add(Me.cmdPropagerDetail)
        Me.grpParam.Controls.Add(Me.cmdPropagerMontant)
        Me.grpParam.Controls.Add(Me.cmdPropagerLieuCompens)
        Me.grpParam.Controls.Add(Me.lblTitreCompte)
        Me.grpParam.Controls.Add(Me.cmdPropagerEtabPayeur)
        Me.grpParam.Controls.Add(Me.txtMontant)
        Me.grpParam.Controls.Add(Me.cboCompte)
        Me.grpParam.Controls.Add(Me.lblTitreLieuCompens)
        Me.grpParam.Controls.Add(Me.lblTitreEtabPayeur)
        Me.grpParam.Controls.Add(Me.txtDetail)
        Me.grpParam.Controls.Add(Me.lblTitreMoyPaiement)
        Me.grpParam.Controls.Add(Me.cboEtabPayeur)
        Me.grpParam.Controls.Add(Me.lblTitreMontant)
        Me.grpParam.Controls.Add(Me.cboLieuCompens)
        Me.grpParam.Controls.Add(Me.lblTitreDetail)
        Me.grpParam.Controls.Add(Me.cboMoyPaiement)
        Me.grpParam.Location = New System.Drawing.Point(53, 52)
        Me.grpParam.Name = "grpParam"
        Me.grpParam.Size = New System.Drawing.Size(367, 199)
        Me.grpParam.TabIndex = 1
        Me.grpParam.Text = "Paramètres communs"
        Me.grpParam.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'cmdPropagerDetail
        '
        Me.cmdPropagerDetail.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerDetail.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPropagerDetail.FlatAppearance.BorderSize = 0
        Me.cmdPropagerDetail.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerDetail.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPropagerDetail.Image = CType(resources.GetObject("cmdPropagerDetail.Image"), System.Drawing.Image)
        Me.cmdPropagerDetail.Location = New System.Drawing.Point(332, 160)
        Me.cmdPropagerDetail.Name = "cmdPropagerDetail"
        Me.cmdPropagerDetail.Size = New System.Drawing.Size(22, 22)
        Me.cmdPropagerDetail.TabIndex = 13
        Me.cmdPropagerDetail.UseVisualStyleBackColor = False
        '
        'cmdPropagerMontant
        '
        Me.cmdPropagerMontant.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMontant.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPropagerMontant.FlatAppearance.BorderSize = 0
        Me.cmdPropagerMontant.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMontant.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMontant.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPropagerMontant.Image = CType(resources.GetObject("cmdPropagerMontant.Image"), System.Drawing.Image)
        Me.cmdPropagerMontant.Location = New System.Drawing.Point(332, 97)
        Me.cmdPropagerMontant.Name = "cmdPropagerMontant"
        Me.cmdPropagerMontant.Size = New System.Drawing.Size(22, 22)
        Me.cmdPropagerMontant.TabIndex = 10
        Me.cmdPropagerMontant.UseVisualStyleBackColor = False
        '
        'cmdPropagerLieuCompens
        '
        Me.cmdPropagerLieuCompens.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerLieuCompens.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPropagerLieuCompens.FlatAppearance.BorderSize = 0
        Me.cmdPropagerLieuCompens.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerLieuCompens.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerLieuCompens.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPropagerLieuCompens.Image = CType(resources.GetObject("cmdPropagerLieuCompens.Image"), System.Drawing.Image)
        Me.cmdPropagerLieuCompens.Location = New System.Drawing.Point(332, 139)
        Me.cmdPropagerLieuCompens.Name = "cmdPropagerLieuCompens"
        Me.cmdPropagerLieuCompens.Size = New System.Drawing.Size(22, 22)
        Me.cmdPropagerLieuCompens.TabIndex = 12
        Me.cmdPropagerLieuCompens.UseVisualStyleBackColor = False
        '
        'cmdPropagerEtabPayeur
        '
        Me.cmdPropagerEtabPayeur.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerEtabPayeur.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPropagerEtabPayeur.FlatAppearance.BorderSize = 0
        Me.cmdPropagerEtabPayeur.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerEtabPayeur.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerEtabPayeur.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPropagerEtabPayeur.Image = CType(resources.GetObject("cmdPropagerEtabPayeur.Image"), System.Drawing.Image)
        Me.cmdPropagerEtabPayeur.Location = New System.Drawing.Point(332, 118)
        Me.cmdPropagerEtabPayeur.Name = "cmdPropagerEtabPayeur"
        Me.cmdPropagerEtabPayeur.Size = New System.Drawing.Size(22, 22)
        Me.cmdPropagerEtabPayeur.TabIndex = 11
        Me.cmdPropagerEtabPayeur.UseVisualStyleBackColor = False
        '
        'UltraPictureBox1
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance10
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(562, 41)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 2
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(545, 52)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(357, 199)
        Me.UltraGroupBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(318, 172)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'imgEtape2
        '
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(944, 229)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2.TabIndex = 8
        '
        'imgEtape3
        '
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(944, 447)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3.TabIndex = 5
        '
        'imgEtape1
        '
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(14, 52)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1.TabIndex = 6
        '
        'cmdEncaisser
        '
        Appearance12.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Appearance12.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance12.ImageVAlign = Infragistics.Win.VAlign.Top
        Appearance12.TextVAlignAsString = "Bottom"
        Me.cmdEncaisser.Appearance = Appearance12
        Me.cmdEncaisser.BackColor = System.Drawing.Color.Transparent
        Me.cmdEncaisser.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdEncaisser.Location = New System.Drawing.Point(921, 489)
        Me.cmdEncaisser.Name = "cmdEncaisser"
        Me.cmdEncaisser.Size = New System.Drawing.Size(78, 58)
        Me.cmdEncaisser.TabIndex = 9
        Me.cmdEncaisser.Text = "Encaisser"
        '
        'cmdComblerTout
        '
        Appearance13.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance13.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdComblerTout.Appearance = Appearance13
        Me.cmdComblerTout.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdComblerTout.Location = New System.Drawing.Point(428, 146)
        Me.cmdComblerTout.Name = "cmdComblerTout"
        Me.cmdComblerTout.Size = New System.Drawing.Size(108, 30)
        Me.cmdComblerTout.TabIndex = 41
        Me.cmdComblerTout.Text = "Combler tous les soldes négatifs"
        '
        'frmEncaissGroupe
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1020, 600)
        Me.Name = "frmEncaissGroupe"
        Me.Text = "Encaissements groupés"
        Me.pnlForm.ResumeLayout(False)
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEtabPayeur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLieuCompens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpParam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpParam.ResumeLayout(False)
        Me.grpParam.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsHote As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cboCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreCompte As System.Windows.Forms.Label
    Friend WithEvents txtDetail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboEtabPayeur As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboLieuCompens As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboMoyPaiement As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreDetail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMoyPaiement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEtabPayeur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreLieuCompens As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents txtMontant As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreMontant As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpParam As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdEncaisser As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdPropagerMontant As System.Windows.Forms.Button
    Friend WithEvents cmdPropagerDetail As System.Windows.Forms.Button
    Friend WithEvents cmdPropagerLieuCompens As System.Windows.Forms.Button
    Friend WithEvents cmdPropagerEtabPayeur As System.Windows.Forms.Button
    Friend WithEvents cmdComblerTout As Infragistics.Win.Misc.UltraButton
End Class
