Partial Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageElv = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.cptExploitSelf_NbRepasNeg_Elv = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblAsterisque2Elv = New Infragistics.Win.Misc.UltraLabel
        Me.lblAsterisque1Elv = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreExploitSelf_NbMulti_Elv_For = New Infragistics.Win.Misc.UltraLabel
        Me.cptExploitSelf_NbMulti_Elv_Arg = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cptExploitSelf_NbMulti_Elv_For = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.fraForceElv = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkAutorisationElvBorneInterdit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationElvQuota = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationElvOublieCarteArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationElvOublieCarteFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationElvNonPrevu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationElvNonReserve = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationElvSoldeNeg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationElvHorsPlage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationElvOpp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationElvPassageMulti = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.tabPageCom = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.cptExploitSelf_NbRepasNeg_Com = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblAsterisque2Com = New Infragistics.Win.Misc.UltraLabel
        Me.lblAsterisque1Com = New Infragistics.Win.Misc.UltraLabel
        Me.fraForceCom = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkAutorisationComBorneInterdit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationComQuota = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationComOublieCarteArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationComOublieCarteFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationComNonPrevu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationComNonReserve = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationComSoldeNeg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationComHorsPlage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationComOpp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationComPassageMulti = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblTitreExploitSelf_NbMulti_Com_Arg = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreExploitSelf_NbMulti_Com_For = New Infragistics.Win.Misc.UltraLabel
        Me.cptExploitSelf_NbMulti_Com_Arg = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cptExploitSelf_NbMulti_Com_For = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.tabPageStg = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.cptExploitSelf_NbRepasNeg_Stg = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblAsterisque2Stg = New Infragistics.Win.Misc.UltraLabel
        Me.lblAsterisque1Stg = New Infragistics.Win.Misc.UltraLabel
        Me.fraForceStg = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkAutorisationStgBorneInterdit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationStgQuota = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationStgOublieCarteArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationStgOublieCarteFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationStgNonPrevu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationStgNonReserve = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationStgSoldeNeg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationStgHorsPlage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationStgOpp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationStgPassageMulti = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreExploitSelf_NbMulti_Stg_For = New Infragistics.Win.Misc.UltraLabel
        Me.cptExploitSelf_NbMulti_Stg_Arg = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cptExploitSelf_NbMulti_Stg_For = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.tabPageConfigExploitation = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.grpAvertissement = New Infragistics.Win.Misc.UltraGroupBox
        Me.cptExploitSelf_Seuil_Averto = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreAverto3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreAverto1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreAverto2 = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpExploitSelf = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkAutorisationRepasNonPrevu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkControlSoldeReserv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationRepasNonReserve = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkExploitSelf_Save_Tentative = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutorisationOpp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblTexte1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblAsterisque = New Infragistics.Win.Misc.UltraLabel
        Me.tabForcage = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage5 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.BoutonsExploitation = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPageConfigLimiteCouvert = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsLimiteCouvert = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdLimiteCouvert = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdDebitManuelMultiple = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.BoutonsHistoSupprimer = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriodeHisto = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.cboHistoEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpSelectionHisto = New System.Windows.Forms.GroupBox
        Me.chkHistoCafetCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHistoCafet = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHistoSelfCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.filterHistorique = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdHistoResto = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox5 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grdRepasJour = New VELRELIA.ControlsLook.TS_Grid
        Me.cboEditionEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.lblTitreJournalAnomalie = New Infragistics.Win.Misc.UltraLabel
        Me.chkJournalAnomalieInclureTentativesPassage = New System.Windows.Forms.CheckBox
        Me.cboJournalAnomalie = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.chkTotalRepasDetailBorne = New System.Windows.Forms.CheckBox
        Me.chkAbsRepasExclurePltStdCafeteria = New System.Windows.Forms.CheckBox
        Me.lblTitreNbOubliCarte = New Infragistics.Win.Misc.UltraLabel
        Me.updNbOubliCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.filterJournalPassage = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterJournalOubliCarte = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterTotalRepasBorne = New VELRELIA.ControlsActif.TS_Filtrer
        Me.chkTotalRepasBorneRecapMois = New System.Windows.Forms.CheckBox
        Me.filterTotalRepasNiveau = New VELRELIA.ControlsActif.TS_Filtrer
        Me.chkAbsRepasExclureForfaitModuleJourArgent = New System.Windows.Forms.CheckBox
        Me.filterJournalAnomalie = New VELRELIA.ControlsActif.TS_Filtrer
        Me.chkEditionInclureCafet = New System.Windows.Forms.CheckBox
        Me.filterDetailMois = New VELRELIA.ControlsActif.TS_Filtrer
        Me.chkEditionInclureCJ = New System.Windows.Forms.CheckBox
        Me.filterRecapMois = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdEditionAvis = New VELRELIA.ControlsLook.TS_Bouton
        Me.filterRepasConso = New VELRELIA.ControlsActif.TS_Filtrer
        Me.pctEditionAccolade = New System.Windows.Forms.PictureBox
        Me.filterTotalRepas = New VELRELIA.ControlsActif.TS_Filtrer
        Me.chkAbsRepasInclureOpp = New System.Windows.Forms.CheckBox
        Me.filterAbsentsRepas = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdEditionImprimer = New Infragistics.Win.Misc.UltraButton
        Me.chkAbsentRepas = New System.Windows.Forms.CheckBox
        Me.chkRepasConsomme = New System.Windows.Forms.CheckBox
        Me.chkDetailMois = New System.Windows.Forms.CheckBox
        Me.chkTotalRepasNiveau = New System.Windows.Forms.CheckBox
        Me.chkTotalRepasBorne = New System.Windows.Forms.CheckBox
        Me.chkTotalRepas = New System.Windows.Forms.CheckBox
        Me.chkJournalOubliCarte = New System.Windows.Forms.CheckBox
        Me.chkJournalAnomalie = New System.Windows.Forms.CheckBox
        Me.chkJournalPassage = New System.Windows.Forms.CheckBox
        Me.triAbsentsRepas = New VELRELIA.ControlsLook.TS_ComboTri
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.triRepasConso = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triJournalPassage = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triRecapMois = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triDetailMois = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triJournalOubliCarte = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triJournalAnomalie = New VELRELIA.ControlsLook.TS_ComboTri
        Me.optRecap = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.chkRecapMois = New System.Windows.Forms.CheckBox
        Me.grpPeriodeEdition = New System.Windows.Forms.GroupBox
        Me.tsPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode
        Me.grdRepasMois = New VELRELIA.ControlsLook.TS_Grid
        Me.grpRepasEdition = New System.Windows.Forms.GroupBox
        Me.EditionUsage = New VELRELIA.ControlsLook.TS_ChkUsage
        Me.lblTitre = New System.Windows.Forms.Label
        Me.tabPagePrevisionRepas = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label3 = New System.Windows.Forms.Label
        Me.imgEtape4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpComptabiliserPrevision = New System.Windows.Forms.GroupBox
        Me.chkComptabiliserDroitsCafet = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.optPrevReserv = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.chkComptabiliserQuota = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkComptabiliserReserv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cmdCalculPrevision = New Infragistics.Win.Misc.UltraButton
        Me.imgEtape5 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpPeriodePrevision = New System.Windows.Forms.GroupBox
        Me.dtJour = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.imgEtape6 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpSelectionPrevision = New System.Windows.Forms.GroupBox
        Me.filtrePrevision = New VELRELIA.ControlsActif.TS_Filtrer
        Me.lblTitrePrevisionRepas = New System.Windows.Forms.Label
        Me.grpEditionPrevision = New System.Windows.Forms.GroupBox
        Me.triPrevisionRepas = New VELRELIA.ControlsLook.TS_ComboTri
        Me.cboImprimantePrevision = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdImprimerPrevision = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.optEditionPrevision = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grdPrevisionRepas = New VELRELIA.ControlsLook.TS_Grid
        Me.grpInclurePrevision = New System.Windows.Forms.GroupBox
        Me.chkPrevisionExclureForfaitModuleJourArgent = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkInclure0 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkInclureCommensal = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkInclureEleve = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkInclureStagiaire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpRepasPrevision = New System.Windows.Forms.GroupBox
        Me.PrevisionUsage = New VELRELIA.ControlsLook.TS_OptUsage
        Me.tabPageAbsences = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdAppliquerAbsence = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpAbsence = New System.Windows.Forms.GroupBox
        Me.cptPassageMulti = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.cptJourPresence = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreJourPresence2 = New Infragistics.Win.Misc.UltraLabel
        Me.cptJourAbsenceNonConsecutif = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreAbsenceJourNonConsecutif2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreAbsenceJourConsecutif2 = New Infragistics.Win.Misc.UltraLabel
        Me.cptJourAbsenceConsecutif = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.optAbsencePresence = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grdAbsence = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreAbsence = New System.Windows.Forms.Label
        Me.cmdImprimerAbsence = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpPeriodeAbsence = New System.Windows.Forms.GroupBox
        Me.tsPeriodeAbsence = New VELRELIA.ControlsLook.TS_Periode
        Me.grpSelectionAbsence = New System.Windows.Forms.GroupBox
        Me.filtreAbsence = New VELRELIA.ControlsActif.TS_Filtrer
        Me.tabPageStats = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblStatAucuneDonnee = New System.Windows.Forms.Label
        Me.chartStat = New Infragistics.Win.UltraWinChart.UltraChart
        Me.cmdStatImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreStat = New Infragistics.Win.Misc.UltraLabel
        Me.grpFiltreStat = New System.Windows.Forms.GroupBox
        Me.filtreStat = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdAppliquerStat = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpRepasStat = New System.Windows.Forms.GroupBox
        Me.optUsageStat = New VELRELIA.ControlsLook.TS_OptUsage
        Me.grpPeriodeStat = New System.Windows.Forms.GroupBox
        Me.tsPeriodeStat = New VELRELIA.ControlsLook.TS_Periode
        Me.grpGraphStat = New System.Windows.Forms.GroupBox
        Me.pnlStatMoyenne = New System.Windows.Forms.Panel
        Me.spnStatEcrete = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkStatMoyenne = New System.Windows.Forms.CheckBox
        Me.optGraphStat = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.tabPageCarteSpeciale = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpInfo = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTexteInfo1 = New System.Windows.Forms.Label
        Me.BoutonsCarteSpecial = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreCarteSpeciale = New Infragistics.Win.Misc.UltraLabel
        Me.grdCarteSpecial = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblTitreConfiguration = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabSelf = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageElv.SuspendLayout()
        CType(Me.cptExploitSelf_NbRepasNeg_Elv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cptExploitSelf_NbMulti_Elv_Arg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cptExploitSelf_NbMulti_Elv_For, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fraForceElv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraForceElv.SuspendLayout()
        Me.tabPageCom.SuspendLayout()
        CType(Me.cptExploitSelf_NbRepasNeg_Com, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fraForceCom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraForceCom.SuspendLayout()
        CType(Me.cptExploitSelf_NbMulti_Com_Arg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cptExploitSelf_NbMulti_Com_For, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageStg.SuspendLayout()
        CType(Me.cptExploitSelf_NbRepasNeg_Stg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fraForceStg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraForceStg.SuspendLayout()
        CType(Me.cptExploitSelf_NbMulti_Stg_Arg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cptExploitSelf_NbMulti_Stg_For, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfigExploitation.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grpAvertissement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAvertissement.SuspendLayout()
        CType(Me.cptExploitSelf_Seuil_Averto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpExploitSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpExploitSelf.SuspendLayout()
        CType(Me.tabForcage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabForcage.SuspendLayout()
        Me.tabPageConfigLimiteCouvert.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpPeriodeHisto.SuspendLayout()
        Me.grpSelectionHisto.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.cboJournalAnomalie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updNbOubliCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctEditionAccolade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRecap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriodeEdition.SuspendLayout()
        Me.grpRepasEdition.SuspendLayout()
        Me.tabPagePrevisionRepas.SuspendLayout()
        Me.grpComptabiliserPrevision.SuspendLayout()
        CType(Me.optPrevReserv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriodePrevision.SuspendLayout()
        CType(Me.dtJour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelectionPrevision.SuspendLayout()
        Me.grpEditionPrevision.SuspendLayout()
        CType(Me.optEditionPrevision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInclurePrevision.SuspendLayout()
        Me.grpRepasPrevision.SuspendLayout()
        Me.tabPageAbsences.SuspendLayout()
        Me.grpAbsence.SuspendLayout()
        CType(Me.cptPassageMulti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cptJourPresence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cptJourAbsenceNonConsecutif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cptJourAbsenceConsecutif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAbsencePresence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriodeAbsence.SuspendLayout()
        Me.grpSelectionAbsence.SuspendLayout()
        Me.tabPageStats.SuspendLayout()
        CType(Me.chartStat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFiltreStat.SuspendLayout()
        Me.grpRepasStat.SuspendLayout()
        Me.grpPeriodeStat.SuspendLayout()
        Me.grpGraphStat.SuspendLayout()
        Me.pnlStatMoyenne.SuspendLayout()
        CType(Me.spnStatEcrete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optGraphStat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageCarteSpeciale.SuspendLayout()
        CType(Me.grpInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfo.SuspendLayout()
        Me.tabPageConfiguration.SuspendLayout()
        CType(Me.tabConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfiguration.SuspendLayout()
        CType(Me.tabSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSelf.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabSelf)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabSelf, 0)
        '
        'tabPageElv
        '
        Me.tabPageElv.Controls.Add(Me.UltraLabel4)
        Me.tabPageElv.Controls.Add(Me.cptExploitSelf_NbRepasNeg_Elv)
        Me.tabPageElv.Controls.Add(Me.lblAsterisque2Elv)
        Me.tabPageElv.Controls.Add(Me.lblAsterisque1Elv)
        Me.tabPageElv.Controls.Add(Me.lblTitreExploitSelf_NbMulti_Elv_Arg)
        Me.tabPageElv.Controls.Add(Me.lblTitreExploitSelf_NbMulti_Elv_For)
        Me.tabPageElv.Controls.Add(Me.cptExploitSelf_NbMulti_Elv_Arg)
        Me.tabPageElv.Controls.Add(Me.cptExploitSelf_NbMulti_Elv_For)
        Me.tabPageElv.Controls.Add(Me.fraForceElv)
        Me.tabPageElv.Location = New System.Drawing.Point(1, 23)
        Me.tabPageElv.Name = "tabPageElv"
        Me.tabPageElv.Size = New System.Drawing.Size(278, 346)
        '
        'UltraLabel4
        '
        Appearance65.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel4.Appearance = Appearance65
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(34, 307)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(139, 32)
        Me.UltraLabel4.TabIndex = 4
        Me.UltraLabel4.Text = "Nombre de repas autorisés en négatif"
        '
        'cptExploitSelf_NbRepasNeg_Elv
        '
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance66.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance66.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_NbRepasNeg_Elv.Appearance = Appearance66
        Me.cptExploitSelf_NbRepasNeg_Elv.Enabled = False
        Me.cptExploitSelf_NbRepasNeg_Elv.Location = New System.Drawing.Point(198, 312)
        Me.cptExploitSelf_NbRepasNeg_Elv.MaskInput = "nnn"
        Me.cptExploitSelf_NbRepasNeg_Elv.MaxValue = 999
        Me.cptExploitSelf_NbRepasNeg_Elv.MinValue = 0
        Me.cptExploitSelf_NbRepasNeg_Elv.Name = "cptExploitSelf_NbRepasNeg_Elv"
        Me.cptExploitSelf_NbRepasNeg_Elv.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_NbRepasNeg_Elv.Size = New System.Drawing.Size(54, 22)
        Me.cptExploitSelf_NbRepasNeg_Elv.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_NbRepasNeg_Elv.TabIndex = 6
        Me.ToolTip.SetToolTip(Me.cptExploitSelf_NbRepasNeg_Elv, "Autorise un dépassement de ""n"" repas en négatif." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour valider ce par" & _
                "amètre, laissez décoché l'autorisation " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de dépassement du solde en négatif sur " & _
                "la fiche hôte.")
        '
        'lblAsterisque2Elv
        '
        Appearance67.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance67.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblAsterisque2Elv.Appearance = Appearance67
        Me.lblAsterisque2Elv.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAsterisque2Elv.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsterisque2Elv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAsterisque2Elv.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAsterisque2Elv.Location = New System.Drawing.Point(17, 273)
        Me.lblAsterisque2Elv.Name = "lblAsterisque2Elv"
        Me.lblAsterisque2Elv.Size = New System.Drawing.Size(15, 10)
        Me.lblAsterisque2Elv.TabIndex = 0
        Me.lblAsterisque2Elv.Text = "*"
        '
        'lblAsterisque1Elv
        '
        Appearance68.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance68.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblAsterisque1Elv.Appearance = Appearance68
        Me.lblAsterisque1Elv.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAsterisque1Elv.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsterisque1Elv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAsterisque1Elv.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAsterisque1Elv.Location = New System.Drawing.Point(17, 240)
        Me.lblAsterisque1Elv.Name = "lblAsterisque1Elv"
        Me.lblAsterisque1Elv.Size = New System.Drawing.Size(15, 10)
        Me.lblAsterisque1Elv.TabIndex = 0
        Me.lblAsterisque1Elv.Text = "*"
        '
        'lblTitreExploitSelf_NbMulti_Elv_Arg
        '
        Appearance69.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.Appearance = Appearance69
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.Location = New System.Drawing.Point(34, 240)
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.Name = "lblTitreExploitSelf_NbMulti_Elv_Arg"
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.Size = New System.Drawing.Size(160, 32)
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.TabIndex = 0
        Me.lblTitreExploitSelf_NbMulti_Elv_Arg.Text = "Nombre de passages autorisés en mode argent"
        '
        'lblTitreExploitSelf_NbMulti_Elv_For
        '
        Appearance70.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreExploitSelf_NbMulti_Elv_For.Appearance = Appearance70
        Me.lblTitreExploitSelf_NbMulti_Elv_For.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreExploitSelf_NbMulti_Elv_For.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreExploitSelf_NbMulti_Elv_For.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreExploitSelf_NbMulti_Elv_For.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreExploitSelf_NbMulti_Elv_For.Location = New System.Drawing.Point(34, 273)
        Me.lblTitreExploitSelf_NbMulti_Elv_For.Name = "lblTitreExploitSelf_NbMulti_Elv_For"
        Me.lblTitreExploitSelf_NbMulti_Elv_For.Size = New System.Drawing.Size(160, 32)
        Me.lblTitreExploitSelf_NbMulti_Elv_For.TabIndex = 0
        Me.lblTitreExploitSelf_NbMulti_Elv_For.Text = "Nombre de passages autorisés en mode forfait"
        '
        'cptExploitSelf_NbMulti_Elv_Arg
        '
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance71.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance71.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_NbMulti_Elv_Arg.Appearance = Appearance71
        Me.cptExploitSelf_NbMulti_Elv_Arg.Enabled = False
        Me.cptExploitSelf_NbMulti_Elv_Arg.Location = New System.Drawing.Point(198, 244)
        Me.cptExploitSelf_NbMulti_Elv_Arg.MaskInput = "nnn"
        Me.cptExploitSelf_NbMulti_Elv_Arg.MaxValue = 999
        Me.cptExploitSelf_NbMulti_Elv_Arg.MinValue = 0
        Me.cptExploitSelf_NbMulti_Elv_Arg.Name = "cptExploitSelf_NbMulti_Elv_Arg"
        Me.cptExploitSelf_NbMulti_Elv_Arg.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_NbMulti_Elv_Arg.Size = New System.Drawing.Size(54, 22)
        Me.cptExploitSelf_NbMulti_Elv_Arg.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_NbMulti_Elv_Arg.TabIndex = 2
        '
        'cptExploitSelf_NbMulti_Elv_For
        '
        Appearance159.BackColor = System.Drawing.SystemColors.Window
        Appearance159.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance159.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance159.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_NbMulti_Elv_For.Appearance = Appearance159
        Me.cptExploitSelf_NbMulti_Elv_For.Enabled = False
        Me.cptExploitSelf_NbMulti_Elv_For.Location = New System.Drawing.Point(198, 278)
        Me.cptExploitSelf_NbMulti_Elv_For.MaskInput = "nnn"
        Me.cptExploitSelf_NbMulti_Elv_For.MaxValue = 999
        Me.cptExploitSelf_NbMulti_Elv_For.MinValue = 0
        Me.cptExploitSelf_NbMulti_Elv_For.Name = "cptExploitSelf_NbMulti_Elv_For"
        Me.cptExploitSelf_NbMulti_Elv_For.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_NbMulti_Elv_For.Size = New System.Drawing.Size(54, 22)
        Me.cptExploitSelf_NbMulti_Elv_For.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_NbMulti_Elv_For.TabIndex = 3
        '
        'fraForceElv
        '
        Me.fraForceElv.BackColorInternal = System.Drawing.Color.Transparent
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvBorneInterdit)
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvQuota)
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvOublieCarteArg)
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvOublieCarteFor)
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvNonPrevu)
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvNonReserve)
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvSoldeNeg)
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvHorsPlage)
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvOpp)
        Me.fraForceElv.Controls.Add(Me.chkAutorisationElvPassageMulti)
        Me.fraForceElv.Enabled = False
        Me.fraForceElv.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraForceElv.ForeColor = System.Drawing.Color.Transparent
        Appearance72.ForeColor = System.Drawing.Color.Blue
        Appearance72.ForeColorDisabled = System.Drawing.Color.Blue
        Me.fraForceElv.HeaderAppearance = Appearance72
        Me.fraForceElv.Location = New System.Drawing.Point(20, 8)
        Me.fraForceElv.Name = "fraForceElv"
        Me.fraForceElv.Size = New System.Drawing.Size(232, 224)
        Me.fraForceElv.TabIndex = 1
        Me.fraForceElv.Text = "Autoriser le forçage sur :"
        '
        'chkAutorisationElvBorneInterdit
        '
        Appearance73.FontData.BoldAsString = "False"
        Appearance73.FontData.Name = "Verdana"
        Appearance73.ForeColor = System.Drawing.Color.Black
        Appearance73.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvBorneInterdit.Appearance = Appearance73
        Me.chkAutorisationElvBorneInterdit.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvBorneInterdit.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvBorneInterdit.Location = New System.Drawing.Point(13, 200)
        Me.chkAutorisationElvBorneInterdit.Name = "chkAutorisationElvBorneInterdit"
        Me.chkAutorisationElvBorneInterdit.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvBorneInterdit.TabIndex = 10
        Me.chkAutorisationElvBorneInterdit.Text = "Borne interdite"
        '
        'chkAutorisationElvQuota
        '
        Appearance74.FontData.BoldAsString = "False"
        Appearance74.FontData.Name = "Verdana"
        Appearance74.ForeColor = System.Drawing.Color.Black
        Appearance74.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvQuota.Appearance = Appearance74
        Me.chkAutorisationElvQuota.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvQuota.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvQuota.Location = New System.Drawing.Point(13, 180)
        Me.chkAutorisationElvQuota.Name = "chkAutorisationElvQuota"
        Me.chkAutorisationElvQuota.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvQuota.TabIndex = 9
        Me.chkAutorisationElvQuota.Text = "Quota dépassé"
        '
        'chkAutorisationElvOublieCarteArg
        '
        Appearance75.FontData.BoldAsString = "False"
        Appearance75.FontData.Name = "Verdana"
        Appearance75.ForeColor = System.Drawing.Color.Black
        Appearance75.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvOublieCarteArg.Appearance = Appearance75
        Me.chkAutorisationElvOublieCarteArg.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvOublieCarteArg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvOublieCarteArg.Location = New System.Drawing.Point(13, 20)
        Me.chkAutorisationElvOublieCarteArg.Name = "chkAutorisationElvOublieCarteArg"
        Me.chkAutorisationElvOublieCarteArg.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvOublieCarteArg.TabIndex = 1
        Me.chkAutorisationElvOublieCarteArg.Text = "Carte oubliée en mode argent"
        '
        'chkAutorisationElvOublieCarteFor
        '
        Appearance76.FontData.BoldAsString = "False"
        Appearance76.FontData.Name = "Verdana"
        Appearance76.ForeColor = System.Drawing.Color.Black
        Appearance76.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvOublieCarteFor.Appearance = Appearance76
        Me.chkAutorisationElvOublieCarteFor.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvOublieCarteFor.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvOublieCarteFor.Location = New System.Drawing.Point(13, 40)
        Me.chkAutorisationElvOublieCarteFor.Name = "chkAutorisationElvOublieCarteFor"
        Me.chkAutorisationElvOublieCarteFor.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvOublieCarteFor.TabIndex = 2
        Me.chkAutorisationElvOublieCarteFor.Text = "Carte oubliée en mode forfait"
        '
        'chkAutorisationElvNonPrevu
        '
        Appearance77.FontData.BoldAsString = "False"
        Appearance77.FontData.Name = "Verdana"
        Appearance77.ForeColor = System.Drawing.Color.Black
        Appearance77.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvNonPrevu.Appearance = Appearance77
        Me.chkAutorisationElvNonPrevu.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvNonPrevu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvNonPrevu.Location = New System.Drawing.Point(13, 60)
        Me.chkAutorisationElvNonPrevu.Name = "chkAutorisationElvNonPrevu"
        Me.chkAutorisationElvNonPrevu.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvNonPrevu.TabIndex = 3
        Me.chkAutorisationElvNonPrevu.Text = "Repas non prévu"
        '
        'chkAutorisationElvNonReserve
        '
        Appearance78.FontData.BoldAsString = "False"
        Appearance78.FontData.Name = "Verdana"
        Appearance78.ForeColor = System.Drawing.Color.Black
        Appearance78.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvNonReserve.Appearance = Appearance78
        Me.chkAutorisationElvNonReserve.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvNonReserve.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvNonReserve.Location = New System.Drawing.Point(13, 80)
        Me.chkAutorisationElvNonReserve.Name = "chkAutorisationElvNonReserve"
        Me.chkAutorisationElvNonReserve.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvNonReserve.TabIndex = 4
        Me.chkAutorisationElvNonReserve.Text = "Repas non réservé"
        '
        'chkAutorisationElvSoldeNeg
        '
        Appearance79.FontData.BoldAsString = "False"
        Appearance79.FontData.Name = "Verdana"
        Appearance79.ForeColor = System.Drawing.Color.Black
        Appearance79.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvSoldeNeg.Appearance = Appearance79
        Me.chkAutorisationElvSoldeNeg.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvSoldeNeg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvSoldeNeg.Location = New System.Drawing.Point(13, 100)
        Me.chkAutorisationElvSoldeNeg.Name = "chkAutorisationElvSoldeNeg"
        Me.chkAutorisationElvSoldeNeg.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvSoldeNeg.TabIndex = 5
        Me.chkAutorisationElvSoldeNeg.Text = "Solde insuffisant"
        '
        'chkAutorisationElvHorsPlage
        '
        Appearance80.FontData.BoldAsString = "False"
        Appearance80.FontData.Name = "Verdana"
        Appearance80.ForeColor = System.Drawing.Color.Black
        Appearance80.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvHorsPlage.Appearance = Appearance80
        Me.chkAutorisationElvHorsPlage.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvHorsPlage.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvHorsPlage.Location = New System.Drawing.Point(13, 120)
        Me.chkAutorisationElvHorsPlage.Name = "chkAutorisationElvHorsPlage"
        Me.chkAutorisationElvHorsPlage.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvHorsPlage.TabIndex = 6
        Me.chkAutorisationElvHorsPlage.Text = "Hors plage horaire"
        '
        'chkAutorisationElvOpp
        '
        Appearance81.FontData.BoldAsString = "False"
        Appearance81.FontData.Name = "Verdana"
        Appearance81.ForeColor = System.Drawing.Color.Black
        Appearance81.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvOpp.Appearance = Appearance81
        Me.chkAutorisationElvOpp.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvOpp.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvOpp.Location = New System.Drawing.Point(13, 160)
        Me.chkAutorisationElvOpp.Name = "chkAutorisationElvOpp"
        Me.chkAutorisationElvOpp.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvOpp.TabIndex = 8
        Me.chkAutorisationElvOpp.Text = "Opposition"
        '
        'chkAutorisationElvPassageMulti
        '
        Appearance82.FontData.BoldAsString = "False"
        Appearance82.FontData.Name = "Verdana"
        Appearance82.ForeColor = System.Drawing.Color.Black
        Appearance82.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationElvPassageMulti.Appearance = Appearance82
        Me.chkAutorisationElvPassageMulti.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationElvPassageMulti.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationElvPassageMulti.Location = New System.Drawing.Point(13, 140)
        Me.chkAutorisationElvPassageMulti.Name = "chkAutorisationElvPassageMulti"
        Me.chkAutorisationElvPassageMulti.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationElvPassageMulti.TabIndex = 7
        Me.chkAutorisationElvPassageMulti.Text = "Passages multiples"
        '
        'tabPageCom
        '
        Me.tabPageCom.Controls.Add(Me.UltraLabel6)
        Me.tabPageCom.Controls.Add(Me.cptExploitSelf_NbRepasNeg_Com)
        Me.tabPageCom.Controls.Add(Me.lblAsterisque2Com)
        Me.tabPageCom.Controls.Add(Me.lblAsterisque1Com)
        Me.tabPageCom.Controls.Add(Me.fraForceCom)
        Me.tabPageCom.Controls.Add(Me.lblTitreExploitSelf_NbMulti_Com_Arg)
        Me.tabPageCom.Controls.Add(Me.lblTitreExploitSelf_NbMulti_Com_For)
        Me.tabPageCom.Controls.Add(Me.cptExploitSelf_NbMulti_Com_Arg)
        Me.tabPageCom.Controls.Add(Me.cptExploitSelf_NbMulti_Com_For)
        Me.tabPageCom.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCom.Name = "tabPageCom"
        Me.tabPageCom.Size = New System.Drawing.Size(278, 346)
        '
        'UltraLabel6
        '
        Appearance83.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel6.Appearance = Appearance83
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(34, 307)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(139, 32)
        Me.UltraLabel6.TabIndex = 7
        Me.UltraLabel6.Text = "Nombre de repas autorisés en négatif"
        '
        'cptExploitSelf_NbRepasNeg_Com
        '
        Appearance157.BackColor = System.Drawing.SystemColors.Window
        Appearance157.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance157.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance157.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_NbRepasNeg_Com.Appearance = Appearance157
        Me.cptExploitSelf_NbRepasNeg_Com.Enabled = False
        Me.cptExploitSelf_NbRepasNeg_Com.Location = New System.Drawing.Point(198, 312)
        Me.cptExploitSelf_NbRepasNeg_Com.MaskInput = "nnn"
        Me.cptExploitSelf_NbRepasNeg_Com.MaxValue = 999
        Me.cptExploitSelf_NbRepasNeg_Com.MinValue = 0
        Me.cptExploitSelf_NbRepasNeg_Com.Name = "cptExploitSelf_NbRepasNeg_Com"
        Me.cptExploitSelf_NbRepasNeg_Com.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_NbRepasNeg_Com.Size = New System.Drawing.Size(54, 22)
        Me.cptExploitSelf_NbRepasNeg_Com.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_NbRepasNeg_Com.TabIndex = 9
        Me.ToolTip.SetToolTip(Me.cptExploitSelf_NbRepasNeg_Com, "Autorise un dépassement de ""n"" repas en négatif." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour valider ce par" & _
                "amètre, laissez décoché l'autorisation " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de dépassement du solde en négatif sur " & _
                "la fiche hôte.")
        '
        'lblAsterisque2Com
        '
        Appearance84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance84.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblAsterisque2Com.Appearance = Appearance84
        Me.lblAsterisque2Com.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAsterisque2Com.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsterisque2Com.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAsterisque2Com.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAsterisque2Com.Location = New System.Drawing.Point(17, 273)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
    End Sub

End Class
