Partial Class frmSubventionVar
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim ValueList5 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList6 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList7 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList8 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList9 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubventionVar))
        Dim ValueList10 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        ValueListItem7 = New Infragistics.Win.ValueListItem
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cboEtabEdition = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cboPeriodeEdition = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.triDossiersSaisis = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterDossiersSaisis = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterElevesAides = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triDocumentOfficiel = New VELRELIA.ControlsLook.TS_ComboTri
        Me.cmdEditerRTFDocumentOfficiel = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.dtTotalRepasReelsPrisParQualiteTranche = New VELRELIA.ControlsLook.TS_Periode
        Me.triForfaitsPartiels = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterForfaitsPartiels = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triElevesAides = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triElevesNonAides = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterElevesNonAides = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cboSubventionVarEdition = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.triInfosFoyerManquantes = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterInfosFoyerManquantes = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdEditerRTFReversementSolidaire = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblTitreEdition = New System.Windows.Forms.Label
        Me.tabPageRaz = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.imgEtape4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpAideRaz = New System.Windows.Forms.GroupBox
        Me.chkRazUniquementAideBareme = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grdSourceAideRaz = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpInfoRaz = New System.Windows.Forms.GroupBox
        Me.imgInfoRaz = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.grpSimulationRaz = New System.Windows.Forms.GroupBox
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblNbHotesRaz = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblNbAidesRaz = New Infragistics.Win.Misc.UltraLabel
        Me.cmdSimulationRaz = New Infragistics.Win.Misc.UltraButton
        Me.lblTitreNbAidesRaz = New Infragistics.Win.Misc.UltraLabel
        Me.cmdExecuterRaz = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPersonneRaz = New System.Windows.Forms.GroupBox
        Me.filtreRaz = New VELRELIA.ControlsActif.TS_Filtrer
        Me.lblTitreRaz = New System.Windows.Forms.Label
        Me.tabPageAttribution = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpPeriodeAttribution = New System.Windows.Forms.GroupBox
        Me.cboPeriodeAttribution = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.lblTitrePeriodeAttribution = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtabAttribution = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpSubventionVarAttribution = New System.Windows.Forms.GroupBox
        Me.cboSubventionVarAttribution = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreSubventionVarAttribution = New Infragistics.Win.Misc.UltraLabel
        Me.cmdExecuterAttribution = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPersonneAttribution = New System.Windows.Forms.GroupBox
        Me.filtreAttribution = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grpInfoAttribution = New System.Windows.Forms.GroupBox
        Me.imgInfoAttribution = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblTitreAttribution = New System.Windows.Forms.Label
        Me.tabPageConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabSubventionVar = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.cboSubventionVarEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageRaz.SuspendLayout()
        Me.grpAideRaz.SuspendLayout()
        Me.grpInfoRaz.SuspendLayout()
        Me.grpSimulationRaz.SuspendLayout()
        Me.grpPersonneRaz.SuspendLayout()
        Me.tabPageAttribution.SuspendLayout()
        Me.grpPeriodeAttribution.SuspendLayout()
        Me.grpSubventionVarAttribution.SuspendLayout()
        CType(Me.cboSubventionVarAttribution, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPersonneAttribution.SuspendLayout()
        Me.grpInfoAttribution.SuspendLayout()
        CType(Me.tabSubventionVar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSubventionVar.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabSubventionVar)
        Me.pnlForm.Size = New System.Drawing.Size(1002, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.tabSubventionVar, 0)
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(998, 535)
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(474, 24)
        Me.lblTitreHisto.TabIndex = 0
        Me.lblTitreHisto.Text = "Historique des Aides aux repas"
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.cboEtabEdition)
        Me.tabPageEdition.Controls.Add(Me.cboPeriodeEdition)
        Me.tabPageEdition.Controls.Add(Me.UltraLabel24)
        Me.tabPageEdition.Controls.Add(Me.grpEdition)
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(998, 535)
        '
        'cboEtabEdition
        '
        Me.cboEtabEdition.ActiveRow = Nothing
        Me.cboEtabEdition.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabEdition.ConfigCommune = False
        Me.cboEtabEdition.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabEdition.Location = New System.Drawing.Point(404, 11)
        Me.cboEtabEdition.Name = "cboEtabEdition"
        Me.cboEtabEdition.SelectedRow = Nothing
        Me.cboEtabEdition.Size = New System.Drawing.Size(285, 23)
        Me.cboEtabEdition.TabIndex = 1
        Me.cboEtabEdition.ToujoursVisible = False
        Me.cboEtabEdition.Value = Nothing
        '
        'cboPeriodeEdition
        '
        Me.cboPeriodeEdition.ActiveRow = Nothing
        Me.cboPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriodeEdition.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriodeEdition.Location = New System.Drawing.Point(128, 51)
        Me.cboPeriodeEdition.Name = "cboPeriodeEdition"
        Me.cboPeriodeEdition.SelectedRow = Nothing
        Me.cboPeriodeEdition.Size = New System.Drawing.Size(285, 23)
        Me.cboPeriodeEdition.TabIndex = 3
        Me.cboPeriodeEdition.Value = Nothing
        '
        'UltraLabel24
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel24.Appearance = Appearance19
        Me.UltraLabel24.AutoSize = True
        Me.UltraLabel24.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel24.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel24.Location = New System.Drawing.Point(21, 57)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(95, 15)
        Me.UltraLabel24.TabIndex = 2
        Me.UltraLabel24.Text = "Période Scolaire"
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.triDossiersSaisis)
        Me.grpEdition.Controls.Add(Me.filterDossiersSaisis)
        Me.grpEdition.Controls.Add(Me.filterElevesAides)
        Me.grpEdition.Controls.Add(Me.triDocumentOfficiel)
        Me.grpEdition.Controls.Add(Me.cmdEditerRTFDocumentOfficiel)
        Me.grpEdition.Controls.Add(Me.dtTotalRepasReelsPrisParQualiteTranche)
        Me.grpEdition.Controls.Add(Me.triForfaitsPartiels)
        Me.grpEdition.Controls.Add(Me.filterForfaitsPartiels)
        Me.grpEdition.Controls.Add(Me.triElevesAides)
        Me.grpEdition.Controls.Add(Me.triElevesNonAides)
        Me.grpEdition.Controls.Add(Me.filterElevesNonAides)
        Me.grpEdition.Controls.Add(Me.cboSubventionVarEdition)
        Me.grpEdition.Controls.Add(Me.UltraLabel2)
        Me.grpEdition.Controls.Add(Me.PictureBox6)
        Me.grpEdition.Controls.Add(Me.cmdImprimer)
        Me.grpEdition.Controls.Add(Me.cboImprimante)
        Me.grpEdition.Controls.Add(Me.triInfosFoyerManquantes)
        Me.grpEdition.Controls.Add(Me.filterInfosFoyerManquantes)
        Me.grpEdition.Controls.Add(Me.cmdEditerRTFReversementSolidaire)
        Me.grpEdition.Controls.Add(Me.optEdition)
        Me.grpEdition.Location = New System.Drawing.Point(14, 94)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(967, 421)
        Me.grpEdition.TabIndex = 4
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        '
        'triDossiersSaisis
        '
        Me.triDossiersSaisis.BackColor = System.Drawing.SystemColors.Control
        Me.triDossiersSaisis.DataValue = Nothing
        Me.triDossiersSaisis.DisplayText = ""
        Me.triDossiersSaisis.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triDossiersSaisis.Location = New System.Drawing.Point(543, 23)
        Me.triDossiersSaisis.Name = "triDossiersSaisis"
        Me.triDossiersSaisis.Ordre = CType(0, VELRELIA.Global.OrdreTri)
        Me.triDossiersSaisis.Size = New System.Drawing.Size(153, 24)
        Me.triDossiersSaisis.TabIndex = 78
        Me.triDossiersSaisis.ValueList = ValueList5
        '
        'filterDossiersSaisis
        '
        Me.filterDossiersSaisis.Appli = CType(11, VELRELIA.Global.Appli)
        Me.filterDossiersSaisis.BackColor = System.Drawing.Color.Transparent
        Me.filterDossiersSaisis.Checked = False
        Me.filterDossiersSaisis.DateDebut = New Date(CType(0, Long))
        Me.filterDossiersSaisis.DateFin = New Date(CType(0, Long))
        Me.filterDossiersSaisis.Detail = True
        Me.filterDossiersSaisis.Etab_Id = 0
        Me.filterDossiersSaisis.FicheBloque = False
        Me.filterDossiersSaisis.FicheCache = False
        Me.filterDossiersSaisis.FicheSupprime = False
        Me.filterDossiersSaisis.Fichier = Nothing
        Me.filterDossiersSaisis.FiltreBorne = False
        Me.filterDossiersSaisis.FiltreFicheBloque = False
        Me.filterDossiersSaisis.FiltreFicheCache = False
        Me.filterDossiersSaisis.FiltreFicheSupprime = False
        Me.filterDossiersSaisis.FiltreHistorique = False
        Me.filterDossiersSaisis.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterDossiersSaisis.Location = New System.Drawing.Point(385, 22)
        Me.filterDossiersSaisis.Name = "filterDossiersSaisis"
        Me.filterDossiersSaisis.Size = New System.Drawing.Size(152, 25)
        Me.filterDossiersSaisis.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Checked
        Me.filterDossiersSaisis.TabIndex = 77
        Me.filterDossiersSaisis.WhereValue = ""
        '
        'filterElevesAides
        '
        Me.filterElevesAides.Appli = CType(11, VELRELIA.Global.Appli)
        Me.filterElevesAides.BackColor = System.Drawing.Color.Transparent
        Me.filterElevesAides.Checked = False
        Me.filterElevesAides.DateDebut = New Date(CType(0, Long))
        Me.filterElevesAides.DateFin = New Date(CType(0, Long))
        Me.filterElevesAides.Detail = True
        Me.filterElevesAides.Etab_Id = 0
        Me.filterElevesAides.FicheBloque = False
        Me.filterElevesAides.FicheCache = False
        Me.filterElevesAides.FicheSupprime = False
        Me.filterElevesAides.Fichier = Nothing
        Me.filterElevesAides.FiltreBorne = False
        Me.filterElevesAides.FiltreFicheBloque = False
        Me.filterElevesAides.FiltreFicheCache = False
        Me.filterElevesAides.FiltreFicheSupprime = False
        Me.filterElevesAides.FiltreHistorique = False
        Me.filterElevesAides.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterElevesAides.Location = New System.Drawing.Point(385, 104)
        Me.filterElevesAides.Name = "filterElevesAides"
        Me.filterElevesAides.Size = New System.Drawing.Size(152, 25)
        Me.filterElevesAides.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Checked
        Me.filterElevesAides.TabIndex = 7
        Me.filterElevesAides.WhereValue = ""
        '
        'triDocumentOfficiel
        '
        Me.triDocumentOfficiel.BackColor = System.Drawing.SystemColors.Control
        Me.triDocumentOfficiel.DataValue = Nothing
        Me.triDocumentOfficiel.DisplayText = ""
        Me.triDocumentOfficiel.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triDocumentOfficiel.Location = New System.Drawing.Point(543, 132)
        Me.triDocumentOfficiel.Name = "triDocumentOfficiel"
        Me.triDocumentOfficiel.Ordre = CType(0, VELRELIA.Global.OrdreTri)
        Me.triDocumentOfficiel.Size = New System.Drawing.Size(153, 24)
        Me.triDocumentOfficiel.TabIndex = 10
        Me.triDocumentOfficiel.ValueList = ValueList6
        '
        'cmdEditerRTFDocumentOfficiel
        '
        Me.cmdEditerRTFDocumentOfficiel.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFDocumentOfficiel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdEditerRTFDocumentOfficiel.Location = New System.Drawing.Point(385, 125)
        Me.cmdEditerRTFDocumentOfficiel.MinimumSize = New System.Drawing.Size(0, 28)
        Me.cmdEditerRTFDocumentOfficiel.Name = "cmdEditerRTFDocumentOfficiel"
        Me.cmdEditerRTFDocumentOfficiel.SetText = "Editer le Visa"
        Me.cmdEditerRTFDocumentOfficiel.Size = New System.Drawing.Size(107, 33)
        Me.cmdEditerRTFDocumentOfficiel.TabIndex = 9
        Me.cmdEditerRTFDocumentOfficiel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'dtTotalRepasReelsPrisParQualiteTranche
        '
        Me.dtTotalRepasReelsPrisParQualiteTranche.BackColor = System.Drawing.Color.Transparent
        Me.dtTotalRepasReelsPrisParQualiteTranche.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtTotalRepasReelsPrisParQualiteTranche.HeureVisible = False
        Me.dtTotalRepasReelsPrisParQualiteTranche.Location = New System.Drawing.Point(385, 155)
        Me.dtTotalRepasReelsPrisParQualiteTranche.MonthPeriode = False
        Me.dtTotalRepasReelsPrisParQualiteTranche.Name = "dtTotalRepasReelsPrisParQualiteTranche"
        Me.dtTotalRepasReelsPrisParQualiteTranche.Size = New System.Drawing.Size(392, 31)
        Me.dtTotalRepasReelsPrisParQualiteTranche.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Calendar
        Me.dtTotalRepasReelsPrisParQualiteTranche.TabIndex = 7
        '
        'triForfaitsPartiels
        '
        Me.triForfaitsPartiels.BackColor = System.Drawing.SystemColors.Control
        Me.triForfaitsPartiels.DataValue = Nothing
        Me.triForfaitsPartiels.DisplayText = ""
        Me.triForfaitsPartiels.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triForfaitsPartiels.Location = New System.Drawing.Point(543, 240)
        Me.triForfaitsPartiels.Name = "triForfaitsPartiels"
        Me.triForfaitsPartiels.Ordre = CType(0, VELRELIA.Global.OrdreTri)
        Me.triForfaitsPartiels.Size = New System.Drawing.Size(153, 24)
        Me.triForfaitsPartiels.TabIndex = 12
        Me.triForfaitsPartiels.ValueList = ValueList7
        '
        'filterForfaitsPartiels
        '
        Me.filterForfaitsPartiels.Appli = CType(11, VELRELIA.Global.Appli)
        Me.filterForfaitsPartiels.BackColor = System.Drawing.Color.Transparent
        Me.filterForfaitsPartiels.Checked = False
        Me.filterForfaitsPartiels.DateDebut = New Date(CType(0, Long))
        Me.filterForfaitsPartiels.DateFin = New Date(CType(0, Long))
        Me.filterForfaitsPartiels.Detail = True
        Me.filterForfaitsPartiels.Etab_Id = 0
        Me.filterForfaitsPartiels.FicheBloque = False
        Me.filterForfaitsPartiels.FicheCache = False
        Me.filterForfaitsPartiels.FicheSupprime = False
        Me.filterForfaitsPartiels.Fichier = Nothing
        Me.filterForfaitsPartiels.FiltreBorne = False
        Me.filterForfaitsPartiels.FiltreFicheBloque = False
        Me.filterForfaitsPartiels.FiltreFicheCache = False
        Me.filterForfaitsPartiels.FiltreFicheSupprime = False
        Me.filterForfaitsPartiels.FiltreHistorique = False
        Me.filterForfaitsPartiels.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterForfaitsPartiels.Location = New System.Drawing.Point(385, 239)
        Me.filterForfaitsPartiels.Name = "filterForfaitsPartiels"
        Me.filterForfaitsPartiels.Size = New System.Drawing.Size(152, 25)
        Me.filterForfaitsPartiels.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Checked
        Me.filterForfaitsPartiels.TabIndex = 11
        Me.filterForfaitsPartiels.WhereValue = ""
        '
        'triElevesAides
        '
        Me.triElevesAides.BackColor = System.Drawing.SystemColors.Control
        Me.triElevesAides.DataValue = Nothing
        Me.triElevesAides.DisplayText = ""
        Me.triElevesAides.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triElevesAides.Location = New System.Drawing.Point(543, 105)
        Me.triElevesAides.Name = "triElevesAides"
        Me.triElevesAides.Ordre = CType(0, VELRELIA.Global.OrdreTri)
        Me.triElevesAides.Size = New System.Drawing.Size(153, 24)
        Me.triElevesAides.TabIndex = 8
        Me.triElevesAides.ValueList = ValueList8
        '
        'triElevesNonAides
        '
        Me.triElevesNonAides.BackColor = System.Drawing.SystemColors.Control
        Me.triElevesNonAides.DataValue = Nothing
        Me.triElevesNonAides.DisplayText = ""
        Me.triElevesNonAides.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triElevesNonAides.Location = New System.Drawing.Point(543, 78)
        Me.triElevesNonAides.Name = "triElevesNonAides"
        Me.triElevesNonAides.Ordre = CType(0, VELRELIA.Global.OrdreTri)
        Me.triElevesNonAides.Size = New System.Drawing.Size(153, 24)
        Me.triElevesNonAides.TabIndex = 4
        Me.triElevesNonAides.ValueList = ValueList9
        '
        'filterElevesNonAides
        '
        Me.filterElevesNonAides.Appli = CType(11, VELRELIA.Global.Appli)
        Me.filterElevesNonAides.BackColor = System.Drawing.Color.Transparent
        Me.filterElevesNonAides.Checked = False
        Me.filterElevesNonAides.DateDebut = New Date(CType(0, Long))
        Me.filterElevesNonAides.DateFin = New Date(CType(0, Long))
        Me.filterElevesNonAides.Detail = True
        Me.filterElevesNonAides.Etab_Id = 0
        Me.filterElevesNonAides.FicheBloque = False
        Me.filterElevesNonAides.FicheCache = False
        Me.filterElevesNonAides.FicheSupprime = False
        Me.filterElevesNonAides.Fichier = Nothing
        Me.filterElevesNonAides.FiltreBorne = False
        Me.filterElevesNonAides.FiltreFicheBloque = False
        Me.filterElevesNonAides.FiltreFicheCache = False
        Me.filterElevesNonAides.FiltreFicheSupprime = False
        Me.filterElevesNonAides.FiltreHistorique = False
        Me.filterElevesNonAides.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterElevesNonAides.Location = New System.Drawing.Point(385, 77)
        Me.filterElevesNonAides.Name = "filterElevesNonAides"
        Me.filterElevesNonAides.Size = New System.Drawing.Size(152, 25)
        Me.filterElevesNonAides.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Checked
        Me.filterElevesNonAides.TabIndex = 3
        Me.filterElevesNonAides.WhereValue = ""
        '
        'cboSubventionVarEdition
        '
        Me.cboSubventionVarEdition.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboSubventionVarEdition.DisplayLayout.Appearance = Appearance47
        Me.cboSubventionVarEdition.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSubventionVarEdition.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSubventionVarEdition.DisplayLayout.GroupByBox.Appearance = Appearance48
        Appearance49.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSubventionVarEdition.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance49
        Me.cboSubventionVarEdition.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance50.BackColor2 = System.Drawing.SystemColors.Control
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance50.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSubventionVarEdition.DisplayLayout.GroupByBox.PromptAppearance = Appearance50
        Me.cboSubventionVarEdition.DisplayLayout.MaxColScrollRegions = 1
        Me.cboSubventionVarEdition.DisplayLayout.MaxRowScrollRegions = 1
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboSubventionVarEdition.DisplayLayout.Override.ActiveCellAppearance = Appearance51
        Appearance17.BackColor = System.Drawing.SystemColors.Highlight
        Appearance17.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboSubventionVarEdition.DisplayLayout.Override.ActiveRowAppearance = Appearance17
        Me.cboSubventionVarEdition.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboSubventionVarEdition.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Me.cboSubventionVarEdition.DisplayLayout.Override.CardAreaAppearance = Appearance18
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboSubventionVarEdition.DisplayLayout.Override.CellAppearance = Appearance22
        Me.cboSubventionVarEdition.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboSubventionVarEdition.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSubventionVarEdition.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.cboSubventionVarEdition.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.cboSubventionVarEdition.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboSubventionVarEdition.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.cboSubventionVarEdition.DisplayLayout.Override.RowAppearance = Appearance25
        Me.cboSubventionVarEdition.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboSubventionVarEdition.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.cboSubventionVarEdition.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboSubventionVarEdition.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboSubventionVarEdition.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboSubventionVarEdition.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboSubventionVarEdition.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboSubventionVarEdition.Location = New System.Drawing.Point(720, 115)
        Me.cboSubventionVarEdition.Name = "cboSubventionVarEdition"
        Me.cboSubventionVarEdition.Size = New System.Drawing.Size(234, 23)
        Me.cboSubventionVarEdition.TabIndex = 6
        '
        'UltraLabel2
        '
        Appearance27.ForeColor = System.Drawing.Color.Black
        Appearance27.ForeColorDisabled = System.Drawing.Color.Black
        Appearance27.TextHAlignAsString = "Left"
        Appearance27.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance27
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(720, 94)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(128, 15)
        Me.UltraLabel2.TabIndex = 5
        Me.UltraLabel2.Text = "Aide variable à traiter"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(702, 78)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(12, 78)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 74
        Me.PictureBox6.TabStop = False
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(354, 374)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 15
        '
        'cboImprimante
        '
        Me.cboImprimante.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(30, 382)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(313, 23)
        Me.cboImprimante.TabIndex = 14
        '
        'triInfosFoyerManquantes
        '
        Me.triInfosFoyerManquantes.BackColor = System.Drawing.SystemColors.Control
        Me.triInfosFoyerManquantes.DataValue = Nothing
        Me.triInfosFoyerManquantes.DisplayText = ""
        Me.triInfosFoyerManquantes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triInfosFoyerManquantes.Location = New System.Drawing.Point(543, 51)
        Me.triInfosFoyerManquantes.Name = "triInfosFoyerManquantes"
        Me.triInfosFoyerManquantes.Ordre = CType(0, VELRELIA.Global.OrdreTri)
        Me.triInfosFoyerManquantes.Size = New System.Drawing.Size(153, 24)
        Me.triInfosFoyerManquantes.TabIndex = 2
        Me.triInfosFoyerManquantes.ValueList = ValueList10
        '
        'filterInfosFoyerManquantes
        '
        Me.filterInfosFoyerManquantes.Appli = CType(11, VELRELIA.Global.Appli)
        Me.filterInfosFoyerManquantes.BackColor = System.Drawing.Color.Transparent
        Me.filterInfosFoyerManquantes.Checked = False
        Me.filterInfosFoyerManquantes.DateDebut = New Date(CType(0, Long))
        Me.filterInfosFoyerManquantes.DateFin = New Date(CType(0, Long))
        Me.filterInfosFoyerManquantes.Detail = True
        Me.filterInfosFoyerManquantes.Etab_Id = 0
        Me.filterInfosFoyerManquantes.FicheBloque = False
        Me.filterInfosFoyerManquantes.FicheCache = False
        Me.filterInfosFoyerManquantes.FicheSupprime = False
        Me.filterInfosFoyerManquantes.Fichier = Nothing
        Me.filterInfosFoyerManquantes.FiltreBorne = False
        Me.filterInfosFoyerManquantes.FiltreFicheBloque = False
        Me.filterInfosFoyerManquantes.FiltreFicheCache = False
        Me.filterInfosFoyerManquantes.FiltreFicheSupprime = False
        Me.filterInfosFoyerManquantes.FiltreHistorique = False
        Me.filterInfosFoyerManquantes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterInfosFoyerManquantes.Location = New System.Drawing.Point(385, 50)
        Me.filterInfosFoyerManquantes.Name = "filterInfosFoyerManquantes"
        Me.filterInfosFoyerManquantes.Size = New System.Drawing.Size(152, 25)
        Me.filterInfosFoyerManquantes.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Checked
        Me.filterInfosFoyerManquantes.TabIndex = 1
        Me.filterInfosFoyerManquantes.WhereValue = ""
        '
        'cmdEditerRTFReversementSolidaire
        '
        Me.cmdEditerRTFReversementSolidaire.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFReversementSolidaire.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdEditerRTFReversementSolidaire.Location = New System.Drawing.Point(385, 260)
        Me.cmdEditerRTFReversementSolidaire.MinimumSize = New System.Drawing.Size(0, 28)
        Me.cmdEditerRTFReversementSolidaire.Name = "cmdEditerRTFReversementSolidaire"
        Me.cmdEditerRTFReversementSolidaire.SetText = "Editer le Visa"
        Me.cmdEditerRTFReversementSolidaire.Size = New System.Drawing.Size(107, 33)
        Me.cmdEditerRTFReversementSolidaire.TabIndex = 13
        Me.cmdEditerRTFReversementSolidaire.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'optEdition
        '
        Me.optEdition.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem3.DataValue = "DossiersSaisis"
        ValueListItem3.DisplayText = "Liste des dossiers saisis"
        ValueListItem2.DataValue = "InfosFoyerManquantes"
        ValueListItem2.DisplayText = "Elèves dont la saisie n'a pas été effectuée"
        ValueListItem4.DataValue = "ElevesNonAides"
        ValueListItem4.DisplayText = "Elèves n'ayant pas droit à cette aide"
        ValueListItem5.DataValue = "ElevesAides"
        ValueListItem5.DisplayText = "Liste des droits accordés pour cette aide"
        ValueListItem10.DataValue = "DocumentOfficiel"
        ValueListItem10.DisplayText = "Document pour le Conseil Général du ???"
        ValueListItem6.DataValue = "TotalRepasReelsPrisParQualiteTranche"
        ValueListItem6.DisplayText = "Nombre de repas réels pris par qualité et tranche"
        ValueListItem11.DataValue = "TotalJoursForfaitParQualiteTranche"
        ValueListItem11.DisplayText = "Nombre de repas facturés (sans tenir compte des RO) par qualité et tranche"
        ValueListItem8.DataValue = "TotalRoParQualiteTranche"
        ValueListItem8.DisplayText = "Nombre de remises d'ordre par qualité et tranche"
        ValueListItem9.DataValue = "ForfaitsPartiels"
        ValueListItem9.DisplayText = "Liste des élèves ayant un forfait partiel"
        ValueListItem7.DataValue = "ReversementSolidaire"
        ValueListItem7.DisplayText = "Etat du reversement de la contribution solidaire"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem2, ValueListItem4, ValueListItem5, ValueListItem10, ValueListItem6, ValueListItem11, ValueListItem8, ValueListItem9, ValueListItem7})
        Me.optEdition.ItemSpacingVertical = 12
        Me.optEdition.Location = New System.Drawing.Point(24, 22)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(513, 265)
        Me.optEdition.TabIndex = 0
        Me.optEdition.TextIndentation = 5
        '
        'lblTitreEdition
        '
        Me.lblTitreEdition.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(380, 24)
        Me.lblTitreEdition.TabIndex = 0
        Me.lblTitreEdition.Text = "Editions liées aux Aides variables"
        '
        'tabPageRaz
        '
        Me.tabPageRaz.Controls.Add(Me.imgEtape4)
        Me.tabPageRaz.Controls.Add(Me.imgEtape3)
        Me.tabPageRaz.Controls.Add(Me.imgEtape2)
        Me.tabPageRaz.Controls.Add(Me.imgEtape1)
        Me.tabPageRaz.Controls.Add(Me.grpAideRaz)
        Me.tabPageRaz.Controls.Add(Me.grpInfoRaz)
        Me.tabPageRaz.Controls.Add(Me.grpSimulationRaz)
        Me.tabPageRaz.Controls.Add(Me.cmdExecuterRaz)
        Me.tabPageRaz.Controls.Add(Me.grpPersonneRaz)
        Me.tabPageRaz.Controls.Add(Me.lblTitreRaz)
        Me.tabPageRaz.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRaz.Name = "tabPageRaz"
        Me.tabPageRaz.Size = New System.Drawing.Size(998, 535)
        '
        'imgEtape4
        '
        Me.imgEtape4.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape4.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape4.Image = CType(resources.GetObject("imgEtape4.Image"), Object)
        Me.imgEtape4.Location = New System.Drawing.Point(708, 303)
        Me.imgEtape4.Name = "imgEtape4"
        Me.imgEtape4.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape4.TabIndex = 16
        '
        'imgEtape3
        '
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(509, 151)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3.TabIndex = 15
        '
        'imgEtape2
        '
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(18, 236)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2.TabIndex = 14
        '
        'imgEtape1
        '
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(18, 151)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1.TabIndex = 13
        '
        'grpAideRaz
        '
        Me.grpAideRaz.BackColor = System.Drawing.Color.Transparent
        Me.grpAideRaz.Controls.Add(Me.chkRazUniquementAideBareme)
        Me.grpAideRaz.Controls.Add(Me.grdSourceAideRaz)
        Me.grpAideRaz.Location = New System.Drawing.Point(57, 226)
        Me.grpAideRaz.Name = "grpAideRaz"
        Me.grpAideRaz.Size = New System.Drawing.Size(391, 293)
        Me.grpAideRaz.TabIndex = 12
        Me.grpAideRaz.TabStop = False
        Me.grpAideRaz.Text = "Sélection des sources d'aide à remettre à zéro"
        '
        'chkRazUniquementAideBareme
        '
        Appearance20.FontData.BoldAsString = "False"
        Appearance20.FontData.Name = "Verdana"
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkRazUniquementAideBareme.Appearance = Appearance20
        Me.chkRazUniquementAideBareme.BackColor = System.Drawing.Color.Transparent
        Me.chkRazUniquementAideBareme.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRazUniquementAideBareme.Location = New System.Drawing.Point(16, 266)
        Me.chkRazUniquementAideBareme.Name = "chkRazUniquementAideBareme"
        Me.chkRazUniquementAideBareme.Size = New System.Drawing.Size(360, 16)
        Me.chkRazUniquementAideBareme.TabIndex = 17
        Me.chkRazUniquementAideBareme.Text = "Remettre à zéro uniquement les aides soumises à barème"
        Me.chkRazUniquementAideBareme.Visible = False
        '
        'grdSourceAideRaz
        '
        Me.grdSourceAideRaz.AfficheAjoutPanier = False
        Me.grdSourceAideRaz.AfficheExpand = False
        Me.grdSourceAideRaz.AfficheExportExcel = False
        Me.grdSourceAideRaz.AfficheNbLigne = True
        Me.grdSourceAideRaz.AfficheNbSelect = True
        Me.grdSourceAideRaz.AfficheRecherche = False
        Me.grdSourceAideRaz.Appli = CType(4, VELRELIA.Global.Appli)
        Me.grdSourceAideRaz.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdSourceAideRaz.BackColor = System.Drawing.SystemColors.Control
        Me.grdSourceAideRaz.CheckBoxOnColumnHeaderGrid = True
        Me.grdSourceAideRaz.DataSource = Nothing
        Me.grdSourceAideRaz.Etab = 0
        Me.grdSourceAideRaz.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.FontData.Name = "Tahoma"
        Appearance12.FontData.SizeInPoints = 8.0!
        Appearance12.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance12.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdSourceAideRaz.HeaderAppearance = Appearance12
        Me.grdSourceAideRaz.HeaderFontData = Appearance12.FontData
        Me.grdSourceAideRaz.Location = New System.Drawing.Point(16, 24)
        Me.grdSourceAideRaz.MarqueeText = ""
        Me.grdSourceAideRaz.Name = "grdSourceAideRaz"
        Me.grdSourceAideRaz.Size = New System.Drawing.Size(359, 231)
        Me.grdSourceAideRaz.TabIndex = 17
        Me.grdSourceAideRaz.TextGrid = ""
        Me.grdSourceAideRaz.Valeur = ""
        Me.grdSourceAideRaz.ValeurArray = CType(resources.GetObject("grdSourceAideRaz.ValeurArray"), System.Collections.ArrayList)
        '
        'grpInfoRaz
        '
        Me.grpInfoRaz.Controls.Add(Me.imgInfoRaz)
        Me.grpInfoRaz.Controls.Add(Me.Label5)
        Me.grpInfoRaz.Location = New System.Drawing.Point(18, 50)
        Me.grpInfoRaz.Name = "grpInfoRaz"
        Me.grpInfoRaz.Size = New System.Drawing.Size(882, 70)
        Me.grpInfoRaz.TabIndex = 10
        Me.grpInfoRaz.TabStop = False
        '
        'imgInfoRaz
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoRaz.Appearance = Appearance1
        Me.imgInfoRaz.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoRaz.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfoRaz.Image = CType(resources.GetObject("imgInfoRaz.Image"), Object)
        Me.imgInfoRaz.Location = New System.Drawing.Point(11, 0)
        Me.imgInfoRaz.Name = "imgInfoRaz"
        Me.imgInfoRaz.Size = New System.Drawing.Size(24, 24)
        Me.imgInfoRaz.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(36, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(435, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Cet outil permet de supprimer TOUTES les attributions d'une aide variable."
        '
        'grpSimulationRaz
        '
        Me.grpSimulationRaz.BackColor = System.Drawing.Color.Transparent
        Me.grpSimulationRaz.Controls.Add(Me.UltraLabel3)
        Me.grpSimulationRaz.Controls.Add(Me.lblNbHotesRaz)
        Me.grpSimulationRaz.Controls.Add(Me.UltraLabel1)
        Me.grpSimulationRaz.Controls.Add(Me.lblNbAidesRaz)
        Me.grpSimulationRaz.Controls.Add(Me.cmdSimulationRaz)
        Me.grpSimulationRaz.Controls.Add(Me.lblTitreNbAidesRaz)
        Me.grpSimulationRaz.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpSimulationRaz.Location = New System.Drawing.Point(548, 141)
        Me.grpSimulationRaz.Name = "grpSimulationRaz"
        Me.grpSimulationRaz.Size = New System.Drawing.Size(352, 121)
        Me.grpSimulationRaz.TabIndex = 8
        Me.grpSimulationRaz.TabStop = False
        Me.grpSimulationRaz.Text = "Simulation"
        '
        'UltraLabel3
        '
        Appearance30.ForeColor = System.Drawing.Color.Black
        Appearance30.ForeColorDisabled = System.Drawing.Color.Black
        Appearance30.TextHAlignAsString = "Left"
        Appearance30.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance30
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(296, 88)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(35, 15)
        Me.UltraLabel3.TabIndex = 11
        Me.UltraLabel3.Text = "hôtes"
        '
        'lblNbHotesRaz
        '
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance28.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance28.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance28.TextHAlignAsString = "Right"
        Appearance28.TextVAlignAsString = "Middle"
        Me.lblNbHotesRaz.Appearance = Appearance28
        Me.lblNbHotesRaz.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNbHotesRaz.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblNbHotesRaz.Location = New System.Drawing.Point(230, 85)
        Me.lblNbHotesRaz.Name = "lblNbHotesRaz"
        Me.lblNbHotesRaz.Size = New System.Drawing.Size(60, 21)
        Me.lblNbHotesRaz.TabIndex = 3
        Me.lblNbHotesRaz.Text = "0"
        '
        'UltraLabel1
        '
        Appearance29.ForeColor = System.Drawing.Color.Black
        Appearance29.ForeColorDisabled = System.Drawing.Color.Black
        Appearance29.TextHAlignAsString = "Left"
        Appearance29.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance29
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(82, 88)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(142, 15)
        Me.UltraLabel1.TabIndex = 2
        Me.UltraLabel1.Text = "attributions réparties en"
        '
        'lblNbAidesRaz
        '
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance31.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance31.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance31.TextHAlignAsString = "Right"
        Appearance31.TextVAlignAsString = "Middle"
        Me.lblNbAidesRaz.Appearance = Appearance31
        Me.lblNbAidesRaz.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNbAidesRaz.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblNbAidesRaz.Location = New System.Drawing.Point(16, 85)
        Me.lblNbAidesRaz.Name = "lblNbAidesRaz"
        Me.lblNbAidesRaz.Size = New System.Drawing.Size(60, 21)
        Me.lblNbAidesRaz.TabIndex = 0
        Me.lblNbAidesRaz.Text = "0"
        '
        'cmdSimulationRaz
        '
        Me.cmdSimulationRaz.Location = New System.Drawing.Point(137, 22)
        Me.cmdSimulationRaz.Name = "cmdSimulationRaz"
        Me.cmdSimulationRaz.Size = New System.Drawing.Size(78, 24)
        Me.cmdSimulationRaz.TabIndex = 1
        Me.cmdSimulationRaz.Text = "Simuler"
        '
        'lblTitreNbAidesRaz
        '
        Appearance36.ForeColor = System.Drawing.Color.Black
        Appearance36.ForeColorDisabled = System.Drawing.Color.Black
        Appearance36.TextHAlignAsString = "Left"
        Appearance36.TextVAlignAsString = "Middle"
        Me.lblTitreNbAidesRaz.Appearance = Appearance36
        Me.lblTitreNbAidesRaz.AutoSize = True
        Me.lblTitreNbAidesRaz.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbAidesRaz.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbAidesRaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbAidesRaz.Location = New System.Drawing.Point(16, 60)
        Me.lblTitreNbAidesRaz.Name = "lblTitreNbAidesRaz"
        Me.lblTitreNbAidesRaz.Size = New System.Drawing.Size(323, 15)
        Me.lblTitreNbAidesRaz.TabIndex = 0
        Me.lblTitreNbAidesRaz.Text = "Nombre d'attributions de droits aux aides à supprimer :"
        '
        'cmdExecuterRaz
        '
        Me.cmdExecuterRaz.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuterRaz.Location = New System.Drawing.Point(666, 345)
        Me.cmdExecuterRaz.Name = "cmdExecuterRaz"
        Me.cmdExecuterRaz.SetText = "Remettre à zéro"
        Me.cmdExecuterRaz.Size = New System.Drawing.Size(116, 33)
        Me.cmdExecuterRaz.TabIndex = 9
        '
        'grpPersonneRaz
        '
        Me.grpPersonneRaz.BackColor = System.Drawing.Color.Transparent
        Me.grpPersonneRaz.Controls.Add(Me.filtreRaz)
        Me.grpPersonneRaz.Location = New System.Drawing.Point(57, 141)
        Me.grpPersonneRaz.Name = "grpPersonneRaz"
        Me.grpPersonneRaz.Size = New System.Drawing.Size(391, 66)
        Me.grpPersonneRaz.TabIndex = 7
        Me.grpPersonneRaz.TabStop = False
        Me.grpPersonneRaz.Text = "Sélection des Personnes"
        '
        'filtreRaz
        '
        Me.filtreRaz.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filtreRaz.Checked = False
        Me.filtreRaz.DateDebut = New Date(CType(0, Long))
        Me.filtreRaz.DateFin = New Date(CType(0, Long))
        Me.filtreRaz.Detail = True
        Me.filtreRaz.Etab_Id = 0
        Me.filtreRaz.FicheBloque = False
        Me.filtreRaz.FicheCache = False
        Me.filtreRaz.FicheSupprime = False
        Me.filtreRaz.Fichier = ""
        Me.filtreRaz.FiltreBorne = False
        Me.filtreRaz.FiltreFicheBloque = False
        Me.filtreRaz.FiltreFicheCache = False
        Me.filtreRaz.FiltreFicheSupprime = False
        Me.filtreRaz.FiltreHistorique = False
        Me.filtreRaz.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filtreRaz.Location = New System.Drawing.Point(25, 25)
        Me.filtreRaz.Name = "filtreRaz"
        Me.filtreRaz.Size = New System.Drawing.Size(171, 33)
        Me.filtreRaz.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Checked
        Me.filtreRaz.TabIndex = 1
        Me.filtreRaz.WhereValue = ""
        '
        'lblTitreRaz
        '
        Me.lblTitreRaz.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRaz.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreRaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRaz.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreRaz.Name = "lblTitreRaz"
        Me.lblTitreRaz.Size = New System.Drawing.Size(772, 24)
        Me.lblTitreRaz.TabIndex = 6
        Me.lblTitreRaz.Text = "TODO DEPEXEMPLE - Remise à zéro des attributions d'une aide variable"
        '
        'tabPageAttribution
        '
        Me.tabPageAttribution.Controls.Add(Me.grpPeriodeAttribution)
        Me.tabPageAttribution.Controls.Add(Me.cboEtabAttribution)
        Me.tabPageAttribution.Controls.Add(Me.grpSubventionVarAttribution)
        Me.tabPageAttribution.Controls.Add(Me.cmdExecuterAttribution)
        Me.tabPageAttribution.Controls.Add(Me.grpPersonneAttribution)
        Me.tabPageAttribution.Controls.Add(Me.grpInfoAttribution)
        Me.tabPageAttribution.Controls.Add(Me.lblTitreAttribution)
        Me.tabPageAttribution.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAttribution.Name = "tabPageAttribution"
        Me.tabPageAttribution.Size = New System.Drawing.Size(998, 535)
        '
        'grpPeriodeAttribution
        '
        Me.grpPeriodeAttribution.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeAttribution.Controls.Add(Me.cboPeriodeAttribution)
        Me.grpPeriodeAttribution.Controls.Add(Me.lblTitrePeriodeAttribution)
        Me.grpPeriodeAttribution.Location = New System.Drawing.Point(18, 123)
        Me.grpPeriodeAttribution.Name = "grpPeriodeAttribution"
        Me.grpPeriodeAttribution.Size = New System.Drawing.Size(407, 66)
        Me.grpPeriodeAttribution.TabIndex = 30
        Me.grpPeriodeAttribution.TabStop = False
        Me.grpPeriodeAttribution.Text = "Période scolaire à traiter"
        '
        'cboPeriodeAttribution
        '
        Me.cboPeriodeAttribution.ActiveRow = Nothing
        Me.cboPeriodeAttribution.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriodeAttribution.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriodeAttribution.Location = New System.Drawing.Point(127, 26)
        Me.cboPeriodeAttribution.Name = "cboPeriodeAttribution"
        Me.cboPeriodeAttribution.SelectedRow = Nothing
        Me.cboPeriodeAttribution.Size = New System.Drawing.Size(258, 23)
        Me.cboPeriodeAttribution.TabIndex = 31
        Me.cboPeriodeAttribution.Value = Nothing
        '
        'lblTitrePeriodeAttribution
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitrePeriodeAttribution.Appearance = Appearance13
        Me.lblTitrePeriodeAttribution.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePeriodeAttribution.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitrePeriodeAttribution.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePeriodeAttribution.Location = New System.Drawing.Point(23, 30)
        Me.lblTitrePeriodeAttribution.Name = "lblTitrePeriodeAttribution"
        Me.lblTitrePeriodeAttribution.Size = New System.Drawing.Size(98, 16)
        Me.lblTitrePeriodeAttribution.TabIndex = 30
        Me.lblTitrePeriodeAttribution.Text = "Période scolaire"
        '
        'cboEtabAttribution
        '
        Me.cboEtabAttribution.ActiveRow = Nothing
        Me.cboEtabAttribution.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabAttribution.ConfigCommune = False
        Me.cboEtabAttribution.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabAttribution.Location = New System.Drawing.Point(576, 11)
        Me.cboEtabAttribution.Name = "cboEtabAttribution"
        Me.cboEtabAttribution.SelectedRow = Nothing
        Me.cboEtabAttribution.Size = New System.Drawing.Size(258, 23)
        Me.cboEtabAttribution.TabIndex = 29
        Me.cboEtabAttribution.ToujoursVisible = False
        Me.cboEtabAttribution.Value = Nothing
        '
        'grpSubventionVarAttribution
        '
        Me.grpSubventionVarAttribution.BackColor = System.Drawing.Color.Transparent
        Me.grpSubventionVarAttribution.Controls.Add(Me.cboSubventionVarAttribution)
        Me.grpSubventionVarAttribution.Controls.Add(Me.lblTitreSubventionVarAttribution)
        Me.grpSubventionVarAttribution.Location = New System.Drawing.Point(18, 287)
        Me.grpSubventionVarAttribution.Name = "grpSubventionVarAttribution"
        Me.grpSubventionVarAttribution.Size = New System.Drawing.Size(407, 61)
        Me.grpSubventionVarAttribution.TabIndex = 20
        Me.grpSubventionVarAttribution.TabStop = False
        Me.grpSubventionVarAttribution.Text = "Sélection de l'aide variable à attribuer"
        '
        'cboSubventionVarAttribution
        '
        Me.cboSubventionVarAttribution.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboSubventionVarAttribution.DisplayLayout.Appearance = Appearance21
        Me.cboSubventionVarAttribution.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSubventionVarAttribution.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSubventionVarAttribution.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSubventionVarAttribution.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cboSubventionVarAttribution.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSubventionVarAttribution.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cboSubventionVarAttribution.DisplayLayout.MaxColScrollRegions = 1
        Me.cboSubventionVarAttribution.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboSubventionVarAttribution.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboSubventionVarAttribution.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cboSubventionVarAttribution.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboSubventionVarAttribution.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cboSubventionVarAttribution.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboSubventionVarAttribution.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cboSubventionVarAttribution.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboSubventionVarAttribution.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSubventionVarAttribution.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cboSubventionVarAttribution.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cboSubventionVarAttribution.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboSubventionVarAttribution.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cboSubventionVarAttribution.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cboSubventionVarAttribution.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboSubventionVarAttribution.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.cboSubventionVarAttribution.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboSubventionVarAttribution.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboSubventionVarAttribution.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboSubventionVarAttribution.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboSubventionVarAttribution.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboSubventionVarAttribution.Location = New System.Drawing.Point(127, 25)
        Me.cboSubventionVarAttribution.Name = "cboSubventionVarAttribution"
        Me.cboSubventionVarAttribution.Size = New System.Drawing.Size(258, 23)
        Me.cboSubventionVarAttribution.TabIndex = 53
        '
        'lblTitreSubventionVarAttribution
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreSubventionVarAttribution.Appearance = Appearance15
        Me.lblTitreSubventionVarAttribution.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSubventionVarAttribution.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreSubventionVarAttribution.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSubventionVarAttribution.Location = New System.Drawing.Point(23, 28)
        Me.lblTitreSubventionVarAttribution.Name = "lblTitreSubventionVarAttribution"
        Me.lblTitreSubventionVarAttribution.Size = New System.Drawing.Size(98, 16)
        Me.lblTitreSubventionVarAttribution.TabIndex = 31
        Me.lblTitreSubventionVarAttribution.Text = "Aide variable"
        '
        'cmdExecuterAttribution
        '
        Me.cmdExecuterAttribution.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuterAttribution.Location = New System.Drawing.Point(181, 410)
        Me.cmdExecuterAttribution.Name = "cmdExecuterAttribution"
        Me.cmdExecuterAttribution.SetText = "Attribuer"
        Me.cmdExecuterAttribution.Size = New System.Drawing.Size(80, 33)
        Me.cmdExecuterAttribution.TabIndex = 19
        '
        'grpPersonneAttribution
        '
        Me.grpPersonneAttribution.BackColor = System.Drawing.Color.Transparent
        Me.grpPersonneAttribution.Controls.Add(Me.filtreAttribution)
        Me.grpPersonneAttribution.Location = New System.Drawing.Point(18, 205)
        Me.grpPersonneAttribution.Name = "grpPersonneAttribution"
        Me.grpPersonneAttribution.Size = New System.Drawing.Size(407, 66)
        Me.grpPersonneAttribution.TabIndex = 17
        Me.grpPersonneAttribution.TabStop = False
        Me.grpPersonneAttribution.Text = "Sélection des Personnes"
        '
        'filtreAttribution
        '
        Me.filtreAttribution.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filtreAttribution.Checked = False
        Me.filtreAttribution.DateDebut = New Date(CType(0, Long))
        Me.filtreAttribution.DateFin = New Date(CType(0, Long))
        Me.filtreAttribution.Detail = False
        Me.filtreAttribution.Etab_Id = 0
        Me.filtreAttribution.FicheBloque = False
        Me.filtreAttribution.FicheCache = False
        Me.filtreAttribution.FicheSupprime = False
        Me.filtreAttribution.Fichier = ""
        Me.filtreAttribution.FiltreBorne = False
        Me.filtreAttribution.FiltreFicheBloque = False
        Me.filtreAttribution.FiltreFicheCache = False
        Me.filtreAttribution.FiltreFicheSupprime = False
        Me.filtreAttribution.FiltreHistorique = False
        Me.filtreAttribution.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filtreAttribution.Location = New System.Drawing.Point(25, 25)
        Me.filtreAttribution.Name = "filtreAttribution"
        Me.filtreAttribution.Size = New System.Drawing.Size(171, 30)
        Me.filtreAttribution.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Checked
        Me.filtreAttribution.TabIndex = 1
        Me.filtreAttribution.WhereValue = ""
        '
        'grpInfoAttribution
        '
        Me.grpInfoAttribution.Controls.Add(Me.imgInfoAttribution)
        Me.grpInfoAttribution.Controls.Add(Me.Label4)
        Me.grpInfoAttribution.Location = New System.Drawing.Point(18, 42)
        Me.grpInfoAttribution.Name = "grpInfoAttribution"
        Me.grpInfoAttribution.Size = New System.Drawing.Size(944, 65)
        Me.grpInfoAttribution.TabIndex = 11
        Me.grpInfoAttribution.TabStop = False
        '
        'imgInfoAttribution
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoAttribution.Appearance = Appearance16
        Me.imgInfoAttribution.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoAttribution.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfoAttribution.Image = CType(resources.GetObject("imgInfoAttribution.Image"), Object)
        Me.imgInfoAttribution.Location = New System.Drawing.Point(11, 0)
        Me.imgInfoAttribution.Name = "imgInfoAttribution"
        Me.imgInfoAttribution.Size = New System.Drawing.Size(24, 24)
        Me.imgInfoAttribution.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(36, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(860, 26)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'lblTitreAttribution
        '
        Me.lblTitreAttribution.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreAttribution.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreAttribution.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAttribution.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreAttribution.Name = "lblTitreAttribution"
        Me.lblTitreAttribution.Size = New System.Drawing.Size(534, 24)
        Me.lblTitreAttribution.TabIndex = 7
        Me.lblTitreAttribution.Text = "Attribution d'une aide variable aux ayants droit"
        '
        'tabPageConfiguration
        '
        Me.tabPageConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfiguration.Name = "tabPageConfiguration"
        Me.tabPageConfiguration.Size = New System.Drawing.Size(998, 535)
        '
        'tabSubventionVar
        '
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabSubventionVar.Appearance = Appearance32
        Me.tabSubventionVar.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabSubventionVar.ClientAreaAppearance = Appearance33
        Me.tabSubventionVar.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabSubventionVar.Controls.Add(Me.tabPageHistorique)
        Me.tabSubventionVar.Controls.Add(Me.tabPageEdition)
        Me.tabSubventionVar.Controls.Add(Me.tabPageRaz)
        Me.tabSubventionVar.Controls.Add(Me.tabPageAttribution)
        Me.tabSubventionVar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSubventionVar.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabSubventionVar.Location = New System.Drawing.Point(0, 0)
        Me.tabSubventionVar.MinTabWidth = 120
        Me.tabSubventionVar.Name = "tabSubventionVar"
        Appearance34.BackColor = System.Drawing.Color.White
        Appearance34.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance34.FontData.BoldAsString = "True"
        Appearance34.FontData.Name = "Trebuchet MS"
        Appearance34.FontData.SizeInPoints = 10.0!
        Me.tabSubventionVar.SelectedTabAppearance = Appearance34
        Me.tabSubventionVar.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabSubventionVar.Size = New System.Drawing.Size(1002, 571)
        Me.tabSubventionVar.TabIndex = 0
        UltraTab4.Key = "Historique"
        UltraTab4.TabPage = Me.tabPageHistorique
        UltraTab4.Text = "Historique"
        UltraTab4.Visible = False
        UltraTab5.Key = "Edition"
        UltraTab5.TabPage = Me.tabPageEdition
        UltraTab5.Text = "Editions"
        UltraTab6.Key = "RAZ"
        UltraTab6.TabPage = Me.tabPageRaz
        UltraTab6.Text = "Remise à zéro"
        UltraTab6.Visible = False
        UltraTab7.Key = "Attribution"
        UltraTab7.TabPage = Me.tabPageAttribution
        UltraTab7.Text = "Attribution d'une aide variable"
        Me.tabSubventionVar.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5, UltraTab6, UltraTab7})
        Me.tabSubventionVar.TabSize = New System.Drawing.Size(0, 30)
        Me.tabSubventionVar.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(998, 535)
        '
        'frmSubventionVar
        '
        Me.ClientSize = New System.Drawing.Size(1010, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1010, 600)
        Me.Name = "frmSubventionVar"
        Me.Text = "Traitements propres aux aides variables"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.tabPageEdition.PerformLayout()
        Me.grpEdition.ResumeLayout(False)
        Me.grpEdition.PerformLayout()
        CType(Me.cboSubventionVarEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageRaz.ResumeLayout(False)
        Me.grpAideRaz.ResumeLayout(False)
        Me.grpInfoRaz.ResumeLayout(False)
        Me.grpInfoRaz.PerformLayout()
        Me.grpSimulationRaz.ResumeLayout(False)
        Me.grpSimulationRaz.PerformLayout()
        Me.grpPersonneRaz.ResumeLayout(False)
        Me.tabPageAttribution.ResumeLayout(False)
        Me.grpPeriodeAttribution.ResumeLayout(False)
        Me.grpSubventionVarAttribution.ResumeLayout(False)
        Me.grpSubventionVarAttribution.PerformLayout()
        CType(Me.cboSubventionVarAttribution, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPersonneAttribution.ResumeLayout(False)
        Me.grpInfoAttribution.ResumeLayout(False)
        Me.grpInfoAttribution.PerformLayout()
        CType(Me.tabSubventionVar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSubventionVar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
