Partial Public Class frmCollectivite
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents tabValraZo As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConfigValraZo As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsConfigValraZo As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreConfigValraZo As System.Windows.Forms.Label
    Friend WithEvents tabPageEditionValraZo As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpEditionValraZo As System.Windows.Forms.GroupBox
    Friend WithEvents grpImprimanteValraZo As System.Windows.Forms.GroupBox
    Friend WithEvents cboImprimanteValraZo As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdImprimerValraZo As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents lblTitreEditionValraZo As System.Windows.Forms.Label
    Friend WithEvents tabPageHistoriqueValraZo As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdHistoAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriodeHisto As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cboHistoEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents grpSelectionHisto As System.Windows.Forms.GroupBox
    Friend WithEvents filterHistorique As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grdHistoCollectivite As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents optEditionValraZo As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cmdHistoImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents triValraZoDossiersSaisis As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterValraZoDossiersSaisis As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents BoutonsHistoSupprimer As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdDebitManuelMultiple As VELRELIA.ControlsLook.TS_BoutonSelection
    Friend WithEvents grpPeriodeEditionValraZo As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeEditionValraZo As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents tabCollectivite As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdTestConnexionServiceValraZo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdConfigValraZo As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tabPageInformationValraZo As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreInfoEtabValraZo As System.Windows.Forms.Label
    Friend WithEvents cmdTelechargerInformationValraZo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdRegimeEleveValraZo As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdTypeJustQfValraZo As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdTrancheTarifValraZo As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdRegimeEleveRegimeValraZo As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpConfigValraZo As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboConfigValraZoSubventionVar As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreConfigValraZoSubventionVar As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboConfigValraZoSource As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreConfigValraZoSource As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboConfigValraZoTarif As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreConfigValraZoTarif As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdBaremeTarifValraZo As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAppliquerInfosValraZo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tabAlsace As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents tabPAgeExportAlsace As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboExportEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreExportAlsace As System.Windows.Forms.Label
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConfigAlsace As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdTestConnexionServiceAlsace As Infragistics.Win.Misc.UltraButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.tabCollectivite = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabValraZo = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabAlsace = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabPageConfigValraZo = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreConfigValraZo = New System.Windows.Forms.Label
        Me.BoutonsConfigValraZo = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdTestConnexionServiceValraZo = New Infragistics.Win.Misc.UltraButton
        Me.grdConfigValraZo = New VELRELIA.ControlsLook.TS_Grid
        Me.grpConfigValraZo = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblTitreConfigValraZoTarif = New Infragistics.Win.Misc.UltraLabel
        Me.cboConfigValraZoTarif = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreConfigValraZoSource = New Infragistics.Win.Misc.UltraLabel
        Me.cboConfigValraZoSource = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreConfigValraZoSubventionVar = New Infragistics.Win.Misc.UltraLabel
        Me.cboConfigValraZoSubventionVar = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.grpConfigRepertoireIfgRenmemex = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblTitreConfigValraZoRepDossiers = New Infragistics.Win.Misc.UltraLabel
        Me.txtConfigValraZoRepDossiers = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreConfigValraZoRepRepasPris = New Infragistics.Win.Misc.UltraLabel
        Me.txtConfigValraZoRepRepasPris = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.grdRegimeEleveRegimeValraZo = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.grdBaremeTarifValraZo = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageInformationValraZo = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreInfoEtabValraZo = New System.Windows.Forms.Label
        Me.pnlBoutonsInformationsValraZo = New System.Windows.Forms.Panel
        Me.cmdTelechargerInformationValraZo = New Infragistics.Win.Misc.UltraButton
        Me.cmdAppliquerInfosValraZo = New Infragistics.Win.Misc.UltraButton
        Me.cmdAppliquerAnneeSuivanteValraZo = New Infragistics.Win.Misc.UltraButton
        Me.cmdRazDossiersValraZo = New Infragistics.Win.Misc.UltraButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.grdRegimeEleveValraZo = New VELRELIA.ControlsLook.TS_Grid
        Me.grdTypeJustQfValraZo = New VELRELIA.ControlsLook.TS_Grid
        Me.grdTrancheTarifValraZo = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageExportValraZo = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreTraitementValraZo = New System.Windows.Forms.Label
        Me.cboTraitementEtabValraZo = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cmdExporterValraZo = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblLastSynchroOkExportValraZo = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tabPageEditionValraZo = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreEditionValraZo = New System.Windows.Forms.Label
        Me.grpEditionValraZo = New System.Windows.Forms.GroupBox
        Me.optEditionValraZo = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.triValraZoDossiersSaisis = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterValraZoDossiersSaisis = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triValraZoDossiersSaisis_AnneeProchaine = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterValraZoDossiersSaisis_AnneeProchaine = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triValraZoElevesSansDossier = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterValraZoElevesSansDossier = New VELRELIA.ControlsActif.TS_Filtrer
        Me.pctEditionAccolade = New System.Windows.Forms.PictureBox
        Me.cboEditionEtabValraZo = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.chkEditionValraZo_RepasPris_Explication = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpPeriodeEditionValraZo = New System.Windows.Forms.GroupBox
        Me.tsPeriodeEditionValraZo = New VELRELIA.ControlsLook.TS_Periode
        Me.grpImprimanteValraZo = New System.Windows.Forms.GroupBox
        Me.cboImprimanteValraZo = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdImprimerValraZo = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.tabPageHistoriqueValraZo = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.grpPeriodeHisto = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.cboHistoEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpSelectionHisto = New System.Windows.Forms.GroupBox
        Me.filterHistorique = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grdHistoCollectivite = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsHistoSupprimer = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdDebitManuelMultiple = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.cmdHistoImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.tabPageConfigAlsace = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreConfigAlsace = New System.Windows.Forms.Label
        Me.BoutonsConfigAlsace = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdTestConnexionServiceAlsace = New Infragistics.Win.Misc.UltraButton
        Me.grdConfigAlsace = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageTarifsAlsace = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreTarifsAlsace = New System.Windows.Forms.Label
        Me.BoutonsTarifsAlsace = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdTelechargerTarifsAlsace = New Infragistics.Win.Misc.UltraButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.grdTarifsAlsace = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPAgeExportAlsace = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreExportAlsace = New System.Windows.Forms.Label
        Me.cboExportEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitreDateAction = New Infragistics.Win.Misc.UltraLabel
        Me.dtDateFinExport = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.chkConfig1Septembre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cmdEnvoyerConsos = New Infragistics.Win.Misc.UltraButton
        Me.lblDerniereDateSynchro = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.tabCollectivite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabValraZo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabAlsace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEditionValraZo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlForm.SuspendLayout()
        Me.tabCollectivite.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.tabValraZo.SuspendLayout()
        Me.tabAlsace.SuspendLayout()
        Me.tabPageConfigValraZo.SuspendLayout()
        Me.grpConfigValraZo.SuspendLayout()
        Me.grpConfigRepertoireIfgRenmemex.SuspendLayout()
        Me.tabPageInformationValraZo.SuspendLayout()
        Me.pnlBoutonsInformationsValraZo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabPageExportValraZo.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tabPageEditionValraZo.SuspendLayout()
        Me.grpEditionValraZo.SuspendLayout()
        Me.grpPeriodeEditionValraZo.SuspendLayout()
        Me.grpImprimanteValraZo.SuspendLayout()
        Me.tabPageHistoriqueValraZo.SuspendLayout()
        Me.grpPeriodeHisto.SuspendLayout()
        Me.grpSelectionHisto.SuspendLayout()
        Me.tabPageConfigAlsace.SuspendLayout()
        Me.tabPageTarifsAlsace.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabPAgeExportAlsace.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabCollectivite)
        Me.pnlForm.Size = New System.Drawing.Size(992, 600)
        '
        'tabCollectivite
        '
        Me.tabCollectivite.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabCollectivite.Controls.Add(Me.UltraTabPageControl1)
        Me.tabCollectivite.Controls.Add(Me.UltraTabPageControl3)
        Me.tabCollectivite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCollectivite.Location = New System.Drawing.Point(0, 0)
        Me.tabCollectivite.Name = "tabCollectivite"
        Me.tabCollectivite.Size = New System.Drawing.Size(992, 600)
        Me.tabCollectivite.SharedControlsPage = Me.UltraTabSharedControlsPage2
        UltraTab1.Key = "ValraZo"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "RENMEMEX Ile de France"
        UltraTab2.Key = "Alsace"
        UltraTab2.TabPage = Me.UltraTabPageControl3
        UltraTab2.Text = "Région Alsace"
        Me.tabCollectivite.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(988, 574)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.tabValraZo)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(2, 24)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(988, 574)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.tabAlsace)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(2, 24)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(988, 574)
        '
        'tabValraZo
        '
        Me.tabValraZo.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabValraZo.Controls.Add(Me.tabPageConfigValraZo)
        Me.tabValraZo.Controls.Add(Me.tabPageInformationValraZo)
        Me.tabValraZo.Controls.Add(Me.tabPageExportValraZo)
        Me.tabValraZo.Controls.Add(Me.tabPageEditionValraZo)
        Me.tabValraZo.Controls.Add(Me.tabPageHistoriqueValraZo)
        Me.tabValraZo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabValraZo.Location = New System.Drawing.Point(0, 0)
        Me.tabValraZo.Name = "tabValraZo"
        Me.tabValraZo.Size = New System.Drawing.Size(988, 574)
        Me.tabValraZo.SharedControlsPage = Me.UltraTabSharedControlsPage1
        UltraTab3.Key = "Configuration"
        UltraTab3.TabPage = Me.tabPageConfigValraZo
        UltraTab3.Text = "Configuration"
        UltraTab4.Key = "Information"
        UltraTab4.TabPage = Me.tabPageInformationValraZo
        UltraTab4.Text = "Informations"
        UltraTab5.Key = "Export"
        UltraTab5.TabPage = Me.tabPageExportValraZo
        UltraTab5.Text = "Synchronisation"
        UltraTab6.Key = "Edition"
        UltraTab6.TabPage = Me.tabPageEditionValraZo
        UltraTab6.Text = "Editions"
        UltraTab7.Key = "Historique"
        UltraTab7.TabPage = Me.tabPageHistoriqueValraZo
        UltraTab7.Text = "Historique"
        Me.tabValraZo.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(984, 548)
        '
        'tabAlsace
        '
        Me.tabAlsace.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tabAlsace.Controls.Add(Me.tabPageConfigAlsace)
        Me.tabAlsace.Controls.Add(Me.tabPageTarifsAlsace)
        Me.tabAlsace.Controls.Add(Me.tabPAgeExportAlsace)
        Me.tabAlsace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAlsace.Location = New System.Drawing.Point(0, 0)
        Me.tabAlsace.Name = "tabAlsace"
        Me.tabAlsace.Size = New System.Drawing.Size(988, 574)
        Me.tabAlsace.SharedControlsPage = Me.UltraTabSharedControlsPage3
        UltraTab8.Key = "Configuration"
        UltraTab8.TabPage = Me.tabPageConfigAlsace
        UltraTab8.Text = "Configuration"
        UltraTab9.Key = "Tarifs"
        UltraTab9.TabPage = Me.tabPageTarifsAlsace
        UltraTab9.Text = "Tarifs"
        UltraTab10.Key = "Export"
        UltraTab10.TabPage = Me.tabPAgeExportAlsace
        UltraTab10.Text = "Export"
        Me.tabAlsace.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab8, UltraTab9, UltraTab10})
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(984, 548)
        '
        'tabPageConfigValraZo
        '
        Me.tabPageConfigValraZo.Controls.Add(Me.lblTitreConfigValraZo)
        Me.tabPageConfigValraZo.Controls.Add(Me.BoutonsConfigValraZo)
        Me.tabPageConfigValraZo.Controls.Add(Me.cmdTestConnexionServiceValraZo)
        Me.tabPageConfigValraZo.Controls.Add(Me.grdConfigValraZo)
        Me.tabPageConfigValraZo.Controls.Add(Me.grpConfigValraZo)
        Me.tabPageConfigValraZo.Controls.Add(Me.grpConfigRepertoireIfgRenmemex)
        Me.tabPageConfigValraZo.Controls.Add(Me.grdRegimeEleveRegimeValraZo)
        Me.tabPageConfigValraZo.Controls.Add(Me.UltraLabel1)
        Me.tabPageConfigValraZo.Controls.Add(Me.grdBaremeTarifValraZo)
        Me.tabPageConfigValraZo.Location = New System.Drawing.Point(2, 24)
        Me.tabPageConfigValraZo.Name = "tabPageConfigValraZo"
        Me.tabPageConfigValraZo.Size = New System.Drawing.Size(984, 548)
        '
        'lblTitreConfigValraZo
        '
        Me.lblTitreConfigValraZo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitreConfigValraZo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitreConfigValraZo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitreConfigValraZo.Name = "lblTitreConfigValraZo"
        Me.lblTitreConfigValraZo.Size = New System.Drawing.Size(984, 24)
        Me.lblTitreConfigValraZo.Text = "Configuration de la Région Ile de France (RENMEMEX)"
        '
        'BoutonsConfigValraZo
        '
        Me.BoutonsConfigValraZo.Ajout = False
        Me.BoutonsConfigValraZo.Modification = True
        Me.BoutonsConfigValraZo.Suppression = False
        Me.BoutonsConfigValraZo.Location = New System.Drawing.Point(898, 64)
        Me.BoutonsConfigValraZo.Name = "BoutonsConfigValraZo"
        Me.BoutonsConfigValraZo.Size = New System.Drawing.Size(78, 97)
        '
        'cmdTestConnexionServiceValraZo
        '
        Me.cmdTestConnexionServiceValraZo.Location = New System.Drawing.Point(8, 32)
        Me.cmdTestConnexionServiceValraZo.Name = "cmdTestConnexionServiceValraZo"
        Me.cmdTestConnexionServiceValraZo.Size = New System.Drawing.Size(200, 26)
        Me.cmdTestConnexionServiceValraZo.Text = "Tester la connexion"
        '
        'grdConfigValraZo
        '
        Me.grdConfigValraZo.Location = New System.Drawing.Point(8, 64)
        Me.grdConfigValraZo.Name = "grdConfigValraZo"
        Me.grdConfigValraZo.Size = New System.Drawing.Size(880, 130)
        '
        'grpConfigValraZo
        '
        Me.grpConfigValraZo.Controls.Add(Me.lblTitreConfigValraZoTarif)
        Me.grpConfigValraZo.Controls.Add(Me.cboConfigValraZoTarif)
        Me.grpConfigValraZo.Controls.Add(Me.lblTitreConfigValraZoSource)
        Me.grpConfigValraZo.Controls.Add(Me.cboConfigValraZoSource)
        Me.grpConfigValraZo.Controls.Add(Me.lblTitreConfigValraZoSubventionVar)
        Me.grpConfigValraZo.Controls.Add(Me.cboConfigValraZoSubventionVar)
        Me.grpConfigValraZo.Location = New System.Drawing.Point(8, 200)
        Me.grpConfigValraZo.Name = "grpConfigValraZo"
        Me.grpConfigValraZo.Size = New System.Drawing.Size(480, 110)
        Me.grpConfigValraZo.Text = "Association avec LorbeVo"
        '
        'lblTitreConfigValraZoTarif
        '
        Me.lblTitreConfigValraZoTarif.Location = New System.Drawing.Point(10, 22)
        Me.lblTitreConfigValraZoTarif.Name = "lblTitreConfigValraZoTarif"
        Me.lblTitreConfigValraZoTarif.Size = New System.Drawing.Size(170, 20)
        Me.lblTitreConfigValraZoTarif.Text = "Tarif Self :"
        '
        'cboConfigValraZoTarif
        '
        Me.cboConfigValraZoTarif.Location = New System.Drawing.Point(190, 20)
        Me.cboConfigValraZoTarif.Name = "cboConfigValraZoTarif"
        Me.cboConfigValraZoTarif.Size = New System.Drawing.Size(280, 21)
        '
        'lblTitreConfigValraZoSource
        '
        Me.lblTitreConfigValraZoSource.Location = New System.Drawing.Point(10, 50)
        Me.lblTitreConfigValraZoSource.Name = "lblTitreConfigValraZoSource"
        Me.lblTitreConfigValraZoSource.Size = New System.Drawing.Size(170, 20)
        Me.lblTitreConfigValraZoSource.Text = "Aide Self :"
        '
        'cboConfigValraZoSource
        '
        Me.cboConfigValraZoSource.Location = New System.Drawing.Point(190, 48)
        Me.cboConfigValraZoSource.Name = "cboConfigValraZoSource"
        Me.cboConfigValraZoSource.Size = New System.Drawing.Size(280, 21)
        '
        'lblTitreConfigValraZoSubventionVar
        '
        Me.lblTitreConfigValraZoSubventionVar.Location = New System.Drawing.Point(10, 78)
        Me.lblTitreConfigValraZoSubventionVar.Name = "lblTitreConfigValraZoSubventionVar"
        Me.lblTitreConfigValraZoSubventionVar.Size = New System.Drawing.Size(170, 20)
        Me.lblTitreConfigValraZoSubventionVar.Text = "Aide variable ELRETRA :"
        '
        'cboConfigValraZoSubventionVar
        '
        Me.cboConfigValraZoSubventionVar.Location = New System.Drawing.Point(190, 76)
        Me.cboConfigValraZoSubventionVar.Name = "cboConfigValraZoSubventionVar"
        Me.cboConfigValraZoSubventionVar.Size = New System.Drawing.Size(280, 21)
        '
        'grpConfigRepertoireIfgRenmemex
        '
        Me.grpConfigRepertoireIfgRenmemex.Controls.Add(Me.lblTitreConfigValraZoRepDossiers)
        Me.grpConfigRepertoireIfgRenmemex.Controls.Add(Me.txtConfigValraZoRepDossiers)
        Me.grpConfigRepertoireIfgRenmemex.Controls.Add(Me.lblTitreConfigValraZoRepRepasPris)
        Me.grpConfigRepertoireIfgRenmemex.Controls.Add(Me.txtConfigValraZoRepRepasPris)
        Me.grpConfigRepertoireIfgRenmemex.Location = New System.Drawing.Point(496, 200)
        Me.grpConfigRepertoireIfgRenmemex.Name = "grpConfigRepertoireIfgRenmemex"
        Me.grpConfigRepertoireIfgRenmemex.Size = New System.Drawing.Size(480, 110)
        Me.grpConfigRepertoireIfgRenmemex.Text = "Répertoires d'échange"
        '
        'lblTitreConfigValraZoRepDossiers
        '
        Me.lblTitreConfigValraZoRepDossiers.Location = New System.Drawing.Point(10, 22)
        Me.lblTitreConfigValraZoRepDossiers.Name = "lblTitreConfigValraZoRepDossiers"
        Me.lblTitreConfigValraZoRepDossiers.Size = New System.Drawing.Size(150, 20)
        Me.lblTitreConfigValraZoRepDossiers.Text = "Dossiers :"
        '
        'txtConfigValraZoRepDossiers
        '
        Me.txtConfigValraZoRepDossiers.Location = New System.Drawing.Point(170, 20)
        Me.txtConfigValraZoRepDossiers.Name = "txtConfigValraZoRepDossiers"
        Me.txtConfigValraZoRepDossiers.Size = New System.Drawing.Size(300, 21)
        '
        'lblTitreConfigValraZoRepRepasPris
        '
        Me.lblTitreConfigValraZoRepRepasPris.Location = New System.Drawing.Point(10, 50)
        Me.lblTitreConfigValraZoRepRepasPris.Name = "lblTitreConfigValraZoRepRepasPris"
        Me.lblTitreConfigValraZoRepRepasPris.Size = New System.Drawing.Size(150, 20)
        Me.lblTitreConfigValraZoRepRepasPris.Text = "Repas pris :"
        '
        'txtConfigValraZoRepRepasPris
        '
        Me.txtConfigValraZoRepRepasPris.Location = New System.Drawing.Point(170, 48)
        Me.txtConfigValraZoRepRepasPris.Name = "txtConfigValraZoRepRepasPris"
        Me.txtConfigValraZoRepRepasPris.Size = New System.Drawing.Size(300, 21)
        '
        'grdRegimeEleveRegimeValraZo
        '
        Me.grdRegimeEleveRegimeValraZo.Location = New System.Drawing.Point(8, 318)
        Me.grdRegimeEleveRegimeValraZo.Name = "grdRegimeEleveRegimeValraZo"
        Me.grdRegimeEleveRegimeValraZo.Size = New System.Drawing.Size(480, 222)
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(496, 318)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(480, 20)
        Me.UltraLabel1.Text = "Tarif Self de chaque tranche de barème :"
        '
        'grdBaremeTarifValraZo
        '
        Me.grdBaremeTarifValraZo.Location = New System.Drawing.Point(496, 340)
        Me.grdBaremeTarifValraZo.Name = "grdBaremeTarifValraZo"
        Me.grdBaremeTarifValraZo.Size = New System.Drawing.Size(480, 200)
        '
        'tabPageInformationValraZo
        '
        Me.tabPageInformationValraZo.Controls.Add(Me.lblTitreInfoEtabValraZo)
        Me.tabPageInformationValraZo.Controls.Add(Me.pnlBoutonsInformationsValraZo)
        Me.tabPageInformationValraZo.Controls.Add(Me.GroupBox3)
        Me.tabPageInformationValraZo.Controls.Add(Me.grdRegimeEleveValraZo)
        Me.tabPageInformationValraZo.Controls.Add(Me.grdTypeJustQfValraZo)
        Me.tabPageInformationValraZo.Controls.Add(Me.grdTrancheTarifValraZo)
        Me.tabPageInformationValraZo.Location = New System.Drawing.Point(2, 24)
        Me.tabPageInformationValraZo.Name = "tabPageInformationValraZo"
        Me.tabPageInformationValraZo.Size = New System.Drawing.Size(984, 548)
        '
        'lblTitreInfoEtabValraZo
        '
        Me.lblTitreInfoEtabValraZo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitreInfoEtabValraZo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitreInfoEtabValraZo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitreInfoEtabValraZo.Name = "lblTitreInfoEtabValraZo"
        Me.lblTitreInfoEtabValraZo.Size = New System.Drawing.Size(984, 24)
        Me.lblTitreInfoEtabValraZo.Text = "Informations de la Région"
        '
        'pnlBoutonsInformationsValraZo
        '
        Me.pnlBoutonsInformationsValraZo.Controls.Add(Me.cmdTelechargerInformationValraZo)
        Me.pnlBoutonsInformationsValraZo.Controls.Add(Me.cmdAppliquerInfosValraZo)
        Me.pnlBoutonsInformationsValraZo.Controls.Add(Me.cmdAppliquerAnneeSuivanteValraZo)
        Me.pnlBoutonsInformationsValraZo.Controls.Add(Me.cmdRazDossiersValraZo)
        Me.pnlBoutonsInformationsValraZo.Location = New System.Drawing.Point(8, 30)
        Me.pnlBoutonsInformationsValraZo.Name = "pnlBoutonsInformationsValraZo"
        Me.pnlBoutonsInformationsValraZo.Size = New System.Drawing.Size(968, 34)
        '
        'cmdTelechargerInformationValraZo
        '
        Me.cmdTelechargerInformationValraZo.Location = New System.Drawing.Point(0, 4)
        Me.cmdTelechargerInformationValraZo.Name = "cmdTelechargerInformationValraZo"
        Me.cmdTelechargerInformationValraZo.Size = New System.Drawing.Size(220, 26)
        Me.cmdTelechargerInformationValraZo.Text = "Télécharger les informations"
        '
        'cmdAppliquerInfosValraZo
        '
        Me.cmdAppliquerInfosValraZo.Location = New System.Drawing.Point(230, 4)
        Me.cmdAppliquerInfosValraZo.Name = "cmdAppliquerInfosValraZo"
        Me.cmdAppliquerInfosValraZo.Size = New System.Drawing.Size(220, 26)
        Me.cmdAppliquerInfosValraZo.Text = "Appliquer les informations"
        '
        'cmdAppliquerAnneeSuivanteValraZo
        '
        Me.cmdAppliquerAnneeSuivanteValraZo.Location = New System.Drawing.Point(460, 4)
        Me.cmdAppliquerAnneeSuivanteValraZo.Name = "cmdAppliquerAnneeSuivanteValraZo"
        Me.cmdAppliquerAnneeSuivanteValraZo.Size = New System.Drawing.Size(240, 26)
        Me.cmdAppliquerAnneeSuivanteValraZo.Text = "Appliquer les inscriptions"
        '
        'cmdRazDossiersValraZo
        '
        Me.cmdRazDossiersValraZo.Location = New System.Drawing.Point(710, 4)
        Me.cmdRazDossiersValraZo.Name = "cmdRazDossiersValraZo"
        Me.cmdRazDossiersValraZo.Size = New System.Drawing.Size(220, 26)
        Me.cmdRazDossiersValraZo.Text = "Supprimer les dossiers"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.UltraPictureBox3)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 68)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(968, 44)
        '
        'UltraPictureBox3
        '
        Me.UltraPictureBox3.Location = New System.Drawing.Point(8, 14)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        Me.UltraPictureBox3.Size = New System.Drawing.Size(24, 24)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(40, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(920, 28)
        Me.Label3.Text = "Les tranches, tarifs et aides téléchargés ne sont appliqués aux élèves qu'avec « Appliquer les informations » ; les inscriptions de l'année suivante ne s'appliquent qu'en début d'année scolaire."
        '
        'grdRegimeEleveValraZo
        '
        Me.grdRegimeEleveValraZo.Location = New System.Drawing.Point(8, 118)
        Me.grdRegimeEleveValraZo.Name = "grdRegimeEleveValraZo"
        Me.grdRegimeEleveValraZo.Size = New System.Drawing.Size(300, 160)
        '
        'grdTypeJustQfValraZo
        '
        Me.grdTypeJustQfValraZo.Location = New System.Drawing.Point(316, 118)
        Me.grdTypeJustQfValraZo.Name = "grdTypeJustQfValraZo"
        Me.grdTypeJustQfValraZo.Size = New System.Drawing.Size(660, 160)
        '
        'grdTrancheTarifValraZo
        '
        Me.grdTrancheTarifValraZo.Location = New System.Drawing.Point(8, 284)
        Me.grdTrancheTarifValraZo.Name = "grdTrancheTarifValraZo"
        Me.grdTrancheTarifValraZo.Size = New System.Drawing.Size(968, 256)
        '
        'tabPageExportValraZo
        '
        Me.tabPageExportValraZo.Controls.Add(Me.lblTitreTraitementValraZo)
        Me.tabPageExportValraZo.Controls.Add(Me.cboTraitementEtabValraZo)
        Me.tabPageExportValraZo.Controls.Add(Me.cmdExporterValraZo)
        Me.tabPageExportValraZo.Controls.Add(Me.UltraLabel8)
        Me.tabPageExportValraZo.Controls.Add(Me.lblLastSynchroOkExportValraZo)
        Me.tabPageExportValraZo.Controls.Add(Me.GroupBox2)
        Me.tabPageExportValraZo.Location = New System.Drawing.Point(2, 24)
        Me.tabPageExportValraZo.Name = "tabPageExportValraZo"
        Me.tabPageExportValraZo.Size = New System.Drawing.Size(984, 548)
        '
        'lblTitreTraitementValraZo
        '
        Me.lblTitreTraitementValraZo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitreTraitementValraZo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitreTraitementValraZo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitreTraitementValraZo.Name = "lblTitreTraitementValraZo"
        Me.lblTitreTraitementValraZo.Size = New System.Drawing.Size(984, 24)
        Me.lblTitreTraitementValraZo.Text = "Synchronisation avec les serveurs de la Région"
        '
        'cboTraitementEtabValraZo
        '
        Me.cboTraitementEtabValraZo.Location = New System.Drawing.Point(8, 34)
        Me.cboTraitementEtabValraZo.Name = "cboTraitementEtabValraZo"
        Me.cboTraitementEtabValraZo.Size = New System.Drawing.Size(300, 24)
        '
        'cmdExporterValraZo
        '
        Me.cmdExporterValraZo.Location = New System.Drawing.Point(320, 32)
        Me.cmdExporterValraZo.Name = "cmdExporterValraZo"
        Me.cmdExporterValraZo.Size = New System.Drawing.Size(220, 26)
        Me.cmdExporterValraZo.Text = "Envoyer à la Région"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(8, 70)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(250, 20)
        Me.UltraLabel8.Text = "Dernière synchronisation réussie :"
        '
        'lblLastSynchroOkExportValraZo
        '
        Me.lblLastSynchroOkExportValraZo.Location = New System.Drawing.Point(260, 70)
        Me.lblLastSynchroOkExportValraZo.Name = "lblLastSynchroOkExportValraZo"
        Me.lblLastSynchroOkExportValraZo.Size = New System.Drawing.Size(400, 20)
        Me.lblLastSynchroOkExportValraZo.Text = "Jamais"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UltraPictureBox1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 100)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(968, 44)
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.Location = New System.Drawing.Point(8, 14)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(920, 28)
        Me.Label2.Text = "Les consommations, produits et paramètres sont envoyés aux serveurs de la Région pour tous les établissements concernés."
        '
        'tabPageEditionValraZo
        '
        Me.tabPageEditionValraZo.Controls.Add(Me.lblTitreEditionValraZo)
        Me.tabPageEditionValraZo.Controls.Add(Me.grpEditionValraZo)
        Me.tabPageEditionValraZo.Controls.Add(Me.grpPeriodeEditionValraZo)
        Me.tabPageEditionValraZo.Controls.Add(Me.grpImprimanteValraZo)
        Me.tabPageEditionValraZo.Location = New System.Drawing.Point(2, 24)
        Me.tabPageEditionValraZo.Name = "tabPageEditionValraZo"
        Me.tabPageEditionValraZo.Size = New System.Drawing.Size(984, 548)
        '
        'lblTitreEditionValraZo
        '
        Me.lblTitreEditionValraZo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitreEditionValraZo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitreEditionValraZo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitreEditionValraZo.Name = "lblTitreEditionValraZo"
        Me.lblTitreEditionValraZo.Size = New System.Drawing.Size(984, 24)
        Me.lblTitreEditionValraZo.Text = "Editions"
        '
        'grpEditionValraZo
        '
        Me.grpEditionValraZo.Controls.Add(Me.optEditionValraZo)
        Me.grpEditionValraZo.Controls.Add(Me.triValraZoDossiersSaisis)
        Me.grpEditionValraZo.Controls.Add(Me.filterValraZoDossiersSaisis)
        Me.grpEditionValraZo.Controls.Add(Me.triValraZoDossiersSaisis_AnneeProchaine)
        Me.grpEditionValraZo.Controls.Add(Me.filterValraZoDossiersSaisis_AnneeProchaine)
        Me.grpEditionValraZo.Controls.Add(Me.triValraZoElevesSansDossier)
        Me.grpEditionValraZo.Controls.Add(Me.filterValraZoElevesSansDossier)
        Me.grpEditionValraZo.Controls.Add(Me.pctEditionAccolade)
        Me.grpEditionValraZo.Controls.Add(Me.cboEditionEtabValraZo)
        Me.grpEditionValraZo.Controls.Add(Me.chkEditionValraZo_RepasPris_Explication)
        Me.grpEditionValraZo.Location = New System.Drawing.Point(8, 30)
        Me.grpEditionValraZo.Name = "grpEditionValraZo"
        Me.grpEditionValraZo.Size = New System.Drawing.Size(700, 250)
        Me.grpEditionValraZo.Text = "Edition"
        '
        'optEditionValraZo
        '
        Me.optEditionValraZo.Location = New System.Drawing.Point(10, 20)
        Me.optEditionValraZo.Name = "optEditionValraZo"
        Me.optEditionValraZo.Size = New System.Drawing.Size(330, 120)
        ValueListItem1.DataValue = "ValraZoDossiersSaisis"
        ValueListItem1.DisplayText = "Dossiers saisis (année actuelle)"
        ValueListItem2.DataValue = "ValraZoDossiersSaisis_AnneeProchaine"
        ValueListItem2.DisplayText = "Dossiers saisis (année prochaine)"
        ValueListItem3.DataValue = "ValraZoElevesSansDossier"
        ValueListItem3.DisplayText = "Elèves sans dossier"
        ValueListItem4.DataValue = "TotalRepasReelsPrisParQualiteTranche"
        ValueListItem4.DisplayText = "Nombre de repas pris"
        Me.optEditionValraZo.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optEditionValraZo.CheckedIndex = 0
        Me.optEditionValraZo.ItemSpacingVertical = 10
        '
        'triValraZoDossiersSaisis
        '
        Me.triValraZoDossiersSaisis.Location = New System.Drawing.Point(350, 20)
        Me.triValraZoDossiersSaisis.Name = "triValraZoDossiersSaisis"
        Me.triValraZoDossiersSaisis.Size = New System.Drawing.Size(160, 24)
        '
        'filterValraZoDossiersSaisis
        '
        Me.filterValraZoDossiersSaisis.Location = New System.Drawing.Point(520, 20)
        Me.filterValraZoDossiersSaisis.Name = "filterValraZoDossiersSaisis"
        Me.filterValraZoDossiersSaisis.Size = New System.Drawing.Size(170, 24)
        '
        'triValraZoDossiersSaisis_AnneeProchaine
        '
        Me.triValraZoDossiersSaisis_AnneeProchaine.Location = New System.Drawing.Point(350, 50)
        Me.triValraZoDossiersSaisis_AnneeProchaine.Name = "triValraZoDossiersSaisis_AnneeProchaine"
        Me.triValraZoDossiersSaisis_AnneeProchaine.Size = New System.Drawing.Size(160, 24)
        '
        'filterValraZoDossiersSaisis_AnneeProchaine
        '
        Me.filterValraZoDossiersSaisis_AnneeProchaine.Location = New System.Drawing.Point(520, 50)
        Me.filterValraZoDossiersSaisis_AnneeProchaine.Name = "filterValraZoDossiersSaisis_AnneeProchaine"
        Me.filterValraZoDossiersSaisis_AnneeProchaine.Size = New System.Drawing.Size(170, 24)
        '
        'triValraZoElevesSansDossier
        '
        Me.triValraZoElevesSansDossier.Location = New System.Drawing.Point(350, 80)
        Me.triValraZoElevesSansDossier.Name = "triValraZoElevesSansDossier"
        Me.triValraZoElevesSansDossier.Size = New System.Drawing.Size(160, 24)
        '
        'filterValraZoElevesSansDossier
        '
        Me.filterValraZoElevesSansDossier.Location = New System.Drawing.Point(520, 80)
        Me.filterValraZoElevesSansDossier.Name = "filterValraZoElevesSansDossier"
        Me.filterValraZoElevesSansDossier.Size = New System.Drawing.Size(170, 24)
        '
        'pctEditionAccolade
        '
        Me.pctEditionAccolade.Location = New System.Drawing.Point(330, 110)
        Me.pctEditionAccolade.Name = "pctEditionAccolade"
        Me.pctEditionAccolade.Size = New System.Drawing.Size(16, 40)
        '
        'cboEditionEtabValraZo
        '
        Me.cboEditionEtabValraZo.Location = New System.Drawing.Point(350, 114)
        Me.cboEditionEtabValraZo.Name = "cboEditionEtabValraZo"
        Me.cboEditionEtabValraZo.Size = New System.Drawing.Size(300, 24)
        '
        'chkEditionValraZo_RepasPris_Explication
        '
        Me.chkEditionValraZo_RepasPris_Explication.Location = New System.Drawing.Point(30, 150)
        Me.chkEditionValraZo_RepasPris_Explication.Name = "chkEditionValraZo_RepasPris_Explication"
        Me.chkEditionValraZo_RepasPris_Explication.Size = New System.Drawing.Size(400, 20)
        Me.chkEditionValraZo_RepasPris_Explication.Text = "Explication des repas pris"
        '
        'grpPeriodeEditionValraZo
        '
        Me.grpPeriodeEditionValraZo.Controls.Add(Me.tsPeriodeEditionValraZo)
        Me.grpPeriodeEditionValraZo.Location = New System.Drawing.Point(8, 286)
        Me.grpPeriodeEditionValraZo.Name = "grpPeriodeEditionValraZo"
        Me.grpPeriodeEditionValraZo.Size = New System.Drawing.Size(700, 60)
        Me.grpPeriodeEditionValraZo.Text = "Période"
        '
        'tsPeriodeEditionValraZo
        '
        Me.tsPeriodeEditionValraZo.Location = New System.Drawing.Point(10, 20)
        Me.tsPeriodeEditionValraZo.Name = "tsPeriodeEditionValraZo"
        Me.tsPeriodeEditionValraZo.Size = New System.Drawing.Size(500, 30)
        '
        'grpImprimanteValraZo
        '
        Me.grpImprimanteValraZo.Controls.Add(Me.cboImprimanteValraZo)
        Me.grpImprimanteValraZo.Controls.Add(Me.cmdImprimerValraZo)
        Me.grpImprimanteValraZo.Location = New System.Drawing.Point(716, 30)
        Me.grpImprimanteValraZo.Name = "grpImprimanteValraZo"
        Me.grpImprimanteValraZo.Size = New System.Drawing.Size(260, 90)
        Me.grpImprimanteValraZo.Text = "Imprimante"
        '
        'cboImprimanteValraZo
        '
        Me.cboImprimanteValraZo.Location = New System.Drawing.Point(10, 22)
        Me.cboImprimanteValraZo.Name = "cboImprimanteValraZo"
        Me.cboImprimanteValraZo.Size = New System.Drawing.Size(240, 21)
        '
        'cmdImprimerValraZo
        '
        Me.cmdImprimerValraZo.Location = New System.Drawing.Point(150, 52)
        Me.cmdImprimerValraZo.Name = "cmdImprimerValraZo"
        Me.cmdImprimerValraZo.Size = New System.Drawing.Size(100, 30)
        '
        'tabPageHistoriqueValraZo
        '
        Me.tabPageHistoriqueValraZo.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistoriqueValraZo.Controls.Add(Me.grpPeriodeHisto)
        Me.tabPageHistoriqueValraZo.Controls.Add(Me.grpSelectionHisto)
        Me.tabPageHistoriqueValraZo.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHistoriqueValraZo.Controls.Add(Me.grdHistoCollectivite)
        Me.tabPageHistoriqueValraZo.Controls.Add(Me.BoutonsHistoSupprimer)
        Me.tabPageHistoriqueValraZo.Controls.Add(Me.cmdDebitManuelMultiple)
        Me.tabPageHistoriqueValraZo.Controls.Add(Me.cmdHistoImprimer)
        Me.tabPageHistoriqueValraZo.Location = New System.Drawing.Point(2, 24)
        Me.tabPageHistoriqueValraZo.Name = "tabPageHistoriqueValraZo"
        Me.tabPageHistoriqueValraZo.Size = New System.Drawing.Size(984, 548)
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitreHisto.Location = New System.Drawing.Point(0, 0)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(984, 24)
        Me.lblTitreHisto.Text = "Historique"
        '
        'grpPeriodeHisto
        '
        Me.grpPeriodeHisto.Controls.Add(Me.tsPeriodeHisto)
        Me.grpPeriodeHisto.Controls.Add(Me.cboHistoEtab)
        Me.grpPeriodeHisto.Location = New System.Drawing.Point(8, 30)
        Me.grpPeriodeHisto.Name = "grpPeriodeHisto"
        Me.grpPeriodeHisto.Size = New System.Drawing.Size(520, 60)
        Me.grpPeriodeHisto.Text = "Période"
        '
        'tsPeriodeHisto
        '
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(10, 20)
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(300, 30)
        '
        'cboHistoEtab
        '
        Me.cboHistoEtab.Location = New System.Drawing.Point(320, 22)
        Me.cboHistoEtab.Name = "cboHistoEtab"
        Me.cboHistoEtab.Size = New System.Drawing.Size(190, 24)
        '
        'grpSelectionHisto
        '
        Me.grpSelectionHisto.Controls.Add(Me.filterHistorique)
        Me.grpSelectionHisto.Location = New System.Drawing.Point(536, 30)
        Me.grpSelectionHisto.Name = "grpSelectionHisto"
        Me.grpSelectionHisto.Size = New System.Drawing.Size(250, 60)
        Me.grpSelectionHisto.Text = "Sélection"
        '
        'filterHistorique
        '
        Me.filterHistorique.Location = New System.Drawing.Point(10, 20)
        Me.filterHistorique.Name = "filterHistorique"
        Me.filterHistorique.Size = New System.Drawing.Size(230, 30)
        '
        'cmdHistoAppliquer
        '
        Me.cmdHistoAppliquer.Location = New System.Drawing.Point(796, 40)
        Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
        Me.cmdHistoAppliquer.Size = New System.Drawing.Size(100, 40)
        '
        'grdHistoCollectivite
        '
        Me.grdHistoCollectivite.Location = New System.Drawing.Point(8, 96)
        Me.grdHistoCollectivite.Name = "grdHistoCollectivite"
        Me.grdHistoCollectivite.Size = New System.Drawing.Size(880, 400)
        '
        'BoutonsHistoSupprimer
        '
        Me.BoutonsHistoSupprimer.Ajout = False
        Me.BoutonsHistoSupprimer.Modification = False
        Me.BoutonsHistoSupprimer.Suppression = True
        Me.BoutonsHistoSupprimer.Location = New System.Drawing.Point(898, 96)
        Me.BoutonsHistoSupprimer.Name = "BoutonsHistoSupprimer"
        Me.BoutonsHistoSupprimer.Size = New System.Drawing.Size(78, 97)
        '
        'cmdDebitManuelMultiple
        '
        Me.cmdDebitManuelMultiple.Location = New System.Drawing.Point(760, 504)
        Me.cmdDebitManuelMultiple.Name = "cmdDebitManuelMultiple"
        Me.cmdDebitManuelMultiple.Size = New System.Drawing.Size(100, 30)
        '
        'cmdHistoImprimer
        '
        Me.cmdHistoImprimer.Location = New System.Drawing.Point(870, 504)
        Me.cmdHistoImprimer.Name = "cmdHistoImprimer"
        Me.cmdHistoImprimer.Size = New System.Drawing.Size(100, 30)
        '
        'tabPageConfigAlsace
        '
        Me.tabPageConfigAlsace.Controls.Add(Me.lblTitreConfigAlsace)
        Me.tabPageConfigAlsace.Controls.Add(Me.BoutonsConfigAlsace)
        Me.tabPageConfigAlsace.Controls.Add(Me.cmdTestConnexionServiceAlsace)
        Me.tabPageConfigAlsace.Controls.Add(Me.grdConfigAlsace)
        Me.tabPageConfigAlsace.Location = New System.Drawing.Point(2, 24)
        Me.tabPageConfigAlsace.Name = "tabPageConfigAlsace"
        Me.tabPageConfigAlsace.Size = New System.Drawing.Size(984, 548)
        '
        'lblTitreConfigAlsace
        '
        Me.lblTitreConfigAlsace.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitreConfigAlsace.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitreConfigAlsace.Location = New System.Drawing.Point(0, 0)
        Me.lblTitreConfigAlsace.Name = "lblTitreConfigAlsace"
        Me.lblTitreConfigAlsace.Size = New System.Drawing.Size(984, 24)
        Me.lblTitreConfigAlsace.Text = "Configuration de la Région Alsace"
        '
        'BoutonsConfigAlsace
        '
        Me.BoutonsConfigAlsace.Ajout = False
        Me.BoutonsConfigAlsace.Modification = True
        Me.BoutonsConfigAlsace.Suppression = False
        Me.BoutonsConfigAlsace.Location = New System.Drawing.Point(898, 64)
        Me.BoutonsConfigAlsace.Name = "BoutonsConfigAlsace"
        Me.BoutonsConfigAlsace.Size = New System.Drawing.Size(78, 97)
        '
        'cmdTestConnexionServiceAlsace
        '
        Me.cmdTestConnexionServiceAlsace.Location = New System.Drawing.Point(8, 32)
        Me.cmdTestConnexionServiceAlsace.Name = "cmdTestConnexionServiceAlsace"
        Me.cmdTestConnexionServiceAlsace.Size = New System.Drawing.Size(200, 26)
        Me.cmdTestConnexionServiceAlsace.Text = "Tester la connexion"
        '
        'grdConfigAlsace
        '
        Me.grdConfigAlsace.Location = New System.Drawing.Point(8, 64)
        Me.grdConfigAlsace.Name = "grdConfigAlsace"
        Me.grdConfigAlsace.Size = New System.Drawing.Size(880, 300)
        '
        'tabPageTarifsAlsace
        '
        Me.tabPageTarifsAlsace.Controls.Add(Me.lblTitreTarifsAlsace)
        Me.tabPageTarifsAlsace.Controls.Add(Me.BoutonsTarifsAlsace)
        Me.tabPageTarifsAlsace.Controls.Add(Me.cmdTelechargerTarifsAlsace)
        Me.tabPageTarifsAlsace.Controls.Add(Me.GroupBox1)
        Me.tabPageTarifsAlsace.Controls.Add(Me.grdTarifsAlsace)
        Me.tabPageTarifsAlsace.Location = New System.Drawing.Point(2, 24)
        Me.tabPageTarifsAlsace.Name = "tabPageTarifsAlsace"
        Me.tabPageTarifsAlsace.Size = New System.Drawing.Size(984, 548)
        '
        'lblTitreTarifsAlsace
        '
        Me.lblTitreTarifsAlsace.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitreTarifsAlsace.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitreTarifsAlsace.Location = New System.Drawing.Point(0, 0)
        Me.lblTitreTarifsAlsace.Name = "lblTitreTarifsAlsace"
        Me.lblTitreTarifsAlsace.Size = New System.Drawing.Size(984, 24)
        Me.lblTitreTarifsAlsace.Text = "Tarifs de la Région Alsace"
        '
        'BoutonsTarifsAlsace
        '
        Me.BoutonsTarifsAlsace.Ajout = False
        Me.BoutonsTarifsAlsace.Modification = True
        Me.BoutonsTarifsAlsace.Suppression = False
        Me.BoutonsTarifsAlsace.Location = New System.Drawing.Point(898, 114)
        Me.BoutonsTarifsAlsace.Name = "BoutonsTarifsAlsace"
        Me.BoutonsTarifsAlsace.Size = New System.Drawing.Size(78, 97)
        '
        'cmdTelechargerTarifsAlsace
        '
        Me.cmdTelechargerTarifsAlsace.Location = New System.Drawing.Point(8, 32)
        Me.cmdTelechargerTarifsAlsace.Name = "cmdTelechargerTarifsAlsace"
        Me.cmdTelechargerTarifsAlsace.Size = New System.Drawing.Size(240, 26)
        Me.cmdTelechargerTarifsAlsace.Text = "Télécharger les tarifs Région"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox2)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(968, 44)
        '
        'UltraPictureBox2
        '
        Me.UltraPictureBox2.Location = New System.Drawing.Point(8, 14)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(40, 12)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(920, 28)
        Me.Label42.Text = "Associez à chaque tarif LorbeVo le tarif de la Région : seules les consommations des tarifs associés sont envoyées."
        '
        'grdTarifsAlsace
        '
        Me.grdTarifsAlsace.Location = New System.Drawing.Point(8, 114)
        Me.grdTarifsAlsace.Name = "grdTarifsAlsace"
        Me.grdTarifsAlsace.Size = New System.Drawing.Size(880, 420)
        '
        'tabPAgeExportAlsace
        '
        Me.tabPAgeExportAlsace.Controls.Add(Me.lblTitreExportAlsace)
        Me.tabPAgeExportAlsace.Controls.Add(Me.cboExportEtab)
        Me.tabPAgeExportAlsace.Controls.Add(Me.lblTitreDateAction)
        Me.tabPAgeExportAlsace.Controls.Add(Me.dtDateFinExport)
        Me.tabPAgeExportAlsace.Controls.Add(Me.chkConfig1Septembre)
        Me.tabPAgeExportAlsace.Controls.Add(Me.cmdEnvoyerConsos)
        Me.tabPAgeExportAlsace.Controls.Add(Me.lblDerniereDateSynchro)
        Me.tabPAgeExportAlsace.Controls.Add(Me.GroupBox4)
        Me.tabPAgeExportAlsace.Location = New System.Drawing.Point(2, 24)
        Me.tabPAgeExportAlsace.Name = "tabPAgeExportAlsace"
        Me.tabPAgeExportAlsace.Size = New System.Drawing.Size(984, 548)
        '
        'lblTitreExportAlsace
        '
        Me.lblTitreExportAlsace.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitreExportAlsace.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitreExportAlsace.Location = New System.Drawing.Point(0, 0)
        Me.lblTitreExportAlsace.Name = "lblTitreExportAlsace"
        Me.lblTitreExportAlsace.Size = New System.Drawing.Size(984, 24)
        Me.lblTitreExportAlsace.Text = "Envoi des consommations à la Région Alsace"
        '
        'cboExportEtab
        '
        Me.cboExportEtab.Location = New System.Drawing.Point(8, 34)
        Me.cboExportEtab.Name = "cboExportEtab"
        Me.cboExportEtab.Size = New System.Drawing.Size(300, 24)
        '
        'lblTitreDateAction
        '
        Me.lblTitreDateAction.Location = New System.Drawing.Point(320, 36)
        Me.lblTitreDateAction.Name = "lblTitreDateAction"
        Me.lblTitreDateAction.Size = New System.Drawing.Size(160, 20)
        Me.lblTitreDateAction.Text = "Date de fin d'export :"
        '
        'dtDateFinExport
        '
        Me.dtDateFinExport.Location = New System.Drawing.Point(480, 34)
        Me.dtDateFinExport.Name = "dtDateFinExport"
        Me.dtDateFinExport.Size = New System.Drawing.Size(130, 21)
        '
        'chkConfig1Septembre
        '
        Me.chkConfig1Septembre.Location = New System.Drawing.Point(8, 66)
        Me.chkConfig1Septembre.Name = "chkConfig1Septembre"
        Me.chkConfig1Septembre.Size = New System.Drawing.Size(500, 20)
        Me.chkConfig1Septembre.Text = "Envoyer depuis le 1er septembre"
        '
        'cmdEnvoyerConsos
        '
        Me.cmdEnvoyerConsos.Location = New System.Drawing.Point(620, 32)
        Me.cmdEnvoyerConsos.Name = "cmdEnvoyerConsos"
        Me.cmdEnvoyerConsos.Size = New System.Drawing.Size(220, 26)
        Me.cmdEnvoyerConsos.Text = "Envoyer les consommations"
        '
        'lblDerniereDateSynchro
        '
        Me.lblDerniereDateSynchro.Location = New System.Drawing.Point(8, 94)
        Me.lblDerniereDateSynchro.Name = "lblDerniereDateSynchro"
        Me.lblDerniereDateSynchro.Size = New System.Drawing.Size(600, 20)
        Me.lblDerniereDateSynchro.Text = ""
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.UltraPictureBox4)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 120)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(968, 44)
        '
        'UltraPictureBox4
        '
        Me.UltraPictureBox4.Location = New System.Drawing.Point(8, 14)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(24, 24)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(920, 28)
        Me.Label1.Text = "Les consommations sont envoyées depuis la dernière date reçue par la Région jusqu'à la date de fin d'export."
        '
        'frmCollectivite
        '
        Me.ClientSize = New System.Drawing.Size(1000, 629)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmCollectivite"
        Me.Text = "Collectivités"
        CType(Me.optEditionValraZo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabAlsace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabValraZo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabCollectivite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.tabPAgeExportAlsace.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tabPageTarifsAlsace.ResumeLayout(False)
        Me.tabPageConfigAlsace.ResumeLayout(False)
        Me.grpSelectionHisto.ResumeLayout(False)
        Me.grpPeriodeHisto.ResumeLayout(False)
        Me.tabPageHistoriqueValraZo.ResumeLayout(False)
        Me.grpImprimanteValraZo.ResumeLayout(False)
        Me.grpPeriodeEditionValraZo.ResumeLayout(False)
        Me.grpEditionValraZo.ResumeLayout(False)
        Me.tabPageEditionValraZo.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.tabPageExportValraZo.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.pnlBoutonsInformationsValraZo.ResumeLayout(False)
        Me.tabPageInformationValraZo.ResumeLayout(False)
        Me.grpConfigRepertoireIfgRenmemex.ResumeLayout(False)
        Me.grpConfigValraZo.ResumeLayout(False)
        Me.tabPageConfigValraZo.ResumeLayout(False)
        Me.tabAlsace.ResumeLayout(False)
        Me.tabValraZo.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.tabCollectivite.ResumeLayout(False)
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
