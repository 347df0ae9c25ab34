Partial Class frmConfigGlobal
    Inherits Forms.PopupTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigGlobal))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ce module correspond au lien entre LorbeVo et OMT.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ce module permet l'utilisation de LorbeVo Mobile sur PDA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "et de REMOTE-Self sur tablette Android.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tabPageModule = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpCollectivite = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkCollectiviteAlsace = New System.Windows.Forms.CheckBox()
        Me.chkCollectiviteValraZo = New System.Windows.Forms.CheckBox()
        Me.grpBorne = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.grdBorne = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpLicences = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdConfigCarteRegion = New System.Windows.Forms.Button()
        Me.txtLicenceCollectivite = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLicenceCarteRegion = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreCollectivite = New System.Windows.Forms.Label()
        Me.cmdConfigCharlemagne = New System.Windows.Forms.Button()
        Me.lblTitreCarteRegion = New System.Windows.Forms.Label()
        Me.txtLicenceCharlemagne = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreCharlemagne = New System.Windows.Forms.Label()
        Me.txtLicenceImpressionCarte = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreImpressionCarte = New System.Windows.Forms.Label()
        Me.cmdConfigOmt = New System.Windows.Forms.Button()
        Me.txtLicenceOmtLvs = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreOmtLvs = New System.Windows.Forms.Label()
        Me.txtLicenceBackupOnLineBio = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreBackupOnLineBio = New System.Windows.Forms.Label()
        Me.txtLicenceBackupOnLine = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreBackupOnLine = New System.Windows.Forms.Label()
        Me.txtLicenceSondage = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreSondage = New System.Windows.Forms.Label()
        Me.txtLicencePDA = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitrePDA = New System.Windows.Forms.Label()
        Me.txtLicenceELRETRA = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreELRETRA = New System.Windows.Forms.Label()
        Me.txtLicenceKiosk = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreModule = New System.Windows.Forms.Label()
        Me.txtLicenceCB = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreGestClef = New System.Windows.Forms.Label()
        Me.txtLicenceBail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreCB = New System.Windows.Forms.Label()
        Me.txtLicenceSelf = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLicenceReserv = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreAcces = New System.Windows.Forms.Label()
        Me.updBornePhotocop = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblTitreKiosk = New System.Windows.Forms.Label()
        Me.txtLicenceCafet = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitrePhotocop = New System.Windows.Forms.Label()
        Me.updBorneRetard = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblTitreBail = New System.Windows.Forms.Label()
        Me.txtLicenceAide = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreRetard = New System.Windows.Forms.Label()
        Me.updBorneCafet = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblTitreAide = New System.Windows.Forms.Label()
        Me.updBorneReserv = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblTitreCafet = New System.Windows.Forms.Label()
        Me.txtLicenceRetard = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.grpSeparateur = New Infragistics.Win.Misc.UltraGroupBox()
        Me.updBorneSelf = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblTitreReserv = New System.Windows.Forms.Label()
        Me.txtLicencePhotocop = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreNbBorne = New System.Windows.Forms.Label()
        Me.txtLicenceAcces = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreLicence = New System.Windows.Forms.Label()
        Me.txtLicenceGestClef = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreSelf = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTexte = New System.Windows.Forms.Label()
        Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpEspaceClient = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCREC = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.grpConfigGeneral = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkCollectiviteAlsaceAlias = New System.Windows.Forms.CheckBox()
        Me.pnlPcServeur = New System.Windows.Forms.Panel()
        Me.cmdPcServeur = New Infragistics.Win.Misc.UltraButton()
        Me.lblTitrePcServeur = New System.Windows.Forms.Label()
        Me.cboPcServeur = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cboMoisDebutAnneeSco = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConfigSemaine = New Infragistics.Win.Misc.UltraLabel()
        Me.chkConfig_NormeSepa_IBANBIC = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkConfig_Prioritaire_Use = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpRepas = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtConfig_Pdj_Debut = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblAColl = New System.Windows.Forms.Label()
        Me.lblAPdj = New System.Windows.Forms.Label()
        Me.lblADej = New System.Windows.Forms.Label()
        Me.lblAGout = New System.Windows.Forms.Label()
        Me.lblADin = New System.Windows.Forms.Label()
        Me.txtConfig_Coll_Debut = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtConfig_Dej_Debut = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtConfig_Gout_Debut = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtConfig_Din_Debut = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtConfig_Pdj_Fin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtConfig_Coll_Fin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtConfig_Dej_Fin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtConfig_Gout_Fin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtConfig_Din_Fin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.chkConfig_Pdj_Use = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkConfig_Coll_Use = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkConfig_Dej_Use = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkConfig_Gout_Use = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkConfig_Extra_Use = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkConfig_Din_Use = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblTitreConfig_PCRef_Time = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreConfig_Monnaie = New Infragistics.Win.Misc.UltraLabel()
        Me.chkConfig_Caution_Use = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtConfig_PCRef_Time = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboConfig_Monnaie = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.grpConfigCommun = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkConfigNumBeFqeCommun = New System.Windows.Forms.CheckBox()
        Me.lblConfigCommune = New Infragistics.Win.Misc.UltraLabel()
        Me.chkConfigSelfCommun = New System.Windows.Forms.CheckBox()
        Me.chkConfigAccesCommun = New System.Windows.Forms.CheckBox()
        Me.chkConfigCJCommun = New System.Windows.Forms.CheckBox()
        Me.chkConfigReservCommun = New System.Windows.Forms.CheckBox()
        Me.chkConfigEtabCommun = New System.Windows.Forms.CheckBox()
        Me.chkConfigCafetCommun = New System.Windows.Forms.CheckBox()
        Me.grpFonctionnalite = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkUseRevenuFiscalAuLieuDeQF = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseCantineGeree = New System.Windows.Forms.CheckBox()
        Me.chkUseMessagerieInterne = New System.Windows.Forms.CheckBox()
        Me.chkUseBiometrie = New System.Windows.Forms.CheckBox()
        Me.chkUseMajoration = New System.Windows.Forms.CheckBox()
        Me.chkUsePlageHoraire = New System.Windows.Forms.CheckBox()
        Me.chkUseStagiaire = New System.Windows.Forms.CheckBox()
        Me.chkUsePlanning = New System.Windows.Forms.CheckBox()
        Me.chkUseCarteJetable = New System.Windows.Forms.CheckBox()
        Me.chkUseQuota = New System.Windows.Forms.CheckBox()
        Me.chkUseAccesPeage = New System.Windows.Forms.CheckBox()
        Me.chkUseCorrespondant = New System.Windows.Forms.CheckBox()
        Me.grpMode = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkUseForfait = New System.Windows.Forms.CheckBox()
        Me.chkUseForfaitModule = New System.Windows.Forms.CheckBox()
        Me.chkUseArgent = New System.Windows.Forms.CheckBox()
        Me.tabPageMessagerie = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPictureBox3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.cmdTestMail = New Infragistics.Win.Misc.UltraButton()
        Me.pnlMessagerie = New System.Windows.Forms.Panel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtAttachmentDirectory = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdMailToSelect = New System.Windows.Forms.Button()
        Me.cmdMailToDispo = New System.Windows.Forms.Button()
        Me.lstMailSelect = New System.Windows.Forms.ListBox()
        Me.lstMailDispo = New System.Windows.Forms.ListBox()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.txtSmtpPort = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkSmtpLoginRequis = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSmtpServeur = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.grpMailLogin = New System.Windows.Forms.GroupBox()
        Me.chkSmtpFullSSL = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSmtpPwdSecure = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSmtpPwd = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSmtpLogin = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.tabPageProxy = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlProxyFtp = New System.Windows.Forms.Panel()
        Me.chkProxyUseFtp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpProxyFtp = New System.Windows.Forms.GroupBox()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProxyDomainFtp = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProxyAddressFtp = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProxyPortFtp = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProxyPwdFtp = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtProxyUserFtp = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.pnlProxy = New System.Windows.Forms.Panel()
        Me.chkProxyUse = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpProxy = New System.Windows.Forms.GroupBox()
        Me.lblTitreProxyDomain = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProxyDomain = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreProxyAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProxyAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreProxyPort = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProxyPort = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblTitreProxyPwd = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreProxyUser = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProxyPwd = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtProxyUser = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmdProxyTesterConnexionInternet = New Infragistics.Win.Misc.UltraButton()
        Me.grpCles = New System.Windows.Forms.GroupBox()
        Me.txtCles = New System.Windows.Forms.Label()
        Me.lblTitreCle = New System.Windows.Forms.Label()
        Me.lblTitreVersionBDD = New System.Windows.Forms.Label()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblMontrerLicence = New System.Windows.Forms.Label()
        Me.BoutonModifier = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer()
        Me.tabConfig = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.lblVersionBDD = New System.Windows.Forms.Label()
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdCopyCREC = New System.Windows.Forms.Button()
        Me.tabPageModule.SuspendLayout()
        CType(Me.grpCollectivite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCollectivite.SuspendLayout()
        CType(Me.grpBorne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBorne.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        CType(Me.grpLicences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLicences.SuspendLayout()
        CType(Me.txtLicenceCollectivite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceCarteRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceCharlemagne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceImpressionCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceOmtLvs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceBackupOnLineBio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceBackupOnLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceSondage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicencePDA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceELRETRA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceKiosk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceBail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceReserv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updBornePhotocop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceCafet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updBorneRetard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceAide, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updBorneCafet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updBorneReserv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceRetard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSeparateur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updBorneSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicencePhotocop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceAcces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLicenceGestClef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfig.SuspendLayout()
        CType(Me.grpEspaceClient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEspaceClient.SuspendLayout()
        CType(Me.txtCREC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpConfigGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfigGeneral.SuspendLayout()
        Me.pnlPcServeur.SuspendLayout()
        CType(Me.cboPcServeur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMoisDebutAnneeSco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRepas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRepas.SuspendLayout()
        CType(Me.txtConfig_PCRef_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboConfig_Monnaie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpConfigCommun, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfigCommun.SuspendLayout()
        CType(Me.grpFonctionnalite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFonctionnalite.SuspendLayout()
        CType(Me.grpMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMode.SuspendLayout()
        Me.tabPageMessagerie.SuspendLayout()
        Me.pnlMessagerie.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.txtAttachmentDirectory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.txtSmtpServeur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMailLogin.SuspendLayout()
        CType(Me.txtSmtpPwd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSmtpLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageProxy.SuspendLayout()
        Me.pnlProxyFtp.SuspendLayout()
        Me.grpProxyFtp.SuspendLayout()
        CType(Me.txtProxyDomainFtp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProxyAddressFtp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProxyPwdFtp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProxyUserFtp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProxy.SuspendLayout()
        Me.grpProxy.SuspendLayout()
        CType(Me.txtProxyDomain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProxyAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProxyPwd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProxyUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCles.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfig.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageModule
        '
        Me.tabPageModule.Controls.Add(Me.grpCollectivite)
        Me.tabPageModule.Controls.Add(Me.grpBorne)
        Me.tabPageModule.Controls.Add(Me.grpLicences)
        Me.tabPageModule.Controls.Add(Me.Label1)
        Me.tabPageModule.Controls.Add(Me.lblTexte)
        Me.tabPageModule.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageModule.Name = "tabPageModule"
        Me.tabPageModule.Size = New System.Drawing.Size(656, 578)
        '
        'grpCollectivite
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpCollectivite.Appearance = Appearance1
        Me.grpCollectivite.Controls.Add(Me.chkCollectiviteAlsace)
        Me.grpCollectivite.Controls.Add(Me.chkCollectiviteValraZo)
        Me.grpCollectivite.Enabled = False
        Me.grpCollectivite.Location = New System.Drawing.Point(384, 476)
        Me.grpCollectivite.Name = "grpCollectivite"
        Me.grpCollectivite.Size = New System.Drawing.Size(255, 68)
        Me.grpCollectivite.TabIndex = 67
        Me.grpCollectivite.Text = "Spécificités de collectivités à utiliser"
        Me.grpCollectivite.Visible = False
        '
        'chkCollectiviteAlsace
        '
        Me.chkCollectiviteAlsace.Location = New System.Drawing.Point(14, 43)
        Me.chkCollectiviteAlsace.Name = "chkCollectiviteAlsace"
        Me.chkCollectiviteAlsace.Size = New System.Drawing.Size(201, 17)
        Me.chkCollectiviteAlsace.TabIndex = 1
        Me.chkCollectiviteAlsace.Text = "Alsace"
        Me.chkCollectiviteAlsace.UseVisualStyleBackColor = True
        '
        'chkCollectiviteValraZo
        '
        Me.chkCollectiviteValraZo.Location = New System.Drawing.Point(14, 21)
        Me.chkCollectiviteValraZo.Name = "chkCollectiviteValraZo"
        Me.chkCollectiviteValraZo.Size = New System.Drawing.Size(201, 17)
        Me.chkCollectiviteValraZo.TabIndex = 0
        Me.chkCollectiviteValraZo.Text = "Ile de France (RENMEMEX)"
        Me.chkCollectiviteValraZo.UseVisualStyleBackColor = True
        '
        'grpBorne
        '
        Appearance28.BackColor = System.Drawing.Color.Transparent
        Appearance28.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpBorne.Appearance = Appearance28
        Me.grpBorne.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.grpBorne.Enabled = False
        Me.grpBorne.ExpandedSize = New System.Drawing.Size(255, 413)
        Me.grpBorne.Location = New System.Drawing.Point(384, 40)
        Me.grpBorne.Name = "grpBorne"
        Me.grpBorne.Size = New System.Drawing.Size(255, 413)
        Me.grpBorne.TabIndex = 18
        Me.grpBorne.Text = "Libellé des bornes"
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.grdBorne)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(3, 19)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(249, 391)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        '
        'grdBorne
        '
        Me.grdBorne.ActiveCell = Nothing
        Me.grdBorne.ActiveRow = Nothing
        Me.grdBorne.AfficheAjoutPanier = False
        Me.grdBorne.AfficheAucuneDonnee = False
        Me.grdBorne.AfficheExpand = True
        Me.grdBorne.AfficheExportExcel = False
        Me.grdBorne.AfficheExportMail = False
        Me.grdBorne.AfficheImprimer = False
        Me.grdBorne.AfficheLigneActive = False
        Me.grdBorne.AfficheNbLigne = False
        Me.grdBorne.AfficheNbSelect = False
        Me.grdBorne.AfficheRecherche = False
        Me.grdBorne.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdBorne.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdBorne.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdBorne.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdBorne.BackColor = System.Drawing.SystemColors.Control
        Me.grdBorne.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdBorne.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdBorne.ColonneSelect = Nothing
        Me.grdBorne.ColToSearch = Nothing
        Me.grdBorne.ColumnsSortedByValue = CType(resources.GetObject("grdBorne.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBorne.CreationFilter = Nothing
        Me.grdBorne.DataErrorCellAppearance = Appearance3
        Me.grdBorne.DataSource = Nothing
        Me.grdBorne.DefaultRowHeight = -1
        Me.grdBorne.ExpandDetail = True
        Me.grdBorne.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdBorne.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdBorne.LigneActive = 0
        Me.grdBorne.Location = New System.Drawing.Point(11, 17)
        Me.grdBorne.MarqueeText = ""
        Me.grdBorne.ModeEdit = VELRELIA.ControlsLook.ModeEdit.EditGrilleDetail
        Me.grdBorne.ModeExpand = VELRELIA.ControlsLook.ModeExpand.[Default]
        Me.grdBorne.Name = "grdBorne"
        Me.grdBorne.NbSelect = 0
        Me.grdBorne.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBorne.RowSelectorWidth = 0
        Me.grdBorne.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdBorne.RowSpacingBefore = -1
        Me.grdBorne.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBorne.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBorne.Size = New System.Drawing.Size(226, 365)
        Me.grdBorne.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBorne.TabIndex = 16
        Me.grdBorne.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBorne.ToolTipText = ""
        Me.grdBorne.UnSelectRow = True
        Me.grdBorne.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpLicences
        '
        Appearance29.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpLicences.Appearance = Appearance29
        Me.grpLicences.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpLicences.Controls.Add(Me.cmdConfigCarteRegion)
        Me.grpLicences.Controls.Add(Me.txtLicenceCollectivite)
        Me.grpLicences.Controls.Add(Me.txtLicenceCarteRegion)
        Me.grpLicences.Controls.Add(Me.lblTitreCollectivite)
        Me.grpLicences.Controls.Add(Me.cmdConfigCharlemagne)
        Me.grpLicences.Controls.Add(Me.lblTitreCarteRegion)
        Me.grpLicences.Controls.Add(Me.txtLicenceCharlemagne)
        Me.grpLicences.Controls.Add(Me.lblTitreCharlemagne)
        Me.grpLicences.Controls.Add(Me.txtLicenceImpressionCarte)
        Me.grpLicences.Controls.Add(Me.lblTitreImpressionCarte)
        Me.grpLicences.Controls.Add(Me.cmdConfigOmt)
        Me.grpLicences.Controls.Add(Me.txtLicenceOmtLvs)
        Me.grpLicences.Controls.Add(Me.lblTitreOmtLvs)
        Me.grpLicences.Controls.Add(Me.txtLicenceBackupOnLineBio)
        Me.grpLicences.Controls.Add(Me.lblTitreBackupOnLineBio)
        Me.grpLicences.Controls.Add(Me.txtLicenceBackupOnLine)
        Me.grpLicences.Controls.Add(Me.lblTitreBackupOnLine)
        Me.grpLicences.Controls.Add(Me.txtLicenceSondage)
        Me.grpLicences.Controls.Add(Me.lblTitreSondage)
        Me.grpLicences.Controls.Add(Me.txtLicencePDA)
        Me.grpLicences.Controls.Add(Me.lblTitrePDA)
        Me.grpLicences.Controls.Add(Me.txtLicenceELRETRA)
        Me.grpLicences.Controls.Add(Me.lblTitreELRETRA)
        Me.grpLicences.Controls.Add(Me.txtLicenceKiosk)
        Me.grpLicences.Controls.Add(Me.lblTitreModule)
        Me.grpLicences.Controls.Add(Me.txtLicenceCB)
        Me.grpLicences.Controls.Add(Me.lblTitreGestClef)
        Me.grpLicences.Controls.Add(Me.txtLicenceBail)
        Me.grpLicences.Controls.Add(Me.lblTitreCB)
        Me.grpLicences.Controls.Add(Me.txtLicenceSelf)
        Me.grpLicences.Controls.Add(Me.txtLicenceReserv)
        Me.grpLicences.Controls.Add(Me.lblTitreAcces)
        Me.grpLicences.Controls.Add(Me.updBornePhotocop)
        Me.grpLicences.Controls.Add(Me.lblTitreKiosk)
        Me.grpLicences.Controls.Add(Me.txtLicenceCafet)
        Me.grpLicences.Controls.Add(Me.lblTitrePhotocop)
        Me.grpLicences.Controls.Add(Me.updBorneRetard)
        Me.grpLicences.Controls.Add(Me.lblTitreBail)
        Me.grpLicences.Controls.Add(Me.txtLicenceAide)
        Me.grpLicences.Controls.Add(Me.lblTitreRetard)
        Me.grpLicences.Controls.Add(Me.updBorneCafet)
        Me.grpLicences.Controls.Add(Me.lblTitreAide)
        Me.grpLicences.Controls.Add(Me.updBorneReserv)
        Me.grpLicences.Controls.Add(Me.lblTitreCafet)
        Me.grpLicences.Controls.Add(Me.txtLicenceRetard)
        Me.grpLicences.Controls.Add(Me.grpSeparateur)
        Me.grpLicences.Controls.Add(Me.updBorneSelf)
        Me.grpLicences.Controls.Add(Me.lblTitreReserv)
        Me.grpLicences.Controls.Add(Me.txtLicencePhotocop)
        Me.grpLicences.Controls.Add(Me.lblTitreNbBorne)
        Me.grpLicences.Controls.Add(Me.txtLicenceAcces)
        Me.grpLicences.Controls.Add(Me.lblTitreLicence)
        Me.grpLicences.Controls.Add(Me.txtLicenceGestClef)
        Me.grpLicences.Controls.Add(Me.lblTitreSelf)
        Me.grpLicences.Enabled = False
        Me.grpLicences.Location = New System.Drawing.Point(11, 40)
        Me.grpLicences.Name = "grpLicences"
        Me.grpLicences.Size = New System.Drawing.Size(363, 504)
        Me.grpLicences.TabIndex = 15
        Me.grpLicences.Text = "Licences"
        '
        'cmdConfigCarteRegion
        '
        Me.cmdConfigCarteRegion.Image = CType(resources.GetObject("cmdConfigCarteRegion.Image"), System.Drawing.Image)
        Me.cmdConfigCarteRegion.Location = New System.Drawing.Point(260, 453)
        Me.cmdConfigCarteRegion.Name = "cmdConfigCarteRegion"
        Me.cmdConfigCarteRegion.Size = New System.Drawing.Size(94, 24)
        Me.cmdConfigCarteRegion.TabIndex = 29
        Me.cmdConfigCarteRegion.Text = "Configurer"
        Me.cmdConfigCarteRegion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfigCarteRegion.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdConfigCarteRegion.UseVisualStyleBackColor = True
        '
        'txtLicenceCollectivite
        '
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceCollectivite.Appearance = Appearance30
        Me.txtLicenceCollectivite.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceCollectivite.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceCollectivite.Location = New System.Drawing.Point(175, 473)
        Me.txtLicenceCollectivite.Name = "txtLicenceCollectivite"
        Me.txtLicenceCollectivite.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceCollectivite.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceCollectivite.TabIndex = 31
        '
        'txtLicenceCarteRegion
        '
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceCarteRegion.Appearance = Appearance31
        Me.txtLicenceCarteRegion.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceCarteRegion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceCarteRegion.Location = New System.Drawing.Point(175, 453)
        Me.txtLicenceCarteRegion.Name = "txtLicenceCarteRegion"
        Me.txtLicenceCarteRegion.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceCarteRegion.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceCarteRegion.TabIndex = 31
        '
        'lblTitreCollectivite
        '
        Me.lblTitreCollectivite.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCollectivite.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCollectivite.Location = New System.Drawing.Point(14, 477)
        Me.lblTitreCollectivite.Name = "lblTitreCollectivite"
        Me.lblTitreCollectivite.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreCollectivite.TabIndex = 30
        Me.lblTitreCollectivite.Text = "Spécificités collectivités"
        '
        'cmdConfigCharlemagne
        '
        Me.cmdConfigCharlemagne.Image = CType(resources.GetObject("cmdConfigCharlemagne.Image"), System.Drawing.Image)
        Me.cmdConfigCharlemagne.Location = New System.Drawing.Point(260, 430)
        Me.cmdConfigCharlemagne.Name = "cmdConfigCharlemagne"
        Me.cmdConfigCharlemagne.Size = New System.Drawing.Size(94, 24)
        Me.cmdConfigCharlemagne.TabIndex = 29
        Me.cmdConfigCharlemagne.Text = "Configurer"
        Me.cmdConfigCharlemagne.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfigCharlemagne.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdConfigCharlemagne.UseVisualStyleBackColor = True
        '
        'lblTitreCarteRegion
        '
        Me.lblTitreCarteRegion.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCarteRegion.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCarteRegion.Location = New System.Drawing.Point(14, 457)
        Me.lblTitreCarteRegion.Name = "lblTitreCarteRegion"
        Me.lblTitreCarteRegion.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreCarteRegion.TabIndex = 30
        Me.lblTitreCarteRegion.Text = "Import cartes Région"
        '
        'txtLicenceCharlemagne
        '
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceCharlemagne.Appearance = Appearance32
        Me.txtLicenceCharlemagne.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceCharlemagne.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceCharlemagne.Location = New System.Drawing.Point(175, 432)
        Me.txtLicenceCharlemagne.Name = "txtLicenceCharlemagne"
        Me.txtLicenceCharlemagne.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceCharlemagne.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceCharlemagne.TabIndex = 31
        '
        'lblTitreCharlemagne
        '
        Me.lblTitreCharlemagne.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCharlemagne.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCharlemagne.Location = New System.Drawing.Point(14, 436)
        Me.lblTitreCharlemagne.Name = "lblTitreCharlemagne"
        Me.lblTitreCharlemagne.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreCharlemagne.TabIndex = 30
        Me.lblTitreCharlemagne.Text = "Lien Charlemagne"
        '
        'txtLicenceImpressionCarte
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceImpressionCarte.Appearance = Appearance5
        Me.txtLicenceImpressionCarte.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceImpressionCarte.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceImpressionCarte.Location = New System.Drawing.Point(175, 411)
        Me.txtLicenceImpressionCarte.Name = "txtLicenceImpressionCarte"
        Me.txtLicenceImpressionCarte.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceImpressionCarte.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceImpressionCarte.TabIndex = 28
        '
        'lblTitreImpressionCarte
        '
        Me.lblTitreImpressionCarte.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreImpressionCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreImpressionCarte.Location = New System.Drawing.Point(14, 415)
        Me.lblTitreImpressionCarte.Name = "lblTitreImpressionCarte"
        Me.lblTitreImpressionCarte.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreImpressionCarte.TabIndex = 27
        Me.lblTitreImpressionCarte.Text = "Module réservé"
        '
        'cmdConfigOmt
        '
        Me.cmdConfigOmt.Image = CType(resources.GetObject("cmdConfigOmt.Image"), System.Drawing.Image)
        Me.cmdConfigOmt.Location = New System.Drawing.Point(260, 389)
        Me.cmdConfigOmt.Name = "cmdConfigOmt"
        Me.cmdConfigOmt.Size = New System.Drawing.Size(94, 24)
        Me.cmdConfigOmt.TabIndex = 19
        Me.cmdConfigOmt.Text = "Configurer"
        Me.cmdConfigOmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfigOmt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdConfigOmt.UseVisualStyleBackColor = True
        '
        'txtLicenceOmtLvs
        '
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceOmtLvs.Appearance = Appearance33
        Me.txtLicenceOmtLvs.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceOmtLvs.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceOmtLvs.Location = New System.Drawing.Point(175, 390)
        Me.txtLicenceOmtLvs.Name = "txtLicenceOmtLvs"
        Me.txtLicenceOmtLvs.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceOmtLvs.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceOmtLvs.TabIndex = 26
        '
        'lblTitreOmtLvs
        '
        Me.lblTitreOmtLvs.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreOmtLvs.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreOmtLvs.Location = New System.Drawing.Point(14, 394)
        Me.lblTitreOmtLvs.Name = "lblTitreOmtLvs"
        Me.lblTitreOmtLvs.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreOmtLvs.TabIndex = 25
        Me.lblTitreOmtLvs.Text = "Lien OMT"
        UltraToolTipInfo7.ToolTipText = "Ce module correspond au lien entre LorbeVo et OMT."
        Me.ToolTip.SetUltraToolTip(Me.lblTitreOmtLvs, UltraToolTipInfo7)
        '
        'txtLicenceBackupOnLineBio
        '
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceBackupOnLineBio.Appearance = Appearance34
        Me.txtLicenceBackupOnLineBio.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceBackupOnLineBio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceBackupOnLineBio.Location = New System.Drawing.Point(175, 369)
        Me.txtLicenceBackupOnLineBio.Name = "txtLicenceBackupOnLineBio"
        Me.txtLicenceBackupOnLineBio.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceBackupOnLineBio.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceBackupOnLineBio.TabIndex = 24
        '
        'lblTitreBackupOnLineBio
        '
        Me.lblTitreBackupOnLineBio.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreBackupOnLineBio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBackupOnLineBio.Location = New System.Drawing.Point(14, 373)
        Me.lblTitreBackupOnLineBio.Name = "lblTitreBackupOnLineBio"
        Me.lblTitreBackupOnLineBio.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreBackupOnLineBio.TabIndex = 23
        Me.lblTitreBackupOnLineBio.Text = "BackupOnLine Biométrie"
        '
        'txtLicenceBackupOnLine
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceBackupOnLine.Appearance = Appearance7
        Me.txtLicenceBackupOnLine.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceBackupOnLine.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceBackupOnLine.Location = New System.Drawing.Point(175, 348)
        Me.txtLicenceBackupOnLine.Name = "txtLicenceBackupOnLine"
        Me.txtLicenceBackupOnLine.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceBackupOnLine.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceBackupOnLine.TabIndex = 22
        '
        'lblTitreBackupOnLine
        '
        Me.lblTitreBackupOnLine.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreBackupOnLine.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBackupOnLine.Location = New System.Drawing.Point(14, 352)
        Me.lblTitreBackupOnLine.Name = "lblTitreBackupOnLine"
        Me.lblTitreBackupOnLine.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreBackupOnLine.TabIndex = 21
        Me.lblTitreBackupOnLine.Text = "BackupOnLine"
        '
        'txtLicenceSondage
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceSondage.Appearance = Appearance8
        Me.txtLicenceSondage.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceSondage.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceSondage.Location = New System.Drawing.Point(175, 327)
        Me.txtLicenceSondage.Name = "txtLicenceSondage"
        Me.txtLicenceSondage.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceSondage.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceSondage.TabIndex = 20
        '
        'lblTitreSondage
        '
        Me.lblTitreSondage.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreSondage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSondage.Location = New System.Drawing.Point(14, 331)
        Me.lblTitreSondage.Name = "lblTitreSondage"
        Me.lblTitreSondage.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreSondage.TabIndex = 19
        Me.lblTitreSondage.Text = "Sondage"
        '
        'txtLicencePDA
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicencePDA.Appearance = Appearance9
        Me.txtLicencePDA.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicencePDA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicencePDA.Location = New System.Drawing.Point(175, 306)
        Me.txtLicencePDA.Name = "txtLicencePDA"
        Me.txtLicencePDA.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicencePDA.Size = New System.Drawing.Size(67, 22)
        Me.txtLicencePDA.TabIndex = 18
        '
        'lblTitrePDA
        '
        Me.lblTitrePDA.BackColor = System.Drawing.Color.Transparent
        Me.lblTitrePDA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePDA.Location = New System.Drawing.Point(14, 310)
        Me.lblTitrePDA.Name = "lblTitrePDA"
        Me.lblTitrePDA.Size = New System.Drawing.Size(157, 13)
        Me.lblTitrePDA.TabIndex = 17
        Me.lblTitrePDA.Text = "Version Mobile"
        UltraToolTipInfo2.ToolTipText = "Ce module permet l'utilisation de LorbeVo Mobile sur PDA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "et de REMOTE-Self sur t" & _
            "ablette Android."
        Me.ToolTip.SetUltraToolTip(Me.lblTitrePDA, UltraToolTipInfo2)
        '
        'txtLicenceELRETRA
        '
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceELRETRA.Appearance = Appearance35
        Me.txtLicenceELRETRA.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceELRETRA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceELRETRA.Location = New System.Drawing.Point(175, 285)
        Me.txtLicenceELRETRA.Name = "txtLicenceELRETRA"
        Me.txtLicenceELRETRA.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceELRETRA.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceELRETRA.TabIndex = 16
        '
        'lblTitreELRETRA
        '
        Me.lblTitreELRETRA.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreELRETRA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
