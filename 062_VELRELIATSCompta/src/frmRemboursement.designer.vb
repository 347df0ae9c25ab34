Partial Class frmRemboursement
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim uAppearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRemboursement))
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("La validation permet de confirmer le remboursement", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Annule le remboursement en attente sélectionné.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageRemboursement = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpFiltre = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdPropagerMontant = New VELRELIA.ControlsLook.TS_Bouton
        Me.txtDetail = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreDetail = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteAstuce1 = New System.Windows.Forms.Label
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.cboMoyPaiement = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreMoyPaiement = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.txtTotalRemboursement = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotalRemboursement = New Infragistics.Win.Misc.UltraLabel
        Me.cmdExecuter = New VELRELIA.ControlsLook.TS_BoutonExecuter
        Me.lblTitreRemboursement = New Infragistics.Win.Misc.UltraLabel
        Me.grdCompte = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpImprimerHisto = New System.Windows.Forms.GroupBox
        Me.optImprimerHisto = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cmdImprimerHisto = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboEtabHisto = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cmdAppliquerHistorique = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grdCompteHisto = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grdModePaiement = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpCritere = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.grdHoteHisto = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreHistorique = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsSupprimerRemb = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtDetailAttente = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreDetailAttente = New Infragistics.Win.Misc.UltraLabel
        Me.cmdRegenererDiskTG = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdValiderDiskTG = New VELRELIA.ControlsLook.TS_Bouton
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlDiskTGDateComp = New System.Windows.Forms.Panel
        Me.lblDiskTGDateComp = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboEtabDiskTG = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.grdDiskTG = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsSupprimerDiskTG = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabRemboursement = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdImprimerBrouillard = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        Me.tabPageRemboursement.SuspendLayout()
        Me.grpFiltre.SuspendLayout()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalRemboursement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpImprimerHisto.SuspendLayout()
        CType(Me.optImprimerHisto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCritere.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.txtDetailAttente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.pnlDiskTGDateComp.SuspendLayout()
        CType(Me.tabRemboursement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRemboursement.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabRemboursement)
        Me.pnlForm.Size = New System.Drawing.Size(1002, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.tabRemboursement, 0)
        '
        'tabPageRemboursement
        '
        Me.tabPageRemboursement.Controls.Add(Me.cmdImprimerBrouillard)
        Me.tabPageRemboursement.Controls.Add(Me.grpFiltre)
        Me.tabPageRemboursement.Controls.Add(Me.cmdPropagerMontant)
        Me.tabPageRemboursement.Controls.Add(Me.txtDetail)
        Me.tabPageRemboursement.Controls.Add(Me.lblTitreDetail)
        Me.tabPageRemboursement.Controls.Add(Me.GroupBox1)
        Me.tabPageRemboursement.Controls.Add(Me.cmdAppliquer)
        Me.tabPageRemboursement.Controls.Add(Me.cboMoyPaiement)
        Me.tabPageRemboursement.Controls.Add(Me.lblTitreMoyPaiement)
        Me.tabPageRemboursement.Controls.Add(Me.cboEtab)
        Me.tabPageRemboursement.Controls.Add(Me.grdHote)
        Me.tabPageRemboursement.Controls.Add(Me.txtTotalRemboursement)
        Me.tabPageRemboursement.Controls.Add(Me.lblTitreTotalRemboursement)
        Me.tabPageRemboursement.Controls.Add(Me.cmdExecuter)
        Me.tabPageRemboursement.Controls.Add(Me.lblTitreRemboursement)
        Me.tabPageRemboursement.Controls.Add(Me.grdCompte)
        Me.tabPageRemboursement.Location = New System.Drawing.Point(2, 34)
        Me.tabPageRemboursement.Name = "tabPageRemboursement"
        Me.tabPageRemboursement.Size = New System.Drawing.Size(998, 535)
        '
        'grpFiltre
        '
        Me.grpFiltre.Controls.Add(Me.filterHote)
        Me.grpFiltre.Location = New System.Drawing.Point(336, 138)
        Me.grpFiltre.Name = "grpFiltre"
        Me.grpFiltre.Size = New System.Drawing.Size(104, 95)
        Me.grpFiltre.TabIndex = 186
        Me.grpFiltre.TabStop = False
        Me.grpFiltre.Text = "Filtre"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.GESTIMMO
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.DateDebut = New Date(CType(0, Long))
        Me.filterHote.DateFin = New Date(CType(0, Long))
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreBorne = False
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.FiltreHistorique = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(12, 24)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(81, 53)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Automatique
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'cmdPropagerMontant
        '
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.cmdPropagerMontant.Appearance = Appearance7
        Me.cmdPropagerMontant.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerMontant.Enabled = False
        Me.cmdPropagerMontant.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdPropagerMontant.Location = New System.Drawing.Point(903, 315)
        Me.cmdPropagerMontant.Name = "cmdPropagerMontant"
        Me.cmdPropagerMontant.Size = New System.Drawing.Size(78, 41)
        Me.cmdPropagerMontant.TabIndex = 185
        Me.cmdPropagerMontant.Text = "Saisir un montant"
        Me.cmdPropagerMontant.UltraToolTipInfo = Nothing
        '
        'txtDetail
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDetail.Appearance = Appearance1
        Me.txtDetail.BackColor = System.Drawing.SystemColors.Window
        Me.txtDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetail.Location = New System.Drawing.Point(642, 211)
        Me.txtDetail.MaxLength = 50
        Me.txtDetail.Name = "txtDetail"
        Me.txtDetail.Size = New System.Drawing.Size(247, 22)
        Me.txtDetail.TabIndex = 169
        '
        'lblTitreDetail
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreDetail.Appearance = Appearance2
        Me.lblTitreDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDetail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDetail.Location = New System.Drawing.Point(483, 214)
        Me.lblTitreDetail.Name = "lblTitreDetail"
        Me.lblTitreDetail.Size = New System.Drawing.Size(153, 16)
        Me.lblTitreDetail.TabIndex = 168
        Me.lblTitreDetail.Text = "Libellé du remboursement"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.imgInfo)
        Me.GroupBox1.Controls.Add(Me.lblTexteAstuce1)
        Me.GroupBox1.Location = New System.Drawing.Point(451, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(438, 135)
        Me.GroupBox1.TabIndex = 167
        Me.GroupBox1.TabStop = False
        '
        'imgInfo
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = Appearance10
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), Object)
        Me.imgInfo.Location = New System.Drawing.Point(8, 0)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(24, 24)
        Me.imgInfo.TabIndex = 0
        '
        'lblTexteAstuce1
        '
        Me.lblTexteAstuce1.Location = New System.Drawing.Point(26, 23)
        Me.lblTexteAstuce1.Name = "lblTexteAstuce1"
        Me.lblTexteAstuce1.Size = New System.Drawing.Size(409, 105)
        Me.lblTexteAstuce1.TabIndex = 0
        Me.lblTexteAstuce1.Text = resources.GetString("lblTexteAstuce1.Text")
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(5, 232)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 3
        '
        'cboMoyPaiement
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMoyPaiement.Appearance = Appearance11
        EditorButton1.Text = "..."
        EditorButton1.Visible = False
        Me.cboMoyPaiement.ButtonsRight.Add(EditorButton1)
        Me.cboMoyPaiement.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboMoyPaiement.Location = New System.Drawing.Point(642, 190)
        Me.cboMoyPaiement.MaxLength = 30
        Me.cboMoyPaiement.Name = "cboMoyPaiement"
        Me.cboMoyPaiement.Size = New System.Drawing.Size(247, 22)
        Me.cboMoyPaiement.TabIndex = 4
        '
        'lblTitreMoyPaiement
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreMoyPaiement.Appearance = Appearance12
        Me.lblTitreMoyPaiement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMoyPaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMoyPaiement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMoyPaiement.Location = New System.Drawing.Point(483, 193)
        Me.lblTitreMoyPaiement.Name = "lblTitreMoyPaiement"
        Me.lblTitreMoyPaiement.Size = New System.Drawing.Size(153, 16)
        Me.lblTitreMoyPaiement.TabIndex = 0
        Me.lblTitreMoyPaiement.Text = "Mode de remboursement"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(189, 16)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(251, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAjoutPanier = False
        Me.grdHote.AfficheAucuneDonnee = True
        Me.grdHote.AfficheExpand = True
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = False
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BackColor = System.Drawing.SystemColors.Control
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance3
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHote.ForceMultiSelect = True
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(6, 239)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Saisie
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Etendu
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHote.Size = New System.Drawing.Size(883, 285)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 5
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'txtTotalRemboursement
        '
        Appearance21.BackColor = System.Drawing.Color.White
        Appearance21.BackColorDisabled = System.Drawing.Color.White
        Appearance21.ForeColor = System.Drawing.Color.Black
        Appearance21.ForeColorDisabled = System.Drawing.Color.Black
        Appearance21.TextHAlignAsString = "Right"
        Me.txtTotalRemboursement.Appearance = Appearance21
        Me.txtTotalRemboursement.BackColor = System.Drawing.Color.White
        Me.txtTotalRemboursement.Enabled = False
        Me.txtTotalRemboursement.Location = New System.Drawing.Point(900, 502)
        Me.txtTotalRemboursement.Name = "txtTotalRemboursement"
        Me.txtTotalRemboursement.ReadOnly = True
        Me.txtTotalRemboursement.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalRemboursement.TabIndex = 0
        Me.txtTotalRemboursement.Text = "0"
        '
        'lblTitreTotalRemboursement
        '
        Appearance18.BackColor = System.Drawing.Color.Transparent
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Appearance18.TextHAlignAsString = "Left"
        Appearance18.TextVAlignAsString = "Middle"
        Me.lblTitreTotalRemboursement.Appearance = Appearance18
        Me.lblTitreTotalRemboursement.BackColorInternal = System.Drawing.SystemColors.Control
        Me.lblTitreTotalRemboursement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalRemboursement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalRemboursement.Location = New System.Drawing.Point(900, 470)
        Me.lblTitreTotalRemboursement.Name = "lblTitreTotalRemboursement"
        Me.lblTitreTotalRemboursement.Size = New System.Drawing.Size(87, 26)
        Me.lblTitreTotalRemboursement.TabIndex = 0
        Me.lblTitreTotalRemboursement.Text = "Total à rembourser"
        '
        'cmdExecuter
        '
        Me.cmdExecuter.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuter.Enabled = False
        Me.cmdExecuter.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExecuter.Location = New System.Drawing.Point(903, 234)
        Me.cmdExecuter.Name = "cmdExecuter"
        Me.cmdExecuter.Size = New System.Drawing.Size(78, 32)
        Me.cmdExecuter.TabIndex = 6
        '
        'lblTitreRemboursement
        '
        Me.lblTitreRemboursement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRemboursement.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreRemboursement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRemboursement.Location = New System.Drawing.Point(9, 15)
        Me.lblTitreRemboursement.Name = "lblTitreRemboursement"
        Me.lblTitreRemboursement.Size = New System.Drawing.Size(224, 24)
        Me.lblTitreRemboursement.TabIndex = 0
        Me.lblTitreRemboursement.Text = "Remboursements"
        '
        'grdCompte
        '
        Me.grdCompte.AfficheAjoutPanier = False
        Me.grdCompte.AfficheExpand = False
        Me.grdCompte.AfficheExportExcel = False
        Me.grdCompte.AfficheNbLigne = True
        Me.grdCompte.AfficheNbSelect = True
        Me.grdCompte.AfficheRecherche = False
        Me.grdCompte.Appli = VELRELIA.Global.Appli.COMPTA
        Me.grdCompte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompte.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompte.CheckBoxOnColumnHeaderGrid = False
        Me.grdCompte.DataSource = Nothing
        Me.grdCompte.Etab = 0
        Me.grdCompte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance22.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance22.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.FontData.Name = "Tahoma"
        Appearance22.FontData.SizeInPoints = 8.0!
        Appearance22.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance22.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdCompte.HeaderAppearance = Appearance22
        Me.grdCompte.HeaderFontData = Appearance22.FontData
        Me.grdCompte.Location = New System.Drawing.Point(6, 50)
        Me.grdCompte.MarqueeText = ""
        Me.grdCompte.Name = "grdCompte"
        Me.grdCompte.Size = New System.Drawing.Size(319, 183)
        Me.grdCompte.TabIndex = 2
        Me.grdCompte.TextGrid = "Comptes à rembourser"
        Me.grdCompte.Valeur = ""
        Me.grdCompte.ValeurArray = CType(resources.GetObject("grdCompte.ValeurArray"), System.Collections.ArrayList)
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.grpImprimerHisto)
        Me.tabPageHistorique.Controls.Add(Me.cboEtabHisto)
        Me.tabPageHistorique.Controls.Add(Me.cmdAppliquerHistorique)
        Me.tabPageHistorique.Controls.Add(Me.grdCompteHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdModePaiement)
        Me.tabPageHistorique.Controls.Add(Me.grpCritere)
        Me.tabPageHistorique.Controls.Add(Me.grdHoteHisto)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHistorique)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsSupprimerRemb)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(998, 535)
        '
        'grpImprimerHisto
        '
        Me.grpImprimerHisto.Controls.Add(Me.optImprimerHisto)
        Me.grpImprimerHisto.Controls.Add(Me.cmdImprimerHisto)
        Me.grpImprimerHisto.Location = New System.Drawing.Point(868, 17)
        Me.grpImprimerHisto.Name = "grpImprimerHisto"
        Me.grpImprimerHisto.Size = New System.Drawing.Size(118, 118)
        Me.grpImprimerHisto.TabIndex = 181
        Me.grpImprimerHisto.TabStop = False
        Me.grpImprimerHisto.Text = "Edition"
        '
        'optImprimerHisto
        '
        Me.optImprimerHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optImprimerHisto.CheckedIndex = 0
        ValueListItem1.DataValue = "Recu"
        ValueListItem1.DisplayText = "Reçu"
        ValueListItem2.DataValue = "Recap"
        ValueListItem2.DisplayText = "Liste détaillée"
        Me.optImprimerHisto.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optImprimerHisto.ItemSpacingVertical = 10
        Me.optImprimerHisto.Location = New System.Drawing.Point(10, 19)
        Me.optImprimerHisto.Name = "optImprimerHisto"
        Me.optImprimerHisto.Size = New System.Drawing.Size(98, 50)
        Me.optImprimerHisto.TabIndex = 180
        Me.optImprimerHisto.Text = "Reçu"
        '
        'cmdImprimerHisto
        '
        Me.cmdImprimerHisto.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdImprimerHisto.Location = New System.Drawing.Point(20, 74)
        Me.cmdImprimerHisto.Name = "cmdImprimerHisto"
        Me.cmdImprimerHisto.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimerHisto.TabIndex = 5
        '
        'cboEtabHisto
        '
        Me.cboEtabHisto.ActiveRow = Nothing
        Me.cboEtabHisto.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabHisto.ConfigCommune = False
        Me.cboEtabHisto.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabHisto.Location = New System.Drawing.Point(350, 11)
        Me.cboEtabHisto.Name = "cboEtabHisto"
        Me.cboEtabHisto.SelectedRow = Nothing
        Me.cboEtabHisto.Size = New System.Drawing.Size(370, 23)
        Me.cboEtabHisto.TabIndex = 172
        Me.cboEtabHisto.ToujoursVisible = False
        Me.cboEtabHisto.Value = Nothing
        '
        'cmdAppliquerHistorique
        '
        Me.cmdAppliquerHistorique.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerHistorique.Location = New System.Drawing.Point(5, 171)
        Me.cmdAppliquerHistorique.Name = "cmdAppliquerHistorique"
        Me.cmdAppliquerHistorique.SetText = "Visualiser"
        Me.cmdAppliquerHistorique.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquerHistorique.TabIndex = 4
        '
        'grdCompteHisto
        '
        Me.grdCompteHisto.AfficheAjoutPanier = False
        Me.grdCompteHisto.AfficheExpand = False
        Me.grdCompteHisto.AfficheExportExcel = False
        Me.grdCompteHisto.AfficheNbLigne = False
        Me.grdCompteHisto.AfficheNbSelect = False
        Me.grdCompteHisto.AfficheRecherche = False
        Me.grdCompteHisto.Appli = VELRELIA.Global.Appli.COMPTA
        Me.grdCompteHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompteHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompteHisto.CheckBoxOnColumnHeaderGrid = False
        Me.grdCompteHisto.DataSource = Nothing
        Me.grdCompteHisto.Etab = 0
        Me.grdCompteHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        uAppearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        uAppearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        uAppearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        uAppearance12.FontData.Name = "Tahoma"
        uAppearance12.FontData.SizeInPoints = 8.0!
        uAppearance12.ForeColor = System.Drawing.Color.WhiteSmoke
        uAppearance12.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdCompteHisto.HeaderAppearance = uAppearance12
        Me.grdCompteHisto.HeaderFontData = uAppearance12.FontData
        Me.grdCompteHisto.Location = New System.Drawing.Point(461, 48)
        Me.grdCompteHisto.MarqueeText = ""
        Me.grdCompteHisto.Name = "grdCompteHisto"
        Me.grdCompteHisto.Size = New System.Drawing.Size(352, 119)
        Me.grdCompteHisto.TabIndex = 3
        Me.grdCompteHisto.TextGrid = "Comptes remboursés"
        Me.grdCompteHisto.Valeur = ""
        Me.grdCompteHisto.ValeurArray = CType(resources.GetObject("grdCompteHisto.ValeurArray"), System.Collections.ArrayList)
        '
        'grdModePaiement
        '
        Me.grdModePaiement.AfficheAjoutPanier = False
        Me.grdModePaiement.AfficheExpand = False
        Me.grdModePaiement.AfficheExportExcel = False
        Me.grdModePaiement.AfficheNbLigne = False
        Me.grdModePaiement.AfficheNbSelect = False
        Me.grdModePaiement.AfficheRecherche = False
        Me.grdModePaiement.Appli = VELRELIA.Global.Appli.COMPTA
        Me.grdModePaiement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdModePaiement.BackColor = System.Drawing.SystemColors.Control
        Me.grdModePaiement.CheckBoxOnColumnHeaderGrid = False
        Me.grdModePaiement.DataSource = Nothing
        Me.grdModePaiement.Etab = 0
        Me.grdModePaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance13.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.FontData.Name = "Tahoma"
        Appearance13.FontData.SizeInPoints = 8.0!
        Appearance13.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance13.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdModePaiement.HeaderAppearance = Appearance13
        Me.grdModePaiement.HeaderFontData = Appearance13.FontData
        Me.grdModePaiement.Location = New System.Drawing.Point(206, 48)
        Me.grdModePaiement.MarqueeText = ""
        Me.grdModePaiement.Name = "grdModePaiement"
        Me.grdModePaiement.Size = New System.Drawing.Size(239, 119)
        Me.grdModePaiement.TabIndex = 2
        Me.grdModePaiement.TextGrid = ""
        Me.grdModePaiement.Valeur = ""
        Me.grdModePaiement.ValeurArray = CType(resources.GetObject("grdModePaiement.ValeurArray"), System.Collections.ArrayList)
        '
        'grpCritere
        '
        Me.grpCritere.BackColor = System.Drawing.Color.Transparent
        Me.grpCritere.Controls.Add(Me.tsPeriode)
        Me.grpCritere.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCritere.Location = New System.Drawing.Point(6, 39)
        Me.grpCritere.Name = "grpCritere"
        Me.grpCritere.Size = New System.Drawing.Size(184, 128)
        Me.grpCritere.TabIndex = 1
        Me.grpCritere.TabStop = False
        Me.grpCritere.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(17, 32)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Automatique
        Me.tsPeriode.TabIndex = 1
        '
        'grdHoteHisto
        '
        Me.grdHoteHisto.ActiveCell = Nothing
        Me.grdHoteHisto.ActiveRow = Nothing
        Me.grdHoteHisto.AfficheAjoutPanier = False
        Me.grdHoteHisto.AfficheAucuneDonnee = True
        Me.grdHoteHisto.AfficheExpand = False
        Me.grdHoteHisto.AfficheExportExcel = True
        Me.grdHoteHisto.AfficheExportMail = False
        Me.grdHoteHisto.AfficheImprimer = False
        Me.grdHoteHisto.AfficheLigneActive = False
        Me.grdHoteHisto.AfficheNbLigne = True
        Me.grdHoteHisto.AfficheNbSelect = False
        Me.grdHoteHisto.AfficheRecherche = True
        Me.grdHoteHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHoteHisto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHoteHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdHoteHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHoteHisto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHoteHisto.ColonneSelect = Nothing
        Me.grdHoteHisto.ColToSearch = Nothing
        Me.grdHoteHisto.ColumnsSortedByValue = CType(resources.GetObject("grdHoteHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteHisto.CreationFilter = Nothing
        Me.grdHoteHisto.DataErrorCellAppearance = Appearance14
        Me.grdHoteHisto.DataSource = Nothing
        Me.grdHoteHisto.DefaultRowHeight = -1
        Me.grdHoteHisto.ExpandDetail = True
        Me.grdHoteHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHoteHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHoteHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHoteHisto.LigneActive = 0
        Me.grdHoteHisto.Location = New System.Drawing.Point(6, 179)
        Me.grdHoteHisto.MarqueeText = ""
        Me.grdHoteHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdHoteHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Etendu
        Me.grdHoteHisto.Name = "grdHoteHisto"
        Me.grdHoteHisto.NbSelect = 0
        Me.grdHoteHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteHisto.RowSelectorWidth = 0
        Me.grdHoteHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHoteHisto.RowSpacingBefore = -1
        Me.grdHoteHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteHisto.Size = New System.Drawing.Size(980, 346)
        Me.grdHoteHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteHisto.TabIndex = 6
        Me.grdHoteHisto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteHisto.ToolTipText = ""
        Me.grdHoteHisto.UnSelectRow = True
        Me.grdHoteHisto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreHistorique
        '
        Me.lblTitreHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreHistorique.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHistorique.Location = New System.Drawing.Point(10, 9)
        Me.lblTitreHistorique.Name = "lblTitreHistorique"
        Me.lblTitreHistorique.Size = New System.Drawing.Size(348, 24)
        Me.lblTitreHistorique.TabIndex = 0
        Me.lblTitreHistorique.Text = "Historique des remboursements"
        '
        'BoutonsSupprimerRemb
        '
        Me.BoutonsSupprimerRemb.Ajout = False
        Me.BoutonsSupprimerRemb.AjoutEnabled = True
        Me.BoutonsSupprimerRemb.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsSupprimerRemb.Cancel = False
        Me.BoutonsSupprimerRemb.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSupprimerRemb.Location = New System.Drawing.Point(888, 136)
        Me.BoutonsSupprimerRemb.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsSupprimerRemb.Modification = False
        Me.BoutonsSupprimerRemb.ModificationEnabled = True
        Me.BoutonsSupprimerRemb.Name = "BoutonsSupprimerRemb"
        Me.BoutonsSupprimerRemb.Size = New System.Drawing.Size(77, 39)
        Me.BoutonsSupprimerRemb.Suppression = True
        Me.BoutonsSupprimerRemb.SuppressionEnabled = True
        Me.BoutonsSupprimerRemb.TabIndex = 171
        Me.BoutonsSupprimerRemb.TextAjouter = "Ajouter"
        Me.BoutonsSupprimerRemb.TextAnnuler = "Annuler"
        Me.BoutonsSupprimerRemb.TextModifier = "Modifier"
        Me.BoutonsSupprimerRemb.TextSupprimer = "Supprimer"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.txtDetailAttente)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTitreDetailAttente)
        Me.UltraTabPageControl1.Controls.Add(Me.cmdRegenererDiskTG)
        Me.UltraTabPageControl1.Controls.Add(Me.cmdValiderDiskTG)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlDiskTGDateComp)
        Me.UltraTabPageControl1.Controls.Add(Me.cboEtabDiskTG)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl1.Controls.Add(Me.grdDiskTG)
        Me.UltraTabPageControl1.Controls.Add(Me.BoutonsSupprimerDiskTG)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(998, 535)
        '
        'txtDetailAttente
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDetailAttente.Appearance = Appearance4
        Me.txtDetailAttente.BackColor = System.Drawing.SystemColors.Window
        Me.txtDetailAttente.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetailAttente.Location = New System.Drawing.Point(643, 128)
        Me.txtDetailAttente.MaxLength = 50
        Me.txtDetailAttente.Name = "txtDetailAttente"
        Me.txtDetailAttente.Size = New System.Drawing.Size(251, 22)
        Me.txtDetailAttente.TabIndex = 187
        '
        'lblTitreDetailAttente
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreDetailAttente.Appearance = Appearance5
        Me.lblTitreDetailAttente.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDetailAttente.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDetailAttente.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDetailAttente.Location = New System.Drawing.Point(484, 131)
        Me.lblTitreDetailAttente.Name = "lblTitreDetailAttente"
        Me.lblTitreDetailAttente.Size = New System.Drawing.Size(153, 16)
        Me.lblTitreDetailAttente.TabIndex = 186
        Me.lblTitreDetailAttente.Text = "Libellé du remboursement"
        '
        'cmdRegenererDiskTG
        '
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        Me.cmdRegenererDiskTG.Appearance = Appearance19
        Me.cmdRegenererDiskTG.BackColor = System.Drawing.Color.Transparent
        Me.cmdRegenererDiskTG.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdRegenererDiskTG.Location = New System.Drawing.Point(678, 46)
        Me.cmdRegenererDiskTG.Name = "cmdRegenererDiskTG"
        Me.cmdRegenererDiskTG.Size = New System.Drawing.Size(216, 41)
        Me.cmdRegenererDiskTG.TabIndex = 185
        Me.cmdRegenererDiskTG.Text = "Regénérer le fichier Trésor"
        Me.cmdRegenererDiskTG.UltraToolTipInfo = Nothing
        '
        'cmdValiderDiskTG
        '
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        Me.cmdValiderDiskTG.Appearance = Appearance20
        Me.cmdValiderDiskTG.BackColor = System.Drawing.Color.Transparent
        Me.cmdValiderDiskTG.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdValiderDiskTG.Location = New System.Drawing.Point(910, 149)
        Me.cmdValiderDiskTG.Name = "cmdValiderDiskTG"
        Me.cmdValiderDiskTG.Size = New System.Drawing.Size(77, 34)
        Me.cmdValiderDiskTG.TabIndex = 184
        Me.cmdValiderDiskTG.Text = "Valider"
        UltraToolTipInfo2.ToolTipText = "La validation permet de confirmer le remboursement"
        Me.ToolTip.SetUltraToolTip(Me.cmdValiderDiskTG, UltraToolTipInfo2)
        Me.cmdValiderDiskTG.UltraToolTipInfo = Nothing
        '
        'UltraPictureBox1
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance8
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(15, 41)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(25, 26)
        Me.UltraPictureBox1.TabIndex = 173
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(6, 52)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(389, 98)
        Me.UltraGroupBox1.TabIndex = 172
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(359, 57)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'pnlDiskTGDateComp
        '
        Me.pnlDiskTGDateComp.Controls.Add(Me.lblDiskTGDateComp)
        Me.pnlDiskTGDateComp.Controls.Add(Me.Label1)
        Me.pnlDiskTGDateComp.Location = New System.Drawing.Point(672, 93)
        Me.pnlDiskTGDateComp.Name = "pnlDiskTGDateComp"
        Me.pnlDiskTGDateComp.Size = New System.Drawing.Size(222, 29)
        Me.pnlDiskTGDateComp.TabIndex = 171
        '
        'lblDiskTGDateComp
        '
        Me.lblDiskTGDateComp.BackColor = System.Drawing.Color.Transparent
        Me.lblDiskTGDateComp.Location = New System.Drawing.Point(143, 10)
        Me.lblDiskTGDateComp.Name = "lblDiskTGDateComp"
        Me.lblDiskTGDateComp.Size = New System.Drawing.Size(78, 17)
        Me.lblDiskTGDateComp.TabIndex = 0
        Me.lblDiskTGDateComp.Text = "13/03/2007"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date de compensation :"
        '
        'cboEtabDiskTG
        '
        Me.cboEtabDiskTG.ActiveRow = Nothing
        Me.cboEtabDiskTG.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabDiskTG.ConfigCommune = False
        Me.cboEtabDiskTG.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabDiskTG.Location = New System.Drawing.Point(426, 11)
        Me.cboEtabDiskTG.Name = "cboEtabDiskTG"
        Me.cboEtabDiskTG.SelectedRow = Nothing
        Me.cboEtabDiskTG.Size = New System.Drawing.Size(339, 23)
        Me.cboEtabDiskTG.TabIndex = 9
        Me.cboEtabDiskTG.ToujoursVisible = False
        Me.cboEtabDiskTG.Value = Nothing
        '
        'UltraLabel1
        '
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(10, 10)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(443, 24)
        Me.UltraLabel1.TabIndex = 8
        Me.UltraLabel1.Text = "Remboursements en attente de validation"
        '
        'grdDiskTG
        '
        Me.grdDiskTG.ActiveCell = Nothing
        Me.grdDiskTG.ActiveRow = Nothing
        Me.grdDiskTG.AfficheAjoutPanier = False
        Me.grdDiskTG.AfficheAucuneDonnee = True
        Me.grdDiskTG.AfficheExpand = True
        Me.grdDiskTG.AfficheExportExcel = True
        Me.grdDiskTG.AfficheExportMail = False
        Me.grdDiskTG.AfficheImprimer = True
        Me.grdDiskTG.AfficheLigneActive = False
        Me.grdDiskTG.AfficheNbLigne = True
        Me.grdDiskTG.AfficheNbSelect = False
        Me.grdDiskTG.AfficheRecherche = True
        Me.grdDiskTG.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdDiskTG.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdDiskTG.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdDiskTG.BackColor = System.Drawing.SystemColors.Control
        Me.grdDiskTG.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdDiskTG.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdDiskTG.ColonneSelect = Nothing
        Me.grdDiskTG.ColToSearch = Nothing
        Me.grdDiskTG.ColumnsSortedByValue = CType(resources.GetObject("grdDiskTG.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdDiskTG.CreationFilter = Nothing
        Me.grdDiskTG.DataErrorCellAppearance = Appearance9
        Me.grdDiskTG.DataSource = Nothing
        Me.grdDiskTG.DefaultRowHeight = -1
        Me.grdDiskTG.ExpandDetail = True
        Me.grdDiskTG.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdDiskTG.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdDiskTG.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDiskTG.LigneActive = 0
        Me.grdDiskTG.Location = New System.Drawing.Point(6, 156)
        Me.grdDiskTG.MarqueeText = ""
        Me.grdDiskTG.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdDiskTG.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Etendu
        Me.grdDiskTG.Name = "grdDiskTG"
        Me.grdDiskTG.NbSelect = 0
        Me.grdDiskTG.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdDiskTG.RowSelectorWidth = 0
        Me.grdDiskTG.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdDiskTG.RowSpacingBefore = -1
        Me.grdDiskTG.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdDiskTG.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdDiskTG.Size = New System.Drawing.Size(888, 369)
        Me.grdDiskTG.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdDiskTG.TabIndex = 7
        Me.grdDiskTG.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdDiskTG.Text = "Remboursements en attente"
        Me.grdDiskTG.ToolTipText = ""
        Me.grdDiskTG.UnSelectRow = False
        Me.grdDiskTG.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsSupprimerDiskTG
        '
        Me.BoutonsSupprimerDiskTG.Ajout = False
        Me.BoutonsSupprimerDiskTG.AjoutEnabled = True
        Me.BoutonsSupprimerDiskTG.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsSupprimerDiskTG.Cancel = False
        Me.BoutonsSupprimerDiskTG.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSupprimerDiskTG.Location = New System.Drawing.Point(910, 191)
        Me.BoutonsSupprimerDiskTG.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsSupprimerDiskTG.Modification = False
        Me.BoutonsSupprimerDiskTG.ModificationEnabled = True
        Me.BoutonsSupprimerDiskTG.Name = "BoutonsSupprimerDiskTG"
        Me.BoutonsSupprimerDiskTG.Size = New System.Drawing.Size(77, 50)
        Me.BoutonsSupprimerDiskTG.Suppression = True
        Me.BoutonsSupprimerDiskTG.SuppressionEnabled = True
        Me.BoutonsSupprimerDiskTG.TabIndex = 170
        Me.BoutonsSupprimerDiskTG.TextAjouter = "Ajouter"
        Me.BoutonsSupprimerDiskTG.TextAnnuler = "Annuler"
        Me.BoutonsSupprimerDiskTG.TextModifier = "Modifier"
        Me.BoutonsSupprimerDiskTG.TextSupprimer = "Supprimer"
        UltraToolTipInfo1.ToolTipText = "Annule le remboursement en attente sélectionné."
        Me.ToolTip.SetUltraToolTip(Me.BoutonsSupprimerDiskTG, UltraToolTipInfo1)
        '
        'tabRemboursement
        '
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabRemboursement.Appearance = Appearance6
        Me.tabRemboursement.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabRemboursement.ClientAreaAppearance = Appearance17
        Me.tabRemboursement.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabRemboursement.Controls.Add(Me.tabPageHistorique)
        Me.tabRemboursement.Controls.Add(Me.tabPageRemboursement)
        Me.tabRemboursement.Controls.Add(Me.UltraTabPageControl1)
        Me.tabRemboursement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabRemboursement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabRemboursement.Location = New System.Drawing.Point(0, 0)
        Me.tabRemboursement.MinTabWidth = 180
        Me.tabRemboursement.Name = "tabRemboursement"
        Appearance16.BackColor = System.Drawing.Color.White
        Appearance16.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance16.FontData.BoldAsString = "True"
        Appearance16.FontData.Name = "Trebuchet MS"
        Appearance16.FontData.SizeInPoints = 10.0!
        Me.tabRemboursement.SelectedTabAppearance = Appearance16
        Me.tabRemboursement.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabRemboursement.Size = New System.Drawing.Size(1002, 571)
        Me.tabRemboursement.TabIndex = 1
        UltraTab1.Key = "Remboursement"
        UltraTab1.TabPage = Me.tabPageRemboursement
        UltraTab1.Text = "Remboursements"
        UltraTab2.Key = "Historique"
        UltraTab2.TabPage = Me.tabPageHistorique
        UltraTab2.Text = "Historique"
        UltraTab3.Key = "DiskTG"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Remboursements en attente"
        Me.tabRemboursement.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabRemboursement.TabSize = New System.Drawing.Size(0, 30)
        Me.tabRemboursement.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(998, 535)
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 3000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 300
        '
        'cmdImprimerBrouillard
        '
        Appearance15.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdImprimerBrouillard.Appearance = Appearance15
        Me.cmdImprimerBrouillard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimerBrouillard.Location = New System.Drawing.Point(902, 367)
        Me.cmdImprimerBrouillard.Name = "cmdImprimerBrouillard"
        Me.cmdImprimerBrouillard.Size = New System.Drawing.Size(79, 35)
        Me.cmdImprimerBrouillard.TabIndex = 187
        Me.cmdImprimerBrouillard.Text = "Imprimer Brouillard"
        '
        'frmRemboursement
        '
        Me.ClientSize = New System.Drawing.Size(1010, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1010, 600)
        Me.Name = "frmRemboursement"
        Me.Text = "Remboursements"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageRemboursement.ResumeLayout(False)
        Me.tabPageRemboursement.PerformLayout()
        Me.grpFiltre.ResumeLayout(False)
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalRemboursement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageHistorique.ResumeLayout(False)
        Me.grpImprimerHisto.ResumeLayout(False)
        CType(Me.optImprimerHisto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCritere.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.txtDetailAttente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.pnlDiskTGDateComp.ResumeLayout(False)
        Me.pnlDiskTGDateComp.PerformLayout()
        CType(Me.tabRemboursement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRemboursement.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
