' Lost designer code of frmMain (only its WithEvents fields were left): every control is created here,
' named as the code names it, and laid out plainly on the tab that its prefix names (Gen, Pic, Self,
' CFT, RSV, RTD, ACC, CPY, Consult, KSK, CPT), each check box that enables its group (ModeControl) in
' a group box of its own with the controls it enables. Fields that no code uses stay Nothing.
Partial Class frmMain
    Inherits System.Windows.Forms.Form
    Friend WithEvents grpSelf_ModePointage As System.Windows.Forms.GroupBox
    Friend WithEvents grpSelf_SuppPassage As System.Windows.Forms.GroupBox
    Friend WithEvents grpKSK_Reservation As System.Windows.Forms.GroupBox
    Friend WithEvents grpKSK_Presence As System.Windows.Forms.GroupBox
    Friend WithEvents grpKSK_CartePerdue As System.Windows.Forms.GroupBox
    Friend WithEvents grpKSK_CJ As System.Windows.Forms.GroupBox
    Friend WithEvents grpKSK_Monnayeur As System.Windows.Forms.GroupBox
    Friend WithEvents grpKSK_MonnayeurMinMax As System.Windows.Forms.GroupBox
    Friend WithEvents grpKSK_CarteOublie As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.grpDepotCheque = New System.Windows.Forms.GroupBox()
        Me.grpDepotCheque.Name = "grpDepotCheque"
        Me.cmdCPTTesterVeille = New Infragistics.Win.Misc.UltraButton()
        Me.cmdCPTTesterVeille.Name = "cmdCPTTesterVeille"
        Me.cmdCPTConfigurerVeille = New Infragistics.Win.Misc.UltraButton()
        Me.cmdCPTConfigurerVeille.Name = "cmdCPTConfigurerVeille"
        Me.chkCPTVeilleTS = New System.Windows.Forms.CheckBox()
        Me.chkCPTVeilleTS.Name = "chkCPTVeilleTS"
        Me.chkSelf_SysTray = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_SysTray.Name = "chkSelf_SysTray"
        Me.chkCFT_DelPassageSelf = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_DelPassageSelf.Name = "chkCFT_DelPassageSelf"
        Me.grpKSK_CB = New System.Windows.Forms.GroupBox()
        Me.grpKSK_CB.Name = "grpKSK_CB"
        Me.numKSK_TarifCJ = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_TarifCJ.Name = "numKSK_TarifCJ"
        Me.chkSelf_SansLecteur = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_SansLecteur.Name = "chkSelf_SansLecteur"
        Me.chkCFT_AfficherEnPoints = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_AfficherEnPoints.Name = "chkCFT_AfficherEnPoints"
        Me.cboPortComKiosk = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboPortComKiosk.Name = "cboPortComKiosk"
        Me.cboPortComCentrale = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboPortComCentrale.Name = "cboPortComCentrale"
        Me.cboPortComCafet = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboPortComCafet.Name = "cboPortComCafet"
        Me.cboPortComSelf = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboPortComSelf.Name = "cboPortComSelf"
        Me.chkCFT_AutoStart = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_AutoStart.Name = "chkCFT_AutoStart"
        Me.cboKSK_ReservStg = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_ReservStg.Name = "cboKSK_ReservStg"
        Me.cboKSK_ReservCom = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_ReservCom.Name = "cboKSK_ReservCom"
        Me.cboKSK_ReservElv = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_ReservElv.Name = "cboKSK_ReservElv"
        Me.chkKSK_CartePerdue = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CartePerdue.Name = "chkKSK_CartePerdue"
        Me.txtKSK_SendMailTo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_SendMailTo.Name = "txtKSK_SendMailTo"
        Me.tabKiosk = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.tabKiosk.Name = "tabKiosk"
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl20 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl20.Name = "UltraTabPageControl20"
        Me.UltraTabPageControl21 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl21.Name = "UltraTabPageControl21"
        Me.chkSelf_VerifOpposition = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_VerifOpposition.Name = "chkSelf_VerifOpposition"
        Me.numSelf_BornePreControl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_BornePreControl.Name = "numSelf_BornePreControl"
        Me.numSelf_BorneRemplacement = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_BorneRemplacement.Name = "numSelf_BorneRemplacement"
        Me.chkSelf_SuppPassageBorne = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_SuppPassageBorne.Name = "chkSelf_SuppPassageBorne"
        Me.chkSelf_VerifSolde = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_VerifSolde.Name = "chkSelf_VerifSolde"
        Me.chkSelf_VerifQuota = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_VerifQuota.Name = "chkSelf_VerifQuota"
        Me.chkPic_TraceLectureCarte = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkPic_TraceLectureCarte.Name = "chkPic_TraceLectureCarte"
        Me.numKSK_NbMiniRepas = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_NbMiniRepas.Name = "numKSK_NbMiniRepas"
        Me.txtSelf_BorneForcage = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSelf_BorneForcage.Name = "txtSelf_BorneForcage"
        Me.chkSelf_LecteurRS232 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_LecteurRS232.Name = "chkSelf_LecteurRS232"
        Me.lstKSK_Etab = New System.Windows.Forms.CheckedListBox()
        Me.lstKSK_Etab.Name = "lstKSK_Etab"
        Me.txtSelf_PwdClavier = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSelf_PwdClavier.Name = "txtSelf_PwdClavier"
        Me.impSelf_Model = New VELRELIA.ControlsLook.TS_ImprimanteTicket()
        Me.impSelf_Model.Name = "impSelf_Model"
        Me.buzSelf_Duree = New VELRELIA.ControlsLook.TS_Buzzer()
        Me.buzSelf_Duree.Name = "buzSelf_Duree"
        Me.affSelf_Config = New VELRELIA.ControlsLook.TS_PICAfficheur()
        Me.affSelf_Config.Name = "affSelf_Config"
        Me.chkCFT_ActiverAfficheur = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_ActiverAfficheur.Name = "chkCFT_ActiverAfficheur"
        Me.chkCFT_CachePrenomCom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_CachePrenomCom.Name = "chkCFT_CachePrenomCom"
        Me.chkCFT_SansLecteur = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_SansLecteur.Name = "chkCFT_SansLecteur"
        Me.impCFT_Model = New VELRELIA.ControlsLook.TS_ImprimanteTicket()
        Me.impCFT_Model.Name = "impCFT_Model"
        Me.buzCFT_Duree = New VELRELIA.ControlsLook.TS_Buzzer()
        Me.buzCFT_Duree.Name = "buzCFT_Duree"
        Me.affCFT_Config = New VELRELIA.ControlsLook.TS_PICAfficheur()
        Me.affCFT_Config.Name = "affCFT_Config"
        Me.chkCFT_TicketDouble = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_TicketDouble.Name = "chkCFT_TicketDouble"
        Me.chkCFT_TicketPourForfait = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_TicketPourForfait.Name = "chkCFT_TicketPourForfait"
        Me.chkCFT_TicketAuto = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_TicketAuto.Name = "chkCFT_TicketAuto"
        Me.chkCFT_ActiverTiroir = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_ActiverTiroir.Name = "chkCFT_ActiverTiroir"
        Me.chkCFT_OpenAutoTiroir = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_OpenAutoTiroir.Name = "chkCFT_OpenAutoTiroir"
        Me.cboRSV_AfficheSolde = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboRSV_AfficheSolde.Name = "cboRSV_AfficheSolde"
        Me.chkRSV_TicketElvArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_TicketElvArg.Name = "chkRSV_TicketElvArg"
        Me.chkRSV_TicketCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_TicketCJ.Name = "chkRSV_TicketCJ"
        Me.chkRSV_TicketStag = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_TicketStag.Name = "chkRSV_TicketStag"
        Me.chkRSV_TicketCom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_TicketCom.Name = "chkRSV_TicketCom"
        Me.chkRSV_TicketElvFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_TicketElvFor.Name = "chkRSV_TicketElvFor"
        Me.chkRSV_SoucheElvArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_SoucheElvArg.Name = "chkRSV_SoucheElvArg"
        Me.chkRSV_SoucheCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_SoucheCJ.Name = "chkRSV_SoucheCJ"
        Me.chkRSV_SoucheStag = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_SoucheStag.Name = "chkRSV_SoucheStag"
        Me.chkRSV_SoucheCom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_SoucheCom.Name = "chkRSV_SoucheCom"
        Me.chkRSV_SoucheElvFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_SoucheElvFor.Name = "chkRSV_SoucheElvFor"
        Me.impRSV_Model = New VELRELIA.ControlsLook.TS_ImprimanteTicket()
        Me.impRSV_Model.Name = "impRSV_Model"
        Me.buzRSV_Duree = New VELRELIA.ControlsLook.TS_Buzzer()
        Me.buzRSV_Duree.Name = "buzRSV_Duree"
        Me.affRSV_Config = New VELRELIA.ControlsLook.TS_PICAfficheur()
        Me.affRSV_Config.Name = "affRSV_Config"
        Me.chkRTD_TicketProf = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRTD_TicketProf.Name = "chkRTD_TicketProf"
        Me.impRTD_Model = New VELRELIA.ControlsLook.TS_ImprimanteTicket()
        Me.impRTD_Model.Name = "impRTD_Model"
        Me.buzRTD_Duree = New VELRELIA.ControlsLook.TS_Buzzer()
        Me.buzRTD_Duree.Name = "buzRTD_Duree"
        Me.affRTD_Config = New VELRELIA.ControlsLook.TS_PICAfficheur()
        Me.affRTD_Config.Name = "affRTD_Config"
        Me.chkRTD_TicketEleve = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRTD_TicketEleve.Name = "chkRTD_TicketEleve"
        Me.impACC_Model = New VELRELIA.ControlsLook.TS_ImprimanteTicket()
        Me.impACC_Model.Name = "impACC_Model"
        Me.buzACC_Duree = New VELRELIA.ControlsLook.TS_Buzzer()
        Me.buzACC_Duree.Name = "buzACC_Duree"
        Me.affACC_Config = New VELRELIA.ControlsLook.TS_PICAfficheur()
        Me.affACC_Config.Name = "affACC_Config"
        Me.buzCPY_Duree = New VELRELIA.ControlsLook.TS_Buzzer()
        Me.buzCPY_Duree.Name = "buzCPY_Duree"
        Me.affCPY_Config = New VELRELIA.ControlsLook.TS_PICAfficheur()
        Me.affCPY_Config.Name = "affCPY_Config"
        Me.affConsult_Config = New VELRELIA.ControlsLook.TS_PICAfficheur()
        Me.affConsult_Config.Name = "affConsult_Config"
        Me.numSelf_VeillePC = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_VeillePC.Name = "numSelf_VeillePC"
        Me.tabEVROTEC = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.tabEVROTEC.Name = "tabEVROTEC"
        Me.cboConsult_AfficheSolde = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboConsult_AfficheSolde.Name = "cboConsult_AfficheSolde"
        Me.impCPY_Model = New VELRELIA.ControlsLook.TS_ImprimanteTicket()
        Me.impCPY_Model.Name = "impCPY_Model"
        Me.buzConsult_Duree = New VELRELIA.ControlsLook.TS_Buzzer()
        Me.buzConsult_Duree.Name = "buzConsult_Duree"
        Me.impConsult_Model = New VELRELIA.ControlsLook.TS_ImprimanteTicket()
        Me.impConsult_Model.Name = "impConsult_Model"
        Me.ErrProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.numSelf_B1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_B1.Name = "numSelf_B1"
        Me.numSelf_B2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_B2.Name = "numSelf_B2"
        Me.lblSelf_B0 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSelf_B0.Name = "lblSelf_B0"
        Me.lblSelf_B2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSelf_B2.Name = "lblSelf_B2"
        Me.lblSelf_B1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSelf_B1.Name = "lblSelf_B1"
        Me.cboSelf_AfficheSolde = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboSelf_AfficheSolde.Name = "cboSelf_AfficheSolde"
        Me.cboCPY_AfficheSolde = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboCPY_AfficheSolde.Name = "cboCPY_AfficheSolde"
        Me.pnlDetection = New System.Windows.Forms.Panel()
        Me.pnlDetection.Name = "pnlDetection"
        Me.cmdPic_Detecter = New Infragistics.Win.Misc.UltraButton()
        Me.cmdPic_Detecter.Name = "cmdPic_Detecter"
        Me.cmdPic_SuppGridPic = New Infragistics.Win.Misc.UltraButton()
        Me.cmdPic_SuppGridPic.Name = "cmdPic_SuppGridPic"
        Me.cmdPic_SuppInconnue = New Infragistics.Win.Misc.UltraButton()
        Me.cmdPic_SuppInconnue.Name = "cmdPic_SuppInconnue"
        Me.cmdPic_RestaurConfig = New Infragistics.Win.Misc.UltraButton()
        Me.cmdPic_RestaurConfig.Name = "cmdPic_RestaurConfig"
        Me.cboGen_Prog = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboGen_Prog.Name = "cboGen_Prog"
        Me.lblProg = New Infragistics.Win.Misc.UltraLabel()
        Me.lblProg.Name = "lblProg"
        Me.cmdSaveExit = New Infragistics.Win.Misc.UltraButton()
        Me.cmdSaveExit.Name = "cmdSaveExit"
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblMessage.Name = "lblMessage"
        Me.GridPic = New VELRELIA.GridPIC.GridPic()
        Me.GridPic.Name = "GridPic"
        Me.grpCheminLocal = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpCheminLocal.Name = "grpCheminLocal"
        Me.grpCheminReseau = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpCheminReseau.Name = "grpCheminReseau"
        Me.chkSelf_AutoArret = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_AutoArret.Name = "chkSelf_AutoArret"
        Me.optGen_CheminLocalement = New System.Windows.Forms.RadioButton()
        Me.optGen_CheminLocalement.Name = "optGen_CheminLocalement"
        Me.numGen_PeriodeRefresh = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numGen_PeriodeRefresh.Name = "numGen_PeriodeRefresh"
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label39.Name = "Label39"
        Me.chkSelf_AutoStart = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_AutoStart.Name = "chkSelf_AutoStart"
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdSave.Name = "cmdSave"
        Me.chkSelf_TicketInconnu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_TicketInconnu.Name = "chkSelf_TicketInconnu"
        Me.chkSelf_ModePointage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_ModePointage.Name = "chkSelf_ModePointage"
        Me.cmdTestConnexion = New Infragistics.Win.Misc.UltraButton()
        Me.cmdTestConnexion.Name = "cmdTestConnexion"
        Me.chkSelf_ClavierVisuel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_ClavierVisuel.Name = "chkSelf_ClavierVisuel"
        Me.txtGen_NotRefreshTo1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtGen_NotRefreshTo1.Name = "txtGen_NotRefreshTo1"
        Me.txtGen_NotRefreshFrom2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtGen_NotRefreshFrom2.Name = "txtGen_NotRefreshFrom2"
        Me.txtGen_NotRefreshFrom1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtGen_NotRefreshFrom1.Name = "txtGen_NotRefreshFrom1"
        Me.txtGen_NotRefreshTo2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtGen_NotRefreshTo2.Name = "txtGen_NotRefreshTo2"
        Me.chkSelf_SemiTempsReel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_SemiTempsReel.Name = "chkSelf_SemiTempsReel"
        Me.chkSelf_NoSoldeAfficheur = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_NoSoldeAfficheur.Name = "chkSelf_NoSoldeAfficheur"
        Me.cmdFermerMessage = New System.Windows.Forms.Button()
        Me.cmdFermerMessage.Name = "cmdFermerMessage"
        Me.chkRTD_TicketCommensaux = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRTD_TicketCommensaux.Name = "chkRTD_TicketCommensaux"
        Me.chkSelf_AvantPlan = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_AvantPlan.Name = "chkSelf_AvantPlan"
        Me.chkACC_UseRelaisRC3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkACC_UseRelaisRC3.Name = "chkACC_UseRelaisRC3"
        Me.chkCFT_AfficheMotifOpp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_AfficheMotifOpp.Name = "chkCFT_AfficheMotifOpp"
        Me.UltraTabPageControl17 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl17.Name = "UltraTabPageControl17"
        Me.txtKSKCheminReseau = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSKCheminReseau.Name = "txtKSKCheminReseau"
        Me.chkKSK_Retard = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_Retard.Name = "chkKSK_Retard"
        Me.chkKSK_Reservation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_Reservation.Name = "chkKSK_Reservation"
        Me.chkKSK_DepotCheque = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_DepotCheque.Name = "chkKSK_DepotCheque"
        Me.chkKSK_Menu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_Menu.Name = "chkKSK_Menu"
        Me.chkKSK_Consultation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_Consultation.Name = "chkKSK_Consultation"
        Me.numKSK_BorneReserv = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_BorneReserv.Name = "numKSK_BorneReserv"
        Me.chkCFT_Login = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_Login.Name = "chkCFT_Login"
        Me.optCFT_Mode = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optCFT_Mode.Name = "optCFT_Mode"
        Me.numKSK_PresenceSortie = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_PresenceSortie.Name = "numKSK_PresenceSortie"
        Me.numKSK_PresenceEntree = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_PresenceEntree.Name = "numKSK_PresenceEntree"
        Me.chkKSK_Presence = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_Presence.Name = "chkKSK_Presence"
        Me.impKSK_Model = New VELRELIA.ControlsLook.TS_ImprimanteTicket()
        Me.impKSK_Model.Name = "impKSK_Model"
        Me.UltraTabPageControl18 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl18.Name = "UltraTabPageControl18"
        Me.UltraTabPageControl19 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl19.Name = "UltraTabPageControl19"
        Me.lblTitreSelf_Forcage = New System.Windows.Forms.Label()
        Me.lblTitreSelf_Forcage.Name = "lblTitreSelf_Forcage"
        Me.chkSelf_IgnoreAutreAnomalie = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_IgnoreAutreAnomalie.Name = "chkSelf_IgnoreAutreAnomalie"
        Me.optSelf_Forcage = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optSelf_Forcage.Name = "optSelf_Forcage"
        Me.numSelf_BorneCarteOublie = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_BorneCarteOublie.Name = "numSelf_BorneCarteOublie"
        Me.chkSelf_IgnoreAnomalieRemote = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_IgnoreAnomalieRemote.Name = "chkSelf_IgnoreAnomalieRemote"
        Me.txtSeuilPreControle = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtSeuilPreControle.Name = "txtSeuilPreControle"
        Me.chkKSK_DepotChequeSaisieComplement = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_DepotChequeSaisieComplement.Name = "chkKSK_DepotChequeSaisieComplement"
        Me.chkKSK_PresenceAccesDirect = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_PresenceAccesDirect.Name = "chkKSK_PresenceAccesDirect"
        Me.numSelf_VerrouClavierAuto = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_VerrouClavierAuto.Name = "numSelf_VerrouClavierAuto"
        Me.chkKSK_OrdrePrelev = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_OrdrePrelev.Name = "chkKSK_OrdrePrelev"
        Me.cboCFT_PortComImprimante = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboCFT_PortComImprimante.Name = "cboCFT_PortComImprimante"
        Me.chkCFT_ClavierVisuel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_ClavierVisuel.Name = "chkCFT_ClavierVisuel"
        Me.txtCFT_PwdClavier = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCFT_PwdClavier.Name = "txtCFT_PwdClavier"
        Me.chkCFT_TicketInconnu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_TicketInconnu.Name = "chkCFT_TicketInconnu"
        Me.numKSK_DelaiTimeOut = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_DelaiTimeOut.Name = "numKSK_DelaiTimeOut"
        Me.chkSelf_AutoriseSurEncaisEttenteELV = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_AutoriseSurEncaisEttenteELV.Name = "chkSelf_AutoriseSurEncaisEttenteELV"
        Me.chkSelf_AutoriseSurEncaisEttenteCOM = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_AutoriseSurEncaisEttenteCOM.Name = "chkSelf_AutoriseSurEncaisEttenteCOM"
        Me.chkKSK_CJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CJ.Name = "chkKSK_CJ"
        Me.cmdKSK_Raffraichir = New Infragistics.Win.Misc.UltraButton()
        Me.cmdKSK_Raffraichir.Name = "cmdKSK_Raffraichir"
        Me.lblKSK_EtabIP = New System.Windows.Forms.Label()
        Me.lblKSK_EtabIP.Name = "lblKSK_EtabIP"
        Me.chkKSK_IdentificationViaPwd = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_IdentificationViaPwd.Name = "chkKSK_IdentificationViaPwd"
        Me.numKSK_SemainesReserv = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_SemainesReserv.Name = "numKSK_SemainesReserv"
        Me.grpKSK_MaxAutorise = New System.Windows.Forms.GroupBox()
        Me.grpKSK_MaxAutorise.Name = "grpKSK_MaxAutorise"
        Me.txtKSK_CBMaxMontant = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtKSK_CBMaxMontant.Name = "txtKSK_CBMaxMontant"
        Me.numKSK_NbMaxRepas = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_NbMaxRepas.Name = "numKSK_NbMaxRepas"
        Me.optKSK_TypeAutorisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optKSK_TypeAutorisation.Name = "optKSK_TypeAutorisation"
        Me.chkKSK_CBMinMaxAutorise = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CBMinMaxAutorise.Name = "chkKSK_CBMinMaxAutorise"
        Me.lblA2 = New System.Windows.Forms.Label()
        Me.lblA2.Name = "lblA2"
        Me.txtKSK_CBMinMontant = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtKSK_CBMinMontant.Name = "txtKSK_CBMinMontant"
        Me.lblA1 = New System.Windows.Forms.Label()
        Me.lblA1.Name = "lblA1"
        Me.cboKSK_PortComImprimante = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_PortComImprimante.Name = "cboKSK_PortComImprimante"
        Me.chkKSK_MonnayeurMinMaxAutorise = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_MonnayeurMinMaxAutorise.Name = "chkKSK_MonnayeurMinMaxAutorise"
        Me.numKSK_MonnayeurNbMiniRepas = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_MonnayeurNbMiniRepas.Name = "numKSK_MonnayeurNbMiniRepas"
        Me.txtKSK_MonnayeurMinMontant = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtKSK_MonnayeurMinMontant.Name = "txtKSK_MonnayeurMinMontant"
        Me.txtKSK_MonnayeurMaxMontant = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtKSK_MonnayeurMaxMontant.Name = "txtKSK_MonnayeurMaxMontant"
        Me.numKSK_MonnayeurNbMaxRepas = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_MonnayeurNbMaxRepas.Name = "numKSK_MonnayeurNbMaxRepas"
        Me.lblA1Monnayeur = New System.Windows.Forms.Label()
        Me.lblA1Monnayeur.Name = "lblA1Monnayeur"
        Me.lblA2Monnayeur = New System.Windows.Forms.Label()
        Me.lblA2Monnayeur.Name = "lblA2Monnayeur"
        Me.optKSK_MonnayeurTypeAutorisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optKSK_MonnayeurTypeAutorisation.Name = "optKSK_MonnayeurTypeAutorisation"
        Me.chkKSK_Monnayeur = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_Monnayeur.Name = "chkKSK_Monnayeur"
        Me.numKSK_CarteMaintenance = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.numKSK_CarteMaintenance.Name = "numKSK_CarteMaintenance"
        Me.chkSelf_TraceTempsTraitement = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_TraceTempsTraitement.Name = "chkSelf_TraceTempsTraitement"
        Me.cboKSK_MonnayeurTypeEncaiss = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_MonnayeurTypeEncaiss.Name = "cboKSK_MonnayeurTypeEncaiss"
        Me.numKSK_BloqueReserv = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_BloqueReserv.Name = "numKSK_BloqueReserv"
        Me.cboKSK_ModelKiosk = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_ModelKiosk.Name = "cboKSK_ModelKiosk"
        Me.chkCFT_PtStdSelf = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_PtStdSelf.Name = "chkCFT_PtStdSelf"
        Me.pnlCFT_PtStdSelf = New System.Windows.Forms.Panel()
        Me.pnlCFT_PtStdSelf.Name = "pnlCFT_PtStdSelf"
        Me.spnCFT_PtStdSelfBorne = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.spnCFT_PtStdSelfBorne.Name = "spnCFT_PtStdSelfBorne"
        Me.txtKSKLogoPub = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSKLogoPub.Name = "txtKSKLogoPub"
        Me.optGen_ModeSynchro = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optGen_ModeSynchro.Name = "optGen_ModeSynchro"
        Me.chkGen_NoSynchroRepas = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkGen_NoSynchroRepas.Name = "chkGen_NoSynchroRepas"
        Me.grpGen_Synchro = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpGen_Synchro.Name = "grpGen_Synchro"
        Me.cmdSaveAs = New Infragistics.Win.Misc.UltraButton()
        Me.cmdSaveAs.Name = "cmdSaveAs"
        Me.cmdLoadConfigEVROTEC = New Infragistics.Win.Misc.UltraButton()
        Me.cmdLoadConfigEVROTEC.Name = "cmdLoadConfigEVROTEC"
        Me.lblInfoFileEVROTEC = New System.Windows.Forms.Label()
        Me.lblInfoFileEVROTEC.Name = "lblInfoFileEVROTEC"
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar.Name = "ProgressBar"
        Me.flwCmd = New System.Windows.Forms.FlowLayoutPanel()
        Me.flwCmd.Name = "flwCmd"
        Me.chkCFT_LecteurRS232 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_LecteurRS232.Name = "chkCFT_LecteurRS232"
        Me.chkKSK_Photo = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_Photo.Name = "chkKSK_Photo"
        Me.chkSelf_ModePointageMultiPassage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_ModePointageMultiPassage.Name = "chkSelf_ModePointageMultiPassage"
        Me.cboSelf_PortComImprimante = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboSelf_PortComImprimante.Name = "cboSelf_PortComImprimante"
        Me.chkKSK_CarteOublie = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CarteOublie.Name = "chkKSK_CarteOublie"
        Me.optKSK_CarteOublieTemporaire = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optKSK_CarteOublieTemporaire.Name = "optKSK_CarteOublieTemporaire"
        Me.optKSK_CJ = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optKSK_CJ.Name = "optKSK_CJ"
        Me.chkKSK_CarteOublieParrain = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CarteOublieParrain.Name = "chkKSK_CarteOublieParrain"
        Me.grpKSK_CarteOublieTemporaire = New System.Windows.Forms.GroupBox()
        Me.grpKSK_CarteOublieTemporaire.Name = "grpKSK_CarteOublieTemporaire"
        Me.chkKSK_CarteOublieTemporaire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CarteOublieTemporaire.Name = "chkKSK_CarteOublieTemporaire"
        Me.chkKSK_ConsultationImprimer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_ConsultationImprimer.Name = "chkKSK_ConsultationImprimer"
        Me.chkCFT_UseF3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_UseF3.Name = "chkCFT_UseF3"
        Me.grdSelf_SimulationBorne = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.grdSelf_SimulationBorne.Name = "grdSelf_SimulationBorne"
        Me.cmdSelf_SimulationBorne_Refresh = New Infragistics.Win.Misc.UltraButton()
        Me.cmdSelf_SimulationBorne_Refresh.Name = "cmdSelf_SimulationBorne_Refresh"
        Me.lblSelf_SimulationBorneIP = New System.Windows.Forms.Label()
        Me.lblSelf_SimulationBorneIP.Name = "lblSelf_SimulationBorneIP"
        Me.numSelf_NbBornesSimulables = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_NbBornesSimulables.Name = "numSelf_NbBornesSimulables"
        Me.txtKSK_UrlSiteInternet2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_UrlSiteInternet2.Name = "txtKSK_UrlSiteInternet2"
        Me.txtKSK_UrlSiteInternet1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_UrlSiteInternet1.Name = "txtKSK_UrlSiteInternet1"
        Me.txtKSK_UrlSiteInternet3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_UrlSiteInternet3.Name = "txtKSK_UrlSiteInternet3"
        Me.txtKSK_NomSiteInternet3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_NomSiteInternet3.Name = "txtKSK_NomSiteInternet3"
        Me.txtKSK_NomSiteInternet2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_NomSiteInternet2.Name = "txtKSK_NomSiteInternet2"
        Me.txtKSK_NomSiteInternet1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_NomSiteInternet1.Name = "txtKSK_NomSiteInternet1"
        Me.chkKSK_LecteurRS232 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_LecteurRS232.Name = "chkKSK_LecteurRS232"
        Me.cboKSK_ModelCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_ModelCB.Name = "cboKSK_ModelCB"
        Me.numKSK_LimiteCJ = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_LimiteCJ.Name = "numKSK_LimiteCJ"
        Me.lblCJLimite = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCJLimite.Name = "lblCJLimite"
        Me.chkKSK_DepotChequePrint = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_DepotChequePrint.Name = "chkKSK_DepotChequePrint"
        Me.chkKSK_ModifPwd = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_ModifPwd.Name = "chkKSK_ModifPwd"
        Me.grpCPYConvertirImpulsionsEnA4 = New System.Windows.Forms.GroupBox()
        Me.grpCPYConvertirImpulsionsEnA4.Name = "grpCPYConvertirImpulsionsEnA4"
        Me.numCPYNbImpulsionsA4PourA3_Couleur = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numCPYNbImpulsionsA4PourA3_Couleur.Name = "numCPYNbImpulsionsA4PourA3_Couleur"
        Me.numCPYNbImpulsionsA4PourA4_Couleur = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numCPYNbImpulsionsA4PourA4_Couleur.Name = "numCPYNbImpulsionsA4PourA4_Couleur"
        Me.numCPYNbImpulsionsA4PourA3 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numCPYNbImpulsionsA4PourA3.Name = "numCPYNbImpulsionsA4PourA3"
        Me.chkCPYConvertirImpulsionsEnA4 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCPYConvertirImpulsionsEnA4.Name = "chkCPYConvertirImpulsionsEnA4"
        Me.pnlEvrotecSimple = New System.Windows.Forms.Panel()
        Me.pnlEvrotecSimple.Name = "pnlEvrotecSimple"
        Me.cmdAvance = New System.Windows.Forms.Button()
        Me.cmdAvance.Name = "cmdAvance"
        Me.numSelf2_VerrouClavierAuto = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf2_VerrouClavierAuto.Name = "numSelf2_VerrouClavierAuto"
        Me.txtSelf2_PwdClavier = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSelf2_PwdClavier.Name = "txtSelf2_PwdClavier"
        Me.chkSelf2_VerrouClavierDemarrage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf2_VerrouClavierDemarrage.Name = "chkSelf2_VerrouClavierDemarrage"
        Me.cmdTestConnexion2 = New Infragistics.Win.Misc.UltraButton()
        Me.cmdTestConnexion2.Name = "cmdTestConnexion2"
        Me.txtGen2_PortReseau = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtGen2_PortReseau.Name = "txtGen2_PortReseau"
        Me.txtGen2_IpReseau = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtGen2_IpReseau.Name = "txtGen2_IpReseau"
        Me.chkSelf2_AfficheMotifOpp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf2_AfficheMotifOpp.Name = "chkSelf2_AfficheMotifOpp"
        Me.chkSelf2_CachePrenomCom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf2_CachePrenomCom.Name = "chkSelf2_CachePrenomCom"
        Me.cboSelf2_AfficheSolde = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboSelf2_AfficheSolde.Name = "cboSelf2_AfficheSolde"
        Me.cboPortComSelf2 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboPortComSelf2.Name = "cboPortComSelf2"
        Me.numPic2_FiltragePassage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numPic2_FiltragePassage.Name = "numPic2_FiltragePassage"
        Me.cboGen2_Prog = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboGen2_Prog.Name = "cboGen2_Prog"
        Me.pnlCOMSelf = New System.Windows.Forms.Panel()
        Me.pnlCOMSelf.Name = "pnlCOMSelf"
        Me.chkKSK_GererErrI1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_GererErrI1.Name = "chkKSK_GererErrI1"
        Me.chkKSK_ReservFlash = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_ReservFlash.Name = "chkKSK_ReservFlash"
        Me.txtKSK_FlashFin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtKSK_FlashFin.Name = "txtKSK_FlashFin"
        Me.txtKSK_FlashDebut = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtKSK_FlashDebut.Name = "txtKSK_FlashDebut"
        Me.txtKSK_Borne = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtKSK_Borne.Name = "txtKSK_Borne"
        Me.numACC_PassBack = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numACC_PassBack.Name = "numACC_PassBack"
        Me.imgKiosk = New System.Windows.Forms.PictureBox()
        Me.imgKiosk.Name = "imgKiosk"
        Me.imgCB = New System.Windows.Forms.PictureBox()
        Me.imgCB.Name = "imgCB"
        Me.numKSK_LimiteOubli = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_LimiteOubli.Name = "numKSK_LimiteOubli"
        Me.chkSelf_AfficheMessagePerso = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_AfficheMessagePerso.Name = "chkSelf_AfficheMessagePerso"
        Me.chkACC_AfficheMessagePerso = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkACC_AfficheMessagePerso.Name = "chkACC_AfficheMessagePerso"
        Me.chkCFT_AfficheMessagePerso = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_AfficheMessagePerso.Name = "chkCFT_AfficheMessagePerso"
        Me.chkKSK_AfficheMessagePerso = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_AfficheMessagePerso.Name = "chkKSK_AfficheMessagePerso"
        Me.chkKSK_CJCB = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CJCB.Name = "chkKSK_CJCB"
        Me.chkKSK_CJEspece = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CJEspece.Name = "chkKSK_CJEspece"
        Me.chkKSK_NumChqObligatoire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_NumChqObligatoire.Name = "chkKSK_NumChqObligatoire"
        Me.numKSK_CarteCaisse = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.numKSK_CarteCaisse.Name = "numKSK_CarteCaisse"
        Me.txtSelf_BorneRS232 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtSelf_BorneRS232.Name = "txtSelf_BorneRS232"
        Me.txtCFT_BorneRS232 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtCFT_BorneRS232.Name = "txtCFT_BorneRS232"
        Me.lblPIC_Warning = New System.Windows.Forms.Label()
        Me.lblPIC_Warning.Name = "lblPIC_Warning"
        Me.chkKSK_ModeAPLON = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_ModeAPLON.Name = "chkKSK_ModeAPLON"
        Me.pnlCOMCafet = New System.Windows.Forms.Panel()
        Me.pnlCOMCafet.Name = "pnlCOMCafet"
        Me.pnlCOMCentrale = New System.Windows.Forms.Panel()
        Me.pnlCOMCentrale.Name = "pnlCOMCentrale"
        Me.pnlCOMKiosk = New System.Windows.Forms.Panel()
        Me.pnlCOMKiosk.Name = "pnlCOMKiosk"
        Me.tabPageKSK_Aplon = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tabPageKSK_Aplon.Name = "tabPageKSK_Aplon"
        Me.txtKSK_AplonCheminFichierEleves = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_AplonCheminFichierEleves.Name = "txtKSK_AplonCheminFichierEleves"
        Me.txtKSK_AplonCheminFichierEchangeRetard = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_AplonCheminFichierEchangeRetard.Name = "txtKSK_AplonCheminFichierEchangeRetard"
        Me.txtKSK_AplonCheminFichierMotifsRetard = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_AplonCheminFichierMotifsRetard.Name = "txtKSK_AplonCheminFichierMotifsRetard"
        Me.numKSK_AplonDelaiSynchro = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_AplonDelaiSynchro.Name = "numKSK_AplonDelaiSynchro"
        Me.cboKSK_AplonQuotaFrequence = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_AplonQuotaFrequence.Name = "cboKSK_AplonQuotaFrequence"
        Me.numKSK_AplonQuotaNombre = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numKSK_AplonQuotaNombre.Name = "numKSK_AplonQuotaNombre"
        Me.grpKSKRetard = New System.Windows.Forms.GroupBox()
        Me.grpKSKRetard.Name = "grpKSKRetard"
        Me.chkKSK_RetardMotif = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_RetardMotif.Name = "chkKSK_RetardMotif"
        Me.chkKSK_RetardMotifObligatoire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_RetardMotifObligatoire.Name = "chkKSK_RetardMotifObligatoire"
        Me.txtKSK_AplonCheminFichierRetards = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKSK_AplonCheminFichierRetards.Name = "txtKSK_AplonCheminFichierRetards"
        Me.cboPortComCafetBis = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboPortComCafetBis.Name = "cboPortComCafetBis"
        Me.cboPortComSelfBis = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboPortComSelfBis.Name = "cboPortComSelfBis"
        Me.cboPortComKioskBis = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboPortComKioskBis.Name = "cboPortComKioskBis"
        Me.chkKSK_CarteOublieMajo = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CarteOublieMajo.Name = "chkKSK_CarteOublieMajo"
        Me.chkKSK_AplonCartesLorbeVo = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_AplonCartesLorbeVo.Name = "chkKSK_AplonCartesLorbeVo"
        Me.tabPageSelfBiometrie = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tabPageSelfBiometrie.Name = "tabPageSelfBiometrie"
        Me.chkSelf_BioAdapterSeuil = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_BioAdapterSeuil.Name = "chkSelf_BioAdapterSeuil"
        Me.grpSelf_BioAdapterSeuil = New System.Windows.Forms.GroupBox()
        Me.grpSelf_BioAdapterSeuil.Name = "grpSelf_BioAdapterSeuil"
        Me.numSelf_BioAdapterSeuilSeuilClassique = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_BioAdapterSeuilSeuilClassique.Name = "numSelf_BioAdapterSeuilSeuilClassique"
        Me.numSelf_BioAdapterSeuilSeuilModifie = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_BioAdapterSeuilSeuilModifie.Name = "numSelf_BioAdapterSeuilSeuilModifie"
        Me.numSelf_BioAdapterSeuilNbJoursAvecSeuilModifie = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_BioAdapterSeuilNbJoursAvecSeuilModifie.Name = "numSelf_BioAdapterSeuilNbJoursAvecSeuilModifie"
        Me.numSelf_BioAdapterSeuilNbJoursSansPassage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_BioAdapterSeuilNbJoursSansPassage.Name = "numSelf_BioAdapterSeuilNbJoursSansPassage"
        Me.chkSelf_BioSvg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_BioSvg.Name = "chkSelf_BioSvg"
        Me.grpSelf_BioSvg = New System.Windows.Forms.GroupBox()
        Me.grpSelf_BioSvg.Name = "grpSelf_BioSvg"
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.txtGen_CheminUSB = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtGen_CheminUSB.Name = "txtGen_CheminUSB"
        Me.txtGen_CheminReseau = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtGen_CheminReseau.Name = "txtGen_CheminReseau"
        Me.chkSelf_TicketElvArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_TicketElvArg.Name = "chkSelf_TicketElvArg"
        Me.chkSelf_TicketCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_TicketCJ.Name = "chkSelf_TicketCJ"
        Me.chkSelf_TicketCom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_TicketCom.Name = "chkSelf_TicketCom"
        Me.chkSelf_TicketElvFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_TicketElvFor.Name = "chkSelf_TicketElvFor"
        Me.chkSelf_VerrouClavierDemarrage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_VerrouClavierDemarrage.Name = "chkSelf_VerrouClavierDemarrage"
        Me.chkSelf_AnnivElv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_AnnivElv.Name = "chkSelf_AnnivElv"
        Me.chkSelf_CachePrenomCom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_CachePrenomCom.Name = "chkSelf_CachePrenomCom"
        Me.chkSelf_SoucheElvArg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_SoucheElvArg.Name = "chkSelf_SoucheElvArg"
        Me.chkSelf_SoucheCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_SoucheCJ.Name = "chkSelf_SoucheCJ"
        Me.chkSelf_SoucheCom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_SoucheCom.Name = "chkSelf_SoucheCom"
        Me.chkSelf_SoucheElvFor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_SoucheElvFor.Name = "chkSelf_SoucheElvFor"
        Me.chkSelf_AfficheMotifOpp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_AfficheMotifOpp.Name = "chkSelf_AfficheMotifOpp"
        Me.chkSelf_TicketStg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_TicketStg.Name = "chkSelf_TicketStg"
        Me.chkSelf_SoucheStg = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_SoucheStg.Name = "chkSelf_SoucheStg"
        Me.chkSelf_Login = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_Login.Name = "chkSelf_Login"
        Me.chkRSV_PasReservSelf = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRSV_PasReservSelf.Name = "chkRSV_PasReservSelf"
        Me.cmdSelfFileAttente_AutreRepas = New Infragistics.Win.Misc.UltraButton()
        Me.cmdSelfFileAttente_AutreRepas.Name = "cmdSelfFileAttente_AutreRepas"
        Me.grdSelf_FileAttente = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.grdSelf_FileAttente.Name = "grdSelf_FileAttente"
        Me.cmdSelfInhibePlage_AutreRepas = New Infragistics.Win.Misc.UltraButton()
        Me.cmdSelfInhibePlage_AutreRepas.Name = "cmdSelfInhibePlage_AutreRepas"
        Me.grdSelf_InhibePlage = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.grdSelf_InhibePlage.Name = "grdSelf_InhibePlage"
        Me.tabSelfAvance = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.tabSelfAvance.Name = "tabSelfAvance"
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl15 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl16 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl16.Name = "UltraTabPageControl16"
        Me.txtGen_CheminURL = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtGen_CheminURL.Name = "txtGen_CheminURL"
        Me.txtGen_IpLocal = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtGen_IpLocal.Name = "txtGen_IpLocal"
        Me.txtGen_PortLocal = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtGen_PortLocal.Name = "txtGen_PortLocal"
        Me.txtGen_IpReseau = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtGen_IpReseau.Name = "txtGen_IpReseau"
        Me.txtGen_PortReseau = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtGen_PortReseau.Name = "txtGen_PortReseau"
        Me.optGen_CheminUSB = New System.Windows.Forms.RadioButton()
        Me.optGen_CheminUSB.Name = "optGen_CheminUSB"
        Me.optGen_CheminURL = New System.Windows.Forms.RadioButton()
        Me.optGen_CheminURL.Name = "optGen_CheminURL"
        Me.optGen_CheminLocal = New System.Windows.Forms.RadioButton()
        Me.optGen_CheminLocal.Name = "optGen_CheminLocal"
        Me.optGen_CheminReseau = New System.Windows.Forms.RadioButton()
        Me.optGen_CheminReseau.Name = "optGen_CheminReseau"
        Me.cboSelf_DureeOuverture = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboSelf_DureeOuverture.Name = "cboSelf_DureeOuverture"
        Me.cboACC_DureeOuverture = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboACC_DureeOuverture.Name = "cboACC_DureeOuverture"
        Me.numSelf_PortComAfficheur = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numSelf_PortComAfficheur.Name = "numSelf_PortComAfficheur"
        Me.chkSelf_ActiverAfficheur = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_ActiverAfficheur.Name = "chkSelf_ActiverAfficheur"
        Me.chkPic_EteindrePic = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkPic_EteindrePic.Name = "chkPic_EteindrePic"
        Me.numPic_FiltragePassage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.numPic_FiltragePassage.Name = "numPic_FiltragePassage"
        Me.imgPIC = New System.Windows.Forms.PictureBox()
        Me.imgPIC.Name = "imgPIC"
        Me.lblLastDetect = New System.Windows.Forms.Label()
        Me.lblLastDetect.Name = "lblLastDetect"
        Me.cboSelf_BioSvgFrequence = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboSelf_BioSvgFrequence.Name = "cboSelf_BioSvgFrequence"
        Me.txtSelf_BioSvgRepertoire = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSelf_BioSvgRepertoire.Name = "txtSelf_BioSvgRepertoire"
        Me.cmdSelf_Biometrie_Refresh = New Infragistics.Win.Misc.UltraButton()
        Me.cmdSelf_Biometrie_Refresh.Name = "cmdSelf_Biometrie_Refresh"
        Me.lstSelf_AdrBio = New System.Windows.Forms.CheckedListBox()
        Me.lstSelf_AdrBio.Name = "lstSelf_AdrBio"
        Me.chkSelf_BioPropagerMains = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_BioPropagerMains.Name = "chkSelf_BioPropagerMains"
        Me.cboGenFormatCarte2 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboGenFormatCarte2.Name = "cboGenFormatCarte2"
        Me.cboKSK_ReservTicket = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_ReservTicket.Name = "cboKSK_ReservTicket"
        Me.pnlKSK_RS232 = New System.Windows.Forms.Panel()
        Me.pnlKSK_RS232.Name = "pnlKSK_RS232"
        Me.chkKSK_Rs232Hybride = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_Rs232Hybride.Name = "chkKSK_Rs232Hybride"
        Me.lblGen_InfoCodage = New System.Windows.Forms.Label()
        Me.lblGen_InfoCodage.Name = "lblGen_InfoCodage"
        Me.txtKSK_HeureLimiteJPlus1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtKSK_HeureLimiteJPlus1.Name = "txtKSK_HeureLimiteJPlus1"
        Me.lblKSK_AplonWarningPasServeur = New System.Windows.Forms.Label()
        Me.lblKSK_AplonWarningPasServeur.Name = "lblKSK_AplonWarningPasServeur"
        Me.pnlKSK_AplonConfigServeur = New System.Windows.Forms.Panel()
        Me.pnlKSK_AplonConfigServeur.Name = "pnlKSK_AplonConfigServeur"
        Me.chkACC_UseOuverturePermanente = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkACC_UseOuverturePermanente.Name = "chkACC_UseOuverturePermanente"
        Me.chkKSK_RestrictInternet = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_RestrictInternet.Name = "chkKSK_RestrictInternet"
        Me.cboKSK_MonnayeurType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_MonnayeurType.Name = "cboKSK_MonnayeurType"
        Me.lstKSK_AppliCompte = New System.Windows.Forms.CheckedListBox()
        Me.lstKSK_AppliCompte.Name = "lstKSK_AppliCompte"
        Me.cmdKSK_AppliCompteRaffraichir = New Infragistics.Win.Misc.UltraButton()
        Me.cmdKSK_AppliCompteRaffraichir.Name = "cmdKSK_AppliCompteRaffraichir"
        Me.chkSelf_NePasAfficherPhoto = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSelf_NePasAfficherPhoto.Name = "chkSelf_NePasAfficherPhoto"
        Me.chkCFT_NePasAfficherPhoto = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCFT_NePasAfficherPhoto.Name = "chkCFT_NePasAfficherPhoto"
        Me.cboKSK_PortComCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_PortComCB.Name = "cboKSK_PortComCB"
        Me.cboPortComDetect = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboPortComDetect.Name = "cboPortComDetect"
        Me.cboCFT_PortComAfficheur = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboCFT_PortComAfficheur.Name = "cboCFT_PortComAfficheur"
        Me.imgKSK_infoCB = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.imgKSK_infoCB.Name = "imgKSK_infoCB"
        Me.chkKSK_CB = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CB.Name = "chkKSK_CB"
        Me.cboKSK_MonnayeurFonctionnement = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboKSK_MonnayeurFonctionnement.Name = "cboKSK_MonnayeurFonctionnement"
        Me.lblKSK_RSDepil = New System.Windows.Forms.Label()
        Me.lblKSK_RSDepil.Name = "lblKSK_RSDepil"
        Me.cmdKSK_DetectRSDepil = New Infragistics.Win.Misc.UltraButton()
        Me.cmdKSK_DetectRSDepil.Name = "cmdKSK_DetectRSDepil"
        Me.chkKSK_CarteOublieTemporaireRAZ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_CarteOublieTemporaireRAZ.Name = "chkKSK_CarteOublieTemporaireRAZ"
        Me.chkKSK_WebTjrsAccessible = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_WebTjrsAccessible.Name = "chkKSK_WebTjrsAccessible"
        Me.chkKSK_EtatTG2460 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkKSK_EtatTG2460.Name = "chkKSK_EtatTG2460"
        Me.grpSelf_ModePointage = New System.Windows.Forms.GroupBox()
        Me.grpSelf_ModePointage.Name = "grpSelf_ModePointage"
        Me.grpSelf_SuppPassage = New System.Windows.Forms.GroupBox()
        Me.grpSelf_SuppPassage.Name = "grpSelf_SuppPassage"
        Me.grpKSK_Reservation = New System.Windows.Forms.GroupBox()
        Me.grpKSK_Reservation.Name = "grpKSK_Reservation"
        Me.grpKSK_Presence = New System.Windows.Forms.GroupBox()
        Me.grpKSK_Presence.Name = "grpKSK_Presence"
        Me.grpKSK_CartePerdue = New System.Windows.Forms.GroupBox()
        Me.grpKSK_CartePerdue.Name = "grpKSK_CartePerdue"
        Me.grpKSK_CJ = New System.Windows.Forms.GroupBox()
        Me.grpKSK_CJ.Name = "grpKSK_CJ"
        Me.grpKSK_Monnayeur = New System.Windows.Forms.GroupBox()
        Me.grpKSK_Monnayeur.Name = "grpKSK_Monnayeur"
        Me.grpKSK_MonnayeurMinMax = New System.Windows.Forms.GroupBox()
        Me.grpKSK_MonnayeurMinMax.Name = "grpKSK_MonnayeurMinMax"
        Me.grpKSK_CarteOublie = New System.Windows.Forms.GroupBox()
        Me.grpKSK_CarteOublie.Name = "grpKSK_CarteOublie"
        Me.grpDepotCheque.Text = "Depot Cheque"
        Me.grpDepotCheque.AutoSize = True
        Me.grpDepotCheque.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpDepotCheque.MinimumSize = New System.Drawing.Size(200, 40)
        Me.cmdCPTTesterVeille.Text = "Tester Veille"
        Me.cmdCPTConfigurerVeille.Text = "Configurer Veille"
        Me.chkCPTVeilleTS.Text = "Veille TS"
        Me.chkCPTVeilleTS.AutoSize = True
        Me.chkSelf_SysTray.Text = "Sys Tray"
        Me.chkSelf_SysTray.AutoSize = True
        Me.chkCFT_DelPassageSelf.Text = "Del Passage Self"
        Me.chkCFT_DelPassageSelf.AutoSize = True
        Me.grpKSK_CB.Text = "CB"
        Me.grpKSK_CB.AutoSize = True
        Me.grpKSK_CB.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_CB.MinimumSize = New System.Drawing.Size(200, 40)
        Me.numKSK_TarifCJ.Width = 160
        Me.chkSelf_SansLecteur.Text = "Sans Lecteur"
        Me.chkSelf_SansLecteur.AutoSize = True
        Me.chkCFT_AfficherEnPoints.Text = "Afficher En Points"
        Me.chkCFT_AfficherEnPoints.AutoSize = True
        Me.cboPortComKiosk.Width = 160
        Me.cboPortComCentrale.Width = 160
        Me.cboPortComCafet.Width = 160
        Me.cboPortComSelf.Width = 160
        Me.chkCFT_AutoStart.Text = "Auto Start"
        Me.chkCFT_AutoStart.AutoSize = True
        Me.cboKSK_ReservStg.Width = 160
        Me.cboKSK_ReservCom.Width = 160
        Me.cboKSK_ReservElv.Width = 160
        Me.chkKSK_CartePerdue.Text = "Carte Perdue"
        Me.chkKSK_CartePerdue.AutoSize = True
        Me.txtKSK_SendMailTo.Width = 160
        Me.chkSelf_VerifOpposition.Text = "Verif Opposition"
        Me.chkSelf_VerifOpposition.AutoSize = True
        Me.numSelf_BornePreControl.Width = 160
        Me.numSelf_BorneRemplacement.Width = 160
        Me.chkSelf_SuppPassageBorne.Text = "Supp Passage Borne"
        Me.chkSelf_SuppPassageBorne.AutoSize = True
        Me.chkSelf_VerifSolde.Text = "Verif Solde"
        Me.chkSelf_VerifSolde.AutoSize = True
        Me.chkSelf_VerifQuota.Text = "Verif Quota"
        Me.chkSelf_VerifQuota.AutoSize = True
        Me.chkPic_TraceLectureCarte.Text = "Trace Lecture Carte"
        Me.chkPic_TraceLectureCarte.AutoSize = True
        Me.numKSK_NbMiniRepas.Width = 160
        Me.txtSelf_BorneForcage.Width = 160
        Me.chkSelf_LecteurRS232.Text = "Lecteur RS232"
        Me.chkSelf_LecteurRS232.AutoSize = True
        Me.txtSelf_PwdClavier.Width = 160
        Me.chkCFT_ActiverAfficheur.Text = "Activer Afficheur"
        Me.chkCFT_ActiverAfficheur.AutoSize = True
        Me.chkCFT_CachePrenomCom.Text = "Cache Prenom Com"
        Me.chkCFT_CachePrenomCom.AutoSize = True
        Me.chkCFT_SansLecteur.Text = "Sans Lecteur"
        Me.chkCFT_SansLecteur.AutoSize = True
        Me.chkCFT_TicketDouble.Text = "Ticket Double"
        Me.chkCFT_TicketDouble.AutoSize = True
        Me.chkCFT_TicketPourForfait.Text = "Ticket Pour Forfait"
        Me.chkCFT_TicketPourForfait.AutoSize = True
        Me.chkCFT_TicketAuto.Text = "Ticket Auto"
        Me.chkCFT_TicketAuto.AutoSize = True
        Me.chkCFT_ActiverTiroir.Text = "Activer Tiroir"
        Me.chkCFT_ActiverTiroir.AutoSize = True
        Me.chkCFT_OpenAutoTiroir.Text = "Open Auto Tiroir"
        Me.chkCFT_OpenAutoTiroir.AutoSize = True
        Me.cboRSV_AfficheSolde.Width = 160
        Me.chkRSV_TicketElvArg.Text = "Ticket Elv Arg"
        Me.chkRSV_TicketElvArg.AutoSize = True
        Me.chkRSV_TicketCJ.Text = "Ticket CJ"
        Me.chkRSV_TicketCJ.AutoSize = True
        Me.chkRSV_TicketStag.Text = "Ticket Stag"
        Me.chkRSV_TicketStag.AutoSize = True
        Me.chkRSV_TicketCom.Text = "Ticket Com"
        Me.chkRSV_TicketCom.AutoSize = True
        Me.chkRSV_TicketElvFor.Text = "Ticket Elv For"
        Me.chkRSV_TicketElvFor.AutoSize = True
        Me.chkRSV_SoucheElvArg.Text = "Souche Elv Arg"
        Me.chkRSV_SoucheElvArg.AutoSize = True
        Me.chkRSV_SoucheCJ.Text = "Souche CJ"
        Me.chkRSV_SoucheCJ.AutoSize = True
        Me.chkRSV_SoucheStag.Text = "Souche Stag"
        Me.chkRSV_SoucheStag.AutoSize = True
        Me.chkRSV_SoucheCom.Text = "Souche Com"
        Me.chkRSV_SoucheCom.AutoSize = True
        Me.chkRSV_SoucheElvFor.Text = "Souche Elv For"
        Me.chkRSV_SoucheElvFor.AutoSize = True
        Me.chkRTD_TicketProf.Text = "Ticket Prof"
        Me.chkRTD_TicketProf.AutoSize = True
        Me.chkRTD_TicketEleve.Text = "Ticket Eleve"
        Me.chkRTD_TicketEleve.AutoSize = True
        Me.numSelf_VeillePC.Width = 160
        Me.cboConsult_AfficheSolde.Width = 160
        Me.numSelf_B1.Width = 160
        Me.numSelf_B2.Width = 160
        Me.lblSelf_B0.Text = "B0"
        Me.lblSelf_B0.AutoSize = True
        Me.lblSelf_B2.Text = "B2"
        Me.lblSelf_B2.AutoSize = True
        Me.lblSelf_B1.Text = "B1"
        Me.lblSelf_B1.AutoSize = True
        Me.cboSelf_AfficheSolde.Width = 160
        Me.cboCPY_AfficheSolde.Width = 160
        Me.pnlDetection.AutoSize = True
        Me.pnlDetection.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlDetection.MinimumSize = New System.Drawing.Size(200, 40)
        Me.cmdPic_Detecter.Text = "Détecter"
        Me.cmdPic_SuppGridPic.Text = "Tout supprimer"
        Me.cmdPic_SuppInconnue.Text = "Supprimer les inconnues"
        Me.cmdPic_RestaurConfig.Text = "Restaurer la configuration"
        Me.cboGen_Prog.Width = 160
        Me.lblProg.Text = "Codage des cartes"
        Me.lblProg.AutoSize = True
        Me.cmdSaveExit.Text = "Enregistrer et quitter"
        Me.lblMessage.Text = "Configuration enregistrée."
        Me.lblMessage.AutoSize = True
        Me.grpCheminLocal.Text = "Chemin Local"
        Me.grpCheminLocal.AutoSize = True
        Me.grpCheminLocal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpCheminLocal.MinimumSize = New System.Drawing.Size(200, 40)
        Me.grpCheminReseau.Text = "Chemin Reseau"
        Me.grpCheminReseau.AutoSize = True
        Me.grpCheminReseau.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpCheminReseau.MinimumSize = New System.Drawing.Size(200, 40)
        Me.chkSelf_AutoArret.Text = "Auto Arret"
        Me.chkSelf_AutoArret.AutoSize = True
        Me.optGen_CheminLocalement.Text = "Base locale"
        Me.optGen_CheminLocalement.AutoSize = True
        Me.numGen_PeriodeRefresh.Width = 160
        Me.Label39.Text = "Label 39"
        Me.Label39.AutoSize = True
        Me.chkSelf_AutoStart.Text = "Auto Start"
        Me.chkSelf_AutoStart.AutoSize = True
        Me.cmdFermer.Text = "Fermer"
        Me.cmdSave.Text = "Enregistrer"
        Me.chkSelf_TicketInconnu.Text = "Ticket Inconnu"
        Me.chkSelf_TicketInconnu.AutoSize = True
        Me.chkSelf_ModePointage.Text = "Mode Pointage"
        Me.chkSelf_ModePointage.AutoSize = True
        Me.cmdTestConnexion.Text = "Tester la connexion"
        Me.chkSelf_ClavierVisuel.Text = "Clavier Visuel"
        Me.chkSelf_ClavierVisuel.AutoSize = True
        Me.txtGen_NotRefreshTo1.Width = 160
        Me.txtGen_NotRefreshFrom2.Width = 160
        Me.txtGen_NotRefreshFrom1.Width = 160
        Me.txtGen_NotRefreshTo2.Width = 160
        Me.chkSelf_SemiTempsReel.Text = "Semi Temps Reel"
        Me.chkSelf_SemiTempsReel.AutoSize = True
        Me.chkSelf_NoSoldeAfficheur.Text = "No Solde Afficheur"
        Me.chkSelf_NoSoldeAfficheur.AutoSize = True
        Me.cmdFermerMessage.Text = "Fermer"
        Me.chkRTD_TicketCommensaux.Text = "Ticket Commensaux"
        Me.chkRTD_TicketCommensaux.AutoSize = True
        Me.chkSelf_AvantPlan.Text = "Avant Plan"
        Me.chkSelf_AvantPlan.AutoSize = True
        Me.chkACC_UseRelaisRC3.Text = "Use Relais RC3"
        Me.chkACC_UseRelaisRC3.AutoSize = True
        Me.chkCFT_AfficheMotifOpp.Text = "Affiche Motif Opp"
        Me.chkCFT_AfficheMotifOpp.AutoSize = True
        Me.txtKSKCheminReseau.Width = 160
        Me.chkKSK_Retard.Text = "Retard"
        Me.chkKSK_Retard.AutoSize = True
        Me.chkKSK_Reservation.Text = "Reservation"
        Me.chkKSK_Reservation.AutoSize = True
        Me.chkKSK_DepotCheque.Text = "Depot Cheque"
        Me.chkKSK_DepotCheque.AutoSize = True
        Me.chkKSK_Menu.Text = "Menu"
        Me.chkKSK_Menu.AutoSize = True
        Me.chkKSK_Consultation.Text = "Consultation"
        Me.chkKSK_Consultation.AutoSize = True
        Me.numKSK_BorneReserv.Width = 160
        Me.chkCFT_Login.Text = "Login"
        Me.chkCFT_Login.AutoSize = True
        Me.numKSK_PresenceSortie.Width = 160
        Me.numKSK_PresenceEntree.Width = 160
        Me.chkKSK_Presence.Text = "Presence"
        Me.chkKSK_Presence.AutoSize = True
        Me.lblTitreSelf_Forcage.Text = "Titre Self Forcage"
        Me.lblTitreSelf_Forcage.AutoSize = True
        Me.chkSelf_IgnoreAutreAnomalie.Text = "Ignore Autre Anomalie"
        Me.chkSelf_IgnoreAutreAnomalie.AutoSize = True
        Me.numSelf_BorneCarteOublie.Width = 160
        Me.chkSelf_IgnoreAnomalieRemote.Text = "Ignore Anomalie Remote"
        Me.chkSelf_IgnoreAnomalieRemote.AutoSize = True
        Me.txtSeuilPreControle.Width = 160
        Me.chkKSK_DepotChequeSaisieComplement.Text = "Depot Cheque Saisie Complement"
        Me.chkKSK_DepotChequeSaisieComplement.AutoSize = True
        Me.chkKSK_PresenceAccesDirect.Text = "Presence Acces Direct"
        Me.chkKSK_PresenceAccesDirect.AutoSize = True
        Me.numSelf_VerrouClavierAuto.Width = 160
        Me.chkKSK_OrdrePrelev.Text = "Ordre Prelev"
        Me.chkKSK_OrdrePrelev.AutoSize = True
        Me.cboCFT_PortComImprimante.Width = 160
        Me.chkCFT_ClavierVisuel.Text = "Clavier Visuel"
        Me.chkCFT_ClavierVisuel.AutoSize = True
        Me.txtCFT_PwdClavier.Width = 160
        Me.chkCFT_TicketInconnu.Text = "Ticket Inconnu"
        Me.chkCFT_TicketInconnu.AutoSize = True
        Me.numKSK_DelaiTimeOut.Width = 160
        Me.chkSelf_AutoriseSurEncaisEttenteELV.Text = "Autorise Sur Encais Ettente ELV"
        Me.chkSelf_AutoriseSurEncaisEttenteELV.AutoSize = True
        Me.chkSelf_AutoriseSurEncaisEttenteCOM.Text = "Autorise Sur Encais Ettente COM"
        Me.chkSelf_AutoriseSurEncaisEttenteCOM.AutoSize = True
        Me.chkKSK_CJ.Text = "CJ"
        Me.chkKSK_CJ.AutoSize = True
        Me.cmdKSK_Raffraichir.Text = "Raffraichir"
        Me.lblKSK_EtabIP.Text = "Etab IP"
        Me.lblKSK_EtabIP.AutoSize = True
        Me.chkKSK_IdentificationViaPwd.Text = "Identification Via Pwd"
        Me.chkKSK_IdentificationViaPwd.AutoSize = True
        Me.numKSK_SemainesReserv.Width = 160
        Me.grpKSK_MaxAutorise.Text = "Max Autorise"
        Me.grpKSK_MaxAutorise.AutoSize = True
        Me.grpKSK_MaxAutorise.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_MaxAutorise.MinimumSize = New System.Drawing.Size(200, 40)
        Me.txtKSK_CBMaxMontant.Width = 160
        Me.numKSK_NbMaxRepas.Width = 160
        Me.chkKSK_CBMinMaxAutorise.Text = "CBMin Max Autorise"
        Me.chkKSK_CBMinMaxAutorise.AutoSize = True
        Me.lblA2.Text = "A2"
        Me.lblA2.AutoSize = True
        Me.txtKSK_CBMinMontant.Width = 160
        Me.lblA1.Text = "A1"
        Me.lblA1.AutoSize = True
        Me.cboKSK_PortComImprimante.Width = 160
        Me.chkKSK_MonnayeurMinMaxAutorise.Text = "Monnayeur Min Max Autorise"
        Me.chkKSK_MonnayeurMinMaxAutorise.AutoSize = True
        Me.numKSK_MonnayeurNbMiniRepas.Width = 160
        Me.txtKSK_MonnayeurMinMontant.Width = 160
        Me.txtKSK_MonnayeurMaxMontant.Width = 160
        Me.numKSK_MonnayeurNbMaxRepas.Width = 160
        Me.lblA1Monnayeur.Text = "A1Monnayeur"
        Me.lblA1Monnayeur.AutoSize = True
        Me.lblA2Monnayeur.Text = "A2Monnayeur"
        Me.lblA2Monnayeur.AutoSize = True
        Me.chkKSK_Monnayeur.Text = "Monnayeur"
        Me.chkKSK_Monnayeur.AutoSize = True
        Me.numKSK_CarteMaintenance.Width = 160
        Me.chkSelf_TraceTempsTraitement.Text = "Trace Temps Traitement"
        Me.chkSelf_TraceTempsTraitement.AutoSize = True
        Me.cboKSK_MonnayeurTypeEncaiss.Width = 160
        Me.numKSK_BloqueReserv.Width = 160
        Me.cboKSK_ModelKiosk.Width = 160
        Me.chkCFT_PtStdSelf.Text = "Pt Std Self"
        Me.chkCFT_PtStdSelf.AutoSize = True
        Me.pnlCFT_PtStdSelf.AutoSize = True
        Me.pnlCFT_PtStdSelf.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCFT_PtStdSelf.MinimumSize = New System.Drawing.Size(200, 40)
        Me.spnCFT_PtStdSelfBorne.Width = 160
        Me.txtKSKLogoPub.Width = 160
        Me.chkGen_NoSynchroRepas.Text = "No Synchro Repas"
        Me.chkGen_NoSynchroRepas.AutoSize = True
        Me.grpGen_Synchro.Text = "Synchro"
        Me.grpGen_Synchro.AutoSize = True
        Me.grpGen_Synchro.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpGen_Synchro.MinimumSize = New System.Drawing.Size(200, 40)
        Me.cmdSaveAs.Text = "Enregistrer sous..."
        Me.cmdLoadConfigEVROTEC.Text = "Charger..."
        Me.lblInfoFileEVROTEC.Text = "Info File EVROTEC"
        Me.lblInfoFileEVROTEC.AutoSize = True
        Me.chkCFT_LecteurRS232.Text = "Lecteur RS232"
        Me.chkCFT_LecteurRS232.AutoSize = True
        Me.chkKSK_Photo.Text = "Photo"
        Me.chkKSK_Photo.AutoSize = True
        Me.chkSelf_ModePointageMultiPassage.Text = "Mode Pointage Multi Passage"
        Me.chkSelf_ModePointageMultiPassage.AutoSize = True
        Me.cboSelf_PortComImprimante.Width = 160
        Me.chkKSK_CarteOublie.Text = "Carte Oublie"
        Me.chkKSK_CarteOublie.AutoSize = True
        Me.chkKSK_CarteOublieParrain.Text = "Carte Oublie Parrain"
        Me.chkKSK_CarteOublieParrain.AutoSize = True
        Me.grpKSK_CarteOublieTemporaire.Text = "Carte Oublie Temporaire"
        Me.grpKSK_CarteOublieTemporaire.AutoSize = True
        Me.grpKSK_CarteOublieTemporaire.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_CarteOublieTemporaire.MinimumSize = New System.Drawing.Size(200, 40)
        Me.chkKSK_CarteOublieTemporaire.Text = "Carte Oublie Temporaire"
        Me.chkKSK_CarteOublieTemporaire.AutoSize = True
        Me.chkKSK_ConsultationImprimer.Text = "Consultation Imprimer"
        Me.chkKSK_ConsultationImprimer.AutoSize = True
        Me.chkCFT_UseF3.Text = "Use F3"
        Me.chkCFT_UseF3.AutoSize = True
        Me.cmdSelf_SimulationBorne_Refresh.Text = "Simulation Borne Refresh"
        Me.lblSelf_SimulationBorneIP.Text = "Simulation Borne IP"
        Me.lblSelf_SimulationBorneIP.AutoSize = True
        Me.numSelf_NbBornesSimulables.Width = 160
        Me.txtKSK_UrlSiteInternet2.Width = 160
        Me.txtKSK_UrlSiteInternet1.Width = 160
        Me.txtKSK_UrlSiteInternet3.Width = 160
        Me.txtKSK_NomSiteInternet3.Width = 160
        Me.txtKSK_NomSiteInternet2.Width = 160
        Me.txtKSK_NomSiteInternet1.Width = 160
        Me.chkKSK_LecteurRS232.Text = "Lecteur RS232"
        Me.chkKSK_LecteurRS232.AutoSize = True
        Me.cboKSK_ModelCB.Width = 160
        Me.numKSK_LimiteCJ.Width = 160
        Me.lblCJLimite.Text = "CJLimite"
        Me.lblCJLimite.AutoSize = True
        Me.chkKSK_DepotChequePrint.Text = "Depot Cheque Print"
        Me.chkKSK_DepotChequePrint.AutoSize = True
        Me.chkKSK_ModifPwd.Text = "Modif Pwd"
        Me.chkKSK_ModifPwd.AutoSize = True
        Me.grpCPYConvertirImpulsionsEnA4.Text = "Convertir Impulsions En A4"
        Me.grpCPYConvertirImpulsionsEnA4.AutoSize = True
        Me.grpCPYConvertirImpulsionsEnA4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpCPYConvertirImpulsionsEnA4.MinimumSize = New System.Drawing.Size(200, 40)
        Me.numCPYNbImpulsionsA4PourA3_Couleur.Width = 160
        Me.numCPYNbImpulsionsA4PourA4_Couleur.Width = 160
        Me.numCPYNbImpulsionsA4PourA3.Width = 160
        Me.chkCPYConvertirImpulsionsEnA4.Text = "Convertir Impulsions En A4"
        Me.chkCPYConvertirImpulsionsEnA4.AutoSize = True
        Me.cmdAvance.Text = "Configuration simplifiée..."
        Me.numSelf2_VerrouClavierAuto.Width = 160
        Me.txtSelf2_PwdClavier.Width = 160
        Me.chkSelf2_VerrouClavierDemarrage.Text = "Verrou Clavier Demarrage"
        Me.chkSelf2_VerrouClavierDemarrage.AutoSize = True
        Me.cmdTestConnexion2.Text = "Tester la connexion"
        Me.txtGen2_PortReseau.Width = 160
        Me.txtGen2_IpReseau.Width = 160
        Me.chkSelf2_AfficheMotifOpp.Text = "Affiche Motif Opp"
        Me.chkSelf2_AfficheMotifOpp.AutoSize = True
        Me.chkSelf2_CachePrenomCom.Text = "Cache Prenom Com"
        Me.chkSelf2_CachePrenomCom.AutoSize = True
        Me.cboSelf2_AfficheSolde.Width = 160
        Me.cboPortComSelf2.Width = 160
        Me.numPic2_FiltragePassage.Width = 160
        Me.cboGen2_Prog.Width = 160
        Me.pnlCOMSelf.AutoSize = True
        Me.pnlCOMSelf.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCOMSelf.MinimumSize = New System.Drawing.Size(200, 40)
        Me.chkKSK_GererErrI1.Text = "Gerer Err I1"
        Me.chkKSK_GererErrI1.AutoSize = True
        Me.chkKSK_ReservFlash.Text = "Reserv Flash"
        Me.chkKSK_ReservFlash.AutoSize = True
        Me.txtKSK_FlashFin.Width = 160
        Me.txtKSK_FlashDebut.Width = 160
        Me.txtKSK_Borne.Width = 160
        Me.numACC_PassBack.Width = 160
        Me.numKSK_LimiteOubli.Width = 160
        Me.chkSelf_AfficheMessagePerso.Text = "Affiche Message Perso"
        Me.chkSelf_AfficheMessagePerso.AutoSize = True
        Me.chkACC_AfficheMessagePerso.Text = "Affiche Message Perso"
        Me.chkACC_AfficheMessagePerso.AutoSize = True
        Me.chkCFT_AfficheMessagePerso.Text = "Affiche Message Perso"
        Me.chkCFT_AfficheMessagePerso.AutoSize = True
        Me.chkKSK_AfficheMessagePerso.Text = "Affiche Message Perso"
        Me.chkKSK_AfficheMessagePerso.AutoSize = True
        Me.chkKSK_CJCB.Text = "CJCB"
        Me.chkKSK_CJCB.AutoSize = True
        Me.chkKSK_CJEspece.Text = "CJEspece"
        Me.chkKSK_CJEspece.AutoSize = True
        Me.chkKSK_NumChqObligatoire.Text = "Num Chq Obligatoire"
        Me.chkKSK_NumChqObligatoire.AutoSize = True
        Me.numKSK_CarteCaisse.Width = 160
        Me.txtSelf_BorneRS232.Width = 160
        Me.txtCFT_BorneRS232.Width = 160
        Me.lblPIC_Warning.Text = "PIC Warning"
        Me.lblPIC_Warning.AutoSize = True
        Me.chkKSK_ModeAPLON.Text = "Mode APLON"
        Me.chkKSK_ModeAPLON.AutoSize = True
        Me.pnlCOMCafet.AutoSize = True
        Me.pnlCOMCafet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCOMCafet.MinimumSize = New System.Drawing.Size(200, 40)
        Me.pnlCOMCentrale.AutoSize = True
        Me.pnlCOMCentrale.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCOMCentrale.MinimumSize = New System.Drawing.Size(200, 40)
        Me.pnlCOMKiosk.AutoSize = True
        Me.pnlCOMKiosk.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCOMKiosk.MinimumSize = New System.Drawing.Size(200, 40)
        Me.txtKSK_AplonCheminFichierEleves.Width = 160
        Me.txtKSK_AplonCheminFichierEchangeRetard.Width = 160
        Me.txtKSK_AplonCheminFichierMotifsRetard.Width = 160
        Me.numKSK_AplonDelaiSynchro.Width = 160
        Me.cboKSK_AplonQuotaFrequence.Width = 160
        Me.numKSK_AplonQuotaNombre.Width = 160
        Me.grpKSKRetard.Text = "Retard"
        Me.grpKSKRetard.AutoSize = True
        Me.grpKSKRetard.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSKRetard.MinimumSize = New System.Drawing.Size(200, 40)
        Me.chkKSK_RetardMotif.Text = "Retard Motif"
        Me.chkKSK_RetardMotif.AutoSize = True
        Me.chkKSK_RetardMotifObligatoire.Text = "Retard Motif Obligatoire"
        Me.chkKSK_RetardMotifObligatoire.AutoSize = True
        Me.txtKSK_AplonCheminFichierRetards.Width = 160
        Me.cboPortComCafetBis.Width = 160
        Me.cboPortComSelfBis.Width = 160
        Me.cboPortComKioskBis.Width = 160
        Me.chkKSK_CarteOublieMajo.Text = "Carte Oublie Majo"
        Me.chkKSK_CarteOublieMajo.AutoSize = True
        Me.chkKSK_AplonCartesLorbeVo.Text = "Aplon Cartes Lorbe Vo"
        Me.chkKSK_AplonCartesLorbeVo.AutoSize = True
        Me.chkSelf_BioAdapterSeuil.Text = "Bio Adapter Seuil"
        Me.chkSelf_BioAdapterSeuil.AutoSize = True
        Me.grpSelf_BioAdapterSeuil.Text = "Bio Adapter Seuil"
        Me.grpSelf_BioAdapterSeuil.AutoSize = True
        Me.grpSelf_BioAdapterSeuil.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpSelf_BioAdapterSeuil.MinimumSize = New System.Drawing.Size(200, 40)
        Me.numSelf_BioAdapterSeuilSeuilClassique.Width = 160
        Me.numSelf_BioAdapterSeuilSeuilModifie.Width = 160
        Me.numSelf_BioAdapterSeuilNbJoursAvecSeuilModifie.Width = 160
        Me.numSelf_BioAdapterSeuilNbJoursSansPassage.Width = 160
        Me.chkSelf_BioSvg.Text = "Bio Svg"
        Me.chkSelf_BioSvg.AutoSize = True
        Me.grpSelf_BioSvg.Text = "Bio Svg"
        Me.grpSelf_BioSvg.AutoSize = True
        Me.grpSelf_BioSvg.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpSelf_BioSvg.MinimumSize = New System.Drawing.Size(200, 40)
        Me.txtGen_CheminUSB.Width = 160
        Me.txtGen_CheminReseau.Width = 160
        Me.chkSelf_TicketElvArg.Text = "Ticket Elv Arg"
        Me.chkSelf_TicketElvArg.AutoSize = True
        Me.chkSelf_TicketCJ.Text = "Ticket CJ"
        Me.chkSelf_TicketCJ.AutoSize = True
        Me.chkSelf_TicketCom.Text = "Ticket Com"
        Me.chkSelf_TicketCom.AutoSize = True
        Me.chkSelf_TicketElvFor.Text = "Ticket Elv For"
        Me.chkSelf_TicketElvFor.AutoSize = True
        Me.chkSelf_VerrouClavierDemarrage.Text = "Verrou Clavier Demarrage"
        Me.chkSelf_VerrouClavierDemarrage.AutoSize = True
        Me.chkSelf_AnnivElv.Text = "Anniv Elv"
        Me.chkSelf_AnnivElv.AutoSize = True
        Me.chkSelf_CachePrenomCom.Text = "Cache Prenom Com"
        Me.chkSelf_CachePrenomCom.AutoSize = True
        Me.chkSelf_SoucheElvArg.Text = "Souche Elv Arg"
        Me.chkSelf_SoucheElvArg.AutoSize = True
        Me.chkSelf_SoucheCJ.Text = "Souche CJ"
        Me.chkSelf_SoucheCJ.AutoSize = True
        Me.chkSelf_SoucheCom.Text = "Souche Com"
        Me.chkSelf_SoucheCom.AutoSize = True
        Me.chkSelf_SoucheElvFor.Text = "Souche Elv For"
        Me.chkSelf_SoucheElvFor.AutoSize = True
        Me.chkSelf_AfficheMotifOpp.Text = "Affiche Motif Opp"
        Me.chkSelf_AfficheMotifOpp.AutoSize = True
        Me.chkSelf_TicketStg.Text = "Ticket Stg"
        Me.chkSelf_TicketStg.AutoSize = True
        Me.chkSelf_SoucheStg.Text = "Souche Stg"
        Me.chkSelf_SoucheStg.AutoSize = True
        Me.chkSelf_Login.Text = "Login"
        Me.chkSelf_Login.AutoSize = True
        Me.chkRSV_PasReservSelf.Text = "Pas Reserv Self"
        Me.chkRSV_PasReservSelf.AutoSize = True
        Me.cmdSelfFileAttente_AutreRepas.Text = "File Attente Autre Repas"
        Me.cmdSelfInhibePlage_AutreRepas.Text = "Inhibe Plage Autre Repas"
        Me.txtGen_CheminURL.Width = 160
        Me.txtGen_IpLocal.Width = 160
        Me.txtGen_PortLocal.Width = 160
        Me.txtGen_IpReseau.Width = 160
        Me.txtGen_PortReseau.Width = 160
        Me.optGen_CheminUSB.Text = "Fichier navette (USB)"
        Me.optGen_CheminUSB.AutoSize = True
        Me.optGen_CheminURL.Text = "Fichier navette (URL)"
        Me.optGen_CheminURL.AutoSize = True
        Me.optGen_CheminLocal.Text = "Ce PC est le serveur (base locale)"
        Me.optGen_CheminLocal.AutoSize = True
        Me.optGen_CheminReseau.Text = "La base de données se trouve sur un serveur"
        Me.optGen_CheminReseau.AutoSize = True
        Me.cboSelf_DureeOuverture.Width = 160
        Me.cboACC_DureeOuverture.Width = 160
        Me.numSelf_PortComAfficheur.Width = 160
        Me.chkSelf_ActiverAfficheur.Text = "Activer Afficheur"
        Me.chkSelf_ActiverAfficheur.AutoSize = True
        Me.chkPic_EteindrePic.Text = "Eteindre Pic"
        Me.chkPic_EteindrePic.AutoSize = True
        Me.numPic_FiltragePassage.Width = 160
        Me.lblLastDetect.Text = "Last Detect"
        Me.lblLastDetect.AutoSize = True
        Me.cboSelf_BioSvgFrequence.Width = 160
        Me.txtSelf_BioSvgRepertoire.Width = 160
        Me.cmdSelf_Biometrie_Refresh.Text = "Biometrie Refresh"
        Me.chkSelf_BioPropagerMains.Text = "Bio Propager Mains"
        Me.chkSelf_BioPropagerMains.AutoSize = True
        Me.cboGenFormatCarte2.Width = 160
        Me.cboKSK_ReservTicket.Width = 160
        Me.pnlKSK_RS232.AutoSize = True
        Me.pnlKSK_RS232.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlKSK_RS232.MinimumSize = New System.Drawing.Size(200, 40)
        Me.chkKSK_Rs232Hybride.Text = "Rs 232Hybride"
        Me.chkKSK_Rs232Hybride.AutoSize = True
        Me.lblGen_InfoCodage.Text = "Info Codage"
        Me.lblGen_InfoCodage.AutoSize = True
        Me.txtKSK_HeureLimiteJPlus1.Width = 160
        Me.lblKSK_AplonWarningPasServeur.Text = "Aplon Warning Pas Serveur"
        Me.lblKSK_AplonWarningPasServeur.AutoSize = True
        Me.pnlKSK_AplonConfigServeur.AutoSize = True
        Me.pnlKSK_AplonConfigServeur.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlKSK_AplonConfigServeur.MinimumSize = New System.Drawing.Size(200, 40)
        Me.chkACC_UseOuverturePermanente.Text = "Use Ouverture Permanente"
        Me.chkACC_UseOuverturePermanente.AutoSize = True
        Me.chkKSK_RestrictInternet.Text = "Restrict Internet"
        Me.chkKSK_RestrictInternet.AutoSize = True
        Me.cboKSK_MonnayeurType.Width = 160
        Me.cmdKSK_AppliCompteRaffraichir.Text = "Appli Compte Raffraichir"
        Me.chkSelf_NePasAfficherPhoto.Text = "Ne Pas Afficher Photo"
        Me.chkSelf_NePasAfficherPhoto.AutoSize = True
        Me.chkCFT_NePasAfficherPhoto.Text = "Ne Pas Afficher Photo"
        Me.chkCFT_NePasAfficherPhoto.AutoSize = True
        Me.cboKSK_PortComCB.Width = 160
        Me.cboPortComDetect.Width = 160
        Me.cboCFT_PortComAfficheur.Width = 160
        Me.chkKSK_CB.Text = "CB"
        Me.chkKSK_CB.AutoSize = True
        Me.cboKSK_MonnayeurFonctionnement.Width = 160
        Me.lblKSK_RSDepil.Text = "RSDepil"
        Me.lblKSK_RSDepil.AutoSize = True
        Me.cmdKSK_DetectRSDepil.Text = "Detect RSDepil"
        Me.chkKSK_CarteOublieTemporaireRAZ.Text = "Carte Oublie Temporaire RAZ"
        Me.chkKSK_CarteOublieTemporaireRAZ.AutoSize = True
        Me.chkKSK_WebTjrsAccessible.Text = "Web Tjrs Accessible"
        Me.chkKSK_WebTjrsAccessible.AutoSize = True
        Me.chkKSK_EtatTG2460.Text = "Etat TG2460"
        Me.chkKSK_EtatTG2460.AutoSize = True
        Me.grpSelf_ModePointage.Text = "Mode Pointage"
        Me.grpSelf_ModePointage.AutoSize = True
        Me.grpSelf_ModePointage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpSelf_ModePointage.MinimumSize = New System.Drawing.Size(200, 40)
        Me.grpSelf_SuppPassage.Text = "Supp Passage"
        Me.grpSelf_SuppPassage.AutoSize = True
        Me.grpSelf_SuppPassage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpSelf_SuppPassage.MinimumSize = New System.Drawing.Size(200, 40)
        Me.grpKSK_Reservation.Text = "Reservation"
        Me.grpKSK_Reservation.AutoSize = True
        Me.grpKSK_Reservation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_Reservation.MinimumSize = New System.Drawing.Size(200, 40)
        Me.grpKSK_Presence.Text = "Presence"
        Me.grpKSK_Presence.AutoSize = True
        Me.grpKSK_Presence.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_Presence.MinimumSize = New System.Drawing.Size(200, 40)
        Me.grpKSK_CartePerdue.Text = "Carte Perdue"
        Me.grpKSK_CartePerdue.AutoSize = True
        Me.grpKSK_CartePerdue.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_CartePerdue.MinimumSize = New System.Drawing.Size(200, 40)
        Me.grpKSK_CJ.Text = "CJ"
        Me.grpKSK_CJ.AutoSize = True
        Me.grpKSK_CJ.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_CJ.MinimumSize = New System.Drawing.Size(200, 40)
        Me.grpKSK_Monnayeur.Text = "Monnayeur"
        Me.grpKSK_Monnayeur.AutoSize = True
        Me.grpKSK_Monnayeur.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_Monnayeur.MinimumSize = New System.Drawing.Size(200, 40)
        Me.grpKSK_MonnayeurMinMax.Text = "Monnayeur Min Max"
        Me.grpKSK_MonnayeurMinMax.AutoSize = True
        Me.grpKSK_MonnayeurMinMax.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_MonnayeurMinMax.MinimumSize = New System.Drawing.Size(200, 40)
        Me.grpKSK_CarteOublie.Text = "Carte Oublie"
        Me.grpKSK_CarteOublie.AutoSize = True
        Me.grpKSK_CarteOublie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpKSK_CarteOublie.MinimumSize = New System.Drawing.Size(200, 40)
        Me.tabEVROTEC.Dock = System.Windows.Forms.DockStyle.Fill
        Dim tabtabEVROTECGeneral As New Infragistics.Win.UltraWinTabControl.UltraTab("General", "Général")
        tabtabEVROTECGeneral.TabPage = Me.UltraTabPageControl1
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECGeneral)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl1)
        Dim flwtabEVROTECGeneral As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl1.Controls.Add(flwtabEVROTECGeneral)
        flwtabEVROTECGeneral.Controls.Add(Me.cboGen_Prog)
        flwtabEVROTECGeneral.Controls.Add(Me.lblProg)
        flwtabEVROTECGeneral.Controls.Add(Me.cmdSaveExit)
        flwtabEVROTECGeneral.Controls.Add(Me.grpCheminLocal)
        Dim flw_grpCheminLocal As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpCheminLocal.Controls.Add(flw_grpCheminLocal)
        flw_grpCheminLocal.Controls.Add(Me.optGen_CheminLocalement)
        flw_grpCheminLocal.Controls.Add(Me.txtGen_IpLocal)
        flw_grpCheminLocal.Controls.Add(Me.txtGen_PortLocal)
        flwtabEVROTECGeneral.Controls.Add(Me.grpCheminReseau)
        Dim flw_grpCheminReseau As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpCheminReseau.Controls.Add(flw_grpCheminReseau)
        flw_grpCheminReseau.Controls.Add(Me.cmdTestConnexion)
        flw_grpCheminReseau.Controls.Add(Me.txtGen_CheminReseau)
        flw_grpCheminReseau.Controls.Add(Me.txtGen_IpReseau)
        flw_grpCheminReseau.Controls.Add(Me.txtGen_PortReseau)
        flwtabEVROTECGeneral.Controls.Add(Me.Label39)
        flwtabEVROTECGeneral.Controls.Add(Me.cmdFermer)
        flwtabEVROTECGeneral.Controls.Add(Me.cmdSave)
        flwtabEVROTECGeneral.Controls.Add(Me.optGen_ModeSynchro)
        flwtabEVROTECGeneral.Controls.Add(Me.grpGen_Synchro)
        Dim flw_grpGen_Synchro As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpGen_Synchro.Controls.Add(flw_grpGen_Synchro)
        flw_grpGen_Synchro.Controls.Add(Me.numGen_PeriodeRefresh)
        flw_grpGen_Synchro.Controls.Add(Me.txtGen_NotRefreshTo1)
        flw_grpGen_Synchro.Controls.Add(Me.txtGen_NotRefreshFrom2)
        flw_grpGen_Synchro.Controls.Add(Me.txtGen_NotRefreshFrom1)
        flw_grpGen_Synchro.Controls.Add(Me.txtGen_NotRefreshTo2)
        flw_grpGen_Synchro.Controls.Add(Me.chkGen_NoSynchroRepas)
        flwtabEVROTECGeneral.Controls.Add(Me.cmdSaveAs)
        flwtabEVROTECGeneral.Controls.Add(Me.cmdLoadConfigEVROTEC)
        flwtabEVROTECGeneral.Controls.Add(Me.txtGen_CheminUSB)
        flwtabEVROTECGeneral.Controls.Add(Me.txtGen_CheminURL)
        flwtabEVROTECGeneral.Controls.Add(Me.optGen_CheminUSB)
        flwtabEVROTECGeneral.Controls.Add(Me.optGen_CheminURL)
        flwtabEVROTECGeneral.Controls.Add(Me.optGen_CheminLocal)
        flwtabEVROTECGeneral.Controls.Add(Me.optGen_CheminReseau)
        flwtabEVROTECGeneral.Controls.Add(Me.cboGenFormatCarte2)
        flwtabEVROTECGeneral.Controls.Add(Me.lblGen_InfoCodage)
        Dim tabtabEVROTECPic As New Infragistics.Win.UltraWinTabControl.UltraTab("Pic", "PIC")
        tabtabEVROTECPic.TabPage = Me.UltraTabPageControl2
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECPic)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl2)
        Dim flwtabEVROTECPic As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl2.Controls.Add(flwtabEVROTECPic)
        flwtabEVROTECPic.Controls.Add(Me.chkPic_TraceLectureCarte)
        flwtabEVROTECPic.Controls.Add(Me.pnlDetection)
        Dim flw_pnlDetection As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.pnlDetection.Controls.Add(flw_pnlDetection)
        flw_pnlDetection.Controls.Add(Me.cmdFermerMessage)
        flw_pnlDetection.Controls.Add(Me.lblLastDetect)
        flwtabEVROTECPic.Controls.Add(Me.cmdPic_Detecter)
        flwtabEVROTECPic.Controls.Add(Me.cmdPic_SuppGridPic)
        flwtabEVROTECPic.Controls.Add(Me.cmdPic_SuppInconnue)
        flwtabEVROTECPic.Controls.Add(Me.cmdPic_RestaurConfig)
        flwtabEVROTECPic.Controls.Add(Me.GridPic)
        flwtabEVROTECPic.Controls.Add(Me.pnlCOMSelf)
        Dim flw_pnlCOMSelf As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.pnlCOMSelf.Controls.Add(flw_pnlCOMSelf)
        flw_pnlCOMSelf.Controls.Add(Me.cboPortComSelf)
        flwtabEVROTECPic.Controls.Add(Me.lblPIC_Warning)
        flwtabEVROTECPic.Controls.Add(Me.pnlCOMCafet)
        Dim flw_pnlCOMCafet As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.pnlCOMCafet.Controls.Add(flw_pnlCOMCafet)
        flw_pnlCOMCafet.Controls.Add(Me.cboPortComCafet)
        flwtabEVROTECPic.Controls.Add(Me.pnlCOMCentrale)
        Dim flw_pnlCOMCentrale As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.pnlCOMCentrale.Controls.Add(flw_pnlCOMCentrale)
        flw_pnlCOMCentrale.Controls.Add(Me.cboPortComCentrale)
        flwtabEVROTECPic.Controls.Add(Me.pnlCOMKiosk)
        Dim flw_pnlCOMKiosk As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.pnlCOMKiosk.Controls.Add(flw_pnlCOMKiosk)
        flw_pnlCOMKiosk.Controls.Add(Me.cboPortComKiosk)
        flwtabEVROTECPic.Controls.Add(Me.cboPortComCafetBis)
        flwtabEVROTECPic.Controls.Add(Me.cboPortComSelfBis)
        flwtabEVROTECPic.Controls.Add(Me.chkPic_EteindrePic)
        flwtabEVROTECPic.Controls.Add(Me.numPic_FiltragePassage)
        flwtabEVROTECPic.Controls.Add(Me.imgPIC)
        flwtabEVROTECPic.Controls.Add(Me.cboPortComDetect)
        Dim tabtabEVROTECSelf As New Infragistics.Win.UltraWinTabControl.UltraTab("Self", "Self")
        tabtabEVROTECSelf.TabPage = Me.UltraTabPageControl3
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECSelf)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl3)
        Dim flwtabEVROTECSelf As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl3.Controls.Add(flwtabEVROTECSelf)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_SysTray)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_SansLecteur)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_VerifOpposition)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_VerifSolde)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_VerifQuota)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_LecteurRS232)
        flwtabEVROTECSelf.Controls.Add(Me.txtSelf_PwdClavier)
        flwtabEVROTECSelf.Controls.Add(Me.impSelf_Model)
        flwtabEVROTECSelf.Controls.Add(Me.buzSelf_Duree)
        flwtabEVROTECSelf.Controls.Add(Me.affSelf_Config)
        flwtabEVROTECSelf.Controls.Add(Me.numSelf_VeillePC)
        flwtabEVROTECSelf.Controls.Add(Me.numSelf_B1)
        flwtabEVROTECSelf.Controls.Add(Me.numSelf_B2)
        flwtabEVROTECSelf.Controls.Add(Me.lblSelf_B0)
        flwtabEVROTECSelf.Controls.Add(Me.lblSelf_B2)
        flwtabEVROTECSelf.Controls.Add(Me.lblSelf_B1)
        flwtabEVROTECSelf.Controls.Add(Me.cboSelf_AfficheSolde)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_AutoArret)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_AutoStart)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_TicketInconnu)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_ClavierVisuel)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_SemiTempsReel)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_NoSoldeAfficheur)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_AvantPlan)
        flwtabEVROTECSelf.Controls.Add(Me.numSelf_VerrouClavierAuto)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_AutoriseSurEncaisEttenteELV)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_AutoriseSurEncaisEttenteCOM)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_TraceTempsTraitement)
        flwtabEVROTECSelf.Controls.Add(Me.cboSelf_PortComImprimante)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_AfficheMessagePerso)
        flwtabEVROTECSelf.Controls.Add(Me.txtSelf_BorneRS232)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_TicketElvArg)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_TicketCJ)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_TicketCom)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_TicketElvFor)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_VerrouClavierDemarrage)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_AnnivElv)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_CachePrenomCom)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_SoucheElvArg)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_SoucheCJ)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_SoucheCom)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_SoucheElvFor)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_AfficheMotifOpp)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_TicketStg)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_SoucheStg)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_Login)
        flwtabEVROTECSelf.Controls.Add(Me.cboSelf_DureeOuverture)
        flwtabEVROTECSelf.Controls.Add(Me.numSelf_PortComAfficheur)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_ActiverAfficheur)
        flwtabEVROTECSelf.Controls.Add(Me.chkSelf_NePasAfficherPhoto)
        flwtabEVROTECSelf.Controls.Add(Me.grpSelf_ModePointage)
        Dim flw_grpSelf_ModePointage As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpSelf_ModePointage.Controls.Add(flw_grpSelf_ModePointage)
        flw_grpSelf_ModePointage.Controls.Add(Me.chkSelf_ModePointage)
        flw_grpSelf_ModePointage.Controls.Add(Me.chkSelf_ModePointageMultiPassage)
        flwtabEVROTECSelf.Controls.Add(Me.grpSelf_SuppPassage)
        Dim flw_grpSelf_SuppPassage As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpSelf_SuppPassage.Controls.Add(flw_grpSelf_SuppPassage)
        flw_grpSelf_SuppPassage.Controls.Add(Me.chkSelf_SuppPassageBorne)
        Dim tabtabEVROTECSelfAvance As New Infragistics.Win.UltraWinTabControl.UltraTab("SelfAvance", "Self avancé")
        tabtabEVROTECSelfAvance.TabPage = Me.UltraTabPageControl4
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECSelfAvance)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl4)
        Dim flwtabEVROTECSelfAvance As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl4.Controls.Add(flwtabEVROTECSelfAvance)
        flwtabEVROTECSelfAvance.Controls.Add(Me.tabSelfAvance)
        Me.tabSelfAvance.Size = New System.Drawing.Size(880, 500)
        Dim tabtabEVROTECCafeteria As New Infragistics.Win.UltraWinTabControl.UltraTab("Cafeteria", "Cafétéria")
        tabtabEVROTECCafeteria.TabPage = Me.UltraTabPageControl5
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECCafeteria)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl5)
        Dim flwtabEVROTECCafeteria As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl5.Controls.Add(flwtabEVROTECCafeteria)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_DelPassageSelf)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_AfficherEnPoints)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_AutoStart)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_ActiverAfficheur)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_CachePrenomCom)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_SansLecteur)
        flwtabEVROTECCafeteria.Controls.Add(Me.impCFT_Model)
        flwtabEVROTECCafeteria.Controls.Add(Me.buzCFT_Duree)
        flwtabEVROTECCafeteria.Controls.Add(Me.affCFT_Config)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_TicketDouble)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_TicketPourForfait)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_TicketAuto)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_ActiverTiroir)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_OpenAutoTiroir)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_AfficheMotifOpp)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_Login)
        flwtabEVROTECCafeteria.Controls.Add(Me.optCFT_Mode)
        flwtabEVROTECCafeteria.Controls.Add(Me.cboCFT_PortComImprimante)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_ClavierVisuel)
        flwtabEVROTECCafeteria.Controls.Add(Me.txtCFT_PwdClavier)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_TicketInconnu)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_PtStdSelf)
        flwtabEVROTECCafeteria.Controls.Add(Me.pnlCFT_PtStdSelf)
        Dim flw_pnlCFT_PtStdSelf As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.pnlCFT_PtStdSelf.Controls.Add(flw_pnlCFT_PtStdSelf)
        flw_pnlCFT_PtStdSelf.Controls.Add(Me.spnCFT_PtStdSelfBorne)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_LecteurRS232)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_UseF3)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_AfficheMessagePerso)
        flwtabEVROTECCafeteria.Controls.Add(Me.txtCFT_BorneRS232)
        flwtabEVROTECCafeteria.Controls.Add(Me.chkCFT_NePasAfficherPhoto)
        flwtabEVROTECCafeteria.Controls.Add(Me.cboCFT_PortComAfficheur)
        Dim tabtabEVROTECReservation As New Infragistics.Win.UltraWinTabControl.UltraTab("Reservation", "Réservation")
        tabtabEVROTECReservation.TabPage = Me.UltraTabPageControl6
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECReservation)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl6)
        Dim flwtabEVROTECReservation As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl6.Controls.Add(flwtabEVROTECReservation)
        flwtabEVROTECReservation.Controls.Add(Me.cboRSV_AfficheSolde)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_TicketElvArg)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_TicketCJ)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_TicketStag)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_TicketCom)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_TicketElvFor)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_SoucheElvArg)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_SoucheCJ)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_SoucheStag)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_SoucheCom)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_SoucheElvFor)
        flwtabEVROTECReservation.Controls.Add(Me.impRSV_Model)
        flwtabEVROTECReservation.Controls.Add(Me.buzRSV_Duree)
        flwtabEVROTECReservation.Controls.Add(Me.affRSV_Config)
        flwtabEVROTECReservation.Controls.Add(Me.chkRSV_PasReservSelf)
        Dim tabtabEVROTECRetard As New Infragistics.Win.UltraWinTabControl.UltraTab("Retard", "Retard")
        tabtabEVROTECRetard.TabPage = Me.UltraTabPageControl7
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECRetard)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl7)
        Dim flwtabEVROTECRetard As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl7.Controls.Add(flwtabEVROTECRetard)
        flwtabEVROTECRetard.Controls.Add(Me.chkRTD_TicketProf)
        flwtabEVROTECRetard.Controls.Add(Me.impRTD_Model)
        flwtabEVROTECRetard.Controls.Add(Me.buzRTD_Duree)
        flwtabEVROTECRetard.Controls.Add(Me.affRTD_Config)
        flwtabEVROTECRetard.Controls.Add(Me.chkRTD_TicketEleve)
        flwtabEVROTECRetard.Controls.Add(Me.chkRTD_TicketCommensaux)
        Dim tabtabEVROTECAcces As New Infragistics.Win.UltraWinTabControl.UltraTab("Acces", "Accès")
        tabtabEVROTECAcces.TabPage = Me.UltraTabPageControl8
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECAcces)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl8)
        Dim flwtabEVROTECAcces As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl8.Controls.Add(flwtabEVROTECAcces)
        flwtabEVROTECAcces.Controls.Add(Me.impACC_Model)
        flwtabEVROTECAcces.Controls.Add(Me.buzACC_Duree)
        flwtabEVROTECAcces.Controls.Add(Me.affACC_Config)
        flwtabEVROTECAcces.Controls.Add(Me.chkACC_UseRelaisRC3)
        flwtabEVROTECAcces.Controls.Add(Me.numACC_PassBack)
        flwtabEVROTECAcces.Controls.Add(Me.chkACC_AfficheMessagePerso)
        flwtabEVROTECAcces.Controls.Add(Me.cboACC_DureeOuverture)
        flwtabEVROTECAcces.Controls.Add(Me.chkACC_UseOuverturePermanente)
        Dim tabtabEVROTECPhotocopie As New Infragistics.Win.UltraWinTabControl.UltraTab("Photocopie", "Photocopie")
        tabtabEVROTECPhotocopie.TabPage = Me.UltraTabPageControl9
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECPhotocopie)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl9)
        Dim flwtabEVROTECPhotocopie As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl9.Controls.Add(flwtabEVROTECPhotocopie)
        flwtabEVROTECPhotocopie.Controls.Add(Me.buzCPY_Duree)
        flwtabEVROTECPhotocopie.Controls.Add(Me.affCPY_Config)
        flwtabEVROTECPhotocopie.Controls.Add(Me.impCPY_Model)
        flwtabEVROTECPhotocopie.Controls.Add(Me.cboCPY_AfficheSolde)
        flwtabEVROTECPhotocopie.Controls.Add(Me.grpCPYConvertirImpulsionsEnA4)
        Dim flw_grpCPYConvertirImpulsionsEnA4 As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpCPYConvertirImpulsionsEnA4.Controls.Add(flw_grpCPYConvertirImpulsionsEnA4)
        flw_grpCPYConvertirImpulsionsEnA4.Controls.Add(Me.numCPYNbImpulsionsA4PourA3_Couleur)
        flw_grpCPYConvertirImpulsionsEnA4.Controls.Add(Me.numCPYNbImpulsionsA4PourA4_Couleur)
        flw_grpCPYConvertirImpulsionsEnA4.Controls.Add(Me.numCPYNbImpulsionsA4PourA3)
        flw_grpCPYConvertirImpulsionsEnA4.Controls.Add(Me.chkCPYConvertirImpulsionsEnA4)
        Dim tabtabEVROTECConsultation As New Infragistics.Win.UltraWinTabControl.UltraTab("Consultation", "Consultation")
        tabtabEVROTECConsultation.TabPage = Me.UltraTabPageControl10
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECConsultation)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl10)
        Dim flwtabEVROTECConsultation As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl10.Controls.Add(flwtabEVROTECConsultation)
        flwtabEVROTECConsultation.Controls.Add(Me.affConsult_Config)
        flwtabEVROTECConsultation.Controls.Add(Me.cboConsult_AfficheSolde)
        flwtabEVROTECConsultation.Controls.Add(Me.buzConsult_Duree)
        flwtabEVROTECConsultation.Controls.Add(Me.impConsult_Model)
        flwtabEVROTECConsultation.Controls.Add(Me.chkKSK_Consultation)
        flwtabEVROTECConsultation.Controls.Add(Me.chkKSK_ConsultationImprimer)
        Dim tabtabEVROTECKiosk As New Infragistics.Win.UltraWinTabControl.UltraTab("Kiosk", "Kiosk")
        tabtabEVROTECKiosk.TabPage = Me.UltraTabPageControl11
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECKiosk)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl11)
        Dim flwtabEVROTECKiosk As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl11.Controls.Add(flwtabEVROTECKiosk)
        flwtabEVROTECKiosk.Controls.Add(Me.tabKiosk)
        Me.tabKiosk.Size = New System.Drawing.Size(880, 500)
        Dim tabtabEVROTECComplement As New Infragistics.Win.UltraWinTabControl.UltraTab("Complement", "Complément")
        tabtabEVROTECComplement.TabPage = Me.UltraTabPageControl12
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECComplement)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl12)
        Dim flwtabEVROTECComplement As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl12.Controls.Add(flwtabEVROTECComplement)
        flwtabEVROTECComplement.Controls.Add(Me.cmdCPTTesterVeille)
        flwtabEVROTECComplement.Controls.Add(Me.cmdCPTConfigurerVeille)
        flwtabEVROTECComplement.Controls.Add(Me.chkCPTVeilleTS)
        Dim tabtabEVROTECEVROTECSimple As New Infragistics.Win.UltraWinTabControl.UltraTab("EVROTECSimple", "Configuration simplifiée")
        tabtabEVROTECEVROTECSimple.TabPage = Me.UltraTabPageControl13
        Me.tabEVROTEC.Tabs.Add(tabtabEVROTECEVROTECSimple)
        Me.tabEVROTEC.Controls.Add(Me.UltraTabPageControl13)
        Dim flwtabEVROTECEVROTECSimple As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl13.Controls.Add(flwtabEVROTECEVROTECSimple)
        Me.UltraTabPageControl13.Controls.Add(Me.pnlEvrotecSimple)
        Me.tabSelfAvance.Dock = System.Windows.Forms.DockStyle.None
        Me.tabSelfAvance.Dock = System.Windows.Forms.DockStyle.Fill
        Dim tabtabSelfAvanceForcage As New Infragistics.Win.UltraWinTabControl.UltraTab("Forcage", "Forçage")
        tabtabSelfAvanceForcage.TabPage = Me.UltraTabPageControl14
        Me.tabSelfAvance.Tabs.Add(tabtabSelfAvanceForcage)
        Me.tabSelfAvance.Controls.Add(Me.UltraTabPageControl14)
        Dim flwtabSelfAvanceForcage As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl14.Controls.Add(flwtabSelfAvanceForcage)
        flwtabSelfAvanceForcage.Controls.Add(Me.numSelf_BornePreControl)
        flwtabSelfAvanceForcage.Controls.Add(Me.numSelf_BorneRemplacement)
        flwtabSelfAvanceForcage.Controls.Add(Me.txtSelf_BorneForcage)
        flwtabSelfAvanceForcage.Controls.Add(Me.lblTitreSelf_Forcage)
        flwtabSelfAvanceForcage.Controls.Add(Me.chkSelf_IgnoreAutreAnomalie)
        flwtabSelfAvanceForcage.Controls.Add(Me.optSelf_Forcage)
        flwtabSelfAvanceForcage.Controls.Add(Me.numSelf_BorneCarteOublie)
        flwtabSelfAvanceForcage.Controls.Add(Me.chkSelf_IgnoreAnomalieRemote)
        flwtabSelfAvanceForcage.Controls.Add(Me.txtSeuilPreControle)
        Dim tabtabSelfAvanceSimulationBorne As New Infragistics.Win.UltraWinTabControl.UltraTab("SimulationBorne", "Simulation de bornes")
        tabtabSelfAvanceSimulationBorne.TabPage = Me.UltraTabPageControl15
        Me.tabSelfAvance.Tabs.Add(tabtabSelfAvanceSimulationBorne)
        Me.tabSelfAvance.Controls.Add(Me.UltraTabPageControl15)
        Dim flwtabSelfAvanceSimulationBorne As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl15.Controls.Add(flwtabSelfAvanceSimulationBorne)
        flwtabSelfAvanceSimulationBorne.Controls.Add(Me.grdSelf_SimulationBorne)
        flwtabSelfAvanceSimulationBorne.Controls.Add(Me.cmdSelf_SimulationBorne_Refresh)
        flwtabSelfAvanceSimulationBorne.Controls.Add(Me.lblSelf_SimulationBorneIP)
        flwtabSelfAvanceSimulationBorne.Controls.Add(Me.numSelf_NbBornesSimulables)
        Dim tabtabSelfAvanceBiometrie As New Infragistics.Win.UltraWinTabControl.UltraTab("Biometrie", "Biométrie")
        tabtabSelfAvanceBiometrie.TabPage = Me.tabPageSelfBiometrie
        Me.tabSelfAvance.Tabs.Add(tabtabSelfAvanceBiometrie)
        Me.tabSelfAvance.Controls.Add(Me.tabPageSelfBiometrie)
        Dim flwtabSelfAvanceBiometrie As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.tabPageSelfBiometrie.Controls.Add(flwtabSelfAvanceBiometrie)
        flwtabSelfAvanceBiometrie.Controls.Add(Me.chkSelf_BioAdapterSeuil)
        flwtabSelfAvanceBiometrie.Controls.Add(Me.grpSelf_BioAdapterSeuil)
        Dim flw_grpSelf_BioAdapterSeuil As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpSelf_BioAdapterSeuil.Controls.Add(flw_grpSelf_BioAdapterSeuil)
        flw_grpSelf_BioAdapterSeuil.Controls.Add(Me.numSelf_BioAdapterSeuilSeuilClassique)
        flw_grpSelf_BioAdapterSeuil.Controls.Add(Me.numSelf_BioAdapterSeuilSeuilModifie)
        flw_grpSelf_BioAdapterSeuil.Controls.Add(Me.numSelf_BioAdapterSeuilNbJoursAvecSeuilModifie)
        flw_grpSelf_BioAdapterSeuil.Controls.Add(Me.numSelf_BioAdapterSeuilNbJoursSansPassage)
        flwtabSelfAvanceBiometrie.Controls.Add(Me.chkSelf_BioSvg)
        flwtabSelfAvanceBiometrie.Controls.Add(Me.grpSelf_BioSvg)
        Dim flw_grpSelf_BioSvg As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpSelf_BioSvg.Controls.Add(flw_grpSelf_BioSvg)
        flw_grpSelf_BioSvg.Controls.Add(Me.cboSelf_BioSvgFrequence)
        flw_grpSelf_BioSvg.Controls.Add(Me.txtSelf_BioSvgRepertoire)
        flwtabSelfAvanceBiometrie.Controls.Add(Me.cmdSelf_Biometrie_Refresh)
        flwtabSelfAvanceBiometrie.Controls.Add(Me.lstSelf_AdrBio)
        flwtabSelfAvanceBiometrie.Controls.Add(Me.chkSelf_BioPropagerMains)
        Dim tabtabSelfAvanceFileAttente As New Infragistics.Win.UltraWinTabControl.UltraTab("FileAttente", "File d'attente")
        tabtabSelfAvanceFileAttente.TabPage = Me.UltraTabPageControl16
        Me.tabSelfAvance.Tabs.Add(tabtabSelfAvanceFileAttente)
        Me.tabSelfAvance.Controls.Add(Me.UltraTabPageControl16)
        Dim flwtabSelfAvanceFileAttente As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl16.Controls.Add(flwtabSelfAvanceFileAttente)
        flwtabSelfAvanceFileAttente.Controls.Add(Me.cmdSelfFileAttente_AutreRepas)
        flwtabSelfAvanceFileAttente.Controls.Add(Me.grdSelf_FileAttente)
        flwtabSelfAvanceFileAttente.Controls.Add(Me.cmdSelfInhibePlage_AutreRepas)
        flwtabSelfAvanceFileAttente.Controls.Add(Me.grdSelf_InhibePlage)
        Me.tabKiosk.Dock = System.Windows.Forms.DockStyle.None
        Me.tabKiosk.Dock = System.Windows.Forms.DockStyle.Fill
        Dim tabtabKioskGeneral As New Infragistics.Win.UltraWinTabControl.UltraTab("General", "Général")
        tabtabKioskGeneral.TabPage = Me.UltraTabPageControl17
        Me.tabKiosk.Tabs.Add(tabtabKioskGeneral)
        Me.tabKiosk.Controls.Add(Me.UltraTabPageControl17)
        Dim flwtabKioskGeneral As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl17.Controls.Add(flwtabKioskGeneral)
        flwtabKioskGeneral.Controls.Add(Me.lstKSK_Etab)
        flwtabKioskGeneral.Controls.Add(Me.txtKSKCheminReseau)
        flwtabKioskGeneral.Controls.Add(Me.chkKSK_Menu)
        flwtabKioskGeneral.Controls.Add(Me.impKSK_Model)
        flwtabKioskGeneral.Controls.Add(Me.numKSK_DelaiTimeOut)
        flwtabKioskGeneral.Controls.Add(Me.cmdKSK_Raffraichir)
        flwtabKioskGeneral.Controls.Add(Me.lblKSK_EtabIP)
        flwtabKioskGeneral.Controls.Add(Me.chkKSK_IdentificationViaPwd)
        flwtabKioskGeneral.Controls.Add(Me.cboKSK_PortComImprimante)
        flwtabKioskGeneral.Controls.Add(Me.numKSK_CarteMaintenance)
        flwtabKioskGeneral.Controls.Add(Me.cboKSK_ModelKiosk)
        flwtabKioskGeneral.Controls.Add(Me.txtKSKLogoPub)
        flwtabKioskGeneral.Controls.Add(Me.chkKSK_Photo)
        flwtabKioskGeneral.Controls.Add(Me.chkKSK_LecteurRS232)
        flwtabKioskGeneral.Controls.Add(Me.chkKSK_ModifPwd)
        flwtabKioskGeneral.Controls.Add(Me.imgKiosk)
        flwtabKioskGeneral.Controls.Add(Me.chkKSK_AfficheMessagePerso)
        flwtabKioskGeneral.Controls.Add(Me.numKSK_CarteCaisse)
        flwtabKioskGeneral.Controls.Add(Me.chkKSK_ModeAPLON)
        flwtabKioskGeneral.Controls.Add(Me.pnlKSK_RS232)
        Dim flw_pnlKSK_RS232 As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.pnlKSK_RS232.Controls.Add(flw_pnlKSK_RS232)
        flw_pnlKSK_RS232.Controls.Add(Me.txtKSK_Borne)
        flw_pnlKSK_RS232.Controls.Add(Me.cboPortComKioskBis)
        flw_pnlKSK_RS232.Controls.Add(Me.chkKSK_Rs232Hybride)
        flwtabKioskGeneral.Controls.Add(Me.lstKSK_AppliCompte)
        flwtabKioskGeneral.Controls.Add(Me.cmdKSK_AppliCompteRaffraichir)
        flwtabKioskGeneral.Controls.Add(Me.chkKSK_EtatTG2460)
        flwtabKioskGeneral.Controls.Add(Me.grpKSK_Reservation)
        Dim flw_grpKSK_Reservation As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_Reservation.Controls.Add(flw_grpKSK_Reservation)
        flw_grpKSK_Reservation.Controls.Add(Me.cboKSK_ReservStg)
        flw_grpKSK_Reservation.Controls.Add(Me.cboKSK_ReservCom)
        flw_grpKSK_Reservation.Controls.Add(Me.cboKSK_ReservElv)
        flw_grpKSK_Reservation.Controls.Add(Me.chkKSK_Reservation)
        flw_grpKSK_Reservation.Controls.Add(Me.numKSK_BorneReserv)
        flw_grpKSK_Reservation.Controls.Add(Me.numKSK_SemainesReserv)
        flw_grpKSK_Reservation.Controls.Add(Me.numKSK_BloqueReserv)
        flw_grpKSK_Reservation.Controls.Add(Me.chkKSK_ReservFlash)
        flw_grpKSK_Reservation.Controls.Add(Me.txtKSK_FlashFin)
        flw_grpKSK_Reservation.Controls.Add(Me.txtKSK_FlashDebut)
        flw_grpKSK_Reservation.Controls.Add(Me.cboKSK_ReservTicket)
        flw_grpKSK_Reservation.Controls.Add(Me.txtKSK_HeureLimiteJPlus1)
        flwtabKioskGeneral.Controls.Add(Me.grpKSK_Presence)
        Dim flw_grpKSK_Presence As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_Presence.Controls.Add(flw_grpKSK_Presence)
        flw_grpKSK_Presence.Controls.Add(Me.numKSK_PresenceSortie)
        flw_grpKSK_Presence.Controls.Add(Me.numKSK_PresenceEntree)
        flw_grpKSK_Presence.Controls.Add(Me.chkKSK_Presence)
        flw_grpKSK_Presence.Controls.Add(Me.chkKSK_PresenceAccesDirect)
        flwtabKioskGeneral.Controls.Add(Me.grpKSK_CartePerdue)
        Dim flw_grpKSK_CartePerdue As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_CartePerdue.Controls.Add(flw_grpKSK_CartePerdue)
        flw_grpKSK_CartePerdue.Controls.Add(Me.chkKSK_CartePerdue)
        flw_grpKSK_CartePerdue.Controls.Add(Me.txtKSK_SendMailTo)
        Dim tabtabKioskForcage As New Infragistics.Win.UltraWinTabControl.UltraTab("Forcage", "Carte oubliée")
        tabtabKioskForcage.TabPage = Me.UltraTabPageControl18
        Me.tabKiosk.Tabs.Add(tabtabKioskForcage)
        Me.tabKiosk.Controls.Add(Me.UltraTabPageControl18)
        Dim flwtabKioskForcage As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl18.Controls.Add(flwtabKioskForcage)
        flwtabKioskForcage.Controls.Add(Me.grpKSK_CarteOublieTemporaire)
        Dim flw_grpKSK_CarteOublieTemporaire As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_CarteOublieTemporaire.Controls.Add(flw_grpKSK_CarteOublieTemporaire)
        flw_grpKSK_CarteOublieTemporaire.Controls.Add(Me.optKSK_CarteOublieTemporaire)
        flw_grpKSK_CarteOublieTemporaire.Controls.Add(Me.chkKSK_CarteOublieTemporaire)
        flw_grpKSK_CarteOublieTemporaire.Controls.Add(Me.chkKSK_CarteOublieTemporaireRAZ)
        flwtabKioskForcage.Controls.Add(Me.grpKSKRetard)
        Dim flw_grpKSKRetard As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSKRetard.Controls.Add(flw_grpKSKRetard)
        flw_grpKSKRetard.Controls.Add(Me.chkKSK_Retard)
        flw_grpKSKRetard.Controls.Add(Me.chkKSK_RetardMotif)
        flw_grpKSKRetard.Controls.Add(Me.chkKSK_RetardMotifObligatoire)
        flwtabKioskForcage.Controls.Add(Me.grpKSK_CJ)
        Dim flw_grpKSK_CJ As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_CJ.Controls.Add(flw_grpKSK_CJ)
        flw_grpKSK_CJ.Controls.Add(Me.numKSK_TarifCJ)
        flw_grpKSK_CJ.Controls.Add(Me.chkKSK_CJ)
        flw_grpKSK_CJ.Controls.Add(Me.optKSK_CJ)
        flw_grpKSK_CJ.Controls.Add(Me.numKSK_LimiteCJ)
        flw_grpKSK_CJ.Controls.Add(Me.lblCJLimite)
        flw_grpKSK_CJ.Controls.Add(Me.chkKSK_CJCB)
        flw_grpKSK_CJ.Controls.Add(Me.chkKSK_CJEspece)
        flwtabKioskForcage.Controls.Add(Me.grpKSK_CarteOublie)
        Dim flw_grpKSK_CarteOublie As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_CarteOublie.Controls.Add(flw_grpKSK_CarteOublie)
        flw_grpKSK_CarteOublie.Controls.Add(Me.chkKSK_CarteOublie)
        flw_grpKSK_CarteOublie.Controls.Add(Me.chkKSK_CarteOublieParrain)
        flw_grpKSK_CarteOublie.Controls.Add(Me.numKSK_LimiteOubli)
        flw_grpKSK_CarteOublie.Controls.Add(Me.chkKSK_CarteOublieMajo)
        Dim tabtabKioskPaiement As New Infragistics.Win.UltraWinTabControl.UltraTab("Paiement", "Paiement")
        tabtabKioskPaiement.TabPage = Me.UltraTabPageControl19
        Me.tabKiosk.Tabs.Add(tabtabKioskPaiement)
        Me.tabKiosk.Controls.Add(Me.UltraTabPageControl19)
        Dim flwtabKioskPaiement As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl19.Controls.Add(flwtabKioskPaiement)
        flwtabKioskPaiement.Controls.Add(Me.grpDepotCheque)
        Dim flw_grpDepotCheque As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpDepotCheque.Controls.Add(flw_grpDepotCheque)
        flw_grpDepotCheque.Controls.Add(Me.chkKSK_DepotCheque)
        flw_grpDepotCheque.Controls.Add(Me.chkKSK_DepotChequeSaisieComplement)
        flw_grpDepotCheque.Controls.Add(Me.chkKSK_OrdrePrelev)
        flw_grpDepotCheque.Controls.Add(Me.chkKSK_DepotChequePrint)
        flw_grpDepotCheque.Controls.Add(Me.chkKSK_NumChqObligatoire)
        flwtabKioskPaiement.Controls.Add(Me.grpKSK_CB)
        Dim flw_grpKSK_CB As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_CB.Controls.Add(flw_grpKSK_CB)
        flw_grpKSK_CB.Controls.Add(Me.cboKSK_ModelCB)
        flw_grpKSK_CB.Controls.Add(Me.chkKSK_GererErrI1)
        flw_grpKSK_CB.Controls.Add(Me.imgCB)
        flw_grpKSK_CB.Controls.Add(Me.cboKSK_PortComCB)
        flw_grpKSK_CB.Controls.Add(Me.imgKSK_infoCB)
        flw_grpKSK_CB.Controls.Add(Me.chkKSK_CB)
        flwtabKioskPaiement.Controls.Add(Me.grpKSK_MaxAutorise)
        Dim flw_grpKSK_MaxAutorise As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_MaxAutorise.Controls.Add(flw_grpKSK_MaxAutorise)
        flw_grpKSK_MaxAutorise.Controls.Add(Me.numKSK_NbMiniRepas)
        flw_grpKSK_MaxAutorise.Controls.Add(Me.txtKSK_CBMaxMontant)
        flw_grpKSK_MaxAutorise.Controls.Add(Me.numKSK_NbMaxRepas)
        flw_grpKSK_MaxAutorise.Controls.Add(Me.optKSK_TypeAutorisation)
        flw_grpKSK_MaxAutorise.Controls.Add(Me.chkKSK_CBMinMaxAutorise)
        flw_grpKSK_MaxAutorise.Controls.Add(Me.lblA2)
        flw_grpKSK_MaxAutorise.Controls.Add(Me.txtKSK_CBMinMontant)
        flw_grpKSK_MaxAutorise.Controls.Add(Me.lblA1)
        flwtabKioskPaiement.Controls.Add(Me.lblKSK_RSDepil)
        flwtabKioskPaiement.Controls.Add(Me.cmdKSK_DetectRSDepil)
        flwtabKioskPaiement.Controls.Add(Me.grpKSK_Monnayeur)
        Dim flw_grpKSK_Monnayeur As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_Monnayeur.Controls.Add(flw_grpKSK_Monnayeur)
        flw_grpKSK_Monnayeur.Controls.Add(Me.chkKSK_Monnayeur)
        flw_grpKSK_Monnayeur.Controls.Add(Me.cboKSK_MonnayeurTypeEncaiss)
        flw_grpKSK_Monnayeur.Controls.Add(Me.cboKSK_MonnayeurType)
        flw_grpKSK_Monnayeur.Controls.Add(Me.cboKSK_MonnayeurFonctionnement)
        flw_grpKSK_Monnayeur.Controls.Add(Me.grpKSK_MonnayeurMinMax)
        Dim flw_grpKSK_MonnayeurMinMax As New System.Windows.Forms.FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 16), .AutoSize = True, .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False}
        Me.grpKSK_MonnayeurMinMax.Controls.Add(flw_grpKSK_MonnayeurMinMax)
        flw_grpKSK_MonnayeurMinMax.Controls.Add(Me.chkKSK_MonnayeurMinMaxAutorise)
        flw_grpKSK_MonnayeurMinMax.Controls.Add(Me.numKSK_MonnayeurNbMiniRepas)
        flw_grpKSK_MonnayeurMinMax.Controls.Add(Me.txtKSK_MonnayeurMinMontant)
        flw_grpKSK_MonnayeurMinMax.Controls.Add(Me.txtKSK_MonnayeurMaxMontant)
        flw_grpKSK_MonnayeurMinMax.Controls.Add(Me.numKSK_MonnayeurNbMaxRepas)
        flw_grpKSK_MonnayeurMinMax.Controls.Add(Me.lblA1Monnayeur)
        flw_grpKSK_MonnayeurMinMax.Controls.Add(Me.lblA2Monnayeur)
        flw_grpKSK_MonnayeurMinMax.Controls.Add(Me.optKSK_MonnayeurTypeAutorisation)
        Dim tabtabKioskInternet As New Infragistics.Win.UltraWinTabControl.UltraTab("Internet", "Internet")
        tabtabKioskInternet.TabPage = Me.UltraTabPageControl20
        Me.tabKiosk.Tabs.Add(tabtabKioskInternet)
        Me.tabKiosk.Controls.Add(Me.UltraTabPageControl20)
        Dim flwtabKioskInternet As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl20.Controls.Add(flwtabKioskInternet)
        flwtabKioskInternet.Controls.Add(Me.txtKSK_UrlSiteInternet2)
        flwtabKioskInternet.Controls.Add(Me.txtKSK_UrlSiteInternet1)
        flwtabKioskInternet.Controls.Add(Me.txtKSK_UrlSiteInternet3)
        flwtabKioskInternet.Controls.Add(Me.txtKSK_NomSiteInternet3)
        flwtabKioskInternet.Controls.Add(Me.txtKSK_NomSiteInternet2)
        flwtabKioskInternet.Controls.Add(Me.txtKSK_NomSiteInternet1)
        flwtabKioskInternet.Controls.Add(Me.chkKSK_RestrictInternet)
        flwtabKioskInternet.Controls.Add(Me.chkKSK_WebTjrsAccessible)
        Dim tabtabKioskAplon As New Infragistics.Win.UltraWinTabControl.UltraTab("Aplon", "APLON")
        tabtabKioskAplon.TabPage = Me.tabPageKSK_Aplon
        Me.tabKiosk.Tabs.Add(tabtabKioskAplon)
        Me.tabKiosk.Controls.Add(Me.tabPageKSK_Aplon)
        Dim flwtabKioskAplon As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.tabPageKSK_Aplon.Controls.Add(flwtabKioskAplon)
        flwtabKioskAplon.Controls.Add(Me.txtKSK_AplonCheminFichierEleves)
        flwtabKioskAplon.Controls.Add(Me.txtKSK_AplonCheminFichierEchangeRetard)
        flwtabKioskAplon.Controls.Add(Me.txtKSK_AplonCheminFichierMotifsRetard)
        flwtabKioskAplon.Controls.Add(Me.numKSK_AplonDelaiSynchro)
        flwtabKioskAplon.Controls.Add(Me.cboKSK_AplonQuotaFrequence)
        flwtabKioskAplon.Controls.Add(Me.numKSK_AplonQuotaNombre)
        flwtabKioskAplon.Controls.Add(Me.txtKSK_AplonCheminFichierRetards)
        flwtabKioskAplon.Controls.Add(Me.chkKSK_AplonCartesLorbeVo)
        flwtabKioskAplon.Controls.Add(Me.lblKSK_AplonWarningPasServeur)
        flwtabKioskAplon.Controls.Add(Me.pnlKSK_AplonConfigServeur)
        Dim tabtabKioskOptions As New Infragistics.Win.UltraWinTabControl.UltraTab("Options", "Options")
        tabtabKioskOptions.TabPage = Me.UltraTabPageControl21
        Me.tabKiosk.Tabs.Add(tabtabKioskOptions)
        Me.tabKiosk.Controls.Add(Me.UltraTabPageControl21)
        Dim flwtabKioskOptions As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.UltraTabPageControl21.Controls.Add(flwtabKioskOptions)
        Me.tabSelfAvance.Dock = System.Windows.Forms.DockStyle.None
        Me.tabKiosk.Dock = System.Windows.Forms.DockStyle.None
        Dim flwSimple As New System.Windows.Forms.FlowLayoutPanel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True, .FlowDirection = System.Windows.Forms.FlowDirection.TopDown}
        Me.pnlEvrotecSimple.Controls.Add(flwSimple)
        Me.pnlEvrotecSimple.Visible = False
        flwSimple.Controls.Add(Me.numSelf2_VerrouClavierAuto)
        flwSimple.Controls.Add(Me.txtSelf2_PwdClavier)
        flwSimple.Controls.Add(Me.chkSelf2_VerrouClavierDemarrage)
        flwSimple.Controls.Add(Me.cmdTestConnexion2)
        flwSimple.Controls.Add(Me.txtGen2_PortReseau)
        flwSimple.Controls.Add(Me.txtGen2_IpReseau)
        flwSimple.Controls.Add(Me.chkSelf2_AfficheMotifOpp)
        flwSimple.Controls.Add(Me.chkSelf2_CachePrenomCom)
        flwSimple.Controls.Add(Me.cboSelf2_AfficheSolde)
        flwSimple.Controls.Add(Me.cboPortComSelf2)
        flwSimple.Controls.Add(Me.numPic2_FiltragePassage)
        flwSimple.Controls.Add(Me.cboGen2_Prog)        ' Listes des choix (valeurs écrites dans le fichier EVROTEC)
        Me.optGen_ModeSynchro.Items.Add(0, "Pas de synchronisation")
        Me.optGen_ModeSynchro.Items.Add(1, "Synchronisation des données")
        Me.optCFT_Mode.Items.Add(CInt(VELRELIA.Global.ModeCafet.Repas), "Repas (selon le calendrier)")
        Me.optCFT_Mode.Items.Add(CInt(VELRELIA.Global.ModeCafet.Extra), "Extra")
        Me.optCFT_Mode.Items.Add(CInt(VELRELIA.Global.ModeCafet.Mixte), "Mixte (repas et extra)")
        Me.optCFT_Mode.Items.Add(CInt(VELRELIA.Global.ModeCafet.Exclusif), "Self uniquement")
        Me.optSelf_Forcage.Items.Add(CInt(System.Windows.Forms.Keys.F7), "F7")
        Me.optSelf_Forcage.Items.Add(CInt(System.Windows.Forms.Keys.F8), "F8")
        For Each opt As Infragistics.Win.UltraWinEditors.UltraOptionSet In {Me.optKSK_TypeAutorisation, Me.optKSK_MonnayeurTypeAutorisation}
            opt.Items.Add("repas", "Nombre de repas")
            opt.Items.Add("montant", "Montant")
        Next
        Me.optKSK_CJ.Items.Add("cj", "Cartes jetables avec activation")
        Me.optKSK_CJ.Items.Add("cjSansActivation", "Cartes jetables sans activation")
        Me.optKSK_CarteOublieTemporaire.Items.Add("cj", "Carte jetable")
        Me.optKSK_CarteOublieTemporaire.Items.Add("ticket", "Ticket")
        For Each cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor In {Me.cboGen_Prog, Me.cboGen2_Prog}
            cbo.Items.Add("TS", "TS")
            cbo.Items.Add("Z", "Z")
        Next
        Me.cboGenFormatCarte2.Items.Add("defaut", "Par défaut")
        For Each m As String In {"blanc", "noir", "rouge", "mural", "open"}
            Me.cboKSK_ModelKiosk.Items.Add(m, m)
        Next
        For Each m As String In {"AUCUN", "CAD30", "CAD30_V2", "IUP250"}
            Me.cboKSK_ModelCB.Items.Add(m, m)
        Next
        Me.cboKSK_ReservTicket.Items.Add("toujours", "Toujours")
        Me.cboKSK_ReservTicket.Items.Add("sansCarte", "Seulement sans carte")
        Me.cboKSK_ReservTicket.Items.Add("jamais", "Jamais")
        For Each cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor In {Me.cboSelf_AfficheSolde, Me.cboSelf2_AfficheSolde, Me.cboRSV_AfficheSolde, Me.cboCPY_AfficheSolde, Me.cboConsult_AfficheSolde}
            cbo.Items.Add(0, "Ne pas afficher le solde")
            cbo.Items.Add(1, "Afficher le solde")
        Next
        For Each cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor In {Me.cboKSK_ReservElv, Me.cboKSK_ReservCom, Me.cboKSK_ReservStg, Me.cboKSK_MonnayeurType, Me.cboKSK_MonnayeurFonctionnement, Me.cboKSK_AplonQuotaFrequence, Me.cboSelf_BioSvgFrequence}
            For i As Integer = 0 To 9
                cbo.Items.Add(i, CStr(i))
            Next
        Next
        For Each cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor In {Me.cboACC_DureeOuverture, Me.cboSelf_DureeOuverture}
            For i As Integer = 1 To 10
                cbo.Items.Add(i, i & " s")
            Next
        Next
        For Each num As Infragistics.Win.UltraWinEditors.UltraNumericEditor In {Me.numSelf_B1, Me.numSelf_B2, Me.numSelf_BorneCarteOublie, Me.numSelf_BornePreControl, Me.numSelf_BorneRemplacement, Me.numKSK_BorneReserv, Me.numSelf_NbBornesSimulables}
            num.MaxValue = NB_BORNES_MAX
        Next
        Me.lblPIC_Warning.Tag = "Un lecteur RS232 en direct est utilisé pour : {0}.{1}La configuration PIC n'est pas utilisée."
        Me.lblPIC_Warning.Visible = False
        Me.pnlDetection.Visible = False
        Me.cmdFermerMessage.Visible = False
        Me.lblMessage.Visible = False
        Me.lblInfoFileEVROTEC.AutoSize = True
        Me.lblInfoFileEVROTEC.Visible = False
        Me.cmdSelf_SimulationBorne_Refresh.Text = "Actualiser"
        Me.cmdSelf_Biometrie_Refresh.Text = "Actualiser"
        Me.cmdKSK_Raffraichir.Text = "Actualiser"
        Me.cmdKSK_AppliCompteRaffraichir.Text = "Actualiser"
        Me.cmdKSK_DetectRSDepil.Text = "Détecter le dépileur"
        Me.cmdCPTTesterVeille.Text = "Tester"
        Me.cmdCPTConfigurerVeille.Text = "Configurer"
        Me.chkCPTVeilleTS.Text = "Écran de veille VeilleTURBO-Self"
        Me.grdSelf_SimulationBorne.Size = New System.Drawing.Size(700, 300)
        Me.grdSelf_FileAttente.Size = New System.Drawing.Size(190, 200)
        Me.grdSelf_InhibePlage.Size = New System.Drawing.Size(133, 200)
        Me.GridPic.Size = New System.Drawing.Size(733, 300)
        Me.lstSelf_AdrBio.Size = New System.Drawing.Size(200, 120)
        Me.lstKSK_Etab.Size = New System.Drawing.Size(300, 120)
        Me.lstKSK_AppliCompte.Size = New System.Drawing.Size(300, 120)
        Me.txtGen_CheminReseau.ButtonsRight.Add(New Infragistics.Win.UltraWinEditors.EditorButton("Chemin"))
        Me.txtGen_CheminUSB.ButtonsRight.Add(New Infragistics.Win.UltraWinEditors.EditorButton("Chemin"))
        Me.txtGen_CheminUSB.ButtonsRight.Add(New Infragistics.Win.UltraWinEditors.EditorButton("Detecter"))
        '
        ' Barre des commandes, barre de progression et fenêtre
        '
        Me.flwCmd.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flwCmd.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.flwCmd.Height = 34
        For Each cmd As Control In {Me.cmdFermer, Me.cmdSaveExit, Me.cmdSave, Me.cmdSaveAs, Me.cmdLoadConfigEVROTEC, Me.cmdAvance, Me.lblMessage, Me.lblInfoFileEVROTEC}
            If TypeOf cmd Is Button OrElse TypeOf cmd Is Infragistics.Win.Misc.UltraButton Then cmd.AutoSize = True
            Me.flwCmd.Controls.Add(cmd)
        Next
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar.Height = 10
        Me.ProgressBar.Visible = False
        Me.tabEVROTEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClientSize = New System.Drawing.Size(960, 680)
        Me.Controls.Add(Me.tabEVROTEC)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.flwCmd)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuration EVROTEC"
    End Sub

End Class
