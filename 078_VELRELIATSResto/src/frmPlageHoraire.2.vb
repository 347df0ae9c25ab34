Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports VELRELIA.Forms
Imports System.Text

Partial Public Class frmPlageHoraire
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlageHoraire))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Tab111 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Tab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageRegime = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdVisualiserGrilleSelf = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdPropagerQualite = New VELRELIA.ControlsLook.TS_BoutonPropager
        Me.uddTarif = New Infragistics.Win.UltraWinGrid.UltraDropDown
        Me.grpInfoRegime = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblInfoRegime = New System.Windows.Forms.Label
        Me.uddCafet = New Infragistics.Win.UltraWinGrid.UltraDropDown
        Me.uddSelf = New Infragistics.Win.UltraWinGrid.UltraDropDown
        Me.BoutonsRegime = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdRegime = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.tabPageSelf = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpSemaine = New Infragistics.Win.Misc.UltraGroupBox
        Me.updConfig_Semaine_Actuel = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.updConfig_Nb_Semaine = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreConfig_Nb_Semaine = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreConfig_Semaine_Actuel = New Infragistics.Win.Misc.UltraLabel
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.optImpressionGrilleSelf = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cmdEditionImprimerGrilleSelf = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboImprimanteGrilleSelf = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdJoursOuvres = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdAppliquerGrilleSelf = New VELRELIA.ControlsLook.TS_Bouton
        Me.lblTitreSelf = New System.Windows.Forms.Label
        Me.BoutonsGrilleSelf = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.pnlGrilleSelf = New System.Windows.Forms.Panel
        Me.lblTitreGrilleSelfMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure5 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure7 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure9 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure11 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure13 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfLun = New Infragistics.Win.Misc.UltraLabel
        Me.GrilleSemaineSelf = New VELRELIA.ControlsLook.TS_Grille
        Me.grdGrilleSelf = New VELRELIA.ControlsLook.TS_Grid
        Me.tabSemaineSelf = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabSemaineSelfOnglet = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabUsageSelf = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabUsageSelfOnglet = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cmdTouteSemaineSelf = New Infragistics.Win.Misc.UltraButton
        Me.tabPageCafet = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdAppliquerGrilleCafet = New VELRELIA.ControlsLook.TS_Bouton
        Me.lblTitreCafet = New System.Windows.Forms.Label
        Me.BoutonsGrilleCafet = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.pnlGrilleCafet = New System.Windows.Forms.Panel
        Me.optCafetDim = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.optCafetSam = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.optCafetVen = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.optCafetJeu = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.optCafetMer = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.optCafetMar = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.optCafetLun = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblTitreGrilleCafetMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleCafetDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleCafetSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleCafetVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleCafetJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleCafetMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleCafetLun = New Infragistics.Win.Misc.UltraLabel
        Me.grdGrilleCafet = New VELRELIA.ControlsLook.TS_Grid
        Me.tabSemaineCafet = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabSemaineCafetOnglet = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabUsageCafet = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabUsageCafetOnglet = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cmdTouteSemaineCafet = New Infragistics.Win.Misc.UltraButton
        Me.tabPageRecapPlageHoraire = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkAfficherUniquementAttributionsIndividuelles = New System.Windows.Forms.CheckBox
        Me.grpInfoRecapPlageHoraire = New System.Windows.Forms.GroupBox
        Me.imgInfoRecapPlageHoraire = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblInfoRecapPlageHoraire = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.BoutonsRecapPlageHoraire = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.chkInclureSupprime = New System.Windows.Forms.CheckBox
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cmdAjoutPanier = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboPlageHoraire = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grdHote = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabDroitResto = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.sharedPageDroitResto = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.tabPageRegime.SuspendLayout()
        CType(Me.uddTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfoRegime.SuspendLayout()
        CType(Me.uddCafet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uddSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSelf.SuspendLayout()
        CType(Me.grpSemaine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSemaine.SuspendLayout()
        CType(Me.updConfig_Semaine_Actuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updConfig_Nb_Semaine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEdition.SuspendLayout()
        CType(Me.optImpressionGrilleSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGrilleSelf.SuspendLayout()
        CType(Me.tabSemaineSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSemaineSelf.SuspendLayout()
        Me.tabSemaineSelfOnglet.SuspendLayout()
        CType(Me.tabUsageSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUsageSelf.SuspendLayout()
        Me.tabUsageSelfOnglet.SuspendLayout()
        Me.tabPageCafet.SuspendLayout()
        Me.pnlGrilleCafet.SuspendLayout()
        CType(Me.optCafetDim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafetSam, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafetVen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafetJeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafetMer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafetMar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafetLun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabSemaineCafet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSemaineCafet.SuspendLayout()
        CType(Me.tabUsageCafet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUsageCafet.SuspendLayout()
        Me.tabUsageCafetOnglet.SuspendLayout()
        Me.tabPageRecapPlageHoraire.SuspendLayout()
        Me.grpInfoRecapPlageHoraire.SuspendLayout()
        CType(Me.cboPlageHoraire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabDroitResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDroitResto.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabDroitResto)
        Me.pnlForm.Size = New System.Drawing.Size(1012, 569)
        Me.pnlForm.Controls.SetChildIndex(Me.tabDroitResto, 0)
        '
        'tabPageRegime
        '
        Me.tabPageRegime.Controls.Add(Me.cmdVisualiserGrilleSelf)
        Me.tabPageRegime.Controls.Add(Me.cmdPropagerQualite)
        Me.tabPageRegime.Controls.Add(Me.uddTarif)
        Me.tabPageRegime.Controls.Add(Me.grpInfoRegime)
        Me.tabPageRegime.Controls.Add(Me.uddCafet)
        Me.tabPageRegime.Controls.Add(Me.uddSelf)
        Me.tabPageRegime.Controls.Add(Me.BoutonsRegime)
        Me.tabPageRegime.Controls.Add(Me.grdRegime)
        Me.tabPageRegime.Controls.Add(Me.lblTitre)
        Me.tabPageRegime.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRegime.Name = "tabPageRegime"
        Me.tabPageRegime.Size = New System.Drawing.Size(1008, 533)
        '
        'cmdVisualiserGrilleSelf
        '
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        Me.cmdVisualiserGrilleSelf.Appearance = Appearance39
        Me.cmdVisualiserGrilleSelf.BackColor = System.Drawing.Color.Transparent
        Me.cmdVisualiserGrilleSelf.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdVisualiserGrilleSelf.Location = New System.Drawing.Point(833, 395)
        Me.cmdVisualiserGrilleSelf.Name = "cmdVisualiserGrilleSelf"
        Me.cmdVisualiserGrilleSelf.Size = New System.Drawing.Size(77, 47)
        Me.cmdVisualiserGrilleSelf.TabIndex = 4
        Me.cmdVisualiserGrilleSelf.Text = "Visualiser la grille"
        '
        'cmdPropagerQualite
        '
        Me.cmdPropagerQualite.BackColor = System.Drawing.Color.Transparent
        Me.cmdPropagerQualite.Location = New System.Drawing.Point(833, 332)
        Me.cmdPropagerQualite.Name = "cmdPropagerQualite"
        Me.cmdPropagerQualite.Size = New System.Drawing.Size(83, 32)
        Me.cmdPropagerQualite.TabIndex = 3
        Me.cmdPropagerQualite.ToolTipText = "Applique une Qualité à un ensemble d'individu."
        '
        'uddTarif
        '
        Me.uddTarif.Cursor = System.Windows.Forms.Cursors.Default
        Me.uddTarif.Location = New System.Drawing.Point(845, 347)
        Me.uddTarif.Name = "uddTarif"
        Me.uddTarif.Size = New System.Drawing.Size(120, 56)
        Me.uddTarif.TabIndex = 149
        Me.uddTarif.Text = "UltraDropDown1"
        Me.uddTarif.Visible = False
        '
        'grpInfoRegime
        '
        Me.grpInfoRegime.Controls.Add(Me.UltraPictureBox1)
        Me.grpInfoRegime.Controls.Add(Me.Label2)
        Me.grpInfoRegime.Controls.Add(Me.lblInfoRegime)
        Me.grpInfoRegime.Location = New System.Drawing.Point(15, 37)
        Me.grpInfoRegime.Name = "grpInfoRegime"
        Me.grpInfoRegime.Size = New System.Drawing.Size(895, 166)
        Me.grpInfoRegime.TabIndex = 148
        Me.grpInfoRegime.TabStop = False
        '
        'UltraPictureBox1
        '
        Appearance36.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance36
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(11, 0)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(46, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(837, 55)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'lblInfoRegime
        '
        Me.lblInfoRegime.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoRegime.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblInfoRegime.Location = New System.Drawing.Point(46, 17)
        Me.lblInfoRegime.Name = "lblInfoRegime"
        Me.lblInfoRegime.Size = New System.Drawing.Size(837, 99)
        Me.lblInfoRegime.TabIndex = 0
        Me.lblInfoRegime.Text = resources.GetString("lblInfoRegime.Text")
        '
        'uddCafet
        '
        Me.uddCafet.Location = New System.Drawing.Point(845, 409)
        Me.uddCafet.Name = "uddCafet"
        Me.uddCafet.Size = New System.Drawing.Size(120, 56)
        Me.uddCafet.TabIndex = 4
        Me.uddCafet.Text = "UltraDropDown1"
        Me.uddCafet.Visible = False
        '
        'uddSelf
        '
        Me.uddSelf.Cursor = System.Windows.Forms.Cursors.Default
        Me.uddSelf.Location = New System.Drawing.Point(845, 471)
        Me.uddSelf.Name = "uddSelf"
        Me.uddSelf.Size = New System.Drawing.Size(120, 56)
        Me.uddSelf.TabIndex = 3
        Me.uddSelf.Text = "UltraDropDown1"
        Me.uddSelf.Visible = False
        '
        'BoutonsRegime
        '
        Me.BoutonsRegime.Ajout = True
        Me.BoutonsRegime.AjoutEnabled = True
        Me.BoutonsRegime.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsRegime.Cancel = False
        Me.BoutonsRegime.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsRegime.Location = New System.Drawing.Point(834, 214)
        Me.BoutonsRegime.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsRegime.Modification = True
        Me.BoutonsRegime.ModificationEnabled = True
        Me.BoutonsRegime.Name = "BoutonsRegime"
        Me.BoutonsRegime.Size = New System.Drawing.Size(78, 104)
        Me.BoutonsRegime.Suppression = True
        Me.BoutonsRegime.SuppressionEnabled = True
        Me.BoutonsRegime.TabIndex = 2
        Me.BoutonsRegime.TextAjouter = "Ajouter"
        Me.BoutonsRegime.TextAnnuler = "Annuler"
        Me.BoutonsRegime.TextModifier = "Modifier"
        Me.BoutonsRegime.TextSupprimer = "Supprimer"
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
        Me.grdRegime.AfficheImprimer = True
        Me.grdRegime.AfficheLigneActive = False
        Me.grdRegime.AfficheNbLigne = True
        Me.grdRegime.AfficheNbSelect = False
        Me.grdRegime.AfficheRecherche = False
        Me.grdRegime.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdRegime.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdRegime.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRegime.BackColor = System.Drawing.SystemColors.Control
        Me.grdRegime.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdRegime.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdRegime.ColonneSelect = Nothing
        Me.grdRegime.ColToSearch = Nothing
        Me.grdRegime.ColumnsSortedByValue = CType(resources.GetObject("grdRegime.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRegime.CreationFilter = Nothing
        Me.grdRegime.DataErrorCellAppearance = Appearance37
        Me.grdRegime.DataSource = Nothing
        Me.grdRegime.DefaultRowHeight = -1
        Me.grdRegime.ExpandDetail = True
        Me.grdRegime.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdRegime.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdRegime.LigneActive = 0
        Me.grdRegime.Location = New System.Drawing.Point(15, 221)
        Me.grdRegime.MarqueeText = ""
        Me.grdRegime.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdRegime.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdRegime.Name = "grdRegime"
        Me.grdRegime.NbSelect = 0
        Me.grdRegime.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdRegime.RowSelectorWidth = 0
        Me.grdRegime.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdRegime.RowSpacingBefore = -1
        Me.grdRegime.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRegime.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdRegime.Size = New System.Drawing.Size(807, 294)
        Me.grdRegime.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRegime.TabIndex = 1
        Me.grdRegime.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRegime.ToolTipText = ""
        Me.grdRegime.UnSelectRow = True
        Me.grdRegime.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(292, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Configuration des qualités"
        '
        'tabPageSelf
        '
        Me.tabPageSelf.Controls.Add(Me.grpSemaine)
        Me.tabPageSelf.Controls.Add(Me.grpEdition)
        Me.tabPageSelf.Controls.Add(Me.cmdJoursOuvres)
        Me.tabPageSelf.Controls.Add(Me.cmdAppliquerGrilleSelf)
        Me.tabPageSelf.Controls.Add(Me.lblTitreSelf)
        Me.tabPageSelf.Controls.Add(Me.BoutonsGrilleSelf)
        Me.tabPageSelf.Controls.Add(Me.pnlGrilleSelf)
        Me.tabPageSelf.Controls.Add(Me.grdGrilleSelf)
        Me.tabPageSelf.Controls.Add(Me.tabSemaineSelf)
        Me.tabPageSelf.Location = New System.Drawing.Point(2, 34)
        Me.tabPageSelf.Name = "tabPageSelf"
        Me.tabPageSelf.Size = New System.Drawing.Size(1008, 533)
        '
        'grpSemaine
        '
        Appearance3.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpSemaine.Appearance = Appearance3
        Me.grpSemaine.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpSemaine.Controls.Add(Me.updConfig_Semaine_Actuel)
        Me.grpSemaine.Controls.Add(Me.updConfig_Nb_Semaine)
        Me.grpSemaine.Controls.Add(Me.lblTitreConfig_Nb_Semaine)
        Me.grpSemaine.Controls.Add(Me.lblTitreConfig_Semaine_Actuel)
        Me.grpSemaine.Enabled = False
        Me.grpSemaine.Location = New System.Drawing.Point(811, 239)
        Me.grpSemaine.Name = "grpSemaine"
        Me.grpSemaine.Size = New System.Drawing.Size(183, 99)
        Me.grpSemaine.TabIndex = 43
        Me.grpSemaine.Text = "Gestion des semaines"
        '
        'updConfig_Semaine_Actuel
        '
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance34.FontData.BoldAsString = "False"
        Appearance34.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance34.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.updConfig_Semaine_Actuel.Appearance = Appearance34
        Me.updConfig_Semaine_Actuel.Location = New System.Drawing.Point(117, 55)
        Me.updConfig_Semaine_Actuel.MaskInput = "nnn"
        Me.updConfig_Semaine_Actuel.MaxValue = 52
        Me.updConfig_Semaine_Actuel.MinValue = 1
        Me.updConfig_Semaine_Actuel.Name = "updConfig_Semaine_Actuel"
        Me.updConfig_Semaine_Actuel.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updConfig_Semaine_Actuel.Size = New System.Drawing.Size(57, 22)
        Me.updConfig_Semaine_Actuel.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.updConfig_Semaine_Actuel.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.updConfig_Semaine_Actuel, "Semaine actuellement utilisée")
        '
        'updConfig_Nb_Semaine
        '
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance33.FontData.BoldAsString = "False"
        Appearance33.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance33.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.updConfig_Nb_Semaine.Appearance = Appearance33
        Me.updConfig_Nb_Semaine.Location = New System.Drawing.Point(117, 29)
        Me.updConfig_Nb_Semaine.MaskInput = "nnn"
        Me.updConfig_Nb_Semaine.MaxValue = 52
        Me.updConfig_Nb_Semaine.MinValue = 1
        Me.updConfig_Nb_Semaine.Name = "updConfig_Nb_Semaine"
        Me.updConfig_Nb_Semaine.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updConfig_Nb_Semaine.Size = New System.Drawing.Size(57, 22)
        Me.updConfig_Nb_Semaine.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.updConfig_Nb_Semaine.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.updConfig_Nb_Semaine, "Nombre de semaine de roulement à utiliser")
        '
        'lblTitreConfig_Nb_Semaine
        '
        Appearance32.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreConfig_Nb_Semaine.Appearance = Appearance32
        Me.lblTitreConfig_Nb_Semaine.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfig_Nb_Semaine.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreConfig_Nb_Semaine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreConfig_Nb_Semaine.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfig_Nb_Semaine.Location = New System.Drawing.Point(10, 29)
        Me.lblTitreConfig_Nb_Semaine.Name = "lblTitreConfig_Nb_Semaine"
        Me.lblTitreConfig_Nb_Semaine.Size = New System.Drawing.Size(138, 18)
        Me.lblTitreConfig_Nb_Semaine.TabIndex = 0
        Me.lblTitreConfig_Nb_Semaine.Text = "Nombre de sem."
        '
        'lblTitreConfig_Semaine_Actuel
        '
        Appearance31.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreConfig_Semaine_Actuel.Appearance = Appearance31
        Me.lblTitreConfig_Semaine_Actuel.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfig_Semaine_Actuel.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreConfig_Semaine_Actuel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreConfig_Semaine_Actuel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfig_Semaine_Actuel.Location = New System.Drawing.Point(10, 59)
        Me.lblTitreConfig_Semaine_Actuel.Name = "lblTitreConfig_Semaine_Actuel"
        Me.lblTitreConfig_Semaine_Actuel.Size = New System.Drawing.Size(138, 18)
        Me.lblTitreConfig_Semaine_Actuel.TabIndex = 0
        Me.lblTitreConfig_Semaine_Actuel.Text = "Semaine actuelle"
        '
        'grpEdition
        '
        Me.grpEdition.Controls.Add(Me.optImpressionGrilleSelf)
        Me.grpEdition.Controls.Add(Me.cmdEditionImprimerGrilleSelf)
        Me.grpEdition.Controls.Add(Me.cboImprimanteGrilleSelf)
        Me.grpEdition.Location = New System.Drawing.Point(811, 363)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(183, 156)
        Me.grpEdition.TabIndex = 42
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Imprimer"
        '
        'optImpressionGrilleSelf
        '
        Me.optImpressionGrilleSelf.BackColor = System.Drawing.Color.Transparent
        Me.optImpressionGrilleSelf.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optImpressionGrilleSelf.CheckedIndex = 0
        ValueListItem1.DataValue = "Jour"
        ValueListItem1.DisplayText = "Regrouper par jour"
        ValueListItem2.DataValue = "Usage"
        ValueListItem2.DisplayText = "Regrouper par repas"
        Me.optImpressionGrilleSelf.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optImpressionGrilleSelf.ItemSpacingVertical = 12
        Me.optImpressionGrilleSelf.Location = New System.Drawing.Point(10, 20)
        Me.optImpressionGrilleSelf.Margin = New System.Windows.Forms.Padding(15, 3, 3, 3)
        Me.optImpressionGrilleSelf.Name = "optImpressionGrilleSelf"
        Me.optImpressionGrilleSelf.Size = New System.Drawing.Size(149, 56)
        Me.optImpressionGrilleSelf.TabIndex = 42
        Me.optImpressionGrilleSelf.Text = "Regrouper par jour"
        '
        'cmdEditionImprimerGrilleSelf
        '
        Me.cmdEditionImprimerGrilleSelf.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionImprimerGrilleSelf.Location = New System.Drawing.Point(97, 114)
        Me.cmdEditionImprimerGrilleSelf.Name = "cmdEditionImprimerGrilleSelf"
        Me.cmdEditionImprimerGrilleSelf.Size = New System.Drawing.Size(77, 32)
        Me.cmdEditionImprimerGrilleSelf.TabIndex = 9
        '
        'cboImprimanteGrilleSelf
        '
        Me.cboImprimanteGrilleSelf.BackColor = System.Drawing.SystemColors.Control
        Me.cboImprimanteGrilleSelf.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimanteGrilleSelf.Location = New System.Drawing.Point(10, 84)
        Me.cboImprimanteGrilleSelf.Name = "cboImprimanteGrilleSelf"
        Me.cboImprimanteGrilleSelf.PrinterName = ""
        Me.cboImprimanteGrilleSelf.PrinterSelectedIsDefault = False
        Me.cboImprimanteGrilleSelf.Size = New System.Drawing.Size(164, 24)
        Me.cboImprimanteGrilleSelf.TabIndex = 41
        '
        'cmdJoursOuvres
        '
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Me.cmdJoursOuvres.Appearance = Appearance27
        Me.cmdJoursOuvres.BackColor = System.Drawing.Color.Transparent
        Me.cmdJoursOuvres.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdJoursOuvres.Location = New System.Drawing.Point(916, 176)
        Me.cmdJoursOuvres.Name = "cmdJoursOuvres"
        Me.cmdJoursOuvres.Size = New System.Drawing.Size(78, 47)
        Me.cmdJoursOuvres.TabIndex = 5
        Me.cmdJoursOuvres.Text = "Jours ouvrés"
        '
        'cmdAppliquerGrilleSelf
        '
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        Me.cmdAppliquerGrilleSelf.Appearance = Appearance28
        Me.cmdAppliquerGrilleSelf.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerGrilleSelf.ImageSize = New System.Drawing.Size(13, 13)
        Me.cmdAppliquerGrilleSelf.Location = New System.Drawing.Point(811, 176)
        Me.cmdAppliquerGrilleSelf.Name = "cmdAppliquerGrilleSelf"
        Me.cmdAppliquerGrilleSelf.Size = New System.Drawing.Size(78, 47)
        Me.cmdAppliquerGrilleSelf.TabIndex = 5
        Me.cmdAppliquerGrilleSelf.Text = "Propager une grille"
        '
        'lblTitreSelf
        '
        Me.lblTitreSelf.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreSelf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSelf.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreSelf.Name = "lblTitreSelf"
        Me.lblTitreSelf.Size = New System.Drawing.Size(620, 24)
        Me.lblTitreSelf.TabIndex = 0
        Me.lblTitreSelf.Text = "Configuration des grilles de jours (et heures) d'accès au Self"
        '
        'BoutonsGrilleSelf
        '
        Me.BoutonsGrilleSelf.Ajout = True
        Me.BoutonsGrilleSelf.AjoutEnabled = True
        Me.BoutonsGrilleSelf.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsGrilleSelf.Cancel = False
        Me.BoutonsGrilleSelf.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsGrilleSelf.Location = New System.Drawing.Point(811, 57)
        Me.BoutonsGrilleSelf.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsGrilleSelf.Modification = True
        Me.BoutonsGrilleSelf.ModificationEnabled = True
        Me.BoutonsGrilleSelf.Name = "BoutonsGrilleSelf"
        Me.BoutonsGrilleSelf.Size = New System.Drawing.Size(84, 104)
        Me.BoutonsGrilleSelf.Suppression = True
        Me.BoutonsGrilleSelf.SuppressionEnabled = True
        Me.BoutonsGrilleSelf.TabIndex = 2
        Me.BoutonsGrilleSelf.TextAjouter = "Ajouter"
        Me.BoutonsGrilleSelf.TextAnnuler = "Annuler"
        Me.BoutonsGrilleSelf.TextModifier = "Modifier"
        Me.BoutonsGrilleSelf.TextSupprimer = "Supprimer"
        '
        'pnlGrilleSelf
        '
        Me.pnlGrilleSelf.BackColor = System.Drawing.Color.Transparent
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfMer)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure1)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure2)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure3)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure4)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure5)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure6)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure7)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure8)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure9)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure10)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure11)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure12)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure13)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfDim)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfSam)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfVen)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfJeu)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfMar)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfLun)
        Me.pnlGrilleSelf.Controls.Add(Me.GrilleSemaineSelf)
        Me.pnlGrilleSelf.Location = New System.Drawing.Point(966, 89)
        Me.pnlGrilleSelf.Name = "pnlGrilleSelf"
        Me.pnlGrilleSelf.Size = New System.Drawing.Size(695, 230)
        Me.pnlGrilleSelf.TabIndex = 4
        Me.pnlGrilleSelf.Visible = False
        '
        'lblTitreGrilleSelfMer
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfMer.Appearance = Appearance13
        Me.lblTitreGrilleSelfMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfMer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfMer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfMer.Location = New System.Drawing.Point(4, 82)
        Me.lblTitreGrilleSelfMer.Name = "lblTitreGrilleSelfMer"
        Me.lblTitreGrilleSelfMer.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfMer.TabIndex = 0
        Me.lblTitreGrilleSelfMer.Text = "Mercredi"
        '
        'lblHeure1
        '
        Me.lblHeure1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure1.Location = New System.Drawing.Point(48, 10)
        Me.lblHeure1.Name = "lblHeure1"
        Me.lblHeure1.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure1.TabIndex = 0
        Me.lblHeure1.Text = "05h01"
        '
        'lblHeure2
        '
        Me.lblHeure2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure2.Location = New System.Drawing.Point(98, 10)
        Me.lblHeure2.Name = "lblHeure2"
        Me.lblHeure2.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure2.TabIndex = 0
        Me.lblHeure2.Text = "05h30"
        '
        'lblHeure3
        '
        Me.lblHeure3.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure3.Location = New System.Drawing.Point(148, 10)
        Me.lblHeure3.Name = "lblHeure3"
        Me.lblHeure3.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure3.TabIndex = 0
        Me.lblHeure3.Text = "06h00"
        '
        'lblHeure4
        '
        Me.lblHeure4.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure4.Location = New System.Drawing.Point(198, 10)
        Me.lblHeure4.Name = "lblHeure4"
        Me.lblHeure4.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure4.TabIndex = 0
        Me.lblHeure4.Text = "06h30"
        '
        'lblHeure5
        '
        Me.lblHeure5.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure5.Location = New System.Drawing.Point(246, 10)
        Me.lblHeure5.Name = "lblHeure5"
        Me.lblHeure5.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure5.TabIndex = 0
        Me.lblHeure5.Text = "07h00"
        '
        'lblHeure6
        '
        Me.lblHeure6.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure6.Location = New System.Drawing.Point(296, 10)
        Me.lblHeure6.Name = "lblHeure6"
        Me.lblHeure6.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure6.TabIndex = 0
        Me.lblHeure6.Text = "07h30"
        '
        'lblHeure7
        '
        Me.lblHeure7.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure7.Location = New System.Drawing.Point(347, 10)
        Me.lblHeure7.Name = "lblHeure7"
        Me.lblHeure7.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure7.TabIndex = 0
        Me.lblHeure7.Text = "08h00"
        '
        'lblHeure8
        '
        Me.lblHeure8.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure8.Location = New System.Drawing.Point(397, 10)
        Me.lblHeure8.Name = "lblHeure8"
        Me.lblHeure8.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure8.TabIndex = 0
        Me.lblHeure8.Text = "08h30"
        '
        'lblHeure9
        '
        Me.lblHeure9.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure9.Location = New System.Drawing.Point(447, 10)
        Me.lblHeure9.Name = "lblHeure9"
        Me.lblHeure9.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure9.TabIndex = 0
        Me.lblHeure9.Text = "09h00"
        '
        'lblHeure10
        '
        Me.lblHeure10.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure10.Location = New System.Drawing.Point(497, 10)
        Me.lblHeure10.Name = "lblHeure10"
        Me.lblHeure10.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure10.TabIndex = 0
        Me.lblHeure10.Text = "09h30"
        '
        'lblHeure11
        '
        Me.lblHeure11.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure11.Location = New System.Drawing.Point(546, 10)
        Me.lblHeure11.Name = "lblHeure11"
        Me.lblHeure11.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure11.TabIndex = 0
        Me.lblHeure11.Text = "10h00"
        '
        'lblHeure12
        '
        Me.lblHeure12.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure12.Location = New System.Drawing.Point(595, 10)
        Me.lblHeure12.Name = "lblHeure12"
        Me.lblHeure12.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure12.TabIndex = 0
        Me.lblHeure12.Text = "10h30"
        '
        'lblHeure13
        '
        Me.lblHeure13.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure13.Location = New System.Drawing.Point(644, 10)
        Me.lblHeure13.Name = "lblHeure13"
        Me.lblHeure13.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure13.TabIndex = 0
        Me.lblHeure13.Text = "11h00"
        '
        'lblTitreGrilleSelfDim
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfDim.Appearance = Appearance1
        Me.lblTitreGrilleSelfDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfDim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfDim.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfDim.Location = New System.Drawing.Point(4, 194)
        Me.lblTitreGrilleSelfDim.Name = "lblTitreGrilleSelfDim"
        Me.lblTitreGrilleSelfDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfDim.TabIndex = 0
        Me.lblTitreGrilleSelfDim.Text = "Dimanche"
        '
        'lblTitreGrilleSelfSam
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfSam.Appearance = Appearance14
        Me.lblTitreGrilleSelfSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfSam.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfSam.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfSam.Location = New System.Drawing.Point(4, 166)
        Me.lblTitreGrilleSelfSam.Name = "lblTitreGrilleSelfSam"
        Me.lblTitreGrilleSelfSam.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfSam.TabIndex = 0
        Me.lblTitreGrilleSelfSam.Text = "Samedi"
        '
        'lblTitreGrilleSelfVen
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfVen.Appearance = Appearance12
        Me.lblTitreGrilleSelfVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfVen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfVen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfVen.Location = New System.Drawing.Point(4, 138)
        Me.lblTitreGrilleSelfVen.Name = "lblTitreGrilleSelfVen"
        Me.lblTitreGrilleSelfVen.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfVen.TabIndex = 0
        Me.lblTitreGrilleSelfVen.Text = "Vendredi"
        '
        'lblTitreGrilleSelfJeu
        '
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfJeu.Appearance = Appearance11
        Me.lblTitreGrilleSelfJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfJeu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfJeu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfJeu.Location = New System.Drawing.Point(4, 110)
        Me.lblTitreGrilleSelfJeu.Name = "lblTitreGrilleSelfJeu"
        Me.lblTitreGrilleSelfJeu.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfJeu.TabIndex = 0
        Me.lblTitreGrilleSelfJeu.Text = "Jeudi"
        '
        'lblTitreGrilleSelfMar
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfMar.Appearance = Appearance10
        Me.lblTitreGrilleSelfMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfMar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfMar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfMar.Location = New System.Drawing.Point(4, 54)
        Me.lblTitreGrilleSelfMar.Name = "lblTitreGrilleSelfMar"
        Me.lblTitreGrilleSelfMar.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfMar.TabIndex = 0
        Me.lblTitreGrilleSelfMar.Text = "Mardi"
        '
        'lblTitreGrilleSelfLun
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfLun.Appearance = Appearance9
        Me.lblTitreGrilleSelfLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfLun.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfLun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfLun.Location = New System.Drawing.Point(4, 26)
        Me.lblTitreGrilleSelfLun.Name = "lblTitreGrilleSelfLun"
        Me.lblTitreGrilleSelfLun.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfLun.TabIndex = 0
        Me.lblTitreGrilleSelfLun.Text = "Lundi"
        '
        'GrilleSemaineSelf
        '
        Me.GrilleSemaineSelf.AllowDrop = True
        Me.GrilleSemaineSelf.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.GrilleSemaineSelf.BackColor = System.Drawing.Color.Transparent
        Me.GrilleSemaineSelf.BeginTime = "08:00"
        Me.GrilleSemaineSelf.BoutonVisible = True
        Me.GrilleSemaineSelf.Location = New System.Drawing.Point(64, 26)
        Me.GrilleSemaineSelf.Name = "GrilleSemaineSelf"
        Me.GrilleSemaineSelf.NbJours = 7
        Me.GrilleSemaineSelf.NbMinuteSection = 5
        Me.GrilleSemaineSelf.NbSections = 72
        Me.GrilleSemaineSelf.Regroupements = 6
        Me.GrilleSemaineSelf.Size = New System.Drawing.Size(624, 192)
        Me.GrilleSemaineSelf.SpaceGroup = 2
        Me.GrilleSemaineSelf.SpaceJour = 2
        Me.GrilleSemaineSelf.TabIndex = 2
        Me.GrilleSemaineSelf.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.GrilleSemaineSelf.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'grdGrilleSelf
        '
        Me.grdGrilleSelf.ActiveCell = Nothing
        Me.grdGrilleSelf.ActiveRow = Nothing
        Me.grdGrilleSelf.AfficheAjoutPanier = False
        Me.grdGrilleSelf.AfficheAucuneDonnee = False
        Me.grdGrilleSelf.AfficheExpand = False
        Me.grdGrilleSelf.AfficheExportExcel = False
        Me.grdGrilleSelf.AfficheExportMail = False
        Me.grdGrilleSelf.AfficheImprimer = True
        Me.grdGrilleSelf.AfficheLigneActive = False
        Me.grdGrilleSelf.AfficheNbLigne = True
        Me.grdGrilleSelf.AfficheNbSelect = False
        Me.grdGrilleSelf.AfficheRecherche = False
        Me.grdGrilleSelf.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdGrilleSelf.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdGrilleSelf.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdGrilleSelf.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdGrilleSelf.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdGrilleSelf.ColonneSelect = Nothing
        Me.grdGrilleSelf.ColToSearch = Nothing
        Me.grdGrilleSelf.ColumnsSortedByValue = CType(resources.GetObject("grdGrilleSelf.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdGrilleSelf.CreationFilter = Nothing
        Me.grdGrilleSelf.DataErrorCellAppearance = Appearance18
        Me.grdGrilleSelf.DataSource = Nothing
        Me.grdGrilleSelf.DefaultRowHeight = -1
        Me.grdGrilleSelf.ExpandDetail = True
        Me.grdGrilleSelf.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Always
        Me.grdGrilleSelf.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdGrilleSelf.LigneActive = 0
        Me.grdGrilleSelf.Location = New System.Drawing.Point(15, 65)
        Me.grdGrilleSelf.MarqueeText = ""
        Me.grdGrilleSelf.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdGrilleSelf.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Detail
        Me.grdGrilleSelf.Name = "grdGrilleSelf"
        Me.grdGrilleSelf.NbSelect = 0
        Me.grdGrilleSelf.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdGrilleSelf.RowSelectorWidth = 0
        Me.grdGrilleSelf.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdGrilleSelf.RowSpacingBefore = -1
        Me.grdGrilleSelf.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdGrilleSelf.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdGrilleSelf.Size = New System.Drawing.Size(784, 462)
        Me.grdGrilleSelf.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdGrilleSelf.TabIndex = 1
        Me.grdGrilleSelf.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdGrilleSelf.ToolTipText = ""
        Me.grdGrilleSelf.UnSelectRow = True
        Me.grdGrilleSelf.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabSemaineSelf
        '
        Me.tabSemaineSelf.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance5.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance5.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabSemaineSelf.ClientAreaAppearance = Appearance5
        Me.tabSemaineSelf.Controls.Add(Me.tabSemaineSelfOnglet)
        Me.tabSemaineSelf.Location = New System.Drawing.Point(38, 98)
        Me.tabSemaineSelf.MinTabWidth = 100
        Me.tabSemaineSelf.Name = "tabSemaineSelf"
        Me.tabSemaineSelf.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.tabUsageSelf})
        Me.tabSemaineSelf.SharedControlsPage = Me.tabSemaineSelfOnglet
        Me.tabSemaineSelf.Size = New System.Drawing.Size(722, 341)
        Me.tabSemaineSelf.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.PropertyPage
        Me.tabSemaineSelf.TabIndex = 4
        Me.tabSemaineSelf.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'tabSemaineSelfOnglet
        '
        Me.tabSemaineSelfOnglet.Controls.Add(Me.tabUsageSelf)
        Me.tabSemaineSelfOnglet.Location = New System.Drawing.Point(2, 21)
        Me.tabSemaineSelfOnglet.Name = "tabSemaineSelfOnglet"
        Me.tabSemaineSelfOnglet.Size = New System.Drawing.Size(718, 318)
        '
        'tabUsageSelf
        '
        Me.tabUsageSelf.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance6.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance6.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabUsageSelf.ClientAreaAppearance = Appearance6
        Me.tabUsageSelf.Controls.Add(Me.tabUsageSelfOnglet)
        Me.tabUsageSelf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabUsageSelf.Location = New System.Drawing.Point(49, 30)
        Me.tabUsageSelf.MinTabWidth = 100
        Me.tabUsageSelf.Name = "tabUsageSelf"
        Me.tabUsageSelf.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.cmdTouteSemaineSelf})
        Me.tabUsageSelf.SharedControlsPage = Me.tabUsageSelfOnglet
        Me.tabUsageSelf.Size = New System.Drawing.Size(710, 290)
        Me.tabUsageSelf.TabIndex = 4
        '
        'tabUsageSelfOnglet
        '
        Me.tabUsageSelfOnglet.Controls.Add(Me.cmdTouteSemaineSelf)
        Me.tabUsageSelfOnglet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabUsageSelfOnglet.Location = New System.Drawing.Point(2, 21)
        Me.tabUsageSelfOnglet.Name = "tabUsageSelfOnglet"
        Me.tabUsageSelfOnglet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tabUsageSelfOnglet.Size = New System.Drawing.Size(706, 267)
        '
        'cmdTouteSemaineSelf
        '
        Me.cmdTouteSemaineSelf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTouteSemaineSelf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdTouteSemaineSelf.Location = New System.Drawing.Point(421, 7)
        Me.cmdTouteSemaineSelf.Name = "cmdTouteSemaineSelf"
        Me.cmdTouteSemaineSelf.Size = New System.Drawing.Size(176, 26)
        Me.cmdTouteSemaineSelf.TabIndex = 1
        Me.cmdTouteSemaineSelf.Text = "Appliquer à toutes les semaines"
        '
        'tabPageCafet
        '
        Me.tabPageCafet.Controls.Add(Me.cmdAppliquerGrilleCafet)
        Me.tabPageCafet.Controls.Add(Me.lblTitreCafet)
        Me.tabPageCafet.Controls.Add(Me.BoutonsGrilleCafet)
        Me.tabPageCafet.Controls.Add(Me.pnlGrilleCafet)
        Me.tabPageCafet.Controls.Add(Me.grdGrilleCafet)
        Me.tabPageCafet.Controls.Add(Me.tabSemaineCafet)
        Me.tabPageCafet.Controls.Add(Me.tabUsageCafet)
        Me.tabPageCafet.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCafet.Name = "tabPageCafet"
        Me.tabPageCafet.Size = New System.Drawing.Size(1008, 533)
        '
        'cmdAppliquerGrilleCafet
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdAppliquerGrilleCafet.Appearance = Appearance4
        Me.cmdAppliquerGrilleCafet.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerGrilleCafet.ImageSize = New System.Drawing.Size(13, 13)
        Me.cmdAppliquerGrilleCafet.Location = New System.Drawing.Point(816, 207)
        Me.cmdAppliquerGrilleCafet.Name = "cmdAppliquerGrilleCafet"
        Me.cmdAppliquerGrilleCafet.Size = New System.Drawing.Size(78, 47)
        Me.cmdAppliquerGrilleCafet.TabIndex = 6
        Me.cmdAppliquerGrilleCafet.Text = "Propager une grille"
        '
        'lblTitreCafet
        '
        Me.lblTitreCafet.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreCafet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCafet.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreCafet.Name = "lblTitreCafet"
        Me.lblTitreCafet.Size = New System.Drawing.Size(767, 24)
        Me.lblTitreCafet.TabIndex = 0
        Me.lblTitreCafet.Text = "Configuration des grilles d'accès à la cafétéria"
        '
        'BoutonsGrilleCafet
        '
        Me.BoutonsGrilleCafet.Ajout = True
        Me.BoutonsGrilleCafet.AjoutEnabled = True
        Me.BoutonsGrilleCafet.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsGrilleCafet.Cancel = False
        Me.BoutonsGrilleCafet.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsGrilleCafet.Location = New System.Drawing.Point(815, 57)
        Me.BoutonsGrilleCafet.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsGrilleCafet.Modification = True
        Me.BoutonsGrilleCafet.ModificationEnabled = True
        Me.BoutonsGrilleCafet.Name = "BoutonsGrilleCafet"
        Me.BoutonsGrilleCafet.Size = New System.Drawing.Size(84, 104)
        Me.BoutonsGrilleCafet.Suppression = True
        Me.BoutonsGrilleCafet.SuppressionEnabled = True
        Me.BoutonsGrilleCafet.TabIndex = 2
        Me.BoutonsGrilleCafet.TextAjouter = "Ajouter"
        Me.BoutonsGrilleCafet.TextAnnuler = "Annuler"
        Me.BoutonsGrilleCafet.TextModifier = "Modifier"
        Me.BoutonsGrilleCafet.TextSupprimer = "Supprimer"
        '
        'pnlGrilleCafet
        '
        Me.pnlGrilleCafet.BackColor = System.Drawing.Color.Transparent
        Me.pnlGrilleCafet.Controls.Add(Me.optCafetDim)
        Me.pnlGrilleCafet.Controls.Add(Me.optCafetSam)
        Me.pnlGrilleCafet.Controls.Add(Me.optCafetVen)
        Me.pnlGrilleCafet.Controls.Add(Me.optCafetJeu)
        Me.pnlGrilleCafet.Controls.Add(Me.optCafetMer)
        Me.pnlGrilleCafet.Controls.Add(Me.optCafetMar)
        Me.pnlGrilleCafet.Controls.Add(Me.optCafetLun)
        Me.pnlGrilleCafet.Controls.Add(Me.lblTitreGrilleCafetMer)
        Me.pnlGrilleCafet.Controls.Add(Me.lblTitreGrilleCafetDim)
        Me.pnlGrilleCafet.Controls.Add(Me.lblTitreGrilleCafetSam)
        Me.pnlGrilleCafet.Controls.Add(Me.lblTitreGrilleCafetVen)
        Me.pnlGrilleCafet.Controls.Add(Me.lblTitreGrilleCafetJeu)
        Me.pnlGrilleCafet.Controls.Add(Me.lblTitreGrilleCafetMar)
        Me.pnlGrilleCafet.Controls.Add(Me.lblTitreGrilleCafetLun)
        Me.pnlGrilleCafet.Location = New System.Drawing.Point(97, 202)
        Me.pnlGrilleCafet.Name = "pnlGrilleCafet"
        Me.pnlGrilleCafet.Size = New System.Drawing.Size(695, 230)
        Me.pnlGrilleCafet.TabIndex = 4
        Me.pnlGrilleCafet.Visible = False
        '
        'optCafetDim
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance7.FontData.BoldAsString = "False"
        Me.optCafetDim.Appearance = Appearance7
        Me.optCafetDim.BackColor = System.Drawing.Color.Transparent
        Me.optCafetDim.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafetDim.CheckedIndex = 0
        ValueListItem7.DataValue = "1"
        ValueListItem7.DisplayText = "Oui"
        ValueListItem8.DataValue = "0"
        ValueListItem8.DisplayText = "Non"
        Me.optCafetDim.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem7, ValueListItem8})
        Me.optCafetDim.ItemSpacingVertical = 5
        Me.optCafetDim.Location = New System.Drawing.Point(66, 193)
        Me.optCafetDim.Name = "optCafetDim"
        Me.optCafetDim.Size = New System.Drawing.Size(84, 19)
        Me.optCafetDim.TabIndex = 7
        Me.optCafetDim.Text = "Oui"
        '
        'optCafetSam
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance8.FontData.BoldAsString = "False"
        Me.optCafetSam.Appearance = Appearance8
        Me.optCafetSam.BackColor = System.Drawing.Color.Transparent
        Me.optCafetSam.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafetSam.CheckedIndex = 0
        ValueListItem11.DataValue = "1"
        ValueListItem11.DisplayText = "Oui"
        ValueListItem12.DataValue = "0"
        ValueListItem12.DisplayText = "Non"
        Me.optCafetSam.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12})
        Me.optCafetSam.ItemSpacingVertical = 5
        Me.optCafetSam.Location = New System.Drawing.Point(66, 165)
        Me.optCafetSam.Name = "optCafetSam"
        Me.optCafetSam.Size = New System.Drawing.Size(84, 19)
        Me.optCafetSam.TabIndex = 6
        Me.optCafetSam.Text = "Oui"
        '
        'optCafetVen
        '
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Appearance25.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance25.FontData.BoldAsString = "False"
        Me.optCafetVen.Appearance = Appearance25
        Me.optCafetVen.BackColor = System.Drawing.Color.Transparent
        Me.optCafetVen.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafetVen.CheckedIndex = 0
        ValueListItem13.DataValue = "1"
        ValueListItem13.DisplayText = "Oui"
        ValueListItem14.DataValue = "0"
        ValueListItem14.DisplayText = "Non"
        Me.optCafetVen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem13, ValueListItem14})
        Me.optCafetVen.ItemSpacingVertical = 5
        Me.optCafetVen.Location = New System.Drawing.Point(66, 137)
        Me.optCafetVen.Name = "optCafetVen"
        Me.optCafetVen.Size = New System.Drawing.Size(84, 19)
        Me.optCafetVen.TabIndex = 5
        Me.optCafetVen.Text = "Oui"
        '
        'optCafetJeu
        '
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Appearance26.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance26.FontData.BoldAsString = "False"
        Me.optCafetJeu.Appearance = Appearance26
        Me.optCafetJeu.BackColor = System.Drawing.Color.Transparent
        Me.optCafetJeu.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafetJeu.CheckedIndex = 0
        ValueListItem3.DataValue = "1"
        ValueListItem3.DisplayText = "Oui"
        ValueListItem4.DataValue = "0"
        ValueListItem4.DisplayText = "Non"
        Me.optCafetJeu.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optCafetJeu.ItemSpacingVertical = 5
        Me.optCafetJeu.Location = New System.Drawing.Point(66, 109)
        Me.optCafetJeu.Name = "optCafetJeu"
        Me.optCafetJeu.Size = New System.Drawing.Size(84, 19)
        Me.optCafetJeu.TabIndex = 4
        Me.optCafetJeu.Text = "Oui"
        '
        'optCafetMer
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Appearance15.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance15.FontData.BoldAsString = "False"
        Me.optCafetMer.Appearance = Appearance15
        Me.optCafetMer.BackColor = System.Drawing.Color.Transparent
        Me.optCafetMer.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafetMer.CheckedIndex = 0
        ValueListItem9.DataValue = "1"
        ValueListItem9.DisplayText = "Oui"
        ValueListItem10.DataValue = "0"
        ValueListItem10.DisplayText = "Non"
        Me.optCafetMer.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10})
        Me.optCafetMer.ItemSpacingVertical = 5
        Me.optCafetMer.Location = New System.Drawing.Point(66, 81)
        Me.optCafetMer.Name = "optCafetMer"
        Me.optCafetMer.Size = New System.Drawing.Size(84, 19)
        Me.optCafetMer.TabIndex = 3
        Me.optCafetMer.Text = "Oui"
        '
        'optCafetMar
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Appearance17.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance17.FontData.BoldAsString = "False"
        Me.optCafetMar.Appearance = Appearance17
        Me.optCafetMar.BackColor = System.Drawing.Color.Transparent
        Me.optCafetMar.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafetMar.CheckedIndex = 0
        ValueListItem5.DataValue = "1"
        ValueListItem5.DisplayText = "Oui"
        ValueListItem6.DataValue = "0"
        ValueListItem6.DisplayText = "Non"
        Me.optCafetMar.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6})
        Me.optCafetMar.ItemSpacingVertical = 5
        Me.optCafetMar.Location = New System.Drawing.Point(66, 53)
        Me.optCafetMar.Name = "optCafetMar"
        Me.optCafetMar.Size = New System.Drawing.Size(84, 19)
        Me.optCafetMar.TabIndex = 2
        Me.optCafetMar.Text = "Oui"
        '
        'optCafetLun
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Appearance16.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance16.FontData.BoldAsString = "False"
        Me.optCafetLun.Appearance = Appearance16
        Me.optCafetLun.BackColor = System.Drawing.Color.Transparent
        Me.optCafetLun.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafetLun.CheckedIndex = 0
        ValueListItem15.DataValue = "1"
        ValueListItem15.DisplayText = "Oui"
        ValueListItem16.DataValue = "0"
        ValueListItem16.DisplayText = "Non"
        Me.optCafetLun.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem15, ValueListItem16})
        Me.optCafetLun.ItemSpacingVertical = 5
        Me.optCafetLun.Location = New System.Drawing.Point(66, 25)
        Me.optCafetLun.Name = "optCafetLun"
        Me.optCafetLun.Size = New System.Drawing.Size(84, 19)
        Me.optCafetLun.TabIndex = 1
        Me.optCafetLun.Text = "Oui"
        '
        'lblTitreGrilleCafetMer
        '
        Appearance24.ForeColor = System.Drawing.Color.Black
        Appearance24.TextHAlignAsString = "Left"
        Appearance24.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleCafetMer.Appearance = Appearance24
        Me.lblTitreGrilleCafetMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleCafetMer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleCafetMer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleCafetMer.Location = New System.Drawing.Point(4, 82)
        Me.lblTitreGrilleCafetMer.Name = "lblTitreGrilleCafetMer"
        Me.lblTitreGrilleCafetMer.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleCafetMer.TabIndex = 0
        Me.lblTitreGrilleCafetMer.Text = "Mercredi"
        '
        'lblTitreGrilleCafetDim
        '
        Appearance22.ForeColor = System.Drawing.Color.Black
        Appearance22.TextHAlignAsString = "Left"
        Appearance22.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleCafetDim.Appearance = Appearance22
        Me.lblTitreGrilleCafetDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleCafetDim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleCafetDim.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleCafetDim.Location = New System.Drawing.Point(4, 194)
        Me.lblTitreGrilleCafetDim.Name = "lblTitreGrilleCafetDim"
        Me.lblTitreGrilleCafetDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleCafetDim.TabIndex = 0
        Me.lblTitreGrilleCafetDim.Text = "Dimanche"
        '
        'lblTitreGrilleCafetSam
        '
        Appearance23.ForeColor = System.Drawing.Color.Black
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleCafetSam.Appearance = Appearance23
        Me.lblTitreGrilleCafetSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleCafetSam.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleCafetSam.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleCafetSam.Location = New System.Drawing.Point(4, 166)
        Me.lblTitreGrilleCafetSam.Name = "lblTitreGrilleCafetSam"
        Me.lblTitreGrilleCafetSam.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleCafetSam.TabIndex = 0
        Me.lblTitreGrilleCafetSam.Text = "Samedi"
        '
        'lblTitreGrilleCafetVen
        '
        Appearance21.ForeColor = System.Drawing.Color.Black
        Appearance21.TextHAlignAsString = "Left"
        Appearance21.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleCafetVen.Appearance = Appearance21
        Me.lblTitreGrilleCafetVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleCafetVen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleCafetVen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleCafetVen.Location = New System.Drawing.Point(4, 138)
        Me.lblTitreGrilleCafetVen.Name = "lblTitreGrilleCafetVen"
        Me.lblTitreGrilleCafetVen.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleCafetVen.TabIndex = 0
        Me.lblTitreGrilleCafetVen.Text = "Vendredi"
        '
        'lblTitreGrilleCafetJeu
        '
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.TextHAlignAsString = "Left"
        Appearance20.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleCafetJeu.Appearance = Appearance20
        Me.lblTitreGrilleCafetJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleCafetJeu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleCafetJeu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleCafetJeu.Location = New System.Drawing.Point(4, 110)
        Me.lblTitreGrilleCafetJeu.Name = "lblTitreGrilleCafetJeu"
        Me.lblTitreGrilleCafetJeu.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleCafetJeu.TabIndex = 0
        Me.lblTitreGrilleCafetJeu.Text = "Jeudi"
        '
        'lblTitreGrilleCafetMar
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleCafetMar.Appearance = Appearance19
        Me.lblTitreGrilleCafetMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleCafetMar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleCafetMar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleCafetMar.Location = New System.Drawing.Point(4, 54)
        Me.lblTitreGrilleCafetMar.Name = "lblTitreGrilleCafetMar"
        Me.lblTitreGrilleCafetMar.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleCafetMar.TabIndex = 0
        Me.lblTitreGrilleCafetMar.Text = "Mardi"
        '
        'lblTitreGrilleCafetLun
        '
        Appearance29.ForeColor = System.Drawing.Color.Black
        Appearance29.TextHAlignAsString = "Left"
        Appearance29.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleCafetLun.Appearance = Appearance29
        Me.lblTitreGrilleCafetLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleCafetLun.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleCafetLun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleCafetLun.Location = New System.Drawing.Point(4, 26)
        Me.lblTitreGrilleCafetLun.Name = "lblTitreGrilleCafetLun"
        Me.lblTitreGrilleCafetLun.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleCafetLun.TabIndex = 0
        Me.lblTitreGrilleCafetLun.Text = "Lundi"
        '
        'grdGrilleCafet
        '
        Me.grdGrilleCafet.ActiveCell = Nothing
        Me.grdGrilleCafet.ActiveRow = Nothing
        Me.grdGrilleCafet.AfficheAjoutPanier = False
        Me.grdGrilleCafet.AfficheAucuneDonnee = False
        Me.grdGrilleCafet.AfficheExpand = False
        Me.grdGrilleCafet.AfficheExportExcel = False
        Me.grdGrilleCafet.AfficheExportMail = False
        Me.grdGrilleCafet.AfficheImprimer = True
        Me.grdGrilleCafet.AfficheLigneActive = False
        Me.grdGrilleCafet.AfficheNbLigne = True
        Me.grdGrilleCafet.AfficheNbSelect = False
        Me.grdGrilleCafet.AfficheRecherche = False
        Me.grdGrilleCafet.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdGrilleCafet.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdGrilleCafet.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdGrilleCafet.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdGrilleCafet.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdGrilleCafet.ColonneSelect = Nothing
        Me.grdGrilleCafet.ColToSearch = Nothing
        Me.grdGrilleCafet.ColumnsSortedByValue = CType(resources.GetObject("grdGrilleCafet.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdGrilleCafet.CreationFilter = Nothing
        Me.grdGrilleCafet.DataErrorCellAppearance = Appearance35
        Me.grdGrilleCafet.DataSource = Nothing
        Me.grdGrilleCafet.DefaultRowHeight = -1
        Me.grdGrilleCafet.ExpandDetail = True
        Me.grdGrilleCafet.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Always
        Me.grdGrilleCafet.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdGrilleCafet.LigneActive = 0
        Me.grdGrilleCafet.Location = New System.Drawing.Point(15, 65)
        Me.grdGrilleCafet.MarqueeText = ""
        Me.grdGrilleCafet.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdGrilleCafet.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Detail
        Me.grdGrilleCafet.Name = "grdGrilleCafet"
        Me.grdGrilleCafet.NbSelect = 0
        Me.grdGrilleCafet.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdGrilleCafet.RowSelectorWidth = 0
        Me.grdGrilleCafet.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdGrilleCafet.RowSpacingBefore = -1
        Me.grdGrilleCafet.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdGrilleCafet.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdGrilleCafet.Size = New System.Drawing.Size(784, 462)
        Me.grdGrilleCafet.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdGrilleCafet.TabIndex = 1
        Me.grdGrilleCafet.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdGrilleCafet.ToolTipText = ""
        Me.grdGrilleCafet.UnSelectRow = True
        Me.grdGrilleCafet.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabSemaineCafet
        '
        Me.tabSemaineCafet.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance30.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance30.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabSemaineCafet.ClientAreaAppearance = Appearance30
        Me.tabSemaineCafet.Controls.Add(Me.tabSemaineCafetOnglet)
        Me.tabSemaineCafet.Location = New System.Drawing.Point(38, 98)
        Me.tabSemaineCafet.MinTabWidth = 100
        Me.tabSemaineCafet.Name = "tabSemaineCafet"
        Me.tabSemaineCafet.SharedControlsPage = Me.tabSemaineCafetOnglet
        Me.tabSemaineCafet.Size = New System.Drawing.Size(722, 341)
        Me.tabSemaineCafet.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.PropertyPage
        Me.tabSemaineCafet.TabIndex = 4
        Me.tabSemaineCafet.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'tabSemaineCafetOnglet
        '
        Me.tabSemaineCafetOnglet.Location = New System.Drawing.Point(2, 21)
        Me.tabSemaineCafetOnglet.Name = "tabSemaineCafetOnglet"
        Me.tabSemaineCafetOnglet.Size = New System.Drawing.Size(718, 318)
        '
        'tabUsageCafet
        '
        Me.tabUsageCafet.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance38.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance38.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabUsageCafet.ClientAreaAppearance = Appearance38
        Me.tabUsageCafet.Controls.Add(Me.tabUsageCafetOnglet)
        Me.tabUsageCafet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabUsageCafet.Location = New System.Drawing.Point(89, 148)
        Me.tabUsageCafet.MinTabWidth = 100
        Me.tabUsageCafet.Name = "tabUsageCafet"
        Me.tabUsageCafet.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.cmdTouteSemaineCafet})
        Me.tabUsageCafet.SharedControlsPage = Me.tabUsageCafetOnglet
        Me.tabUsageCafet.Size = New System.Drawing.Size(710, 290)
        Me.tabUsageCafet.TabIndex = 4
        '
        'tabUsageCafetOnglet
        '
        Me.tabUsageCafetOnglet.Controls.Add(Me.cmdTouteSemaineCafet)
        Me.tabUsageCafetOnglet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabUsageCafetOnglet.Location = New System.Drawing.Point(2, 21)
        Me.tabUsageCafetOnglet.Name = "tabUsageCafetOnglet"
        Me.tabUsageCafetOnglet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tabUsageCafetOnglet.Size = New System.Drawing.Size(706, 267)
        '
        'cmdTouteSemaineCafet
        '
        Me.cmdTouteSemaineCafet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTouteSemaineCafet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdTouteSemaineCafet.Location = New System.Drawing.Point(421, 7)
        Me.cmdTouteSemaineCafet.Name = "cmdTouteSemaineCafet"
        Me.cmdTouteSemaineCafet.Size = New System.Drawing.Size(176, 26)
        Me.cmdTouteSemaineCafet.TabIndex = 1
        Me.cmdTouteSemaineCafet.Text = "Appliquer à toutes les semaines"
        '
        'tabPageRecapPlageHoraire
        '
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.chkAfficherUniquementAttributionsIndividuelles)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.grpInfoRecapPlageHoraire)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.Label1)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.BoutonsRecapPlageHoraire)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.chkInclureSupprime)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.cboEtab)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.cmdAjoutPanier)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.cmdImprimer)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.cboPlageHoraire)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.grdHote)
        Me.tabPageRecapPlageHoraire.Controls.Add(Me.lblTitreHisto)
        Me.tabPageRecapPlageHoraire.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRecapPlageHoraire.Name = "tabPageRecapPlageHoraire"
        Me.tabPageRecapPlageHoraire.Size = New System.Drawing.Size(1008, 533)
        '
        'chkAfficherUniquementAttributionsIndividuelles
        '
        Me.chkAfficherUniquementAttributionsIndividuelles.AutoSize = True
        Me.chkAfficherUniquementAttributionsIndividuelles.Location = New System.Drawing.Point(556, 151)
        Me.chkAfficherUniquementAttributionsIndividuelles.Name = "chkAfficherUniquementAttributionsIndividuelles"
        Me.chkAfficherUniquementAttributionsIndividuelles.Size = New System.Drawing.Size(303, 17)
        Me.chkAfficherUniquementAttributionsIndividuelles.TabIndex = 148
        Me.chkAfficherUniquementAttributionsIndividuelles.Text = "Afficher uniquement les attributions individuelles"
        Me.chkAfficherUniquementAttributionsIndividuelles.UseVisualStyleBackColor = True
        '
        'grpInfoRecapPlageHoraire
        '
        Me.grpInfoRecapPlageHoraire.Controls.Add(Me.imgInfoRecapPlageHoraire)
        Me.grpInfoRecapPlageHoraire.Controls.Add(Me.lblInfoRecapPlageHoraire)
        Me.grpInfoRecapPlageHoraire.Location = New System.Drawing.Point(15, 39)
        Me.grpInfoRecapPlageHoraire.Name = "grpInfoRecapPlageHoraire"
        Me.grpInfoRecapPlageHoraire.Size = New System.Drawing.Size(844, 78)
        Me.grpInfoRecapPlageHoraire.TabIndex = 147
        Me.grpInfoRecapPlageHoraire.TabStop = False
        '
        'imgInfoRecapPlageHoraire
        '
        Appearance42.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoRecapPlageHoraire.Appearance = Appearance42
        Me.imgInfoRecapPlageHoraire.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoRecapPlageHoraire.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfoRecapPlageHoraire.Image = CType(resources.GetObject("imgInfoRecapPlageHoraire.Image"), Object)
        Me.imgInfoRecapPlageHoraire.Location = New System.Drawing.Point(11, 0)
        Me.imgInfoRecapPlageHoraire.Name = "imgInfoRecapPlageHoraire"
        Me.imgInfoRecapPlageHoraire.Size = New System.Drawing.Size(24, 24)
        Me.imgInfoRecapPlageHoraire.TabIndex = 0
        '
        'lblInfoRecapPlageHoraire
        '
        Me.lblInfoRecapPlageHoraire.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoRecapPlageHoraire.Location = New System.Drawing.Point(46, 17)
        Me.lblInfoRecapPlageHoraire.Name = "lblInfoRecapPlageHoraire"
        Me.lblInfoRecapPlageHoraire.Size = New System.Drawing.Size(786, 54)
        Me.lblInfoRecapPlageHoraire.TabIndex = 0
        Me.lblInfoRecapPlageHoraire.Text = resources.GetString("lblInfoRecapPlageHoraire.Text")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 143)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(234, 13)
        Me.Label1.TabIndex = 146
        Me.Label1.Text = "Afficher les hôtes ayant la grille d'accès"
        '
        'BoutonsRecapPlageHoraire
        '
        Me.BoutonsRecapPlageHoraire.Ajout = False
        Me.BoutonsRecapPlageHoraire.AjoutEnabled = True
        Me.BoutonsRecapPlageHoraire.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsRecapPlageHoraire.Cancel = False
        Me.BoutonsRecapPlageHoraire.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsRecapPlageHoraire.Location = New System.Drawing.Point(870, 167)
        Me.BoutonsRecapPlageHoraire.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsRecapPlageHoraire.Modification = False
        Me.BoutonsRecapPlageHoraire.ModificationEnabled = True
        Me.BoutonsRecapPlageHoraire.Name = "BoutonsRecapPlageHoraire"
        Me.BoutonsRecapPlageHoraire.Size = New System.Drawing.Size(83, 100)
        Me.BoutonsRecapPlageHoraire.Suppression = True
        Me.BoutonsRecapPlageHoraire.SuppressionEnabled = True
        Me.BoutonsRecapPlageHoraire.TabIndex = 145
        Me.BoutonsRecapPlageHoraire.TextAjouter = "Ajouter"
        Me.BoutonsRecapPlageHoraire.TextAnnuler = "Annuler"
        Me.BoutonsRecapPlageHoraire.TextModifier = "Modifier"
        Me.BoutonsRecapPlageHoraire.TextSupprimer = "Supprimer"
        '
        'chkInclureSupprime
        '
        Me.chkInclureSupprime.AutoSize = True
        Me.chkInclureSupprime.Location = New System.Drawing.Point(556, 132)
        Me.chkInclureSupprime.Name = "chkInclureSupprime"
        Me.chkInclureSupprime.Size = New System.Drawing.Size(193, 17)
        Me.chkInclureSupprime.TabIndex = 144
        Me.chkInclureSupprime.Text = "Inclure les fiches supprimées"
        Me.chkInclureSupprime.UseVisualStyleBackColor = True
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(542, 10)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(317, 23)
        Me.cboEtab.TabIndex = 143
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'cmdAjoutPanier
        '
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        Me.cmdAjoutPanier.Appearance = Appearance43
        Me.cmdAjoutPanier.BackColor = System.Drawing.Color.Transparent
        Me.cmdAjoutPanier.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdAjoutPanier.Location = New System.Drawing.Point(870, 273)
        Me.cmdAjoutPanier.Name = "cmdAjoutPanier"
        Me.cmdAjoutPanier.Size = New System.Drawing.Size(77, 70)
        Me.cmdAjoutPanier.TabIndex = 142
        Me.cmdAjoutPanier.Text = "Ajouter au panier"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.ForeColor = System.Drawing.Color.Black
        Me.cmdImprimer.Location = New System.Drawing.Point(870, 403)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(77, 32)
        Me.cmdImprimer.TabIndex = 141
        '
        'cboPlageHoraire
        '
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance45.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance45.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboPlageHoraire.Appearance = Appearance45
        Me.cboPlageHoraire.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboPlageHoraire.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPlageHoraire.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboPlageHoraire.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboPlageHoraire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPlageHoraire.Location = New System.Drawing.Point(258, 137)
        Me.cboPlageHoraire.Name = "cboPlageHoraire"
        Me.cboPlageHoraire.Size = New System.Drawing.Size(287, 23)
        Me.cboPlageHoraire.TabIndex = 140
        '
        'grdHote
        '
        Me.grdHote.AfficheAjoutPanier = False
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = False
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.Appli = Global.VELRELIA.Global.Appli.TSRestoPERS
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BackColor = System.Drawing.SystemColors.Control
        Me.grdHote.CheckBoxOnColumnHeaderGrid = False
        Me.grdHote.DataSource = Nothing
        Me.grdHote.Etab = 0
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance44.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance44.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.FontData.Name = "Tahoma"
        Appearance44.FontData.SizeInPoints = 8.0!
        Appearance44.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance44.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdHote.HeaderAppearance = Appearance44
        Me.grdHote.HeaderFontData = Appearance44.FontData
        Me.grdHote.Location = New System.Drawing.Point(15, 174)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.Name = "grdHote"
        Me.grdHote.Size = New System.Drawing.Size(844, 343)
        Me.grdHote.TabIndex = 139
        Me.grdHote.TextGrid = ""
        Me.grdHote.Valeur = ""
        Me.grdHote.ValeurArray = CType(resources.GetObject("grdHote.ValeurArray"), System.Collections.ArrayList)
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(437, 24)
        Me.lblTitreHisto.TabIndex = 138
        Me.lblTitreHisto.Text = "Récapitulatif des grilles d'accès attribuées"
        '
        'tabDroitResto
        '
        Appearance40.FontData.BoldAsString = "True"
        Me.tabDroitResto.ActiveTabAppearance = Appearance40
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabDroitResto.Appearance = Appearance41
        Me.tabDroitResto.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.tabDroitResto.ClientAreaAppearance = Appearance2
        Me.tabDroitResto.Controls.Add(Me.sharedPageDroitResto)
        Me.tabDroitResto.Controls.Add(Me.tabPageCafet)
        Me.tabDroitResto.Controls.Add(Me.tabPageSelf)
        Me.tabDroitResto.Controls.Add(Me.tabPageRegime)
        Me.tabDroitResto.Controls.Add(Me.tabPageRecapPlageHoraire)
        Me.tabDroitResto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabDroitResto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabDroitResto.Location = New System.Drawing.Point(0, 0)
        Me.tabDroitResto.MinTabWidth = 120
        Me.tabDroitResto.Name = "tabDroitResto"
        Appearance46.BackColor = System.Drawing.Color.White
        Appearance46.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance46.FontData.BoldAsString = "True"
        Appearance46.FontData.Name = "Trebuchet MS"
        Appearance46.FontData.SizeInPoints = 10.0!
        Me.tabDroitResto.SelectedTabAppearance = Appearance46
        Me.tabDroitResto.SharedControlsPage = Me.sharedPageDroitResto
        Me.tabDroitResto.Size = New System.Drawing.Size(1012, 569)
        Me.tabDroitResto.TabIndex = 0
        Tab111.Key = "Qualite"
        Tab111.TabPage = Me.tabPageRegime
        Tab111.Text = "Configuration des qualités"
        Tab2.Key = "Self"
        Tab2.TabPage = Me.tabPageSelf
        Tab2.Text = "Grilles jours (et heures) d'accès Self"
        Tab3.Key = "Cafet"
        Tab3.TabPage = Me.tabPageCafet
        Tab3.Text = "Grilles jours (et heures) d'accès Cafétéria"
        Tab4.Key = "RecapPlageHoraire"
        Tab4.TabPage = Me.tabPageRecapPlageHoraire
        Tab4.Text = "Récapitulatif des grilles attribuées"
        Me.tabDroitResto.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab111, Tab2, Tab3, Tab4})
        Me.tabDroitResto.TabSize = New System.Drawing.Size(0, 30)
        Me.tabDroitResto.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'sharedPageDroitResto
        '
        Me.sharedPageDroitResto.Location = New System.Drawing.Point(-10000, -10000)
        Me.sharedPageDroitResto.Name = "sharedPageDroitResto"
        Me.sharedPageDroitResto.Size = New System.Drawing.Size(1008, 533)
        '
        'frmPlageHoraire
        '
        Me.ClientSize = New System.Drawing.Size(1020, 598)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1020, 598)
        Me.Name = "frmPlageHoraire"
        Me.Text = "Configuration des qualités et des grilles d'accès à la restauration"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageRegime.ResumeLayout(False)
        CType(Me.uddTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfoRegime.ResumeLayout(False)
        CType(Me.uddCafet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uddSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSelf.ResumeLayout(False)
        CType(Me.grpSemaine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSemaine.ResumeLayout(False)
        Me.grpSemaine.PerformLayout()
        CType(Me.updConfig_Semaine_Actuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updConfig_Nb_Semaine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEdition.ResumeLayout(False)
        CType(Me.optImpressionGrilleSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGrilleSelf.ResumeLayout(False)
        CType(Me.tabSemaineSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSemaineSelf.ResumeLayout(False)
        Me.tabSemaineSelfOnglet.ResumeLayout(False)
        CType(Me.tabUsageSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUsageSelf.ResumeLayout(False)
        Me.tabUsageSelfOnglet.ResumeLayout(False)
        Me.tabPageCafet.ResumeLayout(False)
        Me.pnlGrilleCafet.ResumeLayout(False)
        CType(Me.optCafetDim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafetSam, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafetVen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafetJeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafetMer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafetMar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafetLun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabSemaineCafet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSemaineCafet.ResumeLayout(False)
        CType(Me.tabUsageCafet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUsageCafet.ResumeLayout(False)
        Me.tabUsageCafetOnglet.ResumeLayout(False)
        Me.tabPageRecapPlageHoraire.ResumeLayout(False)
        Me.tabPageRecapPlageHoraire.PerformLayout()
        Me.grpInfoRecapPlageHoraire.ResumeLayout(False)
        CType(Me.cboPlageHoraire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabDroitResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDroitResto.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
