Partial Class TS_Encaissement
    Inherits System.Windows.Forms.UserControl

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("LireChq")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_Encaissement))
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtTotalEncaiss = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreTotalEncaiss = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlEncaiss = New System.Windows.Forms.Panel()
        Me.chkToutesLesCreances = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grdSaisieEncaiss = New VELRELIA.ControlsLook.TS_Grid()
        Me.pnlInfoEncaiss = New System.Windows.Forms.Panel()
        Me.BoutonsValide = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.cmdRemplirChq = New Infragistics.Win.Misc.UltraButton()
        Me.txtDetail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtNumChq = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboEtabPayeur = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboLieuCompens = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboTireur = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboMoyPaiement = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblTitreDetail = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreMoyPaiement = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreEtabPayeur = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreNumChq = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreTireur = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreLieuCompens = New Infragistics.Win.Misc.UltraLabel()
        Me.dtDateHeureAction = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.lblTitreDateHeureAction = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdLastEncaiss = New Infragistics.Win.Misc.UltraButton()
        Me.cmdAjouterHote = New Infragistics.Win.Misc.UltraButton()
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.grdLastEncaiss = New VELRELIA.ControlsLook.TS_Grid()
        Me.pnlLastEncaiss = New System.Windows.Forms.Panel()
        Me.cmdAnnulerLastEncaiss = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreTotalArticleAVendre = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTotalArticleAVendre = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        CType(Me.txtTotalEncaiss, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEncaiss.SuspendLayout()
        Me.pnlInfoEncaiss.SuspendLayout()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumChq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEtabPayeur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLieuCompens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTireur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateHeureAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLastEncaiss.SuspendLayout()
        CType(Me.txtTotalArticleAVendre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTotalEncaiss
        '
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance27.ForeColor = System.Drawing.Color.Blue
        Appearance27.ForeColorDisabled = System.Drawing.Color.Blue
        Appearance27.TextHAlignAsString = "Right"
        Me.txtTotalEncaiss.Appearance = Appearance27
        Me.txtTotalEncaiss.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalEncaiss.Enabled = False
        Me.txtTotalEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalEncaiss.Location = New System.Drawing.Point(341, 200)
        Me.txtTotalEncaiss.Name = "txtTotalEncaiss"
        Me.txtTotalEncaiss.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalEncaiss.TabIndex = 0
        '
        'lblTitreTotalEncaiss
        '
        Appearance37.ForeColor = System.Drawing.Color.Black
        Appearance37.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance37.TextHAlignAsString = "Left"
        Appearance37.TextVAlignAsString = "Middle"
        Me.lblTitreTotalEncaiss.Appearance = Appearance37
        Me.lblTitreTotalEncaiss.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalEncaiss.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalEncaiss.Location = New System.Drawing.Point(217, 203)
        Me.lblTitreTotalEncaiss.Name = "lblTitreTotalEncaiss"
        Me.lblTitreTotalEncaiss.Size = New System.Drawing.Size(122, 18)
        Me.lblTitreTotalEncaiss.TabIndex = 0
        Me.lblTitreTotalEncaiss.Text = "Total Encaissement"
        '
        'pnlEncaiss
        '
        Me.pnlEncaiss.Controls.Add(Me.chkToutesLesCreances)
        Me.pnlEncaiss.Controls.Add(Me.grdSaisieEncaiss)
        Me.pnlEncaiss.Controls.Add(Me.lblTitreTotalEncaiss)
        Me.pnlEncaiss.Controls.Add(Me.txtTotalEncaiss)
        Me.pnlEncaiss.Location = New System.Drawing.Point(0, 0)
        Me.pnlEncaiss.Name = "pnlEncaiss"
        Me.pnlEncaiss.Size = New System.Drawing.Size(430, 232)
        Me.pnlEncaiss.TabIndex = 1
        '
        'chkToutesLesCreances
        '
        Me.chkToutesLesCreances.Location = New System.Drawing.Point(3, 201)
        Me.chkToutesLesCreances.Name = "chkToutesLesCreances"
        Me.chkToutesLesCreances.Size = New System.Drawing.Size(208, 20)
        Me.chkToutesLesCreances.TabIndex = 3
        Me.chkToutesLesCreances.Text = "Afficher toutes les créances"
        Me.chkToutesLesCreances.Visible = False
        '
        'grdSaisieEncaiss
        '
        Me.grdSaisieEncaiss.ActiveCell = Nothing
        Me.grdSaisieEncaiss.ActiveRow = Nothing
        Me.grdSaisieEncaiss.AfficheAjoutPanier = False
        Me.grdSaisieEncaiss.AfficheAucuneDonnee = False
        Me.grdSaisieEncaiss.AfficheExpand = False
        Me.grdSaisieEncaiss.AfficheExportExcel = False
        Me.grdSaisieEncaiss.AfficheExportMail = False
        Me.grdSaisieEncaiss.AfficheImprimer = False
        Me.grdSaisieEncaiss.AfficheLigneActive = False
        Me.grdSaisieEncaiss.AfficheNbLigne = False
        Me.grdSaisieEncaiss.AfficheNbSelect = False
        Me.grdSaisieEncaiss.AfficheRecherche = False
        Me.grdSaisieEncaiss.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdSaisieEncaiss.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdSaisieEncaiss.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSaisieEncaiss.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdSaisieEncaiss.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdSaisieEncaiss.ColonneSelect = Nothing
        Me.grdSaisieEncaiss.ColToSearch = Nothing
        Me.grdSaisieEncaiss.ColumnsSortedByValue = Nothing
        Me.grdSaisieEncaiss.CreationFilter = Nothing
        Me.grdSaisieEncaiss.DataErrorCellAppearance = Appearance44
        Me.grdSaisieEncaiss.DataSource = Nothing
        Me.grdSaisieEncaiss.DefaultRowHeight = 0
        Me.grdSaisieEncaiss.ExpandDetail = True
        Me.grdSaisieEncaiss.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdSaisieEncaiss.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdSaisieEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSaisieEncaiss.LigneActive = 0
        Me.grdSaisieEncaiss.Location = New System.Drawing.Point(1, 1)
        Me.grdSaisieEncaiss.MarqueeText = ""
        Me.grdSaisieEncaiss.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edit
        Me.grdSaisieEncaiss.ModeExpand = VELRELIA.ControlsLook.ModeExpand.DoubleClick
        Me.grdSaisieEncaiss.Name = "grdSaisieEncaiss"
        Me.grdSaisieEncaiss.NbSelect = 0
        Me.grdSaisieEncaiss.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdSaisieEncaiss.RowSelectorWidth = 0
        Me.grdSaisieEncaiss.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdSaisieEncaiss.RowSpacingBefore = -1
        Me.grdSaisieEncaiss.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSaisieEncaiss.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSaisieEncaiss.Size = New System.Drawing.Size(429, 186)
        Me.grdSaisieEncaiss.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSaisieEncaiss.TabIndex = 1
        Me.grdSaisieEncaiss.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSaisieEncaiss.Text = "Encaissement"
        Me.grdSaisieEncaiss.ToolTipText = ""
        Me.grdSaisieEncaiss.UnSelectRow = True
        Me.grdSaisieEncaiss.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'pnlInfoEncaiss
        '
        Me.pnlInfoEncaiss.Controls.Add(Me.BoutonsValide)
        Me.pnlInfoEncaiss.Controls.Add(Me.cmdRemplirChq)
        Me.pnlInfoEncaiss.Controls.Add(Me.txtDetail)
        Me.pnlInfoEncaiss.Controls.Add(Me.txtNumChq)
        Me.pnlInfoEncaiss.Controls.Add(Me.cboEtabPayeur)
        Me.pnlInfoEncaiss.Controls.Add(Me.cboLieuCompens)
        Me.pnlInfoEncaiss.Controls.Add(Me.cboTireur)
        Me.pnlInfoEncaiss.Controls.Add(Me.cboMoyPaiement)
        Me.pnlInfoEncaiss.Controls.Add(Me.lblTitreDetail)
        Me.pnlInfoEncaiss.Controls.Add(Me.lblTitreMoyPaiement)
        Me.pnlInfoEncaiss.Controls.Add(Me.lblTitreEtabPayeur)
        Me.pnlInfoEncaiss.Controls.Add(Me.lblTitreNumChq)
        Me.pnlInfoEncaiss.Controls.Add(Me.lblTitreTireur)
        Me.pnlInfoEncaiss.Controls.Add(Me.lblTitreLieuCompens)
        Me.pnlInfoEncaiss.Controls.Add(Me.dtDateHeureAction)
        Me.pnlInfoEncaiss.Controls.Add(Me.lblTitreDateHeureAction)
        Me.pnlInfoEncaiss.Controls.Add(Me.cmdLastEncaiss)
        Me.pnlInfoEncaiss.Enabled = False
        Me.pnlInfoEncaiss.Location = New System.Drawing.Point(464, 0)
        Me.pnlInfoEncaiss.Name = "pnlInfoEncaiss"
        Me.pnlInfoEncaiss.Size = New System.Drawing.Size(410, 181)
        Me.pnlInfoEncaiss.TabIndex = 2
        '
        'BoutonsValide
        '
        Me.BoutonsValide.Ajout = True
        Me.BoutonsValide.AjoutEnabled = True
        Me.BoutonsValide.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsValide.Cancel = False
        Me.BoutonsValide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsValide.Location = New System.Drawing.Point(319, -1)
        Me.BoutonsValide.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edit
        Me.BoutonsValide.Modification = True
        Me.BoutonsValide.ModificationEnabled = True
        Me.BoutonsValide.Name = "BoutonsValide"
        Me.BoutonsValide.Size = New System.Drawing.Size(81, 88)
        Me.BoutonsValide.Suppression = False
        Me.BoutonsValide.SuppressionEnabled = True
        Me.BoutonsValide.TabIndex = 8
        Me.BoutonsValide.TextAjouter = "Ajouter"
        Me.BoutonsValide.TextAnnuler = "Annuler"
        Me.BoutonsValide.TextModifier = "Modifier"
        Me.BoutonsValide.TextSupprimer = "Supprimer"
        Me.BoutonsValide.Visible = False
        '
        'cmdRemplirChq
        '
        Me.cmdRemplirChq.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemplirChq.Location = New System.Drawing.Point(319, 125)
        Me.cmdRemplirChq.Name = "cmdRemplirChq"
        Me.cmdRemplirChq.Size = New System.Drawing.Size(78, 22)
        Me.cmdRemplirChq.TabIndex = 9
        Me.cmdRemplirChq.Text = "Remplir chèque"
        Me.ToolTip.SetUltraToolTip(Me.cmdRemplirChq, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Remplissage du chèque à l'aide du lecteur de chèque.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtDetail
        '
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance42.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance42.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDetail.Appearance = Appearance42
        Me.txtDetail.BackColor = System.Drawing.SystemColors.Window
        Me.txtDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetail.Location = New System.Drawing.Point(143, 125)
        Me.txtDetail.MaxLength = 50
        Me.txtDetail.Name = "txtDetail"
        Me.txtDetail.Size = New System.Drawing.Size(164, 22)
        Me.txtDetail.TabIndex = 7
        Me.ToolTip.SetUltraToolTip(Me.txtDetail, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vous pouvez placer un * en premier caractère pour ne pas afficher cette opération " & _
                "dans la grille des derniers encaissements.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtNumChq
        '
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance39.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance39.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtNumChq.Appearance = Appearance39
        Me.txtNumChq.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.AccessibleDescription = "Parcourrir"
        EditorButton1.AccessibleName = "Parcourrir"
        Appearance43.FontData.Name = "Tahoma"
        Appearance43.FontData.SizeInPoints = 7.0!
        EditorButton1.Appearance = Appearance43
        EditorButton1.ButtonStyle = CType(14, Infragistics.Win.UIElementButtonStyle)
        EditorButton1.Key = "LireChq"
        EditorButton1.Text = "Lire chèque"
        Me.txtNumChq.ButtonsRight.Add(EditorButton1)
        Me.txtNumChq.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumChq.Location = New System.Drawing.Point(143, 44)
        Me.txtNumChq.MaxLength = 50
        Me.txtNumChq.Name = "txtNumChq"
        Me.txtNumChq.Size = New System.Drawing.Size(164, 22)
        Me.txtNumChq.TabIndex = 3
        Me.ToolTip.SetUltraToolTip(Me.txtNumChq, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Information facultative", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cboEtabPayeur
        '
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance40.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance40.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEtabPayeur.Appearance = Appearance40
        Me.cboEtabPayeur.AutoComplete = True
        EditorButton2.Text = "..."
        EditorButton2.Visible = False
        Me.cboEtabPayeur.ButtonsRight.Add(EditorButton2)
        Me.cboEtabPayeur.HasMRUList = True
        Me.cboEtabPayeur.Location = New System.Drawing.Point(143, 65)
        Me.cboEtabPayeur.MaxDropDownItems = 30
        Me.cboEtabPayeur.MaxLength = 30
        Me.cboEtabPayeur.MaxMRUItems = 3
        Me.cboEtabPayeur.Name = "cboEtabPayeur"
        Me.cboEtabPayeur.Size = New System.Drawing.Size(164, 21)
        Me.cboEtabPayeur.TabIndex = 4
        '
        'cboLieuCompens
        '
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance41.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLieuCompens.Appearance = Appearance41
        Me.cboLieuCompens.AutoComplete = True
        EditorButton3.Text = "..."
        EditorButton3.Visible = False
        Me.cboLieuCompens.ButtonsRight.Add(EditorButton3)
        Me.cboLieuCompens.HasMRUList = True
        Me.cboLieuCompens.Location = New System.Drawing.Point(143, 85)
        Me.cboLieuCompens.MaxDropDownItems = 30
        Me.cboLieuCompens.MaxLength = 30
        Me.cboLieuCompens.MaxMRUItems = 3
        Me.cboLieuCompens.Name = "cboLieuCompens"
        Me.cboLieuCompens.Size = New System.Drawing.Size(164, 21)
        Me.cboLieuCompens.TabIndex = 5
        '
        'cboTireur
        '
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance53.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboTireur.Appearance = Appearance53
        Me.cboTireur.Location = New System.Drawing.Point(143, 105)
        Me.cboTireur.MaxLength = 50
        Me.cboTireur.Name = "cboTireur"
        Me.cboTireur.Size = New System.Drawing.Size(164, 21)
        Me.cboTireur.TabIndex = 6
        '
        'cboMoyPaiement
        '
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance38.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance38.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMoyPaiement.Appearance = Appearance38
        EditorButton4.Text = "..."
        EditorButton4.Visible = False
        Me.cboMoyPaiement.ButtonsRight.Add(EditorButton4)
        Me.cboMoyPaiement.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboMoyPaiement.HasMRUList = True
        Me.cboMoyPaiement.Location = New System.Drawing.Point(143, 24)
        Me.cboMoyPaiement.MaxDropDownItems = 30
        Me.cboMoyPaiement.MaxLength = 30
        Me.cboMoyPaiement.MaxMRUItems = 3
        Me.cboMoyPaiement.Name = "cboMoyPaiement"
        Me.cboMoyPaiement.Size = New System.Drawing.Size(164, 21)
        Me.cboMoyPaiement.TabIndex = 2
        '
        'lblTitreDetail
        '
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance20.TextHAlignAsString = "Left"
        Appearance20.TextVAlignAsString = "Middle"
        Me.lblTitreDetail.Appearance = Appearance20
        Me.lblTitreDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDetail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDetail.Location = New System.Drawing.Point(7, 128)
        Me.lblTitreDetail.Name = "lblTitreDetail"
        Me.lblTitreDetail.Size = New System.Drawing.Size(76, 16)
        Me.lblTitreDetail.TabIndex = 0
        Me.lblTitreDetail.Text = "Libellé"
        '
        'lblTitreMoyPaiement
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblTitreMoyPaiement.Appearance = Appearance17
        Me.lblTitreMoyPaiement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMoyPaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMoyPaiement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMoyPaiement.Location = New System.Drawing.Point(7, 26)
        Me.lblTitreMoyPaiement.Name = "lblTitreMoyPaiement"
        Me.lblTitreMoyPaiement.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreMoyPaiement.TabIndex = 0
        Me.lblTitreMoyPaiement.Text = "Mode de paiement"
        '
        'lblTitreEtabPayeur
        '
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance18.TextHAlignAsString = "Left"
        Appearance18.TextVAlignAsString = "Middle"
        Me.lblTitreEtabPayeur.Appearance = Appearance18
        Me.lblTitreEtabPayeur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtabPayeur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtabPayeur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtabPayeur.Location = New System.Drawing.Point(7, 67)
        Me.lblTitreEtabPayeur.Name = "lblTitreEtabPayeur"
        Me.lblTitreEtabPayeur.Size = New System.Drawing.Size(112, 16)
        Me.lblTitreEtabPayeur.TabIndex = 0
        Me.lblTitreEtabPayeur.Text = "Etab. payeur"
        '
        'lblTitreNumChq
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreNumChq.Appearance = Appearance13
        Me.lblTitreNumChq.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNumChq.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNumChq.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNumChq.Location = New System.Drawing.Point(7, 47)
        Me.lblTitreNumChq.Name = "lblTitreNumChq"
        Me.lblTitreNumChq.Size = New System.Drawing.Size(76, 16)
        Me.lblTitreNumChq.TabIndex = 0
        Me.lblTitreNumChq.Text = "N° Chèque"
        '
        'lblTitreTireur
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreTireur.Appearance = Appearance15
        Me.lblTitreTireur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTireur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTireur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTireur.Location = New System.Drawing.Point(7, 107)
        Me.lblTitreTireur.Name = "lblTitreTireur"
        Me.lblTitreTireur.Size = New System.Drawing.Size(112, 16)
        Me.lblTitreTireur.TabIndex = 0
        Me.lblTitreTireur.Text = "Titulaire"
        '
        'lblTitreLieuCompens
        '
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblTitreLieuCompens.Appearance = Appearance16
        Me.lblTitreLieuCompens.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreLieuCompens.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreLieuCompens.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreLieuCompens.Location = New System.Drawing.Point(7, 87)
        Me.lblTitreLieuCompens.Name = "lblTitreLieuCompens"
        Me.lblTitreLieuCompens.Size = New System.Drawing.Size(132, 14)
        Me.lblTitreLieuCompens.TabIndex = 0
        Me.lblTitreLieuCompens.Text = "Lieu de compensation"
        '
        'dtDateHeureAction
        '
        Me.dtDateHeureAction.AllowNull = False
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance34.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance34.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateHeureAction.Appearance = Appearance34
        Me.dtDateHeureAction.BackColor = System.Drawing.SystemColors.Window
        Me.dtDateHeureAction.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.dtDateHeureAction.BorderStyleCalendar = Infragistics.Win.UIElementBorderStyle.InsetSoft
        DateButton1.Caption = "Aujourd'hui"
        Me.dtDateHeureAction.DateButtons.Add(DateButton1)
        Me.dtDateHeureAction.Format = "ddd dd MMM yyyy"
        Me.dtDateHeureAction.Location = New System.Drawing.Point(143, 4)
        Me.dtDateHeureAction.Name = "dtDateHeureAction"
        Me.dtDateHeureAction.NonAutoSizeHeight = 21
        Me.dtDateHeureAction.NullDateLabel = "Une date est obligatoire"
        Me.dtDateHeureAction.Size = New System.Drawing.Size(164, 21)
        Me.dtDateHeureAction.SpinButtonsVisible = True
        Me.dtDateHeureAction.TabIndex = 1
        Me.ToolTip.SetUltraToolTip(Me.dtDateHeureAction, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Date de cet encaissement", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default]))
        Me.dtDateHeureAction.Value = New Date(2005, 12, 30, 0, 0, 0, 0)
        '
        'lblTitreDateHeureAction
        '
        Appearance33.ForeColor = System.Drawing.Color.Black
        Appearance33.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance33.TextHAlignAsString = "Left"
        Appearance33.TextVAlignAsString = "Middle"
        Me.lblTitreDateHeureAction.Appearance = Appearance33
        Me.lblTitreDateHeureAction.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateHeureAction.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateHeureAction.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateHeureAction.Location = New System.Drawing.Point(7, 4)
        Me.lblTitreDateHeureAction.Name = "lblTitreDateHeureAction"
        Me.lblTitreDateHeureAction.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreDateHeureAction.TabIndex = 0
        Me.lblTitreDateHeureAction.Text = "Date"
        '
        'cmdLastEncaiss
        '
        Me.cmdLastEncaiss.Enabled = False
        Me.cmdLastEncaiss.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLastEncaiss.Location = New System.Drawing.Point(319, 155)
        Me.cmdLastEncaiss.Name = "cmdLastEncaiss"
        Me.cmdLastEncaiss.Size = New System.Drawing.Size(78, 22)
        Me.cmdLastEncaiss.TabIndex = 9
        Me.cmdLastEncaiss.Text = "Derniers enc."
        Me.ToolTip.SetUltraToolTip(Me.cmdLastEncaiss, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reprendre les données des derniers encaissements réalisés", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cmdAjouterHote
        '
        Appearance9.Image = resources.GetObject("Appearance9.Image")
        Me.cmdAjouterHote.Appearance = Appearance9
        Me.cmdAjouterHote.Location = New System.Drawing.Point(607, 193)
        Me.cmdAjouterHote.Name = "cmdAjouterHote"
        Me.cmdAjouterHote.Size = New System.Drawing.Size(164, 28)
        Me.cmdAjouterHote.TabIndex = 3
        Me.cmdAjouterHote.Text = "Ajouter un Hôte"
        Me.ToolTip.SetUltraToolTip(Me.cmdAjouterHote, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Permet de faire un encaissement cumulé quand " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "un chèque concerne plusieurs personnes.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default]))
        Me.cmdAjouterHote.Visible = False
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'grdLastEncaiss
        '
        Me.grdLastEncaiss.ActiveCell = Nothing
        Me.grdLastEncaiss.ActiveRow = Nothing
        Me.grdLastEncaiss.AfficheAjoutPanier = False
        Me.grdLastEncaiss.AfficheAucuneDonnee = False
        Me.grdLastEncaiss.AfficheExpand = False
        Me.grdLastEncaiss.AfficheExportExcel = False
        Me.grdLastEncaiss.AfficheExportMail = False
        Me.grdLastEncaiss.AfficheImprimer = False
        Me.grdLastEncaiss.AfficheLigneActive = False
        Me.grdLastEncaiss.AfficheNbLigne = False
        Me.grdLastEncaiss.AfficheNbSelect = False
        Me.grdLastEncaiss.AfficheRecherche = False
        Me.grdLastEncaiss.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdLastEncaiss.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdLastEncaiss.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdLastEncaiss.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdLastEncaiss.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdLastEncaiss.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdLastEncaiss.ColonneSelect = Nothing
        Me.grdLastEncaiss.ColToSearch = Nothing
        Me.grdLastEncaiss.ColumnsSortedByValue = Nothing
        Me.grdLastEncaiss.CreationFilter = Nothing
        Me.grdLastEncaiss.DataErrorCellAppearance = Appearance19
        Me.grdLastEncaiss.DataSource = Nothing
        Me.grdLastEncaiss.DefaultRowHeight = 0
        Me.grdLastEncaiss.ExpandDetail = True
        Me.grdLastEncaiss.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdLastEncaiss.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdLastEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdLastEncaiss.LigneActive = 0
        Me.grdLastEncaiss.Location = New System.Drawing.Point(3, 1)
        Me.grdLastEncaiss.MarqueeText = ""
        Me.grdLastEncaiss.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edit
        Me.grdLastEncaiss.ModeExpand = VELRELIA.ControlsLook.ModeExpand.DoubleClick
        Me.grdLastEncaiss.Name = "grdLastEncaiss"
        Me.grdLastEncaiss.NbSelect = 0
        Me.grdLastEncaiss.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdLastEncaiss.RowSelectorWidth = 0
        Me.grdLastEncaiss.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdLastEncaiss.RowSpacingBefore = -1
        Me.grdLastEncaiss.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdLastEncaiss.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdLastEncaiss.Size = New System.Drawing.Size(410, 147)
        Me.grdLastEncaiss.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdLastEncaiss.TabIndex = 1
        Me.grdLastEncaiss.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdLastEncaiss.ToolTipText = ""
        Me.grdLastEncaiss.UnSelectRow = False
        Me.grdLastEncaiss.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
        '
        'pnlLastEncaiss
        '
        Me.pnlLastEncaiss.Controls.Add(Me.grdLastEncaiss)
        Me.pnlLastEncaiss.Controls.Add(Me.cmdAnnulerLastEncaiss)
        Me.pnlLastEncaiss.Controls.Add(Me.UltraLabel2)
        Me.pnlLastEncaiss.Controls.Add(Me.UltraLabel1)
        Me.pnlLastEncaiss.Location = New System.Drawing.Point(463, 1)
        Me.pnlLastEncaiss.Name = "pnlLastEncaiss"
        Me.pnlLastEncaiss.Size = New System.Drawing.Size(425, 186)
        Me.pnlLastEncaiss.TabIndex = 10
        Me.pnlLastEncaiss.Visible = False
        '
        'cmdAnnulerLastEncaiss
        '
        Me.cmdAnnulerLastEncaiss.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulerLastEncaiss.Location = New System.Drawing.Point(318, 154)
        Me.cmdAnnulerLastEncaiss.Name = "cmdAnnulerLastEncaiss"
        Me.cmdAnnulerLastEncaiss.Size = New System.Drawing.Size(78, 22)
        Me.cmdAnnulerLastEncaiss.TabIndex = 9
        Me.cmdAnnulerLastEncaiss.Text = "Annuler"
        '
        'UltraLabel2
        '
        Appearance6.ForeColor = System.Drawing.Color.MediumBlue
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance6
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(8, 165)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(247, 18)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Suppr. pour ne plus afficher un historique"
        '
        'UltraLabel1
        '
        Appearance5.ForeColor = System.Drawing.Color.MediumBlue
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance5
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(8, 150)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(247, 18)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Double click pour reprendre les données"
        '
        'lblTitreTotalArticleAVendre
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreTotalArticleAVendre.Appearance = Appearance7
        Me.lblTitreTotalArticleAVendre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalArticleAVendre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalArticleAVendre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalArticleAVendre.Location = New System.Drawing.Point(3, 203)
        Me.lblTitreTotalArticleAVendre.Name = "lblTitreTotalArticleAVendre"
        Me.lblTitreTotalArticleAVendre.Size = New System.Drawing.Size(130, 18)
        Me.lblTitreTotalArticleAVendre.TabIndex = 12
        Me.lblTitreTotalArticleAVendre.Text = "Total Vente d'Articles"
        Me.lblTitreTotalArticleAVendre.Visible = False
        '
        'txtTotalArticleAVendre
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.Color.Blue
        Appearance8.ForeColorDisabled = System.Drawing.Color.Blue
        Appearance8.TextHAlignAsString = "Right"
        Me.txtTotalArticleAVendre.Appearance = Appearance8
        Me.txtTotalArticleAVendre.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalArticleAVendre.Enabled = False
        Me.txtTotalArticleAVendre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalArticleAVendre.Location = New System.Drawing.Point(135, 200)
        Me.txtTotalArticleAVendre.Name = "txtTotalArticleAVendre"
        Me.txtTotalArticleAVendre.Size = New System.Drawing.Size(76, 22)
        Me.txtTotalArticleAVendre.TabIndex = 11
        Me.txtTotalArticleAVendre.Visible = False
        '
        'TS_Encaissement
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.pnlLastEncaiss)
        Me.Controls.Add(Me.lblTitreTotalArticleAVendre)
        Me.Controls.Add(Me.txtTotalArticleAVendre)
        Me.Controls.Add(Me.cmdAjouterHote)
        Me.Controls.Add(Me.pnlEncaiss)
        Me.Controls.Add(Me.pnlInfoEncaiss)
        Me.Name = "TS_Encaissement"
        Me.Size = New System.Drawing.Size(885, 232)
        CType(Me.txtTotalEncaiss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEncaiss.ResumeLayout(False)
        Me.pnlEncaiss.PerformLayout()
        Me.pnlInfoEncaiss.ResumeLayout(False)
        Me.pnlInfoEncaiss.PerformLayout()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumChq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEtabPayeur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLieuCompens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTireur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateHeureAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLastEncaiss.ResumeLayout(False)
        CType(Me.txtTotalArticleAVendre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
