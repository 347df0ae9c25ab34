Partial Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteSelf))
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11017 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11018 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11019 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11020 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8r As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9r As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7r As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9N As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("N'affiche pas les soldes sur l'ecran de PC Self.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le Convives peut passer plusieurs fois au Self.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ne pas délivrer de plateau ou ne pas actionner le tourniquet." + Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(utilisé généralement pour les Agents de cuisine)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("N'affiche pas les anomalies sur l'ecran du PC Self.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Laisse passer au Self même si le solde n'est pas suffisant. " + Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) + "Dans ce cas, l'option du nombre de repas autorisé en négatif," + Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) + "dans la configuration du Self, n" + _
            "'est pas pris en compte." + Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10), Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance270 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance187 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12r As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26r As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Détail du tarif appliqué", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Recalculer les passages de manière rétroactive pour impacter un" + Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) + "changement de tarif, de mode, de qualité, d'aide aux repas ...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liste des tentatives de passage.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liste des passages avec accès autorisé.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Imprimer un avis d'absence au repas déstiné aux Parents", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29r As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Imprime les décisions d'aides attribuées à la restauration.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7r As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Imprime les repas consommés aidés.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9rs As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10r As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageSelfCongiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdVisualiserRecap = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cboSemaine = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblSemaine = New Infragistics.Win.Misc.UltraLabel
        Me.lnkPropagerPlageHoraire = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.lnkPropagerProfil = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.grpForfaitModule = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblTitreForfaitModule = New Infragistics.Win.Misc.UltraLabel
        Me.chkForfaitModuleDimanche = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkForfaitModuleLundi = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkForfaitModuleSamedi = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkForfaitModuleMardi = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkForfaitModuleVendredi = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkForfaitModuleMercredi = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkForfaitModuleJeudi = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.grpProfil = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkHoteProfilSelf4 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilSelf1 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilSelf5 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilSelf3 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilSelf2 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilSelf6 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.cmdAccesPermis = New Infragistics.Win.Misc.UltraButton
        Me.imgTitreSelfConfiguration = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grdRecap = New VELRELIA.ControlsLook.TS_Grid
        Me.grdSelfDroitResto = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreSelfConfiguration = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePlageHoraire = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsSelfConfiguration = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grpTarif = New System.Windows.Forms.GroupBox
        Me.cboSelfTarif = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grdSelfTarif = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageSelfHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdRecalculPassage = New Infragistics.Win.Misc.UltraButton
        Me.grpRepas = New Infragistics.Win.Misc.UltraGroupBox
        Me.BoutonsSelfHistorique = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.chkPassageRefuse = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkPassageValide = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.pnlTotalPassage = New System.Windows.Forms.Panel
        Me.lblTitreNbDiner = New System.Windows.Forms.Label
        Me.lblTitreNbGouter = New System.Windows.Forms.Label
        Me.lblTitreNbDejeuner = New System.Windows.Forms.Label
        Me.lblTitreNbCollation = New System.Windows.Forms.Label
        Me.lblNbDiner = New System.Windows.Forms.Label
        Me.lblNbGouter = New System.Windows.Forms.Label
        Me.lblNbDejeuner = New System.Windows.Forms.Label
        Me.lblNbCollation = New System.Windows.Forms.Label
        Me.lblNbPetitDej = New System.Windows.Forms.Label
        Me.lblTitreNbPetitDej = New System.Windows.Forms.Label
        Me.lblTitreTotalPassage = New System.Windows.Forms.Label
        Me.cmdAvisAbsence = New Infragistics.Win.Misc.UltraButton
        Me.imgTitreSelfHistorique = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdPrintHistoSelf = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtSelfHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.grdSelfHistorique = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreSelfHistorique = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageSelfAnnuel = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.optTypeSelfAnnuel = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.imgTitreSelfAnnuel = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdPrintSelfAnnuel = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdSelfAnnuel = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreSelfAnnuel = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageSelfAides = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdInfosFoyer = New Infragistics.Win.Misc.UltraButton
        Me.grdHoteAide = New VELRELIA.ControlsLook.TS_Grid
        Me.lnkPropagerAide = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.lblTitreHoteAide = New Infragistics.Win.Misc.UltraLabel
        Me.pnlAttribAide = New System.Windows.Forms.Panel
        Me.BoutonsHoteAide = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdPrintDecisionAide = New Infragistics.Win.Misc.UltraButton
        Me.cmdPrintAvisFamille = New Infragistics.Win.Misc.UltraButton
        Me.cmdPrintHistoAide = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.BoutonsAideHistorique = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdAideHistorique = New VELRELIA.ControlsLook.TS_Grid
        Me.grpPeriodeAide = New System.Windows.Forms.GroupBox
        Me.dtAideHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.imgTitreAide = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreSelfAides = New Infragistics.Win.Misc.UltraLabel
        Me.imgTitreSelf = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.tabSelf = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabSharedPageAccesSelf = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblTitreSelf = New Infragistics.Win.Misc.UltraLabel
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tabPageSelfCongiguration.SuspendLayout()
        CType(Me.cboSemaine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpForfaitModule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpForfaitModule.SuspendLayout()
        CType(Me.grpProfil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfil.SuspendLayout()
        Me.grpTarif.SuspendLayout()
        CType(Me.cboSelfTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSelfHistorique.SuspendLayout()
        CType(Me.grpRepas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRepas.SuspendLayout()
        Me.pnlTotalPassage.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.tabPageSelfAnnuel.SuspendLayout()
        CType(Me.optTypeSelfAnnuel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSelfAides.SuspendLayout()
        Me.pnlAttribAide.SuspendLayout()
        Me.grpPeriodeAide.SuspendLayout()
        CType(Me.tabSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSelf.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabPageSelfCongiguration
        '
        Me.tabPageSelfCongiguration.Controls.Add(Me.cmdVisualiserRecap)
        Me.tabPageSelfCongiguration.Controls.Add(Me.UltraLabel1)
        Me.tabPageSelfCongiguration.Controls.Add(Me.cboSemaine)
        Me.tabPageSelfCongiguration.Controls.Add(Me.lblSemaine)
        Me.tabPageSelfCongiguration.Controls.Add(Me.lnkPropagerPlageHoraire)
        Me.tabPageSelfCongiguration.Controls.Add(Me.lnkPropagerProfil)
        Me.tabPageSelfCongiguration.Controls.Add(Me.grpForfaitModule)
        Me.tabPageSelfCongiguration.Controls.Add(Me.grpProfil)
        Me.tabPageSelfCongiguration.Controls.Add(Me.cmdAccesPermis)
        Me.tabPageSelfCongiguration.Controls.Add(Me.imgTitreSelfConfiguration)
        Me.tabPageSelfCongiguration.Controls.Add(Me.grdRecap)
        Me.tabPageSelfCongiguration.Controls.Add(Me.grdSelfDroitResto)
        Me.tabPageSelfCongiguration.Controls.Add(Me.lblTitreSelfConfiguration)
        Me.tabPageSelfCongiguration.Controls.Add(Me.lblTitrePlageHoraire)
        Me.tabPageSelfCongiguration.Controls.Add(Me.BoutonsSelfConfiguration)
        Me.tabPageSelfCongiguration.Controls.Add(Me.grpTarif)
        resources.ApplyResources(Me.tabPageSelfCongiguration, "tabPageSelfCongiguration")
        Me.tabPageSelfCongiguration.Name = "tabPageSelfCongiguration"
        '
        'cmdVisualiserRecap
        '
        resources.ApplyResources(Me.cmdVisualiserRecap, "cmdVisualiserRecap")
        Me.cmdVisualiserRecap.Name = "cmdVisualiserRecap"
        '
        'UltraLabel1
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Navy
        Me.UltraLabel1.Appearance = Appearance11
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'cboSemaine
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboSemaine.Appearance = Appearance8
        Me.cboSemaine.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboSemaine.DisplayLayout.Appearance = Appearance3
        Me.cboSemaine.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSemaine.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance68.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance68.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance68.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSemaine.DisplayLayout.GroupByBox.Appearance = Appearance68
        Appearance11017.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSemaine.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11017
        Me.cboSemaine.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSemaine.DisplayLayout.GroupByBox.Prompt = resources.GetString("cboSemaine.DisplayLayout.GroupByBox.Prompt")
        Appearance11018.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance11018.BackColor2 = System.Drawing.SystemColors.Control
        Appearance11018.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11018.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSemaine.DisplayLayout.GroupByBox.PromptAppearance = Appearance11018
        Me.cboSemaine.DisplayLayout.MaxColScrollRegions = 1
        Me.cboSemaine.DisplayLayout.MaxRowScrollRegions = 1
        Appearance11019.BackColor = System.Drawing.SystemColors.Window
        Appearance11019.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboSemaine.DisplayLayout.Override.ActiveCellAppearance = Appearance11019
        Appearance11020.BackColor = System.Drawing.SystemColors.Highlight
        Appearance11020.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboSemaine.DisplayLayout.Override.ActiveRowAppearance = Appearance11020
        Me.cboSemaine.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboSemaine.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.cboSemaine.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboSemaine.DisplayLayout.Override.CellAppearance = Appearance7
        Me.cboSemaine.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cboSemaine.DisplayLayout.Override.CellPadding = 0
        Appearance8r.BackColor = System.Drawing.SystemColors.Control
        Appearance8r.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8r.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance8r.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance8r.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSemaine.DisplayLayout.Override.GroupByRowAppearance = Appearance8r
        resources.ApplyResources(Appearance9r, "Appearance12")
        Me.cboSemaine.DisplayLayout.Override.HeaderAppearance = Appearance9r
        Me.cboSemaine.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboSemaine.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.cboSemaine.DisplayLayout.Override.RowAppearance = Appearance10
        Me.cboSemaine.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7r.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboSemaine.DisplayLayout.Override.TemplateAddRowAppearance = Appearance7r
        Me.cboSemaine.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboSemaine.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboSemaine.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboSemaine.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboSemaine.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        resources.ApplyResources(Me.cboSemaine, "cboSemaine")
        Me.cboSemaine.Name = "cboSemaine"
        '
        'lblSemaine
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        resources.ApplyResources(Appearance9, "Appearance15")
        Me.lblSemaine.Appearance = Appearance9
        Me.lblSemaine.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSemaine, "lblSemaine")
        Me.lblSemaine.Name = "lblSemaine"
        '
        'lnkPropagerPlageHoraire
        '
        resources.ApplyResources(Me.lnkPropagerPlageHoraire, "lnkPropagerPlageHoraire")
        Me.lnkPropagerPlageHoraire.Name = "lnkPropagerPlageHoraire"
        Me.lnkPropagerPlageHoraire.ToolTipText = "Diffuse cette configuration des grilles d'accès vers une sélection d'individus."
        '
        'lnkPropagerProfil
        '
        resources.ApplyResources(Me.lnkPropagerProfil, "lnkPropagerProfil")
        Me.lnkPropagerProfil.Name = "lnkPropagerProfil"
        Me.lnkPropagerProfil.ToolTipText = "Diffuse ce profil vers une sélection d'individus."
        '
        'grpForfaitModule
        '
        Appearance81.BackColor = System.Drawing.Color.Transparent
        Me.grpForfaitModule.Appearance = Appearance81
        Me.grpForfaitModule.Controls.Add(Me.lblTitreForfaitModule)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleDimanche)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleLundi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleSamedi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleMardi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleVendredi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleMercredi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleJeudi)
        Appearance18.ForeColor = System.Drawing.Color.Blue
        Appearance18.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpForfaitModule.HeaderAppearance = Appearance18
        resources.ApplyResources(Me.grpForfaitModule, "grpForfaitModule")
        Me.grpForfaitModule.Name = "grpForfaitModule"
        '
        'lblTitreForfaitModule
        '
        Appearance39.ForeColor = System.Drawing.Color.Black
        Appearance39.ForeColorDisabled = System.Drawing.Color.Black
        resources.ApplyResources(Appearance39, "Appearance17")
        Me.lblTitreForfaitModule.Appearance = Appearance39
        Me.lblTitreForfaitModule.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitreForfaitModule, "lblTitreForfaitModule")
        Me.lblTitreForfaitModule.Name = "lblTitreForfaitModule"
        '
        'chkForfaitModuleDimanche
        '
        resources.ApplyResources(Me.chkForfaitModuleDimanche, "chkForfaitModuleDimanche")
        Me.chkForfaitModuleDimanche.Name = "chkForfaitModuleDimanche"
        '
        'chkForfaitModuleLundi
        '
        resources.ApplyResources(Me.chkForfaitModuleLundi, "chkForfaitModuleLundi")
        Me.chkForfaitModuleLundi.Name = "chkForfaitModuleLundi"
        '
        'chkForfaitModuleSamedi
        '
        resources.ApplyResources(Me.chkForfaitModuleSamedi, "chkForfaitModuleSamedi")
        Me.chkForfaitModuleSamedi.Name = "chkForfaitModuleSamedi"
        '
        'chkForfaitModuleMardi
        '
        resources.ApplyResources(Me.chkForfaitModuleMardi, "chkForfaitModuleMardi")
        Me.chkForfaitModuleMardi.Name = "chkForfaitModuleMardi"
        '
        'chkForfaitModuleVendredi
        '
        resources.ApplyResources(Me.chkForfaitModuleVendredi, "chkForfaitModuleVendredi")
        Me.chkForfaitModuleVendredi.Name = "chkForfaitModuleVendredi"
        '
        'chkForfaitModuleMercredi
        '
        resources.ApplyResources(Me.chkForfaitModuleMercredi, "chkForfaitModuleMercredi")
        Me.chkForfaitModuleMercredi.Name = "chkForfaitModuleMercredi"
        '
        'chkForfaitModuleJeudi
        '
        resources.ApplyResources(Me.chkForfaitModuleJeudi, "chkForfaitModuleJeudi")
        Me.chkForfaitModuleJeudi.Name = "chkForfaitModuleJeudi"
        '
        'grpProfil
        '
        Appearance9N.BackColor = System.Drawing.Color.Transparent
        Me.grpProfil.Appearance = Appearance9N
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf4)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf1)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf5)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf3)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf2)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf6)
        Appearance22.ForeColor = System.Drawing.Color.Blue
        Appearance22.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpProfil.HeaderAppearance = Appearance22
        resources.ApplyResources(Me.grpProfil, "grpProfil")
        Me.grpProfil.Name = "grpProfil"
        '
        'chkHoteProfilSelf4
        '
        resources.ApplyResources(Me.chkHoteProfilSelf4, "chkHoteProfilSelf4")
        Me.chkHoteProfilSelf4.Name = "chkHoteProfilSelf4"
        resources.ApplyResources(UltraToolTipInfo7, "UltraToolTipInfo7")
        Me.ToolTip.SetUltraToolTip(Me.chkHoteProfilSelf4, UltraToolTipInfo7)
        '
        'chkHoteProfilSelf1
        '
        resources.ApplyResources(Me.chkHoteProfilSelf1, "chkHoteProfilSelf1")
        Me.chkHoteProfilSelf1.Name = "chkHoteProfilSelf1"
        resources.ApplyResources(UltraToolTipInfo8, "UltraToolTipInfo8")
        Me.ToolTip.SetUltraToolTip(Me.chkHoteProfilSelf1, UltraToolTipInfo8)
        '
        'chkHoteProfilSelf5
        '
        resources.ApplyResources(Me.chkHoteProfilSelf5, "chkHoteProfilSelf5")
        Me.chkHoteProfilSelf5.Name = "chkHoteProfilSelf5"
        resources.ApplyResources(UltraToolTipInfo9, "UltraToolTipInfo9")
        Me.ToolTip.SetUltraToolTip(Me.chkHoteProfilSelf5, UltraToolTipInfo9)
        '
        'chkHoteProfilSelf3
        '
        resources.ApplyResources(Me.chkHoteProfilSelf3, "chkHoteProfilSelf3")
        Me.chkHoteProfilSelf3.Name = "chkHoteProfilSelf3"
        resources.ApplyResources(UltraToolTipInfo10, "UltraToolTipInfo10")
        Me.ToolTip.SetUltraToolTip(Me.chkHoteProfilSelf3, UltraToolTipInfo10)
        '
        'chkHoteProfilSelf2
        '
        resources.ApplyResources(Me.chkHoteProfilSelf2, "chkHoteProfilSelf2")
        Me.chkHoteProfilSelf2.Name = "chkHoteProfilSelf2"
        '
        'chkHoteProfilSelf6
        '
        resources.ApplyResources(Me.chkHoteProfilSelf6, "chkHoteProfilSelf6")
        Me.chkHoteProfilSelf6.Name = "chkHoteProfilSelf6"
        resources.ApplyResources(UltraToolTipInfo11, "UltraToolTipInfo11")
        Me.ToolTip.SetUltraToolTip(Me.chkHoteProfilSelf6, UltraToolTipInfo11)
        '
        'cmdAccesPermis
        '
        Appearance128.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        Me.cmdAccesPermis.Appearance = Appearance128
        resources.ApplyResources(Me.cmdAccesPermis, "cmdAccesPermis")
        Me.cmdAccesPermis.Name = "cmdAccesPermis"
        '
        'imgTitreSelfConfiguration
        '
        Me.imgTitreSelfConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreSelfConfiguration.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreSelfConfiguration.Image = CType(resources.GetObject("imgTitreSelfConfiguration.Image"), Object)
        resources.ApplyResources(Me.imgTitreSelfConfiguration, "imgTitreSelfConfiguration")
        Me.imgTitreSelfConfiguration.Name = "imgTitreSelfConfiguration"
        '
        'grdRecap
        '
        Me.grdRecap.ActiveCell = Nothing
        Me.grdRecap.ActiveRow = Nothing
        Me.grdRecap.AfficheAjoutPanier = False
        Me.grdRecap.AfficheAucuneDonnee = False
        Me.grdRecap.AfficheExpand = False
        Me.grdRecap.AfficheExportExcel = False
        Me.grdRecap.AfficheExportMail = False
        Me.grdRecap.AfficheImprimer = False
        Me.grdRecap.AfficheLigneActive = False
        Me.grdRecap.AfficheNbLigne = False
        Me.grdRecap.AfficheNbSelect = False
        Me.grdRecap.AfficheRecherche = False
        Me.grdRecap.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRecap.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRecap.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdRecap.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRecap.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRecap.ColonneSelect = Nothing
        Me.grdRecap.ColToSearch = Nothing
        Me.grdRecap.ColumnsSortedByValue = CType(resources.GetObject("grdRecap.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRecap.CreationFilter = Nothing
        Me.grdRecap.DataErrorCellAppearance = Appearance13
        Me.grdRecap.DataSource = Nothing
        Me.grdRecap.DefaultRowHeight = 17
        Me.grdRecap.ExpandDetail = True
        Me.grdRecap.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdRecap.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        resources.ApplyResources(Me.grdRecap, "grdRecap")
        Me.grdRecap.LigneActive = 0
        Me.grdRecap.MarqueeText = ""
        Me.grdRecap.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdRecap.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdRecap.Name = "grdRecap"
        Me.grdRecap.NbSelect = 0
        Me.grdRecap.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRecap.RowSelectorWidth = 0
        Me.grdRecap.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRecap.RowSpacingBefore = -1
        Me.grdRecap.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdRecap.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRecap.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRecap.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRecap.ToolTipText = ""
        Me.grdRecap.UnSelectRow = True
        Me.grdRecap.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdSelfDroitResto
        '
        Me.grdSelfDroitResto.ActiveCell = Nothing
        Me.grdSelfDroitResto.ActiveRow = Nothing
        Me.grdSelfDroitResto.AfficheAjoutPanier = False
        Me.grdSelfDroitResto.AfficheAucuneDonnee = False
        Me.grdSelfDroitResto.AfficheExpand = False
        Me.grdSelfDroitResto.AfficheExportExcel = False
        Me.grdSelfDroitResto.AfficheExportMail = False
        Me.grdSelfDroitResto.AfficheImprimer = False
        Me.grdSelfDroitResto.AfficheLigneActive = False
        Me.grdSelfDroitResto.AfficheNbLigne = False
        Me.grdSelfDroitResto.AfficheNbSelect = False
        Me.grdSelfDroitResto.AfficheRecherche = False
        Me.grdSelfDroitResto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdSelfDroitResto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdSelfDroitResto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdSelfDroitResto.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdSelfDroitResto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdSelfDroitResto.ColonneSelect = Nothing
        Me.grdSelfDroitResto.ColToSearch = Nothing
        Me.grdSelfDroitResto.ColumnsSortedByValue = CType(resources.GetObject("grdSelfDroitResto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSelfDroitResto.CreationFilter = Nothing
        Me.grdSelfDroitResto.DataErrorCellAppearance = Appearance149
        Me.grdSelfDroitResto.DataSource = Nothing
        Me.grdSelfDroitResto.DefaultRowHeight = -1
        Me.grdSelfDroitResto.ExpandDetail = True
        Me.grdSelfDroitResto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdSelfDroitResto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdSelfDroitResto.LigneActive = 0
        resources.ApplyResources(Me.grdSelfDroitResto, "grdSelfDroitResto")
        Me.grdSelfDroitResto.MarqueeText = ""
        Me.grdSelfDroitResto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdSelfDroitResto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdSelfDroitResto.Name = "grdSelfDroitResto"
        Me.grdSelfDroitResto.NbSelect = 0
        Me.grdSelfDroitResto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdSelfDroitResto.RowSelectorWidth = 0
        Me.grdSelfDroitResto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdSelfDroitResto.RowSpacingBefore = -1
        Me.grdSelfDroitResto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdSelfDroitResto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdSelfDroitResto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSelfDroitResto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSelfDroitResto.ToolTipText = ""
        Me.grdSelfDroitResto.UnSelectRow = True
        Me.grdSelfDroitResto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreSelfConfiguration
        '
        Appearance270.BackColor = System.Drawing.Color.Transparent
        Appearance270.ForeColor = System.Drawing.Color.Navy
        Appearance270.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreSelfConfiguration.Appearance = Appearance270
        Me.lblTitreSelfConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitreSelfConfiguration, "lblTitreSelfConfiguration")
        Me.lblTitreSelfConfiguration.Name = "lblTitreSelfConfiguration"
        '
        'lblTitrePlageHoraire
        '
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Appearance33.ForeColor = System.Drawing.Color.Black
        Appearance33.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitrePlageHoraire.Appearance = Appearance33
        Me.lblTitrePlageHoraire.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitrePlageHoraire, "lblTitrePlageHoraire")
        Me.lblTitrePlageHoraire.Name = "lblTitrePlageHoraire"
        '
        'BoutonsSelfConfiguration
        '
        Me.BoutonsSelfConfiguration.Ajout = False
        Me.BoutonsSelfConfiguration.AjoutEnabled = True
        Me.BoutonsSelfConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSelfConfiguration.Cancel = False
        resources.ApplyResources(Me.BoutonsSelfConfiguration, "BoutonsSelfConfiguration")
        Me.BoutonsSelfConfiguration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsSelfConfiguration.Modification = True
        Me.BoutonsSelfConfiguration.ModificationEnabled = True
        Me.BoutonsSelfConfiguration.Name = "BoutonsSelfConfiguration"
        Me.BoutonsSelfConfiguration.Suppression = False
        Me.BoutonsSelfConfiguration.SuppressionEnabled = True
        Me.BoutonsSelfConfiguration.TextAjouter = "Ajouter"
        Me.BoutonsSelfConfiguration.TextAnnuler = "Annuler"
        Me.BoutonsSelfConfiguration.TextModifier = "Modifier"
        Me.BoutonsSelfConfiguration.TextSupprimer = "Supprimer"
        '
        'grpTarif
        '
        Me.grpTarif.BackColor = System.Drawing.Color.Transparent
        Me.grpTarif.Controls.Add(Me.cboSelfTarif)
        Me.grpTarif.Controls.Add(Me.grdSelfTarif)
        resources.ApplyResources(Me.grpTarif, "grpTarif")
        Me.grpTarif.Name = "grpTarif"
        Me.grpTarif.TabStop = False
        '
        'cboSelfTarif
        '
        Appearance187.BackColor = System.Drawing.SystemColors.Window
        Appearance187.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance187.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance187.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboSelfTarif.Appearance = Appearance187
        Me.cboSelfTarif.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboSelfTarif.DisplayLayout.Appearance = Appearance40
        Me.cboSelfTarif.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSelfTarif.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSelfTarif.DisplayLayout.GroupByBox.Appearance = Appearance41
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSelfTarif.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance43
        Me.cboSelfTarif.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSelfTarif.DisplayLayout.GroupByBox.Prompt = resources.GetString("cboSelfTarif.DisplayLayout.GroupByBox.Prompt")
        Appearance12r.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance12r.BackColor2 = System.Drawing.SystemColors.Control
        Appearance12r.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12r.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSelfTarif.DisplayLayout.GroupByBox.PromptAppearance = Appearance12r
        Me.cboSelfTarif.DisplayLayout.MaxColScrollRegions = 1
        Me.cboSelfTarif.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboSelfTarif.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance44.BackColor = System.Drawing.SystemColors.Highlight
        Appearance44.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboSelfTarif.DisplayLayout.Override.ActiveRowAppearance = Appearance44
        Me.cboSelfTarif.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboSelfTarif.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Me.cboSelfTarif.DisplayLayout.Override.CardAreaAppearance = Appearance23
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Appearance24.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboSelfTarif.DisplayLayout.Override.CellAppearance = Appearance24
        Me.cboSelfTarif.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cboSelfTarif.DisplayLayout.Override.CellPadding = 0
        Appearance25.BackColor = System.Drawing.SystemColors.Control
        Appearance25.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance25.BackGradientAlignment = Infragistics.Win.GradientAlignment.[Element]
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance25.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSelfTarif.DisplayLayout.Override.GroupByRowAppearance = Appearance25
        resources.ApplyResources(Appearance26r, "Appearance57")
        Me.cboSelfTarif.DisplayLayout.Override.HeaderAppearance = Appearance26r
        Me.cboSelfTarif.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboSelfTarif.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.Color.Silver
        Me.cboSelfTarif.DisplayLayout.Override.RowAppearance = Appearance27
        Me.cboSelfTarif.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboSelfTarif.DisplayLayout.Override.TemplateAddRowAppearance = Appearance28
        Me.cboSelfTarif.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboSelfTarif.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboSelfTarif.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboSelfTarif.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        resources.ApplyResources(Me.cboSelfTarif, "cboSelfTarif")
        Me.cboSelfTarif.MaxDropDownItems = 20
        Me.cboSelfTarif.Name = "cboSelfTarif"
        '
        'grdSelfTarif
        '
        Me.grdSelfTarif.ActiveCell = Nothing
        Me.grdSelfTarif.ActiveRow = Nothing
        Me.grdSelfTarif.AfficheAjoutPanier = False
        Me.grdSelfTarif.AfficheAucuneDonnee = False
        Me.grdSelfTarif.AfficheExpand = False
        Me.grdSelfTarif.AfficheExportExcel = False
        Me.grdSelfTarif.AfficheExportMail = False
        Me.grdSelfTarif.AfficheImprimer = False
        Me.grdSelfTarif.AfficheLigneActive = False
        Me.grdSelfTarif.AfficheNbLigne = False
        Me.grdSelfTarif.AfficheNbSelect = False
        Me.grdSelfTarif.AfficheRecherche = False
        Me.grdSelfTarif.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdSelfTarif.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdSelfTarif.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSelfTarif.BackColor = System.Drawing.Color.WhiteSmoke
        Me.grdSelfTarif.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdSelfTarif.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdSelfTarif.ColonneSelect = Nothing
        Me.grdSelfTarif.ColToSearch = Nothing
        Me.grdSelfTarif.ColumnsSortedByValue = CType(resources.GetObject("grdSelfTarif.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSelfTarif.CreationFilter = Nothing
        Me.grdSelfTarif.DataErrorCellAppearance = Appearance75
        Me.grdSelfTarif.DataSource = Nothing
        Me.grdSelfTarif.DefaultRowHeight = -1
        Me.grdSelfTarif.ExpandDetail = True
        Me.grdSelfTarif.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
        Me.grdSelfTarif.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdSelfTarif.LigneActive = 0
        resources.ApplyResources(Me.grdSelfTarif, "grdSelfTarif")
        Me.grdSelfTarif.MarqueeText = ""
        Me.grdSelfTarif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdSelfTarif.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdSelfTarif.Name = "grdSelfTarif"
        Me.grdSelfTarif.NbSelect = 0
        Me.grdSelfTarif.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.grdSelfTarif.RowSelectorWidth = 0
        Me.grdSelfTarif.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Me.grdSelfTarif.RowSpacingBefore = -1
        Me.grdSelfTarif.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdSelfTarif.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdSelfTarif.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSelfTarif.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSelfTarif.ToolTipText = ""
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo12")
        Me.ToolTip.SetUltraToolTip(Me.grdSelfTarif, UltraToolTipInfo1)
        Me.grdSelfTarif.UnSelectRow = True
        Me.grdSelfTarif.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageSelfHistorique
        '
        Me.tabPageSelfHistorique.Controls.Add(Me.cmdRecalculPassage)
        Me.tabPageSelfHistorique.Controls.Add(Me.grpRepas)
        Me.tabPageSelfHistorique.Controls.Add(Me.chkPassageRefuse)
        Me.tabPageSelfHistorique.Controls.Add(Me.chkPassageValide)
        Me.tabPageSelfHistorique.Controls.Add(Me.pnlTotalPassage)
        Me.tabPageSelfHistorique.Controls.Add(Me.cmdAvisAbsence)
        Me.tabPageSelfHistorique.Controls.Add(Me.imgTitreSelfHistorique)
        Me.tabPageSelfHistorique.Controls.Add(Me.cmdPrintHistoSelf)
        Me.tabPageSelfHistorique.Controls.Add(Me.grpPeriode)
        Me.tabPageSelfHistorique.Controls.Add(Me.grdSelfHistorique)
        Me.tabPageSelfHistorique.Controls.Add(Me.lblTitreSelfHistorique)
        resources.ApplyResources(Me.tabPageSelfHistorique, "tabPageSelfHistorique")
        Me.tabPageSelfHistorique.Name = "tabPageSelfHistorique"
        '
        'cmdRecalculPassage
        '
        resources.ApplyResources(Me.cmdRecalculPassage, "cmdRecalculPassage")
        Appearance45.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        Me.cmdRecalculPassage.Appearance = Appearance45
        Me.cmdRecalculPassage.Name = "cmdRecalculPassage"
        resources.ApplyResources(UltraToolTipInfo2, "UltraToolTipInfo1")
        Me.ToolTip.SetUltraToolTip(Me.cmdRecalculPassage, UltraToolTipInfo2)
        '
        'grpRepas
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Me.grpRepas.Appearance = Appearance16
        Me.grpRepas.Controls.Add(Me.BoutonsSelfHistorique)
        Appearance64.ForeColor = System.Drawing.Color.Blue
        Appearance64.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpRepas.HeaderAppearance = Appearance64
        resources.ApplyResources(Me.grpRepas, "grpRepas")
        Me.grpRepas.Name = "grpRepas"
        '
        'BoutonsSelfHistorique
        '
        Me.BoutonsSelfHistorique.Ajout = True
        Me.BoutonsSelfHistorique.AjoutEnabled = True
        Me.BoutonsSelfHistorique.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSelfHistorique.Cancel = False
        resources.ApplyResources(Me.BoutonsSelfHistorique, "BoutonsSelfHistorique")
        Me.BoutonsSelfHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsSelfHistorique.Modification = False
        Me.BoutonsSelfHistorique.ModificationEnabled = True
        Me.BoutonsSelfHistorique.Name = "BoutonsSelfHistorique"
        Me.BoutonsSelfHistorique.Suppression = True
        Me.BoutonsSelfHistorique.SuppressionEnabled = True
        Me.BoutonsSelfHistorique.TextAjouter = "Ajouter"
        Me.BoutonsSelfHistorique.TextAnnuler = "Annuler"
        Me.BoutonsSelfHistorique.TextModifier = "Modifier"
        Me.BoutonsSelfHistorique.TextSupprimer = "Supprimer"
        '
        'chkPassageRefuse
        '
        resources.ApplyResources(Me.chkPassageRefuse, "chkPassageRefuse")
        Me.chkPassageRefuse.BackColor = System.Drawing.Color.Transparent
        Me.chkPassageRefuse.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkPassageRefuse.Name = "chkPassageRefuse"
        resources.ApplyResources(UltraToolTipInfo3, "UltraToolTipInfo2")
        Me.ToolTip.SetUltraToolTip(Me.chkPassageRefuse, UltraToolTipInfo3)
        '
        'chkPassageValide
        '
        resources.ApplyResources(Me.chkPassageValide, "chkPassageValide")
        Me.chkPassageValide.BackColor = System.Drawing.Color.Transparent
        Me.chkPassageValide.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkPassageValide.Checked = True
        Me.chkPassageValide.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPassageValide.Name = "chkPassageValide"
        resources.ApplyResources(UltraToolTipInfo4, "UltraToolTipInfo3")
        Me.ToolTip.SetUltraToolTip(Me.chkPassageValide, UltraToolTipInfo4)
        '
        'pnlTotalPassage
        '
        Me.pnlTotalPassage.BackColor = System.Drawing.Color.Transparent
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbDiner)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbGouter)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbDejeuner)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbCollation)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbDiner)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbGouter)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbDejeuner)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbCollation)
        Me.pnlTotalPassage.Controls.Add(Me.lblNbPetitDej)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreNbPetitDej)
        Me.pnlTotalPassage.Controls.Add(Me.lblTitreTotalPassage)
        resources.ApplyResources(Me.pnlTotalPassage, "pnlTotalPassage")
        Me.pnlTotalPassage.Name = "pnlTotalPassage"
        '
        'lblTitreNbDiner
        '
        resources.ApplyResources(Me.lblTitreNbDiner, "lblTitreNbDiner")
        Me.lblTitreNbDiner.Name = "lblTitreNbDiner"
        '
        'lblTitreNbGouter
        '
        resources.ApplyResources(Me.lblTitreNbGouter, "lblTitreNbGouter")
        Me.lblTitreNbGouter.Name = "lblTitreNbGouter"
        '
        'lblTitreNbDejeuner
        '
        resources.ApplyResources(Me.lblTitreNbDejeuner, "lblTitreNbDejeuner")
        Me.lblTitreNbDejeuner.Name = "lblTitreNbDejeuner"
        '
        'lblTitreNbCollation
        '
        resources.ApplyResources(Me.lblTitreNbCollation, "lblTitreNbCollation")
        Me.lblTitreNbCollation.Name = "lblTitreNbCollation"
        '
        'lblNbDiner
        '
        resources.ApplyResources(Me.lblNbDiner, "lblNbDiner")
        Me.lblNbDiner.Name = "lblNbDiner"
        '
        'lblNbGouter
        '
        resources.ApplyResources(Me.lblNbGouter, "lblNbGouter")
        Me.lblNbGouter.Name = "lblNbGouter"
        '
        'lblNbDejeuner
        '
        resources.ApplyResources(Me.lblNbDejeuner, "lblNbDejeuner")
        Me.lblNbDejeuner.Name = "lblNbDejeuner"
        '
        'lblNbCollation
        '
        resources.ApplyResources(Me.lblNbCollation, "lblNbCollation")
        Me.lblNbCollation.Name = "lblNbCollation"
        '
        'lblNbPetitDej
        '
        resources.ApplyResources(Me.lblNbPetitDej, "lblNbPetitDej")
        Me.lblNbPetitDej.Name = "lblNbPetitDej"
        '
        'lblTitreNbPetitDej
        '
        resources.ApplyResources(Me.lblTitreNbPetitDej, "lblTitreNbPetitDej")
        Me.lblTitreNbPetitDej.Name = "lblTitreNbPetitDej"
        '
        'lblTitreTotalPassage
        '
        resources.ApplyResources(Me.lblTitreTotalPassage, "lblTitreTotalPassage")
        Me.lblTitreTotalPassage.Name = "lblTitreTotalPassage"
        '
        'cmdAvisAbsence
        '
        resources.ApplyResources(Me.cmdAvisAbsence, "cmdAvisAbsence")
        Appearance34.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        Me.cmdAvisAbsence.Appearance = Appearance34
        Me.cmdAvisAbsence.ImageSize = New System.Drawing.Size(13, 16)
        Me.cmdAvisAbsence.Name = "cmdAvisAbsence"
        resources.ApplyResources(UltraToolTipInfo5, "UltraToolTipInfo4")
        Me.ToolTip.SetUltraToolTip(Me.cmdAvisAbsence, UltraToolTipInfo5)
        '
        'imgTitreSelfHistorique
        '
        Me.imgTitreSelfHistorique.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreSelfHistorique.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreSelfHistorique.Image = CType(resources.GetObject("imgTitreSelfHistorique.Image"), Object)
        resources.ApplyResources(Me.imgTitreSelfHistorique, "imgTitreSelfHistorique")
        Me.imgTitreSelfHistorique.Name = "imgTitreSelfHistorique"
        '
        'cmdPrintHistoSelf
        '
        Me.cmdPrintHistoSelf.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdPrintHistoSelf, "cmdPrintHistoSelf")
        Me.cmdPrintHistoSelf.Name = "cmdPrintHistoSelf"
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtSelfHisto)
        resources.ApplyResources(Me.grpPeriode, "grpPeriode")
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.TabStop = False
        '
        'dtSelfHisto
        '
        Me.dtSelfHisto.BackColor = System.Drawing.Color.Transparent
        Me.dtSelfHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtSelfHisto.HeureVisible = False
        resources.ApplyResources(Me.dtSelfHisto, "dtSelfHisto")
        Me.dtSelfHisto.MonthPeriode = False
        Me.dtSelfHisto.Name = "dtSelfHisto"
        Me.dtSelfHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        '
        'grdSelfHistorique
        '
        Me.grdSelfHistorique.ActiveCell = Nothing
        Me.grdSelfHistorique.ActiveRow = Nothing
        Me.grdSelfHistorique.AfficheAjoutPanier = False
        Me.grdSelfHistorique.AfficheAucuneDonnee = False
        Me.grdSelfHistorique.AfficheExpand = True
        Me.grdSelfHistorique.AfficheExportExcel = True
        Me.grdSelfHistorique.AfficheExportMail = False
        Me.grdSelfHistorique.AfficheImprimer = False
        Me.grdSelfHistorique.AfficheLigneActive = False
        Me.grdSelfHistorique.AfficheNbLigne = True
        Me.grdSelfHistorique.AfficheNbSelect = False
        Me.grdSelfHistorique.AfficheRecherche = False
        Me.grdSelfHistorique.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdSelfHistorique.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        resources.ApplyResources(Me.grdSelfHistorique, "grdSelfHistorique")
        Me.grdSelfHistorique.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSelfHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdSelfHistorique.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdSelfHistorique.ColonneSelect = Nothing
        Me.grdSelfHistorique.ColToSearch = Nothing
        Me.grdSelfHistorique.ColumnsSortedByValue = CType(resources.GetObject("grdSelfHistorique.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSelfHistorique.CreationFilter = Nothing
        Me.grdSelfHistorique.DataErrorCellAppearance = Appearance35
        Me.grdSelfHistorique.DataSource = Nothing
        Me.grdSelfHistorique.DefaultRowHeight = -1
        Me.grdSelfHistorique.ExpandDetail = True
        Me.grdSelfHistorique.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdSelfHistorique.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdSelfHistorique.LigneActive = 0
        Me.grdSelfHistorique.MarqueeText = ""
        Me.grdSelfHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdSelfHistorique.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdSelfHistorique.Name = "grdSelfHistorique"
        Me.grdSelfHistorique.NbSelect = 0
        Me.grdSelfHistorique.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdSelfHistorique.RowSelectorWidth = 0
        Me.grdSelfHistorique.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdSelfHistorique.RowSpacingBefore = -1
        Me.grdSelfHistorique.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdSelfHistorique.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdSelfHistorique.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSelfHistorique.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSelfHistorique.ToolTipText = ""
        Me.grdSelfHistorique.UnSelectRow = True
        Me.grdSelfHistorique.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreSelfHistorique
        '
        Appearance46.BackColor = System.Drawing.Color.Transparent
        Appearance46.ForeColor = System.Drawing.Color.Navy
        Appearance46.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreSelfHistorique.Appearance = Appearance46
        Me.lblTitreSelfHistorique.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitreSelfHistorique, "lblTitreSelfHistorique")
        Me.lblTitreSelfHistorique.Name = "lblTitreSelfHistorique"
        '
        'tabPageSelfAnnuel
        '
        Me.tabPageSelfAnnuel.Controls.Add(Me.optTypeSelfAnnuel)
        Me.tabPageSelfAnnuel.Controls.Add(Me.imgTitreSelfAnnuel)
        Me.tabPageSelfAnnuel.Controls.Add(Me.cmdPrintSelfAnnuel)
        Me.tabPageSelfAnnuel.Controls.Add(Me.grdSelfAnnuel)
        Me.tabPageSelfAnnuel.Controls.Add(Me.lblTitreSelfAnnuel)
        resources.ApplyResources(Me.tabPageSelfAnnuel, "tabPageSelfAnnuel")
        Me.tabPageSelfAnnuel.Name = "tabPageSelfAnnuel"
        '
        'optTypeSelfAnnuel
        '
        Appearance98.BackColor = System.Drawing.Color.Transparent
        Appearance98.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance98.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Me.optTypeSelfAnnuel.Appearance = Appearance98
        Me.optTypeSelfAnnuel.BackColor = System.Drawing.Color.Transparent
        Me.optTypeSelfAnnuel.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optTypeSelfAnnuel.CheckedIndex = 0
        ValueListItem1.DataValue = "AnneeSco"
        resources.ApplyResources(ValueListItem1, "ValueListItem1")
        ValueListItem2.DataValue = "J-12"
        resources.ApplyResources(ValueListItem2, "ValueListItem2")
        Me.optTypeSelfAnnuel.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optTypeSelfAnnuel.ItemSpacingHorizontal = 30
        resources.ApplyResources(Me.optTypeSelfAnnuel, "optTypeSelfAnnuel")
        Me.optTypeSelfAnnuel.Name = "optTypeSelfAnnuel"
        Me.optTypeSelfAnnuel.TextIndentation = 4
        '
        'imgTitreSelfAnnuel
        '
        Me.imgTitreSelfAnnuel.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreSelfAnnuel.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreSelfAnnuel.Image = CType(resources.GetObject("imgTitreSelfAnnuel.Image"), Object)
        resources.ApplyResources(Me.imgTitreSelfAnnuel, "imgTitreSelfAnnuel")
        Me.imgTitreSelfAnnuel.Name = "imgTitreSelfAnnuel"
        '
        'cmdPrintSelfAnnuel
        '
        Me.cmdPrintSelfAnnuel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdPrintSelfAnnuel, "cmdPrintSelfAnnuel")
        Me.cmdPrintSelfAnnuel.Name = "cmdPrintSelfAnnuel"
        '
        'grdSelfAnnuel
        '
        Me.grdSelfAnnuel.ActiveCell = Nothing
        Me.grdSelfAnnuel.ActiveRow = Nothing
        Me.grdSelfAnnuel.AfficheAjoutPanier = False
        Me.grdSelfAnnuel.AfficheAucuneDonnee = False
        Me.grdSelfAnnuel.AfficheExpand = False
        Me.grdSelfAnnuel.AfficheExportExcel = False
        Me.grdSelfAnnuel.AfficheExportMail = False
        Me.grdSelfAnnuel.AfficheImprimer = False
        Me.grdSelfAnnuel.AfficheLigneActive = False
        Me.grdSelfAnnuel.AfficheNbLigne = False
        Me.grdSelfAnnuel.AfficheNbSelect = False
        Me.grdSelfAnnuel.AfficheRecherche = False
        Me.grdSelfAnnuel.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdSelfAnnuel.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        resources.ApplyResources(Me.grdSelfAnnuel, "grdSelfAnnuel")
        Me.grdSelfAnnuel.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSelfAnnuel.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdSelfAnnuel.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdSelfAnnuel.ColonneSelect = Nothing
        Me.grdSelfAnnuel.ColToSearch = Nothing
        Me.grdSelfAnnuel.ColumnsSortedByValue = CType(resources.GetObject("grdSelfAnnuel.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSelfAnnuel.CreationFilter = Nothing
        Me.grdSelfAnnuel.DataErrorCellAppearance = Appearance47
        Me.grdSelfAnnuel.DataSource = Nothing
        Me.grdSelfAnnuel.DefaultRowHeight = -1
        Me.grdSelfAnnuel.ExpandDetail = True
        Me.grdSelfAnnuel.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdSelfAnnuel.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdSelfAnnuel.LigneActive = 0
        Me.grdSelfAnnuel.MarqueeText = ""
        Me.grdSelfAnnuel.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdSelfAnnuel.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdSelfAnnuel.Name = "grdSelfAnnuel"
        Me.grdSelfAnnuel.NbSelect = 0
        Me.grdSelfAnnuel.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdSelfAnnuel.RowSelectorWidth = 0
        Me.grdSelfAnnuel.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdSelfAnnuel.RowSpacingBefore = -1
        Me.grdSelfAnnuel.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdSelfAnnuel.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdSelfAnnuel.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSelfAnnuel.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSelfAnnuel.ToolTipText = ""
        Me.grdSelfAnnuel.UnSelectRow = True
        Me.grdSelfAnnuel.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreSelfAnnuel
        '
        Appearance29r.BackColor = System.Drawing.Color.Transparent
        Appearance29r.ForeColor = System.Drawing.Color.Navy
        Appearance29r.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreSelfAnnuel.Appearance = Appearance29r
        Me.lblTitreSelfAnnuel.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitreSelfAnnuel, "lblTitreSelfAnnuel")
        Me.lblTitreSelfAnnuel.Name = "lblTitreSelfAnnuel"
        '
        'tabPageSelfAides
        '
        Me.tabPageSelfAides.Controls.Add(Me.cmdInfosFoyer)
        Me.tabPageSelfAides.Controls.Add(Me.grdHoteAide)
        Me.tabPageSelfAides.Controls.Add(Me.lnkPropagerAide)
        Me.tabPageSelfAides.Controls.Add(Me.lblTitreHoteAide)
        Me.tabPageSelfAides.Controls.Add(Me.pnlAttribAide)
        Me.tabPageSelfAides.Controls.Add(Me.grdAideHistorique)
        Me.tabPageSelfAides.Controls.Add(Me.grpPeriodeAide)
        Me.tabPageSelfAides.Controls.Add(Me.imgTitreAide)
        Me.tabPageSelfAides.Controls.Add(Me.lblTitreSelfAides)
        resources.ApplyResources(Me.tabPageSelfAides, "tabPageSelfAides")
        Me.tabPageSelfAides.Name = "tabPageSelfAides"
        '
        'cmdInfosFoyer
        '
        Appearance30.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        Me.cmdInfosFoyer.Appearance = Appearance30
        resources.ApplyResources(Me.cmdInfosFoyer, "cmdInfosFoyer")
        Me.cmdInfosFoyer.Name = "cmdInfosFoyer"
        '
        'grdHoteAide
        '
        Me.grdHoteAide.ActiveCell = Nothing
        Me.grdHoteAide.ActiveRow = Nothing
        Me.grdHoteAide.AfficheAjoutPanier = False
        Me.grdHoteAide.AfficheAucuneDonnee = False
        Me.grdHoteAide.AfficheExpand = False
        Me.grdHoteAide.AfficheExportExcel = False
        Me.grdHoteAide.AfficheExportMail = False
        Me.grdHoteAide.AfficheImprimer = False
        Me.grdHoteAide.AfficheLigneActive = False
        Me.grdHoteAide.AfficheNbLigne = False
        Me.grdHoteAide.AfficheNbSelect = False
        Me.grdHoteAide.AfficheRecherche = False
        Me.grdHoteAide.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHoteAide.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHoteAide.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteAide.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHoteAide.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHoteAide.ColonneSelect = Nothing
        Me.grdHoteAide.ColToSearch = Nothing
        Me.grdHoteAide.ColumnsSortedByValue = CType(resources.GetObject("grdHoteAide.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteAide.CreationFilter = Nothing
        Me.grdHoteAide.DataErrorCellAppearance = Appearance32
        Me.grdHoteAide.DataSource = Nothing
        Me.grdHoteAide.DefaultRowHeight = -1
        Me.grdHoteAide.ExpandDetail = True
        Me.grdHoteAide.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHoteAide.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHoteAide.LigneActive = 0
        resources.ApplyResources(Me.grdHoteAide, "grdHoteAide")
        Me.grdHoteAide.MarqueeText = ""
        Me.grdHoteAide.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdHoteAide.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdHoteAide.Name = "grdHoteAide"
        Me.grdHoteAide.NbSelect = 0
        Me.grdHoteAide.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteAide.RowSelectorWidth = 0
        Me.grdHoteAide.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHoteAide.RowSpacingBefore = -1
        Me.grdHoteAide.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdHoteAide.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteAide.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteAide.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteAide.ToolTipText = ""
        Me.grdHoteAide.UnSelectRow = True
        Me.grdHoteAide.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lnkPropagerAide
        '
        resources.ApplyResources(Me.lnkPropagerAide, "lnkPropagerAide")
        Me.lnkPropagerAide.Name = "lnkPropagerAide"
        Me.lnkPropagerAide.ToolTipText = "Diffuse cette configuration des Aides vers une sélection d'individus."
        '
        'lblTitreHoteAide
        '
        Appearance48.BackColor = System.Drawing.Color.Transparent
        Appearance48.ForeColor = System.Drawing.Color.Black
        Appearance48.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreHoteAide.Appearance = Appearance48
        Me.lblTitreHoteAide.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitreHoteAide, "lblTitreHoteAide")
        Me.lblTitreHoteAide.Name = "lblTitreHoteAide"
        '
        'pnlAttribAide
        '
        Me.pnlAttribAide.BackColor = System.Drawing.Color.Transparent
        Me.pnlAttribAide.Controls.Add(Me.BoutonsHoteAide)
        Me.pnlAttribAide.Controls.Add(Me.cmdPrintDecisionAide)
        Me.pnlAttribAide.Controls.Add(Me.cmdPrintAvisFamille)
        Me.pnlAttribAide.Controls.Add(Me.cmdPrintHistoAide)
        Me.pnlAttribAide.Controls.Add(Me.BoutonsAideHistorique)
        resources.ApplyResources(Me.pnlAttribAide, "pnlAttribAide")
        Me.pnlAttribAide.Name = "pnlAttribAide"
        '
        'BoutonsHoteAide
        '
        Me.BoutonsHoteAide.Ajout = False
        Me.BoutonsHoteAide.AjoutEnabled = True
        resources.ApplyResources(Me.BoutonsHoteAide, "BoutonsHoteAide")
        Me.BoutonsHoteAide.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHoteAide.Cancel = False
        Me.BoutonsHoteAide.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsHoteAide.Modification = True
        Me.BoutonsHoteAide.ModificationEnabled = True
        Me.BoutonsHoteAide.Name = "BoutonsHoteAide"
        Me.BoutonsHoteAide.Suppression = False
        Me.BoutonsHoteAide.SuppressionEnabled = True
        Me.BoutonsHoteAide.TextAjouter = "Ajouter"
        Me.BoutonsHoteAide.TextAnnuler = "Annuler"
        Me.BoutonsHoteAide.TextModifier = "Modifier"
        Me.BoutonsHoteAide.TextSupprimer = "Supprimer"
        '
        'cmdPrintDecisionAide
        '
        resources.ApplyResources(Me.cmdPrintDecisionAide, "cmdPrintDecisionAide")
        Appearance49.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        Me.cmdPrintDecisionAide.Appearance = Appearance49
        Me.cmdPrintDecisionAide.ImageSize = New System.Drawing.Size(13, 16)
        Me.cmdPrintDecisionAide.Name = "cmdPrintDecisionAide"
        resources.ApplyResources(UltraToolTipInfo6, "UltraToolTipInfo5")
        Me.ToolTip.SetUltraToolTip(Me.cmdPrintDecisionAide, UltraToolTipInfo6)
        '
        'cmdPrintAvisFamille
        '
        resources.ApplyResources(Me.cmdPrintAvisFamille, "cmdPrintAvisFamille")
        Appearance50.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        Me.cmdPrintAvisFamille.Appearance = Appearance50
        Me.cmdPrintAvisFamille.ImageSize = New System.Drawing.Size(13, 16)
        Me.cmdPrintAvisFamille.Name = "cmdPrintAvisFamille"
        resources.ApplyResources(UltraToolTipInfo7r, "UltraToolTipInfo6")
        Me.ToolTip.SetUltraToolTip(Me.cmdPrintAvisFamille, UltraToolTipInfo7r)
        '
        'cmdPrintHistoAide
        '
        resources.ApplyResources(Me.cmdPrintHistoAide, "cmdPrintHistoAide")
        Me.cmdPrintHistoAide.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintHistoAide.Name = "cmdPrintHistoAide"
        '
        'BoutonsAideHistorique
        '
        Me.BoutonsAideHistorique.Ajout = True
        Me.BoutonsAideHistorique.AjoutEnabled = True
        resources.ApplyResources(Me.BoutonsAideHistorique, "BoutonsAideHistorique")
        Me.BoutonsAideHistorique.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsAideHistorique.Cancel = False
        Me.BoutonsAideHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsAideHistorique.Modification = False
        Me.BoutonsAideHistorique.ModificationEnabled = True
        Me.BoutonsAideHistorique.Name = "BoutonsAideHistorique"
        Me.BoutonsAideHistorique.Suppression = True
        Me.BoutonsAideHistorique.SuppressionEnabled = True
        Me.BoutonsAideHistorique.TextAjouter = "Ajouter"
        Me.BoutonsAideHistorique.TextAnnuler = "Annuler"
        Me.BoutonsAideHistorique.TextModifier = "Modifier"
        Me.BoutonsAideHistorique.TextSupprimer = "Supprimer"
        '
        'grdAideHistorique
        '
        Me.grdAideHistorique.ActiveCell = Nothing
        Me.grdAideHistorique.ActiveRow = Nothing
        Me.grdAideHistorique.AfficheAjoutPanier = False
        Me.grdAideHistorique.AfficheAucuneDonnee = False
        Me.grdAideHistorique.AfficheExpand = True
        Me.grdAideHistorique.AfficheExportExcel = False
        Me.grdAideHistorique.AfficheExportMail = False
        Me.grdAideHistorique.AfficheImprimer = False
        Me.grdAideHistorique.AfficheLigneActive = False
        Me.grdAideHistorique.AfficheNbLigne = True
        Me.grdAideHistorique.AfficheNbSelect = False
        Me.grdAideHistorique.AfficheRecherche = False
        Me.grdAideHistorique.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdAideHistorique.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        resources.ApplyResources(Me.grdAideHistorique, "grdAideHistorique")
        Me.grdAideHistorique.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdAideHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdAideHistorique.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdAideHistorique.ColonneSelect = Nothing
        Me.grdAideHistorique.ColToSearch = Nothing
        Me.grdAideHistorique.ColumnsSortedByValue = CType(resources.GetObject("grdAideHistorique.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdAideHistorique.CreationFilter = Nothing
        Me.grdAideHistorique.DataErrorCellAppearance = Appearance36
        Me.grdAideHistorique.DataSource = Nothing
        Me.grdAideHistorique.DefaultRowHeight = -1
        Me.grdAideHistorique.ExpandDetail = True
        Me.grdAideHistorique.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdAideHistorique.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdAideHistorique.LigneActive = 0
        Me.grdAideHistorique.MarqueeText = ""
        Me.grdAideHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdAideHistorique.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdAideHistorique.Name = "grdAideHistorique"
        Me.grdAideHistorique.NbSelect = 0
        Me.grdAideHistorique.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdAideHistorique.RowSelectorWidth = 0
        Me.grdAideHistorique.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdAideHistorique.RowSpacingBefore = -1
        Me.grdAideHistorique.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdAideHistorique.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdAideHistorique.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdAideHistorique.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdAideHistorique.ToolTipText = ""
        Me.grdAideHistorique.UnSelectRow = True
        Me.grdAideHistorique.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpPeriodeAide
        '
        Me.grpPeriodeAide.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeAide.Controls.Add(Me.dtAideHisto)
        resources.ApplyResources(Me.grpPeriodeAide, "grpPeriodeAide")
        Me.grpPeriodeAide.Name = "grpPeriodeAide"
        Me.grpPeriodeAide.TabStop = False
        '
        'dtAideHisto
        '
        Me.dtAideHisto.BackColor = System.Drawing.Color.Transparent
        Me.dtAideHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtAideHisto.HeureVisible = False
        resources.ApplyResources(Me.dtAideHisto, "dtAideHisto")
        Me.dtAideHisto.MonthPeriode = False
        Me.dtAideHisto.Name = "dtAideHisto"
        Me.dtAideHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        '
        'imgTitreAide
        '
        Me.imgTitreAide.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreAide.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreAide.Image = CType(resources.GetObject("imgTitreAide.Image"), Object)
        resources.ApplyResources(Me.imgTitreAide, "imgTitreAide")
        Me.imgTitreAide.Name = "imgTitreAide"
        '
        'lblTitreSelfAides
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Appearance17.ForeColor = System.Drawing.Color.Navy
        Appearance17.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreSelfAides.Appearance = Appearance17
        Me.lblTitreSelfAides.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitreSelfAides, "lblTitreSelfAides")
        Me.lblTitreSelfAides.Name = "lblTitreSelfAides"
        '
        'imgTitreSelf
        '
        Me.imgTitreSelf.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreSelf.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreSelf.Image = CType(resources.GetObject("imgTitreSelf.Image"), Object)
        resources.ApplyResources(Me.imgTitreSelf, "imgTitreSelf")
        Me.imgTitreSelf.Name = "imgTitreSelf"
        '
        'tabSelf
        '
        Appearance37.BackColor = System.Drawing.Color.BlanchedAlmond
        Appearance37.BackColor2 = System.Drawing.Color.LightSalmon
        Appearance37.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.tabSelf.ActiveTabAppearance = Appearance37
        resources.ApplyResources(Me.tabSelf, "tabSelf")
        Appearance9rs.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance9rs.BorderColor = System.Drawing.Color.Silver
        Me.tabSelf.Appearance = Appearance9rs
        Me.tabSelf.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance10r.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance10r.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabSelf.ClientAreaAppearance = Appearance10r
        Me.tabSelf.Controls.Add(Me.tabPageSelfCongiguration)
        Me.tabSelf.Controls.Add(Me.tabSharedPageAccesSelf)
        Me.tabSelf.Controls.Add(Me.tabPageSelfHistorique)
        Me.tabSelf.Controls.Add(Me.tabPageSelfAides)
        Me.tabSelf.Controls.Add(Me.tabPageSelfAnnuel)
        Me.tabSelf.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-8)
        Me.tabSelf.MinTabWidth = 95
        Me.tabSelf.Name = "tabSelf"
        Me.tabSelf.SharedControlsPage = Me.tabSharedPageAccesSelf
        Me.tabSelf.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabSelf.TabHeaderAreaAppearance = Appearance51
        UltraTab7.Key = "Configuration"
        UltraTab7.TabPage = Me.tabPageSelfCongiguration
        resources.ApplyResources(UltraTab7, "UltraTab1")
        UltraTab8.Key = "Historique"
        UltraTab8.TabPage = Me.tabPageSelfHistorique
        resources.ApplyResources(UltraTab8, "UltraTab2")
        UltraTab9.Key = "Annuel"
        UltraTab9.TabPage = Me.tabPageSelfAnnuel
        resources.ApplyResources(UltraTab9, "UltraTab3")
        UltraTab10.Key = "Aides"
        UltraTab10.TabPage = Me.tabPageSelfAides
        resources.ApplyResources(UltraTab10, "UltraTab4")
        Me.tabSelf.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab7, UltraTab8, UltraTab9, UltraTab10})
        Me.tabSelf.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabSelf.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
        '
        'tabSharedPageAccesSelf
        '
        resources.ApplyResources(Me.tabSharedPageAccesSelf, "tabSharedPageAccesSelf")
        Me.tabSharedPageAccesSelf.Name = "tabSharedPageAccesSelf"
        '
        'lblTitreSelf
        '
        Appearance38.BackColor = System.Drawing.Color.Transparent
        Appearance38.ForeColor = System.Drawing.Color.MediumBlue
        Appearance38.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreSelf.Appearance = Appearance38
        Me.lblTitreSelf.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitreSelf, "lblTitreSelf")
        Me.lblTitreSelf.Name = "lblTitreSelf"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'ToolTip
        '
        Me.ToolTip.ContainingControl = Me
        '
        'TS_HoteSelf
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.imgTitreSelf)
        Me.Controls.Add(Me.tabSelf)
        Me.Controls.Add(Me.lblTitreSelf)
        Me.Name = "TS_HoteSelf"
        resources.ApplyResources(Me, "$this")
        Me.tabPageSelfCongiguration.ResumeLayout(False)
        Me.tabPageSelfCongiguration.PerformLayout()
        CType(Me.cboSemaine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpForfaitModule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpForfaitModule.ResumeLayout(False)
        CType(Me.grpProfil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfil.ResumeLayout(False)
        Me.grpTarif.ResumeLayout(False)
        Me.grpTarif.PerformLayout()
        CType(Me.cboSelfTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSelfHistorique.ResumeLayout(False)
        CType(Me.grpRepas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRepas.ResumeLayout(False)
        Me.pnlTotalPassage.ResumeLayout(False)
        Me.pnlTotalPassage.PerformLayout()
        Me.grpPeriode.ResumeLayout(False)
        Me.tabPageSelfAnnuel.ResumeLayout(False)
        CType(Me.optTypeSelfAnnuel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSelfAides.ResumeLayout(False)
        Me.pnlAttribAide.ResumeLayout(False)
        Me.grpPeriodeAide.ResumeLayout(False)
        CType(Me.tabSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSelf.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
