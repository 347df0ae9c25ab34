Partial Public Class frmAide
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Peut être modifié à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAide))
        Dim ValueList11 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList12 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList13 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem26 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpRepas = New System.Windows.Forms.GroupBox
        Me.EditionUsage = New VELRELIA.ControlsLook.TS_ChkUsage
        Me.grdSourceEdition = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.pnlHoteBareme = New System.Windows.Forms.Panel
        Me.filterHoteBareme = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triHoteBareme = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterDecisionAide = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterAvisFamille = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.triDetail = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterDetail = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.filterRecap = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterParticipationFamille = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triParticipationFamille = New VELRELIA.ControlsLook.TS_ComboTri
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cmdEditerRTFAvisFamille = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.cmdEditerRTFDecisionAide = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.lblTitre = New System.Windows.Forms.Label
        Me.tabPageConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.BoutonsBareme = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdBareme = New VELRELIA.ControlsLook.TS_Grid
        Me.grpInfo = New System.Windows.Forms.GroupBox
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTexteInfo1 = New System.Windows.Forms.Label
        Me.lblTitreConfig = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsAide = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdAide = New VELRELIA.ControlsLook.TS_Grid
        Me.grdSource = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsSource = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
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
        Me.imgEtape4Attribution = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape3Attribution = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape2Attribution = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1Attribution = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpAideAttribution = New System.Windows.Forms.GroupBox
        Me.grdSourceAideBaremeAttribution = New VELRELIA.ControlsLook.TS_Grid
        Me.grpSimulationAttribution = New System.Windows.Forms.GroupBox
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblNbHotesAttribution = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.lblNbAidesAttribution = New Infragistics.Win.Misc.UltraLabel
        Me.cmdSimulationAttribution = New Infragistics.Win.Misc.UltraButton
        Me.lblTitreNbAidesAttribution = New Infragistics.Win.Misc.UltraLabel
        Me.cmdExecuterAttribution = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPersonneAttribution = New System.Windows.Forms.GroupBox
        Me.filtreAttribution = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grpInfoAttribution = New System.Windows.Forms.GroupBox
        Me.imgInfoAttribution = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblTitreAttribution = New System.Windows.Forms.Label
        Me.tabAide = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpRepas.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        Me.pnlHoteBareme.SuspendLayout()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfiguration.SuspendLayout()
        Me.grpInfo.SuspendLayout()
        Me.tabPageRaz.SuspendLayout()
        Me.grpAideRaz.SuspendLayout()
        Me.grpInfoRaz.SuspendLayout()
        Me.grpSimulationRaz.SuspendLayout()
        Me.grpPersonneRaz.SuspendLayout()
        Me.tabPageAttribution.SuspendLayout()
        Me.grpAideAttribution.SuspendLayout()
        Me.grpSimulationAttribution.SuspendLayout()
        Me.grpPersonneAttribution.SuspendLayout()
        Me.grpInfoAttribution.SuspendLayout()
        CType(Me.tabAide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAide.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabAide)
        Me.pnlForm.Size = New System.Drawing.Size(1002, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.tabAide, 0)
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
        Me.tabPageEdition.Controls.Add(Me.grpRepas)
        Me.tabPageEdition.Controls.Add(Me.grdSourceEdition)
        Me.tabPageEdition.Controls.Add(Me.grpPeriode)
        Me.tabPageEdition.Controls.Add(Me.grpEdition)
        Me.tabPageEdition.Controls.Add(Me.lblTitre)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(998, 535)
        '
        'grpRepas
        '
        Me.grpRepas.BackColor = System.Drawing.Color.Transparent
        Me.grpRepas.Controls.Add(Me.EditionUsage)
        Me.grpRepas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpRepas.Location = New System.Drawing.Point(18, 148)
        Me.grpRepas.Name = "grpRepas"
        Me.grpRepas.Size = New System.Drawing.Size(204, 123)
        Me.grpRepas.TabIndex = 2
        Me.grpRepas.TabStop = False
        Me.grpRepas.Text = "Repas"
        '
        'EditionUsage
        '
        Me.EditionUsage.BackColor = System.Drawing.Color.Transparent
        Me.EditionUsage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditionUsage.Interval = 5
        Me.EditionUsage.Location = New System.Drawing.Point(30, 20)
        Me.EditionUsage.Name = "EditionUsage"
        Me.EditionUsage.Size = New System.Drawing.Size(140, 96)
        Me.EditionUsage.TabIndex = 1
        Me.EditionUsage.Valeur = ""
        '
        'grdSourceEdition
        '
        Me.grdSourceEdition.AfficheAjoutPanier = False
        Me.grdSourceEdition.AfficheExpand = False
        Me.grdSourceEdition.AfficheExportExcel = False
        Me.grdSourceEdition.AfficheNbLigne = True
        Me.grdSourceEdition.AfficheNbSelect = True
        Me.grdSourceEdition.AfficheRecherche = False
        Me.grdSourceEdition.Appli = VELRELIA.Global.Appli.Resto
        Me.grdSourceEdition.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdSourceEdition.BackColor = System.Drawing.SystemColors.Control
        Me.grdSourceEdition.CheckBoxOnColumnHeaderGrid = False
        Me.grdSourceEdition.DataSource = Nothing
        Me.grdSourceEdition.Etab = 0
        Me.grdSourceEdition.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance48.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance48.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance48.FontData.Name = "Tahoma"
        Appearance48.FontData.SizeInPoints = 8.0!
        Appearance48.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance48.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdSourceEdition.HeaderAppearance = Appearance48
        Me.grdSourceEdition.HeaderFontData = Appearance48.FontData
        Me.grdSourceEdition.Location = New System.Drawing.Point(308, 51)
        Me.grdSourceEdition.MarqueeText = ""
        Me.grdSourceEdition.Name = "grdSourceEdition"
        Me.grdSourceEdition.Size = New System.Drawing.Size(463, 220)
        Me.grdSourceEdition.TabIndex = 3
        Me.grdSourceEdition.TextGrid = ""
        Me.grdSourceEdition.Valeur = ""
        Me.grdSourceEdition.ValeurArray = CType(resources.GetObject("grdSourceEdition.ValeurArray"), System.Collections.ArrayList)
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtPeriodeEdition)
        Me.grpPeriode.Location = New System.Drawing.Point(18, 44)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(204, 98)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtPeriodeEdition
        '
        Me.dtPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.dtPeriodeEdition.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtPeriodeEdition.HeureVisible = False
        Me.dtPeriodeEdition.Location = New System.Drawing.Point(19, 20)
        Me.dtPeriodeEdition.MonthPeriode = False
        Me.dtPeriodeEdition.Name = "dtPeriodeEdition"
        Me.dtPeriodeEdition.Size = New System.Drawing.Size(151, 93)
        Me.dtPeriodeEdition.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Verticale
        Me.dtPeriodeEdition.TabIndex = 1
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.pnlHoteBareme)
        Me.grpEdition.Controls.Add(Me.filterDecisionAide)
        Me.grpEdition.Controls.Add(Me.filterAvisFamille)
        Me.grpEdition.Controls.Add(Me.cboImprimante)
        Me.grpEdition.Controls.Add(Me.triDetail)
        Me.grpEdition.Controls.Add(Me.filterDetail)
        Me.grpEdition.Controls.Add(Me.cmdImprimer)
        Me.grpEdition.Controls.Add(Me.filterRecap)
        Me.grpEdition.Controls.Add(Me.filterParticipationFamille)
        Me.grpEdition.Controls.Add(Me.triParticipationFamille)
        Me.grpEdition.Controls.Add(Me.optEdition)
        Me.grpEdition.Controls.Add(Me.cmdEditerRTFAvisFamille)
        Me.grpEdition.Controls.Add(Me.cmdEditerRTFDecisionAide)
        Me.grpEdition.Location = New System.Drawing.Point(18, 278)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(753, 243)
        Me.grpEdition.TabIndex = 4
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        '
        'pnlHoteBareme
        '
        Me.pnlHoteBareme.Controls.Add(Me.filterHoteBareme)
        Me.pnlHoteBareme.Controls.Add(Me.triHoteBareme)
        Me.pnlHoteBareme.Location = New System.Drawing.Point(348, 166)
        Me.pnlHoteBareme.Name = "pnlHoteBareme"
        Me.pnlHoteBareme.Size = New System.Drawing.Size(320, 32)
        Me.pnlHoteBareme.TabIndex = 22
        '
        'filterHoteBareme
        '
        Me.filterHoteBareme.Appli = VELRELIA.Global.Appli.Prestation
        Me.filterHoteBareme.BackColor = System.Drawing.Color.Transparent
        Me.filterHoteBareme.Checked = False
        Me.filterHoteBareme.DateDebut = New Date(CType(0, Long))
        Me.filterHoteBareme.DateFin = New Date(CType(0, Long))
        Me.filterHoteBareme.Detail = True
        Me.filterHoteBareme.Etab_Id = 0
        Me.filterHoteBareme.FicheBloque = False
        Me.filterHoteBareme.FicheCache = False
        Me.filterHoteBareme.FicheSupprime = False
        Me.filterHoteBareme.Fichier = Nothing
        Me.filterHoteBareme.FiltreBorne = False
        Me.filterHoteBareme.FiltreFicheBloque = False
        Me.filterHoteBareme.FiltreFicheCache = False
        Me.filterHoteBareme.FiltreFicheSupprime = False
        Me.filterHoteBareme.FiltreHistorique = False
        Me.filterHoteBareme.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterHoteBareme.Location = New System.Drawing.Point(6, 2)
        Me.filterHoteBareme.Name = "filterHoteBareme"
        Me.filterHoteBareme.Size = New System.Drawing.Size(152, 25)
        Me.filterHoteBareme.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterHoteBareme.TabIndex = 8
        Me.filterHoteBareme.WhereValue = ""
        '
        'triHoteBareme
        '
        Me.triHoteBareme.BackColor = System.Drawing.SystemColors.Control
        Me.triHoteBareme.DataValue = Nothing
        Me.triHoteBareme.DisplayText = ""
        Me.triHoteBareme.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triHoteBareme.Location = New System.Drawing.Point(157, 5)
        Me.triHoteBareme.Name = "triHoteBareme"
        Me.triHoteBareme.Ordre = VELRELIA.Global.OrdreTri.Croissant
        Me.triHoteBareme.Size = New System.Drawing.Size(153, 24)
        Me.triHoteBareme.TabIndex = 7
        Me.triHoteBareme.ValueList = ValueList11
        '
        'filterDecisionAide
        '
        Me.filterDecisionAide.Appli = VELRELIA.Global.Appli.Prestation
        Me.filterDecisionAide.BackColor = System.Drawing.Color.Transparent
        Me.filterDecisionAide.Checked = False
        Me.filterDecisionAide.DateDebut = New Date(CType(0, Long))
        Me.filterDecisionAide.DateFin = New Date(CType(0, Long))
        Me.filterDecisionAide.Detail = True
        Me.filterDecisionAide.Etab_Id = 0
        Me.filterDecisionAide.FicheBloque = False
        Me.filterDecisionAide.FicheCache = False
        Me.filterDecisionAide.FicheSupprime = False
        Me.filterDecisionAide.Fichier = Nothing
        Me.filterDecisionAide.FiltreBorne = False
        Me.filterDecisionAide.FiltreFicheBloque = False
        Me.filterDecisionAide.FiltreFicheCache = False
        Me.filterDecisionAide.FiltreFicheSupprime = False
        Me.filterDecisionAide.FiltreHistorique = False
        Me.filterDecisionAide.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterDecisionAide.Location = New System.Drawing.Point(354, 123)
        Me.filterDecisionAide.Name = "filterDecisionAide"
        Me.filterDecisionAide.Size = New System.Drawing.Size(152, 25)
        Me.filterDecisionAide.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterDecisionAide.TabIndex = 9
        Me.filterDecisionAide.WhereValue = ""
        '
        'filterAvisFamille
        '
        Me.filterAvisFamille.Appli = VELRELIA.Global.Appli.Prestation
        Me.filterAvisFamille.BackColor = System.Drawing.Color.Transparent
        Me.filterAvisFamille.Checked = False
        Me.filterAvisFamille.DateDebut = New Date(CType(0, Long))
        Me.filterAvisFamille.DateFin = New Date(CType(0, Long))
        Me.filterAvisFamille.Detail = True
        Me.filterAvisFamille.Etab_Id = 0
        Me.filterAvisFamille.FicheBloque = False
        Me.filterAvisFamille.FicheCache = False
        Me.filterAvisFamille.FicheSupprime = False
        Me.filterAvisFamille.Fichier = Nothing
        Me.filterAvisFamille.FiltreBorne = False
        Me.filterAvisFamille.FiltreFicheBloque = False
        Me.filterAvisFamille.FiltreFicheCache = False
        Me.filterAvisFamille.FiltreFicheSupprime = False
        Me.filterAvisFamille.FiltreHistorique = False
        Me.filterAvisFamille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterAvisFamille.Location = New System.Drawing.Point(354, 97)
        Me.filterAvisFamille.Name = "filterAvisFamille"
        Me.filterAvisFamille.Size = New System.Drawing.Size(152, 25)
        Me.filterAvisFamille.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterAvisFamille.TabIndex = 9
        Me.filterAvisFamille.WhereValue = ""
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(30, 210)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(269, 23)
        Me.cboImprimante.TabIndex = 7
        '
        'triDetail
        '
        Me.triDetail.BackColor = System.Drawing.SystemColors.Control
        Me.triDetail.DataValue = Nothing
        Me.triDetail.DisplayText = ""
        Me.triDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triDetail.Location = New System.Drawing.Point(505, 23)
        Me.triDetail.Name = "triDetail"
        Me.triDetail.Ordre = VELRELIA.Global.OrdreTri.Croissant
        Me.triDetail.Size = New System.Drawing.Size(153, 24)
        Me.triDetail.TabIndex = 2
        Me.triDetail.ValueList = ValueList12
        '
        'filterDetail
        '
        Me.filterDetail.Appli = VELRELIA.Global.Appli.Prestation
        Me.filterDetail.BackColor = System.Drawing.Color.Transparent
        Me.filterDetail.Checked = False
        Me.filterDetail.DateDebut = New Date(CType(0, Long))
        Me.filterDetail.DateFin = New Date(CType(0, Long))
        Me.filterDetail.Detail = True
        Me.filterDetail.Etab_Id = 0
        Me.filterDetail.FicheBloque = False
        Me.filterDetail.FicheCache = False
        Me.filterDetail.FicheSupprime = False
        Me.filterDetail.Fichier = Nothing
        Me.filterDetail.FiltreBorne = False
        Me.filterDetail.FiltreFicheBloque = False
        Me.filterDetail.FiltreFicheCache = False
        Me.filterDetail.FiltreFicheSupprime = False
        Me.filterDetail.FiltreHistorique = False
        Me.filterDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterDetail.Location = New System.Drawing.Point(354, 22)
        Me.filterDetail.Name = "filterDetail"
        Me.filterDetail.Size = New System.Drawing.Size(152, 25)
        Me.filterDetail.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterDetail.TabIndex = 3
        Me.filterDetail.WhereValue = ""
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(305, 200)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 8
        '
        'filterRecap
        '
        Me.filterRecap.Appli = VELRELIA.Global.Appli.Prestation
        Me.filterRecap.BackColor = System.Drawing.Color.Transparent
        Me.filterRecap.Checked = False
        Me.filterRecap.DateDebut = New Date(CType(0, Long))
        Me.filterRecap.DateFin = New Date(CType(0, Long))
        Me.filterRecap.Detail = True
        Me.filterRecap.Etab_Id = 0
        Me.filterRecap.FicheBloque = False
        Me.filterRecap.FicheCache = False
        Me.filterRecap.FicheSupprime = False
        Me.filterRecap.Fichier = Nothing
        Me.filterRecap.FiltreBorne = False
        Me.filterRecap.FiltreFicheBloque = False
        Me.filterRecap.FiltreFicheCache = False
        Me.filterRecap.FiltreFicheSupprime = False
        Me.filterRecap.FiltreHistorique = False
        Me.filterRecap.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterRecap.Location = New System.Drawing.Point(354, 72)
        Me.filterRecap.Name = "filterRecap"
        Me.filterRecap.Size = New System.Drawing.Size(152, 25)
        Me.filterRecap.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterRecap.TabIndex = 4
        Me.filterRecap.WhereValue = ""
        '
        'filterParticipationFamille
        '
        Me.filterParticipationFamille.Appli = VELRELIA.Global.Appli.Prestation
        Me.filterParticipationFamille.BackColor = System.Drawing.Color.Transparent
        Me.filterParticipationFamille.Checked = False
        Me.filterParticipationFamille.DateDebut = New Date(CType(0, Long))
        Me.filterParticipationFamille.DateFin = New Date(CType(0, Long))
        Me.filterParticipationFamille.Detail = True
        Me.filterParticipationFamille.Etab_Id = 0
        Me.filterParticipationFamille.FicheBloque = False
        Me.filterParticipationFamille.FicheCache = False
        Me.filterParticipationFamille.FicheSupprime = False
        Me.filterParticipationFamille.Fichier = Nothing
        Me.filterParticipationFamille.FiltreBorne = False
        Me.filterParticipationFamille.FiltreFicheBloque = False
        Me.filterParticipationFamille.FiltreFicheCache = False
        Me.filterParticipationFamille.FiltreFicheSupprime = False
        Me.filterParticipationFamille.FiltreHistorique = False
        Me.filterParticipationFamille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterParticipationFamille.Location = New System.Drawing.Point(354, 47)
        Me.filterParticipationFamille.Name = "filterParticipationFamille"
        Me.filterParticipationFamille.Size = New System.Drawing.Size(152, 25)
        Me.filterParticipationFamille.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterParticipationFamille.TabIndex = 6
        Me.filterParticipationFamille.WhereValue = ""
        '
        'triParticipationFamille
        '
        Me.triParticipationFamille.BackColor = System.Drawing.SystemColors.Control
        Me.triParticipationFamille.DataValue = Nothing
        Me.triParticipationFamille.DisplayText = ""
        Me.triParticipationFamille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triParticipationFamille.Location = New System.Drawing.Point(505, 49)
        Me.triParticipationFamille.Name = "triParticipationFamille"
        Me.triParticipationFamille.Ordre = VELRELIA.Global.OrdreTri.Croissant
        Me.triParticipationFamille.Size = New System.Drawing.Size(153, 24)
        Me.triParticipationFamille.TabIndex = 5
        Me.triParticipationFamille.ValueList = ValueList13
        '
        'optEdition
        '
        Me.optEdition.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem7.DataValue = "Detail"
        ValueListItem7.DisplayText = "Edition détaillée des aides consommées"
        ValueListItem8.DataValue = "ParticipationFamille"
        ValueListItem8.DisplayText = "Participation des familles sur les repas consommés"
        ValueListItem9.DataValue = "Recap"
        ValueListItem9.DisplayText = "Edition récapitulative des aides consommées"
        ValueListItem10.DataValue = "AvisFamille"
        ValueListItem10.DisplayText = "Avis aux familles sur les repas consommés"
        ValueListItem18.DataValue = "DecisionAide"
        ValueListItem18.DisplayText = "Avis aux familles des décisions d'aides"
        ValueListItem19.DataValue = "HoteAide"
        ValueListItem19.DisplayText = "Liste des hôtes aidés"
        ValueListItem26.DataValue = "HoteBareme"
        ValueListItem26.DisplayText = "Liste des tranches des hôtes"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem18, ValueListItem19, ValueListItem26})
        Me.optEdition.ItemSpacingVertical = 10
        Me.optEdition.Location = New System.Drawing.Point(30, 21)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(322, 178)
        Me.optEdition.TabIndex = 1
        Me.optEdition.TextIndentation = 5
        '
        'cmdEditerRTFAvisFamille
        '
        Me.cmdEditerRTFAvisFamille.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFAvisFamille.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdEditerRTFAvisFamille.Location = New System.Drawing.Point(506, 91)
        Me.cmdEditerRTFAvisFamille.MinimumSize = New System.Drawing.Size(0, 28)
        Me.cmdEditerRTFAvisFamille.Name = "cmdEditerRTFAvisFamille"
        Me.cmdEditerRTFAvisFamille.SetText = "Editer"
        Me.cmdEditerRTFAvisFamille.Size = New System.Drawing.Size(67, 33)
        Me.cmdEditerRTFAvisFamille.TabIndex = 21
        Me.cmdEditerRTFAvisFamille.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cmdEditerRTFDecisionAide
        '
        Me.cmdEditerRTFDecisionAide.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFDecisionAide.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdEditerRTFDecisionAide.Location = New System.Drawing.Point(506, 118)
        Me.cmdEditerRTFDecisionAide.MinimumSize = New System.Drawing.Size(0, 28)
        Me.cmdEditerRTFDecisionAide.Name = "cmdEditerRTFDecisionAide"
        Me.cmdEditerRTFDecisionAide.SetText = "Editer"
        Me.cmdEditerRTFDecisionAide.Size = New System.Drawing.Size(67, 33)
        Me.cmdEditerRTFDecisionAide.TabIndex = 21
        Me.cmdEditerRTFDecisionAide.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(474, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Editions liées aux Aides aux repas"
        '
        'tabPageConfiguration
        '
        Me.tabPageConfiguration.Controls.Add(Me.BoutonsBareme)
        Me.tabPageConfiguration.Controls.Add(Me.grdBareme)
        Me.tabPageConfiguration.Controls.Add(Me.grpInfo)
        Me.tabPageConfiguration.Controls.Add(Me.lblTitreConfig)
        Me.tabPageConfiguration.Controls.Add(Me.BoutonsAide)
        Me.tabPageConfiguration.Controls.Add(Me.grdAide)
        Me.tabPageConfiguration.Controls.Add(Me.grdSource)
        Me.tabPageConfiguration.Controls.Add(Me.BoutonsSource)
        Me.tabPageConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfiguration.Name = "tabPageConfiguration"
        Me.tabPageConfiguration.Size = New System.Drawing.Size(998, 535)
        '
        'BoutonsBareme
        '
        Me.BoutonsBareme.Ajout = True
        Me.BoutonsBareme.AjoutEnabled = True
        Me.BoutonsBareme.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsBareme.Cancel = False
        Me.BoutonsBareme.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsBareme.Location = New System.Drawing.Point(899, 388)
        Me.BoutonsBareme.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsBareme.Modification = True
        Me.BoutonsBareme.ModificationEnabled = True
        Me.BoutonsBareme.Name = "BoutonsBareme"
        Me.BoutonsBareme.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsBareme.Suppression = True
        Me.BoutonsBareme.SuppressionEnabled = True
        Me.BoutonsBareme.TabIndex = 7
        Me.BoutonsBareme.TextAjouter = "Ajouter"
        Me.BoutonsBareme.TextAnnuler = "Annuler"
        Me.BoutonsBareme.TextModifier = "Modifier"
        Me.BoutonsBareme.TextSupprimer = "Supprimer"
        '
        'grdBareme
        '
        Me.grdBareme.ActiveCell = Nothing
        Me.grdBareme.ActiveRow = Nothing
        Me.grdBareme.AfficheAjoutPanier = False
        Me.grdBareme.AfficheAucuneDonnee = False
        Me.grdBareme.AfficheExpand = False
        Me.grdBareme.AfficheExportExcel = False
        Me.grdBareme.AfficheExportMail = False
        Me.grdBareme.AfficheImprimer = True
        Me.grdBareme.AfficheLigneActive = False
        Me.grdBareme.AfficheNbLigne = True
        Me.grdBareme.AfficheNbSelect = False
        Me.grdBareme.AfficheRecherche = False
        Me.grdBareme.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdBareme.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdBareme.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdBareme.BackColor = System.Drawing.SystemColors.Control
        Me.grdBareme.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBareme.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdBareme.ColonneSelect = Nothing
        Me.grdBareme.ColToSearch = Nothing
        Me.grdBareme.ColumnsSortedByValue = CType(resources.GetObject("grdBareme.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBareme.CreationFilter = Nothing
        Me.grdBareme.DataErrorCellAppearance = Appearance1
        Me.grdBareme.DataSource = Nothing
        Me.grdBareme.DefaultRowHeight = -1
        Me.grdBareme.ExpandDetail = True
        Me.grdBareme.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdBareme.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdBareme.LigneActive = 0
        Me.grdBareme.Location = New System.Drawing.Point(12, 395)
        Me.grdBareme.MarqueeText = ""
        Me.grdBareme.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdBareme.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdBareme.Name = "grdBareme"
        Me.grdBareme.NbSelect = 0
        Me.grdBareme.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdBareme.RowSelectorWidth = 0
        Me.grdBareme.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdBareme.RowSpacingBefore = -1
        Me.grdBareme.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBareme.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdBareme.Size = New System.Drawing.Size(881, 126)
        Me.grdBareme.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdBareme.TabIndex = 6
        Me.grdBareme.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBareme.Text = "Barèmes utilisables par les aides"
        Me.grdBareme.ToolTipText = ""
        Me.grdBareme.UnSelectRow = True
        Me.grdBareme.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.imgInfo)
        Me.grpInfo.Controls.Add(Me.Label2)
        Me.grpInfo.Controls.Add(Me.Label1)
        Me.grpInfo.Controls.Add(Me.lblTexteInfo1)
        Me.grpInfo.Location = New System.Drawing.Point(12, 38)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(965, 117)
        Me.grpInfo.TabIndex = 5
        Me.grpInfo.TabStop = False
        '
        'imgInfo
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = Appearance2
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), Object)
        Me.imgInfo.Location = New System.Drawing.Point(11, 0)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(24, 24)
        Me.imgInfo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(6, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(953, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Attention : Une Aide ne peut pas dépasser le prix d'un repas." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(953, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pour fixer un montant d'aide maximum ou une date limite de l'aide, renseignez ces" & _
            " informations dans l'onglet  ""Self / Aide aux repas""  dans la fiche du Convive" & _
            "."
        '
        'lblTexteInfo1
        '
        Me.lblTexteInfo1.Location = New System.Drawing.Point(8, 29)
        Me.lblTexteInfo1.Name = "lblTexteInfo1"
        Me.lblTexteInfo1.Size = New System.Drawing.Size(951, 42)
        Me.lblTexteInfo1.TabIndex = 0
        Me.lblTexteInfo1.Text = resources.GetString("lblTexteInfo1.Text")
        '
        'lblTitreConfig
        '
        Me.lblTitreConfig.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfig.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreConfig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfig.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreConfig.Name = "lblTitreConfig"
        Me.lblTitreConfig.Size = New System.Drawing.Size(371, 24)
        Me.lblTitreConfig.TabIndex = 0
        Me.lblTitreConfig.Text = "Configuration des Aides aux repas"
        '
        'BoutonsAide
        '
        Me.BoutonsAide.Ajout = True
        Me.BoutonsAide.AjoutEnabled = True
        Me.BoutonsAide.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsAide.Cancel = False
        Me.BoutonsAide.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsAide.Location = New System.Drawing.Point(899, 161)
        Me.BoutonsAide.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsAide.Modification = True
        Me.BoutonsAide.ModificationEnabled = True
        Me.BoutonsAide.Name = "BoutonsAide"
        Me.BoutonsAide.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsAide.Suppression = True
        Me.BoutonsAide.SuppressionEnabled = True
        Me.BoutonsAide.TabIndex = 4
        Me.BoutonsAide.TextAjouter = "Ajouter"
        Me.BoutonsAide.TextAnnuler = "Annuler"
        Me.BoutonsAide.TextModifier = "Modifier"
        Me.BoutonsAide.TextSupprimer = "Supprimer"
        '
        'grdAide
        '
        Me.grdAide.ActiveCell = Nothing
        Me.grdAide.ActiveRow = Nothing
        Me.grdAide.AfficheAjoutPanier = False
        Me.grdAide.AfficheAucuneDonnee = False
        Me.grdAide.AfficheExpand = False
        Me.grdAide.AfficheExportExcel = False
        Me.grdAide.AfficheExportMail = False
        Me.grdAide.AfficheImprimer = True
        Me.grdAide.AfficheLigneActive = False
        Me.grdAide.AfficheNbLigne = True
        Me.grdAide.AfficheNbSelect = False
        Me.grdAide.AfficheRecherche = False
        Me.grdAide.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdAide.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdAide.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdAide.BackColor = System.Drawing.SystemColors.Control
        Me.grdAide.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdAide.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdAide.ColonneSelect = Nothing
        Me.grdAide.ColToSearch = Nothing
        Me.grdAide.ColumnsSortedByValue = CType(resources.GetObject("grdAide.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdAide.CreationFilter = Nothing
        Me.grdAide.DataErrorCellAppearance = Appearance3
        Me.grdAide.DataSource = Nothing
        Me.grdAide.DefaultRowHeight = -1
        Me.grdAide.ExpandDetail = True
        Me.grdAide.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdAide.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdAide.LigneActive = 0
        Me.grdAide.Location = New System.Drawing.Point(467, 168)
        Me.grdAide.MarqueeText = ""
        Me.grdAide.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdAide.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdAide.Name = "grdAide"
        Me.grdAide.NbSelect = 0
        Me.grdAide.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdAide.RowSelectorWidth = 0
        Me.grdAide.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdAide.RowSpacingBefore = -1
        Me.grdAide.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdAide.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdAide.Size = New System.Drawing.Size(426, 214)
        Me.grdAide.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdAide.TabIndex = 3
        Me.grdAide.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdAide.Text = "Aides pour un repas"
        Me.grdAide.ToolTipText = ""
        Me.grdAide.UnSelectRow = True
        Me.grdAide.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdSource
        '
        Me.grdSource.ActiveCell = Nothing
        Me.grdSource.ActiveRow = Nothing
        Me.grdSource.AfficheAjoutPanier = False
        Me.grdSource.AfficheAucuneDonnee = False
        Me.grdSource.AfficheExpand = False
        Me.grdSource.AfficheExportExcel = False
        Me.grdSource.AfficheExportMail = False
        Me.grdSource.AfficheImprimer = True
        Me.grdSource.AfficheLigneActive = False
        Me.grdSource.AfficheNbLigne = True
        Me.grdSource.AfficheNbSelect = False
        Me.grdSource.AfficheRecherche = False
        Me.grdSource.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdSource.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdSource.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdSource.BackColor = System.Drawing.SystemColors.Control
        Me.grdSource.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdSource.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdSource.ColonneSelect = Nothing
        Me.grdSource.ColToSearch = Nothing
        Me.grdSource.ColumnsSortedByValue = CType(resources.GetObject("grdSource.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSource.CreationFilter = Nothing
        Me.grdSource.DataErrorCellAppearance = Appearance4
        Me.grdSource.DataSource = Nothing
        Me.grdSource.DefaultRowHeight = -1
        Me.grdSource.ExpandDetail = True
        Me.grdSource.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdSource.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdSource.LigneActive = 0
        Me.grdSource.Location = New System.Drawing.Point(12, 168)
        Me.grdSource.MarqueeText = ""
        Me.grdSource.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdSource.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdSource.Name = "grdSource"
        Me.grdSource.NbSelect = 0
        Me.grdSource.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdSource.RowSelectorWidth = 0
        Me.grdSource.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdSource.RowSpacingBefore = -1
        Me.grdSource.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSource.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSource.Size = New System.Drawing.Size(325, 214)
        Me.grdSource.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdSource.TabIndex = 1
        Me.grdSource.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSource.Text = "Sources des Aides"
        Me.grdSource.ToolTipText = ""
        Me.grdSource.UnSelectRow = True
        Me.grdSource.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsSource
        '
        Me.BoutonsSource.Ajout = True
        Me.BoutonsSource.AjoutEnabled = True
        Me.BoutonsSource.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSource.Cancel = False
        Me.BoutonsSource.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsSource.Location = New System.Drawing.Point(343, 161)
        Me.BoutonsSource.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsSource.Modification = True
        Me.BoutonsSource.ModificationEnabled = True
        Me.BoutonsSource.Name = "BoutonsSource"
        Me.BoutonsSource.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsSource.Suppression = True
        Me.BoutonsSource.SuppressionEnabled = True
        Me.BoutonsSource.TabIndex = 2
        Me.BoutonsSource.TextAjouter = "Ajouter"
        Me.BoutonsSource.TextAnnuler = "Annuler"
        Me.BoutonsSource.TextModifier = "Modifier"
        Me.BoutonsSource.TextSupprimer = "Supprimer"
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
        Appearance6.FontData.BoldAsString = "False"
        Appearance6.FontData.Name = "Verdana"
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkRazUniquementAideBareme.Appearance = Appearance6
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
        Me.grdSourceAideRaz.Appli = VELRELIA.Global.Appli.Annexe
        Me.grdSourceAideRaz.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdSourceAideRaz.BackColor = System.Drawing.SystemColors.Control
        Me.grdSourceAideRaz.CheckBoxOnColumnHeaderGrid = True
        Me.grdSourceAideRaz.DataSource = Nothing
        Me.grdSourceAideRaz.Etab = 0
        Me.grdSourceAideRaz.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.FontData.Name = "Tahoma"
        Appearance8.FontData.SizeInPoints = 8.0!
        Appearance8.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance8.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdSourceAideRaz.HeaderAppearance = Appearance8
        Me.grdSourceAideRaz.HeaderFontData = Appearance8.FontData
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
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoRaz.Appearance = Appearance7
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
        Me.Label5.Size = New System.Drawing.Size(619, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Cet outil permet de décocher TOUS les droits aux aides aux repas des fiches des p" & _
            "ersonnes sélectionnées."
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
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance17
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
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblNbHotesRaz.Appearance = Appearance9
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
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Appearance18.TextHAlignAsString = "Left"
        Appearance18.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance18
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
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance12.TextHAlignAsString = "Right"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblNbAidesRaz.Appearance = Appearance12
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
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblTitreNbAidesRaz.Appearance = Appearance19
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
        Me.filtreRaz.Appli = VELRELIA.Global.Appli.Prestation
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
        Me.filtreRaz.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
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
        Me.lblTitreRaz.Size = New System.Drawing.Size(649, 24)
        Me.lblTitreRaz.TabIndex = 6
        Me.lblTitreRaz.Text = "Remise à zéro des attributions de droits aux aides"
        '
        'tabPageAttribution
        '
        Me.tabPageAttribution.Controls.Add(Me.imgEtape4Attribution)
        Me.tabPageAttribution.Controls.Add(Me.imgEtape3Attribution)
        Me.tabPageAttribution.Controls.Add(Me.imgEtape2Attribution)
        Me.tabPageAttribution.Controls.Add(Me.imgEtape1Attribution)
        Me.tabPageAttribution.Controls.Add(Me.grpAideAttribution)
        Me.tabPageAttribution.Controls.Add(Me.grpSimulationAttribution)
        Me.tabPageAttribution.Controls.Add(Me.cmdExecuterAttribution)
        Me.tabPageAttribution.Controls.Add(Me.grpPersonneAttribution)
        Me.tabPageAttribution.Controls.Add(Me.grpInfoAttribution)
        Me.tabPageAttribution.Controls.Add(Me.lblTitreAttribution)
        Me.tabPageAttribution.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAttribution.Name = "tabPageAttribution"
        Me.tabPageAttribution.Size = New System.Drawing.Size(998, 535)
        '
        'imgEtape4Attribution
        '
        Me.imgEtape4Attribution.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape4Attribution.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape4Attribution.Image = CType(resources.GetObject("imgEtape4Attribution.Image"), Object)
        Me.imgEtape4Attribution.Location = New System.Drawing.Point(771, 303)
        Me.imgEtape4Attribution.Name = "imgEtape4Attribution"
        Me.imgEtape4Attribution.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape4Attribution.TabIndex = 24
        '
        'imgEtape3Attribution
        '
        Me.imgEtape3Attribution.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3Attribution.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3Attribution.Image = CType(resources.GetObject("imgEtape3Attribution.Image"), Object)
        Me.imgEtape3Attribution.Location = New System.Drawing.Point(571, 151)
        Me.imgEtape3Attribution.Name = "imgEtape3Attribution"
        Me.imgEtape3Attribution.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3Attribution.TabIndex = 23
        '
        'imgEtape2Attribution
        '
        Me.imgEtape2Attribution.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2Attribution.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2Attribution.Image = CType(resources.GetObject("imgEtape2Attribution.Image"), Object)
        Me.imgEtape2Attribution.Location = New System.Drawing.Point(18, 236)
        Me.imgEtape2Attribution.Name = "imgEtape2Attribution"
        Me.imgEtape2Attribution.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2Attribution.TabIndex = 22
        '
        'imgEtape1Attribution
        '
        Me.imgEtape1Attribution.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1Attribution.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1Attribution.Image = CType(resources.GetObject("imgEtape1Attribution.Image"), Object)
        Me.imgEtape1Attribution.Location = New System.Drawing.Point(18, 151)
        Me.imgEtape1Attribution.Name = "imgEtape1Attribution"
        Me.imgEtape1Attribution.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1Attribution.TabIndex = 21
        '
        'grpAideAttribution
        '
        Me.grpAideAttribution.BackColor = System.Drawing.Color.Transparent
        Me.grpAideAttribution.Controls.Add(Me.grdSourceAideBaremeAttribution)
        Me.grpAideAttribution.Location = New System.Drawing.Point(57, 226)
        Me.grpAideAttribution.Name = "grpAideAttribution"
        Me.grpAideAttribution.Size = New System.Drawing.Size(493, 293)
        Me.grpAideAttribution.TabIndex = 20
        Me.grpAideAttribution.TabStop = False
        Me.grpAideAttribution.Text = "Sélection des sources d'aide à attribuer"
        '
        'grdSourceAideBaremeAttribution
        '
        Me.grdSourceAideBaremeAttribution.ActiveCell = Nothing
        Me.grdSourceAideBaremeAttribution.ActiveRow = Nothing
        Me.grdSourceAideBaremeAttribution.AfficheAjoutPanier = False
        Me.grdSourceAideBaremeAttribution.AfficheAucuneDonnee = False
        Me.grdSourceAideBaremeAttribution.AfficheExpand = False
        Me.grdSourceAideBaremeAttribution.AfficheExportExcel = False
        Me.grdSourceAideBaremeAttribution.AfficheExportMail = False
        Me.grdSourceAideBaremeAttribution.AfficheImprimer = False
        Me.grdSourceAideBaremeAttribution.AfficheLigneActive = False
        Me.grdSourceAideBaremeAttribution.AfficheNbLigne = True
        Me.grdSourceAideBaremeAttribution.AfficheNbSelect = True
        Me.grdSourceAideBaremeAttribution.AfficheRecherche = False
        Me.grdSourceAideBaremeAttribution.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdSourceAideBaremeAttribution.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdSourceAideBaremeAttribution.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSourceAideBaremeAttribution.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdSourceAideBaremeAttribution.BackColor = System.Drawing.SystemColors.Control
        Me.grdSourceAideBaremeAttribution.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdSourceAideBaremeAttribution.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdSourceAideBaremeAttribution.ColonneSelect = Nothing
        Me.grdSourceAideBaremeAttribution.ColToSearch = Nothing
        Me.grdSourceAideBaremeAttribution.ColumnsSortedByValue = CType(resources.GetObject("grdSourceAideBaremeAttribution.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdSourceAideBaremeAttribution.CreationFilter = Nothing
        Me.grdSourceAideBaremeAttribution.DataErrorCellAppearance = Appearance5
        Me.grdSourceAideBaremeAttribution.DataSource = Nothing
        Me.grdSourceAideBaremeAttribution.DefaultRowHeight = -1
        Me.grdSourceAideBaremeAttribution.ExpandDetail = True
        Me.grdSourceAideBaremeAttribution.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdSourceAideBaremeAttribution.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdSourceAideBaremeAttribution.LigneActive = 0
        Me.grdSourceAideBaremeAttribution.Location = New System.Drawing.Point(16, 23)
        Me.grdSourceAideBaremeAttribution.MarqueeText = ""
        Me.grdSourceAideBaremeAttribution.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdSourceAideBaremeAttribution.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdSourceAideBaremeAttribution.Name = "grdSourceAideBaremeAttribution"
        Me.grdSourceAideBaremeAttribution.NbSelect = 0
        Me.grdSourceAideBaremeAttribution.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.grdSourceAideBaremeAttribution.RowSelectorWidth = 0
        Me.grdSourceAideBaremeAttribution.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdSourceAideBaremeAttribution.RowSpacingBefore = -1
        Me.grdSourceAideBaremeAttribution.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdSourceAideBaremeAttribution.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdSourceAideBaremeAttribution.Size = New System.Drawing.Size(461, 254)
        Me.grdSourceAideBaremeAttribution.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdSourceAideBaremeAttribution.TabIndex = 8
        Me.grdSourceAideBaremeAttribution.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdSourceAideBaremeAttribution.Text = "Sources d'aides soumises à barème à propager"
        Me.grdSourceAideBaremeAttribution.ToolTipText = ""
        Me.grdSourceAideBaremeAttribution.UnSelectRow = True
        Me.grdSourceAideBaremeAttribution.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpSimulationAttribution
        '
        Me.grpSimulationAttribution.BackColor = System.Drawing.Color.Transparent
        Me.grpSimulationAttribution.Controls.Add(Me.UltraLabel2)
        Me.grpSimulationAttribution.Controls.Add(Me.lblNbHotesAttribution)
        Me.grpSimulationAttribution.Controls.Add(Me.UltraLabel5)
        Me.grpSimulationAttribution.Controls.Add(Me.lblNbAidesAttribution)
        Me.grpSimulationAttribution.Controls.Add(Me.cmdSimulationAttribution)
        Me.grpSimulationAttribution.Controls.Add(Me.lblTitreNbAidesAttribution)
        Me.grpSimulationAttribution.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpSimulationAttribution.Location = New System.Drawing.Point(610, 141)
        Me.grpSimulationAttribution.Name = "grpSimulationAttribution"
        Me.grpSimulationAttribution.Size = New System.Drawing.Size(352, 121)
        Me.grpSimulationAttribution.TabIndex = 18
        Me.grpSimulationAttribution.TabStop = False
        Me.grpSimulationAttribution.Text = "Simulation"
        '
        'UltraLabel2
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance13
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(296, 88)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(35, 15)
        Me.UltraLabel2.TabIndex = 11
        Me.UltraLabel2.Text = "hôtes"
        '
        'lblNbHotesAttribution
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblNbHotesAttribution.Appearance = Appearance10
        Me.lblNbHotesAttribution.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNbHotesAttribution.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblNbHotesAttribution.Location = New System.Drawing.Point(230, 85)
        Me.lblNbHotesAttribution.Name = "lblNbHotesAttribution"
        Me.lblNbHotesAttribution.Size = New System.Drawing.Size(60, 21)
        Me.lblNbHotesAttribution.TabIndex = 3
        Me.lblNbHotesAttribution.Text = "0"
        '
        'UltraLabel5
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance14
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(82, 88)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(142, 15)
        Me.UltraLabel5.TabIndex = 2
        Me.UltraLabel5.Text = "attributions réparties en"
        '
        'lblNbAidesAttribution
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblNbAidesAttribution.Appearance = Appearance11
        Me.lblNbAidesAttribution.BackColorInternal = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNbAidesAttribution.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblNbAidesAttribution.Location = New System.Drawing.Point(16, 85)
        Me.lblNbAidesAttribution.Name = "lblNbAidesAttribution"
        Me.lblNbAidesAttribution.Size = New System.Drawing.Size(60, 21)
        Me.lblNbAidesAttribution.TabIndex = 0
        Me.lblNbAidesAttribution.Text = "0"
        '
        'cmdSimulationAttribution
        '
        Me.cmdSimulationAttribution.Location = New System.Drawing.Point(137, 22)
        Me.cmdSimulationAttribution.Name = "cmdSimulationAttribution"
        Me.cmdSimulationAttribution.Size = New System.Drawing.Size(78, 24)
        Me.cmdSimulationAttribution.TabIndex = 1
        Me.cmdSimulationAttribution.Text = "Simuler"
        '
        'lblTitreNbAidesAttribution
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreNbAidesAttribution.Appearance = Appearance15
        Me.lblTitreNbAidesAttribution.AutoSize = True
        Me.lblTitreNbAidesAttribution.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbAidesAttribution.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbAidesAttribution.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbAidesAttribution.Location = New System.Drawing.Point(16, 60)
        Me.lblTitreNbAidesAttribution.Name = "lblTitreNbAidesAttribution"
        Me.lblTitreNbAidesAttribution.Size = New System.Drawing.Size(235, 15)
        Me.lblTitreNbAidesAttribution.TabIndex = 0
        Me.lblTitreNbAidesAttribution.Text = "Nombre de droits aux aides à attribuer :"
        '
        'cmdExecuterAttribution
        '
        Me.cmdExecuterAttribution.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuterAttribution.Location = New System.Drawing.Point(748, 345)
        Me.cmdExecuterAttribution.Name = "cmdExecuterAttribution"
        Me.cmdExecuterAttribution.SetText = "Attribuer"
        Me.cmdExecuterAttribution.Size = New System.Drawing.Size(78, 33)
        Me.cmdExecuterAttribution.TabIndex = 19
        '
        'grpPersonneAttribution
        '
        Me.grpPersonneAttribution.BackColor = System.Drawing.Color.Transparent
        Me.grpPersonneAttribution.Controls.Add(Me.filtreAttribution)
        Me.grpPersonneAttribution.Location = New System.Drawing.Point(57, 141)
        Me.grpPersonneAttribution.Name = "grpPersonneAttribution"
        Me.grpPersonneAttribution.Size = New System.Drawing.Size(493, 66)
        Me.grpPersonneAttribution.TabIndex = 17
        Me.grpPersonneAttribution.TabStop = False
        Me.grpPersonneAttribution.Text = "Sélection des Personnes"
        '
        'filtreAttribution
        '
        Me.filtreAttribution.Appli = VELRELIA.Global.Appli.Prestation
        Me.filtreAttribution.Checked = False
        Me.filtreAttribution.DateDebut = New Date(CType(0, Long))
        Me.filtreAttribution.DateFin = New Date(CType(0, Long))
        Me.filtreAttribution.Detail = True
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
        Me.filtreAttribution.Size = New System.Drawing.Size(171, 33)
        Me.filtreAttribution.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filtreAttribution.TabIndex = 1
        Me.filtreAttribution.WhereValue = ""
        '
        'grpInfoAttribution
        '
        Me.grpInfoAttribution.Controls.Add(Me.imgInfoAttribution)
        Me.grpInfoAttribution.Controls.Add(Me.Label4)
        Me.grpInfoAttribution.Location = New System.Drawing.Point(57, 50)
        Me.grpInfoAttribution.Name = "grpInfoAttribution"
        Me.grpInfoAttribution.Size = New System.Drawing.Size(614, 70)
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
        Me.Label4.Location = New System.Drawing.Point(46, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(549, 34)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Cet outil permet d'attribuer les aides soumises à barème aux personnes y ayant dr" & _
            "oit sous condition de quotient familial (ou de revenu du foyer et du nombre d'en" & _
            "fants à charge)."
        '
        'lblTitreAttribution
        '
        Me.lblTitreAttribution.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreAttribution.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreAttribution.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAttribution.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreAttribution.Name = "lblTitreAttribution"
        Me.lblTitreAttribution.Size = New System.Drawing.Size(649, 24)
        Me.lblTitreAttribution.TabIndex = 7
        Me.lblTitreAttribution.Text = "Attribution des aides à barème aux ayants droit"
        '
        'tabAide
        '
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabAide.Appearance = Appearance21
        Me.tabAide.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabAide.ClientAreaAppearance = Appearance20
        Me.tabAide.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabAide.Controls.Add(Me.tabPageHistorique)
        Me.tabAide.Controls.Add(Me.tabPageEdition)
        Me.tabAide.Controls.Add(Me.tabPageConfiguration)
        Me.tabAide.Controls.Add(Me.tabPageRaz)
        Me.tabAide.Controls.Add(Me.tabPageAttribution)
        Me.tabAide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAide.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabAide.Location = New System.Drawing.Point(0, 0)
        Me.tabAide.MinTabWidth = 120
        Me.tabAide.Name = "tabAide"
        Appearance22.BackColor = System.Drawing.Color.White
        Appearance22.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance22.FontData.BoldAsString = "True"
        Appearance22.FontData.Name = "Trebuchet MS"
        Appearance22.FontData.SizeInPoints = 10.0!
        Me.tabAide.SelectedTabAppearance = Appearance22
        Me.tabAide.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabAide.Size = New System.Drawing.Size(1002, 571)
        Me.tabAide.TabIndex = 1
        UltraTab1.Key = "Historique"
        UltraTab1.TabPage = Me.tabPageHistorique
        UltraTab1.Text = "Historique"
        UltraTab1.Visible = False
        UltraTab2.Key = "Edition"
        UltraTab2.TabPage = Me.tabPageEdition
        UltraTab2.Text = "Editions"
        UltraTab3.Key = "Configuration"
        UltraTab3.TabPage = Me.tabPageConfiguration
        UltraTab3.Text = "Configuration"
        UltraTab4.Key = "RAZ"
        UltraTab4.TabPage = Me.tabPageRaz
        UltraTab4.Text = "Remise à zéro"
        UltraTab5.Key = "Attribution"
        UltraTab5.TabPage = Me.tabPageAttribution
        UltraTab5.Text = "Attribution des aides à barème"
        Me.tabAide.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.tabAide.TabSize = New System.Drawing.Size(0, 30)
        Me.tabAide.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(998, 535)
        '
        'frmAide
        '
        Me.ClientSize = New System.Drawing.Size(1010, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1010, 600)
        Me.Name = "frmAide"
        Me.Text = "Aides aux repas consommés"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.grpRepas.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        Me.pnlHoteBareme.ResumeLayout(False)
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfiguration.ResumeLayout(False)
        Me.grpInfo.ResumeLayout(False)
        Me.tabPageRaz.ResumeLayout(False)
        Me.grpAideRaz.ResumeLayout(False)
        Me.grpInfoRaz.ResumeLayout(False)
        Me.grpInfoRaz.PerformLayout()
        Me.grpSimulationRaz.ResumeLayout(False)
        Me.grpSimulationRaz.PerformLayout()
        Me.grpPersonneRaz.ResumeLayout(False)
        Me.tabPageAttribution.ResumeLayout(False)
        Me.grpAideAttribution.ResumeLayout(False)
        Me.grpSimulationAttribution.ResumeLayout(False)
        Me.grpSimulationAttribution.PerformLayout()
        Me.grpPersonneAttribution.ResumeLayout(False)
        Me.grpInfoAttribution.ResumeLayout(False)
        CType(Me.tabAide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAide.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
