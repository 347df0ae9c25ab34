Partial Class frmEtiquette
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim BtnEvent1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("fileLogo")
        Dim BtnEvent2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("delete")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEtiquette))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageCarteEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkInclureHoteSansCarte = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblDef3Carte = New Infragistics.Win.Misc.UltraLabel
        Me.lblDef1Carte = New Infragistics.Win.Misc.UltraLabel
        Me.lblDef2Carte = New Infragistics.Win.Misc.UltraLabel
        Me.txtBorne1Carte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtBorne2Carte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtListeSerieCarte = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSerieCarte = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.grpImprimerCarte = New System.Windows.Forms.GroupBox
        Me.chkImpressionCarteRotation90 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblTitreTriCarte = New Infragistics.Win.Misc.UltraLabel
        Me.cboTriCarte = New VELRELIA.ControlsLook.TS_ComboTri
        Me.lblTitreImprimante = New Infragistics.Win.Misc.UltraLabel
        Me.SelectPrinterCarte = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdImprimerCarte = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpCoordonneesCarte = New System.Windows.Forms.GroupBox
        Me.imgCoordonneesCarte = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.txtColonneCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreLigneCarte = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreColonneCarte = New Infragistics.Win.Misc.UltraLabel
        Me.txtLigneCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.filtreCarte = New VELRELIA.ControlsActif.TS_Filtrer
        Me.lblTitreBorne2Carte = New Infragistics.Win.Misc.UltraLabel
        Me.optEditionCarte = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblTitreEditionCarte = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageMiseEnPageCarte = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlTaillePhoto = New System.Windows.Forms.Panel
        Me.chkConserverProportion = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtHauteurPhoto = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.txtLargeurPhoto = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdDescendreChamp = New Infragistics.Win.Misc.UltraButton
        Me.cmdRemonterChamp = New Infragistics.Win.Misc.UltraButton
        Me.txtTaillePoliceCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTaillePoliceCarte = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsMiseEnPageCarte = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.pnlApercuCarte = New System.Windows.Forms.Panel
        Me.lblApercuAnneeScolaire2 = New System.Windows.Forms.Label
        Me.lblApercuElenoet2 = New System.Windows.Forms.Label
        Me.lblApercuAnneeScolaire = New System.Windows.Forms.Label
        Me.lblApercuElenoet = New System.Windows.Forms.Label
        Me.lblApercuPhotoCarte = New System.Windows.Forms.Label
        Me.lblApercuVille = New System.Windows.Forms.Label
        Me.lblApercuDivision = New System.Windows.Forms.Label
        Me.lblApercuCP = New System.Windows.Forms.Label
        Me.lblApercuAdr2 = New System.Windows.Forms.Label
        Me.lblApercuAdr1 = New System.Windows.Forms.Label
        Me.lblApercuPrenomResp = New System.Windows.Forms.Label
        Me.lblApercuNomResp = New System.Windows.Forms.Label
        Me.lblApercuErepre = New System.Windows.Forms.Label
        Me.lblApercuErenom = New System.Windows.Forms.Label
        Me.lblApercuAutreInfoCarte2 = New System.Windows.Forms.Label
        Me.lblApercuIdentifiantCarte2 = New System.Windows.Forms.Label
        Me.lblApercuNeCarte2 = New System.Windows.Forms.Label
        Me.lblApercuQualiteCarte2 = New System.Windows.Forms.Label
        Me.lblApercuModeCarte2 = New System.Windows.Forms.Label
        Me.lblApercuCarte2Carte2 = New System.Windows.Forms.Label
        Me.lblApercuCarteCarte2 = New System.Windows.Forms.Label
        Me.lblApercuDivisionCarte2 = New System.Windows.Forms.Label
        Me.lblApercuAutreInfoCarte = New System.Windows.Forms.Label
        Me.lblApercuIdentifiantCarte = New System.Windows.Forms.Label
        Me.lblApercuMemo1Carte = New System.Windows.Forms.Label
        Me.lblApercuMemo2Carte = New System.Windows.Forms.Label
        Me.lblApercuModeCarte = New System.Windows.Forms.Label
        Me.lblApercuCarte2Carte = New System.Windows.Forms.Label
        Me.lblApercuNeCarte = New System.Windows.Forms.Label
        Me.lblApercuQualiteCarte = New System.Windows.Forms.Label
        Me.lblApercuCarteCarte = New System.Windows.Forms.Label
        Me.lblApercuDivisionCarte = New System.Windows.Forms.Label
        Me.lblApercuPrenomCarte = New System.Windows.Forms.Label
        Me.lblApercuNomCarte = New System.Windows.Forms.Label
        Me.lblApercuDiner2 = New System.Windows.Forms.Label
        Me.lblApercuDejeuner2 = New System.Windows.Forms.Label
        Me.lblApercuDiner = New System.Windows.Forms.Label
        Me.lblApercuDejeuner = New System.Windows.Forms.Label
        Me.lblApercuPetitDejeuner2 = New System.Windows.Forms.Label
        Me.lblApercuPetitDejeuner = New System.Windows.Forms.Label
        Me.cmdRetirerChampsCarte = New Infragistics.Win.Misc.UltraButton
        Me.lblTitreChampsDispoCarte = New Infragistics.Win.Misc.UltraLabel
        Me.lstChampsDispoCarte = New System.Windows.Forms.ListBox
        Me.lblTitreMiseEnPageCarte = New Infragistics.Win.Misc.UltraLabel
        Me.lstChampsSelectCarte = New System.Windows.Forms.ListBox
        Me.lblTitreChampsSelectCarte = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAjouterChampsCarte = New Infragistics.Win.Misc.UltraButton
        Me.lblTitreApercuCarte = New Infragistics.Win.Misc.UltraLabel
        Me.pnlImpressionCarte = New System.Windows.Forms.Panel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.txtImpressionCarteHauteurCodeBarre = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.txtImpressionCarteLargeurCodeBarre = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.txtLogoEtab = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.imgApercu = New System.Windows.Forms.PictureBox
        Me.tabPageConfigurationCarte = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdDefautCarteTS = New Infragistics.Win.Misc.UltraButton
        Me.BoutonsConfigurationCarte = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.optFormatCarte = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblTitreConfigurationCarte = New Infragistics.Win.Misc.UltraLabel
        Me.pnlPlancheEtiquette = New System.Windows.Forms.Panel
        Me.flecheImpressionCarte1 = New Iocomp.Instrumentation.Professional.LedArrow
        Me.flecheImpressionCarte2 = New Iocomp.Instrumentation.Professional.LedArrow
        Me.pnlSeparateurImpressionCarte1 = New System.Windows.Forms.Panel
        Me.pnlSeparateurEtiquette1 = New System.Windows.Forms.Panel
        Me.pnlSeparateurImpressionCarte2 = New System.Windows.Forms.Panel
        Me.pnlSeparateurEtiquette2 = New System.Windows.Forms.Panel
        Me.cmdTesterCarte = New Infragistics.Win.Misc.UltraButton
        Me.pnlSeparateur1 = New System.Windows.Forms.Panel
        Me.lblCarte1 = New Iocomp.Instrumentation.Standard.Label
        Me.flecheEtiquette2 = New Iocomp.Instrumentation.Professional.LedArrow
        Me.lblTitreUnite = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreBordPlancheCarte = New Infragistics.Win.Misc.UltraLabel
        Me.txtQuantiteHCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtEspaceVCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreQuantiteHCarte = New Infragistics.Win.Misc.UltraLabel
        Me.LedArrow4 = New Iocomp.Instrumentation.Professional.LedArrow
        Me.flecheBordPlancheCarte = New Iocomp.Instrumentation.Professional.LedArrow
        Me.lblTitreQuantiteVCarte = New Infragistics.Win.Misc.UltraLabel
        Me.txtQuantiteVCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtLargeurCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.LedArrow2 = New Iocomp.Instrumentation.Professional.LedArrow
        Me.txtMargeHCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.LedArrow3 = New Iocomp.Instrumentation.Professional.LedArrow
        Me.txtEspaceHCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblCarte2 = New Iocomp.Instrumentation.Standard.Label
        Me.LedArrow6 = New Iocomp.Instrumentation.Professional.LedArrow
        Me.lblCarte3 = New Iocomp.Instrumentation.Standard.Label
        Me.flecheEtiquette1 = New Iocomp.Instrumentation.Professional.LedArrow
        Me.txtHauteurCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtMargeVCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.pnlSeparateur2 = New System.Windows.Forms.Panel
        Me.tabPageCarte = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreCarte = New System.Windows.Forms.Label
        Me.tabPageAdresse = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreAdresse = New System.Windows.Forms.Label
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabCarte = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage5 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabEtiquette = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ptdEtiquette = New Infragistics.Win.Printing.UltraPrintDocument(Me.components)
        Me.ppdEtiquette = New Infragistics.Win.Printing.UltraPrintPreviewDialog(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.tabPageCarteEdition.SuspendLayout()
        CType(Me.txtBorne1Carte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBorne2Carte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtListeSerieCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSerieCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimerCarte.SuspendLayout()
        Me.grpCoordonneesCarte.SuspendLayout()
        CType(Me.txtColonneCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLigneCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEditionCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageMiseEnPageCarte.SuspendLayout()
        Me.pnlTaillePhoto.SuspendLayout()
        CType(Me.txtHauteurPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLargeurPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaillePoliceCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlApercuCarte.SuspendLayout()
        Me.pnlImpressionCarte.SuspendLayout()
        CType(Me.txtImpressionCarteHauteurCodeBarre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImpressionCarteLargeurCodeBarre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLogoEtab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgApercu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfigurationCarte.SuspendLayout()
        CType(Me.optFormatCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPlancheEtiquette.SuspendLayout()
        CType(Me.txtQuantiteHCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEspaceVCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuantiteVCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLargeurCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMargeHCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEspaceHCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHauteurCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMargeVCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageCarte.SuspendLayout()
        Me.tabPageAdresse.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.tabCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCarte.SuspendLayout()
        CType(Me.tabEtiquette, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEtiquette.SuspendLayout()
        Me.UltraTabSharedControlsPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabEtiquette)
        Me.pnlForm.Size = New System.Drawing.Size(666, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.tabEtiquette, 0)
        '
        'tabPageCarteEdition
        '
        Me.tabPageCarteEdition.Controls.Add(Me.chkInclureHoteSansCarte)
        Me.tabPageCarteEdition.Controls.Add(Me.lblDef3Carte)
        Me.tabPageCarteEdition.Controls.Add(Me.lblDef1Carte)
        Me.tabPageCarteEdition.Controls.Add(Me.lblDef2Carte)
        Me.tabPageCarteEdition.Controls.Add(Me.txtBorne1Carte)
        Me.tabPageCarteEdition.Controls.Add(Me.txtBorne2Carte)
        Me.tabPageCarteEdition.Controls.Add(Me.txtListeSerieCarte)
        Me.tabPageCarteEdition.Controls.Add(Me.txtSerieCarte)
        Me.tabPageCarteEdition.Controls.Add(Me.grpImprimerCarte)
        Me.tabPageCarteEdition.Controls.Add(Me.grpCoordonneesCarte)
        Me.tabPageCarteEdition.Controls.Add(Me.filtreCarte)
        Me.tabPageCarteEdition.Controls.Add(Me.lblTitreBorne2Carte)
        Me.tabPageCarteEdition.Controls.Add(Me.optEditionCarte)
        Me.tabPageCarteEdition.Controls.Add(Me.lblTitreEditionCarte)
        Me.tabPageCarteEdition.Location = New System.Drawing.Point(2, 24)
        Me.tabPageCarteEdition.Name = "tabPageCarteEdition"
        Me.tabPageCarteEdition.Size = New System.Drawing.Size(660, 470)
        '
        'chkInclureHoteSansCarte
        '
        Me.chkInclureHoteSansCarte.BackColor = System.Drawing.Color.Transparent
        Me.chkInclureHoteSansCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkInclureHoteSansCarte.Enabled = False
        Me.chkInclureHoteSansCarte.Location = New System.Drawing.Point(131, 201)
        Me.chkInclureHoteSansCarte.Name = "chkInclureHoteSansCarte"
        Me.chkInclureHoteSansCarte.Size = New System.Drawing.Size(194, 18)
        Me.chkInclureHoteSansCarte.TabIndex = 125
        Me.chkInclureHoteSansCarte.Text = "Inclure les hôtes sans carte"
        '
        'lblDef3Carte
        '
        Appearance35.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Appearance35.ForeColor = System.Drawing.Color.Black
        Appearance35.ForeColorDisabled = System.Drawing.Color.Black
        Appearance35.TextHAlignAsString = "Left"
        Appearance35.TextVAlignAsString = "Middle"
        Me.lblDef3Carte.Appearance = Appearance35
        Me.lblDef3Carte.BackColorInternal = System.Drawing.Color.Gainsboro
        Me.lblDef3Carte.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDef3Carte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDef3Carte.Location = New System.Drawing.Point(402, 78)
        Me.lblDef3Carte.Name = "lblDef3Carte"
        Me.lblDef3Carte.Size = New System.Drawing.Size(144, 18)
        Me.lblDef3Carte.TabIndex = 0
        Me.lblDef3Carte.Text = "  122; 123; 145; 300-360"
        '
        'lblDef1Carte
        '
        Appearance36.BackColor = System.Drawing.Color.Transparent
        Appearance36.ForeColor = System.Drawing.Color.Black
        Appearance36.ForeColorDisabled = System.Drawing.Color.Black
        Appearance36.TextHAlignAsString = "Left"
        Appearance36.TextVAlignAsString = "Middle"
        Me.lblDef1Carte.Appearance = Appearance36
        Me.lblDef1Carte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDef1Carte.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDef1Carte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDef1Carte.Location = New System.Drawing.Point(303, 60)
        Me.lblDef1Carte.Name = "lblDef1Carte"
        Me.lblDef1Carte.Size = New System.Drawing.Size(288, 16)
        Me.lblDef1Carte.TabIndex = 0
        Me.lblDef1Carte.Text = "Exemple  : carte 122 123 145 et la série 300 à 360"
        '
        'lblDef2Carte
        '
        Appearance37.ForeColor = System.Drawing.Color.Black
        Appearance37.ForeColorDisabled = System.Drawing.Color.Black
        Appearance37.TextHAlignAsString = "Left"
        Appearance37.TextVAlignAsString = "Middle"
        Me.lblDef2Carte.Appearance = Appearance37
        Me.lblDef2Carte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDef2Carte.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDef2Carte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDef2Carte.Location = New System.Drawing.Point(357, 78)
        Me.lblDef2Carte.Name = "lblDef2Carte"
        Me.lblDef2Carte.Size = New System.Drawing.Size(42, 16)
        Me.lblDef2Carte.TabIndex = 0
        Me.lblDef2Carte.Text = "Saisir :"
        '
        'txtBorne1Carte
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.FontData.Name = "Verdana"
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtBorne1Carte.Appearance = Appearance7
        Me.txtBorne1Carte.Enabled = False
        Me.txtBorne1Carte.Location = New System.Drawing.Point(131, 123)
        Me.txtBorne1Carte.MaskInput = "nnnnnn"
        Me.txtBorne1Carte.MaxValue = 999999
        Me.txtBorne1Carte.MinValue = 1
        Me.txtBorne1Carte.Name = "txtBorne1Carte"
        Me.txtBorne1Carte.NullText = "0"
        Me.txtBorne1Carte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtBorne1Carte.Size = New System.Drawing.Size(69, 22)
        Me.txtBorne1Carte.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtBorne1Carte.TabIndex = 3
        Me.txtBorne1Carte.Value = 1
        '
        'txtBorne2Carte
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.FontData.Name = "Verdana"
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtBorne2Carte.Appearance = Appearance9
        Me.txtBorne2Carte.Enabled = False
        Me.txtBorne2Carte.Location = New System.Drawing.Point(227, 123)
        Me.txtBorne2Carte.MaskInput = "nnnnnn"
        Me.txtBorne2Carte.MaxValue = 999999
        Me.txtBorne2Carte.MinValue = 1
        Me.txtBorne2Carte.Name = "txtBorne2Carte"
        Me.txtBorne2Carte.NullText = "0"
        Me.txtBorne2Carte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtBorne2Carte.Size = New System.Drawing.Size(69, 22)
        Me.txtBorne2Carte.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtBorne2Carte.TabIndex = 4
        Me.txtBorne2Carte.Value = 1
        '
        'txtListeSerieCarte
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtListeSerieCarte.Appearance = Appearance10
        Me.txtListeSerieCarte.BackColor = System.Drawing.SystemColors.Window
        Me.txtListeSerieCarte.Location = New System.Drawing.Point(131, 259)
        Me.txtListeSerieCarte.MaxLength = 25
        Me.txtListeSerieCarte.Multiline = True
        Me.txtListeSerieCarte.Name = "txtListeSerieCarte"
        Me.txtListeSerieCarte.Size = New System.Drawing.Size(165, 51)
        Me.txtListeSerieCarte.TabIndex = 2
        '
        'txtSerieCarte
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtSerieCarte.Appearance = Appearance11
        Me.txtSerieCarte.BackColor = System.Drawing.SystemColors.Window
        Me.txtSerieCarte.Location = New System.Drawing.Point(131, 62)
        Me.txtSerieCarte.MaxLength = 25
        Me.txtSerieCarte.Multiline = True
        Me.txtSerieCarte.Name = "txtSerieCarte"
        Me.txtSerieCarte.Size = New System.Drawing.Size(165, 51)
        Me.txtSerieCarte.TabIndex = 2
        '
        'grpImprimerCarte
        '
        Me.grpImprimerCarte.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimerCarte.Controls.Add(Me.chkImpressionCarteRotation90)
        Me.grpImprimerCarte.Controls.Add(Me.lblTitreTriCarte)
        Me.grpImprimerCarte.Controls.Add(Me.cboTriCarte)
        Me.grpImprimerCarte.Controls.Add(Me.lblTitreImprimante)
        Me.grpImprimerCarte.Controls.Add(Me.SelectPrinterCarte)
        Me.grpImprimerCarte.Controls.Add(Me.cmdImprimerCarte)
        Me.grpImprimerCarte.Location = New System.Drawing.Point(292, 330)
        Me.grpImprimerCarte.Name = "grpImprimerCarte"
        Me.grpImprimerCarte.Size = New System.Drawing.Size(336, 99)
        Me.grpImprimerCarte.TabIndex = 7
        Me.grpImprimerCarte.TabStop = False
        Me.grpImprimerCarte.Text = "Imprimer"
        '
        'chkImpressionCarteRotation90
        '
        Me.chkImpressionCarteRotation90.BackColor = System.Drawing.Color.Transparent
        Me.chkImpressionCarteRotation90.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkImpressionCarteRotation90.Enabled = False
        Me.chkImpressionCarteRotation90.Location = New System.Drawing.Point(87, 13)
        Me.chkImpressionCarteRotation90.Name = "chkImpressionCarteRotation90"
        Me.chkImpressionCarteRotation90.Size = New System.Drawing.Size(212, 18)
        Me.chkImpressionCarteRotation90.TabIndex = 126
        Me.chkImpressionCarteRotation90.Text = "Faire une rotation à 90 degrés"
        '
        'lblTitreTriCarte
        '
        Me.lblTitreTriCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTriCarte.Location = New System.Drawing.Point(9, 39)
        Me.lblTitreTriCarte.Name = "lblTitreTriCarte"
        Me.lblTitreTriCarte.Size = New System.Drawing.Size(48, 15)
        Me.lblTitreTriCarte.TabIndex = 0
        Me.lblTitreTriCarte.Text = "Trier"
        '
        'cboTriCarte
        '
        Me.cboTriCarte.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboTriCarte.DataValue = Nothing
        Me.cboTriCarte.DisplayText = ""
        Me.cboTriCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTriCarte.Location = New System.Drawing.Point(87, 33)
        Me.cboTriCarte.Name = "cboTriCarte"
        Me.cboTriCarte.Ordre = VELRELIA.[Global].OrdreTri.Aucun
        Me.cboTriCarte.Size = New System.Drawing.Size(141, 27)
        Me.cboTriCarte.TabIndex = 1
        Me.cboTriCarte.ValueList = ValueList1
        '
        'lblTitreImprimante
        '
        Me.lblTitreImprimante.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreImprimante.Location = New System.Drawing.Point(9, 67)
        Me.lblTitreImprimante.Name = "lblTitreImprimante"
        Me.lblTitreImprimante.Size = New System.Drawing.Size(78, 15)
        Me.lblTitreImprimante.TabIndex = 0
        Me.lblTitreImprimante.Text = "Imprimante"
        '
        'SelectPrinterCarte
        '
        Me.SelectPrinterCarte.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SelectPrinterCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectPrinterCarte.Location = New System.Drawing.Point(87, 63)
        Me.SelectPrinterCarte.Name = "SelectPrinterCarte"
        Me.SelectPrinterCarte.PrinterName = ""
        Me.SelectPrinterCarte.PrinterSelectedIsDefault = False
        Me.SelectPrinterCarte.Size = New System.Drawing.Size(141, 23)
        Me.SelectPrinterCarte.TabIndex = 2
        '
        'cmdImprimerCarte
        '
        Me.cmdImprimerCarte.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerCarte.Location = New System.Drawing.Point(243, 55)
        Me.cmdImprimerCarte.Name = "cmdImprimerCarte"
        Me.cmdImprimerCarte.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimerCarte.TabIndex = 3
        '
        'grpCoordonneesCarte
        '
        Me.grpCoordonneesCarte.BackColor = System.Drawing.Color.Transparent
        Me.grpCoordonneesCarte.Controls.Add(Me.imgCoordonneesCarte)
        Me.grpCoordonneesCarte.Controls.Add(Me.txtColonneCarte)
        Me.grpCoordonneesCarte.Controls.Add(Me.lblTitreLigneCarte)
        Me.grpCoordonneesCarte.Controls.Add(Me.lblTitreColonneCarte)
        Me.grpCoordonneesCarte.Controls.Add(Me.txtLigneCarte)
        Me.grpCoordonneesCarte.Location = New System.Drawing.Point(19, 330)
        Me.grpCoordonneesCarte.Name = "grpCoordonneesCarte"
        Me.grpCoordonneesCarte.Size = New System.Drawing.Size(264, 99)
        Me.grpCoordonneesCarte.TabIndex = 6
        Me.grpCoordonneesCarte.TabStop = False
        Me.grpCoordonneesCarte.Text = "Coordonnées de la première étiquette"
        '
        'imgCoordonneesCarte
        '
        Appearance12.BackColor = System.Drawing.Color.Transparent
        Me.imgCoordonneesCarte.Appearance = Appearance12
        Me.imgCoordonneesCarte.BackColor = System.Drawing.Color.Transparent
        Me.imgCoordonneesCarte.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgCoordonneesCarte.Image = CType(resources.GetObject("imgCoordonneesCarte.Image"), Object)
        Me.imgCoordonneesCarte.Location = New System.Drawing.Point(128, 48)
        Me.imgCoordonneesCarte.Name = "imgCoordonneesCarte"
        Me.imgCoordonneesCarte.Size = New System.Drawing.Size(32, 32)
        Me.imgCoordonneesCarte.TabIndex = 0
        '
        'txtColonneCarte
        '
        Appearance13.FontData.Name = "Verdana"
        Me.txtColonneCarte.Appearance = Appearance13
        Me.txtColonneCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtColonneCarte.Location = New System.Drawing.Point(128, 20)
        Me.txtColonneCarte.MaskInput = "nn"
        Me.txtColonneCarte.MaxValue = 20
        Me.txtColonneCarte.MinValue = 1
        Me.txtColonneCarte.Name = "txtColonneCarte"
        Me.txtColonneCarte.NullText = "1"
        Me.txtColonneCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtColonneCarte.Size = New System.Drawing.Size(45, 22)
        Me.txtColonneCarte.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtColonneCarte.TabIndex = 2
        Me.txtColonneCarte.Value = 1
        '
        'lblTitreLigneCarte
        '
        Me.lblTitreLigneCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreLigneCarte.Location = New System.Drawing.Point(25, 59)
        Me.lblTitreLigneCarte.Name = "lblTitreLigneCarte"
        Me.lblTitreLigneCarte.Size = New System.Drawing.Size(42, 18)
        Me.lblTitreLigneCarte.TabIndex = 0
        Me.lblTitreLigneCarte.Text = "Ligne"
        '
        'lblTitreColonneCarte
        '
        Me.lblTitreColonneCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreColonneCarte.Location = New System.Drawing.Point(73, 25)
        Me.lblTitreColonneCarte.Name = "lblTitreColonneCarte"
        Me.lblTitreColonneCarte.Size = New System.Drawing.Size(54, 15)
        Me.lblTitreColonneCarte.TabIndex = 0
        Me.lblTitreColonneCarte.Text = "Colonne"
        '
        'txtLigneCarte
        '
        Appearance6.FontData.Name = "Verdana"
        Me.txtLigneCarte.Appearance = Appearance6
        Me.txtLigneCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtLigneCarte.Location = New System.Drawing.Point(73, 55)
        Me.txtLigneCarte.MaskInput = "nn"
        Me.txtLigneCarte.MaxValue = 20
        Me.txtLigneCarte.MinValue = 1
        Me.txtLigneCarte.Name = "txtLigneCarte"
        Me.txtLigneCarte.NullText = "1"
        Me.txtLigneCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLigneCarte.Size = New System.Drawing.Size(45, 22)
        Me.txtLigneCarte.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtLigneCarte.TabIndex = 1
        Me.txtLigneCarte.Value = 1
        '
        'filtreCarte
        '
        Me.filtreCarte.Appli = VELRELIA.[Global].Appli.Repas
        Me.filtreCarte.BackColor = System.Drawing.Color.Transparent
        Me.filtreCarte.Checked = False
        Me.filtreCarte.DateDebut = New Date(CType(0, Long))
        Me.filtreCarte.DateFin = New Date(CType(0, Long))
        Me.filtreCarte.Detail = False
        Me.filtreCarte.Enabled = False
        Me.filtreCarte.Etab_Id = 0
        Me.filtreCarte.FicheBloque = False
        Me.filtreCarte.FicheCache = False
        Me.filtreCarte.FicheSupprime = False
        Me.filtreCarte.Fichier = ""
        Me.filtreCarte.FiltreBorne = False
        Me.filtreCarte.FiltreFicheBloque = False
        Me.filtreCarte.FiltreFicheCache = False
        Me.filtreCarte.FiltreFicheSupprime = False
        Me.filtreCarte.FiltreHistorique = False
        Me.filtreCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filtreCarte.Location = New System.Drawing.Point(131, 173)
        Me.filtreCarte.Name = "filtreCarte"
        Me.filtreCarte.Size = New System.Drawing.Size(150, 27)
        Me.filtreCarte.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filtreCarte.TabIndex = 5
        Me.filtreCarte.WhereValue = ""
        '
        'lblTitreBorne2Carte
        '
        Appearance57.ForeColor = System.Drawing.Color.Black
        Appearance57.ForeColorDisabled = System.Drawing.Color.Black
        Appearance57.TextHAlignAsString = "Left"
        Appearance57.TextVAlignAsString = "Middle"
        Me.lblTitreBorne2Carte.Appearance = Appearance57
        Me.lblTitreBorne2Carte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBorne2Carte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreBorne2Carte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBorne2Carte.Location = New System.Drawing.Point(206, 127)
        Me.lblTitreBorne2Carte.Name = "lblTitreBorne2Carte"
        Me.lblTitreBorne2Carte.Size = New System.Drawing.Size(15, 16)
        Me.lblTitreBorne2Carte.TabIndex = 124
        Me.lblTitreBorne2Carte.Text = "à "
        '
        'optEditionCarte
        '
        Me.optEditionCarte.BackColor = System.Drawing.Color.Transparent
        Me.optEditionCarte.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEditionCarte.CheckedIndex = 0
        ValueListItem12.DataValue = "SerieCarte"
        ValueListItem12.DisplayText = "Série de cartes"
        ValueListItem13.DataValue = "DeLaCarte"
        ValueListItem13.DisplayText = "de la carte"
        ValueListItem20.DataValue = "Selection"
        ValueListItem20.DisplayText = "Sélection"
        ValueListItem21.DataValue = "FicheEnCours"
        ValueListItem21.DisplayText = "Fiche en cours"
        ValueListItem21.Tag = "Fiche en cours"
        ValueListItem22.DataValue = "ListeCarte"
        ValueListItem22.DisplayText = "Liste d'une série" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de cartes"
        Me.optEditionCarte.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem12, ValueListItem13, ValueListItem20, ValueListItem21, ValueListItem22})
        Me.optEditionCarte.ItemSpacingVertical = 35
        Me.optEditionCarte.Location = New System.Drawing.Point(13, 62)
        Me.optEditionCarte.Name = "optEditionCarte"
        Me.optEditionCarte.Size = New System.Drawing.Size(578, 248)
        Me.optEditionCarte.TabIndex = 1
        Me.optEditionCarte.Text = "Série de cartes"
        '
        'lblTitreEditionCarte
        '
        Appearance58.BackColor = System.Drawing.Color.Transparent
        Appearance58.ForeColor = System.Drawing.Color.Navy
        Appearance58.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreEditionCarte.Appearance = Appearance58
        Me.lblTitreEditionCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEditionCarte.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEditionCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEditionCarte.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEditionCarte.Name = "lblTitreEditionCarte"
        Me.lblTitreEditionCarte.Size = New System.Drawing.Size(272, 24)
        Me.lblTitreEditionCarte.TabIndex = 0
        Me.lblTitreEditionCarte.Text = "Editions des étiquettes"
        '
        'tabPageMiseEnPageCarte
        '
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.pnlTaillePhoto)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.UltraLabel9)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.cmdDescendreChamp)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.cmdRemonterChamp)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.txtTaillePoliceCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.lblTaillePoliceCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.BoutonsMiseEnPageCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.pnlApercuCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.cmdRetirerChampsCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.lblTitreChampsDispoCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.lstChampsDispoCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.lblTitreMiseEnPageCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.lstChampsSelectCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.lblTitreChampsSelectCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.cmdAjouterChampsCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.lblTitreApercuCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.pnlImpressionCarte)
        Me.tabPageMiseEnPageCarte.Controls.Add(Me.imgApercu)
        Me.tabPageMiseEnPageCarte.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageMiseEnPageCarte.Name = "tabPageMiseEnPageCarte"
        Me.tabPageMiseEnPageCarte.Size = New System.Drawing.Size(660, 470)
        '
        'pnlTaillePhoto
        '
        Me.pnlTaillePhoto.Controls.Add(Me.chkConserverProportion)
        Me.pnlTaillePhoto.Controls.Add(Me.txtHauteurPhoto)
        Me.pnlTaillePhoto.Controls.Add(Me.UltraLabel7)
        Me.pnlTaillePhoto.Controls.Add(Me.UltraLabel8)
        Me.pnlTaillePhoto.Controls.Add(Me.txtLargeurPhoto)
        Me.pnlTaillePhoto.Controls.Add(Me.UltraLabel6)
        Me.pnlTaillePhoto.Enabled = False
        Me.pnlTaillePhoto.Location = New System.Drawing.Point(217, 305)
        Me.pnlTaillePhoto.Name = "pnlTaillePhoto"
        Me.pnlTaillePhoto.Size = New System.Drawing.Size(270, 46)
        Me.pnlTaillePhoto.TabIndex = 134
        Me.pnlTaillePhoto.Visible = False
        '
        'chkConserverProportion
        '
        Appearance30.ForeColorDisabled = System.Drawing.Color.Black
        Appearance30.TextHAlignAsString = "Right"
        Me.chkConserverProportion.Appearance = Appearance30
        Me.chkConserverProportion.BackColor = System.Drawing.Color.Transparent
        Me.chkConserverProportion.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConserverProportion.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkConserverProportion.Location = New System.Drawing.Point(-4, 25)
        Me.chkConserverProportion.Name = "chkConserverProportion"
        Me.chkConserverProportion.Size = New System.Drawing.Size(194, 18)
        Me.chkConserverProportion.TabIndex = 135
        Me.chkConserverProportion.Text = "Proportions de référence "
        '
        'txtHauteurPhoto
        '
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance59.FontData.Name = "Verdana"
        Appearance59.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance59.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtHauteurPhoto.Appearance = Appearance59
        Me.txtHauteurPhoto.Location = New System.Drawing.Point(145, 0)
        Me.txtHauteurPhoto.MaskInput = "nn"
        Me.txtHauteurPhoto.MaxValue = 99
        Me.txtHauteurPhoto.MinValue = 5
        Me.txtHauteurPhoto.Name = "txtHauteurPhoto"
        Me.txtHauteurPhoto.NullText = "0"
        Me.txtHauteurPhoto.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHauteurPhoto.Size = New System.Drawing.Size(45, 22)
        Me.txtHauteurPhoto.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtHauteurPhoto.TabIndex = 131
        Me.txtHauteurPhoto.Value = 20
        '
        'UltraLabel7
        '
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel7.Appearance = Appearance4
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Location = New System.Drawing.Point(191, 4)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(42, 15)
        Me.UltraLabel7.TabIndex = 130
        Me.UltraLabel7.Text = "mm"
        '
        'UltraLabel8
        '
        Appearance54.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel8.Appearance = Appearance54
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Location = New System.Drawing.Point(131, 4)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(25, 15)
        Me.UltraLabel8.TabIndex = 130
        Me.UltraLabel8.Text = "H"
        '
        'txtLargeurPhoto
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.FontData.Name = "Verdana"
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtLargeurPhoto.Appearance = Appearance14
        Me.txtLargeurPhoto.Location = New System.Drawing.Point(81, 0)
        Me.txtLargeurPhoto.MaskInput = "nn"
        Me.txtLargeurPhoto.MaxValue = 99
        Me.txtLargeurPhoto.MinValue = 5
        Me.txtLargeurPhoto.Name = "txtLargeurPhoto"
        Me.txtLargeurPhoto.NullText = "0"
        Me.txtLargeurPhoto.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtLargeurPhoto.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLargeurPhoto.Size = New System.Drawing.Size(45, 22)
        Me.txtLargeurPhoto.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtLargeurPhoto.TabIndex = 129
        Me.txtLargeurPhoto.Value = 16
        '
        'UltraLabel6
        '
        Appearance60.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel6.Appearance = Appearance60
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Location = New System.Drawing.Point(27, 4)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(58, 15)
        Me.UltraLabel6.TabIndex = 127
        Me.UltraLabel6.Text = "Photo: L"
        '
        'UltraLabel9
        '
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel9.Location = New System.Drawing.Point(408, 291)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(42, 15)
        Me.UltraLabel9.TabIndex = 130
        Me.UltraLabel9.Text = "pt"
        '
        'cmdDescendreChamp
        '
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        Me.cmdDescendreChamp.Appearance = Appearance39
        Me.cmdDescendreChamp.ImageSize = New System.Drawing.Size(12, 12)
        Me.cmdDescendreChamp.Location = New System.Drawing.Point(413, 183)
        Me.cmdDescendreChamp.Name = "cmdDescendreChamp"
        Me.cmdDescendreChamp.Size = New System.Drawing.Size(24, 24)
        Me.cmdDescendreChamp.TabIndex = 133
        '
        'cmdRemonterChamp
        '
        Appearance40.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        Me.cmdRemonterChamp.Appearance = Appearance40
        Me.cmdRemonterChamp.ImageSize = New System.Drawing.Size(12, 12)
        Me.cmdRemonterChamp.Location = New System.Drawing.Point(413, 153)
        Me.cmdRemonterChamp.Name = "cmdRemonterChamp"
        Me.cmdRemonterChamp.Size = New System.Drawing.Size(24, 24)
        Me.cmdRemonterChamp.TabIndex = 132
        '
        'txtTaillePoliceCarte
        '
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance61.FontData.Name = "Verdana"
        Appearance61.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance61.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtTaillePoliceCarte.Appearance = Appearance61
        Me.txtTaillePoliceCarte.Location = New System.Drawing.Point(362, 283)
        Me.txtTaillePoliceCarte.MaskInput = "nn"
        Me.txtTaillePoliceCarte.MaxValue = 40
        Me.txtTaillePoliceCarte.MinValue = 5
        Me.txtTaillePoliceCarte.Name = "txtTaillePoliceCarte"
        Me.txtTaillePoliceCarte.NullText = "0"
        Me.txtTaillePoliceCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTaillePoliceCarte.Size = New System.Drawing.Size(45, 22)
        Me.txtTaillePoliceCarte.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtTaillePoliceCarte.TabIndex = 129
        Me.txtTaillePoliceCarte.Value = 9
        '
        'lblTaillePoliceCarte
        '
        Appearance62.TextHAlignAsString = "Right"
        Me.lblTaillePoliceCarte.Appearance = Appearance62
        Me.lblTaillePoliceCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTaillePoliceCarte.Location = New System.Drawing.Point(228, 287)
        Me.lblTaillePoliceCarte.Name = "lblTaillePoliceCarte"
        Me.lblTaillePoliceCarte.Size = New System.Drawing.Size(128, 15)
        Me.lblTaillePoliceCarte.TabIndex = 127
        Me.lblTaillePoliceCarte.Text = "Taille de la police"
        '
        'BoutonsMiseEnPageCarte
        '
        Me.BoutonsMiseEnPageCarte.Ajout = False
        Me.BoutonsMiseEnPageCarte.AjoutEnabled = True
        Me.BoutonsMiseEnPageCarte.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsMiseEnPageCarte.Cancel = False
        Me.BoutonsMiseEnPageCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsMiseEnPageCarte.Location = New System.Drawing.Point(565, 17)
        Me.BoutonsMiseEnPageCarte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.RecupClub
        Me.BoutonsMiseEnPageCarte.Modification = True
        Me.BoutonsMiseEnPageCarte.ModificationEnabled = True
        Me.BoutonsMiseEnPageCarte.Name = "BoutonsMiseEnPageCarte"
        Me.BoutonsMiseEnPageCarte.Size = New System.Drawing.Size(78, 81)
        Me.BoutonsMiseEnPageCarte.Suppression = False
        Me.BoutonsMiseEnPageCarte.SuppressionEnabled = True
        Me.BoutonsMiseEnPageCarte.TabIndex = 1
        Me.BoutonsMiseEnPageCarte.TextAjouter = "Ajouter"
        Me.BoutonsMiseEnPageCarte.TextAnnuler = "Annuler"
        Me.BoutonsMiseEnPageCarte.TextModifier = "Modifier"
        Me.BoutonsMiseEnPageCarte.TextSupprimer = "Supprimer"
        '
        'pnlApercuCarte
        '
        Me.pnlApercuCarte.BackColor = System.Drawing.Color.White
        Me.pnlApercuCarte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuAnneeScolaire2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuElenoet2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuAnneeScolaire)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuElenoet)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuPhotoCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuVille)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuDivision)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuCP)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuAdr2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuAdr1)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuPrenomResp)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuNomResp)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuErepre)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuErenom)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuAutreInfoCarte2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuIdentifiantCarte2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuNeCarte2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuQualiteCarte2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuModeCarte2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuCarte2Carte2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuCarteCarte2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuDivisionCarte2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuAutreInfoCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuIdentifiantCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuMemo1Carte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuMemo2Carte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuModeCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuCarte2Carte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuNeCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuQualiteCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuCarteCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuDivisionCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuPrenomCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuNomCarte)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuDiner2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuDejeuner2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuDiner)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuDejeuner)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuPetitDejeuner2)
        Me.pnlApercuCarte.Controls.Add(Me.lblApercuPetitDejeuner)
        Me.pnlApercuCarte.Location = New System.Drawing.Point(453, 114)
        Me.pnlApercuCarte.Name = "pnlApercuCarte"
        Me.pnlApercuCarte.Size = New System.Drawing.Size(186, 129)
        Me.pnlApercuCarte.TabIndex = 0
        '
        'lblApercuAnneeScolaire2
        '
        Me.lblApercuAnneeScolaire2.AccessibleName = ""
        Me.lblApercuAnneeScolaire2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuAnneeScolaire2.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuAnneeScolaire2.Name = "lblApercuAnneeScolaire2"
        Me.lblApercuAnneeScolaire2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuAnneeScolaire2.TabIndex = 5
        Me.lblApercuAnneeScolaire2.Text = "2008/2009"
        '
        'lblApercuElenoet2
        '
        Me.lblApercuElenoet2.AccessibleName = ""
        Me.lblApercuElenoet2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuElenoet2.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuElenoet2.Name = "lblApercuElenoet2"
        Me.lblApercuElenoet2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuElenoet2.TabIndex = 4
        Me.lblApercuElenoet2.Text = "01234"
        '
        'lblApercuAnneeScolaire
        '
        Me.lblApercuAnneeScolaire.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuAnneeScolaire.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuAnneeScolaire.Name = "lblApercuAnneeScolaire"
        Me.lblApercuAnneeScolaire.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuAnneeScolaire.TabIndex = 2
        Me.lblApercuAnneeScolaire.Text = "Année"
        '
        'lblApercuElenoet
        '
        Me.lblApercuElenoet.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuElenoet.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuElenoet.Name = "lblApercuElenoet"
        Me.lblApercuElenoet.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuElenoet.TabIndex = 1
        Me.lblApercuElenoet.Text = "Id Sconet/Siècle"
        '
        'lblApercuPhotoCarte
        '
        Me.lblApercuPhotoCarte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblApercuPhotoCarte.Location = New System.Drawing.Point(117, 6)
        Me.lblApercuPhotoCarte.Name = "lblApercuPhotoCarte"
        Me.lblApercuPhotoCarte.Size = New System.Drawing.Size(63, 75)
        Me.lblApercuPhotoCarte.TabIndex = 0
        Me.lblApercuPhotoCarte.Text = "Photo 25x31"
        Me.lblApercuPhotoCarte.Visible = False
        '
        'lblApercuVille
        '
        Me.lblApercuVille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuVille.Location = New System.Drawing.Point(49, 85)
        Me.lblApercuVille.Name = "lblApercuVille"
        Me.lblApercuVille.Size = New System.Drawing.Size(46, 15)
        Me.lblApercuVille.TabIndex = 0
        Me.lblApercuVille.Text = "Ville"
        '
        'lblApercuDivision
        '
        Me.lblApercuDivision.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuDivision.Location = New System.Drawing.Point(3, 109)
        Me.lblApercuDivision.Name = "lblApercuDivision"
        Me.lblApercuDivision.Size = New System.Drawing.Size(57, 15)
        Me.lblApercuDivision.TabIndex = 0
        Me.lblApercuDivision.Text = "Division"
        '
        'lblApercuCP
        '
        Me.lblApercuCP.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuCP.Location = New System.Drawing.Point(3, 85)
        Me.lblApercuCP.Name = "lblApercuCP"
        Me.lblApercuCP.Size = New System.Drawing.Size(30, 15)
        Me.lblApercuCP.TabIndex = 0
        Me.lblApercuCP.Text = "CP"
        '
        'lblApercuAdr2
        '
        Me.lblApercuAdr2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuAdr2.Location = New System.Drawing.Point(-1, 65)
        Me.lblApercuAdr2.Name = "lblApercuAdr2"
        Me.lblApercuAdr2.Size = New System.Drawing.Size(174, 15)
        Me.lblApercuAdr2.TabIndex = 0
        Me.lblApercuAdr2.Text = "Adresse2"
        '
        'lblApercuAdr1
        '
        Me.lblApercuAdr1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuAdr1.Location = New System.Drawing.Point(0, 50)
        Me.lblApercuAdr1.Name = "lblApercuAdr1"
        Me.lblApercuAdr1.Size = New System.Drawing.Size(174, 15)
        Me.lblApercuAdr1.TabIndex = 0
        Me.lblApercuAdr1.Text = "Adresse1"
        '
        'lblApercuPrenomResp
        '
        Me.lblApercuPrenomResp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApercuPrenomResp.Location = New System.Drawing.Point(67, 19)
        Me.lblApercuPrenomResp.Name = "lblApercuPrenomResp"
        Me.lblApercuPrenomResp.Size = New System.Drawing.Size(115, 15)
        Me.lblApercuPrenomResp.TabIndex = 0
        Me.lblApercuPrenomResp.Text = "PrénomResp"
        '
        'lblApercuNomResp
        '
        Me.lblApercuNomResp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApercuNomResp.Location = New System.Drawing.Point(-1, 19)
        Me.lblApercuNomResp.Name = "lblApercuNomResp"
        Me.lblApercuNomResp.Size = New System.Drawing.Size(74, 15)
        Me.lblApercuNomResp.TabIndex = 0
        Me.lblApercuNomResp.Text = "NomResp"
        '
        'lblApercuErepre
        '
        Me.lblApercuErepre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApercuErepre.Location = New System.Drawing.Point(50, 32)
        Me.lblApercuErepre.Name = "lblApercuErepre"
        Me.lblApercuErepre.Size = New System.Drawing.Size(130, 15)
        Me.lblApercuErepre.TabIndex = 0
        Me.lblApercuErepre.Text = "Prénom"
        '
        'lblApercuErenom
        '
        Me.lblApercuErenom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApercuErenom.Location = New System.Drawing.Point(-1, 32)
        Me.lblApercuErenom.Name = "lblApercuErenom"
        Me.lblApercuErenom.Size = New System.Drawing.Size(46, 15)
        Me.lblApercuErenom.TabIndex = 0
        Me.lblApercuErenom.Text = "Nom"
        '
        'lblApercuAutreInfoCarte2
        '
        Me.lblApercuAutreInfoCarte2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuAutreInfoCarte2.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuAutreInfoCarte2.Name = "lblApercuAutreInfoCarte2"
        Me.lblApercuAutreInfoCarte2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuAutreInfoCarte2.TabIndex = 0
        Me.lblApercuAutreInfoCarte2.Text = "8795"
        '
        'lblApercuIdentifiantCarte2
        '
        Me.lblApercuIdentifiantCarte2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuIdentifiantCarte2.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuIdentifiantCarte2.Name = "lblApercuIdentifiantCarte2"
        Me.lblApercuIdentifiantCarte2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuIdentifiantCarte2.TabIndex = 0
        Me.lblApercuIdentifiantCarte2.Text = "221"
        '
        'lblApercuNeCarte2
        '
        Me.lblApercuNeCarte2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuNeCarte2.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuNeCarte2.Name = "lblApercuNeCarte2"
        Me.lblApercuNeCarte2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuNeCarte2.TabIndex = 0
        Me.lblApercuNeCarte2.Text = "00/00/00"
        '
        'lblApercuQualiteCarte2
        '
        Me.lblApercuQualiteCarte2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuQualiteCarte2.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuQualiteCarte2.Name = "lblApercuQualiteCarte2"
        Me.lblApercuQualiteCarte2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuQualiteCarte2.TabIndex = 0
        Me.lblApercuQualiteCarte2.Text = "2 DP"
        '
        'lblApercuModeCarte2
        '
        Me.lblApercuModeCarte2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblApercuModeCarte2.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuModeCarte2.Name = "lblApercuModeCarte2"
        Me.lblApercuModeCarte2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuModeCarte2.TabIndex = 0
        Me.lblApercuModeCarte2.Text = "Forfait"
        '
        'lblApercuCarte2Carte2
        '
        Me.lblApercuCarte2Carte2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApercuCarte2Carte2.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuCarte2Carte2.Name = "lblApercuCarte2Carte2"
        Me.lblApercuCarte2Carte2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuCarte2Carte2.TabIndex = 0
        Me.lblApercuCarte2Carte2.Text = "893"
        '
        'lblApercuCarteCarte2
        '
        Me.lblApercuCarteCarte2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApercuCarteCarte2.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuCarteCarte2.Name = "lblApercuCarteCarte2"
        Me.lblApercuCarteCarte2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuCarteCarte2.TabIndex = 0
        Me.lblApercuCarteCarte2.Text = "893"
        '
        'lblApercuDivisionCarte2
        '
        Me.lblApercuDivisionCarte2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuDivisionCarte2.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuDivisionCarte2.Name = "lblApercuDivisionCarte2"
        Me.lblApercuDivisionCarte2.Size = New System.Drawing.Size(72, 15)
        Me.lblApercuDivisionCarte2.TabIndex = 0
        Me.lblApercuDivisionCarte2.Text = "2-11"
        '
        'lblApercuAutreInfoCarte
        '
        Me.lblApercuAutreInfoCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuAutreInfoCarte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuAutreInfoCarte.Name = "lblApercuAutreInfoCarte"
        Me.lblApercuAutreInfoCarte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuAutreInfoCarte.TabIndex = 0
        Me.lblApercuAutreInfoCarte.Text = "Autre Info"
        '
        'lblApercuIdentifiantCarte
        '
        Me.lblApercuIdentifiantCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuIdentifiantCarte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuIdentifiantCarte.Name = "lblApercuIdentifiantCarte"
        Me.lblApercuIdentifiantCarte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuIdentifiantCarte.TabIndex = 0
        Me.lblApercuIdentifiantCarte.Text = "Identifiant"
        '
        'lblApercuMemo1Carte
        '
        Me.lblApercuMemo1Carte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuMemo1Carte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuMemo1Carte.Name = "lblApercuMemo1Carte"
        Me.lblApercuMemo1Carte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuMemo1Carte.TabIndex = 0
        Me.lblApercuMemo1Carte.Text = "Mémo1"
        '
        'lblApercuMemo2Carte
        '
        Me.lblApercuMemo2Carte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuMemo2Carte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuMemo2Carte.Name = "lblApercuMemo2Carte"
        Me.lblApercuMemo2Carte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuMemo2Carte.TabIndex = 0
        Me.lblApercuMemo2Carte.Text = "Mémo2"
        '
        'lblApercuModeCarte
        '
        Me.lblApercuModeCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuModeCarte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuModeCarte.Name = "lblApercuModeCarte"
        Me.lblApercuModeCarte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuModeCarte.TabIndex = 0
        Me.lblApercuModeCarte.Text = "Mode"
        '
        'lblApercuCarte2Carte
        '
        Me.lblApercuCarte2Carte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuCarte2Carte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuCarte2Carte.Name = "lblApercuCarte2Carte"
        Me.lblApercuCarte2Carte.Size = New System.Drawing.Size(63, 15)
        Me.lblApercuCarte2Carte.TabIndex = 0
        Me.lblApercuCarte2Carte.Text = "Carte2 N°"
        '
        'lblApercuNeCarte
        '
        Me.lblApercuNeCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuNeCarte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuNeCarte.Name = "lblApercuNeCarte"
        Me.lblApercuNeCarte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuNeCarte.TabIndex = 0
        Me.lblApercuNeCarte.Text = "Né(e) le"
        '
        'lblApercuQualiteCarte
        '
        Me.lblApercuQualiteCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuQualiteCarte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuQualiteCarte.Name = "lblApercuQualiteCarte"
        Me.lblApercuQualiteCarte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuQualiteCarte.TabIndex = 0
        Me.lblApercuQualiteCarte.Text = "Qualité"
        '
        'lblApercuCarteCarte
        '
        Me.lblApercuCarteCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuCarteCarte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuCarteCarte.Name = "lblApercuCarteCarte"
        Me.lblApercuCarteCarte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuCarteCarte.TabIndex = 0
        Me.lblApercuCarteCarte.Text = "Carte N°"
        '
        'lblApercuDivisionCarte
        '
        Me.lblApercuDivisionCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuDivisionCarte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuDivisionCarte.Name = "lblApercuDivisionCarte"
        Me.lblApercuDivisionCarte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuDivisionCarte.TabIndex = 0
        Me.lblApercuDivisionCarte.Text = "Division"
        '
        'lblApercuPrenomCarte
        '
        Me.lblApercuPrenomCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuPrenomCarte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuPrenomCarte.Name = "lblApercuPrenomCarte"
        Me.lblApercuPrenomCarte.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuPrenomCarte.TabIndex = 0
        Me.lblApercuPrenomCarte.Text = "Prénom1 Prénom2"
        '
        'lblApercuNomCarte
        '
        Me.lblApercuNomCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblApercuNomCarte.Location = New System.Drawing.Point(0, 6)
        Me.lblApercuNomCarte.Name = "lblApercuNomCarte"
        Me.lblApercuNomCarte.Size = New System.Drawing.Size(174, 15)
        Me.lblApercuNomCarte.TabIndex = 0
        Me.lblApercuNomCarte.Text = "NOM"
        '
        'lblApercuDiner2
        '
        Me.lblApercuDiner2.AccessibleName = ""
        Me.lblApercuDiner2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuDiner2.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuDiner2.Name = "lblApercuDiner2"
        Me.lblApercuDiner2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuDiner2.TabIndex = 133
        Me.lblApercuDiner2.Text = "LMMJVSD"
        '
        'lblApercuDejeuner2
        '
        Me.lblApercuDejeuner2.AccessibleName = ""
        Me.lblApercuDejeuner2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuDejeuner2.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuDejeuner2.Name = "lblApercuDejeuner2"
        Me.lblApercuDejeuner2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuDejeuner2.TabIndex = 7
        Me.lblApercuDejeuner2.Text = "LMMJVSD"
        '
        'lblApercuDiner
        '
        Me.lblApercuDiner.AccessibleName = ""
        Me.lblApercuDiner.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuDiner.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuDiner.Name = "lblApercuDiner"
        Me.lblApercuDiner.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuDiner.TabIndex = 132
        Me.lblApercuDiner.Text = "Dîner"
        '
        'lblApercuDejeuner
        '
        Me.lblApercuDejeuner.AccessibleName = ""
        Me.lblApercuDejeuner.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuDejeuner.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuDejeuner.Name = "lblApercuDejeuner"
        Me.lblApercuDejeuner.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuDejeuner.TabIndex = 6
        Me.lblApercuDejeuner.Text = "Déjeuner"
        '
        'lblApercuPetitDejeuner2
        '
        Me.lblApercuPetitDejeuner2.AccessibleName = ""
        Me.lblApercuPetitDejeuner2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuPetitDejeuner2.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuPetitDejeuner2.Name = "lblApercuPetitDejeuner2"
        Me.lblApercuPetitDejeuner2.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuPetitDejeuner2.TabIndex = 131
        Me.lblApercuPetitDejeuner2.Text = "LMMJVSD"
        '
        'lblApercuPetitDejeuner
        '
        Me.lblApercuPetitDejeuner.AccessibleName = ""
        Me.lblApercuPetitDejeuner.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblApercuPetitDejeuner.Location = New System.Drawing.Point(0, 5)
        Me.lblApercuPetitDejeuner.Name = "lblApercuPetitDejeuner"
        Me.lblApercuPetitDejeuner.Size = New System.Drawing.Size(111, 15)
        Me.lblApercuPetitDejeuner.TabIndex = 130
        Me.lblApercuPetitDejeuner.Text = "Petit Déj."
        '
        'cmdRetirerChampsCarte
        '
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        Appearance43.ImageHAlign = Infragistics.Win.HAlign.Right
        Me.cmdRetirerChampsCarte.Appearance = Appearance43
        Me.cmdRetirerChampsCarte.ImageSize = New System.Drawing.Size(12, 12)
        Me.cmdRetirerChampsCarte.Location = New System.Drawing.Point(169, 183)
        Me.cmdRetirerChampsCarte.Name = "cmdRetirerChampsCarte"
        Me.cmdRetirerChampsCarte.Size = New System.Drawing.Size(78, 27)
        Me.cmdRetirerChampsCarte.TabIndex = 4
        Me.cmdRetirerChampsCarte.Text = "Retirer"
        '
        'lblTitreChampsDispoCarte
        '
        Appearance63.ForeColor = System.Drawing.Color.Black
        Appearance63.ForeColorDisabled = System.Drawing.Color.Black
        Appearance63.TextHAlignAsString = "Left"
        Appearance63.TextVAlignAsString = "Middle"
        Me.lblTitreChampsDispoCarte.Appearance = Appearance63
        Me.lblTitreChampsDispoCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreChampsDispoCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreChampsDispoCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreChampsDispoCarte.Location = New System.Drawing.Point(9, 57)
        Me.lblTitreChampsDispoCarte.Name = "lblTitreChampsDispoCarte"
        Me.lblTitreChampsDispoCarte.Size = New System.Drawing.Size(135, 16)
        Me.lblTitreChampsDispoCarte.TabIndex = 0
        Me.lblTitreChampsDispoCarte.Text = "Champs disponibles"
        '
        'lstChampsDispoCarte
        '
        Me.lstChampsDispoCarte.Location = New System.Drawing.Point(9, 78)
        Me.lstChampsDispoCarte.Name = "lstChampsDispoCarte"
        Me.lstChampsDispoCarte.Size = New System.Drawing.Size(154, 199)
        Me.lstChampsDispoCarte.TabIndex = 2
        '
        'lblTitreMiseEnPageCarte
        '
        Appearance45.BackColor = System.Drawing.Color.Transparent
        Appearance45.ForeColor = System.Drawing.Color.Navy
        Appearance45.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreMiseEnPageCarte.Appearance = Appearance45
        Me.lblTitreMiseEnPageCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMiseEnPageCarte.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMiseEnPageCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMiseEnPageCarte.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreMiseEnPageCarte.Name = "lblTitreMiseEnPageCarte"
        Me.lblTitreMiseEnPageCarte.Size = New System.Drawing.Size(111, 24)
        Me.lblTitreMiseEnPageCarte.TabIndex = 0
        Me.lblTitreMiseEnPageCarte.Text = "Mise en page"
        '
        'lstChampsSelectCarte
        '
        Me.lstChampsSelectCarte.Location = New System.Drawing.Point(253, 78)
        Me.lstChampsSelectCarte.Name = "lstChampsSelectCarte"
        Me.lstChampsSelectCarte.Size = New System.Drawing.Size(154, 199)
        Me.lstChampsSelectCarte.TabIndex = 5
        '
        'lblTitreChampsSelectCarte
        '
        Appearance38.ForeColor = System.Drawing.Color.Black
        Appearance38.ForeColorDisabled = System.Drawing.Color.Black
        Appearance38.TextHAlignAsString = "Left"
        Appearance38.TextVAlignAsString = "Middle"
        Me.lblTitreChampsSelectCarte.Appearance = Appearance38
        Me.lblTitreChampsSelectCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreChampsSelectCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreChampsSelectCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreChampsSelectCarte.Location = New System.Drawing.Point(253, 57)
        Me.lblTitreChampsSelectCarte.Name = "lblTitreChampsSelectCarte"
        Me.lblTitreChampsSelectCarte.Size = New System.Drawing.Size(135, 16)
        Me.lblTitreChampsSelectCarte.TabIndex = 0
        Me.lblTitreChampsSelectCarte.Text = "Champs sur l'étiquette"
        '
        'cmdAjouterChampsCarte
        '
        Appearance47.Image = CType(resources.GetObject("Appearance47.Image"), Object)
        Me.cmdAjouterChampsCarte.Appearance = Appearance47
        Me.cmdAjouterChampsCarte.ImageSize = New System.Drawing.Size(12, 12)
        Me.cmdAjouterChampsCarte.Location = New System.Drawing.Point(169, 150)
        Me.cmdAjouterChampsCarte.Name = "cmdAjouterChampsCarte"
        Me.cmdAjouterChampsCarte.Size = New System.Drawing.Size(78, 27)
        Me.cmdAjouterChampsCarte.TabIndex = 3
        Me.cmdAjouterChampsCarte.Text = "Ajouter"
        '
        'lblTitreApercuCarte
        '
        Appearance64.ForeColor = System.Drawing.Color.Black
        Appearance64.ForeColorDisabled = System.Drawing.Color.Black
        Appearance64.TextHAlignAsString = "Left"
        Appearance64.TextVAlignAsString = "Middle"
        Me.lblTitreApercuCarte.Appearance = Appearance64
        Me.lblTitreApercuCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreApercuCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreApercuCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreApercuCarte.Location = New System.Drawing.Point(453, 93)
        Me.lblTitreApercuCarte.Name = "lblTitreApercuCarte"
        Me.lblTitreApercuCarte.Size = New System.Drawing.Size(135, 16)
        Me.lblTitreApercuCarte.TabIndex = 126
        Me.lblTitreApercuCarte.Text = "Aperçu"
        '
        'pnlImpressionCarte
        '
        Me.pnlImpressionCarte.Controls.Add(Me.UltraLabel5)
        Me.pnlImpressionCarte.Controls.Add(Me.UltraLabel4)
        Me.pnlImpressionCarte.Controls.Add(Me.txtImpressionCarteHauteurCodeBarre)
        Me.pnlImpressionCarte.Controls.Add(Me.UltraLabel3)
        Me.pnlImpressionCarte.Controls.Add(Me.txtImpressionCarteLargeurCodeBarre)
        Me.pnlImpressionCarte.Controls.Add(Me.UltraLabel2)
        Me.pnlImpressionCarte.Controls.Add(Me.txtLogoEtab)
        Me.pnlImpressionCarte.Controls.Add(Me.UltraLabel1)
        Me.pnlImpressionCarte.Location = New System.Drawing.Point(3, 337)
        Me.pnlImpressionCarte.Name = "pnlImpressionCarte"
        Me.pnlImpressionCarte.Size = New System.Drawing.Size(651, 110)
        Me.pnlImpressionCarte.TabIndex = 130
        '
        'UltraLabel5
        '
        Appearance55.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance55
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Location = New System.Drawing.Point(195, 85)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(21, 15)
        Me.UltraLabel5.TabIndex = 140
        Me.UltraLabel5.Text = "cm"
        '
        'UltraLabel4
        '
        Appearance51.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance51
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Location = New System.Drawing.Point(195, 57)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(21, 15)
        Me.UltraLabel4.TabIndex = 139
        Me.UltraLabel4.Text = "cm"
        '
        'txtImpressionCarteHauteurCodeBarre
        '
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance65.FontData.Name = "Verdana"
        Appearance65.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance65.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtImpressionCarteHauteurCodeBarre.Appearance = Appearance65
        Me.txtImpressionCarteHauteurCodeBarre.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtImpressionCarteHauteurCodeBarre.Location = New System.Drawing.Point(144, 81)
        Me.txtImpressionCarteHauteurCodeBarre.MaskInput = "{LOC}n.n"
        Me.txtImpressionCarteHauteurCodeBarre.MaxValue = 9.9R
        Me.txtImpressionCarteHauteurCodeBarre.MinValue = 0.5R
        Me.txtImpressionCarteHauteurCodeBarre.Name = "txtImpressionCarteHauteurCodeBarre"
        Me.txtImpressionCarteHauteurCodeBarre.NullText = "0"
        Me.txtImpressionCarteHauteurCodeBarre.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtImpressionCarteHauteurCodeBarre.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtImpressionCarteHauteurCodeBarre.Size = New System.Drawing.Size(45, 22)
        Me.txtImpressionCarteHauteurCodeBarre.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtImpressionCarteHauteurCodeBarre.TabIndex = 138
        Me.txtImpressionCarteHauteurCodeBarre.Value = 1.2R
        '
        'UltraLabel3
        '
        Appearance52.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance52
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Location = New System.Drawing.Point(7, 85)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(133, 15)
        Me.UltraLabel3.TabIndex = 137
        Me.UltraLabel3.Text = "Hauteur du code barre"
        '
        'txtImpressionCarteLargeurCodeBarre
        '
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance66.FontData.Name = "Verdana"
        Appearance66.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance66.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtImpressionCarteLargeurCodeBarre.Appearance = Appearance66
        Me.txtImpressionCarteLargeurCodeBarre.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtImpressionCarteLargeurCodeBarre.Location = New System.Drawing.Point(144, 53)
        Me.txtImpressionCarteLargeurCodeBarre.MaskInput = "{LOC}n.n"
        Me.txtImpressionCarteLargeurCodeBarre.MaxValue = 9.9R
        Me.txtImpressionCarteLargeurCodeBarre.MinValue = 0.5R
        Me.txtImpressionCarteLargeurCodeBarre.Name = "txtImpressionCarteLargeurCodeBarre"
        Me.txtImpressionCarteLargeurCodeBarre.NullText = "0"
        Me.txtImpressionCarteLargeurCodeBarre.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtImpressionCarteLargeurCodeBarre.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtImpressionCarteLargeurCodeBarre.Size = New System.Drawing.Size(45, 22)
        Me.txtImpressionCarteLargeurCodeBarre.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtImpressionCarteLargeurCodeBarre.TabIndex = 136
        Me.txtImpressionCarteLargeurCodeBarre.Value = 5
        '
        'UltraLabel2
        '
        Appearance48.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance48
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Location = New System.Drawing.Point(7, 57)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(131, 15)
        Me.UltraLabel2.TabIndex = 135
        Me.UltraLabel2.Text = "Largeur du code barre"
        '
        'txtLogoEtab
        '
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance29.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtLogoEtab.Appearance = Appearance29
        Me.txtLogoEtab.BackColor = System.Drawing.SystemColors.Window
        BtnEvent1.AccessibleDescription = "Parcourrir"
        BtnEvent1.AccessibleName = "Parcourrir"
        BtnEvent1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        BtnEvent1.Key = "fileLogo"
        BtnEvent1.Text = "Parcourir ..."
        Appearance56.Image = CType(resources.GetObject("Appearance56.Image"), Object)
        BtnEvent2.Appearance = Appearance56
        BtnEvent2.Key = "delete"
        Me.txtLogoEtab.ButtonsRight.Add(BtnEvent1)
        Me.txtLogoEtab.ButtonsRight.Add(BtnEvent2)
        Me.txtLogoEtab.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogoEtab.Location = New System.Drawing.Point(6, 25)
        Me.txtLogoEtab.Name = "txtLogoEtab"
        Me.txtLogoEtab.ReadOnly = True
        Me.txtLogoEtab.Size = New System.Drawing.Size(641, 22)
        Me.txtLogoEtab.TabIndex = 134
        '
        'UltraLabel1
        '
        Appearance21.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance21
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 5)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(138, 15)
        Me.UltraLabel1.TabIndex = 133
        Me.UltraLabel1.Text = "Logo de l'établissement"
        '
        'imgApercu
        '
        Me.imgApercu.BackColor = System.Drawing.Color.White
        Me.imgApercu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgApercu.Location = New System.Drawing.Point(450, 114)
        Me.imgApercu.Name = "imgApercu"
        Me.imgApercu.Size = New System.Drawing.Size(200, 125)
        Me.imgApercu.TabIndex = 131
        Me.imgApercu.TabStop = False
        '
        'tabPageConfigurationCarte
        '
        Me.tabPageConfigurationCarte.Controls.Add(Me.cmdDefautCarteTS)
        Me.tabPageConfigurationCarte.Controls.Add(Me.BoutonsConfigurationCarte)
        Me.tabPageConfigurationCarte.Controls.Add(Me.optFormatCarte)
        Me.tabPageConfigurationCarte.Controls.Add(Me.lblTitreConfigurationCarte)
        Me.tabPageConfigurationCarte.Controls.Add(Me.pnlPlancheEtiquette)
        Me.tabPageConfigurationCarte.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigurationCarte.Name = "tabPageConfigurationCarte"
        Me.tabPageConfigurationCarte.Size = New System.Drawing.Size(660, 470)
        '
        'cmdDefautCarteTS
        '
        Me.cmdDefautCarteTS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDefautCarteTS.Location = New System.Drawing.Point(428, 23)
        Me.cmdDefautCarteTS.Name = "cmdDefautCarteTS"
        Me.cmdDefautCarteTS.Size = New System.Drawing.Size(112, 26)
        Me.cmdDefautCarteTS.TabIndex = 3
        Me.cmdDefautCarteTS.Text = "Valeurs par défaut"
        '
        'BoutonsConfigurationCarte
        '
        Me.BoutonsConfigurationCarte.Ajout = False
        Me.BoutonsConfigurationCarte.AjoutEnabled = True
        Me.BoutonsConfigurationCarte.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsConfigurationCarte.Cancel = False
        Me.BoutonsConfigurationCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsConfigurationCarte.Location = New System.Drawing.Point(565, 17)
        Me.BoutonsConfigurationCarte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.RecupClub
        Me.BoutonsConfigurationCarte.Modification = True
        Me.BoutonsConfigurationCarte.ModificationEnabled = True
        Me.BoutonsConfigurationCarte.Name = "BoutonsConfigurationCarte"
        Me.BoutonsConfigurationCarte.Size = New System.Drawing.Size(78, 72)
        Me.BoutonsConfigurationCarte.Suppression = False
        Me.BoutonsConfigurationCarte.SuppressionEnabled = True
        Me.BoutonsConfigurationCarte.TabIndex = 1
        Me.BoutonsConfigurationCarte.TextAjouter = "Ajouter"
        Me.BoutonsConfigurationCarte.TextAnnuler = "Annuler"
        Me.BoutonsConfigurationCarte.TextModifier = "Modifier"
        Me.BoutonsConfigurationCarte.TextSupprimer = "Supprimer"
        '
        'optFormatCarte
        '
        Appearance24.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance24.ForeColorDisabled = System.Drawing.Color.Gray
        Me.optFormatCarte.Appearance = Appearance24
        Me.optFormatCarte.BackColor = System.Drawing.Color.Transparent
        Me.optFormatCarte.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem4.DataValue = "VELRELIA"
        ValueListItem4.DisplayText = "Utiliser des étiquettes au standard LorbeVo ....."
        ValueListItem5.DataValue = "Perso"
        ValueListItem5.DisplayText = "Utiliser des étiquettes personnelles"
        Me.optFormatCarte.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5})
        Me.optFormatCarte.ItemSpacingVertical = 5
        Me.optFormatCarte.Location = New System.Drawing.Point(127, 26)
        Me.optFormatCarte.Name = "optFormatCarte"
        Me.optFormatCarte.Size = New System.Drawing.Size(318, 39)
        Me.optFormatCarte.TabIndex = 2
        '
        'lblTitreConfigurationCarte
        '
        Appearance42.BackColor = System.Drawing.Color.Transparent
        Appearance42.ForeColor = System.Drawing.Color.Navy
        Appearance42.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreConfigurationCarte.Appearance = Appearance42
        Me.lblTitreConfigurationCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationCarte.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreConfigurationCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigurationCarte.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreConfigurationCarte.Name = "lblTitreConfigurationCarte"
        Me.lblTitreConfigurationCarte.Size = New System.Drawing.Size(111, 24)
        Me.lblTitreConfigurationCarte.TabIndex = 0
        Me.lblTitreConfigurationCarte.Text = "Configuration"
        '
        'pnlPlancheEtiquette
        '
        Me.pnlPlancheEtiquette.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPlancheEtiquette.BackColor = System.Drawing.Color.Transparent
        Me.pnlPlancheEtiquette.Controls.Add(Me.flecheImpressionCarte1)
        Me.pnlPlancheEtiquette.Controls.Add(Me.flecheImpressionCarte2)
        Me.pnlPlancheEtiquette.Controls.Add(Me.pnlSeparateurImpressionCarte1)
        Me.pnlPlancheEtiquette.Controls.Add(Me.pnlSeparateurEtiquette1)
        Me.pnlPlancheEtiquette.Controls.Add(Me.pnlSeparateurImpressionCarte2)
        Me.pnlPlancheEtiquette.Controls.Add(Me.pnlSeparateurEtiquette2)
        Me.pnlPlancheEtiquette.Controls.Add(Me.cmdTesterCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.pnlSeparateur1)
        Me.pnlPlancheEtiquette.Controls.Add(Me.lblCarte1)
        Me.pnlPlancheEtiquette.Controls.Add(Me.flecheEtiquette2)
        Me.pnlPlancheEtiquette.Controls.Add(Me.lblTitreUnite)
        Me.pnlPlancheEtiquette.Controls.Add(Me.lblTitreBordPlancheCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.txtQuantiteHCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.txtEspaceVCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.lblTitreQuantiteHCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.LedArrow4)
        Me.pnlPlancheEtiquette.Controls.Add(Me.flecheBordPlancheCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.lblTitreQuantiteVCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.txtQuantiteVCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.txtLargeurCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.LedArrow2)
        Me.pnlPlancheEtiquette.Controls.Add(Me.txtMargeHCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.LedArrow3)
        Me.pnlPlancheEtiquette.Controls.Add(Me.txtEspaceHCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.lblCarte2)
        Me.pnlPlancheEtiquette.Controls.Add(Me.LedArrow6)
        Me.pnlPlancheEtiquette.Controls.Add(Me.lblCarte3)
        Me.pnlPlancheEtiquette.Controls.Add(Me.flecheEtiquette1)
        Me.pnlPlancheEtiquette.Controls.Add(Me.txtHauteurCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.txtMargeVCarte)
        Me.pnlPlancheEtiquette.Controls.Add(Me.pnlSeparateur2)
        Me.pnlPlancheEtiquette.Location = New System.Drawing.Point(15, 91)
        Me.pnlPlancheEtiquette.Name = "pnlPlancheEtiquette"
        Me.pnlPlancheEtiquette.Size = New System.Drawing.Size(628, 379)
        Me.pnlPlancheEtiquette.TabIndex = 4
        '
        'flecheImpressionCarte1
        '
        Me.flecheImpressionCarte1.LoadingBegin()
        Me.flecheImpressionCarte1.BackColor = System.Drawing.Color.Transparent
        Me.flecheImpressionCarte1.Indicator.BevelStyle = Iocomp.Types.BevelStyle.None
        Me.flecheImpressionCarte1.Indicator.BodyLength = 187
        Me.flecheImpressionCarte1.Indicator.ColorActive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheImpressionCarte1.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheImpressionCarte1.Indicator.ColorInactiveAuto = False
        Me.flecheImpressionCarte1.Indicator.HeadSize = 7
        Me.flecheImpressionCarte1.Indicator.Style = Iocomp.Types.LedArrowStyle.Single
        Me.flecheImpressionCarte1.Location = New System.Drawing.Point(413, 27)
        Me.flecheImpressionCarte1.Name = "flecheImpressionCarte1"
        Me.flecheImpressionCarte1.Rotation = Iocomp.Types.RotationQuad.Deg_90
        Me.flecheImpressionCarte1.Size = New System.Drawing.Size(7, 201)
        Me.flecheImpressionCarte1.Value.EventsEnabled = False
        Me.flecheImpressionCarte1.LoadingEnd()
        '
        'flecheImpressionCarte2
        '
        Me.flecheImpressionCarte2.LoadingBegin()
        Me.flecheImpressionCarte2.BackColor = System.Drawing.Color.Transparent
        Me.flecheImpressionCarte2.Indicator.BevelStyle = Iocomp.Types.BevelStyle.None
        Me.flecheImpressionCarte2.Indicator.BodyLength = 259
        Me.flecheImpressionCarte2.Indicator.ColorActive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheImpressionCarte2.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheImpressionCarte2.Indicator.ColorInactiveAuto = False
        Me.flecheImpressionCarte2.Indicator.HeadSize = 7
        Me.flecheImpressionCarte2.Indicator.Style = Iocomp.Types.LedArrowStyle.Single
        Me.flecheImpressionCarte2.Location = New System.Drawing.Point(129, 239)
        Me.flecheImpressionCarte2.Name = "flecheImpressionCarte2"
        Me.flecheImpressionCarte2.Size = New System.Drawing.Size(273, 7)
        Me.flecheImpressionCarte2.Value.EventsEnabled = False
        Me.flecheImpressionCarte2.LoadingEnd()
        '
        'pnlSeparateurImpressionCarte1
        '
        Me.pnlSeparateurImpressionCarte1.BackColor = System.Drawing.Color.Maroon
        Me.pnlSeparateurImpressionCarte1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSeparateurImpressionCarte1.Location = New System.Drawing.Point(399, 27)
        Me.pnlSeparateurImpressionCarte1.Name = "pnlSeparateurImpressionCarte1"
        Me.pnlSeparateurImpressionCarte1.Size = New System.Drawing.Size(3, 201)
        Me.pnlSeparateurImpressionCarte1.TabIndex = 107
        Me.pnlSeparateurImpressionCarte1.Visible = False
        '
        'pnlSeparateurEtiquette1
        '
        Me.pnlSeparateurEtiquette1.BackColor = System.Drawing.Color.Maroon
        Me.pnlSeparateurEtiquette1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSeparateurEtiquette1.Location = New System.Drawing.Point(126, 98)
        Me.pnlSeparateurEtiquette1.Name = "pnlSeparateurEtiquette1"
        Me.pnlSeparateurEtiquette1.Size = New System.Drawing.Size(3, 201)
        Me.pnlSeparateurEtiquette1.TabIndex = 106
        '
        'pnlSeparateurImpressionCarte2
        '
        Me.pnlSeparateurImpressionCarte2.BackColor = System.Drawing.Color.Maroon
        Me.pnlSeparateurImpressionCarte2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSeparateurImpressionCarte2.Location = New System.Drawing.Point(129, 225)
        Me.pnlSeparateurImpressionCarte2.Name = "pnlSeparateurImpressionCarte2"
        Me.pnlSeparateurImpressionCarte2.Size = New System.Drawing.Size(270, 3)
        Me.pnlSeparateurImpressionCarte2.TabIndex = 105
        Me.pnlSeparateurImpressionCarte2.Visible = False
        '
        'pnlSeparateurEtiquette2
        '
        Me.pnlSeparateurEtiquette2.BackColor = System.Drawing.Color.Maroon
        Me.pnlSeparateurEtiquette2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSeparateurEtiquette2.Location = New System.Drawing.Point(339, 27)
        Me.pnlSeparateurEtiquette2.Name = "pnlSeparateurEtiquette2"
        Me.pnlSeparateurEtiquette2.Size = New System.Drawing.Size(270, 3)
        Me.pnlSeparateurEtiquette2.TabIndex = 104
        '
        'cmdTesterCarte
        '
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdTesterCarte.Appearance = Appearance8
        Me.cmdTesterCarte.ImageSize = New System.Drawing.Size(13, 16)
        Me.cmdTesterCarte.Location = New System.Drawing.Point(516, 267)
        Me.cmdTesterCarte.Name = "cmdTesterCarte"
        Me.cmdTesterCarte.Size = New System.Drawing.Size(78, 28)
        Me.cmdTesterCarte.TabIndex = 9
        Me.cmdTesterCarte.Text = "Tester"
        '
        'pnlSeparateur1
        '
        Me.pnlSeparateur1.BackColor = System.Drawing.Color.Maroon
        Me.pnlSeparateur1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSeparateur1.Location = New System.Drawing.Point(126, 27)
        Me.pnlSeparateur1.Name = "pnlSeparateur1"
        Me.pnlSeparateur1.Size = New System.Drawing.Size(3, 201)
        Me.pnlSeparateur1.TabIndex = 0
        '
        'lblCarte1
        '
        Me.lblCarte1.LoadingBegin()
        Me.lblCarte1.BackColor = System.Drawing.Color.White
        Me.lblCarte1.Border.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblCarte1.Border.Margin = 10
        Me.lblCarte1.Border.Style = Iocomp.Types.BorderStyleControl.Bar
        Me.lblCarte1.Border.ThicknessDesired = 4
        Me.lblCarte1.Location = New System.Drawing.Point(204, 90)
        Me.lblCarte1.Name = "lblCarte1"
        Me.lblCarte1.Size = New System.Drawing.Size(123, 75)
        Me.lblCarte1.Text = "----------------------------------------------------------------------------"
        Me.lblCarte1.TextLayout.AlignmentHorizontal.Margin = 0R
        Me.lblCarte1.TextLayout.AlignmentHorizontal.Style = System.Drawing.StringAlignment.Near
        Me.lblCarte1.TextLayout.AlignmentVertical.Margin = 0R
        Me.lblCarte1.LoadingEnd()
        '
        'flecheEtiquette2
        '
        Me.flecheEtiquette2.LoadingBegin()
        Me.flecheEtiquette2.BackColor = System.Drawing.Color.Transparent
        Me.flecheEtiquette2.Indicator.BevelStyle = Iocomp.Types.BevelStyle.None
        Me.flecheEtiquette2.Indicator.BodyLength = 112
        Me.flecheEtiquette2.Indicator.ColorActive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheEtiquette2.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheEtiquette2.Indicator.ColorInactiveAuto = False
        Me.flecheEtiquette2.Indicator.HeadSize = 7
        Me.flecheEtiquette2.Indicator.Style = Iocomp.Types.LedArrowStyle.Single
        Me.flecheEtiquette2.Location = New System.Drawing.Point(402, 171)
        Me.flecheEtiquette2.Name = "flecheEtiquette2"
        Me.flecheEtiquette2.Size = New System.Drawing.Size(126, 7)
        Me.flecheEtiquette2.Value.EventsEnabled = False
        Me.flecheEtiquette2.LoadingEnd()
        '
        'lblTitreUnite
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblTitreUnite.Appearance = Appearance1
        Me.lblTitreUnite.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitreUnite.Location = New System.Drawing.Point(129, 31)
        Me.lblTitreUnite.Name = "lblTitreUnite"
        Me.lblTitreUnite.Size = New System.Drawing.Size(73, 16)
        Me.lblTitreUnite.TabIndex = 0
        Me.lblTitreUnite.Text = "Unité = cm"
        '
        'lblTitreBordPlancheCarte
        '
        Appearance67.TextHAlignAsString = "Right"
        Me.lblTitreBordPlancheCarte.Appearance = Appearance67
        Me.lblTitreBordPlancheCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBordPlancheCarte.Location = New System.Drawing.Point(3, 48)
        Me.lblTitreBordPlancheCarte.Name = "lblTitreBordPlancheCarte"
        Me.lblTitreBordPlancheCarte.Size = New System.Drawing.Size(102, 15)
        Me.lblTitreBordPlancheCarte.TabIndex = 95
        Me.lblTitreBordPlancheCarte.Text = "Bord (cf Code)"
        '
        'txtQuantiteHCarte
        '
        Appearance68.BackColor = System.Drawing.SystemColors.Window
        Appearance68.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance68.FontData.Name = "Verdana"
        Appearance68.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance68.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtQuantiteHCarte.Appearance = Appearance68
        Me.txtQuantiteHCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtQuantiteHCarte.Location = New System.Drawing.Point(275, 2)
        Me.txtQuantiteHCarte.MaskInput = "nn"
        Me.txtQuantiteHCarte.MaxValue = 20
        Me.txtQuantiteHCarte.MinValue = 1
        Me.txtQuantiteHCarte.Name = "txtQuantiteHCarte"
        Me.txtQuantiteHCarte.NullText = "1"
        Me.txtQuantiteHCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtQuantiteHCarte.Size = New System.Drawing.Size(45, 22)
        Me.txtQuantiteHCarte.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtQuantiteHCarte.TabIndex = 1
        Me.txtQuantiteHCarte.Value = 1
        '
        'txtEspaceVCarte
        '
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Appearance69.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance69.FontData.Name = "Verdana"
        Appearance69.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance69.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEspaceVCarte.Appearance = Appearance69
        Me.txtEspaceVCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtEspaceVCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEspaceVCarte.Location = New System.Drawing.Point(258, 186)
        Me.txtEspaceVCarte.MaskInput = "{LOC}nnn.nn"
        Me.txtEspaceVCarte.MaxValue = 65535
        Me.txtEspaceVCarte.MinValue = 0
        Me.txtEspaceVCarte.Name = "txtEspaceVCarte"
        Me.txtEspaceVCarte.NullText = "0"
        Me.txtEspaceVCarte.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtEspaceVCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEspaceVCarte.Size = New System.Drawing.Size(54, 22)
        Me.txtEspaceVCarte.TabIndex = 7
        '
        'lblTitreQuantiteHCarte
        '
        Appearance20.TextHAlignAsString = "Right"
        Me.lblTitreQuantiteHCarte.Appearance = Appearance20
        Me.lblTitreQuantiteHCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreQuantiteHCarte.Location = New System.Drawing.Point(141, 6)
        Me.lblTitreQuantiteHCarte.Name = "lblTitreQuantiteHCarte"
        Me.lblTitreQuantiteHCarte.Size = New System.Drawing.Size(128, 15)
        Me.lblTitreQuantiteHCarte.TabIndex = 0
        Me.lblTitreQuantiteHCarte.Text = "Quantité horizontale"
        '
        'LedArrow4
        '
        Me.LedArrow4.LoadingBegin()
        Me.LedArrow4.BackColor = System.Drawing.Color.Transparent
        Me.LedArrow4.Indicator.BevelStyle = Iocomp.Types.BevelStyle.None
        Me.LedArrow4.Indicator.BodyLength = 58
        Me.LedArrow4.Indicator.ColorActive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LedArrow4.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LedArrow4.Indicator.ColorInactiveAuto = False
        Me.LedArrow4.Indicator.HeadSize = 7
        Me.LedArrow4.Indicator.Style = Iocomp.Types.LedArrowStyle.Single
        Me.LedArrow4.Location = New System.Drawing.Point(327, 129)
        Me.LedArrow4.Name = "LedArrow4"
        Me.LedArrow4.Size = New System.Drawing.Size(72, 7)
        Me.LedArrow4.Value.EventsEnabled = False
        Me.LedArrow4.LoadingEnd()
        '
        'flecheBordPlancheCarte
        '
        Me.flecheBordPlancheCarte.LoadingBegin()
        Me.flecheBordPlancheCarte.BackColor = System.Drawing.Color.Transparent
        Me.flecheBordPlancheCarte.Indicator.BevelStyle = Iocomp.Types.BevelStyle.None
        Me.flecheBordPlancheCarte.Indicator.BodyLength = 23
        Me.flecheBordPlancheCarte.Indicator.ColorActive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheBordPlancheCarte.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheBordPlancheCarte.Indicator.ColorInactiveAuto = False
        Me.flecheBordPlancheCarte.Indicator.HeadSize = 7
        Me.flecheBordPlancheCarte.Location = New System.Drawing.Point(96, 51)
        Me.flecheBordPlancheCarte.Name = "flecheBordPlancheCarte"
        Me.flecheBordPlancheCarte.Size = New System.Drawing.Size(30, 7)
        Me.flecheBordPlancheCarte.Value.EventsEnabled = False
        Me.flecheBordPlancheCarte.LoadingEnd()
        '
        'lblTitreQuantiteVCarte
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.lblTitreQuantiteVCarte.Appearance = Appearance15
        Me.lblTitreQuantiteVCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreQuantiteVCarte.Location = New System.Drawing.Point(15, 177)
        Me.lblTitreQuantiteVCarte.Name = "lblTitreQuantiteVCarte"
        Me.lblTitreQuantiteVCarte.Size = New System.Drawing.Size(108, 15)
        Me.lblTitreQuantiteVCarte.TabIndex = 0
        Me.lblTitreQuantiteVCarte.Text = "Quantité verticale"
        '
        'txtQuantiteVCarte
        '
        Appearance70.BackColor = System.Drawing.SystemColors.Window
        Appearance70.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance70.FontData.Name = "Verdana"
        Appearance70.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance70.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtQuantiteVCarte.Appearance = Appearance70
        Me.txtQuantiteVCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtQuantiteVCarte.Location = New System.Drawing.Point(39, 192)
        Me.txtQuantiteVCarte.MaskInput = "nn"
        Me.txtQuantiteVCarte.MaxValue = 20
        Me.txtQuantiteVCarte.MinValue = 1
        Me.txtQuantiteVCarte.Name = "txtQuantiteVCarte"
        Me.txtQuantiteVCarte.NullText = "1"
        Me.txtQuantiteVCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtQuantiteVCarte.Size = New System.Drawing.Size(45, 22)
        Me.txtQuantiteVCarte.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtQuantiteVCarte.TabIndex = 2
        Me.txtQuantiteVCarte.Value = 1
        '
        'txtLargeurCarte
        '
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance23.FontData.Name = "Verdana"
        Appearance23.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtLargeurCarte.Appearance = Appearance23
        Me.txtLargeurCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtLargeurCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLargeurCarte.Location = New System.Drawing.Point(441, 180)
        Me.txtLargeurCarte.MaskInput = "{LOC}nnn.nn"
        Me.txtLargeurCarte.MaxValue = 65535
        Me.txtLargeurCarte.MinValue = 0
        Me.txtLargeurCarte.Name = "txtLargeurCarte"
        Me.txtLargeurCarte.NullText = "0"
        Me.txtLargeurCarte.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtLargeurCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLargeurCarte.Size = New System.Drawing.Size(51, 22)
        Me.txtLargeurCarte.TabIndex = 8
        '
        'LedArrow2
        '
        Me.LedArrow2.LoadingBegin()
        Me.LedArrow2.BackColor = System.Drawing.Color.Transparent
        Me.LedArrow2.Indicator.BevelStyle = Iocomp.Types.BevelStyle.None
        Me.LedArrow2.Indicator.BodyLength = 43
        Me.LedArrow2.Indicator.ColorActive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LedArrow2.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LedArrow2.Indicator.ColorInactiveAuto = False
        Me.LedArrow2.Indicator.HeadSize = 7
        Me.LedArrow2.Indicator.Style = Iocomp.Types.LedArrowStyle.Single
        Me.LedArrow2.Location = New System.Drawing.Point(249, 30)
        Me.LedArrow2.Name = "LedArrow2"
        Me.LedArrow2.Rotation = Iocomp.Types.RotationQuad.Deg_90
        Me.LedArrow2.Size = New System.Drawing.Size(7, 57)
        Me.LedArrow2.Value.EventsEnabled = False
        Me.LedArrow2.LoadingEnd()
        '
        'txtMargeHCarte
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance25.FontData.Name = "Verdana"
        Appearance25.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance25.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMargeHCarte.Appearance = Appearance25
        Me.txtMargeHCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtMargeHCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMargeHCarte.Location = New System.Drawing.Point(141, 105)
        Me.txtMargeHCarte.MaskInput = "{LOC}nnn.nn"
        Me.txtMargeHCarte.MaxValue = 65535
        Me.txtMargeHCarte.MinValue = 0
        Me.txtMargeHCarte.Name = "txtMargeHCarte"
        Me.txtMargeHCarte.NullText = "0"
        Me.txtMargeHCarte.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtMargeHCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMargeHCarte.Size = New System.Drawing.Size(51, 22)
        Me.txtMargeHCarte.TabIndex = 4
        '
        'LedArrow3
        '
        Me.LedArrow3.LoadingBegin()
        Me.LedArrow3.BackColor = System.Drawing.Color.Transparent
        Me.LedArrow3.Indicator.BevelStyle = Iocomp.Types.BevelStyle.None
        Me.LedArrow3.Indicator.BodyLength = 56
        Me.LedArrow3.Indicator.ColorActive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LedArrow3.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LedArrow3.Indicator.ColorInactiveAuto = False
        Me.LedArrow3.Indicator.HeadSize = 7
        Me.LedArrow3.Indicator.Style = Iocomp.Types.LedArrowStyle.Single
        Me.LedArrow3.Location = New System.Drawing.Point(132, 129)
        Me.LedArrow3.Name = "LedArrow3"
        Me.LedArrow3.Size = New System.Drawing.Size(70, 7)
        Me.LedArrow3.Value.EventsEnabled = False
        Me.LedArrow3.LoadingEnd()
        '
        'txtEspaceHCarte
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance26.FontData.Name = "Verdana"
        Appearance26.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance26.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEspaceHCarte.Appearance = Appearance26
        Me.txtEspaceHCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtEspaceHCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEspaceHCarte.Location = New System.Drawing.Point(339, 105)
        Me.txtEspaceHCarte.MaskInput = "{LOC}nnn.nn"
        Me.txtEspaceHCarte.MaxValue = 65535
        Me.txtEspaceHCarte.MinValue = 0
        Me.txtEspaceHCarte.Name = "txtEspaceHCarte"
        Me.txtEspaceHCarte.NullText = "0"
        Me.txtEspaceHCarte.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtEspaceHCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEspaceHCarte.Size = New System.Drawing.Size(51, 22)
        Me.txtEspaceHCarte.TabIndex = 5
        '
        'lblCarte2
        '
        Me.lblCarte2.LoadingBegin()
        Me.lblCarte2.BackColor = System.Drawing.Color.White
        Me.lblCarte2.Border.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblCarte2.Border.Margin = 10
        Me.lblCarte2.Border.Style = Iocomp.Types.BorderStyleControl.Bar
        Me.lblCarte2.Border.ThicknessDesired = 4
        Me.lblCarte2.Location = New System.Drawing.Point(402, 90)
        Me.lblCarte2.Name = "lblCarte2"
        Me.lblCarte2.Size = New System.Drawing.Size(123, 75)
        Me.lblCarte2.Text = "----------------------------------------------------------------------------"
        Me.lblCarte2.TextLayout.AlignmentHorizontal.Margin = 0R
        Me.lblCarte2.TextLayout.AlignmentHorizontal.Style = System.Drawing.StringAlignment.Near
        Me.lblCarte2.TextLayout.AlignmentVertical.Margin = 0R
        Me.lblCarte2.LoadingEnd()
        '
        'LedArrow6
        '
        Me.LedArrow6.LoadingBegin()
        Me.LedArrow6.BackColor = System.Drawing.Color.Transparent
        Me.LedArrow6.Indicator.BevelStyle = Iocomp.Types.BevelStyle.None
        Me.LedArrow6.Indicator.BodyLength = 40
        Me.LedArrow6.Indicator.ColorActive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LedArrow6.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LedArrow6.Indicator.ColorInactiveAuto = False
        Me.LedArrow6.Indicator.HeadSize = 7
        Me.LedArrow6.Indicator.Style = Iocomp.Types.LedArrowStyle.Single
        Me.LedArrow6.Location = New System.Drawing.Point(249, 168)
        Me.LedArrow6.Name = "LedArrow6"
        Me.LedArrow6.Rotation = Iocomp.Types.RotationQuad.Deg_90
        Me.LedArrow6.Size = New System.Drawing.Size(7, 54)
        Me.LedArrow6.Value.EventsEnabled = False
        Me.LedArrow6.LoadingEnd()
        '
        'lblCarte3
        '
        Me.lblCarte3.LoadingBegin()
        Me.lblCarte3.BackColor = System.Drawing.Color.White
        Me.lblCarte3.Border.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblCarte3.Border.Margin = 10
        Me.lblCarte3.Border.Style = Iocomp.Types.BorderStyleControl.Bar
        Me.lblCarte3.Border.ThicknessDesired = 4
        Me.lblCarte3.Location = New System.Drawing.Point(204, 225)
        Me.lblCarte3.Name = "lblCarte3"
        Me.lblCarte3.Size = New System.Drawing.Size(123, 75)
        Me.lblCarte3.Text = "----------------------------------------------------------------------------"
        Me.lblCarte3.TextLayout.AlignmentHorizontal.Margin = 0R
        Me.lblCarte3.TextLayout.AlignmentHorizontal.Style = System.Drawing.StringAlignment.Near
        Me.lblCarte3.TextLayout.AlignmentVertical.Margin = 0R
        Me.lblCarte3.LoadingEnd()
        '
        'flecheEtiquette1
        '
        Me.flecheEtiquette1.LoadingBegin()
        Me.flecheEtiquette1.BackColor = System.Drawing.Color.Transparent
        Me.flecheEtiquette1.Indicator.BevelStyle = Iocomp.Types.BevelStyle.None
        Me.flecheEtiquette1.Indicator.BodyLength = 64
        Me.flecheEtiquette1.Indicator.ColorActive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheEtiquette1.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.flecheEtiquette1.Indicator.ColorInactiveAuto = False
        Me.flecheEtiquette1.Indicator.HeadSize = 7
        Me.flecheEtiquette1.Indicator.Style = Iocomp.Types.LedArrowStyle.Single
        Me.flecheEtiquette1.Location = New System.Drawing.Point(531, 87)
        Me.flecheEtiquette1.Name = "flecheEtiquette1"
        Me.flecheEtiquette1.Rotation = Iocomp.Types.RotationQuad.Deg_90
        Me.flecheEtiquette1.Size = New System.Drawing.Size(7, 78)
        Me.flecheEtiquette1.Value.EventsEnabled = False
        Me.flecheEtiquette1.LoadingEnd()
        '
        'txtHauteurCarte
        '
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance27.FontData.Name = "Verdana"
        Appearance27.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance27.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtHauteurCarte.Appearance = Appearance27
        Me.txtHauteurCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtHauteurCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHauteurCarte.FormatString = ""
        Me.txtHauteurCarte.Location = New System.Drawing.Point(543, 111)
        Me.txtHauteurCarte.MaskInput = "{LOC}nnn.nn"
        Me.txtHauteurCarte.MaxValue = 65535
        Me.txtHauteurCarte.MinValue = 0
        Me.txtHauteurCarte.Name = "txtHauteurCarte"
        Me.txtHauteurCarte.NullText = "0"
        Me.txtHauteurCarte.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtHauteurCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHauteurCarte.Size = New System.Drawing.Size(51, 22)
        Me.txtHauteurCarte.TabIndex = 6
        '
        'txtMargeVCarte
        '
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance28.FontData.Name = "Verdana"
        Appearance28.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance28.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMargeVCarte.Appearance = Appearance28
        Me.txtMargeVCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtMargeVCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMargeVCarte.Location = New System.Drawing.Point(258, 51)
        Me.txtMargeVCarte.MaskInput = "{LOC}nnn.nn"
        Me.txtMargeVCarte.MaxValue = 65535
        Me.txtMargeVCarte.MinValue = 0
        Me.txtMargeVCarte.Name = "txtMargeVCarte"
        Me.txtMargeVCarte.NullText = "0"
        Me.txtMargeVCarte.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtMargeVCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMargeVCarte.Size = New System.Drawing.Size(54, 22)
        Me.txtMargeVCarte.TabIndex = 3
        '
        'pnlSeparateur2
        '
        Me.pnlSeparateur2.BackColor = System.Drawing.Color.Maroon
        Me.pnlSeparateur2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSeparateur2.Location = New System.Drawing.Point(129, 27)
        Me.pnlSeparateur2.Name = "pnlSeparateur2"
        Me.pnlSeparateur2.Size = New System.Drawing.Size(270, 3)
        Me.pnlSeparateur2.TabIndex = 0
        '
        'tabPageCarte
        '
        Me.tabPageCarte.Controls.Add(Me.lblTitreCarte)
        Me.tabPageCarte.Location = New System.Drawing.Point(2, 34)
        Me.tabPageCarte.Name = "tabPageCarte"
        Me.tabPageCarte.Size = New System.Drawing.Size(662, 535)
        '
        'lblTitreCarte
        '
        Me.lblTitreCarte.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCarte.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCarte.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreCarte.Name = "lblTitreCarte"
        Me.lblTitreCarte.Size = New System.Drawing.Size(345, 24)
        Me.lblTitreCarte.TabIndex = 0
        Me.lblTitreCarte.Text = "Étiquettes pour cartes LorbeVo"
        '
        'tabPageAdresse
        '
        Me.tabPageAdresse.Controls.Add(Me.lblTitreAdresse)
        Me.tabPageAdresse.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAdresse.Name = "tabPageAdresse"
        Me.tabPageAdresse.Size = New System.Drawing.Size(662, 535)
        '
        'lblTitreAdresse
        '
        Me.lblTitreAdresse.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreAdresse.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreAdresse.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAdresse.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreAdresse.Name = "lblTitreAdresse"
        Me.lblTitreAdresse.Size = New System.Drawing.Size(345, 24)
        Me.lblTitreAdresse.TabIndex = 0
        Me.lblTitreAdresse.Text = "Étiquettes publi-postage"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(662, 535)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(345, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Impression sur carte"
        '
        'tabCarte
        '
        Appearance32.BackColor = System.Drawing.Color.Transparent
        Me.tabCarte.Appearance = Appearance32
        Me.tabCarte.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance71.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Appearance71.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabCarte.ClientAreaAppearance = Appearance71
        Me.tabCarte.Controls.Add(Me.UltraTabSharedControlsPage5)
        Me.tabCarte.Controls.Add(Me.tabPageConfigurationCarte)
        Me.tabCarte.Controls.Add(Me.tabPageCarteEdition)
        Me.tabCarte.Controls.Add(Me.tabPageMiseEnPageCarte)
        Me.tabCarte.Location = New System.Drawing.Point(0, 41)
        Me.tabCarte.MinTabWidth = 120
        Me.tabCarte.Name = "tabCarte"
        Appearance72.FontData.BoldAsString = "True"
        Me.tabCarte.SelectedTabAppearance = Appearance72
        Me.tabCarte.SharedControlsPage = Me.UltraTabSharedControlsPage5
        Me.tabCarte.Size = New System.Drawing.Size(664, 496)
        Me.tabCarte.TabIndex = 1
        UltraTab1.Key = "Edition"
        UltraTab1.TabPage = Me.tabPageCarteEdition
        UltraTab1.Text = "Edition"
        UltraTab2.Key = "MiseEnPage"
        UltraTab2.TabPage = Me.tabPageMiseEnPageCarte
        UltraTab2.Text = "Mise en page"
        UltraTab3.Key = "Configuration"
        UltraTab3.TabPage = Me.tabPageConfigurationCarte
        UltraTab3.Text = "Configuration"
        Me.tabCarte.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage5
        '
        Me.UltraTabSharedControlsPage5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage5.Name = "UltraTabSharedControlsPage5"
        Me.UltraTabSharedControlsPage5.Size = New System.Drawing.Size(660, 470)
        '
        'tabEtiquette
        '
        Appearance73.FontData.BoldAsString = "True"
        Me.tabEtiquette.ActiveTabAppearance = Appearance73
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabEtiquette.Appearance = Appearance74
        Me.tabEtiquette.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance75.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance75.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabEtiquette.ClientAreaAppearance = Appearance75
        Me.tabEtiquette.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabEtiquette.Controls.Add(Me.tabPageCarte)
        Me.tabEtiquette.Controls.Add(Me.tabPageAdresse)
        Me.tabEtiquette.Controls.Add(Me.UltraTabPageControl1)
        Me.tabEtiquette.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabEtiquette.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabEtiquette.Location = New System.Drawing.Point(0, 0)
        Me.tabEtiquette.MinTabWidth = 180
        Me.tabEtiquette.Name = "tabEtiquette"
        Appearance5.BackColor = System.Drawing.Color.White
        Appearance5.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.FontData.Name = "Trebuchet MS"
        Appearance5.FontData.SizeInPoints = 10.0!
        Me.tabEtiquette.SelectedTabAppearance = Appearance5
        Me.tabEtiquette.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.tabCarte})
        Me.tabEtiquette.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabEtiquette.Size = New System.Drawing.Size(666, 571)
        Me.tabEtiquette.TabIndex = 1
        UltraTab4.Key = "Carte"
        UltraTab4.TabPage = Me.tabPageCarte
        UltraTab4.Text = "Étiquettes Cartes"
        UltraTab5.Key = "Adresse"
        UltraTab5.TabPage = Me.tabPageAdresse
        UltraTab5.Text = "Étiquettes adresses"
        UltraTab6.Key = "ImpressionCarte"
        UltraTab6.TabPage = Me.UltraTabPageControl1
        UltraTab6.Text = "Impression sur cartes"
        Me.tabEtiquette.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5, UltraTab6})
        Me.tabEtiquette.TabSize = New System.Drawing.Size(0, 30)
        Me.tabEtiquette.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Controls.Add(Me.tabCarte)
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(662, 535)
        '
        'ppdEtiquette
        '
        Me.ppdEtiquette.Document = Me.ptdEtiquette
        Me.ppdEtiquette.Name = "ppdEtiquette"
        Me.ppdEtiquette.PreviewSettings.ScrollMode = Infragistics.Win.UltraWinScrollBar.ScrollMode.Immediate
        '
        'frmEtiquette
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(674, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(690, 600)
        Me.MinimizeBox = False
        Me.Name = "frmEtiquette"
        Me.Text = "Edition des Etiquettes LorbeVo"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageCarteEdition.ResumeLayout(False)
        Me.tabPageCarteEdition.PerformLayout()
        CType(Me.txtBorne1Carte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBorne2Carte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtListeSerieCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerieCarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimerCarte.ResumeLayout(False)
        Me.grpCoordonneesCarte.ResumeLayout(False)
        Me.grpCoordonneesCarte.PerformLayout()
        CType(Me.txtColonneCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLigneCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEditionCarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageMiseEnPageCarte.ResumeLayout(False)
        Me.tabPageMiseEnPageCarte.PerformLayout()
        Me.pnlTaillePhoto.ResumeLayout(False)
        Me.pnlTaillePhoto.PerformLayout()
        CType(Me.txtHauteurPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLargeurPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaillePoliceCarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlApercuCarte.ResumeLayout(False)
        Me.pnlImpressionCarte.ResumeLayout(False)
        Me.pnlImpressionCarte.PerformLayout()
        CType(Me.txtImpressionCarteHauteurCodeBarre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImpressionCarteLargeurCodeBarre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLogoEtab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgApercu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfigurationCarte.ResumeLayout(False)
        CType(Me.optFormatCarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPlancheEtiquette.ResumeLayout(False)
        Me.pnlPlancheEtiquette.PerformLayout()
        CType(Me.txtQuantiteHCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEspaceVCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuantiteVCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLargeurCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMargeHCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEspaceHCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHauteurCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMargeVCarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageCarte.ResumeLayout(False)
        Me.tabPageAdresse.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.tabCarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCarte.ResumeLayout(False)
        CType(Me.tabEtiquette, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEtiquette.ResumeLayout(False)
        Me.UltraTabSharedControlsPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
