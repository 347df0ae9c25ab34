<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMultiEncaiss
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMultiEncaiss))
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdAppliquer = New Infragistics.Win.Misc.UltraButton()
        Me.lblTexte = New System.Windows.Forms.Label()
        Me.grdCreance = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpInfos = New System.Windows.Forms.GroupBox()
        Me.optMntCombler = New System.Windows.Forms.RadioButton()
        Me.optMntfixe = New System.Windows.Forms.RadioButton()
        Me.lblTitreLieuCompens = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMontant = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblTitreEtabPayeur = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreMontant = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdPropager = New Infragistics.Win.Misc.UltraButton()
        Me.txtDetail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboEtabPayeur = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboLieuCompens = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblTitreDetail = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPeriode = New System.Windows.Forms.Label()
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer()
        Me.lblTitreMoyPaiement = New Infragistics.Win.Misc.UltraLabel()
        Me.cboMoyPaiement = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.grpCreanceContentieux = New System.Windows.Forms.GroupBox()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.lblCreanceContentieux = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfos.SuspendLayout()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEtabPayeur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLieuCompens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCreanceContentieux.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkRate = 150
        Me.ErrorProvider.ContainerControl = Me
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 15000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.ToolTip.InitialDelay = 200
        '
        'cmdAppliquer
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        Me.cmdAppliquer.Appearance = Appearance13
        Me.cmdAppliquer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAppliquer.Location = New System.Drawing.Point(618, 119)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.Size = New System.Drawing.Size(177, 47)
        Me.cmdAppliquer.TabIndex = 51
        Me.cmdAppliquer.Text = "Effectuer tous les encaissements du tableau"
        '
        'lblTexte
        '
        Me.lblTexte.BackColor = System.Drawing.Color.Transparent
        Me.lblTexte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.Location = New System.Drawing.Point(143, 7)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(527, 21)
        Me.lblTexte.TabIndex = 4
        Me.lblTexte.Text = "Cet outil permet d'effectuer des encaissements sur plusieurs créances."
        '
        'grdCreance
        '
        Me.grdCreance.ActiveCell = Nothing
        Me.grdCreance.ActiveRow = Nothing
        Me.grdCreance.AfficheAucuneDonnee = False
        Me.grdCreance.AfficheExpand = False
        Me.grdCreance.AfficheExportExcel = False
        Me.grdCreance.AfficheExportMail = False
        Me.grdCreance.AfficheImprimer = False
        Me.grdCreance.AfficheLigneActive = False
        Me.grdCreance.AfficheNbLigne = True
        Me.grdCreance.AfficheNbSelect = False
        Me.grdCreance.AfficheRecherche = False
        Me.grdCreance.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdCreance.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdCreance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdCreance.BackColor = System.Drawing.SystemColors.Control
        Me.grdCreance.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdCreance.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdCreance.ColonneSelect = Nothing
        Me.grdCreance.ColToSearch = Nothing
        Me.grdCreance.ColumnsSortedByValue = CType(resources.GetObject("grdCreance.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCreance.CreationFilter = Nothing
        Me.grdCreance.DataErrorCellAppearance = Appearance9
        Me.grdCreance.DataSource = Nothing
        Me.grdCreance.DefaultRowHeight = -1
        Me.grdCreance.ExpandDetail = True
        Me.grdCreance.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdCreance.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdCreance.LigneActive = 0
        Me.grdCreance.Location = New System.Drawing.Point(146, 204)
        Me.grdCreance.MarqueeText = ""
        Me.grdCreance.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdCreance.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Inactive
        Me.grdCreance.Name = "grdCreance"
        Me.grdCreance.NbSelect = 0
        Me.grdCreance.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCreance.RowSelectorWidth = 0
        Me.grdCreance.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdCreance.RowSpacingBefore = -1
        Me.grdCreance.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCreance.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdCreance.Size = New System.Drawing.Size(845, 373)
        Me.grdCreance.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCreance.TabIndex = 47
        Me.grdCreance.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCreance.ToolTipText = ""
        Me.grdCreance.UnSelectRow = True
        Me.grdCreance.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpInfos
        '
        Me.grpInfos.BackColor = System.Drawing.Color.Transparent
        Me.grpInfos.Controls.Add(Me.optMntCombler)
        Me.grpInfos.Controls.Add(Me.optMntfixe)
        Me.grpInfos.Controls.Add(Me.lblTitreLieuCompens)
        Me.grpInfos.Controls.Add(Me.txtMontant)
        Me.grpInfos.Controls.Add(Me.lblTitreEtabPayeur)
        Me.grpInfos.Controls.Add(Me.lblTitreMontant)
        Me.grpInfos.Controls.Add(Me.cmdPropager)
        Me.grpInfos.Controls.Add(Me.txtDetail)
        Me.grpInfos.Controls.Add(Me.cboEtabPayeur)
        Me.grpInfos.Controls.Add(Me.cboLieuCompens)
        Me.grpInfos.Controls.Add(Me.lblTitreDetail)
        Me.grpInfos.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpInfos.Location = New System.Drawing.Point(146, 53)
        Me.grpInfos.Name = "grpInfos"
        Me.grpInfos.Size = New System.Drawing.Size(433, 145)
        Me.grpInfos.TabIndex = 49
        Me.grpInfos.TabStop = False
        Me.grpInfos.Text = "Détails des encaissements à propager"
        '
        'optMntCombler
        '
        Me.optMntCombler.AutoSize = True
        Me.optMntCombler.Checked = True
        Me.optMntCombler.ForeColor = System.Drawing.Color.Black
        Me.optMntCombler.Location = New System.Drawing.Point(159, 22)
        Me.optMntCombler.Name = "optMntCombler"
        Me.optMntCombler.Size = New System.Drawing.Size(118, 17)
        Me.optMntCombler.TabIndex = 65
        Me.optMntCombler.TabStop = True
        Me.optMntCombler.Text = "Egal au reste dû"
        Me.optMntCombler.UseVisualStyleBackColor = True
        '
        'optMntfixe
        '
        Me.optMntfixe.AutoSize = True
        Me.optMntfixe.ForeColor = System.Drawing.Color.Black
        Me.optMntfixe.Location = New System.Drawing.Point(293, 22)
        Me.optMntfixe.Name = "optMntfixe"
        Me.optMntfixe.Size = New System.Drawing.Size(48, 17)
        Me.optMntfixe.TabIndex = 64
        Me.optMntfixe.Text = "Fixe"
        Me.optMntfixe.UseVisualStyleBackColor = True
        '
        'lblTitreLieuCompens
        '
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblTitreLieuCompens.Appearance = Appearance11
        Me.lblTitreLieuCompens.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreLieuCompens.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreLieuCompens.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreLieuCompens.Location = New System.Drawing.Point(11, 66)
        Me.lblTitreLieuCompens.Name = "lblTitreLieuCompens"
        Me.lblTitreLieuCompens.Size = New System.Drawing.Size(142, 16)
        Me.lblTitreLieuCompens.TabIndex = 60
        Me.lblTitreLieuCompens.Text = "Lieu de compensation"
        '
        'txtMontant
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMontant.Appearance = Appearance12
        Me.txtMontant.Enabled = False
        Me.txtMontant.Location = New System.Drawing.Point(341, 20)
        Me.txtMontant.MaskInput = "{currency:4.2}"
        Me.txtMontant.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.txtMontant.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.Size = New System.Drawing.Size(78, 22)
        Me.txtMontant.TabIndex = 58
        '
        'lblTitreEtabPayeur
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreEtabPayeur.Appearance = Appearance1
        Me.lblTitreEtabPayeur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtabPayeur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtabPayeur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtabPayeur.Location = New System.Drawing.Point(11, 45)
        Me.lblTitreEtabPayeur.Name = "lblTitreEtabPayeur"
        Me.lblTitreEtabPayeur.Size = New System.Drawing.Size(142, 16)
        Me.lblTitreEtabPayeur.TabIndex = 59
        Me.lblTitreEtabPayeur.Text = "Etab. payeur"
        '
        'lblTitreMontant
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblTitreMontant.Appearance = Appearance14
        Me.lblTitreMontant.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMontant.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMontant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMontant.Location = New System.Drawing.Point(11, 24)
        Me.lblTitreMontant.Name = "lblTitreMontant"
        Me.lblTitreMontant.Size = New System.Drawing.Size(142, 16)
        Me.lblTitreMontant.TabIndex = 56
        Me.lblTitreMontant.Text = "Montant"
        '
        'cmdPropager
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdPropager.Appearance = Appearance2
        Me.cmdPropager.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPropager.Location = New System.Drawing.Point(44, 109)
        Me.cmdPropager.Name = "cmdPropager"
        Me.cmdPropager.Size = New System.Drawing.Size(250, 30)
        Me.cmdPropager.TabIndex = 56
        Me.cmdPropager.Text = "Propager ces détails aux lignes du tableau"
        '
        'txtDetail
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDetail.Appearance = Appearance4
        Me.txtDetail.BackColor = System.Drawing.SystemColors.Window
        Me.txtDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetail.Location = New System.Drawing.Point(159, 83)
        Me.txtDetail.MaxLength = 50
        Me.txtDetail.Name = "txtDetail"
        Me.txtDetail.Size = New System.Drawing.Size(260, 22)
        Me.txtDetail.TabIndex = 63
        '
        'cboEtabPayeur
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEtabPayeur.Appearance = Appearance3
        Me.cboEtabPayeur.AutoComplete = True
        EditorButton1.Text = "..."
        EditorButton1.Visible = False
        Me.cboEtabPayeur.ButtonsRight.Add(EditorButton1)
        Me.cboEtabPayeur.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboEtabPayeur.HasMRUList = True
        Me.cboEtabPayeur.Location = New System.Drawing.Point(159, 41)
        Me.cboEtabPayeur.MaxDropDownItems = 30
        Me.cboEtabPayeur.MaxLength = 30
        Me.cboEtabPayeur.MaxMRUItems = 3
        Me.cboEtabPayeur.Name = "cboEtabPayeur"
        Me.cboEtabPayeur.Size = New System.Drawing.Size(260, 22)
        Me.cboEtabPayeur.TabIndex = 61
        '
        'cboLieuCompens
        '
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance16.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance16.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLieuCompens.Appearance = Appearance16
        Me.cboLieuCompens.AutoComplete = True
        EditorButton2.Text = "..."
        EditorButton2.Visible = False
        Me.cboLieuCompens.ButtonsRight.Add(EditorButton2)
        Me.cboLieuCompens.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboLieuCompens.HasMRUList = True
        Me.cboLieuCompens.Location = New System.Drawing.Point(159, 62)
        Me.cboLieuCompens.MaxDropDownItems = 30
        Me.cboLieuCompens.MaxLength = 30
        Me.cboLieuCompens.MaxMRUItems = 3
        Me.cboLieuCompens.Name = "cboLieuCompens"
        Me.cboLieuCompens.Size = New System.Drawing.Size(260, 22)
        Me.cboLieuCompens.TabIndex = 62
        '
        'lblTitreDetail
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreDetail.Appearance = Appearance5
        Me.lblTitreDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDetail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDetail.Location = New System.Drawing.Point(11, 87)
        Me.lblTitreDetail.Name = "lblTitreDetail"
        Me.lblTitreDetail.Size = New System.Drawing.Size(142, 16)
        Me.lblTitreDetail.TabIndex = 58
        Me.lblTitreDetail.Text = "Libellé"
        '
        'lblPeriode
        '
        Me.lblPeriode.AutoSize = True
        Me.lblPeriode.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriode.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriode.Location = New System.Drawing.Point(143, 28)
        Me.lblPeriode.Name = "lblPeriode"
        Me.lblPeriode.Size = New System.Drawing.Size(219, 18)
        Me.lblPeriode.TabIndex = 50
        Me.lblPeriode.Text = "Pour la période scolaire "
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(910, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 51
        '
        'lblTitreMoyPaiement
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreMoyPaiement.Appearance = Appearance6
        Me.lblTitreMoyPaiement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMoyPaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMoyPaiement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMoyPaiement.Location = New System.Drawing.Point(618, 69)
        Me.lblTitreMoyPaiement.Name = "lblTitreMoyPaiement"
        Me.lblTitreMoyPaiement.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreMoyPaiement.TabIndex = 58
        Me.lblTitreMoyPaiement.Text = "Mode de paiement"
        '
        'cboMoyPaiement
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance15.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMoyPaiement.Appearance = Appearance15
        EditorButton3.Text = "..."
        EditorButton3.Visible = False
        Me.cboMoyPaiement.ButtonsRight.Add(EditorButton3)
        Me.cboMoyPaiement.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboMoyPaiement.HasMRUList = True
        Me.cboMoyPaiement.Location = New System.Drawing.Point(618, 91)
        Me.cboMoyPaiement.MaxDropDownItems = 30
        Me.cboMoyPaiement.MaxLength = 30
        Me.cboMoyPaiement.MaxMRUItems = 3
        Me.cboMoyPaiement.Name = "cboMoyPaiement"
        Me.cboMoyPaiement.Size = New System.Drawing.Size(177, 22)
        Me.cboMoyPaiement.TabIndex = 59
        '
        'grpCreanceContentieux
        '
        Me.grpCreanceContentieux.BackColor = System.Drawing.Color.Transparent
        Me.grpCreanceContentieux.Controls.Add(Me.UltraPictureBox1)
        Me.grpCreanceContentieux.Controls.Add(Me.lblCreanceContentieux)
        Me.grpCreanceContentieux.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpCreanceContentieux.Location = New System.Drawing.Point(811, 53)
        Me.grpCreanceContentieux.Name = "grpCreanceContentieux"
        Me.grpCreanceContentieux.Size = New System.Drawing.Size(180, 145)
        Me.grpCreanceContentieux.TabIndex = 60
        Me.grpCreanceContentieux.TabStop = False
        '
        'UltraPictureBox1
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance10
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(13, 0)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 54
        '
        'lblCreanceContentieux
        '
        Me.lblCreanceContentieux.BackColor = System.Drawing.Color.Transparent
        Me.lblCreanceContentieux.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreanceContentieux.ForeColor = System.Drawing.Color.Black
        Me.lblCreanceContentieux.Location = New System.Drawing.Point(23, 49)
        Me.lblCreanceContentieux.Name = "lblCreanceContentieux"
        Me.lblCreanceContentieux.Size = New System.Drawing.Size(134, 79)
        Me.lblCreanceContentieux.TabIndex = 52
        Me.lblCreanceContentieux.Text = "Les lignes en rouge indiquent les créances qui sont actuellement au contentieux."
        '
        'frmMultiEncaiss
        '
        Me.ClientSize = New System.Drawing.Size(1000, 584)
        Me.Controls.Add(Me.lblTitreMoyPaiement)
        Me.Controls.Add(Me.cboMoyPaiement)
        Me.Controls.Add(Me.grpCreanceContentieux)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblPeriode)
        Me.Controls.Add(Me.grpInfos)
        Me.Controls.Add(Me.cmdAppliquer)
        Me.Controls.Add(Me.grdCreance)
        Me.Controls.Add(Me.lblTexte)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmMultiEncaiss"
        Me.Text = "Saisie multiple d'encaissements"
        Me.Titre = "Encaiss. Multiples"
        Me.Controls.SetChildIndex(Me.lblTexte, 0)
        Me.Controls.SetChildIndex(Me.grdCreance, 0)
        Me.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.Controls.SetChildIndex(Me.grpInfos, 0)
        Me.Controls.SetChildIndex(Me.lblPeriode, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.grpCreanceContentieux, 0)
        Me.Controls.SetChildIndex(Me.cboMoyPaiement, 0)
        Me.Controls.SetChildIndex(Me.lblTitreMoyPaiement, 0)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfos.ResumeLayout(False)
        Me.grpInfos.PerformLayout()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEtabPayeur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLieuCompens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCreanceContentieux.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents grdCreance As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpInfos As System.Windows.Forms.GroupBox
    Friend WithEvents lblPeriode As System.Windows.Forms.Label
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdAppliquer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtMontant As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblTitreMontant As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdPropager As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreLieuCompens As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEtabPayeur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDetail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboEtabPayeur As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboLieuCompens As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreDetail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMoyPaiement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboMoyPaiement As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents grpCreanceContentieux As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblCreanceContentieux As System.Windows.Forms.Label
    Friend WithEvents optMntCombler As System.Windows.Forms.RadioButton
    Friend WithEvents optMntfixe As System.Windows.Forms.RadioButton
End Class
