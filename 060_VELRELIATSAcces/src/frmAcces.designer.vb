Partial Class frmAcces
    Inherits VELRELIA.Forms.FormTS

    'NOTE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageGrille = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlGrille = New System.Windows.Forms.Panel
        Me.Grille = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitreGrilleDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleLun = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille0 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille16 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille18 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille20 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille22 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille24 = New Infragistics.Win.Misc.UltraLabel
        Me.lblGrille1 = New Infragistics.Win.Misc.UltraLabel
        Me.tabPagePouss = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlPouss = New System.Windows.Forms.Panel
        Me.Pouss = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitrePoussDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePoussSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePoussVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePoussJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePoussMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePoussMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePoussLun = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss0 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss16 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss18 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss20 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss22 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePouss24 = New Infragistics.Win.Misc.UltraLabel
        Me.lblPouss1 = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageTimer = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkLecteur_Timer_Vacances = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.pnlTimer = New System.Windows.Forms.Panel
        Me.Timer = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitreTimerDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimerSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimerVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimerJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimerMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimerMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimerLun = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer0 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer16 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer18 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer20 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer22 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTimer24 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTimer = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdAccesMultiple = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.BoutonsHistoSupprimer = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cboHistoEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.grdHistoAcces = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreEdition = New Infragistics.Win.Misc.UltraLabel
        Me.grpTypePassage = New System.Windows.Forms.GroupBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.dtHeureEdition = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.lblTitreHeureEdition = New Infragistics.Win.Misc.UltraLabel
        Me.dtDateEdition = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDateEdition = New Infragistics.Win.Misc.UltraLabel
        Me.optEditionAcces2 = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cboEditionLecteur = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.dtPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode
        Me.triAbsent = New VELRELIA.ControlsLook.TS_ComboTri
        Me.lblTitreEditionLecteur = New Infragistics.Win.Misc.UltraLabel
        Me.triPresent = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triSansPassage = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triRefuse = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triAccepte = New VELRELIA.ControlsLook.TS_ComboTri
        Me.cmdEditionImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.filterAbsent = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterSansPassage = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterRefuse = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterPresent = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterAccepte = New VELRELIA.ControlsActif.TS_Filtrer
        Me.optEditionAcces1 = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.tabPageRecap = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlGrilleRecap = New System.Windows.Forms.Panel
        Me.GrilleRecap = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitreGrilleRecapDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecapSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecapVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecapJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecapMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecapMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecapLun = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap0 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap16 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap18 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap20 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap22 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleRecap24 = New Infragistics.Win.Misc.UltraLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboLecteurRecap = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grdRecap = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreRecap = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageLecteur = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkActiveAntiTimeBack = New System.Windows.Forms.CheckBox
        Me.grpAntiTimeBack = New System.Windows.Forms.GroupBox
        Me.numTempsAntiTimeBack = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdConfigWeb = New System.Windows.Forms.Button
        Me.tabLecteur = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabUsageOnglet = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cmdGrilleLecteurImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdLecteurReprise = New Infragistics.Win.Misc.UltraButton
        Me.cmdLecteurAucun = New Infragistics.Win.Misc.UltraButton
        Me.cmdLecteurTout = New Infragistics.Win.Misc.UltraButton
        Me.grpPhoto = New System.Windows.Forms.GroupBox
        Me.pctApercu = New System.Windows.Forms.PictureBox
        Me.BoutonsLecteur = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdLecteur = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdLecteurImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitreLecteur = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageAutorisation = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlGrilleHote1 = New System.Windows.Forms.Panel
        Me.cmdAutorisationReprise = New Infragistics.Win.Misc.UltraButton
        Me.cmdAutorisationAucun = New Infragistics.Win.Misc.UltraButton
        Me.cmdAutorisationTout = New Infragistics.Win.Misc.UltraButton
        Me.pnlGrilleHote2 = New System.Windows.Forms.Panel
        Me.GrilleHote = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitreGrilleHoteDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHoteSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHoteVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHoteJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHoteMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHoteMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHoteLun = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote0 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote16 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote18 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote20 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote22 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleHote24 = New Infragistics.Win.Misc.UltraLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.BoutonsAutorisationHote = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cboAutorisationLecteur = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grdAutorisationHote = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreAutorisation = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAutorisationImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.tabPageGroupe = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlGrilleGroupe1 = New System.Windows.Forms.Panel
        Me.cmdGroupeReprise = New Infragistics.Win.Misc.UltraButton
        Me.cmdGroupeAucun = New Infragistics.Win.Misc.UltraButton
        Me.cmdGroupeTout = New Infragistics.Win.Misc.UltraButton
        Me.pnlGrilleGroupe2 = New System.Windows.Forms.Panel
        Me.GrilleGroupe = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitreGrilleGroupeDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupeSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupeVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupeJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupeMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupeMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupeLun = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe0 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe16 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe18 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe20 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe22 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleGroupe24 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdGroupeConfigGroupe = New Infragistics.Win.Misc.UltraButton
        Me.cboGroupe = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmdGroupeImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.BoutonsGroupe = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreGroupe = New Infragistics.Win.Misc.UltraLabel
        Me.grdGroupe = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageGrilleType = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlGrilleType = New System.Windows.Forms.Panel
        Me.GrilleType = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitreGrilleTypeDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleTypeSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleTypeVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleTypeJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleTypeMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleTypeMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleTypeLun = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType0 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType16 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType18 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType20 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType22 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleType24 = New Infragistics.Win.Misc.UltraLabel
        Me.grdGrilleType = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsGrilleType = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreGrilleType = New System.Windows.Forms.Label
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.grdRegroupement = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsRegroupement = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabAcces = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.lblInfoAccesLibre = New System.Windows.Forms.Label
        Me.pnlForm.SuspendLayout()
        Me.tabPageGrille.SuspendLayout()
        Me.pnlGrille.SuspendLayout()
        Me.tabPagePouss.SuspendLayout()
        Me.pnlPouss.SuspendLayout()
        Me.tabPageTimer.SuspendLayout()
        Me.pnlTimer.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpTypePassage.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEditionAcces2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditionLecteur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEditionAcces1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageRecap.SuspendLayout()
        Me.pnlGrilleRecap.SuspendLayout()
        CType(Me.cboLecteurRecap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageLecteur.SuspendLayout()
        Me.grpAntiTimeBack.SuspendLayout()
        CType(Me.numTempsAntiTimeBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabLecteur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLecteur.SuspendLayout()
        Me.tabUsageOnglet.SuspendLayout()
        Me.grpPhoto.SuspendLayout()
        CType(Me.pctApercu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageAutorisation.SuspendLayout()
        Me.pnlGrilleHote1.SuspendLayout()
        Me.pnlGrilleHote2.SuspendLayout()
        CType(Me.cboAutorisationLecteur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageGroupe.SuspendLayout()
        Me.pnlGrilleGroupe1.SuspendLayout()
        Me.pnlGrilleGroupe2.SuspendLayout()
        CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageGrilleType.SuspendLayout()
        Me.pnlGrilleType.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.tabAcces, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAcces.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabAcces)
        Me.pnlForm.Size = New System.Drawing.Size(992, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabAcces, 0)
        '
        'tabPageGrille
        '
        Me.tabPageGrille.Controls.Add(Me.pnlGrille)
        Me.tabPageGrille.Controls.Add(Me.lblGrille1)
        Me.tabPageGrille.Location = New System.Drawing.Point(2, 21)
        Me.tabPageGrille.Name = "tabPageGrille"
        Me.tabPageGrille.Size = New System.Drawing.Size(636, 296)
        '
        'pnlGrille
        '
        Me.pnlGrille.BackColor = System.Drawing.Color.Transparent
        Me.pnlGrille.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrille.Controls.Add(Me.Grille)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleDim)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleSam)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleVen)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleJeu)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleMer)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleMar)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleLun)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille0)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille2)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille4)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille6)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille8)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille10)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille12)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille14)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille16)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille18)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille20)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille22)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille24)
        Me.pnlGrille.Location = New System.Drawing.Point(5, 82)
        Me.pnlGrille.Name = "pnlGrille"
        Me.pnlGrille.Size = New System.Drawing.Size(628, 210)
        Me.pnlGrille.TabIndex = 5
        '
        'Grille
        '
        Me.Grille.AllowDrop = True
        Me.Grille.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.Grille.BackColor = System.Drawing.Color.Transparent
        Me.Grille.BeginTime = "00:00"
        Me.Grille.BoutonVisible = True
        Me.Grille.Location = New System.Drawing.Point(62, 24)
        Me.Grille.Name = "Grille"
        Me.Grille.NbJours = 7
        Me.Grille.NbMinuteSection = 15
        Me.Grille.NbSections = 96
        Me.Grille.Regroupements = 4
        Me.Grille.Size = New System.Drawing.Size(557, 174)
        Me.Grille.SpaceGroup = 2
        Me.Grille.SpaceJour = 2
        Me.Grille.TabIndex = 1
        Me.Grille.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.Grille.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'lblTitreGrilleDim
        '
        Appearance63.ForeColor = System.Drawing.Color.Black
        Appearance63.TextHAlignAsString = "Left"
        Appearance63.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleDim.Appearance = Appearance63
        Me.lblTitreGrilleDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleDim.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleDim.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleDim.Location = New System.Drawing.Point(8, 174)
        Me.lblTitreGrilleDim.Name = "lblTitreGrilleDim"
        Me.lblTitreGrilleDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleDim.TabIndex = 0
        Me.lblTitreGrilleDim.Text = "Dimanche"
        '
        'lblTitreGrilleSam
        '
        Appearance69.ForeColor = System.Drawing.Color.Black
        Appearance69.TextHAlignAsString = "Left"
        Appearance69.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSam.Appearance = Appearance69
        Me.lblTitreGrilleSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSam.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleSam.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSam.Location = New System.Drawing.Point(8, 149)
        Me.lblTitreGrilleSam.Name = "lblTitreGrilleSam"
        Me.lblTitreGrilleSam.Size = New System.Drawing.Size(44, 18)
        Me.lblTitreGrilleSam.TabIndex = 0
        Me.lblTitreGrilleSam.Text = "Samedi"
        '
        'lblTitreGrilleVen
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleVen.Appearance = Appearance1
        Me.lblTitreGrilleVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleVen.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleVen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleVen.Location = New System.Drawing.Point(8, 124)
        Me.lblTitreGrilleVen.Name = "lblTitreGrilleVen"
        Me.lblTitreGrilleVen.Size = New System.Drawing.Size(52, 18)
        Me.lblTitreGrilleVen.TabIndex = 0
        Me.lblTitreGrilleVen.Text = "Vendredi"
        '
        'lblTitreGrilleJeu
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleJeu.Appearance = Appearance5
        Me.lblTitreGrilleJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleJeu.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleJeu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleJeu.Location = New System.Drawing.Point(8, 99)
        Me.lblTitreGrilleJeu.Name = "lblTitreGrilleJeu"
        Me.lblTitreGrilleJeu.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleJeu.TabIndex = 0
        Me.lblTitreGrilleJeu.Text = "Jeudi"
        '
        'lblTitreGrilleMer
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMer.Appearance = Appearance7
        Me.lblTitreGrilleMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMer.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleMer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleMer.Location = New System.Drawing.Point(8, 74)
        Me.lblTitreGrilleMer.Name = "lblTitreGrilleMer"
        Me.lblTitreGrilleMer.Size = New System.Drawing.Size(49, 18)
        Me.lblTitreGrilleMer.TabIndex = 0
        Me.lblTitreGrilleMer.Text = "Mercredi"
        '
        'lblTitreGrilleMar
        '
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMar.Appearance = Appearance11
        Me.lblTitreGrilleMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleMar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleMar.Location = New System.Drawing.Point(8, 49)
        Me.lblTitreGrilleMar.Name = "lblTitreGrilleMar"
        Me.lblTitreGrilleMar.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleMar.TabIndex = 0
        Me.lblTitreGrilleMar.Text = "Mardi"
        '
        'lblTitreGrilleLun
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleLun.Appearance = Appearance15
        Me.lblTitreGrilleLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleLun.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleLun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleLun.Location = New System.Drawing.Point(8, 24)
        Me.lblTitreGrilleLun.Name = "lblTitreGrilleLun"
        Me.lblTitreGrilleLun.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleLun.TabIndex = 0
        Me.lblTitreGrilleLun.Text = "Lundi"
        '
        'lblTitreGrille0
        '
        Appearance19.ForeColor = System.Drawing.Color.Blue
        Appearance19.TextHAlignAsString = "Center"
        Me.lblTitreGrille0.Appearance = Appearance19
        Me.lblTitreGrille0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrille0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille0.Location = New System.Drawing.Point(50, 1)
        Me.lblTitreGrille0.Name = "lblTitreGrille0"
        Me.lblTitreGrille0.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrille0.TabIndex = 0
        Me.lblTitreGrille0.Text = "0h |"
        '
        'lblTitreGrille2
        '
        Appearance23.TextHAlignAsString = "Center"
        Me.lblTitreGrille2.Appearance = Appearance23
        Me.lblTitreGrille2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille2.Location = New System.Drawing.Point(98, 1)
        Me.lblTitreGrille2.Name = "lblTitreGrille2"
        Me.lblTitreGrille2.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille2.TabIndex = 0
        Me.lblTitreGrille2.Text = "2h |"
        '
        'lblTitreGrille4
        '
        Appearance27.TextHAlignAsString = "Center"
        Me.lblTitreGrille4.Appearance = Appearance27
        Me.lblTitreGrille4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille4.Location = New System.Drawing.Point(142, 1)
        Me.lblTitreGrille4.Name = "lblTitreGrille4"
        Me.lblTitreGrille4.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille4.TabIndex = 0
        Me.lblTitreGrille4.Text = "4h |"
        '
        'lblTitreGrille6
        '
        Appearance31.TextHAlignAsString = "Center"
        Me.lblTitreGrille6.Appearance = Appearance31
        Me.lblTitreGrille6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille6.Location = New System.Drawing.Point(186, 1)
        Me.lblTitreGrille6.Name = "lblTitreGrille6"
        Me.lblTitreGrille6.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille6.TabIndex = 0
        Me.lblTitreGrille6.Text = "6h |"
        '
        'lblTitreGrille8
        '
        Appearance35.TextHAlignAsString = "Center"
        Me.lblTitreGrille8.Appearance = Appearance35
        Me.lblTitreGrille8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille8.Location = New System.Drawing.Point(231, 1)
        Me.lblTitreGrille8.Name = "lblTitreGrille8"
        Me.lblTitreGrille8.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille8.TabIndex = 0
        Me.lblTitreGrille8.Text = "8h |"
        '
        'lblTitreGrille10
        '
        Appearance37.TextHAlignAsString = "Center"
        Me.lblTitreGrille10.Appearance = Appearance37
        Me.lblTitreGrille10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille10.Location = New System.Drawing.Point(271, 1)
        Me.lblTitreGrille10.Name = "lblTitreGrille10"
        Me.lblTitreGrille10.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille10.TabIndex = 0
        Me.lblTitreGrille10.Text = "10h |"
        '
        'lblTitreGrille12
        '
        Appearance39.ForeColor = System.Drawing.Color.Blue
        Appearance39.TextHAlignAsString = "Center"
        Me.lblTitreGrille12.Appearance = Appearance39
        Me.lblTitreGrille12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrille12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille12.Location = New System.Drawing.Point(316, 1)
        Me.lblTitreGrille12.Name = "lblTitreGrille12"
        Me.lblTitreGrille12.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille12.TabIndex = 0
        Me.lblTitreGrille12.Text = "12h |"
        '
        'lblTitreGrille14
        '
        Appearance41.TextHAlignAsString = "Center"
        Me.lblTitreGrille14.Appearance = Appearance41
        Me.lblTitreGrille14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille14.Location = New System.Drawing.Point(359, 1)
        Me.lblTitreGrille14.Name = "lblTitreGrille14"
        Me.lblTitreGrille14.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille14.TabIndex = 0
        Me.lblTitreGrille14.Text = "14h |"
        '
        'lblTitreGrille16
        '
        Appearance80.TextHAlignAsString = "Center"
        Me.lblTitreGrille16.Appearance = Appearance80
        Me.lblTitreGrille16.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille16.Location = New System.Drawing.Point(403, 1)
        Me.lblTitreGrille16.Name = "lblTitreGrille16"
        Me.lblTitreGrille16.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille16.TabIndex = 0
        Me.lblTitreGrille16.Text = "16h |"
        '
        'lblTitreGrille18
        '
        Appearance82.TextHAlignAsString = "Center"
        Me.lblTitreGrille18.Appearance = Appearance82
        Me.lblTitreGrille18.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille18.Location = New System.Drawing.Point(447, 1)
        Me.lblTitreGrille18.Name = "lblTitreGrille18"
        Me.lblTitreGrille18.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille18.TabIndex = 0
        Me.lblTitreGrille18.Text = "18h |"
        '
        'lblTitreGrille20
        '
        Appearance84.TextHAlignAsString = "Center"
        Me.lblTitreGrille20.Appearance = Appearance84
        Me.lblTitreGrille20.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille20.Location = New System.Drawing.Point(492, 1)
        Me.lblTitreGrille20.Name = "lblTitreGrille20"
        Me.lblTitreGrille20.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille20.TabIndex = 0
        Me.lblTitreGrille20.Text = "20h |"
        '
        'lblTitreGrille22
        '
        Appearance86.TextHAlignAsString = "Center"
        Me.lblTitreGrille22.Appearance = Appearance86
        Me.lblTitreGrille22.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrille22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille22.Location = New System.Drawing.Point(536, 1)
        Me.lblTitreGrille22.Name = "lblTitreGrille22"
        Me.lblTitreGrille22.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille22.TabIndex = 0
        Me.lblTitreGrille22.Text = "22h |"
        '
        'lblTitreGrille24
        '
        Appearance88.ForeColor = System.Drawing.Color.Blue
        Appearance88.TextHAlignAsString = "Center"
        Me.lblTitreGrille24.Appearance = Appearance88
        Me.lblTitreGrille24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrille24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrille24.Location = New System.Drawing.Point(577, 1)
        Me.lblTitreGrille24.Name = "lblTitreGrille24"
        Me.lblTitreGrille24.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrille24.TabIndex = 0
        Me.lblTitreGrille24.Text = "24h |"
        '
        'lblGrille1
        '
        Appearance90.ForeColor = System.Drawing.Color.Black
        Appearance90.ForeColorDisabled = System.Drawing.Color.Black
        Appearance90.TextHAlignAsString = "Left"
        Appearance90.TextVAlignAsString = "Middle"
        Me.lblGrille1.Appearance = Appearance90
        Me.lblGrille1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblGrille1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblGrille1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblGrille1.Location = New System.Drawing.Point(9, 7)
        Me.lblGrille1.Name = "lblGrille1"
        Me.lblGrille1.Size = New System.Drawing.Size(475, 30)
        Me.lblGrille1.TabIndex = 0
        Me.lblGrille1.Text = "Grille de fonctionnement hebdomadaire du lecteur." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "En pé" & _
            "riode inactive, la lecture des cartes est ignorée."
        '
        'tabPagePouss
        '
        Me.tabPagePouss.Controls.Add(Me.pnlPouss)
        Me.tabPagePouss.Controls.Add(Me.lblPouss1)
        Me.tabPagePouss.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPagePouss.Name = "tabPagePouss"
        Me.tabPagePouss.Size = New System.Drawing.Size(636, 296)
        '
        'pnlPouss
        '
        Me.pnlPouss.BackColor = System.Drawing.Color.Transparent
        Me.pnlPouss.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPouss.Controls.Add(Me.Pouss)
        Me.pnlPouss.Controls.Add(Me.lblTitrePoussDim)
        Me.pnlPouss.Controls.Add(Me.lblTitrePoussSam)
        Me.pnlPouss.Controls.Add(Me.lblTitrePoussVen)
        Me.pnlPouss.Controls.Add(Me.lblTitrePoussJeu)
        Me.pnlPouss.Controls.Add(Me.lblTitrePoussMer)
        Me.pnlPouss.Controls.Add(Me.lblTitrePoussMar)
        Me.pnlPouss.Controls.Add(Me.lblTitrePoussLun)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss0)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss2)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss4)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss6)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss8)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss10)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss12)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss14)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss16)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss18)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss20)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss22)
        Me.pnlPouss.Controls.Add(Me.lblTitrePouss24)
        Me.pnlPouss.Location = New System.Drawing.Point(5, 82)
        Me.pnlPouss.Name = "pnlPouss"
        Me.pnlPouss.Size = New System.Drawing.Size(628, 210)
        Me.pnlPouss.TabIndex = 5
        '
        'Pouss
        '
        Me.Pouss.AllowDrop = True
        Me.Pouss.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.Pouss.BackColor = System.Drawing.Color.Transparent
        Me.Pouss.BeginTime = "00:00"
        Me.Pouss.BoutonVisible = True
        Me.Pouss.Location = New System.Drawing.Point(62, 24)
        Me.Pouss.Name = "Pouss"
        Me.Pouss.NbJours = 7
        Me.Pouss.NbMinuteSection = 15
        Me.Pouss.NbSections = 96
        Me.Pouss.Regroupements = 4
        Me.Pouss.Size = New System.Drawing.Size(557, 174)
        Me.Pouss.SpaceGroup = 2
        Me.Pouss.SpaceJour = 2
        Me.Pouss.TabIndex = 1
        Me.Pouss.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.Pouss.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'lblTitrePoussDim
        '
        Appearance92.ForeColor = System.Drawing.Color.Black
        Appearance92.TextHAlignAsString = "Left"
        Appearance92.TextVAlignAsString = "Middle"
        Me.lblTitrePoussDim.Appearance = Appearance92
        Me.lblTitrePoussDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePoussDim.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitrePoussDim.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePoussDim.Location = New System.Drawing.Point(8, 174)
        Me.lblTitrePoussDim.Name = "lblTitrePoussDim"
        Me.lblTitrePoussDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitrePoussDim.TabIndex = 0
        Me.lblTitrePoussDim.Text = "Dimanche"
        '
        'lblTitrePoussSam
        '
        Appearance104.ForeColor = System.Drawing.Color.Black
        Appearance104.TextHAlignAsString = "Left"
        Appearance104.TextVAlignAsString = "Middle"
        Me.lblTitrePoussSam.Appearance = Appearance104
        Me.lblTitrePoussSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePoussSam.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitrePoussSam.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePoussSam.Location = New System.Drawing.Point(8, 149)
        Me.lblTitrePoussSam.Name = "lblTitrePoussSam"
        Me.lblTitrePoussSam.Size = New System.Drawing.Size(44, 18)
        Me.lblTitrePoussSam.TabIndex = 0
        Me.lblTitrePoussSam.Text = "Samedi"
        '
        'lblTitrePoussVen
        '
        Appearance102.ForeColor = System.Drawing.Color.Black
        Appearance102.TextHAlignAsString = "Left"
        Appearance102.TextVAlignAsString = "Middle"
        Me.lblTitrePoussVen.Appearance = Appearance102
        Me.lblTitrePoussVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePoussVen.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitrePoussVen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub

End Class
