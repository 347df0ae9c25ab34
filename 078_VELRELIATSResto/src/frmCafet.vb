' Lays out the cafeteria screen as a tab control docked in pnlForm, with six tabs: history,
' editions, absences, articles, buttons and configuration. Editions and configuration each hold
' their own nested tab control. The period, meal, cash-register, printer and print controls sit on
' the edition tabs' shared page, so every edition tab shows them.
Imports VELRELIA.TSResto.Ressource
Imports VELRELIA.Forms
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.ControlsLook
Imports VELRELIA.Database
Imports VELRELIA.Annexe
Imports VELRELIA.Affichage
Imports VELRELIA.Validation
Imports VELRELIA.Conversion
Imports VELRELIA.Graphisme
Imports VELRELIA.Edition
Imports VELRELIA.TSCompta
Imports VELRELIA.TSCompta.Ressource
Imports VELRELIA.TSReserv.Ressource
Imports VELRELIA.Passe

Imports VELRELIA.TSPda.Common
Imports VELRELIA.TSPda.Server
Imports System.ComponentModel
Imports VELRELIA.TSPda.Commands


Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class frmCafet
    Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

    Public Sub New()
        ' The base form is built first, so InitializeComponent can then add tabCafeteria into
        ' pnlForm and resize it.
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form.
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCafet))
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab20 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageEditionPassage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.optEditionPassageValeur = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.triEditionPassage = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterEditionPassage = New VELRELIA.ControlsActif.TS_Filtrer
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageEditionArticle = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.filterEditionArticle = New VELRELIA.ControlsActif.TS_Filtrer
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cboEditionSousFamille = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboEditionFamille = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.grdEditionArticle = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageEditionSynthese = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.filterEditionSynthese = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grpEditionSynthese = New System.Windows.Forms.GroupBox
        Me.chkEditionSyntheseInclureSelf = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.optEditionSynthese = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grdEditionSyntheseUser = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageEcran1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupeBoutons = New VELRELIA.ControlsLook.TS_BoutonCafetGroupe
        Me.tabPageConfigurationCaisse = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.BoutonsCaisse = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdCaisse = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreConfigurationCaisse = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageConfigurationTicket = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlConfigurationTicket = New System.Windows.Forms.Panel
        Me.txtConfigNumTicket = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtConfigEntete = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreConfigEntete = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreConfigNumReleve = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreNumTicket = New Infragistics.Win.Misc.UltraLabel
        Me.txtConfigPied = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreConfigPied = New Infragistics.Win.Misc.UltraLabel
        Me.chkConfigCoupeTotal = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkConfigImprimeTva = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkConfigDataHote = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkConfigDataEtab = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtConfigNumReleve = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.BoutonsTicket = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreConfigurationTicket = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitreEtab = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageConfigurationFamille = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.BoutonsFamille = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdFamille = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreConfigurationFamille = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsSousFamille = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdSousFamille = New VELRELIA.ControlsLook.TS_Grid
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdDebitManuelMultiple = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.BoutonsHistoSupprimer = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriodeHisto = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.cboHistoEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpSelectionHisto = New System.Windows.Forms.GroupBox
        Me.chkHistoCafetCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.filterHistorique = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdHistoResto = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabPageCafeteriaEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabEdition = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.grpEditionDetail = New System.Windows.Forms.GroupBox
        Me.optEditionRecap = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grpEditionPeriode = New System.Windows.Forms.GroupBox
        Me.dtEditionPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.grpEditionUsage = New System.Windows.Forms.GroupBox
        Me.chkEditionUsage = New VELRELIA.ControlsLook.TS_ChkUsage
        Me.grdEditionCaisse = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitreEdition = New System.Windows.Forms.Label
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdAbsencesImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.optAbsencesRecap = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.triAbsences = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterAbsences = New VELRELIA.ControlsActif.TS_Filtrer
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.chkAbsencesUsage = New VELRELIA.ControlsLook.TS_ChkUsage
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.dtAbsencesPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.cmdAbsencesVisualiser = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grdAbsences = New VELRELIA.ControlsLook.TS_Grid
        Me.chkAbsencesInclureAbsentSelf = New System.Windows.Forms.CheckBox
        Me.chkAbsencesInclureOpp = New System.Windows.Forms.CheckBox
        Me.chkAbsencesOnlyPlateau = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.tabPageCafeteriaArticle = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdImprimerArticleConfig = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpApercu = New System.Windows.Forms.GroupBox
        Me.BoutonCafetApercu = New VELRELIA.ControlsLook.TS_BoutonCafet
        Me.BoutonsArticle = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdArticle = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreArticles = New System.Windows.Forms.Label
        Me.tabPageCafeteriaBoutons = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdEffacerTout = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdSupprimerGroupe = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdSaveBouton = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdLoadBouton = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdPlaceBouton = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdAjouterGroupe = New VELRELIA.ControlsLook.TS_Bouton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblAstuces = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTexteAstuce1 = New System.Windows.Forms.Label
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.txtModifTextOnglet = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cboCaisse = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.tabEcrans = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage4 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblTitreBouton = New System.Windows.Forms.Label
        Me.tabPageCafeteriaConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblTitreConfiguration = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageEditionAbsent = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabCafeteria = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TS_Periode2 = New VELRELIA.ControlsLook.TS_Periode
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage5 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TS_SelectGrid3 = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.pnlForm.SuspendLayout()
        Me.tabPageEditionPassage.SuspendLayout()
        CType(Me.optEditionPassageValeur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.tabPageEditionArticle.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.cboEditionSousFamille, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditionFamille, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageEditionSynthese.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.grpEditionSynthese.SuspendLayout()
        CType(Me.optEditionSynthese, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.tabPageEcran1.SuspendLayout()
        Me.tabPageConfigurationCaisse.SuspendLayout()
        Me.tabPageConfigurationTicket.SuspendLayout()
        Me.pnlConfigurationTicket.SuspendLayout()
        CType(Me.txtConfigEntete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConfigPied, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfigurationFamille.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpPeriodeHisto.SuspendLayout()
        Me.grpSelectionHisto.SuspendLayout()
        Me.tabPageCafeteriaEdition.SuspendLayout()
        CType(Me.tabEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEdition.SuspendLayout()
        Me.UltraTabSharedControlsPage2.SuspendLayout()
        Me.grpEditionDetail.SuspendLayout()
        CType(Me.optEditionRecap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEditionPeriode.SuspendLayout()
        Me.grpEditionUsage.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.optAbsencesRecap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabPageCafeteriaArticle.SuspendLayout()
        Me.grpApercu.SuspendLayout()
        Me.tabPageCafeteriaBoutons.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.txtModifTextOnglet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCaisse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabEcrans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEcrans.SuspendLayout()
        Me.tabPageCafeteriaConfiguration.SuspendLayout()
        CType(Me.tabConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfiguration.SuspendLayout()
        CType(Me.tabCafeteria, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCafeteria.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabCafeteria)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabCafeteria, 0)
        '
        'tabPageEditionPassage
        '
        Me.tabPageEditionPassage.Controls.Add(Me.optEditionPassageValeur)
        Me.tabPageEditionPassage.Controls.Add(Me.GroupBox7)
        Me.tabPageEditionPassage.Controls.Add(Me.UltraLabel5)
        Me.tabPageEditionPassage.Location = New System.Drawing.Point(2, 24)
        Me.tabPageEditionPassage.Name = "tabPageEditionPassage"
        Me.tabPageEditionPassage.Size = New System.Drawing.Size(857, 424)
        '
        'optEditionPassageValeur
        '
        Appearance34.BackColor = System.Drawing.Color.Transparent
        Appearance34.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance34.FontData.BoldAsString = "False"
        Me.optEditionPassageValeur.Appearance = Appearance34
        Me.optEditionPassageValeur.BackColor = System.Drawing.Color.Transparent
        Me.optEditionPassageValeur.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEditionPassageValeur.CheckedIndex = 0
        ValueListItem7.DataValue = "Euro"
        ValueListItem7.DisplayText = "Valeurs en Euros"
        ValueListItem8.DataValue = "Point"
        ValueListItem8.DisplayText = "Valeurs en Points"
        Me.optEditionPassageValeur.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem7, ValueListItem8})
        Me.optEditionPassageValeur.ItemSpacingVertical = 10
        Me.optEditionPassageValeur.Location = New System.Drawing.Point(237, 80)
        Me.optEditionPassageValeur.Name = "optEditionPassageValeur"
        Me.optEditionPassageValeur.Size = New System.Drawing.Size(124, 46)
        Me.optEditionPassageValeur.TabIndex = 31
        Me.optEditionPassageValeur.Text = "Valeurs en Euros"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.triEditionPassage)
        Me.GroupBox7.Controls.Add(Me.filterEditionPassage)
        Me.GroupBox7.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox7.Location = New System.Drawing.Point(504, 209)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(202, 111)
        Me.GroupBox7.TabIndex = 24
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Filtre et tri des passages"
        '
        'triEditionPassage
        '
        Me.triEditionPassage.BackColor = System.Drawing.SystemColors.Control
        Me.triEditionPassage.DataValue = Nothing
        Me.triEditionPassage.DisplayText = ""
        Me.triEditionPassage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triEditionPassage.Location = New System.Drawing.Point(17, 62)
        Me.triEditionPassage.Name = "triEditionPassage"
        Me.triEditionPassage.Ordre = VELRELIA.Global.OrdreTri.Aucun
        Me.triEditionPassage.Size = New System.Drawing.Size(169, 23)
        Me.triEditionPassage.TabIndex = 19
        Me.triEditionPassage.ValueList = ValueList1
        '
        'filterEditionPassage
        '
        Me.filterEditionPassage.Appli = VELRELIA.Global.Appli.All
        Me.filterEditionPassage.BackColor = System.Drawing.Color.Transparent
        Me.filterEditionPassage.Checked = False
        Me.filterEditionPassage.DateDebut = New Date(CType(0, Long))
        Me.filterEditionPassage.DateFin = New Date(CType(0, Long))
        Me.filterEditionPassage.Detail = False
        Me.filterEditionPassage.Etab_Id = 0
        Me.filterEditionPassage.FicheBloque = False
        Me.filterEditionPassage.FicheCache = False
        Me.filterEditionPassage.FicheSupprime = False
        Me.filterEditionPassage.Fichier = Nothing
        Me.filterEditionPassage.FiltreBorne = False
        Me.filterEditionPassage.FiltreFicheBloque = False
        Me.filterEditionPassage.FiltreFicheCache = False
        Me.filterEditionPassage.FiltreFicheSupprime = False
        Me.filterEditionPassage.FiltreHistorique = False
        Me.filterEditionPassage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterEditionPassage.Location = New System.Drawing.Point(17, 29)
        Me.filterEditionPassage.Name = "filterEditionPassage"
        Me.filterEditionPassage.Size = New System.Drawing.Size(174, 27)
        Me.filterEditionPassage.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterEditionPassage.TabIndex = 18
        Me.filterEditionPassage.WhereValue = ""
        '
        'UltraLabel5
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel5.Appearance = Appearance2
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(8, 16)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(294, 24)
        Me.UltraLabel5.TabIndex = 0
        Me.UltraLabel5.Text = "Edition des passages à la cafétéria"
        '
        'tabPageEditionArticle
        '
        Me.tabPageEditionArticle.Controls.Add(Me.GroupBox1)
        Me.tabPageEditionArticle.Controls.Add(Me.GroupBox2)
        Me.tabPageEditionArticle.Controls.Add(Me.grdEditionArticle)
        Me.tabPageEditionArticle.Controls.Add(Me.UltraLabel6)
        Me.tabPageEditionArticle.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEditionArticle.Name = "tabPageEditionArticle"
        Me.tabPageEditionArticle.Size = New System.Drawing.Size(857, 424)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.filterEditionArticle)
        Me.GroupBox1.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox1.Location = New System.Drawing.Point(721, 209)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(123, 139)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtre des hôtes"
        '
        'filterEditionArticle
        '
        Me.filterEditionArticle.Appli = VELRELIA.Global.Appli.All
        Me.filterEditionArticle.BackColor = System.Drawing.Color.Transparent
        Me.filterEditionArticle.Checked = False
        Me.filterEditionArticle.DateDebut = New Date(CType(0, Long))
        Me.filterEditionArticle.DateFin = New Date(CType(0, Long))
        Me.filterEditionArticle.Detail = False
        Me.filterEditionArticle.Etab_Id = 0
        Me.filterEditionArticle.FicheBloque = False
        Me.filterEditionArticle.FicheCache = False
        Me.filterEditionArticle.FicheSupprime = False
        Me.filterEditionArticle.Fichier = Nothing
        Me.filterEditionArticle.FiltreBorne = False
        Me.filterEditionArticle.FiltreFicheBloque = False
        Me.filterEditionArticle.FiltreFicheCache = False
        Me.filterEditionArticle.FiltreFicheSupprime = False
        Me.filterEditionArticle.FiltreHistorique = False
        Me.filterEditionArticle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterEditionArticle.Location = New System.Drawing.Point(17, 39)
        Me.filterEditionArticle.Name = "filterEditionArticle"
        Me.filterEditionArticle.Size = New System.Drawing.Size(93, 66)
        Me.filterEditionArticle.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterEditionArticle.TabIndex = 18
        Me.filterEditionArticle.WhereValue = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cboEditionSousFamille)
        Me.GroupBox2.Controls.Add(Me.cboEditionFamille)
        Me.GroupBox2.Controls.Add(Me.UltraLabel1)
        Me.GroupBox2.Controls.Add(Me.UltraLabel2)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox2.Location = New System.Drawing.Point(504, 209)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(202, 139)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filtre des articles"
        '
        'cboEditionSousFamille
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEditionSousFamille.Appearance = Appearance13
        Me.cboEditionSousFamille.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEditionSousFamille.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboEditionSousFamille.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboEditionSousFamille.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboEditionSousFamille.Location = New System.Drawing.Point(21, 93)
        Me.cboEditionSousFamille.Name = "cboEditionSousFamille"
        Me.cboEditionSousFamille.Size = New System.Drawing.Size(161, 23)
        Me.cboEditionSousFamille.TabIndex = 4
        '
        'cboEditionFamille
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEditionFamille.Appearance = Appearance14
        Me.cboEditionFamille.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEditionFamille.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboEditionFamille.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboEditionFamille.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboEditionFamille.Location = New System.Drawing.Point(21, 35)
        Me.cboEditionFamille.Name = "cboEditionFamille"
        Me.cboEditionFamille.Size = New System.Drawing.Size(161, 23)
        Me.cboEditionFamille.TabIndex = 4
        '
        'UltraLabel1
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Appearance15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel1.Appearance = Appearance15
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(21, 21)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(148, 17)
        Me.UltraLabel1.TabIndex = 5
        Me.UltraLabel1.Text = "Famille"
        '
        'UltraLabel2
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Appearance16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel2.Appearance = Appearance16
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(21, 77)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(148, 17)
        Me.UltraLabel2.TabIndex = 5
        Me.UltraLabel2.Text = "Sous Famille"
        '
        'grdEditionArticle
        '
        Me.grdEditionArticle.AfficheAjoutPanier = False
        Me.grdEditionArticle.AfficheExpand = False
        Me.grdEditionArticle.AfficheExportExcel = False
        Me.grdEditionArticle.AfficheNbLigne = True
        Me.grdEditionArticle.AfficheNbSelect = True
        Me.grdEditionArticle.AfficheRecherche = False
        Me.grdEditionArticle.Appli = VELRELIA.Global.Appli.All
        Me.grdEditionArticle.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEditionArticle.BackColor = System.Drawing.Color.Gainsboro
        Me.grdEditionArticle.CheckBoxOnColumnHeaderGrid = False
        Me.grdEditionArticle.DataSource = Nothing
        Me.grdEditionArticle.Etab = 0
        Me.grdEditionArticle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance17.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.FontData.Name = "Tahoma"
        Appearance17.FontData.SizeInPoints = 8.0!
        Appearance17.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance17.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdEditionArticle.HeaderAppearance = Appearance17
        Me.grdEditionArticle.HeaderFontData = Appearance17.FontData
        Me.grdEditionArticle.Location = New System.Drawing.Point(238, 58)
        Me.grdEditionArticle.MarqueeText = ""
        Me.grdEditionArticle.Name = "grdEditionArticle"
        Me.grdEditionArticle.Size = New System.Drawing.Size(240, 346)
        Me.grdEditionArticle.TabIndex = 3
        Me.grdEditionArticle.TextGrid = ""
        Me.grdEditionArticle.Valeur = ""
        Me.grdEditionArticle.ValeurArray = CType(resources.GetObject("grdEditionArticle.ValeurArray"), System.Collections.ArrayList)
        '
        'UltraLabel6
        '
        Appearance18.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel6.Appearance = Appearance18
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(8, 16)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(294, 24)
        Me.UltraLabel6.TabIndex = 0
        Me.UltraLabel6.Text = "Edition des articles consommés"
        '
        'tabPageEditionSynthese
        '
        Me.tabPageEditionSynthese.Controls.Add(Me.GroupBox10)
        Me.tabPageEditionSynthese.Controls.Add(Me.grpEditionSynthese)
        Me.tabPageEditionSynthese.Controls.Add(Me.grdEditionSyntheseUser)
        Me.tabPageEditionSynthese.Controls.Add(Me.UltraLabel8)
        Me.tabPageEditionSynthese.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEditionSynthese.Name = "tabPageEditionSynthese"
        Me.tabPageEditionSynthese.Size = New System.Drawing.Size(857, 424)
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.filterEditionSynthese)
        Me.GroupBox10.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox10.Location = New System.Drawing.Point(721, 209)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(123, 111)
        Me.GroupBox10.TabIndex = 36
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Filtre des hôtes"
        '
        'filterEditionSynthese
        '
        Me.filterEditionSynthese.Appli = VELRELIA.Global.Appli.All
        Me.filterEditionSynthese.BackColor = System.Drawing.Color.Transparent
        Me.filterEditionSynthese.Checked = False
        Me.filterEditionSynthese.DateDebut = New Date(CType(0, Long))
        Me.filterEditionSynthese.DateFin = New Date(CType(0, Long))
        Me.filterEditionSynthese.Detail = False
        Me.filterEditionSynthese.Etab_Id = 0
        Me.filterEditionSynthese.FicheBloque = False
        Me.filterEditionSynthese.FicheCache = False
        Me.filterEditionSynthese.FicheSupprime = False
        Me.filterEditionSynthese.Fichier = Nothing
        Me.filterEditionSynthese.FiltreBorne = False
        Me.filterEditionSynthese.FiltreFicheBloque = False
        Me.filterEditionSynthese.FiltreFicheCache = False
        Me.filterEditionSynthese.FiltreFicheSupprime = False
        Me.filterEditionSynthese.FiltreHistorique = False
        Me.filterEditionSynthese.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterEditionSynthese.Location = New System.Drawing.Point(17, 28)
        Me.filterEditionSynthese.Name = "filterEditionSynthese"
        Me.filterEditionSynthese.Size = New System.Drawing.Size(93, 66)
        Me.filterEditionSynthese.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterEditionSynthese.TabIndex = 18
        Me.filterEditionSynthese.WhereValue = ""
        '
        'grpEditionSynthese
        '
        Me.grpEditionSynthese.Controls.Add(Me.chkEditionSyntheseInclureSelf)
        Me.grpEditionSynthese.Controls.Add(Me.optEditionSynthese)
        Me.grpEditionSynthese.Location = New System.Drawing.Point(504, 209)
        Me.grpEditionSynthese.Name = "grpEditionSynthese"
        Me.grpEditionSynthese.Size = New System.Drawing.Size(202, 111)
        Me.grpEditionSynthese.TabIndex = 35
        Me.grpEditionSynthese.TabStop = False
        Me.grpEditionSynthese.Text = "Edition"
        '
        'chkEditionSyntheseInclureSelf
        '
        Appearance42.FontData.BoldAsString = "False"
        Appearance42.FontData.Name = "Verdana"
        Appearance42.ForeColor = System.Drawing.Color.Black
        Appearance42.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEditionSyntheseInclureSelf.Appearance = Appearance42
        Me.chkEditionSyntheseInclureSelf.BackColor = System.Drawing.Color.Transparent
        Me.chkEditionSyntheseInclureSelf.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEditionSyntheseInclureSelf.Checked = True
        Me.chkEditionSyntheseInclureSelf.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEditionSyntheseInclureSelf.Location = New System.Drawing.Point(34, 44)
        Me.chkEditionSyntheseInclureSelf.Name = "chkEditionSyntheseInclureSelf"
        Me.chkEditionSyntheseInclureSelf.Size = New System.Drawing.Size(165, 16)
        Me.chkEditionSyntheseInclureSelf.TabIndex = 34
        Me.chkEditionSyntheseInclureSelf.Text = "Inclure les passages Self"
        '
        'optEditionSynthese
        '
        Appearance49.BackColor = System.Drawing.Color.Transparent
        Appearance49.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance49.FontData.BoldAsString = "False"
        Me.optEditionSynthese.Appearance = Appearance49
        Me.optEditionSynthese.BackColor = System.Drawing.Color.Transparent
        Me.optEditionSynthese.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEditionSynthese.CheckedIndex = 0
        Me.optEditionSynthese.ItemOrigin = New System.Drawing.Point(0, -10)
        ValueListItem13.DataValue = "conso"
        ValueListItem13.DisplayText = "Articles consommés"
        ValueListItem14.DataValue = "encaiss"
        ValueListItem14.DisplayText = "Encaissements Cafétéria"
        Me.optEditionSynthese.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem13, ValueListItem14})
        Me.optEditionSynthese.ItemSpacingVertical = 40
        Me.optEditionSynthese.Location = New System.Drawing.Point(19, 14)
        Me.optEditionSynthese.Name = "optEditionSynthese"
        Me.optEditionSynthese.Size = New System.Drawing.Size(168, 83)
        Me.optEditionSynthese.TabIndex = 32
        Me.optEditionSynthese.Text = "Articles consommés"
        '
        'grdEditionSyntheseUser
        '
        Me.grdEditionSyntheseUser.AfficheAjoutPanier = False
        Me.grdEditionSyntheseUser.AfficheExpand = False
        Me.grdEditionSyntheseUser.AfficheExportExcel = False
        Me.grdEditionSyntheseUser.AfficheNbLigne = True
        Me.grdEditionSyntheseUser.AfficheNbSelect = True
        Me.grdEditionSyntheseUser.AfficheRecherche = False
        Me.grdEditionSyntheseUser.Appli = VELRELIA.Global.Appli.All
        Me.grdEditionSyntheseUser.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEditionSyntheseUser.BackColor = System.Drawing.Color.Gainsboro
        Me.grdEditionSyntheseUser.CheckBoxOnColumnHeaderGrid = False
        Me.grdEditionSyntheseUser.DataSource = Nothing
        Me.grdEditionSyntheseUser.Etab = 0
        Me.grdEditionSyntheseUser.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance33.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.FontData.Name = "Tahoma"
        Appearance33.FontData.SizeInPoints = 8.0!
        Appearance33.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance33.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdEditionSyntheseUser.HeaderAppearance = Appearance33
        Me.grdEditionSyntheseUser.HeaderFontData = Appearance33.FontData
        Me.grdEditionSyntheseUser.Location = New System.Drawing.Point(238, 58)
        Me.grdEditionSyntheseUser.MarqueeText = ""
        Me.grdEditionSyntheseUser.Name = "grdEditionSyntheseUser"
        Me.grdEditionSyntheseUser.Size = New System.Drawing.Size(240, 346)
        Me.grdEditionSyntheseUser.TabIndex = 14
        Me.grdEditionSyntheseUser.TextGrid = ""
        Me.grdEditionSyntheseUser.Valeur = ""
        Me.grdEditionSyntheseUser.ValeurArray = CType(resources.GetObject("grdEditionSyntheseUser.ValeurArray"), System.Collections.ArrayList)
        '
        'UltraLabel8
        '
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel8.Appearance = Appearance31
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel8.Location = New System.Drawing.Point(8, 16)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(294, 24)
        Me.UltraLabel8.TabIndex = 0
        Me.UltraLabel8.Text = "Edition de la synthèse financière"
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(857, 424)
        '
        'UltraLabel4
        '
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel4.Appearance = Appearance25
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(10, 15)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(294, 24)
        Me.UltraLabel4.TabIndex = 0
        Me.UltraLabel4.Text = "Edition des interdictaions"
        '
        'tabPageEcran1
        '
        Me.tabPageEcran1.Controls.Add(Me.GroupeBoutons)
        Me.tabPageEcran1.Location = New System.Drawing.Point(2, 24)
        Me.tabPageEcran1.Name = "tabPageEcran1"
        Me.tabPageEcran1.Size = New System.Drawing.Size(573, 443)
        '
        'GroupeBoutons
        '
        Me.GroupeBoutons.Ecran = 1
        Me.GroupeBoutons.Location = New System.Drawing.Point(14, 11)
        Me.GroupeBoutons.ModeEdit = VELRELIA.ControlsLook.BoutonCafet.AllowEdit
        Me.GroupeBoutons.Name = "GroupeBoutons"
        Me.GroupeBoutons.Size = New System.Drawing.Size(586, 404)
        Me.GroupeBoutons.TabIndex = 10
        '
        'tabPageConfigurationCaisse
        '
        Me.tabPageConfigurationCaisse.Controls.Add(Me.BoutonsCaisse)
        Me.tabPageConfigurationCaisse.Controls.Add(Me.grdCaisse)
        Me.tabPageConfigurationCaisse.Controls.Add(Me.lblTitreConfigurationCaisse)
        Me.tabPageConfigurationCaisse.Location = New System.Drawing.Point(2, 24)
        Me.tabPageConfigurationCaisse.Name = "tabPageConfigurationCaisse"
        Me.tabPageConfigurationCaisse.Size = New System.Drawing.Size(710, 388)
        '
        'BoutonsCaisse
        '
        Me.BoutonsCaisse.Ajout = True
        Me.BoutonsCaisse.AjoutEnabled = True
        Me.BoutonsCaisse.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCaisse.Cancel = False
        Me.BoutonsCaisse.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCaisse.Location = New System.Drawing.Point(352, 26)
        Me.BoutonsCaisse.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.BoutonsCaisse.Modification = True
        Me.BoutonsCaisse.ModificationEnabled = True
        Me.BoutonsCaisse.Name = "BoutonsCaisse"
        Me.BoutonsCaisse.Size = New System.Drawing.Size(78, 94)
        Me.BoutonsCaisse.Suppression = True
        Me.BoutonsCaisse.SuppressionEnabled = True
        Me.BoutonsCaisse.TabIndex = 2
        Me.BoutonsCaisse.TextAjouter = "Ajouter"
        Me.BoutonsCaisse.TextAnnuler = "Annuler"
        Me.BoutonsCaisse.TextModifier = "Modifier"
        Me.BoutonsCaisse.TextSupprimer = "Supprimer"
        '
        'grdCaisse
        '
        Me.grdCaisse.ActiveCell = Nothing
        Me.grdCaisse.ActiveRow = Nothing
        Me.grdCaisse.AfficheAjoutPanier = False
        Me.grdCaisse.AfficheAucuneDonnee = False
        Me.grdCaisse.AfficheExpand = False
        Me.grdCaisse.AfficheExportExcel = False
        Me.grdCaisse.AfficheExportMail = False
        Me.grdCaisse.AfficheImprimer = True
        Me.grdCaisse.AfficheLigneActive = False
        Me.grdCaisse.AfficheNbLigne = True
        Me.grdCaisse.AfficheNbSelect = False
        Me.grdCaisse.AfficheRecherche = False
        Me.grdCaisse.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdCaisse.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdCaisse.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCaisse.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdCaisse.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdCaisse.ColonneSelect = Nothing
        Me.grdCaisse.ColToSearch = Nothing
        Me.grdCaisse.ColumnsSortedByValue = CType(resources.GetObject("grdCaisse.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCaisse.CreationFilter = Nothing
        Me.grdCaisse.DataErrorCellAppearance = Appearance50
        Me.grdCaisse.DataSource = Nothing
        Me.grdCaisse.DefaultRowHeight = -1
        Me.grdCaisse.ExpandDetail = True
        Me.grdCaisse.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdCaisse.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdCaisse.LigneActive = 0
        Me.grdCaisse.Location = New System.Drawing.Point(16, 32)
        Me.grdCaisse.MarqueeText = ""
        Me.grdCaisse.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdCaisse.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expansible
        Me.grdCaisse.Name = "grdCaisse"
        Me.grdCaisse.NbSelect = 0
        Me.grdCaisse.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCaisse.RowSelectorWidth = 0
        Me.grdCaisse.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdCaisse.RowSpacingBefore = -1
        Me.grdCaisse.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCaisse.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdCaisse.Size = New System.Drawing.Size(320, 320)
        Me.grdCaisse.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCaisse.TabIndex = 1
        Me.grdCaisse.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCaisse.ToolTipText = ""
        Me.grdCaisse.UnSelectRow = True
        Me.grdCaisse.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreConfigurationCaisse
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationCaisse.Appearance = Appearance3
        Me.lblTitreConfigurationCaisse.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationCaisse.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreConfigurationCaisse.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigurationCaisse.Location = New System.Drawing.Point(8, 8)
        Me.lblTitreConfigurationCaisse.Name = "lblTitreConfigurationCaisse"
        Me.lblTitreConfigurationCaisse.Size = New System.Drawing.Size(294, 24)
        Me.lblTitreConfigurationCaisse.TabIndex = 0
        Me.lblTitreConfigurationCaisse.Text = "Caisses"
        '
        'tabPageConfigurationTicket
        '
        Me.tabPageConfigurationTicket.Controls.Add(Me.pnlConfigurationTicket)
        Me.tabPageConfigurationTicket.Controls.Add(Me.BoutonsTicket)
        Me.tabPageConfigurationTicket.Controls.Add(Me.lblTitreConfigurationTicket)
        Me.tabPageConfigurationTicket.Controls.Add(Me.cboEtab)
        Me.tabPageConfigurationTicket.Controls.Add(Me.lblTitreEtab)
        Me.tabPageConfigurationTicket.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigurationTicket.Name = "tabPageConfigurationTicket"
        Me.tabPageConfigurationTicket.Size = New System.Drawing.Size(710, 388)
        '
        'pnlConfigurationTicket
        '
        Me.pnlConfigurationTicket.BackColor = System.Drawing.Color.Transparent
        Me.pnlConfigurationTicket.Controls.Add(Me.txtConfigNumTicket)
        Me.pnlConfigurationTicket.Controls.Add(Me.txtConfigEntete)
        Me.pnlConfigurationTicket.Controls.Add(Me.lblTitreConfigEntete)
        Me.pnlConfigurationTicket.Controls.Add(Me.lblTitreConfigNumReleve)
        Me.pnlConfigurationTicket.Controls.Add(Me.lblTitreNumTicket)
        Me.pnlConfigurationTicket.Controls.Add(Me.txtConfigPied)
        Me.pnlConfigurationTicket.Controls.Add(Me.lblTitreConfigPied)
        Me.pnlConfigurationTicket.Controls.Add(Me.chkConfigCoupeTotal)
        Me.pnlConfigurationTicket.Controls.Add(Me.chkConfigImprimeTva)
        Me.pnlConfigurationTicket.Controls.Add(Me.chkConfigDataHote)
        Me.pnlConfigurationTicket.Controls.Add(Me.chkConfigDataEtab)
        Me.pnlConfigurationTicket.Controls.Add(Me.txtConfigNumReleve)
        Me.pnlConfigurationTicket.Location = New System.Drawing.Point(16, 72)
        Me.pnlConfigurationTicket.Name = "pnlConfigurationTicket"
        Me.pnlConfigurationTicket.Size = New System.Drawing.Size(552, 256)
        Me.pnlConfigurationTicket.TabIndex = 1
        '
        'txtConfigNumTicket
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.FontData.BoldAsString = "False"
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance4.TextHAlignAsString = "Right"
        Me.txtConfigNumTicket.Appearance = Appearance4
        Me.txtConfigNumTicket.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Integer
        Me.txtConfigNumTicket.InputMask = "nnnnn"
        Me.txtConfigNumTicket.Location = New System.Drawing.Point(249, 41)
        Me.txtConfigNumTicket.MaxValue = "99999"
        Me.txtConfigNumTicket.MinValue = "1"
        Me.txtConfigNumTicket.Name = "txtConfigNumTicket"
        Me.txtConfigNumTicket.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtConfigNumTicket.Size = New System.Drawing.Size(63, 21)
        Me.txtConfigNumTicket.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtConfigNumTicket.TabIndex = 1
        Me.txtConfigNumTicket.Text = "65535"
        '
        'txtConfigEntete
        '
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance35.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance35.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfigEntete.Appearance = Appearance35
        Me.txtConfigEntete.BackColor = System.Drawing.SystemColors.Window
        Me.txtConfigEntete.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtConfigEntete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtConfigEntete.Location = New System.Drawing.Point(344, 40)
        Me.txtConfigEntete.MaxLength = 255
        Me.txtConfigEntete.Multiline = True
        Me.txtConfigEntete.Name = "txtConfigEntete"
        Me.txtConfigEntete.Size = New System.Drawing.Size(160, 80)
        Me.txtConfigEntete.TabIndex = 6
        '
        'lblTitreConfigEntete
        '
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreConfigEntete.Appearance = Appearance20
        Me.lblTitreConfigEntete.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigEntete.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreConfigEntete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreConfigEntete.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigEntete.Location = New System.Drawing.Point(344, 23)
        Me.lblTitreConfigEntete.Name = "lblTitreConfigEntete"
        Me.lblTitreConfigEntete.Size = New System.Drawing.Size(69, 16)
        Me.lblTitreConfigEntete.TabIndex = 0
        Me.lblTitreConfigEntete.Text = "Entête"
        '
        'lblTitreConfigNumReleve
        '
        Appearance21.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreConfigNumReleve.Appearance = Appearance21
        Me.lblTitreConfigNumReleve.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigNumReleve.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreConfigNumReleve.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreConfigNumReleve.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigNumReleve.Location = New System.Drawing.Point(9, 64)
        Me.lblTitreConfigNumReleve.Name = "lblTitreConfigNumReleve"
        Me.lblTitreConfigNumReleve.Size = New System.Drawing.Size(232, 20)
        Me.lblTitreConfigNumReleve.TabIndex = 0
        Me.lblTitreConfigNumReleve.Text = "Numéro du prochain relevé de synthèse"
        '
        'lblTitreNumTicket
        '
        Appearance22.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreNumTicket.Appearance = Appearance22
        Me.lblTitreNumTicket.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNumTicket.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNumTicket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNumTicket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNumTicket.Location = New System.Drawing.Point(9, 48)
        Me.lblTitreNumTicket.Name = "lblTitreNumTicket"
        Me.lblTitreNumTicket.Size = New System.Drawing.Size(160, 20)
        Me.lblTitreNumTicket.TabIndex = 0
        Me.lblTitreNumTicket.Text = "Numéro du premier ticket"
        '
        'txtConfigPied
        '
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfigPied.Appearance = Appearance23
        Me.txtConfigPied.BackColor = System.Drawing.SystemColors.Window
        Me.txtConfigPied.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtConfigPied.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtConfigPied.Location = New System.Drawing.Point(344, 152)
        Me.txtConfigPied.MaxLength = 255
        Me.txtConfigPied.Multiline = True
        Me.txtConfigPied.Name = "txtConfigPied"
        Me.txtConfigPied.Size = New System.Drawing.Size(160, 80)
        Me.txtConfigPied.TabIndex = 7
        '
        'lblTitreConfigPied
        '
        Appearance24.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreConfigPied.Appearance = Appearance24
        Me.lblTitreConfigPied.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigPied.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreConfigPied.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreConfigPied.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigPied.Location = New System.Drawing.Point(344, 135)
        Me.lblTitreConfigPied.Name = "lblTitreConfigPied"
        Me.lblTitreConfigPied.Size = New System.Drawing.Size(69, 16)
        Me.lblTitreConfigPied.TabIndex = 0
        Me.lblTitreConfigPied.Text = "Pied"
        '
        'chkConfigCoupeTotal
        '
        Appearance12.FontData.Name = "Verdana"
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfigCoupeTotal.Appearance = Appearance12
        Me.chkConfigCoupeTotal.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigCoupeTotal.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfigCoupeTotal.Location = New System.Drawing.Point(13, 164)
        Me.chkConfigCoupeTotal.Name = "chkConfigCoupeTotal"
        Me.chkConfigCoupeTotal.Size = New System.Drawing.Size(315, 16)
        Me.chkConfigCoupeTotal.TabIndex = 5
        Me.chkConfigCoupeTotal.Text = "Coupure totale du ticket"
        Me.chkConfigCoupeTotal.Visible = False
        '
        'chkConfigImprimeTva
        '
        Appearance32.FontData.Name = "Verdana"
        Appearance32.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfigImprimeTva.Appearance = Appearance32
        Me.chkConfigImprimeTva.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigImprimeTva.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfigImprimeTva.Location = New System.Drawing.Point(13, 144)
        Me.chkConfigImprimeTva.Name = "chkConfigImprimeTva"
        Me.chkConfigImprimeTva.Size = New System.Drawing.Size(315, 16)
        Me.chkConfigImprimeTva.TabIndex = 4
        Me.chkConfigImprimeTva.Text = "Imprimer la Tva"
        '
        'chkConfigDataHote
        '
        Appearance36.FontData.Name = "Verdana"
        Appearance36.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfigDataHote.Appearance = Appearance36
        Me.chkConfigDataHote.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigDataHote.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfigDataHote.Location = New System.Drawing.Point(13, 124)
        Me.chkConfigDataHote.Name = "chkConfigDataHote"
        Me.chkConfigDataHote.Size = New System.Drawing.Size(315, 16)
        Me.chkConfigDataHote.TabIndex = 4
        Me.chkConfigDataHote.Text = "Imprimer l'hôte sur le pied"
        '
        'chkConfigDataEtab
        '
        Appearance41.FontData.Name = "Verdana"
        Appearance41.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfigDataEtab.Appearance = Appearance41
        Me.chkConfigDataEtab.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigDataEtab.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfigDataEtab.Location = New System.Drawing.Point(13, 104)
        Me.chkConfigDataEtab.Name = "chkConfigDataEtab"
        Me.chkConfigDataEtab.Size = New System.Drawing.Size(315, 16)
        Me.chkConfigDataEtab.TabIndex = 3
        Me.chkConfigDataEtab.Text = "Imprimer l'établissement sur l'entête"
        '
        'txtConfigNumReleve
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance19.FontData.BoldAsString = "False"
        Appearance19.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance19.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance19.TextHAlignAsString = "Right"
        Me.txtConfigNumReleve.Appearance = Appearance19
        Me.txtConfigNumReleve.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Integer
        Me.txtConfigNumReleve.InputMask = "nnnnn"
        Me.txtConfigNumReleve.Location = New System.Drawing.Point(249, 61)
        Me.txtConfigNumReleve.MaxValue = "99999"
        Me.txtConfigNumReleve.MinValue = "1"
        Me.txtConfigNumReleve.Name = "txtConfigNumReleve"
        Me.txtConfigNumReleve.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtConfigNumReleve.Size = New System.Drawing.Size(63, 21)
        Me.txtConfigNumReleve.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtConfigNumReleve.TabIndex = 2
        Me.txtConfigNumReleve.Text = "65535"
        '
        'BoutonsTicket
        '
        Me.BoutonsTicket.Ajout = False
        Me.BoutonsTicket.AjoutEnabled = True
        Me.BoutonsTicket.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsTicket.Cancel = False
        Me.BoutonsTicket.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsTicket.Location = New System.Drawing.Point(612, 107)
        Me.BoutonsTicket.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.BoutonsTicket.Modification = True
        Me.BoutonsTicket.ModificationEnabled = True
        Me.BoutonsTicket.Name = "BoutonsTicket"
        Me.BoutonsTicket.Size = New System.Drawing.Size(78, 107)
        Me.BoutonsTicket.Suppression = False
        Me.BoutonsTicket.SuppressionEnabled = True
        Me.BoutonsTicket.TabIndex = 3
        Me.BoutonsTicket.TextAjouter = "Ajouter"
        Me.BoutonsTicket.TextAnnuler = "Annuler"
        Me.BoutonsTicket.TextModifier = "Modifier"
        Me.BoutonsTicket.TextSupprimer = "Supprimer"
        '
        'lblTitreConfigurationTicket
        '
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationTicket.Appearance = Appearance26
        Me.lblTitreConfigurationTicket.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationTicket.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreConfigurationTicket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigurationTicket.Location = New System.Drawing.Point(16, 8)
        Me.lblTitreConfigurationTicket.Name = "lblTitreConfigurationTicket"
        Me.lblTitreConfigurationTicket.Size = New System.Drawing.Size(294, 24)
        Me.lblTitreConfigurationTicket.TabIndex = 0
        Me.lblTitreConfigurationTicket.Text = "Tickets"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(120, 40)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(252, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitreEtab
        '
        Appearance27.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreEtab.Appearance = Appearance27
        Me.lblTitreEtab.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtab.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreEtab.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtab.Location = New System.Drawing.Point(24, 40)
        Me.lblTitreEtab.Name = "lblTitreEtab"
        Me.lblTitreEtab.Size = New System.Drawing.Size(87, 18)
        Me.lblTitreEtab.TabIndex = 0
        Me.lblTitreEtab.Text = "Etablissement"
        '
        'tabPageConfigurationFamille
        '
        Me.tabPageConfigurationFamille.Controls.Add(Me.BoutonsFamille)
        Me.tabPageConfigurationFamille.Controls.Add(Me.grdFamille)
        Me.tabPageConfigurationFamille.Controls.Add(Me.lblTitreConfigurationFamille)
        Me.tabPageConfigurationFamille.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigurationFamille.Name = "tabPageConfigurationFamille"
        Me.tabPageConfigurationFamille.Size = New System.Drawing.Size(710, 388)
        '
        'BoutonsFamille
        '
        Me.BoutonsFamille.Ajout = True
        Me.BoutonsFamille.AjoutEnabled = True
        Me.BoutonsFamille.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsFamille.Cancel = False
        Me.BoutonsFamille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsFamille.Location = New System.Drawing.Point(389, 41)
        Me.BoutonsFamille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.BoutonsFamille.Modification = True
        Me.BoutonsFamille.ModificationEnabled = True
        Me.BoutonsFamille.Name = "BoutonsFamille"
        Me.BoutonsFamille.Size = New System.Drawing.Size(78, 97)
        Me.BoutonsFamille.Suppression = True
        Me.BoutonsFamille.SuppressionEnabled = True
        Me.BoutonsFamille.TabIndex = 2
        Me.BoutonsFamille.TextAjouter = "Ajouter"
        Me.BoutonsFamille.TextAnnuler = "Annuler"
        Me.BoutonsFamille.TextModifier = "Modifier"
        Me.BoutonsFamille.TextSupprimer = "Supprimer"
        '
        'grdFamille
        '
        Me.grdFamille.ActiveCell = Nothing
        Me.grdFamille.ActiveRow = Nothing
        Me.grdFamille.AfficheAjoutPanier = False
        Me.grdFamille.AfficheAucuneDonnee = False
        Me.grdFamille.AfficheExpand = False
        Me.grdFamille.AfficheExportExcel = False
        Me.grdFamille.AfficheExportMail = False
        Me.grdFamille.AfficheImprimer = True
        Me.grdFamille.AfficheLigneActive = False
        Me.grdFamille.AfficheNbLigne = True
        Me.grdFamille.AfficheNbSelect = False
        Me.grdFamille.AfficheRecherche = False
        Me.grdFamille.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdFamille.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdFamille.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdFamille.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdFamille.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdFamille.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdFamille.ColonneSelect = Nothing
        Me.grdFamille.ColToSearch = Nothing
        Me.grdFamille.ColumnsSortedByValue = CType(resources.GetObject("grdFamille.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdFamille.CreationFilter = Nothing
        Me.grdFamille.DataErrorCellAppearance = Appearance29
        Me.grdFamille.DataSource = Nothing
        Me.grdFamille.DefaultRowHeight = -1
        Me.grdFamille.ExpandDetail = True
        Me.grdFamille.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
        Me.grdFamille.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdFamille.LigneActive = 0
        Me.grdFamille.Location = New System.Drawing.Point(16, 48)
        Me.grdFamille.MarqueeText = ""
        Me.grdFamille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdFamille.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expansion
        Me.grdFamille.Name = "grdFamille"
        Me.grdFamille.NbSelect = 0
        Me.grdFamille.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdFamille.RowSelectorWidth = 0
        Me.grdFamille.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdFamille.RowSpacingBefore = -1
        Me.grdFamille.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdFamille.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdFamille.Size = New System.Drawing.Size(353, 320)
        Me.grdFamille.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdFamille.TabIndex = 1
        Me.grdFamille.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdFamille.ToolTipText = ""
        Me.grdFamille.UnSelectRow = True
        Me.grdFamille.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreConfigurationFamille
        '
        Appearance51.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationFamille.Appearance = Appearance51
        Me.lblTitreConfigurationFamille.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationFamille.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreConfigurationFamille.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigurationFamille.Location = New System.Drawing.Point(10, 15)
        Me.lblTitreConfigurationFamille.Name = "lblTitreConfigurationFamille"
        Me.lblTitreConfigurationFamille.Size = New System.Drawing.Size(294, 24)
        Me.lblTitreConfigurationFamille.TabIndex = 0
        Me.lblTitreConfigurationFamille.Text = "Familles"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.BoutonsSousFamille)
        Me.UltraTabPageControl1.Controls.Add(Me.grdSousFamille)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(710, 388)
        '
        'UltraLabel3
        '
        Appearance30.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel3.Appearance = Appearance30
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(10, 15)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(294, 24)
        Me.UltraLabel3.TabIndex = 6
        Me.UltraLabel3.Text = "Sous-Familles"
        '
        'BoutonsSousFamille
        '
        Me.BoutonsSousFamille.Ajout = True
        Me.BoutonsSousFamille.AjoutEnabled = True
        Me.BoutonsSousFamille.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSousFamille.Cancel = False
        Me.BoutonsSousFamille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSousFamille.Location = New System.Drawing.Point(389, 41)
        Me.BoutonsSousFamille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.BoutonsSousFamille.Modification = True
        Me.BoutonsSousFamille.ModificationEnabled = True
        Me.BoutonsSousFamille.Name = "BoutonsSousFamille"
        Me.BoutonsSousFamille.Size = New System.Drawing.Size(78, 97)
        Me.BoutonsSousFamille.Suppression = True
        Me.BoutonsSousFamille.SuppressionEnabled = True
        Me.BoutonsSousFamille.TabIndex = 5
        Me.BoutonsSousFamille.TextAjouter = "Ajouter"
        Me.BoutonsSousFamille.TextAnnuler = "Annuler"
        Me.BoutonsSousFamille.TextModifier = "Modifier"
        Me.BoutonsSousFamille.TextSupprimer = "Supprimer"
        '
        'grdSousFamille
        '
        Me.grdSousFamille.ActiveCell = Nothing
        Me.grdSousFamille.ActiveRow = Nothing
        Me.grdSousFamille.AfficheAjoutPanier = False
        Me.grdSousFamille.AfficheAucuneDonnee = False
        Me.grdSousFamille.AfficheExpand = False
        Me.grdSousFamille.AfficheExportExcel = False
        Me.grdSousFamille.AfficheExportMail = False
        Me.grdSousFamille.AfficheImprimer = True
        Me.grdSousFamille.AfficheLigneActive = False
        Me.grdSousFamille.AfficheNbLigne = True
        Me.grdSousFamille.AfficheNbSelect = False
        Me.grdSousFamille.AfficheRecherche = False
        Me.grdSousFamille.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdSousFamille.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdSousFamille.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSousFamille.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdSousFamille.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdSousFamille.ColonneSelect = Nothing
        Me.grdSousFamille.ColToSearch = Nothing
        Me.grdSousFamille.ColumnsSortedByValue = CType(resources.GetObject("grdSousFamille.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSousFamille.CreationFilter = Nothing
        Me.grdSousFamille.DataErrorCellAppearance = Appearance1
        Me.grdSousFamille.DataSource = Nothing
        Me.grdSousFamille.DefaultRowHeight = -1
        Me.grdSousFamille.ExpandDetail = True
        Me.grdSousFamille.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdSousFamille.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdSousFamille.LigneActive = 0
        Me.grdSousFamille.Location = New System.Drawing.Point(16, 48)
        Me.grdSousFamille.MarqueeText = ""
        Me.grdSousFamille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdSousFamille.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expansible
        Me.grdSousFamille.Name = "grdSousFamille"
        Me.grdSousFamille.NbSelect = 0
        Me.grdSousFamille.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdSousFamille.RowSelectorWidth = 0
        Me.grdSousFamille.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdSousFamille.RowSpacingBefore = -1
        Me.grdSousFamille.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSousFamille.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSousFamille.Size = New System.Drawing.Size(353, 320)
        Me.grdSousFamille.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdSousFamille.TabIndex = 4
        Me.grdSousFamille.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSousFamille.ToolTipText = ""
        Me.grdSousFamille.UnSelectRow = True
        Me.grdSousFamille.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.cmdDebitManuelMultiple)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHistoSupprimer)
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHistorique.Controls.Add(Me.grpPeriodeHisto)
        Me.tabPageHistorique.Controls.Add(Me.cboHistoEtab)
        Me.tabPageHistorique.Controls.Add(Me.grpSelectionHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoResto)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(1002, 543)
        '
        'cmdDebitManuelMultiple
        '
        Me.cmdDebitManuelMultiple.BackColor = System.Drawing.Color.Transparent
        Me.cmdDebitManuelMultiple.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDebitManuelMultiple.Location = New System.Drawing.Point(671, 135)
        Me.cmdDebitManuelMultiple.Name = "cmdDebitManuelMultiple"
        Me.cmdDebitManuelMultiple.SetText = "Débit manuel collectif"
        Me.cmdDebitManuelMultiple.Size = New System.Drawing.Size(156, 38)
        Me.cmdDebitManuelMultiple.TabIndex = 17
        '
        'BoutonsHistoSupprimer
        '
        Me.BoutonsHistoSupprimer.Ajout = False
        Me.BoutonsHistoSupprimer.AjoutEnabled = True
        Me.BoutonsHistoSupprimer.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsHistoSupprimer.Cancel = False
        Me.BoutonsHistoSupprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHistoSupprimer.Location = New System.Drawing.Point(843, 176)
        Me.BoutonsHistoSupprimer.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.BoutonsHistoSupprimer.Modification = False
        Me.BoutonsHistoSupprimer.ModificationEnabled = True
        Me.BoutonsHistoSupprimer.Name = "BoutonsHistoSupprimer"
        Me.BoutonsHistoSupprimer.Size = New System.Drawing.Size(83, 100)
        Me.BoutonsHistoSupprimer.Suppression = True
        Me.BoutonsHistoSupprimer.SuppressionEnabled = True
        Me.BoutonsHistoSupprimer.TabIndex = 16
        Me.BoutonsHistoSupprimer.TextAjouter = "Ajouter"
        Me.BoutonsHistoSupprimer.TextAnnuler = "Annuler"
        Me.BoutonsHistoSupprimer.TextModifier = "Modifier"
        Me.BoutonsHistoSupprimer.TextSupprimer = "Supprimer"
        '
        'cmdHistoAppliquer
        '
        Me.cmdHistoAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoAppliquer.Location = New System.Drawing.Point(18, 169)
        Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
        Me.cmdHistoAppliquer.SetText = "Visualiser"
        Me.cmdHistoAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdHistoAppliquer.TabIndex = 14
        '
        'grpPeriodeHisto
        '
        Me.grpPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeHisto.Controls.Add(Me.tsPeriodeHisto)
        Me.grpPeriodeHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpPeriodeHisto.Location = New System.Drawing.Point(19, 51)
        Me.grpPeriodeHisto.Name = "grpPeriodeHisto"
        Me.grpPeriodeHisto.Size = New System.Drawing.Size(197, 114)
        Me.grpPeriodeHisto.TabIndex = 12
        Me.grpPeriodeHisto.TabStop = False
        Me.grpPeriodeHisto.Text = "Période"
        '
        'tsPeriodeHisto
        '
        Me.tsPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeHisto.HeureVisible = False
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(21, 29)
        Me.tsPeriodeHisto.MonthPeriode = False
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriodeHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriodeHisto.TabIndex = 1
        '
        'cboHistoEtab
        '
        Me.cboHistoEtab.ActiveRow = Nothing
        Me.cboHistoEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboHistoEtab.ConfigCommune = False
        Me.cboHistoEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboHistoEtab.Location = New System.Drawing.Point(349, 11)
        Me.cboHistoEtab.Name = "cboHistoEtab"
        Me.cboHistoEtab.SelectedRow = Nothing
        Me.cboHistoEtab.Size = New System.Drawing.Size(259, 23)
        Me.cboHistoEtab.TabIndex = 11
        Me.cboHistoEtab.ToujoursVisible = False
        Me.cboHistoEtab.Value = Nothing
        '
        'grpSelectionHisto
        '
        Me.grpSelectionHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpSelectionHisto.Controls.Add(Me.chkHistoCafetCJ)
        Me.grpSelectionHisto.Controls.Add(Me.filterHistorique)
        Me.grpSelectionHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpSelectionHisto.Location = New System.Drawing.Point(233, 51)
        Me.grpSelectionHisto.Name = "grpSelectionHisto"
        Me.grpSelectionHisto.Size = New System.Drawing.Size(286, 114)
        Me.grpSelectionHisto.TabIndex = 13
        Me.grpSelectionHisto.TabStop = False
        Me.grpSelectionHisto.Text = "Sélection"
        '
        'chkHistoCafetCJ
        '
        Appearance9.FontData.BoldAsString = "False"
        Appearance9.FontData.Name = "Verdana"
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHistoCafetCJ.Appearance = Appearance9
        Me.chkHistoCafetCJ.BackColor = System.Drawing.Color.Transparent
        Me.chkHistoCafetCJ.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHistoCafetCJ.Checked = True
        Me.chkHistoCafetCJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHistoCafetCJ.Location = New System.Drawing.Point(18, 49)
        Me.chkHistoCafetCJ.Name = "chkHistoCafetCJ"
        Me.chkHistoCafetCJ.Size = New System.Drawing.Size(228, 16)
        Me.chkHistoCafetCJ.TabIndex = 2
        Me.chkHistoCafetCJ.Text = "Inclure les passages cartes jetables"
        '
        'filterHistorique
        '
        Me.filterHistorique.Appli = VELRELIA.Global.Appli.All
        Me.filterHistorique.BackColor = System.Drawing.Color.Transparent
        Me.filterHistorique.Checked = False
        Me.filterHistorique.DateDebut = New Date(CType(0, Long))
        Me.filterHistorique.DateFin = New Date(CType(0, Long))
        Me.filterHistorique.Detail = False
        Me.filterHistorique.Etab_Id = 0
        Me.filterHistorique.FicheBloque = False
        Me.filterHistorique.FicheCache = False
        Me.filterHistorique.FicheSupprime = False
        Me.filterHistorique.Fichier = Nothing
        Me.filterHistorique.FiltreBorne = False
        Me.filterHistorique.FiltreFicheBloque = False
        Me.filterHistorique.FiltreFicheCache = False
        Me.filterHistorique.FiltreFicheSupprime = False
        Me.filterHistorique.FiltreHistorique = False
        Me.filterHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHistorique.Location = New System.Drawing.Point(18, 20)
        Me.filterHistorique.Name = "filterHistorique"
        Me.filterHistorique.Size = New System.Drawing.Size(198, 27)
        Me.filterHistorique.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterHistorique.TabIndex = 1
        Me.filterHistorique.WhereValue = ""
        '
        'grdHistoResto
        '
        Me.grdHistoResto.ActiveCell = Nothing
        Me.grdHistoResto.ActiveRow = Nothing
        Me.grdHistoResto.AfficheAjoutPanier = False
        Me.grdHistoResto.AfficheAucuneDonnee = True
        Me.grdHistoResto.AfficheExpand = True
        Me.grdHistoResto.AfficheExportExcel = True
        Me.grdHistoResto.AfficheExportMail = False
        Me.grdHistoResto.AfficheImprimer = True
        Me.grdHistoResto.AfficheLigneActive = False
        Me.grdHistoResto.AfficheNbLigne = True
        Me.grdHistoResto.AfficheNbSelect = False
        Me.grdHistoResto.AfficheRecherche = False
        Me.grdHistoResto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHistoResto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdHistoResto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoResto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHistoResto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHistoResto.ColonneSelect = Nothing
        Me.grdHistoResto.ColToSearch = Nothing
        Me.grdHistoResto.ColumnsSortedByValue = CType(resources.GetObject("grdHistoResto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoResto.CreationFilter = Nothing
        Me.grdHistoResto.DataErrorCellAppearance = Appearance52
        Me.grdHistoResto.DataSource = Nothing
        Me.grdHistoResto.DefaultRowHeight = -1
        Me.grdHistoResto.ExpandDetail = False
        Me.grdHistoResto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHistoResto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHistoResto.LigneActive = 0
        Me.grdHistoResto.Location = New System.Drawing.Point(19, 176)
        Me.grdHistoResto.MarqueeText = ""
        Me.grdHistoResto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdHistoResto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expansible
        Me.grdHistoResto.Name = "grdHistoResto"
        Me.grdHistoResto.NbSelect = 0
        Me.grdHistoResto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoResto.RowSelectorWidth = 0
        Me.grdHistoResto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHistoResto.RowSpacingBefore = -1
        Me.grdHistoResto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoResto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdHistoResto.Size = New System.Drawing.Size(808, 361)
        Me.grdHistoResto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoResto.TabIndex = 15
        Me.grdHistoResto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoResto.ToolTipText = ""
        Me.grdHistoResto.UnSelectRow = True
        Me.grdHistoResto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(353, 24)
        Me.lblTitreHisto.TabIndex = 10
        Me.lblTitreHisto.Text = "Historique des accès à la cafétéria"
        '
        'tabPageCafeteriaEdition
        '
        Me.tabPageCafeteriaEdition.Controls.Add(Me.tabEdition)
        Me.tabPageCafeteriaEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageCafeteriaEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageCafeteriaEdition.Name = "tabPageCafeteriaEdition"
        Me.tabPageCafeteriaEdition.Size = New System.Drawing.Size(1002, 543)
        '
        'tabEdition
        '
        Me.tabEdition.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance53.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance53.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.tabEdition.ClientAreaAppearance = Appearance53
        Me.tabEdition.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabEdition.Controls.Add(Me.UltraTabPageControl8)
        Me.tabEdition.Controls.Add(Me.tabPageEditionPassage)
        Me.tabEdition.Controls.Add(Me.tabPageEditionArticle)
        Me.tabEdition.Controls.Add(Me.tabPageEditionSynthese)
        Me.tabEdition.Location = New System.Drawing.Point(14, 55)
        Me.tabEdition.MinTabWidth = 96
        Me.tabEdition.Name = "tabEdition"
        Me.tabEdition.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.grpEditionDetail, Me.grpEditionPeriode, Me.grpEditionUsage, Me.grdEditionCaisse, Me.cboImprimante, Me.cmdImprimer})
        Me.tabEdition.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabEdition.Size = New System.Drawing.Size(861, 450)
        Me.tabEdition.TabIndex = 1
        UltraTab18.Key = "Passage"
        UltraTab18.TabPage = Me.tabPageEditionPassage
        UltraTab18.Text = "Passages"
        UltraTab2.Key = "Article"
        UltraTab2.TabPage = Me.tabPageEditionArticle
        UltraTab2.Text = "Articles consommés"
        UltraTab19.Key = "Synthese"
        UltraTab19.TabPage = Me.tabPageEditionSynthese
        UltraTab19.Text = "Synthèse financière"
        UltraTab20.Key = "interdiction"
        UltraTab20.TabPage = Me.UltraTabPageControl8
        UltraTab20.Text = "Interdictions"
        UltraTab20.Visible = False
        Me.tabEdition.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab18, UltraTab2, UltraTab19, UltraTab20})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Controls.Add(Me.grpEditionDetail)
        Me.UltraTabSharedControlsPage2.Controls.Add(Me.grpEditionPeriode)
        Me.UltraTabSharedControlsPage2.Controls.Add(Me.grpEditionUsage)
        Me.UltraTabSharedControlsPage2.Controls.Add(Me.grdEditionCaisse)
        Me.UltraTabSharedControlsPage2.Controls.Add(Me.cboImprimante)
        Me.UltraTabSharedControlsPage2.Controls.Add(Me.cmdImprimer)
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(857, 424)
        '
        'grpEditionDetail
        '
        Me.grpEditionDetail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEditionDetail.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionDetail.Controls.Add(Me.optEditionRecap)
        Me.grpEditionDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpEditionDetail.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpEditionDetail.Location = New System.Drawing.Point(721, 209)
        Me.grpEditionDetail.Name = "grpEditionDetail"
        Me.grpEditionDetail.Size = New System.Drawing.Size(123, 111)
        Me.grpEditionDetail.TabIndex = 33
        Me.grpEditionDetail.TabStop = False
        Me.grpEditionDetail.Text = "Détail"
        '
        'optEditionRecap
        '
        Appearance37.BackColor = System.Drawing.Color.Transparent
        Appearance37.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance37.FontData.BoldAsString = "False"
        Me.optEditionRecap.Appearance = Appearance37
        Me.optEditionRecap.BackColor = System.Drawing.Color.Transparent
        Me.optEditionRecap.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEditionRecap.CheckedIndex = 0
        ValueListItem9.DataValue = "Hote"
        ValueListItem9.DisplayText = "par hôte"
        ValueListItem10.DataValue = "Jour"
        ValueListItem10.DisplayText = "par jour"
        Me.optEditionRecap.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10})
        Me.optEditionRecap.ItemSpacingVertical = 10
        Me.optEditionRecap.Location = New System.Drawing.Point(17, 24)
        Me.optEditionRecap.Name = "optEditionRecap"
        Me.optEditionRecap.Size = New System.Drawing.Size(89, 46)
        Me.optEditionRecap.TabIndex = 32
        Me.optEditionRecap.Text = "par hôte"
        '
        'grpEditionPeriode
        '
        Me.grpEditionPeriode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEditionPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionPeriode.Controls.Add(Me.dtEditionPeriode)
        Me.grpEditionPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpEditionPeriode.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpEditionPeriode.Location = New System.Drawing.Point(504, 51)
        Me.grpEditionPeriode.Name = "grpEditionPeriode"
        Me.grpEditionPeriode.Size = New System.Drawing.Size(202, 141)
        Me.grpEditionPeriode.TabIndex = 18
        Me.grpEditionPeriode.TabStop = False
        Me.grpEditionPeriode.Text = "Période"
        '
        'dtEditionPeriode
        '
        Me.dtEditionPeriode.BackColor = System.Drawing.Color.Transparent
        Me.dtEditionPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtEditionPeriode.HeureVisible = False
        Me.dtEditionPeriode.Location = New System.Drawing.Point(27, 34)
        Me.dtEditionPeriode.MonthPeriode = False
        Me.dtEditionPeriode.Name = "dtEditionPeriode"
        Me.dtEditionPeriode.Size = New System.Drawing.Size(162, 86)
        Me.dtEditionPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.dtEditionPeriode.TabIndex = 1
        '
        'grpEditionUsage
        '
        Me.grpEditionUsage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEditionUsage.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionUsage.Controls.Add(Me.chkEditionUsage)
        Me.grpEditionUsage.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpEditionUsage.Location = New System.Drawing.Point(721, 51)
        Me.grpEditionUsage.Name = "grpEditionUsage"
        Me.grpEditionUsage.Size = New System.Drawing.Size(123, 141)
        Me.grpEditionUsage.TabIndex = 31
        Me.grpEditionUsage.TabStop = False
        Me.grpEditionUsage.Text = "Repas"
        '
        'chkEditionUsage
        '
        Me.chkEditionUsage.BackColor = System.Drawing.Color.Transparent
        Me.chkEditionUsage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEditionUsage.Interval = 5
        Me.chkEditionUsage.Location = New System.Drawing.Point(10, 20)
        Me.chkEditionUsage.Name = "chkEditionUsage"
        Me.chkEditionUsage.Size = New System.Drawing.Size(108, 120)
        Me.chkEditionUsage.TabIndex = 1
        Me.chkEditionUsage.Valeur = ""
        '
        'grdEditionCaisse
        '
        Me.grdEditionCaisse.AfficheAjoutPanier = False
        Me.grdEditionCaisse.AfficheExpand = False
        Me.grdEditionCaisse.AfficheExportExcel = False
        Me.grdEditionCaisse.AfficheNbLigne = True
        Me.grdEditionCaisse.AfficheNbSelect = True
        Me.grdEditionCaisse.AfficheRecherche = False
        Me.grdEditionCaisse.Appli = VELRELIA.Global.Appli.All
        Me.grdEditionCaisse.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEditionCaisse.BackColor = System.Drawing.Color.Gainsboro
        Me.grdEditionCaisse.CheckBoxOnColumnHeaderGrid = False
        Me.grdEditionCaisse.DataSource = Nothing
        Me.grdEditionCaisse.Etab = 0
        Me.grdEditionCaisse.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance54.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance54.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance54.FontData.Name = "Tahoma"
        Appearance54.FontData.SizeInPoints = 8.0!
        Appearance54.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance54.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdEditionCaisse.HeaderAppearance = Appearance54
        Me.grdEditionCaisse.HeaderFontData = Appearance54.FontData
        Me.grdEditionCaisse.Location = New System.Drawing.Point(17, 58)
        Me.grdEditionCaisse.MarqueeText = ""
        Me.grdEditionCaisse.Name = "grdEditionCaisse"
        Me.grdEditionCaisse.Size = New System.Drawing.Size(200, 346)
        Me.grdEditionCaisse.TabIndex = 16
        Me.grdEditionCaisse.TextGrid = "Caisses"
        Me.grdEditionCaisse.Valeur = ""
        Me.grdEditionCaisse.ValeurArray = CType(resources.GetObject("grdEditionCaisse.ValeurArray"), System.Collections.ArrayList)
        '
        'cboImprimante
        '
        Me.cboImprimante.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboImprimante.BackColor = System.Drawing.SystemColors.Control
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(504, 15)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(248, 24)
        Me.cboImprimante.TabIndex = 23
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(766, 7)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimer.TabIndex = 2
        '
        'lblTitreEdition
        '
        Me.lblTitreEdition.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(474, 24)
        Me.lblTitreEdition.TabIndex = 0
        Me.lblTitreEdition.Text = "Editions liées a la cafétéria"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.cmdAbsencesImprimer)
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox9)
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox8)
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox5)
        Me.UltraTabPageControl2.Controls.Add(Me.Label3)
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl2.Controls.Add(Me.cmdAbsencesVisualiser)
        Me.UltraTabPageControl2.Controls.Add(Me.grdAbsences)
        Me.UltraTabPageControl2.Controls.Add(Me.chkAbsencesInclureAbsentSelf)
        Me.UltraTabPageControl2.Controls.Add(Me.chkAbsencesInclureOpp)
        Me.UltraTabPageControl2.Controls.Add(Me.chkAbsencesOnlyPlateau)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1002, 543)
        '
        'cmdAbsencesImprimer
        '
        Me.cmdAbsencesImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbsencesImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAbsencesImprimer.Enabled = False
        Me.cmdAbsencesImprimer.Location = New System.Drawing.Point(907, 161)
        Me.cmdAbsencesImprimer.Name = "cmdAbsencesImprimer"
        Me.cmdAbsencesImprimer.Size = New System.Drawing.Size(78, 34)
        Me.cmdAbsencesImprimer.TabIndex = 65
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox9.Controls.Add(Me.optAbsencesRecap)
        Me.GroupBox9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox9.Location = New System.Drawing.Point(560, 42)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(95, 113)
        Me.GroupBox9.TabIndex = 64
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Détail"
        '
        'optAbsencesRecap
        '
        Appearance38.BackColor = System.Drawing.Color.Transparent
        Appearance38.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance38.FontData.BoldAsString = "False"
        Me.optAbsencesRecap.Appearance = Appearance38
        Me.optAbsencesRecap.BackColor = System.Drawing.Color.Transparent
        Me.optAbsencesRecap.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAbsencesRecap.CheckedIndex = 0
        ValueListItem11.DataValue = "Hote"
        ValueListItem11.DisplayText = "par hôte"
        ValueListItem12.DataValue = "Jour"
        ValueListItem12.DisplayText = "par jour"
        Me.optAbsencesRecap.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12})
        Me.optAbsencesRecap.ItemSpacingVertical = 10
        Me.optAbsencesRecap.Location = New System.Drawing.Point(17, 24)
        Me.optAbsencesRecap.Name = "optAbsencesRecap"
        Me.optAbsencesRecap.Size = New System.Drawing.Size(89, 46)
        Me.optAbsencesRecap.TabIndex = 32
        Me.optAbsencesRecap.Text = "par hôte"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.triAbsences)
        Me.GroupBox8.Controls.Add(Me.filterAbsences)
        Me.GroupBox8.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox8.Location = New System.Drawing.Point(347, 42)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(202, 113)
        Me.GroupBox8.TabIndex = 63
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Filtre et tri des absents"
        '
        'triAbsences
        '
        Me.triAbsences.BackColor = System.Drawing.SystemColors.Control
        Me.triAbsences.DataValue = Nothing
        Me.triAbsences.DisplayText = ""
        Me.triAbsences.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triAbsences.Location = New System.Drawing.Point(17, 62)
        Me.triAbsences.Name = "triAbsences"
        Me.triAbsences.Ordre = VELRELIA.Global.OrdreTri.Aucun
        Me.triAbsences.Size = New System.Drawing.Size(169, 23)
        Me.triAbsences.TabIndex = 19
        Me.triAbsences.ValueList = ValueList2
        '
        'filterAbsences
        '
        Me.filterAbsences.Appli = VELRELIA.Global.Appli.All
        Me.filterAbsences.BackColor = System.Drawing.Color.Transparent
        Me.filterAbsences.Checked = False
        Me.filterAbsences.DateDebut = New Date(CType(0, Long))
        Me.filterAbsences.DateFin = New Date(CType(0, Long))
        Me.filterAbsences.Detail = False
        Me.filterAbsences.Etab_Id = 0
        Me.filterAbsences.FicheBloque = False
        Me.filterAbsences.FicheCache = False
        Me.filterAbsences.FicheSupprime = False
        Me.filterAbsences.Fichier = Nothing
        Me.filterAbsences.FiltreBorne = False
        Me.filterAbsences.FiltreFicheBloque = False
        Me.filterAbsences.FiltreFicheCache = False
        Me.filterAbsences.FiltreFicheSupprime = False
        Me.filterAbsences.FiltreHistorique = False
        Me.filterAbsences.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterAbsences.Location = New System.Drawing.Point(17, 29)
        Me.filterAbsences.Name = "filterAbsences"
        Me.filterAbsences.Size = New System.Drawing.Size(169, 27)
        Me.filterAbsences.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterAbsences.TabIndex = 18
        Me.filterAbsences.WhereValue = ""
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.chkAbsencesUsage)
        Me.GroupBox5.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox5.Location = New System.Drawing.Point(200, 41)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(136, 114)
        Me.GroupBox5.TabIndex = 62
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Repas"
        '
        'chkAbsencesUsage
        '
        Me.chkAbsencesUsage.BackColor = System.Drawing.Color.Transparent
        Me.chkAbsencesUsage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAbsencesUsage.Interval = 5
        Me.chkAbsencesUsage.Location = New System.Drawing.Point(10, 20)
        Me.chkAbsencesUsage.Name = "chkAbsencesUsage"
        Me.chkAbsencesUsage.Size = New System.Drawing.Size(108, 83)
        Me.chkAbsencesUsage.TabIndex = 1
        Me.chkAbsencesUsage.Valeur = ""
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(10, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(353, 24)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "Absences à la cafétéria"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.dtAbsencesPeriode)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox3.Location = New System.Drawing.Point(14, 41)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(177, 114)
        Me.GroupBox3.TabIndex = 61
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Période"
        '
        'dtAbsencesPeriode
        '
        Me.dtAbsencesPeriode.BackColor = System.Drawing.Color.Transparent
        Me.dtAbsencesPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtAbsencesPeriode.HeureVisible = False
        Me.dtAbsencesPeriode.Location = New System.Drawing.Point(21, 29)
        Me.dtAbsencesPeriode.MonthPeriode = False
        Me.dtAbsencesPeriode.Name = "dtAbsencesPeriode"
        Me.dtAbsencesPeriode.Size = New System.Drawing.Size(151, 93)
        Me.dtAbsencesPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.dtAbsencesPeriode.TabIndex = 1
        '
        'cmdAbsencesVisualiser
        '
        Me.cmdAbsencesVisualiser.BackColor = System.Drawing.Color.Transparent
        Me.cmdAbsencesVisualiser.Location = New System.Drawing.Point(14, 162)
        Me.cmdAbsencesVisualiser.Name = "cmdAbsencesVisualiser"
        Me.cmdAbsencesVisualiser.SetText = "Visualiser"
        Me.cmdAbsencesVisualiser.Size = New System.Drawing.Size(78, 33)
        Me.cmdAbsencesVisualiser.TabIndex = 59
        '
        'grdAbsences
        '
        Me.grdAbsences.ActiveCell = Nothing
        Me.grdAbsences.ActiveRow = Nothing
        Me.grdAbsences.AfficheAjoutPanier = True
        Me.grdAbsences.AfficheAucuneDonnee = True
        Me.grdAbsences.AfficheExpand = False
        Me.grdAbsences.AfficheExportExcel = True
        Me.grdAbsences.AfficheExportMail = False
        Me.grdAbsences.AfficheImprimer = False
        Me.grdAbsences.AfficheLigneActive = False
        Me.grdAbsences.AfficheNbLigne = True
        Me.grdAbsences.AfficheNbSelect = False
        Me.grdAbsences.AfficheRecherche = False
        Me.grdAbsences.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdAbsences.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdAbsences.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdAbsences.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdAbsences.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdAbsences.ColonneSelect = Nothing
        Me.grdAbsences.ColToSearch = Nothing
        Me.grdAbsences.ColumnsSortedByValue = CType(resources.GetObject("grdAbsences.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdAbsences.CreationFilter = Nothing
        Me.grdAbsences.DataErrorCellAppearance = Appearance55
        Me.grdAbsences.DataSource = Nothing
        Me.grdAbsences.DefaultRowHeight = -1
        Me.grdAbsences.ExpandDetail = False
        Me.grdAbsences.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdAbsences.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdAbsences.LigneActive = 0
        Me.grdAbsences.Location = New System.Drawing.Point(14, 169)
        Me.grdAbsences.MarqueeText = ""
        Me.grdAbsences.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdAbsences.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expansible
        Me.grdAbsences.Name = "grdAbsences"
        Me.grdAbsences.NbSelect = 0
        Me.grdAbsences.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdAbsences.RowSelectorWidth = 0
        Me.grdAbsences.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdAbsences.RowSpacingBefore = -1
        Me.grdAbsences.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdAbsences.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdAbsences.Size = New System.Drawing.Size(876, 357)
        Me.grdAbsences.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdAbsences.TabIndex = 60
        Me.grdAbsences.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdAbsences.ToolTipText = ""
        Me.grdAbsences.UnSelectRow = True
        Me.grdAbsences.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'chkAbsencesInclureAbsentSelf
        '
        Me.chkAbsencesInclureAbsentSelf.AutoSize = True
        Me.chkAbsencesInclureAbsentSelf.Checked = True
        Me.chkAbsencesInclureAbsentSelf.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAbsencesInclureAbsentSelf.Location = New System.Drawing.Point(667, 96)
        Me.chkAbsencesInclureAbsentSelf.Name = "chkAbsencesInclureAbsentSelf"
        Me.chkAbsencesInclureAbsentSelf.Size = New System.Drawing.Size(178, 17)
        Me.chkAbsencesInclureAbsentSelf.TabIndex = 58
        Me.chkAbsencesInclureAbsentSelf.Text = "Inclure les absents au Self"
        Me.chkAbsencesInclureAbsentSelf.UseVisualStyleBackColor = True
        '
        'chkAbsencesInclureOpp
        '
        Me.chkAbsencesInclureOpp.AutoSize = True
        Me.chkAbsencesInclureOpp.Location = New System.Drawing.Point(667, 73)
        Me.chkAbsencesInclureOpp.Name = "chkAbsencesInclureOpp"
        Me.chkAbsencesInclureOpp.Size = New System.Drawing.Size(154, 17)
        Me.chkAbsencesInclureOpp.TabIndex = 57
        Me.chkAbsencesInclureOpp.Text = "Inclure les oppositions"
        Me.chkAbsencesInclureOpp.UseVisualStyleBackColor = True
        '
        'chkAbsencesOnlyPlateau
        '
        Appearance39.FontData.BoldAsString = "False"
        Appearance39.FontData.Name = "Verdana"
        Appearance39.ForeColor = System.Drawing.Color.Black
        Appearance39.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAbsencesOnlyPlateau.Appearance = Appearance39
        Me.chkAbsencesOnlyPlateau.BackColor = System.Drawing.Color.Transparent
        Me.chkAbsencesOnlyPlateau.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAbsencesOnlyPlateau.Checked = True
        Me.chkAbsencesOnlyPlateau.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAbsencesOnlyPlateau.Location = New System.Drawing.Point(667, 51)
        Me.chkAbsencesOnlyPlateau.Name = "chkAbsencesOnlyPlateau"
        Me.chkAbsencesOnlyPlateau.Size = New System.Drawing.Size(274, 16)
        Me.chkAbsencesOnlyPlateau.TabIndex = 56
        Me.chkAbsencesOnlyPlateau.Text = "Inclure uniquement les plateaux standard"
        '
        'tabPageCafeteriaArticle
        '
        Me.tabPageCafeteriaArticle.Controls.Add(Me.cmdImprimerArticleConfig)
        Me.tabPageCafeteriaArticle.Controls.Add(Me.grpApercu)
        Me.tabPageCafeteriaArticle.Controls.Add(Me.BoutonsArticle)
        Me.tabPageCafeteriaArticle.Controls.Add(Me.grdArticle)
        Me.tabPageCafeteriaArticle.Controls.Add(Me.lblTitreArticles)
        Me.tabPageCafeteriaArticle.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCafeteriaArticle.Name = "tabPageCafeteriaArticle"
        Me.tabPageCafeteriaArticle.Size = New System.Drawing.Size(1002, 543)
        '
        'cmdImprimerArticleConfig
        '
        Me.cmdImprimerArticleConfig.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerArticleConfig.Location = New System.Drawing.Point(863, 174)
        Me.cmdImprimerArticleConfig.Name = "cmdImprimerArticleConfig"
        Me.cmdImprimerArticleConfig.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimerArticleConfig.TabIndex = 3
        '
        'grpApercu
        '
        Me.grpApercu.BackColor = System.Drawing.Color.Transparent
        Me.grpApercu.Controls.Add(Me.BoutonCafetApercu)
        Me.grpApercu.Location = New System.Drawing.Point(863, 366)
        Me.grpApercu.Name = "grpApercu"
        Me.grpApercu.Size = New System.Drawing.Size(132, 138)
        Me.grpApercu.TabIndex = 0
        Me.grpApercu.TabStop = False
        Me.grpApercu.Text = "Aperçu"
        '
        'BoutonCafetApercu
        '
        Me.BoutonCafetApercu.AllowDrop = True
        Me.BoutonCafetApercu.FontSize = 0!
        Me.BoutonCafetApercu.ImageFile = ""
        Me.BoutonCafetApercu.Location = New System.Drawing.Point(23, 32)
        Me.BoutonCafetApercu.Name = "BoutonCafetApercu"
        Me.BoutonCafetApercu.ShortCut.ForeColor = System.Drawing.Color.Red
        Me.BoutonCafetApercu.ShortCut.KeyCode = CType(0, Short)
        Me.BoutonCafetApercu.Size = New System.Drawing.Size(77, 77)
        Me.BoutonCafetApercu.TabIndex = 14
        '
        'BoutonsArticle
        '
        Me.BoutonsArticle.Ajout = True
        Me.BoutonsArticle.AjoutEnabled = True
        Me.BoutonsArticle.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsArticle.Cancel = False
        Me.BoutonsArticle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsArticle.Location = New System.Drawing.Point(863, 39)
        Me.BoutonsArticle.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.BoutonsArticle.Modification = True
        Me.BoutonsArticle.ModificationEnabled = True
        Me.BoutonsArticle.Name = "BoutonsArticle"
        Me.BoutonsArticle.Size = New System.Drawing.Size(78, 94)
        Me.BoutonsArticle.Suppression = True
        Me.BoutonsArticle.SuppressionEnabled = True
        Me.BoutonsArticle.TabIndex = 2
        Me.BoutonsArticle.TextAjouter = "Ajouter"
        Me.BoutonsArticle.TextAnnuler = "Annuler"
        Me.BoutonsArticle.TextModifier = "Modifier"
        Me.BoutonsArticle.TextSupprimer = "Supprimer"
        '
        'grdArticle
        '
        Me.grdArticle.ActiveCell = Nothing
        Me.grdArticle.ActiveRow = Nothing
        Me.grdArticle.AfficheAjoutPanier = False
        Me.grdArticle.AfficheAucuneDonnee = False
        Me.grdArticle.AfficheExpand = True
        Me.grdArticle.AfficheExportExcel = False
        Me.grdArticle.AfficheExportMail = False
        Me.grdArticle.AfficheImprimer = False
        Me.grdArticle.AfficheLigneActive = False
        Me.grdArticle.AfficheNbLigne = False
        Me.grdArticle.AfficheNbSelect = False
        Me.grdArticle.AfficheRecherche = False
        Me.grdArticle.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdArticle.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdArticle.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdArticle.BackColor = System.Drawing.SystemColors.Control
        Me.grdArticle.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdArticle.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdArticle.ColonneSelect = Nothing
        Me.grdArticle.ColToSearch = Nothing
        Me.grdArticle.ColumnsSortedByValue = CType(resources.GetObject("grdArticle.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdArticle.CreationFilter = Nothing
        Me.grdArticle.DataErrorCellAppearance = Appearance11
        Me.grdArticle.DataSource = Nothing
        Me.grdArticle.DefaultRowHeight = -1
        Me.grdArticle.ExpandDetail = True
        Me.grdArticle.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdArticle.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdArticle.LigneActive = 0
        Me.grdArticle.Location = New System.Drawing.Point(12, 45)
        Me.grdArticle.MarqueeText = ""
        Me.grdArticle.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition
        Me.grdArticle.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expansion
        Me.grdArticle.Name = "grdArticle"
        Me.grdArticle.NbSelect = 0
        Me.grdArticle.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdArticle.RowSelectorWidth = 0
        Me.grdArticle.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdArticle.RowSpacingBefore = -1
        Me.grdArticle.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdArticle.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdArticle.Size = New System.Drawing.Size(834, 459)
        Me.grdArticle.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdArticle.TabIndex = 1
        Me.grdArticle.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdArticle.ToolTipText = ""
        Me.grdArticle.UnSelectRow = False
        Me.grdArticle.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreArticles
        '
        Me.lblTitreArticles.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreArticles.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreArticles.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreArticles.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreArticles.Name = "lblTitreArticles"
        Me.lblTitreArticles.Size = New System.Drawing.Size(474, 24)
        Me.lblTitreArticles.TabIndex = 0
        Me.lblTitreArticles.Text = "Configuration des articles"
        '
        'tabPageCafeteriaBoutons
        '
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.cmdEffacerTout)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.cmdSupprimerGroupe)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.cmdSaveBouton)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.cmdLoadBouton)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.cmdPlaceBouton)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.cmdAjouterGroupe)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.GroupBox6)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.txtModifTextOnglet)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.cboCaisse)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.tabEcrans)
        Me.tabPageCafeteriaBoutons.Controls.Add(Me.lblTitreBouton)
        Me.tabPageCafeteriaBoutons.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCafeteriaBoutons.Name = "tabPageCafeteriaBoutons"
        Me.tabPageCafeteriaBoutons.Size = New System.Drawing.Size(1002, 543)
        '
        'cmdEffacerTout
        '
        Appearance43.FontData.Name = "Verdana"
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        Me.cmdEffacerTout.Appearance = Appearance43
        Me.cmdEffacerTout.BackColor = System.Drawing.Color.Transparent
        Me.cmdEffacerTout.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdEffacerTout.Location = New System.Drawing.Point(654, 165)
        Me.cmdEffacerTout.Name = "cmdEffacerTout"
        Me.cmdEffacerTout.Size = New System.Drawing.Size(144, 46)
        Me.cmdEffacerTout.TabIndex = 24
        Me.cmdEffacerTout.Text = "Effacer tout"
        '
        'cmdSupprimerGroupe
        '
        Appearance44.FontData.Name = "Verdana"
        Appearance44.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        Me.cmdSupprimerGroupe.Appearance = Appearance44
        Me.cmdSupprimerGroupe.BackColor = System.Drawing.Color.Transparent
        Me.cmdSupprimerGroupe.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdSupprimerGroupe.Location = New System.Drawing.Point(654, 117)
        Me.cmdSupprimerGroupe.Name = "cmdSupprimerGroupe"
        Me.cmdSupprimerGroupe.Size = New System.Drawing.Size(144, 46)
        Me.cmdSupprimerGroupe.TabIndex = 24
        Me.cmdSupprimerGroupe.Text = "Supprimer le groupe de boutons courant"
        '
        'cmdSaveBouton
        '
        Appearance45.FontData.Name = "Verdana"
        Appearance45.Image = CType(resources.GetObject("Appearance45.Image"), Object)
        Me.cmdSaveBouton.Appearance = Appearance45
        Me.cmdSaveBouton.BackColor = System.Drawing.Color.Transparent
        Me.cmdSaveBouton.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdSaveBouton.Location = New System.Drawing.Point(824, 165)
        Me.cmdSaveBouton.Name = "cmdSaveBouton"
        Me.cmdSaveBouton.Size = New System.Drawing.Size(155, 46)
        Me.cmdSaveBouton.TabIndex = 24
        Me.cmdSaveBouton.Text = "Sauvegarder la disposition actuelle"
        '
        'cmdLoadBouton
        '
        Appearance46.FontData.Name = "Verdana"
        Appearance46.Image = CType(resources.GetObject("Appearance46.Image"), Object)
        Me.cmdLoadBouton.Appearance = Appearance46
        Me.cmdLoadBouton.BackColor = System.Drawing.Color.Transparent
        Me.cmdLoadBouton.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdLoadBouton.Location = New System.Drawing.Point(824, 117)
        Me.cmdLoadBouton.Name = "cmdLoadBouton"
        Me.cmdLoadBouton.Size = New System.Drawing.Size(155, 46)
        Me.cmdLoadBouton.TabIndex = 24
        Me.cmdLoadBouton.Text = "Charger une disposition"
        '
        'cmdPlaceBouton
        '
        Appearance47.FontData.Name = "Verdana"
        Appearance47.Image = CType(resources.GetObject("Appearance47.Image"), Object)
        Me.cmdPlaceBouton.Appearance = Appearance47
        Me.cmdPlaceBouton.BackColor = System.Drawing.Color.Transparent
        Me.cmdPlaceBouton.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdPlaceBouton.Location = New System.Drawing.Point(824, 71)
        Me.cmdPlaceBouton.Name = "cmdPlaceBouton"
        Me.cmdPlaceBouton.Size = New System.Drawing.Size(155, 46)
        Me.cmdPlaceBouton.TabIndex = 24
        Me.cmdPlaceBouton.Text = "Disposer les boutons automatiquement"
        '
        'cmdAjouterGroupe
        '
        Appearance48.FontData.Name = "Verdana"
        Appearance48.Image = CType(resources.GetObject("Appearance48.Image"), Object)
        Me.cmdAjouterGroupe.Appearance = Appearance48
        Me.cmdAjouterGroupe.BackColor = System.Drawing.Color.Transparent
        Me.cmdAjouterGroupe.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdAjouterGroupe.Location = New System.Drawing.Point(654, 71)
        Me.cmdAjouterGroupe.Name = "cmdAjouterGroupe"
        Me.cmdAjouterGroupe.Size = New System.Drawing.Size(144, 46)
        Me.cmdAjouterGroupe.TabIndex = 24
        Me.cmdAjouterGroupe.Text = "Ajouter un groupe de boutons"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.lblAstuces)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.lblTexteAstuce1)
        Me.GroupBox6.Controls.Add(Me.imgInfo)
        Me.GroupBox6.Location = New System.Drawing.Point(654, 341)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(326, 181)
        Me.GroupBox6.TabIndex = 10
        Me.GroupBox6.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(18, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(302, 33)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "- Clique droit sur un bouton pour supprimer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  son" & _
            " contenu."
        '
        'lblAstuces
        '
        Me.lblAstuces.AutoSize = True
        Me.lblAstuces.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAstuces.Location = New System.Drawing.Point(40, 12)
        Me.lblAstuces.Name = "lblAstuces"
        Me.lblAstuces.Size = New System.Drawing.Size(58, 13)
        Me.lblAstuces.TabIndex = 8
        Me.lblAstuces.Text = "Astuces"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(18, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(290, 45)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "- Pour changer le nom d'un groupe (onglet), " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  double-cliquez sur c" & _
            "elui-ci. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  Modifiez puis validez par ENTER." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblTexteAstuce1
        '
        Me.lblTexteAstuce1.Location = New System.Drawing.Point(18, 41)
        Me.lblTexteAstuce1.Name = "lblTexteAstuce1"
        Me.lblTexteAstuce1.Size = New System.Drawing.Size(302, 35)
        Me.lblTexteAstuce1.TabIndex = 7
        Me.lblTexteAstuce1.Text = "- Pour déplacer un bouton, CTRL + Click gauche" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  puis faites glisser" & _
            " le bouton où vous le désirez." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'imgInfo
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = Appearance5
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), Object)
        Me.imgInfo.Location = New System.Drawing.Point(14, 0)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(24, 24)
        Me.imgInfo.TabIndex = 9
        '
        'txtModifTextOnglet
        '
        Me.txtModifTextOnglet.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.txtModifTextOnglet.Location = New System.Drawing.Point(727, 18)
        Me.txtModifTextOnglet.Name = "txtModifTextOnglet"
        Me.txtModifTextOnglet.Size = New System.Drawing.Size(199, 18)
        Me.txtModifTextOnglet.TabIndex = 6
        Me.txtModifTextOnglet.Text = "changement de texte tabEcrans"
        Me.txtModifTextOnglet.Visible = False
        '
        'cboCaisse
        '
        Me.cboCaisse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboCaisse.DisplayLayout.Appearance = Appearance6
        Me.cboCaisse.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboCaisse.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCaisse.DisplayLayout.GroupByBox.Appearance = Appearance7
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCaisse.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance8
        Me.cboCaisse.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance56.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance56.BackColor2 = System.Drawing.SystemColors.Control
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance56.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCaisse.DisplayLayout.GroupByBox.PromptAppearance = Appearance56
        Me.cboCaisse.DisplayLayout.MaxColScrollRegions = 1
        Me.cboCaisse.DisplayLayout.MaxRowScrollRegions = 1
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCaisse.DisplayLayout.Override.ActiveCellAppearance = Appearance10
        Appearance57.BackColor = System.Drawing.SystemColors.Highlight
        Appearance57.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboCaisse.DisplayLayout.Override.ActiveRowAppearance = Appearance57
        Me.cboCaisse.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboCaisse.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Me.cboCaisse.DisplayLayout.Override.CardAreaAppearance = Appearance58
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Appearance59.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboCaisse.DisplayLayout.Override.CellAppearance = Appearance59
        Me.cboCaisse.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboCaisse.DisplayLayout.Override.CellPadding = 0
        Appearance60.BackColor = System.Drawing.SystemColors.Control
        Appearance60.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance60.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance60.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCaisse.DisplayLayout.Override.GroupByRowAppearance = Appearance60
        Appearance61.TextHAlignAsString = "Left"
        Me.cboCaisse.DisplayLayout.Override.HeaderAppearance = Appearance61
        Me.cboCaisse.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboCaisse.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.BorderColor = System.Drawing.Color.Silver
        Me.cboCaisse.DisplayLayout.Override.RowAppearance = Appearance62
        Me.cboCaisse.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance63.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboCaisse.DisplayLayout.Override.TemplateAddRowAppearance = Appearance63
        Me.cboCaisse.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboCaisse.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboCaisse.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboCaisse.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboCaisse.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCaisse.Location = New System.Drawing.Point(443, 13)
        Me.cboCaisse.Name = "cboCaisse"
        Me.cboCaisse.Size = New System.Drawing.Size(224, 23)
        Me.cboCaisse.TabIndex = 4
        '
        'tabEcrans
        '
        Me.tabEcrans.AllowDrop = True
        Me.tabEcrans.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance64.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance64.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.tabEcrans.ClientAreaAppearance = Appearance64
        Me.tabEcrans.Controls.Add(Me.UltraTabSharedControlsPage4)
        Me.tabEcrans.Controls.Add(Me.tabPageEcran1)
        Me.tabEcrans.Location = New System.Drawing.Point(14, 55)
        Me.tabEcrans.MinTabWidth = 96
        Me.tabEcrans.Name = "tabEcrans"
        Me.tabEcrans.SharedControlsPage = Me.UltraTabSharedControlsPage4
        Me.tabEcrans.Size = New System.Drawing.Size(577, 469)
        Me.tabEcrans.TabIndex = 2
        Me.tabEcrans.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowFixed
        UltraTab1.AllowMoving = Infragistics.Win.DefaultableBoolean.[False]
        UltraTab1.Key = "1"
        UltraTab1.TabPage = Me.tabPageEcran1
        UltraTab1.Text = "Ecran1"
        Me.tabEcrans.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.tabEcrans.TabSize = New System.Drawing.Size(100, 20)
        '
        'UltraTabSharedControlsPage4
        '
        Me.UltraTabSharedControlsPage4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage4.Name = "UltraTabSharedControlsPage4"
        Me.UltraTabSharedControlsPage4.Size = New System.Drawing.Size(573, 443)
        '
        'lblTitreBouton
        '
        Me.lblTitreBouton.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreBouton.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreBouton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBouton.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreBouton.Name = "lblTitreBouton"
        Me.lblTitreBouton.Size = New System.Drawing.Size(474, 24)
        Me.lblTitreBouton.TabIndex = 0
        Me.lblTitreBouton.Text = "Configuration des boutons et du clavier"
        '
        'tabPageCafeteriaConfiguration
        '
        Me.tabPageCafeteriaConfiguration.Controls.Add(Me.tabConfiguration)
        Me.tabPageCafeteriaConfiguration.Controls.Add(Me.lblTitreConfiguration)
        Me.tabPageCafeteriaConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCafeteriaConfiguration.Name = "tabPageCafeteriaConfiguration"
        Me.tabPageCafeteriaConfiguration.Size = New System.Drawing.Size(1002, 543)
        '
        'tabConfiguration
        '
        Me.tabConfiguration.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance65.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance65.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.tabConfiguration.ClientAreaAppearance = Appearance65
        Me.tabConfiguration.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigurationFamille)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigurationCaisse)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigurationTicket)
        Me.tabConfiguration.Controls.Add(Me.UltraTabPageControl1)
        Me.tabConfiguration.Location = New System.Drawing.Point(14, 55)
        Me.tabConfiguration.MinTabWidth = 96
        Me.tabConfiguration.Name = "tabConfiguration"
        Me.tabConfiguration.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tabConfiguration.Size = New System.Drawing.Size(714, 414)
        Me.tabConfiguration.TabIndex = 1
        UltraTab3.Key = "Caisses"
        UltraTab3.TabPage = Me.tabPageConfigurationCaisse
        UltraTab3.Text = "Caisses"
        UltraTab4.Key = "Tickets"
        UltraTab4.TabPage = Me.tabPageConfigurationTicket
        UltraTab4.Text = "Tickets"
        UltraTab5.Key = "Familles"
        UltraTab5.TabPage = Me.tabPageConfigurationFamille
        UltraTab5.Text = "Familles"
        UltraTab6.Key = "SousFamilles"
        UltraTab6.TabPage = Me.UltraTabPageControl1
        UltraTab6.Text = "Sous-Familles"
        Me.tabConfiguration.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4, UltraTab5, UltraTab6})
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(710, 388)
        '
        'lblTitreConfiguration
        '
        Me.lblTitreConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfiguration.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreConfiguration.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfiguration.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreConfiguration.Name = "lblTitreConfiguration"
        Me.lblTitreConfiguration.Size = New System.Drawing.Size(371, 24)
        Me.lblTitreConfiguration.TabIndex = 0
        Me.lblTitreConfiguration.Text = "Configuration de la cafétéria"
        '
        'tabPageEditionAbsent
        '
        Me.tabPageEditionAbsent.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEditionAbsent.Name = "tabPageEditionAbsent"
        Me.tabPageEditionAbsent.Size = New System.Drawing.Size(857, 424)
        '
        'tabCafeteria
        '
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabCafeteria.Appearance = Appearance66
        Me.tabCafeteria.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance67.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance67.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabCafeteria.ClientAreaAppearance = Appearance67
        Me.tabCafeteria.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabCafeteria.Controls.Add(Me.tabPageHistorique)
        Me.tabCafeteria.Controls.Add(Me.tabPageCafeteriaEdition)
        Me.tabCafeteria.Controls.Add(Me.tabPageCafeteriaConfiguration)
        Me.tabCafeteria.Controls.Add(Me.tabPageCafeteriaArticle)
        Me.tabCafeteria.Controls.Add(Me.tabPageCafeteriaBoutons)
        Me.tabCafeteria.Controls.Add(Me.UltraTabPageControl2)
        Me.tabCafeteria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCafeteria.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabCafeteria.Location = New System.Drawing.Point(0, 0)
        Me.tabCafeteria.MinTabWidth = 120
        Me.tabCafeteria.Name = "tabCafeteria"
        Appearance68.BackColor = System.Drawing.Color.White
        Appearance68.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance68.FontData.BoldAsString = "True"
        Appearance68.FontData.Name = "Trebuchet MS"
        Appearance68.FontData.SizeInPoints = 10.0!
        Me.tabCafeteria.SelectedTabAppearance = Appearance68
        Me.tabCafeteria.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabCafeteria.Size = New System.Drawing.Size(1006, 579)
        Me.tabCafeteria.TabIndex = 1
        UltraTab7.Key = "Historique"
        UltraTab7.TabPage = Me.tabPageHistorique
        UltraTab7.Text = "Historique"
        UltraTab8.Key = "Editions"
        UltraTab8.TabPage = Me.tabPageCafeteriaEdition
        UltraTab8.Text = "Editions"
        UltraTab9.Key = "Absences"
        UltraTab9.TabPage = Me.UltraTabPageControl2
        UltraTab9.Text = "Absences"
        UltraTab10.Key = "Articles"
        UltraTab10.TabPage = Me.tabPageCafeteriaArticle
        UltraTab10.Text = "Articles"
        UltraTab13.Key = "Boutons"
        UltraTab13.TabPage = Me.tabPageCafeteriaBoutons
        UltraTab13.Text = "Boutons"
        UltraTab16.Key = "Configuration"
        UltraTab16.TabPage = Me.tabPageCafeteriaConfiguration
        UltraTab16.Text = "Configuration"
        Me.tabCafeteria.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab7, UltraTab8, UltraTab9, UltraTab10, UltraTab13, UltraTab16})
        Me.tabCafeteria.TabSize = New System.Drawing.Size(0, 30)
        Me.tabCafeteria.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1002, 543)
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.TS_Periode2)
        Me.GroupBox4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox4.Location = New System.Drawing.Point(421, 35)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(169, 114)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Période"
        '
        'TS_Periode2
        '
        Me.TS_Periode2.BackColor = System.Drawing.Color.Transparent
        Me.TS_Periode2.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.TS_Periode2.HeureVisible = False
        Me.TS_Periode2.Location = New System.Drawing.Point(21, 29)
        Me.TS_Periode2.MonthPeriode = False
        Me.TS_Periode2.Name = "TS_Periode2"
        Me.TS_Periode2.Size = New System.Drawing.Size(151, 93)
        Me.TS_Periode2.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.TS_Periode2.TabIndex = 1
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance69.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance69.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.UltraTabControl1.ClientAreaAppearance = Appearance69
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage5
        Me.UltraTabControl1.Size = New System.Drawing.Size(200, 100)
        Me.UltraTabControl1.TabIndex = 0
        '
        'UltraTabSharedControlsPage5
        '
        Me.UltraTabSharedControlsPage5.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage5.Name = "UltraTabSharedControlsPage5"
        Me.UltraTabSharedControlsPage5.Size = New System.Drawing.Size(196, 77)
        '
        'TS_SelectGrid3
        '
        Me.TS_SelectGrid3.AfficheAjoutPanier = False
        Me.TS_SelectGrid3.AfficheExpand = False
        Me.TS_SelectGrid3.AfficheExportExcel = False
        Me.TS_SelectGrid3.AfficheNbLigne = True
        Me.TS_SelectGrid3.AfficheNbSelect = True
        Me.TS_SelectGrid3.AfficheRecherche = False
        Me.TS_SelectGrid3.Appli = VELRELIA.Global.Appli.All
        Me.TS_SelectGrid3.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.TS_SelectGrid3.BackColor = System.Drawing.Color.Gainsboro
        Me.TS_SelectGrid3.CheckBoxOnColumnHeaderGrid = False
        Me.TS_SelectGrid3.DataSource = Nothing
        Me.TS_SelectGrid3.Etab = 0
        Me.TS_SelectGrid3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance70.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance70.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance70.FontData.Name = "Tahoma"
        Appearance70.FontData.SizeInPoints = 8.0!
        Appearance70.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance70.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.TS_SelectGrid3.HeaderAppearance = Appearance70
        Me.TS_SelectGrid3.HeaderFontData = Appearance70.FontData
        Me.TS_SelectGrid3.Location = New System.Drawing.Point(8, 38)
        Me.TS_SelectGrid3.MarqueeText = ""
        Me.TS_SelectGrid3.Name = "TS_SelectGrid3"
        Me.TS_SelectGrid3.Size = New System.Drawing.Size(187, 226)
        Me.TS_SelectGrid3.TabIndex = 14
        Me.TS_SelectGrid3.TextGrid = "Caisses"
        Me.TS_SelectGrid3.Valeur = ""
        Me.TS_SelectGrid3.ValeurArray = CType(resources.GetObject("TS_SelectGrid3.ValeurArray"), System.Collections.ArrayList)
        '
        'frmCafet
        '
        Me.ClientSize = New System.Drawing.Size(1014, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmCafet"
        Me.Text = "Cafétéria"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageEditionPassage.ResumeLayout(False)
        CType(Me.optEditionPassageValeur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.tabPageEditionArticle.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.cboEditionSousFamille, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditionFamille, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageEditionSynthese.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.grpEditionSynthese.ResumeLayout(False)
        CType(Me.optEditionSynthese, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.tabPageEcran1.ResumeLayout(False)
        Me.tabPageConfigurationCaisse.ResumeLayout(False)
        Me.tabPageConfigurationTicket.ResumeLayout(False)
        Me.pnlConfigurationTicket.ResumeLayout(False)
        Me.pnlConfigurationTicket.PerformLayout()
        CType(Me.txtConfigEntete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConfigPied, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfigurationFamille.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        Me.grpPeriodeHisto.ResumeLayout(False)
        Me.grpSelectionHisto.ResumeLayout(False)
        Me.tabPageCafeteriaEdition.ResumeLayout(False)
        CType(Me.tabEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEdition.ResumeLayout(False)
        Me.UltraTabSharedControlsPage2.ResumeLayout(False)
        Me.grpEditionDetail.ResumeLayout(False)
        CType(Me.optEditionRecap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEditionPeriode.ResumeLayout(False)
        Me.grpEditionUsage.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.optAbsencesRecap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.tabPageCafeteriaArticle.ResumeLayout(False)
        Me.grpApercu.ResumeLayout(False)
        Me.tabPageCafeteriaBoutons.ResumeLayout(False)
        Me.tabPageCafeteriaBoutons.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.txtModifTextOnglet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCaisse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabEcrans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEcrans.ResumeLayout(False)
        Me.tabPageCafeteriaConfiguration.ResumeLayout(False)
        CType(Me.tabConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfiguration.ResumeLayout(False)
        CType(Me.tabCafeteria, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCafeteria.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
