Partial Class frmPaiementSepare
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche les Hôtes de l'Établissement sélectionné.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche les Hôtes de l'Établissement sélectionné.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPaiementSepare))
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("La validation permet de confirmer le PaiementSepare" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "et de mettre à jour les soldes des comptes.", Infragistics.Win.ToolTipImage.[Default], "Validation du Rembourssement", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Annule une sélection de  PaiementSepare en attente.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche les Hôtes de l'Établissement sélectionné.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tabPagePaiementSepare = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpFiltre = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdPropagerMontant = New VELRELIA.ControlsLook.TS_Bouton
        Me.lblTitrePeriode = New Infragistics.Win.Misc.UltraLabel
        Me.cboPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteAstuce1 = New System.Windows.Forms.Label
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.cboMoyPaiement = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreMoyPaiement = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.txtTotalPaiementSepare = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotalPaiementSepare = New Infragistics.Win.Misc.UltraLabel
        Me.cmdExecuter = New VELRELIA.ControlsLook.TS_BoutonExecuter
        Me.lblTitrePaiementSepare = New Infragistics.Win.Misc.UltraLabel
        Me.grdSource = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cboPeriodeHisto = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.lblTitrePeriodeHisto = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtabHisto = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cmdAppliquerHistorique = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grdSourceHisto = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grdModePaiement = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpCritere = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.cmdImprimerHisto = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdHoteHisto = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreHistorique = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsSupprimerPaiementSepare = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPagePaiementSepareAttente = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdValiderDiskTG = New System.Windows.Forms.Button
        Me.pnlDiskTGDateComp = New System.Windows.Forms.Panel
        Me.lblDiskTGDateComp = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdRegenererDiskTG = New System.Windows.Forms.Button
        Me.cboEtabDiskTG = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.grdDiskTG = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsSupprimerDiskTG = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tapPageTropPayeSeparement = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteAstuceTropPayeSeparement = New System.Windows.Forms.Label
        Me.cmdCorriger = New VELRELIA.ControlsLook.TS_BoutonExecuter
        Me.cmdAppliquerTropPayeSeparement = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.lblTitrePeriodeTropPayeSeparement = New Infragistics.Win.Misc.UltraLabel
        Me.cboPeriodeTropPayeSeparement = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.cboEtabTropPayeSeparement = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitreTropPayeSeparement = New Infragistics.Win.Misc.UltraLabel
        Me.grdTropPayeSeparement = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPaiementSepare = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdImprimerBrouillard = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        Me.tabPagePaiementSepare.SuspendLayout()
        Me.grpFiltre.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalPaiementSepare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpCritere.SuspendLayout()
        Me.tabPagePaiementSepareAttente.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.pnlDiskTGDateComp.SuspendLayout()
        Me.tapPageTropPayeSeparement.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.tabPaiementSepare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPaiementSepare.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabPaiementSepare)
        Me.pnlForm.Size = New System.Drawing.Size(1002, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.tabPaiementSepare, 0)
        '
        'tabPagePaiementSepare
        '
        Me.tabPagePaiementSepare.Controls.Add(Me.cmdImprimerBrouillard)
        Me.tabPagePaiementSepare.Controls.Add(Me.grpFiltre)
        Me.tabPagePaiementSepare.Controls.Add(Me.cmdPropagerMontant)
        Me.tabPagePaiementSepare.Controls.Add(Me.lblTitrePeriode)
        Me.tabPagePaiementSepare.Controls.Add(Me.cboPeriode)
        Me.tabPagePaiementSepare.Controls.Add(Me.GroupBox1)
        Me.tabPagePaiementSepare.Controls.Add(Me.cmdAppliquer)
        Me.tabPagePaiementSepare.Controls.Add(Me.cboMoyPaiement)
        Me.tabPagePaiementSepare.Controls.Add(Me.lblTitreMoyPaiement)
        Me.tabPagePaiementSepare.Controls.Add(Me.cboEtab)
        Me.tabPagePaiementSepare.Controls.Add(Me.grdHote)
        Me.tabPagePaiementSepare.Controls.Add(Me.txtTotalPaiementSepare)
        Me.tabPagePaiementSepare.Controls.Add(Me.lblTitreTotalPaiementSepare)
        Me.tabPagePaiementSepare.Controls.Add(Me.cmdExecuter)
        Me.tabPagePaiementSepare.Controls.Add(Me.lblTitrePaiementSepare)
        Me.tabPagePaiementSepare.Controls.Add(Me.grdSource)
        Me.tabPagePaiementSepare.Location = New System.Drawing.Point(2, 34)
        Me.tabPagePaiementSepare.Name = "tabPagePaiementSepare"
        Me.tabPagePaiementSepare.Size = New System.Drawing.Size(998, 535)
        '
        'grpFiltre
        '
        Me.grpFiltre.Controls.Add(Me.filterHote)
        Me.grpFiltre.Location = New System.Drawing.Point(384, 144)
        Me.grpFiltre.Name = "grpFiltre"
        Me.grpFiltre.Size = New System.Drawing.Size(104, 95)
        Me.grpFiltre.TabIndex = 188
        Me.grpFiltre.TabStop = False
        Me.grpFiltre.Text = "Filtre"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.Compta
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
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Verticale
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
        Me.cmdPropagerMontant.Location = New System.Drawing.Point(908, 315)
        Me.cmdPropagerMontant.Name = "cmdPropagerMontant"
        Me.cmdPropagerMontant.Size = New System.Drawing.Size(78, 41)
        Me.cmdPropagerMontant.TabIndex = 186
        Me.cmdPropagerMontant.Text = "Saisir un montant"
        Me.cmdPropagerMontant.UltraToolTipInfo = Nothing
        '
        'lblTitrePeriode
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitrePeriode.Appearance = Appearance8
        Me.lblTitrePeriode.AutoSize = True
        Me.lblTitrePeriode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitrePeriode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePeriode.Location = New System.Drawing.Point(9, 51)
        Me.lblTitrePeriode.Name = "lblTitrePeriode"
        Me.lblTitrePeriode.Size = New System.Drawing.Size(141, 15)
        Me.lblTitrePeriode.TabIndex = 169
        Me.lblTitrePeriode.Text = "Période scolaire à payer"
        '
        'cboPeriode
        '
        Me.cboPeriode.ActiveRow = Nothing
        Me.cboPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriode.Location = New System.Drawing.Point(156, 46)
        Me.cboPeriode.Name = "cboPeriode"
        Me.cboPeriode.SelectedRow = Nothing
        Me.cboPeriode.Size = New System.Drawing.Size(332, 23)
        Me.cboPeriode.TabIndex = 168
        UltraToolTipInfo1.ToolTipTitle = "Affiche les Hôtes de l'Établissement sélectionné."
        Me.ToolTip.SetUltraToolTip(Me.cboPeriode, UltraToolTipInfo1)
        Me.cboPeriode.Value = Nothing
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.imgInfo)
        Me.GroupBox1.Controls.Add(Me.lblTexteAstuce1)
        Me.GroupBox1.Location = New System.Drawing.Point(499, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(396, 171)
        Me.GroupBox1.TabIndex = 167
        Me.GroupBox1.TabStop = False
        '
        'imgInfo
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = Appearance11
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
        Me.lblTexteAstuce1.Location = New System.Drawing.Point(14, 27)
        Me.lblTexteAstuce1.Name = "lblTexteAstuce1"
        Me.lblTexteAstuce1.Size = New System.Drawing.Size(375, 136)
        Me.lblTexteAstuce1.TabIndex = 0
        Me.lblTexteAstuce1.Text = resources.GetString("lblTexteAstuce1.Text")
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(5, 242)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 3
        '
        'cboMoyPaiement
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMoyPaiement.Appearance = Appearance12
        EditorButton1.Text = "..."
        EditorButton1.Visible = False
        Me.cboMoyPaiement.ButtonsRight.Add(EditorButton1)
        Me.cboMoyPaiement.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboMoyPaiement.Location = New System.Drawing.Point(702, 217)
        Me.cboMoyPaiement.MaxLength = 30
        Me.cboMoyPaiement.Name = "cboMoyPaiement"
        Me.cboMoyPaiement.Size = New System.Drawing.Size(192, 22)
        Me.cboMoyPaiement.TabIndex = 4
        '
        'lblTitreMoyPaiement
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreMoyPaiement.Appearance = Appearance1
        Me.lblTitreMoyPaiement.AutoSize = True
        Me.lblTitreMoyPaiement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMoyPaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMoyPaiement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMoyPaiement.Location = New System.Drawing.Point(587, 221)
        Me.lblTitreMoyPaiement.Name = "lblTitreMoyPaiement"
        Me.lblTitreMoyPaiement.Size = New System.Drawing.Size(109, 15)
        Me.lblTitreMoyPaiement.TabIndex = 0
        Me.lblTitreMoyPaiement.Text = "Mode de paiement"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(534, 16)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(360, 23)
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
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(6, 249)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHote.Size = New System.Drawing.Size(888, 275)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 5
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'txtTotalPaiementSepare
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.BackColorDisabled = System.Drawing.Color.White
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Right"
        Me.txtTotalPaiementSepare.Appearance = Appearance2
        Me.txtTotalPaiementSepare.BackColor = System.Drawing.Color.White
        Me.txtTotalPaiementSepare.Enabled = False
        Me.txtTotalPaiementSepare.Location = New System.Drawing.Point(905, 502)
        Me.txtTotalPaiementSepare.Name = "txtTotalPaiementSepare"
        Me.txtTotalPaiementSepare.ReadOnly = True
        Me.txtTotalPaiementSepare.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalPaiementSepare.TabIndex = 0
        Me.txtTotalPaiementSepare.Text = "0"
        '
        'lblTitreTotalPaiementSepare
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreTotalPaiementSepare.Appearance = Appearance6
        Me.lblTitreTotalPaiementSepare.BackColorInternal = System.Drawing.SystemColors.Control
        Me.lblTitreTotalPaiementSepare.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalPaiementSepare.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalPaiementSepare.Location = New System.Drawing.Point(905, 480)
        Me.lblTitreTotalPaiementSepare.Name = "lblTitreTotalPaiementSepare"
        Me.lblTitreTotalPaiementSepare.Size = New System.Drawing.Size(87, 19)
        Me.lblTitreTotalPaiementSepare.TabIndex = 0
        Me.lblTitreTotalPaiementSepare.Text = "Total à payer"
        '
        'cmdExecuter
        '
        Me.cmdExecuter.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuter.Enabled = False
        Me.cmdExecuter.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExecuter.Location = New System.Drawing.Point(908, 244)
        Me.cmdExecuter.Name = "cmdExecuter"
        Me.cmdExecuter.Size = New System.Drawing.Size(78, 32)
        Me.cmdExecuter.TabIndex = 6
        '
        'lblTitrePaiementSepare
        '
        Me.lblTitrePaiementSepare.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePaiementSepare.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitrePaiementSepare.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePaiementSepare.Location = New System.Drawing.Point(9, 15)
        Me.lblTitrePaiementSepare.Name = "lblTitrePaiementSepare"
        Me.lblTitrePaiementSepare.Size = New System.Drawing.Size(487, 24)
        Me.lblTitrePaiementSepare.TabIndex = 0
        Me.lblTitrePaiementSepare.Text = "Paiements des Aides non déductibles"
        '
        'grdSource
        '
        Me.grdSource.AfficheAjoutPanier = False
        Me.grdSource.AfficheExpand = False
        Me.grdSource.AfficheExportExcel = False
        Me.grdSource.AfficheNbLigne = True
        Me.grdSource.AfficheNbSelect = True
        Me.grdSource.AfficheRecherche = False
        Me.grdSource.Appli = VELRELIA.Global.Appli.Aido
        Me.grdSource.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSource.BackColor = System.Drawing.SystemColors.Control
        Me.grdSource.CheckBoxOnColumnHeaderGrid = False
        Me.grdSource.DataSource = Nothing
        Me.grdSource.Etab = CType(0, Long)
        Me.grdSource.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.FontData.Name = "Tahoma"
        Appearance4.FontData.SizeInPoints = 8.0!
        Appearance4.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance4.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdSource.HeaderAppearance = Appearance4
        Me.grdSource.HeaderFontData = Appearance4.FontData
        Me.grdSource.Location = New System.Drawing.Point(6, 77)
        Me.grdSource.MarqueeText = ""
        Me.grdSource.Name = "grdSource"
        Me.grdSource.Size = New System.Drawing.Size(367, 162)
        Me.grdSource.TabIndex = 2
        Me.grdSource.TextGrid = "Sources de bourses et aides"
        Me.grdSource.Valeur = ""
        Me.grdSource.ValeurArray = CType(resources.GetObject("grdSource.ValeurArray"), System.Collections.ArrayList)
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.cboPeriodeHisto)
        Me.tabPageHistorique.Controls.Add(Me.lblTitrePeriodeHisto)
        Me.tabPageHistorique.Controls.Add(Me.cboEtabHisto)
        Me.tabPageHistorique.Controls.Add(Me.cmdAppliquerHistorique)
        Me.tabPageHistorique.Controls.Add(Me.grdSourceHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdModePaiement)
        Me.tabPageHistorique.Controls.Add(Me.grpCritere)
        Me.tabPageHistorique.Controls.Add(Me.cmdImprimerHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdHoteHisto)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHistorique)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsSupprimerPaiementSepare)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(998, 535)
        '
        'cboPeriodeHisto
        '
        Me.cboPeriodeHisto.ActiveRow = Nothing
        Me.cboPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriodeHisto.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriodeHisto.Location = New System.Drawing.Point(360, 39)
        Me.cboPeriodeHisto.Name = "cboPeriodeHisto"
        Me.cboPeriodeHisto.SelectedRow = Nothing
        Me.cboPeriodeHisto.Size = New System.Drawing.Size(360, 23)
        Me.cboPeriodeHisto.TabIndex = 173
        UltraToolTipInfo2.ToolTipTitle = "Affiche les Hôtes de l'Établissement sélectionné."
        Me.ToolTip.SetUltraToolTip(Me.cboPeriodeHisto, UltraToolTipInfo2)
        Me.cboPeriodeHisto.Value = Nothing
        '
        'lblTitrePeriodeHisto
        '
        Me.lblTitrePeriodeHisto.AutoSize = True
        Me.lblTitrePeriodeHisto.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePeriodeHisto.Font = New System.Drawing.Font("Verdana", 10.0!)
        Me.lblTitrePeriodeHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePeriodeHisto.Location = New System.Drawing.Point(10, 42)
        Me.lblTitrePeriodeHisto.Name = "lblTitrePeriodeHisto"
        Me.lblTitrePeriodeHisto.Size = New System.Drawing.Size(337, 18)
        Me.lblTitrePeriodeHisto.TabIndex = 174
        Me.lblTitrePeriodeHisto.Text = "Uniquement ceux concernant la période scolaire "
        '
        'cboEtabHisto
        '
        Me.cboEtabHisto.ActiveRow = Nothing
        Me.cboEtabHisto.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabHisto.ConfigCommune = False
        Me.cboEtabHisto.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabHisto.Location = New System.Drawing.Point(360, 9)
        Me.cboEtabHisto.Name = "cboEtabHisto"
        Me.cboEtabHisto.SelectedRow = Nothing
        Me.cboEtabHisto.Size = New System.Drawing.Size(360, 23)
        Me.cboEtabHisto.TabIndex = 172
        Me.cboEtabHisto.ToujoursVisible = False
        Me.cboEtabHisto.Value = Nothing
        '
        'cmdAppliquerHistorique
        '
        Me.cmdAppliquerHistorique.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerHistorique.Location = New System.Drawing.Point(5, 221)
        Me.cmdAppliquerHistorique.Name = "cmdAppliquerHistorique"
        Me.cmdAppliquerHistorique.SetText = "Visualiser"
        Me.cmdAppliquerHistorique.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquerHistorique.TabIndex = 4
        '
        'grdSourceHisto
        '
        Me.grdSourceHisto.AfficheAjoutPanier = False
        Me.grdSourceHisto.AfficheExpand = False
        Me.grdSourceHisto.AfficheExportExcel = False
        Me.grdSourceHisto.AfficheNbLigne = True
        Me.grdSourceHisto.AfficheNbSelect = True
        Me.grdSourceHisto.AfficheRecherche = False
        Me.grdSourceHisto.Appli = VELRELIA.Global.Appli.Aido
        Me.grdSourceHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSourceHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdSourceHisto.CheckBoxOnColumnHeaderGrid = False
        Me.grdSourceHisto.DataSource = Nothing
        Me.grdSourceHisto.Etab = CType(0, Long)
        Me.grdSourceHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance9.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.FontData.Name = "Tahoma"
        Appearance9.FontData.SizeInPoints = 8.0!
        Appearance9.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance9.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdSourceHisto.HeaderAppearance = Appearance9
        Me.grdSourceHisto.HeaderFontData = Appearance9.FontData
        Me.grdSourceHisto.Location = New System.Drawing.Point(527, 78)
        Me.grdSourceHisto.MarqueeText = ""
        Me.grdSourceHisto.Name = "grdSourceHisto"
        Me.grdSourceHisto.Size = New System.Drawing.Size(366, 139)
        Me.grdSourceHisto.TabIndex = 3
        Me.grdSourceHisto.TextGrid = "Sources de bourses et aides"
        Me.grdSourceHisto.Valeur = ""
        Me.grdSourceHisto.ValeurArray = CType(resources.GetObject("grdSourceHisto.ValeurArray"), System.Collections.ArrayList)
        '
        'grdModePaiement
        '
        Me.grdModePaiement.AfficheAjoutPanier = False
        Me.grdModePaiement.AfficheExpand = False
        Me.grdModePaiement.AfficheExportExcel = False
        Me.grdModePaiement.AfficheNbLigne = True
        Me.grdModePaiement.AfficheNbSelect = True
        Me.grdModePaiement.AfficheRecherche = False
        Me.grdModePaiement.Appli = VELRELIA.Global.Appli.Aido
        Me.grdModePaiement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdModePaiement.BackColor = System.Drawing.SystemColors.Control
        Me.grdModePaiement.CheckBoxOnColumnHeaderGrid = False
        Me.grdModePaiement.DataSource = Nothing
        Me.grdModePaiement.Etab = CType(0, Long)
        Me.grdModePaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance10.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.FontData.Name = "Tahoma"
        Appearance10.FontData.SizeInPoints = 8.0!
        Appearance10.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance10.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdModePaiement.HeaderAppearance = Appearance10
        Me.grdModePaiement.HeaderFontData = Appearance10.FontData
        Me.grdModePaiement.Location = New System.Drawing.Point(225, 78)
        Me.grdModePaiement.MarqueeText = ""
        Me.grdModePaiement.Name = "grdModePaiement"
        Me.grdModePaiement.Size = New System.Drawing.Size(255, 139)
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
        Me.grpCritere.Location = New System.Drawing.Point(6, 71)
        Me.grpCritere.Name = "grpCritere"
        Me.grpCritere.Size = New System.Drawing.Size(184, 144)
        Me.grpCritere.TabIndex = 1
        Me.grpCritere.TabStop = False
        Me.grpCritere.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(17, 35)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(151, 74)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Verticale
        Me.tsPeriode.TabIndex = 1
        '
        'cmdImprimerHisto
        '
        Me.cmdImprimerHisto.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdImprimerHisto.Location = New System.Drawing.Point(909, 147)
        Me.cmdImprimerHisto.Name = "cmdImprimerHisto"
        Me.cmdImprimerHisto.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimerHisto.TabIndex = 5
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
        Me.grdHoteHisto.DataErrorCellAppearance = Appearance13
        Me.grdHoteHisto.DataSource = Nothing
        Me.grdHoteHisto.DefaultRowHeight = -1
        Me.grdHoteHisto.ExpandDetail = True
        Me.grdHoteHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHoteHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHoteHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHoteHisto.LigneActive = 0
        Me.grdHoteHisto.Location = New System.Drawing.Point(6, 228)
        Me.grdHoteHisto.MarqueeText = ""
        Me.grdHoteHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdHoteHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdHoteHisto.Name = "grdHoteHisto"
        Me.grdHoteHisto.NbSelect = 0
        Me.grdHoteHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteHisto.RowSelectorWidth = 0
        Me.grdHoteHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHoteHisto.RowSpacingBefore = -1
        Me.grdHoteHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteHisto.Size = New System.Drawing.Size(980, 296)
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
        Me.lblTitreHistorique.Size = New System.Drawing.Size(344, 24)
        Me.lblTitreHistorique.TabIndex = 0
        Me.lblTitreHistorique.Text = "Historique des paiements séparés"
        '
        'BoutonsSupprimerPaiementSepare
        '
        Me.BoutonsSupprimerPaiementSepare.Ajout = False
        Me.BoutonsSupprimerPaiementSepare.AjoutEnabled = True
        Me.BoutonsSupprimerPaiementSepare.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsSupprimerPaiementSepare.Cancel = False
        Me.BoutonsSupprimerPaiementSepare.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSupprimerPaiementSepare.Location = New System.Drawing.Point(909, 186)
        Me.BoutonsSupprimerPaiementSepare.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsSupprimerPaiementSepare.Modification = False
        Me.BoutonsSupprimerPaiementSepare.ModificationEnabled = True
        Me.BoutonsSupprimerPaiementSepare.Name = "BoutonsSupprimerPaiementSepare"
        Me.BoutonsSupprimerPaiementSepare.Size = New System.Drawing.Size(77, 39)
        Me.BoutonsSupprimerPaiementSepare.Suppression = True
        Me.BoutonsSupprimerPaiementSepare.SuppressionEnabled = True
        Me.BoutonsSupprimerPaiementSepare.TabIndex = 171
        Me.BoutonsSupprimerPaiementSepare.TextAjouter = "Ajouter"
        Me.BoutonsSupprimerPaiementSepare.TextAnnuler = "Annuler"
        Me.BoutonsSupprimerPaiementSepare.TextModifier = "Modifier"
        Me.BoutonsSupprimerPaiementSepare.TextSupprimer = "Supprimer"
        '
        'tabPagePaiementSepareAttente
        '
        Me.tabPagePaiementSepareAttente.Controls.Add(Me.UltraPictureBox1)
        Me.tabPagePaiementSepareAttente.Controls.Add(Me.UltraGroupBox1)
        Me.tabPagePaiementSepareAttente.Controls.Add(Me.cmdValiderDiskTG)
        Me.tabPagePaiementSepareAttente.Controls.Add(Me.pnlDiskTGDateComp)
        Me.tabPagePaiementSepareAttente.Controls.Add(Me.cmdRegenererDiskTG)
        Me.tabPagePaiementSepareAttente.Controls.Add(Me.cboEtabDiskTG)
        Me.tabPagePaiementSepareAttente.Controls.Add(Me.UltraLabel1)
        Me.tabPagePaiementSepareAttente.Controls.Add(Me.grdDiskTG)
        Me.tabPagePaiementSepareAttente.Controls.Add(Me.BoutonsSupprimerDiskTG)
        Me.tabPagePaiementSepareAttente.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPagePaiementSepareAttente.Name = "tabPagePaiementSepareAttente"
        Me.tabPagePaiementSepareAttente.Size = New System.Drawing.Size(998, 535)
        '
        'UltraPictureBox1
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance15
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(15, 71)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(25, 26)
        Me.UltraPictureBox1.TabIndex = 173
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(6, 83)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(414, 67)
        Me.UltraGroupBox1.TabIndex = 172
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(346, 57)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'cmdValiderDiskTG
        '
        Me.cmdValiderDiskTG.Image = CType(resources.GetObject("cmdValiderDiskTG.Image"), System.Drawing.Image)
        Me.cmdValiderDiskTG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdValiderDiskTG.Location = New System.Drawing.Point(910, 161)
        Me.cmdValiderDiskTG.Name = "cmdValiderDiskTG"
        Me.cmdValiderDiskTG.Size = New System.Drawing.Size(77, 27)
        Me.cmdValiderDiskTG.TabIndex = 169
        Me.cmdValiderDiskTG.Text = "Valider"
        Me.cmdValiderDiskTG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo3.ToolTipText = "La validation permet de confirmer le PaiementSepare" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "et de mettre à jour les soldes des compt" & _
            "es."
        UltraToolTipInfo3.ToolTipTitle = "Validation du Rembourssement"
        Me.ToolTip.SetUltraToolTip(Me.cmdValiderDiskTG, UltraToolTipInfo3)
        Me.cmdValiderDiskTG.UseVisualStyleBackColor = True
        '
        'pnlDiskTGDateComp
        '
        Me.pnlDiskTGDateComp.Controls.Add(Me.lblDiskTGDateComp)
        Me.pnlDiskTGDateComp.Controls.Add(Me.Label1)
        Me.pnlDiskTGDateComp.Location = New System.Drawing.Point(670, 124)
        Me.pnlDiskTGDateComp.Name = "pnlDiskTGDateComp"
        Me.pnlDiskTGDateComp.Size = New System.Drawing.Size(229, 29)
        Me.pnlDiskTGDateComp.TabIndex = 171
        '
        'lblDiskTGDateComp
        '
        Me.lblDiskTGDateComp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiskTGDateComp.Location = New System.Drawing.Point(142, 5)
        Me.lblDiskTGDateComp.Name = "lblDiskTGDateComp"
        Me.lblDiskTGDateComp.Size = New System.Drawing.Size(82, 22)
        Me.lblDiskTGDateComp.TabIndex = 0
        Me.lblDiskTGDateComp.Text = "13/03/2007"
        Me.lblDiskTGDateComp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date de compensation"
        '
        'cmdRegenererDiskTG
        '
        Me.cmdRegenererDiskTG.Image = CType(resources.GetObject("cmdRegenererDiskTG.Image"), System.Drawing.Image)
        Me.cmdRegenererDiskTG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegenererDiskTG.Location = New System.Drawing.Point(699, 61)
        Me.cmdRegenererDiskTG.Name = "cmdRegenererDiskTG"
        Me.cmdRegenererDiskTG.Size = New System.Drawing.Size(197, 36)
        Me.cmdRegenererDiskTG.TabIndex = 169
        Me.cmdRegenererDiskTG.Text = "Regénérer Fichier Trésor"
        Me.cmdRegenererDiskTG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRegenererDiskTG.UseVisualStyleBackColor = True
        '
        'cboEtabDiskTG
        '
        Me.cboEtabDiskTG.ActiveRow = Nothing
        Me.cboEtabDiskTG.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabDiskTG.ConfigCommune = False
        Me.cboEtabDiskTG.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabDiskTG.Location = New System.Drawing.Point(6, 42)
        Me.cboEtabDiskTG.Name = "cboEtabDiskTG"
        Me.cboEtabDiskTG.SelectedRow = Nothing
        Me.cboEtabDiskTG.Size = New System.Drawing.Size(319, 23)
        Me.cboEtabDiskTG.TabIndex = 9
        Me.cboEtabDiskTG.ToujoursVisible = False
        Me.cboEtabDiskTG.Value = Nothing
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 10)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(610, 26)
        Me.UltraLabel1.TabIndex = 8
        Me.UltraLabel1.Text = "Paiements des aides non déductibles en attente de validation"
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
        Me.grdDiskTG.AfficheImprimer = False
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
        Me.grdDiskTG.DataErrorCellAppearance = Appearance14
        Me.grdDiskTG.DataSource = Nothing
        Me.grdDiskTG.DefaultRowHeight = -1
        Me.grdDiskTG.ExpandDetail = True
        Me.grdDiskTG.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdDiskTG.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdDiskTG.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDiskTG.LigneActive = 0
        Me.grdDiskTG.Location = New System.Drawing.Point(6, 161)
        Me.grdDiskTG.MarqueeText = ""
        Me.grdDiskTG.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdDiskTG.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdDiskTG.Name = "grdDiskTG"
        Me.grdDiskTG.NbSelect = 0
        Me.grdDiskTG.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdDiskTG.RowSelectorWidth = 0
        Me.grdDiskTG.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdDiskTG.RowSpacingBefore = -1
        Me.grdDiskTG.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdDiskTG.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdDiskTG.Size = New System.Drawing.Size(893, 364)
        Me.grdDiskTG.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdDiskTG.TabIndex = 7
        Me.grdDiskTG.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdDiskTG.Text = "Paiements de bourses et aides non déductibles en attente"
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
        Me.BoutonsSupprimerDiskTG.Location = New System.Drawing.Point(910, 207)
        Me.BoutonsSupprimerDiskTG.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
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
        Me.BoutonsSupprimerDiskTG.TextSupprimer = "Annuler"
        UltraToolTipInfo4.ToolTipText = "Annule une sélection de  PaiementSepare en attente."
        Me.ToolTip.SetUltraToolTip(Me.BoutonsSupprimerDiskTG, UltraToolTipInfo4)
        '
        'tapPageTropPayeSeparement
        '
        Me.tapPageTropPayeSeparement.Controls.Add(Me.GroupBox2)
        Me.tapPageTropPayeSeparement.Controls.Add(Me.cmdCorriger)
        Me.tapPageTropPayeSeparement.Controls.Add(Me.cmdAppliquerTropPayeSeparement)
        Me.tapPageTropPayeSeparement.Controls.Add(Me.lblTitrePeriodeTropPayeSeparement)
        Me.tapPageTropPayeSeparement.Controls.Add(Me.cboPeriodeTropPayeSeparement)
        Me.tapPageTropPayeSeparement.Controls.Add(Me.cboEtabTropPayeSeparement)
        Me.tapPageTropPayeSeparement.Controls.Add(Me.lblTitreTropPayeSeparement)
        Me.tapPageTropPayeSeparement.Controls.Add(Me.grdTropPayeSeparement)
        Me.tapPageTropPayeSeparement.Location = New System.Drawing.Point(-10000, -10000)
        Me.tapPageTropPayeSeparement.Name = "tapPageTropPayeSeparement"
        Me.tapPageTropPayeSeparement.Size = New System.Drawing.Size(998, 535)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UltraPictureBox2)
        Me.GroupBox2.Controls.Add(Me.lblTexteAstuceTropPayeSeparement)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 443)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(892, 81)
        Me.GroupBox2.TabIndex = 176
        Me.GroupBox2.TabStop = False
        '
        'UltraPictureBox2
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance5
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(8, 0)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 0
        '
        'lblTexteAstuceTropPayeSeparement
        '
        Me.lblTexteAstuceTropPayeSeparement.Location = New System.Drawing.Point(118, 25)
        Me.lblTexteAstuceTropPayeSeparement.Name = "lblTexteAstuceTropPayeSeparement"
        Me.lblTexteAstuceTropPayeSeparement.Size = New System.Drawing.Size(657, 46)
        Me.lblTexteAstuceTropPayeSeparement.TabIndex = 0
        Me.lblTexteAstuceTropPayeSeparement.Text = resources.GetString("lblTexteAstuceTropPayeSeparement.Text")
        '
        'cmdCorriger
        '
        Me.cmdCorriger.BackColor = System.Drawing.Color.Transparent
        Me.cmdCorriger.Enabled = False
        Me.cmdCorriger.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCorriger.Location = New System.Drawing.Point(909, 74)
        Me.cmdCorriger.Name = "cmdCorriger"
        Me.cmdCorriger.Size = New System.Drawing.Size(78, 32)
        Me.cmdCorriger.TabIndex = 175
        '
        'cmdAppliquerTropPayeSeparement
        '
        Me.cmdAppliquerTropPayeSeparement.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerTropPayeSeparement.Location = New System.Drawing.Point(6, 73)
        Me.cmdAppliquerTropPayeSeparement.Name = "cmdAppliquerTropPayeSeparement"
        Me.cmdAppliquerTropPayeSeparement.SetText = "Visualiser"
        Me.cmdAppliquerTropPayeSeparement.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquerTropPayeSeparement.TabIndex = 174
        '
        'lblTitrePeriodeTropPayeSeparement
        '
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblTitrePeriodeTropPayeSeparement.Appearance = Appearance16
        Me.lblTitrePeriodeTropPayeSeparement.AutoSize = True
        Me.lblTitrePeriodeTropPayeSeparement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePeriodeTropPayeSeparement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitrePeriodeTropPayeSeparement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePeriodeTropPayeSeparement.Location = New System.Drawing.Point(9, 51)
        Me.lblTitrePeriodeTropPayeSeparement.Name = "lblTitrePeriodeTropPayeSeparement"
        Me.lblTitrePeriodeTropPayeSeparement.Size = New System.Drawing.Size(157, 15)
        Me.lblTitrePeriodeTropPayeSeparement.TabIndex = 173
        Me.lblTitrePeriodeTropPayeSeparement.Text = "Période scolaire à analyser"
        '
        'cboPeriodeTropPayeSeparement
        '
        Me.cboPeriodeTropPayeSeparement.ActiveRow = Nothing
        Me.cboPeriodeTropPayeSeparement.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriodeTropPayeSeparement.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriodeTropPayeSeparement.Location = New System.Drawing.Point(177, 46)
        Me.cboPeriodeTropPayeSeparement.Name = "cboPeriodeTropPayeSeparement"
        Me.cboPeriodeTropPayeSeparement.SelectedRow = Nothing
        Me.cboPeriodeTropPayeSeparement.Size = New System.Drawing.Size(307, 23)
        Me.cboPeriodeTropPayeSeparement.TabIndex = 172
        UltraToolTipInfo5.ToolTipTitle = "Affiche les Hôtes de l'Établissement sélectionné."
        Me.ToolTip.SetUltraToolTip(Me.cboPeriodeTropPayeSeparement, UltraToolTipInfo5)
        Me.cboPeriodeTropPayeSeparement.Value = Nothing
        '
        'cboEtabTropPayeSeparement
        '
        Me.cboEtabTropPayeSeparement.ActiveRow = Nothing
        Me.cboEtabTropPayeSeparement.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabTropPayeSeparement.ConfigCommune = False
        Me.cboEtabTropPayeSeparement.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabTropPayeSeparement.Location = New System.Drawing.Point(588, 16)
        Me.cboEtabTropPayeSeparement.Name = "cboEtabTropPayeSeparement"
        Me.cboEtabTropPayeSeparement.SelectedRow = Nothing
        Me.cboEtabTropPayeSeparement.Size = New System.Drawing.Size(310, 23)
        Me.cboEtabTropPayeSeparement.TabIndex = 171
        Me.cboEtabTropPayeSeparement.ToujoursVisible = False
        Me.cboEtabTropPayeSeparement.Value = Nothing
        '
        'lblTitreTropPayeSeparement
        '
        Me.lblTitreTropPayeSeparement.AutoSize = True
        Me.lblTitreTropPayeSeparement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTropPayeSeparement.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreTropPayeSeparement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTropPayeSeparement.Location = New System.Drawing.Point(9, 15)
        Me.lblTitreTropPayeSeparement.Name = "lblTitreTropPayeSeparement"
        Me.lblTitreTropPayeSeparement.Size = New System.Drawing.Size(450, 26)
        Me.lblTitreTropPayeSeparement.TabIndex = 170
        Me.lblTitreTropPayeSeparement.Text = "Liste des ""trop payé d'aides non déductibles"""
        '
        'grdTropPayeSeparement
        '
        Me.grdTropPayeSeparement.ActiveCell = Nothing
        Me.grdTropPayeSeparement.ActiveRow = Nothing
        Me.grdTropPayeSeparement.AfficheAjoutPanier = False
        Me.grdTropPayeSeparement.AfficheAucuneDonnee = True
        Me.grdTropPayeSeparement.AfficheExpand = True
        Me.grdTropPayeSeparement.AfficheExportExcel = True
        Me.grdTropPayeSeparement.AfficheExportMail = False
        Me.grdTropPayeSeparement.AfficheImprimer = False
        Me.grdTropPayeSeparement.AfficheLigneActive = False
        Me.grdTropPayeSeparement.AfficheNbLigne = True
        Me.grdTropPayeSeparement.AfficheNbSelect = True
        Me.grdTropPayeSeparement.AfficheRecherche = True
        Me.grdTropPayeSeparement.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdTropPayeSeparement.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdTropPayeSeparement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdTropPayeSeparement.BackColor = System.Drawing.SystemColors.Control
        Me.grdTropPayeSeparement.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdTropPayeSeparement.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdTropPayeSeparement.ColonneSelect = Nothing
        Me.grdTropPayeSeparement.ColToSearch = Nothing
        Me.grdTropPayeSeparement.ColumnsSortedByValue = CType(resources.GetObject("grdTropPayeSeparement.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdTropPayeSeparement.CreationFilter = Nothing
        Me.grdTropPayeSeparement.DataErrorCellAppearance = Appearance17
        Me.grdTropPayeSeparement.DataSource = Nothing
        Me.grdTropPayeSeparement.DefaultRowHeight = -1
        Me.grdTropPayeSeparement.ExpandDetail = True
        Me.grdTropPayeSeparement.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdTropPayeSeparement.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdTropPayeSeparement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdTropPayeSeparement.LigneActive = 0
        Me.grdTropPayeSeparement.Location = New System.Drawing.Point(6, 80)
        Me.grdTropPayeSeparement.MarqueeText = ""
        Me.grdTropPayeSeparement.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modifier
        Me.grdTropPayeSeparement.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdTropPayeSeparement.Name = "grdTropPayeSeparement"
        Me.grdTropPayeSeparement.NbSelect = 0
        Me.grdTropPayeSeparement.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdTropPayeSeparement.RowSelectorWidth = 0
        Me.grdTropPayeSeparement.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdTropPayeSeparement.RowSpacingBefore = -1
        Me.grdTropPayeSeparement.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdTropPayeSeparement.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdTropPayeSeparement.Size = New System.Drawing.Size(892, 352)
        Me.grdTropPayeSeparement.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdTropPayeSeparement.TabIndex = 6
        Me.grdTropPayeSeparement.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdTropPayeSeparement.ToolTipText = ""
        Me.grdTropPayeSeparement.UnSelectRow = True
        Me.grdTropPayeSeparement.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPaiementSepare
        '
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabPaiementSepare.Appearance = Appearance18
        Me.tabPaiementSepare.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabPaiementSepare.ClientAreaAppearance = Appearance19
        Me.tabPaiementSepare.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabPaiementSepare.Controls.Add(Me.tabPageHistorique)
        Me.tabPaiementSepare.Controls.Add(Me.tabPagePaiementSepare)
        Me.tabPaiementSepare.Controls.Add(Me.tabPagePaiementSepareAttente)
        Me.tabPaiementSepare.Controls.Add(Me.tapPageTropPayeSeparement)
        Me.tabPaiementSepare.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPaiementSepare.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabPaiementSepare.Location = New System.Drawing.Point(0, 0)
        Me.tabPaiementSepare.MinTabWidth = 180
        Me.tabPaiementSepare.Name = "tabPaiementSepare"
        Appearance20.BackColor = System.Drawing.Color.White
        Appearance20.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance20.FontData.BoldAsString = "True"
        Appearance20.FontData.Name = "Trebuchet MS"
        Appearance20.FontData.SizeInPoints = 10.0!
        Me.tabPaiementSepare.SelectedTabAppearance = Appearance20
        Me.tabPaiementSepare.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabPaiementSepare.Size = New System.Drawing.Size(1002, 571)
        Me.tabPaiementSepare.TabIndex = 1
        UltraTab1.Key = "PaiementSepare"
        UltraTab1.TabPage = Me.tabPagePaiementSepare
        UltraTab1.Text = "Paiements"
        UltraTab2.Key = "Historique"
        UltraTab2.TabPage = Me.tabPageHistorique
        UltraTab2.Text = "Historique"
        UltraTab3.Key = "DiskTG"
        UltraTab3.TabPage = Me.tabPagePaiementSepareAttente
        UltraTab3.Text = "Paiements en attente"
        UltraTab4.Key = "TropPayeSeparement"
        UltraTab4.TabPage = Me.tapPageTropPayeSeparement
        UltraTab4.Text = "Liste des ""trop payés"""
        Me.tabPaiementSepare.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        Me.tabPaiementSepare.TabSize = New System.Drawing.Size(0, 30)
        Me.tabPaiementSepare.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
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
        Appearance21.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdImprimerBrouillard.Appearance = Appearance21
        Me.cmdImprimerBrouillard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimerBrouillard.Location = New System.Drawing.Point(908, 367)
        Me.cmdImprimerBrouillard.Name = "cmdImprimerBrouillard"
        Me.cmdImprimerBrouillard.Size = New System.Drawing.Size(79, 35)
        Me.cmdImprimerBrouillard.TabIndex = 189
        Me.cmdImprimerBrouillard.Text = "Imprimer Brouillard"
        '
        'frmPaiementSepare
        '
        Me.ClientSize = New System.Drawing.Size(1010, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1010, 600)
        Me.Name = "frmPaiementSepare"
        Me.Text = "Paiements des aides non déductibles"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPagePaiementSepare.ResumeLayout(False)
        Me.tabPagePaiementSepare.PerformLayout()
        Me.grpFiltre.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalPaiementSepare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageHistorique.ResumeLayout(False)
        Me.tabPageHistorique.PerformLayout()
        Me.grpCritere.ResumeLayout(False)
        Me.tabPagePaiementSepareAttente.ResumeLayout(False)
        Me.tabPagePaiementSepareAttente.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.pnlDiskTGDateComp.ResumeLayout(False)
        Me.pnlDiskTGDateComp.PerformLayout()
        Me.tapPageTropPayeSeparement.ResumeLayout(False)
        Me.tapPageTropPayeSeparement.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.tabPaiementSepare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPaiementSepare.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabPagePaiementSepare As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpFiltre As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitrePeriode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteAstuce1 As System.Windows.Forms.Label
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents lblTitreMoyPaiement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTotalPaiementSepare As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePaiementSepare As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboPeriodeHisto As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents lblTitrePeriodeHisto As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtabHisto As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cmdAppliquerHistorique As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grdSourceHisto As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents grdModePaiement As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents grpCritere As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cmdImprimerHisto As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grdHoteHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsSupprimerPaiementSepare As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents tabPagePaiementSepareAttente As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdValiderDiskTG As System.Windows.Forms.Button
    Friend WithEvents pnlDiskTGDateComp As System.Windows.Forms.Panel
    Friend WithEvents lblDiskTGDateComp As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdRegenererDiskTG As System.Windows.Forms.Button
    Friend WithEvents cboEtabDiskTG As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdDiskTG As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsSupprimerDiskTG As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents tapPageTropPayeSeparement As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteAstuceTropPayeSeparement As System.Windows.Forms.Label
    Friend WithEvents cmdCorriger As VELRELIA.ControlsLook.TS_BoutonExecuter
    Friend WithEvents cmdAppliquerTropPayeSeparement As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents lblTitrePeriodeTropPayeSeparement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboPeriodeTropPayeSeparement As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents cboEtabTropPayeSeparement As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreTropPayeSeparement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cmdImprimerBrouillard As Infragistics.Win.Misc.UltraButton
End Class
