Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sur une fiche bloquée, plus aucune modification n'est possible." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cela concerne les informations de la fiche, les opérations comptables" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "et les passages de carte.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pour ne plus voir la fiche dans les hôtes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour la faire réapparaître : " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Menu Fichier/Afficher les fiches cachées.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHote))
        Me.tabPageGeneral2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ctrlHoteIdentite = New VELRELIA.TSGlobal.TS_HoteIdentite
        Me.tabPageCarteOubliee = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageSituationCompte = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageExtraitCompte = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageEvenement = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox22 = New System.Windows.Forms.PictureBox
        Me.grpPeriodeEventFiche = New System.Windows.Forms.GroupBox
        Me.dtEvenFiche = New VELRELIA.ControlsLook.TS_Periode
        Me.cmdPrintModifFiche = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdEvenFiche = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageDocument = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageInfosFiche = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkFicheBloque = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grdGroupe = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreGroupe = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsGroupe = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdInfoFicheCacher = New Infragistics.Win.Misc.UltraButton
        Me.cmdInfoFicheType = New Infragistics.Win.Misc.UltraButton
        Me.imgTitreIdentiteInfosFiche = New System.Windows.Forms.PictureBox
        Me.lblTitreIdentiteInfosFiche = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreIdentiteRecap = New Infragistics.Win.Misc.UltraLabel
        Me.imgDocument = New System.Windows.Forms.PictureBox
        Me.imgGroupe = New System.Windows.Forms.PictureBox
        Me.imgPlanning = New System.Windows.Forms.PictureBox
        Me.imgPhotocop = New System.Windows.Forms.PictureBox
        Me.imgCasParticulier = New System.Windows.Forms.PictureBox
        Me.imgQuota = New System.Windows.Forms.PictureBox
        Me.imgCafet = New System.Windows.Forms.PictureBox
        Me.imgClef = New System.Windows.Forms.PictureBox
        Me.imgOpposition = New System.Windows.Forms.PictureBox
        Me.imgAide = New System.Windows.Forms.PictureBox
        Me.imgSelf = New System.Windows.Forms.PictureBox
        Me.imgReservation = New System.Windows.Forms.PictureBox
        Me.imgAcces = New System.Windows.Forms.PictureBox
        Me.imgMajoration = New System.Windows.Forms.PictureBox
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreForfaitModule = New Infragistics.Win.Misc.UltraLabel
        Me.imgTitreRecap = New System.Windows.Forms.PictureBox
        Me.imgPresent = New System.Windows.Forms.PictureBox
        Me.imgNotPresent = New System.Windows.Forms.PictureBox
        Me.imgNotDocument = New System.Windows.Forms.PictureBox
        Me.imgNotGroupe = New System.Windows.Forms.PictureBox
        Me.imgNotCasParticulier = New System.Windows.Forms.PictureBox
        Me.imgNotClef = New System.Windows.Forms.PictureBox
        Me.imgNotAide = New System.Windows.Forms.PictureBox
        Me.imgNotMajoration = New System.Windows.Forms.PictureBox
        Me.imgNotPlanning = New System.Windows.Forms.PictureBox
        Me.imgNotQuota = New System.Windows.Forms.PictureBox
        Me.imgNotOpposition = New System.Windows.Forms.PictureBox
        Me.imgNotAcces = New System.Windows.Forms.PictureBox
        Me.imgNotPhotocop = New System.Windows.Forms.PictureBox
        Me.imgNotCafet = New System.Windows.Forms.PictureBox
        Me.imgNotReservation = New System.Windows.Forms.PictureBox
        Me.imgNotSelf = New System.Windows.Forms.PictureBox
        Me.ctrlHoteEmail = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ctrlHoteMail = New VELRELIA.TSGlobal.TS_HoteMail
        Me.tabPageConfigurationOpposition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdGererOpposition = New Infragistics.Win.Misc.UltraButton
        Me.lnkPropagerOpposition = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.BoutonsOpposition = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdOpposition = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraPictureBox12 = New System.Windows.Forms.PictureBox
        Me.lblTitreConfigOpposition = New Infragistics.Win.Misc.UltraLabel
        Me.cmdNettoyerOpposition = New Infragistics.Win.Misc.UltraButton
        Me.tabPageConfigurationQuota = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdCalculQuota = New Infragistics.Win.Misc.UltraButton
        Me.lnkPropagerQuota = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.cmdNettoyerQuota = New Infragistics.Win.Misc.UltraButton
        Me.UltraPictureBox15 = New System.Windows.Forms.PictureBox
        Me.BoutonsQuota = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdQuota = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreConfigurationQuota = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtMajorationHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.cmdImprimerMajorationHisto = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lnkPropagerMajoration = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.UltraPictureBox4 = New System.Windows.Forms.PictureBox
        Me.grdMajorationHisto = New VELRELIA.ControlsLook.TS_Grid
        Me.grdMajoration = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsMajorationHisto = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.BoutonsMajoration = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitrePlageHoraire = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageConfigurationPlanning = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label2 = New System.Windows.Forms.Label
        Me.optPresenceAbsence = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblAbsent2 = New System.Windows.Forms.Label
        Me.lblAbsent1 = New System.Windows.Forms.Label
        Me.cmdPlanningEffacer = New Infragistics.Win.Misc.UltraButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPresent2 = New System.Windows.Forms.Label
        Me.lblPresent1 = New System.Windows.Forms.Label
        Me.lnkPropagerPlanning = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.UltraPictureBox11 = New System.Windows.Forms.PictureBox
        Me.calPlanningPresence = New Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti
        Me.calLookPlanningPresence = New Infragistics.Win.UltraWinSchedule.UltraCalendarLook(Me.components)
        Me.BoutonsPlanningPresence = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreConfigurationPlanning = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageConfigurationRib = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ctrlHoteRib = New VELRELIA.TSCompta.TS_HoteRib
        Me.tabPageConfigurationMessage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lnkPropagerMessage = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.UltraPictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblTitreConfigurationMessage = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsMessage = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdMessage = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkEspaceNum = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.cmdRTFEspaceNum = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox5 = New System.Windows.Forms.PictureBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.cmdImprimerLoginPwdEspaceNum = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.UltraPictureBox1 = New System.Windows.Forms.PictureBox
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsEspaceNum = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grpAccesWeb = New System.Windows.Forms.GroupBox
        Me.lnkConfigGlobal = New System.Windows.Forms.LinkLabel
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel
        Me.lblDateEnvoiEmail = New Infragistics.Win.Misc.UltraLabel
        Me.imgEspaceNumDataEnvoye = New System.Windows.Forms.PictureBox
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
        Me.imgEspaceNumMailEnvoye = New System.Windows.Forms.PictureBox
        Me.imgEspaceNumMdpModifie = New System.Windows.Forms.PictureBox
        Me.imgEspaceNumAutorise = New System.Windows.Forms.PictureBox
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel
        Me.imgEspaceNumMailValide = New System.Windows.Forms.PictureBox
        Me.imgEspaceNumConfigMailTraiter = New System.Windows.Forms.PictureBox
        Me.UltraLabel29 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageIdentite = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox9 = New System.Windows.Forms.PictureBox
        Me.lblTitreIdentite = New Infragistics.Win.Misc.UltraLabel
        Me.tabGeneral = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabPageConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreConfiguration = New Infragistics.Win.Misc.UltraLabel
        Me.UltraPictureBox10 = New System.Windows.Forms.PictureBox
        Me.tabConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage9 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabPageSelf = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageReservation = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageCafeteria = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageRetards = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageCle = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageAcces = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPagePhotocopie = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageBail = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageArticleAVendre = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageSondage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel
        Me.xgrpControlBarre = New Infragistics.Win.Misc.UltraExpandableGroupBox
        Me.UltraExpandableGroupBoxPanel2 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
        Me.ClockAnalog = New Iocomp.Instrumentation.Professional.ClockAnalog
        Me.ContextMenuPendule = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPenduleSynchroniser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPenduleCacher = New System.Windows.Forms.ToolStripMenuItem
        Me.xgrpSoldeRepas = New Infragistics.Win.Misc.UltraExpandableGroupBox
        Me.UltraExpandableGroupBoxPanel3 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
        Me.lnkTranche = New System.Windows.Forms.LinkLabel
        Me.lblTranche = New Infragistics.Win.Misc.UltraLabel
        Me.pnlTarifSelf = New System.Windows.Forms.Panel
        Me.lblTotalAide = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTotalAides = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTarifSelf = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblPrixRepas = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.pnlSoldeRepas = New System.Windows.Forms.Panel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.lblSoldeReste = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.lblSoldeNbRepas = New Infragistics.Win.Misc.UltraLabel
        Me.lblSoldeSelf = New Infragistics.Win.Misc.UltraLabel
        Me.lblSoldeMode = New Infragistics.Win.Misc.UltraLabel
        Me.pnlPhoto = New System.Windows.Forms.Panel
        Me.imgPhoto = New System.Windows.Forms.PictureBox
        Me.lblDerniereFiche = New Infragistics.Win.Misc.UltraLabel
        Me.imgAlertOpposition = New System.Windows.Forms.PictureBox
        Me.lblAlertBloque = New System.Windows.Forms.Label
        Me.imgAlertPerime = New System.Windows.Forms.PictureBox
        Me.lblAlertPerime = New System.Windows.Forms.Label
        Me.imgAlertBloque = New System.Windows.Forms.PictureBox
        Me.pnlBoutons = New System.Windows.Forms.Panel
        Me.cmdOpposition = New Infragistics.Win.Misc.UltraDropDownButton
        Me.cmdCarteOubliee = New Infragistics.Win.Misc.UltraDropDownButton
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdModifierHote = New Infragistics.Win.Misc.UltraDropDownButton
        Me.lnkAjouterPanier = New System.Windows.Forms.LinkLabel
        Me.cmdImprimerHote = New Infragistics.Win.Misc.UltraDropDownButton
        Me.NavBarHote = New VELRELIA.ControlsActif.TS_NavBar
        Me.cmdRechercher = New Infragistics.Win.Misc.UltraDropDownButton
        Me.cmdEvenement = New Infragistics.Win.Misc.UltraDropDownButton
        Me.cmdSupprimerHote = New Infragistics.Win.Misc.UltraDropDownButton
        Me.cmdHistoSelf = New Infragistics.Win.Misc.UltraDropDownButton
        Me.cmdEncaisser = New Infragistics.Win.Misc.UltraDropDownButton
        Me.cmdAjouterHote = New Infragistics.Win.Misc.UltraDropDownButton
        Me.cmdAnnulerHote = New System.Windows.Forms.Button
        Me.cmdValiderHote = New System.Windows.Forms.Button
        Me.cmdLister = New Infragistics.Win.Misc.UltraButton
        Me.cboTri = New VELRELIA.ControlsLook.TS_ComboTri
        Me.cboFiltreEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpFiche = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblAlertPrelev = New System.Windows.Forms.Label
        Me.imgAlertPrelev = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgAlertOppositionFutur = New System.Windows.Forms.PictureBox
        Me.imgBiometrieKo = New System.Windows.Forms.PictureBox
        Me.imgBiometrieOk = New System.Windows.Forms.PictureBox
        Me.txtCarte = New VELRELIA.ControlsActif.TS_TextBoxNav
        Me.pnlHote = New Iocomp.Instrumentation.Professional.Panel
        Me.imgPanier = New System.Windows.Forms.PictureBox
        Me.cboMode = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.dtNaissance = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.optEleSexe = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblTitreDivisionId = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreNaissance = New Infragistics.Win.Misc.UltraLabel
        Me.dtCarteExpiration = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.txtElePre = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cboDivision = New VELRELIA.ControlsLook.TS_ComboDivision
        Me.txtEleNom = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cboRegime = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreEleNom = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreElePre = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreRegimeId = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreMode = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCarte = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCreation = New Infragistics.Win.Misc.UltraLabel
        Me.lblAlertOpposition = New System.Windows.Forms.Label
        Me.lblLastModif = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreLastModif = New Infragistics.Win.Misc.UltraLabel
        Me.lblCreation = New Infragistics.Win.Misc.UltraLabel
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.imgReinitBouton = New System.Windows.Forms.PictureBox
        Me.imgVerrouillerBouton = New System.Windows.Forms.PictureBox
        Me.imgDeverrouillerBouton = New System.Windows.Forms.PictureBox
        Me.UltraPictureBox3 = New System.Windows.Forms.PictureBox
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.imgFille = New System.Windows.Forms.PictureBox
        Me.imgGarcon = New System.Windows.Forms.PictureBox
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblHote_Id = New System.Windows.Forms.Label
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabHote = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.lnkModifTarif = New System.Windows.Forms.LinkLabel
        Me.pnlForm.SuspendLayout()
        Me.tabPageGeneral2.SuspendLayout()
        Me.tabPageEvenement.SuspendLayout()
        CType(Me.UltraPictureBox22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriodeEventFiche.SuspendLayout()
        Me.tabPageInfosFiche.SuspendLayout()
        CType(Me.imgTitreIdentiteInfosFiche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.imgDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPlanning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPhotocop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCasParticulier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgQuota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCafet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgClef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgOpposition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAide, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgReservation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAcces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMajoration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTitreRecap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPresent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotPresent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotCasParticulier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotClef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotAide, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotMajoration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotPlanning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotQuota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotOpposition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotAcces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotPhotocop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotCafet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotReservation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctrlHoteEmail.SuspendLayout()
        Me.tabPageConfigurationOpposition.SuspendLayout()
        CType(Me.UltraPictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfigurationQuota.SuspendLayout()
        CType(Me.UltraPictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        CType(Me.UltraPictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfigurationPlanning.SuspendLayout()
        CType(Me.optPresenceAbsence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraPictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calPlanningPresence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfigurationRib.SuspendLayout()
        Me.tabPageConfigurationMessage.SuspendLayout()
        CType(Me.UltraPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.UltraPictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraPictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAccesWeb.SuspendLayout()
        CType(Me.imgEspaceNumDataEnvoye, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEspaceNumMailEnvoye, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEspaceNumMdpModifie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEspaceNumAutorise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEspaceNumMailValide, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEspaceNumConfigMailTraiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageIdentite.SuspendLayout()
        CType(Me.UltraPictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGeneral.SuspendLayout()
        Me.tabPageConfiguration.SuspendLayout()
        CType(Me.UltraPictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfiguration.SuspendLayout()
        CType(Me.xgrpControlBarre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xgrpControlBarre.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel2.SuspendLayout()
        Me.ContextMenuPendule.SuspendLayout()
        CType(Me.xgrpSoldeRepas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xgrpSoldeRepas.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel3.SuspendLayout()
        Me.pnlTarifSelf.SuspendLayout()
        Me.pnlSoldeRepas.SuspendLayout()
        Me.pnlPhoto.SuspendLayout()
        CType(Me.imgPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAlertOpposition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAlertPerime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAlertBloque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBoutons.SuspendLayout()
        CType(Me.grpFiche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFiche.SuspendLayout()
        CType(Me.imgAlertOppositionFutur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBiometrieKo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBiometrieOk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHote.SuspendLayout()
        CType(Me.imgPanier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtNaissance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEleSexe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtCarteExpiration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtElePre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEleNom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRegime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgReinitBouton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgVerrouillerBouton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDeverrouillerBouton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraPictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFille, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgGarcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        CType(Me.tabHote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHote.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.pnlBoutons)
        Me.pnlForm.Controls.Add(Me.lnkModifTarif)
        Me.pnlForm.Controls.Add(Me.lblHote_Id)
        Me.pnlForm.Controls.Add(Me.imgDeverrouillerBouton)
        Me.pnlForm.Controls.Add(Me.imgVerrouillerBouton)
        Me.pnlForm.Controls.Add(Me.imgReinitBouton)
        Me.pnlForm.Controls.Add(Me.lblDerniereFiche)
        Me.pnlForm.Controls.Add(Me.imgFille)
        Me.pnlForm.Controls.Add(Me.imgGarcon)
        Me.pnlForm.Controls.Add(Me.tabHote)
        Me.pnlForm.Controls.Add(Me.cmdLister)
        Me.pnlForm.Controls.Add(Me.cboFiltreEtab)
        Me.pnlForm.Controls.Add(Me.grpFiche)
        Me.pnlForm.Controls.Add(Me.cmdValiderHote)
        Me.pnlForm.Controls.Add(Me.cmdAnnulerHote)
        Me.pnlForm.Size = New System.Drawing.Size(1012, 581)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAnnulerHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdValiderHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpFiche, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboFiltreEtab, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdLister, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.tabHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgGarcon, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgFille, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblDerniereFiche, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgReinitBouton, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgVerrouillerBouton, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgDeverrouillerBouton, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblHote_Id, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lnkModifTarif, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.pnlBoutons, 0)
        '
        'tabPageGeneral2
        '
        Me.tabPageGeneral2.Controls.Add(Me.ctrlHoteIdentite)
        Me.tabPageGeneral2.Location = New System.Drawing.Point(2, 21)
        Me.tabPageGeneral2.Name = "tabPageGeneral2"
        Me.tabPageGeneral2.Size = New System.Drawing.Size(573, 485)
        '
        'ctrlHoteIdentite
        '
        Me.ctrlHoteIdentite.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ctrlHoteIdentite.CartePassChecked = False
        Me.ctrlHoteIdentite.Hote_EleCom = CType(0, VELRELIA.[Global].TypeHote)
        Me.ctrlHoteIdentite.Hote_Id = 0
        Me.ctrlHoteIdentite.HoteInfos_Id = 0
        Me.ctrlHoteIdentite.HoteMemo_Id = 0
        Me.ctrlHoteIdentite.Location = New System.Drawing.Point(0, 0)
        Me.ctrlHoteIdentite.Name = "ctrlHoteIdentite"
        Me.ctrlHoteIdentite.Size = New System.Drawing.Size(573, 486)
        Me.ctrlHoteIdentite.TabIndex = 1
        '
        'tabPageCarteOubliee
        '
        Me.tabPageCarteOubliee.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCarteOubliee.Name = "tabPageCarteOubliee"
        Me.tabPageCarteOubliee.Size = New System.Drawing.Size(573, 485)
        '
        'tabPageSituationCompte
        '
        Me.tabPageSituationCompte.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSituationCompte.Name = "tabPageSituationCompte"
        Me.tabPageSituationCompte.Size = New System.Drawing.Size(573, 485)
        '
        'tabPageExtraitCompte
        '
        Me.tabPageExtraitCompte.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageExtraitCompte.Name = "tabPageExtraitCompte"
        Me.tabPageExtraitCompte.Size = New System.Drawing.Size(573, 485)
        '
        'tabPageEvenement
        '
        Me.tabPageEvenement.Controls.Add(Me.UltraPictureBox22)
        Me.tabPageEvenement.Controls.Add(Me.grpPeriodeEventFiche)
        Me.tabPageEvenement.Controls.Add(Me.cmdPrintModifFiche)
        Me.tabPageEvenement.Controls.Add(Me.grdEvenFiche)
        Me.tabPageEvenement.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEvenement.Name = "tabPageEvenement"
        Me.tabPageEvenement.Size = New System.Drawing.Size(573, 485)
        '
        'UltraPictureBox22
        '
        Me.UltraPictureBox22.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox22.Image = CType(resources.GetObject("UltraPictureBox22.Image"), System.Drawing.Image)
        Me.UltraPictureBox22.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox22.Name = "UltraPictureBox22"
        Me.UltraPictureBox22.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox22.TabIndex = 0
        Me.UltraPictureBox22.TabStop = False
        '
        'grpPeriodeEventFiche
        '
        Me.grpPeriodeEventFiche.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeEventFiche.Controls.Add(Me.dtEvenFiche)
        Me.grpPeriodeEventFiche.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeEventFiche.Location = New System.Drawing.Point(10, 45)
        Me.grpPeriodeEventFiche.Name = "grpPeriodeEventFiche"
        Me.grpPeriodeEventFiche.Size = New System.Drawing.Size(422, 55)
        Me.grpPeriodeEventFiche.TabIndex = 2
        Me.grpPeriodeEventFiche.TabStop = False
        Me.grpPeriodeEventFiche.Text = "Période"
        '
        'dtEvenFiche
        '
        Me.dtEvenFiche.BackColor = System.Drawing.Color.Transparent
        Me.dtEvenFiche.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtEvenFiche.HeureVisible = False
        Me.dtEvenFiche.Location = New System.Drawing.Point(10, 16)
        Me.dtEvenFiche.MonthPeriode = False
        Me.dtEvenFiche.Name = "dtEvenFiche"
        Me.dtEvenFiche.Size = New System.Drawing.Size(399, 37)
        Me.dtEvenFiche.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.dtEvenFiche.TabIndex = 1
        '
        'cmdPrintModifFiche
        '
        Me.cmdPrintModifFiche.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintModifFiche.Location = New System.Drawing.Point(488, 58)
        Me.cmdPrintModifFiche.Name = "cmdPrintModifFiche"
        Me.cmdPrintModifFiche.Size = New System.Drawing.Size(78, 32)
        Me.cmdPrintModifFiche.TabIndex = 3
        '
        'grdEvenFiche
        '
        Me.grdEvenFiche.ActiveCell = Nothing
        Me.grdEvenFiche.ActiveRow = Nothing
        Me.grdEvenFiche.AfficheAjoutPanier = False
        Me.grdEvenFiche.AfficheAucuneDonnee = False
        Me.grdEvenFiche.AfficheExpand = False
        Me.grdEvenFiche.AfficheExportExcel = False
        Me.grdEvenFiche.AfficheExportMail = False
        Me.grdEvenFiche.AfficheImprimer = False
        Me.grdEvenFiche.AfficheLigneActive = False
        Me.grdEvenFiche.AfficheNbLigne = True
        Me.grdEvenFiche.AfficheNbSelect = False
        Me.grdEvenFiche.AfficheRecherche = False
        Me.grdEvenFiche.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdEvenFiche.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdEvenFiche.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEvenFiche.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdEvenFiche.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdEvenFiche.ColonneSelect = Nothing
        Me.grdEvenFiche.ColToSearch = Nothing
        Me.grdEvenFiche.ColumnsSortedByValue = CType(resources.GetObject("grdEvenFiche.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEvenFiche.CreationFilter = Nothing
        Me.grdEvenFiche.DataErrorCellAppearance = appearance16
        Me.grdEvenFiche.DataSource = Nothing
        Me.grdEvenFiche.DefaultRowHeight = -1
        Me.grdEvenFiche.ExpandDetail = True
        Me.grdEvenFiche.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdEvenFiche.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdEvenFiche.LigneActive = 0
        Me.grdEvenFiche.Location = New System.Drawing.Point(10, 114)
        Me.grdEvenFiche.MarqueeText = ""
        Me.grdEvenFiche.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdEvenFiche.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdEvenFiche.Name = "grdEvenFiche"
        Me.grdEvenFiche.NbSelect = 0
        Me.grdEvenFiche.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEvenFiche.RowSelectorWidth = 0
        Me.grdEvenFiche.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdEvenFiche.RowSpacingBefore = -1
        Me.grdEvenFiche.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEvenFiche.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdEvenFiche.Size = New System.Drawing.Size(555, 343)
        Me.grdEvenFiche.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEvenFiche.TabIndex = 4
        Me.grdEvenFiche.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEvenFiche.ToolTipText = ""
        Me.grdEvenFiche.UnSelectRow = True
        Me.grdEvenFiche.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageDocument
        '
        Me.tabPageDocument.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageDocument.Name = "tabPageDocument"
        Me.tabPageDocument.Size = New System.Drawing.Size(573, 485)
        '
        'tabPageInfosFiche
        '
        Me.tabPageInfosFiche.Controls.Add(Me.chkFicheBloque)
        Me.tabPageInfosFiche.Controls.Add(Me.grdGroupe)
        Me.tabPageInfosFiche.Controls.Add(Me.lblTitreGroupe)
        Me.tabPageInfosFiche.Controls.Add(Me.BoutonsGroupe)
        Me.tabPageInfosFiche.Controls.Add(Me.cmdInfoFicheCacher)
        Me.tabPageInfosFiche.Controls.Add(Me.cmdInfoFicheType)
        Me.tabPageInfosFiche.Controls.Add(Me.imgTitreIdentiteInfosFiche)
        Me.tabPageInfosFiche.Controls.Add(Me.lblTitreIdentiteInfosFiche)
        Me.tabPageInfosFiche.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageInfosFiche.Name = "tabPageInfosFiche"
        Me.tabPageInfosFiche.Size = New System.Drawing.Size(573, 485)
        '
        'chkFicheBloque
        '
        appearance15.ForeColor = System.Drawing.SystemColors.ControlText
        appearance15.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.chkFicheBloque.Appearance = appearance15
        Me.chkFicheBloque.BackColor = System.Drawing.Color.Transparent
        Me.chkFicheBloque.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFicheBloque.Location = New System.Drawing.Point(200, 66)
        Me.chkFicheBloque.Name = "chkFicheBloque"
        Me.chkFicheBloque.Size = New System.Drawing.Size(129, 18)
        Me.chkFicheBloque.TabIndex = 2
        Me.chkFicheBloque.Text = "Bloquer la fiche"
        UltraToolTipInfo12.ToolTipText = "Sur une fiche bloquée, plus aucune modification n'est possible." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cela concerne les informations de la fiche, les opérations comptables" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "et les passages de carte."
        Me.ToolTip.SetUltraToolTip(Me.chkFicheBloque, UltraToolTipInfo12)
        '
        'grdGroupe
        '
        Me.grdGroupe.ActiveCell = Nothing
        Me.grdGroupe.ActiveRow = Nothing
        Me.grdGroupe.AfficheAjoutPanier = False
        Me.grdGroupe.AfficheAucuneDonnee = False
        Me.grdGroupe.AfficheExpand = False
        Me.grdGroupe.AfficheExportExcel = False
        Me.grdGroupe.AfficheExportMail = False
        Me.grdGroupe.AfficheImprimer = False
        Me.grdGroupe.AfficheLigneActive = False
        Me.grdGroupe.AfficheNbLigne = False
        Me.grdGroupe.AfficheNbSelect = False
        Me.grdGroupe.AfficheRecherche = False
        Me.grdGroupe.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdGroupe.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdGroupe.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdGroupe.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdGroupe.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdGroupe.ColonneSelect = Nothing
        Me.grdGroupe.ColToSearch = Nothing
        Me.grdGroupe.ColumnsSortedByValue = CType(resources.GetObject("grdGroupe.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdGroupe.CreationFilter = Nothing
        Me.grdGroupe.DataErrorCellAppearance = appearance28
        Me.grdGroupe.DataSource = Nothing
        Me.grdGroupe.DefaultRowHeight = -1
        Me.grdGroupe.ExpandDetail = True
        Me.grdGroupe.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdGroupe.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdGroupe.LigneActive = 0
        Me.grdGroupe.Location = New System.Drawing.Point(16, 180)
        Me.grdGroupe.MarqueeText = ""
        Me.grdGroupe.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdGroupe.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdGroupe.Name = "grdGroupe"
        Me.grdGroupe.NbSelect = 0
        Me.grdGroupe.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdGroupe.RowSelectorWidth = 0
        Me.grdGroupe.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdGroupe.RowSpacingBefore = -1
        Me.grdGroupe.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdGroupe.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdGroupe.Size = New System.Drawing.Size(275, 296)
        Me.grdGroupe.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdGroupe.TabIndex = 3
        Me.grdGroupe.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdGroupe.ToolTipText = ""
        Me.grdGroupe.UnSelectRow = True
        Me.grdGroupe.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreGroupe
        '
        appearance30.BackColor = System.Drawing.Color.Transparent
        appearance30.ForeColor = System.Drawing.Color.Black
        appearance30.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreGroupe.Appearance = appearance30
        Me.lblTitreGroupe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGroupe.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGroupe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGroupe.Location = New System.Drawing.Point(16, 161)
        Me.lblTitreGroupe.Name = "lblTitreGroupe"
        Me.lblTitreGroupe.Size = New System.Drawing.Size(179, 20)
        Me.lblTitreGroupe.TabIndex = 0
        Me.lblTitreGroupe.Text = "Membre des groupes"
        '
        'BoutonsGroupe
        '
        Me.BoutonsGroupe.Ajout = False
        Me.BoutonsGroupe.AjoutEnabled = True
        Me.BoutonsGroupe.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsGroupe.Cancel = False
        Me.BoutonsGroupe.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsGroupe.Location = New System.Drawing.Point(309, 173)
        Me.BoutonsGroupe.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsGroupe.Modification = True
        Me.BoutonsGroupe.ModificationEnabled = True
        Me.BoutonsGroupe.Name = "BoutonsGroupe"
        Me.BoutonsGroupe.Size = New System.Drawing.Size(78, 130)
        Me.BoutonsGroupe.Suppression = False
        Me.BoutonsGroupe.SuppressionEnabled = True
        Me.BoutonsGroupe.TabIndex = 4
        Me.BoutonsGroupe.TextAjouter = "Ajouter"
        Me.BoutonsGroupe.TextAnnuler = "Annuler"
        Me.BoutonsGroupe.TextModifier = "Modifier"
        Me.BoutonsGroupe.TextSupprimer = "Supprimer"
        '
        'cmdInfoFicheCacher
        '
        Me.cmdInfoFicheCacher.Location = New System.Drawing.Point(16, 61)
        Me.cmdInfoFicheCacher.Name = "cmdInfoFicheCacher"
        Me.cmdInfoFicheCacher.Size = New System.Drawing.Size(168, 28)
        Me.cmdInfoFicheCacher.TabIndex = 1
        Me.cmdInfoFicheCacher.Text = "Cacher la fiche"
        UltraToolTipInfo9.ToolTipText = "Pour ne plus voir la fiche dans les hôtes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour la faire réapparaître : " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Menu Fichier/Afficher les fiches cachées."
        Me.ToolTip.SetUltraToolTip(Me.cmdInfoFicheCacher, UltraToolTipInfo9)
        '
        'cmdInfoFicheType
        '
        Me.cmdInfoFicheType.Location = New System.Drawing.Point(16, 95)
        Me.cmdInfoFicheType.Name = "cmdInfoFicheType"
        Me.cmdInfoFicheType.Size = New System.Drawing.Size(168, 28)
        Me.cmdInfoFicheType.TabIndex = 0
        Me.cmdInfoFicheType.Text = "Changer le type de l'hôte"
        '
        'imgTitreIdentiteInfosFiche
        '
        Me.imgTitreIdentiteInfosFiche.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreIdentiteInfosFiche.Image = CType(resources.GetObject("imgTitreIdentiteInfosFiche.Image"), System.Drawing.Image)
        Me.imgTitreIdentiteInfosFiche.Location = New System.Drawing.Point(10, 3)
        Me.imgTitreIdentiteInfosFiche.Name = "imgTitreIdentiteInfosFiche"
        Me.imgTitreIdentiteInfosFiche.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreIdentiteInfosFiche.TabIndex = 0
        Me.imgTitreIdentiteInfosFiche.TabStop = False
        '
        'lblTitreIdentiteInfosFiche
        '
        appearance10.BackColor = System.Drawing.Color.Transparent
        appearance10.ForeColor = System.Drawing.Color.Navy
        appearance10.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreIdentiteInfosFiche.Appearance = appearance10
        Me.lblTitreIdentiteInfosFiche.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreIdentiteInfosFiche.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIdentiteInfosFiche.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreIdentiteInfosFiche.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreIdentiteInfosFiche.Name = "lblTitreIdentiteInfosFiche"
        Me.lblTitreIdentiteInfosFiche.Size = New System.Drawing.Size(232, 16)
        Me.lblTitreIdentiteInfosFiche.TabIndex = 0
        Me.lblTitreIdentiteInfosFiche.Text = "Organiser"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.lblTitreIdentiteRecap)
        Me.UltraTabPageControl2.Controls.Add(Me.imgDocument)
        Me.UltraTabPageControl2.Controls.Add(Me.imgGroupe)
        Me.UltraTabPageControl2.Controls.Add(Me.imgPlanning)
        Me.UltraTabPageControl2.Controls.Add(Me.imgPhotocop)
        Me.UltraTabPageControl2.Controls.Add(Me.imgCasParticulier)
        Me.UltraTabPageControl2.Controls.Add(Me.imgQuota)
        Me.UltraTabPageControl2.Controls.Add(Me.imgCafet)
        Me.UltraTabPageControl2.Controls.Add(Me.imgClef)
        Me.UltraTabPageControl2.Controls.Add(Me.imgOpposition)
        Me.UltraTabPageControl2.Controls.Add(Me.imgAide)
        Me.UltraTabPageControl2.Controls.Add(Me.imgSelf)
        Me.UltraTabPageControl2.Controls.Add(Me.imgReservation)
        Me.UltraTabPageControl2.Controls.Add(Me.imgAcces)
        Me.UltraTabPageControl2.Controls.Add(Me.imgMajoration)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel13)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel12)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel15)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel17)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel18)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel20)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel21)
        Me.UltraTabPageControl2.Controls.Add(Me.lblTitreForfaitModule)
        Me.UltraTabPageControl2.Controls.Add(Me.imgTitreRecap)
        Me.UltraTabPageControl2.Controls.Add(Me.imgPresent)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotPresent)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotDocument)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
    End Sub
#End Region
End Class
